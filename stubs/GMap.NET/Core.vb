' Stand-in for GMap.NET (core types), written from this repository's callers.
Namespace GMap.NET

    Public Structure PointLatLng
        Public Property Lat As Double
        Public Property Lng As Double
        Public Shared ReadOnly Empty As New PointLatLng()

        Public Sub New(lat As Double, lng As Double)
            Me.Lat = lat
            Me.Lng = lng
        End Sub

        Public ReadOnly Property IsEmpty As Boolean
            Get
                ' Here any point at 0,0 counts as empty, even one made with New(0, 0). GMap.NET's
                ' PointLatLng keeps a separate flag, so only a default value is empty there, and a
                ' point set to 0,0 is not.
                Return Lat = 0 AndAlso Lng = 0
            End Get
        End Property

        Public Shared Operator =(a As PointLatLng, b As PointLatLng) As Boolean
            Return a.Lat = b.Lat AndAlso a.Lng = b.Lng
        End Operator

        Public Shared Operator <>(a As PointLatLng, b As PointLatLng) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{{Lat={0}, Lng={1}}}", Lat, Lng)
        End Function
    End Structure

    Public Structure GPoint
        Public Property X As Long
        Public Property Y As Long

        Public Sub New(x As Long, y As Long)
            Me.X = x
            Me.Y = y
        End Sub

        Public Sub OffsetNegative(p As GPoint)
            X -= p.X
            Y -= p.Y
        End Sub
    End Structure

    Public Structure GSize
        Public Property Width As Long
        Public Property Height As Long

        Public Sub New(width As Long, height As Long)
            Me.Width = width
            Me.Height = height
        End Sub
    End Structure

    ''' <summary>A lat/lng rectangle given by its top-left corner, width (degrees of longitude) and height.</summary>
    Public Structure RectLatLng
        Public Property Lat As Double
        Public Property Lng As Double
        Public Property WidthLng As Double
        Public Property HeightLat As Double
        Public Shared ReadOnly Empty As New RectLatLng()

        Public Sub New(lat As Double, lng As Double, widthLng As Double, heightLat As Double)
            Me.Lat = lat : Me.Lng = lng : Me.WidthLng = widthLng : Me.HeightLat = heightLat
        End Sub

        Public Shared Function FromLTRB(leftLng As Double, topLat As Double, rightLng As Double, bottomLat As Double) As RectLatLng
            Return New RectLatLng(topLat, leftLng, rightLng - leftLng, topLat - bottomLat)
        End Function

        Public ReadOnly Property LocationTopLeft As PointLatLng
            Get
                Return New PointLatLng(Lat, Lng)
            End Get
        End Property

        Public ReadOnly Property LocationRightBottom As PointLatLng
            Get
                Return New PointLatLng(Lat - HeightLat, Lng + WidthLng)
            End Get
        End Property

        Public ReadOnly Property LocationMiddle As PointLatLng
            Get
                Return New PointLatLng(Lat - HeightLat / 2, Lng + WidthLng / 2)
            End Get
        End Property

        Public ReadOnly Property Left As Double
            Get
                Return Lng
            End Get
        End Property

        Public ReadOnly Property Top As Double
            Get
                Return Lat
            End Get
        End Property

        Public ReadOnly Property Right As Double
            Get
                Return Lng + WidthLng
            End Get
        End Property

        Public ReadOnly Property Bottom As Double
            Get
                Return Lat - HeightLat
            End Get
        End Property

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return WidthLng = 0 AndAlso HeightLat = 0
            End Get
        End Property

        Public Function Contains(p As PointLatLng) As Boolean
            ' Every edge counts as inside here, whereas GMap.NET's Contains leaves out the right
            ' and bottom edges.
            Return p.Lng >= Left AndAlso p.Lng <= Right AndAlso p.Lat <= Top AndAlso p.Lat >= Bottom
        End Function

        Public Function IntersectsWith(r As RectLatLng) As Boolean
            Return r.Left < Right AndAlso Left < r.Right AndAlso r.Top > Bottom AndAlso Top > r.Bottom
        End Function
    End Structure

    Public Enum AccessMode
        ServerOnly
        ServerAndCache
        CacheOnly
    End Enum

    Public Enum MouseWheelZoomType
        MousePositionAndCenter
        MousePositionWithoutCenter
        ViewCenter
    End Enum

    Public Enum GeoCoderStatusCode
        Unknow = 0
        OK = 1
        ZERO_RESULTS = 2
    End Enum

    ''' <summary>A tile store (database or file cache) that keeps tile images by provider, position and zoom.</summary>
    Public Interface PureImageCache
        Function PutImageToCache(tile As Byte(), type As Integer, pos As GPoint, zoom As Integer) As Boolean
        Function GetImageFromCache(type As Integer, pos As GPoint, zoom As Integer) As Byte()
        Function DeleteOlderThan([date] As DateTime, type As Integer?) As Integer
    End Interface

    ''' <summary>Cache settings shared by all map controls.</summary>
    Public Class GMaps

        Public Shared ReadOnly Property Instance As GMaps
            Get
                Return Singleton(Of GMaps).Instance
            End Get
        End Property

        Public Property Mode As AccessMode = AccessMode.ServerAndCache
        Public Property PrimaryCache As PureImageCache
        Public Property SecondaryCache As PureImageCache
        Public Property UseMemoryCache As Boolean = True
        Public Property UseDirectionsCache As Boolean = True
        Public Property ShuffleTilesOnLoad As Boolean
        Public Property BoostCacheEngine As Boolean
        Public Property OptimizeMapDb As Boolean

        ''' <summary>The cached tile image, or Nothing when no cache has it (this stand-in never downloads).</summary>
        Public Function GetImageFrom(provider As MapProviders.GMapProvider, pos As GPoint, zoom As Integer, ByRef result As Exception) As PureImage
            result = Nothing
            ' Only PrimaryCache is read here, and SecondaryCache and UseMemoryCache are ignored.
            ' GMap.NET's GetImageFrom also tries its memory cache and the secondary cache before
            ' going to the provider.
            If PrimaryCache Is Nothing OrElse Mode = AccessMode.ServerOnly Then Return Nothing
            Dim data = PrimaryCache.GetImageFromCache(provider.DbId, pos, zoom)
            If data Is Nothing Then Return Nothing
            Dim img As New WindowsForms.GMapImage With {.Data = New Global.System.IO.MemoryStream(data)}
            Using ms As New Global.System.IO.MemoryStream(data)
                img.Img = New Bitmap(Image.FromStream(ms))
            End Using
            Return img
        End Function
    End Class
End Namespace
