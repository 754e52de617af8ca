''' <summary>
''' A footer strip that exposes its label, progress bar, Help/OK/Cancel/Apply buttons and separator
''' line through wrapper properties, and re-raises each button's Click as its own argument-free
''' event. OK, Cancel and Apply are kept right-aligned by ButtonsPosition, which runs whenever one
''' of them changes text or visibility, or the progress bar changes visibility. ButtonsPosition also
''' stretches the progress bar into the space left of the leftmost visible button. Help is never
''' moved by that layout. The background falls back to the system Control color whenever
''' IsThemeActivated reports false or throws, both in the constructor and in the BackgroundColor
''' setter.
''' </summary>
Public Class FormFooterStyle

#Region "Variablen"

    'Deklarieren des Delegaten für die Buttons
    Public Delegate Sub HelpButtonClickEventHandler()
    ''' <summary>
    ''' These delegates take no parameters, so subscribers learn which button was pressed only from
    ''' the event they handled, not from a sender argument.
    ''' </summary>
    Public Delegate Sub OKButtonClickEventHandler()
    Public Delegate Sub CancelButtonClickEventHandler()
    Public Delegate Sub ApplyButtonClickEventHandler()

#End Region

#Region "Ereignisse"

    ''' <summary>
    ''' Each of these events is raised only from the matching button's Click handler further down.
    ''' </summary>
    Public Event HelpButtonClick As HelpButtonClickEventHandler
    Public Event OKButtonClick As OKButtonClickEventHandler
    Public Event CancelButtonClick As CancelButtonClickEventHandler
    Public Event ApplyButtonClick As ApplyButtonClickEventHandler

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Lays the buttons out from the right edge leftwards: Apply, then Cancel, then OK, each with a
    ''' 3-pixel gap. For example, with Width 400 and three visible 75-wide buttons: tmpX = 394,
    ''' Apply goes to 306, Cancel to 218, OK to 130, and the progress bar gets width 110.
    ''' </summary>
    Public Sub ButtonsPosition()

        ' Any exception ends the layout early and is not reported; controls already moved keep
        ' their new positions.
        Try
            'Positionieren der Buttons in der UserControl

            Dim tmpX As Integer = Me.Width - 6
            Dim tmpWidth As Integer
            Dim tmpPoint As Point


            ' A hidden button takes no space, so the buttons to its left move right to close the
            ' gap.
            If cmdApply.Visible Then
                'Breite des Buttons anpassen
                tmpWidth = cmdApply.Width
                ' Only the reserved slot is widened to 85; the button's own Width is left
                ' unchanged, so a narrower button sits at the left of its slot.
                If tmpWidth < 85 Then
                    tmpWidth = 85
                End If
                'Neue X-Position
                tmpX = tmpX - tmpWidth - 3
                'Neue Position zuweisen
                tmpPoint = New Point(tmpX, cmdApply.Location.Y)
                cmdApply.Location = tmpPoint
            End If


            If cmdCancel.Visible Then
                'Breite des Buttons anpassen
                tmpWidth = cmdCancel.Width
                If tmpWidth < 85 Then
                    tmpWidth = 85
                End If
                'Neue X-Position
                tmpX = tmpX - tmpWidth - 3
                'Neue Position zuweisen
                tmpPoint = New Point(tmpX, cmdCancel.Location.Y)
                cmdCancel.Location = tmpPoint
            End If

            If cmdOK.Visible Then
                'Breite des Buttons anpassen
                tmpWidth = cmdOK.Width
                If tmpWidth < 85 Then
                    tmpWidth = 85
                End If
                'Neue X-Position
                tmpX = tmpX - tmpWidth - 3
                'Neue Position zuweisen
                tmpPoint = New Point(tmpX, cmdOK.Location.Y)
                cmdOK.Location = tmpPoint
            End If

            'Positionieren und anpassen der ProgresBar
            If ProgressBar.Visible Then
                ' tmpX is now the left edge of the leftmost visible button, or Width - 6 if none
                ' is visible; the bar starts at x = 4 and stops 16 pixels short of that edge.
                tmpWidth = tmpX - 20
                tmpPoint = New Point(4, ProgressBar.Location.Y)
                ProgressBar.Location = tmpPoint
                ProgressBar.Width = tmpWidth
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Eigenschaften"

    'Lable-Element
    Public Property LabelText() As String
        Get
            Return lblLabel.Text
        End Get
        Set(ByVal Value As String)
            ' Value must not be Nothing, since Trim is called on it; the getter returns the
            ' trimmed text, not the exact string that was set.
            lblLabel.Text = Value.Trim
        End Set
    End Property

    Public Property LabelVisible() As Boolean
        Get
            Return lblLabel.Visible
        End Get
        Set(ByVal Value As Boolean)
            lblLabel.Visible = Value
        End Set
    End Property

    'Progress-Element
    Public Property ProgressMinimum() As Integer
        Get
            Return ProgressBar.Minimum
        End Get
        Set(ByVal Value As Integer)
            ' Minimum and Maximum are passed straight to the ProgressBar, which keeps its own
            ' rules for how they relate to Value.
            ProgressBar.Minimum = Value
        End Set
    End Property

    Public Property ProgressMaximum() As Integer
        Get
            Return ProgressBar.Maximum
        End Get
        Set(ByVal Value As Integer)
            ProgressBar.Maximum = Value
        End Set
    End Property

    Public Property ProgressValue() As Integer
        Get
            Return ProgressBar.Value
        End Get
        Set(ByVal Value As Integer)
            ' The ProgressBar throws ArgumentOutOfRangeException if Value lies outside
            ' Minimum..Maximum.
            ProgressBar.Value = Value
        End Set
    End Property

    Public Property ProgressStep() As Integer
        Get
            Return ProgressBar.Step
        End Get
        Set(ByVal Value As Integer)
            ' ProgressPerformStep advances the bar by this amount.
            ProgressBar.Step = Value
        End Set
    End Property

    Public Property ProgressVisible() As Boolean
        Get
            Return ProgressBar.Visible
        End Get
        Set(ByVal Value As Boolean)
            ProgressBar.Visible = Value
        End Set
    End Property

    'Help-Button-Element
    Public Property HelpButtonVisible() As Boolean
        Get
            Return cmdHelp.Visible
        End Get
        Set(ByVal Value As Boolean)
            ' Help visibility does not trigger ButtonsPosition; Help keeps its designer position.
            cmdHelp.Visible = Value
        End Set
    End Property

    Public Property HelpButtonEnabled() As Boolean
        Get
            Return cmdHelp.Enabled
        End Get
        Set(ByVal Value As Boolean)
            cmdHelp.Enabled = Value
        End Set
    End Property

    Public Property HelpButtonText() As String
        Get
            Return cmdHelp.Values.Text
        End Get
        Set(ByVal Value As String)
            ' The button text lives in the button's Values.Text; it is trimmed, so Nothing is not
            ' accepted.
            cmdHelp.Values.Text = Value.Trim
        End Set
    End Property

    'OK-Button-Element
    Public Property OKButtonVisible() As Boolean
        Get
            Return cmdOK.Visible
        End Get
        Set(ByVal Value As Boolean)
            cmdOK.Visible = Value
        End Set
    End Property

    Public Property OKButtonText() As String
        Get
            Return cmdOK.Values.Text
        End Get
        Set(ByVal Value As String)
            ' This may change OK's text; the OK/Cancel/Apply TextChanged handlers below rerun the
            ' layout when their buttons raise TextChanged.
            cmdOK.Values.Text = Value.Trim
        End Set
    End Property

    Public Property OKButtonEnabled() As Boolean
        Get
            Return cmdOK.Enabled
        End Get
        Set(ByVal Value As Boolean)
            cmdOK.Enabled = Value
        End Set
    End Property

    'Cancel-Button-Element
    Public Property CancelButtonVisible() As Boolean
        Get
            Return cmdCancel.Visible
        End Get
        Set(ByVal Value As Boolean)
            cmdCancel.Visible = Value
        End Set
    End Property

    Public Property CancelButtonText() As String
        Get
            Return cmdCancel.Values.Text
        End Get
        Set(ByVal Value As String)
            cmdCancel.Values.Text = Value.Trim
        End Set
    End Property

    Public Property CancelButtonEnabled() As Boolean
        Get
            Return cmdCancel.Enabled
        End Get
        Set(ByVal Value As Boolean)
            cmdCancel.Enabled = Value
        End Set
    End Property

    'Apply-Button-Element
    Public Property ApplyButtonVisible() As Boolean
        Get
            Return cmdApply.Visible
        End Get
        Set(ByVal Value As Boolean)
            cmdApply.Visible = Value
        End Set
    End Property

    Public Property ApplyButtonEnabled() As Boolean
        Get
            Return cmdApply.Enabled
        End Get
        Set(ByVal Value As Boolean)
            cmdApply.Enabled = Value
        End Set
    End Property

    Public Property ApplyButtonText() As String
        Get
            Return cmdApply.Values.Text
        End Get
        Set(ByVal Value As String)
            cmdApply.Values.Text = Value.Trim
        End Set
    End Property

    'Hintergrundfarbe
    Public Property BackgroundColor As Color
        Get
            Return BackColor
        End Get
        Set(ByVal value As Color)
            ' The requested color is applied only while IsThemeActivated returns True; otherwise,
            ' or if that check throws, the system Control color is used and the value is
            ' discarded.
            Try
                If Not IsThemeActivated() Then
                    BackColor = Color.FromKnownColor(KnownColor.Control)
                Else
                    BackColor = value
                End If
            Catch ex As Exception
                'Windows XP
                BackColor = Color.FromKnownColor(KnownColor.Control)
            End Try
        End Set
    End Property

    'Linienfarbe
    Public Property LineColor As Color
        Get
            ' The separator line's color and dash style are read from and written to LineShape1.
            Return LineShape1.BorderColor
        End Get
        Set(ByVal value As Color)
            LineShape1.BorderColor = value
        End Set
    End Property

    'Linienart
    Public Property LineStyle As System.Drawing.Drawing2D.DashStyle
        Get
            Return LineShape1.BorderStyle
        End Get
        Set(ByVal value As System.Drawing.Drawing2D.DashStyle)
            LineShape1.BorderStyle = value
        End Set
    End Property

#End Region

#Region "Ereignismethoden Buttons"

    ''' <summary>
    ''' Button clicks are forwarded unchanged as the control's own parameterless events.
    ''' </summary>
    Private Sub cmdHelp_Click(sender As System.Object, e As System.EventArgs) Handles cmdHelp.Click
        RaiseEvent HelpButtonClick()
    End Sub
    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        RaiseEvent OKButtonClick()
    End Sub
    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        RaiseEvent CancelButtonClick()
    End Sub
    Private Sub cmdApply_Click(sender As System.Object, e As System.EventArgs) Handles cmdApply.Click
        RaiseEvent ApplyButtonClick()
    End Sub

#End Region

#Region "Ereignismethoden Positionierung"

    ''' <summary>
    ''' Text and visibility changes of OK, Cancel and Apply all rerun the full layout, since one
    ''' button's width or visibility shifts every button to its left.
    ''' </summary>
    Private Sub cmdApply_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.TextChanged
        ButtonsPosition()
    End Sub

    Private Sub cmdApply_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.VisibleChanged
        ButtonsPosition()
    End Sub

    Private Sub cmdCancel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.TextChanged
        ButtonsPosition()
    End Sub

    Private Sub cmdCancel_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.VisibleChanged
        ButtonsPosition()
    End Sub

    Private Sub cmdOK_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.TextChanged
        ButtonsPosition()
    End Sub

    Private Sub cmdOK_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.VisibleChanged
        ButtonsPosition()
    End Sub

    ''' <summary>
    ''' The bar's width depends on the buttons, so showing it recomputes its size; hiding it also
    ''' reruns the button layout.
    ''' </summary>
    Private Sub ProgressBar_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProgressBar.VisibleChanged
        ButtonsPosition()
    End Sub

#End Region

#Region "Weitere Methoden"

    ''' <summary>
    ''' Advances ProgressBar.Value by ProgressStep.
    ''' </summary>
    Public Sub ProgressPerformStep()
        ProgressBar.PerformStep()
    End Sub

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' InitializeComponent must run first, because the theme check below assigns BackgroundColor
    ''' and therefore touches the designer-created control.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Initialisierungen hinzufügen
        Try
            ' When a theme is active nothing is assigned here, so the designer's BackColor stays
            ' in effect.
            If Not IsThemeActivated() Then
                BackgroundColor = Color.FromKnownColor(KnownColor.Control)
            End If
        Catch ex As Exception
            'Windows XP
            BackgroundColor = Color.FromKnownColor(KnownColor.Control)
        End Try

    End Sub

#End Region

#Region "Tooltip Methoden"
    ''' <summary>
    ''' Me.ToolTip refers to the control's ToolTip component; without Me the parameter of the same
    ''' name would be used instead.
    ''' </summary>
    Public Sub SetTooltip_OK(ByVal ToolTip As String)
        Me.ToolTip.SetToolTip(cmdOK, ToolTip)
    End Sub
    Public Sub SetTooltip_Cancel(ByVal ToolTip As String)
        Me.ToolTip.SetToolTip(cmdCancel, ToolTip)
    End Sub
    Public Sub SetTooltip_Apply(ByVal ToolTip As String)
        Me.ToolTip.SetToolTip(cmdApply, ToolTip)
    End Sub
    Public Sub SetTooltip_Help(ByVal ToolTip As String)
        Me.ToolTip.SetToolTip(cmdHelp, ToolTip)
    End Sub
#End Region

End Class
