' Lists the journal entries of the current Ort for one journal type (Gefaehrung, Konflikt or
' Massnahme) in a grouping grid, and lets the user add, edit, delete and export them. Setting
' Application stores the app, clears Ort and calls InitForm, which sets up the grid, builds the
' context menu and loads the button icons. The host then assigns Ort and calls RefreshGrid to load
' the type's table and RefreshButtons to enable the toolbar. Toolbar buttons, the context menu and
' a double click all lead into AddNewItem, EditData and the delete loop, each of which reloads the
' grid after a change. Adding and deleting require CanEdit, whereas editing opens the dialog
' read-only when CanEdit is false, and ItemAdded and ItemDeleted tell the host about changes.
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Tools

Public Class Gebiete_Journal
    ''' <summary>
    ''' Used as the grid's RegistryName and as the settings section for the last export file; the
    ''' grid's RegistryType carries the journal type alongside it.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Gebiete_Journal"
    '
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' The field initializer does not run the property setter, so tooltips and heading keep their
    ''' designer values until ID_JournalTyp is assigned.
    ''' </summary>
    Private _ID_JournalTyp As clsEnums.eOrtJournalType = clsEnums.eOrtJournalType.Gefaehrung
    '
    Private WithEvents _ContextMenu As ContextMenuStrip
    ''' <summary>
    ''' Raised only after a confirmed add, once the grid has been reloaded and the new entry
    ''' selected.
    ''' </summary>
    Public Event ItemAdded()
    ''' <summary>
    ''' Raised after the delete loop and the grid reload, even if some selected rows had an empty
    ''' GUID and were skipped.
    ''' </summary>
    Public Event ItemDeleted()
    ''' <summary>
    ''' Each id is passed to AddToolStripMenuItem both as a string key and as a number; the Opening
    ''' handler finds items by the string key, and Menu_Clicked compares the item Tag against these
    ''' numbers.
    ''' </summary>
    Private Const cCMenu_AddNew As Integer = 200001
    Private Const cCMenu_Edit As Integer = 200002
    Private Const cCMenu_Delete As Integer = 200003
    '
    Public Property ID_JournalTyp As clsEnums.eOrtJournalType
        Get
            Return _ID_JournalTyp
        End Get
        Set(value As clsEnums.eOrtJournalType)
            ' The Select below relabels the toolbar and heading for the new type; a value outside
            ' the three cases leaves the previous texts in place.
            _ID_JournalTyp = value
            Select Case _ID_JournalTyp
                Case clsEnums.eOrtJournalType.Gefaehrung
                    cmdJournal_Add.ToolTipTitle = "Neue Gefährung hinzufügen"
                    cmdJournal_Delete.ToolTipTitle = "ausgewählte Gefährung(en) löschen"
                    cmdJournal_Edit.ToolTipTitle = "ausgewählte Gefährung bearbeiten"
                    '
                    HeaderMain.Values.Heading = "Gefährungen"
                Case clsEnums.eOrtJournalType.Konflikt
                    cmdJournal_Add.ToolTipTitle = "Neuen Konflikt hinzufügen"
                    cmdJournal_Delete.ToolTipTitle = "ausgewählte Konflikt(e) löschen"
                    cmdJournal_Edit.ToolTipTitle = "ausgewählten Konflikt bearbeiten"
                    '
                    HeaderMain.Values.Heading = "Konflikte"
                Case clsEnums.eOrtJournalType.Massnahme
                    cmdJournal_Add.ToolTipTitle = "Neue Maßnahme hinzufügen"
                    cmdJournal_Delete.ToolTipTitle = "ausgewählte Maßnahme(n) löschen"
                    cmdJournal_Edit.ToolTipTitle = "ausgewählte Maßnahme bearbeiten"
                    '
                    HeaderMain.Values.Heading = "Maßnahmen"
            End Select
            '
            GridGroupingEx.RegistryType = CStr(ID_JournalTyp)
        End Set
    End Property

    Public Property IsToolbarVisible As Boolean
        Get
            Return HeaderMain.Visible
        End Get
        Set(value As Boolean)
            HeaderMain.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' False while there is no Ort or its GUID is empty (not yet saved); otherwise the decision is
    ''' passed to Ort.CanEdit with an empty string argument.
    ''' </summary>
    Private ReadOnly Property CanEdit As Boolean
        Get
            If (Ort Is Nothing) Then
                Return False
            ElseIf (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Ort.GUID_Ort)) Then
                Return False
            Else
                Return Ort.CanEdit("")
            End If
        End Get
    End Property

    Public Property Selected_GUID() As String
        Get
            ' Only the first selected record counts; with several selected, the others are
            ' ignored.
            If (GridGroupingEx.Table.SelectedRecords.Count = 0) Then
                Return ""
            Else
                ' NZ supplies an empty string when the GUID field has no value.
                Return NZ(GridGroupingEx.Table.SelectedRecords(0).Record.GetData().Item("GUID_GeometrieJournal"), "").ToString
            End If
        End Get
        Set(value As String)
            ' Matching is trimmed and case-insensitive, so " ABC " selects a row whose GUID is
            ' "abc". A blank value changes nothing; when no row matches, the first record is
            ' selected instead, and an empty grid stays unselected.
            Try
                If (value.Trim = "") Then Exit Property
                '
                For i As Integer = 0 To GridGroupingEx.Table.Records.Count - 1
                    If (NZ(GridGroupingEx.Table.Records(i).Item("GUID_GeometrieJournal"), "").ToString.Trim.ToLower = value.Trim.ToLower) Then
                        GridGroupingEx.Table.SelectedRecords.Clear()
                        GridGroupingEx.Table.SelectedRecords.Add(GridGroupingEx.Table.Records(i))
                        Exit Property
                    End If
                Next
                '
                If (GridGroupingEx.Table.Records.Count > 0) Then
                    GridGroupingEx.Table.SelectedRecords.Clear()
                    GridGroupingEx.Table.SelectedRecords.Add(GridGroupingEx.Table.Records(0))
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Ort is cleared, so CanEdit returns False and RefreshGrid does nothing until the host
            ' assigns an Ort that fits the new application.
            _App = value
            '
            Ort = Nothing
            '
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Setting Ort does not reload anything; the host must call RefreshGrid and RefreshButtons
    ''' afterwards.
    ''' </summary>
    Public Property Ort As clsOrt

    Private Sub InitForm()
        ' Without an application there are no titles, colours, fonts or icons to apply, so the
        ' whole setup is skipped.
        If (_App Is Nothing) Then Exit Sub
        '
        With GridGroupingEx
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .RegistryType = CStr(ID_JournalTyp)
            ' The grid is display-only; all changes go through the edit dialog or the delete path.
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            '
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            '
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .AlternatingRowColor = _App.System.AlternatingRowColor
            '
            .ExcludeColumns.Add("GUID_Ort")
            .ExcludeColumns.Add("ID_JournalTyp")
            .ExcludeColumns.Add("ID_Status_Massnahme")
            .ExcludeColumns.Add("ID_DetailTyp")
            '
            .ColumnCaptions_Set("Datum_Ende", "Datum (bis)")
            .ColumnCaptions_Set("Kosten_Massnahme", "Kosten der Maßnahme")
            .ColumnCaptions_Set("Status_Massnahme", "Status der Maßnahme")
            .ColumnCaptions_Set("Beschreibung", "Bezeichnung")
            .ColumnCaptions_Set("Detail-Typ", "Detail-Typ")
            .ColumnCaptions_Set("GUID_GeometrieJournal", "GUID_GeometrieJournal")
            '
            .IsUseInternColumnSelection = True
            .IsUseInternColumnRemove = True
        End With
        '
        ContextMenu_Init()
        '
        cmdJournal_Add.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Add_16x16)
        cmdJournal_Delete.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete)
        cmdJournal_Edit.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Edit_16x16)
        cmdJournal_ExportXLS.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Excel2013_16x16)
    End Sub

    Private Sub ContextMenu_Init()
        ' A new ContextMenuStrip is built on each InitForm call, and because the field is
        ' WithEvents the Opening handler moves to the new strip.
        Dim oControls As New clsControls
        '
        _ContextMenu = New ContextMenuStrip
        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        '
        oControls.AddToolStripMenuItem(_ContextMenu, cCMenu_AddNew.ToString, "Eintrag hinzufügen", cCMenu_AddNew, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Form_Add_16x16), "Eintrag hinzufügen...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        oControls.AddToolStripMenuItem(_ContextMenu, cCMenu_Edit.ToString, "Eintrag bearbeiten", cCMenu_Edit, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Form_Edit_16x16), "Eintrag bearbeiten...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        oControls.AddToolStripMenuItem(_ContextMenu, cCMenu_Delete.ToString, "Eintrag löschen", cCMenu_Delete, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete), "Eintrag löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        '
        GridGroupingEx.ContextMenuStrip = _ContextMenu
    End Sub

    Public Sub RefreshButtons()
        ' Add, delete and edit are switched on or off together; the export button is not touched
        ' and stays usable.
        Dim bCanEdit As Boolean = CanEdit
        '
        If (bCanEdit) Then
            cmdJournal_Add.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdJournal_Delete.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdJournal_Edit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdJournal_Add.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdJournal_Delete.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdJournal_Edit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        End If
    End Sub

    Private Sub SetGridOptions()
        ' The view options are read again on every refresh, so changed settings show without
        ' another InitForm.
        If (_App Is Nothing) Then Exit Sub
        '
        With GridGroupingEx
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    Public Sub RefreshGrid()
        ' Without an Ort there is no data source, and the grid keeps whatever it showed before.
        If (Ort Is Nothing) Then Exit Sub
        '
        SetGridOptions()
        '
        With GridGroupingEx
            .IsReadOnly = True
            .RegistryType = CStr(ID_JournalTyp)
            ' BeginUpdate is paired with EndUpdate below, which runs for every case, including
            ' Case Else, where the data source stays unchanged.
            .BeginUpdate()
        End With
        '
        Select Case ID_JournalTyp
            Case clsEnums.eOrtJournalType.Gefaehrung
                ' Each case binds the first table of the dataset that the Ort returns for that
                ' journal type.
                Call GridGroupingEx.SetDataSource(Ort.Gefaehrdungen(False).Tables(0), False, True)
            Case clsEnums.eOrtJournalType.Konflikt
                Call GridGroupingEx.SetDataSource(Ort.Konflikte(False).Tables(0), False, True)
            Case clsEnums.eOrtJournalType.Massnahme
                Call GridGroupingEx.SetDataSource(Ort.Massnahmen(False).Tables(0), False, True)
            Case Else '
                ' nichts tun...
        End Select
        '
        GridGroupingEx.EndUpdate(True)
        GridGroupingEx.Refresh()
    End Sub

    Public Sub AddNewItem()
        ' CanEdit already rejects an unsaved Ort, so only a saved Ort with edit rights gets this
        ' far.
        If (Not CanEdit) Then Exit Sub
        '
        If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Ort.GUID_Ort)) Then
            MessageBox.Show("Dieser Ort wurde noch nicht gespeichert." & vbNewLine &
                            "Sie müssen den Ort zunächst speichern, bevor Sie Änderungen an dessen Einträgen vornehmen können.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Exit Sub
        End If
        '
        Dim fEdit As New frmEditJournalItem(_App, "")
        '
        With fEdit
            .Application = _App
            .GUID_Ort = Ort.GUID_Ort
            .ID_JournalTyp = ID_JournalTyp
            .IsReadOnly = Not CanEdit
        End With
        '
        If (fEdit.ShowDialog(Me) = DialogResult.OK) Then
            ' The grid has to be reloaded before selecting, because the new entry only appears in
            ' the grid's records after the reload.
            RefreshGrid()
            Selected_GUID = fEdit.GUID_GeometrieJournal
            '
            fEdit.Dispose()
            fEdit = Nothing
            '
            RaiseEvent ItemAdded()
        Else
            ' The dialog is disposed on every path, whether the user confirmed or cancelled.
            fEdit.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Does not check CanEdit; when editing is not allowed, the dialog opens read-only so the entry
    ''' can still be viewed. Ort must be set, because its GUID is passed to the dialog.
    ''' </summary>
    Private Sub EditData(GUID_GeometrieJournal As String)
        Dim fEdit As New frmEditJournalItem(_App, GUID_GeometrieJournal)
        '
        With fEdit
            .Application = _App
            .GUID_Ort = Ort.GUID_Ort
            .ID_JournalTyp = ID_JournalTyp
            .IsReadOnly = Not CanEdit
        End With
        '
        If (fEdit.ShowDialog(Me) = DialogResult.OK) Then
            ' The grid is reloaded only on OK; the dialog is disposed in both cases.
            RefreshGrid()
        End If
        fEdit.Dispose()
    End Sub

    Private Sub DeleteData(sGUID As String)
        ' Nothing is deleted for an Ort without a GUID. The grid is not refreshed here, so callers
        ' reload it once after their loop.
        If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Ort.GUID_Ort)) Then Exit Sub
        '
        Dim oJournal As New clsOrtJournalData(_App, sGUID)
        oJournal.Delete()
    End Sub

    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim oTag As Object = Nothing
        '
        Dim sGUID As String
        '
        Dim oItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If (oItem IsNot Nothing) Then
            oTag = oItem.Tag
        End If
        '
        If (Not IsNumber(oTag)) Then Exit Sub
        '
        Select Case CInt(oTag)
            Case cCMenu_AddNew
                Call AddNewItem()
            Case cCMenu_Edit
                ' Reads SelectedRecords(0) without a count check, relying on the Opening handler
                ' enabling Edit only when exactly one row is selected.
                sGUID = NZ(GridGroupingEx.Table.SelectedRecords(0).Record.GetData().Item("GUID_GeometrieJournal"), "").ToString
                If (sGUID.Trim = "") Then Exit Sub
                Call EditData(sGUID)

            ' Follows the same steps as DeleteSelectedItems: permission check, confirmation,
            ' delete each GUID, one reload, then the event.
            Case cCMenu_Delete
                If (Not CanEdit) Then Exit Sub
                If (GridGroupingEx.Table.SelectedRecords.Count = 0) Then Exit Sub
                '
                Select Case GridGroupingEx.Table.SelectedRecords.Count
                    Case 1
                        If (MessageBox.Show("Möchten Sie den markierten Eintrag löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes) Then Exit Sub
                    Case Else
                        If (MessageBox.Show("Möchten Sie alle markierten Einträge löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes) Then Exit Sub
                End Select
                '
                For i As Integer = 0 To GridGroupingEx.Table.SelectedRecords.Count - 1
                    sGUID = NZ(GridGroupingEx.Table.SelectedRecords(i).Record.GetData().Item("GUID_GeometrieJournal"), "").ToString
                    If (sGUID.Trim <> "") Then
                        Call DeleteData(sGUID)
                    End If
                Next
                '
                Call RefreshGrid()
                RaiseEvent ItemDeleted()
        End Select
    End Sub

    Public Sub EditSelectedItem()
        ' With several rows selected, only the first one is opened.
        If (GridGroupingEx.Table.SelectedRecords.Count = 0) Then Exit Sub
        '
        Dim sGUID As String = NZ(GridGroupingEx.Table.SelectedRecords(0).Record.GetData().Item("GUID_GeometrieJournal"), "").ToString
        '
        If (sGUID.Trim = "") Then Exit Sub
        Call EditData(sGUID)
    End Sub

    Public Sub DeleteSelectedItems()
        ' Same confirmation and delete loop as the context-menu Delete case, for callers outside
        ' the menu.
        If (Not CanEdit) Then Exit Sub
        If (GridGroupingEx.Table.SelectedRecords.Count = 0) Then Exit Sub
        '
        Dim sGUID As String
        '
        Select Case GridGroupingEx.Table.SelectedRecords.Count
            Case 1
                If (MessageBox.Show("Möchten Sie den markierten Eintrag löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes) Then Exit Sub
            Case Else
                If (MessageBox.Show("Möchten Sie alle markierten Einträge löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes) Then Exit Sub
        End Select
        '
        For i As Integer = 0 To GridGroupingEx.Table.SelectedRecords.Count - 1
            sGUID = NZ(GridGroupingEx.Table.SelectedRecords(i).Record.GetData().Item("GUID_GeometrieJournal"), "").ToString
            If (sGUID.Trim <> "") Then
                Call DeleteData(sGUID)
            End If
        Next
        '
        Call RefreshGrid()
        RaiseEvent ItemDeleted()
    End Sub

    Private Sub _ContextMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        ' Add needs edit rights; Edit needs exactly one selected row, whatever CanEdit says;
        ' Delete needs edit rights and at least one selected row.
        _ContextMenu.Items(cCMenu_AddNew.ToString).Enabled = CanEdit
        _ContextMenu.Items(cCMenu_Edit.ToString).Enabled = (GridGroupingEx.Table.SelectedRecords.Count = 1)
        _ContextMenu.Items(cCMenu_Delete.ToString).Enabled = CanEdit AndAlso (GridGroupingEx.Table.SelectedRecords.Count > 0)
        '
        Select Case ID_JournalTyp
            Case clsEnums.eOrtJournalType.Gefaehrung
                _ContextMenu.Items(cCMenu_AddNew.ToString).Text = "Gefährdung hinzufügen"
                _ContextMenu.Items(cCMenu_Delete.ToString).Text = "Gefährdung(en) löschen"
                '
                If (Not CanEdit) Then
                    _ContextMenu.Items(cCMenu_Edit.ToString).Text = "Gefährdung anzeigen"
                Else
                    _ContextMenu.Items(cCMenu_Edit.ToString).Text = "Gefährdung bearbeiten"
                End If
            Case clsEnums.eOrtJournalType.Konflikt
                _ContextMenu.Items(cCMenu_AddNew.ToString).Text = "Konflikt hinzufügen"
                _ContextMenu.Items(cCMenu_Delete.ToString).Text = "Konflikt(e) löschen"
                '
                If (Not CanEdit) Then
                    _ContextMenu.Items(cCMenu_Edit.ToString).Text = "Konflikt anzeigen"
                Else
                    _ContextMenu.Items(cCMenu_Edit.ToString).Text = "Konflikt bearbeiten"
                End If
            Case clsEnums.eOrtJournalType.Massnahme
                _ContextMenu.Items(cCMenu_AddNew.ToString).Text = "Maßnahme hinzufügen"
                _ContextMenu.Items(cCMenu_Delete.ToString).Text = "Maßnahme(n) löschen"
                '
                If (Not CanEdit) Then
                    _ContextMenu.Items(cCMenu_Edit.ToString).Text = "Maßnahme anzeigen"
                Else
                    _ContextMenu.Items(cCMenu_Edit.ToString).Text = "Maßnahme bearbeiten"
                End If
        End Select
    End Sub

    Public Sub ExportToXLSX()
        Dim sFilename As String = ""
        Dim sTitle As String = ""
        '
        If (GridGroupingEx.Table.Records.Count = 0) Then Exit Sub
        '
        Select Case ID_JournalTyp
            Case clsEnums.eOrtJournalType.Gefaehrung
                sTitle = "Gefährungen"
                ' Each type stores its last export file under its own key in the cRegistryName
                ' section. Filter index 1 selects the .xlsx entry, and the last argument is the
                ' suggested file name.
                sFilename = _App.ShowSaveFileDialog("Daten speichern", Me.cRegistryName, "LastJournalExportXLSFileGefaehrdungen", "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods", 1, ".xlsx", "Gefährdungen.xlsx")
            Case clsEnums.eOrtJournalType.Konflikt
                sTitle = "Konflikte"
                sFilename = _App.ShowSaveFileDialog("Daten speichern", Me.cRegistryName, "LastJournalExportXLSFileKonflikte", "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods", 1, ".xlsx", "Konflikte.xlsx")
            Case clsEnums.eOrtJournalType.Massnahme
                sTitle = "Maßnahmen"
                sFilename = _App.ShowSaveFileDialog("Daten speichern", Me.cRegistryName, "LastJournalExportXLSFileMassnahmen", "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods", 1, ".xlsx", "Maßnahmen.xlsx")
        End Select
        '
        GridGroupingEx.ExportToXLSX(sFilename, sTitle)
    End Sub

    Private Sub GridGroupingControl_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingEx.QueryCellStyleInfo
        ' Only summary cells (top-level and nested) are changed here; ordinary cells keep their
        ' normal style.
        If e.TableCellIdentity.TableCellType = GridTableCellType.TableSummaryCell Or e.TableCellIdentity.TableCellType = GridTableCellType.NestedTableSummaryCell Then
            If (e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType = System.Type.GetType("System.DateTime")) Then
                e.Style.Format = "dd/MM/yyyy"
                e.Handled = True
            ElseIf (e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType = System.Type.GetType("System.Date")) Then
                e.Style.Format = "dd/MM/yyyy"
                e.Handled = True
            ElseIf (e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType = System.Type.GetType("System.Guid")) Then
                ' For a Guid, the "B" format specifier writes the hyphenated digits inside braces.
                e.Style.Format = "B"
                e.Handled = True
            Else
                ' Summary cells of any other type are also marked handled, without a format.
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub GridGroupingEx_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        ' Opens the first selected entry. Since EditData checks no rights, a double click also
        ' lets a read-only user view the entry.
        If (GridGroupingEx.Table.SelectedRecords.Count = 0) Then Exit Sub
        '
        Dim sGUID As String = NZ(GridGroupingEx.Table.SelectedRecords(0).Record.GetData().Item("GUID_GeometrieJournal"), "").ToString
        '
        If (sGUID.Trim = "") Then Exit Sub
        Call EditData(sGUID)
    End Sub

    Private Sub cmdJournal_Add_Click(sender As Object, e As EventArgs) Handles cmdJournal_Add.Click
        ' RefreshButtons only runs when the host calls it, so each button checks CanEdit again
        ' before acting.
        If (Not CanEdit) Then Exit Sub
        Call AddNewItem()
    End Sub

    Private Sub cmdJournal_Edit_Click(sender As Object, e As EventArgs) Handles cmdJournal_Edit.Click
        ' Unlike a double click or the context menu, the toolbar edit button refuses to open
        ' anything without edit rights.
        If (Not CanEdit) Then Exit Sub
        Call EditSelectedItem()
    End Sub

    Private Sub cmdJournal_Delete_Click(sender As Object, e As EventArgs) Handles cmdJournal_Delete.Click
        If (Not CanEdit) Then Exit Sub
        Call DeleteSelectedItems()
    End Sub

    Private Sub cmdJournal_ExportXLS_Click(sender As Object, e As EventArgs) Handles cmdJournal_ExportXLS.Click
        ' Export needs no edit rights.
        ExportToXLSX()
    End Sub

    Private Sub GridGroupingEx_QueryCellFormattedText(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridCellTextEventArgs) Handles GridGroupingEx.QueryCellFormattedText
        Dim oRow As GridRecordRow
        Dim oCellIdentity As GridTableCellStyleInfoIdentity
        Dim dValue As Double
        Dim sColumn As String = ""
        '
        If (e.Style.CellType.Trim.ToLower = "ColumnHeaderCell".ToLower) Then Exit Sub
        If (e.Style.CellType.Trim.ToLower = "FilterBarCell".ToLower) Then Exit Sub
        '
        oCellIdentity = DirectCast(e.Style.CellIdentity, GridTableCellStyleInfoIdentity)
        '
        If (oCellIdentity.DisplayElement.GetType.Name.Trim.ToLower = "GridFilterBarRow".ToLower) Then Exit Sub
        If (oCellIdentity.DisplayElement.GetType.Name.Trim.ToLower = "GridColumnHeaderRow".ToLower) Then Exit Sub
        '
        Select Case oCellIdentity.DisplayElement.GetType.Name.Trim.ToLower
            Case "GridRecordRow".ToLower
                oRow = DirectCast(oCellIdentity.DisplayElement, GridRecordRow)
                If (oRow Is Nothing) Then Exit Sub
                ' Summary rows of the record type are skipped, so only data rows are formatted.
                If (oRow.Kind = DisplayElementKind.Summary) Then Exit Sub
                '
                If (Not (oCellIdentity.Column) Is Nothing) Then
                    sColumn = oCellIdentity.Column.Name.Trim.ToLower
                End If
                '
                Select Case sColumn
                    ' Only the cost column is rewritten; every other column keeps the grid's own
                    ' text, because Handled stays False.
                    Case "Kosten_Massnahme".ToLower
                        ' The value comes from the underlying record, not the displayed text, and
                        ' a missing value becomes 0.
                        dValue = CDbl_DE((NZ(oRow.ParentRecord(oCellIdentity.Column.Name), 0)))
                        If (dValue > 0.0) Then
                            ' German culture with "0.00" gives a comma decimal and no thousands
                            ' separator: 1234.5 shows as "1234,50 €". Zero, negative and missing
                            ' costs show as an empty cell.
                            e.Text = dValue.ToString("0.00", System.Globalization.CultureInfo.CreateSpecificCulture("de-DE")) & " €"
                            '
                            e.Handled = True
                        Else
                            e.Text = ""
                            e.Handled = True
                        End If
                        '
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' When the grid raises its own RefreshGrid event, the data is loaded again from the current
    ''' Ort.
    ''' </summary>
    Private Sub GridGroupingEx_RefreshGrid() Handles GridGroupingEx.RefreshGrid
        Call RefreshGrid()
    End Sub
End Class
