Partial Class frmMap
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMap))
        Dim clsApplication2 As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = New NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Dim clsProxyProperties2 As NORNERIO.Standard.BaseClasses.clsProxyProperties = New NORNERIO.Standard.BaseClasses.clsProxyProperties
        Dim clsApplication1 As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = New NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Dim clsBeobachtungenMapExportProperties1 As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenMapExportProperties = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenMapExportProperties
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.cmdSetPoint = New System.Windows.Forms.ToolStripButton()
        Me.cmdDeletePoint = New System.Windows.Forms.ToolStripButton()
        Me.cmdAddUserPoint = New System.Windows.Forms.ToolStripButton()
        Me.cmdAddUserLine = New System.Windows.Forms.ToolStripButton()
        Me.cmdAddUserRect = New System.Windows.Forms.ToolStripButton()
        Me.cmdAddUserPoly = New System.Windows.Forms.ToolStripButton()
        Me.cmdClearUserObjects = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.cmdZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdPan = New System.Windows.Forms.ToolStripButton()
        Me.cmdZoomAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdZoomToPoint = New System.Windows.Forms.ToolStripButton()
        Me.cmdZoomToGeometries = New System.Windows.Forms.ToolStripButton()
        Me.cmdRefreshPic = New System.Windows.Forms.ToolStripButton()
        Me.cmdSeachOrt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdVectorVisible = New System.Windows.Forms.ToolStripButton()
        Me.cmdSavePicture = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdDeletePoint2 = New System.Windows.Forms.ToolStripButton()
        Me.cmdApply = New System.Windows.Forms.ToolStripButton()
        Me.cmdMapModus = New System.Windows.Forms.ToolStripButton()
        Me.cboMapType = New System.Windows.Forms.ToolStripDropDownButton()
        Me.cboBundeslaender = New System.Windows.Forms.ToolStripDropDownButton()
        Me.cboRegion = New System.Windows.Forms.ToolStripDropDownButton()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.stlReferenzsystem = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlRasterItem = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlCoordinates = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlMap = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlRegion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TimerCoords = New System.Windows.Forms.Timer(Me.components)
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.KryptonSplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.SearchPlaces = New NORNERIO.MultiBaseCS.UserControls.SearchPlaces()
        Me.OverViewMap = New NORNERIO.MultiBaseCS.UserControls.OverViewMap()
        Me.Map = New DotSpatial.Controls.Map()
        Me.cmdSavePictureEx = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        CType(Me.KryptonSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer.Panel2.SuspendLayout()
        Me.KryptonSplitContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip
        '
        Me.ToolStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdSetPoint, Me.cmdDeletePoint, Me.cmdAddUserPoint, Me.cmdAddUserLine, Me.cmdAddUserRect, Me.cmdAddUserPoly, Me.cmdClearUserObjects, Me.ToolStripSeparator1, Me.cmdZoomIn, Me.cmdZoomOut, Me.ToolStripSeparator2, Me.cmdPan, Me.cmdZoomAll, Me.ToolStripSeparator3, Me.cmdZoomToPoint, Me.cmdZoomToGeometries, Me.cmdRefreshPic, Me.cmdSeachOrt, Me.ToolStripSeparator4, Me.cmdVectorVisible, Me.cmdSavePicture, Me.cmdSavePictureEx, Me.ToolStripSeparator5, Me.cmdDeletePoint2, Me.cmdApply, Me.cmdMapModus, Me.cboMapType, Me.cboBundeslaender, Me.cboRegion})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStrip.Size = New System.Drawing.Size(915, 25)
        Me.ToolStrip.TabIndex = 4
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'cmdSetPoint
        '
        Me.cmdSetPoint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSetPoint.Image = CType(resources.GetObject("cmdSetPoint.Image"), System.Drawing.Image)
        Me.cmdSetPoint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSetPoint.Name = "cmdSetPoint"
        Me.cmdSetPoint.Size = New System.Drawing.Size(23, 22)
        Me.cmdSetPoint.Text = "ToolStripButton1"
        Me.cmdSetPoint.ToolTipText = "Fundpunkt setzen"
        '
        'cmdDeletePoint
        '
        Me.cmdDeletePoint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeletePoint.Image = CType(resources.GetObject("cmdDeletePoint.Image"), System.Drawing.Image)
        Me.cmdDeletePoint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeletePoint.Name = "cmdDeletePoint"
        Me.cmdDeletePoint.Size = New System.Drawing.Size(23, 22)
        Me.cmdDeletePoint.Text = "ToolStripButton1"
        Me.cmdDeletePoint.ToolTipText = "Fundpunkt löschen"
        '
        'cmdAddUserPoint
        '
        Me.cmdAddUserPoint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddUserPoint.Image = My.Resources.Resources.shp_Point_edit
        Me.cmdAddUserPoint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddUserPoint.Name = "cmdAddUserPoint"
        Me.cmdAddUserPoint.Size = New System.Drawing.Size(23, 22)
        Me.cmdAddUserPoint.Text = "Neuen Punkt erfassen"
        '
        'cmdAddUserLine
        '
        Me.cmdAddUserLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddUserLine.Image = My.Resources.Resources.shp_Line_edit
        Me.cmdAddUserLine.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddUserLine.Name = "cmdAddUserLine"
        Me.cmdAddUserLine.Size = New System.Drawing.Size(23, 22)
        Me.cmdAddUserLine.Text = "Neue Linie erfassen"
        '
        'cmdAddUserRect
        '
        Me.cmdAddUserRect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddUserRect.Image = My.Resources.Resources.shp_Rect_edit
        Me.cmdAddUserRect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddUserRect.Name = "cmdAddUserRect"
        Me.cmdAddUserRect.Size = New System.Drawing.Size(23, 22)
        Me.cmdAddUserRect.Text = "Neues Rechteck erfassen"
        '
        'cmdAddUserPoly
        '
        Me.cmdAddUserPoly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddUserPoly.Image = My.Resources.Resources.shp_Polygon_edit
        Me.cmdAddUserPoly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddUserPoly.Name = "cmdAddUserPoly"
        Me.cmdAddUserPoly.Size = New System.Drawing.Size(23, 22)
        Me.cmdAddUserPoly.Text = "Neues Polygon erfassen"
        '
        'cmdClearUserObjects
        '
        Me.cmdClearUserObjects.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdClearUserObjects.Image = My.Resources.Resources.garbage
        Me.cmdClearUserObjects.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdClearUserObjects.Name = "cmdClearUserObjects"
        Me.cmdClearUserObjects.Size = New System.Drawing.Size(23, 22)
        Me.cmdClearUserObjects.Text = "Geometrieobjekte löschen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'cmdZoomAll
        '
        Me.cmdZoomAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdZoomAll.Image = CType(resources.GetObject("cmdZoomAll.Image"), System.Drawing.Image)
        Me.cmdZoomAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomAll.Name = "cmdZoomAll"
        Me.cmdZoomAll.Size = New System.Drawing.Size(23, 22)
        Me.cmdZoomAll.Text = "ToolStripButton1"
        Me.cmdZoomAll.ToolTipText = "Auf gesamtes Raster zoomen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'cmdZoomToPoint
        '
        Me.cmdZoomToPoint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdZoomToPoint.Image = My.Resources.Resources.view_next
        Me.cmdZoomToPoint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomToPoint.Name = "cmdZoomToPoint"
        Me.cmdZoomToPoint.Size = New System.Drawing.Size(23, 22)
        Me.cmdZoomToPoint.Text = "ToolStripButton1"
        Me.cmdZoomToPoint.ToolTipText = "Auf den gesetzten Fundpunkt zoomen"
        '
        'cmdZoomToGeometries
        '
        Me.cmdZoomToGeometries.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdZoomToGeometries.Image = My.Resources.Resources.view_shapes1
        Me.cmdZoomToGeometries.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomToGeometries.Name = "cmdZoomToGeometries"
        Me.cmdZoomToGeometries.Size = New System.Drawing.Size(23, 22)
        Me.cmdZoomToGeometries.Text = "ToolStripButton1"
        Me.cmdZoomToGeometries.ToolTipText = "Auf alle Geometrieobjekte zoomen"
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
        'cmdSeachOrt
        '
        Me.cmdSeachOrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSeachOrt.Image = CType(resources.GetObject("cmdSeachOrt.Image"), System.Drawing.Image)
        Me.cmdSeachOrt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSeachOrt.Name = "cmdSeachOrt"
        Me.cmdSeachOrt.Size = New System.Drawing.Size(23, 22)
        Me.cmdSeachOrt.Text = "ToolStripButton1"
        Me.cmdSeachOrt.ToolTipText = "Ortssuche"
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
        Me.cmdVectorVisible.Text = "Geometrieobjekte anzeigen"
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'cmdDeletePoint2
        '
        Me.cmdDeletePoint2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdDeletePoint2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeletePoint2.Name = "cmdDeletePoint2"
        Me.cmdDeletePoint2.Size = New System.Drawing.Size(127, 22)
        Me.cmdDeletePoint2.Text = "Auswahl zurücksetzen"
        '
        'cmdApply
        '
        Me.cmdApply.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdApply.Image = CType(resources.GetObject("cmdApply.Image"), System.Drawing.Image)
        Me.cmdApply.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(140, 22)
        Me.cmdApply.Text = "Fundpunkt übernehmen"
        '
        'cmdMapModus
        '
        Me.cmdMapModus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdMapModus.Image = CType(resources.GetObject("cmdMapModus.Image"), System.Drawing.Image)
        Me.cmdMapModus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdMapModus.Name = "cmdMapModus"
        Me.cmdMapModus.Size = New System.Drawing.Size(111, 22)
        Me.cmdMapModus.Text = "Übersicht anzeigen"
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
        'cboBundeslaender
        '
        Me.cboBundeslaender.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cboBundeslaender.Image = CType(resources.GetObject("cboBundeslaender.Image"), System.Drawing.Image)
        Me.cboBundeslaender.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cboBundeslaender.Name = "cboBundeslaender"
        Me.cboBundeslaender.Size = New System.Drawing.Size(92, 19)
        Me.cboBundeslaender.Text = "Bundesländer"
        '
        'cboRegion
        '
        Me.cboRegion.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cboRegion.Image = CType(resources.GetObject("cboRegion.Image"), System.Drawing.Image)
        Me.cboRegion.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cboRegion.Name = "cboRegion"
        Me.cboRegion.Size = New System.Drawing.Size(70, 19)
        Me.cboRegion.Text = "Regionen"
        '
        'StatusStrip
        '
        Me.StatusStrip.AutoSize = False
        Me.StatusStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stlReferenzsystem, Me.stlRasterItem, Me.stlCoordinates, Me.stlMap, Me.stlRegion})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 393)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip.Size = New System.Drawing.Size(915, 24)
        Me.StatusStrip.TabIndex = 5
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'stlReferenzsystem
        '
        Me.stlReferenzsystem.AutoSize = False
        Me.stlReferenzsystem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.stlReferenzsystem.Name = "stlReferenzsystem"
        Me.stlReferenzsystem.Size = New System.Drawing.Size(300, 19)
        Me.stlReferenzsystem.Text = "ToolStripStatusLabel1"
        Me.stlReferenzsystem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stlRasterItem
        '
        Me.stlRasterItem.AutoSize = False
        Me.stlRasterItem.Name = "stlRasterItem"
        Me.stlRasterItem.Size = New System.Drawing.Size(150, 19)
        Me.stlRasterItem.Text = "ToolStripStatusLabel1"
        Me.stlRasterItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stlCoordinates
        '
        Me.stlCoordinates.AutoSize = False
        Me.stlCoordinates.Name = "stlCoordinates"
        Me.stlCoordinates.Size = New System.Drawing.Size(150, 19)
        Me.stlCoordinates.Text = "ToolStripStatusLabel1"
        Me.stlCoordinates.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stlMap
        '
        Me.stlMap.Name = "stlMap"
        Me.stlMap.Size = New System.Drawing.Size(179, 19)
        Me.stlMap.Spring = True
        Me.stlMap.Text = "ToolStripStatusLabel1"
        Me.stlMap.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stlRegion
        '
        Me.stlRegion.Name = "stlRegion"
        Me.stlRegion.Size = New System.Drawing.Size(121, 19)
        Me.stlRegion.Text = "ToolStripStatusLabel1"
        Me.stlRegion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'KryptonSplitContainer
        '
        Me.KryptonSplitContainer.ContainerBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonSplitContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.KryptonSplitContainer.IsSplitterFixed = True
        Me.KryptonSplitContainer.Location = New System.Drawing.Point(0, 25)
        Me.KryptonSplitContainer.Name = "KryptonSplitContainer"
        '
        'KryptonSplitContainer.Panel1
        '
        Me.KryptonSplitContainer.Panel1.Controls.Add(Me.SearchPlaces)
        Me.KryptonSplitContainer.Panel1.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonSplitContainer.Panel1MinSize = 250
        '
        'KryptonSplitContainer.Panel2
        '
        Me.KryptonSplitContainer.Panel2.Controls.Add(Me.OverViewMap)
        Me.KryptonSplitContainer.Panel2.Controls.Add(Me.Map)
        Me.KryptonSplitContainer.Panel2.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonSplitContainer.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.HighProfile
        Me.KryptonSplitContainer.Size = New System.Drawing.Size(915, 368)
        Me.KryptonSplitContainer.SplitterDistance = 250
        Me.KryptonSplitContainer.TabIndex = 6
        '
        'SearchPlaces
        '
        clsApplication2.ErrorDebugInfo = ""
        clsApplication2.ErrorLine = 0
        clsApplication2.ErrorNumber = 0
        Me.SearchPlaces.Application = clsApplication2
        Me.SearchPlaces.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SearchPlaces.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchPlaces.Location = New System.Drawing.Point(0, 0)
        Me.SearchPlaces.Name = "SearchPlaces"
        Me.SearchPlaces.PROJ4 = Nothing
        clsProxyProperties2.Password = ""
        clsProxyProperties2.Port = 0
        clsProxyProperties2.ProxyType = NORNERIO.Standard.BaseClasses.Enums.eProxyType.eNoProxy
        clsProxyProperties2.URL = ""
        clsProxyProperties2.UserName = ""
        Me.SearchPlaces.Proxy = clsProxyProperties2
        Me.SearchPlaces.Size = New System.Drawing.Size(250, 368)
        Me.SearchPlaces.TabIndex = 0
        '
        'OverViewMap
        '
        Me.OverViewMap.AllowUserMaps = False
        Me.OverViewMap.AllowUserSelectBox = True
        clsApplication1.ErrorDebugInfo = ""
        clsApplication1.ErrorLine = 0
        clsApplication1.ErrorNumber = 0
        Me.OverViewMap.Application = clsApplication1
        Me.OverViewMap.Caption_Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OverViewMap.Caption_Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.OverViewMap.Caption_Position = New System.Drawing.Point(10, 10)
        Me.OverViewMap.Caption_Text = ""
        clsBeobachtungenMapExportProperties1.Beschriftung = ""
        clsBeobachtungenMapExportProperties1.Beschriftung_Farbe = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        clsBeobachtungenMapExportProperties1.Beschriftung_Position = New System.Drawing.Point(10, 10)
        clsBeobachtungenMapExportProperties1.Beschriftung_Schriftart = New System.Drawing.Font("Arial", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        clsBeobachtungenMapExportProperties1.Beschriftung_Standard = ""
        clsBeobachtungenMapExportProperties1.Grundkarte = "\\fileserver.example\Geodaten\MultiBaseCS\MultiBaseCS-Ressourcen CD\Rasterdaten\300dpi\Hoehen_Far" & _
            "be\Sachsen_HF_300.png"
        clsBeobachtungenMapExportProperties1.Legende = "D:\Temp\Legende.png"
        clsBeobachtungenMapExportProperties1.Legende_Position = New System.Drawing.Point(10, 10)
        clsBeobachtungenMapExportProperties1.Legende_Schriftart = New System.Drawing.Font("Arial", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        clsBeobachtungenMapExportProperties1.Logo = "\\fileserver.example\Beispielfirma GmbH\Design\Logos\GIF\Logo_MultiBaseCS.gif"
        clsBeobachtungenMapExportProperties1.Logo_Position = New System.Drawing.Point(10, 10)
        clsBeobachtungenMapExportProperties1.UseLegende = False
        clsBeobachtungenMapExportProperties1.UseLogo = False
        clsBeobachtungenMapExportProperties1.UseText = False
        Me.OverViewMap.BeobachtungenExportProperties = clsBeobachtungenMapExportProperties1
        Me.OverViewMap.Fundpunkt_Visible = False
        Me.OverViewMap.GermanRasterType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eGermanRasterType.Raster_50
        Me.OverViewMap.IsShowContextMenu = False
        Me.OverViewMap.IsShowInfos = False
        Me.OverViewMap.IsShowProgressBar = False
        Me.OverViewMap.IsShowRaster = True
        Me.OverViewMap.IsShowRasterInfo = True
        Me.OverViewMap.Legend_Position = New System.Drawing.Point(0, 0)
        Me.OverViewMap.Location = New System.Drawing.Point(0, 0)
        Me.OverViewMap.MaxLayers = 1
        Me.OverViewMap.Name = "OverViewMap"
        Me.OverViewMap.RasterColor = System.Drawing.Color.Gray
        Me.OverViewMap.RasterSelectionColor = System.Drawing.Color.Red
        Me.OverViewMap.RasterWidth = 0.5R
        Me.OverViewMap.SelectionColor = System.Drawing.Color.Red
        Me.OverViewMap.Size = New System.Drawing.Size(660, 346)
        Me.OverViewMap.TabIndex = 0
        Me.OverViewMap.User_Bundesland = Nothing
        Me.OverViewMap.User_RegionFile = Nothing
        '
        'Map
        '
        Me.Map.AllowDrop = True
        Me.Map.BackColor = System.Drawing.Color.White
        Me.Map.CollectAfterDraw = False
        Me.Map.CollisionDetection = False
        Me.Map.ExtendBuffer = False
        Me.Map.FunctionMode = CType(6, DotSpatial.Controls.FunctionMode)
        Me.Map.IsBusy = False
        Me.Map.IsZoomedToMaxExtent = False
        Me.Map.Legend = Nothing
        Me.Map.Location = New System.Drawing.Point(172, 4)
        Me.Map.Name = "Map"
        Me.Map.ProgressHandler = Nothing
        Me.Map.ProjectionModeDefine = CType(2, DotSpatial.Controls.ActionMode)
        Me.Map.ProjectionModeReproject = CType(2, DotSpatial.Controls.ActionMode)
        Me.Map.RedrawLayersWhileResizing = False
        Me.Map.SelectionEnabled = True
        Me.Map.Size = New System.Drawing.Size(164, 150)
        Me.Map.TabIndex = 2
        '
        'cmdSavePictureEx
        '
        Me.cmdSavePictureEx.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSavePictureEx.Image = CType(resources.GetObject("cmdSavePictureEx.Image"), System.Drawing.Image)
        Me.cmdSavePictureEx.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSavePictureEx.Name = "cmdSavePictureEx"
        Me.cmdSavePictureEx.Size = New System.Drawing.Size(23, 22)
        Me.cmdSavePictureEx.Text = "Kartenbild speichern (erweitert)"
        '
        'frmMap
        '
        Me.ClientSize = New System.Drawing.Size(915, 417)
        Me.Controls.Add(Me.KryptonSplitContainer)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmMap"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.KryptonSplitContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
