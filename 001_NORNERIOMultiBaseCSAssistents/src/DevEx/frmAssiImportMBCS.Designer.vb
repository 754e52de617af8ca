Namespace DevEx
Partial Class frmAssiImportMBCS
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiImportMBCS))
        Dim ButtonImageOptions1 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions2 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions3 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions4 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions5 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions6 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions7 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions8 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions9 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions10 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_MBCS_Storage = New DevExpress.XtraWizard.WizardPage()
        Me.lcStorage = New DevExpress.XtraLayout.LayoutControl()
        Me.txt_ID_Storage = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txt_Storage_Password = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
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
        Me.Page_ImportFilter = New DevExpress.XtraWizard.WizardPage()
        Me.lcImportFilter = New DevExpress.XtraLayout.LayoutControl()
        Me.cboFilter_ID_AddIn = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboFilter_GUID_Herkunft = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboFilter_ID_Qualitaet = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtFilter_SQL = New DevExpress.XtraEditors.MemoEdit()
        Me.lblFilter_Datensaetze_Anzahl = New DevExpress.XtraEditors.LabelControl()
        Me.cmdFilterReset = New DevExpress.XtraEditors.SimpleButton()
        Me.rootImportFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpImportFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFilterAddIn = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFilterHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFilterQualitaet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFilterSQL = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpFilterFuss = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFilterAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFilterReset = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_MasterData = New DevExpress.XtraWizard.WizardPage()
        Me.lcMasterData = New DevExpress.XtraLayout.LayoutControl()
        Me.chkAllBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAllHerkunft = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAllSammlung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAllAtlas = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAllOrte = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAllRegionen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAllLiteratur = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDisableNewOrte = New DevExpress.XtraEditors.CheckEdit()
        Me.rootMasterData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpMasterData = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemAllBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAllHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAllSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAllAtlas = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAllOrte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAllRegionen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAllLiteratur = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpNeueOrte = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDisableNewOrte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_ImportProperties = New DevExpress.XtraWizard.WizardPage()
        Me.lcImportProperties = New DevExpress.XtraLayout.LayoutControl()
        Me.chkChangedBeobachtungen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNewDetails = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedDetails = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDeleteDetails = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedGUIDHerkunft = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedOrte = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNewOrtsdetails = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedOrtsdetails = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDeleteOrtsdetails = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedRegionen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedAufnahmen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedHerkunft = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedAtlas = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedSammlung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedLiteratur = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedFFHBewertung = New DevExpress.XtraEditors.CheckEdit()
        Me.rootImportProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpAenderungen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemChangedBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpDetailsStufe2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemNewDetails = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedDetails = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpDetailsStufe3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDeleteDetails = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpHerkunftStufe2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemChangedGUIDHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedOrte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpOrtsdetailsStufe2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemNewOrtsdetails = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedOrtsdetails = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpOrtsdetailsStufe3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDeleteOrtsdetails = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedRegionen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedAufnahmen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedAtlas = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedLiteratur = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedFFHBewertung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_ChangedMode = New DevExpress.XtraWizard.WizardPage()
        Me.lcChangedMode = New DevExpress.XtraLayout.LayoutControl()
        Me.optChangedAll = New DevExpress.XtraEditors.CheckEdit()
        Me.optChangedNewer = New DevExpress.XtraEditors.CheckEdit()
        Me.lblChangedMode = New DevExpress.XtraEditors.LabelControl()
        Me.rootChangedMode = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpChangedMode = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemChangedAll = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedNewer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedModeText = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerChangedMode = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_FFHDaten = New DevExpress.XtraWizard.WizardPage()
        Me.lcFFHDaten = New DevExpress.XtraLayout.LayoutControl()
        Me.chkImportFFHData = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFFHZeitraum = New DevExpress.XtraEditors.CheckEdit()
        Me.cboFFHZeitraumVon = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboFFHZeitraumBis = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.chkFFHArten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFFHLRT = New DevExpress.XtraEditors.CheckEdit()
        Me.rootFFHDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFFHDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemImportFFHData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpZeitraumZeile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFFHZeitraum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFFHZeitraumVon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFFHZeitraumBis = New DevExpress.XtraLayout.LayoutControlItem()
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
        Me.Page_ExtendedProperties = New DevExpress.XtraWizard.WizardPage()
        Me.lcExtended = New DevExpress.XtraLayout.LayoutControl()
        Me.chkImportDeleted = New DevExpress.XtraEditors.CheckEdit()
        Me.lblDeleted = New DevExpress.XtraEditors.LabelControl()
        Me.chkSetFlagSyncToTrue = New DevExpress.XtraEditors.CheckEdit()
        Me.lblSetFlagSyncToTrue = New DevExpress.XtraEditors.LabelControl()
        Me.chkCheckTargetDBEmpty = New DevExpress.XtraEditors.CheckEdit()
        Me.lblCheckTargetDBEmpty = New DevExpress.XtraEditors.LabelControl()
        Me.chkAddWorkerItem = New DevExpress.XtraEditors.CheckEdit()
        Me.lblAddWorkerItem = New DevExpress.XtraEditors.LabelControl()
        Me.rootExtended = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpExtended = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemImportDeleted = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDeletedText = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSetFlagSyncToTrue = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSetFlagSyncText = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCheckTargetDBEmpty = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCheckTargetText = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAddWorkerItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAddWorkerText = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerExtended = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_MBCS_Storage.SuspendLayout()
        CType(Me.lcStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcStorage.SuspendLayout()
        CType(Me.txt_ID_Storage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Storage_Password, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Page_ImportFilter.SuspendLayout()
        CType(Me.lcImportFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcImportFilter.SuspendLayout()
        CType(Me.cboFilter_ID_AddIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFilter_GUID_Herkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFilter_ID_Qualitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilter_SQL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootImportFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpImportFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilterAddIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilterHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilterQualitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilterSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFilterFuss, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilterAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilterReset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MasterData.SuspendLayout()
        CType(Me.lcMasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMasterData.SuspendLayout()
        CType(Me.chkAllBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllHerkunft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllSammlung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllAtlas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllOrte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllRegionen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllLiteratur.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisableNewOrte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootMasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAllBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAllHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAllSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAllAtlas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAllOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAllRegionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAllLiteratur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpNeueOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDisableNewOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ImportProperties.SuspendLayout()
        CType(Me.lcImportProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcImportProperties.SuspendLayout()
        CType(Me.chkChangedBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNewDetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedDetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDeleteDetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedGUIDHerkunft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedOrte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNewOrtsdetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedOrtsdetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDeleteOrtsdetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedRegionen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedAufnahmen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedHerkunft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedAtlas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedSammlung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedLiteratur.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedFFHBewertung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootImportProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAenderungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDetailsStufe2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNewDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDetailsStufe3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDeleteDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpHerkunftStufe2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedGUIDHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOrtsdetailsStufe2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNewOrtsdetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedOrtsdetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOrtsdetailsStufe3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDeleteOrtsdetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedRegionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedAufnahmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedAtlas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedLiteratur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedFFHBewertung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ChangedMode.SuspendLayout()
        CType(Me.lcChangedMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcChangedMode.SuspendLayout()
        CType(Me.optChangedAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optChangedNewer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootChangedMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpChangedMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedNewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedModeText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerChangedMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_FFHDaten.SuspendLayout()
        CType(Me.lcFFHDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFFHDaten.SuspendLayout()
        CType(Me.chkImportFFHData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFFHZeitraum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFFHZeitraumVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFFHZeitraumBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFFHArten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFFHLRT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFFHDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFFHDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemImportFFHData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpZeitraumZeile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHZeitraum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHZeitraumVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHZeitraumBis, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Page_ExtendedProperties.SuspendLayout()
        CType(Me.lcExtended, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcExtended.SuspendLayout()
        CType(Me.chkImportDeleted.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSetFlagSyncToTrue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckTargetDBEmpty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddWorkerItem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootExtended, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpExtended, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemImportDeleted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDeletedText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSetFlagSyncToTrue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSetFlagSyncText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckTargetDBEmpty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckTargetText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAddWorkerItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAddWorkerText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerExtended, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.Controls.Add(Me.Page_MBCS_Storage)
        Me.WizardControl.Controls.Add(Me.Page_ImportDataBaseProperties)
        Me.WizardControl.Controls.Add(Me.Page_ImportFilter)
        Me.WizardControl.Controls.Add(Me.Page_MasterData)
        Me.WizardControl.Controls.Add(Me.Page_ImportProperties)
        Me.WizardControl.Controls.Add(Me.Page_ChangedMode)
        Me.WizardControl.Controls.Add(Me.Page_FFHDaten)
        Me.WizardControl.Controls.Add(Me.Page_FFHDaten_Arten)
        Me.WizardControl.Controls.Add(Me.Page_FFHDaten_LRT)
        Me.WizardControl.Controls.Add(Me.Page_ExtendedProperties)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_MBCS_Storage, Me.Page_ImportDataBaseProperties, Me.Page_ImportFilter, Me.Page_MasterData, Me.Page_ImportProperties, Me.Page_ChangedMode, Me.Page_FFHDaten, Me.Page_FFHDaten_Arten, Me.Page_FFHDaten_LRT, Me.Page_ExtendedProperties})
        Me.WizardControl.Size = New System.Drawing.Size(700, 520)
        Me.WizardControl.TabIndex = 0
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
        Me.txt_ID_Storage.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txt_ID_Storage.AllowedChars = ""
        Me.txt_ID_Storage.Location = New System.Drawing.Point(139, 38)
        Me.txt_ID_Storage.MaxLength = 0
        Me.txt_ID_Storage.Name = "txt_ID_Storage"
        Me.txt_ID_Storage.SelectOnFocus = True
        Me.txt_ID_Storage.Size = New System.Drawing.Size(503, 21)
        Me.txt_ID_Storage.TabIndex = 0
        Me.txt_ID_Storage.Value = ""
        '
        'txt_Storage_Password
        '
        Me.txt_Storage_Password.AccessibleDescription = "Kennwort des MultiBaseCS Online-Speichers, sofern eines vergeben ist."
        Me.txt_Storage_Password.AccessibleName = "Kennwort (optional)"
        Me.txt_Storage_Password.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txt_Storage_Password.Location = New System.Drawing.Point(139, 63)
        Me.txt_Storage_Password.Name = "txt_Storage_Password"
        Me.txt_Storage_Password.Size = New System.Drawing.Size(503, 21)
        Me.txt_Storage_Password.TabIndex = 1
        Me.txt_Storage_Password.Value = ""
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
        Me.Page_ImportDataBaseProperties.DescriptionText = "Übersicht über die Importdatenbank."
        Me.Page_ImportDataBaseProperties.Name = "Page_ImportDataBaseProperties"
        Me.Page_ImportDataBaseProperties.Size = New System.Drawing.Size(666, 353)
        Me.Page_ImportDataBaseProperties.Text = "Importdatenbank"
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
        Me.GridGrouping.AccessibleDescription = "Eigenschaften der Importdatenbank."
        Me.GridGrouping.AccessibleName = "Eigenschaften"
        Me.GridGrouping.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.GridGrouping.AllowDropDBFFiles = False
        Me.GridGrouping.AllowUserEditColumnPositions = True
        Me.GridGrouping.AllowUserResizeColumns = True
        Me.GridGrouping.AllowUserResizeRows = True
        Me.GridGrouping.ColumnMinWidth = 80
        Me.GridGrouping.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.Simple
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
        Me.GridGrouping.IsUseInternColumnRemove = False
        Me.GridGrouping.IsUseInternColumnSelection = False
        Me.GridGrouping.MaxRowsFilterBar = 50000
        Me.GridGrouping.MultiSelect = True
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
        Me.grpDBProperties.Text = "Eigenschaften der Importdatenbank"
        '
        'itemGridGrouping
        '
        Me.itemGridGrouping.Control = Me.GridGrouping
        Me.itemGridGrouping.Location = New System.Drawing.Point(0, 0)
        Me.itemGridGrouping.Name = "itemGridGrouping"
        Me.itemGridGrouping.Size = New System.Drawing.Size(622, 308)
        Me.itemGridGrouping.TextVisible = False
        '
        'Page_ImportFilter
        '
        Me.Page_ImportFilter.Controls.Add(Me.lcImportFilter)
        Me.Page_ImportFilter.DescriptionText = "Legen Sie einen Filter für die zu importierenden Daten fest."
        Me.Page_ImportFilter.Name = "Page_ImportFilter"
        Me.Page_ImportFilter.Size = New System.Drawing.Size(666, 353)
        Me.Page_ImportFilter.Text = "Importfilter"
        '
        'lcImportFilter
        '
        Me.lcImportFilter.Controls.Add(Me.cboFilter_ID_AddIn)
        Me.lcImportFilter.Controls.Add(Me.cboFilter_GUID_Herkunft)
        Me.lcImportFilter.Controls.Add(Me.cboFilter_ID_Qualitaet)
        Me.lcImportFilter.Controls.Add(Me.txtFilter_SQL)
        Me.lcImportFilter.Controls.Add(Me.lblFilter_Datensaetze_Anzahl)
        Me.lcImportFilter.Controls.Add(Me.cmdFilterReset)
        Me.lcImportFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcImportFilter.Location = New System.Drawing.Point(0, 0)
        Me.lcImportFilter.Name = "lcImportFilter"
        Me.lcImportFilter.Root = Me.rootImportFilter
        Me.lcImportFilter.Size = New System.Drawing.Size(666, 353)
        Me.lcImportFilter.TabIndex = 0
        Me.lcImportFilter.Text = "lcImportFilter"
        '
        'cboFilter_ID_AddIn
        '
        Me.cboFilter_ID_AddIn.AccessibleDescription = "Erweiterung, auf welche der Import beschränkt wird."
        Me.cboFilter_ID_AddIn.AccessibleName = "Erweiterung"
        Me.cboFilter_ID_AddIn.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboFilter_ID_AddIn.IsButtonVisible = False
        Me.cboFilter_ID_AddIn.Location = New System.Drawing.Point(139, 38)
        Me.cboFilter_ID_AddIn.Name = "cboFilter_ID_AddIn"
        Me.cboFilter_ID_AddIn.Size = New System.Drawing.Size(503, 21)
        Me.cboFilter_ID_AddIn.TabIndex = 0
        Me.cboFilter_ID_AddIn.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboFilter_ID_AddIn.Value = ""
        '
        'cboFilter_GUID_Herkunft
        '
        Me.cboFilter_GUID_Herkunft.AccessibleDescription = "Herkunft, auf welche der Import beschränkt wird."
        Me.cboFilter_GUID_Herkunft.AccessibleName = "Herkunft"
        Me.cboFilter_GUID_Herkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboFilter_GUID_Herkunft.IsButtonVisible = False
        Me.cboFilter_GUID_Herkunft.Location = New System.Drawing.Point(139, 63)
        Me.cboFilter_GUID_Herkunft.Name = "cboFilter_GUID_Herkunft"
        Me.cboFilter_GUID_Herkunft.Size = New System.Drawing.Size(503, 21)
        Me.cboFilter_GUID_Herkunft.TabIndex = 1
        Me.cboFilter_GUID_Herkunft.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboFilter_GUID_Herkunft.Value = ""
        '
        'cboFilter_ID_Qualitaet
        '
        Me.cboFilter_ID_Qualitaet.AccessibleDescription = "Qualität, auf welche der Import beschränkt wird."
        Me.cboFilter_ID_Qualitaet.AccessibleName = "Qualität"
        Me.cboFilter_ID_Qualitaet.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboFilter_ID_Qualitaet.IsButtonVisible = False
        Me.cboFilter_ID_Qualitaet.Location = New System.Drawing.Point(139, 88)
        Me.cboFilter_ID_Qualitaet.Name = "cboFilter_ID_Qualitaet"
        Me.cboFilter_ID_Qualitaet.Size = New System.Drawing.Size(503, 21)
        Me.cboFilter_ID_Qualitaet.TabIndex = 2
        Me.cboFilter_ID_Qualitaet.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboFilter_ID_Qualitaet.Value = ""
        '
        'txtFilter_SQL
        '
        Me.txtFilter_SQL.AccessibleDescription = "Zusätzliche Bedingung als SQL-Ausdruck."
        Me.txtFilter_SQL.AccessibleName = "SQL-Filter"
        Me.txtFilter_SQL.Location = New System.Drawing.Point(139, 113)
        Me.txtFilter_SQL.Name = "txtFilter_SQL"
        Me.txtFilter_SQL.Size = New System.Drawing.Size(503, 100)
        Me.txtFilter_SQL.StyleController = Me.lcImportFilter
        Me.txtFilter_SQL.TabIndex = 3
        '
        'lblFilter_Datensaetze_Anzahl
        '
        Me.lblFilter_Datensaetze_Anzahl.AccessibleDescription = "Anzahl der Beobachtungen, die der Filter liefert."
        Me.lblFilter_Datensaetze_Anzahl.AccessibleName = "Anzahl Beobachtungen"
        Me.lblFilter_Datensaetze_Anzahl.Location = New System.Drawing.Point(139, 222)
        Me.lblFilter_Datensaetze_Anzahl.Name = "lblFilter_Datensaetze_Anzahl"
        Me.lblFilter_Datensaetze_Anzahl.Size = New System.Drawing.Size(6, 13)
        Me.lblFilter_Datensaetze_Anzahl.StyleController = Me.lcImportFilter
        Me.lblFilter_Datensaetze_Anzahl.TabIndex = 4
        Me.lblFilter_Datensaetze_Anzahl.Text = "0"
        '
        'cmdFilterReset
        '
        Me.cmdFilterReset.AccessibleDescription = "Setzt den Filter zurück."
        Me.cmdFilterReset.AccessibleName = "Filter zurücksetzen"
        Me.cmdFilterReset.Location = New System.Drawing.Point(596, 217)
        Me.cmdFilterReset.Name = "cmdFilterReset"
        Me.cmdFilterReset.Size = New System.Drawing.Size(26, 26)
        Me.cmdFilterReset.StyleController = Me.lcImportFilter
        Me.cmdFilterReset.TabIndex = 5
        '
        'rootImportFilter
        '
        Me.rootImportFilter.GroupBordersVisible = False
        Me.rootImportFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpImportFilter})
        Me.rootImportFilter.Name = "rootImportFilter"
        Me.rootImportFilter.Size = New System.Drawing.Size(666, 353)
        Me.rootImportFilter.TextVisible = False
        '
        'grpImportFilter
        '
        Me.grpImportFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilterAddIn, Me.itemFilterHerkunft, Me.itemFilterQualitaet, Me.itemFilterSQL, Me.grpFilterFuss})
        Me.grpImportFilter.Location = New System.Drawing.Point(0, 0)
        Me.grpImportFilter.Name = "grpImportFilter"
        Me.grpImportFilter.Size = New System.Drawing.Size(646, 333)
        Me.grpImportFilter.Text = "Importfilter festlegen"
        '
        'itemFilterAddIn
        '
        Me.itemFilterAddIn.Control = Me.cboFilter_ID_AddIn
        Me.itemFilterAddIn.Location = New System.Drawing.Point(0, 0)
        Me.itemFilterAddIn.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFilterAddIn.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFilterAddIn.Name = "itemFilterAddIn"
        Me.itemFilterAddIn.Size = New System.Drawing.Size(622, 25)
        Me.itemFilterAddIn.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFilterAddIn.Text = "&Erweiterung"
        '
        'itemFilterHerkunft
        '
        Me.itemFilterHerkunft.Control = Me.cboFilter_GUID_Herkunft
        Me.itemFilterHerkunft.Location = New System.Drawing.Point(0, 25)
        Me.itemFilterHerkunft.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFilterHerkunft.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFilterHerkunft.Name = "itemFilterHerkunft"
        Me.itemFilterHerkunft.Size = New System.Drawing.Size(622, 25)
        Me.itemFilterHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFilterHerkunft.Text = "&Herkunft"
        '
        'itemFilterQualitaet
        '
        Me.itemFilterQualitaet.Control = Me.cboFilter_ID_Qualitaet
        Me.itemFilterQualitaet.Location = New System.Drawing.Point(0, 50)
        Me.itemFilterQualitaet.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFilterQualitaet.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFilterQualitaet.Name = "itemFilterQualitaet"
        Me.itemFilterQualitaet.Size = New System.Drawing.Size(622, 25)
        Me.itemFilterQualitaet.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFilterQualitaet.Text = "&Qualität"
        '
        'itemFilterSQL
        '
        Me.itemFilterSQL.Control = Me.txtFilter_SQL
        Me.itemFilterSQL.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemFilterSQL.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.itemFilterSQL.Location = New System.Drawing.Point(0, 75)
        Me.itemFilterSQL.MinSize = New System.Drawing.Size(54, 40)
        Me.itemFilterSQL.Name = "itemFilterSQL"
        Me.itemFilterSQL.Size = New System.Drawing.Size(622, 104)
        Me.itemFilterSQL.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFilterSQL.Text = "&SQL-Filter"
        '
        'grpFilterFuss
        '
        Me.grpFilterFuss.GroupBordersVisible = False
        Me.grpFilterFuss.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilterAnzahl, Me.itemFilterReset})
        Me.grpFilterFuss.Location = New System.Drawing.Point(0, 179)
        Me.grpFilterFuss.Name = "grpFilterFuss"
        Me.grpFilterFuss.Size = New System.Drawing.Size(622, 129)
        Me.grpFilterFuss.TextVisible = False
        '
        'itemFilterAnzahl
        '
        Me.itemFilterAnzahl.Control = Me.lblFilter_Datensaetze_Anzahl
        Me.itemFilterAnzahl.Location = New System.Drawing.Point(0, 0)
        Me.itemFilterAnzahl.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFilterAnzahl.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFilterAnzahl.Name = "itemFilterAnzahl"
        Me.itemFilterAnzahl.Size = New System.Drawing.Size(570, 25)
        Me.itemFilterAnzahl.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFilterAnzahl.Text = "Anzahl Beobachtungen"
        '
        'itemFilterReset
        '
        Me.itemFilterReset.Control = Me.cmdFilterReset
        Me.itemFilterReset.Location = New System.Drawing.Point(570, 0)
        Me.itemFilterReset.MaxSize = New System.Drawing.Size(30, 30)
        Me.itemFilterReset.MinSize = New System.Drawing.Size(30, 30)
        Me.itemFilterReset.Name = "itemFilterReset"
        Me.itemFilterReset.Size = New System.Drawing.Size(30, 30)
        Me.itemFilterReset.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFilterReset.TextVisible = False
        '
        'Page_MasterData
        '
        Me.Page_MasterData.Controls.Add(Me.lcMasterData)
        Me.Page_MasterData.DescriptionText = "Legen Sie den Umfang der zu importierenden Stammdaten fest."
        Me.Page_MasterData.Name = "Page_MasterData"
        Me.Page_MasterData.Size = New System.Drawing.Size(666, 353)
        Me.Page_MasterData.Text = "Stammdaten"
        '
        'lcMasterData
        '
        Me.lcMasterData.Controls.Add(Me.chkAllBeobachter)
        Me.lcMasterData.Controls.Add(Me.chkAllHerkunft)
        Me.lcMasterData.Controls.Add(Me.chkAllSammlung)
        Me.lcMasterData.Controls.Add(Me.chkAllAtlas)
        Me.lcMasterData.Controls.Add(Me.chkAllOrte)
        Me.lcMasterData.Controls.Add(Me.chkAllRegionen)
        Me.lcMasterData.Controls.Add(Me.chkAllLiteratur)
        Me.lcMasterData.Controls.Add(Me.chkDisableNewOrte)
        Me.lcMasterData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMasterData.Location = New System.Drawing.Point(0, 0)
        Me.lcMasterData.Name = "lcMasterData"
        Me.lcMasterData.Root = Me.rootMasterData
        Me.lcMasterData.Size = New System.Drawing.Size(666, 353)
        Me.lcMasterData.TabIndex = 0
        Me.lcMasterData.Text = "lcMasterData"
        '
        'chkAllBeobachter
        '
        Me.chkAllBeobachter.AccessibleDescription = "Übernimmt alle Beobachter aus der Quelldatei."
        Me.chkAllBeobachter.AccessibleName = "Alle enthaltenen Beobachter importieren"
        Me.chkAllBeobachter.Location = New System.Drawing.Point(26, 38)
        Me.chkAllBeobachter.Name = "chkAllBeobachter"
        Me.chkAllBeobachter.Properties.Caption = "Alle enthaltenen &Beobachter importieren"
        Me.chkAllBeobachter.Size = New System.Drawing.Size(616, 20)
        Me.chkAllBeobachter.StyleController = Me.lcMasterData
        Me.chkAllBeobachter.TabIndex = 0
        '
        'chkAllHerkunft
        '
        Me.chkAllHerkunft.AccessibleDescription = "Übernimmt alle Herkünfte aus der Quelldatei."
        Me.chkAllHerkunft.AccessibleName = "Alle enthaltenen Herkünfte importieren"
        Me.chkAllHerkunft.Location = New System.Drawing.Point(26, 63)
        Me.chkAllHerkunft.Name = "chkAllHerkunft"
        Me.chkAllHerkunft.Properties.Caption = "Alle enthaltenen &Herkünfte importieren"
        Me.chkAllHerkunft.Size = New System.Drawing.Size(616, 20)
        Me.chkAllHerkunft.StyleController = Me.lcMasterData
        Me.chkAllHerkunft.TabIndex = 1
        '
        'chkAllSammlung
        '
        Me.chkAllSammlung.AccessibleDescription = "Übernimmt alle Sammlungen aus der Quelldatei."
        Me.chkAllSammlung.AccessibleName = "Alle enthaltenen Sammlungen importieren"
        Me.chkAllSammlung.Location = New System.Drawing.Point(26, 88)
        Me.chkAllSammlung.Name = "chkAllSammlung"
        Me.chkAllSammlung.Properties.Caption = "Alle enthaltenen &Sammlungen importieren"
        Me.chkAllSammlung.Size = New System.Drawing.Size(616, 20)
        Me.chkAllSammlung.StyleController = Me.lcMasterData
        Me.chkAllSammlung.TabIndex = 2
        '
        'chkAllAtlas
        '
        Me.chkAllAtlas.AccessibleDescription = "Übernimmt alle Atlanten aus der Quelldatei."
        Me.chkAllAtlas.AccessibleName = "Alle enthaltenen Atlanten importieren"
        Me.chkAllAtlas.Location = New System.Drawing.Point(26, 113)
        Me.chkAllAtlas.Name = "chkAllAtlas"
        Me.chkAllAtlas.Properties.Caption = "Alle enthaltenen &Atlanten importieren"
        Me.chkAllAtlas.Size = New System.Drawing.Size(616, 20)
        Me.chkAllAtlas.StyleController = Me.lcMasterData
        Me.chkAllAtlas.TabIndex = 3
        '
        'chkAllOrte
        '
        Me.chkAllOrte.AccessibleDescription = "Übernimmt alle Orte und Gebiete aus der Quelldatei."
        Me.chkAllOrte.AccessibleName = "Alle enthaltenen Orte und Gebiete importieren"
        Me.chkAllOrte.Location = New System.Drawing.Point(26, 138)
        Me.chkAllOrte.Name = "chkAllOrte"
        Me.chkAllOrte.Properties.Caption = "Alle enthaltenen &Orte und Gebiete importieren"
        Me.chkAllOrte.Size = New System.Drawing.Size(616, 20)
        Me.chkAllOrte.StyleController = Me.lcMasterData
        Me.chkAllOrte.TabIndex = 4
        '
        'chkAllRegionen
        '
        Me.chkAllRegionen.AccessibleDescription = "Übernimmt alle räumlichen Einheiten aus der Quelldatei."
        Me.chkAllRegionen.AccessibleName = "Alle enthaltenen räumliche Einheiten importieren"
        Me.chkAllRegionen.Location = New System.Drawing.Point(26, 163)
        Me.chkAllRegionen.Name = "chkAllRegionen"
        Me.chkAllRegionen.Properties.Caption = "Alle enthaltenen &räumliche Einheiten importieren"
        Me.chkAllRegionen.Size = New System.Drawing.Size(616, 20)
        Me.chkAllRegionen.StyleController = Me.lcMasterData
        Me.chkAllRegionen.TabIndex = 5
        '
        'chkAllLiteratur
        '
        Me.chkAllLiteratur.AccessibleDescription = "Übernimmt alle Literaturangaben aus der Quelldatei."
        Me.chkAllLiteratur.AccessibleName = "Alle enthaltenen Literaturangaben importieren"
        Me.chkAllLiteratur.Location = New System.Drawing.Point(26, 188)
        Me.chkAllLiteratur.Name = "chkAllLiteratur"
        Me.chkAllLiteratur.Properties.Caption = "Alle enthaltenen &Literaturangaben importieren"
        Me.chkAllLiteratur.Size = New System.Drawing.Size(616, 20)
        Me.chkAllLiteratur.StyleController = Me.lcMasterData
        Me.chkAllLiteratur.TabIndex = 6
        '
        'chkDisableNewOrte
        '
        Me.chkDisableNewOrte.AccessibleDescription = "Blendet neu angelegte Orte in der Ortsliste aus."
        Me.chkDisableNewOrte.AccessibleName = "Neue Orte ausblenden"
        Me.chkDisableNewOrte.Location = New System.Drawing.Point(26, 263)
        Me.chkDisableNewOrte.Name = "chkDisableNewOrte"
        Me.chkDisableNewOrte.Properties.Caption = "Neue Orte aus&blenden"
        Me.chkDisableNewOrte.Size = New System.Drawing.Size(616, 20)
        Me.chkDisableNewOrte.StyleController = Me.lcMasterData
        Me.chkDisableNewOrte.TabIndex = 9
        '
        'rootMasterData
        '
        Me.rootMasterData.GroupBordersVisible = False
        Me.rootMasterData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpMasterData, Me.grpNeueOrte})
        Me.rootMasterData.Name = "rootMasterData"
        Me.rootMasterData.Size = New System.Drawing.Size(666, 353)
        Me.rootMasterData.TextVisible = False
        '
        'grpMasterData
        '
        Me.grpMasterData.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions9, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle auswählen", -1, True, Nothing, True, False, True, "CheckAllStammdaten", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions10, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle abwählen", -1, True, Nothing, True, False, True, "UncheckAllStammdaten", -1)})
        Me.grpMasterData.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpMasterData.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAllBeobachter, Me.itemAllHerkunft, Me.itemAllSammlung, Me.itemAllAtlas, Me.itemAllOrte, Me.itemAllRegionen, Me.itemAllLiteratur})
        Me.grpMasterData.Location = New System.Drawing.Point(0, 0)
        Me.grpMasterData.Name = "grpMasterData"
        Me.grpMasterData.Size = New System.Drawing.Size(646, 255)
        Me.grpMasterData.Text = "Importumfang von Stammdaten"
        '
        'itemAllBeobachter
        '
        Me.itemAllBeobachter.Control = Me.chkAllBeobachter
        Me.itemAllBeobachter.Location = New System.Drawing.Point(0, 0)
        Me.itemAllBeobachter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAllBeobachter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAllBeobachter.Name = "itemAllBeobachter"
        Me.itemAllBeobachter.Size = New System.Drawing.Size(622, 25)
        Me.itemAllBeobachter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAllBeobachter.TextVisible = False
        '
        'itemAllHerkunft
        '
        Me.itemAllHerkunft.Control = Me.chkAllHerkunft
        Me.itemAllHerkunft.Location = New System.Drawing.Point(0, 25)
        Me.itemAllHerkunft.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAllHerkunft.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAllHerkunft.Name = "itemAllHerkunft"
        Me.itemAllHerkunft.Size = New System.Drawing.Size(622, 25)
        Me.itemAllHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAllHerkunft.TextVisible = False
        '
        'itemAllSammlung
        '
        Me.itemAllSammlung.Control = Me.chkAllSammlung
        Me.itemAllSammlung.Location = New System.Drawing.Point(0, 50)
        Me.itemAllSammlung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAllSammlung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAllSammlung.Name = "itemAllSammlung"
        Me.itemAllSammlung.Size = New System.Drawing.Size(622, 25)
        Me.itemAllSammlung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAllSammlung.TextVisible = False
        '
        'itemAllAtlas
        '
        Me.itemAllAtlas.Control = Me.chkAllAtlas
        Me.itemAllAtlas.Location = New System.Drawing.Point(0, 75)
        Me.itemAllAtlas.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAllAtlas.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAllAtlas.Name = "itemAllAtlas"
        Me.itemAllAtlas.Size = New System.Drawing.Size(622, 25)
        Me.itemAllAtlas.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAllAtlas.TextVisible = False
        '
        'itemAllOrte
        '
        Me.itemAllOrte.Control = Me.chkAllOrte
        Me.itemAllOrte.Location = New System.Drawing.Point(0, 100)
        Me.itemAllOrte.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAllOrte.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAllOrte.Name = "itemAllOrte"
        Me.itemAllOrte.Size = New System.Drawing.Size(622, 25)
        Me.itemAllOrte.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAllOrte.TextVisible = False
        '
        'itemAllRegionen
        '
        Me.itemAllRegionen.Control = Me.chkAllRegionen
        Me.itemAllRegionen.Location = New System.Drawing.Point(0, 125)
        Me.itemAllRegionen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAllRegionen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAllRegionen.Name = "itemAllRegionen"
        Me.itemAllRegionen.Size = New System.Drawing.Size(622, 25)
        Me.itemAllRegionen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAllRegionen.TextVisible = False
        '
        'itemAllLiteratur
        '
        Me.itemAllLiteratur.Control = Me.chkAllLiteratur
        Me.itemAllLiteratur.Location = New System.Drawing.Point(0, 150)
        Me.itemAllLiteratur.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAllLiteratur.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAllLiteratur.Name = "itemAllLiteratur"
        Me.itemAllLiteratur.Size = New System.Drawing.Size(622, 25)
        Me.itemAllLiteratur.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAllLiteratur.TextVisible = False
        '
        'grpNeueOrte
        '
        Me.grpNeueOrte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDisableNewOrte})
        Me.grpNeueOrte.Location = New System.Drawing.Point(0, 255)
        Me.grpNeueOrte.Name = "grpNeueOrte"
        Me.grpNeueOrte.Size = New System.Drawing.Size(646, 78)
        Me.grpNeueOrte.Text = "Importverhalten bei neuen Orten"
        '
        'itemDisableNewOrte
        '
        Me.itemDisableNewOrte.Control = Me.chkDisableNewOrte
        Me.itemDisableNewOrte.Location = New System.Drawing.Point(0, 0)
        Me.itemDisableNewOrte.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemDisableNewOrte.MinSize = New System.Drawing.Size(54, 25)
        Me.itemDisableNewOrte.Name = "itemDisableNewOrte"
        Me.itemDisableNewOrte.Size = New System.Drawing.Size(622, 25)
        Me.itemDisableNewOrte.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDisableNewOrte.TextVisible = False
        '
        'Page_ImportProperties
        '
        Me.Page_ImportProperties.Controls.Add(Me.lcImportProperties)
        Me.Page_ImportProperties.DescriptionText = "Legen Sie fest, welche Änderungen übernommen werden."
        Me.Page_ImportProperties.Name = "Page_ImportProperties"
        Me.Page_ImportProperties.Size = New System.Drawing.Size(666, 353)
        Me.Page_ImportProperties.Text = "Änderungen"
        '
        'lcImportProperties
        '
        Me.lcImportProperties.Controls.Add(Me.chkChangedBeobachtungen)
        Me.lcImportProperties.Controls.Add(Me.chkNewDetails)
        Me.lcImportProperties.Controls.Add(Me.chkChangedDetails)
        Me.lcImportProperties.Controls.Add(Me.chkDeleteDetails)
        Me.lcImportProperties.Controls.Add(Me.chkChangedGUIDHerkunft)
        Me.lcImportProperties.Controls.Add(Me.chkChangedOrte)
        Me.lcImportProperties.Controls.Add(Me.chkNewOrtsdetails)
        Me.lcImportProperties.Controls.Add(Me.chkChangedOrtsdetails)
        Me.lcImportProperties.Controls.Add(Me.chkDeleteOrtsdetails)
        Me.lcImportProperties.Controls.Add(Me.chkChangedRegionen)
        Me.lcImportProperties.Controls.Add(Me.chkChangedAufnahmen)
        Me.lcImportProperties.Controls.Add(Me.chkChangedBeobachter)
        Me.lcImportProperties.Controls.Add(Me.chkChangedHerkunft)
        Me.lcImportProperties.Controls.Add(Me.chkChangedAtlas)
        Me.lcImportProperties.Controls.Add(Me.chkChangedSammlung)
        Me.lcImportProperties.Controls.Add(Me.chkChangedLiteratur)
        Me.lcImportProperties.Controls.Add(Me.chkChangedFFHBewertung)
        Me.lcImportProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcImportProperties.Location = New System.Drawing.Point(0, 0)
        Me.lcImportProperties.Name = "lcImportProperties"
        Me.lcImportProperties.Root = Me.rootImportProperties
        Me.lcImportProperties.Size = New System.Drawing.Size(666, 353)
        Me.lcImportProperties.TabIndex = 0
        Me.lcImportProperties.Text = "lcImportProperties"
        '
        'chkChangedBeobachtungen
        '
        Me.chkChangedBeobachtungen.AccessibleDescription = "Übernimmt geänderte Beobachtungen samt abhängigen Tabellen."
        Me.chkChangedBeobachtungen.AccessibleName = "Geänderte Beobachtungen"
        Me.chkChangedBeobachtungen.Location = New System.Drawing.Point(26, 38)
        Me.chkChangedBeobachtungen.Name = "chkChangedBeobachtungen"
        Me.chkChangedBeobachtungen.Properties.Caption = "Geänderte &Beobachtungen / Änderungen in abhängigen Tabellen (Weitere Felder, Deta" &
    "ils, Dokumentation)"
        Me.chkChangedBeobachtungen.Size = New System.Drawing.Size(616, 20)
        Me.chkChangedBeobachtungen.StyleController = Me.lcImportProperties
        Me.chkChangedBeobachtungen.TabIndex = 0
        '
        'chkNewDetails
        '
        Me.chkNewDetails.AccessibleDescription = "Übernimmt neu hinzugekommene Zusatzfelder."
        Me.chkNewDetails.AccessibleName = "Neue Zusatzfelder bei vorhandenen Beobachtungen übernehmen"
        Me.chkNewDetails.Location = New System.Drawing.Point(26, 63)
        Me.chkNewDetails.Name = "chkNewDetails"
        Me.chkNewDetails.Properties.Caption = "&Neue Zusatzfelder bei vorhandenen Beobachtungen übernehmen"
        Me.chkNewDetails.Size = New System.Drawing.Size(616, 20)
        Me.chkNewDetails.StyleController = Me.lcImportProperties
        Me.chkNewDetails.TabIndex = 1
        '
        'chkChangedDetails
        '
        Me.chkChangedDetails.AccessibleDescription = "Übernimmt geänderte Zusatzfelder."
        Me.chkChangedDetails.AccessibleName = "Geänderte Zusatzfelder bei vorhandenen Beobachtungen übernehmen"
        Me.chkChangedDetails.Location = New System.Drawing.Point(26, 88)
        Me.chkChangedDetails.Name = "chkChangedDetails"
        Me.chkChangedDetails.Properties.Caption = "Geänderte &Zusatzfelder bei vorhandenen Beobachtungen übernehmen"
        Me.chkChangedDetails.Size = New System.Drawing.Size(616, 20)
        Me.chkChangedDetails.StyleController = Me.lcImportProperties
        Me.chkChangedDetails.TabIndex = 2
        '
        'chkDeleteDetails
        '
        Me.chkDeleteDetails.AccessibleDescription = "Entfernt Zusatzfelder, die in der Quelle fehlen."
        Me.chkDeleteDetails.AccessibleName = "In der Quelle fehlende Zusatzfelder bei vorhandenen Beobachtungen entfernen"
        Me.chkDeleteDetails.Location = New System.Drawing.Point(26, 113)
        Me.chkDeleteDetails.Name = "chkDeleteDetails"
        Me.chkDeleteDetails.Properties.Caption = "In der Quelle fehlende Zusatzfelder bei vorhandenen Beobachtungen &entfernen"
        Me.chkDeleteDetails.Size = New System.Drawing.Size(616, 20)
        Me.chkDeleteDetails.StyleController = Me.lcImportProperties
        Me.chkDeleteDetails.TabIndex = 3
        '
        'chkChangedGUIDHerkunft
        '
        Me.chkChangedGUIDHerkunft.AccessibleDescription = "Übernimmt die geänderte Zuordnung zur Herkunft."
        Me.chkChangedGUIDHerkunft.AccessibleName = "Geänderte Herkunftszuordnung übernehmen"
        Me.chkChangedGUIDHerkunft.Location = New System.Drawing.Point(26, 138)
        Me.chkChangedGUIDHerkunft.Name = "chkChangedGUIDHerkunft"
        Me.chkChangedGUIDHerkunft.Properties.Caption = "Geänderte Herk&unftszuordnung übernehmen"
        Me.chkChangedGUIDHerkunft.Size = New System.Drawing.Size(616, 20)
        Me.chkChangedGUIDHerkunft.StyleController = Me.lcImportProperties
        Me.chkChangedGUIDHerkunft.TabIndex = 4
        '
        'chkChangedOrte
        '
        Me.chkChangedOrte.AccessibleDescription = "Übernimmt geänderte Orte samt abhängigen Tabellen."
        Me.chkChangedOrte.AccessibleName = "Geänderte Orte"
        Me.chkChangedOrte.Location = New System.Drawing.Point(26, 163)
        Me.chkChangedOrte.Name = "chkChangedOrte"
        Me.chkChangedOrte.Properties.Caption = "Geänderte &Orte / Änderungen in abhängigen Tabellen (Ortsdetails, Dokumentation, " &
    "usw.)"
        Me.chkChangedOrte.Size = New System.Drawing.Size(616, 20)
        Me.chkChangedOrte.StyleController = Me.lcImportProperties
        Me.chkChangedOrte.TabIndex = 5
        '
        'chkNewOrtsdetails
        '
        Me.chkNewOrtsdetails.AccessibleDescription = "Übernimmt neu hinzugekommene Ortsdetails."
        Me.chkNewOrtsdetails.AccessibleName = "Neue Ortsdetails bei vorhandenen Orten übernehmen"
        Me.chkNewOrtsdetails.Location = New System.Drawing.Point(26, 188)
        Me.chkNewOrtsdetails.Name = "chkNewOrtsdetails"
        Me.chkNewOrtsdetails.Properties.Caption = "Neue Ortsdetails bei vorhandenen Orten übernehmen"
        Me.chkNewOrtsdetails.Size = New System.Drawing.Size(616, 20)
        Me.chkNewOrtsdetails.StyleController = Me.lcImportProperties
        Me.chkNewOrtsdetails.TabIndex = 6
        '
        'chkChangedOrtsdetails
        '
        Me.chkChangedOrtsdetails.AccessibleDescription = "Übernimmt geänderte Ortsdetails."
        Me.chkChangedOrtsdetails.AccessibleName = "Geänderte Ortsdetails bei vorhandenen Orten übernehmen"
        Me.chkChangedOrtsdetails.Location = New System.Drawing.Point(26, 213)
        Me.chkChangedOrtsdetails.Name = "chkChangedOrtsdetails"
        Me.chkChangedOrtsdetails.Properties.Caption = "Geänderte Ortsdetails bei vorhandenen Orten übernehmen"
        Me.chkChangedOrtsdetails.Size = New System.Drawing.Size(616, 20)
        Me.chkChangedOrtsdetails.StyleController = Me.lcImportProperties
        Me.chkChangedOrtsdetails.TabIndex = 7
        '
        'chkDeleteOrtsdetails
        '
        Me.chkDeleteOrtsdetails.AccessibleDescription = "Entfernt Ortsdetails, die in der Quelle fehlen."
        Me.chkDeleteOrtsdetails.AccessibleName = "In der Quelle fehlende Ortsdetails bei vorhandenen Orten entfernen"
        Me.chkDeleteOrtsdetails.Location = New System.Drawing.Point(26, 238)
        Me.chkDeleteOrtsdetails.Name = "chkDeleteOrtsdetails"
        Me.chkDeleteOrtsdetails.Properties.Caption = "In der Quelle fehlende Ortsdetails bei vorhandenen Orten entfernen"
        Me.chkDeleteOrtsdetails.Size = New System.Drawing.Size(616, 20)
        Me.chkDeleteOrtsdetails.StyleController = Me.lcImportProperties
        Me.chkDeleteOrtsdetails.TabIndex = 8
        '
        'chkChangedRegionen
        '
        Me.chkChangedRegionen.AccessibleDescription = "Übernimmt geänderte räumliche Einheiten."
        Me.chkChangedRegionen.AccessibleName = "Geänderte räumliche Einheiten"
        Me.chkChangedRegionen.Location = New System.Drawing.Point(26, 263)
        Me.chkChangedRegionen.Name = "chkChangedRegionen"
        Me.chkChangedRegionen.Properties.Caption = "Geänderte &räumliche Einheiten"
        Me.chkChangedRegionen.Size = New System.Drawing.Size(616, 20)
        Me.chkChangedRegionen.StyleController = Me.lcImportProperties
        Me.chkChangedRegionen.TabIndex = 9
        '
        'chkChangedAufnahmen
        '
        Me.chkChangedAufnahmen.AccessibleDescription = "Übernimmt geänderte Aufnahmen."
        Me.chkChangedAufnahmen.AccessibleName = "Geänderte Aufnahmen"
        Me.chkChangedAufnahmen.Location = New System.Drawing.Point(26, 288)
        Me.chkChangedAufnahmen.Name = "chkChangedAufnahmen"
        Me.chkChangedAufnahmen.Properties.Caption = "Geänderte &Aufnahmen"
        Me.chkChangedAufnahmen.Size = New System.Drawing.Size(616, 20)
        Me.chkChangedAufnahmen.StyleController = Me.lcImportProperties
        Me.chkChangedAufnahmen.TabIndex = 10
        '
        'chkChangedBeobachter
        '
        Me.chkChangedBeobachter.AccessibleDescription = "Übernimmt geänderte Beobachter."
        Me.chkChangedBeobachter.AccessibleName = "Geänderte Beobachter"
        Me.chkChangedBeobachter.Location = New System.Drawing.Point(26, 313)
        Me.chkChangedBeobachter.Name = "chkChangedBeobachter"
        Me.chkChangedBeobachter.Properties.Caption = "Geänderte Beobac&hter"
        Me.chkChangedBeobachter.Size = New System.Drawing.Size(616, 20)
        Me.chkChangedBeobachter.StyleController = Me.lcImportProperties
        Me.chkChangedBeobachter.TabIndex = 11
        '
        'chkChangedHerkunft
        '
        Me.chkChangedHerkunft.AccessibleDescription = "Übernimmt geänderte Herkünfte."
        Me.chkChangedHerkunft.AccessibleName = "Geänderte Herkünfte"
        Me.chkChangedHerkunft.Location = New System.Drawing.Point(26, 338)
        Me.chkChangedHerkunft.Name = "chkChangedHerkunft"
        Me.chkChangedHerkunft.Properties.Caption = "Geänderte Her&künfte"
        Me.chkChangedHerkunft.Size = New System.Drawing.Size(616, 20)
        Me.chkChangedHerkunft.StyleController = Me.lcImportProperties
        Me.chkChangedHerkunft.TabIndex = 12
        '
        'chkChangedAtlas
        '
        Me.chkChangedAtlas.AccessibleDescription = "Übernimmt geänderte Atlanten."
        Me.chkChangedAtlas.AccessibleName = "Geänderte Atlanten"
        Me.chkChangedAtlas.Location = New System.Drawing.Point(26, 363)
        Me.chkChangedAtlas.Name = "chkChangedAtlas"
        Me.chkChangedAtlas.Properties.Caption = "Geänderte A&tlanten"
        Me.chkChangedAtlas.Size = New System.Drawing.Size(616, 20)
        Me.chkChangedAtlas.StyleController = Me.lcImportProperties
        Me.chkChangedAtlas.TabIndex = 13
        '
        'chkChangedSammlung
        '
        Me.chkChangedSammlung.AccessibleDescription = "Übernimmt geänderte Sammlungen."
        Me.chkChangedSammlung.AccessibleName = "Geänderte Sammlungen"
        Me.chkChangedSammlung.Location = New System.Drawing.Point(26, 388)
        Me.chkChangedSammlung.Name = "chkChangedSammlung"
        Me.chkChangedSammlung.Properties.Caption = "Geänderte &Sammlungen"
        Me.chkChangedSammlung.Size = New System.Drawing.Size(616, 20)
        Me.chkChangedSammlung.StyleController = Me.lcImportProperties
        Me.chkChangedSammlung.TabIndex = 14
        '
        'chkChangedLiteratur
        '
        Me.chkChangedLiteratur.AccessibleDescription = "Übernimmt geänderte Literaturangaben."
        Me.chkChangedLiteratur.AccessibleName = "Geänderte Literaturangaben"
        Me.chkChangedLiteratur.Location = New System.Drawing.Point(26, 413)
        Me.chkChangedLiteratur.Name = "chkChangedLiteratur"
        Me.chkChangedLiteratur.Properties.Caption = "Geänderte &Literaturangaben"
        Me.chkChangedLiteratur.Size = New System.Drawing.Size(616, 20)
        Me.chkChangedLiteratur.StyleController = Me.lcImportProperties
        Me.chkChangedLiteratur.TabIndex = 15
        '
        'chkChangedFFHBewertung
        '
        Me.chkChangedFFHBewertung.AccessibleDescription = "Übernimmt geänderte FFH-Bewertungen."
        Me.chkChangedFFHBewertung.AccessibleName = "Geänderte FFH-Bewertungen"
        Me.chkChangedFFHBewertung.Location = New System.Drawing.Point(26, 438)
        Me.chkChangedFFHBewertung.Name = "chkChangedFFHBewertung"
        Me.chkChangedFFHBewertung.Properties.Caption = "Geänderte &FFH-Bewertungen"
        Me.chkChangedFFHBewertung.Size = New System.Drawing.Size(616, 20)
        Me.chkChangedFFHBewertung.StyleController = Me.lcImportProperties
        Me.chkChangedFFHBewertung.TabIndex = 16
        '
        'rootImportProperties
        '
        Me.rootImportProperties.GroupBordersVisible = False
        Me.rootImportProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpAenderungen})
        Me.rootImportProperties.Name = "rootImportProperties"
        Me.rootImportProperties.Size = New System.Drawing.Size(666, 353)
        Me.rootImportProperties.TextVisible = False
        '
        'grpAenderungen
        '
        Me.grpAenderungen.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions7, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle auswählen", -1, True, Nothing, True, False, True, "CheckAllChanges", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions8, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle abwählen", -1, True, Nothing, True, False, True, "UncheckAllChanges", -1)})
        Me.grpAenderungen.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpAenderungen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemChangedBeobachtungen, Me.grpDetailsStufe2, Me.grpDetailsStufe3, Me.grpHerkunftStufe2, Me.itemChangedOrte, Me.grpOrtsdetailsStufe2, Me.grpOrtsdetailsStufe3, Me.itemChangedRegionen, Me.itemChangedAufnahmen, Me.itemChangedBeobachter, Me.itemChangedHerkunft, Me.itemChangedAtlas, Me.itemChangedSammlung, Me.itemChangedLiteratur, Me.itemChangedFFHBewertung})
        Me.grpAenderungen.Location = New System.Drawing.Point(0, 0)
        Me.grpAenderungen.Name = "grpAenderungen"
        Me.grpAenderungen.Size = New System.Drawing.Size(646, 333)
        Me.grpAenderungen.Text = "Änderungen importieren"
        '
        'itemChangedBeobachtungen
        '
        Me.itemChangedBeobachtungen.Control = Me.chkChangedBeobachtungen
        Me.itemChangedBeobachtungen.Location = New System.Drawing.Point(0, 0)
        Me.itemChangedBeobachtungen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedBeobachtungen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedBeobachtungen.Name = "itemChangedBeobachtungen"
        Me.itemChangedBeobachtungen.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedBeobachtungen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedBeobachtungen.TextVisible = False
        '
        'grpDetailsStufe2
        '
        Me.grpDetailsStufe2.GroupBordersVisible = False
        Me.grpDetailsStufe2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemNewDetails, Me.itemChangedDetails})
        Me.grpDetailsStufe2.Location = New System.Drawing.Point(0, 25)
        Me.grpDetailsStufe2.Name = "grpDetailsStufe2"
        Me.grpDetailsStufe2.Padding = New DevExpress.XtraLayout.Utils.Padding(16, 0, 0, 0)
        Me.grpDetailsStufe2.Size = New System.Drawing.Size(622, 50)
        Me.grpDetailsStufe2.TextVisible = False
        '
        'itemNewDetails
        '
        Me.itemNewDetails.Control = Me.chkNewDetails
        Me.itemNewDetails.Location = New System.Drawing.Point(0, 0)
        Me.itemNewDetails.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemNewDetails.MinSize = New System.Drawing.Size(54, 25)
        Me.itemNewDetails.Name = "itemNewDetails"
        Me.itemNewDetails.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 2, 2, 2)
        Me.itemNewDetails.Size = New System.Drawing.Size(622, 25)
        Me.itemNewDetails.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemNewDetails.TextVisible = False
        '
        'itemChangedDetails
        '
        Me.itemChangedDetails.Control = Me.chkChangedDetails
        Me.itemChangedDetails.Location = New System.Drawing.Point(0, 25)
        Me.itemChangedDetails.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedDetails.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedDetails.Name = "itemChangedDetails"
        Me.itemChangedDetails.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 2, 2, 2)
        Me.itemChangedDetails.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedDetails.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedDetails.TextVisible = False
        '
        'grpDetailsStufe3
        '
        Me.grpDetailsStufe3.GroupBordersVisible = False
        Me.grpDetailsStufe3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDeleteDetails})
        Me.grpDetailsStufe3.Location = New System.Drawing.Point(0, 75)
        Me.grpDetailsStufe3.Name = "grpDetailsStufe3"
        Me.grpDetailsStufe3.Padding = New DevExpress.XtraLayout.Utils.Padding(35, 0, 0, 0)
        Me.grpDetailsStufe3.Size = New System.Drawing.Size(622, 25)
        Me.grpDetailsStufe3.TextVisible = False
        '
        'itemDeleteDetails
        '
        Me.itemDeleteDetails.Control = Me.chkDeleteDetails
        Me.itemDeleteDetails.Location = New System.Drawing.Point(0, 0)
        Me.itemDeleteDetails.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemDeleteDetails.MinSize = New System.Drawing.Size(54, 25)
        Me.itemDeleteDetails.Name = "itemDeleteDetails"
        Me.itemDeleteDetails.Padding = New DevExpress.XtraLayout.Utils.Padding(38, 2, 2, 2)
        Me.itemDeleteDetails.Size = New System.Drawing.Size(622, 25)
        Me.itemDeleteDetails.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDeleteDetails.TextVisible = False
        '
        'grpHerkunftStufe2
        '
        Me.grpHerkunftStufe2.GroupBordersVisible = False
        Me.grpHerkunftStufe2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemChangedGUIDHerkunft})
        Me.grpHerkunftStufe2.Location = New System.Drawing.Point(0, 100)
        Me.grpHerkunftStufe2.Name = "grpHerkunftStufe2"
        Me.grpHerkunftStufe2.Padding = New DevExpress.XtraLayout.Utils.Padding(16, 0, 0, 0)
        Me.grpHerkunftStufe2.Size = New System.Drawing.Size(622, 25)
        Me.grpHerkunftStufe2.TextVisible = False
        '
        'itemChangedGUIDHerkunft
        '
        Me.itemChangedGUIDHerkunft.Control = Me.chkChangedGUIDHerkunft
        Me.itemChangedGUIDHerkunft.Location = New System.Drawing.Point(0, 0)
        Me.itemChangedGUIDHerkunft.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedGUIDHerkunft.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedGUIDHerkunft.Name = "itemChangedGUIDHerkunft"
        Me.itemChangedGUIDHerkunft.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 2, 2, 2)
        Me.itemChangedGUIDHerkunft.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedGUIDHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedGUIDHerkunft.TextVisible = False
        '
        'itemChangedOrte
        '
        Me.itemChangedOrte.Control = Me.chkChangedOrte
        Me.itemChangedOrte.Location = New System.Drawing.Point(0, 125)
        Me.itemChangedOrte.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedOrte.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedOrte.Name = "itemChangedOrte"
        Me.itemChangedOrte.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedOrte.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedOrte.TextVisible = False
        '
        'grpOrtsdetailsStufe2
        '
        Me.grpOrtsdetailsStufe2.GroupBordersVisible = False
        Me.grpOrtsdetailsStufe2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemNewOrtsdetails, Me.itemChangedOrtsdetails})
        Me.grpOrtsdetailsStufe2.Location = New System.Drawing.Point(0, 150)
        Me.grpOrtsdetailsStufe2.Name = "grpOrtsdetailsStufe2"
        Me.grpOrtsdetailsStufe2.Padding = New DevExpress.XtraLayout.Utils.Padding(16, 0, 0, 0)
        Me.grpOrtsdetailsStufe2.Size = New System.Drawing.Size(622, 50)
        Me.grpOrtsdetailsStufe2.TextVisible = False
        '
        'itemNewOrtsdetails
        '
        Me.itemNewOrtsdetails.Control = Me.chkNewOrtsdetails
        Me.itemNewOrtsdetails.Location = New System.Drawing.Point(0, 0)
        Me.itemNewOrtsdetails.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemNewOrtsdetails.MinSize = New System.Drawing.Size(54, 25)
        Me.itemNewOrtsdetails.Name = "itemNewOrtsdetails"
        Me.itemNewOrtsdetails.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 2, 2, 2)
        Me.itemNewOrtsdetails.Size = New System.Drawing.Size(622, 25)
        Me.itemNewOrtsdetails.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemNewOrtsdetails.TextVisible = False
        '
        'itemChangedOrtsdetails
        '
        Me.itemChangedOrtsdetails.Control = Me.chkChangedOrtsdetails
        Me.itemChangedOrtsdetails.Location = New System.Drawing.Point(0, 25)
        Me.itemChangedOrtsdetails.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedOrtsdetails.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedOrtsdetails.Name = "itemChangedOrtsdetails"
        Me.itemChangedOrtsdetails.Padding = New DevExpress.XtraLayout.Utils.Padding(20, 2, 2, 2)
        Me.itemChangedOrtsdetails.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedOrtsdetails.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedOrtsdetails.TextVisible = False
        '
        'grpOrtsdetailsStufe3
        '
        Me.grpOrtsdetailsStufe3.GroupBordersVisible = False
        Me.grpOrtsdetailsStufe3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDeleteOrtsdetails})
        Me.grpOrtsdetailsStufe3.Location = New System.Drawing.Point(0, 200)
        Me.grpOrtsdetailsStufe3.Name = "grpOrtsdetailsStufe3"
        Me.grpOrtsdetailsStufe3.Padding = New DevExpress.XtraLayout.Utils.Padding(35, 0, 0, 0)
        Me.grpOrtsdetailsStufe3.Size = New System.Drawing.Size(622, 25)
        Me.grpOrtsdetailsStufe3.TextVisible = False
        '
        'itemDeleteOrtsdetails
        '
        Me.itemDeleteOrtsdetails.Control = Me.chkDeleteOrtsdetails
        Me.itemDeleteOrtsdetails.Location = New System.Drawing.Point(0, 0)
        Me.itemDeleteOrtsdetails.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemDeleteOrtsdetails.MinSize = New System.Drawing.Size(54, 25)
        Me.itemDeleteOrtsdetails.Name = "itemDeleteOrtsdetails"
        Me.itemDeleteOrtsdetails.Padding = New DevExpress.XtraLayout.Utils.Padding(38, 2, 2, 2)
        Me.itemDeleteOrtsdetails.Size = New System.Drawing.Size(622, 25)
        Me.itemDeleteOrtsdetails.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDeleteOrtsdetails.TextVisible = False
        '
        'itemChangedRegionen
        '
        Me.itemChangedRegionen.Control = Me.chkChangedRegionen
        Me.itemChangedRegionen.Location = New System.Drawing.Point(0, 225)
        Me.itemChangedRegionen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedRegionen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedRegionen.Name = "itemChangedRegionen"
        Me.itemChangedRegionen.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedRegionen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedRegionen.TextVisible = False
        '
        'itemChangedAufnahmen
        '
        Me.itemChangedAufnahmen.Control = Me.chkChangedAufnahmen
        Me.itemChangedAufnahmen.Location = New System.Drawing.Point(0, 250)
        Me.itemChangedAufnahmen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedAufnahmen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedAufnahmen.Name = "itemChangedAufnahmen"
        Me.itemChangedAufnahmen.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedAufnahmen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedAufnahmen.TextVisible = False
        '
        'itemChangedBeobachter
        '
        Me.itemChangedBeobachter.Control = Me.chkChangedBeobachter
        Me.itemChangedBeobachter.Location = New System.Drawing.Point(0, 275)
        Me.itemChangedBeobachter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedBeobachter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedBeobachter.Name = "itemChangedBeobachter"
        Me.itemChangedBeobachter.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedBeobachter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedBeobachter.TextVisible = False
        '
        'itemChangedHerkunft
        '
        Me.itemChangedHerkunft.Control = Me.chkChangedHerkunft
        Me.itemChangedHerkunft.Location = New System.Drawing.Point(0, 300)
        Me.itemChangedHerkunft.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedHerkunft.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedHerkunft.Name = "itemChangedHerkunft"
        Me.itemChangedHerkunft.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedHerkunft.TextVisible = False
        '
        'itemChangedAtlas
        '
        Me.itemChangedAtlas.Control = Me.chkChangedAtlas
        Me.itemChangedAtlas.Location = New System.Drawing.Point(0, 325)
        Me.itemChangedAtlas.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedAtlas.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedAtlas.Name = "itemChangedAtlas"
        Me.itemChangedAtlas.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedAtlas.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedAtlas.TextVisible = False
        '
        'itemChangedSammlung
        '
        Me.itemChangedSammlung.Control = Me.chkChangedSammlung
        Me.itemChangedSammlung.Location = New System.Drawing.Point(0, 350)
        Me.itemChangedSammlung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedSammlung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedSammlung.Name = "itemChangedSammlung"
        Me.itemChangedSammlung.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedSammlung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedSammlung.TextVisible = False
        '
        'itemChangedLiteratur
        '
        Me.itemChangedLiteratur.Control = Me.chkChangedLiteratur
        Me.itemChangedLiteratur.Location = New System.Drawing.Point(0, 375)
        Me.itemChangedLiteratur.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedLiteratur.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedLiteratur.Name = "itemChangedLiteratur"
        Me.itemChangedLiteratur.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedLiteratur.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedLiteratur.TextVisible = False
        '
        'itemChangedFFHBewertung
        '
        Me.itemChangedFFHBewertung.Control = Me.chkChangedFFHBewertung
        Me.itemChangedFFHBewertung.Location = New System.Drawing.Point(0, 400)
        Me.itemChangedFFHBewertung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedFFHBewertung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedFFHBewertung.Name = "itemChangedFFHBewertung"
        Me.itemChangedFFHBewertung.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedFFHBewertung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedFFHBewertung.TextVisible = False
        '
        'Page_ChangedMode
        '
        Me.Page_ChangedMode.Controls.Add(Me.lcChangedMode)
        Me.Page_ChangedMode.DescriptionText = "Legen Sie fest, wie mit geänderten Datensätzen verfahren wird."
        Me.Page_ChangedMode.Name = "Page_ChangedMode"
        Me.Page_ChangedMode.Size = New System.Drawing.Size(666, 353)
        Me.Page_ChangedMode.Text = "Geänderte Datensätze"
        '
        'lcChangedMode
        '
        Me.lcChangedMode.Controls.Add(Me.optChangedAll)
        Me.lcChangedMode.Controls.Add(Me.optChangedNewer)
        Me.lcChangedMode.Controls.Add(Me.lblChangedMode)
        Me.lcChangedMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcChangedMode.Location = New System.Drawing.Point(0, 0)
        Me.lcChangedMode.Name = "lcChangedMode"
        Me.lcChangedMode.Root = Me.rootChangedMode
        Me.lcChangedMode.Size = New System.Drawing.Size(666, 353)
        Me.lcChangedMode.TabIndex = 0
        Me.lcChangedMode.Text = "lcChangedMode"
        '
        'optChangedAll
        '
        Me.optChangedAll.AccessibleDescription = "Übernimmt jede Änderung aus der Quelldatei."
        Me.optChangedAll.AccessibleName = "Alle Änderungen übernehmen"
        Me.optChangedAll.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optChangedAll.EditValue = True
        Me.optChangedAll.Location = New System.Drawing.Point(26, 38)
        Me.optChangedAll.Name = "optChangedAll"
        Me.optChangedAll.Properties.Caption = "&Alle Änderungen übernehmen"
        Me.optChangedAll.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optChangedAll.Properties.RadioGroupIndex = 1
        Me.optChangedAll.Size = New System.Drawing.Size(616, 20)
        Me.optChangedAll.StyleController = Me.lcChangedMode
        Me.optChangedAll.TabIndex = 0
        '
        'optChangedNewer
        '
        Me.optChangedNewer.AccessibleDescription = "Übernimmt nur Datensätze, die neuer sind als die vorhandenen."
        Me.optChangedNewer.AccessibleName = "Nur neuere Datensätze übernehmen"
        Me.optChangedNewer.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optChangedNewer.Location = New System.Drawing.Point(26, 63)
        Me.optChangedNewer.Name = "optChangedNewer"
        Me.optChangedNewer.Properties.Caption = "Nur &neuere Datensätze übernehmen"
        Me.optChangedNewer.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optChangedNewer.Properties.RadioGroupIndex = 1
        Me.optChangedNewer.Size = New System.Drawing.Size(616, 20)
        Me.optChangedNewer.StyleController = Me.lcChangedMode
        Me.optChangedNewer.TabIndex = 1
        '
        'lblChangedMode
        '
        Me.lblChangedMode.AccessibleDescription = "Erläuterung zum Verhalten bei geänderten Datensätzen."
        Me.lblChangedMode.AccessibleName = "Erläuterung"
        Me.lblChangedMode.Appearance.Options.UseTextOptions = True
        Me.lblChangedMode.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblChangedMode.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblChangedMode.Location = New System.Drawing.Point(26, 88)
        Me.lblChangedMode.Name = "lblChangedMode"
        Me.lblChangedMode.Size = New System.Drawing.Size(616, 100)
        Me.lblChangedMode.StyleController = Me.lcChangedMode
        Me.lblChangedMode.TabIndex = 2
        Me.lblChangedMode.Text = resources.GetString("lblChangedMode.Text")
        '
        'rootChangedMode
        '
        Me.rootChangedMode.GroupBordersVisible = False
        Me.rootChangedMode.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpChangedMode})
        Me.rootChangedMode.Name = "rootChangedMode"
        Me.rootChangedMode.Size = New System.Drawing.Size(666, 353)
        Me.rootChangedMode.TextVisible = False
        '
        'grpChangedMode
        '
        Me.grpChangedMode.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemChangedAll, Me.itemChangedNewer, Me.itemChangedModeText, Me.leerChangedMode})
        Me.grpChangedMode.Location = New System.Drawing.Point(0, 0)
        Me.grpChangedMode.Name = "grpChangedMode"
        Me.grpChangedMode.Size = New System.Drawing.Size(646, 333)
        Me.grpChangedMode.Text = "Verhalten bei geänderten Datensätzen"
        '
        'itemChangedAll
        '
        Me.itemChangedAll.Control = Me.optChangedAll
        Me.itemChangedAll.Location = New System.Drawing.Point(0, 0)
        Me.itemChangedAll.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedAll.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedAll.Name = "itemChangedAll"
        Me.itemChangedAll.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedAll.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedAll.TextVisible = False
        '
        'itemChangedNewer
        '
        Me.itemChangedNewer.Control = Me.optChangedNewer
        Me.itemChangedNewer.Location = New System.Drawing.Point(0, 25)
        Me.itemChangedNewer.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedNewer.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedNewer.Name = "itemChangedNewer"
        Me.itemChangedNewer.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedNewer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedNewer.TextVisible = False
        '
        'itemChangedModeText
        '
        Me.itemChangedModeText.Control = Me.lblChangedMode
        Me.itemChangedModeText.Location = New System.Drawing.Point(0, 50)
        Me.itemChangedModeText.Name = "itemChangedModeText"
        Me.itemChangedModeText.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 28, 12, 2)
        Me.itemChangedModeText.Size = New System.Drawing.Size(622, 104)
        Me.itemChangedModeText.TextVisible = False
        '
        'leerChangedMode
        '
        Me.leerChangedMode.AllowHotTrack = False
        Me.leerChangedMode.Location = New System.Drawing.Point(0, 154)
        Me.leerChangedMode.Name = "leerChangedMode"
        Me.leerChangedMode.Size = New System.Drawing.Size(622, 154)
        '
        'Page_FFHDaten
        '
        Me.Page_FFHDaten.Controls.Add(Me.lcFFHDaten)
        Me.Page_FFHDaten.DescriptionText = "Legen Sie die Optionen für das FFH-Monitoring fest."
        Me.Page_FFHDaten.Name = "Page_FFHDaten"
        Me.Page_FFHDaten.Size = New System.Drawing.Size(666, 353)
        Me.Page_FFHDaten.Text = "FFH-Monitoring"
        '
        'lcFFHDaten
        '
        Me.lcFFHDaten.Controls.Add(Me.chkImportFFHData)
        Me.lcFFHDaten.Controls.Add(Me.chkFFHZeitraum)
        Me.lcFFHDaten.Controls.Add(Me.cboFFHZeitraumVon)
        Me.lcFFHDaten.Controls.Add(Me.cboFFHZeitraumBis)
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
        'chkImportFFHData
        '
        Me.chkImportFFHData.AccessibleDescription = "Übernimmt die Daten des FFH-Monitorings."
        Me.chkImportFFHData.AccessibleName = "Daten zum FFH-Monitoring importieren"
        Me.chkImportFFHData.Location = New System.Drawing.Point(26, 38)
        Me.chkImportFFHData.Name = "chkImportFFHData"
        Me.chkImportFFHData.Properties.Caption = "Daten zum &FFH-Monitoring importieren"
        Me.chkImportFFHData.Size = New System.Drawing.Size(616, 20)
        Me.chkImportFFHData.StyleController = Me.lcFFHDaten
        Me.chkImportFFHData.TabIndex = 0
        '
        'chkFFHZeitraum
        '
        Me.chkFFHZeitraum.AccessibleDescription = "Beschränkt den Import auf einen Zeitraum."
        Me.chkFFHZeitraum.AccessibleName = "Zeitraum einschränken"
        Me.chkFFHZeitraum.Location = New System.Drawing.Point(26, 63)
        Me.chkFFHZeitraum.Name = "chkFFHZeitraum"
        Me.chkFFHZeitraum.Properties.Caption = "&Zeitraum einschränken"
        Me.chkFFHZeitraum.Size = New System.Drawing.Size(616, 20)
        Me.chkFFHZeitraum.StyleController = Me.lcFFHDaten
        Me.chkFFHZeitraum.TabIndex = 1
        '
        'cboFFHZeitraumVon
        '
        Me.cboFFHZeitraumVon.AccessibleDescription = "Erstes Jahr des Zeitraums."
        Me.cboFFHZeitraumVon.AccessibleName = "Zeitraum von"
        Me.cboFFHZeitraumVon.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboFFHZeitraumVon.IsButtonVisible = False
        Me.cboFFHZeitraumVon.Location = New System.Drawing.Point(310, 63)
        Me.cboFFHZeitraumVon.Name = "cboFFHZeitraumVon"
        Me.cboFFHZeitraumVon.Size = New System.Drawing.Size(130, 21)
        Me.cboFFHZeitraumVon.TabIndex = 2
        Me.cboFFHZeitraumVon.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboFFHZeitraumVon.Value = ""
        '
        'cboFFHZeitraumBis
        '
        Me.cboFFHZeitraumBis.AccessibleDescription = "Letztes Jahr des Zeitraums."
        Me.cboFFHZeitraumBis.AccessibleName = "Zeitraum bis"
        Me.cboFFHZeitraumBis.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboFFHZeitraumBis.IsButtonVisible = False
        Me.cboFFHZeitraumBis.Location = New System.Drawing.Point(485, 63)
        Me.cboFFHZeitraumBis.Name = "cboFFHZeitraumBis"
        Me.cboFFHZeitraumBis.Size = New System.Drawing.Size(157, 21)
        Me.cboFFHZeitraumBis.TabIndex = 3
        Me.cboFFHZeitraumBis.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboFFHZeitraumBis.Value = ""
        '
        'chkFFHArten
        '
        Me.chkFFHArten.AccessibleDescription = "Beschränkt den Import auf ausgewählte Arten."
        Me.chkFFHArten.AccessibleName = "Arten einschränken"
        Me.chkFFHArten.Location = New System.Drawing.Point(26, 113)
        Me.chkFFHArten.Name = "chkFFHArten"
        Me.chkFFHArten.Properties.Caption = "&Arten einschränken"
        Me.chkFFHArten.Size = New System.Drawing.Size(616, 20)
        Me.chkFFHArten.StyleController = Me.lcFFHDaten
        Me.chkFFHArten.TabIndex = 3
        '
        'chkFFHLRT
        '
        Me.chkFFHLRT.AccessibleDescription = "Beschränkt den Import auf ausgewählte LRT-Typen."
        Me.chkFFHLRT.AccessibleName = "LRT-Typen einschränken"
        Me.chkFFHLRT.Location = New System.Drawing.Point(26, 138)
        Me.chkFFHLRT.Name = "chkFFHLRT"
        Me.chkFFHLRT.Properties.Caption = "&LRT-Typen einschränken"
        Me.chkFFHLRT.Size = New System.Drawing.Size(616, 20)
        Me.chkFFHLRT.StyleController = Me.lcFFHDaten
        Me.chkFFHLRT.TabIndex = 4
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
        Me.grpFFHDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemImportFFHData, Me.grpZeitraumZeile, Me.itemFFHArten, Me.itemFFHLRT, Me.leerFFHDaten})
        Me.grpFFHDaten.Location = New System.Drawing.Point(0, 0)
        Me.grpFFHDaten.Name = "grpFFHDaten"
        Me.grpFFHDaten.Size = New System.Drawing.Size(646, 333)
        Me.grpFFHDaten.Text = "Importoptionen FFH-Monitoring"
        '
        'itemImportFFHData
        '
        Me.itemImportFFHData.Control = Me.chkImportFFHData
        Me.itemImportFFHData.Location = New System.Drawing.Point(0, 0)
        Me.itemImportFFHData.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemImportFFHData.MinSize = New System.Drawing.Size(54, 25)
        Me.itemImportFFHData.Name = "itemImportFFHData"
        Me.itemImportFFHData.Size = New System.Drawing.Size(622, 25)
        Me.itemImportFFHData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemImportFFHData.TextVisible = False
        '
        'grpZeitraumZeile
        '
        Me.grpZeitraumZeile.GroupBordersVisible = False
        Me.grpZeitraumZeile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFFHZeitraum, Me.itemFFHZeitraumVon, Me.itemFFHZeitraumBis})
        Me.grpZeitraumZeile.Location = New System.Drawing.Point(0, 25)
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
        'itemFFHArten
        '
        Me.itemFFHArten.Control = Me.chkFFHArten
        Me.itemFFHArten.Location = New System.Drawing.Point(0, 50)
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
        Me.itemFFHLRT.Location = New System.Drawing.Point(0, 75)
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
        Me.leerFFHDaten.Location = New System.Drawing.Point(0, 100)
        Me.leerFFHDaten.Name = "leerFFHDaten"
        Me.leerFFHDaten.Size = New System.Drawing.Size(622, 208)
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
        Me.lstFFHArten.AccessibleDescription = "Arten, deren Monitoringdaten importiert werden."
        Me.lstFFHArten.AccessibleName = "Zu importierende FFH-Monitoring Arten"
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
        Me.grpFFHArten.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions1, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "FFH-Monitoring Art hinzufügen", -1, True, Nothing, True, False, True, "AddFFHArt", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions2, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "ausgewählte FFH-Monitoring Art entfernen", -1, True, Nothing, True, False, True, "RemoveFFHArt", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions3, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle FFH-Monitoring Arten entfernen", -1, True, Nothing, True, False, True, "ClearFFHArten", -1)})
        Me.grpFFHArten.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpFFHArten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFFHArtenListe})
        Me.grpFFHArten.Location = New System.Drawing.Point(0, 0)
        Me.grpFFHArten.Name = "grpFFHArten"
        Me.grpFFHArten.Size = New System.Drawing.Size(646, 333)
        Me.grpFFHArten.Text = "Zu importierende FFH-Monitoring Arten"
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
        Me.lstFFHLRT.AccessibleDescription = "LRT-Typen, deren Monitoringdaten importiert werden."
        Me.lstFFHLRT.AccessibleName = "Zu importierende FFH-Monitoring LRT-Typen"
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
        Me.grpFFHLRT.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions4, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "FFH-Monitoring LRT-Typ hinzufügen", -1, True, Nothing, True, False, True, "AddFFHLRT", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions5, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "ausgewählten FFH-Monitoring LRT-Typ entfernen", -1, True, Nothing, True, False, True, "RemoveFFHLRT", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions6, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle FFH-Monitoring LRT-Typen entfernen", -1, True, Nothing, True, False, True, "ClearFFHLRT", -1)})
        Me.grpFFHLRT.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpFFHLRT.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFFHLRTListe})
        Me.grpFFHLRT.Location = New System.Drawing.Point(0, 0)
        Me.grpFFHLRT.Name = "grpFFHLRT"
        Me.grpFFHLRT.Size = New System.Drawing.Size(646, 333)
        Me.grpFFHLRT.Text = "Zu importierende FFH-Monitoring LRT-Typen"
        '
        'itemFFHLRTListe
        '
        Me.itemFFHLRTListe.Control = Me.lstFFHLRT
        Me.itemFFHLRTListe.Location = New System.Drawing.Point(0, 0)
        Me.itemFFHLRTListe.Name = "itemFFHLRTListe"
        Me.itemFFHLRTListe.Size = New System.Drawing.Size(622, 308)
        Me.itemFFHLRTListe.TextVisible = False
        '
        'Page_ExtendedProperties
        '
        Me.Page_ExtendedProperties.Controls.Add(Me.lcExtended)
        Me.Page_ExtendedProperties.DescriptionText = "Legen Sie die weiteren Importoptionen fest."
        Me.Page_ExtendedProperties.Name = "Page_ExtendedProperties"
        Me.Page_ExtendedProperties.Size = New System.Drawing.Size(666, 353)
        Me.Page_ExtendedProperties.Text = "Weitere Optionen"
        '
        'lcExtended
        '
        Me.lcExtended.Controls.Add(Me.chkImportDeleted)
        Me.lcExtended.Controls.Add(Me.lblDeleted)
        Me.lcExtended.Controls.Add(Me.chkSetFlagSyncToTrue)
        Me.lcExtended.Controls.Add(Me.lblSetFlagSyncToTrue)
        Me.lcExtended.Controls.Add(Me.chkCheckTargetDBEmpty)
        Me.lcExtended.Controls.Add(Me.lblCheckTargetDBEmpty)
        Me.lcExtended.Controls.Add(Me.chkAddWorkerItem)
        Me.lcExtended.Controls.Add(Me.lblAddWorkerItem)
        Me.lcExtended.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcExtended.Location = New System.Drawing.Point(0, 0)
        Me.lcExtended.Name = "lcExtended"
        Me.lcExtended.Root = Me.rootExtended
        Me.lcExtended.Size = New System.Drawing.Size(666, 353)
        Me.lcExtended.TabIndex = 0
        Me.lcExtended.Text = "lcExtended"
        '
        'chkImportDeleted
        '
        Me.chkImportDeleted.AccessibleDescription = "Legt gelöschte Beobachtungen im Papierkorb ab."
        Me.chkImportDeleted.AccessibleName = "Gelöschte Beobachtungen in den Papierkorb verschieben"
        Me.chkImportDeleted.Location = New System.Drawing.Point(26, 38)
        Me.chkImportDeleted.Name = "chkImportDeleted"
        Me.chkImportDeleted.Properties.Caption = "&Gelöschte Beobachtungen in den Papierkorb verschieben"
        Me.chkImportDeleted.Size = New System.Drawing.Size(616, 20)
        Me.chkImportDeleted.StyleController = Me.lcExtended
        Me.chkImportDeleted.TabIndex = 0
        '
        'lblDeleted
        '
        Me.lblDeleted.AccessibleDescription = "Erläuterung zum Abgleich gelöschter Beobachtungen."
        Me.lblDeleted.AccessibleName = "Erläuterung gelöschte Beobachtungen"
        Me.lblDeleted.Appearance.Options.UseTextOptions = True
        Me.lblDeleted.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblDeleted.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblDeleted.Location = New System.Drawing.Point(26, 63)
        Me.lblDeleted.Name = "lblDeleted"
        Me.lblDeleted.Size = New System.Drawing.Size(616, 56)
        Me.lblDeleted.StyleController = Me.lcExtended
        Me.lblDeleted.TabIndex = 1
        Me.lblDeleted.Text = resources.GetString("lblDeleted.Text")
        '
        'chkSetFlagSyncToTrue
        '
        Me.chkSetFlagSyncToTrue.AccessibleDescription = "Übernimmt die Datensätze als zu synchronisieren."
        Me.chkSetFlagSyncToTrue.AccessibleName = "Datensätze mit dem Status Synchronisieren übernehmen"
        Me.chkSetFlagSyncToTrue.Location = New System.Drawing.Point(26, 88)
        Me.chkSetFlagSyncToTrue.Name = "chkSetFlagSyncToTrue"
        Me.chkSetFlagSyncToTrue.Properties.Caption = "Datensätze mit dem Status »&Synchronisieren« übernehmen"
        Me.chkSetFlagSyncToTrue.Size = New System.Drawing.Size(616, 20)
        Me.chkSetFlagSyncToTrue.StyleController = Me.lcExtended
        Me.chkSetFlagSyncToTrue.TabIndex = 2
        '
        'lblSetFlagSyncToTrue
        '
        Me.lblSetFlagSyncToTrue.AccessibleDescription = "Erläuterung zum Synchronisierungsstatus importierter Datensätze."
        Me.lblSetFlagSyncToTrue.AccessibleName = "Erläuterung Synchronisierungsstatus"
        Me.lblSetFlagSyncToTrue.Appearance.Options.UseTextOptions = True
        Me.lblSetFlagSyncToTrue.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblSetFlagSyncToTrue.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblSetFlagSyncToTrue.Location = New System.Drawing.Point(26, 148)
        Me.lblSetFlagSyncToTrue.Name = "lblSetFlagSyncToTrue"
        Me.lblSetFlagSyncToTrue.Size = New System.Drawing.Size(616, 46)
        Me.lblSetFlagSyncToTrue.StyleController = Me.lcExtended
        Me.lblSetFlagSyncToTrue.TabIndex = 3
        Me.lblSetFlagSyncToTrue.Text = resources.GetString("lblSetFlagSyncToTrue.Text")
        '
        'chkCheckTargetDBEmpty
        '
        Me.chkCheckTargetDBEmpty.AccessibleDescription = "Bricht den Import ab, wenn die Zieldatenbank Daten enthält."
        Me.chkCheckTargetDBEmpty.AccessibleName = "Vor dem Import prüfen, ob Zieldatenbank leer ist"
        Me.chkCheckTargetDBEmpty.Location = New System.Drawing.Point(26, 138)
        Me.chkCheckTargetDBEmpty.Name = "chkCheckTargetDBEmpty"
        Me.chkCheckTargetDBEmpty.Properties.Caption = "Vor dem Import &prüfen, ob Zieldatenbank leer ist"
        Me.chkCheckTargetDBEmpty.Size = New System.Drawing.Size(616, 20)
        Me.chkCheckTargetDBEmpty.StyleController = Me.lcExtended
        Me.chkCheckTargetDBEmpty.TabIndex = 4
        '
        'lblCheckTargetDBEmpty
        '
        Me.lblCheckTargetDBEmpty.AccessibleDescription = "Erläuterung zur Prüfung der Zieldatenbank."
        Me.lblCheckTargetDBEmpty.AccessibleName = "Erläuterung Prüfung der Zieldatenbank"
        Me.lblCheckTargetDBEmpty.Appearance.Options.UseTextOptions = True
        Me.lblCheckTargetDBEmpty.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblCheckTargetDBEmpty.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblCheckTargetDBEmpty.Location = New System.Drawing.Point(26, 223)
        Me.lblCheckTargetDBEmpty.Name = "lblCheckTargetDBEmpty"
        Me.lblCheckTargetDBEmpty.Size = New System.Drawing.Size(616, 46)
        Me.lblCheckTargetDBEmpty.StyleController = Me.lcExtended
        Me.lblCheckTargetDBEmpty.TabIndex = 5
        Me.lblCheckTargetDBEmpty.Text = resources.GetString("lblCheckTargetDBEmpty.Text")
        '
        'chkAddWorkerItem
        '
        Me.chkAddWorkerItem.AccessibleDescription = "Führt den Import über den MultiBaseCS Service aus."
        Me.chkAddWorkerItem.AccessibleName = "Import über den MultiBaseCS Service durchführen"
        Me.chkAddWorkerItem.Location = New System.Drawing.Point(26, 188)
        Me.chkAddWorkerItem.Name = "chkAddWorkerItem"
        Me.chkAddWorkerItem.Properties.Caption = "Import über den MultiBaseCS Service &durchführen (Batch Import)"
        Me.chkAddWorkerItem.Size = New System.Drawing.Size(616, 20)
        Me.chkAddWorkerItem.StyleController = Me.lcExtended
        Me.chkAddWorkerItem.TabIndex = 6
        '
        'lblAddWorkerItem
        '
        Me.lblAddWorkerItem.AccessibleDescription = "Erläuterung zum Import über den MultiBaseCS Service."
        Me.lblAddWorkerItem.AccessibleName = "Erläuterung Import über den Dienst"
        Me.lblAddWorkerItem.Appearance.Options.UseTextOptions = True
        Me.lblAddWorkerItem.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblAddWorkerItem.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblAddWorkerItem.Location = New System.Drawing.Point(26, 298)
        Me.lblAddWorkerItem.Name = "lblAddWorkerItem"
        Me.lblAddWorkerItem.Size = New System.Drawing.Size(616, 46)
        Me.lblAddWorkerItem.StyleController = Me.lcExtended
        Me.lblAddWorkerItem.TabIndex = 7
        Me.lblAddWorkerItem.Text = resources.GetString("lblAddWorkerItem.Text")
        '
        'rootExtended
        '
        Me.rootExtended.GroupBordersVisible = False
        Me.rootExtended.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpExtended})
        Me.rootExtended.Name = "rootExtended"
        Me.rootExtended.Size = New System.Drawing.Size(666, 353)
        Me.rootExtended.TextVisible = False
        '
        'grpExtended
        '
        Me.grpExtended.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemImportDeleted, Me.itemDeletedText, Me.itemSetFlagSyncToTrue, Me.itemSetFlagSyncText, Me.itemCheckTargetDBEmpty, Me.itemCheckTargetText, Me.itemAddWorkerItem, Me.itemAddWorkerText, Me.leerExtended})
        Me.grpExtended.Location = New System.Drawing.Point(0, 0)
        Me.grpExtended.Name = "grpExtended"
        Me.grpExtended.Size = New System.Drawing.Size(646, 333)
        Me.grpExtended.Text = "Weitere Importoptionen"
        '
        'itemImportDeleted
        '
        Me.itemImportDeleted.Control = Me.chkImportDeleted
        Me.itemImportDeleted.Location = New System.Drawing.Point(0, 0)
        Me.itemImportDeleted.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemImportDeleted.MinSize = New System.Drawing.Size(54, 25)
        Me.itemImportDeleted.Name = "itemImportDeleted"
        Me.itemImportDeleted.Size = New System.Drawing.Size(622, 25)
        Me.itemImportDeleted.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemImportDeleted.TextVisible = False
        '
        'itemDeletedText
        '
        Me.itemDeletedText.Control = Me.lblDeleted
        Me.itemDeletedText.Location = New System.Drawing.Point(0, 25)
        Me.itemDeletedText.Name = "itemDeletedText"
        Me.itemDeletedText.Padding = New DevExpress.XtraLayout.Utils.Padding(25, 8, 2, 14)
        Me.itemDeletedText.Size = New System.Drawing.Size(622, 60)
        Me.itemDeletedText.TextVisible = False
        '
        'itemSetFlagSyncToTrue
        '
        Me.itemSetFlagSyncToTrue.Control = Me.chkSetFlagSyncToTrue
        Me.itemSetFlagSyncToTrue.Location = New System.Drawing.Point(0, 85)
        Me.itemSetFlagSyncToTrue.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemSetFlagSyncToTrue.MinSize = New System.Drawing.Size(54, 25)
        Me.itemSetFlagSyncToTrue.Name = "itemSetFlagSyncToTrue"
        Me.itemSetFlagSyncToTrue.Size = New System.Drawing.Size(622, 25)
        Me.itemSetFlagSyncToTrue.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSetFlagSyncToTrue.TextVisible = False
        '
        'itemSetFlagSyncText
        '
        Me.itemSetFlagSyncText.Control = Me.lblSetFlagSyncToTrue
        Me.itemSetFlagSyncText.Location = New System.Drawing.Point(0, 110)
        Me.itemSetFlagSyncText.Name = "itemSetFlagSyncText"
        Me.itemSetFlagSyncText.Padding = New DevExpress.XtraLayout.Utils.Padding(25, 8, 2, 14)
        Me.itemSetFlagSyncText.Size = New System.Drawing.Size(622, 50)
        Me.itemSetFlagSyncText.TextVisible = False
        '
        'itemCheckTargetDBEmpty
        '
        Me.itemCheckTargetDBEmpty.Control = Me.chkCheckTargetDBEmpty
        Me.itemCheckTargetDBEmpty.Location = New System.Drawing.Point(0, 160)
        Me.itemCheckTargetDBEmpty.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemCheckTargetDBEmpty.MinSize = New System.Drawing.Size(54, 25)
        Me.itemCheckTargetDBEmpty.Name = "itemCheckTargetDBEmpty"
        Me.itemCheckTargetDBEmpty.Size = New System.Drawing.Size(622, 25)
        Me.itemCheckTargetDBEmpty.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemCheckTargetDBEmpty.TextVisible = False
        '
        'itemCheckTargetText
        '
        Me.itemCheckTargetText.Control = Me.lblCheckTargetDBEmpty
        Me.itemCheckTargetText.Location = New System.Drawing.Point(0, 185)
        Me.itemCheckTargetText.Name = "itemCheckTargetText"
        Me.itemCheckTargetText.Padding = New DevExpress.XtraLayout.Utils.Padding(25, 8, 2, 14)
        Me.itemCheckTargetText.Size = New System.Drawing.Size(622, 50)
        Me.itemCheckTargetText.TextVisible = False
        '
        'itemAddWorkerItem
        '
        Me.itemAddWorkerItem.Control = Me.chkAddWorkerItem
        Me.itemAddWorkerItem.Location = New System.Drawing.Point(0, 235)
        Me.itemAddWorkerItem.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAddWorkerItem.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAddWorkerItem.Name = "itemAddWorkerItem"
        Me.itemAddWorkerItem.Size = New System.Drawing.Size(622, 25)
        Me.itemAddWorkerItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAddWorkerItem.TextVisible = False
        '
        'itemAddWorkerText
        '
        Me.itemAddWorkerText.Control = Me.lblAddWorkerItem
        Me.itemAddWorkerText.Location = New System.Drawing.Point(0, 260)
        Me.itemAddWorkerText.Name = "itemAddWorkerText"
        Me.itemAddWorkerText.Padding = New DevExpress.XtraLayout.Utils.Padding(25, 8, 2, 14)
        Me.itemAddWorkerText.Size = New System.Drawing.Size(622, 50)
        Me.itemAddWorkerText.TextVisible = False
        '
        'leerExtended
        '
        Me.leerExtended.AllowHotTrack = False
        Me.leerExtended.Location = New System.Drawing.Point(0, 310)
        Me.leerExtended.Name = "leerExtended"
        Me.leerExtended.Size = New System.Drawing.Size(622, 10)
        '
        'frmAssiImportMBCS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 616)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiImportMBCS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_MBCS_Storage.ResumeLayout(False)
        CType(Me.lcStorage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcStorage.ResumeLayout(False)
        CType(Me.txt_ID_Storage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Storage_Password, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.Page_ImportFilter.ResumeLayout(False)
        CType(Me.lcImportFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcImportFilter.ResumeLayout(False)
        CType(Me.cboFilter_ID_AddIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFilter_GUID_Herkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFilter_ID_Qualitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilter_SQL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootImportFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpImportFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilterAddIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilterHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilterQualitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilterSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFilterFuss, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilterAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilterReset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MasterData.ResumeLayout(False)
        CType(Me.lcMasterData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMasterData.ResumeLayout(False)
        CType(Me.chkAllBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllHerkunft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllSammlung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllAtlas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllOrte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllRegionen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllLiteratur.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisableNewOrte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootMasterData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMasterData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAllBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAllHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAllSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAllAtlas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAllOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAllRegionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAllLiteratur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpNeueOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDisableNewOrte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ImportProperties.ResumeLayout(False)
        CType(Me.lcImportProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcImportProperties.ResumeLayout(False)
        CType(Me.chkChangedBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNewDetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedDetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDeleteDetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedGUIDHerkunft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedOrte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNewOrtsdetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedOrtsdetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDeleteOrtsdetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedRegionen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedAufnahmen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedHerkunft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedAtlas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedSammlung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedLiteratur.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedFFHBewertung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootImportProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAenderungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDetailsStufe2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNewDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDetailsStufe3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDeleteDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpHerkunftStufe2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedGUIDHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOrtsdetailsStufe2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNewOrtsdetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedOrtsdetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOrtsdetailsStufe3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDeleteOrtsdetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedRegionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedAufnahmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedAtlas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedLiteratur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedFFHBewertung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ChangedMode.ResumeLayout(False)
        CType(Me.lcChangedMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcChangedMode.ResumeLayout(False)
        CType(Me.optChangedAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optChangedNewer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootChangedMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpChangedMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedNewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedModeText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerChangedMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_FFHDaten.ResumeLayout(False)
        CType(Me.lcFFHDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFFHDaten.ResumeLayout(False)
        CType(Me.chkImportFFHData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFFHZeitraum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFFHZeitraumVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFFHZeitraumBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFFHArten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFFHLRT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFFHDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFFHDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemImportFFHData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpZeitraumZeile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHZeitraum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHZeitraumVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHZeitraumBis, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.Page_ExtendedProperties.ResumeLayout(False)
        CType(Me.lcExtended, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcExtended.ResumeLayout(False)
        CType(Me.chkImportDeleted.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSetFlagSyncToTrue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckTargetDBEmpty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddWorkerItem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootExtended, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpExtended, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemImportDeleted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDeletedText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSetFlagSyncToTrue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSetFlagSyncText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckTargetDBEmpty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckTargetText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAddWorkerItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAddWorkerText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerExtended, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
