Partial Class Map_Control
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Komponenten-Designer erforderlich.
    'Das Bearbeiten ist mit dem Komponenten-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Map_Control))
        Me.Map_Identify = New NORNERIO.Standard.DesktopGIS.Map_Identify()
        Me.TabControlLegende = New System.Windows.Forms.TabControl()
        Me.TabPageLegende = New System.Windows.Forms.TabPage()
        Me.Legend = New DotSpatial.Controls.Legend()
        Me.SpatialStatusStrip = New DotSpatial.Controls.SpatialStatusStrip()
        Me.TabPageTools = New System.Windows.Forms.TabPage()
        Me.SplitterLegende = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.SplitterIdentify = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.Map_Measure = New NORNERIO.Standard.DesktopGIS.Map_Measure()
        Me.SplitterDataTable = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.Map = New DotSpatial.Controls.Map()
        Me.Map_DataTable = New NORNERIO.Standard.DesktopGIS.Map_DataTable()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.stlCoords = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlProjection = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlEmpty = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.cmdOpenProject = New System.Windows.Forms.ToolStripButton()
        Me.cmdSaveProject = New System.Windows.Forms.ToolStripButton()
        Me.cmdShowLayoutForm = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdAddFile = New System.Windows.Forms.ToolStripButton()
        Me.cmdAddMagicMaps = New System.Windows.Forms.ToolStripDropDownButton()
        Me.cmdAddWebTileServer = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdPan = New System.Windows.Forms.ToolStripButton()
        Me.cmdZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.cmdZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.cmdZoomAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdIdentify = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdSelectFeatures = New System.Windows.Forms.ToolStripButton()
        Me.cmdClearSelection = New System.Windows.Forms.ToolStripButton()
        Me.cmdZoomToSelection = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdCreateShapeFile = New System.Windows.Forms.ToolStripButton()
        Me.cmdAddShapeField = New System.Windows.Forms.ToolStripButton()
        Me.cmdCreateFeature = New System.Windows.Forms.ToolStripButton()
        Me.cmdEditFeature = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDevelopment = New System.Windows.Forms.ToolStrip()
        Me.devCreateShapeFile = New System.Windows.Forms.ToolStripButton()
        Me.devStartDigitalisierung = New System.Windows.Forms.ToolStripButton()
        Me.devMeasureLine = New System.Windows.Forms.ToolStripButton()
        Me.devMeasurePolygon = New System.Windows.Forms.ToolStripButton()
        Me.devCutFeatures = New System.Windows.Forms.ToolStripButton()
        Me.devAddCategories = New System.Windows.Forms.ToolStripButton()
        Me.AppManager = New DotSpatial.Controls.AppManager()
        Me.SpatialDockManager = New DotSpatial.Controls.SpatialDockManager()
        Me.SpatialHeaderControl = New DotSpatial.Controls.SpatialHeaderControl()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.SpatialToolStripPanel = New DotSpatial.Controls.SpatialToolStripPanel()
        Me.panMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SpatialToolStrip = New DotSpatial.Controls.SpatialToolStrip()
        Me.TabControlLegende.SuspendLayout()
        Me.TabPageLegende.SuspendLayout()
        CType(Me.SplitterLegende, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterLegende.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterLegende.Panel1.SuspendLayout()
        CType(Me.SplitterLegende.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterLegende.Panel2.SuspendLayout()
        Me.SplitterLegende.SuspendLayout()
        CType(Me.SplitterIdentify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterIdentify.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterIdentify.Panel1.SuspendLayout()
        CType(Me.SplitterIdentify.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterIdentify.Panel2.SuspendLayout()
        Me.SplitterIdentify.SuspendLayout()
        CType(Me.SplitterDataTable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterDataTable.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterDataTable.Panel1.SuspendLayout()
        CType(Me.SplitterDataTable.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterDataTable.Panel2.SuspendLayout()
        Me.SplitterDataTable.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.ToolStripDevelopment.SuspendLayout()
        CType(Me.SpatialDockManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpatialDockManager.Panel1.SuspendLayout()
        Me.SpatialDockManager.Panel2.SuspendLayout()
        Me.SpatialDockManager.SuspendLayout()
        CType(Me.SpatialHeaderControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpatialToolStripPanel.SuspendLayout()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Map_Identify
        '
        Me.Map_Identify.AppTitle = ""
        Me.Map_Identify.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Map_Identify.FeatureLayer = Nothing
        Me.Map_Identify.IdentifyFeatureIds = CType(resources.GetObject("Map_Identify.IdentifyFeatureIds"), System.Collections.Generic.List(Of Integer))
        Me.Map_Identify.Location = New System.Drawing.Point(0, 0)
        Me.Map_Identify.Margin = New System.Windows.Forms.Padding(0)
        Me.Map_Identify.Name = "Map_Identify"
        Me.Map_Identify.Size = New System.Drawing.Size(314, 199)
        Me.Map_Identify.TabIndex = 0
        '
        'TabControlLegende
        '
        Me.TabControlLegende.Controls.Add(Me.TabPageLegende)
        Me.TabControlLegende.Controls.Add(Me.TabPageTools)
        Me.TabControlLegende.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlLegende.Location = New System.Drawing.Point(0, 0)
        Me.TabControlLegende.Name = "TabControlLegende"
        Me.TabControlLegende.Padding = New System.Drawing.Point(0, 0)
        Me.TabControlLegende.SelectedIndex = 0
        Me.TabControlLegende.Size = New System.Drawing.Size(316, 217)
        Me.TabControlLegende.TabIndex = 3
        '
        'TabPageLegende
        '
        Me.TabPageLegende.Controls.Add(Me.Legend)
        Me.TabPageLegende.Location = New System.Drawing.Point(4, 22)
        Me.TabPageLegende.Name = "TabPageLegende"
        Me.TabPageLegende.Size = New System.Drawing.Size(308, 191)
        Me.TabPageLegende.TabIndex = 0
        Me.TabPageLegende.Text = "Kartenlayer"
        Me.TabPageLegende.UseVisualStyleBackColor = True
        '
        'Legend
        '
        Me.Legend.BackColor = System.Drawing.Color.White
        Me.Legend.ControlRectangle = New System.Drawing.Rectangle(0, 0, 308, 191)
        Me.Legend.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Legend.DocumentRectangle = New System.Drawing.Rectangle(0, 0, 187, 428)
        Me.Legend.HorizontalScrollEnabled = True
        Me.Legend.Indentation = 30
        Me.Legend.IsInitialized = False
        Me.Legend.Location = New System.Drawing.Point(0, 0)
        Me.Legend.MinimumSize = New System.Drawing.Size(5, 5)
        Me.Legend.Name = "Legend"
        Me.Legend.ProgressHandler = Me.SpatialStatusStrip
        Me.Legend.ResetOnResize = False
        Me.Legend.SelectionFontColor = System.Drawing.Color.Black
        Me.Legend.SelectionHighlight = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Legend.Size = New System.Drawing.Size(308, 191)
        Me.Legend.TabIndex = 2
        Me.Legend.Text = "Legend"
        Me.Legend.UseLegendForSelection = True
        Me.Legend.VerticalScrollEnabled = True
        '
        'SpatialStatusStrip
        '
        Me.SpatialStatusStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.SpatialStatusStrip.Location = New System.Drawing.Point(0, 540)
        Me.SpatialStatusStrip.Name = "SpatialStatusStrip"
        Me.SpatialStatusStrip.ProgressBar = Nothing
        Me.SpatialStatusStrip.ProgressLabel = Nothing
        Me.SpatialStatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.SpatialStatusStrip.Size = New System.Drawing.Size(950, 22)
        Me.SpatialStatusStrip.TabIndex = 5
        Me.SpatialStatusStrip.Text = "SpatialStatusStrip1"
        Me.SpatialStatusStrip.Visible = False
        '
        'TabPageTools
        '
        Me.TabPageTools.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTools.Name = "TabPageTools"
        Me.TabPageTools.Size = New System.Drawing.Size(308, 191)
        Me.TabPageTools.TabIndex = 1
        Me.TabPageTools.Text = "Werkzeugkasten"
        Me.TabPageTools.UseVisualStyleBackColor = True
        '
        'SplitterLegende
        '
        Me.SplitterLegende.ContainerBackStyle = CType(76, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitterLegende.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterLegende.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterLegende.Location = New System.Drawing.Point(0, 0)
        Me.SplitterLegende.Name = "SplitterLegende"
        Me.SplitterLegende.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterLegende.Panel1
        '
        Me.SplitterLegende.Panel1.Controls.Add(Me.TabControlLegende)
        Me.SplitterLegende.Panel1.PanelBackStyle = CType(76, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        '
        'SplitterLegende.Panel2
        '
        Me.SplitterLegende.Panel2.Controls.Add(Me.SplitterIdentify)
        Me.SplitterLegende.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.SplitterLegende.Panel2.PanelBackStyle = CType(76, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitterLegende.Size = New System.Drawing.Size(316, 486)
        Me.SplitterLegende.SplitterDistance = 217
        Me.SplitterLegende.TabIndex = 3
        '
        'SplitterIdentify
        '
        Me.SplitterIdentify.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterIdentify.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterIdentify.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterIdentify.Location = New System.Drawing.Point(0, 0)
        Me.SplitterIdentify.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitterIdentify.Name = "SplitterIdentify"
        Me.SplitterIdentify.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterIdentify.Panel1
        '
        Me.SplitterIdentify.Panel1.Controls.Add(Me.Map_Measure)
        Me.SplitterIdentify.Panel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        '
        'SplitterIdentify.Panel2
        '
        Me.SplitterIdentify.Panel2.Controls.Add(Me.Map_Identify)
        Me.SplitterIdentify.Panel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitterIdentify.Size = New System.Drawing.Size(314, 264)
        Me.SplitterIdentify.SplitterDistance = 60
        Me.SplitterIdentify.TabIndex = 1
        '
        'Map_Measure
        '
        Me.Map_Measure.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Map_Measure.Location = New System.Drawing.Point(0, 0)
        Me.Map_Measure.Margin = New System.Windows.Forms.Padding(0)
        Me.Map_Measure.Name = "Map_Measure"
        Me.Map_Measure.Size = New System.Drawing.Size(314, 60)
        Me.Map_Measure.TabIndex = 1
        '
        'SplitterDataTable
        '
        Me.SplitterDataTable.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterDataTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterDataTable.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterDataTable.Location = New System.Drawing.Point(0, 0)
        Me.SplitterDataTable.Name = "SplitterDataTable"
        Me.SplitterDataTable.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterDataTable.Panel1
        '
        Me.SplitterDataTable.Panel1.Controls.Add(Me.Map)
        Me.SplitterDataTable.Panel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        '
        'SplitterDataTable.Panel2
        '
        Me.SplitterDataTable.Panel2.Controls.Add(Me.Map_DataTable)
        Me.SplitterDataTable.Panel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitterDataTable.Size = New System.Drawing.Size(630, 486)
        Me.SplitterDataTable.SplitterDistance = 282
        Me.SplitterDataTable.TabIndex = 2
        '
        'Map
        '
        Me.Map.AllowDrop = True
        Me.Map.BackColor = System.Drawing.Color.White
        Me.Map.CollisionDetection = False
        Me.Map.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Map.ExtendBuffer = False
        Me.Map.FunctionMode = DotSpatial.Controls.FunctionMode.Pan
        Me.Map.IsBusy = False
        Me.Map.IsZoomedToMaxExtent = False
        Me.Map.Legend = Me.Legend
        Me.Map.Location = New System.Drawing.Point(0, 0)
        Me.Map.Name = "Map"
        Me.Map.ProgressHandler = Nothing
        Me.Map.ProjectionModeDefine = DotSpatial.Controls.ActionMode.Prompt
        Me.Map.ProjectionModeReproject = DotSpatial.Controls.ActionMode.Prompt
        Me.Map.RedrawLayersWhileResizing = False
        Me.Map.SelectionEnabled = True
        Me.Map.Size = New System.Drawing.Size(630, 282)
        Me.Map.TabIndex = 0
        Me.Map.ZoomOutFartherThanMaxExtent = False
        '
        'Map_DataTable
        '
        Me.Map_DataTable.AppTitle = ""
        Me.Map_DataTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Map_DataTable.EditEnabled = False
        Me.Map_DataTable.FeatureLayer = Nothing
        Me.Map_DataTable.Location = New System.Drawing.Point(0, 0)
        Me.Map_DataTable.Name = "Map_DataTable"
        Me.Map_DataTable.SelectionColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Map_DataTable.ShowOnlySelected = False
        Me.Map_DataTable.Size = New System.Drawing.Size(630, 199)
        Me.Map_DataTable.TabIndex = 0
        '
        'StatusStrip
        '
        Me.StatusStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stlCoords, Me.stlProjection, Me.stlEmpty, Me.stlStatus, Me.stlProgress})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 562)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip.Size = New System.Drawing.Size(950, 22)
        Me.StatusStrip.TabIndex = 1
        Me.StatusStrip.Text = "StatusStrip"
        '
        'stlCoords
        '
        Me.stlCoords.AutoSize = False
        Me.stlCoords.Name = "stlCoords"
        Me.stlCoords.Size = New System.Drawing.Size(150, 17)
        Me.stlCoords.Text = "stlCoords"
        Me.stlCoords.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stlProjection
        '
        Me.stlProjection.AutoSize = False
        Me.stlProjection.Name = "stlProjection"
        Me.stlProjection.Size = New System.Drawing.Size(380, 17)
        Me.stlProjection.Text = "stlProjection"
        Me.stlProjection.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stlEmpty
        '
        Me.stlEmpty.Name = "stlEmpty"
        Me.stlEmpty.Size = New System.Drawing.Size(103, 17)
        Me.stlEmpty.Spring = True
        Me.stlEmpty.Text = "stlEmpty"
        '
        'stlStatus
        '
        Me.stlStatus.AutoSize = False
        Me.stlStatus.Name = "stlStatus"
        Me.stlStatus.Size = New System.Drawing.Size(200, 17)
        Me.stlStatus.Text = "stlStatus"
        Me.stlStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stlProgress
        '
        Me.stlProgress.Name = "stlProgress"
        Me.stlProgress.Size = New System.Drawing.Size(100, 16)
        '
        'ToolStrip
        '
        Me.ToolStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdOpenProject, Me.cmdSaveProject, Me.cmdShowLayoutForm, Me.ToolStripSeparator4, Me.cmdAddFile, Me.cmdAddMagicMaps, Me.cmdAddWebTileServer, Me.ToolStripSeparator1, Me.cmdPan, Me.cmdZoomIn, Me.cmdZoomOut, Me.cmdZoomAll, Me.ToolStripSeparator2, Me.cmdIdentify, Me.ToolStripSeparator3, Me.cmdSelectFeatures, Me.cmdClearSelection, Me.cmdZoomToSelection, Me.ToolStripSeparator5, Me.cmdCreateShapeFile, Me.cmdAddShapeField, Me.cmdCreateFeature, Me.cmdEditFeature})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(950, 25)
        Me.ToolStrip.TabIndex = 2
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'cmdOpenProject
        '
        Me.cmdOpenProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdOpenProject.Image = CType(resources.GetObject("cmdOpenProject.Image"), System.Drawing.Image)
        Me.cmdOpenProject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdOpenProject.Name = "cmdOpenProject"
        Me.cmdOpenProject.Size = New System.Drawing.Size(23, 22)
        Me.cmdOpenProject.Text = "ToolStripButton1"
        Me.cmdOpenProject.ToolTipText = "Projekt laden"
        '
        'cmdSaveProject
        '
        Me.cmdSaveProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSaveProject.Image = CType(resources.GetObject("cmdSaveProject.Image"), System.Drawing.Image)
        Me.cmdSaveProject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSaveProject.Name = "cmdSaveProject"
        Me.cmdSaveProject.Size = New System.Drawing.Size(23, 22)
        Me.cmdSaveProject.Text = "ToolStripButton2"
        Me.cmdSaveProject.ToolTipText = "Projekt speichern"
        '
        'cmdShowLayoutForm
        '
        Me.cmdShowLayoutForm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdShowLayoutForm.Image = CType(resources.GetObject("cmdShowLayoutForm.Image"), System.Drawing.Image)
        Me.cmdShowLayoutForm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdShowLayoutForm.Name = "cmdShowLayoutForm"
        Me.cmdShowLayoutForm.Size = New System.Drawing.Size(23, 22)
        Me.cmdShowLayoutForm.Text = "Drucklayout öffnen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'cmdAddFile
        '
        Me.cmdAddFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddFile.Image = CType(resources.GetObject("cmdAddFile.Image"), System.Drawing.Image)
        Me.cmdAddFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddFile.Name = "cmdAddFile"
        Me.cmdAddFile.Size = New System.Drawing.Size(23, 22)
        Me.cmdAddFile.Text = "Datei hinzufügen"
        '
        'cmdAddMagicMaps
        '
        Me.cmdAddMagicMaps.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddMagicMaps.Image = CType(resources.GetObject("cmdAddMagicMaps.Image"), System.Drawing.Image)
        Me.cmdAddMagicMaps.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddMagicMaps.Name = "cmdAddMagicMaps"
        Me.cmdAddMagicMaps.ShowDropDownArrow = False
        Me.cmdAddMagicMaps.Size = New System.Drawing.Size(20, 22)
        Me.cmdAddMagicMaps.Text = "ToolStripDropDownButton1"
        '
        'cmdAddWebTileServer
        '
        Me.cmdAddWebTileServer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddWebTileServer.Image = CType(resources.GetObject("cmdAddWebTileServer.Image"), System.Drawing.Image)
        Me.cmdAddWebTileServer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddWebTileServer.Name = "cmdAddWebTileServer"
        Me.cmdAddWebTileServer.ShowDropDownArrow = False
        Me.cmdAddWebTileServer.Size = New System.Drawing.Size(20, 22)
        Me.cmdAddWebTileServer.Text = "WebTileServer Karte hinzufügen"
        Me.cmdAddWebTileServer.ToolTipText = "WebTileServer Karte hinzufügen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'cmdPan
        '
        Me.cmdPan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdPan.Image = CType(resources.GetObject("cmdPan.Image"), System.Drawing.Image)
        Me.cmdPan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPan.Name = "cmdPan"
        Me.cmdPan.Size = New System.Drawing.Size(23, 22)
        Me.cmdPan.Text = "Modus: Karte verschieben"
        '
        'cmdZoomIn
        '
        Me.cmdZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdZoomIn.Image = CType(resources.GetObject("cmdZoomIn.Image"), System.Drawing.Image)
        Me.cmdZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomIn.Name = "cmdZoomIn"
        Me.cmdZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.cmdZoomIn.Text = "Modus: Hineinzoomen"
        '
        'cmdZoomOut
        '
        Me.cmdZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdZoomOut.Image = CType(resources.GetObject("cmdZoomOut.Image"), System.Drawing.Image)
        Me.cmdZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomOut.Name = "cmdZoomOut"
        Me.cmdZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.cmdZoomOut.Text = "Modus: Herauszoomen"
        '
        'cmdZoomAll
        '
        Me.cmdZoomAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdZoomAll.Image = CType(resources.GetObject("cmdZoomAll.Image"), System.Drawing.Image)
        Me.cmdZoomAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomAll.Name = "cmdZoomAll"
        Me.cmdZoomAll.Size = New System.Drawing.Size(23, 22)
        Me.cmdZoomAll.Text = "auf volle Ausdehnung zoomen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'cmdIdentify
        '
        Me.cmdIdentify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdIdentify.Image = CType(resources.GetObject("cmdIdentify.Image"), System.Drawing.Image)
        Me.cmdIdentify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdIdentify.Name = "cmdIdentify"
        Me.cmdIdentify.Size = New System.Drawing.Size(23, 22)
        Me.cmdIdentify.Text = "Feature abfragen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'cmdSelectFeatures
        '
        Me.cmdSelectFeatures.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSelectFeatures.Image = CType(resources.GetObject("cmdSelectFeatures.Image"), System.Drawing.Image)
        Me.cmdSelectFeatures.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSelectFeatures.Name = "cmdSelectFeatures"
        Me.cmdSelectFeatures.Size = New System.Drawing.Size(23, 22)
        Me.cmdSelectFeatures.Text = "Elemente auswählen"
        '
        'cmdClearSelection
        '
        Me.cmdClearSelection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdClearSelection.Image = CType(resources.GetObject("cmdClearSelection.Image"), System.Drawing.Image)
        Me.cmdClearSelection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdClearSelection.Name = "cmdClearSelection"
        Me.cmdClearSelection.Size = New System.Drawing.Size(23, 22)
        Me.cmdClearSelection.Text = "Auswahl aufheben"
        '
        'cmdZoomToSelection
        '
        Me.cmdZoomToSelection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdZoomToSelection.Image = CType(resources.GetObject("cmdZoomToSelection.Image"), System.Drawing.Image)
        Me.cmdZoomToSelection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomToSelection.Name = "cmdZoomToSelection"
        Me.cmdZoomToSelection.Size = New System.Drawing.Size(23, 22)
        Me.cmdZoomToSelection.Text = "Auf Auswahl zoomen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'cmdCreateShapeFile
        '
        Me.cmdCreateShapeFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdCreateShapeFile.Image = CType(resources.GetObject("cmdCreateShapeFile.Image"), System.Drawing.Image)
        Me.cmdCreateShapeFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdCreateShapeFile.Name = "cmdCreateShapeFile"
        Me.cmdCreateShapeFile.Size = New System.Drawing.Size(23, 22)
        Me.cmdCreateShapeFile.Text = "Neue Shape-Datei anlegen"
        '
        'cmdAddShapeField
        '
        Me.cmdAddShapeField.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddShapeField.Image = CType(resources.GetObject("cmdAddShapeField.Image"), System.Drawing.Image)
        Me.cmdAddShapeField.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddShapeField.Name = "cmdAddShapeField"
        Me.cmdAddShapeField.Size = New System.Drawing.Size(23, 22)
        Me.cmdAddShapeField.Text = "Shape-Datei Attributfeld hinzufügen"
        '
        'cmdCreateFeature
        '
        Me.cmdCreateFeature.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdCreateFeature.Image = CType(resources.GetObject("cmdCreateFeature.Image"), System.Drawing.Image)
        Me.cmdCreateFeature.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdCreateFeature.Name = "cmdCreateFeature"
        Me.cmdCreateFeature.Size = New System.Drawing.Size(23, 22)
        Me.cmdCreateFeature.Text = "Neues Shape-Datei Element digitalisieren"
        '
        'cmdEditFeature
        '
        Me.cmdEditFeature.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdEditFeature.Image = CType(resources.GetObject("cmdEditFeature.Image"), System.Drawing.Image)
        Me.cmdEditFeature.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdEditFeature.Name = "cmdEditFeature"
        Me.cmdEditFeature.Size = New System.Drawing.Size(23, 22)
        Me.cmdEditFeature.Text = "Ausgewähltes Shape-Datei Element bearbeiten"
        '
        'ToolStripDevelopment
        '
        Me.ToolStripDevelopment.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripDevelopment.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.devCreateShapeFile, Me.devStartDigitalisierung, Me.devMeasureLine, Me.devMeasurePolygon, Me.devCutFeatures, Me.devAddCategories})
        Me.ToolStripDevelopment.Location = New System.Drawing.Point(0, 25)
        Me.ToolStripDevelopment.Name = "ToolStripDevelopment"
        Me.ToolStripDevelopment.Size = New System.Drawing.Size(950, 25)
        Me.ToolStripDevelopment.TabIndex = 3
        Me.ToolStripDevelopment.Text = "ToolStrip1"
        Me.ToolStripDevelopment.Visible = False
        '
        'devCreateShapeFile
        '
        Me.devCreateShapeFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.devCreateShapeFile.Image = CType(resources.GetObject("devCreateShapeFile.Image"), System.Drawing.Image)
        Me.devCreateShapeFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.devCreateShapeFile.Name = "devCreateShapeFile"
        Me.devCreateShapeFile.Size = New System.Drawing.Size(23, 22)
        Me.devCreateShapeFile.Text = "Neue Shape-Datei anlegen"
        '
        'devStartDigitalisierung
        '
        Me.devStartDigitalisierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.devStartDigitalisierung.Image = CType(resources.GetObject("devStartDigitalisierung.Image"), System.Drawing.Image)
        Me.devStartDigitalisierung.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.devStartDigitalisierung.Name = "devStartDigitalisierung"
        Me.devStartDigitalisierung.Size = New System.Drawing.Size(23, 22)
        Me.devStartDigitalisierung.Text = "Digitalisierung starten"
        '
        'devMeasureLine
        '
        Me.devMeasureLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.devMeasureLine.Image = CType(resources.GetObject("devMeasureLine.Image"), System.Drawing.Image)
        Me.devMeasureLine.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.devMeasureLine.Name = "devMeasureLine"
        Me.devMeasureLine.Size = New System.Drawing.Size(23, 22)
        Me.devMeasureLine.Text = "Linie messen"
        '
        'devMeasurePolygon
        '
        Me.devMeasurePolygon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.devMeasurePolygon.Image = CType(resources.GetObject("devMeasurePolygon.Image"), System.Drawing.Image)
        Me.devMeasurePolygon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.devMeasurePolygon.Name = "devMeasurePolygon"
        Me.devMeasurePolygon.Size = New System.Drawing.Size(23, 22)
        Me.devMeasurePolygon.Text = "Polygon messen"
        '
        'devCutFeatures
        '
        Me.devCutFeatures.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.devCutFeatures.Image = CType(resources.GetObject("devCutFeatures.Image"), System.Drawing.Image)
        Me.devCutFeatures.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.devCutFeatures.Name = "devCutFeatures"
        Me.devCutFeatures.Size = New System.Drawing.Size(23, 22)
        Me.devCutFeatures.Text = "Ausgewählte Elemente schneiden"
        '
        'devAddCategories
        '
        Me.devAddCategories.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.devAddCategories.Image = CType(resources.GetObject("devAddCategories.Image"), System.Drawing.Image)
        Me.devAddCategories.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.devAddCategories.Name = "devAddCategories"
        Me.devAddCategories.Size = New System.Drawing.Size(23, 22)
        Me.devAddCategories.Text = "Kategorieen hinzufügen"
        '
        'AppManager
        '
        Me.AppManager.Directories = CType(resources.GetObject("AppManager.Directories"), System.Collections.Generic.List(Of String))
        Me.AppManager.DockManager = Me.SpatialDockManager
        Me.AppManager.HeaderControl = Me.SpatialHeaderControl
        Me.AppManager.Legend = Me.Legend
        Me.AppManager.Map = Me.Map
        Me.AppManager.ProgressHandler = Me.SpatialStatusStrip
        '
        'SpatialDockManager
        '
        Me.SpatialDockManager.BackColor = System.Drawing.SystemColors.Control
        Me.SpatialDockManager.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpatialDockManager.Location = New System.Drawing.Point(0, 0)
        Me.SpatialDockManager.Name = "SpatialDockManager"
        '
        'SpatialDockManager.Panel1
        '
        Me.SpatialDockManager.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SpatialDockManager.Panel1.Controls.Add(Me.SplitterLegende)
        '
        'SpatialDockManager.Panel2
        '
        Me.SpatialDockManager.Panel2.Controls.Add(Me.SplitterDataTable)
        Me.SpatialDockManager.Size = New System.Drawing.Size(950, 486)
        Me.SpatialDockManager.SplitterDistance = 316
        Me.SpatialDockManager.TabControl1 = Nothing
        Me.SpatialDockManager.TabControl2 = Nothing
        Me.SpatialDockManager.TabIndex = 4
        '
        'SpatialHeaderControl
        '
        Me.SpatialHeaderControl.ApplicationManager = Me.AppManager
        Me.SpatialHeaderControl.MenuStrip = Me.MenuStrip
        Me.SpatialHeaderControl.ToolbarsContainer = Me.SpatialToolStripPanel
        '
        'MenuStrip
        '
        Me.MenuStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(950, 26)
        Me.MenuStrip.TabIndex = 6
        Me.MenuStrip.Text = "MenuStrip"
        '
        'SpatialToolStripPanel
        '
        Me.SpatialToolStripPanel.Controls.Add(Me.MenuStrip)
        Me.SpatialToolStripPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SpatialToolStripPanel.Location = New System.Drawing.Point(0, 25)
        Me.SpatialToolStripPanel.Name = "SpatialToolStripPanel"
        Me.SpatialToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SpatialToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.SpatialToolStripPanel.Size = New System.Drawing.Size(950, 51)
        '
        'panMain
        '
        Me.panMain.Controls.Add(Me.SpatialDockManager)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 76)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(950, 486)
        Me.panMain.TabIndex = 3
        '
        'SpatialToolStrip
        '
        Me.SpatialToolStrip.ApplicationManager = Nothing
        Me.SpatialToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.SpatialToolStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.SpatialToolStrip.Location = New System.Drawing.Point(420, 26)
        Me.SpatialToolStrip.Map = Nothing
        Me.SpatialToolStrip.Name = "SpatialToolStrip"
        Me.SpatialToolStrip.Size = New System.Drawing.Size(404, 25)
        Me.SpatialToolStrip.TabIndex = 5
        Me.SpatialToolStrip.Text = "SpatialToolStrip"
        '
        'Map_Control
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.SpatialToolStripPanel)
        Me.Controls.Add(Me.SpatialStatusStrip)
        Me.Controls.Add(Me.ToolStripDevelopment)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Name = "Map_Control"
        Me.Size = New System.Drawing.Size(950, 584)
        Me.TabControlLegende.ResumeLayout(False)
        Me.TabPageLegende.ResumeLayout(False)
        CType(Me.SplitterLegende.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterLegende.Panel1.ResumeLayout(False)
        CType(Me.SplitterLegende.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterLegende.Panel2.ResumeLayout(False)
        CType(Me.SplitterLegende, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterLegende.ResumeLayout(False)
        CType(Me.SplitterIdentify.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterIdentify.Panel1.ResumeLayout(False)
        CType(Me.SplitterIdentify.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterIdentify.Panel2.ResumeLayout(False)
        CType(Me.SplitterIdentify, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterIdentify.ResumeLayout(False)
        CType(Me.SplitterDataTable.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterDataTable.Panel1.ResumeLayout(False)
        CType(Me.SplitterDataTable.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterDataTable.Panel2.ResumeLayout(False)
        CType(Me.SplitterDataTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterDataTable.ResumeLayout(False)
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ToolStripDevelopment.ResumeLayout(False)
        Me.ToolStripDevelopment.PerformLayout()
        Me.SpatialDockManager.Panel1.ResumeLayout(False)
        Me.SpatialDockManager.Panel2.ResumeLayout(False)
        CType(Me.SpatialDockManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpatialDockManager.ResumeLayout(False)
        CType(Me.SpatialHeaderControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpatialToolStripPanel.ResumeLayout(False)
        Me.SpatialToolStripPanel.PerformLayout()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
