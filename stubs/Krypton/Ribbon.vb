' Stand-in for the ComponentFactory Krypton Ribbon library, written from this repository's callers (a tab control with group boxes and buttons).
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit

Namespace ComponentFactory.Krypton.Ribbon

    Public Enum GroupItemSize
        Small
        Medium
        Large
    End Enum

    Public Enum GroupButtonType
        Push
        Check
        DropDown
        Split
    End Enum

    Public Enum RibbonItemAlignment
        Near
        Center
        Far
    End Enum

    Public Enum QATLocation
        Above
        Below
        Hidden
    End Enum

    ''' <summary>Raised by every ribbon collection or item change, so a ribbon can lay itself out again.</summary>
    Friend Module RibbonChanges
        Friend Event Changed()
        Friend Sub Notify()
            RaiseEvent Changed()
        End Sub
    End Module

    ''' <summary>A list that reports each change to the ribbons.</summary>
    Public Class KryptonRibbonCollection(Of T)
        Inherits Collection(Of T)
        Public Sub AddRange(items As IEnumerable(Of T))
            For Each i As T In items
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            RibbonChanges.Notify()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RibbonChanges.Notify()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            RibbonChanges.Notify()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RibbonChanges.Notify()
        End Sub
    End Class

    Public Class KryptonRibbonTabCollection
        Inherits KryptonRibbonCollection(Of KryptonRibbonTab)
    End Class
    Public Class KryptonRibbonGroupCollection
        Inherits KryptonRibbonCollection(Of KryptonRibbonGroup)
    End Class
    Public Class KryptonRibbonGroupContainerCollection
        Inherits KryptonRibbonCollection(Of KryptonRibbonGroupContainer)
    End Class
    Public Class KryptonRibbonGroupItemCollection
        Inherits KryptonRibbonCollection(Of KryptonRibbonGroupItem)
    End Class
    Public Class KryptonRibbonQATButtonCollection
        Inherits KryptonRibbonCollection(Of KryptonRibbonQATButton)
    End Class
    Public Class KryptonRibbonRecentDocCollection
        Inherits KryptonRibbonCollection(Of KryptonRibbonRecentDoc)
    End Class

    Public Class KryptonRibbonTab
        Inherits Component
        Private _Text As String = ""
        Private _Visible As Boolean = True
        Public ReadOnly Property Groups As New KryptonRibbonGroupCollection
        Public Property Tag As Object
        ''' <summary>
        ''' ContextName is only stored: a visible tab shows here whatever SelectedContext holds,
        ''' while Krypton shows a contextual tab only while SelectedContext names its context.
        ''' </summary>
        Public Property ContextName As String = ""
        Public Property KeyTip As String = ""
        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = value
                RibbonChanges.Notify()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value
                RibbonChanges.Notify()
            End Set
        End Property
    End Class

    ''' <summary>Anything placed in a group or in a group container.</summary>
    Public MustInherit Class KryptonRibbonGroupItem
        Inherits Component
        Private _Visible As Boolean = True
        Private _Enabled As Boolean = True
        Public Property Tag As Object
        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                If _Visible <> value Then
                    _Visible = value
                    RibbonChanges.Notify()
                End If
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(value As Boolean)
                If _Enabled <> value Then
                    _Enabled = value
                    RibbonChanges.Notify()
                End If
            End Set
        End Property
    End Class

    Public MustInherit Class KryptonRibbonGroupContainer
        Inherits KryptonRibbonGroupItem
        Public Property MaximumSize As GroupItemSize = GroupItemSize.Large
        Public Property MinimumSize As GroupItemSize = GroupItemSize.Small
    End Class

    Public Class KryptonRibbonGroupTriple
        Inherits KryptonRibbonGroupContainer
        Public ReadOnly Property Items As New KryptonRibbonGroupItemCollection
        Public Property ItemAlignment As RibbonItemAlignment = RibbonItemAlignment.Near
    End Class

    Public Class KryptonRibbonGroupLines
        Inherits KryptonRibbonGroupContainer
        Public ReadOnly Property Items As New KryptonRibbonGroupItemCollection
    End Class

    Public Class KryptonRibbonGroupSeparator
        Inherits KryptonRibbonGroupContainer
    End Class

    Public Class KryptonRibbonGroupGallery
        Inherits KryptonRibbonGroupContainer
        Public Property TextLine1 As String = ""
        Public Property TextLine2 As String = ""
        Public Property ImageLarge As Image
        Public Property KeyTip As String = ""
        Public Property SmoothScrolling As Boolean = True
        Public Property ToolTipTitle As String = ""
        Public Property ToolTipBody As String = ""
    End Class

    Public Class KryptonRibbonGroup
        Inherits Component
        Private _Visible As Boolean = True
        Public ReadOnly Property Items As New KryptonRibbonGroupContainerCollection
        Public Property Tag As Object
        Public Property TextLine1 As String = ""
        Public Property TextLine2 As String = ""
        Public Property Image As Image
        Public Property AllowCollapsed As Boolean = True
        ''' <summary>
        ''' Kept only: no launcher button is drawn on the group here, unlike Krypton, which draws
        ''' one in the group's caption when this is set.
        ''' </summary>
        Public Property DialogBoxLauncher As Boolean
        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value
                RibbonChanges.Notify()
            End Set
        End Property
    End Class

    Public Class KryptonRibbonGroupButton
        Inherits KryptonRibbonGroupItem
        Private _TextLine1 As String = ""
        Private _TextLine2 As String = ""
        Private _Checked As Boolean
        Public Property TextLine1 As String
            Get
                Return _TextLine1
            End Get
            Set(value As String)
                _TextLine1 = value
                RibbonChanges.Notify()
            End Set
        End Property
        Public Property TextLine2 As String
            Get
                Return _TextLine2
            End Get
            Set(value As String)
                _TextLine2 = value
                RibbonChanges.Notify()
            End Set
        End Property
        Public Property Checked As Boolean
            Get
                Return _Checked
            End Get
            Set(value As Boolean)
                _Checked = value
                RibbonChanges.Notify()
            End Set
        End Property
        Public Property ButtonType As GroupButtonType = GroupButtonType.Push
        Public Property ImageLarge As Image
        Public Property ImageSmall As Image
        ''' <summary>
        ''' KeyTip and ShortcutKeys are only stored: this stub shows no key tips and no shortcut
        ''' clicks the button, whereas Krypton's ribbon shows key tips and raises Click on the
        ''' shortcut.
        ''' </summary>
        Public Property KeyTip As String = ""
        ''' <summary>
        ''' The tooltip texts and picture are kept, but the Button built for this item gets no
        ''' tooltip, unlike Krypton, which shows them as a tip over the button.
        ''' </summary>
        Public Property ToolTipTitle As String = ""
        Public Property ToolTipBody As String = ""
        Public Property ToolTipImage As Image
        Public Property ToolTipStyle As LabelStyle = LabelStyle.SuperTip
        Public Property ShortcutKeys As Keys = Keys.None
        Public Property ContextMenuStrip As ContextMenuStrip
        Public Event Click As EventHandler
        ''' <summary>Clicks the button: a check button toggles, a drop-down opens its menu, then Click is raised.</summary>
        Public Sub PerformClick()
            If Not Enabled Then Exit Sub
            If ButtonType = GroupButtonType.Check Then Checked = Not Checked
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class KryptonRibbonGroupColorButton
        Inherits KryptonRibbonGroupButton
        Public Property SelectedColor As Color = Color.Empty
    End Class

    Public Class KryptonRibbonGroupLabel
        Inherits KryptonRibbonGroupItem
        Public Property TextLine1 As String = ""
        Public Property TextLine2 As String = ""
        Public Property ToolTipTitle As String = ""
        Public Property ToolTipBody As String = ""
    End Class

    Public Class KryptonRibbonGroupCustomControl
        Inherits KryptonRibbonGroupItem
        Public Property CustomControl As Control
    End Class

    Public Class KryptonRibbonGroupComboBox
        Inherits KryptonRibbonGroupItem
        Public ReadOnly Property ComboBox As New ComboBox
        Public Property DropDownWidth As Integer
            Get
                Return ComboBox.DropDownWidth
            End Get
            Set(value As Integer)
                ComboBox.DropDownWidth = value
            End Set
        End Property
    End Class

    Public Class KryptonRibbonQATButton
        Inherits Component
        Public Property Text As String = ""
        Public Property Image As Image
        Public Property Tag As Object
        Public Property ToolTipTitle As String = ""
        Public Property ToolTipBody As String = ""
        Public Property ShortcutKeys As Keys = Keys.None
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Event Click As EventHandler
        Public Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class KryptonRibbonRecentDoc
        Inherits Component
        Public Property Text As String = ""
        Public Property ExtraText As String = ""
        Public Property Image As Image
        Public Property Tag As Object
        Public Event Click As EventHandler
        Public Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class RibbonShortcuts
        Public Property ToggleKeyboardAccess1 As Keys = Keys.Menu
        Public Property ToggleKeyboardAccess2 As Keys = Keys.F10
    End Class

    Public Class RibbonAppButton
        Public Class AppMenuButtonSpecCollection
            Inherits List(Of ButtonSpecAppMenu)
        End Class
        Public Property AppButtonVisible As Boolean = True
        Public Property AppButtonText As String = ""
        Public Property AppButtonImage As Image
        Public ReadOnly Property AppButtonMenuItems As New KryptonContextMenuItemCollection
        Public ReadOnly Property AppButtonRecentDocs As New KryptonRibbonRecentDocCollection
        Public ReadOnly Property AppButtonSpecs As New AppMenuButtonSpecCollection
    End Class

    ''' <summary>
    ''' The ribbon: each visible tab is a tab page; each visible group a group box on it; each visible
    ''' item a button (label, combo box or custom control) that hands its click on to the item.
    ''' </summary>
    Public Class KryptonRibbon
        Inherits TabControl
        Implements ISupportInitialize

        Private _SelectedTab As KryptonRibbonTab
        Private _Pending As Boolean
        Private _Initializing As Boolean
        Private ReadOnly _Changed As RibbonChanges.ChangedEventHandler = AddressOf OnRibbonChanged

        Public ReadOnly Property RibbonTabs As New KryptonRibbonTabCollection
        ''' <summary>
        ''' Quick access buttons, QATLocation and the application button's menu items, recent
        ''' documents and specs are only kept; Rebuild shows none of them, while Krypton draws the
        ''' quick access toolbar and the application button.
        ''' </summary>
        Public ReadOnly Property QATButtons As New KryptonRibbonQATButtonCollection
        Public ReadOnly Property RibbonShortcuts As New RibbonShortcuts
        Public ReadOnly Property RibbonAppButton As New RibbonAppButton
        Public Property QATLocation As QATLocation = QATLocation.Above
        Public Property AllowMinimizedChange As Boolean = True
        Public Property AllowFormIntegrate As Boolean = True
        Public Property InDesignHelperMode As Boolean
        Public Property ShowMinimizeButton As Boolean = True
        Public Property SelectedContext As String
        ''' <summary>
        ''' Kept only: the pages stay open whatever this holds, unlike Krypton, where a minimised
        ''' ribbon shows just its tab headers.
        ''' </summary>
        Public Property MinimizedMode As Boolean

        ''' <summary>
        ''' Unlike Krypton's ribbon, which draws its tabs and groups itself, this one is a
        ''' TabControl docked at the top with a fixed starting height, and Rebuild fills its pages.
        ''' </summary>
        Public Sub New()
            Dock = DockStyle.Top
            Height = 115
            AddHandler RibbonChanges.Changed, _Changed
        End Sub

        Public Shadows Property SelectedTab As KryptonRibbonTab
            Get
                Return _SelectedTab
            End Get
            Set(value As KryptonRibbonTab)
                _SelectedTab = value
                SelectPage()
            End Set
        End Property

        Private Sub OnRibbonChanged()
            If _Initializing OrElse _Pending OrElse IsDisposed Then Exit Sub
            If IsHandleCreated Then
                _Pending = True
                BeginInvoke(New MethodInvoker(AddressOf Rebuild))
            End If
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            Rebuild()
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If MyBase.SelectedTab IsNot Nothing Then _SelectedTab = TryCast(MyBase.SelectedTab.Tag, KryptonRibbonTab)
        End Sub

        ''' <summary>Builds the pages anew from the tabs, groups and items.</summary>
        Public Sub Rebuild()
            _Pending = False
            If IsDisposed Then Exit Sub
            SuspendLayout()
            ' A tab's page is kept and only its content built anew: Mono's tab painting fails
            ' (ArgumentOutOfRangeException) when it paints the control while it has no pages.
            Dim pages As New List(Of TabPage)
            For Each oTab As KryptonRibbonTab In RibbonTabs
                If Not oTab.Visible Then Continue For
                Dim page As TabPage = TabPages.Cast(Of TabPage)().FirstOrDefault(Function(p) p.Tag Is oTab)
                If page Is Nothing Then page = New TabPage With {.Tag = oTab}
                page.Text = oTab.Text
                Dim oldContent = page.Controls.Cast(Of Control)().ToList()
                page.Controls.Clear()
                For Each c In oldContent
                    c.Dispose()
                Next
                Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False, .AutoScroll = True}
                For Each oGroup As KryptonRibbonGroup In oTab.Groups
                    If Not oGroup.Visible Then Continue For
                    Dim box As New GroupBox With {.Text = (oGroup.TextLine1 & " " & oGroup.TextLine2).Trim, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
                    Dim inner As New FlowLayoutPanel With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .WrapContents = False, .Location = New Point(6, 16)}
                    For Each oContainer As KryptonRibbonGroupContainer In oGroup.Items
                        If Not oContainer.Visible Then Continue For
                        Dim items As KryptonRibbonGroupItemCollection = Nothing
                        If TypeOf oContainer Is KryptonRibbonGroupTriple Then items = DirectCast(oContainer, KryptonRibbonGroupTriple).Items
                        If TypeOf oContainer Is KryptonRibbonGroupLines Then items = DirectCast(oContainer, KryptonRibbonGroupLines).Items
                        ' Separators and galleries have no item list here, so they are left out of
                        ' the page, while Krypton draws both.
                        If items Is Nothing Then Continue For
                        For Each oItem As KryptonRibbonGroupItem In items
                            Dim ctl As Control = CreateItemControl(oItem, oContainer.MaximumSize = GroupItemSize.Large AndAlso oContainer.MinimumSize = GroupItemSize.Large)
                            If ctl IsNot Nothing Then inner.Controls.Add(ctl)
                        Next
                    Next
                    box.Controls.Add(inner)
                    flow.Controls.Add(box)
                Next
                page.Controls.Add(flow)
                pages.Add(page)
            Next
            PutPages(Me, pages)
            SelectPage()
            ResumeLayout(True)
        End Sub

        ''' <summary>Makes the tab control show these pages in this order: new ones are put in before the others leave, so it never stands without pages.</summary>
        Friend Shared Sub PutPages(tabs As TabControl, pages As List(Of TabPage))
            For i As Integer = 0 To pages.Count - 1
                Dim at = tabs.TabPages.IndexOf(pages(i))
                If at = i Then Continue For
                If at >= 0 Then tabs.TabPages.Remove(pages(i))
                tabs.TabPages.Insert(Math.Min(i, tabs.TabPages.Count), pages(i))
            Next
            For Each p In tabs.TabPages.Cast(Of TabPage)().Where(Function(x) Not pages.Contains(x)).ToList()
                tabs.TabPages.Remove(p)
                If TypeOf p.Tag Is KryptonRibbonTab Then p.Dispose()
            Next
        End Sub

        Private Function CreateItemControl(oItem As KryptonRibbonGroupItem, bLarge As Boolean) As Control
            If Not oItem.Visible Then Return Nothing
            If TypeOf oItem Is KryptonRibbonGroupButton Then
                Dim oButton As KryptonRibbonGroupButton = DirectCast(oItem, KryptonRibbonGroupButton)
                Dim btn As New Button With {.Text = (oButton.TextLine1 & If(oButton.TextLine2 <> "", vbLf & oButton.TextLine2, "")),
                                            .Image = If(bLarge, If(oButton.ImageLarge, oButton.ImageSmall), If(oButton.ImageSmall, oButton.ImageLarge)),
                                            .TextImageRelation = If(bLarge, TextImageRelation.ImageAboveText, TextImageRelation.ImageBeforeText),
                                            .AutoSize = True, .Enabled = oButton.Enabled, .Tag = oButton.Tag, .FlatStyle = FlatStyle.Flat}
                ' A checked button shows only as a one-pixel flat border, where Krypton draws the
                ' button in its checked state.
                btn.FlatAppearance.BorderSize = If(oButton.Checked, 1, 0)
                AddHandler btn.Click, Sub() oButton.PerformClick()
                Return btn
            ElseIf TypeOf oItem Is KryptonRibbonGroupLabel Then
                Dim oLabel As KryptonRibbonGroupLabel = DirectCast(oItem, KryptonRibbonGroupLabel)
                Return New Label With {.Text = (oLabel.TextLine1 & " " & oLabel.TextLine2).Trim, .AutoSize = True, .Enabled = oLabel.Enabled}
            ElseIf TypeOf oItem Is KryptonRibbonGroupComboBox Then
                Return DirectCast(oItem, KryptonRibbonGroupComboBox).ComboBox
            ElseIf TypeOf oItem Is KryptonRibbonGroupCustomControl Then
                Return DirectCast(oItem, KryptonRibbonGroupCustomControl).CustomControl
            End If
            Return Nothing
        End Function

        Private Sub SelectPage()
            For Each p As TabPage In TabPages
                If p.Tag Is _SelectedTab Then
                    MyBase.SelectedTab = p
                    Exit For
                End If
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _Initializing = False
            OnRibbonChanged()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            RemoveHandler RibbonChanges.Changed, _Changed
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    Public Class KryptonContextMenuItemCollection
        Inherits List(Of KryptonContextMenuItemBase)
    End Class

    Public Class KryptonContextMenuSeparator
        Inherits KryptonContextMenuItemBase
    End Class

    Public Class KryptonContextMenuHeading
        Inherits KryptonContextMenuItemBase
        Public Property Text As String = ""
        Public Property ExtraText As String = ""
        Public Property Image As Image
        Public Property ToolTipTitle As String = ""
        Public Property ToolTipBody As String = ""
        Public Property ToolTipImage As Image
        Public Property ToolTipStyle As LabelStyle
        Public Event Click As EventHandler
        Public Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>The base of the buttons a caller places on a header or an application menu.</summary>
    Public MustInherit Class ButtonSpec
        Inherits Component
        Public Property Text As String = ""
        Public Property ExtraText As String = ""
        Public Property Image As Image
        Public Property Tag As Object
        Public Property Visible As Boolean = True
        Public Property ToolTipTitle As String = ""
        Public Property ToolTipBody As String = ""
        Public Property ToolTipImage As Image
        Public Property ToolTipStyle As LabelStyle
        Public Property UniqueName As String = ""
        Public Event Click As EventHandler
        Public Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ButtonSpecAppMenu
        Inherits ButtonSpec
    End Class

    Partial Public Class KryptonContextMenuItem
        Public Property ExtraText As String = ""
        Public Property ShortcutKeys As Keys = Keys.None
        Public Property ShowShortcutKeys As Boolean = True
        Public Property LargeKryptonCommandImage As Boolean
    End Class

    Partial Public Class KryptonForm
        ''' <summary>Extra caption text; stored (the caption itself stays as Text sets it).</summary>
        Public Property TextExtra As String = ""
        Public Property CustomCaptionArea As Rectangle
    End Class

    Partial Public Class KryptonManager
        ''' <summary>
        ''' Kept only; Krypton with this set gives tool strips the global palette's renderer.
        ''' </summary>
        Public Property GlobalApplyToolstrips As Boolean = True
    End Class

End Namespace
