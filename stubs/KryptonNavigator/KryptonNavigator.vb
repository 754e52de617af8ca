' Stand-in for ComponentFactory.Krypton.Navigator (the Outlook-style page navigator of 003 ctlFFHMonitoringArten/LRT), written from this repository's callers; not the vendor's code.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit

Namespace ComponentFactory.Krypton.Navigator

    ''' <summary>
    ''' Only OutlookFull exists here; the Krypton navigator's mode enumeration also has tab,
    ''' header-group and other layouts.
    ''' </summary>
    Public Enum NavigatorMode
        OutlookFull
    End Enum

    ''' <summary>One page of the navigator: a panel holding the page's controls, with the texts and images of its button.</summary>
    Public Class KryptonPage
        Inherits Panel
        Implements ISupportInitialize

        Public Property AutoHiddenSlideSize As Size
        Public Property Flags As Integer
        Public Property LastVisibleSet As Boolean
        Public Property TextTitle As String = ""
        Public Property TextDescription As String = ""
        Public Property ToolTipTitle As String = ""
        Public Property UniqueName As String = ""
        Public Property ImageLarge As Image
        Public Property ImageMedium As Image
        Public Property ImageSmall As Image

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout(False)
        End Sub
    End Class

    Public Class KryptonPageCancelEventArgs
        Inherits CancelEventArgs
        Public Sub New(Item As KryptonPage, Index As Integer)
            Me.Item = Item
            Me.Index = Index
        End Sub
        Public ReadOnly Property Item As KryptonPage
        Public ReadOnly Property Index As Integer
    End Class

    ''' <summary>The pages of a navigator; adding the first page selects it.</summary>
    Public Class KryptonPageCollection
        Inherits Collection(Of KryptonPage)
        Private ReadOnly _Owner As KryptonNavigator

        Friend Sub New(Owner As KryptonNavigator)
            _Owner = Owner
        End Sub

        Public Sub AddRange(Pages As KryptonPage())
            For Each Page In Pages : Add(Page) : Next
        End Sub

        ''' <summary>
        ''' Only insertion is hooked, so a removed page keeps its panel and its button on the
        ''' navigator, while Krypton takes a removed page off the control.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As KryptonPage)
            MyBase.InsertItem(index, item)
            _Owner.PageAdded(item)
        End Sub
    End Class

    ''' <summary>
    ''' These two settings are only stored, and no drop-down button or secondary header is ever
    ''' drawn from them, unlike Krypton, where they show or hide parts of the Outlook layout.
    ''' </summary>
    Public Class NavigatorOutlook
        Public Property ShowDropDownButton As Boolean = True
        Public Property HeaderSecondaryVisible As InheritBool = InheritBool.Inherit
    End Class

    Public Class NavigatorHeader
        Private ReadOnly _Owner As KryptonNavigator
        Friend Sub New(Owner As KryptonNavigator)
            _Owner = Owner
        End Sub
        Public Property HeaderVisiblePrimary As Boolean
            Get
                Return _Owner.HeaderLabel.Visible
            End Get
            Set(value As Boolean)
                _Owner.HeaderLabel.Visible = value
            End Set
        End Property
        Public Property HeaderVisibleSecondary As Boolean = True
    End Class

    ''' <summary>
    ''' A container of pages shown one at a time, as a tab control does: in Outlook mode a title on top, the selected
    ''' page filling the middle and one button per page stacked at the bottom. Selecting raises Selecting (cancellable,
    ''' while SelectedPage is still the old page) and then SelectedPageChanged.
    ''' </summary>
    Public Class KryptonNavigator
        Inherits Control
        Implements ISupportInitialize

        Private _SelectedPage As KryptonPage
        Friend ReadOnly HeaderLabel As New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleLeft}

        Public Event Selecting As EventHandler(Of KryptonPageCancelEventArgs)
        Public Event SelectedPageChanged As EventHandler

        Public Sub New()
            Pages = New KryptonPageCollection(Me)
            Header = New NavigatorHeader(Me)
            Controls.Add(HeaderLabel)
        End Sub

        Public ReadOnly Property Pages As KryptonPageCollection
        Public ReadOnly Property Outlook As New NavigatorOutlook
        Public ReadOnly Property Header As NavigatorHeader
        Public Property NavigatorMode As NavigatorMode = NavigatorMode.OutlookFull
        ''' <summary>
        ''' AllowPageReorder changes nothing here, and AllowTabFocus is read only when a page is
        ''' added, so changing it later leaves existing buttons as they were, unlike Krypton, which
        ''' applies it to every page button.
        ''' </summary>
        Public Property AllowPageReorder As Boolean = True
        Public Property AllowTabFocus As Boolean = True
        Public Property AllowTabSelect As Boolean = True

        Public Property SelectedPage As KryptonPage
            Get
                Return _SelectedPage
            End Get
            Set(value As KryptonPage)
                If value Is _SelectedPage Then Exit Property
                Dim e As New KryptonPageCancelEventArgs(value, Pages.IndexOf(value))
                RaiseEvent Selecting(Me, e)
                If e.Cancel Then Exit Property
                If _SelectedPage IsNot Nothing Then _SelectedPage.Visible = False
                _SelectedPage = value
                If value IsNot Nothing Then
                    value.Visible = True
                    value.BringToFront()
                    ' The title is copied at selection, so a later change to TextTitle leaves the
                    ' header unchanged, unlike Krypton, which follows the page's title.
                    HeaderLabel.Text = value.TextTitle
                Else
                    HeaderLabel.Text = ""
                End If
                RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Index of the selected page in Pages; -1 selects none.</summary>
        Public Property SelectedIndex As Integer
            Get
                Return Pages.IndexOf(_SelectedPage)
            End Get
            Set(value As Integer)
                SelectedPage = If(value >= 0 AndAlso value < Pages.Count, Pages(value), Nothing)
            End Set
        End Property

        Friend Sub PageAdded(Page As KryptonPage)
            Page.Dock = DockStyle.Fill
            Page.Visible = False
            Dim PageButton As New Button With {.Dock = DockStyle.Bottom, .Height = 30, .Text = Page.Text, .Image = Page.ImageSmall,
                .ImageAlign = ContentAlignment.MiddleLeft, .TextImageRelation = TextImageRelation.ImageBeforeText, .TabStop = AllowTabFocus}
            AddHandler PageButton.Click, Sub() If AllowTabSelect Then SelectedPage = Page
            Controls.Add(Page)
            Controls.Add(PageButton)
            ' The page fills what the title and the buttons leave free.
            Page.BringToFront()
            If _SelectedPage Is Nothing Then SelectedPage = Page
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout(False)
        End Sub
    End Class

End Namespace
