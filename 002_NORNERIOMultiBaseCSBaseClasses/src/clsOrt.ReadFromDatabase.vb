' Loads one place record from the tblGeometrie table into the private fields of a clsOrt, looking
' it up by GUID, by numeric ID, or by one found from the other. Two fixed GUIDs are answered
' without a query and stand for group nodes rather than stored rows. After the row is copied in,
' missing values are filled from what is on hand: geometry from the WGS84 point, the bounding box
' through UpdateBBox, and area, length or perimeter from the geometry. The connection is opened
' here only if it was closed, and closed again on the way out in that case.
Imports System.Data.OleDb
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.GIS

Partial Public Class clsOrt
#Region "Private Methods"
    ''' <summary>
    ''' Rebuilds the object's state from the database. Every exit path leaves it either cleared or
    ''' fully loaded, apart from the two group nodes. The change flags are reset at the end, so a
    ''' freshly loaded object reports no pending changes. When UseAsCopy is True, UseItemAsCopy runs
    ''' after loading, so it sees the loaded values.
    ''' </summary>
    Private Sub ReadFromDatabase(Optional ByVal UseAsCopy As Boolean = False)
        Dim dTemp As Double
        Dim URL1 As Double
        Dim strSQL As New StringBuilder
        Dim lstFields As New List(Of String)
        Dim dsData As DataSet = Nothing
        Dim intCount As Integer
        Dim CloseConnection As Boolean = False
        Dim Table As clsTable

        ' Clearing happens before any check, so an object that cannot be loaded (no connection, no
        ' key, no row) ends up empty rather than keeping values from an earlier load.
        ClearData()
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' A key is needed: either a non-zero ID_Ort or a GUID that is both non-empty and
        ' well-formed. With ID_Ort 0 and a blank or malformed GUID, nothing is loaded.
        If GUID_Empty(_GUID_Ort) And _ID_Ort = 0 Then Exit Sub
        If IsGUID(_GUID_Ort) = False And _ID_Ort = 0 Then Exit Sub
        ' The connection is opened only when it is closed, and CloseConnection records that. A
        ' connection the caller already holds open is therefore left open for them.
        If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then
            CloseConnection = True
            _App.Database.OLEDBConnection.Open()
        End If
        Try

        ' When only the numeric ID is known, the GUID is fetched first, because the main SELECT
        ' below filters by GUID_Ort and not by ID_Ort.
        If _GUID_Ort.Trim = "" Then _GUID_Ort = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "ID_Ort=" & CStr(_ID_Ort), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

        ' These two GUIDs are not looked up in tblGeometrie. They become fixed group entries with
        ' a set name, no geometry, ID_Verwendung -1 and Flag_Group True, and the method returns at
        ' once.
        Select Case FormatGUID_Std(_GUID_Ort)
            Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                _Ortsbezeichnung = "Orte und Gebiete"
                _Geometry = Nothing
                _ID_Verwendung = -1
                _Flag_Group = True
                _HasChanges = False
                If CloseConnection = True Then _App.Database.OLEDBConnection.Close()
                Exit Sub
            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                _Ortsbezeichnung = "Orte ohne Zuordnung"
                _Geometry = Nothing
                _ID_Verwendung = -1
                _Flag_Group = True
                _HasChanges = False
                If CloseConnection = True Then _App.Database.OLEDBConnection.Close()
                Exit Sub
        End Select

        ' When the GUID is known but the ID is 0, the ID is looked up. A GUID with no matching row
        ' gives 0 after NZ, and that means the record does not exist, so the object is cleared
        ' again and left empty.
        If FormatGUID_Std(_GUID_Ort) <> "" And _ID_Ort = 0 Then
            intCount = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Ort", "tblGeometrie", "GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
            If intCount = 0 Then
                ClearData()
                If CloseConnection = True Then _App.Database.OLEDBConnection.Close()
                Exit Sub
            Else
                _ID_Ort = intCount
            End If

        End If

        Table = New clsTable(clsTables.eTables.tblGeometrie)
        ' The column list comes from the table definition for the current schema and DBMS, and
        ' ReplaceAsStatements is applied to it. This happens before the FROM clause is appended,
        ' so only the select list is affected.
        strSQL.Append("SELECT " & Table.FieldsSQL(_App.Database.Schema, False, False, _App.Database.DBMS, lstFields))
        ReplaceAsStatements(strSQL, _App.Database.OLEDBConnection)
        ' The schema is prefixed directly onto tblGeometrie with no separator added, so the schema
        ' value itself must end with whatever separator the DBMS needs.
        If _App.Database.Schema.Trim <> "" Then
            strSQL.Append(" FROM " & _App.Database.Schema.Trim & "tblGeometrie WHERE GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True))
        Else
            strSQL.Append(" FROM tblGeometrie WHERE GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True))
        End If

        dsData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        If Not dsData Is Nothing Then
            ' Only a result of exactly one row is copied into the fields. No row or several rows
            ' leave the object in the state ClearData produced.
            If dsData.Tables(0).Rows.Count = 1 Then
                _GUID_Ort = FormatGUID_Std(CType(NZ(dsData.Tables(0).Rows(0).Item("GUID_Ort").ToString(), ""), String))
                _GUID_Replace = FormatGUID_Std(CType(NZ(dsData.Tables(0).Rows(0).Item("GUID_Replace").ToString(), ""), String))
                _ID_Ort = NZ(dsData.Tables(0).Rows(0).Item("ID_Ort"), 0)
                _Ortsbezeichnung = NZ(dsData.Tables(0).Rows(0).Item("Ortsbezeichnung"), "")
                _Nummer = NZ(dsData.Tables(0).Rows(0).Item("Nummer"), "")
                _KastenNummer = DBValueToNullableInteger(dsData.Tables(0).Rows(0).Item("Kastennummer"))
                _Synonyme = NZ(dsData.Tables(0).Rows(0).Item("Synonyme"), "")
                _ID_Owner = NZ(dsData.Tables(0).Rows(0).Item("ID_Owner"), 0)
                _xWGS84 = DBValueToDouble(dsData.Tables(0).Rows(0).Item("xWGS84"))
                _yWGS84 = DBValueToDouble(dsData.Tables(0).Rows(0).Item("yWGS84"))
                _Geometry = Nothing
                ' Geometry is built from the WKB column when it is not blank. If that gives
                ' nothing and either WGS84 coordinate is non-zero, a point is built from them. For
                ' example, x 13.4 and y 0 still yields a point, while 0 and 0 yields none.
                If NZ(dsData.Tables(0).Rows(0).Item("WKB"), "").ToString.Trim <> "" Then _Geometry = clsFunctions.BinaryToGeometry(dsData.Tables(0).Rows(0).Item("WKB"))
                If _Geometry Is Nothing And (_xWGS84 <> 0 Or _yWGS84 <> 0) Then _Geometry = _App.NetObjects.CreatePoint(_xWGS84, _yWGS84)
                If _Geometry IsNot Nothing Then
                    ' An invalid geometry is replaced by its zero-width buffer, the usual
                    ' NetTopologySuite way to rebuild a valid shape from, for example, a
                    ' self-intersecting polygon.
                    If _Geometry.IsValid = False Then
                        _Geometry = _Geometry.Buffer(0)
                    End If
                End If
                ' A missing creation date becomes the current time when the record is loaded.
                ' Date_Changed below is handled the same way.
                _Date_Create = CDate(NZ(dsData.Tables(0).Rows(0).Item("Date_Create"), Date.MinValue))
                If _Date_Create = Date.MinValue Then _Date_Create = Now
                ' Date_Insert is read only when the result has that column, because the select
                ' list depends on schema and DBMS and may leave it out.
                If dsData.Tables(0).Columns.Contains("Date_Insert") Then _Date_Insert = DBValueToNullableDate(dsData.Tables(0).Rows(0).Item("Date_Insert"), False)
                _Date_Service_Upload = CDate(NZ(dsData.Tables(0).Rows(0).Item("Date_Service_Upload"), Date.MinValue))
                If _Date_Service_Upload = Date.MinValue Then _Date_Service_Upload = Date.MinValue
                _Date_Service_Download = CDate(NZ(dsData.Tables(0).Rows(0).Item("Date_Service_Download"), Date.MinValue))
                If _Date_Service_Download = Date.MinValue Then _Date_Service_Download = Date.MinValue
                _Date_Changed = CDate(NZ(dsData.Tables(0).Rows(0).Item("Date_Changed"), Date.MinValue))
                If _Date_Changed = Date.MinValue Then _Date_Changed = Now
                _ID_Verwendung = NZ(dsData.Tables(0).Rows(0).Item("ID_Verwendung"), 0)
                _MTB = DBValueToNullableInteger(dsData.Tables(0).Rows(0).Item("MTB"))
                _LAEACellCode = DBValueToNullableInteger(dsData.Tables(0).Rows(0).Item("LAEACellCode"))
                _LAEA1CellCode = DBValueToNullableInteger(dsData.Tables(0).Rows(0).Item("LAEA1CellCode"))
                _MTBQ = DBValueToNullableInteger(dsData.Tables(0).Rows(0).Item("MTBQ"))
                _Raster = NZ(dsData.Tables(0).Rows(0).Item("Raster"), "")
                ' A Raster text of "NULL" or "0" counts as no raster and is stored as an empty
                ' string. LAEARaster below follows the same rule.
                If _Raster.Trim.ToUpper = "NULL" Then _Raster = ""
                If _Raster.Trim.ToUpper = "0" Then _Raster = ""
                _LAEARaster = NZ(dsData.Tables(0).Rows(0).Item("LAEARaster"), "")
                If _LAEARaster.Trim.ToUpper = "NULL" Then _LAEARaster = ""
                If _LAEARaster.Trim.ToUpper = "0" Then _LAEARaster = ""
                _ID_Toleranz = NZ(dsData.Tables(0).Rows(0).Item("ID_Toleranz"), 0)
                _ID_Qualitaet = NZ(dsData.Tables(0).Rows(0).Item("ID_Qualitaet"), 0)
                _Hoehe = DBValueToNullableInteger(dsData.Tables(0).Rows(0).Item("Hoehe"))
                _Biotop = NZ(dsData.Tables(0).Rows(0).Item("Biotop"), "")
                _Region = NZ(dsData.Tables(0).Rows(0).Item("Region"), "")
                _Gewaesser = NZ(dsData.Tables(0).Rows(0).Item("Gewaesser"), "")
                _GUID_Betreuer = FormatGUID_Std(CType(NZ(dsData.Tables(0).Rows(0).Item("GUID_Betreuer").ToString(), ""), String))
                _GUID_Paechter = FormatGUID_Std(CType(NZ(dsData.Tables(0).Rows(0).Item("GUID_Paechter").ToString(), ""), String))
                _GUID_Bearbeiter = FormatGUID_Std(CType(NZ(dsData.Tables(0).Rows(0).Item("GUID_Bearbeiter").ToString(), ""), String))
                _GUID_Eigentuemer = FormatGUID_Std(CType(NZ(dsData.Tables(0).Rows(0).Item("GUID_Eigentuemer").ToString(), ""), String))
                _GUID_User = FormatGUID_Std(CType(NZ(dsData.Tables(0).Rows(0).Item("GUID_User").ToString(), ""), String))
                _GUID_Creator = FormatGUID_Std(CType(NZ(dsData.Tables(0).Rows(0).Item("GUID_Creator").ToString(), ""), String))
                _GUID_Parent = FormatGUID_Std(CType(NZ(dsData.Tables(0).Rows(0).Item("GUID_Parent").ToString(), ""), String))
                _GUID_Import = FormatGUID_Std(CType(NZ(dsData.Tables(0).Rows(0).Item("GUID_Import").ToString(), ""), String))
                _Flag_Group = NZ(dsData.Tables(0).Rows(0).Item("Flag_Group"), 0)
                _Flag_Service = NZ(dsData.Tables(0).Rows(0).Item("Flag_Service"), 0)
                _ID_Art_Habitat = NZ(dsData.Tables(0).Rows(0).Item("ID_Art_Habitat"), 0)
                _ID_Kastentyp = NZ(dsData.Tables(0).Rows(0).Item("ID_Kastentyp"), 0)
                _ID_Landschaftstyp = NZ(dsData.Tables(0).Rows(0).Item("ID_Landschaftstyp"), 0)
                _ID_Gewaessertyp = NZ(dsData.Tables(0).Rows(0).Item("ID_Gewaessertyp"), 0)
                _ID_Einzugsgebiet = NZ(dsData.Tables(0).Rows(0).Item("ID_Einzugsgebiet"), 0)
                _ID_Status = NZ(dsData.Tables(0).Rows(0).Item("ID_Status"), 0)
                _ID_Naturraum = NZ(dsData.Tables(0).Rows(0).Item("ID_Naturraum"), 0)
                _ID_Biberrevierdetail = NZ(dsData.Tables(0).Rows(0).Item("ID_Biberrevierdetail"), 0)
                _ID_LageFFHGebiet = NZ(dsData.Tables(0).Rows(0).Item("ID_LageFFHGebiet"), 0)
                _Gueltig_Ab = CDate(NZ(dsData.Tables(0).Rows(0).Item("Gueltig_Ab"), Date.MinValue))
                ' A missing or minimum validity date is reset to Nothing, so both cases end up as
                ' unset. Gueltig_Bis is handled the same way.
                If _Gueltig_Ab = Date.MinValue Then _Gueltig_Ab = Nothing
                _Gueltig_Bis = CDate(NZ(dsData.Tables(0).Rows(0).Item("Gueltig_Bis"), Date.MinValue))
                If _Gueltig_Bis = Date.MinValue Then _Gueltig_Bis = Nothing
                ' The remark text goes through RemoveInvalidChars before it is stored.
                _Bemerkung = RemoveInvalidChars(NZ(dsData.Tables(0).Rows(0).Item("Bemerkung"), ""))
                _Code_EU = NZ(dsData.Tables(0).Rows(0).Item("Code_EU"), "")
                _Euring = NZ(dsData.Tables(0).Rows(0).Item("Euring"), "")
                _Flag_Schutzwuerdigkeit = NZ(dsData.Tables(0).Rows(0).Item("Flag_Schutzwuerdigkeit"), 0)
                _Flag_Visible = NZ(dsData.Tables(0).Rows(0).Item("Flag_Visible"), 0)
                _Flag_Deleted = NZ(dsData.Tables(0).Rows(0).Item("Flag_Deleted"), 0)
                _Flag_Intern = NZ(dsData.Tables(0).Rows(0).Item("Flag_Intern"), 0)
                _RefID = NZ(dsData.Tables(0).Rows(0).Item("RefID"), "")
                _Area = CDbl_DE(NZ(dsData.Tables(0).Rows(0).Item("Area"), 0))
                _Length = CDbl_DE(NZ(dsData.Tables(0).Rows(0).Item("Length"), 0))
                _Perimeter = CDbl_DE(NZ(dsData.Tables(0).Rows(0).Item("Perimeter"), 0))
                _Width = CDbl_DE(NZ(dsData.Tables(0).Rows(0).Item("Width"), 0))
                _Height = CDbl_DE(NZ(dsData.Tables(0).Rows(0).Item("Height"), 0))
                _Flag_FFHZeitraum_3 = NZ(dsData.Tables(0).Rows(0).Item("Flag_FFHZeitraum_3"), 0)
                _Flag_FFHZeitraum_4 = NZ(dsData.Tables(0).Rows(0).Item("Flag_FFHZeitraum_4"), 0)
                _Flag_FFHZeitraum_5 = NZ(dsData.Tables(0).Rows(0).Item("Flag_FFHZeitraum_5"), 0)
                _Flag_FFHZeitraum_6 = NZ(dsData.Tables(0).Rows(0).Item("Flag_FFHZeitraum_6"), 0)
                _Flag_FFHZeitraum_7 = NZ(dsData.Tables(0).Rows(0).Item("Flag_FFHZeitraum_7"), 0)
                _ID_Art_FFH_BfN = NZ(dsData.Tables(0).Rows(0).Item("ID_Art_FFH_BfN"), 0)
                _ID_LRT_FFH_BfN = NZ(dsData.Tables(0).Rows(0).Item("ID_LRT_FFH_BfN"), 0)
                _ID_Ort_FFH_Land = NZ(dsData.Tables(0).Rows(0).Item("ID_Ort_FFH_Land"), "")
                _ID_Ort_FFH_BfN = NZ(dsData.Tables(0).Rows(0).Item("ID_Ort_FFH_BfN"), "")
                _GUID_Ort_Copy = FormatGUID_Std(CType(NZ(dsData.Tables(0).Rows(0).Item("GUID_Ort_Copy").ToString(), ""), String))
                _GUID_Ort_Original = FormatGUID_Std(CType(NZ(dsData.Tables(0).Rows(0).Item("GUID_Ort_Original").ToString(), ""), String))
                ' A geometry whose stored WGS84 point is 0/0, such as a polygon row whose xWGS84
                ' and yWGS84 were never filled, is passed to SetNewGeometry with SRID 4326.
                If _Geometry IsNot Nothing Then
                    If _xWGS84 = 0 And _yWGS84 = 0 Then SetNewGeometry(_Geometry, 4326, True)
                End If
                ' Each bounding-box column is taken only when it holds a number. A non-numeric
                ' value leaves the field at its cleared value.
                If IsNumber(dsData.Tables(0).Rows(0).Item("xMinBBox")) Then _xMinBBox = CDbl(dsData.Tables(0).Rows(0).Item("xMinBBox"))
                If IsNumber(dsData.Tables(0).Rows(0).Item("xMaxBBox")) Then _xMaxBBox = CDbl(dsData.Tables(0).Rows(0).Item("xMaxBBox"))
                If IsNumber(dsData.Tables(0).Rows(0).Item("yMinBBox")) Then _yMinBBox = CDbl(dsData.Tables(0).Rows(0).Item("yMinBBox"))
                If IsNumber(dsData.Tables(0).Rows(0).Item("yMaxBBox")) Then _yMaxBBox = CDbl(dsData.Tables(0).Rows(0).Item("yMaxBBox"))

                ' When all four box values are still zero, the box is treated as never stored and
                ' UpdateBBox computes it.
                If _xMinBBox = 0 AndAlso _xMaxBBox = 0 AndAlso _yMinBBox = 0 AndAlso _yMaxBBox = 0 Then
                    UpdateBBox()
                End If
                ' The values now match the row, so the raster-calculation flag and every change
                ' flag are reset. Anything set during loading must not count as a user edit.
                _IsRasterValuesCalc = False
                _HasChanges = False
                _HasChangesGeometry = False
                _HasChangesForDaten = False
                _HasChangesUserRefData = False
                ' Measures are computed only when a geometry exists and at least one of area,
                ' length or perimeter is 0. GetAreaAndLength returns the area in dTemp and the
                ' length in URL1, both computed for SRID 4326.
                If (_Area = 0 Or _Length = 0 Or _Perimeter = 0) And _Geometry IsNot Nothing Then
                    If _App.NetObjects.GISFunctions.GetAreaAndLength(_Geometry, 4326, dTemp, URL1) Then
                        ' Only zero values are filled, and the measure that does not fit the type
                        ' is forced to 0. For example, a polygon with Area 0 and Perimeter 120
                        ' gets Area set from dTemp, keeps Perimeter 120, and gets Length 0. A line
                        ' keeps or fills Length and gets Area and Perimeter set to 0. Points are
                        ' left unchanged.
                        Select Case Geometrietyp
                            Case eMapServiceLayerGeometrieType.Punkt
                            Case eMapServiceLayerGeometrieType.Linie
                                If _Length = 0 Then _Length = URL1
                                _Area = 0
                                _Perimeter = 0
                            Case eMapServiceLayerGeometrieType.Polygon
                                If _Perimeter = 0 Then _Perimeter = URL1
                                If _Area = 0 Then _Area = dTemp
                                _Length = 0
                        End Select
                    End If
                End If
                ' A box number of 0 means no box, so it becomes Nothing.
                If _KastenNummer IsNot Nothing Then
                    If NZ(_KastenNummer.Value, "").ToString = "0" Then _KastenNummer = Nothing
                End If
            End If
        End If

        ' This assignment goes through the ID_Ort_FFH_BfN property rather than the field. It runs
        ' whether or not a row was loaded, using the value read above or the one left by
        ' ClearData.
        ID_Ort_FFH_BfN = _App.NetObjects.Functions.GetFFHIDOrtBfN(_ID_Ort_FFH_BfN)

        If Not dsData Is Nothing Then dsData.Dispose()
        ' The copy conversion runs only after all fields and derived values are in place, so
        ' UseItemAsCopy works on the complete loaded state.
        If UseAsCopy Then UseItemAsCopy()
        If CloseConnection = True Then _App.Database.OLEDBConnection.Close()
        Finally
            ' The Finally block releases the DataSet and closes a connection this method opened,
            ' including when the early returns or an exception leave the Try.
            If Not dsData Is Nothing Then dsData.Dispose()
            If CloseConnection = True Then _App.Database.OLEDBConnection.Close()
        End Try

    End Sub
#End Region
End Class
