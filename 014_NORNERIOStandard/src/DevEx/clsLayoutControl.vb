' Builds DevExpress layout-group headers with small caption buttons, and reads back the data
' attached to those buttons. AddHeader styles a LayoutControl's root group and stores it in _Root.
' The shorter AddSmallButton overload then targets that stored root, so AddHeader must run before
' it. Each button carries a clsRibbonTag holding an identifying Guid and a help context number,
' gets a composed SuperToolTip, and raises clicks through the group's CustomButtonClick event.
' Click handlers recover that tag with GetTagFromEventArgs, while GetHelpContext reads the same
' kind of tag from ToolStrip items.
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.Utils
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx

    Public Class clsLayoutControl

        ''' <summary>
        ''' Single image source for the header caption, the button images and the tooltip images.
        ''' </summary>
        Private ReadOnly _Res As New clsRessourcen

        ''' <summary>
        ''' Footer text shown on its own when a button has a help context but no shortcut;
        ''' cHelpInfoEx is instead appended after a shortcut text.
        ''' </summary>
        Private Const cHelpInfo As String = "Taste F1 drücken, um die Hilfe aufzurufen"
        Private Const cHelpInfoEx As String = " / F1 drücken, um die Hilfe aufzurufen"

        ''' <summary>
        ''' Root group of the layout last passed to AddHeader; it stays Nothing until AddHeader is
        ''' called.
        ''' </summary>
        Private _Root As LayoutControlGroup

        Public Function AddHeader(ByRef oLayoutControl As LayoutControl, ByRef Text As String, Optional ByVal ImageEnum16 As eIcons16 = 0) As LayoutControl

            ' Remember the root so later calls of the short AddSmallButton overload add their
            ' buttons to this header.
            _Root = oLayoutControl.Root

            oLayoutControl.Root.GroupBordersVisible = True
            oLayoutControl.Root.GroupStyle = GroupStyle.Light

            oLayoutControl.Root.TextVisible = True
            oLayoutControl.Root.Text = Text
            oLayoutControl.Root.HeaderButtonsLocation = GroupElementLocation.AfterText
            oLayoutControl.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)

            ' The default 0 means no icon, so the caption image is left unchanged.
            If (ImageEnum16 > 0) Then
                oLayoutControl.Root.CaptionImageOptions.Image = _Res.GetImage(ImageEnum16)
            End If

            oLayoutControl.Root.CaptionImageOptions.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 2, 3, 4)

            ' Returns the same control it received, so calls can be chained.
            Return oLayoutControl

        End Function

        Public Function AddSmallButton(ByVal Text As String,
                                       ByVal MenuConstants As Guid,
                                       ByVal HelpContext As Integer,
                                       Optional ByVal ImageEnum16 As eIcons16 = 0,
                                       Optional ByVal ImageEnum32 As eIcons32 = 0,
                                       Optional ByVal AccessibleDescription As String = "",
                                       Optional ByVal AccessibleName As String = "",
                                       Optional ByVal ShortcutKeys As System.Windows.Forms.Keys = Nothing,
                                       Optional ByVal KeyTip As String = "",
                                       Optional ByVal Visibility As ContextItemVisibility = ContextItemVisibility.Auto,
                                       Optional ByVal Enabled As Boolean = True,
                                       Optional ByRef ClickHandler As BaseButtonEventHandler = Nothing) As ButtonsPanelControl.GroupBoxButton

            ' Delegates to the full overload, using the root saved by AddHeader as the target
            ' group.
            Return AddSmallButton(_Root, Text, MenuConstants, HelpContext, ImageEnum16, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys, KeyTip, Visibility, Enabled, ClickHandler)

        End Function

        Public Function AddSmallButton(ByRef oRoot As LayoutControlGroup,
                                       ByVal Text As String,
                                       ByVal MenuConstants As Guid,
                                       ByVal HelpContext As Integer,
                                       Optional ByVal ImageEnum16 As eIcons16 = 0,
                                       Optional ByVal ImageEnum32 As eIcons32 = 0,
                                       Optional ByVal AccessibleDescription As String = "",
                                       Optional ByVal AccessibleName As String = "",
                                       Optional ByVal ShortcutKeys As System.Windows.Forms.Keys = Nothing,
                                       Optional ByVal KeyTip As String = "",
                                       Optional ByVal Visibility As ContextItemVisibility = ContextItemVisibility.Auto,
                                       Optional ByVal Enabled As Boolean = True,
                                       Optional ByRef ClickHandler As BaseButtonEventHandler = Nothing) As ButtonsPanelControl.GroupBoxButton

            ' The tag keeps the Guid in ID and the help number, so click handlers and help lookups
            ' can identify the button later.
            Dim oItemTag As New clsRibbonTag

            oItemTag.ID = MenuConstants
            oItemTag.HelpContext = HelpContext

            Dim _Button As New ButtonsPanelControl.GroupBoxButton

            With _Button
                .Tag = oItemTag
                .Caption = Text
                .ImageOptions.Image = _Res.GetImage(ImageEnum16)
                ' The caption is stored but not drawn; only the 16-pixel image appears in the
                ' header.
                .UseCaption = False
                .UseImage = True
                .Visible = True
                .Enabled = Enabled
            End With

            ' https://www.devexpress.com/Support/Center/Question/Details/Q724357/Custom-header-button

            If (Not ClickHandler Is Nothing) Then
                Try
                    ' Detaching first keeps a handler shared by several buttons from being
                    ' attached more than once, which would run it once per attachment on every
                    ' click. The empty Catch ignores any failure of the removal.
                    RemoveHandler oRoot.CustomButtonClick, ClickHandler
                Catch : End Try
                AddHandler oRoot.CustomButtonClick, ClickHandler
            End If

            ' Ignoriere Visibility. Habe das in meinen Projekten nie mit Header-Buttons verwendet. Zu viele Klicks für den Anwender.

            AddToolTip(_Button, Text, HelpContext, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys)

            ' Adding the button to CustomHeaderButtons is what places it in the group header.
            With oRoot
                .CustomHeaderButtons.Add(_Button)
            End With

            Return _Button

        End Function

        ''' <summary>
        ''' Composes a SuperToolTip with AccessibleName as the title and AccessibleDescription with
        ''' the 32-pixel icon as the body. It also adds an optional dark grey footer for the
        ''' shortcut and the help hint.
        ''' </summary>
        Private Sub AddToolTip(ByVal oButton As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton,
                               ByVal Text As String,
                               ByVal HelpContext As Integer,
                               ByVal ImageEnum As eIcons32,
                               Optional ByVal AccessibleDescription As String = "",
                               Optional ByVal AccessibleName As String = "",
                               Optional ByVal ShortcutKeys As System.Windows.Forms.Keys = Nothing)

            Dim oToolTip As New DevExpress.Utils.SuperToolTip
            Dim oToolTipTitleItem As New DevExpress.Utils.ToolTipTitleItem
            Dim oToolTipItem As New DevExpress.Utils.ToolTipItem
            Dim oToolTipOwnSeperator As New DevExpress.Utils.ToolTipSeparatorItem
            Dim oShortcutItem As New DevExpress.Utils.ToolTipTitleItem

            With oToolTipTitleItem
                .Text = AccessibleName
            End With

            With oToolTipItem
                .Text = AccessibleDescription
                .ImageOptions.Image = _Res.GetImage(ImageEnum)
            End With

            With oShortcutItem
                .Text = GetShortcutDisplayText(ShortcutKeys)
                .LeftIndent = 10
            End With

            ' With no shortcut, the help hint appears only when HelpContext is above 0. With a
            ' shortcut, the help suffix is always appended, e.g. Control+S with HelpContext 0
            ' yields "Strg+S / F1 drücken, um die Hilfe aufzurufen".
            If (oShortcutItem.Text = "") Then
                If (HelpContext > 0) Then
                    oShortcutItem.Text = cHelpInfo
                Else
                    oShortcutItem.Text = ""
                End If
            Else
                oShortcutItem.Text &= cHelpInfoEx
            End If

            oShortcutItem.Appearance.ForeColor = Drawing.Color.DarkSlateGray

            oToolTip.Items.Add(oToolTipTitleItem)
            oToolTip.Items.Add(oToolTipItem)

            ' The separator and footer are added only when the footer has text, so a tooltip
            ' without shortcut or help shows just the title and body.
            If (oShortcutItem.Text <> "") Then
                oToolTip.Items.Add(oToolTipOwnSeperator)
                oToolTip.Items.Add(oShortcutItem)
            End If

            If (Not oButton Is Nothing) Then
                oButton.SuperTip = oToolTip
            End If

        End Sub

        ''' <summary>
        ''' Builds a German-labelled key text by testing the modifier bits in the fixed order
        ''' Control, Shift, Alt, then adding the key name. For example, Keys.Control Or Keys.Shift
        ''' Or Keys.S gives "Strg+Umschalt+S".
        ''' </summary>
        Private Function GetShortcutDisplayText(shortcut As Keys) As String

            Dim modifiers As Keys = shortcut And Keys.Modifiers
            Dim key As Keys = shortcut And Keys.KeyCode

            Dim result As String = ""

            If (modifiers And Keys.Control) = Keys.Control Then
                result &= "Strg+"
            End If

            If (modifiers And Keys.Shift) = Keys.Shift Then
                result &= "Umschalt+"
            End If

            If (modifiers And Keys.Alt) = Keys.Alt Then
                result &= "Alt+"
            End If

            ' Keys.None prints as "None", which is stripped here. So no shortcut yields an empty
            ' string, and a modifier-only value such as Keys.Alt ends with a plus sign, "Alt+".
            result &= key.ToString.Replace("None", "")

            Return result

        End Function

        ''' <summary>
        ''' Reads the help number from the Tag of the three ToolStrip item kinds tested below; any
        ''' other sender gives 0.
        ''' </summary>
        Public Function GetHelpContext(sender As Object) As Integer

            Dim oItemTag As clsRibbonTag = Nothing

            If (TypeOf sender Is ToolStripMenuItem) Then
                oItemTag = CType(CType(sender, ToolStripMenuItem).Tag, clsRibbonTag)
                Return oItemTag.HelpContext
            End If

            If (TypeOf sender Is ToolStripButton) Then
                oItemTag = CType(CType(sender, ToolStripButton).Tag, clsRibbonTag)
                Return oItemTag.HelpContext
            End If

            If (TypeOf sender Is ToolStripDropDownButton) Then
                oItemTag = CType(CType(sender, ToolStripDropDownButton).Tag, clsRibbonTag)
                Return oItemTag.HelpContext
            End If

            Return 0

        End Function

        ''' <summary>
        ''' Recovers the clsRibbonTag from a header button click. It returns Nothing when e is
        ''' Nothing, when the tag has another type, or when the lookup fails.
        ''' </summary>
        Public Function GetTagFromEventArgs(e As BaseButtonEventArgs) As clsRibbonTag

            Dim oItemTag As clsRibbonTag = Nothing

            With e
                If (Not (e Is Nothing)) Then
                    Dim oNum = .Button

                    If (TypeOf oNum Is ButtonsPanelControl.GroupBoxButton) Then
                        oItemTag = TryCast(CType(oNum, ButtonsPanelControl.GroupBoxButton).Tag, clsRibbonTag)
                    Else
                        ' Fallback über Reflection
                        Try
                            ' Other button types are searched for a public property named Tag; any
                            ' reflection exception is swallowed and leaves the result Nothing.
                            Dim tagProperty = oNum.GetType().GetProperty("Tag")
                            If (Not (tagProperty Is Nothing)) Then
                                oItemTag = TryCast(tagProperty.GetValue(oNum, Nothing), clsRibbonTag)
                            End If
                        Catch
                        End Try
                    End If
                End If
            End With

            Return oItemTag

        End Function

    End Class

    ''' <summary>
    ''' Data attached to a header button or menu item; the constructor sets both integer properties
    ''' to 0.
    ''' </summary>
    Public Class clsRibbonTag

        Public Sub New()
            MenuConstants = 0
            HelpContext = 0
        End Sub

        Property MenuConstants As Integer

        Property HelpContext As Integer

        ' SpecialBarButtonAK Tag
        Public Property ID As Guid

    End Class

End Namespace
