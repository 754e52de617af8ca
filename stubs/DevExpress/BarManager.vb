' Stand-in for DevExpress XtraBars (bar manager, tool/status bars, sub-menus, static and edit items), written from this repository's callers (part 014 clsBars); not the vendor's code.
' A Bar is a WinForms ToolStrip (a StatusStrip when docked at the bottom) on the manager's form; its
' links become ToolStrip items whose clicks raise the bar item's ItemClick. Caption, Enabled,
' Visibility, Checked, picture and progress value are copied to the strip when the application idles.
Imports System.ComponentModel

Namespace DevExpress.XtraBars

    Public Enum BarDockStyle
        None
        Left
        Top
        Right
        Bottom
        Standalone
    End Enum

    Public Enum BarItemPaintStyle
        Standard
        Caption
        CaptionInMenu
        CaptionGlyph
    End Enum

    Public Enum BarStaticItemSize
        None
        Content
        Spring
    End Enum

    Public Enum BarItemLinkAlignment
        [Default]
        Left
        Right
    End Enum

    Public Class BarShortcut
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub
        Public ReadOnly Property Key As Keys
    End Class

    Partial Public Class BarItemLinkCollection
        Inherits System.Collections.ObjectModel.Collection(Of BarItemLink)

        ''' <summary>Links the item here and returns its link.</summary>
        Public Overloads Function Add(item As BarItem) As BarItemLink
            Dim link = item.CreateLink()
            Add(link)
            Return link
        End Function
    End Class

    Partial Public Class ItemClickEventArgs
        Public Property Link As BarItemLink
    End Class

    Public Class BarButtonItemLink
        Inherits BarItemLink
        Public Sub New(item As BarItem)
            MyBase.New(item)
        End Sub
    End Class

    Public Class BarSubItemLink
        Inherits BarItemLink
        Public Sub New(item As BarItem)
            MyBase.New(item)
        End Sub
    End Class

    Public Class BarHeaderItemLink
        Inherits BarItemLink
        Public Sub New(item As BarItem)
            MyBase.New(item)
        End Sub
    End Class

    Public Enum BarButtonStyle
        [Default]
        Check
        DropDown
        CheckDropDown
    End Enum

    Public Enum MenuDrawMode
        [Default]
        LargeImagesText
        SmallImagesText
        LargeImagesTextDescription
    End Enum

    Partial Public Class BarButtonItem
        Public Property ButtonStyle As BarButtonStyle = BarButtonStyle.Default
        ''' <summary>Pressed state of a Check-style button; a click flips it.</summary>
        Public Property Down As Boolean
        Public Property ActAsDropDown As Boolean
        ''' <summary>The pop-up menu the button drops down.</summary>
        Public Property DropDownControl As Object

        Friend Overrides Function CreateLink() As BarItemLink
            Return New BarButtonItemLink(Me)
        End Function

        Friend Overrides Sub ClickFromLink(link As BarItemLink)
            If Enabled AndAlso (ButtonStyle = BarButtonStyle.Check OrElse ButtonStyle = BarButtonStyle.CheckDropDown) Then Down = Not Down
            MyBase.ClickFromLink(link)
        End Sub
    End Class

    Partial Public Class BarCheckItem
        Friend Overrides Sub ClickFromLink(link As BarItemLink)
            If Enabled AndAlso (GroupIndex = 0 OrElse Not Checked) Then Checked = Not Checked
            MyBase.ClickFromLink(link)
        End Sub
    End Class

    Public Class BarHeaderItem
        Inherits BarItem

        Friend Overrides Function CreateLink() As BarItemLink
            Return New BarHeaderItemLink(Me)
        End Function
    End Class

    ''' <summary>The entries of a pop-up menu; Add returns the entry's link.</summary>
    Public Class PopupMenuItemLinks
        Inherits List(Of BarItem)

        Private ReadOnly _Menu As PopupMenu

        Public Sub New(menu As PopupMenu)
            _Menu = menu
        End Sub

        Public Shadows Function Add(item As BarItem) As BarItemLink
            MyBase.Add(item)
            Dim chk = TryCast(item, BarCheckItem)
            If chk IsNot Nothing Then chk.Menu = _Menu
            Dim link = item.CreateLink()
            _Menu.Links(item) = link
            Return link
        End Function
    End Class

    Partial Public Class BarItemLink
        Public Property KeyTip As String = ""
    End Class

    Partial Public Class BarItem
        Public Property Name As String = ""
        Public Property Id As Integer
        Public Property PaintStyle As BarItemPaintStyle = BarItemPaintStyle.Standard
        Public Property ItemShortcut As BarShortcut
        Public Property ShowItemShortcut As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property AccessibleRole As AccessibleRole = AccessibleRole.Default
        Public Property Alignment As BarItemLinkAlignment = BarItemLinkAlignment.Default
        Public Property RibbonStyle As DevExpress.XtraBars.Ribbon.RibbonItemStyles = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Default

        Friend Overridable Function CreateLink() As BarItemLink
            Return New BarItemLink(Me)
        End Function

        ''' <summary>A click on a shown link: raises ItemClick with the item and the link.</summary>
        Friend Overridable Sub ClickFromLink(link As BarItemLink)
            If Enabled Then RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me) With {.Link = link})
        End Sub

        Public Property Glyph As Image
            Get
                Return ImageOptions.Image
            End Get
            Set(value As Image)
                ImageOptions.Image = value
            End Set
        End Property
    End Class

    Public Class BarStaticItem
        Inherits BarItem
        Public Property AutoSize As BarStaticItemSize = BarStaticItemSize.Content
        Public Property Width As Integer
        Public Property Border As DevExpress.XtraEditors.Controls.BorderStyles = DevExpress.XtraEditors.Controls.BorderStyles.Default
    End Class

    ''' <summary>An item showing a repository editor; a progress bar repository shows as a ToolStripProgressBar.</summary>
    Public Class BarEditItem
        Inherits BarItem
        Public Property Edit As DevExpress.XtraEditors.Repository.RepositoryItem
        Public Property EditValue As Object
        Public Property EditWidth As Integer = 100
    End Class

    ''' <summary>A sub-menu: its links show as the drop-down entries.</summary>
    Partial Public Class BarSubItem
        Inherits BarItem
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection

        Public Function AddItem(item As BarItem) As BarItemLink
            Return ItemLinks.Add(item)
        End Function

        Friend Overrides Function CreateLink() As BarItemLink
            Return New BarSubItemLink(Me)
        End Function
    End Class

    Public Class BarOptions
        Public Property AllowQuickCustomization As Boolean = True
        Public Property DisableClose As Boolean
        Public Property DisableCustomization As Boolean
        Public Property DrawDragBorder As Boolean = True
        Public Property UseWholeRow As Boolean
    End Class

    Partial Public Class BarManagerItems
        Inherits System.Collections.ObjectModel.Collection(Of BarItem)
    End Class

    Partial Public Class BarManager
        Public Property AllowCustomization As Boolean = True
        Public Property AllowMoveBarOnToolbar As Boolean = True
        Public Property AllowQuickCustomization As Boolean = True
        Public Property StatusBar As Bar
        Public ReadOnly Property Items As New BarManagerItems
        Public ReadOnly Property RepositoryItems As New List(Of DevExpress.XtraEditors.Repository.RepositoryItem)
        Public ReadOnly Property Bars As New List(Of Bar)
    End Class

    ''' <summary>Turns bar item links into ToolStrip items and copies the items' state onto them.</summary>
    Friend Module BarStripItems

        Friend Function MakeItem(link As BarItemLink) As ToolStripItem
            Dim item = link.Item
            Dim tsi As ToolStripItem
            Dim btn = TryCast(item, BarButtonItem)
            If TypeOf item Is BarSubItem OrElse (btn IsNot Nothing AndAlso btn.DropDownControl IsNot Nothing AndAlso btn.ActAsDropDown) Then
                Dim dd As New ToolStripDropDownButton With {.ShowDropDownArrow = True}
                dd.DropDownItems.Add(New ToolStripSeparator)
                AddHandler dd.DropDownOpening, Sub() TryCast(item, BarSubItem)?.OnPopup()
                AddHandler dd.DropDownOpening, Sub() FillMenu(dd.DropDownItems, LinksOf(item))
                tsi = dd
            ElseIf TypeOf item Is BarStaticItem Then
                Dim st = CType(item, BarStaticItem)
                Dim lbl As New ToolStripStatusLabel With {.Spring = (st.AutoSize = BarStaticItemSize.Spring), .TextAlign = ContentAlignment.MiddleLeft}
                If st.AutoSize = BarStaticItemSize.None AndAlso st.Width > 0 Then
                    lbl.AutoSize = False
                    lbl.Width = st.Width
                End If
                AddHandler lbl.Click, Sub() item.ClickFromLink(link)
                tsi = lbl
            ElseIf TypeOf item Is BarEditItem AndAlso TypeOf CType(item, BarEditItem).Edit Is DevExpress.XtraEditors.Repository.RepositoryItemProgressBar Then
                tsi = New ToolStripProgressBar With {.AutoSize = False, .Width = CType(item, BarEditItem).EditWidth}
            ElseIf btn IsNot Nothing AndAlso btn.DropDownControl IsNot Nothing Then
                Dim sb As New ToolStripSplitButton
                sb.DropDownItems.Add(New ToolStripSeparator)
                AddHandler sb.DropDownOpening, Sub() FillMenu(sb.DropDownItems, LinksOf(item))
                AddHandler sb.ButtonClick, Sub() item.ClickFromLink(link)
                tsi = sb
            Else
                tsi = New ToolStripButton
                AddHandler tsi.Click, Sub() item.ClickFromLink(link)
            End If
            tsi.Name = item.Name
            tsi.Tag = item.Tag
            If item.Alignment = BarItemLinkAlignment.Right Then tsi.Alignment = ToolStripItemAlignment.Right
            SyncItem(item, tsi)
            Return tsi
        End Function

        ''' <summary>The entries a drop-down shows: a sub-menu's links or the links of a button's pop-up menu.</summary>
        Private Function LinksOf(item As BarItem) As IEnumerable(Of BarItemLink)
            If TypeOf item Is BarSubItem Then Return CType(item, BarSubItem).ItemLinks
            Dim menu = TryCast(TryCast(item, BarButtonItem)?.DropDownControl, PopupMenu)
            If menu Is Nothing Then Return New BarItemLink() {}
            Return menu.ItemLinks.Select(Function(i) If(menu.Links.ContainsKey(i), menu.Links(i), New BarItemLink(i))).ToList()
        End Function

        Friend Sub FillMenu(target As ToolStripItemCollection, links As IEnumerable(Of BarItemLink))
            target.Clear()
            For Each link In links
                Dim item = link.Item
                If item.Visibility = BarItemVisibility.Never OrElse item.Visibility = BarItemVisibility.OnlyInCustomizing Then Continue For
                If link.BeginGroup AndAlso target.Count > 0 Then target.Add(New ToolStripSeparator)
                Dim mi As New ToolStripMenuItem With {.Name = item.Name, .Tag = item.Tag}
                If TypeOf item Is BarSubItem Then
                    mi.DropDownItems.Add(New ToolStripSeparator)
                    AddHandler mi.DropDownOpening, Sub() FillMenu(mi.DropDownItems, LinksOf(item))
                Else
                    ' Every entry that is not a sub-menu becomes a clickable menu item, a
                    ' BarHeaderItem included, whereas DevExpress shows a header item as a caption
                    ' row that cannot be clicked.
                    Dim captured = link
                    AddHandler mi.Click, Sub() item.ClickFromLink(captured)
                End If
                ' The shortcut is only written beside the menu entry and is never registered as a
                ' key, so pressing it does nothing and ShowItemShortcut is ignored; DevExpress
                ' runs the item's click when its shortcut is pressed.
                If item.ItemShortcut IsNot Nothing Then mi.ShortcutKeyDisplayString = New KeysConverter().ConvertToString(item.ItemShortcut.Key)
                SyncItem(item, mi)
                target.Add(mi)
            Next
        End Sub

        Friend Sub SyncItem(item As BarItem, tsi As ToolStripItem)
            Dim caption = If(item.Caption, "").Replace(vbCrLf, " ")
            If tsi.Text <> caption AndAlso Not TypeOf tsi Is ToolStripProgressBar Then tsi.Text = caption
            If tsi.Enabled <> item.Enabled Then tsi.Enabled = item.Enabled
            Dim visible = item.Visibility = BarItemVisibility.Always OrElse item.Visibility = BarItemVisibility.OnlyInRuntime
            If tsi.Available <> visible Then tsi.Available = visible
            If tsi.Image IsNot item.ImageOptions.Image AndAlso item.PaintStyle <> BarItemPaintStyle.Caption Then tsi.Image = item.ImageOptions.Image
            Dim tip = If(item.SuperTip IsNot Nothing, item.SuperTip.ToString(), item.Hint)
            If tsi.ToolTipText <> tip Then tsi.ToolTipText = tip
            If tsi.AccessibleName <> item.AccessibleName Then tsi.AccessibleName = item.AccessibleName
            If tsi.AccessibleDescription <> item.AccessibleDescription Then tsi.AccessibleDescription = item.AccessibleDescription
            Dim isChecked As Boolean? = Nothing
            If TypeOf item Is BarCheckItem Then isChecked = CType(item, BarCheckItem).Checked
            If TypeOf item Is BarButtonItem AndAlso CType(item, BarButtonItem).ButtonStyle = BarButtonStyle.Check Then isChecked = CType(item, BarButtonItem).Down
            If isChecked.HasValue Then
                Dim b = TryCast(tsi, ToolStripButton)
                If b IsNot Nothing AndAlso b.Checked <> isChecked.Value Then b.Checked = isChecked.Value
                Dim mi = TryCast(tsi, ToolStripMenuItem)
                If mi IsNot Nothing AndAlso mi.Checked <> isChecked.Value Then mi.Checked = isChecked.Value
            End If
            Dim pb = TryCast(tsi, ToolStripProgressBar)
            If pb IsNot Nothing Then
                Dim repo = CType(CType(item, BarEditItem).Edit, DevExpress.XtraEditors.Repository.RepositoryItemProgressBar)
                If pb.Maximum <> repo.Maximum Then pb.Maximum = repo.Maximum
                Dim value = If(CType(item, BarEditItem).EditValue Is Nothing, 0, CInt(CType(item, BarEditItem).EditValue))
                value = Math.Max(pb.Minimum, Math.Min(pb.Maximum, value))
                If pb.Value <> value Then pb.Value = value
            End If
        End Sub

    End Module

    ''' <summary>A tool or status bar of a BarManager, shown as a ToolStrip docked on the manager's form.</summary>
    Partial Public Class Bar
        Inherits Component

        Private _DockStyle As BarDockStyle = BarDockStyle.Top
        Private _Strip As ToolStrip
        Private ReadOnly _Shown As New Dictionary(Of BarItemLink, ToolStripItem)

        Public Sub New(manager As BarManager, name As String)
            Me.Manager = manager
            BarName = name
            If manager IsNot Nothing Then manager.Bars.Add(Me)
            AddHandler Application.Idle, AddressOf SyncItems
        End Sub

        Public ReadOnly Property Manager As BarManager
        Public Property BarName As String
        ''' <summary>
        ''' These options are never read, so setting them leaves the strip as it is; in DevExpress
        ''' they govern the bar's quick-customization arrow, close button, drag border and whether
        ''' it takes its whole row.
        ''' </summary>
        Public ReadOnly Property OptionsBar As New BarOptions
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection

        Public Property DockStyle As BarDockStyle
            Get
                Return _DockStyle
            End Get
            Set(value As BarDockStyle)
                _DockStyle = value
                If _Strip IsNot Nothing Then
                    _Strip.Parent?.Controls.Remove(_Strip)
                    _Strip.Dispose()
                    _Strip = Nothing
                    _Shown.Clear()
                End If
                For Each link In ItemLinks
                    ShowLink(link)
                Next
            End Set
        End Property

        ''' <summary>The ToolStrip the bar is shown on (made when first needed).</summary>
        Public ReadOnly Property Strip As ToolStrip
            Get
                If _Strip Is Nothing Then
                    _Strip = If(_DockStyle = BarDockStyle.Bottom, New StatusStrip, New ToolStrip)
                    _Strip.Name = BarName
                    Select Case _DockStyle
                        Case BarDockStyle.Bottom : _Strip.Dock = Windows.Forms.DockStyle.Bottom
                        Case BarDockStyle.Left : _Strip.Dock = Windows.Forms.DockStyle.Left
                        Case BarDockStyle.Right : _Strip.Dock = Windows.Forms.DockStyle.Right
                        Case Else : _Strip.Dock = Windows.Forms.DockStyle.Top
                    End Select
                    ' A bar docked None or Standalone gets a strip that is added to no form, so it
                    ' is never shown; DevExpress floats a None bar and shows a Standalone bar
                    ' inside a standalone dock control.
                    If Manager IsNot Nothing AndAlso Manager.Form IsNot Nothing AndAlso _DockStyle <> BarDockStyle.None AndAlso _DockStyle <> BarDockStyle.Standalone Then
                        Manager.Form.Controls.Add(_Strip)
                    End If
                End If
                Return _Strip
            End Get
        End Property

        Public Function AddItem(item As BarItem) As BarItemLink
            Dim link = ItemLinks.Add(item)
            ShowLink(link)
            Return link
        End Function

        Private Sub ShowLink(link As BarItemLink)
            If link.BeginGroup AndAlso Strip.Items.Count > 0 Then Strip.Items.Add(New ToolStripSeparator)
            Dim tsi = BarStripItems.MakeItem(link)
            Strip.Items.Add(tsi)
            _Shown(link) = tsi
        End Sub

        ''' <summary>Copies the items' state to the strip.</summary>
        Public Sub SyncItems(Optional sender As Object = Nothing, Optional e As EventArgs = Nothing)
            For Each kv In _Shown
                BarStripItems.SyncItem(kv.Key.Item, kv.Value)
            Next
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            RemoveHandler Application.Idle, AddressOf SyncItems
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Partial Public Class RepositoryItemProgressBar
        Public Sub New()
            Bar = New ProgressBar
        End Sub
    End Class

End Namespace
