' Represents one location record (Ort) and reads its related data from the application's database
' through the shared clsApplication held in _App, which every database-backed member needs.
' Setting GUID_Ort or ID_Ort clears the other key and reloads the record through ReadFromDatabase.
' Setters that change stored values raise _HasChanges. Child lists, region mappings and the
' details object are filled on first access and cached in fields. The count and FFH properties
' build SQL filtered on the location's GUID and run a new query on every read.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles.My.Resources
Imports NetTopologySuite.Geometries
Imports NetTopologySuite
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses.Tables
Imports System.Text

Partial Public Class clsOrt

#Region "Declarations"
    ''' <summary>
    ''' Registry key name kept as a constant for this class.
    ''' </summary>
    Private Const cRegistryName As String = "BaseClasses.clsOrt"

    ''' <summary>
    ''' Shared application context; the database connection, transaction, timeout, user rights and
    ''' helper objects all come from here.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Lazily created by Details and rebuilt whenever its GUID no longer matches _GUID_Ort.
    ''' </summary>
    Private _Details As clsOrtsDetails

#Region "Bindings"
    ''' <summary>
    ''' Starts as an empty string rather than Nothing; the GUID_Ort setter stores it normalized with
    ''' FormatGUID_Std.
    ''' </summary>
    Private _GUID_Ort As String = ""
    Private _Ortsbezeichnung As String
    Private _ID_Ort As Integer
    Private _ID_Owner As Integer
    Private _ID_Qualitaet As Integer
    ''' <summary>
    ''' Caches for child-location GUID lists; VB treats Nothing as equal to "", so an unset field
    ''' counts as not yet loaded.
    ''' </summary>
    Private _AllChildOrte As String
    Private _ChildOrte As String
    Private _Geometry As Geometry
    Private _Nummer As String
    Private _KastenNummer As Integer?
    Private _xWGS84 As Double
    Private _yWGS84 As Double
    Private _xMinBBox As Double
    Private _xMaxBBox As Double
    Private _yMinBBox As Double
    Private _yMaxBBox As Double
    Private _MTB As Integer?
    Private _MTBQ As Integer?
    Private _Raster As String
    Private _LAEACellCode As Integer?
    Private _LAEA1CellCode As Integer?
    Private _LAEARaster As String
    Private _ID_Toleranz As Integer
    Private _Hoehe As Integer?
    Private _Biotop As String
    Private _Region As String
    Private _Gewaesser As String
    Private _GUID_Betreuer As String
    Private _GUID_Paechter As String
    Private _GUID_Bearbeiter As String = ""
    Private _GUID_Eigentuemer As String
    Private _GUID_User As String
    Private _GUID_Creator As String
    Private _GUID_Parent As String
    Private _GUID_Ort_Original As String
    Private _GUID_Ort_Copy As String
    Private _GUID_Import As String
    Private _Flag_Group As Boolean
    Private _ID_Kastentyp As Integer
    Private _ID_Art_Habitat As Integer
    Private _ID_Landschaftstyp As Integer
    Private _ID_Gewaessertyp As Integer
    Private _ID_Naturraum As Integer
    Private _ID_Einzugsgebiet As Integer
    Private _ID_Biberrevierdetail As Integer
    Private _ID_Status As Integer
    Private _ID_LageFFHGebiet As Integer
    Private _Gueltig_Ab As DateTime?
    Private _Gueltig_Bis As DateTime?
    Private _Bemerkung As String
    Private _Code_EU As String
    Private _Euring As String
    Private _Flag_Visible As Boolean
    Private _Flag_Schutzwuerdigkeit As Boolean
    Private _Flag_Intern As Boolean
    Private _Flag_FFHZeitraum_3 As Boolean
    Private _Flag_FFHZeitraum_4 As Boolean
    Private _Flag_FFHZeitraum_5 As Boolean
    Private _Flag_FFHZeitraum_6 As Boolean
    Private _Flag_FFHZeitraum_7 As Boolean
    Private _Flag_Deleted As Boolean
    Private _GUID_Replace As String
    Private _ID_Ort_FFH_BfN As String
    Private _ID_Ort_FFH_Land As String
    Private _ID_Art_FFH_BfN As Integer
    Private _ID_LRT_FFH_BfN As Integer
    Private _RefID As String
    Private _Synonyme As String
    Private _Area As Double
    Private _Length As Double
    Private _Perimeter As Double
    Private _Width As Double
    Private _Height As Double
    Private _ID_Verwendung As Integer
    Private _Flag_Service As Boolean
    Private _Date_Changed As DateTime
    Private _Date_Service_Upload As DateTime
    Private _Date_Service_Download As DateTime
    Private _Date_Create As DateTime
    Private _Date_Insert As DateTime?
#End Region

    ''' <summary>
    ''' Filled by FillChilds; _ChildsIncludeDisabled records which IncludeDisabled value the cached
    ''' list was built with.
    ''' </summary>
    Private _Childs As List(Of clsOrtsdaten)
    Private _Parents As List(Of clsOrtsdaten)

    Private _ChildsIncludeDisabled As Boolean
    ''' <summary>
    ''' Filled on first use by FillMappingRegionen(Nothing); Zentrale reads it directly after
    ''' Mapping_Regionen_Count has ensured it is loaded.
    ''' </summary>
    Private _Mapping_Regionen As List(Of clsRegionMappingDaten)
    Private _Mapping_Ortstypen As List(Of Integer)

    ''' <summary>
    ''' Change flags split by area (record, geometry, location-type mapping, region mapping, data,
    ''' user reference data), so each area can be tracked on its own.
    ''' </summary>
    Private _HasChanges As Boolean
    Private _HasChangesGeometry As Boolean
    Private _HasChangesMappingOrtsTypen As Boolean
    Private _HasChangesMappingRegionen As Boolean
    Private _HasChangesForDaten As Boolean
    Private _HasChangesUserRefData As Boolean
    Private _IsRasterValuesCalc As Boolean
    Private _ChildData_DataTable As DataTable
    Private _ChildData_WhereClause As String
    Private _ChildData_IncludeDisabled As Boolean
    Private _Dataset_Regionen As DataSet
    Private _Datatable_BiberrevierItems As DataTable
    Private _Dataset_Ortstypen As DataSet
    Private _Dataset_ShapeData As DataSet
    Private _Dataset_TimeLine As DataSet
    Private _Dataset_Massnahmen As DataSet
    Private _Dataset_Konflikte As DataSet
    Private _Dataset_Gefaehrdungen As DataSet
#End Region

#Region "Properties"
    ''' <summary>
    ''' Returns Nothing when no application is attached; otherwise hands back the cached details
    ''' object, creating a new one the first time or when the location GUID has changed since it was
    ''' built.
    ''' </summary>
    Public ReadOnly Property Details As clsOrtsDetails
        Get
            If _App Is Nothing Then
                Return Nothing
            Else
                If _Details Is Nothing Then
                    _Details = New clsOrtsDetails(_App, _GUID_Ort)
                Else
                    ' GUID_Equal is used instead of plain string equality, so two spellings of the
                    ' same GUID do not force a rebuild.
                    If Not Standard.Components.clsGlobalFunctions.GUID_Equal(_Details.GUID_Ort, _GUID_Ort) Then
                        _Details = New clsOrtsDetails(_App, _GUID_Ort)
                    End If
                End If
                Return _Details
            End If
        End Get
    End Property
    ''' <summary>
    ''' Only the caller's own organisation or a value of zero or less can be assigned.
    ''' </summary>
    Public Property ID_Owner() As Integer
        Get
            Return _ID_Owner
        End Get
        Set(ByVal value As Integer)
            If _ID_Owner = value Then Exit Property
            ' A positive value must match the current user's ID_Owner; for example, with a user
            ' owner of 7, assigning 7 is accepted, 9 is ignored without error, and 0 is accepted.
            If value > 0 And value <> _App.UserRights.ID_Owner Then
                'Nur User der selben Organisation zuweisen
                Exit Property
            End If
            _HasChanges = True
            _ID_Owner = value
        End Set
    End Property
    ''' <summary>
    ''' Always returned in the standard GUID format, whatever form was stored.
    ''' </summary>
    Public ReadOnly Property GUID_Replace As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Replace)
        End Get
    End Property
    Public Property Flag_Deleted As Boolean
        Get
            Return _Flag_Deleted
        End Get
        Set(value As Boolean)
            ' The change flag is raised only on a real change, so assigning the current value
            ' leaves the record unmodified.
            If _Flag_Deleted <> value Then
                _Flag_Deleted = value
                _HasChanges = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each read builds a new clsOrt from the same application and GUID, passing True as the third
    ''' constructor argument.
    ''' </summary>
    Public ReadOnly Property Copy As clsOrt
        Get
            Return New clsOrt(_App, _GUID_Ort, True)
        End Get
    End Property
    ''' <summary>
    ''' Counts rows in tblLockStatus for this GUID with ID_Locktype above zero whose Flag_Deleted is
    ''' 0 or NULL; a single such row makes the location locked.
    ''' </summary>
    Public ReadOnly Property IsLocked As Boolean
        Get
            Dim iCount As Integer = 0
            iCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            If iCount > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
#Region " Foreign Data Properties "
    ''' <summary>
    ''' Counts tblDaten rows for this location; an ID_AddIn above zero adds an ID_AddIn filter,
    ''' while 0 or a negative value counts across all add-ins.
    ''' </summary>
    Public ReadOnly Property Count_Beobachtungen(Optional ByVal ID_AddIn As Integer = 0) As Integer
        Get
            Dim iCount As Integer = 0
            If ID_AddIn > 0 Then
                iCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & ID_AddIn, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            Else
                iCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            End If
            Return iCount
        End Get
    End Property
    ''' <summary>
    ''' Same counting scheme as Count_Beobachtungen, restricted to rows whose ID_FundTyp equals 540.
    ''' </summary>
    Public ReadOnly Property Count_Beringungen(Optional ByVal ID_AddIn As Integer = 0) As Integer
        Get
            Dim iCount As Integer = 0
            If ID_AddIn > 0 Then
                iCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_FundTyp=" & 540 & " AND ID_AddIn=" & ID_AddIn, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            Else
                iCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_FundTyp=" & 540, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            End If
            Return iCount
        End Get
    End Property
    ''' <summary>
    ''' Counts the complement of Count_Beringungen: rows whose ID_FundTyp differs from 540 or is
    ''' NULL; the IS NULL branch is needed because a NULL type fails the &lt;&gt; test in SQL.
    ''' </summary>
    Public ReadOnly Property Count_Wiederfunde(Optional ByVal ID_AddIn As Integer = 0) As Integer
        Get
            Dim iCount As Integer = 0
            If ID_AddIn > 0 Then
                ' Together with Count_Beringungen for the same ID_AddIn, this adds up to
                ' Count_Beobachtungen for that ID_AddIn.
                iCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND (ID_FundTyp <> " & 540 & " OR ID_FundTyp IS NULL) " & " AND ID_AddIn=" & ID_AddIn, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            Else
                iCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND (ID_FundTyp <> " & 540 & " OR ID_FundTyp IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            End If
            Return iCount
        End Get
    End Property
    ''' <summary>
    ''' Counts this location's rows in tblGeometrieTimeLine, with no deletion filter.
    ''' </summary>
    Public ReadOnly Property Count_TimeLineItems As Integer
        Get
            Return _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieTimeLine", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
        End Get
    End Property
    ''' <summary>
    ''' The three journal counts query tblGeometrieJournal for this GUID and differ only in
    ''' ID_JournalTyp: 1 here, 2 for Konflikte, 3 for Massnahmen.
    ''' </summary>
    Public ReadOnly Property Count_Gefaehrdungen As Integer
        Get
            Return _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieJournal", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_JournalTyp=" & 1, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
        End Get
    End Property
    Public ReadOnly Property Count_Konflikte As Integer
        Get
            Return _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieJournal", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_JournalTyp=" & 2, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
        End Get
    End Property
    Public ReadOnly Property Count_Massnahmen As Integer
        Get
            Return _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieJournal", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_JournalTyp=" & 3, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
        End Get
    End Property
#End Region

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property
    ''' <summary>
    ''' The getter normalizes on output; the setter ignores any value that is not a GUID, leaving
    ''' the current record untouched.
    ''' </summary>
    Public Property GUID_Ort As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            If Not Standard.Components.clsGlobalFunctions.IsGUID(value) Then Exit Property
            ' _ID_Ort is cleared before ReadFromDatabase(False) runs, so the object holds only the
            ' new GUID as its key during that call.
            _GUID_Ort = Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim())
            _ID_Ort = 0
            ReadFromDatabase(False)
        End Set
    End Property
    Public Property GUID_Import As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Import)
        End Get
        Set(value As String)
            ' An all-empty GUID is stored as "" so both forms compare as the same unset import
            ' reference.
            If Standard.Components.clsGlobalFunctions.GUID_Equal(value, Guid.Empty.ToString()) Then value = ""
            If Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Import, value) Then Exit Property
            _GUID_Import = value
            _HasChanges = True
        End Set
    End Property
    ''' <summary>
    ''' Mirror of the GUID_Ort setter: clears the GUID, stores the numeric key and reloads; unlike
    ''' GUID_Ort, any integer is accepted.
    ''' </summary>
    Public Property ID_Ort As Integer
        Get
            Return _ID_Ort
        End Get
        Set(value As Integer)
            _GUID_Ort = ""
            _ID_Ort = value
            ReadFromDatabase(False)
        End Set
    End Property
    ''' <summary>
    ''' Looked up once through GetAllChildOrte and cached; once filled, later reads return the
    ''' cached string whatever IncludeDisabled is passed.
    ''' </summary>
    Public ReadOnly Property ChildOrte_All_GUIDs(Optional ByVal IncludeDisabled As Boolean = False) As String
        Get
            If _AllChildOrte = "" Then
                _AllChildOrte = _App.NetObjects.Functions.GetAllChildOrte(Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort), _App, IncludeDisabled, False)
            End If
            Return _AllChildOrte
        End Get
    End Property
    ''' <summary>
    ''' Same caching as ChildOrte_All_GUIDs, using GetChildOrte with an empty third argument for the
    ''' direct children.
    ''' </summary>
    Public ReadOnly Property ChildOrte_GUIDs(Optional ByVal IncludeDisabled As Boolean = False) As String
        Get
            If _ChildOrte = "" Then
                _ChildOrte = _App.NetObjects.Functions.GetChildOrte(Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort), _App, "", IncludeDisabled)
            End If
            Return _ChildOrte
        End Get
    End Property
    ''' <summary>
    ''' Returns the number of child records; asking with a different IncludeDisabled than last time
    ''' drops the cached list so FillChilds rebuilds it, e.g. Childs(False) then Childs(True) loads
    ''' twice.
    ''' </summary>
    Public ReadOnly Property Childs(Optional ByVal IncludeDisabled As Boolean = False) As Integer
        Get
            If IncludeDisabled <> _ChildsIncludeDisabled Then
                _ChildsIncludeDisabled = IncludeDisabled
                _Childs = Nothing
            End If
            If _Childs Is Nothing Then FillChilds()
            Return _Childs.Count
        End Get
    End Property
    ''' <summary>
    ''' Triggers the lazy load of the region mappings, so other members call this before touching
    ''' _Mapping_Regionen.
    ''' </summary>
    Public ReadOnly Property Mapping_Regionen_Count As Integer
        Get
            If _Mapping_Regionen Is Nothing Then FillMappingRegionen(Nothing)
            Return _Mapping_Regionen.Count
        End Get
    End Property
    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of throwing; with three mappings, indexes 0 to 2
    ''' return items while -1 or 3 return Nothing.
    ''' </summary>
    Public ReadOnly Property Mapping_Regionen_Item(ByVal Index As Integer) As clsRegionMappingDaten
        Get
            If _Mapping_Regionen Is Nothing Then FillMappingRegionen(Nothing)
            If Mapping_Regionen_Count = 0 Then
                Return Nothing
            ElseIf Index < 0 Or Index >= Mapping_Regionen_Count Then
                Return Nothing
            Else
                Return _Mapping_Regionen(Index)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds a new clsRegion on every call from the mapping's GUID; a mapping whose GUID
    ''' normalizes to an empty string yields Nothing.
    ''' </summary>
    Public ReadOnly Property Mapping_Regionen_Region(ByVal Index As Integer) As clsRegion
        Get
            If _Mapping_Regionen Is Nothing Then FillMappingRegionen(Nothing)
            If Mapping_Regionen_Count = 0 Then
                Return Nothing
            ElseIf Index < 0 Or Index >= Mapping_Regionen_Count Then
                Return Nothing
            Else
                Dim sGUID As String = Standard.Components.clsGlobalFunctions.FormatGUID_Std(_Mapping_Regionen(Index).GUID_Region)
                If sGUID <> "" Then
                    Return New clsRegion(_App, sGUID)
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns an empty list unless the location is an FFH UG or management-planning location;
    ''' otherwise it gathers one entry per species or habitat-type ID and Jahr that has filled
    ''' assessment values.
    ''' </summary>
    Public ReadOnly Property FFHData As List(Of udtFFHData)
        Get
            Dim sSQL As New StringBuilder
            Dim pDataset As DataSet
            Dim pFFHData As udtFFHData
            Dim pList As New List(Of udtFFHData)
            If Not IsFFHUG AndAlso Not IsFFHManagementPlanung Then
                Return pList
            Else
                ' Species assessments are read only when the location has a BfN species ID set.
                If ID_Art_FFH_BfN > 0 Then
                    sSQL.Clear()
                    sSQL.Append("SELECT MIN(tblFFHBewertung.ID_Art) AS ID_Art, MIN(Jahr) AS Jahr, ")
                    sSQL.Append("COUNT(*) AS Anzahl FROM tblFFHBewertung ")
                    sSQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS=tblFFHKBS.ID_KBS ")
                    sSQL.Append("WHERE tblFFHKBS.ID_Projekt=1 AND ")
                    ' Each DBMS needs its own null-handling function; for a DBMS value outside
                    ' these three cases no deleted filter is added and the SQL stays valid.
                    Select Case _App.Database.DBMS
                        Case eDBMS.eSQLServer
                            sSQL.Append("ISNULL(tblFFHKBS.Flag_Deleted,0)=0 AND ")
                        Case eDBMS.eOracle
                            sSQL.Append("NVL(tblFFHKBS.Flag_Deleted,0)=0 AND ")
                        Case eDBMS.ePostGreSQL
                            sSQL.Append("COALESCE(tblFFHKBS.Flag_Deleted,0)=0 AND ")
                    End Select
                    ' Rows belonging to the four overall-assessment KBS groups are excluded, so
                    ' only individual criteria are counted.
                    sSQL.Append("NOT tblFFHBewertung.ID_KBS IN (" & _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) & "," & _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Jahr) & "," & _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat) & "," & _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population) & ") ")
                    Select Case _App.Database.DBMS
                        Case eDBMS.eSQLServer
                            sSQL.Append("AND (ISNULL(Bewertung,0) > 0 OR ISNULL(Bewertung_Gutachterlich,0) > 0 OR ISNULL(Wert_String,'') <> '' OR ISNULL(Wert,'') <> ''  OR ISNULL(Wert_Long,-1) <> -1 OR ISNULL(Wert_Double,-1) <> -1) ")
                        Case eDBMS.eOracle
                            ' Oracle checks Wert with DBMS_LOB.GETLENGTH, which works on LOB
                            ' columns, instead of comparing it with an empty string.
                            sSQL.Append("AND (NVL(Bewertung,0) > 0 OR NVL(Bewertung_Gutachterlich,0) > 0 OR Wert_String IS NOT NULL OR DBMS_LOB.GETLENGTH(Wert) > 0 OR NVL(Wert_Long,-1) <> -1 OR NVL(Wert_Double,-1) <> -1) ")
                        Case eDBMS.ePostGreSQL
                            sSQL.Append("AND (COALESCE(Bewertung,0) > 0 OR COALESCE(Bewertung_Gutachterlich,0) > 0 OR COALESCE(Wert_String,'') <> '' OR COALESCE(Wert,'') <> '' OR COALESCE(Wert_Long,-1) <> -1 OR COALESCE(Wert_Double,-1) <> -1) ")
                    End Select
                    sSQL.Append("AND tblFFHBewertung.GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.DBMS, ",", True) & " ")
                    ' Grouping by ID and Jahr makes MIN of the grouping columns equal to the
                    ' group's own values, while COUNT(*) gives the number of qualifying rows
                    ' behind each entry.
                    sSQL.Append("GROUP BY tblFFHBewertung.ID_Art, Jahr ")
                    sSQL.Append("ORDER BY tblFFHBewertung.ID_Art, Jahr")
                    pDataset = Application.Database.GetDataset(sSQL.ToString())
                    For Each pRow As DataRow In pDataset.Tables(0).Rows
                        pFFHData = New udtFFHData
                        pFFHData.Jahr = CInt(Standard.Components.clsGlobalFunctions.NZ(pRow("Jahr"), 0))
                        pFFHData.ID_Art = CInt(Standard.Components.clsGlobalFunctions.NZ(pRow("ID_Art"), 0))
                        pFFHData.ID_LRT = 0
                        pFFHData.Anzahl = CInt(Standard.Components.clsGlobalFunctions.NZ(pRow("Anzahl"), 0))
                        ' The label is the species' BfN code taken from the in-memory species
                        ' data.
                        pFFHData.Bezeichnung = Application.NetObjects.ArtData.ArtData(CInt(Standard.Components.clsGlobalFunctions.NZ(pRow("ID_Art"), 0))).BfN_Code
                        pList.Add(pFFHData)
                    Next
                End If
                ' Habitat-type assessments follow the same pattern against the LRT tables; their
                ' entries are appended after all species entries.
                If ID_LRT_FFH_BfN > 0 Then
                    sSQL.Clear()
                    sSQL.Append("SELECT MIN(tblFFHLRTBewertung.ID_LRT) AS ID_LRT, MIN(Jahr) AS Jahr, ")
                    sSQL.Append("COUNT(*) AS Anzahl FROM tblFFHLRTBewertung ")
                    sSQL.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT=tblFFHKBSLRT.ID_KBSLRT ")
                    sSQL.Append("WHERE ")
                    Select Case _App.Database.DBMS
                        Case eDBMS.eSQLServer
                            sSQL.Append("ISNULL(tblFFHKBSLRT.Flag_Deleted,0)=0 AND ")
                        Case eDBMS.eOracle
                            sSQL.Append("NVL(tblFFHKBSLRT.Flag_Deleted,0)=0 AND ")
                        Case eDBMS.ePostGreSQL
                            sSQL.Append("COALESCE(tblFFHKBSLRT.Flag_Deleted,0)=0 AND ")
                    End Select
                    sSQL.Append("NOT tblFFHLRTBewertung.ID_KBSLRT IN (" & _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen) & "," & _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr) & "," & _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen) & "," & _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar) & ") ")
                    Select Case _App.Database.DBMS
                        Case eDBMS.eSQLServer
                            sSQL.Append("AND (ISNULL(Bewertung,0) > 0 OR ISNULL(Bewertung_Gutachterlich,0) > 0 OR ISNULL(Wert_String,'') <> '' OR ISNULL(Wert,'') <> ''  OR ISNULL(Wert_Long,-1) <> -1 OR ISNULL(Wert_Double,-1) <> -1) ")
                        Case eDBMS.eOracle
                            sSQL.Append("AND (NVL(Bewertung,0) > 0 OR NVL(Bewertung_Gutachterlich,0) > 0 OR Wert_String IS NOT NULL OR DBMS_LOB.GETLENGTH(Wert) > 0 OR NVL(Wert_Long,-1) <> -1 OR NVL(Wert_Double,-1) <> -1) ")
                        Case eDBMS.ePostGreSQL
                            sSQL.Append("AND (COALESCE(Bewertung,0) > 0 OR COALESCE(Bewertung_Gutachterlich,0) > 0 OR COALESCE(Wert_String,'') <> '' OR COALESCE(Wert,'') <> '' OR COALESCE(Wert_Long,-1) <> -1 OR COALESCE(Wert_Double,-1) <> -1) ")
                    End Select
                    sSQL.Append("AND tblFFHLRTBewertung.GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.DBMS, ",", True) & " ")
                    sSQL.Append("GROUP BY tblFFHLRTBewertung.ID_LRT, Jahr ")
                    sSQL.Append("ORDER BY tblFFHLRTBewertung.ID_LRT, Jahr")
                    pDataset = Application.Database.GetDataset(sSQL.ToString())
                    For Each pRow As DataRow In pDataset.Tables(0).Rows
                        pFFHData = New udtFFHData
                        pFFHData.Jahr = CInt(Standard.Components.clsGlobalFunctions.NZ(pRow("Jahr"), 0))
                        pFFHData.ID_Art = 0
                        pFFHData.ID_LRT = CInt(Standard.Components.clsGlobalFunctions.NZ(pRow("ID_LRT"), 0))
                        pFFHData.Anzahl = CInt(Standard.Components.clsGlobalFunctions.NZ(pRow("Anzahl"), 0))
                        ' The label comes from memory data of type LRTwithCode, always requested
                        ' in German.
                        pFFHData.Bezeichnung = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.LRTwithCode, CStr(Standard.Components.clsGlobalFunctions.NZ(pRow("ID_LRT"), 0)), clsEnums.eSprache.German)
                        pList.Add(pFFHData)
                    Next
                End If
                Return pList
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Zentrale assigned through the region mappings, first for this location itself
    ''' and then for its parents; "" when no mapping carries a Zentrale.
    ''' </summary>
    Public ReadOnly Property Zentrale As String
        Get
            Dim sGUID As String
            ' Reading Mapping_Regionen_Count also fills _Mapping_Regionen, which the loops below
            ' use directly.
            If Mapping_Regionen_Count = 0 Then
                Return ""
            Else
                sGUID = GUID_Ort
                For Each pMapping As clsRegionMappingDaten In _Mapping_Regionen
                    ' Only mappings whose GUID_Ort is this location and whose GUID_Zentrale is set
                    ' qualify; the first match wins.
                    If Standard.Components.clsGlobalFunctions.GUID_Equal(pMapping.GUID_Ort, sGUID) And Not Standard.Components.clsGlobalFunctions.GUID_Empty(pMapping.GUID_Zentrale) Then
                        Return _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(pMapping.GUID_Zentrale).Zentrale
                    End If
                Next
                ' Parents are checked from the highest index down to 0, each against the same
                ' mapping list, and the first parent with a qualifying mapping decides the result.
                For i As Integer = Parents - 1 To 0 Step -1
                    sGUID = Parent(i).GUID_Ort
                    For Each pMapping As clsRegionMappingDaten In _Mapping_Regionen
                        If Standard.Components.clsGlobalFunctions.GUID_Equal(pMapping.GUID_Ort, sGUID) And Not Standard.Components.clsGlobalFunctions.GUID_Empty(pMapping.GUID_Zentrale) Then
                            Return _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(pMapping.GUID_Zentrale).Zentrale
                        End If
                    Next
                Next
                Return ""
            End If
        End Get
    End Property

#End Region

End Class
