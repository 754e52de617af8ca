' Stand-in for GMap.NET (projections and map providers), written from this repository's callers.
Imports GMap.NET

Namespace GMap.NET.Projections
    ''' <summary>Web-Mercator tile math (256-pixel tiles), as the map providers use it.</summary>
    Public Class MercatorProjection
        Private Const MinLatitude As Double = -85.05112878
        Private Const MaxLatitude As Double = 85.05112878

        Public ReadOnly Property TileSize As GSize = New GSize(256, 256)

        Public ReadOnly Property Bounds As RectLatLng
            Get
                Return RectLatLng.FromLTRB(-180, MaxLatitude, 180, MinLatitude)
            End Get
        End Property

        Public Function GetTileMatrixMaxXY(zoom As Integer) As GSize
            Dim n = (1L << zoom) - 1
            Return New GSize(n, n)
        End Function

        Public Function FromLatLngToPixel(p As PointLatLng, zoom As Integer) As GPoint
            Dim lat = Math.Min(Math.Max(p.Lat, MinLatitude), MaxLatitude)
            Dim lng = Math.Min(Math.Max(p.Lng, -180), 180)
            Dim x = (lng + 180) / 360
            Dim sinLat = Math.Sin(lat * Math.PI / 180)
            Dim y = 0.5 - Math.Log((1 + sinLat) / (1 - sinLat)) / (4 * Math.PI)
            Dim size = TileSize.Width << zoom
            Return New GPoint(CLng(Math.Min(Math.Max(x * size + 0.5, 0), size - 1)), CLng(Math.Min(Math.Max(y * size + 0.5, 0), size - 1)))
        End Function

        Public Function FromPixelToLatLng(p As GPoint, zoom As Integer) As PointLatLng
            Return FromPixelToLatLng(p.X, p.Y, zoom)
        End Function

        ''' <summary>
        ''' This stub does no clamping. A pixel outside the map at this zoom gives a longitude
        ''' beyond ±180 and a latitude past the Mercator limits, whereas GMap.NET first clamps x and
        ''' y to the map size.
        ''' </summary>
        Public Function FromPixelToLatLng(x As Long, y As Long, zoom As Integer) As PointLatLng
            Dim size As Double = TileSize.Width << zoom
            Dim xx = x / size - 0.5
            Dim yy = 0.5 - y / size
            Return New PointLatLng(90 - 360 * Math.Atan(Math.Exp(-yy * 2 * Math.PI)) / Math.PI, 360 * xx)
        End Function

        Public Function FromPixelToTileXY(p As GPoint) As GPoint
            Return New GPoint(p.X \ TileSize.Width, p.Y \ TileSize.Height)
        End Function

        Public Function GetAreaTileList(rect As RectLatLng, zoom As Integer, padding As Integer) As List(Of GPoint)
            Dim tl = FromPixelToTileXY(FromLatLngToPixel(rect.LocationTopLeft, zoom))
            Dim br = FromPixelToTileXY(FromLatLngToPixel(rect.LocationRightBottom, zoom))
            Dim list As New List(Of GPoint)
            For x = tl.X - padding To br.X + padding
                For y = tl.Y - padding To br.Y + padding
                    If x >= 0 AndAlso y >= 0 Then list.Add(New GPoint(x, y))
                Next
            Next
            Return list
        End Function
    End Class
End Namespace

Namespace GMap.NET.MapProviders
    Public Enum eAuthType
        None
        PasswordProtected
        AccessToken
    End Enum

    ''' <summary>A tile source; Id/DbId name it, the projection is Web-Mercator.</summary>
    Public MustInherit Class GMapProvider
        Public Shared WebProxy As Global.System.Net.IWebProxy
        Public Shared Property RefererUrl As String = ""
        Public MustOverride ReadOnly Property Id As Guid
        Public MustOverride ReadOnly Property Name As String
        Public Overridable ReadOnly Property Projection As Projections.MercatorProjection = New Projections.MercatorProjection()
        Public Overridable Property Copyright As String = ""
        Public Overridable Property MaxZoom As Integer? = 19
        Public Overridable Property MinZoom As Integer = 0
        Public Overridable Property Area As RectLatLng?
        Public Overridable Property InvertedAxisY As Boolean
        Public Overridable ReadOnly Property Overlays As GMapProvider()
            Get
                Return New GMapProvider() {Me}
            End Get
        End Property

        Public ReadOnly Property DbId As Integer
            Get
                ' This stub derives DbId from Id.GetHashCode. GMap.NET derives it from a SHA-1
                ' hash of the Id bytes, so the type numbers that tiles are cached under here
                ' differ from GMap.NET's for the same Id.
                Return Math.Abs(Id.GetHashCode())
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public MustInherit Class NamedProvider(Of T As {NamedProvider(Of T), New})
        Inherits GMapProvider
        Private Shared _instance As T
        Public Shared ReadOnly Property Instance As T
            Get
                If _instance Is Nothing Then _instance = New T()
                Return _instance
            End Get
        End Property
        Public Overrides ReadOnly Property Id As Guid
            Get
                ' Id and Name are derived from the type's name (an MD5 hash of its full name, and
                ' the name with "Provider" removed). GMap.NET's own providers each declare a fixed
                ' Guid and a display name of their own.
                Using md5 = Security.Cryptography.MD5.Create()
                    Return New Guid(md5.ComputeHash(Text.Encoding.UTF8.GetBytes(Me.GetType().FullName)))
                End Using
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return Me.GetType().Name.Replace("Provider", "")
            End Get
        End Property
    End Class

    Public Class OpenStreetMapProvider
        Inherits NamedProvider(Of OpenStreetMapProvider)
    End Class
    Public Class OpenStreetMapGermanyProvider
        Inherits NamedProvider(Of OpenStreetMapGermanyProvider)
    End Class
    Public Class OpenStreetMapGermanyProviderDE
        Inherits NamedProvider(Of OpenStreetMapGermanyProviderDE)
    End Class
    Public Class OpenStreetMap34uProvider
        Inherits NamedProvider(Of OpenStreetMap34uProvider)
    End Class
    Public Class OpenTopoMapProvider
        Inherits NamedProvider(Of OpenTopoMapProvider)
    End Class
    Public Class Maps34uDTKProvider
        Inherits NamedProvider(Of Maps34uDTKProvider)
    End Class
    Public Class Maps34uOSMProvider
        Inherits NamedProvider(Of Maps34uOSMProvider)
    End Class
    Public Class WMTSBKGTopPlusOpen
        Inherits NamedProvider(Of WMTSBKGTopPlusOpen)
    End Class
    Public Class YandexHybridMapProvider
        Inherits NamedProvider(Of YandexHybridMapProvider)
    End Class
    Public Class OviMapProvider
        Inherits NamedProvider(Of OviMapProvider)
    End Class
    Public Class OviHybridMapProvider
        Inherits NamedProvider(Of OviHybridMapProvider)
    End Class
    Public Class OviSatelliteMapProvider
        Inherits NamedProvider(Of OviSatelliteMapProvider)
    End Class
    Public Class YahooMapProvider
        Inherits NamedProvider(Of YahooMapProvider)
    End Class
    Public Class YahooSatelliteMapProvider
        Inherits NamedProvider(Of YahooSatelliteMapProvider)
    End Class
    Public Class HereMapProvider
        Inherits NamedProvider(Of HereMapProvider)
        Public Property AppID As String = ""
        Public Property AppKey As String = ""
    End Class
    Public Class HereSateliteMapProvider
        Inherits NamedProvider(Of HereSateliteMapProvider)
        Public Property AppID As String = ""
        Public Property AppKey As String = ""
    End Class
    Public Class HereHybridMapProvider
        Inherits NamedProvider(Of HereHybridMapProvider)
        Public Property AppID As String = ""
        Public Property AppKey As String = ""
    End Class
    Public Class BingMapProviderAPI
        Inherits NamedProvider(Of BingMapProviderAPI)
        Public Property BingAPIKey As String = ""
    End Class
    Public Class BingHybridMapProviderAPI
        Inherits NamedProvider(Of BingHybridMapProviderAPI)
        Public Property BingAPIKey As String = ""
    End Class
    Public Class BingSatelliteMapProviderAPI
        Inherits NamedProvider(Of BingSatelliteMapProviderAPI)
        Public Property BingAPIKey As String = ""
    End Class
    Public Class GoogleMapProvider
        Inherits NamedProvider(Of GoogleMapProvider)
        ''' <summary>Geocoding needs the outside service: this stand-in answers ZERO_RESULTS.</summary>
        Public Function GetPoint(keywords As String, ByRef status As GeoCoderStatusCode) As PointLatLng?
            status = GeoCoderStatusCode.ZERO_RESULTS
            Return Nothing
        End Function
    End Class

    ''' <summary>A tile server given by its URL pattern ({x} {y} {z} or similar placeholders).</summary>
    Public Class OSMProvider
        Inherits GMapProvider
        Private ReadOnly _id As Guid
        Private ReadOnly _name As String
        Public Property UrlFormat As String = ""

        Public Sub New(name As String)
            Me.New(Guid.NewGuid(), name)
        End Sub

        Public Sub New(id As Guid, name As String)
            _id = id
            _name = name
        End Sub

        Public Sub New(id As Guid, name As String, urlFormat As String)
            Me.New(id, name)
            Me.UrlFormat = urlFormat
        End Sub

        ''' <summary>The key given as GUID text.</summary>
        Public Sub New(id As String, name As String)
            Me.New(New Guid(id), name)
        End Sub

        Public Overrides ReadOnly Property Id As Guid
            Get
                Return _id
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
    End Class

    ''' <summary>Tiles from an MBTiles-style file on disk.</summary>
    Public Class MapTilesOSMProvider
        Inherits OSMProvider
        Public Property MapTilesFile As String = ""
        Public Sub New(id As Guid, name As String)
            MyBase.New(id, name)
        End Sub
        ''' <summary>The key given as GUID text.</summary>
        Public Sub New(id As String, name As String)
            MyBase.New(New Guid(id), name)
        End Sub
    End Class

    ''' <summary>A WMTS/XYZ service with its settings (URL patterns, bounds, authentication).</summary>
    Partial Public Class WMTSProvider
        Inherits OSMProvider
        Public Property UrlFormatOverlay As String = ""
        Public Property BasisURL As String = ""
        Public Property Proj4 As String = ""
        Public Property AuthType As eAuthType = eAuthType.None
        Public Property Username As String = ""
        Public Property Password As String = ""
        Public Property UsernameIntern As String = ""
        Public Property PasswordIntern As String = ""
        Public Property AccessToken As String = ""
        Public Property MinLatitude As Double = -85
        Public Property MaxLatitude As Double = 85
        Public Property MinLongitude As Double = -180
        Public Property MaxLongitude As Double = 180
        Public Property OriginX As Double
        Public Property OriginY As Double
        Public Property ScaleDenominator As Double()
        Public Property MatrixSize As GSize()
        Public Property TileSizeWidth As Integer = 256
        Public Property TileSizeHeight As Integer = 256
        Public Sub New(id As Guid, name As String)
            MyBase.New(id, name)
        End Sub
        ''' <summary>The key given as GUID text.</summary>
        Public Sub New(id As String, name As String)
            MyBase.New(New Guid(id), name)
        End Sub
    End Class

    ''' <summary>A WMS service read as tiles (GetMap per tile).</summary>
    Public Class WMSProvider
        Inherits WMTSProvider
        Public Property Layer As String = ""
        Public Property Format As String = "image/png"
        Public Property SRS As String = "EPSG:3857"
        Public Property Styles As String = ""
        Public Property MergeLayers As Boolean
        Public Property MergeLayersTransparent As Boolean
        Public Property Transparent As Boolean
        Public Property UseTransparent As Boolean
        Public Sub New(id As Guid, name As String)
            MyBase.New(id, name)
        End Sub
        ''' <summary>The key given as GUID text.</summary>
        Public Sub New(id As String, name As String)
            MyBase.New(New Guid(id), name)
        End Sub
    End Class
End Namespace

Namespace GMap.NET.CacheProviders
    ''' <summary>Tile cache in a table of a database (by connection string) or a file (by CacheLocation); this base keeps the tiles in memory.</summary>
    Public MustInherit Class TileStoreCache
        Implements PureImageCache
        Private ReadOnly _tiles As New Dictionary(Of String, Byte())
        Public Property ConnectionString As String = ""
        Public Overridable Property CacheLocation As String = ""
        Public ReadOnly Property Initialized As Boolean
        Public Overridable Function Initialize() As Boolean
            _Initialized = True
            Return True
        End Function
        Private Shared Function Key(type As Integer, pos As GPoint, zoom As Integer) As String
            Return type & "/" & zoom & "/" & pos.X & "/" & pos.Y
        End Function
        ''' <summary>
        ''' Tiles stay in this dictionary only for the life of the object. GMap.NET's cache classes
        ''' write them to their database or file.
        ''' </summary>
        Public Overridable Function PutImageToCache(tile As Byte(), type As Integer, pos As GPoint, zoom As Integer) As Boolean Implements PureImageCache.PutImageToCache
            _tiles(Key(type, pos, zoom)) = tile
            Return True
        End Function
        Public Overridable Function GetImageFromCache(type As Integer, pos As GPoint, zoom As Integer) As Byte() Implements PureImageCache.GetImageFromCache
            Dim b As Byte() = Nothing
            _tiles.TryGetValue(Key(type, pos, zoom), b)
            Return b
        End Function
        ''' <summary>
        ''' The date and the type are ignored here: the whole in-memory store is emptied and its
        ''' count is returned. GMap.NET's caches delete only tiles cached before the date, and only
        ''' of the given type when one is passed.
        ''' </summary>
        Public Function DeleteOlderThan([date] As DateTime, type As Integer?) As Integer Implements PureImageCache.DeleteOlderThan
            Dim n = _tiles.Count
            _tiles.Clear()
            Return n
        End Function
        Public Sub Dispose()
            _tiles.Clear()
        End Sub
    End Class
    ''' <summary>
    ''' Only the CacheLocation setter touches the file. Tiles are put and read through the in-memory
    ''' store of the base class, unlike GMap.NET's SQLite cache, which keeps them in the Tiles and
    ''' TilesData tables.
    ''' </summary>
    Public Class SQLitePureImageCache
        Inherits TileStoreCache
        ''' <summary>The folder of the cache; setting it creates the cache database TileDBv5\en\Data.gmdb there when it is missing.</summary>
        Public Overrides Property CacheLocation As String
            Get
                Return MyBase.CacheLocation
            End Get
            Set(value As String)
                MyBase.CacheLocation = value
                Dim Folder = Global.System.IO.Path.Combine(value, "TileDBv5", "en"), Db = Global.System.IO.Path.Combine(Folder, "Data.gmdb")
                If value.Trim = "" OrElse Global.System.IO.File.Exists(Db) Then Return
                Global.System.IO.Directory.CreateDirectory(Folder)
                Using Conn As New Global.System.Data.SQLite.SQLiteConnection("Data Source=" & Db), Cmd = Conn.CreateCommand()
                    Conn.Open()
                    Cmd.CommandText = "CREATE TABLE IF NOT EXISTS Tiles (id INTEGER PRIMARY KEY, X INTEGER, Y INTEGER, Zoom INTEGER, Type INTEGER, CacheTime DATETIME);" &
                                      "CREATE TABLE IF NOT EXISTS TilesData (id INTEGER PRIMARY KEY, Tile BLOB)"
                    Cmd.ExecuteNonQuery()
                End Using
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Like the MsSQLCe and Oracle classes after it, this class keeps tiles only in the in-memory
    ''' store and never uses ConnectionString. GMap.NET's versions store the tiles in the named
    ''' database.
    ''' </summary>
    Public Class MsSQLPureImageCache
        Inherits TileStoreCache
    End Class
    Public Class MsSQLCePureImageCache
        Inherits TileStoreCache
    End Class
    Public Class OraclePureImageCache
        Inherits TileStoreCache
    End Class
    ''' <summary>Keeps its tiles in the table "GMapNETcache" of the PostgreSQL database named by ConnectionString (made when
    ''' missing), with the columns the program's SQL reads and deletes: "Type", zoom, x, y, tile and "InsertDate" (a date, as its
    ''' age rule CURRENT_DATE-"InsertDate" counts days).</summary>
    Public Class PostgreSQLPureImageCache
        Inherits TileStoreCache
        Private Function Open() As Npgsql.NpgsqlConnection
            Dim Cs As New Global.System.Data.Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Cs.Remove("Provider")
            Dim Conn As New Npgsql.NpgsqlConnection(Cs.ConnectionString)
            Conn.Open()
            Return Conn
        End Function
        Private Function Command(Conn As Npgsql.NpgsqlConnection, Sql As String, type As Integer, pos As GPoint, zoom As Integer) As Npgsql.NpgsqlCommand
            Dim Cmd As New Npgsql.NpgsqlCommand(Sql, Conn)
            Cmd.Parameters.AddWithValue("t", type) : Cmd.Parameters.AddWithValue("z", zoom)
            Cmd.Parameters.AddWithValue("x", CInt(pos.X)) : Cmd.Parameters.AddWithValue("y", CInt(pos.Y))
            Return Cmd
        End Function
        Public Overrides Function Initialize() As Boolean
            Try
                Using Conn = Open(), Cmd As New Npgsql.NpgsqlCommand("CREATE TABLE IF NOT EXISTS ""GMapNETcache"" (""Type"" integer NOT NULL, zoom integer NOT NULL, x integer NOT NULL, y integer NOT NULL, tile bytea, ""InsertDate"" date DEFAULT CURRENT_DATE)", Conn)
                    Cmd.ExecuteNonQuery()
                End Using
                Return MyBase.Initialize()
            Catch ex As Exception
                Return False
            End Try
        End Function
        Public Overrides Function PutImageToCache(tile As Byte(), type As Integer, pos As GPoint, zoom As Integer) As Boolean
            Try
                Using Conn = Open(), Cmd = Command(Conn, "DELETE FROM ""GMapNETcache"" WHERE ""Type""=@t AND zoom=@z AND x=@x AND y=@y;" &
                                                         "INSERT INTO ""GMapNETcache"" (""Type"", zoom, x, y, tile) VALUES (@t, @z, @x, @y, @tile)", type, pos, zoom)
                    Cmd.Parameters.AddWithValue("tile", tile)
                    Cmd.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        Public Overrides Function GetImageFromCache(type As Integer, pos As GPoint, zoom As Integer) As Byte()
            Try
                Using Conn = Open(), Cmd = Command(Conn, "SELECT tile FROM ""GMapNETcache"" WHERE ""Type""=@t AND zoom=@z AND x=@x AND y=@y", type, pos, zoom)
                    Return TryCast(Cmd.ExecuteScalar(), Byte())
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class
    ''' <summary>
    ''' This class also keeps tiles only in memory, whereas GMap.NET's version stores them in its
    ''' database.
    ''' </summary>
    Public Class AccessPureImageCache
        Inherits TileStoreCache
    End Class
End Namespace
