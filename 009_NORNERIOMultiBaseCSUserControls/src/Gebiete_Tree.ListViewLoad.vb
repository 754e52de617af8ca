' Loads the child places of one place into the read-only list grid and runs batch edits on
' selected places. ListView_Load is the main path. It rebuilds the breadcrumb bar with
' Pfadleiste_Load and skips the reload when the same place is already shown. Otherwise it
' refreshes the shared ComboBoxDatasets, passes the table through SimpleFilterBar's BindingSource
' into the grid, then restores sorting, scroll position and selection. _EscapeEvents and
' _BarSelectionInProgress are held True while the control changes its own views. AddOrtstypen,
' SetVerwendung and DeleteOrte each open a clsOrt per GUID after a CanEdit or CanDelete check,
' then store or delete it.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms.Tools.Navigation

Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl

    'WICHTIG: Alle EventRoutinen die während dem Scrollen über CursorChanged aufgeurufen werden müssen, werden hier abgewürgt

    Private Sub SetGridOptions()
        ' Turns the grid into a read-only list. Cells can't be activated or mouse-selected and no
        ' current-cell border is drawn. AllowSelection None disables cell-range selection, so rows
        ' are chosen only through the MultiExtended list-box selection mode.
        With GridGroupingControl
            .TableModel.TableStyle.TextColor = Color.Black
            .TableModel.Options.ShowCurrentCellBorderBehavior = GridShowCurrentCellBorder.HideAlways
            .TableModel.ReadOnly = True
            .TableModel.Options.SelectCellsMouseButtonsMask = Windows.Forms.MouseButtons.None
            .TableModel.Options.ActivateCurrentCellBehavior = GridCellActivateAction.None
            .TableControl.CellToolTip.UseAnimation = True
            .TableControl.EnableIntelliMouse = True
            ' Horizontal scrolling is off, so the columns must fit the width that
            ' SetGridGroupingControlColumnWidth sets after each load.
            .TableControl.HScrollBehavior = GridScrollbarMode.Disabled
            .TableControl.VScrollBehavior = GridScrollbarMode.Enabled

            .TableControl.EnableForwardCurrentCellControlKeyMessages(True)

            .TableOptions.GridLineBorder = New GridBorder(GridBorderStyle.Solid, Color.FromArgb(208, 215, 229), GridBorderWeight.Thin)
            .TableOptions.AllowMultiColumnSort = False
            .TableOptions.ShowRowHeader = True
            .TableOptions.ShowRecordPlusMinus = False
            .TableOptions.ShowRecordPreviewRow = False
            .TableOptions.ListBoxSelectionMode = SelectionMode.MultiExtended
            .TableOptions.AllowSelection = GridSelectionFlags.None
            .TableOptions.ListBoxSelectionCurrentCellOptions = GridListBoxSelectionCurrentCellOptions.None
            .TableOptions.SelectionBackColor = Color.FromArgb(192, 221, 252)
            .TableOptions.SelectionTextColor = Color.Black
            .TableOptions.ColumnHeaderRowHeight = 22
            .Appearance.ColumnHeaderCell.Interior = New Syncfusion.Drawing.BrushInfo(Color.FromArgb(240, 240, 240))
            .Appearance.ColumnHeaderCell.WrapText = False
            .Appearance.ColumnHeaderCell.Trimming = StringTrimming.EllipsisCharacter
            .Appearance.ColumnHeaderCell.HorizontalAlignment = GridHorizontalAlignment.Left

            .Appearance.AnyCell.WrapText = False
            .Appearance.AnyCell.Trimming = StringTrimming.EllipsisCharacter
            .Appearance.AnyCell.ReadOnly = True

            .ShowNavigationBar = False
            .ShowNestedPropertiesFields = False
            .ShowRelationFields = ShowRelationFields.Hide

            .ForceDisposeOnResetDataSource = True
            .AllowUserResizeColumns = True
            .AllowUserResizeRows = False
            .AllowUserEditColumnPositions = False

            ' Row size and font come from the application view settings; the same ListItemSize
            ' also decides the breadcrumb bar height below.
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .IsUseAlternatingRowColor = False
            .IsUseGridLines = False
            .BorderStyle = BorderStyle.None
            .AlternatingRowColor = Color.White

            .Office2007ScrollBars = False
            .Office2010ScrollBarsColorScheme = Office2010ColorScheme.Default

            .TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
            .TopLevelGroupOptions.ShowCaption = False

            .IsReadOnly = True
        End With

        With NavigationView
            .Font = _App.Optionen.ViewSettings.ListFont
            ' Small gives a 23-pixel bar, and Medium and Large both give 30. Any other value
            ' leaves the height as it was.
            Select Case _App.Optionen.ViewSettings.ListItemSize
                Case GridGroupingEx.eListItemSize.Small
                    .Height = 23
                Case GridGroupingEx.eListItemSize.Medium
                    .Height = 30
                Case GridGroupingEx.eListItemSize.Large
                    .Height = 30
            End Select
        End With
    End Sub

    Private Sub Pfadleiste_Load(sGUID_Ort As String)
        ' The list is read from its last entry to its first, so the entry at index Count-1 becomes
        ' the top-level bar and index 0 becomes the deepest bar. For [A, B, C] the result is C > B
        ' > A, with A selected.
        Dim All As List(Of BaseClasses.clsFunctions.udtOrtsdatenSimple) = _App.NetObjects.Functions.GetAllParentsOrteListData(sGUID_Ort, _App, True, True)
        Dim LastBar As Bar = Nothing
        Dim ParentBar As Bar = Nothing

        NavigationView.Bars.Clear()

        For i As Integer = All.Count - 1 To 0 Step -1
            Dim Bar2 As New Bar(All.Item(i).Ortsbezeichnung)
            ' Tag holds the GUID in FormatGUID_Std form, the same form stored in
            ' _ListView_LoadedGUID.
            Bar2.Tag = BaseClasses.clsGlobalFunctions.FormatGUID_Std(All.Item(i).GUID_Ort)
            LastBar = Bar2

            ' Only the first bar goes into NavigationView directly. Each later bar is nested under
            ' the bar added just before it, which builds one chain rather than siblings.
            If NavigationView.Bars.Count = 0 Then
                NavigationView.Bars.Add(LastBar)
                ParentBar = LastBar
            Else
                ParentBar.Bars.Add(LastBar)
                ParentBar = LastBar
            End If
        Next i

        ' The flag brackets only the programmatic selection of the deepest bar. If the list was
        ' empty, LastBar is Nothing and no bar ends up selected.
        _BarSelectionInProgress = True
        NavigationView.SelectedBar = LastBar
        _BarSelectionInProgress = False
    End Sub

    ''' <summary>
    ''' Shows the children of sGUID_Ort in the grid. ForceReload rebuilds the list even when that
    ''' place is already loaded, and keeps the filter, scroll position and selection.
    ''' </summary>
    Private Sub ListView_Load(sGUID_Ort As String, Optional ByVal ForceReload As Boolean = False)
        Dim CurrentRowIndex As Integer = 0
        Dim FilterText As String = ""
        Dim SelectedGUIDs As New List(Of String)
        Dim r As Record

        ' Without an application object or an open connection, nothing changes: no flags, no
        ' cursor, no breadcrumb.
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        ' Stays True until ExitSub on both the skip path and the full load. The breadcrumb is
        ' rebuilt even when the data reload is skipped.
        _EscapeEvents = True
        Pfadleiste_Load(sGUID_Ort)

        '---Data already loaded ?
        If BaseClasses.clsGlobalFunctions.GUID_Equal(_ListView_LoadedGUID, sGUID_Ort) And (ForceReload = False) Then GoTo ExitSub
        ' Reached only for a different place or a forced reload; the wait cursor is cleared at
        ' ExitSub in both cases.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        '---------------------------------------
        GridGroupingControl.BeginUpdate()
        ' An equal GUID here can only mean ForceReload. The top row, filter text and selected
        ' GUIDs are saved so they can be restored after rebinding. Switching to another place
        ' starts at row 0 with an empty filter and no selection.
        If BaseClasses.clsGlobalFunctions.GUID_Equal(sGUID_Ort, _ListView_LoadedGUID) Then
            CurrentRowIndex = GridGroupingControl.TableControl.TopRowIndex
            FilterText = SimpleFilterBar.FilterText
            SelectedGUIDs = ListView_SelectedGUID_Ort(True)
        End If
        ' The database is marked in use only while the datasets are refreshed and the table is
        ' fetched.
        _App.Database.InUse = True

        ' On the very first load, the grid is bound once to the table built with an empty-GUID
        ' parent and then unbound, before the real data is fetched.
        If GridGroupingControl.DataSource Is Nothing Then
            _App.NetObjects.ComboBoxDatasets.GUID_Parent = System.Guid.Empty.ToString
            GridGroupingControl.DataSource = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_ListView, True, 0, clsEnums.eAddInType.Unbekannt, "", "")
            GridGroupingControl.DataSource = Nothing
        End If

        '---ComboDataset
        _App.NetObjects.ComboBoxDatasets.GUID_Parent = sGUID_Ort
        ' GUID_Parent and IncludeDisabled are set on the shared ComboBoxDatasets before Refresh is
        ' called for Gebiete_ListView and before StdDataTable reads that dataset.
        _App.NetObjects.ComboBoxDatasets.IncludeDisabled = _App.Optionen.ViewSettings.IsDisplayDisabledOrte_TreeList
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_ListView)

        '---DataSource Filter
        If _DataTable_List IsNot Nothing Then
            ' The previous table is disposed before it is replaced, because the grid was bound to
            ' it through the filter bar.
            _DataTable_List.Dispose()
            _DataTable_List = Nothing
        End If

        _DataTable_List = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_ListView, True, 0, clsEnums.eAddInType.Unbekannt, "", "")

        _App.Database.InUse = False

        '---SimpleFilterBar
        With SimpleFilterBar
            ' The saved filter text (empty on a place change) is set before the new table is
            ' attached.
            .FilterText = FilterText
            .SetDataTable(_DataTable_List, True)
            ' These columns are left out of the filter bar's text matching; the header shows the
            ' row count of the binding source, formatted with thousands separators.
            .ExcludeColumns = New List(Of String)(New String() {"SynonymeNummer", "LockedItems", "Flag_Group", "Flag_Group_Sort", "Geometrietyp", "GUID_Ort", "ID_Owner", "ID_Verwendung"})
            .HeaderDescription = BaseClasses.clsGlobalFunctions.FormatTausendertrennzeichen(SimpleFilterBar.BindingSource.Count) & " Treffer"
        End With


        '---DataBind GridGroupingControl
        With GridGroupingControl
            ' Grid options are applied again on every load, just before SetDataSource binds the
            ' filter bar's BindingSource.
            SetGridOptions()
            .SetDataSource(SimpleFilterBar.BindingSource, False, True)

            ' Hidden columns stay in the data. Nummer and Synonyme are hidden, while the combined
            ' SynonymeNummer stays visible under the caption "Synonyme / Nummer".
            .TableDescriptor.VisibleColumns.Remove("GUID_Ort")
            .TableDescriptor.VisibleColumns.Remove("Flag_Group")
            .TableDescriptor.VisibleColumns.Remove("Flag_Group_Sort")
            .TableDescriptor.VisibleColumns.Remove("Geometrietyp")
            .TableDescriptor.VisibleColumns.Remove("ID_Verwendung")
            .TableDescriptor.VisibleColumns.Remove("Nummer")
            .TableDescriptor.VisibleColumns.Remove("Synonyme")
            .TableDescriptor.VisibleColumns.Remove("LockedItems")
            .TableDescriptor.VisibleColumns.Remove("ID_Owner")
            .TableDescriptor.VisibleColumns.Remove("ID_Ort_FFH_BfN")

            ' Header-click sorting is off for these two columns; their order comes only from the
            ' stored sort settings below.
            .TableDescriptor.Columns("Ortsbezeichnung").AllowSort = False
            .TableDescriptor.Columns("SynonymeNummer").AllowSort = False

            .ColumnCaptions_Set("SynonymeNummer", "Synonyme / Nummer")
        End With

        '---Setup ImageList
        If GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung") IsNot Nothing Then
            ' The image list is attached only when the name column exists and has none yet, so
            ' repeated loads keep the first assignment.
            If GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Appearance.AnyRecordFieldCell.ImageList Is Nothing Then
                GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Appearance.AnyRecordFieldCell.ImageList = _ImageListOrte
            End If
        End If

        '---SortColumns
        Dim SortOrtsbezeichnung As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Sort_Ortsbezeichnung", "")
        ' Both settings are trimmed and upper-cased before matching. For example, "desc " for
        ' Sort_Nummer sorts descending. Any value other than ASC or DESC adds no sort key for that
        ' column.
        Dim SortNummer As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Sort_Nummer", "")
        ' If both stored settings are blank, the list sorts by name ascending by default.
        If (SortOrtsbezeichnung.Trim = "") And (SortNummer.Trim = "") Then SortOrtsbezeichnung = "ASC"
        GridGroupingControl.TableDescriptor.SortedColumns.Clear()
        ' With folders on top, Flag_Group_Sort descending is added first, so it outranks the name
        ' and number keys added after it.
        If IsListShowFoldersTop = True Then
            GridGroupingControl.TableDescriptor.SortedColumns.Add("Flag_Group_Sort", System.ComponentModel.ListSortDirection.Descending)
        End If
        Select Case SortOrtsbezeichnung.Trim.ToUpper
            Case "DESC"
                GridGroupingControl.TableDescriptor.SortedColumns.Add("Ortsbezeichnung", System.ComponentModel.ListSortDirection.Descending)
            Case "ASC"
                GridGroupingControl.TableDescriptor.SortedColumns.Add("Ortsbezeichnung", System.ComponentModel.ListSortDirection.Ascending)
        End Select
        Select Case SortNummer.Trim.ToUpper
            Case "DESC"
                GridGroupingControl.TableDescriptor.SortedColumns.Add("SynonymeNummer", System.ComponentModel.ListSortDirection.Descending)
            Case "ASC"
                GridGroupingControl.TableDescriptor.SortedColumns.Add("SynonymeNummer", System.ComponentModel.ListSortDirection.Ascending)
        End Select

        ' Widths are set after binding and sorting, since horizontal scrolling is disabled.
        Call SetGridGroupingControlColumnWidth()


        ' Stored only after a full load, in standard format; the next call compares against it to
        ' decide whether to skip.
        _ListView_LoadedGUID = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort)

        '---Select?
        GridGroupingControl.Table.SelectedRecords.Clear()
        ' The parameter sGUID_Ort is reused as the loop variable here, so below this point it
        ' holds a selected GUID and no longer the requested place. GUIDs whose records are gone
        ' from the new list are skipped.
        If SelectedGUIDs.Count > 0 Then
            For Each sGUID_Ort In SelectedGUIDs
                r = GetRecordByGUID(sGUID_Ort)
                If r IsNot Nothing Then
                    GridGroupingControl.Table.SelectedRecords.Add(r)
                End If
            Next
        End If

        ' The scroll position is restored before EndUpdate(True) ends the batched update; a place
        ' change scrolls to row 0.
        GridGroupingControl.TableControl.TopRowIndex = CurrentRowIndex
        GridGroupingControl.EndUpdate(True)
' Both the skip path and the full load reach this point, so the event flag and cursors are always
' reset after the connection checks.
ExitSub:

        _EscapeEvents = False

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Adds one or more chosen place types to each editable place in GUIDs. The type list offered
    ''' excludes types the user may not edit.
    ''' </summary>
    Private Sub AddOrtstypen(ByVal GUIDs As List(Of String))
        Dim n As String
        Dim ds As DataSet
        Dim frm As New frmListSearch("", "")
        Dim Ort As clsOrt
        Dim ProgressBar As New NORNERIO.Standard.Components.Forms.frmProgress(False)
        Dim iCount As Integer
        Dim ProhibitedTypes As String

        Try
            For Each sGUID_Ort As String In GUIDs
                ' Counts the editable places first; if there are none, it exits before any dialog
                ' opens, and Finally still disposes the form.
                If CanEdit(sGUID_Ort, False) Then iCount += 1
            Next
            If iCount = 0 Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            '---Prohibited Ortstypen ausschliessen
            ProhibitedTypes = "14"                                                                                     '---Fundorte
            ' Each missing edit right appends more type IDs to the exclusion list.
            If Me._App.UserRights.AllowEditBatBaseOrte = False Then ProhibitedTypes &= ",22"                           '---BatBase-Fundorte
            If Me._App.UserRights.AllowEditFFHOrte = False Then ProhibitedTypes &= ",12"                               '---FFH-Fundort
            If Me._App.UserRights.AllowEditBirdBaseOrte = False Then ProhibitedTypes &= ",28,29"                       '---BirdBase-Fundorte

            If ProhibitedTypes.Trim <> "" Then
                ' The IDs are joined into a NOT IN list. A user with none of the three rights gets
                ' "14,22,12,28,29".
                n = "SELECT ID_Ortstyp,Ortstyp FROM tblOrtstyp WHERE Flag_Visible=1 AND NOT ID_Ortstyp IN (" & ProhibitedTypes & ") ORDER BY Ortstyp"
            Else
                n = "SELECT ID_Ortstyp,Ortstyp FROM tblOrtstyp WHERE Flag_Visible=1 ORDER BY Ortstyp"
            End If

            Me.Application.NetObjects.Functions.SetStyle_ListSearch(frm, Me.Application)

            With frm
                ' The query runs on the current connection and transaction.
                ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, n, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                .Datatable = ds.Tables(0)
                .IndexColumn = "ID_Ortstyp"
                .HeaderTitle = "Ortstypen hinzufügen"
                .Text = "MultiBaseCS"
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Ortstyp")
                .MultiSelect = True
            End With

            If frm.ShowDialog = DialogResult.OK Then
                ' Confirming with nothing selected jumps to Exitfunc, and Finally still closes the
                ' progress form and disposes the dialog.
                If frm.SelectedValues.Count = 0 Then GoTo Exitfunc
                Me.Cursor = Cursors.WaitCursor

                ' The progress window is shown only for more than 10 places.
                If GUIDs.Count > 10 Then
                    With ProgressBar
                        .Title = _App.Version.AppTitle
                        .InfoText = "Ortstypen hinzufügen... Bitte warten..."
                        .AllowCancel = False
                        .MinValue = 0
                        .MaxValue = GUIDs.Count
                        .Value = 0
                        .Show(_App.System.MainWindow)
                        .Refresh()
                    End With
                End If

                For Each sGUID_Ort As String In GUIDs
                    ' Editability is checked again per place; places that fail are skipped
                    ' silently but still advance the progress.
                    If CanEdit(BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort), False) Then
                        Ort = New clsOrt(_App, BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort), False)
                        ' SelectedValues is zero-based, so index i - 1 is read. Non-numeric values
                        ' are ignored. Each place is stored once, after all the types are added.
                        For i = 1 To frm.SelectedValues.Count
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(frm.SelectedValues.Item(i - 1)) Then Ort.Mapping_ID_Ortstyp_Add(CInt(frm.SelectedValues.Item(i - 1)))
                        Next
                        Ort.Store()
                    End If

                    If ProgressBar IsNot Nothing Then ProgressBar.PerformStep()
                Next

                ProgressBar.CloseProgress()

                Me.Cursor = Cursors.Default
            End If

Exitfunc:
        Catch ex As Exception
            ' Any exception is shown to the user; places stored before it stay stored.
            MessageBox.Show(ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If ProgressBar IsNot Nothing Then ProgressBar.CloseProgress()
            frm.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sets the usage value on each editable place. Returns True only if each editable place was
    ''' stored; places that fail CanEdit are skipped and leave the result unchanged.
    ''' </summary>
    Private Function SetVerwendung(ByVal sGUIDs_Ort As List(Of String), ByVal NewVerwendung As Integer) As Boolean
        Dim Ort As clsOrt
        Dim ReturnValue As Boolean = True

        Try
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            For Each sGUID_Ort As String In sGUIDs_Ort
                If CanEdit(BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort), False) Then
                    Ort = New clsOrt(_App, BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort), False)
                    Ort.ID_Verwendung = NewVerwendung
                    If Ort.Store = True Then
                        ' After a successful store, both the list row and the tree node are
                        ' updated from the same clsOrt, using the GUID exactly as it was passed
                        ' in.
                        ListView_UpdateListItem(sGUID_Ort, Ort)
                        TreeView_UpdateListItem(sGUID_Ort, Ort)
                    Else
                        ReturnValue = False
                    End If
                End If
            Next

        Catch ex As Exception
            ' An exception stops the loop, so later places keep their old value and the result is
            ' False.
            ReturnValue = False
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Deletes each place that passes CanDelete and has a UseStatus sum of zero; other places are
    ''' skipped without a message.
    ''' </summary>
    Private Sub DeleteOrte(ByVal sGUIDs_Ort As List(Of String))
        Dim Ort As clsOrt
        Dim Progress As frmProgress = Nothing

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the work starts.
        System.Windows.Forms.Application.DoEvents()

        '---ProgressBar anzeigen
        If sGUIDs_Ort.Count > 10 Then
            ' A cancellable progress window is used only for more than 10 places; Increment 1
            ' advances one step per place.
            Progress = New frmProgress(False)
            With Progress
                .Title = _App.Version.AppTitle
                .InfoText = "Orte werden gelöscht ... Bitte warten..."
                .AllowCancel = True
                .MinValue = 0
                .MaxValue = sGUIDs_Ort.Count
                .Value = 0
                .Increment = 1
                .Show(_App.System.MainWindow)
                .Refresh()
            End With
        End If

        '---Orte Löschen

        For Each sGUID_Ort As String In sGUIDs_Ort
            If Progress IsNot Nothing Then
                ' A cancel click asks for confirmation. Answering No clears the flag and
                ' continues; answering Yes leaves the remaining places untouched, and the ones
                ' already deleted stay deleted.
                If Progress.IsCancelClicked Then
                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Progress.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        GoTo exitfunc
                    Else
                        Progress.IsCancelClicked = False
                    End If
                End If
            End If

            If Me.CanDelete(BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort), False) Then
                Ort = New clsOrt(_App, BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort), False)
                ' A place is deleted only when its UseStatus values sum to zero.
                If Ort.UseStatus.Sum = 0 Then
                    Ort.Delete("", True)
                End If
            End If

            If Progress IsNot Nothing Then
                Progress.PerformStep()
                ' DoEvents here repaints the progress window and lets a cancel click register
                ' before the next place.
                System.Windows.Forms.Application.DoEvents()
            End If
        Next

exitfunc:
        ' Shared exit for both a finished run and a cancelled one: the progress form is closed,
        ' disposed and released.
        If Progress IsNot Nothing Then
            Progress.CloseProgress()
            Progress.Dispose()
            Progress = Nothing
        End If

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Class
