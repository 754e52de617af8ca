<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiConvertMBCX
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
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_Main = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.lbl3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtMBCS = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMBCX = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Main.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Enabled = False
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(249, 231)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(169, 231)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Cancel"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(404, 231)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Finish"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(494, 359)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(324, 231)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Next >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_Main
        Me.WizardControl.Size = New System.Drawing.Size(484, 259)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Main}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(413, 4)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(61, 61)
        Me.PictureBox.TabIndex = 0
        Me.PictureBox.TabStop = False
        Me.PictureBox.Visible = False
        '
        'GradientPanel
        '
        Me.GradientPanel.BackColor = System.Drawing.SystemColors.Window
        Me.GradientPanel.Border3DStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me.GradientPanel.BorderSides = System.Windows.Forms.Border3DSide.Bottom
        Me.GradientPanel.Controls.Add(Me.lblTitle)
        Me.GradientPanel.Controls.Add(Me.lblDescription)
        Me.GradientPanel.Controls.Add(Me.PictureBox)
        Me.GradientPanel.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel.Name = "GradientPanel"
        Me.GradientPanel.Size = New System.Drawing.Size(484, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(208, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "This is the title of the Wizard Page."
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(206, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Main)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(484, 148)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Main
        '
        Me.Page_Main.BackEnabled = False
        Me.Page_Main.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Main.CancelOverFinish = False
        Me.Page_Main.Controls.Add(Me.KryptonPanel1)
        Me.Page_Main.FinishEnabled = False
        Me.Page_Main.HelpEnabled = False
        Me.Page_Main.HelpVisible = False
        Me.Page_Main.Location = New System.Drawing.Point(0, 0)
        Me.Page_Main.Name = "Page_Main"
        Me.Page_Main.Size = New System.Drawing.Size(484, 148)
        Me.Page_Main.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(484, 148)
        Me.KryptonPanel1.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox1.HeaderVisibleSecondary = False
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        '
        'GroupBox1.Panel
        '
        Me.GroupBox1.Panel.Controls.Add(Me.lbl3)
        Me.GroupBox1.Panel.Controls.Add(Me.lbl1)
        Me.GroupBox1.Panel.Controls.Add(Me.txtMBCS)
        Me.GroupBox1.Panel.Controls.Add(Me.txtMBCX)
        Me.GroupBox1.Size = New System.Drawing.Size(460, 139)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.ValuesPrimary.Heading = "Konvertierungsoptionen festlegen"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'lbl3
        '
        Me.lbl3.Location = New System.Drawing.Point(11, 59)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(285, 20)
        Me.lbl3.TabIndex = 6
        Me.lbl3.Values.Text = "Ziel: MultiBaseCS-Datenbank (*.mbcs oder *.mbce)"
        '
        'lbl1
        '
        Me.lbl1.Location = New System.Drawing.Point(11, 8)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(299, 20)
        Me.lbl1.TabIndex = 4
        Me.lbl1.Values.Text = "MultiBaseCS-Austauschformat (*.mbcx oder *.mbcex)"
        '
        'txtMBCS
        '
        Me.txtMBCS.AccessibleName = "Label1"
        Me.txtMBCS.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMBCS.AllowedChars = ""
        Me.txtMBCS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMBCS.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMBCS.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMBCS.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtMBCS.ButtonImageUser = Nothing
        Me.txtMBCS.ButtonTabStop = False
        Me.txtMBCS.ButtonToolTip = ""
        Me.txtMBCS.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMBCS.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMBCS.ContextMenuInt = Nothing
        Me.txtMBCS.DisplayMember = ""
        Me.txtMBCS.DisplayText = ""
        Me.txtMBCS.DropDownWidth = 80
        Me.txtMBCS.EingabeToolTip = ""
        Me.txtMBCS.Einheit = "Label1"
        Me.txtMBCS.EinheitWidth = 30
        Me.txtMBCS.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMBCS.FileDialog_FilterIndex = 1
        Me.txtMBCS.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMBCS.FileDialog_ShowNewFolderButton = True
        Me.txtMBCS.ForeColor = System.Drawing.Color.Coral
        Me.txtMBCS.IsButtonEnabled = True
        Me.txtMBCS.IsButtonVisible = True
        Me.txtMBCS.IsCheckForDistinctValues = True
        Me.txtMBCS.IsCheckForListItems = False
        Me.txtMBCS.IsDisableEvents = False
        Me.txtMBCS.IsEinheitVisible = False
        Me.txtMBCS.IsLabelBold = False
        Me.txtMBCS.IsLabelVisible = False
        Me.txtMBCS.IsMultiLine = False
        Me.txtMBCS.IsReadOnly = False
        Me.txtMBCS.IsShowActiveBackColor = False
        Me.txtMBCS.IsShowReadOnlyBackColor = True
        Me.txtMBCS.IsSorted = True
        Me.txtMBCS.IsUseAdjustWidthComboBox = True
        Me.txtMBCS.Label = "Label1"
        Me.txtMBCS.LabelWidth = 120
        Me.txtMBCS.Location = New System.Drawing.Point(11, 85)
        Me.txtMBCS.MaxLength = 32767
        Me.txtMBCS.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMBCS.Name = "txtMBCS"
        Me.txtMBCS.OLEDBConnection = Nothing
        Me.txtMBCS.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMBCS.SelectOnFocus = True
        Me.txtMBCS.SelectSQL = ""
        Me.txtMBCS.Size = New System.Drawing.Size(431, 21)
        Me.txtMBCS.TabIndex = 3
        Me.txtMBCS.TagExt = Nothing
        Me.txtMBCS.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMBCS.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMBCS.TextBackColor = System.Drawing.Color.White
        Me.txtMBCS.TextBorderColor = Nothing
        Me.txtMBCS.TextColor = System.Drawing.Color.Black
        Me.txtMBCS.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMBCS.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMBCS.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMBCS.Value = ""
        Me.txtMBCS.ValueMember = ""
        '
        'txtMBCX
        '
        Me.txtMBCX.AccessibleName = "Label1"
        Me.txtMBCX.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMBCX.AllowedChars = ""
        Me.txtMBCX.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMBCX.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMBCX.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMBCX.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtMBCX.ButtonImageUser = Nothing
        Me.txtMBCX.ButtonTabStop = False
        Me.txtMBCX.ButtonToolTip = ""
        Me.txtMBCX.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMBCX.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMBCX.ContextMenuInt = Nothing
        Me.txtMBCX.DisplayMember = ""
        Me.txtMBCX.DisplayText = ""
        Me.txtMBCX.DropDownWidth = 80
        Me.txtMBCX.EingabeToolTip = ""
        Me.txtMBCX.Einheit = "Label1"
        Me.txtMBCX.EinheitWidth = 30
        Me.txtMBCX.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMBCX.FileDialog_FilterIndex = 1
        Me.txtMBCX.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMBCX.FileDialog_ShowNewFolderButton = True
        Me.txtMBCX.ForeColor = System.Drawing.Color.Coral
        Me.txtMBCX.IsButtonEnabled = True
        Me.txtMBCX.IsButtonVisible = True
        Me.txtMBCX.IsCheckForDistinctValues = True
        Me.txtMBCX.IsCheckForListItems = False
        Me.txtMBCX.IsDisableEvents = False
        Me.txtMBCX.IsEinheitVisible = False
        Me.txtMBCX.IsLabelBold = False
        Me.txtMBCX.IsLabelVisible = False
        Me.txtMBCX.IsMultiLine = False
        Me.txtMBCX.IsReadOnly = False
        Me.txtMBCX.IsShowActiveBackColor = False
        Me.txtMBCX.IsShowReadOnlyBackColor = True
        Me.txtMBCX.IsSorted = True
        Me.txtMBCX.IsUseAdjustWidthComboBox = True
        Me.txtMBCX.Label = "Label1"
        Me.txtMBCX.LabelWidth = 120
        Me.txtMBCX.Location = New System.Drawing.Point(11, 32)
        Me.txtMBCX.MaxLength = 32767
        Me.txtMBCX.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMBCX.Name = "txtMBCX"
        Me.txtMBCX.OLEDBConnection = Nothing
        Me.txtMBCX.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMBCX.SelectOnFocus = True
        Me.txtMBCX.SelectSQL = ""
        Me.txtMBCX.Size = New System.Drawing.Size(431, 21)
        Me.txtMBCX.TabIndex = 1
        Me.txtMBCX.TagExt = Nothing
        Me.txtMBCX.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMBCX.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMBCX.TextBackColor = System.Drawing.Color.White
        Me.txtMBCX.TextBorderColor = Nothing
        Me.txtMBCX.TextColor = System.Drawing.Color.Black
        Me.txtMBCX.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMBCX.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMBCX.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMBCX.Value = ""
        Me.txtMBCX.ValueMember = ""
        '
        'frmAssiConvertMBCX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 259)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiConvertMBCX"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.Page_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Main.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.Panel.ResumeLayout(False)
        Me.GroupBox1.Panel.PerformLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_Main As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lbl3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtMBCS As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMBCX As NORNERIO.Standard.Controls.Eingabe
End Class
