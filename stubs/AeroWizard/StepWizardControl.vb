' Stand-in for the AeroWizard wizard control library, written from this repository's callers (014 frmAppLic): pages are panels, the control shows one page under its title with Back/Next/Finish/Cancel buttons.
Imports System.ComponentModel

Namespace AeroWizard

    Public Class WizardPageConfirmEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property Page As WizardPage
        Public Sub New(Page As WizardPage)
            Me.Page = Page
        End Sub
    End Class

    Public Class WizardPage
        Inherits Panel
        Public Event Commit As EventHandler(Of WizardPageConfirmEventArgs)
        Private _allowNext As Boolean = True, _allowBack As Boolean = True, _allowCancel As Boolean = True

        Public Property AllowNext As Boolean
            Get
                Return _allowNext
            End Get
            Set(value As Boolean)
                _allowNext = value : Changed()
            End Set
        End Property

        Public Property AllowBack As Boolean
            Get
                Return _allowBack
            End Get
            Set(value As Boolean)
                _allowBack = value : Changed()
            End Set
        End Property

        Public Property AllowCancel As Boolean
            Get
                Return _allowCancel
            End Get
            Set(value As Boolean)
                _allowCancel = value : Changed()
            End Set
        End Property

        Private Sub Changed()
            TryCast(Parent?.Parent, StepWizardControl)?.UpdateButtons()
        End Sub
        Public Property IsFinishPage As Boolean

        ''' <summary>Validating, Commit and Validated in this order; False when a handler cancels.</summary>
        Friend Function Confirm() As Boolean
            Dim v As New CancelEventArgs
            OnValidating(v)
            If v.Cancel Then Return False
            Dim c As New WizardPageConfirmEventArgs(Me)
            RaiseEvent Commit(Me, c)
            If c.Cancel Then Return False
            OnValidated(EventArgs.Empty)
            Return True
        End Function
    End Class

    Public Class StepWizardControl
        Inherits UserControl
        Implements ISupportInitialize

        Public Event SelectedPageChanged As EventHandler
        Public Event Cancelling As CancelEventHandler
        Public Event Finished As EventHandler

        Private ReadOnly _title As New Label With {.Dock = DockStyle.Top, .Height = 32, .Font = New Font(SystemFonts.CaptionFont.FontFamily, 12)}
        Private ReadOnly _host As New Panel With {.Dock = DockStyle.Fill}
        Private ReadOnly _buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
        Private ReadOnly _btnCancel As New Button With {.Text = "Cancel"}
        Private ReadOnly _btnNext As New Button With {.Text = "Next"}
        Private ReadOnly _btnBack As New Button With {.Text = "Back"}
        Private ReadOnly _tip As New ToolTip
        Private _selected As WizardPage

        Public ReadOnly Property Pages As New List(Of WizardPage)
        Public Property FinishButtonText As String = "Finish"
        Public Property NextButtonText As String = "Next"
        Public Property TitleIcon As Icon

        Public Sub New()
            _buttons.Controls.AddRange(New Control() {_btnCancel, _btnNext, _btnBack})
            Controls.Add(_host)
            Controls.Add(_buttons)
            Controls.Add(_title)
            AddHandler _btnBack.Click, Sub() ShowPage(Pages.IndexOf(_selected) - 1)
            AddHandler _btnNext.Click, Sub() NextPage()
            AddHandler _btnCancel.Click, Sub() Cancel()
        End Sub

        Public Property Title As String
            Get
                Return _title.Text
            End Get
            Set(value As String)
                _title.Text = value
            End Set
        End Property

        Public Property CancelButtonText As String
            Get
                Return _btnCancel.Text
            End Get
            Set(value As String)
                _btnCancel.Text = value
            End Set
        End Property

        Public Property BackButtonToolTipText As String
            Get
                Return _tip.GetToolTip(_btnBack)
            End Get
            Set(value As String)
                _tip.SetToolTip(_btnBack, value)
            End Set
        End Property

        Public ReadOnly Property SelectedPage As WizardPage
            Get
                Return _selected
            End Get
        End Property

        Private Function IsLast(Page As WizardPage) As Boolean
            Return Page.IsFinishPage OrElse Pages.IndexOf(Page) = Pages.Count - 1
        End Function

        Private Sub ShowPage(Index As Integer)
            If Index < 0 OrElse Index >= Pages.Count Then Return
            _selected = Pages(Index)
            _host.Controls.Clear()
            _selected.Dock = DockStyle.Fill
            _host.Controls.Add(_selected)
            UpdateButtons()
            RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
        End Sub

        Friend Sub UpdateButtons()
            If _selected Is Nothing Then Return
            _btnNext.Text = If(IsLast(_selected), FinishButtonText, NextButtonText)
            _btnNext.Enabled = _selected.AllowNext
            _btnBack.Enabled = _selected.AllowBack AndAlso Pages.IndexOf(_selected) > 0
            _btnCancel.Enabled = _selected.AllowCancel
        End Sub

        ''' <summary>Confirms the shown page; then the next page, or Finished on the last one.</summary>
        Public Sub NextPage()
            If _selected Is Nothing OrElse Not _selected.AllowNext OrElse Not _selected.Confirm() Then Return
            If IsLast(_selected) Then
                ' This stub only raises Finished; the AeroWizard control also closes its parent
                ' form with DialogResult.OK at this point.
                RaiseEvent Finished(Me, EventArgs.Empty)
            Else
                ShowPage(Pages.IndexOf(_selected) + 1)
            End If
        End Sub

        Public Sub Cancel()
            ' The stub never reads the handlers' Cancel answer and closes nothing, whereas
            ' AeroWizard closes the parent form with DialogResult.Cancel when no handler cancels.
            RaiseEvent Cancelling(Me, New CancelEventArgs)
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            UpdateButtons()
            MyBase.OnLayout(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _selected Is Nothing Then ShowPage(0)
        End Sub
    End Class

End Namespace
