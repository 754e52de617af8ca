' Works a region tree (trvGebiete) and a grid list of regions. It handles deleting, moving regions
' by drag and drop, grid selection, and bulk updates of the official status, the service flag and
' the upload date in tblRegionen. Each bulk update runs one UPDATE per IN-list fragment from
' oGUIDs.Querys and then calls UpdateList. A drag starts in the tree (ItemDrag) or the grid
' (TableControlMouseDown) and carries a VB Collection of region GUIDs; trvGebiete_DragDrop checks
' it, raises BeforeMove, reparents the regions and reloads the list and the affected tree nodes.
' _TreeView_NoSelectionLoad is reset to False on every exit path of the drag handlers, and
' _SelectionInProgress stops SelectionChanged from firing more than once during SelectAll and
' ClearSelection.
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Grouping
Imports NORNERIO.Standard.Components

Partial Public Class Regionen_Tree
    Inherits System.Windows.Forms.UserControl

#Region "Variables"
#Region "TreeView/ListView"
#End Region
#End Region 'Variables

#Region "Funktionen"
#Region "BBF"
    ''' <summary>
    ''' Hands the selected regions to or from the current user group's owner ID, so that rows owned
    ''' by the group count as official.
    ''' </summary>
    Private Sub SetOffiziellStatus(oGUIDs As clsGUIDCollection, NewOffiziellStatus As Boolean)
        ' An owner ID of 0 means there is no group to hand ownership to, so nothing changes; the
        ' edit right is checked next.
        If _App.UserRights.ID_Owner = 0 Then Exit Sub

        With _App.User
            If .HasRights(BaseClasses.clsEnums.eUserRights.eEditOffiziellStatus, "", "", "") = False Then Exit Sub
        End With


        ' Each Item is put straight into IN (...), so it must already be a comma-separated list of
        ' quoted GUIDs.
        For Each Item As String In oGUIDs.Querys
            If NewOffiziellStatus Then
                'Eigentümer muss auf Benutzergruppe gesetzt werden, wenn Daten als Offiziell gekennzeichnet werden
                'Tun wir das nicht, werden die Daten als nicht offiziell gekennzeichnet, da weiterhin der Benutzereigentümer existiert
                _App.Database.Execute("UPDATE tblRegionen SET ID_Owner=" & _App.UserRights.ID_Owner & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Region IN (" & Item & ") AND (ID_Owner=0 OR ID_Owner IS NULL)")
            Else
                ' Clearing only touches rows owned by the current group, so rows owned by other
                ' groups stay official.
                _App.Database.Execute("UPDATE tblRegionen SET ID_Owner=0,Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Region IN (" & Item & ") AND ID_Owner=" & _App.UserRights.ID_Owner)
            End If
        Next

        ' Reloads the list so the changed rows show their new owner and Date_Changed.
        Call UpdateList()
    End Sub
#End Region
    ''' <summary>
    ''' Setting the flag marks every listed region; clearing it skips regions that already have a
    ''' Date_Service_Upload.
    ''' </summary>
    Private Sub SetFlagService(oGUIDs As clsGUIDCollection, NewFlagService As Boolean)
        For Each Item As String In oGUIDs.Querys
            If NewFlagService Then
                _App.Database.Execute("UPDATE tblRegionen SET Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " WHERE GUID_Region IN (" & Item & ")")
            Else
                ' With the extra condition, a region that has been uploaded once keeps
                ' Flag_Service set.
                _App.Database.Execute("UPDATE tblRegionen SET Flag_Service=" & clsGlobalFunctions.FormatBoolean(False, _App.Database.OLEDBConnection) & " WHERE GUID_Region IN (" & Item & ") AND Date_Service_Upload IS NULL")
            End If
        Next

        Call UpdateList()
    End Sub

    ''' <summary>
    ''' Clears only the upload date, and only for flagged regions, so they count as not yet uploaded
    ''' while keeping their flag.
    ''' </summary>
    Private Sub ResetCloudUpload(oGUIDs As clsGUIDCollection)
        For Each Item As String In oGUIDs.Querys
            _App.Database.Execute("UPDATE tblRegionen SET Date_Service_Upload=NULL WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND GUID_Region IN (" & Item & ")")
        Next

        Call UpdateList()
    End Sub

    ''' <summary>
    ''' Deletion of the selected tree node is left to the DeleteRegion handler; this method only
    ''' checks and asks for confirmation.
    ''' </summary>
    Private Sub Tree_DeleteSelected()

        If trvGebiete.SelectedNode Is Nothing Then Exit Sub

        Dim oRegion As Tag_Regionsdaten = CType(trvGebiete.SelectedNode.Tag, Tag_Regionsdaten)
        Dim GUID As String = clsGlobalFunctions.FormatGUID_Std(oRegion.GUID_Region)

        ' These three fixed GUIDs can never be deleted from the tree, and the method ends silently
        ' for them.
        Select Case GUID
            Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                Exit Sub
        End Select

        'CanDelete prüft auf Vorhandensein von GUID_Cloud_Ist_Download (Sonst kann die Region nicht zum Löschen markiert werden und es kann keine sofortige Synchronisation erreicht werden.)
        If Not [CanDelete](GUID, True) Then Exit Sub

        ' The GUID is formatted again before it is raised, so the handler always gets the standard
        ' form.
        If MessageBox.Show("Möchten Sie die ausgewählte Gruppe wirklich löschen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            'Event um im übergeordneten Fenster die Info zu erhalten, dass der Eintrag gelöscht wurde, 
            'Diese Routinen übernehmen das Löschen nicht aktiv
            RaiseEvent DeleteRegion(clsGlobalFunctions.FormatGUID_Std(GUID))
        End If
    End Sub

    ''' <summary>
    ''' Collects the deletable GUIDs from the grid selection; one GUID goes through the DeleteRegion
    ''' event, several are deleted here.
    ''' </summary>
    Private Sub ListView_DeleteSelected()
        Dim GUIDs As New List(Of String)

        If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

        For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
            ' Each selected record is read through its GUID_Region column; the same three fixed
            ' GUIDs as in Tree_DeleteSelected are skipped.
            Dim GUID As String = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Region").ToString())
            Select Case GUID
                Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                    Continue For
            End Select

            'CanDelete prüft auf Vorhandensein von GUID_Cloud_Ist_Download (Sonst kann die Region nicht zum Löschen markiert werden und es kann keine sofortige Synchronisation erreicht werden.)
            If [CanDelete](clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Region").ToString()), False) Then GUIDs.Add(clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Region").ToString()))
        Next

        ' Zero GUIDs here can also mean every selected row was one of the fixed GUIDs, and the
        ' same no-rights message is shown for that case.
        If GUIDs.Count = 0 Then
            'Keine Berechtigung für markierten Geltungsbereich
            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        ElseIf GUIDs.Count = 1 Then
            ' With one entry the parent form does the deletion, and then the list and the tree
            ' node behind the list are reloaded.
            If MessageBox.Show("Möchten Sie den ausgewählten Eintrag wirklich löschen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                'Event um im übergeordneten Fenster die Info zu erhalten, dass der Eintrag gelöscht wurde, 
                'Diese Routinen übernehmen das Löschen nicht aktiv
                RaiseEvent DeleteRegion(clsGlobalFunctions.FormatGUID_Std(GUIDs(0)))
                Call UpdateList()

                ' This refreshes the tree node of the region whose children the list shows, when
                ' that node exists in the tree.
                If Me.trvGebiete.Nodes.Find(clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True).Length > 0 Then Call TreeView_UpdateNodeChilds(Me.trvGebiete.Nodes.Find(clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True)(0))
            End If
        Else
            ' With several entries DeleteRegionen deletes them directly, and the prompt warns that
            ' regions with children are left in place.
            If MessageBox.Show("Möchten Sie die ausgewählten Einträge wirklich löschen?" & vbNewLine & vbNewLine & "Hinweis:" & vbNewLine & "Räumliche Einheiten werden von dieser Funktion nur dann gelöscht, wenn sie keine untergeordneten Elemente enthalten.", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Call DeleteRegionen(GUIDs)
                Call UpdateList()

                If Me.trvGebiete.Nodes.Find(clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True).Length > 0 Then Call TreeView_UpdateNodeChilds(Me.trvGebiete.Nodes.Find(clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True)(0))
            End If
        End If
    End Sub
#End Region 'Funktionen

#Region "Events"
    ''' <summary>
    ''' Blocks label editing for two of the fixed GUIDs; other nodes are not changed here.
    ''' </summary>
    Private Sub trvGebiete_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trvGebiete.BeforeLabelEdit
        If Me.trvGebiete.SelectedNode Is Nothing Then Exit Sub
        Dim oRegion As Tag_Regionsdaten = CType(Me.trvGebiete.SelectedNode.Tag, Tag_Regionsdaten)
        Dim GUID As String = clsGlobalFunctions.FormatGUID_Std(oRegion.GUID_Region)
        ' When CanEdit fails the method returns without setting CancelEdit, so the edit is not
        ' cancelled by this handler.
        If Not CanEdit(GUID, False) Then Exit Sub

        ' Setting LabelEdit to False turns off label editing for the whole tree, and this handler
        ' never turns it back on.
        Select Case GUID
            Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}"
                e.CancelEdit = True
                Me.trvGebiete.LabelEdit = False
            Case "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}"
                e.CancelEdit = True
                Me.trvGebiete.LabelEdit = False
        End Select
    End Sub
    ''' <summary>
    ''' Moves the dragged regions under the node under the cursor, which DragOver made the
    ''' SelectedNode; every exit clears the selection, focuses the grid and resets
    ''' _TreeView_NoSelectionLoad.
    ''' </summary>
    Private Sub trvGebiete_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvGebiete.DragDrop
        Dim GUID_Parent As String = ""
        ' Filled from the drag data; the tree's Collection starts with a Guid.Empty placeholder,
        ' while the grid's holds only region GUIDs.
        Dim RegionenToDrop As New Collection
        Dim RegionenGUIDsToDrop As New List(Of String)
        Dim ParentOfAllDrops As New List(Of String)
        Dim StopOperation As Boolean = False
        ' Holds the first dragged region GUID; it is used only to reject a drop onto that region
        ' itself.
        Dim GUID_NewParent As String = ""
        ' Set when the data starts with the Guid.Empty placeholder, which only the tree's ItemDrag
        ' adds; it triggers the extra confirmation.
        Dim FlagNonParent As Boolean = False
#Region "Abprüfungen"
        Try
            ' Any exception in these checks, such as a missing SelectedNode, ends up in the Catch
            ' below, which does the same cleanup.
            If e.Data Is Nothing Then
                Me.trvGebiete.SelectedNode = Nothing
                Me.GridGroupingControl.Focus()
                _TreeView_NoSelectionLoad = False
                Exit Sub
            End If

            ' GUID_Parent is the drop target, not the dragged item's current parent.
            Dim oRegion As Tag_Regionsdaten = CType(Me.trvGebiete.SelectedNode.Tag, Tag_Regionsdaten)
            GUID_Parent = clsGlobalFunctions.FormatGUID_Std(oRegion.GUID_Region)
            ' A drag that carries a plain string gives Nothing here, so reading Count throws and
            ' the Catch ends the drop.
            RegionenToDrop = TryCast(e.Data.GetData("Microsoft.VisualBasic.Collection"), Collection)

            If RegionenToDrop.Count = 0 Then
                Me.trvGebiete.SelectedNode = Nothing
                Me.GridGroupingControl.Focus()
                _TreeView_NoSelectionLoad = False
                Exit Sub
            Else
                ' Tree data (placeholder, X) sets FlagNonParent at i=1 and GUID_NewParent=X at
                ' i=2; grid data (A, B) sets GUID_NewParent=A at i=1 and stops.
                For i As Integer = 1 To RegionenToDrop.Count
                    If RegionenToDrop(i).ToString <> Guid.Empty.ToString.Trim And RegionenToDrop(1).ToString.Trim <> "" Then
                        GUID_NewParent = RegionenToDrop(i).ToString
                        Exit For
                    ElseIf RegionenToDrop(i).ToString = Guid.Empty.ToString.Trim And RegionenToDrop(1).ToString.Trim <> "" Then
                        FlagNonParent = True
                    End If
                Next
                If GUID_NewParent.Trim = "" Then
                    Me.trvGebiete.SelectedNode = Nothing
                    Me.GridGroupingControl.Focus()
                    _TreeView_NoSelectionLoad = False
                    Exit Sub
                Else
                    ' Compares only the first real dragged GUID with the target, so dropping a
                    ' node onto itself does nothing.
                    If clsGlobalFunctions.GUID_Equal(GUID_NewParent, GUID_Parent) Then
                        'Auf diesem Weg beugen wir einer Exception vor, nämlich wann man versucht, einen Geltungsbereich auf sich selbst zu verschieben
                        Me.trvGebiete.SelectedNode = Nothing
                        Me.GridGroupingControl.Focus()
                        _TreeView_NoSelectionLoad = False
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            ' Same cleanup as the early exits, so a failed check leaves no node selected.
            Me.trvGebiete.SelectedNode = Nothing
            Me.GridGroupingControl.Focus()
            _TreeView_NoSelectionLoad = False
            Exit Sub
        End Try
#End Region

        Try
            ' Only a drag from the tree asks for confirmation; a drag from the grid moves without
            ' asking.
            If FlagNonParent Then
                If Not MessageBox.Show("Möchten Sie diese Einträge wirklich verschieben?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Me.trvGebiete.SelectedNode = Nothing
                    Me.GridGroupingControl.Focus()
                    _TreeView_NoSelectionLoad = False
                    Exit Sub
                End If
            End If

            ' Any BeforeMove handler can set StopOperation to True (ByRef) to cancel the move
            ' before the cursor or layout change.
            RaiseEvent BeforeMove(StopOperation)
            If StopOperation Then
                Me.trvGebiete.SelectedNode = Nothing
                Me.GridGroupingControl.Focus()
                _TreeView_NoSelectionLoad = False
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            Me.trvGebiete.SuspendLayout()

            ParentOfAllDrops.Clear()

            ' A region is skipped when it is blank, is the placeholder, or fails CanBeParent for
            ' the target.
            If GUID_Parent <> "" Then
                For i As Integer = 1 To RegionenToDrop.Count
                    If RegionenToDrop(i).ToString.Trim <> "" And RegionenToDrop(i).ToString <> Guid.Empty.ToString() Then
                        ' Loads each dragged region to read its current parent and to check
                        ' whether it may go under GUID_Parent.
                        Dim oRegion As BaseClasses.clsRegion = New BaseClasses.clsRegion(_App, clsGlobalFunctions.FormatGUID_Std(RegionenToDrop(i).ToString))

                        If Not oRegion.CanBeParent(GUID_Parent) Then Continue For

                        ' Only the first accepted region's old parent is recorded: dragging A and
                        ' B from P onto T records [P], and P and T are reloaded later.
                        If ParentOfAllDrops.Count = 0 Then
                            If Not clsGlobalFunctions.GUID_Equal(oRegion.GUID_Parent, GUID_Parent) Then
                                If Not ParentOfAllDrops.Contains(clsGlobalFunctions.FormatGUID_Std(oRegion.GUID_Parent)) Then ParentOfAllDrops.Add(clsGlobalFunctions.FormatGUID_Std(oRegion.GUID_Parent))
                            End If
                        End If

                        ' Adds the GUID as it came from the drag data; only the clsRegion
                        ' constructor and the parent lookup get the formatted version.
                        RegionenGUIDsToDrop.Add(RegionenToDrop(i))
                    End If
                Next

                ' Nothing could be moved; this Exit Sub still runs the Finally cleanup below.
                If RegionenGUIDsToDrop.Count = 0 Then
                    Exit Sub
                End If

                ' Writes the new parent for all accepted regions in one call, before any display
                ' is reloaded.
                Call Functionen.SetGUIDParentRegionen(_App, GUID_Parent, "", RegionenGUIDsToDrop)

                'Update ListView, Parentnode
                If Me.trvGebiete.Nodes.Find(clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True).Length > 0 Then
                    Dim ActiveNode As TreeNode = Me.trvGebiete.Nodes.Find(clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True)(0)

                    Dim oRegion As Tag_Regionsdaten = CType(ActiveNode.Tag, Tag_Regionsdaten)

                    ' Reloads the grid for the region it currently shows, but only when that
                    ' region has a node in the tree.
                    Call ListView_Load(oRegion.GUID_Region, True)
                End If
            End If

            'Update Treeview, Parentnode
            Call TreeView_UpdateNodeChilds(Me.trvGebiete.Nodes.Find(clsGlobalFunctions.FormatGUID_Std(GUID_Parent), True)(0))

            'Update Treeview, Parentnode
            For Each GUID As String In ParentOfAllDrops
                ' Old parents are looked up by key, and a parent with no node in the tree is
                ' skipped.
                If GUID.Trim <> "" Then
                    If Me.trvGebiete.Nodes.Find(clsGlobalFunctions.FormatGUID_Std(GUID), True).Length > 0 Then
                        Call TreeView_UpdateNodeChilds(Me.trvGebiete.Nodes.Find(clsGlobalFunctions.FormatGUID_Std(GUID), True)(0))
                    End If
                End If
            Next

        Catch ex As Exception

        Finally
            ' Runs after a success, after the early Exit Sub, and after any exception, which the
            ' empty Catch above swallows without a message.
            Me.trvGebiete.ResumeLayout()
            Me.trvGebiete.SelectedNode = Nothing
            Me.GridGroupingControl.Focus()
            _TreeView_NoSelectionLoad = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub trvGebiete_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvGebiete.DragEnter
        ' Only Collection data is accepted; the empty string the grid sends when nothing is
        ' editable gets None, so it cannot be dropped.
        If e.Data.GetDataPresent("Microsoft.VisualBasic.Collection") Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub trvGebiete_DragLeave(sender As Object, e As EventArgs) Handles trvGebiete.DragLeave
        Me.GridGroupingControl.Focus()
        _TreeView_NoSelectionLoad = False
    End Sub

    ''' <summary>
    ''' Selects the node under the mouse while dragging, so that DragDrop takes SelectedNode as the
    ''' target.
    ''' </summary>
    Private Sub trvGebiete_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvGebiete.DragOver

        Dim CursorPt As Point = Me.trvGebiete.PointToClient(Cursor.Position)

        ' With a tree height of 300, a cursor at Y=285 gives 305 > 300 and sends wParam 1; a Y
        ' below Top+20 sends wParam 0.
        If CursorPt.Y + 20 > Me.trvGebiete.Height Then
            SendMessage(Me.trvGebiete.Handle, &H115, 1, 1)
        ElseIf CursorPt.Y < Me.trvGebiete.Top + 20 Then
            SendMessage(Me.trvGebiete.Handle, &H115, 0, 1)
        End If

        ' The flag is True only while SelectedNode changes below and is set back to False right
        ' after.
        _TreeView_NoSelectionLoad = True

        Dim MousePos As Drawing.Point = MousePosition
        Dim MousePointOnTree As Drawing.Point = Me.trvGebiete.PointToClient(MousePos)

        Me.trvGebiete.Focus()

        ' GetNodeAt gives Nothing over empty space, which leaves no SelectedNode and makes
        ' DragDrop end in its Catch.
        Me.trvGebiete.SelectedNode = Me.trvGebiete.GetNodeAt(MousePointOnTree)

        _TreeView_NoSelectionLoad = False

    End Sub

    ''' <summary>
    ''' Starts a tree drag with one node: a Guid.Empty placeholder followed by the node's GUID if
    ''' CanEdit allows it.
    ''' </summary>
    Private Sub trvGebiete_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles trvGebiete.ItemDrag

        Dim MarkierteKnoten As Collection = New Collection

        If e.Button = MouseButtons.Left Then
            If e.Item Is Nothing Then Exit Sub

            Dim Node_Selected As TreeNode = CType(e.Item, TreeNode)


            ' The placeholder also marks the data as coming from the tree, which sets
            ' FlagNonParent in DragDrop.
            MarkierteKnoten.Add(Guid.Empty.ToString.Trim) 'Benötigt, damit die Klasse Collection einen Wert tragen kann (schreckliches working around)

            Dim oRegion As Tag_Regionsdaten = CType(Node_Selected.Tag, Tag_Regionsdaten)

            If oRegion.GUID_Region.Trim <> "" Then
                If CanEdit(oRegion.GUID_Region.Trim, False) Then MarkierteKnoten.Add(oRegion.GUID_Region.Trim)
            End If

            ' A count below 2 means the node's GUID was blank or not editable, so no drag starts.
            If MarkierteKnoten.Count < 2 Then Exit Sub
            Call Me.trvGebiete.DoDragDrop(MarkierteKnoten, DragDropEffects.Move)

        End If

    End Sub

    ''' <summary>
    ''' A left press on a selected row drags all selected editable GUIDs; a right press sets the
    ''' selection and context-menu state for the clicked cell.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlMouseDown(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlMouseEventArgs) Handles _
    GridGroupingControl.TableControlMouseDown
        'Note: Before Drag&Drop TableControlMouseDown would be enough, but not more because
        '      Single Mousclick it will trigger this event to (e.g. At Delete checkfax). This 
        '      leads to Collection problem (there is only data of the next entry) when you 
        '      fast drags over several rows after cklick (want to trigger the Singleclick)
        '      e.g. for save. So Event change to TableControlMouseDown from TableControlMouseMove. 

        Dim MarkierteKnoten As Collection = New Collection
        Dim result As System.Windows.Forms.DragDropEffects
        ' e.Inner holds the mouse position inside the table control, which PointToRowCol needs.
        Dim MyPoint As System.Drawing.Point = New Point(e.Inner.X, e.Inner.Y)

        Dim ThisTable As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControl
        Dim ThisGridGroupingControl As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl

        Select Case e.Inner.Button
            Case Windows.Forms.MouseButtons.Left
                ' Only a GridGroupingControl sender is handled; for any other sender the cast
                ' gives Nothing and the click is ignored.
                ThisGridGroupingControl = TryCast(IIf(TypeOf sender Is Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl, sender, Nothing), Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl)

                If ThisGridGroupingControl IsNot Nothing Then
                    ThisTable = ThisGridGroupingControl.TableControl
                    Dim row As Integer, col As Integer
                    If ThisTable.PointToRowCol(MyPoint, row, col) Then
                        'Eingangsdaten
                        row -= 2
                        col -= 1

                        ' The offsets turn grid coordinates into a record index and a visible
                        ' column index: grid row 3, column 2 becomes record 1, column 1.
                        If row > -1 And col > -1 Then
                            ' A press on an unselected row starts no drag, so a plain click can
                            ' change the selection.
                            If GridGroupingControl.Table.Records(row).IsSelected Then
                                For Each SelectedRecord As Syncfusion.Grouping.SelectedRecord In ThisGridGroupingControl.Table.SelectedRecords
                                    If SelectedRecord.Record.GetData().Item("GUID_Region").ToString.Trim <> "" Then
                                        If Not MarkierteKnoten.Contains(SelectedRecord.Record.GetData().Item("GUID_Region").ToString.Trim) Then
                                            If CanEdit(SelectedRecord.Record.GetData().Item("GUID_Region").ToString.Trim, False) Then MarkierteKnoten.Add(SelectedRecord.Record.GetData().Item("GUID_Region").ToString.Trim)
                                        End If
                                    End If
                                Next
                                ' When no selected record is editable, an empty string is dragged,
                                ' and the tree's DragEnter rejects it.
                                If MarkierteKnoten.Count = 0 Then
                                    result = ThisTable.DoDragDrop("", DragDropEffects.Move)
                                Else
                                    result = ThisTable.DoDragDrop(MarkierteKnoten, DragDropEffects.Move)
                                End If
                            End If
                        End If
                    End If
                End If
            ' Right-click keeps a selection that contains the clicked row and otherwise replaces
            ' it with that row.
            Case Windows.Forms.MouseButtons.Right
                ThisGridGroupingControl = TryCast(IIf(TypeOf sender Is Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl, sender, Nothing), Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl)

                If ThisGridGroupingControl IsNot Nothing Then
                    ThisTable = ThisGridGroupingControl.TableControl
                    Dim row As Integer, col As Integer
                    If ThisTable.PointToRowCol(MyPoint, row, col) Then
                        'Eingangsdaten
                        row -= 2
                        col -= 1

                        If row > -1 And col > -1 Then
                            'Umschaltrechte incl. Rechtsklick werden gleichzeitig umgestellt
                            'zurücksetzen
                            If GridGroupingControl.Table.Records(row).IsSelected = False Then
                                GridGroupingControl.Table.SelectedRecords.Clear()
                                GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(row))
                            End If

                            ' Stores the clicked row, column and cell text for the context menu;
                            ' the value comes from the visible column's name.
                            _LastContextMenuRowIndex = row : _LastContextMenuColIndex = col : _LastContextMenuValue = GridGroupingControl.Table.Records(row)(GridGroupingControl.TableDescriptor.VisibleColumns(col).Name).ToString()
                        Else
                            ' A right-click outside the records clears the selection and the
                            ' stored value but keeps the computed row index, which can be
                            ' negative.
                            GridGroupingControl.Table.SelectedRecords.Clear()
                            _LastContextMenuValue = Nothing
                            _LastContextMenuRowIndex = row
                        End If
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Handles the grid's SelectionChanged event and passes it on as SelectionChanged and
    ''' RegionSelected.
    ''' </summary>
    Private Sub GridGroupingControl_SelectedRecordsChanged() Handles _
    GridGroupingControl.SelectionChanged

        If Not _SelectionInProgress Then
            RaiseEvent SelectionChanged()
        End If

        ' While the tree has focus, as during DragOver, RegionSelected is not raised, but
        ' SelectionChanged above still is.
        If Me.trvGebiete.Focused Then Exit Sub

        If GridGroupingControl.Table.Records.Count = 0 Then
            RaiseEvent RegionSelected()
        ElseIf GridGroupingControl.Table.SelectedRecords.Count = 0 Then
            RaiseEvent RegionSelected()
        Else
            ' With more than one record selected there is no single current record, so
            ' CurrentRecord is cleared before RegionSelected.
            If GridGroupingControl.Table.SelectedRecords.Count > 1 Then
                GridGroupingControl.Table.CurrentRecord = Nothing
            End If
            RaiseEvent RegionSelected()
        End If

    End Sub

    ''' <summary>
    ''' The flag stops the grid handler from raising SelectionChanged during Clear and AddRange, so
    ''' the event below is raised only once.
    ''' </summary>
    Public Sub SelectAll()
        _SelectionInProgress = True
        Me.GridGroupingControl.Table.SelectedRecords.Clear()
        Me.GridGroupingControl.Table.SelectedRecords.AddRange(Me.GridGroupingControl.Table.Records)
        _SelectionInProgress = False

        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' Uses the same flag pattern as SelectAll: the grid handler stays silent and this method
    ''' raises SelectionChanged once.
    ''' </summary>
    Public Sub ClearSelection()
        _SelectionInProgress = True
        Me.GridGroupingControl.Table.SelectedRecords.Clear()
        _SelectionInProgress = False

        RaiseEvent SelectionChanged()
    End Sub

#End Region 'Events

#Region "Events"

#End Region
End Class
