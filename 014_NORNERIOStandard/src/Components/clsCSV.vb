' Converts between CSV text and tabular data. Two writers turn a DataGridView or a DataTable into
' a code page 1252 file, and two readers turn a file or an array of lines into a DataTable. Both
' writers delete any existing file first, then write an optional quoted header line and one line
' per row with the given separator. They quote only values from String, Char and Guid columns. The
' file reader collects all lines and hands them to the line reader, which splits each line with
' GetRowArray, builds columns from the first line and can type them as Int32, Double or Boolean by
' name. Every public method reports failure as False or Nothing instead of throwing.
Imports System.IO
Imports System.Text
Imports System.Text.Encoding
Imports NORNERIO.Standard.BaseClasses

Namespace Components
''' <summary>
''' Holds no state, so one instance can serve any number of conversions.
''' </summary>
Public Class clsCSV
    ''' <summary>
    ''' Writes only visible columns, in column index order, and skips the grid's new-row
    ''' placeholder. It returns True only when the file exists after the writer is closed.
    ''' </summary>
    Public Function DataGridViewToCSV(ByVal DataGridView As DataGridView,
                               ByVal FileName As String,
                               Optional ByVal IncludeColumnNames As Boolean = True,
                               Optional ByVal Seperator As String = ",") As Boolean
        ' Declared outside the Try so the Catch can close a writer that was opened before the
        ' failure.
        Dim strWriter As StreamWriter = Nothing
        Try
            ' An existing file is removed first, and a second delete is tried through the VB file
            ' system API. If the file is still there, the method gives up with False instead of
            ' overwriting it.
            If File.Exists(FileName) Then
                File.Delete(FileName)
                If File.Exists(FileName) Then FileIO.FileSystem.DeleteFile(FileName)
                If File.Exists(FileName) Then Return False
            End If

            '  Write the data to the file
            ' Code page 1252 is Windows Western European, so characters outside it are replaced by
            ' the encoder's fallback.
            strWriter = New StreamWriter(FileName, False, Encoding.GetEncoding(1252))

            ' Put Comlumnnamen in File
            Dim strBuilder As StringBuilder
            Dim IsText As Boolean
            If IncludeColumnNames Then
                strBuilder = New StringBuilder
                For i = 0 To DataGridView.Columns.Count - 1
                    If DataGridView.Columns(i).Visible Then
                        strBuilder.Append(Chr(34))
                        strBuilder.Append(DataGridView.Columns(i).Name)
                        strBuilder.Append(Chr(34))
                        ' A separator follows every visible column except the one with the last
                        ' index. When trailing columns are hidden, the last written name still
                        ' gets a separator, which the trim below removes.
                        If i < (DataGridView.Columns.Count - 1) Then strBuilder.Append(Seperator)
                    End If
                Next
                ' Example: columns A and B visible and C hidden give "A","B", and the trailing
                ' separator is cut back to "A","B". The length guard keeps the empty builder of an
                ' all-hidden grid from being shortened.
                If DataGridView.Columns.Count > 0 AndAlso Not DataGridView.Columns(DataGridView.Columns.Count - 1).Visible AndAlso strBuilder.Length >= Seperator.Length Then strBuilder.Length -= Seperator.Length
                strWriter.WriteLine(strBuilder.ToString)
            End If

            ' Put teh Data in File
            For j = 0 To DataGridView.Rows.Count - 1
                ' The placeholder row for user entry holds no data and would otherwise add an
                ' empty line.
                If DataGridView.Rows(j).IsNewRow Then Continue For
                strBuilder = New StringBuilder
                For i = 0 To DataGridView.Columns.Count - 1
                    If DataGridView.Columns(i).Visible Then
                        IsText = False
                        ' A column without a ValueType counts as non-text and is written unquoted.
                        ' Quoting depends on the column type, not the cell content, so numbers and
                        ' dates are never quoted.
                        Select Case If(DataGridView.Columns(i).ValueType Is Nothing, "", DataGridView.Columns(i).ValueType.Name)
                            Case "String"
                                IsText = True
                            Case "Char"
                                IsText = True
                            Case "Guid"
                                IsText = True
                        End Select
                        If IsText Then strBuilder.Append(Chr(34))
                        ' Convert.ToString renders Nothing and DBNull as an empty string, so an
                        ' empty cell gives an empty field. Other values are formatted with the
                        ' current culture.
                        strBuilder.Append(System.Convert.ToString(DataGridView.Rows(j).Cells(i).Value))
                        If IsText Then strBuilder.Append(Chr(34))
                        If i < (DataGridView.Columns.Count - 1) Then strBuilder.Append(Seperator)
                    End If
                Next
                If DataGridView.Columns.Count > 0 AndAlso Not DataGridView.Columns(DataGridView.Columns.Count - 1).Visible AndAlso strBuilder.Length >= Seperator.Length Then strBuilder.Length -= Seperator.Length

                strWriter.WriteLine(strBuilder.ToString)
            Next

            ' Closing flushes the buffered text to disk before the existence check.
            strWriter.Close()

            ' If the file is missing here, the function ends without a Return and so yields False.
            If File.Exists(FileName) Then Return True
        Catch ex As Exception
            ' Releases the file handle so a failed export does not keep the partial file open.
            If strWriter IsNot Nothing Then strWriter.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Uses the same format as the grid export, but every column is written and quoting follows
    ''' each column's DataType. It returns True only if the file exists after closing.
    ''' </summary>
    Public Function DatatableToCSV(ByVal Datatable As DataTable,
                               ByVal FileName As String,
                               Optional ByVal IncludeColumnNames As Boolean = True,
                               Optional ByVal Seperator As String = ",") As Boolean
        Try
            If File.Exists(FileName) Then
                File.Delete(FileName)
                If File.Exists(FileName) Then FileIO.FileSystem.DeleteFile(FileName)
                If File.Exists(FileName) Then Return False
            End If

            '  Write the data to the file
            Dim strWriter As StreamWriter
            strWriter = New StreamWriter(FileName, False, Encoding.GetEncoding(1252))

            ' Put Comlumnnamen in File
            Dim strBuilder As StringBuilder
            Dim IsText As Boolean
            If IncludeColumnNames Then
                strBuilder = New StringBuilder
                For i = 0 To Datatable.Columns.Count - 1
                    strBuilder.Append(Chr(34))
                    strBuilder.Append(Datatable.Columns(i).ColumnName)
                    strBuilder.Append(Chr(34))
                    If i < (Datatable.Columns.Count - 1) Then strBuilder.Append(Seperator)
                Next
                strWriter.WriteLine(strBuilder.ToString)
            End If

            ' Put teh Data in File
            For j = 0 To Datatable.Rows.Count - 1
                strBuilder = New StringBuilder
                For i = 0 To Datatable.Columns.Count - 1
                    IsText = False
                    Select Case Datatable.Columns(i).DataType.Name
                        Case "String"
                            IsText = True
                        Case "Char"
                            IsText = True
                        Case "Guid"
                            IsText = True
                    End Select
                    If IsText Then strBuilder.Append(Chr(34))
                    ' DBNull.ToString gives an empty string, so null fields come out empty between
                    ' separators.
                    strBuilder.Append(Datatable.Rows(j).Item(i).ToString)
                    If IsText Then strBuilder.Append(Chr(34))
                    If i < (Datatable.Columns.Count - 1) Then strBuilder.Append(Seperator)
                Next

                strWriter.WriteLine(strBuilder.ToString)
            Next

            strWriter.Close()

            If File.Exists(FileName) Then Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a DataTable from CSV lines. The first line fixes the column count and, with
    ''' IncludeColumnNames, the column names. On an empty array or any exception it returns Nothing
    ''' and puts the reason in ErrMsg.
    ''' </summary>
    Public Function CSVToDatatable(
                                Lines() As String,
                                Optional ByVal IncludeColumnNames As Boolean = True,
                                Optional ByVal Seperator As String = ",",
                                Optional ByVal BooleanFields As List(Of String) = Nothing,
                                Optional ByVal IntegerFields As List(Of String) = Nothing,
                                Optional ByVal DoubleFields As List(Of String) = Nothing,
                                Optional ByVal CurrencyDecimalSeparator As String = "",
                                Optional ByVal ColumnNames As Dictionary(Of Integer, String) = Nothing,
                                Optional ByRef ErrMsg As String = "") As DataTable


        Dim DT As DataTable = Nothing
        Dim Column As DataColumn
        Dim DR As DataRow
        Dim sLine As String = ""
        Dim sLine1 As String = ""
        Dim sTempString As String = ""
        Dim RowArray As ArrayList
        Dim ColumnArray As ArrayList
        Dim iSuffix As Integer = 0
        Dim iFirstRow As Integer = 0
        Dim ColumnName As String = ""

        Try
            ErrMsg = ""

            ' An empty array ends here with a fixed message and no table.
            If Lines.Count = 0 Then
                ErrMsg = "Keine Daten vorhanden"
                Return Nothing
            End If

            ' The type lists are trimmed and lower-cased in place, so the caller's lists change
            ' too. Later matching compares them with trimmed, lower-cased column names, which
            ' makes it case-insensitive.
            If BooleanFields IsNot Nothing Then
                For i As Integer = BooleanFields.Count - 1 To 0 Step -1
                    BooleanFields(i) = BooleanFields(i).Trim.ToLower
                Next
            Else
                BooleanFields = New List(Of String)
            End If

            If IntegerFields IsNot Nothing Then
                For i As Integer = IntegerFields.Count - 1 To 0 Step -1
                    IntegerFields(i) = IntegerFields(i).Trim.ToLower
                Next
            Else
                IntegerFields = New List(Of String)
            End If

            If DoubleFields IsNot Nothing Then
                For i As Integer = DoubleFields.Count - 1 To 0 Step -1
                    DoubleFields(i) = DoubleFields(i).Trim.ToLower
                Next
            Else
                DoubleFields = New List(Of String)
            End If

            ' Only the first line decides how many columns exist. With IncludeColumnNames off, it
            ' is also read as the first data row.
            sLine = Lines(0)

            ColumnArray = GetRowArray(sLine, Seperator)

            If DT Is Nothing Then DT = New DataTable

            ' Spaltennamen in die Tabelle aufnehmen
            If IncludeColumnNames Then
                ' Data starts at the second line because the first one held the names.
                iFirstRow = 1
                For i As Integer = 1 To ColumnArray.Count
                    ' Trim(Chr(34)) strips every leading and trailing quote character from each
                    ' header.
                    If DT.Columns.Contains(ColumnArray(i - 1).ToString.Trim(Chr(34))) Then
                        ' Spaltenname ist in der Tabelle vorhanden dann muss eine neue Spalte angelegt werden.
                        ' Mit einem Suffix muss dann der Neue Spaltenname generriet werden
                        iSuffix = iSuffix + 1
                        ' iSuffix is shared by all columns and never reset, so suffixes keep
                        ' rising across the header. Example: headers a,a,b,b become a, a_1, b,
                        ' b_2.
                        While True
                            If Not DT.Columns.Contains(ColumnArray(i - 1).ToString.Trim(Chr(34)) & "_" & iSuffix) Then
                                Exit While
                            End If
                            iSuffix = iSuffix + 1
                        End While
                        ColumnName = ColumnArray(i - 1).ToString.Trim(Chr(34)) & "_" & iSuffix
                    Else
                        ColumnName = ColumnArray(i - 1).ToString.Trim(Chr(34))
                    End If

                    ' A ColumnNames entry, keyed by 1-based position, replaces the name after the
                    ' suffix step. If the replacement equals an existing column, Columns.Add
                    ' throws and the whole call returns Nothing.
                    If ColumnNames IsNot Nothing Then  ' Dictionary
                        If ColumnNames.ContainsKey(i) Then
                            ColumnName = ColumnNames(i).Trim
                        End If
                    End If

                    Column = New DataColumn(ColumnName)

                    ' The type lists are checked against the final name in the order Int32,
                    ' Double, Boolean. A name found in several lists takes the first match, and
                    ' unlisted columns are String.
                    If IntegerFields.Contains(Column.ColumnName.Trim.ToLower) Then
                        Column.DataType = Type.GetType("System.Int32")

                    ElseIf DoubleFields.Contains(Column.ColumnName.Trim.ToLower) Then
                        Column.DataType = Type.GetType("System.Double")

                    ElseIf BooleanFields.Contains(Column.ColumnName.Trim.ToLower) Then
                        Column.DataType = Type.GetType("System.Boolean")
                    Else
                        Column.DataType = Type.GetType("System.String")
                    End If
                    DT.Columns.Add(Column)
                Next
            Else
                iFirstRow = 0
                For i As Integer = 1 To ColumnArray.Count
                    ' Without a header row, default names are Spalte_1, Spalte_2 and so on. They
                    ' can still be renamed through ColumnNames and typed through the lists.
                    ColumnName = "Spalte_" & i
                    If ColumnNames IsNot Nothing Then  ' Dictionary
                        If ColumnNames.ContainsKey(i) Then
                            ColumnName = ColumnNames(i).Trim
                        End If
                    End If

                    Column = New DataColumn(ColumnName)

                    If IntegerFields.Contains(Column.ColumnName.Trim.ToLower) Then
                        Column.DataType = Type.GetType("System.Int32")

                    ElseIf DoubleFields.Contains(Column.ColumnName.Trim.ToLower) Then
                        Column.DataType = Type.GetType("System.Double")

                    ElseIf BooleanFields.Contains(Column.ColumnName.Trim.ToLower) Then
                        Column.DataType = Type.GetType("System.Boolean")
                    Else
                        Column.DataType = Type.GetType("System.String")
                    End If
                    DT.Columns.Add(Column)
                Next
            End If

            ' Daten Lesen
            For i As Integer = iFirstRow To Lines.Count - 1

                sLine1 = Lines(i)
                ' Blank or whitespace-only lines add no row.
                If sLine1.Trim = "" Then Continue For

                ' Werte in die Datatable eintragen
                RowArray = GetRowArray(sLine1, Seperator)
                ' Rows.Add() appends an empty row at once, so the row is already in the table
                ' before its fields are set.
                DR = DT.Rows.Add()

                ' Any non-empty type list sends every row through the field-by-field path.
                ' Otherwise the split fields are copied straight in.
                If BooleanFields.Count > 0 OrElse IntegerFields.Count > 0 OrElse DoubleFields.Count > 0 Then
                    ' Bei den mit einem Datatype bestückten Spalten , muss hier differenziert ge arbeitet werden,
                    ' damit der geeganete Datatype in der GridView zur Verfügung steht.
                    For j As Integer = 0 To DT.Columns.Count - 1
                        sTempString = ""
                        ' A line with fewer fields than columns feeds empty text to the remaining
                        ' columns, and fields beyond the column count are ignored.
                        If RowArray.Count > j Then
                            sTempString = RowArray(j).ToString.Trim(Chr(34))
                        End If

                        If IntegerFields.Contains(DT.Columns(j).ColumnName.Trim.ToLower) Then
                            If clsGlobalFunctions.IsNumber(sTempString) Then
                                DR.Item(j) = clsGlobalFunctions.StringToInteger(sTempString, "")
                            Else
                                ' Text that IsNumber rejects is stored as 0, so the row is not
                                ' rejected.
                                DR.Item(j) = 0
                            End If

                        ElseIf DoubleFields.Contains(DT.Columns(j).ColumnName.Trim.ToLower) Then
                            If clsGlobalFunctions.IsNumber(sTempString) Then
                                DR.Item(j) = clsGlobalFunctions.StringToDouble(sTempString, CurrencyDecimalSeparator)
                            Else
                                DR.Item(j) = 0
                            End If

                        ElseIf BooleanFields.Contains(DT.Columns(j).ColumnName.Trim.ToLower) Then
                            ' Numbers go through CBool, which maps 0 to False and any other number
                            ' to True. Other text is True only when it reads True.
                            If clsGlobalFunctions.IsNumber(sTempString) Then
                                DR.Item(j) = CBool(sTempString)
                            Else
                                DR.Item(j) = Boolean.TrueString.Equals(sTempString.Trim, StringComparison.OrdinalIgnoreCase)
                            End If
                        Else
                            DR.Item(j) = sTempString
                        End If
                    Next
                Else
                    ' On this path fields keep their surrounding quotes, because no Trim(Chr(34))
                    ' is applied. A line with more fields than columns makes ItemArray throw, and
                    ' the whole input then returns Nothing.
                    DR.ItemArray = RowArray.ToArray()
                End If

            Next
            Return DT
        Catch ex As Exception
            ' The message of whatever failed is passed back, and the partly filled table is
            ' discarded.
            ErrMsg = ex.Message
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reads the file with the given code page, or with the system default encoding when CodePage
    ''' is 0 or less, and passes all lines to the line-based overload. That overload's error message
    ''' is not passed on, so a missing file, a read failure and a parse failure all give Nothing.
    ''' </summary>
    Public Function CSVToDatatable(
                                   ByVal FileName As String,
                                   Optional ByVal IncludeColumnNames As Boolean = True,
                                   Optional ByVal Seperator As String = ",",
                                   Optional ByVal CodePage As Integer = 0,
                                   Optional ByVal BooleanFields As List(Of String) = Nothing,
                                   Optional ByVal IntegerFields As List(Of String) = Nothing,
                                   Optional ByVal DoubleFields As List(Of String) = Nothing,
                                   Optional ByVal CurrencyDecimalSeparator As String = "",
                                   Optional ByVal ColumnNames As Dictionary(Of Integer, String) = Nothing) As DataTable
        Dim Fi As FileInfo
        Dim SR As StreamReader = Nothing
        Dim L As List(Of String) = New List(Of String)
        Dim slin As String = ""

        Try
            If Not File.Exists(FileName) Then
                Return Nothing
            End If

            Fi = New FileInfo(FileName)

            ' StremReader anlegen
            If CodePage > 0 Then
                SR = New StreamReader(FileName, Text.Encoding.GetEncoding(CodePage))
            Else
                SR = New StreamReader(FileName, Text.Encoding.Default)
            End If

            ' Dateiinhalt einlesen Zeile für Zeile
            slin = SR.ReadLine
            ' ReadLine returns Nothing only at end of file. Blank lines are kept here and skipped
            ' by the parser.
            While slin IsNot Nothing
                L.Add(slin)
                slin = SR.ReadLine
            End While

            Dim lines() As String = L.ToArray
            Return CSVToDatatable(lines, IncludeColumnNames, Seperator, BooleanFields, IntegerFields, DoubleFields, CurrencyDecimalSeparator, ColumnNames)
        Catch ex As Exception
            Return Nothing
        Finally
            ' Runs on every exit from the Try, including the Return of the parsed table, so the
            ' file handle is always released once opened.
            If SR IsNot Nothing Then
                SR.Close()
                SR.Dispose()
                SR = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Splits on the whole Seperator string, before the Try. Pieces from an opening quote to a
    ''' piece ending in a quote are rejoined. For
    ''' example, a,"x,y",b gives a | "x,y" | b, with the quotes kept.
    ''' </summary>
    Private Function GetRowArray(ByVal sLine As String, ByVal Seperator As String) As ArrayList
        Dim sTempString As String
        Dim RowArray As ArrayList = New ArrayList
        Dim SplitArray() As String = sLine.Split(New String() {Seperator}, StringSplitOptions.None)
        Try
            For b As Integer = 0 To SplitArray.Length - 1
                sTempString = SplitArray(b)
                If sTempString.StartsWith(Chr(34)) Then
                    ' Joining stops at the last piece, so an opening quote without a closing one
                    ' swallows the rest of the line. Example: a,"x,b gives a | "x,b.
                    While (Not sTempString.EndsWith(Chr(34))) And b < SplitArray.Length - 1
                        ' Raising the loop counter here makes the For skip the pieces just joined.
                        b += 1
                        sTempString = sTempString & Seperator & SplitArray(b)
                    End While
                End If
                RowArray.Add(sTempString)
            Next

            Return RowArray

        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
End Namespace
