' Wraps a GMap.NET tile provider as a DotSpatial map layer. SetMap turns a provider into the
' layer's state: legend text, key, projection and GMap cache mode, plus a BruTile tile schema for
' WMTS and WMS providers. DrawRegions uses that schema to pick a zoom level and the tiles covering
' the view. It fetches each tile from a private dictionary or from the GMap manager and pastes it
' into one bitmap, which is reused until the view's geographic or pixel extent changes. The cache,
' proxy and connection settings each rerun SetMap, which clears the tile dictionary and rebuilds
' everything from the current provider.
Imports BruTile
Imports BruTile.Web
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.GIS.clsGMapFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports DotSpatial.Data

''' <summary>
''' The layer holds no features: the selection members report nothing, and most settable IMapLayer
''' members return fixed values or ignore assignments.
''' </summary>
<Serializable()> Public Class GMapTileLayer
    Implements IMapLayer
    Public Property ShowErrorInTile As Boolean = True
    Public Event ItemChanged As EventHandler Implements IMapLayer.ItemChanged
    Public Event RemoveItem As EventHandler Implements IMapLayer.RemoveItem
    Public Event EnvelopeChanged As EventHandler(Of DotSpatial.Symbology.EnvelopeArgs) Implements IMapLayer.EnvelopeChanged
    Public Event Invalidated As EventHandler Implements IMapLayer.Invalidated
    Public Event VisibleChanged As EventHandler Implements IMapLayer.VisibleChanged
    Public Event SelectionChanged As EventHandler Implements IMapLayer.SelectionChanged
    Public Event ShowProperties As System.ComponentModel.HandledEventHandler Implements IMapLayer.ShowProperties
    Public Event ZoomToLayer As EventHandler(Of DotSpatial.Symbology.EnvelopeArgs) Implements IMapLayer.ZoomToLayer
    Public Event LayerSelected As EventHandler(Of DotSpatial.Symbology.LayerSelectedEventArgs) Implements IMapLayer.LayerSelected
    Public Event FinishedLoading As EventHandler Implements IMapLayer.FinishedLoading


    ''' <summary>
    ''' Progress of a tile pass: it is raised once with zero before any tile is fetched, then after
    ''' every tile, whether or not that tile could be loaded.
    ''' </summary>
    Public Event TilesLoaded(LegendText As String, NumTiles As Integer, NumTilesTotal As Integer)

    ''' <summary>
    ''' The manager starts in ServerOnly mode and the tile source starts as BruTile's default known
    ''' source, until SetMap replaces them.
    ''' </summary>
    Public Sub New()
        _GMap.Manager.Mode = GMap.NET.AccessMode.ServerOnly
        _TileSource = BruTile.Predefined.KnownTileSources.Create()
    End Sub

    ''' <summary>
    ''' Each read asks the helper again for a cache on the current folder; SetMap treats a Nothing
    ''' result as "no file cache".
    ''' </summary>
    Private ReadOnly Property FileCache As PureImageCache
        Get
            Return clsFunctions.GetGMapFileCache(FileCacheFolder)
        End Get
    End Property

    ''' <summary>
    ''' Read anew on every access, with an empty second argument; a Nothing result makes SetMap fall
    ''' back to the file cache.
    ''' </summary>
    Private ReadOnly Property ServerCache As PureImageCache
        Get
            Return clsFunctions.GetGMapServerCache(ServerCacheConnectionString, "")
        End Get
    End Property

    <DotSpatial.Serialization.Serialize("DrawTileBorders")> Public Property DrawTileBorders As Boolean = False

    ''' <summary>
    ''' Upper bound on the number of tile images kept in _MemoryCache between draws.
    ''' </summary>
    <DotSpatial.Serialization.Serialize("MemoryCacheSize")> Public Property MemoryCacheSize As Integer
        Get
            Return _MemoryCacheSize
        End Get
        Set(value As Integer)
            _MemoryCacheSize = value
            ' Trims at once, so lowering the size evicts immediately: with 100 tiles cached,
            ' setting 40 disposes and removes 60 of them.
            CheckMemoryCache()
        End Set
    End Property

    <DotSpatial.Serialization.Serialize("FileCacheFolder")> Public Property FileCacheFolder As String
        Get
            Return _FileCacheFolder
        End Get
        Set(value As String)
            ' Like the other cache and connection setters, this reruns SetMap with the current
            ' provider, so the tile dictionary is cleared and caches, key and projection are
            ' rebuilt; with no provider the layer just stays reset and hidden.
            _FileCacheFolder = value
            SetMap(MapProvider)
        End Set
    End Property

    <DotSpatial.Serialization.Serialize("Proxy")> Public Property Proxy As clsProxyProperties
        Get
            Return _Proxy
        End Get
        Set(value As clsProxyProperties)
            _Proxy = value
            SetMap(MapProvider)
        End Set
    End Property

    <DotSpatial.Serialization.Serialize("ServerCacheConnectionString")> Public Property ServerCacheConnectionString As String
        Get
            Return _ServerCacheConnectionString
        End Get
        Set(value As String)
            _ServerCacheConnectionString = value
            SetMap(MapProvider)
        End Set
    End Property

    <DotSpatial.Serialization.Serialize("IsNoCheckWebConnection")> Public Property IsNoCheckWebConnection As Boolean
        Get
            Return _IsNoCheckWebConnection
        End Get
        Set(value As Boolean)
            _IsNoCheckWebConnection = value
            SetMap(MapProvider)
        End Set
    End Property

    ''' <summary>
    ''' The field is only written by SetMap, so a Nothing value clears the layer, and a provider
    ''' whose setup throws leaves the layer hidden.
    ''' </summary>
    <DotSpatial.Serialization.Serialize("MapProvider")> Public Property MapProvider As GMapProvider
        Get
            Return _MapProvider
        End Get
        Set(value As GMapProvider)
            SetMap(value)
        End Set
    End Property

    <DotSpatial.Serialization.Serialize("StandardWebTileMap")> Public Property StandardWebTileMap As clsGMapFunctions.eStandardWebTileMaps
        Get
            If MapProvider Is Nothing Then Return eStandardWebTileMaps.NoDefinition
            ' The provider's GUID is mapped back to the enumeration, so providers built elsewhere
            ' report whatever GetEnumFromGUID returns for their id.
            Return GetEnumFromGUID(MapProvider.Id.ToString())
        End Get
        Set(value As clsGMapFunctions.eStandardWebTileMaps)
            ' NoDefinition is ignored, so this property can select a standard provider but never
            ' clear the current one.
            If value <> eStandardWebTileMaps.NoDefinition Then
                MapProvider = GetMapProvider(value)
            End If
        End Set
    End Property

#Region "IMapLayer Members"

    ''' <summary>
    ''' The layer asks the frame to redraw its whole current view, or nothing when there is no frame
    ''' or view extent.
    ''' </summary>
    Public ReadOnly Property InvalidRegion As DotSpatial.Data.Extent Implements IMapLayer.InvalidRegion
        Get
            If MapFrame IsNot Nothing Then
                If MapFrame.ViewExtents IsNot Nothing Then
                    Return MapFrame.ViewExtents
                End If
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Assignments are ignored; the key is built by SetMap as "GMapTile_" followed by the provider
    ''' id, and is empty with no provider.
    ''' </summary>
    Public Property Key As String Implements IMapLayer.Key
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Property MapFrame As DotSpatial.Symbology.IFrame Implements IMapLayer.MapFrame
        Get
            Return _MapFrame
        End Get
        Set(ByVal value As DotSpatial.Symbology.IFrame)
            _MapFrame = value
        End Set
    End Property

    Public Property ProgressHandler As DotSpatial.Data.IProgressHandler Implements IMapLayer.ProgressHandler
        Get
            Return _ProgressHandler
        End Get
        Set(ByVal value As DotSpatial.Data.IProgressHandler)
            _ProgressHandler = value
        End Set
    End Property

    Public Property DataSet As DotSpatial.Data.IDataSet Implements IMapLayer.DataSet
        Get
            Return Nothing
        End Get
        Set(value As DotSpatial.Data.IDataSet)
        End Set
    End Property

    Public ReadOnly Property CanReproject As Boolean Implements IMapLayer.CanReproject
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Assignments are ignored; the value comes only from SetMap, which derives it from the
    ''' provider's EPSG code.
    ''' </summary>
    Public Property Projection As DotSpatial.Projections.ProjectionInfo Implements IMapLayer.Projection
        Get
            Return _Projection
        End Get
        Set(ByVal value As DotSpatial.Projections.ProjectionInfo)
        End Set
    End Property

    ''' <summary>
    ''' Returns an empty string while no provider has been set, because SetMap resets the projection
    ''' first.
    ''' </summary>
    Public Property ProjectionString As String Implements IMapLayer.ProjectionString
        Get
            If Projection Is Nothing Then Return ""
            Return Projection.ToProj4String
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public ReadOnly Property IsDisposeLocked As Boolean Implements IMapLayer.IsDisposeLocked
        Get
            Return False
        End Get
    End Property

    Public Property DynamicVisibilityMode As DotSpatial.Symbology.DynamicVisibilityMode Implements IMapLayer.DynamicVisibilityMode
        Get
            Return _DynamicVisibilityMode
        End Get
        Set(value As DotSpatial.Symbology.DynamicVisibilityMode)
            _DynamicVisibilityMode = value
        End Set
    End Property

    Public Property UseDynamicVisibility As Boolean Implements IMapLayer.UseDynamicVisibility
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Property SelectionEnabled As Boolean Implements IMapLayer.SelectionEnabled
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Property DynamicVisibilityWidth As Double Implements IMapLayer.DynamicVisibilityWidth
        Get
            Return _DynamicVisibilityWidth
        End Get
        Set(ByVal value As Double)
            _DynamicVisibilityWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Taken from the tile schema, so for WMTS and WMS providers it is the extent built in SetMap,
    ''' otherwise the default tile source's extent.
    ''' </summary>
    Public ReadOnly Property Extent As DotSpatial.Data.Extent Implements IMapLayer.Extent
        Get
            Dim e As BruTile.Extent = TileSource.Schema.Extent
            Return New DotSpatial.Data.Extent(e.MinX, e.MinY, e.MaxX, e.MaxY)
        End Get
    End Property

    Public ReadOnly Property IsInitialized As Boolean Implements IMapLayer.IsInitialized
        Get
            Return True
        End Get
    End Property

    Public Property IsVisible As Boolean Implements IMapLayer.IsVisible
        Get
            Return _IsVisible
        End Get
        Set(ByVal value As Boolean)
            ' VisibleChanged fires only on a real change; SetMap and Checked write the field
            ' directly and raise nothing.
            If value <> _IsVisible Then
                _IsVisible = value
                RaiseEvent VisibleChanged(Me, New EventArgs())
            End If
        End Set
    End Property

    Public ReadOnly Property LegendSymbolMode As DotSpatial.Symbology.SymbolMode Implements IMapLayer.LegendSymbolMode
        Get
            Return CType(0, DotSpatial.Symbology.SymbolMode)
        End Get
    End Property

    Public Property LegendText As String Implements IMapLayer.LegendText
        Get
            Return _LegendText
        End Get
        Set(value As String)
            _LegendText = value
        End Set
    End Property

    Public Property LegendTextReadOnly As Boolean Implements IMapLayer.LegendTextReadOnly
        Get
            Return True
        End Get
        Set(value As Boolean)
        End Set
    End Property

    Public ReadOnly Property LegendType As DotSpatial.Symbology.LegendType Implements IMapLayer.LegendType
        Get
            Return CType(3, DotSpatial.Symbology.LegendType)
        End Get
    End Property

    Public Property LegendItemVisible As Boolean Implements IMapLayer.LegendItemVisible
        Get
            Return _LegendItemVisible
        End Get
        Set(value As Boolean)
            _LegendItemVisible = value
        End Set
    End Property

    Public ReadOnly Property LegendItems As IEnumerable(Of DotSpatial.Symbology.ILegendItem) Implements IMapLayer.LegendItems
        Get
            Return Nothing
        End Get
    End Property

    Public Property IsSelected As Boolean Implements IMapLayer.IsSelected
        Get
            Return _IsSelected
        End Get
        Set(value As Boolean)
            _IsSelected = value
        End Set
    End Property

    Public Property IsExpanded As Boolean Implements IMapLayer.IsExpanded
        Get
            Return _IsExpanded
        End Get
        Set(ByVal value As Boolean)
            _IsExpanded = value
        End Set
    End Property

    ''' <summary>
    ''' Only its Schema is used in this class (extent, resolutions, tile infos and tile size); the
    ''' tile images themselves come from the GMap manager.
    ''' </summary>
    Public ReadOnly Property TileSource As BruTile.ITileSource

    Public Property ContextMenuItems As List(Of DotSpatial.Symbology.SymbologyMenuItem) Implements IMapLayer.ContextMenuItems
        Get
            Return _ContextMenuItems
        End Get
        Set(value As List(Of DotSpatial.Symbology.SymbologyMenuItem))
            _ContextMenuItems = value
        End Set
    End Property

    ''' <summary>
    ''' Shares the visibility field with IsVisible, but setting it raises no VisibleChanged event.
    ''' </summary>
    Public Property Checked As Boolean Implements IMapLayer.Checked
        Get
            Return _IsVisible
        End Get
        Set(value As Boolean)
            _IsVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Two layers match only when they hold the very same provider instance; other settings such as
    ''' caches and proxy are not compared.
    ''' </summary>
    Public Function Matches(ByVal Other As DotSpatial.Symbology.IMatchable, ByRef MismatchedProperties As System.Collections.Generic.List(Of String)) As Boolean Implements IMapLayer.Matches
        Dim val As Boolean = True
        MismatchedProperties = New List(Of String)()
        Dim o As GMapTileLayer = TryCast(Other, GMapTileLayer)

        If o Is Nothing Then
            AddAllProperties(MismatchedProperties)
            Return False
        End If
        If Not Object.ReferenceEquals(MapProvider, o.MapProvider) Then
            MismatchedProperties.Add("MapProvider")
            val = False
        End If

        Return val
    End Function

    Private Shared Sub AddAllProperties(ByRef properties As List(Of String))
    End Sub

    Public Sub Randomize(ByVal generator As System.Random) Implements IMapLayer.Randomize
    End Sub

    ''' <summary>
    ''' Assigning MapProvider runs SetMap in the new layer with the same provider instance, so
    ''' Matches on the clone succeeds; cache folder, proxy and the other settings keep their
    ''' defaults there.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return New GMapTileLayer() With {
        .MapProvider = MapProvider,
.ShowErrorInTile = ShowErrorInTile
        }
    End Function

    ''' <summary>
    ''' Accepts only another GMapTileLayer and throws ArgumentException for anything else, including
    ''' Nothing.
    ''' </summary>
    Public Sub CopyProperties(ByVal Other As Object) Implements IMapLayer.CopyProperties
        Dim o As GMapTileLayer = TryCast(Other, GMapTileLayer)
        If o Is Nothing Then
            Throw New ArgumentException()
        End If
    End Sub

    Public Function GetParentItem() As DotSpatial.Symbology.ILegendItem Implements IMapLayer.GetParentItem
        Return _parentItem
    End Function

    Public Sub SetParentItem(ByVal value As DotSpatial.Symbology.ILegendItem) Implements IMapLayer.SetParentItem
        _parentItem = value
    End Sub

    Public Function CanReceiveItem(ByVal item As DotSpatial.Symbology.ILegendItem) As Boolean Implements IMapLayer.CanReceiveItem
        Return False
    End Function

    ''' <summary>
    ''' The symbol is the 16-pixel checkbox icon loaded by SetMap, so nothing is painted before a
    ''' provider has been set.
    ''' </summary>
    Public Sub LegendSymbolPainted(g As Graphics, ByVal box As System.Drawing.Rectangle) Implements IMapLayer.LegendSymbolPainted
        If _SymbolImage IsNot Nothing Then g.DrawImage(_SymbolImage, box)
    End Sub

    ''' <summary>
    ''' The legend text is drawn from the top-left corner, wrapped and clipped to maxExtent.
    ''' </summary>
    Public Sub PrintLegendItem(ByVal g As System.Drawing.Graphics, ByVal font As System.Drawing.Font, ByVal fontColor As System.Drawing.Color, ByVal maxExtent As System.Drawing.SizeF) Implements IMapLayer.PrintLegendItem
        Using b As New System.Drawing.SolidBrush(fontColor)
            g.DrawString(LegendText, font, b, New System.Drawing.RectangleF(New System.Drawing.PointF(0, 0), maxExtent))
        End Using
    End Sub

    ''' <summary>
    ''' Matches the 16-pixel icon used as the legend symbol.
    ''' </summary>
    Public Function GetLegendSymbolSize() As System.Drawing.Size Implements IMapLayer.GetLegendSymbolSize
        Dim s As New Size(16, 16)
        Return s
    End Function

    Public Sub Invalidate() Implements IMapLayer.Invalidate
    End Sub

    ''' <summary>
    ''' With no features, this and the other selection members report no change and a Nothing
    ''' affected area.
    ''' </summary>
    Public Function ClearSelection(ByRef affectedArea As NetTopologySuite.Geometries.Envelope, ByVal force As Boolean) As Boolean Implements IMapLayer.ClearSelection
        affectedArea = Nothing
        Return False
    End Function

    Public Function InvertSelection(tolerant As NetTopologySuite.Geometries.Envelope, strict As NetTopologySuite.Geometries.Envelope, mode As DotSpatial.Symbology.SelectionMode, ByRef affectedArea As NetTopologySuite.Geometries.Envelope) As Boolean Implements IMapLayer.InvertSelection
        affectedArea = Nothing
        Return False
    End Function

    Public Function [Select](tolerant As NetTopologySuite.Geometries.Envelope, strict As NetTopologySuite.Geometries.Envelope, mode As DotSpatial.Symbology.SelectionMode, ByRef affectedArea As NetTopologySuite.Geometries.Envelope, clear As DotSpatial.Symbology.ClearStates) As Boolean Implements IMapLayer.Select
        affectedArea = Nothing
        Return False
    End Function

    Public Function UnSelect(tolerant As NetTopologySuite.Geometries.Envelope, strict As NetTopologySuite.Geometries.Envelope, mode As DotSpatial.Symbology.SelectionMode, ByRef affectedArea As NetTopologySuite.Geometries.Envelope) As Boolean Implements IMapLayer.UnSelect
        affectedArea = Nothing
        Return False
    End Function

    ''' <summary>
    ''' The cached tile images, the rendered bitmap and the GMap control are disposed here.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' Clearing the dictionary disposes every cached tile image before the composed bitmap and
        ' the GMap control go.
        ClearMemoryCache()
        If _GraphicsImage IsNot Nothing Then _GraphicsImage.Dispose()
        _GraphicsImage = Nothing
        _GMap.Dispose()
        GC.Collect()
    End Sub

    Public Sub LockDispose() Implements IMapLayer.LockDispose
    End Sub

    Public Sub UnlockDispose() Implements IMapLayer.UnlockDispose
    End Sub

    Public Sub Reproject(targetProjection As DotSpatial.Projections.ProjectionInfo) Implements IMapLayer.Reproject
    End Sub

    ''' <summary>
    ''' Compares against the schema extent, so the layer counts as visible wherever the tile schema
    ''' overlaps the requested extent.
    ''' </summary>
    Public Function VisibleAtExtent(geographicExtent As DotSpatial.Data.Extent) As Boolean Implements IMapLayer.VisibleAtExtent
        Return Me.Extent.Intersects(geographicExtent)
    End Function

    Public Sub Invalidate(region As DotSpatial.Data.Extent) Implements IMapLayer.Invalidate
    End Sub

#End Region

#Region "IMapLayer Members"

    Private _ProgressHandler As DotSpatial.Data.IProgressHandler

    Private _MapFrame As DotSpatial.Symbology.IFrame

    ''' <summary>
    ''' Copies the four bounds unchanged; the ByRef parameter is not modified.
    ''' </summary>
    Private Shared Function ToBrutileExtent(ByRef extent As DotSpatial.Data.Extent) As BruTile.Extent
        Dim e As New BruTile.Extent(extent.MinX, extent.MinY, extent.MaxX, extent.MaxY)
        Return e
    End Function

    Private _parentItem As DotSpatial.Symbology.ILegendItem

    Private _IsExpanded As Boolean = True

    Private _IsSelected As Boolean = False

    Private _LegendItemVisible As Boolean = True

    Private _IsVisible As Boolean = True

    Private _LegendText As String = ""


    Private _DynamicVisibilityWidth As Double

    Private _DynamicVisibilityMode As DotSpatial.Symbology.DynamicVisibilityMode

    Private _Projection As DotSpatial.Projections.ProjectionInfo = Nothing

    Private _Key As String = ""

    ''' <summary>
    ''' Never shown on screen; its Manager fetches tiles and caches them, and its provider and cache
    ''' settings are set by SetMap.
    ''' </summary>
    Private _GMap As New GMap.NET.WindowsForms.GMapControl()

    ''' <summary>
    ''' Per-tile scratch values in DrawRegions: the image being drawn and the raw result of the
    ''' manager call.
    ''' </summary>
    Private _Image As GMapImage
    Private _PureImage As PureImage
    Private _MapProvider As GMapProvider = Nothing

    Private _IsNoCheckWebConnection As Boolean = False
    Private _HasWebConnection As Boolean = False

    Private _FileCacheFolder As String = ""

    Private _ServerCacheConnectionString As String = ""

    Private _Proxy As New clsProxyProperties

    ''' <summary>
    ''' Default of 100 tiles for the eviction limit in CheckMemoryCache.
    ''' </summary>
    Private _MemoryCacheSize As Int32 = 100

    ''' <summary>
    ''' Keyed by "level;col;row", e.g. "12;2150;1390", holding tile images owned and disposed by
    ''' this layer.
    ''' </summary>
    Private _MemoryCache As New Dictionary(Of String, GMapImage)

    Private _SymbolImage As Image = Nothing
    Private _ContextMenuItems As List(Of DotSpatial.Symbology.SymbologyMenuItem) = Nothing

#End Region


    ''' <summary>
    ''' The parameter shadows the MapProvider property, so resetting _MapProvider below does not
    ''' lose the provider being set. Returns True when setup completes and False for Nothing or any
    ''' exception.
    ''' </summary>
    Private Function SetMap(MapProvider As GMapProvider) As Boolean
        Dim EPSG As Int32
        Dim Projection As clsProjection = Nothing

        Try
            ' Everything is reset first, so a Nothing provider or an exception leaves an empty,
            ' hidden layer with no key, legend text or projection.
            _Projection = Nothing
            _GraphicsGeoExtent = Nothing
            ClearMemoryCache()
            _MapProvider = Nothing
            _IsVisible = False
            _LegendItemVisible = False
            _LegendText = ""
            _Key = ""
            ' The layer stays hidden and cleared here, with the manager and tile source left as
            ' they were.
            If MapProvider Is Nothing Then Return False

            Dim CoordinateSystem As New clsCoordinateSystem
            Dim Res As New clsRessourcen


            _MapProvider = MapProvider

            If TypeOf _MapProvider Is WMTSProvider Then
                _LegendText = CType(_MapProvider, WMTSProvider).Name
                ' If the Proj4 text cannot be parsed, EPSG stays 0 and the code below treats it
                ' like any other non-4326 code.
                If CoordinateSystem.FromPROJ4String(CType(_MapProvider, WMTSProvider).Proj4) Then EPSG = CoordinateSystem.EPSG

            ElseIf TypeOf _MapProvider Is WMSProvider Then
                _LegendText = CType(_MapProvider, WMSProvider).Name
                If CoordinateSystem.FromPROJ4String(CType(_MapProvider, WMSProvider).Proj4) Then EPSG = CoordinateSystem.EPSG

            ElseIf TypeOf _MapProvider Is MapTilesOSMProvider Then
                _LegendText = CType(_MapProvider, MapTilesOSMProvider).Name
                EPSG = 4326

            Else
                ' Standard providers get their caption from the enumeration and, like the OSM
                ' provider, are treated as EPSG 4326.
                Dim eSWTM As clsGMapFunctions.eStandardWebTileMaps = GetEnumFromGUID(_MapProvider.Id.ToString)
                _LegendText = GetCaptionFromEnum(eSWTM)
                EPSG = 4326

            End If

            Dim MinLong, MinLat, MaxLong, MaxLat As Double

            If TypeOf _MapProvider Is WMTSProvider Then

                MinLong = CType(_MapProvider, WMTSProvider).MinLongitude
                MinLat = CType(_MapProvider, WMTSProvider).MinLatitude
                MaxLong = CType(_MapProvider, WMTSProvider).MaxLongitude
                MaxLat = CType(_MapProvider, WMTSProvider).MaxLatitude
                ' The two corners are passed to ProjectPoint from 4326 to the provider's code; the
                ' schema Extent is built from these variables afterwards, while Wgs84BoundingBox
                ' re-reads the provider's original degrees.
                If EPSG <> 4326 Then
                    Projection = New clsProjection
                    Projection.ProjectPoint(MinLong, MinLat, 4326, EPSG)
                    Projection.ProjectPoint(MaxLong, MaxLat, 4326, EPSG)
                End If

                ' A BruTile schema with OSM y-axis order and png format, whose origin comes from
                ' the provider's WMTS projection.
                Dim Schema As New BruTile.TileSchema
                With Schema
                    .Srs = "EPSG:" & EPSG
                    .OriginX = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).OriginX
                    .OriginY = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).OriginY
                    .Extent = New BruTile.Extent(MinLong, MinLat, MaxLong, MaxLat)
                    .Format = "png"
                    .Name = CType(_MapProvider, WMTSProvider).Name
                    .Wgs84BoundingBox = New BruTile.Extent(CType(_MapProvider, WMTSProvider).MinLongitude, CType(_MapProvider, WMTSProvider).MinLatitude, CType(_MapProvider, WMTSProvider).MaxLongitude, CType(_MapProvider, WMTSProvider).MaxLatitude)
                    .YAxis = BruTile.YAxis.OSM
                End With


                ' One resolution per zoom level, from 0 to MaxZoom inclusive, so MaxZoom 17 gives
                ' 18 levels; a MaxZoom without a value throws here and SetMap returns False.
                For i As Int32 = 0 To _MapProvider.MaxZoom.Value

                    Dim OriginX, OriginY As Double
                    Dim TileWidth, TileHeight, MatrixWidth, MatrixHeight As Int32
                    Dim ScaleDenominator As Double
                    Dim UnitsPerPixel As Double
                    OriginX = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).OriginX
                    OriginY = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).OriginY
                    TileWidth = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).TileSizeWidth
                    TileHeight = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).TileSizeHeight

                    MatrixWidth = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).MatrixSize(i).Width
                    MatrixHeight = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).MatrixSize(i).Height

                    ScaleDenominator = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).ScaleDenominator(i)
                    ' GetNearestLevel in DrawRegions chooses a level by this units-per-pixel
                    ' value.
                    UnitsPerPixel = clsGMapFunctions.GetResolution(ScaleDenominator)

                    ' The resolution is built with a scale denominator of 0, so levels are told
                    ' apart only by UnitsPerPixel, tile size and matrix size.
                    ScaleDenominator = 0
                    Dim r As New BruTile.Resolution(i, UnitsPerPixel, TileWidth, TileHeight, OriginX, OriginY, MatrixWidth, MatrixHeight, ScaleDenominator)
                    Schema.Resolutions.Add(i, r)
                Next

                ' Replaces the constructor's default source, so Extent and DrawRegions now follow
                ' this provider's schema.
                _TileSource = New HttpTileSource(Schema, _MapProvider.RefererUrl)
            End If


            ' Same schema construction as the WMTS branch, reading the bounds from the WMS
            ' provider and the origin, tile and matrix sizes from its projection.
            If TypeOf _MapProvider Is WMSProvider Then

                MinLong = CType(_MapProvider, WMSProvider).MinLongitude
                MinLat = CType(_MapProvider, WMSProvider).MinLatitude
                MaxLong = CType(_MapProvider, WMSProvider).MaxLongitude
                MaxLat = CType(_MapProvider, WMSProvider).MaxLatitude
                If EPSG <> 4326 Then
                    Projection = New clsProjection
                    Projection.ProjectPoint(MinLong, MinLat, 4326, EPSG)
                    Projection.ProjectPoint(MaxLong, MaxLat, 4326, EPSG)
                End If

                Dim Schema As New BruTile.TileSchema
                With Schema
                    .Srs = "EPSG:" & EPSG
                    .OriginX = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).OriginX
                    .OriginY = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).OriginY
                    .Extent = New BruTile.Extent(MinLong, MinLat, MaxLong, MaxLat)
                    .Format = "png"
                    .Name = CType(_MapProvider, WMSProvider).Name
                    .Wgs84BoundingBox = New BruTile.Extent(CType(_MapProvider, WMSProvider).MinLongitude, CType(_MapProvider, WMSProvider).MinLatitude, CType(_MapProvider, WMSProvider).MaxLongitude, CType(_MapProvider, WMSProvider).MaxLatitude)
                    .YAxis = BruTile.YAxis.OSM
                End With

                For i As Int32 = 0 To _MapProvider.MaxZoom.Value

                    Dim OriginX, OriginY As Double
                    Dim TileWidth, TileHeight, MatrixWidth, MatrixHeight As Int32
                    Dim ScaleDenominator As Double
                    Dim UnitsPerPixel As Double
                    OriginX = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).OriginX
                    OriginY = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).OriginY
                    TileWidth = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).TileSizeWidth
                    TileHeight = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).TileSizeHeight

                    MatrixWidth = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).MatrixSize(i).Width
                    MatrixHeight = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).MatrixSize(i).Height

                    ScaleDenominator = CType(_MapProvider.Projection, GMap.NET.GMap.NET.Projections.WMTSProjection).ScaleDenominator(i)
                    UnitsPerPixel = clsGMapFunctions.GetResolution(ScaleDenominator)

                    ScaleDenominator = 0
                    Dim r As New BruTile.Resolution(i, UnitsPerPixel, TileWidth, TileHeight, OriginX, OriginY, MatrixWidth, MatrixHeight, ScaleDenominator)
                    Schema.Resolutions.Add(i, r)
                Next

                _TileSource = New HttpTileSource(Schema, _MapProvider.RefererUrl)
            End If

            ' Skipping the probe assumes a connection; otherwise a fixed web address is checked
            ' through the configured proxy.
            If _IsNoCheckWebConnection Then
                _HasWebConnection = True
            Else
                _HasWebConnection = NORNERIO.Standard.Components.clsGlobalFunctions.CheckWebConnection(Proxy, "https://www.google.de")
            End If

            ' Both caches are cleared before choosing, so a cache from an earlier provider or
            ' setting never survives; the secondary cache always stays empty.
            _GMap.Manager.PrimaryCache = Nothing
            _GMap.Manager.SecondaryCache = Nothing

            ' The server cache wins when it is available; the file folder is only the fallback.
            If _GMap.Manager.PrimaryCache Is Nothing Then
                _GMap.Manager.PrimaryCache = ServerCache
            End If
            If _GMap.Manager.PrimaryCache Is Nothing Then
                _GMap.Manager.PrimaryCache = FileCache
            End If

            ' Without any cache the manager goes to the server for every tile; with one it reads
            ' the cache and the server.
            If _GMap.Manager.PrimaryCache Is Nothing Then
                _GMap.Manager.Mode = GMap.NET.AccessMode.ServerOnly
            End If
            If _GMap.Manager.PrimaryCache IsNot Nothing Then
                _GMap.Manager.Mode = GMap.NET.AccessMode.ServerAndCache
            End If

            With _GMap
                .LevelsKeepInMemmory = 0
                .MapProvider = _MapProvider
                .Manager.ShuffleTilesOnLoad = True
                ' The GMap memory cache is off because this layer keeps its own tile dictionary,
                ' trimmed by CheckMemoryCache.
                .Manager.UseMemoryCache = False
                .Manager.UseDirectionsCache = False
                .Manager.BoostCacheEngine = True

                .EmptyTileText = "Kartendaten nicht vorhanden"
                .ForceDoubleBuffer = True
                .MapScaleInfoEnabled = False
                .MinZoom = 1
                .MaxZoom = 17
                .ShowCenter = False
            End With

            ' WebProxy is shared by all GMap providers, so setting it here affects every layer in
            ' the process; a Nothing proxy leaves the previous value in place.
            If _Proxy.Proxy IsNot Nothing Then GMapProvider.WebProxy = _Proxy.Proxy
            _IsVisible = True
            _LegendItemVisible = True

            Res = New clsRessourcen
            _SymbolImage = Res.GetImage(eIcons16.Checkbox)

            ' Built from the provider id, so two layers with the same provider get the same key.
            _Key = "GMapTile_" & MapProvider.Id.ToString

            ' Providers flagged as 4326 get the Web Mercator definition with the datum type set to
            ' WGS84; all others take the definition found for their EPSG code.
            If EPSG = 4326 Then
                _Projection = DotSpatial.Projections.ProjectionInfo.FromProj4String(clsCoordinateSystems.Proj4_WebMercator)
                _Projection.GeographicInfo.Datum.DatumType = DotSpatial.Projections.DatumType.WGS84
            Else
                CoordinateSystem.FromEPSG(EPSG)
                _Projection = CoordinateSystem.ProjInfo
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Redraws only when the cached bitmap no longer fits the view; otherwise the bitmap from the
    ''' last pass is pasted again. Any exception ends the pass silently without updating the stored
    ''' extents, so the next call tries again.
    ''' </summary>
    Public Sub DrawRegions(args As MapArgs, regions As List(Of DotSpatial.Data.Extent), selected As Boolean) Implements IMapLayer.DrawRegions
        Dim _Reload As Boolean = False
        Dim CompleteTiles As Int32 = 0
        Dim NumTiles As Int32 = 0

        Try

            'Properties currently always must be reloaded if changed, loading from the tile-cache is very fast, so its not possible to keep settings in a key (memory-cache)
            If selected Then Return

            ' A hidden layer draws nothing at all.
            If Me.IsVisible Then

                ' The checks run in order and stop once one sets _Reload: no earlier pass, no
                ' bitmap, an empty stored rectangle, a different geographic extent, or a different
                ' pixel size.
                If Not _Reload Then If _GraphicsGeoExtent Is Nothing Then _Reload = True
                If Not _Reload Then If _GraphicsImage Is Nothing Then _Reload = True
                If Not _Reload Then If _GraphicsImageExtent.Width = 0 Or _GraphicsImageExtent.Height = 0 Then _Reload = True
                If Not _Reload Then If _GraphicsGeoExtent IsNot Nothing Then If args.GeographicExtents.Equals(_GraphicsGeoExtent) = False Then _Reload = True
                If Not _Reload Then If _GraphicsImageExtent.Width <> args.ImageRectangle.Width Or _GraphicsImageExtent.Height <> args.ImageRectangle.Height Then _Reload = True


                If _Reload Then
                    Dim _Extent As BruTile.Extent
                    Dim _Width As Double
                    Dim _TileLevel As Int32
                    Dim tiles As IEnumerable(Of TileInfo)

                    _Extent = ToBrutileExtent(args.GeographicExtents)
                    ' Map units per pixel for the view: 20000 units across a 1000-pixel image
                    ' gives 20, and the level whose resolution is nearest to 20 is used.
                    _Width = _Extent.Width / args.ImageRectangle.Width
                    _TileLevel = BruTile.Utilities.GetNearestLevel(TileSource.Schema.Resolutions, _Width)
                    ' Yields every tile of that level that intersects the view extent.
                    tiles = TileSource.Schema.GetTileInfos(_Extent, _TileLevel)

                    If _GraphicsImage IsNot Nothing Then _GraphicsImage.Dispose()
                    ' A fresh transparent bitmap the size of the view; tiles that fail to load
                    ' leave transparent gaps in it.
                    _GraphicsImage = New Bitmap(args.ImageRectangle.Width, args.ImageRectangle.Height)
                    Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(_GraphicsImage)

                    CompleteTiles = 0
                    NumTiles = tiles.Count

                    RaiseEvent TilesLoaded(LegendText, CompleteTiles, NumTiles)

                    For Each Tileinfo In tiles

                        ' Tiles from earlier passes are reused from the dictionary, keyed by
                        ' level, column and row.
                        If _MemoryCache.ContainsKey(Tileinfo.Index.Level & ";" & Tileinfo.Index.Col & ";" & Tileinfo.Index.Row) Then
                            _Image = _MemoryCache(Tileinfo.Index.Level & ";" & Tileinfo.Index.Col & ";" & Tileinfo.Index.Row)
                        Else
                            ' Column and row are passed to the manager as the tile point, and the
                            ' schema level as the zoom.
                            _PureImage = _GMap.Manager.GetImageFrom(MapProvider, New GPoint(Tileinfo.Index.Col, Tileinfo.Index.Row), Tileinfo.Index.Level, Nothing)
                            ' Anything other than a GMapImage, including Nothing, counts as done
                            ' and is skipped without being cached.
                            If Not TypeOf _PureImage Is GMapImage Then
                                CompleteTiles += 1
                                RaiseEvent TilesLoaded(LegendText, CompleteTiles, NumTiles)
                                Continue For
                            Else
                                _Image = _PureImage
                            End If

                        End If

                        ' The tile's minimum corner maps to its bottom-left pixel and the maximum
                        ' corner to its top-right pixel, since screen Y grows downwards.
                        Dim p As Drawing.PointF = args.ProjToPixel(New NetTopologySuite.Geometries.Coordinate(Tileinfo.Extent.MinX, Tileinfo.Extent.MinY))
                        Dim p1 As Drawing.PointF = args.ProjToPixel(New NetTopologySuite.Geometries.Coordinate(Tileinfo.Extent.MaxX, Tileinfo.Extent.MaxY))
                        ' Rounding to whole pixels lets neighbouring tiles share edges: (100.4,
                        ' 356.2) and (355.7, 99.6) become (100, 356) and (356, 100), giving a 256
                        ' by 256 rectangle at (100, 100).
                        p = New Drawing.PointF(Math.Round(p.X), Math.Round(p.Y))
                        p1 = New Drawing.PointF(Math.Round(p1.X), Math.Round(p1.Y))

                        ' The whole source tile, sized by the schema's tile width and height for
                        ' this level, is scaled into that rectangle.
                        g.DrawImage(_Image.Img, New Drawing.Rectangle(p.X, p1.Y, p1.X - p.X, p.Y - p1.Y), 0, 0, TileSource.Schema.GetTileWidth(_TileLevel), TileSource.Schema.GetTileHeight(_TileLevel), GraphicsUnit.Pixel)
                        ' Optional red outline on each tile rectangle, controlled by
                        ' DrawTileBorders.
                        If DrawTileBorders Then g.DrawRectangle(System.Drawing.Pens.Red, New Drawing.Rectangle(p.X, p1.Y, p1.X - p.X, p.Y - p1.Y))

                        ' Only newly fetched tiles are added; tiles taken from the dictionary are
                        ' already there.
                        If _MemoryCache.ContainsKey(Tileinfo.Index.Level & ";" & Tileinfo.Index.Col & ";" & Tileinfo.Index.Row) Then
                        Else
                            _MemoryCache.Add(Tileinfo.Index.Level & ";" & Tileinfo.Index.Col & ";" & Tileinfo.Index.Row, _Image)
                        End If

                        CompleteTiles += 1

                        RaiseEvent TilesLoaded(LegendText, CompleteTiles, NumTiles)
                    Next
                    End Using

                    ' These extents are stored only after all tiles are drawn, so they describe a
                    ' complete bitmap for the reuse checks on the next call.
                    _GraphicsGeoExtent = args.GeographicExtents
                    _GraphicsImageExtent = args.ImageRectangle
                    ' Trimming happens once per pass, so during a pass the dictionary may briefly
                    ' hold more than MemoryCacheSize tiles.
                    CheckMemoryCache()

                    GC.Collect()
                End If

                ' Reached on both reloaded and reused passes, drawing the bitmap at the device
                ' origin.
                args.Device.DrawImage(_GraphicsImage, New Drawing.Point(0, 0))
            End If


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Evicts and disposes whichever key the dictionary lists first until the count is within the
    ''' limit; a limit of 0 or below empties it.
    ''' </summary>
    Private Sub CheckMemoryCache()
        Dim k As String = ""
        ' Nothing to trim on an empty dictionary.
        If _MemoryCache.Count = 0 Then Return
        While _MemoryCache.Count > _MemoryCacheSize
            k = _MemoryCache.Keys(0)
            _MemoryCache(k).Dispose()
            _MemoryCache.Remove(k)
        End While
    End Sub

    ''' <summary>
    ''' Disposes every cached tile image before emptying the dictionary; used when the provider
    ''' changes and on Dispose.
    ''' </summary>
    Private Sub ClearMemoryCache()
        For Each img As GMapImage In _MemoryCache.Values
            img.Dispose()
        Next
        _MemoryCache.Clear()
    End Sub

    ''' <summary>
    ''' The composed view bitmap, owned by this layer and replaced or disposed in DrawRegions and
    ''' Dispose.
    ''' </summary>
    Private _GraphicsImage As Image = Nothing
    ''' <summary>
    ''' Geographic extent the bitmap was drawn for; Nothing forces the next DrawRegions to reload.
    ''' </summary>
    Private _GraphicsGeoExtent As DotSpatial.Data.Extent = Nothing
    ''' <summary>
    ''' Pixel rectangle of the bitmap; its default zero size also forces a reload.
    ''' </summary>
    Private _GraphicsImageExtent As Rectangle = Nothing

End Class
