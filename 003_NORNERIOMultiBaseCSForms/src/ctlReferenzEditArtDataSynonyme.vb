' Shows the alternative spellings stored for one ArtNode and lets the user add, edit and remove
' them through a read-only grid, buttons, double-click and a context menu. The spellings are held
' in the "Synonyme" field of the Arten table and are read and written through ReferenzEditor as a
' list joined by "|". RefreshData fills a one-column DataTable and binds it to the grid. Each
' change reads the list afresh, changes it, writes it back with Arten_SetValues and Arten_Store,
' reloads the grid and raises RefreshButtons. Application and ReferenzEditor must both be set
' before the menu and button images exist, and ArtNode must be set before RefreshData shows
' anything.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles


Public Class ctlReferenzEditArtDataSynonyme

#Region "Interface"

    ''' <summary>
    ''' Raised after every add, edit or remove that reaches the store step, so a host can update its
    ''' own controls.
    ''' </summary>
    Public Event RefreshButtons()

#End Region

#Region "Private Const..."

    ''' <summary>
    ''' Passed to the grid as its RegistryName on every RefreshData.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtDataSynonyme"

    ''' <summary>
    ''' Each command ID serves as the menu item's name (as text) and as its Tag. The Opening handler
    ''' looks items up by name, and Menu_Clicked dispatches on the Tag.
    ''' </summary>
    Private Const cCMenu_EditData As Integer = 1001
    Private Const cCMenu_RemoveData As Integer = 1002

#End Region

#Region "Private Member..."

    Private _App As clsApplication

    Private _RefEditor As clsReferenzEditor = Nothing

    Private _DataTable As DataTable = Nothing

    ''' <summary>
    ''' The one menu attached to the grid; it is declared WithEvents so _ContextMenu_List_Opening
    ''' can set the item states before it shows.
    ''' </summary>
    Private WithEvents _ContextMenu_List As ContextMenuStrip = New ContextMenuStrip

    ''' <summary>
    ''' RefreshData and the edit actions read this node; with Nothing, RefreshData returns at once
    ''' and the context menu items stay disabled.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property ArtNode As clsArtNodeData = Nothing

    <System.ComponentModel.Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing assignment is ignored, so an earlier reference is kept; every other
            ' assignment runs InitControl, which waits until both references are present.
            If value Is Nothing Then Return
            _App = value
            InitControl()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            If value Is Nothing Then Return
            _RefEditor = value
            InitControl()
        End Set
    End Property

#End Region

#Region "Init-Funktionen..."

    ''' <summary>
    ''' Can run more than once, because each property setter calls it; ContextMenu_Init clears the
    ''' items first, so repeated calls do not duplicate menu entries.
    ''' </summary>
    Public Sub InitControl()
        If _App Is Nothing Then Return
        If _RefEditor Is Nothing Then Return

        ContextMenu_Init()

        cmdAdd.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_157_AddGreen)
        cmdRemove.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_365_Delete2)
    End Sub

#End Region

#Region "Kontext Menu Funktionen..."

    Private Sub ContextMenu_Init()
        Dim clsControls As New clsControls()

        With _ContextMenu_List
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        clsControls.AddToolStripMenuItem(_ContextMenu_List,
                                         cCMenu_EditData.ToString,
                                         "Eintrag bearbeiten",
                                         cCMenu_EditData,
                                         _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_225_Edit),
                                         "Eintrag bearbeiten...",
                                         ToolStripItemDisplayStyle.Text,
                                         Sub(a, b) Menu_Clicked(a, b, ""),
                                         Keys.None)

        clsControls.AddToolStripMenuItem(_ContextMenu_List,
                                         cCMenu_RemoveData.ToString,
                                         "Einträge entfernen",
                                         cCMenu_RemoveData,
                                         _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_365_Delete2),
                                         "Ausgewählte Einträge entfernen",
                                         ToolStripItemDisplayStyle.Text,
                                         Sub(a, b) Menu_Clicked(a, b, ""),
                                         Keys.None)

        GridGroupingEx.ContextMenuStrip = _ContextMenu_List
    End Sub

    ''' <summary>
    ''' Runs on every RefreshData, so changed application options take effect on the next reload; it
    ''' reads _App, so Application must already be set.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingEx
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False

            .MultiSelect = True
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            ' The grid itself is never edited; all changes go through the input dialogs and
            ' rewrite the stored list.
            .IsReadOnly = True
            .AllowUserResizeRows = False
            .AllowUserResizeColumns = False
            .ShowColumnHeaders = True
            .ShowRowHeaders = False
            .TableOptions.AllowSortColumns = False
            .TableControl.HScroll = True
            .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled
            .TableControl.VScroll = True
            .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled

            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor
        End With
    End Sub

    ''' <summary>
    ''' With a blank sTag the command comes from the sender's Tag; a missing or non-numeric tag
    ''' returns without action. For example, Tag 1002 leads to RemoveSelectedItems.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As System.Object, e As System.EventArgs, Optional ByVal sTag As String = "")
        Dim objTag As Object = Nothing

        If sTag.Trim = "" Then
            Dim mnu As ToolStripMenuItem = TryCast(sender, System.Windows.Forms.ToolStripMenuItem)
            If mnu IsNot Nothing Then objTag = mnu.Tag
            If IsNumber(objTag) = False Then Return
        Else
            If IsNumber(sTag) = False Then Return
            objTag = sTag
        End If

        ' Processes pending window messages before a dialog or message box for the chosen command
        ' opens.
        System.Windows.Forms.Application.DoEvents()

        Select Case CInt(objTag)
            Case cCMenu_EditData
                EditSelectedItem()

            Case cCMenu_RemoveData
                RemoveSelectedItems()

        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Returns without touching the grid if the editor or node is missing or Arten_SetItem fails.
    ''' The DataTable is created once with a single string column and is afterwards cleared and
    ''' refilled, so the grid keeps binding to the same table.
    ''' </summary>
    Public Sub RefreshData()
        If ReferenzEditor Is Nothing Then Return
        If ArtNode Is Nothing Then Return

        If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Return

        If _DataTable Is Nothing Then
            _DataTable = New DataTable

            _DataTable.Columns.Add("Synonym", System.Type.GetType("System.String"))
        Else
            _DataTable.Rows.Clear()
        End If

        Dim dtRow As DataRow
        Dim mySyns As List(Of String)

        ' The list is requested with "|" as separator, and each returned string becomes one row.
        mySyns = ReferenzEditor.Arten_GetValues(clsReferenzEditor.eArtenTables.Arten, "Synonyme", "|")
        For Each strV As String In mySyns
            dtRow = _DataTable.NewRow
            With dtRow
                .Item("Synonym") = strV
            End With
            _DataTable.Rows.Add(dtRow)
        Next

        SetGridOptions()

        With GridGroupingEx
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName

            ' BeginUpdate here is paired with EndUpdate(True) after the buttons and header are
            ' refreshed, so the grid repaints once for the whole reload.
            .BeginUpdate()
            .SetDataSource(_DataTable, False, True)

            .SortColumn("Synonym", False)

            .TableDescriptor.Columns("Synonym").HeaderText = "Andere Schreibweisen"
        End With

        RefreshButtonsIntern()

        GridGroupingEx.EndUpdate(True)
        GridGroupingEx.Refresh()

        ' Resets both cursor settings to their defaults after the reload.
        Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        AddHandler GridGroupingEx.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth

    End Sub

    ''' <summary>
    ''' Stretches column index 1 to the grid's full client width; other indexes are not handled and
    ''' keep the grid's own width.
    ''' </summary>
    Private Sub TableModel_QueryColWidth(ByVal sender As Object, e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)
        Select Case e.Index
            Case 1
                e.Size = GridGroupingEx.ClientSize.Width
                e.Handled = True
        End Select
    End Sub

#Region "Control-Funktionen..."

    ''' <summary>
    ''' Buttons start enabled and are both disabled when Arten_CanEdit refuses. It uses ArtNode
    ''' without a Nothing check, and its only caller is RefreshData, after that method's checks.
    ''' </summary>
    Private Sub RefreshButtonsIntern()
        cmdAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        cmdRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True

        If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then
            cmdAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        End If

        Header.Text = clsEnums.GetEnumDescription(clsEnums.eReferenzArtEditMode.Synonyme)

        Dim strFlag As String
        strFlag = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.Arten, "Flag_Sync", Enums.eBundeslaender.Deutschland)

        ' Only the exact texts "0", "nein" and "False" show the warning image; any other Flag_Sync
        ' value, including an empty one, clears it.
        Select Case strFlag
            Case "0", "nein", "False"
                Header.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.id_361_DangerousTask)

            Case Else
                Header.Values.Image = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Whitespace-only input is ignored, but a non-blank value is stored untrimmed. An exact
    ''' duplicate (compared case-sensitively by List.Contains) is not added again, although the list
    ''' is still stored.
    ''' </summary>
    Private Sub AddSynonym()
        If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Return
        If ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) = False Then Return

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
            If .ShowDialog <> DialogResult.OK Then Return
            If .Value.Trim = "" Then Return

            Dim mySyns As List(Of String)
            Dim strValue As String

            strValue = .Value

            mySyns = ReferenzEditor.Arten_GetValues(clsReferenzEditor.eArtenTables.Arten, "Synonyme", "|")
            ' A Nothing list returns before anything is written.
            If mySyns Is Nothing Then Return
            If mySyns.Contains(strValue) = False Then mySyns.Add(strValue)

            ReferenzEditor.Arten_SetValues(clsReferenzEditor.eArtenTables.Arten, "Synonyme", mySyns, "|")
            ReferenzEditor.Arten_Store(clsReferenzEditor.eArtenTables.Arten, Enums.eBundeslaender.Deutschland)

            RefreshData()
            RaiseEvent RefreshButtons()
        End With
        End Using
    End Sub

    ''' <summary>
    ''' Acts only when exactly one row is selected. The old text is removed and the new text is
    ''' appended at the end. If the new text already exists, the two entries merge: for "A|B",
    ''' editing A to B leaves just "B".
    ''' </summary>
    Private Sub EditSelectedItem()
        If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Return
        If ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) = False Then Return
        If GridGroupingEx.Table.SelectedRecords.Count <> 1 Then Return

        Dim mySyns As List(Of String)
        ' With exactly one selected record this yields that row's text alone, so no "|" joining
        ' takes place.
        Dim strSyn As String = GridGroupingEx.SelectedValues("Synonym", "|", False)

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
            .Value = strSyn
            ' Cancelling or entering only blanks leaves the stored list untouched.
            If .ShowDialog <> DialogResult.OK Then Return
            If .Value.Trim = "" Then Return

            Dim strValue As String

            strValue = .Value

            mySyns = ReferenzEditor.Arten_GetValues(clsReferenzEditor.eArtenTables.Arten, "Synonyme", "|")
            If mySyns.Contains(strSyn) Then mySyns.Remove(strSyn)
            If mySyns.Contains(strValue) = False Then mySyns.Add(strValue)

            ReferenzEditor.Arten_SetValues(clsReferenzEditor.eArtenTables.Arten, "Synonyme", mySyns, "|")
            ReferenzEditor.Arten_Store(clsReferenzEditor.eArtenTables.Arten, Enums.eBundeslaender.Deutschland)

            RefreshData()
            RaiseEvent RefreshButtons()
        End With
        End Using
    End Sub

    Private Sub RemoveSelectedItems()
        If ReferenzEditor.Arten_CanEdit(ArtNode, False) = False Then Return
        If ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) = False Then Return

        ' An empty selection returns silently; only the wording of the confirmation differs
        ' between one and several rows.
        Select Case GridGroupingEx.Table.SelectedRecords.Count
            Case 0 : Return
            Case 1
                If MessageBox.Show("Möchten Sie die ausgewählte Schreibweise wirklich entfernen?",
                                   _App.Version.AppTitle,
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question) <> DialogResult.Yes Then Return
            Case Else
                If MessageBox.Show("Möchten Sie die ausgewählten Schreibweisen wirklich entfernen?",
                                   _App.Version.AppTitle,
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        End Select

        Dim mySyns As List(Of String)

        mySyns = ReferenzEditor.Arten_GetValues(clsReferenzEditor.eArtenTables.Arten, "Synonyme", "|")

        ' List.Remove drops only the first match, so if the stored list held the same text twice,
        ' one copy would remain.
        For Each strSyn As String In GridGroupingEx.SelectedValuesList("Synonym")
            If mySyns.Contains(strSyn) Then mySyns.Remove(strSyn)
        Next

        ReferenzEditor.Arten_SetValues(clsReferenzEditor.eArtenTables.Arten, "Synonyme", mySyns, "|")
        ReferenzEditor.Arten_Store(clsReferenzEditor.eArtenTables.Arten, Enums.eBundeslaender.Deutschland)

        RefreshData()
        RaiseEvent RefreshButtons()
    End Sub

#End Region

#Region "Button Click..."

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        AddSynonym()
    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        RemoveSelectedItems()
    End Sub

#End Region

#Region "PopUp Menu Code..."

    ''' <summary>
    ''' Routed to EditSelectedItem, which silently does nothing unless exactly one row is selected
    ''' and Arten_CanEdit allows editing.
    ''' </summary>
    Private Sub GridGroupingEx_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        EditSelectedItem()
    End Sub

    ''' <summary>
    ''' Edit is enabled only for exactly one selected row, and remove for one or more. Both also
    ''' require Arten_CanEdit, so with no ArtNode both stay disabled.
    ''' </summary>
    Private Sub _ContextMenu_List_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_List.Opening
        Dim blnCanEdit As Boolean = False

        If ArtNode IsNot Nothing Then
            blnCanEdit = ReferenzEditor.Arten_CanEdit(ArtNode, False)
        End If

        _ContextMenu_List.Items(cCMenu_EditData.ToString).Enabled = If(GridGroupingEx.Table.SelectedRecords.Count <> 1, False, blnCanEdit)
        _ContextMenu_List.Items(cCMenu_RemoveData.ToString).Enabled = If(GridGroupingEx.Table.SelectedRecords.Count <= 0, False, blnCanEdit)
    End Sub

#End Region


End Class
