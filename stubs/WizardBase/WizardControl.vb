' Stand-in for the WizardBase wizard control library, written from this repository's callers: steps are panels, the control shows one step and its Back/Next/Finish/Cancel/Help buttons.
Namespace WizardBase

    <Serializable()>
    Public Class ColorPair
        Public Property BackColor1 As Color = SystemColors.Control
        Public Property BackColor2 As Color = SystemColors.Control
    End Class

    <Serializable()>
    Public Class TextAppearence
        Public Property Font As Font
        Public Property TextColor As Color = SystemColors.ControlText
    End Class

    Public Class WizardStep
        Inherits Panel
        ''' <summary>
        ''' Title, Subtitle, the images, the colours and the text appearances are only stored and
        ''' nothing here paints them, while the library's steps draw their header and side picture
        ''' from these values.
        ''' </summary>
        Public Property Title As String = ""
        Public Property Subtitle As String = ""
        Public Property BindingImage As Image
        Public Property Icon As Image
        Public Property LeftPair As ColorPair
        Public Property TitleAppearence As TextAppearence
        Public Property SubtitleAppearence As TextAppearence
    End Class

    Public Class StartStep
        Inherits WizardStep
    End Class

    Public Class IntermediateStep
        Inherits WizardStep
    End Class

    Public Class FinishStep
        Inherits WizardStep
    End Class

    Public Class WizardStepCollection
        Inherits ObjectModel.Collection(Of WizardStep)
        Private ReadOnly _owner As WizardControl

        Friend Sub New(owner As WizardControl)
            _owner = owner
        End Sub

        Public Sub AddRange(steps As WizardStep())
            For Each s As WizardStep In steps : Add(s) : Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As WizardStep)
            MyBase.InsertItem(index, item)
            _owner.StepsChanged()
        End Sub
    End Class

    ''' <summary>Shows one step at a time above a button row; Next/Back move between steps, Finish/Cancel/Help raise their events.</summary>
    Public Class WizardControl
        Inherits UserControl

        Public Event CancelButtonClick As EventHandler
        Public Event FinishButtonClick As EventHandler
        Public Event HelpButtonClick As EventHandler
        Public Event NextButtonClick As EventHandler
        Public Event BackButtonClick As EventHandler

        Private ReadOnly _host As New Panel With {.Dock = DockStyle.Fill}
        Private ReadOnly _buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
        Private ReadOnly _btnCancel As New Button With {.Text = "Cancel"}
        Private ReadOnly _btnNext As New Button With {.Text = "Next >"}
        Private ReadOnly _btnBack As New Button With {.Text = "< Back"}
        Private ReadOnly _btnHelp As New Button With {.Text = "Help"}
        Private ReadOnly _btnEula As New Button With {.Text = "Eula", .Visible = False}
        Private _current As Integer = -1

        Public ReadOnly Property WizardSteps As WizardStepCollection
        Public Property FinishButtonText As String = "Finish"
        Public Property NextButtonText As String = "Next >"

        Public Sub New()
            WizardSteps = New WizardStepCollection(Me)
            _buttons.Controls.AddRange(New Control() {_btnCancel, _btnNext, _btnBack, _btnHelp, _btnEula})
            Controls.Add(_host)
            Controls.Add(_buttons)
            AddHandler _btnCancel.Click, Sub() RaiseEvent CancelButtonClick(Me, EventArgs.Empty)
            AddHandler _btnHelp.Click, Sub() RaiseEvent HelpButtonClick(Me, EventArgs.Empty)
            AddHandler _btnBack.Click, Sub()
                                           RaiseEvent BackButtonClick(Me, EventArgs.Empty)
                                           CurrentStepIndex = _current - 1
                                       End Sub
            AddHandler _btnNext.Click, Sub()
                                           If _current >= WizardSteps.Count - 1 Then
                                               RaiseEvent FinishButtonClick(Me, EventArgs.Empty)
                                           Else
                                               RaiseEvent NextButtonClick(Me, EventArgs.Empty)
                                               CurrentStepIndex = _current + 1
                                           End If
                                       End Sub
        End Sub

        Public Property CurrentStepIndex As Integer
            Get
                Return _current
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= WizardSteps.Count Then Return
                _current = value
                _host.Controls.Clear()
                Dim s As WizardStep = WizardSteps(value)
                s.Dock = DockStyle.Fill
                _host.Controls.Add(s)
                _btnNext.Text = If(value = WizardSteps.Count - 1, FinishButtonText, NextButtonText)
                _btnBack.Enabled = BackButtonEnabled AndAlso value > 0
            End Set
        End Property

        Friend Sub StepsChanged()
            If _current < 0 Then CurrentStepIndex = 0 Else CurrentStepIndex = _current
        End Sub

        Public Property CancelButtonText As String
            Get
                Return _btnCancel.Text
            End Get
            Set(value As String)
                _btnCancel.Text = value
            End Set
        End Property
        Public Property HelpButtonText As String
            Get
                Return _btnHelp.Text
            End Get
            Set(value As String)
                _btnHelp.Text = value
            End Set
        End Property
        Public Property EulaButtonText As String
            Get
                Return _btnEula.Text
            End Get
            Set(value As String)
                _btnEula.Text = value
            End Set
        End Property
        Public Property BackButtonEnabled As Boolean
            Get
                Return _btnBack.Enabled
            End Get
            Set(value As Boolean)
                _btnBack.Enabled = value
            End Set
        End Property
        Public Property BackButtonVisible As Boolean
            Get
                Return _btnBack.Visible
            End Get
            Set(value As Boolean)
                _btnBack.Visible = value
            End Set
        End Property
        Public Property NextButtonEnabled As Boolean
            Get
                Return _btnNext.Enabled
            End Get
            Set(value As Boolean)
                _btnNext.Enabled = value
            End Set
        End Property
        Public Property NextButtonVisible As Boolean
            Get
                Return _btnNext.Visible
            End Get
            Set(value As Boolean)
                _btnNext.Visible = value
            End Set
        End Property
        Public Property CancelButtonEnabled As Boolean
            Get
                Return _btnCancel.Enabled
            End Get
            Set(value As Boolean)
                _btnCancel.Enabled = value
            End Set
        End Property
        Public Property CancelButtonVisible As Boolean
            Get
                Return _btnCancel.Visible
            End Get
            Set(value As Boolean)
                _btnCancel.Visible = value
            End Set
        End Property
        Public Property HelpButtonEnabled As Boolean
            Get
                Return _btnHelp.Enabled
            End Get
            Set(value As Boolean)
                _btnHelp.Enabled = value
            End Set
        End Property
        Public Property HelpButtonVisible As Boolean
            Get
                Return _btnHelp.Visible
            End Get
            Set(value As Boolean)
                _btnHelp.Visible = value
            End Set
        End Property
        Public Property EulaButtonEnabled As Boolean
            Get
                Return _btnEula.Enabled
            End Get
            Set(value As Boolean)
                _btnEula.Enabled = value
            End Set
        End Property
        Public Property EulaButtonVisible As Boolean
            Get
                Return _btnEula.Visible
            End Get
            Set(value As Boolean)
                _btnEula.Visible = value
            End Set
        End Property
    End Class

End Namespace
