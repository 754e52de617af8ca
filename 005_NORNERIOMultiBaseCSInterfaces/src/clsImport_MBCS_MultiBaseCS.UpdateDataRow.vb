' Cleans imported datasets, looks up single rows and writes one imported source row back into its
' target table as an SQL UPDATE. CheckDataset trims duplicate and unassigned rating rows from the
' first table of a dataset before they are processed. UpdateDataRow first runs table-specific
' pre-checks: it validates bounding-box values for geometries and records home-centre ring numbers
' in the shared dictionary _BirdBase_Home_Ringnummern_Beringung. It then derives or completes the
' WHERE clause, formats each allowed column by name, table and data type for the active DBMS, and
' executes the statement on the application's OLEDB connection inside its current transaction.
' Geometry blobs and over-long Oracle memo texts are not written inline: geometries go to
' _Orte_Update and long texts are queued through OracleUpdateCLOB_Add. ImportComplete notifies the
' storage object once an import has finished.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NetTopologySuite
Imports System.Text

Partial Public Class clsImport_MBCS_MultiBaseCS

    ''' <summary>
    ''' Acts only on tblFFHLRTBewertungArten and edits the first table of the passed dataset in
    ''' place; every other table value leaves the dataset untouched. Rows without an ID_LRTArt (null
    ''' or 0) are dropped, and among rows sharing the same GUID_Bewertung and ID_LRTArt only one is
    ''' kept.
    ''' </summary>
    Private Sub CheckDataset(ByVal oTable As NORNERIO.MultiBaseCS.Tables.clsTables.eTables, ByRef oDataset As DataSet)
        Dim oListe As New List(Of String)
        ' Reused for each row; holds the GUID normalised through FormatGUID_Std so that GUIDs
        ' written in different forms produce the same duplicate key.
        Dim sGUID As String = ""

        Select Case oTable
            Case eTables.tblFFHLRTBewertungArten '142
                'Bewertungen, die mit der DatabaseID verknüpft sind, können theoretisch mehrfach (jede Datenbank steuert nur eine Version bei), vorhanden sein, um Daten zu einem Datensatz von
                'verschiedenen Datenbanken aus dem Netz zusammenzuführen.
                'Mehrfache Bewertungen dieses Typ entstehen aber auch, wenn von einer lokalen Datenbank für einen Datensatz mehrfach Bewertungen angelegt werden.
                'Für jeden Datensatz darf pro Datensatz aber nur eine lokale Bewertung (sofern vorhanden) und je nach vorhandender Berechtigung weitere Bewertungen
                'von anderen Datenbanken angelegt werden.
                'Hat in der Importdatei ein Datensatz mehrere Bewertungen mit dem gleichen Import (=Datenbank), die je nach Berechtigung setzt man nur den ersten Datensatz in die
                'Datenbank ein.
                If oDataset.Tables.Count = 0 Then Exit Sub
                oListe.Clear()
                ' Iterating backwards keeps RemoveAt from shifting rows that have not been visited
                ' yet. Because of this direction, the surviving duplicate is the one with the
                ' highest index: if rows 0, 1 and 2 share a key, row 2 is added to oListe first
                ' and rows 1 and 0 are removed.
                For i As Integer = oDataset.Tables(0).Rows.Count - 1 To 0 Step -1
                    If NZ(oDataset.Tables(0).Rows(i)("ID_LRTArt"), 0) = 0 Then
                        'Es gibt einige Datensätze, bei denen fälschlicherweise keine Zuordnung des LRTArts vorgenommen wurde. Diese Bewertungen werden bei der Umsetzung ignoriert
                        oDataset.Tables(0).Rows.RemoveAt(i)
                        Continue For
                    Else
                        sGUID = FormatGUID_Std(NZ(oDataset.Tables(0).Rows(i).Item("GUID_Bewertung"), "").ToString())
                        ' Rows with an empty GUID are kept as they are and never take part in
                        ' duplicate detection.
                        If (GUID_Empty(sGUID)) Then Continue For
                        ' The key combines the GUID and the LRT type, so one rating GUID may
                        ' appear once per ID_LRTArt. For example, GUID g with ID_LRTArt 7 gives
                        ' the key g|7.
                        If oListe.Contains(sGUID & "|" & NZ(oDataset.Tables(0).Rows(i).Item("ID_LRTArt"), 0)) Then
                            oDataset.Tables(0).Rows.RemoveAt(i)
                        Else
                            oListe.Add(sGUID & "|" & NZ(oDataset.Tables(0).Rows(i).Item("ID_LRTArt"), 0))
                        End If
                    End If
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Builds a DataTable.Select filter of the form FieldName=FieldValue on the first table and
    ''' returns the first match, or Nothing when no row matches. Values for Guid-typed columns, or
    ''' for columns whose name contains GUID, are normalised and quoted in the DBMS-specific form.
    ''' Any other value is inserted unquoted, so callers must supply string values already quoted.
    ''' FieldName must be a column of that first table.
    ''' </summary>
    Private Function GetFirstDataRow(ByVal oDataset As DataSet, ByVal FieldName As String, ByVal FieldValue As String) As DataRow
        If oDataset.Tables(0).Columns(FieldName).DataType Is GetType(System.Guid) Or FieldName.ToUpper.Contains("GUID") Then
            FieldValue = FormatGUID_Std(FieldValue)
            FieldValue = "'" & FormatGUID_DataTable(FieldValue, Me.Application.Database.DBMS) & "'"
        End If
        Dim oDataRows As DataRow() = oDataset.Tables(0).Select(FieldName & "=" & FieldValue)
        If oDataRows.Length = 0 Then
            Return Nothing
        Else
            Return oDataRows(0)
        End If
    End Function

    ''' <summary>
    ''' Returns False only when no WHERE clause can be derived from the table's key type. Otherwise
    ''' the UPDATE is built and executed and True is returned.
    ''' </summary>
    Private Function UpdateDataRow(ByVal oTable As NORNERIO.MultiBaseCS.Tables.clsTables.eTables, ByVal oDataRow_Source As DataRow, Optional ByVal WhereClause As String = "") As Boolean
        Dim oStringBuilder As New StringBuilder
        Dim sValue As String
        Dim oKeyDataType As Type
        Dim aGeometryToDB As Geometries.Geometry
        Dim bGeometryToDB() As Byte
        Dim sGUID As String
        Dim item As DataColumn
        Dim iCount As Integer = 0
        Dim oArray As New List(Of String)
        ' Set only for tblGeometrie, when any of the four bounding-box values is non-numeric or
        ' greater than 200. All four bbox columns are then written as NULL. For example, xMin
        ' 13,4, yMin 52,5, xMax 13,6 and yMax 250 make the last check true, so all four become
        ' NULL. Only the upper bound is tested, so negative values pass.
        Dim blFieldignorieren As Boolean = False
        Dim strMemoFields As List(Of String)
        Dim sCLOBWhere As String = ""

        ' Lower-case names of service and bookkeeping columns that an update never overwrites;
        ' they are matched against the trimmed, lower-cased column name.
        oArray.Add("Date_Service_Upload".ToLower)
        oArray.Add("Date_Service_Download".ToLower)
        oArray.Add("Flag_Service".ToLower)
        oArray.Add("UpdateRef".ToLower)
        oArray.Add("Flag_DownloadQuery".ToLower)
        oArray.Add("Flag_Export".ToLower)
        oArray.Add("GUID_Import".ToLower)
        oArray.Add("Flag_Filter".ToLower)

        ' Upper-case names of the table's memo columns. They decide whether a CLOB WHERE condition
        ' is built and are matched against ColumnName.ToUpper for the Oracle long-text handling.
        strMemoFields = Me(oTable).MemoFields_Upper

        Select Case oTable
            Case eTables.tblGeometrie '46
                '###########################################################################################################################
                'Hier muss geprüft werden, ob die Bounding Box innerhalb der MTB liegt!
                sValue = NZ(oDataRow_Source("xMinBBox"), "").ToString
                ' Each of the four checks is guarded by the flag, so once one value fails, the
                ' remaining values are read but not tested.
                If blFieldignorieren = False Then
                    If Not IsNumber(sValue) Then
                        blFieldignorieren = True
                    Else
                        If CDbl_DE(sValue) > 200 Then
                            blFieldignorieren = True
                        End If
                    End If
                End If
                sValue = NZ(oDataRow_Source("yMinBBox"), "").ToString
                If blFieldignorieren = False Then
                    If Not IsNumber(sValue) Then
                        blFieldignorieren = True
                    Else
                        If CDbl_DE(sValue) > 200 Then
                            blFieldignorieren = True
                        End If
                    End If
                End If
                sValue = NZ(oDataRow_Source("xMaxBBox"), "").ToString
                If blFieldignorieren = False Then
                    If Not IsNumber(sValue) Then
                        blFieldignorieren = True
                    Else
                        If CDbl_DE(sValue) > 200 Then
                            blFieldignorieren = True
                        End If
                    End If
                End If
                sValue = NZ(oDataRow_Source("yMaxBBox"), "").ToString
                If blFieldignorieren = False Then
                    If Not IsNumber(sValue) Then
                        blFieldignorieren = True
                    Else
                        If CDbl_DE(sValue) > 200 Then
                            blFieldignorieren = True
                        End If
                    End If
                End If
                '###########################################################################################################################
            Case eTables.tblDaten, eTables.tblTrash '30, 104
                ' For BirdBase records with ID_Fundtyp 540, the ring is registered when its centre
                ' is the home centre. The key is the trimmed, upper-cased "Zentrale Ringserie
                ' Ringnummer", so abc, x and 123 give ABC X 123. Unlike the alias case, empty
                ' parts are not rejected here. An existing key is not added again.
                Select Case CType(NZ(oDataRow_Source("ID_AddIn"), 0), eAddInType)
                    Case eAddInType.Birdbase
                        Dim Zentrale As String = NZ(oDataRow_Source("Zentrale"), "").ToString().Trim()
                        Dim Ringserie As String = NZ(oDataRow_Source("Ringserie"), "").ToString().Trim()
                        Dim Ringnummer As String = NZ(oDataRow_Source("Ringnummer"), "").ToString().Trim()
                        Dim ID_Fundtyp As Object = NZ(oDataRow_Source("ID_Fundtyp"), 0)
                        If (ID_Fundtyp = 540) Then
                            'Es wurde zu mindest eine Beringung durchgeführt, da bei dem Datensatz der Fundtyp = Beringung ist!
                            If Application.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).IsHomeZentrale Then
                                Dim key As String = Zentrale & " " & Ringserie & " " & Ringnummer
                                If Not _BirdBase_Home_Ringnummern_Beringung.ContainsKey(key.Trim().ToUpper()) Then
                                    Dim oRingnummer As udtRingnummer = New udtRingnummer()
                                    oRingnummer.Zentrale = Zentrale
                                    oRingnummer.Ringserie = Ringserie
                                    oRingnummer.Ringnummer = Ringnummer
                                    _BirdBase_Home_Ringnummern_Beringung.Add(key.Trim().ToUpper(), oRingnummer)
                                End If
                            End If
                        End If
                End Select
            ' For the alias types Zusatzring and Umberingung, both the main ring and the alias
            ' ring are registered. Each is registered independently, and only when all three of
            ' its parts are non-blank and its centre is the home centre.
            Case eTables.tblRingnummerAlias '91
                Dim ID_AliasTyp As Object = NZ(oDataRow_Source("ID_AliasTyp"), 0)
                If ID_AliasTyp = eAliasTyp.Zusatzring OrElse ID_AliasTyp = eAliasTyp.Umberingung Then
                    Dim Zentrale As String = NZ(oDataRow_Source("Zentrale"), "").ToString().Trim()
                    Dim Ringserie As String = NZ(oDataRow_Source("Ringserie"), "").ToString().Trim()
                    Dim Ringnummer As String = NZ(oDataRow_Source("Ringnummer"), "").ToString().Trim()
                    If (Zentrale.Trim() <> "" AndAlso Ringserie.Trim() <> "" AndAlso Ringnummer.Trim() <> "") Then
                        'Es ist die Ringnummer in die Liste aller Ringnummern aufzunehmen
                        If Application.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).IsHomeZentrale Then
                            Dim key As String = Zentrale & " " & Ringserie & " " & Ringnummer
                            If Not _BirdBase_Home_Ringnummern_Beringung.ContainsKey(key.Trim().ToUpper()) Then
                                Dim oRingnummer As udtRingnummer = New udtRingnummer()
                                oRingnummer.Zentrale = Zentrale
                                oRingnummer.Ringserie = Ringserie
                                oRingnummer.Ringnummer = Ringnummer
                                _BirdBase_Home_Ringnummern_Beringung.Add(key.Trim().ToUpper(), oRingnummer)
                            End If
                        End If
                    End If

                    ' The same local variables are reused for the alias triple, so the main ring
                    ' must be handled before they are overwritten.
                    Zentrale = NZ(oDataRow_Source("Alias_Zentrale"), "").ToString().Trim()
                    Ringserie = NZ(oDataRow_Source("Alias_Ringserie"), "").ToString().Trim()
                    Ringnummer = NZ(oDataRow_Source("Alias_Ringnummer"), "").ToString().Trim()
                    If (Zentrale.Trim() <> "" AndAlso Ringserie.Trim() <> "" AndAlso Ringnummer.Trim() <> "") Then
                        'Es ist die Ringnummer in die Liste aller Ringnummern aufzunehmen
                        If Application.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).IsHomeZentrale Then
                            Dim key As String = Zentrale & " " & Ringserie & " " & Ringnummer
                            If Not _BirdBase_Home_Ringnummern_Beringung.ContainsKey(key.Trim().ToUpper()) Then
                                Dim oRingnummer As udtRingnummer = New udtRingnummer()
                                oRingnummer.Zentrale = Zentrale
                                oRingnummer.Ringserie = Ringserie
                                oRingnummer.Ringnummer = Ringnummer
                                _BirdBase_Home_Ringnummern_Beringung.Add(key.Trim().ToUpper(), oRingnummer)
                            End If
                        End If
                    End If
                End If
        End Select

        'Beim automatischen Update-Befehl wird die WHERE-Bediengung festgelegt....
        If WhereClause.Trim() = "" Then
            ' The WHERE clause is derived from the key type. A Guid key uses GUIDFieldName
            ' formatted for the OLEDB connection. An integer key is converted with CLng and the
            ' invariant culture, so key 1234 gives " WHERE <KeyFieldName>=1234". sCLOBWhere
            ' receives the same condition without the WHERE word, but only when the table has memo
            ' fields.
            oKeyDataType = Me(oTable).KeyFieldDataType
            Select Case oKeyDataType.Name.Trim().ToLower
                Case "GUID".ToLower
                    WhereClause = " WHERE " & Me(oTable).GUIDFieldName & "=" & FormatGUID(oDataRow_Source(Me(oTable).GUIDFieldName).ToString(), Application.Database.OLEDBConnection, ",", True)
                    If strMemoFields.Count > 0 Then sCLOBWhere = Me(oTable).GUIDFieldName & "=" & FormatGUID(oDataRow_Source(Me(oTable).GUIDFieldName).ToString(), Application.Database.OLEDBConnection, ",", True)
                Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Byte".ToLower
                    Dim sKeyValue As String = CLng(oDataRow_Source(Me(oTable).KeyFieldName)).ToString(System.Globalization.CultureInfo.InvariantCulture)
                    WhereClause = " WHERE " & Me(oTable).KeyFieldName & "=" & sKeyValue
                    If strMemoFields.Count > 0 Then sCLOBWhere = Me(oTable).KeyFieldName & "=" & sKeyValue
            End Select
            ' Key types not listed above, such as Int16, leave the clause empty, and nothing is
            ' executed.
            If WhereClause.Trim() = "" Then Return False
        Else
            ' A clause supplied by the caller gets the WHERE prefix added when it is missing, so
            ' "ID_Ort=5" becomes " WHERE ID_Ort=5". In this path sCLOBWhere keeps its initial
            ' empty value.
            If WhereClause.Trim.ToLower.StartsWith("where ") = False Then WhereClause = " WHERE " & WhereClause
        End If

        oStringBuilder.Append("UPDATE " & Me(oTable).TableName & " SET ")

        '66 = tblLiteratur
        '67 = tblMapping

        For Each item In oDataRow_Source.Table.Columns

            ' Only columns present both in the source row's table and in the target table's field
            ' list are considered.
            If Me(oTable).Fields.Contains(item.ColumnName) = False Then Continue For

            If oArray.Contains(item.ColumnName.Trim.ToLower) Then Continue For

            ' The "####" sentinel marks that no special-case value has been chosen yet. Only
            ' columns still carrying it are formatted by data type further down.
            sValue = "####"

            ' These per-table ID columns are skipped in addition to the table's own key column,
            ' which the name check below also skips.
            Select Case oTable
                Case eTables.tblDaten '30
                    'Bei Zugvögel wird die Spalte "ID_Daten" aus der Importtabelle nicht importiert, da das Feld nur für den BirdBase5-Import benötigt wird.
                    If item.ColumnName.Trim.ToLower = "ID_Daten".Trim().ToLower Then Continue For
                Case eTables.tblBeobachter '22
                    'Hier gibt es in den Importdateien verschiedene Spalten, die nicht bei einem Update gewertet werden dürfen...
                    If item.ColumnName.Trim.ToLower = "ID_Beobachter".Trim().ToLower Then Continue For
                Case eTables.tblAtlas '19
                    If item.ColumnName.Trim.ToLower = "ID_Atlas".Trim().ToLower Then Continue For
                Case eTables.tblSammlung '94
                    If item.ColumnName.Trim.ToLower = "ID_Sammlung".Trim().ToLower Then Continue For
                Case eTables.tblRegionen '85
                    If item.ColumnName.Trim.ToLower = "ID_Region".Trim().ToLower Then Continue For
                Case eTables.tblHerkunft '59
                    If item.ColumnName.Trim.ToLower = "ID_Herkunft".Trim().ToLower Then Continue For
                Case eTables.tblAufnahme '20
                    If item.ColumnName.Trim.ToLower = "ID_Aufnahme".Trim().ToLower Then Continue For
                Case eTables.tblMonitoringDaten '73
                    If item.ColumnName.Trim.ToLower = "ID_MonitoringDaten".Trim().ToLower Then Continue For
                Case eTables.tblFFHBewertung '40
                    If item.ColumnName.Trim.ToLower = "ID_Bewertung".Trim().ToLower Then Continue For
                Case eTables.tblFFHLRTBewertung '141
                    'Da es sich hier um einen Update-Import handelt, darf nur der PK ignoriert werden!
                    If item.ColumnName.Trim.ToLower = "ID_Bewertung".Trim().ToLower Then Continue For
                Case eTables.tblGeometrie '46
                    'Bei einem Update einer Ortstabelle darf der Primärschlüssel nicht aktualisiert werden....
                    If item.ColumnName.Trim.ToLower = "ID_Ort".Trim().ToLower Then Continue For
                Case eTables.tblLiteratur '66
                    If item.ColumnName.Trim.ToLower = "ID_Literatur".Trim().ToLower Then Continue For
                Case eTables.tblLiteraturMapping '67
                    If item.ColumnName.Trim.ToLower = "ID_Mapping".Trim().ToLower Then Continue For
            End Select

            ' Date_Changed always receives the current time instead of the imported value. Because
            ' sValue is then no longer the sentinel, type-based formatting leaves it as set.
            If item.ColumnName.Trim.ToLower = "Date_Changed".Trim().ToLower Then
                sValue = FormatDate(Now, Application.Database.OLEDBConnection, False)
            End If

            ' For observers, blank or null address values are left out of the SET list, so the
            ' existing stored values stay in place instead of being cleared.
            Select Case oTable
                Case eTables.tblBeobachter '22
                    'sind die Adresse, etc. bei einem Update Insert mit einem NULL-Wert belegt, sollen diese Spalten nicht aktualisiert werden.....
                    'Hier kann der Andresse-Datensatz sonst einfach aufgelöst werden
                    Select Case item.ColumnName.Trim.ToLower
                        Case "PLZ".ToLower, "Strasse".ToLower, "Telefon".ToLower, "Mobil".ToLower, "Fax".ToLower, "Namenszusatz".ToLower, "Geburtsdatum".ToLower, "AdresseAlternativ".ToLower, "eMail".ToLower, "Ort".ToLower
                            If NZ(oDataRow_Source(item.ColumnName), "").ToString().Trim() = "" Then
                                Continue For
                            End If
                        Case Else
                    End Select
            End Select

            ' The first matching case wins. The key column is never updated. Flag_Beringung and
            ' Anzahl are skipped only for tblDaten and tblTrash. Flag_LastImport is forced to 1,
            ' and the three validity flags are reset to 0.
            Select Case item.ColumnName.Trim.ToLower
                Case Me(oTable).KeyFieldName.ToLower
                    Continue For
                Case "Flag_Beringung".ToLower, "Anzahl".ToLower
                    'Spätestens im Winter 2002/2003 wurde in BirdBase die Tabelle für die Seevögel an die Standardtabelle für Vögel angepasst.
                    'In das Feld "Anzahl" wird immer Anzahl der Tiere eingetragen, die beringt wurden, die Spalte "Flag_Beringung" wird nicht mehr genutzt, hier
                    'steht nur der Default-Wert (0=keine Beringung durchgeführt) drin.
                    Select Case oTable
                        Case eTables.tblDaten '30
                            Continue For
                        Case eTables.tblTrash '104
                            Continue For
                    End Select
                Case "Flag_LastImport".ToLower
                    sValue = "1"
                Case "Flag_DataValid".ToLower, "Flag_KorrekturDataValid".ToLower, "Flag_DruckstatusValid".ToLower
                    sValue = "0"
                ' WKB is never part of the SQL text for any table. For tblGeometrie with a
                ' non-blank GUID_Ort and a non-null blob, the geometry built by
                ' Functions.GetGeometryFromGeometryDataRow is stored in _Orte_Update under that
                ' GUID. A row whose geometry cannot be built is skipped.
                Case "WKB".ToLower
                    '###########################################################################################################################
                    If oTable = eTables.tblGeometrie Then
                        sGUID = NZ(oDataRow_Source("GUID_Ort"), "").ToString()
                        If sGUID.Trim = "" Then
                            Continue For
                        End If
                        If oDataRow_Source(item.ColumnName) Is DBNull.Value Then
                            Continue For
                        End If
                        'Import-Datensatz enthält auch BLOB-Wert, also prüfen, ob dem Ort eine aufgelöste Geometrie GEOMETRIE zugeordnet ist oder nicht
                        bGeometryToDB = CType(oDataRow_Source(item.ColumnName), Byte())
                        aGeometryToDB = Functions.GetGeometryFromGeometryDataRow(oDataRow_Source)
                        If aGeometryToDB Is Nothing Then
                            Continue For
                        End If
                        _Orte_Update.Add(sGUID, aGeometryToDB)
                    End If
                    '###########################################################################################################################
                    Continue For
                ' Bounding-box columns become NULL only when the pre-check flagged them. Otherwise
                ' they keep the sentinel and are formatted as numbers below.
                Case "xMinBBox".ToLower, "yMinBBox".ToLower, "xMaxBBox".ToLower, "yMaxBBox".ToLower
                    If blFieldignorieren Then sValue = "NULL"
            End Select

            If sValue = "####" Then
                oKeyDataType = item.DataType
                Select Case oKeyDataType.Name.ToLower
                    Case "Date".ToLower, "DateTime".ToLower, "Time".ToLower
                        If Not oDataRow_Source(item.ColumnName) Is DBNull.Value Then
                            Dim dgValue As Date = CType(oDataRow_Source(item.ColumnName), Date)
                            sValue = FormatDate(dgValue, Application.Database.OLEDBConnection, False)
                        Else
                            sValue = "NULL"
                        End If
                    ' A DBNull value turns into an empty string and then into NULL. Replacing the
                    ' comma with a dot is harmless here because integers carry no decimal
                    ' separator.
                    Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Byte".ToLower  'Long
                        sValue = oDataRow_Source(item.ColumnName).ToString().Replace(",", ".")
                        If sValue.Trim() = "" Then sValue = "NULL"
                    ' ToString follows the current culture, so a German 13,5 is rewritten as 13.5
                    ' to form a valid SQL number literal. Empty or null values become NULL.
                    Case "Double".ToLower, "Single".ToLower, "Decimal".ToLower, "Numeric".ToLower  'Float, Double
                        sValue = oDataRow_Source(item.ColumnName).ToString().Replace(",", ".")
                        If sValue.Trim() = "" Then sValue = "NULL"
                    Case "guid".ToLower
                        sValue = FormatGUID(oDataRow_Source(item.ColumnName).ToString(), Application.Database.OLEDBConnection, ",", True)
                        If sValue.Trim() = "" Then sValue = "NULL"
                    ' Int16 columns are treated as flags. NZ turns null into 0, which maps to
                    ' False, and any non-zero value, such as 2, maps to True before FormatBoolean
                    ' renders it for the connection.
                    Case "Boolean".ToLower, "Int16".ToLower
                        sValue = FormatBoolean(CBool(NZ(oDataRow_Source(item.ColumnName), 0)), Application.Database.OLEDBConnection)
                    ' Text and other types are quoted by FormatValue, which also considers whether
                    ' the column is Unicode, and embedded NUL characters are removed. On Oracle, a
                    ' memo column whose formatted value is longer than 4000 characters, quotes
                    ' included, gets an empty literal in the statement. Its full text is queued
                    ' through OracleUpdateCLOB_Add together with sCLOBWhere.
                    Case Else
                        sValue = FormatValue(oDataRow_Source(item.ColumnName).ToString(), True, False, "", Application.Database.DBMS, Tables.clsFunctions.IsUnicodeField(Me(oTable).TableName, item.ColumnName), False, False)
                        sValue = sValue.Replace(Chr(0), "")
                        If Application.Database.DBMS = eDBMS.eOracle Then
                            If strMemoFields.Contains(item.ColumnName.ToUpper()) AndAlso sValue.Length > 4000 Then
                                sValue = "''"
                                Application.NetObjects.Functions.OracleUpdateCLOB_Add(Me(oTable).TableName, item.ColumnName, oDataRow_Source(item.ColumnName).ToString(), sCLOBWhere)
                            End If
                        End If
                End Select
            End If

            ' The counter ensures that only the first assignment is written without a leading
            ' comma.
            iCount += 1
            If iCount = 1 Then
                oStringBuilder.Append(item.ColumnName & "=" & sValue)
            Else
                oStringBuilder.Append("," & item.ColumnName & "=" & sValue)
            End If

        Next

        ' Derived clauses start with a space, which separates them from the last assignment.
        oStringBuilder.Append(WhereClause)

        If oStringBuilder.ToString.Trim <> "" Then
            ' The statement runs on the shared OLEDB connection with the configured timeout and
            ' inside the current OLEDB transaction, so it is committed or rolled back together
            ' with the rest of the import.
            Me.Application.NetObjects.Access.Execute(Me.Application.Database.OLEDBConnection, oStringBuilder.ToString, Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Signals completion to Storage only when a storage ID is configured; a blank ID makes this a
    ''' no-op.
    ''' </summary>
    Public Sub ImportComplete()
        If Not Properties.MBCSStorage_ID_Storage.Trim = "" Then Storage.ImportComplete(Properties.MBCSStorage_ID_Storage)
    End Sub

End Class
