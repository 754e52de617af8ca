' Exposes the map viewer's public events, its settings and lazily created helpers to the other
' parts of the class. Overlay visibility, WMS scale hints, tile grid, raster, polygon fill and
' vector visibility are kept in the registry through clsRegistry under AppTitle and RegistryName,
' so both must be set before those properties are read or written. Many setters then redraw: they
' invalidate the map control or call RefreshButtons, RefreshDrawPolygonFill or
' RefreshVectorVisible. The tile cache is resolved once, trying the server cache first and falling
' back to the file cache, and GMap_Cache_Connection opens a database connection that matches
' whichever cache type resulted. Setting the Bing or Here key properties pushes the new values
' into the current map provider through UpdateMapProviderKey.
Imports NORNERIO.Standard.GIS.clsFunctions
Imports NORNERIO.Standard.GIS.clsGMapFunctions
Imports NORNERIO.Standard.GIS.clsWMSServices

Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.CacheProviders
Imports GMap.NET.MapProviders
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports System.Device.Location

Imports DotSpatial.Projections
Imports DotSpatial.Topology

Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports DotSpatial.Controls

Imports NORNERIO.Standard.GIS.clsCoordinateSystem

Imports GMap.NET.MapProviders.GMapProvider
Imports NORNERIO.Standard.GIS.clsCoordinateSystems
Imports NORNERIO.Standard.GIS.clsGMapMaps
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.Controls
Imports GeoAPI.Geometries

Partial Public Class GMapViewer
   Inherits UserControl


   Public Event ContextMenu_MapType_BeforeOpening As ContextMenu_MapType_BeforeOpeningEventHandler

   Public Event ItemsSelected As ItemsSelectedEventHandler

   Public Event ItemsIdentify As ItemsIdentifyEventHandler

   Public Event MapClicked As MapClickedEventHandler
   Public Event GetClickCoords As GetClickCoordsEventHandler
   Public Event OnTileLoadStart As OnTileLoadStartEventHandler
   Public Event DeleteMapViewTiles As DeleteMapViewTilesEventHandler
   Public Event SelectOverlayLayers As SelectOverlayLayersEventHandler

   ''' <summary>
   ''' Returns the field's dictionary instance itself, so callers that add or remove entries change
   ''' the viewer's own set of overlay services.
   ''' </summary>
   Public ReadOnly Property OverlayMaps() As Dictionary(Of String, clsWMSService)
      Get
         Return _OverlayMaps
      End Get
   End Property

   Private ReadOnly Property Factory As GeometryFactory
      Get
         Return _FactoryClass.Factory
      End Get
   End Property
   ''' <summary>
   ''' Ein Scale-Hint berechnet sich wie folgt: Ein Quadrat der Seitenlänge 1 Pixel wird in die rechte untere Ecke des angezeigten Bildes gesteckt, in das original System projiziert und hat dort eine Fläche. Der ScaleHint berechnet somit die Seitenlänge des Quadrates (wobei Pythagoras bemüht wird).
   ''' </summary>
   Public ReadOnly Property ScaleHint() As Double
      Get
         ' The view corners start as WGS84 longitude and latitude; the values read below are
         ' whatever ProjectPoint leaves in these variables after projecting to Web Mercator.
         Dim _Left As Double = Me.ViewArea.Left
         Dim _Bottom As Double = Me.ViewArea.Bottom

         Dim _Right As Double = Me.ViewArea.Right
         Dim _Top As Double = Me.ViewArea.Top

         Proj.ProjectPoint(_Left, _Bottom, cProj4WGS, clsCoordinateSystems.Proj4_WebMercator)
         Proj.ProjectPoint(_Right, _Top, cProj4WGS, clsCoordinateSystems.Proj4_WebMercator)

         ' Metres per pixel in each direction, taken over the whole view; for example a view 1000
         ' m wide on a 500 px control gives 2.
         Dim Delta_X As Double = (_Right - _Left) / Me.Width

         Dim Delta_Y As Double = (_Top - _Bottom) / Me.Height

         ' Pythagoras on the per-pixel steps: with Delta_X = 2 and Delta_Y = 2 the result is
         ' sqrt(8), about 2.83. A control with zero width or height makes the Double division
         ' yield infinity or NaN instead of throwing.
         Dim Dr_2 As Double = Delta_X * Delta_X + Delta_Y * Delta_Y

         Return Dr_2 ^ 0.5
      End Get
   End Property
   Public ReadOnly Property Zoom As Integer
      Get
         Return GMapControl.Zoom
      End Get
   End Property
   ''' <summary>
   ''' Gives the tile index under the top-left corner of the view at the current zoom; together with
   ''' TileBottomRight it bounds the tiles that cover the view.
   ''' </summary>
   Public ReadOnly Property TileTopLeft As udtTileData
      Get
         Dim _ViewArea As GMap.NET.RectLatLng
         Dim _Lefttop As GMap.NET.GPoint

         Dim _LeftTopTile As GPoint

         Dim _ZoomLevel As Integer
         Dim _GMap_Tile As New udtTileData

         _ViewArea = Me.GMapControl.ViewArea
         _ZoomLevel = Me.Zoom
         ' Lat/lng to global pixel coordinates at this zoom, then pixel to tile index; with
         ' 256-pixel tiles, pixel (1000, 600) falls in tile (3, 2).
         _Lefttop = Me.GMapControl.MapProvider.Projection.FromLatLngToPixel(_ViewArea.LocationTopLeft, _ZoomLevel)
         _LeftTopTile = Me.GMapControl.MapProvider.Projection.FromPixelToTileXY(_Lefttop)

         _GMap_Tile.X = _LeftTopTile.X
         _GMap_Tile.Y = _LeftTopTile.Y
         _GMap_Tile.Zoom = _ZoomLevel
         Return _GMap_Tile

      End Get
   End Property
   ''' <summary>
   ''' Opens a database connection matching the concrete type of the resolved tile cache; a cache of
   ''' any other type leaves the result Nothing.
   ''' </summary>
   Public ReadOnly Property GMap_Cache_Connection As Object
      Get
         Dim _TileCache As PureImageCache
         Dim _Resultat As Object = Nothing

         Dim _ConnectionString As String = ""

         ' Reading TileCache may create the cache on first use, trying the server cache and then
         ' the file cache.
         _TileCache = Me.TileCache

         ' The access helper is created once and reused by later calls.
         If _Acc Is Nothing Then _Acc = New clsAccess

         If TypeOf _TileCache Is SQLitePureImageCache Then
            ' File-based caches keep their database under CacheLocation in the TileDBv3 subfolder;
            ' only the file extension differs by cache type.
            _Resultat = _Acc.ConnectDataBase_File(DirectCast(_TileCache, SQLitePureImageCache).CacheLocation & "\TileDBv3\Data.db", "", False, False)
         ElseIf TypeOf _TileCache Is AccessPureImageCache Then
            _Resultat = _Acc.ConnectDataBase_File(DirectCast(_TileCache, AccessPureImageCache).CacheLocation & "\TileDBv3\Data.mdb", "", False, False)
         ElseIf TypeOf _TileCache Is MsSQLCePureImageCache Then
            _Resultat = _Acc.ConnectDataBase_File(DirectCast(_TileCache, MsSQLCePureImageCache).CacheLocation & "\TileDBv3\Data.sdf", "", False, False)
         ElseIf TypeOf _TileCache Is MsSQLPureImageCache Then
            _ConnectionString = DirectCast(_TileCache, MsSQLPureImageCache).ConnectionString
            ' Server caches reuse their own connection string, with an OLE DB provider name put in
            ' front to suit the access helper.
            _ConnectionString = "Provider=sqlncli;" & _ConnectionString

            _Resultat = _Acc.ConnectDataBase_ConnectionString(_ConnectionString, False)
         ElseIf TypeOf _TileCache Is OraclePureImageCache Then
            _ConnectionString = DirectCast(_TileCache, OraclePureImageCache).ConnectionString
            _ConnectionString = "Provider=oracle;" & _ConnectionString

            _Resultat = _Acc.ConnectDataBase_ConnectionString(_ConnectionString, False)
         ElseIf TypeOf _TileCache Is PostgreSQLPureImageCache Then
            _ConnectionString = DirectCast(_TileCache, PostgreSQLPureImageCache).ConnectionString
            _ConnectionString = "Provider=NPGSQL;" & _ConnectionString

            _Resultat = _Acc.ConnectDataBase_ConnectionString(_ConnectionString, False)
         End If

         Return _Resultat

      End Get
   End Property
   ''' <summary>
   ''' Same steps as TileTopLeft, but for the bottom-right corner of the view, giving the last tile
   ''' index in each direction.
   ''' </summary>
   Public ReadOnly Property TileBottomRight As udtTileData
      Get
         Dim _ViewArea As GMap.NET.RectLatLng
         Dim _BottomRight As GMap.NET.GPoint

         Dim _LBottomRightTile As GPoint

         Dim _ZoomLevel As Integer
         Dim _GMap_Tile As New udtTileData

         _ViewArea = Me.GMapControl.ViewArea
         _ZoomLevel = Me.Zoom
         _BottomRight = Me.GMapControl.MapProvider.Projection.FromLatLngToPixel(_ViewArea.LocationRightBottom, _ZoomLevel)
         _LBottomRightTile = Me.GMapControl.MapProvider.Projection.FromPixelToTileXY(_BottomRight)

         _GMap_Tile.X = _LBottomRightTile.X
         _GMap_Tile.Y = _LBottomRightTile.Y
         _GMap_Tile.Zoom = _ZoomLevel
         Return _GMap_Tile

      End Get
   End Property
   ''' <summary>
   ''' Only read when GMapMaps builds its list for the first time, so changing it afterwards does
   ''' not alter that list.
   ''' </summary>
   Public Property YandexEnabled() As Boolean
      Get
         Return _YandexEnabled
      End Get
      Set(ByVal value As Boolean)
         _YandexEnabled = value
      End Set
   End Property

   ''' <summary>
   ''' Top-Taskbar: Selekieren-Buttons: anzeigen, ja / nein? 
   ''' </summary>
   Public Property IsShowButtonSelectItems() As Boolean
      Get
         Return _IsShowButtonSelectItems
      End Get
      Set(value As Boolean)
         _IsShowButtonSelectItems = value
         ' Each IsShowButton setter redraws the taskbar right away, so every assignment triggers a
         ' refresh.
         Me.RefreshButtons()
      End Set
   End Property

   '''' <summary>
   '''' Top-Taskbar: Polygon-Füllung-Button anzeigen, ja / nein? 
   '''' </summary>
   Public Property IsShowButtonDrawPolygonFill() As Boolean
      Get
         Return _IsShowButtonDrawPolygonFill
      End Get
      Set(value As Boolean)
         _IsShowButtonDrawPolygonFill = value
         Me.RefreshButtons()
      End Set
   End Property

   '''' <summary>
   '''' Top-Taskbar: VectorVisible-Button anzeigen, ja / nein? 
   '''' </summary>
   Public Property IsShowButtonVectorVisible() As Boolean
      Get
         Return _IsShowButtonVectorVisible
      End Get
      Set(value As Boolean)
         _IsShowButtonVectorVisible = value
         Me.RefreshButtons()
      End Set
   End Property

   Public ReadOnly Property LastPositionMouseDown As GMap.NET.PointLatLng
      Get
         Return _Last_Position_MouseDown
      End Get
   End Property

   '''' <summary>
   '''' Top-Taskbar: Zoom-to-Fundpunkt-Button anzeigen, ja / nein? 
   '''' </summary>
   Public Property IsShowButtonZoomToFundpunkt() As Boolean
      Get
         Return _IsShowButtonZoomToFundpunkt
      End Get
      Set(value As Boolean)
         _IsShowButtonZoomToFundpunkt = value
         Me.RefreshButtons()
      End Set
   End Property

   '''' <summary>
   '''' Top-Taskbar: Zoom-to-Geometries-Button anzeigen, ja / nein? 
   '''' </summary>
   Public Property IsShowButtonZoomToGeometries() As Boolean
      Get
         Return _IsShowButtonZoomToGeometries
      End Get
      Set(value As Boolean)
         _IsShowButtonZoomToGeometries = value
         Me.RefreshButtons()
      End Set
   End Property

   ''' <summary>
   ''' Unlike the button flags, changing this triggers no refresh.
   ''' </summary>
   Public Property IsShowToolTips As Boolean
      Get
         Return _IsShowToolTips
      End Get
      Set(value As Boolean)
         _IsShowToolTips = value
      End Set
   End Property
   ''' <summary>
   ''' Default property, so viewer(key) reads or writes the maximum. Keys are trimmed and
   ''' lower-cased, so "WMS1 " and "wms1" share one entry; a missing entry reads as -1.
   ''' </summary>
   Default Public Property ScaleHintMax(Key As String) As Double
      Get
         Dim Wert As String = Registry.Get34uFormSetting("WMS-ScaleHints", Key.Trim().ToLower(), "ScaleHintMax", "-1")
         If Wert.Trim() = "" Then Return -1
         ' Values are stored with a comma as the decimal separator and read back by turning it
         ' into a point, so "0,5" becomes "0.5" and parses to 0.5 under the invariant culture.
         Return Double.Parse(Wert.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
      End Get
      Set(value As Double)
         ' The value is first formatted in the current culture and any point is then replaced by a
         ' comma, so 0.5 is stored as "0,5" whatever the culture. The map is invalidated
         ' afterwards so it redraws with the new limit.
         Registry.Save34uFormSetting("WMS-ScaleHints", Key.Trim().ToLower(), "ScaleHintMax", value.ToString().Replace(".", ","))
         Me.GMapControl.Invalidate()
      End Set
   End Property
   ''' <summary>
   ''' Same storage and key rules as ScaleHintMax, under the value name ScaleHintMin.
   ''' </summary>
   Public Property ScaleHintMin(Key As String) As Double
      Get
         Dim Wert As String = Registry.Get34uFormSetting("WMS-ScaleHints", Key.Trim().ToLower(), "ScaleHintMin", "-1")
         If Wert.Trim() = "" Then Return -1
         Return Double.Parse(Wert.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
      End Get
      Set(value As Double)
         Registry.Save34uFormSetting("WMS-ScaleHints", Key.Trim().ToLower(), "ScaleHintMin", value.ToString().Replace(".", ","))
         Me.GMapControl.Invalidate()
      End Set
   End Property
   Public Property IsOverlayVisible(Key As String) As Boolean
      Get
         ' Unlike the scale hints, overlay keys are upper-cased, under RegistryName plus
         ' "_Overlays". The stored "1" or "0" string is converted implicitly to Boolean, and a
         ' missing entry reads as hidden.
         Return Registry.Get34uFormSetting(Me.AppTitle, Me.RegistryName & "_Overlays", Key.Trim().ToUpper + "_Visible", "0")
      End Get
      Set(value As Boolean)
         Registry.Save34uFormSetting(Me.AppTitle, Me.RegistryName & "_Overlays", Key.Trim().ToUpper + "_Visible", IIf(value, "1", "0").ToString())
         Me.GMapControl.Invalidate()
      End Set
   End Property

   Public ReadOnly Property WMSServices As clsWMSServices
      Get
         ' Created on first access; later reads return the same instance.
         If _WMSServices Is Nothing Then
            _WMSServices = New clsWMSServices()
         End If
         Return _WMSServices
      End Get
   End Property
   ''' <summary>
   ''' The map list is built once, on first access. Bing is offered when a Bing key is set, and Here
   ''' when either the app ID or the app code is set.
   ''' </summary>
   Public ReadOnly Property GMapMaps() As clsGMapMaps
      Get
         Dim _IsBing As Boolean = False
         Dim _IsHere As Boolean = False

         If _GMapMaps Is Nothing Then
            ' BingAPIKey, HereMapAppID and HereMapAppCode must not be Nothing at this point,
            ' because Trim is called on each of them.
            If Me.BingAPIKey.Trim <> "" Then _IsBing = True
            If Me.HereMapAppID.Trim <> "" Then _IsHere = True
            If Me.HereMapAppCode.Trim <> "" Then _IsHere = True

            _GMapMaps = New clsGMapMaps(_IsBing, _IsHere, Me.YandexEnabled)
         End If

         Return _GMapMaps
      End Get
   End Property
   ''' <summary>
   ''' The stored flag is only applied to ShowTileGridLines inside the setter; reading the property
   ''' does not apply it to the control.
   ''' </summary>
   Public Property IsShowKachelgrenzen() As Boolean
      Get
         Return Registry.Get34uFormSetting(AppTitle, RegistryName, "IsShowKachelgrenzen", "0")
      End Get
      Set(value As Boolean)
         Registry.Save34uFormSetting(AppTitle, RegistryName, "IsShowKachelgrenzen", If(value, "1", "0"))
         GMapControl.ShowTileGridLines = value
      End Set
   End Property
   Public Property IsShowRaster() As Boolean
      Get
         Return Registry.Get34uFormSetting(AppTitle, RegistryName, "IsShowRaster", "0")
      End Get
      Set(value As Boolean)
         ' Only an actual change is written. Nothing is redrawn here.
         If value = Me.IsShowRaster Then Exit Property
         Registry.Save34uFormSetting(AppTitle, RegistryName, "IsShowRaster", If(value, "1", "0"))
      End Set
   End Property
   Public Property RasterType() As eRasterType
      Get
         Return _RasterType
      End Get
      Set(value As eRasterType)
         _RasterType = value
      End Set
   End Property

   ''' <summary>
   ''' Any raster type other than Germany_ETRS_LAEA_10 falls back to the TK 25 name.
   ''' </summary>
   Public ReadOnly Property RasterFeaturesName() As String
      Get
         Select Case _RasterType
            Case eRasterType.Germany_ETRS_LAEA_10
               Return "ETRS-LAEA Raster (Deutschland, 10 km)"
            Case Else
               Return "TK 25 Deutschland"
         End Select

      End Get
   End Property

   Public ReadOnly Property ViewArea() As GMap.NET.RectLatLng
      Get
         Return GMapControl.ViewArea
      End Get
   End Property
   ''' <summary>
   ''' The helpers below are created on first access and then reused for the lifetime of the viewer.
   ''' </summary>
   Private ReadOnly Property Func() As clsFunctions
      Get
         If _Func Is Nothing Then _Func = New clsFunctions

         Return _Func
      End Get
   End Property
   Private ReadOnly Property Proj() As clsProjection
      Get
         If _Proj Is Nothing Then _Proj = New clsProjection

         Return _Proj
      End Get
   End Property

   Private ReadOnly Property CoordSysWGS84() As clsCoordinateSystem
      Get
         If _CoordSysWGS84 Is Nothing Then _CoordSysWGS84 = New clsCoordinateSystem(cProj4WGS)

         Return _CoordSysWGS84
      End Get
   End Property

   Private ReadOnly Property CoordSys() As clsCoordinateSystems
      Get
         If _CoordSys Is Nothing Then _CoordSys = New clsCoordinateSystems

         Return _CoordSys
      End Get
   End Property


   Public Property NoBackgroundMap() As Boolean
      Get
         Return _NoBackgroundMap
      End Get
      Set(value As Boolean)
         ' Returns early when the value is unchanged, so the two map controls are only switched on
         ' a real change.
         If value = _NoBackgroundMap Then Exit Property

         _NoBackgroundMap = value

         ' Exactly one map control is visible: DotSpatial when there is no background map, GMap
         ' otherwise.
         DotSpatialMapControl.Visible = _NoBackgroundMap
         GMapControl.Visible = Not _NoBackgroundMap

      End Set
   End Property

   ''' <summary>
   ''' DrawPolygonFill festlegen? 
   ''' </summary>
   Public Property DrawPolygonFill() As Boolean
      Get
         ' Defaults to "1", so polygon fill is on until it is switched off.
         Return Registry.Get34uFormSetting(Me.AppTitle, Me.RegistryName, "DrawPolygonFill", "1")
      End Get
      Set(value As Boolean)
         ' Compared with the stored value, so the registry write and the refresh only happen on a
         ' change.
         If value = Me.DrawPolygonFill Then Exit Property
         Registry.Save34uFormSetting(Me.AppTitle, Me.RegistryName, "DrawPolygonFill", If(value, "1", "0"))
         Me.RefreshDrawPolygonFill()
      End Set
   End Property

   ''' <summary>
   ''' HereMapAppCode zur Anzeige von Here-Maps
   ''' </summary>
   Public Property HereMapAppCode() As String
      Get
         Return _HereMapAppCode
      End Get
      Set(value As String)
         _HereMapAppCode = value
         ' The new value only reaches the map provider if the current provider is one of the Here
         ' providers; otherwise it waits in the field.
         Me.UpdateMapProviderKey()
      End Set
   End Property
   ''' <summary>
   ''' HereMapAppID zur Anzeige von Here-Maps
   ''' </summary>
   Public Property HereMapAppID() As String
      Get
         Return _HereMapAppID
      End Get
      Set(value As String)
         _HereMapAppID = value
         Me.UpdateMapProviderKey()
      End Set
   End Property

   ''' <summary>
   ''' BingMapsAPIKey zur Anzeige von Bing-Maps
   ''' </summary>
   Public Property BingAPIKey() As String
      Get
         Return _BingMapsApiKey
      End Get
      Set(value As String)
         _BingMapsApiKey = value
         ' Applies the key only when a Bing provider is current. GMapMaps reads the key only when
         ' it is first built.
         Me.UpdateMapProviderKey()
      End Set
   End Property

   ''' <summary>
   ''' ExcludeGMapMaps steuert, welche Karten von der Liste der Kartenbilder (Freizeitkarte, Gelände, HybridMap, Sattelit, Vectore Map, Aubervue, ...) ausgeschoben wird
   ''' </summary>
   Public Property ExcludeGMapMaps As List(Of String)
      Get
         Return _ExcludeGMapMaps

      End Get
      Set(value As List(Of String))
         _ExcludeGMapMaps = value

      End Set
   End Property
   Public Property IsShowNoMapImage As Boolean
      Get
         Return _IsShowNoMapImage

      End Get
      Set(value As Boolean)
         _IsShowNoMapImage = value

      End Set
   End Property
   Private ReadOnly Property ServerCacheConnectionStringText As String
      Get
         Dim _Connection As clsUDLData

         ' An empty or blank server connection string yields "" without parsing anything.
         If _ServerCacheConnectionString.Trim = "" Then Return ""

         _Connection = New clsUDLData
         ' The stored string is parsed into its parts and then rebuilt through clsUDLData.
         _Connection.FromConnectionString(_ServerCacheConnectionString)

         Return _Connection.ConnectionString(False, True)
      End Get
   End Property


   Private ReadOnly Property TileCache() As PureImageCache
      Get

         ' Once a cache has been resolved it is kept, so later changes to
         ' ServerCacheConnectionString or FileCacheFolder do not change the cache returned here.
         If Not _TileCache Is Nothing Then Return _TileCache

         ' The error text is reset only when a resolution is attempted, so it describes the latest
         ' attempt to reach the server cache.
         _ServerCacheConnectionError = ""

         _TileCache = GetGMapServerCache(Me.ServerCacheConnectionString, _ServerCacheConnectionError)

         If _TileCache Is Nothing Then
            ' The file cache is used only when no server cache could be obtained.
            _TileCache = GetGMapFileCache(Me.FileCacheFolder)
         End If

         Return _TileCache

      End Get
   End Property


   ''' <summary>
   ''' Holds whatever text GetGMapServerCache reported during the latest resolution of TileCache.
   ''' </summary>
   Public ReadOnly Property ServerCacheConnectionError As String
      Get
         Return _ServerCacheConnectionError
      End Get
   End Property

   Public Property ServerCacheConnectionString() As String
      Get
         Return _ServerCacheConnectionString
      End Get
      Set(ByVal value As String)
         ' Storing a new string does not reset a tile cache that has already been resolved.
         _ServerCacheConnectionString = value
      End Set
   End Property
   ''' <summary>
   ''' Finds the current provider by comparing its normalized ID with the GUID of each Bing and Here
   ''' entry, then copies the matching credentials into it. The first match ends the search; any
   ''' other provider is left unchanged.
   ''' </summary>
   Private Sub UpdateMapProviderKey()
      ' The ID is formatted with FormatGUID_Std so that it compares as a plain string with the
      ' GUIDs from GetGUIDFromEnum.
      Dim guid As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GMapControl.MapProvider.Id.ToString())
      Dim _IsTrue As Boolean

      _IsTrue = (guid = GetGUIDFromEnum(eStandardWebTileMaps.BingHybridMapProvider))

      If _IsTrue Then
         DirectCast(GMapControl.MapProvider, BingHybridMapProviderAPI).BingAPIKey = Me.BingAPIKey
         Exit Sub
      End If

      _IsTrue = (guid = GetGUIDFromEnum(eStandardWebTileMaps.BingMapProvider))

      If _IsTrue Then
         DirectCast(GMapControl.MapProvider, BingMapProviderAPI).BingAPIKey = Me.BingAPIKey
         Exit Sub
      End If

      _IsTrue = (guid = GetGUIDFromEnum(eStandardWebTileMaps.BingSatelliteMapProvider))

      If _IsTrue Then
         DirectCast(GMapControl.MapProvider, BingSatelliteMapProviderAPI).BingAPIKey = Me.BingAPIKey
         Exit Sub
      End If

      _IsTrue = (guid = GetGUIDFromEnum(eStandardWebTileMaps.HereMapProvider))

      If _IsTrue Then
         ' The Here providers take both the app ID and the app code, as AppID and AppKey.
         DirectCast(GMapControl.MapProvider, HereMapProvider).AppID = Me.HereMapAppID
         DirectCast(GMapControl.MapProvider, HereMapProvider).AppKey = Me.HereMapAppCode
         Exit Sub
      End If

      _IsTrue = (guid = GetGUIDFromEnum(eStandardWebTileMaps.HereSatelliteMapProvider))

      If _IsTrue Then
         DirectCast(GMapControl.MapProvider, HereSateliteMapProvider).AppID = Me.HereMapAppID
         DirectCast(GMapControl.MapProvider, HereSateliteMapProvider).AppKey = Me.HereMapAppCode
         Exit Sub
      End If

      _IsTrue = (guid = GetGUIDFromEnum(eStandardWebTileMaps.HereHybridMapProvider))

      If _IsTrue Then
         DirectCast(GMapControl.MapProvider, HereHybridMapProvider).AppID = Me.HereMapAppID
         DirectCast(GMapControl.MapProvider, HereHybridMapProvider).AppKey = Me.HereMapAppCode
         Exit Sub
      End If

   End Sub
   Public Property FileCacheFolder() As String
      Get
         ' A file-based primary cache takes precedence: its CacheLocation is returned instead of
         ' the stored folder. In that case the value set through this property is not the one read
         ' back.
         If Not Me.GMapControl.Manager.PrimaryCache Is Nothing Then

            If TypeOf Me.GMapControl.Manager.PrimaryCache Is SQLitePureImageCache Then

               Return DirectCast(Me.GMapControl.Manager.PrimaryCache, SQLitePureImageCache).CacheLocation

            ElseIf TypeOf Me.GMapControl.Manager.PrimaryCache Is MsSQLCePureImageCache Then

               Return DirectCast(Me.GMapControl.Manager.PrimaryCache, MsSQLCePureImageCache).CacheLocation

            ElseIf TypeOf Me.GMapControl.Manager.PrimaryCache Is AccessPureImageCache Then

               Return DirectCast(Me.GMapControl.Manager.PrimaryCache, AccessPureImageCache).CacheLocation

            End If
         End If

         Return _FileCacheFolder

      End Get
      Set(ByVal value As String)
         _FileCacheFolder = value
      End Set
   End Property

   Public Property LevelsKeepInMemmory() As Integer
      Get
         Return _LevelsKeepInMemmory
      End Get
      Set(ByVal value As Integer)
         _LevelsKeepInMemmory = value
      End Set
   End Property

   Public Property IsCacheUsed() As Boolean
      Get
         Return _IsCacheUsed
      End Get
      Set(ByVal value As Boolean)
         _IsCacheUsed = value
      End Set
   End Property

   Public Property IsNoCheckWebConnection() As Boolean
      Get
         Return _IsNoCheckWebConnection
      End Get
      Set(ByVal value As Boolean)
         _IsNoCheckWebConnection = value
      End Set
   End Property

   Public Property Proxy() As clsProxyProperties
      Get
         Return _Proxy
      End Get
      Set(ByVal value As clsProxyProperties)

         _Proxy = value

         ' The value is stored even when it is Nothing, but GMapProvider.WebProxy is only set when
         ' a proxy object is present. Assigning Nothing therefore leaves the earlier proxy in
         ' place.
         If _Proxy Is Nothing Then Exit Property
         If _Proxy.Proxy Is Nothing Then Exit Property

         ' WebProxy is shared by all GMap providers in the process, not just by this viewer.
         GMap.NET.MapProviders.GMapProvider.WebProxy = _Proxy.Proxy

      End Set
   End Property

   Public Property AppType() As Integer
      Get
         Return _AppType
      End Get
      Set(ByVal value As Integer)
         _AppType = value
      End Set
   End Property
   Public Property AppTitle() As String
      Get
         Return _AppTitle
      End Get
      Set(ByVal value As String)
         _AppTitle = value
      End Set
   End Property

   Public Property RegistryName() As String
      Get
         Return _RegistryName
      End Get
      Set(ByVal value As String)
         _RegistryName = value
      End Set
   End Property

   Private ReadOnly Property Registry() As clsRegistry
      Get
         ' Created on first use; every registry-backed property reads and writes through this one
         ' instance.
         If _Registry Is Nothing Then _Registry = New clsRegistry
         Return _Registry
      End Get
   End Property
   Private Property VectorVisible() As Boolean
      Get
         ' Defaults to "1", so vectors are shown until they are hidden.
         Return Registry.Get34uFormSetting(Me.AppTitle, Me.RegistryName, "Vector_Visible", "1")
      End Get
      Set(value As Boolean)
         ' Only an actual change is written to the registry and followed by RefreshVectorVisible.
         If value = Me.VectorVisible Then Exit Property
         Registry.Save34uFormSetting(Me.AppTitle, Me.RegistryName, "Vector_Visible", If(value, "1", "0"))
         Me.RefreshVectorVisible()
      End Set
   End Property
End Class
