Partial Class frmAssiExportMBCS
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_Datasource = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optNoData = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optDataBase = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFilter = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Page_Filename = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpShapeFile = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkAddWorkerItems = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.optXML = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optMBCEX = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.chkExportDocuments_Files = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.optMBCE = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_OnlineData = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel8 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBoxOnlineData = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.PanelPublic = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtStoragePassword = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDocuments_FilesOnline = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkExportDocuments_FilesOnline = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtStorageEMail = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtStorageUserName = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtStorageDescription = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Properties = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkExportKorrekturElemente = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkExportBehoerdenintern = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkExportDeleted = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoIntern = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_RemoveItems = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel11 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.KryptonHeaderGroup4 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdRemoveZusatzfelderAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRemoveZusatzfelderRemove = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRemoveZusatzfelderClear = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstRemoveZusatzfelder = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.chkRemoveItems_Bemerkung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkRemoveItems_Ortsbezeichnung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkRemoveItems_Bestimmer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkRemoveItems_Beobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_MasterData = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox4 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkExportDeletedMasterdata = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cmdUncheckAllStammdaten = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdCheckAllStammdaten = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.chkMasterDataLiteratur = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMasterDataRegionen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMasterDataOrte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMasterDataAtlas = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMasterDataBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMasterDataHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMasterDataSammlung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_FFHDaten = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel6 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox5 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkExportFFHSelectedOrte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFFHLRT = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkExportFFHBeobachtungen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboBundesland = New NORNERIO.Standard.GIS.Combo_Bundesland()
        Me.chkFFHBundesland = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lblFFHZeitraum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.chkFFHArten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFFHZeitraum = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboFFHZeitraumVon = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboFFHZeitraumBis = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkExportFFHData = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_FFHDaten_Arten = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel9 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdFFHArtenAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdFFHArtenRemove = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdFFHArtenClear = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstFFHArten = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.Page_FFHDaten_LRT = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel10 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdFFHLRTAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdFFHLRTRemove = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdFFHLRTClear = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstFFHLRT = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.Page_LockStatus = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkExportLockStatusHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkExportLockStatusBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkExportLockStatusOrteUndGebiete = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkExportLockStatusBeobachtungen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonPanel7 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox7 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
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
        CType(Me.Page_Filename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Filename.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpShapeFile.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShapeFile.Panel.SuspendLayout()
        Me.grpShapeFile.SuspendLayout()
        CType(Me.Page_OnlineData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_OnlineData.SuspendLayout()
        CType(Me.KryptonPanel8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel8.SuspendLayout()
        CType(Me.KryptonGroupBoxOnlineData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBoxOnlineData.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBoxOnlineData.Panel.SuspendLayout()
        Me.KryptonGroupBoxOnlineData.SuspendLayout()
        CType(Me.PanelPublic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPublic.SuspendLayout()
        CType(Me.Page_Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties.SuspendLayout()
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel5.SuspendLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox1.Panel.SuspendLayout()
        Me.KryptonGroupBox1.SuspendLayout()
        CType(Me.Page_RemoveItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_RemoveItems.SuspendLayout()
        CType(Me.KryptonPanel11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel11.SuspendLayout()
        CType(Me.KryptonHeaderGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup3.Panel.SuspendLayout()
        Me.KryptonHeaderGroup3.SuspendLayout()
        CType(Me.KryptonHeaderGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup4.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup4.Panel.SuspendLayout()
        Me.KryptonHeaderGroup4.SuspendLayout()
        CType(Me.Page_MasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MasterData.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox4.Panel.SuspendLayout()
        Me.KryptonGroupBox4.SuspendLayout()
        CType(Me.Page_FFHDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_FFHDaten.SuspendLayout()
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel6.SuspendLayout()
        CType(Me.KryptonGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox5.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox5.Panel.SuspendLayout()
        Me.KryptonGroupBox5.SuspendLayout()
        CType(Me.Page_FFHDaten_Arten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_FFHDaten_Arten.SuspendLayout()
        CType(Me.KryptonPanel9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel9.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.Page_FFHDaten_LRT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_FFHDaten_LRT.SuspendLayout()
        CType(Me.KryptonPanel10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel10.SuspendLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup2.Panel.SuspendLayout()
        Me.KryptonHeaderGroup2.SuspendLayout()
        CType(Me.Page_LockStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_LockStatus.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox3.Panel.SuspendLayout()
        Me.KryptonGroupBox3.SuspendLayout()
        CType(Me.KryptonPanel7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel7.SuspendLayout()
        CType(Me.KryptonGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox7.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(392, 391)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Nothing
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(312, 391)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(547, 391)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        '
        '
        '
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(547, 391)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(467, 391)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_OnlineData
        Me.WizardControl.Size = New System.Drawing.Size(627, 419)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Datasource, Me.Page_Filename, Me.Page_OnlineData, Me.Page_Properties, Me.Page_RemoveItems, Me.Page_MasterData, Me.Page_FFHDaten, Me.Page_FFHDaten_Arten, Me.Page_FFHDaten_LRT, Me.Page_LockStatus}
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
        Me.GradientPanel.Size = New System.Drawing.Size(627, 70)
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
        Me.lblDescription.Size = New System.Drawing.Size(183, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page"
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Datasource)
        Me.WizardContainer.Controls.Add(Me.Page_Filename)
        Me.WizardContainer.Controls.Add(Me.Page_OnlineData)
        Me.WizardContainer.Controls.Add(Me.Page_Properties)
        Me.WizardContainer.Controls.Add(Me.Page_RemoveItems)
        Me.WizardContainer.Controls.Add(Me.Page_MasterData)
        Me.WizardContainer.Controls.Add(Me.Page_FFHDaten)
        Me.WizardContainer.Controls.Add(Me.Page_FFHDaten_Arten)
        Me.WizardContainer.Controls.Add(Me.Page_FFHDaten_LRT)
        Me.WizardContainer.Controls.Add(Me.Page_LockStatus)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(627, 308)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Datasource
        '
        Me.Page_Datasource.BackEnabled = False
        Me.Page_Datasource.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Datasource.CancelOverFinish = False
        Me.Page_Datasource.Controls.Add(Me.KryptonPanel4)
        Me.Page_Datasource.FinishEnabled = False
        Me.Page_Datasource.HelpEnabled = False
        Me.Page_Datasource.HelpVisible = False
        Me.Page_Datasource.Location = New System.Drawing.Point(0, 0)
        Me.Page_Datasource.Name = "Page_Datasource"
        Me.Page_Datasource.Size = New System.Drawing.Size(627, 308)
        Me.Page_Datasource.TabIndex = 0
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox2)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonPanel4.Size = New System.Drawing.Size(627, 308)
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
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optNoData)
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optDataBase)
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optFilter)
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(603, 299)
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
        'Page_Filename
        '
        Me.Page_Filename.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Filename.CancelOverFinish = False
        Me.Page_Filename.Controls.Add(Me.KryptonPanel2)
        Me.Page_Filename.FinishEnabled = False
        Me.Page_Filename.HelpVisible = False
        Me.Page_Filename.Location = New System.Drawing.Point(0, 0)
        Me.Page_Filename.Name = "Page_Filename"
        Me.Page_Filename.Size = New System.Drawing.Size(627, 308)
        Me.Page_Filename.TabIndex = 1
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.grpShapeFile)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonPanel2.Size = New System.Drawing.Size(627, 308)
        Me.KryptonPanel2.TabIndex = 6
        '
        'grpShapeFile
        '
        Me.grpShapeFile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpShapeFile.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpShapeFile.HeaderVisibleSecondary = False
        Me.grpShapeFile.Location = New System.Drawing.Point(12, 6)
        Me.grpShapeFile.Name = "grpShapeFile"
        '
        'grpShapeFile.Panel
        '
        Me.grpShapeFile.Panel.Controls.Add(Me.chkAddWorkerItems)
        Me.grpShapeFile.Panel.Controls.Add(Me.optXML)
        Me.grpShapeFile.Panel.Controls.Add(Me.optMBCEX)
        Me.grpShapeFile.Panel.Controls.Add(Me.chkExportDocuments_Files)
        Me.grpShapeFile.Panel.Controls.Add(Me.optMBCE)
        Me.grpShapeFile.Panel.Controls.Add(Me.txtFileName)
        Me.grpShapeFile.Size = New System.Drawing.Size(603, 299)
        Me.grpShapeFile.TabIndex = 4
        Me.grpShapeFile.ValuesPrimary.Heading = "Ausgabedatei festlegen"
        Me.grpShapeFile.ValuesPrimary.Image = Nothing
        '
        'chkAddWorkerItems
        '
        Me.chkAddWorkerItems.Location = New System.Drawing.Point(11, 172)
        Me.chkAddWorkerItems.Name = "chkAddWorkerItems"
        Me.chkAddWorkerItems.Size = New System.Drawing.Size(373, 20)
        Me.chkAddWorkerItems.TabIndex = 7
        Me.chkAddWorkerItems.Values.Text = "Export über den MultiBaseCS Service durchführen (Batch Export)"
        '
        'optXML
        '
        Me.optXML.Location = New System.Drawing.Point(11, 107)
        Me.optXML.Name = "optXML"
        Me.optXML.Size = New System.Drawing.Size(189, 20)
        Me.optXML.TabIndex = 6
        Me.optXML.Values.Text = "MultiBaseCS XML-Datei (*.xml)"
        '
        'optMBCEX
        '
        Me.optMBCEX.Location = New System.Drawing.Point(11, 81)
        Me.optMBCEX.Name = "optMBCEX"
        Me.optMBCEX.Size = New System.Drawing.Size(240, 20)
        Me.optMBCEX.TabIndex = 5
        Me.optMBCEX.Values.Text = "MultiBaseCS Austauschformat (*.mbcex)"
        '
        'chkExportDocuments_Files
        '
        Me.chkExportDocuments_Files.Location = New System.Drawing.Point(11, 146)
        Me.chkExportDocuments_Files.Name = "chkExportDocuments_Files"
        Me.chkExportDocuments_Files.Size = New System.Drawing.Size(255, 20)
        Me.chkExportDocuments_Files.TabIndex = 4
        Me.chkExportDocuments_Files.Values.Text = "Bilder und Dokumente als Datei verpacken"
        '
        'optMBCE
        '
        Me.optMBCE.Checked = True
        Me.optMBCE.Location = New System.Drawing.Point(11, 55)
        Me.optMBCE.Name = "optMBCE"
        Me.optMBCE.Size = New System.Drawing.Size(202, 20)
        Me.optMBCE.TabIndex = 2
        Me.optMBCE.Values.Text = "MultiBaseCS Datenbank (*.mbce)"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleName = "Ausgabedatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFileName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFileName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFileName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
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
        Me.txtFileName.Size = New System.Drawing.Size(571, 21)
        Me.txtFileName.TabIndex = 0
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
        'Page_OnlineData
        '
        Me.Page_OnlineData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_OnlineData.CancelOverFinish = False
        Me.Page_OnlineData.Controls.Add(Me.KryptonPanel8)
        Me.Page_OnlineData.FinishEnabled = False
        Me.Page_OnlineData.HelpVisible = False
        Me.Page_OnlineData.Location = New System.Drawing.Point(0, 0)
        Me.Page_OnlineData.Name = "Page_OnlineData"
        Me.Page_OnlineData.Size = New System.Drawing.Size(627, 308)
        Me.Page_OnlineData.TabIndex = 3
        Me.Page_OnlineData.Visible = False
        '
        'KryptonPanel8
        '
        Me.KryptonPanel8.Controls.Add(Me.KryptonGroupBoxOnlineData)
        Me.KryptonPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel8.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel8.Name = "KryptonPanel8"
        Me.KryptonPanel8.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonPanel8.Size = New System.Drawing.Size(627, 308)
        Me.KryptonPanel8.TabIndex = 8
        '
        'KryptonGroupBoxOnlineData
        '
        Me.KryptonGroupBoxOnlineData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBoxOnlineData.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBoxOnlineData.HeaderVisibleSecondary = False
        Me.KryptonGroupBoxOnlineData.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBoxOnlineData.Name = "KryptonGroupBoxOnlineData"
        '
        'KryptonGroupBoxOnlineData.Panel
        '
        Me.KryptonGroupBoxOnlineData.Panel.Controls.Add(Me.PanelPublic)
        Me.KryptonGroupBoxOnlineData.Size = New System.Drawing.Size(603, 299)
        Me.KryptonGroupBoxOnlineData.TabIndex = 6
        Me.KryptonGroupBoxOnlineData.ValuesPrimary.Heading = "Beschreibung und Kennwort für diesen Export"
        Me.KryptonGroupBoxOnlineData.ValuesPrimary.Image = Nothing
        '
        'PanelPublic
        '
        Me.PanelPublic.Controls.Add(Me.txtStoragePassword)
        Me.PanelPublic.Controls.Add(Me.txtDocuments_FilesOnline)
        Me.PanelPublic.Controls.Add(Me.chkExportDocuments_FilesOnline)
        Me.PanelPublic.Controls.Add(Me.txtStorageEMail)
        Me.PanelPublic.Controls.Add(Me.txtStorageUserName)
        Me.PanelPublic.Controls.Add(Me.txtStorageDescription)
        Me.PanelPublic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPublic.Location = New System.Drawing.Point(0, 0)
        Me.PanelPublic.Name = "PanelPublic"
        Me.PanelPublic.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.PanelPublic.Size = New System.Drawing.Size(601, 276)
        Me.PanelPublic.TabIndex = 3
        '
        'txtStoragePassword
        '
        Me.txtStoragePassword.AccessibleName = "Kennwort (optional)"
        Me.txtStoragePassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStoragePassword.AllowedChars = ""
        Me.txtStoragePassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStoragePassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStoragePassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStoragePassword.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStoragePassword.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStoragePassword.ButtonImageUser = Nothing
        Me.txtStoragePassword.ButtonTabStop = False
        Me.txtStoragePassword.ButtonToolTip = "Kennwort anzeigen"
        Me.txtStoragePassword.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStoragePassword.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStoragePassword.ContextMenuInt = Nothing
        Me.txtStoragePassword.DisplayMember = ""
        Me.txtStoragePassword.DisplayText = ""
        Me.txtStoragePassword.DropDownWidth = 80
        Me.txtStoragePassword.EingabeToolTip = ""
        Me.txtStoragePassword.Einheit = "Label1"
        Me.txtStoragePassword.EinheitWidth = 30
        Me.txtStoragePassword.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStoragePassword.FileDialog_FilterIndex = 1
        Me.txtStoragePassword.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStoragePassword.FileDialog_ShowNewFolderButton = True
        Me.txtStoragePassword.ForeColor = System.Drawing.Color.Coral
        Me.txtStoragePassword.IsButtonEnabled = True
        Me.txtStoragePassword.IsButtonVisible = True
        Me.txtStoragePassword.IsCheckForDistinctValues = True
        Me.txtStoragePassword.IsCheckForListItems = False
        Me.txtStoragePassword.IsDisableEvents = False
        Me.txtStoragePassword.IsEinheitVisible = False
        Me.txtStoragePassword.IsLabelBold = False
        Me.txtStoragePassword.IsLabelVisible = True
        Me.txtStoragePassword.IsMultiLine = False
        Me.txtStoragePassword.IsReadOnly = False
        Me.txtStoragePassword.IsShowActiveBackColor = False
        Me.txtStoragePassword.IsShowReadOnlyBackColor = True
        Me.txtStoragePassword.IsSorted = True
        Me.txtStoragePassword.IsUseAdjustWidthComboBox = True
        Me.txtStoragePassword.Label = "Kennwort (optional)"
        Me.txtStoragePassword.LabelWidth = 140
        Me.txtStoragePassword.Location = New System.Drawing.Point(11, 62)
        Me.txtStoragePassword.MaxLength = 32767
        Me.txtStoragePassword.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStoragePassword.Name = "txtStoragePassword"
        Me.txtStoragePassword.OLEDBConnection = Nothing
        Me.txtStoragePassword.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStoragePassword.SelectOnFocus = True
        Me.txtStoragePassword.SelectSQL = ""
        Me.txtStoragePassword.Size = New System.Drawing.Size(577, 21)
        Me.txtStoragePassword.TabIndex = 2
        Me.txtStoragePassword.TagExt = Nothing
        Me.txtStoragePassword.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStoragePassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStoragePassword.TextBackColor = System.Drawing.Color.White
        Me.txtStoragePassword.TextBorderColor = Nothing
        Me.txtStoragePassword.TextColor = System.Drawing.Color.Black
        Me.txtStoragePassword.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStoragePassword.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStoragePassword.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
        Me.txtStoragePassword.Value = ""
        Me.txtStoragePassword.ValueMember = ""
        '
        'txtDocuments_FilesOnline
        '
        Me.txtDocuments_FilesOnline.AccessibleName = "Ausgabedatei"
        Me.txtDocuments_FilesOnline.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDocuments_FilesOnline.AllowedChars = ""
        Me.txtDocuments_FilesOnline.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDocuments_FilesOnline.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDocuments_FilesOnline.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDocuments_FilesOnline.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDocuments_FilesOnline.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDocuments_FilesOnline.ButtonImageUser = Nothing
        Me.txtDocuments_FilesOnline.ButtonTabStop = False
        Me.txtDocuments_FilesOnline.ButtonToolTip = ""
        Me.txtDocuments_FilesOnline.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDocuments_FilesOnline.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDocuments_FilesOnline.ContextMenuInt = Nothing
        Me.txtDocuments_FilesOnline.DisplayMember = ""
        Me.txtDocuments_FilesOnline.DisplayText = ""
        Me.txtDocuments_FilesOnline.DropDownWidth = 80
        Me.txtDocuments_FilesOnline.EingabeToolTip = ""
        Me.txtDocuments_FilesOnline.Einheit = "Label1"
        Me.txtDocuments_FilesOnline.EinheitWidth = 30
        Me.txtDocuments_FilesOnline.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDocuments_FilesOnline.FileDialog_FilterIndex = 1
        Me.txtDocuments_FilesOnline.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDocuments_FilesOnline.FileDialog_ShowNewFolderButton = True
        Me.txtDocuments_FilesOnline.ForeColor = System.Drawing.Color.Coral
        Me.txtDocuments_FilesOnline.IsButtonEnabled = True
        Me.txtDocuments_FilesOnline.IsButtonVisible = True
        Me.txtDocuments_FilesOnline.IsCheckForDistinctValues = True
        Me.txtDocuments_FilesOnline.IsCheckForListItems = False
        Me.txtDocuments_FilesOnline.IsDisableEvents = False
        Me.txtDocuments_FilesOnline.IsEinheitVisible = False
        Me.txtDocuments_FilesOnline.IsLabelBold = False
        Me.txtDocuments_FilesOnline.IsLabelVisible = True
        Me.txtDocuments_FilesOnline.IsMultiLine = False
        Me.txtDocuments_FilesOnline.IsReadOnly = False
        Me.txtDocuments_FilesOnline.IsShowActiveBackColor = False
        Me.txtDocuments_FilesOnline.IsShowReadOnlyBackColor = True
        Me.txtDocuments_FilesOnline.IsSorted = True
        Me.txtDocuments_FilesOnline.IsUseAdjustWidthComboBox = True
        Me.txtDocuments_FilesOnline.Label = "Ausgabedatei"
        Me.txtDocuments_FilesOnline.LabelWidth = 140
        Me.txtDocuments_FilesOnline.Location = New System.Drawing.Point(12, 243)
        Me.txtDocuments_FilesOnline.Margin = New System.Windows.Forms.Padding(1)
        Me.txtDocuments_FilesOnline.MaxLength = 32767
        Me.txtDocuments_FilesOnline.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDocuments_FilesOnline.Name = "txtDocuments_FilesOnline"
        Me.txtDocuments_FilesOnline.OLEDBConnection = Nothing
        Me.txtDocuments_FilesOnline.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDocuments_FilesOnline.SelectOnFocus = True
        Me.txtDocuments_FilesOnline.SelectSQL = ""
        Me.txtDocuments_FilesOnline.Size = New System.Drawing.Size(576, 21)
        Me.txtDocuments_FilesOnline.TabIndex = 6
        Me.txtDocuments_FilesOnline.TagExt = Nothing
        Me.txtDocuments_FilesOnline.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDocuments_FilesOnline.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDocuments_FilesOnline.TextBackColor = System.Drawing.Color.White
        Me.txtDocuments_FilesOnline.TextBorderColor = Nothing
        Me.txtDocuments_FilesOnline.TextColor = System.Drawing.Color.Black
        Me.txtDocuments_FilesOnline.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDocuments_FilesOnline.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDocuments_FilesOnline.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDocuments_FilesOnline.Value = ""
        Me.txtDocuments_FilesOnline.ValueMember = ""
        '
        'chkExportDocuments_FilesOnline
        '
        Me.chkExportDocuments_FilesOnline.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkExportDocuments_FilesOnline.Location = New System.Drawing.Point(18, 219)
        Me.chkExportDocuments_FilesOnline.Name = "chkExportDocuments_FilesOnline"
        Me.chkExportDocuments_FilesOnline.Size = New System.Drawing.Size(255, 20)
        Me.chkExportDocuments_FilesOnline.TabIndex = 5
        Me.chkExportDocuments_FilesOnline.Values.Text = "Bilder und Dokumente als Datei verpacken"
        '
        'txtStorageEMail
        '
        Me.txtStorageEMail.AccessibleName = "Ihre E-Mail-Adresse"
        Me.txtStorageEMail.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStorageEMail.AllowedChars = ""
        Me.txtStorageEMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStorageEMail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStorageEMail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStorageEMail.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStorageEMail.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStorageEMail.ButtonImageUser = Nothing
        Me.txtStorageEMail.ButtonTabStop = False
        Me.txtStorageEMail.ButtonToolTip = ""
        Me.txtStorageEMail.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStorageEMail.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStorageEMail.ContextMenuInt = Nothing
        Me.txtStorageEMail.DisplayMember = ""
        Me.txtStorageEMail.DisplayText = ""
        Me.txtStorageEMail.DropDownWidth = 80
        Me.txtStorageEMail.EingabeToolTip = ""
        Me.txtStorageEMail.Einheit = "Label1"
        Me.txtStorageEMail.EinheitWidth = 30
        Me.txtStorageEMail.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStorageEMail.FileDialog_FilterIndex = 1
        Me.txtStorageEMail.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStorageEMail.FileDialog_ShowNewFolderButton = True
        Me.txtStorageEMail.ForeColor = System.Drawing.Color.Coral
        Me.txtStorageEMail.IsButtonEnabled = True
        Me.txtStorageEMail.IsButtonVisible = False
        Me.txtStorageEMail.IsCheckForDistinctValues = True
        Me.txtStorageEMail.IsCheckForListItems = False
        Me.txtStorageEMail.IsDisableEvents = False
        Me.txtStorageEMail.IsEinheitVisible = False
        Me.txtStorageEMail.IsLabelBold = False
        Me.txtStorageEMail.IsLabelVisible = True
        Me.txtStorageEMail.IsMultiLine = False
        Me.txtStorageEMail.IsReadOnly = False
        Me.txtStorageEMail.IsShowActiveBackColor = False
        Me.txtStorageEMail.IsShowReadOnlyBackColor = True
        Me.txtStorageEMail.IsSorted = True
        Me.txtStorageEMail.IsUseAdjustWidthComboBox = True
        Me.txtStorageEMail.Label = "Ihre E-Mail-Adresse"
        Me.txtStorageEMail.LabelWidth = 140
        Me.txtStorageEMail.Location = New System.Drawing.Point(11, 35)
        Me.txtStorageEMail.MaxLength = 32767
        Me.txtStorageEMail.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStorageEMail.Name = "txtStorageEMail"
        Me.txtStorageEMail.OLEDBConnection = Nothing
        Me.txtStorageEMail.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStorageEMail.SelectOnFocus = True
        Me.txtStorageEMail.SelectSQL = ""
        Me.txtStorageEMail.Size = New System.Drawing.Size(577, 21)
        Me.txtStorageEMail.TabIndex = 1
        Me.txtStorageEMail.TagExt = Nothing
        Me.txtStorageEMail.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStorageEMail.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStorageEMail.TextBackColor = System.Drawing.Color.White
        Me.txtStorageEMail.TextBorderColor = Nothing
        Me.txtStorageEMail.TextColor = System.Drawing.Color.Black
        Me.txtStorageEMail.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStorageEMail.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStorageEMail.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStorageEMail.Value = ""
        Me.txtStorageEMail.ValueMember = ""
        '
        'txtStorageUserName
        '
        Me.txtStorageUserName.AccessibleName = "Ihr Name"
        Me.txtStorageUserName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStorageUserName.AllowedChars = ""
        Me.txtStorageUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStorageUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStorageUserName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStorageUserName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStorageUserName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStorageUserName.ButtonImageUser = Nothing
        Me.txtStorageUserName.ButtonTabStop = False
        Me.txtStorageUserName.ButtonToolTip = ""
        Me.txtStorageUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStorageUserName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStorageUserName.ContextMenuInt = Nothing
        Me.txtStorageUserName.DisplayMember = ""
        Me.txtStorageUserName.DisplayText = ""
        Me.txtStorageUserName.DropDownWidth = 80
        Me.txtStorageUserName.EingabeToolTip = ""
        Me.txtStorageUserName.Einheit = "Label1"
        Me.txtStorageUserName.EinheitWidth = 30
        Me.txtStorageUserName.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStorageUserName.FileDialog_FilterIndex = 1
        Me.txtStorageUserName.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStorageUserName.FileDialog_ShowNewFolderButton = True
        Me.txtStorageUserName.ForeColor = System.Drawing.Color.Coral
        Me.txtStorageUserName.IsButtonEnabled = True
        Me.txtStorageUserName.IsButtonVisible = False
        Me.txtStorageUserName.IsCheckForDistinctValues = True
        Me.txtStorageUserName.IsCheckForListItems = False
        Me.txtStorageUserName.IsDisableEvents = False
        Me.txtStorageUserName.IsEinheitVisible = False
        Me.txtStorageUserName.IsLabelBold = False
        Me.txtStorageUserName.IsLabelVisible = True
        Me.txtStorageUserName.IsMultiLine = False
        Me.txtStorageUserName.IsReadOnly = False
        Me.txtStorageUserName.IsShowActiveBackColor = False
        Me.txtStorageUserName.IsShowReadOnlyBackColor = True
        Me.txtStorageUserName.IsSorted = True
        Me.txtStorageUserName.IsUseAdjustWidthComboBox = True
        Me.txtStorageUserName.Label = "Ihr Name"
        Me.txtStorageUserName.LabelWidth = 140
        Me.txtStorageUserName.Location = New System.Drawing.Point(11, 8)
        Me.txtStorageUserName.MaxLength = 32767
        Me.txtStorageUserName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStorageUserName.Name = "txtStorageUserName"
        Me.txtStorageUserName.OLEDBConnection = Nothing
        Me.txtStorageUserName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStorageUserName.SelectOnFocus = True
        Me.txtStorageUserName.SelectSQL = ""
        Me.txtStorageUserName.Size = New System.Drawing.Size(577, 21)
        Me.txtStorageUserName.TabIndex = 0
        Me.txtStorageUserName.TagExt = Nothing
        Me.txtStorageUserName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStorageUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStorageUserName.TextBackColor = System.Drawing.Color.White
        Me.txtStorageUserName.TextBorderColor = Nothing
        Me.txtStorageUserName.TextColor = System.Drawing.Color.Black
        Me.txtStorageUserName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStorageUserName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStorageUserName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStorageUserName.Value = ""
        Me.txtStorageUserName.ValueMember = ""
        '
        'txtStorageDescription
        '
        Me.txtStorageDescription.AccessibleName = "Beschreibung"
        Me.txtStorageDescription.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStorageDescription.AllowedChars = ""
        Me.txtStorageDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStorageDescription.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStorageDescription.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStorageDescription.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStorageDescription.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStorageDescription.ButtonImageUser = Nothing
        Me.txtStorageDescription.ButtonTabStop = False
        Me.txtStorageDescription.ButtonToolTip = ""
        Me.txtStorageDescription.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStorageDescription.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStorageDescription.ContextMenuInt = Nothing
        Me.txtStorageDescription.DisplayMember = ""
        Me.txtStorageDescription.DisplayText = ""
        Me.txtStorageDescription.DropDownWidth = 80
        Me.txtStorageDescription.EingabeToolTip = ""
        Me.txtStorageDescription.Einheit = "Label1"
        Me.txtStorageDescription.EinheitWidth = 30
        Me.txtStorageDescription.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStorageDescription.FileDialog_FilterIndex = 1
        Me.txtStorageDescription.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStorageDescription.FileDialog_ShowNewFolderButton = True
        Me.txtStorageDescription.ForeColor = System.Drawing.Color.Coral
        Me.txtStorageDescription.IsButtonEnabled = True
        Me.txtStorageDescription.IsButtonVisible = False
        Me.txtStorageDescription.IsCheckForDistinctValues = True
        Me.txtStorageDescription.IsCheckForListItems = False
        Me.txtStorageDescription.IsDisableEvents = False
        Me.txtStorageDescription.IsEinheitVisible = False
        Me.txtStorageDescription.IsLabelBold = False
        Me.txtStorageDescription.IsLabelVisible = True
        Me.txtStorageDescription.IsMultiLine = True
        Me.txtStorageDescription.IsReadOnly = False
        Me.txtStorageDescription.IsShowActiveBackColor = False
        Me.txtStorageDescription.IsShowReadOnlyBackColor = True
        Me.txtStorageDescription.IsSorted = True
        Me.txtStorageDescription.IsUseAdjustWidthComboBox = True
        Me.txtStorageDescription.Label = "Beschreibung"
        Me.txtStorageDescription.LabelWidth = 140
        Me.txtStorageDescription.Location = New System.Drawing.Point(11, 89)
        Me.txtStorageDescription.MaxLength = 32767
        Me.txtStorageDescription.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStorageDescription.Name = "txtStorageDescription"
        Me.txtStorageDescription.OLEDBConnection = Nothing
        Me.txtStorageDescription.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStorageDescription.SelectOnFocus = True
        Me.txtStorageDescription.SelectSQL = ""
        Me.txtStorageDescription.Size = New System.Drawing.Size(577, 124)
        Me.txtStorageDescription.TabIndex = 3
        Me.txtStorageDescription.TagExt = Nothing
        Me.txtStorageDescription.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStorageDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStorageDescription.TextBackColor = System.Drawing.Color.White
        Me.txtStorageDescription.TextBorderColor = Nothing
        Me.txtStorageDescription.TextColor = System.Drawing.Color.Black
        Me.txtStorageDescription.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStorageDescription.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStorageDescription.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStorageDescription.Value = ""
        Me.txtStorageDescription.ValueMember = ""
        '
        'Page_Properties
        '
        Me.Page_Properties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties.CancelOverFinish = False
        Me.Page_Properties.Controls.Add(Me.KryptonPanel5)
        Me.Page_Properties.FinishEnabled = False
        Me.Page_Properties.HelpVisible = False
        Me.Page_Properties.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties.Name = "Page_Properties"
        Me.Page_Properties.Size = New System.Drawing.Size(627, 308)
        Me.Page_Properties.TabIndex = 2
        '
        'KryptonPanel5
        '
        Me.KryptonPanel5.Controls.Add(Me.KryptonGroupBox1)
        Me.KryptonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel5.Name = "KryptonPanel5"
        Me.KryptonPanel5.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonPanel5.Size = New System.Drawing.Size(627, 308)
        Me.KryptonPanel5.TabIndex = 5
        '
        'KryptonGroupBox1
        '
        Me.KryptonGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox1.HeaderVisibleSecondary = False
        Me.KryptonGroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox1.Name = "KryptonGroupBox1"
        '
        'KryptonGroupBox1.Panel
        '
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkExportKorrekturElemente)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkExportBehoerdenintern)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkExportDeleted)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkNoIntern)
        Me.KryptonGroupBox1.Size = New System.Drawing.Size(603, 299)
        Me.KryptonGroupBox1.TabIndex = 3
        Me.KryptonGroupBox1.ValuesPrimary.Heading = "Exportoptionen"
        Me.KryptonGroupBox1.ValuesPrimary.Image = Nothing
        '
        'chkExportKorrekturElemente
        '
        Me.chkExportKorrekturElemente.Checked = True
        Me.chkExportKorrekturElemente.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExportKorrekturElemente.Location = New System.Drawing.Point(19, 90)
        Me.chkExportKorrekturElemente.Name = "chkExportKorrekturElemente"
        Me.chkExportKorrekturElemente.Size = New System.Drawing.Size(218, 20)
        Me.chkExportKorrekturElemente.TabIndex = 4
        Me.chkExportKorrekturElemente.Values.Text = "Korrekturinformationen exportieren"
        '
        'chkExportBehoerdenintern
        '
        Me.chkExportBehoerdenintern.Location = New System.Drawing.Point(37, 38)
        Me.chkExportBehoerdenintern.Name = "chkExportBehoerdenintern"
        Me.chkExportBehoerdenintern.Size = New System.Drawing.Size(265, 20)
        Me.chkExportBehoerdenintern.TabIndex = 1
        Me.chkExportBehoerdenintern.Values.Text = "Behördeninterne Datensätze mit exportieren"
        '
        'chkExportDeleted
        '
        Me.chkExportDeleted.Checked = True
        Me.chkExportDeleted.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExportDeleted.Location = New System.Drawing.Point(19, 64)
        Me.chkExportDeleted.Name = "chkExportDeleted"
        Me.chkExportDeleted.Size = New System.Drawing.Size(232, 20)
        Me.chkExportDeleted.TabIndex = 2
        Me.chkExportDeleted.Values.Text = "Gelöschte Beobachtungen exportieren"
        '
        'chkNoIntern
        '
        Me.chkNoIntern.Checked = True
        Me.chkNoIntern.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNoIntern.Location = New System.Drawing.Point(19, 12)
        Me.chkNoIntern.Name = "chkNoIntern"
        Me.chkNoIntern.Size = New System.Drawing.Size(480, 20)
        Me.chkNoIntern.TabIndex = 0
        Me.chkNoIntern.Values.Text = "Verwendung beachten (kein Export bei: keine Herausgabe bzw. nur behördenintern)"
        '
        'Page_RemoveItems
        '
        Me.Page_RemoveItems.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_RemoveItems.CancelOverFinish = False
        Me.Page_RemoveItems.Controls.Add(Me.KryptonPanel11)
        Me.Page_RemoveItems.FinishEnabled = False
        Me.Page_RemoveItems.HelpVisible = False
        Me.Page_RemoveItems.Location = New System.Drawing.Point(0, 0)
        Me.Page_RemoveItems.Name = "Page_RemoveItems"
        Me.Page_RemoveItems.Size = New System.Drawing.Size(627, 308)
        Me.Page_RemoveItems.TabIndex = 7
        '
        'KryptonPanel11
        '
        Me.KryptonPanel11.Controls.Add(Me.KryptonHeaderGroup3)
        Me.KryptonPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel11.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel11.Name = "KryptonPanel11"
        Me.KryptonPanel11.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonPanel11.Size = New System.Drawing.Size(627, 308)
        Me.KryptonPanel11.TabIndex = 7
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
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.KryptonHeaderGroup4)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.chkRemoveItems_Bemerkung)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.chkRemoveItems_Ortsbezeichnung)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.chkRemoveItems_Bestimmer)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.chkRemoveItems_Beobachter)
        Me.KryptonHeaderGroup3.Size = New System.Drawing.Size(603, 299)
        Me.KryptonHeaderGroup3.TabIndex = 3
        Me.KryptonHeaderGroup3.ValuesPrimary.Heading = "Exportoptionen zum Entfernen von Informationen"
        Me.KryptonHeaderGroup3.ValuesPrimary.Image = Nothing
        '
        'KryptonHeaderGroup4
        '
        Me.KryptonHeaderGroup4.AllowButtonSpecToolTips = True
        Me.KryptonHeaderGroup4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup4.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdRemoveZusatzfelderAdd, Me.cmdRemoveZusatzfelderRemove, Me.cmdRemoveZusatzfelderClear})
        Me.KryptonHeaderGroup4.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup4.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup4.Location = New System.Drawing.Point(12, 116)
        Me.KryptonHeaderGroup4.Margin = New System.Windows.Forms.Padding(10)
        Me.KryptonHeaderGroup4.Name = "KryptonHeaderGroup4"
        '
        'KryptonHeaderGroup4.Panel
        '
        Me.KryptonHeaderGroup4.Panel.Controls.Add(Me.lstRemoveZusatzfelder)
        Me.KryptonHeaderGroup4.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.KryptonHeaderGroup4.Size = New System.Drawing.Size(579, 150)
        Me.KryptonHeaderGroup4.TabIndex = 19
        Me.KryptonHeaderGroup4.ValuesPrimary.Heading = "zu entfernende Zusatzfelder"
        Me.KryptonHeaderGroup4.ValuesPrimary.Image = Nothing
        '
        'cmdRemoveZusatzfelderAdd
        '
        Me.cmdRemoveZusatzfelderAdd.UniqueName = "48cc0ea021a24fdcb73855f2736cd79e"
        '
        'cmdRemoveZusatzfelderRemove
        '
        Me.cmdRemoveZusatzfelderRemove.UniqueName = "b8c09df0352f4d6994e006ae48235637"
        '
        'cmdRemoveZusatzfelderClear
        '
        Me.cmdRemoveZusatzfelderClear.UniqueName = "d3a6c34046024ccd8643a1bcb08c9733"
        '
        'lstRemoveZusatzfelder
        '
        Me.lstRemoveZusatzfelder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRemoveZusatzfelder.FormattingEnabled = True
        Me.lstRemoveZusatzfelder.Location = New System.Drawing.Point(10, 10)
        Me.lstRemoveZusatzfelder.Name = "lstRemoveZusatzfelder"
        Me.lstRemoveZusatzfelder.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstRemoveZusatzfelder.Size = New System.Drawing.Size(557, 107)
        Me.lstRemoveZusatzfelder.TabIndex = 10
        Me.lstRemoveZusatzfelder.TabStop = False
        '
        'chkRemoveItems_Bemerkung
        '
        Me.chkRemoveItems_Bemerkung.Location = New System.Drawing.Point(19, 90)
        Me.chkRemoveItems_Bemerkung.Name = "chkRemoveItems_Bemerkung"
        Me.chkRemoveItems_Bemerkung.Size = New System.Drawing.Size(142, 20)
        Me.chkRemoveItems_Bemerkung.TabIndex = 18
        Me.chkRemoveItems_Bemerkung.Values.Text = "Bemerkung entfernen"
        '
        'chkRemoveItems_Ortsbezeichnung
        '
        Me.chkRemoveItems_Ortsbezeichnung.Location = New System.Drawing.Point(19, 64)
        Me.chkRemoveItems_Ortsbezeichnung.Name = "chkRemoveItems_Ortsbezeichnung"
        Me.chkRemoveItems_Ortsbezeichnung.Size = New System.Drawing.Size(172, 20)
        Me.chkRemoveItems_Ortsbezeichnung.TabIndex = 17
        Me.chkRemoveItems_Ortsbezeichnung.Values.Text = "Ortsbezeichnung entfernen"
        '
        'chkRemoveItems_Bestimmer
        '
        Me.chkRemoveItems_Bestimmer.Location = New System.Drawing.Point(19, 38)
        Me.chkRemoveItems_Bestimmer.Name = "chkRemoveItems_Bestimmer"
        Me.chkRemoveItems_Bestimmer.Size = New System.Drawing.Size(138, 20)
        Me.chkRemoveItems_Bestimmer.TabIndex = 16
        Me.chkRemoveItems_Bestimmer.Values.Text = "Bestimmer entfernen"
        '
        'chkRemoveItems_Beobachter
        '
        Me.chkRemoveItems_Beobachter.Location = New System.Drawing.Point(19, 12)
        Me.chkRemoveItems_Beobachter.Name = "chkRemoveItems_Beobachter"
        Me.chkRemoveItems_Beobachter.Size = New System.Drawing.Size(142, 20)
        Me.chkRemoveItems_Beobachter.TabIndex = 15
        Me.chkRemoveItems_Beobachter.Values.Text = "Beobachter entfernen"
        '
        'Page_MasterData
        '
        Me.Page_MasterData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_MasterData.CancelOverFinish = False
        Me.Page_MasterData.Controls.Add(Me.KryptonPanel3)
        Me.Page_MasterData.HelpVisible = False
        Me.Page_MasterData.Location = New System.Drawing.Point(0, 0)
        Me.Page_MasterData.Name = "Page_MasterData"
        Me.Page_MasterData.NextEnabled = False
        Me.Page_MasterData.Size = New System.Drawing.Size(627, 308)
        Me.Page_MasterData.TabIndex = 3
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.KryptonGroupBox4)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonPanel3.Size = New System.Drawing.Size(627, 308)
        Me.KryptonPanel3.TabIndex = 6
        '
        'KryptonGroupBox4
        '
        Me.KryptonGroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox4.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox4.HeaderVisibleSecondary = False
        Me.KryptonGroupBox4.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox4.Name = "KryptonGroupBox4"
        '
        'KryptonGroupBox4.Panel
        '
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkExportDeletedMasterdata)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.cmdUncheckAllStammdaten)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.cmdCheckAllStammdaten)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataLiteratur)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataRegionen)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataOrte)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataAtlas)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataBeobachter)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataHerkunft)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataSammlung)
        Me.KryptonGroupBox4.Size = New System.Drawing.Size(603, 299)
        Me.KryptonGroupBox4.TabIndex = 3
        Me.KryptonGroupBox4.ValuesPrimary.Heading = "Exportumfang festlegen"
        Me.KryptonGroupBox4.ValuesPrimary.Image = Nothing
        '
        'chkExportDeletedMasterdata
        '
        Me.chkExportDeletedMasterdata.Location = New System.Drawing.Point(19, 194)
        Me.chkExportDeletedMasterdata.Name = "chkExportDeletedMasterdata"
        Me.chkExportDeletedMasterdata.Size = New System.Drawing.Size(216, 20)
        Me.chkExportDeletedMasterdata.TabIndex = 7
        Me.chkExportDeletedMasterdata.Values.Text = "Gelöschte Stammdaten exportieren"
        '
        'cmdUncheckAllStammdaten
        '
        Me.cmdUncheckAllStammdaten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUncheckAllStammdaten.Location = New System.Drawing.Point(480, 225)
        Me.cmdUncheckAllStammdaten.Name = "cmdUncheckAllStammdaten"
        Me.cmdUncheckAllStammdaten.Size = New System.Drawing.Size(106, 25)
        Me.cmdUncheckAllStammdaten.TabIndex = 9
        Me.cmdUncheckAllStammdaten.Values.Text = "Alle abwählen"
        '
        'cmdCheckAllStammdaten
        '
        Me.cmdCheckAllStammdaten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCheckAllStammdaten.Location = New System.Drawing.Point(368, 225)
        Me.cmdCheckAllStammdaten.Name = "cmdCheckAllStammdaten"
        Me.cmdCheckAllStammdaten.Size = New System.Drawing.Size(106, 25)
        Me.cmdCheckAllStammdaten.TabIndex = 8
        Me.cmdCheckAllStammdaten.Values.Text = "Alle auswählen"
        '
        'chkMasterDataLiteratur
        '
        Me.chkMasterDataLiteratur.Location = New System.Drawing.Point(19, 168)
        Me.chkMasterDataLiteratur.Name = "chkMasterDataLiteratur"
        Me.chkMasterDataLiteratur.Size = New System.Drawing.Size(357, 20)
        Me.chkMasterDataLiteratur.TabIndex = 6
        Me.chkMasterDataLiteratur.Values.Text = "Nur verwendete oder markierte Literaturangaben exportieren"
        '
        'chkMasterDataRegionen
        '
        Me.chkMasterDataRegionen.Location = New System.Drawing.Point(19, 142)
        Me.chkMasterDataRegionen.Name = "chkMasterDataRegionen"
        Me.chkMasterDataRegionen.Size = New System.Drawing.Size(371, 20)
        Me.chkMasterDataRegionen.TabIndex = 5
        Me.chkMasterDataRegionen.Values.Text = "Nur verwendete oder markierte räumliche Einheiten exportieren"
        '
        'chkMasterDataOrte
        '
        Me.chkMasterDataOrte.Location = New System.Drawing.Point(19, 116)
        Me.chkMasterDataOrte.Name = "chkMasterDataOrte"
        Me.chkMasterDataOrte.Size = New System.Drawing.Size(358, 20)
        Me.chkMasterDataOrte.TabIndex = 4
        Me.chkMasterDataOrte.Values.Text = "Nur verwendete oder markierte Orte und Gebiete exportieren"
        '
        'chkMasterDataAtlas
        '
        Me.chkMasterDataAtlas.Location = New System.Drawing.Point(19, 90)
        Me.chkMasterDataAtlas.Name = "chkMasterDataAtlas"
        Me.chkMasterDataAtlas.Size = New System.Drawing.Size(310, 20)
        Me.chkMasterDataAtlas.TabIndex = 3
        Me.chkMasterDataAtlas.Values.Text = "Nur verwendete oder markierte Atlanten exportieren"
        '
        'chkMasterDataBeobachter
        '
        Me.chkMasterDataBeobachter.Location = New System.Drawing.Point(19, 12)
        Me.chkMasterDataBeobachter.Name = "chkMasterDataBeobachter"
        Me.chkMasterDataBeobachter.Size = New System.Drawing.Size(326, 20)
        Me.chkMasterDataBeobachter.TabIndex = 0
        Me.chkMasterDataBeobachter.Values.Text = "Nur verwendete oder markierte Beobachter exportieren"
        '
        'chkMasterDataHerkunft
        '
        Me.chkMasterDataHerkunft.Location = New System.Drawing.Point(19, 38)
        Me.chkMasterDataHerkunft.Name = "chkMasterDataHerkunft"
        Me.chkMasterDataHerkunft.Size = New System.Drawing.Size(318, 20)
        Me.chkMasterDataHerkunft.TabIndex = 1
        Me.chkMasterDataHerkunft.Values.Text = "Nur verwendete oder markierte Herkünfte exportieren"
        '
        'chkMasterDataSammlung
        '
        Me.chkMasterDataSammlung.Location = New System.Drawing.Point(19, 64)
        Me.chkMasterDataSammlung.Name = "chkMasterDataSammlung"
        Me.chkMasterDataSammlung.Size = New System.Drawing.Size(336, 20)
        Me.chkMasterDataSammlung.TabIndex = 2
        Me.chkMasterDataSammlung.Values.Text = "Nur verwendete oder markierte Sammlungen exportieren"
        '
        'Page_FFHDaten
        '
        Me.Page_FFHDaten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_FFHDaten.CancelOverFinish = False
        Me.Page_FFHDaten.Controls.Add(Me.KryptonPanel6)
        Me.Page_FFHDaten.HelpVisible = False
        Me.Page_FFHDaten.Location = New System.Drawing.Point(0, 0)
        Me.Page_FFHDaten.Name = "Page_FFHDaten"
        Me.Page_FFHDaten.Size = New System.Drawing.Size(627, 308)
        Me.Page_FFHDaten.TabIndex = 4
        '
        'KryptonPanel6
        '
        Me.KryptonPanel6.Controls.Add(Me.KryptonGroupBox5)
        Me.KryptonPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel6.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel6.Name = "KryptonPanel6"
        Me.KryptonPanel6.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonPanel6.Size = New System.Drawing.Size(627, 308)
        Me.KryptonPanel6.TabIndex = 6
        '
        'KryptonGroupBox5
        '
        Me.KryptonGroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox5.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox5.HeaderVisibleSecondary = False
        Me.KryptonGroupBox5.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox5.Name = "KryptonGroupBox5"
        '
        'KryptonGroupBox5.Panel
        '
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.chkExportFFHSelectedOrte)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.chkFFHLRT)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.chkExportFFHBeobachtungen)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.cboBundesland)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.chkFFHBundesland)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.lblFFHZeitraum)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.chkFFHArten)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.chkFFHZeitraum)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.cboFFHZeitraumVon)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.cboFFHZeitraumBis)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.chkExportFFHData)
        Me.KryptonGroupBox5.Size = New System.Drawing.Size(603, 299)
        Me.KryptonGroupBox5.TabIndex = 3
        Me.KryptonGroupBox5.ValuesPrimary.Heading = "Exportoptionen FFH-Monitoring"
        Me.KryptonGroupBox5.ValuesPrimary.Image = Nothing
        '
        'chkExportFFHSelectedOrte
        '
        Me.chkExportFFHSelectedOrte.Checked = True
        Me.chkExportFFHSelectedOrte.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExportFFHSelectedOrte.Location = New System.Drawing.Point(19, 38)
        Me.chkExportFFHSelectedOrte.Name = "chkExportFFHSelectedOrte"
        Me.chkExportFFHSelectedOrte.Size = New System.Drawing.Size(241, 20)
        Me.chkExportFFHSelectedOrte.TabIndex = 1
        Me.chkExportFFHSelectedOrte.Values.Text = "Ausgewählte Orte für Export verwenden"
        '
        'chkFFHLRT
        '
        Me.chkFFHLRT.Checked = True
        Me.chkFFHLRT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFFHLRT.Location = New System.Drawing.Point(19, 168)
        Me.chkFFHLRT.Name = "chkFFHLRT"
        Me.chkFFHLRT.Size = New System.Drawing.Size(156, 20)
        Me.chkFFHLRT.TabIndex = 10
        Me.chkFFHLRT.Values.Text = "LRT-Typen einschränken"
        '
        'chkExportFFHBeobachtungen
        '
        Me.chkExportFFHBeobachtungen.Checked = True
        Me.chkExportFFHBeobachtungen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExportFFHBeobachtungen.Location = New System.Drawing.Point(19, 64)
        Me.chkExportFFHBeobachtungen.Name = "chkExportFFHBeobachtungen"
        Me.chkExportFFHBeobachtungen.Size = New System.Drawing.Size(219, 20)
        Me.chkExportFFHBeobachtungen.TabIndex = 2
        Me.chkExportFFHBeobachtungen.Values.Text = "Beobachtungsdaten mit exportieren"
        '
        'cboBundesland
        '
        Me.cboBundesland.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBundesland.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Hamburg
        Me.cboBundesland.IncludeAWZ = True
        Me.cboBundesland.IncludeDL = False
        Me.cboBundesland.IncludeNoItem = False
        Me.cboBundesland.IsLabelBold = False
        Me.cboBundesland.IsLabelVisible = False
        Me.cboBundesland.IsReadOnly = False
        Me.cboBundesland.IsShowActiveBackColor = False
        Me.cboBundesland.IsShowReadOnlyBackColor = True
        Me.cboBundesland.Label = ""
        Me.cboBundesland.LabelWidth = 0
        Me.cboBundesland.Location = New System.Drawing.Point(373, 113)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(209, 23)
        Me.cboBundesland.TabIndex = 8
        Me.cboBundesland.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBundesland.TextBackColor = System.Drawing.Color.White
        Me.cboBundesland.TextBorderColor = Nothing
        Me.cboBundesland.TextColor = System.Drawing.Color.Black
        Me.cboBundesland.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBundesland.TextReadOnlyColor = System.Drawing.Color.Black
        '
        'chkFFHBundesland
        '
        Me.chkFFHBundesland.Checked = True
        Me.chkFFHBundesland.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFFHBundesland.Location = New System.Drawing.Point(19, 116)
        Me.chkFFHBundesland.Name = "chkFFHBundesland"
        Me.chkFFHBundesland.Size = New System.Drawing.Size(162, 20)
        Me.chkFFHBundesland.TabIndex = 7
        Me.chkFFHBundesland.Values.Text = "Bundesland einschränken"
        '
        'lblFFHZeitraum
        '
        Me.lblFFHZeitraum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFFHZeitraum.Location = New System.Drawing.Point(464, 90)
        Me.lblFFHZeitraum.Name = "lblFFHZeitraum"
        Me.lblFFHZeitraum.Size = New System.Drawing.Size(26, 20)
        Me.lblFFHZeitraum.TabIndex = 5
        Me.lblFFHZeitraum.Values.Text = "bis"
        '
        'chkFFHArten
        '
        Me.chkFFHArten.Checked = True
        Me.chkFFHArten.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFFHArten.Location = New System.Drawing.Point(19, 142)
        Me.chkFFHArten.Name = "chkFFHArten"
        Me.chkFFHArten.Size = New System.Drawing.Size(128, 20)
        Me.chkFFHArten.TabIndex = 9
        Me.chkFFHArten.Values.Text = "Arten einschränken"
        '
        'chkFFHZeitraum
        '
        Me.chkFFHZeitraum.Checked = True
        Me.chkFFHZeitraum.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFFHZeitraum.Location = New System.Drawing.Point(19, 90)
        Me.chkFFHZeitraum.Name = "chkFFHZeitraum"
        Me.chkFFHZeitraum.Size = New System.Drawing.Size(147, 20)
        Me.chkFFHZeitraum.TabIndex = 3
        Me.chkFFHZeitraum.Values.Text = "Zeitraum einschränken"
        '
        'cboFFHZeitraumVon
        '
        Me.cboFFHZeitraumVon.AccessibleName = "Exportmodus"
        Me.cboFFHZeitraumVon.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboFFHZeitraumVon.AllowedChars = ""
        Me.cboFFHZeitraumVon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFFHZeitraumVon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboFFHZeitraumVon.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboFFHZeitraumVon.BackGroundColor = System.Drawing.Color.Empty
        Me.cboFFHZeitraumVon.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboFFHZeitraumVon.ButtonImageUser = Nothing
        Me.cboFFHZeitraumVon.ButtonTabStop = False
        Me.cboFFHZeitraumVon.ButtonToolTip = ""
        Me.cboFFHZeitraumVon.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboFFHZeitraumVon.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboFFHZeitraumVon.ContextMenuInt = Nothing
        Me.cboFFHZeitraumVon.DisplayMember = ""
        Me.cboFFHZeitraumVon.DisplayText = ""
        Me.cboFFHZeitraumVon.DropDownWidth = 80
        Me.cboFFHZeitraumVon.EingabeToolTip = ""
        Me.cboFFHZeitraumVon.Einheit = "Label1"
        Me.cboFFHZeitraumVon.EinheitWidth = 30
        Me.cboFFHZeitraumVon.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboFFHZeitraumVon.FileDialog_FilterIndex = 1
        Me.cboFFHZeitraumVon.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboFFHZeitraumVon.FileDialog_ShowNewFolderButton = True
        Me.cboFFHZeitraumVon.ForeColor = System.Drawing.Color.Coral
        Me.cboFFHZeitraumVon.IsButtonEnabled = True
        Me.cboFFHZeitraumVon.IsButtonVisible = False
        Me.cboFFHZeitraumVon.IsCheckForDistinctValues = True
        Me.cboFFHZeitraumVon.IsCheckForListItems = False
        Me.cboFFHZeitraumVon.IsDisableEvents = False
        Me.cboFFHZeitraumVon.IsEinheitVisible = False
        Me.cboFFHZeitraumVon.IsLabelBold = False
        Me.cboFFHZeitraumVon.IsLabelVisible = False
        Me.cboFFHZeitraumVon.IsMultiLine = False
        Me.cboFFHZeitraumVon.IsReadOnly = False
        Me.cboFFHZeitraumVon.IsShowActiveBackColor = False
        Me.cboFFHZeitraumVon.IsShowReadOnlyBackColor = True
        Me.cboFFHZeitraumVon.IsSorted = True
        Me.cboFFHZeitraumVon.IsUseAdjustWidthComboBox = True
        Me.cboFFHZeitraumVon.Label = "Exportmodus"
        Me.cboFFHZeitraumVon.LabelWidth = 120
        Me.cboFFHZeitraumVon.Location = New System.Drawing.Point(373, 89)
        Me.cboFFHZeitraumVon.Margin = New System.Windows.Forms.Padding(0)
        Me.cboFFHZeitraumVon.MaxLength = 0
        Me.cboFFHZeitraumVon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboFFHZeitraumVon.Name = "cboFFHZeitraumVon"
        Me.cboFFHZeitraumVon.OLEDBConnection = Nothing
        Me.cboFFHZeitraumVon.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboFFHZeitraumVon.SelectOnFocus = True
        Me.cboFFHZeitraumVon.SelectSQL = ""
        Me.cboFFHZeitraumVon.Size = New System.Drawing.Size(80, 21)
        Me.cboFFHZeitraumVon.TabIndex = 4
        Me.cboFFHZeitraumVon.TagExt = Nothing
        Me.cboFFHZeitraumVon.TextActiveBackColor = System.Drawing.Color.White
        Me.cboFFHZeitraumVon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboFFHZeitraumVon.TextBackColor = System.Drawing.Color.White
        Me.cboFFHZeitraumVon.TextBorderColor = Nothing
        Me.cboFFHZeitraumVon.TextColor = System.Drawing.Color.Black
        Me.cboFFHZeitraumVon.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboFFHZeitraumVon.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboFFHZeitraumVon.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboFFHZeitraumVon.Value = ""
        Me.cboFFHZeitraumVon.ValueMember = ""
        '
        'cboFFHZeitraumBis
        '
        Me.cboFFHZeitraumBis.AccessibleName = "Exportmodus"
        Me.cboFFHZeitraumBis.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboFFHZeitraumBis.AllowedChars = ""
        Me.cboFFHZeitraumBis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFFHZeitraumBis.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboFFHZeitraumBis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboFFHZeitraumBis.BackGroundColor = System.Drawing.Color.Empty
        Me.cboFFHZeitraumBis.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboFFHZeitraumBis.ButtonImageUser = Nothing
        Me.cboFFHZeitraumBis.ButtonTabStop = False
        Me.cboFFHZeitraumBis.ButtonToolTip = ""
        Me.cboFFHZeitraumBis.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboFFHZeitraumBis.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboFFHZeitraumBis.ContextMenuInt = Nothing
        Me.cboFFHZeitraumBis.DisplayMember = ""
        Me.cboFFHZeitraumBis.DisplayText = ""
        Me.cboFFHZeitraumBis.DropDownWidth = 80
        Me.cboFFHZeitraumBis.EingabeToolTip = ""
        Me.cboFFHZeitraumBis.Einheit = "Label1"
        Me.cboFFHZeitraumBis.EinheitWidth = 30
        Me.cboFFHZeitraumBis.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboFFHZeitraumBis.FileDialog_FilterIndex = 1
        Me.cboFFHZeitraumBis.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboFFHZeitraumBis.FileDialog_ShowNewFolderButton = True
        Me.cboFFHZeitraumBis.ForeColor = System.Drawing.Color.Coral
        Me.cboFFHZeitraumBis.IsButtonEnabled = True
        Me.cboFFHZeitraumBis.IsButtonVisible = False
        Me.cboFFHZeitraumBis.IsCheckForDistinctValues = True
        Me.cboFFHZeitraumBis.IsCheckForListItems = False
        Me.cboFFHZeitraumBis.IsDisableEvents = False
        Me.cboFFHZeitraumBis.IsEinheitVisible = False
        Me.cboFFHZeitraumBis.IsLabelBold = False
        Me.cboFFHZeitraumBis.IsLabelVisible = False
        Me.cboFFHZeitraumBis.IsMultiLine = False
        Me.cboFFHZeitraumBis.IsReadOnly = False
        Me.cboFFHZeitraumBis.IsShowActiveBackColor = False
        Me.cboFFHZeitraumBis.IsShowReadOnlyBackColor = True
        Me.cboFFHZeitraumBis.IsSorted = True
        Me.cboFFHZeitraumBis.IsUseAdjustWidthComboBox = True
        Me.cboFFHZeitraumBis.Label = "Exportmodus"
        Me.cboFFHZeitraumBis.LabelWidth = 120
        Me.cboFFHZeitraumBis.Location = New System.Drawing.Point(502, 89)
        Me.cboFFHZeitraumBis.Margin = New System.Windows.Forms.Padding(0)
        Me.cboFFHZeitraumBis.MaxLength = 0
        Me.cboFFHZeitraumBis.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboFFHZeitraumBis.Name = "cboFFHZeitraumBis"
        Me.cboFFHZeitraumBis.OLEDBConnection = Nothing
        Me.cboFFHZeitraumBis.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboFFHZeitraumBis.SelectOnFocus = True
        Me.cboFFHZeitraumBis.SelectSQL = ""
        Me.cboFFHZeitraumBis.Size = New System.Drawing.Size(80, 21)
        Me.cboFFHZeitraumBis.TabIndex = 5
        Me.cboFFHZeitraumBis.TagExt = Nothing
        Me.cboFFHZeitraumBis.TextActiveBackColor = System.Drawing.Color.White
        Me.cboFFHZeitraumBis.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboFFHZeitraumBis.TextBackColor = System.Drawing.Color.White
        Me.cboFFHZeitraumBis.TextBorderColor = Nothing
        Me.cboFFHZeitraumBis.TextColor = System.Drawing.Color.Black
        Me.cboFFHZeitraumBis.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboFFHZeitraumBis.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboFFHZeitraumBis.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboFFHZeitraumBis.Value = ""
        Me.cboFFHZeitraumBis.ValueMember = ""
        '
        'chkExportFFHData
        '
        Me.chkExportFFHData.Checked = True
        Me.chkExportFFHData.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExportFFHData.Location = New System.Drawing.Point(19, 12)
        Me.chkExportFFHData.Name = "chkExportFFHData"
        Me.chkExportFFHData.Size = New System.Drawing.Size(239, 20)
        Me.chkExportFFHData.TabIndex = 0
        Me.chkExportFFHData.Values.Text = "Daten zum FFH-Monitoring exportieren"
        '
        'Page_FFHDaten_Arten
        '
        Me.Page_FFHDaten_Arten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_FFHDaten_Arten.CancelOverFinish = False
        Me.Page_FFHDaten_Arten.Controls.Add(Me.KryptonPanel9)
        Me.Page_FFHDaten_Arten.FinishEnabled = False
        Me.Page_FFHDaten_Arten.HelpVisible = False
        Me.Page_FFHDaten_Arten.Location = New System.Drawing.Point(0, 0)
        Me.Page_FFHDaten_Arten.Name = "Page_FFHDaten_Arten"
        Me.Page_FFHDaten_Arten.Size = New System.Drawing.Size(627, 308)
        Me.Page_FFHDaten_Arten.TabIndex = 5
        '
        'KryptonPanel9
        '
        Me.KryptonPanel9.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel9.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel9.Name = "KryptonPanel9"
        Me.KryptonPanel9.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonPanel9.Size = New System.Drawing.Size(627, 308)
        Me.KryptonPanel9.TabIndex = 7
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.AllowButtonSpecToolTips = True
        Me.KryptonHeaderGroup1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdFFHArtenAdd, Me.cmdFFHArtenRemove, Me.cmdFFHArtenClear})
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.lstFFHArten)
        Me.KryptonHeaderGroup1.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(603, 299)
        Me.KryptonHeaderGroup1.TabIndex = 3
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Zu exportierende FFH-Monitoring Arten"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'cmdFFHArtenAdd
        '
        Me.cmdFFHArtenAdd.UniqueName = "48cc0ea021a24fdcb73855f2736cd79e"
        '
        'cmdFFHArtenRemove
        '
        Me.cmdFFHArtenRemove.UniqueName = "b8c09df0352f4d6994e006ae48235637"
        '
        'cmdFFHArtenClear
        '
        Me.cmdFFHArtenClear.UniqueName = "d3a6c34046024ccd8643a1bcb08c9733"
        '
        'lstFFHArten
        '
        Me.lstFFHArten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFFHArten.FormattingEnabled = True
        Me.lstFFHArten.Location = New System.Drawing.Point(10, 10)
        Me.lstFFHArten.Name = "lstFFHArten"
        Me.lstFFHArten.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFFHArten.Size = New System.Drawing.Size(581, 256)
        Me.lstFFHArten.TabIndex = 10
        Me.lstFFHArten.TabStop = False
        '
        'Page_FFHDaten_LRT
        '
        Me.Page_FFHDaten_LRT.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_FFHDaten_LRT.CancelOverFinish = False
        Me.Page_FFHDaten_LRT.Controls.Add(Me.KryptonPanel10)
        Me.Page_FFHDaten_LRT.FinishEnabled = False
        Me.Page_FFHDaten_LRT.HelpVisible = False
        Me.Page_FFHDaten_LRT.Location = New System.Drawing.Point(0, 0)
        Me.Page_FFHDaten_LRT.Name = "Page_FFHDaten_LRT"
        Me.Page_FFHDaten_LRT.Size = New System.Drawing.Size(627, 308)
        Me.Page_FFHDaten_LRT.TabIndex = 6
        '
        'KryptonPanel10
        '
        Me.KryptonPanel10.Controls.Add(Me.KryptonHeaderGroup2)
        Me.KryptonPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel10.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel10.Name = "KryptonPanel10"
        Me.KryptonPanel10.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonPanel10.Size = New System.Drawing.Size(627, 308)
        Me.KryptonPanel10.TabIndex = 7
        '
        'KryptonHeaderGroup2
        '
        Me.KryptonHeaderGroup2.AllowButtonSpecToolTips = True
        Me.KryptonHeaderGroup2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup2.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdFFHLRTAdd, Me.cmdFFHLRTRemove, Me.cmdFFHLRTClear})
        Me.KryptonHeaderGroup2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup2.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup2.Name = "KryptonHeaderGroup2"
        '
        'KryptonHeaderGroup2.Panel
        '
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.lstFFHLRT)
        Me.KryptonHeaderGroup2.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.KryptonHeaderGroup2.Size = New System.Drawing.Size(603, 299)
        Me.KryptonHeaderGroup2.TabIndex = 3
        Me.KryptonHeaderGroup2.ValuesPrimary.Heading = "Zu exportierende FFH-Monitoring LRT-Typen"
        Me.KryptonHeaderGroup2.ValuesPrimary.Image = Nothing
        '
        'cmdFFHLRTAdd
        '
        Me.cmdFFHLRTAdd.UniqueName = "e5b650918ada4da4940c1883e0a58d92"
        '
        'cmdFFHLRTRemove
        '
        Me.cmdFFHLRTRemove.UniqueName = "fe8b855f05fd4a25a3b58a71f8ccd9a7"
        '
        'cmdFFHLRTClear
        '
        Me.cmdFFHLRTClear.UniqueName = "6543018fe8084b96b7ab59ad9a158c02"
        '
        'lstFFHLRT
        '
        Me.lstFFHLRT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFFHLRT.FormattingEnabled = True
        Me.lstFFHLRT.Location = New System.Drawing.Point(10, 10)
        Me.lstFFHLRT.Name = "lstFFHLRT"
        Me.lstFFHLRT.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFFHLRT.Size = New System.Drawing.Size(581, 256)
        Me.lstFFHLRT.TabIndex = 10
        Me.lstFFHLRT.TabStop = False
        '
        'Page_LockStatus
        '
        Me.Page_LockStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_LockStatus.CancelOverFinish = False
        Me.Page_LockStatus.Controls.Add(Me.KryptonPanel1)
        Me.Page_LockStatus.HelpVisible = False
        Me.Page_LockStatus.Location = New System.Drawing.Point(0, 0)
        Me.Page_LockStatus.Name = "Page_LockStatus"
        Me.Page_LockStatus.Size = New System.Drawing.Size(627, 308)
        Me.Page_LockStatus.TabIndex = 5
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonGroupBox3)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonPanel1.Size = New System.Drawing.Size(627, 308)
        Me.KryptonPanel1.TabIndex = 6
        '
        'KryptonGroupBox3
        '
        Me.KryptonGroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox3.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox3.HeaderVisibleSecondary = False
        Me.KryptonGroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox3.Name = "KryptonGroupBox3"
        '
        'KryptonGroupBox3.Panel
        '
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkExportLockStatusHerkunft)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkExportLockStatusBeobachter)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkExportLockStatusOrteUndGebiete)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkExportLockStatusBeobachtungen)
        Me.KryptonGroupBox3.Size = New System.Drawing.Size(603, 299)
        Me.KryptonGroupBox3.TabIndex = 3
        Me.KryptonGroupBox3.ValuesPrimary.Heading = "Exportoptionen für Änderungsschutz"
        Me.KryptonGroupBox3.ValuesPrimary.Image = Nothing
        '
        'chkExportLockStatusHerkunft
        '
        Me.chkExportLockStatusHerkunft.Location = New System.Drawing.Point(19, 90)
        Me.chkExportLockStatusHerkunft.Name = "chkExportLockStatusHerkunft"
        Me.chkExportLockStatusHerkunft.Size = New System.Drawing.Size(260, 20)
        Me.chkExportLockStatusHerkunft.TabIndex = 18
        Me.chkExportLockStatusHerkunft.Values.Text = "Änderungsschutz für Herkünfte exportieren"
        '
        'chkExportLockStatusBeobachter
        '
        Me.chkExportLockStatusBeobachter.Location = New System.Drawing.Point(19, 64)
        Me.chkExportLockStatusBeobachter.Name = "chkExportLockStatusBeobachter"
        Me.chkExportLockStatusBeobachter.Size = New System.Drawing.Size(267, 20)
        Me.chkExportLockStatusBeobachter.TabIndex = 17
        Me.chkExportLockStatusBeobachter.Values.Text = "Änderungsschutz für Beobachter exportieren"
        '
        'chkExportLockStatusOrteUndGebiete
        '
        Me.chkExportLockStatusOrteUndGebiete.Location = New System.Drawing.Point(19, 38)
        Me.chkExportLockStatusOrteUndGebiete.Name = "chkExportLockStatusOrteUndGebiete"
        Me.chkExportLockStatusOrteUndGebiete.Size = New System.Drawing.Size(300, 20)
        Me.chkExportLockStatusOrteUndGebiete.TabIndex = 16
        Me.chkExportLockStatusOrteUndGebiete.Values.Text = "Änderungsschutz für Orte und Gebiete exportieren"
        '
        'chkExportLockStatusBeobachtungen
        '
        Me.chkExportLockStatusBeobachtungen.Location = New System.Drawing.Point(19, 12)
        Me.chkExportLockStatusBeobachtungen.Name = "chkExportLockStatusBeobachtungen"
        Me.chkExportLockStatusBeobachtungen.Size = New System.Drawing.Size(291, 20)
        Me.chkExportLockStatusBeobachtungen.TabIndex = 15
        Me.chkExportLockStatusBeobachtungen.Values.Text = "Änderungsschutz für Beobachtungen exportieren"
        '
        'KryptonPanel7
        '
        Me.KryptonPanel7.Controls.Add(Me.KryptonGroupBox7)
        Me.KryptonPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel7.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel7.Name = "KryptonPanel7"
        Me.KryptonPanel7.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonPanel7.Size = New System.Drawing.Size(627, 311)
        Me.KryptonPanel7.TabIndex = 7
        '
        'KryptonGroupBox7
        '
        Me.KryptonGroupBox7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox7.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox7.HeaderVisibleSecondary = False
        Me.KryptonGroupBox7.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox7.Name = "KryptonGroupBox7"
        Me.KryptonGroupBox7.Size = New System.Drawing.Size(603, 302)
        Me.KryptonGroupBox7.TabIndex = 4
        Me.KryptonGroupBox7.ValuesPrimary.Heading = "Bilder und Dokumente"
        Me.KryptonGroupBox7.ValuesPrimary.Image = Nothing
        '
        'frmAssiExportMBCS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(627, 419)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportMBCS"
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
        CType(Me.Page_Datasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Datasource.ResumeLayout(False)
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel4.ResumeLayout(False)
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.Panel.ResumeLayout(False)
        Me.KryptonGroupBox2.Panel.PerformLayout()
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.ResumeLayout(False)
        CType(Me.Page_Filename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Filename.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.grpShapeFile.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShapeFile.Panel.ResumeLayout(False)
        Me.grpShapeFile.Panel.PerformLayout()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShapeFile.ResumeLayout(False)
        CType(Me.Page_OnlineData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_OnlineData.ResumeLayout(False)
        CType(Me.KryptonPanel8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel8.ResumeLayout(False)
        CType(Me.KryptonGroupBoxOnlineData.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBoxOnlineData.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBoxOnlineData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBoxOnlineData.ResumeLayout(False)
        CType(Me.PanelPublic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPublic.ResumeLayout(False)
        Me.PanelPublic.PerformLayout()
        CType(Me.Page_Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties.ResumeLayout(False)
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel5.ResumeLayout(False)
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.Panel.ResumeLayout(False)
        Me.KryptonGroupBox1.Panel.PerformLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.ResumeLayout(False)
        CType(Me.Page_RemoveItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_RemoveItems.ResumeLayout(False)
        CType(Me.KryptonPanel11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel11.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup3.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup3.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup3.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup4.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup4.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup4.ResumeLayout(False)
        CType(Me.Page_MasterData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MasterData.ResumeLayout(False)
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox4.Panel.ResumeLayout(False)
        Me.KryptonGroupBox4.Panel.PerformLayout()
        CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox4.ResumeLayout(False)
        CType(Me.Page_FFHDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_FFHDaten.ResumeLayout(False)
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel6.ResumeLayout(False)
        CType(Me.KryptonGroupBox5.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox5.Panel.ResumeLayout(False)
        Me.KryptonGroupBox5.Panel.PerformLayout()
        CType(Me.KryptonGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox5.ResumeLayout(False)
        CType(Me.Page_FFHDaten_Arten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_FFHDaten_Arten.ResumeLayout(False)
        CType(Me.KryptonPanel9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel9.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        CType(Me.Page_FFHDaten_LRT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_FFHDaten_LRT.ResumeLayout(False)
        CType(Me.KryptonPanel10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel10.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.ResumeLayout(False)
        CType(Me.Page_LockStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_LockStatus.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.Panel.ResumeLayout(False)
        Me.KryptonGroupBox3.Panel.PerformLayout()
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.ResumeLayout(False)
        CType(Me.KryptonPanel7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel7.ResumeLayout(False)
        CType(Me.KryptonGroupBox7.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
