' Turns clicks on the context menus of the region tree and its grid list into actions, chosen by a
' numeric ID held in the clicked ToolStripMenuItem's Tag. Most 1000xx IDs work on
' trvGebiete.SelectedNode and read the region GUID from the node's Tag_Regionsdaten. Most 2000xx
' IDs work on the GUID_Region column of the GridGroupingControl's selected records. Before acting,
' most branches normalize the GUID with FormatGUID_Std and skip three fixed GUIDs, one of which is
' also the key given to the placeholder node of a region being created. Results leave through the
' events EditRegion, NewRegion and RegionRenamed or through helper methods of this class, sharing
' the fields _App, _IsInNewRegionMode, _LastContextMenuValue and _ListView_LoadedGUID.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms

Partial Public Class Regionen_Tree
    Inherits System.Windows.Forms.UserControl

#Region "Public Events"

#End Region

#Region "Kontextmenüevents"

    ''' <summary>
    ''' Shared Click handler for the context-menu items. ID stays 0 unless the sender is a
    ''' ToolStripMenuItem whose Tag passes IsNumber, so 0 means "no action". Example: a Tag of
    ''' "100003" gives ID 100003 and the rename branch, while a Tag of Nothing leaves ID at 0 and
    ''' the handler returns.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)

        'ID des Menüeintrags checken
        Dim ID As Integer = 0
        Dim GUID_Region As String = ""

        ' TryCast yields Nothing instead of throwing when the sender is some other control, so a
        ' stray wiring of this handler does nothing.
        Dim mi = TryCast(sender, ToolStripMenuItem)

        If mi IsNot Nothing Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(mi.Tag) Then
                ID = CInt(mi.Tag)
            End If
        End If

        ' Returns before any tree or grid access, so an item with a missing or non-numeric Tag is
        ' ignored.
        If ID = 0 Then Exit Sub


        Dim RegionData As Tag_Regionsdaten = Nothing
        Dim newRegionNode As TreeNode


        ' An ID that matches no Case falls through the Select and the handler ends without any
        ' effect.
        Select Case ID

            Case 100004
                Tree_DeleteSelected()

            Case 100002
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                ' Every tree node's Tag must be a Tag_Regionsdaten. Any other object type makes
                ' CType throw, and a Tag of Nothing makes the next line throw when it reads
                ' GUID_Region.
                RegionData = CType(trvGebiete.SelectedNode.Tag, Tag_Regionsdaten)
                GUID_Region = FormatGUID_Std(RegionData.GUID_Region)

                ' The three excluded GUIDs open no editor. Because nothing follows this Select,
                ' the empty Case has the same effect as returning.
                Select Case GUID_Region
                    Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                        'nop
                    Case Else
                        RaiseEvent EditRegion(GUID_Region)
                End Select

            Case 100006
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                RegionData = CType(trvGebiete.SelectedNode.Tag, Tag_Regionsdaten)
                GUID_Region = FormatGUID_Std(RegionData.GUID_Region)

                ' Only two of the three fixed GUIDs are blocked here, so the node keyed by
                ' {E4C99D0E-…} can still be the parent of a new region. The placeholder GUID is
                ' blocked, so no new region starts under an unsaved one.
                Select Case GUID_Region
                    Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                        Exit Sub
                End Select

                'Tree mit Daten hinzufügen
                If CanEdit("", True) Then
                    ' CanEdit is asked without the selected GUID. Listeners of NewRegion receive
                    ' the normalized GUID of the parent node.
                    RaiseEvent NewRegion(GUID_Region)
                End If

            Case 100001
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                RegionData = CType(trvGebiete.SelectedNode.Tag, Tag_Regionsdaten)
                GUID_Region = FormatGUID_Std(RegionData.GUID_Region)

                ' Uses the same two-GUID filter as the NewRegion branch, so both ways of creating
                ' a region accept the same parents.
                Select Case GUID_Region
                    Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                        Exit Sub
                End Select

                'neue Region hinzufügen
                If CanEdit("", True) Then

                    'Node zum Tree hinzufügen
                    _IsInNewRegionMode = True

                    'Neuer Node
                    newRegionNode = trvGebiete.SelectedNode.Nodes.Add("{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}", "- Neue Region -")

                    'Tag erstellen und zuweisen
                    RegionData = New Tag_Regionsdaten()
                    ' The placeholder node and its Tag both carry the fixed GUID that every other
                    ' branch filters out. This keeps the unsaved node from being edited, renamed,
                    ' converted or used as a parent before its label edit is handled.
                    RegionData.GUID_Region = "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"

                    ' The node is added and tagged before it is selected. A handler that runs on
                    ' the selection change therefore already finds a Tag_Regionsdaten on it.
                    With newRegionNode
                        .Tag = RegionData

                        'Dummy damit der Baum ein 'Plus' bekommt
                        .Nodes.Add("{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}_EMPTY", "")
                    End With

                    'Knoten anzeigen
                    If trvGebiete.SelectedNode.IsExpanded = False Then
                        ' The parent is expanded before the new child is selected, so the child is
                        ' visible when its label goes into edit mode.
                        trvGebiete.SelectedNode.Expand()
                    End If

                    'Neuen Knoten selektieren
                    trvGebiete.SelectedNode = newRegionNode

                    'tree setzen
                    trvGebiete.LabelEdit = True
                    ' BeginEdit only works on a TreeView whose LabelEdit is True, which is why the
                    ' flag is set on the line before.
                    trvGebiete.SelectedNode.BeginEdit()

                    ' _IsInNewRegionMode is True only while the node is added, selected and put
                    ' into edit mode. Any handler raised synchronously by those calls, such as the
                    ' tree's selection events, sees the flag set; code that runs after this method
                    ' returns sees it cleared.
                    _IsInNewRegionMode = False

                End If

            Case 100003

                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                RegionData = CType(trvGebiete.SelectedNode.Tag, Tag_Regionsdaten)
                GUID_Region = FormatGUID_Std(RegionData.GUID_Region)

                Select Case GUID_Region
                    ' Rename is refused for all three fixed GUIDs, including the placeholder,
                    ' whose name is set through the label edit started when it was created.
                    Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                        Exit Sub
                End Select

                ' Here CanEdit receives the selected region's GUID, unlike the two creation
                ' branches.
                If CanEdit(GUID_Region, True) = False Then Exit Sub

                'Umbenennen
                trvGebiete.LabelEdit = True
                ' Starts inline editing of the node text. Saving the new name is left to the
                ' tree's label-edit handling.
                trvGebiete.SelectedNode.BeginEdit()


            Case 100005

                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                RegionData = CType(trvGebiete.SelectedNode.Tag, Tag_Regionsdaten)
                GUID_Region = FormatGUID_Std(RegionData.GUID_Region)

                Select Case GUID_Region
                    Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                        Exit Sub
                End Select

                ' ConvertToSingle runs only for a real, editable region, after the same three-GUID
                ' filter as rename.
                If CanEdit(GUID_Region, True) Then
                    'Konvertieren zu Gebiet
                    ConvertToSingle(GUID_Region)
                End If

            Case 100007
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                RegionData = CType(trvGebiete.SelectedNode.Tag, Tag_Regionsdaten)
                ' No GUID filter is applied here, so UpdateItem is called even for the three fixed
                ' GUIDs.
                GUID_Region = FormatGUID_Std(RegionData.GUID_Region)

                'Versionen updaten.
                UpdateItem(GUID_Region)

            Case 200006
                '1. alle selektierten String - GUIDs in eine Sammlung speichern
                Dim listOfGUID_Selected As New List(Of String)

                ' Returns before the wait cursor is set, so an empty selection leaves the cursor
                ' untouched.
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                Cursor = Cursors.WaitCursor

                For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    ' Each record's GUID_Region is read again for the filter, for CanEdit and for
                    ' the list, and always passed through FormatGUID_Std. The list therefore holds
                    ' normalized GUIDs only.
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString)
                        Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                            Continue For
                    End Select

                    ' Records that fail CanEdit are dropped without a message. Unlike the tree
                    ' branches, CanEdit is called with False as its second argument.
                    If CanEdit(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString), False) Then
                        listOfGUID_Selected.Add(
                            FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString))
                    End If
                Next

                ' The cursor is reset before the empty-list check, so it is restored even when
                ' every record was filtered out.
                Cursor = Cursors.Default

                '3. Konvertierungsfunktion aufrufen
                If listOfGUID_Selected.Count = 0 Then Exit Sub

                ' Example: with three records selected, one carrying a fixed GUID and one failing
                ' CanEdit, ConvertToGroup receives a one-item list.
                ConvertToGroup(listOfGUID_Selected)

            ' Clipboard.SetText throws on an empty string, which the check avoids.
            Case 200001
                '1. Text des Selektierten Menüpunktes in das Clipboard kopieren
                If _LastContextMenuValue <> "" Then Clipboard.SetText(_LastContextMenuValue)

            Case 200002

                ' CanEdit gets _ListView_LoadedGUID as stored, while the NewRegion event receives
                ' its FormatGUID_Std form.
                If CanEdit(_ListView_LoadedGUID, True) Then
                    RaiseEvent NewRegion(FormatGUID_Std(_ListView_LoadedGUID))
                End If

            Case 200005
                ListView_DeleteSelected()

            Case 200003

                'Gewählte Version auslesen (weitere Verarbeitung)
                If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                    ' Only an exact single selection opens the editor. Zero or several selected
                    ' records do nothing.
                    GUID_Region = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Region").ToString)

                    Select Case GUID_Region
                        Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                            Exit Sub
                    End Select

                    RaiseEvent EditRegion(GUID_Region)

                End If

            Case 200004
                ' Renaming from the grid needs exactly one selected record, as in the edit branch
                ' above.
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                GUID_Region = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("GUID_Region").ToString)

                Select Case GUID_Region
                    Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                        Exit Sub
                End Select

                'Tree selektieren (wird für Update benötigt)
                If CanEdit(GUID_Region, True) = False Then Exit Sub

                ' The region is loaded from _App by GUID, so the dialog is pre-filled with its
                ' current name.
                Dim objRegion As New clsRegion(_App, GUID_Region)

                Dim DlgInputName = New frmInput
                With DlgInputName
                    .Title = _App.Version.AppTitle
                    .Text = _App.Version.AppTitle
                    .Value = objRegion.Region
                    ' On Cancel nothing is stored, refreshed or raised. On OK the steps run in
                    ' order: store the new name, refresh the grid row, then notify listeners
                    ' through RegionRenamed.
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        'Neue Version der Region speichern
                        objRegion.Region = DlgInputName.Value
                        objRegion.Store()
                        'Benachrichtigung
                        ListView_UpdateListItem(GUID_Region, Nothing)
                        RaiseEvent RegionRenamed(GUID_Region)
                    End If

                End With

            Case 200007
                UpdateList()

            Case 200009
                '1. alle selektierten String - GUIDs in eine Sammlung speichern
                Dim listOfGUID_Selected As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                Cursor = Cursors.WaitCursor

                ' Unlike the conversion branch, these GUIDs get no CanEdit check.
                Dim objGUIDCollection As New clsGUIDCollection(_App)

                For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString)
                        Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                            'nop
                            Continue For
                    End Select
                    ' The filter compares the FormatGUID_Std form, but the collection receives the
                    ' column text as read.
                    objGUIDCollection.Add(CStr(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString))
                Next

                ' Passes True to SetFlagService. The next branch builds the same collection and
                ' passes False.
                SetFlagService(objGUIDCollection, True)

            Case 200012
                '1. alle selektierten String - GUIDs in eine Sammlung speichern
                Dim listOfGUID_Selected As New List(Of String)

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                Cursor = Cursors.WaitCursor

                Dim objGUIDCollection As New clsGUIDCollection(_App)

                ' Same collection-building loop as the branch above, with the same three-GUID
                ' filter.
                For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString)
                        Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                            'nop
                            Continue For
                    End Select
                    objGUIDCollection.Add(CStr(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString))
                Next

                ' False is the only difference from the branch above.
                SetFlagService(objGUIDCollection, False)

            Case 200010

                ' These two branches return early when the grid has no GUID_Region column. The
                ' Item lookup in their loops therefore always finds that column.
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                'GridGrouping
                If GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Region") = False Then Exit Sub

                Dim objGUIDCollection As New clsGUIDCollection(_App)

                For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString)
                        Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                            'nop
                            Continue For
                    End Select
                    objGUIDCollection.Add(CStr(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString))
                Next

                ' Receives every selected GUID except the three fixed ones, with no CanEdit check.
                ResetCloudUpload(objGUIDCollection)

            Case 200011

                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                'GridGrouping
                If GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Region") = False Then Exit Sub

                ' Same guards and filtering as the upload branch. Only the called method differs.
                Dim objGUIDCollection As New clsGUIDCollection(_App)

                For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString)
                        Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                            'nop
                            Continue For
                    End Select
                    objGUIDCollection.Add(CStr(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString))
                Next

                ' ResetCloudDownload gets the same collection that ResetCloudUpload would get for
                ' this selection.
                ResetCloudDownload(objGUIDCollection)


            Case 200015


                ' Both conditions are required: the user's owner ID must be positive and the user
                ' must hold eEditOffiziellStatus. Because And is used, both are evaluated even
                ' when the first is False.
                If _App.UserRights.ID_Owner > 0 And
                    _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, "", "", "") Then
                    '1. alle selektierten String - GUIDs in eine Sammlung speichern
                    Dim listOfGUID_Selected As New List(Of String)

                    ' This check sits inside the rights test, so a user without rights gets the
                    ' message even when nothing is selected.
                    If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                    Cursor = Cursors.WaitCursor

                    Dim objGUIDCollection As New clsGUIDCollection(_App)

                    For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                        Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString)
                            Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                                'nop
                                Continue For
                        End Select
                        objGUIDCollection.Add(CStr(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString))
                    Next

                    ' Passes False. The branch for ID 200014 is identical except that it passes
                    ' True.
                    SetOffiziellStatus(objGUIDCollection, False)
                Else
                    MessageBox.Show("Sie besitzen keine Rechte zum Ändern des offiziellen Status einer räumlichen Einheit.")
                End If

            Case 200014

                ' Same rights test as the branch above. A failure shows the same message and
                ' changes nothing.
                If _App.UserRights.ID_Owner > 0 And
                    _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, "", "", "") Then
                    '1. alle selektierten String - GUIDs in eine Sammlung speichern
                    Dim listOfGUID_Selected As New List(Of String)

                    If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                    Cursor = Cursors.WaitCursor

                    Dim objGUIDCollection As New clsGUIDCollection(_App)

                    For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                        Select Case FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString)
                            Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
                                'nop
                                Continue For
                        End Select
                        objGUIDCollection.Add(CStr(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Region").ToString))
                    Next

                    ' SetOffiziellStatus receives the filtered GUIDs with True, mirroring the
                    ' False call above.
                    SetOffiziellStatus(objGUIDCollection, True)
                Else
                    MessageBox.Show("Sie besitzen keine Rechte zum Ändern des offiziellen Status einer räumlichen Einheit.")
                End If

            Case 200008

            Case 200013

        End Select

    End Sub

#End Region

End Class
