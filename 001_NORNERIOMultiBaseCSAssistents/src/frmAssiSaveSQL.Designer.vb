<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiSaveSQL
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
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_Main = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtName = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSQL = New NORNERIO.Standard.Controls.Eingabe()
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
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(254, 304)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        Me.WizardControl.BackButton.Visible = False
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(474, 380)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Cancel"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(554, 380)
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
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(329, 304)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Next >>"
        Me.WizardControl.NextButton.Visible = False
        Me.WizardControl.SelectedWizardPage = Me.Page_Main
        Me.WizardControl.Size = New System.Drawing.Size(634, 408)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Main}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(568, 1)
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
        Me.GradientPanel.Size = New System.Drawing.Size(634, 70)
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
        Me.lblDescription.Location = New System.Drawing.Point(20, 36)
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
        Me.WizardContainer.Size = New System.Drawing.Size(634, 297)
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
        Me.Page_Main.Size = New System.Drawing.Size(634, 297)
        Me.Page_Main.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonPanel1.Size = New System.Drawing.Size(634, 297)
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
        Me.GroupBox1.Panel.Controls.Add(Me.txtName)
        Me.GroupBox1.Panel.Controls.Add(Me.txtBemerkung)
        Me.GroupBox1.Panel.Controls.Add(Me.txtSQL)
        Me.GroupBox1.Size = New System.Drawing.Size(610, 288)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.ValuesPrimary.Heading = "SQL-Statement speichern"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'txtName
        '
        Me.txtName.AccessibleName = "Bezeichnung"
        Me.txtName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtName.AllowedChars = ""
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtName.ButtonImageUser = Nothing
        Me.txtName.ButtonTabStop = False
        Me.txtName.ButtonToolTip = ""
        Me.txtName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtName.ContextMenuInt = Nothing
        Me.txtName.DisplayMember = ""
        Me.txtName.DisplayText = ""
        Me.txtName.DropDownWidth = 80
        Me.txtName.EingabeToolTip = ""
        Me.txtName.Einheit = "Label1"
        Me.txtName.EinheitWidth = 30
        Me.txtName.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtName.FileDialog_FilterIndex = 1
        Me.txtName.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtName.FileDialog_ShowNewFolderButton = True
        Me.txtName.ForeColor = System.Drawing.Color.Coral
        Me.txtName.IsButtonEnabled = True
        Me.txtName.IsButtonVisible = False
        Me.txtName.IsCheckForDistinctValues = True
        Me.txtName.IsCheckForListItems = False
        Me.txtName.IsDisableEvents = False
        Me.txtName.IsEinheitVisible = False
        Me.txtName.IsLabelBold = False
        Me.txtName.IsLabelVisible = True
        Me.txtName.IsMultiLine = False
        Me.txtName.IsReadOnly = False
        Me.txtName.IsShowActiveBackColor = False
        Me.txtName.IsShowReadOnlyBackColor = True
        Me.txtName.IsSorted = True
        Me.txtName.IsUseAdjustWidthComboBox = True
        Me.txtName.Label = "Bezeichnung"
        Me.txtName.LabelWidth = 120
        Me.txtName.Location = New System.Drawing.Point(11, 15)
        Me.txtName.MaxLength = 32767
        Me.txtName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtName.Name = "txtName"
        Me.txtName.OLEDBConnection = Nothing
        Me.txtName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtName.SelectOnFocus = True
        Me.txtName.SelectSQL = ""
        Me.txtName.Size = New System.Drawing.Size(587, 21)
        Me.txtName.TabIndex = 0
        Me.txtName.TagExt = Nothing
        Me.txtName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.TextBackColor = System.Drawing.Color.White
        Me.txtName.TextBorderColor = Nothing
        Me.txtName.TextColor = System.Drawing.Color.Black
        Me.txtName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtName.Value = ""
        Me.txtName.ValueMember = ""
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBemerkung.AllowedChars = ""
        Me.txtBemerkung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBemerkung.ButtonImageUser = Nothing
        Me.txtBemerkung.ButtonTabStop = False
        Me.txtBemerkung.ButtonToolTip = ""
        Me.txtBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.DropDownWidth = 80
        Me.txtBemerkung.EingabeToolTip = ""
        Me.txtBemerkung.Einheit = "Label1"
        Me.txtBemerkung.EinheitWidth = 30
        Me.txtBemerkung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBemerkung.FileDialog_FilterIndex = 1
        Me.txtBemerkung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBemerkung.FileDialog_ShowNewFolderButton = True
        Me.txtBemerkung.ForeColor = System.Drawing.Color.Coral
        Me.txtBemerkung.IsButtonEnabled = True
        Me.txtBemerkung.IsButtonVisible = False
        Me.txtBemerkung.IsCheckForDistinctValues = True
        Me.txtBemerkung.IsCheckForListItems = False
        Me.txtBemerkung.IsDisableEvents = False
        Me.txtBemerkung.IsEinheitVisible = False
        Me.txtBemerkung.IsLabelBold = False
        Me.txtBemerkung.IsLabelVisible = True
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsShowReadOnlyBackColor = True
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 120
        Me.txtBemerkung.Location = New System.Drawing.Point(11, 126)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(587, 123)
        Me.txtBemerkung.TabIndex = 2
        Me.txtBemerkung.TagExt = Nothing
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextBorderColor = Nothing
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'txtSQL
        '
        Me.txtSQL.AccessibleName = "SQL-Statement"
        Me.txtSQL.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtSQL.AllowedChars = ""
        Me.txtSQL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSQL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSQL.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSQL.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSQL.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSQL.ButtonImageUser = Nothing
        Me.txtSQL.ButtonTabStop = False
        Me.txtSQL.ButtonToolTip = ""
        Me.txtSQL.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSQL.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSQL.ContextMenuInt = Nothing
        Me.txtSQL.DisplayMember = ""
        Me.txtSQL.DisplayText = ""
        Me.txtSQL.DropDownWidth = 80
        Me.txtSQL.EingabeToolTip = ""
        Me.txtSQL.Einheit = "Label1"
        Me.txtSQL.EinheitWidth = 30
        Me.txtSQL.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtSQL.FileDialog_FilterIndex = 1
        Me.txtSQL.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtSQL.FileDialog_ShowNewFolderButton = True
        Me.txtSQL.ForeColor = System.Drawing.Color.Coral
        Me.txtSQL.IsButtonEnabled = True
        Me.txtSQL.IsButtonVisible = False
        Me.txtSQL.IsCheckForDistinctValues = True
        Me.txtSQL.IsCheckForListItems = False
        Me.txtSQL.IsDisableEvents = False
        Me.txtSQL.IsEinheitVisible = False
        Me.txtSQL.IsLabelBold = False
        Me.txtSQL.IsLabelVisible = True
        Me.txtSQL.IsMultiLine = True
        Me.txtSQL.IsReadOnly = False
        Me.txtSQL.IsShowActiveBackColor = False
        Me.txtSQL.IsShowReadOnlyBackColor = True
        Me.txtSQL.IsSorted = True
        Me.txtSQL.IsUseAdjustWidthComboBox = True
        Me.txtSQL.Label = "SQL-Statement"
        Me.txtSQL.LabelWidth = 120
        Me.txtSQL.Location = New System.Drawing.Point(11, 42)
        Me.txtSQL.MaxLength = 32767
        Me.txtSQL.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.OLEDBConnection = Nothing
        Me.txtSQL.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSQL.SelectOnFocus = True
        Me.txtSQL.SelectSQL = ""
        Me.txtSQL.Size = New System.Drawing.Size(587, 78)
        Me.txtSQL.TabIndex = 1
        Me.txtSQL.TagExt = Nothing
        Me.txtSQL.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSQL.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSQL.TextBackColor = System.Drawing.Color.White
        Me.txtSQL.TextBorderColor = Nothing
        Me.txtSQL.TextColor = System.Drawing.Color.Black
        Me.txtSQL.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSQL.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSQL.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSQL.Value = ""
        Me.txtSQL.ValueMember = ""
        '
        'frmAssiSaveSQL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 408)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiSaveSQL"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzerdefiniertes SQL-Statement speichern"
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
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As Label
    Friend WithEvents lblDescription As Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_Main As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents txtBemerkung As Standard.Controls.Eingabe
    Friend WithEvents txtSQL As Standard.Controls.Eingabe
    Friend WithEvents txtName As Standard.Controls.Eingabe
    Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
End Class
