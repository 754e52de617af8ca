' Reads .xlsx workbooks through the Open XML SDK into ADO.NET tables and writes tables back as
' sheets. On the read side, each public entry opens the file read-only and finds the sheet's
' worksheet part through GetSheetRelationshipId. It then treats the first row as headers and
' resolves every cell to text with GetCellValue. On the write side, DataTableToExcel creates or
' opens the file for editing, drops any sheet entry with the same name, and appends a fresh
' worksheet holding all values as strings. The exclusion list and caption map are shared instance
' state, filled beforehand through the _Add methods and consulted only when writing.
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Data
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet
Imports DocumentFormat.OpenXml

Public Class clsXLSX

    ''' <summary>
    ''' Column names excluded from export, stored trimmed and lower-cased so lookups ignore case and
    ''' surrounding spaces; List.Remove drops only the first occurrence if a name was added twice.
    ''' </summary>
    Private _ExcludeColumns As New List(Of String)
    ''' <summary>
    ''' Maps a trimmed, lower-cased column name to the header text written instead of it. Data
    ''' values are still read under the original column name, and Dictionary.Add throws if the same
    ''' key is added twice.
    ''' </summary>
    Private _ColumnCaptions As New Dictionary(Of String, String)



    ''' <summary>
    ''' Matches any character outside tab, LF, CR and the ranges listed, so SanitizeXml can strip
    ''' what an XML text node cannot hold.
    ''' </summary>
    Private Shared ReadOnly InvalidXmlCharsRegex As New System.Text.RegularExpressions.Regex("[^\x09\x0A\x0D\x20-\uD7FF\uE000-\uFFFD]", System.Text.RegularExpressions.RegexOptions.Compiled)


    Public Sub ExcludeColumns_Clear()
        _ExcludeColumns.Clear()
    End Sub

    Public Sub ColumnCaptions_Clear()
        _ColumnCaptions.Clear()
    End Sub
    Public Sub ExcludeColumns_Add(ColumnName As String)
        _ExcludeColumns.Add(ColumnName.Trim().ToLower())
    End Sub

    Public Sub ColumnCaptions_Add(ColumnName As String, ColumnCaption As String)
        _ColumnCaptions.Add(ColumnName.Trim().ToLower(), ColumnCaption)
    End Sub
    Public Sub ExcludeColumns_Remove(ColumnName As String)
        _ExcludeColumns.Remove(ColumnName.Trim().ToLower())
    End Sub
    Public Sub ColumnCaptions_Remove(ColumnName As String)
        _ColumnCaptions.Remove(ColumnName.Trim().ToLower())
    End Sub

    ''' <summary>
    ''' Returns the distinct, trimmed texts of the first row in cell order, or Nothing when the
    ''' file, sheets, named sheet or rows are missing. A blank TableName reads the first sheet.
    ''' </summary>
    Public Function GetExcelSheetColumnNames(FileName As String, TableName As String) As List(Of String)
        If Not File.Exists(FileName) Then
            Return Nothing
        End If

        Using oWorkbook As SpreadsheetDocument = SpreadsheetDocument.Open(FileName, False)
            Dim oWorkbookPart As WorkbookPart = oWorkbook.WorkbookPart

            If oWorkbookPart?.Workbook?.Sheets Is Nothing Then
                Return Nothing
            End If

            Dim RelationshipId As String = GetSheetRelationshipId(oWorkbookPart, TableName)

            If RelationshipId = "" Then
                Return Nothing
            End If

            Dim rows As List(Of Row) = CType(oWorkbookPart.GetPartById(RelationshipId), WorksheetPart).Worksheet.GetFirstChild(Of SheetData)().Descendants(Of Row)().ToList()


            If rows.Count = 0 Then
                Return Nothing
            End If

            Dim list As New List(Of String)()
            Dim seen As New HashSet(Of String)()

            ' Only cells physically present in the row are seen, so a skipped column contributes
            ' no entry.
            For Each cell As Cell In rows(0) ' assuming the first row contains headers
                Dim value As String = GetCellValue(oWorkbook, cell).Trim()
                ' HashSet.Add returns False for a repeat, so a duplicate or second blank header is
                ' listed once; the comparison is case-sensitive.
                If seen.Add(value) Then
                    list.Add(value)
                End If
            Next

            Return list
        End Using
    End Function
    ''' <summary>
    ''' Names come back in workbook order, counting only Sheet elements.
    ''' </summary>
    Public Function GetExcelSheetNames(FileName As String) As List(Of String)
        If Not File.Exists(FileName) Then
            Return Nothing
        End If

        Using document As SpreadsheetDocument = SpreadsheetDocument.Open(FileName, False)
            Dim workbookPart As WorkbookPart = document.WorkbookPart

            If workbookPart?.Workbook?.Sheets Is Nothing Then
                Return Nothing
            End If

            Dim names As New List(Of String)()

            For Each item As OpenXmlElement In workbookPart.Workbook.Sheets
                If TypeOf item Is Sheet Then
                    names.Add(DirectCast(item, Sheet).Name)
                End If
            Next

            Return names
        End Using
    End Function
    ''' <summary>
    ''' TableIndex is zero-based over Sheet elements only: with sheets A, B, C, index 1 selects "B".
    ''' Unlike the name overload, exceptions here are not caught.
    ''' </summary>
    Public Function ExcelToDataTable(FileName As String, TableIndex As Integer) As DataTable
        If Not File.Exists(FileName) Then
            Return Nothing
        End If

        Using oWorkbook As SpreadsheetDocument = SpreadsheetDocument.Open(FileName, False)
            Dim oWorkbookPart As WorkbookPart = oWorkbook.WorkbookPart

            If oWorkbookPart?.Workbook?.Sheets Is Nothing Then
                Return Nothing
            End If

            Dim strTableName As String = ""
            Dim index As Integer = 0

            For Each item As OpenXmlElement In oWorkbookPart.Workbook.Sheets
                If Not TypeOf item Is Sheet Then

                Else
                    If index = TableIndex Then
                        strTableName = DirectCast(item, Sheet).Name
                        Exit For
                    End If
                    index += 1
                End If
            Next
            ' An index past the end or below zero leaves the name blank, giving Nothing.
            If strTableName.Trim() = "" Then
                Return Nothing
            End If
            ' The name is looked up again, so when two sheets share it the first one is read.
            Return ExcelToDataTableFromWorkbook(oWorkbook, strTableName)
        End Using
    End Function
    ''' <summary>
    ''' Any exception while opening or reading is swallowed, so a corrupt or locked file returns
    ''' Nothing just like a missing sheet. A blank TableName reads the first sheet.
    ''' </summary>
    Public Function ExcelToDataTable(FileName As String, TableName As String) As DataTable
        If Not File.Exists(FileName) Then
            Return Nothing
        End If

        Try
            Using oWorkbook As SpreadsheetDocument = SpreadsheetDocument.Open(FileName, False)
                Dim oWorkbookPart As WorkbookPart = oWorkbook.WorkbookPart

                If oWorkbookPart?.Workbook?.Sheets Is Nothing Then
                    Return Nothing
                End If

                Return ExcelToDataTableFromWorkbook(oWorkbook, TableName)
            End Using
        Catch ex As Exception
        End Try

        Return Nothing
    End Function
    ''' <summary>
    ''' Builds an all-string DataTable: one column per header cell, then one DataRow per later row,
    ''' each row added even if it has no cells.
    ''' </summary>
    Private Function ExcelToDataTableFromWorkbook(oWorkbook As SpreadsheetDocument, TableName As String) As DataTable
        Dim oWorkbookPart As WorkbookPart = oWorkbook.WorkbookPart
        Dim RelationshipId As String = GetSheetRelationshipId(oWorkbookPart, TableName)
        If RelationshipId = "" Then
            Return Nothing
        End If
        Dim rows As List(Of Row) = CType(oWorkbookPart.GetPartById(RelationshipId), WorksheetPart).Worksheet.GetFirstChild(Of SheetData)().Descendants(Of Row)().ToList()
        If rows.Count = 0 Then
            Return Nothing
        End If

        Dim dt As New DataTable()
        Dim columnNames As New Dictionary(Of String, String)()
        Dim colIndex As Integer = 0

        ' Create columns from the first row (header)
        For Each cell As Cell In rows(0)
            Dim cellValue As String = GetCellValue(oWorkbook, cell)
            ' The name the collection actually assigned is kept, since a blank header gets a
            ' default name such as "Column1"; a repeated header makes Add throw.
            cellValue = dt.Columns.Add(cellValue).ColumnName

            ' Maps the column letter to the DataColumn name so data cells land by letter rather
            ' than position. With headers at A1 and C1, a data cell B5 has no column and is
            ' dropped.
            Dim cellRef As String = If(cell.CellReference IsNot Nothing,
                                      CellColumnName(cell.CellReference.ToString()),
                                      ColumnIndexToLetter(colIndex))

            columnNames(cellRef) = cellValue
            colIndex += 1
        Next

        ' Add data rows
        For i As Integer = 1 To rows.Count - 1
            Dim dataRow As DataRow = dt.NewRow()
            Dim cellIndex As Integer = 0

            For Each cell As Cell In rows(i).Descendants(Of Cell)().ToList()
                Dim cellRef As String = If(cell.CellReference IsNot Nothing,
                                           CellColumnName(cell.CellReference.ToString()),
                                           ColumnIndexToLetter(cellIndex))

                If columnNames.ContainsKey(cellRef) Then
                    dataRow(columnNames(cellRef)) = GetCellValue(oWorkbook, cell)
                End If

                cellIndex += 1
            Next

            dt.Rows.Add(dataRow)
        Next

        Return dt
    End Function
    ''' <summary>
    ''' Converts a zero-based index to bijective base-26 letters. For 27: 27 Mod 26 = 1 gives "B",
    ''' dividend becomes 0 and yields "A", then -1 stops, so the result is "AB"; 0 gives "A" and 701
    ''' gives "ZZ".
    ''' </summary>
    Private Shared Function ColumnIndexToLetter(index As Integer) As String
        Dim letter As String = ""
        Dim dividend As Integer = index

        Do
            Dim modulo As Integer = dividend Mod 26
            letter = ChrW(AscW("A"c) + modulo) & letter
            dividend = dividend \ 26 - 1
        Loop While dividend >= 0

        Return letter
    End Function
    ''' <summary>
    ''' Returns the relationship id of the first sheet whose name matches exactly and
    ''' case-sensitively, or of the very first sheet when TableName is blank. Callers treat "" as
    ''' not found.
    ''' </summary>
    Private Function GetSheetRelationshipId(oWorkbookPart As WorkbookPart, TableName As String) As String
        If oWorkbookPart?.Workbook?.Sheets Is Nothing Then
            Return ""
        End If

        Dim isEmpty As Boolean = (TableName.Trim() = "")

        For Each element As OpenXmlElement In oWorkbookPart.Workbook.Sheets
            If Not TypeOf element Is Sheet Then
                Continue For
            End If

            Dim oSheet As Sheet = DirectCast(element, Sheet)

            If isEmpty OrElse oSheet.Name = TableName Then
                Return oSheet.Id.Value
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Keeps only letters, so "AB12" becomes "AB".
    ''' </summary>
    Private Function CellColumnName(CellReference As String) As String
        Dim str As String = CellReference
        Return New String(str.Where(Function(c) Char.IsLetter(c)).ToArray)
    End Function

    Private Shared Function SanitizeXml(value As String) As String
        If String.IsNullOrEmpty(value) Then
            Return ""
        End If
        Return InvalidXmlCharsRegex.Replace(value, "")
    End Function
    ''' <summary>
    ''' Returns the stored text without applying number formats, so a date comes back as its serial
    ''' number and a formula cell as its cached result. A cell without a CellValue, including one
    ''' whose text is stored inline, gives "".
    ''' </summary>
    Private Function GetCellValue(document As SpreadsheetDocument, cell As Cell) As String
        If cell.CellValue Is Nothing Then
            Return ""
        End If

        Dim value As String = cell.CellValue.Text

        If cell.DataType IsNot Nothing AndAlso cell.DataType.Value = CellValues.SharedString Then
            Dim stringTablePart As SharedStringTablePart = document.WorkbookPart.SharedStringTablePart
            If stringTablePart Is Nothing Then
                Return value
            Else
                ' For a shared-string cell the stored text is an index: "3" selects the fourth
                ' entry, and InnerText joins any rich-text runs.
                Return stringTablePart.SharedStringTable.ChildElements(Integer.Parse(value)).InnerText
            End If
        Else
            Return value
        End If

    End Function
    ''' <summary>
    ''' Wraps the single table in a new DataSet; Nothing from the read is passed on. The unnamed
    ''' table receives the DataSet's default table name.
    ''' </summary>
    Public Function ExcelToDataSet(FileName As String, TableIndex As Integer) As DataSet
        Dim temp As DataTable = ExcelToDataTable(FileName, TableIndex)
        If temp Is Nothing Then
            Return Nothing
        End If
        Dim oReturn As New DataSet
        oReturn.Tables.Add(temp)
        Return oReturn
    End Function
    Public Function ExcelToDataSet(FileName As String, TableName As String) As DataSet
        Dim temp As DataTable = ExcelToDataTable(FileName, TableName)
        If temp Is Nothing Then
            Return Nothing
        End If
        Dim oReturn As New DataSet
        oReturn.Tables.Add(temp)
        Return oReturn
    End Function
    ''' <summary>
    ''' Writes every table into the same file, reopening it each time. The non-short-circuit And
    ''' keeps writing after a False, tables resolving to the same sheet name replace one another,
    ''' and an empty DataSet gives True.
    ''' </summary>
    Public Function DataSetToExcel(oDataSet As DataSet, FileName As String) As Boolean
        Dim bOK As Boolean = True
        For Each oDataTable As DataTable In oDataSet.Tables
            bOK = bOK And DataTableToExcel(oDataTable, FileName)
        Next
        Return bOK
    End Function
    Public Function DataTableToExcel(oDataTable As DataTable, FileName As String, Optional TableName As String = "", Optional BindingSource As BindingSource = Nothing) As Boolean
        ' TableName must not be Nothing. A blank one falls back to the DataTable's own name, then to
        ' "Tabelle1" as in clsODS.
        Dim isEmpty As Boolean = (TableName.Trim() = "")
        If isEmpty Then
            TableName = oDataTable.TableName
        End If
        If TableName Is Nothing OrElse TableName.Trim() = "" Then
            TableName = "Tabelle1"
        End If
        ' A BindingSource is accepted only over a DataView, and the check runs before the file is
        ' touched.
        If BindingSource IsNot Nothing AndAlso Not TypeOf BindingSource.List Is DataView Then
            Return False
        End If

        Dim isNew As Boolean = Not File.Exists(FileName)

        ' A missing file is created as a new package; an existing one is opened for editing so its
        ' other sheets survive.
        Using oWorkbook = If(isNew,
            SpreadsheetDocument.Create(FileName, DocumentFormat.OpenXml.SpreadsheetDocumentType.Workbook),
            SpreadsheetDocument.Open(FileName, True))

            ' A newly created package has no workbook part, workbook or sheet list, so each is
            ' supplied before use.
            Dim workbookPart = oWorkbook.WorkbookPart
            If workbookPart Is Nothing Then
                workbookPart = oWorkbook.AddWorkbookPart()
            End If
            If workbookPart.Workbook Is Nothing Then
                workbookPart.Workbook = New Workbook()
            End If
            If workbookPart.Workbook.Sheets Is Nothing Then
                workbookPart.Workbook.Sheets = New Sheets()
            End If
            ' New files get a minimal stylesheet with one font, one border and one cell format as
            ' style index 0. It also gets the two fills, none and gray125, that the spreadsheet
            ' format reserves as the first entries.
            If isNew AndAlso workbookPart.WorkbookStylesPart Is Nothing Then
                Dim workbookStylesPart As WorkbookStylesPart = workbookPart.AddNewPart(Of WorkbookStylesPart)
                Dim stylesheet As New Stylesheet()
                stylesheet.Fonts = New Fonts(New Font())
                stylesheet.Fills = New Fills(
                    New Fill(New PatternFill()),
                    New Fill(New PatternFill() With {.PatternType = PatternValues.Gray125}))
                stylesheet.Borders = New Borders(New Border())
                stylesheet.CellStyleFormats = New CellStyleFormats(New CellFormat())
                stylesheet.CellFormats = New CellFormats(New CellFormat())
                workbookStylesPart.Stylesheet = stylesheet
                workbookStylesPart.Stylesheet.Save()
            End If

            ' Every sheet entry with the target name is removed so the new one can take the name.
            ' ToList materialises the matches first, so removal does not happen while enumerating
            ' the live collection.
            Dim worksheets = workbookPart.Workbook.Sheets.OfType(Of Sheet).Where(Function(s) s.Name = TableName).ToList()
            For Each sheet As Sheet In worksheets
                sheet.Remove()
            Next

            Dim worksheetPart = workbookPart.AddNewPart(Of WorksheetPart)
            Dim sheetData As New SheetData()
            worksheetPart.Worksheet = New Worksheet(sheetData)

            Dim relationshipId = workbookPart.GetIdOfPart(worksheetPart)

            Dim sheets = workbookPart.Workbook.GetFirstChild(Of Sheets)()
            ' The new sheet id is one above the highest remaining id: existing ids 1, 2, 5 give 6,
            ' and an empty list gives 1. Because the maximum is taken after removal, the id of a
            ' replaced sheet can be reused.
            Dim sheetId As UInt32 = 1

            If sheets.Elements(Of Sheet)().Any() Then
                sheetId = sheets.Elements(Of Sheet)().Max(Function(s) s.SheetId.Value) + 1UI
            End If

            sheets.Append(New Sheet() With {
            .Id = relationshipId,
            .SheetId = sheetId,
            .Name = TableName
        })

            ' Header
            Dim list As New List(Of String)()
            Dim row As New Row() With {.RowIndex = 1UI}
            Dim cellIndex As Integer = 0

            For Each column As DataColumn In oDataTable.Columns
                If _ExcludeColumns.Contains(column.ColumnName.Trim().ToLower()) Then
                    Continue For
                End If
                Dim sKey As String = column.ColumnName.Trim().ToLower()
                Dim sColumnCaption As String
                If Not _ColumnCaptions.ContainsKey(sKey) Then
                    sColumnCaption = column.ColumnName
                Else
                    sColumnCaption = _ColumnCaptions(sKey)
                End If
                ' The original name, not the caption, is stored because data rows are read by it.
                list.Add(column.ColumnName)

                row.AppendChild(New Cell() With {
                    .CellReference = ColumnIndexToLetter(cellIndex) & "1",
                    .DataType = CellValues.String,
                    .CellValue = New CellValue(SanitizeXml(sColumnCaption))
                })

                cellIndex += 1
            Next
            sheetData.AppendChild(row)
            ' Data begins on row 2, directly below the header row.
            Dim rowid As Integer = 2

            ' Data Rows
            If BindingSource IsNot Nothing Then
                Dim oDataView As DataView = TryCast(BindingSource.List, DataView)
                If oDataView Is Nothing Then Return False
                For Ix As Integer = 0 To oDataView.Count - 1
                    Dim dataRow As New Row() With {.RowIndex = CUInt(rowid)}
                    Dim colIx As Integer = 0


                    For Each column As String In list
                        dataRow.AppendChild(New Cell() With {
                            .CellReference = ColumnIndexToLetter(colIx) & rowid.ToString(),
                            .DataType = CellValues.String,
                            .CellValue = New CellValue(SanitizeXml(oDataView(Ix).Row(column).ToString()))
                        })
                        colIx += 1
                    Next
                    sheetData.AppendChild(dataRow)
                    rowid += 1
                Next
            Else
                ' Without a BindingSource every row of the table is written in collection order.
                For Each dbRow As DataRow In oDataTable.Rows
                    Dim dataRow As New Row() With {.RowIndex = CUInt(rowid)}
                    Dim colIx As Integer = 0
                    For Each column As String In list
                        dataRow.AppendChild(New Cell() With {
                        .CellReference = ColumnIndexToLetter(colIx) & rowid.ToString(),
                        .DataType = CellValues.String,
                        .CellValue = New CellValue(SanitizeXml(dbRow(column).ToString()))
                    })
                        colIx += 1
                    Next
                    sheetData.AppendChild(dataRow)
                    rowid += 1
                Next
            End If

            ' The worksheet is saved with its rows, and the workbook with its new sheet entry; the
            ' package itself is committed when the Using block disposes it.
            worksheetPart.Worksheet.Save()
            workbookPart.Workbook.Save()
        End Using

        Return True
    End Function

End Class
