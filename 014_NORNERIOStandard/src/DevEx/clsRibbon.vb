' Builds a DevExpress ribbon from code and finds its parts again later, using the RibbonControl
' passed to the constructor. Pages go into the ribbon's Pages collection. Buttons, drop buttons,
' menu entries, galleries and headers go into its Items, and a link to each is added to a group,
' the application menu or a popup menu. Each item gets a clsRibbonTag with its menu constant and
' help context, and its Id is set to the same menu constant. GetButton, GetDropButton,
' GetBarEditItem and the ButtonIs properties find items by that number, and GetMenuConstants reads
' it back when an item is clicked. Groups have no Id set, so GetGroup finds them through their
' tag. The style menus fill drop buttons with check entries whose ids are eStyles values, which
' GetRibbonStyle maps to a SkinStyle and SetSkinStyleSVG applies as a skin palette;
' AddDropDownMenu must run before AddDropDownMenuItem, because both use the menu held in
' _DropDownMenu.
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.LookAndFeel
Imports DevExpress.LookAndFeel.SkinSvgPalette
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Helpers
Imports DevExpress.XtraBars.Ribbon


Namespace DevEx
	Partial Public Class clsRibbon

		''' <summary>
		''' Supplies the 16 and 32 pixel images chosen by the eIcons16 and eIcons32 values.
		''' </summary>
		Private _Res As New clsRessourcen
		Private _superToolTip As SuperToolTip
		''' <summary>
		''' Set once by the constructor and read by every Add and Get member. Pages, items, managers
		''' and the application menu all come from this one ribbon. The lookups search its whole
		''' Items collection, so they also see items that other code added to the same ribbon.
		''' </summary>
		Private _RibbonControl As RibbonControl
		''' <summary>
		''' Holds the menu made by the latest AddDropDownMenu call and is the only target of
		''' AddDropDownMenuItem. It is Nothing until AddDropDownMenu has run.
		''' </summary>
		Private _DropDownMenu As PopupMenu

		''' <summary>
		''' These are the German F1 hints in the third tooltip line. The long form is used alone,
		''' and the form starting with " / " is appended after a shortcut text.
		''' </summary>
		Private Const cHelpInfo As String = "Taste F1 drücken, um die Hilfe aufzurufen"
		Private Const cHelpInfoEx As String = " / F1 drücken, um die Hilfe aufzurufen"

		''' <summary>
		''' All items, pages and menus created by this instance are added to this ribbon and use its
		''' Manager.
		''' </summary>
		Sub New(ByRef RibbonControl As RibbonControl)
			' Later calls read and change this same ribbon object. ByRef would only let the
			' constructor reassign the caller's variable, and it never does.
			_RibbonControl = RibbonControl
		End Sub


		''' <summary>
		''' An empty Text, or Nothing, which VB compares equal to "", yields Nothing and no page is
		''' created.
		''' </summary>
		Private Function CreateTab(Text As String,
								   Optional Tag As Object = Nothing,
								   Optional Name As String = "",
								   Optional KeyTip As String = "",
								   Optional AccessibleDescription As String = "",
								   Optional AccessibleName As String = "",
								   Optional AccessibleRole As System.Windows.Forms.AccessibleRole = Windows.Forms.AccessibleRole.Default,
								   Optional Visible As Boolean = True
								   ) As RibbonPage

			' A text made only of spaces is not equal to "" and still creates a page with a blank
			' caption.
			If Text = "" Then
				Return Nothing
			End If

			Dim RibbonTab As RibbonPage

			RibbonTab = New RibbonPage
			' Every property is copied from the parameters without checks. With the defaults,
			' CreateTab("Start") gives a visible page with the caption "Start", an empty Name and
			' an empty key tip. The page belongs to no ribbon yet.
			With RibbonTab
				.Text = Text
				.Tag = Tag
				.AccessibleDescription = AccessibleDescription
				.AccessibleName = AccessibleName
				.AccessibleRole = AccessibleRole
				.Name = Name
				.Visible = Visible
				.KeyTip = KeyTip
			End With

			Return RibbonTab

		End Function

		Public Function AddTab(Text As String,
													Optional Tag As Object = Nothing,
													Optional Name As String = "",
													Optional KeyTip As String = "",
								   Optional AccessibleDescription As String = "",
								   Optional AccessibleName As String = "",
								   Optional AccessibleRole As System.Windows.Forms.AccessibleRole = Windows.Forms.AccessibleRole.Default,
								   Optional Visible As Boolean = True
								   ) As RibbonPage

			' All arguments are passed on unchanged, so the empty-text rule of CreateTab applies
			' here too. AddTab("") returns Nothing and leaves the ribbon's Pages as they were.
			Dim RibbonTab As RibbonPage = CreateTab(Text, Tag, Name, KeyTip, AccessibleDescription, AccessibleName, AccessibleRole, Visible)

			' When CreateTab returns Nothing, nothing is added to the ribbon and the caller
			' receives Nothing.
			If RibbonTab IsNot Nothing Then

				' Pages.Add appends, so tabs appear in the order of the AddTab calls, and GetGroup
				' later walks the pages in that same order.
				_RibbonControl.Pages.Add(RibbonTab)

				Return RibbonTab

			Else

				Return Nothing

			End If

		End Function

		''' <summary>
		''' The group id is stored only in the tag, where GetGroup looks for it. Name and
		''' AccessibleName reuse Text, so two groups with the same text share a Name.
		''' </summary>
		Public Function AddGroup(ByRef RibbonTab As RibbonPage, Text As String, MenuConstants As Integer, Optional AccessibleDescription As String = "", Optional Visible As Boolean = True) As RibbonPageGroup

			' Example: AddGroup(page, "Datei", 10) gives a group with the caption and Name "Datei"
			' whose tag holds 10, so GetGroup(10) and GroupIsVisible(10) find it.
			Dim oGroup As New RibbonPageGroup()
			' Only MenuConstants is set on the group's tag. No help context is stored for groups,
			' and no Id is set, which is why GetGroup has to read the tag.
			Dim oTag As New clsRibbonTag With {.MenuConstants = MenuConstants}

			With oGroup
				.Text = Text
				.Tag = oTag
				.AccessibleDescription = AccessibleDescription
				.AccessibleName = Text
				.AccessibleRole = AccessibleRole.Grouping
                ' Text is used as it is, so a caption with a line break keeps that break in the
                ' Name too. Item Names are different: the Create methods replace vbNewLine with a
                ' space.
                .Name = Text
                .Visible = Visible
            End With

			' RibbonTab must not be Nothing, for example the result of AddTab with an empty text,
			' or reading Groups fails on a null reference.
			RibbonTab.Groups.Add(oGroup)

			' The group is returned so that callers can add buttons, drop buttons and galleries to
			' it with the AddBig, AddSmall and AddGalleryBar methods.
			Return oGroup

		End Function

		''' <summary>
		''' Builds a BarSubItem, an item that holds its own list of links, and links it into a
		''' group. AddBigDropButton calls it with RibbonItemStyles.Large. The steps follow
		''' CreateButton, except that a sub item gets no ButtonStyle and ShowItemShortcut is not
		''' set.
		''' </summary>
		Private Function CreateDropButton(ByRef oGroup As RibbonPageGroup, RibbonStyle As RibbonItemStyles, Text As String, MenuConstants As Integer, HelpContext As Integer, ImageEnum16 As eIcons16, ImageEnum32 As eIcons32,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As BarSubItem

			' A BarSubItem keeps its own ItemLinks, which the BarSubItem overload of
			' AddDropMenuItem fills with entries. A BarButtonItem has no such list and needs a
			' popup menu for its entries.
			Dim oItem As New BarSubItem()
			Dim oTag As New clsRibbonTag

			oTag.MenuConstants = MenuConstants
			' HelpContext decides whether AddToolTip adds the F1 hint. A value of 0 or less adds
			' none, and it is also stored in the tag.
			oTag.HelpContext = HelpContext

			With oItem
				' Name and accessible name use spaces for line breaks. Caption keeps them, so a
				' two-line caption such as "Anwendungs-" & vbNewLine & "Design" wraps on a large
				' button. Text must not be Nothing, or Replace throws.
				.Name = Text.Replace(vbNewLine, " ")
				.Caption = Text
				.Tag = oTag
				' The item Id is set to the menu constant so that GetButton, GetDropButton and
				' GetBarEditItem can find the item by that number. These lookups return the first
				' match in Items, so two items with the same constant cannot be told apart.
				.Id = MenuConstants

				' RibbonItemStyles is a flags enum. Only the listed single values pick an image.
				' Any combined value matches no case and leaves the item without an image.
				Select Case RibbonStyle
					Case RibbonItemStyles.SmallWithText, RibbonItemStyles.SmallWithoutText
						.ImageOptions.Image = _Res.GetImage(ImageEnum16)
					Case RibbonItemStyles.Default, RibbonItemStyles.Large, RibbonItemStyles.All
						' Example: Large, which AddBigDropButton passes, takes this branch and
						' loads the eIcons32 image. SmallWithText would load the eIcons16 image
						' instead.
						.ImageOptions.Image = _Res.GetImage(ImageEnum32)
				End Select

				.RibbonStyle = RibbonStyle

				' An omitted ShortcutKeys arrives as Keys.None, which equals Nothing, so no
				' shortcut is assigned.
				If Not ShortcutKeys = Nothing Then
					' BarShortcut takes the whole Keys value including its modifier bits, so
					' Keys.Control Or Keys.O becomes one Ctrl+O shortcut.
					.ItemShortcut = New BarShortcut(ShortcutKeys)
				End If

				' AccessibleDescription defaults to "", so leaving it out is fine, but passing
				' Nothing explicitly makes Replace throw.
				.AccessibleDescription = AccessibleDescription.Replace(vbNewLine, " ")
				' The accessible name is built from Text with the same line-break replacement as
				' Name, so "Anwendungs-" & vbNewLine & "Design" becomes "Anwendungs- Design".
				.AccessibleName = Text.Replace(vbNewLine, " ")
				.AccessibleRole = Windows.Forms.AccessibleRole.MenuItem

				.Enabled = Enabled
				.Visibility = Visibility

			End With

			' AddToolTip recognises the BarSubItem by its type and sets its SuperTip. The
			' accessible description becomes the second tooltip line, so the same text reaches
			' screen readers and the tooltip.
			AddToolTip(oItem, Text, HelpContext, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys)


			If ClickHandler IsNot Nothing Then
				' GetMenuConstants returns 0 for a click on a BarSubItem, so a handler shared with
				' other items cannot read this item's constant through that method.
				AddHandler oItem.ItemClick, ClickHandler
			End If

			' The item is registered in the ribbon's Items before a link to it is placed in the
			' group. The id lookups search that Items collection, not the group links.
			_RibbonControl.Items.Add(oItem)

            Dim link As BarSubItemLink = oGroup.ItemLinks.Add(oItem)
            ' The key tip belongs to the link, not the item. The default "" sets an empty key tip.
            link.KeyTip = KeyTip

            ' The item is returned rather than the link, so callers can pass it to the BarSubItem
            ' overload of AddDropMenuItem to fill its menu.
            Return oItem
        End Function

		''' <summary>
		''' Builds a BarButtonItem and links it into a group. AddBigButton, AddBigDropDownButton,
		''' AddSmallButton and AddSmallDropDownButton differ only in the ButtonStyle and RibbonStyle
		''' they pass. The order is configure, build the tooltip, attach the handler, register the
		''' item in the ribbon's Items, then link it into the group.
		''' </summary>
		Private Function CreateButton(ByRef oGroup As RibbonPageGroup, ButtonStyle As BarButtonStyle, RibbonStyle As RibbonItemStyles, Text As String, MenuConstants As Integer, HelpContext As Integer, ImageEnum16 As eIcons16, ImageEnum32 As eIcons32,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As BarButtonItem

			Dim oItem As New BarButtonItem()
			Dim oTag As New clsRibbonTag

			' GetMenuConstants reads this value back from the tag when the button is clicked, so
			' one click handler shared by many buttons can tell them apart by it.
			oTag.MenuConstants = MenuConstants
			oTag.HelpContext = HelpContext

			With oItem
				.Name = Text.Replace(vbNewLine, " ")
				.Caption = Text
				.Tag = oTag
				' Example: AddBigButton(group, "Speichern", 120, 5, ...) makes GetButton(120)
				' return this item, as long as no item with Id 120 was registered in Items before
				' it.
				.Id = MenuConstants


				Select Case RibbonStyle
					Case RibbonItemStyles.SmallWithText, RibbonItemStyles.SmallWithoutText
						.ImageOptions.Image = _Res.GetImage(ImageEnum16)
					Case RibbonItemStyles.Default, RibbonItemStyles.Large, RibbonItemStyles.All
						' AddBigButton and AddBigDropDownButton pass Large and take this branch.
						' AddSmallButton and AddSmallDropDownButton pass SmallWithText and take
						' the 16 pixel branch above.
						.ImageOptions.Image = _Res.GetImage(ImageEnum32)
				End Select

				' Default gives a plain push button and DropDown adds a drop-down arrow. Check is
				' what the ButtonIsChecked setter switches to so that Down shows.
				.ButtonStyle = ButtonStyle
				.RibbonStyle = RibbonStyle

				' Only buttons placed in a group also display their shortcut text on the item.
				If Not ShortcutKeys = Nothing Then
					.ItemShortcut = New BarShortcut(ShortcutKeys)
					' DefaultBoolean.True explicitly asks the item to show the shortcut text,
					' instead of leaving that to the default.
					.ShowItemShortcut = DefaultBoolean.True
				End If

				.AccessibleDescription = AccessibleDescription.Replace(vbNewLine, " ")
				.AccessibleName = Text.Replace(vbNewLine, " ")
				.AccessibleRole = Windows.Forms.AccessibleRole.MenuItem

				.Enabled = Enabled
				.Visibility = Visibility

			End With

			' AddToolTip finds a BarButtonItem here and sets its SuperTip. With HelpContext 0 and
			' no shortcut, the tip has only the title and the description line.
			AddToolTip(oItem, Text, HelpContext, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys)


			If ClickHandler IsNot Nothing Then
				' If ClickHandler is Nothing, no handler is attached here, and clicks reach only
				' handlers attached elsewhere.
				AddHandler oItem.ItemClick, ClickHandler
			End If

			' Registering the button in Items is what lets GetButton, ButtonIsChecked,
			' ButtonIsEnabled and ButtonIsVisible find it by Id. The group link alone is not
			' searched.
			_RibbonControl.Items.Add(oItem)

            Dim link As BarButtonItemLink = oGroup.ItemLinks.Add(oItem)
            ' The key tip is set on the group link, so it applies when key tips are shown for this
            ' group.
            link.KeyTip = KeyTip

            Return oItem
        End Function

		''' <summary>
		''' Application-menu counterpart of the group CreateButton. The item is built the same way,
		''' but ShowItemShortcut is not set and the link is added to the ApplicationMenu.
		''' AddApplicationButton calls it with RibbonItemStyles.Large.
		''' </summary>
		Private Function CreateButton(ByRef appMenu As Ribbon.ApplicationMenu, ButtonStyle As BarButtonStyle, RibbonStyle As RibbonItemStyles, Text As String, MenuConstants As Integer, HelpContext As Integer, ImageEnum16 As eIcons16, ImageEnum32 As eIcons32,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As BarButtonItem

			Dim oItem As New BarButtonItem()
			Dim oTag As New clsRibbonTag

			oTag.MenuConstants = MenuConstants
			oTag.HelpContext = HelpContext

			With oItem
				.Name = Text.Replace(vbNewLine, " ")
				.Caption = Text
				.Tag = oTag
				.Id = MenuConstants

				Select Case RibbonStyle
					Case RibbonItemStyles.SmallWithText, RibbonItemStyles.SmallWithoutText
						.ImageOptions.Image = _Res.GetImage(ImageEnum16)
					Case RibbonItemStyles.Default, RibbonItemStyles.Large, RibbonItemStyles.All
						.ImageOptions.Image = _Res.GetImage(ImageEnum32)
				End Select

				.ButtonStyle = ButtonStyle
				.RibbonStyle = RibbonStyle

				If Not ShortcutKeys = Nothing Then
					' Only the shortcut is assigned. ShowItemShortcut keeps its default here,
					' unlike the group overload.
					.ItemShortcut = New BarShortcut(ShortcutKeys)
				End If

				.AccessibleDescription = AccessibleDescription.Replace(vbNewLine, " ")
				.AccessibleName = Text.Replace(vbNewLine, " ")
				.AccessibleRole = Windows.Forms.AccessibleRole.MenuItem

				.Enabled = Enabled
				.Visibility = Visibility

			End With

			AddToolTip(oItem, Text, HelpContext, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys)


			If ClickHandler IsNot Nothing Then
				AddHandler oItem.ItemClick, ClickHandler
			End If

			' The item goes into the ribbon's Items even though it is linked into the application
			' menu, so the id lookups also find application menu buttons.
			_RibbonControl.Items.Add(oItem)

            ' appMenu must not be Nothing, so callers normally pass the menu returned by
            ' AddApplicationMenu.
            Dim link As BarButtonItemLink = appMenu.ItemLinks.Add(oItem)
            link.KeyTip = KeyTip

            Return oItem
        End Function

		''' <summary>
		''' Application-menu counterpart of the group CreateDropButton. The AddBigDropButton
		''' overload for ApplicationMenu calls it, and so the application-menu AddStyleMenu uses it
		''' to hold its skin entries.
		''' </summary>
		Private Function CreateDropButton(ByRef appMenu As Ribbon.ApplicationMenu, RibbonStyle As RibbonItemStyles, Text As String, MenuConstants As Integer, HelpContext As Integer, ImageEnum16 As eIcons16, ImageEnum32 As eIcons32,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As BarSubItem

			Dim oItem As New BarSubItem()
			Dim oTag As New clsRibbonTag

			oTag.MenuConstants = MenuConstants
			oTag.HelpContext = HelpContext

			With oItem
				.Name = Text.Replace(vbNewLine, " ")
				.Caption = Text
				.Tag = oTag
				.Id = MenuConstants

				Select Case RibbonStyle
					Case RibbonItemStyles.SmallWithText, RibbonItemStyles.SmallWithoutText
						.ImageOptions.Image = _Res.GetImage(ImageEnum16)
					Case RibbonItemStyles.Default, RibbonItemStyles.Large, RibbonItemStyles.All
						.ImageOptions.Image = _Res.GetImage(ImageEnum32)
				End Select

				.RibbonStyle = RibbonStyle

				If Not ShortcutKeys = Nothing Then
					.ItemShortcut = New BarShortcut(ShortcutKeys)
				End If

				.AccessibleDescription = AccessibleDescription.Replace(vbNewLine, " ")
				.AccessibleName = Text.Replace(vbNewLine, " ")
				.AccessibleRole = Windows.Forms.AccessibleRole.MenuItem

				.Enabled = Enabled
				.Visibility = Visibility

			End With

			AddToolTip(oItem, Text, HelpContext, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys)

			If ClickHandler IsNot Nothing Then
				AddHandler oItem.ItemClick, ClickHandler
			End If

			_RibbonControl.Items.Add(oItem)

            ' The sub item's entries are added later through its own ItemLinks, separate from the
            ' application menu's links.
            Dim link As BarSubItemLink = appMenu.ItemLinks.Add(oItem)
            link.KeyTip = KeyTip

            Return oItem
        End Function

		''' <summary>
		''' Omitted image enums arrive as their zero value and are still passed on to GetImage.
		''' </summary>
		Public Function AddBigButton(ByRef oGroup As RibbonPageGroup, Text As String, MenuConstants As Integer, HelpContext As Integer, Optional ImageEnum16 As eIcons16 = Nothing, Optional ImageEnum32 As eIcons32 = Nothing,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As BarButtonItem

			' BarButtonStyle.Default and RibbonItemStyles.Large give a plain large button with the
			' 32 pixel image.
			Return CreateButton(oGroup, BarButtonStyle.Default, RibbonItemStyles.Large, Text, MenuConstants, HelpContext, ImageEnum16, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys, KeyTip, Visibility, Enabled, ClickHandler)

		End Function

		''' <summary>
		''' Makes a large button with DropDown style. Unlike AddSmallDropDownButton, it does not set
		''' ActAsDropDown, so clicking the main part raises ItemClick, while the arrow opens the
		''' DropDownControl that the BarButtonItem overload of AddDropMenuItem creates.
		''' </summary>
		Public Function AddBigDropDownButton(ByRef oGroup As RibbonPageGroup, Text As String, MenuConstants As Integer, HelpContext As Integer, ImageEnum16 As eIcons16, ImageEnum32 As eIcons32,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As BarButtonItem

			Return CreateButton(oGroup, BarButtonStyle.DropDown, RibbonItemStyles.Large, Text, MenuConstants, HelpContext, ImageEnum16, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys, KeyTip, Visibility, Enabled, ClickHandler)

		End Function

		''' <summary>
		''' Returns a BarSubItem, not a BarButtonItem. Fill it with the BarSubItem overload of
		''' AddDropMenuItem, and find it later with GetDropButton, because GetButton returns Nothing
		''' for it.
		''' </summary>
		Public Function AddBigDropButton(ByRef oGroup As RibbonPageGroup, Text As String, MenuConstants As Integer, HelpContext As Integer, ImageEnum16 As eIcons16, ImageEnum32 As eIcons32,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As BarSubItem

			Return CreateDropButton(oGroup, RibbonItemStyles.Large, Text, MenuConstants, HelpContext, ImageEnum16, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys, KeyTip, Visibility, Enabled, ClickHandler)

		End Function

		' Variante für Kopfmenüs
		Public Function AddBigDropButton(ByRef appMenu As DevExpress.XtraBars.Ribbon.ApplicationMenu, Text As String, MenuConstants As Integer, HelpContext As Integer, ImageEnum16 As eIcons16, ImageEnum32 As eIcons32,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As BarSubItem

			' Used by the application-menu AddStyleMenu. The group overload above is used by the
			' group AddStyleMenu and by AddStyleMenuSVGSkins.
			Return CreateDropButton(appMenu, RibbonItemStyles.Large, Text, MenuConstants, HelpContext, ImageEnum16, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys, KeyTip, Visibility, Enabled, ClickHandler)

		End Function


		''' <summary>
		''' The tooltip image is always the 32 pixel one, whatever the item size. Its title line
		''' shows the caption with line breaks replaced by spaces.
		''' </summary>
		Private Sub AddToolTip(component As System.ComponentModel.Component, Text As String, HelpContext As Integer, ImageEnum As eIcons32, Optional AccessibleDescription As String = "", Optional AccessibleName As String = "", Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing)

			' Only BarButtonItem and BarSubItem are tested for, and the tip is assigned through
			' whichever variable matched. For a component that is neither type, nor derived from
			' one, the tip is built but not assigned.
			Dim btn As BarButtonItem = Nothing
			Dim dropButton As BarSubItem = Nothing

			If TypeOf (component) Is BarButtonItem Then
				' Implicit conversion from Component; the TypeOf test just above ensures that the
				' cast succeeds.
				btn = component
			End If

			If TypeOf (component) Is BarSubItem Then
				dropButton = component
			End If

			' A new SuperToolTip is built on each call, so calling AddToolTip again for an item
			' replaces its tip instead of adding lines to it.
			Dim superTip As New SuperToolTip()

			' Set the tooltip's title and image. 
			Dim titleItem1 As New ToolTipTitleItem()
			' Example: "Anwendungs-" & vbNewLine & "Design" becomes the title "Anwendungs-
			' Design".
			titleItem1.Text = Text.Replace(vbNewLine, " ")

			Dim titleItem2 As New ToolTipItem()
			titleItem2.Text = AccessibleDescription
			' The description line always carries the large image. If the description is empty,
			' the line is still added and shows just the image.
			titleItem2.ImageOptions.Image = _Res.GetImage(ImageEnum)

			' The separator is created on every call, but it is added only together with the third
			' line below.
			Dim separator As New ToolTipSeparatorItem()

			Dim titleItem3 As New ToolTipTitleItem()
			titleItem3.Text = GetShortcutDisplayText(ShortcutKeys)
			' The indent sets the shortcut and help line apart from the title at the top of the
			' tip.
			titleItem3.LeftIndent = 10

			' With no shortcut text, the third line is the full F1 hint or empty. With a shortcut,
			' the short suffix is appended. Example: Ctrl+S with HelpContext 12 gives "Strg+S / F1
			' drücken, um die Hilfe aufzurufen". HelpContext 0 or below never adds an F1 hint.
			If titleItem3.Text = "" Then
				titleItem3.Text = If(HelpContext > 0, cHelpInfo, "")
			Else
				titleItem3.Text += If(HelpContext > 0, cHelpInfoEx, "")
			End If

			' The colour is set before the check below, so it is also applied to a line that is
			' then left out.
			titleItem3.Appearance.ForeColor = System.Drawing.Color.DarkSlateGray

			superTip.Items.Add(titleItem1)
			superTip.Items.Add(titleItem2)

			' The separator and third line are added only when there is text for them, so an item
			' with no shortcut and no help context shows just the title and description.
			If Not titleItem3.Text = "" Then
				superTip.Items.Add(separator)
				superTip.Items.Add(titleItem3)
			End If

			' Assign the super tooltip to the BarButtonItem.
			If btn IsNot Nothing Then
				' BarButtonItem and BarSubItem both expose SuperTip, but they do not share a
				' variable here, so each is assigned separately.
				btn.SuperTip = superTip
			End If

			If dropButton IsNot Nothing Then
				dropButton.SuperTip = superTip
			End If

		End Sub

		''' <summary>
		''' SmallWithText makes CreateButton load the 16 pixel image. The 32 pixel enum is still
		''' needed, because AddToolTip always shows that image.
		''' </summary>
		Public Function AddSmallButton(ByRef oGroup As RibbonPageGroup, Text As String, MenuConstants As Integer, HelpContext As Integer, ImageEnum16 As eIcons16, ImageEnum32 As eIcons32,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As BarButtonItem

			Return CreateButton(oGroup, BarButtonStyle.Default, RibbonItemStyles.SmallWithText, Text, MenuConstants, HelpContext, ImageEnum16, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys, KeyTip, Visibility, Enabled, ClickHandler)

		End Function

		Public Function AddSmallDropDownButton(ByRef oGroup As RibbonPageGroup, Text As String, MenuConstants As Integer, HelpContext As Integer, ImageEnum16 As eIcons16, ImageEnum32 As eIcons32,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As BarButtonItem

			' DropDown style and SmallWithText give a small button with an arrow, and its entries
			' come from the BarButtonItem overload of AddDropMenuItem.
			Dim btn As BarButtonItem = CreateButton(oGroup, BarButtonStyle.DropDown, RibbonItemStyles.SmallWithText, Text, MenuConstants, HelpContext, ImageEnum16, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys, KeyTip, Visibility, Enabled, ClickHandler)

			' ActAsDropDown makes a click open the drop-down instead of running the button action.
			' The AddDropMenuItem overload for BarButtonItem supplies the menu.
			btn.ActAsDropDown = True

			' The button is returned so that AddDropMenuItem can create its popup menu on the
			' first entry.
			Return btn

		End Function

		''' <summary>
		''' Replaces the menu that AddDropDownMenuItem fills. Items added afterwards go to this new
		''' menu, and earlier menus are no longer reachable through this class. This method must be
		''' called before AddDropDownMenuItem, or that call fails on a null menu.
		''' </summary>
		Public Function AddDropDownMenu() As PopupMenu

			_DropDownMenu = New PopupMenu
			' The menu uses the ribbon's manager, the same manager that AddDropDownMenuItem gives
			' each entry, so the items and the menu belong together.
			_DropDownMenu.Manager = _RibbonControl.Manager

			' The menu is not attached to any item here. The caller decides where it opens, for
			' example by setting it as a button's DropDownControl.
			Return _DropDownMenu

		End Function

		''' <summary>
		''' Adds to the menu from the most recent AddDropDownMenu call. The item gets the ribbon's
		''' manager and is also registered in the ribbon's Items, so the id lookups find it.
		''' </summary>
		Public Function AddDropDownMenuItem(Text As String, MenuConstants As Integer, HelpContext As Integer, ImageEnum16 As eIcons16,
									   Optional AccessibleDescription As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
										Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional Checked As Boolean = False,
								   Optional Separator As Boolean = False,
										Optional ButtonStyle As BarButtonStyle = BarButtonStyle.Default,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As PopupMenu

			' This constructor sets the manager and the caption at once. Unlike in CreateButton,
			' no Name is set, and the caption keeps any line breaks.
			Dim oItem As New BarButtonItem(_RibbonControl.Manager, Text)
			Dim oTag As New clsRibbonTag

			oTag.MenuConstants = MenuConstants
			oTag.HelpContext = HelpContext

			With oItem
				.Id = MenuConstants
				.Tag = oTag
				' The description is stored as given, with no line-break replacement. No SuperTip
				' is built for menu entries, so the description is not shown as a tooltip.
				.AccessibleDescription = AccessibleDescription
				.AccessibleName = Text
				.AccessibleRole = Windows.Forms.AccessibleRole.MenuItem
				If Not ShortcutKeys = Nothing Then
					.ItemShortcut = New BarShortcut(ShortcutKeys)
				End If
				' Menu entries always use the 16 pixel image, with no style choice as for ribbon
				' buttons. The style menus pass eIcons16.Blank.
				.ImageOptions.Image = _Res.GetImage(ImageEnum16)
				.Visibility = Visibility
				.ButtonStyle = ButtonStyle
				' Down shows the item as pressed. It has a visible effect for items created with
				' BarButtonStyle.Check, as the style menus do.
				.Down = Checked
				.Enabled = Enabled
			End With

            If ClickHandler IsNot Nothing Then
                AddHandler oItem.ItemClick, ClickHandler
            End If

            ' Entries are registered in Items as well as linked into the menu, so
            ' GetButton(MenuConstants) finds them and ButtonIsChecked can tick them.
            _RibbonControl.Items.Add(oItem)

			' Fails on a null reference if AddDropDownMenu was never called. Otherwise each entry
			' goes to the menu that the latest AddDropDownMenu call created.
			Dim link As BarButtonItemLink = _DropDownMenu.ItemLinks.Add(oItem)
			link.KeyTip = KeyTip
			' BeginGroup draws a separator above this item, which starts a new section in the
			' menu.
			link.BeginGroup = Separator

            ' The menu is returned rather than the item.
            Return _DropDownMenu

        End Function

		''' <summary>
		''' Adds an entry to a BarSubItem such as the one AddBigDropButton returns. The entry is
		''' linked straight into the sub item's own ItemLinks, so no popup menu is needed, unlike in
		''' the BarButtonItem overload.
		''' </summary>
		Public Function AddDropMenuItem(ByRef DropButton As DevExpress.XtraBars.BarSubItem, Text As String, MenuConstants As Integer, HelpContext As Integer, ImageEnum16 As eIcons16,
									   Optional AccessibleDescription As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
										Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional Checked As Boolean = False,
								   Optional Separator As Boolean = False,
										Optional ButtonStyle As BarButtonStyle = BarButtonStyle.Default,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As BarButtonItem

			' Drop menu items carry the same Id and tag layout as the buttons, so GetMenuConstants
			' and GetButton work for them as well.
			Dim oItem As New BarButtonItem(_RibbonControl.Manager, Text)
			Dim oTag As New clsRibbonTag

			oTag.MenuConstants = MenuConstants
			oTag.HelpContext = HelpContext

			With oItem
				.Id = MenuConstants
				.Tag = oTag
				.AccessibleDescription = AccessibleDescription
				.AccessibleName = Text
				.AccessibleRole = Windows.Forms.AccessibleRole.MenuItem
				If Not ShortcutKeys = Nothing Then
					.ItemShortcut = New BarShortcut(ShortcutKeys)
				End If
				.ImageOptions.Image = _Res.GetImage(ImageEnum16)
				.Visibility = Visibility
				.ButtonStyle = ButtonStyle
				' Example: the style menus pass Checked False with ButtonStyle Check, so each
				' entry starts unticked, and a handler can tick the chosen one with
				' ButtonIsChecked(id) = True.
				.Down = Checked
				.Enabled = Enabled
			End With

            If ClickHandler IsNot Nothing Then
                AddHandler oItem.ItemClick, ClickHandler
            End If

            _RibbonControl.Items.Add(oItem)

            ' DropButton must not be Nothing. Entries appear in the order they are added, and
            ' Separator True puts a dividing line above that entry.
            Dim link As BarButtonItemLink = DropButton.ItemLinks.Add(oItem)
            link.KeyTip = KeyTip
            link.BeginGroup = Separator

            ' The new entry is returned, not the sub item, so the caller can change it further.
            ' The menu remains reachable through DropButton.
            Return oItem
        End Function

        ''' <summary>
        ''' Adds an entry to a drop-down BarButtonItem such as AddSmallDropDownButton or
        ''' AddBigDropDownButton returns. A BarButtonItem has no ItemLinks of its own, so its
        ''' entries are placed in a PopupMenu held in its DropDownControl.
        ''' </summary>
        Public Function AddDropMenuItem(ByRef SmallDropButton As DevExpress.XtraBars.BarButtonItem, Text As String, MenuConstants As Integer, HelpContext As Integer, ImageEnum16 As eIcons16,
									   Optional AccessibleDescription As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
										Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional Checked As Boolean = False,
								   Optional Separator As Boolean = False,
										Optional ButtonStyle As BarButtonStyle = BarButtonStyle.Default,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As BarButtonItem

            Dim oItem As New BarButtonItem(_RibbonControl.Manager, Text)
            Dim oTag As New clsRibbonTag

            oTag.MenuConstants = MenuConstants
            oTag.HelpContext = HelpContext

            With oItem
                .Id = MenuConstants
                .Tag = oTag
                .AccessibleDescription = AccessibleDescription
                .AccessibleName = Text
                .AccessibleRole = Windows.Forms.AccessibleRole.MenuItem
                If Not ShortcutKeys = Nothing Then
                    .ItemShortcut = New BarShortcut(ShortcutKeys)
                End If
                .ImageOptions.Image = _Res.GetImage(ImageEnum16)
                .Visibility = Visibility
                .ButtonStyle = ButtonStyle
                .Down = Checked
                .Enabled = Enabled
            End With

            If ClickHandler IsNot Nothing Then
                AddHandler oItem.ItemClick, ClickHandler
            End If

            _RibbonControl.Items.Add(oItem)

            ' The popup menu is created on the first item and reused for later ones. A
            ' DropDownControl set elsewhere must be a PopupMenu, or the CType below throws.
            If SmallDropButton.DropDownControl Is Nothing Then
                Dim popMenu As New PopupMenu
                popMenu.Manager = _RibbonControl.Manager
                ' The popup gets the ribbon's manager, as in AddDropDownMenu, and from now on it
                ' stays the button's DropDownControl for later entries.
                SmallDropButton.DropDownControl = popMenu
            End If

            ' Example: the first call creates the menu and adds entry A; a second call skips the
            ' If, finds the same PopupMenu and adds entry B below A.
            Dim DropDownMenu As PopupMenu = CType(SmallDropButton.DropDownControl, PopupMenu)
            Dim link As BarButtonItemLink = DropDownMenu.ItemLinks.Add(oItem)
            link.KeyTip = KeyTip
            link.BeginGroup = Separator

            Return oItem
        End Function

        ''' <summary>
        ''' All parameters are optional. MenuConstants defaults to 0, so galleries added without one
        ''' share Id 0 and cannot be told apart by GetButton.
        ''' </summary>
        Public Function AddGalleryBar(ByRef oGroup As RibbonPageGroup, Optional ButtonStyle As BarButtonStyle = BarButtonStyle.Default, Optional RibbonStyle As RibbonItemStyles = RibbonItemStyles.Default, Optional Text As String = "", Optional MenuConstants As Integer = Nothing, Optional HelpContext As Integer = Nothing, Optional ImageEnum16 As eIcons16 = Nothing, Optional ImageEnum32 As eIcons32 = Nothing,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As RibbonGalleryBarItem

			Dim oItem As New RibbonGalleryBarItem()
			Dim oTag As New clsRibbonTag

			oTag.MenuConstants = MenuConstants
			oTag.HelpContext = HelpContext

			With oItem
				' Text defaults to "", which gives an empty Name and caption. Replace works on "",
				' but an explicit Nothing makes it throw.
				.Name = Text.Replace(vbNewLine, " ")
				.Caption = Text
				.Tag = oTag
				.Id = MenuConstants


				Select Case RibbonStyle
					Case RibbonItemStyles.SmallWithText, RibbonItemStyles.SmallWithoutText
						.ImageOptions.Image = _Res.GetImage(ImageEnum16)
					Case RibbonItemStyles.Default, RibbonItemStyles.Large, RibbonItemStyles.All
						' RibbonStyle defaults to Default, so a gallery added without a style
						' takes this 32 pixel branch.
						.ImageOptions.Image = _Res.GetImage(ImageEnum32)
				End Select

				.ButtonStyle = ButtonStyle
				.RibbonStyle = RibbonStyle

				If Not ShortcutKeys = Nothing Then
					.ItemShortcut = New BarShortcut(ShortcutKeys)
				End If

				.AccessibleDescription = AccessibleDescription.Replace(vbNewLine, " ")
				.AccessibleName = Text.Replace(vbNewLine, " ")
				.AccessibleRole = Windows.Forms.AccessibleRole.MenuItem

				.Enabled = Enabled
				.Visibility = Visibility

			End With

			AddToolTip(oItem, Text, HelpContext, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys)

			' The gallery is stored in Items under Id MenuConstants like the other items. With the
			' default constant 0, it shares that Id with the style-menu drop buttons.
			_RibbonControl.Items.Add(oItem)

			Dim link As BarButtonItemLink = oGroup.ItemLinks.Add(oItem)
			' The key tip sits on the group link, as for buttons.
			link.KeyTip = KeyTip

			' InitSkinGallery is called on the item after it has been added and linked, so the
			' gallery fills on an item that is already part of the ribbon.
			SkinHelper.InitSkinGallery(oItem, True)


			Return oItem
		End Function

		''' <summary>
		''' A header gives the application menu a title row. No click handler is attached, and
		''' GetMenuConstants returns 0 for it because it is not a BarButtonItem.
		''' </summary>
		Private Function CreateHeader(ByRef appMenu As Ribbon.ApplicationMenu, RibbonStyle As RibbonItemStyles, Text As String, MenuConstants As Integer, HelpContext As Integer, ImageEnum16 As eIcons16, ImageEnum32 As eIcons32,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True
							   ) As BarHeaderItem

			' Built like the other application-menu items. The same MenuConstants becomes the Id
			' and is kept in the tag, even though the header raises no click for a handler to
			' read.
			Dim oItem As New BarHeaderItem()
			Dim oTag As New clsRibbonTag

			oTag.MenuConstants = MenuConstants
			oTag.HelpContext = HelpContext

			With oItem
				.Name = Text.Replace(vbNewLine, " ")
				.Caption = Text
				.Tag = oTag
				.Id = MenuConstants

				Select Case RibbonStyle
					Case RibbonItemStyles.SmallWithText, RibbonItemStyles.SmallWithoutText
						.ImageOptions.Image = _Res.GetImage(ImageEnum16)
					Case RibbonItemStyles.Default, RibbonItemStyles.Large, RibbonItemStyles.All
						.ImageOptions.Image = _Res.GetImage(ImageEnum32)
				End Select

				.RibbonStyle = RibbonStyle

				If Not ShortcutKeys = Nothing Then
					.ItemShortcut = New BarShortcut(ShortcutKeys)
				End If

				.AccessibleDescription = AccessibleDescription.Replace(vbNewLine, " ")
				.AccessibleName = Text.Replace(vbNewLine, " ")
				.AccessibleRole = Windows.Forms.AccessibleRole.MenuItem

				.Enabled = Enabled
				.Visibility = Visibility

			End With

			' The header also gets the full tooltip, with its F1 hint when HelpContext is above 0.
			AddToolTip(oItem, Text, HelpContext, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys)

			_RibbonControl.Items.Add(oItem)

			' appMenu must not be Nothing. The header appears at the point in the menu where it is
			' added, so it should be added before the entries it heads.
			Dim link As BarHeaderItemLink = appMenu.ItemLinks.Add(oItem)
			link.KeyTip = KeyTip

			Return oItem

		End Function

		''' <summary>
		''' The new menu replaces any application menu already assigned to the ribbon. Items for it
		''' are added with the appMenu overloads.
		''' </summary>
		Public Function AddApplicationMenu() As Ribbon.ApplicationMenu

			Dim appMenu As New Ribbon.ApplicationMenu()
			' LargeImagesText draws each entry with a large image and its caption, which matches
			' the Large style and the 32 pixel image that the appMenu overloads use.
			appMenu.MenuDrawMode = MenuDrawMode.LargeImagesText
			' Assigning the menu here makes the application button open it. Calling
			' AddApplicationMenu twice leaves only the second menu attached, while items already
			' linked into the first stay in Items.
			_RibbonControl.ApplicationButtonDropDownControl = appMenu

			' Pass the returned menu to AddApplicationButton, AddApplicationHeader, the appMenu
			' AddBigDropButton or the appMenu AddStyleMenu.
			Return appMenu

		End Function

		Public Function AddApplicationButton(ByRef appMenu As Ribbon.ApplicationMenu, Text As String, MenuConstants As Integer, HelpContext As Integer, Optional ImageEnum16 As eIcons16 = Nothing, Optional ImageEnum32 As eIcons32 = Nothing,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True,
								   Optional ByRef ClickHandler As ItemClickEventHandler = Nothing
							   ) As BarButtonItem

			' The Large style picks the 32 pixel image, which fits the LargeImagesText draw mode
			' set in AddApplicationMenu.
			Dim btn As BarButtonItem = CreateButton(appMenu, BarButtonStyle.Default, RibbonItemStyles.Large, Text, MenuConstants, HelpContext, ImageEnum16, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys, KeyTip, Visibility, Enabled, ClickHandler)

			' Hint repeats the description for the application menu, which can show it next to the
			' caption.
			btn.Hint = AccessibleDescription

			Return btn

		End Function

		Public Function AddApplicationHeader(ByRef appMenu As Ribbon.ApplicationMenu, Text As String, MenuConstants As Integer, HelpContext As Integer, Optional ImageEnum16 As eIcons16 = Nothing, Optional ImageEnum32 As eIcons32 = Nothing,
									   Optional AccessibleDescription As String = "",
									   Optional AccessibleName As String = "",
									   Optional ShortcutKeys As System.Windows.Forms.Keys = Nothing,
								   Optional KeyTip As String = "",
								   Optional Visibility As BarItemVisibility = BarItemVisibility.Always,
								   Optional Enabled As Boolean = True
							   ) As BarHeaderItem

			' Headers take no click handler. MenuConstants still becomes the Id and is stored in
			' the tag, and HelpContext feeds the tooltip.
			Dim btn As BarHeaderItem = CreateHeader(appMenu, RibbonItemStyles.Large, Text, MenuConstants, HelpContext, ImageEnum16, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys, KeyTip, Visibility, Enabled)

			Return btn

		End Function

		Private Function GetShortcutDisplayText(shortcut As System.Windows.Forms.Keys) As String
			' Splits the key into its modifier bits and its key code, then builds German text in a
			' fixed order Strg, Umschalt, Alt. Example: Keys.Control Or Keys.Shift Or Keys.S gives
			' "Strg+Umschalt+S". Keys.None gives "", which makes AddToolTip fall back to the F1
			' hint or to no third line at all.
			Dim modifiers As System.Windows.Forms.Keys = shortcut And System.Windows.Forms.Keys.Modifiers
			' KeyCode masks off the modifier bits. For Keys.Control Or Keys.S, keycode is Keys.S
			' and modifiers is Keys.Control.
			Dim keycode As System.Windows.Forms.Keys = shortcut And System.Windows.Forms.Keys.KeyCode
			Dim text As String = ""
			If (modifiers And System.Windows.Forms.Keys.[Control]) = System.Windows.Forms.Keys.[Control] Then text += "Strg+"

			If (modifiers And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift Then text += "Umschalt+"

			' These three checks fix the order of the modifiers, whatever order the caller
			' combined them in, so Keys.Alt Or Keys.Control Or Keys.P still reads "Strg+Alt+P".
			If (modifiers And System.Windows.Forms.Keys.Alt) = System.Windows.Forms.Keys.Alt Then text += "Alt+"

			' Keys.None would render as the word "None", so it is removed to leave an empty text.
			' The paging keys get German names: Keys.PageDown shares its value with Keys.Next, so
			' either name comes out as "Bild runter".
			text += keycode.ToString().Replace("None", "").Replace("Next", "Bild runter").Replace("PageUp", "Bild hoch")

			' Other keys keep their enum names: Keys.D1 yields "D1" and Keys.F5 yields "F5". A
			' shortcut of Keys.Control alone yields "Strg+", because its key code None becomes
			' empty.
			Return text

		End Function

		''' <summary>
		''' Returns the menu constant stored in the clicked item's clsRibbonTag. The link is checked
		''' before the item. The result is 0 when e is Nothing or when the clicked item is not a
		''' BarButtonItem, such as a BarSubItem.
		''' </summary>
		Public Function GetMenuConstants(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) As Integer

			If e Is Nothing Then
				' Return Nothing in an Integer function gives 0, so callers cannot tell a missing
				' event from an item whose menu constant is 0, such as the style-menu drop
				' buttons.
				Return Nothing

			ElseIf TypeOf e.Link Is BarButtonItemLink Then
				' The constant comes from the item behind the link, which is the same item that
				' received the tag when it was created.
				Dim itemLink = TryCast(e.Link, BarButtonItemLink)
				' The Tag must be a clsRibbonTag. Any other Tag makes CType throw, and a missing
				' Tag leads to a null reference. Items created by this class always carry one.
				Dim oTag As clsRibbonTag = CType(itemLink.Item.Tag, clsRibbonTag)
				Return oTag.MenuConstants

			ElseIf TypeOf e.Item Is BarButtonItem Then
				' Reached when the link is not a BarButtonItemLink, or is Nothing, but the item is
				' a BarButtonItem.
				Dim itemLink = TryCast(e.Item, BarButtonItem)
				Dim oTag As clsRibbonTag = CType(itemLink.Tag, clsRibbonTag)
				Return oTag.MenuConstants

			Else
				' Any other item type ends here with 0, for example a BarSubItem or a header.
				Return Nothing

			End If

		End Function

		''' <summary>
		''' Reads the help context from ToolStrip items only. Ribbon items go to the final Return
		''' and yield 0. The Tag of a matching ToolStrip item must be a clsRibbonTag.
		''' </summary>
		Public Function GetHelpContext(sender As Object) As Integer

			Dim oTag As clsRibbonTag = Nothing

			' Each TryCast yields Nothing for other types, so the checks run in turn:
			' ToolStripMenuItem, then ToolStripButton, then ToolStripDropDownButton.
			Dim tsItm = TryCast(sender, ToolStripMenuItem)

			If tsItm IsNot Nothing Then
				' A ToolStrip item whose Tag is Nothing makes the next line fail on a null
				' reference. A Tag of another type makes CType throw.
				oTag = CType(tsItm.Tag, clsRibbonTag)
				Return oTag.HelpContext
			End If

			Dim tsBtn = TryCast(sender, System.Windows.Forms.ToolStripButton)

			If tsBtn IsNot Nothing Then
				oTag = CType(tsBtn.Tag, clsRibbonTag)
				Return oTag.HelpContext
			End If

			Dim tsCmb = TryCast(sender, System.Windows.Forms.ToolStripDropDownButton)

			If tsCmb IsNot Nothing Then
				oTag = CType(tsCmb.Tag, clsRibbonTag)
				Return oTag.HelpContext
			End If


			' Any other sender, including Nothing and every ribbon item, gets 0, because Return
			' Nothing in an Integer function yields 0.
			Return Nothing

		End Function

		''' <summary>
		''' These values are passed as MenuConstants, and therefore as item ids, for the entries of
		''' the style menus. A click handler can read them back through GetMenuConstants and cast
		''' them to eStyles. They run consecutively from -10001 to -10116 and must stay unique,
		''' since the id lookups take the first match.
		''' </summary>
		Public Enum eStyles
			''' <summary>
			''' The first 25 values, down to HighContrast at -10025, correspond one to one to
			''' SkinStyle in GetRibbonStyle and fill both AddStyleMenu lists.
			''' </summary>
			DevExpress = -10001
			DevExpressDark = -10002
			VisualStudio2010 = -10003
			SevenClassic = -10004
			Office2010Blue = -10005
			Office2010Black = -10006
			Office2010Silver = -10007
			Office2013 = -10008
			Office2013DarkGray = -10009
			Office2013LightGray = -10010
			VisualStudio2013Blue = -10011
			VisualStudio2013Light = -10012
			VisualStudio2013Dark = -10013
			Office2016Colorful = -10014
			Office2016Dark = -10015
			Office2016Black = -10016
			Bezier = -10017
			Basic = -10018
			WXI = -10019
			WXICompact = -10020
			Office2019Colorful = -10021
			Office2019Black = -10022
			Office2019White = -10023
			Office2019DarkGray = -10024
			HighContrast = -10025

			''' <summary>
			''' The values from here on are skin palettes. They are handled by SetSkinStyleSVG, and
			''' most of them are listed by AddStyleMenuSVGSkins.
			''' </summary>
			WXICompactCalmness = -10026
			WXICompactClearness = -10027
			WXICompactDarkness = -10028
			WXICompactDefault = -10029
			WXICompactSharpness = -10030
			WXICompactOfficeBlack = -10031
			WXICompactOfficeColorful = -10032
			WXICompactOfficeDarkGray = -10033
			WXICompactOfficeWhite = -10034

			WXICalmness = -10035
			WXIClearness = -10036
			WXIDarkness = -10037
			WXIDefault = -10038
			WXISharpness = -10039
			WXIOfficeBlack = -10040
			WXIOfficeColorful = -10041
			WXIOfficeDarkGray = -10042
			WXIOfficeWhite = -10043

			Office2019WhiteAmber = -10044
			Office2019WhiteDefault = -10045
			Office2019WhiteFireBrick = -10046
			Office2019WhiteForest = -10047
			Office2019WhitePine = -10048
			Office2019WhitePlum = -10049
			Office2019WhiteYale = -10050

			Office2019ColorfulAmber = -10051
			Office2019ColorfulDefault = -10052
			Office2019ColorfulFireBrick = -10053
			Office2019ColorfulForest = -10054
			Office2019ColorfulPine = -10055
			Office2019ColorfulPlum = -10056
			Office2019ColorfulYale = -10057

			Office2019BlackAmber = -10058
			Office2019BlackDefault = -10059
			Office2019BlackFireBrick = -10060
			Office2019BlackForest = -10061
			Office2019BlackPine = -10062
			Office2019BlackPlum = -10063
			Office2019BlackYale = -10064

			DefaultSkinBlueDark = -10065
			DefaultSkinDefault = -10066
			DefaultSkinPineDark = -10067
			DefaultSkinPineLight = -10068
			DefaultSkinVioletDark = -10069
			DefaultSkinVioletLight = -10070

			''' <summary>
			''' AddStyleMenuSVGSkins creates no entries for the Bezier palettes. Passing one of
			''' these values to SetSkinStyleSVG still applies it.
			''' </summary>
			BezierAquarelle = -10071
			BezierArtHouse = -10072
			BezierBlackberryShake = -10073
			BezierBlueVelvet = -10074
			BezierBW = -10075
			BezierCherryInk = -10076
			BezierCrambe = -10077
			BezierDarkTurquoise = -10078
			BezierDateFruit = -10079
			BezierDefault = -10080
			BezierDragonfly = -10081
			BezierFireball = -10082
			BezierGhostShark = -10083
			BezierGloomGloom = -10084
			BezierGrasshopper = -10085
			BezierHighContrastBlack = -10086
			BezierHighContrastWhite = -10087
			BezierLeafRustle = -10088
			BezierMercuryIce = -10089
			BezierMilkSnake = -10090
			BezierMorayEel = -10091
			BezierNebula = -10092
			BezierNeonLollipop = -10093
			BezierNorwegianWood = -10094
			BezierOfficeBlack = -10095
			BezierOfficeColorful = -10096
			BezierOfficeDarkGray = -10097
			BezierOfficeWhite = -10098
			BezierOxygen3 = -10099
			BezierPlasticSpace = -10100
			BezierPrometheus = -10101
			BezierStarshine = -10102
			BezierTokyo = -10103
			BezierTwenty = -10104
			BezierTwentyGold = -10105
			BezierVacuum = -10106
			BezierVolcano = -10107
			BezierVS2019Blue = -10108
			BezierVSBlue = -10109
			BezierVSDark = -10110
			BezierVSLight = -10111
			BezierWitchRave = -10112

			''' <summary>
			''' These four values, -10113 to -10116, are palettes of the high-contrast skin and
			''' differ from the plain HighContrast value -10025.
			''' </summary>
			HighContrastDefault = -10113
			HighContrastHighContrast1 = -10114
			HighContrastHighContrast2 = -10115
			HighContrastHighContrastWhite = -10116

		End Enum

		''' <summary>
		''' Maps only the plain skin ids -10001 to -10025 to a SkinStyle. Every palette id from
		''' -10026 on, and any other number, returns Nothing. SetSkinStyleSVG handles the palette
		''' ids.
		''' </summary>
		Public Function GetRibbonStyle(Style As eStyles) As SkinStyle
			' Example: a click on "Office 2013" gives -10008 through GetMenuConstants, and
			' CType(-10008, eStyles) passed here returns SkinStyle.Office2013.
			Select Case Style
				Case eStyles.DevExpress
					Return SkinStyle.DevExpress
				Case eStyles.DevExpressDark
					Return SkinStyle.DevExpressDark
				Case eStyles.VisualStudio2010
					Return SkinStyle.VisualStudio2010
				Case eStyles.SevenClassic
					Return SkinStyle.SevenClassic
				Case eStyles.Office2010Blue
					Return SkinStyle.Office2010Blue
				Case eStyles.Office2010Black
					Return SkinStyle.Office2010Black
				Case eStyles.Office2010Silver
					Return SkinStyle.Office2010Silver
				Case eStyles.Office2013
					Return SkinStyle.Office2013
				Case eStyles.Office2013DarkGray
					Return SkinStyle.Office2013DarkGray
				Case eStyles.Office2013LightGray
					Return SkinStyle.Office2013LightGray
				Case eStyles.VisualStudio2013Blue
					Return SkinStyle.VisualStudio2013Blue
				Case eStyles.VisualStudio2013Light
					Return SkinStyle.VisualStudio2013Light
				Case eStyles.VisualStudio2013Dark
					Return SkinStyle.VisualStudio2013Dark
				Case eStyles.Office2016Colorful
					Return SkinStyle.Office2016Colorful
				Case eStyles.Office2016Dark
					Return SkinStyle.Office2016Dark
				Case eStyles.Office2016Black
					Return SkinStyle.Office2016Black
				Case eStyles.Bezier
					Return SkinStyle.Bezier
				Case eStyles.Basic
					Return SkinStyle.Basic
				Case eStyles.WXI
					Return SkinStyle.WXI
				Case eStyles.WXICompact
					Return SkinStyle.WXICompact
				Case eStyles.Office2019Colorful
					Return SkinStyle.Office2019Colorful
				Case eStyles.Office2019Black
					Return SkinStyle.Office2019Black
				Case eStyles.Office2019White
					Return SkinStyle.Office2019White
				Case eStyles.Office2019DarkGray
					Return SkinStyle.Office2019DarkGray
				Case eStyles.HighContrast
					Return SkinStyle.HighContrast
				Case Else
					Return Nothing
			End Select

		End Function
		''' <summary>
		''' Returns Nothing when the id is missing or belongs to an item that is not a
		''' BarButtonItem.
		''' </summary>
		Public Function GetButton(ButtonId As Integer) As BarButtonItem

			' FirstOrDefault scans Items in the order they were added, so with duplicate ids the
			' earliest item wins even if its type differs. GetButton then returns Nothing although
			' a later BarButtonItem has the same id.
			Dim myItem As BarItem = Enumerable.FirstOrDefault(_RibbonControl.Items, Function(itm As BarItem) (itm.Id = ButtonId))

			' TryCast gives Nothing instead of throwing when the first match is another type,
			' which the ButtonIs properties check for.
			Dim btn As BarButtonItem = TryCast(myItem, BarButtonItem)

			Return btn

		End Function

		''' <summary>
		''' Returns Nothing when the id is missing or the item is not a BarSubItem, for example a
		''' BarButtonItem with the same id.
		''' </summary>
		Public Function GetDropButton(ButtonId As Integer) As BarSubItem

			' Uses the same first-match search as GetButton, so a BarButtonItem registered earlier
			' with the same id hides a sub item.
			Dim myItem As BarItem = Enumerable.FirstOrDefault(_RibbonControl.Items, Function(itm As BarItem) (itm.Id = ButtonId))

			Dim btn As BarSubItem = TryCast(myItem, BarSubItem)

			Return btn

		End Function

		''' <summary>
		''' Searches each page in the ribbon's Pages, including pages not created by AddTab, because
		''' only that collection is read.
		''' </summary>
		Public Function GetGroup(GroupId As Integer) As RibbonPageGroup

			' Pages are visited in collection order, so when two groups share an id, the group on
			' the earlier page is returned.
			For Each page As RibbonPage In _RibbonControl.Pages

				' Groups keep their id only in the clsRibbonTag, not in an Id property, so the
				' search reads the tag. Groups without such a tag compare as Nothing and are
				' skipped through the If fallback to False. The first match in page order wins.
				Dim MyGroup As RibbonPageGroup = Enumerable.FirstOrDefault(page.Groups, Function(g As RibbonPageGroup) If(TryCast(g.Tag, clsRibbonTag)?.MenuConstants = GroupId, False))

				If MyGroup IsNot Nothing Then
					Return MyGroup
				End If

			Next

			' Reached when no page holds a group with that id in its tag, and also when the ribbon
			' has no pages.
			Return Nothing

		End Function

		Public Function GetBarEditItem(ButtonId As Integer) As DevExpress.XtraBars.BarEditItem

			' Uses the same first-match search as GetButton, typed for BarEditItem. It returns
			' Nothing when the first item with that id is of another type.
			Dim myItem As BarItem = Enumerable.FirstOrDefault(_RibbonControl.Items, Function(itm As BarItem) (itm.Id = ButtonId))

			Dim btn As BarEditItem = TryCast(myItem, BarEditItem)

			Return btn

		End Function

		''' <summary>
		''' This is the default property, so clsRibbon(id) reads or sets the checked state. The
		''' getter returns False when no BarButtonItem has that id.
		''' </summary>
		Default Public Property ButtonIsChecked(ButtonId As Integer) As Boolean
			Get
				' When no button is found, the Get block ends without Return and VB returns the
				' Boolean default False.
				Dim btn As BarButtonItem = GetButton(ButtonId)
				If btn IsNot Nothing Then
					' Example: after a handler sets clsRibbon(eStyles.Office2013) = True, reading
					' it again returns True for id -10008.
					Return btn.Down
				End If
			End Get

			Set(value As Boolean)
				' Setting a value always switches the button to the Check style first. Down has no
				' visible checked state on a plain button.
				Dim btn As BarButtonItem = GetButton(ButtonId)
				If btn IsNot Nothing Then
					btn.ButtonStyle = BarButtonStyle.Check
					' Only this one button changes. Setting True on one style entry does not
					' untick the others, so the handler has to clear the previous choice itself.
					btn.Down = value
				End If
			End Set
		End Property

		''' <summary>
		''' Works only on BarButtonItem. For any other item type the getter returns False and the
		''' setter does nothing.
		''' </summary>
		Public Property ButtonIsEnabled(ButtonId As Integer) As Boolean
			Get
				Dim btn As BarButtonItem = GetButton(ButtonId)
				If btn IsNot Nothing Then
					' Returns the item's Enabled flag, as set from the Enabled argument when the
					' item was created or by a later set.
					Return btn.Enabled
				End If
			End Get

			Set(value As Boolean)
				Dim btn As BarButtonItem = GetButton(ButtonId)
				If btn IsNot Nothing Then
					' The change is made on the item, so every link to it, in a group or in a
					' menu, follows.
					btn.Enabled = value
				End If
			End Set
		End Property

		Public Property ButtonIsVisible(ButtonId As Integer) As Boolean
			Get
				' A missing id or an item of another type skips the Select and yields False.
				Dim btn As BarButtonItem = GetButton(ButtonId)
				If btn IsNot Nothing Then
					' Only Always counts as visible. OnlyInRuntime and OnlyInCustomizing read as
					' hidden.
					Select Case btn.Visibility
						Case BarItemVisibility.Always : Return True
						Case BarItemVisibility.Never : Return False
						Case BarItemVisibility.OnlyInCustomizing : Return False
						Case BarItemVisibility.OnlyInRuntime : Return False
						Case Else : Return False
					End Select
				End If
			End Get

			Set(value As Boolean)
				Dim btn As BarButtonItem = GetButton(ButtonId)

				If btn IsNot Nothing Then

					' The setter writes only Always or Never, so a previous OnlyInRuntime or
					' OnlyInCustomizing setting is replaced.
					Select Case value
						' Example: setting ButtonIsVisible(120) = False stores Never, and the
						' getter then reads False. Setting True stores Always again.
						Case True : btn.Visibility = BarItemVisibility.Always
						Case False : btn.Visibility = BarItemVisibility.Never
					End Select


				End If
			End Set
		End Property

		''' <summary>
		''' The group is found through GetGroup by the constant given to AddGroup. The getter
		''' returns False when no group matches.
		''' </summary>
		Public Property GroupIsVisible(GroupId As Integer) As Boolean
			Get
				' Only Visible of the first group with that id is read. Its items keep their own
				' Visibility values.
				Dim grp As RibbonPageGroup = GetGroup(GroupId)
				If grp IsNot Nothing Then
					Return grp.Visible
				End If
			End Get

			Set(value As Boolean)
				Dim grp As RibbonPageGroup = GetGroup(GroupId)
				If grp IsNot Nothing Then
					' Hiding a group hides all its links at once, while its items stay in Items
					' and can still be reached by id.
					grp.Visible = value
				End If
			End Set
		End Property

		''' <summary>
		''' Fills a large drop button with one check item per plain skin. Each item id is its
		''' eStyles value, so the click handler can pass it to GetRibbonStyle. The drop button
		''' itself gets menu constant 0. Every call adds another set of items with the same ids, and
		''' the id lookups then find only the first set. The return value is always Nothing.
		''' </summary>
		Public Function AddStyleMenu(oRibbonGroup As RibbonPageGroup, Optional ByRef ClickHandler As ItemClickEventHandler = Nothing)

			' Every entry uses this same text as its description.
			Dim tooltip As String = "Ändert das Aussehen der Anwendung."

			' Menu constant and help context are 0 and the shortcut is Keys.None, so the drop
			' button's tooltip has only the title "Anwendungs- Design" and the description, with
			' no F1 line.
			Dim btnGrp As BarSubItem = AddBigDropButton(oRibbonGroup, "Anwendungs-" & vbNewLine & "Design", 0, 0, eIcons16.Drawings, eIcons32.lookandfeel, "Legt das Aussehen der Anwendung fest.", "", Windows.Forms.Keys.None, "G", BarItemVisibility.Always, True, ClickHandler)

			' The key tips inside the menu are single letters A to Z without V, and each is unique
			' within this menu. The drop button's own "G" applies at the group level, not among
			' these items.
			AddDropMenuItem(btnGrp, "DevExpress Style", eStyles.DevExpress, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "A", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "DevExpress Dark Style", eStyles.DevExpressDark, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "B", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "VS2010", eStyles.VisualStudio2010, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "C", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Seven Classic", eStyles.SevenClassic, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "D", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			' Separator True starts a new section for each product family: 2010, 2013, VS2013,
			' 2016, Bezier, 2019 and High Contrast.
			AddDropMenuItem(btnGrp, "Office 2010 Blue", eStyles.Office2010Blue, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "E", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2010 Black", eStyles.Office2010Black, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "F", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2010 Silver", eStyles.Office2010Silver, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "G", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2013", eStyles.Office2013, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "H", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2013 Dark Gray", eStyles.Office2013DarkGray, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "I", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2013 Light Gray", eStyles.Office2013LightGray, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "J", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Visual Studio 2013 Blue", eStyles.VisualStudio2013Blue, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "K", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Visual Studio 2013 Light", eStyles.VisualStudio2013Light, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "L", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Visual Studio 2013 Dark", eStyles.VisualStudio2013Dark, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "M", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2016 Colorful", eStyles.Office2016Colorful, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "N", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2016 Dark", eStyles.Office2016Dark, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "O", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2016 Black", eStyles.Office2016Black, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "P", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "The Bezier", eStyles.Bezier, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "Q", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Basic", eStyles.Basic, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "R", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXI", eStyles.WXI, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "S", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			' WXI and WXI Compact pass Separator False, so they share the section that starts with
			' "The Bezier".
			AddDropMenuItem(btnGrp, "WXI Compact", eStyles.WXICompact, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "T", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)

			AddDropMenuItem(btnGrp, "Office 2019 Colorful", eStyles.Office2019Colorful, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "U", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2019 Black", eStyles.Office2019Black, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "W", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2019 White", eStyles.Office2019White, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "X", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2019 Dark Gray", eStyles.Office2019DarkGray, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "Y", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)

			' High Contrast starts the last section and holds it alone.
			AddDropMenuItem(btnGrp, "High Contrast", eStyles.HighContrast, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "Z", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)


			' The function declares no return type and returns Nothing. Callers can reach the drop
			' button only through GetDropButton(0), and only if no item with Id 0 was added to
			' Items before it.
			Return Nothing

		End Function

		''' <summary>
		''' Same list as the group version, placed in the application menu. The caption has no line
		''' break here because the application menu shows the text on one line.
		''' </summary>
		Public Function AddStyleMenu(ByRef appMenu As DevExpress.XtraBars.Ribbon.ApplicationMenu, Optional ByRef ClickHandler As ItemClickEventHandler = Nothing)

			Dim tooltip As String = "Ändert das Aussehen der Anwendung."

			' The caption is the one-line form, so Name and AccessibleName equal the caption here.
			' In the group version, replacing the line break gives the name "Anwendungs- Design".
			Dim btnGrp As BarSubItem = AddBigDropButton(appMenu, "Anwendungsdesign", 0, 0, eIcons16.Drawings, eIcons32.lookandfeel, "Legt das Aussehen der Anwendung fest.", "", Windows.Forms.Keys.None, "G", BarItemVisibility.Always, True, ClickHandler)

			AddDropMenuItem(btnGrp, "DevExpress Style", eStyles.DevExpress, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "A", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "DevExpress Dark Style", eStyles.DevExpressDark, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "B", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "VS2010", eStyles.VisualStudio2010, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "C", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Seven Classic", eStyles.SevenClassic, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "D", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2010 Blue", eStyles.Office2010Blue, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "E", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2010 Black", eStyles.Office2010Black, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "F", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2010 Silver", eStyles.Office2010Silver, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "G", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2013", eStyles.Office2013, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "H", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2013 Dark Gray", eStyles.Office2013DarkGray, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "I", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2013 Light Gray", eStyles.Office2013LightGray, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "J", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Visual Studio 2013 Blue", eStyles.VisualStudio2013Blue, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "K", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Visual Studio 2013 Light", eStyles.VisualStudio2013Light, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "L", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Visual Studio 2013 Dark", eStyles.VisualStudio2013Dark, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "M", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2016 Colorful", eStyles.Office2016Colorful, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "N", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2016 Dark", eStyles.Office2016Dark, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "O", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2016 Black", eStyles.Office2016Black, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "P", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "The Bezier", eStyles.Bezier, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "Q", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Basic", eStyles.Basic, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "R", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXI", eStyles.WXI, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "S", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXI Compact", eStyles.WXICompact, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "T", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)

			AddDropMenuItem(btnGrp, "Office 2019 Colorful", eStyles.Office2019Colorful, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "U", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2019 Black", eStyles.Office2019Black, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "W", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2019 White", eStyles.Office2019White, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "X", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office 2019 Dark Gray", eStyles.Office2019DarkGray, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "Y", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)

			AddDropMenuItem(btnGrp, "High Contrast", eStyles.HighContrast, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "Z", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)

			' Like the group version, it returns Nothing, so the drop button is not handed back.
			Return Nothing

		End Function

		''' <summary>
		''' Lists skin palettes. Their ids are meant for SetSkinStyleSVG, and GetRibbonStyle returns
		''' Nothing for them. The key tips use two characters: a prefix per family and a letter per
		''' palette, so they stay unique across more than 26 entries.
		''' </summary>
		Public Function AddStyleMenuSVGSkins(oRibbonGroup As RibbonPageGroup, Optional ByRef ClickHandler As ItemClickEventHandler = Nothing)

			Dim tooltip As String = "Ändert das Aussehen der Anwendung."

			' The caption differs from AddStyleMenu by " (SVG)", so both drop buttons get
			' different Names. Both still use menu constant 0 and so share Id 0.
			Dim btnGrp As BarSubItem = AddBigDropButton(oRibbonGroup, "Anwendungs-" & vbNewLine & "Design (SVG)", 0, 0, eIcons16.Drawings, eIcons32.lookandfeel, "Legt das Aussehen der Anwendung fest.", "", Windows.Forms.Keys.None, "G", BarItemVisibility.Always, True, ClickHandler)



			' The WXICompact entries start at "WA"; as the first family in the menu, its first item
			' passes Separator False.
			AddDropMenuItem(btnGrp, "WXICompact Calmness", eStyles.WXICompactCalmness, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "WA", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXICompact Clearness", eStyles.WXICompactClearness, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "WB", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXICompact Darkness", eStyles.WXICompactDarkness, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "WC", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXICompact Default", eStyles.WXICompactDefault, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "WD", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXICompact Sharpness", eStyles.WXICompactSharpness, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "WE", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXICompact OfficeBlack", eStyles.WXICompactOfficeBlack, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "WF", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXICompact OfficeColorful", eStyles.WXICompactOfficeColorful, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "WG", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXICompact OfficeDarkGray", eStyles.WXICompactOfficeDarkGray, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "WH", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXICompact OfficeWhite", eStyles.WXICompactOfficeWhite, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "WI", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)

			' From here on, Separator True on the first entry of each family starts a new section.
			' The prefixes W, X, Y, Z, 0, D and H mark WXICompact, WXI, Office2019White,
			' Office2019Colorful, Office2019Black, DefaultSkin and HighContrast.
			AddDropMenuItem(btnGrp, "WXI Calmness", eStyles.WXICalmness, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "XA", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXI Clearness", eStyles.WXIClearness, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "XB", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXI Darkness", eStyles.WXIDarkness, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "XC", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXI Default", eStyles.WXIDefault, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "XD", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXI Sharpness", eStyles.WXISharpness, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "XE", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXI OfficeBlack", eStyles.WXIOfficeBlack, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "XF", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXI OfficeColorful", eStyles.WXIOfficeColorful, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "XG", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXI OfficeDarkGray", eStyles.WXIOfficeDarkGray, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "XH", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "WXI OfficeWhite", eStyles.WXIOfficeWhite, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "XI", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)

			AddDropMenuItem(btnGrp, "Office2019White Amber", eStyles.Office2019WhiteAmber, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "YA", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019White Default", eStyles.Office2019WhiteDefault, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "YB", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019White FireBrick", eStyles.Office2019WhiteFireBrick, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "YC", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019White Forest", eStyles.Office2019WhiteForest, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "YD", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019White Pine", eStyles.Office2019WhitePine, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "YE", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019White Plum", eStyles.Office2019WhitePlum, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "YF", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019White Yale", eStyles.Office2019WhiteYale, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "YG", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)

			AddDropMenuItem(btnGrp, "Office2019Colorful Amber", eStyles.Office2019ColorfulAmber, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "ZA", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019Colorful Default", eStyles.Office2019ColorfulDefault, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "ZB", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019Colorful FireBrick", eStyles.Office2019ColorfulFireBrick, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "ZC", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019Colorful Forest", eStyles.Office2019ColorfulForest, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "ZD", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019Colorful Pine", eStyles.Office2019ColorfulPine, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "ZE", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019Colorful Plum", eStyles.Office2019ColorfulPlum, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "ZF", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019Colorful Yale", eStyles.Office2019ColorfulYale, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "ZG", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)

			' This prefix is the digit 0, not a letter. Z is already used by the
			' Office2019Colorful entries above.
			AddDropMenuItem(btnGrp, "Office2019Black Amber", eStyles.Office2019BlackAmber, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "0A", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019Black Default", eStyles.Office2019BlackDefault, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "0B", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019Black FireBrick", eStyles.Office2019BlackFireBrick, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "0C", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019Black Forest", eStyles.Office2019BlackForest, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "0D", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019Black Pine", eStyles.Office2019BlackPine, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "0E", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019Black Plum", eStyles.Office2019BlackPlum, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "0F", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "Office2019Black Yale", eStyles.Office2019BlackYale, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "0G", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)

			AddDropMenuItem(btnGrp, "DefaultSkin BlueDark", eStyles.DefaultSkinBlueDark, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "DA", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "DefaultSkin Default", eStyles.DefaultSkinDefault, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "DB", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "DefaultSkin PineDark", eStyles.DefaultSkinPineDark, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "DC", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "DefaultSkin PineLight", eStyles.DefaultSkinPineLight, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "DD", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "DefaultSkin VioletDark", eStyles.DefaultSkinVioletDark, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "DE", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "DefaultSkin VioletLight", eStyles.DefaultSkinVioletLight, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "DF", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)

			AddDropMenuItem(btnGrp, "HighContrast Default", eStyles.HighContrastDefault, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "HA", BarItemVisibility.Always, True, False, True, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "HighContrast HighContrast1", eStyles.HighContrastHighContrast1, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "HB", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "HighContrast HighContrast2", eStyles.HighContrastHighContrast2, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "HC", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)
			AddDropMenuItem(btnGrp, "HighContrast HighContrastWhite", eStyles.HighContrastHighContrastWhite, 0, eIcons16.Blank, tooltip, Windows.Forms.Keys.None, "HD", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, ClickHandler)


			' No drop button is returned, as in AddStyleMenu.
			Return Nothing

		End Function

		''' <summary>
		''' Applies a skin with palette to UserLookAndFeel.Default, which affects every form that
		''' uses the default look and feel. Ids with no case here, including the plain skins -10001
		''' to -10025, leave the current skin unchanged.
		''' </summary>
		Public Sub SetSkinStyleSVG(nStyle As eStyles)
			' Example: a click on "WXI Darkness" gives -10037, and passing CType(-10037, eStyles)
			' here applies the WXI skin with its Darkness palette.
			Select Case nStyle
				Case eStyles.BezierAquarelle
					' Bezier, WXI, WXICompact, Office2019White, Office2019Colorful,
					' Office2019Black, DefaultSkin and HighContrast are the SkinSvgPalette classes
					' imported at the top. Each one provides the palettes of its skin.
					UserLookAndFeel.Default.SetSkinStyle(Bezier.Aquarelle)
				Case eStyles.BezierArtHouse
					UserLookAndFeel.Default.SetSkinStyle(Bezier.ArtHouse)
				Case eStyles.BezierBlackberryShake
					UserLookAndFeel.Default.SetSkinStyle(Bezier.BlackberryShake)
				Case eStyles.BezierBlueVelvet
					UserLookAndFeel.Default.SetSkinStyle(Bezier.BlueVelvet)
				Case eStyles.BezierBW
					UserLookAndFeel.Default.SetSkinStyle(Bezier.BW)
				Case eStyles.BezierCherryInk
					UserLookAndFeel.Default.SetSkinStyle(Bezier.CherryInk)
				Case eStyles.BezierCrambe
					UserLookAndFeel.Default.SetSkinStyle(Bezier.Crambe)
				Case eStyles.BezierDarkTurquoise
					UserLookAndFeel.Default.SetSkinStyle(Bezier.DarkTurquoise)
				Case eStyles.BezierDateFruit
					UserLookAndFeel.Default.SetSkinStyle(Bezier.DateFruit)
				Case eStyles.BezierDefault
					UserLookAndFeel.Default.SetSkinStyle(Bezier.[Default])
				Case eStyles.BezierDragonfly
					UserLookAndFeel.Default.SetSkinStyle(Bezier.Dragonfly)
				Case eStyles.BezierFireball
					UserLookAndFeel.Default.SetSkinStyle(Bezier.Fireball)
				Case eStyles.BezierGhostShark
					UserLookAndFeel.Default.SetSkinStyle(Bezier.GhostShark)
				Case eStyles.BezierGloomGloom
					UserLookAndFeel.Default.SetSkinStyle(Bezier.GloomGloom)
				Case eStyles.BezierGrasshopper
					UserLookAndFeel.Default.SetSkinStyle(Bezier.Grasshopper)
				Case eStyles.BezierHighContrastBlack
					UserLookAndFeel.Default.SetSkinStyle(Bezier.HighContrastBlack)
				Case eStyles.BezierHighContrastWhite
					UserLookAndFeel.Default.SetSkinStyle(Bezier.HighContrastWhite)
				Case eStyles.BezierLeafRustle
					UserLookAndFeel.Default.SetSkinStyle(Bezier.LeafRustle)
				Case eStyles.BezierMercuryIce
					UserLookAndFeel.Default.SetSkinStyle(Bezier.MercuryIce)
				Case eStyles.BezierMilkSnake
					UserLookAndFeel.Default.SetSkinStyle(Bezier.MilkSnake)
				Case eStyles.BezierMorayEel
					UserLookAndFeel.Default.SetSkinStyle(Bezier.MorayEel)
				Case eStyles.BezierNebula
					UserLookAndFeel.Default.SetSkinStyle(Bezier.Nebula)
				Case eStyles.BezierNeonLollipop
					UserLookAndFeel.Default.SetSkinStyle(Bezier.NeonLollipop)
				Case eStyles.BezierNorwegianWood
					UserLookAndFeel.Default.SetSkinStyle(Bezier.NorwegianWood)
				Case eStyles.BezierOfficeBlack
					UserLookAndFeel.Default.SetSkinStyle(Bezier.OfficeBlack)
				Case eStyles.BezierOfficeColorful
					UserLookAndFeel.Default.SetSkinStyle(Bezier.OfficeColorful)
				Case eStyles.BezierOfficeDarkGray
					UserLookAndFeel.Default.SetSkinStyle(Bezier.OfficeDarkGray)
				Case eStyles.BezierOfficeWhite
					UserLookAndFeel.Default.SetSkinStyle(Bezier.OfficeWhite)
				Case eStyles.BezierOxygen3
					UserLookAndFeel.Default.SetSkinStyle(Bezier.Oxygen3)
				Case eStyles.BezierPlasticSpace
					UserLookAndFeel.Default.SetSkinStyle(Bezier.PlasticSpace)
				Case eStyles.BezierPrometheus
					UserLookAndFeel.Default.SetSkinStyle(Bezier.Prometheus)
				Case eStyles.BezierStarshine
					UserLookAndFeel.Default.SetSkinStyle(Bezier.Starshine)
				Case eStyles.BezierTokyo
					UserLookAndFeel.Default.SetSkinStyle(Bezier.Tokyo)
				Case eStyles.BezierTwenty
					UserLookAndFeel.Default.SetSkinStyle(Bezier.Twenty)
				Case eStyles.BezierTwentyGold
					UserLookAndFeel.Default.SetSkinStyle(Bezier.TwentyGold)
				Case eStyles.BezierVacuum
					UserLookAndFeel.Default.SetSkinStyle(Bezier.Vacuum)
				Case eStyles.BezierVolcano
					UserLookAndFeel.Default.SetSkinStyle(Bezier.Volcano)
				Case eStyles.BezierVS2019Blue
					UserLookAndFeel.Default.SetSkinStyle(Bezier.VS2019Blue)
				Case eStyles.BezierVSBlue
					UserLookAndFeel.Default.SetSkinStyle(Bezier.VSBlue)
				Case eStyles.BezierVSDark
					UserLookAndFeel.Default.SetSkinStyle(Bezier.VSDark)
				Case eStyles.BezierVSLight
					UserLookAndFeel.Default.SetSkinStyle(Bezier.VSLight)
				Case eStyles.BezierWitchRave
					UserLookAndFeel.Default.SetSkinStyle(Bezier.WitchRave)

				Case eStyles.WXICompactCalmness
					UserLookAndFeel.Default.SetSkinStyle(WXICompact.Calmness)
				Case eStyles.WXICompactClearness
					UserLookAndFeel.Default.SetSkinStyle(WXICompact.Clearness)
				Case eStyles.WXICompactDarkness
					UserLookAndFeel.Default.SetSkinStyle(WXICompact.Darkness)
				Case eStyles.WXICompactDefault
					UserLookAndFeel.Default.SetSkinStyle(WXICompact.[Default])
				Case eStyles.WXICompactSharpness
					UserLookAndFeel.Default.SetSkinStyle(WXICompact.Sharpness)
				Case eStyles.WXICompactOfficeBlack
					UserLookAndFeel.Default.SetSkinStyle(WXICompact.OfficeBlack)
				Case eStyles.WXICompactOfficeColorful
					UserLookAndFeel.Default.SetSkinStyle(WXICompact.OfficeColorful)
				Case eStyles.WXICompactOfficeDarkGray
					UserLookAndFeel.Default.SetSkinStyle(WXICompact.OfficeDarkGray)
				Case eStyles.WXICompactOfficeWhite
					UserLookAndFeel.Default.SetSkinStyle(WXICompact.OfficeWhite)

				Case eStyles.WXICalmness
					UserLookAndFeel.Default.SetSkinStyle(WXI.Calmness)
				Case eStyles.WXIClearness
					UserLookAndFeel.Default.SetSkinStyle(WXI.Clearness)
				Case eStyles.WXIDarkness
					UserLookAndFeel.Default.SetSkinStyle(WXI.Darkness)
				Case eStyles.WXIDefault
					UserLookAndFeel.Default.SetSkinStyle(WXI.[Default])
				Case eStyles.WXISharpness
					UserLookAndFeel.Default.SetSkinStyle(WXI.Sharpness)
				Case eStyles.WXIOfficeBlack
					UserLookAndFeel.Default.SetSkinStyle(WXI.OfficeBlack)
				Case eStyles.WXIOfficeColorful
					UserLookAndFeel.Default.SetSkinStyle(WXI.OfficeColorful)
				Case eStyles.WXIOfficeDarkGray
					UserLookAndFeel.Default.SetSkinStyle(WXI.OfficeDarkGray)
				Case eStyles.WXIOfficeWhite
					UserLookAndFeel.Default.SetSkinStyle(WXI.OfficeWhite)

				Case eStyles.Office2019WhiteAmber
					UserLookAndFeel.Default.SetSkinStyle(Office2019White.Amber)
				Case eStyles.Office2019WhiteDefault
					UserLookAndFeel.Default.SetSkinStyle(Office2019White.[Default])
				Case eStyles.Office2019WhiteFireBrick
					UserLookAndFeel.Default.SetSkinStyle(Office2019White.FireBrick)
				Case eStyles.Office2019WhiteForest
					UserLookAndFeel.Default.SetSkinStyle(Office2019White.Forest)
				Case eStyles.Office2019WhitePine
					UserLookAndFeel.Default.SetSkinStyle(Office2019White.Pine)
				Case eStyles.Office2019WhitePlum
					UserLookAndFeel.Default.SetSkinStyle(Office2019White.Plum)
				Case eStyles.Office2019WhiteYale
					UserLookAndFeel.Default.SetSkinStyle(Office2019White.Yale)

				Case eStyles.Office2019ColorfulAmber
					UserLookAndFeel.Default.SetSkinStyle(Office2019Colorful.Amber)
				Case eStyles.Office2019ColorfulDefault
					UserLookAndFeel.Default.SetSkinStyle(Office2019Colorful.[Default])
				Case eStyles.Office2019ColorfulFireBrick
					UserLookAndFeel.Default.SetSkinStyle(Office2019Colorful.FireBrick)
				Case eStyles.Office2019ColorfulForest
					UserLookAndFeel.Default.SetSkinStyle(Office2019Colorful.Forest)
				Case eStyles.Office2019ColorfulPine
					UserLookAndFeel.Default.SetSkinStyle(Office2019Colorful.Pine)
				Case eStyles.Office2019ColorfulPlum
					UserLookAndFeel.Default.SetSkinStyle(Office2019Colorful.Plum)
				Case eStyles.Office2019ColorfulYale
					UserLookAndFeel.Default.SetSkinStyle(Office2019Colorful.Yale)

				Case eStyles.Office2019BlackAmber
					UserLookAndFeel.Default.SetSkinStyle(Office2019Black.Amber)
				Case eStyles.Office2019BlackDefault
					UserLookAndFeel.Default.SetSkinStyle(Office2019Black.[Default])
				Case eStyles.Office2019BlackFireBrick
					UserLookAndFeel.Default.SetSkinStyle(Office2019Black.FireBrick)
				Case eStyles.Office2019BlackForest
					UserLookAndFeel.Default.SetSkinStyle(Office2019Black.Forest)
				Case eStyles.Office2019BlackPine
					UserLookAndFeel.Default.SetSkinStyle(Office2019Black.Pine)
				Case eStyles.Office2019BlackPlum
					UserLookAndFeel.Default.SetSkinStyle(Office2019Black.Plum)
				Case eStyles.Office2019BlackYale
					UserLookAndFeel.Default.SetSkinStyle(Office2019Black.Yale)


				Case eStyles.DefaultSkinBlueDark
					UserLookAndFeel.Default.SetSkinStyle(DefaultSkin.BlueDark)
				Case eStyles.DefaultSkinDefault
					UserLookAndFeel.Default.SetSkinStyle(DefaultSkin.[Default])
				Case eStyles.DefaultSkinPineDark
					UserLookAndFeel.Default.SetSkinStyle(DefaultSkin.PineDark)
				Case eStyles.DefaultSkinPineLight
					UserLookAndFeel.Default.SetSkinStyle(DefaultSkin.PineLight)
				Case eStyles.DefaultSkinVioletDark
					UserLookAndFeel.Default.SetSkinStyle(DefaultSkin.VioletDark)
				Case eStyles.DefaultSkinVioletLight
					UserLookAndFeel.Default.SetSkinStyle(DefaultSkin.VioletLight)

				Case eStyles.HighContrastDefault
					UserLookAndFeel.Default.SetSkinStyle(HighContrast.[Default])
				Case eStyles.HighContrastHighContrast1
					UserLookAndFeel.Default.SetSkinStyle(HighContrast.HighContrast1)
				Case eStyles.HighContrastHighContrast2
					UserLookAndFeel.Default.SetSkinStyle(HighContrast.HighContrast2)
				Case eStyles.HighContrastHighContrastWhite
					UserLookAndFeel.Default.SetSkinStyle(HighContrast.HighContrastWhite)

			End Select
		End Sub

		''' <summary>
		''' Replaces any SuperTip already on the item with a single line of text.
		''' </summary>
		Public Sub AddTooltipToStatusBarItem(ByRef statusBarItem As BarStaticItem, Text As String)

			' A new tip is built on each call, so a later call replaces the earlier text.
			Dim superTip As New SuperToolTip()

			' A ToolTipItem has no title, so the tip is one plain line. An empty Text still sets a
			' tip with one empty line.
			superTip.Items.Add(New ToolTipItem() With {.Text = Text})

			' statusBarItem must not be Nothing. The item gets no tag or Id here, so the id
			' lookups do not apply to it.
			statusBarItem.SuperTip = superTip

		End Sub

	End Class
End Namespace
