' Dispatches clicks from the tree and list context menus of this user control to the action each
' item stands for. Menu_Clicked reads a numeric code from the clicked item's Tag and picks one
' branch. Codes in the 100000 range take the place GUID from the Tag_Ortsdaten of the selected
' tree node, and codes in the 200000 range read the GUID_Ort column of the grid's selected
' records. Most branches normalize the GUIDs with FormatGUID_Std, drop a fixed set of GUIDs, often
' ask CanEdit, and then raise an event for the host or call a helper of this class such as
' SetVerwendung, GetAllChildOrte or ConvertToGroup. Some branches also change shared state: the
' node's Tag and icon keys, the application's export GUID list, and the "OrteUndGebiete" item list
' that is filled before ShowInGmapMap is raised.
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components

Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class Gebiete_Tree
    Inherits UserControl

    ''' <summary>
    ''' Single click handler for both context menus. The menu item's Tag holds a numeric ID: 1000xx
    ''' items act on the selected tree node, and 2000xx items act on the selected grid records. Each
    ''' Case either handles its item completely or exits.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim ID As Integer = 0
        Dim MenuItem As ToolStripMenuItem
        ' s receives the normalized GUID in the tree branches. The list branches keep their GUIDs
        ' in their own locals (guid, guids, ID_Ort_t), so s is never read there.
        Dim s As String = ""

        ' TryCast gives Nothing instead of throwing when the sender is not a ToolStripMenuItem, so
        ' an unexpected sender ends at the ID check below rather than in an exception.
        MenuItem = TryCast(sender, ToolStripMenuItem)

        If Not MenuItem Is Nothing Then
            ' A Tag that is missing or not numeric leaves ID at 0, which is rejected below.
            If Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MenuItem.Tag) Then
                ' The conversion runs only after IsNumber has accepted the Tag, so CInt is not
                ' reached with plain text.
                ID = CInt(MenuItem.Tag)
            End If
        End If

        ' ID 0 means the sender was not a ToolStripMenuItem or its Tag was not numeric. No Case
        ' below uses 0.
        If ID = 0 Then Exit Sub

        ' VB runs only the first Case that matches, so a code listed twice would reach only its
        ' earlier branch. Tree and list codes share this one Select, so each code must be unique
        ' across both menus.
        Select Case ID

            ' --- Tree ------------------------------------------------------------------
            Case 100004

                ' Tree_DeleteSelected is called with no selection check, no fixed-GUID filter and
                ' no CanEdit call at this level. Whatever it needs, it must find in the tree
                ' itself.
                Tree_DeleteSelected()

            Case 100002
                ' Every following line reads SelectedNode, which is Nothing when no node is
                ' selected, so this guard opens each tree branch that uses the node.
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                ' Every tree node's Tag must be a Tag_Ortsdaten. CType fails on any other type,
                ' and a Nothing tag makes the GUID access below throw.
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                ' The GUID is brought into the standard form before comparing because the fixed
                ' GUID literals are written in that form. A GUID in any other format would not
                ' match them.
                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                ' s is compared as a string against the literals, so only the normalized form
                ' produced above can match them.
                Select Case s
                    ' Nothing is done for these six fixed GUIDs; the empty Case swallows the click
                    ' without a message. The same six-entry list recurs throughout this method, so
                    ' a change to it must be made in every copy.
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' EditOrt hands the normalized GUID to the host. No CanEdit call is made
                        ' here, unlike the items in this method that change data directly.
                        RaiseEvent EditOrt(s)

                End Select

            Case 100041
                ' Archiving goes through the same six-GUID filter as editing (100002), so the
                ' fixed nodes cannot be archived from the tree.
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' ArchiveOrt is raised without a CanEdit call at this level, so any
                        ' permission check is left to whoever handles the event.
                        RaiseEvent ArchiveOrt(s)

                End Select

            Case 100042
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' CheckRaemlicheEinheiten is called directly on this control, not through
                        ' an event, and receives the same normalized GUID the filter compared.
                        CheckRaemlicheEinheiten(s)

                End Select

            Case 100026
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' The permission check runs only after the fixed-GUID filter and before
                        ' any write. A refusal exits without changing the node.
                        If CanEdit(BaseClasses.clsGlobalFunctions.FormatGUID_Std(s), True) = False Then Exit Sub

                        ' SetVerwendung takes a list, and the grid items call it with many GUIDs,
                        ' so the single node's GUID is wrapped in a one-item list.
                        Dim guids As New List(Of String) From {s}

                        ' Transitions for this item: -3 becomes -2 and 0 becomes -1. The list case
                        ' 200020 (Kernzonen setzen) makes the same moves. Any other value,
                        ' including -1 and -2, has no branch, so nothing is written.
                        Select Case defOrt.ID_Verwendung
                            ' Example: a node at -3 is written to -2 and shown gray. A later click
                            ' on 100027 then reads -2 from the stored Tag and moves it back to -3.
                            Case -3
                                ' The database is written first. The tag and icon change only when
                                ' SetVerwendung reports success, so a failed write leaves the node
                                ' showing its old state and a retry sees the old ID_Verwendung.
                                If SetVerwendung(guids, -2) = True Then
                                    defOrt.ID_Verwendung = -2
                                    ' The changed defOrt is stored back into Tag so the next menu
                                    ' click on this node reads the new ID_Verwendung and picks the
                                    ' right transition.
                                    Me.trvGebiete.SelectedNode.Tag = defOrt
                                    ' Both keys are set so the node keeps the new icon while it is
                                    ' selected as well as when it is not.
                                    Me.trvGebiete.SelectedNode.ImageKey = cFolderGray
                                    Me.trvGebiete.SelectedNode.SelectedImageKey = cFolderGray
                                End If

                            ' A node at 0 is written to -1 and switches from the green to the
                            ' yellow icon, the same icon 100025 gives when it turns -2 into -1.
                            Case 0
                                If SetVerwendung(guids, -1) = True Then
                                    defOrt.ID_Verwendung = -1
                                    Me.trvGebiete.SelectedNode.Tag = defOrt
                                    Me.trvGebiete.SelectedNode.ImageKey = cFolderYellow
                                    Me.trvGebiete.SelectedNode.SelectedImageKey = cFolderYellow
                                End If

                        End Select

                End Select

            Case 100027
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        If CanEdit(BaseClasses.clsGlobalFunctions.FormatGUID_Std(s), True) = False Then Exit Sub

                        Dim guids As New List(Of String) From {s}

                        ' Transitions for this item: -2 becomes -3 and -1 becomes 0. This undoes
                        ' 100026, and the list case 200021 does the same. Icons follow the result:
                        ' 0 is green, -3 is gray.
                        Select Case defOrt.ID_Verwendung
                            ' Example: a node at -2 goes back to -3. Both values use the gray
                            ' icon, so only the stored value changes. Running 100026 and then this
                            ' item restores the starting value for any node that began at -3 or 0.
                            Case -2
                                If SetVerwendung(guids, -3) = True Then
                                    defOrt.ID_Verwendung = -3
                                    Me.trvGebiete.SelectedNode.Tag = defOrt
                                    Me.trvGebiete.SelectedNode.ImageKey = cFolderGray
                                    Me.trvGebiete.SelectedNode.SelectedImageKey = cFolderGray
                                End If

                            ' A node at -1 goes back to 0 and shows the green icon, the same icon
                            ' 100025 gives for 0.
                            Case -1
                                If SetVerwendung(guids, 0) = True Then
                                    defOrt.ID_Verwendung = 0
                                    Me.trvGebiete.SelectedNode.Tag = defOrt
                                    Me.trvGebiete.SelectedNode.ImageKey = cFolderGreen
                                    Me.trvGebiete.SelectedNode.SelectedImageKey = cFolderGreen
                                End If

                        End Select

                End Select

            Case 100049
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                ' This item has no fixed-GUID filter and no permission check here, so
                ' CleanUpFFHOrte receives the GUID of whichever node is selected.
                CleanUpFFHOrte(s)

            Case 100024
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        If CanEdit(BaseClasses.clsGlobalFunctions.FormatGUID_Std(s), True) = False Then Exit Sub

                        Dim guids As New List(Of String) From {s}

                        ' Transitions for this item: -1 becomes -2 and 0 becomes -3, both shown
                        ' gray. The list case 200029 makes the same moves. Values -2 and -3 are
                        ' left untouched.
                        Select Case defOrt.ID_Verwendung
                            ' Example: a node at -1 (yellow) becomes -2 and turns gray. Clicking
                            ' 100025 then reads -2 and turns it back into -1 with the yellow icon.
                            Case -1
                                If SetVerwendung(guids, -2) = True Then
                                    defOrt.ID_Verwendung = -2
                                    Me.trvGebiete.SelectedNode.Tag = defOrt
                                    Me.trvGebiete.SelectedNode.ImageKey = cFolderGray
                                    Me.trvGebiete.SelectedNode.SelectedImageKey = cFolderGray
                                End If

                            ' A node at 0 (green) becomes -3 and turns gray, and 100025 maps -3
                            ' back to 0.
                            Case 0
                                If SetVerwendung(guids, -3) = True Then
                                    defOrt.ID_Verwendung = -3
                                    Me.trvGebiete.SelectedNode.Tag = defOrt
                                    Me.trvGebiete.SelectedNode.ImageKey = cFolderGray
                                    Me.trvGebiete.SelectedNode.SelectedImageKey = cFolderGray
                                End If

                        End Select

                End Select

            Case 100025
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        If CanEdit(BaseClasses.clsGlobalFunctions.FormatGUID_Std(s), True) = False Then Exit Sub

                        Dim guids As New List(Of String) From {s}

                        ' Transitions for this item: -3 becomes 0 (green) and -2 becomes -1
                        ' (yellow). This undoes 100024, and the list case 200030 does the same.
                        Select Case defOrt.ID_Verwendung
                            ' The pair -3/0 and the pair -2/-1 move independently, so running
                            ' 100024 and then this item restores the starting value for any node
                            ' that began at 0 or -1.
                            Case -3
                                If SetVerwendung(guids, 0) = True Then
                                    defOrt.ID_Verwendung = 0
                                    Me.trvGebiete.SelectedNode.Tag = defOrt
                                    Me.trvGebiete.SelectedNode.ImageKey = cFolderGreen
                                    Me.trvGebiete.SelectedNode.SelectedImageKey = cFolderGreen
                                End If

                            Case -2
                                If SetVerwendung(guids, -1) = True Then
                                    defOrt.ID_Verwendung = -1
                                    Me.trvGebiete.SelectedNode.Tag = defOrt
                                    Me.trvGebiete.SelectedNode.ImageKey = cFolderYellow
                                    Me.trvGebiete.SelectedNode.SelectedImageKey = cFolderYellow
                                End If

                        End Select

                End Select

            Case 100014
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' EditOrtstypen is raised for the node's GUID behind the six-GUID filter,
                        ' with no CanEdit call at this level.
                        RaiseEvent EditOrtstypen(s)

                End Select

            Case 100008
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    ' Imports exclude only two of the fixed GUIDs. The other four fixed nodes may
                    ' still receive imported places, while editing and archiving exclude all six.
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"

                    Case Else
                        ' If CanEdit refuses, this branch raises nothing and shows nothing of its
                        ' own. The four file imports (GPX, KML, shape and Excel) share this
                        ' two-GUID filter and this CanEdit check.
                        If CanEdit(s, True) Then
                            ' ImportGPXFile receives the selected node's normalized GUID.
                            RaiseEvent ImportGPXFile(s)
                        End If

                End Select

            Case 100037
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"

                    Case Else
                        If CanEdit(s, True) Then
                            ' ImportKMLFile receives the node's GUID under the same filter and
                            ' check as the GPX import.
                            RaiseEvent ImportKMLFile(s)
                        End If

                End Select

            Case 100007
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"

                    Case Else
                        If CanEdit(s, True) Then
                            ' 100007 and 100051 differ only in the second ImportShapeFile
                            ' argument, False here and True there.
                            RaiseEvent ImportShapeFile(s, False)
                        End If

                End Select

            Case 100046
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                ' No fixed-GUID filter or permission check is made at this level; the event
                ' receives any selected node's GUID. Only the Boolean argument differs from
                ' 100050.
                RaiseEvent UpdateGeomtriesFromShapeFile(s, False)

            Case 100051
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"

                    Case Else
                        If CanEdit(s, True) Then
                            RaiseEvent ImportShapeFile(s, True)
                        End If

                End Select

            Case 100050
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                ' Same as 100046 except for the Boolean argument, which is True here.
                RaiseEvent UpdateGeomtriesFromShapeFile(s, True)

            Case 100018
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"

                    Case Else
                        If CanEdit(s, True) Then
                            ' ImportExcelFile is the fourth import that follows this pattern.
                            RaiseEvent ImportExcelFile(s)
                        End If

                End Select

            Case 100011
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"

                    Case Else
                        ' CanEdit is not given the selected node's GUID here, so its answer cannot
                        ' depend on which node is selected. The node's GUID goes only to NewOrt.
                        If CanEdit("", True) Then
                            ' NewOrt receives the selected node's normalized GUID and nothing
                            ' else.
                            RaiseEvent NewOrt(s)
                        End If

                End Select

            Case 100001
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"

                    Case Else
                        ' As in 100011, the permission check does not receive the node's GUID.
                        If CanEdit("", True) Then

                            ' The flag is raised only while the placeholder node is added,
                            ' expanded into view and selected. BeginEdit returns before the user
                            ' types, so the flag is already False when the label edit ends.
                            ' Handlers that fire synchronously from Nodes.Add, Expand or the
                            ' SelectedNode assignment can read it to tell this setup apart from a
                            ' normal selection.
                            _IsInNewOrtMode = True

                            ' Nodes.Add(key, text) returns the node it creates, so newNode is the
                            ' child that the rest of this branch tags, selects and opens for
                            ' editing.
                            Dim newNode As TreeNode = trvGebiete.SelectedNode.Nodes.Add("{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "- Neuer Ort -")

                            Dim ort As New Tag_Ortsdaten
                            ' The placeholder gets the same GUID literal as the second entry of
                            ' the fixed-GUID lists, so every menu case that filters those GUIDs
                            ' ignores this node until it carries a real GUID. The node key uses
                            ' the same literal.
                            ort.GUID_Ort = "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"
                            ' The placeholder starts with ID_Verwendung 0, and its icon keys are
                            ' not set here.
                            ort.ID_Verwendung = 0
                            With newNode
                                ' The Tag must hold a Tag_Ortsdaten, because every tree branch
                                ' above casts the selected node's Tag to that type.
                                .Tag = ort
                                ' An empty child keyed with the "_EMPTY" suffix gives the new node
                                ' a child, so the tree draws an expand glyph for it even though
                                ' nothing is loaded below it yet.
                                .Nodes.Add("{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}_EMPTY", "")
                            End With

                            ' The parent is expanded before the new child is selected, so the node
                            ' in label edit is visible.
                            If trvGebiete.SelectedNode.IsExpanded = False Then
                                trvGebiete.SelectedNode.Expand()
                            End If

                            ' Selecting newNode makes it the SelectedNode, so the BeginEdit call
                            ' below edits the placeholder and not its parent.
                            Me.trvGebiete.SelectedNode = newNode
                            Me.trvGebiete.LabelEdit = True
                            ' TreeNode.BeginEdit throws when the TreeView's LabelEdit is False, so
                            ' LabelEdit must be switched on first, as the line above does.
                            Me.trvGebiete.SelectedNode.BeginEdit()

                            _IsInNewOrtMode = False
                        End If

                End Select

            Case 100003
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' Renaming from the tree uses the six-GUID filter and asks CanEdit with
                        ' the node's own GUID.
                        If CanEdit(s, True) = False Then Exit Sub

                        Me.trvGebiete.LabelEdit = True
                        ' BeginEdit only starts the label edit and returns, and nothing in this
                        ' method stores the new text. LabelEdit stays True afterwards, as in
                        ' 100001.
                        Me.trvGebiete.SelectedNode.BeginEdit()

                End Select

            Case 100006
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        If CanEdit(s, True) = False Then Exit Sub

                        Dim guids As New List(Of String) From {s}
                        ' Converting a single tree node reuses the list helper by wrapping its
                        ' GUID in a one-item list.
                        ConvertToSingle(guids)

                End Select

            ' The four geometry items 100005, 100013, 100038 and 100019 share the six-GUID filter
            ' and the CanEdit check. They differ only in the event raised: by shape, GPX, KML or
            ' digitizing.
            Case 100005
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        If CanEdit(s, True) Then
                            RaiseEvent SetNewGeometrieByShape(s)
                        End If

                End Select

            Case 100013
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        If CanEdit(s, True) Then
                            RaiseEvent SetNewGeometrieByGPX(s)
                        End If

                End Select

            Case 100038
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        If CanEdit(s, True) Then
                            RaiseEvent SetNewGeometrieByKML(s)
                        End If

                End Select

            Case 100019
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        If CanEdit(s, True) Then
                            RaiseEvent SetNewGeometrieByDigitalisieren(s)
                        End If

                End Select

            ' ShowInMap only displays, and this branch asks no CanEdit. The six-GUID filter still
            ' keeps the fixed nodes off the map.
            Case 100009
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        RaiseEvent ShowInMap(s)

                End Select

            Case 100030
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                ' e_guids starts empty and is replaced inside Case Else, so for a fixed node it is
                ' never used.
                Dim e_guids As New List(Of String)

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    ' Map display excludes only three of the fixed GUIDs, so the other three fixed
                    ' nodes can be shown together with the places below them.
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        ' The starting list holds the node's own GUID as stored, not normalized,
                        ' and GetAllChildOrte expands it to the nodes below.
                        e_guids = New List(Of String) From {defOrt.GUID_Ort}
                        ' The three flags are all True here. 100054 is the same item with the last
                        ' flag False, and that flag is the only difference between the two.
                        e_guids = GetAllChildOrte(e_guids, True, True, True)

                        ' The named list is emptied before it is filled, so the map receives only
                        ' the current selection and nothing left from an earlier display.
                        _App.NetObjects.ListOfItems.ClearItems("OrteUndGebiete")
                        For Each g As String In e_guids
                            ' AddItem is called once for each GUID that GetAllChildOrte returned,
                            ' all under the same list name.
                            _App.NetObjects.ListOfItems.AddItem("OrteUndGebiete", g)
                        Next

                        ' The first argument must match the list name filled above, and the node
                        ' text becomes the map caption.
                        RaiseEvent ShowInGmapMap("OrteUndGebiete", trvGebiete.SelectedNode.Text)

                End Select

            Case 100054
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim e_guids As New List(Of String)

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    ' Same three-GUID filter as 100030, so both map items accept the same nodes.
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        e_guids = New List(Of String) From {defOrt.GUID_Ort}
                        e_guids = GetAllChildOrte(e_guids, True, True, False)

                        _App.NetObjects.ListOfItems.ClearItems("OrteUndGebiete")
                        For Each g As String In e_guids
                            _App.NetObjects.ListOfItems.AddItem("OrteUndGebiete", g)
                        Next

                        RaiseEvent ShowInGmapMap("OrteUndGebiete", trvGebiete.SelectedNode.Text)

                End Select

            Case 100012
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub
                ' guids starts empty and receives exactly one GUID below.
                Dim guids As New List(Of String)


                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                ' The list holds the normalized GUID of the selected node only; children are not
                ' included for this export.
                guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort))

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' ExportGPXFile receives only the selected node. The shape and GeoPackage
                        ' export in 100031 adds the child places.
                        RaiseEvent ExportGPXFile(guids)

                End Select

            Case 100039
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub
                Dim guids As New List(Of String)


                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                ' Same shape as 100012: the list holds the node's normalized GUID alone.
                guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort))

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' ExportKMLFile likewise covers only the node, without its children.
                        RaiseEvent ExportKMLFile(guids)

                End Select

            Case 100031, 100047
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    ' The shape and GeoPackage exports exclude three fixed GUIDs, fewer than the
                    ' GPX and KML exports, which exclude six.
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        ' The starting list holds the normalized s, while the map items 100030 and
                        ' 100054 start from defOrt.GUID_Ort as stored.
                        Dim guids As New List(Of String) From {s}
                        ' The selected node and its child places are exported together. The field
                        ' list is built from the same expanded GUID list, so the two cannot
                        ' disagree.
                        guids = GetAllChildOrte(guids, True, True, False)

                        ' Both IDs of this Case reach this line. The branch depends on
                        ' cCMenu_Tree_ExportGeoPackageWithChilds being equal to one of them. If it
                        ' matched neither, both items would export a shape file.
                        If ID = cCMenu_Tree_ExportGeoPackageWithChilds Then
                            RaiseEvent ExportGeoPackage(guids, GetShapeFieldList(guids))
                        Else
                            RaiseEvent ExportShapeFile(guids, GetShapeFieldList(guids))
                        End If

                End Select

            Case 100033
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        Dim guids As New List(Of String) From {s}
                        guids = GetAllChildOrte(guids, True, True, False)

                        ' The node and all its children are added to the application-wide export
                        ' list, and Remove_GUID_Orte_Export in 100040 takes the same expanded set
                        ' out again.
                        _App.Add_GUID_Orte_Export(guids)

                        ' The grid is redrawn after the export set changes so the rows are painted
                        ' again.
                        Me.GridGroupingControl.Refresh()

                End Select

            Case 100040
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        Dim guids As New List(Of String) From {s}
                        guids = GetAllChildOrte(guids, True, True, False)

                        ' Remove_GUID_Orte_Export receives a set expanded with the same flags as
                        ' in 100033. Given the same child places, removing a node takes out
                        ' exactly what adding it put in.
                        _App.Remove_GUID_Orte_Export(guids)

                        ' The grid is redrawn after the removal, as it is after the addition.
                        Me.GridGroupingControl.Refresh()

                End Select

            Case 100055
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        ' frmInputExt gets the application title and the prompt text. The With
                        ' block makes it a taller multi-line box with a header before ShowDialog
                        ' opens it.
                        Dim frm As New NORNERIO.Standard.Components.Forms.frmInputExt(Application.Version.AppTitle, "Orte über Schlüsselwerte einfügen", "") With {
                                .Height = 300,
                                .IsShowCaption = False,
                                .IsShowHeader = True,
                                .IsMultiLine = True,
                                .HeaderText = "Schlüsselwerte (GUID_Ort)"
                                }

                        ' Any result other than OK, including closing the window, ends the item
                        ' with nothing changed.
                        If frm.ShowDialog() <> DialogResult.OK Then Exit Sub

                        ' The whole input is trimmed once, and an empty or blank input ends here
                        ' before any parsing.
                        Dim st As String = frm.Value.Trim
                        If st = "" Then Exit Sub
                        ' Commas and semicolons are mapped to pipes so one Split handles all three
                        ' separators. Example: "{A},{B};{C}|{D}" becomes four parts. Line breaks
                        ' are not separators, so keys on separate lines must also be separated by
                        ' one of these characters.
                        st = st.Replace(",", "|")
                        st = st.Replace(";", "|")
                        ' Split keeps each part exactly as typed, spaces included. For example,
                        ' "{A}, {B}" gives " {B}" with a leading space, and whether such a part
                        ' survives depends on IsGUID.
                        Dim arr() As String = st.Split("|"c)

                        Dim guids As New List(Of String)
                        For Each ss As String In arr
                            ' Parts that fail IsGUID are dropped without a message. The rest are
                            ' normalized so SetParent receives GUIDs in the standard form.
                            If BaseClasses.clsGlobalFunctions.IsGUID(ss) = False Then Continue For
                            ' Duplicate keys are not removed, so a GUID typed twice reaches
                            ' SetParent twice.
                            guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(ss))
                        Next

                        ' The parsed places are attached below the selected node s, which is the
                        ' target parent.
                        SetParent(guids, s)

                End Select

            Case 100034
                ' Empties the whole export list, not only entries related to the selected node,
                ' and needs no selection.
                _App.Clear_GUID_Orte_Export()
                ' The grid is redrawn after the export list has been emptied.
                Me.GridGroupingControl.Refresh()

            Case 100015

                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                ' guids receives the node's own GUID before the filter, as in 100012.
                Dim guids As New List(Of String)


                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort))

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        ' SearchBeobachtungen gets a one-item list with the node alone.
                        RaiseEvent SearchBeobachtungen(guids)

                End Select

            Case 100016
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                ' guids is replaced in Case Else, so its initial empty list is used only when the
                ' node is fixed.
                Dim guids As New List(Of String)


                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        ' The starting list holds defOrt.GUID_Ort as stored, not the normalized s.
                        guids = New List(Of String) From {defOrt.GUID_Ort}
                        ' Unlike 100015, which searches the node alone, this search covers the
                        ' node and all places below it.
                        guids = GetAllChildOrte(guids, True, True, False)

                        RaiseEvent SearchBeobachtungen(guids)

                End Select

            Case 100021
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                ' Runs for any selected node, fixed GUIDs included, and passes Nothing as the
                ' second argument.
                UpdateItem(s, Nothing)

            Case 100035
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                ' The tree's copy and paste items filter only three fixed GUIDs and call no
                ' CanEdit. Their grid counterparts 200039, 200058, 200059, 200040 and 200062
                ' filter all six and also call no CanEdit.
                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        ' The plain, WKT and Base64 copy items (100035, 100043, 100053) differ
                        ' only in the helper called. Each receives the node's normalized GUID.
                        CopyGeometry(s)

                End Select

            Case 100043
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        CopyGeometryWKT(s)

                End Select

            Case 100053
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        CopyGeometryBase64String(s)

                End Select

            Case 100052
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        Dim guids As New List(Of String) From {s}
                        ' The tree clears the geometry of the selected node only, wrapped in a
                        ' list for ClearGeometrys.
                        ClearGeometrys(guids)

                End Select

            Case 100036
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        ' PasteGeometry receives the selected node's GUID, and this branch asks no
                        ' CanEdit before it.
                        PasteGeometry(s)

                End Select

            Case 100045
                If trvGebiete.SelectedNode Is Nothing Then Exit Sub

                Dim objTag = trvGebiete.SelectedNode.Tag
                Dim defOrt As Tag_Ortsdaten = CType(objTag, Tag_Ortsdaten)

                s = BaseClasses.clsGlobalFunctions.FormatGUID_Std(defOrt.GUID_Ort)

                Select Case s
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                    Case Else
                        ' WKT counterpart of 100036, with the same filter.
                        PasteGeometryWKT(s)

                End Select

            ' --- List ------------------------------------------------------------------
            Case 200052
                ' guids collects the records that pass both the fixed-GUID filter and CanEdit, and
                ' stays empty if none do.
                Dim guids As New List(Of String)

                ' The empty-selection check comes before the wait cursor is set, so an early exit
                ' here leaves the cursor unchanged.
                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                ' The loop assumes every selected record has a GUID_Ort column. 200044 and 200045
                ' test for that column first, but this loop does not.
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1

                    ' ID_Ort_t is used only for the fixed-GUID test. The CanEdit call and the Add
                    ' below read and normalize the cell again.
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            ' Each record needs its own permission check, with False as the second
                            ' argument; the single-item cases pass True. Records without
                            ' permission are dropped without a message, and the action runs only
                            ' on what remains.
                            If CanEdit(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString), False) = True Then guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))

                    End Select

                Next

                ' The cursor is restored before the action runs, so any dialog opened by
                ' ConvertToGroup shows the normal cursor.
                Me.Cursor = Cursors.Default

                ' If every selected record was fixed or not permitted, nothing is converted and
                ' nothing is reported.
                If guids.Count = 0 Then Exit Sub
                ' ConvertToGroup receives only permitted, non-fixed GUIDs. Example: with three
                ' records selected, one fixed and one refused by CanEdit, it gets a one-item list.
                ConvertToGroup(guids)

            Case 200053
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1

                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            If CanEdit(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString), False) = True Then guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))

                    End Select

                Next

                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' Same collection as in 200052, handed to ConvertToSingle instead, the helper the
                ' tree item 100006 also uses.
                ConvertToSingle(guids)

            Case 200022
                ' Copies _LastContextMenuValue as it was set before the menu opened, independent
                ' of the current selection. An empty cell copies nothing, as SetText throws on "".
                If _LastContextMenuValue <> "" Then Clipboard.SetText(_LastContextMenuValue)

            Case 200070
                ' 200070 and 200071 share CopyFieldValues and differ only in the column name they
                ' copy.
                CopyFieldValues("GUID_Ort")

            Case 200071
                ' Copies the values of the ID_Ort_FFH_BFN column through the same helper.
                CopyFieldValues("ID_Ort_FFH_BFN")

            Case 200039
                ' Geometry copy and paste work on exactly one record. With zero or several
                ' selected the item does nothing.
                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                ' Only the record at index 0 is read, and the check above makes it the only
                ' selected record.
                Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)

                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' CopyGeometry receives the single record's normalized GUID. No CanEdit is
                        ' asked, as for the tree copy.
                        CopyGeometry(guid)

                End Select

            Case 200058
                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)

                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        CopyGeometryWKT(guid)

                End Select

            Case 200059
                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)

                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        CopyGeometryBase64String(guid)

                End Select

            Case 200040
                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)

                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' Pasting from the grid also asks no CanEdit at this level; only the
                        ' six-GUID filter guards the target.
                        PasteGeometry(guid)

                End Select

            Case 200062
                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)

                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        PasteGeometryWKT(guid)

                End Select

            Case 200009
                ' New places from the list are created below the GUID currently loaded into the
                ' list, not below a selected record, so this works with no row selected.
                If CanEdit(_ListView_LoadedGUID, True) Then
                    ' CanEdit is asked with _ListView_LoadedGUID as stored, and NewOrt receives it
                    ' normalized.
                    RaiseEvent NewOrt(BaseClasses.clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID))
                End If

            Case 200073
                ' ListView_EditSelected reads the selection itself. This Case makes no count,
                ' filter or permission check.
                ListView_EditSelected()

            Case 200003
                ' ListView_DeleteSelected likewise handles the selection itself, and nothing is
                ' checked here first.
                ListView_DeleteSelected()

            Case 200001 ' Alphanumerische Daten editieren
                Dim guid As String

                ' Editing needs exactly one selected record; a multi-selection does nothing.
                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                guid = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)
                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' EditOrt is the same event the tree item 100002 raises, with the GUID in
                        ' the same normalized form.
                        RaiseEvent EditOrt(guid)

                End Select

            Case 200068
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            ' This loop has no permission check: every non-fixed record is passed
                            ' to ClearGeometrys.
                            guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))

                    End Select

                Next
                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' ClearGeometrys receives every non-fixed selected record. The tree item 100052
                ' calls it with one GUID.
                ClearGeometrys(guids)

            Case 200060
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            ' The spatial searches filter all six fixed GUIDs and ask no CanEdit.
                            guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))

                    End Select

                Next
                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' The four spatial searches share this collection loop and differ only in the
                ' eSearchSpatialOrte value passed: Intersects, Touches, Within or Contains.
                RaiseEvent SearchSpatialOrte(clsEnums.eSearchSpatialOrte.Intersects, guids)

            Case 200061
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))

                    End Select

                Next
                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' 200061 passes Intersects, the same value as 200060, so both items start the same
                ' spatial search.
                RaiseEvent SearchSpatialOrte(clsEnums.eSearchSpatialOrte.Intersects, guids)

            Case 200067
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))

                    End Select

                Next
                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' 200067 passes Contains.
                RaiseEvent SearchSpatialOrte(clsEnums.eSearchSpatialOrte.Contains, guids)

            Case 200066
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))

                    End Select

                Next
                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' 200066 also passes Contains, the same value as 200067.
                RaiseEvent SearchSpatialOrte(clsEnums.eSearchSpatialOrte.Contains, guids)

            Case 200075
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))

                    End Select

                Next
                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' Non-fixed selected records are passed without a permission check.
                DeleteFFHOrteDuplicated(guids)

            Case 200057
                Dim guid As String

                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                guid = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)
                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' Archiving from the list works on one record only; the tree counterpart
                        ' is 100041.
                        RaiseEvent ArchiveOrt(guid)

                End Select

            Case 200010
                Dim guid As String

                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                guid = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)
                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' EditOrtstypen is raised for one record only. The tree item 100014 raises
                        ' the same event.
                        RaiseEvent EditOrtstypen(guid)

                End Select

            Case 200021
                Dim guids As New List(Of String)
                ' guidsD collects the records at -2 and guids those at -1, so that each target
                ' value gets its own SetVerwendung call.
                Dim guidsD As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    ' The record's data is read once into record and reused for both GUID_Ort and
                    ' ID_Verwendung.
                    Dim record = Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData()
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(record.Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            If CanEdit(ID_Ort_t, False) Then
                                ' A missing ID_Verwendung is replaced by an empty string here,
                                ' while 200020 replaces it with 0. The Case values -1 and -2 are
                                ' compared with whatever NZ returns.
                                Select Case BaseClasses.clsGlobalFunctions.NZ(record.Item("ID_Verwendung"), "")
                                    Case -2
                                        guidsD.Add(ID_Ort_t)
                                    Case -1
                                        guids.Add(ID_Ort_t)
                                End Select
                            End If

                    End Select

                Next

                Me.Cursor = Cursors.Default

                ' And evaluates both counts, and the exit happens only when both lists are empty.
                ' Example: records at -1, -2 and 0 give one GUID in guids and one in guidsD, and
                ' the record at 0 is left out.
                If guids.Count = 0 And guidsD.Count = 0 Then Exit Sub

                ' Records collected as -1 are set to 0, and those collected as -2 are set to -3.
                ' This is the reverse of 200020 and matches 100027.
                If guids.Count > 0 Then
                    ' The list items do not check SetVerwendung's Boolean result. The tree items
                    ' update the node only on success.
                    SetVerwendung(guids, 0)
                End If

                If guidsD.Count > 0 Then
                    SetVerwendung(guidsD, -3)
                End If

                ' At least one list is non-empty here because of the exit above, so taking element
                ' 0 cannot fail. One parent node is refreshed, chosen from guids first and from
                ' guidsD otherwise.
                If guids.Count > 0 Then UpdateParentNodeChilds(guids(0)) Else UpdateParentNodeChilds(guidsD(0))

            Case 200020 ' Kernzonen setzen
                Dim guids As New List(Of String)
                ' guidsD collects the records at -3 and guids those at 0.
                Dim guidsD As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim record = Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData()
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(record.Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            ' Only records whose Flag_Group is true take part. A missing value
                            ' counts as 0, that is False, so such a record is skipped without a
                            ' message.
                            If CBool(BaseClasses.clsGlobalFunctions.NZ(record.Item("Flag_Group"), 0)) Then
                                If CanEdit(ID_Ort_t, False) Then
                                    ' Transitions: 0 becomes -1 and -3 becomes -2. The two targets
                                    ' need separate SetVerwendung calls, so records are sorted
                                    ' into two lists by their current value. Records with any
                                    ' other value are dropped.
                                    Select Case BaseClasses.clsGlobalFunctions.NZ(record.Item("ID_Verwendung"), 0)
                                        Case -3
                                            guidsD.Add(ID_Ort_t)
                                        Case 0
                                            guids.Add(ID_Ort_t)
                                    End Select
                                End If
                            End If

                    End Select

                Next

                Me.Cursor = Cursors.Default

                If guids.Count = 0 And guidsD.Count = 0 Then Exit Sub

                ' Each non-empty list is written with its own target value, and an empty list
                ' causes no call. Example: two records at 0 and one at -3 give one call with two
                ' GUIDs set to -1 and one call with one GUID set to -2.
                If guids.Count > 0 Then
                    SetVerwendung(guids, -1)
                End If

                If guidsD.Count > 0 Then
                    SetVerwendung(guidsD, -2)
                End If

                ' The exit above guarantees at least one list is non-empty, so index 0 exists.
                ' Only the parent of that first GUID is refreshed in the tree.
                If guids.Count > 0 Then UpdateParentNodeChilds(guids(0)) Else UpdateParentNodeChilds(guidsD(0))

            Case 200043
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            If CanEdit(ID_Ort_t, False) Then guids.Add(ID_Ort_t)

                    End Select

                Next

                Me.Cursor = Cursors.Default

                ' When no record survives the filter, a message is shown, unlike most list
                ' actions, which exit silently. A selection made only of fixed GUIDs also gets
                ' this permission message.
                If guids.Count = 0 Then
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ' 200043 and 200046 raise the same event. The only difference is the edit
                    ' mode, Overwrite here and Append there.
                    RaiseEvent EditItems(guids, clsEnums.eEditDataModeOrte.Daten, "", Nothing, False)
                End If

            Case 200046
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            If CanEdit(ID_Ort_t, False) Then guids.Add(ID_Ort_t)

                    End Select

                Next

                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ' This Case passes eEditDataModeOrte.Texte where 200043 passes
                    ' eEditDataModeOrte.Daten. The other arguments are the same.
                    RaiseEvent EditItems(guids, clsEnums.eEditDataModeOrte.Texte, "", Nothing, False)
                End If

            Case 200044
                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                ' The GUID_Ort column must exist in the current grid layout, because every record
                ' lookup below reads it.
                If Me.GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") = False Then Exit Sub
                ' clsGUIDCollection is built with _App and used in place of a List(Of String),
                ' because ResetCloudUpload takes that type.
                Dim guids As New clsGUIDCollection(_App)
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)
                    Select Case guid
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            ' Fixed GUIDs are skipped one by one, so a mixed selection still
                            ' resets all the others.
                            guids.Add(guid)

                    End Select
                Next
                ' The collection receives every non-fixed selected GUID; no permission check is
                ' made at this level.
                ResetCloudUpload(guids)

            Case 200045
                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                If Me.GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") = False Then Exit Sub
                Dim guids As New clsGUIDCollection(_App)
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)
                    Select Case guid
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            guids.Add(guid)

                    End Select
                Next
                ' Same collection as 200044 but passed to ResetCloudDownload.
                ResetCloudDownload(guids)

            Case 200029
                Dim guids As New List(Of String)
                ' guidsD collects the records at -1 and guids those at 0.
                Dim guidsD As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim record = Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData()
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(record.Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            If CanEdit(ID_Ort_t, False) Then
                                ' As in 200021, a missing ID_Verwendung falls back to an empty
                                ' string, not 0.
                                Select Case BaseClasses.clsGlobalFunctions.NZ(record.Item("ID_Verwendung"), "")
                                    Case -1
                                        guidsD.Add(ID_Ort_t)
                                    Case 0
                                        guids.Add(ID_Ort_t)
                                End Select
                            End If

                    End Select

                Next

                Me.Cursor = Cursors.Default

                ' Example: records at 0 and -1 give one SetVerwendung call that sets -3 and one
                ' that sets -2. Records at -2 or -3 are left out.
                If guids.Count = 0 And guidsD.Count = 0 Then Exit Sub

                ' Transitions: 0 becomes -3 and -1 becomes -2. This matches tree item 100024.
                If guids.Count > 0 Then
                    ' Neither SetVerwendung result is checked here, and unlike 200020 and 200021
                    ' no parent node is refreshed after these writes.
                    SetVerwendung(guids, -3)
                End If

                If guidsD.Count > 0 Then
                    SetVerwendung(guidsD, -2)
                End If

            Case 200030
                Dim guids As New List(Of String)
                Dim guidsD As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim record = Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData()
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(record.Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            If CanEdit(ID_Ort_t, False) Then
                                ' Same empty-string fallback as in 200029. Records at -3 go to
                                ' guidsD and records at -2 to guids.
                                Select Case BaseClasses.clsGlobalFunctions.NZ(record.Item("ID_Verwendung"), "")
                                    Case -3
                                        guidsD.Add(ID_Ort_t)
                                    Case -2
                                        guids.Add(ID_Ort_t)
                                End Select
                            End If

                    End Select

                Next

                Me.Cursor = Cursors.Default

                ' Example: one record at -2 and one at -3 give one call that sets -1 and one that
                ' sets 0. Records at 0 or -1 are left out.
                If guids.Count = 0 And guidsD.Count = 0 Then Exit Sub

                ' Transitions: -2 becomes -1 and -3 becomes 0. This matches tree item 100025.
                If guids.Count > 0 Then
                    ' As in 200029, no parent node is refreshed after these writes.
                    SetVerwendung(guids, -1)
                End If

                If guidsD.Count > 0 Then
                    SetVerwendung(guidsD, 0)
                End If

            Case 200011
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                        Case Else
                            If CanEdit(ID_Ort_t, False) Then guids.Add(ID_Ort_t)

                    End Select

                Next

                Me.Cursor = Cursors.Default

                ' The message is the same one 200043 and 200046 show when no record qualifies.
                If guids.Count = 0 Then
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ' Only permitted records get new place types, and the message covers the case
                    ' where none qualify.
                    AddOrtstypen(guids)
                End If

            Case 200063
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor

                ' ListView_SelectedGUID_Ort gathers the GUIDs itself, and an empty result ends the
                ' action.
                guids = ListView_SelectedGUID_Ort(True)

                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' ExportWorkMapsFFH receives whatever ListView_SelectedGUID_Ort returned, with no
                ' further filter in this Case.
                RaiseEvent ExportWorkMapsFFH(guids)

            Case 200005
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor

                ' The same call with True gathers the GUIDs for the export and map items that
                ' follow. None of them adds its own fixed-GUID filter or CanEdit call.
                guids = ListView_SelectedGUID_Ort(True)

                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' ExportGPXFile is the event tree item 100012 raises for a single node. Here it
                ' receives the whole selection.
                RaiseEvent ExportGPXFile(guids)

            Case 200038
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor

                guids = ListView_SelectedGUID_Ort(True)

                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' ExportFiles receives the collected GUIDs unchanged.
                RaiseEvent ExportFiles(guids)

            Case 200013, 200072
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor

                guids = ListView_SelectedGUID_Ort(True)

                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub

                ' Same dispatch as in the tree: 200013 and 200072 share the code, and only
                ' cCMenu_List_ExportGeoPackage selects the GeoPackage export. Any other ID of this
                ' Case exports a shape file.
                If ID = cCMenu_List_ExportGeoPackage Then
                    RaiseEvent ExportGeoPackage(guids, GetShapeFieldList(guids))
                Else
                    RaiseEvent ExportShapeFile(guids, GetShapeFieldList(guids))
                End If

            Case 200036
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor

                guids = ListView_SelectedGUID_Ort(True)

                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' ExportKMLFile is also raised by tree item 100039, which passes one GUID.
                RaiseEvent ExportKMLFile(guids)

            Case 200037
                Dim e_guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor

                ' The helper's result goes to the map as it is. Unlike 200076, it is not expanded
                ' to child places.
                e_guids = ListView_SelectedGUID_Ort(True)
                If e_guids.Count = 0 Then Exit Sub

                ' Emptied before filling, so the map shows only this selection. The caption is
                ' fixed because several records may be shown.
                _App.NetObjects.ListOfItems.ClearItems("OrteUndGebiete")
                For Each g As String In e_guids
                    _App.NetObjects.ListOfItems.AddItem("OrteUndGebiete", g)
                Next

                Me.Cursor = Cursors.Default

                ' The caption is fixed text, unlike the tree map items, which use the node's text.
                RaiseEvent ShowInGmapMap("OrteUndGebiete", "Orte und Gebiete")

            Case 200076
                Dim e_guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor

                e_guids = ListView_SelectedGUID_Ort(True)
                If e_guids.Count = 0 Then Exit Sub

                ' The selected places are expanded to their children. The flags differ from the
                ' tree's map items (True, False, False here).
                e_guids = GetAllChildOrte(e_guids, True, False, False)

                _App.NetObjects.ListOfItems.ClearItems("OrteUndGebiete")
                For Each g As String In e_guids
                    _App.NetObjects.ListOfItems.AddItem("OrteUndGebiete", g)
                Next

                Me.Cursor = Cursors.Default

                ' The caption is the same fixed text as in 200037.
                RaiseEvent ShowInGmapMap("OrteUndGebiete", "Orte und Gebiete")

            Case 200014
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        ' Searches and export-list changes exclude only three fixed GUIDs and make
                        ' no permission check.
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                        Case Else
                            guids.Add(ID_Ort_t)

                    End Select

                Next
                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' SearchBeobachtungen gets the selected records alone, just as tree item 100015
                ' passes the node alone.
                RaiseEvent SearchBeobachtungen(guids)

            Case 200034
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                        Case Else
                            guids.Add(ID_Ort_t)

                    End Select

                Next
                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' Only the selected records are added, without their children. 200054 is the
                ' variant that expands them first.
                _App.Add_GUID_Orte_Export(guids)

                Me.GridGroupingControl.Refresh()

            Case 200054
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                        Case Else
                            guids.Add(ID_Ort_t)

                    End Select

                Next
                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' Children are added after the fixed-GUID filter, so only the selected records
                ' themselves are checked against the fixed GUIDs.
                guids = GetAllChildOrte(guids, True, True, False)
                _App.Add_GUID_Orte_Export(guids)

                Me.GridGroupingControl.Refresh()

            Case 200050
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                        Case Else
                            guids.Add(ID_Ort_t)

                    End Select

                Next
                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' Removes only the selected records. 200055 removes them together with their child
                ' places.
                _App.Remove_GUID_Orte_Export(guids)

                Me.GridGroupingControl.Refresh()

            Case 200055
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                        Case Else
                            guids.Add(ID_Ort_t)

                    End Select

                Next
                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' The expansion uses the same flags as 200054, so for the same selection this
                ' removes the set that item adds.
                guids = GetAllChildOrte(guids, True, True, False)
                _App.Remove_GUID_Orte_Export(guids)

                Me.GridGroupingControl.Refresh()

            Case 200035
                ' Clears the whole export list, regardless of which rows are selected.
                _App.Clear_GUID_Orte_Export()
                Me.GridGroupingControl.Refresh()

            Case 200015
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{279CA18A-72CD-42F2-9169-01E9916811BB}"

                        Case Else
                            guids.Add(ID_Ort_t)

                    End Select

                Next
                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' The selected places are expanded to their children before the search, unlike
                ' 200014, which searches only the selected records.
                guids = GetAllChildOrte(guids, True, True, False)
                RaiseEvent SearchBeobachtungen(guids)

            Case 200002
                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)

                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        If CanEdit(guid, True) Then

                            ' The place is loaded fresh from the database so the dialog is
                            ' prefilled with the stored name, not the grid text.
                            Dim l_obj As New clsOrt(_App, guid, False)
                            ' The dialog is prefilled with the stored name, so pressing OK without
                            ' a change still stores the place and raises OrtRenamed.
                            Dim frm As New NORNERIO.Standard.Components.Forms.frmInput With
                                {.Title = _App.Version.AppTitle,
                                 .HeaderText = "Ort umbenennen",
                                 .IsHeaderVisible = True,
                                 .Value = l_obj.Ortsbezeichnung
                                }

                            ' Cancel leaves the place unchanged and sends no notification.
                            If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                                ' The dialog value is assigned as typed, with no trimming or empty
                                ' check here.
                                l_obj.Ortsbezeichnung = frm.Value
                                ' Store runs before the list row and tree node are updated and
                                ' before OrtRenamed is raised. Handlers that reload the place then
                                ' read the new name.
                                l_obj.Store()
                                ' The list row and the tree node are each updated for this GUID,
                                ' both with Nothing as the second argument.
                                ListView_UpdateListItem(guid, Nothing)
                                TreeView_UpdateListItem(guid, Nothing)
                                ' Raised only after a successful dialog and Store, so listeners
                                ' are told once per rename.
                                RaiseEvent OrtRenamed(guid)
                            End If
                        End If

                End Select

            Case 200056
                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)

                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        ' The new parent is derived from the geometry, and only for a single
                        ' permitted record.
                        If CanEdit(guid, True) Then SetNewParentFromSpatial(guid)

                End Select

            Case 200065
                Dim guids As New List(Of String)

                If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                    Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)

                    Select Case ID_Ort_t
                        Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                            ' A fixed GUID anywhere in the selection ends the action, so
                            ' SetNewParentFromSpatialMultiple only ever receives a selection free
                            ' of them.
                            Exit Sub

                        Case Else
                            guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))

                    End Select

                Next
                Me.Cursor = Cursors.Default

                If guids.Count = 0 Then Exit Sub
                ' SetNewParentFromSpatialMultiple receives every selected record. Unlike the
                ' single-record item 200056, no CanEdit is asked here.
                SetNewParentFromSpatialMultiple(guids)

            Case 200004
                ' The four geometry items 200004, 200012, 200041 and 200017 are the grid
                ' counterparts of tree items 100005, 100013, 100038 and 100019. Each works on
                ' exactly one record.
                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)

                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        If CanEdit(guid, True) Then
                            RaiseEvent SetNewGeometrieByShape(guid)
                        End If

                End Select

            Case 200012
                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)

                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        If CanEdit(guid, True) Then
                            RaiseEvent SetNewGeometrieByGPX(guid)
                        End If

                End Select

            Case 200041
                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)

                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        If CanEdit(guid, True) Then
                            RaiseEvent SetNewGeometrieByKML(guid)
                        End If

                End Select

            Case 200017
                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)

                Select Case guid
                    Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"

                    Case Else
                        If CanEdit(guid, True) Then
                            RaiseEvent SetNewGeometrieByDigitalisieren(guid)
                        End If

                End Select

            Case 200007
                If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                Dim guid As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)

                ' Shown for any single selected record; this item has no fixed-GUID filter.
                RaiseEvent ShowInMap(guid)

            Case 200025
                ' l_boolean holds the AllowLockItems flag. The lock items need this flag as well
                ' as the eEditLockStatus right checked below.
                Dim l_boolean As Boolean = _App.UserRights.AllowLockItems

                Dim l_user As clsUser = _App.User
                Dim lErr As clsEnums.eUserRights = clsEnums.eUserRights.eEditLockStatus
                ' Err_Message and Err_Therapy are passed to HasRights and not read afterwards in
                ' this Case. The refusal text shown below is fixed.
                Dim Err_Message As String = ""
                Dim Err_Therapy As String = ""

                ' Both conditions must hold: the AllowLockItems flag and HasRights for that right.
                ' VB's And does not short-circuit, so HasRights is evaluated even when the flag is
                ' False.
                If l_boolean = True And l_user.HasRights(lErr, Err_Message, Err_Therapy, "") = True Then
                    Dim guids As New List(Of String)
                    ' The selection check sits inside the rights branch, so a user without rights
                    ' gets the message even when nothing is selected.
                    If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)
                        Select Case ID_Ort_t
                            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                                ' Unlike most list loops, a single fixed GUID in the selection
                                ' cancels the whole action instead of being skipped. No place in a
                                ' mixed selection is locked or unlocked.
                                Exit Sub

                            Case Else
                                guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))

                        End Select
                    Next
                    Me.Cursor = Cursors.Default

                    If guids.Count = 0 Then Exit Sub

                    ' Only switching the lock off asks for confirmation. Switching it on (200024)
                    ' goes ahead at once.
                    If MessageBox.Show("Möchten Sie den Änderungsschutz für die markierten Orte wirklich ausschalten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

                    ' False switches the lock off for every collected GUID; 200024 passes True.
                    RaiseEvent SetLockStatus(guids, False)
                Else
                    ' This message has no caption or icon, unlike the permission messages of
                    ' 200043, 200046 and 200011.
                    MessageBox.Show("Sie besitzen keine Rechte zum Ändern des Änderungsschutzes.")
                End If

            Case 200024
                Dim l_boolean As Boolean = _App.UserRights.AllowLockItems

                Dim l_user As clsUser = _App.User
                Dim lErr As clsEnums.eUserRights = clsEnums.eUserRights.eEditLockStatus
                Dim Err_Message As String = ""
                Dim Err_Therapy As String = ""

                ' Same two-part rights check as in 200025, with the same fixed refusal text.
                If l_boolean = True And l_user.HasRights(lErr, Err_Message, Err_Therapy, "") = True Then
                    Dim guids As New List(Of String)
                    If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)
                        Select Case ID_Ort_t
                            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                                ' As in 200025, a single fixed GUID in the selection cancels the
                                ' whole lock.
                                Exit Sub

                            Case Else
                                guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))

                        End Select
                    Next
                    Me.Cursor = Cursors.Default

                    If guids.Count = 0 Then Exit Sub

                    ' Locking asks for no confirmation; the same rights check applies as for
                    ' unlocking.
                    RaiseEvent SetLockStatus(guids, True)
                Else
                    MessageBox.Show("Sie besitzen keine Rechte zum Ändern des Änderungsschutzes.")
                End If

            Case 200049
                ' The official status requires an owner ID above 0 as well as the
                ' AllowSetOffiziellStatus right. Both are evaluated, as with And above.
                Dim l_boolean As Boolean = _App.UserRights.ID_Owner > 0

                Dim l_user As clsUser = _App.User
                ' The right asked here is eEditOffiziellStatus, not the lock right of 200024 and
                ' 200025.
                Dim lErr As clsEnums.eUserRights = clsEnums.eUserRights.eEditOffiziellStatus
                Dim Err_Message As String = ""
                Dim Err_Therapy As String = ""

                If l_boolean = True And l_user.HasRights(lErr, Err_Message, Err_Therapy, "") = True Then
                    Dim guids As New List(Of String)
                    If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)
                        Select Case ID_Ort_t
                            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                                ' One fixed GUID in the selection cancels the whole status change,
                                ' as in the lock items.
                                Exit Sub

                            Case Else
                                guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))

                        End Select
                    Next
                    Me.Cursor = Cursors.Default

                    If guids.Count = 0 Then Exit Sub

                    ' False removes the official status; 200048 passes True with the same checks.
                    RaiseEvent SetOffiziellStatus(guids, False)
                Else
                    MessageBox.Show("Sie besitzen keine Rechte zum Ändern des offiziellen Status eines Ortes.")
                End If

            Case 200048
                Dim l_boolean As Boolean = _App.UserRights.ID_Owner > 0

                Dim l_user As clsUser = _App.User
                Dim lErr As clsEnums.eUserRights = clsEnums.eUserRights.eEditOffiziellStatus
                Dim Err_Message As String = ""
                Dim Err_Therapy As String = ""

                If l_boolean = True And l_user.HasRights(lErr, Err_Message, Err_Therapy, "") = True Then
                    Dim guids As New List(Of String)
                    If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    For i As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        Dim ID_Ort_t As String = BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString)
                        Select Case ID_Ort_t
                            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                                Exit Sub

                            Case Else
                                guids.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Ort").ToString))

                        End Select
                    Next
                    Me.Cursor = Cursors.Default

                    If guids.Count = 0 Then Exit Sub

                    ' True sets the official status. The owner check, the rights check and the
                    ' all-or-nothing fixed-GUID rule match 200049.
                    RaiseEvent SetOffiziellStatus(guids, True)
                Else
                    MessageBox.Show("Sie besitzen keine Rechte zum Ändern des offiziellen Status eines Ortes.")
                End If

            Case 200026
                ' Reloads the whole list and needs no selection.
                UpdateList()

            Case Else
                ' Unknown menu IDs are ignored, so a new menu item does nothing until a Case is
                ' added for its ID.
                Exit Sub
        End Select
    End Sub

End Class
