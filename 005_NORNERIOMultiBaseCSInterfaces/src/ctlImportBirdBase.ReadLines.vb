' Loads a chosen import file into shared state of the import control for later processing.
' DoReadLinesDataTableFile fills _LinesDataTable from an Excel workbook or a semicolon-separated
' file, chosen by the file-type enum, and DoReadLinesFile fills _Lines with the file's non-blank
' text lines. Both return a Boolean and turn any exception into False rather than throwing it to
' the caller. Most table branches then narrow the rows with an optional filter text kept in a
' sibling ".whereclause" file, and copy the table again sorted by a key column. Two lookup helpers
' query tblBriefe and tblImporte through the application's data-access object and return an empty
' string when nothing is found or the query fails.
Imports System.IO
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Partial Public Class ctlImportBirdBase
    Inherits UserControl

#Region "Private Fields"

    ' Die Liste der eingelesenen, nicht leeren Zeilen
#End Region

#Region "DoReadLinesDataTableFile()"
    ' Liest eine Datentabellendatei und lädt die Datensätze in eine Datatable
    Private Function DoReadLinesDataTableFile(ByVal Dateipfad As String, ByVal ID_ImportFileType As clsEnums.eTypeBirdBaseSDF) As Boolean
        Dim X As clsCSV = New clsCSV
        Dim ds As DataSet
        Dim dv As DataView
        ' Starts empty so that a missing ".whereclause" file leaves the Trim() <> "" checks false
        ' and the table unfiltered; branches that read no filter file never change it.
        Dim WhereBed As String = ""
        Dim d As String = ""
        ' These three collections are passed only to the CSV branches, and each branch fills only
        ' the ones it needs; the Excel branches never read them.
        Dim ExcludeColumns As List(Of String) = New List(Of String)
        Dim TransformColumnContentHeader As List(Of String) = New List(Of String)
        Dim ReplaceColumnHeader As Dictionary(Of Integer, String)
        Dim ColumnContent As List(Of String) = New List(Of String)
        Dim d2 As String() = Nothing

        Try

            ' A missing file fails before the previous table is touched, so an earlier
            ' _LinesDataTable survives this early return.
            If Not File.Exists(Dateipfad) Then
                ' Datei existiert nicht
                Return False
            End If

            ' Datatable leeren und freigeben
            If Not _LinesDataTable Is Nothing Then
                ' The old table is released and the field set to Nothing before the Select, so a
                ' file type that matches no Case leaves the field Nothing, and the final check
                ' then returns False.
                _LinesDataTable?.Dispose()
                _LinesDataTable = Nothing
            End If

            ' Each Case fixes the reader, the name argument passed to it and the sort column.
            ' Excel cases read with a header row. CSV cases use ';' and the code page 437
            ' argument, and some rename columns by position or add derived columns.
            Select Case ID_ImportFileType

                Case clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX
                    ' A Nothing result means the workbook could not be read. A DataSet with no
                    ' tables makes Tables.Item(0) throw, and the Catch turns that into False.
                    ds = _App.NetObjects.Access.ExcelFileToDataset(Dateipfad, "tblRinging", True)
                    If ds Is Nothing Then
                        ' Die Einlesedatei konnte nicht eingelesen werden
                        Return False
                    End If

                    ' nur die erste Tabelle nehmen
                    _LinesDataTable = ds.Tables.Item(0)

                    ' WhereClause prüfen
                    If File.Exists(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause") Then
                        ' The filter file sits next to the input and shares its base name; for
                        ' "ring.xlsx" the code reads "ring.whereclause" from the same folder. Its
                        ' whole text is used as a DataView RowFilter expression.
                        WhereBed = File.ReadAllText(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause")
                    End If

                    ' Datensatzumfang auf die angegebene Whereclause einschränken
                    If WhereBed.Trim() <> "" Then
                        ' The filter must use DataView expression syntax and refer to existing
                        ' columns, and "ID" must exist for sorting. An invalid expression or a
                        ' missing column throws, and the method returns False.
                        dv = New DataView(_LinesDataTable, WhereBed, "ID", DataViewRowState.CurrentRows)
                        ' ToTable copies only the rows that pass the filter, in "ID" order, into a
                        ' new table that replaces the one taken from the DataSet.
                        _LinesDataTable = dv.ToTable()
                    End If

                Case clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX
                    ds = _App.NetObjects.Access.ExcelFileToDataset(Dateipfad, "tblRecoveries", True)
                    If ds Is Nothing Then
                        ' Die Einlesedatei konnte nicht eingelesen werden
                        Return False
                    End If

                    ' nur die erste Tabelle nehmen
                    _LinesDataTable = ds.Tables.Item(0)

                    ' WhereClause prüfen
                    If File.Exists(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause") Then
                        WhereBed = File.ReadAllText(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause")
                    End If

                    ' Datensatzumfang auf die angegebene Whereclause einschränken
                    If WhereBed.Trim() <> "" Then
                        dv = New DataView(_LinesDataTable, WhereBed, "ID", DataViewRowState.CurrentRows)
                        _LinesDataTable = dv.ToTable()
                    End If

                Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX
                    ds = _App.NetObjects.Access.ExcelFileToDataset(Dateipfad, "tblRinging", True)
                    If ds Is Nothing Then
                        ' Die Einlesedatei konnte nicht eingelesen werden
                        Return False
                    End If

                    ' nur die erste Tabelle nehmen
                    _LinesDataTable = ds.Tables.Item(0)

                    ' WhereClause prüfen
                    If File.Exists(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause") Then
                        WhereBed = File.ReadAllText(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause")
                    End If

                    ' Datensatzumfang auf die angegebene Whereclause einschränken
                    If WhereBed.Trim() <> "" Then
                        dv = New DataView(_LinesDataTable, WhereBed, "ID", DataViewRowState.CurrentRows)
                        _LinesDataTable = dv.ToTable()
                    End If


                Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX
                    ds = _App.NetObjects.Access.ExcelFileToDataset(Dateipfad, "tblRecoveries", True)
                    If ds Is Nothing Then
                        ' Die Einlesedatei konnte nicht eingelesen werden
                        Return False
                    End If

                    ' nur die erste Tabelle nehmen
                    _LinesDataTable = ds.Tables.Item(0)

                    ' WhereClause prüfen
                    If File.Exists(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause") Then
                        WhereBed = File.ReadAllText(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause")
                    End If

                    ' Datensatzumfang auf die angegebene Whereclause einschränken
                    If WhereBed.Trim() <> "" Then
                        dv = New DataView(_LinesDataTable, WhereBed, "ID", DataViewRowState.CurrentRows)
                        _LinesDataTable = dv.ToTable()
                    End If

                ' This branch applies no filter file and no sort, so the table keeps every row in
                ' sheet order.
                Case clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX
                    ds = _App.NetObjects.Access.ExcelFileToDataset(Dateipfad, "Wiederfunde", True)
                    If ds Is Nothing Then
                        ' Die Einlesedatei konnte nicht eingelesen werden
                        Return False
                    End If

                    ' nur die erste Tabelle nehmen
                    _LinesDataTable = ds.Tables.Item(0)

                Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX
                    ' An empty name argument is passed here, unlike the named-sheet cases; the
                    ' first table of the returned DataSet is used either way.
                    ds = _App.NetObjects.Access.ExcelFileToDataset(Dateipfad, "", True)
                    If ds Is Nothing Then
                        ' Die Einlesedatei konnte nicht eingelesen werden
                        Return False
                    End If

                    ' nur die erste Tabelle nehmen
                    _LinesDataTable = ds.Tables.Item(0)
                    ' Adds a 1-based position column before any filtering, so the filter file can
                    ' select rows by their place in the sheet and the sort keeps sheet order. The
                    ' third data row gets Zeile 3, and a filter "Zeile > 2" drops the first two
                    ' rows.
                    _LinesDataTable.Columns.Add("Zeile", Type.GetType("System.Int32"))
                    For i As Integer = 0 To _LinesDataTable.Rows.Count - 1
                        _LinesDataTable.Rows(i)("Zeile") = i + 1
                    Next

                    ' WhereClause prüfen
                    If File.Exists(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause") Then
                        WhereBed = File.ReadAllText(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause")
                    End If

                    ' Datensatzumfang auf die angegebene Whereclause einschränken
                    If WhereBed.Trim() <> "" Then
                        ' Sorting by the added Zeile column keeps the filtered rows in their
                        ' original sheet order.
                        dv = New DataView(_LinesDataTable, WhereBed, "Zeile", DataViewRowState.CurrentRows)
                        _LinesDataTable = dv.ToTable()
                    End If

                Case clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX
                    ds = _App.NetObjects.Access.ExcelFileToDataset(Dateipfad, "", True)
                    If ds Is Nothing Then
                        ' Die Einlesedatei konnte nicht eingelesen werden
                        Return False
                    End If

                    ' nur die erste Tabelle nehmen
                    _LinesDataTable = ds.Tables.Item(0)
                    _LinesDataTable.Columns.Add("Zeile", Type.GetType("System.Int32"))
                    For i As Integer = 0 To _LinesDataTable.Rows.Count - 1
                        _LinesDataTable.Rows(i)("Zeile") = i + 1
                    Next

                    ' WhereClause prüfen
                    If File.Exists(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause") Then
                        WhereBed = File.ReadAllText(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause")
                    End If

                    ' Datensatzumfang auf die angegebene Whereclause einschränken
                    If WhereBed.Trim() <> "" Then
                        dv = New DataView(_LinesDataTable, WhereBed, "Zeile", DataViewRowState.CurrentRows)
                        _LinesDataTable = dv.ToTable()
                    End If

                Case clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX
                    ds = _App.NetObjects.Access.ExcelFileToDataset(Dateipfad, "Wiederfunde", True)
                    If ds Is Nothing Then
                        ' Die Einlesedatei konnte nicht eingelesen werden
                        Return False
                    End If

                    ' nur die erste Tabelle nehmen
                    _LinesDataTable = ds.Tables.Item(0)

                    ' WhereClause prüfen
                    If File.Exists(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause") Then
                        WhereBed = File.ReadAllText(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause")
                    End If

                    ' Datensatzumfang auf die angegebene Whereclause einschränken
                    If WhereBed.Trim() <> "" Then
                        ' This branch sorts by "ornithoID", so that column must be present
                        ' whenever a filter file exists.
                        dv = New DataView(_LinesDataTable, WhereBed, "ornithoID", DataViewRowState.CurrentRows)
                        _LinesDataTable = dv.ToTable()
                    End If

                Case clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX
                    ds = _App.NetObjects.Access.ExcelFileToDataset(Dateipfad, "Beringungen", True)
                    If ds Is Nothing Then
                        ' Die Einlesedatei konnte nicht eingelesen werden
                        Return False
                    End If

                    ' nur die erste Tabelle nehmen
                    _LinesDataTable = ds.Tables.Item(0)

                    ' WhereClause prüfen
                    If File.Exists(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause") Then
                        WhereBed = File.ReadAllText(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause")
                    End If

                    ' Datensatzumfang auf die angegebene Whereclause einschränken
                    If WhereBed.Trim() <> "" Then
                        ' With a filter file, only that filter applies and the default bird_id
                        ' condition is not added.
                        dv = New DataView(_LinesDataTable, WhereBed, "row_id", DataViewRowState.CurrentRows)
                        _LinesDataTable = dv.ToTable()
                    Else
                        ' Datensatzumfang auf bird_id > 0 einschränken
                        dv = New DataView(_LinesDataTable, "bird_id > 0", "row_id", DataViewRowState.CurrentRows)
                        ' Without a filter file, rows are kept only when bird_id is greater than
                        ' zero, sorted by row_id; a row with bird_id 0 is dropped.
                        _LinesDataTable = dv.ToTable()
                    End If

                Case clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX
                    ds = _App.NetObjects.Access.ExcelFileToDataset(Dateipfad, "Wiederfunde", True)
                    If ds Is Nothing Then
                        ' Die Einlesedatei konnte nicht eingelesen werden
                        Return False
                    End If

                    ' nur die erste Tabelle nehmen
                    _LinesDataTable = ds.Tables.Item(0)

                    ' WhereClause prüfen
                    If File.Exists(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause") Then
                        WhereBed = File.ReadAllText(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause")
                    End If

                    ' Datensatzumfang auf die angegebene Whereclause einschränken
                    If WhereBed.Trim() <> "" Then
                        dv = New DataView(_LinesDataTable, WhereBed, "row_id", DataViewRowState.CurrentRows)
                        _LinesDataTable = dv.ToTable()
                    Else
                        ' Datensatzumfang auf bird_id > 0 einschränken
                        dv = New DataView(_LinesDataTable, "bird_id > 0", "row_id", DataViewRowState.CurrentRows)
                        _LinesDataTable = dv.ToTable()
                    End If

                Case clsEnums.eTypeBirdBaseSDF.ICora_CSV
                    ExcludeColumns.Add("Beringungsdatensatz")
                    ExcludeColumns.Add("verschleppt")
                    TransformColumnContentHeader.Add("crar_id")
                    TransformColumnContentHeader.Add("cra_id")
                    TransformColumnContentHeader.Add("colorcode_R")
                    TransformColumnContentHeader.Add("Truppgroesse_genau")
                    TransformColumnContentHeader.Add("Truppgroesse_Groessenklasse")
                    TransformColumnContentHeader.Add("Brutgroesse_R")
                    ' The True argument reads the first line as the header. The two lists and
                    ' ColumnContent are handed to CSVToDatatable unchanged.
                    _LinesDataTable = X.CSVToDatatable(Dateipfad, True, ";", 437, ExcludeColumns, TransformColumnContentHeader, ColumnContent, "", Nothing)

                    ' Spalte »ID_Fundtyp« aus Spalte »Beringungsdatensatz« ableiten
                    _LinesDataTable.Columns.Add("ID_Fundtyp", Type.GetType("System.Int32"))
                    ' ID_Fundtyp is added first. The loop below reads both checked columns, so
                    ' either one missing logs an error and returns False. _LinesDataTable then
                    ' still holds the unfiltered CSV table.
                    If Not _LinesDataTable.Columns.Contains("Beringungsdatensatz") Then
                        AddErrorLog(0, "", "Die Spalte »Beringungsdatensatz« ist nicht vorhanden.", False)
                        Return False
                    End If
                    If Not _LinesDataTable.Columns.Contains("Metallring_Umberingung") Then
                        AddErrorLog(0, "", "Die Spalte »Metallring_Umberingung« ist nicht vorhanden.", False)
                        Return False
                    End If

                    ' Codewerte:
                    ' - 540 - Beringung
                    ' - 541 - Verschleppung
                    ' - 542 - Wiederfund
                    For Each R As DataRow In _LinesDataTable.Rows
                        ' A DBNull value becomes "0", which matches no case and so falls through
                        ' to the ring check. Values are trimmed and lower-cased first, so " TRUE "
                        ' becomes "true" and gives 540.
                        Select Case clsGlobalFunctions.NZ(R("Beringungsdatensatz"), "0").ToString.Trim.ToLower
                            Case "1", "true", "ja"
                                R("ID_Fundtyp") = 540  ' Beringung
                                Continue For
                        End Select

                        ' Alle übrigen Datensätze: ohne Metallring_Umberingung Wiederfund, sonst Verschleppung
                        If clsGlobalFunctions.NZ(R("Metallring_Umberingung"), "").ToString.Trim = "" Then
                            ' An empty or DBNull Metallring_Umberingung gives 542. Any non-blank
                            ' text gives 541, so a ring number "AB123" gives 541.
                            R("ID_Fundtyp") = 542  ' Wiederfund
                        Else
                            R("ID_Fundtyp") = 541  ' Verschleppung
                        End If
                    Next

                    ' WhereClause prüfen
                    If File.Exists(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause") Then
                        WhereBed = File.ReadAllText(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause")
                    End If

                    ' Datensatzumfang nur auf crar_id > 0 einlesen. Die Beringungen und Wiederfunde sind gemischt
                    ' Nur die Wiederfunde haben eine gültige crar_id
                    If WhereBed.Trim() <> "" Then
                        ' The user filter is wrapped in parentheses so that its own OR cannot get
                        ' around the crar_id condition. "a=1 OR b=2" becomes "crar_id > 0 AND (a=1
                        ' OR b=2)".
                        WhereBed = "crar_id > 0 AND (" & WhereBed & ")"
                        dv = New DataView(_LinesDataTable, WhereBed, "cra_id", DataViewRowState.CurrentRows)
                        _LinesDataTable = dv.ToTable()
                    Else
                        ' Without a filter file, the crar_id > 0 condition still applies, so this
                        ' branch always drops rows whose crar_id is not above zero and sorts the
                        ' rest by cra_id.
                        dv = New DataView(_LinesDataTable, "crar_id > 0", "cra_id", DataViewRowState.CurrentRows)
                        _LinesDataTable = dv.ToTable()
                    End If

                Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV
                    ' These files are read without a header row (False below). The dictionary keys
                    ' 1 to 13 give names to the columns by position, and later steps refer to
                    ' those names, such as Beringung_Datum and Ringnummer.
                    ReplaceColumnHeader = New Dictionary(Of Integer, String)
                    ReplaceColumnHeader.Add(1, "Art_wissenschaftlich")
                    ReplaceColumnHeader.Add(2, "Zentrale")
                    ReplaceColumnHeader.Add(3, "Ringnummer")
                    ReplaceColumnHeader.Add(4, "Farbring")
                    ReplaceColumnHeader.Add(5, "Art_deutsch")
                    ReplaceColumnHeader.Add(6, "Beringung_Alter")
                    ReplaceColumnHeader.Add(7, "Beringung_Geschlecht")
                    ReplaceColumnHeader.Add(8, "Beringung_Status")
                    ReplaceColumnHeader.Add(9, "Beringung_Datum")
                    ReplaceColumnHeader.Add(10, "Beringung_Ort")
                    ReplaceColumnHeader.Add(11, "Beringung_Region")
                    ReplaceColumnHeader.Add(12, "Beringung_Land")
                    ReplaceColumnHeader.Add(13, "Beringung_Koordinate")
                    _LinesDataTable = X.CSVToDatatable(Dateipfad, False, ";", 437, ExcludeColumns, TransformColumnContentHeader, ColumnContent, "", ReplaceColumnHeader)
                    _LinesDataTable.Columns.Add("ID_Fundtyp", Type.GetType("System.Int32"))
                    ' A typed date column is filled from the text column below. Rows whose text
                    ' cannot be parsed keep DBNull here.
                    _LinesDataTable.Columns.Add("Beringung_Datum_Date", Type.GetType("System.DateTime"))
                    For Each R As DataRow In _LinesDataTable.Rows
                        ' Zunächst das Datum aus dem String ableiten
                        d = ""
                        If R.Table.Columns.Contains("Beringung_Datum") Then
                            ' Dashes become dots first, so a dash-separated date reaches IsDate in
                            ' dotted form; a missing column or DBNull gives an empty string, and
                            ' the row is skipped.
                            d = clsGlobalFunctions.NZ(R("Beringung_Datum"), "").ToString.Trim.Replace("-", ".")
                        End If
                        If d.Trim <> "" Then
                            ' A slash-separated value is read as month/day/year. The three parts
                            ' are put in the other order for the IsDate check, then built into a
                            ' date with the third part as year, the first as month and the second
                            ' as day.
                            If d.Contains("/") Then
                                ' Datumswert aufbereiten
                                d2 = d.Trim.Split("/"c)
                                ' Values with fewer or more than three slash parts are left
                                ' unparsed and the date column stays DBNull.
                                If d2.Length = 3 Then
                                    ' The check builds day.month.year from the parts, so
                                    ' MM/DD/YYYY is tested as DD.MM.YYYY. Whether IsDate accepts
                                    ' that dotted form depends on the current culture.
                                    If IsDate(d2(1) & "." & d2(0) & "." & d2(2)) Then
                                        R("Beringung_Datum_Date") = New Date(CInt(d2(2)), CInt(d2(0)), CInt(d2(1)))
                                    End If
                                End If
                            ElseIf IsDate(d) Then
                                ' Values without a slash are parsed by IsDate and CDate, so the
                                ' current culture decides which orders of day and month are
                                ' accepted.
                                R("Beringung_Datum_Date") = CDate(d)
                            End If
                        End If
                    Next

                    ' WhereClause prüfen
                    If File.Exists(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause") Then
                        WhereBed = File.ReadAllText(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause")
                    End If

                    ' Datensatzumfang auf die angegebene Whereclause einschränken
                    If WhereBed.Trim() <> "" Then
                        dv = New DataView(_LinesDataTable, WhereBed, "Ringnummer", DataViewRowState.CurrentRows)
                        _LinesDataTable = dv.ToTable()
                    End If

                ' Uses the same 13 leading column names as the ringing CSV, adds 15 recovery
                ' columns at positions 14 to 28, and passes six recovery names in the transform
                ' list.
                Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                    TransformColumnContentHeader.Add("Wiederfund_Lebensalter")
                    TransformColumnContentHeader.Add("Wiederfund_Fundjahr")
                    TransformColumnContentHeader.Add("Wiederfund_Nachweisnummer")
                    TransformColumnContentHeader.Add("Wiederfund_Flugstrecke")
                    TransformColumnContentHeader.Add("Wiederfund_Jahr")
                    TransformColumnContentHeader.Add("Wiederfund_Monat")
                    ReplaceColumnHeader = New Dictionary(Of Integer, String)
                    ReplaceColumnHeader.Add(1, "Art_wissenschaftlich")
                    ReplaceColumnHeader.Add(2, "Zentrale")
                    ReplaceColumnHeader.Add(3, "Ringnummer")
                    ReplaceColumnHeader.Add(4, "Farbring")
                    ReplaceColumnHeader.Add(5, "Art_deutsch")
                    ReplaceColumnHeader.Add(6, "Beringung_Alter")
                    ReplaceColumnHeader.Add(7, "Beringung_Geschlecht")
                    ReplaceColumnHeader.Add(8, "Beringung_Status")
                    ReplaceColumnHeader.Add(9, "Beringung_Datum")
                    ReplaceColumnHeader.Add(10, "Beringung_Ort")
                    ReplaceColumnHeader.Add(11, "Beringung_Region")
                    ReplaceColumnHeader.Add(12, "Beringung_Land")
                    ReplaceColumnHeader.Add(13, "Beringung_Koordinate")
                    ReplaceColumnHeader.Add(14, "Wiederfund_Datum")
                    ReplaceColumnHeader.Add(15, "Wiederfund_Fundumstand")
                    ReplaceColumnHeader.Add(16, "Wiederfund_Gebiet")
                    ReplaceColumnHeader.Add(17, "Wiederfund_ST")
                    ReplaceColumnHeader.Add(18, "Wiederfund_Ort")
                    ReplaceColumnHeader.Add(19, "Wiederfund_Region")
                    ReplaceColumnHeader.Add(20, "Wiederfund_Land")
                    ReplaceColumnHeader.Add(21, "Wiederfund_Koordinate")
                    ReplaceColumnHeader.Add(22, "Wiederfund_ZUS")
                    ReplaceColumnHeader.Add(23, "Wiederfund_Lebensalter")
                    ReplaceColumnHeader.Add(24, "Wiederfund_Fundjahr")
                    ReplaceColumnHeader.Add(25, "Wiederfund_Nachweisnummer")
                    ReplaceColumnHeader.Add(26, "Wiederfund_Monat")
                    ReplaceColumnHeader.Add(27, "Wiederfund_Jahr")
                    ReplaceColumnHeader.Add(28, "Wiederfund_Flugstrecke")
                    ' A headerless read as in the ringing CSV. ReplaceColumnHeader supplies every
                    ' name that the date loop and the Ringnummer sort rely on.
                    _LinesDataTable = X.CSVToDatatable(Dateipfad, False, ";", 437, ExcludeColumns, TransformColumnContentHeader, ColumnContent, "", ReplaceColumnHeader)
                    _LinesDataTable.Columns.Add("ID_Fundtyp", Type.GetType("System.Int32"))
                    _LinesDataTable.Columns.Add("Wiederfund_Datum_Date", Type.GetType("System.DateTime"))
                    For Each R As DataRow In _LinesDataTable.Rows
                        ' Zunächst das Datum aus dem String ableiten
                        d = ""
                        If R.Table.Columns.Contains("Wiederfund_Datum") Then
                            d = clsGlobalFunctions.NZ(R("Wiederfund_Datum"), "").ToString.Trim.Replace("-", ".")
                        End If
                        If d.Trim <> "" Then
                            If d.Contains("/") Then
                                ' Datumswert aufbereiten
                                d2 = d.Trim.Split("/"c)
                                If d2.Length = 3 Then
                                    If IsDate(d2(1) & "." & d2(0) & "." & d2(2)) Then
                                        ' Same month/day/year reading as for Beringung_Datum, but
                                        ' this fills Wiederfund_Datum_Date from Wiederfund_Datum.
                                        R("Wiederfund_Datum_Date") = New Date(CInt(d2(2)), CInt(d2(0)), CInt(d2(1)))
                                    End If
                                End If
                            ElseIf IsDate(d) Then
                                R("Wiederfund_Datum_Date") = CDate(d)
                            End If
                        End If
                    Next

                    ' WhereClause prüfen
                    If File.Exists(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause") Then
                        WhereBed = File.ReadAllText(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".whereclause")
                    End If

                    ' Datensatzumfang auf die angegebene Whereclause einschränken
                    If WhereBed.Trim() <> "" Then
                        dv = New DataView(_LinesDataTable, WhereBed, "Ringnummer", DataViewRowState.CurrentRows)
                        _LinesDataTable = dv.ToTable()
                    End If

            End Select ' Filetyp

            ' _LinesDataTable muss befüllt worden sein
            If _LinesDataTable Is Nothing Then
                ' Reached when no Case matched, because the field was cleared at entry; every
                ' branch that completes assigns the field.
                Return False
            End If
            Return True

        Catch ex As Exception
            ' Ein Fehler ist aufgetreten
            Return False
        End Try

    End Function
#End Region

#Region "DoReadLinesFile()"
    ' Liest eine Datei und lädt die Datensätze in eine Liste
    ' Diese stellt die Grundlage, die Datenimportedatei zu halten, Datensatzanzahl zu ermitteln oder auch die Datensätze in den Datensatzgrid einzulesen
    Private Function DoReadLinesFile(ByVal Dateipfad As String, ByVal ID_ImportFileType As clsEnums.eTypeBirdBaseSDF) As Boolean
        ' Holds the whole file as read; only its non-blank entries are copied into _Lines.
        Dim aLines As String()
        Dim aLine As String = ""

        Try

            ' Liste anlegen, wenn nicht vorhanden, und leeren (Objekt bleibt bestehen)
            If _Lines Is Nothing Then
                ' The same List instance is reused across calls and only emptied, so code holding
                ' a reference to _Lines sees the new content.
                _Lines = New List(Of String)
            End If
            ' Clearing comes before the existence check, so a missing file or a read error leaves
            ' _Lines empty rather than holding the previous file's lines.
            _Lines.Clear()

            If Not File.Exists(Dateipfad) Then
                ' Datei existiert nicht
                Return False
            End If

            ' Alle Zeilen einlesen. Die Trennungen können CrLf oder nur Lf sein. Jedoch nicht nur Cr
            ' Anscheinend kommt es drauf an, ob die Datei in UNIX geschrieben wurde oder in WINDOWS
            Select Case ID_ImportFileType
                ' Only this file type is decoded with the 437 code page argument; all other types
                ' use the 1252 argument. A wrong choice produces wrong characters rather than an
                ' error.
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                    ' Dieser Export benötigt eine andere Zeichencodierung, um darstellbare Umlaute zu bekommen
                    aLines = File.ReadAllLines(Dateipfad, Encoding.GetEncoding(437))

                Case Else
                    ' Nur die richtige Zeichencodierung (West-Europäisch) bringt hier anscheinend wirklich richtig die Umlaute
                    aLines = File.ReadAllLines(Dateipfad, Encoding.GetEncoding(1252))
            End Select

            ' A line counts as blank when nothing remains after removing ChrW(26) and trimming; it
            ' is skipped. Kept lines are stored as read, untrimmed, so "  abc" keeps its leading
            ' spaces.
            For Ix As Integer = 0 To aLines.Count - 1
                aLine = aLines(Ix)

                ' Leere Zeile übergehen
                If aLine.Replace(ChrW(26), "").Trim = "" Then
                    Continue For
                End If

                ' Zeile hinzufügen
                _Lines.Add(aLine)
            Next

            Return True

        Catch ex As Exception
            ' Ein Fehler ist aufgetreten
            Return False
        End Try

    End Function
#End Region

#Region "Get_GUID_Brief()"
    ''' <summary>
    ''' Looks up the GUID_Brief of the tblBriefe row whose ID_Brieftyp equals the enum's integer
    ''' value and whose GUID_Import matches the given import. The result is "" when no row is found
    ''' or the lookup throws, so callers cannot tell those two cases apart.
    ''' </summary>
    Private Function Get_GUID_Brief(ByVal GUID_Import As String, ByVal ID_Brieftyp As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBrieftypen) As String
        Dim GUID_Brief As String

        GUID_Brief = ""
        Try
            ' The GUID is formatted for the active connection by FormatGUID before being added to
            ' the criteria. NZ turns a DBNull result into "".
            GUID_Brief = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Brief", "tblBriefe", "ID_Brieftyp=" & CInt(ID_Brieftyp) & " AND GUID_Import=" & clsGlobalFunctions.FormatGUID(GUID_Import, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), "").ToString
            Return GUID_Brief
        Catch ex As Exception
            Return ""
        End Try
    End Function
#End Region

#Region "Get_GUID_Import()"
    ''' <summary>
    ''' Finds an earlier committed import of this file by its name.
    ''' </summary>
    Private Function Get_GUID_Import(ByVal Filename As String) As String
        Dim GUID_Import As String

        GUID_Import = ""
        Try
            ' Only the bare file name is compared, so the same file imported from a different
            ' folder still matches.
            If Filename.Contains("\") Then
                Filename = Path.GetFileName(Filename)
            End If

            ' PostgreSQL and SQL Server compare names with UPPER on both sides, so "Ring.CSV"
            ' matches "ring.csv". Other database systems compare the name with plain equality.
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eSQLServer
                    ' Only rows of the five listed import types with Flag_Commit <> 0 count.
                    ' Single quotes are doubled so that a name like "a'b.csv" stays inside the SQL
                    ' string literal.
                    GUID_Import = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Import", "tblImporte", "ID_Importtyp IN (" & clsEnums.eImportTypes.BirdBaseLarus & "," & clsEnums.eImportTypes.BirdBaseICora & "," & clsEnums.eImportTypes.BirdBaseLarusKlein & "," & clsEnums.eImportTypes.BirdBaseSDF & "," & clsEnums.eImportTypes.BirdBaseAixGalericulata & ")" & " AND UPPER(FileName)=UPPER('" & Path.GetFileName(Filename).Replace("'", "''") & "') AND Flag_Commit <> 0", 0, Nothing, True), "").ToString
                Case Else
                    GUID_Import = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Import", "tblImporte", "ID_Importtyp IN (" & clsEnums.eImportTypes.BirdBaseLarus & "," & clsEnums.eImportTypes.BirdBaseICora & "," & clsEnums.eImportTypes.BirdBaseLarusKlein & "," & clsEnums.eImportTypes.BirdBaseSDF & "," & clsEnums.eImportTypes.BirdBaseAixGalericulata & ")" & " AND FileName='" & Path.GetFileName(Filename).Replace("'", "''") & "' AND Flag_Commit <> 0", 0, Nothing, True), "").ToString
            End Select
            Return GUID_Import
        Catch ex As Exception
            ' A failed lookup returns the same "" as no match, so callers treat both cases as no
            ' earlier committed import.
            Return ""
        End Try
    End Function
#End Region


End Class
