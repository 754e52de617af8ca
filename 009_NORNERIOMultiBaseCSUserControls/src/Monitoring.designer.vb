Partial Class Monitoring
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Monitoring))
        Me.tlpTop = New System.Windows.Forms.TableLayoutPanel()
        Me.HeaderOrtsdetails = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEmpty = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdFiles_Add = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdFiles_Select = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdFiles_ZipFiles = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdDetailModus = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdAddInType = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.Monitoring_Wolf_Anzahl = New NORNERIO.MultiBaseCS.UserControls.Monitoring_Wolf_Anzahl()
        Me.panGeographicData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridViewGeographicData = New System.Windows.Forms.DataGridView()
        Me.FileViewer = New NORNERIO.MultiBaseCS.UserControls.FileViewer()
        Me.Monitoring_Wolf_Genetik = New NORNERIO.MultiBaseCS.UserControls.Monitoring_Wolf_Genetik()
        Me.GMapViewer = New NORNERIO.MultiBaseCS.BaseClasses.GMapViewer()
        Me.HeaderAllgemein = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdRasterAssi = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdCoordsCode = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdSearchOrt = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdShowInMap = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdGotoEinzeldatensatz = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdAllgemeinMenu = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.Monitoring_Fischotter_Allgemein = New NORNERIO.MultiBaseCS.UserControls.Monitoring_Fischotter_Allgemein()
        Me.Monitoring_Wolf_Allgemein = New NORNERIO.MultiBaseCS.UserControls.Monitoring_Wolf_Allgemein()
        Me.panData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderGroupDaten = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdReload = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdSaveData = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdParameterInfos = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.SplitterDataGrid = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.DataGridMonitoring = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.DataGridMonitoringExtended = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.HeaderExtended = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.panDetails = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.InfoLabelBar = New NORNERIO.Standard.Controls.InfoLabelBar()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.tlpTop.SuspendLayout()
        CType(Me.HeaderOrtsdetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderOrtsdetails.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderOrtsdetails.Panel.SuspendLayout()
        Me.HeaderOrtsdetails.SuspendLayout()
        CType(Me.panGeographicData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panGeographicData.SuspendLayout()
        CType(Me.GridViewGeographicData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderAllgemein, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderAllgemein.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderAllgemein.Panel.SuspendLayout()
        Me.HeaderAllgemein.SuspendLayout()
        CType(Me.panData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        CType(Me.HeaderGroupDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderGroupDaten.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroupDaten.Panel.SuspendLayout()
        Me.HeaderGroupDaten.SuspendLayout()
        CType(Me.SplitterDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterDataGrid.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterDataGrid.Panel1.SuspendLayout()
        CType(Me.SplitterDataGrid.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterDataGrid.Panel2.SuspendLayout()
        Me.SplitterDataGrid.SuspendLayout()
        CType(Me.DataGridMonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridMonitoringExtended, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDetails.SuspendLayout()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpTop
        '
        Me.tlpTop.ColumnCount = 2
        Me.tlpTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTop.Controls.Add(Me.HeaderOrtsdetails, 0, 0)
        Me.tlpTop.Controls.Add(Me.HeaderAllgemein, 0, 0)
        Me.tlpTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpTop.Location = New System.Drawing.Point(0, 0)
        Me.tlpTop.Name = "tlpTop"
        Me.tlpTop.RowCount = 1
        Me.tlpTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 360.0!))
        Me.tlpTop.Size = New System.Drawing.Size(1129, 360)
        Me.tlpTop.TabIndex = 1
        '
        'HeaderOrtsdetails
        '
        Me.HeaderOrtsdetails.AllowButtonSpecToolTips = True
        Me.HeaderOrtsdetails.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEmpty, Me.cmdFiles_Add, Me.cmdFiles_Select, Me.cmdFiles_ZipFiles, Me.cmdDetailModus, Me.cmdAddInType})
        Me.HeaderOrtsdetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderOrtsdetails.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderOrtsdetails.HeaderVisibleSecondary = False
        Me.HeaderOrtsdetails.Location = New System.Drawing.Point(567, 3)
        Me.HeaderOrtsdetails.Name = "HeaderOrtsdetails"
        '
        'HeaderOrtsdetails.Panel
        '
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.Monitoring_Wolf_Anzahl)
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.panGeographicData)
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.FileViewer)
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.Monitoring_Wolf_Genetik)
        Me.HeaderOrtsdetails.Panel.Controls.Add(Me.GMapViewer)
        Me.HeaderOrtsdetails.Size = New System.Drawing.Size(559, 354)
        Me.HeaderOrtsdetails.TabIndex = 4
        Me.HeaderOrtsdetails.ValuesPrimary.Heading = "Weitere Informationen"
        Me.HeaderOrtsdetails.ValuesPrimary.Image = Nothing
        '
        'cmdEmpty
        '
        Me.cmdEmpty.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdEmpty.UniqueName = "5F2B04281EC846CBD3B02A20C92E49B3"
        '
        'cmdFiles_Add
        '
        Me.cmdFiles_Add.ToolTipTitle = "Neue Datei hinzufügen"
        Me.cmdFiles_Add.UniqueName = "2AE6E46C384D4665978E70CB00E88A01"
        '
        'cmdFiles_Select
        '
        Me.cmdFiles_Select.ToolTipTitle = "Vorhandene Datei zuordnen"
        Me.cmdFiles_Select.UniqueName = "AE7417F04D4A4693C28F8340C2E1C336"
        '
        'cmdFiles_ZipFiles
        '
        Me.cmdFiles_ZipFiles.ToolTipTitle = "Dateien exportieren"
        Me.cmdFiles_ZipFiles.UniqueName = "69B62692EC9F44A22DB162C035856D61"
        '
        'cmdDetailModus
        '
        Me.cmdDetailModus.ToolTipTitle = "Anzeigemodus auswählen"
        Me.cmdDetailModus.UniqueName = "7818C24368F8423C9DB5E3BC417E1489"
        '
        'cmdAddInType
        '
        Me.cmdAddInType.ToolTipBody = "Erweiterung auswählen"
        Me.cmdAddInType.UniqueName = "72645054CC3944A0FBA13D94C6DCA859"
        '
        'Monitoring_Wolf_Anzahl
        '
        Me.Monitoring_Wolf_Anzahl.Application = Nothing
        Me.Monitoring_Wolf_Anzahl.Beobachtung = Nothing
        Me.Monitoring_Wolf_Anzahl.CanEdit = False
        Me.Monitoring_Wolf_Anzahl.Location = New System.Drawing.Point(428, 32)
        Me.Monitoring_Wolf_Anzahl.Name = "Monitoring_Wolf_Anzahl"
        Me.Monitoring_Wolf_Anzahl.Size = New System.Drawing.Size(86, 94)
        Me.Monitoring_Wolf_Anzahl.TabIndex = 9
        '
        'panGeographicData
        '
        Me.panGeographicData.Controls.Add(Me.GridViewGeographicData)
        Me.panGeographicData.Location = New System.Drawing.Point(15, 171)
        Me.panGeographicData.Name = "panGeographicData"
        Me.panGeographicData.Padding = New System.Windows.Forms.Padding(10)
        Me.panGeographicData.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panGeographicData.Size = New System.Drawing.Size(194, 146)
        Me.panGeographicData.TabIndex = 8
        '
        'GridViewGeographicData
        '
        Me.GridViewGeographicData.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.GridViewGeographicData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridViewGeographicData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridViewGeographicData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridViewGeographicData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.GridViewGeographicData.Location = New System.Drawing.Point(10, 10)
        Me.GridViewGeographicData.MultiSelect = False
        Me.GridViewGeographicData.Name = "GridViewGeographicData"
        Me.GridViewGeographicData.ReadOnly = True
        Me.GridViewGeographicData.RowTemplate.Height = 17
        Me.GridViewGeographicData.Size = New System.Drawing.Size(174, 126)
        Me.GridViewGeographicData.TabIndex = 7
        Me.GridViewGeographicData.TabStop = False
        '
        'FileViewer
        '
        Me.FileViewer.AllowDrop = True
        Me.FileViewer.Application = Nothing
        Me.FileViewer.CanEdit = True
        Me.FileViewer.DisplayMode = NORNERIO.MultiBaseCS.UserControls.FileViewer.eDisplayMode.ImagesAndFiles
        Me.FileViewer.HeaderText = "Bilder und Dokumente"
        Me.FileViewer.IsShowHeader = False
        Me.FileViewer.Location = New System.Drawing.Point(215, 171)
        Me.FileViewer.Name = "FileViewer"
        Me.FileViewer.Size = New System.Drawing.Size(207, 146)
        Me.FileViewer.TabIndex = 6
        '
        'Monitoring_Wolf_Genetik
        '
        Me.Monitoring_Wolf_Genetik.Application = Nothing
        Me.Monitoring_Wolf_Genetik.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Monitoring_Wolf_Genetik.CanEdit = False
        Me.Monitoring_Wolf_Genetik.GUID_Daten = ""
        Me.Monitoring_Wolf_Genetik.Location = New System.Drawing.Point(215, 14)
        Me.Monitoring_Wolf_Genetik.Name = "Monitoring_Wolf_Genetik"
        Me.Monitoring_Wolf_Genetik.Padding = New System.Windows.Forms.Padding(6)
        Me.Monitoring_Wolf_Genetik.Size = New System.Drawing.Size(207, 130)
        Me.Monitoring_Wolf_Genetik.TabIndex = 5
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
        Me.GMapViewer.Location = New System.Drawing.Point(15, 10)
        Me.GMapViewer.MapFunction = NORNERIO.Standard.GIS.GMapViewer.eMapFunction.Pan
        Me.GMapViewer.Name = "GMapViewer"
        Me.GMapViewer.Size = New System.Drawing.Size(194, 134)
        Me.GMapViewer.StatusBarVisible = False
        Me.GMapViewer.TabIndex = 4
        Me.GMapViewer.ToolBarVisible = True
        '
        'HeaderAllgemein
        '
        Me.HeaderAllgemein.AllowButtonSpecToolTips = True
        Me.HeaderAllgemein.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdRasterAssi, Me.cmdCoordsCode, Me.cmdSearchOrt, Me.cmdShowInMap, Me.cmdGotoEinzeldatensatz, Me.cmdAllgemeinMenu})
        Me.HeaderAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderAllgemein.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderAllgemein.HeaderVisibleSecondary = False
        Me.HeaderAllgemein.Location = New System.Drawing.Point(3, 3)
        Me.HeaderAllgemein.Name = "HeaderAllgemein"
        '
        'HeaderAllgemein.Panel
        '
        Me.HeaderAllgemein.Panel.Controls.Add(Me.Monitoring_Fischotter_Allgemein)
        Me.HeaderAllgemein.Panel.Controls.Add(Me.Monitoring_Wolf_Allgemein)
        Me.HeaderAllgemein.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.HeaderAllgemein.Size = New System.Drawing.Size(558, 354)
        Me.HeaderAllgemein.TabIndex = 0
        Me.HeaderAllgemein.ValuesPrimary.Heading = "Allgemeine Angaben"
        Me.HeaderAllgemein.ValuesPrimary.Image = Nothing
        '
        'cmdRasterAssi
        '
        Me.cmdRasterAssi.ToolTipBody = "Raster- und Koordinatenassistent öffnen"
        Me.cmdRasterAssi.UniqueName = "1CEB6332BD2149DF379330D606B4DCDC"
        '
        'cmdCoordsCode
        '
        Me.cmdCoordsCode.ToolTipTitle = "Koordinate aus Code übernehmen"
        Me.cmdCoordsCode.UniqueName = "8085db6d44744ece8611d1e4757aa426"
        '
        'cmdSearchOrt
        '
        Me.cmdSearchOrt.ToolTipBody = "Ort suchen"
        Me.cmdSearchOrt.UniqueName = "0407FE9E22A5459800B843247B9DC1E7"
        '
        'cmdShowInMap
        '
        Me.cmdShowInMap.ToolTipBody = "Öffnet die Kartenanzeige"
        Me.cmdShowInMap.UniqueName = "E3D0EF4080D3441D81814CA81BD2CB99"
        '
        'cmdGotoEinzeldatensatz
        '
        Me.cmdGotoEinzeldatensatz.ToolTipBody = "Zum Einzeldatensatz wechseln"
        Me.cmdGotoEinzeldatensatz.UniqueName = "42CD6CC0C2E24BAFE396B7CE7F2111BD"
        '
        'cmdAllgemeinMenu
        '
        Me.cmdAllgemeinMenu.ToolTipBody = "Weitere Funktionen"
        Me.cmdAllgemeinMenu.UniqueName = "D32FCE8994534C500EBE3F7EBF2760CC"
        '
        'Monitoring_Fischotter_Allgemein
        '
        Me.Monitoring_Fischotter_Allgemein.Application = Nothing
        Me.Monitoring_Fischotter_Allgemein.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Monitoring_Fischotter_Allgemein.Location = New System.Drawing.Point(291, 14)
        Me.Monitoring_Fischotter_Allgemein.Name = "Monitoring_Fischotter_Allgemein"
        Me.Monitoring_Fischotter_Allgemein.Size = New System.Drawing.Size(252, 191)
        Me.Monitoring_Fischotter_Allgemein.TabIndex = 40
        '
        'Monitoring_Wolf_Allgemein
        '
        Me.Monitoring_Wolf_Allgemein.Application = Nothing
        Me.Monitoring_Wolf_Allgemein.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Monitoring_Wolf_Allgemein.Location = New System.Drawing.Point(13, 14)
        Me.Monitoring_Wolf_Allgemein.Name = "Monitoring_Wolf_Allgemein"
        Me.Monitoring_Wolf_Allgemein.Size = New System.Drawing.Size(258, 177)
        Me.Monitoring_Wolf_Allgemein.TabIndex = 39
        '
        'panData
        '
        Me.panData.Controls.Add(Me.HeaderGroupDaten)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Padding = New System.Windows.Forms.Padding(3)
        Me.panData.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panData.Size = New System.Drawing.Size(1129, 161)
        Me.panData.TabIndex = 31
        '
        'HeaderGroupDaten
        '
        Me.HeaderGroupDaten.AllowButtonSpecToolTips = True
        Me.HeaderGroupDaten.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdReload, Me.cmdSaveData, Me.cmdParameterInfos})
        Me.HeaderGroupDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderGroupDaten.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderGroupDaten.Location = New System.Drawing.Point(3, 3)
        Me.HeaderGroupDaten.Name = "HeaderGroupDaten"
        '
        'HeaderGroupDaten.Panel
        '
        Me.HeaderGroupDaten.Panel.Controls.Add(Me.SplitterDataGrid)
        Me.HeaderGroupDaten.Size = New System.Drawing.Size(1123, 155)
        Me.HeaderGroupDaten.TabIndex = 0
        Me.HeaderGroupDaten.ValuesPrimary.Heading = "Monitoring-Daten"
        Me.HeaderGroupDaten.ValuesPrimary.Image = Nothing
        '
        'cmdReload
        '
        Me.cmdReload.ToolTipTitle = "Änderungen zurücksetzen"
        Me.cmdReload.UniqueName = "913CCFE1F94D453C30B01D60AB6C2C27"
        '
        'cmdSaveData
        '
        Me.cmdSaveData.ToolTipTitle = "Daten speichern"
        Me.cmdSaveData.UniqueName = "32D60826CE5E499FC88170E75B8ED7B8"
        '
        'cmdParameterInfos
        '
        Me.cmdParameterInfos.ToolTipTitle = "Parameterinformationen anzeigen"
        Me.cmdParameterInfos.UniqueName = "D304C523FCB44789F8B520BC656944E4"
        '
        'SplitterDataGrid
        '
        Me.SplitterDataGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterDataGrid.Location = New System.Drawing.Point(0, 0)
        Me.SplitterDataGrid.Name = "SplitterDataGrid"
        Me.SplitterDataGrid.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterDataGrid.Panel1
        '
        Me.SplitterDataGrid.Panel1.Controls.Add(Me.DataGridMonitoring)
        '
        'SplitterDataGrid.Panel2
        '
        Me.SplitterDataGrid.Panel2.Controls.Add(Me.DataGridMonitoringExtended)
        Me.SplitterDataGrid.Panel2.Controls.Add(Me.HeaderExtended)
        Me.SplitterDataGrid.Size = New System.Drawing.Size(1121, 111)
        Me.SplitterDataGrid.SplitterDistance = 57
        Me.SplitterDataGrid.TabIndex = 3
        '
        'DataGridMonitoring
        '
        Me.DataGridMonitoring.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridMonitoring.GridStyles.Style = CType(5, ComponentFactory.Krypton.Toolkit.DataGridViewStyle)
        Me.DataGridMonitoring.GridStyles.StyleBackground = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.DataGridMonitoring.Location = New System.Drawing.Point(0, 0)
        Me.DataGridMonitoring.Name = "DataGridMonitoring"
        Me.DataGridMonitoring.RowTemplate.Height = 24
        Me.DataGridMonitoring.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.DataGridMonitoring.Size = New System.Drawing.Size(1121, 57)
        Me.DataGridMonitoring.TabIndex = 1
        '
        'DataGridMonitoringExtended
        '
        Me.DataGridMonitoringExtended.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridMonitoringExtended.GridStyles.Style = CType(5, ComponentFactory.Krypton.Toolkit.DataGridViewStyle)
        Me.DataGridMonitoringExtended.GridStyles.StyleBackground = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.DataGridMonitoringExtended.Location = New System.Drawing.Point(0, 22)
        Me.DataGridMonitoringExtended.Name = "DataGridMonitoringExtended"
        Me.DataGridMonitoringExtended.RowTemplate.Height = 24
        Me.DataGridMonitoringExtended.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.DataGridMonitoringExtended.Size = New System.Drawing.Size(1121, 27)
        Me.DataGridMonitoringExtended.TabIndex = 2
        '
        'HeaderExtended
        '
        Me.HeaderExtended.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderExtended.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderExtended.Location = New System.Drawing.Point(0, 0)
        Me.HeaderExtended.Name = "HeaderExtended"
        Me.HeaderExtended.Size = New System.Drawing.Size(1121, 22)
        Me.HeaderExtended.TabIndex = 3
        Me.HeaderExtended.Values.Description = ""
        Me.HeaderExtended.Values.Heading = "KryptonHeader1"
        Me.HeaderExtended.Values.Image = Nothing
        '
        'panDetails
        '
        Me.panDetails.Controls.Add(Me.InfoLabelBar)
        Me.panDetails.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panDetails.Location = New System.Drawing.Point(0, 161)
        Me.panDetails.Name = "panDetails"
        Me.panDetails.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panDetails.Size = New System.Drawing.Size(1129, 109)
        Me.panDetails.TabIndex = 32
        '
        'InfoLabelBar
        '
        Me.InfoLabelBar.BackColor = System.Drawing.Color.White
        Me.InfoLabelBar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.InfoLabelBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoLabelBar.Image = CType(resources.GetObject("InfoLabelBar.Image"), System.Drawing.Image)
        Me.InfoLabelBar.InfoText = " "
        Me.InfoLabelBar.Location = New System.Drawing.Point(0, 0)
        Me.InfoLabelBar.MinimumSize = New System.Drawing.Size(0, 110)
        Me.InfoLabelBar.Name = "InfoLabelBar"
        Me.InfoLabelBar.PanelBackStyle = CType(41, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.InfoLabelBar.Size = New System.Drawing.Size(1129, 110)
        Me.InfoLabelBar.TabIndex = 0
        Me.InfoLabelBar.Title = ""
        Me.InfoLabelBar.TitleDescription = "                                                                                                                                             "
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitterMain.IsSplitterFixed = True
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        Me.SplitterMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.tlpTop)
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.panData)
        Me.SplitterMain.Panel2.Controls.Add(Me.panDetails)
        Me.SplitterMain.Size = New System.Drawing.Size(1129, 630)
        Me.SplitterMain.SplitterDistance = 360
        Me.SplitterMain.SplitterWidth = 0
        Me.SplitterMain.TabIndex = 1
        '
        'Monitoring
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.SplitterMain)
        Me.Name = "Monitoring"
        Me.Size = New System.Drawing.Size(1129, 630)
        Me.tlpTop.ResumeLayout(False)
        CType(Me.HeaderOrtsdetails.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderOrtsdetails.Panel.ResumeLayout(False)
        CType(Me.HeaderOrtsdetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderOrtsdetails.ResumeLayout(False)
        CType(Me.panGeographicData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panGeographicData.ResumeLayout(False)
        CType(Me.GridViewGeographicData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeaderAllgemein.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderAllgemein.Panel.ResumeLayout(False)
        CType(Me.HeaderAllgemein, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderAllgemein.ResumeLayout(False)
        CType(Me.panData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        CType(Me.HeaderGroupDaten.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupDaten.Panel.ResumeLayout(False)
        CType(Me.HeaderGroupDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupDaten.ResumeLayout(False)
        CType(Me.SplitterDataGrid.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterDataGrid.Panel1.ResumeLayout(False)
        CType(Me.SplitterDataGrid.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterDataGrid.Panel2.ResumeLayout(False)
        Me.SplitterDataGrid.Panel2.PerformLayout()
        CType(Me.SplitterDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterDataGrid.ResumeLayout(False)
        CType(Me.DataGridMonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridMonitoringExtended, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDetails.ResumeLayout(False)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
