<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportMDBInsectis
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
        Me.Page_Datasource = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optDataBase = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFilter = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Page_File = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Optionen = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkExportBehoerdenintern = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoIntern = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_Datasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Datasource.SuspendLayout()
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel4.SuspendLayout()
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox2.Panel.SuspendLayout()
        Me.KryptonGroupBox2.SuspendLayout()
        CType(Me.Page_File, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_File.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Page_Optionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Optionen.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        '
        '
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(247, 302)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        '
        '
        '
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(167, 302)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        '
        '
        '
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(402, 302)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        '
        '
        '
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        '
        '
        '
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(402, 302)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        '
        '
        '
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(322, 302)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_File
        Me.WizardControl.Size = New System.Drawing.Size(482, 330)
        Me.WizardControl.TabIndex = 1
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Datasource, Me.Page_File, Me.Page_Optionen}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(411, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(482, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(254, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Insectis/Mykis Austauschformat exportieren"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(385, 35)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Legen Sie den Pfad zur Ausgabe MDB-Datei fest."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Datasource)
        Me.WizardContainer.Controls.Add(Me.Page_File)
        Me.WizardContainer.Controls.Add(Me.Page_Optionen)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(482, 219)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Datasource
        '
        Me.Page_Datasource.BackEnabled = False
        Me.Page_Datasource.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Datasource.CancelOverFinish = False
        Me.Page_Datasource.Controls.Add(Me.KryptonPanel4)
        Me.Page_Datasource.FinishEnabled = False
        Me.Page_Datasource.HelpVisible = False
        Me.Page_Datasource.Location = New System.Drawing.Point(0, 0)
        Me.Page_Datasource.Name = "Page_Datasource"
        Me.Page_Datasource.Size = New System.Drawing.Size(482, 219)
        Me.Page_Datasource.TabIndex = 3
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox2)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel4.Size = New System.Drawing.Size(482, 219)
        Me.KryptonPanel4.TabIndex = 3
        '
        'KryptonGroupBox2
        '
        Me.KryptonGroupBox2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Primary
        Me.KryptonGroupBox2.HeaderVisibleSecondary = False
        Me.KryptonGroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox2.Name = "KryptonGroupBox2"
        '
        'KryptonGroupBox2.Panel
        '
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optDataBase)
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optFilter)
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(460, 205)
        Me.KryptonGroupBox2.TabIndex = 3
        Me.KryptonGroupBox2.ValuesPrimary.Heading = "Datenquelle festlegen"
        Me.KryptonGroupBox2.ValuesPrimary.Image = Nothing
        '
        'optDataBase
        '
        Me.optDataBase.Location = New System.Drawing.Point(11, 34)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Size = New System.Drawing.Size(133, 20)
        Me.optDataBase.TabIndex = 2
        Me.optDataBase.Values.Text = "Gesamte Datenbank"
        '
        'optFilter
        '
        Me.optFilter.Checked = True
        Me.optFilter.Location = New System.Drawing.Point(11, 8)
        Me.optFilter.Name = "optFilter"
        Me.optFilter.Size = New System.Drawing.Size(101, 20)
        Me.optFilter.TabIndex = 1
        Me.optFilter.Values.Text = "Aktueller Filter"
        '
        'Page_File
        '
        Me.Page_File.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_File.CancelOverFinish = False
        Me.Page_File.Controls.Add(Me.KryptonPanel1)
        Me.Page_File.FinishEnabled = False
        Me.Page_File.HelpEnabled = False
        Me.Page_File.HelpVisible = False
        Me.Page_File.Location = New System.Drawing.Point(0, 0)
        Me.Page_File.Name = "Page_File"
        Me.Page_File.Size = New System.Drawing.Size(482, 219)
        Me.Page_File.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(482, 219)
        Me.KryptonPanel1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Primary
        Me.GroupBox1.HeaderVisibleSecondary = False
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        '
        'GroupBox1.Panel
        '
        Me.GroupBox1.Panel.Controls.Add(Me.txtFileName)
        Me.GroupBox1.Size = New System.Drawing.Size(460, 205)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.ValuesPrimary.Heading = "Ausgabe MDB-Datei festlegen"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleName = "Ausgabedatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFileName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFileName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFileName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtFileName.ButtonImageUser = Nothing
        Me.txtFileName.ButtonTabStop = False
        Me.txtFileName.ButtonToolTip = ""
        Me.txtFileName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFileName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtFileName.ContextMenuInt = Nothing
        Me.txtFileName.DisplayMember = ""
        Me.txtFileName.DisplayText = ""
        Me.txtFileName.DropDownWidth = 80
        Me.txtFileName.EingabeToolTip = ""
        Me.txtFileName.Einheit = "Label1"
        Me.txtFileName.EinheitWidth = 30
        Me.txtFileName.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFileName.FileDialog_FilterIndex = 1
        Me.txtFileName.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFileName.FileDialog_ShowNewFolderButton = True
        Me.txtFileName.ForeColor = System.Drawing.Color.Coral
        Me.txtFileName.IsButtonEnabled = True
        Me.txtFileName.IsButtonVisible = True
        Me.txtFileName.IsCheckForDistinctValues = True
        Me.txtFileName.IsCheckForListItems = False
        Me.txtFileName.IsDisableEvents = False
        Me.txtFileName.IsEinheitVisible = False
        Me.txtFileName.IsLabelBold = False
        Me.txtFileName.IsLabelVisible = True
        Me.txtFileName.IsMultiLine = False
        Me.txtFileName.IsReadOnly = False
        Me.txtFileName.IsShowActiveBackColor = False
        Me.txtFileName.IsShowReadOnlyBackColor = True
        Me.txtFileName.IsSorted = True
        Me.txtFileName.IsUseAdjustWidthComboBox = True
        Me.txtFileName.Label = "Ausgabedatei"
        Me.txtFileName.LabelWidth = 120
        Me.txtFileName.Location = New System.Drawing.Point(11, 8)
        Me.txtFileName.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFileName.MaxLength = 32767
        Me.txtFileName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.OLEDBConnection = Nothing
        Me.txtFileName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.SelectSQL = ""
        Me.txtFileName.Size = New System.Drawing.Size(431, 21)
        Me.txtFileName.TabIndex = 0
        Me.txtFileName.TagExt = Nothing
        Me.txtFileName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFileName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFileName.TextBackColor = System.Drawing.Color.White
        Me.txtFileName.TextBorderColor = Nothing
        Me.txtFileName.TextColor = System.Drawing.Color.Black
        Me.txtFileName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFileName.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFileName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFileName.Value = ""
        Me.txtFileName.ValueMember = ""
        '
        'Page_Optionen
        '
        Me.Page_Optionen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Optionen.CancelOverFinish = False
        Me.Page_Optionen.Controls.Add(Me.KryptonPanel2)
        Me.Page_Optionen.HelpVisible = False
        Me.Page_Optionen.Location = New System.Drawing.Point(0, 0)
        Me.Page_Optionen.Name = "Page_Optionen"
        Me.Page_Optionen.NextEnabled = False
        Me.Page_Optionen.Size = New System.Drawing.Size(482, 219)
        Me.Page_Optionen.TabIndex = 4
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel2.Size = New System.Drawing.Size(482, 219)
        Me.KryptonPanel2.TabIndex = 2
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Primary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.chkExportBehoerdenintern)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.chkNoIntern)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(460, 205)
        Me.KryptonHeaderGroup1.TabIndex = 2
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Exportoptionen"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'chkExportBehoerdenintern
        '
        Me.chkExportBehoerdenintern.Checked = True
        Me.chkExportBehoerdenintern.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExportBehoerdenintern.Location = New System.Drawing.Point(19, 38)
        Me.chkExportBehoerdenintern.Name = "chkExportBehoerdenintern"
        Me.chkExportBehoerdenintern.Size = New System.Drawing.Size(244, 20)
        Me.chkExportBehoerdenintern.TabIndex = 18
        Me.chkExportBehoerdenintern.Values.Text = "Behördeninterne Datensätze exportieren"
        '
        'chkNoIntern
        '
        Me.chkNoIntern.Checked = True
        Me.chkNoIntern.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNoIntern.Location = New System.Drawing.Point(19, 12)
        Me.chkNoIntern.Name = "chkNoIntern"
        Me.chkNoIntern.Size = New System.Drawing.Size(147, 20)
        Me.chkNoIntern.TabIndex = 16
        Me.chkNoIntern.Values.Text = "Verwendung beachten"
        '
        'frmAssiExportMDBInsectis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 330)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportMDBInsectis"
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
        CType(Me.Page_Datasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Datasource.ResumeLayout(False)
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel4.ResumeLayout(False)
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.Panel.ResumeLayout(False)
        Me.KryptonGroupBox2.Panel.PerformLayout()
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.ResumeLayout(False)
        CType(Me.Page_File, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_File.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.Panel.ResumeLayout(False)
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.Page_Optionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Optionen.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup1.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_File As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Page_Datasource As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Private WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonGroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents optDataBase As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Private WithEvents optFilter As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents Page_Optionen As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Private WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents chkNoIntern As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkExportBehoerdenintern As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
