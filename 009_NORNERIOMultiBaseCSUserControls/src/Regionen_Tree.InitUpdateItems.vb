' Builds and maintains a two-pane view: a TreeView of groups (trvGebiete) beside a Syncfusion
' grouping grid of entries (GridGroupingControl), each with its own context menu. TreeView_Init
' creates two fixed root nodes, restores the splitter position, loads the grid for the second root
' and only then sets _IsFormLoaded. UpdateItem, DeleteItem, ExpandItem and ExpandAllParentItems
' first ask SearchItem where a GUID currently appears, then act on the tree node, the grid record
' or both. UpdateList and UpdateItem share _ListView_LoadedGUID, which is the key used to find the
' node whose entries get reloaded into the grid.
Imports Syncfusion.Grouping




Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Imports NORNERIO.MultiBaseCS.BaseClasses


Imports System.Text.Encoding

Imports NORNERIO.Standard.RessourcenFiles

Partial Public Class Regionen_Tree
    Inherits System.Windows.Forms.UserControl

#Region "Deklarationen / Variablen"

    'Status des Formulars
#End Region
#Region "Einstellungen ContextMenu"


    ''' <summary>
    ''' Fills both context menus from scratch and attaches them to the tree and the grid. Every item
    ''' is created through the same helper, with Menu_Clicked as its click handler and its command
    ''' constant passed both as its name (via ToString) and as a separate argument.
    ''' </summary>
    Private Sub ContextMenu_Init()
        Dim MenuItem As ToolStripMenuItem

        With _ContextMenu_Tree
            ' Clearing first means a repeated call rebuilds the menu rather than appending a
            ' second copy of every item.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        'TreeView
        With _ContextMenu_Tree
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_Tree_NewGroup.ToString, "Neue Gruppe", cCMenu_Tree_NewGroup, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Material_Add_36_663_7218), "Neue Gruppe anlegen...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_Tree_NewRegion.ToString, "Neuer Eintrag", cCMenu_Tree_NewRegion, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Material_Add_36_663_7218), "Neue räumliche Einheit hinzufügen...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            ' Separators split the tree menu into three blocks: create, change the selected group,
            ' refresh.
            _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Tree, "", Nothing)

            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_Tree_Edit.ToString, "Gruppe bearbeiten", cCMenu_Tree_Edit, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ArrowReorder_16x16), "Gruppe bearbeiten...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_Tree_Rename.ToString, "Gruppe umbenennen", cCMenu_Tree_Rename, Nothing, "Gruppe umbenennen...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_Tree_Delete.ToString, "Gruppe löschen", cCMenu_Tree_Delete, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DeleteGroup_16x16), "Gruppe löschen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_Tree_ResolveGroup.ToString, "Gruppe auflösen", cCMenu_Tree_ResolveGroup, Nothing, "Gruppe auflösen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Tree, "", Nothing)

            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_Tree_Refresh.ToString, "Aktualisieren", cCMenu_Tree_Refresh, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Refresh), "Aktualisieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        End With
        'ListView
        With _ContextMenu_List
            ' The grid menu gets the same clearing and layout settings as the tree menu so both
            ' look alike.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_CopyValue.ToString, "Kopieren", cCMenu_List_CopyValue, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Copy), "Kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_List, "", Nothing)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_NewRegion.ToString, "Eintrag hinzufügen", cCMenu_List_NewRegion, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ArrowReorder_16x16), "Räumliche Einheit hinzufügen...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_List, "", Nothing)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Edit.ToString, "Eintrag bearbeiten", cCMenu_List_Edit, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ArrowReorder_16x16), "Räumliche Einheit bearbeiten...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Rename.ToString, "Eintrag umbenennen", cCMenu_List_Rename, Nothing, "Räumliche Einheit umbenennen...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Delete.ToString, "Einträge löschen", cCMenu_List_Delete, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DeleteGroup_16x16), "Räumliche Einheiten löschen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_CreateGroup.ToString, "Zu Gruppe konvertieren", cCMenu_List_CreateGroup, Nothing, "Zu Gruppe konvertieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_List, "", Nothing)
        ' The helper returns the item it created, and the next four entries use it as their
        ' parent, so they appear as a submenu under the cloud item instead of on the top level.
        MenuItem = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_EditCloud.ToString, "MultiBaseCS Cloud", cCMenu_List_EditCloud, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Cloud), "MultiBaseCS Cloud", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(MenuItem, cCMenu_List_EditCloud_SyncOn.ToString, "Für Synchronisation markieren", cCMenu_List_EditCloud_SyncOn, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Checkbox), "Synchronisation mit der MultiBaseCS Cloud einschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(MenuItem, cCMenu_List_EditCloud_SyncOff.ToString, "Nicht für Synchronisation markieren", cCMenu_List_EditCloud_SyncOff, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Checkbox_unchecked), "Synchronisation für noch nicht synchronisierte Orte ausschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(MenuItem, cCMenu_List_EditCloud_Reset_Upload.ToString, "Neu hochladen", cCMenu_List_EditCloud_Reset_Upload, Nothing, "Datensätze erneut in die MultiBaseCS Cloud heraufladen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(MenuItem, cCMenu_List_EditCloud_Reset_Download.ToString, "Neu herunterladen", cCMenu_List_EditCloud_Reset_Download, Nothing, "Datensätze erneut aus der MultiBaseCS Cloud herunterladen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' MenuItem is reused here as the parent for the two on/off entries of the next submenu.
        MenuItem = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Offiziell.ToString, "Offizielles Element", cCMenu_List_Offiziell, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Certificate), "Offizielles Element", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(MenuItem, cCMenu_List_OffiziellEin.ToString, "Offizielles Element einschalten", cCMenu_List_OffiziellEin, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Checkbox), "Offizielles Element einschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(MenuItem, cCMenu_List_OffiziellAus.ToString, "Offizielles Element ausschalten", cCMenu_List_OffiziellAus, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Checkbox_unchecked), "Offizielles Element ausschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_List_Refresh.ToString, "Aktualisieren", cCMenu_List_Refresh, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Refresh), "Aktualisieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' Both menus are attached only after all their items exist.
        trvGebiete.ContextMenuStrip = _ContextMenu_Tree
        GridGroupingControl.ContextMenuStrip = _ContextMenu_List
    End Sub

#End Region
    ''' <summary>
    ''' Releases the grid's data binding and removes all tree nodes. It performs the same steps as
    ''' Clear, in reverse order.
    ''' </summary>
    Public Overloads Sub Dispose()
        GridGroupingControl.DataSource = Nothing
        trvGebiete.Nodes.Clear()
    End Sub
    ''' <summary>
    ''' Empties both panes. Nothing is reloaded until TreeView_Init or ListView_Load runs again.
    ''' </summary>
    Public Sub Clear()
        trvGebiete.Nodes.Clear()
        GridGroupingControl.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Rebuilds the tree from nothing and shows the entries of the second root node. Because
    ''' _IsFormLoaded is set only in the last step, any code that checks it during this setup still
    ''' sees the earlier value.
    ''' </summary>
    Public Sub TreeView_Init()

        Dim Nd As TreeNode
        Dim NdC As TreeNode
        ' One tag object is created here and assigned to both root nodes below, with its
        ' GUID_Region set before each assignment.
        Dim TagB As New Tag_Regionsdaten
        Dim NODRessourcen As New clsRessourcen

        ' The list is built with one 16x16 image under the key "Folder", and every node in this
        ' method uses that key for both its normal and selected image.
        Dim ImagePic As New ImageList

        With ImagePic
            .ColorDepth = ColorDepth.Depth32Bit
            .ImageSize = New Size(16, 16)
            .Images.Add("Folder", NODRessourcen.GetImage(eIcons16.Folder_2))
        End With

        With trvGebiete
            ' Old nodes are removed first, so calling this method again does not duplicate the
            ' roots.
            .Nodes.Clear()
            .ImageList = ImagePic
            .ImageKey = "Folder"
            .SelectedImageKey = "Folder"
            .ShowLines = False
            .ShowRootLines = True
            .ShowPlusMinus = True
            .LabelEdit = False
            .Font = _App.Optionen.ViewSettings.ListFont
            .Sort()

        End With

        'OHNE REGION
        Nd = trvGebiete.Nodes.Add("{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "Räumliche Einheiten ohne Zuordnung")
        With Nd
            TagB.GUID_Region = "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}"
            .ImageKey = "Folder"
            .SelectedImageKey = "Folder"
            .Tag = TagB
            ' A child with empty text, keyed as the parent key plus "_EMPTY", gives the root a
            ' child node, so the TreeView can show an expand sign for it. NdC is not used
            ' afterwards.
            NdC = .Nodes.Add("{B877B9FE-96F0-418F-8913-5F29EF85C2CB}_EMPTY", "")
        End With
        ' The children of each root are refreshed right after the root is created, so the second
        ' root starts from the same state as the first.
        TreeView_UpdateNodeChilds(Nd)
        Nd = trvGebiete.Nodes.Add("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "Räumliche Einheiten")
        With Nd
            TagB.GUID_Region = "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}"
            .ImageKey = "Folder"
            .SelectedImageKey = "Folder"
            .Tag = TagB

            NdC = .Nodes.Add("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}_EMPTY", "")
        End With
        TreeView_UpdateNodeChilds(Nd)

        ' The splitter position comes from a stored form setting looked up by the application
        ' title, cRegistryName and "SplitterDistance", with 250 as the last argument.
        SplitterMain.SplitterDistance = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", 250)

        'LoadItems
        _ListView_LoadedGUID = ""
        ' Nd now refers to the second root node, so that node becomes selected and its GUID is the
        ' one loaded into the grid below.
        trvGebiete.Focus()
        trvGebiete.SelectedNode = Nd

        ListView_Load("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", True)
        _IsFormLoaded = True


    End Sub

    'Update
    Public Sub UpdateList()
        'Wird nur aufgelistet, wenn der Node schon geladen wurde
        If (trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True).Length > 0) Then
            ' This repeats the Find from the condition above. Taking element 0 is safe here only
            ' because that check found at least one match.
            Dim Nd = trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True)(0)
            Dim TagB = CType(Nd.Tag, Tag_Regionsdaten)
            ' The grid is reloaded from the GUID stored in the node's tag, not from
            ' _ListView_LoadedGUID itself.
            ListView_Load(TagB.GUID_Region, True)
        End If
    End Sub

    'UPDATE
    Public Sub UpdateItem(ByVal GUID_Region As String)
        ' A blank GUID ends the method at once. A GUID that is found in neither pane matches no
        ' case below, so nothing happens.
        If (GUID_Region.Trim = "") Then Exit Sub

        Select Case SearchItem(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region))
            Case eSearchStatus.TreeView
                ' The node's children are refreshed first, then its own display. The grid is
                ' reloaded only when this node's entries are the ones currently shown.
                TreeView_UpdateNodeChilds(trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region), True)(0))
                TreeView_UpdateListItem(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region), Nothing)

                If (GUID_Equal(_ListView_LoadedGUID, GUID_Region)) Then UpdateList()
            Case eSearchStatus.ListView
                ' The GUID exists only as a grid record, so only that row is updated.
                ListView_UpdateListItem(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region), Nothing)
            Case eSearchStatus.TreeViewANDListView
                TreeView_UpdateNodeChilds(trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region), True)(0))
                TreeView_UpdateListItem(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region), Nothing)
                If (GUID_Equal(_ListView_LoadedGUID, GUID_Region)) Then UpdateList()
                ' The row update runs after any reload by UpdateList, so it applies to the freshly
                ' loaded grid.
                ListView_UpdateListItem(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region), Nothing)
        End Select
    End Sub

    'DELETE
    Public Function DeleteItem(ByVal GUID_Region As String) As Boolean
        ' Any non-blank GUID leads to a return of True, even when SearchItem finds it in neither
        ' pane and nothing is removed.
        If (GUID_Region.Trim = "") Then Return False

        Select Case SearchItem(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region))
            Case eSearchStatus.TreeView
                ' Find searches all levels, so nested group nodes can be removed too, and their
                ' child nodes go with them.
                trvGebiete.Nodes.Remove(trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region), True)(0))
            Case eSearchStatus.ListView
                Dim Rec = GetRecordByGUID(GUID_Region)
                If (Rec Is Nothing = False) Then
                    ' DeleteRecords takes an array, so the single record is wrapped in a
                    ' one-element array (upper bound 0).
                    Dim Rec_Remove(0) As Record
                    Rec_Remove.SetValue(Rec, 0)
                    GridGroupingControl.Table.Records.DeleteRecords(Rec_Remove)


                End If

            Case eSearchStatus.TreeViewANDListView
                ' When the GUID is in both panes, the node is removed first and then the grid
                ' record is looked up and deleted on its own.
                trvGebiete.Nodes.Remove(trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region), True)(0))
                Dim Rec = GetRecordByGUID(GUID_Region)
                If (Rec Is Nothing = False) Then
                    Dim Rec_Remove(0) As Record
                    Rec_Remove.SetValue(Rec, 0)
                    GridGroupingControl.Table.Records.DeleteRecords(Rec_Remove)


                End If


        End Select
        Return True
    End Function

    'SEARCH
    Public Enum eSearchStatus
        NichtVorhanden
        TreeView
        ListView
        TreeViewANDListView
    End Enum
    Public Function SearchItem(ByVal GUID_Region As String) As eSearchStatus
        Dim TreeViewFound = False
        Dim ListViewFound = False
        If (GUID_Region.Trim = "") Then Return eSearchStatus.NichtVorhanden
        ' The tree lookup matches node keys against the FormatGUID_Std form of the GUID, and
        ' searchAllChildren True covers every nesting level.
        If (trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region), True).Length > 0) Then TreeViewFound = True
        ' The grid lookup passes the GUID as received, because GetRecordByGUID compares values
        ' with GUID_Equal rather than by exact string.
        If (GetRecordByGUID(GUID_Region) Is Nothing = False) Then ListViewFound = True

        ' Example: a GUID that is the key of a loaded node and also the GUID_Region of a grid row
        ' sets both flags, giving TreeViewANDListView. If only the row matches, the result is
        ' ListView.
        If (TreeViewFound And ListViewFound) Then
            Return eSearchStatus.TreeViewANDListView
        ElseIf TreeViewFound Then
            Return eSearchStatus.TreeView
        ElseIf ListViewFound Then
            Return eSearchStatus.ListView
        End If
        Return eSearchStatus.NichtVorhanden
    End Function

    'Checks
    Public Sub ExpandItem(ByVal GUID_Region As String)
        If (GUID_Region.Trim = "") Then Exit Sub
        Select Case SearchItem(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region))
            ' Only a tree node can be expanded. A GUID found only in the grid falls through, and
            ' so does one found nowhere.
            Case eSearchStatus.TreeView, eSearchStatus.TreeViewANDListView
                ' The node is expanded only if it is still collapsed, so calling this on an open
                ' node does nothing.
                If (trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region), True)(0).IsExpanded = False) Then trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region), True)(0).Expand()
        End Select
    End Sub
    ''' <summary>
    ''' Opens every ancestor of the matching node, walking upward until Parent is Nothing at the
    ''' root level, so the node becomes visible. The node itself keeps its expanded or collapsed
    ''' state.
    ''' </summary>
    Public Sub ExpandAllParentItems(ByVal GUID_Region As String)
        If (GUID_Region.Trim = "") Then Exit Sub
        Select Case SearchItem(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region))
            Case eSearchStatus.TreeView, eSearchStatus.TreeViewANDListView
                Dim Parent = trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID_Region), True)(0).Parent
                While (Parent Is Nothing = False)
                    If (Parent.IsExpanded = False) Then Parent.Expand()
                    Parent = Parent.Parent
                End While


        End Select
    End Sub

    ''' <summary>
    ''' Scans the grid's records one by one and returns the first whose GUID_Region field equals the
    ''' given GUID under GUID_Equal. With an empty grid or no match, it returns Nothing. Example:
    ''' with three records and a match in the second, the loop returns the second and never reads
    ''' the third.
    ''' </summary>
    Private Function GetRecordByGUID(ByVal GUID_Region As String) As Record
        For Each Rec As Record In GridGroupingControl.Table.Records

            ' Each record's GUID_Region value is converted to a string before the comparison.
            If (GUID_Equal(Rec.GetData.Item("GUID_Region").ToString, GUID_Region)) Then Return Rec
        Next

        Return Nothing
    End Function

End Class
