' Handles the location tree (trvGebiete), the location grid (GridGroupingControl) and the path bar
' (NavigationView), and keeps them in step with stored clsOrt locations. Tree events start the
' work: label edits create or rename a location through clsOrt.Store, while Enter or a click on a
' label loads the grid through ListView_Load. Tree nodes carry a Tag_Ortsdaten whose GUID_Ort is
' the node key, formatted with FormatGUID_Std, so nodes can later be found with Nodes.Find.
' Several reserved GUIDs, marked by their inline comments, are refused for editing and are left
' out of the selection results.
Imports System.Data.SqlClient
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Text

Imports NORNERIO.MultiBaseCS.BaseClasses


Imports Syncfusion.Windows.Forms.Tools.Navigation
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Tools
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components

Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl

    Private Sub trvGebiete_AfterLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles trvGebiete.AfterLabelEdit

        Dim sGUID_ParentItem As String = ""
        Dim sGUID_ParentItem_EditedNode As String = ""
        Dim oNewOrt As clsOrt
        Dim oParentNode As TreeNode = Nothing
        Dim oTagData As Tag_Ortsdaten
        Dim sText As String = ""
        Dim oMyNodeParent As TreeNode = Nothing

        Try
            'Editieren abgebrochen
            If e.Label Is Nothing Then
                e.CancelEdit = True
                oTagData = e.Node.Tag

                ' A cancelled edit on the placeholder node for a new location discards that node,
                ' so an unnamed entry never stays in the tree.
                If FormatGUID_Std(oTagData.GUID_Ort) = "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}" Then 'Neuer Ort
                    trvGebiete.SelectedNode.Remove()

                End If

                trvGebiete.LabelEdit = False
                Exit Sub
            End If

            ' Every path below reads the selected node's Tag, so with no selection nothing is
            ' stored and LabelEdit keeps its current value.
            If trvGebiete.SelectedNode Is Nothing = True Then Exit Sub

            oTagData = trvGebiete.SelectedNode.Tag
            sGUID_ParentItem_EditedNode = FormatGUID_Std(oTagData.GUID_Ort)

            ' The five reserved GUIDs only cancel the edit, so their labels keep their old text.
            Select Case sGUID_ParentItem_EditedNode
                Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}" 'All Items
                    e.CancelEdit = True

                Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}" 'Alle Items
                    e.CancelEdit = True

                Case "{83F70756-78E4-478B-BCB7-15B37E126527}" 'Golflächen
                    e.CancelEdit = True

                Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"  'Standard-Items
                    e.CancelEdit = True

                Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}" 'Blockbezeichner
                    e.CancelEdit = True

                Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}" 'Neuer Ort

                    If e.Label Is Nothing Then 'Editieren abgebrochen
                        e.CancelEdit = True
                        trvGebiete.SelectedNode.Remove()
                    Else
                        ' Paired with the ResumeLayout at the end of this branch; the catch block
                        ' also resumes layout if an exception occurs in between.
                        trvGebiete.SuspendLayout()

                        oTagData = trvGebiete.SelectedNode.Parent.Tag
                        sGUID_ParentItem = FormatGUID_Std(NZ(oTagData.GUID_Ort, ""))
                        sText = e.Label
                        oParentNode = trvGebiete.SelectedNode.Parent

                        ' The placeholder is cancelled and removed before storing, and a fresh
                        ' node is added later keyed by the stored GUID. Tree lookups by GUID key,
                        ' as in TreeView_UpdateListItem, then find the real location.
                        e.CancelEdit = True
                        trvGebiete.SelectedNode.Remove()

                        ' Blank text or a parent without a GUID stores nothing; the placeholder is
                        ' already gone, so the tree simply loses it.
                        If sText.Trim <> "" And sGUID_ParentItem <> "" Then


                            oNewOrt = New clsOrt(_App, "", False)
                            oNewOrt.Ortsbezeichnung = sText
                            oNewOrt.GUID_Parent = sGUID_ParentItem
                            oNewOrt.Flag_Group = True
                            oNewOrt.GUID_User = Application.User.GUID_User
                            ' -1 makes TreeView_UpdateListItem show a yellow folder, and
                            ' ListView_UpdateListItem sorts the group with Flag_Group_Sort = True.
                            oNewOrt.ID_Verwendung = -1

                            If oNewOrt.Store = True Then
                                oTagData = New Tag_Ortsdaten

                                oTagData.GUID_Ort = FormatGUID_Std(oNewOrt.GUID_Ort)
                                oTagData.ID_Verwendung = -1

                                oMyNodeParent = oParentNode.Nodes.Add(FormatGUID_Std(oNewOrt.GUID_Ort), oNewOrt.Ortsbezeichnung)
                                With oMyNodeParent
                                    .Tag = oTagData
                                End With
                                trvGebiete.SelectedNode = oMyNodeParent
                                RaiseEvent OrtRenamed(FormatGUID_Std(oNewOrt.GUID_Ort))

                                UpdateList()

                            End If
                        End If

                        trvGebiete.ResumeLayout()
                    End If

                Case Else

                    If e.Label Is Nothing Then 'Editieren abgebrochen
                        e.CancelEdit = True
                    Else

                        ' -> UPDATE der Zone
                        oNewOrt = New clsOrt(_App, FormatGUID_Std(sGUID_ParentItem_EditedNode), False)
                        oNewOrt.Ortsbezeichnung = e.Label

                        If oNewOrt.Store = False Then

                            e.CancelEdit = True
                        Else
                            RaiseEvent OrtRenamed(FormatGUID_Std(sGUID_ParentItem_EditedNode))
                            ' After a successful rename the path bar is rebuilt, because the
                            ' edited name may appear in it.
                            ListView_UpdatePath(FormatGUID_Std(sGUID_ParentItem_EditedNode))
                        End If
                    End If
            End Select

            ' LabelEdit is turned off after every outcome, the catch block included, so each edit
            ' needs label editing to be enabled again.
            trvGebiete.LabelEdit = False
        Catch ex As Exception
            trvGebiete.LabelEdit = False
            trvGebiete.ResumeLayout()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub trvGebiete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvGebiete.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter

                    ' With no selected node this line throws, and the empty catch ignores the key
                    ' press.
                    Dim oTagData As Tag_Ortsdaten = trvGebiete.SelectedNode.Tag
                    ListView_Load(oTagData.GUID_Ort, False)
                    trvGebiete.Focus()

            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub trvGebiete_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles trvGebiete.NodeMouseClick
        Try

            ' While this flag is set, clicks never reload the grid; the Finally block still resets
            ' the cursor.
            If _TreeView_NoSelectionLoad = True Then Exit Sub

            Dim oTagData As Tag_Ortsdaten
            Dim Reg As TreeViewHitTestLocations 'Wo befindet sich die Maus

            If e.Node Is Nothing = True Then Exit Sub
            'Isoliert herausfinden, ob die Maus auf dem Knoten-Text war
            Reg = Me.trvGebiete.HitTest(e.Location).Location
            ' Only a hit on the node text loads the grid, so clicks on the expand glyph or the
            ' icon just expand or select.
            Select Case Reg
                Case TreeViewHitTestLocations.Label 'Testbedingung
                    oTagData = e.Node.Tag
                    ListView_Load(oTagData.GUID_Ort, False)
            End Select
        Catch ex As Exception
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub trvGebiete_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles trvGebiete.BeforeExpand
        If e.Node Is Nothing = True Then Exit Sub

        ' The node's children are refreshed before the tree shows them, so the expansion displays
        ' current data.
        TreeView_UpdateNodeChilds(e.Node)
        trvGebiete.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds one tree node from stored data. The node is found by its formatted GUID key at any
    ''' depth, taking the first match. A passed clsOrt is reused only when its GUID_Ort equals
    ''' sGUID_Ort exactly as written; otherwise the location is read again.
    ''' </summary>
    Private Sub TreeView_UpdateListItem(ByVal sGUID_Ort As String, Optional ByVal oOrtUpdate As clsOrt = Nothing)
        Dim oOrt As clsOrt
        Dim oNode As TreeNode
        Dim oTag As Tag_Ortsdaten
        oTag = New Tag_Ortsdaten

        If trvGebiete.Nodes.Count = 0 Then Exit Sub
        If trvGebiete.Nodes.Find(FormatGUID_Std(sGUID_Ort), True).Length = 0 Then Exit Sub


        oNode = trvGebiete.Nodes.Find(FormatGUID_Std(sGUID_Ort), True)(0)
        If oNode Is Nothing Then Exit Sub


        If oOrtUpdate Is Nothing Then
            oOrt = New clsOrt(_App, FormatGUID_Std(sGUID_Ort), False)
        Else
            If oOrtUpdate.GUID_Ort <> sGUID_Ort Then
                oOrt = New clsOrt(_App, FormatGUID_Std(sGUID_Ort), False)
            Else
                oOrt = oOrtUpdate
            End If
        End If

        oNode.Text = oOrt.Ortsbezeichnung
        oTag.ID_Verwendung = oOrt.ID_Verwendung
        oTag.GUID_Ort = oOrt.GUID_Ort
        ' A new Tag_Ortsdaten replaces the old one, so the Tag always matches the freshly read
        ' location.
        oNode.Tag = oTag

        ' Icon by ID_Verwendung: -1 gives yellow, -2 and -3 give gray, any other value gives
        ' green. For example, a value of 4 shows a green folder.
        Select Case oOrt.ID_Verwendung
            Case -1
                oNode.ImageKey = cFolderYellow : oNode.SelectedImageKey = cFolderYellow

            Case -2
                oNode.ImageKey = cFolderGray : oNode.SelectedImageKey = cFolderGray

            Case -3
                oNode.ImageKey = cFolderGray : oNode.SelectedImageKey = cFolderGray

            Case Else
                oNode.ImageKey = cFolderGreen : oNode.SelectedImageKey = cFolderGreen
        End Select

    End Sub

    ''' <summary>
    ''' Collects the GUIDs of the selected grid records in selection order, normalised with
    ''' FormatGUID_Std. When ExcludeStandardItems is True, the reserved GUIDs are skipped. An
    ''' exception returns the records gathered so far.
    ''' </summary>
    Public Function ListView_SelectedGUID_Ort(Optional ByVal ExcludeStandardItems As Boolean = True) As List(Of String)
        Dim oData As New List(Of String)
        Try
            For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                If ExcludeStandardItems = True Then
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}" 'Alle Items
                            'nix
                        Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}" 'All Items
                        Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}" 'Neuer Ort
                        Case "{83F70756-78E4-478B-BCB7-15B37E126527}" 'Golflächen
                        Case "{279CA18A-72CD-42F2-9169-01E9916811BB}" 'Standard-Items
                        Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}" 'Blockbezeichner
                        Case Else
                            oData.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End Select
                Else
                    oData.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))

                End If
            Next

            Return oData
        Catch ex As Exception
            Return oData
        End Try
    End Function

    ''' <summary>
    ''' Returns "" when no node is selected, or when the node is reserved and ExcludeStandardItems
    ''' is True; otherwise it returns the normalised GUID of the selected node.
    ''' </summary>
    Public Function TreeView_SelectedGUID_Ort(Optional ByVal ExcludeStandardItems As Boolean = True) As String
        Dim sGUID_Ort As String = ""

        If trvGebiete.SelectedNode Is Nothing Then Return ""

        Dim oTagData As Tag_Ortsdaten = trvGebiete.SelectedNode.Tag
        sGUID_Ort = oTagData.GUID_Ort

        If ExcludeStandardItems = True Then
            Dim sGUID As String = FormatGUID_Std(sGUID_Ort)
            Select Case sGUID
                Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}" 'Alle Items
                    Return ""
                Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}" 'All Items
                    Return ""
                Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}" 'Neuer Ort
                    Return ""

                Case "{83F70756-78E4-478B-BCB7-15B37E126527}" 'Golflächen
                    Return ""
                Case "{279CA18A-72CD-42F2-9169-01E9916811BB}" 'Standard-Items
                    Return ""
                Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}" 'Blockbezeichner
                    Return ""
            End Select
        End If
        Return FormatGUID_Std(sGUID_Ort)
    End Function

    ''' <summary>
    ''' Refreshes one grid row from stored data and reuses oOrtUpdate under the same rule as
    ''' TreeView_UpdateListItem. Does nothing when the grid is empty or no record has this GUID.
    ''' </summary>
    Private Sub ListView_UpdateListItem(ByVal sGUID_Ort As String, Optional ByVal oOrtUpdate As clsOrt = Nothing)

        Dim myRecord As Record
        Dim oOrt As clsOrt
        Dim sCombinedText As New StringBuilder

        If GridGroupingControl.Table.Records.Count = 0 Then Exit Sub

        myRecord = GetRecordByGUID(sGUID_Ort)
        If myRecord Is Nothing Then Exit Sub


        If oOrtUpdate Is Nothing Then
            oOrt = New clsOrt(_App, FormatGUID_Std(sGUID_Ort), False)
        Else
            If oOrtUpdate.GUID_Ort <> sGUID_Ort Then
                oOrt = New clsOrt(_App, FormatGUID_Std(sGUID_Ort), False)
            Else
                oOrt = oOrtUpdate
            End If
        End If

        ' Column_DataBaseFieldName maps each database field to the grid's column name before the
        ' value is written.
        myRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("Ortsbezeichnung"), oOrt.Ortsbezeichnung)
        myRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("Nummer"), oOrt.Nummer)
        myRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("Synonyme"), oOrt.Synonyme)
        myRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("Flag_Group"), oOrt.Flag_Group)
        myRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("Geometrietyp"), oOrt.Geometrietyp)
        myRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("ID_Verwendung"), oOrt.ID_Verwendung)
        myRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("ID_Owner"), oOrt.ID_Owner)
        ' The lock state is stored as 1 or 0, not as a Boolean.
        myRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("LockedItems"), IIf(_App.NetObjects.LockItems.Item_Locked(oOrt.GUID_Ort), 1, 0))

        ' Only groups with ID_Verwendung -1 or -2 get Flag_Group_Sort True; every other row,
        ' groups included, gets False.
        If oOrt.Flag_Group = True Then
            Select Case oOrt.ID_Verwendung
                Case -2
                    myRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("Flag_Group_Sort"), True)
                Case -1
                    myRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("Flag_Group_Sort"), True)
                Case Else
                    myRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("Flag_Group_Sort"), False)
            End Select
        Else
            myRecord.SetValue(GridGroupingControl.Column_DataBaseFieldName("Flag_Group_Sort"), False)
        End If

        sCombinedText.Clear()

        ' Builds the combined text. For example, Synonyme "Nord" and Nummer "12" give "Nord / 12",
        ' only Nummer "12" gives "12", and both blank give "".
        If oOrt.Synonyme.Trim <> "" Then sCombinedText.Append(oOrt.Synonyme)
        If oOrt.Nummer.Trim <> "" Then
            If sCombinedText.Length > 0 Then sCombinedText.Append(" / ")
            sCombinedText.Append(oOrt.Nummer)
        End If
        ' This column is written by its literal name, without the Column_DataBaseFieldName mapping
        ' used above.
        myRecord.SetValue("SynonymeNummer", sCombinedText.ToString)


        GridGroupingControl.Refresh()
    End Sub

    ''' <summary>
    ''' Rebuilds the bar path for a location as nested bars from the root down to the location
    ''' itself, then selects the last bar. Nothing happens while the grid has no records.
    ''' </summary>
    Private Sub ListView_UpdatePath(ByVal sGUID_Ort As String)
        Dim oOrt As clsOrt
        Dim oBar As Bar = Nothing
        Dim oNewBar As Bar
        Dim oParentBar As Bar = Nothing
        Dim i As Integer

        If GridGroupingControl.Table.Records.Count = 0 Then Exit Sub

        oOrt = New clsOrt(_App, FormatGUID_Std(sGUID_Ort), False)

        NavigationView.Bars.Clear()

        ' Each ancestor is nested inside the one before it. For example, with Parents = 2 this
        ' gives root, then parent inside root; the location's own bar then goes inside the parent.
        For i = 0 To oOrt.Parents - 1
            ' ParentData lists the ancestors from the root (index 0) down to the direct parent.
            oNewBar = New Bar(oOrt.ParentData(i).Ortsbezeichnung)
            oNewBar.Tag = FormatGUID_Std(oOrt.ParentData(i).GUID_Ort)
            oBar = oNewBar
            If NavigationView.Bars.Count = 0 Then
                NavigationView.Bars.Add(oBar)
                oParentBar = oBar
            Else
                oParentBar.Bars.Add(oBar)
                oParentBar = oBar
            End If
        Next

        oNewBar = New Bar(oOrt.Ortsbezeichnung)
        oNewBar.Tag = FormatGUID_Std(oOrt.GUID_Ort)
        oBar = oNewBar
        ' With Parents at 0, oParentBar is still Nothing here, so the bar becomes the first one.
        If oParentBar Is Nothing Then
            NavigationView.Bars.Add(oBar)
        Else
            oParentBar.Bars.Add(oBar)
        End If

        ' The flag is True only while SelectedBar is being assigned, so code that reads it can
        ' tell this selection apart from one made by the user.
        _BarSelectionInProgress = True
        NavigationView.SelectedBar = oBar
        _BarSelectionInProgress = False
    End Sub


End Class
