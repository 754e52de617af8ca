Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Ribbon
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Private Const cRegistryName As String = "UserControls.frmMap"
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    Private _MapModus As clsMap.eMapModus
    Private _MapFunction As clsMap.eMapFunction
    Private _MapType As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMapTypes
    Private _DialogResult As System.Windows.Forms.DialogResult
    Private _Fundpunkt As NORNERIO.MultiBaseCS.BaseClasses.clsFundpunkt
    Private _FundpunktRasterItem As NORNERIO.Standard.GIS.clsRasterItem
    Private _Bundesland As NORNERIO.Standard.GIS.clsBundesland
    Private _ImageCatalog As NORNERIO.Standard.GIS.clsImageCatalog
    Private _MapClickPoint As System.Drawing.Point
    Private _WMSServices As NORNERIO.Standard.GIS.clsWMSServices
    Private _WMSService As NORNERIO.Standard.GIS.clsWMSService
    Private _Ribbon As New NORNERIO.Standard.KryptonEx.clsRibbon
    Private _MapPROJ4 As String = ""
    Private _MapExtent As DotSpatial.Data.Extent
    Private _WMS_Gruppe As String
    Private _IsClosing As Boolean
    Private _IsMapExtentSetting As Boolean
    Private _IsLoadingNewMap As Boolean
    Private _IsShowGeometrien As Boolean
    Private _IsLoaded As Boolean
    Private _ApplyCoordinates As Boolean
    Private _ApplyGeometries As Boolean
    Private _IsInit As Boolean
    Private _LastURL As String
    Private _LastScaleHint As Double
    Private _IsShowFundpunkt As Boolean
    Private _IsShowGeometries As Boolean
    Private _IsShowUserGeometries As Boolean
    Private _User_Point_Start As System.Drawing.Point
    Private _User_Point_Current As System.Drawing.Point
    Private _User_Points As List(Of NetTopologySuite.Geometries.Coordinate)
    Private _User_Pen_Color As System.Drawing.Color
    Private _User_Pen_DashStyle As System.Drawing.Drawing2D.DashStyle
    Private _User_Pen_Width As Integer
    Private _User_Rect As System.Drawing.Rectangle
    Private _User_Drawing As Boolean
    Private _User_Edit_Point_Index As Integer
    Private _User_Edit_Points As List(Of clsMap.udtEditPoint)
    Private _User_Edit_LastMode As clsMap.eMapFunction
    Private _Geom_ZoomExtent_All As DotSpatial.Data.Extent
    Private _Geom_ZoomExtent As DotSpatial.Data.Extent
    Private _Geom_PROJ4 As String
    Private _FeatureSet_Fundpunkt As DotSpatial.Data.IFeatureSet
    Private _FeatureSet_Polygons As DotSpatial.Data.IFeatureSet
    Private _FeatureSet_PolyLines As DotSpatial.Data.IFeatureSet
    Private _FeatureSet_Points As DotSpatial.Data.IFeatureSet
    Private _FeatureSet_User_Points As DotSpatial.Data.IFeatureSet
    Private _FeatureSet_User_Lines As DotSpatial.Data.IFeatureSet
    Private _FeatureSet_User_Polygons As DotSpatial.Data.IFeatureSet
    Private _Layer_Image As DotSpatial.Controls.IMapLayer
    Private _Layer_Fundpunkt As DotSpatial.Symbology.FeatureLayer
    Private _Layer_Polygons As DotSpatial.Symbology.FeatureLayer
    Private _Layer_PolyLines As DotSpatial.Symbology.FeatureLayer
    Private _Layer_Points As DotSpatial.Symbology.FeatureLayer
    Private _Layer_User_Points As DotSpatial.Symbology.FeatureLayer
    Private _Layer_User_Lines As DotSpatial.Symbology.FeatureLayer
    Private _Layer_User_Polygons As DotSpatial.Symbology.FeatureLayer
    Private Const cProj4WGS As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs"
    Private Const cPointExtentDiffX As Double = 0.02
    Private Const cPointExtentDiffY As Double = 0.006
    Private transitionManager As DevExpress.Utils.Animation.TransitionManager
    Private transition2 As New DevExpress.Utils.Animation.Transition
    Private pictureEdit As DevExpress.XtraEditors.PictureEdit
    Private Const cRibbon_Group_Fundpunkt As Integer = 1000
    Private Const cRibbon_Group_Kartenmodus As Integer = 1001
    Private Const cRibbon_Group_Ansicht As Integer = 1002
    Private Const cRibbon_Group_Tools As Integer = 1003
    Private Const cRibbon_Group_Speichern As Integer = 1004
    Private Const cRibbon_Group_Kartentools As Integer = 1005
    Private Const cRibbon_Group_Digitalisieren As Integer = 1006
    Private Const cCMenu_MenuKartentypen As Integer = 1501
    Private Const cCMenu_MenuBundeslaender As Integer = 1502
    Private Const cCMenu_MenuDigitalisieren As Integer = 1503
    Private Const cCMenu_MenuRegionen As Integer = 1504
    Private Const cCMenu_Fundpunkt_setzen As Integer = 2001
    Private Const cCMenu_Fundpunkt_loeschen As Integer = 2002
    Private Const cCMenu_Zoom_Plus As Integer = 2003
    Private Const cCMenu_Zoom_Minus As Integer = 2004
    Private Const cCMenu_Karte_verschieben As Integer = 2005
    Private Const cCMenu_Zoom_auf_Raster As Integer = 2006
    Private Const cCMenu_Zoom_auf_Fundpunkt As Integer = 2007
    Private Const cCMenu_Zoom_auf_Geometrie As Integer = 2008
    Private Const cCMenu_Karte_neu_laden As Integer = 2009
    Private Const cCMenu_Ortssuche As Integer = 2010
    Private Const cCMenu_Geometrien_anzeigen As Integer = 2011
    Private Const cCMenu_Karte_speichern As Integer = 2012
    Private Const cCMenu_Kartencache As Integer = 2014
    Private Const cCMenu_Kartenkacheln_anzeigen As Integer = 2015
    Private Const cCMenu_Fundpunkt_speichern As Integer = 2016
    Private Const cCMenu_Toogle_Uebersicht_Karte As Integer = 2017
    Private Const cCMenu_ShowLastURL As Integer = 2018
    Private Const cCMenu_Fundpunkt_anzeigen As Integer = 2019
    Private Const cCMenu_UserGeometrien_anzeigen As Integer = 2020
    Private Const cCMenu_Shape_Point_Edit As Integer = 2021
    Private Const cCMenu_Shape_Line_Edit As Integer = 2022
    Private Const cCMenu_Shape_Rect_Edit As Integer = 2023
    Private Const cCMenu_Shape_Polygon_Edit As Integer = 2024
    Private Const cCMenu_Shape_Trash As Integer = 2025
    Private Const cCMenu_Shape_Edit_Features As Integer = 2026
    Private Const cCMenu_ShowWMSInfo As Integer = 2027

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents Map As DotSpatial.Controls.Map
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents stlReferenzsystem As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlRasterItem As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlCoordinates As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlMap As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlRegion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TimerCoords As System.Windows.Forms.Timer
    Friend WithEvents KryptonSplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents SearchPlaces As NORNERIO.MultiBaseCS.UserControls.SearchPlaces
    Friend WithEvents KryptonRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon
    Friend WithEvents Tab_Fundpunktanzeige As ComponentFactory.Krypton.Ribbon.KryptonRibbonTab

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Es kann mit dem Windows Form-Designer bearbeitet werden.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim clsApplication3 As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = New NORNERIO.MultiBaseCS.BaseClasses.clsApplication()
        Dim clsProxyProperties4 As NORNERIO.Standard.BaseClasses.clsProxyProperties = New NORNERIO.Standard.BaseClasses.clsProxyProperties()
        Dim clsApplication1 As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = New NORNERIO.MultiBaseCS.BaseClasses.clsApplication()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMap))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.stlReferenzsystem = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlRasterItem = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlCoordinates = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlMap = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stlRegion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TimerCoords = New System.Windows.Forms.Timer(Me.components)
        Me.KryptonSplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.SearchPlaces = New NORNERIO.MultiBaseCS.UserControls.SearchPlaces()
        Me.OverViewMap = New NORNERIO.MultiBaseCS.UserControls.DevEx.OverViewMap()
        Me.Map = New DotSpatial.Controls.Map()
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
        Me.stlMap.Size = New System.Drawing.Size(180, 19)
        Me.stlMap.Spring = True
        Me.stlMap.Text = "ToolStripStatusLabel1"
        Me.stlMap.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stlRegion
        '
        Me.stlRegion.Name = "stlRegion"
        Me.stlRegion.Size = New System.Drawing.Size(120, 19)
        Me.stlRegion.Text = "ToolStripStatusLabel1"
        Me.stlRegion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KryptonSplitContainer
        '
        Me.KryptonSplitContainer.ContainerBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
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
        Me.KryptonSplitContainer.Panel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonSplitContainer.Panel1MinSize = 250
        '
        'KryptonSplitContainer.Panel2
        '
        Me.KryptonSplitContainer.Panel2.Controls.Add(Me.OverViewMap)
        Me.KryptonSplitContainer.Panel2.Controls.Add(Me.Map)
        Me.KryptonSplitContainer.Panel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonSplitContainer.SeparatorStyle = CType(1, ComponentFactory.Krypton.Toolkit.SeparatorStyle)
        Me.KryptonSplitContainer.Size = New System.Drawing.Size(915, 278)
        Me.KryptonSplitContainer.SplitterDistance = 250
        Me.KryptonSplitContainer.TabIndex = 6
        '
        'SearchPlaces
        '
        clsApplication3.DisableTimer = False
        clsApplication3.ErrorDebugInfo = ""
        clsApplication3.ErrorLine = 0
        clsApplication3.ErrorNumber = 0
        Me.SearchPlaces.Application = clsApplication3
        Me.SearchPlaces.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SearchPlaces.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchPlaces.Location = New System.Drawing.Point(0, 0)
        Me.SearchPlaces.Name = "SearchPlaces"
        clsProxyProperties4.Password = ""
        clsProxyProperties4.Port = 0
        clsProxyProperties4.ProxyType = NORNERIO.Standard.BaseClasses.Enums.eProxyType.eNoProxy
        clsProxyProperties4.URL = ""
        clsProxyProperties4.UserName = ""
        Me.SearchPlaces.Size = New System.Drawing.Size(250, 278)
        Me.SearchPlaces.TabIndex = 0
        '
        'OverViewMap
        '
        Me.OverViewMap.AllowUserMaps = False
        Me.OverViewMap.AllowUserSelectBox = True
        clsApplication1.DisableTimer = False
        clsApplication1.ErrorDebugInfo = ""
        clsApplication1.ErrorLine = 0
        clsApplication1.ErrorNumber = 0
        Me.OverViewMap.Application = clsApplication1
        Me.OverViewMap.Caption_Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OverViewMap.Caption_Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.OverViewMap.Caption_Position = New System.Drawing.Point(10, 10)
        Me.OverViewMap.Caption_Text = ""
        Me.OverViewMap.FileName = ""
        Me.OverViewMap.Fundpunkt_Visible = False
        Me.OverViewMap.IsShowContextMenu = False
        Me.OverViewMap.IsShowInfos = False
        Me.OverViewMap.IsShowRaster = True
        Me.OverViewMap.IsShowRasterInfo = True
        Me.OverViewMap.Legend_Position = New System.Drawing.Point(0, 0)
        Me.OverViewMap.Location = New System.Drawing.Point(0, 0)
        Me.OverViewMap.MaxLayers = 1
        Me.OverViewMap.Name = "OverViewMap"
        Me.OverViewMap.RasterColor = System.Drawing.Color.Gray
        Me.OverViewMap.RasterSelectionColor = System.Drawing.Color.Red
        Me.OverViewMap.RasterWidth = CType(0.5R, Double)
        Me.OverViewMap.SelectionColor = System.Drawing.Color.Red
        Me.OverViewMap.Size = New System.Drawing.Size(660, 346)
        Me.OverViewMap.TabIndex = 0
        '
        'Map
        '
        Me.Map.AllowDrop = True
        Me.Map.BackColor = System.Drawing.Color.White
        Me.Map.CollisionDetection = False
        Me.Map.ExtendBuffer = False
        Me.Map.FunctionMode = CType(7, DotSpatial.Controls.FunctionMode)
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
        Me.Map.ZoomOutFartherThanMaxExtent = True
        '
        'KryptonRibbon
        '
        Me.KryptonRibbon.AllowFormIntegrate = False
        Me.KryptonRibbon.InDesignHelperMode = False
        Me.KryptonRibbon.Name = "KryptonRibbon"
        Me.KryptonRibbon.QATLocation = CType(2, ComponentFactory.Krypton.Ribbon.QATLocation)
        Me.KryptonRibbon.RibbonAppButton.AppButtonVisible = False
        Me.KryptonRibbon.RibbonShortcuts.ToggleKeyboardAccess1 = System.Windows.Forms.Keys.Menu
        Me.KryptonRibbon.RibbonTabs.AddRange(New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab() {Me.Tab_Fundpunktanzeige})
        Me.KryptonRibbon.SelectedTab = Me.Tab_Fundpunktanzeige
        Me.KryptonRibbon.ShowMinimizeButton = False
        Me.KryptonRibbon.Size = New System.Drawing.Size(915, 115)
        Me.KryptonRibbon.TabIndex = 1
        '
        'Tab_Fundpunktanzeige
        '
        Me.Tab_Fundpunktanzeige.Text = "Fundpunktanzeige"
        '
        'frmMap
        '
        Me.ClientSize = New System.Drawing.Size(915, 417)
        Me.Controls.Add(Me.KryptonSplitContainer)
        Me.Controls.Add(Me.KryptonRibbon)
        Me.Controls.Add(Me.StatusStrip)
        Me.CustomCaptionArea = New System.Drawing.Rectangle(131, 0, 784, 26)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmMap"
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
    Friend WithEvents OverViewMap As NORNERIO.MultiBaseCS.UserControls.DevEx.OverViewMap
End Class
