' Keyboard and mouse handling for the grid that lists the contents of the location loaded from the
' tree. Both grid key events pass into GridKeyDown, which deletes, opens the selected row, moves
' up to the parent location, or jumps to a row whose Ortsbezeichnung starts with a typed letter.
' Opening a row edits a non-group record through the context menu handler. Opening a group record
' syncs the tree view to it, then reloads the list with the group's contents and selects the first
' record.
Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports Syncfusion.Grouping

Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl

    Private Sub GridKeyDown(KeyCode As Keys, Control As Boolean)
        Select Case KeyCode

            Case Keys.Delete
                ListView_DeleteSelected()

            ' With Control held, A returns here so the letter search below does not run; a plain A
            ' falls through to it.
            Case Keys.A
                If Control Then
                    Return
                End If

            Case Keys.Enter, Keys.Right
                ListView_OpenSelectedItem()

            ' Left loads the parent's list and reselects the location that was loaded before, so
            ' the user stays on the item they came from. A blank parent GUID means there is no
            ' higher level, and nothing changes.
            Case Keys.Left
                Dim OldGUID As String = _ListView_LoadedGUID
                Dim ParentGUID As String = Functionen.GetGUID_Ort_Parent(_App, OldGUID)

                If Not ParentGUID.Trim = "" Then
                    Me.ListView_Load(ParentGUID, False)

                    Me.ListView_SelectItem(OldGUID)
                End If
        End Select


        ' Keys.A to Keys.Z have the same values as the uppercase ASCII letters, so Chr(KeyCode)
        ' gives the letter compared against the upper-cased name.
        If KeyCode >= Keys.A And KeyCode <= Keys.Z Then
            If GridGroupingControl.Table.Records.Count > 0 Then

                ' The search wraps from the selected record. Example: with 10 records and the
                ' selection at index 4, indexes 5 to 9 are tried first, then 0 to 4. With no
                ' selection, ItemIndex stays at 9, so the second loop covers every record from 0.
                Dim ItemIndex As Integer = GridGroupingControl.Table.Records.Count - 1

                If GridGroupingControl.Table.SelectedRecords.Count > 0 Then
                    ' GetRowIndex minus 2 is used as the record's index in Records.
                    ItemIndex = GridGroupingControl.Table.SelectedRecords(0).Record.GetRowIndex - 2

                    For I As Integer = ItemIndex + 1 To GridGroupingControl.Table.Records.Count - 1
                        If NZ(GridGroupingControl.Table.Records(I).Item(GridGroupingControl.Column_DataBaseFieldName("Ortsbezeichnung")), "").ToString.Trim.ToUpper.StartsWith(Chr(KeyCode)) Then
                            ' The flag is raised only while the old selection is cleared and is
                            ' lowered again before the new record is added.
                            _SelectionInProgress = True
                            GridGroupingControl.Table.SelectedRecords.Clear()
                            _SelectionInProgress = False

                            GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(I))
                            GridGroupingControl.Table.Records(I).SetCurrent()


                            Return
                        End If
                    Next
                End If


                ' The selected record itself is included, so if it is the only match it stays
                ' selected.
                For I As Integer = 0 To ItemIndex
                    If NZ(GridGroupingControl.Table.Records(I).Item(GridGroupingControl.Column_DataBaseFieldName("Ortsbezeichnung")), "").ToString.Trim.ToUpper.StartsWith(Chr(KeyCode)) Then
                        _SelectionInProgress = True
                        GridGroupingControl.Table.SelectedRecords.Clear()
                        _SelectionInProgress = False

                        GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(I))
                        GridGroupingControl.Table.Records(I).SetCurrent()


                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub GridGroupingControl_TableControlCurrentCellKeyDown(sender As Object, e As GridTableControlKeyEventArgs) Handles GridGroupingControl.TableControlCurrentCellKeyDown
        Select Case e.Inner.KeyCode
            ' Keys.Return has the same value as Keys.Enter, so GridKeyDown opens the selected
            ' item.
            Case Keys.Return
                GridKeyDown(e.Inner.KeyCode, e.Inner.Control)

            Case Keys.Delete
                ListView_DeleteSelected()
        End Select
    End Sub

    Private Sub GridGroupingControl_TableControlKeyDown(sender As Object, e As GridTableControlKeyEventArgs) Handles GridGroupingControl.TableControlKeyDown
        Select Case e.Inner.KeyCode
            ' Enter is ignored here and reaches GridKeyDown only through the current-cell key
            ' event.
            Case Keys.Enter
                Return
        End Select

        GridKeyDown(e.Inner.KeyCode, e.Inner.Control)
    End Sub

    ''' <summary>
    ''' Makes record 0 selected and current. An empty list leaves the selection as it is.
    ''' </summary>
    Private Sub ListView_SelectFirst()
        If GridGroupingControl.Table.Records.Count = 0 Then
            Return
        End If


        GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(0))

        GridGroupingControl.Table.CurrentRecord = GridGroupingControl.Table.SelectedRecords(0).Record
    End Sub


    Private Sub ListView_OpenSelectedItem()
        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
            Return
        End If

        Cursor.Current = Cursors.WaitCursor

        ' A null Flag_Group counts as 0, so the record is treated as a non-group item and opened
        ' for editing.
        Dim IsGroup As Boolean = NZ(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item(GridGroupingControl.Column_DataBaseFieldName("Flag_Group")), 0)
        Dim GUID_Selected As String = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item(GridGroupingControl.Column_DataBaseFieldName("GUID_Ort")).ToString)
        Dim GUID_LoadedList As String = FormatGUID_Std(_ListView_LoadedGUID)


        If Not IsGroup Then
            Menu_Clicked(_ContextMenu_List.Items(cCMenu_List_Edit.ToString), Nothing)

        Else
            ' If the group is already in the tree, its node is refreshed, its parents are expanded
            ' and it is selected. Otherwise each parent from the loaded clsOrt is expanded in
            ' order, starting at index 0.
            Select Case SearchItem(FormatGUID_Std(GUID_Selected))
                Case Gebiete_Tree.eSearchStatus.TreeView, Gebiete_Tree.eSearchStatus.TreeViewANDListView

                    Me.TreeView_UpdateListItem(FormatGUID_Std(GUID_Selected), Nothing)

                    Me.ExpandAllParentItems(FormatGUID_Std(GUID_Selected))

                    Dim FoundNode As TreeNode()
                    FoundNode = trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Selected), True)
                    If FoundNode.Length > 0 Then
                        trvGebiete.SelectedNode = FoundNode(0)

                    End If

                Case Else
                    Dim Item As BaseClasses.clsOrt = New BaseClasses.clsOrt(_App, FormatGUID_Std(GUID_Selected), False)

                    For I As Integer = 0 To Item.Parents - 1
                        Me.ExpandItem(FormatGUID_Std(Item.ParentData(I).GUID_Ort))
                    Next
            End Select

            ' The list is loaded with the selected group's own GUID, so the grid then shows that
            ' group's contents.
            Me.ListView_Load(GUID_Selected, False)
            ListView_SelectFirst()


            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub GridGroupingControl_TableControlCellDoubleClick(sender As Object, e As GridTableControlCellClickEventArgs) Handles GridGroupingControl.TableControlCellDoubleClick
        If e.Inner.MouseEventArgs.Button = MouseButtons.Left Then

            ' The row index minus 2 is negative for double-clicks on rows above the first record,
            ' and those clicks are ignored.
            Dim SelectedIndex As Integer = e.Inner.RowIndex - 2

            If SelectedIndex >= 0 Then

                ListView_OpenSelectedItem()
            End If
        End If
    End Sub
End Class
