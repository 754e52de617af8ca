' Holds the state and computed values of a map form built on a GMap.NET control: overlay
' references for displayed and user-drawn geometries, drawing-mode and visibility flags, lazily
' created tile caches and service lists, and derived values such as view-corner tile numbers,
' cache connection text and zoom extents. The constructor needs the application object first,
' because the child controls, the state selection and the zoom lookup all read it. It then adds
' the seven overlays in a fixed order. The visibility and fill setters call RefreshButtons and
' then a refresh routine, so the buttons and the map follow each change. Per-key overlay
' visibility sits in a dictionary that is filled from the registry and written back to it.
Imports NORNERIO.Standard.Components
Imports DevExpress.Utils.Extensions
Imports NetTopologySuite.Geometries
Imports System.Data.SqlClient
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports DotSpatial.Symbology
Imports NORNERIO.MultiBaseCS.UserControls.clsMap
Imports NORNERIO.Standard.KryptonEx
Imports GMap.NET
Imports GMap.NET.ObjectModel
Imports LocationPicker
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.PropertyGrid
Imports DotSpatial.Data
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Controls
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard

Partial Public Class frmMapGMap
    Inherits KryptonForm

#Region "Eigenschaften"

    ''' <summary>
    ''' Added last in the constructor, so it comes after all geometry overlays in the control's
    ''' Overlays collection.
    ''' </summary>
    Public Property OL_FindSpots As GMap.NET.WindowsForms.GMapOverlay
    ''' <summary>
    ''' Overlay, welcher die Punkte und Geometrien anzeigt
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OL_Points As GMap.NET.WindowsForms.GMapOverlay
    ''' <summary>
    ''' GeometrieCount totals Markers, Routes and Polygons across OL_Points, OL_Lines and
    ''' OL_Polygons; UserGeometrieCount does the same for the three OL_User_ overlays.
    ''' </summary>
    Public Property OL_Lines As GMap.NET.WindowsForms.GMapOverlay
    Public Property OL_Polygons As GMap.NET.WindowsForms.GMapOverlay
    Public Property OL_User_Points As GMap.NET.WindowsForms.GMapOverlay
    Public Property OL_User_Lines As GMap.NET.WindowsForms.GMapOverlay
    Public Property OL_User_Polygons As GMap.NET.WindowsForms.GMapOverlay

    ''' <summary>
    ''' Starts as Fundpunktanzeige, but the application constructor always overwrites it with its
    ''' MapControlModus argument.
    ''' </summary>
    Private _MapControlModus As clsMap.eMapControlModus = clsMap.eMapControlModus.Fundpunktanzeige
    Public Property MapControlModus As clsMap.eMapControlModus
        Get
            Return _MapControlModus
        End Get
        Set(value As clsMap.eMapControlModus)
            _MapControlModus = value
        End Set
    End Property

    ''' <summary>
    ''' The only drawing flag that starts True; the four draw-type flags below start False, so no
    ''' drawing type is enabled until a caller sets one.
    ''' </summary>
    Private _AllowUserDrawOnlyOne As Boolean = True
    Public Property AllowUserDrawOnlyOne As Boolean
        Get
            Return _AllowUserDrawOnlyOne
        End Get
        Set(value As Boolean)
            _AllowUserDrawOnlyOne = value
        End Set
    End Property

    Private _AllowUserDrawRects As Boolean = False
    Public Property AllowUserDrawRects As Boolean
        Get
            Return _AllowUserDrawRects
        End Get
        Set(value As Boolean)
            _AllowUserDrawRects = value
        End Set
    End Property

    Private _AllowUserDrawPolygons As Boolean = False
    Public Property AllowUserDrawPolygons As Boolean
        Get
            Return _AllowUserDrawPolygons
        End Get
        Set(value As Boolean)
            _AllowUserDrawPolygons = value
        End Set
    End Property

    Private _AllowUserDrawPoints As Boolean = False
    Public Property AllowUserDrawPoints As Boolean
        Get
            Return _AllowUserDrawPoints
        End Get
        Set(value As Boolean)
            _AllowUserDrawPoints = value
        End Set
    End Property

    Private _AllowUserDrawLines As Boolean = False
    Public Property AllowUserDrawLines As Boolean
        Get
            Return _AllowUserDrawLines
        End Get
        Set(value As Boolean)
            _AllowUserDrawLines = value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage with no default, so it reads 0 until it is set.
    ''' </summary>
    Private _ZoomToRaster As Integer

    Public Property ZoomToRaster As Integer
        Get
            Return _ZoomToRaster
        End Get
        Set(value As Integer)
            _ZoomToRaster = value
        End Set
    End Property

    Private _AllowEdit As Boolean

    Public Property AllowEdit As Boolean
        Get
            Return _AllowEdit
        End Get
        Set(value As Boolean)
            _AllowEdit = value
        End Set
    End Property

    Private _IsShowBundeslaender As Boolean = True

    Public Property IsShowBundeslaender As Boolean
        Get
            Return _IsShowBundeslaender
        End Get
        Set(value As Boolean)
            _IsShowBundeslaender = value
        End Set
    End Property

    ''' <summary>
    ''' _ApplyCoordinates and _ApplyGeometries can be read from outside only through
    ''' IsApplyCoordinates and IsApplyGeometries.
    ''' </summary>
    Private _AllowEditCache As Boolean = True
    Private _IsLoaded As Boolean = False
    Private _ApplyCoordinates As Boolean = False
    Private _ApplyGeometries As Boolean = False
    Private _IsFirstResized As Boolean = False
    Private _HasWebConnection As Boolean = False
    Private _IsShowGridLines As Boolean = False

    ''' <summary>
    ''' These display flags start True and are changed through the IsShow… and IsFillPolygons
    ''' setters, which also refresh the buttons and the map.
    ''' </summary>
    Private _IsShowFundpunkt As Boolean = True
    Private _IsShowGeometries As Boolean = True
    Private _IsFillPolygons As Boolean = True
    Private _IsShowUserGeometries As Boolean = True

    ''' <summary>
    ''' Ersatzfunktion für IsFormInit (Windows Zustand geht nicht)
    ''' </summary>
    ''' <remarks></remarks>
    Private _IsInit As Boolean = False

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can bind to the events of whatever point object
    ''' the Fundpunkt setter assigns.
    ''' </summary>
    Private WithEvents _Fundpunkt As clsFundpunkt

#Region "TileBottomRight"

    ''' <summary>
    ''' Maps the bottom-right corner of the visible area to pixel coordinates at the current zoom,
    ''' then to a tile number. With 256-pixel tiles, pixel (1000, 600) gives tile (3, 2). CInt
    ''' rounds the fractional zoom to the nearest whole number, so 12.4 becomes 12 and 12.5 becomes
    ''' 12 (banker's rounding).
    ''' </summary>
    Private ReadOnly Property TileBottomRight As NORNERIO.Standard.GIS.GMapViewer.udtTileData
        Get
            Dim TileData As NORNERIO.Standard.GIS.GMapViewer.udtTileData
            TileData = New NORNERIO.Standard.GIS.GMapViewer.udtTileData

            Dim rectNew As GMap.NET.RectLatLng = GMapControl.ViewArea

            Dim pc As GMap.NET.GPoint = GMapControl.MapProvider.Projection.FromLatLngToPixel(rectNew.LocationRightBottom, CInt(GMapControl.Zoom))

            ' method to turn pixel coordinates into tile numbers 
            Dim tile As GMap.NET.GPoint = GMapControl.MapProvider.Projection.FromPixelToTileXY(pc)

            TileData.X = tile.X
            TileData.Y = tile.Y
            TileData.Zoom = CInt(GMapControl.Zoom)

            Return TileData
        End Get
    End Property

#End Region

#Region "TileTopLeft"

    ''' <summary>
    ''' Same conversion as TileBottomRight, but for the top-left corner; the two results bound the
    ''' tile range shown on screen.
    ''' </summary>
    Private ReadOnly Property TileTopLeft As NORNERIO.Standard.GIS.GMapViewer.udtTileData
        Get
            Dim TileData As NORNERIO.Standard.GIS.GMapViewer.udtTileData
            TileData = New NORNERIO.Standard.GIS.GMapViewer.udtTileData

            Dim rectNew As GMap.NET.RectLatLng = GMapControl.ViewArea

            Dim pc As GMap.NET.GPoint = GMapControl.MapProvider.Projection.FromLatLngToPixel(rectNew.LocationTopLeft, CInt(GMapControl.Zoom))

            ' method to turn pixel coordinates into tile numbers 
            Dim tile As GMap.NET.GPoint = GMapControl.MapProvider.Projection.FromPixelToTileXY(pc)

            TileData.X = tile.X
            TileData.Y = tile.Y
            TileData.Zoom = CInt(GMapControl.Zoom)

            Return TileData
        End Get
    End Property

#End Region

#Region "MapSources"

    ''' <summary>
    ''' Created on first access from the WebTileFileCache parameter, then reused for every later
    ''' access.
    ''' </summary>
    Private ReadOnly Property FileCache As GMap.NET.PureImageCache
        Get
            If _FileCache Is Nothing Then _FileCache = NORNERIO.Standard.GIS.clsFunctions.GetGMapFileCache(_App.Parameter.WebTileFileCache.Value)
            Return _FileCache
        End Get
    End Property

    ''' <summary>
    ''' Created on first access from the tile-server connection-string parameter, with an empty
    ''' second argument, then reused.
    ''' </summary>
    Private ReadOnly Property ServerCache As GMap.NET.PureImageCache
        Get
            If _ServerCache Is Nothing Then _ServerCache = NORNERIO.Standard.GIS.clsFunctions.GetGMapServerCache(_App.Parameter.ConnectionStringWebTileServer.Value, "")
            Return _ServerCache
        End Get
    End Property

#End Region

#End Region

#Region "Funktionen"


    ''' <summary>
    ''' Loaded only when an application object is present. Without one it returns Nothing, and the
    ''' next access tries again because the field is still Nothing.
    ''' </summary>
    Public ReadOnly Property WMSServices As clsWMSServices
        Get
            If _WMSServices Is Nothing Then
                If _App IsNot Nothing Then _WMSServices = _App.NetObjects.GetWMSServices(clsWMSService.eLayerType.WebTileService)
            End If

            Return _WMSServices
        End Get
    End Property

    ''' <summary>
    ''' Unlike WMSServices there is no check on _App, so the application must be set before the
    ''' first access.
    ''' </summary>
    Public ReadOnly Property GMapMaps As clsGMapMaps
        Get
            If _GMapMaps Is Nothing Then
                _GMapMaps = _App.NetObjects.GetWMTSProvider()
            End If
            Return _GMapMaps
        End Get
    End Property

    ''' <summary>
    ''' Builds a provider-prefixed connection string from the type of the control's current primary
    ''' cache and normalizes it through clsUDLData. For example, an MS SQL cache with "Data
    ''' Source=x" becomes "Provider=sqlncli;Data Source=x;" before parsing. It returns "" when no
    ''' primary cache exists.
    ''' </summary>
    Public ReadOnly Property ServerCacheConnectionStringText As String
        Get
            Dim ConnectionString As String = ""

            If GMapControl.Manager.PrimaryCache Is Nothing Then
                Return ""
            Else

                If TypeOf GMapControl.Manager.PrimaryCache Is GMap.NET.CacheProviders.MsSQLPureImageCache Then
                    ConnectionString = CType(GMapControl.Manager.PrimaryCache, GMap.NET.CacheProviders.MsSQLPureImageCache).ConnectionString & ";"
                    ConnectionString = "Provider=sqlncli;" & ConnectionString
                ElseIf TypeOf GMapControl.Manager.PrimaryCache Is GMap.NET.CacheProviders.OraclePureImageCache Then
                    ConnectionString = CType(GMapControl.Manager.PrimaryCache, GMap.NET.CacheProviders.OraclePureImageCache).ConnectionString & ";"
                    ConnectionString = "Provider=oracle;" & ConnectionString
                ElseIf TypeOf GMapControl.Manager.PrimaryCache Is GMap.NET.CacheProviders.PostgreSQLPureImageCache Then
                    ConnectionString = CType(GMapControl.Manager.PrimaryCache, GMap.NET.CacheProviders.PostgreSQLPureImageCache).ConnectionString & ";"
                    ConnectionString = "Provider=NPGSQL;" & ConnectionString
                End If

                ' Still empty when the primary cache is none of the three database types (for
                ' example a file cache), so the application's map setting is returned instead.
                If ConnectionString.Trim = "" Then
                    Return _App.Map.GMap_ServerCacheConnectionStringText
                Else
                    Dim oUDL As New clsUDLData
                    oUDL.FromConnectionString(ConnectionString)
                    Return oUDL.ConnectionString
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the SQL CE cache location when that is the active primary cache; in every other case it
    ''' falls back to the WebTileFileCache parameter.
    ''' </summary>
    Public ReadOnly Property FileCacheFolder As String
        Get
            If GMapControl.Manager.PrimaryCache IsNot Nothing Then
                If TypeOf GMapControl.Manager.PrimaryCache Is GMap.NET.CacheProviders.MsSQLCePureImageCache Then Return CType(GMapControl.Manager.PrimaryCache, GMap.NET.CacheProviders.MsSQLCePureImageCache).CacheLocation
            End If
            Return _App.Parameter.WebTileFileCache.Value
        End Get
    End Property

    ''' <summary>
    ''' Starts from a copy of the stored extent and widens it by the envelope of each user geometry.
    ''' The point is added only when an extent already exists, so with no stored extent and no user
    ''' geometries the result is Nothing, even if a point is set.
    ''' </summary>
    Public ReadOnly Property Geom_ZoomExtent As Extent
        Get
            Dim ZoomExtent As Extent = Nothing

            If _Geom_ZoomExtent IsNot Nothing Then ZoomExtent = New Extent(_Geom_ZoomExtent.ToEnvelope)

            For Each UserGeometry As NetTopologySuite.Geometries.Geometry In GetUserGeometries()
                If ZoomExtent Is Nothing Then
                    ZoomExtent = New Extent(UserGeometry.EnvelopeInternal)
                Else
                    ExpandExtent(ZoomExtent, UserGeometry)
                End If
            Next

            If ZoomExtent Is Nothing Then
                Return ZoomExtent
            Else
                If _Fundpunkt IsNot Nothing Then
                    ' Both coordinates are compared, and only (0, 0) is skipped; a point at X=0,
                    ' Y=5 still widens the extent.
                    If _Fundpunkt.X <> 0 Or _Fundpunkt.Y <> 0 Then ExpandExtent(ZoomExtent, _Fundpunkt.X, _Fundpunkt.Y)
                End If
                Return ZoomExtent
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same union as Geom_ZoomExtent but from the second stored extent, and the point is never
    ''' added.
    ''' </summary>
    Public ReadOnly Property Geom_ZoomExtent_All As Extent
        Get
            Dim ZoomExtent As Extent = Nothing

            If _Geom_ZoomExtent_All IsNot Nothing Then ZoomExtent = New Extent(_Geom_ZoomExtent_All.ToEnvelope)

            For Each UserGeometry As NetTopologySuite.Geometries.Geometry In GetUserGeometries()
                If ZoomExtent Is Nothing Then
                    ZoomExtent = New Extent(UserGeometry.EnvelopeInternal)
                Else
                    ExpandExtent(ZoomExtent, UserGeometry)
                End If
            Next

            Return ZoomExtent
        End Get
    End Property

    ''' <summary>
    ''' Created together with the form; WithEvents lets their item events be handled through Handles
    ''' clauses.
    ''' </summary>
    Private WithEvents _ContextMenuBundeslandauswahl As New ContextMenuStrip
    Private WithEvents _ContextMenuKartentypen As New ContextMenuStrip
    Private WithEvents _ContextMenuOverlays As New ContextMenuStrip
    Private WithEvents _ContextMenuDigitalisieren As New ContextMenuStrip

    ''' <summary>
    ''' Order matters here. InitializeComponent must run before any control is touched, and _App
    ''' must be assigned before the child controls, SetNewBundesland and the zoom lookup read it.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal MapControlModus As clsMap.eMapControlModus)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        Me.MapControlModus = MapControlModus

        _DialogResult = DialogResult.Cancel

        Me.OverViewMap.Application = _App
        Me.SearchPlaces.Application = _App

        _IsLoaded = False
        _IsInit = False
        GMapControl.Dock = DockStyle.Fill
        OverViewMap.Dock = DockStyle.Fill
        SearchPlaces.Dock = DockStyle.Left
        ' The left split panel starts collapsed, so only the map area is visible at first.
        KryptonSplitContainer.Panel1Collapsed = True

        Create_ModulRibbonButtons()

        stlRasterItem.Text = ""
        stlMap.Text = ""
        stlCoordinates.Text = ""
        stlReferenzsystem.Text = "Geographische Koordinaten (WGS 84)"
        stlRegion.Text = ""

        SetNewBundesland(_App.System.Bundesland)

        ' Overlays go in as polygons, user polygons, lines, user lines, points, user points, find
        ' spots. GMap.NET paints them in collection order, so points are drawn over lines and
        ' lines over polygons.
        OL_Polygons = New GMap.NET.WindowsForms.GMapOverlay("OL_Polygons")
        GMapControl.Overlays.Add(OL_Polygons)
        OL_Polygons.Markers.Clear()

        OL_User_Polygons = New GMap.NET.WindowsForms.GMapOverlay("OL_User_Polygons")
        GMapControl.Overlays.Add(OL_User_Polygons)
        OL_User_Polygons.Markers.Clear()

        OL_Lines = New GMap.NET.WindowsForms.GMapOverlay("OL_Lines")
        GMapControl.Overlays.Add(OL_Lines)
        OL_Lines.Markers.Clear()

        OL_User_Lines = New GMap.NET.WindowsForms.GMapOverlay("OL_User_Lines")
        GMapControl.Overlays.Add(OL_User_Lines)
        OL_User_Lines.Markers.Clear()

        OL_Points = New GMap.NET.WindowsForms.GMapOverlay("OL_Points")
        GMapControl.Overlays.Add(OL_Points)
        OL_Points.Markers.Clear()

        OL_User_Points = New GMap.NET.WindowsForms.GMapOverlay("OL_User_Points")
        GMapControl.Overlays.Add(OL_User_Points)
        OL_User_Points.Markers.Clear()

        OL_FindSpots = New GMap.NET.WindowsForms.GMapOverlay("OL_FindSpots")
        GMapControl.Overlays.Add(OL_FindSpots)
        OL_FindSpots.Markers.Clear()

        Dim ZoomStep As Integer

        ' When IsSaveZoomStep is on, the last zoom is read from the registry, with cPointZoom as
        ' the default; otherwise cPointZoom is always used.
        If Application.Map.IsSaveZoomStep Then
            ZoomStep = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", cPointZoom)
        Else
            ZoomStep = cPointZoom
        End If

        GMapControl.Zoom = ZoomStep

    End Sub

    ''' <summary>
    '''  New-Eigenschaft; So hat der Designer Zugriff.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Besides storing the application, it clears _IsInit so the form counts as uninitialized for
    ''' the new application, and it passes the application on to the overview map and place search
    ''' controls.
    ''' </summary>
    <Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value

            _IsInit = False

            Me.OverViewMap.Application = _App
            Me.SearchPlaces.Application = _App
        End Set
    End Property

    ''' <summary>
    ''' Each assignment redraws the point through SetFundpunkt, so the new marker type shows at
    ''' once.
    ''' </summary>
    Public Property MarkerType As eGMapMarkerTypes
        Get
            Return _MarkerType
        End Get
        Set(value As eGMapMarkerTypes)
            _MarkerType = value
            SetFundpunkt()
        End Set
    End Property

    Public ReadOnly Property IsApplyCoordinates As Boolean
        Get
            Return _ApplyCoordinates
        End Get
    End Property

    Public ReadOnly Property IsApplyGeometries As Boolean
        Get
            Return _ApplyGeometries
        End Get
    End Property

    ''' <summary>
    ''' The value is trimmed on assignment, so it must not be Nothing.
    ''' </summary>
    Public Property PlaceName As String
        Get
            Return _PlaceName
        End Get
        Set(value As String)
            _PlaceName = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Refreshes the buttons first and then reapplies the polygon fill to the map.
    ''' </summary>
    Public Property IsFillPolygons As Boolean
        Get
            Return _IsFillPolygons
        End Get
        Set(value As Boolean)
            _IsFillPolygons = value
            RefreshButtons()
            RefreshFillPolygons()
        End Set
    End Property

    ''' <summary>
    ''' This and the next two setters share one pattern: store the flag, update the button states,
    ''' then reapply overlay visibility.
    ''' </summary>
    Public Property IsShowGeometrien As Boolean
        Get
            Return _IsShowGeometries
        End Get
        Set(value As Boolean)
            _IsShowGeometries = value
            RefreshButtons()
            RefreshOverlaysVisible()
        End Set
    End Property

    Public Property IsShowUserGeometrien As Boolean
        Get
            Return _IsShowUserGeometries
        End Get
        Set(value As Boolean)
            _IsShowUserGeometries = value
            RefreshButtons()
            RefreshOverlaysVisible()
        End Set
    End Property

    Public Property IsShowFundpunkt As Boolean
        Get
            Return _IsShowFundpunkt
        End Get
        Set(value As Boolean)
            _IsShowFundpunkt = value
            RefreshButtons()
            RefreshOverlaysVisible()
        End Set
    End Property

    ''' <summary>
    ''' Passes the value straight to the map control, which draws or hides the tile grid.
    ''' </summary>
    Public Property IsShowTileGridLines As Boolean
        Get
            Return _IsShowGridLines
        End Get
        Set(value As Boolean)
            _IsShowGridLines = value
            GMapControl.ShowTileGridLines = value
        End Set
    End Property

    ''' <summary>
    ''' Computed on every access from the point's X, Y and PROJ4 values, with nothing cached;
    ''' returns Nothing when no point is set.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property FundpunktRasterItem As NORNERIO.Standard.GIS.clsRasterItem
        Get
            If _Fundpunkt Is Nothing Then
                Return Nothing
            Else
                Return _App.NetObjects.GISFunctions.GetTK25Item(_Fundpunkt.X, _Fundpunkt.Y, _Fundpunkt.PROJ4)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Assigning a point, including Nothing, triggers SetFundpunkt to update the map display.
    ''' </summary>
    <Browsable(False)>
    Public Property Fundpunkt As clsFundpunkt
        Get
            Return _Fundpunkt
        End Get
        Set(value As clsFundpunkt)
            _Fundpunkt = value
            SetFundpunkt()
        End Set
    End Property

    ''' <summary>
    ''' Adds marker, route and polygon counts across the user overlays, for example 2 + 1 + 3 = 6.
    ''' Valid only once all three overlays exist: a Nothing in any term makes the nullable sum
    ''' Nothing, and .Value then throws.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property UserGeometrieCount As Integer
        Get
            Return (OL_User_Points?.Markers?.Count + OL_User_Lines?.Routes?.Count + OL_User_Polygons?.Polygons?.Count).Value
        End Get
    End Property

    ''' <summary>
    ''' Same summation as UserGeometrieCount over the three non-user overlays, with the same need
    ''' for all three to exist.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property GeometrieCount As Integer
        Get
            Return (OL_Points?.Markers?.Count + OL_Lines?.Routes?.Count + OL_Polygons?.Polygons?.Count).Value
        End Get
    End Property

    ''' <summary>
    ''' Keys are stored trimmed and upper-cased, so " points " and "POINTS" share one entry.
    ''' </summary>
    Private _OverlayVisibleCache As New Dictionary(Of String, Boolean)

    ''' <summary>
    ''' On a cache miss the getter loads the value from the registry with "0" as the default, and
    ''' later reads come from the cache. The setter updates the cache, stores "1" or "0" in the
    ''' registry, and invalidates the map so it repaints.
    ''' </summary>
    Default Public Property IsOverlayVisible(ByVal Key As String) As Boolean
        Get
            Key = Key.Trim.ToUpper

            If Not _OverlayVisibleCache.ContainsKey(Key) Then
                _OverlayVisibleCache(Key) = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.frmMap_Overlays", Key & "_Visible", "0")
            End If

            Return _OverlayVisibleCache(Key)
        End Get
        Set(ByVal value As Boolean)
            Key = Key.Trim.ToUpper
            _OverlayVisibleCache(Key) = value
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, "UserControls.frmMap_Overlays", Key & "_Visible", IIf(value, "1", "0").ToString)

            GMapControl.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Clears only the first stored extent. Geom_ZoomExtent then comes from user geometries alone
    ''' and returns Nothing if there are none; Geom_ZoomExtent_All is not affected.
    ''' </summary>
    Public Sub ClearZoomExtent()
        _Geom_ZoomExtent = Nothing
    End Sub

#End Region

End Class
