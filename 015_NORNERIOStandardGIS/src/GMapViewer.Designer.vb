Partial Class GMapViewer
    Inherits System.Windows.Forms.UserControl

    'WICHTIG: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GMapViewer))
        Me.GMapControl = New GMap.NET.WindowsForms.GMapControl()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.stlConnection = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlCacheDataBase = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlCacheFile = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlReferenzsystem = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlMap = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlCoordinates = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlZoom = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.cmdZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.cmdZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdPan = New System.Windows.Forms.ToolStripButton()
        Me.cmdSelectItems = New System.Windows.Forms.ToolStripButton()
        Me.cmdZoomToFundpunkt = New System.Windows.Forms.ToolStripButton()
        Me.cmdZoomGeometries = New System.Windows.Forms.ToolStripButton()
        Me.cmdZoomAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdRefreshPic = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdVectorVisible = New System.Windows.Forms.ToolStripButton()
        Me.cmdDrawPolygonFill = New System.Windows.Forms.ToolStripButton()
        Me.cmdDrawRaster = New System.Windows.Forms.ToolStripButton()
        Me.cmdDrawTileBorders = New System.Windows.Forms.ToolStripButton()
        Me.cmdSavePicture = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdExportMapData = New System.Windows.Forms.ToolStripButton()
        Me.cmdImportMapData = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cboMapType = New System.Windows.Forms.ToolStripDropDownButton()
        Me.cboOverlays = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TimerCoords = New System.Windows.Forms.Timer(Me.components)
        Me.DotSpatialMapControl = New DotSpatial.Controls.Map()
        Me.Panel_Main = New System.Windows.Forms.Panel()
        Me.Panel_Messure = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderGroupMessure = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtMessureArea = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMessureLength = New NORNERIO.Standard.Controls.Eingabe()
        Me.Panel_NoMap = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.picNoMap = New System.Windows.Forms.PictureBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TimerToolTip = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.Panel_Main.SuspendLayout()
        CType(Me.Panel_Messure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Messure.SuspendLayout()
        CType(Me.HeaderGroupMessure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderGroupMessure.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroupMessure.Panel.SuspendLayout()
        Me.HeaderGroupMessure.SuspendLayout()
        CType(Me.Panel_NoMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_NoMap.SuspendLayout()
        CType(Me.picNoMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GMapControl
        '
        Me.GMapControl.Bearing = 0!
        Me.GMapControl.CanDragMap = True
        Me.GMapControl.EmptyTileColor = System.Drawing.Color.Navy
        Me.GMapControl.GrayScaleMode = False
        Me.GMapControl.HelperLineOption = GMap.NET.WindowsForms.HelperLineOptions.DontShow
        Me.GMapControl.LevelsKeepInMemmory = 5
        Me.GMapControl.Location = New System.Drawing.Point(12, 15)
        Me.GMapControl.MarkersEnabled = True
        Me.GMapControl.MaxZoom = 2
        Me.GMapControl.MinZoom = 2
        Me.GMapControl.MouseWheelZoomType = GMap.NET.MouseWheelZoomType.MousePositionAndCenter
        Me.GMapControl.Name = "GMapControl"
        Me.GMapControl.NegativeMode = False
        Me.GMapControl.PolygonsEnabled = True
        Me.GMapControl.RetryLoadTile = 0
        Me.GMapControl.RoutesEnabled = True
        Me.GMapControl.ScaleMode = GMap.NET.WindowsForms.ScaleModes.[Integer]
        Me.GMapControl.SelectedAreaFillColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GMapControl.ShowTileGridLines = False
        Me.GMapControl.Size = New System.Drawing.Size(150, 150)
        Me.GMapControl.TabIndex = 0
        Me.GMapControl.TabStop = False
        Me.GMapControl.Zoom = 0R
        '
        'StatusStrip
        '
        Me.StatusStrip.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stlConnection, Me.stlCacheDataBase, Me.stlCacheFile, Me.stlReferenzsystem, Me.stlMap, Me.stlCoordinates, Me.stlZoom})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 364)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip.ShowItemToolTips = True
        Me.StatusStrip.Size = New System.Drawing.Size(552, 22)
        Me.StatusStrip.SizingGrip = False
        Me.StatusStrip.TabIndex = 1
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'stlConnection
        '
        Me.stlConnection.AutoSize = False
        Me.stlConnection.Name = "stlConnection"
        Me.stlConnection.Size = New System.Drawing.Size(20, 17)
        '
        'stlCacheDataBase
        '
        Me.stlCacheDataBase.AutoSize = False
        Me.stlCacheDataBase.Name = "stlCacheDataBase"
        Me.stlCacheDataBase.Size = New System.Drawing.Size(20, 17)
        '
        'stlCacheFile
        '
        Me.stlCacheFile.AutoSize = False
        Me.stlCacheFile.Name = "stlCacheFile"
        Me.stlCacheFile.Size = New System.Drawing.Size(20, 17)
        '
        'stlReferenzsystem
        '
        Me.stlReferenzsystem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.stlReferenzsystem.Name = "stlReferenzsystem"
        Me.stlReferenzsystem.Size = New System.Drawing.Size(120, 17)
        Me.stlReferenzsystem.Text = "ToolStripStatusLabel1"
        Me.stlReferenzsystem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stlMap
        '
        Me.stlMap.Name = "stlMap"
        Me.stlMap.Size = New System.Drawing.Size(117, 17)
        Me.stlMap.Spring = True
        Me.stlMap.Text = "ToolStripStatusLabel1"
        Me.stlMap.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stlCoordinates
        '
        Me.stlCoordinates.Name = "stlCoordinates"
        Me.stlCoordinates.Size = New System.Drawing.Size(120, 17)
        Me.stlCoordinates.Text = "ToolStripStatusLabel1"
        Me.stlCoordinates.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stlZoom
        '
        Me.stlZoom.Name = "stlZoom"
        Me.stlZoom.Size = New System.Drawing.Size(120, 17)
        Me.stlZoom.Text = "ToolStripStatusLabel1"
        Me.stlZoom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStrip
        '
        Me.ToolStrip.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdZoomIn, Me.cmdZoomOut, Me.ToolStripSeparator2, Me.cmdPan, Me.cmdSelectItems, Me.cmdZoomToFundpunkt, Me.cmdZoomGeometries, Me.cmdZoomAll, Me.ToolStripSeparator3, Me.cmdRefreshPic, Me.ToolStripSeparator4, Me.cmdVectorVisible, Me.cmdDrawPolygonFill, Me.cmdDrawRaster, Me.cmdDrawTileBorders, Me.cmdSavePicture, Me.ToolStripSeparator6, Me.cmdExportMapData, Me.cmdImportMapData, Me.ToolStripSeparator5, Me.cboMapType, Me.cboOverlays})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(552, 25)
        Me.ToolStrip.TabIndex = 2
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'cmdZoomIn
        '
        Me.cmdZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdZoomIn.Image = CType(resources.GetObject("cmdZoomIn.Image"), System.Drawing.Image)
        Me.cmdZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomIn.Name = "cmdZoomIn"
        Me.cmdZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.cmdZoomIn.Text = "ToolStripButton1"
        Me.cmdZoomIn.ToolTipText = "In die Karte hineinzoomen"
        '
        'cmdZoomOut
        '
        Me.cmdZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdZoomOut.Image = CType(resources.GetObject("cmdZoomOut.Image"), System.Drawing.Image)
        Me.cmdZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomOut.Name = "cmdZoomOut"
        Me.cmdZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.cmdZoomOut.Text = "ToolStripButton1"
        Me.cmdZoomOut.ToolTipText = "Aus der Karte herauszoomen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'cmdPan
        '
        Me.cmdPan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdPan.Image = CType(resources.GetObject("cmdPan.Image"), System.Drawing.Image)
        Me.cmdPan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPan.Name = "cmdPan"
        Me.cmdPan.Size = New System.Drawing.Size(23, 22)
        Me.cmdPan.Text = "ToolStripButton1"
        Me.cmdPan.ToolTipText = "Karte verschieben aktivieren"
        '
        'cmdSelectItems
        '
        Me.cmdSelectItems.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSelectItems.Image = CType(resources.GetObject("cmdSelectItems.Image"), System.Drawing.Image)
        Me.cmdSelectItems.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSelectItems.Name = "cmdSelectItems"
        Me.cmdSelectItems.Size = New System.Drawing.Size(23, 22)
        Me.cmdSelectItems.Text = "Elemente auswählen aktivieren"
        '
        'cmdZoomToFundpunkt
        '
        Me.cmdZoomToFundpunkt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdZoomToFundpunkt.Image = CType(resources.GetObject("cmdZoomToFundpunkt.Image"), System.Drawing.Image)
        Me.cmdZoomToFundpunkt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomToFundpunkt.Name = "cmdZoomToFundpunkt"
        Me.cmdZoomToFundpunkt.Size = New System.Drawing.Size(23, 22)
        Me.cmdZoomToFundpunkt.Text = "ToolStripButton1"
        Me.cmdZoomToFundpunkt.ToolTipText = "Auf Fundpunkt zoomen"
        '
        'cmdZoomGeometries
        '
        Me.cmdZoomGeometries.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdZoomGeometries.Image = CType(resources.GetObject("cmdZoomGeometries.Image"), System.Drawing.Image)
        Me.cmdZoomGeometries.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomGeometries.Name = "cmdZoomGeometries"
        Me.cmdZoomGeometries.Size = New System.Drawing.Size(23, 22)
        Me.cmdZoomGeometries.Text = "ToolStripButton1"
        Me.cmdZoomGeometries.ToolTipText = "Auf Geometrieobjekte zoomen"
        '
        'cmdZoomAll
        '
        Me.cmdZoomAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdZoomAll.Image = CType(resources.GetObject("cmdZoomAll.Image"), System.Drawing.Image)
        Me.cmdZoomAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomAll.Name = "cmdZoomAll"
        Me.cmdZoomAll.Size = New System.Drawing.Size(23, 22)
        Me.cmdZoomAll.Text = "ToolStripButton1"
        Me.cmdZoomAll.ToolTipText = "Auf maximale Ausdehnung zoomen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'cmdRefreshPic
        '
        Me.cmdRefreshPic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdRefreshPic.Image = CType(resources.GetObject("cmdRefreshPic.Image"), System.Drawing.Image)
        Me.cmdRefreshPic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdRefreshPic.Name = "cmdRefreshPic"
        Me.cmdRefreshPic.Size = New System.Drawing.Size(23, 22)
        Me.cmdRefreshPic.Text = "ToolStripButton1"
        Me.cmdRefreshPic.ToolTipText = "Karte neu laden"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'cmdVectorVisible
        '
        Me.cmdVectorVisible.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdVectorVisible.Image = CType(resources.GetObject("cmdVectorVisible.Image"), System.Drawing.Image)
        Me.cmdVectorVisible.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdVectorVisible.Name = "cmdVectorVisible"
        Me.cmdVectorVisible.Size = New System.Drawing.Size(23, 22)
        Me.cmdVectorVisible.Text = "Geometriedaten anzeigen"
        '
        'cmdDrawPolygonFill
        '
        Me.cmdDrawPolygonFill.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDrawPolygonFill.Image = CType(resources.GetObject("cmdDrawPolygonFill.Image"), System.Drawing.Image)
        Me.cmdDrawPolygonFill.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDrawPolygonFill.Name = "cmdDrawPolygonFill"
        Me.cmdDrawPolygonFill.Size = New System.Drawing.Size(23, 22)
        Me.cmdDrawPolygonFill.Text = "Polygone ausfüllen"
        Me.cmdDrawPolygonFill.ToolTipText = "Polygone ausfüllen"
        '
        'cmdDrawRaster
        '
        Me.cmdDrawRaster.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDrawRaster.Image = CType(resources.GetObject("cmdDrawRaster.Image"), System.Drawing.Image)
        Me.cmdDrawRaster.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDrawRaster.Name = "cmdDrawRaster"
        Me.cmdDrawRaster.Size = New System.Drawing.Size(23, 22)
        Me.cmdDrawRaster.Text = "Raster darstellen"
        '
        'cmdDrawTileBorders
        '
        Me.cmdDrawTileBorders.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDrawTileBorders.Image = CType(resources.GetObject("cmdDrawTileBorders.Image"), System.Drawing.Image)
        Me.cmdDrawTileBorders.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDrawTileBorders.Name = "cmdDrawTileBorders"
        Me.cmdDrawTileBorders.Size = New System.Drawing.Size(23, 22)
        Me.cmdDrawTileBorders.Text = "Kachelgrenzen darstellen"
        '
        'cmdSavePicture
        '
        Me.cmdSavePicture.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSavePicture.Image = CType(resources.GetObject("cmdSavePicture.Image"), System.Drawing.Image)
        Me.cmdSavePicture.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSavePicture.Name = "cmdSavePicture"
        Me.cmdSavePicture.Size = New System.Drawing.Size(23, 22)
        Me.cmdSavePicture.Text = "Kartenbild speichern"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'cmdExportMapData
        '
        Me.cmdExportMapData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdExportMapData.Image = CType(resources.GetObject("cmdExportMapData.Image"), System.Drawing.Image)
        Me.cmdExportMapData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdExportMapData.Name = "cmdExportMapData"
        Me.cmdExportMapData.Size = New System.Drawing.Size(23, 22)
        Me.cmdExportMapData.Text = "Kartencache exportieren"
        Me.cmdExportMapData.ToolTipText = "Kartendaten exportieren"
        '
        'cmdImportMapData
        '
        Me.cmdImportMapData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdImportMapData.Image = CType(resources.GetObject("cmdImportMapData.Image"), System.Drawing.Image)
        Me.cmdImportMapData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdImportMapData.Name = "cmdImportMapData"
        Me.cmdImportMapData.Size = New System.Drawing.Size(23, 22)
        Me.cmdImportMapData.Text = "Kartencache importieren"
        Me.cmdImportMapData.ToolTipText = "Kartendaten importieren"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'cboMapType
        '
        Me.cboMapType.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cboMapType.Image = CType(resources.GetObject("cboMapType.Image"), System.Drawing.Image)
        Me.cboMapType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cboMapType.Name = "cboMapType"
        Me.cboMapType.Size = New System.Drawing.Size(71, 22)
        Me.cboMapType.Text = "Kartentyp"
        '
        'cboOverlays
        '
        Me.cboOverlays.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cboOverlays.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cboOverlays.Name = "cboOverlays"
        Me.cboOverlays.Size = New System.Drawing.Size(76, 22)
        Me.cboOverlays.Text = "Datenlayer"
        '
        'TimerCoords
        '
        Me.TimerCoords.Interval = 200
        '
        'DotSpatialMapControl
        '
        Me.DotSpatialMapControl.AllowDrop = True
        Me.DotSpatialMapControl.BackColor = System.Drawing.Color.White
        Me.DotSpatialMapControl.CollisionDetection = False
        Me.DotSpatialMapControl.ExtendBuffer = False
        Me.DotSpatialMapControl.FunctionMode = CType(7, DotSpatial.Controls.FunctionMode)
        Me.DotSpatialMapControl.IsBusy = False
        Me.DotSpatialMapControl.IsZoomedToMaxExtent = False
        Me.DotSpatialMapControl.Legend = Nothing
        Me.DotSpatialMapControl.Location = New System.Drawing.Point(168, 15)
        Me.DotSpatialMapControl.Name = "DotSpatialMapControl"
        Me.DotSpatialMapControl.ProgressHandler = Nothing
        Me.DotSpatialMapControl.ProjectionModeDefine = CType(2, DotSpatial.Controls.ActionMode)
        Me.DotSpatialMapControl.ProjectionModeReproject = CType(2, DotSpatial.Controls.ActionMode)
        Me.DotSpatialMapControl.RedrawLayersWhileResizing = False
        Me.DotSpatialMapControl.SelectionEnabled = True
        Me.DotSpatialMapControl.Size = New System.Drawing.Size(160, 150)
        Me.DotSpatialMapControl.TabIndex = 3
        Me.DotSpatialMapControl.TabStop = False
        Me.DotSpatialMapControl.Visible = False
        Me.DotSpatialMapControl.ZoomOutFartherThanMaxExtent = False
        '
        'Panel_Main
        '
        Me.Panel_Main.Controls.Add(Me.Panel_Messure)
        Me.Panel_Main.Controls.Add(Me.Panel_NoMap)
        Me.Panel_Main.Controls.Add(Me.GMapControl)
        Me.Panel_Main.Controls.Add(Me.DotSpatialMapControl)
        Me.Panel_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Main.Location = New System.Drawing.Point(0, 25)
        Me.Panel_Main.Name = "Panel_Main"
        Me.Panel_Main.Size = New System.Drawing.Size(552, 339)
        Me.Panel_Main.TabIndex = 4
        '
        'Panel_Messure
        '
        Me.Panel_Messure.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_Messure.Controls.Add(Me.HeaderGroupMessure)
        Me.Panel_Messure.Location = New System.Drawing.Point(308, 249)
        Me.Panel_Messure.Name = "Panel_Messure"
        Me.Panel_Messure.Size = New System.Drawing.Size(241, 87)
        Me.Panel_Messure.TabIndex = 5
        Me.Panel_Messure.Visible = False
        '
        'HeaderGroupMessure
        '
        Me.HeaderGroupMessure.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderGroupMessure.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderGroupMessure.HeaderVisibleSecondary = False
        Me.HeaderGroupMessure.Location = New System.Drawing.Point(0, 0)
        Me.HeaderGroupMessure.Name = "HeaderGroupMessure"
        '
        'HeaderGroupMessure.Panel
        '
        Me.HeaderGroupMessure.Panel.Controls.Add(Me.txtMessureArea)
        Me.HeaderGroupMessure.Panel.Controls.Add(Me.txtMessureLength)
        Me.HeaderGroupMessure.Panel.Margin = New System.Windows.Forms.Padding(3)
        Me.HeaderGroupMessure.Size = New System.Drawing.Size(241, 87)
        Me.HeaderGroupMessure.TabIndex = 0
        Me.HeaderGroupMessure.ValuesPrimary.Heading = "Messen"
        Me.HeaderGroupMessure.ValuesPrimary.Image = Nothing
        '
        'txtMessureArea
        '
        Me.txtMessureArea.AccessibleName = "Flächengröße"
        Me.txtMessureArea.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMessureArea.AllowedChars = ""
        Me.txtMessureArea.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessureArea.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMessureArea.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMessureArea.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMessureArea.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Datenbank
        Me.txtMessureArea.ButtonImageUser = Nothing
        Me.txtMessureArea.ButtonTabStop = False
        Me.txtMessureArea.ButtonToolTip = "Layer abfragen..."
        Me.txtMessureArea.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMessureArea.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMessureArea.ContextMenuInt = Nothing
        Me.txtMessureArea.DisplayMember = ""
        Me.txtMessureArea.DisplayText = ""
        Me.txtMessureArea.DropDownWidth = 80
        Me.txtMessureArea.EingabeToolTip = ""
        Me.txtMessureArea.Einheit = "m²"
        Me.txtMessureArea.EinheitWidth = 30
        Me.txtMessureArea.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMessureArea.FileDialog_FilterIndex = 1
        Me.txtMessureArea.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMessureArea.FileDialog_ShowNewFolderButton = True
        Me.txtMessureArea.ForeColor = System.Drawing.Color.Coral
        Me.txtMessureArea.IsButtonEnabled = True
        Me.txtMessureArea.IsButtonVisible = False
        Me.txtMessureArea.IsCheckForDistinctValues = True
        Me.txtMessureArea.IsCheckForListItems = False
        Me.txtMessureArea.IsDisableEvents = False
        Me.txtMessureArea.IsEinheitVisible = True
        Me.txtMessureArea.IsLabelBold = False
        Me.txtMessureArea.IsLabelVisible = True
        Me.txtMessureArea.IsMultiLine = False
        Me.txtMessureArea.IsReadOnly = True
        Me.txtMessureArea.IsShowActiveBackColor = False
        Me.txtMessureArea.IsShowReadOnlyBackColor = True
        Me.txtMessureArea.IsSorted = False
        Me.txtMessureArea.IsUseAdjustWidthComboBox = True
        Me.txtMessureArea.Label = "Flächengröße"
        Me.txtMessureArea.LabelWidth = 90
        Me.txtMessureArea.Location = New System.Drawing.Point(3, 34)
        Me.txtMessureArea.MaxLength = 16
        Me.txtMessureArea.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMessureArea.Name = "txtMessureArea"
        Me.txtMessureArea.OLEDBConnection = Nothing
        Me.txtMessureArea.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMessureArea.SelectOnFocus = True
        Me.txtMessureArea.SelectSQL = ""
        Me.txtMessureArea.Size = New System.Drawing.Size(233, 21)
        Me.txtMessureArea.TabIndex = 4
        Me.txtMessureArea.TagExt = Nothing
        Me.txtMessureArea.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMessureArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMessureArea.TextBackColor = System.Drawing.Color.White
        Me.txtMessureArea.TextBorderColor = Nothing
        Me.txtMessureArea.TextColor = System.Drawing.Color.Black
        Me.txtMessureArea.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtMessureArea.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMessureArea.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMessureArea.Value = ""
        Me.txtMessureArea.ValueMember = ""
        '
        'txtMessureLength
        '
        Me.txtMessureLength.AccessibleName = "Linienlänge"
        Me.txtMessureLength.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMessureLength.AllowedChars = ""
        Me.txtMessureLength.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessureLength.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMessureLength.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMessureLength.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMessureLength.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Datenbank
        Me.txtMessureLength.ButtonImageUser = Nothing
        Me.txtMessureLength.ButtonTabStop = False
        Me.txtMessureLength.ButtonToolTip = "Layer abfragen..."
        Me.txtMessureLength.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMessureLength.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMessureLength.ContextMenuInt = Nothing
        Me.txtMessureLength.DisplayMember = ""
        Me.txtMessureLength.DisplayText = ""
        Me.txtMessureLength.DropDownWidth = 80
        Me.txtMessureLength.EingabeToolTip = ""
        Me.txtMessureLength.Einheit = "m"
        Me.txtMessureLength.EinheitWidth = 30
        Me.txtMessureLength.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMessureLength.FileDialog_FilterIndex = 1
        Me.txtMessureLength.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMessureLength.FileDialog_ShowNewFolderButton = True
        Me.txtMessureLength.ForeColor = System.Drawing.Color.Coral
        Me.txtMessureLength.IsButtonEnabled = True
        Me.txtMessureLength.IsButtonVisible = False
        Me.txtMessureLength.IsCheckForDistinctValues = True
        Me.txtMessureLength.IsCheckForListItems = False
        Me.txtMessureLength.IsDisableEvents = False
        Me.txtMessureLength.IsEinheitVisible = True
        Me.txtMessureLength.IsLabelBold = False
        Me.txtMessureLength.IsLabelVisible = True
        Me.txtMessureLength.IsMultiLine = False
        Me.txtMessureLength.IsReadOnly = True
        Me.txtMessureLength.IsShowActiveBackColor = False
        Me.txtMessureLength.IsShowReadOnlyBackColor = True
        Me.txtMessureLength.IsSorted = False
        Me.txtMessureLength.IsUseAdjustWidthComboBox = True
        Me.txtMessureLength.Label = "Linienlänge"
        Me.txtMessureLength.LabelWidth = 90
        Me.txtMessureLength.Location = New System.Drawing.Point(3, 7)
        Me.txtMessureLength.MaxLength = 16
        Me.txtMessureLength.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMessureLength.Name = "txtMessureLength"
        Me.txtMessureLength.OLEDBConnection = Nothing
        Me.txtMessureLength.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMessureLength.SelectOnFocus = True
        Me.txtMessureLength.SelectSQL = ""
        Me.txtMessureLength.Size = New System.Drawing.Size(233, 21)
        Me.txtMessureLength.TabIndex = 3
        Me.txtMessureLength.TagExt = Nothing
        Me.txtMessureLength.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMessureLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMessureLength.TextBackColor = System.Drawing.Color.White
        Me.txtMessureLength.TextBorderColor = Nothing
        Me.txtMessureLength.TextColor = System.Drawing.Color.Black
        Me.txtMessureLength.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtMessureLength.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMessureLength.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMessureLength.Value = ""
        Me.txtMessureLength.ValueMember = ""
        '
        'Panel_NoMap
        '
        Me.Panel_NoMap.Controls.Add(Me.picNoMap)
        Me.Panel_NoMap.Location = New System.Drawing.Point(334, 15)
        Me.Panel_NoMap.Name = "Panel_NoMap"
        Me.Panel_NoMap.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel_NoMap.Size = New System.Drawing.Size(169, 150)
        Me.Panel_NoMap.TabIndex = 4
        Me.Panel_NoMap.Visible = False
        '
        'picNoMap
        '
        Me.picNoMap.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.picNoMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picNoMap.Location = New System.Drawing.Point(0, 0)
        Me.picNoMap.Name = "picNoMap"
        Me.picNoMap.Size = New System.Drawing.Size(169, 150)
        Me.picNoMap.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picNoMap.TabIndex = 0
        Me.picNoMap.TabStop = False
        '
        'TimerToolTip
        '
        Me.TimerToolTip.Interval = 200
        '
        'GMapViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel_Main)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Name = "GMapViewer"
        Me.Size = New System.Drawing.Size(552, 386)
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.Panel_Main.ResumeLayout(False)
        CType(Me.Panel_Messure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Messure.ResumeLayout(False)
        CType(Me.HeaderGroupMessure.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupMessure.Panel.ResumeLayout(False)
        CType(Me.HeaderGroupMessure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupMessure.ResumeLayout(False)
        CType(Me.Panel_NoMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_NoMap.ResumeLayout(False)
        CType(Me.picNoMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
