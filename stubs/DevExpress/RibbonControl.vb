' Stand-in for DevExpress XtraBars Ribbon (ribbon control, pages, groups, application menu, skin gallery), written from this repository's callers (part 014 clsRibbon); not the vendor's code.
' A RibbonControl is a WinForms TabControl: each visible page is a tab holding one ToolStrip with the
' links of its visible groups, separated by a line. Clicks raise the items' ItemClick; the items'
' state is copied to the strip when the application idles.
Imports System.ComponentModel
Imports DevExpress.XtraBars

Namespace DevExpress.XtraBars.Ribbon

    <Flags>
    Public Enum RibbonItemStyles
        [Default] = 0
        Large = 1
        SmallWithText = 2
        SmallWithoutText = 4
        All = 7
    End Enum

    Partial Public Class RibbonPageGroup
        Inherits Component
        Public Property Text As String = ""
        Public Property Tag As Object
        Public Property Name As String = ""
        Public Property AccessibleDescription As String = ""
        Public Property AccessibleName As String = ""
        Public Property AccessibleRole As AccessibleRole = AccessibleRole.Default
        Public Property Visible As Boolean = True
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
    End Class

    Partial Public Class RibbonPageGroupCollection
        Inherits System.Collections.ObjectModel.Collection(Of RibbonPageGroup)
    End Class

    Public Class RibbonPage
        Inherits Component

        Private ReadOnly _Shown As New Dictionary(Of BarItemLink, ToolStripItem)
        Private _Layout As String

        Public Property Text As String = ""
        Public Property Tag As Object
        Public Property Name As String = ""
        Public Property AccessibleDescription As String = ""
        Public Property AccessibleName As String = ""
        Public Property AccessibleRole As AccessibleRole = AccessibleRole.Default
        Public Property Visible As Boolean = True
        Public Property KeyTip As String = ""
        Public ReadOnly Property Groups As New RibbonPageGroupCollection

        Friend ReadOnly Property TabPage As New TabPage
        Friend ReadOnly Property Strip As New ToolStrip With {.Dock = DockStyle.Fill, .GripStyle = ToolStripGripStyle.Hidden}

        Public Sub New()
            TabPage.Controls.Add(Strip)
            ' An entry chosen from the overflow list closes the list before its command runs (Mono closes it after the click,
            ' so a dialog the command opens, or its exception dialog, left the list standing, and after a command of a
            ' sub-menu of the list it stood for the rest of the session); a sub-menu stays open at its place.
            AddHandler Strip.OverflowButton.DropDown.ItemClicked, Sub() Strip.OverflowButton.HideDropDown()
        End Sub

        ''' <summary>Lays the strip out again when groups or links changed, then copies the items' state.</summary>
        Friend Sub Aktualisieren()
            If TabPage.Text <> Text Then TabPage.Text = Text
            TabPage.Name = Name
            TabPage.AccessibleName = AccessibleName
            TabPage.AccessibleDescription = AccessibleDescription
            Dim layout = String.Join("|", Groups.Select(Function(g) g.Visible & ":" & String.Join(",", g.ItemLinks.Select(Function(l) l.GetHashCode() & l.BeginGroup))))
            If layout <> _Layout Then
                _Layout = layout
                Strip.Items.Clear()
                _Shown.Clear()
                For Each grp In Groups.Where(Function(g) g.Visible)
                    If Strip.Items.Count > 0 Then Strip.Items.Add(New ToolStripSeparator)
                    For Each link In grp.ItemLinks
                        If link.BeginGroup AndAlso Strip.Items.Count > 0 Then Strip.Items.Add(New ToolStripSeparator)
                        Dim tsi = BarStripItems.MakeItem(link)
                        Strip.Items.Add(tsi)
                        _Shown(link) = tsi
                    Next
                Next
            End If
            For Each kv In _Shown
                BarStripItems.SyncItem(kv.Key.Item, kv.Value)
            Next
        End Sub
    End Class

    Partial Public Class RibbonPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of RibbonPage)

        Private ReadOnly _Ribbon As RibbonControl

        Public Sub New(ribbon As RibbonControl)
            _Ribbon = ribbon
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As RibbonPage)
            MyBase.InsertItem(index, item)
            _Ribbon.Aktualisieren()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _Ribbon.Aktualisieren()
        End Sub
    End Class

    ''' <summary>The application button's menu: a pop-up menu of bar items.</summary>
    Public Class ApplicationMenu
        Inherits PopupMenu
        Public Property MenuDrawMode As MenuDrawMode = MenuDrawMode.Default
    End Class

    ''' <summary>A gallery item of the ribbon, shown and clicked like a button.</summary>
    Public Class RibbonGalleryBarItem
        Inherits BarButtonItem
    End Class

    Partial Public Class RibbonControl
        Inherits TabControl
        Implements ISupportInitialize

        Public Sub New()
            Manager = New BarManager With {.Form = Me}
            Pages = New RibbonPageCollection(Me)
            Dock = DockStyle.Top
            Height = 100
            AddHandler Application.Idle, AddressOf IdleAktualisieren
        End Sub

        Public ReadOnly Property Manager As BarManager
        Public ReadOnly Property Pages As RibbonPageCollection
        ''' <summary>All items of the ribbon (its manager's items).</summary>
        Public ReadOnly Property Items As BarManagerItems
            Get
                Return Manager.Items
            End Get
        End Property
        Public Property ApplicationButtonDropDownControl As Object

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Aktualisieren()
        End Sub

        Private Sub IdleAktualisieren(sender As Object, e As EventArgs)
            Aktualisieren()
        End Sub

        ''' <summary>Shows one tab per visible page (a page shown again goes to the end) and lays each page out.</summary>
        Public Sub Aktualisieren()
            Dim visible = Pages.Where(Function(p) p.Visible).Select(Function(p) p.TabPage).ToList()
            If Not visible.SequenceEqual(TabPages.Cast(Of TabPage)()) Then
                ' New pages are put in before the others leave (no TabPages.Clear): Mono's tab painting
                ' fails (ArgumentOutOfRangeException) when it paints the control while it has no pages. A
                ' shown page is selected before the old one leaves, else Mono shows the new page blank.
                For Each tp In visible.Where(Function(x) Not TabPages.Contains(x)).ToList()
                    TabPages.Add(tp)
                Next
                If visible.Count > 0 AndAlso Not visible.Contains(SelectedTab) Then SelectedTab = visible(0)
                For Each tp In TabPages.Cast(Of TabPage)().Where(Function(x) Not visible.Contains(x)).ToList()
                    TabPages.Remove(tp)
                Next
            End If
            For Each page In Pages
                page.Aktualisieren()
            Next
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            RemoveHandler Application.Idle, AddressOf IdleAktualisieren
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Helpers

    Public NotInheritable Class SkinHelper
        ''' <summary>Fills a gallery with the skins; here the gallery item only gets the skin names as its hint.</summary>
        Public Shared Sub InitSkinGallery(galleryItem As DevExpress.XtraBars.Ribbon.RibbonGalleryBarItem, useDefaultCustomization As Boolean)
            galleryItem.Hint = String.Join(", ", GetType(DevExpress.LookAndFeel.SkinStyle).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static).Select(Function(f) f.GetValue(Nothing).ToString()))
        End Sub
    End Class

End Namespace
