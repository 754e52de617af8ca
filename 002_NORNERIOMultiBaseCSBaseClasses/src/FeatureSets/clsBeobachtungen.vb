' Two classes are defined here. FeatureSets.clsBeobachtungen turns observation rows into a
' DotSpatial point FeatureSet. It loads the rows lazily through the base-class clsBeobachtungen,
' drops rows by ID_Verwendung and by zero coordinates, and moves coordinates onto a TK25 raster
' point according to ID_Herausgabegenauigkeit. It can also reproject the points, and it copies
' only the chosen user fields after cleaning their text. clsImporteList builds one SQL query
' listing tblImporte records with per-table counts, adds row-limit syntax for each DBMS, and
' caches the result until MaxItems, Application or WhereClause changes.
Option Explicit On
Imports DotSpatial.Data
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Namespace FeatureSets

    Public Class clsBeobachtungen
        Private _WhereClause As String
        Private _Dataset As DataSet = Nothing
        ''' <summary>
        ''' Names that UserFields_Add refuses to accept into _FieldsUser, stored lowercase.
        ''' </summary>
        Private _DisableFields As New List(Of String)
        ''' <summary>
        ''' Lowercased names of the columns copied into the FeatureSet attributes; SetDisableFields
        ''' must have filled _DisableFields before any names are added here.
        ''' </summary>
        Private _FieldsUser As New List(Of String)
        Property Application As clsApplication
        Property UseHerausgabe As Boolean = True
        Property UseVerwendung_KeineHerausgabe As Boolean = True
        Property UseVerwendung_Reduziert As Boolean = True
        Property EPSG As Integer = 4326
        Property WhereClause As String
            Get
                Return _WhereClause
            End Get
            Set(value As String)
                ' The value is compared and stored trimmed. Clearing _Dataset only when the text
                ' really changes makes the next FeatureSet access reload through FillDataset,
                ' while repeated identical assignments keep the cached rows.
                If value.Trim = _WhereClause Then
                Else
                    _WhereClause = value.Trim
                    _Dataset = Nothing
                End If
            End Set
        End Property
        ''' <summary>
        ''' Builds a new FeatureSet on every access from the cached _Dataset, so changes to the user
        ''' fields or the Use flags take effect without a reload.
        ''' </summary>
        ReadOnly Property FeatureSet As FeatureSet
            Get
                Dim ReplaceUnicode As New clsReplaceUnicode
                If _Dataset Is Nothing Then FillDataset()
                If _Dataset IsNot Nothing Then
                    Dim ResultFeatureSet As New FeatureSet(FeatureType.Point)

                    ' Only columns that the Contains helper finds in _FieldsUser become attribute
                    ' columns. The same test is repeated per row below, so the values written
                    ' later always have a matching column.
                    For Each dc As DataColumn In _Dataset.Tables(0).Columns
                        If Contains(_FieldsUser, dc.ColumnName, True) Then
                            ResultFeatureSet.DataTable.Columns.Add(dc.ColumnName, dc.DataType, dc.Expression)
                        End If
                    Next


                    For Each dr As DataRow In _Dataset.Tables(0).Rows
                        ' NZ turns a null coordinate into 0; a row whose two coordinates both end
                        ' up 0 is excluded further down.
                        Dim xWGS84 As Double = CDbl(NZ(dr("xWGS84"), 0))
                        Dim yWGS84 As Double = CDbl(NZ(dr("yWGS84"), 0))
                        Dim Export As Boolean = True

                        ' The row value takes priority. If it is 0 or null, the per-species value
                        ' for the row's ID_Art and the current Bundesland is used, and if that is
                        ' also 0 the ID falls back to 1. Example: a null ID with a lookup result
                        ' of 0 becomes 1, so the row is exported with all fields intact.
                        Dim ID_Verwendung As Integer = NZ(dr("ID_Verwendung"), 0)
                        If ID_Verwendung = 0 Then
                            ID_Verwendung = Application.NetObjects.ArtData.ArtDataVerwendung(NZ(dr("ID_Art"), 0)).Get_ID_Verwendung(Application.System.Bundesland)
                        End If
                        If ID_Verwendung = 0 Then ID_Verwendung = 1

                        ' With UseVerwendung_KeineHerausgabe set, rows with ID_Verwendung 3 or 4
                        ' are skipped entirely; with the flag cleared, they are exported like any
                        ' other row.
                        If UseVerwendung_KeineHerausgabe = True AndAlso ID_Verwendung = 3 Then Export = False
                        If UseVerwendung_KeineHerausgabe = True AndAlso ID_Verwendung = 4 Then Export = False

                        ' Rows lacking both coordinates are skipped regardless of the other flags.
                        If xWGS84 = 0 AndAlso yWGS84 = 0 Then Export = False
                        If Export = True Then
                            If UseHerausgabe Then
                                'Löschen der Punktgenauigkeit zur Laufzeit
                                Dim ID_Herausgabe As Integer = NZ(dr("ID_Herausgabegenauigkeit"), 0)
                                If ID_Herausgabe = 0 Then
                                    ID_Herausgabe = Application.NetObjects.ArtData.ArtDataHerausgabe(NZ(dr("ID_Art"), 0)).Get_ID_Herausgabegenauigkeit(Application.System.Bundesland)
                                End If
                                If ID_Herausgabe = 0 Then ID_Herausgabe = 1
                                ' For IDs 2 to 6 the raster argument passed is 7 minus the ID (2
                                ' gives 5, 6 gives 1), and IDs 7, 8 and 9 all pass 0. ID 1 and any
                                ' unlisted value leave the coordinates untouched.
                                Select Case ID_Herausgabe
                                    Case 2
                                        ' GetTK25RasterPoint receives no coordinates of its own,
                                        ' so it works on the point set just before; the two calls
                                        ' must stay in this order in each branch.
                                        Application.NetObjects.Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
                                        Dim NewPoint As NetTopologySuite.Geometries.Coordinate = Application.NetObjects.Fundpunkt.GetTK25RasterPoint(4326, 5, Nothing)
                                        xWGS84 = NewPoint.X
                                        yWGS84 = NewPoint.Y
                                    Case 3
                                        Application.NetObjects.Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
                                        Dim NewPoint As NetTopologySuite.Geometries.Coordinate = Application.NetObjects.Fundpunkt.GetTK25RasterPoint(4326, 4, Nothing)
                                        xWGS84 = NewPoint.X
                                        yWGS84 = NewPoint.Y
                                    Case 4
                                        Application.NetObjects.Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
                                        Dim NewPoint As NetTopologySuite.Geometries.Coordinate = Application.NetObjects.Fundpunkt.GetTK25RasterPoint(4326, 3, Nothing)
                                        xWGS84 = NewPoint.X
                                        yWGS84 = NewPoint.Y
                                    Case 5
                                        Application.NetObjects.Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
                                        Dim NewPoint As NetTopologySuite.Geometries.Coordinate = Application.NetObjects.Fundpunkt.GetTK25RasterPoint(4326, 2, Nothing)
                                        xWGS84 = NewPoint.X
                                        yWGS84 = NewPoint.Y
                                    Case 6
                                        Application.NetObjects.Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
                                        Dim NewPoint As NetTopologySuite.Geometries.Coordinate = Application.NetObjects.Fundpunkt.GetTK25RasterPoint(4326, 1, Nothing)
                                        xWGS84 = NewPoint.X
                                        yWGS84 = NewPoint.Y
                                    Case 7, 8, 9
                                        Application.NetObjects.Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
                                        Dim NewPoint As NetTopologySuite.Geometries.Coordinate = Application.NetObjects.Fundpunkt.GetTK25RasterPoint(4326, 0, Nothing)
                                        xWGS84 = NewPoint.X
                                        yWGS84 = NewPoint.Y
                                End Select
                            End If
                            ' Raster snapping always happens in 4326 first; only afterwards, and
                            ' only when EPSG differs, is ProjectPoint called. The point below is
                            ' then built from the same two variables.
                            If EPSG <> 4326 Then
                                Application.NetObjects.Projection.ProjectPoint(xWGS84, yWGS84, 4326, EPSG)
                            End If
                            Dim Geometry As NetTopologySuite.Geometries.Geometry = Application.NetObjects.CreatePoint(xWGS84, yWGS84)
                            ' AddFeature hands back the new feature, whose DataRow receives the
                            ' attribute values in the loop below.
                            Dim tempFeature As DotSpatial.Data.IFeature = ResultFeatureSet.AddFeature(Geometry)
                            For Each dc As DataColumn In _Dataset.Tables(0).Columns
                                If Contains(_FieldsUser, dc.ColumnName, True) Then
                                    ' Null fields are mapped to the marker text and then left
                                    ' unset. A field whose stored text is exactly that marker is
                                    ' left unset as well.
                                    Dim ValueString As String = CStr(NZ(dr(dc.ColumnName()), "DBNULL.VALUE"))
                                    If ValueString <> "DBNULL.VALUE" Then
                                        ' The order matters: CR+LF pairs are removed first, so
                                        ' only a lone CR becomes "|". In VB, "\n" is the literal
                                        ' two-character sequence and not a line feed. Example: "a"
                                        ' & vbCrLf & "b" gives "ab", and "a" & vbCr & "b" gives
                                        ' "a|b".
                                        ValueString = ValueString.Replace(vbCrLf, "")
                                        ValueString = ValueString.Replace(vbCr, "|")
                                        ValueString = ValueString.Replace("\n", "|")
                                        ValueString = ReplaceUnicode.ReplaceChars(ValueString)
                                        ' For ID_Verwendung 2 with UseVerwendung_Reduziert set,
                                        ' the Ortsbezeichnung and Bemerkung values are replaced by
                                        ' fixed text, matched on the lowercased column name.
                                        ' Bemerkung is not among the standard fields, so it is
                                        ' only affected after being added with UserFields_Add.
                                        If UseVerwendung_Reduziert And ID_Verwendung = 2 Then
                                            Select Case dc.ColumnName.ToLower
                                                Case "ortsbezeichnung"
                                                    tempFeature.DataRow(dc.ColumnName()) = "Ortsbezeichnung bei Export gelöscht"
                                                Case "bemerkung"
                                                    tempFeature.DataRow(dc.ColumnName()) = "Bemerkung bei Export gelöscht"
                                                Case Else
                                                    tempFeature.DataRow(dc.ColumnName()) = ValueString
                                            End Select
                                        Else
                                            tempFeature.DataRow(dc.ColumnName()) = ValueString
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                    Return ResultFeatureSet
                Else
                    ' Reached when FillDataset left _Dataset empty, so callers must handle
                    ' Nothing.
                    Return Nothing
                End If
            End Get
        End Property

        Public Sub New(Application As clsApplication)
            MyBase.New()
            Me.Application = Application
            _Dataset = Nothing
            ' The disabled list is filled before the standard fields are added, so UserFields_Add
            ' can already reject disabled names.
            SetDisableFields()
            UserFields_SetStandard()
        End Sub
        Private Sub SetDisableFields()
            _DisableFields?.Clear()
            _DisableFields?.Add("xWGS84".ToLower)
            _DisableFields?.Add("yWGS84".ToLower)
            _DisableFields?.Add("oGeometrie".ToLower)
            _DisableFields?.Add("sFeature".ToLower)
            _DisableFields?.Add("ID_Verwendung".ToLower)
            _DisableFields?.Add("ID_Herausgabe".ToLower)
        End Sub
        Public Sub UserFields_Clear()
            _FieldsUser?.Clear()
        End Sub
        ''' <summary>
        ''' Replaces any custom selection with the default field list. Duplicates and disabled names
        ''' are filtered by UserFields_Add.
        ''' </summary>
        Public Sub UserFields_SetStandard()
            UserFields_Clear()
            UserFields_Add("Art_Deutsch")
            UserFields_Add("Art_Wissenschaftlich")
            UserFields_Add("Autor")
            UserFields_Add("Ortsbezeichnung")
            UserFields_Add("MTB")
            UserFields_Add("MTBQ")
            UserFields_Add("Region")
            UserFields_Add("Biotop")
            UserFields_Add("Beobachter")
            UserFields_Add("Bestimmer")
            UserFields_Add("Datum")
            UserFields_Add("Monat")
            UserFields_Add("Jahr")
            UserFields_Add("Anzahl")
            UserFields_Add("Details")
            UserFields_Add("Einheit")
            UserFields_Add("Nachweistyp")
            UserFields_Add("Toleranz")
            UserFields_Add("Verhalten")
            UserFields_Add("Reproduktion")
            UserFields_Add("Herkunft")
            UserFields_Add("Quelle")
            UserFields_Add("Sammlung")
        End Sub
        Private Sub FillDataset()
            ' Loading is delegated to the base-class clsBeobachtungen using the trimmed where
            ' clause and the tblDatenWithJoins dataset type; its Dataset becomes the local cache.
            With New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungen(Application)
                .WhereClause = _WhereClause
                .DatasetTyp = NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungen.eDatasetTyp.tblDatenWithJoins
                _Dataset = .Dataset
            End With
        End Sub
        Public Sub UserFields_Add(FieldName As String)
            ' Names are stored lowercase and added only once. Names on the disabled list are
            ' silently ignored.
            If Contains(_FieldsUser, FieldName, True) = False And Contains(_DisableFields, FieldName, True) = False Then
                _FieldsUser.Add(FieldName.ToLower)
            End If
        End Sub
        Public Sub UserFields_Remove(FieldName As String)
            ' RemoveItem receives the same True flag as the Contains checks in UserFields_Add.
            RemoveItem(_FieldsUser, FieldName, True)
        End Sub

    End Class

End Namespace

''' <summary>
''' Lists import records from tblImporte, with counts from related tables, newest first.
''' </summary>
Public Class clsImporteList
    Private _App As clsApplication
    ''' <summary>
    ''' A limit is applied only when the value is greater than 0, so 0 and any negative value both
    ''' return all rows.
    ''' </summary>
    Private _MaxItems As Integer = 0 '-1 für alle Sätze
    Private _WhereClause As String = ""
    Private _Dataset As DataSet = Nothing
    Property MaxItems As Integer
        Get
            Return _MaxItems
        End Get
        Set(value As Integer)
            ' Resets only on a real change, so setting the same value keeps the cached dataset.
            If value = _MaxItems Then Exit Property
            _MaxItems = value
            Reset()
        End Set
    End Property
    Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Unlike the other setters, this one resets even when the same application is assigned
            ' again.
            _App = value
            Reset()
        End Set
    End Property
    Property WhereClause As String
        Get
            Return _WhereClause
        End Get
        Set(value As String)
            ' Trimmed values are compared and stored, so whitespace-only changes do not trigger a
            ' reload.
            If value.Trim = _WhereClause.Trim Then Exit Property
            _WhereClause = value.Trim
            Reset()
        End Set
    End Property
    ReadOnly Property Dataset As DataSet
        Get
            ' The query runs lazily on the first access after construction or a Reset.
            If _Dataset Is Nothing Then FillDataset()
            Return _Dataset
        End Get
    End Property

    Public Sub New(Application As clsApplication)
        MyBase.New()
        _App = Application
        Reset()
    End Sub
    Public Sub Reset()
        ' Disposing before dropping the reference releases the old dataset; the next Dataset
        ' access then rebuilds it.
        _Dataset?.Dispose()
        _Dataset = Nothing
    End Sub
    Private Sub FillDataset()
        Dim sbSql As New Text.StringBuilder()
        Dim sbWhere As New Text.StringBuilder()
        sbSql.Append("SELECT ")
        ' SQL Server and SQL Server Compact get the limit as TOP right after SELECT. Oracle and
        ' MySQL receive their limit further down, and any other DBMS gets no limit. Example:
        ' MaxItems 50 on SQL Server produces "SELECT TOP 50 * FROM (...".
        If _MaxItems > 0 Then
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eSQLServer,
                    Enums.eDBMS.eSQLServerCompact
                    sbSql.Append("TOP " & _MaxItems & " ")
            End Select
        End If
        ' The inner query is wrapped as a derived table aliased tblImporte, so the outer WHERE and
        ' ORDER BY can use computed columns such as Anzahl_Beobachtungen or Importtyp.
        sbSql.Append("* FROM (")


        sbSql.Append("SELECT ")
        sbSql.Append("tblImporte.GUID_Import AS GUID_Import, DateImport AS DateImport, DateFile AS DateFile, FileName AS FileName, ")
        ' Importtyp is selected as an empty placeholder and filled in after loading.
        sbSql.Append("tblImporte.GUID_User AS GUID_User, tblImporte.GUID_Beobachter AS GUID_Beobachter, Flag_Commit AS Flag_Commit, ID_Importtyp AS ID_Importtyp, '' AS Importtyp, ")
        sbSql.Append("ID_Vorgang AS ID_Vorgang, Aktenzeichen AS Aktenzeichen, tblUser.Username AS Username, tblBeobachter.Beobachter AS Beobachter")
        ' Each correlated subquery counts the rows of one table that belong to the import. Atlas,
        ' Beobachter, Geometrie, Herkunft and Sammlung count only rows with Flag_Deleted=0; the
        ' others count every row.
        sbSql.Append(", (SELECT COUNT(*) FROM tblDaten WHERE tblDaten.GUID_Import=tblImporte.GUID_Import) AS Anzahl_Beobachtungen ")
        sbSql.Append(", (SELECT COUNT(*) FROM tblTrash WHERE tblTrash.GUID_Import=tblImporte.GUID_Import) AS Anzahl_Papierkorb ")
        sbSql.Append(", (SELECT COUNT(*) FROM tblAufnahme WHERE tblAufnahme.GUID_Import=tblImporte.GUID_Import) AS Anzahl_Aufnahmen ")
        sbSql.Append(", (SELECT COUNT(*) FROM tblAtlas WHERE tblAtlas.GUID_Import=tblImporte.GUID_Import AND Flag_Deleted=0) AS Anzahl_Atlas ")
        sbSql.Append(", (SELECT COUNT(*) FROM tblBeobachter WHERE tblBeobachter.GUID_Import=tblImporte.GUID_Import AND Flag_Deleted=0) AS Anzahl_Beobachter ")
        sbSql.Append(", (SELECT COUNT(*) FROM tblGeometrie WHERE tblGeometrie.GUID_Import=tblImporte.GUID_Import AND Flag_Deleted=0) AS Anzahl_Orte ")
        sbSql.Append(", (SELECT COUNT(*) FROM tblHerkunft WHERE tblHerkunft.GUID_Import=tblImporte.GUID_Import AND Flag_Deleted=0) AS Anzahl_Herkunft ")
        sbSql.Append(", (SELECT COUNT(*) FROM tblSammlung WHERE tblSammlung.GUID_Import=tblImporte.GUID_Import AND Flag_Deleted=0) AS Anzahl_Sammlung ")
        sbSql.Append(", (SELECT COUNT(*) FROM tblFFHBewertung WHERE tblFFHBewertung.GUID_Import=tblImporte.GUID_Import) AS Anzahl_FFHBewertung ")
        sbSql.Append(", (SELECT COUNT(*) FROM tblFFHLRTBewertung WHERE tblFFHLRTBewertung.GUID_Import=tblImporte.GUID_Import) AS Anzahl_FFHLRTBewertung ")
        sbSql.Append("FROM tblImporte ")
        sbSql.Append("LEFT OUTER JOIN tblUser ON tblImporte.GUID_User = tblUser.GUID_User ")
        sbSql.Append("LEFT OUTER JOIN tblBeobachter ON tblImporte.GUID_Beobachter = tblBeobachter.GUID_Beobachter ")
        sbSql.Append(") tblImporte")

        ' The caller's clause is parenthesised so that an OR inside it cannot bind with the ROWNUM
        ' condition appended for Oracle. Example: "A OR B" becomes "(A OR B) AND ROWNUM <= 50".
        If _WhereClause.Trim <> "" Then sbWhere.Append("(" & _WhereClause & ")")

        If _MaxItems > 0 Then
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eOracle
                    If sbWhere.Length > 0 Then sbWhere.Append(" AND ")
                    sbWhere.Append("ROWNUM <= " & _MaxItems)
            End Select
        End If

        If sbWhere.Length > 0 Then
            sbSql.Append(" WHERE " & sbWhere.ToString)
        End If

        ' Sorted by DateImport descending, then DateFile descending, then FileName.
        sbSql.Append(" ORDER BY DateImport DESC, DateFile DESC, FileName")
        If _MaxItems > 0 Then
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eMySQL
                    ' MySQL takes its limit as LIMIT after ORDER BY.
                    sbSql.Append(" LIMIT " & _MaxItems)
            End Select
        End If

        _Dataset = _App.Database.GetDataset(sbSql.ToString)
        For Each dr As DataRow In _Dataset.Tables(0).Rows
            ' Rows with an ID_Importtyp of 0 or null keep the empty Importtyp. Every other ID is
            ' converted to eImportTypes and its enum description is written into the row.
            If NZ(dr("ID_Importtyp"), 0) = 0 Then
            Else
                dr("Importtyp") = clsEnums.GetEnumDescription(CType(NZ(dr("ID_Importtyp"), 0), clsEnums.eImportTypes))
            End If
        Next
        ' Only for Oracle and MySQL is the Flag_Commit column passed through
        ' UpdateDataBaseFlagFields after loading.
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eOracle,
                Enums.eDBMS.eMySQL
                _App.NetObjects.Functions.UpdateDataBaseFlagFields(_Dataset, "Flag_Commit", Nothing)
        End Select
    End Sub
End Class
