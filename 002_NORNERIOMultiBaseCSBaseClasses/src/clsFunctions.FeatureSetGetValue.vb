' Helpers on the shared clsFunctions class that move data between the application's databases,
' DataTables and the screen. Features of a DotSpatial feature set are turned into literal INSERT
' text whose shape depends on the DBMS, and a site's geometry is stored as WKB together with its
' bounding box; both paths take a NetTopologySuite geometry and its GIS center point. Other
' routines search a DataTable across several columns, reduce species system codes to the shortest
' covering prefixes, format coordinates for the user's coordinate system and read a last-work date
' from a stored parameter string. None of the methods keeps state of its own; everything comes in
' through parameters or the clsApplication object, so no call order is required.
Option Strict Off
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.GIS.clsCoordinateSystems
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports DevExpress.XtraCharts
Imports System.Math
Imports NORNERIO.Standard.Geometrie
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.Dynamic
Imports Newtonsoft.Json.Linq
Imports DevExpress.Utils.Frames
Imports ICSharpCode.SharpZipLib.GZip
Imports System.Security.Cryptography


Partial Public Class clsFunctions

    ''' <summary>
    ''' Writes every feature as one row: the column list is built once, then each feature adds a
    ''' value tuple. PostgreSQL runs one INSERT per feature at once; MySQL collects all tuples into
    ''' one multi-row INSERT run at the end; Oracle collects "INTO table (cols) VALUES (...)"
    ''' clauses and runs them as INSERT ALL ... SELECT 1 FROM DUAL in batches. Any other eDBMS value
    ''' executes nothing and returns False.
    ''' </summary>
    Private Function InsertFeatureSetToTable(ByVal Application As clsApplication, ByVal oFeatureSet As DotSpatial.Data.FeatureSet, ByVal oCnn As Object, ByVal oDBMS As eDBMS, ByVal TableName As String, ByVal SchemaName As String, ByVal PrimaryKeyFieldName As String, ByVal PrimaryKeyFieldDataType As eBasisDataTypes, ByVal HasGeometryField As Boolean, ByVal EPSG As Integer) As Boolean

        Dim sFieldNames As New System.Text.StringBuilder
        Dim sValues As New System.Text.StringBuilder
        Dim sInsert As New System.Text.StringBuilder
        Dim sSQL As String
        Dim oGeometry As NetTopologySuite.Geometries.Geometry
        Dim oCenterPoint As NetTopologySuite.Geometries.Coordinate
        Dim RowCount As Integer = 0

        sFieldNames.Append("(")
        ' The key column comes first so that its value, appended first in each tuple, lines up
        ' with it.
        If PrimaryKeyFieldName.Trim <> "" Then sFieldNames.Append(PrimaryKeyFieldName & ", ")
        For Each oColumn As System.Data.DataColumn In oFeatureSet.DataTable.Columns
            Select Case oColumn.ColumnName.Trim.ToLower
                ' These names are skipped because the method appends its own X, Y, sFeature, EPSG
                ' and optional GEOM at the end; the value loop below must skip exactly the same
                ' columns in the same order, or values shift against names.
                Case "x", "y", "sfeature", "epsg", "geom"
                    ' bekommen wir vom WebService aber aus der Schnittstelle kennen wir diese Spalten nicht
                Case PrimaryKeyFieldName.ToLower
                    ' nur hinzufügen, wenn zu importierende Tabelle keinen PrimaryKey-Wert haben soll
                Case Else
                    sFieldNames.Append(oColumn.ColumnName & ", ")
            End Select
        Next
        If HasGeometryField Then sFieldNames.Append("GEOM, ")
        ' The list ends with "VALUES ", so it can be followed directly by tuples for MySQL and
        ' PostgreSQL and is also reused inside each Oracle INTO clause.
        sFieldNames.Append("X, Y, sFeature, EPSG) VALUES ")

        For Each oFeature As DotSpatial.Data.Feature In oFeatureSet.Features
            Select Case oDBMS
                ' MySQL separates tuples with a comma, none before the first, so the final
                ' statement reads VALUES (...),(...).
                Case eDBMS.eMySQL
                    If sInsert.Length > 0 Then
                        sInsert.Append(",")
                    End If
                Case eDBMS.eOracle
                    ' Oracle's multi-table insert needs the table and column list repeated in
                    ' front of every row.
                    sInsert.Append("INTO " & SchemaName & TableName & " " & sFieldNames.ToString & " ")
            End Select
            sInsert.Append("(")
            If PrimaryKeyFieldName.Trim <> "" Then
                Select Case PrimaryKeyFieldDataType
                    Case eBasisDataTypes.System_GUID
                        ' GUID keys go through FormatGUID for the target DBMS, double keys are
                        ' written bare, anything else is quoted as text.
                        sInsert.Append(FormatGUID(NZ(oFeature.DataRow.Item(PrimaryKeyFieldName), "").ToString, oDBMS, ",", True) & ", ")
                    Case eBasisDataTypes.System_Double
                        sInsert.Append(NZ(oFeature.DataRow.Item(PrimaryKeyFieldName), 0).ToString & ", ")
                    Case Else
                        sInsert.Append(FormatValue(NZ(oFeature.DataRow.Item(PrimaryKeyFieldName), "").ToString(), True, True, "", eDBMS.eSQLServer, False, False, False) & ", ")
                End Select
            End If
            For Each oColumn As System.Data.DataColumn In oFeatureSet.DataTable.Columns
                Select Case oColumn.ColumnName.Trim.ToLower
                    Case "x", "y", "sfeature", "epsg", "geom"
                        ' bekommen wir vom WebService aber aus der Schnittstelle kennen wir diese Spalten nicht
                    Case PrimaryKeyFieldName.ToLower
                        ' nur hinzufügen, wenn zu importierende Tabelle keinen PrimaryKey-Wert haben soll
                    Case Else
                        ' The value is formatted by the column's type: numeric and date columns
                        ' write NULL when the cell does not hold a number or date, GUID columns go
                        ' through FormatGUID, and all remaining columns are quoted text.
                        If Application.NetObjects.Access.IsColumnNumeric(oColumn) Then
                            If IsNumber(oFeature.DataRow.Item(oColumn.ColumnName)) Then
                                sInsert.Append(FormatValue(NZ(oFeature.DataRow.Item(oColumn.ColumnName), 0), False, True, "", eDBMS.eSQLServer, False, False, False) & ", ")
                            Else
                                sInsert.Append("NULL, ")
                            End If
                        ElseIf Application.NetObjects.Access.IsColumnGUID(oColumn) Then
                            sInsert.Append(FormatGUID(NZ(oFeature.DataRow.Item(oColumn.ColumnName), "").ToString(), oDBMS, ",", True) & ", ")
                        ElseIf Application.NetObjects.Access.IsColumnDate(oColumn) Then
                            If IsDate(oFeature.DataRow.Item(oColumn.ColumnName)) Then
                                sInsert.Append(FormatDate(NZ(oFeature.DataRow.Item(oColumn.ColumnName), ""), oCnn, True) & ", ")
                            Else
                                sInsert.Append("NULL, ")
                            End If
                        ElseIf Application.NetObjects.Access.IsColumnBoolean(oColumn, oDBMS) Then
                            ' Boolean cells are read as text: "1", "true", "ja" or "on" in any
                            ' case, e.g. " Ja " trimmed and lowered to "ja", give 1; anything
                            ' else, empty included, gives 0.
                            Select Case NZ(oFeature.DataRow.Item(oColumn.ColumnName).ToString, "").ToString.Trim.ToLower
                                Case "1", "true", "ja", "on"
                                    sInsert.Append(FormatValue(1, False, True, "", eDBMS.eSQLServer, False, False, False) & ", ")
                                Case Else
                                    sInsert.Append(FormatValue(0, False, True, "", eDBMS.eSQLServer, False, False, False) & ", ")
                            End Select
                        Else
                            sInsert.Append(FormatValue(NZ(oFeature.DataRow.Item(oColumn.ColumnName).ToString, ""), True, True, "", eDBMS.eSQLServer, False, False, False) & ", ")
                        End If
                End Select
            Next

            oGeometry = oFeature.Geometry
            ' The center point fills the X and Y columns; the geometry itself fills sFeature and,
            ' when asked for, GEOM.
            oCenterPoint = Application.NetObjects.GISFunctions.GetCenterPoint(oGeometry)

            If HasGeometryField Then
                ' Only Oracle and PostgreSQL get a GEOM value here; commas in the WKT are turned
                ' into dots so decimals written with a comma separator still parse.
                Select Case oDBMS
                    Case eDBMS.eOracle
                        sInsert.Append("SDO_UTIL.FROM_WKTGEOMETRY('" & oGeometry.ToText.Replace(",", ".") & "'), ")
                    Case eDBMS.ePostGreSQL
                        sInsert.Append("st_geomfromtext('" & oGeometry.ToText.Replace(",", ".") & "', " & EPSG & "), ")
                End Select
            End If
            ' hier noch entscheiden, ob x/y decimals oder integers sind
            If Application.NetObjects.CoordSystems.HasDecimals(EPSG) Then
                sInsert.Append(oCenterPoint.X.ToString.Replace(",", ".") & ", ")
                sInsert.Append(oCenterPoint.Y.ToString.Replace(",", ".") & ", ")
                sInsert.Append("'" & oGeometry.ToText & "', ")
            Else
                sInsert.Append(CInt(oCenterPoint.X) & ", ")
                sInsert.Append(CInt(oCenterPoint.Y) & ", ")
                sInsert.Append("'" & oGeometry.ToText & "', ")
            End If
            ' EPSG closes the tuple, matching the last name in the column list.
            sInsert.Append(EPSG)
            sInsert.Append(") ")
            Select Case oDBMS
                Case eDBMS.ePostGreSQL
                    ' Each PostgreSQL feature is inserted on its own; a negative result aborts
                    ' with False, and clearing the buffer lets the next feature start a fresh
                    ' tuple.
                    sSQL = "INSERT INTO " & SchemaName & TableName & " " & sFieldNames.ToString & sInsert.ToString
                    If Application.NetObjects.Access.Execute(oCnn, sSQL, Application.Database.CommandTimeOut, Nothing, False) < 0 Then
                        Return False
                    End If
                    sInsert.Clear()
                Case eDBMS.eOracle
                    ' The counter rises after the clause is appended, so the flush fires when the
                    ' 101st clause is in the buffer; each full Oracle batch thus carries 101 rows
                    ' and the counter restarts at zero.
                    RowCount += 1
                    If RowCount > 100 Then                                          ' oracle nur bis 100 rows auf einmal
                        sSQL = "INSERT ALL " & sInsert.ToString & "SELECT 1 FROM DUAL"
                        If Application.NetObjects.Access.Execute(oCnn, sSQL, Application.Database.CommandTimeOut, Nothing, False) < 1 Then
                            Return False
                        End If
                        sInsert.Clear()
                        RowCount = 0                                                ' rowcount zurücksetzen
                    End If
            End Select
        Next

        ' Flushes what the loop left: MySQL succeeds only when at least one row was affected.
        Select Case oDBMS
            Case eDBMS.eMySQL
                sSQL = "INSERT INTO " & SchemaName & TableName & " " & sFieldNames.ToString & sInsert.ToString
                If Application.NetObjects.Access.Execute(oCnn, sSQL, Application.Database.CommandTimeOut, Nothing, False) > 0 Then
                    Return True
                Else
                    Return False
                End If
            Case eDBMS.eOracle
                ' Leftover Oracle clauses are sent as a last batch; when none are left because the
                ' loop just flushed, the import counts as done.
                If sInsert.Length > 0 Then
                    sSQL = "INSERT ALL " & sInsert.ToString & "SELECT 1 FROM DUAL"
                    If Application.NetObjects.Access.Execute(oCnn, sSQL, Application.Database.CommandTimeOut, Nothing, False) > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            Case eDBMS.ePostGreSQL
                ' PostgreSQL rows were already written inside the loop.
                Return True
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Copies grid colours, grid lines, row height, font and selection colour from the user options
    ''' onto the list search form; does nothing when either argument is Nothing.
    ''' </summary>
    Public Sub SetStyle_ListSearch(ByRef oListSearch As Standard.Components.Forms.DevEx.frmListSearch, ByVal oApplication As clsApplication)

        If oApplication Is Nothing Then Exit Sub
        If oListSearch Is Nothing Then Exit Sub

        ' Hintergrundfarbe
        oListSearch.IsUseAlternatingRowColor = oApplication.Optionen.AppSettings.IsShowGrid2Farbig
        ' Gittenlinien
        oListSearch.IsUseGridLines = oApplication.Optionen.AppSettings.IsShowGridLines
        ' Zeilenhöhe
        oListSearch.ListItemSize = oApplication.Optionen.ViewSettings.ListItemSize
        ' Schriftart/-größe
        oListSearch.ListItemFont = oApplication.Optionen.ViewSettings.ListItemFont
        ' Farbe für die Selection
        oListSearch.SelectionBackColor = oApplication.System.SelectionColor

    End Sub

    Public Function GetEmptyComboBoxDataTable(ByVal AddEmptyItem As Boolean) As System.Data.DataTable
        ' liefert eine Datatable mit den Spalten "DisplayMember" und "ValueMember", welche als Datasource an die 
        ' ComboBox.OwnCombo-Methode übergeben werden kann (vermeidet den "keine gültige Tabelle" - Fehler)
        Dim oDataTable As New System.Data.DataTable
        Dim oDataRow As System.Data.DataRow

        oDataTable.Columns.Add("DisplayMember", System.Type.GetType("System.String"))
        oDataTable.Columns.Add("ValueMember", System.Type.GetType("System.String"))
        ' The placeholder row holds the empty GUID in standard format as its value, so choosing it
        ' yields a GUID string rather than an empty value.
        If AddEmptyItem = True Then
            oDataRow = oDataTable.NewRow
            oDataRow.Item("ValueMember") = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)
            oDataRow.Item("DisplayMember") = "- keine Auswahl -"
            oDataTable.Rows.Add(oDataRow)
        End If
        Return oDataTable
    End Function

    ''' <summary>
    ''' Repairs invalid polygons, derives the bounding box, and writes the geometry as WKB into
    ''' tblGeometrie.WKB for the site, with the box columns and optional change date set in the same
    ''' update. Returns False only for a blank GUID_Ort; when oGeometry is Nothing nothing is
    ''' written and True is still returned.
    ''' </summary>
    Public Function Update_Geometry_Orte(ByVal DataBase As clsApplication_Database, ByVal GUID_Ort As String, ByVal oGeometry As NetTopologySuite.Geometries.Geometry,
        Optional ByVal SQLZusatz As String = "",                    ' als Zusatz des UpdateBefehls
        Optional ByVal SetDateChanged As Boolean = True) As Boolean ' muss true sein bei Geometrieänderung

        Dim oGISFunction As New NORNERIO.Standard.GIS.clsFunctions
        Dim oCenterPoint As NetTopologySuite.Geometries.Coordinate
        Dim dblxMinBBox As Double, dblxMaxBBox As Double, dblyMinBBox As Double, dblyMaxBBox As Double
        Dim Änderungsdatum As String
        Dim Update As String = ""

        If GUID_Ort.Trim = "" Then
            ' kein Datensatz soll upgedatet werden
            Return False
        End If

        If oGeometry IsNot Nothing Then
            If TypeOf (oGeometry) Is NetTopologySuite.Geometries.MultiPolygon Then
                ' Buffer(0) rebuilds an invalid polygon, such as one that crosses itself, into a
                ' valid shape; only Polygon and MultiPolygon are repaired, other types are stored
                ' as given.
                If oGeometry.IsValid = False Then
                    oGeometry = oGeometry.Buffer(0)
                End If
            ElseIf TypeOf (oGeometry) Is NetTopologySuite.Geometries.Polygon Then
                If oGeometry.IsValid = False Then
                    oGeometry = oGeometry.Buffer(0)
                End If
            End If

            oCenterPoint = oGISFunction.GetCenterPoint(oGeometry)
            ' A point's box collapses to its center point, so min and max are equal on both axes.
            If TypeOf (oGeometry) Is NetTopologySuite.Geometries.Point Then
                dblxMinBBox = oCenterPoint.X
                dblxMaxBBox = oCenterPoint.X
                dblyMinBBox = oCenterPoint.Y
                dblyMaxBBox = oCenterPoint.Y
            Else
                dblxMinBBox = oGeometry.Envelope.EnvelopeInternal.MinX
                dblxMaxBBox = oGeometry.Envelope.EnvelopeInternal.MaxX
                dblyMinBBox = oGeometry.Envelope.EnvelopeInternal.MinY
                dblyMaxBBox = oGeometry.Envelope.EnvelopeInternal.MaxY
            End If

            If SetDateChanged Then
                ' Änderungsdatum mitaktualisieren
                Änderungsdatum = FormatDate(DateAndTime.Now, DataBase.OLEDBConnection, False)
                ' The trailing comma lets the bounding-box assignments follow directly.
                Update = "Date_Changed=" & Änderungsdatum & ","
            End If
            ' Replacing the comma keeps the SQL valid under a culture with comma decimals, e.g.
            ' "3,5" becomes "3.5".
            Update = Update & "xMinBBox=" & dblxMinBBox.ToString.Replace(",", ".")
            Update = Update & ",xMaxBBox=" & dblxMaxBBox.ToString.Replace(",", ".")
            Update = Update & ",yMinBBox=" & dblyMinBBox.ToString.Replace(",", ".")
            Update = Update & ",yMaxBBox=" & dblyMaxBBox.ToString.Replace(",", ".")
            ' The extra text is appended right after the yMaxBBox value with no separator, so it
            ' must bring its own leading comma, e.g. ",Flag=1".
            If SQLZusatz.Trim <> "" Then
                Update += SQLZusatz.Trim
            End If

            Access.UpdateTableBinaryItem(DataBase.OLEDBConnection, "tblGeometrie", "WKB", oGeometry.AsBinary, "GUID_Ort=" & FormatGUID(GUID_Ort, DataBase.OLEDBConnection, ",", True), DataBase.CommandTimeOut,
                                             DataBase.OLEDBTransaction, Update, True)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds a DataTable.Select filter that ORs an equality test on every eligible column and
    ''' returns the distinct, trimmed, non-empty ValueMember values of the matching rows. Example:
    ''' SearchValue "12" over ID (Int32), Name (String) and a Guid column gives "ID=12 OR
    ''' Name='12'", the Guid column being skipped because "12" is no GUID. Columns of other types,
    ''' such as double, date or boolean, are never searched.
    ''' </summary>
    Public Function GetValue(ByVal DataTable As System.Data.DataTable, ByVal ValueMember As String, ByVal SearchValue As String,
        Optional ByVal ExcludeSearchColumns As List(Of String) = Nothing,
        Optional ByVal SearchColumns As List(Of String) = Nothing) As List(Of String)

        Dim dr() As System.Data.DataRow
        Dim IsColumnInSearchColumns As Boolean
        Dim sSearch As String
        Dim sValue As String

        Dim oList As List(Of String)
        Dim sb As New System.Text.StringBuilder

        oList = New List(Of String)

        If DataTable Is Nothing Then Return oList

        ' baue zuerst unsere Query zusammen
        For Each oColumn As System.Data.DataColumn In DataTable.Columns
            Dim flgBreak As Boolean = False
            If ExcludeSearchColumns IsNot Nothing Then
                ' sind wir in Ausschlussliste?
                For Each sText As String In ExcludeSearchColumns
                    ' Names are compared trimmed and upper-cased, so "name " excludes column
                    ' "Name".
                    If sText.Trim.ToUpper = oColumn.ColumnName.Trim.ToUpper Then
                        flgBreak = True
                        Exit For                                ' Column-Name ist in der Ausgeschlossen-Liste enthalten -> diese Spalten ignorieren!
                    End If
                Next
            End If

            ' An excluded column stays out even when SearchColumns lists it.
            If flgBreak Then Continue For

            If SearchColumns IsNot Nothing Then
                ' wurde eine Spaltenliste übergeben, welche berücksichtig werden soll?
                ' wird diese Spalte mit "berücksichtigt"?
                IsColumnInSearchColumns = False
                For Each sText As String In SearchColumns
                    If sText.Trim.ToUpper = oColumn.ColumnName.Trim.ToUpper Then
                        IsColumnInSearchColumns = True
                    End If
                Next
                If Not IsColumnInSearchColumns Then
                    Continue For                        ' Spaltenname nicht in der Spaltenliste enthalten
                End If
            End If

            sValue = SearchValue

            sSearch = oColumn.DataType.FullName.Trim.ToLower
            Select Case sSearch
                Case "system.guid"
                    ' An empty search value becomes the empty GUID, so it matches rows holding
                    ' that GUID instead of being dropped.
                    If sValue.Trim = "" Then
                        sValue = System.Guid.Empty.ToString
                    End If
                    If Not IsGUID(sValue) Then
                        Continue For
                    End If
                    If sb.Length > 0 Then
                        sb.Append(" OR ")
                    End If
                    sb.Append(oColumn.ColumnName & "='" & sValue & "'")
                Case "system.int", "system.int32", "system.int16", "system.int64"
                    ' An empty search value becomes 0 for integer columns; a non-numeric value
                    ' drops the column from the filter.
                    If sValue.Trim = "" Then
                        sValue = CStr(0)
                    End If
                    If Not IsNumber(sValue) Then
                        Continue For
                    End If
                    If sb.Length > 0 Then
                        sb.Append(" OR ")
                    End If
                    sb.Append(oColumn.ColumnName & "=" & sValue)
                Case "system.string"
                    If sb.Length > 0 Then
                        sb.Append(" OR ")
                    End If
                    ' Doubling single quotes keeps a value like O'Neil inside the string literal.
                    sb.Append(oColumn.ColumnName & "='" & sValue.Replace("'", "''") & "'")
            End Select
        Next

        ' Without this, Select with an empty filter would return every row.
        If sb.Length = 0 Then Return oList

        dr = DataTable.Select(sb.ToString)

        ' Rows come back in Select order; blanks are dropped and later duplicates of a trimmed
        ' value are ignored, so the first occurrence fixes the position.
        For Each row As System.Data.DataRow In dr
            sValue = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row.Item(ValueMember), ""))
            If sValue.Trim = "" Then
                Continue For
            Else
                If oList.Contains(sValue.Trim) Then
                    Continue For
                Else
                    oList.Add(sValue.Trim)
                End If
            End If
        Next

        Return oList
    End Function

    ''' <summary>
    ''' Loads the SystemCode of each listed species; a single row is returned as stored. Otherwise
    ''' codes are grouped by their dot count and visited from fewest dots to most, a code being kept
    ''' only when no kept code is its prefix. Example: "BN.UMK." (2 dots), "BN.X." (2) and
    ''' "BN.UMK.STR." (3) give "BN.UMK." and "BN.X."; the third is covered by "BN.UMK.".
    ''' </summary>
    Public Function GetSystemCodesRekursiv(ByVal Application As clsApplication, ByVal IDArtInSQL As String) As List(Of String)
        ' für IDArtInSQL geben wir auch nur IDs weiter, von denen man sicher sein kann, dass sie wirklich aus der Datenbank stammen
        ' #####################################################
        ' ## das ist der schritt um B..N.UMK.STR.* zu BN.UMK.STR. und BN.UMK.STZ.STR und BN.UMK.STR.FZST zu machen
        ' #####################################################
        Dim oDS As System.Data.DataSet
        Dim oSysCodes As New List(Of String)
        Dim sSystemCode As String = ""
        Dim dict_SystemCodesByCount As Dictionary(Of Integer, List(Of String))
        Dim oSystemCodesByCount As List(Of String)
        Dim iMin As Integer = 0                                     ' niedrigste Anzahl der Punkte
        Dim iMax As Integer = 0                                     ' höchste Anzahl der Punkte
        Dim iCount As Integer                                       ' Anzahl der Punkte des aktuellen Systemcodes
        Dim flgAdd As Boolean

        If IDArtInSQL.Length = 0 Then Return oSysCodes

        ' erstmal den Aktuellen haben
        oDS = Application.Database.GetDataset("SELECT SystemCode AS SystemCode FROM tblArten WHERE ID_Art IN (" & IDArtInSQL & ")")
        If oDS Is Nothing Then Return oSysCodes
        If oDS.Tables(0).Rows.Count = 0 Then Return oSysCodes
        ' wenn wir nur einen Datensatz haben, bestimmen wir den SysCode selbst aus unserern SysCode
        ' Verwendungszweck: Selektion              BN.UMK.STR.* , B..N.UMK..STR.
        '                   ORT_SCHALP aus KAB     BN.UMK.STR.CB , B..N.UMK.FZST.STR
        ' dafür brauchen wir den Systemcode ergänzt um die Punkte bis zum End
        If oDS.Tables(0).Rows.Count = 1 Then
            oSysCodes.Add(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDS.Tables(0).Rows(0).Item("SystemCode"), "")))
            oDS?.Dispose()
            oDS = Nothing
            Return oSysCodes
        End If

        dict_SystemCodesByCount = New Dictionary(Of Integer, List(Of String))

        For Each oDR As System.Data.DataRow In oDS.Tables(0).Rows
            sSystemCode = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDR.Item("SystemCode"), "").ToString.Trim
            iCount = StringCount(sSystemCode, ".")
            If iCount > iMax Then iMax = iCount
            ' iMin starts at 0, so the first row must set it directly; otherwise the minimum would
            ' stay 0 whenever every code has dots.
            If iCount < iMin OrElse dict_SystemCodesByCount.Count = 0 Then iMin = iCount
            If Not dict_SystemCodesByCount.ContainsKey(iCount) Then
                ' diese Art haben wir mit dieser Anzahl des Systemcodes noch nicht, also Liste mit diesem Systemcode anlegen
                oSystemCodesByCount = New List(Of String)
                oSystemCodesByCount.Add(sSystemCode)
                dict_SystemCodesByCount(iCount) = oSystemCodesByCount
            Else
                dict_SystemCodesByCount(iCount).Add(sSystemCode)
            End If
        Next

        ' Reihenfolge einhalten!
        For iNumberOfPoints As Integer = iMin To iMax
            If Not dict_SystemCodesByCount.ContainsKey(iNumberOfPoints) Then
                Continue For
            End If
            For Each sSystemCode In dict_SystemCodesByCount(iNumberOfPoints)
                ' A code listed for several species is taken once.
                If oSysCodes.Contains(sSystemCode) = True Then
                    Continue For
                End If
                flgAdd = True
                For Each sSearch As String In oSysCodes
                    If sSystemCode.StartsWith(sSearch) Then
                        ' der aktuelle Systemcode ist bereits über den Systemcode des Eltern-Knotens mit abgedeckt
                        ' d.h. brauchen wir nicht dazuhinzufügen
                        flgAdd = False
                        Exit For
                    End If
                Next
                If flgAdd Then
                    oSysCodes.Add(sSystemCode)
                End If
            Next
        Next

        oDS?.Dispose()
        oDS = Nothing

        Return oSysCodes
    End Function

    ''' <summary>
    ''' Formats a point, given in WGS84, for display in the user's EPSG. A point outside the
    ''' extended WGS84 bounds or one that cannot be projected stays in WGS84 and gets the label "
    ''' (WGS84)". Geographic systems produce degree strings, decimal systems four decimals, others
    ''' the plain number, all with a comma as decimal sign.
    ''' </summary>
    Public Function GetCoords(ByVal Application As clsApplication, ByVal x As Double, ByVal y As Double) As udtCoords
        ' Was wollen wir? Re-projection aller aufgerufenen Geometrien immer in das in den User-Settings eingestellte Koordinatensystem
        ' GetCoords() gibt immer die Koordinaten im User-System als String zurück
        Dim Coords As udtCoords
        Dim EPSG As Integer
        Dim x2 As Double, y2 As Double
        Dim WGS84 As String = ""

        ' x2 and y2 are the working copies handed to the projection, so the Catch fallback can
        ' still format the untouched input.
        x2 = x : y2 = y

        Try

            ' Rechtssystem einlesen
            If Application.NetObjects.CoordSys.EPSG <> Application.Optionen.ViewSettings.EPSG Then Application.NetObjects.CoordSys.FromEPSG(Application.Optionen.ViewSettings.EPSG)

            ' A point at 0/0 gives empty strings at once, with no projection and no label.
            If x = 0 AndAlso y = 0 Then
                ' Einfacher Schnellweg für graue Maus
                Coords.x = ""
                Coords.y = ""
                Return Coords
            End If

            EPSG = Application.Optionen.ViewSettings.EPSG

            If Not Application.Optionen.ViewSettings.EPSG = eKnownEPSGSystems.Geogr_Koordinaten_WGS_84 Then
                ' An dieser Stelle:  User_EPSG <> WGS84
                Application.NetObjects.CoordSys.FromEPSG(Application.Optionen.ViewSettings.EPSG)

                If Not Application.NetObjects.CoordSys.IsInBoundsExtendedWGS84(x2, y2) Then
                    ' Dann mal auf die harte Tour
                    EPSG = eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
                    WGS84 = " (WGS84)"
                Else
                    ' An dieser Stelle:  Geometrie liegt in EPSG_AktuellesSystem-Bounds
                    If Not Application.NetObjects.Projection.ProjectPoint(x2, y2, eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, Application.Optionen.ViewSettings.EPSG) Then
                        ' Transformation nicht möglich -> in WGS84 anzeigen
                        EPSG = eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
                        WGS84 = " (WGS84)"
                    Else
                        ' Änderungen zurückführen
                        EPSG = Application.Optionen.ViewSettings.EPSG
                    End If
                End If
            End If


            ' Katasterrelevante Prüfung aufgrund EPSG true für irgendwas in 4xxx
            Select Case EPSG
                ' These EPSG codes are geographic systems, so values are written as degree strings
                ' in the user's notation; the True flag marks the y value as latitude.
                Case 4326, 4258, 4314, 4178
                    Coords.x = Application.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(x2, Application.Optionen.ViewSettings.Notation, False, False) & WGS84
                    Coords.y = Application.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(y2, Application.Optionen.ViewSettings.Notation, True, False) & WGS84
                    Return Coords
                Case Else
                    ' Allgemeine Behandlung + Katasterbehandlung
                    If Application.NetObjects.CoordSystems.HasDecimals(EPSG) Then
                        ' Example: 512345.67891 rounds to 512345.6789 and is shown as
                        ' "512345,6789", plus the label when it fell back to WGS84.
                        Coords.x = Math.Round(x2, 4).ToString("F4").Replace(".", ",") & WGS84
                        Coords.y = Math.Round(y2, 4).ToString("F4").Replace(".", ",") & WGS84
                        Return Coords
                    End If

                    ' Non-decimal systems show the full value, e.g. 3512345 as "3512345".
                    Coords.x = CDbl(x2).ToString.Replace(".", ",") & WGS84
                    Coords.y = CDbl(y2).ToString.Replace(".", ",") & WGS84
                    Return Coords
            End Select

        Catch ex As Exception
            ' Fallback Lösung wenn die Transformation fehl schlägt
            Coords.x = Math.Round(x, 4).ToString("F4") & " (WGS84)"
            Coords.y = Math.Round(y, 4).ToString("F4") & " (WGS84)"
            Return Coords
        End Try

    End Function

    ''' <summary>
    ''' Reads the WERBEO export or import parameter, a "|"-separated list of entries
    ''' "Portal.Survey.USER:Ticks", and returns the date built from the ticks of the first matching
    ''' entry. 1900-01-01 is returned whenever portal, survey, user, parameter or a matching entry
    ''' is missing.
    ''' </summary>
    Public Function GetWerbeoLastWorkDate(ByVal Cnn As Object, ByVal Trans As Object, ByVal IsForExport As Boolean, ByVal PortalID As Integer, ByVal SurveyID As Integer, ByVal Username As String) As Date
        ' Rückgabe wird als CLong in der DB gespeichert und dann mit "new Date(Rückgabe)" wieder zurück gerechnet!
        ' Rückgabe wird entweder in appSettings.WerbeoExportLastWorkDate oder appSettings.WerbeoImportLastWorkDate gespeichert und enthält "Portal_ID.Survey_ID.UserName:LastWorkDate"
        Dim sReturn As String = ""
        Dim Search As String = ""
        Dim sSplit1 As String()
        Dim sSplit2 As String()
        Dim flgField As eParameter

        ' fehlen Portal, Survey oder UserName?
        If PortalID = 0 Then Return New Date(1900, 1, 1)
        If SurveyID = 0 Then Return New Date(1900, 1, 1)
        If Username.Trim = "" Then Return New Date(1900, 1, 1)

        If IsForExport Then
            ' user-based-export
            flgField = eParameter.WerbeoExportLastWorkDate
        Else
            ' user-based-import
            flgField = eParameter.WerbeoImportLastWorkDate
        End If
        sReturn = GetParameter(Cnn, Trans, flgField)
        If sReturn.Trim = "" Then Return New Date(1900, 1, 1)

        ' The user name is upper-cased, so stored entries must hold it upper-cased; the trailing
        ' colon keeps key "3.7.AB:" from matching an entry of user "ABC" (key "3.7.ABC:").
        Search = PortalID & "." & SurveyID & "." & Username.Trim.ToUpper & ":"
        sSplit1 = sReturn.Split("|"c)
        For Each sText As String In sSplit1
            If sText.Trim.StartsWith(Search) Then
                ' Splitting at ":" separates the key from the stored number; the first part that
                ' IsNumber accepts is read as ticks by New Date(Long).
                sSplit2 = sText.Trim.Split(":"c)
                For Each sSplit As String In sSplit2
                    If IsNumber(sSplit) Then
                        Return New Date(CLng(sSplit))
                    End If
                Next
            End If
        Next

        Return New Date(1900, 1, 1)
    End Function
End Class
