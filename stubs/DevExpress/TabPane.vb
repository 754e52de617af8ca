' Stand-in for DevExpress (tab pane with navigation pages), written from the callers in 009 DevEx/frmKoordinaten.

Namespace DevExpress.XtraBars.Navigation

    ''' <summary>A page of a TabPane: a real tab page whose Caption is its tab text.</summary>
    Public Class NavigationPageBase
        Inherits System.Windows.Forms.TabPage

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property
    End Class

    Public Class TabNavigationPage
        Inherits NavigationPageBase
    End Class

    Public Class SelectedPageChangedEventArgs
        Inherits EventArgs
        Public Sub New(OldPage As NavigationPageBase, Page As NavigationPageBase)
            Me.OldPage = OldPage
            Me.Page = Page
        End Sub
        Public ReadOnly Property OldPage As NavigationPageBase
        Public ReadOnly Property Page As NavigationPageBase
    End Class

    ''' <summary>The pane's pages: its tab control's pages; a page added twice (Controls.Add and AddRange) stands once.</summary>
    Public Class TabPanePageCollection
        Private ReadOnly _Owner As TabPane
        Friend Sub New(Owner As TabPane)
            _Owner = Owner
        End Sub
        Public Sub AddRange(Pages() As NavigationPageBase)
            For Each p In Pages
                If Not _Owner.TabPages.Contains(p) Then _Owner.TabPages.Add(p)
            Next
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _Owner.TabPages.Count
            End Get
        End Property
    End Class

    ''' <summary>A tab control whose selected page is chosen by index or page and reports its change.</summary>
    Public Class TabPane
        Inherits System.Windows.Forms.TabControl
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _Pages As TabPanePageCollection
        Private _LastPage As NavigationPageBase

        Public Event SelectedPageChanged(sender As Object, e As SelectedPageChangedEventArgs)

        Public Sub New()
            _Pages = New TabPanePageCollection(Me)
        End Sub

        Public ReadOnly Property Pages As TabPanePageCollection
            Get
                Return _Pages
            End Get
        End Property

        Public Property RegularSize As System.Drawing.Size

        Public Property SelectedPageIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(value As Integer)
                SelectedIndex = value
            End Set
        End Property

        Public Property SelectedPage As NavigationPageBase
            Get
                Return TryCast(SelectedTab, NavigationPageBase)
            End Get
            Set(value As NavigationPageBase)
                SelectedTab = value
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            Dim OldPage = _LastPage
            _LastPage = SelectedPage
            RaiseEvent SelectedPageChanged(Me, New SelectedPageChangedEventArgs(OldPage, _LastPage))
        End Sub

        ''' <summary>
        ''' Empty in this stub, so pages and properties set between BeginInit and EndInit take
        ''' effect at once. DevExpress controls hold back layout and updates until EndInit.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
