' Builds a dialog footer strip with Help, OK, Cancel and Apply buttons, a progress bar and a
' label, and exposes their text, enabled state, visibility and progress values as properties that
' forward to those child controls. Each visibility setter and each text or size change of the
' right-hand buttons calls RefreshDesign, which lays the controls out again. Help, progress bar
' and label flow rightward from the Help button's left edge, while Apply, Cancel and OK are packed
' leftward from the right edge. Button clicks are passed on as parameterless events, and a single
' shared tooltip is released when the control is disposed.
Imports System.ComponentModel

Namespace DevEx
Public Class FormFooterDev
    'Events
    Public Event HelpButtonClick()
    Public Event OKButtonClick()
    Public Event CancelButtonClick()
    Public Event ApplyButtonClick()

    'Eigenschaften
    Private _HelpButtonVisible As Boolean = False
    Private _ProgressVisible As Boolean = False
    Private _LabelVisible As Boolean = False
    Public Property LineColor As Color = SystemColors.ControlDarkDark
    ' One tooltip for all buttons, so a second call replaces the text instead of adding a tooltip.
    Private ReadOnly _ToolTip As New System.Windows.Forms.ToolTip()


#Region "Eigenschaften"

    ''' <summary>
    ''' Returned as IButtonControl so a host form can assign it to its own AcceptButton; Enter then
    ''' clicks OK.
    ''' </summary>
    Public ReadOnly Property AcceptButton As IButtonControl
        Get
            Return cmdOK
        End Get
    End Property
    Public ReadOnly Property CancelButton As IButtonControl
        Get
            Return cmdCancel
        End Get
    End Property

    Public Property LabelText As String
        Get
            Return lblLabel.Text
        End Get
        Set(ByVal value As String)
            ' Trimmed before storing, so surrounding spaces never reach the label; a Nothing value
            ' cannot be trimmed and throws.
            lblLabel.Text = value.Trim
        End Set
    End Property
    Public Property LabelVisible As Boolean
        Get
            Return lblLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            _LabelVisible = value
            RefreshDesign()
        End Set
    End Property

    Public Property ProgressMinimum As Integer
        Get
            Return ProgressBar.Minimum
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Minimum = value
        End Set
    End Property
    Public Property ProgressMaximum As Integer
        Get
            Return ProgressBar.Maximum
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Maximum = value
        End Set
    End Property
    Public Property ProgressValue As Integer
        Get
            Return ProgressBar.Value
        End Get
        Set(ByVal value As Integer)
            ' The ProgressBar rejects values outside Minimum..Maximum with an
            ' ArgumentOutOfRangeException, so set the range before the value.
            ProgressBar.Value = value
        End Set
    End Property
    Public Property ProgressStep As Integer
        Get
            Return ProgressBar.Step
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Step = value
        End Set
    End Property
    Public Property ProgressVisible As Boolean
        Get
            Return ProgressBar.Visible
        End Get
        Set(ByVal value As Boolean)
            _ProgressVisible = value
            RefreshDesign()
        End Set
    End Property

    Public Property HelpButtonVisible As Boolean
        Get
            Return cmdHelp.Visible
        End Get
        Set(ByVal value As Boolean)
            _HelpButtonVisible = value
            RefreshDesign()
        End Set
    End Property
    Public Property HelpButtonEnabled As Boolean
        Get
            Return cmdHelp.Enabled
        End Get
        Set(ByVal value As Boolean)
            cmdHelp.Enabled = value
        End Set
    End Property
    Public Property HelpButtonText As String
        Get
            Return cmdHelp.Text
        End Get
        Set(ByVal value As String)
            cmdHelp.Text = value.Trim
        End Set
    End Property

    'OK-Button
    Public Property OKButtonVisible As Boolean
        Get
            Return cmdOK.Visible
        End Get
        Set(ByVal value As Boolean)
            ' Unlike Help, progress and label, the right-hand buttons keep no field; RefreshDesign
            ' reads their Visible property directly.
            cmdOK.Visible = value
            RefreshDesign()
        End Set
    End Property
    Public Property OKButtonText As String
        Get
            Return cmdOK.Text
        End Get
        Set(ByVal value As String)
            cmdOK.Text = value.Trim
        End Set
    End Property
    Public Property OKButtonEnabled As Boolean
        Get
            Return cmdOK.Enabled
        End Get
        Set(ByVal value As Boolean)
            cmdOK.Enabled = value
        End Set
    End Property
    Public Property CancelButtonVisible As Boolean
        Get
            Return cmdCancel.Visible
        End Get
        Set(ByVal value As Boolean)
            cmdCancel.Visible = value
            RefreshDesign()
        End Set
    End Property
    Public Property CancelButtonText As String
        Get
            Return cmdCancel.Text
        End Get
        Set(ByVal value As String)
            cmdCancel.Text = value.Trim
        End Set
    End Property
    Public Property CancelButtonEnabled As Boolean
        Get
            Return cmdCancel.Enabled
        End Get
        Set(ByVal value As Boolean)
            cmdCancel.Enabled = value
        End Set
    End Property
    Public Property ApplyButtonVisible As Boolean
        Get
            Return cmdApply.Visible
        End Get
        Set(ByVal value As Boolean)
            cmdApply.Visible = value
            RefreshDesign()
        End Set
    End Property
    Public Property ApplyButtonEnabled As Boolean
        Get
            Return cmdApply.Enabled
        End Get
        Set(ByVal value As Boolean)
            cmdApply.Enabled = value
        End Set
    End Property
    Public Property ApplyButtonText As String
        Get
            Return cmdApply.Text
        End Get
        Set(ByVal value As String)
            cmdApply.Text = value.Trim
        End Set
    End Property

    Public Overloads Property BackgroundColor As Color
        Get
            Return Me.BackColor
        End Get
        Set(ByVal value As Color)
            ' When IsThemeActivated returns False the supplied colour is ignored and the system
            ' Control colour is used instead.
            If Not IsThemeActivated() Then
                Me.BackColor =  Color.FromKnownColor(KnownColor.Control)
            Else
                Me.BackColor = value
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Example: with the Help button at Left 12 and Width 75, the progress bar goes to 93; a
    ''' 100-wide progress bar puts the label at 198. With the footer 400 wide and all three right
    ''' buttons 75 wide, Apply goes to 316, Cancel to 235 and OK to 154.
    ''' </summary>
    Private Sub RefreshDesign()
        ' The Help button is never moved; its current Left anchors the left-hand group.
        Dim posX As Integer = cmdHelp.Left
        lblLabel.Visible = _LabelVisible
        cmdHelp.Visible = _HelpButtonVisible
        ProgressBar.Visible = _ProgressVisible
        ' Hidden controls take no space, so the next visible control moves into the gap; the
        ' 6-pixel and 5-pixel steps are the spacing.
        If _HelpButtonVisible Then posX = posX + cmdHelp.Width + 6

        ProgressBar.Left = posX
        If _ProgressVisible Then posX = posX + ProgressBar.Width + 5

        lblLabel.Left = posX

        ' The right-hand group starts 9 pixels in from the right edge and is placed right to left,
        ' so OK always sits leftmost of the visible buttons.
        posX = Me.Width - 9
        If cmdApply.Visible Then
            posX = posX - cmdApply.Width
            cmdApply.Left = posX
            posX = posX - 6
        End If
        If cmdCancel.Visible Then
            posX = posX - cmdCancel.Width
            cmdCancel.Left = posX
            posX = posX - 6
        End If
        If cmdOK.Visible Then
            posX = posX - cmdOK.Width
            cmdOK.Left = posX
        End If
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        RaiseEvent HelpButtonClick()
    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        RaiseEvent OKButtonClick()
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        RaiseEvent CancelButtonClick()
    End Sub
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        RaiseEvent ApplyButtonClick()
    End Sub

    ''' <summary>
    ''' Advances the bar by ProgressStep; the ProgressBar stops the value at Maximum.
    ''' </summary>
    Public Sub ProgressPerformStep()
        ProgressBar.PerformStep()
    End Sub

    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        lblLabel.Text = ""
        ' Layout runs once here so the initial hidden state of Help, progress bar and label takes
        ' effect before the control is shown.
        RefreshDesign()
        If Not IsThemeActivated() Then
            BackgroundColor = Color.FromKnownColor(KnownColor.Control)
        End If

    End Sub

    ''' <summary>
    ''' SetToolTip on the shared tooltip replaces any earlier text for this button; an empty or
    ''' Nothing text removes it.
    ''' </summary>
    Public Sub SetTooltip_OK(ByVal ToolTip As String)
        Dim ttp As System.Windows.Forms.ToolTip = _ToolTip
        ttp.SetToolTip(cmdOK, ToolTip)
    End Sub
    Public Sub SetTooltip_Cancel(ByVal ToolTip As String)
        Dim ttp As System.Windows.Forms.ToolTip = _ToolTip
        ttp.SetToolTip(cmdCancel, ToolTip)
    End Sub
    Public Sub SetTooltip_Apply(ByVal ToolTip As String)
        Dim ttp As System.Windows.Forms.ToolTip = _ToolTip
        ttp.SetToolTip(cmdApply, ToolTip)
    End Sub
    Public Sub SetTooltip_Help(ByVal ToolTip As String)
        Dim ttp As System.Windows.Forms.ToolTip = _ToolTip
        ttp.SetToolTip(cmdHelp, ToolTip)
    End Sub

    Private Sub FormFooter_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Brush and pen are created for each paint and disposed at the end of the Using block.
        Using br As New SolidBrush(LineColor), p As New Pen(br, 1)
            ' Draws a one-pixel line across the top edge in LineColor, separating the footer from
            ' the content above.
            e.Graphics.DrawLine(p, New Point(0, 0), New Point(Me.Width, 0))
        End Using
    End Sub

    ''' <summary>
    ''' Shared by the OK, Cancel and Apply buttons, so a text change on any of them redoes the
    ''' layout.
    ''' </summary>
    Private Sub cmdApply_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.TextChanged, cmdCancel.TextChanged, cmdOK.TextChanged
        RefreshDesign()
    End Sub
    ''' <summary>
    ''' Relayout when the Apply button resizes, as its width shifts the Cancel and OK positions.
    ''' </summary>
    Private Sub cmdApply_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.SizeChanged
        RefreshDesign()
    End Sub
    Private Sub FormFooter_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Becoming visible reruns the layout against the current width and visibility state.
        RefreshDesign()
    End Sub
    Private Sub FormFooter_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The tooltip is owned by this control and is released together with it.
        _ToolTip.Dispose()
    End Sub
End Class
End Namespace
