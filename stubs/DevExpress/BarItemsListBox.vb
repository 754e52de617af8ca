' Stand-in for DevExpress WinForms (XtraBars pop-up menus, list box control), written from this repository's callers (part 010); not the vendor's code.
Imports System.ComponentModel

Namespace DevExpress.XtraBars

    Partial Public Class ItemClickEventArgs
        Inherits EventArgs
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As BarItem
    End Class

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    ''' <summary>An entry of a bar or pop-up menu.</summary>
    Partial Public Class BarItem
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(manager As BarManager)
            Me.Manager = manager
        End Sub

        Public Property Manager As BarManager
        Public Property Caption As String = ""
        Public Property Hint As String = ""
        Public Property Tag As Object
        Public Property Enabled As Boolean = True
        Public Property SuperTip As DevExpress.Utils.SuperToolTip
        Public ReadOnly Property ImageOptions As New DevExpress.Utils.ImageOptions
        Public Event ItemClick As ItemClickEventHandler

        ''' <summary>Clicks the entry as the user does.</summary>
        Public Overridable Sub PerformClick()
            If Enabled Then RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub
    End Class

    Partial Public Class BarButtonItem
        Inherits BarItem
        Public Sub New()
        End Sub
        Public Sub New(manager As BarManager, caption As String)
            MyBase.New(manager)
            Me.Caption = caption
        End Sub
    End Class

    ''' <summary>A check entry; entries with the same GroupIndex (not 0) exclude each other.</summary>
    Partial Public Class BarCheckItem
        Inherits BarItem

        Public Sub New()
        End Sub

        Public Sub New(manager As BarManager)
            MyBase.New(manager)
        End Sub

        Public Property GroupIndex As Integer
        Friend Property Menu As PopupMenu
        Public Event CheckedChanged As ItemClickEventHandler

        Private _Checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _Checked
            End Get
            Set(value As Boolean)
                If _Checked = value Then Return
                _Checked = value
                If value AndAlso GroupIndex <> 0 AndAlso Menu IsNot Nothing Then
                    For Each other In Menu.ItemLinks.OfType(Of BarCheckItem)()
                        If other IsNot Me AndAlso other.GroupIndex = GroupIndex Then other.Checked = False
                    Next
                End If
                RaiseEvent CheckedChanged(Me, New ItemClickEventArgs(Me))
            End Set
        End Property

        Public Overrides Sub PerformClick()
            If Not Enabled Then Return
            ' In a group a checked entry stays checked when clicked again.
            If GroupIndex = 0 OrElse Not Checked Then Checked = Not Checked
            MyBase.PerformClick()
        End Sub
    End Class

    ''' <summary>A pop-up menu of bar items, shown as a WinForms context menu.</summary>
    Partial Public Class PopupMenu
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(manager As BarManager)
            Me.Manager = manager
        End Sub

        Public Property Manager As BarManager
        Public ReadOnly Property ItemLinks As New PopupMenuItemLinks(Me)

        Public Function AddItem(item As BarItem) As BarItemLink
            ItemLinks.Add(item)
            Dim chk = TryCast(item, BarCheckItem)
            If chk IsNot Nothing Then chk.Menu = Me
            Dim link As New BarItemLink(item)
            Links(item) = link
            Return link
        End Function

        Public Sub ShowPopup(screenPos As Point)
            Dim cms As New ContextMenuStrip
            For Each it In ItemLinks
                If it.Visibility = BarItemVisibility.Never OrElse it.Visibility = BarItemVisibility.OnlyInCustomizing Then Continue For
                Dim captured = it
                Dim link As BarItemLink = Nothing
                If Links.TryGetValue(it, link) AndAlso link.BeginGroup AndAlso cms.Items.Count > 0 Then cms.Items.Add(New ToolStripSeparator)
                ' A BarSubItem becomes a plain entry with no nested menu, unlike DevExpress, which
                ' opens the sub-item's links as a sub-menu.
                Dim mi As New ToolStripMenuItem(it.Caption) With {.Enabled = it.Enabled, .Image = it.ImageOptions.Image}
                mi.ToolTipText = If(it.SuperTip IsNot Nothing, it.SuperTip.ToString(), it.Hint)
                Dim chk = TryCast(it, BarCheckItem)
                If chk IsNot Nothing Then mi.Checked = chk.Checked
                AddHandler mi.Click, Sub() captured.PerformClick()
                cms.Items.Add(mi)
            Next
            cms.Show(screenPos)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    Public Class ListBoxDrawItemEventArgs
        Inherits EventArgs
        Public Sub New(g As Graphics, bounds As Rectangle, index As Integer, item As Object, state As DrawItemState)
            Graphics = g : Me.Bounds = bounds : Me.Index = index : Me.Item = item : Me.State = state
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property Item As Object
        Public ReadOnly Property State As DrawItemState
        Private _Cache As DevExpress.Utils.GraphicsCache
        Public ReadOnly Property Cache As DevExpress.Utils.GraphicsCache
            Get
                If _Cache Is Nothing Then _Cache = New DevExpress.Utils.GraphicsCache(Graphics)
                Return _Cache
            End Get
        End Property
        ''' <summary>Colours and font of the item in its state (selected items in the highlight colours).</summary>
        Public Property Appearance As New DevExpress.Utils.AppearanceObject
        Public Property Handled As Boolean
    End Class

    Public Class CustomItemDisplayTextEventArgs
        Inherits EventArgs
        Public Sub New(item As Object, displayText As String)
            Me.Item = item
            Me.DisplayText = displayText
        End Sub
        Public ReadOnly Property Item As Object
        Public Property DisplayText As String
    End Class

    ''' <summary>List box: a WinForms ListBox; items may be drawn by DrawItem and named by CustomItemDisplayText.</summary>
    Partial Public Class ListBoxControl
        Inherits ListBox

        Public Shadows Event DrawItem(sender As Object, e As ListBoxDrawItemEventArgs)
        Public Event CustomItemDisplayText(sender As Object, e As CustomItemDisplayTextEventArgs)

        Public Sub New()
            DrawMode = DrawMode.OwnerDrawFixed
        End Sub

        ''' <summary>
        ''' Only sorted or unsorted is kept: Descending sorts ascending and reads back as Ascending,
        ''' whereas DevExpress sorts the items in descending order.
        ''' </summary>
        Public Property SortOrder As SortOrder
            Get
                Return If(Sorted, SortOrder.Ascending, SortOrder.None)
            End Get
            Set(value As SortOrder)
                Sorted = (value <> SortOrder.None)
            End Set
        End Property

        Public Shadows Function LogicalToDeviceUnits(value As Integer) As Integer
            Return Skalieren(value)
        End Function

        Public ReadOnly Property ItemCount As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>
        ''' LookAndFeel and Appearance are never read, so the list draws in the colours and font
        ''' WinForms hands to OnDrawItem; DevExpress paints the items with its skin and these
        ''' appearance settings.
        ''' </summary>
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject

        ''' <summary>The text shown for an item.</summary>
        Public Function GetItemText(index As Integer) As String
            If index < 0 OrElse index >= Items.Count Then Return ""
            Dim e As New CustomItemDisplayTextEventArgs(Items(index), MyBase.GetItemText(Items(index)))
            RaiseEvent CustomItemDisplayText(Me, e)
            Return e.DisplayText
        End Function

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            If e.Index < 0 OrElse e.Index >= Items.Count Then Return
            Dim args As New ListBoxDrawItemEventArgs(e.Graphics, e.Bounds, e.Index, Items(e.Index), e.State)
            args.Appearance.Font = e.Font
            args.Appearance.BackColor = e.BackColor
            args.Appearance.ForeColor = e.ForeColor
            RaiseEvent DrawItem(Me, args)
            If args.Handled Then Return
            e.DrawBackground()
            TextRenderer.DrawText(e.Graphics, GetItemText(e.Index), e.Font, e.Bounds, e.ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
            e.DrawFocusRectangle()
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils

    ''' <summary>Drawing surface handed to custom drawing.</summary>
    Partial Public Class GraphicsCache
        Public Sub New(g As Graphics)
            Graphics = g
        End Sub
        Public ReadOnly Property Graphics As Graphics
    End Class

End Namespace

Namespace DevExpress.Utils

    Partial Public Class AppearanceObject
        Public Sub FillRectangle(cache As DevExpress.Utils.GraphicsCache, bounds As Rectangle)
            Using b As New SolidBrush(If(BackColor.IsEmpty, SystemColors.Window, BackColor))
                cache.Graphics.FillRectangle(b, bounds)
            End Using
        End Sub

        Public Sub DrawString(cache As DevExpress.Utils.GraphicsCache, text As String, bounds As Rectangle)
            TextRenderer.DrawText(cache.Graphics, text, GetFont(), bounds, If(ForeColor.IsEmpty, SystemColors.WindowText, ForeColor), TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Sub
    End Class

End Namespace
