Partial Class frmAssiInitDataBase
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiInitDataBase))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_SelectDataBase = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.panSelectDataBase = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpSelectDataBase = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.lstDataBases = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        Me.Page_SummaryDB = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.panSummaryDB = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpSummaryDB = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtDataBase = New NORNERIO.Standard.Controls.Eingabe()
        Me.GridGrouping = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.Page_Optionen = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.panOptionen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpOptionen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkUseUserSQLFromDataBase = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtStammdatenFile = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkAktivateUserManagement = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseUserFromDataBase = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkImportStammdatenFromFile = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkClearDokumentsDataBase = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_Summary = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.panSummary = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cmdInitDataBase = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.grpSummary = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.lstWorkItems = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.Page_Result = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.panResult = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpResult = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.lblProgress = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lstResults = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.Progress = New System.Windows.Forms.ProgressBar()
        Me.chkClearDokuments = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_SelectDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_SelectDataBase.SuspendLayout()
        CType(Me.panSelectDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSelectDataBase.SuspendLayout()
        CType(Me.grpSelectDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSelectDataBase.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSelectDataBase.Panel.SuspendLayout()
        Me.grpSelectDataBase.SuspendLayout()
        CType(Me.Page_SummaryDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_SummaryDB.SuspendLayout()
        CType(Me.panSummaryDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSummaryDB.SuspendLayout()
        CType(Me.grpSummaryDB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSummaryDB.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSummaryDB.Panel.SuspendLayout()
        Me.grpSummaryDB.SuspendLayout()
        CType(Me.GridGrouping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page_Optionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Optionen.SuspendLayout()
        CType(Me.panOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOptionen.SuspendLayout()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptionen.Panel.SuspendLayout()
        Me.grpOptionen.SuspendLayout()
        CType(Me.Page_Summary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Summary.SuspendLayout()
        CType(Me.panSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSummary.SuspendLayout()
        CType(Me.grpSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSummary.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSummary.Panel.SuspendLayout()
        Me.grpSummary.SuspendLayout()
        CType(Me.Page_Result, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Result.SuspendLayout()
        CType(Me.panResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panResult.SuspendLayout()
        CType(Me.grpResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpResult.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpResult.Panel.SuspendLayout()
        Me.grpResult.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(318, 422)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(238, 422)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(473, 422)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(499, 403)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(393, 422)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Next >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_Optionen
        Me.WizardControl.Size = New System.Drawing.Size(553, 450)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_SelectDataBase, Me.Page_SummaryDB, Me.Page_Optionen, Me.Page_Summary, Me.Page_Result}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(482, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(553, 70)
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
        Me.WizardContainer.Controls.Add(Me.Page_SelectDataBase)
        Me.WizardContainer.Controls.Add(Me.Page_SummaryDB)
        Me.WizardContainer.Controls.Add(Me.Page_Optionen)
        Me.WizardContainer.Controls.Add(Me.Page_Summary)
        Me.WizardContainer.Controls.Add(Me.Page_Result)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(553, 339)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_SelectDataBase
        '
        Me.Page_SelectDataBase.BackEnabled = False
        Me.Page_SelectDataBase.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_SelectDataBase.CancelOverFinish = False
        Me.Page_SelectDataBase.Controls.Add(Me.panSelectDataBase)
        Me.Page_SelectDataBase.Description = "This is the description of the Wizard Page"
        Me.Page_SelectDataBase.FinishEnabled = False
        Me.Page_SelectDataBase.FullPage = False
        Me.Page_SelectDataBase.HelpVisible = False
        Me.Page_SelectDataBase.LayoutName = "Card1"
        Me.Page_SelectDataBase.Location = New System.Drawing.Point(0, 0)
        Me.Page_SelectDataBase.Name = "Page_SelectDataBase"
        Me.Page_SelectDataBase.NextPage = Nothing
        Me.Page_SelectDataBase.PreviousPage = Nothing
        Me.Page_SelectDataBase.Size = New System.Drawing.Size(553, 339)
        Me.Page_SelectDataBase.TabIndex = 0
        Me.Page_SelectDataBase.Title = "Page Title"
        '
        'panSelectDataBase
        '
        Me.panSelectDataBase.Controls.Add(Me.grpSelectDataBase)
        Me.panSelectDataBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSelectDataBase.Location = New System.Drawing.Point(0, 0)
        Me.panSelectDataBase.Name = "panSelectDataBase"
        Me.panSelectDataBase.Padding = New System.Windows.Forms.Padding(10)
        Me.panSelectDataBase.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panSelectDataBase.Size = New System.Drawing.Size(553, 339)
        Me.panSelectDataBase.TabIndex = 6
        '
        'grpSelectDataBase
        '
        Me.grpSelectDataBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSelectDataBase.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpSelectDataBase.HeaderVisibleSecondary = False
        Me.grpSelectDataBase.Location = New System.Drawing.Point(10, 10)
        Me.grpSelectDataBase.Name = "grpSelectDataBase"
        '
        'grpSelectDataBase.Panel
        '
        Me.grpSelectDataBase.Panel.Controls.Add(Me.lstDataBases)
        Me.grpSelectDataBase.Panel.Padding = New System.Windows.Forms.Padding(5)
        Me.grpSelectDataBase.Size = New System.Drawing.Size(533, 319)
        Me.grpSelectDataBase.TabIndex = 5
        Me.grpSelectDataBase.ValuesPrimary.Heading = "Zu initialisierende Datenbanken festlegen"
        Me.grpSelectDataBase.ValuesPrimary.Image = Nothing
        '
        'lstDataBases
        '
        Me.lstDataBases.CheckOnClick = True
        Me.lstDataBases.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDataBases.Location = New System.Drawing.Point(5, 5)
        Me.lstDataBases.Name = "lstDataBases"
        Me.lstDataBases.Size = New System.Drawing.Size(521, 286)
        Me.lstDataBases.TabIndex = 1
        '
        'Page_SummaryDB
        '
        Me.Page_SummaryDB.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_SummaryDB.CancelOverFinish = False
        Me.Page_SummaryDB.Controls.Add(Me.panSummaryDB)
        Me.Page_SummaryDB.Description = "Der zu löschende Ort wird in der Datenbank verwendet." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wie möchten Sie vorgehen?"
        Me.Page_SummaryDB.FinishEnabled = False
        Me.Page_SummaryDB.FullPage = False
        Me.Page_SummaryDB.HelpEnabled = False
        Me.Page_SummaryDB.HelpVisible = False
        Me.Page_SummaryDB.LayoutName = "Card2"
        Me.Page_SummaryDB.Location = New System.Drawing.Point(0, 0)
        Me.Page_SummaryDB.Name = "Page_SummaryDB"
        Me.Page_SummaryDB.NextPage = Nothing
        Me.Page_SummaryDB.PreviousPage = Nothing
        Me.Page_SummaryDB.Size = New System.Drawing.Size(553, 339)
        Me.Page_SummaryDB.TabIndex = 0
        Me.Page_SummaryDB.Title = "Zu löschender Ort wird verwendet"
        '
        'panSummaryDB
        '
        Me.panSummaryDB.Controls.Add(Me.grpSummaryDB)
        Me.panSummaryDB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSummaryDB.Location = New System.Drawing.Point(0, 0)
        Me.panSummaryDB.Name = "panSummaryDB"
        Me.panSummaryDB.Padding = New System.Windows.Forms.Padding(10)
        Me.panSummaryDB.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panSummaryDB.Size = New System.Drawing.Size(553, 339)
        Me.panSummaryDB.TabIndex = 5
        '
        'grpSummaryDB
        '
        Me.grpSummaryDB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSummaryDB.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpSummaryDB.HeaderVisibleSecondary = False
        Me.grpSummaryDB.Location = New System.Drawing.Point(10, 10)
        Me.grpSummaryDB.Name = "grpSummaryDB"
        '
        'grpSummaryDB.Panel
        '
        Me.grpSummaryDB.Panel.Controls.Add(Me.txtDataBase)
        Me.grpSummaryDB.Panel.Controls.Add(Me.GridGrouping)
        Me.grpSummaryDB.Panel.Padding = New System.Windows.Forms.Padding(5)
        Me.grpSummaryDB.Size = New System.Drawing.Size(533, 319)
        Me.grpSummaryDB.TabIndex = 4
        Me.grpSummaryDB.ValuesPrimary.Heading = "Eigenschaften der zu initialisierenden Datenbank"
        Me.grpSummaryDB.ValuesPrimary.Image = Nothing
        '
        'txtDataBase
        '
        Me.txtDataBase.AccessibleName = ""
        Me.txtDataBase.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtDataBase.AllowedChars = ""
        Me.txtDataBase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataBase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDataBase.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDataBase.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDataBase.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDataBase.ButtonImageUser = Nothing
        Me.txtDataBase.ButtonTabStop = False
        Me.txtDataBase.ButtonToolTip = ""
        Me.txtDataBase.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDataBase.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDataBase.ContextMenuInt = Nothing
        Me.txtDataBase.DisplayMember = ""
        Me.txtDataBase.DisplayText = ""
        Me.txtDataBase.DropDownWidth = 80
        Me.txtDataBase.EingabeToolTip = ""
        Me.txtDataBase.Einheit = "Label1"
        Me.txtDataBase.EinheitWidth = 30
        Me.txtDataBase.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDataBase.FileDialog_FilterIndex = 1
        Me.txtDataBase.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDataBase.FileDialog_ShowNewFolderButton = True
        Me.txtDataBase.ForeColor = System.Drawing.Color.Coral
        Me.txtDataBase.IsButtonEnabled = True
        Me.txtDataBase.IsButtonVisible = False
        Me.txtDataBase.IsCheckForDistinctValues = True
        Me.txtDataBase.IsCheckForListItems = False
        Me.txtDataBase.IsDisableEvents = False
        Me.txtDataBase.IsEinheitVisible = False
        Me.txtDataBase.IsLabelBold = False
        Me.txtDataBase.IsLabelVisible = True
        Me.txtDataBase.IsMultiLine = False
        Me.txtDataBase.IsReadOnly = False
        Me.txtDataBase.IsShowActiveBackColor = False
        Me.txtDataBase.IsShowReadOnlyBackColor = True
        Me.txtDataBase.IsSorted = True
        Me.txtDataBase.IsUseAdjustWidthComboBox = True
        Me.txtDataBase.Label = ""
        Me.txtDataBase.LabelWidth = 0
        Me.txtDataBase.Location = New System.Drawing.Point(8, 8)
        Me.txtDataBase.MaxLength = 0
        Me.txtDataBase.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDataBase.Name = "txtDataBase"
        Me.txtDataBase.OLEDBConnection = Nothing
        Me.txtDataBase.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDataBase.SelectOnFocus = True
        Me.txtDataBase.SelectSQL = ""
        Me.txtDataBase.Size = New System.Drawing.Size(515, 21)
        Me.txtDataBase.TabIndex = 4
        Me.txtDataBase.TagExt = Nothing
        Me.txtDataBase.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDataBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDataBase.TextBackColor = System.Drawing.Color.White
        Me.txtDataBase.TextBorderColor = Nothing
        Me.txtDataBase.TextColor = System.Drawing.Color.Black
        Me.txtDataBase.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDataBase.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDataBase.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtDataBase.Value = ""
        Me.txtDataBase.ValueMember = ""
        '
        'GridGrouping
        '
        Me.GridGrouping.AllColumns = CType(resources.GetObject("GridGrouping.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGrouping.AllowDropDBFFiles = False
        Me.GridGrouping.AllowUserEditColumnPositions = True
        Me.GridGrouping.AllowUserResizeColumns = True
        Me.GridGrouping.AllowUserResizeRows = True
        Me.GridGrouping.AllwaysVisibleColumns = CType(resources.GetObject("GridGrouping.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGrouping.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGrouping.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGrouping.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridGrouping.AppTitle = ""
        Me.GridGrouping.BackColor = System.Drawing.SystemColors.Window
        Me.GridGrouping.ColumnCaptions = CType(resources.GetObject("GridGrouping.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGrouping.ColumnMinWidth = 80
        Me.GridGrouping.ExcludeColumns = CType(resources.GetObject("GridGrouping.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGrouping.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGrouping.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGrouping.InternContextmenuOnHeaders_Enabled = False
        Me.GridGrouping.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGrouping.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGrouping.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGrouping.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGrouping.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGrouping.IsCanEditCell = False
        Me.GridGrouping.IsReadOnly = False
        Me.GridGrouping.IsSetColumnsCaptions = True
        Me.GridGrouping.IsSetColumnsPosition = True
        Me.GridGrouping.IsSetColumnsWidth = True
        Me.GridGrouping.IsSetVisibleColumns = True
        Me.GridGrouping.IsShowFilterBar = False
        Me.GridGrouping.IsToolTipVisible = True
        Me.GridGrouping.IsUseAlternatingRowColor = True
        Me.GridGrouping.IsUseAutoColumnWidths = False
        Me.GridGrouping.IsUseGridLines = False
        Me.GridGrouping.IsUseInternColumnRemove = False
        Me.GridGrouping.IsUseInternColumnSelection = False
        Me.GridGrouping.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.GridGrouping.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGrouping.Location = New System.Drawing.Point(8, 35)
        Me.GridGrouping.MaxRowsFilterBar = 50000
        Me.GridGrouping.MultiSelect = True
        Me.GridGrouping.Name = "GridGrouping"
        Me.GridGrouping.RegistryName = ""
        Me.GridGrouping.RegistryType = ""
        Me.GridGrouping.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGrouping.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGrouping.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGrouping.Size = New System.Drawing.Size(515, 253)
        Me.GridGrouping.StandardColumns = CType(resources.GetObject("GridGrouping.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGrouping.TabIndex = 0
        Me.GridGrouping.Text = "GridGroupingEx1"
        Me.GridGrouping.TextColor = System.Drawing.Color.Black
        Me.GridGrouping.TopRowIndex = 2
        Me.GridGrouping.UseRightToLeftCompatibleTextBox = True
        Me.GridGrouping.VersionInfo = "1.0.5.961"
        '
        'Page_Optionen
        '
        Me.Page_Optionen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Optionen.CancelOverFinish = False
        Me.Page_Optionen.Controls.Add(Me.panOptionen)
        Me.Page_Optionen.Description = "This is the description of the Wizard Page"
        Me.Page_Optionen.FinishEnabled = False
        Me.Page_Optionen.FullPage = False
        Me.Page_Optionen.HelpVisible = False
        Me.Page_Optionen.LayoutName = "Card3"
        Me.Page_Optionen.Location = New System.Drawing.Point(0, 0)
        Me.Page_Optionen.Name = "Page_Optionen"
        Me.Page_Optionen.NextPage = Nothing
        Me.Page_Optionen.PreviousPage = Nothing
        Me.Page_Optionen.Size = New System.Drawing.Size(553, 339)
        Me.Page_Optionen.TabIndex = 1
        Me.Page_Optionen.Title = "Page Title"
        '
        'panOptionen
        '
        Me.panOptionen.Controls.Add(Me.grpOptionen)
        Me.panOptionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panOptionen.Location = New System.Drawing.Point(0, 0)
        Me.panOptionen.Name = "panOptionen"
        Me.panOptionen.Padding = New System.Windows.Forms.Padding(10)
        Me.panOptionen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panOptionen.Size = New System.Drawing.Size(553, 339)
        Me.panOptionen.TabIndex = 6
        '
        'grpOptionen
        '
        Me.grpOptionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOptionen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpOptionen.HeaderVisibleSecondary = False
        Me.grpOptionen.Location = New System.Drawing.Point(10, 10)
        Me.grpOptionen.Name = "grpOptionen"
        '
        'grpOptionen.Panel
        '
        Me.grpOptionen.Panel.Controls.Add(Me.chkClearDokuments)
        Me.grpOptionen.Panel.Controls.Add(Me.chkUseUserSQLFromDataBase)
        Me.grpOptionen.Panel.Controls.Add(Me.txtStammdatenFile)
        Me.grpOptionen.Panel.Controls.Add(Me.chkAktivateUserManagement)
        Me.grpOptionen.Panel.Controls.Add(Me.chkUseUserFromDataBase)
        Me.grpOptionen.Panel.Controls.Add(Me.chkImportStammdatenFromFile)
        Me.grpOptionen.Panel.Controls.Add(Me.chkClearDokumentsDataBase)
        Me.grpOptionen.Size = New System.Drawing.Size(533, 319)
        Me.grpOptionen.TabIndex = 6
        Me.grpOptionen.ValuesPrimary.Heading = "Weitere Optionen"
        Me.grpOptionen.ValuesPrimary.Image = Nothing
        '
        'chkUseUserSQLFromDataBase
        '
        Me.chkUseUserSQLFromDataBase.Checked = True
        Me.chkUseUserSQLFromDataBase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseUserSQLFromDataBase.Location = New System.Drawing.Point(14, 141)
        Me.chkUseUserSQLFromDataBase.Name = "chkUseUserSQLFromDataBase"
        Me.chkUseUserSQLFromDataBase.Size = New System.Drawing.Size(311, 20)
        Me.chkUseUserSQLFromDataBase.TabIndex = 5
        Me.chkUseUserSQLFromDataBase.Values.Text = "Benutzer-SQLs aus aktueller Datenbank übernehmen"
        '
        'txtStammdatenFile
        '
        Me.txtStammdatenFile.AccessibleName = "Importdatei"
        Me.txtStammdatenFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStammdatenFile.AllowedChars = ""
        Me.txtStammdatenFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStammdatenFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStammdatenFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStammdatenFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStammdatenFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStammdatenFile.ButtonImageUser = Nothing
        Me.txtStammdatenFile.ButtonTabStop = False
        Me.txtStammdatenFile.ButtonToolTip = ""
        Me.txtStammdatenFile.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStammdatenFile.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStammdatenFile.ContextMenuInt = Nothing
        Me.txtStammdatenFile.DisplayMember = ""
        Me.txtStammdatenFile.DisplayText = ""
        Me.txtStammdatenFile.DropDownWidth = 80
        Me.txtStammdatenFile.EingabeToolTip = ""
        Me.txtStammdatenFile.Einheit = "Label1"
        Me.txtStammdatenFile.EinheitWidth = 30
        Me.txtStammdatenFile.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStammdatenFile.FileDialog_FilterIndex = 1
        Me.txtStammdatenFile.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStammdatenFile.FileDialog_ShowNewFolderButton = True
        Me.txtStammdatenFile.ForeColor = System.Drawing.Color.Coral
        Me.txtStammdatenFile.IsButtonEnabled = True
        Me.txtStammdatenFile.IsButtonVisible = True
        Me.txtStammdatenFile.IsCheckForDistinctValues = True
        Me.txtStammdatenFile.IsCheckForListItems = False
        Me.txtStammdatenFile.IsDisableEvents = False
        Me.txtStammdatenFile.IsEinheitVisible = False
        Me.txtStammdatenFile.IsLabelBold = False
        Me.txtStammdatenFile.IsLabelVisible = False
        Me.txtStammdatenFile.IsMultiLine = False
        Me.txtStammdatenFile.IsReadOnly = True
        Me.txtStammdatenFile.IsShowActiveBackColor = False
        Me.txtStammdatenFile.IsShowReadOnlyBackColor = True
        Me.txtStammdatenFile.IsSorted = True
        Me.txtStammdatenFile.IsUseAdjustWidthComboBox = True
        Me.txtStammdatenFile.Label = "Importdatei"
        Me.txtStammdatenFile.LabelWidth = 100
        Me.txtStammdatenFile.Location = New System.Drawing.Point(32, 36)
        Me.txtStammdatenFile.MaxLength = 32767
        Me.txtStammdatenFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStammdatenFile.Name = "txtStammdatenFile"
        Me.txtStammdatenFile.OLEDBConnection = Nothing
        Me.txtStammdatenFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStammdatenFile.SelectOnFocus = True
        Me.txtStammdatenFile.SelectSQL = ""
        Me.txtStammdatenFile.Size = New System.Drawing.Size(486, 21)
        Me.txtStammdatenFile.TabIndex = 1
        Me.txtStammdatenFile.TagExt = Nothing
        Me.txtStammdatenFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStammdatenFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStammdatenFile.TextBackColor = System.Drawing.Color.White
        Me.txtStammdatenFile.TextBorderColor = Nothing
        Me.txtStammdatenFile.TextColor = System.Drawing.Color.Black
        Me.txtStammdatenFile.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStammdatenFile.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtStammdatenFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.FileOpen
        Me.txtStammdatenFile.Value = ""
        Me.txtStammdatenFile.ValueMember = ""
        '
        'chkAktivateUserManagement
        '
        Me.chkAktivateUserManagement.Checked = True
        Me.chkAktivateUserManagement.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAktivateUserManagement.Location = New System.Drawing.Point(14, 167)
        Me.chkAktivateUserManagement.Name = "chkAktivateUserManagement"
        Me.chkAktivateUserManagement.Size = New System.Drawing.Size(188, 20)
        Me.chkAktivateUserManagement.TabIndex = 6
        Me.chkAktivateUserManagement.Values.Text = "Benutzerverwaltung aktivieren"
        '
        'chkUseUserFromDataBase
        '
        Me.chkUseUserFromDataBase.Checked = True
        Me.chkUseUserFromDataBase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseUserFromDataBase.Location = New System.Drawing.Point(14, 115)
        Me.chkUseUserFromDataBase.Name = "chkUseUserFromDataBase"
        Me.chkUseUserFromDataBase.Size = New System.Drawing.Size(279, 20)
        Me.chkUseUserFromDataBase.TabIndex = 4
        Me.chkUseUserFromDataBase.Values.Text = "Benutzer aus aktueller Datenbank übernehmen"
        '
        'chkImportStammdatenFromFile
        '
        Me.chkImportStammdatenFromFile.Checked = True
        Me.chkImportStammdatenFromFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImportStammdatenFromFile.Location = New System.Drawing.Point(14, 10)
        Me.chkImportStammdatenFromFile.Name = "chkImportStammdatenFromFile"
        Me.chkImportStammdatenFromFile.Size = New System.Drawing.Size(214, 20)
        Me.chkImportStammdatenFromFile.TabIndex = 0
        Me.chkImportStammdatenFromFile.Values.Text = "Stammdaten aus Datei importieren"
        '
        'chkClearDokumentsDataBase
        '
        Me.chkClearDokumentsDataBase.Checked = True
        Me.chkClearDokumentsDataBase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkClearDokumentsDataBase.Location = New System.Drawing.Point(14, 63)
        Me.chkClearDokumentsDataBase.Name = "chkClearDokumentsDataBase"
        Me.chkClearDokumentsDataBase.Size = New System.Drawing.Size(403, 20)
        Me.chkClearDokumentsDataBase.TabIndex = 2
        Me.chkClearDokumentsDataBase.Values.Text = "Verzeichnis für Bilder- und Dokumente leeren (Datenbank-Parameter)"
        '
        'Page_Summary
        '
        Me.Page_Summary.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Summary.CancelOverFinish = False
        Me.Page_Summary.Controls.Add(Me.panSummary)
        Me.Page_Summary.Description = "This is the description of the Wizard Page"
        Me.Page_Summary.FinishEnabled = False
        Me.Page_Summary.FullPage = False
        Me.Page_Summary.HelpVisible = False
        Me.Page_Summary.LayoutName = "Card4"
        Me.Page_Summary.Location = New System.Drawing.Point(0, 0)
        Me.Page_Summary.Name = "Page_Summary"
        Me.Page_Summary.NextEnabled = False
        Me.Page_Summary.NextPage = Nothing
        Me.Page_Summary.PreviousPage = Nothing
        Me.Page_Summary.Size = New System.Drawing.Size(553, 339)
        Me.Page_Summary.TabIndex = 2
        Me.Page_Summary.Title = "Page Title"
        '
        'panSummary
        '
        Me.panSummary.Controls.Add(Me.cmdInitDataBase)
        Me.panSummary.Controls.Add(Me.grpSummary)
        Me.panSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSummary.Location = New System.Drawing.Point(0, 0)
        Me.panSummary.Name = "panSummary"
        Me.panSummary.Padding = New System.Windows.Forms.Padding(10)
        Me.panSummary.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panSummary.Size = New System.Drawing.Size(553, 339)
        Me.panSummary.TabIndex = 7
        '
        'cmdInitDataBase
        '
        Me.cmdInitDataBase.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdInitDataBase.Location = New System.Drawing.Point(371, 301)
        Me.cmdInitDataBase.Name = "cmdInitDataBase"
        Me.cmdInitDataBase.Size = New System.Drawing.Size(169, 25)
        Me.cmdInitDataBase.TabIndex = 8
        Me.cmdInitDataBase.Values.Text = "Datenbank initialisieren"
        '
        'grpSummary
        '
        Me.grpSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSummary.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpSummary.HeaderVisibleSecondary = False
        Me.grpSummary.Location = New System.Drawing.Point(10, 10)
        Me.grpSummary.Name = "grpSummary"
        '
        'grpSummary.Panel
        '
        Me.grpSummary.Panel.Controls.Add(Me.lstWorkItems)
        Me.grpSummary.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.grpSummary.Size = New System.Drawing.Size(531, 285)
        Me.grpSummary.TabIndex = 6
        Me.grpSummary.ValuesPrimary.Heading = "Weitere Optionen"
        Me.grpSummary.ValuesPrimary.Image = Nothing
        '
        'lstWorkItems
        '
        Me.lstWorkItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstWorkItems.Location = New System.Drawing.Point(10, 10)
        Me.lstWorkItems.Name = "lstWorkItems"
        Me.lstWorkItems.Size = New System.Drawing.Size(509, 242)
        Me.lstWorkItems.TabIndex = 2
        '
        'Page_Result
        '
        Me.Page_Result.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Result.CancelOverFinish = False
        Me.Page_Result.Controls.Add(Me.panResult)
        Me.Page_Result.Description = "This is the description of the Wizard Page"
        Me.Page_Result.FullPage = False
        Me.Page_Result.HelpVisible = False
        Me.Page_Result.LayoutName = "Card5"
        Me.Page_Result.Location = New System.Drawing.Point(0, 0)
        Me.Page_Result.Name = "Page_Result"
        Me.Page_Result.NextEnabled = False
        Me.Page_Result.NextPage = Nothing
        Me.Page_Result.PreviousPage = Nothing
        Me.Page_Result.Size = New System.Drawing.Size(553, 339)
        Me.Page_Result.TabIndex = 2
        Me.Page_Result.Title = "Page Title"
        '
        'panResult
        '
        Me.panResult.Controls.Add(Me.grpResult)
        Me.panResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panResult.Location = New System.Drawing.Point(0, 0)
        Me.panResult.Name = "panResult"
        Me.panResult.Padding = New System.Windows.Forms.Padding(10)
        Me.panResult.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panResult.Size = New System.Drawing.Size(553, 339)
        Me.panResult.TabIndex = 6
        '
        'grpResult
        '
        Me.grpResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpResult.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpResult.HeaderVisibleSecondary = False
        Me.grpResult.Location = New System.Drawing.Point(10, 10)
        Me.grpResult.Name = "grpResult"
        '
        'grpResult.Panel
        '
        Me.grpResult.Panel.Controls.Add(Me.lblProgress)
        Me.grpResult.Panel.Controls.Add(Me.lstResults)
        Me.grpResult.Panel.Controls.Add(Me.Progress)
        Me.grpResult.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.grpResult.Size = New System.Drawing.Size(533, 319)
        Me.grpResult.TabIndex = 7
        Me.grpResult.ValuesPrimary.Heading = "Weitere Optionen"
        Me.grpResult.ValuesPrimary.Image = Nothing
        '
        'lblProgress
        '
        Me.lblProgress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblProgress.Location = New System.Drawing.Point(10, 270)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(89, 20)
        Me.lblProgress.TabIndex = 3
        Me.lblProgress.Values.Text = "KryptonLabel1"
        '
        'lstResults
        '
        Me.lstResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstResults.Location = New System.Drawing.Point(10, 10)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(511, 230)
        Me.lstResults.TabIndex = 1
        '
        'Progress
        '
        Me.Progress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Progress.Location = New System.Drawing.Point(10, 243)
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(511, 21)
        Me.Progress.TabIndex = 2
        '
        'chkClearDokuments
        '
        Me.chkClearDokuments.Checked = True
        Me.chkClearDokuments.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkClearDokuments.Location = New System.Drawing.Point(14, 89)
        Me.chkClearDokuments.Name = "chkClearDokuments"
        Me.chkClearDokuments.Size = New System.Drawing.Size(444, 20)
        Me.chkClearDokuments.TabIndex = 3
        Me.chkClearDokuments.Values.Text = "Verzeichnis für Bilder- und Dokumente leeren (aktuell definiertes Verzeichnis)"
        '
        'frmAssiInitDataBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(553, 450)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiInitDataBase"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Element löschen"
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.Page_SelectDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_SelectDataBase.ResumeLayout(False)
        CType(Me.panSelectDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSelectDataBase.ResumeLayout(False)
        CType(Me.grpSelectDataBase.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelectDataBase.Panel.ResumeLayout(False)
        CType(Me.grpSelectDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelectDataBase.ResumeLayout(False)
        CType(Me.Page_SummaryDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_SummaryDB.ResumeLayout(False)
        CType(Me.panSummaryDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSummaryDB.ResumeLayout(False)
        CType(Me.grpSummaryDB.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSummaryDB.Panel.ResumeLayout(False)
        CType(Me.grpSummaryDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSummaryDB.ResumeLayout(False)
        CType(Me.GridGrouping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page_Optionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Optionen.ResumeLayout(False)
        CType(Me.panOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOptionen.ResumeLayout(False)
        CType(Me.grpOptionen.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptionen.Panel.ResumeLayout(False)
        Me.grpOptionen.Panel.PerformLayout()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptionen.ResumeLayout(False)
        CType(Me.Page_Summary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Summary.ResumeLayout(False)
        CType(Me.panSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSummary.ResumeLayout(False)
        CType(Me.grpSummary.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSummary.Panel.ResumeLayout(False)
        CType(Me.grpSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSummary.ResumeLayout(False)
        CType(Me.Page_Result, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Result.ResumeLayout(False)
        CType(Me.panResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panResult.ResumeLayout(False)
        CType(Me.grpResult.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpResult.Panel.ResumeLayout(False)
        Me.grpResult.Panel.PerformLayout()
        CType(Me.grpResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpResult.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
