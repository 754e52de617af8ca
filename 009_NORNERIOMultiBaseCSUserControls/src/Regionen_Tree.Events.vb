' Handles user input for a control that pairs a region tree (trvGebiete) with a region grid
' (GridGroupingControl) and declares the signatures of the events it raises. Grid keys arrive
' through two key events and meet in GridKeyDown, which deletes, opens, climbs to the parent
' region, selects all or jumps to the next region starting with the typed letter. Opening a group
' record loads that group into the grid, while any other record is passed to Menu_Clicked as the
' list menu's Edit command. Context menu Opening handlers enable commands from the current
' selection. The flags _SelectionInProgress, _TreeView_NoSelectionLoad and _BarSelectionInProgress
' are raised around selection changes made in code, so that handlers reading them can tell these
' apart from user actions.
Imports System.Data.SqlClient
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard
Imports System.Drawing.Printing
Imports DotSpatial.Data
Imports Syncfusion.Grouping
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms.Tools.Navigation
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.Controls
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.MultiBaseCS.Tables.clsTblRegistry

Partial Public Class Regionen_Tree
    Inherits UserControl

    ''' <summary>
    ''' Cancel is passed ByRef, so a value a handler sets is seen by the code that raised
    ''' BeforeMove.
    ''' </summary>
    Public Delegate Sub BeforeMoveEventHandler(ByRef Cancel As Boolean)
    Public Delegate Sub CloseWaitBarEventHandler()
    Public Delegate Sub DeleteRegionEventHandler(ByVal GUID_Region As String)
    Public Delegate Sub EditRegionEventHandler(ByVal GUID_Region As String)
    Public Delegate Sub NewRegionEventHandler(ByVal GUID_Region As String)
    Public Delegate Sub RegionChangeEventHandler(ByVal GUID_Region As String)
    Public Delegate Sub RegionRenamedEventHandler(ByVal GUID_Region As String)
    Public Delegate Sub RegionSelectedEventHandler()
    Public Delegate Sub SearchBeobachtungenEventHandler(ByVal GUIDs_Regionen As List(Of String))
    Public Delegate Sub SelectionChangedEventHandler()
    Public Delegate Sub ShowWaitBarEventHandler(ByVal Caption As String)

    ''' <summary>
    ''' Holds a single region GUID; as a Structure it is copied on each assignment.
    ''' </summary>
    Private Structure Tag_Regionsdaten
        Public GUID_Region As String
    End Structure

    ''' <summary>
    ''' The values start at 1, so the default value 0 of this enum matches none of the named
    ''' members.
    ''' </summary>
    Public Enum eChildCheckModus As Integer
        Sofort = 1
        Verzoegert = 2
        Kein = 3
    End Enum

    ' set aside: declared twice (Regionen_Tree.InitUpdateItems.vb): Public Enum eSearchStatus As Integer
        ' set aside: declared twice (Regionen_Tree.InitUpdateItems.vb): NichtVorhanden = 1
        ' set aside: declared twice (Regionen_Tree.InitUpdateItems.vb): TreeView = 2
        ' set aside: declared twice (Regionen_Tree.InitUpdateItems.vb): ListView = 3
        ' set aside: declared twice (Regionen_Tree.InitUpdateItems.vb): TreeViewANDListView = 4
    ' set aside: declared twice (Regionen_Tree.InitUpdateItems.vb): End Enum

#Region "Befehle im Kotextmenü"

    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_Tree_NewGroup As Int32 = 100001
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_Tree_Edit As Int32 = 100002
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_Tree_Rename As Int32 = 100003
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_Tree_Delete As Int32 = 100004
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_Tree_ResolveGroup As Int32 = 100005
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_Tree_NewRegion As Int32 = 100006
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_Tree_Refresh As Int32 = 100007

    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_CopyValue As Int32 = 200001
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_NewRegion As Int32 = 200002
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_Edit As Int32 = 200003
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_Rename As Int32 = 200004
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_Delete As Int32 = 200005
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_CreateGroup As Int32 = 200006
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_EditCloud As Int32 = 200008
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_EditCloud_SyncOn As Int32 = 200009
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_EditCloud_Reset_Upload As Int32 = 200010
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_EditCloud_Reset_Download As Int32 = 200011
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_EditCloud_SyncOff As Int32 = 200012
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_Offiziell As Int32 = 200013
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_OffiziellEin As Int32 = 200014
    ' set aside: declared twice (Regionen_Tree.vb): Private Const cCMenu_List_OffiziellAus As Int32 = 200015


#End Region

#Region "Tasten abfangen"

    ''' <summary>
    ''' Shared key dispatcher for the grid; Control tells whether Ctrl was held. Return reaches it
    ''' only through the current-cell handler, because the table handler drops Return, and every
    ''' other key only through the table handler.
    ''' </summary>
    Private Sub GridKeyDown(ByVal KeyCode As System.Windows.Forms.Keys, ByVal Control As Boolean)
        Select Case KeyCode
            Case Keys.Delete
                ListView_DeleteSelected()
            Case System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.Right
                ListView_OpenSelectedItem()
            ' The case value is worked out on each call: Keys.A when Ctrl is held, otherwise
            ' Keys.None, which no letter key equals.
            Case If(Control, Keys.A, Keys.None)
                ' Only Ctrl+A selects all; A alone goes on to the letter search below.
                If Control = True Then
                    SelectAll()
                End If
            ' Loads the list for the parent of the region now shown in the grid and then asks for
            ' the parent's own GUID to be selected; a blank or whitespace parent GUID leaves the
            ' list as it is.
            Case Keys.Left
                Dim GUID As String = _ListView_LoadedGUID
                Dim GUID_Region_Parent As String = Functionen.GetGUID_Region_Parent(_App, GUID)
                If GUID_Region_Parent.Trim = "" Then Exit Select
                ListView_Load(GUID_Region_Parent, False)
                ListView_SelectItem(GUID_Region_Parent)
            Case Else
                ' Keys.A to Keys.Z are 65 to 90, so Chr(KeyCode) is the uppercase letter, matched
                ' against the trimmed, upper-cased Region text; a null Region becomes "" and never
                ' matches.
                If KeyCode > 64 And KeyCode < 91 Then
                    ' The grid row index counts the header row and the filter row, so 2 is taken
                    ' off. For example, row 5 is record 3. Without a selection all records are searched.
                    Dim Index_Selektierte As Int32 = GridGroupingControl.Table.Records.Count() - 1
                    If GridGroupingControl.Table.SelectedRecords.Count > 0 Then Index_Selektierte = GridGroupingControl.Table.SelectedRecords(0).Record.GetRowIndex - 2
                    ' The first pass searches after the selection up to the end, and the second
                    ' wraps round from the top. Example with records Alpen, Berg, Bach and Berg
                    ' (record 1) selected: B finds Bach at record 2. B again on Bach leaves the
                    ' first pass empty (3 To 2), and the second pass finds Berg. The second pass
                    ' includes the selected record, so a lone match stays selected.
                    For i As Int32 = Index_Selektierte + 1 To GridGroupingControl.Table.Records.Count() - 1
                        If NZ(GridGroupingControl.Table.Records(i).Item("Region"), "").ToString.Trim.ToUpper.StartsWith(Chr(KeyCode)) Then
                            ' The flag is up only while Clear runs, so code that checks it can
                            ' tell the brief empty selection apart from a real change; Add then
                            ' runs with the flag down.
                            _SelectionInProgress = True
                            GridGroupingControl.Table.SelectedRecords.Clear()
                            _SelectionInProgress = False
                            GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(i))
                            GridGroupingControl.Table.Records(i).SetCurrent()
                            Exit Sub
                        End If
                    Next
                    For i As Int32 = 0 To Index_Selektierte
                        If NZ(GridGroupingControl.Table.Records(i).Item("Region"), "").ToString.Trim.ToUpper.StartsWith(Chr(KeyCode)) Then
                            _SelectionInProgress = True
                            GridGroupingControl.Table.SelectedRecords.Clear()
                            _SelectionInProgress = False
                            GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(i))
                            GridGroupingControl.Table.Records(i).SetCurrent()
                            Exit Sub
                        End If
                    Next
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Passes on only Return, which the table-level handler skips.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCurrentCellKeyDown(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlKeyEventArgs) Handles GridGroupingControl.TableControlCurrentCellKeyDown
        Select Case e.Inner.KeyCode
            Case Keys.Return
                GridKeyDown(e.Inner.KeyCode, e.Inner.Control)
        End Select
    End Sub

    ''' <summary>
    ''' Passes on every key except Return, which comes through the current-cell handler instead.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlKeyDown(sender As Object, e As GridTableControlKeyEventArgs) Handles GridGroupingControl.TableControlKeyDown
        Select Case e.Inner.KeyCode
            Case Keys.Return
                Exit Sub
            Case Else
        End Select
        GridKeyDown(e.Inner.KeyCode, e.Inner.Control)
    End Sub

#End Region

    ''' <summary>
    ''' Adds record 0 to the selection without clearing it, then makes it current; an empty grid is
    ''' left alone.
    ''' </summary>
    Private Sub ListView_SelectFirst()
        If GridGroupingControl.Table.Records.Count = 0 Then Exit Sub
        GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(0))
        GridGroupingControl.Table.CurrentRecord = GridGroupingControl.Table.SelectedRecords(0).Record
    End Sub

    ''' <summary>
    ''' Acts on the first selected record only. The wait cursor is set both as UseWaitCursor and as
    ''' Cursor, and both are put back at the end.
    ''' </summary>
    Private Sub ListView_OpenSelectedItem()
        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        Dim GUID As String
        Dim GUID_Loaded As String

        ' A null Flag_Group counts as 0, so such a record is treated as a region, not a group.
        Dim Flag_IsGroup As Boolean = NZ(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("Flag_Group"), 0)
        GUID = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Region").ToString)
        GUID_Loaded = FormatGUID_Std(_ListView_LoadedGUID)

        ' A group is opened by loading its GUID into the grid and selecting its first record. Any
        ' other record runs through Menu_Clicked with the list menu's Edit item, so it behaves the
        ' same as choosing Edit.
        If Flag_IsGroup = True Then
            ListView_Load(GUID, False)
            ListView_SelectFirst()
        Else
            Call Menu_Clicked(_ContextMenu_List.Items(cCMenu_List_Edit.ToString), Nothing)
        End If

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reacts only to the left button. A row index below 0 after taking off 2 is the header or
    ''' filter row, so nothing opens; otherwise the current selection is opened, not the clicked row
    ''' as such.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCellDoubleClick(ByVal sender As System.Object, _
                               ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellClickEventArgs) Handles GridGroupingControl.TableControlCellDoubleClick
        If e.Inner.MouseEventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
            Dim RowIndex As Int32 = e.Inner.RowIndex - 2 'Für die Überschriftenzeile (-1) und die Filterzeile (-1)
            If RowIndex < 0 Then Exit Sub
            Call ListView_OpenSelectedItem()
        End If
    End Sub

#Region "ContextMenu"

    ''' <summary>
    ''' Copy needs a value from the last context click. Create group and delete need at least one
    ''' selected record, while edit and rename need exactly one. New region depends on CanEdit("",
    ''' False).
    ''' </summary>
    Private Sub _ContextMenu_List_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_List.Opening
        _ContextMenu_List.Items.Item(cCMenu_List_CopyValue.ToString).Enabled = (_LastContextMenuValue IsNot Nothing)

        _ContextMenu_List.Items.Item(cCMenu_List_CreateGroup.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)
        _ContextMenu_List.Items.Item(cCMenu_List_Delete.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)
        _ContextMenu_List.Items.Item(cCMenu_List_Edit.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu_List.Items.Item(cCMenu_List_Rename.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu_List.Items.Item(cCMenu_List_NewRegion.ToString).Enabled = CanEdit("", False)


        ' The submenus are looked up by key and left alone when they are not found.
        Dim itm As ToolStripMenuItem = _ContextMenu_List.Items(cCMenu_List_Offiziell.ToString)
        If itm IsNot Nothing Then
            itm.DropDownItems(cCMenu_List_OffiziellAus.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)
            itm.DropDownItems(cCMenu_List_OffiziellEin.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)
        End If
        itm = _ContextMenu_List.Items(cCMenu_List_EditCloud.ToString)
        If itm IsNot Nothing Then
            itm.Visible = False 'Windows Azure ist eingestellt
            itm.DropDownItems(cCMenu_List_EditCloud_Reset_Download.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)
            itm.DropDownItems(cCMenu_List_EditCloud_Reset_Upload.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)
            itm.DropDownItems(cCMenu_List_EditCloud_SyncOff.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)
            itm.DropDownItems(cCMenu_List_EditCloud_SyncOn.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)
        End If
    End Sub

    ''' <summary>
    ''' Takes the node under the mouse, not the selected node. With no node there, the items keep
    ''' their earlier enabled state.
    ''' </summary>
    Private Sub _ContextMenu_Tree_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Tree.Opening
        Dim Pnt As Point = trvGebiete.PointToClient(Cursor.Position)
        Dim ClickedSelectedNode As TreeNode = trvGebiete.GetNodeAt(Pnt)
        If ClickedSelectedNode Is Nothing Then
            Exit Sub
        End If
        ' A right click selects the clicked node, and _TreeView_NoSelectionLoad is raised around
        ' the change so a handler can tell it apart from a user selection. After this SelectedNode
        ' is set, so every item below becomes enabled.
        If trvGebiete.SelectedNode IsNot ClickedSelectedNode Then
            _TreeView_NoSelectionLoad = True
            trvGebiete.SelectedNode = ClickedSelectedNode
            _TreeView_NoSelectionLoad = False
        End If
        _ContextMenu_Tree.Items.Item(cCMenu_Tree_NewGroup.ToString).Enabled = (trvGebiete.SelectedNode IsNot Nothing)
        _ContextMenu_Tree.Items.Item(cCMenu_Tree_NewRegion.ToString).Enabled = (trvGebiete.SelectedNode IsNot Nothing)
        _ContextMenu_Tree.Items.Item(cCMenu_Tree_Edit.ToString).Enabled = (trvGebiete.SelectedNode IsNot Nothing)
        _ContextMenu_Tree.Items.Item(cCMenu_Tree_Rename.ToString).Enabled = (trvGebiete.SelectedNode IsNot Nothing)
        _ContextMenu_Tree.Items.Item(cCMenu_Tree_Delete.ToString).Enabled = (trvGebiete.SelectedNode IsNot Nothing)
        _ContextMenu_Tree.Items.Item(cCMenu_Tree_ResolveGroup.ToString).Enabled = (trvGebiete.SelectedNode IsNot Nothing)
        _ContextMenu_Tree.Items.Item(cCMenu_Tree_Refresh.ToString).Enabled = (trvGebiete.SelectedNode IsNot Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Splitter moves made before _IsFormLoaded is True are not saved.
    ''' </summary>
    Private Sub SplitterMain_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitterMain.SplitterMoved
        If _IsFormLoaded = True Then
            Me._App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", SplitterMain.SplitterDistance)
        End If
    End Sub

    ''' <summary>
    ''' The column is identified by its header text in row 1, compared without regard to case. Only
    ''' the Region column is sized, to the client width minus 35 (a client width of 400 gives 365);
    ''' every other column keeps its default width.
    ''' </summary>
    Private Sub TableModel_QueryColWidth(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)
        Dim colName As String = GridGroupingControl.TableModel(1, e.Index).Text.Trim.ToLower
        Select Case colName
            Case "Region".ToLower
                e.Size = GridGroupingControl.ClientSize.Width - 35
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Rebinds the grid to the filtered source, shows the hit count with thousands separators, then
    ''' selects the first hit, if any.
    ''' </summary>
    Private Sub SimpleFilterBar_BindingSourceChanged(ByVal BindingSource As System.Windows.Forms.BindingSource) Handles SimpleFilterBar.BindingSourceChanged
        Me.Cursor = Cursors.WaitCursor
        GridGroupingControl.DataSource = BindingSource
        SimpleFilterBar.HeaderDescription = clsGlobalFunctions.FormatTausendertrennzeichen(BindingSource.Count) & " Treffer"
        ListView_SelectFirst()
        Me.Cursor = Cursors.Default
    End Sub

    '#############################################
#Region "TreeView Control"

    ''' <summary>
    ''' Clears the grid selection, so the grid shows nothing selected while the tree has focus.
    ''' </summary>
    Private Sub trvGebiete_GotFocus(sender As Object, e As EventArgs) Handles trvGebiete.GotFocus
        GridGroupingControl.Table.SelectedRecords.Clear()
        RaiseEvent RegionSelected()
    End Sub

    ''' <summary>
    ''' Selections made while the tree lacks focus, such as those set in code, raise nothing here.
    ''' </summary>
    Private Sub trvGebiete_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles trvGebiete.AfterSelect
        If trvGebiete.Focused = False Then Exit Sub
        RaiseEvent RegionSelected()
    End Sub

    Private Sub trvGebiete_LostFocus(sender As Object, e As EventArgs) Handles trvGebiete.LostFocus
        RaiseEvent RegionSelected()
    End Sub

#End Region
    '#############################################

#Region "Detailliste"

    ''' <summary>
    ''' Applies only to two cell types given by numeric value. Those cells become editable, and
    ''' records whose Flag_Valid is null or 0 get grey text.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(ByVal sender As System.Object,
                                                       ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        If e.TableCellIdentity.Column Is Nothing Then Return
        If (e.TableCellIdentity.TableCellType = CType(26, GridTableCellType) Or e.TableCellIdentity.TableCellType = CType(25, GridTableCellType)) Then
            Dim rd As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord = e.TableCellIdentity.DisplayElement.ParentRecord
            e.Style.ReadOnly = False
            If rd IsNot Nothing Then

                If CBool(NZ(rd.Item("Flag_Valid"), 0)) = False Then
                    e.Style.TextColor = System.Drawing.Color.Gray
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' For two cell types given by numeric value, a 15-pixel-wide icon is drawn at the right edge
    ''' of the cell when the record's ID_Owner is above 0; null counts as 0. The row index minus 2
    ''' is used directly as the record index.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCellDrawn(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlDrawCellEventArgs) Handles GridGroupingControl.TableControlCellDrawn
        Dim info As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfo
        info = e.Inner.Style
        Dim style As GridTableCellType = info.TableCellIdentity.TableCellType
        Dim RowIndex As Int32 = e.Inner.RowIndex - 2 'Für die Überschriftenzeile (-1) und die Filterzeile (-1)


        Select Case style
            Case CType(14, GridTableCellType), CType(20, GridTableCellType)

                If NZ(GridGroupingControl.Table.Records(RowIndex).Item("ID_Owner"), 0) > 0 Then
                    ' Example: bounds with Right 200 give the rectangle 185 to 200, and the offset
                    ' moves it to 183 to 198.
                    Dim rct As Rectangle = Rectangle.FromLTRB(e.Inner.Bounds.Right - 15, e.Inner.Bounds.Top,
                                                              e.Inner.Bounds.Right, e.Inner.Bounds.Bottom)
                    rct.Offset(-2, 0)
                    IconPainter.PaintIcon(e.Inner.Graphics, rct, Point.Empty, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Symphonie_Startseite_GB1_publik_bearb_V3), Color.Transparent)
                End If


        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Ignored while _BarSelectionInProgress is set. The bar's Tag carries the region GUID; a blank
    ''' GUID changes nothing, and any other GUID loads the grid and gives it focus.
    ''' </summary>
    Private Sub NavigationView_BarSelectionChanged(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Tools.Navigation.BarSelectionChangedEventArgs) Handles NavigationView.BarSelectionChanged
        If _BarSelectionInProgress = True Then Return

        Dim GUID As String
        Dim GUID_Changed As String = ""

        GUID = FormatGUID_Std(e.Bar.Tag.ToString)

        If GUID.Trim <> "" Then
            ListView_Load(GUID, False)
            If GUID_Changed.Trim <> "" Then

                ListView_SelectItem(GUID_Changed)
            End If
            GridGroupingControl.Select()
        End If
    End Sub

End Class
