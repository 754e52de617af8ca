' A user control that lists the Biberrevier detail rows of one location in a read-only grouping
' grid and offers a context menu for them. The host first assigns Application, which builds the
' menu and grid settings, then sets Ort or GUID_Ort, which only discards the cached table, and
' then calls FillGrid, which loads the rows lazily through the private DataTable property. Delete,
' copy geometry and paste geometry are carried out here. Every other menu action and the
' double-click only check the selection and raise an event with the row's GUID_Ort for the host to
' handle. Copied geometry is kept on the application object's Copy_ properties rather than in this
' control, so other views can also read what was copied here.
Imports System.ComponentModel
Imports NORNERIO.Standard.Components.clsGlobalFunctions
 
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NetTopologySuite.Geometries

''' <summary>
''' Works only after Application has been assigned, because every grid, menu and data step reads
''' settings and services from _App.
''' </summary>
Public Class Zusatzmodule_Biberrevieritems
	' Hauptformular --------------------------------------------------------------------------------

    Private Const cRegistryName As String = "UserControls.Zusatzmodule_Biberrevieritems"

    ''' <summary>
    ''' Set only through the Application property, which ignores Nothing, so once assigned it can be
    ''' replaced but never cleared.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' The location whose details are shown. It is replaced by the Ort setter, created or changed
    ''' in place by the GUID_Ort setter, and cleared whenever Application is reassigned.
    ''' </summary>
    Private _Ort As clsOrt = Nothing

	''' <summary>
	''' Cache of the loaded rows. Nothing means the next read of the DataTable property queries the
	''' database again.
	''' </summary>
	Private _DataTable As DataTable = Nothing
    ''' <summary>
    ''' Declared WithEvents so that its Opening event can set which items are enabled each time the
    ''' menu appears.
    ''' </summary>
    Private WithEvents _ContextMenu_DataGridView As New ContextMenuStrip

    ''' <summary>
    ''' Ort_Edit, Ort_Show and Ort_Goto carry the normalized GUID of the single selected row. The
    ''' host decides what editing, showing or going to a location means.
    ''' </summary>
    Public Event Ort_Edit(ByVal GUID_Ort As String)
    Public Event Ort_Show(ByVal GUID_Ort As String)
    Public Event Ort_Goto(ByVal GUID_Ort As String)
    ''' <summary>
    ''' Raised by the three "add" menu items. They differ only in the journal type passed with the
    ''' GUID.
    ''' </summary>
    Public Event Journal_AddItem(ByVal GUID_Ort As String, ByVal ID_JournalTyp As clsEnums.eOrtJournalType)
    ''' <summary>
    ''' Raised so the host can start digitizing a new geometry. This control does not change the
    ''' geometry for this action.
    ''' </summary>
    Public Event Ort_SetNewGeometrieByDigitalisieren(ByVal GUID_Ort As String)
    ''' <summary>
    ''' Raised both from the context menu and from a cell double-click.
    ''' </summary>
    Public Event EditItem(ByVal GUID_Ort As String)
    Public Event AddItem()

    ''' <summary>
    ''' Persisted per application title and registry name, so the choice survives restarts. Changing
    ''' it does not reset the cache, so it takes effect on the next reload.
    ''' </summary>
    Public Property IsShowAllItems As Boolean
        Get
            If _App Is Nothing Then
                Return False
            Else
                ' The setting is stored as "1" or "0". The default "0" is used when nothing has
                ' been saved yet, so all items are hidden unless switched on.
                Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowAllItems", "0")
            End If
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowAllItems", CStr(IIf(value, "1", "0")))
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing while no location is set. Otherwise it loads the rows once and reuses them
    ''' until ResetDatatable clears the cache.
    ''' </summary>
    Private ReadOnly Property DataTable As DataTable
        Get
            If _Ort Is Nothing Then
                Return Nothing
            Else
                ' The location GUID and IsShowAllItems are read at load time, so a changed filter
                ' only applies after the cache is reset.
                If _DataTable Is Nothing Then _DataTable = Application.NetObjects.Functions.GetBiberrevierItems(Application, GUID_Ort, Nothing, IsShowAllItems, True)
                Return _DataTable
            End If
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Assigning Nothing is ignored and leaves the current application and grid setup in
            ' place.
            If value Is Nothing Then Exit Property
            _App = value

            ' A location from the previous application context is dropped, so the host must set
            ' Ort or GUID_Ort again afterwards.
            _Ort = Nothing

            InitControl()
        End Set
    End Property

    Public Property Ort As clsOrt
        Get
            Return _Ort
        End Get
        Set(value As clsOrt)
            ' Only the cache is discarded here. The grid keeps showing old rows until FillGrid is
            ' called.
            _Ort = value
            ResetDatatable()
        End Set
    End Property

    Public Property GUID_Ort As String
        Get
            ' An empty string stands for "no location". It is never Nothing.
            If _Ort Is Nothing Then Return "" Else Return _Ort.GUID_Ort
        End Get
        Set(value As String)
            ' Without an application no clsOrt can be built, so the value is silently discarded.
            If _App Is Nothing Then
                Exit Property
            ElseIf _Ort Is Nothing Then
                ' The first GUID creates a fresh clsOrt.
                _Ort = New clsOrt(_App, value, False)
                ResetDatatable()
            Else
                ' The existing object is changed in place, which also affects any reference the
                ' host obtained through the Ort property. An equal GUID leaves the cache
                ' untouched, so assigning the same value again costs no reload.
                If GUID_Equal(_Ort.GUID_Ort, value) = False Then
                    _Ort.GUID_Ort = value
                    ResetDatatable()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Called on every Application assignment. It rebuilds the menu and reapplies grid settings,
    ''' then clears the cache without filling the grid.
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

            ' These columns are hidden but must stay in the data. Menu_Clicked and the
            ' double-click read GUID_Ort from each record, and QueryCellStyleInfo reads
            ' Geometrietyp to choose the row icon.
            .ExcludeColumns.Add("xWGS84")
            .ExcludeColumns.Add("yWGS84")
            .ExcludeColumns.Add("WKB")
            .ExcludeColumns.Add("ID_Biberrevierdetail")
            .ExcludeColumns.Add("Geometrietyp")
            .ExcludeColumns.Add("GUID_Ort")

            .ColumnCaptions_Set("Gueltig_Bis", "Gültig bis")
            .ColumnCaptions_Set("Gueltig_Ab", "Gültig ab")
        End With

        ' Datatable laden
        ResetDatatable()
    End Sub

    ' Kontextmenü --------------------------------------------------------------------------------

    Private Const cMenu_DataGrid_Ort_Show As Integer = 200001
    ''' <summary>
    ''' Each ID is used twice: as the menu item's name in string form, which the Opening handler
    ''' looks up, and as the numeric value that Menu_Clicked dispatches on. The values must
    ''' therefore stay distinct.
    ''' </summary>
    Private Const cMenu_DataGrid_Ort_Edit As Integer = 200002
    Private Const cMenu_DataGrid_Ort_Goto As Integer = 200003
    Private Const cMenu_DataGrid_AddItem_Gefaehrdung As Integer = 200004
    Private Const cMenu_DataGrid_AddItem_Konflikte As Integer = 200005
    Private Const cMenu_DataGrid_AddItem_Massnahmen As Integer = 200006
    Private Const cMenu_DataGrid_EditItem As Integer = 200007
    Private Const cMenu_DataGrid_Ort_SetNewGeometrieByDigitalisieren As Integer = 200008
    Private Const cMenu_DataGrid_AddItem As Integer = 200009
    Private Const cMenu_DataGrid_Ort_CopyGeometrie As Integer = 200010
    Private Const cMenu_DataGrid_Ort_PasteGeometrie As Integer = 200011
    Private Const cMenu_DataGrid_Ort_Delete As Integer = 200012

    ''' <summary>
    ''' Without an application there are no icons or helper methods, so the menu is left unbuilt.
    ''' </summary>
    Private Sub CreateContextMenu()
        If _App Is Nothing Then Exit Sub

        With _ContextMenu_DataGridView
            ' Clearing first keeps items from being added twice when Application is assigned more
            ' than once.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        With _App.NetObjects.Controls
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_AddItem.ToString, "Neues Biberrevierdetail hinzufügen", cMenu_DataGrid_AddItem, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Plus__Green), "Neues Biberrevierdetail hinzufügen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

            .AddToolStripSeparator(_ContextMenu_DataGridView, "", Nothing)
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Show.ToString, "Biberrevierdetail in Karte anzeigen", cMenu_DataGrid_Ort_Show, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.World__Map__Marker), "Ort in Karte anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_EditItem.ToString, "Biberrevierdetail bearbeiten", cMenu_DataGrid_EditItem, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Symbol__Pen), "Öffnet den Dialog zum Bearbeiten des Biberrevierdetails.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Edit.ToString, "Biberrevierdetail (Ort) bearbeiten", cMenu_DataGrid_Ort_Edit, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Symbol__Pen), "Öffnet den Dialog zum Bearbeiten des Ortes.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Delete.ToString, "Biberrevierdetail löschen", cMenu_DataGrid_Ort_Delete, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.CleaningBin), "Löscht das Biberrevierdetail aus der Datenbank.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

            .AddToolStripSeparator(_ContextMenu_DataGridView, "", Nothing)
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_CopyGeometrie.ToString, "Geometrie kopieren", cMenu_DataGrid_Ort_CopyGeometrie, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Double__Page), "Geometrie kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_PasteGeometrie.ToString, "Geometrie einfügen", cMenu_DataGrid_Ort_PasteGeometrie, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Double__Page), "Geometrie einfügen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_SetNewGeometrieByDigitalisieren.ToString, "Geometrie bearbeiten", cMenu_DataGrid_Ort_SetNewGeometrieByDigitalisieren, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Double__Page), "Geometrie digitalisieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

            .AddToolStripSeparator(_ContextMenu_DataGridView, "", Nothing)
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_AddItem_Gefaehrdung.ToString, "Gefährdung hinzufügen", cMenu_DataGrid_AddItem_Gefaehrdung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Plus__Orange), "Gefährdung zu diesem Biberrevierdetail hinzufügen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_AddItem_Konflikte.ToString, "Konflikt hinzufügen", cMenu_DataGrid_AddItem_Konflikte, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Plus__Orange), "Konflikt zu diesem Biberrevierdetail hinzufügen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_AddItem_Massnahmen.ToString, "Maßnahme hinzufügen", cMenu_DataGrid_AddItem_Massnahmen, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Plus__Orange), "Maßnahme zu diesem Biberrevierdetail hinzufügen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        End With

        ' Binding the menu to the grid makes it open on a right-click anywhere in the grid.
        GridGroupingControl.ContextMenuStrip = _ContextMenu_DataGridView
    End Sub

    ''' <summary>
    ''' All items share this handler. It identifies the clicked item by its Tag, so separators and
    ''' any sender without a numeric Tag fall out at the IsNumber check.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Object = Nothing

        Dim MenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If MenuItem IsNot Nothing Then index = MenuItem.Tag
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(index) Then Exit Sub

        Dim GUID_Ort As String

        ' Every case except AddItem acts only when exactly one record is selected. With none or
        ' several selected, nothing happens and no message is shown.
        Select Case CInt(index)
            Case cMenu_DataGrid_Ort_Edit
                If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                    ' The GUID is normalized with FormatGUID_Std before use, and an empty GUID,
                    ' such as from a row without a location, stops the action.
                    GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                    If GUID_Empty(GUID_Ort) = True Then Exit Sub
                    RaiseEvent Ort_Edit(GUID_Ort)
                End If

            Case cMenu_DataGrid_Ort_Show
                If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                    GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                    If GUID_Empty(GUID_Ort) = True Then Exit Sub
                    RaiseEvent Ort_Show(GUID_Ort)
                End If

            Case cMenu_DataGrid_Ort_Goto
                If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                    GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                    If GUID_Empty(GUID_Ort) = True Then Exit Sub
                    RaiseEvent Ort_Goto(GUID_Ort)
                End If

            Case cMenu_DataGrid_Ort_SetNewGeometrieByDigitalisieren
                If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                    GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                    If GUID_Empty(GUID_Ort) = True Then Exit Sub
                    RaiseEvent Ort_SetNewGeometrieByDigitalisieren(GUID_Ort)
                End If

            Case cMenu_DataGrid_Ort_Delete
                If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                    GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                    If GUID_Empty(GUID_Ort) = True Then Exit Sub
                    ' Deleting is handled inside this control, not through an event, because it
                    ' needs its own checks and a confirmation.
                    DeleteItem(GUID_Ort)
                End If

            Case cMenu_DataGrid_AddItem
                ' Adding needs no selection, so this item works on an empty grid as well.
                RaiseEvent AddItem()

            Case cMenu_DataGrid_Ort_CopyGeometrie
                If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                    GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                    If GUID_Empty(GUID_Ort) = True Then Exit Sub
                    ' Copy and paste work through the application's Copy_ properties, which lets a
                    ' geometry copied here be pasted into a different row.
                    CopyGeometry(GUID_Ort)
                End If

            Case cMenu_DataGrid_Ort_PasteGeometrie
                If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                    GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                    If GUID_Empty(GUID_Ort) = True Then Exit Sub
                    PasteGeometry(GUID_Ort)
                End If

            Case cMenu_DataGrid_EditItem
                If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                    GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                    If GUID_Empty(GUID_Ort) = True Then Exit Sub
                    RaiseEvent EditItem(GUID_Ort)
                End If

            Case cMenu_DataGrid_AddItem_Gefaehrdung
                If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                    GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                    If GUID_Empty(GUID_Ort) = True Then Exit Sub
                    ' The three "add" cases differ only in the journal type they pass to the host.
                    RaiseEvent Journal_AddItem(GUID_Ort, clsEnums.eOrtJournalType.Gefaehrung)
                End If

            Case cMenu_DataGrid_AddItem_Konflikte
                If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                    GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                    If GUID_Empty(GUID_Ort) = True Then Exit Sub
                    RaiseEvent Journal_AddItem(GUID_Ort, clsEnums.eOrtJournalType.Konflikt)
                End If

            Case cMenu_DataGrid_AddItem_Massnahmen
                If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                    GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)
                    If GUID_Empty(GUID_Ort) = True Then Exit Sub
                    RaiseEvent Journal_AddItem(GUID_Ort, clsEnums.eOrtJournalType.Massnahme)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Disposes the old table before dropping it. Callers must refill the grid afterwards, because
    ''' the grid may still be bound to the disposed table.
    ''' </summary>
    Private Sub ResetDatatable()
        If _DataTable Is Nothing = False Then _DataTable.Dispose()
        _DataTable = Nothing
    End Sub

    ''' <summary>
    ''' Checks run from cheapest to most final: CanDelete with its own message, then the
    ''' child-element count, and only then the user's confirmation.
    ''' </summary>
    Private Sub DeleteItem(ByVal GUID_Ort As String)
        Dim ErrMsg As String = ""
        Dim Ort As New clsOrt(_App, GUID_Ort, False)
        If Ort.CanDelete(ErrMsg) = False Then
            Application.ShowMsgBox_Error(ErrMsg)
            Exit Sub
        End If

        ' A UseStatus sum above zero means other records still refer to this location, so the
        ' delete is refused.
        If Ort.UseStatus.Sum > 0 Then
            Application.ShowMsgBox_Error("Dieses Biberrevierdetail kann nicht gelöscht werden, da es untergeordnete Elemente in der Datenbank besitzt.")
        Else
            If MessageBox.Show("Möchten Sie dieses Biberrevierdetail wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

            Ort.Delete("", False)

            ' Reloads from the database so the deleted row disappears from the grid.
            FillGrid(True)
        End If
    End Sub

    ''' <summary>
    ''' All four Copy_ values are cleared first. A lookup that finds nothing therefore leaves an
    ''' empty slot instead of a value from an earlier copy.
    ''' </summary>
    Private Sub CopyGeometry(ByVal GUID_Ort As String)
        Dim Coord As Coordinate

        Application.Copy_yWGS84 = Nothing
        Application.Copy_xWGS84 = Nothing
        Application.Copy_Geometry = Nothing
        Application.Copy_ID_Toleranz = Nothing

        Application.Copy_Geometry = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, GUID_Ort)

        Coord = _App.NetObjects.Functions.GetFundpunktFromGUID_Ort(_App, GUID_Ort)
        ' Coordinates are copied only when a point was found. Otherwise both stay cleared, and
        ' PasteGeometry then skips the point.
        If Coord Is Nothing = False Then
            Application.Copy_xWGS84 = Coord.X
            Application.Copy_yWGS84 = Coord.Y
        End If

        Application.Copy_ID_Toleranz = _App.NetObjects.Functions.GetIDToleranzFromGUID_Ort(_App, GUID_Ort)
    End Sub

    ''' <summary>
    ''' Writes whatever the last CopyGeometry stored onto the target location, saves it and reloads
    ''' the grid.
    ''' </summary>
    Private Sub PasteGeometry(ByVal GUID_Ort As String)
        Dim Ort As New clsOrt(_App, GUID_Ort, False)

        Dim ErrMsg As String = ""
        ' Unlike DeleteItem, a location that cannot be edited is skipped without any message.
        If Ort.CanEdit(ErrMsg) = False Then Exit Sub

        ' 4326 is the EPSG code for WGS 84, which matches the WGS84 coordinates copied along with
        ' the geometry.
        If Application.Copy_Geometry Is Nothing = False Then Ort.SetNewGeometry(Application.Copy_Geometry, 4326, True)
        ' A point is pasted if either coordinate is non-zero. A cleared pair, or a point lying
        ' exactly at 0/0, counts as nothing to paste.
        If Application.Copy_xWGS84 <> 0 Or Application.Copy_yWGS84 <> 0 Then Ort.SetNewOrtWGS84(Application.Copy_xWGS84, Application.Copy_yWGS84, CType(Application.Copy_ID_Toleranz, clsEnums.eToleranz))

        ' Nothing is saved to the database until Store is called.
        Ort.Store()


        FillGrid(True)
    End Sub

    ' Grid DataGridView-----------------------------------------------------------------

    Private Sub SetGridOptions()
        ' Called on every fill, so changed user options for row colors, grid lines and fonts take
        ' effect on the next refresh.
        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .TableModel.TableStyle.TextColor = Color.MidnightBlue
        End With
    End Sub

    ''' <summary>
    ''' Without ReloadDataset the cached table is bound again. With True the data is read fresh from
    ''' the database.
    ''' </summary>
    Public Sub FillGrid(Optional ByVal ReloadDataset As Boolean = False)
        If _App Is Nothing = True Then Exit Sub
        ' Without an open database connection the grid is left unchanged.
        If _App.Database.OLEDBConnection Is Nothing = True Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the possibly slow load starts.
        System.Windows.Forms.Application.DoEvents()

        If ReloadDataset = True Then ResetDatatable()
        SetGridOptions()

        With GridGroupingControl
            .BeginUpdate()
            ' Reading DataTable here triggers the lazy load. With no location set it binds
            ' Nothing.
            .SetDataSource(DataTable, False, True)

            ' The icon list is attached only when the column exists, because the column selector
            ' can remove it.
            If GridGroupingControl.TableDescriptor.Columns.Contains("Ortsbezeichnung") Then
                GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Appearance.AnyRecordFieldCell.ImageList = Me.ImageListShapeIcons
            End If

            ' BeginUpdate and EndUpdate wrap the rebinding so the grid redraws once rather than on
            ' every change.
            .EndUpdate(True)
            .Refresh()
        End With

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Passes the width limit straight to the grid.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer)
        GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
    End Sub

    ''' <summary>
    ''' Runs for each cell as it is drawn. Headers and other non-record cells are skipped by the
    ''' cell-type check.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        Dim Record As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord = e.TableCellIdentity.DisplayElement.ParentRecord
        If Record Is Nothing Then Exit Sub

        If e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell Or e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell Then
            Select Case e.TableCellIdentity.Column.Name
                Case "Ortsbezeichnung"
                    ' The stored geometry type chooses an icon from ImageListShapeIcons. Codes
                    ' other than those listed leave the cell without an image.
                    Select Case Record.Item("Geometrietyp").ToString
                        ' Kein Geometrieobjekt vorhanden
                        Case "0"
                            e.Style.ImageIndex = 4

                        Case "1"
                            e.Style.ImageIndex = 3

                        Case "3"
                            e.Style.ImageIndex = 1

                        Case "5"
                            e.Style.ImageIndex = 2

                    End Select

                Case Else
                    ' In .NET custom formats "/" stands for the current culture's date separator,
                    ' so the shown separator follows the system culture.
                    If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType Is Type.GetType("System.DateTime") Then
                        e.Style.Format = "dd/MM/yyyy"
                    End If
            End Select
            ' Marks the style as final for every record field cell, including those left
            ' unchanged.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs each time the menu opens, so enabled states always match the current selection. The
    ''' add, delete and geometry-copy items stay enabled and simply do nothing without exactly one
    ''' selection.
    ''' </summary>
    Private Sub _ContextMenu_DataGridView_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_DataGridView.Opening
        _ContextMenu_DataGridView.Items(cMenu_DataGrid_EditItem.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        _ContextMenu_DataGridView.Items(cMenu_DataGrid_Ort_Edit.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        _ContextMenu_DataGridView.Items(cMenu_DataGrid_Ort_Show.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        _ContextMenu_DataGridView.Items(cMenu_DataGrid_Ort_SetNewGeometrieByDigitalisieren.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1

        _ContextMenu_DataGridView.Items(cMenu_DataGrid_AddItem_Gefaehrdung.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        _ContextMenu_DataGridView.Items(cMenu_DataGrid_AddItem_Konflikte.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        _ContextMenu_DataGridView.Items(cMenu_DataGrid_AddItem_Massnahmen.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
    End Sub

    ''' <summary>
    ''' The grid only raises this request. Forwarding it to the grid's own implementation makes the
    ''' header menu's column selector work.
    ''' </summary>
    Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
        GridGroupingControl.ShowColumnSelectorIntern()
    End Sub

    ''' <summary>
    ''' A refresh from the grid's header menu always reloads from the database, never from the
    ''' cache.
    ''' </summary>
    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        FillGrid(True)
    End Sub

    ''' <summary>
    ''' Forwards the header menu's "remove column" request to the grid's own handling.
    ''' </summary>
    Private Sub GridGroupingControl_RemoveColumn(ByVal ColumnName As String) Handles GridGroupingControl.RemoveColumn
        GridGroupingControl.RemoveColumnIntern(ColumnName)
    End Sub

    ''' <summary>
    ''' Unlike the menu, this only requires at least one selection and uses the first selected
    ''' record when several are selected.
    ''' </summary>
    Private Sub GridGroupingControl_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        Dim GUID_Ort As String
        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
        GUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Ort").ToString)

        If GUID_Empty(GUID_Ort) = True Then Exit Sub
        ' A double-click raises EditItem, not Ort_Edit, so it opens the detail editor rather than
        ' the location editor.
        RaiseEvent EditItem(GUID_Ort)
    End Sub

End Class
