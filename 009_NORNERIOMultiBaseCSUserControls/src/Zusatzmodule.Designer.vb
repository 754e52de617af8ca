Partial Class Zusatzmodule
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Zusatzmodule))
        Me.Panel = New System.Windows.Forms.Panel()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpTop = New System.Windows.Forms.TableLayoutPanel()
        Me.HeaderOrtsdetails = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEmptyItem = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdAddItem = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdShowAllItems = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.Zusatzmodule_Journal = New NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Journal()
        Me.Zusatzmodule_Biberrevieritems = New NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Biberrevieritems()
        Me.Zusatzmodule_Details_Biber = New NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Details_Biber()
        Me.Zusatzmodule_Details_Gewoelle = New NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Details_Gewoelle()
        Me.GMapViewer = New NORNERIO.MultiBaseCS.BaseClasses.GMapViewer()
        Me.Zusatzmodule_Details_Ort = New NORNERIO.MultiBaseCS.UserControls.DevEx.Zusatzmodule_Details_Ort()
        Me.Zusatzmodule_Details_Grossvoegel = New NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Details_Grossvoegel()
        Me.Zusatzmodule_Details_Fische_Standard = New NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Details_Fische_Standard()
        Me.HeaderOrt = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdAufnahmeAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdAufnahmeSearch = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdOrtSearch = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdOrtEdit = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdOrtShowMap = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdSaveData = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdGotoParent = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.Zusatzmodule_Daten_Gewoelle = New NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Daten_Gewoelle()
        Zusatzmodule_Daten_Großvoegel = New NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Daten_Grossvoegel()
        Me.Zusatzmodule_Daten_Fische_Standard = New NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Daten_Fische_Standard()
        Me.Zusatzmodule_Daten = New NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Daten()
        Me.PanelGrid = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderBeobachtungen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdBeobachtungAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdBeobachtungAddNegativ = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdBeobachtungAddNichtKartiert = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdColumnSelector = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdShowFilterBar = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRefreshList = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.ButtonSpecHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.ButtonSpecHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.Zusatzmodule_Details_Fledermaeuse = New NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Details_Fledermaeuse()
        Me.Zusatzmodule_Dokumentation = New NORNERIO.MultiBaseCS.UserControls.Zusatzmodule_Dokumentation()
        Me.Panel.SuspendLayout()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.tlpTop.SuspendLayout()
        CType(Me.HeaderOrtsdetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderOrtsdetails.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderOrtsdetails.Panel.SuspendLayout()
        Me.HeaderOrtsdetails.SuspendLayout()
        CType(Me.HeaderOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderOrt.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderOrt.Panel.SuspendLayout()
        Me.HeaderOrt.SuspendLayout()
        CType(Me.PanelGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGrid.SuspendLayout()
        CType(Me.HeaderBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderBeobachtungen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderBeobachtungen.Panel.SuspendLayout()
        Me.HeaderBeobachtungen.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel.Controls.Add(Me.SplitterMain)
        Me.Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel.Location = New System.Drawing.Point(0, 0)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(937, 492)
        Me.Panel.TabIndex = 1
        '
        'SplitterMain
        '
        Me.SplitterMain.ContainerBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        Me.SplitterMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.PanelMain)
        Me.SplitterMain.Panel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.PanelGrid)
        Me.SplitterMain.Panel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitterMain.Size = New System.Drawing.Size(937, 492)
        Me.SplitterMain.SplitterDistance = 252
        Me.SplitterMain.TabIndex = 1
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.tlpTop)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(937, 252)
        Me.PanelMain.TabIndex = 3
        '
        'tlpTop
        '
        Me.tlpTop.ColumnCount = 2
        Me.tlpTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTop.Controls.Add(Me.HeaderOrtsdetails, 0, 0)
        Me.tlpTop.Controls.Add(Me.HeaderOrt, 0, 0)
        Me.tlpTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpTop.Location = New System.Drawing.Point(0, 0)
        Me.tlpTop.Name = "tlpTop"
        Me.tlpTop.RowCount = 1
        Me.tlpTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 252.0!))
        Me.tlpTop.Size = New System.Drawing.Size(937, 252)
        Me.tlpTop.TabIndex = 0
        '
        'HeaderOrtsdetails
        '
        Me.HeaderOrtsdetails.AllowButtonSpecToolTips = True
        Me.HeaderOrtsdetails.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEmptyItem, Me.cmdAddItem, Me.cmdShowAllItems})
        Me.HeaderOrtsdetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderOrtsdetails.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderOrtsdetails.HeaderVisibleSecondary = False
        Me.HeaderOrtsdetails.Location = New System.Drawing.Point(471, 3)
        Me.HeaderOrtsdetails.Name = "HeaderOrtsdetails"
        '
        'HeaderOrtsdetails.Panel
        '
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.Zusatzmodule_Dokumentation)
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.Zusatzmodule_Details_Fledermaeuse)
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.Zusatzmodule_Journal)
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.Zusatzmodule_Biberrevieritems)
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.Zusatzmodule_Details_Biber)
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.Zusatzmodule_Details_Gewoelle)
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.GMapViewer)
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.Zusatzmodule_Details_Ort)
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.Zusatzmodule_Details_Grossvoegel)
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.Zusatzmodule_Details_Fische_Standard)
        Me.HeaderOrtsdetails.Size = New System.Drawing.Size(463, 246)
        Me.HeaderOrtsdetails.TabIndex = 3
        Me.HeaderOrtsdetails.ValuesPrimary.Heading = "Weitere Informationen"
        Me.HeaderOrtsdetails.ValuesPrimary.Image = Nothing
        '
        'cmdEmptyItem
        '
        Me.cmdEmptyItem.UniqueName = "962257211324416d8d90722e111fe3c0"
        '
        'cmdAddItem
        '
        Me.cmdAddItem.UniqueName = "717bf22ee4e34ce6a9d4f4a91b3990b7"
        '
        'cmdShowAllItems
        '
        Me.cmdShowAllItems.UniqueName = "4f463d17af1b4e98b32409e095924fe7"
        '
        'Zusatzmodule_Journal
        '
        Me.Zusatzmodule_Journal.AddChildOrte = False
        Me.Zusatzmodule_Journal.Application = Nothing
        Me.Zusatzmodule_Journal.GUID_Ort = ""
        Me.Zusatzmodule_Journal.Location = New System.Drawing.Point(371, 105)
        Me.Zusatzmodule_Journal.Name = "Zusatzmodule_Journal"
        Me.Zusatzmodule_Journal.Ort = Nothing
        Me.Zusatzmodule_Journal.Size = New System.Drawing.Size(49, 43)
        Me.Zusatzmodule_Journal.TabIndex = 9
        '
        'Zusatzmodule_Biberrevieritems
        '
        Me.Zusatzmodule_Biberrevieritems.Application = Nothing
        Me.Zusatzmodule_Biberrevieritems.GUID_Ort = ""
        Me.Zusatzmodule_Biberrevieritems.IsShowAllItems = False
        Me.Zusatzmodule_Biberrevieritems.Location = New System.Drawing.Point(334, 105)
        Me.Zusatzmodule_Biberrevieritems.Name = "Zusatzmodule_Biberrevieritems"
        Me.Zusatzmodule_Biberrevieritems.Ort = Nothing
        Me.Zusatzmodule_Biberrevieritems.Size = New System.Drawing.Size(31, 43)
        Me.Zusatzmodule_Biberrevieritems.TabIndex = 8
        '
        'Zusatzmodule_Details_Biber
        '
        Me.Zusatzmodule_Details_Biber.Application = Nothing
        Me.Zusatzmodule_Details_Biber.GUID_Ort = ""
        Me.Zusatzmodule_Details_Biber.Location = New System.Drawing.Point(325, 14)
        Me.Zusatzmodule_Details_Biber.Name = "Zusatzmodule_Details_Biber"
        Me.Zusatzmodule_Details_Biber.Ort = Nothing
        Me.Zusatzmodule_Details_Biber.Size = New System.Drawing.Size(106, 85)
        Me.Zusatzmodule_Details_Biber.TabIndex = 7
        '
        'Zusatzmodule_Details_Gewoelle
        '
        Me.Zusatzmodule_Details_Gewoelle.Application = Nothing
        Me.Zusatzmodule_Details_Gewoelle.GUID_Aufnahme = ""
        Me.Zusatzmodule_Details_Gewoelle.Location = New System.Drawing.Point(195, 102)
        Me.Zusatzmodule_Details_Gewoelle.Name = "Zusatzmodule_Details_Gewoelle"
        Me.Zusatzmodule_Details_Gewoelle.Size = New System.Drawing.Size(64, 46)
        Me.Zusatzmodule_Details_Gewoelle.TabIndex = 6
        '
        'GMapViewer
        '
        Me.GMapViewer.AllowNoBackgroundMap = True
        Me.GMapViewer.FundpunktName = ""
        Me.GMapViewer.IsShowButtonDrawPolygonFill = True
        Me.GMapViewer.IsShowButtonSelectItems = False
        Me.GMapViewer.IsShowButtonVectorVisible = True
        Me.GMapViewer.IsShowButtonZoomToFundpunkt = True
        Me.GMapViewer.IsShowButtonZoomToGeometries = True
        Me.GMapViewer.IsShowKachelgrenzen = False
        Me.GMapViewer.IsShowNoMapImage = True
        Me.GMapViewer.IsShowRaster = False
        Me.GMapViewer.IsShowToolTips = False
        Me.GMapViewer.Location = New System.Drawing.Point(124, 105)
        Me.GMapViewer.MapFunction = NORNERIO.Standard.GIS.GMapViewer.eMapFunction.MapClick
        Me.GMapViewer.Name = "GMapViewer"
        Me.GMapViewer.Size = New System.Drawing.Size(65, 61)
        Me.GMapViewer.StatusBarVisible = False
        Me.GMapViewer.TabIndex = 4
        Me.GMapViewer.ToolBarVisible = True
        '
        'Zusatzmodule_Details_Ort
        '
        Me.Zusatzmodule_Details_Ort.Application = Nothing
        Me.Zusatzmodule_Details_Ort.AutoScroll = True
        Me.Zusatzmodule_Details_Ort.AutoScrollMinSize = New System.Drawing.Size(0, 205)
        Me.Zusatzmodule_Details_Ort.GUID_Ort = ""
        Me.Zusatzmodule_Details_Ort.Location = New System.Drawing.Point(10, 14)
        Me.Zusatzmodule_Details_Ort.Name = "Zusatzmodule_Details_Ort"
        Me.Zusatzmodule_Details_Ort.Ort = Nothing
        Me.Zusatzmodule_Details_Ort.Size = New System.Drawing.Size(108, 124)
        Me.Zusatzmodule_Details_Ort.TabIndex = 3
        '
        'Zusatzmodule_Details_Grossvoegel
        '
        Me.Zusatzmodule_Details_Grossvoegel.Application = Nothing
        Me.Zusatzmodule_Details_Grossvoegel.GUID_Ort = ""
        Me.Zusatzmodule_Details_Grossvoegel.Location = New System.Drawing.Point(233, 14)
        Me.Zusatzmodule_Details_Grossvoegel.Name = "Zusatzmodule_Details_Grossvoegel"
        Me.Zusatzmodule_Details_Grossvoegel.Ort = Nothing
        Me.Zusatzmodule_Details_Grossvoegel.Size = New System.Drawing.Size(86, 82)
        Me.Zusatzmodule_Details_Grossvoegel.TabIndex = 2
        '
        'Zusatzmodule_Details_Fische_Standard
        '
        Me.Zusatzmodule_Details_Fische_Standard.Application = Nothing
        Me.Zusatzmodule_Details_Fische_Standard.GUID_Ort = ""
        Me.Zusatzmodule_Details_Fische_Standard.Location = New System.Drawing.Point(124, 10)
        Me.Zusatzmodule_Details_Fische_Standard.Name = "Zusatzmodule_Details_Fische_Standard"
        Me.Zusatzmodule_Details_Fische_Standard.Ort = Nothing
        Me.Zusatzmodule_Details_Fische_Standard.Size = New System.Drawing.Size(103, 89)
        Me.Zusatzmodule_Details_Fische_Standard.TabIndex = 1
        '
        'HeaderOrt
        '
        Me.HeaderOrt.AllowButtonSpecToolTips = True
        Me.HeaderOrt.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdAufnahmeAdd, Me.cmdAufnahmeSearch, Me.cmdOrtSearch, Me.cmdOrtEdit, Me.cmdOrtShowMap, Me.cmdSaveData, Me.cmdGotoParent})
        Me.HeaderOrt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderOrt.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderOrt.HeaderVisibleSecondary = False
        Me.HeaderOrt.Location = New System.Drawing.Point(3, 3)
        Me.HeaderOrt.Name = "HeaderOrt"
        '
        'HeaderOrt.Panel
        '
        Me.HeaderOrt.Panel.Controls.Add(Me.Zusatzmodule_Daten_Gewoelle)
        Me.HeaderOrt.Panel.Controls.Add(Zusatzmodule_Daten_Großvoegel)
        Me.HeaderOrt.Panel.Controls.Add(Me.Zusatzmodule_Daten_Fische_Standard)
        Me.HeaderOrt.Panel.Controls.Add(Me.Zusatzmodule_Daten)
        Me.HeaderOrt.Size = New System.Drawing.Size(462, 246)
        Me.HeaderOrt.TabIndex = 0
        Me.HeaderOrt.ValuesPrimary.Heading = "Ortsangaben"
        Me.HeaderOrt.ValuesPrimary.Image = Nothing
        '
        'cmdAufnahmeAdd
        '
        Me.cmdAufnahmeAdd.ToolTipTitle = "Neue Aufnahme"
        Me.cmdAufnahmeAdd.UniqueName = "23DFD75D90C647F1CF9307029FF34AF2"
        '
        'cmdAufnahmeSearch
        '
        Me.cmdAufnahmeSearch.ToolTipTitle = "Aufnahme suchen"
        Me.cmdAufnahmeSearch.UniqueName = "2176CAED53864F8597902160892D16CF"
        '
        'cmdOrtSearch
        '
        Me.cmdOrtSearch.ToolTipTitle = "Ort suchen"
        Me.cmdOrtSearch.UniqueName = "A077BBBC11384519B589A72DC775BB3C"
        '
        'cmdOrtEdit
        '
        Me.cmdOrtEdit.ToolTipTitle = "Ort bearbeiten"
        Me.cmdOrtEdit.UniqueName = "2256FFF76F4D4535959029BFDF769060"
        '
        'cmdOrtShowMap
        '
        Me.cmdOrtShowMap.ToolTipTitle = "Ort in Karte anzeigen"
        Me.cmdOrtShowMap.UniqueName = "EA348CA3F814437006840F32BCE27756"
        '
        'cmdSaveData
        '
        Me.cmdSaveData.ToolTipTitle = "Daten speichern"
        Me.cmdSaveData.UniqueName = "06BF18B21CAF44D766B11EA00F92C5EE"
        '
        'cmdGotoParent
        '
        Me.cmdGotoParent.ToolTipTitle = "Zu übergeordnetem Ort wechseln"
        Me.cmdGotoParent.UniqueName = "3714BD56225143791A8EFE8195020332"
        '
        'Zusatzmodule_Daten_Gewoelle
        '
        Me.Zusatzmodule_Daten_Gewoelle.Application = Nothing
        Me.Zusatzmodule_Daten_Gewoelle.Aufnahme = Nothing
        Me.Zusatzmodule_Daten_Gewoelle.AutoScroll = True
        Me.Zusatzmodule_Daten_Gewoelle.AutoScrollMinSize = New System.Drawing.Size(0, 250)
        Me.Zusatzmodule_Daten_Gewoelle.GUID_Aufnahme = ""
        Me.Zusatzmodule_Daten_Gewoelle.IsWriteProtected = False
        Me.Zusatzmodule_Daten_Gewoelle.Location = New System.Drawing.Point(334, 14)
        Me.Zusatzmodule_Daten_Gewoelle.Name = "Zusatzmodule_Daten_Gewoelle"
        Me.Zusatzmodule_Daten_Gewoelle.Size = New System.Drawing.Size(108, 124)
        Me.Zusatzmodule_Daten_Gewoelle.TabIndex = 3
        '
        'Zusatzmodule_Daten_Großvoegel
        '
        Zusatzmodule_Daten_Großvoegel.Application = Nothing
        Zusatzmodule_Daten_Großvoegel.AutoScroll = True
        Zusatzmodule_Daten_Großvoegel.AutoScrollMinSize = New System.Drawing.Size(0, 180)
        Zusatzmodule_Daten_Großvoegel.GUID_Ort = ""
        Zusatzmodule_Daten_Großvoegel.Location = New System.Drawing.Point(224, 14)
        Zusatzmodule_Daten_Großvoegel.Name = "Zusatzmodule_Daten_Großvoegel"
        Zusatzmodule_Daten_Großvoegel.Ort = Nothing
        Zusatzmodule_Daten_Großvoegel.Size = New System.Drawing.Size(104, 152)
        Zusatzmodule_Daten_Großvoegel.TabIndex = 2
        '
        'Zusatzmodule_Daten_Fische_Standard
        '
        Me.Zusatzmodule_Daten_Fische_Standard.Application = Nothing
        Me.Zusatzmodule_Daten_Fische_Standard.AutoScroll = True
        Me.Zusatzmodule_Daten_Fische_Standard.AutoScrollMinSize = New System.Drawing.Size(0, 225)
        Me.Zusatzmodule_Daten_Fische_Standard.GUID_Ort = ""
        Me.Zusatzmodule_Daten_Fische_Standard.Location = New System.Drawing.Point(110, 14)
        Me.Zusatzmodule_Daten_Fische_Standard.Name = "Zusatzmodule_Daten_Fische_Standard"
        Me.Zusatzmodule_Daten_Fische_Standard.Ort = Nothing
        Me.Zusatzmodule_Daten_Fische_Standard.Size = New System.Drawing.Size(108, 167)
        Me.Zusatzmodule_Daten_Fische_Standard.TabIndex = 1
        '
        'Zusatzmodule_Daten
        '
        Me.Zusatzmodule_Daten.AddInType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Unbekannt
        Me.Zusatzmodule_Daten.Application = Nothing
        Me.Zusatzmodule_Daten.AutoScroll = True
        Me.Zusatzmodule_Daten.AutoScrollMinSize = New System.Drawing.Size(0, 250)
        Me.Zusatzmodule_Daten.GUID_Ort = ""
        Me.Zusatzmodule_Daten.Location = New System.Drawing.Point(10, 11)
        Me.Zusatzmodule_Daten.Name = "Zusatzmodule_Daten"
        Me.Zusatzmodule_Daten.Ort = Nothing
        Me.Zusatzmodule_Daten.Size = New System.Drawing.Size(84, 170)
        Me.Zusatzmodule_Daten.TabIndex = 0
        '
        'PanelGrid
        '
        Me.PanelGrid.Controls.Add(Me.HeaderBeobachtungen)
        Me.PanelGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGrid.Location = New System.Drawing.Point(0, 0)
        Me.PanelGrid.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.PanelGrid.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelGrid.Size = New System.Drawing.Size(937, 235)
        Me.PanelGrid.TabIndex = 5
        '
        'HeaderBeobachtungen
        '
        Me.HeaderBeobachtungen.AllowButtonSpecToolTips = True
        Me.HeaderBeobachtungen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdBeobachtungAdd, Me.cmdBeobachtungAddNegativ, Me.cmdBeobachtungAddNichtKartiert, Me.cmdColumnSelector, Me.cmdShowFilterBar, Me.cmdRefreshList})
        Me.HeaderBeobachtungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderBeobachtungen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderBeobachtungen.HeaderVisibleSecondary = False
        Me.HeaderBeobachtungen.Location = New System.Drawing.Point(3, 0)
        Me.HeaderBeobachtungen.Name = "HeaderBeobachtungen"
        '
        'HeaderBeobachtungen.Panel
        '
        Me.HeaderBeobachtungen.Panel.Controls.Add(Me.GridGroupingControl)
        Me.HeaderBeobachtungen.Size = New System.Drawing.Size(931, 235)
        Me.HeaderBeobachtungen.TabIndex = 1
        Me.HeaderBeobachtungen.ValuesPrimary.Heading = "Beobachtungen am Fundort"
        Me.HeaderBeobachtungen.ValuesPrimary.Image = Nothing
        Me.HeaderBeobachtungen.ValuesSecondary.Heading = ""
        '
        'cmdBeobachtungAdd
        '
        Me.cmdBeobachtungAdd.ToolTipTitle = "Neue Beobachtung erfassen"
        Me.cmdBeobachtungAdd.UniqueName = "B8EF12FB2C144C04DDABD43CE6E84A52"
        '
        'cmdBeobachtungAddNegativ
        '
        Me.cmdBeobachtungAddNegativ.UniqueName = "E25D7BB5E47145407B8F808B6C5DED20"
        '
        'cmdBeobachtungAddNichtKartiert
        '
        Me.cmdBeobachtungAddNichtKartiert.UniqueName = "270897BC429841E333B2D21CC39C0D2D"
        '
        'cmdColumnSelector
        '
        Me.cmdColumnSelector.ToolTipTitle = "Spaltenkonfiguration"
        Me.cmdColumnSelector.UniqueName = "8CC3094627F54EA9DB97F485FEE98A9A"
        '
        'cmdShowFilterBar
        '
        Me.cmdShowFilterBar.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
        Me.cmdShowFilterBar.ToolTipTitle = "Filterzeile anzeigen"
        Me.cmdShowFilterBar.UniqueName = "e8316f18f28343d6a67aa6b81a18922b"
        '
        'cmdRefreshList
        '
        Me.cmdRefreshList.ToolTipTitle = "Liste neu laden"
        Me.cmdRefreshList.UniqueName = "3CA1CBC3B41B45CE3391BEA34DA648C2"
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AllowDropDBFFiles = False
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = False
        Me.GridGroupingControl.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingControl.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControl.ColumnMinWidth = 100
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControl.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = False
        Me.GridGroupingControl.IsSetColumnsCaptions = True
        Me.GridGroupingControl.IsSetColumnsPosition = True
        Me.GridGroupingControl.IsSetColumnsWidth = True
        Me.GridGroupingControl.IsSetVisibleColumns = True
        Me.GridGroupingControl.IsShowFilterBar = False
        Me.GridGroupingControl.IsToolTipVisible = True
        Me.GridGroupingControl.IsUseAlternatingRowColor = True
        Me.GridGroupingControl.IsUseAutoColumnWidths = False
        Me.GridGroupingControl.IsUseGridLines = False
        Me.GridGroupingControl.IsUseInternColumnRemove = False
        Me.GridGroupingControl.IsUseInternColumnSelection = False
        Me.GridGroupingControl.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.ShowCurrentCellBorderBehavior = CType(4, Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder)
        Me.GridGroupingControl.Size = New System.Drawing.Size(929, 212)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 0
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.TopRowIndex = 2
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl.VersionInfo = "1.0.5.887"
        '
        'ButtonSpecHeaderGroup1
        '
        Me.ButtonSpecHeaderGroup1.ToolTipBody = "Ort suchen"
        Me.ButtonSpecHeaderGroup1.UniqueName = "FA9F2BF30C104CF48D96DB5477452BF6"
        '
        'ButtonSpecHeaderGroup2
        '
        Me.ButtonSpecHeaderGroup2.UniqueName = "962257211324416d8d90722e111fe3c0"
        '
        'Zusatzmodule_Details_Fledermaeuse
        '
        Me.Zusatzmodule_Details_Fledermaeuse.Application = Nothing
        Me.Zusatzmodule_Details_Fledermaeuse.GUID_Ort = ""
        Me.Zusatzmodule_Details_Fledermaeuse.Location = New System.Drawing.Point(265, 101)
        Me.Zusatzmodule_Details_Fledermaeuse.Name = "Zusatzmodule_Details_Fledermaeuse"
        Me.Zusatzmodule_Details_Fledermaeuse.Ort = Nothing
        Me.Zusatzmodule_Details_Fledermaeuse.Size = New System.Drawing.Size(74, 65)
        Me.Zusatzmodule_Details_Fledermaeuse.TabIndex = 10
        '
        'Zusatzmodule_Dokumentation
        '
        Me.Zusatzmodule_Dokumentation.Application = Nothing
        Me.Zusatzmodule_Dokumentation.GUID_Ort = ""
        Me.Zusatzmodule_Dokumentation.Location = New System.Drawing.Point(345, 105)
        Me.Zusatzmodule_Dokumentation.Name = "Zusatzmodule_Dokumentation"
        Me.Zusatzmodule_Dokumentation.Ort = Nothing
        Me.Zusatzmodule_Dokumentation.Size = New System.Drawing.Size(80, 76)
        Me.Zusatzmodule_Dokumentation.TabIndex = 11
        '
        'Zusatzmodule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel)
        Me.Name = "Zusatzmodule"
        Me.Size = New System.Drawing.Size(937, 492)
        Me.Panel.ResumeLayout(False)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.tlpTop.ResumeLayout(False)
        CType(Me.HeaderOrtsdetails.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderOrtsdetails.Panel.ResumeLayout(False)
        CType(Me.HeaderOrtsdetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderOrtsdetails.ResumeLayout(False)
        CType(Me.HeaderOrt.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderOrt.Panel.ResumeLayout(False)
        CType(Me.HeaderOrt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderOrt.ResumeLayout(False)
        CType(Me.PanelGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGrid.ResumeLayout(False)
        CType(Me.HeaderBeobachtungen.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderBeobachtungen.Panel.ResumeLayout(False)
        CType(Me.HeaderBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderBeobachtungen.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
