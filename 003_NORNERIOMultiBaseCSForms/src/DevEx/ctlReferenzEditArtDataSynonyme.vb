' Shows the synonyms (alternative spellings) of one ArtNode record in a read-only grid, and lets
' the user add, edit and remove them. All synonyms live in a single pipe-separated field
' "Synonyme" of table tabArt_allg. Each change reads that list, changes it, writes it back with
' Arten_SetValues and saves it with Arten_Store. It then reloads the grid through RefreshData and
' raises RefreshButtons. Application and ReferenzEditor must both be set before the menu and
' header buttons exist, and ArtNode must be set before any data loads.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Data

Namespace DevEx
Public Class ctlReferenzEditArtDataSynonyme
    Inherits ctlBase

#Region "Interne Variablen"
    ''' <summary>
    ''' Passed to the grid as its RegistryName on every RefreshData.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtDataSynonyme"

    Private _App As clsApplication
    ''' <summary>
    ''' Gives access to the stored record. Every data method first calls Arten_SetItem with
    ''' ArtNode.ID_Art so that the following get, set and store calls work on that record.
    ''' </summary>
    Private _RefEditor As clsReferenzEditor = Nothing

    ''' <summary>
    ''' Created with a single "Synonym" column on the first RefreshData. Later refreshes clear and
    ''' refill the same table instead of creating a new one.
    ''' </summary>
    Private _DataTable As DataTable = Nothing
    ''' <summary>
    ''' Keeps the created context menu entries so GridGroupingEx_ContextMenuOeffnet can look them up
    ''' by their integer ids and enable or disable them.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New clsContextMenu
    Private _ContextMenu_List As DXPopupMenu = Nothing

    ''' <summary>
    ''' Raised after every successful add, edit or remove, so the hosting code can update its own
    ''' buttons.
    ''' </summary>
    Public Event RefreshButtons()

    'Kopfschalfläche
    Private Const cKnopf_Add As String = "Hinzufuegen"
    ''' <summary>
    ''' String keys that Root_CustomButtonClick uses to tell the two header buttons apart.
    ''' </summary>
    Private Const cKnopf_Remove As String = "Entfernen"

    'Kontextmenü
    Private Const cCMenu_EditData As Integer = 1001
    ''' <summary>
    ''' Integer ids of the context menu entries. Menu_Clicked converts the clicked tag back to an
    ''' integer and compares it with these.
    ''' </summary>
    Private Const cCMenu_RemoveData As Integer = 1002

#End Region

#Region "Properties"


    ''' <summary>
    ''' Supplies ID_Art for Arten_SetItem and is passed to Arten_CanEdit. RefreshData does nothing
    ''' while it is Nothing.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    Public Property ArtNode As clsArtNodeData = Nothing

        <ComponentModel.Browsable(False)>
        Public Property Application As clsApplication
            Get
                Return _App
            End Get
            Set(value As clsApplication)
                ' A Nothing value is ignored, so the previous application stays in place.
                If value Is Nothing Then Exit Property
                _App = value
                ' InitControl only builds anything once the reference editor is also set, so
                ' either setter may be assigned first.
                InitControl()
            End Set
        End Property

        <ComponentModel.Browsable(False)>
        Public Property ReferenzEditor As clsReferenzEditor
            Get
                Return _RefEditor
            End Get
            Set(value As clsReferenzEditor)
                If value Is Nothing Then Exit Property
                _RefEditor = value
                ' Same as the Application setter: initialisation happens only once both values are
                ' present.
                InitControl()
            End Set
        End Property


#End Region

#Region "Initialisierung"
    Public Sub New()
        ' Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

#End Region

#Region "Öffentliche Subs und Funktionen"

    ''' <summary>
    ''' Creates the context menu and header buttons. It quits silently until both the application
    ''' and the reference editor are available.
    ''' </summary>
    Public Sub InitControl()
        If _App Is Nothing Then Exit Sub
        If _RefEditor Is Nothing Then Exit Sub

        ContextMenu_Init()

        'Kopfschaltflächen
        Kopfschaltflaechen_Init()

    End Sub

    Private Sub Kopfschaltflaechen_Init()
        Dim icons = _App.NetObjects.RessourcenFiles

        Kopfschaltflaechen.Anlegen(Root, icons.GetImage(eIcons16.AddSynonym), "Synonym hinzufügen", cKnopf_Add)
        Kopfschaltflaechen.Anlegen(Root, icons.GetImage(eIcons16.RemoveSynonym), "Ausgewählte Synonyme entfernen", cKnopf_Remove)
    End Sub

    Private Sub ContextMenu_Init()
        ' Builds the popup for the grid and registers both entries with Menu_Clicked as their
        ' handler.
        _ContextMenu_List = _MenuHelfer.MenueAnlegen(GridGroupingEx)
        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_EditData, "Eintrag bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.EigenschaftBearbeiten), "Eintrag bearbeiten...", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cCMenu_RemoveData, "Einträge entfernen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.RemoveSynonym), "Ausgewählte Einträge entfernen", AddressOf Menu_Clicked)
        GridGroupingEx.ContextMenuDev = _ContextMenu_List

    End Sub

    ''' <summary>
    ''' Runs on every RefreshData before the data source is set. The grid is read-only and changes
    ''' go only through the dialogs. MultiSelect allows several synonyms to be removed in one step.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingEx
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsUseInternColumnSelection = True

            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = True

            .MultiSelect = True
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .IsReadOnly = True

            .AllowUserResizeRows = False
            .AllowUserResizeColumns = True
            .ShowColumnHeaders = True
            .ShowRowHeaders = False

            .SortierenErlaubt = False

            .BildlaufWaagerecht = GridEx.eBildlauf.Scrollbar
            .BildlaufSenkrecht = GridEx.eBildlauf.Scrollbar

            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor

        End With
    End Sub

    ''' <summary>
    ''' The tag comes either from sTag or, when sTag is blank, from the clicked DXMenuItem's Tag. A
    ''' missing or non-numeric tag ends the call. For example, tag 1002 selects RemoveSelectedItems.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional ByVal sTag As String = "")
        Dim vTag As Object = Nothing
        If sTag.Trim = "" Then
            Dim dxMItm = TryCast(sender, DXMenuItem)
            If dxMItm IsNot Nothing Then
                vTag = dxMItm.Tag
            End If

            If Not IsNumber(vTag) Then Exit Sub
        Else
            If Not IsNumber(sTag) Then Exit Sub
            vTag = sTag
        End If
        ' Lets pending window messages, such as closing the popup, be processed before a dialog
        ' opens.
        System.Windows.Forms.Application.DoEvents()

        Select Case CInt(vTag)
            Case cCMenu_EditData
                EditSelectedItem()
            Case cCMenu_RemoveData
                RemoveSelectedItems()
        End Select
    End Sub

    ''' <summary>
    ''' Reloads the grid from the stored record. It stops early, leaving the old rows, if the editor
    ''' or ArtNode is missing or if Arten_SetItem fails.
    ''' </summary>
    Public Sub RefreshData()
        If _RefEditor Is Nothing Then Exit Sub
        If ArtNode Is Nothing Then Exit Sub

        If Not _RefEditor.Arten_SetItem(ArtNode.ID_Art) Then Exit Sub

        If _DataTable Is Nothing Then
            _DataTable = New DataTable
            _DataTable.Columns.Add("Synonym", Type.GetType("System.String"))
        Else
            _DataTable.Rows.Clear()
        End If

        Dim values As List(Of String) = _RefEditor.Arten_GetValues(clsReferenzEditor.eArtenTables.tabArt_allg, "Synonyme", "|")

        For Each val In values
            Dim NewRow As DataRow = _DataTable.NewRow
            With NewRow
                .Item("Synonym") = val
            End With
            _DataTable.Rows.Add(NewRow)
        Next

        SetGridOptions()
        With GridGroupingEx
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            ' BeginUpdate and the EndUpdate further down enclose the data binding, sorting,
            ' caption and button updates, so the grid redraws once.
            .BeginUpdate()
            .SetDataSource(_DataTable, False, True)
            .SortColumn("Synonym", False)

            .SpalteUeberschrift("Synonym") = "Andere Schreibweisen"
        End With

        RefreshButtonsIntern()

        GridGroupingEx.EndUpdate(True)
        GridGroupingEx.Refresh()
        Cursor = Cursors.Default
        UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Header buttons are enabled only when Arten_CanEdit allows editing of ArtNode. The caption
    ''' text is the description of the Speciality_Synonym edit mode.
    ''' </summary>
    Private Sub RefreshButtonsIntern()
        Dim bCanEdit As Boolean = _RefEditor.Arten_CanEdit(ArtNode, False)

        'Freigabe der Kopfschaltflächen
        Kopfschaltflaechen.Freigeben(Root, cKnopf_Add, bCanEdit)
        Kopfschaltflaechen.Freigeben(Root, cKnopf_Remove, bCanEdit)

        'Infotext in der Überschrift anzeigen
        Root.Text = GetEnumDescription(clsEnums.eReferenzArtEditMode.Speciality_Synonym)

        'Bild in der Überschrift anzeigen
        Dim vSyncState As String = _RefEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.tabArt_allg, "Flag_Sync", Enums.eBundeslaender.Unknown)
        ' The match is exact and case-sensitive. Only "0", "nein" and "False" show the CloseItem
        ' image; any other value, for example "false", removes it.
        If vSyncState = "0" OrElse vSyncState = "nein" OrElse vSyncState = "False" Then
            Root.CaptionImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.CloseItem)
        Else
            Root.CaptionImageOptions.Image = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Asks for a new spelling and appends it. It ends without changes if editing is not allowed,
    ''' the record cannot be selected, the dialog is cancelled or the input is blank or only spaces.
    ''' </summary>
    Private Sub AddSynonym()
        If Not _RefEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub
        If Not _RefEditor.Arten_SetItem(ArtNode.ID_Art) Then Exit Sub

        Dim InputSyn As String

        Using frmInput As New frmInputExt
            With frmInput
                .Text = _App.Version.AppTitle
                .HeaderText = "Neue Schreibweise hinzufügen"
                .Caption = "Bitte geben Sie die neue Schreibweise ein."
                .IsShowHeader = True
                .IsShowCaption = True
                .IsMultiLine = False
                .Height = 175
                .Width = 500
                .Value = ""

                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                If .Value.Trim = "" Then Exit Sub
                ' The untrimmed input is kept, so leading or trailing spaces become part of the
                ' stored synonym.
                InputSyn = .Value
            End With
        End Using

        Dim values As List(Of String) = _RefEditor.Arten_GetValues(clsReferenzEditor.eArtenTables.tabArt_allg, "Synonyme", "|")
        If values Is Nothing Then Exit Sub

        ' Exact duplicates are skipped. With [A, B], entering B leaves the list unchanged, while
        ' entering C gives [A, B, C]. The list is stored either way.
        If Not values.Contains(InputSyn) Then values.Add(InputSyn)
        _RefEditor.Arten_SetValues(clsReferenzEditor.eArtenTables.tabArt_allg, "Synonyme", values, "|")
        _RefEditor.Arten_Store(clsReferenzEditor.eArtenTables.tabArt_allg, Enums.eBundeslaender.Unknown)

        RefreshData()
        RaiseEvent RefreshButtons()

    End Sub

    ''' <summary>
    ''' Editing needs exactly one selected row. The old value is read from the grid and shown in the
    ''' dialog for changes.
    ''' </summary>
    Private Sub EditSelectedItem()
        If Not _RefEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub
        If Not _RefEditor.Arten_SetItem(ArtNode.ID_Art) Then Exit Sub

        If Not (GridGroupingEx.AnzahlAusgewaehlt = 1) Then Exit Sub

        Dim sSyn As String = GridGroupingEx.SelectedValues("Synonym", "|", False)
        Dim InputSyn As String

        Using frmInput As New frmInputExt
            With frmInput
                .Text = _App.Version.AppTitle
                .HeaderText = "Schreibweise bearbeiten"
                .Caption = "Bearbeiten Sie die angegebene Schreibweise ein"
                .IsShowHeader = True
                .IsShowCaption = True
                .IsMultiLine = False
                .Height = 175
                .Width = 500
                .Value = sSyn

                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                If .Value.Trim = "" Then Exit Sub
                InputSyn = .Value
            End With
        End Using

        Dim values As List(Of String) = _RefEditor.Arten_GetValues(clsReferenzEditor.eArtenTables.tabArt_allg, "Synonyme", "|")
        ' The old value is removed and the new one is appended. If the new value equals another
        ' existing entry, no duplicate is added: editing A to B in [A, B] stores [B].
        If values.Contains(sSyn) Then values.Remove(sSyn)
        If Not values.Contains(InputSyn) Then values.Add(InputSyn)
        _RefEditor.Arten_SetValues(clsReferenzEditor.eArtenTables.tabArt_allg, "Synonyme", values, "|")
        _RefEditor.Arten_Store(clsReferenzEditor.eArtenTables.tabArt_allg, Enums.eBundeslaender.Unknown)

        RefreshData()
        RaiseEvent RefreshButtons()

    End Sub

    ''' <summary>
    ''' Asks for confirmation with a singular or plural message depending on the selection count,
    ''' and does nothing when no row is selected.
    ''' </summary>
    Private Sub RemoveSelectedItems()
        If Not _RefEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub
        If Not _RefEditor.Arten_SetItem(ArtNode.ID_Art) Then Exit Sub

        Select Case GridGroupingEx.AnzahlAusgewaehlt
            Case 0
                Exit Sub
            Case 1
                If clsTaskDialog.ZeigeMeldung(Nothing, "Schreibweise entfernen?", "Möchten Sie die ausgewählte Schreibweise wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                    Exit Sub
                End If
            Case Else
                If clsTaskDialog.ZeigeMeldung(Nothing, "Schreibweisen entfernen?", "Möchten Sie die ausgewählten Schreibweisen wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                    Exit Sub
                End If
        End Select

        Dim values As List(Of String) = _RefEditor.Arten_GetValues(clsReferenzEditor.eArtenTables.tabArt_allg, "Synonyme", "|")

        For Each val As String In GridGroupingEx.SelectedValuesList("Synonym")
            ' List.Remove deletes only the first matching entry. Values no longer in the stored
            ' list are ignored.
            If values.Contains(val) Then values.Remove(val)
        Next

        _RefEditor.Arten_SetValues(clsReferenzEditor.eArtenTables.tabArt_allg, "Synonyme", values, "|")
        _RefEditor.Arten_Store(clsReferenzEditor.eArtenTables.tabArt_allg, Enums.eBundeslaender.Unknown)

        RefreshData()
        RaiseEvent RefreshButtons()

    End Sub

#End Region
#Region "Ereignisbehandlungsroutinen"

    ''' <summary>
    ''' Only add and remove exist as header buttons. Editing is reached through a double-click or
    ''' the context menu.
    ''' </summary>
    Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)

            Case cKnopf_Add
                AddSynonym()
            Case cKnopf_Remove
                RemoveSelectedItems()

        End Select

    End Sub
    ''' <summary>
    ''' A double-click on any cell starts the edit. EditSelectedItem itself checks the permission
    ''' and that exactly one row is selected.
    ''' </summary>
    Private Sub GridGroupingEx_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        EditSelectedItem()
    End Sub

    Private Sub GridGroupingEx_ContextMenuOeffnet(sender As Object, e As ComponentModel.CancelEventArgs) Handles GridGroupingEx.ContextMenuOeffnet
        Dim bCanEdit As Boolean = False
        If ArtNode IsNot Nothing Then
            bCanEdit = _RefEditor.Arten_CanEdit(ArtNode, False)
        End If

        ' Edit is enabled only with exactly one selected row, and remove with one or more, both
        ' only if editing is allowed. With three rows selected on an editable record, edit is
        ' disabled and remove is enabled.
        _MenuHelfer.Eintrag(cCMenu_EditData).Enabled = If(GridGroupingEx.AnzahlAusgewaehlt = 1, bCanEdit, False)
        _MenuHelfer.Eintrag(cCMenu_RemoveData).Enabled = If(GridGroupingEx.AnzahlAusgewaehlt > 0, bCanEdit, False)

    End Sub

#End Region

End Class
End Namespace
