<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiExportTable
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_Main = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtDescription = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtEMail = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtUserName = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(249, 380)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        Me.WizardControl.Banner = Nothing
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(169, 380)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Cancel"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(404, 380)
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
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(324, 380)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Next >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_Main
        Me.WizardControl.Size = New System.Drawing.Size(484, 408)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Main}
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
        Me.lblDescription.Size = New System.Drawing.Size(189, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page."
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
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Main)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(484, 297)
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
        Me.Page_Main.Size = New System.Drawing.Size(484, 297)
        Me.Page_Main.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel1.Size = New System.Drawing.Size(484, 297)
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
        Me.GroupBox1.Panel.Controls.Add(Me.txtDescription)
        Me.GroupBox1.Panel.Controls.Add(Me.txtEMail)
        Me.GroupBox1.Panel.Controls.Add(Me.txtUserName)
        Me.GroupBox1.Size = New System.Drawing.Size(460, 288)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'txtDescription
        '
        Me.txtDescription.AccessibleName = "Beschreibung"
        Me.txtDescription.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDescription.AllowedChars = ""
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDescription.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDescription.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDescription.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDescription.ButtonImageUser = Nothing
        Me.txtDescription.ButtonTabStop = False
        Me.txtDescription.ButtonToolTip = ""
        Me.txtDescription.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDescription.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDescription.ContextMenuInt = Nothing
        Me.txtDescription.DisplayMember = ""
        Me.txtDescription.DisplayText = ""
        Me.txtDescription.DropDownWidth = 80
        Me.txtDescription.EingabeToolTip = ""
        Me.txtDescription.Einheit = "Label1"
        Me.txtDescription.EinheitWidth = 30
        Me.txtDescription.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDescription.FileDialog_FilterIndex = 1
        Me.txtDescription.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDescription.FileDialog_ShowNewFolderButton = True
        Me.txtDescription.ForeColor = System.Drawing.Color.Coral
        Me.txtDescription.IsButtonEnabled = True
        Me.txtDescription.IsButtonVisible = False
        Me.txtDescription.IsCheckForDistinctValues = True
        Me.txtDescription.IsCheckForListItems = False
        Me.txtDescription.IsDisableEvents = False
        Me.txtDescription.IsEinheitVisible = False
        Me.txtDescription.IsLabelBold = False
        Me.txtDescription.IsLabelVisible = True
        Me.txtDescription.IsMultiLine = True
        Me.txtDescription.IsReadOnly = False
        Me.txtDescription.IsShowActiveBackColor = False
        Me.txtDescription.IsShowReadOnlyBackColor = True
        Me.txtDescription.IsSorted = True
        Me.txtDescription.IsUseAdjustWidthComboBox = True
        Me.txtDescription.Label = "Beschreibung"
        Me.txtDescription.LabelWidth = 120
        Me.txtDescription.Location = New System.Drawing.Point(11, 70)
        Me.txtDescription.MaxLength = 32767
        Me.txtDescription.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.OLEDBConnection = Nothing
        Me.txtDescription.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDescription.SelectOnFocus = True
        Me.txtDescription.SelectSQL = ""
        Me.txtDescription.Size = New System.Drawing.Size(430, 184)
        Me.txtDescription.TabIndex = 4
        Me.txtDescription.TagExt = Nothing
        Me.txtDescription.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDescription.TextBackColor = System.Drawing.Color.White
        Me.txtDescription.TextBorderColor = Nothing
        Me.txtDescription.TextColor = System.Drawing.Color.Black
        Me.txtDescription.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDescription.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDescription.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDescription.Value = ""
        Me.txtDescription.ValueMember = ""
        '
        'txtEMail
        '
        Me.txtEMail.AccessibleName = "Ihre E-Mail-Adresse"
        Me.txtEMail.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtEMail.AllowedChars = ""
        Me.txtEMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEMail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEMail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEMail.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEMail.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEMail.ButtonImageUser = Nothing
        Me.txtEMail.ButtonTabStop = False
        Me.txtEMail.ButtonToolTip = ""
        Me.txtEMail.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEMail.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtEMail.ContextMenuInt = Nothing
        Me.txtEMail.DisplayMember = ""
        Me.txtEMail.DisplayText = ""
        Me.txtEMail.DropDownWidth = 80
        Me.txtEMail.EingabeToolTip = ""
        Me.txtEMail.Einheit = "Label1"
        Me.txtEMail.EinheitWidth = 30
        Me.txtEMail.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtEMail.FileDialog_FilterIndex = 1
        Me.txtEMail.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtEMail.FileDialog_ShowNewFolderButton = True
        Me.txtEMail.ForeColor = System.Drawing.Color.Coral
        Me.txtEMail.IsButtonEnabled = True
        Me.txtEMail.IsButtonVisible = False
        Me.txtEMail.IsCheckForDistinctValues = True
        Me.txtEMail.IsCheckForListItems = False
        Me.txtEMail.IsDisableEvents = False
        Me.txtEMail.IsEinheitVisible = False
        Me.txtEMail.IsLabelBold = False
        Me.txtEMail.IsLabelVisible = True
        Me.txtEMail.IsMultiLine = False
        Me.txtEMail.IsReadOnly = False
        Me.txtEMail.IsShowActiveBackColor = False
        Me.txtEMail.IsShowReadOnlyBackColor = True
        Me.txtEMail.IsSorted = True
        Me.txtEMail.IsUseAdjustWidthComboBox = True
        Me.txtEMail.Label = "Ihre E-Mail-Adresse"
        Me.txtEMail.LabelWidth = 120
        Me.txtEMail.Location = New System.Drawing.Point(11, 43)
        Me.txtEMail.MaxLength = 32767
        Me.txtEMail.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEMail.Name = "txtEMail"
        Me.txtEMail.OLEDBConnection = Nothing
        Me.txtEMail.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEMail.SelectOnFocus = True
        Me.txtEMail.SelectSQL = ""
        Me.txtEMail.Size = New System.Drawing.Size(430, 21)
        Me.txtEMail.TabIndex = 3
        Me.txtEMail.TagExt = Nothing
        Me.txtEMail.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEMail.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEMail.TextBackColor = System.Drawing.Color.White
        Me.txtEMail.TextBorderColor = Nothing
        Me.txtEMail.TextColor = System.Drawing.Color.Black
        Me.txtEMail.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEMail.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtEMail.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEMail.Value = ""
        Me.txtEMail.ValueMember = ""
        '
        'txtUserName
        '
        Me.txtUserName.AccessibleName = "Ihr Name"
        Me.txtUserName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtUserName.AllowedChars = ""
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUserName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUserName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtUserName.ButtonImageUser = Nothing
        Me.txtUserName.ButtonTabStop = False
        Me.txtUserName.ButtonToolTip = ""
        Me.txtUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUserName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtUserName.ContextMenuInt = Nothing
        Me.txtUserName.DisplayMember = ""
        Me.txtUserName.DisplayText = ""
        Me.txtUserName.DropDownWidth = 80
        Me.txtUserName.EingabeToolTip = ""
        Me.txtUserName.Einheit = "Label1"
        Me.txtUserName.EinheitWidth = 30
        Me.txtUserName.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtUserName.FileDialog_FilterIndex = 1
        Me.txtUserName.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtUserName.FileDialog_ShowNewFolderButton = True
        Me.txtUserName.ForeColor = System.Drawing.Color.Coral
        Me.txtUserName.IsButtonEnabled = True
        Me.txtUserName.IsButtonVisible = False
        Me.txtUserName.IsCheckForDistinctValues = True
        Me.txtUserName.IsCheckForListItems = False
        Me.txtUserName.IsDisableEvents = False
        Me.txtUserName.IsEinheitVisible = False
        Me.txtUserName.IsLabelBold = False
        Me.txtUserName.IsLabelVisible = True
        Me.txtUserName.IsMultiLine = False
        Me.txtUserName.IsReadOnly = False
        Me.txtUserName.IsShowActiveBackColor = False
        Me.txtUserName.IsShowReadOnlyBackColor = True
        Me.txtUserName.IsSorted = True
        Me.txtUserName.IsUseAdjustWidthComboBox = True
        Me.txtUserName.Label = "Ihr Name"
        Me.txtUserName.LabelWidth = 120
        Me.txtUserName.Location = New System.Drawing.Point(11, 16)
        Me.txtUserName.MaxLength = 32767
        Me.txtUserName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.OLEDBConnection = Nothing
        Me.txtUserName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUserName.SelectOnFocus = True
        Me.txtUserName.SelectSQL = ""
        Me.txtUserName.Size = New System.Drawing.Size(430, 21)
        Me.txtUserName.TabIndex = 2
        Me.txtUserName.TagExt = Nothing
        Me.txtUserName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserName.TextBackColor = System.Drawing.Color.White
        Me.txtUserName.TextBorderColor = Nothing
        Me.txtUserName.TextColor = System.Drawing.Color.Black
        Me.txtUserName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtUserName.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtUserName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUserName.Value = ""
        Me.txtUserName.ValueMember = ""
        '
        'frmAssiExportTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 408)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportTable"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.Page_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Main.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.Panel.ResumeLayout(False)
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
    Friend WithEvents txtUserName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtEMail As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDescription As NORNERIO.Standard.Controls.Eingabe
End Class
