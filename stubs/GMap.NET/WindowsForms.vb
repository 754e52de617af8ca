' Stand-in for GMap.NET.WindowsForms, written from this repository's callers: keeps overlays, markers,
' polygons, routes, position and zoom, and raises the map events; draws no tiles.
Imports System.Collections.ObjectModel
Imports GMap.NET
Imports GMap.NET.MapProviders

Namespace GMap.NET.WindowsForms

    Public Enum MarkerTooltipMode
        OnMouseOver
        Never
        Always
    End Enum

    Public Enum ScaleModes
        [Integer]
        Fractional
    End Enum

    Public Delegate Sub MarkerClick(item As GMapMarker, e As MouseEventArgs)
    Public Delegate Sub MarkerEnter(item As GMapMarker)
    Public Delegate Sub MarkerLeave(item As GMapMarker)
    Public Delegate Sub PolygonClick(item As GMapPolygon, e As MouseEventArgs)
    Public Delegate Sub PolygonEnter(item As GMapPolygon)
    Public Delegate Sub PolygonLeave(item As GMapPolygon)
    Public Delegate Sub RouteClick(item As GMapRoute, e As MouseEventArgs)
    Public Delegate Sub RouteEnter(item As GMapRoute)
    Public Delegate Sub RouteLeave(item As GMapRoute)
    Public Delegate Sub MapZoomChanged()
    Public Delegate Sub MapTypeChanged(type As GMapProvider)
    Public Delegate Sub MapDrag()
    Public Delegate Sub TileLoadStart()
    Public Delegate Sub TileLoadComplete(elapsedMilliseconds As Long)

    Public MustInherit Class MapItem
        Public Property Tag As Object
        Public Property Name As String = ""
        Public Property Overlay As GMapOverlay
        Public Property IsVisible As Boolean = True
        Public Property ToolTipText As String = ""
    End Class

    Public Class GMapMarker
        Inherits MapItem
        Public Property Position As PointLatLng
        Public Property LocalPosition As Point
        Public Property Size As Size = New Size(16, 16)
        Public Property ToolTipMode As MarkerTooltipMode = MarkerTooltipMode.OnMouseOver
        Public Property IsHitTestVisible As Boolean = True

        Public Sub New(pos As PointLatLng)
            Position = pos
        End Sub
    End Class

    Partial Public Class GMapRoute
        Inherits MapItem
        Private ReadOnly _points As New List(Of PointLatLng)
        ''' <summary>The line's points (overridden by items that keep their points under another type).</summary>
        Public Overridable ReadOnly Property Points As List(Of PointLatLng)
            Get
                Return _points
            End Get
        End Property
        Public Property Stroke As Pen = New Pen(Color.MidnightBlue, 2)

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public Sub New(points As IEnumerable(Of PointLatLng), name As String)
            Me.Name = name
            If points IsNot Nothing Then Me.Points.AddRange(points)
        End Sub

        ''' <summary>True when p lies within a few pixels' worth of degrees of a segment (used for hit tests).</summary>
        Public Function IsInside(p As PointLatLng) As Boolean
            For i = 0 To Points.Count - 2
                If DistanceToSegment(p, Points(i), Points(i + 1)) < 0.0005 Then Return True
            Next
            Return False
        End Function

        Private Shared Function DistanceToSegment(p As PointLatLng, a As PointLatLng, b As PointLatLng) As Double
            Dim dx = b.Lng - a.Lng, dy = b.Lat - a.Lat
            Dim len2 = dx * dx + dy * dy
            Dim t = If(len2 = 0, 0, Math.Max(0, Math.Min(1, ((p.Lng - a.Lng) * dx + (p.Lat - a.Lat) * dy) / len2)))
            Dim x = a.Lng + t * dx - p.Lng, y = a.Lat + t * dy - p.Lat
            Return Math.Sqrt(x * x + y * y)
        End Function
    End Class

    Public Class GMapPolygon
        Inherits MapItem
        Private ReadOnly _points As New List(Of PointLatLng)
        ''' <summary>The outline's points (overridden by items that keep their points under another type).</summary>
        Public Overridable ReadOnly Property Points As List(Of PointLatLng)
            Get
                Return _points
            End Get
        End Property
        Public Property Stroke As Pen = New Pen(Color.MidnightBlue, 1)
        Public Property Fill As Brush = New SolidBrush(Color.FromArgb(155, Color.MidnightBlue))
        Public Property Holes As GMapPolygonHole() = New GMapPolygonHole() {}

        Public Sub New(points As IEnumerable(Of PointLatLng), name As String)
            Me.Name = name
            If points IsNot Nothing Then Me.Points.AddRange(points)
        End Sub

        Public ReadOnly Property LstPointHoles As List(Of List(Of PointLatLng))
            Get
                Return Holes.Select(Function(h) h.Points).ToList()
            End Get
        End Property

        Public Sub AddNormalHole(hole As GMapPolygonHole)
            Holes = Holes.Concat(New GMapPolygonHole() {hole}).ToArray()
        End Sub

        ''' <summary>A hole given by its ring points.</summary>
        Public Sub AddNormalHole(points As List(Of PointLatLng))
            AddNormalHole(New GMapPolygonHole(New List(Of PointLatLng)(points), ""))
        End Sub

        ''' <summary>Even-odd ring test on the outer ring, minus the holes.</summary>
        Public Function IsInside(p As PointLatLng) As Boolean
            If Not InRing(Points, p) Then Return False
            For Each h In Holes
                If InRing(h.Points, p) Then Return False
            Next
            Return True
        End Function

        Friend Shared Function InRing(ring As List(Of PointLatLng), p As PointLatLng) As Boolean
            Dim inside = False
            Dim j = ring.Count - 1
            For i = 0 To ring.Count - 1
                If ((ring(i).Lat > p.Lat) <> (ring(j).Lat > p.Lat)) AndAlso
                   (p.Lng < (ring(j).Lng - ring(i).Lng) * (p.Lat - ring(i).Lat) / (ring(j).Lat - ring(i).Lat) + ring(i).Lng) Then inside = Not inside
                j = i
            Next
            Return inside
        End Function
    End Class

    Public Class GMapPolygonHole
        Inherits GMapPolygon
        Public Sub New(points As IEnumerable(Of PointLatLng), name As String)
            MyBase.New(points, name)
        End Sub
    End Class

    ''' <summary>A tile image: the encoded bytes (Data) and the decoded picture (Img).</summary>
    Public Class GMapImage
        Inherits PureImage
        Public Property Img As Image
        Public Overrides Sub Dispose()
            If Img IsNot Nothing Then Img.Dispose()
            Img = Nothing
            MyBase.Dispose()
        End Sub
    End Class

    ''' <summary>A named layer of markers, polygons and routes.</summary>
    Public Class GMapOverlay
        Public Property Id As String
        Public Property IsVisibile As Boolean = True
        Public Property Control As GMapControl
        Public ReadOnly Property Markers As New ObservableCollection(Of GMapMarker)
        Public ReadOnly Property Polygons As New ObservableCollection(Of GMapPolygon)
        Public ReadOnly Property Routes As New ObservableCollection(Of GMapRoute)

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(id As String)
            Me.Id = id
            AddHandler Markers.CollectionChanged, Sub(s, e) SetOwner(e.NewItems)
            AddHandler Polygons.CollectionChanged, Sub(s, e) SetOwner(e.NewItems)
            AddHandler Routes.CollectionChanged, Sub(s, e) SetOwner(e.NewItems)
        End Sub

        Private Sub SetOwner(items As IList)
            If items Is Nothing Then Return
            For Each i As MapItem In items
                i.Overlay = Me
            Next
            If Control IsNot Nothing Then Control.Invalidate()
        End Sub

        Public Sub Clear()
            Markers.Clear()
            Polygons.Clear()
            Routes.Clear()
        End Sub
    End Class

    Public Class GMapOverlayCollection
        Inherits ObservableCollection(Of GMapOverlay)
        Private ReadOnly _owner As GMapControl
        Friend Sub New(owner As GMapControl)
            _owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As GMapOverlay)
            item.Control = _owner
            MyBase.InsertItem(index, item)
            _owner.Invalidate()
        End Sub
    End Class

    ''' <summary>The map control: position/zoom/provider state, pixel conversion, overlays and the map events.</summary>
    Partial Public Class GMapControl
        Inherits UserControl

        Public Event OnMapZoomChanged As MapZoomChanged
        Public Event OnMapTypeChanged As MapTypeChanged
        Public Event OnMapDrag As MapDrag
        Public Event OnTileLoadStart As TileLoadStart
        Public Event OnTileLoadComplete As TileLoadComplete
        Public Event OnMarkerClick As MarkerClick
        ''' <summary>
        ''' In this stub the enter and leave events for markers, polygons and routes are declared
        ''' but never raised. GMap.NET raises them as the mouse moves onto or off an item.
        ''' </summary>
        Public Event OnMarkerEnter As MarkerEnter
        Public Event OnMarkerLeave As MarkerLeave
        Public Event OnPolygonClick As PolygonClick
        Public Event OnPolygonEnter As PolygonEnter
        Public Event OnPolygonLeave As PolygonLeave
        Public Event OnRouteClick As RouteClick
        Public Event OnRouteEnter As RouteEnter
        Public Event OnRouteLeave As RouteLeave

        Private _zoom As Double = 1
        Private _provider As GMapProvider
        Private _dragStart As Point?

        Public Sub New()
            Overlays = New GMapOverlayCollection(Me)
            DoubleBuffered = True
        End Sub

        Public ReadOnly Property Overlays As GMapOverlayCollection
        Public ReadOnly Property Manager As GMaps
            Get
                Return GMaps.Instance
            End Get
        End Property

        Public Property Position As PointLatLng
        Public Property MinZoom As Integer = 2
        Public Property MaxZoom As Integer = 17
        Public Property CanDragMap As Boolean = True
        Public Property DragButton As MouseButtons = MouseButtons.Right
        Public Property ShowTileGridLines As Boolean
        Public Property LevelsKeepInMemmory As Integer = 5
        Public Property CacheLocation As String = ""
        Public Property EmptyTileText As String = ""
        Public Property EmptyTileColor As Color = Color.Navy
        Public Property ForceDoubleBuffer As Boolean
        Public Property MapScaleInfoEnabled As Boolean
        Public Property ShowCenter As Boolean = True
        Public Property Bearing As Single
        Public Property GrayScaleMode As Boolean
        Public Property NegativeMode As Boolean
        Public Property MarkersEnabled As Boolean = True
        Public Property PolygonsEnabled As Boolean = True
        Public Property RoutesEnabled As Boolean = True
        Public Property RetryLoadTile As Integer
        Public Property SelectedAreaFillColor As Color = Color.FromArgb(33, Color.RoyalBlue)
        Public Property MouseWheelZoomType As MouseWheelZoomType = MouseWheelZoomType.MousePositionAndCenter
        Public Property HelperLineOption As HelperLineOptions = HelperLineOptions.DontShow
        Public Property ScaleMode As ScaleModes = ScaleModes.Integer
        Public Property RenderOffset As GPoint

        Public Property MapProvider As GMapProvider
            Get
                If _provider Is Nothing Then _provider = OpenStreetMapProvider.Instance
                Return _provider
            End Get
            Set(value As GMapProvider)
                _provider = value
                RaiseEvent OnMapTypeChanged(value)
                Invalidate()
            End Set
        End Property

        Public Property Zoom As Double
            Get
                Return _zoom
            End Get
            Set(value As Double)
                Dim z = Math.Max(MinZoom, Math.Min(MaxZoom, value))
                If z <> _zoom Then
                    _zoom = z
                    RaiseEvent OnMapZoomChanged()
                    Invalidate()
                End If
            End Set
        End Property

        Private ReadOnly Property ZoomLevel As Integer
            Get
                Return CInt(Math.Floor(_zoom))
            End Get
        End Property

        Private Function CenterPixel() As GPoint
            Return MapProvider.Projection.FromLatLngToPixel(Position, ZoomLevel)
        End Function

        ''' <summary>
        ''' Pixel conversion here ignores Bearing, so a rotated map still gives unrotated local
        ''' points. GMap.NET applies its rotation when converting.
        ''' </summary>
        Public Function FromLatLngToLocal(p As PointLatLng) As GPoint
            Dim px = MapProvider.Projection.FromLatLngToPixel(p, ZoomLevel)
            Dim c = CenterPixel()
            Return New GPoint(px.X - c.X + Width \ 2, px.Y - c.Y + Height \ 2)
        End Function

        Public Function FromLocalToLatLng(x As Integer, y As Integer) As PointLatLng
            Dim c = CenterPixel()
            Return MapProvider.Projection.FromPixelToLatLng(c.X + x - Width \ 2, c.Y + y - Height \ 2, ZoomLevel)
        End Function

        Public ReadOnly Property ViewArea As RectLatLng
            Get
                Dim tl = FromLocalToLatLng(0, 0)
                Dim br = FromLocalToLatLng(Width, Height)
                Return RectLatLng.FromLTRB(tl.Lng, tl.Lat, br.Lng, br.Lat)
            End Get
        End Property

        ''' <summary>Centres on the rectangle and takes the largest zoom at which it fits the control.</summary>
        Public Function SetZoomToFitRect(rect As RectLatLng) As Boolean
            Dim best = MinZoom
            For z = MaxZoom To MinZoom Step -1
                Dim tl = MapProvider.Projection.FromLatLngToPixel(rect.LocationTopLeft, z)
                Dim br = MapProvider.Projection.FromLatLngToPixel(rect.LocationRightBottom, z)
                If br.X - tl.X <= Width AndAlso br.Y - tl.Y <= Height Then best = z : Exit For
            Next
            Position = rect.LocationMiddle
            Zoom = best
            Return True
        End Function

        Public Function ZoomAndCenterMarkers(overlayId As String) As Boolean
            Dim pts = Overlays.Where(Function(o) overlayId Is Nothing OrElse o.Id = overlayId).SelectMany(Function(o) o.Markers).Select(Function(m) m.Position).ToList()
            If pts.Count = 0 Then Return False
            Return SetZoomToFitRect(RectLatLng.FromLTRB(pts.Min(Function(p) p.Lng), pts.Max(Function(p) p.Lat), pts.Max(Function(p) p.Lng), pts.Min(Function(p) p.Lat)))
        End Function

        ''' <summary>
        ''' No tiles are loaded here: OnTileLoadStart is raised, the control repaints, and
        ''' OnTileLoadComplete follows at once with 0 ms. GMap.NET instead refetches the tiles and
        ''' reports completion when they have arrived.
        ''' </summary>
        Public Sub ReloadMap()
            RaiseEvent OnTileLoadStart()
            Invalidate()
            RaiseEvent OnTileLoadComplete(0)
        End Sub

        Public Function ToImage() As Image
            Dim bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
            DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            Return bmp
        End Function

        ''' <summary>Draws the overlays, then raises Paint, so the host's own drawing lies over the map.</summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            ' In this stub only a fill of EmptyTileColor lies under the overlays. GMap.NET draws
            ' the provider's map tiles at this point.
            e.Graphics.Clear(EmptyTileColor)
            For Each o In Overlays.Where(Function(x) x.IsVisibile)
                If PolygonsEnabled Then
                    For Each p In o.Polygons.Where(Function(x) x.IsVisible AndAlso x.Points.Count > 2)
                        Dim pts = p.Points.Select(Function(q) ToPoint(q)).ToArray()
                        e.Graphics.FillPolygon(p.Fill, pts)
                        e.Graphics.DrawPolygon(p.Stroke, pts)
                    Next
                End If
                If RoutesEnabled Then
                    For Each r In o.Routes.Where(Function(x) x.IsVisible AndAlso x.Points.Count > 1)
                        e.Graphics.DrawLines(r.Stroke, r.Points.Select(Function(q) ToPoint(q)).ToArray())
                    Next
                End If
                If MarkersEnabled Then
                    For Each m In o.Markers.Where(Function(x) x.IsVisible)
                        Dim pt = ToPoint(m.Position)
                        m.LocalPosition = New Point(pt.X - m.Size.Width \ 2, pt.Y - m.Size.Height)
                        ' Every marker is drawn as the same 8-pixel red dot here, whatever its
                        ' type or Bitmap, and no tooltip is ever shown. In GMap.NET each marker
                        ' renders itself, so a GMarkerGoogle draws its pin image.
                        e.Graphics.FillEllipse(Brushes.Red, pt.X - 4, pt.Y - 4, 8, 8)
                    Next
                End If
            Next
            MyBase.OnPaint(e)
        End Sub

        Private Function ToPoint(p As PointLatLng) As Point
            Dim g = FromLatLngToLocal(p)
            Return New Point(CInt(g.X), CInt(g.Y))
        End Function

        ''' <summary>Raises the marker/polygon/route click events for what lies under the mouse.</summary>
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim ll = FromLocalToLatLng(e.X, e.Y)
            For Each o In Overlays.Where(Function(x) x.IsVisibile)
                For Each m In o.Markers.Where(Function(x) x.IsVisible AndAlso x.IsHitTestVisible)
                    Dim pt = ToPoint(m.Position)
                    ' In this stub the hit box reaches a full marker width and height on each side
                    ' of the marker's position. GMap.NET tests only the marker's drawn area.
                    If Math.Abs(pt.X - e.X) <= m.Size.Width AndAlso Math.Abs(pt.Y - e.Y) <= m.Size.Height Then RaiseEvent OnMarkerClick(m, e) : Return
                Next
                For Each p In o.Polygons.Where(Function(x) x.IsVisible)
                    If p.IsInside(ll) Then RaiseEvent OnPolygonClick(p, e) : Return
                Next
                For Each r In o.Routes.Where(Function(x) x.IsVisible)
                    If r.IsInside(ll) Then RaiseEvent OnRouteClick(r, e) : Return
                Next
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If CanDragMap AndAlso e.Button = DragButton Then _dragStart = e.Location
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _dragStart.HasValue Then
                Dim c = CenterPixel()
                Position = MapProvider.Projection.FromPixelToLatLng(c.X - (e.X - _dragStart.Value.X), c.Y - (e.Y - _dragStart.Value.Y), ZoomLevel)
                _dragStart = e.Location
                RaiseEvent OnMapDrag()
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _dragStart = Nothing
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            ' In this stub the wheel always steps one whole zoom level about the current centre
            ' and ignores MouseWheelZoomType. GMap.NET can zoom towards the mouse position.
            Zoom = ZoomLevel + If(e.Delta > 0, 1, -1)
        End Sub
    End Class
End Namespace

Namespace GMap.NET.WindowsForms.Markers
    Public Enum GMarkerGoogleType
        none = 0
        arrow
        blue
        blue_small
        blue_dot
        green
        green_small
        green_dot
        red
        red_small
        red_dot
        yellow
        yellow_small
        yellow_dot
    End Enum

    Public Class GMarkerGoogle
        Inherits GMapMarker
        Public ReadOnly Property Type As GMarkerGoogleType
        Public Property Bitmap As Bitmap

        Public Sub New(p As PointLatLng, type As GMarkerGoogleType)
            MyBase.New(p)
            Me._Type = type
        End Sub

        Public Sub New(p As PointLatLng, bitmap As Bitmap)
            MyBase.New(p)
            Me.Bitmap = bitmap
            If bitmap IsNot Nothing Then Size = bitmap.Size
        End Sub
    End Class

    Public Class GMarkerCross
        Inherits GMapMarker
        Public Property Pen As Pen = New Pen(Brushes.Red, 1)
        Public Sub New(p As PointLatLng)
            MyBase.New(p)
        End Sub
    End Class
End Namespace

Namespace GMap.NET.WindowsForms.ToolTips
    Public Class GMapRoundedToolTip
        Public Property Marker As GMapMarker
        Public Sub New(marker As GMapMarker)
            Me.Marker = marker
        End Sub
    End Class
End Namespace
