Namespace DevEx
Partial Class frmEditOrt
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.SplittContainer_Buttons = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.layNavigation = New DevExpress.XtraLayout.LayoutControl()
        Me.lstBereich = New DevExpress.XtraEditors.ListBoxControl()
        Me.RootNavigation = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBereich = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SplitContainer_Main = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.panDaten = New DevExpress.XtraEditors.PanelControl()
        Me.layGrunddaten = New DevExpress.XtraLayout.LayoutControl()
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtSynonyme = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtNummer = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtX = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtY = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMTB = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtLAEA = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtToleranz = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtRegion = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtShapeInfo = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtHoehe = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtBiotop = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtQualitaet = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.RootGrunddaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSynonyme = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemX = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemY = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMTB = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLAEA = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemToleranz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShapeInfo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHoehe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBiotop = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQualitaet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layWeitereDaten = New DevExpress.XtraLayout.LayoutControl()
        Me.txtBetreuer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtEigentuemer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtPaechter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtLandschaftstyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtNaturraum = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtGewaesser = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtGewaessertyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtEinzugsgebiet = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtKastentyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtKastennummer = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtOrtsstatus = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtGueltigAb = New DevExpress.XtraEditors.DateEdit()
        Me.txtGueltigBis = New DevExpress.XtraEditors.DateEdit()
        Me.txtSchutzwuerdigkeit = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBiberrevierdetail = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtSynchronisation = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.RootWeitereDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBetreuer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEigentuemer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPaechter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLandschaftstyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNaturraum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGewaesser = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGewaessertyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEinzugsgebiet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKastentyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKastennummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrtsstatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGueltigAb = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGueltigBis = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSchutzwuerdigkeit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBiberrevierdetail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSynchronisation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceWeitereDaten = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.layHabitatdaten = New DevExpress.XtraLayout.LayoutControl()
        Me.txtHerkunftsbezeichnung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtArt = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtBearbeiter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtDatum = New DevExpress.XtraEditors.DateEdit()
        Me.txtPflanzengesellschaft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtPflanzengesellschaftSonstige = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtWasserhaushalt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtLichtverhaeltnisse = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtAusgangsgestein = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtNutzung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtNutzungIntensitaet = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtNutzungBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtVerteilungDerArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtExposition = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtInklination = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtLagebeschreibung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtBeeintraechtigung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtGefaehrdungSonstige = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.RootHabitatdaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemHerkunftsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBearbeiter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPflanzengesellschaft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPflanzengesellschaftSonstige = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWasserhaushalt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLichtverhaeltnisse = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAusgangsgestein = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNutzung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNutzungIntensitaet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNutzungBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerteilungDerArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExposition = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemInklination = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLagebeschreibung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeeintraechtigung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGefaehrdungSonstige = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceHabitatdaten = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.layFFHMonitoring = New DevExpress.XtraLayout.LayoutControl()
        Me.txtIDArtFFHBFN = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtIDLRTFFHBFN = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtIDOrtFFHBFN = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtIDOrtFFHLand = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMonitoringProjekt = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtFlaechengroesse = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtFlaechengroesseUF = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtLagebeschreibungFFH = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtLageFFHGebiet = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBundesmonitoring = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtLandesmonitoring = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtErloschen = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtVerlustzeitpunkt = New DevExpress.XtraEditors.DateEdit()
        Me.txtVerlustgruende = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtZusatzinfosVerlust = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtKennungUrsprungsflaeche = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtKennungErsatzflaeche = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtErsatzzeitpunkt = New DevExpress.XtraEditors.DateEdit()
        Me.chkFFHZeitraum3 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFFHZeitraum4 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFFHZeitraum5 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFFHZeitraum6 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFFHZeitraum7 = New DevExpress.XtraEditors.CheckEdit()
        Me.RootFFHMonitoring = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemIDArtFFHBFN = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemIDLRTFFHBFN = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemIDOrtFFHBFN = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemIDOrtFFHLand = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMonitoringProjekt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFlaechengroesse = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFlaechengroesseUF = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLagebeschreibungFFH = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLageFFHGebiet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBundesmonitoring = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLandesmonitoring = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemErloschen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerlustzeitpunkt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerlustgruende = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemZusatzinfosVerlust = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKennungUrsprungsflaeche = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKennungErsatzflaeche = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemErsatzzeitpunkt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFFHZeitraum3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFFHZeitraum4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFFHZeitraum5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFFHZeitraum6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFFHZeitraum7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceFFH = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Gebiete_Ortstypen = New NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_Ortstypen()
        Me.Gebiete_Regionen = New NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_Regionen()
        Me.Gebiete_ShapeData = New NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_ShapeData()
        Me.Gebiete_Journal = New NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_Journal()
        Me.Gebiete_TimeLine = New NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_TimeLine()
        Me.Gebiete_Details = New NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_Details()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplittContainer_Buttons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplittContainer_Buttons.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplittContainer_Buttons.Panel1.SuspendLayout()
        CType(Me.SplittContainer_Buttons.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplittContainer_Buttons.Panel2.SuspendLayout()
        Me.SplittContainer_Buttons.SuspendLayout()
        CType(Me.layNavigation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layNavigation.SuspendLayout()
        CType(Me.lstBereich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootNavigation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBereich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer_Main.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Main.Panel1.SuspendLayout()
        CType(Me.SplitContainer_Main.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Main.Panel2.SuspendLayout()
        Me.SplitContainer_Main.SuspendLayout()
        CType(Me.panDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDaten.SuspendLayout()
        CType(Me.layGrunddaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layGrunddaten.SuspendLayout()
        CType(Me.txtOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSynonyme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLAEA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShapeInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHoehe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBiotop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQualitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootGrunddaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSynonyme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLAEA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHoehe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQualitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layWeitereDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layWeitereDaten.SuspendLayout()
        CType(Me.txtBetreuer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEigentuemer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPaechter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandschaftstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNaturraum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGewaesser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGewaessertyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEinzugsgebiet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKastentyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKastennummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrtsstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGueltigAb.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGueltigAb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGueltigBis.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGueltigBis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSchutzwuerdigkeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBiberrevierdetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSynchronisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootWeitereDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBetreuer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEigentuemer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPaechter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLandschaftstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNaturraum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGewaesser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGewaessertyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEinzugsgebiet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKastentyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKastennummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGueltigAb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGueltigBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSchutzwuerdigkeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBiberrevierdetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSynchronisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceWeitereDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layHabitatdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layHabitatdaten.SuspendLayout()
        CType(Me.txtHerkunftsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBearbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPflanzengesellschaft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPflanzengesellschaftSonstige, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWasserhaushalt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLichtverhaeltnisse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAusgangsgestein, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNutzung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNutzungIntensitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNutzungBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVerteilungDerArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExposition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInklination, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLagebeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBeeintraechtigung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGefaehrdungSonstige, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootHabitatdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunftsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBearbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPflanzengesellschaft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPflanzengesellschaftSonstige, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWasserhaushalt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLichtverhaeltnisse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAusgangsgestein, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNutzung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNutzungIntensitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNutzungBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerteilungDerArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExposition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemInklination, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLagebeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeeintraechtigung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGefaehrdungSonstige, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceHabitatdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layFFHMonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layFFHMonitoring.SuspendLayout()
        CType(Me.txtIDArtFFHBFN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIDLRTFFHBFN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIDOrtFFHBFN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIDOrtFFHLand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMonitoringProjekt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFlaechengroesse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFlaechengroesseUF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLagebeschreibungFFH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLageFFHGebiet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBundesmonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandesmonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtErloschen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVerlustzeitpunkt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVerlustzeitpunkt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVerlustgruende, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZusatzinfosVerlust, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKennungUrsprungsflaeche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKennungErsatzflaeche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtErsatzzeitpunkt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtErsatzzeitpunkt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFFHZeitraum3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFFHZeitraum4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFFHZeitraum5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFFHZeitraum6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFFHZeitraum7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootFFHMonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemIDArtFFHBFN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemIDLRTFFHBFN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemIDOrtFFHBFN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemIDOrtFFHLand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMonitoringProjekt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFlaechengroesse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFlaechengroesseUF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLagebeschreibungFFH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLageFFHGebiet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBundesmonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLandesmonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemErloschen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerlustzeitpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerlustgruende, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZusatzinfosVerlust, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKennungUrsprungsflaeche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKennungErsatzflaeche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemErsatzzeitpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHZeitraum3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHZeitraum4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHZeitraum5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHZeitraum6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHZeitraum7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceFFH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 1
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Size = New System.Drawing.Size(1114, 143)
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen, Bestätigen und Abbrechen der Bearbeitung."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.ExtraButtonEnabled = True
        Me.FormFooter.ExtraButtonText = "&Ext"
        Me.FormFooter.ExtraButtonVisible = False
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = True
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 688)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(1114, 38)
        Me.FormFooter.TabIndex = 3
        '
        'SplittContainer_Buttons
        '
        Me.SplittContainer_Buttons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplittContainer_Buttons.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel1
        Me.SplittContainer_Buttons.Horizontal = True
        Me.SplittContainer_Buttons.IsSplitterFixed = True
        Me.SplittContainer_Buttons.Location = New System.Drawing.Point(0, 143)
        Me.SplittContainer_Buttons.Name = "SplittContainer_Buttons"
        '
        'SplittContainer_Buttons.Panel1
        '
        Me.SplittContainer_Buttons.Panel1.Controls.Add(Me.layNavigation)
        Me.SplittContainer_Buttons.Panel1.MinSize = 100
        Me.SplittContainer_Buttons.Panel1.Text = "Panel1"
        '
        'SplittContainer_Buttons.Panel2
        '
        Me.SplittContainer_Buttons.Panel2.Controls.Add(Me.SplitContainer_Main)
        Me.SplittContainer_Buttons.Panel2.Text = "Panel2"
        Me.SplittContainer_Buttons.Size = New System.Drawing.Size(1114, 545)
        Me.SplittContainer_Buttons.SplitterPosition = 140
        Me.SplittContainer_Buttons.TabIndex = 0
        '
        'layNavigation
        '
        Me.layNavigation.Controls.Add(Me.lstBereich)
        Me.layNavigation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layNavigation.Location = New System.Drawing.Point(0, 0)
        Me.layNavigation.Name = "layNavigation"
        Me.layNavigation.Root = Me.RootNavigation
        Me.layNavigation.Size = New System.Drawing.Size(140, 545)
        Me.layNavigation.TabIndex = 0
        Me.layNavigation.Text = "layNavigation"
        '
        'lstBereich
        '
        Me.lstBereich.AccessibleDescription = "Wählt den anzuzeigenden Bereich des Ortes."
        Me.lstBereich.AccessibleName = "Bereich"
        Me.lstBereich.Location = New System.Drawing.Point(0, 22)
        Me.lstBereich.Name = "lstBereich"
        Me.lstBereich.Size = New System.Drawing.Size(140, 523)
        Me.lstBereich.StyleController = Me.layNavigation
        Me.lstBereich.TabIndex = 0
        '
        'RootNavigation
        '
        Me.RootNavigation.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootNavigation.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.RootNavigation.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBereich})
        Me.RootNavigation.Name = "RootNavigation"
        Me.RootNavigation.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.RootNavigation.Size = New System.Drawing.Size(140, 545)
        Me.RootNavigation.Text = "Bereich"
        '
        'itemBereich
        '
        Me.itemBereich.Control = Me.lstBereich
        Me.itemBereich.Location = New System.Drawing.Point(0, 0)
        Me.itemBereich.Name = "itemBereich"
        Me.itemBereich.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemBereich.Size = New System.Drawing.Size(140, 525)
        Me.itemBereich.TextVisible = False
        '
        'SplitContainer_Main
        '
        Me.SplitContainer_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer_Main.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        Me.SplitContainer_Main.Horizontal = True
        Me.SplitContainer_Main.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer_Main.Name = "SplitContainer_Main"
        '
        'SplitContainer_Main.Panel1
        '
        Me.SplitContainer_Main.Panel1.Controls.Add(Me.panDaten)
        Me.SplitContainer_Main.Panel1.MinSize = 0
        Me.SplitContainer_Main.Panel1.Text = "Panel1"
        '
        'SplitContainer_Main.Panel2
        '
        Me.SplitContainer_Main.Panel2.Controls.Add(Me.Gebiete_Details)
        Me.SplitContainer_Main.Panel2.MinSize = 200
        Me.SplitContainer_Main.Panel2.Text = "Panel2"
        Me.SplitContainer_Main.Size = New System.Drawing.Size(962, 545)
        Me.SplitContainer_Main.SplitterPosition = 200
        Me.SplitContainer_Main.TabIndex = 0
        '
        'panDaten
        '
        Me.panDaten.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.panDaten.Controls.Add(Me.layGrunddaten)
        Me.panDaten.Controls.Add(Me.layWeitereDaten)
        Me.panDaten.Controls.Add(Me.layHabitatdaten)
        Me.panDaten.Controls.Add(Me.layFFHMonitoring)
        Me.panDaten.Controls.Add(Me.Gebiete_Ortstypen)
        Me.panDaten.Controls.Add(Me.Gebiete_Regionen)
        Me.panDaten.Controls.Add(Me.Gebiete_ShapeData)
        Me.panDaten.Controls.Add(Me.Gebiete_Journal)
        Me.panDaten.Controls.Add(Me.Gebiete_TimeLine)
        Me.panDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDaten.Location = New System.Drawing.Point(0, 0)
        Me.panDaten.Name = "panDaten"
        Me.panDaten.Size = New System.Drawing.Size(750, 545)
        Me.panDaten.TabIndex = 0
        '
        'layGrunddaten
        '
        Me.layGrunddaten.Controls.Add(Me.txtOrtsbezeichnung)
        Me.layGrunddaten.Controls.Add(Me.txtSynonyme)
        Me.layGrunddaten.Controls.Add(Me.txtNummer)
        Me.layGrunddaten.Controls.Add(Me.txtX)
        Me.layGrunddaten.Controls.Add(Me.txtY)
        Me.layGrunddaten.Controls.Add(Me.txtMTB)
        Me.layGrunddaten.Controls.Add(Me.txtLAEA)
        Me.layGrunddaten.Controls.Add(Me.txtToleranz)
        Me.layGrunddaten.Controls.Add(Me.txtRegion)
        Me.layGrunddaten.Controls.Add(Me.txtShapeInfo)
        Me.layGrunddaten.Controls.Add(Me.txtHoehe)
        Me.layGrunddaten.Controls.Add(Me.txtBiotop)
        Me.layGrunddaten.Controls.Add(Me.txtQualitaet)
        Me.layGrunddaten.Controls.Add(Me.txtBemerkung)
        Me.layGrunddaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layGrunddaten.Location = New System.Drawing.Point(0, 0)
        Me.layGrunddaten.Name = "layGrunddaten"
        Me.layGrunddaten.Root = Me.RootGrunddaten
        Me.layGrunddaten.Size = New System.Drawing.Size(750, 545)
        Me.layGrunddaten.TabIndex = 5
        Me.layGrunddaten.Text = "layGrunddaten"
        Me.layGrunddaten.Visible = False
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleDescription = "Name des Ortes."
        Me.txtOrtsbezeichnung.AccessibleName = "Ortsbezeichnung"
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(162, 24)
        Me.txtOrtsbezeichnung.MaxLength = 255
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(584, 21)
        Me.txtOrtsbezeichnung.TabIndex = 0
        '
        'txtSynonyme
        '
        Me.txtSynonyme.AccessibleDescription = "Weitere Bezeichnungen des Ortes."
        Me.txtSynonyme.AccessibleName = "Synonyme"
        Me.txtSynonyme.Location = New System.Drawing.Point(162, 49)
        Me.txtSynonyme.MaxLength = 255
        Me.txtSynonyme.Name = "txtSynonyme"
        Me.txtSynonyme.Size = New System.Drawing.Size(584, 21)
        Me.txtSynonyme.TabIndex = 1
        '
        'txtNummer
        '
        Me.txtNummer.AccessibleDescription = "Nummer des Ortes."
        Me.txtNummer.AccessibleName = "Nummer"
        Me.txtNummer.Location = New System.Drawing.Point(162, 74)
        Me.txtNummer.MaxLength = 255
        Me.txtNummer.Name = "txtNummer"
        Me.txtNummer.Size = New System.Drawing.Size(584, 21)
        Me.txtNummer.TabIndex = 2
        '
        'txtX
        '
        Me.txtX.AccessibleDescription = "Rechtswert der Koordinate. Wird über das Menüband gesetzt."
        Me.txtX.AccessibleName = "Rechtswert"
        Me.txtX.IsReadOnly = True
        Me.txtX.Location = New System.Drawing.Point(162, 99)
        Me.txtX.MaxLength = 32767
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(205, 21)
        Me.txtX.TabIndex = 3
        '
        'txtY
        '
        Me.txtY.AccessibleDescription = "Hochwert der Koordinate. Wird über das Menüband gesetzt."
        Me.txtY.AccessibleName = "Hochwert"
        Me.txtY.IsReadOnly = True
        Me.txtY.Location = New System.Drawing.Point(541, 99)
        Me.txtY.MaxLength = 32767
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(205, 21)
        Me.txtY.TabIndex = 4
        '
        'txtMTB
        '
        Me.txtMTB.AccessibleDescription = "Messtischblatt, Quadrant und Raster. Wird aus der Koordinate berechnet."
        Me.txtMTB.AccessibleName = "TK25 Raster"
        Me.txtMTB.IsReadOnly = True
        Me.txtMTB.Location = New System.Drawing.Point(162, 124)
        Me.txtMTB.MaxLength = 32767
        Me.txtMTB.Name = "txtMTB"
        Me.txtMTB.Size = New System.Drawing.Size(584, 21)
        Me.txtMTB.TabIndex = 5
        '
        'txtLAEA
        '
        Me.txtLAEA.AccessibleDescription = "Zelle des europäischen LAEA-Rasters. Wird aus der Koordinate berechnet."
        Me.txtLAEA.AccessibleName = "LAEA Raster"
        Me.txtLAEA.IsReadOnly = True
        Me.txtLAEA.Location = New System.Drawing.Point(162, 149)
        Me.txtLAEA.MaxLength = 32767
        Me.txtLAEA.Name = "txtLAEA"
        Me.txtLAEA.Size = New System.Drawing.Size(584, 21)
        Me.txtLAEA.TabIndex = 6
        '
        'txtToleranz
        '
        Me.txtToleranz.AccessibleDescription = "Genauigkeit der Koordinate."
        Me.txtToleranz.AccessibleName = "Toleranz"
        Me.txtToleranz.Location = New System.Drawing.Point(162, 174)
        Me.txtToleranz.Name = "txtToleranz"
        Me.txtToleranz.Size = New System.Drawing.Size(584, 21)
        Me.txtToleranz.TabIndex = 7
        '
        'txtRegion
        '
        Me.txtRegion.AccessibleDescription = "Region, in der der Ort liegt."
        Me.txtRegion.AccessibleName = "Region"
        Me.txtRegion.Location = New System.Drawing.Point(162, 199)
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.Size = New System.Drawing.Size(205, 21)
        Me.txtRegion.TabIndex = 8
        '
        'txtShapeInfo
        '
        Me.txtShapeInfo.AccessibleDescription = "Angabe aus der hinterlegten Shape-Datei. Wird aus der Koordinate ermittelt."
        Me.txtShapeInfo.AccessibleName = "Shape-Info"
        Me.txtShapeInfo.IsReadOnly = True
        Me.txtShapeInfo.Location = New System.Drawing.Point(541, 199)
        Me.txtShapeInfo.MaxLength = 32767
        Me.txtShapeInfo.Name = "txtShapeInfo"
        Me.txtShapeInfo.Size = New System.Drawing.Size(205, 21)
        Me.txtShapeInfo.TabIndex = 9
        '
        'txtHoehe
        '
        Me.txtHoehe.AccessibleDescription = "Höhe des Ortes über dem Meeresspiegel in Metern."
        Me.txtHoehe.AccessibleName = "Höhe"
        Me.txtHoehe.AllowedChars = "0123456789-"
        Me.txtHoehe.ButtonToolTip = "Höhe neu berechnen"
        Me.txtHoehe.Einheit = "m"
        Me.txtHoehe.IsButtonVisible = True
        Me.txtHoehe.Location = New System.Drawing.Point(162, 224)
        Me.txtHoehe.MaxLength = 32767
        Me.txtHoehe.Name = "txtHoehe"
        Me.txtHoehe.Size = New System.Drawing.Size(584, 21)
        Me.txtHoehe.TabIndex = 10
        Me.txtHoehe.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextSingleLine
        '
        'txtBiotop
        '
        Me.txtBiotop.AccessibleDescription = "Biotoptyp des Ortes."
        Me.txtBiotop.AccessibleName = "Biotop"
        Me.txtBiotop.Location = New System.Drawing.Point(162, 249)
        Me.txtBiotop.Name = "txtBiotop"
        Me.txtBiotop.Size = New System.Drawing.Size(584, 21)
        Me.txtBiotop.TabIndex = 11
        '
        'txtQualitaet
        '
        Me.txtQualitaet.AccessibleDescription = "Güte der Ortsangabe."
        Me.txtQualitaet.AccessibleName = "Qualität"
        Me.txtQualitaet.Location = New System.Drawing.Point(162, 274)
        Me.txtQualitaet.Name = "txtQualitaet"
        Me.txtQualitaet.Size = New System.Drawing.Size(584, 21)
        Me.txtQualitaet.TabIndex = 12
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Freier Text zum Ort."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.Location = New System.Drawing.Point(162, 299)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New System.Drawing.Size(584, 222)
        Me.txtBemerkung.TabIndex = 13
        '
        'RootGrunddaten
        '
        Me.RootGrunddaten.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootGrunddaten.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.RootGrunddaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOrtsbezeichnung, Me.itemSynonyme, Me.itemNummer, Me.itemX, Me.itemY, Me.itemMTB, Me.itemLAEA, Me.itemToleranz, Me.itemRegion, Me.itemShapeInfo, Me.itemHoehe, Me.itemBiotop, Me.itemQualitaet, Me.itemBemerkung})
        Me.RootGrunddaten.Name = "RootGrunddaten"
        Me.RootGrunddaten.Size = New System.Drawing.Size(750, 545)
        Me.RootGrunddaten.Text = "Grunddaten"
        '
        'itemOrtsbezeichnung
        '
        Me.itemOrtsbezeichnung.Control = Me.txtOrtsbezeichnung
        Me.itemOrtsbezeichnung.Location = New System.Drawing.Point(0, 0)
        Me.itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        Me.itemOrtsbezeichnung.Size = New System.Drawing.Size(746, 25)
        Me.itemOrtsbezeichnung.Text = "&Ortsbezeichnung"
        '
        'itemSynonyme
        '
        Me.itemSynonyme.Control = Me.txtSynonyme
        Me.itemSynonyme.Location = New System.Drawing.Point(0, 25)
        Me.itemSynonyme.Name = "itemSynonyme"
        Me.itemSynonyme.Size = New System.Drawing.Size(746, 25)
        Me.itemSynonyme.Text = "S&ynonyme"
        '
        'itemNummer
        '
        Me.itemNummer.Control = Me.txtNummer
        Me.itemNummer.Location = New System.Drawing.Point(0, 50)
        Me.itemNummer.Name = "itemNummer"
        Me.itemNummer.Size = New System.Drawing.Size(746, 25)
        Me.itemNummer.Text = "N&ummer"
        '
        'itemX
        '
        Me.itemX.Control = Me.txtX
        Me.itemX.Location = New System.Drawing.Point(0, 75)
        Me.itemX.Name = "itemX"
        Me.itemX.Size = New System.Drawing.Size(379, 25)
        Me.itemX.Text = "Rechtswert / Hochwert"
        '
        'itemY
        '
        Me.itemY.Control = Me.txtY
        Me.itemY.Location = New System.Drawing.Point(379, 75)
        Me.itemY.Name = "itemY"
        Me.itemY.Size = New System.Drawing.Size(367, 25)
        Me.itemY.TextVisible = False
        '
        'itemMTB
        '
        Me.itemMTB.Control = Me.txtMTB
        Me.itemMTB.Location = New System.Drawing.Point(0, 100)
        Me.itemMTB.Name = "itemMTB"
        Me.itemMTB.Size = New System.Drawing.Size(746, 25)
        Me.itemMTB.Text = "&TK25 Raster"
        '
        'itemLAEA
        '
        Me.itemLAEA.Control = Me.txtLAEA
        Me.itemLAEA.Location = New System.Drawing.Point(0, 125)
        Me.itemLAEA.Name = "itemLAEA"
        Me.itemLAEA.Size = New System.Drawing.Size(746, 25)
        Me.itemLAEA.Text = "&LAEA Raster"
        '
        'itemToleranz
        '
        Me.itemToleranz.Control = Me.txtToleranz
        Me.itemToleranz.Location = New System.Drawing.Point(0, 150)
        Me.itemToleranz.Name = "itemToleranz"
        Me.itemToleranz.Size = New System.Drawing.Size(746, 25)
        Me.itemToleranz.Text = "T&oleranz"
        '
        'itemRegion
        '
        Me.itemRegion.Control = Me.txtRegion
        Me.itemRegion.Location = New System.Drawing.Point(0, 175)
        Me.itemRegion.Name = "itemRegion"
        Me.itemRegion.Size = New System.Drawing.Size(379, 25)
        Me.itemRegion.Text = "&Region / Shape-Info"
        '
        'itemShapeInfo
        '
        Me.itemShapeInfo.Control = Me.txtShapeInfo
        Me.itemShapeInfo.Location = New System.Drawing.Point(379, 175)
        Me.itemShapeInfo.Name = "itemShapeInfo"
        Me.itemShapeInfo.Size = New System.Drawing.Size(367, 25)
        Me.itemShapeInfo.TextVisible = False
        '
        'itemHoehe
        '
        Me.itemHoehe.Control = Me.txtHoehe
        Me.itemHoehe.Location = New System.Drawing.Point(0, 200)
        Me.itemHoehe.Name = "itemHoehe"
        Me.itemHoehe.Size = New System.Drawing.Size(746, 25)
        Me.itemHoehe.Text = "&Höhe"
        '
        'itemBiotop
        '
        Me.itemBiotop.Control = Me.txtBiotop
        Me.itemBiotop.Location = New System.Drawing.Point(0, 225)
        Me.itemBiotop.Name = "itemBiotop"
        Me.itemBiotop.Size = New System.Drawing.Size(746, 25)
        Me.itemBiotop.Text = "&Biotop"
        '
        'itemQualitaet
        '
        Me.itemQualitaet.Control = Me.txtQualitaet
        Me.itemQualitaet.Location = New System.Drawing.Point(0, 250)
        Me.itemQualitaet.Name = "itemQualitaet"
        Me.itemQualitaet.Size = New System.Drawing.Size(746, 25)
        Me.itemQualitaet.Text = "&Qualität"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemBemerkung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 275)
        Me.itemBemerkung.MaxSize = System.Drawing.Size.Empty
        Me.itemBemerkung.MinSize = New System.Drawing.Size(0, 70)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(746, 226)
        Me.itemBemerkung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBemerkung.Text = "Be&merkung"
        '
        'layWeitereDaten
        '
        Me.layWeitereDaten.Controls.Add(Me.txtBetreuer)
        Me.layWeitereDaten.Controls.Add(Me.txtEigentuemer)
        Me.layWeitereDaten.Controls.Add(Me.txtPaechter)
        Me.layWeitereDaten.Controls.Add(Me.txtLandschaftstyp)
        Me.layWeitereDaten.Controls.Add(Me.txtNaturraum)
        Me.layWeitereDaten.Controls.Add(Me.txtGewaesser)
        Me.layWeitereDaten.Controls.Add(Me.txtGewaessertyp)
        Me.layWeitereDaten.Controls.Add(Me.txtEinzugsgebiet)
        Me.layWeitereDaten.Controls.Add(Me.txtKastentyp)
        Me.layWeitereDaten.Controls.Add(Me.txtKastennummer)
        Me.layWeitereDaten.Controls.Add(Me.txtOrtsstatus)
        Me.layWeitereDaten.Controls.Add(Me.txtGueltigAb)
        Me.layWeitereDaten.Controls.Add(Me.txtGueltigBis)
        Me.layWeitereDaten.Controls.Add(Me.txtSchutzwuerdigkeit)
        Me.layWeitereDaten.Controls.Add(Me.txtBiberrevierdetail)
        Me.layWeitereDaten.Controls.Add(Me.txtSynchronisation)
        Me.layWeitereDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layWeitereDaten.Location = New System.Drawing.Point(0, 0)
        Me.layWeitereDaten.Name = "layWeitereDaten"
        Me.layWeitereDaten.Root = Me.RootWeitereDaten
        Me.layWeitereDaten.Size = New System.Drawing.Size(750, 545)
        Me.layWeitereDaten.TabIndex = 6
        Me.layWeitereDaten.Text = "layWeitereDaten"
        Me.layWeitereDaten.Visible = False
        '
        'txtBetreuer
        '
        Me.txtBetreuer.AccessibleDescription = "Person, die den Ort betreut."
        Me.txtBetreuer.AccessibleName = "Betreuer"
        Me.txtBetreuer.ButtonToolTip = "Betreuer auswählen"
        Me.txtBetreuer.Location = New System.Drawing.Point(162, 24)
        Me.txtBetreuer.Name = "txtBetreuer"
        Me.txtBetreuer.Size = New System.Drawing.Size(584, 21)
        Me.txtBetreuer.TabIndex = 0
        '
        'txtEigentuemer
        '
        Me.txtEigentuemer.AccessibleDescription = "Person, der die Fläche gehört."
        Me.txtEigentuemer.AccessibleName = "Eigentümer"
        Me.txtEigentuemer.ButtonToolTip = "Eigentümer auswählen"
        Me.txtEigentuemer.Location = New System.Drawing.Point(162, 49)
        Me.txtEigentuemer.Name = "txtEigentuemer"
        Me.txtEigentuemer.Size = New System.Drawing.Size(584, 21)
        Me.txtEigentuemer.TabIndex = 1
        '
        'txtPaechter
        '
        Me.txtPaechter.AccessibleDescription = "Person, die die Fläche gepachtet hat."
        Me.txtPaechter.AccessibleName = "Pächter"
        Me.txtPaechter.ButtonToolTip = "Pächter auswählen"
        Me.txtPaechter.Location = New System.Drawing.Point(162, 74)
        Me.txtPaechter.Name = "txtPaechter"
        Me.txtPaechter.Size = New System.Drawing.Size(584, 21)
        Me.txtPaechter.TabIndex = 2
        '
        'txtLandschaftstyp
        '
        Me.txtLandschaftstyp.AccessibleDescription = "Art der Landschaft, in der der Ort liegt."
        Me.txtLandschaftstyp.AccessibleName = "Landschaftstyp"
        Me.txtLandschaftstyp.ButtonToolTip = "Landschaftstyp auswählen"
        Me.txtLandschaftstyp.Location = New System.Drawing.Point(162, 99)
        Me.txtLandschaftstyp.Name = "txtLandschaftstyp"
        Me.txtLandschaftstyp.Size = New System.Drawing.Size(584, 21)
        Me.txtLandschaftstyp.TabIndex = 3
        '
        'txtNaturraum
        '
        Me.txtNaturraum.AccessibleDescription = "Naturraum, in dem der Ort liegt."
        Me.txtNaturraum.AccessibleName = "Naturraum"
        Me.txtNaturraum.ButtonToolTip = "Naturraum auswählen"
        Me.txtNaturraum.Location = New System.Drawing.Point(162, 124)
        Me.txtNaturraum.Name = "txtNaturraum"
        Me.txtNaturraum.Size = New System.Drawing.Size(584, 21)
        Me.txtNaturraum.TabIndex = 4
        '
        'txtGewaesser
        '
        Me.txtGewaesser.AccessibleDescription = "Gewässer am Ort."
        Me.txtGewaesser.AccessibleName = "Gewässer"
        Me.txtGewaesser.ButtonToolTip = "Gewässer auswählen"
        Me.txtGewaesser.Location = New System.Drawing.Point(162, 149)
        Me.txtGewaesser.Name = "txtGewaesser"
        Me.txtGewaesser.Size = New System.Drawing.Size(584, 21)
        Me.txtGewaesser.TabIndex = 5
        '
        'txtGewaessertyp
        '
        Me.txtGewaessertyp.AccessibleDescription = "Art des Gewässers."
        Me.txtGewaessertyp.AccessibleName = "Gewässertyp"
        Me.txtGewaessertyp.ButtonToolTip = "Gewässertyp auswählen"
        Me.txtGewaessertyp.Location = New System.Drawing.Point(162, 174)
        Me.txtGewaessertyp.Name = "txtGewaessertyp"
        Me.txtGewaessertyp.Size = New System.Drawing.Size(584, 21)
        Me.txtGewaessertyp.TabIndex = 6
        '
        'txtEinzugsgebiet
        '
        Me.txtEinzugsgebiet.AccessibleDescription = "Einzugsgebiet des Gewässers."
        Me.txtEinzugsgebiet.AccessibleName = "Einzugsgebiet"
        Me.txtEinzugsgebiet.ButtonToolTip = "Einzugsgebiet auswählen"
        Me.txtEinzugsgebiet.Location = New System.Drawing.Point(162, 199)
        Me.txtEinzugsgebiet.Name = "txtEinzugsgebiet"
        Me.txtEinzugsgebiet.Size = New System.Drawing.Size(584, 21)
        Me.txtEinzugsgebiet.TabIndex = 7
        '
        'txtKastentyp
        '
        Me.txtKastentyp.AccessibleDescription = "Art des Nistkastens am Ort."
        Me.txtKastentyp.AccessibleName = "Kastentyp"
        Me.txtKastentyp.ButtonToolTip = "Kastentyp auswählen"
        Me.txtKastentyp.Location = New System.Drawing.Point(162, 224)
        Me.txtKastentyp.Name = "txtKastentyp"
        Me.txtKastentyp.Size = New System.Drawing.Size(584, 21)
        Me.txtKastentyp.TabIndex = 8
        '
        'txtKastennummer
        '
        Me.txtKastennummer.AccessibleDescription = "Nummer des Nistkastens."
        Me.txtKastennummer.AccessibleName = "Kastennummer"
        Me.txtKastennummer.AllowedChars = "0123456789"
        Me.txtKastennummer.Location = New System.Drawing.Point(162, 249)
        Me.txtKastennummer.Name = "txtKastennummer"
        Me.txtKastennummer.Size = New System.Drawing.Size(584, 21)
        Me.txtKastennummer.TabIndex = 9
        '
        'txtOrtsstatus
        '
        Me.txtOrtsstatus.AccessibleDescription = "Zustand des Ortes."
        Me.txtOrtsstatus.AccessibleName = "Ortsstatus"
        Me.txtOrtsstatus.ButtonToolTip = "Status auswählen"
        Me.txtOrtsstatus.Location = New System.Drawing.Point(162, 274)
        Me.txtOrtsstatus.Name = "txtOrtsstatus"
        Me.txtOrtsstatus.Size = New System.Drawing.Size(584, 21)
        Me.txtOrtsstatus.TabIndex = 10
        '
        'txtGueltigAb
        '
        Me.txtGueltigAb.AccessibleDescription = "Erster Tag, an dem der Ort gilt."
        Me.txtGueltigAb.AccessibleName = "Gültig ab"
        Me.txtGueltigAb.EditValue = Nothing
        Me.txtGueltigAb.Location = New System.Drawing.Point(162, 299)
        Me.txtGueltigAb.Name = "txtGueltigAb"
        Me.txtGueltigAb.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtGueltigAb.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtGueltigAb.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtGueltigAb.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtGueltigAb.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtGueltigAb.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtGueltigAb.Properties.NullText = ""
        Me.txtGueltigAb.Properties.ShowClear = True
        Me.txtGueltigAb.Properties.ShowToday = True
        Me.txtGueltigAb.Size = New System.Drawing.Size(584, 21)
        Me.txtGueltigAb.StyleController = Me.layWeitereDaten
        Me.txtGueltigAb.TabIndex = 11
        '
        'txtGueltigBis
        '
        Me.txtGueltigBis.AccessibleDescription = "Letzter Tag, an dem der Ort gilt."
        Me.txtGueltigBis.AccessibleName = "Gültig bis"
        Me.txtGueltigBis.EditValue = Nothing
        Me.txtGueltigBis.Location = New System.Drawing.Point(162, 324)
        Me.txtGueltigBis.Name = "txtGueltigBis"
        Me.txtGueltigBis.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtGueltigBis.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtGueltigBis.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtGueltigBis.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtGueltigBis.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtGueltigBis.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtGueltigBis.Properties.NullText = ""
        Me.txtGueltigBis.Properties.ShowClear = True
        Me.txtGueltigBis.Properties.ShowToday = True
        Me.txtGueltigBis.Size = New System.Drawing.Size(584, 21)
        Me.txtGueltigBis.StyleController = Me.layWeitereDaten
        Me.txtGueltigBis.TabIndex = 12
        '
        'txtSchutzwuerdigkeit
        '
        Me.txtSchutzwuerdigkeit.AccessibleDescription = "Gibt an, ob der Ort schutzwürdig ist."
        Me.txtSchutzwuerdigkeit.AccessibleName = "Schutzwürdigkeit"
        Me.txtSchutzwuerdigkeit.ButtonToolTip = "Schutzwürdigkeit auswählen"
        Me.txtSchutzwuerdigkeit.Location = New System.Drawing.Point(162, 349)
        Me.txtSchutzwuerdigkeit.Name = "txtSchutzwuerdigkeit"
        Me.txtSchutzwuerdigkeit.Size = New System.Drawing.Size(584, 21)
        Me.txtSchutzwuerdigkeit.TabIndex = 13
        '
        'txtBiberrevierdetail
        '
        Me.txtBiberrevierdetail.AccessibleDescription = "Art des Biberrevierelements."
        Me.txtBiberrevierdetail.AccessibleName = "Biberrevierdetail"
        Me.txtBiberrevierdetail.ButtonToolTip = "Biberrevierdetail auswählen"
        Me.txtBiberrevierdetail.Location = New System.Drawing.Point(162, 374)
        Me.txtBiberrevierdetail.Name = "txtBiberrevierdetail"
        Me.txtBiberrevierdetail.Size = New System.Drawing.Size(584, 21)
        Me.txtBiberrevierdetail.TabIndex = 14
        '
        'txtSynchronisation
        '
        Me.txtSynchronisation.AccessibleDescription = "Gibt an, ob der Ort über den Dienst abgeglichen wird."
        Me.txtSynchronisation.AccessibleName = "Synchronisation"
        Me.txtSynchronisation.ButtonToolTip = "Synchronisation auswählen"
        Me.txtSynchronisation.Location = New System.Drawing.Point(162, 399)
        Me.txtSynchronisation.Name = "txtSynchronisation"
        Me.txtSynchronisation.Size = New System.Drawing.Size(584, 21)
        Me.txtSynchronisation.TabIndex = 15
        '
        'RootWeitereDaten
        '
        Me.RootWeitereDaten.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootWeitereDaten.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.RootWeitereDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBetreuer, Me.itemEigentuemer, Me.itemPaechter, Me.itemLandschaftstyp, Me.itemNaturraum, Me.itemGewaesser, Me.itemGewaessertyp, Me.itemEinzugsgebiet, Me.itemKastentyp, Me.itemKastennummer, Me.itemOrtsstatus, Me.itemGueltigAb, Me.itemGueltigBis, Me.itemSchutzwuerdigkeit, Me.itemBiberrevierdetail, Me.itemSynchronisation, Me.spaceWeitereDaten})
        Me.RootWeitereDaten.Name = "RootWeitereDaten"
        Me.RootWeitereDaten.Size = New System.Drawing.Size(750, 545)
        Me.RootWeitereDaten.Text = "Weitere Daten"
        '
        'itemBetreuer
        '
        Me.itemBetreuer.Control = Me.txtBetreuer
        Me.itemBetreuer.Location = New System.Drawing.Point(0, 0)
        Me.itemBetreuer.Name = "itemBetreuer"
        Me.itemBetreuer.Size = New System.Drawing.Size(746, 25)
        Me.itemBetreuer.Text = "&Betreuer"
        '
        'itemEigentuemer
        '
        Me.itemEigentuemer.Control = Me.txtEigentuemer
        Me.itemEigentuemer.Location = New System.Drawing.Point(0, 25)
        Me.itemEigentuemer.Name = "itemEigentuemer"
        Me.itemEigentuemer.Size = New System.Drawing.Size(746, 25)
        Me.itemEigentuemer.Text = "&Eigentümer"
        '
        'itemPaechter
        '
        Me.itemPaechter.Control = Me.txtPaechter
        Me.itemPaechter.Location = New System.Drawing.Point(0, 50)
        Me.itemPaechter.Name = "itemPaechter"
        Me.itemPaechter.Size = New System.Drawing.Size(746, 25)
        Me.itemPaechter.Text = "&Pächter"
        '
        'itemLandschaftstyp
        '
        Me.itemLandschaftstyp.Control = Me.txtLandschaftstyp
        Me.itemLandschaftstyp.Location = New System.Drawing.Point(0, 75)
        Me.itemLandschaftstyp.Name = "itemLandschaftstyp"
        Me.itemLandschaftstyp.Size = New System.Drawing.Size(746, 25)
        Me.itemLandschaftstyp.Text = "&Landschaftstyp"
        '
        'itemNaturraum
        '
        Me.itemNaturraum.Control = Me.txtNaturraum
        Me.itemNaturraum.Location = New System.Drawing.Point(0, 100)
        Me.itemNaturraum.Name = "itemNaturraum"
        Me.itemNaturraum.Size = New System.Drawing.Size(746, 25)
        Me.itemNaturraum.Text = "&Naturraum"
        '
        'itemGewaesser
        '
        Me.itemGewaesser.Control = Me.txtGewaesser
        Me.itemGewaesser.Location = New System.Drawing.Point(0, 125)
        Me.itemGewaesser.Name = "itemGewaesser"
        Me.itemGewaesser.Size = New System.Drawing.Size(746, 25)
        Me.itemGewaesser.Text = "&Gewässer"
        '
        'itemGewaessertyp
        '
        Me.itemGewaessertyp.Control = Me.txtGewaessertyp
        Me.itemGewaessertyp.Location = New System.Drawing.Point(0, 150)
        Me.itemGewaessertyp.Name = "itemGewaessertyp"
        Me.itemGewaessertyp.Size = New System.Drawing.Size(746, 25)
        Me.itemGewaessertyp.Text = "Gewässert&yp"
        '
        'itemEinzugsgebiet
        '
        Me.itemEinzugsgebiet.Control = Me.txtEinzugsgebiet
        Me.itemEinzugsgebiet.Location = New System.Drawing.Point(0, 175)
        Me.itemEinzugsgebiet.Name = "itemEinzugsgebiet"
        Me.itemEinzugsgebiet.Size = New System.Drawing.Size(746, 25)
        Me.itemEinzugsgebiet.Text = "Ein&zugsgebiet"
        '
        'itemKastentyp
        '
        Me.itemKastentyp.Control = Me.txtKastentyp
        Me.itemKastentyp.Location = New System.Drawing.Point(0, 200)
        Me.itemKastentyp.Name = "itemKastentyp"
        Me.itemKastentyp.Size = New System.Drawing.Size(746, 25)
        Me.itemKastentyp.Text = "&Kastentyp"
        '
        'itemKastennummer
        '
        Me.itemKastennummer.Control = Me.txtKastennummer
        Me.itemKastennummer.Location = New System.Drawing.Point(0, 225)
        Me.itemKastennummer.Name = "itemKastennummer"
        Me.itemKastennummer.Size = New System.Drawing.Size(746, 25)
        Me.itemKastennummer.Text = "Kastenn&ummer"
        '
        'itemOrtsstatus
        '
        Me.itemOrtsstatus.Control = Me.txtOrtsstatus
        Me.itemOrtsstatus.Location = New System.Drawing.Point(0, 250)
        Me.itemOrtsstatus.Name = "itemOrtsstatus"
        Me.itemOrtsstatus.Size = New System.Drawing.Size(746, 25)
        Me.itemOrtsstatus.Text = "&Ortsstatus"
        '
        'itemGueltigAb
        '
        Me.itemGueltigAb.Control = Me.txtGueltigAb
        Me.itemGueltigAb.Location = New System.Drawing.Point(0, 275)
        Me.itemGueltigAb.Name = "itemGueltigAb"
        Me.itemGueltigAb.Size = New System.Drawing.Size(746, 25)
        Me.itemGueltigAb.Text = "Gültig &ab"
        '
        'itemGueltigBis
        '
        Me.itemGueltigBis.Control = Me.txtGueltigBis
        Me.itemGueltigBis.Location = New System.Drawing.Point(0, 300)
        Me.itemGueltigBis.Name = "itemGueltigBis"
        Me.itemGueltigBis.Size = New System.Drawing.Size(746, 25)
        Me.itemGueltigBis.Text = "Gültig b&is"
        '
        'itemSchutzwuerdigkeit
        '
        Me.itemSchutzwuerdigkeit.Control = Me.txtSchutzwuerdigkeit
        Me.itemSchutzwuerdigkeit.Location = New System.Drawing.Point(0, 325)
        Me.itemSchutzwuerdigkeit.Name = "itemSchutzwuerdigkeit"
        Me.itemSchutzwuerdigkeit.Size = New System.Drawing.Size(746, 25)
        Me.itemSchutzwuerdigkeit.Text = "&Schutzwürdigkeit"
        '
        'itemBiberrevierdetail
        '
        Me.itemBiberrevierdetail.Control = Me.txtBiberrevierdetail
        Me.itemBiberrevierdetail.Location = New System.Drawing.Point(0, 350)
        Me.itemBiberrevierdetail.Name = "itemBiberrevierdetail"
        Me.itemBiberrevierdetail.Size = New System.Drawing.Size(746, 25)
        Me.itemBiberrevierdetail.Text = "Bibe&rrevierdetail"
        '
        'itemSynchronisation
        '
        Me.itemSynchronisation.Control = Me.txtSynchronisation
        Me.itemSynchronisation.Location = New System.Drawing.Point(0, 375)
        Me.itemSynchronisation.Name = "itemSynchronisation"
        Me.itemSynchronisation.Size = New System.Drawing.Size(746, 25)
        Me.itemSynchronisation.Text = "S&ynchronisation"
        '
        'spaceWeitereDaten
        '
        Me.spaceWeitereDaten.AllowHotTrack = False
        Me.spaceWeitereDaten.Location = New System.Drawing.Point(0, 400)
        Me.spaceWeitereDaten.Name = "spaceWeitereDaten"
        Me.spaceWeitereDaten.Size = New System.Drawing.Size(746, 101)
        Me.spaceWeitereDaten.TextSize = New System.Drawing.Size(0, 0)
        '
        'layHabitatdaten
        '
        Me.layHabitatdaten.Controls.Add(Me.txtHerkunftsbezeichnung)
        Me.layHabitatdaten.Controls.Add(Me.txtArt)
        Me.layHabitatdaten.Controls.Add(Me.txtBearbeiter)
        Me.layHabitatdaten.Controls.Add(Me.txtDatum)
        Me.layHabitatdaten.Controls.Add(Me.txtPflanzengesellschaft)
        Me.layHabitatdaten.Controls.Add(Me.txtPflanzengesellschaftSonstige)
        Me.layHabitatdaten.Controls.Add(Me.txtWasserhaushalt)
        Me.layHabitatdaten.Controls.Add(Me.txtLichtverhaeltnisse)
        Me.layHabitatdaten.Controls.Add(Me.txtAusgangsgestein)
        Me.layHabitatdaten.Controls.Add(Me.txtNutzung)
        Me.layHabitatdaten.Controls.Add(Me.txtNutzungIntensitaet)
        Me.layHabitatdaten.Controls.Add(Me.txtNutzungBemerkung)
        Me.layHabitatdaten.Controls.Add(Me.txtVerteilungDerArt)
        Me.layHabitatdaten.Controls.Add(Me.txtExposition)
        Me.layHabitatdaten.Controls.Add(Me.txtInklination)
        Me.layHabitatdaten.Controls.Add(Me.txtLagebeschreibung)
        Me.layHabitatdaten.Controls.Add(Me.txtBeeintraechtigung)
        Me.layHabitatdaten.Controls.Add(Me.txtGefaehrdungSonstige)
        Me.layHabitatdaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layHabitatdaten.Location = New System.Drawing.Point(0, 0)
        Me.layHabitatdaten.Name = "layHabitatdaten"
        Me.layHabitatdaten.Root = Me.RootHabitatdaten
        Me.layHabitatdaten.Size = New System.Drawing.Size(750, 545)
        Me.layHabitatdaten.TabIndex = 7
        Me.layHabitatdaten.Text = "layHabitatdaten"
        Me.layHabitatdaten.Visible = False
        '
        'txtHerkunftsbezeichnung
        '
        Me.txtHerkunftsbezeichnung.AccessibleDescription = "Bezeichnung der Herkunft des Habitats."
        Me.txtHerkunftsbezeichnung.AccessibleName = "Herkunftsbezeichnung"
        Me.txtHerkunftsbezeichnung.ButtonToolTip = "Herkunftsbezeichnung suchen..."
        Me.txtHerkunftsbezeichnung.IsButtonVisible = True
        Me.txtHerkunftsbezeichnung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextSingleLine
        Me.txtHerkunftsbezeichnung.Location = New System.Drawing.Point(162, 24)
        Me.txtHerkunftsbezeichnung.MaxLength = 32767
        Me.txtHerkunftsbezeichnung.Name = "txtHerkunftsbezeichnung"
        Me.txtHerkunftsbezeichnung.Size = New System.Drawing.Size(584, 21)
        Me.txtHerkunftsbezeichnung.TabIndex = 0
        '
        'itemHerkunftsbezeichnung
        '
        Me.itemHerkunftsbezeichnung.Control = Me.txtHerkunftsbezeichnung
        Me.itemHerkunftsbezeichnung.Location = New System.Drawing.Point(0, 0)
        Me.itemHerkunftsbezeichnung.Name = "itemHerkunftsbezeichnung"
        Me.itemHerkunftsbezeichnung.Size = New System.Drawing.Size(746, 25)
        Me.itemHerkunftsbezeichnung.Text = "&Herkunftsbezeichnung"
        '
        'txtArt
        '
        Me.txtArt.AccessibleDescription = "Art, für die das Habitat beschrieben wird."
        Me.txtArt.AccessibleName = "Art"
        Me.txtArt.ButtonToolTip = "Art auswählen..."
        Me.txtArt.IsButtonVisible = True
        Me.txtArt.IsReadOnly = True
        Me.txtArt.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextSingleLine
        Me.txtArt.Location = New System.Drawing.Point(162, 49)
        Me.txtArt.MaxLength = 32767
        Me.txtArt.Name = "txtArt"
        Me.txtArt.Size = New System.Drawing.Size(584, 21)
        Me.txtArt.TabIndex = 1
        '
        'itemArt
        '
        Me.itemArt.Control = Me.txtArt
        Me.itemArt.Location = New System.Drawing.Point(0, 25)
        Me.itemArt.Name = "itemArt"
        Me.itemArt.Size = New System.Drawing.Size(746, 25)
        Me.itemArt.Text = "&Art"
        '
        'txtBearbeiter
        '
        Me.txtBearbeiter.AccessibleDescription = "Person, die die Habitatdaten erhoben hat."
        Me.txtBearbeiter.AccessibleName = "Bearbeiter"
        Me.txtBearbeiter.ButtonToolTip = "Bearbeiter auswählen"
        Me.txtBearbeiter.Location = New System.Drawing.Point(162, 74)
        Me.txtBearbeiter.Name = "txtBearbeiter"
        Me.txtBearbeiter.Size = New System.Drawing.Size(584, 21)
        Me.txtBearbeiter.TabIndex = 2
        '
        'itemBearbeiter
        '
        Me.itemBearbeiter.Control = Me.txtBearbeiter
        Me.itemBearbeiter.Location = New System.Drawing.Point(0, 50)
        Me.itemBearbeiter.Name = "itemBearbeiter"
        Me.itemBearbeiter.Size = New System.Drawing.Size(746, 25)
        Me.itemBearbeiter.Text = "&Bearbeiter"
        '
        'txtDatum
        '
        Me.txtDatum.AccessibleDescription = "Tag der Erhebung."
        Me.txtDatum.AccessibleName = "Datum"
        Me.txtDatum.EditValue = Nothing
        Me.txtDatum.Location = New System.Drawing.Point(162, 99)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatum.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatum.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtDatum.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtDatum.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDatum.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatum.Properties.NullText = ""
        Me.txtDatum.Properties.ShowClear = True
        Me.txtDatum.Properties.ShowToday = True
        Me.txtDatum.Size = New System.Drawing.Size(584, 21)
        Me.txtDatum.StyleController = Me.layHabitatdaten
        Me.txtDatum.TabIndex = 3
        '
        'itemDatum
        '
        Me.itemDatum.Control = Me.txtDatum
        Me.itemDatum.Location = New System.Drawing.Point(0, 75)
        Me.itemDatum.Name = "itemDatum"
        Me.itemDatum.Size = New System.Drawing.Size(746, 25)
        Me.itemDatum.Text = "&Datum"
        '
        'txtPflanzengesellschaft
        '
        Me.txtPflanzengesellschaft.AccessibleDescription = "Pflanzengesellschaft am Ort."
        Me.txtPflanzengesellschaft.AccessibleName = "Pflanzengesellschaft"
        Me.txtPflanzengesellschaft.ButtonToolTip = "Pflanzengesellschaft auswählen"
        Me.txtPflanzengesellschaft.Location = New System.Drawing.Point(162, 124)
        Me.txtPflanzengesellschaft.Name = "txtPflanzengesellschaft"
        Me.txtPflanzengesellschaft.Size = New System.Drawing.Size(584, 21)
        Me.txtPflanzengesellschaft.TabIndex = 4
        '
        'itemPflanzengesellschaft
        '
        Me.itemPflanzengesellschaft.Control = Me.txtPflanzengesellschaft
        Me.itemPflanzengesellschaft.Location = New System.Drawing.Point(0, 100)
        Me.itemPflanzengesellschaft.Name = "itemPflanzengesellschaft"
        Me.itemPflanzengesellschaft.Size = New System.Drawing.Size(746, 25)
        Me.itemPflanzengesellschaft.Text = "&Pflanzengesellschaft"
        '
        'txtPflanzengesellschaftSonstige
        '
        Me.txtPflanzengesellschaftSonstige.AccessibleDescription = "Freier Text zur Pflanzengesellschaft."
        Me.txtPflanzengesellschaftSonstige.AccessibleName = "Pflanzengesellschaft sonstige"
        Me.txtPflanzengesellschaftSonstige.Location = New System.Drawing.Point(162, 149)
        Me.txtPflanzengesellschaftSonstige.MaxLength = 32767
        Me.txtPflanzengesellschaftSonstige.Name = "txtPflanzengesellschaftSonstige"
        Me.txtPflanzengesellschaftSonstige.Size = New System.Drawing.Size(584, 21)
        Me.txtPflanzengesellschaftSonstige.TabIndex = 5
        '
        'itemPflanzengesellschaftSonstige
        '
        Me.itemPflanzengesellschaftSonstige.Control = Me.txtPflanzengesellschaftSonstige
        Me.itemPflanzengesellschaftSonstige.Location = New System.Drawing.Point(0, 125)
        Me.itemPflanzengesellschaftSonstige.Name = "itemPflanzengesellschaftSonstige"
        Me.itemPflanzengesellschaftSonstige.Size = New System.Drawing.Size(746, 25)
        Me.itemPflanzengesellschaftSonstige.Text = "Pflanzengesellschaft (&Sonstige)"
        '
        'txtWasserhaushalt
        '
        Me.txtWasserhaushalt.AccessibleDescription = "Wasserhaushalt des Standorts."
        Me.txtWasserhaushalt.AccessibleName = "Wasserhaushalt"
        Me.txtWasserhaushalt.ButtonToolTip = "Wasserhaushalt auswählen"
        Me.txtWasserhaushalt.Location = New System.Drawing.Point(162, 174)
        Me.txtWasserhaushalt.Name = "txtWasserhaushalt"
        Me.txtWasserhaushalt.Size = New System.Drawing.Size(584, 21)
        Me.txtWasserhaushalt.TabIndex = 6
        '
        'itemWasserhaushalt
        '
        Me.itemWasserhaushalt.Control = Me.txtWasserhaushalt
        Me.itemWasserhaushalt.Location = New System.Drawing.Point(0, 150)
        Me.itemWasserhaushalt.Name = "itemWasserhaushalt"
        Me.itemWasserhaushalt.Size = New System.Drawing.Size(746, 25)
        Me.itemWasserhaushalt.Text = "&Wasserhaushalt"
        '
        'txtLichtverhaeltnisse
        '
        Me.txtLichtverhaeltnisse.AccessibleDescription = "Lichtverhältnisse am Standort."
        Me.txtLichtverhaeltnisse.AccessibleName = "Lichtverhältnisse"
        Me.txtLichtverhaeltnisse.ButtonToolTip = "Lichtverhältnisse auswählen"
        Me.txtLichtverhaeltnisse.Location = New System.Drawing.Point(162, 199)
        Me.txtLichtverhaeltnisse.Name = "txtLichtverhaeltnisse"
        Me.txtLichtverhaeltnisse.Size = New System.Drawing.Size(584, 21)
        Me.txtLichtverhaeltnisse.TabIndex = 7
        '
        'itemLichtverhaeltnisse
        '
        Me.itemLichtverhaeltnisse.Control = Me.txtLichtverhaeltnisse
        Me.itemLichtverhaeltnisse.Location = New System.Drawing.Point(0, 175)
        Me.itemLichtverhaeltnisse.Name = "itemLichtverhaeltnisse"
        Me.itemLichtverhaeltnisse.Size = New System.Drawing.Size(746, 25)
        Me.itemLichtverhaeltnisse.Text = "&Lichtverhältnisse"
        '
        'txtAusgangsgestein
        '
        Me.txtAusgangsgestein.AccessibleDescription = "Ausgangsgestein des Bodens."
        Me.txtAusgangsgestein.AccessibleName = "Ausgangsgestein"
        Me.txtAusgangsgestein.Location = New System.Drawing.Point(162, 224)
        Me.txtAusgangsgestein.MaxLength = 32767
        Me.txtAusgangsgestein.Name = "txtAusgangsgestein"
        Me.txtAusgangsgestein.Size = New System.Drawing.Size(584, 21)
        Me.txtAusgangsgestein.TabIndex = 8
        '
        'itemAusgangsgestein
        '
        Me.itemAusgangsgestein.Control = Me.txtAusgangsgestein
        Me.itemAusgangsgestein.Location = New System.Drawing.Point(0, 200)
        Me.itemAusgangsgestein.Name = "itemAusgangsgestein"
        Me.itemAusgangsgestein.Size = New System.Drawing.Size(746, 25)
        Me.itemAusgangsgestein.Text = "A&usgangsgestein"
        '
        'txtNutzung
        '
        Me.txtNutzung.AccessibleDescription = "Art der Nutzung der Fläche."
        Me.txtNutzung.AccessibleName = "Nutzung"
        Me.txtNutzung.ButtonToolTip = "Nutzung auswählen"
        Me.txtNutzung.Location = New System.Drawing.Point(162, 249)
        Me.txtNutzung.Name = "txtNutzung"
        Me.txtNutzung.Size = New System.Drawing.Size(584, 21)
        Me.txtNutzung.TabIndex = 9
        '
        'itemNutzung
        '
        Me.itemNutzung.Control = Me.txtNutzung
        Me.itemNutzung.Location = New System.Drawing.Point(0, 225)
        Me.itemNutzung.Name = "itemNutzung"
        Me.itemNutzung.Size = New System.Drawing.Size(746, 25)
        Me.itemNutzung.Text = "&Nutzung"
        '
        'txtNutzungIntensitaet
        '
        Me.txtNutzungIntensitaet.AccessibleDescription = "Stärke der Nutzung."
        Me.txtNutzungIntensitaet.AccessibleName = "Nutzungsintensität"
        Me.txtNutzungIntensitaet.ButtonToolTip = "Nutzungsintensität auswählen"
        Me.txtNutzungIntensitaet.Location = New System.Drawing.Point(162, 274)
        Me.txtNutzungIntensitaet.Name = "txtNutzungIntensitaet"
        Me.txtNutzungIntensitaet.Size = New System.Drawing.Size(584, 21)
        Me.txtNutzungIntensitaet.TabIndex = 10
        '
        'itemNutzungIntensitaet
        '
        Me.itemNutzungIntensitaet.Control = Me.txtNutzungIntensitaet
        Me.itemNutzungIntensitaet.Location = New System.Drawing.Point(0, 250)
        Me.itemNutzungIntensitaet.Name = "itemNutzungIntensitaet"
        Me.itemNutzungIntensitaet.Size = New System.Drawing.Size(746, 25)
        Me.itemNutzungIntensitaet.Text = "Nutzung (&Intensität)"
        '
        'txtNutzungBemerkung
        '
        Me.txtNutzungBemerkung.AccessibleDescription = "Freier Text zur Nutzung."
        Me.txtNutzungBemerkung.AccessibleName = "Nutzung Bemerkung"
        Me.txtNutzungBemerkung.Location = New System.Drawing.Point(162, 299)
        Me.txtNutzungBemerkung.MaxLength = 32767
        Me.txtNutzungBemerkung.Name = "txtNutzungBemerkung"
        Me.txtNutzungBemerkung.Size = New System.Drawing.Size(584, 21)
        Me.txtNutzungBemerkung.TabIndex = 11
        '
        'itemNutzungBemerkung
        '
        Me.itemNutzungBemerkung.Control = Me.txtNutzungBemerkung
        Me.itemNutzungBemerkung.Location = New System.Drawing.Point(0, 275)
        Me.itemNutzungBemerkung.Name = "itemNutzungBemerkung"
        Me.itemNutzungBemerkung.Size = New System.Drawing.Size(746, 25)
        Me.itemNutzungBemerkung.Text = "Nutzung (Be&merkung)"
        '
        'txtVerteilungDerArt
        '
        Me.txtVerteilungDerArt.AccessibleDescription = "Verteilung der Art auf der Fläche."
        Me.txtVerteilungDerArt.AccessibleName = "Verteilung der Art"
        Me.txtVerteilungDerArt.ButtonToolTip = "Verteilung auswählen"
        Me.txtVerteilungDerArt.Location = New System.Drawing.Point(162, 324)
        Me.txtVerteilungDerArt.Name = "txtVerteilungDerArt"
        Me.txtVerteilungDerArt.Size = New System.Drawing.Size(584, 21)
        Me.txtVerteilungDerArt.TabIndex = 12
        '
        'itemVerteilungDerArt
        '
        Me.itemVerteilungDerArt.Control = Me.txtVerteilungDerArt
        Me.itemVerteilungDerArt.Location = New System.Drawing.Point(0, 300)
        Me.itemVerteilungDerArt.Name = "itemVerteilungDerArt"
        Me.itemVerteilungDerArt.Size = New System.Drawing.Size(746, 25)
        Me.itemVerteilungDerArt.Text = "&Verteilung der Art"
        '
        'txtExposition
        '
        Me.txtExposition.AccessibleDescription = "Himmelsrichtung der Hangneigung."
        Me.txtExposition.AccessibleName = "Exposition"
        Me.txtExposition.ButtonToolTip = "Exposition auswählen"
        Me.txtExposition.Location = New System.Drawing.Point(162, 349)
        Me.txtExposition.Name = "txtExposition"
        Me.txtExposition.Size = New System.Drawing.Size(584, 21)
        Me.txtExposition.TabIndex = 13
        '
        'itemExposition
        '
        Me.itemExposition.Control = Me.txtExposition
        Me.itemExposition.Location = New System.Drawing.Point(0, 325)
        Me.itemExposition.Name = "itemExposition"
        Me.itemExposition.Size = New System.Drawing.Size(746, 25)
        Me.itemExposition.Text = "&Exposition"
        '
        'txtInklination
        '
        Me.txtInklination.AccessibleDescription = "Neigung des Hangs in Grad."
        Me.txtInklination.AccessibleName = "Inklination"
        Me.txtInklination.AllowedChars = "0123456789"
        Me.txtInklination.Einheit = "°"
        Me.txtInklination.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextSingleLine
        Me.txtInklination.Location = New System.Drawing.Point(162, 374)
        Me.txtInklination.MaxLength = 32767
        Me.txtInklination.Name = "txtInklination"
        Me.txtInklination.Size = New System.Drawing.Size(584, 21)
        Me.txtInklination.TabIndex = 14
        '
        'itemInklination
        '
        Me.itemInklination.Control = Me.txtInklination
        Me.itemInklination.Location = New System.Drawing.Point(0, 350)
        Me.itemInklination.Name = "itemInklination"
        Me.itemInklination.Size = New System.Drawing.Size(746, 25)
        Me.itemInklination.Text = "In&klination"
        '
        'txtLagebeschreibung
        '
        Me.txtLagebeschreibung.AccessibleDescription = "Freier Text zur Lage des Habitats."
        Me.txtLagebeschreibung.AccessibleName = "Lagebeschreibung"
        Me.txtLagebeschreibung.Location = New System.Drawing.Point(162, 399)
        Me.txtLagebeschreibung.MaxLength = 32767
        Me.txtLagebeschreibung.Name = "txtLagebeschreibung"
        Me.txtLagebeschreibung.Size = New System.Drawing.Size(584, 21)
        Me.txtLagebeschreibung.TabIndex = 15
        '
        'itemLagebeschreibung
        '
        Me.itemLagebeschreibung.Control = Me.txtLagebeschreibung
        Me.itemLagebeschreibung.Location = New System.Drawing.Point(0, 375)
        Me.itemLagebeschreibung.Name = "itemLagebeschreibung"
        Me.itemLagebeschreibung.Size = New System.Drawing.Size(746, 25)
        Me.itemLagebeschreibung.Text = "La&gebeschreibung"
        '
        'txtBeeintraechtigung
        '
        Me.txtBeeintraechtigung.AccessibleDescription = "Art der Gefährdung des Habitats."
        Me.txtBeeintraechtigung.AccessibleName = "Gefährdung"
        Me.txtBeeintraechtigung.ButtonToolTip = "Gefährdung auswählen"
        Me.txtBeeintraechtigung.Location = New System.Drawing.Point(162, 424)
        Me.txtBeeintraechtigung.Name = "txtBeeintraechtigung"
        Me.txtBeeintraechtigung.Size = New System.Drawing.Size(584, 21)
        Me.txtBeeintraechtigung.TabIndex = 16
        '
        'itemBeeintraechtigung
        '
        Me.itemBeeintraechtigung.Control = Me.txtBeeintraechtigung
        Me.itemBeeintraechtigung.Location = New System.Drawing.Point(0, 400)
        Me.itemBeeintraechtigung.Name = "itemBeeintraechtigung"
        Me.itemBeeintraechtigung.Size = New System.Drawing.Size(746, 25)
        Me.itemBeeintraechtigung.Text = "Ge&fährdung"
        '
        'txtGefaehrdungSonstige
        '
        Me.txtGefaehrdungSonstige.AccessibleDescription = "Freier Text zur Gefährdung."
        Me.txtGefaehrdungSonstige.AccessibleName = "Gefährdung sonstige"
        Me.txtGefaehrdungSonstige.Location = New System.Drawing.Point(162, 449)
        Me.txtGefaehrdungSonstige.MaxLength = 32767
        Me.txtGefaehrdungSonstige.Name = "txtGefaehrdungSonstige"
        Me.txtGefaehrdungSonstige.Size = New System.Drawing.Size(584, 21)
        Me.txtGefaehrdungSonstige.TabIndex = 17
        '
        'itemGefaehrdungSonstige
        '
        Me.itemGefaehrdungSonstige.Control = Me.txtGefaehrdungSonstige
        Me.itemGefaehrdungSonstige.Location = New System.Drawing.Point(0, 425)
        Me.itemGefaehrdungSonstige.Name = "itemGefaehrdungSonstige"
        Me.itemGefaehrdungSonstige.Size = New System.Drawing.Size(746, 25)
        Me.itemGefaehrdungSonstige.Text = "Gefährdung (S&onstige)"
        '
        'RootHabitatdaten
        '
        Me.RootHabitatdaten.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootHabitatdaten.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.RootHabitatdaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemHerkunftsbezeichnung, Me.itemArt, Me.itemBearbeiter, Me.itemDatum, Me.itemPflanzengesellschaft, Me.itemPflanzengesellschaftSonstige, Me.itemWasserhaushalt, Me.itemLichtverhaeltnisse, Me.itemAusgangsgestein, Me.itemNutzung, Me.itemNutzungIntensitaet, Me.itemNutzungBemerkung, Me.itemVerteilungDerArt, Me.itemExposition, Me.itemInklination, Me.itemLagebeschreibung, Me.itemBeeintraechtigung, Me.itemGefaehrdungSonstige, Me.spaceHabitatdaten})
        Me.RootHabitatdaten.Name = "RootHabitatdaten"
        Me.RootHabitatdaten.Size = New System.Drawing.Size(750, 545)
        Me.RootHabitatdaten.Text = "Habitatdaten"
        '
        'spaceHabitatdaten
        '
        Me.spaceHabitatdaten.AllowHotTrack = False
        Me.spaceHabitatdaten.Location = New System.Drawing.Point(0, 450)
        Me.spaceHabitatdaten.Name = "spaceHabitatdaten"
        Me.spaceHabitatdaten.Size = New System.Drawing.Size(746, 51)
        Me.spaceHabitatdaten.TextSize = New System.Drawing.Size(0, 0)
        '
        'layFFHMonitoring
        '
        Me.layFFHMonitoring.Controls.Add(Me.txtIDArtFFHBFN)
        Me.layFFHMonitoring.Controls.Add(Me.txtIDLRTFFHBFN)
        Me.layFFHMonitoring.Controls.Add(Me.txtIDOrtFFHBFN)
        Me.layFFHMonitoring.Controls.Add(Me.txtIDOrtFFHLand)
        Me.layFFHMonitoring.Controls.Add(Me.txtMonitoringProjekt)
        Me.layFFHMonitoring.Controls.Add(Me.txtFlaechengroesse)
        Me.layFFHMonitoring.Controls.Add(Me.txtFlaechengroesseUF)
        Me.layFFHMonitoring.Controls.Add(Me.txtLagebeschreibungFFH)
        Me.layFFHMonitoring.Controls.Add(Me.txtLageFFHGebiet)
        Me.layFFHMonitoring.Controls.Add(Me.txtBundesmonitoring)
        Me.layFFHMonitoring.Controls.Add(Me.txtLandesmonitoring)
        Me.layFFHMonitoring.Controls.Add(Me.txtErloschen)
        Me.layFFHMonitoring.Controls.Add(Me.txtVerlustzeitpunkt)
        Me.layFFHMonitoring.Controls.Add(Me.txtVerlustgruende)
        Me.layFFHMonitoring.Controls.Add(Me.txtZusatzinfosVerlust)
        Me.layFFHMonitoring.Controls.Add(Me.txtKennungUrsprungsflaeche)
        Me.layFFHMonitoring.Controls.Add(Me.txtKennungErsatzflaeche)
        Me.layFFHMonitoring.Controls.Add(Me.txtErsatzzeitpunkt)
        Me.layFFHMonitoring.Controls.Add(Me.chkFFHZeitraum3)
        Me.layFFHMonitoring.Controls.Add(Me.chkFFHZeitraum4)
        Me.layFFHMonitoring.Controls.Add(Me.chkFFHZeitraum5)
        Me.layFFHMonitoring.Controls.Add(Me.chkFFHZeitraum6)
        Me.layFFHMonitoring.Controls.Add(Me.chkFFHZeitraum7)
        Me.layFFHMonitoring.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layFFHMonitoring.Location = New System.Drawing.Point(0, 0)
        Me.layFFHMonitoring.Name = "layFFHMonitoring"
        Me.layFFHMonitoring.Root = Me.RootFFHMonitoring
        Me.layFFHMonitoring.Size = New System.Drawing.Size(750, 545)
        Me.layFFHMonitoring.TabIndex = 8
        Me.layFFHMonitoring.Text = "layFFHMonitoring"
        Me.layFFHMonitoring.Visible = False
        '
        'chkFFHZeitraum3
        '
        Me.chkFFHZeitraum3.AccessibleDescription = "Gibt an, ob der Ort im Berichtszeitraum 2007 - 2012 gilt."
        Me.chkFFHZeitraum3.AccessibleName = "Berichtszeitraum 2007 - 2012"
        Me.chkFFHZeitraum3.Location = New System.Drawing.Point(162, 474)
        Me.chkFFHZeitraum3.Name = "chkFFHZeitraum3"
        Me.chkFFHZeitraum3.Properties.Caption = "Berichtszeitraum 2007 - 2012"
        Me.chkFFHZeitraum3.Size = New System.Drawing.Size(205, 20)
        Me.chkFFHZeitraum3.StyleController = Me.layFFHMonitoring
        Me.chkFFHZeitraum3.TabIndex = 18
        '
        'chkFFHZeitraum4
        '
        Me.chkFFHZeitraum4.AccessibleDescription = "Gibt an, ob der Ort im Berichtszeitraum 2013 - 2018 gilt."
        Me.chkFFHZeitraum4.AccessibleName = "Berichtszeitraum 2013 - 2018"
        Me.chkFFHZeitraum4.Location = New System.Drawing.Point(541, 474)
        Me.chkFFHZeitraum4.Name = "chkFFHZeitraum4"
        Me.chkFFHZeitraum4.Properties.Caption = "Berichtszeitraum 2013 - 2018"
        Me.chkFFHZeitraum4.Size = New System.Drawing.Size(205, 20)
        Me.chkFFHZeitraum4.StyleController = Me.layFFHMonitoring
        Me.chkFFHZeitraum4.TabIndex = 19
        '
        'chkFFHZeitraum5
        '
        Me.chkFFHZeitraum5.AccessibleDescription = "Gibt an, ob der Ort im Berichtszeitraum 2019 - 2024 gilt."
        Me.chkFFHZeitraum5.AccessibleName = "Berichtszeitraum 2019 - 2024"
        Me.chkFFHZeitraum5.Location = New System.Drawing.Point(162, 499)
        Me.chkFFHZeitraum5.Name = "chkFFHZeitraum5"
        Me.chkFFHZeitraum5.Properties.Caption = "Berichtszeitraum 2019 - 2024"
        Me.chkFFHZeitraum5.Size = New System.Drawing.Size(205, 20)
        Me.chkFFHZeitraum5.StyleController = Me.layFFHMonitoring
        Me.chkFFHZeitraum5.TabIndex = 20
        '
        'chkFFHZeitraum6
        '
        Me.chkFFHZeitraum6.AccessibleDescription = "Gibt an, ob der Ort im Berichtszeitraum 2025 - 2030 gilt."
        Me.chkFFHZeitraum6.AccessibleName = "Berichtszeitraum 2025 - 2030"
        Me.chkFFHZeitraum6.Location = New System.Drawing.Point(541, 499)
        Me.chkFFHZeitraum6.Name = "chkFFHZeitraum6"
        Me.chkFFHZeitraum6.Properties.Caption = "Berichtszeitraum 2025 - 2030"
        Me.chkFFHZeitraum6.Size = New System.Drawing.Size(205, 20)
        Me.chkFFHZeitraum6.StyleController = Me.layFFHMonitoring
        Me.chkFFHZeitraum6.TabIndex = 21
        '
        'chkFFHZeitraum7
        '
        Me.chkFFHZeitraum7.AccessibleDescription = "Gibt an, ob der Ort im Berichtszeitraum 2031 - 2036 gilt."
        Me.chkFFHZeitraum7.AccessibleName = "Berichtszeitraum 2031 - 2036"
        Me.chkFFHZeitraum7.Location = New System.Drawing.Point(162, 524)
        Me.chkFFHZeitraum7.Name = "chkFFHZeitraum7"
        Me.chkFFHZeitraum7.Properties.Caption = "Berichtszeitraum 2031 - 2036"
        Me.chkFFHZeitraum7.Size = New System.Drawing.Size(205, 20)
        Me.chkFFHZeitraum7.StyleController = Me.layFFHMonitoring
        Me.chkFFHZeitraum7.TabIndex = 22
        '
        'txtIDArtFFHBFN
        '
        Me.txtIDArtFFHBFN.AccessibleDescription = "Art, die an diesem Ort im FFH-Monitoring beobachtet wird."
        Me.txtIDArtFFHBFN.AccessibleName = "Monitoring-Art"
        Me.txtIDArtFFHBFN.ButtonToolTip = "Monitoring-Art auswählen"
        Me.txtIDArtFFHBFN.Location = New System.Drawing.Point(162, 24)
        Me.txtIDArtFFHBFN.Name = "txtIDArtFFHBFN"
        Me.txtIDArtFFHBFN.Size = New System.Drawing.Size(584, 21)
        Me.txtIDArtFFHBFN.TabIndex = 0
        '
        'itemIDArtFFHBFN
        '
        Me.itemIDArtFFHBFN.Control = Me.txtIDArtFFHBFN
        Me.itemIDArtFFHBFN.Location = New System.Drawing.Point(0, 0)
        Me.itemIDArtFFHBFN.Name = "itemIDArtFFHBFN"
        Me.itemIDArtFFHBFN.Size = New System.Drawing.Size(746, 25)
        Me.itemIDArtFFHBFN.Text = "&Monitoring-Art"
        '
        'txtIDLRTFFHBFN
        '
        Me.txtIDLRTFFHBFN.AccessibleDescription = "Lebensraumtyp, der an diesem Ort beobachtet wird."
        Me.txtIDLRTFFHBFN.AccessibleName = "Monitoring-LRT"
        Me.txtIDLRTFFHBFN.ButtonToolTip = "Monitoring-LRT auswählen"
        Me.txtIDLRTFFHBFN.Location = New System.Drawing.Point(162, 49)
        Me.txtIDLRTFFHBFN.Name = "txtIDLRTFFHBFN"
        Me.txtIDLRTFFHBFN.Size = New System.Drawing.Size(584, 21)
        Me.txtIDLRTFFHBFN.TabIndex = 1
        '
        'itemIDLRTFFHBFN
        '
        Me.itemIDLRTFFHBFN.Control = Me.txtIDLRTFFHBFN
        Me.itemIDLRTFFHBFN.Location = New System.Drawing.Point(0, 25)
        Me.itemIDLRTFFHBFN.Name = "itemIDLRTFFHBFN"
        Me.itemIDLRTFFHBFN.Size = New System.Drawing.Size(746, 25)
        Me.itemIDLRTFFHBFN.Text = "Monitoring-&LRT"
        '
        'txtIDOrtFFHBFN
        '
        Me.txtIDOrtFFHBFN.AccessibleDescription = "Kennung des Ortes beim Bundesamt für Naturschutz."
        Me.txtIDOrtFFHBFN.AccessibleName = "Ortskennung BfN"
        Me.txtIDOrtFFHBFN.ButtonToolTip = "Ortskennung BfN erzeugen"
        Me.txtIDOrtFFHBFN.IsButtonVisible = True
        Me.txtIDOrtFFHBFN.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextSingleLine
        Me.txtIDOrtFFHBFN.Location = New System.Drawing.Point(162, 74)
        Me.txtIDOrtFFHBFN.MaxLength = 50
        Me.txtIDOrtFFHBFN.Name = "txtIDOrtFFHBFN"
        Me.txtIDOrtFFHBFN.Size = New System.Drawing.Size(584, 21)
        Me.txtIDOrtFFHBFN.TabIndex = 2
        '
        'itemIDOrtFFHBFN
        '
        Me.itemIDOrtFFHBFN.Control = Me.txtIDOrtFFHBFN
        Me.itemIDOrtFFHBFN.Location = New System.Drawing.Point(0, 50)
        Me.itemIDOrtFFHBFN.Name = "itemIDOrtFFHBFN"
        Me.itemIDOrtFFHBFN.Size = New System.Drawing.Size(746, 25)
        Me.itemIDOrtFFHBFN.Text = "Ortskennung (&BfN)"
        '
        'txtIDOrtFFHLand
        '
        Me.txtIDOrtFFHLand.AccessibleDescription = "Kennung des Ortes beim Bundesland."
        Me.txtIDOrtFFHLand.AccessibleName = "Ortskennung Bundesland"
        Me.txtIDOrtFFHLand.Location = New System.Drawing.Point(162, 99)
        Me.txtIDOrtFFHLand.MaxLength = 255
        Me.txtIDOrtFFHLand.Name = "txtIDOrtFFHLand"
        Me.txtIDOrtFFHLand.Size = New System.Drawing.Size(584, 21)
        Me.txtIDOrtFFHLand.TabIndex = 3
        '
        'itemIDOrtFFHLand
        '
        Me.itemIDOrtFFHLand.Control = Me.txtIDOrtFFHLand
        Me.itemIDOrtFFHLand.Location = New System.Drawing.Point(0, 75)
        Me.itemIDOrtFFHLand.Name = "itemIDOrtFFHLand"
        Me.itemIDOrtFFHLand.Size = New System.Drawing.Size(746, 25)
        Me.itemIDOrtFFHLand.Text = "Ortskennung (Bundes&land)"
        '
        'txtMonitoringProjekt
        '
        Me.txtMonitoringProjekt.AccessibleDescription = "Projekt, zu dem der Ort gehört."
        Me.txtMonitoringProjekt.AccessibleName = "Monitoring-Projekt"
        Me.txtMonitoringProjekt.Location = New System.Drawing.Point(162, 124)
        Me.txtMonitoringProjekt.MaxLength = 32767
        Me.txtMonitoringProjekt.Name = "txtMonitoringProjekt"
        Me.txtMonitoringProjekt.Size = New System.Drawing.Size(584, 21)
        Me.txtMonitoringProjekt.TabIndex = 4
        '
        'itemMonitoringProjekt
        '
        Me.itemMonitoringProjekt.Control = Me.txtMonitoringProjekt
        Me.itemMonitoringProjekt.Location = New System.Drawing.Point(0, 100)
        Me.itemMonitoringProjekt.Name = "itemMonitoringProjekt"
        Me.itemMonitoringProjekt.Size = New System.Drawing.Size(746, 25)
        Me.itemMonitoringProjekt.Text = "Monitoring-&Projekt"
        '
        'txtFlaechengroesse
        '
        Me.txtFlaechengroesse.AccessibleDescription = "Größe der Gesamtfläche in Quadratmetern."
        Me.txtFlaechengroesse.AccessibleName = "Flächengröße Gesamtfläche"
        Me.txtFlaechengroesse.AllowedChars = "0123456789"
        Me.txtFlaechengroesse.ButtonToolTip = "Flächengröße aus Geometrie ermitteln"
        Me.txtFlaechengroesse.Einheit = "m²"
        Me.txtFlaechengroesse.IsButtonVisible = True
        Me.txtFlaechengroesse.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextSingleLine
        Me.txtFlaechengroesse.Location = New System.Drawing.Point(162, 149)
        Me.txtFlaechengroesse.MaxLength = 32767
        Me.txtFlaechengroesse.Name = "txtFlaechengroesse"
        Me.txtFlaechengroesse.Size = New System.Drawing.Size(584, 21)
        Me.txtFlaechengroesse.TabIndex = 5
        '
        'itemFlaechengroesse
        '
        Me.itemFlaechengroesse.Control = Me.txtFlaechengroesse
        Me.itemFlaechengroesse.Location = New System.Drawing.Point(0, 125)
        Me.itemFlaechengroesse.Name = "itemFlaechengroesse"
        Me.itemFlaechengroesse.Size = New System.Drawing.Size(746, 25)
        Me.itemFlaechengroesse.Text = "&Flächengröße (Gesamtfläche)"
        '
        'txtFlaechengroesseUF
        '
        Me.txtFlaechengroesseUF.AccessibleDescription = "Größe der Probefläche in Quadratmetern."
        Me.txtFlaechengroesseUF.AccessibleName = "Flächengröße Probefläche"
        Me.txtFlaechengroesseUF.AllowedChars = "0123456789"
        Me.txtFlaechengroesseUF.ButtonToolTip = "Flächengröße aus Geometrie ermitteln"
        Me.txtFlaechengroesseUF.Einheit = "m²"
        Me.txtFlaechengroesseUF.IsButtonVisible = True
        Me.txtFlaechengroesseUF.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextSingleLine
        Me.txtFlaechengroesseUF.Location = New System.Drawing.Point(162, 174)
        Me.txtFlaechengroesseUF.MaxLength = 32767
        Me.txtFlaechengroesseUF.Name = "txtFlaechengroesseUF"
        Me.txtFlaechengroesseUF.Size = New System.Drawing.Size(584, 21)
        Me.txtFlaechengroesseUF.TabIndex = 6
        '
        'itemFlaechengroesseUF
        '
        Me.itemFlaechengroesseUF.Control = Me.txtFlaechengroesseUF
        Me.itemFlaechengroesseUF.Location = New System.Drawing.Point(0, 150)
        Me.itemFlaechengroesseUF.Name = "itemFlaechengroesseUF"
        Me.itemFlaechengroesseUF.Size = New System.Drawing.Size(746, 25)
        Me.itemFlaechengroesseUF.Text = "Flächengröße (Probe&fläche)"
        '
        'txtLagebeschreibungFFH
        '
        Me.txtLagebeschreibungFFH.AccessibleDescription = "Freier Text zur Lage der Monitoringfläche."
        Me.txtLagebeschreibungFFH.AccessibleName = "Lagebeschreibung"
        Me.txtLagebeschreibungFFH.Location = New System.Drawing.Point(162, 199)
        Me.txtLagebeschreibungFFH.MaxLength = 32767
        Me.txtLagebeschreibungFFH.Name = "txtLagebeschreibungFFH"
        Me.txtLagebeschreibungFFH.Size = New System.Drawing.Size(584, 21)
        Me.txtLagebeschreibungFFH.TabIndex = 7
        '
        'itemLagebeschreibungFFH
        '
        Me.itemLagebeschreibungFFH.Control = Me.txtLagebeschreibungFFH
        Me.itemLagebeschreibungFFH.Location = New System.Drawing.Point(0, 175)
        Me.itemLagebeschreibungFFH.Name = "itemLagebeschreibungFFH"
        Me.itemLagebeschreibungFFH.Size = New System.Drawing.Size(746, 25)
        Me.itemLagebeschreibungFFH.Text = "Lagebe&schreibung"
        '
        'txtLageFFHGebiet
        '
        Me.txtLageFFHGebiet.AccessibleDescription = "Lage des Ortes im FFH-Gebiet."
        Me.txtLageFFHGebiet.AccessibleName = "Lage im FFH-Gebiet"
        Me.txtLageFFHGebiet.ButtonToolTip = "Lage auswählen"
        Me.txtLageFFHGebiet.Location = New System.Drawing.Point(162, 224)
        Me.txtLageFFHGebiet.Name = "txtLageFFHGebiet"
        Me.txtLageFFHGebiet.Size = New System.Drawing.Size(584, 21)
        Me.txtLageFFHGebiet.TabIndex = 8
        '
        'itemLageFFHGebiet
        '
        Me.itemLageFFHGebiet.Control = Me.txtLageFFHGebiet
        Me.itemLageFFHGebiet.Location = New System.Drawing.Point(0, 200)
        Me.itemLageFFHGebiet.Name = "itemLageFFHGebiet"
        Me.itemLageFFHGebiet.Size = New System.Drawing.Size(746, 25)
        Me.itemLageFFHGebiet.Text = "Lage im FFH-&Gebiet"
        '
        'txtBundesmonitoring
        '
        Me.txtBundesmonitoring.AccessibleDescription = "Gibt an, ob der Ort zum Bundesmonitoring gehört."
        Me.txtBundesmonitoring.AccessibleName = "Bundesmonitoring"
        Me.txtBundesmonitoring.ButtonToolTip = "Bundesmonitoring auswählen"
        Me.txtBundesmonitoring.Location = New System.Drawing.Point(162, 249)
        Me.txtBundesmonitoring.Name = "txtBundesmonitoring"
        Me.txtBundesmonitoring.Size = New System.Drawing.Size(584, 21)
        Me.txtBundesmonitoring.TabIndex = 9
        '
        'itemBundesmonitoring
        '
        Me.itemBundesmonitoring.Control = Me.txtBundesmonitoring
        Me.itemBundesmonitoring.Location = New System.Drawing.Point(0, 225)
        Me.itemBundesmonitoring.Name = "itemBundesmonitoring"
        Me.itemBundesmonitoring.Size = New System.Drawing.Size(746, 25)
        Me.itemBundesmonitoring.Text = "B&undesmonitoring"
        '
        'txtLandesmonitoring
        '
        Me.txtLandesmonitoring.AccessibleDescription = "Gibt an, ob der Ort zum Landesmonitoring gehört."
        Me.txtLandesmonitoring.AccessibleName = "Landesmonitoring"
        Me.txtLandesmonitoring.ButtonToolTip = "Landesmonitoring auswählen"
        Me.txtLandesmonitoring.Location = New System.Drawing.Point(162, 274)
        Me.txtLandesmonitoring.Name = "txtLandesmonitoring"
        Me.txtLandesmonitoring.Size = New System.Drawing.Size(584, 21)
        Me.txtLandesmonitoring.TabIndex = 10
        '
        'itemLandesmonitoring
        '
        Me.itemLandesmonitoring.Control = Me.txtLandesmonitoring
        Me.itemLandesmonitoring.Location = New System.Drawing.Point(0, 250)
        Me.itemLandesmonitoring.Name = "itemLandesmonitoring"
        Me.itemLandesmonitoring.Size = New System.Drawing.Size(746, 25)
        Me.itemLandesmonitoring.Text = "Landes&monitoring"
        '
        'txtErloschen
        '
        Me.txtErloschen.AccessibleDescription = "Gibt an, ob die Monitoringfläche erloschen ist."
        Me.txtErloschen.AccessibleName = "Erloschen"
        Me.txtErloschen.ButtonToolTip = "Erloschen auswählen"
        Me.txtErloschen.Location = New System.Drawing.Point(162, 299)
        Me.txtErloschen.Name = "txtErloschen"
        Me.txtErloschen.Size = New System.Drawing.Size(584, 21)
        Me.txtErloschen.TabIndex = 11
        '
        'itemErloschen
        '
        Me.itemErloschen.Control = Me.txtErloschen
        Me.itemErloschen.Location = New System.Drawing.Point(0, 275)
        Me.itemErloschen.Name = "itemErloschen"
        Me.itemErloschen.Size = New System.Drawing.Size(746, 25)
        Me.itemErloschen.Text = "&Erloschen"
        '
        'txtVerlustzeitpunkt
        '
        Me.txtVerlustzeitpunkt.AccessibleDescription = "Tag, an dem die Fläche verloren ging."
        Me.txtVerlustzeitpunkt.AccessibleName = "Verlustzeitpunkt"
        Me.txtVerlustzeitpunkt.EditValue = Nothing
        Me.txtVerlustzeitpunkt.Location = New System.Drawing.Point(162, 324)
        Me.txtVerlustzeitpunkt.Name = "txtVerlustzeitpunkt"
        Me.txtVerlustzeitpunkt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtVerlustzeitpunkt.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtVerlustzeitpunkt.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtVerlustzeitpunkt.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtVerlustzeitpunkt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtVerlustzeitpunkt.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtVerlustzeitpunkt.Properties.NullText = ""
        Me.txtVerlustzeitpunkt.Properties.ShowClear = True
        Me.txtVerlustzeitpunkt.Properties.ShowToday = True
        Me.txtVerlustzeitpunkt.Size = New System.Drawing.Size(584, 21)
        Me.txtVerlustzeitpunkt.StyleController = Me.layFFHMonitoring
        Me.txtVerlustzeitpunkt.TabIndex = 12
        '
        'itemVerlustzeitpunkt
        '
        Me.itemVerlustzeitpunkt.Control = Me.txtVerlustzeitpunkt
        Me.itemVerlustzeitpunkt.Location = New System.Drawing.Point(0, 300)
        Me.itemVerlustzeitpunkt.Name = "itemVerlustzeitpunkt"
        Me.itemVerlustzeitpunkt.Size = New System.Drawing.Size(746, 25)
        Me.itemVerlustzeitpunkt.Text = "&Verlustzeitpunkt"
        '
        'txtVerlustgruende
        '
        Me.txtVerlustgruende.AccessibleDescription = "Grund für den Verlust der Fläche."
        Me.txtVerlustgruende.AccessibleName = "Verlustgrund"
        Me.txtVerlustgruende.ButtonToolTip = "Verlustgrund auswählen"
        Me.txtVerlustgruende.Location = New System.Drawing.Point(162, 349)
        Me.txtVerlustgruende.Name = "txtVerlustgruende"
        Me.txtVerlustgruende.Size = New System.Drawing.Size(584, 21)
        Me.txtVerlustgruende.TabIndex = 13
        '
        'itemVerlustgruende
        '
        Me.itemVerlustgruende.Control = Me.txtVerlustgruende
        Me.itemVerlustgruende.Location = New System.Drawing.Point(0, 325)
        Me.itemVerlustgruende.Name = "itemVerlustgruende"
        Me.itemVerlustgruende.Size = New System.Drawing.Size(746, 25)
        Me.itemVerlustgruende.Text = "Verlust&grund"
        '
        'txtZusatzinfosVerlust
        '
        Me.txtZusatzinfosVerlust.AccessibleDescription = "Freier Text zum Verlust der Fläche."
        Me.txtZusatzinfosVerlust.AccessibleName = "Zusätzliche Infos zum Verlust"
        Me.txtZusatzinfosVerlust.Location = New System.Drawing.Point(162, 374)
        Me.txtZusatzinfosVerlust.MaxLength = 32767
        Me.txtZusatzinfosVerlust.Name = "txtZusatzinfosVerlust"
        Me.txtZusatzinfosVerlust.Size = New System.Drawing.Size(584, 21)
        Me.txtZusatzinfosVerlust.TabIndex = 14
        '
        'itemZusatzinfosVerlust
        '
        Me.itemZusatzinfosVerlust.Control = Me.txtZusatzinfosVerlust
        Me.itemZusatzinfosVerlust.Location = New System.Drawing.Point(0, 350)
        Me.itemZusatzinfosVerlust.Name = "itemZusatzinfosVerlust"
        Me.itemZusatzinfosVerlust.Size = New System.Drawing.Size(746, 25)
        Me.itemZusatzinfosVerlust.Text = "&Zusätzliche Infos zum Verlust"
        '
        'txtKennungUrsprungsflaeche
        '
        Me.txtKennungUrsprungsflaeche.AccessibleDescription = "Kennung der Fläche, aus der diese hervorging."
        Me.txtKennungUrsprungsflaeche.AccessibleName = "Ortskennung BfN Ursprungsfläche"
        Me.txtKennungUrsprungsflaeche.ButtonToolTip = "Zusammenlegungsfläche auswählen"
        Me.txtKennungUrsprungsflaeche.IsButtonVisible = True
        Me.txtKennungUrsprungsflaeche.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextSingleLine
        Me.txtKennungUrsprungsflaeche.Location = New System.Drawing.Point(162, 399)
        Me.txtKennungUrsprungsflaeche.MaxLength = 32767
        Me.txtKennungUrsprungsflaeche.Name = "txtKennungUrsprungsflaeche"
        Me.txtKennungUrsprungsflaeche.Size = New System.Drawing.Size(584, 21)
        Me.txtKennungUrsprungsflaeche.TabIndex = 15
        '
        'itemKennungUrsprungsflaeche
        '
        Me.itemKennungUrsprungsflaeche.Control = Me.txtKennungUrsprungsflaeche
        Me.itemKennungUrsprungsflaeche.Location = New System.Drawing.Point(0, 375)
        Me.itemKennungUrsprungsflaeche.Name = "itemKennungUrsprungsflaeche"
        Me.itemKennungUrsprungsflaeche.Size = New System.Drawing.Size(746, 25)
        Me.itemKennungUrsprungsflaeche.Text = "Ortskennung (BfN) Ursprungs&fl."
        '
        'txtKennungErsatzflaeche
        '
        Me.txtKennungErsatzflaeche.AccessibleDescription = "Kennung der Fläche, die diese ersetzt."
        Me.txtKennungErsatzflaeche.AccessibleName = "Ortskennung BfN Ersatzfläche"
        Me.txtKennungErsatzflaeche.ButtonToolTip = "Ersatz-/Vorführungsfläche auswählen"
        Me.txtKennungErsatzflaeche.IsButtonVisible = True
        Me.txtKennungErsatzflaeche.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextSingleLine
        Me.txtKennungErsatzflaeche.Location = New System.Drawing.Point(162, 424)
        Me.txtKennungErsatzflaeche.MaxLength = 32767
        Me.txtKennungErsatzflaeche.Name = "txtKennungErsatzflaeche"
        Me.txtKennungErsatzflaeche.Size = New System.Drawing.Size(584, 21)
        Me.txtKennungErsatzflaeche.TabIndex = 16
        '
        'itemKennungErsatzflaeche
        '
        Me.itemKennungErsatzflaeche.Control = Me.txtKennungErsatzflaeche
        Me.itemKennungErsatzflaeche.Location = New System.Drawing.Point(0, 400)
        Me.itemKennungErsatzflaeche.Name = "itemKennungErsatzflaeche"
        Me.itemKennungErsatzflaeche.Size = New System.Drawing.Size(746, 25)
        Me.itemKennungErsatzflaeche.Text = "Ortskennung (BfN) Ersatz&fläche"
        '
        'txtErsatzzeitpunkt
        '
        Me.txtErsatzzeitpunkt.AccessibleDescription = "Tag, an dem die Ersatzfläche gilt."
        Me.txtErsatzzeitpunkt.AccessibleName = "Ersatzzeitpunkt"
        Me.txtErsatzzeitpunkt.EditValue = Nothing
        Me.txtErsatzzeitpunkt.Location = New System.Drawing.Point(162, 449)
        Me.txtErsatzzeitpunkt.Name = "txtErsatzzeitpunkt"
        Me.txtErsatzzeitpunkt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtErsatzzeitpunkt.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtErsatzzeitpunkt.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtErsatzzeitpunkt.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtErsatzzeitpunkt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtErsatzzeitpunkt.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtErsatzzeitpunkt.Properties.NullText = ""
        Me.txtErsatzzeitpunkt.Properties.ShowClear = True
        Me.txtErsatzzeitpunkt.Properties.ShowToday = True
        Me.txtErsatzzeitpunkt.Size = New System.Drawing.Size(584, 21)
        Me.txtErsatzzeitpunkt.StyleController = Me.layFFHMonitoring
        Me.txtErsatzzeitpunkt.TabIndex = 17
        '
        'itemErsatzzeitpunkt
        '
        Me.itemErsatzzeitpunkt.Control = Me.txtErsatzzeitpunkt
        Me.itemErsatzzeitpunkt.Location = New System.Drawing.Point(0, 425)
        Me.itemErsatzzeitpunkt.Name = "itemErsatzzeitpunkt"
        Me.itemErsatzzeitpunkt.Size = New System.Drawing.Size(746, 25)
        Me.itemErsatzzeitpunkt.Text = "Ersat&zzeitpunkt"
        '
        'itemFFHZeitraum3
        '
        Me.itemFFHZeitraum3.Control = Me.chkFFHZeitraum3
        Me.itemFFHZeitraum3.Location = New System.Drawing.Point(0, 450)
        Me.itemFFHZeitraum3.Name = "itemFFHZeitraum3"
        Me.itemFFHZeitraum3.Size = New System.Drawing.Size(746, 25)
        Me.itemFFHZeitraum3.Text = "Gültig für &Zeitraum"
        '
        'itemFFHZeitraum4
        '
        Me.itemFFHZeitraum4.Control = Me.chkFFHZeitraum4
        Me.itemFFHZeitraum4.Location = New System.Drawing.Point(0, 475)
        Me.itemFFHZeitraum4.Name = "itemFFHZeitraum4"
        Me.itemFFHZeitraum4.Size = New System.Drawing.Size(746, 25)
        Me.itemFFHZeitraum4.Text = " "
        '
        'itemFFHZeitraum5
        '
        Me.itemFFHZeitraum5.Control = Me.chkFFHZeitraum5
        Me.itemFFHZeitraum5.Location = New System.Drawing.Point(0, 500)
        Me.itemFFHZeitraum5.Name = "itemFFHZeitraum5"
        Me.itemFFHZeitraum5.Size = New System.Drawing.Size(746, 25)
        Me.itemFFHZeitraum5.Text = " "
        '
        'itemFFHZeitraum6
        '
        Me.itemFFHZeitraum6.Control = Me.chkFFHZeitraum6
        Me.itemFFHZeitraum6.Location = New System.Drawing.Point(0, 525)
        Me.itemFFHZeitraum6.Name = "itemFFHZeitraum6"
        Me.itemFFHZeitraum6.Size = New System.Drawing.Size(746, 25)
        Me.itemFFHZeitraum6.Text = " "
        '
        'itemFFHZeitraum7
        '
        Me.itemFFHZeitraum7.Control = Me.chkFFHZeitraum7
        Me.itemFFHZeitraum7.Location = New System.Drawing.Point(0, 550)
        Me.itemFFHZeitraum7.Name = "itemFFHZeitraum7"
        Me.itemFFHZeitraum7.Size = New System.Drawing.Size(746, 25)
        Me.itemFFHZeitraum7.Text = " "
        '
        'RootFFHMonitoring
        '
        Me.RootFFHMonitoring.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootFFHMonitoring.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.RootFFHMonitoring.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemIDArtFFHBFN, Me.itemIDLRTFFHBFN, Me.itemIDOrtFFHBFN, Me.itemIDOrtFFHLand, Me.itemMonitoringProjekt, Me.itemFlaechengroesse, Me.itemFlaechengroesseUF, Me.itemLagebeschreibungFFH, Me.itemLageFFHGebiet, Me.itemBundesmonitoring, Me.itemLandesmonitoring, Me.itemErloschen, Me.itemVerlustzeitpunkt, Me.itemVerlustgruende, Me.itemZusatzinfosVerlust, Me.itemKennungUrsprungsflaeche, Me.itemKennungErsatzflaeche, Me.itemErsatzzeitpunkt, Me.itemFFHZeitraum3, Me.itemFFHZeitraum4, Me.itemFFHZeitraum5, Me.itemFFHZeitraum6, Me.itemFFHZeitraum7, Me.spaceFFH})
        Me.RootFFHMonitoring.Name = "RootFFHMonitoring"
        Me.RootFFHMonitoring.Size = New System.Drawing.Size(750, 545)
        Me.RootFFHMonitoring.Text = "FFH-Monitoring"
        '
        'spaceFFH
        '
        Me.spaceFFH.AllowHotTrack = False
        Me.spaceFFH.Location = New System.Drawing.Point(0, 575)
        Me.spaceFFH.Name = "spaceFFH"
        Me.spaceFFH.Size = New System.Drawing.Size(746, 26)
        Me.spaceFFH.TextSize = New System.Drawing.Size(0, 0)
        '
        'Gebiete_Ortstypen
        '
        Me.Gebiete_Ortstypen.Application = Nothing
        Me.Gebiete_Ortstypen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Ortstypen.IsToolbarVisible = True
        Me.Gebiete_Ortstypen.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Ortstypen.Name = "Gebiete_Ortstypen"
        Me.Gebiete_Ortstypen.Ort = Nothing
        Me.Gebiete_Ortstypen.Size = New System.Drawing.Size(750, 545)
        Me.Gebiete_Ortstypen.TabIndex = 0
        Me.Gebiete_Ortstypen.Visible = False
        '
        'Gebiete_Regionen
        '
        Me.Gebiete_Regionen.Application = Nothing
        Me.Gebiete_Regionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Regionen.IsToolbarVisible = True
        Me.Gebiete_Regionen.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Regionen.Name = "Gebiete_Regionen"
        Me.Gebiete_Regionen.Ort = Nothing
        Me.Gebiete_Regionen.Size = New System.Drawing.Size(750, 545)
        Me.Gebiete_Regionen.TabIndex = 1
        Me.Gebiete_Regionen.Visible = False
        '
        'Gebiete_ShapeData
        '
        Me.Gebiete_ShapeData.Application = Nothing
        Me.Gebiete_ShapeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_ShapeData.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_ShapeData.Name = "Gebiete_ShapeData"
        Me.Gebiete_ShapeData.Ort = Nothing
        Me.Gebiete_ShapeData.Size = New System.Drawing.Size(750, 545)
        Me.Gebiete_ShapeData.TabIndex = 2
        Me.Gebiete_ShapeData.Visible = False
        '
        'Gebiete_Journal
        '
        Me.Gebiete_Journal.Application = Nothing
        Me.Gebiete_Journal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Journal.ID_JournalTyp = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eOrtJournalType.Alle
        Me.Gebiete_Journal.IsToolbarVisible = True
        Me.Gebiete_Journal.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Journal.Name = "Gebiete_Journal"
        Me.Gebiete_Journal.Ort = Nothing
        Me.Gebiete_Journal.Selected_GUID = ""
        Me.Gebiete_Journal.Size = New System.Drawing.Size(750, 545)
        Me.Gebiete_Journal.TabIndex = 3
        Me.Gebiete_Journal.Visible = False
        '
        'Gebiete_TimeLine
        '
        Me.Gebiete_TimeLine.Application = Nothing
        Me.Gebiete_TimeLine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_TimeLine.IsToolbarVisible = True
        Me.Gebiete_TimeLine.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_TimeLine.Name = "Gebiete_TimeLine"
        Me.Gebiete_TimeLine.Ort = Nothing
        Me.Gebiete_TimeLine.Selected_GUID = ""
        Me.Gebiete_TimeLine.Size = New System.Drawing.Size(750, 545)
        Me.Gebiete_TimeLine.TabIndex = 4
        Me.Gebiete_TimeLine.Visible = False
        '
        'Gebiete_Details
        '
        Me.Gebiete_Details.Application = Nothing
        Me.Gebiete_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Details.IsShowClosedKorrekturElemente = False
        Me.Gebiete_Details.IsShowFiles = False
        Me.Gebiete_Details.IsShowGeographischeElemente = False
        Me.Gebiete_Details.IsShowKorrekturElemente = False
        Me.Gebiete_Details.IsShowMap = False
        Me.Gebiete_Details.IsShowOrtsdatenOrDetails = False
        Me.Gebiete_Details.IsWriteProtected = False
        Me.Gebiete_Details.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Details.Map_StatusBarVisible = False
        Me.Gebiete_Details.Map_ToolBarVisible = False
        Me.Gebiete_Details.Name = "Gebiete_Details"
        Me.Gebiete_Details.RegistryType = ""
        Me.Gebiete_Details.Size = New System.Drawing.Size(200, 545)
        Me.Gebiete_Details.TabIndex = 1
        '
        'frmEditOrt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1114, 726)
        Me.Controls.Add(Me.SplittContainer_Buttons)
        Me.Controls.Add(Me.RibbonControl)
        Me.Controls.Add(Me.FormFooter)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(900, 600)
        Me.IconOptions.ShowIcon = False
        Me.Name = "frmEditOrt"
        Me.Ribbon = Me.RibbonControl
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.spaceFFH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHZeitraum7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHZeitraum6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHZeitraum5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHZeitraum4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHZeitraum3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemErsatzzeitpunkt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKennungErsatzflaeche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKennungUrsprungsflaeche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZusatzinfosVerlust, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerlustgruende, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerlustzeitpunkt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemErloschen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLandesmonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBundesmonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLageFFHGebiet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLagebeschreibungFFH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFlaechengroesseUF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFlaechengroesse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMonitoringProjekt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemIDOrtFFHLand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemIDOrtFFHBFN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemIDLRTFFHBFN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemIDArtFFHBFN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootFFHMonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFFHZeitraum7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFFHZeitraum6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFFHZeitraum5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFFHZeitraum4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFFHZeitraum3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtErsatzzeitpunkt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtErsatzzeitpunkt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKennungErsatzflaeche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKennungUrsprungsflaeche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZusatzinfosVerlust, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVerlustgruende, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVerlustzeitpunkt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVerlustzeitpunkt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtErloschen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandesmonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBundesmonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLageFFHGebiet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLagebeschreibungFFH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFlaechengroesseUF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFlaechengroesse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMonitoringProjekt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIDOrtFFHLand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIDOrtFFHBFN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIDLRTFFHBFN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIDArtFFHBFN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layFFHMonitoring.ResumeLayout(False)
        CType(Me.layFFHMonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceHabitatdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGefaehrdungSonstige, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeeintraechtigung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLagebeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemInklination, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExposition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerteilungDerArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNutzungBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNutzungIntensitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNutzung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAusgangsgestein, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLichtverhaeltnisse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWasserhaushalt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPflanzengesellschaftSonstige, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPflanzengesellschaft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBearbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunftsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootHabitatdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGefaehrdungSonstige, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBeeintraechtigung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLagebeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInklination, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExposition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVerteilungDerArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNutzungBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNutzungIntensitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNutzung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAusgangsgestein, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLichtverhaeltnisse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWasserhaushalt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPflanzengesellschaftSonstige, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPflanzengesellschaft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBearbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHerkunftsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layHabitatdaten.ResumeLayout(False)
        CType(Me.layHabitatdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceWeitereDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSynchronisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBiberrevierdetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSchutzwuerdigkeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGueltigBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGueltigAb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKastennummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKastentyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEinzugsgebiet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGewaessertyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGewaesser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNaturraum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLandschaftstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPaechter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEigentuemer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBetreuer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootWeitereDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSynchronisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBiberrevierdetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSchutzwuerdigkeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGueltigBis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGueltigBis.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGueltigAb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGueltigAb.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrtsstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKastennummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKastentyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEinzugsgebiet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGewaessertyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGewaesser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNaturraum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandschaftstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPaechter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEigentuemer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBetreuer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layWeitereDaten.ResumeLayout(False)
        CType(Me.layWeitereDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQualitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHoehe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLAEA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSynonyme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootGrunddaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQualitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBiotop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHoehe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShapeInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLAEA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSynonyme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layGrunddaten.ResumeLayout(False)
        CType(Me.layGrunddaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDaten.ResumeLayout(False)
        CType(Me.panDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Main.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer_Main.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Main.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_Main.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Main.ResumeLayout(False)
        CType(Me.SplitContainer_Main, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBereich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootNavigation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstBereich, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layNavigation.ResumeLayout(False)
        CType(Me.layNavigation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplittContainer_Buttons.Panel1.ResumeLayout(False)
        CType(Me.SplittContainer_Buttons.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplittContainer_Buttons.Panel2.ResumeLayout(False)
        CType(Me.SplittContainer_Buttons.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplittContainer_Buttons.ResumeLayout(False)
        CType(Me.SplittContainer_Buttons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
