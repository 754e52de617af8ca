' Wraps a BruTile tile source as a DotSpatial map layer that draws web map tiles into the map
' view. The constructor works out the layer projection from the source's SRS string. Shared
' factory methods build ready-made OpenStreetMap and Bing layers, each with its own memory cache.
' On each draw, DrawRegions picks the zoom level nearest the current map units per pixel, fetches
' each uncached tile on a thread-pool worker through GetTileOnThread, and blocks until every
' worker signals its wait handle. It then decodes the cached bytes and stretches each tile to its
' pixel rectangle; the tile cache is the state shared between the drawing thread and the workers.
Imports System.Net
Imports BruTile
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports NetTopologySuite.Geometries

<Serializable>
Public Class BruTileLayer
	Implements IMapLayer

#Region "Fields"

	''' <summary>
	''' When True, a tile whose download throws a WebException is replaced by a generated image of
	''' the error message and cached, so it is drawn like a real tile; when False the tile is left
	''' out. Worker threads read this flag in GetTileOnThread.
	''' </summary>
	Public Property ShowErrorInTile As Boolean = True

	Private _TileSource As ITileSource


	''' <summary>
	''' Written by thread-pool workers in GetTileOnThread and read by DrawRegions; a tile already
	''' found here is not downloaded again, and this includes a cached error image.
	''' </summary>
	Private _TileCache As BruTile.Cache.ITileCache(Of Byte())


	Private _parentItem As ILegendItem


	Private _Checked As Boolean = True


	Private _IsExpanded As Boolean = True


	Private _IsSelected As Boolean = False


	Private _LegendItemVisible As Boolean = True


	Private _IsVisible As Boolean = True


	Private _DynamicVisibilityWidth As Double


	Private _DynamicVisibilityMode As DynamicVisibilityMode


	Private _Projection As ProjectionInfo


	Private _MapFrame As IFrame


	''' <summary>
	''' Starts empty, but every constructor path ends in the main constructor, which overwrites it
	''' with the "BruTile_" prefix plus the caller's key.
	''' </summary>
	Private _Key As String = ""


	Private _ProgressHandler As IProgressHandler

#End Region
#Region "Events"

	''' <summary>
	''' These events satisfy the map-layer interfaces; nothing in this class raises any of them.
	''' </summary>
	Public Event ItemChanged As EventHandler Implements IMapLayer.ItemChanged
	Public Event RemoveItem As EventHandler Implements IMapLayer.RemoveItem
	Public Event EnvelopeChanged As EventHandler(Of EnvelopeArgs) Implements IMapLayer.EnvelopeChanged
	Public Event Invalidated As EventHandler Implements IMapLayer.Invalidated
	Public Event VisibleChanged As EventHandler Implements IMapLayer.VisibleChanged
	Public Event SelectionChanged As EventHandler Implements IMapLayer.SelectionChanged
	Public Event ShowProperties As System.ComponentModel.HandledEventHandler Implements IMapLayer.ShowProperties
	Public Event ZoomToLayer As EventHandler(Of EnvelopeArgs) Implements IMapLayer.ZoomToLayer
	Public Event LayerSelected As EventHandler(Of LayerSelectedEventArgs) Implements IMapLayer.LayerSelected
	Public Event FinishedLoading As EventHandler Implements IMapLayer.FinishedLoading

#End Region
#Region "Constructors"

	''' <summary>
	''' Derives the projection from the schema SRS by skipping its first five characters and parsing
	''' the rest as an EPSG code: "EPSG:3857" leaves "3857", giving FromEpsgCode(3857). If the
	''' remainder is not an integer, the projection falls back to Web Mercator. TileSource must be
	''' assigned first because the SRS is read through it.
	''' </summary>
	Public Sub New(oTileSource As ITileSource, oTileCache As BruTile.Cache.ITileCache(Of Byte()), Key As String)
		TileSource = oTileSource
		TileCache = oTileCache
		_Key = "BruTile_" & Key
		Dim Code As Integer
		If Integer.TryParse(TileSource.Schema.Srs.Substring(5), Code) Then
			_Projection = ProjectionInfo.FromEpsgCode(Code)
		Else
			_Projection = KnownCoordinateSystems.Projected.World.WebMercator
		End If

		'Need to set after code is loaded
		Me.LegendItemVisible = True
	End Sub

	''' <summary>
	''' Builds an OpenStreetMap layer with key "OSM" and a new in-memory cache, the same result as
	''' CreateOsmLayer.
	''' </summary>
	Public Sub New()
		Me.New(BruTile.Predefined.KnownTileSources.Create(BruTile.Predefined.KnownTileSource.OpenStreetMap), _
			New BruTile.Cache.MemoryCache(Of Byte())(100, 200),
			"OSM")
	End Sub

#End Region

	Public Shared Function CreateBingRoadsLayer() As BruTileLayer
		Return CreateBingRoadsLayer(String.Empty)
	End Function

	''' <summary>
	''' A null, empty or whitespace-only token selects the staging source, created without a token;
	''' any other token is passed to the regular roads source. Each call builds a new memory cache,
	''' so layers made here never share tiles.
	''' </summary>
	Public Shared Function CreateBingRoadsLayer(ByVal Token As String) As BruTileLayer
		If String.IsNullOrWhiteSpace(Token) Then
			Return New BruTileLayer(BruTile.Predefined.KnownTileSources.Create(BruTile.Predefined.KnownTileSource.BingRoadsStaging), _
					New BruTile.Cache.MemoryCache(Of Byte())(100, 200),
					"Bing_Roads")
		Else
			Return New BruTileLayer(BruTile.Predefined.KnownTileSources.Create(BruTile.Predefined.KnownTileSource.BingRoads, Token), _
				 New BruTile.Cache.MemoryCache(Of Byte())(100, 200),
				 "Bing_Roads")
		End If
	End Function

	Public Shared Function CreateBingHybridLayer() As BruTileLayer
		Return CreateBingHybridLayer(String.Empty)
	End Function

	''' <summary>
	''' Same token rule as CreateBingRoadsLayer: a blank token picks the hybrid staging source,
	''' otherwise the token goes to the regular hybrid source.
	''' </summary>
	Public Shared Function CreateBingHybridLayer(ByVal Token As String) As BruTileLayer
		If String.IsNullOrWhiteSpace(Token) Then
			Return New BruTileLayer(BruTile.Predefined.KnownTileSources.Create(BruTile.Predefined.KnownTileSource.BingHybridStaging), _
					New BruTile.Cache.MemoryCache(Of Byte())(100, 200),
					"Bing_Hybrid")
		Else
			Return New BruTileLayer(BruTile.Predefined.KnownTileSources.Create(BruTile.Predefined.KnownTileSource.BingHybrid, Token), _
				 New BruTile.Cache.MemoryCache(Of Byte())(100, 200),
				 "Bing_Hybrid")
		End If
	End Function

	Public Shared Function CreateBingAerialLayer() As BruTileLayer
		Return CreateBingAerialLayer(String.Empty)
	End Function

	''' <summary>
	''' Same token rule again: a blank token picks the aerial staging source, otherwise the token
	''' goes to the regular aerial source.
	''' </summary>
	Public Shared Function CreateBingAerialLayer(ByVal Token As String) As BruTileLayer
		If String.IsNullOrWhiteSpace(Token) Then
			Return New BruTileLayer(BruTile.Predefined.KnownTileSources.Create(BruTile.Predefined.KnownTileSource.BingAerialStaging), _
					New BruTile.Cache.MemoryCache(Of Byte())(100, 200),
					"Bing_Aerial")
		Else
			Return New BruTileLayer(BruTile.Predefined.KnownTileSources.Create(BruTile.Predefined.KnownTileSource.BingAerial, Token), _
				 New BruTile.Cache.MemoryCache(Of Byte())(100, 200),
				 "Bing_Aerial")
		End If
	End Function

	Public Shared Function CreateOsmLayer() As BruTileLayer
		Return New BruTileLayer(BruTile.Predefined.KnownTileSources.Create(BruTile.Predefined.KnownTileSource.OpenStreetMap), _
					New BruTile.Cache.MemoryCache(Of Byte())(100, 200),
					"OSM")
	End Function

#Region "Properties"
#Region "IMapLayer"

	''' <summary>
	''' The region to redraw is the frame's whole current view; the result is Nothing when the layer
	''' has no frame yet or the frame has no view extents.
	''' </summary>
	Public ReadOnly Property InvalidRegion As DotSpatial.Data.Extent Implements IMapLayer.InvalidRegion
		Get
			If Not MapFrame Is Nothing Then
				If Not MapFrame.ViewExtents Is Nothing Then
					Return MapFrame.ViewExtents
				End If
			End If
			Return Nothing
		End Get
	End Property


	Public Property Key As String Implements IMapLayer.Key
		Get
			Return _Key
		End Get
		Set(value As String)
			_Key = value
		End Set
	End Property


	Public Property MapFrame As IFrame Implements IMapLayer.MapFrame
		Get
			Return _MapFrame
		End Get
		Set(value As IFrame)
			_MapFrame = value
		End Set
	End Property


	Public Property ProgressHandler As IProgressHandler Implements ISpatialData.ProgressHandler
		Get
			Return _ProgressHandler
		End Get
		Set(value As IProgressHandler)
			_ProgressHandler = value
		End Set
	End Property


	''' <summary>
	''' The layer has no DataSet: the getter always returns Nothing and assigned values are
	''' discarded.
	''' </summary>
	Public Property DataSet As IDataSet Implements ISpatialData.DataSet
		Get
			Return Nothing
		End Get
		Set(value As IDataSet)
		End Set
	End Property


	''' <summary>
	''' Never assigned, so it stays False; Reproject does nothing and tiles keep the source's own
	''' projection.
	''' </summary>
	Public ReadOnly Property CanReproject As Boolean Implements ISpatialData.CanReproject


	''' <summary>
	''' Set only by the constructor from the SRS; the setter discards the value.
	''' </summary>
	Public Property Projection As DotSpatial.Projections.ProjectionInfo Implements ISpatialData.Projection
		Get
			Return _Projection
		End Get
		Set(value As DotSpatial.Projections.ProjectionInfo)
		End Set
	End Property


	''' <summary>
	''' Derived from Projection as a proj4 string, or an empty string when there is no projection;
	''' the setter discards the value.
	''' </summary>
	Public Property ProjectionString As String Implements ISpatialData.ProjectionString
		Get
			If Projection Is Nothing Then
				Return ""
			End If
			Return Projection.ToProj4String()
		End Get
		Set(value As String)
		End Set
	End Property

	Public ReadOnly Property IsDisposeLocked As Boolean Implements ISpatialData.IsDisposeLocked

	Public Property DynamicVisibilityMode As DynamicVisibilityMode Implements IMapLayer.DynamicVisibilityMode
		Get
			Return _DynamicVisibilityMode
		End Get
		Set(value As DynamicVisibilityMode)
			_DynamicVisibilityMode = value
		End Set
	End Property

	''' <summary>
	''' Always False, and assigned values are dropped, so DynamicVisibilityMode and
	''' DynamicVisibilityWidth are only stored and returned.
	''' </summary>
	Public Property UseDynamicVisibility As Boolean Implements IMapLayer.UseDynamicVisibility
		Get
			Return False
		End Get
		Set(value As Boolean)
		End Set
	End Property

	''' <summary>
	''' Reports True and ignores assignments, yet none of the selection methods below ever selects
	''' anything.
	''' </summary>
	Public Property SelectionEnabled As Boolean Implements IMapLayer.SelectionEnabled
		Get
			Return True
		End Get
		Set(value As Boolean)
		End Set
	End Property

	Public Property DynamicVisibilityWidth As Double Implements IMapLayer.DynamicVisibilityWidth
		Get
			Return _DynamicVisibilityWidth
		End Get
		Set(value As Double)
			_DynamicVisibilityWidth = value
		End Set
	End Property

	''' <summary>
	''' Built fresh from the schema extent on every read, in the source's projected units;
	''' VisibleAtExtent tests against this box.
	''' </summary>
	Public ReadOnly Property Extent As DotSpatial.Data.Extent Implements IMapLayer.Extent
		Get
			Dim B = TileSource.Schema.Extent
			Dim Result = New DotSpatial.Data.Extent(B.MinX, B.MinY, B.MaxX, B.MaxY)
			Return Result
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
		Set(value As Boolean)
			_IsVisible = value
		End Set
	End Property

	Public ReadOnly Property LegendSymbolMode As SymbolMode Implements IMapLayer.LegendSymbolMode
		Get
			Return SymbolMode.Checkbox
		End Get
	End Property

	''' <summary>
	''' Taken from the tile source's ToString and cannot be changed, matching LegendTextReadOnly;
	''' printing uses the schema name instead.
	''' </summary>
	Public Property LegendText As String Implements IMapLayer.LegendText
		Get
			Return Me.TileSource.ToString()
		End Get
		Set(value As String)
		End Set
	End Property
	Public Property LegendTextReadOnly As Boolean Implements IMapLayer.LegendTextReadOnly
		Get
			Return True
		End Get
		Set(value As Boolean)
		End Set
	End Property
	Public ReadOnly Property LegendType As LegendType Implements IMapLayer.LegendType
		Get
			Return DotSpatial.Symbology.LegendType.Layer
		End Get
	End Property

	Public Property LegendItemVisible As Boolean Implements ILegendItem.LegendItemVisible
		Get
			Return _LegendItemVisible
		End Get
		Set(value As Boolean)
			_LegendItemVisible = value
		End Set
	End Property

	Public ReadOnly Property LegendItems As IEnumerable(Of ILegendItem) Implements ILegendItem.LegendItems
		Get
			Return Nothing
		End Get
	End Property

	Public Property IsSelected As Boolean Implements ILegendItem.IsSelected
		Get
			Return _IsSelected
		End Get
		Set(value As Boolean)
			_IsSelected = value
		End Set
	End Property

	Public Property IsExpanded As Boolean Implements ILegendItem.IsExpanded
		Get
			Return _IsExpanded
		End Get
		Set(value As Boolean)
			_IsExpanded = value
		End Set
	End Property
#End Region

	''' <summary>
	''' Assigned only in the constructor; Clone passes this same instance on, and Matches compares
	''' it by reference.
	''' </summary>
	Public Property TileSource As ITileSource
		Get
			Return _TileSource
		End Get
		Private Set(value As ITileSource)
			_TileSource = value
		End Set
	End Property


	Public Property TileCache As BruTile.Cache.ITileCache(Of Byte())
		Get
			Return _TileCache
		End Get
		Private Set(value As BruTile.Cache.ITileCache(Of Byte()))
			_TileCache = value
		End Set
	End Property


	Public Property ContextMenuItems As List(Of SymbologyMenuItem) Implements ILegendItem.ContextMenuItems
		Get
			Return Nothing
		End Get
		Set(value As List(Of SymbologyMenuItem))
		End Set
	End Property

	Public Property Checked As Boolean Implements ILegendItem.Checked
		Get
			Return _Checked
		End Get
		Set(value As Boolean)
			_Checked = value
		End Set
	End Property
#End Region

	''' <summary>
	''' Compares by reference, not content: two layers match only when they hold the very same
	''' source and cache objects and the same ShowErrorInTile value. A non-BruTileLayer, or Nothing,
	''' reports all three property names as mismatched. The caller's list is replaced on each call
	''' rather than appended to.
	''' </summary>
	Public Function Matches(Other As IMatchable, ByRef MismatchedProperties As List(Of String)) As Boolean Implements IMatchable.Matches
		Dim Result As Boolean = True
		MismatchedProperties = New List(Of String)
		Dim Layer = TryCast(Other, BruTileLayer)
		If Layer Is Nothing Then
			AddAllProperties(MismatchedProperties)
			Return False
		End If

		If Not Object.ReferenceEquals(Me.TileSource, Layer.TileSource) Then
			MismatchedProperties.Add("TileSource")
			Result = False
		End If
		If Not Object.ReferenceEquals(Me.TileCache, Layer.TileCache) Then
			MismatchedProperties.Add("TileCache")
			Result = False
		End If
		If Not Me.ShowErrorInTile = Layer.ShowErrorInTile Then
			MismatchedProperties.Add("ShowErrorInTile")
			Result = False
		End If
		Return Result
	End Function

	Private Shared Sub AddAllProperties(ByRef properties As List(Of String))
		properties.Add("TileSource")
		properties.Add("TileCache")
		properties.Add("ShowErrorInTile")
	End Sub

	Public Sub Randomize(generator As Random) Implements IRandomizable.Randomize
	End Sub

	''' <summary>
	''' Strips the "BruTile_" prefix because the constructor adds it again, so "BruTile_OSM" becomes
	''' "OSM" and then "BruTile_OSM". A key set without the prefix gains one: "Roads" comes back as
	''' "BruTile_Roads". The clone shares this layer's source and cache, so Matches reports it
	''' equal.
	''' </summary>
	Public Function Clone() As Object Implements System.ICloneable.Clone
		Return New BruTileLayer(Me.TileSource, Me.TileCache, Key.Replace("BruTile_", "").Trim()) With {.ShowErrorInTile = Me.ShowErrorInTile}
	End Function

	''' <summary>
	''' Only checks the argument type, throwing ArgumentException for anything but a BruTileLayer;
	''' no property values are copied.
	''' </summary>
	Public Sub CopyProperties(Other As Object) Implements IMapLayer.CopyProperties
		Dim Layer = TryCast(Other, BruTileLayer)
		If Layer Is Nothing Then
			Throw New ArgumentException()
		End If
	End Sub

	Public Function GetParentItem() As ILegendItem Implements ILegendItem.GetParentItem
		Return _parentItem
	End Function

	Public Sub SetParentItem(value As ILegendItem) Implements ILegendItem.SetParentItem
		_parentItem = value
	End Sub

	''' <summary>
	''' Other legend items can never be dropped onto this layer.
	''' </summary>
	Public Function CanReceiveItem(item As ILegendItem) As Boolean Implements ILegendItem.CanReceiveItem
		Return False
	End Function

	''' <summary>
	''' Draws the logo resource stretched into the given box; the Using disposes the image once it
	''' is drawn.
	''' </summary>
	Public Sub LegendSymbolPainted(g As Graphics, box As Rectangle) Implements ILegendItem.LegendSymbolPainted
		Using logo = My.Resources.BruTileLogoBig
			g.DrawImage(logo, box)
		End Using
	End Sub
	''' <summary>
	''' Prints the schema name, not LegendText, clipped to a box at the origin that is maxExtent in
	''' size.
	''' </summary>
	Public Sub PrintLegendItem(g As Graphics, font As Font, fontColor As Color, maxExtent As SizeF) Implements IPrintLegendItem.PrintLegendItem
		Using brush As New SolidBrush(fontColor)
			g.DrawString(TileSource.Schema.Name, font, brush, New RectangleF(New PointF(), maxExtent))
		End Using
	End Sub

	''' <summary>
	''' A fixed 25 by 25 pixels, whatever the logo's own size.
	''' </summary>
	Public Function GetLegendSymbolSize() As Size Implements ILegendItem.GetLegendSymbolSize
		Dim Result = New Size(25, 25)
		Return Result
	End Function

	Public Sub Invalidate() Implements ILegendItem.Invalidate
		'NOP
	End Sub

	''' <summary>
	''' The layer has no features, so this and the other selection methods change nothing, report no
	''' affected area and return False.
	''' </summary>
	Public Function ClearSelection(ByRef affectedArea As Envelope, force As Boolean) As Boolean Implements IMapLayer.ClearSelection
		affectedArea = Nothing
		Return False
	End Function

	Public Function InvertSelection(tolerant As Envelope, strict As Envelope, mode As SelectionMode, ByRef affectedArea As Envelope) As Boolean Implements IMapLayer.InvertSelection
		affectedArea = Nothing
		Return False
	End Function

	Public Function [Select](tolerant As Envelope, strict As Envelope, mode As SelectionMode, ByRef affectedArea As Envelope, clear As ClearStates) As Boolean Implements IMapLayer.Select
		affectedArea = Nothing
		Return False
	End Function

	Public Function UnSelect(tolerant As Envelope, strict As Envelope, mode As SelectionMode, ByRef affectedArea As Envelope) As Boolean Implements IMapLayer.UnSelect
		affectedArea = Nothing
		Return False
	End Function

	Public Sub Dispose() Implements IMapLayer.Dispose

	End Sub

	Public Sub LockDispose() Implements ISpatialData.LockDispose


	End Sub

	Public Sub UnlockDispose() Implements ISpatialData.UnlockDispose

	End Sub

	Public Sub Reproject(targetProjection As DotSpatial.Projections.ProjectionInfo) Implements ISpatialData.Reproject
	End Sub
	''' <summary>
	''' Only a box overlap test against the schema extent; zoom level plays no part, so the layer
	''' counts as visible at any scale inside that box.
	''' </summary>
	Public Function VisibleAtExtent(geographicExtent As DotSpatial.Data.Extent) As Boolean Implements IMapLayer.VisibleAtExtent
		Return Me.Extent.Intersects(geographicExtent)
	End Function
	Public Sub Invalidate(region As DotSpatial.Data.Extent) Implements ISpatialData.Invalidate

	End Sub
	''' <summary>
	''' Copies the extent field by field into BruTile's extent type, which is needed to ask the
	''' schema for tiles.
	''' </summary>
	Private Shared Function ToBrutileExtent(ByRef extent As DotSpatial.Data.Extent) As BruTile.Extent
		Return New BruTile.Extent(CDbl(extent.MinX), CDbl(extent.MinY), CDbl(extent.MaxX), CDbl(extent.MaxY))
	End Function

	''' <summary>
	''' Draws nothing in the selection pass or while the layer is hidden. Any exception from
	''' choosing the level, finding tiles, decoding or drawing ends the pass silently, and tiles not
	''' yet drawn stay off the map.
	''' </summary>
	Public Sub DrawRegions(args As MapArgs, regions As List(Of DotSpatial.Data.Extent), selected As Boolean) _
			Implements IMapLayer.DrawRegions
		Try
			If selected Then
				Return
			End If

			If (IsVisible = False) Then Return

			Dim viewExtent = BruTileLayer.ToBrutileExtent(args.GeographicExtents)
			' Map units per screen pixel across the view: a view 20000 units wide in a 1000-pixel
			' image gives 20, and GetNearestLevel picks the schema level whose resolution is
			' closest to that.
			Dim userPpu As Double = viewExtent.Width / CDbl(args.ImageRectangle.Width)

			Dim level As Integer = BruTile.Utilities.GetNearestLevel(TileSource.Schema.Resolutions, userPpu)

			' Lists every tile covering the view at that level; the same list drives both the
			' fetch loop and the draw loop.
			Dim tiles As IList(Of BruTile.TileInfo) = TileSource.Schema.GetTileInfos(viewExtent, level)

			'Download tiles simultaneously from background threads
			Dim waitHandles As IList(Of System.Threading.WaitHandle) = New List(Of Threading.WaitHandle)()
			For Each info As TileInfo In tiles
				' Cached tiles get no worker and no wait handle; if every tile is cached, the wait
				' loop is empty and drawing starts at once.
				If TileCache.Find(info.Index) IsNot Nothing Then Continue For
				Dim haveTile = New Threading.AutoResetEvent(False)
				waitHandles.Add(haveTile)
				' GetTileOnThread unpacks these five items by position, so their order and count
				' must match there.
				Threading.ThreadPool.QueueUserWorkItem(AddressOf GetTileOnThread, New Object() {TileSource, info, TileCache, haveTile, level})
			Next

			'Wait for all the Tiles - if this blocks the UI thread it can be changed here.
			For Each handle As Threading.WaitHandle In waitHandles
				' Blocks the drawing thread until each worker signals; the worker sets its event
				' in a Finally, so a failed download still releases this wait.
				handle.WaitOne()
				handle.Dispose()
			Next

			'Now draw the tiles on the draw rectangle
			For Each tileInfo As TileInfo In tiles
				' Every tile should be in the cache by now. A missing one (a non-web error, or a web
				' error with ShowErrorInTile off) is skipped and the remaining tiles are still drawn.
				Dim tileBytes As Byte() = TileCache.Find(tileInfo.Index)
				If tileBytes Is Nothing Then Continue For
				Using ms As System.IO.MemoryStream = New System.IO.MemoryStream(tileBytes)
					Using bm As Drawing.Image = Drawing.Image.FromStream(ms)
						' create the draw rectangle to fit exactly pixels
						Dim min As PointF = args.ProjToPixel(New Coordinate(tileInfo.Extent.MinX, tileInfo.Extent.MinY))
						Dim max As PointF = args.ProjToPixel(New Coordinate(tileInfo.Extent.MaxX, tileInfo.Extent.MaxY))
						' Pixel Y grows downward, so the map minimum corner lands at the larger
						' pixel Y. Rounding both corners to whole pixels makes neighbouring tiles
						' share edges instead of leaving sub-pixel gaps.
						min = New PointF(CSng(Math.Round(min.X)), CSng(Math.Round(min.Y)))
						max = New PointF(CSng(Math.Round(max.X)), CSng(Math.Round(max.Y)))

						' now draw, including x and y scaling at 3 decimals. This results to a mismatch of some pixels but
						' takes into account x/y direction stretching (sometimes a bit more than 1 pixel because of rounding errors)
						args.Device.DrawImage(bm, New Rectangle(CInt(min.X), CInt(max.Y), CInt(max.X - min.X), CInt(min.Y - max.Y)), 0, 0, TileSource.Schema.GetTileWidth(level), TileSource.Schema.GetTileHeight(level), GraphicsUnit.Pixel)
					End Using
				End Using
			Next
		Catch e As Exception
			'NOP
		End Try
	End Sub

	''' <summary>
	''' Runs on a thread-pool worker for a single tile. The parameter must be the five-item array
	''' from DrawRegions: source, tile info, cache, wait handle and level. A successful download is
	''' stored in the cache as raw bytes under the tile index.
	''' </summary>
	Private Async Sub GetTileOnThread(parameter As Object)
		Dim objects = DirectCast(parameter, Object())
		If objects.Length <> 5 Then
			Throw New ArgumentException("Five parameters expected")
		End If

		Dim source = DirectCast(objects(0), ITileSource)
		Dim tileInfo = DirectCast(objects(1), TileInfo)
		Dim tileCache = DirectCast(objects(2), BruTile.Cache.ITileCache(Of Byte()))
		Dim autoResetEvent = DirectCast(objects(3), Threading.AutoResetEvent)
		' The level is used only to size an error tile.
		Dim level = CInt(objects(4))

		Try
			Dim bytes As Byte() = source.GetTile(tileInfo)
			tileCache.Add(tileInfo.Index, bytes)
		Catch ex As WebException
			'WebException occurs when there is no internet connection or in case of time-outs.
			If ShowErrorInTile Then
				' Builds a blank tile at the level's pixel size, writes the exception message on
				' it in black sans-serif, and caches it as PNG bytes, so DrawRegions decodes it
				' like any downloaded tile.
				Using bitmap As Drawing.Bitmap = New Drawing.Bitmap(source.Schema.GetTileWidth(level), source.Schema.GetTileHeight(level))
					Using graphics As Drawing.Graphics = Drawing.Graphics.FromImage(bitmap)
						Using errorFont As New Drawing.Font(Drawing.FontFamily.GenericSansSerif, 12), errorBrush As New Drawing.SolidBrush(Drawing.Color.Black)
							graphics.DrawString(ex.Message, errorFont, errorBrush, _
												New Drawing.RectangleF(0, 0, source.Schema.GetTileWidth(level), source.Schema.GetTileHeight(level)))
						End Using
					End Using
					Using ms = New IO.MemoryStream()
						bitmap.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
						tileCache.Add(tileInfo.Index, ms.ToArray())
					End Using
				End Using
			End If
		Catch ex As Exception
		Finally
			' Runs whatever happened above, so the waiting draw loop is released for this tile; an
			' exception that is not a WebException leaves nothing in the cache, and DrawRegions
			' then skips that tile.
			autoResetEvent.Set()
		End Try
	End Sub
End Class
