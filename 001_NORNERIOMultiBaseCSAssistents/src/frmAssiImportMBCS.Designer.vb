#Region "Imports"

Imports System.ComponentModel
Imports System.Windows.Forms

Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.Windows.Forms.Tools

#End Region

Partial Class frmAssiImportMBCS
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiImportMBCS))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer
        Me.Page_MBCS_Storage = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel8 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox9 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.txt_ID_Storage = New NORNERIO.Standard.Controls.Eingabe
        Me.txt_Storage_Password = New NORNERIO.Standard.Controls.Eingabe
        Me.Page_ImportDataBaseProperties = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.GridGrouping = New NORNERIO.Standard.Controls.GridGroupingEx
        Me.Page_ImportFilter = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.grpShapeFile = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cmdFilterReset = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.lblFilter_Datensaetze_Anzahl = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lblFilter_Datensaetze = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtFilter_SQL = New ComponentFactory.Krypton.Toolkit.KryptonTextBox
        Me.lblFilter_SQL = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lblFilter_ID_Qualitaet = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.cboFilter_ID_Qualitaet = New ComponentFactory.Krypton.Toolkit.KryptonComboBox
        Me.lblFilter_Herkunft = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.cboFilter_GUID_Herkunft = New ComponentFactory.Krypton.Toolkit.KryptonComboBox
        Me.lblFilter_ID_AddIn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.cboFilter_ID_AddIn = New ComponentFactory.Krypton.Toolkit.KryptonComboBox
        Me.Page_MasterData = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox7 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.chkDisableNewOrte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cmdUncheckAllStammdaten = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cmdCheckAllStammdaten = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.chkAllRegionen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkAllLiteratur = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkAllOrte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkAllSammlung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkAllAtlas = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkAllHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkAllBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.Page_ImportProperties = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox4 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.chkDeleteOrtsdetails = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkNewOrtsdetails = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkDeleteDetails = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkNewDetails = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkChangedFFHBewertung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkUnCheckAllChanges = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.chkCheckAllChanges = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.chkChangedRegionen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkChangedGUIDHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkChangedLiteratur = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkChangedSammlung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkChangedAtlas = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkChangedHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkChangedBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkChangedAufnahmen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkChangedOrtsdetails = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkChangedOrte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkChangedDetails = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkChangedBeobachtungen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.Page_ChangedMode = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel7 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox8 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.optChangedNewer = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
        Me.optChangedAll = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Page_FFHDaten = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel6 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox5 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.chkFFHLRT = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.lblFFHZeitraum = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.chkFFHZeitraum = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.cboFFHZeitraumBis = New ComponentFactory.Krypton.Toolkit.KryptonComboBox
        Me.cboFFHZeitraumVon = New ComponentFactory.Krypton.Toolkit.KryptonComboBox
        Me.chkFFHArten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkImportFFHData = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.Page_ExtendedProperties = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.lblAddWorkerItem = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.chkAddWorkerItem = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.lblCheckTargetDBEmpty = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.chkCheckTargetDBEmpty = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.lblSetFlagSyncToTrue = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.chkSetFlagSyncToTrue = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.lblDeleted = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.chkImportDeleted = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.Page_FFHDaten_Arten = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel9 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cmdFFHArtAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Me.cmdFFHArtRemove = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Me.cmdFFHArtClear = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Me.lstFFHArten = New ComponentFactory.Krypton.Toolkit.KryptonListBox
        Me.Page_FFHDaten_LRT = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel10 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cmdFFHLRTAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Me.cmdFFHLRTRemove = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Me.cmdFFHLRTClear = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Me.lstFFHLRT = New ComponentFactory.Krypton.Toolkit.KryptonListBox
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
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
        CType(Me.Page_ImportFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ImportFilter.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpShapeFile.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShapeFile.Panel.SuspendLayout()
        Me.grpShapeFile.SuspendLayout()
        CType(Me.cboFilter_ID_Qualitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFilter_GUID_Herkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFilter_ID_AddIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page_MasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MasterData.SuspendLayout()
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel5.SuspendLayout()
        CType(Me.KryptonGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox7.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox7.Panel.SuspendLayout()
        Me.KryptonGroupBox7.SuspendLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox1.Panel.SuspendLayout()
        Me.KryptonGroupBox1.SuspendLayout()
        CType(Me.Page_ImportProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ImportProperties.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox4.Panel.SuspendLayout()
        Me.KryptonGroupBox4.SuspendLayout()
        CType(Me.Page_ChangedMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ChangedMode.SuspendLayout()
        CType(Me.KryptonPanel7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel7.SuspendLayout()
        CType(Me.KryptonGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox8.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox8.Panel.SuspendLayout()
        Me.KryptonGroupBox8.SuspendLayout()
        CType(Me.Page_FFHDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_FFHDaten.SuspendLayout()
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel6.SuspendLayout()
        CType(Me.KryptonGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox5.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox5.Panel.SuspendLayout()
        Me.KryptonGroupBox5.SuspendLayout()
        CType(Me.cboFFHZeitraumBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFFHZeitraumVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page_ExtendedProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ExtendedProperties.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox3.Panel.SuspendLayout()
        Me.KryptonGroupBox3.SuspendLayout()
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
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(391, 597)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Nothing
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(311, 597)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(546, 597)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(546, 597)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "&Hilfe"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(466, 597)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_ImportFilter
        Me.WizardControl.Size = New System.Drawing.Size(626, 625)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_MBCS_Storage, Me.Page_ImportDataBaseProperties, Me.Page_ImportFilter, Me.Page_MasterData, Me.Page_ImportProperties, Me.Page_ChangedMode, Me.Page_FFHDaten, Me.Page_FFHDaten_Arten, Me.Page_FFHDaten_LRT, Me.Page_ExtendedProperties}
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
        Me.GradientPanel.Size = New System.Drawing.Size(626, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(123, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Importfilter festlegen"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(188, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Legen Sie bei Bedarf eine Filterung für die zu importierenden Beobachtungen fest."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_MBCS_Storage)
        Me.WizardContainer.Controls.Add(Me.Page_ImportDataBaseProperties)
        Me.WizardContainer.Controls.Add(Me.Page_ImportFilter)
        Me.WizardContainer.Controls.Add(Me.Page_MasterData)
        Me.WizardContainer.Controls.Add(Me.Page_ImportProperties)
        Me.WizardContainer.Controls.Add(Me.Page_ChangedMode)
        Me.WizardContainer.Controls.Add(Me.Page_FFHDaten)
        Me.WizardContainer.Controls.Add(Me.Page_FFHDaten_Arten)
        Me.WizardContainer.Controls.Add(Me.Page_FFHDaten_LRT)
        Me.WizardContainer.Controls.Add(Me.Page_ExtendedProperties)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(626, 514)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_MBCS_Storage
        '
        Me.Page_MBCS_Storage.BackEnabled = False
        Me.Page_MBCS_Storage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_MBCS_Storage.CancelOverFinish = False
        Me.Page_MBCS_Storage.Controls.Add(Me.KryptonPanel8)
        Me.Page_MBCS_Storage.FinishEnabled = False
        Me.Page_MBCS_Storage.Location = New System.Drawing.Point(0, 0)
        Me.Page_MBCS_Storage.Name = "Page_MBCS_Storage"
        Me.Page_MBCS_Storage.Size = New System.Drawing.Size(626, 514)
        Me.Page_MBCS_Storage.TabIndex = 0
        '
        'KryptonPanel8
        '
        Me.KryptonPanel8.Controls.Add(Me.KryptonGroupBox9)
        Me.KryptonPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel8.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel8.Name = "KryptonPanel8"
        Me.KryptonPanel8.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel8.Size = New System.Drawing.Size(626, 514)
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
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.txt_ID_Storage)
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.txt_Storage_Password)
        Me.KryptonGroupBox9.Size = New System.Drawing.Size(602, 505)
        Me.KryptonGroupBox9.TabIndex = 3
        Me.KryptonGroupBox9.ValuesPrimary.Heading = "Zugangsdaten MultiBaseCS Online-Speicher"
        Me.KryptonGroupBox9.ValuesPrimary.Image = Nothing
        '
        'txt_ID_Storage
        '
        Me.txt_ID_Storage.AccessibleName = "Zugriffscode"
        Me.txt_ID_Storage.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txt_ID_Storage.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789ÄÖÜ"
        Me.txt_ID_Storage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_ID_Storage.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_ID_Storage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_ID_Storage.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_ID_Storage.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txt_ID_Storage.ButtonImageUser = Nothing
        Me.txt_ID_Storage.ButtonTabStop = False
        Me.txt_ID_Storage.ButtonToolTip = "Kennwort anzeigen"
        Me.txt_ID_Storage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_ID_Storage.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_ID_Storage.ContextMenuInt = Nothing
        Me.txt_ID_Storage.DisplayMember = ""
        Me.txt_ID_Storage.DisplayText = ""
        Me.txt_ID_Storage.DropDownWidth = 80
        Me.txt_ID_Storage.EingabeToolTip = ""
        Me.txt_ID_Storage.Einheit = "Label1"
        Me.txt_ID_Storage.EinheitWidth = 30
        Me.txt_ID_Storage.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_ID_Storage.FileDialog_FilterIndex = 1
        Me.txt_ID_Storage.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_ID_Storage.FileDialog_ShowNewFolderButton = True
        Me.txt_ID_Storage.ForeColor = System.Drawing.Color.Coral
        Me.txt_ID_Storage.IsButtonEnabled = True
        Me.txt_ID_Storage.IsButtonVisible = False
        Me.txt_ID_Storage.IsCheckForDistinctValues = True
        Me.txt_ID_Storage.IsCheckForListItems = False
        Me.txt_ID_Storage.IsDisableEvents = False
        Me.txt_ID_Storage.IsEinheitVisible = False
        Me.txt_ID_Storage.IsLabelBold = False
        Me.txt_ID_Storage.IsLabelVisible = True
        Me.txt_ID_Storage.IsMultiLine = False
        Me.txt_ID_Storage.IsReadOnly = False
        Me.txt_ID_Storage.IsShowActiveBackColor = False
        Me.txt_ID_Storage.IsShowReadOnlyBackColor = True
        Me.txt_ID_Storage.IsSorted = True
        Me.txt_ID_Storage.IsUseAdjustWidthComboBox = True
        Me.txt_ID_Storage.Label = "Zugriffscode"
        Me.txt_ID_Storage.LabelWidth = 145
        Me.txt_ID_Storage.Location = New System.Drawing.Point(11, 13)
        Me.txt_ID_Storage.MaxLength = 6
        Me.txt_ID_Storage.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_ID_Storage.Name = "txt_ID_Storage"
        Me.txt_ID_Storage.OLEDBConnection = Nothing
        Me.txt_ID_Storage.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_ID_Storage.SelectOnFocus = True
        Me.txt_ID_Storage.SelectSQL = ""
        Me.txt_ID_Storage.Size = New System.Drawing.Size(574, 21)
        Me.txt_ID_Storage.TabIndex = 0
        Me.txt_ID_Storage.TagExt = Nothing
        Me.txt_ID_Storage.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_ID_Storage.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_ID_Storage.TextBackColor = System.Drawing.Color.White
        Me.txt_ID_Storage.TextBorderColor = Nothing
        Me.txt_ID_Storage.TextColor = System.Drawing.Color.Black
        Me.txt_ID_Storage.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_ID_Storage.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txt_ID_Storage.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txt_ID_Storage.Value = ""
        Me.txt_ID_Storage.ValueMember = ""
        '
        'txt_Storage_Password
        '
        Me.txt_Storage_Password.AccessibleName = "Kennwort (optional)"
        Me.txt_Storage_Password.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txt_Storage_Password.AllowedChars = ""
        Me.txt_Storage_Password.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Storage_Password.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_Storage_Password.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_Storage_Password.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_Storage_Password.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txt_Storage_Password.ButtonImageUser = Nothing
        Me.txt_Storage_Password.ButtonTabStop = False
        Me.txt_Storage_Password.ButtonToolTip = "Kennwort anzeigen"
        Me.txt_Storage_Password.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_Storage_Password.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_Storage_Password.ContextMenuInt = Nothing
        Me.txt_Storage_Password.DisplayMember = ""
        Me.txt_Storage_Password.DisplayText = ""
        Me.txt_Storage_Password.DropDownWidth = 80
        Me.txt_Storage_Password.EingabeToolTip = ""
        Me.txt_Storage_Password.Einheit = "Label1"
        Me.txt_Storage_Password.EinheitWidth = 30
        Me.txt_Storage_Password.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_Storage_Password.FileDialog_FilterIndex = 1
        Me.txt_Storage_Password.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_Storage_Password.FileDialog_ShowNewFolderButton = True
        Me.txt_Storage_Password.ForeColor = System.Drawing.Color.Coral
        Me.txt_Storage_Password.IsButtonEnabled = True
        Me.txt_Storage_Password.IsButtonVisible = True
        Me.txt_Storage_Password.IsCheckForDistinctValues = True
        Me.txt_Storage_Password.IsCheckForListItems = False
        Me.txt_Storage_Password.IsDisableEvents = False
        Me.txt_Storage_Password.IsEinheitVisible = False
        Me.txt_Storage_Password.IsLabelBold = False
        Me.txt_Storage_Password.IsLabelVisible = True
        Me.txt_Storage_Password.IsMultiLine = False
        Me.txt_Storage_Password.IsReadOnly = False
        Me.txt_Storage_Password.IsShowActiveBackColor = False
        Me.txt_Storage_Password.IsShowReadOnlyBackColor = True
        Me.txt_Storage_Password.IsSorted = True
        Me.txt_Storage_Password.IsUseAdjustWidthComboBox = True
        Me.txt_Storage_Password.Label = "Kennwort (optional)"
        Me.txt_Storage_Password.LabelWidth = 145
        Me.txt_Storage_Password.Location = New System.Drawing.Point(11, 40)
        Me.txt_Storage_Password.MaxLength = 32767
        Me.txt_Storage_Password.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_Storage_Password.Name = "txt_Storage_Password"
        Me.txt_Storage_Password.OLEDBConnection = Nothing
        Me.txt_Storage_Password.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_Storage_Password.SelectOnFocus = True
        Me.txt_Storage_Password.SelectSQL = ""
        Me.txt_Storage_Password.Size = New System.Drawing.Size(574, 21)
        Me.txt_Storage_Password.TabIndex = 1
        Me.txt_Storage_Password.TagExt = Nothing
        Me.txt_Storage_Password.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_Storage_Password.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_Storage_Password.TextBackColor = System.Drawing.Color.White
        Me.txt_Storage_Password.TextBorderColor = Nothing
        Me.txt_Storage_Password.TextColor = System.Drawing.Color.Black
        Me.txt_Storage_Password.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_Storage_Password.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txt_Storage_Password.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
        Me.txt_Storage_Password.Value = ""
        Me.txt_Storage_Password.ValueMember = ""
        '
        'Page_ImportDataBaseProperties
        '
        Me.Page_ImportDataBaseProperties.BackEnabled = False
        Me.Page_ImportDataBaseProperties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ImportDataBaseProperties.CancelOverFinish = False
        Me.Page_ImportDataBaseProperties.Controls.Add(Me.KryptonPanel4)
        Me.Page_ImportDataBaseProperties.FinishEnabled = False
        Me.Page_ImportDataBaseProperties.HelpEnabled = False
        Me.Page_ImportDataBaseProperties.HelpVisible = False
        Me.Page_ImportDataBaseProperties.Location = New System.Drawing.Point(0, 0)
        Me.Page_ImportDataBaseProperties.Name = "Page_ImportDataBaseProperties"
        Me.Page_ImportDataBaseProperties.Size = New System.Drawing.Size(626, 514)
        Me.Page_ImportDataBaseProperties.TabIndex = 0
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox2)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel4.Size = New System.Drawing.Size(626, 514)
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
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(602, 505)
        Me.KryptonGroupBox2.TabIndex = 3
        Me.KryptonGroupBox2.ValuesPrimary.Heading = "Eigenschaften der Importdatenbank"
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
        Me.GridGrouping.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.MitOptionen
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
        Me.GridGrouping.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.Standard
        Me.GridGrouping.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Normal
        Me.GridGrouping.Location = New System.Drawing.Point(3, 3)
        Me.GridGrouping.MaxRowsFilterBar = 50000
        Me.GridGrouping.MultiSelect = True
        Me.GridGrouping.Name = "GridGrouping"
        Me.GridGrouping.RegistryName = ""
        Me.GridGrouping.RegistryType = ""
        Me.GridGrouping.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGrouping.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGrouping.ShowCurrentCellBorderBehavior = CType(4, Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder)
        Me.GridGrouping.Size = New System.Drawing.Size(594, 476)
        Me.GridGrouping.StandardColumns = CType(resources.GetObject("GridGrouping.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGrouping.TabIndex = 0
        Me.GridGrouping.Text = "GridGroupingEx1"
        Me.GridGrouping.TextColor = System.Drawing.Color.Black
        Me.GridGrouping.TopRowIndex = 2
        Me.GridGrouping.UseRightToLeftCompatibleTextBox = True
        Me.GridGrouping.VersionInfo = "1.0.5.961"
        '
        'Page_ImportFilter
        '
        Me.Page_ImportFilter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ImportFilter.CancelOverFinish = False
        Me.Page_ImportFilter.Controls.Add(Me.KryptonPanel2)
        Me.Page_ImportFilter.FinishEnabled = False
        Me.Page_ImportFilter.HelpVisible = False
        Me.Page_ImportFilter.Location = New System.Drawing.Point(0, 0)
        Me.Page_ImportFilter.Name = "Page_ImportFilter"
        Me.Page_ImportFilter.Size = New System.Drawing.Size(626, 514)
        Me.Page_ImportFilter.TabIndex = 1
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.grpShapeFile)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel2.Size = New System.Drawing.Size(626, 514)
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
        Me.grpShapeFile.Panel.Controls.Add(Me.cmdFilterReset)
        Me.grpShapeFile.Panel.Controls.Add(Me.lblFilter_Datensaetze_Anzahl)
        Me.grpShapeFile.Panel.Controls.Add(Me.lblFilter_Datensaetze)
        Me.grpShapeFile.Panel.Controls.Add(Me.txtFilter_SQL)
        Me.grpShapeFile.Panel.Controls.Add(Me.lblFilter_SQL)
        Me.grpShapeFile.Panel.Controls.Add(Me.lblFilter_ID_Qualitaet)
        Me.grpShapeFile.Panel.Controls.Add(Me.cboFilter_ID_Qualitaet)
        Me.grpShapeFile.Panel.Controls.Add(Me.lblFilter_Herkunft)
        Me.grpShapeFile.Panel.Controls.Add(Me.cboFilter_GUID_Herkunft)
        Me.grpShapeFile.Panel.Controls.Add(Me.lblFilter_ID_AddIn)
        Me.grpShapeFile.Panel.Controls.Add(Me.cboFilter_ID_AddIn)
        Me.grpShapeFile.Size = New System.Drawing.Size(602, 505)
        Me.grpShapeFile.TabIndex = 4
        Me.grpShapeFile.ValuesPrimary.Heading = "Importfilter festlegen"
        Me.grpShapeFile.ValuesPrimary.Image = Nothing
        '
        'cmdFilterReset
        '
        Me.cmdFilterReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFilterReset.Location = New System.Drawing.Point(545, 449)
        Me.cmdFilterReset.Name = "cmdFilterReset"
        Me.cmdFilterReset.Size = New System.Drawing.Size(41, 25)
        Me.cmdFilterReset.TabIndex = 29
        Me.cmdFilterReset.Values.Text = ""
        '
        'lblFilter_Datensaetze_Anzahl
        '
        Me.lblFilter_Datensaetze_Anzahl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFilter_Datensaetze_Anzahl.Location = New System.Drawing.Point(156, 454)
        Me.lblFilter_Datensaetze_Anzahl.Name = "lblFilter_Datensaetze_Anzahl"
        Me.lblFilter_Datensaetze_Anzahl.Size = New System.Drawing.Size(17, 20)
        Me.lblFilter_Datensaetze_Anzahl.TabIndex = 4
        Me.lblFilter_Datensaetze_Anzahl.Values.Text = "0"
        '
        'lblFilter_Datensaetze
        '
        Me.lblFilter_Datensaetze.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFilter_Datensaetze.Location = New System.Drawing.Point(11, 454)
        Me.lblFilter_Datensaetze.Name = "lblFilter_Datensaetze"
        Me.lblFilter_Datensaetze.Size = New System.Drawing.Size(139, 20)
        Me.lblFilter_Datensaetze.TabIndex = 28
        Me.lblFilter_Datensaetze.Values.Text = "Anzahl Beobachtungen:"
        '
        'txtFilter_SQL
        '
        Me.txtFilter_SQL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilter_SQL.Location = New System.Drawing.Point(156, 93)
        Me.txtFilter_SQL.Multiline = True
        Me.txtFilter_SQL.Name = "txtFilter_SQL"
        Me.txtFilter_SQL.Size = New System.Drawing.Size(430, 350)
        Me.txtFilter_SQL.TabIndex = 3
        '
        'lblFilter_SQL
        '
        Me.lblFilter_SQL.Location = New System.Drawing.Point(11, 93)
        Me.lblFilter_SQL.Name = "lblFilter_SQL"
        Me.lblFilter_SQL.Size = New System.Drawing.Size(67, 20)
        Me.lblFilter_SQL.TabIndex = 26
        Me.lblFilter_SQL.Values.Text = "SQL-Filter:"
        '
        'lblFilter_ID_Qualitaet
        '
        Me.lblFilter_ID_Qualitaet.Location = New System.Drawing.Point(11, 67)
        Me.lblFilter_ID_Qualitaet.Name = "lblFilter_ID_Qualitaet"
        Me.lblFilter_ID_Qualitaet.Size = New System.Drawing.Size(56, 20)
        Me.lblFilter_ID_Qualitaet.TabIndex = 25
        Me.lblFilter_ID_Qualitaet.Values.Text = "Qualität:"
        '
        'cboFilter_ID_Qualitaet
        '
        Me.cboFilter_ID_Qualitaet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFilter_ID_Qualitaet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter_ID_Qualitaet.DropDownWidth = 85
        Me.cboFilter_ID_Qualitaet.IntegralHeight = False
        Me.cboFilter_ID_Qualitaet.Location = New System.Drawing.Point(156, 66)
        Me.cboFilter_ID_Qualitaet.Name = "cboFilter_ID_Qualitaet"
        Me.cboFilter_ID_Qualitaet.Size = New System.Drawing.Size(430, 21)
        Me.cboFilter_ID_Qualitaet.StateCommon.ComboBox.Content.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.cboFilter_ID_Qualitaet.TabIndex = 2
        '
        'lblFilter_Herkunft
        '
        Me.lblFilter_Herkunft.Location = New System.Drawing.Point(11, 40)
        Me.lblFilter_Herkunft.Name = "lblFilter_Herkunft"
        Me.lblFilter_Herkunft.Size = New System.Drawing.Size(61, 20)
        Me.lblFilter_Herkunft.TabIndex = 23
        Me.lblFilter_Herkunft.Values.Text = "Herkunft:"
        '
        'cboFilter_GUID_Herkunft
        '
        Me.cboFilter_GUID_Herkunft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFilter_GUID_Herkunft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter_GUID_Herkunft.DropDownWidth = 85
        Me.cboFilter_GUID_Herkunft.IntegralHeight = False
        Me.cboFilter_GUID_Herkunft.Location = New System.Drawing.Point(156, 39)
        Me.cboFilter_GUID_Herkunft.Name = "cboFilter_GUID_Herkunft"
        Me.cboFilter_GUID_Herkunft.Size = New System.Drawing.Size(430, 21)
        Me.cboFilter_GUID_Herkunft.StateCommon.ComboBox.Content.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.cboFilter_GUID_Herkunft.TabIndex = 1
        '
        'lblFilter_ID_AddIn
        '
        Me.lblFilter_ID_AddIn.Location = New System.Drawing.Point(11, 13)
        Me.lblFilter_ID_AddIn.Name = "lblFilter_ID_AddIn"
        Me.lblFilter_ID_AddIn.Size = New System.Drawing.Size(78, 20)
        Me.lblFilter_ID_AddIn.TabIndex = 21
        Me.lblFilter_ID_AddIn.Values.Text = "Erweiterung:"
        '
        'cboFilter_ID_AddIn
        '
        Me.cboFilter_ID_AddIn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFilter_ID_AddIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter_ID_AddIn.DropDownWidth = 85
        Me.cboFilter_ID_AddIn.IntegralHeight = False
        Me.cboFilter_ID_AddIn.Location = New System.Drawing.Point(156, 12)
        Me.cboFilter_ID_AddIn.Name = "cboFilter_ID_AddIn"
        Me.cboFilter_ID_AddIn.Size = New System.Drawing.Size(430, 21)
        Me.cboFilter_ID_AddIn.StateCommon.ComboBox.Content.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.cboFilter_ID_AddIn.TabIndex = 0
        '
        'Page_MasterData
        '
        Me.Page_MasterData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_MasterData.CancelOverFinish = False
        Me.Page_MasterData.Controls.Add(Me.KryptonPanel5)
        Me.Page_MasterData.FinishEnabled = False
        Me.Page_MasterData.HelpVisible = False
        Me.Page_MasterData.Location = New System.Drawing.Point(0, 0)
        Me.Page_MasterData.Name = "Page_MasterData"
        Me.Page_MasterData.Size = New System.Drawing.Size(626, 514)
        Me.Page_MasterData.TabIndex = 2
        '
        'KryptonPanel5
        '
        Me.KryptonPanel5.Controls.Add(Me.KryptonGroupBox7)
        Me.KryptonPanel5.Controls.Add(Me.KryptonGroupBox1)
        Me.KryptonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel5.Name = "KryptonPanel5"
        Me.KryptonPanel5.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel5.Size = New System.Drawing.Size(626, 514)
        Me.KryptonPanel5.TabIndex = 5
        '
        'KryptonGroupBox7
        '
        Me.KryptonGroupBox7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox7.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox7.HeaderVisibleSecondary = False
        Me.KryptonGroupBox7.Location = New System.Drawing.Point(12, 265)
        Me.KryptonGroupBox7.Name = "KryptonGroupBox7"
        '
        'KryptonGroupBox7.Panel
        '
        Me.KryptonGroupBox7.Panel.Controls.Add(Me.chkDisableNewOrte)
        Me.KryptonGroupBox7.Size = New System.Drawing.Size(602, 246)
        Me.KryptonGroupBox7.TabIndex = 4
        Me.KryptonGroupBox7.ValuesPrimary.Heading = "Importverhalten bei neuen Orten"
        Me.KryptonGroupBox7.ValuesPrimary.Image = Nothing
        '
        'chkDisableNewOrte
        '
        Me.chkDisableNewOrte.Location = New System.Drawing.Point(19, 12)
        Me.chkDisableNewOrte.Name = "chkDisableNewOrte"
        Me.chkDisableNewOrte.Size = New System.Drawing.Size(147, 20)
        Me.chkDisableNewOrte.TabIndex = 0
        Me.chkDisableNewOrte.Values.Text = "Neue Orte ausblenden"
        '
        'KryptonGroupBox1
        '
        Me.KryptonGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox1.HeaderVisibleSecondary = False
        Me.KryptonGroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox1.Name = "KryptonGroupBox1"
        '
        'KryptonGroupBox1.Panel
        '
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.cmdUncheckAllStammdaten)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.cmdCheckAllStammdaten)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkAllRegionen)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkAllLiteratur)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkAllOrte)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkAllSammlung)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkAllAtlas)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkAllHerkunft)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkAllBeobachter)
        Me.KryptonGroupBox1.Size = New System.Drawing.Size(602, 253)
        Me.KryptonGroupBox1.TabIndex = 3
        Me.KryptonGroupBox1.ValuesPrimary.Heading = "Importumfang von Stammdaten"
        Me.KryptonGroupBox1.ValuesPrimary.Image = Nothing
        '
        'cmdUncheckAllStammdaten
        '
        Me.cmdUncheckAllStammdaten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUncheckAllStammdaten.Location = New System.Drawing.Point(482, 194)
        Me.cmdUncheckAllStammdaten.Name = "cmdUncheckAllStammdaten"
        Me.cmdUncheckAllStammdaten.Size = New System.Drawing.Size(106, 25)
        Me.cmdUncheckAllStammdaten.TabIndex = 8
        Me.cmdUncheckAllStammdaten.Values.Text = "Alle abwählen"
        '
        'cmdCheckAllStammdaten
        '
        Me.cmdCheckAllStammdaten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCheckAllStammdaten.Location = New System.Drawing.Point(370, 194)
        Me.cmdCheckAllStammdaten.Name = "cmdCheckAllStammdaten"
        Me.cmdCheckAllStammdaten.Size = New System.Drawing.Size(106, 25)
        Me.cmdCheckAllStammdaten.TabIndex = 7
        Me.cmdCheckAllStammdaten.Values.Text = "Alle auswählen"
        '
        'chkAllRegionen
        '
        Me.chkAllRegionen.Checked = True
        Me.chkAllRegionen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllRegionen.Location = New System.Drawing.Point(19, 142)
        Me.chkAllRegionen.Name = "chkAllRegionen"
        Me.chkAllRegionen.Size = New System.Drawing.Size(290, 20)
        Me.chkAllRegionen.TabIndex = 5
        Me.chkAllRegionen.Values.Text = "Alle enthaltenen räumliche Einheiten importieren"
        '
        'chkAllLiteratur
        '
        Me.chkAllLiteratur.Checked = True
        Me.chkAllLiteratur.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllLiteratur.Location = New System.Drawing.Point(19, 168)
        Me.chkAllLiteratur.Name = "chkAllLiteratur"
        Me.chkAllLiteratur.Size = New System.Drawing.Size(276, 20)
        Me.chkAllLiteratur.TabIndex = 6
        Me.chkAllLiteratur.Values.Text = "Alle enthaltenen Literaturangaben importieren"
        '
        'chkAllOrte
        '
        Me.chkAllOrte.Checked = True
        Me.chkAllOrte.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllOrte.Location = New System.Drawing.Point(19, 116)
        Me.chkAllOrte.Name = "chkAllOrte"
        Me.chkAllOrte.Size = New System.Drawing.Size(278, 20)
        Me.chkAllOrte.TabIndex = 4
        Me.chkAllOrte.Values.Text = "Alle enthaltenen Orte und Gebiete importieren"
        '
        'chkAllSammlung
        '
        Me.chkAllSammlung.Checked = True
        Me.chkAllSammlung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllSammlung.Location = New System.Drawing.Point(19, 64)
        Me.chkAllSammlung.Name = "chkAllSammlung"
        Me.chkAllSammlung.Size = New System.Drawing.Size(255, 20)
        Me.chkAllSammlung.TabIndex = 2
        Me.chkAllSammlung.Values.Text = "Alle enthaltenen Sammlungen importieren"
        '
        'chkAllAtlas
        '
        Me.chkAllAtlas.Checked = True
        Me.chkAllAtlas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllAtlas.Location = New System.Drawing.Point(19, 90)
        Me.chkAllAtlas.Name = "chkAllAtlas"
        Me.chkAllAtlas.Size = New System.Drawing.Size(229, 20)
        Me.chkAllAtlas.TabIndex = 3
        Me.chkAllAtlas.Values.Text = "Alle enthaltenen Atlanten importieren"
        '
        'chkAllHerkunft
        '
        Me.chkAllHerkunft.Checked = True
        Me.chkAllHerkunft.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllHerkunft.Location = New System.Drawing.Point(19, 38)
        Me.chkAllHerkunft.Name = "chkAllHerkunft"
        Me.chkAllHerkunft.Size = New System.Drawing.Size(237, 20)
        Me.chkAllHerkunft.TabIndex = 1
        Me.chkAllHerkunft.Values.Text = "Alle enthaltenen Herkünfte importieren"
        '
        'chkAllBeobachter
        '
        Me.chkAllBeobachter.Checked = True
        Me.chkAllBeobachter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllBeobachter.Location = New System.Drawing.Point(19, 12)
        Me.chkAllBeobachter.Name = "chkAllBeobachter"
        Me.chkAllBeobachter.Size = New System.Drawing.Size(245, 20)
        Me.chkAllBeobachter.TabIndex = 0
        Me.chkAllBeobachter.Values.Text = "Alle enthaltenen Beobachter importieren"
        '
        'Page_ImportProperties
        '
        Me.Page_ImportProperties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ImportProperties.CancelOverFinish = False
        Me.Page_ImportProperties.Controls.Add(Me.KryptonPanel3)
        Me.Page_ImportProperties.FinishEnabled = False
        Me.Page_ImportProperties.HelpVisible = False
        Me.Page_ImportProperties.Location = New System.Drawing.Point(0, 0)
        Me.Page_ImportProperties.Name = "Page_ImportProperties"
        Me.Page_ImportProperties.Size = New System.Drawing.Size(626, 514)
        Me.Page_ImportProperties.TabIndex = 3
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.KryptonGroupBox4)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel3.Size = New System.Drawing.Size(626, 514)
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
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkDeleteOrtsdetails)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkNewOrtsdetails)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkDeleteDetails)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkNewDetails)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkChangedFFHBewertung)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkUnCheckAllChanges)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkCheckAllChanges)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkChangedRegionen)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkChangedGUIDHerkunft)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkChangedLiteratur)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkChangedSammlung)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkChangedAtlas)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkChangedHerkunft)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkChangedBeobachter)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkChangedAufnahmen)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkChangedOrtsdetails)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkChangedOrte)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkChangedDetails)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkChangedBeobachtungen)
        Me.KryptonGroupBox4.Size = New System.Drawing.Size(602, 505)
        Me.KryptonGroupBox4.TabIndex = 3
        Me.KryptonGroupBox4.ValuesPrimary.Heading = "Änderungen importieren"
        Me.KryptonGroupBox4.ValuesPrimary.Image = Nothing
        '
        'chkDeleteOrtsdetails
        '
        Me.chkDeleteOrtsdetails.Location = New System.Drawing.Point(54, 220)
        Me.chkDeleteOrtsdetails.Name = "chkDeleteOrtsdetails"
        Me.chkDeleteOrtsdetails.Size = New System.Drawing.Size(392, 20)
        Me.chkDeleteOrtsdetails.TabIndex = 8
        Me.chkDeleteOrtsdetails.Values.Text = "Nicht mehr vorhandene Ortsdetails bei geänderten Orten entfernen"
        '
        'chkNewOrtsdetails
        '
        Me.chkNewOrtsdetails.Location = New System.Drawing.Point(35, 168)
        Me.chkNewOrtsdetails.Name = "chkNewOrtsdetails"
        Me.chkNewOrtsdetails.Size = New System.Drawing.Size(308, 20)
        Me.chkNewOrtsdetails.TabIndex = 6
        Me.chkNewOrtsdetails.Values.Text = "Neue Ortsdetails bei geänderten Orten übernehmen"
        '
        'chkDeleteDetails
        '
        Me.chkDeleteDetails.Location = New System.Drawing.Point(54, 90)
        Me.chkDeleteDetails.Name = "chkDeleteDetails"
        Me.chkDeleteDetails.Size = New System.Drawing.Size(455, 20)
        Me.chkDeleteDetails.TabIndex = 3
        Me.chkDeleteDetails.Values.Text = "Nicht mehr vorhandene Zusatzfelder bei geänderten Beobachtungen entfernen"
        '
        'chkNewDetails
        '
        Me.chkNewDetails.Location = New System.Drawing.Point(35, 38)
        Me.chkNewDetails.Name = "chkNewDetails"
        Me.chkNewDetails.Size = New System.Drawing.Size(371, 20)
        Me.chkNewDetails.TabIndex = 1
        Me.chkNewDetails.Values.Text = "Neue Zusatzfelder bei geänderten Beobachtungen übernehmen"
        '
        'chkChangedFFHBewertung
        '
        Me.chkChangedFFHBewertung.Location = New System.Drawing.Point(19, 428)
        Me.chkChangedFFHBewertung.Name = "chkChangedFFHBewertung"
        Me.chkChangedFFHBewertung.Size = New System.Drawing.Size(182, 20)
        Me.chkChangedFFHBewertung.TabIndex = 16
        Me.chkChangedFFHBewertung.Values.Text = "Geänderte FFH-Bewertungen"
        '
        'chkUnCheckAllChanges
        '
        Me.chkUnCheckAllChanges.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUnCheckAllChanges.Location = New System.Drawing.Point(477, 448)
        Me.chkUnCheckAllChanges.Name = "chkUnCheckAllChanges"
        Me.chkUnCheckAllChanges.Size = New System.Drawing.Size(106, 25)
        Me.chkUnCheckAllChanges.TabIndex = 16
        Me.chkUnCheckAllChanges.Values.Text = "Alle abwählen"
        '
        'chkCheckAllChanges
        '
        Me.chkCheckAllChanges.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAllChanges.Location = New System.Drawing.Point(365, 448)
        Me.chkCheckAllChanges.Name = "chkCheckAllChanges"
        Me.chkCheckAllChanges.Size = New System.Drawing.Size(106, 25)
        Me.chkCheckAllChanges.TabIndex = 15
        Me.chkCheckAllChanges.Values.Text = "Alle auswählen"
        '
        'chkChangedRegionen
        '
        Me.chkChangedRegionen.Location = New System.Drawing.Point(19, 246)
        Me.chkChangedRegionen.Name = "chkChangedRegionen"
        Me.chkChangedRegionen.Size = New System.Drawing.Size(191, 20)
        Me.chkChangedRegionen.TabIndex = 9
        Me.chkChangedRegionen.Values.Text = "Geänderte räumliche Einheiten"
        '
        'chkChangedGUIDHerkunft
        '
        Me.chkChangedGUIDHerkunft.Checked = True
        Me.chkChangedGUIDHerkunft.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkChangedGUIDHerkunft.Location = New System.Drawing.Point(35, 116)
        Me.chkChangedGUIDHerkunft.Name = "chkChangedGUIDHerkunft"
        Me.chkChangedGUIDHerkunft.Size = New System.Drawing.Size(208, 20)
        Me.chkChangedGUIDHerkunft.TabIndex = 4
        Me.chkChangedGUIDHerkunft.Values.Text = "Herkunftszuordnung nicht ändern"
        '
        'chkChangedLiteratur
        '
        Me.chkChangedLiteratur.Location = New System.Drawing.Point(19, 402)
        Me.chkChangedLiteratur.Name = "chkChangedLiteratur"
        Me.chkChangedLiteratur.Size = New System.Drawing.Size(177, 20)
        Me.chkChangedLiteratur.TabIndex = 15
        Me.chkChangedLiteratur.Values.Text = "Geänderte Literaturangaben"
        '
        'chkChangedSammlung
        '
        Me.chkChangedSammlung.Location = New System.Drawing.Point(19, 376)
        Me.chkChangedSammlung.Name = "chkChangedSammlung"
        Me.chkChangedSammlung.Size = New System.Drawing.Size(156, 20)
        Me.chkChangedSammlung.TabIndex = 14
        Me.chkChangedSammlung.Values.Text = "Geänderte Sammlungen"
        '
        'chkChangedAtlas
        '
        Me.chkChangedAtlas.Location = New System.Drawing.Point(19, 350)
        Me.chkChangedAtlas.Name = "chkChangedAtlas"
        Me.chkChangedAtlas.Size = New System.Drawing.Size(130, 20)
        Me.chkChangedAtlas.TabIndex = 13
        Me.chkChangedAtlas.Values.Text = "Geänderte Atlanten"
        '
        'chkChangedHerkunft
        '
        Me.chkChangedHerkunft.Location = New System.Drawing.Point(19, 324)
        Me.chkChangedHerkunft.Name = "chkChangedHerkunft"
        Me.chkChangedHerkunft.Size = New System.Drawing.Size(138, 20)
        Me.chkChangedHerkunft.TabIndex = 12
        Me.chkChangedHerkunft.Values.Text = "Geänderte Herkünfte"
        '
        'chkChangedBeobachter
        '
        Me.chkChangedBeobachter.Location = New System.Drawing.Point(19, 298)
        Me.chkChangedBeobachter.Name = "chkChangedBeobachter"
        Me.chkChangedBeobachter.Size = New System.Drawing.Size(146, 20)
        Me.chkChangedBeobachter.TabIndex = 11
        Me.chkChangedBeobachter.Values.Text = "Geänderte Beobachter"
        '
        'chkChangedAufnahmen
        '
        Me.chkChangedAufnahmen.Location = New System.Drawing.Point(19, 272)
        Me.chkChangedAufnahmen.Name = "chkChangedAufnahmen"
        Me.chkChangedAufnahmen.Size = New System.Drawing.Size(147, 20)
        Me.chkChangedAufnahmen.TabIndex = 10
        Me.chkChangedAufnahmen.Values.Text = "Geänderte Aufnahmen"
        '
        'chkChangedOrtsdetails
        '
        Me.chkChangedOrtsdetails.Location = New System.Drawing.Point(35, 194)
        Me.chkChangedOrtsdetails.Name = "chkChangedOrtsdetails"
        Me.chkChangedOrtsdetails.Size = New System.Drawing.Size(336, 20)
        Me.chkChangedOrtsdetails.TabIndex = 7
        Me.chkChangedOrtsdetails.Values.Text = "Geänderte Ortsdetails bei geänderten Orten übernehmen"
        '
        'chkChangedOrte
        '
        Me.chkChangedOrte.Location = New System.Drawing.Point(19, 142)
        Me.chkChangedOrte.Name = "chkChangedOrte"
        Me.chkChangedOrte.Size = New System.Drawing.Size(503, 20)
        Me.chkChangedOrte.TabIndex = 5
        Me.chkChangedOrte.Values.Text = "Geänderte Orte / Änderungen in abhängigen Tabellen (Ortsdetails, Dokumentation, u." & _
            "a.)"
        '
        'chkChangedDetails
        '
        Me.chkChangedDetails.Location = New System.Drawing.Point(35, 64)
        Me.chkChangedDetails.Name = "chkChangedDetails"
        Me.chkChangedDetails.Size = New System.Drawing.Size(399, 20)
        Me.chkChangedDetails.TabIndex = 2
        Me.chkChangedDetails.Values.Text = "Geänderte Zusatzfelder bei geänderten Beobachtungen übernehmen"
        '
        'chkChangedBeobachtungen
        '
        Me.chkChangedBeobachtungen.Location = New System.Drawing.Point(19, 12)
        Me.chkChangedBeobachtungen.Name = "chkChangedBeobachtungen"
        Me.chkChangedBeobachtungen.Size = New System.Drawing.Size(538, 20)
        Me.chkChangedBeobachtungen.TabIndex = 0
        Me.chkChangedBeobachtungen.Values.Text = "Geänderte Beobachtungen / Änderungen in abhängigen Tabellen (Weitere Felder, Detai" & _
            "ls, u.a.)"
        '
        'Page_ChangedMode
        '
        Me.Page_ChangedMode.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ChangedMode.CancelOverFinish = False
        Me.Page_ChangedMode.Controls.Add(Me.KryptonPanel7)
        Me.Page_ChangedMode.FinishEnabled = False
        Me.Page_ChangedMode.HelpVisible = False
        Me.Page_ChangedMode.Location = New System.Drawing.Point(0, 0)
        Me.Page_ChangedMode.Name = "Page_ChangedMode"
        Me.Page_ChangedMode.Size = New System.Drawing.Size(626, 514)
        Me.Page_ChangedMode.TabIndex = 4
        '
        'KryptonPanel7
        '
        Me.KryptonPanel7.Controls.Add(Me.KryptonGroupBox8)
        Me.KryptonPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel7.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel7.Name = "KryptonPanel7"
        Me.KryptonPanel7.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel7.Size = New System.Drawing.Size(626, 514)
        Me.KryptonPanel7.TabIndex = 7
        '
        'KryptonGroupBox8
        '
        Me.KryptonGroupBox8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox8.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox8.HeaderVisibleSecondary = False
        Me.KryptonGroupBox8.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox8.Name = "KryptonGroupBox8"
        '
        'KryptonGroupBox8.Panel
        '
        Me.KryptonGroupBox8.Panel.Controls.Add(Me.optChangedNewer)
        Me.KryptonGroupBox8.Panel.Controls.Add(Me.optChangedAll)
        Me.KryptonGroupBox8.Panel.Controls.Add(Me.KryptonLabel1)
        Me.KryptonGroupBox8.Size = New System.Drawing.Size(602, 505)
        Me.KryptonGroupBox8.TabIndex = 3
        Me.KryptonGroupBox8.ValuesPrimary.Heading = "Verhalten bei geänderten Datensätzen"
        Me.KryptonGroupBox8.ValuesPrimary.Image = Nothing
        '
        'optChangedNewer
        '
        Me.optChangedNewer.Location = New System.Drawing.Point(19, 38)
        Me.optChangedNewer.Name = "optChangedNewer"
        Me.optChangedNewer.Size = New System.Drawing.Size(221, 20)
        Me.optChangedNewer.TabIndex = 21
        Me.optChangedNewer.Values.Text = "Nur neuere Datensätze übernehmen"
        '
        'optChangedAll
        '
        Me.optChangedAll.Checked = True
        Me.optChangedAll.Location = New System.Drawing.Point(19, 12)
        Me.optChangedAll.Name = "optChangedAll"
        Me.optChangedAll.Size = New System.Drawing.Size(187, 20)
        Me.optChangedAll.TabIndex = 20
        Me.optChangedAll.Values.Text = "Alle Änderungen übernehmen"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonLabel1.AutoSize = False
        Me.KryptonLabel1.Location = New System.Drawing.Point(19, 78)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(562, 115)
        Me.KryptonLabel1.TabIndex = 19
        Me.KryptonLabel1.Values.Text = resources.GetString("KryptonLabel1.Values.Text")
        '
        'Page_FFHDaten
        '
        Me.Page_FFHDaten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_FFHDaten.CancelOverFinish = False
        Me.Page_FFHDaten.Controls.Add(Me.KryptonPanel6)
        Me.Page_FFHDaten.FinishEnabled = False
        Me.Page_FFHDaten.HelpVisible = False
        Me.Page_FFHDaten.Location = New System.Drawing.Point(0, 0)
        Me.Page_FFHDaten.Name = "Page_FFHDaten"
        Me.Page_FFHDaten.Size = New System.Drawing.Size(626, 514)
        Me.Page_FFHDaten.TabIndex = 4
        '
        'KryptonPanel6
        '
        Me.KryptonPanel6.Controls.Add(Me.KryptonGroupBox5)
        Me.KryptonPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel6.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel6.Name = "KryptonPanel6"
        Me.KryptonPanel6.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel6.Size = New System.Drawing.Size(626, 514)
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
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.chkFFHLRT)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.lblFFHZeitraum)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.chkFFHZeitraum)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.cboFFHZeitraumBis)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.cboFFHZeitraumVon)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.chkFFHArten)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.chkImportFFHData)
        Me.KryptonGroupBox5.Size = New System.Drawing.Size(602, 505)
        Me.KryptonGroupBox5.TabIndex = 3
        Me.KryptonGroupBox5.ValuesPrimary.Heading = "Importoptionen FFH-Monitoring"
        Me.KryptonGroupBox5.ValuesPrimary.Image = Nothing
        '
        'chkFFHLRT
        '
        Me.chkFFHLRT.Checked = True
        Me.chkFFHLRT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFFHLRT.Location = New System.Drawing.Point(19, 90)
        Me.chkFFHLRT.Name = "chkFFHLRT"
        Me.chkFFHLRT.Size = New System.Drawing.Size(156, 20)
        Me.chkFFHLRT.TabIndex = 42
        Me.chkFFHLRT.Values.Text = "LRT-Typen einschränken"
        '
        'lblFFHZeitraum
        '
        Me.lblFFHZeitraum.Location = New System.Drawing.Point(467, 38)
        Me.lblFFHZeitraum.Name = "lblFFHZeitraum"
        Me.lblFFHZeitraum.Size = New System.Drawing.Size(26, 20)
        Me.lblFFHZeitraum.TabIndex = 2
        Me.lblFFHZeitraum.Values.Text = "bis"
        '
        'chkFFHZeitraum
        '
        Me.chkFFHZeitraum.Checked = True
        Me.chkFFHZeitraum.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFFHZeitraum.Location = New System.Drawing.Point(19, 38)
        Me.chkFFHZeitraum.Name = "chkFFHZeitraum"
        Me.chkFFHZeitraum.Size = New System.Drawing.Size(147, 20)
        Me.chkFFHZeitraum.TabIndex = 0
        Me.chkFFHZeitraum.Values.Text = "Zeitraum einschränken"
        '
        'cboFFHZeitraumBis
        '
        Me.cboFFHZeitraumBis.DropDownWidth = 85
        Me.cboFFHZeitraumBis.IntegralHeight = False
        Me.cboFFHZeitraumBis.Location = New System.Drawing.Point(499, 37)
        Me.cboFFHZeitraumBis.Name = "cboFFHZeitraumBis"
        Me.cboFFHZeitraumBis.Size = New System.Drawing.Size(85, 21)
        Me.cboFFHZeitraumBis.StateCommon.ComboBox.Content.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.cboFFHZeitraumBis.TabIndex = 3
        Me.cboFFHZeitraumBis.Text = "KryptonComboBox2"
        '
        'cboFFHZeitraumVon
        '
        Me.cboFFHZeitraumVon.DropDownWidth = 85
        Me.cboFFHZeitraumVon.IntegralHeight = False
        Me.cboFFHZeitraumVon.Location = New System.Drawing.Point(376, 37)
        Me.cboFFHZeitraumVon.Name = "cboFFHZeitraumVon"
        Me.cboFFHZeitraumVon.Size = New System.Drawing.Size(85, 21)
        Me.cboFFHZeitraumVon.StateCommon.ComboBox.Content.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.cboFFHZeitraumVon.TabIndex = 1
        Me.cboFFHZeitraumVon.Text = "KryptonComboBox1"
        '
        'chkFFHArten
        '
        Me.chkFFHArten.Checked = True
        Me.chkFFHArten.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFFHArten.Location = New System.Drawing.Point(19, 64)
        Me.chkFFHArten.Name = "chkFFHArten"
        Me.chkFFHArten.Size = New System.Drawing.Size(128, 20)
        Me.chkFFHArten.TabIndex = 0
        Me.chkFFHArten.Values.Text = "Arten einschränken"
        '
        'chkImportFFHData
        '
        Me.chkImportFFHData.Checked = True
        Me.chkImportFFHData.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImportFFHData.Location = New System.Drawing.Point(19, 12)
        Me.chkImportFFHData.Name = "chkImportFFHData"
        Me.chkImportFFHData.Size = New System.Drawing.Size(240, 20)
        Me.chkImportFFHData.TabIndex = 0
        Me.chkImportFFHData.Values.Text = "Daten zum FFH-Monitoring importieren"
        '
        'Page_ExtendedProperties
        '
        Me.Page_ExtendedProperties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ExtendedProperties.CancelOverFinish = False
        Me.Page_ExtendedProperties.Controls.Add(Me.KryptonPanel1)
        Me.Page_ExtendedProperties.HelpVisible = False
        Me.Page_ExtendedProperties.Location = New System.Drawing.Point(0, 0)
        Me.Page_ExtendedProperties.Name = "Page_ExtendedProperties"
        Me.Page_ExtendedProperties.NextEnabled = False
        Me.Page_ExtendedProperties.Size = New System.Drawing.Size(626, 514)
        Me.Page_ExtendedProperties.TabIndex = 5
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonGroupBox3)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(626, 514)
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
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.lblAddWorkerItem)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkAddWorkerItem)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.lblCheckTargetDBEmpty)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkCheckTargetDBEmpty)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.lblSetFlagSyncToTrue)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkSetFlagSyncToTrue)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.lblDeleted)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkImportDeleted)
        Me.KryptonGroupBox3.Size = New System.Drawing.Size(602, 505)
        Me.KryptonGroupBox3.TabIndex = 3
        Me.KryptonGroupBox3.ValuesPrimary.Heading = "Weitere Importoptionen"
        Me.KryptonGroupBox3.ValuesPrimary.Image = Nothing
        '
        'lblAddWorkerItem
        '
        Me.lblAddWorkerItem.Location = New System.Drawing.Point(32, 327)
        Me.lblAddWorkerItem.Name = "lblAddWorkerItem"
        Me.lblAddWorkerItem.Size = New System.Drawing.Size(540, 84)
        Me.lblAddWorkerItem.TabIndex = 25
        Me.lblAddWorkerItem.Values.Text = "Die Importeigenschaften werden für den MultiBaseCS Service bereitgestellt. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Der Import selb" & _
            "st wird durch den MultiBaseCS Service im konfigurierten Zeitfenster" & _
            " durchgeführt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblAddWorkerItem.Visible = False
        '
        'chkAddWorkerItem
        '
        Me.chkAddWorkerItem.Location = New System.Drawing.Point(19, 301)
        Me.chkAddWorkerItem.Name = "chkAddWorkerItem"
        Me.chkAddWorkerItem.Size = New System.Drawing.Size(377, 20)
        Me.chkAddWorkerItem.TabIndex = 24
        Me.chkAddWorkerItem.Values.Text = "Import über den MultiBaseCS Service durchführen (Batch Import)"
        Me.chkAddWorkerItem.Visible = False
        '
        'lblCheckTargetDBEmpty
        '
        Me.lblCheckTargetDBEmpty.Location = New System.Drawing.Point(32, 243)
        Me.lblCheckTargetDBEmpty.Name = "lblCheckTargetDBEmpty"
        Me.lblCheckTargetDBEmpty.Size = New System.Drawing.Size(529, 52)
        Me.lblCheckTargetDBEmpty.TabIndex = 23
        Me.lblCheckTargetDBEmpty.Values.Text = "Vor dem Import wird geprüft, ob die Zieldatenbank bereits Daten (Beobachtungen, B" & _
            "eobachter, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Orte, weitere Stammdaten) enthält. Falls ja, wird der Import " & _
            "abgebrochen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'chkCheckTargetDBEmpty
        '
        Me.chkCheckTargetDBEmpty.Location = New System.Drawing.Point(19, 217)
        Me.chkCheckTargetDBEmpty.Name = "chkCheckTargetDBEmpty"
        Me.chkCheckTargetDBEmpty.Size = New System.Drawing.Size(291, 20)
        Me.chkCheckTargetDBEmpty.TabIndex = 22
        Me.chkCheckTargetDBEmpty.Values.Text = "Vor dem Import prüfen, ob Zieldatenbank leer ist"
        '
        'lblSetFlagSyncToTrue
        '
        Me.lblSetFlagSyncToTrue.Location = New System.Drawing.Point(32, 149)
        Me.lblSetFlagSyncToTrue.Name = "lblSetFlagSyncToTrue"
        Me.lblSetFlagSyncToTrue.Size = New System.Drawing.Size(547, 52)
        Me.lblSetFlagSyncToTrue.TabIndex = 21
        Me.lblSetFlagSyncToTrue.Values.Text = "Datensätze werden standardmäßig mit dem Status ""Nicht synchronisieren"" importiert. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mit Hilfe dieser Option können Sie Datensätze mit dem Status ""Synchr" & _
            "onisieren"" in Ihre Datenbank " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "übernehmen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'chkSetFlagSyncToTrue
        '
        Me.chkSetFlagSyncToTrue.Location = New System.Drawing.Point(19, 123)
        Me.chkSetFlagSyncToTrue.Name = "chkSetFlagSyncToTrue"
        Me.chkSetFlagSyncToTrue.Size = New System.Drawing.Size(342, 20)
        Me.chkSetFlagSyncToTrue.TabIndex = 20
        Me.chkSetFlagSyncToTrue.Values.Text = "Datensätze mit dem Status ""Synchronisieren"" übernehmen"
        '
        'lblDeleted
        '
        Me.lblDeleted.Location = New System.Drawing.Point(32, 38)
        Me.lblDeleted.Name = "lblDeleted"
        Me.lblDeleted.Size = New System.Drawing.Size(538, 68)
        Me.lblDeleted.TabIndex = 19
        Me.lblDeleted.Values.Text = resources.GetString("lblDeleted.Values.Text")
        '
        'chkImportDeleted
        '
        Me.chkImportDeleted.Location = New System.Drawing.Point(19, 12)
        Me.chkImportDeleted.Name = "chkImportDeleted"
        Me.chkImportDeleted.Size = New System.Drawing.Size(335, 20)
        Me.chkImportDeleted.TabIndex = 15
        Me.chkImportDeleted.Values.Text = "Gelöschte Beobachtungen in den Papierkorb verschieben"
        '
        'Page_FFHDaten_Arten
        '
        Me.Page_FFHDaten_Arten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_FFHDaten_Arten.CancelOverFinish = False
        Me.Page_FFHDaten_Arten.Controls.Add(Me.KryptonPanel9)
        Me.Page_FFHDaten_Arten.FinishEnabled = False
        Me.Page_FFHDaten_Arten.Location = New System.Drawing.Point(0, 0)
        Me.Page_FFHDaten_Arten.Name = "Page_FFHDaten_Arten"
        Me.Page_FFHDaten_Arten.Size = New System.Drawing.Size(626, 514)
        Me.Page_FFHDaten_Arten.TabIndex = 5
        '
        'KryptonPanel9
        '
        Me.KryptonPanel9.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel9.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel9.Name = "KryptonPanel9"
        Me.KryptonPanel9.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel9.Size = New System.Drawing.Size(626, 514)
        Me.KryptonPanel9.TabIndex = 7
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.AllowButtonSpecToolTips = True
        Me.KryptonHeaderGroup1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdFFHArtAdd, Me.cmdFFHArtRemove, Me.cmdFFHArtClear})
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.lstFFHArten)
        Me.KryptonHeaderGroup1.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(602, 505)
        Me.KryptonHeaderGroup1.TabIndex = 3
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Zu importierende FFH-Monitoring Arten"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'cmdFFHArtAdd
        '
        Me.cmdFFHArtAdd.UniqueName = "aa5f0adaf4874d9f9b1c30614e0ccfcf"
        '
        'cmdFFHArtRemove
        '
        Me.cmdFFHArtRemove.UniqueName = "62dda3cedfd546fbb405b696e94da876"
        '
        'cmdFFHArtClear
        '
        Me.cmdFFHArtClear.UniqueName = "0472ba9f80444efa98f54e7350a66a5c"
        '
        'lstFFHArten
        '
        Me.lstFFHArten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFFHArten.FormattingEnabled = True
        Me.lstFFHArten.Location = New System.Drawing.Point(10, 10)
        Me.lstFFHArten.Name = "lstFFHArten"
        Me.lstFFHArten.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFFHArten.Size = New System.Drawing.Size(580, 462)
        Me.lstFFHArten.TabIndex = 11
        Me.lstFFHArten.TabStop = False
        '
        'Page_FFHDaten_LRT
        '
        Me.Page_FFHDaten_LRT.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_FFHDaten_LRT.CancelOverFinish = False
        Me.Page_FFHDaten_LRT.Controls.Add(Me.KryptonPanel10)
        Me.Page_FFHDaten_LRT.FinishEnabled = False
        Me.Page_FFHDaten_LRT.Location = New System.Drawing.Point(0, 0)
        Me.Page_FFHDaten_LRT.Name = "Page_FFHDaten_LRT"
        Me.Page_FFHDaten_LRT.Size = New System.Drawing.Size(626, 514)
        Me.Page_FFHDaten_LRT.TabIndex = 6
        '
        'KryptonPanel10
        '
        Me.KryptonPanel10.Controls.Add(Me.KryptonHeaderGroup2)
        Me.KryptonPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel10.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel10.Name = "KryptonPanel10"
        Me.KryptonPanel10.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel10.Size = New System.Drawing.Size(626, 514)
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
        Me.KryptonHeaderGroup2.Size = New System.Drawing.Size(602, 505)
        Me.KryptonHeaderGroup2.TabIndex = 3
        Me.KryptonHeaderGroup2.ValuesPrimary.Heading = "Zu importierende FFH-Monitoring LRT-Typen"
        Me.KryptonHeaderGroup2.ValuesPrimary.Image = Nothing
        '
        'cmdFFHLRTAdd
        '
        Me.cmdFFHLRTAdd.UniqueName = "0e494fea748947f2997a7310b20c35ad"
        '
        'cmdFFHLRTRemove
        '
        Me.cmdFFHLRTRemove.UniqueName = "3adb5012c9e245f489d9fba11eaebad4"
        '
        'cmdFFHLRTClear
        '
        Me.cmdFFHLRTClear.UniqueName = "7076fbbdb8cc43258ecca34f58f0a7f6"
        '
        'lstFFHLRT
        '
        Me.lstFFHLRT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFFHLRT.FormattingEnabled = True
        Me.lstFFHLRT.Location = New System.Drawing.Point(10, 10)
        Me.lstFFHLRT.Name = "lstFFHLRT"
        Me.lstFFHLRT.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFFHLRT.Size = New System.Drawing.Size(580, 462)
        Me.lstFFHLRT.TabIndex = 11
        Me.lstFFHLRT.TabStop = False
        '
        'frmAssiImportMBCS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(626, 625)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiImportMBCS"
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
        CType(Me.Page_MBCS_Storage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MBCS_Storage.ResumeLayout(False)
        CType(Me.KryptonPanel8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel8.ResumeLayout(False)
        CType(Me.KryptonGroupBox9.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox9.Panel.ResumeLayout(False)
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
        CType(Me.Page_ImportFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ImportFilter.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.grpShapeFile.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShapeFile.Panel.ResumeLayout(False)
        Me.grpShapeFile.Panel.PerformLayout()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShapeFile.ResumeLayout(False)
        CType(Me.cboFilter_ID_Qualitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFilter_GUID_Herkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFilter_ID_AddIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page_MasterData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MasterData.ResumeLayout(False)
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel5.ResumeLayout(False)
        CType(Me.KryptonGroupBox7.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox7.Panel.ResumeLayout(False)
        Me.KryptonGroupBox7.Panel.PerformLayout()
        CType(Me.KryptonGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox7.ResumeLayout(False)
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.Panel.ResumeLayout(False)
        Me.KryptonGroupBox1.Panel.PerformLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.ResumeLayout(False)
        CType(Me.Page_ImportProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ImportProperties.ResumeLayout(False)
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox4.Panel.ResumeLayout(False)
        Me.KryptonGroupBox4.Panel.PerformLayout()
        CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox4.ResumeLayout(False)
        CType(Me.Page_ChangedMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ChangedMode.ResumeLayout(False)
        CType(Me.KryptonPanel7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel7.ResumeLayout(False)
        CType(Me.KryptonGroupBox8.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox8.Panel.ResumeLayout(False)
        Me.KryptonGroupBox8.Panel.PerformLayout()
        CType(Me.KryptonGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox8.ResumeLayout(False)
        CType(Me.Page_FFHDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_FFHDaten.ResumeLayout(False)
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel6.ResumeLayout(False)
        CType(Me.KryptonGroupBox5.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox5.Panel.ResumeLayout(False)
        Me.KryptonGroupBox5.Panel.PerformLayout()
        CType(Me.KryptonGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox5.ResumeLayout(False)
        CType(Me.cboFFHZeitraumBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFFHZeitraumVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page_ExtendedProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ExtendedProperties.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.Panel.ResumeLayout(False)
        Me.KryptonGroupBox3.Panel.PerformLayout()
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.ResumeLayout(False)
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
        Me.ResumeLayout(False)

    End Sub

End Class
