Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateRingliste
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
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
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtBeobachter = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkOpenRingliste = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkCreateEMail = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 128)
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
        Me.FormFooter.Size = New System.Drawing.Size(379, 38)
        Me.FormFooter.TabIndex = 19
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.txtBeobachter)
        Me.KryptonPanel.Controls.Add(Me.chkOpenRingliste)
        Me.KryptonPanel.Controls.Add(Me.chkCreateEMail)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel.Size = New System.Drawing.Size(379, 135)
        Me.KryptonPanel.TabIndex = 21
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AllowedChars = ""
        Me.txtBeobachter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeobachter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBeobachter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBeobachter.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Lupe: Me.txtBeobachter.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Lupe
        Me.txtBeobachter.ButtonTabStop = False
        Me.txtBeobachter.ButtonToolTip = ""
        Me.txtBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeobachter.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBeobachter.ContextMenuInt = Nothing
        Me.txtBeobachter.DisplayMember = ""
        Me.txtBeobachter.DisplayText = ""
        Me.txtBeobachter.EingabeToolTip = ""
        Me.txtBeobachter.ForeColor = System.Drawing.Color.Coral
        Me.txtBeobachter.IsButtonEnabled = True
        Me.txtBeobachter.IsButtonVisible = False
        Me.txtBeobachter.IsCheckForDistinctValues = True
        Me.txtBeobachter.IsCheckForListItems = False
        Me.txtBeobachter.IsDisableEvents = False
        Me.txtBeobachter.IsLabelBold = False
        Me.txtBeobachter.IsLabelVisible = False
        Me.txtBeobachter.IsMultiLine = False
        Me.txtBeobachter.IsReadOnly = True
        Me.txtBeobachter.IsShowActiveBackColor = False
        Me.txtBeobachter.IsSorted = True
        Me.txtBeobachter.Label = "Beringer:"
        Me.txtBeobachter.LabelWidth = 100
        Me.txtBeobachter.Location = New System.Drawing.Point(12, 13)
        Me.txtBeobachter.MaxLength = 32767
        Me.txtBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.OLEDBConnection = Nothing
        Me.txtBeobachter.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBeobachter.SelectOnFocus = True
        Me.txtBeobachter.SelectSQL = ""
        Me.txtBeobachter.Size = New System.Drawing.Size(355, 21)
        Me.txtBeobachter.TabIndex = 7
        Me.txtBeobachter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeobachter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBeobachter.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBeobachter.TextColor = System.Drawing.Color.Black
        Me.txtBeobachter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeobachter.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBeobachter.Value = ""
        Me.txtBeobachter.ValueMember = ""
        '
        'chkOpenRingliste
        '
        Me.chkOpenRingliste.Location = New System.Drawing.Point(12, 42)
        Me.chkOpenRingliste.Name = "chkOpenRingliste"
        Me.chkOpenRingliste.Size = New System.Drawing.Size(109, 20)
        Me.chkOpenRingliste.TabIndex = 6
        Me.chkOpenRingliste.Values.Text = "Ringliste öffnen"
        '
        'chkCreateEMail
        '
        Me.chkCreateEMail.Location = New System.Drawing.Point(12, 68)
        Me.chkCreateEMail.Name = "chkCreateEMail"
        Me.chkCreateEMail.Size = New System.Drawing.Size(112, 20)
        Me.chkCreateEMail.TabIndex = 5
        Me.chkCreateEMail.Values.Text = "E-Mail erzeugen"
        '
        'Header
        '
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(379, 31)
        Me.Header.TabIndex = 20
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Ringausgabe abschließen"
        Me.Header.Values.Image = Nothing
        '
        'frmCreateRingliste
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(379, 166)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Controls.Add(Me.Header)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateRingliste"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkOpenRingliste As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkCreateEMail As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtBeobachter As NORNERIO.Standard.Controls.Eingabe

End Class
End Namespace
