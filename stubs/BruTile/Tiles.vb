' Stand-in for BruTile (tile schemas, tile sources, tile cache), written from this repository's callers.
Imports System.Net

Namespace BruTile

    Public Enum YAxis
        TMS
        OSM
    End Enum

    ''' <summary>
    ''' Extent is a class here, so a schema can leave it Nothing (GetTileInfos checks for that),
    ''' whereas BruTile's Extent is a structure and always holds a value.
    ''' </summary>
    Public Class Extent
        Public ReadOnly Property MinX As Double
        Public ReadOnly Property MinY As Double
        Public ReadOnly Property MaxX As Double
        Public ReadOnly Property MaxY As Double
        Public Sub New(minX As Double, minY As Double, maxX As Double, maxY As Double)
            Me.MinX = minX : Me.MinY = minY : Me.MaxX = maxX : Me.MaxY = maxY
        End Sub
        Public ReadOnly Property Width As Double
            Get
                Return MaxX - MinX
            End Get
        End Property
        Public ReadOnly Property Height As Double
            Get
                Return MaxY - MinY
            End Get
        End Property
    End Class

    Public Structure TileIndex
        Public ReadOnly Property Col As Integer
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Level As Integer
        Public Sub New(col As Integer, row As Integer, level As Integer)
            Me.Col = col : Me.Row = row : Me.Level = level
        End Sub
    End Structure

    Public Class TileInfo
        Public Property Index As TileIndex
        Public Property Extent As Extent
    End Class

    Public Class Resolution
        Public ReadOnly Property Id As Integer
        Public ReadOnly Property UnitsPerPixel As Double
        Public ReadOnly Property TileWidth As Integer
        Public ReadOnly Property TileHeight As Integer
        Public ReadOnly Property Left As Double
        Public ReadOnly Property Top As Double
        Public ReadOnly Property MatrixWidth As Long
        Public ReadOnly Property MatrixHeight As Long
        Public ReadOnly Property ScaleDenominator As Double
        Public Sub New(id As Integer, unitsPerPixel As Double, Optional tileWidth As Integer = 256, Optional tileHeight As Integer = 256, Optional left As Double = 0, Optional top As Double = 0, Optional matrixWidth As Long = 0, Optional matrixHeight As Long = 0, Optional scaleDenominator As Double = 0)
            Me.Id = id : Me.UnitsPerPixel = unitsPerPixel : Me.TileWidth = tileWidth : Me.TileHeight = tileHeight
            Me.Left = left : Me.Top = top : Me.MatrixWidth = matrixWidth : Me.MatrixHeight = matrixHeight : Me.ScaleDenominator = scaleDenominator
        End Sub
    End Class

    Public Interface ITileSchema
        ReadOnly Property Name As String
        ReadOnly Property Srs As String
        ReadOnly Property Extent As Extent
        ReadOnly Property Resolutions As IDictionary(Of Integer, Resolution)
        Function GetTileInfos(extent As Extent, level As Integer) As IList(Of TileInfo)
        Function GetTileWidth(level As Integer) As Integer
        Function GetTileHeight(level As Integer) As Integer
    End Interface

    ''' <summary>A tile matrix set: the resolutions per level and the origin the tile grid starts from.</summary>
    Public Class TileSchema
        Implements ITileSchema

        Public Property Name As String Implements ITileSchema.Name
        Public Property Srs As String Implements ITileSchema.Srs
        Public Property Extent As Extent Implements ITileSchema.Extent
        Public Property Wgs84BoundingBox As Extent
        Public Property OriginX As Double
        Public Property OriginY As Double
        Public Property Format As String
        Public Property YAxis As YAxis = YAxis.TMS
        Public ReadOnly Property Resolutions As IDictionary(Of Integer, Resolution) = New SortedDictionary(Of Integer, Resolution) Implements ITileSchema.Resolutions

        Public Function GetTileWidth(level As Integer) As Integer Implements ITileSchema.GetTileWidth
            Return Resolutions(level).TileWidth
        End Function

        Public Function GetTileHeight(level As Integer) As Integer Implements ITileSchema.GetTileHeight
            Return Resolutions(level).TileHeight
        End Function

        ''' <summary>The tiles of the level that cover the extent (clipped to the schema extent).</summary>
        Public Function GetTileInfos(extent As Extent, level As Integer) As IList(Of TileInfo) Implements ITileSchema.GetTileInfos
            Dim r = Resolutions(level)
            Dim w = r.TileWidth * r.UnitsPerPixel, h = r.TileHeight * r.UnitsPerPixel
            Dim ox = If(r.Left <> 0 OrElse r.Top <> 0, r.Left, OriginX), oy = If(r.Left <> 0 OrElse r.Top <> 0, r.Top, OriginY)
            Dim minX = extent.MinX, maxX = extent.MaxX, minY = extent.MinY, maxY = extent.MaxY
            If Me.Extent IsNot Nothing Then
                minX = Math.Max(minX, Me.Extent.MinX) : maxX = Math.Min(maxX, Me.Extent.MaxX)
                minY = Math.Max(minY, Me.Extent.MinY) : maxY = Math.Min(maxY, Me.Extent.MaxY)
            End If
            Dim result As New List(Of TileInfo)
            If maxX <= minX OrElse maxY <= minY Then Return result
            Dim c0 = CInt(Math.Floor((minX - ox) / w)), c1 = CInt(Math.Ceiling((maxX - ox) / w)) - 1
            Dim r0, r1 As Integer
            If YAxis = YAxis.OSM Then
                r0 = CInt(Math.Floor((oy - maxY) / h)) : r1 = CInt(Math.Ceiling((oy - minY) / h)) - 1
            Else
                r0 = CInt(Math.Floor((minY - oy) / h)) : r1 = CInt(Math.Ceiling((maxY - oy) / h)) - 1
            End If
            For row = Math.Max(r0, 0) To r1
                For col = Math.Max(c0, 0) To c1
                    Dim x = ox + col * w
                    Dim y = If(YAxis = YAxis.OSM, oy - (row + 1) * h, oy + row * h)
                    result.Add(New TileInfo With {.Index = New TileIndex(col, row, level), .Extent = New Extent(x, y, x + w, y + h)})
                Next
            Next
            Return result
        End Function
    End Class

    Public Interface ITileSource
        ReadOnly Property Schema As ITileSchema
        ReadOnly Property Name As String
        Function GetTile(tileInfo As TileInfo) As Byte()
    End Interface

    Public NotInheritable Class Utilities
        Private Sub New()
        End Sub

        ''' <summary>The level whose units per pixel lie nearest to the given value.</summary>
        Public Shared Function GetNearestLevel(resolutions As IDictionary(Of Integer, Resolution), unitsPerPixel As Double) As Integer
            If resolutions.Count = 0 Then Throw New ArgumentException("No resolutions")
            Return resolutions.OrderBy(Function(kv) Math.Abs(kv.Value.UnitsPerPixel - unitsPerPixel)).First().Key
        End Function
    End Class

End Namespace

Namespace BruTile.Web

    ''' <summary>Fetches tiles by an URL template with {x}, {y}, {z} (and {s}).</summary>
    Public Class HttpTileSource
        Implements ITileSource

        Private ReadOnly _UrlFormatter As String
        Public ReadOnly Property Schema As ITileSchema Implements ITileSource.Schema
        Public ReadOnly Property Name As String Implements ITileSource.Name

        Public Sub New(tileSchema As ITileSchema, urlFormatter As String, Optional name As String = Nothing)
            Schema = tileSchema
            _UrlFormatter = urlFormatter
            Me.Name = If(name, tileSchema.Name)
        End Sub

        Public Function GetUri(info As TileInfo) As Uri
            ' Here {s} always becomes "a". BruTile's HttpTileSource fills {s} from the server
            ' nodes given to it and turns through them from request to request. This stub's
            ' constructor takes no server nodes.
            Return New Uri(_UrlFormatter.Replace("{x}", info.Index.Col.ToString()).Replace("{y}", info.Index.Row.ToString()).Replace("{z}", info.Index.Level.ToString()).Replace("{s}", "a"))
        End Function

        Public Function GetTile(tileInfo As TileInfo) As Byte() Implements ITileSource.GetTile
            Using wc As New WebClient()
                Return wc.DownloadData(GetUri(tileInfo))
            End Using
        End Function
    End Class

End Namespace

Namespace BruTile.Cache

    Public Interface ITileCache(Of T)
        Sub Add(index As TileIndex, tile As T)
        Sub Remove(index As TileIndex)
        Function Find(index As TileIndex) As T
    End Interface

    ''' <summary>Keeps tiles in memory; above maxTiles the oldest go until minTiles remain.</summary>
    Public Class MemoryCache(Of T)
        Implements ITileCache(Of T)

        ''' <summary>
        ''' BruTile's MemoryCache records when each tile was last touched, including on Find, and
        ''' removes the least recently used tiles. Here the order list holds insertion order only:
        ''' Find never moves a tile, so a tile that is read often is still removed first once it is
        ''' the oldest added.
        ''' </summary>
        Private ReadOnly _Tiles As New Dictionary(Of TileIndex, T)
        Private ReadOnly _Order As New List(Of TileIndex)
        Private ReadOnly _Min, _Max As Integer

        Public Sub New(minTiles As Integer, maxTiles As Integer)
            _Min = minTiles : _Max = maxTiles
        End Sub

        Public Sub Add(index As TileIndex, tile As T) Implements ITileCache(Of T).Add
            SyncLock _Tiles
                If Not _Tiles.ContainsKey(index) Then _Order.Add(index)
                _Tiles(index) = tile
                If _Tiles.Count > _Max Then
                    While _Tiles.Count > _Min
                        _Tiles.Remove(_Order(0)) : _Order.RemoveAt(0)
                    End While
                End If
            End SyncLock
        End Sub

        Public Sub Remove(index As TileIndex) Implements ITileCache(Of T).Remove
            SyncLock _Tiles
                _Tiles.Remove(index) : _Order.Remove(index)
            End SyncLock
        End Sub

        Public Function Find(index As TileIndex) As T Implements ITileCache(Of T).Find
            SyncLock _Tiles
                Dim v As T = Nothing
                _Tiles.TryGetValue(index, v)
                Return v
            End SyncLock
        End Function
    End Class

End Namespace

Namespace BruTile.Predefined

    Public Enum KnownTileSource
        OpenStreetMap
        BingRoads
        BingRoadsStaging
        BingHybrid
        BingHybridStaging
        BingAerial
        BingAerialStaging
    End Enum

    Public NotInheritable Class KnownTileSources
        Private Sub New()
        End Sub

        ''' <summary>Where the known sources' tiles are served; points at this machine.</summary>
        Public Shared Property ServerUrl As String = "http://localhost:8080/tiles/{source}/{z}/{x}/{y}.png"

        ''' <summary>A spherical-mercator (EPSG:3857) source with 19 levels of 256-pixel tiles.</summary>
        Public Shared Function Create(Optional source As KnownTileSource = KnownTileSource.OpenStreetMap, Optional apiKey As String = Nothing) As ITileSource
            Const R As Double = 20037508.342789244
            Dim schema As New TileSchema With {.Name = source.ToString(), .Srs = "EPSG:3857", .Format = "png", .YAxis = YAxis.OSM,
                .OriginX = -R, .OriginY = R, .Extent = New Extent(-R, -R, R, R), .Wgs84BoundingBox = New Extent(-180, -85.0511, 180, 85.0511)}
            For i = 0 To 18
                schema.Resolutions.Add(i, New Resolution(i, 2 * R / 256 / Math.Pow(2, i), 256, 256, -R, R, CLng(Math.Pow(2, i)), CLng(Math.Pow(2, i))))
            Next
            ' BruTile builds each known source for its own public tile service, and the Bing ones
            ' have their own schema and URL pattern. Here every source gets the same OSM-style
            ' grid and is fetched from ServerUrl. The api key is only appended as a key query
            ' parameter.
            Dim url = ServerUrl.Replace("{source}", source.ToString())
            If Not String.IsNullOrEmpty(apiKey) Then url &= "?key=" & apiKey
            Return New Web.HttpTileSource(schema, url)
        End Function
    End Class

End Namespace
