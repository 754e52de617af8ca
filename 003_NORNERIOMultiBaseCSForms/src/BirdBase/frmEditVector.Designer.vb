Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditVector
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtVectorGrad = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtVectorMeter = New NORNERIO.Standard.Controls.Eingabe()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 92)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(319, 38)
        Me.FormFooter.TabIndex = 9
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(319, 31)
        Me.Header.TabIndex = 18
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Richtungskorrektur erfassen"
        Me.Header.Values.Image = Nothing
        '
        'txtVectorGrad
        '
        Me.txtVectorGrad.AllowedChars = "0123456789NESW-"
        Me.txtVectorGrad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVectorGrad.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtVectorGrad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtVectorGrad.BackGroundColor = System.Drawing.Color.Empty
        Me.txtVectorGrad.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtVectorGrad.ButtonTabStop = False
        Me.txtVectorGrad.ButtonToolTip = "Richtungskorrektur erfassen"
        Me.txtVectorGrad.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVectorGrad.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtVectorGrad.ContextMenuInt = Nothing
        Me.txtVectorGrad.DisplayMember = ""
        Me.txtVectorGrad.DisplayText = ""
        Me.txtVectorGrad.EingabeToolTip = ""
        Me.txtVectorGrad.Einheit = "Label1"
        Me.txtVectorGrad.EinheitWidth = 30
        Me.txtVectorGrad.ForeColor = System.Drawing.Color.Coral
        Me.txtVectorGrad.IsButtonEnabled = True
        Me.txtVectorGrad.IsButtonVisible = False
        Me.txtVectorGrad.IsCheckForDistinctValues = True
        Me.txtVectorGrad.IsCheckForListItems = False
        Me.txtVectorGrad.IsDisableEvents = False
        Me.txtVectorGrad.IsEinheitVisible = False
        Me.txtVectorGrad.IsLabelBold = False
        Me.txtVectorGrad.IsLabelVisible = True
        Me.txtVectorGrad.IsMultiLine = False
        Me.txtVectorGrad.IsReadOnly = False
        Me.txtVectorGrad.IsShowActiveBackColor = False
        Me.txtVectorGrad.IsSorted = False
        Me.txtVectorGrad.Label = "Richtung"
        Me.txtVectorGrad.LabelWidth = 130
        Me.txtVectorGrad.Location = New System.Drawing.Point(12, 64)
        Me.txtVectorGrad.MaxLength = 0
        Me.txtVectorGrad.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVectorGrad.Name = "txtVectorGrad"
        Me.txtVectorGrad.OLEDBConnection = Nothing
        Me.txtVectorGrad.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtVectorGrad.SelectOnFocus = True
        Me.txtVectorGrad.SelectSQL = ""
        Me.txtVectorGrad.Size = New System.Drawing.Size(295, 21)
        Me.txtVectorGrad.TabIndex = 1
        Me.txtVectorGrad.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVectorGrad.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtVectorGrad.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtVectorGrad.TextColor = System.Drawing.Color.Black
        Me.txtVectorGrad.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtVectorGrad.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtVectorGrad.Value = ""
        Me.txtVectorGrad.ValueMember = ""
        '
        'txtVectorMeter
        '
        Me.txtVectorMeter.AllowedChars = "0123456789"
        Me.txtVectorMeter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVectorMeter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtVectorMeter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtVectorMeter.BackGroundColor = System.Drawing.Color.Empty
        Me.txtVectorMeter.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtVectorMeter.ButtonTabStop = False
        Me.txtVectorMeter.ButtonToolTip = "Abweichende Koordinate erfassen"
        Me.txtVectorMeter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVectorMeter.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtVectorMeter.ContextMenuInt = Nothing
        Me.txtVectorMeter.DisplayMember = ""
        Me.txtVectorMeter.DisplayText = ""
        Me.txtVectorMeter.EingabeToolTip = ""
        Me.txtVectorMeter.Einheit = "Label1"
        Me.txtVectorMeter.EinheitWidth = 30
        Me.txtVectorMeter.ForeColor = System.Drawing.Color.Coral
        Me.txtVectorMeter.IsButtonEnabled = True
        Me.txtVectorMeter.IsButtonVisible = False
        Me.txtVectorMeter.IsCheckForDistinctValues = True
        Me.txtVectorMeter.IsCheckForListItems = False
        Me.txtVectorMeter.IsDisableEvents = False
        Me.txtVectorMeter.IsEinheitVisible = False
        Me.txtVectorMeter.IsLabelBold = False
        Me.txtVectorMeter.IsLabelVisible = True
        Me.txtVectorMeter.IsMultiLine = False
        Me.txtVectorMeter.IsReadOnly = False
        Me.txtVectorMeter.IsShowActiveBackColor = False
        Me.txtVectorMeter.IsSorted = True
        Me.txtVectorMeter.Label = "Entfernung (in Meter)"
        Me.txtVectorMeter.LabelWidth = 130
        Me.txtVectorMeter.Location = New System.Drawing.Point(12, 37)
        Me.txtVectorMeter.MaxLength = 0
        Me.txtVectorMeter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVectorMeter.Name = "txtVectorMeter"
        Me.txtVectorMeter.OLEDBConnection = Nothing
        Me.txtVectorMeter.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtVectorMeter.SelectOnFocus = True
        Me.txtVectorMeter.SelectSQL = ""
        Me.txtVectorMeter.Size = New System.Drawing.Size(295, 21)
        Me.txtVectorMeter.TabIndex = 0
        Me.txtVectorMeter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVectorMeter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtVectorMeter.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtVectorMeter.TextColor = System.Drawing.Color.Black
        Me.txtVectorMeter.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtVectorMeter.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtVectorMeter.Value = ""
        Me.txtVectorMeter.ValueMember = ""
        '
        'frmEditVector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(319, 130)
        Me.Controls.Add(Me.txtVectorGrad)
        Me.Controls.Add(Me.txtVectorMeter)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditVector"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtVectorGrad As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtVectorMeter As NORNERIO.Standard.Controls.Eingabe
End Class
End Namespace
