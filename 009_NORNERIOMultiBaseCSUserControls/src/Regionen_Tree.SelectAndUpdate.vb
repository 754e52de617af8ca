' Lets the region tree (trvGebiete) and the region grid (GridGroupingControl) select, create,
' rename, regroup and refresh regions, with a breadcrumb bar in NavigationView showing the current
' path. The tree holds only group regions and loads them lazily: each group node carries an empty
' "_EMPTY" child until BeforeExpand swaps in the real group children. Clicking a label or pressing
' Enter loads that region's contents into the grid through ListView_Load. The fields
' _SelectionInProgress and _BarSelectionInProgress are set to True only while code changes the
' selection, so other handlers can tell program changes from user ones. SelectItem uses the result
' of SearchItem to decide which control gets the focus.
Imports System.Windows.Forms

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports Syncfusion.Windows.Forms.Tools.Navigation

Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Grouping

Partial Public Class Regionen_Tree
    Inherits System.Windows.Forms.UserControl

#Region "Methoden"

    ''' <summary>
    ''' Selects the region's grid record and scrolls it into view; any selection of more than one
    ''' record is replaced. If the GUID has no record, the selection is cleared. If that record is
    ''' already the only selection, its row is reloaded from the database instead.
    ''' </summary>
    Public Sub ListView_SelectItem(ByVal GUID_Region As String)
        Dim oRecord As Record = GetRecordByGUID(GUID_Region)

        If Not Me.GridGroupingControl.Table.SelectedRecords.Count = 1 Then
            If oRecord IsNot Nothing Then
                ' The flag is True only while Clear runs and is False again before Add, so code
                ' that reads _SelectionInProgress sees the clear as a program change but the new
                ' selection as a normal one.
                _SelectionInProgress = True
                Me.GridGroupingControl.Table.SelectedRecords.Clear()
                _SelectionInProgress = False
                Me.GridGroupingControl.Table.SelectedRecords.Add(oRecord)
                oRecord.SetCurrent()
                Me.GridGroupingControl.TableControl.ScrollCellInView(oRecord.GetRowIndex(), 1)
            Else
                Me.GridGroupingControl.Table.SelectedRecords.Clear()
            End If
        Else
            ' When oRecord is Nothing this test is False, because a selected record is never
            ' Nothing, so the Else branch clears the selection.
            If Me.GridGroupingControl.Table.SelectedRecords(0).Record Is oRecord Then
                ListView_UpdateListItem(FormatGUID_Std(GUID_Region), Nothing)
                Me.GridGroupingControl.TableControl.ScrollCellInView(oRecord.GetRowIndex(), 1)
            Else
                If oRecord IsNot Nothing Then
                    _SelectionInProgress = True
                    Me.GridGroupingControl.Table.SelectedRecords.Clear()
                    _SelectionInProgress = False
                    Me.GridGroupingControl.Table.SelectedRecords.Add(oRecord)
                    oRecord.SetCurrent()
                    Me.GridGroupingControl.TableControl.ScrollCellInView(oRecord.GetRowIndex(), 1)
                Else
                    Me.GridGroupingControl.Table.SelectedRecords.Clear()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a region wherever SearchItem finds it. A blank GUID returns before the wait cursor is
    ''' set.
    ''' </summary>
    Public Sub SelectItem(ByVal GUID_Region As String)
        Dim oRegion As clsRegion
        Dim sGUID_LastParent As String = ""

        If GUID_Region.Trim = "" Then Exit Sub
        Dim eStatus As eSearchStatus = SearchItem(FormatGUID_Std(GUID_Region))
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Dim iTry As Integer

        ' TreeView statuses refresh the tree node, expand its ancestors, load the grid and select
        ' the node. ListView means the region is only in the grid: its parent chain is expanded
        ' and the grid record is selected. NichtVorhanden first builds the tree down to the
        ' region.
        Select Case eStatus
            Case eSearchStatus.TreeView, eSearchStatus.TreeViewANDListView
                TreeView_UpdateListItem(FormatGUID_Std(GUID_Region), Nothing)
                ExpandAllParentItems(FormatGUID_Std(GUID_Region))
                ListView_Load(GUID_Region, True)
                iTry = 0
                ' Tries the selection at most seven times (iTry 0 through 6): the loop ends early
                ' once SelectedNode really is the found node, and otherwise ends after the check 6
                ' > 5.
                Do
                    If Me.trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Region), True).Count() > 0 Then
                        Me.trvGebiete.SelectedNode = Me.trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Region), True)(0)
                        If Me.trvGebiete.SelectedNode Is Me.trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Region), True)(0) Then Exit Do
                    End If
                    If iTry > 5 Then Exit Do
                    iTry += 1
                Loop
                Me.trvGebiete.Select()

            Case eSearchStatus.ListView
                oRegion = New clsRegion(Me._App, FormatGUID_Std(GUID_Region))
                ' The parent's GUID is expanded, not the region's own, because here the region
                ' exists only as a grid row.
                ExpandAllParentItems(FormatGUID_Std(oRegion.GUID_Parent))
                Me.GridGroupingControl.Select()
                ListView_SelectItem(GUID_Region)

            Case eSearchStatus.NichtVorhanden
                oRegion = New clsRegion(Me._App, FormatGUID_Std(GUID_Region))
                ' Expands every ancestor in ParentData order, so the nodes are created level by
                ' level. sGUID_LastParent ends up as the last ancestor expanded. If there are no
                ' parents, it stays "" and that empty value is passed to ListView_Load.
                For iParent As Integer = 0 To oRegion.Parents - 1
                    ExpandItem(FormatGUID_Std(oRegion.ParentData(iParent).GUID_Region))
                    sGUID_LastParent = FormatGUID_Std(oRegion.ParentData(iParent).GUID_Region)
                Next
                ListView_Load(sGUID_LastParent, True)
                iTry = 0
                Do
                    If Me.trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Region), True).Count() > 0 Then
                        Me.trvGebiete.SelectedNode = Me.trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Region), True)(0)
                        If Me.trvGebiete.SelectedNode Is Me.trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Region), True)(0) Then Exit Do
                    End If
                    If iTry > 5 Then Exit Do
                    iTry += 1
                Loop
                ' Searches again after the tree was built, so the focus goes to the control that
                ' now really holds the region.
                eStatus = SearchItem(FormatGUID_Std(GUID_Region))
                If eStatus = eSearchStatus.ListView Then
                    Me.GridGroupingControl.Select()
                    ListView_SelectItem(GUID_Region)
                Else
                    Me.trvGebiete.Select()
                End If
        End Select

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Marks each editable region in the list as a group and then rebuilds its parent in the tree
    ''' and the grid. An empty list returns before the cursor changes.
    ''' </summary>
    Private Sub ConvertToGroup(ByVal sGUIDs_Region As List(Of String))
        Dim oRegion As clsRegion
        Dim sGUID_Parent As String = ""
        Dim bChanged As Boolean = False

        If sGUIDs_Region.Count = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim nodParent As TreeNode

        For Each sGUID As String In sGUIDs_Region
            If CanEdit(FormatGUID_Std(sGUID), False) Then
                oRegion = New clsRegion(Me._App, FormatGUID_Std(sGUID))
                ' Only regions that are not yet groups are stored. Example: of three GUIDs, two
                ' already groups and one not, only that one is stored, and bChanged becomes True.
                If Not oRegion.Flag_Group Then
                    oRegion.Flag_Group = True
                    oRegion.Store()
                    bChanged = True
                End If
                ' Overwritten on each editable region, so after the loop this holds the parent of
                ' the last editable GUID in the list, and only that parent is refreshed.
                sGUID_Parent = FormatGUID_Std(oRegion.GUID_Parent)
            End If
        Next

        ' If nothing was stored, neither the tree nor the grid is touched.
        If bChanged Then
            UpdateItem(FormatGUID_Std(sGUID_Parent))
            If Me.trvGebiete.Nodes.Find(FormatGUID_Std(sGUID_Parent), True).Length > 0 Then
                nodParent = Me.trvGebiete.Nodes.Find(FormatGUID_Std(sGUID_Parent), True)(0)
                ' The grid is reloaded from the GUID in the found node's tag.
                ListView_Load(CType(nodParent.Tag, Tag_Regionsdaten).GUID_Region, True)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Turns a group back into a single region, but only when it has no children.
    ''' </summary>
    Private Sub ConvertToSingle(ByVal GUID_Region As String)
        If GUID_Region.Trim = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim oRegion As New clsRegion(Me._App, FormatGUID_Std(GUID_Region))
        If oRegion.HasChilds Then
            ' The cursor is reset before the message box so the dialog does not show a wait
            ' cursor.
            Me.Cursor = Cursors.Default
            System.Windows.Forms.MessageBox.Show("Sie können diese Gruppe nicht auflösen, da sie noch untergeordnete Elemente enthält.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            oRegion.Flag_Group = False
            oRegion.Store()
            ' Once stored as a non-group, the region's GUID is passed to DeleteItem.
            DeleteItem(FormatGUID_Std(oRegion.GUID_Region))
            Me.Cursor = Cursors.Default
        End If
    End Sub

#End Region

#Region "Controls Events"

#Region "Klasse TreeView"


    ''' <summary>
    ''' Ends a label edit in the tree. In Windows Forms, e.Label is Nothing when the user cancels,
    ''' so that case only cleans up. The placeholder node with the fixed GUID, which is also handled
    ''' in the Case below, is removed there. LabelEdit is switched off on each path, so every edit
    ''' must be started again elsewhere.
    ''' </summary>
    Private Sub trvGebiete_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trvGebiete.AfterLabelEdit

        Dim sRegion As String = ""
        Dim sGUID_Region As String = ""
        Dim sGUID_RegionParent As String = ""
        Dim oRegion As clsRegion
        Dim nodParent As TreeNode = Nothing
        Dim nodNew As TreeNode = Nothing
        Dim oTagData As Tag_Regionsdaten

        If e.Label Is Nothing Then
            'Abgebrochen
            e.CancelEdit = True
            If FormatGUID_Std(CType(e.Node.Tag, Tag_Regionsdaten).GUID_Region) = "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}" Then
                trvGebiete.SelectedNode.Remove()
            End If
            Me.trvGebiete.LabelEdit = False
            Exit Sub
        Else
            If Me.trvGebiete.SelectedNode Is Nothing Then Exit Sub
            sGUID_Region = FormatGUID_Std(CType(Me.trvGebiete.SelectedNode.Tag, Tag_Regionsdaten).GUID_Region)
            ' The first two fixed GUIDs refuse any rename. The third is the temporary node for a
            ' new region. Any other GUID is an existing region that gets renamed.
            Select Case sGUID_Region
                Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}"
                    'Alle Mandanten
                    e.CancelEdit = True
                Case "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}"
                    'Alle Regionen
                    e.CancelEdit = True
                Case "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                    'Neue Region
                    If e.Label Is Nothing Then
                        'Abgebrochen
                        e.CancelEdit = True
                        trvGebiete.SelectedNode.Remove()
                    Else
                        ' The parent and the typed name are read before the placeholder is
                        ' removed, because removing it also drops its Parent link. CancelEdit
                        ' keeps the typed text from being written onto the removed node.
                        trvGebiete.SuspendLayout()
                        sGUID_RegionParent = FormatGUID_Std(NZ(CType(Me.trvGebiete.SelectedNode.Parent.Tag, Tag_Regionsdaten).GUID_Region, ""))
                        sRegion = e.Label
                        nodParent = Me.trvGebiete.SelectedNode.Parent
                        e.CancelEdit = True
                        trvGebiete.SelectedNode.Remove()
                        ' A blank name or a parent without a GUID leaves the tree without the
                        ' placeholder and stores nothing.
                        If Not sRegion.Trim = "" And Not sGUID_RegionParent = "" Then
                            ' An empty GUID gives a new, unsaved region. After Store succeeds,
                            ' GUID_Region holds its assigned GUID, which becomes both the node key
                            ' and the tag.
                            oRegion = New clsRegion(Me._App, "")

                            With oRegion
                                .Region = sRegion
                                .GUID_Parent = sGUID_RegionParent
                                .Flag_Group = True
                                .GUID_User = Me.Application.User.GUID_User
                                If .Store Then
                                    oTagData = New Tag_Regionsdaten
                                    oTagData.GUID_Region = FormatGUID_Std(oRegion.GUID_Region)
                                    nodNew = nodParent.Nodes.Add(FormatGUID_Std(oRegion.GUID_Region), oRegion.Region)
                                    With nodNew
                                        .Tag = oTagData

                                    End With
                                    Me.trvGebiete.SelectedNode = nodNew
                                    RaiseEvent RegionRenamed(FormatGUID_Std(oRegion.GUID_Region))
                                End If
                            End With
                        End If
                        trvGebiete.ResumeLayout()
                    End If
                Case Else
                    'Bestehende Regions updaten
                    If e.Label Is Nothing Then
                        'Abgebrochen
                        e.CancelEdit = True

                    Else
                        oRegion = New clsRegion(Me._App, FormatGUID_Std(sGUID_Region))
                        oRegion.Region = e.Label

                        ' A failed Store cancels the edit, so the node keeps its old text.
                        If Not oRegion.Store Then
                            e.CancelEdit = True
                        Else
                            'Update ListView-Pfad
                            ListView_UpdatePath(FormatGUID_Std(sGUID_Region))
                            RaiseEvent RegionRenamed(FormatGUID_Std(sGUID_Region))
                        End If
                    End If
            End Select
        End If
        Me.trvGebiete.LabelEdit = False

    End Sub


    ''' <summary>
    ''' Enter loads the selected node's region into the grid and puts the focus back on the tree.
    ''' Left and Right are handled but do nothing.
    ''' </summary>
    Private Sub trvGebiete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvGebiete.KeyDown
        Dim oTagData As Tag_Regionsdaten

        Select Case e.KeyCode
            Case Keys.Enter
                If Me.trvGebiete.SelectedNode Is Nothing Then Exit Sub
                oTagData = CType(Me.trvGebiete.SelectedNode.Tag, Tag_Regionsdaten)
                ListView_Load(oTagData.GUID_Region, False)
                trvGebiete.Focus()
            Case Keys.Left

            Case Keys.Right

            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Only a click on the node's text loads the grid. Clicks on the plus sign or the icon fall
    ''' through to Case Else. _TreeView_NoSelectionLoad turns this off completely.
    ''' </summary>
    Private Sub trvGebiete_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvGebiete.NodeMouseClick
        Dim oTagData As Tag_Regionsdaten

        If Me._TreeView_NoSelectionLoad Then Exit Sub
        If e.Node Is Nothing Then Exit Sub

        Select Case trvGebiete.HitTest(e.Location).Location
            Case TreeViewHitTestLocations.Label
                oTagData = CType(e.Node.Tag, Tag_Regionsdaten)
                ListView_Load(oTagData.GUID_Region, False)
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds the node's children just before it opens, so the tree loads lazily, one level per
    ''' expansion.
    ''' </summary>
    Private Sub trvGebiete_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles trvGebiete.BeforeExpand
        If e.Node Is Nothing Then Exit Sub
        TreeView_UpdateNodeChilds(e.Node)
        trvGebiete.Focus()
    End Sub

#End Region

#End Region

#Region "TreeView"

    ''' <summary>
    ''' Syncs a node's children with the region's current group children from the database. Every
    ''' early Exit Sub inside Try still runs Finally, which restores the cursor and resumes layout.
    ''' Any exception ends the update at that point.
    ''' </summary>
    Private Sub TreeView_UpdateNodeChilds(ByVal oNode As TreeNode)
        Dim oRegion As clsRegion = Nothing
        Dim sGUID_Region As String
        Dim nodChild As TreeNode
        Dim bExpanded As Boolean
        Dim lstRemove As New List(Of String)
        Dim oTagData As Tag_Regionsdaten

        Try
            If oNode Is Nothing Then Exit Sub
            bExpanded = oNode.IsExpanded
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            trvGebiete.SuspendLayout()

            oTagData = CType(oNode.Tag, Tag_Regionsdaten)
            sGUID_Region = FormatGUID_Std(oTagData.GUID_Region)
            If sGUID_Region.Trim = "" Then Exit Sub
            If Me._App.Database.OLEDBConnection Is Nothing Then Exit Sub
            ' The connection is opened here if needed, because clsRegion reads through it.
            If Me._App.Database.OLEDBConnection.State <> ConnectionState.Open Then Me._App.Database.OLEDBConnection.Open()

            oRegion = New clsRegion(Me._App, FormatGUID_Std(sGUID_Region))
            ' Removes the empty child that only served to show the expand sign.
            oNode.Nodes.RemoveByKey(sGUID_Region & "_EMPTY")

            For Each nodChild In oNode.Nodes
                oTagData = CType(nodChild.Tag, Tag_Regionsdaten)
                ' Each current child becomes a removal candidate. While _IsInNewRegionMode is set,
                ' the new-region placeholder is left out, so the node being typed into survives
                ' the rebuild.
                If FormatGUID_Std(oTagData.GUID_Region) <> "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}" Or Not Me._IsInNewRegionMode Then lstRemove.Add(FormatGUID_Std(oTagData.GUID_Region))
            Next

            If oRegion.Childs > 0 Then
                For iChild As Integer = 0 To oRegion.Childs - 1
                    ' Only group children get nodes, so single regions never appear in the tree.
                    If oRegion.ChildData(iChild).IsGroup Then
                        ' Find with False searches direct children only. An unknown child gets a
                        ' new node with its own "_EMPTY" child so it can be expanded. A child that
                        ' is already shown is taken off the removal list.
                        If oNode.Nodes.Find(FormatGUID_Std(oRegion.ChildData(iChild).GUID_Region), False).Length = 0 Then
                            nodChild = oNode.Nodes.Add(FormatGUID_Std(oRegion.ChildData(iChild).GUID_Region), oRegion.ChildData(iChild).Region)
                            With nodChild
                                oTagData = New Tag_Regionsdaten
                                oTagData.GUID_Region = FormatGUID_Std(oRegion.ChildData(iChild).GUID_Region)
                                .Tag = oTagData
                                .Nodes.Add(FormatGUID_Std(oRegion.ChildData(iChild).GUID_Region) & "_EMPTY", "")
                                .ImageKey = "Folder"
                                .SelectedImageKey = "Folder"
                            End With
                        Else
                            lstRemove.Remove(FormatGUID_Std(oRegion.ChildData(iChild).GUID_Region))
                        End If
                    End If
                Next
            End If

            ' Whatever is left belongs to children that no longer exist or are no longer groups.
            For Each sGUID As String In lstRemove
                If FormatGUID_Std(sGUID) <> "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}" Or Not Me._IsInNewRegionMode Then oNode.Nodes.RemoveByKey(FormatGUID_Std(sGUID))
            Next

            ' Puts the node back into the expanded or collapsed state recorded before the rebuild.
            If bExpanded Then
                oNode.Expand()
            Else
                oNode.Collapse()
            End If
        Catch ex As Exception
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            trvGebiete.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Aktuallisiert einen TreeView-Eintrag
    ''' </summary>
    Private Sub TreeView_UpdateListItem(ByVal sGUID_Region As String, Optional ByVal oRegionUpdate As clsRegion = Nothing)
        ' Refreshes one node's text, tag and folder icon from the database. A node that is not in
        ' the tree is ignored.
        Dim oRegion As clsRegion
        Dim nodUpdate As TreeNode
        Dim oTagData As Tag_Regionsdaten
        oTagData = New Tag_Regionsdaten
        If Me.trvGebiete.Nodes.Count = 0 Then Exit Sub
        If Me.trvGebiete.Nodes.Find(FormatGUID_Std(sGUID_Region), True).Length = 0 Then Exit Sub
        nodUpdate = Me.trvGebiete.Nodes.Find(FormatGUID_Std(sGUID_Region), True)(0)
        If nodUpdate Is Nothing Then Exit Sub
        If oRegionUpdate Is Nothing Then
            oRegion = New clsRegion(Me._App, FormatGUID_Std(sGUID_Region))
        Else
            ' The passed object is reused only when its GUID string equals sGUID_Region exactly.
            ' Any other GUID, including a differently formatted one, reloads the region.
            If Not oRegionUpdate.GUID_Region = sGUID_Region Then
                oRegion = New clsRegion(Me._App, FormatGUID_Std(sGUID_Region))
            Else
                oRegion = oRegionUpdate
            End If
        End If

        nodUpdate.Text = oRegion.Region
        oTagData.GUID_Region = oRegion.GUID_Region

        With nodUpdate
            ' A new Tag_Regionsdaten replaces the tag, holding the GUID as returned by clsRegion.
            .Tag = oTagData
            .ImageKey = "Folder"
            .SelectedImageKey = "Folder"
        End With

    End Sub

#End Region

#Region "ListView"

    ''' <summary>
    ''' Returns the normalized GUIDs of the selected grid records, in the order of SelectedRecords.
    ''' By default the two fixed GUIDs are skipped. With no selection the list is empty.
    ''' </summary>
    Public Function ListView_SelectedGUID_Region(Optional ByVal ExcludeStandardItems As Boolean = True) As List(Of String)
        Dim lstGUIDs As New List(Of String)

        For iRecord As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
            If ExcludeStandardItems Then
                Select Case FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(iRecord).Record.GetData().Item("GUID_Region").ToString())
                    Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}"
                        'Alle Mandanten
                        Continue For
                    Case "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}"
                        'Alle Regionen
                        Continue For
                End Select
            End If
            lstGUIDs.Add(FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(iRecord).Record.GetData().Item("GUID_Region").ToString()))
        Next
        Return lstGUIDs
    End Function

    ''' <summary>
    ''' Writes a region's name, group flag, valid flag and owner into its grid record and repaints
    ''' the grid. An empty grid or an unknown GUID leaves it unchanged.
    ''' </summary>
    Private Sub ListView_UpdateListItem(ByVal sGUID_Region As String, Optional ByVal oRegionUpdate As clsRegion = Nothing)
        If Me.GridGroupingControl.Table.Records.Count = 0 Then Exit Sub
        Dim oRegion As clsRegion
        Dim oRecord As Record = GetRecordByGUID(sGUID_Region)
        If oRecord Is Nothing Then Exit Sub
        If oRegionUpdate Is Nothing Then
            oRegion = New clsRegion(Me._App, FormatGUID_Std(sGUID_Region))
        Else
            ' Same rule as in TreeView_UpdateListItem: the passed region is used only if its GUID
            ' string matches exactly.
            If Not oRegionUpdate.GUID_Region = sGUID_Region Then
                oRegion = New clsRegion(Me._App, FormatGUID_Std(sGUID_Region))
            Else
                oRegion = oRegionUpdate
            End If
        End If

        With oRecord
            .SetValue("Region", oRegion.Region)
            .SetValue("Flag_Group", oRegion.Flag_Group)
            .SetValue("Flag_Valid", oRegion.Flag_Valid)
            .SetValue("ID_Owner", oRegion.ID_Owner)
        End With
        Me.GridGroupingControl.Refresh()
    End Sub

    ''' <summary>
    ''' Rebuilds the breadcrumb as nested bars, one per ancestor with the region itself innermost,
    ''' and selects the region's bar. Example: parents A and B give A &gt; B &gt; region. Each bar's
    ''' Tag holds the normalized GUID.
    ''' </summary>
    Private Sub ListView_UpdatePath(ByVal sGUID_Region As String)
        Dim oRegion As clsRegion
        Dim oBar As Bar = Nothing
        Dim oBarParent As Bar = Nothing

        If Me.GridGroupingControl.Table.Records.Count = 0 Then Exit Sub
        oRegion = New clsRegion(Me._App, FormatGUID_Std(sGUID_Region))
        Me.NavigationView.Bars.Clear()

        For iParent As Integer = 0 To oRegion.Parents - 1
            ' ParentData lists the ancestors from the root (index 0) down to the direct parent.
            oBar = New Bar(oRegion.ParentData(iParent).Region) With {.Tag = FormatGUID_Std(oRegion.ParentData(iParent).GUID_Region)}
            ' The first ancestor is the only top-level bar, and each later one is added under the
            ' one before it.
            If Me.NavigationView.Bars.Count = 0 Then
                Me.NavigationView.Bars.Add(oBar)
                oBarParent = oBar
            Else
                oBarParent.Bars.Add(oBar)
                oBarParent = oBar
            End If
        Next

        oBar = New Bar(oRegion.Region) With {.Tag = FormatGUID_Std(oRegion.GUID_Region)}
        ' Without parents there is no bar to nest under, so the bar becomes the first one.
        If oBarParent Is Nothing Then
            Me.NavigationView.Bars.Add(oBar)
        Else
            oBarParent.Bars.Add(oBar)
        End If

        ' Selecting the bar raises NavigationView's selection handling. The flag marks this as a
        ' program change for the length of the assignment only.
        _BarSelectionInProgress = True
        Me.NavigationView.SelectedBar = oBar
        _BarSelectionInProgress = False
    End Sub

#End Region

End Class
