Partial Public Class frmMapGMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ClsApplication1 As New NORNERIO.MultiBaseCS.BaseClasses.clsApplication()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMapGMap))
        Dim ClsApplication2 As New NORNERIO.MultiBaseCS.BaseClasses.clsApplication()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.stlConnection = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlCacheDataBase = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlReferenzsystem = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlRasterItem = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlCoordinates = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlMap = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlRegion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GMapControl = New GMap.NET.WindowsForms.GMapControl()
        Me.TimerCoords = New System.Windows.Forms.Timer(Me.components)
        Me.TimerOverViewIcon = New System.Windows.Forms.Timer(Me.components)
        Me.KryptonSplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.SearchPlaces = New NORNERIO.MultiBaseCS.UserControls.SearchPlaces()
        Me.OverViewMap = New NORNERIO.MultiBaseCS.UserControls.DevEx.OverViewMap()
        Me.KryptonRibbon = New ComponentFactory.Krypton.Ribbon.KryptonRibbon()
        Me.Tab_Fundpunktanzeige = New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab()
        Me.StatusStrip.SuspendLayout()
        CType(Me.KryptonSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer.Panel2.SuspendLayout()
        Me.KryptonSplitContainer.SuspendLayout()
        CType(Me.KryptonRibbon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.AutoSize = False
        Me.StatusStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stlConnection, Me.stlCacheDataBase, Me.stlReferenzsystem, Me.stlRasterItem, Me.stlCoordinates, Me.stlMap, Me.stlRegion})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 737)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip.ShowItemToolTips = True
        Me.StatusStrip.Size = New System.Drawing.Size(1084, 24)
        Me.StatusStrip.TabIndex = 0
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'stlConnection
        '
        Me.stlConnection.AutoSize = False
        Me.stlConnection.Name = "stlConnection"
        Me.stlConnection.Size = New System.Drawing.Size(20, 19)
        '
        'stlCacheDataBase
        '
        Me.stlCacheDataBase.AutoSize = False
        Me.stlCacheDataBase.Name = "stlCacheDataBase"
        Me.stlCacheDataBase.Size = New System.Drawing.Size(20, 19)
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
        Me.stlCoordinates.Size = New System.Drawing.Size(139, 19)
        Me.stlCoordinates.Text = "ToolStripStatusLabel1"
        Me.stlCoordinates.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stlMap
        '
        Me.stlMap.Name = "stlMap"
        Me.stlMap.Size = New System.Drawing.Size(321, 19)
        Me.stlMap.Spring = True
        Me.stlMap.Text = "ToolStripStatusLabel1"
        Me.stlMap.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stlRegion
        '
        Me.stlRegion.Name = "stlRegion"
        Me.stlRegion.Size = New System.Drawing.Size(119, 19)
        Me.stlRegion.Text = "ToolStripStatusLabel1"
        Me.stlRegion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GMapControl
        '
        Me.GMapControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GMapControl.Bearing = 0.0!
        Me.GMapControl.CanDragMap = True
        Me.GMapControl.EmptyTileColor = System.Drawing.Color.Navy
        Me.GMapControl.GrayScaleMode = False
        Me.GMapControl.HelperLineOption = GMap.NET.WindowsForms.HelperLineOptions.DontShow
        Me.GMapControl.LevelsKeepInMemmory = 5
        Me.GMapControl.Location = New System.Drawing.Point(15, 13)
        Me.GMapControl.MarkersEnabled = True
        Me.GMapControl.MaxZoom = 17
        Me.GMapControl.MinZoom = 2
        Me.GMapControl.MouseWheelZoomType = GMap.NET.MouseWheelZoomType.MousePositionAndCenter
        Me.GMapControl.Name = "GMapControl"
        Me.GMapControl.NegativeMode = False
        Me.GMapControl.PolygonsEnabled = True
        Me.GMapControl.RetryLoadTile = 0
        Me.GMapControl.RoutesEnabled = True
        Me.GMapControl.ScaleMode = GMap.NET.WindowsForms.ScaleModes.Integer
        Me.GMapControl.SelectedAreaFillColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GMapControl.ShowTileGridLines = False
        Me.GMapControl.Size = New System.Drawing.Size(322, 148)
        Me.GMapControl.TabIndex = 0
        Me.GMapControl.Visible = False
        Me.GMapControl.Zoom = 0.0R
        '
        'TimerCoords
        '
        Me.TimerCoords.Interval = 200
        '
        'TimerOverViewIcon
        '
        Me.TimerOverViewIcon.Interval = 200
        '
        'KryptonSplitContainer
        '
        Me.KryptonSplitContainer.ContainerBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderForm
        Me.KryptonSplitContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.KryptonSplitContainer.IsSplitterFixed = True
        Me.KryptonSplitContainer.Location = New System.Drawing.Point(0, 115)
        Me.KryptonSplitContainer.Name = "KryptonSplitContainer"
        '
        'KryptonSplitContainer.Panel1
        '
        Me.KryptonSplitContainer.Panel1.Controls.Add(Me.SearchPlaces)
        Me.KryptonSplitContainer.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderForm
        Me.KryptonSplitContainer.Panel1MinSize = 250
        '
        'KryptonSplitContainer.Panel2
        '
        Me.KryptonSplitContainer.Panel2.Controls.Add(Me.OverViewMap)
        Me.KryptonSplitContainer.Panel2.Controls.Add(Me.GMapControl)
        Me.KryptonSplitContainer.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderForm
        Me.KryptonSplitContainer.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.HighProfile
        Me.KryptonSplitContainer.Size = New System.Drawing.Size(1084, 622)
        Me.KryptonSplitContainer.SplitterDistance = 250
        Me.KryptonSplitContainer.TabIndex = 2
        '
        'SearchPlaces
        '
        ClsApplication1.Copy_Geometry = Nothing
        ClsApplication1.Copy_ID_Toleranz = 0
        ClsApplication1.Copy_xWGS84 = 0R
        ClsApplication1.Copy_yWGS84 = 0R
        ClsApplication1.DisableTimer = False
        ClsApplication1.ErrorDebugInfo = ""
        ClsApplication1.ErrorLine = 0
        ClsApplication1.ErrorNumber = 0
        ClsApplication1.IsConnectedToInternet = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eInternetConnectState.Unchecked
        ClsApplication1.Messages_HasShown = CType(resources.GetObject("ClsApplication1.Messages_HasShown"), System.Collections.Generic.List(Of Integer))
        Me.SearchPlaces.Application = ClsApplication1
        Me.SearchPlaces.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SearchPlaces.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchPlaces.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SearchPlaces.Location = New System.Drawing.Point(0, 0)
        Me.SearchPlaces.Margin = New System.Windows.Forms.Padding(4)
        Me.SearchPlaces.Name = "SearchPlaces"
        Me.SearchPlaces.Size = New System.Drawing.Size(250, 622)
        Me.SearchPlaces.TabIndex = 0
        '
        'OverViewMap
        '
        Me.OverViewMap.AllowUserMaps = False
        Me.OverViewMap.AllowUserSelectBox = True
        ClsApplication2.Copy_Geometry = Nothing
        ClsApplication2.Copy_ID_Toleranz = 0
        ClsApplication2.Copy_xWGS84 = 0R
        ClsApplication2.Copy_yWGS84 = 0R
        ClsApplication2.DisableTimer = False
        ClsApplication2.ErrorDebugInfo = ""
        ClsApplication2.ErrorLine = 0
        ClsApplication2.ErrorNumber = 0
        ClsApplication2.IsConnectedToInternet = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eInternetConnectState.Unchecked
        ClsApplication2.Messages_HasShown = CType(resources.GetObject("ClsApplication2.Messages_HasShown"), System.Collections.Generic.List(Of Integer))
        Me.OverViewMap.Application = ClsApplication2
        Me.OverViewMap.Caption_Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OverViewMap.Caption_Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.OverViewMap.Caption_Position = New System.Drawing.Point(10, 10)
        Me.OverViewMap.Caption_Text = ""
        Me.OverViewMap.FileName = ""
        Me.OverViewMap.Fundpunkt_Visible = False
        Me.OverViewMap.Genauigkeit = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m
        Me.OverViewMap.IsShowContextMenu = False
        Me.OverViewMap.IsShowInfos = False
        Me.OverViewMap.IsShowProgressBar = False
        Me.OverViewMap.IsShowRaster = True
        Me.OverViewMap.IsShowRasterInfo = True
        Me.OverViewMap.Legend_Position = New System.Drawing.Point(0, 0)
        Me.OverViewMap.Location = New System.Drawing.Point(366, 13)
        Me.OverViewMap.MapType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMapType.Fundpunktkarte
        Me.OverViewMap.MaxLayers = 1
        Me.OverViewMap.Name = "OverViewMap"
        Me.OverViewMap.RasterColor = System.Drawing.Color.Gray
        Me.OverViewMap.RasterSelectionColor = System.Drawing.Color.Red
        Me.OverViewMap.RasterType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eRasterType.TK25
        Me.OverViewMap.RasterWidth = 0.5R
        Me.OverViewMap.SelectionColor = System.Drawing.Color.Red
        Me.OverViewMap.Size = New System.Drawing.Size(216, 150)
        Me.OverViewMap.TabIndex = 0
        Me.OverViewMap.User_Bundesland = Nothing
        '
        'KryptonRibbon
        '
        Me.KryptonRibbon.InDesignHelperMode = False
        Me.KryptonRibbon.Name = "KryptonRibbon"
        Me.KryptonRibbon.QATLocation = ComponentFactory.Krypton.Ribbon.QATLocation.Hidden
        Me.KryptonRibbon.RibbonAppButton.AppButtonVisible = False
        Me.KryptonRibbon.RibbonShortcuts.ToggleKeyboardAccess1 = System.Windows.Forms.Keys.Menu
        Me.KryptonRibbon.RibbonTabs.AddRange(New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab() {Me.Tab_Fundpunktanzeige})
        Me.KryptonRibbon.SelectedContext = Nothing
        Me.KryptonRibbon.SelectedTab = Me.Tab_Fundpunktanzeige
        Me.KryptonRibbon.ShowMinimizeButton = False
        Me.KryptonRibbon.Size = New System.Drawing.Size(1084, 115)
        Me.KryptonRibbon.TabIndex = 3
        '
        'Tab_Fundpunktanzeige
        '
        Me.Tab_Fundpunktanzeige.Text = "Fundpunktanzeige"
        '
        'frmMapGMap
        '
        Me.ClientSize = New System.Drawing.Size(1084, 761)
        Me.Controls.Add(Me.KryptonSplitContainer)
        Me.Controls.Add(Me.KryptonRibbon)
        Me.Controls.Add(Me.StatusStrip)
        Me.CustomCaptionArea = New System.Drawing.Rectangle(131, 0, 953, 26)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmMapGMap"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.KryptonSplitContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.ResumeLayout(False)
        CType(Me.KryptonRibbon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents StatusStrip As StatusStrip
    Friend WithEvents OverViewMap As NORNERIO.MultiBaseCS.UserControls.DevEx.OverViewMap
    Friend WithEvents GMapControl As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents stlReferenzsystem As ToolStripStatusLabel
    Friend WithEvents stlRasterItem As ToolStripStatusLabel
    Friend WithEvents stlCoordinates As ToolStripStatusLabel
    Friend WithEvents stlMap As ToolStripStatusLabel
    Friend WithEvents stlRegion As ToolStripStatusLabel
    Friend WithEvents TimerCoords As System.Windows.Forms.Timer
    Friend WithEvents SearchPlaces As SearchPlaces
    Friend WithEvents TimerOverViewIcon As System.Windows.Forms.Timer
    Friend WithEvents KryptonSplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents stlCacheDataBase As ToolStripStatusLabel
    Friend WithEvents stlConnection As ToolStripStatusLabel
    Friend WithEvents KryptonRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon
    Friend WithEvents Tab_Fundpunktanzeige As ComponentFactory.Krypton.Ribbon.KryptonRibbonTab

    ' set aside: repeat of the field in frmMapGMap.Properties.vb: Private WithEvents _ContextMenuBundeslandauswahl As ContextMenuStrip
    ' set aside: repeat of the field in frmMapGMap.Properties.vb: Private WithEvents _ContextMenuKartentypen As ContextMenuStrip
    ' set aside: repeat of the field in frmMapGMap.Properties.vb: Private WithEvents _ContextMenuOverlays As ContextMenuStrip
    ' set aside: repeat of the field in frmMapGMap.Properties.vb: Private WithEvents _ContextMenuDigitalisieren As ContextMenuStrip

End Class
