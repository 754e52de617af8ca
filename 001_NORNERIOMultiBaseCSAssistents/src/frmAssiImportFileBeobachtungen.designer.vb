Imports ComponentFactory.Krypton.Toolkit

Partial Class frmAssiImportFileBeobachtungen
    Inherits KryptonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiImportFileBeobachtungen))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_File = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_File = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_File = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEmptyFile = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cboDataTable = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Fundpunkt = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_Fundpunkt = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEmptyPoint2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txt_Standard_Toleranz = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txt_Standard_EPSG = New NORNERIO.Standard.GIS.Combo_EPSG()
        Me.grp_Fundpunkt = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEmptyPoint1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txt_FieldName_Rasterwert = New NORNERIO.Standard.Controls.Eingabe()
        Me.txt_FieldName_MTBQ = New NORNERIO.Standard.Controls.Eingabe()
        Me.txt_FieldName_MTB = New NORNERIO.Standard.Controls.Eingabe()
        Me.txt_FieldName_Toleranz = New NORNERIO.Standard.Controls.Eingabe()
        Me.txt_FieldName_EPSG = New NORNERIO.Standard.Controls.Eingabe()
        Me.txt_FieldName_Y = New NORNERIO.Standard.Controls.Eingabe()
        Me.txt_FieldName_X = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Fundort = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEmptyOrt2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.optOrtszuordnung_Basisort = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optOrtszuordnung_Keine = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optOrtszuordnung_Referenz = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonHeaderGroup3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEmptyOrt1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txt_FieldName_Hoehe = New NORNERIO.Standard.Controls.Eingabe()
        Me.txt_FieldName_Region = New NORNERIO.Standard.Controls.Eingabe()
        Me.txt_FieldName_Biotop = New NORNERIO.Standard.Controls.Eingabe()
        Me.txt_FieldName_GUID_Ort = New NORNERIO.Standard.Controls.Eingabe()
        Me.txt_FieldName_OrtsbezeichnungZusatz = New NORNERIO.Standard.Controls.Eingabe()
        Me.txt_FieldName_Ortsbezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_FieldMapping = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_FieldMapping = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_FieldMapping = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEmptyFieldMapping = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.DataGrid_FieldMapping = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.Page_ReferenceMapping = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_ReferenceMapping = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_ReferenceMapping = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdSetArtMapping = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdImportMapping = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdExportMapping = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdExportMappingItems = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.DataGrid_ValueMapping = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.cboValueMapping = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Properties = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup4 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.chkEscapeOptimizeBeobachterNames = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_File, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_File.SuspendLayout()
        CType(Me.Panel_File, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_File.SuspendLayout()
        CType(Me.grp_File, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_File.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_File.Panel.SuspendLayout()
        Me.grp_File.SuspendLayout()
        CType(Me.Page_Fundpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Fundpunkt.SuspendLayout()
        CType(Me.Panel_Fundpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Fundpunkt.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.grp_Fundpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Fundpunkt.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Fundpunkt.Panel.SuspendLayout()
        Me.grp_Fundpunkt.SuspendLayout()
        CType(Me.Page_Fundort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Fundort.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup2.Panel.SuspendLayout()
        Me.KryptonHeaderGroup2.SuspendLayout()
        CType(Me.KryptonHeaderGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup3.Panel.SuspendLayout()
        Me.KryptonHeaderGroup3.SuspendLayout()
        CType(Me.Page_FieldMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_FieldMapping.SuspendLayout()
        CType(Me.Panel_FieldMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_FieldMapping.SuspendLayout()
        CType(Me.grp_FieldMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_FieldMapping.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_FieldMapping.Panel.SuspendLayout()
        Me.grp_FieldMapping.SuspendLayout()
        CType(Me.DataGrid_FieldMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page_ReferenceMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ReferenceMapping.SuspendLayout()
        CType(Me.Panel_ReferenceMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_ReferenceMapping.SuspendLayout()
        CType(Me.grp_ReferenceMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_ReferenceMapping.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_ReferenceMapping.Panel.SuspendLayout()
        Me.grp_ReferenceMapping.SuspendLayout()
        CType(Me.DataGrid_ValueMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page_Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.KryptonHeaderGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup4.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup4.Panel.SuspendLayout()
        Me.KryptonHeaderGroup4.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl.BackButton
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(206, 430)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        '
        'WizardControl.CancelButton
        '
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(126, 430)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Cancel"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'WizardControl.FinishButton
        '
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(361, 430)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Finish"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        '
        'WizardControl.HelpButton
        '
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(441, 430)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        '
        'WizardControl.NextButton
        '
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(281, 430)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Next >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_ReferenceMapping
        Me.WizardControl.Size = New System.Drawing.Size(521, 458)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_File, Me.Page_Fundpunkt, Me.Page_Fundort, Me.Page_FieldMapping, Me.Page_ReferenceMapping, Me.Page_Properties}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(450, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(521, 70)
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
        Me.lblDescription.Size = New System.Drawing.Size(203, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page"
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_File)
        Me.WizardContainer.Controls.Add(Me.Page_Fundpunkt)
        Me.WizardContainer.Controls.Add(Me.Page_Fundort)
        Me.WizardContainer.Controls.Add(Me.Page_FieldMapping)
        Me.WizardContainer.Controls.Add(Me.Page_ReferenceMapping)
        Me.WizardContainer.Controls.Add(Me.Page_Properties)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(521, 347)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_File
        '
        Me.Page_File.BackEnabled = False
        Me.Page_File.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_File.CancelOverFinish = False
        Me.Page_File.Controls.Add(Me.Panel_File)
        Me.Page_File.FinishEnabled = False
        Me.Page_File.Location = New System.Drawing.Point(0, 0)
        Me.Page_File.Name = "Page_File"
        Me.Page_File.Size = New System.Drawing.Size(521, 347)
        Me.Page_File.TabIndex = 0
        '
        'Panel_File
        '
        Me.Panel_File.Controls.Add(Me.grp_File)
        Me.Panel_File.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_File.Location = New System.Drawing.Point(0, 0)
        Me.Panel_File.Name = "Panel_File"
        Me.Panel_File.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel_File.Size = New System.Drawing.Size(521, 347)
        Me.Panel_File.TabIndex = 3
        '
        'grp_File
        '
        Me.grp_File.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
        Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_File.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEmptyFile})
        Me.grp_File.HeaderStylePrimary = CType(1, ComponentFactory.Krypton.Toolkit.HeaderStyle)
        Me.grp_File.HeaderVisibleSecondary = False
        Me.grp_File.Location = New System.Drawing.Point(12, 6)
        Me.grp_File.Name = "grp_File"
        '
        'grp_File.Panel
        '
        Me.grp_File.Panel.Controls.Add(Me.cboDataTable)
        Me.grp_File.Panel.Controls.Add(Me.txtFileName)
        Me.grp_File.Size = New System.Drawing.Size(497, 338)
        Me.grp_File.TabIndex = 3
        Me.grp_File.ValuesPrimary.Heading = "Quelldatei auswählen"
        Me.grp_File.ValuesPrimary.Image = Nothing
        '
        'cmdEmptyFile
        '
        Me.cmdEmptyFile.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdEmptyFile.UniqueName = "a597f19a448f404fa76eb91b16d5ed19"
        '
        'cboDataTable
        '
        Me.cboDataTable.AccessibleName = "Tabellenblatt"
        Me.cboDataTable.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboDataTable.AllowedChars = ""
        Me.cboDataTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataTable.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDataTable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboDataTable.BackGroundColor = System.Drawing.Color.Empty
        Me.cboDataTable.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.cboDataTable.ButtonImageUser = Nothing
        Me.cboDataTable.ButtonTabStop = False
        Me.cboDataTable.ButtonToolTip = ""
        Me.cboDataTable.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDataTable.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboDataTable.ContextMenuInt = Nothing
        Me.cboDataTable.DisplayMember = ""
        Me.cboDataTable.DisplayText = ""
        Me.cboDataTable.DropDownWidth = 80
        Me.cboDataTable.EingabeToolTip = ""
        Me.cboDataTable.Einheit = "Label1"
        Me.cboDataTable.EinheitWidth = 30
        Me.cboDataTable.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboDataTable.FileDialog_FilterIndex = 1
        Me.cboDataTable.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboDataTable.FileDialog_ShowNewFolderButton = True
        Me.cboDataTable.ForeColor = System.Drawing.Color.Coral
        Me.cboDataTable.IsButtonEnabled = True
        Me.cboDataTable.IsButtonVisible = False
        Me.cboDataTable.IsCheckForDistinctValues = True
        Me.cboDataTable.IsCheckForListItems = False
        Me.cboDataTable.IsDisableEvents = False
        Me.cboDataTable.IsEinheitVisible = False
        Me.cboDataTable.IsLabelBold = False
        Me.cboDataTable.IsLabelVisible = True
        Me.cboDataTable.IsMultiLine = False
        Me.cboDataTable.IsReadOnly = False
        Me.cboDataTable.IsShowActiveBackColor = False
        Me.cboDataTable.IsShowReadOnlyBackColor = True
        Me.cboDataTable.IsSorted = True
        Me.cboDataTable.IsUseAdjustWidthComboBox = True
        Me.cboDataTable.Label = "Tabellenblatt"
        Me.cboDataTable.LabelWidth = 100
        Me.cboDataTable.Location = New System.Drawing.Point(12, 42)
        Me.cboDataTable.MaxLength = 0
        Me.cboDataTable.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboDataTable.Name = "cboDataTable"
        Me.cboDataTable.OLEDBConnection = Nothing
        Me.cboDataTable.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboDataTable.SelectOnFocus = True
        Me.cboDataTable.SelectSQL = ""
        Me.cboDataTable.Size = New System.Drawing.Size(472, 21)
        Me.cboDataTable.TabIndex = 1
        Me.cboDataTable.TagExt = Nothing
        Me.cboDataTable.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDataTable.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboDataTable.TextBackColor = System.Drawing.Color.White
        Me.cboDataTable.TextBorderColor = Nothing
        Me.cboDataTable.TextColor = System.Drawing.Color.Black
        Me.cboDataTable.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboDataTable.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboDataTable.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboDataTable.Value = ""
        Me.cboDataTable.ValueMember = ""
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleName = "Importdatei"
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
        Me.txtFileName.IsReadOnly = True
        Me.txtFileName.IsShowActiveBackColor = False
        Me.txtFileName.IsShowReadOnlyBackColor = True
        Me.txtFileName.IsSorted = True
        Me.txtFileName.IsUseAdjustWidthComboBox = True
        Me.txtFileName.Label = "Importdatei"
        Me.txtFileName.LabelWidth = 100
        Me.txtFileName.Location = New System.Drawing.Point(12, 15)
        Me.txtFileName.MaxLength = 32767
        Me.txtFileName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.OLEDBConnection = Nothing
        Me.txtFileName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.SelectSQL = ""
        Me.txtFileName.Size = New System.Drawing.Size(472, 21)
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
        'Page_Fundpunkt
        '
        Me.Page_Fundpunkt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Fundpunkt.CancelOverFinish = False
        Me.Page_Fundpunkt.Controls.Add(Me.Panel_Fundpunkt)
        Me.Page_Fundpunkt.FinishEnabled = False
        Me.Page_Fundpunkt.Location = New System.Drawing.Point(0, 0)
        Me.Page_Fundpunkt.Name = "Page_Fundpunkt"
        Me.Page_Fundpunkt.Size = New System.Drawing.Size(521, 347)
        Me.Page_Fundpunkt.TabIndex = 2
        '
        'Panel_Fundpunkt
        '
        Me.Panel_Fundpunkt.Controls.Add(Me.KryptonHeaderGroup1)
        Me.Panel_Fundpunkt.Controls.Add(Me.grp_Fundpunkt)
        Me.Panel_Fundpunkt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Fundpunkt.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Fundpunkt.Name = "Panel_Fundpunkt"
        Me.Panel_Fundpunkt.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel_Fundpunkt.Size = New System.Drawing.Size(521, 347)
        Me.Panel_Fundpunkt.TabIndex = 4
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
        Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEmptyPoint2})
        Me.KryptonHeaderGroup1.HeaderStylePrimary = CType(1, ComponentFactory.Krypton.Toolkit.HeaderStyle)
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(12, 246)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.txt_Standard_Toleranz)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.txt_Standard_EPSG)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(497, 97)
        Me.KryptonHeaderGroup1.TabIndex = 4
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Definition der Fundpunkte (Standardwerte für die Importdatei)"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'cmdEmptyPoint2
        '
        Me.cmdEmptyPoint2.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdEmptyPoint2.UniqueName = "1c6378ccecae44e88a950e54b40f1de5"
        '
        'txt_Standard_Toleranz
        '
        Me.txt_Standard_Toleranz.AccessibleName = "Toleranz"
        Me.txt_Standard_Toleranz.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txt_Standard_Toleranz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Standard_Toleranz.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_Standard_Toleranz.ButtonTabStop = False
        Me.txt_Standard_Toleranz.ButtonToolTip = ""
        Me.txt_Standard_Toleranz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_Standard_Toleranz.DataFilter = ""
        Me.txt_Standard_Toleranz.DataTable = Nothing
        Me.txt_Standard_Toleranz.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Enabled
        Me.txt_Standard_Toleranz.DisplayMember = ""
        Me.txt_Standard_Toleranz.ExcludeSearchColumns = CType(resources.GetObject("txt_Standard_Toleranz.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txt_Standard_Toleranz.ForeColor = System.Drawing.Color.Coral
        Me.txt_Standard_Toleranz.InfoText = ""
        Me.txt_Standard_Toleranz.IsButtonEnabled = True
        Me.txt_Standard_Toleranz.IsClosePopupIfNone = True
        Me.txt_Standard_Toleranz.IsLabelBold = False
        Me.txt_Standard_Toleranz.IsLabelVisible = True
        Me.txt_Standard_Toleranz.IsOpenPopupIfNone = True
        Me.txt_Standard_Toleranz.IsReadOnly = False
        Me.txt_Standard_Toleranz.IsResetTextOnValidate = True
        Me.txt_Standard_Toleranz.IsShowActiveBackColor = False
        Me.txt_Standard_Toleranz.IsShowAllIfNone = True
        Me.txt_Standard_Toleranz.IsShowAllIfOnlyOneLeft = True
        Me.txt_Standard_Toleranz.IsShowInfoTextTooltip = False
        Me.txt_Standard_Toleranz.IsShowListToolTips = True
        Me.txt_Standard_Toleranz.IsShowReadOnlyBackColor = True
        Me.txt_Standard_Toleranz.IsSorted = True
        Me.txt_Standard_Toleranz.Label = "Toleranz"
        Me.txt_Standard_Toleranz.LabelWidth = 160
        Me.txt_Standard_Toleranz.ListTimerInterval = 400
        Me.txt_Standard_Toleranz.ListToolTipsDelay = 1000
        Me.txt_Standard_Toleranz.ListToolTipsPositionDelta_X = 10
        Me.txt_Standard_Toleranz.ListToolTipsPositionDelta_Y = 24
        Me.txt_Standard_Toleranz.Location = New System.Drawing.Point(12, 40)
        Me.txt_Standard_Toleranz.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_Standard_Toleranz.Name = "txt_Standard_Toleranz"
        Me.txt_Standard_Toleranz.OnlySearchColumns = CType(resources.GetObject("txt_Standard_Toleranz.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txt_Standard_Toleranz.OwnerForm = Nothing
        Me.txt_Standard_Toleranz.PopupMinimumWidth = 300
        Me.txt_Standard_Toleranz.SearchInText = True
        Me.txt_Standard_Toleranz.SearchInValueMember = True
        Me.txt_Standard_Toleranz.SearchOnlyDisplayMember = False
        Me.txt_Standard_Toleranz.SelectOnFocus = True
        Me.txt_Standard_Toleranz.Size = New System.Drawing.Size(469, 21)
        Me.txt_Standard_Toleranz.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txt_Standard_Toleranz.SortedColumn = ""
        Me.txt_Standard_Toleranz.TabIndex = 29
        Me.txt_Standard_Toleranz.TagExt = Nothing
        Me.txt_Standard_Toleranz.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_Standard_Toleranz.TextBackColor = System.Drawing.Color.White
        Me.txt_Standard_Toleranz.TextBorderColor = Nothing
        Me.txt_Standard_Toleranz.TextColor = System.Drawing.Color.Black
        Me.txt_Standard_Toleranz.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_Standard_Toleranz.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_Standard_Toleranz.Ticks = 0
        Me.txt_Standard_Toleranz.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Listenfeld
        Me.txt_Standard_Toleranz.Value = ""
        Me.txt_Standard_Toleranz.ValueMember = ""
        Me.txt_Standard_Toleranz.VisibleColumns = CType(resources.GetObject("txt_Standard_Toleranz.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txt_Standard_Toleranz.WatermarkText = ""
        '
        'txt_Standard_EPSG
        '
        Me.txt_Standard_EPSG.AllowedSystems = ""
        Me.txt_Standard_EPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Standard_EPSG.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txt_Standard_EPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.EPSG_31467
        Me.txt_Standard_EPSG.IsLabelBold = False
        Me.txt_Standard_EPSG.IsLabelVisible = True
        Me.txt_Standard_EPSG.IsReadOnly = False
        Me.txt_Standard_EPSG.IsShowActiveBackColor = False
        Me.txt_Standard_EPSG.IsShowReadOnlyBackColor = True
        Me.txt_Standard_EPSG.Label = "Referenzsystem"
        Me.txt_Standard_EPSG.LabelWidth = 160
        Me.txt_Standard_EPSG.Location = New System.Drawing.Point(12, 13)
        Me.txt_Standard_EPSG.Margin = New System.Windows.Forms.Padding(2)
        Me.txt_Standard_EPSG.Name = "txt_Standard_EPSG"
        Me.txt_Standard_EPSG.NotAllowedSystems = ""
        Me.txt_Standard_EPSG.Size = New System.Drawing.Size(469, 21)
        Me.txt_Standard_EPSG.TabIndex = 3
        Me.txt_Standard_EPSG.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_Standard_EPSG.TextBackColor = System.Drawing.Color.White
        Me.txt_Standard_EPSG.TextBorderColor = Nothing
        Me.txt_Standard_EPSG.TextColor = System.Drawing.Color.Black
        Me.txt_Standard_EPSG.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_Standard_EPSG.TextReadOnlyColor = System.Drawing.Color.Black
        '
        'grp_Fundpunkt
        '
        Me.grp_Fundpunkt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Fundpunkt.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEmptyPoint1})
        Me.grp_Fundpunkt.HeaderStylePrimary = CType(1, ComponentFactory.Krypton.Toolkit.HeaderStyle)
        Me.grp_Fundpunkt.HeaderVisibleSecondary = False
        Me.grp_Fundpunkt.Location = New System.Drawing.Point(12, 6)
        Me.grp_Fundpunkt.Name = "grp_Fundpunkt"
        '
        'grp_Fundpunkt.Panel
        '
        Me.grp_Fundpunkt.Panel.Controls.Add(Me.txt_FieldName_Rasterwert)
        Me.grp_Fundpunkt.Panel.Controls.Add(Me.txt_FieldName_MTBQ)
        Me.grp_Fundpunkt.Panel.Controls.Add(Me.txt_FieldName_MTB)
        Me.grp_Fundpunkt.Panel.Controls.Add(Me.txt_FieldName_Toleranz)
        Me.grp_Fundpunkt.Panel.Controls.Add(Me.txt_FieldName_EPSG)
        Me.grp_Fundpunkt.Panel.Controls.Add(Me.txt_FieldName_Y)
        Me.grp_Fundpunkt.Panel.Controls.Add(Me.txt_FieldName_X)
        Me.grp_Fundpunkt.Size = New System.Drawing.Size(497, 234)
        Me.grp_Fundpunkt.TabIndex = 3
        Me.grp_Fundpunkt.ValuesPrimary.Heading = "Definition der Fundpunkte (Tabellenwerte aus der Importdatei)"
        Me.grp_Fundpunkt.ValuesPrimary.Image = Nothing
        '
        'cmdEmptyPoint1
        '
        Me.cmdEmptyPoint1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdEmptyPoint1.UniqueName = "df8d6e02f04e4b14b9a322c23de328b7"
        '
        'txt_FieldName_Rasterwert
        '
        Me.txt_FieldName_Rasterwert.AccessibleName = "Rasterwert"
        Me.txt_FieldName_Rasterwert.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_Rasterwert.AllowedChars = ""
        Me.txt_FieldName_Rasterwert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_Rasterwert.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_Rasterwert.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_Rasterwert.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_Rasterwert.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_Rasterwert.ButtonImageUser = Nothing
        Me.txt_FieldName_Rasterwert.ButtonTabStop = False
        Me.txt_FieldName_Rasterwert.ButtonToolTip = ""
        Me.txt_FieldName_Rasterwert.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_Rasterwert.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_Rasterwert.ContextMenuInt = Nothing
        Me.txt_FieldName_Rasterwert.DisplayMember = ""
        Me.txt_FieldName_Rasterwert.DisplayText = ""
        Me.txt_FieldName_Rasterwert.DropDownWidth = 80
        Me.txt_FieldName_Rasterwert.EingabeToolTip = ""
        Me.txt_FieldName_Rasterwert.Einheit = "Label1"
        Me.txt_FieldName_Rasterwert.EinheitWidth = 30
        Me.txt_FieldName_Rasterwert.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_Rasterwert.FileDialog_FilterIndex = 1
        Me.txt_FieldName_Rasterwert.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_Rasterwert.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_Rasterwert.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_Rasterwert.IsButtonEnabled = True
        Me.txt_FieldName_Rasterwert.IsButtonVisible = False
        Me.txt_FieldName_Rasterwert.IsCheckForDistinctValues = True
        Me.txt_FieldName_Rasterwert.IsCheckForListItems = False
        Me.txt_FieldName_Rasterwert.IsDisableEvents = False
        Me.txt_FieldName_Rasterwert.IsEinheitVisible = False
        Me.txt_FieldName_Rasterwert.IsLabelBold = False
        Me.txt_FieldName_Rasterwert.IsLabelVisible = True
        Me.txt_FieldName_Rasterwert.IsMultiLine = False
        Me.txt_FieldName_Rasterwert.IsReadOnly = False
        Me.txt_FieldName_Rasterwert.IsShowActiveBackColor = False
        Me.txt_FieldName_Rasterwert.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_Rasterwert.IsSorted = True
        Me.txt_FieldName_Rasterwert.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_Rasterwert.Label = "Rasterwert"
        Me.txt_FieldName_Rasterwert.LabelWidth = 160
        Me.txt_FieldName_Rasterwert.Location = New System.Drawing.Point(12, 149)
        Me.txt_FieldName_Rasterwert.MaxLength = 0
        Me.txt_FieldName_Rasterwert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_Rasterwert.Name = "txt_FieldName_Rasterwert"
        Me.txt_FieldName_Rasterwert.OLEDBConnection = Nothing
        Me.txt_FieldName_Rasterwert.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_Rasterwert.SelectOnFocus = True
        Me.txt_FieldName_Rasterwert.SelectSQL = ""
        Me.txt_FieldName_Rasterwert.Size = New System.Drawing.Size(472, 21)
        Me.txt_FieldName_Rasterwert.TabIndex = 35
        Me.txt_FieldName_Rasterwert.TagExt = Nothing
        Me.txt_FieldName_Rasterwert.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Rasterwert.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_Rasterwert.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Rasterwert.TextBorderColor = Nothing
        Me.txt_FieldName_Rasterwert.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_Rasterwert.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_Rasterwert.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_Rasterwert.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_FieldName_Rasterwert.Value = ""
        Me.txt_FieldName_Rasterwert.ValueMember = ""
        '
        'txt_FieldName_MTBQ
        '
        Me.txt_FieldName_MTBQ.AccessibleName = "MTBQ"
        Me.txt_FieldName_MTBQ.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_MTBQ.AllowedChars = ""
        Me.txt_FieldName_MTBQ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_MTBQ.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_MTBQ.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_MTBQ.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_MTBQ.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_MTBQ.ButtonImageUser = Nothing
        Me.txt_FieldName_MTBQ.ButtonTabStop = False
        Me.txt_FieldName_MTBQ.ButtonToolTip = ""
        Me.txt_FieldName_MTBQ.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_MTBQ.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_MTBQ.ContextMenuInt = Nothing
        Me.txt_FieldName_MTBQ.DisplayMember = ""
        Me.txt_FieldName_MTBQ.DisplayText = ""
        Me.txt_FieldName_MTBQ.DropDownWidth = 80
        Me.txt_FieldName_MTBQ.EingabeToolTip = ""
        Me.txt_FieldName_MTBQ.Einheit = "Label1"
        Me.txt_FieldName_MTBQ.EinheitWidth = 30
        Me.txt_FieldName_MTBQ.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_MTBQ.FileDialog_FilterIndex = 1
        Me.txt_FieldName_MTBQ.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_MTBQ.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_MTBQ.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_MTBQ.IsButtonEnabled = True
        Me.txt_FieldName_MTBQ.IsButtonVisible = False
        Me.txt_FieldName_MTBQ.IsCheckForDistinctValues = True
        Me.txt_FieldName_MTBQ.IsCheckForListItems = False
        Me.txt_FieldName_MTBQ.IsDisableEvents = False
        Me.txt_FieldName_MTBQ.IsEinheitVisible = False
        Me.txt_FieldName_MTBQ.IsLabelBold = False
        Me.txt_FieldName_MTBQ.IsLabelVisible = True
        Me.txt_FieldName_MTBQ.IsMultiLine = False
        Me.txt_FieldName_MTBQ.IsReadOnly = False
        Me.txt_FieldName_MTBQ.IsShowActiveBackColor = False
        Me.txt_FieldName_MTBQ.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_MTBQ.IsSorted = True
        Me.txt_FieldName_MTBQ.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_MTBQ.Label = "MTBQ"
        Me.txt_FieldName_MTBQ.LabelWidth = 160
        Me.txt_FieldName_MTBQ.Location = New System.Drawing.Point(12, 122)
        Me.txt_FieldName_MTBQ.MaxLength = 0
        Me.txt_FieldName_MTBQ.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_MTBQ.Name = "txt_FieldName_MTBQ"
        Me.txt_FieldName_MTBQ.OLEDBConnection = Nothing
        Me.txt_FieldName_MTBQ.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_MTBQ.SelectOnFocus = True
        Me.txt_FieldName_MTBQ.SelectSQL = ""
        Me.txt_FieldName_MTBQ.Size = New System.Drawing.Size(472, 21)
        Me.txt_FieldName_MTBQ.TabIndex = 34
        Me.txt_FieldName_MTBQ.TagExt = Nothing
        Me.txt_FieldName_MTBQ.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_MTBQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_MTBQ.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_MTBQ.TextBorderColor = Nothing
        Me.txt_FieldName_MTBQ.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_MTBQ.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_MTBQ.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_MTBQ.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_FieldName_MTBQ.Value = ""
        Me.txt_FieldName_MTBQ.ValueMember = ""
        '
        'txt_FieldName_MTB
        '
        Me.txt_FieldName_MTB.AccessibleName = "MTB"
        Me.txt_FieldName_MTB.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_MTB.AllowedChars = ""
        Me.txt_FieldName_MTB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_MTB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_MTB.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_MTB.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_MTB.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_MTB.ButtonImageUser = Nothing
        Me.txt_FieldName_MTB.ButtonTabStop = False
        Me.txt_FieldName_MTB.ButtonToolTip = ""
        Me.txt_FieldName_MTB.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_MTB.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_MTB.ContextMenuInt = Nothing
        Me.txt_FieldName_MTB.DisplayMember = ""
        Me.txt_FieldName_MTB.DisplayText = ""
        Me.txt_FieldName_MTB.DropDownWidth = 80
        Me.txt_FieldName_MTB.EingabeToolTip = ""
        Me.txt_FieldName_MTB.Einheit = "Label1"
        Me.txt_FieldName_MTB.EinheitWidth = 30
        Me.txt_FieldName_MTB.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_MTB.FileDialog_FilterIndex = 1
        Me.txt_FieldName_MTB.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_MTB.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_MTB.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_MTB.IsButtonEnabled = True
        Me.txt_FieldName_MTB.IsButtonVisible = False
        Me.txt_FieldName_MTB.IsCheckForDistinctValues = True
        Me.txt_FieldName_MTB.IsCheckForListItems = False
        Me.txt_FieldName_MTB.IsDisableEvents = False
        Me.txt_FieldName_MTB.IsEinheitVisible = False
        Me.txt_FieldName_MTB.IsLabelBold = False
        Me.txt_FieldName_MTB.IsLabelVisible = True
        Me.txt_FieldName_MTB.IsMultiLine = False
        Me.txt_FieldName_MTB.IsReadOnly = False
        Me.txt_FieldName_MTB.IsShowActiveBackColor = False
        Me.txt_FieldName_MTB.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_MTB.IsSorted = True
        Me.txt_FieldName_MTB.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_MTB.Label = "MTB"
        Me.txt_FieldName_MTB.LabelWidth = 160
        Me.txt_FieldName_MTB.Location = New System.Drawing.Point(12, 95)
        Me.txt_FieldName_MTB.MaxLength = 0
        Me.txt_FieldName_MTB.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_MTB.Name = "txt_FieldName_MTB"
        Me.txt_FieldName_MTB.OLEDBConnection = Nothing
        Me.txt_FieldName_MTB.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_MTB.SelectOnFocus = True
        Me.txt_FieldName_MTB.SelectSQL = ""
        Me.txt_FieldName_MTB.Size = New System.Drawing.Size(472, 21)
        Me.txt_FieldName_MTB.TabIndex = 33
        Me.txt_FieldName_MTB.TagExt = Nothing
        Me.txt_FieldName_MTB.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_MTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_MTB.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_MTB.TextBorderColor = Nothing
        Me.txt_FieldName_MTB.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_MTB.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_MTB.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_MTB.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_FieldName_MTB.Value = ""
        Me.txt_FieldName_MTB.ValueMember = ""
        '
        'txt_FieldName_Toleranz
        '
        Me.txt_FieldName_Toleranz.AccessibleName = "Toleranz"
        Me.txt_FieldName_Toleranz.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_Toleranz.AllowedChars = ""
        Me.txt_FieldName_Toleranz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_Toleranz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_Toleranz.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_Toleranz.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_Toleranz.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_Toleranz.ButtonImageUser = Nothing
        Me.txt_FieldName_Toleranz.ButtonTabStop = False
        Me.txt_FieldName_Toleranz.ButtonToolTip = ""
        Me.txt_FieldName_Toleranz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_Toleranz.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_Toleranz.ContextMenuInt = Nothing
        Me.txt_FieldName_Toleranz.DisplayMember = ""
        Me.txt_FieldName_Toleranz.DisplayText = ""
        Me.txt_FieldName_Toleranz.DropDownWidth = 80
        Me.txt_FieldName_Toleranz.EingabeToolTip = ""
        Me.txt_FieldName_Toleranz.Einheit = "Label1"
        Me.txt_FieldName_Toleranz.EinheitWidth = 30
        Me.txt_FieldName_Toleranz.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_Toleranz.FileDialog_FilterIndex = 1
        Me.txt_FieldName_Toleranz.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_Toleranz.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_Toleranz.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_Toleranz.IsButtonEnabled = True
        Me.txt_FieldName_Toleranz.IsButtonVisible = False
        Me.txt_FieldName_Toleranz.IsCheckForDistinctValues = True
        Me.txt_FieldName_Toleranz.IsCheckForListItems = False
        Me.txt_FieldName_Toleranz.IsDisableEvents = False
        Me.txt_FieldName_Toleranz.IsEinheitVisible = False
        Me.txt_FieldName_Toleranz.IsLabelBold = False
        Me.txt_FieldName_Toleranz.IsLabelVisible = True
        Me.txt_FieldName_Toleranz.IsMultiLine = False
        Me.txt_FieldName_Toleranz.IsReadOnly = False
        Me.txt_FieldName_Toleranz.IsShowActiveBackColor = False
        Me.txt_FieldName_Toleranz.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_Toleranz.IsSorted = True
        Me.txt_FieldName_Toleranz.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_Toleranz.Label = "Toleranz"
        Me.txt_FieldName_Toleranz.LabelWidth = 160
        Me.txt_FieldName_Toleranz.Location = New System.Drawing.Point(12, 176)
        Me.txt_FieldName_Toleranz.MaxLength = 0
        Me.txt_FieldName_Toleranz.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_Toleranz.Name = "txt_FieldName_Toleranz"
        Me.txt_FieldName_Toleranz.OLEDBConnection = Nothing
        Me.txt_FieldName_Toleranz.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_Toleranz.SelectOnFocus = True
        Me.txt_FieldName_Toleranz.SelectSQL = ""
        Me.txt_FieldName_Toleranz.Size = New System.Drawing.Size(472, 21)
        Me.txt_FieldName_Toleranz.TabIndex = 32
        Me.txt_FieldName_Toleranz.TagExt = Nothing
        Me.txt_FieldName_Toleranz.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Toleranz.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_Toleranz.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Toleranz.TextBorderColor = Nothing
        Me.txt_FieldName_Toleranz.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_Toleranz.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_Toleranz.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_Toleranz.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_FieldName_Toleranz.Value = ""
        Me.txt_FieldName_Toleranz.ValueMember = ""
        '
        'txt_FieldName_EPSG
        '
        Me.txt_FieldName_EPSG.AccessibleName = "EPSG"
        Me.txt_FieldName_EPSG.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_EPSG.AllowedChars = ""
        Me.txt_FieldName_EPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_EPSG.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_EPSG.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_EPSG.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_EPSG.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_EPSG.ButtonImageUser = Nothing
        Me.txt_FieldName_EPSG.ButtonTabStop = False
        Me.txt_FieldName_EPSG.ButtonToolTip = ""
        Me.txt_FieldName_EPSG.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_EPSG.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_EPSG.ContextMenuInt = Nothing
        Me.txt_FieldName_EPSG.DisplayMember = ""
        Me.txt_FieldName_EPSG.DisplayText = ""
        Me.txt_FieldName_EPSG.DropDownWidth = 80
        Me.txt_FieldName_EPSG.EingabeToolTip = ""
        Me.txt_FieldName_EPSG.Einheit = "Label1"
        Me.txt_FieldName_EPSG.EinheitWidth = 30
        Me.txt_FieldName_EPSG.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_EPSG.FileDialog_FilterIndex = 1
        Me.txt_FieldName_EPSG.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_EPSG.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_EPSG.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_EPSG.IsButtonEnabled = True
        Me.txt_FieldName_EPSG.IsButtonVisible = False
        Me.txt_FieldName_EPSG.IsCheckForDistinctValues = True
        Me.txt_FieldName_EPSG.IsCheckForListItems = False
        Me.txt_FieldName_EPSG.IsDisableEvents = False
        Me.txt_FieldName_EPSG.IsEinheitVisible = False
        Me.txt_FieldName_EPSG.IsLabelBold = False
        Me.txt_FieldName_EPSG.IsLabelVisible = True
        Me.txt_FieldName_EPSG.IsMultiLine = False
        Me.txt_FieldName_EPSG.IsReadOnly = False
        Me.txt_FieldName_EPSG.IsShowActiveBackColor = False
        Me.txt_FieldName_EPSG.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_EPSG.IsSorted = True
        Me.txt_FieldName_EPSG.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_EPSG.Label = "EPSG"
        Me.txt_FieldName_EPSG.LabelWidth = 160
        Me.txt_FieldName_EPSG.Location = New System.Drawing.Point(12, 68)
        Me.txt_FieldName_EPSG.MaxLength = 0
        Me.txt_FieldName_EPSG.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_EPSG.Name = "txt_FieldName_EPSG"
        Me.txt_FieldName_EPSG.OLEDBConnection = Nothing
        Me.txt_FieldName_EPSG.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_EPSG.SelectOnFocus = True
        Me.txt_FieldName_EPSG.SelectSQL = ""
        Me.txt_FieldName_EPSG.Size = New System.Drawing.Size(472, 21)
        Me.txt_FieldName_EPSG.TabIndex = 31
        Me.txt_FieldName_EPSG.TagExt = Nothing
        Me.txt_FieldName_EPSG.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_EPSG.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_EPSG.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_EPSG.TextBorderColor = Nothing
        Me.txt_FieldName_EPSG.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_EPSG.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_EPSG.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_EPSG.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_FieldName_EPSG.Value = ""
        Me.txt_FieldName_EPSG.ValueMember = ""
        '
        'txt_FieldName_Y
        '
        Me.txt_FieldName_Y.AccessibleName = "Y"
        Me.txt_FieldName_Y.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_Y.AllowedChars = ""
        Me.txt_FieldName_Y.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_Y.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_Y.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_Y.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_Y.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_Y.ButtonImageUser = Nothing
        Me.txt_FieldName_Y.ButtonTabStop = False
        Me.txt_FieldName_Y.ButtonToolTip = ""
        Me.txt_FieldName_Y.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_Y.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_Y.ContextMenuInt = Nothing
        Me.txt_FieldName_Y.DisplayMember = ""
        Me.txt_FieldName_Y.DisplayText = ""
        Me.txt_FieldName_Y.DropDownWidth = 80
        Me.txt_FieldName_Y.EingabeToolTip = ""
        Me.txt_FieldName_Y.Einheit = "Label1"
        Me.txt_FieldName_Y.EinheitWidth = 30
        Me.txt_FieldName_Y.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_Y.FileDialog_FilterIndex = 1
        Me.txt_FieldName_Y.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_Y.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_Y.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_Y.IsButtonEnabled = True
        Me.txt_FieldName_Y.IsButtonVisible = False
        Me.txt_FieldName_Y.IsCheckForDistinctValues = True
        Me.txt_FieldName_Y.IsCheckForListItems = False
        Me.txt_FieldName_Y.IsDisableEvents = False
        Me.txt_FieldName_Y.IsEinheitVisible = False
        Me.txt_FieldName_Y.IsLabelBold = False
        Me.txt_FieldName_Y.IsLabelVisible = True
        Me.txt_FieldName_Y.IsMultiLine = False
        Me.txt_FieldName_Y.IsReadOnly = False
        Me.txt_FieldName_Y.IsShowActiveBackColor = False
        Me.txt_FieldName_Y.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_Y.IsSorted = True
        Me.txt_FieldName_Y.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_Y.Label = "Y"
        Me.txt_FieldName_Y.LabelWidth = 160
        Me.txt_FieldName_Y.Location = New System.Drawing.Point(12, 41)
        Me.txt_FieldName_Y.MaxLength = 0
        Me.txt_FieldName_Y.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_Y.Name = "txt_FieldName_Y"
        Me.txt_FieldName_Y.OLEDBConnection = Nothing
        Me.txt_FieldName_Y.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_Y.SelectOnFocus = True
        Me.txt_FieldName_Y.SelectSQL = ""
        Me.txt_FieldName_Y.Size = New System.Drawing.Size(472, 21)
        Me.txt_FieldName_Y.TabIndex = 30
        Me.txt_FieldName_Y.TagExt = Nothing
        Me.txt_FieldName_Y.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_Y.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Y.TextBorderColor = Nothing
        Me.txt_FieldName_Y.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_Y.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_Y.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_Y.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_FieldName_Y.Value = ""
        Me.txt_FieldName_Y.ValueMember = ""
        '
        'txt_FieldName_X
        '
        Me.txt_FieldName_X.AccessibleName = "X"
        Me.txt_FieldName_X.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_X.AllowedChars = ""
        Me.txt_FieldName_X.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_X.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_X.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_X.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_X.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_X.ButtonImageUser = Nothing
        Me.txt_FieldName_X.ButtonTabStop = False
        Me.txt_FieldName_X.ButtonToolTip = ""
        Me.txt_FieldName_X.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_X.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_X.ContextMenuInt = Nothing
        Me.txt_FieldName_X.DisplayMember = ""
        Me.txt_FieldName_X.DisplayText = ""
        Me.txt_FieldName_X.DropDownWidth = 80
        Me.txt_FieldName_X.EingabeToolTip = ""
        Me.txt_FieldName_X.Einheit = "Label1"
        Me.txt_FieldName_X.EinheitWidth = 30
        Me.txt_FieldName_X.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_X.FileDialog_FilterIndex = 1
        Me.txt_FieldName_X.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_X.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_X.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_X.IsButtonEnabled = True
        Me.txt_FieldName_X.IsButtonVisible = False
        Me.txt_FieldName_X.IsCheckForDistinctValues = True
        Me.txt_FieldName_X.IsCheckForListItems = False
        Me.txt_FieldName_X.IsDisableEvents = False
        Me.txt_FieldName_X.IsEinheitVisible = False
        Me.txt_FieldName_X.IsLabelBold = False
        Me.txt_FieldName_X.IsLabelVisible = True
        Me.txt_FieldName_X.IsMultiLine = False
        Me.txt_FieldName_X.IsReadOnly = False
        Me.txt_FieldName_X.IsShowActiveBackColor = False
        Me.txt_FieldName_X.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_X.IsSorted = True
        Me.txt_FieldName_X.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_X.Label = "X"
        Me.txt_FieldName_X.LabelWidth = 160
        Me.txt_FieldName_X.Location = New System.Drawing.Point(12, 14)
        Me.txt_FieldName_X.MaxLength = 0
        Me.txt_FieldName_X.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_X.Name = "txt_FieldName_X"
        Me.txt_FieldName_X.OLEDBConnection = Nothing
        Me.txt_FieldName_X.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_X.SelectOnFocus = True
        Me.txt_FieldName_X.SelectSQL = ""
        Me.txt_FieldName_X.Size = New System.Drawing.Size(472, 21)
        Me.txt_FieldName_X.TabIndex = 2
        Me.txt_FieldName_X.TagExt = Nothing
        Me.txt_FieldName_X.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_X.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_X.TextBorderColor = Nothing
        Me.txt_FieldName_X.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_X.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_X.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_X.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_FieldName_X.Value = ""
        Me.txt_FieldName_X.ValueMember = ""
        '
        'Page_Fundort
        '
        Me.Page_Fundort.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Fundort.CancelOverFinish = False
        Me.Page_Fundort.Controls.Add(Me.KryptonPanel1)
        Me.Page_Fundort.FinishEnabled = False
        Me.Page_Fundort.Location = New System.Drawing.Point(0, 0)
        Me.Page_Fundort.Name = "Page_Fundort"
        Me.Page_Fundort.Size = New System.Drawing.Size(521, 347)
        Me.Page_Fundort.TabIndex = 3
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeaderGroup2)
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeaderGroup3)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(521, 347)
        Me.KryptonPanel1.TabIndex = 5
        '
        'KryptonHeaderGroup2
        '
        Me.KryptonHeaderGroup2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
        Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup2.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEmptyOrt2})
        Me.KryptonHeaderGroup2.HeaderStylePrimary = CType(1, ComponentFactory.Krypton.Toolkit.HeaderStyle)
        Me.KryptonHeaderGroup2.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup2.Location = New System.Drawing.Point(12, 220)
        Me.KryptonHeaderGroup2.Name = "KryptonHeaderGroup2"
        '
        'KryptonHeaderGroup2.Panel
        '
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.optOrtszuordnung_Basisort)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.optOrtszuordnung_Keine)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.optOrtszuordnung_Referenz)
        Me.KryptonHeaderGroup2.Size = New System.Drawing.Size(497, 123)
        Me.KryptonHeaderGroup2.TabIndex = 4
        Me.KryptonHeaderGroup2.ValuesPrimary.Heading = "Erstellen einer Ortszuordnung (über Ortsbezeichnung oder GUID_Ort)"
        Me.KryptonHeaderGroup2.ValuesPrimary.Image = Nothing
        '
        'cmdEmptyOrt2
        '
        Me.cmdEmptyOrt2.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdEmptyOrt2.UniqueName = "c13345d207d5473498009069d89d0ac6"
        '
        'optOrtszuordnung_Basisort
        '
        Me.optOrtszuordnung_Basisort.Location = New System.Drawing.Point(12, 65)
        Me.optOrtszuordnung_Basisort.Name = "optOrtszuordnung_Basisort"
        Me.optOrtszuordnung_Basisort.Size = New System.Drawing.Size(226, 20)
        Me.optOrtszuordnung_Basisort.TabIndex = 27
        Me.optOrtszuordnung_Basisort.Values.Text = "Ortszuordnung als Basisort herstellen"
        '
        'optOrtszuordnung_Keine
        '
        Me.optOrtszuordnung_Keine.Checked = True
        Me.optOrtszuordnung_Keine.Location = New System.Drawing.Point(12, 13)
        Me.optOrtszuordnung_Keine.Name = "optOrtszuordnung_Keine"
        Me.optOrtszuordnung_Keine.Size = New System.Drawing.Size(195, 20)
        Me.optOrtszuordnung_Keine.TabIndex = 25
        Me.optOrtszuordnung_Keine.Values.Text = "Keine Ortszuordnung herstellen"
        '
        'optOrtszuordnung_Referenz
        '
        Me.optOrtszuordnung_Referenz.Location = New System.Drawing.Point(12, 39)
        Me.optOrtszuordnung_Referenz.Name = "optOrtszuordnung_Referenz"
        Me.optOrtszuordnung_Referenz.Size = New System.Drawing.Size(193, 20)
        Me.optOrtszuordnung_Referenz.TabIndex = 26
        Me.optOrtszuordnung_Referenz.Values.Text = "Feste Ortszuordnung herstellen"
        '
        'KryptonHeaderGroup3
        '
        Me.KryptonHeaderGroup3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup3.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEmptyOrt1})
        Me.KryptonHeaderGroup3.HeaderStylePrimary = CType(1, ComponentFactory.Krypton.Toolkit.HeaderStyle)
        Me.KryptonHeaderGroup3.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup3.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup3.Name = "KryptonHeaderGroup3"
        '
        'KryptonHeaderGroup3.Panel
        '
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txt_FieldName_Hoehe)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txt_FieldName_Region)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txt_FieldName_Biotop)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txt_FieldName_GUID_Ort)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txt_FieldName_OrtsbezeichnungZusatz)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txt_FieldName_Ortsbezeichnung)
        Me.KryptonHeaderGroup3.Size = New System.Drawing.Size(497, 208)
        Me.KryptonHeaderGroup3.TabIndex = 3
        Me.KryptonHeaderGroup3.ValuesPrimary.Heading = "Definition der Ortsinformationen"
        Me.KryptonHeaderGroup3.ValuesPrimary.Image = Nothing
        '
        'cmdEmptyOrt1
        '
        Me.cmdEmptyOrt1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdEmptyOrt1.UniqueName = "9b4cc68125b941fea3a5737900f064ed"
        '
        'txt_FieldName_Hoehe
        '
        Me.txt_FieldName_Hoehe.AccessibleName = "Höhe"
        Me.txt_FieldName_Hoehe.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_Hoehe.AllowedChars = ""
        Me.txt_FieldName_Hoehe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_Hoehe.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_Hoehe.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_Hoehe.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_Hoehe.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_Hoehe.ButtonImageUser = Nothing
        Me.txt_FieldName_Hoehe.ButtonTabStop = False
        Me.txt_FieldName_Hoehe.ButtonToolTip = ""
        Me.txt_FieldName_Hoehe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_Hoehe.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_Hoehe.ContextMenuInt = Nothing
        Me.txt_FieldName_Hoehe.DisplayMember = ""
        Me.txt_FieldName_Hoehe.DisplayText = ""
        Me.txt_FieldName_Hoehe.DropDownWidth = 80
        Me.txt_FieldName_Hoehe.EingabeToolTip = ""
        Me.txt_FieldName_Hoehe.Einheit = "Label1"
        Me.txt_FieldName_Hoehe.EinheitWidth = 30
        Me.txt_FieldName_Hoehe.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_Hoehe.FileDialog_FilterIndex = 1
        Me.txt_FieldName_Hoehe.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_Hoehe.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_Hoehe.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_Hoehe.IsButtonEnabled = True
        Me.txt_FieldName_Hoehe.IsButtonVisible = False
        Me.txt_FieldName_Hoehe.IsCheckForDistinctValues = True
        Me.txt_FieldName_Hoehe.IsCheckForListItems = False
        Me.txt_FieldName_Hoehe.IsDisableEvents = False
        Me.txt_FieldName_Hoehe.IsEinheitVisible = False
        Me.txt_FieldName_Hoehe.IsLabelBold = False
        Me.txt_FieldName_Hoehe.IsLabelVisible = True
        Me.txt_FieldName_Hoehe.IsMultiLine = False
        Me.txt_FieldName_Hoehe.IsReadOnly = False
        Me.txt_FieldName_Hoehe.IsShowActiveBackColor = False
        Me.txt_FieldName_Hoehe.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_Hoehe.IsSorted = True
        Me.txt_FieldName_Hoehe.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_Hoehe.Label = "Höhe"
        Me.txt_FieldName_Hoehe.LabelWidth = 160
        Me.txt_FieldName_Hoehe.Location = New System.Drawing.Point(12, 149)
        Me.txt_FieldName_Hoehe.MaxLength = 0
        Me.txt_FieldName_Hoehe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_Hoehe.Name = "txt_FieldName_Hoehe"
        Me.txt_FieldName_Hoehe.OLEDBConnection = Nothing
        Me.txt_FieldName_Hoehe.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_Hoehe.SelectOnFocus = True
        Me.txt_FieldName_Hoehe.SelectSQL = ""
        Me.txt_FieldName_Hoehe.Size = New System.Drawing.Size(472, 21)
        Me.txt_FieldName_Hoehe.TabIndex = 5
        Me.txt_FieldName_Hoehe.TagExt = Nothing
        Me.txt_FieldName_Hoehe.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Hoehe.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_Hoehe.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Hoehe.TextBorderColor = Nothing
        Me.txt_FieldName_Hoehe.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_Hoehe.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_Hoehe.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_Hoehe.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_FieldName_Hoehe.Value = ""
        Me.txt_FieldName_Hoehe.ValueMember = ""
        '
        'txt_FieldName_Region
        '
        Me.txt_FieldName_Region.AccessibleName = "Region"
        Me.txt_FieldName_Region.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_Region.AllowedChars = ""
        Me.txt_FieldName_Region.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_Region.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_Region.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_Region.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_Region.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_Region.ButtonImageUser = Nothing
        Me.txt_FieldName_Region.ButtonTabStop = False
        Me.txt_FieldName_Region.ButtonToolTip = ""
        Me.txt_FieldName_Region.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_Region.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_Region.ContextMenuInt = Nothing
        Me.txt_FieldName_Region.DisplayMember = ""
        Me.txt_FieldName_Region.DisplayText = ""
        Me.txt_FieldName_Region.DropDownWidth = 80
        Me.txt_FieldName_Region.EingabeToolTip = ""
        Me.txt_FieldName_Region.Einheit = "Label1"
        Me.txt_FieldName_Region.EinheitWidth = 30
        Me.txt_FieldName_Region.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_Region.FileDialog_FilterIndex = 1
        Me.txt_FieldName_Region.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_Region.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_Region.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_Region.IsButtonEnabled = True
        Me.txt_FieldName_Region.IsButtonVisible = False
        Me.txt_FieldName_Region.IsCheckForDistinctValues = True
        Me.txt_FieldName_Region.IsCheckForListItems = False
        Me.txt_FieldName_Region.IsDisableEvents = False
        Me.txt_FieldName_Region.IsEinheitVisible = False
        Me.txt_FieldName_Region.IsLabelBold = False
        Me.txt_FieldName_Region.IsLabelVisible = True
        Me.txt_FieldName_Region.IsMultiLine = False
        Me.txt_FieldName_Region.IsReadOnly = False
        Me.txt_FieldName_Region.IsShowActiveBackColor = False
        Me.txt_FieldName_Region.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_Region.IsSorted = True
        Me.txt_FieldName_Region.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_Region.Label = "Region"
        Me.txt_FieldName_Region.LabelWidth = 160
        Me.txt_FieldName_Region.Location = New System.Drawing.Point(12, 122)
        Me.txt_FieldName_Region.MaxLength = 0
        Me.txt_FieldName_Region.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_Region.Name = "txt_FieldName_Region"
        Me.txt_FieldName_Region.OLEDBConnection = Nothing
        Me.txt_FieldName_Region.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_Region.SelectOnFocus = True
        Me.txt_FieldName_Region.SelectSQL = ""
        Me.txt_FieldName_Region.Size = New System.Drawing.Size(472, 21)
        Me.txt_FieldName_Region.TabIndex = 4
        Me.txt_FieldName_Region.TagExt = Nothing
        Me.txt_FieldName_Region.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Region.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_Region.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Region.TextBorderColor = Nothing
        Me.txt_FieldName_Region.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_Region.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_Region.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_Region.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_FieldName_Region.Value = ""
        Me.txt_FieldName_Region.ValueMember = ""
        '
        'txt_FieldName_Biotop
        '
        Me.txt_FieldName_Biotop.AccessibleName = "Biotop"
        Me.txt_FieldName_Biotop.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_Biotop.AllowedChars = ""
        Me.txt_FieldName_Biotop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_Biotop.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_Biotop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_Biotop.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_Biotop.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_Biotop.ButtonImageUser = Nothing
        Me.txt_FieldName_Biotop.ButtonTabStop = False
        Me.txt_FieldName_Biotop.ButtonToolTip = ""
        Me.txt_FieldName_Biotop.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_Biotop.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_Biotop.ContextMenuInt = Nothing
        Me.txt_FieldName_Biotop.DisplayMember = ""
        Me.txt_FieldName_Biotop.DisplayText = ""
        Me.txt_FieldName_Biotop.DropDownWidth = 80
        Me.txt_FieldName_Biotop.EingabeToolTip = ""
        Me.txt_FieldName_Biotop.Einheit = "Label1"
        Me.txt_FieldName_Biotop.EinheitWidth = 30
        Me.txt_FieldName_Biotop.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_Biotop.FileDialog_FilterIndex = 1
        Me.txt_FieldName_Biotop.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_Biotop.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_Biotop.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_Biotop.IsButtonEnabled = True
        Me.txt_FieldName_Biotop.IsButtonVisible = False
        Me.txt_FieldName_Biotop.IsCheckForDistinctValues = True
        Me.txt_FieldName_Biotop.IsCheckForListItems = False
        Me.txt_FieldName_Biotop.IsDisableEvents = False
        Me.txt_FieldName_Biotop.IsEinheitVisible = False
        Me.txt_FieldName_Biotop.IsLabelBold = False
        Me.txt_FieldName_Biotop.IsLabelVisible = True
        Me.txt_FieldName_Biotop.IsMultiLine = False
        Me.txt_FieldName_Biotop.IsReadOnly = False
        Me.txt_FieldName_Biotop.IsShowActiveBackColor = False
        Me.txt_FieldName_Biotop.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_Biotop.IsSorted = True
        Me.txt_FieldName_Biotop.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_Biotop.Label = "Biotop"
        Me.txt_FieldName_Biotop.LabelWidth = 160
        Me.txt_FieldName_Biotop.Location = New System.Drawing.Point(12, 95)
        Me.txt_FieldName_Biotop.MaxLength = 0
        Me.txt_FieldName_Biotop.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_Biotop.Name = "txt_FieldName_Biotop"
        Me.txt_FieldName_Biotop.OLEDBConnection = Nothing
        Me.txt_FieldName_Biotop.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_Biotop.SelectOnFocus = True
        Me.txt_FieldName_Biotop.SelectSQL = ""
        Me.txt_FieldName_Biotop.Size = New System.Drawing.Size(472, 21)
        Me.txt_FieldName_Biotop.TabIndex = 3
        Me.txt_FieldName_Biotop.TagExt = Nothing
        Me.txt_FieldName_Biotop.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Biotop.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_Biotop.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Biotop.TextBorderColor = Nothing
        Me.txt_FieldName_Biotop.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_Biotop.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_Biotop.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_Biotop.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_FieldName_Biotop.Value = ""
        Me.txt_FieldName_Biotop.ValueMember = ""
        '
        'txt_FieldName_GUID_Ort
        '
        Me.txt_FieldName_GUID_Ort.AccessibleName = "GUID_Ort"
        Me.txt_FieldName_GUID_Ort.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_GUID_Ort.AllowedChars = ""
        Me.txt_FieldName_GUID_Ort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_GUID_Ort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_GUID_Ort.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_GUID_Ort.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_GUID_Ort.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_GUID_Ort.ButtonImageUser = Nothing
        Me.txt_FieldName_GUID_Ort.ButtonTabStop = False
        Me.txt_FieldName_GUID_Ort.ButtonToolTip = ""
        Me.txt_FieldName_GUID_Ort.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_GUID_Ort.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_GUID_Ort.ContextMenuInt = Nothing
        Me.txt_FieldName_GUID_Ort.DisplayMember = ""
        Me.txt_FieldName_GUID_Ort.DisplayText = ""
        Me.txt_FieldName_GUID_Ort.DropDownWidth = 80
        Me.txt_FieldName_GUID_Ort.EingabeToolTip = ""
        Me.txt_FieldName_GUID_Ort.Einheit = "Label1"
        Me.txt_FieldName_GUID_Ort.EinheitWidth = 30
        Me.txt_FieldName_GUID_Ort.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_GUID_Ort.FileDialog_FilterIndex = 1
        Me.txt_FieldName_GUID_Ort.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_GUID_Ort.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_GUID_Ort.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_GUID_Ort.IsButtonEnabled = True
        Me.txt_FieldName_GUID_Ort.IsButtonVisible = False
        Me.txt_FieldName_GUID_Ort.IsCheckForDistinctValues = True
        Me.txt_FieldName_GUID_Ort.IsCheckForListItems = False
        Me.txt_FieldName_GUID_Ort.IsDisableEvents = False
        Me.txt_FieldName_GUID_Ort.IsEinheitVisible = False
        Me.txt_FieldName_GUID_Ort.IsLabelBold = False
        Me.txt_FieldName_GUID_Ort.IsLabelVisible = True
        Me.txt_FieldName_GUID_Ort.IsMultiLine = False
        Me.txt_FieldName_GUID_Ort.IsReadOnly = False
        Me.txt_FieldName_GUID_Ort.IsShowActiveBackColor = False
        Me.txt_FieldName_GUID_Ort.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_GUID_Ort.IsSorted = True
        Me.txt_FieldName_GUID_Ort.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_GUID_Ort.Label = "GUID_Ort"
        Me.txt_FieldName_GUID_Ort.LabelWidth = 160
        Me.txt_FieldName_GUID_Ort.Location = New System.Drawing.Point(12, 68)
        Me.txt_FieldName_GUID_Ort.MaxLength = 0
        Me.txt_FieldName_GUID_Ort.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_GUID_Ort.Name = "txt_FieldName_GUID_Ort"
        Me.txt_FieldName_GUID_Ort.OLEDBConnection = Nothing
        Me.txt_FieldName_GUID_Ort.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_GUID_Ort.SelectOnFocus = True
        Me.txt_FieldName_GUID_Ort.SelectSQL = ""
        Me.txt_FieldName_GUID_Ort.Size = New System.Drawing.Size(472, 21)
        Me.txt_FieldName_GUID_Ort.TabIndex = 2
        Me.txt_FieldName_GUID_Ort.TagExt = Nothing
        Me.txt_FieldName_GUID_Ort.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_GUID_Ort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_GUID_Ort.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_GUID_Ort.TextBorderColor = Nothing
        Me.txt_FieldName_GUID_Ort.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_GUID_Ort.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_GUID_Ort.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_GUID_Ort.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_FieldName_GUID_Ort.Value = ""
        Me.txt_FieldName_GUID_Ort.ValueMember = ""
        '
        'txt_FieldName_OrtsbezeichnungZusatz
        '
        Me.txt_FieldName_OrtsbezeichnungZusatz.AccessibleName = "Ortsbezeichnung (Zusatz)"
        Me.txt_FieldName_OrtsbezeichnungZusatz.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_OrtsbezeichnungZusatz.AllowedChars = ""
        Me.txt_FieldName_OrtsbezeichnungZusatz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_OrtsbezeichnungZusatz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_OrtsbezeichnungZusatz.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_OrtsbezeichnungZusatz.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_OrtsbezeichnungZusatz.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_OrtsbezeichnungZusatz.ButtonImageUser = Nothing
        Me.txt_FieldName_OrtsbezeichnungZusatz.ButtonTabStop = False
        Me.txt_FieldName_OrtsbezeichnungZusatz.ButtonToolTip = ""
        Me.txt_FieldName_OrtsbezeichnungZusatz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_OrtsbezeichnungZusatz.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_OrtsbezeichnungZusatz.ContextMenuInt = Nothing
        Me.txt_FieldName_OrtsbezeichnungZusatz.DisplayMember = ""
        Me.txt_FieldName_OrtsbezeichnungZusatz.DisplayText = ""
        Me.txt_FieldName_OrtsbezeichnungZusatz.DropDownWidth = 80
        Me.txt_FieldName_OrtsbezeichnungZusatz.EingabeToolTip = ""
        Me.txt_FieldName_OrtsbezeichnungZusatz.Einheit = "Label1"
        Me.txt_FieldName_OrtsbezeichnungZusatz.EinheitWidth = 30
        Me.txt_FieldName_OrtsbezeichnungZusatz.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_OrtsbezeichnungZusatz.FileDialog_FilterIndex = 1
        Me.txt_FieldName_OrtsbezeichnungZusatz.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_OrtsbezeichnungZusatz.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_OrtsbezeichnungZusatz.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsButtonEnabled = True
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsButtonVisible = False
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsCheckForDistinctValues = True
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsCheckForListItems = False
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsDisableEvents = False
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsEinheitVisible = False
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsLabelBold = False
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsLabelVisible = True
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsMultiLine = False
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsReadOnly = False
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsShowActiveBackColor = False
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsSorted = True
        Me.txt_FieldName_OrtsbezeichnungZusatz.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_OrtsbezeichnungZusatz.Label = "Ortsbezeichnung (Zusatz)"
        Me.txt_FieldName_OrtsbezeichnungZusatz.LabelWidth = 160
        Me.txt_FieldName_OrtsbezeichnungZusatz.Location = New System.Drawing.Point(12, 41)
        Me.txt_FieldName_OrtsbezeichnungZusatz.MaxLength = 0
        Me.txt_FieldName_OrtsbezeichnungZusatz.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_OrtsbezeichnungZusatz.Name = "txt_FieldName_OrtsbezeichnungZusatz"
        Me.txt_FieldName_OrtsbezeichnungZusatz.OLEDBConnection = Nothing
        Me.txt_FieldName_OrtsbezeichnungZusatz.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_OrtsbezeichnungZusatz.SelectOnFocus = True
        Me.txt_FieldName_OrtsbezeichnungZusatz.SelectSQL = ""
        Me.txt_FieldName_OrtsbezeichnungZusatz.Size = New System.Drawing.Size(472, 21)
        Me.txt_FieldName_OrtsbezeichnungZusatz.TabIndex = 1
        Me.txt_FieldName_OrtsbezeichnungZusatz.TagExt = Nothing
        Me.txt_FieldName_OrtsbezeichnungZusatz.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_OrtsbezeichnungZusatz.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_OrtsbezeichnungZusatz.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_OrtsbezeichnungZusatz.TextBorderColor = Nothing
        Me.txt_FieldName_OrtsbezeichnungZusatz.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_OrtsbezeichnungZusatz.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_OrtsbezeichnungZusatz.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_OrtsbezeichnungZusatz.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_FieldName_OrtsbezeichnungZusatz.Value = ""
        Me.txt_FieldName_OrtsbezeichnungZusatz.ValueMember = ""
        '
        'txt_FieldName_Ortsbezeichnung
        '
        Me.txt_FieldName_Ortsbezeichnung.AccessibleName = "Ortsbezeichnung"
        Me.txt_FieldName_Ortsbezeichnung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_Ortsbezeichnung.AllowedChars = ""
        Me.txt_FieldName_Ortsbezeichnung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_Ortsbezeichnung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_Ortsbezeichnung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_Ortsbezeichnung.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_Ortsbezeichnung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_Ortsbezeichnung.ButtonImageUser = Nothing
        Me.txt_FieldName_Ortsbezeichnung.ButtonTabStop = False
        Me.txt_FieldName_Ortsbezeichnung.ButtonToolTip = ""
        Me.txt_FieldName_Ortsbezeichnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_Ortsbezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_Ortsbezeichnung.ContextMenuInt = Nothing
        Me.txt_FieldName_Ortsbezeichnung.DisplayMember = ""
        Me.txt_FieldName_Ortsbezeichnung.DisplayText = ""
        Me.txt_FieldName_Ortsbezeichnung.DropDownWidth = 80
        Me.txt_FieldName_Ortsbezeichnung.EingabeToolTip = ""
        Me.txt_FieldName_Ortsbezeichnung.Einheit = "Label1"
        Me.txt_FieldName_Ortsbezeichnung.EinheitWidth = 30
        Me.txt_FieldName_Ortsbezeichnung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_Ortsbezeichnung.FileDialog_FilterIndex = 1
        Me.txt_FieldName_Ortsbezeichnung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_Ortsbezeichnung.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_Ortsbezeichnung.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_Ortsbezeichnung.IsButtonEnabled = True
        Me.txt_FieldName_Ortsbezeichnung.IsButtonVisible = False
        Me.txt_FieldName_Ortsbezeichnung.IsCheckForDistinctValues = True
        Me.txt_FieldName_Ortsbezeichnung.IsCheckForListItems = False
        Me.txt_FieldName_Ortsbezeichnung.IsDisableEvents = False
        Me.txt_FieldName_Ortsbezeichnung.IsEinheitVisible = False
        Me.txt_FieldName_Ortsbezeichnung.IsLabelBold = False
        Me.txt_FieldName_Ortsbezeichnung.IsLabelVisible = True
        Me.txt_FieldName_Ortsbezeichnung.IsMultiLine = False
        Me.txt_FieldName_Ortsbezeichnung.IsReadOnly = False
        Me.txt_FieldName_Ortsbezeichnung.IsShowActiveBackColor = False
        Me.txt_FieldName_Ortsbezeichnung.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_Ortsbezeichnung.IsSorted = True
        Me.txt_FieldName_Ortsbezeichnung.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_Ortsbezeichnung.Label = "Ortsbezeichnung"
        Me.txt_FieldName_Ortsbezeichnung.LabelWidth = 160
        Me.txt_FieldName_Ortsbezeichnung.Location = New System.Drawing.Point(12, 14)
        Me.txt_FieldName_Ortsbezeichnung.MaxLength = 0
        Me.txt_FieldName_Ortsbezeichnung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_Ortsbezeichnung.Name = "txt_FieldName_Ortsbezeichnung"
        Me.txt_FieldName_Ortsbezeichnung.OLEDBConnection = Nothing
        Me.txt_FieldName_Ortsbezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_Ortsbezeichnung.SelectOnFocus = True
        Me.txt_FieldName_Ortsbezeichnung.SelectSQL = ""
        Me.txt_FieldName_Ortsbezeichnung.Size = New System.Drawing.Size(472, 21)
        Me.txt_FieldName_Ortsbezeichnung.TabIndex = 0
        Me.txt_FieldName_Ortsbezeichnung.TagExt = Nothing
        Me.txt_FieldName_Ortsbezeichnung.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Ortsbezeichnung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_Ortsbezeichnung.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Ortsbezeichnung.TextBorderColor = Nothing
        Me.txt_FieldName_Ortsbezeichnung.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_Ortsbezeichnung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_Ortsbezeichnung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_Ortsbezeichnung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_FieldName_Ortsbezeichnung.Value = ""
        Me.txt_FieldName_Ortsbezeichnung.ValueMember = ""
        '
        'Page_FieldMapping
        '
        Me.Page_FieldMapping.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_FieldMapping.CancelOverFinish = False
        Me.Page_FieldMapping.Controls.Add(Me.Panel_FieldMapping)
        Me.Page_FieldMapping.FinishEnabled = False
        Me.Page_FieldMapping.Location = New System.Drawing.Point(0, 0)
        Me.Page_FieldMapping.Name = "Page_FieldMapping"
        Me.Page_FieldMapping.Size = New System.Drawing.Size(521, 347)
        Me.Page_FieldMapping.TabIndex = 3
        '
        'Panel_FieldMapping
        '
        Me.Panel_FieldMapping.Controls.Add(Me.grp_FieldMapping)
        Me.Panel_FieldMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_FieldMapping.Location = New System.Drawing.Point(0, 0)
        Me.Panel_FieldMapping.Name = "Panel_FieldMapping"
        Me.Panel_FieldMapping.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel_FieldMapping.Size = New System.Drawing.Size(521, 347)
        Me.Panel_FieldMapping.TabIndex = 4
        '
        'grp_FieldMapping
        '
        Me.grp_FieldMapping.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
        Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_FieldMapping.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEmptyFieldMapping})
        Me.grp_FieldMapping.HeaderStylePrimary = CType(1, ComponentFactory.Krypton.Toolkit.HeaderStyle)
        Me.grp_FieldMapping.HeaderVisibleSecondary = False
        Me.grp_FieldMapping.Location = New System.Drawing.Point(12, 6)
        Me.grp_FieldMapping.Name = "grp_FieldMapping"
        '
        'grp_FieldMapping.Panel
        '
        Me.grp_FieldMapping.Panel.Controls.Add(Me.DataGrid_FieldMapping)
        Me.grp_FieldMapping.Size = New System.Drawing.Size(497, 338)
        Me.grp_FieldMapping.TabIndex = 3
        Me.grp_FieldMapping.ValuesPrimary.Heading = "Feldzuordnung definieren"
        Me.grp_FieldMapping.ValuesPrimary.Image = Nothing
        '
        'cmdEmptyFieldMapping
        '
        Me.cmdEmptyFieldMapping.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdEmptyFieldMapping.UniqueName = "8dbc7ea77e8c40448443685019fb54e9"
        '
        'DataGrid_FieldMapping
        '
        Me.DataGrid_FieldMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_FieldMapping.GridStyles.Style = CType(5, ComponentFactory.Krypton.Toolkit.DataGridViewStyle)
        Me.DataGrid_FieldMapping.GridStyles.StyleBackground = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.DataGrid_FieldMapping.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid_FieldMapping.Name = "DataGrid_FieldMapping"
        Me.DataGrid_FieldMapping.RowTemplate.Height = 24
        Me.DataGrid_FieldMapping.Size = New System.Drawing.Size(495, 315)
        Me.DataGrid_FieldMapping.TabIndex = 1
        '
        'Page_ReferenceMapping
        '
        Me.Page_ReferenceMapping.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ReferenceMapping.CancelOverFinish = False
        Me.Page_ReferenceMapping.Controls.Add(Me.Panel_ReferenceMapping)
        Me.Page_ReferenceMapping.FinishEnabled = False
        Me.Page_ReferenceMapping.Location = New System.Drawing.Point(0, 0)
        Me.Page_ReferenceMapping.Name = "Page_ReferenceMapping"
        Me.Page_ReferenceMapping.Size = New System.Drawing.Size(521, 347)
        Me.Page_ReferenceMapping.TabIndex = 4
        '
        'Panel_ReferenceMapping
        '
        Me.Panel_ReferenceMapping.Controls.Add(Me.grp_ReferenceMapping)
        Me.Panel_ReferenceMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_ReferenceMapping.Location = New System.Drawing.Point(0, 0)
        Me.Panel_ReferenceMapping.Name = "Panel_ReferenceMapping"
        Me.Panel_ReferenceMapping.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel_ReferenceMapping.Size = New System.Drawing.Size(521, 347)
        Me.Panel_ReferenceMapping.TabIndex = 4
        '
        'grp_ReferenceMapping
        '
        Me.grp_ReferenceMapping.AllowButtonSpecToolTips = True
        Me.grp_ReferenceMapping.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
        Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_ReferenceMapping.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdSetArtMapping, Me.cmdImportMapping, Me.cmdExportMapping, Me.cmdExportMappingItems})
        Me.grp_ReferenceMapping.HeaderStylePrimary = CType(1, ComponentFactory.Krypton.Toolkit.HeaderStyle)
        Me.grp_ReferenceMapping.HeaderVisibleSecondary = False
        Me.grp_ReferenceMapping.Location = New System.Drawing.Point(12, 6)
        Me.grp_ReferenceMapping.Name = "grp_ReferenceMapping"
        '
        'grp_ReferenceMapping.Panel
        '
        Me.grp_ReferenceMapping.Panel.Controls.Add(Me.DataGrid_ValueMapping)
        Me.grp_ReferenceMapping.Panel.Controls.Add(Me.cboValueMapping)
        Me.grp_ReferenceMapping.Size = New System.Drawing.Size(497, 338)
        Me.grp_ReferenceMapping.TabIndex = 3
        Me.grp_ReferenceMapping.ValuesPrimary.Heading = "Wertezuordnung definieren"
        Me.grp_ReferenceMapping.ValuesPrimary.Image = Nothing
        '
        'cmdSetArtMapping
        '
        Me.cmdSetArtMapping.ToolTipTitle = "Artzuordnung festlegen"
        Me.cmdSetArtMapping.UniqueName = "e8a9620283ab43e0874b50965d1ce2d6"
        '
        'cmdImportMapping
        '
        Me.cmdImportMapping.ToolTipTitle = "Wertezuordnungen aus einer XML-Datei importieren"
        Me.cmdImportMapping.UniqueName = "65d9e147745f411ab73319947007df44"
        '
        'cmdExportMapping
        '
        Me.cmdExportMapping.ToolTipTitle = "Wertezuordnungen in eine XML-Datei exportieren"
        Me.cmdExportMapping.UniqueName = "bde072ccb592438eb5a9b6cca6b8175b"
        '
        'cmdExportMappingItems
        '
        Me.cmdExportMappingItems.ToolTipTitle = "Wertzuordnungen exportieren"
        Me.cmdExportMappingItems.UniqueName = "f9c3351eb0da4760a3396368d988c8f8"
        '
        'DataGrid_ValueMapping
        '
        Me.DataGrid_ValueMapping.GridStyles.Style = CType(5, ComponentFactory.Krypton.Toolkit.DataGridViewStyle)
        Me.DataGrid_ValueMapping.GridStyles.StyleBackground = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.DataGrid_ValueMapping.Location = New System.Drawing.Point(2, 50)
        Me.DataGrid_ValueMapping.Name = "DataGrid_ValueMapping"
        Me.DataGrid_ValueMapping.RowTemplate.Height = 24
        Me.DataGrid_ValueMapping.Size = New System.Drawing.Size(494, 266)
        Me.DataGrid_ValueMapping.TabIndex = 3
        '
        'cboValueMapping
        '
        Me.cboValueMapping.AccessibleName = "Zielfeld"
        Me.cboValueMapping.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboValueMapping.AllowedChars = ""
        Me.cboValueMapping.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboValueMapping.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboValueMapping.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboValueMapping.BackGroundColor = System.Drawing.Color.Empty
        Me.cboValueMapping.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.cboValueMapping.ButtonImageUser = Nothing
        Me.cboValueMapping.ButtonTabStop = False
        Me.cboValueMapping.ButtonToolTip = ""
        Me.cboValueMapping.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboValueMapping.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboValueMapping.ContextMenuInt = Nothing
        Me.cboValueMapping.DisplayMember = ""
        Me.cboValueMapping.DisplayText = ""
        Me.cboValueMapping.DropDownWidth = 80
        Me.cboValueMapping.EingabeToolTip = ""
        Me.cboValueMapping.Einheit = "Label1"
        Me.cboValueMapping.EinheitWidth = 30
        Me.cboValueMapping.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboValueMapping.FileDialog_FilterIndex = 1
        Me.cboValueMapping.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboValueMapping.FileDialog_ShowNewFolderButton = True
        Me.cboValueMapping.ForeColor = System.Drawing.Color.Coral
        Me.cboValueMapping.IsButtonEnabled = True
        Me.cboValueMapping.IsButtonVisible = False
        Me.cboValueMapping.IsCheckForDistinctValues = True
        Me.cboValueMapping.IsCheckForListItems = False
        Me.cboValueMapping.IsDisableEvents = False
        Me.cboValueMapping.IsEinheitVisible = False
        Me.cboValueMapping.IsLabelBold = False
        Me.cboValueMapping.IsLabelVisible = True
        Me.cboValueMapping.IsMultiLine = False
        Me.cboValueMapping.IsReadOnly = False
        Me.cboValueMapping.IsShowActiveBackColor = False
        Me.cboValueMapping.IsShowReadOnlyBackColor = True
        Me.cboValueMapping.IsSorted = True
        Me.cboValueMapping.IsUseAdjustWidthComboBox = True
        Me.cboValueMapping.Label = "Zielfeld"
        Me.cboValueMapping.LabelWidth = 100
        Me.cboValueMapping.Location = New System.Drawing.Point(12, 14)
        Me.cboValueMapping.MaxLength = 0
        Me.cboValueMapping.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboValueMapping.Name = "cboValueMapping"
        Me.cboValueMapping.OLEDBConnection = Nothing
        Me.cboValueMapping.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboValueMapping.SelectOnFocus = True
        Me.cboValueMapping.SelectSQL = ""
        Me.cboValueMapping.Size = New System.Drawing.Size(472, 21)
        Me.cboValueMapping.TabIndex = 2
        Me.cboValueMapping.TagExt = Nothing
        Me.cboValueMapping.TextActiveBackColor = System.Drawing.Color.White
        Me.cboValueMapping.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboValueMapping.TextBackColor = System.Drawing.Color.White
        Me.cboValueMapping.TextBorderColor = Nothing
        Me.cboValueMapping.TextColor = System.Drawing.Color.Black
        Me.cboValueMapping.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboValueMapping.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboValueMapping.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboValueMapping.Value = ""
        Me.cboValueMapping.ValueMember = ""
        '
        'Page_Properties
        '
        Me.Page_Properties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties.CancelOverFinish = False
        Me.Page_Properties.Controls.Add(Me.KryptonPanel2)
        Me.Page_Properties.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties.Name = "Page_Properties"
        Me.Page_Properties.NextEnabled = False
        Me.Page_Properties.Size = New System.Drawing.Size(521, 347)
        Me.Page_Properties.TabIndex = 5
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.KryptonHeaderGroup4)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel2.Size = New System.Drawing.Size(521, 347)
        Me.KryptonPanel2.TabIndex = 5
        '
        'KryptonHeaderGroup4
        '
        Me.KryptonHeaderGroup4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
        Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup4.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup1})
        Me.KryptonHeaderGroup4.HeaderStylePrimary = CType(1, ComponentFactory.Krypton.Toolkit.HeaderStyle)
        Me.KryptonHeaderGroup4.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup4.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup4.Name = "KryptonHeaderGroup4"
        '
        'KryptonHeaderGroup4.Panel
        '
        Me.KryptonHeaderGroup4.Panel.Controls.Add(Me.chkEscapeOptimizeBeobachterNames)
        Me.KryptonHeaderGroup4.Size = New System.Drawing.Size(497, 338)
        Me.KryptonHeaderGroup4.TabIndex = 3
        Me.KryptonHeaderGroup4.ValuesPrimary.Heading = "Importoptionen"
        Me.KryptonHeaderGroup4.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup1
        '
        Me.ButtonSpecHeaderGroup1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecHeaderGroup1.UniqueName = "8dbc7ea77e8c40448443685019fb54e9"
        '
        'chkEscapeOptimizeBeobachterNames
        '
        Me.chkEscapeOptimizeBeobachterNames.Location = New System.Drawing.Point(12, 14)
        Me.chkEscapeOptimizeBeobachterNames.Name = "chkEscapeOptimizeBeobachterNames"
        Me.chkEscapeOptimizeBeobachterNames.Size = New System.Drawing.Size(216, 20)
        Me.chkEscapeOptimizeBeobachterNames.TabIndex = 3
        Me.chkEscapeOptimizeBeobachterNames.Values.Text = "Beobachternamen nicht optimieren"
        '
        'frmAssiImportFileBeobachtungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(521, 458)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiImportFileBeobachtungen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.Page_File, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_File.ResumeLayout(False)
        CType(Me.Panel_File, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_File.ResumeLayout(False)
        CType(Me.grp_File.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_File.Panel.ResumeLayout(False)
        CType(Me.grp_File, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_File.ResumeLayout(False)
        CType(Me.Page_Fundpunkt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Fundpunkt.ResumeLayout(False)
        CType(Me.Panel_Fundpunkt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Fundpunkt.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        CType(Me.grp_Fundpunkt.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Fundpunkt.Panel.ResumeLayout(False)
        CType(Me.grp_Fundpunkt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Fundpunkt.ResumeLayout(False)
        CType(Me.Page_Fundort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Fundort.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup2.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup3.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup3.ResumeLayout(False)
        CType(Me.Page_FieldMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_FieldMapping.ResumeLayout(False)
        CType(Me.Panel_FieldMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_FieldMapping.ResumeLayout(False)
        CType(Me.grp_FieldMapping.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_FieldMapping.Panel.ResumeLayout(False)
        CType(Me.grp_FieldMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_FieldMapping.ResumeLayout(False)
        CType(Me.DataGrid_FieldMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page_ReferenceMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ReferenceMapping.ResumeLayout(False)
        CType(Me.Panel_ReferenceMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_ReferenceMapping.ResumeLayout(False)
        CType(Me.grp_ReferenceMapping.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_ReferenceMapping.Panel.ResumeLayout(False)
        CType(Me.grp_ReferenceMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_ReferenceMapping.ResumeLayout(False)
        CType(Me.DataGrid_ValueMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page_Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup4.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup4.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup4.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
