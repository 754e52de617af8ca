' Builds, attaches and looks up Krypton ribbon and context-menu elements for a Windows Forms
' program, with each element's Tag as the key that links creation, lookup and click handling.
' Create methods build one configured element, and most of them return Nothing when the required
' text is empty. The matching Add methods call them, append the result to a parent collection and
' wire an optional Click handler, while the Control_Create methods build and attach in one step.
' The Get...FromTag methods walk tabs, groups, containers and items in collection order and return
' the first match by Tag text, and GetTagFromEventSender recovers that Tag inside a handler.
Imports System.Windows.Forms
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Ribbon
Imports NORNERIO.Standard.BaseClasses

Namespace KryptonEx
''' <summary>
''' No member reads or writes instance fields. Each one works only on its arguments, or on the
''' running OS version for AllowFormChrome, so one instance can serve any number of ribbons and
''' calls may come in any order.
''' </summary>
Public Class clsRibbon

        ''' <summary>
        ''' RibbonGroup mit bestimmter Tag Eigenschaft finden
        ''' </summary>
        ''' <param name="oRibbon">Zu durchsuchendes Element</param>
        ''' <param name="Tag">Suchbegriff</param>
        ''' <returns>GroupItem-Objekt</returns>
        ''' <remarks></remarks>
        Public Function GetRibbonGroupFromTag(ByRef oRibbon As KryptonRibbon, ByVal Tag As Object) As KryptonRibbonGroup
            ' The search goes tab by tab and, within a tab, group by group, in collection order.
            ' When two groups share a Tag text, the one in the earliest tab, or earlier in the
            ' same tab, is returned. Only the groups' own Tags are compared; containers and items
            ' inside them are not examined.
            For i = 0 To oRibbon.RibbonTabs.Count - 1
                Dim objTab As KryptonRibbonTab = oRibbon.RibbonTabs.Item(i)
                For j = 0 To objTab.Groups.Count - 1
                    Dim objGroup As KryptonRibbonGroup = objTab.Groups.Item(j)
                    ' A group without a Tag is skipped before ToString is called on its Tag, so it
                    ' can never match and never throws here.
                    If objGroup.Tag IsNot Nothing Then
                        ' Matching compares ToString text, not identity or type: a group tagged
                        ' with the Integer 5 matches a search for the String "5". The search Tag
                        ' also has ToString called on it, so a Tag of Nothing raises a
                        ' NullReferenceException as soon as a tagged group is reached.
                        If objGroup.Tag.ToString = Tag.ToString Then
                            Return objGroup
                        End If
                    End If
                Next
            Next
            ' Reached when nothing matches, including for a ribbon with no tabs or tabs with no
            ' groups, so callers must test the result for Nothing before using it.
            Return Nothing
        End Function

        ''' <summary>
        ''' RibbonGroup mit bestimmter Tag Eigenschaft finden
        ''' </summary>
        ''' <param name="oRibbon">Zu durchsuchendes Element</param>
        ''' <param name="Tag">Suchbegriff</param>
        ''' <returns>GroupItem-Objekt</returns>
        ''' <remarks></remarks>
        Public Function GetRibbonGroupTripleFromTag(ByRef oRibbon As KryptonRibbon, ByVal Tag As Object) As KryptonRibbonGroupTriple
            ' Walks tabs, groups and then each group's direct items. Only KryptonRibbonGroupTriple
            ' containers are candidates, so a lines container, separator or gallery carrying the
            ' same Tag is passed over and the search continues to later containers.
            For i = 0 To oRibbon.RibbonTabs.Count - 1
                Dim objTab As KryptonRibbonTab = oRibbon.RibbonTabs.Item(i)
                For j = 0 To objTab.Groups.Count - 1
                    Dim objGroup As KryptonRibbonGroup = objTab.Groups.Item(j)
                    For c = 0 To objGroup.Items.Count - 1
                        ' Each entry of a group's Items is held as a KryptonRibbonGroupContainer.
                        ' The TryCast below yields Nothing for every kind other than a triple,
                        ' which is how the other kinds are filtered out.
                        Dim oContainer As KryptonRibbonGroupContainer = objGroup.Items.Item(c)
                        Dim oItem As KryptonRibbonGroupTriple = TryCast(oContainer, KryptonRibbonGroupTriple)
                        If oItem IsNot Nothing Then
                            ' The Tag compared is the triple's own, as set through CreateGroupItem
                            ' or AddGroupItem. Tags of buttons inside the triple play no part
                            ' here. AndAlso keeps ToString from running on a missing Tag.
                            If oItem.Tag IsNot Nothing AndAlso oItem.Tag.ToString = Tag.ToString Then
                                If TypeOf oItem Is KryptonRibbonGroupTriple Then
                                    Return oItem
                                End If
                            End If
                        End If
                    Next
                Next
            Next
            ' No triple with that Tag text exists in any group of any tab.
            Return Nothing
        End Function

        ''' <summary>
        ''' RibbonGroupButton mit bestimmter Tag Eigenschaft finden
        ''' </summary>
        ''' <param name="oRibbon">Zu durchsuchendes Element</param>
        ''' <param name="Tag">Suchbegriff</param>
        ''' <returns>GroupItem-Objekt</returns>
        ''' <remarks></remarks>
        Public Function GetRibbonGroupButtonFromTag(ByRef oRibbon As KryptonRibbon, ByVal Tag As Object) As KryptonRibbonGroupButton
            ' Goes one level deeper than the triple search: tab, group, container, then the items
            ' inside each container. Both triple and lines containers are searched, so buttons
            ' added by either AddRibbonGroupButton overload or either
            ' Control_Create_KryptonRibbonGroupButton overload can be found.
            For i = 0 To oRibbon.RibbonTabs.Count - 1
                Dim objTab As KryptonRibbonTab = oRibbon.RibbonTabs.Item(i)
                For j = 0 To objTab.Groups.Count - 1
                    Dim objGroup As KryptonRibbonGroup = objTab.Groups.Item(j)
                    For c = 0 To objGroup.Items.Count - 1
                        Dim oContainer As KryptonRibbonGroupContainer = objGroup.Items.Item(c)

                        ' Each container is tried first as a triple and then as lines. A container
                        ' is only one of the two, so at most one of the inner loops runs for it.
                        ' Other container kinds, such as separators and galleries, fail both casts
                        ' and are skipped.
                        Dim oTriple As KryptonRibbonGroupTriple = TryCast(oContainer, KryptonRibbonGroupTriple)
                        If oTriple IsNot Nothing Then
                            For x = 0 To oTriple.Items.Count - 1
                                If oTriple.Items.Item(x).Tag IsNot Nothing Then
                                    If oTriple.Items.Item(x).Tag.ToString = Tag.ToString Then
                                        ' An item whose Tag text matches but which is not a
                                        ' KryptonRibbonGroupButton, such as a label sharing the
                                        ' Tag, is ignored and the loop keeps going. A later button
                                        ' with the same Tag can therefore still be returned.
                                        If TypeOf oTriple.Items.Item(x) Is KryptonRibbonGroupButton Then
                                            Return CType(oTriple.Items.Item(x), KryptonRibbonGroupButton)
                                        End If
                                    End If
                                End If
                            Next
                        End If

                        ' The same test as for triples above, applied to the items of a lines
                        ' container.
                        Dim oLines As KryptonRibbonGroupLines = TryCast(oContainer, KryptonRibbonGroupLines)
                        If oLines IsNot Nothing Then
                            For x = 0 To oLines.Items.Count - 1
                                If oLines.Items.Item(x).Tag IsNot Nothing Then
                                    If oLines.Items.Item(x).Tag.ToString = Tag.ToString Then
                                        If TypeOf oLines.Items.Item(x) Is KryptonRibbonGroupButton Then
                                            Return CType(oLines.Items.Item(x), KryptonRibbonGroupButton)
                                        End If
                                    End If
                                End If
                            Next
                        End If

                    Next
                Next
            Next
            ' Nothing also results when the only items with a matching Tag are of some other type.
            Return Nothing
        End Function

        ''' <summary>
        ''' GetKryptonMenuItemFromTag
        ''' </summary>
        ''' <param name="oContextMenu"></param>
        ''' <param name="Tag"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetKryptonMenuItemFromTag(ByRef oContextMenu As KryptonContextMenu, ByVal Tag As Object) As KryptonContextMenuItem

            ' Only top-level entries that are KryptonContextMenuItems blocks are searched, and
            ' only one level deep. A KryptonContextMenuItem placed directly in oContextMenu.Items
            ' is not examined, and neither are items nested in sub-menus.
            For i = 0 To oContextMenu.Items.Count - 1
                Dim oMenuItemX As KryptonContextMenuItemBase = CType(oContextMenu.Items.Item(i), KryptonContextMenuItemBase)
                ' A Nothing entry ends the whole search with Nothing instead of moving on to later
                ' entries.
                If oMenuItemX Is Nothing Then
                    Return Nothing
                End If
                ' Headings, separators and other top-level kinds fail this test and are skipped.
                If TypeOf oMenuItemX Is KryptonContextMenuItems Then
                    Dim oMenuItems As KryptonContextMenuItems = TryCast(oMenuItemX, KryptonContextMenuItems)
                    If oMenuItems Is Nothing Then
                        Return Nothing
                    End If
                    For j = 0 To oMenuItems.Items.Count - 1
                        ' Entries of a searched block that are not KryptonContextMenuItem, or
                        ' that carry no Tag, are skipped until a match is found.
                        Dim oMenuItem As KryptonContextMenuItem = TryCast(oMenuItems.Items.Item(j), KryptonContextMenuItem)
                        ' Blocks are scanned in menu order and items within each block in
                        ' collection order, and the first item whose Tag text equals the search
                        ' text is returned.
                        If oMenuItem IsNot Nothing AndAlso oMenuItem.Tag IsNot Nothing AndAlso oMenuItem.Tag.ToString = Tag.ToString Then
                            Return oMenuItem
                        End If
                    Next
                End If
            Next
            ' Reached for an empty menu, or when no block holds a matching item.
            Return Nothing
        End Function

        ''' <summary>
        ''' GetRibbonGroupColorButtonFromTag
        ''' </summary>
        ''' <param name="oRibbon"></param>
        ''' <param name="Tag"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetRibbonGroupColorButtonFromTag(ByRef oRibbon As KryptonRibbon, ByVal Tag As Object) As KryptonRibbonGroupColorButton
            ' Color buttons are looked for only inside triple containers. A
            ' KryptonRibbonGroupColorButton in a lines container is not returned here, whereas
            ' GetRibbonGroupButtonFromTag searches lines containers as well.
            For i = 0 To oRibbon.RibbonTabs.Count - 1
                Dim objTab As KryptonRibbonTab = oRibbon.RibbonTabs.Item(i)
                For j = 0 To objTab.Groups.Count - 1
                    Dim objGroup As KryptonRibbonGroup = objTab.Groups.Item(j)
                    For c = 0 To objGroup.Items.Count - 1
                        Dim oContainer As KryptonRibbonGroupContainer = objGroup.Items.Item(c)
                        Dim oItem As KryptonRibbonGroupTriple = TryCast(oContainer, KryptonRibbonGroupTriple)
                        If oItem IsNot Nothing Then
                            ' Items are scanned in triple order, and ToString is reached only for
                            ' items that carry a Tag.
                            For ck = 0 To oItem.Items.Count - 1
                                If oItem.Items.Item(ck).Tag IsNot Nothing Then
                                    If oItem.Items.Item(ck).Tag.ToString = Tag.ToString Then
                                        ' A matching Tag on an item of another type does not end
                                        ' the search; only a color button is returned, as its own
                                        ' type.
                                        If TypeOf oItem.Items.Item(ck) Is KryptonRibbonGroupColorButton Then
                                            Return CType(oItem.Items.Item(ck), KryptonRibbonGroupColorButton)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next
            Next
            ' Nothing when no triple in any group holds a color button with that Tag text.
            Return Nothing
        End Function

        ''' <summary>
        ''' GetRibbonAppButtonFromTag
        ''' </summary>
        ''' <param name="oMenu"></param>
        ''' <param name="Tag"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetRibbonAppButtonFromTag(ByRef oMenu As KryptonContextMenuItemCollection, ByVal Tag As Object) As KryptonContextMenuItemBase
            ' Scans one flat context-menu collection in order without descending into sub-items,
            ' for example RibbonAppButton.AppButtonMenuItems, which AddAppMenuItem fills.
            For j = 0 To oMenu.Count - 1
                If oMenu.Item(j).Tag IsNot Nothing Then
                    If oMenu.Item(j).Tag.ToString = Tag.ToString Then
                        ' Any entry with a matching Tag qualifies whatever its concrete kind. A
                        ' heading, separator or item is returned as KryptonContextMenuItemBase,
                        ' and the caller casts it to what it expects.
                        If TypeOf oMenu.Item(j) Is KryptonContextMenuItemBase Then
                            Return oMenu.Item(j)
                        End If
                    End If
                End If
            Next
            ' Nothing for an empty collection, or when no entry has matching Tag text.
            Return Nothing
        End Function

        ''' <summary>
        ''' GetRibbonAppSeparatorFromTag
        ''' </summary>
        ''' <param name="oMenu"></param>
        ''' <param name="Tag"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetRibbonAppSeparatorFromTag(ByRef oMenu As KryptonContextMenuItemCollection, ByVal Tag As Object) As KryptonContextMenuSeparator
            ' Uses the same flat scan as GetRibbonAppButtonFromTag but accepts only separators,
            ' such as those built by Control_Create_KryptonAppSeperator.
            For j = 0 To oMenu.Count - 1
                If oMenu.Item(j).Tag IsNot Nothing Then
                    If oMenu.Item(j).Tag.ToString = Tag.ToString Then
                        ' A non-separator with the same Tag text is passed over. A separator later
                        ' in the list that shares the Tag is still found, and the first such
                        ' separator wins.
                        If TypeOf oMenu.Item(j) Is KryptonContextMenuSeparator Then
                            Return oMenu.Item(j)
                        End If
                    End If
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Neue Schaltfläche für Schnellzugriffleiste erzeugen
        ''' </summary>
        ''' <param name="Text">Bezeichnung</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <param name="Image">Bild</param>
        ''' <param name="ToolTipTitle">Tooltip-Titel</param>
        ''' <param name="ToolTipBody">Tooltip-Text</param>
        ''' <param name="ShortCutKeys">Tastenkürzel</param>
        ''' <returns>QAT-Button</returns>
        ''' <remarks></remarks>
        Public Function CreateQATButton(ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "", Optional ByVal ShortCutKeys As Keys = Keys.None) As KryptonRibbonQATButton
            ' In Visual Basic a String of Nothing also compares equal to "", so both a missing and
            ' an empty Text return Nothing here and no button is built. AddQATButton then leaves
            ' the ribbon unchanged.
            If Text = "" Then
                Return Nothing
            End If
            ' Every other argument is copied onto the button unchecked, so a Nothing Image or
            ' empty tooltip strings are stored as given.
            Dim oItem As KryptonRibbonQATButton = New KryptonRibbonQATButton
            With oItem
                .Text = Text
                .Tag = Tag
                .Image = Image
                .ToolTipTitle = ToolTipTitle
                .ToolTipBody = ToolTipBody
                .ShortcutKeys = ShortCutKeys
            End With
            Return oItem
        End Function

        ''' <summary>
        ''' ''' Neue Schaltfläche für Schnellzugriffleiste erzeugen UND HINZUFÜGEN
        ''' </summary>
        ''' <param name="oRibbon">Ribbonobjekt</param>
        ''' <param name="Text">Bezeichnung</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <param name="Image">Bild</param>
        ''' <param name="ToolTipTitle">Tooltip-Titel</param>
        ''' <param name="ToolTipBody">Tooltip-Text</param>
        ''' <param name="ClickHandler">Klickevent</param>
        ''' <param name="ShortCutKeys">Tastenkürzel</param>
        ''' <returns>QAT-Button</returns>
        ''' <remarks></remarks>
        Public Function AddQATButton(ByRef oRibbon As KryptonRibbon, ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "", Optional ByRef ClickHandler As EventHandler = Nothing, Optional ByVal ShortCutKeys As Keys = Keys.None) As KryptonRibbonQATButton
            ' Construction goes through CreateQATButton, so an empty or Nothing Text yields
            ' Nothing here too, and nothing is added or wired.
            Dim oItem As KryptonRibbonQATButton = CreateQATButton(Text, Tag, Image, ToolTipTitle, ToolTipBody, ShortCutKeys)
            If Not oItem Is Nothing Then
                ' The button goes into the quick access toolbar first and gets its handler second.
                ' Both happen before it is returned, so the caller receives a button that is
                ' already placed and wired.
                oRibbon.QATButtons.Add(oItem)
                ' Without a ClickHandler the button is still added, but no handler is attached
                ' from here; the caller can attach one to the returned object.
                If Not ClickHandler Is Nothing Then
                    AddHandler oItem.Click, ClickHandler
                End If
                Return oItem
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Neuen Appmenüeintrag erstellen
        ''' </summary>
        ''' <param name="Text">Bezeichnung</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <param name="Image">Bild</param>
        ''' <param name="LargeKryptonCommandImage">Große Bilddarstellung</param>
        ''' <param name="ExtraText">Text2</param>
        ''' <returns>ContextMenuItem-Objekt</returns>
        ''' <remarks></remarks>
        Public Function CreateAppMenuItem(ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal LargeKryptonCommandImage As Boolean = False, Optional ByVal ExtraText As String = "", Optional ByVal ShortCutKeys As Keys = Keys.None) As KryptonContextMenuItem
            ' Uses the same empty-Text guard as the other Create methods: a Text of "" or Nothing
            ' returns Nothing and builds no menu item.
            If Text = "" Then
                Return Nothing
            End If
            Dim oItem As KryptonContextMenuItem = New KryptonContextMenuItem
            With oItem
                .Text = Text
                .Tag = Tag
                .Image = Image
                ' LargeKryptonCommandImage defaults to False and ShortCutKeys to Keys.None.
                ' ShowShortcutKeys is not set here, whereas Control_Create_KryptonAppButton_Item
                ' always sets it to True.
                .LargeKryptonCommandImage = LargeKryptonCommandImage
                .ExtraText = ExtraText
                .ShortcutKeys = ShortCutKeys
            End With
            Return oItem
        End Function

        ''' <summary>
        ''' Neuen Appmenüpunkt erzeugen
        ''' </summary>
        ''' <param name="oRibbon">RibbonObjekt</param>
        ''' <param name="Text">Bezeichnung</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <param name="Image">Bild</param>
        ''' <param name="LargeKryptonCommandImage">Große Bilddarstellung</param>
        ''' <param name="ExtraText">Text2</param>
        ''' <param name="ClickHandler">Klickevent</param>
        ''' <returns>ContextMenuItem-Objekt</returns>
        ''' <remarks></remarks>
        Public Function AddAppMenuItem(ByRef oRibbon As KryptonRibbon, ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal LargeKryptonCommandImage As Boolean = False, Optional ByVal ExtraText As String = "", Optional ByRef ClickHandler As EventHandler = Nothing, Optional ByVal ShortCutKeys As Keys = Keys.None) As KryptonContextMenuItem
            ' The item is appended to the ribbon's app-button menu, after any entries already in
            ' AppButtonMenuItems. GetRibbonAppButtonFromTag can later find it there by its Tag.
            Dim oItem As KryptonContextMenuItem = CreateAppMenuItem(Text, Tag, Image, LargeKryptonCommandImage, ExtraText, ShortCutKeys)
            If Not oItem Is Nothing Then
                oRibbon.RibbonAppButton.AppButtonMenuItems.Add(oItem)
                If Not ClickHandler Is Nothing Then
                    ' The handler is attached only after the item is in the menu, and only when
                    ' one was supplied.
                    AddHandler oItem.Click, ClickHandler
                End If
                Return oItem
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Neuen Zuletzt geöffneten Eintrag erstellen
        ''' </summary>
        ''' <param name="Text">Bezeichnung</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <param name="Image">Bild</param>
        ''' <param name="ExtraText">Text2</param>
        ''' <returns>RecentDoc-Objekt</returns>
        ''' <remarks></remarks>
        Public Function CreateAppRecDoc(ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ExtraText As String = "") As KryptonRibbonRecentDoc
            ' A recent-document entry needs a Text. An empty or Nothing Text gives Nothing, and
            ' AddAppRecDoc then adds nothing.
            If Text = "" Then
                Return Nothing
            End If
            ' Only Text, Tag, Image and ExtraText are set; this method takes no shortcut or
            ' tooltip arguments.
            Dim oItem As KryptonRibbonRecentDoc = New KryptonRibbonRecentDoc
            With oItem
                .Text = Text
                .Tag = Tag
                .Image = Image
                .ExtraText = ExtraText
            End With
            Return oItem
        End Function

        ''' <summary>
        ''' Neuen Zuletzt geöffneten Eintrag erzeugen
        ''' </summary>
        ''' <param name="oRibbon">RibbonObjekt</param>
        ''' <param name="Text">Bezeichnung</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <param name="Image">Bild</param>
        ''' <param name="ExtraText">Text2</param>
        ''' <param name="ClickHandler">Klickevent</param>
        ''' <returns>RecentDoc-Objekt</returns>
        ''' <remarks></remarks>
        Public Function AddAppRecDoc(ByRef oRibbon As KryptonRibbon, ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ExtraText As String = "", Optional ByRef ClickHandler As EventHandler = Nothing) As KryptonRibbonRecentDoc
            ' Entries are appended to RibbonAppButton.AppButtonRecentDocs in call order, so the
            ' most recently added entry comes last in that list.
            Dim oItem As KryptonRibbonRecentDoc = CreateAppRecDoc(Text, Tag, Image, ExtraText)
            If Not oItem Is Nothing Then
                oRibbon.RibbonAppButton.AppButtonRecentDocs.Add(oItem)
                If Not ClickHandler Is Nothing Then
                    ' GetTagFromEventSender recognises KryptonRibbonRecentDoc senders. A single
                    ' handler shared by many entries can therefore tell them apart by Tag.
                    AddHandler oItem.Click, ClickHandler
                End If
                Return oItem
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Neuen Ribbontab erzeugen
        ''' </summary>
        ''' <param name="Text">Bezeichnung</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <returns>RibbonTab-Objekt</returns>
        ''' <remarks></remarks>
        Public Function CreateRibbonTab(ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByVal ContextName As String = "", Optional ByVal KeyTip As String = "") As KryptonRibbonTab
            ' A tab needs a Text. ContextName and KeyTip default to empty strings and are assigned
            ' exactly as given.
            If Text = "" Then
                Return Nothing
            End If
            Dim Tab As KryptonRibbonTab = New KryptonRibbonTab
            With Tab
                .Text = Text
                .Tag = Tag
                .ContextName = ContextName
                .KeyTip = KeyTip
            End With
            Return Tab
        End Function

        ''' <summary>
        ''' Neuen Ribbontab erzeugen und hinzufügen
        ''' </summary>
        ''' <param name="oRibbon">Ribbonobjekt</param>
        ''' <param name="Text">Bezeichnung</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <returns>RibbonTab-Objekt</returns>
        ''' <remarks></remarks>
        Public Function AddRibbonTab(ByRef oRibbon As KryptonRibbon, ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByVal ContextName As String = "", Optional ByVal KeyTip As String = "") As KryptonRibbonTab
            ' The new tab is appended to RibbonTabs, so it comes last and is the last tab the
            ' Get...FromTag methods search.
            Dim oTab As KryptonRibbonTab = CreateRibbonTab(Text, Tag, ContextName, KeyTip)
            If Not oTab Is Nothing Then
                oRibbon.RibbonTabs.Add(oTab)
                Return oTab
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Neue Gruppe zum Tab erzeugen
        ''' </summary>
        ''' <param name="TextLine1">Bezeichnung1</param>
        ''' <param name="TextLine2">Bezeichnung2</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <param name="Image">Bild</param>
        ''' <param name="AllowCollapsed">Einklappbar</param>
        ''' <param name="Visible">Sichtbar</param>
        ''' <returns>RibbonGroup-Objekt</returns>
        ''' <remarks></remarks>
        Public Function CreateGroup(ByVal TextLine1 As String, Optional ByVal TextLine2 As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal AllowCollapsed As Boolean = True, Optional ByVal Visible As Boolean = True) As KryptonRibbonGroup
            ' TextLine1 is required: an empty or Nothing value returns Nothing, while TextLine2
            ' may be empty. AllowCollapsed and Visible default to True here, whereas
            ' Control_Create_KryptonRibbonGroup defaults AllowCollapsed to False.
            If TextLine1 = "" Then
                Return Nothing
            End If
            Dim oGroup As KryptonRibbonGroup = New KryptonRibbonGroup
            With oGroup
                .AllowCollapsed = AllowCollapsed
                .Image = Image
                .TextLine1 = TextLine1
                .TextLine2 = TextLine2
                .Tag = Tag
                .Visible = Visible
            End With
            Return oGroup
        End Function

        ''' <summary>
        ''' Neue Gruppe zum Tab hinzufügen
        ''' </summary>
        ''' <param name="oTab">Tabobjekt</param>
        ''' <param name="TextLine1">Bezeichnung1</param>
        ''' <param name="TextLine2">Bezeichnung2</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <param name="Image">Bild</param>
        ''' <param name="AllowCollapsed">Einklappbar</param>
        ''' <param name="Visible">Sichtbar</param>
        ''' <returns>RibbonGroup-Objekt</returns>
        ''' <remarks></remarks>
        Public Function AddGroupToTab(ByRef oTab As KryptonRibbonTab, ByVal TextLine1 As String, Optional ByVal TextLine2 As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal AllowCollapsed As Boolean = True, Optional ByVal Visible As Boolean = True) As KryptonRibbonGroup
            ' The group is appended to oTab.Groups, where GetRibbonGroupFromTag and ContainsGroup
            ' can then find it through its Tag.
            Dim oGroup As KryptonRibbonGroup = CreateGroup(TextLine1, TextLine2, Tag, Image, AllowCollapsed, Visible)
            If Not oGroup Is Nothing Then
                oTab.Groups.Add(oGroup)
                Return oGroup
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Neuen Group-Item Container erstellen
        ''' </summary>
        ''' <param name="oGroup">Group-Objekt</param>
        ''' <param name="MaximumSize">Maximale Größe</param>
        ''' <param name="MinimumSize">Minimale Größe</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <returns>RibbonGroupLines-Objekt</returns>
        ''' <remarks></remarks>
        Public Function AddGroupItem(ByRef oGroup As KryptonRibbonGroup, ByVal MaximumSize As GroupItemSize, ByVal MinimumSize As GroupItemSize, Optional ByVal Tag As Object = Nothing) As KryptonRibbonGroupLines
            ' Lines-container overload, picked by its argument list: a group, two sizes and an
            ' optional Tag. The four AddGroupItem overloads differ only in their parameters, so
            ' the arguments decide which container is made. For example, passing a
            ' RibbonItemAlignment as the second argument selects the triple overload instead.
            Dim oItem As KryptonRibbonGroupLines = CreateGroupItem(MaximumSize, MinimumSize, Tag)
            If Not oItem Is Nothing Then
                ' The container is appended after any already in oGroup.Items, so containers are
                ' laid out in the order these calls are made.
                oGroup.Items.Add(oItem)
                Return oItem
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Neues Gruppe-Triple erstellen
        ''' </summary>
        ''' <param name="oGroup">Gruppenobjekt</param>
        ''' <param name="MaximumSize">Maximale Größe</param>
        ''' <param name="MinimumSize">Minimale Größe</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <returns>RibbonGroupTriple-Objekt</returns>
        ''' <remarks></remarks>
        Public Function AddGroupItem(ByRef oGroup As KryptonRibbonGroup, ByVal ItemAlignment As RibbonItemAlignment, ByVal MaximumSize As GroupItemSize, ByVal MinimumSize As GroupItemSize, Optional ByVal Tag As Object = Nothing) As KryptonRibbonGroupTriple
            ' Triple overload. Its extra RibbonItemAlignment argument is all that separates it
            ' from the lines overload, which takes the same two sizes and Tag.
            Dim oItem As KryptonRibbonGroupTriple = CreateGroupItem(ItemAlignment, MaximumSize, MinimumSize, Tag)
            If Not oItem Is Nothing Then
                oGroup.Items.Add(oItem)
                Return oItem
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Neuen Separator erzeugen
        ''' </summary>
        ''' <param name="oGroup">Gruppenobjekt</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <returns>RibbonGroupSeparator-Objekt</returns>
        ''' <remarks></remarks>
        Public Function AddGroupItem(ByRef oGroup As KryptonRibbonGroup, Optional ByVal Tag As Object = Nothing) As KryptonRibbonGroupSeparator
            ' Separator overload, taking only a group and an optional Tag. A call of
            ' AddGroupItem(oGroup) with no further arguments therefore adds a separator.
            Dim oItem As KryptonRibbonGroupSeparator = CreateGroupItem(Tag)
            If Not oItem Is Nothing Then
                oGroup.Items.Add(oItem)
                Return oItem
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Neue Gallery zur Gruppe erzeugen
        ''' </summary>
        ''' <param name="oGroup">Gruppenobjekt</param>
        ''' <param name="Text">Bezeichnung</param>
        ''' <param name="MaximumSize">Maximale Größe</param>
        ''' <param name="MinimumSize">Minimale Größe</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <param name="ImageLarge">Vorschaubild</param>
        ''' <param name="Text2">Bezeichnung 2</param>
        ''' <param name="KeyTip">Tastenkürzel</param>
        ''' <param name="SmoothScrolling">Fließend scrollen</param>
        ''' <param name="ToolTipTitle">Tooltip-Titel</param>
        ''' <param name="ToolTipBody">Tooltip-Text</param>
        ''' <returns>RibbonGroupGallery-Objekt</returns>
        ''' <remarks></remarks>
        Public Function AddGroupItem(ByRef oGroup As KryptonRibbonGroup, ByVal Text As String, ByVal MaximumSize As GroupItemSize, ByVal MinimumSize As GroupItemSize, Optional ByVal Tag As Object = Nothing, Optional ByVal ImageLarge As Image = Nothing, Optional ByVal Text2 As String = "", Optional ByVal KeyTip As String = "", Optional ByVal SmoothScrolling As Boolean = True, Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "") As KryptonRibbonGroupGallery
            ' Gallery overload, selected when a String is the second argument. No empty-Text test
            ' is made, so a gallery is built and added for any Text.
            Dim oItem As KryptonRibbonGroupGallery = CreateGroupItem(Text, MaximumSize, MinimumSize, Tag, ImageLarge, Text2, KeyTip, SmoothScrolling, ToolTipTitle, ToolTipBody)
            If Not oItem Is Nothing Then
                oGroup.Items.Add(oItem)
                Return oItem
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Neuen Separator erzeugen UND HINZUFÜGEN
        ''' </summary>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <returns>RibbonGroupSeparator-Objekt</returns>
        ''' <remarks></remarks>
        Public Function CreateGroupItem(Optional ByVal Tag As Object = Nothing) As KryptonRibbonGroupSeparator
            ' Only builds the separator and does not attach it; the separator overload of
            ' AddGroupItem calls this and adds the result.
            Dim oItem As New KryptonRibbonGroupSeparator With {
                .Tag = Tag
            }
            Return oItem
        End Function

        ''' <summary>
        ''' Neuen Group-Item Container erstellen UND HINZUFÜGEN
        ''' </summary>
        ''' <param name="MaximumSize">Maximale Größe</param>
        ''' <param name="MinimumSize">Minimale Größe</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <returns>RibbonGroupLines-Objekt</returns>
        ''' <remarks></remarks>
        Public Function CreateGroupItem(ByVal MaximumSize As GroupItemSize, ByVal MinimumSize As GroupItemSize, Optional ByVal Tag As Object = Nothing) As KryptonRibbonGroupLines
            ' Builds and returns a lines container that is not yet attached. The lines overload of
            ' AddGroupItem calls this and adds the result to a group.
            Dim oItem As KryptonRibbonGroupLines = New KryptonRibbonGroupLines
            With oItem
                .Tag = Tag
                .MaximumSize = MaximumSize
                .MinimumSize = MinimumSize
            End With
            Return oItem
        End Function

        ''' <summary>
        ''' Neues Gruppe-Triple erstellen
        ''' </summary>
        ''' <param name="MaximumSize">Maximale Größe</param>
        ''' <param name="MinimumSize">Minimale Größe</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <returns>RibbonGroupTriple-Objekt</returns>
        ''' <remarks></remarks>
        Public Function CreateGroupItem(ByVal ItemAlignment As RibbonItemAlignment, ByVal MaximumSize As GroupItemSize, ByVal MinimumSize As GroupItemSize, Optional ByVal Tag As Object = Nothing) As KryptonRibbonGroupTriple
            ' Works like the lines builder but also sets ItemAlignment. The result stays
            ' unattached until AddGroupItem adds it.
            Dim oItem As KryptonRibbonGroupTriple = New KryptonRibbonGroupTriple
            With oItem
                .Tag = Tag
                .MaximumSize = MaximumSize
                .MinimumSize = MinimumSize
                .ItemAlignment = ItemAlignment
            End With
            Return oItem
        End Function

        ''' <summary>
        ''' Neue Gallery zur Gruppe erzeugen UND HINZUFÜGEN
        ''' </summary>
        ''' <param name="Text">Bezeichnung</param>
        ''' <param name="MaximumSize">Maximale Größe</param>
        ''' <param name="MinimumSize">Minimale Größe</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <param name="ImageLarge">Vorschaubild</param>
        ''' <param name="Text2">Bezeichnung 2</param>
        ''' <param name="KeyTip">Tastenkürzel</param>
        ''' <param name="SmoothScrolling">Fließend scrollen</param>
        ''' <param name="ToolTipTitle">Tooltip-Titel</param>
        ''' <param name="ToolTipBody">Tooltip-Text</param>
        ''' <returns>RibbonGroupGallery-Objekt</returns>
        ''' <remarks></remarks>
        Public Function CreateGroupItem(ByVal Text As String, ByVal MaximumSize As GroupItemSize, ByVal MinimumSize As GroupItemSize, Optional ByVal Tag As Object = Nothing, Optional ByVal ImageLarge As Image = Nothing, Optional ByVal Text2 As String = "", Optional ByVal KeyTip As String = "", Optional ByVal SmoothScrolling As Boolean = True, Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "") As KryptonRibbonGroupGallery
            ' Every argument is copied onto the gallery as given: Text becomes TextLine1, Text2
            ' becomes TextLine2, and SmoothScrolling defaults to True.
            Dim oItem As KryptonRibbonGroupGallery = New KryptonRibbonGroupGallery
            With oItem
                .Tag = Tag
                .TextLine1 = Text
                .TextLine2 = Text2
                .ImageLarge = ImageLarge
                .KeyTip = KeyTip
                .MaximumSize = MaximumSize
                .MinimumSize = MinimumSize
                .SmoothScrolling = SmoothScrolling
                .ToolTipTitle = ToolTipTitle
                .ToolTipBody = ToolTipBody
            End With
            Return oItem
        End Function

        ''' <summary>
        ''' Neue Gruppen-Schaltfläche erzeugen
        ''' </summary>
        ''' <param name="Text">Bezeichnung</param>
        ''' <param name="ButtonType">Schalftflächentyp</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <param name="Text2">Bezeichnung 2</param>
        ''' <param name="ImageSmale">Kleines Bild</param>
        ''' <param name="ImageLarge">Großes Bild</param>
        ''' <param name="KeyTip">Tastenkürzel</param>
        ''' <param name="ToolTipTitle">Tooltip-Titel</param>
        ''' <param name="ToolTipBody">Tooltip-Text</param>
        ''' <param name="ShortCutKeys">Tastenkürzel</param>
        ''' <returns>RibbonGroupButton-Objekt</returns>
        ''' <remarks></remarks>
        Public Function CreateRibbonGroupButton(ByVal Text As String, ByVal ButtonType As GroupButtonType, Optional ByVal Tag As Object = Nothing, Optional ByVal Text2 As String = "", Optional ByRef ImageSmale As Image = Nothing, Optional ByRef ImageLarge As Image = Nothing, Optional ByVal KeyTip As String = "", Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "", Optional ByVal ShortCutKeys As Keys = Keys.None) As KryptonRibbonGroupButton
            ' No test on Text is made, so unlike most Create methods this always returns a new
            ' button, even when the label is empty. ImageSmale is assigned to ImageSmall and
            ' ImageLarge to ImageLarge.
            Dim oButton As KryptonRibbonGroupButton = New KryptonRibbonGroupButton
            With oButton
                .ButtonType = ButtonType
                .TextLine1 = Text
                .TextLine2 = Text2
                .Tag = Tag
                .ImageLarge = ImageLarge
                .ImageSmall = ImageSmale
                .KeyTip = KeyTip
                .ToolTipTitle = ToolTipTitle
                .ToolTipBody = ToolTipBody
                .ShortcutKeys = ShortCutKeys
            End With
            Return oButton
        End Function

        ''' <summary>
        ''' Neue Gruppen-Schaltfläche erzeugen UND HINZUFÜGEN
        ''' </summary>
        ''' <param name="oContainer">Gruppencontainer</param>
        ''' <param name="Text">Bezeichnung</param>
        ''' <param name="ButtonType">Schalftflächentyp</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <param name="Text2">Bezeichnung 2</param>
        ''' <param name="ImageSmale">Kleines Bild</param>
        ''' <param name="ImageLarge">Großes Bild</param>
        ''' <param name="KeyTip">Tastenkürzel</param>
        ''' <param name="ToolTipTitle">Tooltip-Titel</param>
        ''' <param name="ToolTipBody">Tooltip-Text</param>
        ''' <param name="ClickHandler">Klickevent</param>
        ''' <param name="ShortCutKeys">Tastenkürzel</param>
        ''' <returns>RibbonGroupButton-Objekt</returns>
        ''' <remarks></remarks>
        Public Function AddRibbonGroupButton(ByRef oContainer As KryptonRibbonGroupTriple, ByVal Text As String, ByVal ButtonType As GroupButtonType, Optional ByVal Tag As Object = Nothing, Optional ByVal Text2 As String = "", Optional ByRef ImageSmale As Image = Nothing, Optional ByRef ImageLarge As Image = Nothing, Optional ByVal KeyTip As String = "", Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "", Optional ByRef ClickHandler As EventHandler = Nothing, Optional ByVal ShortCutKeys As Keys = Keys.None) As KryptonRibbonGroupButton
            ' Adds to a triple container. The next overload does the same for a lines container,
            ' and the declared type of oContainer alone decides which one is called.
            Dim oButton As KryptonRibbonGroupButton = CreateRibbonGroupButton(Text, ButtonType, Tag, Text2, ImageSmale, ImageLarge, KeyTip, ToolTipTitle, ToolTipBody, ShortCutKeys)
            If Not oButton Is Nothing Then
                ' The button is appended to the container before its handler is wired, and both
                ' steps finish before the caller receives it.
                oContainer.Items.Add(oButton)
                If Not ClickHandler Is Nothing Then
                    AddHandler oButton.Click, ClickHandler
                End If
                Return oButton
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Neue Gruppen-Schaltfläche erzeugen UND HINZUFÜGEN
        ''' </summary>
        ''' <param name="oContainer">Gruppencontainer</param>
        ''' <param name="Text">Bezeichnung</param>
        ''' <param name="ButtonType">Schalftflächentyp</param>
        ''' <param name="Tag">Zusatzinformation</param>
        ''' <param name="Text2">Bezeichnung 2</param>
        ''' <param name="ImageSmale">Kleines Bild</param>
        ''' <param name="ImageLarge">Großes Bild</param>
        ''' <param name="KeyTip">Tastenkürzel</param>
        ''' <param name="ToolTipTitle">Tooltip-Titel</param>
        ''' <param name="ToolTipBody">Tooltip-Text</param>
        ''' <param name="ClickHandler">Klickevent</param>
        ''' <param name="ShortCutKeys">Tastenkürzel</param>
        ''' <returns>RibbonGroupButton-Objekt</returns>
        ''' <remarks></remarks>
        Public Function AddRibbonGroupButton(ByRef oContainer As KryptonRibbonGroupLines, ByVal Text As String, ByVal ButtonType As GroupButtonType, Optional ByVal Tag As Object = Nothing, Optional ByVal Text2 As String = "", Optional ByRef ImageSmale As Image = Nothing, Optional ByRef ImageLarge As Image = Nothing, Optional ByVal KeyTip As String = "", Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "", Optional ByRef ClickHandler As EventHandler = Nothing, Optional ByVal ShortCutKeys As Keys = Keys.None) As KryptonRibbonGroupButton
            ' Lines-container counterpart of the method above; apart from the container type, the
            ' body is the same.
            Dim oButton As KryptonRibbonGroupButton = CreateRibbonGroupButton(Text, ButtonType, Tag, Text2, ImageSmale, ImageLarge, KeyTip, ToolTipTitle, ToolTipBody, ShortCutKeys)
            If Not oButton Is Nothing Then
                oContainer.Items.Add(oButton)
                If Not ClickHandler Is Nothing Then
                    AddHandler oButton.Click, ClickHandler
                End If
                Return oButton
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Get Tag from Sender
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetTagFromEventSender(ByVal sender As Object) As Object
            ' Tests the sender against each type in turn and returns the Tag of the first type
            ' that fits. A sender of none of these types, or a sender of Nothing, reaches the
            ' final Return Nothing.
            Dim oToolStripItem As ToolStripItem = TryCast(sender, ToolStripItem)
            If oToolStripItem IsNot Nothing Then
                Return oToolStripItem.Tag
            End If
            ' Quick access toolbar buttons made by CreateQATButton and AddQATButton are handled
            ' here.
            Dim oQAT As KryptonRibbonQATButton = TryCast(sender, KryptonRibbonQATButton)
            If oQAT IsNot Nothing Then
                Return oQAT.Tag
            End If
            ' Handles app-menu items made by CreateAppMenuItem, AddAppMenuItem and
            ' Control_Create_KryptonAppButton_Item.
            Dim oMenuItem As KryptonContextMenuItem = TryCast(sender, KryptonContextMenuItem)
            If oMenuItem IsNot Nothing Then
                Return oMenuItem.Tag
            End If
            ' Handles recent-document entries added through AddAppRecDoc.
            Dim oDoc As KryptonRibbonRecentDoc = TryCast(sender, KryptonRibbonRecentDoc)
            If oDoc IsNot Nothing Then
                Return oDoc.Tag
            End If
            ' Handles ribbon group buttons from AddRibbonGroupButton and both
            ' Control_Create_KryptonRibbonGroupButton overloads.
            Dim oTriple As KryptonRibbonGroupButton = TryCast(sender, KryptonRibbonGroupButton)
            If oTriple IsNot Nothing Then
                Return oTriple.Tag
            End If
            ' Last fallback: any Windows Forms Control returns its own Tag. For a control hosted
            ' through Control_Create_KryptonRibbonGroupCustomControl, that is the control's Tag,
            ' not the Tag given to the wrapper.
            Dim oControl As Control = TryCast(sender, Control)
            If oControl IsNot Nothing Then
                Return oControl.Tag
            End If
            ' Reached for any sender whose type matches none of the tests above.
            Return Nothing
        End Function

        ''' <summary>
        ''' Control_Create_KryptonRibbonGroup
        ''' </summary>
        ''' <param name="Tag"></param>
        ''' <param name="TextLine1"></param>
        ''' <param name="TextLine2"></param>
        ''' <param name="AllowCollapsed"></param>
        ''' <param name="Image"></param>
        ''' <param name="Visible"></param>
        ''' <param name="DialogBoxLauncher"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Control_Create_KryptonRibbonGroup(ByVal Tag As Object, ByVal TextLine1 As String, Optional ByVal TextLine2 As String = "", Optional ByVal AllowCollapsed As Boolean = False, Optional ByVal Image As Image = Nothing, Optional ByVal Visible As Boolean = True, Optional ByVal DialogBoxLauncher As Boolean = False) As KryptonRibbonGroup
            ' Builds a group without attaching it, unlike the other Control_Create methods, which
            ' add to a collection they are given. AllowCollapsed defaults to False here against
            ' True in CreateGroup, and only this method sets DialogBoxLauncher.
            Dim oGroup As New KryptonRibbonGroup() With {
                .Tag = Tag,
                .Image = Image,
                .TextLine1 = TextLine1,
                .TextLine2 = TextLine2,
                .Visible = Visible,
                .DialogBoxLauncher = DialogBoxLauncher,
                .AllowCollapsed = AllowCollapsed
            }
            ' The caller adds the returned group to a tab's Groups itself, as AddGroupToTab does
            ' for groups built by CreateGroup.
            Return oGroup
        End Function

        ''' <summary>
        ''' Control_Create_KryptonRibbonGroupLabel
        ''' </summary>
        ''' <param name="GroupTriple"></param>
        ''' <param name="TextLine1"></param>
        ''' <param name="TextLine2"></param>
        ''' <param name="Tag"></param>
        ''' <param name="ToolTipTitle"></param>
        ''' <param name="ToolTipText"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Control_Create_KryptonRibbonGroupLabel(ByRef GroupTriple As KryptonRibbonGroupTriple, ByVal TextLine1 As String, ByVal TextLine2 As String, ByVal Tag As Object, Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipText As String = "") As KryptonRibbonGroupLabel
            ' The label is created visible and appended to the triple at once. The ToolTipText
            ' argument is written to the ToolTipBody property.
            Dim oItem As New KryptonRibbonGroupLabel() With {
                .TextLine1 = TextLine1,
                .TextLine2 = TextLine2,
                .Tag = Tag,
                .ToolTipTitle = ToolTipTitle,
                .ToolTipBody = ToolTipText,
                .Visible = True
            }
            ' The label is added after any items already in the triple, so items appear in call
            ' order.
            GroupTriple.Items.Add(oItem)
            Return oItem
        End Function

        ''' <summary>
        ''' Control_Create_KryptonRibbonGroupCustomControl
        ''' </summary>
        ''' <param name="GroupTriple"></param>
        ''' <param name="Tag"></param>
        ''' <param name="oControl"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Control_Create_KryptonRibbonGroupCustomControl(ByRef GroupTriple As KryptonRibbonGroupTriple, ByVal Tag As Object, ByRef oControl As Control) As KryptonRibbonGroupCustomControl
            ' Hosts the passed control in the triple through a KryptonRibbonGroupCustomControl,
            ' which carries the Tag given here. The hosted control's own Tag is left unchanged.
            Dim oItem As New KryptonRibbonGroupCustomControl() With {
                .Tag = Tag,
                .CustomControl = oControl,
                .Visible = True
            }
            GroupTriple.Items.Add(oItem)
            Return oItem
        End Function

        ''' <summary>
        ''' Control_Create_KryptonAppButton_Heading
        ''' </summary>
        ''' <param name="AppMenu"></param>
        ''' <param name="Heading"></param>
        ''' <param name="Image"></param>
        ''' <param name="Tag"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Control_Create_KryptonAppButton_Heading(ByVal AppMenu As KryptonContextMenuItemCollection, ByVal Heading As String, ByVal Image As Image, ByVal Tag As Object) As KryptonContextMenuItemBase
            ' The heading is appended to the given collection, so the menu layout follows the
            ' order in which the Control_Create calls are made.
            Dim oHeading As New KryptonContextMenuHeading() With {
                .Text = Heading,
                .Tag = Tag,
                .Image = Image,
                .Visible = True
            }
            AppMenu.Add(oHeading)
            Return oHeading
        End Function

        ''' <summary>
        ''' Control_Create_KryptonAppSeperator
        ''' </summary>
        ''' <param name="AppMenu"></param>
        ''' <param name="Tag"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Control_Create_KryptonAppSeperator(ByVal AppMenu As KryptonContextMenuItemCollection, ByVal Tag As Object) As KryptonContextMenuItemBase
            ' The separator carries a Tag so that GetRibbonAppSeparatorFromTag can find it later.
            Dim oHeading As New KryptonContextMenuSeparator() With {
                .Visible = True,
                .Tag = Tag
            }
            AppMenu.Add(oHeading)
            Return oHeading
        End Function

        ''' <summary>
        ''' Control_Create_KryptonAppButton_Item
        ''' </summary>
        ''' <param name="AppMenu"></param>
        ''' <param name="Text"></param>
        ''' <param name="Image"></param>
        ''' <param name="Tag"></param>
        ''' <param name="ExtraText"></param>
        ''' <param name="ShortcutKeys"></param>
        ''' <param name="ClickHandler"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Control_Create_KryptonAppButton_Item(ByVal AppMenu As KryptonContextMenuItemCollection, ByVal Text As String, ByVal Image As Image, ByVal Tag As Object, Optional ByVal ExtraText As String = "", Optional ByVal ShortcutKeys As Keys = Keys.None, Optional ByRef ClickHandler As EventHandler = Nothing) As KryptonContextMenuItemBase
            ' ShowShortcutKeys is set to True unconditionally, so any ShortcutKeys given are
            ' displayed. With the default Keys.None there is no shortcut to show.
            Dim oHeading As New KryptonContextMenuItem() With {
                .Text = Text,
                .Tag = Tag,
                .Image = Image,
                .Visible = True,
                .ExtraText = ExtraText,
                .ShortcutKeys = ShortcutKeys,
                .ShowShortcutKeys = True
            }
            ' The handler is wired before the item joins the collection.
            If ClickHandler IsNot Nothing Then AddHandler oHeading.Click, ClickHandler

            AppMenu.Add(oHeading)
            Return oHeading
        End Function

        ''' <summary>
        ''' Control_Create_KryptonAppButton_ButtonSpec
        ''' </summary>
        ''' <param name="AppMenu"></param>
        ''' <param name="Text"></param>
        ''' <param name="Image"></param>
        ''' <param name="Tag"></param>
        ''' <param name="ToolTipTitle"></param>
        ''' <param name="ToolTipText"></param>
        ''' <param name="ExtraText"></param>
        ''' <param name="ClickHandler"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Control_Create_KryptonAppButton_ButtonSpec(ByVal AppMenu As RibbonAppButton.AppMenuButtonSpecCollection, ByVal Text As String, ByVal Image As Image, ByVal Tag As Object, Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipText As String = "", Optional ByVal ExtraText As String = "", Optional ByRef ClickHandler As EventHandler = Nothing) As ButtonSpec
            ' Builds a ButtonSpecAppMenu for the app menu's button-spec collection, which is a
            ' different collection from the menu items used by the other
            ' Control_Create_KryptonAppButton methods.
            Dim oHeading As New ButtonSpecAppMenu() With {
                .Text = Text,
                .Tag = Tag,
                .Image = Image,
                .Visible = True
            }
            ' The tooltip is set up only when a title or a text is given; if both are empty, the
            ' tooltip properties are not assigned here. When it is set, the button image also
            ' serves as the tooltip image and the ToolTip label style is used.
            If ToolTipTitle <> "" OrElse ToolTipText <> "" Then
                oHeading.ToolTipTitle = ToolTipTitle
                oHeading.ToolTipBody = ToolTipText
                oHeading.ToolTipImage = Image
                oHeading.ToolTipStyle = LabelStyle.ToolTip
            End If
            ' ExtraText is assigned outside the tooltip test, so it is always set, even when
            ' empty.
            oHeading.ExtraText = ExtraText
            If ClickHandler IsNot Nothing Then AddHandler oHeading.Click, ClickHandler

            AppMenu.Add(oHeading)
            Return oHeading
        End Function

        ''' <summary>
        ''' ContainsGroup
        ''' </summary>
        ''' <param name="oTab"></param>
        ''' <param name="Tag"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ContainsGroup(ByVal oTab As KryptonRibbonTab, ByVal Tag As Object) As Boolean
            ' A group matches on equal ToString text first and, failing that, numerically. The
            ' numeric test runs only when clsGlobalFunctions.IsNumber accepts the text of both
            ' Tags. CInt then converts both Tags, so a group tagged "07" matches a search for 7
            ' even though the texts differ.
            For Each oGroup As KryptonRibbonGroup In oTab.Groups
                If oGroup.Tag IsNot Nothing AndAlso oGroup.Tag.ToString = Tag.ToString Then
                    Return True
                End If
                If oGroup.Tag IsNot Nothing AndAlso clsGlobalFunctions.IsNumber(Tag.ToString) AndAlso clsGlobalFunctions.IsNumber(oGroup.Tag.ToString) Then
                    ' CInt is applied to the group's Tag only when its text also passed the
                    ' IsNumber test. Groups without a Tag are skipped. The search Tag has
                    ' ToString called on it, so it may not be Nothing.
                    If CInt(oGroup.Tag) = CInt(Tag) Then
                        Return True
                    End If
                End If
            Next
            ' False for a tab with no groups, or when no group's Tag matches by text or by the
            ' numeric test.
            Return False
        End Function

        ''' <summary>
        ''' Control_Create_KryptonRibbonGroupButton
        ''' </summary>
        ''' <param name="GroupTriple"></param>
        ''' <param name="TextLine1"></param>
        ''' <param name="TextLine2"></param>
        ''' <param name="ImageLarge"></param>
        ''' <param name="ImageSmall"></param>
        ''' <param name="Tag"></param>
        ''' <param name="ButtonType"></param>
        ''' <param name="ToolTipTitle"></param>
        ''' <param name="ToolTipText"></param>
        ''' <param name="ShortcutKeys"></param>
        ''' <param name="Visible"></param>
        ''' <param name="Enabled"></param>
        ''' <param name="ClickHandler"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Control_Create_KryptonRibbonGroupButton(ByRef GroupTriple As KryptonRibbonGroupTriple, ByVal TextLine1 As String, ByVal TextLine2 As String, ByVal ImageLarge As Image, ByVal ImageSmall As Image, ByVal Tag As Object, Optional ByVal ButtonType As GroupButtonType = GroupButtonType.Push, Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipText As String = "", Optional ByVal ShortcutKeys As Keys = Keys.None, Optional ByVal Visible As Boolean = True, Optional ByVal Enabled As Boolean = True, Optional ByRef ClickHandler As EventHandler = Nothing) As KryptonRibbonGroupButton

            ' This overload appends to a triple, and the one below is the same except that it
            ' appends to a lines container. The initializer sets the label, images, type and Tag,
            ' and the tooltip, state and shortcut follow.
            Dim oGroupButton As New KryptonRibbonGroupButton() With {
                .ButtonType = ButtonType,
                .TextLine1 = TextLine1,
                .TextLine2 = TextLine2,
                .ImageLarge = ImageLarge,
                .ImageSmall = ImageSmall,
                .Tag = Tag
            }
            ' The tooltip is set up only if a title or a text exists. Its image is ImageLarge when
            ' that is not Nothing and ImageSmall otherwise: for example, ImageLarge of Nothing
            ' with ImageSmall set gives the small image, and with both Nothing the tooltip has no
            ' image. The SuperTip style is used here, against ToolTip in the ButtonSpec method.
            If ToolTipTitle <> "" OrElse ToolTipText <> "" Then
                If ImageLarge IsNot Nothing Then
                    oGroupButton.ToolTipImage = ImageLarge
                Else
                    oGroupButton.ToolTipImage = ImageSmall
                End If
                oGroupButton.ToolTipTitle = ToolTipTitle
                oGroupButton.ToolTipBody = ToolTipText
                oGroupButton.ToolTipStyle = LabelStyle.SuperTip
            End If
            ' Enabled and Visible default to True, so a caller who passes neither gets an enabled,
            ' visible button. ShortcutKeys defaults to Keys.None.
            oGroupButton.Enabled = Enabled
            oGroupButton.Visible = Visible
            oGroupButton.ShortcutKeys = ShortcutKeys
            ' The handler is wired before the button is inserted into the triple, so the button is
            ' returned already attached and wired.
            If ClickHandler IsNot Nothing Then AddHandler oGroupButton.Click, ClickHandler
            GroupTriple.Items.Add(oGroupButton)
            Return oGroupButton
        End Function


        ''' <summary>
        ''' Control_Create_KryptonRibbonGroupButton
        ''' </summary>
        ''' <param name="GroupLines"></param>
        ''' <param name="TextLine1"></param>
        ''' <param name="TextLine2"></param>
        ''' <param name="ImageLarge"></param>
        ''' <param name="ImageSmall"></param>
        ''' <param name="Tag"></param>
        ''' <param name="ButtonType"></param>
        ''' <param name="ToolTipTitle"></param>
        ''' <param name="ToolTipText"></param>
        ''' <param name="ShortcutKeys"></param>
        ''' <param name="Visible"></param>
        ''' <param name="Enabled"></param>
        ''' <param name="ClickHandler"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Control_Create_KryptonRibbonGroupButton(ByRef GroupLines As KryptonRibbonGroupLines, ByVal TextLine1 As String, ByVal TextLine2 As String, ByVal ImageLarge As Image, ByVal ImageSmall As Image, ByVal Tag As Object, Optional ByVal ButtonType As GroupButtonType = GroupButtonType.Push, Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipText As String = "", Optional ByVal ShortcutKeys As Keys = Keys.None, Optional ByVal Visible As Boolean = True, Optional ByVal Enabled As Boolean = True, Optional ByRef ClickHandler As EventHandler = Nothing) As KryptonRibbonGroupButton
            ' Lines-container version: each step matches the triple overload above, so a change to
            ' one needs the same change in the other.
            Dim oGroupButton As New KryptonRibbonGroupButton() With {
                .ButtonType = ButtonType,
                .TextLine1 = TextLine1,
                .TextLine2 = TextLine2,
                .ImageLarge = ImageLarge,
                .ImageSmall = ImageSmall,
                .Tag = Tag
            }
            ' Same tooltip rule as above: a tooltip only when a title or text is given, with
            ' ImageLarge preferred over ImageSmall and the SuperTip style.
            If ToolTipTitle <> "" OrElse ToolTipText <> "" Then
                If ImageLarge IsNot Nothing Then
                    oGroupButton.ToolTipImage = ImageLarge
                Else
                    oGroupButton.ToolTipImage = ImageSmall
                End If
                oGroupButton.ToolTipTitle = ToolTipTitle
                oGroupButton.ToolTipBody = ToolTipText
                oGroupButton.ToolTipStyle = LabelStyle.SuperTip
            End If
            oGroupButton.Enabled = Enabled
            oGroupButton.Visible = Visible
            oGroupButton.ShortcutKeys = ShortcutKeys
            If ClickHandler IsNot Nothing Then AddHandler oGroupButton.Click, ClickHandler
            ' The button is appended after any items already in the lines container.
            GroupLines.Items.Add(oGroupButton)
            Return oGroupButton
        End Function

        ''' <summary>
        ''' Decides from the major version number of the running OS alone, which is read again on
        ''' every access and never cached.
        ''' </summary>
        Public ReadOnly Property AllowFormChrome As Boolean
            Get
                Dim oVersion As Integer = Environment.OSVersion.Version.Major

                ' Worked case: a major version of 6 gives True and a major version of 10 gives
                ' False. Any major version of 10 or above yields False.
                If oVersion < 10 Then
                    'Alte Styles, Ribbon verlassen keine Kanten
                    Return True
                Else
                    'Windows 10, Ribbon verlassen die Kanten Krypton Ribbon zusammen mit einem Formrand von 2px. wirken derzeit immer noch nicht gut
                    Return False
                End If
            End Get
        End Property


End Class
End Namespace
