' Displays and edits the regions mapped to the clsOrt held in Ort, using a read-only grid, toolbar
' buttons and a context menu. Setting Application clears Ort and runs a one-time setup of icons
' and the context menu. The host then assigns Ort and calls RefreshData and RefreshButtons. Add,
' remove, clear and date-edit actions change Ort's region mapping, persist it with
' Store_Mapping_Regionen, rebind the grid and raise ItemAdded or ItemDeleted. Editing a region
' itself is only signalled to the host through EditRegion.
Imports ComponentFactory.Krypton.Toolkit
Imports System.ComponentModel

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses

Public Class Gebiete_Regionen

    Private Const cRegistryName As String = "UserControls.Gebiete_Regionen"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Guards InitForm so icons and the context menu are built once, even if Application is
    ''' assigned again.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' Declared WithEvents so the Opening handler below can bind to the menu that ContextMenu_Init
    ''' creates at runtime.
    ''' </summary>
    Private WithEvents _ContextMenu_Regionen As ContextMenuStrip = Nothing
    ''' <summary>
    ''' Created on demand in CellFormatting and reused for every cell; disposed in the Disposed
    ''' handler.
    ''' </summary>
    Private _FontBold As System.Drawing.Font = Nothing
    Private _FontRegular As System.Drawing.Font = Nothing


    ''' <summary>
    ''' Raised with the GUID of the selected region; this control does no region editing itself.
    ''' </summary>
    Public Event EditRegion(GUID_Region As String)
    Public Event ShowRegion(GUID_Region As String)
    ''' <summary>
    ''' ItemAdded and ItemDeleted are raised only after the mapping has been stored and the grid
    ''' rebound.
    ''' </summary>
    Public Event ItemAdded()
    Public Event ItemDeleted()

    ''' <summary>
    ''' Each constant serves two purposes: its string form is the menu item's name, used by the
    ''' Opening handler for lookup, and its value is the item's Tag, which Menu_Clicked dispatches
    ''' on.
    ''' </summary>
    Public Const cCMenu_EditRegion = 10001
    Public Const cCMenu_EditDatum = 10002
    Public Const cCMenu_AddItem = 10003
    Public Const cCMenu_RemoveItem = 10004
    Public Const cCMenu_ClearItems = 10005

    ''' <summary>
    ''' Lazily creates one frmSearchRegion and registers it in _App.Objects under
    ''' eObjects.SearchRegion, so later calls reuse the same form instance; requires _App to be set.
    ''' </summary>
    Private ReadOnly Property SearchRegionen() As frmSearchRegion
        Get
            If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchRegion) Then
                Dim frmNew As New frmSearchRegion(_App)
                _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchRegion, frmNew)
            End If
            Return CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchRegion), frmSearchRegion)
        End Get
    End Property

    Public Property IsToolbarVisible() As Boolean
        Get
            Return HeaderRegionen.Visible
        End Get
        Set(value As Boolean)
            HeaderRegionen.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' False for a missing Ort or one whose GUID is empty (not yet saved); otherwise the decision
    ''' is passed to Ort.CanEdit.
    ''' </summary>
    Private ReadOnly Property CanEdit As Boolean
        Get
            If Ort Is Nothing Then Return False
            If GUID_Empty(Ort.GUID_Ort) Then Return False
            Return Ort.CanEdit("")
        End Get
    End Property

    ''' <summary>
    ''' Assigning the application resets Ort to Nothing, so the host must set Ort after Application,
    ''' not before.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            Ort = Nothing
            InitForm()
        End Set
    End Property


    Public Property Ort As clsOrt

    ''' <summary>
    ''' Returns silently without an application or open connection; _IsInit then stays False, so a
    ''' later Application assignment retries the setup.
    ''' </summary>
    Private Sub InitForm()

        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _IsInit Then Exit Sub

        cmdEdit_Region.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.edit)
        cmdEdit_Datum.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.editDate)
        cmdClear_Region.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cleariconStar)
        cmdDelete_Region.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.delete)
        cmdAdd_Region.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Plant_Plus)

        ContextMenu_Init()

        _IsInit = True

    End Sub

    ''' <summary>
    ''' All four buttons share one condition: the control must be editable and Ort must have a
    ''' non-blank trimmed GUID.
    ''' </summary>
    Public Sub RefreshButtons()

        Dim bCanEdit As Boolean
        Dim sGUID_Ort As String = ""

        If Not _Ort Is Nothing Then sGUID_Ort = _Ort.GUID_Ort.Trim

        bCanEdit = CanEdit()

        cmdAdd_Region.Enabled = CType(IIf(bCanEdit AndAlso sGUID_Ort <> "", ButtonEnabled.True, ButtonEnabled.False), ButtonEnabled)
        cmdDelete_Region.Enabled = CType(IIf(bCanEdit AndAlso sGUID_Ort <> "", ButtonEnabled.True, ButtonEnabled.False), ButtonEnabled)
        cmdEdit_Region.Enabled = CType(IIf(bCanEdit AndAlso sGUID_Ort <> "", ButtonEnabled.True, ButtonEnabled.False), ButtonEnabled)
        cmdClear_Region.Enabled = CType(IIf(bCanEdit AndAlso sGUID_Ort <> "", ButtonEnabled.True, ButtonEnabled.False), ButtonEnabled)

    End Sub


    ''' <summary>
    ''' Ort must already be set. The grid is detached first, so it stays empty when Ort has no
    ''' region table. A reload through ResetRegionen happens only when that table exists.
    ''' </summary>
    Public Sub RefreshData(Optional ReloadData As Boolean = False)

        DataGrid_Regionen.DataSource = Nothing

        If Ort.Regionen Is Nothing Then Exit Sub
        If ReloadData Then Ort.ResetRegionen()

        With DataGrid_Regionen

            ' The first table of Ort.Regionen must contain every column named below, or the
            ' indexer lookups fail.
            .DataSource = Ort.Regionen.Tables(0)

            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            ' The GUID column is hidden but still read by the selection-based actions.
            .Columns("GUID_Region").Visible = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True

            ' Fill weights total 113, so with enough width Region gets about 36/113, roughly 32%
            ' of the grid, and IsValid about 4%, subject to the minimum widths set next.
            .Columns("Region").FillWeight = 36
            .Columns("Kuerzel").FillWeight = 10
            .Columns("Zentrale").FillWeight = 10
            .Columns("Euring").FillWeight = 10
            .Columns("Regiontyp").FillWeight = 14
            .Columns("IsValid").FillWeight = 5
            .Columns("Datum_Start").FillWeight = 14
            .Columns("Datum_Ende").FillWeight = 14

            .Columns("Region").MinimumWidth = 60
            .Columns("Kuerzel").MinimumWidth = 45
            .Columns("Zentrale").MinimumWidth = 45
            .Columns("Euring").MinimumWidth = 45
            .Columns("Regiontyp").MinimumWidth = 45
            .Columns("IsValid").MinimumWidth = 45
            .Columns("Datum_Start").MinimumWidth = 60
            .Columns("Datum_Ende").MinimumWidth = 60

            .Columns("Region").HeaderText = "Bezeichnung"
            .Columns("Kuerzel").HeaderText = "Kürzel"
            .Columns("Zentrale").HeaderText = "Zentrale"
            .Columns("Euring").HeaderText = "Euring"
            .Columns("Regiontyp").HeaderText = "Typ"
            .Columns("IsValid").HeaderText = "aktuell"
            .Columns("Datum_Start").HeaderText = "Beginn"
            .Columns("Datum_Ende").HeaderText = "Ende"

            .ReadOnly = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ScrollBars = ScrollBars.Vertical

            .Refresh()

        End With

    End Sub


    ''' <summary>
    ''' Builds a new menu on each call, but InitForm calls this only once. Every item routes to
    ''' Menu_Clicked, and the menu is attached directly to the grid.
    ''' </summary>
    Private Sub ContextMenu_Init()

        _ContextMenu_Regionen = New ContextMenuStrip

        With _ContextMenu_Regionen
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Regionen, cCMenu_AddItem.ToString, "Räumliche Einheiten hinzufügen", cCMenu_AddItem, Nothing, "Räumliche Einheiten hinzufügen", ToolStripItemDisplayStyle.Text, New System.EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Regionen, cCMenu_EditRegion.ToString, "Räumliche Einheit bearbeiten", cCMenu_EditRegion, Nothing, "Räumliche Einheit bearbeiten", ToolStripItemDisplayStyle.Text, New System.EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Regionen, cCMenu_EditDatum.ToString, "Gültigkeitszeitraum bearbeiten", cCMenu_EditDatum, Nothing, "Gültigkeitszeitraum bearbeiten", ToolStripItemDisplayStyle.Text, New System.EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Regionen, cCMenu_RemoveItem.ToString, "ausgewählte Räumliche Einheiten entfernen", cCMenu_RemoveItem, Nothing, "ausgewählte Räumliche Einheiten entfernen", ToolStripItemDisplayStyle.Text, New System.EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Regionen, cCMenu_ClearItems.ToString, "alle Räumlichen Einheiten entfernen", cCMenu_ClearItems, Nothing, "alle Räumlichen Einheiten entfernen", ToolStripItemDisplayStyle.Text, New System.EventHandler(AddressOf Menu_Clicked), Keys.None)

        Me.DataGrid_Regionen.ContextMenuStrip = _ContextMenu_Regionen

    End Sub

    ''' <summary>
    ''' Ignores senders that are not menu items and tags that are not numeric. For example, tag
    ''' 10004 (cCMenu_RemoveItem) leads to RemoveSelectedRegion.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As System.EventArgs)

        Dim oItem As Object = Nothing


        Dim oToolStripMenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If Not oToolStripMenuItem Is Nothing Then oItem = oToolStripMenuItem.Tag

        If Not IsNumber(oItem) Then Exit Sub


        Select Case CInt(oItem)
            Case cCMenu_EditRegion
                EditSelectedRegion()
            Case cCMenu_EditDatum
                EditSelectedRegionDatum()
            Case cCMenu_AddItem
                AddRegionen()
            Case cCMenu_RemoveItem
                RemoveSelectedRegion()
            Case cCMenu_ClearItems
                ClearRegionen()

        End Select


    End Sub

    ''' <summary>
    ''' Uses only the first selected row. NZ turns a null cell into an empty string, and an empty
    ''' GUID suppresses the event.
    ''' </summary>
    Private Sub EditSelectedRegion()

        If CanEdit = False Then Exit Sub
        If DataGrid_Regionen.SelectedRows.Count = 0 Then Exit Sub

        Dim sGUID_Region As String = CStr(NZ(DataGrid_Regionen.SelectedRows(0).Cells("GUID_Region").Value, "").ToString)

        If GUID_Empty(sGUID_Region) = False Then
            RaiseEvent EditRegion(sGUID_Region)
        End If

    End Sub


    ''' <summary>
    ''' Whole rows whose Regiontyp, trimmed and lower-cased, equals "land" are drawn in bold. For
    ''' example, " Land " is bold and "Kreis" is regular.
    ''' </summary>
    Private Sub DataGrid_Regionen_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGrid_Regionen.CellFormatting

        Dim cDGV As DataGridView = TryCast(sender, DataGridView)

        ' Header cells come with RowIndex -1 and are skipped, as are indexes past the last row.
        If e.RowIndex < 0 Then Exit Sub
        If e.RowIndex >= cDGV.Rows.Count Then Exit Sub

        If _FontBold Is Nothing Then _FontBold = New System.Drawing.Font(DataGrid_Regionen.Font, Drawing.FontStyle.Bold)
        If _FontRegular Is Nothing Then _FontRegular = New System.Drawing.Font(DataGrid_Regionen.Font, Drawing.FontStyle.Regular)
        Dim oFontBold As System.Drawing.Font = _FontBold
        Dim oFontRegular As System.Drawing.Font = _FontRegular

        Select Case cDGV.Rows(e.RowIndex).Cells("Regiontyp").Value.ToString.Trim.ToLower

            Case "land"
                e.CellStyle.Font = oFontBold

            Case Else
                e.CellStyle.Font = oFontRegular

        End Select


    End Sub

    ''' <summary>
    ''' Recomputed each time the menu opens. Edit and date edit need exactly one selected row,
    ''' remove needs at least one, and clear needs at least one row in the grid.
    ''' </summary>
    Private Sub _ContextMenu_Regionen_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Regionen.Opening

        _ContextMenu_Regionen.Items(cCMenu_EditRegion.ToString).Enabled = DataGrid_Regionen.SelectedRows.Count = 1 AndAlso CanEdit
        _ContextMenu_Regionen.Items(cCMenu_EditDatum.ToString).Enabled = DataGrid_Regionen.SelectedRows.Count = 1 AndAlso CanEdit

        _ContextMenu_Regionen.Items(cCMenu_AddItem.ToString).Enabled = CanEdit
        _ContextMenu_Regionen.Items(cCMenu_RemoveItem.ToString).Enabled = DataGrid_Regionen.SelectedRows.Count > 0 AndAlso CanEdit
        _ContextMenu_Regionen.Items(cCMenu_ClearItems.ToString).Enabled = DataGrid_Regionen.Rows.Count > 0 AndAlso CanEdit

    End Sub

    ''' <summary>
    ''' A right-click on a data row replaces any multi-selection with that row, so the menu's enable
    ''' checks and actions apply to it. Clicks on headers or empty space leave the selection
    ''' unchanged.
    ''' </summary>
    Private Sub DataGrid_Regionen_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGrid_Regionen.MouseDown

        Dim sHti As DataGridView.HitTestInfo

        Select Case e.Button
            Case MouseButtons.Right
                sHti = DataGrid_Regionen.HitTest(e.X, e.Y)
                If sHti.RowIndex < 0 Then Exit Sub
                If sHti.RowIndex >= DataGrid_Regionen.Rows.Count Then Exit Sub
                DataGrid_Regionen.ClearSelection()
                DataGrid_Regionen.Rows(sHti.RowIndex).Selected = True
        End Select


    End Sub

    ''' <summary>
    ''' After confirmation, the whole mapping is cleared and stored, then the grid is rebound from
    ''' Ort's current table without a reload.
    ''' </summary>
    Private Sub ClearRegionen()

        If CanEdit = False Then Exit Sub
        If Ort Is Nothing Then Exit Sub
        If GUID_Empty(Ort.GUID_Ort) Then Exit Sub

        Dim sRes As DialogResult = MessageBox.Show("Möchten Sie alle räumlichen Einheiten wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
        If sRes <> DialogResult.OK Then Exit Sub

        Ort.Mapping_Regionen_Clear()
        Ort.Store_Mapping_Regionen()
        RefreshData()
        RaiseEvent ItemDeleted()

    End Sub

    Private Sub cmdClear_Region_Click(sender As Object, e As EventArgs) Handles cmdClear_Region.Click
        ClearRegionen()
    End Sub

    ''' <summary>
    ''' The prompt switches to the plural text when more than one row is selected. Rows whose hidden
    ''' GUID is not a valid GUID are skipped silently.
    ''' </summary>
    Private Sub RemoveSelectedRegion()

        Dim sMsg = "Möchten Sie die ausgewählte räumliche Einheit wirklich löschen?"

        If CanEdit = False Then Exit Sub
        If Ort Is Nothing Then Exit Sub
        If DataGrid_Regionen.SelectedRows.Count = 0 Then Exit Sub
        If GUID_Empty(Ort.GUID_Ort) Then Exit Sub

        If DataGrid_Regionen.SelectedRows.Count > 1 Then sMsg = "Möchten Sie die ausgewählten räumlichen Einheiten wirklich löschen?"

        Dim sRes As DialogResult = MessageBox.Show(sMsg, _App.Version.AppTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
        If sRes <> DialogResult.OK Then Exit Sub

        For Each R As DataGridViewRow In DataGrid_Regionen.SelectedRows
            If IsGUID(CStr(R.Cells("GUID_Region").Value)) Then Ort.Mapping_Regionen_Delete(CStr(R.Cells("GUID_Region").Value))
        Next R

        ' The mapping is stored once, after all deletions, rather than once per row.
        Ort.Store_Mapping_Regionen()
        Me.RefreshData()
        RaiseEvent ItemDeleted()

    End Sub

    Private Sub cmdDelete_Region_Click(sender As Object, e As EventArgs) Handles cmdDelete_Region.Click
        RemoveSelectedRegion()
    End Sub

    ''' <summary>
    ''' Searches Ort's mapping entries for the selected region GUID and stops at the first match; if
    ''' none matches, nothing happens. Inherited mappings are refused with a message.
    ''' </summary>
    Private Sub EditSelectedRegionDatum()

        Dim sGUID_Region As String = ""

        If CanEdit = False Then Exit Sub
        If Ort Is Nothing Then Exit Sub

        ' An unsaved Ort, recognised by its blank GUID, gets an explanatory message instead of the
        ' silent exit used elsewhere.
        If Ort.GUID_Ort.Trim = "" Then
            MessageBox.Show("Dieser Ort wurde noch nicht gespeichert." & vbNewLine & "Sie müssen den Ort zunächst speichern, bevor Sie Änderungen an den räumlichen Einheiten vornehmen können.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If DataGrid_Regionen.SelectedRows.Count <> 1 Then Exit Sub
        If Not IsGUID(DataGrid_Regionen.SelectedRows(0).Cells("GUID_Region").Value.ToString) Then Exit Sub

        sGUID_Region = DataGrid_Regionen.SelectedRows(0).Cells("GUID_Region").Value.ToString

        For i = 0 To Ort.Mapping_Regionen_Count - 1
            Dim sRegion As clsRegionMappingDaten = Ort.Mapping_Regionen_Item(i)
            If GUID_Equal(sRegion.GUID_Region, sGUID_Region) Then

                If sRegion.IsInherit Then
                    MessageBox.Show("Sie können das Start- und Enddatum für diese Zuordnung nicht bearbeiten, da sie geerbt wurde.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                Dim frmNew As New frmEditRegionenData

                With frmNew
                    .Datum_Start = sRegion.Datum_Start
                    .Datum_Ende = sRegion.Datum_Ende
                    ' The dialog starts with the current start and end dates; the mapping changes
                    ' only when the user confirms with OK.
                    If .ShowDialog(_App.System.MainWindow) = DialogResult.OK Then Ort.Mapping_Regionen_Edit_Datum(sGUID_Region, .Datum_Start, .Datum_Ende)
                End With

                ' Storing and rebinding happen whether the dialog was confirmed or cancelled.
                Ort.Store_Mapping_Regionen()
                Me.RefreshData()
                Exit For

            End If
        Next i

    End Sub

    Private Sub cmdEdit_Region_Click(sender As Object, e As EventArgs) Handles cmdEdit_Region.Click
        EditSelectedRegion()
    End Sub

    ''' <summary>
    ''' Adds one region per pass through the shared search dialog, and only when the dialog returns
    ''' OK with a valid GUID.
    ''' </summary>
    Private Sub AddRegionen()

        If CanEdit = False Then Exit Sub
        If Ort Is Nothing Then Exit Sub

        If GUID_Empty(Ort.GUID_Ort) Then
            MessageBox.Show("Dieser Ort wurde noch nicht gespeichert." & vbNewLine & "Sie müssen den Ort zunächst speichern, bevor Sie Änderungen an den Ortstypen vornehmen können.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The same shared frmSearchRegion instance supplies both the dialog result and
        ' Selected_GUID_Region.
        If SearchRegionen.ShowDialog = DialogResult.OK Then

            Dim sNewGUID_Region As String = SearchRegionen.Selected_GUID_Region
            If Not IsGUID(sNewGUID_Region) Then Exit Sub

            Ort.Mapping_Regionen_Add(sNewGUID_Region)
            Ort.Store_Mapping_Regionen()
            Me.RefreshData()
            RaiseEvent ItemAdded()

        End If

    End Sub

    Private Sub cmdAdd_Region_Click(sender As Object, e As EventArgs) Handles cmdAdd_Region.Click
        AddRegionen()
    End Sub

    ''' <summary>
    ''' Double-clicking cell content opens the date editor, not the EditRegion event.
    ''' </summary>
    Private Sub DataGrid_Regionen_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid_Regionen.CellContentDoubleClick
        EditSelectedRegionDatum()
    End Sub

    Private Sub cmdEdit_Datum_Click(sender As Object, e As EventArgs) Handles cmdEdit_Datum.Click
        EditSelectedRegionDatum()
    End Sub

    ''' <summary>
    ''' Releases the fonts cached by CellFormatting and clears the fields.
    ''' </summary>
    Private Sub Gebiete_Regionen_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If Not _FontBold Is Nothing Then _FontBold.Dispose()
        If Not _FontRegular Is Nothing Then _FontRegular.Dispose()
        _FontBold = Nothing
        _FontRegular = Nothing
    End Sub
End Class
