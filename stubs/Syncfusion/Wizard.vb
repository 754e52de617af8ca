' Stand-in for the Syncfusion wizard controls (WizardControl, WizardControlPage, WizardContainer, GradientPanel), written from this repository's callers.
Imports System.ComponentModel

Namespace Syncfusion.Windows.Forms

    ''' <summary>
    ''' A plain WinForms Button in this stub: IsBackStageButton and BeforeTouchSize are only stored
    ''' and change neither its look nor its behaviour, while Syncfusion's ButtonAdv draws its own
    ''' styled face.
    ''' </summary>
    Public Class ButtonAdv
        Inherits Button
        Public Property IsBackStageButton As Boolean
        Public Property BeforeTouchSize As Size
    End Class

End Namespace

Namespace Syncfusion.Windows.Forms.Tools

    ''' <summary>
    ''' This stub is a plain Panel that stores Border3DStyle and BorderSides without painting them,
    ''' and its BeginInit and EndInit do nothing; Syncfusion's GradientPanel paints its gradient
    ''' background and the chosen border.
    ''' </summary>
    Public Class GradientPanel
        Inherits Panel
        Implements ISupportInitialize
        Public Property Border3DStyle As Border3DStyle = Border3DStyle.RaisedInner
        Public Property BorderSides As Border3DSide = Border3DSide.All
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class WizardContainer
        Inherits Panel
    End Class

    Public Class WizardControlVisualStyle
    End Class

    ''' <summary>
    ''' Setting ContainerControl lays out nothing in this stub, whereas Syncfusion's GridBagLayout
    ''' arranges that control's children by their grid-bag constraints.
    ''' </summary>
    Public Class GridBagLayout
        Implements ISupportInitialize
        Public Property ContainerControl As Control
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A page: a panel with its title, description, links to the pages before and after it and the state of the wizard buttons while it is shown.</summary>
    Public Class WizardPage
        Inherits Panel
        Implements ISupportInitialize

        Private _title As String = "", _description As String = ""
        Private _next As WizardControlPage, _previous As WizardControlPage
        Private _backEnabled As Boolean = True, _nextEnabled As Boolean = True, _finishEnabled As Boolean = True
        Private _helpEnabled As Boolean = True, _helpVisible As Boolean = True, _cancelOverFinish As Boolean = True
        Private _backVisible As Boolean = True, _nextVisible As Boolean = True

        Public Event CancelClick As EventHandler
        Public Event FinishClick As EventHandler
        Public Event NextClick As CancelEventHandler
        Public Event BackClick As CancelEventHandler

        Public Property Title As String
            Get
                Return _title
            End Get
            Set(value As String)
                _title = value : Changed()
            End Set
        End Property
        Public Property Description As String
            Get
                Return _description
            End Get
            Set(value As String)
                _description = value : Changed()
            End Set
        End Property
        Public Property NextPage As WizardControlPage
            Get
                Return _next
            End Get
            Set(value As WizardControlPage)
                _next = value : Changed()
            End Set
        End Property
        Public Property PreviousPage As WizardControlPage
            Get
                Return _previous
            End Get
            Set(value As WizardControlPage)
                _previous = value : Changed()
            End Set
        End Property
        Public Property BackEnabled As Boolean
            Get
                Return _backEnabled
            End Get
            Set(value As Boolean)
                _backEnabled = value : Changed()
            End Set
        End Property
        Public Property NextEnabled As Boolean
            Get
                Return _nextEnabled
            End Get
            Set(value As Boolean)
                _nextEnabled = value : Changed()
            End Set
        End Property
        Public Property FinishEnabled As Boolean
            Get
                Return _finishEnabled
            End Get
            Set(value As Boolean)
                _finishEnabled = value : Changed()
            End Set
        End Property
        Public Property HelpEnabled As Boolean
            Get
                Return _helpEnabled
            End Get
            Set(value As Boolean)
                _helpEnabled = value : Changed()
            End Set
        End Property
        Public Property HelpVisible As Boolean
            Get
                Return _helpVisible
            End Get
            Set(value As Boolean)
                _helpVisible = value : Changed()
            End Set
        End Property
        Public Property BackVisible As Boolean
            Get
                Return _backVisible
            End Get
            Set(value As Boolean)
                _backVisible = value : Changed()
            End Set
        End Property
        Public Property NextVisible As Boolean
            Get
                Return _nextVisible
            End Get
            Set(value As Boolean)
                _nextVisible = value : Changed()
            End Set
        End Property
        ''' <summary>True: the Cancel button stands where the Finish button would be; False: the Finish button is shown there and the Cancel button in its own place.</summary>
        Public Property CancelOverFinish As Boolean
            Get
                Return _cancelOverFinish
            End Get
            Set(value As Boolean)
                _cancelOverFinish = value : Changed()
            End Set
        End Property
        Public Property FullPage As Boolean
        Public Property LayoutName As String = ""
        Public Property ThemesEnabled As Boolean

        Friend Owner As WizardControl

        Private Sub Changed()
            If Owner IsNot Nothing AndAlso Owner.SelectedWizardPage Is Me Then Owner.RefreshPage()
        End Sub

        Friend Sub RaiseCancelClick()
            RaiseEvent CancelClick(Me, EventArgs.Empty)
        End Sub
        Friend Sub RaiseFinishClick()
            RaiseEvent FinishClick(Me, EventArgs.Empty)
        End Sub
        Friend Function RaiseNextClick() As Boolean
            Dim e As New CancelEventArgs
            RaiseEvent NextClick(Me, e)
            Return Not e.Cancel
        End Function
        Friend Function RaiseBackClick() As Boolean
            Dim e As New CancelEventArgs
            RaiseEvent BackClick(Me, e)
            Return Not e.Cancel
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class WizardControlPage
        Inherits WizardPage
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
    End Class

    ''' <summary>Shows one page of WizardPages at a time in WizardPageContainer and moves between them with its Back/Next/Finish/Cancel/Help buttons.</summary>
    Public Class WizardControl
        Inherits ContainerControl
        Implements ISupportInitialize

        Private _pages As WizardControlPage() = {}
        Private _selected As WizardControlPage
        Private ReadOnly _history As New Stack(Of WizardControlPage)

        Public ReadOnly Property BackButton As New ButtonAdv With {.Text = "< Back"}
        Public ReadOnly Property NextButton As New ButtonAdv With {.Text = "Next >"}
        Public ReadOnly Property FinishButton As New ButtonAdv With {.Text = "Finish"}
        Public ReadOnly Property CancelButton As New ButtonAdv With {.Text = "Cancel"}
        Public ReadOnly Property HelpButton As New ButtonAdv With {.Text = "Help"}
        Public ReadOnly Property GridBagLayout As New GridBagLayout
        Public Property Banner As Control
        Public Property BannerPanel As Control
        Public Property Title As Control
        Public Property Description As Control
        Public Property WizardPageContainer As WizardContainer
        Public Property ThemeStyle As WizardControlVisualStyle

        Public Event BeforeNext As CancelEventHandler
        Public Event BeforeBack As CancelEventHandler
        Public Event BeforeFinish As CancelEventHandler
        Public Event Finish As EventHandler
        Public Event Cancel As EventHandler
        Public Event Help As EventHandler
        Public Event SelectedPageChanged As EventHandler

        Public Sub New()
            For Each b As ButtonAdv In {BackButton, NextButton, FinishButton, CancelButton, HelpButton}
                ' The buttons get a size but no location, so all five start at the top-left corner
                ' of the control; Syncfusion's WizardControl places them in a row along its bottom
                ' edge.
                b.Size = New Size(75, 23)
                Controls.Add(b)
            Next
            AddHandler BackButton.Click, Sub() GoBack()
            AddHandler NextButton.Click, Sub() GoNext()
            AddHandler FinishButton.Click, Sub() DoFinish()
            AddHandler CancelButton.Click, Sub() DoCancel()
            AddHandler HelpButton.Click, Sub() RaiseEvent Help(Me, EventArgs.Empty)
        End Sub

        Public Property WizardPages As WizardControlPage()
            Get
                Return _pages
            End Get
            Set(value As WizardControlPage())
                _pages = If(value, {})
                For Each p As WizardControlPage In _pages
                    p.Owner = Me
                Next
                ' The wizard starts on its first page; the SelectedWizardPage the designer wrote just before is only its view state.
                If _pages.Length > 0 Then SelectedWizardPage = _pages(0) Else RefreshPage()
            End Set
        End Property

        Public Property SelectedWizardPage As WizardControlPage
            Get
                Return _selected
            End Get
            Set(value As WizardControlPage)
                If value IsNot Nothing Then value.Owner = Me
                _selected = value
                RefreshPage()
                RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property SelectedPage As WizardControlPage
            Get
                Return SelectedWizardPage
            End Get
            Set(value As WizardControlPage)
                SelectedWizardPage = value
            End Set
        End Property

        Friend Sub RefreshPage()
            Dim p As WizardControlPage = _selected
            For Each other As WizardControlPage In _pages
                If other IsNot p Then other.Visible = False
            Next
            If p Is Nothing Then Exit Sub
            p.Visible = True
            p.BringToFront()
            If Title IsNot Nothing Then Title.Text = p.Title
            If Description IsNot Nothing Then Description.Text = p.Description
            If BannerPanel IsNot Nothing Then BannerPanel.Visible = Not p.FullPage
            BackButton.Enabled = p.BackEnabled AndAlso (p.PreviousPage IsNot Nothing OrElse _history.Count > 0 OrElse Array.IndexOf(_pages, p) > 0)
            BackButton.Visible = p.BackVisible
            NextButton.Enabled = p.NextEnabled
            NextButton.Visible = p.NextVisible
            FinishButton.Enabled = p.FinishEnabled
            FinishButton.Visible = Not p.CancelOverFinish
            HelpButton.Visible = p.HelpVisible
            HelpButton.Enabled = p.HelpEnabled
        End Sub

        Private Function FollowingPage(p As WizardControlPage) As WizardControlPage
            If p.NextPage IsNot Nothing Then Return p.NextPage
            Dim i As Integer = Array.IndexOf(_pages, p)
            If i >= 0 AndAlso i < _pages.Length - 1 Then Return _pages(i + 1)
            Return Nothing
        End Function

        ''' <summary>Next: BeforeNext may cancel; then the page's NextPage (or the next page of WizardPages) is shown.</summary>
        Public Sub GoNext()
            If _selected Is Nothing OrElse Not NextButton.Enabled Then Exit Sub
            Dim e As New CancelEventArgs
            RaiseEvent BeforeNext(Me, e)
            If e.Cancel OrElse Not _selected.RaiseNextClick() Then Exit Sub
            Dim n As WizardControlPage = FollowingPage(_selected)
            If n Is Nothing Then Exit Sub
            _history.Push(_selected)
            SelectedWizardPage = n
        End Sub

        Public Sub GoBack()
            If _selected Is Nothing Then Exit Sub
            Dim e As New CancelEventArgs
            RaiseEvent BeforeBack(Me, e)
            If e.Cancel OrElse Not _selected.RaiseBackClick() Then Exit Sub
            Dim p As WizardControlPage = _selected.PreviousPage
            If p Is Nothing AndAlso _history.Count > 0 Then p = _history.Peek()
            If p Is Nothing Then
                Dim i As Integer = Array.IndexOf(_pages, _selected)
                If i > 0 Then p = _pages(i - 1)
            End If
            If p Is Nothing Then Exit Sub
            If _history.Count > 0 AndAlso _history.Peek() Is p Then _history.Pop()
            SelectedWizardPage = p
        End Sub

        Public Sub DoFinish()
            If _selected Is Nothing Then Exit Sub
            Dim e As New CancelEventArgs
            RaiseEvent BeforeFinish(Me, e)
            If e.Cancel Then Exit Sub
            _selected.RaiseFinishClick()
            RaiseEvent Finish(Me, EventArgs.Empty)
        End Sub

        Public Sub DoCancel()
            If _selected IsNot Nothing Then _selected.RaiseCancelClick()
            RaiseEvent Cancel(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            RefreshPage()
        End Sub
    End Class

End Namespace

Namespace Syncfusion.Windows.Forms.Grid.Grouping
    Partial Public Class GridTableControl
        Public ReadOnly Property HScrollBar As New Syncfusion.Windows.Forms.ScrollBarWrapper
        Public ReadOnly Property VScrollBar As New Syncfusion.Windows.Forms.ScrollBarWrapper
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms
    Public Class ScrollBarWrapper
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
    End Class
End Namespace
