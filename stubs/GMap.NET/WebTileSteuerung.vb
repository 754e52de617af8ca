' Stand-in for NORNERIO.Standard.WebTile (map items, overlays and the viewer control), written from this repository's callers.
' The items and the viewer derive from the GMap.NET stand-in's marker/polygon/route/overlay/control and hand on to them.
Imports System.Collections.ObjectModel
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports NORNERIO.Standard.WebTile.Geometrie

Namespace NORNERIO.Standard.WebTile.Steuerung

    ''' <summary>Marker pictures (the twin of GMarkerGoogleType).</summary>
    Public Enum Nadelart
        Keine
        VORDEFINIERT
        VORDEFINIERT_KLEIN
        VORDEFINIERT_LINIE
        VORDEFINIERT_PUNKT
        GoogleGruen
        GoogleRot
        PinBlau
        Punkt_blue
        Kreis
        Kreuzx
        Fundpunkt
        Blume_Ohne_Farbe
        Markierung_Klassisch
    End Enum

    ''' <summary>When an item shows its hint (the twin of MarkerTooltipMode).</summary>
    Public Enum HinweisArt
        MouseOver
        Immer
        Niemals
        Geschlossen
        OberesMouseEvent
        LinksHinweis
        StandardHinweisArt = MouseOver
        zeigen = Immer
    End Enum

    ''' <summary>A point marker on the map.</summary>
    Partial Public Class Markierung
        Inherits GMapMarker

        Public Sub New(punkt As PunktLatLng)
            Me.New(punkt, Nadelart.VORDEFINIERT)
        End Sub

        Public Sub New(punkt As PunktLatLng, art As Nadelart)
            MyBase.New(punkt)
            Me.Art = art
        End Sub

        Public Property Art As Nadelart

        Public Shadows Property Position As PunktLatLng
            Get
                Return MyBase.Position
            End Get
            Set(value As PunktLatLng)
                MyBase.Position = value
            End Set
        End Property

        Public Property Groesse As Size
            Get
                Return Size
            End Get
            Set(value As Size)
                Size = value
            End Set
        End Property

        ''' <summary>Pixel offset of the picture relative to the position.</summary>
        Public Property Versatz As Point

        Public Property Hinweis As String
            Get
                Return ToolTipText
            End Get
            Set(value As String)
                ToolTipText = value
            End Set
        End Property

        Public Property HinweisZeigen As HinweisArt
            Get
                Select Case ToolTipMode
                    Case MarkerTooltipMode.Always : Return HinweisArt.Immer
                    Case MarkerTooltipMode.Never : Return HinweisArt.Niemals
                    Case Else : Return _Hinweisart
                End Select
            End Get
            Set(value As HinweisArt)
                _Hinweisart = value
                Select Case value
                    Case HinweisArt.Immer : ToolTipMode = MarkerTooltipMode.Always
                    Case HinweisArt.Niemals, HinweisArt.Geschlossen : ToolTipMode = MarkerTooltipMode.Never
                    Case Else : ToolTipMode = MarkerTooltipMode.OnMouseOver
                End Select
            End Set
        End Property
        Private _Hinweisart As HinweisArt = HinweisArt.MouseOver

        Public Property IstSichtbar As Boolean
            Get
                Return IsVisible
            End Get
            Set(value As Boolean)
                IsVisible = value
            End Set
        End Property

        ''' <summary>Whether mouse hits on the marker are reported.</summary>
        Public Property NimmtTreffer As Boolean
            Get
                Return IsHitTestVisible
            End Get
            Set(value As Boolean)
                IsHitTestVisible = value
            End Set
        End Property

        Public ReadOnly Property Ebene As Kartenebene
            Get
                Return TryCast(Overlay, Kartenebene)
            End Get
        End Property

        ''' <summary>Gives the picture of a marker kind (set once by the program).</summary>
        Public Shared Property SymbolQuelle As Func(Of Nadelart, Image)

        ''' <summary>An own picture; Nothing draws the picture of Art.</summary>
        Public Property Bild As Image
        Public Property HinweisFarbe As Color = Color.Empty
        Public Property HinweisSchrift As Font

        Public Sub VersatzZuruecksetzen()
            Versatz = Point.Empty
        End Sub

        ''' <summary>Draws the marker with its picture (or a small circle) centred on the screen point.</summary>
        Public Sub Zeichne(g As Graphics, stelle As Point)
            If Not IsVisible OrElse Art = Nadelart.Keine Then Return
            Dim b = If(Bild, If(SymbolQuelle IsNot Nothing, SymbolQuelle(Art), Nothing))
            Dim x = stelle.X + Versatz.X, y = stelle.Y + Versatz.Y
            If b IsNot Nothing Then
                g.DrawImage(b, x - Size.Width \ 2, y - Size.Height \ 2, Size.Width, Size.Height)
            Else
                g.FillEllipse(Brushes.Red, x - Size.Width \ 4, y - Size.Height \ 4, Size.Width \ 2, Size.Height \ 2)
                g.DrawEllipse(Pens.Black, x - Size.Width \ 4, y - Size.Height \ 4, Size.Width \ 2, Size.Height \ 2)
            End If
        End Sub
    End Class

    ''' <summary>A filled polygon on the map.</summary>
    Public Class Vieleck
        Inherits GMapPolygon

        Public Sub New(punkte As IEnumerable(Of PunktLatLng))
            Me.New(punkte, "")
        End Sub

        Public Sub New(punkte As IEnumerable(Of PunktLatLng), name As String)
            MyBase.New(Nothing, name)
            If punkte IsNot Nothing Then Me.Punkte.AddRange(punkte)
        End Sub

        ''' <summary>The outline; the program edits it in place.</summary>
        Public ReadOnly Property Punkte As New List(Of PunktLatLng)

        ''' <summary>The outline for the GMap drawing and hit tests (read from Punkte).</summary>
        Public Overrides ReadOnly Property Points As List(Of PointLatLng)
            Get
                If Punkte Is Nothing Then Return New List(Of PointLatLng)
                Return Punkte.Select(Function(p) CType(p, PointLatLng)).ToList()
            End Get
        End Property

        ''' <summary>The holes, each a ring of points.</summary>
        Public ReadOnly Property Loecher As New List(Of List(Of PunktLatLng))

        Public Property Fuellung As Brush
            Get
                Return Fill
            End Get
            Set(value As Brush)
                Fill = value
            End Set
        End Property

        Public Property Stift As Pen
            Get
                Return Stroke
            End Get
            Set(value As Pen)
                Stroke = value
            End Set
        End Property

        Public Property Fuellfarbe As Color
            Get
                Dim b = TryCast(Fill, SolidBrush)
                Return If(b Is Nothing, Color.Empty, b.Color)
            End Get
            Set(value As Color)
                Fill = New SolidBrush(value)
            End Set
        End Property

        Public Property Linienfarbe As Color
            Get
                Return Stroke.Color
            End Get
            Set(value As Color)
                Stroke = New Pen(value, Stroke.Width)
            End Set
        End Property

        Public Property Linienstaerke As Single
            Get
                Return Stroke.Width
            End Get
            Set(value As Single)
                Stroke = New Pen(Stroke.Color, value)
            End Set
        End Property

        Public Property IstSichtbar As Boolean
            Get
                Return IsVisible
            End Get
            Set(value As Boolean)
                IsVisible = value
            End Set
        End Property

        Public Property NimmtTreffer As Boolean = True
        Public Property IstGefuellt As Boolean = True

        Public Property Linienart As Drawing2D.DashStyle
            Get
                Return Stroke.DashStyle
            End Get
            Set(value As Drawing2D.DashStyle)
                Stroke.DashStyle = value
            End Set
        End Property

        ''' <summary>Draws the polygon (filled when IstGefuellt) with the given position-to-screen function.</summary>
        Public Sub Zeichne(g As Graphics, nachBildschirm As Func(Of PunktLatLng, Point))
            If Not IsVisible OrElse Points.Count < 3 Then Return
            Dim pts = Points.Select(Function(p) nachBildschirm(p)).ToArray()
            If IstGefuellt Then g.FillPolygon(Fill, pts)
            g.DrawPolygon(Stroke, pts)
        End Sub

        Public Function Enthaelt(p As PunktLatLng) As Boolean
            If Not GMapPolygon.InRing(Points, p) Then Return False
            For Each l In Loecher
                If GMapPolygon.InRing(l.Select(Function(q) CType(q, PointLatLng)).ToList(), p) Then Return False
            Next
            Return True
        End Function
    End Class

    ''' <summary>A line (route) on the map.</summary>
    Public Class Linienzug
        Inherits GMapRoute

        Public Sub New(punkte As IEnumerable(Of PunktLatLng))
            Me.New(punkte, "")
        End Sub

        Public Sub New(punkte As IEnumerable(Of PunktLatLng), name As String)
            MyBase.New(Nothing, name)
            If punkte IsNot Nothing Then Me.Punkte.AddRange(punkte)
        End Sub

        ''' <summary>The outline; the program edits it in place.</summary>
        Public ReadOnly Property Punkte As New List(Of PunktLatLng)

        ''' <summary>The outline for the GMap drawing and hit tests (read from Punkte).</summary>
        Public Overrides ReadOnly Property Points As List(Of PointLatLng)
            Get
                If Punkte Is Nothing Then Return New List(Of PointLatLng)
                Return Punkte.Select(Function(p) CType(p, PointLatLng)).ToList()
            End Get
        End Property

        Public Property Stift As Pen
            Get
                Return Stroke
            End Get
            Set(value As Pen)
                Stroke = value
            End Set
        End Property

        Public Property Linienfarbe As Color
            Get
                Return Stroke.Color
            End Get
            Set(value As Color)
                Stroke = New Pen(value, Stroke.Width)
            End Set
        End Property

        Public Property Linienstaerke As Single
            Get
                Return Stroke.Width
            End Get
            Set(value As Single)
                Stroke = New Pen(Stroke.Color, value)
            End Set
        End Property

        Public Property IstSichtbar As Boolean
            Get
                Return IsVisible
            End Get
            Set(value As Boolean)
                IsVisible = value
            End Set
        End Property

        Public Property NimmtTreffer As Boolean = True

        Public Property Linienart As Drawing2D.DashStyle
            Get
                Return Stroke.DashStyle
            End Get
            Set(value As Drawing2D.DashStyle)
                Stroke.DashStyle = value
            End Set
        End Property

        Public Sub Zeichne(g As Graphics, nachBildschirm As Func(Of PunktLatLng, Point))
            If Not IsVisible OrElse Points.Count < 2 Then Return
            g.DrawLines(Stroke, Points.Select(Function(p) nachBildschirm(p)).ToArray())
        End Sub

        ''' <summary>True when a screen point lies within the tolerance (pixels) of one of the line's segments.</summary>
        Public Function Trifft(stelle As Point, nachBildschirm As Func(Of PunktLatLng, Point), toleranz As Integer) As Boolean
            Dim pts = Points.Select(Function(p) nachBildschirm(p)).ToList()
            For i = 0 To pts.Count - 2
                If Abstand(stelle, pts(i), pts(i + 1)) <= toleranz Then Return True
            Next
            Return pts.Count = 1 AndAlso Abstand(stelle, pts(0), pts(0)) <= toleranz
        End Function

        Private Shared Function Abstand(p As Point, a As Point, b As Point) As Double
            Dim dx As Double = b.X - a.X, dy As Double = b.Y - a.Y
            Dim l2 = dx * dx + dy * dy
            Dim t = If(l2 = 0, 0, Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / l2)))
            Dim qx = a.X + t * dx, qy = a.Y + t * dy
            Return Math.Sqrt((p.X - qx) ^ 2 + (p.Y - qy) ^ 2)
        End Function

        Public Function Enthaelt(p As PunktLatLng) As Boolean
            Return IsInside(p)
        End Function
    End Class

    ''' <summary>The items of one kind on an overlay, typed, kept in the overlay's GMap collection.</summary>
    Public Class Elementliste(Of T As MapItem, TBasis As MapItem)
        Implements IEnumerable(Of T)

        Private ReadOnly _Liste As ObservableCollection(Of TBasis)

        Friend Sub New(liste As ObservableCollection(Of TBasis))
            _Liste = liste
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return DirectCast(CObj(_Liste(index)), T)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _Liste.Count
            End Get
        End Property

        Public Sub Add(element As T)
            _Liste.Add(DirectCast(CObj(element), TBasis))
        End Sub

        Public Function Remove(element As T) As Boolean
            Return _Liste.Remove(DirectCast(CObj(element), TBasis))
        End Function

        Public Sub RemoveAt(index As Integer)
            _Liste.RemoveAt(index)
        End Sub

        Public Function Contains(element As T) As Boolean
            Return _Liste.Contains(DirectCast(CObj(element), TBasis))
        End Function

        Public Function IndexOf(element As T) As Integer
            Return _Liste.IndexOf(DirectCast(CObj(element), TBasis))
        End Function

        Public Sub Clear()
            _Liste.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return _Liste.OfType(Of T)().ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A map overlay holding markers, polygons and lines (the twin of GMapOverlay).</summary>
    Public Class Kartenebene
        Inherits GMapOverlay

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(kennung As String)
            MyBase.New(kennung)
            Markierungen = New Elementliste(Of Markierung, GMapMarker)(Markers)
            Vielecke = New Elementliste(Of Vieleck, GMapPolygon)(Polygons)
            Linienzuege = New Elementliste(Of Linienzug, GMapRoute)(Routes)
        End Sub

        Public Property Kennung As String
            Get
                Return Id
            End Get
            Set(value As String)
                Id = value
            End Set
        End Property

        Public Property Sichtbar As Boolean
            Get
                Return IsVisibile
            End Get
            Set(value As Boolean)
                IsVisibile = value
            End Set
        End Property

        Public Property IstSichtbar As Boolean
            Get
                Return IsVisibile
            End Get
            Set(value As Boolean)
                IsVisibile = value
            End Set
        End Property

        ''' <summary>The overlay's name (the program keeps its layer key here).</summary>
        Public Property Name As String = ""

        ''' <summary>Whether clicks on the overlay's items are reported.</summary>
        Public Property NimmtTreffer As Boolean = True

        ''' <summary>Removes all markers, polygons and lines.</summary>
        Public Sub Leere()
            Clear()
        End Sub

        Public ReadOnly Property Markierungen As Elementliste(Of Markierung, GMapMarker)
        Public ReadOnly Property Vielecke As Elementliste(Of Vieleck, GMapPolygon)
        Public ReadOnly Property Linienzuege As Elementliste(Of Linienzug, GMapRoute)

        Public ReadOnly Property Steuerung As WebTileViewer
            Get
                Return TryCast(Control, WebTileViewer)
            End Get
        End Property
    End Class

    ''' <summary>Overlays in drawing order: a viewer's (handed on to its GMap overlays) or a free list (for controls that draw overlays themselves).</summary>
    Public Class Ebenenliste
        Implements IEnumerable(Of Kartenebene)

        Private ReadOnly _Viewer As WebTileViewer
        Private ReadOnly _Liste As IList(Of GMapOverlay)

        Public Sub New()
            _Liste = New List(Of GMapOverlay)
        End Sub

        Friend Sub New(viewer As WebTileViewer)
            _Viewer = viewer
            _Liste = viewer.Overlays
        End Sub

        Public Event Geaendert As EventHandler

        Private Sub Melde()
            If _Viewer IsNot Nothing Then _Viewer.Invalidate()
            RaiseEvent Geaendert(Me, EventArgs.Empty)
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Kartenebene
            Get
                Return TryCast(_Liste(index), Kartenebene)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _Liste.Count
            End Get
        End Property

        Public Sub Add(ebene As Kartenebene)
            _Liste.Add(ebene)
            Melde()
        End Sub

        Public Function Remove(ebene As Kartenebene) As Boolean
            Dim r = _Liste.Remove(ebene)
            If r Then Melde()
            Return r
        End Function

        Public Sub Clear()
            _Liste.Clear()
            Melde()
        End Sub

        Public Function IndexOf(ebene As Kartenebene) As Integer
            Return _Liste.IndexOf(ebene)
        End Function

        Public Function Contains(ebene As Kartenebene) As Boolean
            Return _Liste.Contains(ebene)
        End Function

        ''' <summary>Moves the overlay at one position to another position (changes the drawing order).</summary>
        Public Sub Verschiebe(vonIndex As Integer, nachIndex As Integer)
            If vonIndex = nachIndex Then Return
            Dim e = _Liste(vonIndex)
            _Liste.RemoveAt(vonIndex)
            _Liste.Insert(Math.Min(nachIndex, _Liste.Count), e)
            Melde()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Kartenebene) Implements IEnumerable(Of Kartenebene).GetEnumerator
            Return _Liste.OfType(Of Kartenebene)().ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class
End Namespace

Namespace NORNERIO.Standard.WebTile.Steuerung

    ''' <summary>The map control (the twin of GMapControl): keeps service, position, zoom and overlays and raises the events the program handles.</summary>
    Public Class WebTileViewer
        Inherits GMapControl

        Private _Dienst As Provider.WebTileProvider
        Private ReadOnly _Ebenen As Ebenenliste

        Public Event ZoomGeaendert()
        Public Event KarteGezogen()
        Public Event KartenartGeaendert()
        Public Event LadenBegonnen()
        Public Event LadenBeendet()
        ''' <summary>Raised when a service that draws whole views gave no usable image.</summary>
        Public Event VollbildUnbrauchbar()
        Public Event MarkierungGeklickt(item As Markierung, e As MouseEventArgs)
        Public Event MarkierungBetreten(item As Markierung)
        Public Event MarkierungVerlassen(item As Markierung)
        Public Event VieleckGeklickt(item As Vieleck, e As MouseEventArgs)
        Public Event VieleckBetreten(item As Vieleck)
        Public Event VieleckVerlassen(item As Vieleck)
        Public Event LinienzugGeklickt(item As Linienzug, e As MouseEventArgs)
        Public Event LinienzugBetreten(item As Linienzug)
        Public Event LinienzugVerlassen(item As Linienzug)

        Public Sub New()
            _Ebenen = New Ebenenliste(Me)
            AddHandler OnMapZoomChanged, Sub() RaiseEvent ZoomGeaendert()
            AddHandler OnMapDrag, Sub() RaiseEvent KarteGezogen()
            AddHandler OnTileLoadStart, Sub() RaiseEvent LadenBegonnen()
            AddHandler OnTileLoadComplete, Sub(ms) RaiseEvent LadenBeendet()
            AddHandler OnMarkerClick, Sub(m, e) If TypeOf m Is Markierung Then RaiseEvent MarkierungGeklickt(DirectCast(m, Markierung), e)
            AddHandler OnMarkerEnter, Sub(m) If TypeOf m Is Markierung Then RaiseEvent MarkierungBetreten(DirectCast(m, Markierung))
            AddHandler OnMarkerLeave, Sub(m) If TypeOf m Is Markierung Then RaiseEvent MarkierungVerlassen(DirectCast(m, Markierung))
            AddHandler OnPolygonClick, Sub(p, e) If TypeOf p Is Vieleck Then RaiseEvent VieleckGeklickt(DirectCast(p, Vieleck), e)
            AddHandler OnPolygonEnter, Sub(p) If TypeOf p Is Vieleck Then RaiseEvent VieleckBetreten(DirectCast(p, Vieleck))
            AddHandler OnPolygonLeave, Sub(p) If TypeOf p Is Vieleck Then RaiseEvent VieleckVerlassen(DirectCast(p, Vieleck))
            AddHandler OnRouteClick, Sub(r, e) If TypeOf r Is Linienzug Then RaiseEvent LinienzugGeklickt(DirectCast(r, Linienzug), e)
            AddHandler OnRouteEnter, Sub(r) If TypeOf r Is Linienzug Then RaiseEvent LinienzugBetreten(DirectCast(r, Linienzug))
            AddHandler OnRouteLeave, Sub(r) If TypeOf r Is Linienzug Then RaiseEvent LinienzugVerlassen(DirectCast(r, Linienzug))
        End Sub

        Public ReadOnly Property Ebenen As Ebenenliste
            Get
                Return _Ebenen
            End Get
        End Property

        Public ReadOnly Property Verwalter As New Kacheln.Kachelverwalter()

        ''' <summary>The map service shown; its zoom range bounds the viewer's.</summary>
        Public Property Dienst As Provider.WebTileProvider
            Get
                Return _Dienst
            End Get
            Set(value As Provider.WebTileProvider)
                If value Is _Dienst Then Return
                _Dienst = value
                If value IsNot Nothing Then
                    MapProvider = value
                    MinZoom = value.MinZoom
                    MaxZoom = Math.Max(value.MinZoom, value.MaxZoom)
                    If Zoom < MinZoom Then Zoom = MinZoom
                    If Zoom > MaxZoom Then Zoom = MaxZoom
                End If
                VerwirfVollbild()
                RaiseEvent KartenartGeaendert()
                Invalidate()
            End Set
        End Property

        Public Shadows Property Position As PunktLatLng
            Get
                Return MyBase.Position
            End Get
            Set(value As PunktLatLng)
                MyBase.Position = value
                Invalidate()
            End Set
        End Property

        Public Property ZiehenErlaubt As Boolean
            Get
                Return CanDragMap
            End Get
            Set(value As Boolean)
                CanDragMap = value
            End Set
        End Property

        Public Property ZiehTaste As MouseButtons
            Get
                Return DragButton
            End Get
            Set(value As MouseButtons)
                DragButton = value
            End Set
        End Property

        Public Property KachelgitterZeigen As Boolean
            Get
                Return ShowTileGridLines
            End Get
            Set(value As Boolean)
                ShowTileGridLines = value
            End Set
        End Property

        ''' <summary>A text shown over the map ("" for none).</summary>
        Public Property Anzeigefeld As String = ""

        ''' <summary>The pixel offset of the drawn map against the control.</summary>
        Public ReadOnly Property Versatz As Point
            Get
                Return New Point(CInt(RenderOffset.X), CInt(RenderOffset.Y))
            End Get
        End Property

        Private _Vollbild As Image

        ''' <summary>The view's extent in WGS84.</summary>
        Public ReadOnly Property Ausschnitt As RechteckLatLng
            Get
                Return ViewArea
            End Get
        End Property

        ''' <summary>How many tiles cover the view at the current zoom.</summary>
        Public ReadOnly Property SichtbareKacheln As Integer
            Get
                Dim p = If(_Dienst IsNot Nothing, _Dienst.Projektion, CType(Projektion.MercatorProjektion.Instanz, Projektion.Projektion))
                Dim a = Ausschnitt
                Dim z = CInt(Math.Floor(Zoom))
                Dim ol = p.NachKachel(p.NachBildpunkt(a.Oben, a.Links, z))
                Dim ur = p.NachKachel(p.NachBildpunkt(a.Unten, a.Rechts, z))
                Return CInt((Math.Abs(ur.X - ol.X) + 1) * (Math.Abs(ur.Y - ol.Y) + 1))
            End Get
        End Property

        ''' <summary>The screen point of a position.</summary>
        Public Function NachBildschirm(punkt As PunktLatLng) As Point
            Dim g = FromLatLngToLocal(punkt)
            Return New Point(CInt(g.X), CInt(g.Y))
        End Function

        ''' <summary>The position under a screen point.</summary>
        Public Function NachKoordinate(x As Integer, y As Integer) As PunktLatLng
            Return FromLocalToLatLng(x, y)
        End Function

        Public Function NachKoordinate(p As Point) As PunktLatLng
            Return FromLocalToLatLng(p.X, p.Y)
        End Function

        ''' <summary>Zooms and centres so the rectangle fills the view; False when it cannot.</summary>
        Public Function ZeigeRechteck(rechteck As RechteckLatLng) As Boolean
            If rechteck.IstLeer Then Return False
            Dim r = SetZoomToFitRect(rechteck)
            Invalidate()
            Return r
        End Function

        ''' <summary>The URL of the tile under a position (Nothing: the view's centre).</summary>
        Public Function KachelanschriftBei(punkt As PunktLatLng?) As String
            If _Dienst Is Nothing Then Return ""
            Dim p = If(punkt, Position)
            Dim z = CInt(Math.Floor(Zoom))
            Return _Dienst.KachelAnschrift(_Dienst.Projektion.NachKachel(_Dienst.Projektion.NachBildpunkt(p, z)), z)
        End Function

        ''' <summary>Draws the grid for the given extent anew (drops the whole-view image).</summary>
        Public Sub RasterErneuern(ausschnitt As RechteckLatLng)
            VerwirfVollbild()
            Invalidate()
        End Sub

        Public Sub NeuLaden()
            Verwalter.LeereArbeitsspeicher()
            VerwirfVollbild()
            ReloadMap()
        End Sub

        Public Sub VerwirfVollbild()
            If _Vollbild IsNot Nothing Then _Vollbild.Dispose()
            _Vollbild = Nothing
        End Sub

        Private _Ausgesetzt As Integer

        ''' <summary>Stops redrawing until ZeichnenFortsetzen (calls nest).</summary>
        Public Sub ZeichnenAussetzen()
            _Ausgesetzt += 1
            SuspendLayout()
        End Sub

        Public Sub ZeichnenFortsetzen(neuZeichnen As Boolean)
            If _Ausgesetzt > 0 Then _Ausgesetzt -= 1
            ResumeLayout(False)
            If _Ausgesetzt = 0 AndAlso neuZeichnen Then Invalidate()
        End Sub

        Public Function AlsBild() As Image
            Return ToImage()
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Anzeigefeld <> "" Then e.Graphics.DrawString(Anzeigefeld, Font, Brushes.Black, 4, 4)
        End Sub
    End Class
End Namespace
