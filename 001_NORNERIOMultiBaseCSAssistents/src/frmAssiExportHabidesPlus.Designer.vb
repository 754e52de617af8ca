Partial Class frmAssiExportHabidesPlus
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_File = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_File = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_File = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_ReferenzNummer = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_Referenznummer = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_Referenznummer = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtBehoerde = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGueltigBis = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGueltigVon = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtUserID = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtReferenznummerUser = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtReferenznummer = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Arten = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_Arten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlp_Arten = New System.Windows.Forms.TableLayoutPanel()
        Me.grp_Arten = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdAddSpecies = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRemoveSpecies = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdClearSpecies = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstSpecies = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.grp_Arten_Check = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkAllBirdSpecies = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkIsSensible = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_Lage = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_Lage = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlp_Lage = New System.Windows.Forms.TableLayoutPanel()
        Me.grp_Lage_Beschreibung = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtLage = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.grp_Lage_Regionen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdAddRegion = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRemoveRegion = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdClearRegion = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstRegionen = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.Page_Grund = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_Grund = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_Grund = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdAddGrund = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRemoveGrund = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdClearGrund = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstGrund = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.Page_Begruendung = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_Begruendung = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlp_Begruendung = New System.Windows.Forms.TableLayoutPanel()
        Me.grp_Begruendung = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdAddBegruendung = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRemoveBegruendung = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdClearBegruendung = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstBegruendung = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.grp_Begruendung_Weiteres = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtBegruendung = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.Page_Anforderungen = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_Anforderungen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_Anforderungen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.tlp_Anforderungen = New System.Windows.Forms.TableLayoutPanel()
        Me.lblAnforderungen = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblUeberwachteBedingungen = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblAnwendungSelektiv = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtGeringeBegrenzteAnzahl = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblGeringeBegrenzteAnzahl = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAnwendungSelektiv = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtUeberwachteBedingungen = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Taetigkeit = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_Taetigkeit = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlp_Taetigkeit = New System.Windows.Forms.TableLayoutPanel()
        Me.grp_TaetigkeitBegruendung = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtTaetigkeitWeitereAngaben = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.grp_WeitereTaetigkeiten = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdAddWeitereTaetigkeiten = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRemoveWeitereTaetigkeiten = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdClearWeitereTaetigkeiten = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstWeitereTaetigkeiten = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.grp_Taetigkeiten = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdAddTaetigkeiten = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRemoveTaetigkeiten = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdClearTaetigkeiten = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstTaetigkeiten = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.Page_Methoden = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_Methoden = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlp_Methoden = New System.Windows.Forms.TableLayoutPanel()
        Me.grp_Methoden = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdAddMethode = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRemoveMethode = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdClearMethode = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstMethoden = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.grp_MethodenWeiteres = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtMethodeWeiteres = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.Page_Befoerderungsmittel = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_Befoerderungsmittel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_Befoerderungsmittel = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdAddBefoerderungsmittel = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRemoveBefoerderungsmittel = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdClearBefoerderungsmittel = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstBefoerderungsmittel = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.Page_Anzahl_Max = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_Anzahl_Max = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlp_Anzahl_Max = New System.Windows.Forms.TableLayoutPanel()
        Me.grp_Anzahl_Max_Begruendung = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtAnzahlMaxBegruendung = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.grp_Anzahl_Max = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkAnzahlMaxNoValues = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtAnzahlMaxAndere = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlMaxRastplaetze = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlMaxBrutstaetten = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlMaxNester = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlMaxEier = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlMaxIndividuen = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Anzahl_Real = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_Anzahl_Real = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlp_Anzahl_Real = New System.Windows.Forms.TableLayoutPanel()
        Me.grp_Anzahl_Real_Begruendung = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtAnzahlRealBegruendung = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.grp_Anzahl_Real = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkAnzahlRealNoValues = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtAnzahlRealAndere = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlRealRastplaetze = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlRealBrutstaetten = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlRealNester = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlRealEier = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlRealIndividuen = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Checks = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_Checks = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_Checks = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.tlp_Checks = New System.Windows.Forms.TableLayoutPanel()
        Me.lblAlternativen = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblAlternative = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.chkKeineAlternative = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkVSRL = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtAlternativen = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblBernerAbkommen = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblVSRL = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtNichtSchaedlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblNichtSchaedlich = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.chkBernerAbkommen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_Bemerkungen = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.pan_Bemerkungen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlp_Bemerkungen = New System.Windows.Forms.TableLayoutPanel()
        Me.grp_Bemerkungen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtBemerkungen = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.grp_Bemerkungen_Kontrollen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtKontrollen = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.ButtonSpecHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_File, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_File.SuspendLayout()
        CType(Me.pan_File, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_File.SuspendLayout()
        CType(Me.grp_File, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_File.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_File.Panel.SuspendLayout()
        Me.grp_File.SuspendLayout()
        CType(Me.Page_ReferenzNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ReferenzNummer.SuspendLayout()
        CType(Me.pan_Referenznummer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_Referenznummer.SuspendLayout()
        CType(Me.grp_Referenznummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Referenznummer.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Referenznummer.Panel.SuspendLayout()
        Me.grp_Referenznummer.SuspendLayout()
        CType(Me.Page_Arten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Arten.SuspendLayout()
        CType(Me.pan_Arten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_Arten.SuspendLayout()
        Me.tlp_Arten.SuspendLayout()
        CType(Me.grp_Arten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Arten.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Arten.Panel.SuspendLayout()
        Me.grp_Arten.SuspendLayout()
        CType(Me.grp_Arten_Check, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Arten_Check.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Arten_Check.Panel.SuspendLayout()
        Me.grp_Arten_Check.SuspendLayout()
        CType(Me.Page_Lage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Lage.SuspendLayout()
        CType(Me.pan_Lage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_Lage.SuspendLayout()
        Me.tlp_Lage.SuspendLayout()
        CType(Me.grp_Lage_Beschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Lage_Beschreibung.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Lage_Beschreibung.Panel.SuspendLayout()
        Me.grp_Lage_Beschreibung.SuspendLayout()
        CType(Me.grp_Lage_Regionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Lage_Regionen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Lage_Regionen.Panel.SuspendLayout()
        Me.grp_Lage_Regionen.SuspendLayout()
        CType(Me.Page_Grund, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Grund.SuspendLayout()
        CType(Me.pan_Grund, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_Grund.SuspendLayout()
        CType(Me.grp_Grund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Grund.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Grund.Panel.SuspendLayout()
        Me.grp_Grund.SuspendLayout()
        CType(Me.Page_Begruendung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Begruendung.SuspendLayout()
        CType(Me.pan_Begruendung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_Begruendung.SuspendLayout()
        Me.tlp_Begruendung.SuspendLayout()
        CType(Me.grp_Begruendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Begruendung.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Begruendung.Panel.SuspendLayout()
        Me.grp_Begruendung.SuspendLayout()
        CType(Me.grp_Begruendung_Weiteres, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Begruendung_Weiteres.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Begruendung_Weiteres.Panel.SuspendLayout()
        Me.grp_Begruendung_Weiteres.SuspendLayout()
        CType(Me.Page_Anforderungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Anforderungen.SuspendLayout()
        CType(Me.pan_Anforderungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_Anforderungen.SuspendLayout()
        CType(Me.grp_Anforderungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Anforderungen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Anforderungen.Panel.SuspendLayout()
        Me.grp_Anforderungen.SuspendLayout()
        Me.tlp_Anforderungen.SuspendLayout()
        CType(Me.Page_Taetigkeit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Taetigkeit.SuspendLayout()
        CType(Me.pan_Taetigkeit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_Taetigkeit.SuspendLayout()
        Me.tlp_Taetigkeit.SuspendLayout()
        CType(Me.grp_TaetigkeitBegruendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_TaetigkeitBegruendung.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_TaetigkeitBegruendung.Panel.SuspendLayout()
        Me.grp_TaetigkeitBegruendung.SuspendLayout()
        CType(Me.grp_WeitereTaetigkeiten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_WeitereTaetigkeiten.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_WeitereTaetigkeiten.Panel.SuspendLayout()
        Me.grp_WeitereTaetigkeiten.SuspendLayout()
        CType(Me.grp_Taetigkeiten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Taetigkeiten.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Taetigkeiten.Panel.SuspendLayout()
        Me.grp_Taetigkeiten.SuspendLayout()
        CType(Me.Page_Methoden, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Methoden.SuspendLayout()
        CType(Me.pan_Methoden, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_Methoden.SuspendLayout()
        Me.tlp_Methoden.SuspendLayout()
        CType(Me.grp_Methoden, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Methoden.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Methoden.Panel.SuspendLayout()
        Me.grp_Methoden.SuspendLayout()
        CType(Me.grp_MethodenWeiteres, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_MethodenWeiteres.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_MethodenWeiteres.Panel.SuspendLayout()
        Me.grp_MethodenWeiteres.SuspendLayout()
        CType(Me.Page_Befoerderungsmittel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Befoerderungsmittel.SuspendLayout()
        CType(Me.pan_Befoerderungsmittel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_Befoerderungsmittel.SuspendLayout()
        CType(Me.grp_Befoerderungsmittel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Befoerderungsmittel.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Befoerderungsmittel.Panel.SuspendLayout()
        Me.grp_Befoerderungsmittel.SuspendLayout()
        CType(Me.Page_Anzahl_Max, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Anzahl_Max.SuspendLayout()
        CType(Me.pan_Anzahl_Max, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_Anzahl_Max.SuspendLayout()
        Me.tlp_Anzahl_Max.SuspendLayout()
        CType(Me.grp_Anzahl_Max_Begruendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Anzahl_Max_Begruendung.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Anzahl_Max_Begruendung.Panel.SuspendLayout()
        Me.grp_Anzahl_Max_Begruendung.SuspendLayout()
        CType(Me.grp_Anzahl_Max, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Anzahl_Max.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Anzahl_Max.Panel.SuspendLayout()
        Me.grp_Anzahl_Max.SuspendLayout()
        CType(Me.Page_Anzahl_Real, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Anzahl_Real.SuspendLayout()
        CType(Me.pan_Anzahl_Real, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_Anzahl_Real.SuspendLayout()
        Me.tlp_Anzahl_Real.SuspendLayout()
        CType(Me.grp_Anzahl_Real_Begruendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Anzahl_Real_Begruendung.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Anzahl_Real_Begruendung.Panel.SuspendLayout()
        Me.grp_Anzahl_Real_Begruendung.SuspendLayout()
        CType(Me.grp_Anzahl_Real, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Anzahl_Real.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Anzahl_Real.Panel.SuspendLayout()
        Me.grp_Anzahl_Real.SuspendLayout()
        CType(Me.Page_Checks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Checks.SuspendLayout()
        CType(Me.pan_Checks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_Checks.SuspendLayout()
        CType(Me.grp_Checks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Checks.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Checks.Panel.SuspendLayout()
        Me.grp_Checks.SuspendLayout()
        Me.tlp_Checks.SuspendLayout()
        CType(Me.Page_Bemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Bemerkungen.SuspendLayout()
        CType(Me.pan_Bemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pan_Bemerkungen.SuspendLayout()
        Me.tlp_Bemerkungen.SuspendLayout()
        CType(Me.grp_Bemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Bemerkungen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Bemerkungen.Panel.SuspendLayout()
        Me.grp_Bemerkungen.SuspendLayout()
        CType(Me.grp_Bemerkungen_Kontrollen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Bemerkungen_Kontrollen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Bemerkungen_Kontrollen.Panel.SuspendLayout()
        Me.grp_Bemerkungen_Kontrollen.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl.BackButton
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(396, 507)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        '
        'WizardControl
        '
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        '
        'WizardControl.CancelButton
        '
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(316, 507)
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
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(551, 507)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Finish"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        '
        'WizardControl.HelpButton
        '
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(404, 343)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        '
        'WizardControl.NextButton
        '
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(471, 507)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Next >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_ReferenzNummer
        Me.WizardControl.Size = New System.Drawing.Size(631, 535)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_File, Me.Page_ReferenzNummer, Me.Page_Arten, Me.Page_Lage, Me.Page_Grund, Me.Page_Begruendung, Me.Page_Anforderungen, Me.Page_Taetigkeit, Me.Page_Methoden, Me.Page_Befoerderungsmittel, Me.Page_Anzahl_Max, Me.Page_Anzahl_Real, Me.Page_Checks, Me.Page_Bemerkungen}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(560, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(631, 70)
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
        Me.lblDescription.Size = New System.Drawing.Size(534, 35)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page"
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_File)
        Me.WizardContainer.Controls.Add(Me.Page_ReferenzNummer)
        Me.WizardContainer.Controls.Add(Me.Page_Arten)
        Me.WizardContainer.Controls.Add(Me.Page_Lage)
        Me.WizardContainer.Controls.Add(Me.Page_Grund)
        Me.WizardContainer.Controls.Add(Me.Page_Begruendung)
        Me.WizardContainer.Controls.Add(Me.Page_Anforderungen)
        Me.WizardContainer.Controls.Add(Me.Page_Taetigkeit)
        Me.WizardContainer.Controls.Add(Me.Page_Methoden)
        Me.WizardContainer.Controls.Add(Me.Page_Befoerderungsmittel)
        Me.WizardContainer.Controls.Add(Me.Page_Anzahl_Max)
        Me.WizardContainer.Controls.Add(Me.Page_Anzahl_Real)
        Me.WizardContainer.Controls.Add(Me.Page_Checks)
        Me.WizardContainer.Controls.Add(Me.Page_Bemerkungen)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(631, 424)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_File
        '
        Me.Page_File.BackEnabled = False
        Me.Page_File.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_File.CancelOverFinish = False
        Me.Page_File.Controls.Add(Me.pan_File)
        Me.Page_File.FinishEnabled = False
        Me.Page_File.HelpEnabled = False
        Me.Page_File.HelpVisible = False
        Me.Page_File.Location = New System.Drawing.Point(0, 0)
        Me.Page_File.Name = "Page_File"
        Me.Page_File.Size = New System.Drawing.Size(631, 424)
        Me.Page_File.TabIndex = 0
        '
        'pan_File
        '
        Me.pan_File.Controls.Add(Me.grp_File)
        Me.pan_File.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_File.Location = New System.Drawing.Point(0, 0)
        Me.pan_File.Name = "pan_File"
        Me.pan_File.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.pan_File.Size = New System.Drawing.Size(631, 424)
        Me.pan_File.TabIndex = 3
        '
        'grp_File
        '
        Me.grp_File.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_File.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_File.HeaderVisibleSecondary = False
        Me.grp_File.Location = New System.Drawing.Point(12, 6)
        Me.grp_File.Name = "grp_File"
        '
        'grp_File.Panel
        '
        Me.grp_File.Panel.Controls.Add(Me.txtFileName)
        Me.grp_File.Size = New System.Drawing.Size(607, 415)
        Me.grp_File.TabIndex = 3
        Me.grp_File.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_File.ValuesPrimary.Image = Nothing
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleName = "Exportdatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFileName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFileName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFileName.ButtonImage = CType(0, NORNERIO.Standard.Controls.Eingabe.eButtonImage)
        Me.txtFileName.ButtonImageUser = Nothing
        Me.txtFileName.ButtonTabStop = False
        Me.txtFileName.ButtonToolTip = ""
        Me.txtFileName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFileName.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode)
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
        Me.txtFileName.IsReadOnly = True
        Me.txtFileName.IsShowActiveBackColor = False
        Me.txtFileName.IsShowReadOnlyBackColor = True
        Me.txtFileName.IsSorted = True
        Me.txtFileName.IsUseAdjustWidthComboBox = True
        Me.txtFileName.Label = "Exportdatei"
        Me.txtFileName.LabelWidth = 170
        Me.txtFileName.Location = New System.Drawing.Point(11, 16)
        Me.txtFileName.MaxLength = 32767
        Me.txtFileName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.OLEDBConnection = Nothing
        Me.txtFileName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.SelectSQL = ""
        Me.txtFileName.Size = New System.Drawing.Size(580, 21)
        Me.txtFileName.TabIndex = 2
        Me.txtFileName.TagExt = Nothing
        Me.txtFileName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFileName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFileName.TextBackColor = System.Drawing.Color.White
        Me.txtFileName.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtFileName.TextColor = System.Drawing.Color.Black
        Me.txtFileName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFileName.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFileName.Type = CType(1, NORNERIO.Standard.Controls.Eingabe.eType)
        Me.txtFileName.Value = ""
        Me.txtFileName.ValueMember = ""
        '
        'Page_ReferenzNummer
        '
        Me.Page_ReferenzNummer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ReferenzNummer.CancelOverFinish = False
        Me.Page_ReferenzNummer.Controls.Add(Me.pan_Referenznummer)
        Me.Page_ReferenzNummer.FinishEnabled = False
        Me.Page_ReferenzNummer.HelpVisible = False
        Me.Page_ReferenzNummer.Location = New System.Drawing.Point(0, 0)
        Me.Page_ReferenzNummer.Name = "Page_ReferenzNummer"
        Me.Page_ReferenzNummer.Size = New System.Drawing.Size(631, 424)
        Me.Page_ReferenzNummer.TabIndex = 1
        '
        'pan_Referenznummer
        '
        Me.pan_Referenznummer.Controls.Add(Me.grp_Referenznummer)
        Me.pan_Referenznummer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Referenznummer.Location = New System.Drawing.Point(0, 0)
        Me.pan_Referenznummer.Name = "pan_Referenznummer"
        Me.pan_Referenznummer.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.pan_Referenznummer.Size = New System.Drawing.Size(631, 424)
        Me.pan_Referenznummer.TabIndex = 4
        '
        'grp_Referenznummer
        '
        Me.grp_Referenznummer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Referenznummer.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Referenznummer.HeaderVisibleSecondary = False
        Me.grp_Referenznummer.Location = New System.Drawing.Point(12, 6)
        Me.grp_Referenznummer.Name = "grp_Referenznummer"
        '
        'grp_Referenznummer.Panel
        '
        Me.grp_Referenznummer.Panel.Controls.Add(Me.txtBehoerde)
        Me.grp_Referenznummer.Panel.Controls.Add(Me.txtGueltigBis)
        Me.grp_Referenznummer.Panel.Controls.Add(Me.txtGueltigVon)
        Me.grp_Referenznummer.Panel.Controls.Add(Me.txtUserID)
        Me.grp_Referenznummer.Panel.Controls.Add(Me.txtReferenznummerUser)
        Me.grp_Referenznummer.Panel.Controls.Add(Me.txtReferenznummer)
        Me.grp_Referenznummer.Size = New System.Drawing.Size(607, 415)
        Me.grp_Referenznummer.TabIndex = 3
        Me.grp_Referenznummer.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Referenznummer.ValuesPrimary.Image = Nothing
        '
        'txtBehoerde
        '
        Me.txtBehoerde.AccessibleName = "Genehmigungsbehörde"
        Me.txtBehoerde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBehoerde.AllowedChars = ""
        Me.txtBehoerde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBehoerde.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBehoerde.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBehoerde.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBehoerde.ButtonImage = CType(0, NORNERIO.Standard.Controls.Eingabe.eButtonImage)
        Me.txtBehoerde.ButtonImageUser = Nothing
        Me.txtBehoerde.ButtonTabStop = False
        Me.txtBehoerde.ButtonToolTip = ""
        Me.txtBehoerde.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBehoerde.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode)
        Me.txtBehoerde.ContextMenuInt = Nothing
        Me.txtBehoerde.DisplayMember = ""
        Me.txtBehoerde.DisplayText = ""
        Me.txtBehoerde.DropDownWidth = 80
        Me.txtBehoerde.EingabeToolTip = ""
        Me.txtBehoerde.Einheit = "Label1"
        Me.txtBehoerde.EinheitWidth = 30
        Me.txtBehoerde.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBehoerde.FileDialog_FilterIndex = 1
        Me.txtBehoerde.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBehoerde.FileDialog_ShowNewFolderButton = True
        Me.txtBehoerde.ForeColor = System.Drawing.Color.Coral
        Me.txtBehoerde.IsButtonEnabled = True
        Me.txtBehoerde.IsButtonVisible = False
        Me.txtBehoerde.IsCheckForDistinctValues = True
        Me.txtBehoerde.IsCheckForListItems = False
        Me.txtBehoerde.IsDisableEvents = False
        Me.txtBehoerde.IsEinheitVisible = False
        Me.txtBehoerde.IsLabelBold = False
        Me.txtBehoerde.IsLabelVisible = True
        Me.txtBehoerde.IsMultiLine = False
        Me.txtBehoerde.IsReadOnly = False
        Me.txtBehoerde.IsShowActiveBackColor = False
        Me.txtBehoerde.IsShowReadOnlyBackColor = True
        Me.txtBehoerde.IsSorted = True
        Me.txtBehoerde.IsUseAdjustWidthComboBox = True
        Me.txtBehoerde.Label = "Genehmigungsbehörde"
        Me.txtBehoerde.LabelWidth = 170
        Me.txtBehoerde.Location = New System.Drawing.Point(12, 151)
        Me.txtBehoerde.MaxLength = 32767
        Me.txtBehoerde.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBehoerde.Name = "txtBehoerde"
        Me.txtBehoerde.OLEDBConnection = Nothing
        Me.txtBehoerde.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBehoerde.SelectOnFocus = True
        Me.txtBehoerde.SelectSQL = ""
        Me.txtBehoerde.Size = New System.Drawing.Size(581, 21)
        Me.txtBehoerde.TabIndex = 5
        Me.txtBehoerde.TagExt = Nothing
        Me.txtBehoerde.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBehoerde.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBehoerde.TextBackColor = System.Drawing.Color.White
        Me.txtBehoerde.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtBehoerde.TextColor = System.Drawing.Color.Black
        Me.txtBehoerde.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBehoerde.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBehoerde.Type = CType(1, NORNERIO.Standard.Controls.Eingabe.eType)
        Me.txtBehoerde.Value = ""
        Me.txtBehoerde.ValueMember = ""
        '
        'txtGueltigBis
        '
        Me.txtGueltigBis.AccessibleName = "Gültig bis"
        Me.txtGueltigBis.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGueltigBis.AllowedChars = "0123456789."
        Me.txtGueltigBis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGueltigBis.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGueltigBis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGueltigBis.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGueltigBis.ButtonImage = CType(0, NORNERIO.Standard.Controls.Eingabe.eButtonImage)
        Me.txtGueltigBis.ButtonImageUser = Nothing
        Me.txtGueltigBis.ButtonTabStop = False
        Me.txtGueltigBis.ButtonToolTip = ""
        Me.txtGueltigBis.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGueltigBis.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode)
        Me.txtGueltigBis.ContextMenuInt = Nothing
        Me.txtGueltigBis.DisplayMember = ""
        Me.txtGueltigBis.DisplayText = ""
        Me.txtGueltigBis.DropDownWidth = 80
        Me.txtGueltigBis.EingabeToolTip = ""
        Me.txtGueltigBis.Einheit = "Label1"
        Me.txtGueltigBis.EinheitWidth = 30
        Me.txtGueltigBis.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGueltigBis.FileDialog_FilterIndex = 1
        Me.txtGueltigBis.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGueltigBis.FileDialog_ShowNewFolderButton = True
        Me.txtGueltigBis.ForeColor = System.Drawing.Color.Coral
        Me.txtGueltigBis.IsButtonEnabled = True
        Me.txtGueltigBis.IsButtonVisible = False
        Me.txtGueltigBis.IsCheckForDistinctValues = True
        Me.txtGueltigBis.IsCheckForListItems = False
        Me.txtGueltigBis.IsDisableEvents = False
        Me.txtGueltigBis.IsEinheitVisible = False
        Me.txtGueltigBis.IsLabelBold = False
        Me.txtGueltigBis.IsLabelVisible = True
        Me.txtGueltigBis.IsMultiLine = False
        Me.txtGueltigBis.IsReadOnly = False
        Me.txtGueltigBis.IsShowActiveBackColor = False
        Me.txtGueltigBis.IsShowReadOnlyBackColor = True
        Me.txtGueltigBis.IsSorted = True
        Me.txtGueltigBis.IsUseAdjustWidthComboBox = True
        Me.txtGueltigBis.Label = "Gültig bis"
        Me.txtGueltigBis.LabelWidth = 170
        Me.txtGueltigBis.Location = New System.Drawing.Point(12, 124)
        Me.txtGueltigBis.MaxLength = 10
        Me.txtGueltigBis.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGueltigBis.Name = "txtGueltigBis"
        Me.txtGueltigBis.OLEDBConnection = Nothing
        Me.txtGueltigBis.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGueltigBis.SelectOnFocus = True
        Me.txtGueltigBis.SelectSQL = ""
        Me.txtGueltigBis.Size = New System.Drawing.Size(581, 21)
        Me.txtGueltigBis.TabIndex = 4
        Me.txtGueltigBis.TagExt = Nothing
        Me.txtGueltigBis.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGueltigBis.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGueltigBis.TextBackColor = System.Drawing.Color.White
        Me.txtGueltigBis.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtGueltigBis.TextColor = System.Drawing.Color.Black
        Me.txtGueltigBis.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGueltigBis.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGueltigBis.Type = CType(5, NORNERIO.Standard.Controls.Eingabe.eType)
        Me.txtGueltigBis.Value = ""
        Me.txtGueltigBis.ValueMember = ""
        '
        'txtGueltigVon
        '
        Me.txtGueltigVon.AccessibleName = "Gültig ab"
        Me.txtGueltigVon.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGueltigVon.AllowedChars = "0123456789."
        Me.txtGueltigVon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGueltigVon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGueltigVon.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGueltigVon.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGueltigVon.ButtonImage = CType(0, NORNERIO.Standard.Controls.Eingabe.eButtonImage)
        Me.txtGueltigVon.ButtonImageUser = Nothing
        Me.txtGueltigVon.ButtonTabStop = False
        Me.txtGueltigVon.ButtonToolTip = ""
        Me.txtGueltigVon.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGueltigVon.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode)
        Me.txtGueltigVon.ContextMenuInt = Nothing
        Me.txtGueltigVon.DisplayMember = ""
        Me.txtGueltigVon.DisplayText = ""
        Me.txtGueltigVon.DropDownWidth = 80
        Me.txtGueltigVon.EingabeToolTip = ""
        Me.txtGueltigVon.Einheit = "Label1"
        Me.txtGueltigVon.EinheitWidth = 30
        Me.txtGueltigVon.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGueltigVon.FileDialog_FilterIndex = 1
        Me.txtGueltigVon.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGueltigVon.FileDialog_ShowNewFolderButton = True
        Me.txtGueltigVon.ForeColor = System.Drawing.Color.Coral
        Me.txtGueltigVon.IsButtonEnabled = True
        Me.txtGueltigVon.IsButtonVisible = False
        Me.txtGueltigVon.IsCheckForDistinctValues = True
        Me.txtGueltigVon.IsCheckForListItems = False
        Me.txtGueltigVon.IsDisableEvents = False
        Me.txtGueltigVon.IsEinheitVisible = False
        Me.txtGueltigVon.IsLabelBold = False
        Me.txtGueltigVon.IsLabelVisible = True
        Me.txtGueltigVon.IsMultiLine = False
        Me.txtGueltigVon.IsReadOnly = False
        Me.txtGueltigVon.IsShowActiveBackColor = False
        Me.txtGueltigVon.IsShowReadOnlyBackColor = True
        Me.txtGueltigVon.IsSorted = True
        Me.txtGueltigVon.IsUseAdjustWidthComboBox = True
        Me.txtGueltigVon.Label = "Gültig ab"
        Me.txtGueltigVon.LabelWidth = 170
        Me.txtGueltigVon.Location = New System.Drawing.Point(12, 97)
        Me.txtGueltigVon.MaxLength = 10
        Me.txtGueltigVon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGueltigVon.Name = "txtGueltigVon"
        Me.txtGueltigVon.OLEDBConnection = Nothing
        Me.txtGueltigVon.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGueltigVon.SelectOnFocus = True
        Me.txtGueltigVon.SelectSQL = ""
        Me.txtGueltigVon.Size = New System.Drawing.Size(581, 21)
        Me.txtGueltigVon.TabIndex = 3
        Me.txtGueltigVon.TagExt = Nothing
        Me.txtGueltigVon.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGueltigVon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGueltigVon.TextBackColor = System.Drawing.Color.White
        Me.txtGueltigVon.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtGueltigVon.TextColor = System.Drawing.Color.Black
        Me.txtGueltigVon.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGueltigVon.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGueltigVon.Type = CType(5, NORNERIO.Standard.Controls.Eingabe.eType)
        Me.txtGueltigVon.Value = ""
        Me.txtGueltigVon.ValueMember = ""
        '
        'txtUserID
        '
        Me.txtUserID.AccessibleName = "Nutzer-ID"
        Me.txtUserID.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtUserID.AllowedChars = ""
        Me.txtUserID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserID.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUserID.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUserID.ButtonImage = CType(0, NORNERIO.Standard.Controls.Eingabe.eButtonImage)
        Me.txtUserID.ButtonImageUser = Nothing
        Me.txtUserID.ButtonTabStop = False
        Me.txtUserID.ButtonToolTip = ""
        Me.txtUserID.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUserID.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode)
        Me.txtUserID.ContextMenuInt = Nothing
        Me.txtUserID.DisplayMember = ""
        Me.txtUserID.DisplayText = ""
        Me.txtUserID.DropDownWidth = 80
        Me.txtUserID.EingabeToolTip = ""
        Me.txtUserID.Einheit = "Label1"
        Me.txtUserID.EinheitWidth = 30
        Me.txtUserID.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtUserID.FileDialog_FilterIndex = 1
        Me.txtUserID.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtUserID.FileDialog_ShowNewFolderButton = True
        Me.txtUserID.ForeColor = System.Drawing.Color.Coral
        Me.txtUserID.IsButtonEnabled = True
        Me.txtUserID.IsButtonVisible = False
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
