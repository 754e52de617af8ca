' Fills a region browser: a breadcrumb bar showing the ancestor chain of one region, and a
' read-only grid listing the rows of dataset 103 that have that region as parent. Helpers also
' delete regions and collect region GUIDs together with related regions. ListView_Load is the
' entry point: it rebuilds the breadcrumb on every call, then skips the grid reload when
' _ListView_LoadedGUID already matches, unless ForceReload is set. The shared ComboBoxDatasets
' object needs GUID_Parent set before Refresh(103), and GUIDs pass through FormatGUID_Std before
' they are compared or stored.
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms.Tools.Navigation

Partial Public Class Regionen_Tree
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs only once, from ListView_Load, while a placeholder table is bound, so the style and
    ''' option objects exist when they are set.
    ''' </summary>
    Private Sub SetGridGroupingOptions()
        With GridGroupingControl
            .TableModel.TableStyle.Font.Facename = "Arial"
            .TableModel.TableStyle.TextColor = Color.Black
            .TableModel.Options.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.AlwaysVisible
            .TableModel.ReadOnly = True
            ' With cell activation off and the table read-only, a left click only selects rows and
            ' never opens an editor.
            .TableModel.Options.SelectCellsMouseButtonsMask = System.Windows.Forms.MouseButtons.Left
            .TableModel.Options.ActivateCurrentCellBehavior = Syncfusion.Windows.Forms.Grid.GridCellActivateAction.None

            .TableControl.CellToolTip.UseAnimation = True
            .TableControl.EnableIntelliMouse = True
            .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Automatic
            .TableControl.EnableForwardCurrentCellControlKeyMessages(True)

            .TableOptions.GridLineBorder = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, Color.FromArgb(208, 215, 229), Syncfusion.Windows.Forms.Grid.GridBorderWeight.Thin)
            .TableOptions.AllowMultiColumnSort = False
            .TableOptions.ShowRowHeader = True
            .TableOptions.ShowRecordPlusMinus = False
            .TableOptions.ShowRecordPreviewRow = False
            ' Rows are selected list-box style, so several can be picked with Ctrl or Shift, while
            ' cell range selection is switched off by AllowSelection None.
            .TableOptions.ListBoxSelectionMode = SelectionMode.MultiExtended
            .TableOptions.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.None
            .TableOptions.ListBoxSelectionCurrentCellOptions = Syncfusion.Windows.Forms.Grid.GridListBoxSelectionCurrentCellOptions.None
            .TableOptions.SelectionBackColor = Color.FromArgb(192, 221, 252)
            .TableOptions.SelectionTextColor = Color.Black

            CType(.Appearance.ColumnHeaderCell, Syncfusion.Windows.Forms.Grid.GridStyleInfo).Interior = New Syncfusion.Drawing.BrushInfo(Color.FromArgb(240, 240, 240))
            CType(.Appearance.ColumnHeaderCell, Syncfusion.Windows.Forms.Grid.GridStyleInfo).WrapText = False
            CType(.Appearance.ColumnHeaderCell, Syncfusion.Windows.Forms.Grid.GridStyleInfo).Trimming = StringTrimming.EllipsisCharacter
            CType(.Appearance.ColumnHeaderCell, Syncfusion.Windows.Forms.Grid.GridStyleInfo).HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
            CType(.Appearance.AnyCell, Syncfusion.Windows.Forms.Grid.GridStyleInfo).Trimming = StringTrimming.EllipsisCharacter
            CType(.Appearance.AnyCell, Syncfusion.Windows.Forms.Grid.GridStyleInfo).ReadOnly = True

            .ShowNavigationBar = False
            .ShowNestedPropertiesFields = False
            .ShowRelationFields = ShowRelationFields.Hide
            .ForceDisposeOnResetDataSource = True

            ' ListView_Load sets these two values again on every reload, so a change in the view
            ' settings reaches the grid without calling this method again.
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

    End Sub

    ''' <summary>
    ''' Builds nested bars from the region list. The last entry becomes the top-level bar and each
    ''' earlier entry nests under the one before it, so a list [C, B, A] gives A &gt; B &gt; C with
    ''' C selected.
    ''' </summary>
    Private Sub Pfadleiste_Load(sGUID_Region As String)
        Dim RegionsListe As List(Of NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtRegionsdatenSimple)
        Dim Bar As Syncfusion.Windows.Forms.Tools.Navigation.Bar = Nothing
        Dim PreviousBar As Syncfusion.Windows.Forms.Tools.Navigation.Bar = Nothing

        RegionsListe = _App.NetObjects.Functions.GetAllParentsRegionenListData(sGUID_Region, _App, True, True, False)

        NavigationView.Bars.Clear()
        For i% = RegionsListe.Count - 1 To 0 Step -1
            Bar = New Syncfusion.Windows.Forms.Tools.Navigation.Bar(RegionsListe.Item(i%).Region)
            ' The bar keeps the region's GUID in standard format, so a bar can be mapped back to
            ' its region.
            Bar.Tag = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(RegionsListe.Item(i%).GUID_Region)

            If (NavigationView.Bars.Count = 0) Then
                NavigationView.Bars.Add(Bar)
                PreviousBar = Bar
            Else
                PreviousBar.Bars.Add(Bar)
                PreviousBar = Bar
            End If
        Next i%

        ' The flag is true only while this code sets SelectedBar, which marks the selection as
        ' made by code rather than by the user. If the list is empty, Bar stays Nothing and no bar
        ' ends up selected.
        _BarSelectionInProgress = True
        NavigationView.SelectedBar = Bar
        _BarSelectionInProgress = False
    End Sub

    Private Sub ListView_Load(sGUID_Region As String, Optional ForceReload As Boolean = False)
        ' Without a connection nothing is done, not even the breadcrumb update.
        If (_App.Database.OLEDBConnection Is Nothing) Then Exit Sub

        ' The breadcrumb is rebuilt before the same-GUID check, so it is refreshed even when the
        ' grid keeps its rows.
        Pfadleiste_Load(sGUID_Region)

        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_ListView_LoadedGUID, sGUID_Region) And ForceReload = False Then
            Exit Sub
        End If

        ' Layout suspension, wait cursor and BeginUpdate are undone at the end of the method, in
        ' EndUpdate, ResumeLayout and the cursor reset.
        GridGroupingControl.SuspendLayout()
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        GridGroupingControl.BeginUpdate()

        _App.Database.InUse = True

        ' On first use only: a table loaded with the empty GUID as parent is bound just long
        ' enough for SetGridGroupingOptions to style the grid, then unbound.
        If (GridGroupingControl.DataSource Is Nothing) Then
            _App.NetObjects.ComboBoxDatasets.GUID_Parent = System.Guid.Empty.ToString()
            GridGroupingControl.DataSource = _App.NetObjects.ComboBoxDatasets.StdDataTable(103)
            SetGridGroupingOptions()
            GridGroupingControl.DataSource = Nothing
        End If

        ' GUID_Parent must be set before Refresh(103), because the refresh fills StdDataTable(103)
        ' for that parent.
        _App.NetObjects.ComboBoxDatasets.GUID_Parent = sGUID_Region
        _App.NetObjects.ComboBoxDatasets.Refresh(103)
        Dim dt As System.Data.DataTable = _App.NetObjects.ComboBoxDatasets.StdDataTable(103)

        _App.Database.InUse = False

        With GridGroupingControl
            .Office2007ScrollBars = False
            .Office2010ScrollBarsColorScheme = Syncfusion.Windows.Forms.Office2010ColorScheme.Default
            ' A header height of 0 hides the column header row.
            .TableOptions.ColumnHeaderRowHeight = 0
            .TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
            .TopLevelGroupOptions.ShowCaption = False

            CType(.Appearance.AnyCell, Syncfusion.Windows.Forms.Grid.GridStyleInfo).WrapText = False
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .SetDataSource(dt, True, True)

            ' The vertical scrollbar is enabled only when the region has rows, and disabled for an
            ' empty result.
            If _App.NetObjects.ComboBoxDatasets.StdDataTable(103).Rows.Count > 0 Then
                .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled
                .TableControl.VScrollBar.Enabled = True
            Else
                .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
            End If

            ' These columns are hidden after binding, because the table descriptor is rebuilt from
            ' dt by SetDataSource.
            .TableDescriptor.VisibleColumns.Remove("GUID_Region")
            .TableDescriptor.VisibleColumns.Remove("Flag_Group")
            .TableDescriptor.VisibleColumns.Remove("ID_Owner")
            .AlternatingRowColor = Color.White
        End With


        GridGroupingControl.EndUpdate(True)
        ' The filter is cleared and then bound to the same table as the grid. The header shows the
        ' row count with thousands separators, followed by "Treffer".
        SimpleFilterBar.FilterText = ""
        SimpleFilterBar.SetDataTable(dt, False)
        SimpleFilterBar.HeaderDescription = NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(dt.Rows.Count) & " Treffer"

        ' The GUID is stored only after a full load, so the next call for the same region returns
        ' early unless ForceReload is set.
        _ListView_LoadedGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_Region)
        ' Clearing the selection keeps rows picked in the previous region from carrying over.
        GridGroupingControl.Table.SelectedRecords.Clear()

        GridGroupingControl.ResumeLayout()
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Each GUID is normalized and checked with CanDelete. Regions that fail the check are skipped
    ''' without a message. An empty list only toggles the cursor.
    ''' </summary>
    Private Sub DeleteRegionen(ByVal sGUIDs_Regionen As List(Of String))
        'Alle GUIDS der zu löschenden Regionen übergeben
        Dim tmpRegion As NORNERIO.MultiBaseCS.BaseClasses.clsRegion

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        For Each sGUID_Region As String In sGUIDs_Regionen
            If Me.CanDelete(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_Region)) Then
                tmpRegion = New NORNERIO.MultiBaseCS.BaseClasses.clsRegion(_App, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID_Region))
                tmpRegion.Delete("")
            End If
        Next

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Returns normalized GUIDs without duplicates, in this order: the input GUIDs if
    ''' IncludeRegionen is set, their children, the result of GetChildParentsRegionenList, and then
    ''' the children of that result.
    ''' </summary>
    Private Function GetAllChildRegionen(GUIDs_Regionen As List(Of String), IncludeRegionen As Boolean) As List(Of String)
        Dim ChildGUIDs As List(Of String)
        GetAllChildRegionen = New List(Of String)

        Dim SearchGUIDs As New List(Of String)

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' DoEvents lets the wait bar paint before the long queries block the UI thread.
        RaiseEvent ShowWaitBar("Räumliche Einheiten werden zusammengestellt... Bitte warten...")
        System.Windows.Forms.Application.DoEvents()

        If IncludeRegionen = True Then
            For Each RegionGUID As String In GUIDs_Regionen
                ' Duplicates are found by comparing FormatGUID_Std output, so the same GUID
                ' returned by two queries is added only once.
                If GetAllChildRegionen.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(RegionGUID)) = True Then
                Else
                    GetAllChildRegionen.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(RegionGUID))
                End If
            Next
        End If

        SearchGUIDs.Clear()
        For Each RegionGUID As String In GUIDs_Regionen
            SearchGUIDs.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(RegionGUID))
        Next

        ' Direct lookup of child regions for the normalized input GUIDs.
        ChildGUIDs = _App.NetObjects.Functions.GetChildRegionenList(SearchGUIDs, Me.Application, "")

        For Each ChildGUID As String In ChildGUIDs
            If GetAllChildRegionen.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(ChildGUID)) = True Then
            Else
                GetAllChildRegionen.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(ChildGUID))
            End If
        Next

        SearchGUIDs.Clear()
        For Each RegionGUID As String In GUIDs_Regionen
            SearchGUIDs.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(RegionGUID))
        Next

        ' This query receives the input list as passed, not the normalized SearchGUIDs.
        ChildGUIDs = _App.NetObjects.Functions.GetChildParentsRegionenList(GUIDs_Regionen, _App, "", False, True)

        For Each ChildGUID As String In ChildGUIDs
            If GetAllChildRegionen.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(ChildGUID)) = True Then
            Else
                GetAllChildRegionen.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(ChildGUID))
            End If
        Next

        ' SearchGUIDs is reused here to hold the children of the regions found by the previous
        ' query.
        SearchGUIDs = _App.NetObjects.Functions.GetChildRegionenList(ChildGUIDs, Me.Application, "")

        For Each ChildGUID As String In SearchGUIDs
            If GetAllChildRegionen.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(ChildGUID)) = True Then
            Else
                GetAllChildRegionen.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(ChildGUID))
            End If
        Next

        ' The wait cursor and wait bar are cleared only here, so the method must run through to
        ' the end to reset the UI.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

        RaiseEvent CloseWaitBar()
        System.Windows.Forms.Application.DoEvents()
    End Function

End Class
