' Provides a dialog footer strip with OK, Cancel, Apply, Help and an extra button, plus an
' optional progress bar, a hint label and a separator line, all arranged in a DevExpress layout
' control. Each visibility property stores its flag in a private field and then calls
' RefreshDesign, which shows or hides the matching layout items. It then calls ApplyMetrics, which
' derives paddings, item sizes and the control's minimum and maximum size from the current font
' height. Button captions go through Beschriften, which also refreshes the accessible name and the
' minimum button widths. OK and Apply validate the host form first and raise their events only if
' validation succeeds; the other buttons raise theirs directly.
Imports System.Windows.Forms
Imports System.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout.Utils

Namespace DevEx
Public Class FormFooter
  Inherits ctlBase
  ''' <summary>
  ''' The visibility fields hold what RefreshDesign applies to the layout items; only OK, Cancel and
  ''' Apply start out visible.
  ''' </summary>
  Dim _HelpButtonVisible As Boolean = False
  Dim _ExtraButtonVisible As Boolean = False
  Dim _ProgressVisible As Boolean = False
  Dim _LabelVisible As Boolean = False
  Dim _OKButtonVisible As Boolean = True
  Dim _CancelButtonVisible As Boolean = True
  Dim _ApplyButtonVisible As Boolean = True
  Dim _TrennlinieVisible As Boolean = False
  ''' <summary>
  ''' Created lazily by TrennlinieAnlegen the first time TrennlinieVisible becomes True, then kept
  ''' and only shown or hidden.
  ''' </summary>
  Dim _Trennlinie As SeparatorControl = Nothing

  Public Sub New()
    InitializeComponent()
    ' With CausesValidation off, moving focus into the footer is not what runs validation; OK and
    ' Apply run it explicitly through FeldGeprueft.
    CausesValidation = False
    lblLabel.Text = ""
    ' Applies the default visibility flags to the layout items right after they are created.
    RefreshDesign()
  End Sub

    ''' <summary>
    ''' Gibt den Accept-Button des Formulars zurück.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
  Public ReadOnly Property AcceptButton As System.Windows.Forms.IButtonControl
    Get
      ' Exposed as IButtonControl so a hosting form can assign it, and CancelButton below, to its
      ' own AcceptButton and CancelButton, giving Enter and Escape to the footer buttons.
      Return (cmdOK)
    End Get
  End Property
    ''' <summary>
    ''' Gibt den Cancel-Button des Formulars zurück.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
  Public ReadOnly Property CancelButton As System.Windows.Forms.IButtonControl
      Get
          Return cmdCancel
      End Get
  End Property

    Public Property LabelText As String
        Get
            Return lblLabel.Text
        End Get
        Set(value As String)
            ' The same trimmed text becomes the tooltip, so a caption cut off by AutoEllipsis can
            ' still be read in full.
            lblLabel.Text = value.Trim
            lblLabel.ToolTip = value.Trim
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property LabelToolTip As String
        Get
            Return lblLabel.ToolTip
        End Get
        Set(value As String)
            ' Appending an empty string turns Nothing into an empty string before trimming.
            lblLabel.ToolTip = (value & "").Trim
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property LabelImage As Image
        Get
            Return lblLabel.ImageOptions.Image
        End Get
        Set(value As Image)
            lblLabel.ImageOptions.Image = value
            ' Any assigned image is placed to the left of the text, vertically centred.
            lblLabel.ImageAlignToText = ImageAlignToText.LeftCenter
        End Set
    End Property
    Public Property LabelVisible As Boolean
      Get
        Return _LabelVisible
      End Get
      Set(value As Boolean)
        _LabelVisible = value
        ' Like every visibility setter, this stores the flag, lets RefreshDesign change the layout
        ' items and then lets ApplyMetrics recompute sizes, because the minimum width depends on
        ' which items are visible.
        RefreshDesign()
        ApplyMetrics()
      End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property TrennlinieVisible As Boolean
    Get
      Return _TrennlinieVisible
    End Get
    Set(value As Boolean)
      ' Unchanged values return early, so setting False before any separator exists creates
      ' nothing.
      If value = _TrennlinieVisible Then
        Exit Property
      End If
      _TrennlinieVisible = value
      If value Then
        If _Trennlinie Is Nothing Then
          TrennlinieAnlegen()
        End If
      End If
      ' When switched off, the separator is only hidden, not removed, and ApplyMetrics then leaves
      ' its height out of the footer height.
      If Not _Trennlinie Is Nothing Then
        _Trennlinie.Visible = value
      End If
      ApplyMetrics()
    End Set
  End Property
    Public Property ProgressMinimum As Integer
    Get
            Return ProgressBar.Properties.Minimum
    End Get
    Set(value As Integer)
            ProgressBar.Properties.Minimum = value
    End Set
  End Property
    Public Property ProgressMaximum As Integer
    Get
            Return ProgressBar.Properties.Maximum
    End Get
    Set(value As Integer)
            ProgressBar.Properties.Maximum = value
    End Set
  End Property
    Public Property ProgressValue As Integer
    Get
            ' Position is the bar's current value; ProgressPerformStep advances it by
            ' ProgressStep.
            Return ProgressBar.Position
    End Get
    Set(value As Integer)
            ProgressBar.Position = value
    End Set
  End Property
    Public Property ProgressStep As Integer
    Get
            Return ProgressBar.Properties.Step
    End Get
    Set(value As Integer)
            ProgressBar.Properties.Step = value
    End Set
  End Property
    Public Property ProgressVisible As Boolean
      Get
        Return _ProgressVisible
      End Get
      Set(value As Boolean)
        _ProgressVisible = value
        RefreshDesign()
        ApplyMetrics()
      End Set
    End Property
    Public Property HelpButtonVisible As Boolean
    Get
      Return _HelpButtonVisible
    End Get
    Set(value As Boolean)
      _HelpButtonVisible = value
      RefreshDesign()
      ApplyMetrics()
    End Set
  End Property
    Public Property HelpButtonEnabled As Boolean
    Get
        Return cmdHelp.Enabled
    End Get
    Set(value As Boolean)
        cmdHelp.Enabled = value
    End Set
  End Property
    Public Property HelpButtonText As String
    Get
        Return cmdHelp.Text
    End Get
    Set(value As String)
        ' Going through Beschriften keeps the accessible name and the minimum button width in step
        ' with the caption.
        Beschriften(cmdHelp, value)
    End Set
  End Property
    Public Property ExtraButtonVisible As Boolean
    Get
      Return _ExtraButtonVisible
    End Get
    Set(value As Boolean)
      _ExtraButtonVisible = value
      RefreshDesign()
      ApplyMetrics()
    End Set
  End Property
    Public Property ExtraButtonEnabled As Boolean
    Get
        Return cmdExtra.Enabled
    End Get
    Set(value As Boolean)
        cmdExtra.Enabled = value
    End Set
  End Property
    Public Property ExtraButtonText As String
    Get
        Return cmdExtra.Text
    End Get
    Set(value As String)
        Beschriften(cmdExtra, value)
    End Set
  End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ExtraButton As SimpleButton
    Get
        ' Gives callers the button itself, for example to set an image; a changed image is only
        ' counted in the button width on the next Beschriften or ApplyMetrics call.
        Return cmdExtra
    End Get
  End Property
    Public Property OKButtonVisible As Boolean
        Get
            Return _OKButtonVisible
        End Get
        Set(value As Boolean)
            _OKButtonVisible = value
            RefreshDesign()
            ApplyMetrics()
        End Set
    End Property
    Public Property OKButtonText As String
      Get
        Return cmdOK.Text
      End Get
      Set(value As String)
        Beschriften(cmdOK, value)
      End Set
    End Property
  Public Property OKButtonEnabled As Boolean
    Get
      Return cmdOK.Enabled
    End Get
    Set(value As Boolean)
      cmdOK.Enabled = value
    End Set
  End Property
  Public Property CancelButtonVisible As Boolean
    Get
      Return _CancelButtonVisible
    End Get
    Set(value As Boolean)
      _CancelButtonVisible = value
      RefreshDesign()
      ApplyMetrics()
    End Set
  End Property
  Public Property CancelButtonText As String
    Get
      Return cmdCancel.Text
    End Get
    Set(value As String)
      Beschriften(cmdCancel, value)
    End Set
  End Property
  Public Property CancelButtonEnabled As Boolean
    Get
      Return cmdCancel.Enabled
    End Get
    Set(value As Boolean)
      cmdCancel.Enabled = value
    End Set
  End Property
  Public Property ApplyButtonVisible As Boolean
    Get
      Return _ApplyButtonVisible
    End Get
    Set(value As Boolean)
      _ApplyButtonVisible = value
      RefreshDesign()
      ApplyMetrics()
    End Set
  End Property
  Public Property ApplyButtonEnabled As Boolean
    Get
      Return cmdApply.Enabled
    End Get
    Set(value As Boolean)
      cmdApply.Enabled = value
    End Set
  End Property
  Public Property ApplyButtonText As String
    Get
      Return cmdApply.Text
    End Get
    Set(value As String)
      Beschriften(cmdApply, value)
    End Set
  End Property
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ApplyButton As SimpleButton
    Get
        Return cmdApply
    End Get
  End Property
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' All sizes derive from the font height and from device units, so they are recomputed on
        ' load, on font changes and on DPI changes.
        ApplyMetrics()
    End Sub
    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)
        ApplyMetrics()
    End Sub
    Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
        MyBase.OnDpiChangedAfterParent(e)
        ApplyMetrics()
    End Sub
    ''' <summary>
    ''' Setzt den Text eines Buttons und aktualisiert dessen AccessibleName
    ''' unter Entfernung des Alt-Buchstabens (Ausdruck nach &amp; in "Hilfe").
    ''' Doppelte Ampersand-Zeichen werden dabei nur als "&amp;" verwendet.
    ''' </summary>
    Private Sub Beschriften(Knopf As SimpleButton, Text As String)
        Knopf.Text = Text.Trim()
        ' Each ampersand plus the following character is replaced by that character, so "&OK"
        ' gives "OK" and "A && B" gives "A & B".
        Knopf.AccessibleName =
        System.Text.RegularExpressions.Regex.Replace(Knopf.Text, "&(.)", "$1")
        KnopfbreitenSetzen()
    End Sub
    ''' <summary>
    ''' Setzt eine Mindestbreite für alle Buttons, so dass sie alle auch mit einem
    ''' einzelnen Buchstaben noch gut bedienbar bleiben.
    ''' Diese Änderung muss einmal erfolgen, und danach jedes Mal, nachdem die Buttons
    ''' in ihren Textinhalten geändert wurden, also über "Beschriften".
    ''' </summary>
  Private Sub KnopfbreitenSetzen()
    Dim BezugsFont As System.Drawing.Font
    Dim H As Integer
    Dim MinW As Integer
    Dim Rand As Integer
    Dim PruefButton As DevExpress.XtraEditors.SimpleButton
    Dim TW As Integer
    ' Skips the work while the buttons do not exist yet.
    If cmdOK Is Nothing Then Exit Sub
    BezugsFont = Me.Font
    H = BezugsFont.Height
    If H < 1 Then Exit Sub
    ' The minimum width is six font heights: with a font height of 15 pixels that is 90 pixels,
    ' wide enough for a one-letter caption.
    MinW = H * 6
    ' Margin of 10 logical units per side, scaled to the current DPI, e.g. 15 pixels at 144 DPI.
    Rand = Me.LogicalToDeviceUnits(10)
    For Each PruefButton In {cmdOK, cmdCancel, cmdApply, cmdHelp, cmdExtra}
      If PruefButton Is Nothing Then Continue For
      ' The needed width is the measured caption plus both margins; a caption 40 pixels wide with
      ' 10-pixel margins needs 60, so the 90-pixel minimum wins.
      TW = System.Windows.Forms.TextRenderer.MeasureText(If(PruefButton.Text, ""), PruefButton.Font).Width + (2 * Rand)
      If Not PruefButton.ImageOptions.Image Is Nothing Then
        ' An image adds its own width plus half a font height of spacing.
        TW = TW + PruefButton.ImageOptions.Image.Width + H \ 2
      End If
      ' Height 0 leaves the button height unconstrained; only the width is raised.
      PruefButton.MinimumSize = New System.Drawing.Size(System.Math.Max(MinW, TW), 0)
    Next
  End Sub
  Private Sub ApplyMetrics()
    Dim BezugsFont As System.Drawing.Font
    Dim FKn As Integer
    Dim FLabel As Integer
    Dim FRand As Integer
    Dim H As Integer
    Dim W As Integer
    If cmdOK Is Nothing Then Exit Sub
    ' Both the buttons and the layout control must exist before any metrics are applied.
    If LayoutMain Is Nothing Then Exit Sub
    BezugsFont = Me.Font
    H = BezugsFont.Height
    If H < 1 Then Exit Sub
    ' With a font height of 15, FLabel is 12 and FRand is 8, since CInt rounds 7.5 to the even 8.
    FLabel = CInt(H * 0.8)
    FRand = CInt(H * 0.5)
    ' Button minimum widths are set first because the layout's preferred sizes below depend on
    ' them.
    KnopfbreitenSetzen()
    'Ränder: seitlich 0,8 Buchstabenhöhen, oben und unten 1/2 Buchstabenhöhe:
    Root.Padding = New DevExpress.XtraLayout.Utils.Padding(FLabel, FLabel, FRand, FRand)
    '
    'Balken (12 Buchstabenhöhen breit):
    FKn = H * 12
    ' Equal custom minimum and maximum widths fix the progress bar at 12 font heights, 180 pixels
    ' for a 15-pixel font; height 0 leaves the height free.
    itemProgress.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemProgress.MinSize = New Size(FKn, 0)
    itemProgress.MaxSize = New Size(FKn, 0)
    '
    'Text:
    lblLabel.AutoSizeMode = LabelAutoSizeMode.None
    lblLabel.AutoEllipsis = True
    lblLabel.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
    'Damit kann der Label in das Grid hineinschrumpfen,
    'wird dort aber immerhin nicht auf Null eingestellt:
    itemLabel.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemLabel.MinSize = New Size(H * 6, 0)
    itemLabel.MaxSize = New Size(0, 0)
    '
    'Höhe des Grids:
    Try
      ' The preferred height is requested for the current width; an exception or a non-positive
      ' result falls back to the OK button's preferred height plus the top and bottom padding.
      H = LayoutMain.GetPreferredSize(New Size(Me.Width, 0)).Height
    Catch ex As Exception
      H = 0
    End Try
    If H < 1 Then
      H = cmdOK.PreferredSize.Height + FRand * 2
    End If
    If H < 1 Then Exit Sub
    'Breite des Grids:
    '(ohne Leerraum und Hinweistext; der Hinweistext wird
    'bei Bedarf mit seiner Mindestbreite hinzugerechnet)
    Try
      Dim _EmptySpaceVisibility As DevExpress.XtraLayout.Utils.LayoutVisibility
      Dim _LabelVisibility As DevExpress.XtraLayout.Utils.LayoutVisibility
      _EmptySpaceVisibility = EmptySpace.Visibility
      _LabelVisibility = itemLabel.Visibility
      ' The label and the empty space stretch, so both are hidden while measuring; the width then
      ' reflects only the remaining items, and Finally restores their previous visibility even if
      ' measuring fails.
      EmptySpace.Visibility = LayoutVisibility.Never
      itemLabel.Visibility = LayoutVisibility.Never
      Try
        W = LayoutMain.GetPreferredSize(New Size(0, H)).Width
      Finally
        EmptySpace.Visibility = _EmptySpaceVisibility
        itemLabel.Visibility = _LabelVisibility
      End Try
      ' A visible label adds only its minimum of six font heights, so it shrinks with ellipsis
      ' rather than widening the footer.
      If _LabelVisible Then
        W = W + itemLabel.MinSize.Width
      End If
    Catch ex As Exception
      ' Any failure in the width calculation leaves the minimum width at zero instead of stopping
      ' the sizing.
      W = 0
    End Try
    If W < 0 Then W = 0
    'Trennlinie:
    If _TrennlinieVisible Then
      If Not _Trennlinie Is Nothing Then
        ' The separator is docked above the layout control, so its height is added to the footer
        ' height.
        H = H + _Trennlinie.Height
      End If
    End If
    '
    Me.MinimumSize = New System.Drawing.Size(W, H)
    ' A maximum width of 0 means no limit, while equal minimum and maximum heights fix the
    ' footer's height.
    Me.MaximumSize = New System.Drawing.Size(0, H)
  End Sub
    Private Sub TrennlinieAnlegen()
        _Trennlinie = New SeparatorControl()
        _Trennlinie.Name = "Trennlinie"
        _Trennlinie.LineThickness = 1
        _Trennlinie.Padding = New System.Windows.Forms.Padding(0)
        ' One pixel high and docked to the top, so it spans the footer's full width.
        _Trennlinie.Size = New Size(Me.Width, 1)
    _Trennlinie.Dock = DockStyle.Top
    _Trennlinie.TabStop = False
        ' Added directly to the control's own Controls, outside the layout control.
        Me.Controls.Add(_Trennlinie)
    End Sub
    Private Sub RefreshDesign()
        ' Returns early while the layout items do not exist yet.
        If itemHelp Is Nothing Then Exit Sub
        ' BeginUpdate and EndUpdate batch the visibility changes into one relayout; Finally keeps
        ' the update calls paired if a change fails.
        LayoutMain.BeginUpdate()
        Try
            SetItemVisible(itemHelp, _HelpButtonVisible)
            SetItemVisible(itemExtra, _ExtraButtonVisible)
            SetItemVisible(itemProgress, _ProgressVisible)
            SetItemVisible(itemLabel, _LabelVisible)
            ' The label and the empty space are mutually exclusive, so exactly one of them takes
            ' up the free space.
            SetItemVisible(EmptySpace, Not _LabelVisible)
            SetItemVisible(itemOK, _OKButtonVisible)
            SetItemVisible(itemCancel, _CancelButtonVisible)
            SetItemVisible(itemApply, _ApplyButtonVisible)
        Finally
            LayoutMain.EndUpdate()
        End Try
    End Sub
    Private Shared Sub SetItemVisible(oItem As DevExpress.XtraLayout.BaseLayoutItem, bVisible As Boolean)
        If bVisible Then
            oItem.Visibility = LayoutVisibility.Always
        Else
            oItem.Visibility = LayoutVisibility.Never
        End If
    End Sub

  Public Sub ProgressPerformStep()
    ' Advances the bar by ProgressStep.
    ProgressBar.PerformStep()
  End Sub

    Public Sub SetTooltip_OK(ToolTip As String)
        ' The button's current caption becomes the tooltip title, so set the caption first; a
        ' later caption change does not update an existing tooltip.
        cmdOK.SuperTip = CreateSuperTip(cmdOK.Text, ToolTip)
    End Sub
    Public Sub SetTooltip_Cancel(ToolTip As String)
        cmdCancel.SuperTip = CreateSuperTip(cmdCancel.Text, ToolTip)
    End Sub
    Public Sub SetTooltip_Apply(ToolTip As String)
        cmdApply.SuperTip = CreateSuperTip(cmdApply.Text, ToolTip)
    End Sub
    Public Sub SetTooltip_Help(ToolTip As String)
        cmdHelp.SuperTip = CreateSuperTip(cmdHelp.Text, ToolTip)
    End Sub
    Public Sub SetTooltip_Extra(ToolTip As String)
        cmdExtra.SuperTip = CreateSuperTip(cmdExtra.Text, ToolTip)
    End Sub
  Private Shared Function CreateSuperTip(Title As String, Text As String) As DevExpress.Utils.SuperToolTip
    Dim Result As DevExpress.Utils.SuperToolTip
    ' An empty or Nothing text returns Nothing, which clears any tooltip previously set on the
    ' button.
    If System.String.IsNullOrEmpty(Text) Then
      Return Nothing
    Else
      Result = New DevExpress.Utils.SuperToolTip()
      If Not System.String.IsNullOrEmpty(Title) Then
        ' All ampersands are removed from the title, so "&OK" shows as "OK"; unlike in
        ' Beschriften, "&&" disappears entirely.
        Result.Items.AddTitle(Title.Replace("&", ""))
      End If
      Result.Items.Add(Text)
      Return Result
    End If
  End Function

  Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        RaiseEvent HelpButtonClick()
    End Sub
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' OK and Apply raise their events only after the host form validates; Cancel, Help and
        ' Extra skip validation.
        If Not FeldGeprueft() Then Exit Sub
        RaiseEvent OKButtonClick()
    End Sub
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        RaiseEvent CancelButtonClick()
    End Sub
    Private Sub cmdApply_Click(sender As Object, e As EventArgs) Handles cmdApply.Click
        If Not FeldGeprueft() Then Exit Sub
        RaiseEvent ApplyButtonClick()
    End Sub
  Private Function FeldGeprueft() As Boolean
    Dim Pruefform As System.Windows.Forms.Form
    Dim AktivesFeld As System.Windows.Forms.Control
    Pruefform = Me.FindForm()
    ' Without a host form there is nothing to validate, so the click proceeds.
    If Pruefform Is Nothing Then
      Return True
    End If

    'Die Validierung findet nur einmal statt.
    'Die Technik leitet sich von folgender Datei ab:
    '"Erweiterungen\WAF\System.Windows.Forms\AkFormUsingValidation.vb"
    AktivesFeld = Pruefform.ActiveControl
    ' Clearing the active control takes focus off the field being edited before the form's
    ' Validate call runs.
    Pruefform.ActiveControl = Nothing
    If Not Pruefform.Validate() Then
      'Wenn eine Validierungsfehler gefunden wurde, dann bleibt
      'der Fokus auf dem betroffenen Feld.
      Return False
    Else
      ' Focus returns to the previously active field unless validation already moved it elsewhere.
      If Not AktivesFeld Is Nothing AndAlso Pruefform.ActiveControl Is Nothing Then
        Pruefform.ActiveControl = AktivesFeld
      End If
      Return True
    End If
  End Function
    Private Sub cmdExtra_Click(sender As Object, e As EventArgs) Handles cmdExtra.Click
        RaiseEvent ExtraButtonClick()
    End Sub
  Private Sub Button_TextChanged(sender As Object, e As EventArgs) Handles cmdOK.TextChanged, cmdCancel.TextChanged, cmdExtra.TextChanged, cmdApply.TextChanged, cmdHelp.TextChanged
    ' Any caption change, including assignments that bypass Beschriften, recomputes widths and
    ' sizes and then reapplies item visibility.
    ApplyMetrics()
    RefreshDesign()
  End Sub
  Private Sub FormFooter_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' The visibility flags are reapplied each time the footer's own visibility changes.
        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Parameterless events, one per footer button, raised by the click handlers above.
    ''' </summary>
    Public Event HelpButtonClick()
    Public Event OKButtonClick()
    Public Event CancelButtonClick()
    Public Event ApplyButtonClick()
        Public Event ExtraButtonClick()
End Class
End Namespace
