' Builds and queries a Krypton ribbon. The Create functions each build one ribbon element from
' plain arguments: a tab, a group, a group container, a button, a quick-access button, an
' application menu item or a recent-document entry. The matching Add functions call a Create
' function, insert the result into a ribbon, tab, group or container, and can wire a Click
' handler. Create and Add wrap their work in Try blocks and report failure by returning Nothing,
' so each result must be checked before it is used as the parent of the next element. Build in the
' order tab, group, lines or triple container, then buttons, because each Add needs the object the
' step before it returned. The Tag given at creation ties the parts together: the lookup functions
' find groups and buttons by comparing Tag text, and GetTagFromEventSender gets the Tag back
' inside a click handler.
Namespace Krypton
''' <summary>
''' Hilfsklasse für die Verwendung der Classic Ribbon
''' </summary>
Public Class clsRibbon

#Region "Functions"

    ''' <summary>
    ''' Gibt die KryptonRibbonGroup mit dem gesuchten Tag zurück
    ''' </summary>
    ''' <param name="oRibbon">Referenz auf das Ribbon</param>
    ''' <param name="Tag">gesuchter Tag</param>
    ''' <returns>KryptonRibbonGroup</returns>
    Public Function GetRibbonGroupFromTag(ByRef oRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon, ByVal Tag As Object) As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroup
        ' Any exception in the search is caught and returned as Nothing, the same value as a miss.
        ' Examples are oRibbon being Nothing, or the search Tag being Nothing once a tagged group
        ' is reached.
        Try
            ' Tabs are walked in collection order and the groups of each tab in order. If two
            ' groups share the same Tag text, the first one found in the earliest tab is returned.
            For RT = 0 To oRibbon.RibbonTabs.Count - 1
                Dim oTab = oRibbon.RibbonTabs(RT)
                For G = 0 To oTab.Groups.Count - 1
                    Dim oGroup = oTab.Groups(G)
                    ' Both sides are compared as ToString text, so their types need not agree. A
                    ' search Tag of the Integer 5 matches a group whose Tag is the String "5". The
                    ' IsNot Nothing test skips untagged groups before ToString is called on them.
                    If oGroup.Tag IsNot Nothing AndAlso oGroup.Tag.ToString = Tag.ToString Then
                        Return oGroup
                    End If
                Next
            Next
            ' Reached when no group matches, which includes a ribbon with no tabs or tabs that
            ' have no groups.
            Return Nothing
        Catch
            ' A Nothing ribbon or a failing ToString ends here, so callers see Nothing whether the
            ' lookup missed or failed.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gibt die KryptonRibbonGroupButton mit dem gesuchten Tag zurück
    ''' </summary>
    ''' <param name="oRibbon">Referenz auf das Ribbon</param>
    ''' <param name="Tag">gesuchter Tag</param>
    ''' <returns>KryptonRibbonGroupButton</returns>
    Public Function GetRibbonGroupButtonFromTag(ByRef oRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon, ByVal Tag As Object) As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupButton
        Try
            ' Uses the same tab and group walk and the same Tag-text comparison as
            ' GetRibbonGroupFromTag, with one more level for the items of each group.
            For RT = 0 To oRibbon.RibbonTabs.Count - 1
                Dim oTab = oRibbon.RibbonTabs(RT)
                For G = 0 To oTab.Groups.Count - 1
                    Dim oGroup = oTab.Groups(G)
                    For Each oItem In oGroup.Items
                        ' Only KryptonRibbonGroupTriple items are searched. TryCast gives Nothing
                        ' for any other item kind, so buttons held in a KryptonRibbonGroupLines
                        ' container are never reached here.
                        Dim oTriple = TryCast(oItem, ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple)
                        If oTriple IsNot Nothing Then
                            For iBtn = 0 To oTriple.Items.Count - 1
                                ' The Tag test runs before the type test. An item with matching
                                ' Tag text that is not a KryptonRibbonGroupButton is passed over,
                                ' and the search goes on to the next item instead of stopping.
                                If oTriple.Items(iBtn).Tag IsNot Nothing AndAlso oTriple.Items(iBtn).Tag.ToString = Tag.ToString AndAlso TypeOf oTriple.Items(iBtn) Is ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupButton Then
                                    ' The DirectCast cannot fail here, because the TypeOf test on
                                    ' the same item has just passed.
                                    Return DirectCast(oTriple.Items(iBtn), ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupButton)
                                End If
                            Next
                        End If
                    Next
                Next
            Next
            Return Nothing
        Catch
            ' As in the group lookup, a Nothing ribbon or a Nothing search Tag meeting a tagged
            ' item lands here instead of raising an exception.
            Return Nothing
        End Try
    End Function

#Region "QATButton"
    ''' <summary>
    ''' Erstellt ein "KryptonRibbonQATButton"-Object
    ''' </summary>
    ''' <returns>"KryptonRibbonQATButton"-Object</returns>
    Public Function CreateQATButton(ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByRef Image As System.Drawing.Image = Nothing, Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "", Optional ShortCutKeys As System.Windows.Forms.Keys = Windows.Forms.Keys.None) As ComponentFactory.Krypton.Ribbon.KryptonRibbonQATButton
        ' An empty Text rejects the request before anything is built. VB string comparison treats
        ' Nothing as equal to "", so a Nothing Text is rejected too. AddQATButton relies on this
        ' Nothing result to leave the ribbon unchanged.
        If Text = "" Then Return Nothing

        Try
            Dim oQATButton As New ComponentFactory.Krypton.Ribbon.KryptonRibbonQATButton
            With oQATButton
                .Text = Text
                .Tag = Tag
                ' The Image reference is stored on the button as passed. The ByRef parameter is
                ' never reassigned, so the caller's variable keeps its value.
                .Image = Image
                .ToolTipTitle = ToolTipTitle
                .ToolTipBody = ToolTipBody
                ' ShortCutKeys defaults to Keys.None when the caller leaves it out.
                .ShortcutKeys = ShortCutKeys
            End With

            Return oQATButton
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region "AppMenuItem"
    ''' <summary>
    ''' Erstellt ein "KryptonContextMenuItem"-Object
    ''' </summary>
    ''' <returns>"KryptonContextMenuItem"-Object</returns>
    Public Function CreateAppMenuItem(ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByRef Image As System.Drawing.Image = Nothing, Optional ByVal LargeKryptonCommandImage As Boolean = False, Optional ByVal ExtraText As String = "", Optional ShortCutKeys As System.Windows.Forms.Keys = Windows.Forms.Keys.None) As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
        ' Same empty-or-Nothing Text guard as CreateQATButton. When it trips, AddAppMenuItem adds
        ' nothing to the application button menu.
        If Text = "" Then Return Nothing

        Try
            Dim oMenuItem As New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
            With oMenuItem
                .Text = Text
                .Tag = Tag
                .Image = Image
                ' LargeKryptonCommandImage defaults to False and ExtraText to "", so a call with
                ' only Text gives a plain item with no second text.
                .LargeKryptonCommandImage = LargeKryptonCommandImage
                .ExtraText = ExtraText
                .ShortcutKeys = ShortCutKeys
            End With

            Return oMenuItem
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#Region "AppRecDoc"

    ''' <summary>
    ''' Erstellt ein "KryptonRibbonRecentDoc"-Object
    ''' </summary>
    ''' <returns>"KryptonRibbonRecentDoc"-Object</returns>
    Public Function CreateAppRecDoc(ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByRef Image As System.Drawing.Image = Nothing, Optional ByVal ExtraText As String = "") As ComponentFactory.Krypton.Ribbon.KryptonRibbonRecentDoc
        ' Same Text guard as the other creators. A recent-document entry without a caption is
        ' never built, and AddAppRecDoc returns Nothing.
        If Text = "" Then Return Nothing

        Try
            Dim oAppRecDoc As New ComponentFactory.Krypton.Ribbon.KryptonRibbonRecentDoc
            With oAppRecDoc
                .Text = Text
                .Tag = Tag
                .Image = Image
                .ExtraText = ExtraText
            End With

            Return oAppRecDoc
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region "RibbonTab"

    ''' <summary>
    ''' Erstellt ein "RibbonTab"-Object
    ''' </summary> 
    ''' <returns>"KryptonRibbonTab"-Object</returns>
    Public Function CreateRibbonTab(ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByVal ContextName As String = "", Optional ByVal KeyTip As String = "") As ComponentFactory.Krypton.Ribbon.KryptonRibbonTab
        ' A tab without Text is refused, so AddRibbonTab returns Nothing and RibbonTabs stays as
        ' it was.
        If Text = "" Then Return Nothing
        Try
            Dim oRibbonTab As New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab
            With oRibbonTab
                .Text = Text
                .Tag = Tag
                ' ContextName and KeyTip are assigned exactly as given, including their ""
                ' defaults. Nothing here validates them.
                .ContextName = ContextName
                .KeyTip = KeyTip
            End With

            Return oRibbonTab
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#Region "Group"

    ''' <summary>
    ''' Erstellt eine "KryptonRibbonGroup"-Object
    ''' </summary>
    ''' <returns>"KryptonRibbonGroup"-Object</returns>
    Public Function CreateGroup(ByVal TextLine1 As String, Optional ByVal TextLine2 As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As System.Drawing.Image = Nothing, Optional ByVal AllowCollapsed As Boolean = True) As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroup
        ' Only TextLine1 is checked, and TextLine2 may stay empty. For example,
        ' CreateGroup("Edit") gives a group with TextLine2 = "", while CreateGroup("", "Edit")
        ' returns Nothing.
        If TextLine1 = "" Then Return Nothing

        Try
            Dim oGroup As New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroup
            With oGroup
                ' AllowCollapsed is True unless the caller passes False.
                .AllowCollapsed = AllowCollapsed
                .Image = Image
                .TextLine1 = TextLine1
                .TextLine2 = TextLine2
                .Tag = Tag
            End With

            Return oGroup
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region "GroupItem"

    ''' <summary>
    ''' Erstellt einen Group-Line
    ''' </summary>
    ''' <returns>"KryptonRibbonGroupLines"-Object</returns>
    Public Function CreateGroupItem(ByVal MaximumSize As ComponentFactory.Krypton.Ribbon.GroupItemSize, ByVal MinimumSize As ComponentFactory.Krypton.Ribbon.GroupItemSize, Optional ByVal Tag As Object = Nothing) As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupLines
        ' The four CreateGroupItem overloads differ only in their argument lists. Two sizes give
        ' this KryptonRibbonGroupLines, an alignment before the sizes gives a triple, a Tag alone
        ' or no argument gives a separator, and a leading String gives a gallery. None of the four
        ' checks its input, so the Try returns Nothing only if a property setter throws.
        Dim oLines As New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupLines
        Try
            With oLines
                .Tag = Tag
                .MaximumSize = MaximumSize
                .MinimumSize = MinimumSize
            End With

            Return oLines
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Erstellt eine KryptonRibbonGroupTriple
    ''' </summary>
    ''' <returns>"KryptonRibbonGroupTriple"-Object</returns>
    Public Function CreateGroupItem(ByVal ItemAlignment As ComponentFactory.Krypton.Ribbon.RibbonItemAlignment, ByVal MaximumSize As ComponentFactory.Krypton.Ribbon.GroupItemSize, ByVal MinimumSize As ComponentFactory.Krypton.Ribbon.GroupItemSize, Optional ByVal Tag As Object = Nothing) As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
        ' The triple is the only container kind that GetRibbonGroupButtonFromTag searches. A
        ' button that has to be found later by Tag should go into an object built here.
        Dim oTriple As New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
        Try
            With oTriple
                .Tag = Tag
                .MaximumSize = MaximumSize
                .MinimumSize = MinimumSize
                .ItemAlignment = ItemAlignment
            End With

            Return oTriple
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Erstellt ein KryptonRibbonGroupSeparator-Object
    ''' </summary>
    ''' <returns>"KryptonRibbonGroupSeparator"-Object</returns>
    Public Function CreateGroupItem(Optional ByVal Tag As Object = Nothing) As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupSeparator
        ' A separator carries only a Tag. Calling CreateGroupItem with no arguments resolves to
        ' this overload, because every other overload needs at least two size arguments.
        Dim oItem As New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupSeparator
        Try
            With oItem
                .Tag = Tag
            End With

            Return oItem
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Erstellt das "KryptonRibbonGroupGallery"-Object
    ''' </summary>
    ''' <returns>"KryptonRibbonGroupGallery"-Object</returns>
    Public Function CreateGroupItem(ByVal Text As String, ByVal MaximumSize As ComponentFactory.Krypton.Ribbon.GroupItemSize, ByVal MinimumSize As ComponentFactory.Krypton.Ribbon.GroupItemSize, Optional ByVal Tag As Object = Nothing, Optional ByVal ImageLarge As System.Drawing.Image = Nothing, Optional ByVal Text2 As String = "", Optional ByVal KeyTip As String = "", Optional ByVal SmoothScrolling As Boolean = True, Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "") As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupGallery
        ' This overload does not test Text, unlike CreateGroup. An empty Text still yields a
        ' gallery whose TextLine1 is "".
        Dim Gallery As New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupGallery
        Try
            With Gallery
                .Tag = Tag
                ' Text and Text2 become the two caption lines, TextLine1 and TextLine2.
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

            Return Gallery
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Erstellt das "KryptonRibbonGroupButton"-Object
    ''' </summary>
    ''' <returns>"KryptonRibbonGroupButton"-Object</returns>
    Public Function CreateRibbonGroupButton(ByVal Text As String, ByVal ButtonType As ComponentFactory.Krypton.Ribbon.GroupButtonType, Optional ByVal Tag As Object = Nothing, Optional ByVal Text2 As String = "", Optional ByRef ImageSmale As System.Drawing.Image = Nothing, Optional ByRef ImageLarge As System.Drawing.Image = Nothing, Optional ByVal KeyTip As String = "", Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "", Optional ShortCutKeys As System.Windows.Forms.Keys = Windows.Forms.Keys.None) As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupButton
        ' There is no Text guard here. A button with an empty caption is still created, so
        ' AddRibbonGroupButton returns Nothing only when a setter or the container add throws.
        Dim Button As New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupButton
        Try
            With Button
                .ButtonType = ButtonType
                .TextLine1 = Text
                .TextLine2 = Text2
                .Tag = Tag
                .ImageLarge = ImageLarge
                ' ImageSmale feeds ImageSmall and ImageLarge feeds ImageLarge. Either may be
                ' Nothing.
                .ImageSmall = ImageSmale
                .KeyTip = KeyTip
                .ToolTipTitle = ToolTipTitle
                .ToolTipBody = ToolTipBody
                .ShortcutKeys = ShortCutKeys
            End With

            Return Button
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#End Region

#Region " AddFunctions "

    ''' <summary>
    ''' Fügt einen ComponentFactory.Krypton.Ribbon.KryptonRibbonQATButton-Button in QAT hinzu und gibt das neue Objekt zurück
    ''' </summary>
    ''' <param name="oRibbon">Referenz auf das Ribbon</param>
    ''' <param name="Text">Neue Text von Button</param>
    ''' <returns>ComponentFactory.Krypton.Ribbon.KryptonRibbonQATButton</returns>
    Public Function AddQATButton(ByRef oRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon, ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "", Optional ByRef ClickHandler As System.EventHandler = Nothing, Optional ShortCutKeys As System.Windows.Forms.Keys = Windows.Forms.Keys.None) As ComponentFactory.Krypton.Ribbon.KryptonRibbonQATButton
        Dim oQATButton As New ComponentFactory.Krypton.Ribbon.KryptonRibbonQATButton
        Try
            ' CreateQATButton's Nothing result for an empty Text is checked below, so nothing is
            ' added to QATButtons in that case.
            oQATButton = CreateQATButton(Text, Tag, Image, ToolTipTitle, ToolTipBody, ShortCutKeys)
            If oQATButton IsNot Nothing Then
                ' The button joins the ribbon before its handler is wired. If Add throws, no
                ' handler is attached and the Catch returns Nothing.
                oRibbon.QATButtons.Add(oQATButton)
                ' ClickHandler is optional. Without one the button is still added, and a handler
                ' can be attached later through the returned object. GetTagFromEventSender can
                ' turn a QAT button sender back into the Tag set here.
                If ClickHandler IsNot Nothing Then
                    AddHandler oQATButton.Click, ClickHandler
                End If

                Return oQATButton
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fügt einen KryptonContextMenuItem-Button in die Application-Button Liste hinzu und gibt das neue Objekt zurück
    ''' </summary>
    ''' <param name="oRibbon">Referenz auf das Ribbon</param>
    ''' <param name="Text">Neue Text von Button</param>
    ''' <returns>ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem</returns>
    Public Function AddAppMenuItem(ByRef oRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon, ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal LargeKryptonCommandImage As Boolean = False, Optional ByVal ExtraText As String = "", Optional ByRef ClickHandler As System.EventHandler = Nothing, Optional ShortCutKeys As System.Windows.Forms.Keys = Windows.Forms.Keys.None) As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
        Dim oMenuItem As New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
        Try
            ' Arguments are forwarded in CreateAppMenuItem's own order, so the item keeps the Tag
            ' that GetTagFromEventSender reads back in the click handler.
            oMenuItem = CreateAppMenuItem(Text, Tag, Image, LargeKryptonCommandImage, ExtraText, ShortCutKeys)
            If oMenuItem IsNot Nothing Then
                ' Items go into the application button menu, RibbonAppButton.AppButtonMenuItems. A
                ' Nothing oRibbon throws here and ends in the Catch.
                oRibbon.RibbonAppButton.AppButtonMenuItems.Add(oMenuItem)
                If ClickHandler IsNot Nothing Then
                    ' Wired only after the item is in the menu, so an item that fails to be added
                    ' never carries the handler.
                    AddHandler oMenuItem.Click, ClickHandler
                End If

                Return oMenuItem
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fügt einen KryptonRibbonRecentDoc in die Application-Button Datei Liste hinzu und gibt das neue Objekt zurück
    ''' </summary>
    ''' <param name="oRibbon">Referenz auf das Ribbon</param>
    ''' <param name="Text">Neue Text des Buttons</param>
    ''' <returns>ComponentFactory.Krypton.Ribbon.KryptonRibbonRecentDoc</returns>
    Public Function AddAppRecDoc(ByRef oRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon, ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ExtraText As String = "", Optional ByRef ClickHandler As System.EventHandler = Nothing) As ComponentFactory.Krypton.Ribbon.KryptonRibbonRecentDoc
        Dim oAppRecDoc As New ComponentFactory.Krypton.Ribbon.KryptonRibbonRecentDoc
        Try
            ' The entry is built first, so an empty Text leaves the recent-document list
            ' untouched.
            oAppRecDoc = CreateAppRecDoc(Text, Tag, Image, ExtraText)
            If oAppRecDoc IsNot Nothing Then
                ' Entries are added to RibbonAppButton.AppButtonRecentDocs in call order.
                oRibbon.RibbonAppButton.AppButtonRecentDocs.Add(oAppRecDoc)
                If ClickHandler IsNot Nothing Then
                    ' As with the other Add functions, the handler is optional and is attached
                    ' only after a successful add.
                    AddHandler oAppRecDoc.Click, ClickHandler
                End If

                Return oAppRecDoc
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fügt einen ComponentFactory.Krypton.Ribbon.KryptonRibbonTab in Ribbon hinzu und gibt das neue Objekt zurück
    ''' </summary>
    ''' <param name="oRibbon">Referenz auf das Ribbon</param>
    ''' <param name="Text">Neue Text des Tabs</param>
    ''' <returns>"KryptonRibbonTab"-Object</returns>
    Public Function AddRibbonTab(ByRef oRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon, ByVal Text As String, Optional ByVal Tag As Object = Nothing, Optional ByVal ContextName As String = "", Optional ByVal KeyTip As String = "") As ComponentFactory.Krypton.Ribbon.KryptonRibbonTab
        Try
            ' Unlike the QAT and menu helpers, this one wires no Click handler. It only appends
            ' the tab, and the Tag set here is not used by GetRibbonGroupFromTag, which compares
            ' group Tags.
            Dim oRibbonTab = CreateRibbonTab(Text, Tag, ContextName, KeyTip)
            If oRibbonTab IsNot Nothing Then
                ' Each call appends, so RibbonTabs holds tabs in the order this function was
                ' called.
                oRibbon.RibbonTabs.Add(oRibbonTab)
                Return oRibbonTab
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fügt einen KryptonRibbonGroup in RibbonTab hinzu und gibt das neue Objekt zurück
    ''' </summary>
    ''' <param name="oTab">Ribbon Tab-Object</param>
    ''' <param name="TextLine1">Neue TextLine1 der Gruppe</param>
    ''' <param name="TextLine2">Neue TextLine2 der Gruppe</param>
    ''' <returns>"KryptonRibbonGroup"-Object</returns>
    Public Function AddGroupToTab(ByRef oTab As ComponentFactory.Krypton.Ribbon.KryptonRibbonTab, ByVal TextLine1 As String, Optional ByVal TextLine2 As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal AllowCollapsed As Boolean = True) As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroup
        Dim oGroup As New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroup
        Try
            ' An empty TextLine1 makes CreateGroup return Nothing, and the tab is left unchanged.
            oGroup = CreateGroup(TextLine1, TextLine2, Tag, Image, AllowCollapsed)
            If oGroup IsNot Nothing Then
                ' Groups added to oTab.Groups are the ones GetRibbonGroupFromTag walks, once the
                ' tab is on a ribbon.
                oTab.Groups.Add(oGroup)
                Return oGroup
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fügt eine RibbonGroupItem in Group ein
    ''' </summary>
    ''' <param name="oGroup">Group Objekt</param>
    ''' <returns>"KryptonRibbonGroupLines"-Object</returns>
    Public Function AddGroupItem(ByRef oGroup As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroup, ByVal MaximumSize As ComponentFactory.Krypton.Ribbon.GroupItemSize, ByVal MinimumSize As ComponentFactory.Krypton.Ribbon.GroupItemSize, Optional ByVal Tag As Object = Nothing) As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupLines
        Dim oLines As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupLines = Nothing
        Try
            ' Two sizes and a Tag select the KryptonRibbonGroupLines overload of CreateGroupItem.
            oLines = CreateGroupItem(MaximumSize, MinimumSize, Tag)
            If oLines IsNot Nothing Then
                ' The container is appended to the group's Items. Buttons then go into it through
                ' the Lines overload of AddRibbonGroupButton.
                oGroup.Items.Add(oLines)
                Return oLines
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fügt einen "KryptonRibbonGroupTriple"-Object in Group hinzu und gibt das neue Objekt zurück
    ''' </summary>
    ''' <param name="oGroup">Group-Object</param>
    ''' <returns>"KryptonRibbonGroupTriple"-Object</returns>
    Public Function AddGroupItem(ByRef oGroup As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroup, ByVal ItemAlignment As ComponentFactory.Krypton.Ribbon.RibbonItemAlignment, ByVal MaximumSize As ComponentFactory.Krypton.Ribbon.GroupItemSize, _
            ByVal MinimumSize As ComponentFactory.Krypton.Ribbon.GroupItemSize, Optional ByVal Tag As Object = Nothing) As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
        Dim oTriple As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple = Nothing
        Try
            ' The leading ItemAlignment selects the triple overload of CreateGroupItem.
            oTriple = CreateGroupItem(ItemAlignment, MaximumSize, MinimumSize, Tag)

            If oTriple IsNot Nothing Then
                ' A triple appended here is what GetRibbonGroupButtonFromTag later walks when it
                ' searches for buttons.
                oGroup.Items.Add(oTriple)
                Return oTriple
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fügt einen "KryptonRibbonGroupSeparator"-Object in Group hinzu und gibt das neue Objekt zurück
    ''' </summary>
    ''' <param name="oGroup">Group-Object</param>
    ''' <returns>"KryptonRibbonGroupSeparator"-Object</returns>
    Public Function AddGroupItem(ByRef oGroup As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroup, Optional ByVal Tag As Object = Nothing) As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupSeparator
        Dim oItem As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupSeparator = Nothing
        Try
            ' Passing only the Tag selects the separator overload.
            oItem = CreateGroupItem(Tag)
            If oItem IsNot Nothing Then
                oGroup.Items.Add(oItem)
                Return oItem
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fügt ein KryptonRibbonGroupGallery-Object in Group hinzu und gibt das neue Objekt zurück
    ''' </summary>
    ''' <param name="oGroup">Group-Object</param>
    ''' <param name="Text">Neue Text der Gallery</param>
    ''' <returns>"KryptonRibbonGroupGallery"-Object</returns>
    Public Function AddGroupItem(ByRef oGroup As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroup, ByVal Text As String, ByVal MaximumSize As ComponentFactory.Krypton.Ribbon.GroupItemSize, ByVal MinimumSize As ComponentFactory.Krypton.Ribbon.GroupItemSize, Optional ByVal Tag As Object = Nothing, Optional ByVal ImageLarge As Image = Nothing, Optional ByVal Text2 As String = "", Optional ByVal KeyTip As String = "", Optional ByVal SmoothScrolling As Boolean = True, Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "") As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupGallery
        Dim oGallery As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupGallery = Nothing
        Try
            ' Arguments go to the gallery overload in its own order. Because that overload has no
            ' Text guard, the group receives a gallery even when Text is empty.
            oGallery = CreateGroupItem(Text, MaximumSize, MinimumSize, Tag, ImageLarge, Text2, KeyTip, SmoothScrolling, ToolTipTitle, ToolTipBody)
            If oGallery IsNot Nothing Then
                oGroup.Items.Add(oGallery)
                Return oGallery
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fügt einen "KryptonRibbonGroupButton"-object in "KryptonRibbonGroupTriple" hinzu und gib das neue Objekt zurück
    ''' </summary>
    ''' <param name="oContainer">KryptonRibbonGroupTriple-Object</param>
    ''' <param name="Text">Neue Text des Buttons</param>
    ''' <returns>"KryptonRibbonGroupButton"-Object</returns>
    Public Function AddRibbonGroupButton(ByRef oContainer As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple, ByVal Text As String, ByVal ButtonType As ComponentFactory.Krypton.Ribbon.GroupButtonType, Optional ByVal Tag As Object = Nothing, Optional ByVal Text2 As String = "", Optional ByRef ImageSmale As Image = Nothing, Optional ByRef ImageLarge As Image = Nothing, Optional ByVal KeyTip As String = "", _
                                        Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "", Optional ByRef ClickHandler As System.EventHandler = Nothing, Optional ShortCutKeys As System.Windows.Forms.Keys = Windows.Forms.Keys.None) As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupButton
        Try
            ' The arguments keep CreateRibbonGroupButton's parameter order, in which ImageSmale
            ' comes before ImageLarge.
            Dim Button = CreateRibbonGroupButton(Text, ButtonType, Tag, Text2, ImageSmale, ImageLarge, KeyTip, _
                          ToolTipTitle, ToolTipBody, ShortCutKeys)
            If Button IsNot Nothing Then
                ' A button placed in a triple can be found again later with
                ' GetRibbonGroupButtonFromTag.
                oContainer.Items.Add(Button)

                ' The handler is attached only after the button is in the container. A shared
                ' handler can tell buttons apart by their Tag.
                If ClickHandler IsNot Nothing Then
                    AddHandler Button.Click, ClickHandler
                End If
                Return Button
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fügt einen "KryptonRibbonGroupButton"-object in Group-Line hinzu und gib das neue Objekt zurück
    ''' </summary>
    ''' <param name="oContainer">KryptonRibbonGroupLines-Object</param>
    ''' <param name="Text">Neue Text des Buttons</param>
    ''' <returns>"KryptonRibbonGroupButton"-Object</returns>
    Public Function AddRibbonGroupButton(ByRef oContainer As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupLines, ByVal Text As String, ByVal ButtonType As ComponentFactory.Krypton.Ribbon.GroupButtonType, Optional ByVal Tag As Object = Nothing, Optional ByVal Text2 As String = "", Optional ByRef ImageSmale As Image = Nothing, Optional ByRef ImageLarge As Image = Nothing, Optional ByVal KeyTip As String = "", _
                                        Optional ByVal ToolTipTitle As String = "", Optional ByVal ToolTipBody As String = "", Optional ByRef ClickHandler As System.EventHandler = Nothing, Optional ShortCutKeys As System.Windows.Forms.Keys = Windows.Forms.Keys.None) As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupButton
        Try
            ' Same construction as the triple overload, with the same argument order.
            Dim Button = CreateRibbonGroupButton(Text, ButtonType, Tag, Text2, ImageSmale, ImageLarge, KeyTip, _
                            ToolTipTitle, ToolTipBody, ShortCutKeys)

            If Button IsNot Nothing Then
                ' A button added to a lines container is not found by GetRibbonGroupButtonFromTag,
                ' which only looks inside triples. Keep the returned reference if the button has
                ' to be changed later.
                oContainer.Items.Add(Button)

                If ClickHandler IsNot Nothing Then
                    ' The handler is optional and is wired only once the button is in the
                    ' container.
                    AddHandler Button.Click, ClickHandler
                End If
                Return Button
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region "Misc"

    ''' <summary>
    ''' Gibt den Tag von einem angeklickten Krypton-Objekt zurück (Dim oItem As KryptonContextMeniItem = DirectCast(sender, KryptonContextMenuItem))
    ''' </summary>
    ''' <param name="sender">Sender des Events</param>
    ''' <returns>EventTag</returns>
    Public Function GetTagFromEventSender(ByVal sender As Object) As Object
        ' Each TryCast yields Nothing on a type mismatch instead of throwing. A sender of an
        ' unknown type, or Nothing itself, therefore falls through every test to the final Return.
        Dim ToolstripItem As ToolStripItem = TryCast(sender, System.Windows.Forms.ToolStripItem)
        If ToolstripItem IsNot Nothing Then
            Return ToolstripItem.Tag
        End If

        ' Covers buttons made by AddQATButton.
        Dim oRibbonBtn As ComponentFactory.Krypton.Ribbon.KryptonRibbonQATButton = TryCast(sender, ComponentFactory.Krypton.Ribbon.KryptonRibbonQATButton)
        If oRibbonBtn IsNot Nothing Then
            Return oRibbonBtn.Tag
        End If


        ' Covers application menu items made by AddAppMenuItem.
        Dim oAppMenuItem As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem = TryCast(sender, ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem)
        If oAppMenuItem IsNot Nothing Then
            Return oAppMenuItem.Tag
        End If

        ' Covers recent-document entries made by AddAppRecDoc.
        Dim oAppRecDoc As ComponentFactory.Krypton.Ribbon.KryptonRibbonRecentDoc = TryCast(sender, ComponentFactory.Krypton.Ribbon.KryptonRibbonRecentDoc)
        If oAppRecDoc IsNot Nothing Then
            Return oAppRecDoc.Tag
        End If

        ' Covers group buttons from both AddRibbonGroupButton overloads, whether they sit in a
        ' triple or a lines container.
        Dim oRibbonGroupButton As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupButton = TryCast(sender, ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupButton)
        If oRibbonGroupButton IsNot Nothing Then
            Return oRibbonGroupButton.Tag
        End If

        ' Control is tested last as the general case. Any sender that matched an earlier type has
        ' already returned.
        Dim oControl As Control = TryCast(sender, Control)
        If oControl IsNot Nothing Then
            Return oControl.Tag
        End If

        ' Callers cannot tell this result apart from a recognised sender whose Tag is Nothing.
        Return Nothing
    End Function
#End Region

End Class
End Namespace
