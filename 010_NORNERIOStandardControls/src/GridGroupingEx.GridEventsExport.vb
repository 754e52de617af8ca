' Extends the grouping grid with user features: saving, loading and deleting named column
' configurations through a selection dialog, setting and clearing record filters, conditional cell
' styling, select-all, context-menu hit tracking with tooltips, column-resize limits, and export
' of the shown data to XML, XLSX or ODS. The column-configuration commands first raise an event
' whose Handled flag lets a subscriber replace the built-in dialog. The mouse-down and resize
' handlers use TableModelIndex2TableIndex to turn the grid's model indices into positions among
' visible columns and data rows. Mouse-down also keeps the last clicked position and value in
' fields for context-menu code. Both file exports build their rows through GetViewDataTable, which
' copies only filtered records and visible columns into a table the control owns.
Imports System.Drawing
Imports NORNERIO.Standard.BaseClasses


Partial Public Class GridGroupingEx
    Inherits Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl


    'Tolltips nur im GridControl

#Region "Spaltenkonfiguration"

    ''' <summary>
    ''' Spaltenkonfiguration löschen
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ColumnSchemaDelete()

        ' A subscriber that sets Handled to True takes over deletion entirely, and the built-in
        ' dialog is skipped.
        Dim Handled As Boolean = False
        RaiseEvent DeleteColumnSchema(Handled)
        If Handled Then Exit Sub

        ' This list only decides whether any configuration exists; the combo box below calls
        ' GetColumnSchemas again.
        Dim Items As List(Of String) = GetColumnSchemas()

        If Items.Count = 0 Then
            MessageBox.Show("Es wurden bisher keine Spaltenkonfigurationen gespeichert.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim Frm As New frmInputItem
        With Frm
            .Title = AppTitle
            .HeaderText = "Spaltenkonfigurationen löschen"
            .Caption = "Bitte wählen Sie eine Spaltenkonfigurationen aus."
        End With
        ' The drop-down list style limits the choice to stored names plus the placeholder entry,
        ' which is preselected so that nothing is chosen by default.
        With Frm.ComboBox
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.Clear()
            .Items.Add("- keine Auswahl -")
            For Each Item As String In GetColumnSchemas()
                .Items.Add(Item)
            Next
            .Text = "- keine Auswahl -"
        End With
        ' The combo box text is passed on as it stands, so confirming without a choice hands the
        ' placeholder text "- keine Auswahl -" to DeleteColumnSchemaIntern.
        If Frm.ShowDialog() = DialogResult.OK Then
            DeleteColumnSchemaIntern(Frm.ComboBox.Text)
        End If

    End Sub

    ''' <summary>
    ''' Spaltenkonfiguration laden
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ColumnSchemaLoad()

        ' This is the same hand-off as for deletion: a subscriber that sets Handled replaces the
        ' built-in load dialog.
        Dim Handled As Boolean = False
        RaiseEvent LoadColumnSchema(Handled)
        If Handled Then Exit Sub

        Dim Items As List(Of String) = GetColumnSchemas()
        If Items.Count = 0 Then
            MessageBox.Show("Es wurden bisher keine Spaltenkonfigurationen gespeichert.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim Frm As New frmInputItem
        With Frm
            .Title = AppTitle
            .HeaderText = "Spaltenkonfigurationen laden"
            .Caption = "Bitte wählen Sie eine Spaltenkonfigurationen aus."
        End With
        With Frm.ComboBox
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.Clear()
            .Items.Add("- keine Auswahl -")
            For Each Item As String In GetColumnSchemas()
                .Items.Add(Item)
            Next
            .Text = "- keine Auswahl -"
        End With
        ' As with deletion, the chosen text, or the placeholder, goes straight to
        ' LoadColumnSchemaIntern.
        If Frm.ShowDialog() = DialogResult.OK Then
            LoadColumnSchemaIntern(Frm.ComboBox.Text)
        End If

    End Sub

    ''' <summary>
    ''' Spaltenkonfiguration speichern
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ColumnSchemaSave()

        Dim Handled As Boolean = False
        ' A subscriber that sets Handled replaces the built-in save dialog. Unlike load and
        ' delete, no stored configuration is required here.
        RaiseEvent SaveColumnSchema(Handled)
        If Handled Then Exit Sub

        Dim Frm As New frmInputItem
        With Frm
            .Title = AppTitle
            .HeaderText = "Spaltenkonfigurationen speichern"
            .Caption = "Bitte geben Sie eine Bezeichnung für die Spaltenkonfiguration an."
        End With
        With Frm.ComboBox
            ' The editable drop-down style allows typing a new name while still offering the
            ' stored names, so picking an existing entry saves under that name again.
            .DropDownStyle = ComboBoxStyle.DropDown
            .Items.Clear()
            For Each Item As String In GetColumnSchemas()
                .Items.Add(Item)
            Next
            .Text = ""
        End With
        If Frm.ShowDialog() = DialogResult.OK Then
            Dim ItemString As String = Frm.ComboBox.Text
            ' A blank or whitespace-only name ends the save with no message.
            If ItemString.Trim = "" Then Exit Sub
            SaveColumnSchemaIntern(ItemString)
        End If

    End Sub

#End Region 'Spaltenkonfiguration

#Region "Filterbar"

    ''' <summary>
    ''' Setzt einen FilterBar-Eintrag unter Berücksichtigung FilterBarTypeInt
    ''' </summary>
    ''' <param name="ColumnName">Spalte</param>
    ''' <param name="Value">Wert</param>
    ''' <remarks></remarks>
    Public Overloads Sub SetFilterBarValue(ByVal ColumnName As String, ByVal Value As String)

        ' The caller's column name is replaced by the name of the column's field descriptor, so
        ' filters are keyed by the bound field rather than by the column name.
        ColumnName = Column_Descriptor(ColumnName).FieldDescriptor.Name

        ' Simple mode filters on exact equality and notifies listeners at once. Both grouping
        ' modes use a Like comparison and raise no FilterBarValuesChanged here. Any other mode
        ' adds no filter.
        Select Case FilterBarModus
            Case eFilterBarModus.Simple
                TableDescriptor.RecordFilters.Add(ColumnName, Syncfusion.Grouping.FilterCompareOperator.Equals, Value)
                RaiseEvent FilterBarValuesChanged()

            Case eFilterBarModus.Grouping, eFilterBarModus.GroupingWithDateFilter
                TableDescriptor.RecordFilters.Add(ColumnName, Syncfusion.Grouping.FilterCompareOperator.Like, Value)

        End Select

        ' The cursor is reset on every path, whether or not a filter was added.
        UseWaitCursor = False
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Löscht einen FilterBar-Eintrag unter Berücksichtigung FilterBarTypeInt
    ''' </summary>
    ''' <param name="ColumnName"></param>
    ''' <remarks></remarks>
    Public Overloads Sub RemoveFilterBarValue(ByVal ColumnName As String)

        ' The name is resolved the same way as in SetFilterBarValue, so the matching filter entry
        ' is the one removed.
        ColumnName = Column_Descriptor(ColumnName).FieldDescriptor.Name

        ' Both mode branches remove the filter the same way. Any other mode removes nothing, yet
        ' the event below is still raised.
        Select Case FilterBarModus
            Case eFilterBarModus.Simple
                TableDescriptor.RecordFilters.Remove(ColumnName)

            Case eFilterBarModus.Grouping, eFilterBarModus.GroupingWithDateFilter
                TableDescriptor.RecordFilters.Remove(ColumnName)
        End Select

        RaiseEvent FilterBarValuesChanged()

    End Sub

    ''' <summary>
    ''' Löscht alle FilterBar-Einträge unter Berücksichtigung FilterBarTypeInt
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub ClearFilterBarValues()

        ' Every listed mode clears all record filters, and the event below is raised whatever the
        ' mode.
        Select Case FilterBarModus
            Case eFilterBarModus.Simple
                TableDescriptor.RecordFilters.Clear()

            Case eFilterBarModus.Grouping, eFilterBarModus.GroupingWithDateFilter
                TableDescriptor.RecordFilters.Clear()
        End Select

        RaiseEvent FilterBarValuesChanged()

    End Sub


#End Region ' Filterbar

#Region "ContextMenu"

    Private Sub GridGroupingEx_ContextMenuStripChanged(sender As Object, e As EventArgs) Handles Me.ContextMenuStripChanged

        ' Only a menu assigned from outside is kept in _ContextMenu; assigning the internal
        ' _ContextMenuInt leaves the stored external menu untouched.
        If Not Me.ContextMenuStrip Is _ContextMenuInt Then
            _ContextMenu = Me.ContextMenuStrip
        End If

    End Sub

#End Region ' ContextMenu

#Region "TableStyles"

    ''' <summary>
    ''' Zeigt bakcground color in gruiped headers
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GridGroupingEx_QueryCellStyleInfo(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles Me.QueryCellStyleInfo

        ' Cells without a column get no styling from this handler.
        If e.TableCellIdentity.Column Is Nothing Then Exit Sub
        Dim Value As String = ""

        Select Case e.TableCellIdentity.TableCellType
            Case Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell, Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell
                Dim Record As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord = DirectCast(e.TableCellIdentity.DisplayElement.ParentRecord, Syncfusion.Windows.Forms.Grid.Grouping.GridRecord)
                If Not Record Is Nothing Then
                    ' Guid fields are shown upper case in format "B", the braced form with
                    ' hyphens, and Handled marks the style as set.
                    If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType Is Type.GetType("System.Guid") Then
                        e.Style.CharacterCasing = CharacterCasing.Upper
                        e.Style.Format = "B"
                        e.Handled = True
                    End If
                End If

                ' The rules in _CellStyles are tried in order, and Exit For below makes the first
                ' matching rule win; later matching rules are ignored.
                For I As Integer = 0 To _CellStyles.Count - 1
                    ' Rules without a field name, or with neither a font color nor a font style,
                    ' have nothing to apply and are skipped.
                    If _CellStyles(I).FieldName.Trim = "" Then Continue For
                    If _CellStyles(I).FontColor.HasValue = False And _CellStyles(I).FontStyle.HasValue = False Then Continue For
                    ' The rule's field name is mapped through Column_DataBaseFieldName, and a rule
                    ' whose mapped name is not a grid column is skipped.
                    Value = Column_DataBaseFieldName(_CellStyles(I).FieldName)
                    If Not Me.TableDescriptor.Columns.Contains(Value) Then Continue For
                    ' Both sides become strings with null taken as empty, then are trimmed and
                    ' lower-cased, so a rule value " ABC " matches a record value "abc".
                    If clsFunctions.NZ(DirectCast(Record, Syncfusion.Windows.Forms.Grid.Grouping.GridRecord)(Value), "").ToString.Trim.ToLower = clsFunctions.NZ(_CellStyles(I).FieldValue, "").ToString.Trim.ToLower Then
                        If _CellStyles(I).FontColor.HasValue Then
                            e.Style.TextColor = _CellStyles(I).FontColor.Value
                        End If
                        If _CellStyles(I).FontStyle.HasValue Then
                            ' The font style is a flag set, so Bold Or Italic turns on both; flags
                            ' are only switched on here, never off.
                            If (_CellStyles(I).FontStyle.Value And FontStyle.Bold) = FontStyle.Bold Then e.Style.Font.Bold = True
                            If (_CellStyles(I).FontStyle.Value And FontStyle.Italic) = FontStyle.Italic Then e.Style.Font.Italic = True
                            If (_CellStyles(I).FontStyle.Value And FontStyle.Strikeout) = FontStyle.Strikeout Then e.Style.Font.Strikeout = True
                            If (_CellStyles(I).FontStyle.Value And FontStyle.Underline) = FontStyle.Underline Then e.Style.Font.Underline = True
                        End If
                        Exit For
                    End If
                Next

            Case Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.GroupCaptionCell
                ' Group caption rows get a system gradient color as background.
                e.Style.BackColor = SystemColors.GradientInactiveCaption

        End Select

    End Sub

#End Region

#Region "Auswählen"

    Private Sub GridGroupingEx_TableControlKeyDown(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlKeyEventArgs) Handles Me.TableControlKeyDown

        ' Ctrl+A selects all records only when MultiSelect is on; otherwise nothing is done here.
        If e.Inner.KeyCode = Keys.A AndAlso e.Inner.Control Then
            If MultiSelect Then SelectAll()
        End If

    End Sub

    Public Sub SelectAll()

        ' Records are collected first so that the selection is filled by a single AddRange call.
        Dim Collection As List(Of Syncfusion.Grouping.Record) = New List(Of Syncfusion.Grouping.Record)

        Try
            Cursor = Cursors.WaitCursor
            UseWaitCursor = True
            ' DoEvents lets the wait cursor appear before the grid is locked for the update.
            Application.DoEvents()
            BeginUpdate()
            ' The flag stays set for the whole bulk change and is cleared in Finally before
            ' SelectionChanged is raised.
            _SelectionInProgress = True

            Table.SelectedRecords.Clear()

            ' Only records that pass the current filters are selected.
            For Each Record As Syncfusion.Grouping.Record In Table.FilteredRecords
                Collection.Add(Record)
            Next
            Table.SelectedRecords.AddRange(Collection.ToArray)

        Catch ex As Exception
            ' Any failure is rethrown wrapped in a German message, with the cause kept as the
            ' inner exception.
            Throw New Exception("Das Auswählen aller Einträge war nicht erfolgreich.", ex)

        Finally
            ' The Finally block always ends the update, restores the cursor and raises
            ' SelectionChanged once, also after a failure.
            EndUpdate(True)
            Cursor = Cursors.Default
            UseWaitCursor = False
            Application.DoEvents()
            _SelectionInProgress = False

            RaiseEvent SelectionChanged()

        End Try

    End Sub

#End Region

#Region "Tooltip und Kontextmenüs"

    Private Sub GridGroupingEx_TableControlMouseDown(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlMouseEventArgs) Handles Me.TableControlMouseDown

        ' off this we will find the record where the event is and set the selectedindex
        Dim RowIndex As Integer
        Dim ColIndex As Integer
        ' PointToRowCol turns the mouse location into model row and column indices, which still
        ' count header, filter-bar and indent rows and columns.
        Call DirectCast(TableControl, Syncfusion.Windows.Forms.Grid.GridControlBase).PointToRowCol(e.Inner.Location, RowIndex, ColIndex)
        ' DisplayElements is indexed with the model row before conversion. A point with no display
        ' element sets the sentinel indices -99 and -1.
        If e.TableControl.Table.DisplayElements(RowIndex) Is Nothing Then
            _LastContextMenuRowIndex = -99
            _LastContextMenuColIndex = -1
        Else
            Dim record As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord = DirectCast(e.TableControl.Table.DisplayElements(RowIndex).ParentRecord, Syncfusion.Windows.Forms.Grid.Grouping.GridRecord)

            ' The indices are converted in place to positions among visible columns and data rows.
            TableModelIndex2TableIndex(RowIndex, ColIndex)
            _LastContextMenuRowIndex = RowIndex
            _LastContextMenuColIndex = ColIndex

            ' Negative rows lie on header or filter cells, so the selection and the last context
            ' value stay unchanged. A negative column is a record's row header: a right click there
            ' selects the record as on its cells, but the row header holds no value.
            If RowIndex < 0 Then Exit Sub
            If ColIndex < 0 AndAlso record Is Nothing Then Exit Sub

            ' Only the right button changes the selection and the context value; other buttons
            ' just record the indices above.
            Select Case e.Inner.Button

                Case MouseButtons.Right

                    If Not record Is Nothing Then
                        ' A right click on an already selected record keeps a multi-selection
                        ' intact. Otherwise the clicked record becomes the only selection.
                        If Not record.IsSelected Then
                            Table.SelectedRecords.Clear()
                            Table.SelectedRecords.Add(record)
                        End If
                        If ColIndex < 0 Then Exit Sub
                        ' The converted column index picks the visible column. Guid values are
                        ' formatted by clsFunctions.FormatGUID_Std, and other values become text
                        ' with null as empty.
                        If TableDescriptor.Columns(TableDescriptor.VisibleColumns(ColIndex).Name).FieldDescriptor.FieldPropertyType Is Type.GetType("System.Guid") Then
                            _LastContextMenuValue = clsFunctions.FormatGUID_Std(record(TableDescriptor.VisibleColumns(ColIndex).Name).ToString)
                        Else
                            _LastContextMenuValue = clsFunctions.NZ(record(TableDescriptor.VisibleColumns(ColIndex).Name), "").ToString
                        End If
                    Else
                        ' A right click on a row whose display element has no record clears both
                        ' the selection and the stored value.
                        Table.SelectedRecords.Clear()
                        _LastContextMenuValue = Nothing
                    End If

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Converts model indices in place, so that 0 means the first data row and the first visible
    ''' column. Example: with grouping, filter bar and column headers all on, model row 5, column 3
    ''' becomes row 5-1-1-1 = 2 and column 3-1-1 = 1. Without grouping, column 3 becomes 2. Negative
    ''' results fall on header or indent areas.
    ''' </summary>
    Public Sub TableModelIndex2TableIndex(ByRef RowIndex As Integer, ByRef ColIndex As Integer)

        If TableDescriptor.GroupedColumns.Count > 0 Then ColIndex -= 1
        If TopLevelGroupOptions.ShowFilterBar Then RowIndex -= 1
        If ShowColumnHeaders = True Then RowIndex -= 1

        ' One row and one column are always removed for the stacked header, whatever the options.
        RowIndex -= 1 'StackedHeader
        ColIndex -= 1 'StackedHeader

    End Sub

    ''' <summary>
    ''' This is the exact inverse of TableModelIndex2TableIndex and adds back the same offsets.
    ''' Under the same options, row 2, column 1 returns to model row 5, column 3, so both methods
    ''' must change together.
    ''' </summary>
    Public Sub TableIndex2TableModelIndex(ByRef RowIndex As Integer, ByRef ColIndex As Integer)

        If TableDescriptor.GroupedColumns.Count > 0 Then ColIndex += 1
        If TopLevelGroupOptions.ShowFilterBar Then RowIndex += 1
        If ShowColumnHeaders = True Then RowIndex += 1

        RowIndex += 1 'StackedHeader
        ColIndex += 1 'StackedHeader

    End Sub

    Private Sub GridGroupingEx_TableControlResizingColumns(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlResizingColumnsEventArgs) Handles Me.TableControlResizingColumns

        Dim ColIndexStart As Integer = e.Inner.Columns.Left
        Dim ColIndexEnd As Integer = e.Inner.Columns.Right
        Dim ColName As String
        Dim ColWidth As Integer
        Dim NewWidth As Integer
        Dim MaxNewWidth As Integer
        Dim MinWidth As Integer = 0

        ' When resizing is not allowed, the drag is cancelled outright.
        If Not AllowUserResizeColumns Then
            e.Inner.Cancel = True
            Exit Sub
        End If
        ' If CanRestoreColumnProperties(True) returns False, the resize goes ahead unchanged.
        If Not CanRestoreColumnProperties(True) Then Exit Sub

        Select Case e.Inner.Reason

            ' For these numeric reason values the resize is left as the grid proposes. Every other
            ' reason is checked against the width limits below.
            Case CType(0, Syncfusion.Windows.Forms.Grid.GridResizeCellsReason), CType(1, Syncfusion.Windows.Forms.Grid.GridResizeCellsReason),
                CType(3, Syncfusion.Windows.Forms.Grid.GridResizeCellsReason), CType(4, Syncfusion.Windows.Forms.Grid.GridResizeCellsReason),
                CType(6, Syncfusion.Windows.Forms.Grid.GridResizeCellsReason), CType(7, Syncfusion.Windows.Forms.Grid.GridResizeCellsReason)

            Case Else

                ' The flag is set while adjusting, per the inline note, and is cleared again on
                ' both exits of this branch.
                _LoadingInProgress = True 'Sperrt ChangeEvent in ResizeColums

                ' RowIndex is only needed for the call. It is reset to 0 before the second
                ' conversion so that both start from the same value.
                Dim RowIndex As Integer = 0
                TableModelIndex2TableIndex(RowIndex, ColIndexStart)

                RowIndex = 0
                TableModelIndex2TableIndex(RowIndex, ColIndexEnd)

                ' Only a converted index of exactly -1 aborts, which is model column 0, or model
                ' column 1 when columns are grouped.
                If ColIndexStart = -1 Or ColIndexEnd = -1 Then
                    _LoadingInProgress = False
                    Exit Sub
                End If

                ColWidth = e.Inner.Width

                MaxNewWidth = 0
                ' Each column in the range is checked against the proposed width, and the largest
                ' width that CheckColumnWidth changes wins. Example: a proposed 80 with results
                ' 80, 120 and 100 gives 120. If every result equals 80, MaxNewWidth stays 0 and 80
                ' is kept.
                For I As Integer = ColIndexStart To ColIndexEnd
                    ColName = Me.TableDescriptor.VisibleColumns(I).Name
                    NewWidth = CheckColumnWidth(ColName, ColWidth)
                    ' MinWidth is overwritten on each pass, so the floor applied after the loop is
                    ' the last column's value.
                    MinWidth = CheckColumnMinWidth(ColName)
                    If NewWidth <> ColWidth And NewWidth > MaxNewWidth Then
                        MaxNewWidth = NewWidth
                    End If
                Next
                NewWidth = ColWidth
                If MaxNewWidth > 0 Then
                    NewWidth = MaxNewWidth
                End If

                ' The floor is applied after the maximum, so a chosen width of 80 with a
                ' last-column minimum of 90 ends at 90.
                If NewWidth < MinWidth Then
                    NewWidth = MinWidth
                End If

                e.Inner.Width = NewWidth

                _LoadingInProgress = False

        End Select

    End Sub

    ''' <summary>
    ''' Each entry becomes its key, "#", its value and "|", so keys A=1 and B=2 give "A#1|B#2|" in
    ''' the Hashtable's enumeration order, not insertion order. An empty table yields "".
    ''' </summary>
    Private Function HashtableToString(ByVal Table As Hashtable) As String

        Dim Builder As New System.Text.StringBuilder

        For Each I As String In Table.Keys
            Builder.Append(I)
            Builder.Append("#")
            Builder.Append(Table(I))
            Builder.Append("|")
        Next

        Return Builder.ToString

    End Function

    Private Sub GridGroupingControl_TableControlCellMouseHoverLeave(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellMouseEventArgs) Handles Me.TableControlCellMouseHoverLeave
        ' Leaving a cell only deactivates the tooltip; its text stays set until the next hover.
        _ToolTip.Active = False
    End Sub

    Private Sub GridGroupingControl_TableControlCellMouseHoverEnter(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellMouseEventArgs) Handles Me.TableControlCellMouseHoverEnter

        Dim Value As String

        Dim Record As Syncfusion.Grouping.Record
        Dim ColIndex As Integer
        Dim ColName As String
        Dim ColType As Type

        ' Any tooltip from the previous cell is hidden first, so an empty cell or a failed check
        ' leaves no tooltip showing.
        _ToolTip.Active = False
        If Not IsToolTipVisible Then Exit Sub

        ' The text comes from the model cell at the raw hover indices, before any conversion.
        Value = clsFunctions.NZ(TableModel(e.Inner.RowIndex, e.Inner.ColIndex).CellValue, "").ToString

        If Value.Trim = "" Then Exit Sub

        ' The tooltip subtracts one leading column, and one more when columns are grouped; it does
        ' not use TableModelIndex2TableIndex.
        ColIndex = e.Inner.ColIndex - 1
        If TableDescriptor.GroupedColumns.Count > 0 Then ColIndex -= 1
        If ColIndex < 0 Then Exit Sub

        ' The display element is looked up by model row, as in the mouse-down handler, and a row
        ' without a record shows no tooltip.
        Record = e.TableControl.Table.DisplayElements(e.Inner.RowIndex).ParentRecord

        If Record Is Nothing Then Exit Sub
        ' A column index beyond the visible columns ends without a tooltip.
        If Not ColIndex < Me.TableDescriptor.VisibleColumns.Count Then Exit Sub

        ColName = Me.TableDescriptor.VisibleColumns(ColIndex).Name
        If Me.TableDescriptor.Columns.Contains(ColName) Then

            ColType = Me.TableDescriptor.Columns(ColName).FieldDescriptor.FieldPropertyType

            If ColType Is Type.GetType("System.Boolean") Then

                ' Boolean text shows as "Nein" for "nein", "0" or "false" in any letter case.
                ' Anything else, such as "True" or "1", becomes "Ja".
                Select Case Value.Trim.ToLower
                    Case "nein", "0", "false"
                        Value = "Nein"
                    Case Else
                        Value = "Ja"
                End Select

            ElseIf (ColType Is Type.GetType("System.DateTime") OrElse ColType Is Type.GetType("System.Date")) Then
                'Die Uhrzeit bei reinen Datumsfeldern unterdrücken
                Value = Value.Replace("00:00:00", "").Trim

            ElseIf ColType Is Type.GetType("System.Guid") Then
                ' Guid text goes through FormatGUID_Std, the same as the context-menu value.
                Value = clsFunctions.FormatGUID_Std(Value)

            End If

        End If

        If Not _ToolTip Is Nothing Then
            If _ToolTip.Active Then _ToolTip.Active = False
        End If
        If Value.Trim <> "" Then
            ' Texts longer than 255 characters are cut to their first 255.
            If Value.Length > 255 Then Value = Value.Substring(0, 255)
            ' The tooltip is attached to the inner TableControl, not to the grouping control
            ' itself.
            _ToolTip.SetToolTip(TableControl, Value)
            _ToolTip.Active = True
        End If

    End Sub

#End Region 'Tooltip/Kontextmenü

#Region "Export"

    ''' <summary>
    ''' Exportiert die Daten in eine XML-Datei
    ''' </summary>
    ''' <param name="FileName">Dateiname</param>
    ''' <param name="TableName">Name des Datensets, wird auch als Tabellenname benötigt, muss also Eindeutig sein!</param>
    ''' <param name="DefaultFileName">Standard Dateiname</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Es wird die interne Datenstruktur exportiert, also die Daten "wie im Grid eingetragen".
    ''' Intern wird die "clsXMLDataset".benötigt
    ''' </remarks>
    Public Function ExportToXML(ByVal FileName As String, ByVal TableName As String, Optional ByVal DefaultFileName As String = "") As Boolean

        Dim Frm As SaveFileDialog
        Dim XMLDataset As clsXMLDataset
        Dim DT As DataTable

        ' Without a data source nothing is written. As on every failure path here, the reason is
        ' left in _LastErrorMessage.
        If DataSource Is Nothing Then
            _LastErrorMessage = "Die Datenquelle konnte nicht gesetzt werden."
            Return False
        End If

        ' An empty file name opens a save dialog. A given name is used as it stands, and the
        ' stored path is neither read nor updated.
        If FileName.Trim = "" Then
            'Speicherort festlegen
            Frm = New SaveFileDialog
            With Frm
                .Filter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                .FilterIndex = 1
                ' The last export path stored for this grid preselects the folder and file name. A
                ' non-empty DefaultFileName then replaces only the file name.
                FileName = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("LastExportXMLFile"), "")
                If FileName.Trim <> "" Then
                    .InitialDirectory = IO.Path.GetDirectoryName(FileName)
                    .FileName = IO.Path.GetFileName(FileName)
                End If
                If DefaultFileName.Trim <> "" Then
                    .FileName = DefaultFileName
                End If
                .Title = "Daten exportieren"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.xml"
                ' Cancelling the dialog returns False without setting an error message.
                If Not .ShowDialog(Me) = DialogResult.OK Then Return False
                FileName = .FileName
                If FileName = "" Then
                    _LastErrorMessage = "Es wurde kein Dateiname angegeben."
                    Return False
                End If
            End With
            ' The chosen path is stored only after a confirmed dialog, so the next export starts
            ' from it.
            Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("LastExportXMLFile"), FileName)
        End If

        Try
            ' An existing file is deleted first. An IOException is swallowed, while other
            ' exceptions reach the caller.
            If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
        Catch oEx As IO.IOException
            ' The file is still in use; the check below reports it.
        End Try
        If IO.File.Exists(FileName) Then
            _LastErrorMessage = "Die bereits vorhandene Datei konnte nicht gelöscht werden."
            Return False
        End If

        ' From here on, each failure path restores the cursor before returning.
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        XMLDataset = New clsXMLDataset

        'Daten an XMLFile übergeben
        DT = GetViewDataTable()
        ' Nothing here means the data source is none of the types GetViewDataTable recognizes.
        If DT Is Nothing Then
            _LastErrorMessage = "Die Datenquelle besitzt kein gültiges Format."
            UseWaitCursor = False
            Cursor = Cursors.Default
            Return False
        End If

        ' TableName names the table inside the dataset and, a few lines below, the dataset itself.
        If Not XMLDataset.AddDataTable(TableName, DT) Then
            _LastErrorMessage = "Die Datenquelle konnte nicht an das XML-Objekt übergeben werden."
            UseWaitCursor = False
            Cursor = Cursors.Default
            Return False
        End If

        'Daten schreiben
        XMLDataset.DatasetName = TableName
        If Not XMLDataset.WriteXML(FileName, True) Then
            UseWaitCursor = False
            Cursor = Cursors.Default
            _LastErrorMessage = "Die XML-Datei konnte nicht erstellt werden."
            Return False
        End If

        UseWaitCursor = False
        Cursor = Cursors.Default

        Return True

    End Function

    ''' <summary>
    ''' Exportiert die Daten in eine Excel oder ODS Datei
    ''' </summary>
    ''' <remarks>
    ''' Es wird exportiert was im Grid angezeigt wird.
    ''' Anzahl der Zeilen entspricht Gruppierungen und Filter.
    ''' Spaltenauswahl und Spaltenreihenfolge berücksichtigt.
    ''' Intern wird die "clsXLSX" bzw. "clsODS" benötigt.
    ''' </remarks>
    Public Function ExportToXLSX(FileName As String, TableName As String) As Boolean

        Dim DT As DataTable = Nothing

        ' The previous error message is reset first, so after a False return _LastErrorMessage
        ' holds only this call's reason.
        ResetLastErrorMessage()
        If DataSource Is Nothing Then
            _LastErrorMessage = "Die Datenquelle konnte nicht gesetzt werden."
            Return False
        End If

        ' An empty file name returns False with no dialog and no message.
        If FileName.Trim = "" Then Return False
        Try
            If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
        Catch oEx As IO.IOException
            ' The file is still in use; the check below reports it.
        End Try
        If IO.File.Exists(FileName) Then
            _LastErrorMessage = "Die bereits vorhandene Datei konnte nicht gelöscht werden."
            Return False
        End If

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        DT = GetViewDataTable()
        If DT Is Nothing Then
            _LastErrorMessage = "Die Datenquelle besitzt kein gültiges Format."
            UseWaitCursor = False
            Cursor = Cursors.Default
            Return False
        End If

        ' The extension picks the format, regardless of letter case: ".ods" writes an ODS file,
        ' and every other extension goes to the XLSX writer.
        Select Case IO.Path.GetExtension(FileName).Trim.ToLower
            Case ".ods"
                Dim ODS As New clsODS
                ODS.ColumnCaptions_Clear()
                ' Captions are registered per visible column, keyed by column name with the header
                ' text as caption, matching the column names of the view table.
                For Each CD As Syncfusion.Windows.Forms.Grid.Grouping.GridVisibleColumnDescriptor In TableDescriptor.VisibleColumns
                    ODS.ColumnCaptions_Add(CD.Name, CD.TableDescriptor.Columns(CD.Name).HeaderText)
                Next
                ODS.DataTableToODS(DT, FileName, TableName, Nothing)

            Case Else
                Dim XLSX As New clsXLSX
                XLSX.ColumnCaptions_Clear()
                For Each CD As Syncfusion.Windows.Forms.Grid.Grouping.GridVisibleColumnDescriptor In TableDescriptor.VisibleColumns
                    XLSX.ColumnCaptions_Add(CD.Name, CD.TableDescriptor.Columns(CD.Name).HeaderText)
                Next
                XLSX.DataTableToExcel(DT, FileName, TableName, Nothing)

        End Select

        UseWaitCursor = False
        Cursor = Cursors.Default

        ' Success is judged only by whether the file exists afterwards; the writers' own results
        ' are not checked.
        Return IO.File.Exists(FileName)

    End Function

    ''' <summary>
    ''' Gibt ein gültiges DataTable-Object für den Export zurück
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetViewDataTable() As DataTable

        Dim DT As DataTable = Nothing
        Dim Row As DataRow

        ' The previous view table is disposed on each call, so a table returned earlier must not
        ' be used after the next call.
        If Not _ViewDataTable Is Nothing Then _ViewDataTable.Dispose()
        _ViewDataTable = Nothing
        _ViewDataTable = New DataTable

        ' The source table is taken from a DataTable, from the DataSource of a BindingSource, or
        ' from the first table of a DataSet. Any other source yields Nothing.
        If TypeOf (DataSource) Is DataTable Then
            DT = DataSource
        ElseIf TypeOf (DataSource) Is BindingSource Then
            DT = DirectCast(DataSource, BindingSource).DataSource
        ElseIf TypeOf (DataSource) Is DataSet Then
            DT = DirectCast(DataSource, DataSet).Tables(0)
        End If
        If DT Is Nothing Then Return Nothing

        'Kopiestruktur anlegen
        ' Besser eine neue DataTable anlegen, denn irgendwelche Ereignisse (DataColumnChanging) könnten zu Problemen führen.
        For Each CD As Syncfusion.Windows.Forms.Grid.Grouping.GridVisibleColumnDescriptor In TableDescriptor.VisibleColumns
            ' Columns follow the visible columns in display order and take their type from the
            ' same-named source column, so every visible column name must exist in the source
            ' table.
            _ViewDataTable.Columns.Add(CD.Name, DT.Columns(CD.Name).DataType)
        Next

        ' Only records that pass the current filters are copied, and grouping does not change the
        ' row set. Values are read from the grid records, not from the source rows.
        For Each Record As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord In Table.FilteredRecords
            'Daten anfügen
            Row = _ViewDataTable.NewRow
            For Each CD As Syncfusion.Windows.Forms.Grid.Grouping.GridVisibleColumnDescriptor In TableDescriptor.VisibleColumns
                Row(CD.Name) = Record(CD.Name)
            Next
            _ViewDataTable.Rows.Add(Row)
        Next
        Return _ViewDataTable

    End Function

#End Region

End Class
