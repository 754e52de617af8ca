Partial Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.panDaten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.panFFHMonitoring = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.panFFHMonitoringItems = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpFFHMonitoring = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkFFHZeitraum7 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkFFHZeitraum5 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFFHZeitraum6 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkFFHZeitraum3 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFFHZeitraum4 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtMonitoringProjekt = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblMonitoringProjekt = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblLagebeschreibungFFH = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtLagebeschreibungFFH = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonLabel4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtFlaechengroesseUF = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFlaechengroesse = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblFlaechengroesse = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblKennungUrsprungsflaeche = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtKennungUrsprungsflaeche = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtVerlustgruende = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblVerlustgruende = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblVerlustzeitpunkt = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblVerlustgruendeSonstige = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblKennungErsatzflaeche = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblErsatzzeitpunkt = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblErloschen = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblLandesmonitoring = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblBundesmonitoring = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtVerlustzeitpunkt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtZusatzinfosVerlust = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtKennungErsatzflaeche = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtErsatzzeitpunkt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtErloschen = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtLandesmonitoring = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBundesmonitoring = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtLageFFHGebiet = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtIDOrtFFHLand = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtIDArtFFHBFN = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtIDLRTFFHBFN = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtIDOrtFFHBFN = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblFFHZeitraum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel18 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblMonitoringArt = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblOrtskennungBundesland = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblMonitoringLRT = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblOrtskennungBFN = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.HeaderFFHMonitoring = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdHasErrors = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.panWeitereDaten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.panWeitereDatenItems = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpWeitereDaten = New System.Windows.Forms.TableLayoutPanel()
        Me.txtSchutzwuerdigkeit = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblSchutzwuerdigkeit = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblPaechter = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblEigentuemer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtPaechter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtEigentuemer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtSynchronisation = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblSynchronisation = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblBiberrevierdetail = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGueltigBis = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGueltigAb = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblOrtsstatus = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblKastennummer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblKastentyp = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblEinzugsgebiet = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGewaessertyp = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGewaesser = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblNaturraum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblLandschaftstyp = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblBetreuer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtBiberrevierdetail = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtGueltigBis = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGueltigAb = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtOrtsstatus = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtKastennummer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtKastentyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtEinzugsgebiet = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtGewaesser = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBetreuer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtLandschaftstyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtNaturraum = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtGewaessertyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.HeaderWeitereDaten = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.panGrundDaten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.panGrundDatenItems = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpGrundDaten = New System.Windows.Forms.TableLayoutPanel()
        Me.lblHoehe = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblQualitaet = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblBiotop = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblRegion = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblToleranz = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblLAEA = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblKoordinaten = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblMTB = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblNummer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblSynonyme = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblOrtsbezeichnung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtShapeInfo = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtQualitaet = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBiotop = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtRegion = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtToleranz = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtNummer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSynonyme = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtX = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtLAEA = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtHoehe = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtY = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMTB = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderGrundDaten = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.panHabitatDaten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.panHabitatDatenItems = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpHabitatDaten = New System.Windows.Forms.TableLayoutPanel()
        Me.txtVerteilungDerArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBeeintraechtigung = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtGefaehrdungSonstige = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtLagebeschreibung = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblGefaehrdungSonstige = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGefaehrdung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblLagebeschreibung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAusgangsgestein = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtInklination = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtNutzungBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtNutzung = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtPflanzengesellschaftSonstige = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDatum = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtHerkunftsbezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblBearbeiter = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtBearbeiter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblInklination = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblExposition = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblVerteilungDerArt = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblNutzungBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblNutzungIntensitaet = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblNutzung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblAusgangsgestein = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblLichtverhaeltnisse = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblWasserhaushalt = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblPflanzengesellschaftSonstige = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblPflanzengesellschaft = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblDatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtExposition = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtNutzungIntensitaet = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtLichtverhaeltnisse = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtPflanzengesellschaft = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtWasserhaushalt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.HeaderHabitatDaten = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.panRegionen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Gebiete_Regionen = New NORNERIO.MultiBaseCS.UserControls.Gebiete_Regionen()
        Me.panShapeData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Gebiete_ShapeData = New NORNERIO.MultiBaseCS.UserControls.Gebiete_ShapeData()
        Me.panOrtstypen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Gebiete_Ortstypen = New NORNERIO.MultiBaseCS.UserControls.Gebiete_Ortstypen()
        Me.panJournal = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Gebiete_Journal = New NORNERIO.MultiBaseCS.UserControls.Gebiete_Journal()
        Me.panTimeLine = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Gebiete_TimeLine = New NORNERIO.MultiBaseCS.UserControls.Gebiete_TimeLine()
        Me.SplitContainer_Main = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.Gebiete_Details = New NORNERIO.MultiBaseCS.UserControls.Gebiete_Details()
        Me.KryptonRibbon = New ComponentFactory.Krypton.Ribbon.KryptonRibbon()
        Me.Tab_Bearbeiten = New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab()
        Me.KryptonLabel15 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel13 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel11 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.SplittContainer_Buttons = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.lstBereich = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.HeaderButtonLeiste = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.panDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDaten.SuspendLayout()
        CType(Me.panFFHMonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panFFHMonitoring.SuspendLayout()
        CType(Me.panFFHMonitoringItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panFFHMonitoringItems.SuspendLayout()
        Me.tlpFFHMonitoring.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.panWeitereDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panWeitereDaten.SuspendLayout()
        CType(Me.panWeitereDatenItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panWeitereDatenItems.SuspendLayout()
        Me.tlpWeitereDaten.SuspendLayout()
        CType(Me.panGrundDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panGrundDaten.SuspendLayout()
        CType(Me.panGrundDatenItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panGrundDatenItems.SuspendLayout()
        Me.tlpGrundDaten.SuspendLayout()
        CType(Me.panHabitatDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panHabitatDaten.SuspendLayout()
        CType(Me.panHabitatDatenItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panHabitatDatenItems.SuspendLayout()
        Me.tlpHabitatDaten.SuspendLayout()
        CType(Me.panRegionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panRegionen.SuspendLayout()
        CType(Me.panShapeData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panShapeData.SuspendLayout()
        CType(Me.panOrtstypen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOrtstypen.SuspendLayout()
        CType(Me.panJournal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panJournal.SuspendLayout()
        CType(Me.panTimeLine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTimeLine.SuspendLayout()
        CType(Me.SplitContainer_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer_Main.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Main.Panel1.SuspendLayout()
        CType(Me.SplitContainer_Main.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Main.Panel2.SuspendLayout()
        Me.SplitContainer_Main.SuspendLayout()
        CType(Me.KryptonRibbon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplittContainer_Buttons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplittContainer_Buttons.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplittContainer_Buttons.Panel1.SuspendLayout()
        CType(Me.SplittContainer_Buttons.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplittContainer_Buttons.Panel2.SuspendLayout()
        Me.SplittContainer_Buttons.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.ExtendedButtonEnabled = True
        Me.FormFooter.ExtendedButtonText = "&Ext"
        Me.FormFooter.ExtendedButtonVisible = False
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = True
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 688)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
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
        Me.FormFooter.TabIndex = 2
        '
        'panDaten
        '
        Me.panDaten.Controls.Add(Me.panFFHMonitoring)
        Me.panDaten.Controls.Add(Me.panWeitereDaten)
        Me.panDaten.Controls.Add(Me.panGrundDaten)
        Me.panDaten.Controls.Add(Me.panHabitatDaten)
        Me.panDaten.Controls.Add(Me.panRegionen)
        Me.panDaten.Controls.Add(Me.panShapeData)
        Me.panDaten.Controls.Add(Me.panOrtstypen)
        Me.panDaten.Controls.Add(Me.panJournal)
        Me.panDaten.Controls.Add(Me.panTimeLine)
        Me.panDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDaten.Location = New System.Drawing.Point(0, 0)
        Me.panDaten.Name = "panDaten"
        Me.panDaten.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.panDaten.Size = New System.Drawing.Size(748, 545)
        Me.panDaten.TabIndex = 1
        '
        'panFFHMonitoring
        '
        Me.panFFHMonitoring.AutoScroll = True
        Me.panFFHMonitoring.AutoScrollMinSize = New System.Drawing.Size(0, 545)
        Me.panFFHMonitoring.Controls.Add(Me.panFFHMonitoringItems)
        Me.panFFHMonitoring.Controls.Add(Me.HeaderFFHMonitoring)
        Me.panFFHMonitoring.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panFFHMonitoring.Location = New System.Drawing.Point(0, 0)
        Me.panFFHMonitoring.Name = "panFFHMonitoring"
        Me.panFFHMonitoring.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.panFFHMonitoring.Size = New System.Drawing.Size(748, 545)
        Me.panFFHMonitoring.TabIndex = 34
        '
        'panFFHMonitoringItems
        '
        Me.panFFHMonitoringItems.Controls.Add(Me.tlpFFHMonitoring)
        Me.panFFHMonitoringItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panFFHMonitoringItems.Location = New System.Drawing.Point(0, 31)
        Me.panFFHMonitoringItems.Name = "panFFHMonitoringItems"
        Me.panFFHMonitoringItems.Padding = New System.Windows.Forms.Padding(5)
        Me.panFFHMonitoringItems.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.panFFHMonitoringItems.Size = New System.Drawing.Size(748, 514)
        Me.panFFHMonitoringItems.TabIndex = 14
        '
        'tlpFFHMonitoring
        '
        Me.tlpFFHMonitoring.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpFFHMonitoring.ColumnCount = 2
        Me.tlpFFHMonitoring.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpFFHMonitoring.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFFHMonitoring.Controls.Add(Me.TableLayoutPanel3, 1, 20)
        Me.tlpFFHMonitoring.Controls.Add(Me.TableLayoutPanel2, 1, 19)
        Me.tlpFFHMonitoring.Controls.Add(Me.TableLayoutPanel1, 1, 18)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtMonitoringProjekt, 1, 4)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblMonitoringProjekt, 0, 4)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblLagebeschreibungFFH, 0, 7)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtLagebeschreibungFFH, 1, 7)
        Me.tlpFFHMonitoring.Controls.Add(Me.KryptonLabel4, 0, 6)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtFlaechengroesseUF, 1, 6)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtFlaechengroesse, 1, 5)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblFlaechengroesse, 0, 5)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblKennungUrsprungsflaeche, 0, 15)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtKennungUrsprungsflaeche, 1, 15)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtVerlustgruende, 1, 13)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblVerlustgruende, 0, 13)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblVerlustzeitpunkt, 0, 12)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblVerlustgruendeSonstige, 0, 14)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblKennungErsatzflaeche, 0, 16)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblErsatzzeitpunkt, 0, 17)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblErloschen, 0, 11)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblLandesmonitoring, 0, 10)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblBundesmonitoring, 0, 9)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtVerlustzeitpunkt, 1, 12)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtZusatzinfosVerlust, 1, 14)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtKennungErsatzflaeche, 1, 16)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtErsatzzeitpunkt, 1, 17)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtErloschen, 1, 11)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtLandesmonitoring, 1, 10)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtBundesmonitoring, 1, 9)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtLageFFHGebiet, 1, 8)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtIDOrtFFHLand, 1, 3)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtIDArtFFHBFN, 1, 0)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtIDLRTFFHBFN, 1, 1)
        Me.tlpFFHMonitoring.Controls.Add(Me.txtIDOrtFFHBFN, 1, 2)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblFFHZeitraum, 0, 18)
        Me.tlpFFHMonitoring.Controls.Add(Me.KryptonLabel18, 0, 8)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblMonitoringArt, 0, 0)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblOrtskennungBundesland, 0, 3)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblMonitoringLRT, 0, 1)
        Me.tlpFFHMonitoring.Controls.Add(Me.lblOrtskennungBFN, 0, 2)
        Me.tlpFFHMonitoring.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpFFHMonitoring.Location = New System.Drawing.Point(5, 5)
        Me.tlpFFHMonitoring.Name = "tlpFFHMonitoring"
        Me.tlpFFHMonitoring.Padding = New System.Windows.Forms.Padding(3)
        Me.tlpFFHMonitoring.RowCount = 21
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFFHMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpFFHMonitoring.Size = New System.Drawing.Size(738, 504)
        Me.tlpFFHMonitoring.TabIndex = 13
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.chkFFHZeitraum7, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(203, 483)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(532, 24)
        Me.TableLayoutPanel3.TabIndex = 31
        '
        'chkFFHZeitraum7
        '
        Me.chkFFHZeitraum7.Location = New System.Drawing.Point(3, 3)
        Me.chkFFHZeitraum7.Name = "chkFFHZeitraum7"
        Me.chkFFHZeitraum7.Size = New System.Drawing.Size(182, 18)
        Me.chkFFHZeitraum7.TabIndex = 22
        Me.chkFFHZeitraum7.Values.Text = "Berichtszeitraum 2031 - 2036"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.chkFFHZeitraum5, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.chkFFHZeitraum6, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(203, 459)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(532, 24)
        Me.TableLayoutPanel2.TabIndex = 31
        '
        'chkFFHZeitraum5
        '
        Me.chkFFHZeitraum5.Location = New System.Drawing.Point(3, 3)
        Me.chkFFHZeitraum5.Name = "chkFFHZeitraum5"
        Me.chkFFHZeitraum5.Size = New System.Drawing.Size(182, 18)
        Me.chkFFHZeitraum5.TabIndex = 20
        Me.chkFFHZeitraum5.Values.Text = "Berichtszeitraum 2019 - 2024"
        '
        'chkFFHZeitraum6
        '
        Me.chkFFHZeitraum6.Location = New System.Drawing.Point(269, 3)
        Me.chkFFHZeitraum6.Name = "chkFFHZeitraum6"
        Me.chkFFHZeitraum6.Size = New System.Drawing.Size(182, 18)
        Me.chkFFHZeitraum6.TabIndex = 21
        Me.chkFFHZeitraum6.Values.Text = "Berichtszeitraum 2025 - 2030"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.chkFFHZeitraum3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkFFHZeitraum4, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(203, 435)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(532, 24)
        Me.TableLayoutPanel1.TabIndex = 31
        '
        'chkFFHZeitraum3
        '
        Me.chkFFHZeitraum3.Location = New System.Drawing.Point(3, 3)
        Me.chkFFHZeitraum3.Name = "chkFFHZeitraum3"
        Me.chkFFHZeitraum3.Size = New System.Drawing.Size(182, 18)
        Me.chkFFHZeitraum3.TabIndex = 18
        Me.chkFFHZeitraum3.Values.Text = "Berichtszeitraum 2007 - 2012"
        '
        'chkFFHZeitraum4
        '
        Me.chkFFHZeitraum4.Location = New System.Drawing.Point(269, 3)
        Me.chkFFHZeitraum4.Name = "chkFFHZeitraum4"
        Me.chkFFHZeitraum4.Size = New System.Drawing.Size(182, 18)
        Me.chkFFHZeitraum4.TabIndex = 19
        Me.chkFFHZeitraum4.Values.Text = "Berichtszeitraum 2013 - 2018"
        '
        'txtMonitoringProjekt
        '
        Me.txtMonitoringProjekt.AccessibleName = "Ortskennung Bundesland"
        Me.txtMonitoringProjekt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMonitoringProjekt.AllowedChars = ""
        Me.txtMonitoringProjekt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMonitoringProjekt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMonitoringProjekt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMonitoringProjekt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMonitoringProjekt.ButtonImageUser = Nothing
        Me.txtMonitoringProjekt.ButtonTabStop = False
        Me.txtMonitoringProjekt.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtMonitoringProjekt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMonitoringProjekt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMonitoringProjekt.ContextMenuInt = Nothing
        Me.txtMonitoringProjekt.DisplayMember = ""
        Me.txtMonitoringProjekt.DisplayText = ""
        Me.txtMonitoringProjekt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMonitoringProjekt.DropDownWidth = 80
        Me.txtMonitoringProjekt.EingabeToolTip = ""
        Me.txtMonitoringProjekt.Einheit = "Label1"
        Me.txtMonitoringProjekt.EinheitWidth = 30
        Me.txtMonitoringProjekt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMonitoringProjekt.FileDialog_FilterIndex = 1
        Me.txtMonitoringProjekt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMonitoringProjekt.FileDialog_ShowNewFolderButton = True
        Me.txtMonitoringProjekt.ForeColor = System.Drawing.Color.Coral
        Me.txtMonitoringProjekt.IsButtonEnabled = True
        Me.txtMonitoringProjekt.IsButtonVisible = False
        Me.txtMonitoringProjekt.IsCheckForDistinctValues = True
        Me.txtMonitoringProjekt.IsCheckForListItems = False
        Me.txtMonitoringProjekt.IsDisableEvents = False
        Me.txtMonitoringProjekt.IsEinheitVisible = False
        Me.txtMonitoringProjekt.IsLabelBold = False
        Me.txtMonitoringProjekt.IsLabelVisible = False
        Me.txtMonitoringProjekt.IsMultiLine = False
        Me.txtMonitoringProjekt.IsReadOnly = False
        Me.txtMonitoringProjekt.IsShowActiveBackColor = False
        Me.txtMonitoringProjekt.IsShowReadOnlyBackColor = True
        Me.txtMonitoringProjekt.IsSorted = True
        Me.txtMonitoringProjekt.IsUseAdjustWidthComboBox = True
        Me.txtMonitoringProjekt.Label = "Ortskennung Bundesland"
        Me.txtMonitoringProjekt.LabelWidth = 150
        Me.txtMonitoringProjekt.Location = New System.Drawing.Point(204, 100)
        Me.txtMonitoringProjekt.Margin = New System.Windows.Forms.Padding(1)
        Me.txtMonitoringProjekt.MaxLength = 0
        Me.txtMonitoringProjekt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMonitoringProjekt.Name = "txtMonitoringProjekt"
        Me.txtMonitoringProjekt.OLEDBConnection = Nothing
        Me.txtMonitoringProjekt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMonitoringProjekt.SelectOnFocus = True
        Me.txtMonitoringProjekt.SelectSQL = ""
        Me.txtMonitoringProjekt.Size = New System.Drawing.Size(530, 21)
        Me.txtMonitoringProjekt.TabIndex = 4
        Me.txtMonitoringProjekt.TagExt = Nothing
        Me.txtMonitoringProjekt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMonitoringProjekt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMonitoringProjekt.TextBackColor = System.Drawing.Color.White
        Me.txtMonitoringProjekt.TextBorderColor = Nothing
        Me.txtMonitoringProjekt.TextColor = System.Drawing.Color.Black
        Me.txtMonitoringProjekt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMonitoringProjekt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMonitoringProjekt.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtMonitoringProjekt.Value = ""
        Me.txtMonitoringProjekt.ValueMember = ""
        '
        'lblMonitoringProjekt
        '
        Me.lblMonitoringProjekt.Location = New System.Drawing.Point(6, 99)
        Me.lblMonitoringProjekt.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblMonitoringProjekt.Name = "lblMonitoringProjekt"
        Me.lblMonitoringProjekt.Size = New System.Drawing.Size(115, 20)
        Me.lblMonitoringProjekt.TabIndex = 42
        Me.lblMonitoringProjekt.Values.Text = "Monitoring-Projekt"
        '
        'lblLagebeschreibungFFH
        '
        Me.lblLagebeschreibungFFH.Location = New System.Drawing.Point(6, 171)
        Me.lblLagebeschreibungFFH.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblLagebeschreibungFFH.Name = "lblLagebeschreibungFFH"
        Me.lblLagebeschreibungFFH.Size = New System.Drawing.Size(110, 20)
        Me.lblLagebeschreibungFFH.TabIndex = 41
        Me.lblLagebeschreibungFFH.Values.Text = "Lagebeschreibung"
        '
        'txtLagebeschreibungFFH
        '
        Me.txtLagebeschreibungFFH.AccessibleName = "Ortskennung Bundesland"
        Me.txtLagebeschreibungFFH.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtLagebeschreibungFFH.AllowedChars = ""
        Me.txtLagebeschreibungFFH.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLagebeschreibungFFH.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLagebeschreibungFFH.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLagebeschreibungFFH.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtLagebeschreibungFFH.ButtonImageUser = Nothing
        Me.txtLagebeschreibungFFH.ButtonTabStop = False
        Me.txtLagebeschreibungFFH.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtLagebeschreibungFFH.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLagebeschreibungFFH.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtLagebeschreibungFFH.ContextMenuInt = Nothing
        Me.txtLagebeschreibungFFH.DisplayMember = ""
        Me.txtLagebeschreibungFFH.DisplayText = ""
        Me.txtLagebeschreibungFFH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLagebeschreibungFFH.DropDownWidth = 80
        Me.txtLagebeschreibungFFH.EingabeToolTip = ""
        Me.txtLagebeschreibungFFH.Einheit = "Label1"
        Me.txtLagebeschreibungFFH.EinheitWidth = 30
        Me.txtLagebeschreibungFFH.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtLagebeschreibungFFH.FileDialog_FilterIndex = 1
        Me.txtLagebeschreibungFFH.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtLagebeschreibungFFH.FileDialog_ShowNewFolderButton = True
        Me.txtLagebeschreibungFFH.ForeColor = System.Drawing.Color.Coral
        Me.txtLagebeschreibungFFH.IsButtonEnabled = True
        Me.txtLagebeschreibungFFH.IsButtonVisible = False
        Me.txtLagebeschreibungFFH.IsCheckForDistinctValues = True
        Me.txtLagebeschreibungFFH.IsCheckForListItems = False
        Me.txtLagebeschreibungFFH.IsDisableEvents = False
        Me.txtLagebeschreibungFFH.IsEinheitVisible = False
        Me.txtLagebeschreibungFFH.IsLabelBold = False
        Me.txtLagebeschreibungFFH.IsLabelVisible = False
        Me.txtLagebeschreibungFFH.IsMultiLine = False
        Me.txtLagebeschreibungFFH.IsReadOnly = False
        Me.txtLagebeschreibungFFH.IsShowActiveBackColor = False
        Me.txtLagebeschreibungFFH.IsShowReadOnlyBackColor = True
        Me.txtLagebeschreibungFFH.IsSorted = True
        Me.txtLagebeschreibungFFH.IsUseAdjustWidthComboBox = True
        Me.txtLagebeschreibungFFH.Label = "Ortskennung Bundesland"
        Me.txtLagebeschreibungFFH.LabelWidth = 150
        Me.txtLagebeschreibungFFH.Location = New System.Drawing.Point(204, 172)
        Me.txtLagebeschreibungFFH.Margin = New System.Windows.Forms.Padding(1)
        Me.txtLagebeschreibungFFH.MaxLength = 0
        Me.txtLagebeschreibungFFH.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLagebeschreibungFFH.Name = "txtLagebeschreibungFFH"
        Me.txtLagebeschreibungFFH.OLEDBConnection = Nothing
        Me.txtLagebeschreibungFFH.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLagebeschreibungFFH.SelectOnFocus = True
        Me.txtLagebeschreibungFFH.SelectSQL = ""
        Me.txtLagebeschreibungFFH.Size = New System.Drawing.Size(530, 21)
        Me.txtLagebeschreibungFFH.TabIndex = 7
        Me.txtLagebeschreibungFFH.TagExt = Nothing
        Me.txtLagebeschreibungFFH.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLagebeschreibungFFH.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLagebeschreibungFFH.TextBackColor = System.Drawing.Color.White
        Me.txtLagebeschreibungFFH.TextBorderColor = Nothing
        Me.txtLagebeschreibungFFH.TextColor = System.Drawing.Color.Black
        Me.txtLagebeschreibungFFH.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLagebeschreibungFFH.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLagebeschreibungFFH.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtLagebeschreibungFFH.Value = ""
        Me.txtLagebeschreibungFFH.ValueMember = ""
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Location = New System.Drawing.Point(6, 147)
        Me.KryptonLabel4.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(159, 20)
        Me.KryptonLabel4.TabIndex = 39
        Me.KryptonLabel4.Values.Text = "Flächengröße (Probefläche)"
        '
        'txtFlaechengroesseUF
        '
        Me.txtFlaechengroesseUF.AccessibleName = "Ortskennung Bundesland"
        Me.txtFlaechengroesseUF.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFlaechengroesseUF.AllowedChars = "0123456789"
        Me.txtFlaechengroesseUF.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFlaechengroesseUF.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFlaechengroesseUF.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFlaechengroesseUF.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFlaechengroesseUF.ButtonImageUser = Nothing
        Me.txtFlaechengroesseUF.ButtonTabStop = False
        Me.txtFlaechengroesseUF.ButtonToolTip = "Flächengröße aus Geometrie ermitteln"
        Me.txtFlaechengroesseUF.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFlaechengroesseUF.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFlaechengroesseUF.ContextMenuInt = Nothing
        Me.txtFlaechengroesseUF.DisplayMember = ""
        Me.txtFlaechengroesseUF.DisplayText = ""
        Me.txtFlaechengroesseUF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFlaechengroesseUF.DropDownWidth = 80
        Me.txtFlaechengroesseUF.EingabeToolTip = ""
        Me.txtFlaechengroesseUF.Einheit = "m²"
        Me.txtFlaechengroesseUF.EinheitWidth = 30
        Me.txtFlaechengroesseUF.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFlaechengroesseUF.FileDialog_FilterIndex = 1
        Me.txtFlaechengroesseUF.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFlaechengroesseUF.FileDialog_ShowNewFolderButton = True
        Me.txtFlaechengroesseUF.ForeColor = System.Drawing.Color.Coral
        Me.txtFlaechengroesseUF.IsButtonEnabled = True
        Me.txtFlaechengroesseUF.IsButtonVisible = True
        Me.txtFlaechengroesseUF.IsCheckForDistinctValues = True
        Me.txtFlaechengroesseUF.IsCheckForListItems = False
        Me.txtFlaechengroesseUF.IsDisableEvents = False
        Me.txtFlaechengroesseUF.IsEinheitVisible = True
        Me.txtFlaechengroesseUF.IsLabelBold = False
        Me.txtFlaechengroesseUF.IsLabelVisible = False
        Me.txtFlaechengroesseUF.IsMultiLine = False
        Me.txtFlaechengroesseUF.IsReadOnly = False
        Me.txtFlaechengroesseUF.IsShowActiveBackColor = False
        Me.txtFlaechengroesseUF.IsShowReadOnlyBackColor = True
        Me.txtFlaechengroesseUF.IsSorted = True
        Me.txtFlaechengroesseUF.IsUseAdjustWidthComboBox = True
        Me.txtFlaechengroesseUF.Label = "Ortskennung Bundesland"
        Me.txtFlaechengroesseUF.LabelWidth = 150
        Me.txtFlaechengroesseUF.Location = New System.Drawing.Point(204, 148)
        Me.txtFlaechengroesseUF.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFlaechengroesseUF.MaxLength = 0
        Me.txtFlaechengroesseUF.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFlaechengroesseUF.Name = "txtFlaechengroesseUF"
        Me.txtFlaechengroesseUF.OLEDBConnection = Nothing
        Me.txtFlaechengroesseUF.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFlaechengroesseUF.SelectOnFocus = True
        Me.txtFlaechengroesseUF.SelectSQL = ""
        Me.txtFlaechengroesseUF.Size = New System.Drawing.Size(530, 21)
        Me.txtFlaechengroesseUF.TabIndex = 6
        Me.txtFlaechengroesseUF.TagExt = Nothing
        Me.txtFlaechengroesseUF.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFlaechengroesseUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFlaechengroesseUF.TextBackColor = System.Drawing.Color.White
        Me.txtFlaechengroesseUF.TextBorderColor = Nothing
        Me.txtFlaechengroesseUF.TextColor = System.Drawing.Color.Black
        Me.txtFlaechengroesseUF.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFlaechengroesseUF.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFlaechengroesseUF.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtFlaechengroesseUF.Value = ""
        Me.txtFlaechengroesseUF.ValueMember = ""
        '
        'txtFlaechengroesse
        '
        Me.txtFlaechengroesse.AccessibleName = "Ortskennung Bundesland"
        Me.txtFlaechengroesse.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFlaechengroesse.AllowedChars = "0123456789"
        Me.txtFlaechengroesse.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFlaechengroesse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFlaechengroesse.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFlaechengroesse.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFlaechengroesse.ButtonImageUser = Nothing
        Me.txtFlaechengroesse.ButtonTabStop = False
        Me.txtFlaechengroesse.ButtonToolTip = "Flächengröße aus Geometrie ermitteln"
        Me.txtFlaechengroesse.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFlaechengroesse.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFlaechengroesse.ContextMenuInt = Nothing
        Me.txtFlaechengroesse.DisplayMember = ""
        Me.txtFlaechengroesse.DisplayText = ""
        Me.txtFlaechengroesse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFlaechengroesse.DropDownWidth = 80
        Me.txtFlaechengroesse.EingabeToolTip = ""
        Me.txtFlaechengroesse.Einheit = "m²"
        Me.txtFlaechengroesse.EinheitWidth = 30
        Me.txtFlaechengroesse.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFlaechengroesse.FileDialog_FilterIndex = 1
        Me.txtFlaechengroesse.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFlaechengroesse.FileDialog_ShowNewFolderButton = True
        Me.txtFlaechengroesse.ForeColor = System.Drawing.Color.Coral
        Me.txtFlaechengroesse.IsButtonEnabled = True
        Me.txtFlaechengroesse.IsButtonVisible = True
        Me.txtFlaechengroesse.IsCheckForDistinctValues = True
        Me.txtFlaechengroesse.IsCheckForListItems = False
        Me.txtFlaechengroesse.IsDisableEvents = False
        Me.txtFlaechengroesse.IsEinheitVisible = True
        Me.txtFlaechengroesse.IsLabelBold = False
        Me.txtFlaechengroesse.IsLabelVisible = False
        Me.txtFlaechengroesse.IsMultiLine = False
        Me.txtFlaechengroesse.IsReadOnly = False
        Me.txtFlaechengroesse.IsShowActiveBackColor = False
        Me.txtFlaechengroesse.IsShowReadOnlyBackColor = True
        Me.txtFlaechengroesse.IsSorted = True
        Me.txtFlaechengroesse.IsUseAdjustWidthComboBox = True
        Me.txtFlaechengroesse.Label = "Ortskennung Bundesland"
        Me.txtFlaechengroesse.LabelWidth = 150
        Me.txtFlaechengroesse.Location = New System.Drawing.Point(204, 124)
        Me.txtFlaechengroesse.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFlaechengroesse.MaxLength = 0
        Me.txtFlaechengroesse.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFlaechengroesse.Name = "txtFlaechengroesse"
        Me.txtFlaechengroesse.OLEDBConnection = Nothing
        Me.txtFlaechengroesse.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFlaechengroesse.SelectOnFocus = True
        Me.txtFlaechengroesse.SelectSQL = ""
        Me.txtFlaechengroesse.Size = New System.Drawing.Size(530, 21)
        Me.txtFlaechengroesse.TabIndex = 5
        Me.txtFlaechengroesse.TagExt = Nothing
        Me.txtFlaechengroesse.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFlaechengroesse.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFlaechengroesse.TextBackColor = System.Drawing.Color.White
        Me.txtFlaechengroesse.TextBorderColor = Nothing
        Me.txtFlaechengroesse.TextColor = System.Drawing.Color.Black
        Me.txtFlaechengroesse.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFlaechengroesse.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFlaechengroesse.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtFlaechengroesse.Value = ""
        Me.txtFlaechengroesse.ValueMember = ""
        '
        'lblFlaechengroesse
        '
        Me.lblFlaechengroesse.Location = New System.Drawing.Point(6, 123)
        Me.lblFlaechengroesse.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblFlaechengroesse.Name = "lblFlaechengroesse"
        Me.lblFlaechengroesse.Size = New System.Drawing.Size(168, 20)
        Me.lblFlaechengroesse.TabIndex = 37
        Me.lblFlaechengroesse.Values.Text = "Flächengröße (Gesamtfläche)"
        '
        'lblKennungUrsprungsflaeche
        '
        Me.lblKennungUrsprungsflaeche.Location = New System.Drawing.Point(6, 363)
        Me.lblKennungUrsprungsflaeche.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblKennungUrsprungsflaeche.Name = "lblKennungUrsprungsflaeche"
        Me.lblKennungUrsprungsflaeche.Size = New System.Drawing.Size(181, 20)
        Me.lblKennungUrsprungsflaeche.TabIndex = 36
        Me.lblKennungUrsprungsflaeche.Values.Text = "Ortskennung (BfN) Ursprungsfl."
        '
        'txtKennungUrsprungsflaeche
        '
        Me.txtKennungUrsprungsflaeche.AccessibleName = "Ortskennung Bundesland"
        Me.txtKennungUrsprungsflaeche.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtKennungUrsprungsflaeche.AllowedChars = ""
        Me.txtKennungUrsprungsflaeche.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKennungUrsprungsflaeche.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKennungUrsprungsflaeche.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKennungUrsprungsflaeche.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtKennungUrsprungsflaeche.ButtonImageUser = Nothing
        Me.txtKennungUrsprungsflaeche.ButtonTabStop = False
        Me.txtKennungUrsprungsflaeche.ButtonToolTip = "Zusammenlegungsfläche auswählen"
        Me.txtKennungUrsprungsflaeche.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKennungUrsprungsflaeche.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtKennungUrsprungsflaeche.ContextMenuInt = Nothing
        Me.txtKennungUrsprungsflaeche.DisplayMember = ""
        Me.txtKennungUrsprungsflaeche.DisplayText = ""
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()
    End Sub

End Class
