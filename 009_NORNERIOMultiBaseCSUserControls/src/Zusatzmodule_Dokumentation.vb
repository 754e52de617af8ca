' A user control that lists the documentation (timeline) entries of one location in a read-only
' grouping grid and turns context-menu and double-click actions into events that carry the
' selected row's GUID. Setting Application configures the grid and menu once, with `_App` as the
' source of display options and icons. Ort or GUID_Ort then picks the location and drops the
' cached table. FillGrid binds the grid to the first table of that location's TimeLine, which the
' DataTable property fetches lazily. Application must be set first: the GUID_Ort setter and
' FillGrid do nothing while `_App` is Nothing, and the handling of the raised events is left to
' the host.
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls
Imports System.ComponentModel
Imports Syncfusion.Windows.Forms.Grid.Grouping

Public Class Zusatzmodule_Dokumentation

#Region "Member"

    ''' <summary>
    ''' Handed to the grid as its RegistryName in InitControl.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Zusatzmodule_Dokumentation"
    Private _App As MultiBaseCS.BaseClasses.clsApplication = Nothing
    Private _Ort As MultiBaseCS.BaseClasses.clsOrt = Nothing
    ''' <summary>
    ''' Cache for the bound table: filled on first read of the DataTable property and disposed and
    ''' cleared by ResetDatatable.
    ''' </summary>
    Private _DataTable As DataTable = Nothing
    'interne Menüitems
    Private WithEvents _ContextMenu_DataGridView As New ContextMenuStrip
    ''' <summary>
    ''' Every GUID raised by these events has passed through FormatGUID_Std and is never empty,
    ''' except that Edit_Item is raised with "" for the add entry.
    ''' </summary>
    Public Event Ort_Edit(ByVal GUID_Ort As String)
    Public Event Ort_Show(ByVal GUID_Ort As String)
    Public Event Ort_Goto(ByVal GUID_Ort As String)
    Public Event Edit_Item(ByVal GUID_GeometrieJournal As String)

    ''' <summary>
    ''' Menu ids; each one is both an item key (as a string) and the value matched in Menu_Clicked.
    ''' </summary>
    Private Const cMenu_DataGrid_Ort_Show As Integer = 200001
    Private Const cMenu_DataGrid_Ort_Edit As Integer = 200002
    Private Const cMenu_DataGrid_EditItem As Integer = 200003
    Private Const cMenu_DataGrid_AddItem As Integer = 200004

    ''' <summary>
    ''' Read when the context menu opens and on double-click; it blocks adding and editing entries
    ''' but not showing or editing the location.
    ''' </summary>
    Private _IsWriteProtected As Boolean
    Public Property IsWriteProtected() As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(ByVal value As Boolean)
            _IsWriteProtected = value
        End Set
    End Property
#End Region 'Member

#Region "Init"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region 'Init

#Region "Property"

    ''' <summary>
    ''' Returns Nothing while no location is set; otherwise it takes the first table of the
    ''' location's TimeLine once and keeps it until ResetDatatable clears the cache.
    ''' </summary>
    Private ReadOnly Property DataTable() As DataTable
        Get
            If _Ort Is Nothing = True Then Return Nothing

            If _DataTable Is Nothing = True Then
                _DataTable = _Ort.TimeLine.Tables(0)
            End If
            Return _DataTable
        End Get

    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' A Nothing value is ignored, so an application once set cannot be cleared through
            ' this property.
            If value Is Nothing = True Then Exit Property

            _App = value
            ' Switching application drops the location, and InitControl rebuilds the menu and grid
            ' settings against the new application.
            _Ort = Nothing
            InitControl()
        End Set
    End Property

    Public Property Ort() As clsOrt
        Get
            Return _Ort
        End Get
        Set(ByVal value As clsOrt)
            ' Accepts Nothing as well; the grid keeps showing old data until FillGrid is called
            ' again.
            _Ort = value

            ResetDatatable()
        End Set
    End Property
    Public Property GUID_Ort() As String
        Get
            If _Ort Is Nothing = True Then Return ""
            Return _Ort.GUID_Ort
        End Get
        Set(ByVal value As String)
            ' Without an application the value is silently discarded, because creating a clsOrt
            ' needs `_App`.
            If _App Is Nothing = True Then Exit Property

            If _Ort Is Nothing = True Then
                _Ort = New clsOrt(_App, value, False)
                ResetDatatable()
            Else
                ' Only a different GUID changes the existing location object and drops the cache,
                ' so setting the same GUID again keeps the loaded table.
                If GUID_Equal(_Ort.GUID_Ort, value) = False Then
                    _Ort.GUID_Ort = value
                    ResetDatatable()
                End If
            End If
        End Set
    End Property

#End Region 'Property

#Region "Routine"

    ''' <summary>
    ''' Builds the context menu, then sets up the grid as read-only with the application's colours,
    ''' font and item size.
    ''' </summary>
    Private Sub InitControl()

        CreateContextMenu()

        With GridGroupingControl
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True

            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .AllowUserResizeRows = False
            .AllowUserResizeColumns = True
            .AllowUserEditColumnPositions = True

            ' The hidden key columns stay in the bound data, where Menu_Clicked and the
            ' double-click handler read them.
            .ExcludeColumns.Add("GUID_Ort")
            .ExcludeColumns.Add("GUID_GeometrieTimeLine")
            .ExcludeColumns.Add("ID_TimeLineTyp")

            .ColumnCaptions_Set("TimeLineTyp", "Art der Dokumentation")

        End With

        ResetDatatable()
    End Sub

    Private Sub CreateContextMenu()
        ' Items.Clear lets this run again on every Application change without duplicating entries.
        If _App Is Nothing Then Return

        With _ContextMenu_DataGridView
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        With _App.NetObjects.Controls
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_AddItem.ToString, "Eintrag hinzufügen", cMenu_DataGrid_AddItem, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B16_plus_anmelden8), "Eintrag hinzufügen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_EditItem.ToString, "Eintrag bearbeiten", cMenu_DataGrid_EditItem, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B16_pen_rechnung_geld_schreiben), "Eintrag bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Show.ToString, "Ort in Karte anzeigen", cMenu_DataGrid_Ort_Show, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B16_eye_look_show), "Ort in Karte anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Edit.ToString, "Ort bearbeiten", cMenu_DataGrid_Ort_Edit, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.B16_zange), "Öffnet den Dialog zum Bearbeiten des Ortes.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        End With

        GridGroupingControl.ContextMenuStrip = _ContextMenu_DataGridView

    End Sub

    ''' <summary>
    ''' Clicks from items whose Tag is not numeric are ignored. The edit and show cases need exactly
    ''' one selected record, read the hidden GUID column of that row and stop if the GUID is empty.
    ''' The add case needs no selection. Write protection is not checked here; the Opening handler
    ''' disables the affected items instead.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oTag As Object = Nothing
        Dim oMenu As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

        If oMenu Is Nothing = False Then oTag = oMenu.Tag

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) = False Then Return

        Dim GUID As String

        Select Case CInt(oTag)
            Case cMenu_DataGrid_Ort_Edit
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Return

                GUID = BaseClasses.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)

                If GUID_Empty(GUID) = True Then Return

                RaiseEvent Ort_Edit(GUID)

            Case cMenu_DataGrid_Ort_Show
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Return

                GUID = BaseClasses.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)

                If GUID_Empty(GUID) = True Then Return

                RaiseEvent Ort_Show(GUID)

            Case cMenu_DataGrid_EditItem
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Return

                GUID = BaseClasses.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_GeometrieTimeLine").ToString)

                If GUID_Empty(GUID) = True Then Return

                RaiseEvent Edit_Item(GUID)

            Case cMenu_DataGrid_AddItem
                RaiseEvent Edit_Item("")

        End Select

    End Sub


    ''' <summary>
    ''' Does nothing when no table is cached; after it runs, the next read of DataTable fetches the
    ''' table from the location again.
    ''' </summary>
    Private Sub ResetDatatable()
        If _DataTable Is Nothing = False Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Called on every fill, so changed application options take effect on the next refresh.
    ''' </summary>
    Private Sub SetGridOptions()

        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .TableModel.TableStyle.TextColor = Color.MidnightBlue
        End With

    End Sub

    ''' <summary>
    ''' Returns silently without an application or an OLE DB connection. DoEvents after setting the
    ''' wait cursor lets it paint before the load starts. ReloadDataset=True drops the cache so the
    ''' table is fetched from the location again. Without a location, DataTable yields Nothing and
    ''' that is what gets bound.
    ''' </summary>
    Public Sub FillGrid(Optional ReloadDataset As Boolean = False)
        If _App Is Nothing Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Return
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        If ReloadDataset = True Then ResetDatatable()

        SetGridOptions()

        With GridGroupingControl
            ' BeginUpdate and EndUpdate keep the grid from repainting while the data source is
            ' swapped.
            .BeginUpdate()
            .SetDataSource(DataTable, False, True)
        End With
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Passes the caller's maximum width through, with True as the grid's second argument.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer)
        GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
    End Sub

    ''' <summary>
    ''' Returns for cells without a parent record.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(ByVal sender As Object, ByVal e As GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        Dim oRecord As GridRecord = DirectCast(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)

        If oRecord Is Nothing = True Then Return

        ' Only for these two cell types, DateTime columns get a day/month/year format, where the
        ' slash stands for the current culture's date separator. Handled is set for both types
        ' whatever the column, and a column with an empty name gets no format.
        If e.TableCellIdentity.TableCellType = CType(25, GridTableCellType) Or e.TableCellIdentity.TableCellType = CType(26, GridTableCellType) Then

            Select Case e.TableCellIdentity.Column.Name
                Case ""

                Case Else

                    If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType = System.Type.GetType("System.DateTime") Then
                        e.Style.Format = "dd/MM/yyyy"
                    End If

            End Select

            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Recomputed each time the menu opens. Showing or editing the location needs exactly one
    ''' selected record. Editing an entry also needs write protection off. Adding needs only write
    ''' protection off.
    ''' </summary>
    Private Sub _ContextMenu_DataGridView_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_DataGridView.Opening
        _ContextMenu_DataGridView.Items(cMenu_DataGrid_Ort_Edit.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        _ContextMenu_DataGridView.Items(cMenu_DataGrid_Ort_Show.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        _ContextMenu_DataGridView.Items(cMenu_DataGrid_EditItem.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1 AndAlso IsWriteProtected = False
        _ContextMenu_DataGridView.Items(cMenu_DataGrid_AddItem.ToString).Enabled = IsWriteProtected = False
    End Sub

    Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
        GridGroupingControl.ShowColumnSelectorIntern()
    End Sub
    ''' <summary>
    ''' The grid's own refresh command always reloads the table instead of rebinding the cached one.
    ''' </summary>
    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        FillGrid(ReloadDataset:=True)
    End Sub
    Private Sub GridGroupingControl_RemoveColumn(ByVal ColumnName As String) Handles GridGroupingControl.RemoveColumn
        GridGroupingControl.RemoveColumnIntern(ColumnName)
    End Sub
    ''' <summary>
    ''' Unlike the menu, this accepts several selected records and edits the first one; it does
    ''' nothing when write-protected, when nothing is selected or when the GUID is empty.
    ''' </summary>
    Private Sub GridGroupingControl_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        Dim GUID As String

        If IsWriteProtected = True Then Return

        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return

        GUID = BaseClasses.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_GeometrieTimeLine").ToString)

        If GUID_Empty(GUID) = True Then Return

        RaiseEvent Edit_Item(GUID)

    End Sub

#End Region 'Routine

End Class
