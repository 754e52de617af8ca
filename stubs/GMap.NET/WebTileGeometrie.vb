' Stand-in for NORNERIO.Standard.WebTile (the German-named map library the program uses beside GMap.NET), written from this repository's callers.
' One implementation: the WebTile types are the GMap.NET stand-in's types under German names; the geometry
' value types convert to and from PointLatLng/RectLatLng, the map items and the viewer derive from the GMap ones.
Imports System.Collections.ObjectModel
Imports GMap.NET
Imports GMap.NET.WindowsForms

Namespace NORNERIO.Standard.WebTile.Geometrie

    ''' <summary>A WGS84 position (the twin of PointLatLng).</summary>
    Public Structure PunktLatLng
        Public Property Lat As Double
        Public Property Lng As Double
        Public Shared ReadOnly Leer As New PunktLatLng()

        Public Sub New(lat As Double, lng As Double)
            Me.Lat = lat
            Me.Lng = lng
        End Sub

        Public Property Breite As Double
            Get
                Return Lat
            End Get
            Set(value As Double)
                Lat = value
            End Set
        End Property

        Public Property Laenge As Double
            Get
                Return Lng
            End Get
            Set(value As Double)
                Lng = value
            End Set
        End Property

        Public ReadOnly Property IstLeer As Boolean
            Get
                Return Lat = 0 AndAlso Lng = 0
            End Get
        End Property

        Public Shared Widening Operator CType(p As PunktLatLng) As PointLatLng
            Return New PointLatLng(p.Lat, p.Lng)
        End Operator

        Public Shared Widening Operator CType(p As PointLatLng) As PunktLatLng
            Return New PunktLatLng(p.Lat, p.Lng)
        End Operator

        Public Shared Operator =(a As PunktLatLng, b As PunktLatLng) As Boolean
            Return a.Lat = b.Lat AndAlso a.Lng = b.Lng
        End Operator

        Public Shared Operator <>(a As PunktLatLng, b As PunktLatLng) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function ToString() As String
            Return CType(Me, PointLatLng).ToString()
        End Function
    End Structure

    ''' <summary>A WGS84 rectangle given by its upper left corner, width and height in degrees (the twin of RectLatLng).</summary>
    Public Structure RechteckLatLng
        Private _R As RectLatLng
        Public Shared ReadOnly Leer As New RechteckLatLng()

        Public Sub New(lat As Double, lng As Double, breiteLng As Double, hoeheLat As Double)
            _R = New RectLatLng(lat, lng, breiteLng, hoeheLat)
        End Sub

        Public Sub New(obenLinks As PunktLatLng, rechtsUnten As PunktLatLng)
            _R = RectLatLng.FromLTRB(obenLinks.Lng, obenLinks.Lat, rechtsUnten.Lng, rechtsUnten.Lat)
        End Sub

        Public Shared Function AusKanten(links As Double, oben As Double, rechts As Double, unten As Double) As RechteckLatLng
            Return RectLatLng.FromLTRB(links, oben, rechts, unten)
        End Function

        Public ReadOnly Property Links As Double
            Get
                Return _R.Left
            End Get
        End Property

        Public ReadOnly Property Oben As Double
            Get
                Return _R.Top
            End Get
        End Property

        Public ReadOnly Property Rechts As Double
            Get
                Return _R.Right
            End Get
        End Property

        Public ReadOnly Property Unten As Double
            Get
                Return _R.Bottom
            End Get
        End Property

        Public ReadOnly Property Breite As Double
            Get
                Return _R.WidthLng
            End Get
        End Property

        Public ReadOnly Property Hoehe As Double
            Get
                Return _R.HeightLat
            End Get
        End Property

        Public ReadOnly Property Lat As Double
            Get
                Return _R.Lat
            End Get
        End Property

        Public ReadOnly Property Lng As Double
            Get
                Return _R.Lng
            End Get
        End Property

        Public ReadOnly Property EckeObenLinks As PunktLatLng
            Get
                Return _R.LocationTopLeft
            End Get
        End Property

        Public ReadOnly Property EckeUntenRechts As PunktLatLng
            Get
                Return _R.LocationRightBottom
            End Get
        End Property

        Public Shared Operator =(a As RechteckLatLng, b As RechteckLatLng) As Boolean
            Return a.Lat = b.Lat AndAlso a.Lng = b.Lng AndAlso a.Breite = b.Breite AndAlso a.Hoehe = b.Hoehe
        End Operator

        Public Shared Operator <>(a As RechteckLatLng, b As RechteckLatLng) As Boolean
            Return Not a = b
        End Operator

        Public ReadOnly Property ObenLinks As PunktLatLng
            Get
                Return _R.LocationTopLeft
            End Get
        End Property

        Public ReadOnly Property UntenRechts As PunktLatLng
            Get
                Return _R.LocationRightBottom
            End Get
        End Property

        Public ReadOnly Property Mitte As PunktLatLng
            Get
                Return _R.LocationMiddle
            End Get
        End Property

        Public ReadOnly Property IstLeer As Boolean
            Get
                Return _R.IsEmpty
            End Get
        End Property

        Public Function Enthaelt(p As PunktLatLng) As Boolean
            Return _R.Contains(p)
        End Function

        Public Function Schneidet(r As RechteckLatLng) As Boolean
            Return _R.IntersectsWith(r)
        End Function

        Public Shared Widening Operator CType(r As RechteckLatLng) As RectLatLng
            Return r._R
        End Operator

        Public Shared Widening Operator CType(r As RectLatLng) As RechteckLatLng
            Dim n As New RechteckLatLng()
            n._R = r
            Return n
        End Operator
    End Structure

    ''' <summary>A tile number in the tile grid of one zoom level (the twin of GPoint).</summary>
    Public Structure KachelPunkt
        Public Property X As Long
        Public Property Y As Long

        Public Sub New(x As Long, y As Long)
            Me.X = x
            Me.Y = y
        End Sub

        Public Shared Widening Operator CType(p As KachelPunkt) As GPoint
            Return New GPoint(p.X, p.Y)
        End Operator

        Public Shared Widening Operator CType(p As GPoint) As KachelPunkt
            Return New KachelPunkt(p.X, p.Y)
        End Operator

        Public Overrides Function ToString() As String
            Return "{X=" & X & ", Y=" & Y & "}"
        End Function
    End Structure

    ''' <summary>A count of tiles (columns x rows) or a size in tiles (the twin of GSize).</summary>
    Public Structure KachelGroesse
        Public Property Breite As Long
        Public Property Hoehe As Long

        Public Sub New(breite As Long, hoehe As Long)
            Me.Breite = breite
            Me.Hoehe = hoehe
        End Sub

        Public Shared Widening Operator CType(s As KachelGroesse) As GSize
            Return New GSize(s.Breite, s.Hoehe)
        End Operator
    End Structure

    ''' <summary>An axis parallel extent in map units (x = longitude/easting, y = latitude/northing).</summary>
    Public Class Ausdehnung
        Public Property MinX As Double
        Public Property MinY As Double
        Public Property MaxX As Double
        Public Property MaxY As Double

        Public Sub New(minX As Double, minY As Double, maxX As Double, maxY As Double)
            Me.MinX = Math.Min(minX, maxX) : Me.MaxX = Math.Max(minX, maxX)
            Me.MinY = Math.Min(minY, maxY) : Me.MaxY = Math.Max(minY, maxY)
        End Sub

        Public Sub New(env As NetTopologySuite.Geometries.Envelope)
            Me.New(env.MinX, env.MinY, env.MaxX, env.MaxY)
        End Sub

        ''' <summary>The same box as the DotSpatial extent (the GMap viewer hands layer extents on as Extent).</summary>
        Public Shared Widening Operator CType(a As Ausdehnung) As DotSpatial.Data.Extent
            Return If(a Is Nothing, Nothing, New DotSpatial.Data.Extent(a.MinX, a.MinY, a.MaxX, a.MaxY))
        End Operator

        Public ReadOnly Property Links As Double
            Get
                Return MinX
            End Get
        End Property

        Public ReadOnly Property Rechts As Double
            Get
                Return MaxX
            End Get
        End Property

        Public ReadOnly Property Oben As Double
            Get
                Return MaxY
            End Get
        End Property

        Public ReadOnly Property Unten As Double
            Get
                Return MinY
            End Get
        End Property

        Public ReadOnly Property Breite As Double
            Get
                Return MaxX - MinX
            End Get
        End Property

        Public ReadOnly Property Hoehe As Double
            Get
                Return MaxY - MinY
            End Get
        End Property

        ''' <summary>Grows this extent to take in the other one and returns it.</summary>
        Public Function Erweitere(andere As Ausdehnung) As Ausdehnung
            If andere IsNot Nothing Then
                MinX = Math.Min(MinX, andere.MinX) : MinY = Math.Min(MinY, andere.MinY)
                MaxX = Math.Max(MaxX, andere.MaxX) : MaxY = Math.Max(MaxY, andere.MaxY)
            End If
            Return Me
        End Function

        ''' <summary>Widens every side by the given share of the width/height (negative values shrink it).</summary>
        Public Sub WeiteAuf(anteil As Double)
            WeiteAuf(anteil, anteil)
        End Sub

        ''' <summary>Widens left/right by a share of the width and top/bottom by a share of the height.</summary>
        Public Sub WeiteAuf(anteilX As Double, anteilY As Double)
            Dim dx = Breite * anteilX, dy = Hoehe * anteilY
            MinX -= dx : MaxX += dx : MinY -= dy : MaxY += dy
        End Sub

        Public Function Schneidet(andere As Ausdehnung) As Boolean
            If andere Is Nothing Then Return False
            Return andere.MinX <= MaxX AndAlso MinX <= andere.MaxX AndAlso andere.MinY <= MaxY AndAlso MinY <= andere.MaxY
        End Function

        Public Function Enthaelt(x As Double, y As Double) As Boolean
            Return x >= MinX AndAlso x <= MaxX AndAlso y >= MinY AndAlso y <= MaxY
        End Function
    End Class
End Namespace

