' Wraps one content panel in a DevExpress accordion and adds context buttons to its header, each
' with a composed tooltip. AddAccordion must run first: it creates the accordion, a single header
' element holding the caller's panel, and a hidden footer element, then docks the accordion into
' the owner. The header element it stores is the default target of the short AddSmallButton
' overload and the colour source for RemoveHoverEffect. AddSmallButton records a menu id and help
' context in a clsRibbonTag on the button's Tag, and AddToolTip builds its tooltip from accessible
' texts, a shortcut and that help context. GetHelpContext reads the help context back from the Tag
' of ToolStrip senders.
Imports DevExpress
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx

Public Class clsAccordion

    ''' <summary>
    ''' Image source shared by AddAccordion, AddSmallButton and AddToolTip, which turn icon enum
    ''' values into images.
    ''' </summary>
    Private ReadOnly _Res As New NORNERIO.Standard.RessourcenFiles.clsRessourcen()

    ''' <summary>
    ''' cHelpInfo is the whole tooltip hint line when there is no shortcut but a positive help
    ''' context; cHelpInfoEx is appended after a shortcut's display text instead.
    ''' </summary>
    Const cHelpInfo As String = "Taste F1 drücken, um die Hilfe aufzurufen"
    Const cHelpInfoEx As String = " / F1 drücken, um die Hilfe aufzurufen"

    ''' <summary>
    ''' These four fields stay Nothing until AddAccordion runs; each later call to AddAccordion
    ''' replaces them, so the class tracks only the accordion it built most recently.
    ''' </summary>
    Private _Accordion As AccordionControl
    Private _AccordionControlElement As AccordionControlElement
    Private _AccordionContentContainer As AccordionContentContainer
    Private _AccordionControlFooter As AccordionControlElement

    ''' <summary>
    ''' Exposes the header element so callers can pass it to the long AddSmallButton overload; it is
    ''' Nothing before AddAccordion.
    ''' </summary>
    Public ReadOnly Property AccordionControlElement As AccordionControlElement
        Get
            Return _AccordionControlElement
        End Get
    End Property
    ''' <summary>
    ''' Before AddAccordion has created the footer, the getter returns False and the setter does
    ''' nothing. The footer starts hidden, so callers must set this to True to show it.
    ''' </summary>
    Public Property FooterVisible As Boolean
        Get
            If _AccordionControlFooter Is Nothing Then Return False
            Return _AccordionControlFooter.Visible
        End Get
        Set(value As Boolean)
            If Not _AccordionControlFooter Is Nothing Then
                _AccordionControlFooter.Visible = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same guard as FooterVisible: an empty string is returned and assignments are ignored while
    ''' no footer exists. The footer starts with empty text.
    ''' </summary>
    Public Property FooterText As String
        Get
            If _AccordionControlFooter Is Nothing Then Return ""
            Return _AccordionControlFooter.Text
        End Get
        Set(value As String)
            If Not _AccordionControlFooter Is Nothing Then
                _AccordionControlFooter.Text = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Builds the accordion, its header element with the caller's panel, and a hidden footer, then
    ''' adds the accordion to the owner's Controls and returns it. ContentPanel is docked Fill
    ''' inside a Stretch content container, so it follows the container's size.
    ''' </summary>
    Public Function AddAccordion(ByRef owner As Object, ByRef ContentPanel As Windows.Forms.Control, ByRef Text As String, Optional ImageEnum16 As NORNERIO.Standard.RessourcenFiles.eIcons16 = Nothing) As DevExpress.XtraBars.Navigation.AccordionControl
        _Accordion = New DevExpress.XtraBars.Navigation.AccordionControl()
        _Accordion.Dock = System.Windows.Forms.DockStyle.Fill
        _Accordion.ScrollBarMode = DevExpress.XtraBars.Navigation.ScrollBarMode.Touch
        _Accordion.ShowGroupExpandButtons = False
        _Accordion.ShowItemExpandButtons = False
        _Accordion.Name = "AccordionControl"
        ' Both mouse handlers force the header element back to expanded, so moving over or leaving
        ' the control keeps the panel open even though the expand buttons are hidden.
        AddHandler _Accordion.MouseMove, Sub(sender, e)
                                             _AccordionControlElement.Expanded = True
                                         End Sub
        AddHandler _Accordion.MouseLeave, Sub(sender, e)
                                              _AccordionControlElement.Expanded = True
                                          End Sub
        _AccordionControlElement = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        _AccordionControlElement.Text = Text
        _AccordionControlElement.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        ' Called after Text and Style are set, and copies the Normal colours of
        ' _AccordionControlElement, so this element must be assigned before the call.
        RemoveHoverEffect(_AccordionControlElement)
        ' An omitted ImageEnum16 defaults to 0, so no image is set; only positive enum values load
        ' an icon.
        If CInt(ImageEnum16) > 0 Then
            _AccordionControlElement.ImageOptions.Image = _Res.GetImage(ImageEnum16)
        End If
        _AccordionContentContainer = New DevExpress.XtraBars.Navigation.AccordionContentContainer()
        _AccordionContentContainer.SizeMode = DevExpress.XtraBars.Navigation.AccordionContentContainerSizeMode.Stretch
        ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        _AccordionContentContainer.Controls.Add(ContentPanel)
        _AccordionControlElement.ContentContainer = _AccordionContentContainer
        ' The element is expanded before being added, so the content panel is visible as soon as
        ' the accordion appears.
        _AccordionControlElement.Expanded = True
        _Accordion.Elements.Add(_AccordionControlElement)

        ' The footer is a second item-style element after the header; it starts hidden and empty
        ' and is shown only through FooterVisible and FooterText.
        _AccordionControlFooter = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        _AccordionControlFooter.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        _AccordionControlFooter.Text = ""
        _AccordionControlFooter.Enabled = True
        _AccordionControlFooter.Visible = False
        ' Its hover and pressed colours are taken from the header element's Normal colours, not
        ' from the footer's own.
        RemoveHoverEffect(_AccordionControlFooter)
        _Accordion.Elements.Add(_AccordionControlFooter)
        ' The first matching type branch adds the accordion. SetChildIndex 0 moves it to the front
        ' of the z-order, and WinForms docks index 0 last, so the Fill-docked accordion takes the
        ' space left by sibling controls. An owner that matches no branch leaves the accordion
        ' unattached, but it is still returned.
        If TypeOf owner Is Windows.Forms.Form Then
            CType(owner, Windows.Forms.Form).Controls.Add(_Accordion)
            CType(owner, Windows.Forms.Form).Controls.SetChildIndex(_Accordion, 0)
        ElseIf TypeOf owner Is DevExpress.XtraEditors.XtraForm Then
            CType(owner, DevExpress.XtraEditors.XtraForm).Controls.Add(_Accordion)
            CType(owner, DevExpress.XtraEditors.XtraForm).Controls.SetChildIndex(_Accordion, 0)
        ElseIf TypeOf owner Is DevExpress.XtraEditors.PanelControl Then
            CType(owner, DevExpress.XtraEditors.PanelControl).Controls.Add(_Accordion)
            CType(owner, DevExpress.XtraEditors.PanelControl).Controls.SetChildIndex(_Accordion, 0)
        ElseIf TypeOf owner Is Windows.Forms.Control Then
            CType(owner, Windows.Forms.Control).Controls.Add(_Accordion)
            CType(owner, Windows.Forms.Control).Controls.SetChildIndex(_Accordion, 0)
        ElseIf TypeOf owner Is Windows.Forms.UserControl Then
            CType(owner, Windows.Forms.UserControl).Controls.Add(_Accordion)
            CType(owner, Windows.Forms.UserControl).Controls.SetChildIndex(_Accordion, 0)
        End If
        Return _Accordion
    End Function

    ''' <summary>
    ''' Sets the Hovered and Pressed appearance of the given element to the Normal colours of
    ''' _AccordionControlElement and enables those options, so hovering or clicking changes nothing
    ''' visually. It relies on _AccordionControlElement already existing.
    ''' </summary>
    Private Sub RemoveHoverEffect(ByRef AccordionControlElement As AccordionControlElement)
        With AccordionControlElement.Appearance.Hovered
            .BackColor = _AccordionControlElement.Appearance.Normal.BackColor
            .BackColor2 = _AccordionControlElement.Appearance.Normal.BackColor2
            .BorderColor = _AccordionControlElement.Appearance.Normal.BorderColor
            .ForeColor = _AccordionControlElement.Appearance.Normal.ForeColor
            .Options.UseBackColor = True
            .Options.UseBorderColor = True
            .Options.UseForeColor = True
        End With
        With AccordionControlElement.Appearance.Pressed
            .BackColor = _AccordionControlElement.Appearance.Normal.BackColor
            .BackColor2 = _AccordionControlElement.Appearance.Normal.BackColor2
            .BorderColor = _AccordionControlElement.Appearance.Normal.BorderColor
            .ForeColor = _AccordionControlElement.Appearance.Normal.ForeColor
            .Options.UseBackColor = True
            .Options.UseBorderColor = True
            .Options.UseForeColor = True
        End With
    End Sub
    ''' <summary>
    ''' Adds the button to the header element built by AddAccordion, which must have run first,
    ''' since that element is Nothing before then.
    ''' </summary>
    Public Function AddSmallButton(ByVal Text As String, ByVal MenuConstants As System.Guid, ByVal HelpContext As Integer,
                              Optional ImageEnum16 As NORNERIO.Standard.RessourcenFiles.eIcons16 = Nothing,
                              Optional ImageEnum32 As NORNERIO.Standard.RessourcenFiles.eIcons32 = Nothing,
                               Optional ByVal AccessibleDescription As String = "",
                              Optional ByVal AccessibleName As String = "",
                              Optional ByVal ShortcutKeys As System.Windows.Forms.Keys = Windows.Forms.Keys.None,
                              Optional KeyTip As String = "",
                              Optional Visibility As DevExpress.Utils.ContextItemVisibility = DevExpress.Utils.ContextItemVisibility.Visible,
                              Optional Enabled As Boolean = True, Optional ByRef ClickHandler As DevExpress.Utils.ContextItemClickEventHandler = Nothing) As DevExpress.XtraBars.Navigation.AccordionContextButton
        Return AddSmallButton(_AccordionControlElement, Text, MenuConstants, HelpContext, ImageEnum16, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys, KeyTip, Visibility, Enabled, ClickHandler)
    End Function
    ''' <summary>
    ''' Creates a context button on the given element and returns it. Each call adds two entries to
    ''' ContextButtons: the real button, then a disabled placeholder. Calling it three times
    ''' therefore adds six buttons, and the real ones sit at even indexes 0, 2 and 4.
    ''' </summary>
    Public Function AddSmallButton(ByRef oAccordionControlElement As AccordionControlElement, ByVal Text As String, ByVal MenuConstants As System.Guid, ByVal HelpContext As Integer,
                              Optional ImageEnum16 As NORNERIO.Standard.RessourcenFiles.eIcons16 = Nothing,
                              Optional ImageEnum32 As NORNERIO.Standard.RessourcenFiles.eIcons32 = Nothing,
                               Optional ByVal AccessibleDescription As String = "",
                              Optional ByVal AccessibleName As String = "",
                              Optional ByVal ShortcutKeys As System.Windows.Forms.Keys = Windows.Forms.Keys.None,
                              Optional KeyTip As String = "",
                              Optional Visibility As DevExpress.Utils.ContextItemVisibility = DevExpress.Utils.ContextItemVisibility.Visible,
                              Optional Enabled As Boolean = True, Optional ByRef ClickHandler As DevExpress.Utils.ContextItemClickEventHandler = Nothing) As DevExpress.XtraBars.Navigation.AccordionContextButton
        ' The tag carries MenuConstants and HelpContext so handlers can later recover both values
        ' from the button's Tag.
        Dim oRibbonTag As New clsRibbonTag()
        oRibbonTag.ID = MenuConstants
        oRibbonTag.HelpContext = HelpContext
        Dim btn As AccordionContextButton
        Dim btnDummy As AccordionContextButton
        btn = New AccordionContextButton()
        With btn
            ' The Guid is stored both as the button's Id and inside the tag.
            .Id = MenuConstants
            .Tag = oRibbonTag
            .Caption = Text
            ' The 16-pixel icon is set through the ItemNormal entry; the 32-pixel one is used only
            ' in the tooltip.
            .ImageOptionsCollection("ItemNormal").Image = _Res.GetImage(ImageEnum16)
            .Visibility = Visibility
            .Enabled = Enabled
        End With
        ' With no handler the button is still added but does nothing on click; the handler is
        ' attached only when one is supplied.
        If Not ClickHandler Is Nothing Then
            AddHandler btn.Click, ClickHandler
        End If
        AddToolTip(btn, Text, HelpContext, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys)
        oAccordionControlElement.ContextButtons.Add(btn)
        ' The placeholder is visible but disabled and has no caption, image, tag or handler, so
        ' clicks on it go nowhere.
        btnDummy = New AccordionContextButton()
        btnDummy.Enabled = False
        btnDummy.Visibility = DevExpress.Utils.ContextItemVisibility.Visible
        oAccordionControlElement.ContextButtons.Add(btnDummy)

        Return btn
    End Function
    ''' <summary>
    ''' Builds a SuperToolTip with a title (AccessibleName), a body (AccessibleDescription with the
    ''' 32-pixel icon), and, when there is text for it, a separator followed by an indented grey
    ''' line for the shortcut and F1 hint.
    ''' </summary>
    Private Sub AddToolTip(ByVal oButton As DevExpress.XtraBars.Navigation.AccordionContextButton, ByVal Text As String, ByVal HelpContext As Integer,
                           ImageEnum As NORNERIO.Standard.RessourcenFiles.eIcons32,
                           Optional ByVal AccessibleDescription As String = "",
                           Optional ByVal AccessibleName As String = "",
                           Optional ByVal ShortcutKeys As System.Windows.Forms.Keys = Windows.Forms.Keys.None)
        Dim oSuperToolTip As New DevExpress.Utils.SuperToolTip()
        Dim lTitle As New DevExpress.Utils.ToolTipTitleItem()
        Dim lItem As New DevExpress.Utils.ToolTipItem()
        Dim lSeparator As New DevExpress.Utils.ToolTipSeparatorItem()
        Dim lOptionen As New DevExpress.Utils.ToolTipTitleItem()
        lTitle.Text = AccessibleName
        lItem.Text = AccessibleDescription

        lItem.ImageOptions.Image = _Res.GetImage(ImageEnum)
        lOptionen.Text = GetShortcutDisplayText(ShortcutKeys)
        lOptionen.LeftIndent = 10
        ' Example: no shortcut and HelpContext 12 gives cHelpInfo; no shortcut and HelpContext 0
        ' gives an empty line; Ctrl+S gives "Strg+S" followed by cHelpInfoEx, whatever the
        ' HelpContext is.
        If lOptionen.Text = "" Then
            lOptionen.Text = If(HelpContext > 0, cHelpInfo, "")
        Else
            lOptionen.Text += cHelpInfoEx
        End If
        lOptionen.Appearance.ForeColor = Color.DarkSlateGray
        oSuperToolTip.Items.Add(lTitle)
        oSuperToolTip.Items.Add(lItem)
        ' With an empty hint line, the separator and hint are left out, so the tooltip holds only
        ' the title and body.
        If lOptionen.Text <> "" Then
            oSuperToolTip.Items.Add(lSeparator)
            oSuperToolTip.Items.Add(lOptionen)
        End If
        ' Without a button, the built tooltip is simply discarded.
        If Not oButton Is Nothing Then
            oButton.SuperTip = oSuperToolTip
        End If
    End Sub
    ''' <summary>
    ''' Splits the Keys value into its modifier bits and key code and always writes the modifiers in
    ''' the order Strg, Umschalt, Alt. Example: Keys.Control Or Keys.Shift Or Keys.F5 gives
    ''' "Strg+Umschalt+F5".
    ''' </summary>
    Private Function GetShortcutDisplayText(ByVal shortcut As System.Windows.Forms.Keys) As String
        Dim modifiers As System.Windows.Forms.Keys = shortcut And System.Windows.Forms.Keys.Modifiers
        Dim keyCode As System.Windows.Forms.Keys = shortcut And System.Windows.Forms.Keys.KeyCode

        Dim sCaption As String = ""
        ' Modifikatoren anzeigen
        If (modifiers And System.Windows.Forms.Keys.Control) = System.Windows.Forms.Keys.Control Then
            sCaption += "Strg+"
        End If
        If (modifiers And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift Then
            sCaption += "Umschalt+"
        End If
        If (modifiers And System.Windows.Forms.Keys.Alt) = System.Windows.Forms.Keys.Alt Then
            sCaption += "Alt+"
        End If
        ' Keys.None yields an empty string here, so a value with no shortcut produces "", which
        ' AddToolTip treats as having no shortcut.
        Dim sShortcutKey As String = keyCode.ToString.Replace("None", "")
        Return sCaption & sShortcutKey
    End Function
    ''' <summary>
    ''' Returns the HelpContext stored in a clsRibbonTag on the Tag of a ToolStripMenuItem,
    ''' ToolStripButton or ToolStripDropDownButton sender. The Tag is cast directly with CType, so
    ''' on these sender types it must hold a clsRibbonTag.
    ''' </summary>
    Public Function GetHelpContext(ByVal sender As Object) As Integer
        Dim Tag As clsRibbonTag = Nothing
        ' Prüfen, ob sender ein ToolStripMenuItem ist
        Dim menuItem As System.Windows.Forms.ToolStripMenuItem = TryCast(sender, System.Windows.Forms.ToolStripMenuItem)
        If Not menuItem Is Nothing Then
            Tag = CType(menuItem.Tag, clsRibbonTag)
            Return Tag.HelpContext
        Else
            ' Prüfen, ob sender ein ToolStripButton ist
            Dim toolItem As System.Windows.Forms.ToolStripButton = TryCast(sender, System.Windows.Forms.ToolStripButton)

            If Not toolItem Is Nothing Then
                Tag = CType(toolItem.Tag, clsRibbonTag)
                Return Tag.HelpContext
            Else
                ' Prüfen, ob sender ein ToolStripDropDownButton ist
                Dim DropDownitem As System.Windows.Forms.ToolStripDropDownButton = TryCast(sender, System.Windows.Forms.ToolStripDropDownButton)
                If Not DropDownitem Is Nothing Then
                    Tag = CType(DropDownitem.Tag, clsRibbonTag)
                    Return Tag.HelpContext
                End If
            End If
        End If
        ' Any other sender type, including Nothing, gives 0, which matches the value AddToolTip
        ' treats as having no help context.
        Return 0
    End Function

End Class

' NORNERIO.Standard.DevEx.clsContextMenu stands in 010 (the fuller copy, which 014 and 009 use); this repeat stays out of the build.
#If False Then
Public Class clsContextMenu

    ''' <summary>
    ''' Set by AddContextMenu and filled by AddContextMenuItem, so AddContextMenu must be called
    ''' first.
    ''' </summary>
    Private _ContextMenu As Menu.DXPopupMenu
    Private _Res As New NORNERIO.Standard.RessourcenFiles.clsRessourcen()
    Public Function AddContextMenu(ByVal contextOwnerControl As Windows.Forms.Control) As DevExpress.Utils.Menu.DXPopupMenu
        ' The menu is bound to the owner control, and the scale helper argument is passed as
        ' Nothing.
        _ContextMenu = New DevExpress.Utils.Menu.DXPopupMenu(contextOwnerControl, CType(Nothing, DevExpress.Utils.DPI.ScaleHelper))
        Return _ContextMenu
    End Function
    ''' <summary>
    ''' Appends one item to the current popup menu and returns the same menu, so calls can be
    ''' chained. MenuConstants is stored as the item's Tag for later lookup by GetMenuItem.
    ''' </summary>
    Public Function AddContextMenuItem(ByVal Text As String, ByVal MenuConstants As Integer, ByVal HelpContext As Integer, ByVal ImageEnum16 As NORNERIO.Standard.RessourcenFiles.eIcons16,
                              Optional ByVal AccessibleDescription As String = "",
                              Optional ByVal ShortcutKeys As System.Windows.Forms.Keys = Windows.Forms.Keys.None,
                              Optional Visible As Boolean = True,
                              Optional Enabled As Boolean = True,
                              Optional Checked As Boolean = False,
                              Optional Separator As Boolean = False,
                              Optional ByVal ButtonStyle As DevExpress.XtraBars.BarButtonStyle = Nothing,
                              Optional ByRef ClickHandler As EventHandler = Nothing
                              ) As DevExpress.Utils.Menu.DXPopupMenu

        ' When Checked is True, a check item is created already checked; otherwise a plain menu
        ' item is created.
        Dim btn As Menu.DXMenuItem = If(Checked, CType(New Menu.DXMenuCheckItem(Text, True), Menu.DXMenuItem), New Menu.DXMenuItem(Text))
        With btn
            .Tag = MenuConstants
            ' The Keys value is converted directly to the Shortcut enum and assigned only when a
            ' shortcut was given.
            If ShortcutKeys <> Keys.None Then .Shortcut = CType(ShortcutKeys, Shortcut)
            .ImageOptions.Image = _Res.GetImage(ImageEnum16)
            .Visible = Visible
            .Enabled = Enabled
            ' BeginGroup draws a group separator above this item when Separator is True.
            .BeginGroup = Separator
        End With

        If Not ClickHandler Is Nothing Then
            AddHandler btn.Click, ClickHandler
        End If
        _ContextMenu.Items.Add(btn)
        Return _ContextMenu
    End Function

    ''' <summary>
    ''' Scans the items in order and returns the first one whose Tag equals MenuConstants; items
    ''' without a Tag are skipped, and Nothing is returned when nothing matches.
    ''' </summary>
    Public Function GetMenuItem(ByVal menu As DevExpress.Utils.Menu.DXPopupMenu, ByVal MenuConstants As Integer) As DevExpress.Utils.Menu.DXMenuItem

        For Each Item As DevExpress.Utils.Menu.DXMenuItem In menu.Items
            ' AndAlso skips the conversion for items whose Tag is Nothing.
            If Not Item.Tag Is Nothing AndAlso CType(Item.Tag, Integer) = MenuConstants Then
                Return Item
            End If
        Next
        Return Nothing
    End Function
End Class
#End If

End Namespace
