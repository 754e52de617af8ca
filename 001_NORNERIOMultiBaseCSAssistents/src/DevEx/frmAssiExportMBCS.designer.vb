Namespace DevEx
Partial Class frmAssiExportMBCS
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim ButtonImageOptions1 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions2 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions3 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions4 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions5 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions6 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions7 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions8 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions9 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions11 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions12 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Datasource = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatasource = New DevExpress.XtraLayout.LayoutControl()
        Me.optFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.optDataBase = New DevExpress.XtraEditors.CheckEdit()
        Me.optNoData = New DevExpress.XtraEditors.CheckEdit()
        Me.rootDatasource = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNoData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDatasource = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Filename = New DevExpress.XtraWizard.WizardPage()
        Me.lcFilename = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.optMBS = New DevExpress.XtraEditors.CheckEdit()
        Me.optXML = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportDocuments_Files = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAddWorkerItems = New DevExpress.XtraEditors.CheckEdit()
        Me.rootFilename = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpShapeFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMBS = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemXML = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportDocumentsFiles = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAddWorkerItems = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerFilename = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_OnlineData = New DevExpress.XtraWizard.WizardPage()
        Me.lcOnlineData = New DevExpress.XtraLayout.LayoutControl()
        Me.txtStorageUserName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtStorageEMail = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtStoragePassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.txtStorageDescription = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtExportDocuments_FilesOnline = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtDocuments_FilesOnline = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.rootOnlineData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOnlineData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemStorageUserName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStorageEMail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStoragePassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStorageDescription = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportDocumentsFilesOnline = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDocumentsFilesOnline = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerOnlineData = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Properties = New DevExpress.XtraWizard.WizardPage()
        Me.lcProperties = New DevExpress.XtraLayout.LayoutControl()
        Me.chkNoIntern = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportBehoerdenintern = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportDeleted = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportKorrekturElemente = New DevExpress.XtraEditors.CheckEdit()
        Me.rootProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpExportoptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemNoIntern = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportBehoerdenintern = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportDeleted = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportKorrekturElemente = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerProperties = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_RemoveItems = New DevExpress.XtraWizard.WizardPage()
        Me.lcRemoveItems = New DevExpress.XtraLayout.LayoutControl()
        Me.chkRemoveItems_Beobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRemoveItems_Bestimmer = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRemoveItems_Ortsbezeichnung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRemoveItems_Bemerkung = New DevExpress.XtraEditors.CheckEdit()
        Me.lstRemoveZusatzfelder = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.rootRemoveItems = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpRemoveItems = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemRemoveBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRemoveBestimmer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRemoveOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRemoveBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpRemoveZusatzfelder = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemRemoveZusatzfelder = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_MasterData = New DevExpress.XtraWizard.WizardPage()
        Me.lcMasterData = New DevExpress.XtraLayout.LayoutControl()
        Me.chkMasterDataBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMasterDataHerkunft = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMasterDataSammlung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMasterDataAtlas = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMasterDataOrte = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMasterDataRegionen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMasterDataLiteratur = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportDeletedMasterdata = New DevExpress.XtraEditors.CheckEdit()
        Me.rootMasterData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpMasterData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemMasterDataBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMasterDataHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMasterDataSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMasterDataAtlas = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMasterDataOrte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMasterDataRegionen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMasterDataLiteratur = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportDeletedMasterdata = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerMasterData = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_FFHDaten = New DevExpress.XtraWizard.WizardPage()
        Me.lcFFHDaten = New DevExpress.XtraLayout.LayoutControl()
        Me.chkExportFFHData = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportFFHSelectedOrte = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportFFHBeobachtungen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFFHZeitraum = New DevExpress.XtraEditors.CheckEdit()
        Me.cboFFHZeitraumVon = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboFFHZeitraumBis = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.chkFFHBundesland = New DevExpress.XtraEditors.CheckEdit()
        Me.cboBundesland = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland()
        Me.chkFFHArten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFFHLRT = New DevExpress.XtraEditors.CheckEdit()
        Me.rootFFHDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFFHDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemExportFFHData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportFFHSelectedOrte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportFFHBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpZeitraumZeile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFFHZeitraum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFFHZeitraumVon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFFHZeitraumBis = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpBundeslandZeile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFFHBundesland = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBundesland = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFFHArten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFFHLRT = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerFFHDaten = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_FFHDaten_Arten = New DevExpress.XtraWizard.WizardPage()
        Me.lcFFHArten = New DevExpress.XtraLayout.LayoutControl()
        Me.lstFFHArten = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.rootFFHArten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFFHArten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFFHArtenListe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_FFHDaten_LRT = New DevExpress.XtraWizard.WizardPage()
        Me.lcFFHLRT = New DevExpress.XtraLayout.LayoutControl()
        Me.lstFFHLRT = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.rootFFHLRT = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFFHLRT = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFFHLRTListe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_LockStatus = New DevExpress.XtraWizard.WizardPage()
        Me.lcLockStatus = New DevExpress.XtraLayout.LayoutControl()
        Me.chkExportLockStatusBeobachtungen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportLockStatusOrteUndGebiete = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportLockStatusBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportLockStatusHerkunft = New DevExpress.XtraEditors.CheckEdit()
        Me.rootLockStatus = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpLockStatus = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemLockBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLockOrteUndGebiete = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLockBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLockHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerLockStatus = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Datasource.SuspendLayout()
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatasource.SuspendLayout()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optNoData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Filename.SuspendLayout()
        CType(Me.lcFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFilename.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMBS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optXML.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportDocuments_Files.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddWorkerItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMBS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemXML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportDocumentsFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAddWorkerItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_OnlineData.SuspendLayout()
        CType(Me.lcOnlineData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcOnlineData.SuspendLayout()
        CType(Me.txtStorageUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStorageEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStoragePassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStorageDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDocuments_FilesOnline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootOnlineData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOnlineData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStorageUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStorageEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStoragePassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStorageDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportDocumentsFilesOnline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDocumentsFilesOnline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerOnlineData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties.SuspendLayout()
        CType(Me.lcProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcProperties.SuspendLayout()
        CType(Me.chkNoIntern.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportBehoerdenintern.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportDeleted.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportKorrekturElemente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpExportoptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoIntern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportBehoerdenintern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportDeleted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportKorrekturElemente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_RemoveItems.SuspendLayout()
        CType(Me.lcRemoveItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcRemoveItems.SuspendLayout()
        CType(Me.chkRemoveItems_Beobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemoveItems_Bestimmer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemoveItems_Ortsbezeichnung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemoveItems_Bemerkung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstRemoveZusatzfelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootRemoveItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRemoveItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRemoveBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRemoveBestimmer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRemoveOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRemoveBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRemoveZusatzfelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRemoveZusatzfelder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MasterData.SuspendLayout()
        CType(Me.lcMasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMasterData.SuspendLayout()
        CType(Me.chkMasterDataBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMasterDataHerkunft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMasterDataSammlung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMasterDataAtlas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMasterDataOrte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMasterDataRegionen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMasterDataLiteratur.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportDeletedMasterdata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootMasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMasterDataBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMasterDataHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMasterDataSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMasterDataAtlas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMasterDataOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMasterDataRegionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMasterDataLiteratur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportDeletedMasterdata, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerMasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_FFHDaten.SuspendLayout()
        CType(Me.lcFFHDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFFHDaten.SuspendLayout()
        CType(Me.chkExportFFHData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportFFHSelectedOrte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportFFHBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFFHZeitraum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFFHZeitraumVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFFHZeitraumBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFFHBundesland.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFFHArten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFFHLRT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFFHDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFFHDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportFFHData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportFFHSelectedOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportFFHBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpZeitraumZeile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHZeitraum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHZeitraumVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHZeitraumBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBundeslandZeile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFFHDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_FFHDaten_Arten.SuspendLayout()
        CType(Me.lcFFHArten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFFHArten.SuspendLayout()
        CType(Me.lstFFHArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFFHArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFFHArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHArtenListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_FFHDaten_LRT.SuspendLayout()
        CType(Me.lcFFHLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFFHLRT.SuspendLayout()
        CType(Me.lstFFHLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFFHLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFFHLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHLRTListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_LockStatus.SuspendLayout()
        CType(Me.lcLockStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcLockStatus.SuspendLayout()
        CType(Me.chkExportLockStatusBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportLockStatusOrteUndGebiete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportLockStatusBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportLockStatusHerkunft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootLockStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLockStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLockBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLockOrteUndGebiete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLockBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLockHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerLockStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.Controls.Add(Me.Page_Datasource)
        Me.WizardControl.Controls.Add(Me.Page_Filename)
        Me.WizardControl.Controls.Add(Me.Page_OnlineData)
        Me.WizardControl.Controls.Add(Me.Page_Properties)
        Me.WizardControl.Controls.Add(Me.Page_RemoveItems)
        Me.WizardControl.Controls.Add(Me.Page_MasterData)
        Me.WizardControl.Controls.Add(Me.Page_FFHDaten)
        Me.WizardControl.Controls.Add(Me.Page_FFHDaten_Arten)
        Me.WizardControl.Controls.Add(Me.Page_FFHDaten_LRT)
        Me.WizardControl.Controls.Add(Me.Page_LockStatus)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datasource, Me.Page_Filename, Me.Page_OnlineData, Me.Page_Properties, Me.Page_RemoveItems, Me.Page_MasterData, Me.Page_FFHDaten, Me.Page_FFHDaten_Arten, Me.Page_FFHDaten_LRT, Me.Page_LockStatus})
        Me.WizardControl.Size = New System.Drawing.Size(700, 520)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Datasource
        '
        Me.Page_Datasource.Controls.Add(Me.lcDatasource)
        Me.Page_Datasource.DescriptionText = "Legen Sie die Datenquelle für den Export fest."
        Me.Page_Datasource.Name = "Page_Datasource"
        Me.Page_Datasource.Size = New System.Drawing.Size(666, 353)
        Me.Page_Datasource.Text = "Datenquelle festlegen"
        '
        'lcDatasource
        '
        Me.lcDatasource.Controls.Add(Me.optFilter)
        Me.lcDatasource.Controls.Add(Me.optDataBase)
        Me.lcDatasource.Controls.Add(Me.optNoData)
        Me.lcDatasource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDatasource.Location = New System.Drawing.Point(0, 0)
        Me.lcDatasource.Name = "lcDatasource"
        Me.lcDatasource.Root = Me.rootDatasource
        Me.lcDatasource.Size = New System.Drawing.Size(666, 353)
        Me.lcDatasource.TabIndex = 0
        Me.lcDatasource.Text = "lcDatasource"
        '
        'optFilter
        '
        Me.optFilter.AccessibleDescription = "Exportiert die Datensätze des aktuellen Filters."
        Me.optFilter.AccessibleName = "Aktueller Filter"
        Me.optFilter.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optFilter.EditValue = True
        Me.optFilter.Location = New System.Drawing.Point(26, 38)
        Me.optFilter.Name = "optFilter"
        Me.optFilter.Properties.Caption = "Aktueller &Filter"
        Me.optFilter.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optFilter.Properties.RadioGroupIndex = 1
        Me.optFilter.Size = New System.Drawing.Size(616, 20)
        Me.optFilter.StyleController = Me.lcDatasource
        Me.optFilter.TabIndex = 0
        '
        'optDataBase
        '
        Me.optDataBase.AccessibleDescription = "Exportiert alle Datensätze der Datenbank."
        Me.optDataBase.AccessibleName = "Gesamte Datenbank"
        Me.optDataBase.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optDataBase.Location = New System.Drawing.Point(26, 63)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Properties.Caption = "&Gesamte Datenbank"
        Me.optDataBase.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optDataBase.Properties.RadioGroupIndex = 1
        Me.optDataBase.Size = New System.Drawing.Size(616, 20)
        Me.optDataBase.StyleController = Me.lcDatasource
        Me.optDataBase.TabIndex = 1
        '
        'optNoData
        '
        Me.optNoData.AccessibleDescription = "Exportiert nur Stammdaten, keine Beobachtungen."
        Me.optNoData.AccessibleName = "Keine Beobachtungen exportieren"
        Me.optNoData.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optNoData.Location = New System.Drawing.Point(26, 88)
        Me.optNoData.Name = "optNoData"
        Me.optNoData.Properties.Caption = "&Keine Beobachtungen exportieren"
        Me.optNoData.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optNoData.Properties.RadioGroupIndex = 1
        Me.optNoData.Size = New System.Drawing.Size(616, 20)
        Me.optNoData.StyleController = Me.lcDatasource
        Me.optNoData.TabIndex = 2
        '
        'rootDatasource
        '
        Me.rootDatasource.GroupBordersVisible = False
        Me.rootDatasource.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatenquelle})
        Me.rootDatasource.Name = "rootDatasource"
        Me.rootDatasource.Size = New System.Drawing.Size(666, 353)
        Me.rootDatasource.TextVisible = False
        '
        'grpDatenquelle
        '
        Me.grpDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilter, Me.itemDataBase, Me.itemNoData, Me.leerDatasource})
        Me.grpDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.grpDatenquelle.Name = "grpDatenquelle"
        Me.grpDatenquelle.Size = New System.Drawing.Size(646, 333)
        Me.grpDatenquelle.Text = "Datenquelle"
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
        'itemNoData
        '
        Me.itemNoData.Control = Me.optNoData
        Me.itemNoData.Location = New System.Drawing.Point(0, 50)
        Me.itemNoData.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemNoData.MinSize = New System.Drawing.Size(54, 25)
        Me.itemNoData.Name = "itemNoData"
        Me.itemNoData.Size = New System.Drawing.Size(622, 25)
        Me.itemNoData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemNoData.TextVisible = False
        '
        'leerDatasource
        '
        Me.leerDatasource.AllowHotTrack = False
        Me.leerDatasource.Location = New System.Drawing.Point(0, 75)
        Me.leerDatasource.Name = "leerDatasource"
        Me.leerDatasource.Size = New System.Drawing.Size(622, 233)
        '
        'Page_Filename
        '
        Me.Page_Filename.Controls.Add(Me.lcFilename)
        Me.Page_Filename.DescriptionText = "Legen Sie Format und Pfad der Ausgabedatei fest."
        Me.Page_Filename.Name = "Page_Filename"
        Me.Page_Filename.Size = New System.Drawing.Size(666, 353)
        Me.Page_Filename.Text = "Ausgabedatei festlegen"
        '
        'lcFilename
        '
        Me.lcFilename.Controls.Add(Me.txtFileName)
        Me.lcFilename.Controls.Add(Me.optMBS)
        Me.lcFilename.Controls.Add(Me.optXML)
        Me.lcFilename.Controls.Add(Me.chkExportDocuments_Files)
        Me.lcFilename.Controls.Add(Me.chkAddWorkerItems)
        Me.lcFilename.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFilename.Location = New System.Drawing.Point(0, 0)
        Me.lcFilename.Name = "lcFilename"
        Me.lcFilename.Root = Me.rootFilename
        Me.lcFilename.Size = New System.Drawing.Size(666, 353)
        Me.lcFilename.TabIndex = 0
        Me.lcFilename.Text = "lcFilename"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleDescription = "Datei, in die exportiert wird."
        Me.txtFileName.AccessibleName = "Ausgabedatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.Location = New System.Drawing.Point(139, 38)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.Size = New System.Drawing.Size(503, 21)
        Me.txtFileName.TabIndex = 0
        Me.txtFileName.Value = ""
        '
        'optMBS
        '
        Me.optMBS.AccessibleDescription = "Schreibt eine Datei im MultiBaseCS Austauschformat."
        Me.optMBS.AccessibleName = "MultiBaseCS Datenbank (*.mbce)"
        Me.optMBS.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optMBS.EditValue = True
        Me.optMBS.Location = New System.Drawing.Point(26, 63)
        Me.optMBS.Name = "optMBS"
        Me.optMBS.Properties.Caption = "MultiBaseCS Datenbank (*.mb&ce)"
        Me.optMBS.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optMBS.Properties.RadioGroupIndex = 2
        Me.optMBS.Size = New System.Drawing.Size(616, 20)
        Me.optMBS.StyleController = Me.lcFilename
        Me.optMBS.TabIndex = 1
        '
        'optXML
        '
        Me.optXML.AccessibleDescription = "Schreibt eine XML-Datei."
        Me.optXML.AccessibleName = "MultiBaseCS XML-Datei (*.xml)"
        Me.optXML.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optXML.Location = New System.Drawing.Point(26, 88)
        Me.optXML.Name = "optXML"
        Me.optXML.Properties.Caption = "MultiBaseCS &XML-Datei (*.xml)"
        Me.optXML.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optXML.Properties.RadioGroupIndex = 2
        Me.optXML.Size = New System.Drawing.Size(616, 20)
        Me.optXML.StyleController = Me.lcFilename
        Me.optXML.TabIndex = 2
        '
        'chkExportDocuments_Files
        '
        Me.chkExportDocuments_Files.AccessibleDescription = "Packt die Bilder und Dokumente mit in die Ausgabe."
        Me.chkExportDocuments_Files.AccessibleName = "Bilder und Dokumente als Datei verpacken"
        Me.chkExportDocuments_Files.Location = New System.Drawing.Point(26, 163)
        Me.chkExportDocuments_Files.Name = "chkExportDocuments_Files"
        Me.chkExportDocuments_Files.Properties.Caption = "Bilder und Dokumente als Datei &verpacken"
        Me.chkExportDocuments_Files.Size = New System.Drawing.Size(616, 20)
        Me.chkExportDocuments_Files.StyleController = Me.lcFilename
        Me.chkExportDocuments_Files.TabIndex = 3
        '
        'chkAddWorkerItems
        '
        Me.chkAddWorkerItems.AccessibleDescription = "Führt den Export über den MultiBaseCS Service aus."
        Me.chkAddWorkerItems.AccessibleName = "Export über den MultiBaseCS Service durchführen"
        Me.chkAddWorkerItems.Location = New System.Drawing.Point(26, 188)
        Me.chkAddWorkerItems.Name = "chkAddWorkerItems"
        Me.chkAddWorkerItems.Properties.Caption = "Export über den MultiBaseCS &Service durchführen (Batch Export)"
        Me.chkAddWorkerItems.Size = New System.Drawing.Size(616, 20)
        Me.chkAddWorkerItems.StyleController = Me.lcFilename
        Me.chkAddWorkerItems.TabIndex = 4
        '
        'rootFilename
        '
        Me.rootFilename.GroupBordersVisible = False
        Me.rootFilename.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpShapeFile})
        Me.rootFilename.Name = "rootFilename"
        Me.rootFilename.Size = New System.Drawing.Size(666, 353)
        Me.rootFilename.TextVisible = False
        '
        'grpShapeFile
        '
        Me.grpShapeFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.itemMBS, Me.itemXML, Me.itemExportDocumentsFiles, Me.itemAddWorkerItems, Me.leerFilename})
        Me.grpShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.grpShapeFile.Name = "grpShapeFile"
        Me.grpShapeFile.Size = New System.Drawing.Size(646, 333)
        Me.grpShapeFile.Text = "Ausgabedatei"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFileName
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFileName.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(622, 25)
        Me.itemFileName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFileName.Text = "&Ausgabedatei"
        '
        'itemMBS
        '
        Me.itemMBS.Control = Me.optMBS
        Me.itemMBS.Location = New System.Drawing.Point(0, 25)
        Me.itemMBS.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMBS.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMBS.Name = "itemMBS"
        Me.itemMBS.Size = New System.Drawing.Size(622, 25)
        Me.itemMBS.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMBS.TextVisible = False
        '
        'itemXML
        '
        Me.itemXML.Control = Me.optXML
        Me.itemXML.Location = New System.Drawing.Point(0, 50)
        Me.itemXML.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemXML.MinSize = New System.Drawing.Size(54, 25)
        Me.itemXML.Name = "itemXML"
        Me.itemXML.Size = New System.Drawing.Size(622, 25)
        Me.itemXML.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemXML.TextVisible = False
        '
        'itemExportDocumentsFiles
        '
        Me.itemExportDocumentsFiles.Control = Me.chkExportDocuments_Files
        Me.itemExportDocumentsFiles.Location = New System.Drawing.Point(0, 75)
        Me.itemExportDocumentsFiles.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportDocumentsFiles.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportDocumentsFiles.Name = "itemExportDocumentsFiles"
        Me.itemExportDocumentsFiles.Size = New System.Drawing.Size(622, 25)
        Me.itemExportDocumentsFiles.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportDocumentsFiles.TextVisible = False
        '
        'itemAddWorkerItems
        '
        Me.itemAddWorkerItems.Control = Me.chkAddWorkerItems
        Me.itemAddWorkerItems.Location = New System.Drawing.Point(0, 100)
        Me.itemAddWorkerItems.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAddWorkerItems.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAddWorkerItems.Name = "itemAddWorkerItems"
        Me.itemAddWorkerItems.Size = New System.Drawing.Size(622, 25)
        Me.itemAddWorkerItems.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAddWorkerItems.TextVisible = False
        '
        'leerFilename
        '
        Me.leerFilename.AllowHotTrack = False
        Me.leerFilename.Location = New System.Drawing.Point(0, 125)
        Me.leerFilename.Name = "leerFilename"
        Me.leerFilename.Size = New System.Drawing.Size(622, 133)
        '
        'Page_OnlineData
        '
        Me.Page_OnlineData.Controls.Add(Me.lcOnlineData)
        Me.Page_OnlineData.DescriptionText = "Geben Sie Beschreibung und Kennwort für diesen Export an."
        Me.Page_OnlineData.Name = "Page_OnlineData"
        Me.Page_OnlineData.Size = New System.Drawing.Size(666, 353)
        Me.Page_OnlineData.Text = "Angaben zum Export"
        '
        'lcOnlineData
        '
        Me.lcOnlineData.Controls.Add(Me.txtStorageUserName)
        Me.lcOnlineData.Controls.Add(Me.txtStorageEMail)
        Me.lcOnlineData.Controls.Add(Me.txtStoragePassword)
        Me.lcOnlineData.Controls.Add(Me.txtStorageDescription)
        Me.lcOnlineData.Controls.Add(Me.txtExportDocuments_FilesOnline)
        Me.lcOnlineData.Controls.Add(Me.txtDocuments_FilesOnline)
        Me.lcOnlineData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcOnlineData.Location = New System.Drawing.Point(0, 0)
        Me.lcOnlineData.Name = "lcOnlineData"
        Me.lcOnlineData.Root = Me.rootOnlineData
        Me.lcOnlineData.Size = New System.Drawing.Size(666, 353)
        Me.lcOnlineData.TabIndex = 0
        Me.lcOnlineData.Text = "lcOnlineData"
        '
        'txtStorageUserName
        '
        Me.txtStorageUserName.AccessibleDescription = "Name, der zum Export gespeichert wird."
        Me.txtStorageUserName.AccessibleName = "Ihr Name"
        Me.txtStorageUserName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStorageUserName.AllowedChars = ""
        Me.txtStorageUserName.Location = New System.Drawing.Point(139, 38)
        Me.txtStorageUserName.MaxLength = 0
        Me.txtStorageUserName.Name = "txtStorageUserName"
        Me.txtStorageUserName.SelectOnFocus = True
        Me.txtStorageUserName.Size = New System.Drawing.Size(503, 21)
        Me.txtStorageUserName.TabIndex = 0
        Me.txtStorageUserName.Value = ""
        '
        'txtStorageEMail
        '
        Me.txtStorageEMail.AccessibleDescription = "E-Mail-Adresse, die zum Export gespeichert wird."
        Me.txtStorageEMail.AccessibleName = "Ihre E-Mail-Adresse"
        Me.txtStorageEMail.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStorageEMail.AllowedChars = ""
        Me.txtStorageEMail.Location = New System.Drawing.Point(139, 63)
        Me.txtStorageEMail.MaxLength = 0
        Me.txtStorageEMail.Name = "txtStorageEMail"
        Me.txtStorageEMail.SelectOnFocus = True
        Me.txtStorageEMail.Size = New System.Drawing.Size(503, 21)
        Me.txtStorageEMail.TabIndex = 1
        Me.txtStorageEMail.Value = ""
        '
        'txtStoragePassword
        '
        Me.txtStoragePassword.AccessibleDescription = "Kennwort, mit dem der Export geschützt wird."
        Me.txtStoragePassword.AccessibleName = "Kennwort (optional)"
        Me.txtStoragePassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStoragePassword.Location = New System.Drawing.Point(139, 88)
        Me.txtStoragePassword.Name = "txtStoragePassword"
        Me.txtStoragePassword.Size = New System.Drawing.Size(503, 21)
        Me.txtStoragePassword.TabIndex = 2
        Me.txtStoragePassword.Value = ""
        '
        'txtStorageDescription
        '
        Me.txtStorageDescription.AccessibleDescription = "Beschreibung, die zum Export gespeichert wird."
        Me.txtStorageDescription.AccessibleName = "Beschreibung"
        Me.txtStorageDescription.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStorageDescription.AllowedChars = ""
        Me.txtStorageDescription.Location = New System.Drawing.Point(139, 113)
        Me.txtStorageDescription.MaxLength = 0
        Me.txtStorageDescription.Name = "txtStorageDescription"
        Me.txtStorageDescription.SelectOnFocus = True
        Me.txtStorageDescription.Size = New System.Drawing.Size(503, 21)
        Me.txtStorageDescription.TabIndex = 3
        Me.txtStorageDescription.Value = ""
        '
        'txtExportDocuments_FilesOnline
        '
        Me.txtExportDocuments_FilesOnline.AccessibleDescription = "Packt die Bilder und Dokumente mit in die Ausgabe."
        Me.txtExportDocuments_FilesOnline.AccessibleName = "Bilder und Dokumente als Datei verpacken"
        Me.txtExportDocuments_FilesOnline.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtExportDocuments_FilesOnline.AllowedChars = ""
        Me.txtExportDocuments_FilesOnline.Location = New System.Drawing.Point(26, 138)
        Me.txtExportDocuments_FilesOnline.Name = "txtExportDocuments_FilesOnline"
        Me.txtExportDocuments_FilesOnline.SelectOnFocus = True
        Me.txtExportDocuments_FilesOnline.Size = New System.Drawing.Size(616, 21)
        Me.txtExportDocuments_FilesOnline.TabIndex = 4
        Me.txtExportDocuments_FilesOnline.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'txtDocuments_FilesOnline
        '
        Me.txtDocuments_FilesOnline.AccessibleDescription = "Datei, in welche die Bilder und Dokumente gepackt werden."
        Me.txtDocuments_FilesOnline.AccessibleName = "Ausgabedatei"
        Me.txtDocuments_FilesOnline.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDocuments_FilesOnline.AllowedChars = ""
        Me.txtDocuments_FilesOnline.Location = New System.Drawing.Point(139, 163)
        Me.txtDocuments_FilesOnline.MaxLength = 0
        Me.txtDocuments_FilesOnline.Name = "txtDocuments_FilesOnline"
        Me.txtDocuments_FilesOnline.SelectOnFocus = True
        Me.txtDocuments_FilesOnline.Size = New System.Drawing.Size(503, 21)
        Me.txtDocuments_FilesOnline.TabIndex = 5
        Me.txtDocuments_FilesOnline.Value = ""
        '
        'rootOnlineData
        '
        Me.rootOnlineData.GroupBordersVisible = False
        Me.rootOnlineData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOnlineData})
        Me.rootOnlineData.Name = "rootOnlineData"
        Me.rootOnlineData.Size = New System.Drawing.Size(666, 353)
        Me.rootOnlineData.TextVisible = False
        '
        'grpOnlineData
        '
        Me.grpOnlineData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemStorageUserName, Me.itemStorageEMail, Me.itemStoragePassword, Me.itemStorageDescription, Me.itemExportDocumentsFilesOnline, Me.itemDocumentsFilesOnline, Me.leerOnlineData})
        Me.grpOnlineData.Location = New System.Drawing.Point(0, 0)
        Me.grpOnlineData.Name = "grpOnlineData"
        Me.grpOnlineData.Size = New System.Drawing.Size(646, 333)
        Me.grpOnlineData.Text = "Beschreibung und Kennwort für diesen Export"
        '
        'itemStorageUserName
        '
        Me.itemStorageUserName.Control = Me.txtStorageUserName
        Me.itemStorageUserName.Location = New System.Drawing.Point(0, 0)
        Me.itemStorageUserName.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStorageUserName.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStorageUserName.Name = "itemStorageUserName"
        Me.itemStorageUserName.Size = New System.Drawing.Size(622, 25)
        Me.itemStorageUserName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStorageUserName.Text = "Ihr &Name"
        '
        'itemStorageEMail
        '
        Me.itemStorageEMail.Control = Me.txtStorageEMail
        Me.itemStorageEMail.Location = New System.Drawing.Point(0, 25)
        Me.itemStorageEMail.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStorageEMail.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStorageEMail.Name = "itemStorageEMail"
        Me.itemStorageEMail.Size = New System.Drawing.Size(622, 25)
        Me.itemStorageEMail.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStorageEMail.Text = "Ihre &E-Mail-Adresse"
        '
        'itemStoragePassword
        '
        Me.itemStoragePassword.Control = Me.txtStoragePassword
        Me.itemStoragePassword.Location = New System.Drawing.Point(0, 50)
        Me.itemStoragePassword.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStoragePassword.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStoragePassword.Name = "itemStoragePassword"
        Me.itemStoragePassword.Size = New System.Drawing.Size(622, 25)
        Me.itemStoragePassword.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStoragePassword.Text = "&Kennwort (optional)"
        '
        'itemStorageDescription
        '
        Me.itemStorageDescription.Control = Me.txtStorageDescription
        Me.itemStorageDescription.Location = New System.Drawing.Point(0, 75)
        Me.itemStorageDescription.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStorageDescription.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStorageDescription.Name = "itemStorageDescription"
        Me.itemStorageDescription.Size = New System.Drawing.Size(622, 25)
        Me.itemStorageDescription.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStorageDescription.Text = "&Beschreibung"
        '
        'itemExportDocumentsFilesOnline
        '
        Me.itemExportDocumentsFilesOnline.Control = Me.txtExportDocuments_FilesOnline
        Me.itemExportDocumentsFilesOnline.Location = New System.Drawing.Point(0, 100)
        Me.itemExportDocumentsFilesOnline.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportDocumentsFilesOnline.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportDocumentsFilesOnline.Name = "itemExportDocumentsFilesOnline"
        Me.itemExportDocumentsFilesOnline.Size = New System.Drawing.Size(622, 25)
        Me.itemExportDocumentsFilesOnline.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportDocumentsFilesOnline.Text = "Bilder und Dokumente &verpacken"
        '
        'itemDocumentsFilesOnline
        '
        Me.itemDocumentsFilesOnline.Control = Me.txtDocuments_FilesOnline
        Me.itemDocumentsFilesOnline.Location = New System.Drawing.Point(0, 125)
        Me.itemDocumentsFilesOnline.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemDocumentsFilesOnline.MinSize = New System.Drawing.Size(54, 25)
        Me.itemDocumentsFilesOnline.Name = "itemDocumentsFilesOnline"
        Me.itemDocumentsFilesOnline.Size = New System.Drawing.Size(622, 25)
        Me.itemDocumentsFilesOnline.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDocumentsFilesOnline.Text = "&Ausgabedatei"
        '
        'leerOnlineData
        '
        Me.leerOnlineData.AllowHotTrack = False
        Me.leerOnlineData.Location = New System.Drawing.Point(0, 150)
        Me.leerOnlineData.Name = "leerOnlineData"
        Me.leerOnlineData.Size = New System.Drawing.Size(622, 158)
        '
        'Page_Properties
        '
        Me.Page_Properties.Controls.Add(Me.lcProperties)
        Me.Page_Properties.DescriptionText = "Legen Sie die Optionen für den Export fest."
        Me.Page_Properties.Name = "Page_Properties"
        Me.Page_Properties.Size = New System.Drawing.Size(666, 353)
        Me.Page_Properties.Text = "Exportoptionen"
        '
        'lcProperties
        '
        Me.lcProperties.Controls.Add(Me.chkNoIntern)
        Me.lcProperties.Controls.Add(Me.chkExportBehoerdenintern)
        Me.lcProperties.Controls.Add(Me.chkExportDeleted)
        Me.lcProperties.Controls.Add(Me.chkExportKorrekturElemente)
        Me.lcProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcProperties.Location = New System.Drawing.Point(0, 0)
        Me.lcProperties.Name = "lcProperties"
        Me.lcProperties.Root = Me.rootProperties
        Me.lcProperties.Size = New System.Drawing.Size(666, 353)
        Me.lcProperties.TabIndex = 0
        Me.lcProperties.Text = "lcProperties"
        '
        'chkNoIntern
        '
        Me.chkNoIntern.AccessibleDescription = "Übergeht Datensätze, deren Verwendung den Export untersagt."
        Me.chkNoIntern.AccessibleName = "Verwendung beachten"
        Me.chkNoIntern.Location = New System.Drawing.Point(26, 38)
        Me.chkNoIntern.Name = "chkNoIntern"
        Me.chkNoIntern.Properties.Caption = "&Verwendung beachten (kein Export bei: keine Herausgabe bzw. nur behördenintern)"
        Me.chkNoIntern.Size = New System.Drawing.Size(616, 20)
        Me.chkNoIntern.StyleController = Me.lcProperties
        Me.chkNoIntern.TabIndex = 0
        '
        'chkExportBehoerdenintern
        '
        Me.chkExportBehoerdenintern.AccessibleDescription = "Gibt auch behördeninterne Datensätze aus."
        Me.chkExportBehoerdenintern.AccessibleName = "Behördeninterne Datensätze mit exportieren"
        Me.chkExportBehoerdenintern.Location = New System.Drawing.Point(26, 63)
        Me.chkExportBehoerdenintern.Name = "chkExportBehoerdenintern"
        Me.chkExportBehoerdenintern.Properties.Caption = "&Behördeninterne Datensätze mit exportieren"
        Me.chkExportBehoerdenintern.Size = New System.Drawing.Size(616, 20)
        Me.chkExportBehoerdenintern.StyleController = Me.lcProperties
        Me.chkExportBehoerdenintern.TabIndex = 1
        '
        'chkExportDeleted
        '
        Me.chkExportDeleted.AccessibleDescription = "Gibt auch als gelöscht gekennzeichnete Beobachtungen aus."
        Me.chkExportDeleted.AccessibleName = "Gelöschte Beobachtungen exportieren"
        Me.chkExportDeleted.Location = New System.Drawing.Point(26, 88)
        Me.chkExportDeleted.Name = "chkExportDeleted"
        Me.chkExportDeleted.Properties.Caption = "&Gelöschte Beobachtungen exportieren"
        Me.chkExportDeleted.Size = New System.Drawing.Size(616, 20)
        Me.chkExportDeleted.StyleController = Me.lcProperties
        Me.chkExportDeleted.TabIndex = 2
        '
        'chkExportKorrekturElemente
        '
        Me.chkExportKorrekturElemente.AccessibleDescription = "Gibt die Korrekturhinweise mit aus."
        Me.chkExportKorrekturElemente.AccessibleName = "Korrekturinformationen exportieren"
        Me.chkExportKorrekturElemente.Location = New System.Drawing.Point(26, 113)
        Me.chkExportKorrekturElemente.Name = "chkExportKorrekturElemente"
        Me.chkExportKorrekturElemente.Properties.Caption = "&Korrekturinformationen exportieren"
        Me.chkExportKorrekturElemente.Size = New System.Drawing.Size(616, 20)
        Me.chkExportKorrekturElemente.StyleController = Me.lcProperties
        Me.chkExportKorrekturElemente.TabIndex = 3
        '
        'rootProperties
        '
        Me.rootProperties.GroupBordersVisible = False
        Me.rootProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpExportoptionen})
        Me.rootProperties.Name = "rootProperties"
        Me.rootProperties.Size = New System.Drawing.Size(666, 353)
        Me.rootProperties.TextVisible = False
        '
        'grpExportoptionen
        '
        Me.grpExportoptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemNoIntern, Me.itemExportBehoerdenintern, Me.itemExportDeleted, Me.itemExportKorrekturElemente, Me.leerProperties})
        Me.grpExportoptionen.Location = New System.Drawing.Point(0, 0)
        Me.grpExportoptionen.Name = "grpExportoptionen"
        Me.grpExportoptionen.Size = New System.Drawing.Size(646, 333)
        Me.grpExportoptionen.Text = "Umfang der Beobachtungen"
        '
        'itemNoIntern
        '
        Me.itemNoIntern.Control = Me.chkNoIntern
        Me.itemNoIntern.Location = New System.Drawing.Point(0, 0)
        Me.itemNoIntern.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemNoIntern.MinSize = New System.Drawing.Size(54, 25)
        Me.itemNoIntern.Name = "itemNoIntern"
        Me.itemNoIntern.Size = New System.Drawing.Size(622, 25)
        Me.itemNoIntern.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemNoIntern.TextVisible = False
        '
        'itemExportBehoerdenintern
        '
        Me.itemExportBehoerdenintern.Control = Me.chkExportBehoerdenintern
        Me.itemExportBehoerdenintern.Location = New System.Drawing.Point(0, 25)
        Me.itemExportBehoerdenintern.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportBehoerdenintern.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportBehoerdenintern.Name = "itemExportBehoerdenintern"
        Me.itemExportBehoerdenintern.Size = New System.Drawing.Size(622, 25)
        Me.itemExportBehoerdenintern.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportBehoerdenintern.TextVisible = False
        '
        'itemExportDeleted
        '
        Me.itemExportDeleted.Control = Me.chkExportDeleted
        Me.itemExportDeleted.Location = New System.Drawing.Point(0, 50)
        Me.itemExportDeleted.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportDeleted.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportDeleted.Name = "itemExportDeleted"
        Me.itemExportDeleted.Size = New System.Drawing.Size(622, 25)
        Me.itemExportDeleted.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportDeleted.TextVisible = False
        '
        'itemExportKorrekturElemente
        '
        Me.itemExportKorrekturElemente.Control = Me.chkExportKorrekturElemente
        Me.itemExportKorrekturElemente.Location = New System.Drawing.Point(0, 75)
        Me.itemExportKorrekturElemente.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportKorrekturElemente.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportKorrekturElemente.Name = "itemExportKorrekturElemente"
        Me.itemExportKorrekturElemente.Size = New System.Drawing.Size(622, 25)
        Me.itemExportKorrekturElemente.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportKorrekturElemente.TextVisible = False
        '
        'leerProperties
        '
        Me.leerProperties.AllowHotTrack = False
        Me.leerProperties.Location = New System.Drawing.Point(0, 100)
        Me.leerProperties.Name = "leerProperties"
        Me.leerProperties.Size = New System.Drawing.Size(622, 208)
        '
        'Page_RemoveItems
        '
        Me.Page_RemoveItems.Controls.Add(Me.lcRemoveItems)
        Me.Page_RemoveItems.DescriptionText = "Legen Sie fest, welche Angaben aus dem Export entfernt werden."
        Me.Page_RemoveItems.Name = "Page_RemoveItems"
        Me.Page_RemoveItems.Size = New System.Drawing.Size(666, 353)
        Me.Page_RemoveItems.Text = "Informationen entfernen"
        '
        'lcRemoveItems
        '
        Me.lcRemoveItems.Controls.Add(Me.chkRemoveItems_Beobachter)
        Me.lcRemoveItems.Controls.Add(Me.chkRemoveItems_Bestimmer)
        Me.lcRemoveItems.Controls.Add(Me.chkRemoveItems_Ortsbezeichnung)
        Me.lcRemoveItems.Controls.Add(Me.chkRemoveItems_Bemerkung)
        Me.lcRemoveItems.Controls.Add(Me.lstRemoveZusatzfelder)
        Me.lcRemoveItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcRemoveItems.Location = New System.Drawing.Point(0, 0)
        Me.lcRemoveItems.Name = "lcRemoveItems"
        Me.lcRemoveItems.Root = Me.rootRemoveItems
        Me.lcRemoveItems.Size = New System.Drawing.Size(666, 353)
        Me.lcRemoveItems.TabIndex = 0
        Me.lcRemoveItems.Text = "lcRemoveItems"
        '
        'chkRemoveItems_Beobachter
        '
        Me.chkRemoveItems_Beobachter.AccessibleDescription = "Entfernt den Beobachter aus den ausgegebenen Datensätzen."
        Me.chkRemoveItems_Beobachter.AccessibleName = "Beobachter entfernen"
        Me.chkRemoveItems_Beobachter.Location = New System.Drawing.Point(26, 38)
        Me.chkRemoveItems_Beobachter.Name = "chkRemoveItems_Beobachter"
        Me.chkRemoveItems_Beobachter.Properties.Caption = "&Beobachter entfernen"
        Me.chkRemoveItems_Beobachter.Size = New System.Drawing.Size(616, 20)
        Me.chkRemoveItems_Beobachter.StyleController = Me.lcRemoveItems
        Me.chkRemoveItems_Beobachter.TabIndex = 0
        '
        'chkRemoveItems_Bestimmer
        '
        Me.chkRemoveItems_Bestimmer.AccessibleDescription = "Entfernt den Bestimmer aus den ausgegebenen Datensätzen."
        Me.chkRemoveItems_Bestimmer.AccessibleName = "Bestimmer entfernen"
        Me.chkRemoveItems_Bestimmer.Location = New System.Drawing.Point(26, 63)
        Me.chkRemoveItems_Bestimmer.Name = "chkRemoveItems_Bestimmer"
        Me.chkRemoveItems_Bestimmer.Properties.Caption = "Be&stimmer entfernen"
        Me.chkRemoveItems_Bestimmer.Size = New System.Drawing.Size(616, 20)
        Me.chkRemoveItems_Bestimmer.StyleController = Me.lcRemoveItems
        Me.chkRemoveItems_Bestimmer.TabIndex = 1
        '
        'chkRemoveItems_Ortsbezeichnung
        '
        Me.chkRemoveItems_Ortsbezeichnung.AccessibleDescription = "Entfernt die Ortsbezeichnung aus den ausgegebenen Datensätzen."
        Me.chkRemoveItems_Ortsbezeichnung.AccessibleName = "Ortsbezeichnung entfernen"
        Me.chkRemoveItems_Ortsbezeichnung.Location = New System.Drawing.Point(26, 88)
        Me.chkRemoveItems_Ortsbezeichnung.Name = "chkRemoveItems_Ortsbezeichnung"
        Me.chkRemoveItems_Ortsbezeichnung.Properties.Caption = "&Ortsbezeichnung entfernen"
        Me.chkRemoveItems_Ortsbezeichnung.Size = New System.Drawing.Size(616, 20)
        Me.chkRemoveItems_Ortsbezeichnung.StyleController = Me.lcRemoveItems
        Me.chkRemoveItems_Ortsbezeichnung.TabIndex = 2
        '
        'chkRemoveItems_Bemerkung
        '
        Me.chkRemoveItems_Bemerkung.AccessibleDescription = "Entfernt die Bemerkung aus den ausgegebenen Datensätzen."
        Me.chkRemoveItems_Bemerkung.AccessibleName = "Bemerkung entfernen"
        Me.chkRemoveItems_Bemerkung.Location = New System.Drawing.Point(26, 113)
        Me.chkRemoveItems_Bemerkung.Name = "chkRemoveItems_Bemerkung"
        Me.chkRemoveItems_Bemerkung.Properties.Caption = "Be&merkung entfernen"
        Me.chkRemoveItems_Bemerkung.Size = New System.Drawing.Size(616, 20)
        Me.chkRemoveItems_Bemerkung.StyleController = Me.lcRemoveItems
        Me.chkRemoveItems_Bemerkung.TabIndex = 3
        '
        'lstRemoveZusatzfelder
        '
        Me.lstRemoveZusatzfelder.AccessibleDescription = "Zusatzfelder, die aus dem Export entfernt werden."
        Me.lstRemoveZusatzfelder.AccessibleName = "Zu entfernende Zusatzfelder"
        Me.lstRemoveZusatzfelder.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstRemoveZusatzfelder.Location = New System.Drawing.Point(26, 163)
        Me.lstRemoveZusatzfelder.Name = "lstRemoveZusatzfelder"
        Me.lstRemoveZusatzfelder.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstRemoveZusatzfelder.Size = New System.Drawing.Size(616, 168)
        Me.lstRemoveZusatzfelder.StyleController = Me.lcRemoveItems
        Me.lstRemoveZusatzfelder.TabIndex = 4
        '
        'rootRemoveItems
        '
        Me.rootRemoveItems.GroupBordersVisible = False
        Me.rootRemoveItems.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpRemoveItems, Me.grpRemoveZusatzfelder})
        Me.rootRemoveItems.Name = "rootRemoveItems"
        Me.rootRemoveItems.Size = New System.Drawing.Size(666, 353)
        Me.rootRemoveItems.TextVisible = False
        '
        'grpRemoveItems
        '
        Me.grpRemoveItems.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemRemoveBeobachter, Me.itemRemoveBestimmer, Me.itemRemoveOrtsbezeichnung, Me.itemRemoveBemerkung})
        Me.grpRemoveItems.Location = New System.Drawing.Point(0, 0)
        Me.grpRemoveItems.Name = "grpRemoveItems"
        Me.grpRemoveItems.Size = New System.Drawing.Size(646, 126)
        Me.grpRemoveItems.Text = "Zu entfernende Angaben"
        '
        'itemRemoveBeobachter
        '
        Me.itemRemoveBeobachter.Control = Me.chkRemoveItems_Beobachter
        Me.itemRemoveBeobachter.Location = New System.Drawing.Point(0, 0)
        Me.itemRemoveBeobachter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRemoveBeobachter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRemoveBeobachter.Name = "itemRemoveBeobachter"
        Me.itemRemoveBeobachter.Size = New System.Drawing.Size(622, 25)
        Me.itemRemoveBeobachter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRemoveBeobachter.TextVisible = False
        '
        'itemRemoveBestimmer
        '
        Me.itemRemoveBestimmer.Control = Me.chkRemoveItems_Bestimmer
        Me.itemRemoveBestimmer.Location = New System.Drawing.Point(0, 25)
        Me.itemRemoveBestimmer.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRemoveBestimmer.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRemoveBestimmer.Name = "itemRemoveBestimmer"
        Me.itemRemoveBestimmer.Size = New System.Drawing.Size(622, 25)
        Me.itemRemoveBestimmer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRemoveBestimmer.TextVisible = False
        '
        'itemRemoveOrtsbezeichnung
        '
        Me.itemRemoveOrtsbezeichnung.Control = Me.chkRemoveItems_Ortsbezeichnung
        Me.itemRemoveOrtsbezeichnung.Location = New System.Drawing.Point(0, 50)
        Me.itemRemoveOrtsbezeichnung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRemoveOrtsbezeichnung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRemoveOrtsbezeichnung.Name = "itemRemoveOrtsbezeichnung"
        Me.itemRemoveOrtsbezeichnung.Size = New System.Drawing.Size(622, 25)
        Me.itemRemoveOrtsbezeichnung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRemoveOrtsbezeichnung.TextVisible = False
        '
        'itemRemoveBemerkung
        '
        Me.itemRemoveBemerkung.Control = Me.chkRemoveItems_Bemerkung
        Me.itemRemoveBemerkung.Location = New System.Drawing.Point(0, 75)
        Me.itemRemoveBemerkung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRemoveBemerkung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRemoveBemerkung.Name = "itemRemoveBemerkung"
        Me.itemRemoveBemerkung.Size = New System.Drawing.Size(622, 25)
        Me.itemRemoveBemerkung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRemoveBemerkung.TextVisible = False
        '
        'grpRemoveZusatzfelder
        '
        Me.grpRemoveZusatzfelder.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions1, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Zusatzfeld hinzufügen", -1, True, Nothing, True, False, True, "AddZusatzfeld", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions2, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Ausgewähltes Zusatzfeld entfernen", -1, True, Nothing, True, False, True, "RemoveZusatzfeld", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions3, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Alle Zusatzfelder entfernen", -1, True, Nothing, True, False, True, "ClearZusatzfelder", -1)})
        Me.grpRemoveZusatzfelder.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpRemoveZusatzfelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemRemoveZusatzfelder})
        Me.grpRemoveZusatzfelder.Location = New System.Drawing.Point(0, 126)
        Me.grpRemoveZusatzfelder.Name = "grpRemoveZusatzfelder"
        Me.grpRemoveZusatzfelder.Size = New System.Drawing.Size(646, 207)
        Me.grpRemoveZusatzfelder.Text = "Zu entfernende Zusatzfelder"
        '
        'itemRemoveZusatzfelder
        '
        Me.itemRemoveZusatzfelder.Control = Me.lstRemoveZusatzfelder
        Me.itemRemoveZusatzfelder.Location = New System.Drawing.Point(0, 0)
        Me.itemRemoveZusatzfelder.Name = "itemRemoveZusatzfelder"
        Me.itemRemoveZusatzfelder.Size = New System.Drawing.Size(622, 182)
        Me.itemRemoveZusatzfelder.TextVisible = False
        '
        'Page_MasterData
        '
        Me.Page_MasterData.Controls.Add(Me.lcMasterData)
        Me.Page_MasterData.DescriptionText = "Legen Sie den Umfang der Stammdaten fest."
        Me.Page_MasterData.Name = "Page_MasterData"
        Me.Page_MasterData.Size = New System.Drawing.Size(666, 353)
        Me.Page_MasterData.Text = "Exportumfang festlegen"
        '
        'lcMasterData
        '
        Me.lcMasterData.Controls.Add(Me.chkMasterDataBeobachter)
        Me.lcMasterData.Controls.Add(Me.chkMasterDataHerkunft)
        Me.lcMasterData.Controls.Add(Me.chkMasterDataSammlung)
        Me.lcMasterData.Controls.Add(Me.chkMasterDataAtlas)
        Me.lcMasterData.Controls.Add(Me.chkMasterDataOrte)
        Me.lcMasterData.Controls.Add(Me.chkMasterDataRegionen)
        Me.lcMasterData.Controls.Add(Me.chkMasterDataLiteratur)
        Me.lcMasterData.Controls.Add(Me.chkExportDeletedMasterdata)
        Me.lcMasterData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMasterData.Location = New System.Drawing.Point(0, 0)
        Me.lcMasterData.Name = "lcMasterData"
        Me.lcMasterData.Root = Me.rootMasterData
        Me.lcMasterData.Size = New System.Drawing.Size(666, 353)
        Me.lcMasterData.TabIndex = 0
        Me.lcMasterData.Text = "lcMasterData"
        '
        'chkMasterDataBeobachter
        '
        Me.chkMasterDataBeobachter.AccessibleDescription = "Beschränkt die Beobachter auf verwendete und markierte."
        Me.chkMasterDataBeobachter.AccessibleName = "Nur verwendete oder markierte Beobachter exportieren"
        Me.chkMasterDataBeobachter.Location = New System.Drawing.Point(26, 38)
        Me.chkMasterDataBeobachter.Name = "chkMasterDataBeobachter"
        Me.chkMasterDataBeobachter.Properties.Caption = "Nur verwendete oder markierte &Beobachter exportieren"
        Me.chkMasterDataBeobachter.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataBeobachter.StyleController = Me.lcMasterData
        Me.chkMasterDataBeobachter.TabIndex = 0
        '
        'chkMasterDataHerkunft
        '
        Me.chkMasterDataHerkunft.AccessibleDescription = "Beschränkt die Herkünfte auf verwendete und markierte."
        Me.chkMasterDataHerkunft.AccessibleName = "Nur verwendete oder markierte Herkünfte exportieren"
        Me.chkMasterDataHerkunft.Location = New System.Drawing.Point(26, 63)
        Me.chkMasterDataHerkunft.Name = "chkMasterDataHerkunft"
        Me.chkMasterDataHerkunft.Properties.Caption = "Nur verwendete oder markierte &Herkünfte exportieren"
        Me.chkMasterDataHerkunft.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataHerkunft.StyleController = Me.lcMasterData
        Me.chkMasterDataHerkunft.TabIndex = 1
        '
        'chkMasterDataSammlung
        '
        Me.chkMasterDataSammlung.AccessibleDescription = "Beschränkt die Sammlungen auf verwendete und markierte."
        Me.chkMasterDataSammlung.AccessibleName = "Nur verwendete oder markierte Sammlungen exportieren"
        Me.chkMasterDataSammlung.Location = New System.Drawing.Point(26, 88)
        Me.chkMasterDataSammlung.Name = "chkMasterDataSammlung"
        Me.chkMasterDataSammlung.Properties.Caption = "Nur verwendete oder markierte &Sammlungen exportieren"
        Me.chkMasterDataSammlung.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataSammlung.StyleController = Me.lcMasterData
        Me.chkMasterDataSammlung.TabIndex = 2
        '
        'chkMasterDataAtlas
        '
        Me.chkMasterDataAtlas.AccessibleDescription = "Beschränkt die Atlanten auf verwendete und markierte."
        Me.chkMasterDataAtlas.AccessibleName = "Nur verwendete oder markierte Atlanten exportieren"
        Me.chkMasterDataAtlas.Location = New System.Drawing.Point(26, 113)
        Me.chkMasterDataAtlas.Name = "chkMasterDataAtlas"
        Me.chkMasterDataAtlas.Properties.Caption = "Nur verwendete oder markierte &Atlanten exportieren"
        Me.chkMasterDataAtlas.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataAtlas.StyleController = Me.lcMasterData
        Me.chkMasterDataAtlas.TabIndex = 3
        '
        'chkMasterDataOrte
        '
        Me.chkMasterDataOrte.AccessibleDescription = "Beschränkt Orte und Gebiete auf verwendete und markierte."
        Me.chkMasterDataOrte.AccessibleName = "Nur verwendete oder markierte Orte und Gebiete exportieren"
        Me.chkMasterDataOrte.Location = New System.Drawing.Point(26, 138)
        Me.chkMasterDataOrte.Name = "chkMasterDataOrte"
        Me.chkMasterDataOrte.Properties.Caption = "Nur verwendete oder markierte &Orte und Gebiete exportieren"
        Me.chkMasterDataOrte.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataOrte.StyleController = Me.lcMasterData
        Me.chkMasterDataOrte.TabIndex = 4
        '
        'chkMasterDataRegionen
        '
        Me.chkMasterDataRegionen.AccessibleDescription = "Beschränkt die räumlichen Einheiten auf verwendete und markierte."
        Me.chkMasterDataRegionen.AccessibleName = "Nur verwendete oder markierte räumliche Einheiten exportieren"
        Me.chkMasterDataRegionen.Location = New System.Drawing.Point(26, 163)
        Me.chkMasterDataRegionen.Name = "chkMasterDataRegionen"
        Me.chkMasterDataRegionen.Properties.Caption = "Nur verwendete oder markierte &räumliche Einheiten exportieren"
        Me.chkMasterDataRegionen.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataRegionen.StyleController = Me.lcMasterData
        Me.chkMasterDataRegionen.TabIndex = 5
        '
        'chkMasterDataLiteratur
        '
        Me.chkMasterDataLiteratur.AccessibleDescription = "Beschränkt die Literaturangaben auf verwendete und markierte."
        Me.chkMasterDataLiteratur.AccessibleName = "Nur verwendete oder markierte Literaturangaben exportieren"
        Me.chkMasterDataLiteratur.Location = New System.Drawing.Point(26, 188)
        Me.chkMasterDataLiteratur.Name = "chkMasterDataLiteratur"
        Me.chkMasterDataLiteratur.Properties.Caption = "Nur verwendete oder markierte &Literaturangaben exportieren"
        Me.chkMasterDataLiteratur.Size = New System.Drawing.Size(616, 20)
        Me.chkMasterDataLiteratur.StyleController = Me.lcMasterData
        Me.chkMasterDataLiteratur.TabIndex = 6
        '
        'chkExportDeletedMasterdata
        '
        Me.chkExportDeletedMasterdata.AccessibleDescription = "Gibt auch als gelöscht gekennzeichnete Stammdaten aus."
        Me.chkExportDeletedMasterdata.AccessibleName = "Gelöschte Stammdaten exportieren"
        Me.chkExportDeletedMasterdata.Location = New System.Drawing.Point(26, 213)
        Me.chkExportDeletedMasterdata.Name = "chkExportDeletedMasterdata"
        Me.chkExportDeletedMasterdata.Properties.Caption = "&Gelöschte Stammdaten exportieren"
        Me.chkExportDeletedMasterdata.Size = New System.Drawing.Size(616, 20)
        Me.chkExportDeletedMasterdata.StyleController = Me.lcMasterData
        Me.chkExportDeletedMasterdata.TabIndex = 7
        '
        'rootMasterData
        '
        Me.rootMasterData.GroupBordersVisible = False
        Me.rootMasterData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpMasterData})
        Me.rootMasterData.Name = "rootMasterData"
        Me.rootMasterData.Size = New System.Drawing.Size(666, 353)
        Me.rootMasterData.TextVisible = False
        '
        'grpMasterData
        '
        Me.grpMasterData.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions11, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle auswählen", -1, True, Nothing, True, False, True, "CheckAllStammdaten", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions12, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle abwählen", -1, True, Nothing, True, False, True, "UncheckAllStammdaten", -1)})
        Me.grpMasterData.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpMasterData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemMasterDataBeobachter, Me.itemMasterDataHerkunft, Me.itemMasterDataSammlung, Me.itemMasterDataAtlas, Me.itemMasterDataOrte, Me.itemMasterDataRegionen, Me.itemMasterDataLiteratur, Me.itemExportDeletedMasterdata, Me.leerMasterData})
        Me.grpMasterData.Location = New System.Drawing.Point(0, 0)
        Me.grpMasterData.Name = "grpMasterData"
        Me.grpMasterData.Size = New System.Drawing.Size(646, 333)
        Me.grpMasterData.Text = "Stammdaten"
        '
        'itemMasterDataBeobachter
        '
        Me.itemMasterDataBeobachter.Control = Me.chkMasterDataBeobachter
        Me.itemMasterDataBeobachter.Location = New System.Drawing.Point(0, 0)
        Me.itemMasterDataBeobachter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMasterDataBeobachter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMasterDataBeobachter.Name = "itemMasterDataBeobachter"
        Me.itemMasterDataBeobachter.Size = New System.Drawing.Size(622, 25)
        Me.itemMasterDataBeobachter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMasterDataBeobachter.TextVisible = False
        '
        'itemMasterDataHerkunft
        '
        Me.itemMasterDataHerkunft.Control = Me.chkMasterDataHerkunft
        Me.itemMasterDataHerkunft.Location = New System.Drawing.Point(0, 25)
        Me.itemMasterDataHerkunft.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMasterDataHerkunft.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMasterDataHerkunft.Name = "itemMasterDataHerkunft"
        Me.itemMasterDataHerkunft.Size = New System.Drawing.Size(622, 25)
        Me.itemMasterDataHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMasterDataHerkunft.TextVisible = False
        '
        'itemMasterDataSammlung
        '
        Me.itemMasterDataSammlung.Control = Me.chkMasterDataSammlung
        Me.itemMasterDataSammlung.Location = New System.Drawing.Point(0, 50)
        Me.itemMasterDataSammlung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMasterDataSammlung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMasterDataSammlung.Name = "itemMasterDataSammlung"
        Me.itemMasterDataSammlung.Size = New System.Drawing.Size(622, 25)
        Me.itemMasterDataSammlung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMasterDataSammlung.TextVisible = False
        '
        'itemMasterDataAtlas
        '
        Me.itemMasterDataAtlas.Control = Me.chkMasterDataAtlas
        Me.itemMasterDataAtlas.Location = New System.Drawing.Point(0, 75)
        Me.itemMasterDataAtlas.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMasterDataAtlas.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMasterDataAtlas.Name = "itemMasterDataAtlas"
        Me.itemMasterDataAtlas.Size = New System.Drawing.Size(622, 25)
        Me.itemMasterDataAtlas.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMasterDataAtlas.TextVisible = False
        '
        'itemMasterDataOrte
        '
        Me.itemMasterDataOrte.Control = Me.chkMasterDataOrte
        Me.itemMasterDataOrte.Location = New System.Drawing.Point(0, 100)
        Me.itemMasterDataOrte.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMasterDataOrte.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMasterDataOrte.Name = "itemMasterDataOrte"
        Me.itemMasterDataOrte.Size = New System.Drawing.Size(622, 25)
        Me.itemMasterDataOrte.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMasterDataOrte.TextVisible = False
        '
        'itemMasterDataRegionen
        '
        Me.itemMasterDataRegionen.Control = Me.chkMasterDataRegionen
        Me.itemMasterDataRegionen.Location = New System.Drawing.Point(0, 125)
        Me.itemMasterDataRegionen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMasterDataRegionen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMasterDataRegionen.Name = "itemMasterDataRegionen"
        Me.itemMasterDataRegionen.Size = New System.Drawing.Size(622, 25)
        Me.itemMasterDataRegionen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMasterDataRegionen.TextVisible = False
        '
        'itemMasterDataLiteratur
        '
        Me.itemMasterDataLiteratur.Control = Me.chkMasterDataLiteratur
        Me.itemMasterDataLiteratur.Location = New System.Drawing.Point(0, 150)
        Me.itemMasterDataLiteratur.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMasterDataLiteratur.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMasterDataLiteratur.Name = "itemMasterDataLiteratur"
        Me.itemMasterDataLiteratur.Size = New System.Drawing.Size(622, 25)
        Me.itemMasterDataLiteratur.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMasterDataLiteratur.TextVisible = False
        '
        'itemExportDeletedMasterdata
        '
        Me.itemExportDeletedMasterdata.Control = Me.chkExportDeletedMasterdata
        Me.itemExportDeletedMasterdata.Location = New System.Drawing.Point(0, 175)
        Me.itemExportDeletedMasterdata.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportDeletedMasterdata.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportDeletedMasterdata.Name = "itemExportDeletedMasterdata"
        Me.itemExportDeletedMasterdata.Size = New System.Drawing.Size(622, 25)
        Me.itemExportDeletedMasterdata.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportDeletedMasterdata.TextVisible = False
        '
        'leerMasterData
        '
        Me.leerMasterData.AllowHotTrack = False
        Me.leerMasterData.Location = New System.Drawing.Point(0, 200)
        Me.leerMasterData.Name = "leerMasterData"
        Me.leerMasterData.Size = New System.Drawing.Size(622, 108)
        '
        'Page_FFHDaten
        '
        Me.Page_FFHDaten.Controls.Add(Me.lcFFHDaten)
        Me.Page_FFHDaten.DescriptionText = "Legen Sie die Optionen für das FFH-Monitoring fest."
        Me.Page_FFHDaten.Name = "Page_FFHDaten"
        Me.Page_FFHDaten.Size = New System.Drawing.Size(666, 353)
        Me.Page_FFHDaten.Text = "Exportoptionen FFH-Monitoring"
        '
        'lcFFHDaten
        '
        Me.lcFFHDaten.Controls.Add(Me.chkExportFFHData)
        Me.lcFFHDaten.Controls.Add(Me.chkExportFFHSelectedOrte)
        Me.lcFFHDaten.Controls.Add(Me.chkExportFFHBeobachtungen)
        Me.lcFFHDaten.Controls.Add(Me.chkFFHZeitraum)
        Me.lcFFHDaten.Controls.Add(Me.cboFFHZeitraumVon)
        Me.lcFFHDaten.Controls.Add(Me.cboFFHZeitraumBis)
        Me.lcFFHDaten.Controls.Add(Me.chkFFHBundesland)
        Me.lcFFHDaten.Controls.Add(Me.cboBundesland)
        Me.lcFFHDaten.Controls.Add(Me.chkFFHArten)
        Me.lcFFHDaten.Controls.Add(Me.chkFFHLRT)
        Me.lcFFHDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFFHDaten.Location = New System.Drawing.Point(0, 0)
        Me.lcFFHDaten.Name = "lcFFHDaten"
        Me.lcFFHDaten.Root = Me.rootFFHDaten
        Me.lcFFHDaten.Size = New System.Drawing.Size(666, 353)
        Me.lcFFHDaten.TabIndex = 0
        Me.lcFFHDaten.Text = "lcFFHDaten"
        '
        'chkExportFFHData
        '
        Me.chkExportFFHData.AccessibleDescription = "Gibt die Daten zum FFH-Monitoring mit aus."
        Me.chkExportFFHData.AccessibleName = "Daten zum FFH-Monitoring exportieren"
        Me.chkExportFFHData.Name = "chkExportFFHData"
        Me.chkExportFFHData.Properties.Caption = "&Daten zum FFH-Monitoring exportieren"
        Me.chkExportFFHData.StyleController = Me.lcFFHDaten
        Me.chkExportFFHData.TabIndex = 0
        '
        'chkExportFFHSelectedOrte
        '
        Me.chkExportFFHSelectedOrte.AccessibleDescription = "Beschränkt den Export auf die zuvor ausgewählten Orte."
        Me.chkExportFFHSelectedOrte.AccessibleName = "Ausgewählte Orte für Export verwenden"
        Me.chkExportFFHSelectedOrte.Name = "chkExportFFHSelectedOrte"
        Me.chkExportFFHSelectedOrte.Properties.Caption = "Ausgewählte &Orte für Export verwenden"
        Me.chkExportFFHSelectedOrte.StyleController = Me.lcFFHDaten
        Me.chkExportFFHSelectedOrte.TabIndex = 1
        '
        'chkExportFFHBeobachtungen
        '
        Me.chkExportFFHBeobachtungen.AccessibleDescription = "Gibt die Beobachtungsdaten zum FFH-Monitoring mit aus."
        Me.chkExportFFHBeobachtungen.AccessibleName = "Beobachtungsdaten mit exportieren"
        Me.chkExportFFHBeobachtungen.Name = "chkExportFFHBeobachtungen"
        Me.chkExportFFHBeobachtungen.Properties.Caption = "Beobachtungsdaten &mit exportieren"
        Me.chkExportFFHBeobachtungen.StyleController = Me.lcFFHDaten
        Me.chkExportFFHBeobachtungen.TabIndex = 2
        '
        'chkFFHZeitraum
        '
        Me.chkFFHZeitraum.AccessibleDescription = "Beschränkt den Export auf einen Zeitraum."
        Me.chkFFHZeitraum.AccessibleName = "Zeitraum einschränken"
        Me.chkFFHZeitraum.Location = New System.Drawing.Point(26, 113)
        Me.chkFFHZeitraum.Name = "chkFFHZeitraum"
        Me.chkFFHZeitraum.Properties.Caption = "&Zeitraum einschränken"
        Me.chkFFHZeitraum.Size = New System.Drawing.Size(280, 20)
        Me.chkFFHZeitraum.StyleController = Me.lcFFHDaten
        Me.chkFFHZeitraum.TabIndex = 3
        '
        'cboFFHZeitraumVon
        '
        Me.cboFFHZeitraumVon.AccessibleDescription = "Erstes Jahr des Zeitraums."
        Me.cboFFHZeitraumVon.AccessibleName = "Zeitraum von"
        Me.cboFFHZeitraumVon.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboFFHZeitraumVon.IsButtonVisible = False
        Me.cboFFHZeitraumVon.Location = New System.Drawing.Point(310, 113)
        Me.cboFFHZeitraumVon.Name = "cboFFHZeitraumVon"
        Me.cboFFHZeitraumVon.Size = New System.Drawing.Size(130, 21)
        Me.cboFFHZeitraumVon.TabIndex = 4
        Me.cboFFHZeitraumVon.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboFFHZeitraumVon.Value = ""
        '
        'cboFFHZeitraumBis
        '
        Me.cboFFHZeitraumBis.AccessibleDescription = "Letztes Jahr des Zeitraums."
        Me.cboFFHZeitraumBis.AccessibleName = "Zeitraum bis"
        Me.cboFFHZeitraumBis.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboFFHZeitraumBis.IsButtonVisible = False
        Me.cboFFHZeitraumBis.Location = New System.Drawing.Point(485, 113)
        Me.cboFFHZeitraumBis.Name = "cboFFHZeitraumBis"
        Me.cboFFHZeitraumBis.Size = New System.Drawing.Size(157, 21)
        Me.cboFFHZeitraumBis.TabIndex = 5
        Me.cboFFHZeitraumBis.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboFFHZeitraumBis.Value = ""
        '
        'chkFFHBundesland
        '
        Me.chkFFHBundesland.AccessibleDescription = "Beschränkt den Export auf ein Bundesland."
        Me.chkFFHBundesland.AccessibleName = "Bundesland einschränken"
        Me.chkFFHBundesland.Location = New System.Drawing.Point(26, 138)
        Me.chkFFHBundesland.Name = "chkFFHBundesland"
        Me.chkFFHBundesland.Properties.Caption = "&Bundesland einschränken"
        Me.chkFFHBundesland.Size = New System.Drawing.Size(280, 20)
        Me.chkFFHBundesland.StyleController = Me.lcFFHDaten
        Me.chkFFHBundesland.TabIndex = 6
        '
        'cboBundesland
        '
        Me.cboBundesland.AccessibleDescription = "Bundesland, auf das der Export beschränkt wird."
        Me.cboBundesland.AccessibleName = "Bundesland"
        Me.cboBundesland.IsLabelVisible = False
        Me.cboBundesland.Location = New System.Drawing.Point(310, 138)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(332, 21)
        Me.cboBundesland.TabIndex = 7
        '
        'chkFFHArten
        '
        Me.chkFFHArten.AccessibleDescription = "Beschränkt den Export auf ausgewählte Arten."
        Me.chkFFHArten.AccessibleName = "Arten einschränken"
        Me.chkFFHArten.Name = "chkFFHArten"
        Me.chkFFHArten.Properties.Caption = "&Arten einschränken"
        Me.chkFFHArten.StyleController = Me.lcFFHDaten
        Me.chkFFHArten.TabIndex = 8
        '
        'chkFFHLRT
        '
        Me.chkFFHLRT.AccessibleDescription = "Beschränkt den Export auf ausgewählte LRT-Typen."
        Me.chkFFHLRT.AccessibleName = "LRT-Typen einschränken"
        Me.chkFFHLRT.Name = "chkFFHLRT"
        Me.chkFFHLRT.Properties.Caption = "&LRT-Typen einschränken"
        Me.chkFFHLRT.StyleController = Me.lcFFHDaten
        Me.chkFFHLRT.TabIndex = 9
        '
        'rootFFHDaten
        '
        Me.rootFFHDaten.GroupBordersVisible = False
        Me.rootFFHDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFFHDaten})
        Me.rootFFHDaten.Name = "rootFFHDaten"
        Me.rootFFHDaten.Size = New System.Drawing.Size(666, 353)
        Me.rootFFHDaten.TextVisible = False
        '
        'grpFFHDaten
        '
        Me.grpFFHDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemExportFFHData, Me.itemExportFFHSelectedOrte, Me.itemExportFFHBeobachtungen, Me.grpZeitraumZeile, Me.grpBundeslandZeile, Me.itemFFHArten, Me.itemFFHLRT, Me.leerFFHDaten})
        Me.grpFFHDaten.Location = New System.Drawing.Point(0, 0)
        Me.grpFFHDaten.Name = "grpFFHDaten"
        Me.grpFFHDaten.Size = New System.Drawing.Size(646, 333)
        Me.grpFFHDaten.Text = "FFH-Monitoring"
        '
        'itemExportFFHData
        '
        Me.itemExportFFHData.Control = Me.chkExportFFHData
        Me.itemExportFFHData.Location = New System.Drawing.Point(0, 0)
        Me.itemExportFFHData.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportFFHData.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportFFHData.Name = "itemExportFFHData"
        Me.itemExportFFHData.Size = New System.Drawing.Size(622, 25)
        Me.itemExportFFHData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportFFHData.TextVisible = False
        '
        'itemExportFFHSelectedOrte
        '
        Me.itemExportFFHSelectedOrte.Control = Me.chkExportFFHSelectedOrte
        Me.itemExportFFHSelectedOrte.Location = New System.Drawing.Point(0, 25)
        Me.itemExportFFHSelectedOrte.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportFFHSelectedOrte.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportFFHSelectedOrte.Name = "itemExportFFHSelectedOrte"
        Me.itemExportFFHSelectedOrte.Size = New System.Drawing.Size(622, 25)
        Me.itemExportFFHSelectedOrte.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportFFHSelectedOrte.TextVisible = False
        '
        'itemExportFFHBeobachtungen
        '
        Me.itemExportFFHBeobachtungen.Control = Me.chkExportFFHBeobachtungen
        Me.itemExportFFHBeobachtungen.Location = New System.Drawing.Point(0, 50)
        Me.itemExportFFHBeobachtungen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportFFHBeobachtungen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportFFHBeobachtungen.Name = "itemExportFFHBeobachtungen"
        Me.itemExportFFHBeobachtungen.Size = New System.Drawing.Size(622, 25)
        Me.itemExportFFHBeobachtungen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportFFHBeobachtungen.TextVisible = False
        '
        'grpZeitraumZeile
        '
        Me.grpZeitraumZeile.GroupBordersVisible = False
        Me.grpZeitraumZeile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFFHZeitraum, Me.itemFFHZeitraumVon, Me.itemFFHZeitraumBis})
        Me.grpZeitraumZeile.Location = New System.Drawing.Point(0, 75)
        Me.grpZeitraumZeile.Name = "grpZeitraumZeile"
        Me.grpZeitraumZeile.Size = New System.Drawing.Size(622, 25)
        Me.grpZeitraumZeile.TextVisible = False
        '
        'itemFFHZeitraum
        '
        Me.itemFFHZeitraum.Control = Me.chkFFHZeitraum
        Me.itemFFHZeitraum.Location = New System.Drawing.Point(0, 0)
        Me.itemFFHZeitraum.MaxSize = New System.Drawing.Size(284, 25)
        Me.itemFFHZeitraum.MinSize = New System.Drawing.Size(284, 25)
        Me.itemFFHZeitraum.Name = "itemFFHZeitraum"
        Me.itemFFHZeitraum.Size = New System.Drawing.Size(284, 25)
        Me.itemFFHZeitraum.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFFHZeitraum.TextVisible = False
        '
        'itemFFHZeitraumVon
        '
        Me.itemFFHZeitraumVon.Control = Me.cboFFHZeitraumVon
        Me.itemFFHZeitraumVon.Location = New System.Drawing.Point(284, 0)
        Me.itemFFHZeitraumVon.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFFHZeitraumVon.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFFHZeitraumVon.Name = "itemFFHZeitraumVon"
        Me.itemFFHZeitraumVon.Size = New System.Drawing.Size(159, 25)
        Me.itemFFHZeitraumVon.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFFHZeitraumVon.TextVisible = False
        '
        'itemFFHZeitraumBis
        '
        Me.itemFFHZeitraumBis.Control = Me.cboFFHZeitraumBis
        Me.itemFFHZeitraumBis.Location = New System.Drawing.Point(443, 0)
        Me.itemFFHZeitraumBis.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFFHZeitraumBis.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFFHZeitraumBis.Name = "itemFFHZeitraumBis"
        Me.itemFFHZeitraumBis.Size = New System.Drawing.Size(179, 25)
        Me.itemFFHZeitraumBis.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFFHZeitraumBis.Text = "&bis"
        '
        'grpBundeslandZeile
        '
        Me.grpBundeslandZeile.GroupBordersVisible = False
        Me.grpBundeslandZeile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFFHBundesland, Me.itemBundesland})
        Me.grpBundeslandZeile.Location = New System.Drawing.Point(0, 100)
        Me.grpBundeslandZeile.Name = "grpBundeslandZeile"
        Me.grpBundeslandZeile.Size = New System.Drawing.Size(622, 25)
        Me.grpBundeslandZeile.TextVisible = False
        '
        'itemFFHBundesland
        '
        Me.itemFFHBundesland.Control = Me.chkFFHBundesland
        Me.itemFFHBundesland.Location = New System.Drawing.Point(0, 0)
        Me.itemFFHBundesland.MaxSize = New System.Drawing.Size(284, 25)
        Me.itemFFHBundesland.MinSize = New System.Drawing.Size(284, 25)
        Me.itemFFHBundesland.Name = "itemFFHBundesland"
        Me.itemFFHBundesland.Size = New System.Drawing.Size(284, 25)
        Me.itemFFHBundesland.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFFHBundesland.TextVisible = False
        '
        'itemBundesland
        '
        Me.itemBundesland.Control = Me.cboBundesland
        Me.itemBundesland.Location = New System.Drawing.Point(284, 0)
        Me.itemBundesland.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBundesland.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBundesland.Name = "itemBundesland"
        Me.itemBundesland.Size = New System.Drawing.Size(338, 25)
        Me.itemBundesland.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBundesland.TextVisible = False
        '
        'itemFFHArten
        '
        Me.itemFFHArten.Control = Me.chkFFHArten
        Me.itemFFHArten.Location = New System.Drawing.Point(0, 125)
        Me.itemFFHArten.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFFHArten.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFFHArten.Name = "itemFFHArten"
        Me.itemFFHArten.Size = New System.Drawing.Size(622, 25)
        Me.itemFFHArten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFFHArten.TextVisible = False
        '
        'itemFFHLRT
        '
        Me.itemFFHLRT.Control = Me.chkFFHLRT
        Me.itemFFHLRT.Location = New System.Drawing.Point(0, 150)
        Me.itemFFHLRT.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFFHLRT.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFFHLRT.Name = "itemFFHLRT"
        Me.itemFFHLRT.Size = New System.Drawing.Size(622, 25)
        Me.itemFFHLRT.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFFHLRT.TextVisible = False
        '
        'leerFFHDaten
        '
        Me.leerFFHDaten.AllowHotTrack = False
        Me.leerFFHDaten.Location = New System.Drawing.Point(0, 175)
        Me.leerFFHDaten.Name = "leerFFHDaten"
        Me.leerFFHDaten.Size = New System.Drawing.Size(622, 133)
        '
        'Page_FFHDaten_Arten
        '
        Me.Page_FFHDaten_Arten.Controls.Add(Me.lcFFHArten)
        Me.Page_FFHDaten_Arten.DescriptionText = "Wählen Sie die Arten für das FFH-Monitoring."
        Me.Page_FFHDaten_Arten.Name = "Page_FFHDaten_Arten"
        Me.Page_FFHDaten_Arten.Size = New System.Drawing.Size(666, 353)
        Me.Page_FFHDaten_Arten.Text = "FFH-Monitoring: Arten"
        '
        'lcFFHArten
        '
        Me.lcFFHArten.Controls.Add(Me.lstFFHArten)
        Me.lcFFHArten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFFHArten.Location = New System.Drawing.Point(0, 0)
        Me.lcFFHArten.Name = "lcFFHArten"
        Me.lcFFHArten.Root = Me.rootFFHArten
        Me.lcFFHArten.Size = New System.Drawing.Size(666, 353)
        Me.lcFFHArten.TabIndex = 0
        Me.lcFFHArten.Text = "lcFFHArten"
        '
        'lstFFHArten
        '
        Me.lstFFHArten.AccessibleDescription = "Arten, die exportiert werden."
        Me.lstFFHArten.AccessibleName = "Zu exportierende FFH-Monitoring Arten"
        Me.lstFFHArten.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstFFHArten.Location = New System.Drawing.Point(26, 38)
        Me.lstFFHArten.Name = "lstFFHArten"
        Me.lstFFHArten.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFFHArten.Size = New System.Drawing.Size(616, 293)
        Me.lstFFHArten.StyleController = Me.lcFFHArten
        Me.lstFFHArten.TabIndex = 0
        '
        'rootFFHArten
        '
        Me.rootFFHArten.GroupBordersVisible = False
        Me.rootFFHArten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFFHArten})
        Me.rootFFHArten.Name = "rootFFHArten"
        Me.rootFFHArten.Size = New System.Drawing.Size(666, 353)
        Me.rootFFHArten.TextVisible = False
        '
        'grpFFHArten
        '
        Me.grpFFHArten.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions4, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Art hinzufügen", -1, True, Nothing, True, False, True, "AddFFHArt", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions5, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Ausgewählte Art entfernen", -1, True, Nothing, True, False, True, "RemoveFFHArt", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions6, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Alle Arten entfernen", -1, True, Nothing, True, False, True, "ClearFFHArten", -1)})
        Me.grpFFHArten.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpFFHArten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFFHArtenListe})
        Me.grpFFHArten.Location = New System.Drawing.Point(0, 0)
        Me.grpFFHArten.Name = "grpFFHArten"
        Me.grpFFHArten.Size = New System.Drawing.Size(646, 333)
        Me.grpFFHArten.Text = "Zu exportierende FFH-Monitoring Arten"
        '
        'itemFFHArtenListe
        '
        Me.itemFFHArtenListe.Control = Me.lstFFHArten
        Me.itemFFHArtenListe.Location = New System.Drawing.Point(0, 0)
        Me.itemFFHArtenListe.Name = "itemFFHArtenListe"
        Me.itemFFHArtenListe.Size = New System.Drawing.Size(622, 308)
        Me.itemFFHArtenListe.TextVisible = False
        '
        'Page_FFHDaten_LRT
        '
        Me.Page_FFHDaten_LRT.Controls.Add(Me.lcFFHLRT)
        Me.Page_FFHDaten_LRT.DescriptionText = "Wählen Sie die LRT-Typen für das FFH-Monitoring."
        Me.Page_FFHDaten_LRT.Name = "Page_FFHDaten_LRT"
        Me.Page_FFHDaten_LRT.Size = New System.Drawing.Size(666, 353)
        Me.Page_FFHDaten_LRT.Text = "FFH-Monitoring: LRT-Typen"
        '
        'lcFFHLRT
        '
        Me.lcFFHLRT.Controls.Add(Me.lstFFHLRT)
        Me.lcFFHLRT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFFHLRT.Location = New System.Drawing.Point(0, 0)
        Me.lcFFHLRT.Name = "lcFFHLRT"
        Me.lcFFHLRT.Root = Me.rootFFHLRT
        Me.lcFFHLRT.Size = New System.Drawing.Size(666, 353)
        Me.lcFFHLRT.TabIndex = 0
        Me.lcFFHLRT.Text = "lcFFHLRT"
        '
        'lstFFHLRT
        '
        Me.lstFFHLRT.AccessibleDescription = "LRT-Typen, die exportiert werden."
        Me.lstFFHLRT.AccessibleName = "Zu exportierende FFH-Monitoring LRT-Typen"
        Me.lstFFHLRT.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstFFHLRT.Location = New System.Drawing.Point(26, 38)
        Me.lstFFHLRT.Name = "lstFFHLRT"
        Me.lstFFHLRT.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFFHLRT.Size = New System.Drawing.Size(616, 293)
        Me.lstFFHLRT.StyleController = Me.lcFFHLRT
        Me.lstFFHLRT.TabIndex = 0
        '
        'rootFFHLRT
        '
        Me.rootFFHLRT.GroupBordersVisible = False
        Me.rootFFHLRT.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFFHLRT})
        Me.rootFFHLRT.Name = "rootFFHLRT"
        Me.rootFFHLRT.Size = New System.Drawing.Size(666, 353)
        Me.rootFFHLRT.TextVisible = False
        '
        'grpFFHLRT
        '
        Me.grpFFHLRT.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions7, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "LRT-Typ hinzufügen", -1, True, Nothing, True, False, True, "AddFFHLRT", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions8, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Ausgewählten LRT-Typ entfernen", -1, True, Nothing, True, False, True, "RemoveFFHLRT", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions9, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Alle LRT-Typen entfernen", -1, True, Nothing, True, False, True, "ClearFFHLRT", -1)})
        Me.grpFFHLRT.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpFFHLRT.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFFHLRTListe})
        Me.grpFFHLRT.Location = New System.Drawing.Point(0, 0)
        Me.grpFFHLRT.Name = "grpFFHLRT"
        Me.grpFFHLRT.Size = New System.Drawing.Size(646, 333)
        Me.grpFFHLRT.Text = "Zu exportierende FFH-Monitoring LRT-Typen"
        '
        'itemFFHLRTListe
        '
        Me.itemFFHLRTListe.Control = Me.lstFFHLRT
        Me.itemFFHLRTListe.Location = New System.Drawing.Point(0, 0)
        Me.itemFFHLRTListe.Name = "itemFFHLRTListe"
        Me.itemFFHLRTListe.Size = New System.Drawing.Size(622, 308)
        Me.itemFFHLRTListe.TextVisible = False
        '
        'Page_LockStatus
        '
        Me.Page_LockStatus.Controls.Add(Me.lcLockStatus)
        Me.Page_LockStatus.DescriptionText = "Legen Sie fest, für welche Daten der Änderungsschutz mit exportiert wird."
        Me.Page_LockStatus.Name = "Page_LockStatus"
        Me.Page_LockStatus.Size = New System.Drawing.Size(666, 353)
        Me.Page_LockStatus.Text = "Exportoptionen für Änderungsschutz"
        '
        'lcLockStatus
        '
        Me.lcLockStatus.Controls.Add(Me.chkExportLockStatusBeobachtungen)
        Me.lcLockStatus.Controls.Add(Me.chkExportLockStatusOrteUndGebiete)
        Me.lcLockStatus.Controls.Add(Me.chkExportLockStatusBeobachter)
        Me.lcLockStatus.Controls.Add(Me.chkExportLockStatusHerkunft)
        Me.lcLockStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcLockStatus.Location = New System.Drawing.Point(0, 0)
        Me.lcLockStatus.Name = "lcLockStatus"
        Me.lcLockStatus.Root = Me.rootLockStatus
        Me.lcLockStatus.Size = New System.Drawing.Size(666, 353)
        Me.lcLockStatus.TabIndex = 0
        Me.lcLockStatus.Text = "lcLockStatus"
        '
        'chkExportLockStatusBeobachtungen
        '
        Me.chkExportLockStatusBeobachtungen.AccessibleDescription = "Übernimmt den Änderungsschutz der Beobachtungen."
        Me.chkExportLockStatusBeobachtungen.AccessibleName = "Änderungsschutz für Beobachtungen exportieren"
        Me.chkExportLockStatusBeobachtungen.Location = New System.Drawing.Point(26, 38)
        Me.chkExportLockStatusBeobachtungen.Name = "chkExportLockStatusBeobachtungen"
        Me.chkExportLockStatusBeobachtungen.Properties.Caption = "Änderungsschutz für &Beobachtungen exportieren"
        Me.chkExportLockStatusBeobachtungen.Size = New System.Drawing.Size(616, 20)
        Me.chkExportLockStatusBeobachtungen.StyleController = Me.lcLockStatus
        Me.chkExportLockStatusBeobachtungen.TabIndex = 0
        '
        'chkExportLockStatusOrteUndGebiete
        '
        Me.chkExportLockStatusOrteUndGebiete.AccessibleDescription = "Übernimmt den Änderungsschutz der Orte und Gebiete."
        Me.chkExportLockStatusOrteUndGebiete.AccessibleName = "Änderungsschutz für Orte und Gebiete exportieren"
        Me.chkExportLockStatusOrteUndGebiete.Location = New System.Drawing.Point(26, 63)
        Me.chkExportLockStatusOrteUndGebiete.Name = "chkExportLockStatusOrteUndGebiete"
        Me.chkExportLockStatusOrteUndGebiete.Properties.Caption = "Änderungsschutz für &Orte und Gebiete exportieren"
        Me.chkExportLockStatusOrteUndGebiete.Size = New System.Drawing.Size(616, 20)
        Me.chkExportLockStatusOrteUndGebiete.StyleController = Me.lcLockStatus
        Me.chkExportLockStatusOrteUndGebiete.TabIndex = 1
        '
        'chkExportLockStatusBeobachter
        '
        Me.chkExportLockStatusBeobachter.AccessibleDescription = "Übernimmt den Änderungsschutz der Beobachter."
        Me.chkExportLockStatusBeobachter.AccessibleName = "Änderungsschutz für Beobachter exportieren"
        Me.chkExportLockStatusBeobachter.Location = New System.Drawing.Point(26, 88)
        Me.chkExportLockStatusBeobachter.Name = "chkExportLockStatusBeobachter"
        Me.chkExportLockStatusBeobachter.Properties.Caption = "Änderungsschutz für Beobac&hter exportieren"
        Me.chkExportLockStatusBeobachter.Size = New System.Drawing.Size(616, 20)
        Me.chkExportLockStatusBeobachter.StyleController = Me.lcLockStatus
        Me.chkExportLockStatusBeobachter.TabIndex = 2
        '
        'chkExportLockStatusHerkunft
        '
        Me.chkExportLockStatusHerkunft.AccessibleDescription = "Übernimmt den Änderungsschutz der Herkünfte."
        Me.chkExportLockStatusHerkunft.AccessibleName = "Änderungsschutz für Herkünfte exportieren"
        Me.chkExportLockStatusHerkunft.Location = New System.Drawing.Point(26, 113)
        Me.chkExportLockStatusHerkunft.Name = "chkExportLockStatusHerkunft"
        Me.chkExportLockStatusHerkunft.Properties.Caption = "Änderungsschutz für &Herkünfte exportieren"
        Me.chkExportLockStatusHerkunft.Size = New System.Drawing.Size(616, 20)
        Me.chkExportLockStatusHerkunft.StyleController = Me.lcLockStatus
        Me.chkExportLockStatusHerkunft.TabIndex = 3
        '
        'rootLockStatus
        '
        Me.rootLockStatus.GroupBordersVisible = False
        Me.rootLockStatus.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpLockStatus})
        Me.rootLockStatus.Name = "rootLockStatus"
        Me.rootLockStatus.Size = New System.Drawing.Size(666, 353)
        Me.rootLockStatus.TextVisible = False
        '
        'grpLockStatus
        '
        Me.grpLockStatus.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemLockBeobachtungen, Me.itemLockOrteUndGebiete, Me.itemLockBeobachter, Me.itemLockHerkunft, Me.leerLockStatus})
        Me.grpLockStatus.Location = New System.Drawing.Point(0, 0)
        Me.grpLockStatus.Name = "grpLockStatus"
        Me.grpLockStatus.Size = New System.Drawing.Size(646, 333)
        Me.grpLockStatus.Text = "Änderungsschutz"
        '
        'itemLockBeobachtungen
        '
        Me.itemLockBeobachtungen.Control = Me.chkExportLockStatusBeobachtungen
        Me.itemLockBeobachtungen.Location = New System.Drawing.Point(0, 0)
        Me.itemLockBeobachtungen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLockBeobachtungen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLockBeobachtungen.Name = "itemLockBeobachtungen"
        Me.itemLockBeobachtungen.Size = New System.Drawing.Size(622, 25)
        Me.itemLockBeobachtungen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLockBeobachtungen.TextVisible = False
        '
        'itemLockOrteUndGebiete
        '
        Me.itemLockOrteUndGebiete.Control = Me.chkExportLockStatusOrteUndGebiete
        Me.itemLockOrteUndGebiete.Location = New System.Drawing.Point(0, 25)
        Me.itemLockOrteUndGebiete.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLockOrteUndGebiete.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLockOrteUndGebiete.Name = "itemLockOrteUndGebiete"
        Me.itemLockOrteUndGebiete.Size = New System.Drawing.Size(622, 25)
        Me.itemLockOrteUndGebiete.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLockOrteUndGebiete.TextVisible = False
        '
        'itemLockBeobachter
        '
        Me.itemLockBeobachter.Control = Me.chkExportLockStatusBeobachter
        Me.itemLockBeobachter.Location = New System.Drawing.Point(0, 50)
        Me.itemLockBeobachter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLockBeobachter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLockBeobachter.Name = "itemLockBeobachter"
        Me.itemLockBeobachter.Size = New System.Drawing.Size(622, 25)
        Me.itemLockBeobachter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLockBeobachter.TextVisible = False
        '
        'itemLockHerkunft
        '
        Me.itemLockHerkunft.Control = Me.chkExportLockStatusHerkunft
        Me.itemLockHerkunft.Location = New System.Drawing.Point(0, 75)
        Me.itemLockHerkunft.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLockHerkunft.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLockHerkunft.Name = "itemLockHerkunft"
        Me.itemLockHerkunft.Size = New System.Drawing.Size(622, 25)
        Me.itemLockHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLockHerkunft.TextVisible = False
        '
        'leerLockStatus
        '
        Me.leerLockStatus.AllowHotTrack = False
        Me.leerLockStatus.Location = New System.Drawing.Point(0, 100)
        Me.leerLockStatus.Name = "leerLockStatus"
        Me.leerLockStatus.Size = New System.Drawing.Size(622, 208)
        '
        'frmAssiExportMBCS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 520)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportMBCS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export als MultiBaseCS Datenbank"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Datasource.ResumeLayout(False)
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatasource.ResumeLayout(False)
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optNoData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Filename.ResumeLayout(False)
        CType(Me.lcFilename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFilename.ResumeLayout(False)
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMBS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optXML.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportDocuments_Files.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddWorkerItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMBS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemXML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportDocumentsFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAddWorkerItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerFilename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_OnlineData.ResumeLayout(False)
        CType(Me.lcOnlineData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcOnlineData.ResumeLayout(False)
        CType(Me.txtStorageUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStorageEMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStoragePassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStorageDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDocuments_FilesOnline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootOnlineData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOnlineData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStorageUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStorageEMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStoragePassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStorageDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportDocumentsFilesOnline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDocumentsFilesOnline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerOnlineData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties.ResumeLayout(False)
        CType(Me.lcProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcProperties.ResumeLayout(False)
        CType(Me.chkNoIntern.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportBehoerdenintern.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportDeleted.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportKorrekturElemente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpExportoptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoIntern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportBehoerdenintern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportDeleted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportKorrekturElemente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_RemoveItems.ResumeLayout(False)
        CType(Me.lcRemoveItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcRemoveItems.ResumeLayout(False)
        CType(Me.chkRemoveItems_Beobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemoveItems_Bestimmer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemoveItems_Ortsbezeichnung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemoveItems_Bemerkung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstRemoveZusatzfelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootRemoveItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRemoveItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRemoveBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRemoveBestimmer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRemoveOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRemoveBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRemoveZusatzfelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRemoveZusatzfelder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MasterData.ResumeLayout(False)
        CType(Me.lcMasterData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMasterData.ResumeLayout(False)
        CType(Me.chkMasterDataBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMasterDataHerkunft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMasterDataSammlung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMasterDataAtlas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMasterDataOrte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMasterDataRegionen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMasterDataLiteratur.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportDeletedMasterdata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootMasterData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMasterData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMasterDataBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMasterDataHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMasterDataSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMasterDataAtlas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMasterDataOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMasterDataRegionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMasterDataLiteratur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportDeletedMasterdata, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerMasterData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_FFHDaten.ResumeLayout(False)
        CType(Me.lcFFHDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFFHDaten.ResumeLayout(False)
        CType(Me.chkExportFFHData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportFFHSelectedOrte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportFFHBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFFHZeitraum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFFHZeitraumVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFFHZeitraumBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFFHBundesland.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFFHArten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFFHLRT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFFHDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFFHDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportFFHData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportFFHSelectedOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportFFHBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpZeitraumZeile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHZeitraum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHZeitraumVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHZeitraumBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBundeslandZeile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerFFHDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_FFHDaten_Arten.ResumeLayout(False)
        CType(Me.lcFFHArten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFFHArten.ResumeLayout(False)
        CType(Me.lstFFHArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFFHArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFFHArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHArtenListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_FFHDaten_LRT.ResumeLayout(False)
        CType(Me.lcFFHLRT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFFHLRT.ResumeLayout(False)
        CType(Me.lstFFHLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFFHLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFFHLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHLRTListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_LockStatus.ResumeLayout(False)
        CType(Me.lcLockStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcLockStatus.ResumeLayout(False)
        CType(Me.chkExportLockStatusBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportLockStatusOrteUndGebiete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportLockStatusBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportLockStatusHerkunft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootLockStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLockStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLockBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLockOrteUndGebiete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLockBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLockHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerLockStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
