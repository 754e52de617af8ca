' Holds the attribute layer of a place object: lazily loaded place-type and region mappings,
' geometry and raster values, and validated, normalizing setters. The mapping lists stay Nothing
' until first needed; they are then filled once and turned into comma-separated text, either for
' display or for SQL IN lists. Geometry comes from the stored WGS84 coordinates, or, for the
' parent, from a row in tblGeometrie. Each setter compares against the backing field and raises
' _HasChanges only on a real change. Some setters also raise _HasChangesForDaten or
' _HasChangesUserRefData, so callers can tell which kind of data needs saving.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Text
Imports System.Runtime.InteropServices
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports NetTopologySuite.Geometries


Partial Public Class clsOrt

#Region "Special Properties for Output"

    ''' <summary>
    ''' Joins the type name of each mapped type ID with ", ". Each name costs one lookup through
    ''' Mapping_Ortstypen_Item_Ortstyp. For example, mapped IDs 3 and 7 give "name of 3, name of 7",
    ''' and an empty mapping gives "".
    ''' </summary>
    Public ReadOnly Property Mapping_Ortstypen_Text As String
        Get
            Dim sOut As String = ""
            If _Mapping_Ortstypen Is Nothing Then FillMappingOrtstypen()
            For iCount As Integer = 0 To Mapping_Ortstypen_Count - 1
                ' The separator depends on whether sOut is still empty. If the first name looks up
                ' as empty, the next name opens the text with no leading comma.
                If sOut = "" Then
                    sOut = Mapping_Ortstypen_Item_Ortstyp(iCount)
                Else
                    sOut &= ", " & Mapping_Ortstypen_Item_Ortstyp(iCount)
                End If
            Next
            Return sOut
        End Get
    End Property

    ''' <summary>
    ''' Returns the backing List object itself after the lazy fill. Because List is a reference
    ''' type, a caller that changes the returned list changes the mapping this object uses.
    ''' </summary>
    Public ReadOnly Property Mapping_Ortstypen As List(Of Integer)
        Get
            If _Mapping_Ortstypen Is Nothing Then
                Call FillMappingOrtstypen()
            End If
            Return _Mapping_Ortstypen
        End Get
    End Property

#End Region

#Region "Mapping Regionen"

    ''' <summary>
    ''' Builds a comma-separated list of formatted region GUIDs for use in an SQL IN clause. The
    ''' regions are filled on first use with FillMappingRegionen(Nothing). Mappings flagged
    ''' IsInherit are left out unless IncludeInherit is True. For example, with one direct and one
    ''' inherited mapping and IncludeInherit False, the result holds a single GUID.
    ''' </summary>
    Public ReadOnly Property Mapping_Regionen_INSQL(IncludeInherit As Boolean) As String
        Get
            If _Mapping_Regionen Is Nothing Then FillMappingRegionen(Nothing)
            ' A second check is needed because the fill may leave the list Nothing. In that case
            ' the caller gets "" instead of an exception.
            If _Mapping_Regionen Is Nothing Then Return ""
            Dim oSB As New System.Text.StringBuilder
            For Each mapRegion As clsRegionMappingDaten In _Mapping_Regionen
                ' Plain And evaluates both operands; with two Booleans this gives the same result
                ' as AndAlso.
                If mapRegion.IsInherit = True And IncludeInherit = False Then Continue For

                ' Only the first GUID is written without a leading comma. FormatGUID receives the
                ' OLE DB connection, so each GUID is formatted for the current database
                ' connection.
                If oSB.ToString = "" Then
                    oSB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(mapRegion.GUID_Region, _App.Database.OLEDBConnection, ",", True))
                Else
                    oSB.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(mapRegion.GUID_Region, _App.Database.OLEDBConnection, ",", True))
                End If
            Next
            Return oSB.ToString
        End Get
    End Property

#End Region

#Region "Mapping Ortstypen"

    ''' <summary>
    ''' Joins the mapped type IDs with commas and no spaces, for an SQL IN clause. IDs 3 and 7 give
    ''' "3,7". An empty list gives "", so a caller must not build "IN ()" from it.
    ''' </summary>
    Public ReadOnly Property Mapping_Ortstypen_INSQL() As String
        Get
            If _Mapping_Ortstypen Is Nothing Then FillMappingOrtstypen()
            If _Mapping_Ortstypen Is Nothing Then Return ""
            Dim oSB As New StringBuilder
            For Each iOrtstyp As Integer In _Mapping_Ortstypen
                If oSB.ToString = "" Then
                    oSB.Append(iOrtstyp)
                Else
                    oSB.Append("," & iOrtstyp)
                End If
            Next
            Return oSB.ToString
        End Get
    End Property

    ''' <summary>
    ''' Fills the list on first access. The Count read that follows expects FillMappingOrtstypen to
    ''' leave a list in place.
    ''' </summary>
    Public ReadOnly Property Mapping_Ortstypen_Count As Integer
        Get
            If _Mapping_Ortstypen Is Nothing Then
                Call FillMappingOrtstypen()
            End If
            Return _Mapping_Ortstypen.Count
        End Get
    End Property

    ''' <summary>
    ''' An index outside 0 to Count-1 returns 0 instead of throwing, so 0 doubles as "no entry".
    ''' Plain Or evaluates both bounds.
    ''' </summary>
    Public ReadOnly Property Mapping_Ortstypen_Item_ID(Index As Integer) As Integer
        Get
            If _Mapping_Ortstypen Is Nothing Then
                Call FillMappingOrtstypen()
            End If
            If Index < 0 Or Index >= Mapping_Ortstypen_Count Then Return 0
            Return _Mapping_Ortstypen(Index)
        End Get
    End Property

    ''' <summary>
    ''' Out-of-range indexes return "". Otherwise the Ortstyp text is looked up in tblOrtstyp by the
    ''' ID at that index, and NZ turns a missing value into "". Each call runs its own lookup.
    ''' </summary>
    Public ReadOnly Property Mapping_Ortstypen_Item_Ortstyp(Index As Integer) As String
        Get
            If _Mapping_Ortstypen Is Nothing Then
                Call FillMappingOrtstypen()
            End If
            If Index < 0 Or Index >= Mapping_Ortstypen_Count Then Return ""
            Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortstyp", "tblOrtstyp", "ID_Ortstyp=" & _Mapping_Ortstypen(Index), 0, Nothing, True), "")
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Returns the single shared Fundpunkt from _App.NetObjects after resetting it to this place's
    ''' WGS84 coordinates with SRID 4326 (WGS 84). Any earlier reference to that object is repointed
    ''' whenever another place reads this property.
    ''' </summary>
    Public ReadOnly Property Fundpunkt() As clsFundpunkt
        Get
            _App.NetObjects.Fundpunkt.SetNewFundpunkt(_xWGS84, _yWGS84, 4326)
            Return _App.NetObjects.Fundpunkt
        End Get
    End Property

    ''' <summary>
    ''' Reads the parent's stored geometry from tblGeometrie using GUID_Parent, and uses only the
    ''' first row. The WKB column wins when filled; otherwise a point is built from xWGS84 and
    ''' yWGS84. The result is Nothing when there is no dataset, no row, or both coordinates are
    ''' zero.
    ''' </summary>
    Public ReadOnly Property Parent_Geometry As NetTopologySuite.Geometries.Geometry
        Get
            'Trenner bestimmen
            Dim strTrenner As String = ","
            'SQL-Text erzeugen
            Dim strSQL As String = "SELECT WKB AS WKB, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblGeometrie" &
                                              " WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Parent, Application.Database.OLEDBConnection, strTrenner, True)

            Dim oDS As DataSet = Application.Database.GetDataset(strSQL)
            If oDS Is Nothing Then Return Nothing
            If oDS.Tables(0).Rows.Count = 0 Then Return Nothing

            ' A byte array's ToString is its type name, which is never blank. So this test
            ' separates a NULL WKB column from a filled one.
            If NZ(oDS.Tables(0).Rows(0).Item("WKB"), "").ToString.Trim <> "" Then
                Dim TestGeometry As NetTopologySuite.Geometries.Geometry = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CType(oDS.Tables(0).Rows(0).Item("WKB"), Byte()))
                Return TestGeometry
            Else
                Dim dblXWGS84 As Double = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToDouble(oDS.Tables(0).Rows(0).Item("xWGS84"))
                Dim dblYWGS84 As Double = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToDouble(oDS.Tables(0).Rows(0).Item("yWGS84"))
                ' One non-zero coordinate is enough to build a point. Only the pair (0, 0) counts
                ' as "no location".
                If Not dblXWGS84 = 0 Or Not dblYWGS84 = 0 Then
                    Dim TestGeometry As NetTopologySuite.Geometries.Geometry = _App.NetObjects.CreatePoint(dblXWGS84, dblYWGS84)
                    Return TestGeometry
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a point from _xWGS84/_yWGS84 only while _Geometry is Nothing, then keeps it. Whatever
    ''' _Geometry already holds is returned unchanged. At (0, 0) nothing is cached, so every read
    ''' checks again and returns Nothing.
    ''' </summary>
    Public ReadOnly Property Geometry As NetTopologySuite.Geometries.Geometry
        Get
            If _Geometry Is Nothing AndAlso (_xWGS84 <> 0 OrElse Not _yWGS84 = 0) Then
                _Geometry = _App.NetObjects.CreatePoint(_xWGS84, _yWGS84)
            End If
            Return _Geometry
        End Get
    End Property

    ''' <summary>
    ''' Checks whether the lazily filled type mapping contains the given ID.
    ''' </summary>
    Public ReadOnly Property IsOrtstyp(ID_Ortstyp As Integer) As Boolean
        Get
            If _Mapping_Ortstypen Is Nothing Then Call FillMappingOrtstypen()
            Return _Mapping_Ortstypen.Contains(ID_Ortstyp)
        End Get
    End Property

    ''' <summary>
    ''' Turns a type name into its ID through tblOrtstyp, then checks membership by ID. Single
    ''' quotes are doubled so the name stays inside the SQL literal. Because the comparison uses
    ''' LIKE, % or _ in the name act as wildcards.
    ''' </summary>
    Public ReadOnly Property IsOrtstyp(Ortstyp As String) As Boolean
        Get
            Dim iID As Integer
            Select Case _App.Database.DBMS
                ' For Access, both sides are wrapped in UPPER, so the name matches regardless of
                ' case. The Case Else branch compares the raw column.
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                    iID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Ortstyp", "tblOrtstyp", "UPPER(Ortstyp) LIKE UPPER('" & Replace(Ortstyp, "'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                Case Else
                    iID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Ortstyp", "tblOrtstyp", "Ortstyp LIKE '" & Replace(Ortstyp, "'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            End Select
            ' A lookup that finds nothing yields 0 through NZ, and such a name counts as not
            ' mapped.
            If iID = 0 Then Return False
            Return IsOrtstyp(iID)
        End Get
    End Property

    ''' <summary>
    ''' A stored _Area above zero is returned directly. Otherwise the area is computed on each read,
    ''' only when Geometry is exactly a Polygon, through GetAreaAndLength with SRID 4326. The
    ''' computed value is not written back to _Area, and the length result is discarded.
    ''' </summary>
    Public Property Area As Double
        Get
            If _Area > 0 Then
                Return _Area
            Else
                Dim dblArea As Double = 0.0
                Dim dblLenght As Double = 0.0
                If Geometry Is Nothing Then
                    Return 0.0
                ElseIf Geometry.OgcGeometryType <> OgcGeometryType.Polygon Then
                    Return 0.0
                End If
                _App.NetObjects.GISFunctions.GetAreaAndLength(Geometry, 4326, dblArea, dblLenght)
                Return dblArea
            End If
        End Get
        Set(value As Double)
            ' The setter stores any changed value, including zero or negatives. A stored value
            ' that is not positive makes the getter fall back to computing the area.
            If value <> _Area Then
                _Area = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Nummer As String
        Get
            Return _Nummer
        End Get
        Set(value As String)
            ' Trims the value and cuts it to 255 characters. The comparison is on trimmed text, so
            ' " A1 " over "A1" counts as no change. Both value and _Nummer must not be Nothing,
            ' because .Trim is called on each.
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
            If value.Trim <> _Nummer.Trim Then
                _Nummer = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property KastenNummer As Nullable(Of Integer)
        Get
            Return _KastenNummer
        End Get
        Set(value As Nullable(Of Integer))
            ' Is_Equal handles the Nullable comparison, so a change from Nothing to a number, or
            ' back, raises the flag.
            If Is_Equal(_KastenNummer, value) = False Then
                _KastenNummer = value
                _HasChanges = True
            End If
        End Set
    End Property

#Region "BBox"

    ''' <summary>
    ''' The coordinates and bounding box are read-only here. Nothing in this file changes their
    ''' backing fields.
    ''' </summary>
    Public ReadOnly Property xWGS84 As Double
        Get
            Return _xWGS84
        End Get
    End Property

    Public ReadOnly Property yWGS84 As Double
        Get
            Return _yWGS84
        End Get
    End Property


    Public ReadOnly Property xMinBBox As Double
        Get
            Return _xMinBBox
        End Get
    End Property

    Public ReadOnly Property xMaxBBox As Double
        Get
            Return _xMaxBBox
        End Get
    End Property

    Public ReadOnly Property yMinBBox As Double
        Get
            Return _yMinBBox
        End Get
    End Property

    Public ReadOnly Property yMaxBBox As Double
        Get
            Return _yMaxBBox
        End Get
    End Property

#End Region

#Region "Rasterinformationen für Geometrie"

    ''' <summary>
    ''' Every raster property in this region calls UpdateRasterValues while _IsRasterValuesCalc is
    ''' False, so all of them depend on that one calculation.
    ''' </summary>
    Public ReadOnly Property MTB As Nullable(Of Integer)
        Get
            If _IsRasterValuesCalc = False Then UpdateRasterValues()
            Return _MTB
        End Get
    End Property

    Public ReadOnly Property LAEACellCode As Nullable(Of Integer)
        Get
            If _IsRasterValuesCalc = False Then UpdateRasterValues()
            Return _LAEACellCode
        End Get
    End Property

    Public ReadOnly Property LAEA1CellCode As Nullable(Of Integer)
        Get
            If _IsRasterValuesCalc = False Then UpdateRasterValues()
            Return _LAEA1CellCode
        End Get
    End Property

    Public ReadOnly Property LAEA1CellName As String
        Get
            ' Only codes with exactly 9 digits are turned into a name. An 8-digit code such as
            ' 12345678 gives "".
            Dim iTestCode As Nullable(Of Integer) = LAEA1CellCode
            If iTestCode Is Nothing Then Return ""
            If iTestCode.ToString.Length <> 9 Then Return ""
            Return _App.NetObjects.GISFunctions.GetLAEA1CellName(iTestCode.Value)
        End Get
    End Property


    Public ReadOnly Property LAEACellName As String
        Get
            ' Mirrors LAEA1CellName, but accepts only 8-digit codes and passes them to
            ' GetLAEA10CellName.
            Dim iTestCode As Nullable(Of Integer) = LAEACellCode
            If iTestCode Is Nothing Then Return ""
            If Not iTestCode.ToString.Length = 8 Then Return ""
            Return _App.NetObjects.GISFunctions.GetLAEA10CellName(iTestCode.Value)
        End Get
    End Property


    Public ReadOnly Property MTBQ_Text As String
        Get
            ' Maps quadrant numbers 1 to 4 to the labels NW, NO, SW and SO in that order. A
            ' Nothing quadrant matches no case, so it falls through to "" like any other number.
            Select Case MTBQ
                Case 1
                    Return "NW"
                Case 2
                    Return "NO"
                Case 3
                    Return "SW"
                Case 4
                    Return "SO"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property MTBQ As Nullable(Of Integer)
        Get
            If _IsRasterValuesCalc = False Then UpdateRasterValues()
            Return _MTBQ
        End Get
    End Property

    Public ReadOnly Property Raster As String
        Get
            If _IsRasterValuesCalc = False Then UpdateRasterValues()
            Return _Raster
        End Get
    End Property

    Public ReadOnly Property LAEARaster As String
        Get
            If _IsRasterValuesCalc = False Then UpdateRasterValues()
            Return _LAEARaster
        End Get
    End Property

#End Region

#Region "Ortsdaten"

    Public Property ID_Toleranz As Integer
        Get
            Return _ID_Toleranz
        End Get
        Set(value As Integer)
            ' In this file, ID_Toleranz, Hoehe, Biotop and Region also raise _HasChangesForDaten.
            If value <> _ID_Toleranz Then
                _ID_Toleranz = value
                _HasChanges = True
                _HasChangesForDaten = True
            End If
        End Set
    End Property

    Public Property Hoehe As Nullable(Of Integer)
        Get
            Return _Hoehe
        End Get
        Set(value As Nullable(Of Integer))
            ' Compares through the Hoehe getter, which returns _Hoehe, so the result is the same
            ' as comparing the field.
            If Is_Equal(Hoehe, value) = False Then
                _Hoehe = value
                _HasChanges = True
                _HasChangesForDaten = True
            End If
        End Set
    End Property

    Public Property Biotop As String
        Get
            Return _Biotop
        End Get
        Set(value As String)
            ' Cuts the value to 255 characters. A non-empty value is only stored if
            ' tblBiotopReferenz holds a matching Biotoptyp under the configured
            ' _App.Optionen.Options.ID_Biotop. An unknown value is dropped silently and the old
            ' value stays.
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
            If value.Trim <> _Biotop.Trim Then
                If value.Trim <> "" Then
                    Select Case _App.Database.DBMS
                        ' For Access, both sides are upper-cased, so the match ignores case. Both
                        ' branches trim the stored column before comparing.
                        Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBiotopReferenz",
                                                             "ID_Biotop=" & _App.Optionen.Options.ID_Biotop &
                                                             " AND LTRIM(RTRIM(UPPER(Biotoptyp))) LIKE UPPER(" &
                                                             FormatValue(value.Trim, True, True, "", _App.Database.DBMS, False, False, False) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                _Biotop = value.Trim
                                _HasChanges = True
                                _HasChangesForDaten = True
                            End If
                        Case Else
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBiotopReferenz",
                                                             "ID_Biotop=" & _App.Optionen.Options.ID_Biotop &
                                                             " AND LTRIM(RTRIM(Biotoptyp)) LIKE " &
                                                             FormatValue(value.Trim, True, True, "", _App.Database.DBMS, False, False, False), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                _Biotop = value.Trim
                                _HasChanges = True
                                _HasChangesForDaten = True
                            End If
                    End Select
                Else
                    ' An empty value clears the biotope without checking the reference table.
                    _Biotop = value.Trim
                    _HasChanges = True
                    _HasChangesForDaten = True
                End If
            End If
        End Set
    End Property

    Public Property Region As String
        Get
            Return _Region
        End Get
        Set(value As String)
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
            ' The placeholder entry "- keine Auswahl -" in any letter case is stored as "". Region
            ' is the only setter here that raises all three change flags.
            If value.Trim.ToLower = "- keine Auswahl -".ToLower Then value = ""
            If value.Trim <> _Region.Trim Then
                _Region = value.Trim
                _HasChanges = True
                _HasChangesForDaten = True
                _HasChangesUserRefData = True
            End If
        End Set
    End Property

    Public Property Gewaesser As String
        Get
            Return _Gewaesser
        End Get
        Set(value As String)
            ' Cuts the value to 255 characters. Gewaesser raises _HasChanges and
            ' _HasChangesUserRefData, but not _HasChangesForDaten.
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
            If value.Trim <> _Gewaesser.Trim Then
                _Gewaesser = value.Trim
                _HasChanges = True
                _HasChangesUserRefData = True
            End If
        End Set
    End Property

    Public Property GUID_Betreuer As String
        Get
            ' The getter returns the GUID text passed through FormatGUID_Std.
            Return FormatGUID_Std(_GUID_Betreuer)
        End Get
        Set(value As String)
            Dim guidEmpty As Guid = Guid.Empty
            ' The empty GUID is treated as "no GUID" and stored as "". GUID_Equal compares the old
            ' and new values, so different spellings of the same GUID do not count as a change.
            ' The GUID setters that follow all use this same pattern.
            If GUID_Equal(guidEmpty.ToString, value) Then value = ""
            If Not GUID_Equal(value, _GUID_Betreuer) Then
                _GUID_Betreuer = FormatGUID_Std(value.Trim)
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property GUID_Paechter As String
        Get
            Return FormatGUID_Std(_GUID_Paechter)
        End Get
        Set(value As String)
            Dim guidEmpty As Guid = Guid.Empty
            If GUID_Equal(guidEmpty.ToString, value) Then value = ""
            If Not GUID_Equal(value, _GUID_Paechter) Then
                _GUID_Paechter = FormatGUID_Std(value.Trim)
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property GUID_Bearbeiter As String
        Get
            Return FormatGUID_Std(_GUID_Bearbeiter)
        End Get
        Set(value As String)
            Dim guidEmpty As Guid = Guid.Empty
            If GUID_Equal(guidEmpty.ToString, value) Then value = ""
            If Not GUID_Equal(value, _GUID_Bearbeiter) Then
                _GUID_Bearbeiter = FormatGUID_Std(value.Trim)
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property GUID_Eigentuemer As String
        Get
            Return FormatGUID_Std(_GUID_Eigentuemer)
        End Get
        Set(value As String)
            Dim guidEmpty As Guid = Guid.Empty
            If GUID_Equal(guidEmpty.ToString, value) Then value = ""
            If Not GUID_Equal(value, _GUID_Eigentuemer) Then
                _GUID_Eigentuemer = FormatGUID_Std(value.Trim)
                _HasChanges = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read-only, so the creator GUID cannot be changed from this file.
    ''' </summary>
    Public ReadOnly Property GUID_Creator As String
        Get
            Return FormatGUID_Std(_GUID_Creator)
        End Get
    End Property


    Public Property GUID_User As String
        Get
            Return FormatGUID_Std(_GUID_User)
        End Get
        Set(value As String)
            Dim guidEmpty As Guid = Guid.Empty
            If GUID_Equal(guidEmpty.ToString, value) Then value = ""
            If Not GUID_Equal(value, _GUID_User) Then
                _GUID_User = FormatGUID_Std(value.Trim)
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property GUID_Ort_Copy As String
        Get
            Return FormatGUID_Std(_GUID_Ort_Copy)
        End Get
        Set(value As String)
            Dim guidEmpty As Guid = Guid.Empty
            If GUID_Equal(guidEmpty.ToString, value) Then value = ""
            If Not GUID_Equal(value, _GUID_Ort_Copy) Then
                _GUID_Ort_Copy = FormatGUID_Std(value.Trim)
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property GUID_Ort_Original As String
        Get
            Return FormatGUID_Std(_GUID_Ort_Original)
        End Get
        Set(value As String)
            Dim guidEmpty As Guid = Guid.Empty
            If GUID_Equal(guidEmpty.ToString, value) Then value = ""
            If Not GUID_Equal(value, _GUID_Ort_Original) Then
                _GUID_Ort_Original = FormatGUID_Std(value.Trim)
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property GUID_Parent As String
        Get
            Return FormatGUID_Std(_GUID_Parent)
        End Get
        Set(value As String)
            Dim guidEmpty As Guid = Guid.Empty
            If GUID_Equal(guidEmpty.ToString, value) Then value = ""
            If Not GUID_Equal(value, _GUID_Parent) Then
                ' A new parent is only accepted when CanBeParent allows it; a rejected value
                ' leaves the parent unchanged without an error. Clearing to "" also goes through
                ' CanBeParent.
                If CanBeParent(FormatGUID_Std(value)) Then
                    _GUID_Parent = FormatGUID_Std(value)
                    ' Clears the cached children, parents and region mapping, because they depend
                    ' on the parent. Mapping_Regionen_INSQL, for example, refills
                    ' _Mapping_Regionen on its next read.
                    _Childs = Nothing
                    _Parents = Nothing
                    _Mapping_Regionen = Nothing
                    _HasChanges = True
                End If
            End If
        End Set
    End Property

    Public Property Flag_Group As Boolean
        Get
            Return _Flag_Group
        End Get
        Set(value As Boolean)
            If value <> _Flag_Group Then
                _Flag_Group = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property ID_Verwendung As Integer
        Get
            Return _ID_Verwendung
        End Get
        Set(value As Integer)
            ' The integer ID setters from here on accept any value, including 0, and raise
            ' _HasChanges only on a real change.
            If value <> _ID_Verwendung Then
                _ID_Verwendung = value
                _HasChanges = True
            End If
        End Set
    End Property


    Public Property ID_Art_Habitat As Integer
        Get
            Return _ID_Art_Habitat
        End Get
        Set(value As Integer)
            If value <> _ID_Art_Habitat Then
                _ID_Art_Habitat = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property ID_LageFFHGebiet As Integer
        Get
            Return _ID_LageFFHGebiet
        End Get
        Set(value As Integer)
            If value <> _ID_LageFFHGebiet Then
                _ID_LageFFHGebiet = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property ID_Kastentyp As Integer
        Get
            Return _ID_Kastentyp
        End Get
        Set(value As Integer)
            If value <> _ID_Kastentyp Then
                _ID_Kastentyp = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property ID_Qualitaet As Integer
        Get
            Return _ID_Qualitaet
        End Get
        Set(value As Integer)
            If value <> _ID_Qualitaet Then
                _HasChanges = True
                _ID_Qualitaet = value
            End If
        End Set
    End Property

    Public Property ID_Landschaftstyp As Integer
        Get
            Return _ID_Landschaftstyp
        End Get
        Set(value As Integer)
            If value <> _ID_Landschaftstyp Then
                _ID_Landschaftstyp = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Flag_Schutzwuerdigkeit As Boolean
        Get
            Return _Flag_Schutzwuerdigkeit
        End Get
        Set(value As Boolean)
            If value <> _Flag_Schutzwuerdigkeit Then
                _Flag_Schutzwuerdigkeit = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property ID_Gewaessertyp As Integer
        Get
            Return _ID_Gewaessertyp
        End Get
        Set(value As Integer)
            If value <> _ID_Gewaessertyp Then
                _ID_Gewaessertyp = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property ID_Status As Integer
        Get
            Return _ID_Status
        End Get
        Set(value As Integer)
            If value <> _ID_Status Then
                _ID_Status = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property ID_Einzugsgebiet As Integer
        Get
            Return _ID_Einzugsgebiet
        End Get
        Set(value As Integer)
            If value <> _ID_Einzugsgebiet Then
                _ID_Einzugsgebiet = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property ID_Naturraum As Integer
        Get
            Return _ID_Naturraum
        End Get
        Set(value As Integer)
            If value <> _ID_Naturraum Then
                _ID_Naturraum = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property ID_Biberrevierdetail As Integer
        Get
            Return _ID_Biberrevierdetail
        End Get
        Set(value As Integer)
            If value <> _ID_Biberrevierdetail Then
                _ID_Biberrevierdetail = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Gueltig_Ab As Nullable(Of Date)
        Get
            Return _Gueltig_Ab
        End Get
        Set(value As Nullable(Of Date))
            ' The fixed sentinel date literal is treated as "no date". A Nothing value compared
            ' with it is not True, so it goes straight to the Nothing branch.
            If value = #1/1/1900# Then value = Nothing
            If value Is Nothing Then
                If Not _Gueltig_Ab Is Nothing Then
                    _HasChanges = True
                    _Gueltig_Ab = Nothing
                End If
            Else
                If _Gueltig_Ab Is Nothing Then
                    _HasChanges = True
                    _Gueltig_Ab = value
                Else
                    If Not _Gueltig_Ab.Value = value Then
                        _HasChanges = True
                        _Gueltig_Ab = value
                    End If
                End If
            End If
            ' This runs after the assignment, so a date with a year below the cutoff is first
            ' stored and then cleared. _HasChanges stays True in that case, even when the field
            ' was already Nothing.
            If Not _Gueltig_Ab Is Nothing Then
                If _Gueltig_Ab.Value.Year < 1753 Then
                    _HasChanges = True
                    _Gueltig_Ab = Nothing
                End If
            End If
        End Set
    End Property

    Public Property Gueltig_Bis As Nullable(Of Date)
        Get
            Return _Gueltig_Bis
        End Get
        Set(value As Nullable(Of Date))
            ' Same rule as Gueltig_Ab: the sentinel becomes Nothing, and a year below the cutoff
            ' is cleared after assignment while still raising _HasChanges.
            If value = #1/1/1900# Then value = Nothing
            If value Is Nothing Then
                If Not _Gueltig_Bis Is Nothing Then
                    _HasChanges = True
                    _Gueltig_Bis = Nothing
                End If
            Else
                If _Gueltig_Bis Is Nothing Then
                    _HasChanges = True
                    _Gueltig_Bis = value
                Else
                    If Not _Gueltig_Bis.Value = value Then
                        _HasChanges = True
                        _Gueltig_Bis = value
                    End If
                End If
            End If
            If Not _Gueltig_Bis Is Nothing Then
                If _Gueltig_Bis.Value.Year < 1753 Then
                    _HasChanges = True
                    _Gueltig_Bis = Nothing
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property Geometrietyp_Text As String
        Get
            ' Turns the category from Geometrietyp into a label. A value of 0 (no geometry or
            ' unknown type) gives "unbekannt".
            Select Case Geometrietyp
                Case eMapServiceLayerGeometrieType.Punkt
                    Return "Punkt"
                Case eMapServiceLayerGeometrieType.Polygon
                    Return "Fläche"
                Case eMapServiceLayerGeometrieType.Linie
                    Return "Linie"
                Case Else
                    Return "unbekannt"
            End Select
        End Get
    End Property

    Public ReadOnly Property Geometrietyp As Integer
        Get
            ' Multi-geometries count as their single type, so a MultiPolygon reports as Polygon. A
            ' GeometryCollection or a missing geometry gives 0.
            If Geometry Is Nothing Then Return 0
            Select Case Geometry.OgcGeometryType
                Case NetTopologySuite.Geometries.OgcGeometryType.LineString, NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                    Return eMapServiceLayerGeometrieType.Linie
                Case NetTopologySuite.Geometries.OgcGeometryType.Polygon, NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                    Return eMapServiceLayerGeometrieType.Polygon
                Case NetTopologySuite.Geometries.OgcGeometryType.Point, NetTopologySuite.Geometries.OgcGeometryType.MultiPoint
                    Return eMapServiceLayerGeometrieType.Punkt
            End Select
            Return 0
        End Get
    End Property


    Public Property Bemerkung As String
        Get
            Return _Bemerkung
        End Get
        Set(value As String)
            ' Unlike the other text setters, Bemerkung is trimmed but not cut to a maximum length.
            If value.Trim <> _Bemerkung.Trim Then
                _Bemerkung = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Code_EU As String
        Get
            Return _Code_EU
        End Get
        Set(value As String)
            ' Trimmed and cut to 255 characters, like Nummer.
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
            If value.Trim <> _Code_EU.Trim Then
                _Code_EU = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Euring As String
        Get
            Return _Euring.ToUpper
        End Get
        Set(value As String)
            ' The value is upper-cased and cut to 5 characters before it is trimmed. For example,
            ' " ab12x" becomes " AB12X", then " AB12", and is stored as "AB12". The getter
            ' upper-cases again on read.
            value = value.ToUpper
            If value.Length > 5 Then value = value.Substring(0, 5)
            If value.Trim <> _Euring.Trim Then
                _Euring = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property


    Public Property Flag_Intern As Boolean
        Get
            Return _Flag_Intern
        End Get
        Set(value As Boolean)
            If value <> _Flag_Intern Then
                _Flag_Intern = value
                _HasChanges = True
            End If
        End Set
    End Property

#End Region

End Class
