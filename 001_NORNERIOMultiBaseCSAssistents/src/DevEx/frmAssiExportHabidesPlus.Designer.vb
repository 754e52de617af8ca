Namespace DevEx
Partial Public Class frmAssiExportHabidesPlus
  Inherits NORNERIO.Standard.Controls.DevEx.frmBase

  'Erforderlich für den Designer.
  Private components As System.ComponentModel.IContainer

  Private WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
  Private WithEvents Page_Checks As DevExpress.XtraWizard.WizardPage
  Private WithEvents lcChecks As DevExpress.XtraLayout.LayoutControl
  Private WithEvents rootChecks As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents grp_Checks As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents txtBernerAbkommen As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtVSRL As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtKeineAlternative As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents itemKeineAlternative As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemVSRL As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemBernerAbkommen As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents lblBernerAbkommen As DevExpress.XtraEditors.LabelControl
  Private WithEvents itemBernerAbkommenText As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_ChecksBerner As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents lblVSRL As DevExpress.XtraEditors.LabelControl
  Private WithEvents grp_ChecksVSRL As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemVSRLText As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents lblAlternative As DevExpress.XtraEditors.LabelControl
  Private WithEvents itemAlternativeText As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_ChecksAlternative As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents grp_ChecksAlternativen As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents Page_Anzahl_Real As DevExpress.XtraWizard.WizardPage
  Private WithEvents lcAnzahlReal As DevExpress.XtraLayout.LayoutControl
  Private WithEvents txtAnzahlRealBegruendung As DevExpress.XtraEditors.MemoEdit
  Private WithEvents itemAnzahlRealBegruendung As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_Anzahl_Real_Begruendung As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents grp_Anzahl_Real As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemAnzahlRealIndividuen As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAnzahlRealEier As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAnzahlRealNester As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAnzahlRealBrutstaetten As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAnzahlRealRastplaetze As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAnzahlRealAndere As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAnzahlRealNoValues As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents chkAnzahlRealNoValues As DevExpress.XtraEditors.CheckEdit
  Private WithEvents rootAnzahlReal As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents Page_Anzahl_Max As DevExpress.XtraWizard.WizardPage
  Private WithEvents lcAnzahlMax As DevExpress.XtraLayout.LayoutControl
  Private WithEvents txtAnzahlMaxBegruendung As DevExpress.XtraEditors.MemoEdit
  Private WithEvents itemAnzahlMaxBegruendung As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_Anzahl_Max_Begruendung As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents grp_Anzahl_Max As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemAnzahlMaxIndividuen As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAnzahlMaxEier As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAnzahlMaxNester As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAnzahlMaxBrutstaetten As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAnzahlMaxRastplaetze As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAnzahlMaxAndere As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAnzahlMaxNoValues As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents chkAnzahlMaxNoValues As DevExpress.XtraEditors.CheckEdit
  Private WithEvents rootAnzahlMax As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents Page_Methoden As DevExpress.XtraWizard.WizardPage
  Private WithEvents lcMethoden As DevExpress.XtraLayout.LayoutControl
  Private WithEvents lstMethoden As NORNERIO.Standard.Controls.DevEx.ListBoxEx
  Private WithEvents rootMethoden As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents grp_Methoden As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents txtMethodeWeiteres As DevExpress.XtraEditors.MemoEdit
  Private WithEvents grp_MethodenWeiteres As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemMethoden As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemMethodeWeiteres As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemWeitereTaetigkeiten As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_WeitereTaetigkeiten As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemTaetigkeitWeitereAngaben As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_TaetigkeitBegruendung As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemTaetigkeiten As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_Taetigkeiten As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemGeringeBegrenzteAnzahl As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemGeringeBegrenzteAnzahlText As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_GeringeBegrenzteAnzahl As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemAnwendungSelektiv As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAnwendungSelektivText As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_AnwendungSelektiv As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemUeberwachteBedingungen As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemUeberwachteBedingungenText As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_UeberwachteBedingungen As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemAnforderungenText As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_Anforderungen As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents rootAnforderungen As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents lblGeringeBegrenzteAnzahl As DevExpress.XtraEditors.LabelControl
  Private WithEvents txtGeringeBegrenzteAnzahl As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
  Private WithEvents lblAnwendungSelektiv As DevExpress.XtraEditors.LabelControl
  Private WithEvents txtAnwendungSelektiv As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
  Private WithEvents lblUeberwachteBedingungen As DevExpress.XtraEditors.LabelControl
  Private WithEvents txtUeberwachteBedingungen As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
  Private WithEvents lblAnforderungen As DevExpress.XtraEditors.LabelControl
  Private WithEvents Page_Anforderungen As DevExpress.XtraWizard.WizardPage
  Private WithEvents lcAnforderungen As DevExpress.XtraLayout.LayoutControl
  Private WithEvents Page_Begruendung As DevExpress.XtraWizard.WizardPage
  Private WithEvents lcBegruendung As DevExpress.XtraLayout.LayoutControl
  Private WithEvents rootBegruendung As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents grp_Begruendung As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents lstBegruendung As NORNERIO.Standard.Controls.DevEx.ListBoxEx
  Private WithEvents txtBegruendung As DevExpress.XtraEditors.MemoEdit
  Private WithEvents grp_Begruendung_Weiteres As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemBegruendungListe As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemBegruendungText As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents Page_Grund As DevExpress.XtraWizard.WizardPage
  Private WithEvents lcGrund As DevExpress.XtraLayout.LayoutControl
  Private WithEvents rootGrund As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents grp_Grund As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents lstGrund As NORNERIO.Standard.Controls.DevEx.ListBoxEx
  Private WithEvents itemGrund As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemIsSensible As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents chkIsSensible As DevExpress.XtraEditors.CheckEdit
  Private WithEvents itemAllBirdSpecies As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents chkAllBirdSpecies As DevExpress.XtraEditors.CheckEdit
  Private WithEvents Page_Lage As DevExpress.XtraWizard.WizardPage
  Private WithEvents lcLage As DevExpress.XtraLayout.LayoutControl
  Private WithEvents rootLage As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents grp_Lage_Regionen As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents lstRegionen As NORNERIO.Standard.Controls.DevEx.ListBoxEx
  Private WithEvents txtLage As DevExpress.XtraEditors.MemoEdit
  Private WithEvents itemRegionen As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_Lage_Beschreibung As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemLage As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents Page_Arten As DevExpress.XtraWizard.WizardPage
  Private WithEvents lcArten As DevExpress.XtraLayout.LayoutControl
  Private WithEvents lstSpecies As NORNERIO.Standard.Controls.DevEx.ListBoxEx
  Private WithEvents rootArten As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents grp_Arten As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemSpecies As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_Arten_Check As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents Page_ReferenzNummer As DevExpress.XtraWizard.WizardPage
  Private WithEvents Page_Bemerkungen As DevExpress.XtraWizard.WizardPage
  Private WithEvents txtBemerkungen As DevExpress.XtraEditors.MemoEdit
  Private WithEvents lcBemerkungen As DevExpress.XtraLayout.LayoutControl
  Private WithEvents rootBemerkungen As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemBemerkungen As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_Bemerkungen As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents txtKontrollen As DevExpress.XtraEditors.MemoEdit
  Private WithEvents itemKontrollen As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_Bemerkungen_Kontrollen As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents txtNichtSchaedlich As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
  Private WithEvents lblNichtSchaedlich As DevExpress.XtraEditors.LabelControl
  Private WithEvents itemNichtSchaedlichText As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents grp_ChecksNichtSchaedlich As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemNichtSchaedlich As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents Page_Taetigkeit As DevExpress.XtraWizard.WizardPage
  Private WithEvents lcTaetigkeit As DevExpress.XtraLayout.LayoutControl
  Private WithEvents lstTaetigkeiten As NORNERIO.Standard.Controls.DevEx.ListBoxEx
  Private WithEvents lstWeitereTaetigkeiten As NORNERIO.Standard.Controls.DevEx.ListBoxEx
  Private WithEvents txtTaetigkeitWeitereAngaben As DevExpress.XtraEditors.MemoEdit
  Private WithEvents rootTaetigkeit As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents Page_Befoerderungsmittel As DevExpress.XtraWizard.WizardPage
  Private WithEvents lcBefoerderungsmittel As DevExpress.XtraLayout.LayoutControl
  Private WithEvents lstBefoerderungsmittel As NORNERIO.Standard.Controls.DevEx.ListBoxEx
  Private WithEvents rootBefoerderungsmittel As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents grp_Befoerderungsmittel As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemBefoerderungsmittel As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents txtReferenznummer As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents itemReferenznummer As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents txtUserID As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtBehoerde As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtAnzahlMaxIndividuen As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtAnzahlMaxEier As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtAnzahlMaxNester As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtAnzahlMaxBrutstaetten As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtAnzahlMaxRastplaetze As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtAnzahlMaxAndere As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtAnzahlRealIndividuen As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtAnzahlRealEier As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtAnzahlRealNester As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtAnzahlRealBrutstaetten As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtAnzahlRealRastplaetze As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtAnzahlRealAndere As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents txtGueltigVon As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents itemUserID As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemGueltigVon As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents txtReferenznummerUser As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents itemReferenznummerUser As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents rootReferenznummer As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents grp_Referenznummer As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemBehoerde As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents txtGueltigBis As NORNERIO.Standard.Controls.DevEx.Eingabe
  Private WithEvents itemGueltigBis As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents lcReferenznummer As DevExpress.XtraLayout.LayoutControl
  Private WithEvents leerReferenznummer As DevExpress.XtraLayout.EmptySpaceItem
  Private WithEvents lblAlternativen As DevExpress.XtraEditors.LabelControl
  Private WithEvents txtAlternativen As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
  Private WithEvents itemAlternativen As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents itemAlternativenText As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents Page_File As DevExpress.XtraWizard.WizardPage
  Private WithEvents lcFile As DevExpress.XtraLayout.LayoutControl
  Private WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
  Private WithEvents rootFile As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents grp_File As DevExpress.XtraLayout.LayoutControlGroup
  Private WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
  Private WithEvents leerFile As DevExpress.XtraLayout.EmptySpaceItem

  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiExportHabidesPlus))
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
    Dim ButtonImageOptions11 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions12 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions13 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions14 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions15 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions16 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions17 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions18 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions19 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions20 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions21 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions22 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions23 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions24 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    components = New System.ComponentModel.Container()
    WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
    Page_File = New DevExpress.XtraWizard.WizardPage()
    lcFile = New DevExpress.XtraLayout.LayoutControl()
    txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
    rootFile = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_File = New DevExpress.XtraLayout.LayoutControlGroup()
    itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
    leerFile = New DevExpress.XtraLayout.EmptySpaceItem()
    Page_ReferenzNummer = New DevExpress.XtraWizard.WizardPage()
    lcReferenznummer = New DevExpress.XtraLayout.LayoutControl()
    txtReferenznummer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtReferenznummerUser = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtUserID = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtGueltigVon = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtGueltigBis = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtBehoerde = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    rootReferenznummer = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_Referenznummer = New DevExpress.XtraLayout.LayoutControlGroup()
    itemReferenznummer = New DevExpress.XtraLayout.LayoutControlItem()
    itemReferenznummerUser = New DevExpress.XtraLayout.LayoutControlItem()
    itemUserID = New DevExpress.XtraLayout.LayoutControlItem()
    itemGueltigVon = New DevExpress.XtraLayout.LayoutControlItem()
    itemGueltigBis = New DevExpress.XtraLayout.LayoutControlItem()
    itemBehoerde = New DevExpress.XtraLayout.LayoutControlItem()
    leerReferenznummer = New DevExpress.XtraLayout.EmptySpaceItem()
    Page_Arten = New DevExpress.XtraWizard.WizardPage()
    lcArten = New DevExpress.XtraLayout.LayoutControl()
    lstSpecies = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
    chkAllBirdSpecies = New DevExpress.XtraEditors.CheckEdit()
    chkIsSensible = New DevExpress.XtraEditors.CheckEdit()
    rootArten = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_Arten = New DevExpress.XtraLayout.LayoutControlGroup()
    itemSpecies = New DevExpress.XtraLayout.LayoutControlItem()
    grp_Arten_Check = New DevExpress.XtraLayout.LayoutControlGroup()
    itemAllBirdSpecies = New DevExpress.XtraLayout.LayoutControlItem()
    itemIsSensible = New DevExpress.XtraLayout.LayoutControlItem()
    Page_Lage = New DevExpress.XtraWizard.WizardPage()
    lcLage = New DevExpress.XtraLayout.LayoutControl()
    lstRegionen = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
    txtLage = New DevExpress.XtraEditors.MemoEdit()
    rootLage = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_Lage_Regionen = New DevExpress.XtraLayout.LayoutControlGroup()
    itemRegionen = New DevExpress.XtraLayout.LayoutControlItem()
    grp_Lage_Beschreibung = New DevExpress.XtraLayout.LayoutControlGroup()
    itemLage = New DevExpress.XtraLayout.LayoutControlItem()
    Page_Grund = New DevExpress.XtraWizard.WizardPage()
    lcGrund = New DevExpress.XtraLayout.LayoutControl()
    lstGrund = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
    rootGrund = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_Grund = New DevExpress.XtraLayout.LayoutControlGroup()
    itemGrund = New DevExpress.XtraLayout.LayoutControlItem()
    Page_Begruendung = New DevExpress.XtraWizard.WizardPage()
    lcBegruendung = New DevExpress.XtraLayout.LayoutControl()
    lstBegruendung = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
    txtBegruendung = New DevExpress.XtraEditors.MemoEdit()
    rootBegruendung = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_Begruendung = New DevExpress.XtraLayout.LayoutControlGroup()
    itemBegruendungListe = New DevExpress.XtraLayout.LayoutControlItem()
    grp_Begruendung_Weiteres = New DevExpress.XtraLayout.LayoutControlGroup()
    itemBegruendungText = New DevExpress.XtraLayout.LayoutControlItem()
    Page_Anforderungen = New DevExpress.XtraWizard.WizardPage()
    lcAnforderungen = New DevExpress.XtraLayout.LayoutControl()
    lblAnforderungen = New DevExpress.XtraEditors.LabelControl()
    lblUeberwachteBedingungen = New DevExpress.XtraEditors.LabelControl()
    txtUeberwachteBedingungen = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
    lblAnwendungSelektiv = New DevExpress.XtraEditors.LabelControl()
    txtAnwendungSelektiv = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
    lblGeringeBegrenzteAnzahl = New DevExpress.XtraEditors.LabelControl()
    txtGeringeBegrenzteAnzahl = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
    rootAnforderungen = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_Anforderungen = New DevExpress.XtraLayout.LayoutControlGroup()
    itemAnforderungenText = New DevExpress.XtraLayout.LayoutControlItem()
    grp_UeberwachteBedingungen = New DevExpress.XtraLayout.LayoutControlGroup()
    itemUeberwachteBedingungenText = New DevExpress.XtraLayout.LayoutControlItem()
    itemUeberwachteBedingungen = New DevExpress.XtraLayout.LayoutControlItem()
    grp_AnwendungSelektiv = New DevExpress.XtraLayout.LayoutControlGroup()
    itemAnwendungSelektivText = New DevExpress.XtraLayout.LayoutControlItem()
    itemAnwendungSelektiv = New DevExpress.XtraLayout.LayoutControlItem()
    grp_GeringeBegrenzteAnzahl = New DevExpress.XtraLayout.LayoutControlGroup()
    itemGeringeBegrenzteAnzahlText = New DevExpress.XtraLayout.LayoutControlItem()
    itemGeringeBegrenzteAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
    Page_Taetigkeit = New DevExpress.XtraWizard.WizardPage()
    lcTaetigkeit = New DevExpress.XtraLayout.LayoutControl()
    lstTaetigkeiten = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
    lstWeitereTaetigkeiten = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
    txtTaetigkeitWeitereAngaben = New DevExpress.XtraEditors.MemoEdit()
    rootTaetigkeit = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_Taetigkeiten = New DevExpress.XtraLayout.LayoutControlGroup()
    itemTaetigkeiten = New DevExpress.XtraLayout.LayoutControlItem()
    grp_WeitereTaetigkeiten = New DevExpress.XtraLayout.LayoutControlGroup()
    itemWeitereTaetigkeiten = New DevExpress.XtraLayout.LayoutControlItem()
    grp_TaetigkeitBegruendung = New DevExpress.XtraLayout.LayoutControlGroup()
    itemTaetigkeitWeitereAngaben = New DevExpress.XtraLayout.LayoutControlItem()
    Page_Methoden = New DevExpress.XtraWizard.WizardPage()
    lcMethoden = New DevExpress.XtraLayout.LayoutControl()
    lstMethoden = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
    txtMethodeWeiteres = New DevExpress.XtraEditors.MemoEdit()
    rootMethoden = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_Methoden = New DevExpress.XtraLayout.LayoutControlGroup()
    itemMethoden = New DevExpress.XtraLayout.LayoutControlItem()
    grp_MethodenWeiteres = New DevExpress.XtraLayout.LayoutControlGroup()
    itemMethodeWeiteres = New DevExpress.XtraLayout.LayoutControlItem()
    Page_Befoerderungsmittel = New DevExpress.XtraWizard.WizardPage()
    lcBefoerderungsmittel = New DevExpress.XtraLayout.LayoutControl()
    lstBefoerderungsmittel = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
    rootBefoerderungsmittel = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_Befoerderungsmittel = New DevExpress.XtraLayout.LayoutControlGroup()
    itemBefoerderungsmittel = New DevExpress.XtraLayout.LayoutControlItem()
    Page_Anzahl_Max = New DevExpress.XtraWizard.WizardPage()
    lcAnzahlMax = New DevExpress.XtraLayout.LayoutControl()
    txtAnzahlMaxIndividuen = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtAnzahlMaxEier = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtAnzahlMaxNester = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtAnzahlMaxBrutstaetten = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtAnzahlMaxRastplaetze = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtAnzahlMaxAndere = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    chkAnzahlMaxNoValues = New DevExpress.XtraEditors.CheckEdit()
    txtAnzahlMaxBegruendung = New DevExpress.XtraEditors.MemoEdit()
    rootAnzahlMax = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_Anzahl_Max = New DevExpress.XtraLayout.LayoutControlGroup()
    itemAnzahlMaxIndividuen = New DevExpress.XtraLayout.LayoutControlItem()
    itemAnzahlMaxEier = New DevExpress.XtraLayout.LayoutControlItem()
    itemAnzahlMaxNester = New DevExpress.XtraLayout.LayoutControlItem()
    itemAnzahlMaxBrutstaetten = New DevExpress.XtraLayout.LayoutControlItem()
    itemAnzahlMaxRastplaetze = New DevExpress.XtraLayout.LayoutControlItem()
    itemAnzahlMaxAndere = New DevExpress.XtraLayout.LayoutControlItem()
    itemAnzahlMaxNoValues = New DevExpress.XtraLayout.LayoutControlItem()
    grp_Anzahl_Max_Begruendung = New DevExpress.XtraLayout.LayoutControlGroup()
    itemAnzahlMaxBegruendung = New DevExpress.XtraLayout.LayoutControlItem()
    Page_Anzahl_Real = New DevExpress.XtraWizard.WizardPage()
    lcAnzahlReal = New DevExpress.XtraLayout.LayoutControl()
    txtAnzahlRealIndividuen = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtAnzahlRealEier = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtAnzahlRealNester = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtAnzahlRealBrutstaetten = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtAnzahlRealRastplaetze = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    txtAnzahlRealAndere = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    chkAnzahlRealNoValues = New DevExpress.XtraEditors.CheckEdit()
    txtAnzahlRealBegruendung = New DevExpress.XtraEditors.MemoEdit()
    rootAnzahlReal = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_Anzahl_Real = New DevExpress.XtraLayout.LayoutControlGroup()
    itemAnzahlRealIndividuen = New DevExpress.XtraLayout.LayoutControlItem()
    itemAnzahlRealEier = New DevExpress.XtraLayout.LayoutControlItem()
    itemAnzahlRealNester = New DevExpress.XtraLayout.LayoutControlItem()
    itemAnzahlRealBrutstaetten = New DevExpress.XtraLayout.LayoutControlItem()
    itemAnzahlRealRastplaetze = New DevExpress.XtraLayout.LayoutControlItem()
    itemAnzahlRealAndere = New DevExpress.XtraLayout.LayoutControlItem()
    itemAnzahlRealNoValues = New DevExpress.XtraLayout.LayoutControlItem()
    grp_Anzahl_Real_Begruendung = New DevExpress.XtraLayout.LayoutControlGroup()
    itemAnzahlRealBegruendung = New DevExpress.XtraLayout.LayoutControlItem()
    Page_Checks = New DevExpress.XtraWizard.WizardPage()
    lcChecks = New DevExpress.XtraLayout.LayoutControl()
    lblBernerAbkommen = New DevExpress.XtraEditors.LabelControl()
    txtBernerAbkommen = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    lblVSRL = New DevExpress.XtraEditors.LabelControl()
    txtVSRL = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    lblNichtSchaedlich = New DevExpress.XtraEditors.LabelControl()
    txtNichtSchaedlich = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
    lblAlternative = New DevExpress.XtraEditors.LabelControl()
    txtKeineAlternative = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    lblAlternativen = New DevExpress.XtraEditors.LabelControl()
    txtAlternativen = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
    rootChecks = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_Checks = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_ChecksBerner = New DevExpress.XtraLayout.LayoutControlGroup()
    itemBernerAbkommenText = New DevExpress.XtraLayout.LayoutControlItem()
    itemBernerAbkommen = New DevExpress.XtraLayout.LayoutControlItem()
    grp_ChecksVSRL = New DevExpress.XtraLayout.LayoutControlGroup()
    itemVSRLText = New DevExpress.XtraLayout.LayoutControlItem()
    itemVSRL = New DevExpress.XtraLayout.LayoutControlItem()
    grp_ChecksNichtSchaedlich = New DevExpress.XtraLayout.LayoutControlGroup()
    itemNichtSchaedlichText = New DevExpress.XtraLayout.LayoutControlItem()
    itemNichtSchaedlich = New DevExpress.XtraLayout.LayoutControlItem()
    grp_ChecksAlternative = New DevExpress.XtraLayout.LayoutControlGroup()
    itemAlternativeText = New DevExpress.XtraLayout.LayoutControlItem()
    itemKeineAlternative = New DevExpress.XtraLayout.LayoutControlItem()
    grp_ChecksAlternativen = New DevExpress.XtraLayout.LayoutControlGroup()
    itemAlternativenText = New DevExpress.XtraLayout.LayoutControlItem()
    itemAlternativen = New DevExpress.XtraLayout.LayoutControlItem()
    Page_Bemerkungen = New DevExpress.XtraWizard.WizardPage()
    lcBemerkungen = New DevExpress.XtraLayout.LayoutControl()
    txtKontrollen = New DevExpress.XtraEditors.MemoEdit()
    txtBemerkungen = New DevExpress.XtraEditors.MemoEdit()
    rootBemerkungen = New DevExpress.XtraLayout.LayoutControlGroup()
    grp_Bemerkungen_Kontrollen = New DevExpress.XtraLayout.LayoutControlGroup()
    itemKontrollen = New DevExpress.XtraLayout.LayoutControlItem()
    grp_Bemerkungen = New DevExpress.XtraLayout.LayoutControlGroup()
    itemBemerkungen = New DevExpress.XtraLayout.LayoutControlItem()
    CType(WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
    WizardControl.SuspendLayout()
    Page_File.SuspendLayout()
    CType(lcFile, System.ComponentModel.ISupportInitialize).BeginInit()
    lcFile.SuspendLayout()
    CType(txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootFile, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_File, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(leerFile, System.ComponentModel.ISupportInitialize).BeginInit()
    Page_ReferenzNummer.SuspendLayout()
    CType(lcReferenznummer, System.ComponentModel.ISupportInitialize).BeginInit()
    lcReferenznummer.SuspendLayout()
    CType(txtReferenznummer, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtReferenznummerUser, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtUserID, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtGueltigVon, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtGueltigBis, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtBehoerde, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootReferenznummer, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Referenznummer, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemReferenznummer, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemReferenznummerUser, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemUserID, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemGueltigVon, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemGueltigBis, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemBehoerde, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(leerReferenznummer, System.ComponentModel.ISupportInitialize).BeginInit()
    Page_Arten.SuspendLayout()
    CType(lcArten, System.ComponentModel.ISupportInitialize).BeginInit()
    lcArten.SuspendLayout()
    CType(lstSpecies, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(chkAllBirdSpecies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(chkIsSensible.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootArten, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Arten, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemSpecies, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Arten_Check, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAllBirdSpecies, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemIsSensible, System.ComponentModel.ISupportInitialize).BeginInit()
    Page_Lage.SuspendLayout()
    CType(lcLage, System.ComponentModel.ISupportInitialize).BeginInit()
    lcLage.SuspendLayout()
    CType(lstRegionen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtLage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootLage, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Lage_Regionen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemRegionen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Lage_Beschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemLage, System.ComponentModel.ISupportInitialize).BeginInit()
    Page_Grund.SuspendLayout()
    CType(lcGrund, System.ComponentModel.ISupportInitialize).BeginInit()
    lcGrund.SuspendLayout()
    CType(lstGrund, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootGrund, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Grund, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemGrund, System.ComponentModel.ISupportInitialize).BeginInit()
    Page_Begruendung.SuspendLayout()
    CType(lcBegruendung, System.ComponentModel.ISupportInitialize).BeginInit()
    lcBegruendung.SuspendLayout()
    CType(lstBegruendung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtBegruendung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootBegruendung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Begruendung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemBegruendungListe, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Begruendung_Weiteres, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemBegruendungText, System.ComponentModel.ISupportInitialize).BeginInit()
    Page_Anforderungen.SuspendLayout()
    CType(lcAnforderungen, System.ComponentModel.ISupportInitialize).BeginInit()
    lcAnforderungen.SuspendLayout()
    CType(txtUeberwachteBedingungen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAnwendungSelektiv, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtGeringeBegrenzteAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootAnforderungen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Anforderungen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnforderungenText, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_UeberwachteBedingungen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemUeberwachteBedingungenText, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemUeberwachteBedingungen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_AnwendungSelektiv, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnwendungSelektivText, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnwendungSelektiv, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_GeringeBegrenzteAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemGeringeBegrenzteAnzahlText, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemGeringeBegrenzteAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
    Page_Taetigkeit.SuspendLayout()
    CType(lcTaetigkeit, System.ComponentModel.ISupportInitialize).BeginInit()
    lcTaetigkeit.SuspendLayout()
    CType(lstTaetigkeiten, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(lstWeitereTaetigkeiten, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtTaetigkeitWeitereAngaben.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootTaetigkeit, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Taetigkeiten, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemTaetigkeiten, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_WeitereTaetigkeiten, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemWeitereTaetigkeiten, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_TaetigkeitBegruendung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemTaetigkeitWeitereAngaben, System.ComponentModel.ISupportInitialize).BeginInit()
    Page_Methoden.SuspendLayout()
    CType(lcMethoden, System.ComponentModel.ISupportInitialize).BeginInit()
    lcMethoden.SuspendLayout()
    CType(lstMethoden, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtMethodeWeiteres.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootMethoden, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Methoden, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemMethoden, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_MethodenWeiteres, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemMethodeWeiteres, System.ComponentModel.ISupportInitialize).BeginInit()
    Page_Befoerderungsmittel.SuspendLayout()
    CType(lcBefoerderungsmittel, System.ComponentModel.ISupportInitialize).BeginInit()
    lcBefoerderungsmittel.SuspendLayout()
    CType(lstBefoerderungsmittel, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootBefoerderungsmittel, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Befoerderungsmittel, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemBefoerderungsmittel, System.ComponentModel.ISupportInitialize).BeginInit()
    Page_Anzahl_Max.SuspendLayout()
    CType(lcAnzahlMax, System.ComponentModel.ISupportInitialize).BeginInit()
    lcAnzahlMax.SuspendLayout()
    CType(txtAnzahlMaxIndividuen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAnzahlMaxEier, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAnzahlMaxNester, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAnzahlMaxBrutstaetten, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAnzahlMaxRastplaetze, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAnzahlMaxAndere, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(chkAnzahlMaxNoValues.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAnzahlMaxBegruendung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootAnzahlMax, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Anzahl_Max, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlMaxIndividuen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlMaxEier, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlMaxNester, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlMaxBrutstaetten, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlMaxRastplaetze, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlMaxAndere, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlMaxNoValues, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Anzahl_Max_Begruendung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlMaxBegruendung, System.ComponentModel.ISupportInitialize).BeginInit()
    Page_Anzahl_Real.SuspendLayout()
    CType(lcAnzahlReal, System.ComponentModel.ISupportInitialize).BeginInit()
    lcAnzahlReal.SuspendLayout()
    CType(txtAnzahlRealIndividuen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAnzahlRealEier, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAnzahlRealNester, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAnzahlRealBrutstaetten, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAnzahlRealRastplaetze, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAnzahlRealAndere, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(chkAnzahlRealNoValues.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAnzahlRealBegruendung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootAnzahlReal, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Anzahl_Real, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlRealIndividuen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlRealEier, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlRealNester, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlRealBrutstaetten, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlRealRastplaetze, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlRealAndere, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlRealNoValues, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Anzahl_Real_Begruendung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAnzahlRealBegruendung, System.ComponentModel.ISupportInitialize).BeginInit()
    Page_Checks.SuspendLayout()
    CType(lcChecks, System.ComponentModel.ISupportInitialize).BeginInit()
    lcChecks.SuspendLayout()
    CType(txtBernerAbkommen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtVSRL, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtNichtSchaedlich, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtKeineAlternative, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtAlternativen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootChecks, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Checks, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_ChecksBerner, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemBernerAbkommenText, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemBernerAbkommen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_ChecksVSRL, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemVSRLText, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemVSRL, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_ChecksNichtSchaedlich, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemNichtSchaedlichText, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemNichtSchaedlich, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_ChecksAlternative, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAlternativeText, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemKeineAlternative, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_ChecksAlternativen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAlternativenText, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemAlternativen, System.ComponentModel.ISupportInitialize).BeginInit()
    Page_Bemerkungen.SuspendLayout()
    CType(lcBemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
    lcBemerkungen.SuspendLayout()
    CType(txtKontrollen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(txtBemerkungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(rootBemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Bemerkungen_Kontrollen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemKontrollen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grp_Bemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(itemBemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    WizardControl.Controls.Add(Page_File)
    WizardControl.Controls.Add(Page_ReferenzNummer)
    WizardControl.Controls.Add(Page_Arten)
    WizardControl.Controls.Add(Page_Lage)
    WizardControl.Controls.Add(Page_Grund)
    WizardControl.Controls.Add(Page_Begruendung)
    WizardControl.Controls.Add(Page_Anforderungen)
    WizardControl.Controls.Add(Page_Taetigkeit)
    WizardControl.Controls.Add(Page_Methoden)
    WizardControl.Controls.Add(Page_Befoerderungsmittel)
    WizardControl.Controls.Add(Page_Anzahl_Max)
    WizardControl.Controls.Add(Page_Anzahl_Real)
    WizardControl.Controls.Add(Page_Checks)
    WizardControl.Controls.Add(Page_Bemerkungen)
    WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
    WizardControl.Location = New System.Drawing.Point(0, 0)
    WizardControl.Name = "WizardControl"
    WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_File, Page_ReferenzNummer, Page_Arten, Page_Lage, Page_Grund, Page_Begruendung, Page_Anforderungen, Page_Taetigkeit, Page_Methoden, Page_Befoerderungsmittel, Page_Anzahl_Max, Page_Anzahl_Real, Page_Checks, Page_Bemerkungen})
    WizardControl.Size = New System.Drawing.Size(700, 520)
    WizardControl.TabIndex = 0
    Page_File.Controls.Add(lcFile)
    Page_File.Name = "Page_File"
    Page_File.Size = New System.Drawing.Size(666, 353)
    lcFile.Controls.Add(txtFileName)
    lcFile.Dock = System.Windows.Forms.DockStyle.Fill
    lcFile.Location = New System.Drawing.Point(0, 0)
    lcFile.Name = "lcFile"
    lcFile.Root = rootFile
    lcFile.Size = New System.Drawing.Size(666, 353)
    lcFile.TabIndex = 0
    lcFile.Text = "lcFile"
    txtFileName.AccessibleDescription = "Datei, in welche die Habides-Plus-Angaben geschrieben werden."
    txtFileName.AccessibleName = "Ausgabedatei"
    txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtFileName.AllowedChars = ""
    txtFileName.Location = New System.Drawing.Point(139, 38)
    txtFileName.MaxLength = 0
    txtFileName.Name = "txtFileName"
    txtFileName.SelectOnFocus = True
    txtFileName.Size = New System.Drawing.Size(503, 21)
    txtFileName.TabIndex = 0
    txtFileName.Value = ""
    rootFile.GroupBordersVisible = False
    rootFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_File})
    rootFile.Name = "rootFile"
    rootFile.Size = New System.Drawing.Size(666, 353)
    rootFile.TextVisible = False
    grp_File.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemFileName, leerFile})
    grp_File.Location = New System.Drawing.Point(0, 0)
    grp_File.Name = "grp_File"
    grp_File.Size = New System.Drawing.Size(646, 333)
    grp_File.Text = "Ausgabedatei"
    leerFile.AllowHotTrack = False
    leerFile.Location = New System.Drawing.Point(0, 25)
    leerFile.Name = "leerFile"
    leerFile.Size = New System.Drawing.Size(622, 283)
    Page_ReferenzNummer.Controls.Add(lcReferenznummer)
    Page_ReferenzNummer.Name = "Page_ReferenzNummer"
    Page_ReferenzNummer.Size = New System.Drawing.Size(666, 353)
    lcReferenznummer.Controls.Add(txtReferenznummer)
    lcReferenznummer.Controls.Add(txtReferenznummerUser)
    lcReferenznummer.Controls.Add(txtUserID)
    lcReferenznummer.Controls.Add(txtGueltigVon)
    lcReferenznummer.Controls.Add(txtGueltigBis)
    lcReferenznummer.Controls.Add(txtBehoerde)
    lcReferenznummer.Dock = System.Windows.Forms.DockStyle.Fill
    lcReferenznummer.Location = New System.Drawing.Point(0, 0)
    lcReferenznummer.Name = "lcReferenznummer"
    lcReferenznummer.Root = rootReferenznummer
    lcReferenznummer.Size = New System.Drawing.Size(666, 353)
    lcReferenznummer.TabIndex = 0
    lcReferenznummer.Text = "lcReferenznummer"
    rootReferenznummer.GroupBordersVisible = False
    rootReferenznummer.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Referenznummer})
    rootReferenznummer.Name = "rootReferenznummer"
    rootReferenznummer.Size = New System.Drawing.Size(666, 353)
    rootReferenznummer.TextVisible = False
    grp_Referenznummer.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemReferenznummer, itemReferenznummerUser, itemUserID, itemGueltigVon, itemGueltigBis, itemBehoerde, leerReferenznummer})
    grp_Referenznummer.Location = New System.Drawing.Point(0, 0)
    grp_Referenznummer.Name = "grp_Referenznummer"
    grp_Referenznummer.Size = New System.Drawing.Size(646, 333)
    grp_Referenznummer.Text = "Referenznummern"
    leerReferenznummer.AllowHotTrack = False
    leerReferenznummer.Location = New System.Drawing.Point(0, 150)
    leerReferenznummer.Name = "leerReferenznummer"
    leerReferenznummer.Size = New System.Drawing.Size(622, 158)
    txtReferenznummer.AccessibleDescription = "Referenznummer der Ausnahme."
    txtReferenznummer.AccessibleName = "Ausnahme-Referenznummer"
    txtReferenznummer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtReferenznummer.AllowedChars = ""
    txtReferenznummer.IsButtonVisible = False
    txtReferenznummer.Location = New System.Drawing.Point(213, 38)
    txtReferenznummer.MaxLength = 0
    txtReferenznummer.Name = "txtReferenznummer"
    txtReferenznummer.Size = New System.Drawing.Size(429, 21)
    txtReferenznummer.TabIndex = 0
    txtReferenznummer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtReferenznummer.Value = ""
    txtReferenznummerUser.AccessibleDescription = "Eigene Referenznummer des Nutzers."
    txtReferenznummerUser.AccessibleName = "Nutzer-Referenznummer"
    txtReferenznummerUser.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtReferenznummerUser.AllowedChars = ""
    txtReferenznummerUser.IsButtonVisible = False
    txtReferenznummerUser.Location = New System.Drawing.Point(213, 63)
    txtReferenznummerUser.MaxLength = 0
    txtReferenznummerUser.Name = "txtReferenznummerUser"
    txtReferenznummerUser.Size = New System.Drawing.Size(429, 21)
    txtReferenznummerUser.TabIndex = 1
    txtReferenznummerUser.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtReferenznummerUser.Value = ""
    txtUserID.AccessibleDescription = "Kennung des Nutzers."
    txtUserID.AccessibleName = "Nutzer-ID"
    txtUserID.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtUserID.AllowedChars = ""
    txtUserID.IsButtonVisible = False
    txtUserID.Location = New System.Drawing.Point(213, 88)
    txtUserID.MaxLength = 0
    txtUserID.Name = "txtUserID"
    txtUserID.Size = New System.Drawing.Size(429, 21)
    txtUserID.TabIndex = 2
    txtUserID.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtUserID.Value = ""
    txtGueltigVon.AccessibleDescription = "Erster Tag der Gültigkeit."
    txtGueltigVon.AccessibleName = "Gültig ab"
    txtGueltigVon.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtGueltigVon.AllowedChars = "0123456789."
    txtGueltigVon.IsButtonVisible = False
    txtGueltigVon.Location = New System.Drawing.Point(213, 113)
    txtGueltigVon.MaxLength = 10
    txtGueltigVon.Name = "txtGueltigVon"
    txtGueltigVon.Size = New System.Drawing.Size(429, 21)
    txtGueltigVon.TabIndex = 3
    txtGueltigVon.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Datum
    txtGueltigVon.Value = ""
    txtGueltigBis.AccessibleDescription = "Letzter Tag der Gültigkeit."
    txtGueltigBis.AccessibleName = "Gültig bis"
    txtGueltigBis.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtGueltigBis.AllowedChars = "0123456789."
    txtGueltigBis.IsButtonVisible = False
    txtGueltigBis.Location = New System.Drawing.Point(213, 138)
    txtGueltigBis.MaxLength = 10
    txtGueltigBis.Name = "txtGueltigBis"
    txtGueltigBis.Size = New System.Drawing.Size(429, 21)
    txtGueltigBis.TabIndex = 4
    txtGueltigBis.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Datum
    txtGueltigBis.Value = ""
    txtBehoerde.AccessibleDescription = "Behörde, welche die Ausnahme genehmigt hat."
    txtBehoerde.AccessibleName = "Genehmigungsbehörde"
    txtBehoerde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtBehoerde.AllowedChars = ""
    txtBehoerde.IsButtonVisible = False
    txtBehoerde.Location = New System.Drawing.Point(213, 163)
    txtBehoerde.MaxLength = 0
    txtBehoerde.Name = "txtBehoerde"
    txtBehoerde.Size = New System.Drawing.Size(429, 21)
    txtBehoerde.TabIndex = 5
    txtBehoerde.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtBehoerde.Value = ""
    txtAnzahlMaxIndividuen.AccessibleDescription = "Höchstzahl der betroffenen Individuen."
    txtAnzahlMaxIndividuen.AccessibleName = "Individuen"
    txtAnzahlMaxIndividuen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtAnzahlMaxIndividuen.AllowedChars = "0123456789"
    txtAnzahlMaxIndividuen.IsButtonVisible = False
    txtAnzahlMaxIndividuen.Location = New System.Drawing.Point(213, 38)
    txtAnzahlMaxIndividuen.MaxLength = 0
    txtAnzahlMaxIndividuen.Name = "txtAnzahlMaxIndividuen"
    txtAnzahlMaxIndividuen.Size = New System.Drawing.Size(429, 21)
    txtAnzahlMaxIndividuen.TabIndex = 0
    txtAnzahlMaxIndividuen.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtAnzahlMaxIndividuen.Value = ""
    txtAnzahlMaxEier.AccessibleDescription = "Höchstzahl der betroffenen Eier."
    txtAnzahlMaxEier.AccessibleName = "Eier"
    txtAnzahlMaxEier.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtAnzahlMaxEier.AllowedChars = "0123456789"
    txtAnzahlMaxEier.IsButtonVisible = False
    txtAnzahlMaxEier.Location = New System.Drawing.Point(213, 63)
    txtAnzahlMaxEier.MaxLength = 0
    txtAnzahlMaxEier.Name = "txtAnzahlMaxEier"
    txtAnzahlMaxEier.Size = New System.Drawing.Size(429, 21)
    txtAnzahlMaxEier.TabIndex = 1
    txtAnzahlMaxEier.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtAnzahlMaxEier.Value = ""
    txtAnzahlMaxNester.AccessibleDescription = "Höchstzahl der betroffenen Nester."
    txtAnzahlMaxNester.AccessibleName = "Nester"
    txtAnzahlMaxNester.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtAnzahlMaxNester.AllowedChars = "0123456789"
    txtAnzahlMaxNester.IsButtonVisible = False
    txtAnzahlMaxNester.Location = New System.Drawing.Point(213, 88)
    txtAnzahlMaxNester.MaxLength = 0
    txtAnzahlMaxNester.Name = "txtAnzahlMaxNester"
    txtAnzahlMaxNester.Size = New System.Drawing.Size(429, 21)
    txtAnzahlMaxNester.TabIndex = 2
    txtAnzahlMaxNester.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtAnzahlMaxNester.Value = ""
    txtAnzahlMaxBrutstaetten.AccessibleDescription = "Höchstzahl der betroffenen Brutstätten."
    txtAnzahlMaxBrutstaetten.AccessibleName = "Brutstätten"
    txtAnzahlMaxBrutstaetten.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtAnzahlMaxBrutstaetten.AllowedChars = "0123456789"
    txtAnzahlMaxBrutstaetten.IsButtonVisible = False
    txtAnzahlMaxBrutstaetten.Location = New System.Drawing.Point(213, 113)
    txtAnzahlMaxBrutstaetten.MaxLength = 10
    txtAnzahlMaxBrutstaetten.Name = "txtAnzahlMaxBrutstaetten"
    txtAnzahlMaxBrutstaetten.Size = New System.Drawing.Size(429, 21)
    txtAnzahlMaxBrutstaetten.TabIndex = 3
    txtAnzahlMaxBrutstaetten.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtAnzahlMaxBrutstaetten.Value = ""
    txtAnzahlMaxRastplaetze.AccessibleDescription = "Höchstzahl der betroffenen Rastplätze."
    txtAnzahlMaxRastplaetze.AccessibleName = "Rastplätze"
    txtAnzahlMaxRastplaetze.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtAnzahlMaxRastplaetze.AllowedChars = "0123456789"
    txtAnzahlMaxRastplaetze.IsButtonVisible = False
    txtAnzahlMaxRastplaetze.Location = New System.Drawing.Point(213, 138)
    txtAnzahlMaxRastplaetze.MaxLength = 10
    txtAnzahlMaxRastplaetze.Name = "txtAnzahlMaxRastplaetze"
    txtAnzahlMaxRastplaetze.Size = New System.Drawing.Size(429, 21)
    txtAnzahlMaxRastplaetze.TabIndex = 4
    txtAnzahlMaxRastplaetze.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtAnzahlMaxRastplaetze.Value = ""
    txtAnzahlMaxAndere.AccessibleDescription = "Andere Einheit, in der die Höchstzahl angegeben wird."
    txtAnzahlMaxAndere.AccessibleName = "Andere (Einheit)"
    txtAnzahlMaxAndere.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtAnzahlMaxAndere.AllowedChars = ""
    txtAnzahlMaxAndere.IsButtonVisible = False
    txtAnzahlMaxAndere.Location = New System.Drawing.Point(213, 163)
    txtAnzahlMaxAndere.MaxLength = 0
    txtAnzahlMaxAndere.Name = "txtAnzahlMaxAndere"
    txtAnzahlMaxAndere.Size = New System.Drawing.Size(429, 21)
    txtAnzahlMaxAndere.TabIndex = 5
    txtAnzahlMaxAndere.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtAnzahlMaxAndere.Value = ""
    txtAnzahlRealIndividuen.AccessibleDescription = "Zahl der tatsächlich betroffenen Individuen."
    txtAnzahlRealIndividuen.AccessibleName = "Individuen"
    txtAnzahlRealIndividuen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtAnzahlRealIndividuen.AllowedChars = "0123456789"
    txtAnzahlRealIndividuen.IsButtonVisible = False
    txtAnzahlRealIndividuen.Location = New System.Drawing.Point(213, 38)
    txtAnzahlRealIndividuen.MaxLength = 0
    txtAnzahlRealIndividuen.Name = "txtAnzahlRealIndividuen"
    txtAnzahlRealIndividuen.Size = New System.Drawing.Size(429, 21)
    txtAnzahlRealIndividuen.TabIndex = 0
    txtAnzahlRealIndividuen.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtAnzahlRealIndividuen.Value = ""
    txtAnzahlRealEier.AccessibleDescription = "Zahl der tatsächlich betroffenen Eier."
    txtAnzahlRealEier.AccessibleName = "Eier"
    txtAnzahlRealEier.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtAnzahlRealEier.AllowedChars = "0123456789"
    txtAnzahlRealEier.IsButtonVisible = False
    txtAnzahlRealEier.Location = New System.Drawing.Point(213, 63)
    txtAnzahlRealEier.MaxLength = 0
    txtAnzahlRealEier.Name = "txtAnzahlRealEier"
    txtAnzahlRealEier.Size = New System.Drawing.Size(429, 21)
    txtAnzahlRealEier.TabIndex = 1
    txtAnzahlRealEier.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtAnzahlRealEier.Value = ""
    txtAnzahlRealNester.AccessibleDescription = "Zahl der tatsächlich betroffenen Nester."
    txtAnzahlRealNester.AccessibleName = "Nester"
    txtAnzahlRealNester.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtAnzahlRealNester.AllowedChars = "0123456789"
    txtAnzahlRealNester.IsButtonVisible = False
    txtAnzahlRealNester.Location = New System.Drawing.Point(213, 88)
    txtAnzahlRealNester.MaxLength = 0
    txtAnzahlRealNester.Name = "txtAnzahlRealNester"
    txtAnzahlRealNester.Size = New System.Drawing.Size(429, 21)
    txtAnzahlRealNester.TabIndex = 2
    txtAnzahlRealNester.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtAnzahlRealNester.Value = ""
    txtAnzahlRealBrutstaetten.AccessibleDescription = "Zahl der tatsächlich betroffenen Brutstätten."
    txtAnzahlRealBrutstaetten.AccessibleName = "Brutstätten"
    txtAnzahlRealBrutstaetten.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtAnzahlRealBrutstaetten.AllowedChars = "0123456789"
    txtAnzahlRealBrutstaetten.IsButtonVisible = False
    txtAnzahlRealBrutstaetten.Location = New System.Drawing.Point(213, 113)
    txtAnzahlRealBrutstaetten.MaxLength = 10
    txtAnzahlRealBrutstaetten.Name = "txtAnzahlRealBrutstaetten"
    txtAnzahlRealBrutstaetten.Size = New System.Drawing.Size(429, 21)
    txtAnzahlRealBrutstaetten.TabIndex = 3
    txtAnzahlRealBrutstaetten.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtAnzahlRealBrutstaetten.Value = ""
    txtAnzahlRealRastplaetze.AccessibleDescription = "Zahl der tatsächlich betroffenen Rastplätze."
    txtAnzahlRealRastplaetze.AccessibleName = "Rastplätze"
    txtAnzahlRealRastplaetze.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtAnzahlRealRastplaetze.AllowedChars = "0123456789"
    txtAnzahlRealRastplaetze.IsButtonVisible = False
    txtAnzahlRealRastplaetze.Location = New System.Drawing.Point(213, 138)
    txtAnzahlRealRastplaetze.MaxLength = 10
    txtAnzahlRealRastplaetze.Name = "txtAnzahlRealRastplaetze"
    txtAnzahlRealRastplaetze.Size = New System.Drawing.Size(429, 21)
    txtAnzahlRealRastplaetze.TabIndex = 4
    txtAnzahlRealRastplaetze.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtAnzahlRealRastplaetze.Value = ""
    txtAnzahlRealAndere.AccessibleDescription = "Andere Einheit, in der die Zahl angegeben wird."
    txtAnzahlRealAndere.AccessibleName = "Andere (Einheit)"
    txtAnzahlRealAndere.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    txtAnzahlRealAndere.AllowedChars = ""
    txtAnzahlRealAndere.IsButtonVisible = False
    txtAnzahlRealAndere.Location = New System.Drawing.Point(213, 163)
    txtAnzahlRealAndere.MaxLength = 0
    txtAnzahlRealAndere.Name = "txtAnzahlRealAndere"
    txtAnzahlRealAndere.Size = New System.Drawing.Size(429, 21)
    txtAnzahlRealAndere.TabIndex = 5
    txtAnzahlRealAndere.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtAnzahlRealAndere.Value = ""
    chkAllBirdSpecies.AccessibleDescription = "Erfasst alle Vogelarten statt einer Auswahl."
    chkAllBirdSpecies.AccessibleName = "Diese Abweichung betrifft alle Vogelarten"
    chkAllBirdSpecies.Location = New System.Drawing.Point(26, 38)
    chkAllBirdSpecies.Name = "chkAllBirdSpecies"
    chkAllBirdSpecies.Properties.Caption = "Diese Abweichung betrifft alle &Vogelarten"
    chkAllBirdSpecies.Size = New System.Drawing.Size(616, 20)
    chkAllBirdSpecies.StyleController = lcArten
    chkAllBirdSpecies.TabIndex = 0
    chkIsSensible.AccessibleDescription = "Kennzeichnet die Abweichung als nicht zur Veroeffentlichung geeignet."
    chkIsSensible.AccessibleName = "»Sensible« Abweichung, die nicht veröffentlicht werden sollte"
    chkIsSensible.Location = New System.Drawing.Point(26, 63)
    chkIsSensible.Name = "chkIsSensible"
    chkIsSensible.Properties.Caption = "»&Sensible« Abweichung, die nicht veröffentlicht werden sollte"
    chkIsSensible.Size = New System.Drawing.Size(616, 20)
    chkIsSensible.StyleController = lcArten
    chkIsSensible.TabIndex = 1
    chkAnzahlMaxNoValues.AccessibleDescription = "Gibt an, dass keine Hoechstzahl genannt werden kann."
    chkAnzahlMaxNoValues.AccessibleName = "Keine Zahlenangabe möglich"
    chkAnzahlMaxNoValues.Location = New System.Drawing.Point(26, 188)
    chkAnzahlMaxNoValues.Name = "chkAnzahlMaxNoValues"
    chkAnzahlMaxNoValues.Properties.Caption = "&Keine Zahlenangabe möglich"
    chkAnzahlMaxNoValues.Size = New System.Drawing.Size(616, 20)
    chkAnzahlMaxNoValues.StyleController = lcAnzahlMax
    chkAnzahlMaxNoValues.TabIndex = 6
    chkAnzahlRealNoValues.AccessibleDescription = "Gibt an, dass keine tatsaechliche Zahl genannt werden kann."
    chkAnzahlRealNoValues.AccessibleName = "Keine Zahlenangabe möglich"
    chkAnzahlRealNoValues.Location = New System.Drawing.Point(26, 188)
    chkAnzahlRealNoValues.Name = "chkAnzahlRealNoValues"
    chkAnzahlRealNoValues.Properties.Caption = "&Keine Zahlenangabe möglich"
    chkAnzahlRealNoValues.Size = New System.Drawing.Size(616, 20)
    chkAnzahlRealNoValues.StyleController = lcAnzahlReal
    chkAnzahlRealNoValues.TabIndex = 6
    txtBernerAbkommen.AccessibleDescription = "Bestaetigt, dass die Abweichung dem Berner Uebereinkommen entspricht."
    txtBernerAbkommen.AccessibleName = "Anforderungen des Berner Übereinkommens erfüllt"
    txtBernerAbkommen.Location = New System.Drawing.Point(26, 38)
    txtBernerAbkommen.Name = "txtBernerAbkommen"
    txtBernerAbkommen.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtBernerAbkommen.Size = New System.Drawing.Size(616, 21)
    txtBernerAbkommen.TabIndex = 0
    txtVSRL.AccessibleDescription = "Bestaetigt, dass die Abweichung der EU-Vogelschutzrichtlinie entspricht."
    txtVSRL.AccessibleName = "Anforderungen der EU-Vogelschutzrichtlinie erfüllt"
    txtVSRL.Location = New System.Drawing.Point(26, 113)
    txtVSRL.Name = "txtVSRL"
    txtVSRL.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtVSRL.Size = New System.Drawing.Size(616, 21)
    txtVSRL.TabIndex = 1
    txtKeineAlternative.AccessibleDescription = "Bestaetigt, dass es keine zufriedenstellende Alternative gibt."
    txtKeineAlternative.AccessibleName = "Keine zufriedenstellende Alternative"
    txtKeineAlternative.Location = New System.Drawing.Point(26, 263)
    txtKeineAlternative.Name = "txtKeineAlternative"
    txtKeineAlternative.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtKeineAlternative.Size = New System.Drawing.Size(616, 21)
    txtKeineAlternative.TabIndex = 3
    lblAnforderungen.AccessibleDescription = "Erläutert, wann die folgenden Anforderungen nachzuweisen sind."
    lblAnforderungen.AccessibleName = "Erläuterung zu den Anforderungen"
    lblAnforderungen.Location = New System.Drawing.Point(26, 38)
    lblAnforderungen.Name = "lblAnforderungen"
    lblAnforderungen.Size = New System.Drawing.Size(300, 50)
    lblAnforderungen.StyleController = lcAnforderungen
    lblAnforderungen.TabIndex = 0
    lblAnforderungen.Text = resources.GetString("lblAnforderungen.Text")
    lblUeberwachteBedingungen.AccessibleDescription = "Erläuterung zur Anforderung streng überwachter Bedingungen."
    lblUeberwachteBedingungen.AccessibleName = "Streng überwachte Bedingungen"
    lblUeberwachteBedingungen.Location = New System.Drawing.Point(26, 93)
    lblUeberwachteBedingungen.Name = "lblUeberwachteBedingungen"
    lblUeberwachteBedingungen.Size = New System.Drawing.Size(300, 60)
    lblUeberwachteBedingungen.StyleController = lcAnforderungen
    lblUeberwachteBedingungen.TabIndex = 1
    lblUeberwachteBedingungen.Text = resources.GetString("lblUeberwachteBedingungen.Text")
    lblAnwendungSelektiv.AccessibleDescription = "Erläuterung zur Anforderung der selektiven Anwendung."
    lblAnwendungSelektiv.AccessibleName = "Anwendung erfolgt selektiv"
    lblAnwendungSelektiv.Location = New System.Drawing.Point(26, 158)
    lblAnwendungSelektiv.Name = "lblAnwendungSelektiv"
    lblAnwendungSelektiv.Size = New System.Drawing.Size(300, 60)
    lblAnwendungSelektiv.StyleController = lcAnforderungen
    lblAnwendungSelektiv.TabIndex = 3
    lblAnwendungSelektiv.Text = resources.GetString("lblAnwendungSelektiv.Text")
    lblGeringeBegrenzteAnzahl.AccessibleDescription = "Erläuterung zur Anforderung der geringen, begrenzten Anzahl."
    lblGeringeBegrenzteAnzahl.AccessibleName = "Geringe, begrenzte Anzahl"
    lblGeringeBegrenzteAnzahl.Location = New System.Drawing.Point(26, 223)
    lblGeringeBegrenzteAnzahl.Name = "lblGeringeBegrenzteAnzahl"
    lblGeringeBegrenzteAnzahl.Size = New System.Drawing.Size(300, 60)
    lblGeringeBegrenzteAnzahl.StyleController = lcAnforderungen
    lblGeringeBegrenzteAnzahl.TabIndex = 5
    lblGeringeBegrenzteAnzahl.Text = resources.GetString("lblGeringeBegrenzteAnzahl.Text")
    lblBernerAbkommen.AccessibleDescription = "Erläuterung zur Bestätigung nach dem Berner Übereinkommen."
    lblBernerAbkommen.AccessibleName = "Erläuterung Berner Übereinkommen"
    lblBernerAbkommen.Location = New System.Drawing.Point(26, 38)
    lblBernerAbkommen.Name = "lblBernerAbkommen"
    lblBernerAbkommen.Size = New System.Drawing.Size(300, 70)
    lblBernerAbkommen.StyleController = lcChecks
    lblBernerAbkommen.TabIndex = 0
    lblBernerAbkommen.Text = resources.GetString("lblBernerAbkommen.Text")
    lblVSRL.AccessibleDescription = "Erläuterung zur Bestätigung nach der EU-Vogelschutzrichtlinie."
    lblVSRL.AccessibleName = "Erläuterung EU-Vogelschutzrichtlinie"
    lblVSRL.Location = New System.Drawing.Point(26, 113)
    lblVSRL.Name = "lblVSRL"
    lblVSRL.Size = New System.Drawing.Size(300, 70)
    lblVSRL.StyleController = lcChecks
    lblVSRL.TabIndex = 2
    lblVSRL.Text = resources.GetString("lblVSRL.Text")
    lblNichtSchaedlich.AccessibleDescription = "Erläuterung zum Nachweis, dass die Abweichung nicht schädlich ist."
    lblNichtSchaedlich.AccessibleName = "Erläuterung Nachweis der Unbedenklichkeit"
    lblNichtSchaedlich.Location = New System.Drawing.Point(26, 188)
    lblNichtSchaedlich.Name = "lblNichtSchaedlich"
    lblNichtSchaedlich.Size = New System.Drawing.Size(300, 70)
    lblNichtSchaedlich.StyleController = lcChecks
    lblNichtSchaedlich.TabIndex = 4
    lblNichtSchaedlich.Text = resources.GetString("lblNichtSchaedlich.Text")
    lblAlternative.AccessibleDescription = "Erläuterung zur Bestätigung, dass es keine Alternative gibt."
    lblAlternative.AccessibleName = "Erläuterung Alternativen"
    lblAlternative.Location = New System.Drawing.Point(26, 263)
    lblAlternative.Name = "lblAlternative"
    lblAlternative.Size = New System.Drawing.Size(300, 50)
    lblAlternative.StyleController = lcChecks
    lblAlternative.TabIndex = 6
    lblAlternative.Text = resources.GetString("lblAlternative.Text")
    lblAlternativen.AccessibleDescription = "Erläuterung zur Angabe verworfener Alternativlösungen."
    lblAlternativen.AccessibleName = "Erläuterung verworfene Alternativen"
    lblAlternativen.Location = New System.Drawing.Point(26, 318)
    lblAlternativen.Name = "lblAlternativen"
    lblAlternativen.Size = New System.Drawing.Size(300, 50)
    lblAlternativen.StyleController = lcChecks
    lblAlternativen.TabIndex = 8
    lblAlternativen.Text = resources.GetString("lblAlternativen.Text")
    itemReferenznummer.Control = txtReferenznummer
    itemReferenznummer.Location = New System.Drawing.Point(0, 0)
    itemReferenznummer.MaxSize = New System.Drawing.Size(0, 25)
    itemReferenznummer.MinSize = New System.Drawing.Size(54, 25)
    itemReferenznummer.Name = "itemReferenznummer"
    itemReferenznummer.Size = New System.Drawing.Size(622, 25)
    itemReferenznummer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemReferenznummer.Text = "&Ausnahme-Referenznummer"
    itemReferenznummerUser.Control = txtReferenznummerUser
    itemReferenznummerUser.Location = New System.Drawing.Point(0, 25)
    itemReferenznummerUser.MaxSize = New System.Drawing.Size(0, 25)
    itemReferenznummerUser.MinSize = New System.Drawing.Size(54, 25)
    itemReferenznummerUser.Name = "itemReferenznummerUser"
    itemReferenznummerUser.Size = New System.Drawing.Size(622, 25)
    itemReferenznummerUser.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemReferenznummerUser.Text = "&Nutzer-Referenznummer"
    itemUserID.Control = txtUserID
    itemUserID.Location = New System.Drawing.Point(0, 50)
    itemUserID.MaxSize = New System.Drawing.Size(0, 25)
    itemUserID.MinSize = New System.Drawing.Size(54, 25)
    itemUserID.Name = "itemUserID"
    itemUserID.Size = New System.Drawing.Size(622, 25)
    itemUserID.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemUserID.Text = "Nutzer-&ID"
    itemGueltigVon.Control = txtGueltigVon
    itemGueltigVon.Location = New System.Drawing.Point(0, 75)
    itemGueltigVon.MaxSize = New System.Drawing.Size(0, 25)
    itemGueltigVon.MinSize = New System.Drawing.Size(54, 25)
    itemGueltigVon.Name = "itemGueltigVon"
    itemGueltigVon.Size = New System.Drawing.Size(622, 25)
    itemGueltigVon.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemGueltigVon.Text = "Gültig a&b"
    itemGueltigBis.Control = txtGueltigBis
    itemGueltigBis.Location = New System.Drawing.Point(0, 100)
    itemGueltigBis.MaxSize = New System.Drawing.Size(0, 25)
    itemGueltigBis.MinSize = New System.Drawing.Size(54, 25)
    itemGueltigBis.Name = "itemGueltigBis"
    itemGueltigBis.Size = New System.Drawing.Size(622, 25)
    itemGueltigBis.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemGueltigBis.Text = "Gültig bi&s"
    itemBehoerde.Control = txtBehoerde
    itemBehoerde.Location = New System.Drawing.Point(0, 125)
    itemBehoerde.MaxSize = New System.Drawing.Size(0, 25)
    itemBehoerde.MinSize = New System.Drawing.Size(54, 25)
    itemBehoerde.Name = "itemBehoerde"
    itemBehoerde.Size = New System.Drawing.Size(622, 25)
    itemBehoerde.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemBehoerde.Text = "&Genehmigungsbehörde"
    itemAnzahlMaxIndividuen.Control = txtAnzahlMaxIndividuen
    itemAnzahlMaxIndividuen.Location = New System.Drawing.Point(0, 0)
    itemAnzahlMaxIndividuen.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlMaxIndividuen.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlMaxIndividuen.Name = "itemAnzahlMaxIndividuen"
    itemAnzahlMaxIndividuen.Size = New System.Drawing.Size(622, 25)
    itemAnzahlMaxIndividuen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlMaxIndividuen.Text = "&Individuen"
    itemAnzahlMaxEier.Control = txtAnzahlMaxEier
    itemAnzahlMaxEier.Location = New System.Drawing.Point(0, 25)
    itemAnzahlMaxEier.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlMaxEier.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlMaxEier.Name = "itemAnzahlMaxEier"
    itemAnzahlMaxEier.Size = New System.Drawing.Size(622, 25)
    itemAnzahlMaxEier.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlMaxEier.Text = "&Eier"
    itemAnzahlMaxNester.Control = txtAnzahlMaxNester
    itemAnzahlMaxNester.Location = New System.Drawing.Point(0, 50)
    itemAnzahlMaxNester.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlMaxNester.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlMaxNester.Name = "itemAnzahlMaxNester"
    itemAnzahlMaxNester.Size = New System.Drawing.Size(622, 25)
    itemAnzahlMaxNester.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlMaxNester.Text = "&Nester"
    itemAnzahlMaxBrutstaetten.Control = txtAnzahlMaxBrutstaetten
    itemAnzahlMaxBrutstaetten.Location = New System.Drawing.Point(0, 75)
    itemAnzahlMaxBrutstaetten.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlMaxBrutstaetten.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlMaxBrutstaetten.Name = "itemAnzahlMaxBrutstaetten"
    itemAnzahlMaxBrutstaetten.Size = New System.Drawing.Size(622, 25)
    itemAnzahlMaxBrutstaetten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlMaxBrutstaetten.Text = "&Brutstätten"
    itemAnzahlMaxRastplaetze.Control = txtAnzahlMaxRastplaetze
    itemAnzahlMaxRastplaetze.Location = New System.Drawing.Point(0, 100)
    itemAnzahlMaxRastplaetze.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlMaxRastplaetze.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlMaxRastplaetze.Name = "itemAnzahlMaxRastplaetze"
    itemAnzahlMaxRastplaetze.Size = New System.Drawing.Size(622, 25)
    itemAnzahlMaxRastplaetze.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlMaxRastplaetze.Text = "&Rastplätze"
    itemAnzahlMaxAndere.Control = txtAnzahlMaxAndere
    itemAnzahlMaxAndere.Location = New System.Drawing.Point(0, 125)
    itemAnzahlMaxAndere.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlMaxAndere.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlMaxAndere.Name = "itemAnzahlMaxAndere"
    itemAnzahlMaxAndere.Size = New System.Drawing.Size(622, 25)
    itemAnzahlMaxAndere.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlMaxAndere.Text = "&Andere (Einheit)"
    itemAnzahlMaxNoValues.Control = chkAnzahlMaxNoValues
    itemAnzahlMaxNoValues.Location = New System.Drawing.Point(0, 150)
    itemAnzahlMaxNoValues.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlMaxNoValues.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlMaxNoValues.Name = "itemAnzahlMaxNoValues"
    itemAnzahlMaxNoValues.Size = New System.Drawing.Size(622, 25)
    itemAnzahlMaxNoValues.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlMaxNoValues.TextVisible = False
    itemAnzahlRealIndividuen.Control = txtAnzahlRealIndividuen
    itemAnzahlRealIndividuen.Location = New System.Drawing.Point(0, 0)
    itemAnzahlRealIndividuen.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlRealIndividuen.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlRealIndividuen.Name = "itemAnzahlRealIndividuen"
    itemAnzahlRealIndividuen.Size = New System.Drawing.Size(622, 25)
    itemAnzahlRealIndividuen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlRealIndividuen.Text = "&Individuen"
    itemAnzahlRealEier.Control = txtAnzahlRealEier
    itemAnzahlRealEier.Location = New System.Drawing.Point(0, 25)
    itemAnzahlRealEier.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlRealEier.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlRealEier.Name = "itemAnzahlRealEier"
    itemAnzahlRealEier.Size = New System.Drawing.Size(622, 25)
    itemAnzahlRealEier.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlRealEier.Text = "&Eier"
    itemAnzahlRealNester.Control = txtAnzahlRealNester
    itemAnzahlRealNester.Location = New System.Drawing.Point(0, 50)
    itemAnzahlRealNester.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlRealNester.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlRealNester.Name = "itemAnzahlRealNester"
    itemAnzahlRealNester.Size = New System.Drawing.Size(622, 25)
    itemAnzahlRealNester.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlRealNester.Text = "&Nester"
    itemAnzahlRealBrutstaetten.Control = txtAnzahlRealBrutstaetten
    itemAnzahlRealBrutstaetten.Location = New System.Drawing.Point(0, 75)
    itemAnzahlRealBrutstaetten.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlRealBrutstaetten.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlRealBrutstaetten.Name = "itemAnzahlRealBrutstaetten"
    itemAnzahlRealBrutstaetten.Size = New System.Drawing.Size(622, 25)
    itemAnzahlRealBrutstaetten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlRealBrutstaetten.Text = "&Brutstätten"
    itemAnzahlRealRastplaetze.Control = txtAnzahlRealRastplaetze
    itemAnzahlRealRastplaetze.Location = New System.Drawing.Point(0, 100)
    itemAnzahlRealRastplaetze.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlRealRastplaetze.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlRealRastplaetze.Name = "itemAnzahlRealRastplaetze"
    itemAnzahlRealRastplaetze.Size = New System.Drawing.Size(622, 25)
    itemAnzahlRealRastplaetze.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlRealRastplaetze.Text = "&Rastplätze"
    itemAnzahlRealAndere.Control = txtAnzahlRealAndere
    itemAnzahlRealAndere.Location = New System.Drawing.Point(0, 125)
    itemAnzahlRealAndere.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlRealAndere.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlRealAndere.Name = "itemAnzahlRealAndere"
    itemAnzahlRealAndere.Size = New System.Drawing.Size(622, 25)
    itemAnzahlRealAndere.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlRealAndere.Text = "&Andere (Einheit)"
    itemAnzahlRealNoValues.Control = chkAnzahlRealNoValues
    itemAnzahlRealNoValues.Location = New System.Drawing.Point(0, 150)
    itemAnzahlRealNoValues.MaxSize = New System.Drawing.Size(0, 25)
    itemAnzahlRealNoValues.MinSize = New System.Drawing.Size(54, 25)
    itemAnzahlRealNoValues.Name = "itemAnzahlRealNoValues"
    itemAnzahlRealNoValues.Size = New System.Drawing.Size(622, 25)
    itemAnzahlRealNoValues.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnzahlRealNoValues.TextVisible = False
    itemAllBirdSpecies.Control = chkAllBirdSpecies
    itemAllBirdSpecies.Location = New System.Drawing.Point(0, 0)
    itemAllBirdSpecies.MaxSize = New System.Drawing.Size(0, 25)
    itemAllBirdSpecies.MinSize = New System.Drawing.Size(54, 25)
    itemAllBirdSpecies.Name = "itemAllBirdSpecies"
    itemAllBirdSpecies.Size = New System.Drawing.Size(622, 25)
    itemAllBirdSpecies.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAllBirdSpecies.TextVisible = False
    itemIsSensible.Control = chkIsSensible
    itemIsSensible.Location = New System.Drawing.Point(0, 25)
    itemIsSensible.MaxSize = New System.Drawing.Size(0, 25)
    itemIsSensible.MinSize = New System.Drawing.Size(54, 25)
    itemIsSensible.Name = "itemIsSensible"
    itemIsSensible.Size = New System.Drawing.Size(622, 25)
    itemIsSensible.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemIsSensible.TextVisible = False
    itemFileName.Control = txtFileName
    itemFileName.Location = New System.Drawing.Point(0, 0)
    itemFileName.MaxSize = New System.Drawing.Size(0, 25)
    itemFileName.MinSize = New System.Drawing.Size(54, 25)
    itemFileName.Name = "itemFileName"
    itemFileName.Size = New System.Drawing.Size(622, 25)
    itemFileName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemFileName.Text = "&Ausgabedatei"
    Page_Arten.Controls.Add(lcArten)
    Page_Arten.Name = "Page_Arten"
    Page_Arten.Size = New System.Drawing.Size(666, 353)
    lcArten.Controls.Add(lstSpecies)
    lcArten.Controls.Add(chkAllBirdSpecies)
    lcArten.Controls.Add(chkIsSensible)
    lcArten.Dock = System.Windows.Forms.DockStyle.Fill
    lcArten.Location = New System.Drawing.Point(0, 0)
    lcArten.Name = "lcArten"
    lcArten.Root = rootArten
    lcArten.Size = New System.Drawing.Size(666, 353)
    lcArten.TabIndex = 0
    lcArten.Text = "lcArten"
    lstSpecies.AccessibleDescription = "Arten, die von der Abweichung betroffen sind."
    lstSpecies.AccessibleName = "Von der Abweichung betroffene Arten"
    lstSpecies.AccessibleRole = System.Windows.Forms.AccessibleRole.List
    lstSpecies.Location = New System.Drawing.Point(26, 38)
    lstSpecies.Name = "lstSpecies"
    lstSpecies.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    lstSpecies.Size = New System.Drawing.Size(616, 178)
    lstSpecies.StyleController = lcArten
    lstSpecies.TabIndex = 0
    rootArten.GroupBordersVisible = False
    rootArten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Arten, grp_Arten_Check})
    rootArten.Name = "rootArten"
    rootArten.Size = New System.Drawing.Size(666, 353)
    rootArten.TextVisible = False
    grp_Arten.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions1, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Art hinzufügen", -1, True, Nothing, True, False, True, "AddSpecies", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions2, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "ausgewählte Art entfernen", -1, True, Nothing, True, False, True, "RemoveSpecies", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions3, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle Arten entfernen", -1, True, Nothing, True, False, True, "ClearSpecies", -1)})
    grp_Arten.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
    grp_Arten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemSpecies})
    grp_Arten.Location = New System.Drawing.Point(0, 0)
    grp_Arten.Name = "grp_Arten"
    grp_Arten.Size = New System.Drawing.Size(646, 218)
    grp_Arten.Text = "Von der Abweichung betroffene Arten"
    itemSpecies.Control = lstSpecies
    itemSpecies.Location = New System.Drawing.Point(0, 0)
    itemSpecies.Name = "itemSpecies"
    itemSpecies.Size = New System.Drawing.Size(622, 193)
    itemSpecies.TextVisible = False
    grp_Arten_Check.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAllBirdSpecies, itemIsSensible})
    grp_Arten_Check.Location = New System.Drawing.Point(0, 218)
    grp_Arten_Check.Name = "grp_Arten_Check"
    grp_Arten_Check.Size = New System.Drawing.Size(646, 115)
    grp_Arten_Check.Text = "Zusätzliche Optionen"
    Page_Lage.Controls.Add(lcLage)
    Page_Lage.Name = "Page_Lage"
    Page_Lage.Size = New System.Drawing.Size(666, 353)
    lcLage.Controls.Add(lstRegionen)
    lcLage.Controls.Add(txtLage)
    lcLage.Dock = System.Windows.Forms.DockStyle.Fill
    lcLage.Location = New System.Drawing.Point(0, 0)
    lcLage.Name = "lcLage"
    lcLage.Root = rootLage
    lcLage.Size = New System.Drawing.Size(666, 353)
    lcLage.TabIndex = 0
    lcLage.Text = "lcLage"
    lstRegionen.AccessibleDescription = "Regionen, die von der Abweichung betroffen sind."
    lstRegionen.AccessibleName = "Von der Abweichung betroffene Regionen"
    lstRegionen.AccessibleRole = System.Windows.Forms.AccessibleRole.List
    lstRegionen.Location = New System.Drawing.Point(26, 38)
    lstRegionen.Name = "lstRegionen"
    lstRegionen.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    lstRegionen.Size = New System.Drawing.Size(616, 118)
    lstRegionen.StyleController = lcLage
    lstRegionen.TabIndex = 0
    txtLage.AccessibleDescription = "Beschreibung der Lage in Worten."
    txtLage.AccessibleName = "Lagebeschreibung"
    txtLage.Location = New System.Drawing.Point(26, 216)
    txtLage.Name = "txtLage"
    txtLage.Size = New System.Drawing.Size(616, 112)
    txtLage.StyleController = lcLage
    txtLage.TabIndex = 1
    rootLage.GroupBordersVisible = False
    rootLage.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Lage_Regionen, grp_Lage_Beschreibung})
    rootLage.Name = "rootLage"
    rootLage.Size = New System.Drawing.Size(666, 353)
    rootLage.TextVisible = False
    grp_Lage_Regionen.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions4, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Region hinzufügen", -1, True, Nothing, True, False, True, "AddRegion", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions5, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "ausgewählte Region entfernen", -1, True, Nothing, True, False, True, "RemoveRegion", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions6, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle Regionen entfernen", -1, True, Nothing, True, False, True, "ClearRegion", -1)})
    grp_Lage_Regionen.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
    grp_Lage_Regionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemRegionen})
    grp_Lage_Regionen.Location = New System.Drawing.Point(0, 0)
    grp_Lage_Regionen.Name = "grp_Lage_Regionen"
    grp_Lage_Regionen.Size = New System.Drawing.Size(646, 158)
    grp_Lage_Regionen.Text = "Von der Abweichung betroffene Regionen"
    itemRegionen.Control = lstRegionen
    itemRegionen.Location = New System.Drawing.Point(0, 0)
    itemRegionen.Name = "itemRegionen"
    itemRegionen.Size = New System.Drawing.Size(622, 133)
    itemRegionen.TextVisible = False
    grp_Lage_Beschreibung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemLage})
    grp_Lage_Beschreibung.Location = New System.Drawing.Point(0, 158)
    grp_Lage_Beschreibung.Name = "grp_Lage_Beschreibung"
    grp_Lage_Beschreibung.Size = New System.Drawing.Size(646, 175)
    grp_Lage_Beschreibung.Text = "Lagebeschreibung"
    itemLage.Control = txtLage
    itemLage.Location = New System.Drawing.Point(0, 0)
    itemLage.Name = "itemLage"
    itemLage.Size = New System.Drawing.Size(622, 150)
    itemLage.TextVisible = False
    Page_Grund.Controls.Add(lcGrund)
    Page_Grund.Name = "Page_Grund"
    Page_Grund.Size = New System.Drawing.Size(666, 353)
    lcGrund.Controls.Add(lstGrund)
    lcGrund.Dock = System.Windows.Forms.DockStyle.Fill
    lcGrund.Location = New System.Drawing.Point(0, 0)
    lcGrund.Name = "lcGrund"
    lcGrund.Root = rootGrund
    lcGrund.Size = New System.Drawing.Size(666, 353)
    lcGrund.TabIndex = 0
    lcGrund.Text = "lcGrund"
    lstGrund.AccessibleDescription = "Gründe, aus denen die Abweichung notwendig ist."
    lstGrund.AccessibleName = "Gründe für die Abweichung"
    lstGrund.AccessibleRole = System.Windows.Forms.AccessibleRole.List
    lstGrund.Location = New System.Drawing.Point(26, 38)
    lstGrund.Name = "lstGrund"
    lstGrund.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    lstGrund.Size = New System.Drawing.Size(616, 293)
    lstGrund.StyleController = lcGrund
    lstGrund.TabIndex = 0
    rootGrund.GroupBordersVisible = False
    rootGrund.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Grund})
    rootGrund.Name = "rootGrund"
    rootGrund.Size = New System.Drawing.Size(666, 353)
    rootGrund.TextVisible = False
    grp_Grund.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions7, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Grund hinzufügen", -1, True, Nothing, True, False, True, "AddGrund", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions8, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "ausgewählten Grund entfernen", -1, True, Nothing, True, False, True, "RemoveGrund", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions9, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle Gründe entfernen", -1, True, Nothing, True, False, True, "ClearGrund", -1)})
    grp_Grund.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
    grp_Grund.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGrund})
    grp_Grund.Location = New System.Drawing.Point(0, 0)
    grp_Grund.Name = "grp_Grund"
    grp_Grund.Size = New System.Drawing.Size(646, 333)
    grp_Grund.Text = "Warum ist diese Abweichung notwendig?"
    itemGrund.Control = lstGrund
    itemGrund.Location = New System.Drawing.Point(0, 0)
    itemGrund.Name = "itemGrund"
    itemGrund.Size = New System.Drawing.Size(622, 308)
    itemGrund.TextVisible = False
    Page_Begruendung.Controls.Add(lcBegruendung)
    Page_Begruendung.Name = "Page_Begruendung"
    Page_Begruendung.Size = New System.Drawing.Size(666, 353)
    lcBegruendung.Controls.Add(lstBegruendung)
    lcBegruendung.Controls.Add(txtBegruendung)
    lcBegruendung.Dock = System.Windows.Forms.DockStyle.Fill
    lcBegruendung.Location = New System.Drawing.Point(0, 0)
    lcBegruendung.Name = "lcBegruendung"
    lcBegruendung.Root = rootBegruendung
    lcBegruendung.Size = New System.Drawing.Size(666, 353)
    lcBegruendung.TabIndex = 0
    lcBegruendung.Text = "lcBegruendung"
    lstBegruendung.AccessibleDescription = "Rechtliche Begründungen der Abweichung."
    lstBegruendung.AccessibleName = "Rechtliche Begründung der Abweichung"
    lstBegruendung.AccessibleRole = System.Windows.Forms.AccessibleRole.List
    lstBegruendung.Location = New System.Drawing.Point(26, 38)
    lstBegruendung.Name = "lstBegruendung"
    lstBegruendung.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    lstBegruendung.Size = New System.Drawing.Size(616, 118)
    lstBegruendung.StyleController = lcBegruendung
    lstBegruendung.TabIndex = 0
    txtBegruendung.AccessibleDescription = "Weitere Einzelheiten der rechtlichen Begründung."
    txtBegruendung.AccessibleName = "Weitere Einzelheiten der rechtlichen Begründung"
    txtBegruendung.Location = New System.Drawing.Point(26, 216)
    txtBegruendung.Name = "txtBegruendung"
    txtBegruendung.Size = New System.Drawing.Size(616, 112)
    txtBegruendung.StyleController = lcBegruendung
    txtBegruendung.TabIndex = 1
    rootBegruendung.GroupBordersVisible = False
    rootBegruendung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Begruendung, grp_Begruendung_Weiteres})
    rootBegruendung.Name = "rootBegruendung"
    rootBegruendung.Size = New System.Drawing.Size(666, 353)
    rootBegruendung.TextVisible = False
    grp_Begruendung.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions10, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Begründung hinzufügen", -1, True, Nothing, True, False, True, "AddBegruendung", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions11, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "ausgewählte Begründung entfernen", -1, True, Nothing, True, False, True, "RemoveBegruendung", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions12, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle Begründungen entfernen", -1, True, Nothing, True, False, True, "ClearBegruendung", -1)})
    grp_Begruendung.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
    grp_Begruendung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBegruendungListe})
    grp_Begruendung.Location = New System.Drawing.Point(0, 0)
    grp_Begruendung.Name = "grp_Begruendung"
    grp_Begruendung.Size = New System.Drawing.Size(646, 158)
    grp_Begruendung.Text = "Rechtliche Begründung der Abweichung"
    itemBegruendungListe.Control = lstBegruendung
    itemBegruendungListe.Location = New System.Drawing.Point(0, 0)
    itemBegruendungListe.Name = "itemBegruendungListe"
    itemBegruendungListe.Size = New System.Drawing.Size(622, 133)
    itemBegruendungListe.TextVisible = False
    grp_Begruendung_Weiteres.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBegruendungText})
    grp_Begruendung_Weiteres.Location = New System.Drawing.Point(0, 158)
    grp_Begruendung_Weiteres.Name = "grp_Begruendung_Weiteres"
    grp_Begruendung_Weiteres.Size = New System.Drawing.Size(646, 175)
    grp_Begruendung_Weiteres.Text = "Weitere Einzelheiten der rechtlichen Begründung"
    itemBegruendungText.Control = txtBegruendung
    itemBegruendungText.Location = New System.Drawing.Point(0, 0)
    itemBegruendungText.Name = "itemBegruendungText"
    itemBegruendungText.Size = New System.Drawing.Size(622, 150)
    itemBegruendungText.TextVisible = False
    Page_Anforderungen.Controls.Add(lcAnforderungen)
    Page_Anforderungen.Name = "Page_Anforderungen"
    Page_Anforderungen.Size = New System.Drawing.Size(666, 353)
    lcAnforderungen.Controls.Add(lblAnforderungen)
    lcAnforderungen.Controls.Add(lblUeberwachteBedingungen)
    lcAnforderungen.Controls.Add(txtUeberwachteBedingungen)
    lcAnforderungen.Controls.Add(lblAnwendungSelektiv)
    lcAnforderungen.Controls.Add(txtAnwendungSelektiv)
    lcAnforderungen.Controls.Add(lblGeringeBegrenzteAnzahl)
    lcAnforderungen.Controls.Add(txtGeringeBegrenzteAnzahl)
    lcAnforderungen.Dock = System.Windows.Forms.DockStyle.Fill
    lcAnforderungen.Location = New System.Drawing.Point(0, 0)
    lcAnforderungen.Name = "lcAnforderungen"
    lcAnforderungen.Root = rootAnforderungen
    lcAnforderungen.Size = New System.Drawing.Size(666, 353)
    lcAnforderungen.TabIndex = 0
    lcAnforderungen.Text = "lcAnforderungen"
    txtUeberwachteBedingungen.AccessibleDescription = "Nachweis, dass die Anwendung an streng überwachte Bedingungen geknüpft ist."
    txtUeberwachteBedingungen.AccessibleName = "Streng überwachte Bedingungen"
    txtUeberwachteBedingungen.AllowedChars = ""
    txtUeberwachteBedingungen.Location = New System.Drawing.Point(330, 93)
    txtUeberwachteBedingungen.MaxLength = 0
    txtUeberwachteBedingungen.Name = "txtUeberwachteBedingungen"
    txtUeberwachteBedingungen.SelectOnFocus = True
    txtUeberwachteBedingungen.Size = New System.Drawing.Size(312, 56)
    txtUeberwachteBedingungen.TabIndex = 2
    txtUeberwachteBedingungen.Value = ""
    txtAnwendungSelektiv.AccessibleDescription = "Nachweis, dass die Anwendung selektiv erfolgt."
    txtAnwendungSelektiv.AccessibleName = "Anwendung erfolgt selektiv"
    txtAnwendungSelektiv.AllowedChars = ""
    txtAnwendungSelektiv.Location = New System.Drawing.Point(330, 158)
    txtAnwendungSelektiv.MaxLength = 0
    txtAnwendungSelektiv.Name = "txtAnwendungSelektiv"
    txtAnwendungSelektiv.SelectOnFocus = True
    txtAnwendungSelektiv.Size = New System.Drawing.Size(312, 56)
    txtAnwendungSelektiv.TabIndex = 4
    txtAnwendungSelektiv.Value = ""
    txtGeringeBegrenzteAnzahl.AccessibleDescription = "Nachweis, dass die Abweichung nur für eine geringe, begrenzte Anzahl gilt."
    txtGeringeBegrenzteAnzahl.AccessibleName = "Geringe, begrenzte Anzahl"
    txtGeringeBegrenzteAnzahl.AllowedChars = ""
    txtGeringeBegrenzteAnzahl.Location = New System.Drawing.Point(330, 223)
    txtGeringeBegrenzteAnzahl.MaxLength = 0
    txtGeringeBegrenzteAnzahl.Name = "txtGeringeBegrenzteAnzahl"
    txtGeringeBegrenzteAnzahl.SelectOnFocus = True
    txtGeringeBegrenzteAnzahl.Size = New System.Drawing.Size(312, 56)
    txtGeringeBegrenzteAnzahl.TabIndex = 6
    txtGeringeBegrenzteAnzahl.Value = ""
    rootAnforderungen.GroupBordersVisible = False
    rootAnforderungen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Anforderungen})
    rootAnforderungen.Name = "rootAnforderungen"
    rootAnforderungen.Size = New System.Drawing.Size(666, 353)
    rootAnforderungen.TextVisible = False
    grp_Anforderungen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAnforderungenText, grp_UeberwachteBedingungen, grp_AnwendungSelektiv, grp_GeringeBegrenzteAnzahl})
    grp_Anforderungen.Location = New System.Drawing.Point(0, 0)
    grp_Anforderungen.Name = "grp_Anforderungen"
    grp_Anforderungen.Size = New System.Drawing.Size(646, 333)
    grp_Anforderungen.Text = "Anforderungen an die Abweichung"
    itemAnforderungenText.Control = lblAnforderungen
    itemAnforderungenText.Location = New System.Drawing.Point(0, 0)
    itemAnforderungenText.MaxSize = New System.Drawing.Size(0, 55)
    itemAnforderungenText.MinSize = New System.Drawing.Size(54, 55)
    itemAnforderungenText.Name = "itemAnforderungenText"
    itemAnforderungenText.Size = New System.Drawing.Size(622, 55)
    itemAnforderungenText.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnforderungenText.TextVisible = False
    grp_UeberwachteBedingungen.GroupBordersVisible = False
    grp_UeberwachteBedingungen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemUeberwachteBedingungenText, itemUeberwachteBedingungen})
    grp_UeberwachteBedingungen.Location = New System.Drawing.Point(0, 55)
    grp_UeberwachteBedingungen.Name = "grp_UeberwachteBedingungen"
    grp_UeberwachteBedingungen.Size = New System.Drawing.Size(622, 65)
    grp_UeberwachteBedingungen.TextVisible = False
    itemUeberwachteBedingungenText.Control = lblUeberwachteBedingungen
    itemUeberwachteBedingungenText.Location = New System.Drawing.Point(0, 0)
    itemUeberwachteBedingungenText.MaxSize = New System.Drawing.Size(304, 65)
    itemUeberwachteBedingungenText.MinSize = New System.Drawing.Size(304, 65)
    itemUeberwachteBedingungenText.Name = "itemUeberwachteBedingungenText"
    itemUeberwachteBedingungenText.Size = New System.Drawing.Size(304, 65)
    itemUeberwachteBedingungenText.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemUeberwachteBedingungenText.TextVisible = False
    itemUeberwachteBedingungen.Control = txtUeberwachteBedingungen
    itemUeberwachteBedingungen.Location = New System.Drawing.Point(304, 0)
    itemUeberwachteBedingungen.MaxSize = New System.Drawing.Size(0, 65)
    itemUeberwachteBedingungen.MinSize = New System.Drawing.Size(54, 65)
    itemUeberwachteBedingungen.Name = "itemUeberwachteBedingungen"
    itemUeberwachteBedingungen.Size = New System.Drawing.Size(318, 65)
    itemUeberwachteBedingungen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemUeberwachteBedingungen.TextVisible = False
    grp_AnwendungSelektiv.GroupBordersVisible = False
    grp_AnwendungSelektiv.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAnwendungSelektivText, itemAnwendungSelektiv})
    grp_AnwendungSelektiv.Location = New System.Drawing.Point(0, 120)
    grp_AnwendungSelektiv.Name = "grp_AnwendungSelektiv"
    grp_AnwendungSelektiv.Size = New System.Drawing.Size(622, 65)
    grp_AnwendungSelektiv.TextVisible = False
    itemAnwendungSelektivText.Control = lblAnwendungSelektiv
    itemAnwendungSelektivText.Location = New System.Drawing.Point(0, 0)
    itemAnwendungSelektivText.MaxSize = New System.Drawing.Size(304, 65)
    itemAnwendungSelektivText.MinSize = New System.Drawing.Size(304, 65)
    itemAnwendungSelektivText.Name = "itemAnwendungSelektivText"
    itemAnwendungSelektivText.Size = New System.Drawing.Size(304, 65)
    itemAnwendungSelektivText.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnwendungSelektivText.TextVisible = False
    itemAnwendungSelektiv.Control = txtAnwendungSelektiv
    itemAnwendungSelektiv.Location = New System.Drawing.Point(304, 0)
    itemAnwendungSelektiv.MaxSize = New System.Drawing.Size(0, 65)
    itemAnwendungSelektiv.MinSize = New System.Drawing.Size(54, 65)
    itemAnwendungSelektiv.Name = "itemAnwendungSelektiv"
    itemAnwendungSelektiv.Size = New System.Drawing.Size(318, 65)
    itemAnwendungSelektiv.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAnwendungSelektiv.TextVisible = False
    grp_GeringeBegrenzteAnzahl.GroupBordersVisible = False
    grp_GeringeBegrenzteAnzahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGeringeBegrenzteAnzahlText, itemGeringeBegrenzteAnzahl})
    grp_GeringeBegrenzteAnzahl.Location = New System.Drawing.Point(0, 185)
    grp_GeringeBegrenzteAnzahl.Name = "grp_GeringeBegrenzteAnzahl"
    grp_GeringeBegrenzteAnzahl.Size = New System.Drawing.Size(622, 123)
    grp_GeringeBegrenzteAnzahl.TextVisible = False
    itemGeringeBegrenzteAnzahlText.Control = lblGeringeBegrenzteAnzahl
    itemGeringeBegrenzteAnzahlText.Location = New System.Drawing.Point(0, 0)
    itemGeringeBegrenzteAnzahlText.MaxSize = New System.Drawing.Size(304, 65)
    itemGeringeBegrenzteAnzahlText.MinSize = New System.Drawing.Size(304, 65)
    itemGeringeBegrenzteAnzahlText.Name = "itemGeringeBegrenzteAnzahlText"
    itemGeringeBegrenzteAnzahlText.Size = New System.Drawing.Size(304, 65)
    itemGeringeBegrenzteAnzahlText.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemGeringeBegrenzteAnzahlText.TextVisible = False
    itemGeringeBegrenzteAnzahl.Control = txtGeringeBegrenzteAnzahl
    itemGeringeBegrenzteAnzahl.Location = New System.Drawing.Point(304, 0)
    itemGeringeBegrenzteAnzahl.MaxSize = New System.Drawing.Size(0, 65)
    itemGeringeBegrenzteAnzahl.MinSize = New System.Drawing.Size(54, 65)
    itemGeringeBegrenzteAnzahl.Name = "itemGeringeBegrenzteAnzahl"
    itemGeringeBegrenzteAnzahl.Size = New System.Drawing.Size(318, 65)
    itemGeringeBegrenzteAnzahl.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemGeringeBegrenzteAnzahl.TextVisible = False
    Page_Taetigkeit.Controls.Add(lcTaetigkeit)
    Page_Taetigkeit.Name = "Page_Taetigkeit"
    Page_Taetigkeit.Size = New System.Drawing.Size(666, 353)
    lcTaetigkeit.Controls.Add(lstTaetigkeiten)
    lcTaetigkeit.Controls.Add(lstWeitereTaetigkeiten)
    lcTaetigkeit.Controls.Add(txtTaetigkeitWeitereAngaben)
    lcTaetigkeit.Dock = System.Windows.Forms.DockStyle.Fill
    lcTaetigkeit.Location = New System.Drawing.Point(0, 0)
    lcTaetigkeit.Name = "lcTaetigkeit"
    lcTaetigkeit.Root = rootTaetigkeit
    lcTaetigkeit.Size = New System.Drawing.Size(666, 353)
    lcTaetigkeit.TabIndex = 0
    lcTaetigkeit.Text = "lcTaetigkeit"
    lstTaetigkeiten.AccessibleDescription = "Wichtigste von der Abweichung betroffene Tätigkeit."
    lstTaetigkeiten.AccessibleName = "Wichtigste von der Abweichung betroffene Tätigkeit"
    lstTaetigkeiten.AccessibleRole = System.Windows.Forms.AccessibleRole.List
    lstTaetigkeiten.Location = New System.Drawing.Point(26, 38)
    lstTaetigkeiten.Name = "lstTaetigkeiten"
    lstTaetigkeiten.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    lstTaetigkeiten.Size = New System.Drawing.Size(616, 68)
    lstTaetigkeiten.StyleController = lcTaetigkeit
    lstTaetigkeiten.TabIndex = 0
    lstWeitereTaetigkeiten.AccessibleDescription = "Weitere von der Abweichung betroffene Tätigkeiten."
    lstWeitereTaetigkeiten.AccessibleName = "Weitere von der Abweichung betroffene Tätigkeiten"
    lstWeitereTaetigkeiten.AccessibleRole = System.Windows.Forms.AccessibleRole.List
    lstWeitereTaetigkeiten.Location = New System.Drawing.Point(26, 146)
    lstWeitereTaetigkeiten.Name = "lstWeitereTaetigkeiten"
    lstWeitereTaetigkeiten.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    lstWeitereTaetigkeiten.Size = New System.Drawing.Size(616, 68)
    lstWeitereTaetigkeiten.StyleController = lcTaetigkeit
    lstWeitereTaetigkeiten.TabIndex = 1
    txtTaetigkeitWeitereAngaben.AccessibleDescription = "Weitere Angaben zu den wichtigsten betroffenen Tätigkeiten."
    txtTaetigkeitWeitereAngaben.AccessibleName = "Weitere Angaben zu den Tätigkeiten"
    txtTaetigkeitWeitereAngaben.Location = New System.Drawing.Point(26, 254)
    txtTaetigkeitWeitereAngaben.Name = "txtTaetigkeitWeitereAngaben"
    txtTaetigkeitWeitereAngaben.Size = New System.Drawing.Size(616, 74)
    txtTaetigkeitWeitereAngaben.StyleController = lcTaetigkeit
    txtTaetigkeitWeitereAngaben.TabIndex = 2
    rootTaetigkeit.GroupBordersVisible = False
    rootTaetigkeit.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Taetigkeiten, grp_WeitereTaetigkeiten, grp_TaetigkeitBegruendung})
    rootTaetigkeit.Name = "rootTaetigkeit"
    rootTaetigkeit.Size = New System.Drawing.Size(666, 353)
    rootTaetigkeit.TextVisible = False
    grp_Taetigkeiten.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions13, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Tätigkeit hinzufügen", -1, True, Nothing, True, False, True, "AddTaetigkeiten", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions14, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "ausgewählte Tätigkeit entfernen", -1, True, Nothing, True, False, True, "RemoveTaetigkeiten", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions15, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle Tätigkeiten entfernen", -1, True, Nothing, True, False, True, "ClearTaetigkeiten", -1)})
    grp_Taetigkeiten.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
    grp_Taetigkeiten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemTaetigkeiten})
    grp_Taetigkeiten.Location = New System.Drawing.Point(0, 0)
    grp_Taetigkeiten.Name = "grp_Taetigkeiten"
    grp_Taetigkeiten.Size = New System.Drawing.Size(646, 108)
    grp_Taetigkeiten.Text = "Wichtigste von der Abweichung betroffene Tätigkeit"
    itemTaetigkeiten.Control = lstTaetigkeiten
    itemTaetigkeiten.Location = New System.Drawing.Point(0, 0)
    itemTaetigkeiten.Name = "itemTaetigkeiten"
    itemTaetigkeiten.Size = New System.Drawing.Size(622, 83)
    itemTaetigkeiten.TextVisible = False
    grp_WeitereTaetigkeiten.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions16, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "weitere Tätigkeit hinzufügen", -1, True, Nothing, True, False, True, "AddWeitereTaetigkeiten", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions17, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "ausgewählte weitere Tätigkeit entfernen", -1, True, Nothing, True, False, True, "RemoveWeitereTaetigkeiten", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions18, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle weiteren Tätigkeiten entfernen", -1, True, Nothing, True, False, True, "ClearWeitereTaetigkeiten", -1)})
    grp_WeitereTaetigkeiten.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
    grp_WeitereTaetigkeiten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemWeitereTaetigkeiten})
    grp_WeitereTaetigkeiten.Location = New System.Drawing.Point(0, 108)
    grp_WeitereTaetigkeiten.Name = "grp_WeitereTaetigkeiten"
    grp_WeitereTaetigkeiten.Size = New System.Drawing.Size(646, 108)
    grp_WeitereTaetigkeiten.Text = "Weitere von der Abweichung betroffene Tätigkeiten"
    itemWeitereTaetigkeiten.Control = lstWeitereTaetigkeiten
    itemWeitereTaetigkeiten.Location = New System.Drawing.Point(0, 0)
    itemWeitereTaetigkeiten.Name = "itemWeitereTaetigkeiten"
    itemWeitereTaetigkeiten.Size = New System.Drawing.Size(622, 83)
    itemWeitereTaetigkeiten.TextVisible = False
    grp_TaetigkeitBegruendung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemTaetigkeitWeitereAngaben})
    grp_TaetigkeitBegruendung.Location = New System.Drawing.Point(0, 216)
    grp_TaetigkeitBegruendung.Name = "grp_TaetigkeitBegruendung"
    grp_TaetigkeitBegruendung.Size = New System.Drawing.Size(646, 117)
    grp_TaetigkeitBegruendung.Text = "Weitere Angaben zu den wichtigsten von der Abweichung betroffenen Tätigkeiten"
    itemTaetigkeitWeitereAngaben.Control = txtTaetigkeitWeitereAngaben
    itemTaetigkeitWeitereAngaben.Location = New System.Drawing.Point(0, 0)
    itemTaetigkeitWeitereAngaben.Name = "itemTaetigkeitWeitereAngaben"
    itemTaetigkeitWeitereAngaben.Size = New System.Drawing.Size(622, 92)
    itemTaetigkeitWeitereAngaben.TextVisible = False
    Page_Methoden.Controls.Add(lcMethoden)
    Page_Methoden.Name = "Page_Methoden"
    Page_Methoden.Size = New System.Drawing.Size(666, 353)
    lcMethoden.Controls.Add(lstMethoden)
    lcMethoden.Controls.Add(txtMethodeWeiteres)
    lcMethoden.Dock = System.Windows.Forms.DockStyle.Fill
    lcMethoden.Location = New System.Drawing.Point(0, 0)
    lcMethoden.Name = "lcMethoden"
    lcMethoden.Root = rootMethoden
    lcMethoden.Size = New System.Drawing.Size(666, 353)
    lcMethoden.TabIndex = 0
    lcMethoden.Text = "lcMethoden"
    lstMethoden.AccessibleDescription = "Im Rahmen der Abweichung verwendete Mittel, Vereinbarungen oder Methoden."
    lstMethoden.AccessibleName = "Verwendete Mittel, Vereinbarungen oder Methoden"
    lstMethoden.AccessibleRole = System.Windows.Forms.AccessibleRole.List
    lstMethoden.Location = New System.Drawing.Point(26, 38)
    lstMethoden.Name = "lstMethoden"
    lstMethoden.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    lstMethoden.Size = New System.Drawing.Size(616, 118)
    lstMethoden.StyleController = lcMethoden
    lstMethoden.TabIndex = 0
    txtMethodeWeiteres.AccessibleDescription = "Weitere Angaben zu den verbotenen Methoden."
    txtMethodeWeiteres.AccessibleName = "Weitere Angaben zu den Methoden"
    txtMethodeWeiteres.Location = New System.Drawing.Point(26, 216)
    txtMethodeWeiteres.Name = "txtMethodeWeiteres"
    txtMethodeWeiteres.Size = New System.Drawing.Size(616, 112)
    txtMethodeWeiteres.StyleController = lcMethoden
    txtMethodeWeiteres.TabIndex = 1
    rootMethoden.GroupBordersVisible = False
    rootMethoden.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Methoden, grp_MethodenWeiteres})
    rootMethoden.Name = "rootMethoden"
    rootMethoden.Size = New System.Drawing.Size(666, 353)
    rootMethoden.TextVisible = False
    grp_Methoden.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions19, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Methode hinzufügen", -1, True, Nothing, True, False, True, "AddMethode", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions20, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "ausgewählte Methode entfernen", -1, True, Nothing, True, False, True, "RemoveMethode", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions21, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle Methoden entfernen", -1, True, Nothing, True, False, True, "ClearMethode", -1)})
    grp_Methoden.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
    grp_Methoden.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemMethoden})
    grp_Methoden.Location = New System.Drawing.Point(0, 0)
    grp_Methoden.Name = "grp_Methoden"
    grp_Methoden.Size = New System.Drawing.Size(646, 158)
    grp_Methoden.Text = "Im Rahmen der Abweichung verwendete Mittel, Vereinbarungen oder Methoden"
    itemMethoden.Control = lstMethoden
    itemMethoden.Location = New System.Drawing.Point(0, 0)
    itemMethoden.Name = "itemMethoden"
    itemMethoden.Size = New System.Drawing.Size(622, 133)
    itemMethoden.TextVisible = False
    grp_MethodenWeiteres.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemMethodeWeiteres})
    grp_MethodenWeiteres.Location = New System.Drawing.Point(0, 158)
    grp_MethodenWeiteres.Name = "grp_MethodenWeiteres"
    grp_MethodenWeiteres.Size = New System.Drawing.Size(646, 175)
    grp_MethodenWeiteres.Text = "Weitere Angaben zu den verbotenen Methoden, die im Rahmen der Abweichung verwendet werden"
    itemMethodeWeiteres.Control = txtMethodeWeiteres
    itemMethodeWeiteres.Location = New System.Drawing.Point(0, 0)
    itemMethodeWeiteres.Name = "itemMethodeWeiteres"
    itemMethodeWeiteres.Size = New System.Drawing.Size(622, 150)
    itemMethodeWeiteres.TextVisible = False
    Page_Befoerderungsmittel.Controls.Add(lcBefoerderungsmittel)
    Page_Befoerderungsmittel.Name = "Page_Befoerderungsmittel"
    Page_Befoerderungsmittel.Size = New System.Drawing.Size(666, 353)
    lcBefoerderungsmittel.Controls.Add(lstBefoerderungsmittel)
    lcBefoerderungsmittel.Dock = System.Windows.Forms.DockStyle.Fill
    lcBefoerderungsmittel.Location = New System.Drawing.Point(0, 0)
    lcBefoerderungsmittel.Name = "lcBefoerderungsmittel"
    lcBefoerderungsmittel.Root = rootBefoerderungsmittel
    lcBefoerderungsmittel.Size = New System.Drawing.Size(666, 353)
    lcBefoerderungsmittel.TabIndex = 0
    lcBefoerderungsmittel.Text = "lcBefoerderungsmittel"
    lstBefoerderungsmittel.AccessibleDescription = "Im Rahmen der Abweichung verwendete Beförderungsmittel."
    lstBefoerderungsmittel.AccessibleName = "Verwendete Beförderungsmittel"
    lstBefoerderungsmittel.AccessibleRole = System.Windows.Forms.AccessibleRole.List
    lstBefoerderungsmittel.Location = New System.Drawing.Point(26, 38)
    lstBefoerderungsmittel.Name = "lstBefoerderungsmittel"
    lstBefoerderungsmittel.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    lstBefoerderungsmittel.Size = New System.Drawing.Size(616, 293)
    lstBefoerderungsmittel.StyleController = lcBefoerderungsmittel
    lstBefoerderungsmittel.TabIndex = 0
    rootBefoerderungsmittel.GroupBordersVisible = False
    rootBefoerderungsmittel.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Befoerderungsmittel})
    rootBefoerderungsmittel.Name = "rootBefoerderungsmittel"
    rootBefoerderungsmittel.Size = New System.Drawing.Size(666, 353)
    rootBefoerderungsmittel.TextVisible = False
    grp_Befoerderungsmittel.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions22, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Beförderungsmittel hinzufügen", -1, True, Nothing, True, False, True, "AddBefoerderungsmittel", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions23, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "ausgewähltes Beförderungsmittel entfernen", -1, True, Nothing, True, False, True, "RemoveBefoerderungsmittel", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions24, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle Beförderungsmittel entfernen", -1, True, Nothing, True, False, True, "ClearBefoerderungsmittel", -1)})
    grp_Befoerderungsmittel.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
    grp_Befoerderungsmittel.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBefoerderungsmittel})
    grp_Befoerderungsmittel.Location = New System.Drawing.Point(0, 0)
    grp_Befoerderungsmittel.Name = "grp_Befoerderungsmittel"
    grp_Befoerderungsmittel.Size = New System.Drawing.Size(646, 333)
    grp_Befoerderungsmittel.Text = "Im Rahmen der Abweichung verwendete Beförderungsmittel"
    itemBefoerderungsmittel.Control = lstBefoerderungsmittel
    itemBefoerderungsmittel.Location = New System.Drawing.Point(0, 0)
    itemBefoerderungsmittel.Name = "itemBefoerderungsmittel"
    itemBefoerderungsmittel.Size = New System.Drawing.Size(622, 308)
    itemBefoerderungsmittel.TextVisible = False
    Page_Anzahl_Max.Controls.Add(lcAnzahlMax)
    Page_Anzahl_Max.Name = "Page_Anzahl_Max"
    Page_Anzahl_Max.Size = New System.Drawing.Size(666, 353)
    lcAnzahlMax.Controls.Add(txtAnzahlMaxIndividuen)
    lcAnzahlMax.Controls.Add(txtAnzahlMaxEier)
    lcAnzahlMax.Controls.Add(txtAnzahlMaxNester)
    lcAnzahlMax.Controls.Add(txtAnzahlMaxBrutstaetten)
    lcAnzahlMax.Controls.Add(txtAnzahlMaxRastplaetze)
    lcAnzahlMax.Controls.Add(txtAnzahlMaxAndere)
    lcAnzahlMax.Controls.Add(chkAnzahlMaxNoValues)
    lcAnzahlMax.Controls.Add(txtAnzahlMaxBegruendung)
    lcAnzahlMax.Dock = System.Windows.Forms.DockStyle.Fill
    lcAnzahlMax.Location = New System.Drawing.Point(0, 0)
    lcAnzahlMax.Name = "lcAnzahlMax"
    lcAnzahlMax.Root = rootAnzahlMax
    lcAnzahlMax.Size = New System.Drawing.Size(666, 353)
    lcAnzahlMax.TabIndex = 0
    lcAnzahlMax.Text = "lcAnzahlMax"
    txtAnzahlMaxBegruendung.AccessibleDescription = "Begründung, falls keine Höchstzahl angegeben werden kann."
    txtAnzahlMaxBegruendung.AccessibleName = "Begründung ohne Höchstzahl"
    txtAnzahlMaxBegruendung.Location = New System.Drawing.Point(26, 253)
    txtAnzahlMaxBegruendung.Name = "txtAnzahlMaxBegruendung"
    txtAnzahlMaxBegruendung.Size = New System.Drawing.Size(616, 75)
    txtAnzahlMaxBegruendung.StyleController = lcAnzahlMax
    txtAnzahlMaxBegruendung.TabIndex = 7
    rootAnzahlMax.GroupBordersVisible = False
    rootAnzahlMax.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Anzahl_Max, grp_Anzahl_Max_Begruendung})
    rootAnzahlMax.Name = "rootAnzahlMax"
    rootAnzahlMax.Size = New System.Drawing.Size(666, 353)
    rootAnzahlMax.TextVisible = False
    grp_Anzahl_Max.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAnzahlMaxIndividuen, itemAnzahlMaxEier, itemAnzahlMaxNester, itemAnzahlMaxBrutstaetten, itemAnzahlMaxRastplaetze, itemAnzahlMaxAndere, itemAnzahlMaxNoValues})
    grp_Anzahl_Max.Location = New System.Drawing.Point(0, 0)
    grp_Anzahl_Max.Name = "grp_Anzahl_Max"
    grp_Anzahl_Max.Size = New System.Drawing.Size(646, 200)
    grp_Anzahl_Max.Text = "Höchstzahl der von der Abweichung betroffenen Individuen, Eier, Nester, Brutstätten oder Rastplätze"
    grp_Anzahl_Max_Begruendung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAnzahlMaxBegruendung})
    grp_Anzahl_Max_Begruendung.Location = New System.Drawing.Point(0, 200)
    grp_Anzahl_Max_Begruendung.Name = "grp_Anzahl_Max_Begruendung"
    grp_Anzahl_Max_Begruendung.Size = New System.Drawing.Size(646, 133)
    grp_Anzahl_Max_Begruendung.Text = "Begründung, falls keine Höchstzahl angegeben werden kann"
    itemAnzahlMaxBegruendung.Control = txtAnzahlMaxBegruendung
    itemAnzahlMaxBegruendung.Location = New System.Drawing.Point(0, 0)
    itemAnzahlMaxBegruendung.Name = "itemAnzahlMaxBegruendung"
    itemAnzahlMaxBegruendung.Size = New System.Drawing.Size(622, 108)
    itemAnzahlMaxBegruendung.TextVisible = False
    Page_Anzahl_Real.Controls.Add(lcAnzahlReal)
    Page_Anzahl_Real.Name = "Page_Anzahl_Real"
    Page_Anzahl_Real.Size = New System.Drawing.Size(666, 353)
    lcAnzahlReal.Controls.Add(txtAnzahlRealIndividuen)
    lcAnzahlReal.Controls.Add(txtAnzahlRealEier)
    lcAnzahlReal.Controls.Add(txtAnzahlRealNester)
    lcAnzahlReal.Controls.Add(txtAnzahlRealBrutstaetten)
    lcAnzahlReal.Controls.Add(txtAnzahlRealRastplaetze)
    lcAnzahlReal.Controls.Add(txtAnzahlRealAndere)
    lcAnzahlReal.Controls.Add(chkAnzahlRealNoValues)
    lcAnzahlReal.Controls.Add(txtAnzahlRealBegruendung)
    lcAnzahlReal.Dock = System.Windows.Forms.DockStyle.Fill
    lcAnzahlReal.Location = New System.Drawing.Point(0, 0)
    lcAnzahlReal.Name = "lcAnzahlReal"
    lcAnzahlReal.Root = rootAnzahlReal
    lcAnzahlReal.Size = New System.Drawing.Size(666, 353)
    lcAnzahlReal.TabIndex = 0
    lcAnzahlReal.Text = "lcAnzahlReal"
    txtAnzahlRealBegruendung.AccessibleDescription = "Begründung, falls keine Zahl angegeben werden kann."
    txtAnzahlRealBegruendung.AccessibleName = "Begründung ohne Zahlenangabe"
    txtAnzahlRealBegruendung.Location = New System.Drawing.Point(26, 253)
    txtAnzahlRealBegruendung.Name = "txtAnzahlRealBegruendung"
    txtAnzahlRealBegruendung.Size = New System.Drawing.Size(616, 75)
    txtAnzahlRealBegruendung.StyleController = lcAnzahlReal
    txtAnzahlRealBegruendung.TabIndex = 7
    rootAnzahlReal.GroupBordersVisible = False
    rootAnzahlReal.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Anzahl_Real, grp_Anzahl_Real_Begruendung})
    rootAnzahlReal.Name = "rootAnzahlReal"
    rootAnzahlReal.Size = New System.Drawing.Size(666, 353)
    rootAnzahlReal.TextVisible = False
    grp_Anzahl_Real.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAnzahlRealIndividuen, itemAnzahlRealEier, itemAnzahlRealNester, itemAnzahlRealBrutstaetten, itemAnzahlRealRastplaetze, itemAnzahlRealAndere, itemAnzahlRealNoValues})
    grp_Anzahl_Real.Location = New System.Drawing.Point(0, 0)
    grp_Anzahl_Real.Name = "grp_Anzahl_Real"
    grp_Anzahl_Real.Size = New System.Drawing.Size(646, 200)
    grp_Anzahl_Real.Text = "Zahl der von der Abweichung tatsächlich betroffenen Individuen, Eier, Nester, Brutstätten oder Rastplätze"
    grp_Anzahl_Real_Begruendung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAnzahlRealBegruendung})
    grp_Anzahl_Real_Begruendung.Location = New System.Drawing.Point(0, 200)
    grp_Anzahl_Real_Begruendung.Name = "grp_Anzahl_Real_Begruendung"
    grp_Anzahl_Real_Begruendung.Size = New System.Drawing.Size(646, 133)
    grp_Anzahl_Real_Begruendung.Text = "Begründung, falls keine Höchstzahl angegeben werden kann"
    itemAnzahlRealBegruendung.Control = txtAnzahlRealBegruendung
    itemAnzahlRealBegruendung.Location = New System.Drawing.Point(0, 0)
    itemAnzahlRealBegruendung.Name = "itemAnzahlRealBegruendung"
    itemAnzahlRealBegruendung.Size = New System.Drawing.Size(622, 108)
    itemAnzahlRealBegruendung.TextVisible = False
    Page_Checks.Controls.Add(lcChecks)
    Page_Checks.Name = "Page_Checks"
    Page_Checks.Size = New System.Drawing.Size(666, 353)
    lcChecks.Controls.Add(lblBernerAbkommen)
    lcChecks.Controls.Add(txtBernerAbkommen)
    lcChecks.Controls.Add(lblVSRL)
    lcChecks.Controls.Add(txtVSRL)
    lcChecks.Controls.Add(lblNichtSchaedlich)
    lcChecks.Controls.Add(txtNichtSchaedlich)
    lcChecks.Controls.Add(lblAlternative)
    lcChecks.Controls.Add(txtKeineAlternative)
    lcChecks.Controls.Add(lblAlternativen)
    lcChecks.Controls.Add(txtAlternativen)
    lcChecks.Dock = System.Windows.Forms.DockStyle.Fill
    lcChecks.Location = New System.Drawing.Point(0, 0)
    lcChecks.Name = "lcChecks"
    lcChecks.Root = rootChecks
    lcChecks.Size = New System.Drawing.Size(666, 353)
    lcChecks.TabIndex = 0
    lcChecks.Text = "lcChecks"
    txtNichtSchaedlich.AccessibleDescription = "Nachweis, dass die Abweichung für die Population nicht schädlich ist."
    txtNichtSchaedlich.AccessibleName = "Nachweis der Unbedenklichkeit"
    txtNichtSchaedlich.AllowedChars = ""
    txtNichtSchaedlich.Location = New System.Drawing.Point(330, 188)
    txtNichtSchaedlich.MaxLength = 0
    txtNichtSchaedlich.Name = "txtNichtSchaedlich"
    txtNichtSchaedlich.SelectOnFocus = True
    txtNichtSchaedlich.Size = New System.Drawing.Size(312, 66)
    txtNichtSchaedlich.TabIndex = 5
    txtNichtSchaedlich.Value = ""
    txtAlternativen.AccessibleDescription = "Verworfene Alternativlösungen."
    txtAlternativen.AccessibleName = "Verworfene Alternativlösungen"
    txtAlternativen.AllowedChars = ""
    txtAlternativen.Location = New System.Drawing.Point(330, 318)
    txtAlternativen.MaxLength = 0
    txtAlternativen.Name = "txtAlternativen"
    txtAlternativen.SelectOnFocus = True
    txtAlternativen.Size = New System.Drawing.Size(312, 46)
    txtAlternativen.TabIndex = 9
    txtAlternativen.Value = ""
    rootChecks.GroupBordersVisible = False
    rootChecks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Checks})
    rootChecks.Name = "rootChecks"
    rootChecks.Size = New System.Drawing.Size(666, 353)
    rootChecks.TextVisible = False
    grp_Checks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_ChecksBerner, grp_ChecksVSRL, grp_ChecksNichtSchaedlich, grp_ChecksAlternative, grp_ChecksAlternativen})
    grp_Checks.Location = New System.Drawing.Point(0, 0)
    grp_Checks.Name = "grp_Checks"
    grp_Checks.Size = New System.Drawing.Size(646, 333)
    grp_Checks.Text = "Bestätigen Sie die Notwendigkeit der Abweichung"
    grp_ChecksBerner.GroupBordersVisible = False
    grp_ChecksBerner.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBernerAbkommenText, itemBernerAbkommen})
    grp_ChecksBerner.Location = New System.Drawing.Point(0, 0)
    grp_ChecksBerner.Name = "grp_ChecksBerner"
    grp_ChecksBerner.Size = New System.Drawing.Size(622, 75)
    grp_ChecksBerner.TextVisible = False
    itemBernerAbkommenText.Control = lblBernerAbkommen
    itemBernerAbkommenText.Location = New System.Drawing.Point(0, 0)
    itemBernerAbkommenText.MaxSize = New System.Drawing.Size(304, 75)
    itemBernerAbkommenText.MinSize = New System.Drawing.Size(304, 75)
    itemBernerAbkommenText.Name = "itemBernerAbkommenText"
    itemBernerAbkommenText.Size = New System.Drawing.Size(304, 75)
    itemBernerAbkommenText.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemBernerAbkommenText.TextVisible = False
    itemBernerAbkommen.Control = txtBernerAbkommen
    itemBernerAbkommen.Location = New System.Drawing.Point(304, 0)
    itemBernerAbkommen.MaxSize = New System.Drawing.Size(0, 75)
    itemBernerAbkommen.MinSize = New System.Drawing.Size(54, 75)
    itemBernerAbkommen.Name = "itemBernerAbkommen"
    itemBernerAbkommen.Size = New System.Drawing.Size(318, 75)
    itemBernerAbkommen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemBernerAbkommen.TextVisible = False
    grp_ChecksVSRL.GroupBordersVisible = False
    grp_ChecksVSRL.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemVSRLText, itemVSRL})
    grp_ChecksVSRL.Location = New System.Drawing.Point(0, 75)
    grp_ChecksVSRL.Name = "grp_ChecksVSRL"
    grp_ChecksVSRL.Size = New System.Drawing.Size(622, 75)
    grp_ChecksVSRL.TextVisible = False
    itemVSRLText.Control = lblVSRL
    itemVSRLText.Location = New System.Drawing.Point(0, 0)
    itemVSRLText.MaxSize = New System.Drawing.Size(304, 75)
    itemVSRLText.MinSize = New System.Drawing.Size(304, 75)
    itemVSRLText.Name = "itemVSRLText"
    itemVSRLText.Size = New System.Drawing.Size(304, 75)
    itemVSRLText.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemVSRLText.TextVisible = False
    itemVSRL.Control = txtVSRL
    itemVSRL.Location = New System.Drawing.Point(304, 0)
    itemVSRL.MaxSize = New System.Drawing.Size(0, 75)
    itemVSRL.MinSize = New System.Drawing.Size(54, 75)
    itemVSRL.Name = "itemVSRL"
    itemVSRL.Size = New System.Drawing.Size(318, 75)
    itemVSRL.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemVSRL.TextVisible = False
    grp_ChecksNichtSchaedlich.GroupBordersVisible = False
    grp_ChecksNichtSchaedlich.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemNichtSchaedlichText, itemNichtSchaedlich})
    grp_ChecksNichtSchaedlich.Location = New System.Drawing.Point(0, 150)
    grp_ChecksNichtSchaedlich.Name = "grp_ChecksNichtSchaedlich"
    grp_ChecksNichtSchaedlich.Size = New System.Drawing.Size(622, 75)
    grp_ChecksNichtSchaedlich.TextVisible = False
    itemNichtSchaedlichText.Control = lblNichtSchaedlich
    itemNichtSchaedlichText.Location = New System.Drawing.Point(0, 0)
    itemNichtSchaedlichText.MaxSize = New System.Drawing.Size(304, 75)
    itemNichtSchaedlichText.MinSize = New System.Drawing.Size(304, 75)
    itemNichtSchaedlichText.Name = "itemNichtSchaedlichText"
    itemNichtSchaedlichText.Size = New System.Drawing.Size(304, 75)
    itemNichtSchaedlichText.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemNichtSchaedlichText.TextVisible = False
    itemNichtSchaedlich.Control = txtNichtSchaedlich
    itemNichtSchaedlich.Location = New System.Drawing.Point(304, 0)
    itemNichtSchaedlich.MaxSize = New System.Drawing.Size(0, 75)
    itemNichtSchaedlich.MinSize = New System.Drawing.Size(54, 75)
    itemNichtSchaedlich.Name = "itemNichtSchaedlich"
    itemNichtSchaedlich.Size = New System.Drawing.Size(318, 75)
    itemNichtSchaedlich.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemNichtSchaedlich.TextVisible = False
    grp_ChecksAlternative.GroupBordersVisible = False
    grp_ChecksAlternative.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAlternativeText, itemKeineAlternative})
    grp_ChecksAlternative.Location = New System.Drawing.Point(0, 225)
    grp_ChecksAlternative.Name = "grp_ChecksAlternative"
    grp_ChecksAlternative.Size = New System.Drawing.Size(622, 55)
    grp_ChecksAlternative.TextVisible = False
    itemAlternativeText.Control = lblAlternative
    itemAlternativeText.Location = New System.Drawing.Point(0, 0)
    itemAlternativeText.MaxSize = New System.Drawing.Size(304, 55)
    itemAlternativeText.MinSize = New System.Drawing.Size(304, 55)
    itemAlternativeText.Name = "itemAlternativeText"
    itemAlternativeText.Size = New System.Drawing.Size(304, 55)
    itemAlternativeText.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAlternativeText.TextVisible = False
    itemKeineAlternative.Control = txtKeineAlternative
    itemKeineAlternative.Location = New System.Drawing.Point(304, 0)
    itemKeineAlternative.MaxSize = New System.Drawing.Size(0, 55)
    itemKeineAlternative.MinSize = New System.Drawing.Size(54, 55)
    itemKeineAlternative.Name = "itemKeineAlternative"
    itemKeineAlternative.Size = New System.Drawing.Size(318, 55)
    itemKeineAlternative.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemKeineAlternative.TextVisible = False
    grp_ChecksAlternativen.GroupBordersVisible = False
    grp_ChecksAlternativen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAlternativenText, itemAlternativen})
    grp_ChecksAlternativen.Location = New System.Drawing.Point(0, 280)
    grp_ChecksAlternativen.Name = "grp_ChecksAlternativen"
    grp_ChecksAlternativen.Size = New System.Drawing.Size(622, 28)
    grp_ChecksAlternativen.TextVisible = False
    itemAlternativenText.Control = lblAlternativen
    itemAlternativenText.Location = New System.Drawing.Point(0, 0)
    itemAlternativenText.MaxSize = New System.Drawing.Size(304, 55)
    itemAlternativenText.MinSize = New System.Drawing.Size(304, 55)
    itemAlternativenText.Name = "itemAlternativenText"
    itemAlternativenText.Size = New System.Drawing.Size(304, 55)
    itemAlternativenText.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAlternativenText.TextVisible = False
    itemAlternativen.Control = txtAlternativen
    itemAlternativen.Location = New System.Drawing.Point(304, 0)
    itemAlternativen.MinSize = New System.Drawing.Size(54, 55)
    itemAlternativen.Name = "itemAlternativen"
    itemAlternativen.Size = New System.Drawing.Size(318, 55)
    itemAlternativen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemAlternativen.TextVisible = False
    Page_Bemerkungen.Controls.Add(lcBemerkungen)
    Page_Bemerkungen.Name = "Page_Bemerkungen"
    Page_Bemerkungen.Size = New System.Drawing.Size(666, 353)
    lcBemerkungen.Controls.Add(txtKontrollen)
    lcBemerkungen.Controls.Add(txtBemerkungen)
    lcBemerkungen.Dock = System.Windows.Forms.DockStyle.Fill
    lcBemerkungen.Location = New System.Drawing.Point(0, 0)
    lcBemerkungen.Name = "lcBemerkungen"
    lcBemerkungen.Root = rootBemerkungen
    lcBemerkungen.Size = New System.Drawing.Size(666, 353)
    lcBemerkungen.TabIndex = 0
    lcBemerkungen.Text = "lcBemerkungen"
    txtKontrollen.AccessibleDescription = "Durchgeführte Kontrollen und deren Ergebnisse."
    txtKontrollen.AccessibleName = "Durchgeführte Kontrollen und deren Ergebnisse"
    txtKontrollen.Location = New System.Drawing.Point(26, 38)
    txtKontrollen.Name = "txtKontrollen"
    txtKontrollen.Size = New System.Drawing.Size(616, 118)
    txtKontrollen.StyleController = lcBemerkungen
    txtKontrollen.TabIndex = 0
    txtBemerkungen.AccessibleDescription = "Kommentare und Anmerkungen zur Abweichung."
    txtBemerkungen.AccessibleName = "Kommentare und Anmerkungen"
    txtBemerkungen.Location = New System.Drawing.Point(26, 216)
    txtBemerkungen.Name = "txtBemerkungen"
    txtBemerkungen.Size = New System.Drawing.Size(616, 112)
    txtBemerkungen.StyleController = lcBemerkungen
    txtBemerkungen.TabIndex = 1
    rootBemerkungen.GroupBordersVisible = False
    rootBemerkungen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grp_Bemerkungen_Kontrollen, grp_Bemerkungen})
    rootBemerkungen.Name = "rootBemerkungen"
    rootBemerkungen.Size = New System.Drawing.Size(666, 353)
    rootBemerkungen.TextVisible = False
    grp_Bemerkungen_Kontrollen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemKontrollen})
    grp_Bemerkungen_Kontrollen.Location = New System.Drawing.Point(0, 0)
    grp_Bemerkungen_Kontrollen.Name = "grp_Bemerkungen_Kontrollen"
    grp_Bemerkungen_Kontrollen.Size = New System.Drawing.Size(646, 158)
    grp_Bemerkungen_Kontrollen.Text = "Durchgeführte Kontrollen und deren Ergebnisse"
    itemKontrollen.Control = txtKontrollen
    itemKontrollen.Location = New System.Drawing.Point(0, 0)
    itemKontrollen.Name = "itemKontrollen"
    itemKontrollen.Size = New System.Drawing.Size(622, 133)
    itemKontrollen.TextVisible = False
    grp_Bemerkungen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBemerkungen})
    grp_Bemerkungen.Location = New System.Drawing.Point(0, 158)
    grp_Bemerkungen.Name = "grp_Bemerkungen"
    grp_Bemerkungen.Size = New System.Drawing.Size(646, 175)
    grp_Bemerkungen.Text = "Kommentare und Anmerkungen"
    itemBemerkungen.Control = txtBemerkungen
    itemBemerkungen.Location = New System.Drawing.Point(0, 0)
    itemBemerkungen.Name = "itemBemerkungen"
    itemBemerkungen.Size = New System.Drawing.Size(622, 150)
    itemBemerkungen.TextVisible = False
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(700, 520)
    Me.Controls.Add(WizardControl)
    Me.IconOptions.ShowIcon = False
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmAssiExportHabidesPlus"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Habides-Plus-Datei exportieren"
    CType(WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
    WizardControl.ResumeLayout(False)
    Page_File.ResumeLayout(False)
    CType(lcFile, System.ComponentModel.ISupportInitialize).EndInit()
    lcFile.ResumeLayout(False)
    CType(txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootFile, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_File, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
    CType(leerFile, System.ComponentModel.ISupportInitialize).EndInit()
    Page_ReferenzNummer.ResumeLayout(False)
    CType(lcReferenznummer, System.ComponentModel.ISupportInitialize).EndInit()
    lcReferenznummer.ResumeLayout(False)
    CType(txtReferenznummer, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtReferenznummerUser, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtUserID, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtGueltigVon, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtGueltigBis, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtBehoerde, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootReferenznummer, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Referenznummer, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemReferenznummer, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemReferenznummerUser, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemUserID, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemGueltigVon, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemGueltigBis, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemBehoerde, System.ComponentModel.ISupportInitialize).EndInit()
    CType(leerReferenznummer, System.ComponentModel.ISupportInitialize).EndInit()
    Page_Arten.ResumeLayout(False)
    CType(lcArten, System.ComponentModel.ISupportInitialize).EndInit()
    lcArten.ResumeLayout(False)
    CType(lstSpecies, System.ComponentModel.ISupportInitialize).EndInit()
    CType(chkAllBirdSpecies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(chkIsSensible.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootArten, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Arten, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemSpecies, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Arten_Check, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAllBirdSpecies, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemIsSensible, System.ComponentModel.ISupportInitialize).EndInit()
    Page_Lage.ResumeLayout(False)
    CType(lcLage, System.ComponentModel.ISupportInitialize).EndInit()
    lcLage.ResumeLayout(False)
    CType(lstRegionen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtLage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootLage, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Lage_Regionen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemRegionen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Lage_Beschreibung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemLage, System.ComponentModel.ISupportInitialize).EndInit()
    Page_Grund.ResumeLayout(False)
    CType(lcGrund, System.ComponentModel.ISupportInitialize).EndInit()
    lcGrund.ResumeLayout(False)
    CType(lstGrund, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootGrund, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Grund, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemGrund, System.ComponentModel.ISupportInitialize).EndInit()
    Page_Begruendung.ResumeLayout(False)
    CType(lcBegruendung, System.ComponentModel.ISupportInitialize).EndInit()
    lcBegruendung.ResumeLayout(False)
    CType(lstBegruendung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtBegruendung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootBegruendung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Begruendung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemBegruendungListe, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Begruendung_Weiteres, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemBegruendungText, System.ComponentModel.ISupportInitialize).EndInit()
    Page_Anforderungen.ResumeLayout(False)
    CType(lcAnforderungen, System.ComponentModel.ISupportInitialize).EndInit()
    lcAnforderungen.ResumeLayout(False)
    CType(txtUeberwachteBedingungen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAnwendungSelektiv, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtGeringeBegrenzteAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootAnforderungen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Anforderungen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnforderungenText, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_UeberwachteBedingungen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemUeberwachteBedingungenText, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemUeberwachteBedingungen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_AnwendungSelektiv, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnwendungSelektivText, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnwendungSelektiv, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_GeringeBegrenzteAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemGeringeBegrenzteAnzahlText, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemGeringeBegrenzteAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
    Page_Taetigkeit.ResumeLayout(False)
    CType(lcTaetigkeit, System.ComponentModel.ISupportInitialize).EndInit()
    lcTaetigkeit.ResumeLayout(False)
    CType(lstTaetigkeiten, System.ComponentModel.ISupportInitialize).EndInit()
    CType(lstWeitereTaetigkeiten, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtTaetigkeitWeitereAngaben.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootTaetigkeit, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Taetigkeiten, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemTaetigkeiten, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_WeitereTaetigkeiten, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemWeitereTaetigkeiten, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_TaetigkeitBegruendung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemTaetigkeitWeitereAngaben, System.ComponentModel.ISupportInitialize).EndInit()
    Page_Methoden.ResumeLayout(False)
    CType(lcMethoden, System.ComponentModel.ISupportInitialize).EndInit()
    lcMethoden.ResumeLayout(False)
    CType(lstMethoden, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtMethodeWeiteres.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootMethoden, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Methoden, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemMethoden, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_MethodenWeiteres, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemMethodeWeiteres, System.ComponentModel.ISupportInitialize).EndInit()
    Page_Befoerderungsmittel.ResumeLayout(False)
    CType(lcBefoerderungsmittel, System.ComponentModel.ISupportInitialize).EndInit()
    lcBefoerderungsmittel.ResumeLayout(False)
    CType(lstBefoerderungsmittel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootBefoerderungsmittel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Befoerderungsmittel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemBefoerderungsmittel, System.ComponentModel.ISupportInitialize).EndInit()
    Page_Anzahl_Max.ResumeLayout(False)
    CType(lcAnzahlMax, System.ComponentModel.ISupportInitialize).EndInit()
    lcAnzahlMax.ResumeLayout(False)
    CType(txtAnzahlMaxIndividuen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAnzahlMaxEier, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAnzahlMaxNester, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAnzahlMaxBrutstaetten, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAnzahlMaxRastplaetze, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAnzahlMaxAndere, System.ComponentModel.ISupportInitialize).EndInit()
    CType(chkAnzahlMaxNoValues.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAnzahlMaxBegruendung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootAnzahlMax, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Anzahl_Max, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlMaxIndividuen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlMaxEier, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlMaxNester, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlMaxBrutstaetten, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlMaxRastplaetze, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlMaxAndere, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlMaxNoValues, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Anzahl_Max_Begruendung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlMaxBegruendung, System.ComponentModel.ISupportInitialize).EndInit()
    Page_Anzahl_Real.ResumeLayout(False)
    CType(lcAnzahlReal, System.ComponentModel.ISupportInitialize).EndInit()
    lcAnzahlReal.ResumeLayout(False)
    CType(txtAnzahlRealIndividuen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAnzahlRealEier, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAnzahlRealNester, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAnzahlRealBrutstaetten, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAnzahlRealRastplaetze, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAnzahlRealAndere, System.ComponentModel.ISupportInitialize).EndInit()
    CType(chkAnzahlRealNoValues.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAnzahlRealBegruendung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootAnzahlReal, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Anzahl_Real, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlRealIndividuen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlRealEier, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlRealNester, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlRealBrutstaetten, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlRealRastplaetze, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlRealAndere, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlRealNoValues, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Anzahl_Real_Begruendung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAnzahlRealBegruendung, System.ComponentModel.ISupportInitialize).EndInit()
    Page_Checks.ResumeLayout(False)
    CType(lcChecks, System.ComponentModel.ISupportInitialize).EndInit()
    lcChecks.ResumeLayout(False)
    CType(txtBernerAbkommen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtVSRL, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtNichtSchaedlich, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtKeineAlternative, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtAlternativen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootChecks, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Checks, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_ChecksBerner, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemBernerAbkommenText, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemBernerAbkommen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_ChecksVSRL, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemVSRLText, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemVSRL, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_ChecksNichtSchaedlich, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemNichtSchaedlichText, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemNichtSchaedlich, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_ChecksAlternative, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAlternativeText, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemKeineAlternative, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_ChecksAlternativen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAlternativenText, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemAlternativen, System.ComponentModel.ISupportInitialize).EndInit()
    Page_Bemerkungen.ResumeLayout(False)
    CType(lcBemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
    lcBemerkungen.ResumeLayout(False)
    CType(txtKontrollen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(txtBemerkungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(rootBemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Bemerkungen_Kontrollen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemKontrollen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grp_Bemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(itemBemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
  End Sub

End Class
End Namespace
