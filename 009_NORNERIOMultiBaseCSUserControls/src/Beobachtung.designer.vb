Imports NORNERIO.MultiBaseCS.TabellenVerwaltung
Imports NORNERIO.MultiBaseCS.Defaults
Imports ComponentFactory.Krypton.Toolkit

Partial Class Beobachtung
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Beobachtung))
        Me.tlpContainer = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpTop = New System.Windows.Forms.TableLayoutPanel()
        Me.HeaderArtInfos = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdInfoArt = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdInfoBeobachtung = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdInfoGeographicItems = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdArtFilter = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.GridViewArt = New System.Windows.Forms.DataGridView()
        Me.HeaderAllgemein = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdLiteraturBeobachtung = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdLock = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdGotoGroup = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdGotoAddIn = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdGotoOriginal = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdGotoCopy = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdAllgemeinMenu = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.tlpAllgemein = New System.Windows.Forms.TableLayoutPanel()
        Me.txtLiteratur = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblLiteratur = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtDatumsgenauigkeit = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblDatumgenauigkeit = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtWeitereBeobachter = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblWeitereBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtMonat = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtVerwendung = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtHerausgabe = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblVerwendung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblHerausgabe = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtSyncronisation = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtSammlung = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBestimmer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblMonat = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblBestimmer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblDatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblQuelle = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtQuelle = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBeobachter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblSyncronisation = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtDatum = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblSammlung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.tlpMiddle = New System.Windows.Forms.TableLayoutPanel()
        Me.HeaderArtData = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdArtLiteratur = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdArtSearch = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdArtMenu = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.tlpArt = New System.Windows.Forms.TableLayoutPanel()
        Me.txtDeckungsgrad = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtTraegerbaum = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblTraegerbaum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtSubstratzustand = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtSubstrat = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblSubstrat = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAlter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtNachweissicherheit = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtEinheit = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblEinheit = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtDetails = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlWeiblich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlMaennlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtExtended = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.chkAllochthonie = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lblDetails = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblAnzahlMaennlichWeiblich = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtGenauigkeitAnzahl = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblAnzahlEinheit = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtQuartier = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtQualitaet = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblArt = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblReproduktionQuartier = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblVerhaltenQualitaet = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtReproduktion = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtVerhalten = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtNachweistyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblNachweistyp = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Anzahl = New NORNERIO.MultiBaseCS.UserControls.Anzahl()
        Me.HeaderOrt = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdOrtRasterAssistent = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdOrtCoordsCode = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdOrtSearch = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdOrtShowMap = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdOrtMenu = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.tlpOrt = New System.Windows.Forms.TableLayoutPanel()
        Me.txtSynonymeNummer = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblSynonymeNummer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtShapeInfo = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblShapeInfo = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtLAEA = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMTB = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtY = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtX = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtHoehe = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblHoehe = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblBiotop = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtBiotop = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtToleranz = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblX = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblY = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblOrtsbezeichnung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblToleranz = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblLAEA = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtRegion = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblMTB = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblRegion = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.tlpBottom = New System.Windows.Forms.TableLayoutPanel()
        Me.HeaderBemerkungen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.HeaderFundpunktvorschau = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdMapType = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.panWebTileServer = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GMapViewer = New NORNERIO.MultiBaseCS.BaseClasses.GMapViewer()
        Me.panOverviewMap = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.OverViewMap = New NORNERIO.MultiBaseCS.UserControls.DevEx.OverViewMap()
        Me.Panel = New System.Windows.Forms.Panel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.tlpContainer.SuspendLayout()
        Me.tlpTop.SuspendLayout()
        CType(Me.HeaderArtInfos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderArtInfos.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderArtInfos.Panel.SuspendLayout()
        Me.HeaderArtInfos.SuspendLayout()
        CType(Me.GridViewArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderAllgemein, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderAllgemein.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderAllgemein.Panel.SuspendLayout()
        Me.HeaderAllgemein.SuspendLayout()
        Me.tlpAllgemein.SuspendLayout()
        Me.tlpMiddle.SuspendLayout()
        CType(Me.HeaderArtData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderArtData.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderArtData.Panel.SuspendLayout()
        Me.HeaderArtData.SuspendLayout()
        Me.tlpArt.SuspendLayout()
        CType(Me.HeaderOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderOrt.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderOrt.Panel.SuspendLayout()
        Me.HeaderOrt.SuspendLayout()
        Me.tlpOrt.SuspendLayout()
        Me.tlpBottom.SuspendLayout()
        CType(Me.HeaderBemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderBemerkungen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderBemerkungen.Panel.SuspendLayout()
        Me.HeaderBemerkungen.SuspendLayout()
        CType(Me.HeaderFundpunktvorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderFundpunktvorschau.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderFundpunktvorschau.Panel.SuspendLayout()
        Me.HeaderFundpunktvorschau.SuspendLayout()
        CType(Me.panWebTileServer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panWebTileServer.SuspendLayout()
        CType(Me.panOverviewMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOverviewMap.SuspendLayout()
        Me.Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpContainer
        '
        Me.tlpContainer.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpContainer.ColumnCount = 1
        Me.tlpContainer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpContainer.Controls.Add(Me.tlpTop, 0, 0)
        Me.tlpContainer.Controls.Add(Me.tlpMiddle, 0, 1)
        Me.tlpContainer.Controls.Add(Me.tlpBottom, 0, 2)
        Me.tlpContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpContainer.Location = New System.Drawing.Point(0, 0)
        Me.tlpContainer.Name = "tlpContainer"
        Me.tlpContainer.RowCount = 3
        Me.tlpContainer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 264.0!))
        Me.tlpContainer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 351.0!))
        Me.tlpContainer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpContainer.Size = New System.Drawing.Size(1053, 746)
        Me.tlpContainer.TabIndex = 0
        '
        'tlpTop
        '
        Me.tlpTop.ColumnCount = 2
        Me.tlpTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTop.Controls.Add(Me.HeaderArtInfos, 1, 0)
        Me.tlpTop.Controls.Add(Me.HeaderAllgemein, 0, 0)
        Me.tlpTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpTop.Location = New System.Drawing.Point(3, 3)
        Me.tlpTop.Name = "tlpTop"
        Me.tlpTop.RowCount = 1
        Me.tlpTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 258.0!))
        Me.tlpTop.Size = New System.Drawing.Size(1047, 258)
        Me.tlpTop.TabIndex = 0
        '
        'HeaderArtInfos
        '
        Me.HeaderArtInfos.AllowButtonSpecToolTips = True
        Me.HeaderArtInfos.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdInfoArt, Me.cmdInfoBeobachtung, Me.cmdInfoGeographicItems, Me.cmdArtFilter})
        Me.HeaderArtInfos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderArtInfos.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderArtInfos.HeaderVisibleSecondary = False
        Me.HeaderArtInfos.Location = New System.Drawing.Point(526, 3)
        Me.HeaderArtInfos.Name = "HeaderArtInfos"
        '
        'HeaderArtInfos.Panel
        '
        Me.HeaderArtInfos.Panel.Controls.Add(Me.GridViewArt)
        Me.HeaderArtInfos.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.HeaderArtInfos.Size = New System.Drawing.Size(518, 252)
        Me.HeaderArtInfos.TabIndex = 1
        Me.HeaderArtInfos.ValuesPrimary.Heading = "Informationen zur erfassten Art"
        Me.HeaderArtInfos.ValuesPrimary.Image = Nothing
        '
        'cmdInfoArt
        '
        Me.cmdInfoArt.Image = CType(resources.GetObject("cmdInfoArt.Image"), System.Drawing.Image)
        Me.cmdInfoArt.ToolTipTitle = "Details zu dieser Art anzeigen."
        Me.cmdInfoArt.UniqueName = "4F2FD67B9E48417BE994F6F3531C7F37"
        '
        'cmdInfoBeobachtung
        '
        Me.cmdInfoBeobachtung.ToolTipTitle = "Details zu dieser Beobachtung anzeigen."
        Me.cmdInfoBeobachtung.UniqueName = "64057C3D1D434337D4B713DB88DAF8DC"
        '
        'cmdInfoGeographicItems
        '
        Me.cmdInfoGeographicItems.ToolTipTitle = "Details zu Geographischen Elementen anzeigen."
        Me.cmdInfoGeographicItems.UniqueName = "7CA4F71BD2604E0B8C941D63B220D55D"
        Me.cmdInfoGeographicItems.Visible = False
        '
        'cmdArtFilter
        '
        Me.cmdArtFilter.Image = CType(resources.GetObject("cmdArtFilter.Image"), System.Drawing.Image)
        Me.cmdArtFilter.ToolTipBody = "Aktuelle Art filtern"
        Me.cmdArtFilter.UniqueName = "BE352D2873EE42DA208B1A6695FB47CF"
        '
        'GridViewArt
        '
        Me.GridViewArt.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.GridViewArt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridViewArt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridViewArt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridViewArt.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.GridViewArt.Location = New System.Drawing.Point(10, 10)
        Me.GridViewArt.MultiSelect = False
        Me.GridViewArt.Name = "GridViewArt"
        Me.GridViewArt.ReadOnly = True
        Me.GridViewArt.RowTemplate.Height = 17
        Me.GridViewArt.Size = New System.Drawing.Size(496, 205)
        Me.GridViewArt.TabIndex = 0
        Me.GridViewArt.TabStop = False
        '
        'HeaderAllgemein
        '
        Me.HeaderAllgemein.AllowButtonSpecToolTips = True
        Me.HeaderAllgemein.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdLiteraturBeobachtung, Me.cmdLock, Me.cmdGotoGroup, Me.cmdGotoAddIn, Me.cmdGotoOriginal, Me.cmdGotoCopy, Me.cmdAllgemeinMenu})
        Me.HeaderAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderAllgemein.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderAllgemein.HeaderVisibleSecondary = False
        Me.HeaderAllgemein.Location = New System.Drawing.Point(3, 3)
        Me.HeaderAllgemein.Name = "HeaderAllgemein"
        '
        'HeaderAllgemein.Panel
        '
        Me.HeaderAllgemein.Panel.Controls.Add(Me.tlpAllgemein)
        Me.HeaderAllgemein.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.HeaderAllgemein.Size = New System.Drawing.Size(517, 252)
        Me.HeaderAllgemein.TabIndex = 0
        Me.HeaderAllgemein.ValuesPrimary.Heading = "Allgemeine Angaben"
        Me.HeaderAllgemein.ValuesPrimary.Image = Nothing
        '
        'cmdLiteraturBeobachtung
        '
        Me.cmdLiteraturBeobachtung.ToolTipTitle = "Zeigt die Literaturzitate zu dieser Beobachtung an."
        Me.cmdLiteraturBeobachtung.UniqueName = "35E5857FD87D489D378CD90C829538A9"
        '
        'cmdLock
        '
        Me.cmdLock.UniqueName = "467932E406494A21EF8AF120C7AA0259"
        '
        'cmdGotoGroup
        '
        Me.cmdGotoGroup.ToolTipTitle = "Zur Gruppenansicht für diesen Datensatz wechseln"
        Me.cmdGotoGroup.UniqueName = "F119AAEC8F3A42097299C1BCD18EA1ED"
        '
        'cmdGotoAddIn
        '
        Me.cmdGotoAddIn.ToolTipTitle = "Zur Erweiterung für diesen Datensatz wechseln"
        Me.cmdGotoAddIn.UniqueName = "C4D72AA544004984508119BF55AC024A"
        '
        'cmdGotoOriginal
        '
        Me.cmdGotoOriginal.ToolTipTitle = "Zum Original dieses Datensatzes wechseln"
        Me.cmdGotoOriginal.UniqueName = "FEC5C94D85F44DDABBB94817E7E760D9"
        '
        'cmdGotoCopy
        '
        Me.cmdGotoCopy.ToolTipTitle = "Zur Kopie dieses Datensatzes wechseln"
        Me.cmdGotoCopy.UniqueName = "5B85060CEF194B5A6DA5628B012E8EA5"
        '
        'cmdAllgemeinMenu
        '
        Me.cmdAllgemeinMenu.Image = CType(resources.GetObject("cmdAllgemeinMenu.Image"), System.Drawing.Image)
        Me.cmdAllgemeinMenu.ToolTipBody = "Weitere Funktionen"
        Me.cmdAllgemeinMenu.UniqueName = "D32FCE8994534C500EBE3F7EBF2760CC"
        '
        'tlpAllgemein
        '
        Me.tlpAllgemein.ColumnCount = 4
        Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpAllgemein.Controls.Add(Me.txtLiteratur, 1, 7)
        Me.tlpAllgemein.Controls.Add(Me.lblLiteratur, 0, 7)
        Me.tlpAllgemein.Controls.Add(Me.txtDatumsgenauigkeit, 1, 6)
        Me.tlpAllgemein.Controls.Add(Me.lblDatumgenauigkeit, 0, 6)
        Me.tlpAllgemein.Controls.Add(Me.txtWeitereBeobachter, 1, 5)
        Me.tlpAllgemein.Controls.Add(Me.lblWeitereBeobachter, 0, 5)
        Me.tlpAllgemein.Controls.Add(Me.txtMonat, 3, 0)
        Me.tlpAllgemein.Controls.Add(Me.txtVerwendung, 3, 4)
        Me.tlpAllgemein.Controls.Add(Me.txtHerausgabe, 1, 4)
        Me.tlpAllgemein.Controls.Add(Me.lblVerwendung, 2, 4)
        Me.tlpAllgemein.Controls.Add(Me.lblHerausgabe, 0, 4)
        Me.tlpAllgemein.Controls.Add(Me.txtSyncronisation, 3, 3)
        Me.tlpAllgemein.Controls.Add(Me.txtSammlung, 3, 2)
        Me.tlpAllgemein.Controls.Add(Me.txtBestimmer, 3, 1)
        Me.tlpAllgemein.Controls.Add(Me.lblMonat, 2, 0)
        Me.tlpAllgemein.Controls.Add(Me.lblBestimmer, 2, 1)
        Me.tlpAllgemein.Controls.Add(Me.lblDatum, 0, 0)
        Me.tlpAllgemein.Controls.Add(Me.lblHerkunft, 0, 3)
        Me.tlpAllgemein.Controls.Add(Me.lblQuelle, 0, 2)
        Me.tlpAllgemein.Controls.Add(Me.txtHerkunft, 1, 3)
        Me.tlpAllgemein.Controls.Add(Me.txtQuelle, 1, 2)
        Me.tlpAllgemein.Controls.Add(Me.txtBeobachter, 1, 1)
        Me.tlpAllgemein.Controls.Add(Me.lblBeobachter, 0, 1)
        Me.tlpAllgemein.Controls.Add(Me.lblSyncronisation, 2, 3)
        Me.tlpAllgemein.Controls.Add(Me.txtDatum, 1, 0)
        Me.tlpAllgemein.Controls.Add(Me.lblSammlung, 2, 2)
        Me.tlpAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpAllgemein.Location = New System.Drawing.Point(10, 10)
        Me.tlpAllgemein.Name = "tlpAllgemein"
        Me.tlpAllgemein.RowCount = 9
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpAllgemein.Size = New System.Drawing.Size(495, 205)
        Me.tlpAllgemein.TabIndex = 0
        '
        'txtLiteratur
        '
        Me.txtLiteratur.AccessibleName = "Label1"
        Me.txtLiteratur.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtLiteratur.AllowedChars = ""
        Me.txtLiteratur.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLiteratur.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLiteratur.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLiteratur.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtLiteratur.ButtonImageUser = Nothing
        Me.txtLiteratur.ButtonTabStop = False
        Me.txtLiteratur.ButtonToolTip = "Literatur bearbeiten..."
        Me.txtLiteratur.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLiteratur.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpAllgemein.SetColumnSpan(Me.txtLiteratur, 3)
        Me.txtLiteratur.ContextMenuInt = Nothing
        Me.txtLiteratur.DisplayMember = ""
        Me.txtLiteratur.DisplayText = ""
        Me.txtLiteratur.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLiteratur.DropDownWidth = 80
        Me.txtLiteratur.EingabeToolTip = ""
        Me.txtLiteratur.Einheit = "Label1"
        Me.txtLiteratur.EinheitWidth = 30
        Me.txtLiteratur.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtLiteratur.FileDialog_FilterIndex = 1
        Me.txtLiteratur.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtLiteratur.FileDialog_ShowNewFolderButton = True
        Me.txtLiteratur.ForeColor = System.Drawing.Color.Coral
        Me.txtLiteratur.IsButtonEnabled = True
        Me.txtLiteratur.IsButtonVisible = True
        Me.txtLiteratur.IsCheckForDistinctValues = True
        Me.txtLiteratur.IsCheckForListItems = False
        Me.txtLiteratur.IsDisableEvents = False
        Me.txtLiteratur.IsEinheitVisible = False
        Me.txtLiteratur.IsLabelBold = False
        Me.txtLiteratur.IsLabelVisible = False
        Me.txtLiteratur.IsMultiLine = False
        Me.txtLiteratur.IsReadOnly = True
        Me.txtLiteratur.IsShowActiveBackColor = False
        Me.txtLiteratur.IsShowReadOnlyBackColor = True
        Me.txtLiteratur.IsSorted = False
        Me.txtLiteratur.IsUseAdjustWidthComboBox = True
        Me.txtLiteratur.Label = "Label1"
        Me.txtLiteratur.LabelWidth = 120
        Me.txtLiteratur.Location = New System.Drawing.Point(100, 168)
        Me.txtLiteratur.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLiteratur.MaxLength = 32767
        Me.txtLiteratur.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLiteratur.Name = "txtLiteratur"
        Me.txtLiteratur.OLEDBConnection = Nothing
        Me.txtLiteratur.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLiteratur.SelectOnFocus = True
        Me.txtLiteratur.SelectSQL = ""
        Me.txtLiteratur.Size = New System.Drawing.Size(395, 21)
        Me.txtLiteratur.TabIndex = 12
        Me.txtLiteratur.TagExt = Nothing
        Me.txtLiteratur.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLiteratur.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLiteratur.TextBackColor = System.Drawing.Color.White
        Me.txtLiteratur.TextBorderColor = Nothing
        Me.txtLiteratur.TextColor = System.Drawing.Color.Black
        Me.txtLiteratur.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLiteratur.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLiteratur.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtLiteratur.Value = ""
        Me.txtLiteratur.ValueMember = ""
        '
        'lblLiteratur
        '
        Me.lblLiteratur.Location = New System.Drawing.Point(3, 168)
        Me.lblLiteratur.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblLiteratur.Name = "lblLiteratur"
        Me.lblLiteratur.Size = New System.Drawing.Size(56, 20)
        Me.lblLiteratur.TabIndex = 23
        Me.lblLiteratur.Values.Text = "Literatur"
        '
        'txtDatumsgenauigkeit
        '
        Me.txtDatumsgenauigkeit.AccessibleName = "Quelle"
        Me.txtDatumsgenauigkeit.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtDatumsgenauigkeit.ButtonTabStop = False
        Me.txtDatumsgenauigkeit.ButtonToolTip = "Datumsgenauigkeit suchen..."
        Me.txtDatumsgenauigkeit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.tlpAllgemein.SetColumnSpan(Me.txtDatumsgenauigkeit, 3)
        Me.txtDatumsgenauigkeit.DataFilter = ""
        Me.txtDatumsgenauigkeit.DataTable = Nothing
        Me.txtDatumsgenauigkeit.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.AlwaysWithAllRecords
        Me.txtDatumsgenauigkeit.DisplayMember = ""
        Me.txtDatumsgenauigkeit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDatumsgenauigkeit.ExcludeSearchColumns = CType(resources.GetObject("txtDatumsgenauigkeit.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtDatumsgenauigkeit.InfoText = ""
        Me.txtDatumsgenauigkeit.IsButtonEnabled = True
        Me.txtDatumsgenauigkeit.IsClosePopupIfNone = True
        Me.txtDatumsgenauigkeit.IsLabelBold = False
        Me.txtDatumsgenauigkeit.IsLabelVisible = False
        Me.txtDatumsgenauigkeit.IsOpenPopupIfNone = True
        Me.txtDatumsgenauigkeit.IsReadOnly = False
        Me.txtDatumsgenauigkeit.IsResetTextOnValidate = True
        Me.txtDatumsgenauigkeit.IsShowActiveBackColor = False
        Me.txtDatumsgenauigkeit.IsShowAllIfNone = True
        Me.txtDatumsgenauigkeit.IsShowAllIfOnlyOneLeft = False
        Me.txtDatumsgenauigkeit.IsShowInfoTextTooltip = False
        Me.txtDatumsgenauigkeit.IsShowListToolTips = True
        Me.txtDatumsgenauigkeit.IsShowReadOnlyBackColor = True
        Me.txtDatumsgenauigkeit.IsSorted = True
        Me.txtDatumsgenauigkeit.Label = "Quelle"
        Me.txtDatumsgenauigkeit.LabelWidth = 80
        Me.txtDatumsgenauigkeit.ListTimerInterval = 200
        Me.txtDatumsgenauigkeit.ListToolTipsDelay = 1000
        Me.txtDatumsgenauigkeit.ListToolTipsPositionDelta_X = 10
        Me.txtDatumsgenauigkeit.ListToolTipsPositionDelta_Y = 24
        Me.txtDatumsgenauigkeit.Location = New System.Drawing.Point(100, 144)
        Me.txtDatumsgenauigkeit.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDatumsgenauigkeit.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumsgenauigkeit.Name = "txtDatumsgenauigkeit"
        Me.txtDatumsgenauigkeit.OnlySearchColumns = CType(resources.GetObject("txtDatumsgenauigkeit.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtDatumsgenauigkeit.OwnerForm = Nothing
        Me.txtDatumsgenauigkeit.PopupMinimumWidth = 300
        Me.txtDatumsgenauigkeit.SearchInText = True
        Me.txtDatumsgenauigkeit.SearchInValueMember = True
        Me.txtDatumsgenauigkeit.SearchOnlyDisplayMember = False
        Me.txtDatumsgenauigkeit.SelectOnFocus = True
        Me.txtDatumsgenauigkeit.Size = New System.Drawing.Size(395, 24)
        Me.txtDatumsgenauigkeit.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtDatumsgenauigkeit.SortedColumn = ""
        Me.txtDatumsgenauigkeit.TabIndex = 2
        Me.txtDatumsgenauigkeit.TagExt = Nothing
        Me.txtDatumsgenauigkeit.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumsgenauigkeit.TextBackColor = System.Drawing.Color.White
        Me.txtDatumsgenauigkeit.TextBorderColor = Nothing
        Me.txtDatumsgenauigkeit.TextColor = System.Drawing.Color.Black
        Me.txtDatumsgenauigkeit.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatumsgenauigkeit.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatumsgenauigkeit.Ticks = CType(0, Long)
        Me.txtDatumsgenauigkeit.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtDatumsgenauigkeit.Value = ""
        Me.txtDatumsgenauigkeit.ValueMember = ""
        Me.txtDatumsgenauigkeit.VisibleColumns = CType(resources.GetObject("txtDatumsgenauigkeit.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtDatumsgenauigkeit.WatermarkText = ""
        '
        'lblDatumgenauigkeit
        '
        Me.lblDatumgenauigkeit.Location = New System.Drawing.Point(3, 144)
        Me.lblDatumgenauigkeit.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDatumgenauigkeit.Name = "lblDatumgenauigkeit"
        Me.lblDatumgenauigkeit.Size = New System.Drawing.Size(97, 20)
        Me.lblDatumgenauigkeit.TabIndex = 22
        Me.lblDatumgenauigkeit.Values.Text = "Datumsgenauigk."
        '
        'txtWeitereBeobachter
        '
        Me.txtWeitereBeobachter.AccessibleName = "Label1"
        Me.txtWeitereBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWeitereBeobachter.AllowedChars = ""
        Me.txtWeitereBeobachter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWeitereBeobachter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWeitereBeobachter.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWeitereBeobachter.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWeitereBeobachter.ButtonImageUser = Nothing
        Me.txtWeitereBeobachter.ButtonTabStop = False
        Me.txtWeitereBeobachter.ButtonToolTip = ""
        Me.txtWeitereBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeitereBeobachter.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpAllgemein.SetColumnSpan(Me.txtWeitereBeobachter, 3)
        Me.txtWeitereBeobachter.ContextMenuInt = Nothing
        Me.txtWeitereBeobachter.DisplayMember = ""
        Me.txtWeitereBeobachter.DisplayText = ""
        Me.txtWeitereBeobachter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWeitereBeobachter.DropDownWidth = 80
        Me.txtWeitereBeobachter.EingabeToolTip = ""
        Me.txtWeitereBeobachter.Einheit = "Label1"
        Me.txtWeitereBeobachter.EinheitWidth = 30
        Me.txtWeitereBeobachter.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtWeitereBeobachter.FileDialog_FilterIndex = 1
        Me.txtWeitereBeobachter.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtWeitereBeobachter.FileDialog_ShowNewFolderButton = True
        Me.txtWeitereBeobachter.ForeColor = System.Drawing.Color.Coral
        Me.txtWeitereBeobachter.IsButtonEnabled = True
        Me.txtWeitereBeobachter.IsButtonVisible = False
        Me.txtWeitereBeobachter.IsCheckForDistinctValues = True
        Me.txtWeitereBeobachter.IsCheckForListItems = False
        Me.txtWeitereBeobachter.IsDisableEvents = False
        Me.txtWeitereBeobachter.IsEinheitVisible = False
        Me.txtWeitereBeobachter.IsLabelBold = False
        Me.txtWeitereBeobachter.IsLabelVisible = False
        Me.txtWeitereBeobachter.IsMultiLine = False
        Me.txtWeitereBeobachter.IsReadOnly = False
        Me.txtWeitereBeobachter.IsShowActiveBackColor = False
        Me.txtWeitereBeobachter.IsShowReadOnlyBackColor = True
        Me.txtWeitereBeobachter.IsSorted = False
        Me.txtWeitereBeobachter.IsUseAdjustWidthComboBox = True
        Me.txtWeitereBeobachter.Label = "Label1"
        Me.txtWeitereBeobachter.LabelWidth = 120
        Me.txtWeitereBeobachter.Location = New System.Drawing.Point(100, 120)
        Me.txtWeitereBeobachter.Margin = New System.Windows.Forms.Padding(0)
        Me.txtWeitereBeobachter.MaxLength = 32767
        Me.txtWeitereBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWeitereBeobachter.Name = "txtWeitereBeobachter"
        Me.txtWeitereBeobachter.OLEDBConnection = Nothing
        Me.txtWeitereBeobachter.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWeitereBeobachter.SelectOnFocus = True
        Me.txtWeitereBeobachter.SelectSQL = ""
        Me.txtWeitereBeobachter.Size = New System.Drawing.Size(395, 21)
        Me.txtWeitereBeobachter.TabIndex = 5
        Me.txtWeitereBeobachter.TagExt = Nothing
        Me.txtWeitereBeobachter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWeitereBeobachter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWeitereBeobachter.TextBackColor = System.Drawing.Color.White
        Me.txtWeitereBeobachter.TextBorderColor = Nothing
        Me.txtWeitereBeobachter.TextColor = System.Drawing.Color.Black
        Me.txtWeitereBeobachter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtWeitereBeobachter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtWeitereBeobachter.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtWeitereBeobachter.Value = ""
        Me.txtWeitereBeobachter.ValueMember = ""
        '
        'lblWeitereBeobachter
        '
        Me.lblWeitereBeobachter.Location = New System.Drawing.Point(3, 120)
        Me.lblWeitereBeobachter.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblWeitereBeobachter.Name = "lblWeitereBeobachter"
        Me.lblWeitereBeobachter.Size = New System.Drawing.Size(87, 20)
        Me.lblWeitereBeobachter.TabIndex = 20
        Me.lblWeitereBeobachter.Values.Text = "Weitere Beob."
        '
        'txtMonat
        '
        Me.txtMonat.AccessibleName = "Label1"
        Me.txtMonat.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMonat.AllowedChars = ""
        Me.txtMonat.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMonat.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMonat.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMonat.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMonat.ButtonImageUser = Nothing
        Me.txtMonat.ButtonTabStop = False
        Me.txtMonat.ButtonToolTip = ""
        Me.txtMonat.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMonat.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMonat.ContextMenuInt = Nothing
        Me.txtMonat.DisplayMember = ""
        Me.txtMonat.DisplayText = ""
        Me.txtMonat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMonat.DropDownWidth = 80
        Me.txtMonat.EingabeToolTip = ""
        Me.txtMonat.Einheit = "Label1"
        Me.txtMonat.EinheitWidth = 30
        Me.txtMonat.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMonat.FileDialog_FilterIndex = 1
        Me.txtMonat.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMonat.FileDialog_ShowNewFolderButton = True
        Me.txtMonat.ForeColor = System.Drawing.Color.Coral
        Me.txtMonat.IsButtonEnabled = True
        Me.txtMonat.IsButtonVisible = False
        Me.txtMonat.IsCheckForDistinctValues = True
        Me.txtMonat.IsCheckForListItems = False
        Me.txtMonat.IsDisableEvents = False
        Me.txtMonat.IsEinheitVisible = False
        Me.txtMonat.IsLabelBold = False
        Me.txtMonat.IsLabelVisible = False
        Me.txtMonat.IsMultiLine = False
        Me.txtMonat.IsReadOnly = False
        Me.txtMonat.IsShowActiveBackColor = False
        Me.txtMonat.IsShowReadOnlyBackColor = True
        Me.txtMonat.IsSorted = True
        Me.txtMonat.IsUseAdjustWidthComboBox = True
        Me.txtMonat.Label = "Label1"
        Me.txtMonat.LabelWidth = 120
        Me.txtMonat.Location = New System.Drawing.Point(347, 0)
        Me.txtMonat.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMonat.MaxLength = 32767
        Me.txtMonat.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMonat.Name = "txtMonat"
        Me.txtMonat.OLEDBConnection = Nothing
        Me.txtMonat.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMonat.SelectOnFocus = True
        Me.txtMonat.SelectSQL = ""
        Me.txtMonat.Size = New System.Drawing.Size(148, 21)
        Me.txtMonat.TabIndex = 1
        Me.txtMonat.TagExt = Nothing
        Me.txtMonat.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMonat.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMonat.TextBackColor = System.Drawing.Color.White
        Me.txtMonat.TextBorderColor = Nothing
        Me.txtMonat.TextColor = System.Drawing.Color.Black
        Me.txtMonat.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMonat.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMonat.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMonat.Value = ""
        Me.txtMonat.ValueMember = ""
        '
        'txtVerwendung
        '
        Me.txtVerwendung.AccessibleName = "Herkunft"
        Me.txtVerwendung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtVerwendung.ButtonTabStop = False
        Me.txtVerwendung.ButtonToolTip = "Verwendung suchen..."
        Me.txtVerwendung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVerwendung.DataFilter = ""
        Me.txtVerwendung.DataTable = Nothing
        Me.txtVerwendung.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.AlwaysWithAllRecords
        Me.txtVerwendung.DisplayMember = ""
        Me.txtVerwendung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerwendung.ExcludeSearchColumns = CType(resources.GetObject("txtVerwendung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerwendung.InfoText = ""
        Me.txtVerwendung.IsButtonEnabled = True
        Me.txtVerwendung.IsClosePopupIfNone = True
        Me.txtVerwendung.IsLabelBold = False
        Me.txtVerwendung.IsLabelVisible = False
        Me.txtVerwendung.IsOpenPopupIfNone = True
        Me.txtVerwendung.IsReadOnly = False
        Me.txtVerwendung.IsResetTextOnValidate = True
        Me.txtVerwendung.IsShowActiveBackColor = False
        Me.txtVerwendung.IsShowAllIfNone = True
        Me.txtVerwendung.IsShowAllIfOnlyOneLeft = False
        Me.txtVerwendung.IsShowInfoTextTooltip = False
        Me.txtVerwendung.IsShowListToolTips = True
        Me.txtVerwendung.IsShowReadOnlyBackColor = True
        Me.txtVerwendung.IsSorted = True
        Me.txtVerwendung.Label = "Herkunft"
        Me.txtVerwendung.LabelWidth = 80
        Me.txtVerwendung.ListTimerInterval = 200
        Me.txtVerwendung.ListToolTipsDelay = 1000
        Me.txtVerwendung.ListToolTipsPositionDelta_X = 10
        Me.txtVerwendung.ListToolTipsPositionDelta_Y = 24
        Me.txtVerwendung.Location = New System.Drawing.Point(347, 96)
        Me.txtVerwendung.Margin = New System.Windows.Forms.Padding(0)
        Me.txtVerwendung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerwendung.Name = "txtVerwendung"
        Me.txtVerwendung.OnlySearchColumns = CType(resources.GetObject("txtVerwendung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerwendung.OwnerForm = Nothing
        Me.txtVerwendung.PopupMinimumWidth = 300
        Me.txtVerwendung.SearchInText = True
        Me.txtVerwendung.SearchInValueMember = True
        Me.txtVerwendung.SearchOnlyDisplayMember = False
        Me.txtVerwendung.SelectOnFocus = True
        Me.txtVerwendung.Size = New System.Drawing.Size(148, 24)
        Me.txtVerwendung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerwendung.SortedColumn = ""
        Me.txtVerwendung.TabIndex = 11
        Me.txtVerwendung.TagExt = Nothing
        Me.txtVerwendung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVerwendung.TextBackColor = System.Drawing.Color.White
        Me.txtVerwendung.TextBorderColor = Nothing
        Me.txtVerwendung.TextColor = System.Drawing.Color.Black
        Me.txtVerwendung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtVerwendung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtVerwendung.Ticks = CType(0, Long)
        Me.txtVerwendung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtVerwendung.Value = ""
        Me.txtVerwendung.ValueMember = ""
        Me.txtVerwendung.VisibleColumns = CType(resources.GetObject("txtVerwendung.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerwendung.WatermarkText = ""
        '
        'txtHerausgabe
        '
        Me.txtHerausgabe.AccessibleName = "Herkunft"
        Me.txtHerausgabe.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtHerausgabe.ButtonTabStop = False
        Me.txtHerausgabe.ButtonToolTip = "Herausgabe suchen..."
        Me.txtHerausgabe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHerausgabe.DataFilter = ""
        Me.txtHerausgabe.DataTable = Nothing
        Me.txtHerausgabe.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.AlwaysWithAllRecords
        Me.txtHerausgabe.DisplayMember = ""
        Me.txtHerausgabe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHerausgabe.ExcludeSearchColumns = CType(resources.GetObject("txtHerausgabe.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerausgabe.InfoText = ""
        Me.txtHerausgabe.IsButtonEnabled = True
        Me.txtHerausgabe.IsClosePopupIfNone = True
        Me.txtHerausgabe.IsLabelBold = False
        Me.txtHerausgabe.IsLabelVisible = False
        Me.txtHerausgabe.IsOpenPopupIfNone = True
        Me.txtHerausgabe.IsReadOnly = False
        Me.txtHerausgabe.IsResetTextOnValidate = True
        Me.txtHerausgabe.IsShowActiveBackColor = False
        Me.txtHerausgabe.IsShowAllIfNone = True
        Me.txtHerausgabe.IsShowAllIfOnlyOneLeft = False
        Me.txtHerausgabe.IsShowInfoTextTooltip = False
        Me.txtHerausgabe.IsShowListToolTips = True
        Me.txtHerausgabe.IsShowReadOnlyBackColor = True
        Me.txtHerausgabe.IsSorted = True
        Me.txtHerausgabe.Label = "Herkunft"
        Me.txtHerausgabe.LabelWidth = 80
        Me.txtHerausgabe.ListTimerInterval = 200
        Me.txtHerausgabe.ListToolTipsDelay = 1000
        Me.txtHerausgabe.ListToolTipsPositionDelta_X = 10
        Me.txtHerausgabe.ListToolTipsPositionDelta_Y = 24
        Me.txtHerausgabe.Location = New System.Drawing.Point(100, 96)
        Me.txtHerausgabe.Margin = New System.Windows.Forms.Padding(0)
        Me.txtHerausgabe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerausgabe.Name = "txtHerausgabe"
        Me.txtHerausgabe.OnlySearchColumns = CType(resources.GetObject("txtHerausgabe.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerausgabe.OwnerForm = Nothing
        Me.txtHerausgabe.PopupMinimumWidth = 300
        Me.txtHerausgabe.SearchInText = True
        Me.txtHerausgabe.SearchInValueMember = True
        Me.txtHerausgabe.SearchOnlyDisplayMember = False
        Me.txtHerausgabe.SelectOnFocus = True
        Me.txtHerausgabe.Size = New System.Drawing.Size(147, 24)
        Me.txtHerausgabe.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHerausgabe.SortedColumn = ""
        Me.txtHerausgabe.TabIndex = 10
        Me.txtHerausgabe.TagExt = Nothing
        Me.txtHerausgabe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerausgabe.TextBackColor = System.Drawing.Color.White
        Me.txtHerausgabe.TextBorderColor = Nothing
        Me.txtHerausgabe.TextColor = System.Drawing.Color.Black
        Me.txtHerausgabe.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHerausgabe.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerausgabe.Ticks = CType(0, Long)
        Me.txtHerausgabe.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtHerausgabe.Value = ""
        Me.txtHerausgabe.ValueMember = ""
        Me.txtHerausgabe.VisibleColumns = CType(resources.GetObject("txtHerausgabe.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerausgabe.WatermarkText = ""
        '
        'lblVerwendung
        '
        Me.lblVerwendung.Location = New System.Drawing.Point(259, 96)
        Me.lblVerwendung.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblVerwendung.Name = "lblVerwendung"
        Me.lblVerwendung.Size = New System.Drawing.Size(80, 20)
        Me.lblVerwendung.TabIndex = 18
        Me.lblVerwendung.Values.Text = "Verwendung"
        '
        'lblHerausgabe
        '
        Me.lblHerausgabe.Location = New System.Drawing.Point(3, 96)
        Me.lblHerausgabe.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblHerausgabe.Name = "lblHerausgabe"
        Me.lblHerausgabe.Size = New System.Drawing.Size(76, 20)
        Me.lblHerausgabe.TabIndex = 17
        Me.lblHerausgabe.Values.Text = "Herausgabe"
        '
        'txtSyncronisation
        '
        Me.txtSyncronisation.AccessibleName = "Beobachter"
        Me.txtSyncronisation.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtSyncronisation.ButtonTabStop = False
        Me.txtSyncronisation.ButtonToolTip = "Synchronisation suchen..."
        Me.txtSyncronisation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSyncronisation.DataFilter = ""
        Me.txtSyncronisation.DataTable = Nothing
        Me.txtSyncronisation.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.AlwaysWithAllRecords
        Me.txtSyncronisation.DisplayMember = ""
        Me.txtSyncronisation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSyncronisation.ExcludeSearchColumns = CType(resources.GetObject("txtSyncronisation.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSyncronisation.InfoText = ""
        Me.txtSyncronisation.IsButtonEnabled = True
        Me.txtSyncronisation.IsClosePopupIfNone = True
        Me.txtSyncronisation.IsLabelBold = False
        Me.txtSyncronisation.IsLabelVisible = False
        Me.txtSyncronisation.IsOpenPopupIfNone = True
        Me.txtSyncronisation.IsReadOnly = False
        Me.txtSyncronisation.IsResetTextOnValidate = True
        Me.txtSyncronisation.IsShowActiveBackColor = False
        Me.txtSyncronisation.IsShowAllIfNone = True
        Me.txtSyncronisation.IsShowAllIfOnlyOneLeft = False
        Me.txtSyncronisation.IsShowInfoTextTooltip = False
        Me.txtSyncronisation.IsShowListToolTips = True
        Me.txtSyncronisation.IsShowReadOnlyBackColor = True
        Me.txtSyncronisation.IsSorted = True
        Me.txtSyncronisation.Label = "Beobachter"
        Me.txtSyncronisation.LabelWidth = 80
        Me.txtSyncronisation.ListTimerInterval = 200
        Me.txtSyncronisation.ListToolTipsDelay = 1000
        Me.txtSyncronisation.ListToolTipsPositionDelta_X = 10
        Me.txtSyncronisation.ListToolTipsPositionDelta_Y = 24
        Me.txtSyncronisation.Location = New System.Drawing.Point(347, 72)
        Me.txtSyncronisation.Margin = New System.Windows.Forms.Padding(0)
        Me.txtSyncronisation.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSyncronisation.Name = "txtSyncronisation"
        Me.txtSyncronisation.OnlySearchColumns = CType(resources.GetObject("txtSyncronisation.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSyncronisation.OwnerForm = Nothing
        Me.txtSyncronisation.PopupMinimumWidth = 300
        Me.txtSyncronisation.SearchInText = True
        Me.txtSyncronisation.SearchInValueMember = True
        Me.txtSyncronisation.SearchOnlyDisplayMember = False
        Me.txtSyncronisation.SelectOnFocus = True
        Me.txtSyncronisation.Size = New System.Drawing.Size(148, 24)
        Me.txtSyncronisation.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSyncronisation.SortedColumn = ""
        Me.txtSyncronisation.TabIndex = 9
        Me.txtSyncronisation.TagExt = Nothing
        Me.txtSyncronisation.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSyncronisation.TextBackColor = System.Drawing.Color.White
        Me.txtSyncronisation.TextBorderColor = Nothing
        Me.txtSyncronisation.TextColor = System.Drawing.Color.Black
        Me.txtSyncronisation.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSyncronisation.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSyncronisation.Ticks = CType(0, Long)
        Me.txtSyncronisation.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtSyncronisation.Value = ""
        Me.txtSyncronisation.ValueMember = ""
        Me.txtSyncronisation.VisibleColumns = CType(resources.GetObject("txtSyncronisation.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSyncronisation.WatermarkText = ""
        '
        'txtSammlung
        '
        Me.txtSammlung.AccessibleName = "Beobachter"
        Me.txtSammlung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtSammlung.ButtonTabStop = False
        Me.txtSammlung.ButtonToolTip = "Sammlung suchen..."
        Me.txtSammlung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSammlung.DataFilter = ""
        Me.txtSammlung.DataTable = Nothing
        Me.txtSammlung.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.AlwaysWithAllRecords
        Me.txtSammlung.DisplayMember = ""
        Me.txtSammlung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSammlung.ExcludeSearchColumns = CType(resources.GetObject("txtSammlung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSammlung.InfoText = ""
        Me.txtSammlung.IsButtonEnabled = True
        Me.txtSammlung.IsClosePopupIfNone = True
        Me.txtSammlung.IsLabelBold = False
        Me.txtSammlung.IsLabelVisible = False
        Me.txtSammlung.IsOpenPopupIfNone = True
        Me.txtSammlung.IsReadOnly = False
        Me.txtSammlung.IsResetTextOnValidate = True
        Me.txtSammlung.IsShowActiveBackColor = False
        Me.txtSammlung.IsShowAllIfNone = True
        Me.txtSammlung.IsShowAllIfOnlyOneLeft = False
        Me.txtSammlung.IsShowInfoTextTooltip = False
        Me.txtSammlung.IsShowListToolTips = True
        Me.txtSammlung.IsShowReadOnlyBackColor = True
        Me.txtSammlung.IsSorted = True
        Me.txtSammlung.Label = "Beobachter"
        Me.txtSammlung.LabelWidth = 80
        Me.txtSammlung.ListTimerInterval = 200
        Me.txtSammlung.ListToolTipsDelay = 1000
        Me.txtSammlung.ListToolTipsPositionDelta_X = 10
        Me.txtSammlung.ListToolTipsPositionDelta_Y = 24
        Me.txtSammlung.Location = New System.Drawing.Point(347, 48)
        Me.txtSammlung.Margin = New System.Windows.Forms.Padding(0)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub


End Class
