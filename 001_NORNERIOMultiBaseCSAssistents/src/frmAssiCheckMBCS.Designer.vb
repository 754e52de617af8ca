Partial Class frmAssiCheckMBCS
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiCheckMBCS))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_DataSourceMode_Extern = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optStorage = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFile = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Page_DataSourceMode_Intern = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkUseAllOrte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.optDataBase = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFilter = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Page_Filename = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtFile = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_MBCS_Storage = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel8 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox9 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.lbl_Storage_Password = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txt_Storage_Password = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.lbl_ID_Storage = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txt_ID_Storage = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.Page_ImportDataBaseProperties = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.GridGrouping = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.Page_CheckGroup = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel7 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup5 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtCheckGroup = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.Page_CheckItems = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpCheckItems = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtPuffer = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkCheckInvalidBiometricData = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkCheckUpdatedItems = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkCheckInalidOrSynonymSpecies = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkCheckLocationInBundesland = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkCheckInvalidRefListValues = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkCheckRequiredFields = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_Properties = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel10 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup7 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtCheckCompareDBExtern = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkCheckCompareDBExtern = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkCheckCompareDBBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkCheckCompareDBArten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkCheckCompareDBBeobachtungen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtFilesFolder = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkCheckFiles = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_UserChecks = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel6 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup4 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdAddUserCheck = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRemoveUserCheck = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdClearUserChecks = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstUserChecks = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.Page_UpdateData = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel11 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup8 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkUpdateDataVerwendungSensibleArten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUpdateDataVerwendung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_DataSourceMode_Extern, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_DataSourceMode_Extern.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup2.Panel.SuspendLayout()
        Me.KryptonHeaderGroup2.SuspendLayout()
        CType(Me.Page_DataSourceMode_Intern, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_DataSourceMode_Intern.SuspendLayout()
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel5.SuspendLayout()
        CType(Me.KryptonHeaderGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup3.Panel.SuspendLayout()
        Me.KryptonHeaderGroup3.SuspendLayout()
        CType(Me.Page_Filename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Filename.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.Page_MBCS_Storage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MBCS_Storage.SuspendLayout()
        CType(Me.KryptonPanel8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel8.SuspendLayout()
        CType(Me.KryptonGroupBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox9.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox9.Panel.SuspendLayout()
        Me.KryptonGroupBox9.SuspendLayout()
        CType(Me.Page_ImportDataBaseProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ImportDataBaseProperties.SuspendLayout()
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel4.SuspendLayout()
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox2.Panel.SuspendLayout()
        Me.KryptonGroupBox2.SuspendLayout()
        CType(Me.GridGrouping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page_CheckGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_CheckGroup.SuspendLayout()
        CType(Me.KryptonPanel7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel7.SuspendLayout()
        CType(Me.KryptonHeaderGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup5.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup5.Panel.SuspendLayout()
        Me.KryptonHeaderGroup5.SuspendLayout()
        CType(Me.Page_CheckItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_CheckItems.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.grpCheckItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCheckItems.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCheckItems.Panel.SuspendLayout()
        Me.grpCheckItems.SuspendLayout()
        CType(Me.Page_Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties.SuspendLayout()
        CType(Me.KryptonPanel10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel10.SuspendLayout()
        CType(Me.KryptonHeaderGroup7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup7.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup7.Panel.SuspendLayout()
        Me.KryptonHeaderGroup7.SuspendLayout()
        CType(Me.Page_UserChecks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_UserChecks.SuspendLayout()
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel6.SuspendLayout()
        CType(Me.KryptonHeaderGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup4.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup4.Panel.SuspendLayout()
        Me.KryptonHeaderGroup4.SuspendLayout()
        CType(Me.Page_UpdateData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_UpdateData.SuspendLayout()
        CType(Me.KryptonPanel11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel11.SuspendLayout()
        CType(Me.KryptonHeaderGroup8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup8.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup8.Panel.SuspendLayout()
        Me.KryptonHeaderGroup8.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(424, 433)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Nothing
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(344, 433)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(579, 433)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(579, 433)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "&Hilfe"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Enabled = False
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(499, 433)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_UpdateData
        Me.WizardControl.Size = New System.Drawing.Size(659, 461)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_DataSourceMode_Extern, Me.Page_DataSourceMode_Intern, Me.Page_Filename, Me.Page_MBCS_Storage, Me.Page_ImportDataBaseProperties, Me.Page_CheckGroup, Me.Page_CheckItems, Me.Page_Properties, Me.Page_UserChecks, Me.Page_UpdateData}
        '
        'GradientPanel
        '
        Me.GradientPanel.BackColor = System.Drawing.SystemColors.Window
        Me.GradientPanel.Border3DStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me.GradientPanel.BorderSides = System.Windows.Forms.Border3DSide.Bottom
        Me.GradientPanel.Controls.Add(Me.lblTitle)
        Me.GradientPanel.Controls.Add(Me.lblDescription)
        Me.GradientPanel.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel.Name = "GradientPanel"
        Me.GradientPanel.Size = New System.Drawing.Size(659, 70)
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
        Me.lblDescription.Size = New System.Drawing.Size(179, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page"
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_DataSourceMode_Extern)
        Me.WizardContainer.Controls.Add(Me.Page_DataSourceMode_Intern)
        Me.WizardContainer.Controls.Add(Me.Page_Filename)
        Me.WizardContainer.Controls.Add(Me.Page_MBCS_Storage)
        Me.WizardContainer.Controls.Add(Me.Page_ImportDataBaseProperties)
        Me.WizardContainer.Controls.Add(Me.Page_CheckGroup)
        Me.WizardContainer.Controls.Add(Me.Page_CheckItems)
        Me.WizardContainer.Controls.Add(Me.Page_Properties)
        Me.WizardContainer.Controls.Add(Me.Page_UserChecks)
        Me.WizardContainer.Controls.Add(Me.Page_UpdateData)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(659, 350)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_DataSourceMode_Extern
        '
        Me.Page_DataSourceMode_Extern.BackEnabled = False
        Me.Page_DataSourceMode_Extern.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_DataSourceMode_Extern.CancelOverFinish = False
        Me.Page_DataSourceMode_Extern.Controls.Add(Me.KryptonPanel3)
        Me.Page_DataSourceMode_Extern.FinishEnabled = False
        Me.Page_DataSourceMode_Extern.HelpEnabled = False
        Me.Page_DataSourceMode_Extern.HelpVisible = False
        Me.Page_DataSourceMode_Extern.Location = New System.Drawing.Point(0, 0)
        Me.Page_DataSourceMode_Extern.Name = "Page_DataSourceMode_Extern"
        Me.Page_DataSourceMode_Extern.Size = New System.Drawing.Size(659, 350)
        Me.Page_DataSourceMode_Extern.TabIndex = 0
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.KryptonHeaderGroup2)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.KryptonPanel3.Size = New System.Drawing.Size(659, 350)
        Me.KryptonPanel3.TabIndex = 7
        '
        'KryptonHeaderGroup2
        '
        Me.KryptonHeaderGroup2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup2.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup2.Name = "KryptonHeaderGroup2"
        '
        'KryptonHeaderGroup2.Panel
        '
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.optStorage)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.optFile)
        Me.KryptonHeaderGroup2.Size = New System.Drawing.Size(635, 341)
        Me.KryptonHeaderGroup2.TabIndex = 4
        Me.KryptonHeaderGroup2.ValuesPrimary.Heading = "Modus für die Datenquelle festle" &
    "gen"
        Me.KryptonHeaderGroup2.ValuesPrimary.Image = Nothing
        '
        'optStorage
        '
        Me.optStorage.Location = New System.Drawing.Point(12, 41)
        Me.optStorage.Name = "optStorage"
        Me.optStorage.Size = New System.Drawing.Size(181, 20)
        Me.optStorage.TabIndex = 1
        Me.optStorage.Values.Text = "MultiBaseCS Online-Speicher"
        '
        'optFile
        '
        Me.optFile.Checked = True
        Me.optFile.Location = New System.Drawing.Point(12, 15)
        Me.optFile.Name = "optFile"
        Me.optFile.Size = New System.Drawing.Size(157, 20)
        Me.optFile.TabIndex = 0
        Me.optFile.Values.Text = "Dateibasierte Datenbank"
        '
        'Page_DataSourceMode_Intern
        '
        Me.Page_DataSourceMode_Intern.BackEnabled = False
        Me.Page_DataSourceMode_Intern.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_DataSourceMode_Intern.CancelOverFinish = False
        Me.Page_DataSourceMode_Intern.Controls.Add(Me.KryptonPanel5)
        Me.Page_DataSourceMode_Intern.FinishEnabled = False
        Me.Page_DataSourceMode_Intern.HelpEnabled = False
        Me.Page_DataSourceMode_Intern.HelpVisible = False
        Me.Page_DataSourceMode_Intern.Location = New System.Drawing.Point(0, 0)
        Me.Page_DataSourceMode_Intern.Name = "Page_DataSourceMode_Intern"
        Me.Page_DataSourceMode_Intern.Size = New System.Drawing.Size(659, 350)
        Me.Page_DataSourceMode_Intern.TabIndex = 1
        '
        'KryptonPanel5
        '
        Me.KryptonPanel5.Controls.Add(Me.KryptonHeaderGroup3)
        Me.KryptonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel5.Name = "KryptonPanel5"
        Me.KryptonPanel5.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.KryptonPanel5.Size = New System.Drawing.Size(659, 350)
        Me.KryptonPanel5.TabIndex = 8
        '
        'KryptonHeaderGroup3
        '
        Me.KryptonHeaderGroup3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup3.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup3.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup3.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup3.Name = "KryptonHeaderGroup3"
        '
        'KryptonHeaderGroup3.Panel
        '
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.chkUseAllOrte)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.optDataBase)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.optFilter)
        Me.KryptonHeaderGroup3.Size = New System.Drawing.Size(635, 341)
        Me.KryptonHeaderGroup3.TabIndex = 4
        Me.KryptonHeaderGroup3.ValuesPrimary.Heading = "Modus für die Datenquelle festle" &
    "gen"
        Me.KryptonHeaderGroup3.ValuesPrimary.Image = Nothing
        '
        'chkUseAllOrte
        '
        Me.chkUseAllOrte.Checked = True
        Me.chkUseAllOrte.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseAllOrte.Location = New System.Drawing.Point(12, 82)
        Me.chkUseAllOrte.Name = "chkUseAllOrte"
        Me.chkUseAllOrte.Size = New System.Drawing.Size(423, 20)
        Me.chkUseAllOrte.TabIndex = 6
        Me.chkUseAllOrte.Values.Text = "Prüfung auf alle weiteren enthalt" &
    "enen Elemente ausweiten (Orte, Dateien)"
        '
        'optDataBase
        '
        Me.optDataBase.Location = New System.Drawing.Point(12, 41)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Size = New System.Drawing.Size(133, 20)
        Me.optDataBase.TabIndex = 5
        Me.optDataBase.Values.Text = "Gesamte Datenbank"
        '
        'optFilter
        '
        Me.optFilter.Checked = True
        Me.optFilter.Location = New System.Drawing.Point(12, 15)
        Me.optFilter.Name = "optFilter"
        Me.optFilter.Size = New System.Drawing.Size(101, 20)
        Me.optFilter.TabIndex = 4
        Me.optFilter.Values.Text = "Aktueller Filter"
        '
        'Page_Filename
        '
        Me.Page_Filename.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Filename.CancelOverFinish = False
        Me.Page_Filename.Controls.Add(Me.KryptonPanel1)
        Me.Page_Filename.FinishEnabled = False
        Me.Page_Filename.HelpEnabled = False
        Me.Page_Filename.HelpVisible = False
        Me.Page_Filename.Location = New System.Drawing.Point(0, 0)
        Me.Page_Filename.Name = "Page_Filename"
        Me.Page_Filename.Size = New System.Drawing.Size(659, 350)
        Me.Page_Filename.TabIndex = 1
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(659, 350)
        Me.KryptonPanel1.TabIndex = 7
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.KryptonLabel1)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.txtFile)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(635, 341)
        Me.KryptonHeaderGroup1.TabIndex = 4
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Datendatei auswählen"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(12, 19)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(141, 20)
        Me.KryptonLabel1.TabIndex = 28
        Me.KryptonLabel1.Values.Text = "MultiBaseCS Datenbank"
        '
        'txtFile
        '
        Me.txtFile.AccessibleName = "MultiBaseCS Datenbank"
        Me.txtFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFile.AllowedChars = ""
        Me.txtFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtFile.ButtonImageUser = Nothing
        Me.txtFile.ButtonTabStop = False
        Me.txtFile.ButtonToolTip = ""
        Me.txtFile.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFile.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtFile.ContextMenuInt = Nothing
        Me.txtFile.DisplayMember = ""
        Me.txtFile.DisplayText = ""
        Me.txtFile.DropDownWidth = 80
        Me.txtFile.EingabeToolTip = ""
        Me.txtFile.Einheit = "Label1"
        Me.txtFile.EinheitWidth = 30
        Me.txtFile.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFile.FileDialog_FilterIndex = 1
        Me.txtFile.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis" &
    " aus."
        Me.txtFile.FileDialog_ShowNewFolderButton = True
        Me.txtFile.ForeColor = System.Drawing.Color.Coral
        Me.txtFile.IsButtonEnabled = True
        Me.txtFile.IsButtonVisible = True
        Me.txtFile.IsCheckForDistinctValues = True
        Me.txtFile.IsCheckForListItems = False
        Me.txtFile.IsDisableEvents = False
        Me.txtFile.IsEinheitVisible = False
        Me.txtFile.IsLabelBold = False
        Me.txtFile.IsLabelVisible = False
        Me.txtFile.IsMultiLine = False
        Me.txtFile.IsReadOnly = False
        Me.txtFile.IsShowActiveBackColor = False
        Me.txtFile.IsShowReadOnlyBackColor = True
        Me.txtFile.IsSorted = True
        Me.txtFile.IsUseAdjustWidthComboBox = True
        Me.txtFile.Label = "MultiBaseCS Datenbank"
        Me.txtFile.LabelWidth = 160
        Me.txtFile.Location = New System.Drawing.Point(160, 16)
        Me.txtFile.MaxLength = 32767
        Me.txtFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.OLEDBConnection = Nothing
        Me.txtFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFile.SelectOnFocus = True
        Me.txtFile.SelectSQL = ""
        Me.txtFile.Size = New System.Drawing.Size(460, 21)
        Me.txtFile.TabIndex = 2
        Me.txtFile.TagExt = Nothing
        Me.txtFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFile.TextBackColor = System.Drawing.Color.White
        Me.txtFile.TextBorderColor = System.Drawing.Color.Empty
        Me.txtFile.TextColor = System.Drawing.Color.Black
        Me.txtFile.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFile.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.FileOpen
        Me.txtFile.Value = ""
        Me.txtFile.ValueMember = ""
        '
        'Page_MBCS_Storage
        '
        Me.Page_MBCS_Storage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_MBCS_Storage.CancelOverFinish = False
        Me.Page_MBCS_Storage.Controls.Add(Me.KryptonPanel8)
        Me.Page_MBCS_Storage.FinishEnabled = False
        Me.Page_MBCS_Storage.HelpEnabled = False
        Me.Page_MBCS_Storage.HelpVisible = False
        Me.Page_MBCS_Storage.Location = New System.Drawing.Point(0, 0)
        Me.Page_MBCS_Storage.Name = "Page_MBCS_Storage"
        Me.Page_MBCS_Storage.Size = New System.Drawing.Size(659, 350)
        Me.Page_MBCS_Storage.TabIndex = 0
        '
        'KryptonPanel8
        '
        Me.KryptonPanel8.Controls.Add(Me.KryptonGroupBox9)
        Me.KryptonPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel8.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel8.Name = "KryptonPanel8"
        Me.KryptonPanel8.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.KryptonPanel8.Size = New System.Drawing.Size(659, 350)
        Me.KryptonPanel8.TabIndex = 5
        '
        'KryptonGroupBox9
        '
        Me.KryptonGroupBox9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox9.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox9.HeaderVisibleSecondary = False
        Me.KryptonGroupBox9.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox9.Name = "KryptonGroupBox9"
        '
        'KryptonGroupBox9.Panel
        '
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.lbl_Storage_Password)
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.txt_Storage_Password)
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.lbl_ID_Storage)
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.txt_ID_Storage)
        Me.KryptonGroupBox9.Size = New System.Drawing.Size(635, 341)
        Me.KryptonGroupBox9.TabIndex = 3
        Me.KryptonGroupBox9.ValuesPrimary.Heading = "Zugangsdaten MultiBaseCS Online-" &
    "Speicher"
        Me.KryptonGroupBox9.ValuesPrimary.Image = Nothing
        '
        'lbl_Storage_Password
        '
        Me.lbl_Storage_Password.Location = New System.Drawing.Point(11, 48)
        Me.lbl_Storage_Password.Name = "lbl_Storage_Password"
        Me.lbl_Storage_Password.Size = New System.Drawing.Size(122, 20)
        Me.lbl_Storage_Password.TabIndex = 29
        Me.lbl_Storage_Password.Values.Text = "Kennwort (optional):"
        '
        'txt_Storage_Password
        '
        Me.txt_Storage_Password.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Storage_Password.Location = New System.Drawing.Point(160, 48)
        Me.txt_Storage_Password.Name = "txt_Storage_Password"
        Me.txt_Storage_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txt_Storage_Password.Size = New System.Drawing.Size(461, 23)
        Me.txt_Storage_Password.TabIndex = 28
        Me.txt_Storage_Password.UseSystemPasswordChar = True
        Me.txt_Storage_Password.WordWrap = False
        '
        'lbl_ID_Storage
        '
        Me.lbl_ID_Storage.Location = New System.Drawing.Point(12, 19)
        Me.lbl_ID_Storage.Name = "lbl_ID_Storage"
        Me.lbl_ID_Storage.Size = New System.Drawing.Size(87, 20)
        Me.lbl_ID_Storage.TabIndex = 27
        Me.lbl_ID_Storage.Values.Text = "Zugangscode:"
        '
        'txt_ID_Storage
        '
        Me.txt_ID_Storage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_ID_Storage.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_ID_Storage.Location = New System.Drawing.Point(160, 16)
        Me.txt_ID_Storage.Name = "txt_ID_Storage"
        Me.txt_ID_Storage.Size = New System.Drawing.Size(461, 23)
        Me.txt_ID_Storage.TabIndex = 4
        Me.txt_ID_Storage.WordWrap = False
        '
        'Page_ImportDataBaseProperties
        '
        Me.Page_ImportDataBaseProperties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ImportDataBaseProperties.CancelOverFinish = False
        Me.Page_ImportDataBaseProperties.Controls.Add(Me.KryptonPanel4)
        Me.Page_ImportDataBaseProperties.FinishEnabled = False
        Me.Page_ImportDataBaseProperties.HelpEnabled = False
        Me.Page_ImportDataBaseProperties.HelpVisible = False
        Me.Page_ImportDataBaseProperties.Location = New System.Drawing.Point(0, 0)
        Me.Page_ImportDataBaseProperties.Name = "Page_ImportDataBaseProperties"
        Me.Page_ImportDataBaseProperties.Size = New System.Drawing.Size(659, 350)
        Me.Page_ImportDataBaseProperties.TabIndex = 0
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox2)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.KryptonPanel4.Size = New System.Drawing.Size(659, 350)
        Me.KryptonPanel4.TabIndex = 4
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
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.GridGrouping)
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(635, 341)
        Me.KryptonGroupBox2.TabIndex = 3
        Me.KryptonGroupBox2.ValuesPrimary.Heading = "Eigenschaften der zu prüfenden Da" &
    "tenbank"
        Me.KryptonGroupBox2.ValuesPrimary.Image = Nothing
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
        Me.GridGrouping.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Extended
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
        Me.GridGrouping.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.Default
        Me.GridGrouping.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Default
        Me.GridGrouping.Location = New System.Drawing.Point(3, 3)
        Me.GridGrouping.MaxRowsFilterBar = 50000
        Me.GridGrouping.MultiSelect = True
        Me.GridGrouping.Name = "GridGrouping"
        Me.GridGrouping.RegistryName = ""
        Me.GridGrouping.RegistryType = ""
        Me.GridGrouping.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGrouping.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGrouping.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGrouping.Size = New System.Drawing.Size(627, 312)
        Me.GridGrouping.StandardColumns = CType(resources.GetObject("GridGrouping.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGrouping.TabIndex = 0
        Me.GridGrouping.Text = "GridGroupingEx1"
        Me.GridGrouping.TextColor = System.Drawing.Color.Black
        Me.GridGrouping.TopRowIndex = 2
        Me.GridGrouping.UseRightToLeftCompatibleTextBox = True
        Me.GridGrouping.VersionInfo = "1.0.5.961"
        '
        'Page_CheckGroup
        '
        Me.Page_CheckGroup.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_CheckGroup.CancelOverFinish = False
        Me.Page_CheckGroup.Controls.Add(Me.KryptonPanel7)
        Me.Page_CheckGroup.HelpEnabled = False
        Me.Page_CheckGroup.HelpVisible = False
        Me.Page_CheckGroup.Location = New System.Drawing.Point(0, 0)
        Me.Page_CheckGroup.Name = "Page_CheckGroup"
        Me.Page_CheckGroup.Size = New System.Drawing.Size(659, 350)
        Me.Page_CheckGroup.TabIndex = 2
        '
        'KryptonPanel7
        '
        Me.KryptonPanel7.Controls.Add(Me.KryptonHeaderGroup5)
        Me.KryptonPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel7.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel7.Name = "KryptonPanel7"
        Me.KryptonPanel7.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.KryptonPanel7.Size = New System.Drawing.Size(659, 350)
        Me.KryptonPanel7.TabIndex = 8
        '
        'KryptonHeaderGroup5
        '
        Me.KryptonHeaderGroup5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup5.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup5.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup5.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup5.Name = "KryptonHeaderGroup5"
        '
        'KryptonHeaderGroup5.Panel
        '
        Me.KryptonHeaderGroup5.Panel.Controls.Add(Me.txtCheckGroup)
        Me.KryptonHeaderGroup5.Size = New System.Drawing.Size(635, 341)
        Me.KryptonHeaderGroup5.TabIndex = 4
        Me.KryptonHeaderGroup5.ValuesPrimary.Heading = "Prüfmodus auswählen"
        Me.KryptonHeaderGroup5.ValuesPrimary.Image = Nothing
        '
        'txtCheckGroup
        '
        Me.txtCheckGroup.AccessibleName = "Prüfmodus"
        Me.txtCheckGroup.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtCheckGroup.ButtonTabStop = False
        Me.txtCheckGroup.ButtonToolTip = "Prüfmodus suchen..."
        Me.txtCheckGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCheckGroup.DataFilter = ""
        Me.txtCheckGroup.DataTable = Nothing
        Me.txtCheckGroup.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtCheckGroup.DisplayMember = ""
        Me.txtCheckGroup.ExcludeSearchColumns = CType(resources.GetObject("txtCheckGroup.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtCheckGroup.InfoText = ""
        Me.txtCheckGroup.IsButtonEnabled = True
        Me.txtCheckGroup.IsClosePopupIfNone = True
        Me.txtCheckGroup.IsLabelBold = False
        Me.txtCheckGroup.IsLabelVisible = True
        Me.txtCheckGroup.IsOpenPopupIfNone = True
        Me.txtCheckGroup.IsReadOnly = False
        Me.txtCheckGroup.IsResetTextOnValidate = True
        Me.txtCheckGroup.IsShowActiveBackColor = False
        Me.txtCheckGroup.IsShowAllIfNone = True
        Me.txtCheckGroup.IsShowAllIfOnlyOneLeft = False
        Me.txtCheckGroup.IsShowInfoTextTooltip = False
        Me.txtCheckGroup.IsShowListToolTips = True
        Me.txtCheckGroup.IsShowReadOnlyBackColor = True
        Me.txtCheckGroup.IsSorted = True
        Me.txtCheckGroup.Label = "Prüfmodus"
        Me.txtCheckGroup.LabelWidth = 80
        Me.txtCheckGroup.ListTimerInterval = 200
        Me.txtCheckGroup.ListToolTipsDelay = 1000
        Me.txtCheckGroup.ListToolTipsPositionDelta_X = 10
        Me.txtCheckGroup.ListToolTipsPositionDelta_Y = 24
        Me.txtCheckGroup.Location = New System.Drawing.Point(12, 19)
        Me.txtCheckGroup.Margin = New System.Windows.Forms.Padding(0)
        Me.txtCheckGroup.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCheckGroup.Name = "txtCheckGroup"
        Me.txtCheckGroup.OnlySearchColumns = CType(resources.GetObject("txtCheckGroup.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtCheckGroup.OwnerForm = Nothing
        Me.txtCheckGroup.PopupMinimumWidth = 300
        Me.txtCheckGroup.SearchInText = True
        Me.txtCheckGroup.SearchInValueMember = True
        Me.txtCheckGroup.SearchOnlyDisplayMember = False
        Me.txtCheckGroup.SelectOnFocus = True
        Me.txtCheckGroup.Size = New System.Drawing.Size(606, 24)
        Me.txtCheckGroup.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtCheckGroup.SortedColumn = ""
        Me.txtCheckGroup.TabIndex = 3
        Me.txtCheckGroup.TagExt = Nothing
        Me.txtCheckGroup.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCheckGroup.TextBackColor = System.Drawing.Color.White
        Me.txtCheckGroup.TextBorderColor = System.Drawing.Color.Empty
        Me.txtCheckGroup.TextColor = System.Drawing.Color.Black
        Me.txtCheckGroup.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCheckGroup.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtCheckGroup.Ticks = 0L
        Me.txtCheckGroup.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtCheckGroup.Value = ""
        Me.txtCheckGroup.ValueMember = ""
        Me.txtCheckGroup.VisibleColumns = CType(resources.GetObject("txtCheckGroup.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtCheckGroup.WatermarkText = ""
        '
        'Page_CheckItems
        '
        Me.Page_CheckItems.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_CheckItems.CancelOverFinish = False
        Me.Page_CheckItems.Controls.Add(Me.KryptonPanel2)
        Me.Page_CheckItems.FinishEnabled = False
        Me.Page_CheckItems.HelpEnabled = False
        Me.Page_CheckItems.HelpVisible = False
        Me.Page_CheckItems.Location = New System.Drawing.Point(0, 0)
        Me.Page_CheckItems.Name = "Page_CheckItems"
        Me.Page_CheckItems.Size = New System.Drawing.Size(659, 350)
        Me.Page_CheckItems.TabIndex = 1
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.grpCheckItems)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.KryptonPanel2.Size = New System.Drawing.Size(659, 350)
        Me.KryptonPanel2.TabIndex = 6
        '
        'grpCheckItems
        '
        Me.grpCheckItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCheckItems.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpCheckItems.HeaderVisibleSecondary = False
        Me.grpCheckItems.Location = New System.Drawing.Point(12, 6)
        Me.grpCheckItems.Name = "grpCheckItems"
        '
        'grpCheckItems.Panel
        '
        Me.grpCheckItems.Panel.Controls.Add(Me.txtPuffer)
        Me.grpCheckItems.Panel.Controls.Add(Me.chkCheckInvalidBiometricData)
        Me.grpCheckItems.Panel.Controls.Add(Me.chkCheckUpdatedItems)
        Me.grpCheckItems.Panel.Controls.Add(Me.chkCheckInalidOrSynonymSpecies)
        Me.grpCheckItems.Panel.Controls.Add(Me.chkCheckLocationInBundesland)
        Me.grpCheckItems.Panel.Controls.Add(Me.chkCheckInvalidRefListValues)
        Me.grpCheckItems.Panel.Controls.Add(Me.chkCheckRequiredFields)
        Me.grpCheckItems.Size = New System.Drawing.Size(635, 341)
        Me.grpCheckItems.TabIndex = 4
        Me.grpCheckItems.ValuesPrimary.Heading = "Prüfumfang festlegen"
        Me.grpCheckItems.ValuesPrimary.Image = Nothing
        '
        'txtPuffer
        '
        Me.txtPuffer.AccessibleName = "Pufferweite in m"
        Me.txtPuffer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtPuffer.AllowedChars = "0123456789"
        Me.txtPuffer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPuffer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPuffer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPuffer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPuffer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtPuffer.ButtonImageUser = Nothing
        Me.txtPuffer.ButtonTabStop = False
        Me.txtPuffer.ButtonToolTip = ""
        Me.txtPuffer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPuffer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtPuffer.ContextMenuInt = Nothing
        Me.txtPuffer.DisplayMember = ""
        Me.txtPuffer.DisplayText = ""
        Me.txtPuffer.DropDownWidth = 80
        Me.txtPuffer.EingabeToolTip = ""
        Me.txtPuffer.Einheit = "m"
        Me.txtPuffer.EinheitWidth = 30
        Me.txtPuffer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPuffer.FileDialog_FilterIndex = 1
        Me.txtPuffer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis" &
    " aus."
        Me.txtPuffer.FileDialog_ShowNewFolderButton = True
        Me.txtPuffer.ForeColor = System.Drawing.Color.Coral
        Me.txtPuffer.IsButtonEnabled = True
        Me.txtPuffer.IsButtonVisible = False
        Me.txtPuffer.IsCheckForDistinctValues = True
        Me.txtPuffer.IsCheckForListItems = False
        Me.txtPuffer.IsDisableEvents = False
        Me.txtPuffer.IsEinheitVisible = True
        Me.txtPuffer.IsLabelBold = False
        Me.txtPuffer.IsLabelVisible = True
        Me.txtPuffer.IsMultiLine = False
        Me.txtPuffer.IsReadOnly = False
        Me.txtPuffer.IsShowActiveBackColor = False
        Me.txtPuffer.IsShowReadOnlyBackColor = True
        Me.txtPuffer.IsSorted = False
        Me.txtPuffer.IsUseAdjustWidthComboBox = True
        Me.txtPuffer.Label = "Puffer für Lage im Bundesland"
        Me.txtPuffer.LabelWidth = 180
        Me.txtPuffer.Location = New System.Drawing.Point(23, 97)
        Me.txtPuffer.MaxLength = 5
        Me.txtPuffer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPuffer.Name = "txtPuffer"
        Me.txtPuffer.OLEDBConnection = Nothing
        Me.txtPuffer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPuffer.SelectOnFocus = True
        Me.txtPuffer.SelectSQL = ""
        Me.txtPuffer.Size = New System.Drawing.Size(607, 21)
        Me.txtPuffer.TabIndex = 5
        Me.txtPuffer.TagExt = Nothing
        Me.txtPuffer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPuffer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPuffer.TextBackColor = System.Drawing.Color.White
        Me.txtPuffer.TextBorderColor = System.Drawing.Color.Empty
        Me.txtPuffer.TextColor = System.Drawing.Color.Black
        Me.txtPuffer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPuffer.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPuffer.Type = NORNERIO.Standard.Controls.Eingabe.eType.FileOpen
        Me.txtPuffer.Value = ""
        Me.txtPuffer.ValueMember = ""
        '
        'chkCheckInvalidBiometricData
        '
        Me.chkCheckInvalidBiometricData.Checked = True
        Me.chkCheckInvalidBiometricData.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheckInvalidBiometricData.Location = New System.Drawing.Point(12, 150)
        Me.chkCheckInvalidBiometricData.Name = "chkCheckInvalidBiometricData"
        Me.chkCheckInvalidBiometricData.Size = New System.Drawing.Size(247, 20)
        Me.chkCheckInvalidBiometricData.TabIndex = 7
        Me.chkCheckInvalidBiometricData.Values.Text = "Auf ungültige biometrische Daten p" &
    "rüfen"
        '
        'chkCheckUpdatedItems
        '
        Me.chkCheckUpdatedItems.Checked = True
        Me.chkCheckUpdatedItems.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheckUpdatedItems.Location = New System.Drawing.Point(12, 176)
        Me.chkCheckUpdatedItems.Name = "chkCheckUpdatedItems"
        Me.chkCheckUpdatedItems.Size = New System.Drawing.Size(398, 20)
        Me.chkCheckUpdatedItems.TabIndex = 8
        Me.chkCheckUpdatedItems.Values.Text = "Auf Änderungen gegenüber dem vorha" &
    "ndenen Datenbestand prüfen"
        '
        'chkCheckInalidOrSynonymSpecies
        '
        Me.chkCheckInalidOrSynonymSpecies.Checked = True
        Me.chkCheckInalidOrSynonymSpecies.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheckInalidOrSynonymSpecies.Location = New System.Drawing.Point(12, 124)
        Me.chkCheckInalidOrSynonymSpecies.Name = "chkCheckInalidOrSynonymSpecies"
        Me.chkCheckInalidOrSynonymSpecies.Size = New System.Drawing.Size(259, 20)
        Me.chkCheckInalidOrSynonymSpecies.TabIndex = 6
        Me.chkCheckInalidOrSynonymSpecies.Values.Text = "Auf ungültige Arten oder Synonym" &
    "e prüfen"
        '
        'chkCheckLocationInBundesland
        '
        Me.chkCheckLocationInBundesland.Checked = True
        Me.chkCheckLocationInBundesland.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheckLocationInBundesland.Location = New System.Drawing.Point(12, 71)
        Me.chkCheckLocationInBundesland.Name = "chkCheckLocationInBundesland"
        Me.chkCheckLocationInBundesland.Size = New System.Drawing.Size(251, 20)
        Me.chkCheckLocationInBundesland.TabIndex = 4
        Me.chkCheckLocationInBundesland.Values.Text = "Lage im ausgewählten Bundesland p" &
    "rüfen"
        '
        'chkCheckInvalidRefListValues
        '
        Me.chkCheckInvalidRefListValues.Checked = True
        Me.chkCheckInvalidRefListValues.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheckInvalidRefListValues.Location = New System.Drawing.Point(12, 45)
        Me.chkCheckInvalidRefListValues.Name = "chkCheckInvalidRefListValues"
        Me.chkCheckInvalidRefListValues.Size = New System.Drawing.Size(198, 20)
        Me.chkCheckInvalidRefListValues.TabIndex = 3
        Me.chkCheckInvalidRefListValues.Values.Text = "Ungültige Referenzwerte prüfen"
        '
        'chkCheckRequiredFields
        '
        Me.chkCheckRequiredFields.Checked = True
        Me.chkCheckRequiredFields.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheckRequiredFields.Location = New System.Drawing.Point(12, 19)
        Me.chkCheckRequiredFields.Name = "chkCheckRequiredFields"
        Me.chkCheckRequiredFields.Size = New System.Drawing.Size(128, 20)
        Me.chkCheckRequiredFields.TabIndex = 2
        Me.chkCheckRequiredFields.Values.Text = "Pflichtfelder prüfen"
        '
        'Page_Properties
        '
        Me.Page_Properties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties.CancelOverFinish = False
        Me.Page_Properties.Controls.Add(Me.KryptonPanel10)
        Me.Page_Properties.FinishEnabled = False
        Me.Page_Properties.HelpEnabled = False
        Me.Page_Properties.HelpVisible = False
        Me.Page_Properties.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties.Name = "Page_Properties"
        Me.Page_Properties.Size = New System.Drawing.Size(659, 350)
        Me.Page_Properties.TabIndex = 4
        '
        'KryptonPanel10
        '
        Me.KryptonPanel10.Controls.Add(Me.KryptonHeaderGroup7)
        Me.KryptonPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel10.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel10.Name = "KryptonPanel10"
        Me.KryptonPanel10.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.KryptonPanel10.Size = New System.Drawing.Size(659, 350)
        Me.KryptonPanel10.TabIndex = 8
        '
        'KryptonHeaderGroup7
        '
        Me.KryptonHeaderGroup7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup7.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup7.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup7.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup7.Name = "KryptonHeaderGroup7"
        '
        'KryptonHeaderGroup7.Panel
        '
        Me.KryptonHeaderGroup7.Panel.Controls.Add(Me.txtCheckCompareDBExtern)
        Me.KryptonHeaderGroup7.Panel.Controls.Add(Me.chkCheckCompareDBExtern)
        Me.KryptonHeaderGroup7.Panel.Controls.Add(Me.chkCheckCompareDBBeobachter)
        Me.KryptonHeaderGroup7.Panel.Controls.Add(Me.chkCheckCompareDBArten)
        Me.KryptonHeaderGroup7.Panel.Controls.Add(Me.chkCheckCompareDBBeobachtungen)
        Me.KryptonHeaderGroup7.Panel.Controls.Add(Me.txtFilesFolder)
        Me.KryptonHeaderGroup7.Panel.Controls.Add(Me.chkCheckFiles)
        Me.KryptonHeaderGroup7.Size = New System.Drawing.Size(635, 341)
        Me.KryptonHeaderGroup7.TabIndex = 4
        Me.KryptonHeaderGroup7.ValuesPrimary.Heading = "Weitere Optionen zum Prüfumfang f" &
    "estlegen"
        Me.KryptonHeaderGroup7.ValuesPrimary.Image = Nothing
        '
        'txtCheckCompareDBExtern
        '
        Me.txtCheckCompareDBExtern.AccessibleName = "Externe Datenbank"
        Me.txtCheckCompareDBExtern.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtCheckCompareDBExtern.AllowedChars = ""
        Me.txtCheckCompareDBExtern.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCheckCompareDBExtern.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCheckCompareDBExtern.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCheckCompareDBExtern.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCheckCompareDBExtern.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCheckCompareDBExtern.ButtonImageUser = Nothing
        Me.txtCheckCompareDBExtern.ButtonTabStop = False
        Me.txtCheckCompareDBExtern.ButtonToolTip = "Datenbank auswählen ..."
        Me.txtCheckCompareDBExtern.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCheckCompareDBExtern.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtCheckCompareDBExtern.ContextMenuInt = Nothing
        Me.txtCheckCompareDBExtern.DisplayMember = ""
        Me.txtCheckCompareDBExtern.DisplayText = ""
        Me.txtCheckCompareDBExtern.DropDownWidth = 80
        Me.txtCheckCompareDBExtern.EingabeToolTip = ""
        Me.txtCheckCompareDBExtern.Einheit = "m"
        Me.txtCheckCompareDBExtern.EinheitWidth = 30
        Me.txtCheckCompareDBExtern.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtCheckCompareDBExtern.FileDialog_FilterIndex = 1
        Me.txtCheckCompareDBExtern.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis" &
    " aus."
        Me.txtCheckCompareDBExtern.FileDialog_ShowNewFolderButton = True
        Me.txtCheckCompareDBExtern.ForeColor = System.Drawing.Color.Coral
        Me.txtCheckCompareDBExtern.IsButtonEnabled = True
        Me.txtCheckCompareDBExtern.IsButtonVisible = True
        Me.txtCheckCompareDBExtern.IsCheckForDistinctValues = True
        Me.txtCheckCompareDBExtern.IsCheckForListItems = False
        Me.txtCheckCompareDBExtern.IsDisableEvents = False
        Me.txtCheckCompareDBExtern.IsEinheitVisible = False
        Me.txtCheckCompareDBExtern.IsLabelBold = False
        Me.txtCheckCompareDBExtern.IsLabelVisible = True
        Me.txtCheckCompareDBExtern.IsMultiLine = False
        Me.txtCheckCompareDBExtern.IsReadOnly = True
        Me.txtCheckCompareDBExtern.IsShowActiveBackColor = False
        Me.txtCheckCompareDBExtern.IsShowReadOnlyBackColor = True
        Me.txtCheckCompareDBExtern.IsSorted = False
        Me.txtCheckCompareDBExtern.IsUseAdjustWidthComboBox = True
        Me.txtCheckCompareDBExtern.Label = "Datenbank"
        Me.txtCheckCompareDBExtern.LabelWidth = 100
        Me.txtCheckCompareDBExtern.Location = New System.Drawing.Point(23, 202)
        Me.txtCheckCompareDBExtern.MaxLength = 5
        Me.txtCheckCompareDBExtern.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCheckCompareDBExtern.Name = "txtCheckCompareDBExtern"
        Me.txtCheckCompareDBExtern.OLEDBConnection = Nothing
        Me.txtCheckCompareDBExtern.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCheckCompareDBExtern.SelectOnFocus = True
        Me.txtCheckCompareDBExtern.SelectSQL = ""
        Me.txtCheckCompareDBExtern.Size = New System.Drawing.Size(597, 21)
        Me.txtCheckCompareDBExtern.TabIndex = 12
        Me.txtCheckCompareDBExtern.TagExt = Nothing
        Me.txtCheckCompareDBExtern.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCheckCompareDBExtern.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCheckCompareDBExtern.TextBackColor = System.Drawing.Color.White
        Me.txtCheckCompareDBExtern.TextBorderColor = System.Drawing.Color.Empty
        Me.txtCheckCompareDBExtern.TextColor = System.Drawing.Color.Black
        Me.txtCheckCompareDBExtern.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtCheckCompareDBExtern.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtCheckCompareDBExtern.Type = NORNERIO.Standard.Controls.Eingabe.eType.FileOpen
        Me.txtCheckCompareDBExtern.Value = ""
        Me.txtCheckCompareDBExtern.ValueMember = ""
        '
        'chkCheckCompareDBExtern
        '
        Me.chkCheckCompareDBExtern.Checked = True
        Me.chkCheckCompareDBExtern.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheckCompareDBExtern.Location = New System.Drawing.Point(12, 176)
        Me.chkCheckCompareDBExtern.Name = "chkCheckCompareDBExtern"
        Me.chkCheckCompareDBExtern.Size = New System.Drawing.Size(310, 20)
        Me.chkCheckCompareDBExtern.TabIndex = 11
        Me.chkCheckCompareDBExtern.Values.Text = "Vergleichsdatenbank: Externe Datenb" &
    "ank verwenden"
        '
        'chkCheckCompareDBBeobachter
        '
        Me.chkCheckCompareDBBeobachter.Checked = True
        Me.chkCheckCompareDBBeobachter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheckCompareDBBeobachter.Location = New System.Drawing.Point(12, 150)
        Me.chkCheckCompareDBBeobachter.Name = "chkCheckCompareDBBeobachter"
        Me.chkCheckCompareDBBeobachter.Size = New System.Drawing.Size(393, 20)
        Me.chkCheckCompareDBBeobachter.TabIndex = 10
        Me.chkCheckCompareDBBeobachter.Values.Text = "Vergleichsdatenbank: Prüfen, ob Beob" &
    "achter bereits vorhanden sind"
        '
        'chkCheckCompareDBArten
        '
        Me.chkCheckCompareDBArten.Checked = True
        Me.chkCheckCompareDBArten.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheckCompareDBArten.Location = New System.Drawing.Point(12, 124)
        Me.chkCheckCompareDBArten.Name = "chkCheckCompareDBArten"
        Me.chkCheckCompareDBArten.Size = New System.Drawing.Size(435, 20)
        Me.chkCheckCompareDBArten.TabIndex = 9
        Me.chkCheckCompareDBArten.Values.Text = "Vergleichsdatenbank: Prüfen, ob Art" &
    "enfunde in den letzten 10 Jahren fehlen"
        '
        'chkCheckCompareDBBeobachtungen
        '
        Me.chkCheckCompareDBBeobachtungen.Checked = True
        Me.chkCheckCompareDBBeobachtungen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheckCompareDBBeobachtungen.Location = New System.Drawing.Point(12, 98)
        Me.chkCheckCompareDBBeobachtungen.Name = "chkCheckCompareDBBeobachtungen"
        Me.chkCheckCompareDBBeobachtungen.Size = New System.Drawing.Size(417, 20)
        Me.chkCheckCompareDBBeobachtungen.TabIndex = 8
        Me.chkCheckCompareDBBeobachtungen.Values.Text = "Vergleichsdatenbank: Prüfen, ob Beob" &
    "achtungen bereits vorhanden sind"
        '
        'txtFilesFolder
        '
        Me.txtFilesFolder.AccessibleName = "Verzeichnis"
        Me.txtFilesFolder.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtFilesFolder.AllowedChars = ""
        Me.txtFilesFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilesFolder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFilesFolder.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFilesFolder.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFilesFolder.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtFilesFolder.ButtonImageUser = Nothing
        Me.txtFilesFolder.ButtonTabStop = False
        Me.txtFilesFolder.ButtonToolTip = "Verzeichnis auswählen ..."
        Me.txtFilesFolder.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFilesFolder.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtFilesFolder.ContextMenuInt = Nothing
        Me.txtFilesFolder.DisplayMember = ""
        Me.txtFilesFolder.DisplayText = ""
        Me.txtFilesFolder.DropDownWidth = 80
        Me.txtFilesFolder.EingabeToolTip = ""
        Me.txtFilesFolder.Einheit = "m"
        Me.txtFilesFolder.EinheitWidth = 30
        Me.txtFilesFolder.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFilesFolder.FileDialog_FilterIndex = 1
        Me.txtFilesFolder.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis" &
    " aus."
        Me.txtFilesFolder.FileDialog_ShowNewFolderButton = True
        Me.txtFilesFolder.ForeColor = System.Drawing.Color.Coral
        Me.txtFilesFolder.IsButtonEnabled = True
        Me.txtFilesFolder.IsButtonVisible = True
        Me.txtFilesFolder.IsCheckForDistinctValues = True
        Me.txtFilesFolder.IsCheckForListItems = False
        Me.txtFilesFolder.IsDisableEvents = False
        Me.txtFilesFolder.IsEinheitVisible = False
        Me.txtFilesFolder.IsLabelBold = False
        Me.txtFilesFolder.IsLabelVisible = True
        Me.txtFilesFolder.IsMultiLine = False
        Me.txtFilesFolder.IsReadOnly = True
        Me.txtFilesFolder.IsShowActiveBackColor = False
        Me.txtFilesFolder.IsShowReadOnlyBackColor = True
        Me.txtFilesFolder.IsSorted = False
        Me.txtFilesFolder.IsUseAdjustWidthComboBox = True
        Me.txtFilesFolder.Label = "Verzeichnis"
        Me.txtFilesFolder.LabelWidth = 100
        Me.txtFilesFolder.Location = New System.Drawing.Point(23, 45)
        Me.txtFilesFolder.MaxLength = 255
        Me.txtFilesFolder.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFilesFolder.Name = "txtFilesFolder"
        Me.txtFilesFolder.OLEDBConnection = Nothing
        Me.txtFilesFolder.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFilesFolder.SelectOnFocus = True
        Me.txtFilesFolder.SelectSQL = ""
        Me.txtFilesFolder.Size = New System.Drawing.Size(597, 21)
        Me.txtFilesFolder.TabIndex = 6
        Me.txtFilesFolder.TagExt = Nothing
        Me.txtFilesFolder.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFilesFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFilesFolder.TextBackColor = System.Drawing.Color.White
        Me.txtFilesFolder.TextBorderColor = System.Drawing.Color.Empty
        Me.txtFilesFolder.TextColor = System.Drawing.Color.Black
        Me.txtFilesFolder.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtFilesFolder.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFilesFolder.Type = NORNERIO.Standard.Controls.Eingabe.eType.FolderSelect
        Me.txtFilesFolder.Value = ""
        Me.txtFilesFolder.ValueMember = ""
        '
        'chkCheckFiles
        '
        Me.chkCheckFiles.Checked = True
        Me.chkCheckFiles.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheckFiles.Location = New System.Drawing.Point(12, 19)
        Me.chkCheckFiles.Name = "chkCheckFiles"
        Me.chkCheckFiles.Size = New System.Drawing.Size(330, 20)
        Me.chkCheckFiles.TabIndex = 2
        Me.chkCheckFiles.Values.Text = "Bilder && Dokumente: Prüfen, ob Date" &
    "ien vorhanden sind"
        '
        'Page_UserChecks
        '
        Me.Page_UserChecks.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_UserChecks.CancelOverFinish = False
        Me.Page_UserChecks.Controls.Add(Me.KryptonPanel6)
        Me.Page_UserChecks.FinishEnabled = False
        Me.Page_UserChecks.HelpEnabled = False
        Me.Page_UserChecks.HelpVisible = False
        Me.Page_UserChecks.Location = New System.Drawing.Point(0, 0)
        Me.Page_UserChecks.Name = "Page_UserChecks"
        Me.Page_UserChecks.Size = New System.Drawing.Size(659, 350)
        Me.Page_UserChecks.TabIndex = 2
        '
        'KryptonPanel6
        '
        Me.KryptonPanel6.Controls.Add(Me.KryptonHeaderGroup4)
        Me.KryptonPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel6.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel6.Name = "KryptonPanel6"
        Me.KryptonPanel6.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.KryptonPanel6.Size = New System.Drawing.Size(659, 350)
        Me.KryptonPanel6.TabIndex = 8
        '
        'KryptonHeaderGroup4
        '
        Me.KryptonHeaderGroup4.AllowButtonSpecToolTips = True
        Me.KryptonHeaderGroup4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup4.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdAddUserCheck, Me.cmdRemoveUserCheck, Me.cmdClearUserChecks})
        Me.KryptonHeaderGroup4.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup4.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup4.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup4.Name = "KryptonHeaderGroup4"
        '
        'KryptonHeaderGroup4.Panel
        '
        Me.KryptonHeaderGroup4.Panel.Controls.Add(Me.lstUserChecks)
        Me.KryptonHeaderGroup4.Size = New System.Drawing.Size(635, 341)
        Me.KryptonHeaderGroup4.TabIndex = 4
        Me.KryptonHeaderGroup4.ValuesPrimary.Heading = "Benutzerdefinierte Datenprüfungen"
        Me.KryptonHeaderGroup4.ValuesPrimary.Image = Nothing
        '
        'cmdAddUserCheck
        '
        Me.cmdAddUserCheck.ToolTipTitle = "Benutzerdefinierte Datenprüfung hinzufügen"
        Me.cmdAddUserCheck.UniqueName = "21377cbc6b934189b0c58830e4900707"
        '
        'cmdRemoveUserCheck
        '
        Me.cmdRemoveUserCheck.ToolTipTitle = "Ausgewählte benutzerdefinierte Datenprüfu" &
    "ngen entfernen"
        Me.cmdRemoveUserCheck.UniqueName = "aef337d6eafb40dda400d9e1e3ea62ce"
        '
        'cmdClearUserChecks
        '
        Me.cmdClearUserChecks.ToolTipTitle = "Alle benutzerdefinierten Datenprüfungen e" &
    "ntfernen"
        Me.cmdClearUserChecks.UniqueName = "a69935f4ea5944bb9a8fa683262e5459"
        '
        'lstUserChecks
        '
        Me.lstUserChecks.AllowDrop = True
        Me.lstUserChecks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUserChecks.FormattingEnabled = True
        Me.lstUserChecks.Location = New System.Drawing.Point(0, 0)
        Me.lstUserChecks.Name = "lstUserChecks"
        Me.lstUserChecks.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstUserChecks.Size = New System.Drawing.Size(633, 318)
        Me.lstUserChecks.TabIndex = 16
        '
        'Page_UpdateData
        '
        Me.Page_UpdateData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_UpdateData.CancelOverFinish = False
        Me.Page_UpdateData.Controls.Add(Me.KryptonPanel11)
        Me.Page_UpdateData.HelpEnabled = False
        Me.Page_UpdateData.HelpVisible = False
        Me.Page_UpdateData.Location = New System.Drawing.Point(0, 0)
        Me.Page_UpdateData.Name = "Page_UpdateData"
        Me.Page_UpdateData.NextEnabled = False
        Me.Page_UpdateData.Size = New System.Drawing.Size(659, 350)
        Me.Page_UpdateData.TabIndex = 5
        '
        'KryptonPanel11
        '
        Me.KryptonPanel11.Controls.Add(Me.KryptonHeaderGroup8)
        Me.KryptonPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel11.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel11.Name = "KryptonPanel11"
        Me.KryptonPanel11.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.KryptonPanel11.Size = New System.Drawing.Size(659, 350)
        Me.KryptonPanel11.TabIndex = 8
        '
        'KryptonHeaderGroup8
        '
        Me.KryptonHeaderGroup8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup8.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup8.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup8.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup8.Name = "KryptonHeaderGroup8"
        '
        'KryptonHeaderGroup8.Panel
        '
        Me.KryptonHeaderGroup8.Panel.Controls.Add(Me.chkUpdateDataVerwendungSensibleArten)
        Me.KryptonHeaderGroup8.Panel.Controls.Add(Me.chkUpdateDataVerwendung)
        Me.KryptonHeaderGroup8.Size = New System.Drawing.Size(635, 341)
        Me.KryptonHeaderGroup8.TabIndex = 4
        Me.KryptonHeaderGroup8.ValuesPrimary.Heading = "Daten der Prüfdatenbank anpassen"
        Me.KryptonHeaderGroup8.ValuesPrimary.Image = Nothing
        '
        'chkUpdateDataVerwendungSensibleArten
        '
        Me.chkUpdateDataVerwendungSensibleArten.Checked = True
        Me.chkUpdateDataVerwendungSensibleArten.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUpdateDataVerwendungSensibleArten.Location = New System.Drawing.Point(12, 45)
        Me.chkUpdateDataVerwendungSensibleArten.Name = "chkUpdateDataVerwendungSensibleArten"
        Me.chkUpdateDataVerwendungSensibleArten.Size = New System.Drawing.Size(371, 20)
        Me.chkUpdateDataVerwendungSensibleArten.TabIndex = 1
        Me.chkUpdateDataVerwendungSensibleArten.Values.Text = "Verwendung: Bei sensiblen Arten auf" &
    " [Keine Herausgabe] setzen"
        '
        'chkUpdateDataVerwendung
        '
        Me.chkUpdateDataVerwendung.Checked = True
        Me.chkUpdateDataVerwendung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUpdateDataVerwendung.Location = New System.Drawing.Point(12, 19)
        Me.chkUpdateDataVerwendung.Name = "chkUpdateDataVerwendung"
        Me.chkUpdateDataVerwendung.Size = New System.Drawing.Size(359, 20)
        Me.chkUpdateDataVerwendung.TabIndex = 0
        Me.chkUpdateDataVerwendung.Values.Text = "Verwendung: Leere Einträge auf [Ohn" &
    "e Einschränkung] setzen"
        '
        'frmAssiCheckMBCS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(659, 461)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiCheckMBCS"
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
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.Page_DataSourceMode_Extern, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_DataSourceMode_Extern.ResumeLayout(False)
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup2.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.ResumeLayout(False)
        CType(Me.Page_DataSourceMode_Intern, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_DataSourceMode_Intern.ResumeLayout(False)
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel5.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup3.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup3.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup3.ResumeLayout(False)
        CType(Me.Page_Filename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Filename.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup1.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        CType(Me.Page_MBCS_Storage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MBCS_Storage.ResumeLayout(False)
        CType(Me.KryptonPanel8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel8.ResumeLayout(False)
        CType(Me.KryptonGroupBox9.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox9.Panel.ResumeLayout(False)
        Me.KryptonGroupBox9.Panel.PerformLayout()
        CType(Me.KryptonGroupBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox9.ResumeLayout(False)
        CType(Me.Page_ImportDataBaseProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ImportDataBaseProperties.ResumeLayout(False)
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel4.ResumeLayout(False)
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.ResumeLayout(False)
        CType(Me.GridGrouping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page_CheckGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_CheckGroup.ResumeLayout(False)
        CType(Me.KryptonPanel7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel7.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup5.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup5.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup5.ResumeLayout(False)
        CType(Me.Page_CheckItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_CheckItems.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.grpCheckItems.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCheckItems.Panel.ResumeLayout(False)
        Me.grpCheckItems.Panel.PerformLayout()
        CType(Me.grpCheckItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCheckItems.ResumeLayout(False)
        CType(Me.Page_Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties.ResumeLayout(False)
        CType(Me.KryptonPanel10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel10.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup7.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup7.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup7.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup7.ResumeLayout(False)
        CType(Me.Page_UserChecks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_UserChecks.ResumeLayout(False)
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel6.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup4.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup4.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup4.ResumeLayout(False)
        CType(Me.Page_UpdateData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_UpdateData.ResumeLayout(False)
        CType(Me.KryptonPanel11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel11.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup8.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup8.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup8.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup8.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
