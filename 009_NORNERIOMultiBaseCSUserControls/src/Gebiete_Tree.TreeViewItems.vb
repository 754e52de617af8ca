' Manages a tree of place groups and a Syncfusion grid that lists the entries of one loaded group,
' keeping the two in step. Tree nodes are keyed by the formatted GUID of their place and carry a
' Tag_Ortsdaten tag. Children are loaded lazily: a node whose place has child groups gets a blank
' "<key>_EMPTY" child, which TreeView_UpdateNodeChilds later replaces with real group nodes.
' SearchItem classifies a GUID as present in the tree, the grid, both or neither, and the public
' update, delete, expand and select methods branch on that result. TreeView_Init must run first,
' since it builds the image list and the root nodes that every later lookup starts from.
Imports NORNERIO.MultiBaseCS.Tables
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl

    ' Namen der im TreeView anzuzeigenden Icons

    Public Overloads Sub Dispose()
        ' Löschen aller temporären Daten
        If Not (_DataTable_List Is Nothing) Then _DataTable_List.Dispose()
        ' Releases the cached table before dropping the reference, then detaches the grid and
        ' empties the tree; unlike Clear, this does not raise _EscapeEvents around the changes.
        _DataTable_List = Nothing
        Me.GridGroupingControl.DataSource = Nothing
        Me.trvGebiete.Nodes.Clear()
    End Sub

    ''' <summary>
    ''' Shadows any inherited Clear. _EscapeEvents is True only while the tree and the grid data
    ''' source are being emptied.
    ''' </summary>
    Shadows Sub Clear()
        _EscapeEvents = True
        Me.trvGebiete.Nodes.Clear()
        Me.GridGroupingControl.DataSource = Nothing
        _EscapeEvents = False
    End Sub


    ''' <summary>
    ''' Leeren und laden der Listbox, basierend auf ALLEN Ortsgruppen
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub TreeView_Init()
        Dim thisNode As TreeNode
        Dim tTags As New Tag_Ortsdaten
        ' A new image list is built on every call, so calling TreeView_Init again replaces the
        ' tree's images along with its nodes.
        Dim oImageList As New ImageList
        _EscapeEvents = True
        ' ImageList-Eigenschaften einstellen
        oImageList.ColorDepth = ColorDepth.Depth32Bit
        oImageList.ImageSize = New Size(16, 16)
        ' Icons hinzufügen
        oImageList.Images.Add(cFolderYellow, _App.NetObjects.RessourcenFiles.GetIcon(eIcons16.Icon24c_Ordner))
        oImageList.Images.Add(cFolderClosed, _App.NetObjects.RessourcenFiles.GetIcon(eIcons16.Icon24a_Ordner))
        oImageList.Images.Add(cFolderGreen, _App.NetObjects.RessourcenFiles.GetIcon(eIcons16.Icon24d_Ordner))
        oImageList.Images.Add(cFolderGray, _App.NetObjects.RessourcenFiles.GetIcon(eIcons16.Icon24f_Ordner))
        With Me.trvGebiete
            .Nodes.Clear()
            ' Initialisieren
            .ImageList = oImageList
            ' Tree-wide default image for nodes that set no key of their own.
            .ImageKey = cFolderYellow
            .SelectedImageKey = cFolderYellow
            .ShowLines = False
            .ShowRootLines = True
            .ShowPlusMinus = True
            ' Bearbeiten Ortsdaten nicht möglich
            .LabelEdit = False
            .Font = _App.Optionen.ViewSettings.ListFont
            .Sort()
        End With

        ' Ort-Knoten NULL-Wert
        thisNode = trvGebiete.Nodes.Add("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "Orte ohne Zuordnung")
        ' First root node, keyed by a fixed GUID. ID_Verwendung -1 is the value that
        ' TreeView_UpdateNodeChilds draws with the yellow icon.
        With thisNode
            ' Bis (auf die ID_Verwendung) eindeutige Ortsdaten setzen
            tTags.GUID_Ort = "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
            tTags.ID_Verwendung = -1
            ' Icons setzen
            .ImageKey = cFolderYellow
            .SelectedImageKey = cFolderYellow

            ' Originale Ortsdateninstanz als Tag-Daten hineinpacken
            .Tag = tTags
            ' The blank placeholder child is added only when child groups exist, so the node shows
            ' a plus sign without loading its children yet. Its key "<GUID>_EMPTY" is exactly what
            ' TreeView_UpdateNodeChilds removes before it adds the real children.
            If (_App.NetObjects.Functions.GetChildOrteGroupsCount("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", Application, True) > 0) Then
                .Nodes.Add("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}_EMPTY", "")
            End If

        End With

        ' Second root node, built the same way. thisNode keeps this node for the initial selection
        ' below.
        thisNode = trvGebiete.Nodes.Add("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", "Orte und Gebiete")
        With thisNode
            ' Bis (auf die ID_Verwendung) eindeutige Ortsdaten setzen
            tTags.GUID_Ort = "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
            tTags.ID_Verwendung = -1
            ' Icons setzen
            .ImageKey = cFolderYellow
            .SelectedImageKey = cFolderYellow

            ' Originale Ortsdateninstanz als Tag-Daten hineinpacken
            .Tag = tTags
            If (_App.NetObjects.Functions.GetChildOrteGroupsCount("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", Application, True) > 0) Then
                .Nodes.Add("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}_EMPTY", "")
            End If

        End With

        ' Restores the stored splitter position, with 250 used when no value is stored.
        Me.SplitterMain.SplitterDistance = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", 250)

        ' Cleared before the initial load. UpdateList later reloads the grid from whatever key
        ' this field holds.
        _ListView_LoadedGUID = ""
        ' Selektieren und und laden der Ortsdaten
        trvGebiete.Focus()
        ' thisNode is the second root at this point, so the tree starts with that node selected
        ' and the grid loaded for the same key.
        Me.trvGebiete.SelectedNode = thisNode
        ListView_Load("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", True)
        ' Events are re-enabled only after the selection and the grid load are done, and
        ' OrtSelected is then raised once explicitly.
        _EscapeEvents = False
        RaiseEvent OrtSelected()

    End Sub

    Public Sub UpdateList()
        ListView_Load(_ListView_LoadedGUID, True)
    End Sub

    ''' <summary>
    ''' Refreshes the parent of the given place rather than the place itself. It loads the place
    ''' only to read GUID_Parent, then passes that key to UpdateItem.
    ''' </summary>
    Public Sub UpdateParentNodeChilds(ByVal GUID_Ort As String)
        Dim GUID_Selected As String = ""
        Dim oOrt As New clsOrt(_App, FormatGUID_Std(GUID_Ort), False)

        GUID_Selected = FormatGUID_Std(oOrt.GUID_Parent)
        UpdateItem(GUID_Selected)
    End Sub

    ''' <summary>
    ''' Does nothing without an application object, without a database connection, or with a blank
    ''' key. Otherwise it refreshes wherever SearchItem finds the place.
    ''' </summary>
    Public Sub UpdateItem(ByVal GUID_Ort As String, Optional ByVal oOrtUpdate As clsOrt = Nothing)
        If (_App Is Nothing) Then Exit Sub
        If (_App.Database.OLEDBConnection Is Nothing) Then Exit Sub
        If GUID_Ort.Trim = "" Then Exit Sub
        Select Case SearchItem(FormatGUID_Std(GUID_Ort))
            Case eSearchStatus.TreeView
                ' Find searches every tree level. Index 0 exists because SearchItem has just
                ' reported a tree hit. The node's children are rebuilt before the node's own entry
                ' is updated.
                TreeView_UpdateNodeChilds(trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True)(0))
                TreeView_UpdateListItem(FormatGUID_Std(GUID_Ort), oOrtUpdate)
            Case eSearchStatus.ListView
                ListView_UpdateListItem(FormatGUID_Std(GUID_Ort), oOrtUpdate)
            Case eSearchStatus.TreeViewANDListView
                TreeView_UpdateNodeChilds(trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True)(0))
                TreeView_UpdateListItem(FormatGUID_Std(GUID_Ort), oOrtUpdate)
                ListView_UpdateListItem(FormatGUID_Std(GUID_Ort), oOrtUpdate)
            Case Else
        End Select

        ' Whatever the search result, if this place is the group currently loaded in the grid, the
        ' whole grid is reloaded. The comparison uses the raw argument, not the formatted key.
        If GUID_Equal(_ListView_LoadedGUID, GUID_Ort) Then
            UpdateList()
        End If

    End Sub

    ''' <summary>
    ''' Returns False only for a blank key; every other path returns True, including when the place
    ''' is not found. With DeleteOnlyInTree the grid row is kept. ConvertToSingle uses this so that
    ''' UpdateList can rebuild the grid afterwards.
    ''' </summary>
    Public Function DeleteItem(ByVal GUID_Ort As String, Optional ByVal DeleteOnlyInTree As Boolean = False) As Boolean

        If GUID_Ort.Trim = "" Then Return False

        Select Case SearchItem(FormatGUID_Std(GUID_Ort))
            Case eSearchStatus.TreeView
                ' Knoten aus dem Tree entfernen
                trvGebiete.Nodes.Remove(trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True)(0))
            Case eSearchStatus.ListView
                ' Nur in der Listview löschen
                If DeleteOnlyInTree Then Return True
                ' DeleteRecords takes an array, so the single found record is wrapped in a
                ' one-element array.
                Dim oRecord As Record = GetRecordByGUID(GUID_Ort)
                If Not (oRecord Is Nothing) Then
                    Dim thisItems(0) As Record
                    thisItems.SetValue(oRecord, 0)
                    GridGroupingControl.Table.Records.DeleteRecords(thisItems)
                End If
            Case eSearchStatus.TreeViewANDListView
                ' Both, Knoten aus dem Tree entfernen + Nur in der Listview löschen
                trvGebiete.Nodes.Remove(trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True)(0))
                ' In the combined case the tree node is already gone when DeleteOnlyInTree returns
                ' early, so only the grid row survives.
                If DeleteOnlyInTree Then Return True
                Dim oRecord As Record = GetRecordByGUID(GUID_Ort)
                If Not (oRecord Is Nothing) Then
                    Dim thisItems(0) As Record
                    thisItems.SetValue(oRecord, 0)
                    GridGroupingControl.Table.Records.DeleteRecords(thisItems)
                End If
            Case Else
                Return True
        End Select

        Return True

    End Function

    ''' <summary>
    ''' The tree is searched by node key across all levels. The grid is searched by a linear scan of
    ''' its GUID_Ort column. Both lookups run on every call, and the two flags map to four results.
    ''' </summary>
    Public Function SearchItem(ByVal GUID_Ort As String) As eSearchStatus
        Dim isInTree As Boolean = False
        Dim isInList As Boolean = False

        If GUID_Ort.Trim = "" Then Return eSearchStatus.NichtVorhanden

        ' 1. Im bestehenden TreeView prüfen, ob eine Node mit diesem Ort bereits enthalten ist
        '    Achtung! Das Gleiche gilt für die Ortsgruppen.
        If trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True).Length > 0 Then
            isInTree = True
        End If
        ' 2. In der Listview prüfen, ob ein Ort mit diesem Ort bereits enthalten ist
        '    Achtung! Das Gleiche gilt für die Ortsgruppen.
        If Not (GetRecordByGUID(GUID_Ort) Is Nothing) Then
            isInList = True
        End If
        ' 3. auswerten
        If (isInTree And isInList) Then
            Return eSearchStatus.TreeViewANDListView
        ElseIf isInTree Then
            Return eSearchStatus.TreeView
        ElseIf isInList Then
            Return eSearchStatus.ListView
        Else
            Return eSearchStatus.NichtVorhanden
        End If
    End Function

    ''' <summary>
    ''' Acts only when the node already exists in the tree. A place under a parent that has not been
    ''' expanded yet is not found, and nothing happens.
    ''' </summary>
    Public Sub ExpandItem(ByVal GUID_Ort As String)
        If GUID_Ort.Trim = "" Then Exit Sub
        Select Case SearchItem(FormatGUID_Std(GUID_Ort))
            Case eSearchStatus.TreeView, eSearchStatus.TreeViewANDListView
                If Not (trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True)(0).IsExpanded) Then
                    trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True)(0).Expand()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Walks the Parent chain up to the root and expands each collapsed ancestor. The node itself
    ''' is left as it is.
    ''' </summary>
    Public Sub ExpandAllParentItems(ByVal GUID_Ort As String)
        If GUID_Ort.Trim = "" Then Exit Sub
        Select Case SearchItem(FormatGUID_Std(GUID_Ort))
            Case eSearchStatus.TreeView, eSearchStatus.TreeViewANDListView
                Dim thisParent As TreeNode = trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True)(0).Parent
                Do While Not (thisParent Is Nothing)
                    If Not (thisParent.IsExpanded) Then thisParent.Expand()
                    thisParent = thisParent.Parent
                Loop
        End Select
    End Sub


    ''' <summary>
    ''' Enumerates every record in the grid table and compares its GUID_Ort column with GUID_Equal.
    ''' It returns the first match, or Nothing when no record matches or the table is empty.
    ''' </summary>
    Private Function GetRecordByGUID(ByVal GUID_Ort As String) As Record

        Dim thisEnum As RecordsInTableCollectionEnumerator = DirectCast(
                    GridGroupingControl.Table, Syncfusion.Grouping.Table).Records.GetEnumerator
        ' Einzelne Datensätze durchsuchen
        Do While thisEnum.MoveNext
            Dim thisRecord As Record = thisEnum.Current
            If (GUID_Equal(thisRecord.GetData.Item("GUID_Ort").ToString, GUID_Ort)) Then
                Return thisRecord
            End If
        Loop

        Return Nothing
    End Function

    Public Sub ListView_SelectItem(ByVal GUID_Ort As String)
        Dim BookRec As Record = GetRecordByGUID(GUID_Ort)


        ' With exactly one selected record that is already the target, the row is only refreshed
        ' and scrolled into view. If BookRec is Nothing, the Is test fails and the code falls
        ' through to clear the selection.
        If (GridGroupingControl.Table.SelectedRecords.Count = 1) Then
            If (GridGroupingControl.Table.SelectedRecords(0).Record Is BookRec) Then
                ' Passt alles, also Aktualisieren
                ListView_UpdateListItem(FormatGUID_Std(GUID_Ort))
                ' Vorher die entsprechende Zeile scrollen, also in den sichtbaren Bereich bringen
                Me.GridGroupingControl.TableControl.ScrollCellInView(BookRec.GetRowIndex, 1)
                Exit Sub
            End If
        End If

        If Not (BookRec Is Nothing) Then
            ' _SelectionInProgress is True only while the old selection is being cleared, not
            ' while the new record is added.
            _SelectionInProgress = True
            DirectCast(Me.GridGroupingControl.Table, Syncfusion.Grouping.Table).SelectedRecords.Clear()
            _SelectionInProgress = False
            DirectCast(Me.GridGroupingControl.Table, Syncfusion.Grouping.Table).SelectedRecords.Add(BookRec)
            ' Makes the record the grid's current record as well as a selected one, before it is
            ' scrolled into view.
            BookRec.SetCurrent()
            ' Vorher die entsprechende Zeile scrollen, also in den sichtbaren Bereich bringen
            Me.GridGroupingControl.TableControl.ScrollCellInView(BookRec.GetRowIndex, 1)
        Else
            DirectCast(Me.GridGroupingControl.Table, Syncfusion.Grouping.Table).SelectedRecords.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Shows a place by one of three routes: it is already in the tree, it is only in the grid, or
    ''' it must first be reached by expanding its ancestors and loading the grid.
    ''' </summary>
    Public Sub SelectItem(ByVal GUID_Ort As String)
        Dim oOrt As clsOrt
        Dim GUID_Selected As String = ""
        If GUID_Ort.Trim = "" Then Exit Sub
        ' Ort selektieren und anzeigen

        Dim thisResult As eSearchStatus = SearchItem(FormatGUID_Std(GUID_Ort))

        ' The wait cursor is reset at the end of the method, after every branch.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' Synchronisation zu der Tabelle neu laden
        Select Case thisResult
            Case eSearchStatus.TreeView, eSearchStatus.TreeViewANDListView

                ' Tree hit: refreshes the entry, opens all ancestors, and loads the grid for the
                ' place itself.
                TreeView_UpdateListItem(FormatGUID_Std(GUID_Ort))
                ExpandAllParentItems(FormatGUID_Std(GUID_Ort))

                ListView_Load(GUID_Ort, True)
                ' Up to six attempts to select the node, stopping once SelectedNode really is that
                ' node. The node is looked up afresh on each attempt.
                For thisCount As Integer = 0 To 5
                    If trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True).Count > 0 Then
                        trvGebiete.SelectedNode = trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True)(0)
                        If trvGebiete.SelectedNode Is trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True)(0) Then
                            Exit For
                        End If
                    End If
                Next
                ' Focus auf den TreeView setzen
                trvGebiete.Select()

            ' Grid-only hit: focuses the grid and selects the matching row there.
            Case eSearchStatus.ListView
                GridGroupingControl.Select()
                ListView_SelectItem(GUID_Ort)

            Case eSearchStatus.NichtVorhanden

                ' Not found: loads the place and expands its ancestors in ParentData order. Each
                ' ExpandItem call only acts if that ancestor's node exists at that moment. With
                ' Parents = 3, indexes 0 to 2 are expanded and GUID_Selected ends as
                ' ParentData(2).
                oOrt = New clsOrt(_App, FormatGUID_Std(GUID_Ort), False)
                For thisCount As Integer = 0 To oOrt.Parents - 1
                    ExpandItem(FormatGUID_Std(oOrt.ParentData(thisCount).GUID_Ort))
                    GUID_Selected = FormatGUID_Std(oOrt.ParentData(thisCount).GUID_Ort)
                Next
                ' A group is shown by loading its own contents. A single place is shown by loading
                ' the last ancestor collected above, where the place should appear as a grid row.
                If oOrt.Flag_Group Then
                    ListView_Load(GUID_Ort, True)
                Else
                    ListView_Load(GUID_Selected, True)
                End If
                For thisCount As Integer = 0 To 5
                    If trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True).Count > 0 Then
                        trvGebiete.SelectedNode = trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True)(0)
                        If trvGebiete.SelectedNode Is trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Ort), True)(0) Then
                            Exit For
                        End If
                    End If
                Next

                ' Searches again after loading. A grid-only hit gets its row selected; every other
                ' result puts focus on the tree.
                Select Case SearchItem(FormatGUID_Std(GUID_Ort))
                    Case eSearchStatus.ListView

                        GridGroupingControl.Select()
                        ListView_SelectItem(GUID_Ort)

                    Case Else

                        ' Fokus auf den Treeview setzen
                        trvGebiete.Select()

                End Select

        End Select

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Only items that pass CanEdit are processed, and Store runs only for items not yet flagged as
    ''' groups. pStatus records whether anything changed. GUID_Selected ends up holding the parent
    ''' of the last editable item in the list.
    ''' </summary>
    Private Sub ConvertToGroup(ByVal sGUIDs_Ort As List(Of String))
        Dim GUID_Selected As String = ""
        Dim pStatus As Boolean = False
        Dim oOrt As clsOrt

        If sGUIDs_Ort.Count = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        For Each thisItem As String In sGUIDs_Ort
            ' Only entries for which CanEdit returns True are processed.
            If CanEdit(FormatGUID_Std(thisItem)) Then
                oOrt = New clsOrt(_App, FormatGUID_Std(thisItem), False)
                ' Nur, wenn das Gebiet noch nicht als Gruppe markiert ist, neuladen etc.
                If Not (oOrt.Flag_Group) Then
                    oOrt.Flag_Group = True
                    oOrt.Store()
                    pStatus = True
                End If
                GUID_Selected = FormatGUID_Std(oOrt.GUID_Parent)
            End If
        Next

        If pStatus Then
            UpdateItem(FormatGUID_Std(GUID_Selected))
            ' After UpdateItem has rebuilt the parent's children, the grid is reloaded from the
            ' key stored in the parent node's Tag. This happens only if the parent node exists in
            ' the tree.
            If trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Selected), True).Length > 0 Then
                Dim thisTreeNode As TreeNode = trvGebiete.Nodes.Find(FormatGUID_Std(GUID_Selected), True)(0)
                Dim tTags_Ort As Tag_Ortsdaten = thisTreeNode.Tag

                ListView_Load(tTags_Ort.GUID_Ort, True)
            End If
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Removes stored geometry from every non-blank entry except point-type places, storing each
    ''' one. The grid is reloaded once at the end if any entry changed.
    ''' </summary>
    Private Sub ClearGeometrys(ByVal sGUIDs_Ort As List(Of String))
        Dim oOrt As clsOrt
        Dim bUpdated As Boolean = False

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        ' DoEvents lets the wait cursor appear before the loop blocks the UI thread.
        System.Windows.Forms.Application.DoEvents()

        For Each thisItem As String In sGUIDs_Ort
            If (thisItem.Trim = "") Then Continue For
            oOrt = New clsOrt(_App, FormatGUID_Std(thisItem), False)
            If (oOrt.Geometrietyp = clsEnums.eMapServiceLayerGeometrieType.Punkt) Then Continue For
            oOrt.DeleteGeometry(False)
            oOrt.Store()
            bUpdated = True
        Next

        If bUpdated Then
            UpdateList()
        End If

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Turns groups back into single places. Non-groups are skipped. A group still referenced in
    ''' tblGeometrie is counted as a failure and left unchanged.
    ''' </summary>
    Private Sub ConvertToSingle(ByVal sGUIDs_Ort As List(Of String))
        Dim oOrt As clsOrt
        Dim FalseResult As Integer = 0
        Dim pStatus As Boolean = False

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        For Each thisItem As String In sGUIDs_Ort
            If (thisItem.Trim = "") Then Continue For
            oOrt = New clsOrt(_App, FormatGUID_Std(thisItem), False)
            ' 1. Nur Ortsgruppen in Betracht ziehen!
            If Not (oOrt.Flag_Group) Then Continue For
            ' 2. Prüfen, ob evtl. Untergebiete vorhanden sind
            If oOrt.UseStatus.Item_Count("tblGeometrie") > 0 Then
                FalseResult += 1
            Else
                oOrt.Flag_Group = False
                ' -2 becomes -3 and every other value becomes 0. TreeView_UpdateNodeChilds draws
                ' both -2 and -3 gray, so a disabled group stays marked as disabled. A group with
                ' -1 becomes 0, which falls under the green icon case.
                Select Case oOrt.ID_Verwendung
                    Case -2
                        oOrt.ID_Verwendung = -3
                    Case Else
                        oOrt.ID_Verwendung = 0
                End Select
                oOrt.Store()
                pStatus = True
                ' The node is removed from the tree only. The grid is rebuilt once by UpdateList
                ' after the loop.
                DeleteItem(FormatGUID_Std(oOrt.GUID_Ort), True)
            End If

        Next

        If pStatus Then
            UpdateList()
        End If

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

        ' Fehlermeldung ausgeben, sofern etwas nicht funktioniert hat
        Select Case FalseResult
            Case 0
            Case 1
                MessageBox.Show("Es konnte eine Gruppe nicht aufgelöst werden, da sie noch untergeordnete Elemente enthält.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
                MessageBox.Show("Es konnten " & FalseResult & " Gruppen nicht aufgelöst werden, da sie noch untergeordnete Elemente enthalten.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Reconciles a node's children with the place's current child groups. It records the expand
    ''' state, removes the placeholder, and collects the keys of the existing children. It then adds
    ''' missing groups and strikes still-valid keys from the list, deletes whatever keys remain, and
    ''' restores the expand state. Any exception is swallowed, and Finally still restores the cursor
    ''' and layout.
    ''' </summary>
    Private Sub TreeView_UpdateNodeChilds(ByVal oNode As TreeNode)
        Dim oOrt As clsOrt = Nothing
        Dim GUID_Ort As String
        Dim thisNode As TreeNode
        Dim thisExpandStatus As Boolean
        Dim oGUIDs As New List(Of String)
        Dim tTag_Ortsdaten As Tag_Ortsdaten
        Dim bIsDisplayedDisabledOrte_Tree As Boolean = False

        Try

            If (oNode Is Nothing) Then Exit Sub
            thisExpandStatus = oNode.IsExpanded
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            Me.trvGebiete.SuspendLayout()
            ' The same flag is passed to every Childs and ChildData call, so the count and the
            ' indexed access use the same set of children.
            bIsDisplayedDisabledOrte_Tree = _App.Optionen.ViewSettings.IsDisplayDisabledOrte_Tree

            ' The tag must be a Tag_Ortsdaten. If the cast fails, the Catch block ends the method
            ' silently.
            tTag_Ortsdaten = DirectCast(oNode.Tag, Tag_Ortsdaten)
            GUID_Ort = FormatGUID_Std(tTag_Ortsdaten.GUID_Ort)

            ' Prüfung, auf nothing -> müsste eigentlich ein Parent-Node sein, wird also in der nachfolgenden Abfrage abgefangen.
            If GUID_Ort.Trim = "" Then Exit Sub

            ' Prüfung auf eine eventuell bestehende Verbindung
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
            ' Opens the shared connection if it is not open, and leaves it open afterwards.
            If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

            oOrt = New clsOrt(_App, FormatGUID_Std(GUID_Ort), False)
            oNode.Nodes.RemoveByKey(GUID_Ort & "_EMPTY")

            For Each thisNode In oNode.Nodes
                tTag_Ortsdaten = DirectCast(thisNode.Tag, Tag_Ortsdaten)
                ' While _IsInNewOrtMode is True, the node with this fixed key is kept out of the
                ' removal list, so the cleanup below leaves it in place.
                If (FormatGUID_Std(tTag_Ortsdaten.GUID_Ort) <> "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}" Or _IsInNewOrtMode = False) Then
                    oGUIDs.Add(FormatGUID_Std(tTag_Ortsdaten.GUID_Ort))
                End If
            Next

            ' Ort-Eigenschaft Einträge einfügen, sofern vorhanden
            If oOrt.Childs(bIsDisplayedDisabledOrte_Tree) > 0 Then
                For thisCount As Integer = 0 To oOrt.Childs(bIsDisplayedDisabledOrte_Tree) - 1
                    ' Only child groups become tree nodes; single places are not added to the
                    ' tree.
                    If (oOrt.ChildData(thisCount, bIsDisplayedDisabledOrte_Tree).IsGroup = True) Then
                        If (oNode.Nodes.Find(FormatGUID_Std(oOrt.ChildData(thisCount, bIsDisplayedDisabledOrte_Tree).GUID_Ort), False).Length = 0) Then
                            thisNode = oNode.Nodes.Add(FormatGUID_Std(oOrt.ChildData(thisCount, bIsDisplayedDisabledOrte_Tree).GUID_Ort), oOrt.ChildData(thisCount, bIsDisplayedDisabledOrte_Tree).Ortsbezeichnung)

                            With thisNode
                                tTag_Ortsdaten = New Tag_Ortsdaten
                                tTag_Ortsdaten.GUID_Ort = FormatGUID_Std(oOrt.ChildData(thisCount, bIsDisplayedDisabledOrte_Tree).GUID_Ort)
                                tTag_Ortsdaten.ID_Verwendung = oOrt.ChildData(thisCount, bIsDisplayedDisabledOrte_Tree).ID_Verwendung
                                ' Originale Ortsdateninstanz als Tag-Daten hineinpacken
                                .Tag = tTag_Ortsdaten

                                ' Gives the new node its own placeholder when it has child groups,
                                ' so it can be expanded lazily in the same way.
                                If (oOrt.ChildData(thisCount, bIsDisplayedDisabledOrte_Tree).NumChildGroups > 0) Then
                                    .Nodes.Add(FormatGUID_Std(oOrt.ChildData(thisCount, bIsDisplayedDisabledOrte_Tree).GUID_Ort) & "_EMPTY", "")
                                End If
                                ' Icons setzen
                                Select Case tTag_Ortsdaten.ID_Verwendung
                                    ' Icon by usage value: -2 and -3 gray, -1 yellow, and any
                                    ' other value, including 0, green.
                                    Case -2, -3
                                        ' deaktiviertes Ort
                                        .ImageKey = cFolderGray
                                        .SelectedImageKey = cFolderGray
                                    Case -1
                                        ' Öffentlich verwendet Node
                                        .ImageKey = cFolderYellow
                                        .SelectedImageKey = cFolderYellow
                                    Case Else
                                        ' Private Ort Node
                                        .ImageKey = cFolderGreen
                                        .SelectedImageKey = cFolderGreen
                                End Select

                            End With

                        Else
                            ' Existing nodes are struck from the removal list, so they survive.
                            ' Their text and icon are not changed here.
                            oGUIDs.Remove(FormatGUID_Std(oOrt.ChildData(thisCount, bIsDisplayedDisabledOrte_Tree).GUID_Ort))
                        End If
                    End If
                Next
            End If

            ' Keys still listed belong to nodes that are no longer among the place's child groups,
            ' so those nodes are removed, except the fixed key while _IsInNewOrtMode is True.
            For Each thisObjectParentGUID In oGUIDs
                If (FormatGUID_Std(thisObjectParentGUID) <> "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}" Or _IsInNewOrtMode = False) Then
                    oNode.Nodes.RemoveByKey(FormatGUID_Std(thisObjectParentGUID))
                End If
            Next

            ' Restores the expansion state captured on entry, after children have been added and
            ' removed.
            If thisExpandStatus = True Then
                oNode.Expand()
            Else
                oNode.Collapse()
            End If

        Catch ex As Exception

        Finally
            ' Runs on every exit from the Try block, including the early Exit Sub guards, so the
            ' cursor and tree layout are always restored.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Me.trvGebiete.ResumeLayout()
        End Try

    End Sub

End Class
