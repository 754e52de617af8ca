Partial Class frmAssiBeobachtungenEdit
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiBeobachtungenEdit))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_Datenquelle = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_Datenquelle = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_Datenquelle = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optSelected = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optDataBase = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFilter = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Page_NewData = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_NewData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_NewData = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.panStatusError = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtStatusError_Text = New NORNERIO.Standard.Controls.Eingabe()
        Me.panFundpunkt = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cmdEingabeFundpunkt_Code = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdEingabeFundpunkt_Rasterassistent = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdEingabeFundpunkt_Fundpunktverortung = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtEingabe_Fundpunkt = New NORNERIO.Standard.Controls.Eingabe()
        Me.panEingabeBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtEingabeBemerkung_Wert = New NORNERIO.Standard.Controls.Eingabe()
        Me.panGeprueft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtGeprueft_GeprueftInfo = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGeprueft_GeprueftDurch = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtGeprueft_GeprueftAm = New NORNERIO.Standard.Controls.Eingabe()
        Me.panEingabe = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cmdEingabe_SpecialFunction = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtEingabe_Wert = New NORNERIO.Standard.Controls.Eingabe()
        Me.panFilterTextBox = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cmdFilterTextBox_SpecialFunction = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtFilterTextBox_Wert = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.panFeld = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cboField = New NORNERIO.Standard.Controls.Eingabe()
        Me.cmdStart = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.Page_Result = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_Result = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_Result = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.Progress = New System.Windows.Forms.ProgressBar()
        Me.lstResults = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_Datenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Datenquelle.SuspendLayout()
        CType(Me.Panel_Datenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Datenquelle.SuspendLayout()
        CType(Me.grp_Datenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Datenquelle.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Datenquelle.Panel.SuspendLayout()
        Me.grp_Datenquelle.SuspendLayout()
        CType(Me.Page_NewData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_NewData.SuspendLayout()
        CType(Me.Panel_NewData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_NewData.SuspendLayout()
        CType(Me.grp_NewData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_NewData.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_NewData.Panel.SuspendLayout()
        Me.grp_NewData.SuspendLayout()
        CType(Me.panStatusError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panStatusError.SuspendLayout()
        CType(Me.panFundpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panFundpunkt.SuspendLayout()
        CType(Me.panEingabeBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panEingabeBemerkung.SuspendLayout()
        CType(Me.panGeprueft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panGeprueft.SuspendLayout()
        CType(Me.panEingabe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panEingabe.SuspendLayout()
        CType(Me.panFilterTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panFilterTextBox.SuspendLayout()
        CType(Me.panFeld, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panFeld.SuspendLayout()
        CType(Me.Page_Result, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Result.SuspendLayout()
        CType(Me.Panel_Result, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Result.SuspendLayout()
        CType(Me.grp_Result, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Result.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Result.Panel.SuspendLayout()
        Me.grp_Result.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl.BackButton
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(369, 543)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        '
        'WizardControl.CancelButton
        '
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(289, 543)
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
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(524, 543)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Finish"
        '
        'WizardControl
        '
        '
        '
        '
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(429, 306)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Enabled = False
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(444, 543)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Next >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_Result
        Me.WizardControl.Size = New System.Drawing.Size(604, 571)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Datenquelle, Me.Page_NewData, Me.Page_Result}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(533, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(604, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(91, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Ort archivieren"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(396, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Legen Sie fest, an welchem Ort weitere abhängige Objekte erhalten bleiben sollen." &
    ""
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Datenquelle)
        Me.WizardContainer.Controls.Add(Me.Page_NewData)
        Me.WizardContainer.Controls.Add(Me.Page_Result)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(604, 460)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Datenquelle
        '
        Me.Page_Datenquelle.BackEnabled = False
        Me.Page_Datenquelle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Datenquelle.CancelOverFinish = False
        Me.Page_Datenquelle.Controls.Add(Me.Panel_Datenquelle)
        Me.Page_Datenquelle.Description = "Legen Sie weitere Eigenschaften für die Archivierung fest."
        Me.Page_Datenquelle.FinishEnabled = False
        Me.Page_Datenquelle.FullPage = False
        Me.Page_Datenquelle.HelpVisible = False
        Me.Page_Datenquelle.LayoutName = "Card1"
        Me.Page_Datenquelle.Location = New System.Drawing.Point(0, 0)
        Me.Page_Datenquelle.Name = "Page_Datenquelle"
        Me.Page_Datenquelle.NextPage = Nothing
        Me.Page_Datenquelle.PreviousPage = Nothing
        Me.Page_Datenquelle.Size = New System.Drawing.Size(604, 460)
        Me.Page_Datenquelle.TabIndex = 2
        Me.Page_Datenquelle.Title = "Ort archivieren"
        '
        'Panel_Datenquelle
        '
        Me.Panel_Datenquelle.Controls.Add(Me.grp_Datenquelle)
        Me.Panel_Datenquelle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Datenquelle.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Datenquelle.Name = "Panel_Datenquelle"
        Me.Panel_Datenquelle.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.Panel_Datenquelle.Size = New System.Drawing.Size(604, 460)
        Me.Panel_Datenquelle.TabIndex = 6
        '
        'grp_Datenquelle
        '
        Me.grp_Datenquelle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Datenquelle.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Datenquelle.HeaderVisibleSecondary = False
        Me.grp_Datenquelle.Location = New System.Drawing.Point(12, 6)
        Me.grp_Datenquelle.Name = "grp_Datenquelle"
        '
        'grp_Datenquelle.Panel
        '
        Me.grp_Datenquelle.Panel.Controls.Add(Me.optSelected)
        Me.grp_Datenquelle.Panel.Controls.Add(Me.optDataBase)
        Me.grp_Datenquelle.Panel.Controls.Add(Me.optFilter)
        Me.grp_Datenquelle.Size = New System.Drawing.Size(580, 451)
        Me.grp_Datenquelle.TabIndex = 3
        Me.grp_Datenquelle.ValuesPrimary.Heading = "Datenquelle festlegen"
        Me.grp_Datenquelle.ValuesPrimary.Image = Nothing
        '
        'optSelected
        '
        Me.optSelected.Checked = True
        Me.optSelected.Location = New System.Drawing.Point(12, 12)
        Me.optSelected.Name = "optSelected"
        Me.optSelected.Size = New System.Drawing.Size(182, 20)
        Me.optSelected.TabIndex = 3
        Me.optSelected.Values.Text = "Ausgewählte Beobachtungen"
        '
        'optDataBase
        '
        Me.optDataBase.Location = New System.Drawing.Point(12, 64)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Size = New System.Drawing.Size(133, 20)
        Me.optDataBase.TabIndex = 2
        Me.optDataBase.Values.Text = "Gesamte Datenbank"
        Me.optDataBase.Visible = False
        '
        'optFilter
        '
        Me.optFilter.Location = New System.Drawing.Point(12, 38)
        Me.optFilter.Name = "optFilter"
        Me.optFilter.Size = New System.Drawing.Size(101, 20)
        Me.optFilter.TabIndex = 1
        Me.optFilter.Values.Text = "Aktueller Filter"
        '
        'Page_NewData
        '
        Me.Page_NewData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_NewData.CancelOverFinish = False
        Me.Page_NewData.Controls.Add(Me.Panel_NewData)
        Me.Page_NewData.Description = "Legen Sie fest, ob untergeordnete Orte ebenfalls archiviert werden sollen."
        Me.Page_NewData.FinishEnabled = False
        Me.Page_NewData.FullPage = False
        Me.Page_NewData.HelpVisible = False
        Me.Page_NewData.LayoutName = "Card2"
        Me.Page_NewData.Location = New System.Drawing.Point(0, 0)
        Me.Page_NewData.Name = "Page_NewData"
        Me.Page_NewData.NextPage = Nothing
        Me.Page_NewData.PreviousPage = Nothing
        Me.Page_NewData.Size = New System.Drawing.Size(604, 460)
        Me.Page_NewData.TabIndex = 1
        Me.Page_NewData.Title = "Ort archivieren"
        '
        'Panel_NewData
        '
        Me.Panel_NewData.Controls.Add(Me.grp_NewData)
        Me.Panel_NewData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_NewData.Location = New System.Drawing.Point(0, 0)
        Me.Panel_NewData.Name = "Panel_NewData"
        Me.Panel_NewData.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.Panel_NewData.Size = New System.Drawing.Size(604, 460)
        Me.Panel_NewData.TabIndex = 4
        '
        'grp_NewData
        '
        Me.grp_NewData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_NewData.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_NewData.HeaderVisibleSecondary = False
        Me.grp_NewData.Location = New System.Drawing.Point(12, 6)
        Me.grp_NewData.Name = "grp_NewData"
        '
        'grp_NewData.Panel
        '
        Me.grp_NewData.Panel.Controls.Add(Me.panStatusError)
        Me.grp_NewData.Panel.Controls.Add(Me.panFundpunkt)
        Me.grp_NewData.Panel.Controls.Add(Me.panEingabeBemerkung)
        Me.grp_NewData.Panel.Controls.Add(Me.panGeprueft)
        Me.grp_NewData.Panel.Controls.Add(Me.panEingabe)
        Me.grp_NewData.Panel.Controls.Add(Me.panFilterTextBox)
        Me.grp_NewData.Panel.Controls.Add(Me.panFeld)
        Me.grp_NewData.Panel.Controls.Add(Me.cmdStart)
        Me.grp_NewData.Size = New System.Drawing.Size(580, 451)
        Me.grp_NewData.TabIndex = 3
        Me.grp_NewData.ValuesPrimary.Heading = "Archivierungsoptionen festlegen"
        Me.grp_NewData.ValuesPrimary.Image = Nothing
        '
        'panStatusError
        '
        Me.panStatusError.Controls.Add(Me.txtStatusError_Text)
        Me.panStatusError.Location = New System.Drawing.Point(269, 269)
        Me.panStatusError.Name = "panStatusError"
        Me.panStatusError.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.panStatusError.Size = New System.Drawing.Size(233, 69)
        Me.panStatusError.TabIndex = 13
        Me.panStatusError.Visible = False
        '
        'txtStatusError_Text
        '
        Me.txtStatusError_Text.AccessibleName = "Wert"
        Me.txtStatusError_Text.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStatusError_Text.AllowedChars = ""
        Me.txtStatusError_Text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatusError_Text.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStatusError_Text.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStatusError_Text.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStatusError_Text.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStatusError_Text.ButtonImageUser = Nothing
        Me.txtStatusError_Text.ButtonTabStop = False
        Me.txtStatusError_Text.ButtonToolTip = ""
        Me.txtStatusError_Text.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStatusError_Text.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStatusError_Text.ContextMenuInt = Nothing
        Me.txtStatusError_Text.DisplayMember = ""
        Me.txtStatusError_Text.DisplayText = ""
        Me.txtStatusError_Text.DropDownWidth = 80
        Me.txtStatusError_Text.EingabeToolTip = ""
        Me.txtStatusError_Text.Einheit = "Label1"
        Me.txtStatusError_Text.EinheitWidth = 30
        Me.txtStatusError_Text.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStatusError_Text.FileDialog_FilterIndex = 1
        Me.txtStatusError_Text.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStatusError_Text.FileDialog_ShowNewFolderButton = True
        Me.txtStatusError_Text.ForeColor = System.Drawing.Color.Coral
        Me.txtStatusError_Text.IsButtonEnabled = True
        Me.txtStatusError_Text.IsButtonVisible = False
        Me.txtStatusError_Text.IsCheckForDistinctValues = True
        Me.txtStatusError_Text.IsCheckForListItems = False
        Me.txtStatusError_Text.IsDisableEvents = False
        Me.txtStatusError_Text.IsEinheitVisible = False
        Me.txtStatusError_Text.IsLabelBold = False
        Me.txtStatusError_Text.IsLabelVisible = True
        Me.txtStatusError_Text.IsMultiLine = False
        Me.txtStatusError_Text.IsReadOnly = True
        Me.txtStatusError_Text.IsShowActiveBackColor = False
        Me.txtStatusError_Text.IsShowReadOnlyBackColor = True
        Me.txtStatusError_Text.IsSorted = True
        Me.txtStatusError_Text.IsUseAdjustWidthComboBox = True
        Me.txtStatusError_Text.Label = "Wert"
        Me.txtStatusError_Text.LabelWidth = 120
        Me.txtStatusError_Text.Location = New System.Drawing.Point(8, 4)
        Me.txtStatusError_Text.MaxLength = 0
        Me.txtStatusError_Text.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStatusError_Text.Name = "txtStatusError_Text"
        Me.txtStatusError_Text.OLEDBConnection = Nothing
        Me.txtStatusError_Text.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStatusError_Text.SelectOnFocus = True
        Me.txtStatusError_Text.SelectSQL = ""
        Me.txtStatusError_Text.Size = New System.Drawing.Size(210, 21)
        Me.txtStatusError_Text.TabIndex = 1
        Me.txtStatusError_Text.TagExt = Nothing
        Me.txtStatusError_Text.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStatusError_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStatusError_Text.TextBackColor = System.Drawing.Color.White
        Me.txtStatusError_Text.TextBorderColor = Nothing
        Me.txtStatusError_Text.TextColor = System.Drawing.Color.Black
        Me.txtStatusError_Text.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStatusError_Text.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtStatusError_Text.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStatusError_Text.Value = ""
        Me.txtStatusError_Text.ValueMember = ""
        '
        'panFundpunkt
        '
        Me.panFundpunkt.Controls.Add(Me.cmdEingabeFundpunkt_Code)
        Me.panFundpunkt.Controls.Add(Me.cmdEingabeFundpunkt_Rasterassistent)
        Me.panFundpunkt.Controls.Add(Me.cmdEingabeFundpunkt_Fundpunktverortung)
        Me.panFundpunkt.Controls.Add(Me.txtEingabe_Fundpunkt)
        Me.panFundpunkt.Location = New System.Drawing.Point(17, 226)
        Me.panFundpunkt.Name = "panFundpunkt"
        Me.panFundpunkt.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.panFundpunkt.Size = New System.Drawing.Size(233, 143)
        Me.panFundpunkt.TabIndex = 0
        Me.panFundpunkt.Visible = False
        '
        'cmdEingabeFundpunkt_Code
        '
        Me.cmdEingabeFundpunkt_Code.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEingabeFundpunkt_Code.Location = New System.Drawing.Point(9, 93)
        Me.cmdEingabeFundpunkt_Code.Name = "cmdEingabeFundpunkt_Code"
        Me.cmdEingabeFundpunkt_Code.Size = New System.Drawing.Size(209, 25)
        Me.cmdEingabeFundpunkt_Code.TabIndex = 3
        Me.cmdEingabeFundpunkt_Code.Values.Text = "Koordinate aus Code übernehmen"
        '
        'cmdEingabeFundpunkt_Rasterassistent
        '
        Me.cmdEingabeFundpunkt_Rasterassistent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEingabeFundpunkt_Rasterassistent.Location = New System.Drawing.Point(9, 62)
        Me.cmdEingabeFundpunkt_Rasterassistent.Name = "cmdEingabeFundpunkt_Rasterassistent"
        Me.cmdEingabeFundpunkt_Rasterassistent.Size = New System.Drawing.Size(209, 25)
        Me.cmdEingabeFundpunkt_Rasterassistent.TabIndex = 2
        Me.cmdEingabeFundpunkt_Rasterassistent.Values.Text = "Raster- und Koordinatenassistent"
        '
        'cmdEingabeFundpunkt_Fundpunktverortung
        '
        Me.cmdEingabeFundpunkt_Fundpunktverortung.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEingabeFundpunkt_Fundpunktverortung.Location = New System.Drawing.Point(9, 31)
        Me.cmdEingabeFundpunkt_Fundpunktverortung.Name = "cmdEingabeFundpunkt_Fundpunktverortung"
        Me.cmdEingabeFundpunkt_Fundpunktverortung.Size = New System.Drawing.Size(209, 25)
        Me.cmdEingabeFundpunkt_Fundpunktverortung.TabIndex = 1
        Me.cmdEingabeFundpunkt_Fundpunktverortung.Values.Text = "Fundpunktverortung"
        '
        'txtEingabe_Fundpunkt
        '
        Me.txtEingabe_Fundpunkt.AccessibleName = "Wert"
        Me.txtEingabe_Fundpunkt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtEingabe_Fundpunkt.AllowedChars = ""
        Me.txtEingabe_Fundpunkt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEingabe_Fundpunkt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEingabe_Fundpunkt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEingabe_Fundpunkt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEingabe_Fundpunkt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEingabe_Fundpunkt.ButtonImageUser = Nothing
        Me.txtEingabe_Fundpunkt.ButtonTabStop = False
        Me.txtEingabe_Fundpunkt.ButtonToolTip = ""
        Me.txtEingabe_Fundpunkt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEingabe_Fundpunkt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtEingabe_Fundpunkt.ContextMenuInt = Nothing
        Me.txtEingabe_Fundpunkt.DisplayMember = ""
        Me.txtEingabe_Fundpunkt.DisplayText = ""
        Me.txtEingabe_Fundpunkt.DropDownWidth = 80
        Me.txtEingabe_Fundpunkt.EingabeToolTip = ""
        Me.txtEingabe_Fundpunkt.Einheit = "Label1"
        Me.txtEingabe_Fundpunkt.EinheitWidth = 30
        Me.txtEingabe_Fundpunkt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtEingabe_Fundpunkt.FileDialog_FilterIndex = 1
        Me.txtEingabe_Fundpunkt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtEingabe_Fundpunkt.FileDialog_ShowNewFolderButton = True
        Me.txtEingabe_Fundpunkt.ForeColor = System.Drawing.Color.Coral
        Me.txtEingabe_Fundpunkt.IsButtonEnabled = True
        Me.txtEingabe_Fundpunkt.IsButtonVisible = False
        Me.txtEingabe_Fundpunkt.IsCheckForDistinctValues = True
        Me.txtEingabe_Fundpunkt.IsCheckForListItems = False
        Me.txtEingabe_Fundpunkt.IsDisableEvents = False
        Me.txtEingabe_Fundpunkt.IsEinheitVisible = False
        Me.txtEingabe_Fundpunkt.IsLabelBold = False
        Me.txtEingabe_Fundpunkt.IsLabelVisible = True
        Me.txtEingabe_Fundpunkt.IsMultiLine = False
        Me.txtEingabe_Fundpunkt.IsReadOnly = False
        Me.txtEingabe_Fundpunkt.IsShowActiveBackColor = False
        Me.txtEingabe_Fundpunkt.IsShowReadOnlyBackColor = True
        Me.txtEingabe_Fundpunkt.IsSorted = True
        Me.txtEingabe_Fundpunkt.IsUseAdjustWidthComboBox = True
        Me.txtEingabe_Fundpunkt.Label = "Wert"
        Me.txtEingabe_Fundpunkt.LabelWidth = 120
        Me.txtEingabe_Fundpunkt.Location = New System.Drawing.Point(8, 4)
        Me.txtEingabe_Fundpunkt.MaxLength = 0
        Me.txtEingabe_Fundpunkt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEingabe_Fundpunkt.Name = "txtEingabe_Fundpunkt"
        Me.txtEingabe_Fundpunkt.OLEDBConnection = Nothing
        Me.txtEingabe_Fundpunkt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEingabe_Fundpunkt.SelectOnFocus = True
        Me.txtEingabe_Fundpunkt.SelectSQL = ""
        Me.txtEingabe_Fundpunkt.Size = New System.Drawing.Size(210, 21)
        Me.txtEingabe_Fundpunkt.TabIndex = 0
        Me.txtEingabe_Fundpunkt.TagExt = Nothing
        Me.txtEingabe_Fundpunkt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEingabe_Fundpunkt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEingabe_Fundpunkt.TextBackColor = System.Drawing.Color.White
        Me.txtEingabe_Fundpunkt.TextBorderColor = Nothing
        Me.txtEingabe_Fundpunkt.TextColor = System.Drawing.Color.Black
        Me.txtEingabe_Fundpunkt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEingabe_Fundpunkt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtEingabe_Fundpunkt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEingabe_Fundpunkt.Value = ""
        Me.txtEingabe_Fundpunkt.ValueMember = ""
        '
        'panEingabeBemerkung
        '
        Me.panEingabeBemerkung.Controls.Add(Me.txtEingabeBemerkung_Wert)
        Me.panEingabeBemerkung.Location = New System.Drawing.Point(269, 129)
        Me.panEingabeBemerkung.Name = "panEingabeBemerkung"
        Me.panEingabeBemerkung.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.panEingabeBemerkung.Size = New System.Drawing.Size(233, 134)
        Me.panEingabeBemerkung.TabIndex = 13
        Me.panEingabeBemerkung.Visible = False
        '
        'txtEingabeBemerkung_Wert
        '
        Me.txtEingabeBemerkung_Wert.AccessibleName = "Wert"
        Me.txtEingabeBemerkung_Wert.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtEingabeBemerkung_Wert.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz-_1234567890"
        Me.txtEingabeBemerkung_Wert.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEingabeBemerkung_Wert.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEingabeBemerkung_Wert.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEingabeBemerkung_Wert.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEingabeBemerkung_Wert.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEingabeBemerkung_Wert.ButtonImageUser = Nothing
        Me.txtEingabeBemerkung_Wert.ButtonTabStop = False
        Me.txtEingabeBemerkung_Wert.ButtonToolTip = ""
        Me.txtEingabeBemerkung_Wert.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEingabeBemerkung_Wert.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtEingabeBemerkung_Wert.ContextMenuInt = Nothing
        Me.txtEingabeBemerkung_Wert.DisplayMember = ""
        Me.txtEingabeBemerkung_Wert.DisplayText = ""
        Me.txtEingabeBemerkung_Wert.DropDownWidth = 80
        Me.txtEingabeBemerkung_Wert.EingabeToolTip = ""
        Me.txtEingabeBemerkung_Wert.Einheit = "Label1"
        Me.txtEingabeBemerkung_Wert.EinheitWidth = 30
        Me.txtEingabeBemerkung_Wert.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtEingabeBemerkung_Wert.FileDialog_FilterIndex = 1
        Me.txtEingabeBemerkung_Wert.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtEingabeBemerkung_Wert.FileDialog_ShowNewFolderButton = True
        Me.txtEingabeBemerkung_Wert.ForeColor = System.Drawing.Color.Coral
        Me.txtEingabeBemerkung_Wert.IsButtonEnabled = True
        Me.txtEingabeBemerkung_Wert.IsButtonVisible = False
        Me.txtEingabeBemerkung_Wert.IsCheckForDistinctValues = True
        Me.txtEingabeBemerkung_Wert.IsCheckForListItems = False
        Me.txtEingabeBemerkung_Wert.IsDisableEvents = False
        Me.txtEingabeBemerkung_Wert.IsEinheitVisible = False
        Me.txtEingabeBemerkung_Wert.IsLabelBold = False
        Me.txtEingabeBemerkung_Wert.IsLabelVisible = True
        Me.txtEingabeBemerkung_Wert.IsMultiLine = True
        Me.txtEingabeBemerkung_Wert.IsReadOnly = False
        Me.txtEingabeBemerkung_Wert.IsShowActiveBackColor = False
        Me.txtEingabeBemerkung_Wert.IsShowReadOnlyBackColor = True
        Me.txtEingabeBemerkung_Wert.IsSorted = True
        Me.txtEingabeBemerkung_Wert.IsUseAdjustWidthComboBox = True
        Me.txtEingabeBemerkung_Wert.Label = "Wert"
        Me.txtEingabeBemerkung_Wert.LabelWidth = 120
        Me.txtEingabeBemerkung_Wert.Location = New System.Drawing.Point(8, 4)
        Me.txtEingabeBemerkung_Wert.MaxLength = 0
        Me.txtEingabeBemerkung_Wert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEingabeBemerkung_Wert.Name = "txtEingabeBemerkung_Wert"
        Me.txtEingabeBemerkung_Wert.OLEDBConnection = Nothing
        Me.txtEingabeBemerkung_Wert.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEingabeBemerkung_Wert.SelectOnFocus = True
        Me.txtEingabeBemerkung_Wert.SelectSQL = ""
        Me.txtEingabeBemerkung_Wert.Size = New System.Drawing.Size(210, 118)
        Me.txtEingabeBemerkung_Wert.TabIndex = 0
        Me.txtEingabeBemerkung_Wert.TagExt = Nothing
        Me.txtEingabeBemerkung_Wert.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEingabeBemerkung_Wert.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEingabeBemerkung_Wert.TextBackColor = System.Drawing.Color.White
        Me.txtEingabeBemerkung_Wert.TextBorderColor = Nothing
        Me.txtEingabeBemerkung_Wert.TextColor = System.Drawing.Color.Black
        Me.txtEingabeBemerkung_Wert.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEingabeBemerkung_Wert.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtEingabeBemerkung_Wert.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEingabeBemerkung_Wert.Value = ""
        Me.txtEingabeBemerkung_Wert.ValueMember = ""
        '
        'panGeprueft
        '
        Me.panGeprueft.Controls.Add(Me.txtGeprueft_GeprueftInfo)
        Me.panGeprueft.Controls.Add(Me.txtGeprueft_GeprueftDurch)
        Me.panGeprueft.Controls.Add(Me.txtGeprueft_GeprueftAm)
        Me.panGeprueft.Location = New System.Drawing.Point(17, 129)
        Me.panGeprueft.Name = "panGeprueft"
        Me.panGeprueft.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.panGeprueft.Size = New System.Drawing.Size(233, 91)
        Me.panGeprueft.TabIndex = 12
        Me.panGeprueft.Visible = False
        '
        'txtGeprueft_GeprueftInfo
        '
        Me.txtGeprueft_GeprueftInfo.AccessibleName = "Geprüft (Info)"
        Me.txtGeprueft_GeprueftInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGeprueft_GeprueftInfo.AllowedChars = ""
        Me.txtGeprueft_GeprueftInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeprueft_GeprueftInfo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGeprueft_GeprueftInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeprueft_GeprueftInfo.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGeprueft_GeprueftInfo.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGeprueft_GeprueftInfo.ButtonImageUser = Nothing
        Me.txtGeprueft_GeprueftInfo.ButtonTabStop = False
        Me.txtGeprueft_GeprueftInfo.ButtonToolTip = ""
        Me.txtGeprueft_GeprueftInfo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeprueft_GeprueftInfo.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGeprueft_GeprueftInfo.ContextMenuInt = Nothing
        Me.txtGeprueft_GeprueftInfo.DisplayMember = ""
        Me.txtGeprueft_GeprueftInfo.DisplayText = ""
        Me.txtGeprueft_GeprueftInfo.DropDownWidth = 80
        Me.txtGeprueft_GeprueftInfo.EingabeToolTip = ""
        Me.txtGeprueft_GeprueftInfo.Einheit = "Label1"
        Me.txtGeprueft_GeprueftInfo.EinheitWidth = 30
        Me.txtGeprueft_GeprueftInfo.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGeprueft_GeprueftInfo.FileDialog_FilterIndex = 1
        Me.txtGeprueft_GeprueftInfo.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGeprueft_GeprueftInfo.FileDialog_ShowNewFolderButton = True
        Me.txtGeprueft_GeprueftInfo.ForeColor = System.Drawing.Color.Coral
        Me.txtGeprueft_GeprueftInfo.IsButtonEnabled = True
        Me.txtGeprueft_GeprueftInfo.IsButtonVisible = False
        Me.txtGeprueft_GeprueftInfo.IsCheckForDistinctValues = True
        Me.txtGeprueft_GeprueftInfo.IsCheckForListItems = False
        Me.txtGeprueft_GeprueftInfo.IsDisableEvents = False
        Me.txtGeprueft_GeprueftInfo.IsEinheitVisible = False
        Me.txtGeprueft_GeprueftInfo.IsLabelBold = False
        Me.txtGeprueft_GeprueftInfo.IsLabelVisible = True
        Me.txtGeprueft_GeprueftInfo.IsMultiLine = True
        Me.txtGeprueft_GeprueftInfo.IsReadOnly = False
        Me.txtGeprueft_GeprueftInfo.IsShowActiveBackColor = False
        Me.txtGeprueft_GeprueftInfo.IsShowReadOnlyBackColor = True
        Me.txtGeprueft_GeprueftInfo.IsSorted = True
        Me.txtGeprueft_GeprueftInfo.IsUseAdjustWidthComboBox = True
        Me.txtGeprueft_GeprueftInfo.Label = "Geprüft (Info)"
        Me.txtGeprueft_GeprueftInfo.LabelWidth = 120
        Me.txtGeprueft_GeprueftInfo.Location = New System.Drawing.Point(8, 59)
        Me.txtGeprueft_GeprueftInfo.MaxLength = 0
        Me.txtGeprueft_GeprueftInfo.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeprueft_GeprueftInfo.Name = "txtGeprueft_GeprueftInfo"
        Me.txtGeprueft_GeprueftInfo.OLEDBConnection = Nothing
        Me.txtGeprueft_GeprueftInfo.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGeprueft_GeprueftInfo.SelectOnFocus = True
        Me.txtGeprueft_GeprueftInfo.SelectSQL = ""
        Me.txtGeprueft_GeprueftInfo.Size = New System.Drawing.Size(210, 22)
        Me.txtGeprueft_GeprueftInfo.TabIndex = 3
        Me.txtGeprueft_GeprueftInfo.TagExt = Nothing
        Me.txtGeprueft_GeprueftInfo.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeprueft_GeprueftInfo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGeprueft_GeprueftInfo.TextBackColor = System.Drawing.Color.White
        Me.txtGeprueft_GeprueftInfo.TextBorderColor = Nothing
        Me.txtGeprueft_GeprueftInfo.TextColor = System.Drawing.Color.Black
        Me.txtGeprueft_GeprueftInfo.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeprueft_GeprueftInfo.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeprueft_GeprueftInfo.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGeprueft_GeprueftInfo.Value = ""
        Me.txtGeprueft_GeprueftInfo.ValueMember = ""
        '
        'txtGeprueft_GeprueftDurch
        '
        Me.txtGeprueft_GeprueftDurch.AccessibleName = "Geprüft von"
        Me.txtGeprueft_GeprueftDurch.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtGeprueft_GeprueftDurch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeprueft_GeprueftDurch.ButtonTabStop = False
        Me.txtGeprueft_GeprueftDurch.ButtonToolTip = ""
        Me.txtGeprueft_GeprueftDurch.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeprueft_GeprueftDurch.DataFilter = ""
        Me.txtGeprueft_GeprueftDurch.DataTable = Nothing
        Me.txtGeprueft_GeprueftDurch.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Value
        Me.txtGeprueft_GeprueftDurch.DisplayMember = ""
        Me.txtGeprueft_GeprueftDurch.ExcludeSearchColumns = CType(resources.GetObject("txtGeprueft_GeprueftDurch.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeprueft_GeprueftDurch.InfoText = ""
        Me.txtGeprueft_GeprueftDurch.IsButtonEnabled = True
        Me.txtGeprueft_GeprueftDurch.IsClosePopupIfNone = True
        Me.txtGeprueft_GeprueftDurch.IsLabelBold = False
        Me.txtGeprueft_GeprueftDurch.IsLabelVisible = True
        Me.txtGeprueft_GeprueftDurch.IsOpenPopupIfNone = True
        Me.txtGeprueft_GeprueftDurch.IsReadOnly = False
        Me.txtGeprueft_GeprueftDurch.IsResetTextOnValidate = True
        Me.txtGeprueft_GeprueftDurch.IsShowActiveBackColor = False
        Me.txtGeprueft_GeprueftDurch.IsShowAllIfNone = True
        Me.txtGeprueft_GeprueftDurch.IsShowAllIfOnlyOneLeft = False
        Me.txtGeprueft_GeprueftDurch.IsShowInfoTextTooltip = False
        Me.txtGeprueft_GeprueftDurch.IsShowListToolTips = True
        Me.txtGeprueft_GeprueftDurch.IsShowReadOnlyBackColor = True
        Me.txtGeprueft_GeprueftDurch.IsSorted = True
        Me.txtGeprueft_GeprueftDurch.Label = "Geprüft von"
        Me.txtGeprueft_GeprueftDurch.LabelWidth = 120
        Me.txtGeprueft_GeprueftDurch.ListTimerInterval = 400
        Me.txtGeprueft_GeprueftDurch.ListToolTipsDelay = 1000
        Me.txtGeprueft_GeprueftDurch.ListToolTipsPositionDelta_X = 10
        Me.txtGeprueft_GeprueftDurch.ListToolTipsPositionDelta_Y = 24
        Me.txtGeprueft_GeprueftDurch.Location = New System.Drawing.Point(8, 32)
        Me.txtGeprueft_GeprueftDurch.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeprueft_GeprueftDurch.Name = "txtGeprueft_GeprueftDurch"
        Me.txtGeprueft_GeprueftDurch.OnlySearchColumns = CType(resources.GetObject("txtGeprueft_GeprueftDurch.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeprueft_GeprueftDurch.OwnerForm = Nothing
        Me.txtGeprueft_GeprueftDurch.PopupMinimumWidth = 400
        Me.txtGeprueft_GeprueftDurch.SearchInText = True
        Me.txtGeprueft_GeprueftDurch.SearchInValueMember = True
        Me.txtGeprueft_GeprueftDurch.SearchOnlyDisplayMember = False
        Me.txtGeprueft_GeprueftDurch.SelectOnFocus = True
        Me.txtGeprueft_GeprueftDurch.Size = New System.Drawing.Size(210, 21)
        Me.txtGeprueft_GeprueftDurch.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtGeprueft_GeprueftDurch.SortedColumn = ""
        Me.txtGeprueft_GeprueftDurch.TabIndex = 2
        Me.txtGeprueft_GeprueftDurch.TagExt = Nothing
        Me.txtGeprueft_GeprueftDurch.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeprueft_GeprueftDurch.TextBackColor = System.Drawing.Color.White
        Me.txtGeprueft_GeprueftDurch.TextBorderColor = Nothing
        Me.txtGeprueft_GeprueftDurch.TextColor = System.Drawing.Color.Black
        Me.txtGeprueft_GeprueftDurch.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeprueft_GeprueftDurch.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeprueft_GeprueftDurch.Ticks = CType(0, Long)
        Me.txtGeprueft_GeprueftDurch.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Text
        Me.txtGeprueft_GeprueftDurch.Value = ""
        Me.txtGeprueft_GeprueftDurch.ValueMember = ""
        Me.txtGeprueft_GeprueftDurch.VisibleColumns = CType(resources.GetObject("txtGeprueft_GeprueftDurch.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeprueft_GeprueftDurch.WatermarkText = ""
        '
        'txtGeprueft_GeprueftAm
        '
        Me.txtGeprueft_GeprueftAm.AccessibleName = "Geprüft am"
        Me.txtGeprueft_GeprueftAm.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGeprueft_GeprueftAm.AllowedChars = "1234567890."
        Me.txtGeprueft_GeprueftAm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeprueft_GeprueftAm.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGeprueft_GeprueftAm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeprueft_GeprueftAm.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGeprueft_GeprueftAm.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGeprueft_GeprueftAm.ButtonImageUser = Nothing
        Me.txtGeprueft_GeprueftAm.ButtonTabStop = False
        Me.txtGeprueft_GeprueftAm.ButtonToolTip = ""
        Me.txtGeprueft_GeprueftAm.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeprueft_GeprueftAm.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGeprueft_GeprueftAm.ContextMenuInt = Nothing
        Me.txtGeprueft_GeprueftAm.DisplayMember = ""
        Me.txtGeprueft_GeprueftAm.DisplayText = ""
        Me.txtGeprueft_GeprueftAm.DropDownWidth = 80
        Me.txtGeprueft_GeprueftAm.EingabeToolTip = ""
        Me.txtGeprueft_GeprueftAm.Einheit = "Label1"
        Me.txtGeprueft_GeprueftAm.EinheitWidth = 30
        Me.txtGeprueft_GeprueftAm.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGeprueft_GeprueftAm.FileDialog_FilterIndex = 1
        Me.txtGeprueft_GeprueftAm.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGeprueft_GeprueftAm.FileDialog_ShowNewFolderButton = True
        Me.txtGeprueft_GeprueftAm.ForeColor = System.Drawing.Color.Coral
        Me.txtGeprueft_GeprueftAm.IsButtonEnabled = True
        Me.txtGeprueft_GeprueftAm.IsButtonVisible = True
        Me.txtGeprueft_GeprueftAm.IsCheckForDistinctValues = True
        Me.txtGeprueft_GeprueftAm.IsCheckForListItems = False
        Me.txtGeprueft_GeprueftAm.IsDisableEvents = False
        Me.txtGeprueft_GeprueftAm.IsEinheitVisible = False
        Me.txtGeprueft_GeprueftAm.IsLabelBold = False
        Me.txtGeprueft_GeprueftAm.IsLabelVisible = True
        Me.txtGeprueft_GeprueftAm.IsMultiLine = True
        Me.txtGeprueft_GeprueftAm.IsReadOnly = False
        Me.txtGeprueft_GeprueftAm.IsShowActiveBackColor = False
        Me.txtGeprueft_GeprueftAm.IsShowReadOnlyBackColor = True
        Me.txtGeprueft_GeprueftAm.IsSorted = True
        Me.txtGeprueft_GeprueftAm.IsUseAdjustWidthComboBox = True
        Me.txtGeprueft_GeprueftAm.Label = "Geprüft am"
        Me.txtGeprueft_GeprueftAm.LabelWidth = 120
        Me.txtGeprueft_GeprueftAm.Location = New System.Drawing.Point(8, 4)
        Me.txtGeprueft_GeprueftAm.MaxLength = 10
        Me.txtGeprueft_GeprueftAm.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeprueft_GeprueftAm.Name = "txtGeprueft_GeprueftAm"
        Me.txtGeprueft_GeprueftAm.OLEDBConnection = Nothing
        Me.txtGeprueft_GeprueftAm.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGeprueft_GeprueftAm.SelectOnFocus = True
        Me.txtGeprueft_GeprueftAm.SelectSQL = ""
        Me.txtGeprueft_GeprueftAm.Size = New System.Drawing.Size(210, 22)
        Me.txtGeprueft_GeprueftAm.TabIndex = 1
        Me.txtGeprueft_GeprueftAm.TagExt = Nothing
        Me.txtGeprueft_GeprueftAm.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeprueft_GeprueftAm.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGeprueft_GeprueftAm.TextBackColor = System.Drawing.Color.White
        Me.txtGeprueft_GeprueftAm.TextBorderColor = Nothing
        Me.txtGeprueft_GeprueftAm.TextColor = System.Drawing.Color.Black
        Me.txtGeprueft_GeprueftAm.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeprueft_GeprueftAm.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeprueft_GeprueftAm.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGeprueft_GeprueftAm.Value = ""
        Me.txtGeprueft_GeprueftAm.ValueMember = ""
        '
        'panEingabe
        '
        Me.panEingabe.Controls.Add(Me.cmdEingabe_SpecialFunction)
        Me.panEingabe.Controls.Add(Me.txtEingabe_Wert)
        Me.panEingabe.Location = New System.Drawing.Point(269, 54)
        Me.panEingabe.Name = "panEingabe"
        Me.panEingabe.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.panEingabe.Size = New System.Drawing.Size(233, 69)
        Me.panEingabe.TabIndex = 12
        Me.panEingabe.Visible = False
        '
        'cmdEingabe_SpecialFunction
        '
        Me.cmdEingabe_SpecialFunction.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEingabe_SpecialFunction.Location = New System.Drawing.Point(9, 31)
        Me.cmdEingabe_SpecialFunction.Name = "cmdEingabe_SpecialFunction"
        Me.cmdEingabe_SpecialFunction.Size = New System.Drawing.Size(209, 25)
        Me.cmdEingabe_SpecialFunction.TabIndex = 1
        Me.cmdEingabe_SpecialFunction.Values.Text = "Sonderfunktion"
        Me.cmdEingabe_SpecialFunction.Visible = False
        '
        'txtEingabe_Wert
        '
        Me.txtEingabe_Wert.AccessibleName = "Wert"
        Me.txtEingabe_Wert.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtEingabe_Wert.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz-_1234567890"
        Me.txtEingabe_Wert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEingabe_Wert.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEingabe_Wert.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEingabe_Wert.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEingabe_Wert.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEingabe_Wert.ButtonImageUser = Nothing
        Me.txtEingabe_Wert.ButtonTabStop = False
        Me.txtEingabe_Wert.ButtonToolTip = ""
        Me.txtEingabe_Wert.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEingabe_Wert.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtEingabe_Wert.ContextMenuInt = Nothing
        Me.txtEingabe_Wert.DisplayMember = ""
        Me.txtEingabe_Wert.DisplayText = ""
        Me.txtEingabe_Wert.DropDownWidth = 80
        Me.txtEingabe_Wert.EingabeToolTip = ""
        Me.txtEingabe_Wert.Einheit = "Label1"
        Me.txtEingabe_Wert.EinheitWidth = 30
        Me.txtEingabe_Wert.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtEingabe_Wert.FileDialog_FilterIndex = 1
        Me.txtEingabe_Wert.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtEingabe_Wert.FileDialog_ShowNewFolderButton = True
        Me.txtEingabe_Wert.ForeColor = System.Drawing.Color.Coral
        Me.txtEingabe_Wert.IsButtonEnabled = True
        Me.txtEingabe_Wert.IsButtonVisible = False
        Me.txtEingabe_Wert.IsCheckForDistinctValues = True
        Me.txtEingabe_Wert.IsCheckForListItems = False
        Me.txtEingabe_Wert.IsDisableEvents = False
        Me.txtEingabe_Wert.IsEinheitVisible = False
        Me.txtEingabe_Wert.IsLabelBold = False
        Me.txtEingabe_Wert.IsLabelVisible = True
        Me.txtEingabe_Wert.IsMultiLine = False
        Me.txtEingabe_Wert.IsReadOnly = False
        Me.txtEingabe_Wert.IsShowActiveBackColor = False
        Me.txtEingabe_Wert.IsShowReadOnlyBackColor = True
        Me.txtEingabe_Wert.IsSorted = True
        Me.txtEingabe_Wert.IsUseAdjustWidthComboBox = True
        Me.txtEingabe_Wert.Label = "Wert"
        Me.txtEingabe_Wert.LabelWidth = 120
        Me.txtEingabe_Wert.Location = New System.Drawing.Point(8, 4)
        Me.txtEingabe_Wert.MaxLength = 0
        Me.txtEingabe_Wert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEingabe_Wert.Name = "txtEingabe_Wert"
        Me.txtEingabe_Wert.OLEDBConnection = Nothing
        Me.txtEingabe_Wert.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEingabe_Wert.SelectOnFocus = True
        Me.txtEingabe_Wert.SelectSQL = ""
        Me.txtEingabe_Wert.Size = New System.Drawing.Size(210, 21)
        Me.txtEingabe_Wert.TabIndex = 0
        Me.txtEingabe_Wert.TagExt = Nothing
        Me.txtEingabe_Wert.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEingabe_Wert.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEingabe_Wert.TextBackColor = System.Drawing.Color.White
        Me.txtEingabe_Wert.TextBorderColor = Nothing
        Me.txtEingabe_Wert.TextColor = System.Drawing.Color.Black
        Me.txtEingabe_Wert.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEingabe_Wert.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtEingabe_Wert.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEingabe_Wert.Value = ""
        Me.txtEingabe_Wert.ValueMember = ""
        '
        'panFilterTextBox
        '
        Me.panFilterTextBox.Controls.Add(Me.cmdFilterTextBox_SpecialFunction)
        Me.panFilterTextBox.Controls.Add(Me.txtFilterTextBox_Wert)
        Me.panFilterTextBox.Location = New System.Drawing.Point(17, 54)
        Me.panFilterTextBox.Name = "panFilterTextBox"
        Me.panFilterTextBox.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.panFilterTextBox.Size = New System.Drawing.Size(233, 69)
        Me.panFilterTextBox.TabIndex = 11
        Me.panFilterTextBox.Visible = False
        '
        'cmdFilterTextBox_SpecialFunction
        '
        Me.cmdFilterTextBox_SpecialFunction.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFilterTextBox_SpecialFunction.Location = New System.Drawing.Point(9, 29)
        Me.cmdFilterTextBox_SpecialFunction.Name = "cmdFilterTextBox_SpecialFunction"
        Me.cmdFilterTextBox_SpecialFunction.Size = New System.Drawing.Size(209, 25)
        Me.cmdFilterTextBox_SpecialFunction.TabIndex = 1
        Me.cmdFilterTextBox_SpecialFunction.Values.Text = "Sonderfunktion"
        Me.cmdFilterTextBox_SpecialFunction.Visible = False
        '
        'txtFilterTextBox_Wert
        '
        Me.txtFilterTextBox_Wert.AccessibleName = "Wert"
        Me.txtFilterTextBox_Wert.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtFilterTextBox_Wert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilterTextBox_Wert.ButtonTabStop = False
        Me.txtFilterTextBox_Wert.ButtonToolTip = ""
        Me.txtFilterTextBox_Wert.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFilterTextBox_Wert.DataFilter = ""
        Me.txtFilterTextBox_Wert.DataTable = Nothing
        Me.txtFilterTextBox_Wert.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Value
        Me.txtFilterTextBox_Wert.DisplayMember = ""
        Me.txtFilterTextBox_Wert.ExcludeSearchColumns = CType(resources.GetObject("txtFilterTextBox_Wert.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFilterTextBox_Wert.InfoText = ""
        Me.txtFilterTextBox_Wert.IsButtonEnabled = True
        Me.txtFilterTextBox_Wert.IsClosePopupIfNone = True
        Me.txtFilterTextBox_Wert.IsLabelBold = False
        Me.txtFilterTextBox_Wert.IsLabelVisible = True
        Me.txtFilterTextBox_Wert.IsOpenPopupIfNone = True
        Me.txtFilterTextBox_Wert.IsReadOnly = False
        Me.txtFilterTextBox_Wert.IsResetTextOnValidate = True
        Me.txtFilterTextBox_Wert.IsShowActiveBackColor = False
        Me.txtFilterTextBox_Wert.IsShowAllIfNone = True
        Me.txtFilterTextBox_Wert.IsShowAllIfOnlyOneLeft = False
        Me.txtFilterTextBox_Wert.IsShowInfoTextTooltip = False
        Me.txtFilterTextBox_Wert.IsShowListToolTips = True
        Me.txtFilterTextBox_Wert.IsShowReadOnlyBackColor = True
        Me.txtFilterTextBox_Wert.IsSorted = True
        Me.txtFilterTextBox_Wert.Label = "Wert"
        Me.txtFilterTextBox_Wert.LabelWidth = 120
        Me.txtFilterTextBox_Wert.ListTimerInterval = 400
        Me.txtFilterTextBox_Wert.ListToolTipsDelay = 1000
        Me.txtFilterTextBox_Wert.ListToolTipsPositionDelta_X = 10
        Me.txtFilterTextBox_Wert.ListToolTipsPositionDelta_Y = 24
        Me.txtFilterTextBox_Wert.Location = New System.Drawing.Point(8, 4)
        Me.txtFilterTextBox_Wert.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFilterTextBox_Wert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFilterTextBox_Wert.Name = "txtFilterTextBox_Wert"
        Me.txtFilterTextBox_Wert.OnlySearchColumns = CType(resources.GetObject("txtFilterTextBox_Wert.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFilterTextBox_Wert.OwnerForm = Nothing
        Me.txtFilterTextBox_Wert.PopupMinimumWidth = 400
        Me.txtFilterTextBox_Wert.SearchInText = True
        Me.txtFilterTextBox_Wert.SearchInValueMember = True
        Me.txtFilterTextBox_Wert.SearchOnlyDisplayMember = False
        Me.txtFilterTextBox_Wert.SelectOnFocus = True
        Me.txtFilterTextBox_Wert.Size = New System.Drawing.Size(210, 21)
        Me.txtFilterTextBox_Wert.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtFilterTextBox_Wert.SortedColumn = ""
        Me.txtFilterTextBox_Wert.TabIndex = 0
        Me.txtFilterTextBox_Wert.TagExt = Nothing
        Me.txtFilterTextBox_Wert.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFilterTextBox_Wert.TextBackColor = System.Drawing.Color.White
        Me.txtFilterTextBox_Wert.TextBorderColor = Nothing
        Me.txtFilterTextBox_Wert.TextColor = System.Drawing.Color.Black
        Me.txtFilterTextBox_Wert.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFilterTextBox_Wert.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFilterTextBox_Wert.Ticks = CType(0, Long)
        Me.txtFilterTextBox_Wert.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Text
        Me.txtFilterTextBox_Wert.Value = ""
        Me.txtFilterTextBox_Wert.ValueMember = ""
        Me.txtFilterTextBox_Wert.VisibleColumns = CType(resources.GetObject("txtFilterTextBox_Wert.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtFilterTextBox_Wert.WatermarkText = ""
        '
        'panFeld
        '
        Me.panFeld.Controls.Add(Me.cboField)
        Me.panFeld.Dock = System.Windows.Forms.DockStyle.Top
        Me.panFeld.Location = New System.Drawing.Point(0, 0)
        Me.panFeld.Name = "panFeld"
        Me.panFeld.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.panFeld.Size = New System.Drawing.Size(578, 32)
        Me.panFeld.TabIndex = 10
        '
        'cboField
        '
        Me.cboField.AccessibleName = "Feld"
        Me.cboField.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboField.AllowedChars = ""
        Me.cboField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboField.BackGroundColor = System.Drawing.Color.Empty
        Me.cboField.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboField.ButtonImageUser = Nothing
        Me.cboField.ButtonTabStop = False
        Me.cboField.ButtonToolTip = ""
        Me.cboField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboField.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboField.ContextMenuInt = Nothing
        Me.cboField.DisplayMember = ""
        Me.cboField.DisplayText = ""
        Me.cboField.DropDownWidth = 80
        Me.cboField.EingabeToolTip = ""
        Me.cboField.Einheit = "Label1"
        Me.cboField.EinheitWidth = 30
        Me.cboField.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboField.FileDialog_FilterIndex = 1
        Me.cboField.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboField.FileDialog_ShowNewFolderButton = True
        Me.cboField.ForeColor = System.Drawing.Color.Coral
        Me.cboField.IsButtonEnabled = True
        Me.cboField.IsButtonVisible = False
        Me.cboField.IsCheckForDistinctValues = True
        Me.cboField.IsCheckForListItems = False
        Me.cboField.IsDisableEvents = False
        Me.cboField.IsEinheitVisible = False
        Me.cboField.IsLabelBold = False
        Me.cboField.IsLabelVisible = True
        Me.cboField.IsMultiLine = False
        Me.cboField.IsReadOnly = False
        Me.cboField.IsShowActiveBackColor = False
        Me.cboField.IsShowReadOnlyBackColor = True
        Me.cboField.IsSorted = True
        Me.cboField.IsUseAdjustWidthComboBox = True
        Me.cboField.Label = "Feld"
        Me.cboField.LabelWidth = 120
        Me.cboField.Location = New System.Drawing.Point(8, 11)
        Me.cboField.MaxLength = 0
        Me.cboField.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboField.Name = "cboField"
        Me.cboField.OLEDBConnection = Nothing
        Me.cboField.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboField.SelectOnFocus = True
        Me.cboField.SelectSQL = ""
        Me.cboField.Size = New System.Drawing.Size(555, 21)
        Me.cboField.TabIndex = 3
        Me.cboField.TagExt = Nothing
        Me.cboField.TextActiveBackColor = System.Drawing.Color.White
        Me.cboField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboField.TextBackColor = System.Drawing.Color.White
        Me.cboField.TextBorderColor = Nothing
        Me.cboField.TextColor = System.Drawing.Color.Black
        Me.cboField.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboField.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboField.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboField.Value = ""
        Me.cboField.ValueMember = ""
        '
        'cmdStart
        '
        Me.cmdStart.Location = New System.Drawing.Point(354, 384)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(209, 25)
        Me.cmdStart.TabIndex = 7
        Me.cmdStart.Values.Text = "Verarbeitung starten"
        '
        'Page_Result
        '
        Me.Page_Result.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Result.CancelOverFinish = False
        Me.Page_Result.Controls.Add(Me.Panel_Result)
        Me.Page_Result.Description = "Legen Sie fest, an welchem Ort weitere abhängige Objekte erhalten bleiben sollen" &
    "."
        Me.Page_Result.FullPage = False
        Me.Page_Result.HelpEnabled = False
        Me.Page_Result.HelpVisible = False
        Me.Page_Result.LayoutName = "Card3"
        Me.Page_Result.Location = New System.Drawing.Point(0, 0)
        Me.Page_Result.Name = "Page_Result"
        Me.Page_Result.NextEnabled = False
        Me.Page_Result.NextPage = Nothing
        Me.Page_Result.PreviousPage = Nothing
        Me.Page_Result.Size = New System.Drawing.Size(604, 460)
        Me.Page_Result.TabIndex = 0
        Me.Page_Result.Title = "Ort archivieren"
        '
        'Panel_Result
        '
        Me.Panel_Result.Controls.Add(Me.grp_Result)
        Me.Panel_Result.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Result.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Result.Name = "Panel_Result"
        Me.Panel_Result.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.Panel_Result.Size = New System.Drawing.Size(604, 460)
        Me.Panel_Result.TabIndex = 3
        '
        'grp_Result
        '
        Me.grp_Result.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Result.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Result.HeaderVisibleSecondary = False
        Me.grp_Result.Location = New System.Drawing.Point(12, 6)
        Me.grp_Result.Name = "grp_Result"
        '
        'grp_Result.Panel
        '
        Me.grp_Result.Panel.Controls.Add(Me.cmdCancel)
        Me.grp_Result.Panel.Controls.Add(Me.Progress)
        Me.grp_Result.Panel.Controls.Add(Me.lstResults)
        Me.grp_Result.Size = New System.Drawing.Size(580, 451)
        Me.grp_Result.TabIndex = 3
        Me.grp_Result.ValuesPrimary.Heading = "Archivierungsoptionen festlegen"
        Me.grp_Result.ValuesPrimary.Image = Nothing
        '
        'cmdCancel
        '
        Me.cmdCancel.Enabled = False
        Me.cmdCancel.Location = New System.Drawing.Point(445, 393)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(119, 23)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Values.Text = "Abbrechen"
        '
        'Progress
        '
        Me.Progress.Location = New System.Drawing.Point(12, 393)
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(427, 23)
        Me.Progress.TabIndex = 1
        '
        'lstResults
        '
        Me.lstResults.Location = New System.Drawing.Point(12, 15)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(552, 372)
        Me.lstResults.TabIndex = 0
        '
        'frmAssiBeobachtungenEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(604, 571)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = cErrorModul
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
        CType(Me.Page_Datenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Datenquelle.ResumeLayout(False)
        CType(Me.Panel_Datenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Datenquelle.ResumeLayout(False)
        CType(Me.grp_Datenquelle.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Datenquelle.Panel.ResumeLayout(False)
        Me.grp_Datenquelle.Panel.PerformLayout()
        CType(Me.grp_Datenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Datenquelle.ResumeLayout(False)
        CType(Me.Page_NewData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_NewData.ResumeLayout(False)
        CType(Me.Panel_NewData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_NewData.ResumeLayout(False)
        CType(Me.grp_NewData.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_NewData.Panel.ResumeLayout(False)
        CType(Me.grp_NewData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_NewData.ResumeLayout(False)
        CType(Me.panStatusError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panStatusError.ResumeLayout(False)
        CType(Me.panFundpunkt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panFundpunkt.ResumeLayout(False)
        CType(Me.panEingabeBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panEingabeBemerkung.ResumeLayout(False)
        CType(Me.panGeprueft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panGeprueft.ResumeLayout(False)
        CType(Me.panEingabe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panEingabe.ResumeLayout(False)
        CType(Me.panFilterTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panFilterTextBox.ResumeLayout(False)
        CType(Me.panFeld, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panFeld.ResumeLayout(False)
        CType(Me.Page_Result, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Result.ResumeLayout(False)
        CType(Me.Panel_Result, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Result.ResumeLayout(False)
        CType(Me.grp_Result.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Result.Panel.ResumeLayout(False)
        CType(Me.grp_Result, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Result.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
