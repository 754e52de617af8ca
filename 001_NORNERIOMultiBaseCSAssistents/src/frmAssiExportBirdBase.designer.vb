<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiExportBirdBase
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiExportBirdBase))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_Modus = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboExportType = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Datenquelle = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optNoData = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optDataBase = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFilter = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Page_Dateiname = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtFileName2 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_Modus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Modus.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.Panel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Page_Datenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Datenquelle.SuspendLayout()
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel4.SuspendLayout()
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox2.Panel.SuspendLayout()
        Me.KryptonGroupBox2.SuspendLayout()
        CType(Me.Page_Dateiname, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Dateiname.SuspendLayout()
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
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(397, 330)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(317, 330)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(552, 330)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(404, 330)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Enabled = False
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(472, 330)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_Dateiname
        Me.WizardControl.Size = New System.Drawing.Size(632, 358)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Modus, Me.Page_Datenquelle, Me.Page_Dateiname}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(561, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(632, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(65, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Page Title"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(150, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page"
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Modus)
        Me.WizardContainer.Controls.Add(Me.Page_Datenquelle)
        Me.WizardContainer.Controls.Add(Me.Page_Dateiname)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(632, 247)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Modus
        '
        Me.Page_Modus.BackEnabled = False
        Me.Page_Modus.Border3DStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.Page_Modus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Modus.CancelOverFinish = False
        Me.Page_Modus.Controls.Add(Me.KryptonPanel2)
        Me.Page_Modus.FinishEnabled = False
        Me.Page_Modus.HelpEnabled = False
        Me.Page_Modus.HelpVisible = False
        Me.Page_Modus.Location = New System.Drawing.Point(0, 0)
        Me.Page_Modus.Name = "Page_Modus"
        Me.Page_Modus.Size = New System.Drawing.Size(632, 247)
        Me.Page_Modus.TabIndex = 1
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.GroupBox2)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel2.Size = New System.Drawing.Size(632, 247)
        Me.KryptonPanel2.TabIndex = 7
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox2.HeaderVisibleSecondary = False
        Me.GroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox2.Name = "GroupBox2"
        '
        'GroupBox2.Panel
        '
        Me.GroupBox2.Panel.Controls.Add(Me.cboExportType)
        Me.GroupBox2.Size = New System.Drawing.Size(608, 226)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.ValuesPrimary.Heading = "Exportmodus"
        Me.GroupBox2.ValuesPrimary.Image = Nothing
        '
        'cboExportType
        '
        Me.cboExportType.AccessibleName = "Exportmodus"
        Me.cboExportType.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboExportType.AllowedChars = ""
        Me.cboExportType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboExportType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboExportType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboExportType.BackGroundColor = System.Drawing.Color.Empty
        Me.cboExportType.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.cboExportType.ButtonImageUser = Nothing
        Me.cboExportType.ButtonTabStop = False
        Me.cboExportType.ButtonToolTip = ""
        Me.cboExportType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboExportType.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboExportType.ContextMenuInt = Nothing
        Me.cboExportType.DisplayMember = ""
        Me.cboExportType.DisplayText = ""
        Me.cboExportType.DropDownWidth = 80
        Me.cboExportType.EingabeToolTip = ""
        Me.cboExportType.Einheit = "Label1"
        Me.cboExportType.EinheitWidth = 30
        Me.cboExportType.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboExportType.FileDialog_FilterIndex = 1
        Me.cboExportType.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboExportType.FileDialog_ShowNewFolderButton = True
        Me.cboExportType.ForeColor = System.Drawing.Color.Coral
        Me.cboExportType.IsButtonEnabled = True
        Me.cboExportType.IsButtonVisible = False
        Me.cboExportType.IsCheckForDistinctValues = True
        Me.cboExportType.IsCheckForListItems = False
        Me.cboExportType.IsDisableEvents = False
        Me.cboExportType.IsEinheitVisible = False
        Me.cboExportType.IsLabelBold = False
        Me.cboExportType.IsLabelVisible = True
        Me.cboExportType.IsMultiLine = False
        Me.cboExportType.IsReadOnly = False
        Me.cboExportType.IsShowActiveBackColor = False
        Me.cboExportType.IsShowReadOnlyBackColor = True
        Me.cboExportType.IsSorted = True
        Me.cboExportType.IsUseAdjustWidthComboBox = True
        Me.cboExportType.Label = "Exportmodus"
        Me.cboExportType.LabelWidth = 120
        Me.cboExportType.Location = New System.Drawing.Point(11, 8)
        Me.cboExportType.Margin = New System.Windows.Forms.Padding(0)
        Me.cboExportType.MaxLength = 0
        Me.cboExportType.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboExportType.Name = "cboExportType"
        Me.cboExportType.OLEDBConnection = Nothing
        Me.cboExportType.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboExportType.SelectOnFocus = True
        Me.cboExportType.SelectSQL = ""
        Me.cboExportType.Size = New System.Drawing.Size(581, 21)
        Me.cboExportType.TabIndex = 8
        Me.cboExportType.TagExt = Nothing
        Me.cboExportType.TextActiveBackColor = System.Drawing.Color.White
        Me.cboExportType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboExportType.TextBackColor = System.Drawing.Color.White
        Me.cboExportType.TextBorderColor = Nothing
        Me.cboExportType.TextColor = System.Drawing.Color.Black
        Me.cboExportType.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboExportType.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboExportType.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboExportType.Value = ""
        Me.cboExportType.ValueMember = ""
        '
        'Page_Datenquelle
        '
        Me.Page_Datenquelle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Datenquelle.CancelOverFinish = False
        Me.Page_Datenquelle.Controls.Add(Me.KryptonPanel4)
        Me.Page_Datenquelle.FinishEnabled = False
        Me.Page_Datenquelle.HelpVisible = False
        Me.Page_Datenquelle.Location = New System.Drawing.Point(0, 0)
        Me.Page_Datenquelle.Name = "Page_Datenquelle"
        Me.Page_Datenquelle.Size = New System.Drawing.Size(632, 247)
        Me.Page_Datenquelle.TabIndex = 2
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox2)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel4.Size = New System.Drawing.Size(632, 247)
        Me.KryptonPanel4.TabIndex = 5
        '
        'KryptonGroupBox2
        '
        Me.KryptonGroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox2.HeaderVisibleSecondary = False
        Me.KryptonGroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox2.Name = "KryptonGroupBox2"
        '
        'KryptonGroupBox2.Panel
        '
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optNoData)
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optDataBase)
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optFilter)
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(608, 238)
        Me.KryptonGroupBox2.TabIndex = 3
        Me.KryptonGroupBox2.ValuesPrimary.Heading = "Datenquelle festlegen"
        Me.KryptonGroupBox2.ValuesPrimary.Image = Nothing
        '
        'optNoData
        '
        Me.optNoData.Location = New System.Drawing.Point(11, 60)
        Me.optNoData.Name = "optNoData"
        Me.optNoData.Size = New System.Drawing.Size(208, 20)
        Me.optNoData.TabIndex = 3
        Me.optNoData.Values.Text = "Keine Beobachtungen exportieren"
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
        'Page_Dateiname
        '
        Me.Page_Dateiname.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Dateiname.CancelOverFinish = False
        Me.Page_Dateiname.Controls.Add(Me.KryptonPanel1)
        Me.Page_Dateiname.HelpEnabled = False
        Me.Page_Dateiname.HelpVisible = False
        Me.Page_Dateiname.Location = New System.Drawing.Point(0, 0)
        Me.Page_Dateiname.Name = "Page_Dateiname"
        Me.Page_Dateiname.NextEnabled = False
        Me.Page_Dateiname.Size = New System.Drawing.Size(632, 247)
        Me.Page_Dateiname.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(632, 247)
        Me.KryptonPanel1.TabIndex = 2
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
        Me.GroupBox1.Panel.Controls.Add(Me.txtFileName2)
        Me.GroupBox1.Panel.Controls.Add(Me.txtFileName)
        Me.GroupBox1.Size = New System.Drawing.Size(608, 226)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.ValuesPrimary.Heading = "Ausgabedateien"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'txtFileName2
        '
        Me.txtFileName2.AccessibleName = "Wiederfunde"
        Me.txtFileName2.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName2.AllowedChars = ""
        Me.txtFileName2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFileName2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFileName2.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFileName2.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtFileName2.ButtonImageUser = Nothing
        Me.txtFileName2.ButtonTabStop = False
        Me.txtFileName2.ButtonToolTip = ""
        Me.txtFileName2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFileName2.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtFileName2.ContextMenuInt = Nothing
        Me.txtFileName2.DisplayMember = ""
        Me.txtFileName2.DisplayText = ""
        Me.txtFileName2.DropDownWidth = 80
        Me.txtFileName2.EingabeToolTip = ""
        Me.txtFileName2.Einheit = "Label1"
        Me.txtFileName2.EinheitWidth = 30
        Me.txtFileName2.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFileName2.FileDialog_FilterIndex = 1
        Me.txtFileName2.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFileName2.FileDialog_ShowNewFolderButton = True
        Me.txtFileName2.ForeColor = System.Drawing.Color.Coral
        Me.txtFileName2.IsButtonEnabled = True
        Me.txtFileName2.IsButtonVisible = True
        Me.txtFileName2.IsCheckForDistinctValues = True
        Me.txtFileName2.IsCheckForListItems = False
        Me.txtFileName2.IsDisableEvents = False
        Me.txtFileName2.IsEinheitVisible = False
        Me.txtFileName2.IsLabelBold = False
        Me.txtFileName2.IsLabelVisible = True
        Me.txtFileName2.IsMultiLine = False
        Me.txtFileName2.IsReadOnly = False
        Me.txtFileName2.IsShowActiveBackColor = False
        Me.txtFileName2.IsShowReadOnlyBackColor = True
        Me.txtFileName2.IsSorted = True
        Me.txtFileName2.IsUseAdjustWidthComboBox = True
        Me.txtFileName2.Label = "Wiederfunde"
        Me.txtFileName2.LabelWidth = 120
        Me.txtFileName2.Location = New System.Drawing.Point(11, 35)
        Me.txtFileName2.MaxLength = 32767
        Me.txtFileName2.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFileName2.Name = "txtFileName2"
        Me.txtFileName2.OLEDBConnection = Nothing
        Me.txtFileName2.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFileName2.SelectOnFocus = True
        Me.txtFileName2.SelectSQL = ""
        Me.txtFileName2.Size = New System.Drawing.Size(579, 21)
        Me.txtFileName2.TabIndex = 3
        Me.txtFileName2.TagExt = Nothing
        Me.txtFileName2.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFileName2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFileName2.TextBackColor = System.Drawing.Color.White
        Me.txtFileName2.TextBorderColor = Nothing
        Me.txtFileName2.TextColor = System.Drawing.Color.Black
        Me.txtFileName2.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFileName2.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFileName2.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFileName2.Value = ""
        Me.txtFileName2.ValueMember = ""
        Me.txtFileName2.Visible = False
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleName = "Beringungen"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.txtFileName.Label = "Beringungen"
        Me.txtFileName.LabelWidth = 120
        Me.txtFileName.Location = New System.Drawing.Point(11, 8)
        Me.txtFileName.MaxLength = 32767
        Me.txtFileName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.OLEDBConnection = Nothing
        Me.txtFileName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.SelectSQL = ""
        Me.txtFileName.Size = New System.Drawing.Size(579, 21)
        Me.txtFileName.TabIndex = 2
        Me.txtFileName.TagExt = Nothing
        Me.txtFileName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFileName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFileName.TextBackColor = System.Drawing.Color.White
        Me.txtFileName.TextBorderColor = Nothing
        Me.txtFileName.TextColor = System.Drawing.Color.Black
        Me.txtFileName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFileName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFileName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFileName.Value = ""
        Me.txtFileName.ValueMember = ""
        '
        'frmAssiExportBirdBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.WizardControl.CancelButton
        Me.ClientSize = New System.Drawing.Size(632, 358)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportBirdBase"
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
        CType(Me.Page_Modus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Modus.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.GroupBox2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.Panel.ResumeLayout(False)
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.Page_Datenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Datenquelle.ResumeLayout(False)
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel4.ResumeLayout(False)
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.Panel.ResumeLayout(False)
        Me.KryptonGroupBox2.Panel.PerformLayout()
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.ResumeLayout(False)
        CType(Me.Page_Dateiname, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Dateiname.ResumeLayout(False)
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
    Friend WithEvents Page_Dateiname As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Modus As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents GroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Page_Datenquelle As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optNoData As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optDataBase As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optFilter As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents cboExportType As Standard.Controls.Eingabe
    Friend WithEvents txtFileName As Standard.Controls.Eingabe
    Friend WithEvents txtFileName2 As Standard.Controls.Eingabe
End Class
