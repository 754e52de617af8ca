''' <summary>
''' A dialog footer strip with a row of buttons (Help, Extended, OK, Cancel, Apply), a progress bar
''' and a label; it exposes their text, enabled state and visibility as properties and forwards each
''' button click as an event with no arguments. Setting a visibility property records the wanted
''' state and calls RefreshDesign. RefreshDesign places Help, the progress bar and the label from
''' the left, and stacks Apply, Cancel, OK and Extended leftwards from the right edge. Layout reruns
''' when those four buttons change text or size and when the footer's own visibility changes. Paint
''' draws a separator along the top edge, and one ToolTip serves every button until the control is
''' disposed.
''' </summary>
Public Class FormFooter

    Public Event HelpButtonClick()
    Public Event OKButtonClick()
    Public Event CancelButtonClick()
    Public Event ApplyButtonClick()
    Public Event ExtendedButtonClick()

    ''' <summary>
    ''' These four flags hold the requested visibility for Help, progress bar, label and Extended,
    ''' and RefreshDesign copies them onto the controls each time. OK, Cancel and Apply keep their
    ''' visibility on the buttons themselves instead.
    ''' </summary>
    Dim _HelpButtonVisible As Boolean = False
    Dim _ProgressVisible As Boolean = False
    Dim _LabelVisible As Boolean = False
    Dim _ExtendedButtonVisible As Boolean = False
    ' One tooltip for all buttons, so a second call replaces the text instead of adding a tooltip.
    Private ReadOnly _ToolTip As New ToolTip()

    Public Property LabelText As String
        Get
            Return Me.lblLabel.Text
        End Get
        Set(ByVal Value As String)
            ' Text is trimmed before it is stored, and a Nothing value raises an exception because
            ' Trim is called on it.
            Me.lblLabel.Text = Value.Trim
        End Set
    End Property

    Public Property LabelVisible As Boolean
        Get
            ' WinForms reports Visible as False while any parent is hidden, so this can read False
            ' right after being set True; _LabelVisible keeps the requested value.
            Return Me.lblLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            _LabelVisible = value
            RefreshDesign()
        End Set
    End Property

    Public Property ProgressMinimum As Integer
        Get
            Return Me.ProgressBar.Minimum
        End Get
        Set(ByVal Value As Integer)
            Me.ProgressBar.Minimum = Value
        End Set
    End Property

    Public Property ProgressMaximum As Integer
        Get
            Return Me.ProgressBar.Maximum
        End Get
        Set(ByVal Value As Integer)
            Me.ProgressBar.Maximum = Value
        End Set
    End Property

    Public Property ProgressValue As Integer
        Get
            Return Me.ProgressBar.Value
        End Get
        Set(ByVal Value As Integer)
            ' ProgressBar rejects values outside Minimum..Maximum with an
            ' ArgumentOutOfRangeException, so set the range before the value.
            Me.ProgressBar.Value = Value
        End Set
    End Property

    Public Property ProgressStep As Integer
        Get
            Return Me.ProgressBar.Step
        End Get
        Set(ByVal Value As Integer)
            Me.ProgressBar.Step = Value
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

    Public Property ExtendedButtonVisible As Boolean
        Get
            Return Me.cmdExtended.Visible
        End Get
        Set(ByVal value As Boolean)
            _ExtendedButtonVisible = value
            RefreshDesign()
        End Set
    End Property

    Public Property ExtendedButtonText As String
        Get
            Return Me.cmdExtended.Values.Text
        End Get
        Set(ByVal value As String)
            Me.cmdExtended.Values.Text = value.Trim
        End Set
    End Property

    Public Property ExtendedButtonEnabled As Boolean
        Get
            Return Me.cmdExtended.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.cmdExtended.Enabled = value
        End Set
    End Property

    Public Property HelpButtonVisible As Boolean
        Get
            Return Me.cmdHelp.Visible
        End Get
        Set(ByVal value As Boolean)
            _HelpButtonVisible = value
            RefreshDesign()
        End Set
    End Property

    Public Property HelpButtonEnabled As Boolean
        Get
            Return Me.cmdHelp.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.cmdHelp.Enabled = value
        End Set
    End Property

    Public Property HelpButtonText As String
        Get
            Return Me.cmdHelp.Values.Text
        End Get
        Set(ByVal value As String)
            Me.cmdHelp.Values.Text = value.Trim
        End Set
    End Property

    Public Property OKButtonVisible As Boolean
        Get
            Return Me.cmdOK.Visible
        End Get
        Set(ByVal value As Boolean)
            ' Unlike Help and Extended, this writes straight to the button; RefreshDesign then
            ' reads the button's Visible to decide whether to place it.
            Me.cmdOK.Visible = value
            RefreshDesign()
        End Set
    End Property

    Public Property OKButtonText As String
        Get
            Return Me.cmdOK.Values.Text
        End Get
        Set(ByVal value As String)
            Me.cmdOK.Values.Text = value.Trim
        End Set
    End Property

    Public Property OKButtonEnabled As Boolean
        Get
            Return Me.cmdOK.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.cmdOK.Enabled = value
        End Set
    End Property

    Public Property CancelButtonVisible As Boolean
        Get
            Return Me.cmdCancel.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.cmdCancel.Visible = value
            RefreshDesign()
        End Set
    End Property

    Public Property CancelButtonText As String
        Get
            Return Me.cmdCancel.Values.Text
        End Get
        Set(ByVal value As String)
            Me.cmdCancel.Values.Text = value.Trim
        End Set
    End Property

    Public Property CancelButtonEnabled As Boolean
        Get
            Return Me.cmdCancel.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.cmdCancel.Enabled = value
        End Set
    End Property

    Public Property ApplyButtonVisible As Boolean
        Get
            Return Me.cmdApply.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.cmdApply.Visible = value
            RefreshDesign()
        End Set
    End Property

    Public Property ApplyButtonEnabled As Boolean
        Get
            Return Me.cmdApply.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.cmdApply.Enabled = value
        End Set
    End Property

    Public Property ApplyButtonText As String
        Get
            Return Me.cmdApply.Values.Text
        End Get
        Set(ByVal value As String)
            Me.cmdApply.Values.Text = value.Trim
        End Set
    End Property

    Public Shadows Property BackgroundColor As System.Drawing.Color
        Get
            Return Me.BackColor
        End Get
        Set(value As System.Drawing.Color)
            ' With no active theme the passed colour is ignored and the system Control colour is
            ' used.
            If IsThemeActivated() = False Then
                Me.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Else
                Me.BackColor = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read on every Paint, so a new colour shows on the next repaint.
    ''' </summary>
    Public Property LineColor As Drawing.Color = SystemColors.ControlDarkDark

    Private Sub RefreshDesign()
        Dim x As Integer

        ' The left group starts at Help's current Left, which RefreshDesign never moves, so Help's
        ' design-time position anchors the label and progress bar.
        x = Me.cmdHelp.Left

        Me.lblLabel.Visible = _LabelVisible

        Me.cmdHelp.Visible = _HelpButtonVisible
        Me.cmdExtended.Visible = _ExtendedButtonVisible
        Me.ProgressBar.Visible = _ProgressVisible


        If _HelpButtonVisible = True Then
            ' Example: with Help at Left 10 and Width 75, x becomes 10 + 75 + 6 = 91; a visible
            ' 100-wide progress bar then puts the label at 91 + 100 + 5 = 196.
            x += Me.cmdHelp.Width + 6
        End If

        ' The bar is moved even when hidden, so it is already in place when shown.
        Me.ProgressBar.Left = x
        If _ProgressVisible = True Then
            x += Me.ProgressBar.Width + 5
        End If

        Me.lblLabel.Left = x

        ' Buttons are packed right to left with a 9-pixel right margin and 6-pixel gaps; hidden
        ' ones take no space. Example: Width 500 gives x = 491, so an 80-wide Apply goes to Left
        ' 411 and an 80-wide Cancel to Left 325.
        x = Me.Width - 9

        ' Because Visible reads False while the footer is hidden, no button is placed then; the
        ' VisibleChanged handler reruns this once the footer appears.
        If Me.cmdApply.Visible Then
            x = x - Me.cmdApply.Width
            Me.cmdApply.Left = x
            x -= 6
        End If
        If Me.cmdCancel.Visible Then
            x = x - Me.cmdCancel.Width
            Me.cmdCancel.Left = x
            x -= 6
        End If
        If Me.cmdOK.Visible Then
            x = x - Me.cmdOK.Width
            Me.cmdOK.Left = x
            x -= 6
        End If
        If Me.cmdExtended.Visible Then
            x = x - Me.cmdExtended.Width
            Me.cmdExtended.Left = x
            x -= 6
        End If
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        RaiseEvent HelpButtonClick()
    End Sub

    Private Sub cmdExtended_Click(sender As Object, e As EventArgs) Handles cmdExtended.Click
        RaiseEvent ExtendedButtonClick()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        RaiseEvent OKButtonClick()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        RaiseEvent CancelButtonClick()
    End Sub

    Private Sub cmdApply_Click(sender As Object, e As EventArgs) Handles cmdApply.Click
        RaiseEvent ApplyButtonClick()
    End Sub

    ''' <summary>
    ''' Advances the bar by ProgressStep; WinForms stops the value at Maximum rather than
    ''' overflowing.
    ''' </summary>
    Public Sub ProgressPerformStep()
        Me.ProgressBar.PerformStep()
    End Sub

    Public Sub New()
        InitializeComponent()

        Me.lblLabel.Text = ""

        ' Sets the buttons' z-order inside KryptonPanel, where a lower index is drawn in front, so
        ' Help sits above Extended, OK, Cancel and Apply if they overlap.
        Me.KryptonPanel.Controls.SetChildIndex(Me.cmdApply, 5)
        Me.KryptonPanel.Controls.SetChildIndex(Me.cmdCancel, 4)
        Me.KryptonPanel.Controls.SetChildIndex(Me.cmdOK, 3)
        Me.KryptonPanel.Controls.SetChildIndex(Me.cmdExtended, 2)
        Me.KryptonPanel.Controls.SetChildIndex(Me.cmdHelp, 1)

        ' All four flags start False, so this first layout hides Help, Extended, the progress bar
        ' and the label until a caller turns them on.
        RefreshDesign()

        If IsThemeActivated() = False Then
            ' The setter forces the Control colour anyway when no theme is active, so the value
            ' passed here only documents the intent.
            BackgroundColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        End If
    End Sub

    ''' <summary>
    ''' Each call replaces the earlier tip for that button on the shared ToolTip instead of stacking
    ''' another one.
    ''' </summary>
    Public Sub SetTooltip_Extened(ToolTip As String)
        Dim myToolTip = _ToolTip

        myToolTip.SetToolTip(Me.cmdExtended, ToolTip)
    End Sub

    Public Sub SetTooltip_OK(ToolTip As String)
        Dim myToolTip = _ToolTip

        myToolTip.SetToolTip(Me.cmdOK, ToolTip)
    End Sub
    Public Sub SetTooltip_Cancel(ToolTip As String)
        Dim myToolTip = _ToolTip

        myToolTip.SetToolTip(Me.cmdCancel, ToolTip)
    End Sub
    Public Sub SetTooltip_Apply(ToolTip As String)
        Dim myToolTip = _ToolTip

        myToolTip.SetToolTip(Me.cmdApply, ToolTip)
    End Sub
    Public Sub SetTooltip_Help(ToolTip As String)
        Dim myToolTip = _ToolTip

        myToolTip.SetToolTip(Me.cmdHelp, ToolTip)
    End Sub

    Private Sub FormFooter_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim myPen As Pen
        ' Pen and brush are built on each paint from the current LineColor and LineStyle, so
        ' changes to either apply on the next repaint.
        myPen = New Pen(New SolidBrush(LineColor), 1)
        myPen.DashStyle = LineStyle
        ' The separator runs the full width along the top pixel row, y = 0.
        e.Graphics.DrawLine(myPen, New Point(0, 0), New Point(Me.Width, 0))
    End Sub

    ''' <summary>
    ''' One handler serves Apply, Cancel, OK and Extended so new text or widths move the right-hand
    ''' group; Help is not listed, so its changes do not relayout.
    ''' </summary>
    Private Sub cmdApply_TextChanged(sender As Object, e As EventArgs) Handles cmdApply.TextChanged, cmdCancel.TextChanged, cmdOK.TextChanged, cmdExtended.TextChanged
        RefreshDesign()
    End Sub

    Private Sub cmdApply_SizeChanged(sender As Object, e As EventArgs) Handles cmdApply.SizeChanged, cmdCancel.SizeChanged, cmdOK.SizeChanged, cmdExtended.SizeChanged
        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Reruns layout once the buttons report their real visibility.
    ''' </summary>
    Private Sub FormFooter_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        RefreshDesign()
    End Sub

    Private Sub FormFooter_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Releases the single ToolTip that every SetTooltip method shares.
        _ToolTip.Dispose()
    End Sub
End Class
