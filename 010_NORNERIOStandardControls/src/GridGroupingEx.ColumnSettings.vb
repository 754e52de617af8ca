' Reads one column's values from the grid's selected or filtered records and joins them into
' delimited strings or lists, with GUID columns passed through clsFunctions.FormatGUID_Std. It
' also keeps dictionaries of caption overrides, cell styles and fixed or minimum widths keyed by
' column name or Type. Visible column choices are saved through Registry under a key built by
' KeyNameInt and then applied to the grid, visibility first and positions second. The row
' selection methods set _SelectionInProgress while they change SelectedRecords and raise
' SelectionChanged.
Imports System.Text
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.BaseClasses
Imports Syncfusion.Windows.Forms.Grid
Imports System.ComponentModel
Imports Syncfusion.Grouping

Partial Public Class GridGroupingEx

    Inherits GridGroupingControl

#Region "Declarations"

#Region "User Changeable Settings"

#End Region

#End Region

#Region "Properties"
    ''' <summary>
    ''' Joins the FieldName value of each selected record with Seperator. An unknown column gives
    ''' "", a null value counts as "" through NZ, and with AddSQLTextSigns each value is wrapped in
    ''' single quotes, so "A" and "B" give "A|B" or "'A'|'B'".
    ''' </summary>
    Public ReadOnly Property SelectedValues(ByVal FieldName As String, Optional ByVal Seperator As String = "|", Optional ByVal AddSQLTextSigns As Boolean = False) As String
        Get
            Dim TmpList As New Text.StringBuilder
            Dim TmpCellType As String = ""
            Dim TmpAddString As String = ""
            If Me.Column_Contains(FieldName) = False Then Return ""
            If AddSQLTextSigns = True Then TmpAddString = "'"
            ' When no descriptor is found, TmpCellType stays "" and every value goes through Case
            ' Else unformatted.
            If Me.Column_Descriptor(FieldName) IsNot Nothing Then
                TmpCellType = Me.Column_Descriptor(FieldName).FieldDescriptor.GetPropertyType.FullName.ToLower
                ' The lookup name is replaced by the descriptor's field name, so record access
                ' below uses the underlying field.
                FieldName = Me.Column_Descriptor(FieldName).FieldDescriptor.Name
            End If
            For Each TmpRecord As SelectedRecord In CType(Me.Table, Table).SelectedRecords
                ' A separator is added only once the builder already holds text, so no separator
                ' comes before the first entry.
                If TmpList.Length > 0 Then TmpList.Append(Seperator)
                Select Case TmpCellType
                    Case "system.guid"
                        TmpList.Append(TmpAddString & clsFunctions.FormatGUID_Std(clsFunctions.NZ(TmpRecord.Record(FieldName), "").ToString) & TmpAddString)
                    Case Else
                        TmpList.Append(TmpAddString & clsFunctions.NZ(TmpRecord.Record(FieldName), "").ToString & TmpAddString)
                End Select
            Next
            Return TmpList.ToString
        End Get
    End Property

    ''' <summary>
    ''' Gives one entry per filtered record, in record order, with null values as "". Unlike
    ''' FilteredValues, GUIDs are not reformatted and nothing is quoted.
    ''' </summary>
    Public ReadOnly Property FilteredValuesList(ByVal FieldName As String) As List(Of String)
        Get
            Dim TmpList As New List(Of String)
            If Me.Column_Contains(FieldName) = False Then Return TmpList
            FieldName = Me.Column_Descriptor(FieldName).FieldDescriptor.Name
            For Each TmpRecord As Record In CType(Me.Table, Table).FilteredRecords
                TmpList.Add(clsFunctions.NZ(TmpRecord(FieldName), "").ToString)
            Next
            Return TmpList
        End Get
    End Property

    ''' <summary>
    ''' Works like SelectedValues but walks FilteredRecords, so the result follows the grid's
    ''' current filter rather than its selection.
    ''' </summary>
    Public ReadOnly Property FilteredValues(ByVal FieldName As String, Optional ByVal Seperator As String = "|", Optional ByVal AddSQLTextSigns As Boolean = False) As String
        Get
            Dim TmpList As New Text.StringBuilder
            Dim TmpCellType As String = ""
            Dim TmpAddString As String = ""
            If Me.Column_Contains(FieldName) = False Then Return ""
            If AddSQLTextSigns = True Then TmpAddString = "'"
            TmpCellType = Me.Column_Descriptor(FieldName).FieldDescriptor.GetPropertyType.FullName.ToLower
            FieldName = Me.Column_Descriptor(FieldName).FieldDescriptor.Name
            For Each TmpRecord As Record In CType(Me.Table, Table).FilteredRecords
                If TmpList.Length > 0 Then TmpList.Append(Seperator)
                Select Case TmpCellType
                    Case "system.guid"
                        TmpList.Append(TmpAddString & clsFunctions.FormatGUID_Std(clsFunctions.NZ(TmpRecord(FieldName), "").ToString) & TmpAddString)
                    Case Else
                        TmpList.Append(TmpAddString & clsFunctions.NZ(TmpRecord(FieldName), "").ToString & TmpAddString)
                End Select

            Next
            Return TmpList.ToString
        End Get
    End Property

    ''' <summary>
    ''' Compares trimmed, upper-cased names, so " name " matches a visible column "Name". The result
    ''' is a position among visible columns only, and -1 means the column is not visible.
    ''' </summary>
    Public ReadOnly Property ColumnIndex(ByVal ColumnName As String) As Integer
        Get
            For TmpColCount As Integer = 0 To Me.TableDescriptor.VisibleColumns.Count - 1
                If Me.TableDescriptor.VisibleColumns(TmpColCount).Name.Trim.ToUpper = ColumnName.Trim.ToUpper Then Return TmpColCount
            Next
            Return -1
        End Get
    End Property
#End Region

#Region "Styles"

    Public Sub ClearStyles()
        _CellStyles.Clear()
    End Sub

    ''' <summary>
    ''' A FontColor left at Nothing gives an empty Color. Duplicate field and value pairs are stored
    ''' as separate entries.
    ''' </summary>
    Public Sub AddStyle(ByVal FieldName As String, ByVal FieldValue As String, Optional ByVal FontColor As Drawing.Color = Nothing, Optional ByVal FontStyle As Drawing.FontStyle = Drawing.FontStyle.Regular)
        Dim TmpCellStyle = New clsCellStyle With {
            .FieldName = FieldName,
            .FieldValue = FieldValue,
            .FontColor = FontColor,
            .FontStyle = FontStyle
        }
        ' The key is the current count, so entries are numbered 0, 1, 2 in insertion order.
        ' ClearStyles restarts that numbering at 0.
        _CellStyles.Add(_CellStyles.Count, TmpCellStyle)
    End Sub

#End Region

#Region "Procedures"

    ''' <summary>
    ''' The header row is -1, or -2 when the filter bar is shown, because the filter bar then takes
    ''' row -1 (see IsColumnFilterRow).
    ''' </summary>
    Public Function IsColumnHeaderRow(ByVal RowIndex As Integer) As Boolean
        Dim TmpIndex As Integer = -1
        If Me.TopLevelGroupOptions.ShowFilterBar = True Then TmpIndex -= 1
        If RowIndex = TmpIndex Then Return True
        Return False
    End Function

    Public Function IsColumnFilterRow(ByVal RowIndex As Integer) As Boolean
        If Me.TopLevelGroupOptions.ShowFilterBar = False Then Return False
        If RowIndex = -1 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Appends RegistryType as a suffix, so "Columns" with RegistryType "Main" becomes
    ''' "Columns_Main". A blank RegistryType leaves the name unchanged.
    ''' </summary>
    Private Function KeyNameInt(ByVal BasisName As String) As String
        If Me.RegistryType.Trim = "" Then Return BasisName
        Return BasisName & "_" & RegistryType
    End Function

    Public Sub ColumnCaptions_Clear()
        Me.ColumnCaptions.Clear()
    End Sub

    ''' <summary>
    ''' Any existing entry is removed first, so a blank caption deletes the override instead of
    ''' storing it. Stored captions are trimmed.
    ''' </summary>
    Public Sub ColumnCaptions_Set(ByVal ColumnName As String, ByVal ColumnCaption As String)
        If Me.ColumnCaptions.ContainsKey(ColumnName) = True Then Me.ColumnCaptions.Remove(ColumnName)
        If ColumnCaption.Trim = "" Then Exit Sub
        Me.ColumnCaptions.Add(ColumnName, ColumnCaption.Trim)
    End Sub

    Public Sub FixedColumnWidths_Clear()
        Me._FixedColumnWidths.Clear()
    End Sub

    Public Sub MinimumColumnWidths_Clear()
        Me._MinimumColumnWidths.Clear()
    End Sub

    ''' <summary>
    ''' Any existing entry is removed first, so a width of 0 or less deletes the setting.
    ''' GetFixedColumnWidth then returns 0, meaning no fixed width.
    ''' </summary>
    Public Sub FixedColumnWidths_Set(ByVal ColumnName As String, ByVal ColumnWidth As Integer)
        If Me._FixedColumnWidths.ContainsKey(ColumnName) = True Then Me._FixedColumnWidths.Remove(ColumnName)
        If ColumnWidth <= 0 Then Exit Sub
        Me._FixedColumnWidths.Add(ColumnName, ColumnWidth)
    End Sub

    Public Function GetFixedColumnWidth(ByVal ColumnName As String) As Integer
        If Me._FixedColumnWidths.ContainsKey(ColumnName) = False Then Return 0
        Return Me._FixedColumnWidths.Item(ColumnName)
    End Function

    ''' <summary>
    ''' Same remove-then-add rule as FixedColumnWidths_Set, and GetMinimumColumnWidths returns 0
    ''' when nothing is set.
    ''' </summary>
    Public Sub MinimumColumnWidths_Set(ByVal ColumnName As String, ByVal ColumnWidth As Integer)
        If Me._MinimumColumnWidths.ContainsKey(ColumnName) = True Then Me._MinimumColumnWidths.Remove(ColumnName)
        If ColumnWidth <= 0 Then Exit Sub
        Me._MinimumColumnWidths.Add(ColumnName, ColumnWidth)
    End Sub

    Public Function GetMinimumColumnWidths(ByVal ColumnName As String) As Integer
        If Me._MinimumColumnWidths.ContainsKey(ColumnName) = False Then Return 0
        Return Me._MinimumColumnWidths.Item(ColumnName)
    End Function

    Public Sub FixedColumnWidthsType_Clear()
        Me._FixedColumnWidthsType.Clear()
    End Sub

    ''' <summary>
    ''' A Nothing type is ignored. Otherwise the width is replaced or removed under the same rules
    ''' as the per-column setters.
    ''' </summary>
    Public Sub FixedColumnWidthsType_Set(ByVal Type As Type, ByVal ColumnWidth As Integer)
        If Type Is Nothing = True Then Exit Sub
        If Me._FixedColumnWidthsType.ContainsKey(Type) = True Then Me._FixedColumnWidthsType.Remove(Type)
        If ColumnWidth <= 0 Then Exit Sub
        Me._FixedColumnWidthsType.Add(Type, ColumnWidth)
    End Sub

    Public Function Get_FixedColumnWidthType(ByVal Type As Type) As Integer
        If Me._FixedColumnWidthsType.ContainsKey(Type) = False Then Return 0
        Return Me._FixedColumnWidthsType.Item(Type)
    End Function

    Public Sub MinimumColumnWidthsType_Clear()
        Me._MinimumColumnWidthsType.Clear()
    End Sub

    ''' <summary>
    ''' Per-type counterpart of MinimumColumnWidths_Set; a Nothing type is ignored.
    ''' </summary>
    Public Sub MinimumColumnWidthsType_Set(ByVal Type As Type, ByVal ColumnWidth As Integer)
        If Type Is Nothing = True Then Exit Sub
        If Me._MinimumColumnWidthsType.ContainsKey(Type) = True Then Me._MinimumColumnWidthsType.Remove(Type)
        If ColumnWidth <= 0 Then Exit Sub
        Me._MinimumColumnWidthsType.Add(Type, ColumnWidth)
    End Sub

    Public Function Get_MinimumColumnWidthsType(ByVal Type As Type) As Integer
        If Me._MinimumColumnWidthsType.ContainsKey(Type) = False Then Return 0
        Return Me._MinimumColumnWidthsType.Item(Type)
    End Function

    ''' <summary>
    ''' Replaces _AllColumns entirely with the given entries through AddItem and always returns
    ''' True.
    ''' </summary>
    Public Function SetAllColumns(ByVal AllColumns As Collection) As Boolean
        _AllColumns.Clear()
        For Each TmpString As String In AllColumns
            AddItem(_AllColumns, TmpString, True)
        Next
        Return True

    End Function

    Public Sub ResetLastErrorMessage()
        Me._LastErrorMessage = ""
    End Sub

    ''' <summary>
    ''' Returns False while loading only if the caller asked to cancel in that case. In every case
    ''' it also needs a non-blank AppTitle and RegistryName.
    ''' </summary>
    Private Function CanRestoreColumnProperties(ByVal CancelOnLoadingInProgress As Boolean) As Boolean
        If Me.LoadingInProgress = True And CancelOnLoadingInProgress = True Then Return False
        If Me.AppTitle.Trim = "" Then Return False
        If Me.RegistryName.Trim = "" Then Return False
        Return True
    End Function


    ''' <summary>
    ''' Replaces _StandardColumns entirely with the given entries through AddItem and always returns
    ''' True.
    ''' </summary>
    Public Function SetStdColumns(ByVal StdColumns As Collection) As Boolean
        _StandardColumns.Clear()

        For Each TmpString As String In StdColumns
            AddItem(_StandardColumns, TmpString, True)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns False without saving when AppTitle or RegistryName is empty. These checks are
    ''' untrimmed, unlike those in CanRestoreColumnProperties.
    ''' </summary>
    Public Function SetVisibleColumns(ByVal VisibleColumns As List(Of String)) As Boolean
        Dim TmpList As New Text.StringBuilder
        If Me.AppTitle = "" Then Return False
        If Me.RegistryName = "" Then Return False
        ' Always-visible columns are written first. The loop below skips them, so each appears
        ' once: with always-visible ["ID"] and input ["Name","ID"], the saved value is "ID|NAME".
        For Each TmpString As String In Me.AllwaysVisibleColumns
            If TmpList.Length > 0 Then TmpList.Append("|")
            TmpList.Append(TmpString.Trim.ToUpper)
        Next
        For Each TmpString As String In VisibleColumns
            If Me.IsAllwaysVisibleColumn(TmpString) = True Then Continue For
            If TmpList.Length > 0 Then TmpList.Append("|")
            TmpList.Append(TmpString.Trim.ToUpper)
        Next
        ' The pipe-joined list is saved before the apply calls, so they can read the new setting.
        ' Visibility is applied before positions.
        Me.Registry.Save34uFormSetting(Me.AppTitle, Me.RegistryName, KeyNameInt("Columns"), TmpList.ToString)
        Me.ApplyVisibleColumnsToGrid()
        Me.ApplyColumnsPositionToGrid()
        Return True
    End Function


    ''' <summary>
    ''' Moves the current cell to the given row at column 1 and scrolls it into view. Always returns
    ''' True.
    ''' </summary>
    Public Function ZoomToRow(ByVal RowIndex As Integer) As Boolean
        Dim TmpInt As Integer = 0
        Me.TableIndex2TableModelIndex(RowIndex, TmpInt)
        Me.TableControl.CurrentCell.MoveTo(RowIndex, 1)
        Me.TableControl.CurrentCell.ScrollInView()
        Return True
    End Function

    ''' <summary>
    ''' Clamps RowIndex to the filtered range: with 5 filtered records, 9 becomes 4 and -3 becomes
    ''' 0. With no filtered records the selection is just cleared.
    ''' </summary>
    Public Function SelectRow(ByVal RowIndex As Integer) As Boolean
        Try
            _SelectionInProgress = True
            ' This early exit returns the default False, but the Finally block still runs.
            If CType(Me.Table, Table).SelectedRecords Is Nothing = True Then Exit Function
            CType(Me.Table, Table).SelectedRecords.Clear()
            If RowIndex > CType(Me.Table, Table).FilteredRecords.Count - 1 Then RowIndex = CType(Me.Table, Table).FilteredRecords.Count - 1
            If RowIndex < 0 Then RowIndex = 0
            If CType(Me.Table, Table).FilteredRecords.Count > RowIndex Then CType(Me.Table, Table).SelectedRecords.Add(CType(Me.Table, Table).FilteredRecords.Item(RowIndex))
            Return True
        Catch ex As Exception
            ' The German message is wrapped around the original exception, which is kept as
            ' InnerException.
            Throw New Exception("Das Auswählen des Eintrags war nicht erfolgreich.", ex)
        Finally
            ' Runs on success, on early exit and on failure, so SelectionChanged is always raised
            ' and the flag is always reset.
            _SelectionInProgress = False
            RaiseEvent SelectionChanged()
        End Try
    End Function


    ''' <summary>
    ''' Searches all records, not only the filtered ones, and the first match wins. GUID columns
    ''' compare both sides after FormatGUID_Std; other columns compare trimmed and case-insensitive.
    ''' </summary>
    Public Function SelectRow(ByVal ColumnName As String, ByVal CellValue As String) As Boolean
        Dim TmpColIndex As Integer
        Dim TmpTypeIsGuid As Boolean = False
        Dim TmpRecord As Record = Nothing
        Try
            TmpColIndex = Me.ColumnIndex(ColumnName)
            If Me.Column_Descriptor(ColumnName).FieldDescriptor.FieldPropertyType.FullName.ToLower = "system.guid" Then TmpTypeIsGuid = True
            ColumnName = Me.Column_Descriptor(ColumnName).FieldDescriptor.Name
            For Each TmpCurrentRecord As Record In CType(Me.Table, Table).Records
                If TmpTypeIsGuid = True Then
                    If clsFunctions.FormatGUID_Std(clsFunctions.NZ(TmpCurrentRecord(ColumnName), "").ToString) = clsFunctions.FormatGUID_Std(CellValue) Then
                        TmpRecord = TmpCurrentRecord
                        Exit For
                    End If
                Else
                    If clsFunctions.NZ(TmpCurrentRecord(ColumnName), "").ToString.Trim.ToLower = CellValue.Trim.ToLower Then
                        TmpRecord = TmpCurrentRecord
                        Exit For
                    End If
                End If
            Next
            ' When no record matches, the method returns False and the selection and current cell
            ' are left as they were.
            If TmpRecord Is Nothing = False Then
                _SelectionInProgress = True
                CType(Me.Table, Table).SelectedRecords.Clear()
                CType(Me.Table, Table).SelectedRecords.Add(TmpRecord)
                ' The grid row comes from the record itself, because the record's position in
                ' Records need not equal its displayed row.
                Me.TableControl.CurrentCell.MoveTo(TmpRecord.GetRowIndex, 1)
                Me.TableControl.CurrentCell.ScrollInView()
                ' The event is raised only when a match was selected, unlike the index overload,
                ' which always raises it.
                RaiseEvent SelectionChanged()
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw New Exception("Das Auswählen des Eintrags war nicht erfolgreich.", ex)
        Finally
            ' Resets the flag even when the search or selection throws.
            _SelectionInProgress = False
        End Try
    End Function

#End Region

End Class
