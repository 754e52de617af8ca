Namespace DevEx
Partial Class frmAssiCheckMBCS
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Hinweis: Der folgende Prozeduraufruf ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ButtonImageOptions1 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions2 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions3 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_DataSourceMode_Extern = New DevExpress.XtraWizard.WizardPage()
        Me.lcModeExtern = New DevExpress.XtraLayout.LayoutControl()
        Me.optFile = New DevExpress.XtraEditors.CheckEdit()
        Me.optStorage = New DevExpress.XtraEditors.CheckEdit()
        Me.rootModeExtern = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpModeExtern = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFile = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStorage = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerModeExtern = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_DataSourceMode_Intern = New DevExpress.XtraWizard.WizardPage()
        Me.lcModeIntern = New DevExpress.XtraLayout.LayoutControl()
        Me.optFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.optDataBase = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUseAllOrte = New DevExpress.XtraEditors.CheckEdit()
        Me.rootModeIntern = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpModeIntern = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUseAllOrte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerModeIntern = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Filename = New DevExpress.XtraWizard.WizardPage()
        Me.lcFilename = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFile = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.rootFilename = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFilename = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerFilename = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_MBCS_Storage = New DevExpress.XtraWizard.WizardPage()
        Me.lcStorage = New DevExpress.XtraLayout.LayoutControl()
        Me.txt_ID_Storage = New DevExpress.XtraEditors.TextEdit()
        Me.txt_Storage_Password = New DevExpress.XtraEditors.TextEdit()
        Me.rootStorage = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpStorage = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemIDStorage = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStoragePassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerStorage = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_ImportDataBaseProperties = New DevExpress.XtraWizard.WizardPage()
        Me.lcDBProperties = New DevExpress.XtraLayout.LayoutControl()
        Me.GridGrouping = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.rootDBProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDBProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGridGrouping = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_CheckGroup = New DevExpress.XtraWizard.WizardPage()
        Me.lcCheckGroup = New DevExpress.XtraLayout.LayoutControl()
        Me.txtCheckGroup = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.rootCheckGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpCheckGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemCheckGroup = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerCheckGroup = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_CheckItems = New DevExpress.XtraWizard.WizardPage()
        Me.lcCheckItems = New DevExpress.XtraLayout.LayoutControl()
        Me.chkCheckRequiredFields = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckInvalidRefListValues = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckLocationInBundesland = New DevExpress.XtraEditors.CheckEdit()
        Me.txtPuffer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.chkCheckInalidOrSynonymSpecies = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckInvalidBiometricData = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckUpdatedItems = New DevExpress.XtraEditors.CheckEdit()
        Me.rootCheckItems = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpCheckItems = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemRequiredFields = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemInvalidRefListValues = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLocationInBundesland = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPuffer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemInalidOrSynonymSpecies = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemInvalidBiometricData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUpdatedItems = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerCheckItems = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Properties = New DevExpress.XtraWizard.WizardPage()
        Me.lcProperties = New DevExpress.XtraLayout.LayoutControl()
        Me.chkCheckFiles = New DevExpress.XtraEditors.CheckEdit()
        Me.txtFilesFolder = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.chkCheckCompareDBBeobachtungen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckCompareDBArten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckCompareDBBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckCompareDBExtern = New DevExpress.XtraEditors.CheckEdit()
        Me.txtCheckCompareDBExtern = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.rootProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemCheckFiles = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFilesFolder = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCompareDBBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCompareDBArten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCompareDBBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCompareDBExtern = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCheckCompareDBExtern = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerProperties = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_UserChecks = New DevExpress.XtraWizard.WizardPage()
        Me.lcUserChecks = New DevExpress.XtraLayout.LayoutControl()
        Me.lstUserChecks = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.rootUserChecks = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpUserChecks = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUserChecks = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_UpdateData = New DevExpress.XtraWizard.WizardPage()
        Me.lcUpdateData = New DevExpress.XtraLayout.LayoutControl()
        Me.chkUpdateDataVerwendung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUpdateDataVerwendungSensibleArten = New DevExpress.XtraEditors.CheckEdit()
        Me.rootUpdateData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpUpdateData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUpdateDataVerwendung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUpdateDataVerwendungSensibleArten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerUpdateData = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_DataSourceMode_Extern.SuspendLayout()
        CType(Me.lcModeExtern, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcModeExtern.SuspendLayout()
        CType(Me.optFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optStorage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootModeExtern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpModeExtern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerModeExtern, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_DataSourceMode_Intern.SuspendLayout()
        CType(Me.lcModeIntern, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcModeIntern.SuspendLayout()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseAllOrte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootModeIntern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpModeIntern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseAllOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerModeIntern, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Filename.SuspendLayout()
        CType(Me.lcFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFilename.SuspendLayout()
        CType(Me.txtFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MBCS_Storage.SuspendLayout()
        CType(Me.lcStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcStorage.SuspendLayout()
        CType(Me.txt_ID_Storage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Storage_Password.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemIDStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStoragePassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ImportDataBaseProperties.SuspendLayout()
        CType(Me.lcDBProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDBProperties.SuspendLayout()
        CType(Me.GridGrouping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDBProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDBProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGridGrouping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_CheckGroup.SuspendLayout()
        CType(Me.lcCheckGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcCheckGroup.SuspendLayout()
        CType(Me.txtCheckGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootCheckGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCheckGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerCheckGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_CheckItems.SuspendLayout()
        CType(Me.lcCheckItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcCheckItems.SuspendLayout()
        CType(Me.chkCheckRequiredFields.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckInvalidRefListValues.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckLocationInBundesland.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckInalidOrSynonymSpecies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckInvalidBiometricData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckUpdatedItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootCheckItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCheckItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRequiredFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemInvalidRefListValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLocationInBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemInalidOrSynonymSpecies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemInvalidBiometricData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUpdatedItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerCheckItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties.SuspendLayout()
        CType(Me.lcProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcProperties.SuspendLayout()
        CType(Me.chkCheckFiles.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilesFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckCompareDBBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckCompareDBArten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckCompareDBBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckCompareDBExtern.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheckCompareDBExtern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilesFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCompareDBBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCompareDBArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCompareDBBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCompareDBExtern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckCompareDBExtern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_UserChecks.SuspendLayout()
        CType(Me.lcUserChecks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcUserChecks.SuspendLayout()
        CType(Me.lstUserChecks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootUserChecks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpUserChecks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUserChecks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_UpdateData.SuspendLayout()
        CType(Me.lcUpdateData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcUpdateData.SuspendLayout()
        CType(Me.chkUpdateDataVerwendung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUpdateDataVerwendungSensibleArten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootUpdateData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpUpdateData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUpdateDataVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUpdateDataVerwendungSensibleArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerUpdateData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.Controls.Add(Me.Page_DataSourceMode_Extern)
        Me.WizardControl.Controls.Add(Me.Page_DataSourceMode_Intern)
        Me.WizardControl.Controls.Add(Me.Page_Filename)
        Me.WizardControl.Controls.Add(Me.Page_MBCS_Storage)
        Me.WizardControl.Controls.Add(Me.Page_ImportDataBaseProperties)
        Me.WizardControl.Controls.Add(Me.Page_CheckGroup)
        Me.WizardControl.Controls.Add(Me.Page_CheckItems)
        Me.WizardControl.Controls.Add(Me.Page_Properties)
        Me.WizardControl.Controls.Add(Me.Page_UserChecks)
        Me.WizardControl.Controls.Add(Me.Page_UpdateData)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_DataSourceMode_Extern, Me.Page_DataSourceMode_Intern, Me.Page_Filename, Me.Page_MBCS_Storage, Me.Page_ImportDataBaseProperties, Me.Page_CheckGroup, Me.Page_CheckItems, Me.Page_Properties, Me.Page_UserChecks, Me.Page_UpdateData})
        Me.WizardControl.Size = New System.Drawing.Size(700, 520)
        Me.WizardControl.TabIndex = 0
        '
        'Page_DataSourceMode_Extern
        '
        Me.Page_DataSourceMode_Extern.Controls.Add(Me.lcModeExtern)
        Me.Page_DataSourceMode_Extern.DescriptionText = "Wählen Sie den Quell-Modus für die zu prüfende Datenbank."
        Me.Page_DataSourceMode_Extern.Name = "Page_DataSourceMode_Extern"
        Me.Page_DataSourceMode_Extern.Size = New System.Drawing.Size(666, 353)
        Me.Page_DataSourceMode_Extern.Text = "Datenquelle"
        '
        'lcModeExtern
        '
        Me.lcModeExtern.Controls.Add(Me.optFile)
        Me.lcModeExtern.Controls.Add(Me.optStorage)
        Me.lcModeExtern.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcModeExtern.Location = New System.Drawing.Point(0, 0)
        Me.lcModeExtern.Name = "lcModeExtern"
        Me.lcModeExtern.Root = Me.rootModeExtern
        Me.lcModeExtern.Size = New System.Drawing.Size(666, 353)
        Me.lcModeExtern.TabIndex = 0
        Me.lcModeExtern.Text = "lcModeExtern"
        '
        'optFile
        '
        Me.optFile.AccessibleDescription = "Prüft eine Datenbank aus einer Datei."
        Me.optFile.AccessibleName = "Dateibasierte Datenbank"
        Me.optFile.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optFile.EditValue = True
        Me.optFile.Location = New System.Drawing.Point(26, 38)
        Me.optFile.Name = "optFile"
        Me.optFile.Properties.Caption = "&Dateibasierte Datenbank"
        Me.optFile.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optFile.Properties.RadioGroupIndex = 1
        Me.optFile.Size = New System.Drawing.Size(616, 20)
        Me.optFile.StyleController = Me.lcModeExtern
        Me.optFile.TabIndex = 0
        '
        'optStorage
        '
        Me.optStorage.AccessibleDescription = "Prüft eine Datenbank aus dem MultiBaseCS Online-Speicher."
        Me.optStorage.AccessibleName = "MultiBaseCS Online-Speicher"
        Me.optStorage.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optStorage.Location = New System.Drawing.Point(26, 63)
        Me.optStorage.Name = "optStorage"
        Me.optStorage.Properties.Caption = "MultiBaseCS &Online-Speicher"
        Me.optStorage.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optStorage.Properties.RadioGroupIndex = 1
        Me.optStorage.Size = New System.Drawing.Size(616, 20)
        Me.optStorage.StyleController = Me.lcModeExtern
        Me.optStorage.TabIndex = 1
        '
        'rootModeExtern
        '
        Me.rootModeExtern.GroupBordersVisible = False
        Me.rootModeExtern.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpModeExtern})
        Me.rootModeExtern.Name = "rootModeExtern"
        Me.rootModeExtern.Size = New System.Drawing.Size(666, 353)
        Me.rootModeExtern.TextVisible = False
        '
        'grpModeExtern
        '
        Me.grpModeExtern.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFile, Me.itemStorage, Me.leerModeExtern})
        Me.grpModeExtern.Location = New System.Drawing.Point(0, 0)
        Me.grpModeExtern.Name = "grpModeExtern"
        Me.grpModeExtern.Size = New System.Drawing.Size(646, 333)
        Me.grpModeExtern.Text = "Modus für die Datenquelle festlegen"
        '
        'itemFile
        '
        Me.itemFile.Control = Me.optFile
        Me.itemFile.Location = New System.Drawing.Point(0, 0)
        Me.itemFile.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFile.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFile.Name = "itemFile"
        Me.itemFile.Size = New System.Drawing.Size(622, 25)
        Me.itemFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFile.TextVisible = False
        '
        'itemStorage
        '
        Me.itemStorage.Control = Me.optStorage
        Me.itemStorage.Location = New System.Drawing.Point(0, 25)
        Me.itemStorage.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStorage.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStorage.Name = "itemStorage"
        Me.itemStorage.Size = New System.Drawing.Size(622, 25)
        Me.itemStorage.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStorage.TextVisible = False
        '
        'leerModeExtern
        '
        Me.leerModeExtern.AllowHotTrack = False
        Me.leerModeExtern.Location = New System.Drawing.Point(0, 50)
        Me.leerModeExtern.Name = "leerModeExtern"
        Me.leerModeExtern.Size = New System.Drawing.Size(622, 258)
        '
        'Page_DataSourceMode_Intern
        '
        Me.Page_DataSourceMode_Intern.Controls.Add(Me.lcModeIntern)
        Me.Page_DataSourceMode_Intern.DescriptionText = "Wählen Sie den Quell-Modus für die zu prüfenden Daten."
        Me.Page_DataSourceMode_Intern.Name = "Page_DataSourceMode_Intern"
        Me.Page_DataSourceMode_Intern.Size = New System.Drawing.Size(666, 353)
        Me.Page_DataSourceMode_Intern.Text = "Datenquelle"
        '
        'lcModeIntern
        '
        Me.lcModeIntern.Controls.Add(Me.optFilter)
        Me.lcModeIntern.Controls.Add(Me.optDataBase)
        Me.lcModeIntern.Controls.Add(Me.chkUseAllOrte)
        Me.lcModeIntern.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcModeIntern.Location = New System.Drawing.Point(0, 0)
        Me.lcModeIntern.Name = "lcModeIntern"
        Me.lcModeIntern.Root = Me.rootModeIntern
        Me.lcModeIntern.Size = New System.Drawing.Size(666, 353)
        Me.lcModeIntern.TabIndex = 0
        Me.lcModeIntern.Text = "lcModeIntern"
        '
        'optFilter
        '
        Me.optFilter.AccessibleDescription = "Prüft die Datensätze des aktuellen Filters."
        Me.optFilter.AccessibleName = "Aktueller Filter"
        Me.optFilter.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optFilter.EditValue = True
        Me.optFilter.Location = New System.Drawing.Point(26, 38)
        Me.optFilter.Name = "optFilter"
        Me.optFilter.Properties.Caption = "Aktueller &Filter"
        Me.optFilter.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optFilter.Properties.RadioGroupIndex = 2
        Me.optFilter.Size = New System.Drawing.Size(616, 20)
        Me.optFilter.StyleController = Me.lcModeIntern
        Me.optFilter.TabIndex = 0
        '
        'optDataBase
        '
        Me.optDataBase.AccessibleDescription = "Prüft alle Datensätze der Datenbank."
        Me.optDataBase.AccessibleName = "Gesamte Datenbank"
        Me.optDataBase.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optDataBase.Location = New System.Drawing.Point(26, 63)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Properties.Caption = "&Gesamte Datenbank"
        Me.optDataBase.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optDataBase.Properties.RadioGroupIndex = 2
        Me.optDataBase.Size = New System.Drawing.Size(616, 20)
        Me.optDataBase.StyleController = Me.lcModeIntern
        Me.optDataBase.TabIndex = 1
        '
        'chkUseAllOrte
        '
        Me.chkUseAllOrte.AccessibleDescription = "Bezieht Orte und Dateien in die Prüfung ein."
        Me.chkUseAllOrte.AccessibleName = "Prüfung auf alle weiteren enthaltenen Elemente ausweiten"
        Me.chkUseAllOrte.EditValue = True
        Me.chkUseAllOrte.Location = New System.Drawing.Point(26, 88)
        Me.chkUseAllOrte.Name = "chkUseAllOrte"
        Me.chkUseAllOrte.Properties.Caption = "Prüfung auf alle &weiteren enthaltenen Elemente ausweiten (Orte, Dateien)"
        Me.chkUseAllOrte.Size = New System.Drawing.Size(616, 20)
        Me.chkUseAllOrte.StyleController = Me.lcModeIntern
        Me.chkUseAllOrte.TabIndex = 2
        '
        'rootModeIntern
        '
        Me.rootModeIntern.GroupBordersVisible = False
        Me.rootModeIntern.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpModeIntern})
        Me.rootModeIntern.Name = "rootModeIntern"
        Me.rootModeIntern.Size = New System.Drawing.Size(666, 353)
        Me.rootModeIntern.TextVisible = False
        '
        'grpModeIntern
        '
        Me.grpModeIntern.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilter, Me.itemDataBase, Me.itemUseAllOrte, Me.leerModeIntern})
        Me.grpModeIntern.Location = New System.Drawing.Point(0, 0)
        Me.grpModeIntern.Name = "grpModeIntern"
        Me.grpModeIntern.Size = New System.Drawing.Size(646, 333)
        Me.grpModeIntern.Text = "Modus für die Datenquelle festlegen"
        '
        'itemFilter
        '
        Me.itemFilter.Control = Me.optFilter
        Me.itemFilter.Location = New System.Drawing.Point(0, 0)
        Me.itemFilter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFilter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFilter.Name = "itemFilter"
        Me.itemFilter.Size = New System.Drawing.Size(622, 25)
        Me.itemFilter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFilter.TextVisible = False
        '
        'itemDataBase
        '
        Me.itemDataBase.Control = Me.optDataBase
        Me.itemDataBase.Location = New System.Drawing.Point(0, 25)
        Me.itemDataBase.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemDataBase.MinSize = New System.Drawing.Size(54, 25)
        Me.itemDataBase.Name = "itemDataBase"
        Me.itemDataBase.Size = New System.Drawing.Size(622, 25)
        Me.itemDataBase.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDataBase.TextVisible = False
        '
        'itemUseAllOrte
        '
        Me.itemUseAllOrte.Control = Me.chkUseAllOrte
        Me.itemUseAllOrte.Location = New System.Drawing.Point(0, 50)
        Me.itemUseAllOrte.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUseAllOrte.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUseAllOrte.Name = "itemUseAllOrte"
        Me.itemUseAllOrte.Size = New System.Drawing.Size(622, 25)
        Me.itemUseAllOrte.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUseAllOrte.TextVisible = False
        '
        'leerModeIntern
        '
        Me.leerModeIntern.AllowHotTrack = False
        Me.leerModeIntern.Location = New System.Drawing.Point(0, 75)
        Me.leerModeIntern.Name = "leerModeIntern"
        Me.leerModeIntern.Size = New System.Drawing.Size(622, 233)
        '
        'Page_Filename
        '
        Me.Page_Filename.Controls.Add(Me.lcFilename)
        Me.Page_Filename.DescriptionText = "Geben Sie die Datei für die zu prüfende Datenbank an."
        Me.Page_Filename.Name = "Page_Filename"
        Me.Page_Filename.Size = New System.Drawing.Size(666, 353)
        Me.Page_Filename.Text = "Datei"
        '
        'lcFilename
        '
        Me.lcFilename.Controls.Add(Me.txtFile)
        Me.lcFilename.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFilename.Location = New System.Drawing.Point(0, 0)
        Me.lcFilename.Name = "lcFilename"
        Me.lcFilename.Root = Me.rootFilename
        Me.lcFilename.Size = New System.Drawing.Size(666, 353)
        Me.lcFilename.TabIndex = 0
        Me.lcFilename.Text = "lcFilename"
        '
        'txtFile
        '
        Me.txtFile.AccessibleDescription = "Datei mit der zu prüfenden MultiBaseCS-Datenbank."
        Me.txtFile.AccessibleName = "MultiBaseCS Datenbank"
        Me.txtFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFile.AllowedChars = ""
        Me.txtFile.Location = New System.Drawing.Point(184, 38)
        Me.txtFile.MaxLength = 0
        Me.txtFile.Name = "txtFile"
        Me.txtFile.SelectOnFocus = True
        Me.txtFile.Size = New System.Drawing.Size(458, 21)
        Me.txtFile.TabIndex = 0
        Me.txtFile.Value = ""
        '
        'rootFilename
        '
        Me.rootFilename.GroupBordersVisible = False
        Me.rootFilename.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFilename})
        Me.rootFilename.Name = "rootFilename"
        Me.rootFilename.Size = New System.Drawing.Size(666, 353)
        Me.rootFilename.TextVisible = False
        '
        'grpFilename
        '
        Me.grpFilename.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.leerFilename})
        Me.grpFilename.Location = New System.Drawing.Point(0, 0)
        Me.grpFilename.Name = "grpFilename"
        Me.grpFilename.Size = New System.Drawing.Size(646, 333)
        Me.grpFilename.Text = "Datendatei auswählen"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFile
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFileName.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(622, 25)
        Me.itemFileName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFileName.Text = "&MultiBaseCS Datenbank"
        '
        'leerFilename
        '
        Me.leerFilename.AllowHotTrack = False
        Me.leerFilename.Location = New System.Drawing.Point(0, 25)
        Me.leerFilename.Name = "leerFilename"
        Me.leerFilename.Size = New System.Drawing.Size(622, 283)
        '
        'Page_MBCS_Storage
        '
        Me.Page_MBCS_Storage.Controls.Add(Me.lcStorage)
        Me.Page_MBCS_Storage.DescriptionText = "Geben Sie die Zugangsdaten für den MultiBaseCS Online-Speicher an."
        Me.Page_MBCS_Storage.Name = "Page_MBCS_Storage"
        Me.Page_MBCS_Storage.Size = New System.Drawing.Size(666, 353)
        Me.Page_MBCS_Storage.Text = "Online-Speicher"
        '
        'lcStorage
        '
        Me.lcStorage.Controls.Add(Me.txt_ID_Storage)
        Me.lcStorage.Controls.Add(Me.txt_Storage_Password)
        Me.lcStorage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcStorage.Location = New System.Drawing.Point(0, 0)
        Me.lcStorage.Name = "lcStorage"
        Me.lcStorage.Root = Me.rootStorage
        Me.lcStorage.Size = New System.Drawing.Size(666, 353)
        Me.lcStorage.TabIndex = 0
        Me.lcStorage.Text = "lcStorage"
        '
        'txt_ID_Storage
        '
        Me.txt_ID_Storage.AccessibleDescription = "Zugangscode des MultiBaseCS Online-Speichers."
        Me.txt_ID_Storage.AccessibleName = "Zugangscode"
        Me.txt_ID_Storage.Location = New System.Drawing.Point(184, 38)
        Me.txt_ID_Storage.Name = "txt_ID_Storage"
        Me.txt_ID_Storage.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_ID_Storage.Size = New System.Drawing.Size(458, 20)
        Me.txt_ID_Storage.StyleController = Me.lcStorage
        Me.txt_ID_Storage.TabIndex = 0
        '
        'txt_Storage_Password
        '
        Me.txt_Storage_Password.AccessibleDescription = "Kennwort des MultiBaseCS Online-Speichers, sofern eines vergeben ist."
        Me.txt_Storage_Password.AccessibleName = "Kennwort"
        Me.txt_Storage_Password.Location = New System.Drawing.Point(184, 63)
        Me.txt_Storage_Password.Name = "txt_Storage_Password"
        Me.txt_Storage_Password.Properties.UseSystemPasswordChar = True
        Me.txt_Storage_Password.Size = New System.Drawing.Size(458, 20)
        Me.txt_Storage_Password.StyleController = Me.lcStorage
        Me.txt_Storage_Password.TabIndex = 1
        '
        'rootStorage
        '
        Me.rootStorage.GroupBordersVisible = False
        Me.rootStorage.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpStorage})
        Me.rootStorage.Name = "rootStorage"
        Me.rootStorage.Size = New System.Drawing.Size(666, 353)
        Me.rootStorage.TextVisible = False
        '
        'grpStorage
        '
        Me.grpStorage.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemIDStorage, Me.itemStoragePassword, Me.leerStorage})
        Me.grpStorage.Location = New System.Drawing.Point(0, 0)
        Me.grpStorage.Name = "grpStorage"
        Me.grpStorage.Size = New System.Drawing.Size(646, 333)
        Me.grpStorage.Text = "Zugangsdaten MultiBaseCS Online-Speicher"
        '
        'itemIDStorage
        '
        Me.itemIDStorage.Control = Me.txt_ID_Storage
        Me.itemIDStorage.Location = New System.Drawing.Point(0, 0)
        Me.itemIDStorage.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemIDStorage.MinSize = New System.Drawing.Size(54, 25)
        Me.itemIDStorage.Name = "itemIDStorage"
        Me.itemIDStorage.Size = New System.Drawing.Size(622, 25)
        Me.itemIDStorage.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemIDStorage.Text = "&Zugangscode"
        '
        'itemStoragePassword
        '
        Me.itemStoragePassword.Control = Me.txt_Storage_Password
        Me.itemStoragePassword.Location = New System.Drawing.Point(0, 25)
        Me.itemStoragePassword.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStoragePassword.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStoragePassword.Name = "itemStoragePassword"
        Me.itemStoragePassword.Size = New System.Drawing.Size(622, 25)
        Me.itemStoragePassword.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStoragePassword.Text = "&Kennwort (optional)"
        '
        'leerStorage
        '
        Me.leerStorage.AllowHotTrack = False
        Me.leerStorage.Location = New System.Drawing.Point(0, 50)
        Me.leerStorage.Name = "leerStorage"
        Me.leerStorage.Size = New System.Drawing.Size(622, 258)
        '
        'Page_ImportDataBaseProperties
        '
        Me.Page_ImportDataBaseProperties.Controls.Add(Me.lcDBProperties)
        Me.Page_ImportDataBaseProperties.DescriptionText = "Übersicht über die zu prüfende Datenbank."
        Me.Page_ImportDataBaseProperties.Name = "Page_ImportDataBaseProperties"
        Me.Page_ImportDataBaseProperties.Size = New System.Drawing.Size(666, 353)
        Me.Page_ImportDataBaseProperties.Text = "Prüfdatenbank"
        '
        'lcDBProperties
        '
        Me.lcDBProperties.Controls.Add(Me.GridGrouping)
        Me.lcDBProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDBProperties.Location = New System.Drawing.Point(0, 0)
        Me.lcDBProperties.Name = "lcDBProperties"
        Me.lcDBProperties.Root = Me.rootDBProperties
        Me.lcDBProperties.Size = New System.Drawing.Size(666, 353)
        Me.lcDBProperties.TabIndex = 0
        Me.lcDBProperties.Text = "lcDBProperties"
        '
        'GridGrouping
        '
        Me.GridGrouping.AccessibleDescription = "Eigenschaften der zu prüfenden Datenbank."
        Me.GridGrouping.AccessibleName = "Eigenschaften"
        Me.GridGrouping.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.GridGrouping.Location = New System.Drawing.Point(26, 38)
        Me.GridGrouping.Name = "GridGrouping"
        Me.GridGrouping.Size = New System.Drawing.Size(616, 293)
        Me.GridGrouping.TabIndex = 0
        '
        'rootDBProperties
        '
        Me.rootDBProperties.GroupBordersVisible = False
        Me.rootDBProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDBProperties})
        Me.rootDBProperties.Name = "rootDBProperties"
        Me.rootDBProperties.Size = New System.Drawing.Size(666, 353)
        Me.rootDBProperties.TextVisible = False
        '
        'grpDBProperties
        '
        Me.grpDBProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGridGrouping})
        Me.grpDBProperties.Location = New System.Drawing.Point(0, 0)
        Me.grpDBProperties.Name = "grpDBProperties"
        Me.grpDBProperties.Size = New System.Drawing.Size(646, 333)
        Me.grpDBProperties.Text = "Eigenschaften der zu prüfenden Datenbank"
        '
        'itemGridGrouping
        '
        Me.itemGridGrouping.Control = Me.GridGrouping
        Me.itemGridGrouping.Location = New System.Drawing.Point(0, 0)
        Me.itemGridGrouping.Name = "itemGridGrouping"
        Me.itemGridGrouping.Size = New System.Drawing.Size(622, 308)
        Me.itemGridGrouping.TextVisible = False
        '
        'Page_CheckGroup
        '
        Me.Page_CheckGroup.Controls.Add(Me.lcCheckGroup)
        Me.Page_CheckGroup.DescriptionText = "Wählen Sie den Prüfmodus für Ihre Prüfung."
        Me.Page_CheckGroup.Name = "Page_CheckGroup"
        Me.Page_CheckGroup.Size = New System.Drawing.Size(666, 353)
        Me.Page_CheckGroup.Text = "Prüfmodus"
        '
        'lcCheckGroup
        '
        Me.lcCheckGroup.Controls.Add(Me.txtCheckGroup)
        Me.lcCheckGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcCheckGroup.Location = New System.Drawing.Point(0, 0)
        Me.lcCheckGroup.Name = "lcCheckGroup"
        Me.lcCheckGroup.Root = Me.rootCheckGroup
        Me.lcCheckGroup.Size = New System.Drawing.Size(666, 353)
        Me.lcCheckGroup.TabIndex = 0
        Me.lcCheckGroup.Text = "lcCheckGroup"
        '
        'txtCheckGroup
        '
        Me.txtCheckGroup.AccessibleDescription = "Umfang der Prüfung."
        Me.txtCheckGroup.AccessibleName = "Prüfmodus"
        Me.txtCheckGroup.Location = New System.Drawing.Point(112, 38)
        Me.txtCheckGroup.Name = "txtCheckGroup"
        Me.txtCheckGroup.Size = New System.Drawing.Size(530, 21)
        Me.txtCheckGroup.TabIndex = 0
        Me.txtCheckGroup.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Lesen
        '
        'rootCheckGroup
        '
        Me.rootCheckGroup.GroupBordersVisible = False
        Me.rootCheckGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpCheckGroup})
        Me.rootCheckGroup.Name = "rootCheckGroup"
        Me.rootCheckGroup.Size = New System.Drawing.Size(666, 353)
        Me.rootCheckGroup.TextVisible = False
        '
        'grpCheckGroup
        '
        Me.grpCheckGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemCheckGroup, Me.leerCheckGroup})
        Me.grpCheckGroup.Location = New System.Drawing.Point(0, 0)
        Me.grpCheckGroup.Name = "grpCheckGroup"
        Me.grpCheckGroup.Size = New System.Drawing.Size(646, 333)
        Me.grpCheckGroup.Text = "Prüfmodus auswählen"
        '
        'itemCheckGroup
        '
        Me.itemCheckGroup.Control = Me.txtCheckGroup
        Me.itemCheckGroup.Location = New System.Drawing.Point(0, 0)
        Me.itemCheckGroup.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemCheckGroup.MinSize = New System.Drawing.Size(54, 25)
        Me.itemCheckGroup.Name = "itemCheckGroup"
        Me.itemCheckGroup.Size = New System.Drawing.Size(622, 25)
        Me.itemCheckGroup.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemCheckGroup.Text = "&Prüfmodus"
        '
        'leerCheckGroup
        '
        Me.leerCheckGroup.AllowHotTrack = False
        Me.leerCheckGroup.Location = New System.Drawing.Point(0, 25)
        Me.leerCheckGroup.Name = "leerCheckGroup"
        Me.leerCheckGroup.Size = New System.Drawing.Size(622, 283)
        '
        'Page_CheckItems
        '
        Me.Page_CheckItems.Controls.Add(Me.lcCheckItems)
        Me.Page_CheckItems.DescriptionText = "Wählen Sie einzelne Prüffunktionen aus."
        Me.Page_CheckItems.Name = "Page_CheckItems"
        Me.Page_CheckItems.Size = New System.Drawing.Size(666, 353)
        Me.Page_CheckItems.Text = "Prüffunktionen"
        '
        'lcCheckItems
        '
        Me.lcCheckItems.Controls.Add(Me.chkCheckRequiredFields)
        Me.lcCheckItems.Controls.Add(Me.chkCheckInvalidRefListValues)
        Me.lcCheckItems.Controls.Add(Me.chkCheckLocationInBundesland)
        Me.lcCheckItems.Controls.Add(Me.txtPuffer)
        Me.lcCheckItems.Controls.Add(Me.chkCheckInalidOrSynonymSpecies)
        Me.lcCheckItems.Controls.Add(Me.chkCheckInvalidBiometricData)
        Me.lcCheckItems.Controls.Add(Me.chkCheckUpdatedItems)
        Me.lcCheckItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcCheckItems.Location = New System.Drawing.Point(0, 0)
        Me.lcCheckItems.Name = "lcCheckItems"
        Me.lcCheckItems.Root = Me.rootCheckItems
        Me.lcCheckItems.Size = New System.Drawing.Size(666, 353)
        Me.lcCheckItems.TabIndex = 0
        Me.lcCheckItems.Text = "lcCheckItems"
        '
        'chkCheckRequiredFields
        '
        Me.chkCheckRequiredFields.AccessibleDescription = "Prüft, ob alle Pflichtfelder belegt sind."
        Me.chkCheckRequiredFields.AccessibleName = "Pflichtfelder prüfen"
        Me.chkCheckRequiredFields.EditValue = True
        Me.chkCheckRequiredFields.Location = New System.Drawing.Point(26, 38)
        Me.chkCheckRequiredFields.Name = "chkCheckRequiredFields"
        Me.chkCheckRequiredFields.Properties.Caption = "&Pflichtfelder prüfen"
        Me.chkCheckRequiredFields.Size = New System.Drawing.Size(616, 20)
        Me.chkCheckRequiredFields.StyleController = Me.lcCheckItems
        Me.chkCheckRequiredFields.TabIndex = 0
        '
        'chkCheckInvalidRefListValues
        '
        Me.chkCheckInvalidRefListValues.AccessibleDescription = "Prüft die Werte gegen die Referenzlisten."
        Me.chkCheckInvalidRefListValues.AccessibleName = "Ungültige Referenzwerte prüfen"
        Me.chkCheckInvalidRefListValues.EditValue = True
        Me.chkCheckInvalidRefListValues.Location = New System.Drawing.Point(26, 63)
        Me.chkCheckInvalidRefListValues.Name = "chkCheckInvalidRefListValues"
        Me.chkCheckInvalidRefListValues.Properties.Caption = "Ungültige &Referenzwerte prüfen"
        Me.chkCheckInvalidRefListValues.Size = New System.Drawing.Size(616, 20)
        Me.chkCheckInvalidRefListValues.StyleController = Me.lcCheckItems
        Me.chkCheckInvalidRefListValues.TabIndex = 1
        '
        'chkCheckLocationInBundesland
        '
        Me.chkCheckLocationInBundesland.AccessibleDescription = "Prüft, ob der Fundort im angegebenen Bundesland liegt."
        Me.chkCheckLocationInBundesland.AccessibleName = "Lage im ausgewählten Bundesland prüfen"
        Me.chkCheckLocationInBundesland.EditValue = True
        Me.chkCheckLocationInBundesland.Location = New System.Drawing.Point(26, 88)
        Me.chkCheckLocationInBundesland.Name = "chkCheckLocationInBundesland"
        Me.chkCheckLocationInBundesland.Properties.Caption = "&Lage im ausgewählten Bundesland prüfen"
        Me.chkCheckLocationInBundesland.Size = New System.Drawing.Size(616, 20)
        Me.chkCheckLocationInBundesland.StyleController = Me.lcCheckItems
        Me.chkCheckLocationInBundesland.TabIndex = 2
        '
        'txtPuffer
        '
        Me.txtPuffer.AccessibleDescription = "Zulässiger Abstand zur Bundeslandgrenze in Metern."
        Me.txtPuffer.AccessibleName = "Puffer für Lage im Bundesland"
        Me.txtPuffer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPuffer.IsButtonVisible = False
        Me.txtPuffer.Location = New System.Drawing.Point(204, 113)
        Me.txtPuffer.Name = "txtPuffer"
        Me.txtPuffer.Size = New System.Drawing.Size(438, 21)
        Me.txtPuffer.TabIndex = 3
        Me.txtPuffer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtPuffer.Value = ""
        '
        'chkCheckInalidOrSynonymSpecies
        '
        Me.chkCheckInalidOrSynonymSpecies.AccessibleDescription = "Prüft auf ungültige Arten und Synonyme."
        Me.chkCheckInalidOrSynonymSpecies.AccessibleName = "Auf ungültige Arten oder Synonyme prüfen"
        Me.chkCheckInalidOrSynonymSpecies.EditValue = True
        Me.chkCheckInalidOrSynonymSpecies.Location = New System.Drawing.Point(26, 138)
        Me.chkCheckInalidOrSynonymSpecies.Name = "chkCheckInalidOrSynonymSpecies"
        Me.chkCheckInalidOrSynonymSpecies.Properties.Caption = "Auf ungültige &Arten oder Synonyme prüfen"
        Me.chkCheckInalidOrSynonymSpecies.Size = New System.Drawing.Size(616, 20)
        Me.chkCheckInalidOrSynonymSpecies.StyleController = Me.lcCheckItems
        Me.chkCheckInalidOrSynonymSpecies.TabIndex = 4
        '
        'chkCheckInvalidBiometricData
        '
        Me.chkCheckInvalidBiometricData.AccessibleDescription = "Prüft die biometrischen Angaben auf gültige Werte."
        Me.chkCheckInvalidBiometricData.AccessibleName = "Auf ungültige biometrische Daten prüfen"
        Me.chkCheckInvalidBiometricData.EditValue = True
        Me.chkCheckInvalidBiometricData.Location = New System.Drawing.Point(26, 163)
        Me.chkCheckInvalidBiometricData.Name = "chkCheckInvalidBiometricData"
        Me.chkCheckInvalidBiometricData.Properties.Caption = "Auf ungültige &biometrische Daten prüfen"
        Me.chkCheckInvalidBiometricData.Size = New System.Drawing.Size(616, 20)
        Me.chkCheckInvalidBiometricData.StyleController = Me.lcCheckItems
        Me.chkCheckInvalidBiometricData.TabIndex = 5
        '
        'chkCheckUpdatedItems
        '
        Me.chkCheckUpdatedItems.AccessibleDescription = "Prüft, ob sich Datensätze gegenüber dem vorhandenen Bestand geändert haben."
        Me.chkCheckUpdatedItems.AccessibleName = "Auf Änderungen gegenüber dem vorhandenen Datenbestand prüfen"
        Me.chkCheckUpdatedItems.EditValue = True
        Me.chkCheckUpdatedItems.Location = New System.Drawing.Point(26, 188)
        Me.chkCheckUpdatedItems.Name = "chkCheckUpdatedItems"
        Me.chkCheckUpdatedItems.Properties.Caption = "Auf Ä&nderungen gegenüber dem vorhandenen Datenbestand prüfen"
        Me.chkCheckUpdatedItems.Size = New System.Drawing.Size(616, 20)
        Me.chkCheckUpdatedItems.StyleController = Me.lcCheckItems
        Me.chkCheckUpdatedItems.TabIndex = 6
        '
        'rootCheckItems
        '
        Me.rootCheckItems.GroupBordersVisible = False
        Me.rootCheckItems.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpCheckItems})
        Me.rootCheckItems.Name = "rootCheckItems"
        Me.rootCheckItems.Size = New System.Drawing.Size(666, 353)
        Me.rootCheckItems.TextVisible = False
        '
        'grpCheckItems
        '
        Me.grpCheckItems.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemRequiredFields, Me.itemInvalidRefListValues, Me.itemLocationInBundesland, Me.itemPuffer, Me.itemInalidOrSynonymSpecies, Me.itemInvalidBiometricData, Me.itemUpdatedItems, Me.leerCheckItems})
        Me.grpCheckItems.Location = New System.Drawing.Point(0, 0)
        Me.grpCheckItems.Name = "grpCheckItems"
        Me.grpCheckItems.Size = New System.Drawing.Size(646, 333)
        Me.grpCheckItems.Text = "Prüfumfang festlegen"
        '
        'itemRequiredFields
        '
        Me.itemRequiredFields.Control = Me.chkCheckRequiredFields
        Me.itemRequiredFields.Location = New System.Drawing.Point(0, 0)
        Me.itemRequiredFields.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRequiredFields.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRequiredFields.Name = "itemRequiredFields"
        Me.itemRequiredFields.Size = New System.Drawing.Size(622, 25)
        Me.itemRequiredFields.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRequiredFields.TextVisible = False
        '
        'itemInvalidRefListValues
        '
        Me.itemInvalidRefListValues.Control = Me.chkCheckInvalidRefListValues
        Me.itemInvalidRefListValues.Location = New System.Drawing.Point(0, 25)
        Me.itemInvalidRefListValues.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemInvalidRefListValues.MinSize = New System.Drawing.Size(54, 25)
        Me.itemInvalidRefListValues.Name = "itemInvalidRefListValues"
        Me.itemInvalidRefListValues.Size = New System.Drawing.Size(622, 25)
        Me.itemInvalidRefListValues.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemInvalidRefListValues.TextVisible = False
        '
        'itemLocationInBundesland
        '
        Me.itemLocationInBundesland.Control = Me.chkCheckLocationInBundesland
        Me.itemLocationInBundesland.Location = New System.Drawing.Point(0, 50)
        Me.itemLocationInBundesland.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLocationInBundesland.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLocationInBundesland.Name = "itemLocationInBundesland"
        Me.itemLocationInBundesland.Size = New System.Drawing.Size(622, 25)
        Me.itemLocationInBundesland.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLocationInBundesland.TextVisible = False
        '
        'itemPuffer
        '
        Me.itemPuffer.Control = Me.txtPuffer
        Me.itemPuffer.Location = New System.Drawing.Point(0, 75)
        Me.itemPuffer.Padding = New DevExpress.XtraLayout.Utils.Padding(25, 2, 2, 2)
        Me.itemPuffer.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemPuffer.MinSize = New System.Drawing.Size(54, 25)
        Me.itemPuffer.Name = "itemPuffer"
        Me.itemPuffer.Size = New System.Drawing.Size(622, 25)
        Me.itemPuffer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemPuffer.Text = "P&uffer für Lage im Bundesland (Meter)"
        '
        'itemInalidOrSynonymSpecies
        '
        Me.itemInalidOrSynonymSpecies.Control = Me.chkCheckInalidOrSynonymSpecies
        Me.itemInalidOrSynonymSpecies.Location = New System.Drawing.Point(0, 100)
        Me.itemInalidOrSynonymSpecies.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemInalidOrSynonymSpecies.MinSize = New System.Drawing.Size(54, 25)
        Me.itemInalidOrSynonymSpecies.Name = "itemInalidOrSynonymSpecies"
        Me.itemInalidOrSynonymSpecies.Size = New System.Drawing.Size(622, 25)
        Me.itemInalidOrSynonymSpecies.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemInalidOrSynonymSpecies.TextVisible = False
        '
        'itemInvalidBiometricData
        '
        Me.itemInvalidBiometricData.Control = Me.chkCheckInvalidBiometricData
        Me.itemInvalidBiometricData.Location = New System.Drawing.Point(0, 125)
        Me.itemInvalidBiometricData.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemInvalidBiometricData.MinSize = New System.Drawing.Size(54, 25)
        Me.itemInvalidBiometricData.Name = "itemInvalidBiometricData"
        Me.itemInvalidBiometricData.Size = New System.Drawing.Size(622, 25)
        Me.itemInvalidBiometricData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemInvalidBiometricData.TextVisible = False
        '
        'itemUpdatedItems
        '
        Me.itemUpdatedItems.Control = Me.chkCheckUpdatedItems
        Me.itemUpdatedItems.Location = New System.Drawing.Point(0, 150)
        Me.itemUpdatedItems.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUpdatedItems.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUpdatedItems.Name = "itemUpdatedItems"
        Me.itemUpdatedItems.Size = New System.Drawing.Size(622, 25)
        Me.itemUpdatedItems.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUpdatedItems.TextVisible = False
        '
        'leerCheckItems
        '
        Me.leerCheckItems.AllowHotTrack = False
        Me.leerCheckItems.Location = New System.Drawing.Point(0, 175)
        Me.leerCheckItems.Name = "leerCheckItems"
        Me.leerCheckItems.Size = New System.Drawing.Size(622, 133)
        '
        'Page_Properties
        '
        Me.Page_Properties.Controls.Add(Me.lcProperties)
        Me.Page_Properties.DescriptionText = "Legen Sie weitere Eigenschaften zum Prüfumfang fest."
        Me.Page_Properties.Name = "Page_Properties"
        Me.Page_Properties.Size = New System.Drawing.Size(666, 353)
        Me.Page_Properties.Text = "Weitere Optionen"
        '
        'lcProperties
        '
        Me.lcProperties.Controls.Add(Me.chkCheckFiles)
        Me.lcProperties.Controls.Add(Me.txtFilesFolder)
        Me.lcProperties.Controls.Add(Me.chkCheckCompareDBBeobachtungen)
        Me.lcProperties.Controls.Add(Me.chkCheckCompareDBArten)
        Me.lcProperties.Controls.Add(Me.chkCheckCompareDBBeobachter)
        Me.lcProperties.Controls.Add(Me.chkCheckCompareDBExtern)
        Me.lcProperties.Controls.Add(Me.txtCheckCompareDBExtern)
        Me.lcProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcProperties.Location = New System.Drawing.Point(0, 0)
        Me.lcProperties.Name = "lcProperties"
        Me.lcProperties.Root = Me.rootProperties
        Me.lcProperties.Size = New System.Drawing.Size(666, 353)
        Me.lcProperties.TabIndex = 0
        Me.lcProperties.Text = "lcProperties"
        '
        'chkCheckFiles
        '
        Me.chkCheckFiles.AccessibleDescription = "Prüft, ob die verknüpften Bilder und Dokumente vorhanden sind."
        Me.chkCheckFiles.AccessibleName = "Bilder und Dokumente: Prüfen, ob Dateien vorhanden sind"
        Me.chkCheckFiles.EditValue = True
        Me.chkCheckFiles.Location = New System.Drawing.Point(26, 38)
        Me.chkCheckFiles.Name = "chkCheckFiles"
        Me.chkCheckFiles.Properties.Caption = "Bilder && Dokumente: Prüfen, ob &Dateien vorhanden sind"
        Me.chkCheckFiles.Size = New System.Drawing.Size(616, 20)
        Me.chkCheckFiles.StyleController = Me.lcProperties
        Me.chkCheckFiles.TabIndex = 0
        '
        'txtFilesFolder
        '
        Me.txtFilesFolder.AccessibleDescription = "Verzeichnis, in dem die Bilder und Dokumente liegen."
        Me.txtFilesFolder.AccessibleName = "Verzeichnis"
        Me.txtFilesFolder.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFilesFolder.IsButtonVisible = True
        Me.txtFilesFolder.Location = New System.Drawing.Point(124, 63)
        Me.txtFilesFolder.Name = "txtFilesFolder"
        Me.txtFilesFolder.Size = New System.Drawing.Size(518, 21)
        Me.txtFilesFolder.TabIndex = 1
        Me.txtFilesFolder.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.FolderSelect
        Me.txtFilesFolder.Value = ""
        '
        'chkCheckCompareDBBeobachtungen
        '
        Me.chkCheckCompareDBBeobachtungen.AccessibleDescription = "Prüft gegen die Vergleichsdatenbank, ob die Beobachtungen dort schon stehen."
        Me.chkCheckCompareDBBeobachtungen.AccessibleName = "Vergleichsdatenbank: Prüfen, ob Beobachtungen bereits vorhanden sind"
        Me.chkCheckCompareDBBeobachtungen.EditValue = True
        Me.chkCheckCompareDBBeobachtungen.Location = New System.Drawing.Point(26, 88)
        Me.chkCheckCompareDBBeobachtungen.Name = "chkCheckCompareDBBeobachtungen"
        Me.chkCheckCompareDBBeobachtungen.Properties.Caption = "Vergleichsdatenbank: Prüfen, ob &Beobachtungen bereits vorhanden sind"
        Me.chkCheckCompareDBBeobachtungen.Size = New System.Drawing.Size(616, 20)
        Me.chkCheckCompareDBBeobachtungen.StyleController = Me.lcProperties
        Me.chkCheckCompareDBBeobachtungen.TabIndex = 2
        '
        'chkCheckCompareDBArten
        '
        Me.chkCheckCompareDBArten.AccessibleDescription = "Prüft gegen die Vergleichsdatenbank, ob Artenfunde der letzten zehn Jahre fehlen." &
    ""
        Me.chkCheckCompareDBArten.AccessibleName = "Vergleichsdatenbank: Prüfen, ob Artenfunde in den letzten 10 Jahren fehlen"
        Me.chkCheckCompareDBArten.EditValue = True
        Me.chkCheckCompareDBArten.Location = New System.Drawing.Point(26, 113)
        Me.chkCheckCompareDBArten.Name = "chkCheckCompareDBArten"
        Me.chkCheckCompareDBArten.Properties.Caption = "Vergleichsdatenbank: Prüfen, ob &Artenfunde in den letzten 10 Jahren fehlen"
        Me.chkCheckCompareDBArten.Size = New System.Drawing.Size(616, 20)
        Me.chkCheckCompareDBArten.StyleController = Me.lcProperties
        Me.chkCheckCompareDBArten.TabIndex = 3
        '
        'chkCheckCompareDBBeobachter
        '
        Me.chkCheckCompareDBBeobachter.AccessibleDescription = "Prüft gegen die Vergleichsdatenbank, ob die Beobachter dort schon stehen."
        Me.chkCheckCompareDBBeobachter.AccessibleName = "Vergleichsdatenbank: Prüfen, ob Beobachter bereits vorhanden sind"
        Me.chkCheckCompareDBBeobachter.EditValue = True
        Me.chkCheckCompareDBBeobachter.Location = New System.Drawing.Point(26, 138)
        Me.chkCheckCompareDBBeobachter.Name = "chkCheckCompareDBBeobachter"
        Me.chkCheckCompareDBBeobachter.Properties.Caption = "Vergleichsdatenbank: Prüfen, ob Beo&bachter bereits vorhanden sind"
        Me.chkCheckCompareDBBeobachter.Size = New System.Drawing.Size(616, 20)
        Me.chkCheckCompareDBBeobachter.StyleController = Me.lcProperties
        Me.chkCheckCompareDBBeobachter.TabIndex = 4
        '
        'chkCheckCompareDBExtern
        '
        Me.chkCheckCompareDBExtern.AccessibleDescription = "Nutzt eine externe Datenbank als Vergleich."
        Me.chkCheckCompareDBExtern.AccessibleName = "Vergleichsdatenbank: Externe Datenbank verwenden"
        Me.chkCheckCompareDBExtern.EditValue = True
        Me.chkCheckCompareDBExtern.Location = New System.Drawing.Point(26, 163)
        Me.chkCheckCompareDBExtern.Name = "chkCheckCompareDBExtern"
        Me.chkCheckCompareDBExtern.Properties.Caption = "Vergleichsdatenbank: &Externe Datenbank verwenden"
        Me.chkCheckCompareDBExtern.Size = New System.Drawing.Size(616, 20)
        Me.chkCheckCompareDBExtern.StyleController = Me.lcProperties
        Me.chkCheckCompareDBExtern.TabIndex = 5
        '
        'txtCheckCompareDBExtern
        '
        Me.txtCheckCompareDBExtern.AccessibleDescription = "Verbindung zur externen Vergleichsdatenbank."
        Me.txtCheckCompareDBExtern.AccessibleName = "Datenbank"
        Me.txtCheckCompareDBExtern.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtCheckCompareDBExtern.AllowedChars = ""
        Me.txtCheckCompareDBExtern.Location = New System.Drawing.Point(124, 188)
        Me.txtCheckCompareDBExtern.MaxLength = 0
        Me.txtCheckCompareDBExtern.Name = "txtCheckCompareDBExtern"
        Me.txtCheckCompareDBExtern.SelectOnFocus = True
        Me.txtCheckCompareDBExtern.Size = New System.Drawing.Size(518, 21)
        Me.txtCheckCompareDBExtern.TabIndex = 6
        Me.txtCheckCompareDBExtern.Value = ""
        '
        'rootProperties
        '
        Me.rootProperties.GroupBordersVisible = False
        Me.rootProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpProperties})
        Me.rootProperties.Name = "rootProperties"
        Me.rootProperties.Size = New System.Drawing.Size(666, 353)
        Me.rootProperties.TextVisible = False
        '
        'grpProperties
        '
        Me.grpProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemCheckFiles, Me.itemFilesFolder, Me.itemCompareDBBeobachtungen, Me.itemCompareDBArten, Me.itemCompareDBBeobachter, Me.itemCompareDBExtern, Me.itemCheckCompareDBExtern, Me.leerProperties})
        Me.grpProperties.Location = New System.Drawing.Point(0, 0)
        Me.grpProperties.Name = "grpProperties"
        Me.grpProperties.Size = New System.Drawing.Size(646, 333)
        Me.grpProperties.Text = "Weitere Optionen zum Prüfumfang festlegen"
        '
        'itemCheckFiles
        '
        Me.itemCheckFiles.Control = Me.chkCheckFiles
        Me.itemCheckFiles.Location = New System.Drawing.Point(0, 0)
        Me.itemCheckFiles.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemCheckFiles.MinSize = New System.Drawing.Size(54, 25)
        Me.itemCheckFiles.Name = "itemCheckFiles"
        Me.itemCheckFiles.Size = New System.Drawing.Size(622, 25)
        Me.itemCheckFiles.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemCheckFiles.TextVisible = False
        '
        'itemFilesFolder
        '
        Me.itemFilesFolder.Control = Me.txtFilesFolder
        Me.itemFilesFolder.Location = New System.Drawing.Point(0, 25)
        Me.itemFilesFolder.Padding = New DevExpress.XtraLayout.Utils.Padding(25, 2, 2, 2)
        Me.itemFilesFolder.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFilesFolder.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFilesFolder.Name = "itemFilesFolder"
        Me.itemFilesFolder.Size = New System.Drawing.Size(622, 25)
        Me.itemFilesFolder.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFilesFolder.Text = "&Verzeichnis"
        '
        'itemCompareDBBeobachtungen
        '
        Me.itemCompareDBBeobachtungen.Control = Me.chkCheckCompareDBBeobachtungen
        Me.itemCompareDBBeobachtungen.Location = New System.Drawing.Point(0, 50)
        Me.itemCompareDBBeobachtungen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemCompareDBBeobachtungen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemCompareDBBeobachtungen.Name = "itemCompareDBBeobachtungen"
        Me.itemCompareDBBeobachtungen.Size = New System.Drawing.Size(622, 25)
        Me.itemCompareDBBeobachtungen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemCompareDBBeobachtungen.TextVisible = False
        '
        'itemCompareDBArten
        '
        Me.itemCompareDBArten.Control = Me.chkCheckCompareDBArten
        Me.itemCompareDBArten.Location = New System.Drawing.Point(0, 75)
        Me.itemCompareDBArten.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemCompareDBArten.MinSize = New System.Drawing.Size(54, 25)
        Me.itemCompareDBArten.Name = "itemCompareDBArten"
        Me.itemCompareDBArten.Size = New System.Drawing.Size(622, 25)
        Me.itemCompareDBArten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemCompareDBArten.TextVisible = False
        '
        'itemCompareDBBeobachter
        '
        Me.itemCompareDBBeobachter.Control = Me.chkCheckCompareDBBeobachter
        Me.itemCompareDBBeobachter.Location = New System.Drawing.Point(0, 100)
        Me.itemCompareDBBeobachter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemCompareDBBeobachter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemCompareDBBeobachter.Name = "itemCompareDBBeobachter"
        Me.itemCompareDBBeobachter.Size = New System.Drawing.Size(622, 25)
        Me.itemCompareDBBeobachter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemCompareDBBeobachter.TextVisible = False
        '
        'itemCompareDBExtern
        '
        Me.itemCompareDBExtern.Control = Me.chkCheckCompareDBExtern
        Me.itemCompareDBExtern.Location = New System.Drawing.Point(0, 125)
        Me.itemCompareDBExtern.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemCompareDBExtern.MinSize = New System.Drawing.Size(54, 25)
        Me.itemCompareDBExtern.Name = "itemCompareDBExtern"
        Me.itemCompareDBExtern.Size = New System.Drawing.Size(622, 25)
        Me.itemCompareDBExtern.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemCompareDBExtern.TextVisible = False
        '
        'itemCheckCompareDBExtern
        '
        Me.itemCheckCompareDBExtern.Control = Me.txtCheckCompareDBExtern
        Me.itemCheckCompareDBExtern.Location = New System.Drawing.Point(0, 150)
        Me.itemCheckCompareDBExtern.Padding = New DevExpress.XtraLayout.Utils.Padding(25, 2, 2, 2)
        Me.itemCheckCompareDBExtern.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemCheckCompareDBExtern.MinSize = New System.Drawing.Size(54, 25)
        Me.itemCheckCompareDBExtern.Name = "itemCheckCompareDBExtern"
        Me.itemCheckCompareDBExtern.Size = New System.Drawing.Size(622, 25)
        Me.itemCheckCompareDBExtern.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemCheckCompareDBExtern.Text = "Da&tenbank"
        '
        'leerProperties
        '
        Me.leerProperties.AllowHotTrack = False
        Me.leerProperties.Location = New System.Drawing.Point(0, 175)
        Me.leerProperties.Name = "leerProperties"
        Me.leerProperties.Size = New System.Drawing.Size(622, 133)
        '
        'Page_UserChecks
        '
        Me.Page_UserChecks.Controls.Add(Me.lcUserChecks)
        Me.Page_UserChecks.DescriptionText = "Fügen Sie bei Bedarf benutzerdefinierte Prüfungen hinzu."
        Me.Page_UserChecks.Name = "Page_UserChecks"
        Me.Page_UserChecks.Size = New System.Drawing.Size(666, 353)
        Me.Page_UserChecks.Text = "Benutzerdefinierte Prüfungen"
        '
        'lcUserChecks
        '
        Me.lcUserChecks.Controls.Add(Me.lstUserChecks)
        Me.lcUserChecks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcUserChecks.Location = New System.Drawing.Point(0, 0)
        Me.lcUserChecks.Name = "lcUserChecks"
        Me.lcUserChecks.Root = Me.rootUserChecks
        Me.lcUserChecks.Size = New System.Drawing.Size(666, 353)
        Me.lcUserChecks.TabIndex = 0
        Me.lcUserChecks.Text = "lcUserChecks"
        '
        'lstUserChecks
        '
        Me.lstUserChecks.AccessibleDescription = "Eigene Abfragen, die zusätzlich geprüft werden."
        Me.lstUserChecks.AccessibleName = "Benutzerdefinierte Datenprüfungen"
        Me.lstUserChecks.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstUserChecks.AllowDrop = True
        Me.lstUserChecks.Location = New System.Drawing.Point(26, 38)
        Me.lstUserChecks.Name = "lstUserChecks"
        Me.lstUserChecks.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstUserChecks.Size = New System.Drawing.Size(616, 293)
        Me.lstUserChecks.StyleController = Me.lcUserChecks
        Me.lstUserChecks.TabIndex = 0
        '
        'rootUserChecks
        '
        Me.rootUserChecks.GroupBordersVisible = False
        Me.rootUserChecks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpUserChecks})
        Me.rootUserChecks.Name = "rootUserChecks"
        Me.rootUserChecks.Size = New System.Drawing.Size(666, 353)
        Me.rootUserChecks.TextVisible = False
        '
        'grpUserChecks
        '
        Me.grpUserChecks.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions1, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Benutzerdefinierte Datenprüfung hinzufügen", -1, True, Nothing, True, False, True, Me.cKnopfAddUserCheck, -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions2, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Ausgewählte Datenprüfung entfernen", -1, True, Nothing, True, False, True, Me.cKnopfRemoveUserCheck, -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions3, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Alle Datenprüfungen entfernen", -1, True, Nothing, True, False, True, Me.cKnopfClearUserChecks, -1)})
        Me.grpUserChecks.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpUserChecks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUserChecks})
        Me.grpUserChecks.Location = New System.Drawing.Point(0, 0)
        Me.grpUserChecks.Name = "grpUserChecks"
        Me.grpUserChecks.Size = New System.Drawing.Size(646, 333)
        Me.grpUserChecks.Text = "Benutzerdefinierte Datenprüfungen"
        '
        'itemUserChecks
        '
        Me.itemUserChecks.Control = Me.lstUserChecks
        Me.itemUserChecks.Location = New System.Drawing.Point(0, 0)
        Me.itemUserChecks.Name = "itemUserChecks"
        Me.itemUserChecks.Size = New System.Drawing.Size(622, 308)
        Me.itemUserChecks.TextVisible = False
        '
        'Page_UpdateData
        '
        Me.Page_UpdateData.Controls.Add(Me.lcUpdateData)
        Me.Page_UpdateData.DescriptionText = "Legen Sie fest, ob Daten in der zu prüfenden Datenbank angepasst werden sollen."
        Me.Page_UpdateData.Name = "Page_UpdateData"
        Me.Page_UpdateData.Size = New System.Drawing.Size(666, 353)
        Me.Page_UpdateData.Text = "Daten anpassen"
        '
        'lcUpdateData
        '
        Me.lcUpdateData.Controls.Add(Me.chkUpdateDataVerwendung)
        Me.lcUpdateData.Controls.Add(Me.chkUpdateDataVerwendungSensibleArten)
        Me.lcUpdateData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcUpdateData.Location = New System.Drawing.Point(0, 0)
        Me.lcUpdateData.Name = "lcUpdateData"
        Me.lcUpdateData.Root = Me.rootUpdateData
        Me.lcUpdateData.Size = New System.Drawing.Size(666, 353)
        Me.lcUpdateData.TabIndex = 0
        Me.lcUpdateData.Text = "lcUpdateData"
        '
        'chkUpdateDataVerwendung
        '
        Me.chkUpdateDataVerwendung.AccessibleDescription = "Setzt leere Verwendungsangaben auf [Ohne Einschränkung]."
        Me.chkUpdateDataVerwendung.AccessibleName = "Verwendung: Leere Einträge auf [Ohne Einschränkung] setzen"
        Me.chkUpdateDataVerwendung.EditValue = True
        Me.chkUpdateDataVerwendung.Location = New System.Drawing.Point(26, 38)
        Me.chkUpdateDataVerwendung.Name = "chkUpdateDataVerwendung"
        Me.chkUpdateDataVerwendung.Properties.Caption = "Verwendung: &Leere Einträge auf [Ohne Einschränkung] setzen"
        Me.chkUpdateDataVerwendung.Size = New System.Drawing.Size(616, 20)
        Me.chkUpdateDataVerwendung.StyleController = Me.lcUpdateData
        Me.chkUpdateDataVerwendung.TabIndex = 0
        '
        'chkUpdateDataVerwendungSensibleArten
        '
        Me.chkUpdateDataVerwendungSensibleArten.AccessibleDescription = "Setzt die Verwendung bei sensiblen Arten auf [Keine Herausgabe]."
        Me.chkUpdateDataVerwendungSensibleArten.AccessibleName = "Verwendung: Bei sensiblen Arten auf [Keine Herausgabe] setzen"
        Me.chkUpdateDataVerwendungSensibleArten.EditValue = True
        Me.chkUpdateDataVerwendungSensibleArten.Location = New System.Drawing.Point(26, 63)
        Me.chkUpdateDataVerwendungSensibleArten.Name = "chkUpdateDataVerwendungSensibleArten"
        Me.chkUpdateDataVerwendungSensibleArten.Properties.Caption = "Verwendung: Bei &sensiblen Arten auf [Keine Herausgabe] setzen"
        Me.chkUpdateDataVerwendungSensibleArten.Size = New System.Drawing.Size(616, 20)
        Me.chkUpdateDataVerwendungSensibleArten.StyleController = Me.lcUpdateData
        Me.chkUpdateDataVerwendungSensibleArten.TabIndex = 1
        '
        'rootUpdateData
        '
        Me.rootUpdateData.GroupBordersVisible = False
        Me.rootUpdateData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpUpdateData})
        Me.rootUpdateData.Name = "rootUpdateData"
        Me.rootUpdateData.Size = New System.Drawing.Size(666, 353)
        Me.rootUpdateData.TextVisible = False
        '
        'grpUpdateData
        '
        Me.grpUpdateData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUpdateDataVerwendung, Me.itemUpdateDataVerwendungSensibleArten, Me.leerUpdateData})
        Me.grpUpdateData.Location = New System.Drawing.Point(0, 0)
        Me.grpUpdateData.Name = "grpUpdateData"
        Me.grpUpdateData.Size = New System.Drawing.Size(646, 333)
        Me.grpUpdateData.Text = "Daten der Prüfdatenbank anpassen"
        '
        'itemUpdateDataVerwendung
        '
        Me.itemUpdateDataVerwendung.Control = Me.chkUpdateDataVerwendung
        Me.itemUpdateDataVerwendung.Location = New System.Drawing.Point(0, 0)
        Me.itemUpdateDataVerwendung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUpdateDataVerwendung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUpdateDataVerwendung.Name = "itemUpdateDataVerwendung"
        Me.itemUpdateDataVerwendung.Size = New System.Drawing.Size(622, 25)
        Me.itemUpdateDataVerwendung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUpdateDataVerwendung.TextVisible = False
        '
        'itemUpdateDataVerwendungSensibleArten
        '
        Me.itemUpdateDataVerwendungSensibleArten.Control = Me.chkUpdateDataVerwendungSensibleArten
        Me.itemUpdateDataVerwendungSensibleArten.Location = New System.Drawing.Point(0, 25)
        Me.itemUpdateDataVerwendungSensibleArten.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUpdateDataVerwendungSensibleArten.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUpdateDataVerwendungSensibleArten.Name = "itemUpdateDataVerwendungSensibleArten"
        Me.itemUpdateDataVerwendungSensibleArten.Size = New System.Drawing.Size(622, 25)
        Me.itemUpdateDataVerwendungSensibleArten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUpdateDataVerwendungSensibleArten.TextVisible = False
        '
        'leerUpdateData
        '
        Me.leerUpdateData.AllowHotTrack = False
        Me.leerUpdateData.Location = New System.Drawing.Point(0, 50)
        Me.leerUpdateData.Name = "leerUpdateData"
        Me.leerUpdateData.Size = New System.Drawing.Size(622, 258)
        '
        'frmAssiCheckMBCS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 520)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiCheckMBCS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Datenbank prüfen"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_DataSourceMode_Extern.ResumeLayout(False)
        CType(Me.lcModeExtern, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcModeExtern.ResumeLayout(False)
        CType(Me.optFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optStorage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootModeExtern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpModeExtern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerModeExtern, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_DataSourceMode_Intern.ResumeLayout(False)
        CType(Me.lcModeIntern, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcModeIntern.ResumeLayout(False)
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseAllOrte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootModeIntern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpModeIntern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseAllOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerModeIntern, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Filename.ResumeLayout(False)
        CType(Me.lcFilename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFilename.ResumeLayout(False)
        CType(Me.txtFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerFilename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MBCS_Storage.ResumeLayout(False)
        CType(Me.lcStorage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcStorage.ResumeLayout(False)
        CType(Me.txt_ID_Storage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Storage_Password.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemIDStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStoragePassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerStorage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ImportDataBaseProperties.ResumeLayout(False)
        CType(Me.lcDBProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDBProperties.ResumeLayout(False)
        CType(Me.GridGrouping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDBProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDBProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGridGrouping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_CheckGroup.ResumeLayout(False)
        CType(Me.lcCheckGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcCheckGroup.ResumeLayout(False)
        CType(Me.txtCheckGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootCheckGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCheckGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerCheckGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_CheckItems.ResumeLayout(False)
        CType(Me.lcCheckItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcCheckItems.ResumeLayout(False)
        CType(Me.chkCheckRequiredFields.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckInvalidRefListValues.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckLocationInBundesland.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckInalidOrSynonymSpecies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckInvalidBiometricData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckUpdatedItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootCheckItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCheckItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRequiredFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemInvalidRefListValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLocationInBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemInalidOrSynonymSpecies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemInvalidBiometricData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUpdatedItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerCheckItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties.ResumeLayout(False)
        CType(Me.lcProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcProperties.ResumeLayout(False)
        CType(Me.chkCheckFiles.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilesFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckCompareDBBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckCompareDBArten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckCompareDBBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckCompareDBExtern.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheckCompareDBExtern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilesFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCompareDBBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCompareDBArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCompareDBBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCompareDBExtern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckCompareDBExtern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_UserChecks.ResumeLayout(False)
        CType(Me.lcUserChecks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcUserChecks.ResumeLayout(False)
        CType(Me.lstUserChecks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootUserChecks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpUserChecks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUserChecks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_UpdateData.ResumeLayout(False)
        CType(Me.lcUpdateData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcUpdateData.ResumeLayout(False)
        CType(Me.chkUpdateDataVerwendung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUpdateDataVerwendungSensibleArten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootUpdateData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpUpdateData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUpdateDataVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUpdateDataVerwendungSensibleArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerUpdateData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
