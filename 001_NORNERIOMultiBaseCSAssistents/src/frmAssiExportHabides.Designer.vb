Partial Class frmAssiExportHabides
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.StepWizardControl = New AeroWizard.StepWizardControl()
        Me.PageFile = New AeroWizard.WizardPage()
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtUserName = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtReferenz = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtTitle = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ButtonSpecAny1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderFileName = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdDummyFileName = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PageSpecies = New AeroWizard.WizardPage()
        Me.PanelSpecies = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstSpecies = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.HeaderSpecies = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAddSpecies = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRemoveSpecies = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClearSpecies = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PageRegions = New AeroWizard.WizardPage()
        Me.PanelRegions = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstRegions = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.HeaderRegions = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAddRegionen = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRemoveRegions = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClearRegions = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PanelBioReg = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstBioReg = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.HeaderBioReg = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAddBioReg = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRemoveBioReg = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClearBioReg = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PageActivities = New AeroWizard.WizardPage()
        Me.PanelActivities = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstActivities = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.HeaderActivities = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAddActivity = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRemoveActivity = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClearActivity = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PageMethods = New AeroWizard.WizardPage()
        Me.PanelMethods = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstMethods = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.HeaderMethods = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAddMethod = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRemoveMethod = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClearMethods = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PageReasons = New AeroWizard.WizardPage()
        Me.PanelReasons = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstReasons = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.HeaderReasons = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAddReason = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRemoveReasons = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClearReasons = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PageCountLicensed = New AeroWizard.WizardPage()
        Me.PanelCountLicensed = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtCountLicensedOtherNumber = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountLicensedOtherType = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountLicensedNests = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountLicensedResting = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountLicensedBreeding = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountLicensedEggs = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountLicensedIndividuals = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderCountLicensed = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdDummyCountLicensed = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PageCountTaken = New AeroWizard.WizardPage()
        Me.PanelCountTaken = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtCountTakenOtherNumber = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountTakenOtherType = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountTakenNests = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountTakenResting = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountTakenBreeding = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountTakenEggs = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountTakenIndividuals = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderCountTaken = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdDummyCountTaken = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PageCountPopulation = New AeroWizard.WizardPage()
        Me.PanelCountPopulation = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtCountPopulationOtherNumber = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountPopulationOtherType = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountPopulationBreedingPairs = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCountPopulationIndividuals = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderCountPopulation = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdDummyCountPopulation = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PageLicenses = New AeroWizard.WizardPage()
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtNumberOfLicenses = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtLicensingAuthority = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeader3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ButtonSpecAny3 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PageDetails = New AeroWizard.WizardPage()
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtAlternatives = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeader2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ButtonSpecAny2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PageRemark = New AeroWizard.WizardPage()
        Me.PanelRemark = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtComment = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.HeaderRemark = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdDummyRemark = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.StepWizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageFile.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.PageSpecies.SuspendLayout()
        CType(Me.PanelSpecies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSpecies.SuspendLayout()
        Me.PageRegions.SuspendLayout()
        CType(Me.PanelRegions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRegions.SuspendLayout()
        CType(Me.PanelBioReg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBioReg.SuspendLayout()
        Me.PageActivities.SuspendLayout()
        CType(Me.PanelActivities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelActivities.SuspendLayout()
        Me.PageMethods.SuspendLayout()
        CType(Me.PanelMethods, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMethods.SuspendLayout()
        Me.PageReasons.SuspendLayout()
        CType(Me.PanelReasons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelReasons.SuspendLayout()
        Me.PageCountLicensed.SuspendLayout()
        CType(Me.PanelCountLicensed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCountLicensed.SuspendLayout()
        Me.PageCountTaken.SuspendLayout()
        CType(Me.PanelCountTaken, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCountTaken.SuspendLayout()
        Me.PageCountPopulation.SuspendLayout()
        CType(Me.PanelCountPopulation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCountPopulation.SuspendLayout()
        Me.PageLicenses.SuspendLayout()
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel4.SuspendLayout()
        Me.PageDetails.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        Me.PageRemark.SuspendLayout()
        CType(Me.PanelRemark, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRemark.SuspendLayout()
        Me.SuspendLayout()
        '
        'StepWizardControl
        '
        Me.StepWizardControl.BackButtonToolTipText = "zur vorherigen Seite"
        Me.StepWizardControl.CancelButtonText = "&Abbrechen"
        Me.StepWizardControl.FinishButtonText = "&Fertigstellen"
        Me.StepWizardControl.Location = New System.Drawing.Point(0, 0)
        Me.StepWizardControl.Name = "StepWizardControl"
        Me.StepWizardControl.NextButtonText = "&Weiter"
        Me.StepWizardControl.Pages.Add(Me.PageFile)
        Me.StepWizardControl.Pages.Add(Me.PageSpecies)
        Me.StepWizardControl.Pages.Add(Me.PageRegions)
        Me.StepWizardControl.Pages.Add(Me.PageActivities)
        Me.StepWizardControl.Pages.Add(Me.PageMethods)
        Me.StepWizardControl.Pages.Add(Me.PageReasons)
        Me.StepWizardControl.Pages.Add(Me.PageCountLicensed)
        Me.StepWizardControl.Pages.Add(Me.PageCountTaken)
        Me.StepWizardControl.Pages.Add(Me.PageCountPopulation)
        Me.StepWizardControl.Pages.Add(Me.PageLicenses)
        Me.StepWizardControl.Pages.Add(Me.PageDetails)
        Me.StepWizardControl.Pages.Add(Me.PageRemark)
        Me.StepWizardControl.Size = New System.Drawing.Size(605, 462)
        Me.StepWizardControl.TabIndex = 0
        Me.StepWizardControl.Title = "Daten zum Habides Export zusammenstellen"
        '
        'PageFile
        '
        Me.PageFile.AllowBack = False
        Me.PageFile.Controls.Add(Me.KryptonPanel2)
        Me.PageFile.Controls.Add(Me.KryptonPanel1)
        Me.PageFile.Name = "PageFile"
        Me.PageFile.Size = New System.Drawing.Size(407, 307)
        Me.PageFile.TabIndex = 12
        Me.PageFile.Text = "Exporteinstellungen"
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.txtUserName)
        Me.KryptonPanel2.Controls.Add(Me.txtReferenz)
        Me.KryptonPanel2.Controls.Add(Me.txtTitle)
        Me.KryptonPanel2.Controls.Add(Me.KryptonHeader1)
        Me.KryptonPanel2.Location = New System.Drawing.Point(14, 68)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel2.Size = New System.Drawing.Size(390, 236)
        Me.KryptonPanel2.TabIndex = 10
        '
        'txtUserName
        '
        Me.txtUserName.AllowedChars = ""
        Me.txtUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUserName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUserName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtUserName.ButtonTabStop = False
        Me.txtUserName.ButtonToolTip = ""
        Me.txtUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUserName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtUserName.ContextMenuInt = Nothing
        Me.txtUserName.DisplayMember = ""
        Me.txtUserName.DisplayText = ""
        Me.txtUserName.DropDownWidth = 80
        Me.txtUserName.EingabeToolTip = ""
        Me.txtUserName.Einheit = "Label1"
        Me.txtUserName.EinheitWidth = 30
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
        Me.txtUserName.Label = "Nutzername"
        Me.txtUserName.LabelWidth = 150
        Me.txtUserName.Location = New System.Drawing.Point(0, 86)
        Me.txtUserName.Margin = New System.Windows.Forms.Padding(1)
        Me.txtUserName.MaxLength = 32767
        Me.txtUserName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.OLEDBConnection = Nothing
        Me.txtUserName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUserName.SelectOnFocus = True
        Me.txtUserName.SelectSQL = ""
        Me.txtUserName.Size = New System.Drawing.Size(390, 21)
        Me.txtUserName.TabIndex = 4
        Me.txtUserName.TagExt = Nothing
        Me.txtUserName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserName.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtUserName.TextColor = System.Drawing.Color.Black
        Me.txtUserName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtUserName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtUserName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUserName.Value = ""
        Me.txtUserName.ValueMember = ""
        '
        'txtReferenz
        '
        Me.txtReferenz.AllowedChars = ""
        Me.txtReferenz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtReferenz.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtReferenz.BackGroundColor = System.Drawing.Color.Empty
        Me.txtReferenz.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtReferenz.ButtonTabStop = False
        Me.txtReferenz.ButtonToolTip = ""
        Me.txtReferenz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtReferenz.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtReferenz.ContextMenuInt = Nothing
        Me.txtReferenz.DisplayMember = ""
        Me.txtReferenz.DisplayText = ""
        Me.txtReferenz.DropDownWidth = 80
        Me.txtReferenz.EingabeToolTip = ""
        Me.txtReferenz.Einheit = "Label1"
        Me.txtReferenz.EinheitWidth = 30
        Me.txtReferenz.ForeColor = System.Drawing.Color.Coral
        Me.txtReferenz.IsButtonEnabled = True
        Me.txtReferenz.IsButtonVisible = False
        Me.txtReferenz.IsCheckForDistinctValues = True
        Me.txtReferenz.IsCheckForListItems = False
        Me.txtReferenz.IsDisableEvents = False
        Me.txtReferenz.IsEinheitVisible = False
        Me.txtReferenz.IsLabelBold = False
        Me.txtReferenz.IsLabelVisible = True
        Me.txtReferenz.IsMultiLine = False
        Me.txtReferenz.IsReadOnly = False
        Me.txtReferenz.IsShowActiveBackColor = False
        Me.txtReferenz.IsShowReadOnlyBackColor = True
        Me.txtReferenz.IsSorted = True
        Me.txtReferenz.IsUseAdjustWidthComboBox = True
        Me.txtReferenz.Label = "Referenz"
        Me.txtReferenz.LabelWidth = 150
        Me.txtReferenz.Location = New System.Drawing.Point(0, 59)
        Me.txtReferenz.Margin = New System.Windows.Forms.Padding(1)
        Me.txtReferenz.MaxLength = 32767
        Me.txtReferenz.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtReferenz.Name = "txtReferenz"
        Me.txtReferenz.OLEDBConnection = Nothing
        Me.txtReferenz.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtReferenz.SelectOnFocus = True
        Me.txtReferenz.SelectSQL = ""
        Me.txtReferenz.Size = New System.Drawing.Size(390, 21)
        Me.txtReferenz.TabIndex = 3
        Me.txtReferenz.TagExt = Nothing
        Me.txtReferenz.TextActiveBackColor = System.Drawing.Color.White
        Me.txtReferenz.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtReferenz.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtReferenz.TextColor = System.Drawing.Color.Black
        Me.txtReferenz.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtReferenz.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtReferenz.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtReferenz.Value = ""
        Me.txtReferenz.ValueMember = ""
        '
        'txtTitle
        '
        Me.txtTitle.AllowedChars = ""
        Me.txtTitle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTitle.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTitle.BackGroundColor = System.Drawing.Color.Empty
        Me.txtTitle.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtTitle.ButtonTabStop = False
        Me.txtTitle.ButtonToolTip = ""
        Me.txtTitle.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTitle.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtTitle.ContextMenuInt = Nothing
        Me.txtTitle.DisplayMember = ""
        Me.txtTitle.DisplayText = ""
        Me.txtTitle.DropDownWidth = 80
        Me.txtTitle.EingabeToolTip = ""
        Me.txtTitle.Einheit = "Label1"
        Me.txtTitle.EinheitWidth = 30
        Me.txtTitle.ForeColor = System.Drawing.Color.Coral
        Me.txtTitle.IsButtonEnabled = True
        Me.txtTitle.IsButtonVisible = False
        Me.txtTitle.IsCheckForDistinctValues = True
        Me.txtTitle.IsCheckForListItems = False
        Me.txtTitle.IsDisableEvents = False
        Me.txtTitle.IsEinheitVisible = False
        Me.txtTitle.IsLabelBold = False
        Me.txtTitle.IsLabelVisible = True
        Me.txtTitle.IsMultiLine = False
        Me.txtTitle.IsReadOnly = False
        Me.txtTitle.IsShowActiveBackColor = False
        Me.txtTitle.IsShowReadOnlyBackColor = True
        Me.txtTitle.IsSorted = True
        Me.txtTitle.IsUseAdjustWidthComboBox = True
        Me.txtTitle.Label = "Bezeichnung"
        Me.txtTitle.LabelWidth = 150
        Me.txtTitle.Location = New System.Drawing.Point(0, 32)
        Me.txtTitle.Margin = New System.Windows.Forms.Padding(1)
        Me.txtTitle.MaxLength = 32767
        Me.txtTitle.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.OLEDBConnection = Nothing
        Me.txtTitle.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtTitle.SelectOnFocus = True
        Me.txtTitle.SelectSQL = ""
        Me.txtTitle.Size = New System.Drawing.Size(390, 21)
        Me.txtTitle.TabIndex = 2
        Me.txtTitle.TagExt = Nothing
        Me.txtTitle.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTitle.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtTitle.TextColor = System.Drawing.Color.Black
        Me.txtTitle.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtTitle.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtTitle.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtTitle.Value = ""
        Me.txtTitle.ValueMember = ""
        '
        'KryptonHeader1
        '
        Me.KryptonHeader1.AllowButtonSpecToolTips = True
        Me.KryptonHeader1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny1})
        Me.KryptonHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader1.Name = "KryptonHeader1"
        Me.KryptonHeader1.Size = New System.Drawing.Size(390, 26)
        Me.KryptonHeader1.TabIndex = 5
        Me.KryptonHeader1.Values.Description = ""
        Me.KryptonHeader1.Values.Heading = "Informationen zur Export-Datei"
        Me.KryptonHeader1.Values.Image = Nothing
        '
        'ButtonSpecAny1
        '
        Me.ButtonSpecAny1.Image = My.Resources.Resources.Empty
        Me.ButtonSpecAny1.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.txtFileName)
        Me.KryptonPanel1.Controls.Add(Me.HeaderFileName)
        Me.KryptonPanel1.Location = New System.Drawing.Point(14, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(390, 62)
        Me.KryptonPanel1.TabIndex = 9
        '
        'txtFileName
        '
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFileName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFileName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFileName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtFileName.ButtonTabStop = False
        Me.txtFileName.ButtonToolTip = ""
        Me.txtFileName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFileName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFileName.ContextMenuInt = Nothing
        Me.txtFileName.DisplayMember = ""
        Me.txtFileName.DisplayText = ""
        Me.txtFileName.DropDownWidth = 80
        Me.txtFileName.EingabeToolTip = ""
        Me.txtFileName.Einheit = "Label1"
        Me.txtFileName.EinheitWidth = 30
        Me.txtFileName.ForeColor = System.Drawing.Color.Coral
        Me.txtFileName.IsButtonEnabled = True
        Me.txtFileName.IsButtonVisible = True
        Me.txtFileName.IsCheckForDistinctValues = True
        Me.txtFileName.IsCheckForListItems = False
        Me.txtFileName.IsDisableEvents = False
        Me.txtFileName.IsEinheitVisible = False
        Me.txtFileName.IsLabelBold = False
        Me.txtFileName.IsLabelVisible = False
        Me.txtFileName.IsMultiLine = False
        Me.txtFileName.IsReadOnly = True
        Me.txtFileName.IsShowActiveBackColor = False
        Me.txtFileName.IsShowReadOnlyBackColor = True
        Me.txtFileName.IsSorted = True
        Me.txtFileName.IsUseAdjustWidthComboBox = True
        Me.txtFileName.Label = "Label1"
        Me.txtFileName.LabelWidth = 120
        Me.txtFileName.Location = New System.Drawing.Point(0, 32)
        Me.txtFileName.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFileName.MaxLength = 32767
        Me.txtFileName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.OLEDBConnection = Nothing
        Me.txtFileName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.SelectSQL = ""
        Me.txtFileName.Size = New System.Drawing.Size(390, 21)
        Me.txtFileName.TabIndex = 1
        Me.txtFileName.TagExt = Nothing
        Me.txtFileName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFileName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFileName.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtFileName.TextColor = System.Drawing.Color.Black
        Me.txtFileName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFileName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFileName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFileName.Value = ""
        Me.txtFileName.ValueMember = ""
        '
        'HeaderFileName
        '
        Me.HeaderFileName.AllowButtonSpecToolTips = True
        Me.HeaderFileName.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdDummyFileName})
        Me.HeaderFileName.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderFileName.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderFileName.Location = New System.Drawing.Point(0, 0)
        Me.HeaderFileName.Name = "HeaderFileName"
        Me.HeaderFileName.Size = New System.Drawing.Size(390, 26)
        Me.HeaderFileName.TabIndex = 5
        Me.HeaderFileName.Values.Description = ""
        Me.HeaderFileName.Values.Heading = "Ausgabedatei"
        Me.HeaderFileName.Values.Image = Nothing
        '
        'cmdDummyFileName
        '
        Me.cmdDummyFileName.Image = My.Resources.Resources.Empty
        Me.cmdDummyFileName.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'PageSpecies
        '
        Me.PageSpecies.Controls.Add(Me.PanelSpecies)
        Me.PageSpecies.Name = "PageSpecies"
        Me.PageSpecies.Size = New System.Drawing.Size(407, 307)
        Me.PageSpecies.TabIndex = 2
        Me.PageSpecies.Text = "Artenspektrum"
        '
        'PanelSpecies
        '
        Me.PanelSpecies.Controls.Add(Me.lstSpecies)
        Me.PanelSpecies.Controls.Add(Me.HeaderSpecies)
        Me.PanelSpecies.Location = New System.Drawing.Point(14, 0)
        Me.PanelSpecies.Name = "PanelSpecies"
        Me.PanelSpecies.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelSpecies.Size = New System.Drawing.Size(390, 307)
        Me.PanelSpecies.TabIndex = 5
        '
        'lstSpecies
        '
        Me.lstSpecies.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSpecies.Location = New System.Drawing.Point(0, 26)
        Me.lstSpecies.Name = "lstSpecies"
        Me.lstSpecies.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSpecies.Size = New System.Drawing.Size(390, 281)
        Me.lstSpecies.TabIndex = 4
        '
        'HeaderSpecies
        '
        Me.HeaderSpecies.AllowButtonSpecToolTips = True
        Me.HeaderSpecies.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAddSpecies, Me.cmdRemoveSpecies, Me.cmdClearSpecies})
        Me.HeaderSpecies.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderSpecies.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderSpecies.Location = New System.Drawing.Point(0, 0)
        Me.HeaderSpecies.Name = "HeaderSpecies"
        Me.HeaderSpecies.Size = New System.Drawing.Size(390, 26)
        Me.HeaderSpecies.TabIndex = 5
        Me.HeaderSpecies.Values.Description = ""
        Me.HeaderSpecies.Values.Heading = "Artenspektrum für den Export"
        Me.HeaderSpecies.Values.Image = Nothing
        '
        'cmdAddSpecies
        '
        Me.cmdAddSpecies.Image = My.Resources.Resources.add
        Me.cmdAddSpecies.ToolTipTitle = "Arten hinzufügen"
        Me.cmdAddSpecies.UniqueName = "FF0A665E131E4EA514A13E5E9C5104C4"
        '
        'cmdRemoveSpecies
        '
        Me.cmdRemoveSpecies.ToolTipTitle = "ausgewählte Arten entfernen"
        Me.cmdRemoveSpecies.UniqueName = "363706322B69451EB8BDAC5C909FE4EB"
        '
        'cmdClearSpecies
        '
        Me.cmdClearSpecies.ToolTipTitle = "alle Arten entfernen"
        Me.cmdClearSpecies.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'PageRegions
        '
        Me.PageRegions.Controls.Add(Me.PanelRegions)
        Me.PageRegions.Controls.Add(Me.PanelBioReg)
        Me.PageRegions.Name = "PageRegions"
        Me.PageRegions.Size = New System.Drawing.Size(407, 307)
        Me.PageRegions.TabIndex = 3
        Me.PageRegions.Text = "Regionen"
        '
        'PanelRegions
        '
        Me.PanelRegions.Controls.Add(Me.lstRegions)
        Me.PanelRegions.Controls.Add(Me.HeaderRegions)
        Me.PanelRegions.Location = New System.Drawing.Point(14, 125)
        Me.PanelRegions.Name = "PanelRegions"
        Me.PanelRegions.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelRegions.Size = New System.Drawing.Size(390, 182)
        Me.PanelRegions.TabIndex = 7
        '
        'lstRegions
        '
        Me.lstRegions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRegions.Location = New System.Drawing.Point(0, 26)
        Me.lstRegions.Name = "lstRegions"
        Me.lstRegions.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstRegions.Size = New System.Drawing.Size(390, 156)
        Me.lstRegions.TabIndex = 4
        '
        'HeaderRegions
        '
        Me.HeaderRegions.AllowButtonSpecToolTips = True
        Me.HeaderRegions.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAddRegionen, Me.cmdRemoveRegions, Me.cmdClearRegions})
        Me.HeaderRegions.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderRegions.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderRegions.Location = New System.Drawing.Point(0, 0)
        Me.HeaderRegions.Name = "HeaderRegions"
        Me.HeaderRegions.Size = New System.Drawing.Size(390, 26)
        Me.HeaderRegions.TabIndex = 5
        Me.HeaderRegions.Values.Description = ""
        Me.HeaderRegions.Values.Heading = "Regionen"
        Me.HeaderRegions.Values.Image = Nothing
        '
        'cmdAddRegionen
        '
        Me.cmdAddRegionen.Image = My.Resources.Resources.add
        Me.cmdAddRegionen.ToolTipTitle = "Region hinzufügen"
        Me.cmdAddRegionen.UniqueName = "FF0A665E131E4EA514A13E5E9C5104C4"
        '
        'cmdRemoveRegions
        '
        Me.cmdRemoveRegions.ToolTipTitle = "ausgewählte Regionen entfernen"
        Me.cmdRemoveRegions.UniqueName = "363706322B69451EB8BDAC5C909FE4EB"
        '
        'cmdClearRegions
        '
        Me.cmdClearRegions.ToolTipTitle = "alle Regionen entfernen"
        Me.cmdClearRegions.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'PanelBioReg
        '
        Me.PanelBioReg.Controls.Add(Me.lstBioReg)
        Me.PanelBioReg.Controls.Add(Me.HeaderBioReg)
        Me.PanelBioReg.Location = New System.Drawing.Point(14, 0)
        Me.PanelBioReg.Name = "PanelBioReg"
        Me.PanelBioReg.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelBioReg.Size = New System.Drawing.Size(390, 119)
        Me.PanelBioReg.TabIndex = 6
        '
        'lstBioReg
        '
        Me.lstBioReg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstBioReg.Location = New System.Drawing.Point(0, 26)
        Me.lstBioReg.Name = "lstBioReg"
        Me.lstBioReg.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstBioReg.Size = New System.Drawing.Size(390, 93)
        Me.lstBioReg.TabIndex = 4
        '
        'HeaderBioReg
        '
        Me.HeaderBioReg.AllowButtonSpecToolTips = True
        Me.HeaderBioReg.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAddBioReg, Me.cmdRemoveBioReg, Me.cmdClearBioReg})
        Me.HeaderBioReg.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderBioReg.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderBioReg.Location = New System.Drawing.Point(0, 0)
        Me.HeaderBioReg.Name = "HeaderBioReg"
        Me.HeaderBioReg.Size = New System.Drawing.Size(390, 26)
        Me.HeaderBioReg.TabIndex = 5
        Me.HeaderBioReg.Values.Description = ""
        Me.HeaderBioReg.Values.Heading = "Biogeographische Regionen"
        Me.HeaderBioReg.Values.Image = Nothing
        '
        'cmdAddBioReg
        '
        Me.cmdAddBioReg.Image = My.Resources.Resources.add
        Me.cmdAddBioReg.ToolTipTitle = "Biogeographische Region hinzufügen"
        Me.cmdAddBioReg.UniqueName = "FF0A665E131E4EA514A13E5E9C5104C4"
        '
        'cmdRemoveBioReg
        '
        Me.cmdRemoveBioReg.ToolTipTitle = "ausgewählte Biogeographische Regionen entfernen"
        Me.cmdRemoveBioReg.UniqueName = "363706322B69451EB8BDAC5C909FE4EB"
        '
        'cmdClearBioReg
        '
        Me.cmdClearBioReg.ToolTipTitle = "alle Biogeographischen Regionen entfernen"
        Me.cmdClearBioReg.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'PageActivities
        '
        Me.PageActivities.Controls.Add(Me.PanelActivities)
        Me.PageActivities.Name = "PageActivities"
        Me.PageActivities.Size = New System.Drawing.Size(407, 307)
        Me.PageActivities.TabIndex = 4
        Me.PageActivities.Text = "Aktivitäten"
        '
        'PanelActivities
        '
        Me.PanelActivities.Controls.Add(Me.lstActivities)
        Me.PanelActivities.Controls.Add(Me.HeaderActivities)
        Me.PanelActivities.Location = New System.Drawing.Point(14, 0)
        Me.PanelActivities.Name = "PanelActivities"
        Me.PanelActivities.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelActivities.Size = New System.Drawing.Size(390, 307)
        Me.PanelActivities.TabIndex = 6
        '
        'lstActivities
        '
        Me.lstActivities.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstActivities.Location = New System.Drawing.Point(0, 26)
        Me.lstActivities.Name = "lstActivities"
        Me.lstActivities.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstActivities.Size = New System.Drawing.Size(390, 281)
        Me.lstActivities.TabIndex = 4
        '
        'HeaderActivities
        '
        Me.HeaderActivities.AllowButtonSpecToolTips = True
        Me.HeaderActivities.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAddActivity, Me.cmdRemoveActivity, Me.cmdClearActivity})
        Me.HeaderActivities.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderActivities.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderActivities.Location = New System.Drawing.Point(0, 0)
        Me.HeaderActivities.Name = "HeaderActivities"
        Me.HeaderActivities.Size = New System.Drawing.Size(390, 26)
        Me.HeaderActivities.TabIndex = 5
        Me.HeaderActivities.Values.Description = ""
        Me.HeaderActivities.Values.Heading = "Aktivitäten"
        Me.HeaderActivities.Values.Image = Nothing
        '
        'cmdAddActivity
        '
        Me.cmdAddActivity.Image = My.Resources.Resources.add
        Me.cmdAddActivity.ToolTipTitle = "Aktivität hinzufügen"
        Me.cmdAddActivity.UniqueName = "FF0A665E131E4EA514A13E5E9C5104C4"
        '
        'cmdRemoveActivity
        '
        Me.cmdRemoveActivity.ToolTipTitle = "ausgewählte Aktivitäten entfernen"
        Me.cmdRemoveActivity.UniqueName = "363706322B69451EB8BDAC5C909FE4EB"
        '
        'cmdClearActivity
        '
        Me.cmdClearActivity.ToolTipTitle = "alle Aktivitäten entfernen"
        Me.cmdClearActivity.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'PageMethods
        '
        Me.PageMethods.Controls.Add(Me.PanelMethods)
        Me.PageMethods.Name = "PageMethods"
        Me.PageMethods.Size = New System.Drawing.Size(407, 307)
        Me.PageMethods.TabIndex = 5
        Me.PageMethods.Text = "Methoden"
        '
        'PanelMethods
        '
        Me.PanelMethods.Controls.Add(Me.lstMethods)
        Me.PanelMethods.Controls.Add(Me.HeaderMethods)
        Me.PanelMethods.Location = New System.Drawing.Point(14, 0)
        Me.PanelMethods.Name = "PanelMethods"
        Me.PanelMethods.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelMethods.Size = New System.Drawing.Size(390, 307)
        Me.PanelMethods.TabIndex = 7
        '
        'lstMethods
        '
        Me.lstMethods.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMethods.Location = New System.Drawing.Point(0, 26)
        Me.lstMethods.Name = "lstMethods"
        Me.lstMethods.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMethods.Size = New System.Drawing.Size(390, 281)
        Me.lstMethods.TabIndex = 4
        '
        'HeaderMethods
        '
        Me.HeaderMethods.AllowButtonSpecToolTips = True
        Me.HeaderMethods.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAddMethod, Me.cmdRemoveMethod, Me.cmdClearMethods})
        Me.HeaderMethods.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderMethods.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderMethods.Location = New System.Drawing.Point(0, 0)
        Me.HeaderMethods.Name = "HeaderMethods"
        Me.HeaderMethods.Size = New System.Drawing.Size(390, 26)
        Me.HeaderMethods.TabIndex = 5
        Me.HeaderMethods.Values.Description = ""
        Me.HeaderMethods.Values.Heading = "Methoden"
        Me.HeaderMethods.Values.Image = Nothing
        '
        'cmdAddMethod
        '
        Me.cmdAddMethod.Image = My.Resources.Resources.add
        Me.cmdAddMethod.ToolTipTitle = "Methode hinzufügen"
        Me.cmdAddMethod.UniqueName = "FF0A665E131E4EA514A13E5E9C5104C4"
        '
        'cmdRemoveMethod
        '
        Me.cmdRemoveMethod.ToolTipTitle = "ausgewählte Methoden entfernen"
        Me.cmdRemoveMethod.UniqueName = "363706322B69451EB8BDAC5C909FE4EB"
        '
        'cmdClearMethods
        '
        Me.cmdClearMethods.ToolTipTitle = "alle Methoden entfernen"
        Me.cmdClearMethods.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'PageReasons
        '
        Me.PageReasons.Controls.Add(Me.PanelReasons)
        Me.PageReasons.Name = "PageReasons"
        Me.PageReasons.Size = New System.Drawing.Size(407, 307)
        Me.PageReasons.TabIndex = 6
        Me.PageReasons.Text = "Gründe"
        '
        'PanelReasons
        '
        Me.PanelReasons.Controls.Add(Me.lstReasons)
        Me.PanelReasons.Controls.Add(Me.HeaderReasons)
        Me.PanelReasons.Location = New System.Drawing.Point(14, 0)
        Me.PanelReasons.Name = "PanelReasons"
        Me.PanelReasons.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelReasons.Size = New System.Drawing.Size(390, 307)
        Me.PanelReasons.TabIndex = 7
        '
        'lstReasons
        '
        Me.lstReasons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstReasons.Location = New System.Drawing.Point(0, 26)
        Me.lstReasons.Name = "lstReasons"
        Me.lstReasons.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstReasons.Size = New System.Drawing.Size(390, 281)
        Me.lstReasons.TabIndex = 4
        '
        'HeaderReasons
        '
        Me.HeaderReasons.AllowButtonSpecToolTips = True
        Me.HeaderReasons.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAddReason, Me.cmdRemoveReasons, Me.cmdClearReasons})
        Me.HeaderReasons.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderReasons.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderReasons.Location = New System.Drawing.Point(0, 0)
        Me.HeaderReasons.Name = "HeaderReasons"
        Me.HeaderReasons.Size = New System.Drawing.Size(390, 26)
        Me.HeaderReasons.TabIndex = 5
        Me.HeaderReasons.Values.Description = ""
        Me.HeaderReasons.Values.Heading = "Gründe"
        Me.HeaderReasons.Values.Image = Nothing
        '
        'cmdAddReason
        '
        Me.cmdAddReason.Image = My.Resources.Resources.add
        Me.cmdAddReason.ToolTipTitle = "Grund hinzufügen"
        Me.cmdAddReason.UniqueName = "FF0A665E131E4EA514A13E5E9C5104C4"
        '
        'cmdRemoveReasons
        '
        Me.cmdRemoveReasons.ToolTipTitle = "ausgewählte Gründe entfernen"
        Me.cmdRemoveReasons.UniqueName = "363706322B69451EB8BDAC5C909FE4EB"
        '
        'cmdClearReasons
        '
        Me.cmdClearReasons.ToolTipTitle = "alle Gründe entfernen"
        Me.cmdClearReasons.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'PageCountLicensed
        '
        Me.PageCountLicensed.Controls.Add(Me.PanelCountLicensed)
        Me.PageCountLicensed.Name = "PageCountLicensed"
        Me.PageCountLicensed.Size = New System.Drawing.Size(407, 307)
        Me.PageCountLicensed.TabIndex = 7
        Me.PageCountLicensed.Text = "Anzahl Genehmigt"
        '
        'PanelCountLicensed
        '
        Me.PanelCountLicensed.Controls.Add(Me.txtCountLicensedOtherNumber)
        Me.PanelCountLicensed.Controls.Add(Me.txtCountLicensedOtherType)
        Me.PanelCountLicensed.Controls.Add(Me.txtCountLicensedNests)
        Me.PanelCountLicensed.Controls.Add(Me.txtCountLicensedResting)
        Me.PanelCountLicensed.Controls.Add(Me.txtCountLicensedBreeding)
        Me.PanelCountLicensed.Controls.Add(Me.txtCountLicensedEggs)
        Me.PanelCountLicensed.Controls.Add(Me.txtCountLicensedIndividuals)
        Me.PanelCountLicensed.Controls.Add(Me.HeaderCountLicensed)
        Me.PanelCountLicensed.Location = New System.Drawing.Point(14, 0)
        Me.PanelCountLicensed.Name = "PanelCountLicensed"
        Me.PanelCountLicensed.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelCountLicensed.Size = New System.Drawing.Size(390, 307)
        Me.PanelCountLicensed.TabIndex = 8
        '
        'txtCountLicensedOtherNumber
        '
        Me.txtCountLicensedOtherNumber.AllowedChars = "0123456789"
        Me.txtCountLicensedOtherNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountLicensedOtherNumber.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountLicensedOtherNumber.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountLicensedOtherNumber.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountLicensedOtherNumber.ButtonTabStop = False
        Me.txtCountLicensedOtherNumber.ButtonToolTip = ""
        Me.txtCountLicensedOtherNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountLicensedOtherNumber.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountLicensedOtherNumber.ContextMenuInt = Nothing
        Me.txtCountLicensedOtherNumber.DisplayMember = ""
        Me.txtCountLicensedOtherNumber.DisplayText = ""
        Me.txtCountLicensedOtherNumber.DropDownWidth = 80
        Me.txtCountLicensedOtherNumber.EingabeToolTip = ""
        Me.txtCountLicensedOtherNumber.Einheit = "Label1"
        Me.txtCountLicensedOtherNumber.EinheitWidth = 30
        Me.txtCountLicensedOtherNumber.ForeColor = System.Drawing.Color.Coral
        Me.txtCountLicensedOtherNumber.IsButtonEnabled = True
        Me.txtCountLicensedOtherNumber.IsButtonVisible = False
        Me.txtCountLicensedOtherNumber.IsCheckForDistinctValues = True
        Me.txtCountLicensedOtherNumber.IsCheckForListItems = False
        Me.txtCountLicensedOtherNumber.IsDisableEvents = False
        Me.txtCountLicensedOtherNumber.IsEinheitVisible = False
        Me.txtCountLicensedOtherNumber.IsLabelBold = False
        Me.txtCountLicensedOtherNumber.IsLabelVisible = True
        Me.txtCountLicensedOtherNumber.IsMultiLine = False
        Me.txtCountLicensedOtherNumber.IsReadOnly = False
        Me.txtCountLicensedOtherNumber.IsShowActiveBackColor = False
        Me.txtCountLicensedOtherNumber.IsShowReadOnlyBackColor = True
        Me.txtCountLicensedOtherNumber.IsSorted = True
        Me.txtCountLicensedOtherNumber.IsUseAdjustWidthComboBox = True
        Me.txtCountLicensedOtherNumber.Label = "Anzahl anderer Typ"
        Me.txtCountLicensedOtherNumber.LabelWidth = 150
        Me.txtCountLicensedOtherNumber.Location = New System.Drawing.Point(0, 194)
        Me.txtCountLicensedOtherNumber.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountLicensedOtherNumber.MaxLength = 32767
        Me.txtCountLicensedOtherNumber.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountLicensedOtherNumber.Name = "txtCountLicensedOtherNumber"
        Me.txtCountLicensedOtherNumber.OLEDBConnection = Nothing
        Me.txtCountLicensedOtherNumber.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountLicensedOtherNumber.SelectOnFocus = True
        Me.txtCountLicensedOtherNumber.SelectSQL = ""
        Me.txtCountLicensedOtherNumber.Size = New System.Drawing.Size(390, 21)
        Me.txtCountLicensedOtherNumber.TabIndex = 11
        Me.txtCountLicensedOtherNumber.TagExt = Nothing
        Me.txtCountLicensedOtherNumber.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountLicensedOtherNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountLicensedOtherNumber.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountLicensedOtherNumber.TextColor = System.Drawing.Color.Black
        Me.txtCountLicensedOtherNumber.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountLicensedOtherNumber.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountLicensedOtherNumber.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountLicensedOtherNumber.Value = ""
        Me.txtCountLicensedOtherNumber.ValueMember = ""
        '
        'txtCountLicensedOtherType
        '
        Me.txtCountLicensedOtherType.AllowedChars = ""
        Me.txtCountLicensedOtherType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountLicensedOtherType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountLicensedOtherType.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountLicensedOtherType.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountLicensedOtherType.ButtonTabStop = False
        Me.txtCountLicensedOtherType.ButtonToolTip = ""
        Me.txtCountLicensedOtherType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountLicensedOtherType.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountLicensedOtherType.ContextMenuInt = Nothing
        Me.txtCountLicensedOtherType.DisplayMember = ""
        Me.txtCountLicensedOtherType.DisplayText = ""
        Me.txtCountLicensedOtherType.DropDownWidth = 80
        Me.txtCountLicensedOtherType.EingabeToolTip = ""
        Me.txtCountLicensedOtherType.Einheit = "Label1"
        Me.txtCountLicensedOtherType.EinheitWidth = 30
        Me.txtCountLicensedOtherType.ForeColor = System.Drawing.Color.Coral
        Me.txtCountLicensedOtherType.IsButtonEnabled = True
        Me.txtCountLicensedOtherType.IsButtonVisible = False
        Me.txtCountLicensedOtherType.IsCheckForDistinctValues = True
        Me.txtCountLicensedOtherType.IsCheckForListItems = False
        Me.txtCountLicensedOtherType.IsDisableEvents = False
        Me.txtCountLicensedOtherType.IsEinheitVisible = False
        Me.txtCountLicensedOtherType.IsLabelBold = False
        Me.txtCountLicensedOtherType.IsLabelVisible = True
        Me.txtCountLicensedOtherType.IsMultiLine = False
        Me.txtCountLicensedOtherType.IsReadOnly = False
        Me.txtCountLicensedOtherType.IsShowActiveBackColor = False
        Me.txtCountLicensedOtherType.IsShowReadOnlyBackColor = True
        Me.txtCountLicensedOtherType.IsSorted = True
        Me.txtCountLicensedOtherType.IsUseAdjustWidthComboBox = True
        Me.txtCountLicensedOtherType.Label = "Anderer Typ"
        Me.txtCountLicensedOtherType.LabelWidth = 150
        Me.txtCountLicensedOtherType.Location = New System.Drawing.Point(0, 167)
        Me.txtCountLicensedOtherType.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountLicensedOtherType.MaxLength = 32767
        Me.txtCountLicensedOtherType.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountLicensedOtherType.Name = "txtCountLicensedOtherType"
        Me.txtCountLicensedOtherType.OLEDBConnection = Nothing
        Me.txtCountLicensedOtherType.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountLicensedOtherType.SelectOnFocus = True
        Me.txtCountLicensedOtherType.SelectSQL = ""
        Me.txtCountLicensedOtherType.Size = New System.Drawing.Size(390, 21)
        Me.txtCountLicensedOtherType.TabIndex = 10
        Me.txtCountLicensedOtherType.TagExt = Nothing
        Me.txtCountLicensedOtherType.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountLicensedOtherType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountLicensedOtherType.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountLicensedOtherType.TextColor = System.Drawing.Color.Black
        Me.txtCountLicensedOtherType.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountLicensedOtherType.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountLicensedOtherType.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountLicensedOtherType.Value = ""
        Me.txtCountLicensedOtherType.ValueMember = ""
        '
        'txtCountLicensedNests
        '
        Me.txtCountLicensedNests.AllowedChars = "0123456789"
        Me.txtCountLicensedNests.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountLicensedNests.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountLicensedNests.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountLicensedNests.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountLicensedNests.ButtonTabStop = False
        Me.txtCountLicensedNests.ButtonToolTip = ""
        Me.txtCountLicensedNests.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountLicensedNests.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountLicensedNests.ContextMenuInt = Nothing
        Me.txtCountLicensedNests.DisplayMember = ""
        Me.txtCountLicensedNests.DisplayText = ""
        Me.txtCountLicensedNests.DropDownWidth = 80
        Me.txtCountLicensedNests.EingabeToolTip = ""
        Me.txtCountLicensedNests.Einheit = "Label1"
        Me.txtCountLicensedNests.EinheitWidth = 30
        Me.txtCountLicensedNests.ForeColor = System.Drawing.Color.Coral
        Me.txtCountLicensedNests.IsButtonEnabled = True
        Me.txtCountLicensedNests.IsButtonVisible = False
        Me.txtCountLicensedNests.IsCheckForDistinctValues = True
        Me.txtCountLicensedNests.IsCheckForListItems = False
        Me.txtCountLicensedNests.IsDisableEvents = False
        Me.txtCountLicensedNests.IsEinheitVisible = False
        Me.txtCountLicensedNests.IsLabelBold = False
        Me.txtCountLicensedNests.IsLabelVisible = True
        Me.txtCountLicensedNests.IsMultiLine = False
        Me.txtCountLicensedNests.IsReadOnly = False
        Me.txtCountLicensedNests.IsShowActiveBackColor = False
        Me.txtCountLicensedNests.IsShowReadOnlyBackColor = True
        Me.txtCountLicensedNests.IsSorted = True
        Me.txtCountLicensedNests.IsUseAdjustWidthComboBox = True
        Me.txtCountLicensedNests.Label = "Nester"
        Me.txtCountLicensedNests.LabelWidth = 150
        Me.txtCountLicensedNests.Location = New System.Drawing.Point(0, 140)
        Me.txtCountLicensedNests.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountLicensedNests.MaxLength = 32767
        Me.txtCountLicensedNests.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountLicensedNests.Name = "txtCountLicensedNests"
        Me.txtCountLicensedNests.OLEDBConnection = Nothing
        Me.txtCountLicensedNests.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountLicensedNests.SelectOnFocus = True
        Me.txtCountLicensedNests.SelectSQL = ""
        Me.txtCountLicensedNests.Size = New System.Drawing.Size(390, 21)
        Me.txtCountLicensedNests.TabIndex = 9
        Me.txtCountLicensedNests.TagExt = Nothing
        Me.txtCountLicensedNests.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountLicensedNests.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountLicensedNests.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountLicensedNests.TextColor = System.Drawing.Color.Black
        Me.txtCountLicensedNests.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountLicensedNests.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountLicensedNests.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountLicensedNests.Value = ""
        Me.txtCountLicensedNests.ValueMember = ""
        '
        'txtCountLicensedResting
        '
        Me.txtCountLicensedResting.AllowedChars = "0123456789"
        Me.txtCountLicensedResting.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountLicensedResting.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountLicensedResting.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountLicensedResting.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountLicensedResting.ButtonTabStop = False
        Me.txtCountLicensedResting.ButtonToolTip = ""
        Me.txtCountLicensedResting.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountLicensedResting.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountLicensedResting.ContextMenuInt = Nothing
        Me.txtCountLicensedResting.DisplayMember = ""
        Me.txtCountLicensedResting.DisplayText = ""
        Me.txtCountLicensedResting.DropDownWidth = 80
        Me.txtCountLicensedResting.EingabeToolTip = ""
        Me.txtCountLicensedResting.Einheit = "Label1"
        Me.txtCountLicensedResting.EinheitWidth = 30
        Me.txtCountLicensedResting.ForeColor = System.Drawing.Color.Coral
        Me.txtCountLicensedResting.IsButtonEnabled = True
        Me.txtCountLicensedResting.IsButtonVisible = False
        Me.txtCountLicensedResting.IsCheckForDistinctValues = True
        Me.txtCountLicensedResting.IsCheckForListItems = False
        Me.txtCountLicensedResting.IsDisableEvents = False
        Me.txtCountLicensedResting.IsEinheitVisible = False
        Me.txtCountLicensedResting.IsLabelBold = False
        Me.txtCountLicensedResting.IsLabelVisible = True
        Me.txtCountLicensedResting.IsMultiLine = False
        Me.txtCountLicensedResting.IsReadOnly = False
        Me.txtCountLicensedResting.IsShowActiveBackColor = False
        Me.txtCountLicensedResting.IsShowReadOnlyBackColor = True
        Me.txtCountLicensedResting.IsSorted = True
        Me.txtCountLicensedResting.IsUseAdjustWidthComboBox = True
        Me.txtCountLicensedResting.Label = "Rastend"
        Me.txtCountLicensedResting.LabelWidth = 150
        Me.txtCountLicensedResting.Location = New System.Drawing.Point(0, 113)
        Me.txtCountLicensedResting.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountLicensedResting.MaxLength = 32767
        Me.txtCountLicensedResting.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountLicensedResting.Name = "txtCountLicensedResting"
        Me.txtCountLicensedResting.OLEDBConnection = Nothing
        Me.txtCountLicensedResting.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountLicensedResting.SelectOnFocus = True
        Me.txtCountLicensedResting.SelectSQL = ""
        Me.txtCountLicensedResting.Size = New System.Drawing.Size(390, 21)
        Me.txtCountLicensedResting.TabIndex = 8
        Me.txtCountLicensedResting.TagExt = Nothing
        Me.txtCountLicensedResting.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountLicensedResting.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountLicensedResting.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountLicensedResting.TextColor = System.Drawing.Color.Black
        Me.txtCountLicensedResting.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountLicensedResting.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountLicensedResting.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountLicensedResting.Value = ""
        Me.txtCountLicensedResting.ValueMember = ""
        '
        'txtCountLicensedBreeding
        '
        Me.txtCountLicensedBreeding.AllowedChars = "0123456789"
        Me.txtCountLicensedBreeding.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountLicensedBreeding.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountLicensedBreeding.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountLicensedBreeding.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountLicensedBreeding.ButtonTabStop = False
        Me.txtCountLicensedBreeding.ButtonToolTip = ""
        Me.txtCountLicensedBreeding.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountLicensedBreeding.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountLicensedBreeding.ContextMenuInt = Nothing
        Me.txtCountLicensedBreeding.DisplayMember = ""
        Me.txtCountLicensedBreeding.DisplayText = ""
        Me.txtCountLicensedBreeding.DropDownWidth = 80
        Me.txtCountLicensedBreeding.EingabeToolTip = ""
        Me.txtCountLicensedBreeding.Einheit = "Label1"
        Me.txtCountLicensedBreeding.EinheitWidth = 30
        Me.txtCountLicensedBreeding.ForeColor = System.Drawing.Color.Coral
        Me.txtCountLicensedBreeding.IsButtonEnabled = True
        Me.txtCountLicensedBreeding.IsButtonVisible = False
        Me.txtCountLicensedBreeding.IsCheckForDistinctValues = True
        Me.txtCountLicensedBreeding.IsCheckForListItems = False
        Me.txtCountLicensedBreeding.IsDisableEvents = False
        Me.txtCountLicensedBreeding.IsEinheitVisible = False
        Me.txtCountLicensedBreeding.IsLabelBold = False
        Me.txtCountLicensedBreeding.IsLabelVisible = True
        Me.txtCountLicensedBreeding.IsMultiLine = False
        Me.txtCountLicensedBreeding.IsReadOnly = False
        Me.txtCountLicensedBreeding.IsShowActiveBackColor = False
        Me.txtCountLicensedBreeding.IsShowReadOnlyBackColor = True
        Me.txtCountLicensedBreeding.IsSorted = True
        Me.txtCountLicensedBreeding.IsUseAdjustWidthComboBox = True
        Me.txtCountLicensedBreeding.Label = "Brütend"
        Me.txtCountLicensedBreeding.LabelWidth = 150
        Me.txtCountLicensedBreeding.Location = New System.Drawing.Point(0, 86)
        Me.txtCountLicensedBreeding.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountLicensedBreeding.MaxLength = 32767
        Me.txtCountLicensedBreeding.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountLicensedBreeding.Name = "txtCountLicensedBreeding"
        Me.txtCountLicensedBreeding.OLEDBConnection = Nothing
        Me.txtCountLicensedBreeding.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountLicensedBreeding.SelectOnFocus = True
        Me.txtCountLicensedBreeding.SelectSQL = ""
        Me.txtCountLicensedBreeding.Size = New System.Drawing.Size(390, 21)
        Me.txtCountLicensedBreeding.TabIndex = 7
        Me.txtCountLicensedBreeding.TagExt = Nothing
        Me.txtCountLicensedBreeding.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountLicensedBreeding.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountLicensedBreeding.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountLicensedBreeding.TextColor = System.Drawing.Color.Black
        Me.txtCountLicensedBreeding.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountLicensedBreeding.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountLicensedBreeding.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountLicensedBreeding.Value = ""
        Me.txtCountLicensedBreeding.ValueMember = ""
        '
        'txtCountLicensedEggs
        '
        Me.txtCountLicensedEggs.AllowedChars = "0123456789"
        Me.txtCountLicensedEggs.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountLicensedEggs.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountLicensedEggs.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountLicensedEggs.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountLicensedEggs.ButtonTabStop = False
        Me.txtCountLicensedEggs.ButtonToolTip = ""
        Me.txtCountLicensedEggs.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountLicensedEggs.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountLicensedEggs.ContextMenuInt = Nothing
        Me.txtCountLicensedEggs.DisplayMember = ""
        Me.txtCountLicensedEggs.DisplayText = ""
        Me.txtCountLicensedEggs.DropDownWidth = 80
        Me.txtCountLicensedEggs.EingabeToolTip = ""
        Me.txtCountLicensedEggs.Einheit = "Label1"
        Me.txtCountLicensedEggs.EinheitWidth = 30
        Me.txtCountLicensedEggs.ForeColor = System.Drawing.Color.Coral
        Me.txtCountLicensedEggs.IsButtonEnabled = True
        Me.txtCountLicensedEggs.IsButtonVisible = False
        Me.txtCountLicensedEggs.IsCheckForDistinctValues = True
        Me.txtCountLicensedEggs.IsCheckForListItems = False
        Me.txtCountLicensedEggs.IsDisableEvents = False
        Me.txtCountLicensedEggs.IsEinheitVisible = False
        Me.txtCountLicensedEggs.IsLabelBold = False
        Me.txtCountLicensedEggs.IsLabelVisible = True
        Me.txtCountLicensedEggs.IsMultiLine = False
        Me.txtCountLicensedEggs.IsReadOnly = False
        Me.txtCountLicensedEggs.IsShowActiveBackColor = False
        Me.txtCountLicensedEggs.IsShowReadOnlyBackColor = True
        Me.txtCountLicensedEggs.IsSorted = True
        Me.txtCountLicensedEggs.IsUseAdjustWidthComboBox = True
        Me.txtCountLicensedEggs.Label = "Eier"
        Me.txtCountLicensedEggs.LabelWidth = 150
        Me.txtCountLicensedEggs.Location = New System.Drawing.Point(0, 59)
        Me.txtCountLicensedEggs.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountLicensedEggs.MaxLength = 32767
        Me.txtCountLicensedEggs.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountLicensedEggs.Name = "txtCountLicensedEggs"
        Me.txtCountLicensedEggs.OLEDBConnection = Nothing
        Me.txtCountLicensedEggs.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountLicensedEggs.SelectOnFocus = True
        Me.txtCountLicensedEggs.SelectSQL = ""
        Me.txtCountLicensedEggs.Size = New System.Drawing.Size(390, 21)
        Me.txtCountLicensedEggs.TabIndex = 6
        Me.txtCountLicensedEggs.TagExt = Nothing
        Me.txtCountLicensedEggs.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountLicensedEggs.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountLicensedEggs.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountLicensedEggs.TextColor = System.Drawing.Color.Black
        Me.txtCountLicensedEggs.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountLicensedEggs.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountLicensedEggs.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountLicensedEggs.Value = ""
        Me.txtCountLicensedEggs.ValueMember = ""
        '
        'txtCountLicensedIndividuals
        '
        Me.txtCountLicensedIndividuals.AllowedChars = "0123456789"
        Me.txtCountLicensedIndividuals.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountLicensedIndividuals.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountLicensedIndividuals.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountLicensedIndividuals.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountLicensedIndividuals.ButtonTabStop = False
        Me.txtCountLicensedIndividuals.ButtonToolTip = ""
        Me.txtCountLicensedIndividuals.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountLicensedIndividuals.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountLicensedIndividuals.ContextMenuInt = Nothing
        Me.txtCountLicensedIndividuals.DisplayMember = ""
        Me.txtCountLicensedIndividuals.DisplayText = ""
        Me.txtCountLicensedIndividuals.DropDownWidth = 80
        Me.txtCountLicensedIndividuals.EingabeToolTip = ""
        Me.txtCountLicensedIndividuals.Einheit = "Label1"
        Me.txtCountLicensedIndividuals.EinheitWidth = 30
        Me.txtCountLicensedIndividuals.ForeColor = System.Drawing.Color.Coral
        Me.txtCountLicensedIndividuals.IsButtonEnabled = True
        Me.txtCountLicensedIndividuals.IsButtonVisible = False
        Me.txtCountLicensedIndividuals.IsCheckForDistinctValues = True
        Me.txtCountLicensedIndividuals.IsCheckForListItems = False
        Me.txtCountLicensedIndividuals.IsDisableEvents = False
        Me.txtCountLicensedIndividuals.IsEinheitVisible = False
        Me.txtCountLicensedIndividuals.IsLabelBold = False
        Me.txtCountLicensedIndividuals.IsLabelVisible = True
        Me.txtCountLicensedIndividuals.IsMultiLine = False
        Me.txtCountLicensedIndividuals.IsReadOnly = False
        Me.txtCountLicensedIndividuals.IsShowActiveBackColor = False
        Me.txtCountLicensedIndividuals.IsShowReadOnlyBackColor = True
        Me.txtCountLicensedIndividuals.IsSorted = True
        Me.txtCountLicensedIndividuals.IsUseAdjustWidthComboBox = True
        Me.txtCountLicensedIndividuals.Label = "Individuen"
        Me.txtCountLicensedIndividuals.LabelWidth = 150
        Me.txtCountLicensedIndividuals.Location = New System.Drawing.Point(0, 32)
        Me.txtCountLicensedIndividuals.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountLicensedIndividuals.MaxLength = 32767
        Me.txtCountLicensedIndividuals.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountLicensedIndividuals.Name = "txtCountLicensedIndividuals"
        Me.txtCountLicensedIndividuals.OLEDBConnection = Nothing
        Me.txtCountLicensedIndividuals.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountLicensedIndividuals.SelectOnFocus = True
        Me.txtCountLicensedIndividuals.SelectSQL = ""
        Me.txtCountLicensedIndividuals.Size = New System.Drawing.Size(390, 21)
        Me.txtCountLicensedIndividuals.TabIndex = 2
        Me.txtCountLicensedIndividuals.TagExt = Nothing
        Me.txtCountLicensedIndividuals.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountLicensedIndividuals.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountLicensedIndividuals.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountLicensedIndividuals.TextColor = System.Drawing.Color.Black
        Me.txtCountLicensedIndividuals.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountLicensedIndividuals.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountLicensedIndividuals.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountLicensedIndividuals.Value = ""
        Me.txtCountLicensedIndividuals.ValueMember = ""
        '
        'HeaderCountLicensed
        '
        Me.HeaderCountLicensed.AllowButtonSpecToolTips = True
        Me.HeaderCountLicensed.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdDummyCountLicensed})
        Me.HeaderCountLicensed.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderCountLicensed.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderCountLicensed.Location = New System.Drawing.Point(0, 0)
        Me.HeaderCountLicensed.Name = "HeaderCountLicensed"
        Me.HeaderCountLicensed.Size = New System.Drawing.Size(390, 26)
        Me.HeaderCountLicensed.TabIndex = 5
        Me.HeaderCountLicensed.Values.Description = ""
        Me.HeaderCountLicensed.Values.Heading = "Anzahl Genehmigt"
        Me.HeaderCountLicensed.Values.Image = Nothing
        '
        'cmdDummyCountLicensed
        '
        Me.cmdDummyCountLicensed.Image = My.Resources.Resources.Empty
        Me.cmdDummyCountLicensed.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'PageCountTaken
        '
        Me.PageCountTaken.Controls.Add(Me.PanelCountTaken)
        Me.PageCountTaken.Name = "PageCountTaken"
        Me.PageCountTaken.Size = New System.Drawing.Size(407, 307)
        Me.PageCountTaken.TabIndex = 8
        Me.PageCountTaken.Text = "Anzahl Entnommen"
        '
        'PanelCountTaken
        '
        Me.PanelCountTaken.Controls.Add(Me.txtCountTakenOtherNumber)
        Me.PanelCountTaken.Controls.Add(Me.txtCountTakenOtherType)
        Me.PanelCountTaken.Controls.Add(Me.txtCountTakenNests)
        Me.PanelCountTaken.Controls.Add(Me.txtCountTakenResting)
        Me.PanelCountTaken.Controls.Add(Me.txtCountTakenBreeding)
        Me.PanelCountTaken.Controls.Add(Me.txtCountTakenEggs)
        Me.PanelCountTaken.Controls.Add(Me.txtCountTakenIndividuals)
        Me.PanelCountTaken.Controls.Add(Me.HeaderCountTaken)
        Me.PanelCountTaken.Location = New System.Drawing.Point(14, 0)
        Me.PanelCountTaken.Name = "PanelCountTaken"
        Me.PanelCountTaken.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelCountTaken.Size = New System.Drawing.Size(390, 307)
        Me.PanelCountTaken.TabIndex = 9
        '
        'txtCountTakenOtherNumber
        '
        Me.txtCountTakenOtherNumber.AllowedChars = "0123456789"
        Me.txtCountTakenOtherNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountTakenOtherNumber.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountTakenOtherNumber.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountTakenOtherNumber.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountTakenOtherNumber.ButtonTabStop = False
        Me.txtCountTakenOtherNumber.ButtonToolTip = ""
        Me.txtCountTakenOtherNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountTakenOtherNumber.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountTakenOtherNumber.ContextMenuInt = Nothing
        Me.txtCountTakenOtherNumber.DisplayMember = ""
        Me.txtCountTakenOtherNumber.DisplayText = ""
        Me.txtCountTakenOtherNumber.DropDownWidth = 80
        Me.txtCountTakenOtherNumber.EingabeToolTip = ""
        Me.txtCountTakenOtherNumber.Einheit = "Label1"
        Me.txtCountTakenOtherNumber.EinheitWidth = 30
        Me.txtCountTakenOtherNumber.ForeColor = System.Drawing.Color.Coral
        Me.txtCountTakenOtherNumber.IsButtonEnabled = True
        Me.txtCountTakenOtherNumber.IsButtonVisible = False
        Me.txtCountTakenOtherNumber.IsCheckForDistinctValues = True
        Me.txtCountTakenOtherNumber.IsCheckForListItems = False
        Me.txtCountTakenOtherNumber.IsDisableEvents = False
        Me.txtCountTakenOtherNumber.IsEinheitVisible = False
        Me.txtCountTakenOtherNumber.IsLabelBold = False
        Me.txtCountTakenOtherNumber.IsLabelVisible = True
        Me.txtCountTakenOtherNumber.IsMultiLine = False
        Me.txtCountTakenOtherNumber.IsReadOnly = False
        Me.txtCountTakenOtherNumber.IsShowActiveBackColor = False
        Me.txtCountTakenOtherNumber.IsShowReadOnlyBackColor = True
        Me.txtCountTakenOtherNumber.IsSorted = True
        Me.txtCountTakenOtherNumber.IsUseAdjustWidthComboBox = True
        Me.txtCountTakenOtherNumber.Label = "Anzahl anderer Typ"
        Me.txtCountTakenOtherNumber.LabelWidth = 150
        Me.txtCountTakenOtherNumber.Location = New System.Drawing.Point(0, 194)
        Me.txtCountTakenOtherNumber.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountTakenOtherNumber.MaxLength = 32767
        Me.txtCountTakenOtherNumber.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountTakenOtherNumber.Name = "txtCountTakenOtherNumber"
        Me.txtCountTakenOtherNumber.OLEDBConnection = Nothing
        Me.txtCountTakenOtherNumber.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountTakenOtherNumber.SelectOnFocus = True
        Me.txtCountTakenOtherNumber.SelectSQL = ""
        Me.txtCountTakenOtherNumber.Size = New System.Drawing.Size(390, 21)
        Me.txtCountTakenOtherNumber.TabIndex = 11
        Me.txtCountTakenOtherNumber.TagExt = Nothing
        Me.txtCountTakenOtherNumber.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountTakenOtherNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountTakenOtherNumber.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountTakenOtherNumber.TextColor = System.Drawing.Color.Black
        Me.txtCountTakenOtherNumber.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountTakenOtherNumber.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountTakenOtherNumber.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountTakenOtherNumber.Value = ""
        Me.txtCountTakenOtherNumber.ValueMember = ""
        '
        'txtCountTakenOtherType
        '
        Me.txtCountTakenOtherType.AllowedChars = ""
        Me.txtCountTakenOtherType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountTakenOtherType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountTakenOtherType.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountTakenOtherType.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountTakenOtherType.ButtonTabStop = False
        Me.txtCountTakenOtherType.ButtonToolTip = ""
        Me.txtCountTakenOtherType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountTakenOtherType.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountTakenOtherType.ContextMenuInt = Nothing
        Me.txtCountTakenOtherType.DisplayMember = ""
        Me.txtCountTakenOtherType.DisplayText = ""
        Me.txtCountTakenOtherType.DropDownWidth = 80
        Me.txtCountTakenOtherType.EingabeToolTip = ""
        Me.txtCountTakenOtherType.Einheit = "Label1"
        Me.txtCountTakenOtherType.EinheitWidth = 30
        Me.txtCountTakenOtherType.ForeColor = System.Drawing.Color.Coral
        Me.txtCountTakenOtherType.IsButtonEnabled = True
        Me.txtCountTakenOtherType.IsButtonVisible = False
        Me.txtCountTakenOtherType.IsCheckForDistinctValues = True
        Me.txtCountTakenOtherType.IsCheckForListItems = False
        Me.txtCountTakenOtherType.IsDisableEvents = False
        Me.txtCountTakenOtherType.IsEinheitVisible = False
        Me.txtCountTakenOtherType.IsLabelBold = False
        Me.txtCountTakenOtherType.IsLabelVisible = True
        Me.txtCountTakenOtherType.IsMultiLine = False
        Me.txtCountTakenOtherType.IsReadOnly = False
        Me.txtCountTakenOtherType.IsShowActiveBackColor = False
        Me.txtCountTakenOtherType.IsShowReadOnlyBackColor = True
        Me.txtCountTakenOtherType.IsSorted = True
        Me.txtCountTakenOtherType.IsUseAdjustWidthComboBox = True
        Me.txtCountTakenOtherType.Label = "Anderer Typ"
        Me.txtCountTakenOtherType.LabelWidth = 150
        Me.txtCountTakenOtherType.Location = New System.Drawing.Point(0, 167)
        Me.txtCountTakenOtherType.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountTakenOtherType.MaxLength = 32767
        Me.txtCountTakenOtherType.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountTakenOtherType.Name = "txtCountTakenOtherType"
        Me.txtCountTakenOtherType.OLEDBConnection = Nothing
        Me.txtCountTakenOtherType.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountTakenOtherType.SelectOnFocus = True
        Me.txtCountTakenOtherType.SelectSQL = ""
        Me.txtCountTakenOtherType.Size = New System.Drawing.Size(390, 21)
        Me.txtCountTakenOtherType.TabIndex = 10
        Me.txtCountTakenOtherType.TagExt = Nothing
        Me.txtCountTakenOtherType.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountTakenOtherType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountTakenOtherType.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountTakenOtherType.TextColor = System.Drawing.Color.Black
        Me.txtCountTakenOtherType.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountTakenOtherType.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountTakenOtherType.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountTakenOtherType.Value = ""
        Me.txtCountTakenOtherType.ValueMember = ""
        '
        'txtCountTakenNests
        '
        Me.txtCountTakenNests.AllowedChars = "0123456789"
        Me.txtCountTakenNests.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountTakenNests.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountTakenNests.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountTakenNests.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountTakenNests.ButtonTabStop = False
        Me.txtCountTakenNests.ButtonToolTip = ""
        Me.txtCountTakenNests.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountTakenNests.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountTakenNests.ContextMenuInt = Nothing
        Me.txtCountTakenNests.DisplayMember = ""
        Me.txtCountTakenNests.DisplayText = ""
        Me.txtCountTakenNests.DropDownWidth = 80
        Me.txtCountTakenNests.EingabeToolTip = ""
        Me.txtCountTakenNests.Einheit = "Label1"
        Me.txtCountTakenNests.EinheitWidth = 30
        Me.txtCountTakenNests.ForeColor = System.Drawing.Color.Coral
        Me.txtCountTakenNests.IsButtonEnabled = True
        Me.txtCountTakenNests.IsButtonVisible = False
        Me.txtCountTakenNests.IsCheckForDistinctValues = True
        Me.txtCountTakenNests.IsCheckForListItems = False
        Me.txtCountTakenNests.IsDisableEvents = False
        Me.txtCountTakenNests.IsEinheitVisible = False
        Me.txtCountTakenNests.IsLabelBold = False
        Me.txtCountTakenNests.IsLabelVisible = True
        Me.txtCountTakenNests.IsMultiLine = False
        Me.txtCountTakenNests.IsReadOnly = False
        Me.txtCountTakenNests.IsShowActiveBackColor = False
        Me.txtCountTakenNests.IsShowReadOnlyBackColor = True
        Me.txtCountTakenNests.IsSorted = True
        Me.txtCountTakenNests.IsUseAdjustWidthComboBox = True
        Me.txtCountTakenNests.Label = "Nester"
        Me.txtCountTakenNests.LabelWidth = 150
        Me.txtCountTakenNests.Location = New System.Drawing.Point(0, 140)
        Me.txtCountTakenNests.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountTakenNests.MaxLength = 32767
        Me.txtCountTakenNests.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountTakenNests.Name = "txtCountTakenNests"
        Me.txtCountTakenNests.OLEDBConnection = Nothing
        Me.txtCountTakenNests.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountTakenNests.SelectOnFocus = True
        Me.txtCountTakenNests.SelectSQL = ""
        Me.txtCountTakenNests.Size = New System.Drawing.Size(390, 21)
        Me.txtCountTakenNests.TabIndex = 9
        Me.txtCountTakenNests.TagExt = Nothing
        Me.txtCountTakenNests.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountTakenNests.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountTakenNests.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountTakenNests.TextColor = System.Drawing.Color.Black
        Me.txtCountTakenNests.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountTakenNests.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountTakenNests.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountTakenNests.Value = ""
        Me.txtCountTakenNests.ValueMember = ""
        '
        'txtCountTakenResting
        '
        Me.txtCountTakenResting.AllowedChars = "0123456789"
        Me.txtCountTakenResting.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountTakenResting.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountTakenResting.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountTakenResting.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountTakenResting.ButtonTabStop = False
        Me.txtCountTakenResting.ButtonToolTip = ""
        Me.txtCountTakenResting.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountTakenResting.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountTakenResting.ContextMenuInt = Nothing
        Me.txtCountTakenResting.DisplayMember = ""
        Me.txtCountTakenResting.DisplayText = ""
        Me.txtCountTakenResting.DropDownWidth = 80
        Me.txtCountTakenResting.EingabeToolTip = ""
        Me.txtCountTakenResting.Einheit = "Label1"
        Me.txtCountTakenResting.EinheitWidth = 30
        Me.txtCountTakenResting.ForeColor = System.Drawing.Color.Coral
        Me.txtCountTakenResting.IsButtonEnabled = True
        Me.txtCountTakenResting.IsButtonVisible = False
        Me.txtCountTakenResting.IsCheckForDistinctValues = True
        Me.txtCountTakenResting.IsCheckForListItems = False
        Me.txtCountTakenResting.IsDisableEvents = False
        Me.txtCountTakenResting.IsEinheitVisible = False
        Me.txtCountTakenResting.IsLabelBold = False
        Me.txtCountTakenResting.IsLabelVisible = True
        Me.txtCountTakenResting.IsMultiLine = False
        Me.txtCountTakenResting.IsReadOnly = False
        Me.txtCountTakenResting.IsShowActiveBackColor = False
        Me.txtCountTakenResting.IsShowReadOnlyBackColor = True
        Me.txtCountTakenResting.IsSorted = True
        Me.txtCountTakenResting.IsUseAdjustWidthComboBox = True
        Me.txtCountTakenResting.Label = "Rastend"
        Me.txtCountTakenResting.LabelWidth = 150
        Me.txtCountTakenResting.Location = New System.Drawing.Point(0, 113)
        Me.txtCountTakenResting.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountTakenResting.MaxLength = 32767
        Me.txtCountTakenResting.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountTakenResting.Name = "txtCountTakenResting"
        Me.txtCountTakenResting.OLEDBConnection = Nothing
        Me.txtCountTakenResting.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountTakenResting.SelectOnFocus = True
        Me.txtCountTakenResting.SelectSQL = ""
        Me.txtCountTakenResting.Size = New System.Drawing.Size(390, 21)
        Me.txtCountTakenResting.TabIndex = 8
        Me.txtCountTakenResting.TagExt = Nothing
        Me.txtCountTakenResting.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountTakenResting.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountTakenResting.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountTakenResting.TextColor = System.Drawing.Color.Black
        Me.txtCountTakenResting.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountTakenResting.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountTakenResting.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountTakenResting.Value = ""
        Me.txtCountTakenResting.ValueMember = ""
        '
        'txtCountTakenBreeding
        '
        Me.txtCountTakenBreeding.AllowedChars = "0123456789"
        Me.txtCountTakenBreeding.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountTakenBreeding.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountTakenBreeding.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountTakenBreeding.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountTakenBreeding.ButtonTabStop = False
        Me.txtCountTakenBreeding.ButtonToolTip = ""
        Me.txtCountTakenBreeding.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountTakenBreeding.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountTakenBreeding.ContextMenuInt = Nothing
        Me.txtCountTakenBreeding.DisplayMember = ""
        Me.txtCountTakenBreeding.DisplayText = ""
        Me.txtCountTakenBreeding.DropDownWidth = 80
        Me.txtCountTakenBreeding.EingabeToolTip = ""
        Me.txtCountTakenBreeding.Einheit = "Label1"
        Me.txtCountTakenBreeding.EinheitWidth = 30
        Me.txtCountTakenBreeding.ForeColor = System.Drawing.Color.Coral
        Me.txtCountTakenBreeding.IsButtonEnabled = True
        Me.txtCountTakenBreeding.IsButtonVisible = False
        Me.txtCountTakenBreeding.IsCheckForDistinctValues = True
        Me.txtCountTakenBreeding.IsCheckForListItems = False
        Me.txtCountTakenBreeding.IsDisableEvents = False
        Me.txtCountTakenBreeding.IsEinheitVisible = False
        Me.txtCountTakenBreeding.IsLabelBold = False
        Me.txtCountTakenBreeding.IsLabelVisible = True
        Me.txtCountTakenBreeding.IsMultiLine = False
        Me.txtCountTakenBreeding.IsReadOnly = False
        Me.txtCountTakenBreeding.IsShowActiveBackColor = False
        Me.txtCountTakenBreeding.IsShowReadOnlyBackColor = True
        Me.txtCountTakenBreeding.IsSorted = True
        Me.txtCountTakenBreeding.IsUseAdjustWidthComboBox = True
        Me.txtCountTakenBreeding.Label = "Brütend"
        Me.txtCountTakenBreeding.LabelWidth = 150
        Me.txtCountTakenBreeding.Location = New System.Drawing.Point(0, 86)
        Me.txtCountTakenBreeding.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountTakenBreeding.MaxLength = 32767
        Me.txtCountTakenBreeding.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountTakenBreeding.Name = "txtCountTakenBreeding"
        Me.txtCountTakenBreeding.OLEDBConnection = Nothing
        Me.txtCountTakenBreeding.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountTakenBreeding.SelectOnFocus = True
        Me.txtCountTakenBreeding.SelectSQL = ""
        Me.txtCountTakenBreeding.Size = New System.Drawing.Size(390, 21)
        Me.txtCountTakenBreeding.TabIndex = 7
        Me.txtCountTakenBreeding.TagExt = Nothing
        Me.txtCountTakenBreeding.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountTakenBreeding.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountTakenBreeding.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountTakenBreeding.TextColor = System.Drawing.Color.Black
        Me.txtCountTakenBreeding.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountTakenBreeding.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountTakenBreeding.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountTakenBreeding.Value = ""
        Me.txtCountTakenBreeding.ValueMember = ""
        '
        'txtCountTakenEggs
        '
        Me.txtCountTakenEggs.AllowedChars = "0123456789"
        Me.txtCountTakenEggs.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountTakenEggs.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountTakenEggs.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountTakenEggs.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountTakenEggs.ButtonTabStop = False
        Me.txtCountTakenEggs.ButtonToolTip = ""
        Me.txtCountTakenEggs.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountTakenEggs.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountTakenEggs.ContextMenuInt = Nothing
        Me.txtCountTakenEggs.DisplayMember = ""
        Me.txtCountTakenEggs.DisplayText = ""
        Me.txtCountTakenEggs.DropDownWidth = 80
        Me.txtCountTakenEggs.EingabeToolTip = ""
        Me.txtCountTakenEggs.Einheit = "Label1"
        Me.txtCountTakenEggs.EinheitWidth = 30
        Me.txtCountTakenEggs.ForeColor = System.Drawing.Color.Coral
        Me.txtCountTakenEggs.IsButtonEnabled = True
        Me.txtCountTakenEggs.IsButtonVisible = False
        Me.txtCountTakenEggs.IsCheckForDistinctValues = True
        Me.txtCountTakenEggs.IsCheckForListItems = False
        Me.txtCountTakenEggs.IsDisableEvents = False
        Me.txtCountTakenEggs.IsEinheitVisible = False
        Me.txtCountTakenEggs.IsLabelBold = False
        Me.txtCountTakenEggs.IsLabelVisible = True
        Me.txtCountTakenEggs.IsMultiLine = False
        Me.txtCountTakenEggs.IsReadOnly = False
        Me.txtCountTakenEggs.IsShowActiveBackColor = False
        Me.txtCountTakenEggs.IsShowReadOnlyBackColor = True
        Me.txtCountTakenEggs.IsSorted = True
        Me.txtCountTakenEggs.IsUseAdjustWidthComboBox = True
        Me.txtCountTakenEggs.Label = "Eier"
        Me.txtCountTakenEggs.LabelWidth = 150
        Me.txtCountTakenEggs.Location = New System.Drawing.Point(0, 59)
        Me.txtCountTakenEggs.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountTakenEggs.MaxLength = 32767
        Me.txtCountTakenEggs.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountTakenEggs.Name = "txtCountTakenEggs"
        Me.txtCountTakenEggs.OLEDBConnection = Nothing
        Me.txtCountTakenEggs.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountTakenEggs.SelectOnFocus = True
        Me.txtCountTakenEggs.SelectSQL = ""
        Me.txtCountTakenEggs.Size = New System.Drawing.Size(390, 21)
        Me.txtCountTakenEggs.TabIndex = 6
        Me.txtCountTakenEggs.TagExt = Nothing
        Me.txtCountTakenEggs.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountTakenEggs.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountTakenEggs.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountTakenEggs.TextColor = System.Drawing.Color.Black
        Me.txtCountTakenEggs.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountTakenEggs.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountTakenEggs.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountTakenEggs.Value = ""
        Me.txtCountTakenEggs.ValueMember = ""
        '
        'txtCountTakenIndividuals
        '
        Me.txtCountTakenIndividuals.AllowedChars = "0123456789"
        Me.txtCountTakenIndividuals.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountTakenIndividuals.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountTakenIndividuals.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountTakenIndividuals.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountTakenIndividuals.ButtonTabStop = False
        Me.txtCountTakenIndividuals.ButtonToolTip = ""
        Me.txtCountTakenIndividuals.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountTakenIndividuals.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountTakenIndividuals.ContextMenuInt = Nothing
        Me.txtCountTakenIndividuals.DisplayMember = ""
        Me.txtCountTakenIndividuals.DisplayText = ""
        Me.txtCountTakenIndividuals.DropDownWidth = 80
        Me.txtCountTakenIndividuals.EingabeToolTip = ""
        Me.txtCountTakenIndividuals.Einheit = "Label1"
        Me.txtCountTakenIndividuals.EinheitWidth = 30
        Me.txtCountTakenIndividuals.ForeColor = System.Drawing.Color.Coral
        Me.txtCountTakenIndividuals.IsButtonEnabled = True
        Me.txtCountTakenIndividuals.IsButtonVisible = False
        Me.txtCountTakenIndividuals.IsCheckForDistinctValues = True
        Me.txtCountTakenIndividuals.IsCheckForListItems = False
        Me.txtCountTakenIndividuals.IsDisableEvents = False
        Me.txtCountTakenIndividuals.IsEinheitVisible = False
        Me.txtCountTakenIndividuals.IsLabelBold = False
        Me.txtCountTakenIndividuals.IsLabelVisible = True
        Me.txtCountTakenIndividuals.IsMultiLine = False
        Me.txtCountTakenIndividuals.IsReadOnly = False
        Me.txtCountTakenIndividuals.IsShowActiveBackColor = False
        Me.txtCountTakenIndividuals.IsShowReadOnlyBackColor = True
        Me.txtCountTakenIndividuals.IsSorted = True
        Me.txtCountTakenIndividuals.IsUseAdjustWidthComboBox = True
        Me.txtCountTakenIndividuals.Label = "Individuen"
        Me.txtCountTakenIndividuals.LabelWidth = 150
        Me.txtCountTakenIndividuals.Location = New System.Drawing.Point(0, 32)
        Me.txtCountTakenIndividuals.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountTakenIndividuals.MaxLength = 32767
        Me.txtCountTakenIndividuals.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountTakenIndividuals.Name = "txtCountTakenIndividuals"
        Me.txtCountTakenIndividuals.OLEDBConnection = Nothing
        Me.txtCountTakenIndividuals.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountTakenIndividuals.SelectOnFocus = True
        Me.txtCountTakenIndividuals.SelectSQL = ""
        Me.txtCountTakenIndividuals.Size = New System.Drawing.Size(390, 21)
        Me.txtCountTakenIndividuals.TabIndex = 2
        Me.txtCountTakenIndividuals.TagExt = Nothing
        Me.txtCountTakenIndividuals.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountTakenIndividuals.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountTakenIndividuals.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountTakenIndividuals.TextColor = System.Drawing.Color.Black
        Me.txtCountTakenIndividuals.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountTakenIndividuals.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountTakenIndividuals.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountTakenIndividuals.Value = ""
        Me.txtCountTakenIndividuals.ValueMember = ""
        '
        'HeaderCountTaken
        '
        Me.HeaderCountTaken.AllowButtonSpecToolTips = True
        Me.HeaderCountTaken.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdDummyCountTaken})
        Me.HeaderCountTaken.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderCountTaken.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderCountTaken.Location = New System.Drawing.Point(0, 0)
        Me.HeaderCountTaken.Name = "HeaderCountTaken"
        Me.HeaderCountTaken.Size = New System.Drawing.Size(390, 26)
        Me.HeaderCountTaken.TabIndex = 5
        Me.HeaderCountTaken.Values.Description = ""
        Me.HeaderCountTaken.Values.Heading = "Anzahl Entnommen"
        Me.HeaderCountTaken.Values.Image = Nothing
        '
        'cmdDummyCountTaken
        '
        Me.cmdDummyCountTaken.Image = My.Resources.Resources.Empty
        Me.cmdDummyCountTaken.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'PageCountPopulation
        '
        Me.PageCountPopulation.Controls.Add(Me.PanelCountPopulation)
        Me.PageCountPopulation.Name = "PageCountPopulation"
        Me.PageCountPopulation.Size = New System.Drawing.Size(407, 307)
        Me.PageCountPopulation.TabIndex = 9
        Me.PageCountPopulation.Text = "Größe der Population"
        '
        'PanelCountPopulation
        '
        Me.PanelCountPopulation.Controls.Add(Me.txtCountPopulationOtherNumber)
        Me.PanelCountPopulation.Controls.Add(Me.txtCountPopulationOtherType)
        Me.PanelCountPopulation.Controls.Add(Me.txtCountPopulationBreedingPairs)
        Me.PanelCountPopulation.Controls.Add(Me.txtCountPopulationIndividuals)
        Me.PanelCountPopulation.Controls.Add(Me.HeaderCountPopulation)
        Me.PanelCountPopulation.Location = New System.Drawing.Point(14, 0)
        Me.PanelCountPopulation.Name = "PanelCountPopulation"
        Me.PanelCountPopulation.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelCountPopulation.Size = New System.Drawing.Size(390, 307)
        Me.PanelCountPopulation.TabIndex = 9
        '
        'txtCountPopulationOtherNumber
        '
        Me.txtCountPopulationOtherNumber.AllowedChars = "0123456789"
        Me.txtCountPopulationOtherNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountPopulationOtherNumber.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountPopulationOtherNumber.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountPopulationOtherNumber.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountPopulationOtherNumber.ButtonTabStop = False
        Me.txtCountPopulationOtherNumber.ButtonToolTip = ""
        Me.txtCountPopulationOtherNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountPopulationOtherNumber.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountPopulationOtherNumber.ContextMenuInt = Nothing
        Me.txtCountPopulationOtherNumber.DisplayMember = ""
        Me.txtCountPopulationOtherNumber.DisplayText = ""
        Me.txtCountPopulationOtherNumber.DropDownWidth = 80
        Me.txtCountPopulationOtherNumber.EingabeToolTip = ""
        Me.txtCountPopulationOtherNumber.Einheit = "Label1"
        Me.txtCountPopulationOtherNumber.EinheitWidth = 30
        Me.txtCountPopulationOtherNumber.ForeColor = System.Drawing.Color.Coral
        Me.txtCountPopulationOtherNumber.IsButtonEnabled = True
        Me.txtCountPopulationOtherNumber.IsButtonVisible = False
        Me.txtCountPopulationOtherNumber.IsCheckForDistinctValues = True
        Me.txtCountPopulationOtherNumber.IsCheckForListItems = False
        Me.txtCountPopulationOtherNumber.IsDisableEvents = False
        Me.txtCountPopulationOtherNumber.IsEinheitVisible = False
        Me.txtCountPopulationOtherNumber.IsLabelBold = False
        Me.txtCountPopulationOtherNumber.IsLabelVisible = True
        Me.txtCountPopulationOtherNumber.IsMultiLine = False
        Me.txtCountPopulationOtherNumber.IsReadOnly = False
        Me.txtCountPopulationOtherNumber.IsShowActiveBackColor = False
        Me.txtCountPopulationOtherNumber.IsShowReadOnlyBackColor = True
        Me.txtCountPopulationOtherNumber.IsSorted = True
        Me.txtCountPopulationOtherNumber.IsUseAdjustWidthComboBox = True
        Me.txtCountPopulationOtherNumber.Label = "Anzahl anderer Typ"
        Me.txtCountPopulationOtherNumber.LabelWidth = 150
        Me.txtCountPopulationOtherNumber.Location = New System.Drawing.Point(0, 113)
        Me.txtCountPopulationOtherNumber.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountPopulationOtherNumber.MaxLength = 32767
        Me.txtCountPopulationOtherNumber.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountPopulationOtherNumber.Name = "txtCountPopulationOtherNumber"
        Me.txtCountPopulationOtherNumber.OLEDBConnection = Nothing
        Me.txtCountPopulationOtherNumber.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountPopulationOtherNumber.SelectOnFocus = True
        Me.txtCountPopulationOtherNumber.SelectSQL = ""
        Me.txtCountPopulationOtherNumber.Size = New System.Drawing.Size(390, 21)
        Me.txtCountPopulationOtherNumber.TabIndex = 11
        Me.txtCountPopulationOtherNumber.TagExt = Nothing
        Me.txtCountPopulationOtherNumber.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountPopulationOtherNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountPopulationOtherNumber.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountPopulationOtherNumber.TextColor = System.Drawing.Color.Black
        Me.txtCountPopulationOtherNumber.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountPopulationOtherNumber.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountPopulationOtherNumber.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountPopulationOtherNumber.Value = ""
        Me.txtCountPopulationOtherNumber.ValueMember = ""
        '
        'txtCountPopulationOtherType
        '
        Me.txtCountPopulationOtherType.AllowedChars = ""
        Me.txtCountPopulationOtherType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountPopulationOtherType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountPopulationOtherType.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountPopulationOtherType.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountPopulationOtherType.ButtonTabStop = False
        Me.txtCountPopulationOtherType.ButtonToolTip = ""
        Me.txtCountPopulationOtherType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountPopulationOtherType.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountPopulationOtherType.ContextMenuInt = Nothing
        Me.txtCountPopulationOtherType.DisplayMember = ""
        Me.txtCountPopulationOtherType.DisplayText = ""
        Me.txtCountPopulationOtherType.DropDownWidth = 80
        Me.txtCountPopulationOtherType.EingabeToolTip = ""
        Me.txtCountPopulationOtherType.Einheit = "Label1"
        Me.txtCountPopulationOtherType.EinheitWidth = 30
        Me.txtCountPopulationOtherType.ForeColor = System.Drawing.Color.Coral
        Me.txtCountPopulationOtherType.IsButtonEnabled = True
        Me.txtCountPopulationOtherType.IsButtonVisible = False
        Me.txtCountPopulationOtherType.IsCheckForDistinctValues = True
        Me.txtCountPopulationOtherType.IsCheckForListItems = False
        Me.txtCountPopulationOtherType.IsDisableEvents = False
        Me.txtCountPopulationOtherType.IsEinheitVisible = False
        Me.txtCountPopulationOtherType.IsLabelBold = False
        Me.txtCountPopulationOtherType.IsLabelVisible = True
        Me.txtCountPopulationOtherType.IsMultiLine = False
        Me.txtCountPopulationOtherType.IsReadOnly = False
        Me.txtCountPopulationOtherType.IsShowActiveBackColor = False
        Me.txtCountPopulationOtherType.IsShowReadOnlyBackColor = True
        Me.txtCountPopulationOtherType.IsSorted = True
        Me.txtCountPopulationOtherType.IsUseAdjustWidthComboBox = True
        Me.txtCountPopulationOtherType.Label = "Anderer Typ"
        Me.txtCountPopulationOtherType.LabelWidth = 150
        Me.txtCountPopulationOtherType.Location = New System.Drawing.Point(0, 86)
        Me.txtCountPopulationOtherType.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountPopulationOtherType.MaxLength = 32767
        Me.txtCountPopulationOtherType.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountPopulationOtherType.Name = "txtCountPopulationOtherType"
        Me.txtCountPopulationOtherType.OLEDBConnection = Nothing
        Me.txtCountPopulationOtherType.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountPopulationOtherType.SelectOnFocus = True
        Me.txtCountPopulationOtherType.SelectSQL = ""
        Me.txtCountPopulationOtherType.Size = New System.Drawing.Size(390, 21)
        Me.txtCountPopulationOtherType.TabIndex = 10
        Me.txtCountPopulationOtherType.TagExt = Nothing
        Me.txtCountPopulationOtherType.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountPopulationOtherType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountPopulationOtherType.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountPopulationOtherType.TextColor = System.Drawing.Color.Black
        Me.txtCountPopulationOtherType.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountPopulationOtherType.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountPopulationOtherType.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountPopulationOtherType.Value = ""
        Me.txtCountPopulationOtherType.ValueMember = ""
        '
        'txtCountPopulationBreedingPairs
        '
        Me.txtCountPopulationBreedingPairs.AllowedChars = "0123456789"
        Me.txtCountPopulationBreedingPairs.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountPopulationBreedingPairs.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountPopulationBreedingPairs.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountPopulationBreedingPairs.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountPopulationBreedingPairs.ButtonTabStop = False
        Me.txtCountPopulationBreedingPairs.ButtonToolTip = ""
        Me.txtCountPopulationBreedingPairs.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountPopulationBreedingPairs.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountPopulationBreedingPairs.ContextMenuInt = Nothing
        Me.txtCountPopulationBreedingPairs.DisplayMember = ""
        Me.txtCountPopulationBreedingPairs.DisplayText = ""
        Me.txtCountPopulationBreedingPairs.DropDownWidth = 80
        Me.txtCountPopulationBreedingPairs.EingabeToolTip = ""
        Me.txtCountPopulationBreedingPairs.Einheit = "Label1"
        Me.txtCountPopulationBreedingPairs.EinheitWidth = 30
        Me.txtCountPopulationBreedingPairs.ForeColor = System.Drawing.Color.Coral
        Me.txtCountPopulationBreedingPairs.IsButtonEnabled = True
        Me.txtCountPopulationBreedingPairs.IsButtonVisible = False
        Me.txtCountPopulationBreedingPairs.IsCheckForDistinctValues = True
        Me.txtCountPopulationBreedingPairs.IsCheckForListItems = False
        Me.txtCountPopulationBreedingPairs.IsDisableEvents = False
        Me.txtCountPopulationBreedingPairs.IsEinheitVisible = False
        Me.txtCountPopulationBreedingPairs.IsLabelBold = False
        Me.txtCountPopulationBreedingPairs.IsLabelVisible = True
        Me.txtCountPopulationBreedingPairs.IsMultiLine = False
        Me.txtCountPopulationBreedingPairs.IsReadOnly = False
        Me.txtCountPopulationBreedingPairs.IsShowActiveBackColor = False
        Me.txtCountPopulationBreedingPairs.IsShowReadOnlyBackColor = True
        Me.txtCountPopulationBreedingPairs.IsSorted = True
        Me.txtCountPopulationBreedingPairs.IsUseAdjustWidthComboBox = True
        Me.txtCountPopulationBreedingPairs.Label = "Brutpaare"
        Me.txtCountPopulationBreedingPairs.LabelWidth = 150
        Me.txtCountPopulationBreedingPairs.Location = New System.Drawing.Point(0, 59)
        Me.txtCountPopulationBreedingPairs.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountPopulationBreedingPairs.MaxLength = 32767
        Me.txtCountPopulationBreedingPairs.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountPopulationBreedingPairs.Name = "txtCountPopulationBreedingPairs"
        Me.txtCountPopulationBreedingPairs.OLEDBConnection = Nothing
        Me.txtCountPopulationBreedingPairs.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountPopulationBreedingPairs.SelectOnFocus = True
        Me.txtCountPopulationBreedingPairs.SelectSQL = ""
        Me.txtCountPopulationBreedingPairs.Size = New System.Drawing.Size(390, 21)
        Me.txtCountPopulationBreedingPairs.TabIndex = 7
        Me.txtCountPopulationBreedingPairs.TagExt = Nothing
        Me.txtCountPopulationBreedingPairs.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountPopulationBreedingPairs.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountPopulationBreedingPairs.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountPopulationBreedingPairs.TextColor = System.Drawing.Color.Black
        Me.txtCountPopulationBreedingPairs.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountPopulationBreedingPairs.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountPopulationBreedingPairs.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountPopulationBreedingPairs.Value = ""
        Me.txtCountPopulationBreedingPairs.ValueMember = ""
        '
        'txtCountPopulationIndividuals
        '
        Me.txtCountPopulationIndividuals.AllowedChars = "0123456789"
        Me.txtCountPopulationIndividuals.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountPopulationIndividuals.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCountPopulationIndividuals.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCountPopulationIndividuals.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCountPopulationIndividuals.ButtonTabStop = False
        Me.txtCountPopulationIndividuals.ButtonToolTip = ""
        Me.txtCountPopulationIndividuals.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCountPopulationIndividuals.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCountPopulationIndividuals.ContextMenuInt = Nothing
        Me.txtCountPopulationIndividuals.DisplayMember = ""
        Me.txtCountPopulationIndividuals.DisplayText = ""
        Me.txtCountPopulationIndividuals.DropDownWidth = 80
        Me.txtCountPopulationIndividuals.EingabeToolTip = ""
        Me.txtCountPopulationIndividuals.Einheit = "Label1"
        Me.txtCountPopulationIndividuals.EinheitWidth = 30
        Me.txtCountPopulationIndividuals.ForeColor = System.Drawing.Color.Coral
        Me.txtCountPopulationIndividuals.IsButtonEnabled = True
        Me.txtCountPopulationIndividuals.IsButtonVisible = False
        Me.txtCountPopulationIndividuals.IsCheckForDistinctValues = True
        Me.txtCountPopulationIndividuals.IsCheckForListItems = False
        Me.txtCountPopulationIndividuals.IsDisableEvents = False
        Me.txtCountPopulationIndividuals.IsEinheitVisible = False
        Me.txtCountPopulationIndividuals.IsLabelBold = False
        Me.txtCountPopulationIndividuals.IsLabelVisible = True
        Me.txtCountPopulationIndividuals.IsMultiLine = False
        Me.txtCountPopulationIndividuals.IsReadOnly = False
        Me.txtCountPopulationIndividuals.IsShowActiveBackColor = False
        Me.txtCountPopulationIndividuals.IsShowReadOnlyBackColor = True
        Me.txtCountPopulationIndividuals.IsSorted = True
        Me.txtCountPopulationIndividuals.IsUseAdjustWidthComboBox = True
        Me.txtCountPopulationIndividuals.Label = "Individuen"
        Me.txtCountPopulationIndividuals.LabelWidth = 150
        Me.txtCountPopulationIndividuals.Location = New System.Drawing.Point(0, 32)
        Me.txtCountPopulationIndividuals.Margin = New System.Windows.Forms.Padding(1)
        Me.txtCountPopulationIndividuals.MaxLength = 32767
        Me.txtCountPopulationIndividuals.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCountPopulationIndividuals.Name = "txtCountPopulationIndividuals"
        Me.txtCountPopulationIndividuals.OLEDBConnection = Nothing
        Me.txtCountPopulationIndividuals.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCountPopulationIndividuals.SelectOnFocus = True
        Me.txtCountPopulationIndividuals.SelectSQL = ""
        Me.txtCountPopulationIndividuals.Size = New System.Drawing.Size(390, 21)
        Me.txtCountPopulationIndividuals.TabIndex = 2
        Me.txtCountPopulationIndividuals.TagExt = Nothing
        Me.txtCountPopulationIndividuals.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCountPopulationIndividuals.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountPopulationIndividuals.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCountPopulationIndividuals.TextColor = System.Drawing.Color.Black
        Me.txtCountPopulationIndividuals.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCountPopulationIndividuals.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCountPopulationIndividuals.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCountPopulationIndividuals.Value = ""
        Me.txtCountPopulationIndividuals.ValueMember = ""
        '
        'HeaderCountPopulation
        '
        Me.HeaderCountPopulation.AllowButtonSpecToolTips = True
        Me.HeaderCountPopulation.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdDummyCountPopulation})
        Me.HeaderCountPopulation.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderCountPopulation.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderCountPopulation.Location = New System.Drawing.Point(0, 0)
        Me.HeaderCountPopulation.Name = "HeaderCountPopulation"
        Me.HeaderCountPopulation.Size = New System.Drawing.Size(390, 26)
        Me.HeaderCountPopulation.TabIndex = 5
        Me.HeaderCountPopulation.Values.Description = ""
        Me.HeaderCountPopulation.Values.Heading = "Größe der Population"
        Me.HeaderCountPopulation.Values.Image = Nothing
        '
        'cmdDummyCountPopulation
        '
        Me.cmdDummyCountPopulation.Image = My.Resources.Resources.Empty
        Me.cmdDummyCountPopulation.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'PageLicenses
        '
        Me.PageLicenses.Controls.Add(Me.KryptonPanel4)
        Me.PageLicenses.Name = "PageLicenses"
        Me.PageLicenses.Size = New System.Drawing.Size(407, 307)
        Me.PageLicenses.TabIndex = 13
        Me.PageLicenses.Text = "Genehmigungen"
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.txtNumberOfLicenses)
        Me.KryptonPanel4.Controls.Add(Me.txtLicensingAuthority)
        Me.KryptonPanel4.Controls.Add(Me.KryptonHeader3)
        Me.KryptonPanel4.Location = New System.Drawing.Point(14, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel4.Size = New System.Drawing.Size(390, 307)
        Me.KryptonPanel4.TabIndex = 10
        '
        'txtNumberOfLicenses
        '
        Me.txtNumberOfLicenses.AllowedChars = "0123456789"
        Me.txtNumberOfLicenses.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNumberOfLicenses.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtNumberOfLicenses.BackGroundColor = System.Drawing.Color.Empty
        Me.txtNumberOfLicenses.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtNumberOfLicenses.ButtonTabStop = False
        Me.txtNumberOfLicenses.ButtonToolTip = ""
        Me.txtNumberOfLicenses.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNumberOfLicenses.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtNumberOfLicenses.ContextMenuInt = Nothing
        Me.txtNumberOfLicenses.DisplayMember = ""
        Me.txtNumberOfLicenses.DisplayText = ""
        Me.txtNumberOfLicenses.DropDownWidth = 80
        Me.txtNumberOfLicenses.EingabeToolTip = ""
        Me.txtNumberOfLicenses.Einheit = "Label1"
        Me.txtNumberOfLicenses.EinheitWidth = 30
        Me.txtNumberOfLicenses.ForeColor = System.Drawing.Color.Coral
        Me.txtNumberOfLicenses.IsButtonEnabled = True
        Me.txtNumberOfLicenses.IsButtonVisible = False
        Me.txtNumberOfLicenses.IsCheckForDistinctValues = True
        Me.txtNumberOfLicenses.IsCheckForListItems = False
        Me.txtNumberOfLicenses.IsDisableEvents = False
        Me.txtNumberOfLicenses.IsEinheitVisible = False
        Me.txtNumberOfLicenses.IsLabelBold = False
        Me.txtNumberOfLicenses.IsLabelVisible = True
        Me.txtNumberOfLicenses.IsMultiLine = False
        Me.txtNumberOfLicenses.IsReadOnly = False
        Me.txtNumberOfLicenses.IsShowActiveBackColor = False
        Me.txtNumberOfLicenses.IsShowReadOnlyBackColor = True
        Me.txtNumberOfLicenses.IsSorted = True
        Me.txtNumberOfLicenses.IsUseAdjustWidthComboBox = True
        Me.txtNumberOfLicenses.Label = "Anzahl Genehmigungen"
        Me.txtNumberOfLicenses.LabelWidth = 150
        Me.txtNumberOfLicenses.Location = New System.Drawing.Point(0, 59)
        Me.txtNumberOfLicenses.Margin = New System.Windows.Forms.Padding(1)
        Me.txtNumberOfLicenses.MaxLength = 32767
        Me.txtNumberOfLicenses.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNumberOfLicenses.Name = "txtNumberOfLicenses"
        Me.txtNumberOfLicenses.OLEDBConnection = Nothing
        Me.txtNumberOfLicenses.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtNumberOfLicenses.SelectOnFocus = True
        Me.txtNumberOfLicenses.SelectSQL = ""
        Me.txtNumberOfLicenses.Size = New System.Drawing.Size(390, 21)
        Me.txtNumberOfLicenses.TabIndex = 7
        Me.txtNumberOfLicenses.TagExt = Nothing
        Me.txtNumberOfLicenses.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNumberOfLicenses.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNumberOfLicenses.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtNumberOfLicenses.TextColor = System.Drawing.Color.Black
        Me.txtNumberOfLicenses.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtNumberOfLicenses.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtNumberOfLicenses.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtNumberOfLicenses.Value = ""
        Me.txtNumberOfLicenses.ValueMember = ""
        '
        'txtLicensingAuthority
        '
        Me.txtLicensingAuthority.AllowedChars = ""
        Me.txtLicensingAuthority.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLicensingAuthority.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLicensingAuthority.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLicensingAuthority.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtLicensingAuthority.ButtonTabStop = False
        Me.txtLicensingAuthority.ButtonToolTip = ""
        Me.txtLicensingAuthority.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLicensingAuthority.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtLicensingAuthority.ContextMenuInt = Nothing
        Me.txtLicensingAuthority.DisplayMember = ""
        Me.txtLicensingAuthority.DisplayText = ""
        Me.txtLicensingAuthority.DropDownWidth = 80
        Me.txtLicensingAuthority.EingabeToolTip = ""
        Me.txtLicensingAuthority.Einheit = "Label1"
        Me.txtLicensingAuthority.EinheitWidth = 30
        Me.txtLicensingAuthority.ForeColor = System.Drawing.Color.Coral
        Me.txtLicensingAuthority.IsButtonEnabled = True
        Me.txtLicensingAuthority.IsButtonVisible = False
        Me.txtLicensingAuthority.IsCheckForDistinctValues = True
        Me.txtLicensingAuthority.IsCheckForListItems = False
        Me.txtLicensingAuthority.IsDisableEvents = False
        Me.txtLicensingAuthority.IsEinheitVisible = False
        Me.txtLicensingAuthority.IsLabelBold = False
        Me.txtLicensingAuthority.IsLabelVisible = True
        Me.txtLicensingAuthority.IsMultiLine = False
        Me.txtLicensingAuthority.IsReadOnly = False
        Me.txtLicensingAuthority.IsShowActiveBackColor = False
        Me.txtLicensingAuthority.IsShowReadOnlyBackColor = True
        Me.txtLicensingAuthority.IsSorted = True
        Me.txtLicensingAuthority.IsUseAdjustWidthComboBox = True
        Me.txtLicensingAuthority.Label = "Verantwortlich"
        Me.txtLicensingAuthority.LabelWidth = 150
        Me.txtLicensingAuthority.Location = New System.Drawing.Point(0, 32)
        Me.txtLicensingAuthority.Margin = New System.Windows.Forms.Padding(1)
        Me.txtLicensingAuthority.MaxLength = 32767
        Me.txtLicensingAuthority.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLicensingAuthority.Name = "txtLicensingAuthority"
        Me.txtLicensingAuthority.OLEDBConnection = Nothing
        Me.txtLicensingAuthority.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLicensingAuthority.SelectOnFocus = True
        Me.txtLicensingAuthority.SelectSQL = ""
        Me.txtLicensingAuthority.Size = New System.Drawing.Size(390, 21)
        Me.txtLicensingAuthority.TabIndex = 2
        Me.txtLicensingAuthority.TagExt = Nothing
        Me.txtLicensingAuthority.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLicensingAuthority.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLicensingAuthority.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtLicensingAuthority.TextColor = System.Drawing.Color.Black
        Me.txtLicensingAuthority.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLicensingAuthority.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtLicensingAuthority.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtLicensingAuthority.Value = ""
        Me.txtLicensingAuthority.ValueMember = ""
        '
        'KryptonHeader3
        '
        Me.KryptonHeader3.AllowButtonSpecToolTips = True
        Me.KryptonHeader3.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny3})
        Me.KryptonHeader3.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader3.Name = "KryptonHeader3"
        Me.KryptonHeader3.Size = New System.Drawing.Size(390, 26)
        Me.KryptonHeader3.TabIndex = 5
        Me.KryptonHeader3.Values.Description = ""
        Me.KryptonHeader3.Values.Heading = "Genehmigungen"
        Me.KryptonHeader3.Values.Image = Nothing
        '
        'ButtonSpecAny3
        '
        Me.ButtonSpecAny3.Image = My.Resources.Resources.Empty
        Me.ButtonSpecAny3.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'PageDetails
        '
        Me.PageDetails.Controls.Add(Me.KryptonPanel3)
        Me.PageDetails.Name = "PageDetails"
        Me.PageDetails.Size = New System.Drawing.Size(407, 307)
        Me.PageDetails.TabIndex = 10
        Me.PageDetails.Text = "Sonstiges"
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.txtAlternatives)
        Me.KryptonPanel3.Controls.Add(Me.KryptonHeader2)
        Me.KryptonPanel3.Location = New System.Drawing.Point(14, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel3.Size = New System.Drawing.Size(390, 304)
        Me.KryptonPanel3.TabIndex = 11
        '
        'txtAlternatives
        '
        Me.txtAlternatives.AllowedChars = ""
        Me.txtAlternatives.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAlternatives.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAlternatives.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAlternatives.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtAlternatives.ButtonTabStop = False
        Me.txtAlternatives.ButtonToolTip = ""
        Me.txtAlternatives.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAlternatives.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAlternatives.ContextMenuInt = Nothing
        Me.txtAlternatives.DisplayMember = ""
        Me.txtAlternatives.DisplayText = ""
        Me.txtAlternatives.DropDownWidth = 80
        Me.txtAlternatives.EingabeToolTip = ""
        Me.txtAlternatives.Einheit = "Label1"
        Me.txtAlternatives.EinheitWidth = 30
        Me.txtAlternatives.ForeColor = System.Drawing.Color.Coral
        Me.txtAlternatives.IsButtonEnabled = True
        Me.txtAlternatives.IsButtonVisible = False
        Me.txtAlternatives.IsCheckForDistinctValues = True
        Me.txtAlternatives.IsCheckForListItems = False
        Me.txtAlternatives.IsDisableEvents = False
        Me.txtAlternatives.IsEinheitVisible = False
        Me.txtAlternatives.IsLabelBold = False
        Me.txtAlternatives.IsLabelVisible = True
        Me.txtAlternatives.IsMultiLine = False
        Me.txtAlternatives.IsReadOnly = False
        Me.txtAlternatives.IsShowActiveBackColor = False
        Me.txtAlternatives.IsShowReadOnlyBackColor = True
        Me.txtAlternatives.IsSorted = True
        Me.txtAlternatives.IsUseAdjustWidthComboBox = True
        Me.txtAlternatives.Label = "Alternativlösungen"
        Me.txtAlternatives.LabelWidth = 150
        Me.txtAlternatives.Location = New System.Drawing.Point(0, 32)
        Me.txtAlternatives.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAlternatives.MaxLength = 32767
        Me.txtAlternatives.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAlternatives.Name = "txtAlternatives"
        Me.txtAlternatives.OLEDBConnection = Nothing
        Me.txtAlternatives.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAlternatives.SelectOnFocus = True
        Me.txtAlternatives.SelectSQL = ""
        Me.txtAlternatives.Size = New System.Drawing.Size(390, 21)
        Me.txtAlternatives.TabIndex = 2
        Me.txtAlternatives.TagExt = Nothing
        Me.txtAlternatives.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAlternatives.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAlternatives.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAlternatives.TextColor = System.Drawing.Color.Black
        Me.txtAlternatives.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAlternatives.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAlternatives.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAlternatives.Value = ""
        Me.txtAlternatives.ValueMember = ""
        '
        'KryptonHeader2
        '
        Me.KryptonHeader2.AllowButtonSpecToolTips = True
        Me.KryptonHeader2.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny2})
        Me.KryptonHeader2.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader2.Name = "KryptonHeader2"
        Me.KryptonHeader2.Size = New System.Drawing.Size(390, 26)
        Me.KryptonHeader2.TabIndex = 5
        Me.KryptonHeader2.Values.Description = ""
        Me.KryptonHeader2.Values.Heading = "Sonstige Daten"
        Me.KryptonHeader2.Values.Image = Nothing
        '
        'ButtonSpecAny2
        '
        Me.ButtonSpecAny2.Image = My.Resources.Resources.Empty
        Me.ButtonSpecAny2.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'PageRemark
        '
        Me.PageRemark.Controls.Add(Me.PanelRemark)
        Me.PageRemark.Name = "PageRemark"
        Me.PageRemark.Size = New System.Drawing.Size(407, 307)
        Me.PageRemark.TabIndex = 11
        Me.PageRemark.Text = "Bemerkungen"
        '
        'PanelRemark
        '
        Me.PanelRemark.Controls.Add(Me.txtComment)
        Me.PanelRemark.Controls.Add(Me.HeaderRemark)
        Me.PanelRemark.Location = New System.Drawing.Point(14, 0)
        Me.PanelRemark.Name = "PanelRemark"
        Me.PanelRemark.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelRemark.Size = New System.Drawing.Size(390, 307)
        Me.PanelRemark.TabIndex = 10
        '
        'txtComment
        '
        Me.txtComment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComment.Location = New System.Drawing.Point(0, 26)
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(390, 281)
        Me.txtComment.TabIndex = 6
        '
        'HeaderRemark
        '
        Me.HeaderRemark.AllowButtonSpecToolTips = True
        Me.HeaderRemark.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdDummyRemark})
        Me.HeaderRemark.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderRemark.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderRemark.Location = New System.Drawing.Point(0, 0)
        Me.HeaderRemark.Name = "HeaderRemark"
        Me.HeaderRemark.Size = New System.Drawing.Size(390, 26)
        Me.HeaderRemark.TabIndex = 5
        Me.HeaderRemark.Values.Description = ""
        Me.HeaderRemark.Values.Heading = "Bemerkungen"
        Me.HeaderRemark.Values.Image = Nothing
        '
        'cmdDummyRemark
        '
        Me.cmdDummyRemark.Image = My.Resources.Resources.Empty
        Me.cmdDummyRemark.UniqueName = "E3AFCB81E3DC4D0F66A3FB003545C1F0"
        '
        'frmAssiExportHabides
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(605, 462)
        Me.Controls.Add(Me.StepWizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportHabides"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Habides-Export erstellen"
        CType(Me.StepWizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageFile.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        Me.KryptonPanel2.PerformLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.PageSpecies.ResumeLayout(False)
        CType(Me.PanelSpecies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSpecies.ResumeLayout(False)
        Me.PanelSpecies.PerformLayout()
        Me.PageRegions.ResumeLayout(False)
        CType(Me.PanelRegions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRegions.ResumeLayout(False)
        Me.PanelRegions.PerformLayout()
        CType(Me.PanelBioReg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBioReg.ResumeLayout(False)
        Me.PanelBioReg.PerformLayout()
        Me.PageActivities.ResumeLayout(False)
        CType(Me.PanelActivities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelActivities.ResumeLayout(False)
        Me.PanelActivities.PerformLayout()
        Me.PageMethods.ResumeLayout(False)
        CType(Me.PanelMethods, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMethods.ResumeLayout(False)
        Me.PanelMethods.PerformLayout()
        Me.PageReasons.ResumeLayout(False)
        CType(Me.PanelReasons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelReasons.ResumeLayout(False)
        Me.PanelReasons.PerformLayout()
        Me.PageCountLicensed.ResumeLayout(False)
        CType(Me.PanelCountLicensed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCountLicensed.ResumeLayout(False)
        Me.PanelCountLicensed.PerformLayout()
        Me.PageCountTaken.ResumeLayout(False)
        CType(Me.PanelCountTaken, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCountTaken.ResumeLayout(False)
        Me.PanelCountTaken.PerformLayout()
        Me.PageCountPopulation.ResumeLayout(False)
        CType(Me.PanelCountPopulation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCountPopulation.ResumeLayout(False)
        Me.PanelCountPopulation.PerformLayout()
        Me.PageLicenses.ResumeLayout(False)
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel4.ResumeLayout(False)
        Me.KryptonPanel4.PerformLayout()
        Me.PageDetails.ResumeLayout(False)
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        Me.KryptonPanel3.PerformLayout()
        Me.PageRemark.ResumeLayout(False)
        CType(Me.PanelRemark, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRemark.ResumeLayout(False)
        Me.PanelRemark.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
