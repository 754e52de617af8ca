' Shows, adds and removes the protection statuses of one species in a read-only grid, reading and
' writing them as comma-separated lists through the reference editor (`clsReferenzEditor`).
' Nothing is set up until both `Application` and `ReferenzEditor` have been assigned; then
' `InitControl` builds the add menu, the grid's context menu and the two header buttons.
' `RefreshData` rebuilds one shared `DataTable` from the FFH, BNatSchG and per-state "RL" fields
' and binds it to the grid. Every add or remove path reselects the species, writes the changed
' list back, stores it, reloads the grid and raises `DataStored` and `RefreshButtons` to tell the
' host.
Imports System.ComponentModel
Imports System.Data
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraLayout

Namespace DevEx
Public Class ctlReferenzEditArtDataSchutzstatus
    Inherits ctlBase

    ''' <summary>
    ''' Raised after an add or remove has been stored and the grid reloaded.
    ''' </summary>
    Public Event DataStored()
    ''' <summary>
    ''' Raised straight after `DataStored`, so the host can re-check its own buttons.
    ''' </summary>
    Public Event RefreshButtons()

    'Kontextmenü für Grid
    Private Const cCMenu_Add_BNatschG As Integer = 10001
    Private Const cCMenu_Add_FFH As Integer = 10002

    ''' <summary>
    ''' Tag of the grid's context-menu entry that removes the selected rows.
    ''' </summary>
    Private Const cCMenu_RemoveData As Integer = 10003

    ''' <summary>
    ''' Keys that identify the two header buttons in `Root_CustomButtonClick` and in
    ''' `RefreshButtonsIntern`.
    ''' </summary>
    Private Const cKnopf_Add As String = "Hinzufuegen"
    Private Const cKnopf_Remove As String = "Entfernen"

    ''' <summary>
    ''' Passed to the grid as its `RegistryName` on each refresh.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtDataSchutzstatus"

    ''' <summary>
    ''' Set only through the `Application` property, which ignores Nothing, so once assigned it
    ''' stays non-null.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Set only through `ReferenzEditor`, which ignores Nothing.
    ''' </summary>
    Private _RefEditor As clsReferenzEditor = Nothing
    ''' <summary>
    ''' Species whose statuses are shown; may be Nothing, in which case `RefreshData` only disables
    ''' the buttons.
    ''' </summary>
    Private _ArtNode As clsArtNodeData = Nothing

    ''' <summary>
    ''' Created on the first `RefreshData` and reused afterwards; later refreshes only clear its
    ''' rows, so the grid keeps the same source table.
    ''' </summary>
    Private _DataTable As DataTable = Nothing

    ''' <summary>
    ''' Two separate helpers, so that entry lookups by tag in the grid menu and in the add menu
    ''' cannot collide.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New clsContextMenu
    Private ReadOnly _MenuHelferAdd As New clsContextMenu

    ''' <summary>
    ''' Stays Nothing until `ContextMenu_Init` runs; `Root_CustomButtonClick` checks this before
    ''' showing it.
    ''' </summary>
    Private _ContextMenu_Add As DXPopupMenu = Nothing
    Private _ContextMenu_List As DXPopupMenu = Nothing

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

    <Browsable(False)> Public Property ArtNode As clsArtNodeData
        Get
            Return _ArtNode
        End Get
        Set(value As clsArtNodeData)
            _ArtNode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base `Application` member, so callers must use this property to give the control
    ''' its application object.
    ''' </summary>
    <Browsable(False)> Public Shadows Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored, which keeps the earlier object and skips initialisation.
            If value Is Nothing Then Return

            _App = value

            InitControl()
        End Set
    End Property

    <Browsable(False)> Public Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            ' A Nothing value is ignored, like in the `Application` setter.
            If value Is Nothing Then Return
            _RefEditor = value
            InitControl()
        End Set
    End Property

    ''' <summary>
    ''' Called from both property setters; it only acts once both the application and the editor are
    ''' present, so the order in which they are assigned does not matter.
    ''' </summary>
    Public Sub InitControl()
        If _App Is Nothing Then Return
        If _RefEditor Is Nothing Then Return

        ContextMenu_Init()

        Kopfschaltflaechen_Init()
    End Sub

    ''' <summary>
    ''' Creates the add and remove buttons in the `Root` caption; they are enabled or disabled later
    ''' by `RefreshButtonsIntern`.
    ''' </summary>
    Private Sub Kopfschaltflaechen_Init()
        With _App.NetObjects.RessourcenFiles

            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.itm_preview16), "Schutzstatus hinzufügen", cKnopf_Add)
            Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.itm_cancel16), "Ausgewählte Schutzstatus entfernen", cKnopf_Remove)
        End With
    End Sub

    ''' <summary>
    ''' Builds the add menu on the control and the remove menu on the grid. The tag of each add
    ''' entry is what `Menu_Clicked` later parses: the two constants, or a state number from which
    ''' the field name "RL" plus that number is formed.
    ''' </summary>
    Private Sub ContextMenu_Init()
        _ContextMenu_Add = _MenuHelferAdd.MenueAnlegen(Me)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, cCMenu_Add_BNatschG, "BNatSchG", Nothing, "BNatSchG hinzufügen", AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, cCMenu_Add_FFH, "Natura 2000", Nothing, "Natura 2000 hinzufügen", AddressOf Menu_Clicked)

        'Rote Liste
        _MenuHelferAdd.TrennerSetzen(0)
        ' Each red-list entry uses a state number as its tag; the numeric tags on the following
        ' lines follow the same scheme.
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, eBundeslaender.Deutschland, "Rote Liste Deutschland", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.TrennerSetzen(0)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, eBundeslaender.Baden_Wuerttemberg, "Rote Liste Baden-Württemberg", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20002, "Rote Liste Bayern", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20017, "Rote Liste Berlin", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20003, "Rote Liste Brandenburg", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20004, "Rote Liste Bremen", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20005, "Rote Liste Hamburg", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20006, "Rote Liste Hessen", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20007, "Rote Liste Mecklenburg-Vorpommern", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20008, "Rote Liste Niedersachsen", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20009, "Rote Liste Nordrhein-Westfalen", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20010, "Rote Liste Rheinland-Pfalz", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20011, "Rote Liste Saarland", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20012, "Rote Liste Sachsen", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20013, "Rote Liste Sachsen-Anhalt", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, 20014, "Rote Liste Schleswig-Holstein", Nothing, Nothing, AddressOf Menu_Clicked)
        _MenuHelferAdd.EintragAnlegen(_ContextMenu_Add, eBundeslaender.Thüringen, "Rote Liste Thüringen", Nothing, Nothing, AddressOf Menu_Clicked)

        ' Attached to the grid, which opens it itself and raises `ContextMenuOeffnet` first, so
        ' the remove entry can be enabled or disabled there.
        _ContextMenu_List = _MenuHelfer.MenueAnlegen(GridGroupingEx)
        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_RemoveData, "Einträge entfernen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.itm_cancel16), "Ausgewählte Einträge entfernen", AddressOf Menu_Clicked)
        GridGroupingEx.ContextMenuDev = _ContextMenu_List
    End Sub

    ''' <summary>
    ''' Called on each refresh, so changed application settings (grid colours, lines, font and size)
    ''' are applied again.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingEx
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = True

            'InternColumnSelection
            For Each newName In {"FieldName"}
                If Not .ExcludeColumns.Contains(newName) Then .ExcludeColumns.Add(newName)
            Next

            ' Multi-select allows several statuses to be removed at once in `RemoveSelectedItems`.
            .MultiSelect = True
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .IsReadOnly = True
            .AllowUserResizeRows = False
            .AllowUserResizeColumns = True
            .ShowColumnHeaders = True
            .ShowRowHeaders = False
            .SortierenErlaubt = False

            .BildlaufWaagerecht = GridEx.eBildlauf.Immer
            .BildlaufSenkrecht = GridEx.eBildlauf.Immer

            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the table in a fixed order: FFH values, then BNatSchG values, then one block per
    ''' "RL" field. Each value of a comma-separated field becomes its own row, with the field key, a
    ''' caption and the single value. For example, FFH holding "II,IV" gives two rows, both with
    ''' FieldName "FFH" and caption "Natura 2000". Any failure is rethrown wrapped in a message,
    ''' after the cursor has been reset.
    ''' </summary>
    Public Sub RefreshData()
        Dim myRow As DataRow
        Dim lItems As List(Of String)

        Try
            If ReferenzEditor Is Nothing Then Return
            ' With no species, only the buttons are updated; the rows from the previous species
            ' are not cleared.
            If ArtNode Is Nothing Then RefreshButtonsIntern() : Return
            ' The editor must be positioned on this species before its field values can be read;
            ' if that fails, the grid is left as it was.
            If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Return

            If _DataTable Is Nothing Then
                _DataTable = New DataTable

                _DataTable.Columns.Add("FieldName", Type.GetType("System.String"))
                _DataTable.Columns.Add("Schutzstatus", Type.GetType("System.String"))
                _DataTable.Columns.Add("Wert", Type.GetType("System.String"))
            Else
                _DataTable.Rows.Clear()
            End If

            '1. Datentabelle aufbauen
            lItems = ReferenzEditor.Arten_GetValues(clsReferenzEditor.eArtenTables.Arten, "FFH", ",")
            For Each newItem In lItems
                myRow = _DataTable.NewRow
                With myRow
                    .Item("FieldName") = "FFH"
                    .Item("Schutzstatus") = "Natura 2000"
                    .Item("Wert") = newItem
                End With
                _DataTable.Rows.Add(myRow)
            Next

            lItems = ReferenzEditor.Arten_GetValues(clsReferenzEditor.eArtenTables.Arten, "BNatSchG", ",")
            For Each newItem In lItems
                myRow = _DataTable.NewRow
                With myRow
                    .Item("FieldName") = "BNatSchG"
                    .Item("Schutzstatus") = "Bundesnaturschutzgesetz"
                    .Item("Wert") = newItem
                End With
                _DataTable.Rows.Add(myRow)
            Next

            ' Reads every integer from the Baden_Wuerttemberg value up to 20017 as a field "RL"
            ' plus that number; the caption is the state name returned by `GetBundeslandName` for
            ' that number.
            For iBundesland As Integer = eBundeslaender.Baden_Wuerttemberg To 20017
                lItems = ReferenzEditor.Arten_GetValues(clsReferenzEditor.eArtenTables.Arten, "RL" & iBundesland, ",")
                For Each newItem In lItems
                    myRow = _DataTable.NewRow
                    With myRow
                        .Item("FieldName") = "RL" & iBundesland
                        .Item("Schutzstatus") = "Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(iBundesland, eBundeslaender))
                        .Item("Wert") = newItem
                    End With
                    _DataTable.Rows.Add(myRow)
                Next
            Next

            '2. Grid Settings
            SetGridOptions()

            '3. Datentabelle anzeigen
            With GridGroupingEx
                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName
                .BeginUpdate()
                .SetDataSource(_DataTable, False, True)
                ' The key column stays in the data so that remove and double-click can read it,
                ' but it is hidden from view.
                .SpalteSichtbar("FieldName") = False
                .SortColumn("Schutzstatus", False)
            End With

            RefreshButtonsIntern()

        Catch ex As Exception
            Cursor = Cursors.Default
            UseWaitCursor = False
            Throw New Exception("Die Schutzstatus konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)
        Finally
            ' Runs on every exit, so the grid update begun above is always ended and the cursor
            ' always reset.
            GridGroupingEx.EndUpdate(True)
            GridGroupingEx.Refresh()

            Cursor = Cursors.Default
            UseWaitCursor = False
        End Try
    End Sub

    ''' <summary>
    ''' The buttons are enabled only when there is a species, its taxon status is not
    ''' `TaxaUngueltig`, and the editor allows editing it.
    ''' </summary>
    Private Sub RefreshButtonsIntern()
        Dim bEnabled As Boolean

        bEnabled = True
        If ArtNode Is Nothing Then
            bEnabled = False
        Else
            If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then bEnabled = False
            If bEnabled Then bEnabled = ReferenzEditor.Arten_CanEdit(ArtNode, False)
        End If

        Kopfschaltflaechen.Freigeben(Root, cKnopf_Add, bEnabled)
        Kopfschaltflaechen.Freigeben(Root, cKnopf_Remove, bEnabled)

        Root.Text = "Schutzstatus"

        ' The sync icon appears in the caption only when "Flag_Sync" reads "0", "nein" or "False";
        ' any other value removes it.
        Select Case ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.Arten, "Flag_Sync", eBundeslaender.Deutschland)
            Case "0", "nein", "False"
                Root.CaptionImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.nat_sync16)
            Case Else
                Root.CaptionImageOptions.Image = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Takes the entry number either from the menu item's Tag or, when given, from `sTag`, and
    ''' returns if it is not numeric. A number inside the state range adds to the field "RL" plus
    ''' that number; the three constants add BNatSchG or FFH, or remove the selection.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
        Dim myTag As Object = Nothing
        Dim myItem As DXMenuItem

        If sTag.Trim = "" Then
            myItem = TryCast(sender, DXMenuItem)
            If myItem IsNot Nothing Then myTag = myItem.Tag
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(myTag) Then Return
        Else
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Return
            myTag = sTag
        End If

        ' Lets the closing menu repaint before the dialog or the confirmation opens.
        System.Windows.Forms.Application.DoEvents()

        For i As Integer = eBundeslaender.Baden_Wuerttemberg To 20017
            If CInt(myTag) = i Then AddSchutzstatus("RL" & i)
        Next

        Select Case CInt(myTag)
            Case cCMenu_Add_BNatschG : AddSchutzstatus("BNatSchG")
            Case cCMenu_Add_FFH : AddSchutzstatus("FFH")
            Case cCMenu_RemoveData : RemoveSelectedItems()
        End Select
    End Sub

    ''' <summary>
    ''' Opens a search list of the allowed values for `FieldName` and merges the chosen ones into
    ''' the species' current list without duplicates. When the field allows exactly one value,
    ''' single selection is forced and the old list is cleared first, so the choice replaces it. For
    ''' example, "A, B" plus a selection of "B, C" gives "A, B, C".
    ''' </summary>
    Private Sub AddSchutzstatus(FieldName As String)
        Dim lItems As List(Of String)

        Using frm As New frmListSearch("", "")
            ' The early returns leave the `Using` block, so the dialog is still disposed, and
            ' nothing is stored.
            If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then Return
            If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Return
            If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Return

            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            _App.NetObjects.Functions.SetStyle_ListSearch(frm, _App)

            With frm
                .Datatable = ReferenzEditor.Arten_GetValidValuesSchutzStatusDataTable(FieldName)
                .HeaderTitle = "Schutzstatus hinzufügen (" & FieldName & ")"
                .Text = _App.Version.AppTitle
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Kuerzel")
                .VisibleColumns.Add("Wert")
                .ColumnCaptions.Add("Kuerzel", "Kürzel")
                .SearchIndexColumn = True
                ' The count is taken from the allowed-value table, so "1" means the field holds at
                ' most one value.
                If ReferenzEditor.Arten_GetValidValuesSchutzStatusCount(FieldName) = 1 Then 'Ein bestimmter Wert
                    .MultiSelect = False
                Else
                    .MultiSelect = True
                End If
            End With

            UseWaitCursor = False
            Cursor = Cursors.Default
            If frm.ShowDialog(Me) = DialogResult.OK Then

                ' An OK with nothing selected stores nothing and skips the refresh.
                If frm.SelectedValues.Count = 0 Then Return

                lItems = ReferenzEditor.Arten_GetValues(clsReferenzEditor.eArtenTables.Arten, FieldName, ",")
                If ReferenzEditor.Arten_GetValidValuesSchutzStatusCount(FieldName) = 1 Then 'Nur ein Wert erlaubt!
                    lItems.Clear()
                End If

                For Each sValue As String In frm.SelectedValues
                    If Not lItems.Contains(sValue) Then lItems.Add(sValue)
                Next
                ' Written with ", " as separator, while reading splits on "," only.
                ReferenzEditor.Arten_SetValues(clsReferenzEditor.eArtenTables.Arten, FieldName, lItems, ", ")
            End If
        End Using

        ' Reached after the dialog closes, whether or not OK was chosen, and persists the species
        ' row before the grid is reloaded.
        ReferenzEditor.Arten_Store(clsReferenzEditor.eArtenTables.Arten, eBundeslaender.Deutschland)

        RefreshData()
        RaiseEvent DataStored()
        RaiseEvent RefreshButtons()

        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Asks for confirmation, with a singular or plural wording, and then removes each selected
    ''' row's value from its own field. The field list is read again for every row, so two selected
    ''' rows of the same field are both taken out. Nothing happens when no row is selected.
    ''' </summary>
    Private Sub RemoveSelectedItems()
        Dim sFieldName As String

        Dim lItems As New List(Of String)
        If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then Return
        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Return
        If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Return

        Select Case GridGroupingEx.AnzahlAusgewaehlt
            Case 0
                Return
            Case 1
                If clsTaskDialog.ZeigeMeldung(Nothing, "Schutzstatus entfernen?", "Möchten Sie den ausgewählten Schutzstatus wirklich entfernen?",
                                              _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Return
            Case Else
                If clsTaskDialog.ZeigeMeldung(Nothing, "Schutzstatus entfernen?", "Möchten Sie die ausgewählten Schutzstatus wirklich entfernen?",
                                              _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Return
        End Select

        For Each myRow In GridGroupingEx.AusgewaehlteZeilen
            ' Taken from the hidden key column set in `RefreshData`, so each row is written back
            ' to the field it came from.
            sFieldName = CType(myRow.Item("FieldName"), String)

            lItems = ReferenzEditor.Arten_GetValues(clsReferenzEditor.eArtenTables.Arten, sFieldName, ",")
            If lItems.Contains(CType(myRow.Item("Wert"), String)) Then
                lItems.Remove(CType(myRow.Item("Wert"), String))
            End If

            ReferenzEditor.Arten_SetValues(clsReferenzEditor.eArtenTables.Arten, sFieldName, lItems, ", ")
        Next

        ReferenzEditor.Arten_Store(clsReferenzEditor.eArtenTables.Arten, eBundeslaender.Deutschland)

        RefreshData()
        RaiseEvent DataStored()
        RaiseEvent RefreshButtons()
    End Sub

    ''' <summary>
    ''' The add button opens the add menu at the mouse position; the remove button runs the same
    ''' removal as the grid's context menu.
    ''' </summary>
    Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_Add
                If _ContextMenu_Add Is Nothing Then Return
                MenuAddVorbereiten()
                _ContextMenu_Add.ShowPopup(Me, PointToClient(MousePosition))
            Case cKnopf_Remove
                RemoveSelectedItems()
        End Select
    End Sub

    ''' <summary>
    ''' Enables or disables each add entry by the same rule as the header buttons, just before the
    ''' menu is shown.
    ''' </summary>
    Private Sub MenuAddVorbereiten()
        Dim bEnabled As Boolean

        bEnabled = True
        If ArtNode Is Nothing Then
            bEnabled = False
        Else
            If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then bEnabled = False
            If bEnabled Then bEnabled = ReferenzEditor.Arten_CanEdit(ArtNode, False)
        End If

        _MenuHelferAdd.Eintrag(cCMenu_Add_BNatschG).Enabled = bEnabled
        _MenuHelferAdd.Eintrag(cCMenu_Add_FFH).Enabled = bEnabled
        For i As Integer = eBundeslaender.Baden_Wuerttemberg To 20017
            _MenuHelferAdd.Eintrag(i).Enabled = bEnabled
        Next
    End Sub

    Private Sub GridGroupingEx_ContextMenuOeffnet(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridGroupingEx.ContextMenuOeffnet
        Dim bEnabled As Boolean

        bEnabled = True
        If ArtNode Is Nothing Then
            bEnabled = False
        Else
            If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then bEnabled = False
            If bEnabled Then bEnabled = ReferenzEditor.Arten_CanEdit(ArtNode, False)
        End If

        ' Remove is offered only when at least one row is selected and the species may be edited.
        _MenuHelfer.Eintrag(cCMenu_RemoveData).Enabled = GridGroupingEx.AnzahlAusgewaehlt > 0 And bEnabled
    End Sub

    ''' <summary>
    ''' Passes the selected rows' field keys as the field name, so a double-click reopens the add
    ''' dialog for that row's category.
    ''' </summary>
    Private Sub GridGroupingEx_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        AddSchutzstatus(GridGroupingEx.SelectedValues("FieldName", "|", False))
    End Sub
End Class
End Namespace
