' Shows a georeferenced map image inside a WinForms control, scaled to fit and centred, and draws
' map layers over it: polygons, polylines, markers and their labels. BestimmeBildflaeche stores
' the pixel rectangle the image occupies in _Bildflaeche, and it is recomputed when the image
' changes or the control is resized. NachBildschirm and NachKoordinate map linearly between that
' rectangle and the image's coordinate bounds, and painting, hit-testing and export all go through
' them. Mouse handling raises hover and double-click events for the hit shape, and a left-button
' drag raises AuswahlFertig with the selection's coordinate bounds. A counter lets callers hold
' back repaints caused by layer changes.
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Steuerung

' Steuerung zur Darstellung von GeoRef-Kartenbildern.

Public Class Bildkarte
    Inherits System.Windows.Forms.Control

    ''' <summary>
    ''' Only reachable through Kartenbild, whose setter keeps _Bildflaeche in step with it.
    ''' </summary>
    Private _Bild As clsGeoRefImage = Nothing
    ''' <summary>
    ''' Rectangle.Empty means there is no usable display area, and every conversion then returns its
    ''' fallback value; a non-empty value also implies _Bild is set, because BestimmeBildflaeche
    ''' resets it otherwise.
    ''' </summary>
    Private _Bildflaeche As Rectangle = Rectangle.Empty

    ' während >0 unterbleiben Neuzeichnungen
    Private _Aussetzer As Integer = 0

    ''' <summary>
    ''' The last hover hit is kept so that UnterZeiger is raised only when the shape under the
    ''' pointer changes.
    ''' </summary>
    Private _UnterZeigerMarkierung As Markierung = Nothing
    Private _UnterZeigerVieleck As Vieleck = Nothing

    ''' <summary>
    ''' While a left-button drag is running, mouse moves update _AuswahlJetzt instead of
    ''' hit-testing.
    ''' </summary>
    Private _ZiehtAuswahl As Boolean = False
    Private _AuswahlStart As Point = Point.Empty
    Private _AuswahlJetzt As Point = Point.Empty

    Public Event UnterZeiger(ByVal Zeichen As Object)
    Public Event Doppelklick(ByVal Zeichen As Object)
    Public Event AuswahlFertig(ByVal Links As Double, ByVal Unten As Double,
                               ByVal Rechts As Double, ByVal Oben As Double)

    Public Sub New()

        ' Double buffering avoids flicker from the frequent Invalidate calls during a drag, and
        ' ResizeRedraw repaints everything after a size change because the image is re-centred.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or
                 ControlStyles.UserPaint Or
                 ControlStyles.OptimizedDoubleBuffer Or
                 ControlStyles.ResizeRedraw, True)

        Me.BackColor = SystemColors.Window

        ' Any change to the layer list repaints the control, unless repaints are suspended.
        AddHandler Me.Ebenen.Geaendert, AddressOf EbenenGeaendert

    End Sub

    ' zu zeichnende Kartenebenen
    Public ReadOnly Property Ebenen As New Ebenenliste

    ' anzuzeigendes Kartenbild
    Public Property Kartenbild As clsGeoRefImage

        Get

            Return _Bild

        End Get

        Set(value As clsGeoRefImage)

            ' Assigning the same image again does nothing, so no recalculation or repaint happens.
            If value Is _Bild Then Exit Property

            _Bild = value

            ' The area is recomputed at once so that coordinate conversions work before the next
            ' paint.
            BestimmeBildflaeche()

            Invalidate()

        End Set

    End Property

    ' für das Bild beanspruchter Anzeigebereich in Pixel
    Public ReadOnly Property Bildflaeche As Rectangle

        Get

            ' Recomputes lazily, for example when the image was set while the control still had
            ' zero size.
            If _Bildflaeche.Width <= 0 Then BestimmeBildflaeche()

            Return _Bildflaeche

        End Get

    End Property

    ' soll ein Rahmen um das Bild gezeichnet werden
    Public Property RahmenZeigen As Boolean
        Get
            Return _RahmenZeigen
        End Get
        Set(value As Boolean)
            If _RahmenZeigen = value Then Exit Property
            _RahmenZeigen = value
            Invalidate()
        End Set
    End Property
    Private _RahmenZeigen As Boolean = False

    ' Rahmenfarbe um das Bild
    Public Property Rahmenfarbe As Color
        Get
            Return _Rahmenfarbe
        End Get
        Set(value As Color)
            If _Rahmenfarbe = value Then Exit Property
            _Rahmenfarbe = value
            Invalidate()
        End Set
    End Property
    Private _Rahmenfarbe As Color = SystemColors.ControlDark

    ' liegt ein gültiges Kartenbild vor ?
    Public ReadOnly Property HatBild As Boolean
        Get
            ' All three checks must pass before any sizing or drawing code touches _Bild.Image.
            Return (_Bild IsNot Nothing AndAlso _Bild.Image IsNot Nothing AndAlso _Bild.IsValid)
        End Get
    End Property

    ' PROJ4-Definition des Bildes, oder "".
    Public ReadOnly Property PROJ4 As String
        Get
            If _Bild Is Nothing Then Return ""
            Return _Bild.PROJ4
        End Get
    End Property

    Private Sub BestimmeBildflaeche()

        ' The area is reset first, so every early exit below leaves it empty.
        _Bildflaeche = Rectangle.Empty

        If Not HatBild Then Exit Sub
        If Me.ClientSize.Width <= 0 Then Exit Sub
        If Me.ClientSize.Height <= 0 Then Exit Sub

        Dim BildBreite As Double = _Bild.Image.Width
        Dim BildHoehe As Double = _Bild.Image.Height

        If BildBreite <= 0 Then Exit Sub
        If BildHoehe <= 0 Then Exit Sub

        ' The smaller ratio keeps the aspect ratio and fits the whole image; e.g. a 800x600 client
        ' with a 1000x500 image gives min(0.8, 1.2) = 0.8, so 800x400 placed at (0, 100).
        Dim Zoom As Double = Math.Min(Me.ClientSize.Width / BildBreite,
                                      Me.ClientSize.Height / BildHoehe)

        Dim Breite As Integer = CInt(Math.Floor(BildBreite * Zoom))
        Dim Hoehe As Integer = CInt(Math.Floor(BildHoehe * Zoom))

        If Breite <= 0 Then Exit Sub
        If Hoehe <= 0 Then Exit Sub

        _Bildflaeche = New Rectangle((Me.ClientSize.Width - Breite) \ 2,
                                     (Me.ClientSize.Height - Hoehe) \ 2,
                                     Breite, Hoehe)

    End Sub

    ' rechnet Koordinate in Bildschirmstelle um
    Public Function NachBildschirm(ByVal Punkt As PunktLatLng) As Point

        ' The point (-10000, -10000) is the "not placeable" result; NichtImBild always treats it
        ' as outside, so callers skip it.
        If _Bildflaeche.Width <= 0 Then Return New Point(-10000, -10000)
        If _Bildflaeche.Height <= 0 Then Return New Point(-10000, -10000)

        Dim BildBreite As Double = _Bild.xRight - _Bild.xLeft
        Dim BildHoehe As Double = _Bild.yTop - _Bild.yBottom

        If BildBreite = 0 Then Return New Point(-10000, -10000)
        If BildHoehe = 0 Then Return New Point(-10000, -10000)

        ' Linear interpolation over the image bounds; e.g. xLeft 10, xRight 20, area left 0 and
        ' width 800, Lng 15 gives 0 + 0.5 * 800 = 400.
        Dim X As Double = _Bildflaeche.Left + (Punkt.Lng - _Bild.xLeft) / BildBreite * _Bildflaeche.Width
        ' Screen Y grows downwards, so the distance is measured from yTop; e.g. yTop 50, yBottom
        ' 45, area top 100, height 400, Lat 47.5 gives 100 + 0.5 * 400 = 300.
        Dim Y As Double = _Bildflaeche.Top + (_Bild.yTop - Punkt.Lat) / BildHoehe * _Bildflaeche.Height

        If Double.IsNaN(X) Or Double.IsNaN(Y) Then Return New Point(-10000, -10000)

        ' Values this far out are treated as unplaceable, which also keeps CInt below from
        ' overflowing.
        If Math.Abs(X) > 100000 Then Return New Point(-10000, -10000)
        If Math.Abs(Y) > 100000 Then Return New Point(-10000, -10000)

        Return New Point(CInt(Math.Round(X)),
                         CInt(Math.Round(Y)))

    End Function

    ' rechnet Bildschirmstelle in Rechts- und Hochwert um
    Public Function NachKoordinate(ByVal X As Integer,
                                   ByVal Y As Integer) As PunktLatLng

        If _Bildflaeche.Width <= 0 Then Return PunktLatLng.Leer
        If _Bildflaeche.Height <= 0 Then Return PunktLatLng.Leer

        ' This is the inverse of NachBildschirm; pixels outside the image area are extrapolated
        ' along the same line and are not clamped.
        Dim Lng As Double = _Bild.xLeft + (X - _Bildflaeche.Left) / _Bildflaeche.Width * (_Bild.xRight - _Bild.xLeft)
        Dim Lat As Double = _Bild.yTop - (Y - _Bildflaeche.Top) / _Bildflaeche.Height * (_Bild.yTop - _Bild.yBottom)

        Return New PunktLatLng(Lat, Lng)

    End Function

    ' Neuzeichnung aussetzen
    Public Sub ZeichnenAussetzen()

        ' Calls nest; each one needs a matching ZeichnenFortsetzen.
        _Aussetzer += 1

    End Sub

    ' Neuzeichenn wieder zulassen
    Public Sub ZeichnenFortsetzen(Optional ByVal Neuzeichnen As Boolean = True)

        ' The counter never drops below zero, so an extra call is harmless, and only the call that
        ' brings it back to zero repaints.
        If _Aussetzer > 0 Then _Aussetzer -= 1

        If _Aussetzer > 0 Then Exit Sub

        If Me.IsDisposed Then Exit Sub

        If Neuzeichnen Then Invalidate()

    End Sub

    Private Sub EbenenGeaendert()

        If Me.IsDisposed Then Exit Sub

        ' Only layer-change repaints check the counter; setting the image or properties still
        ' invalidates directly.
        If _Aussetzer > 0 Then Exit Sub

        Invalidate()

    End Sub

    ' muss die Bildgröße neu bestimmen
    Protected Overrides Sub OnResize(e As System.EventArgs)

        MyBase.OnResize(e)

        ' The image is re-fitted and re-centred for the new client size.
        BestimmeBildflaeche()

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        e.Graphics.Clear(Me.BackColor)

        If Not HatBild Then

            ZeichneHinweisOhneBild(e.Graphics)

        Else

            ' The area is computed here when it is still empty, such as when the image arrived
            ' before the control had a size.
            If _Bildflaeche.Width <= 0 Then BestimmeBildflaeche()
            If _Bildflaeche.Width <= 0 Then Exit Sub

            e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            e.Graphics.DrawImage(_Bild.Image, _Bildflaeche)

            ' Drawing order sets the stacking: image, then layers, then frame, then the selection
            ' rectangle on top.
            ZeichneEbenen(e.Graphics)
            ZeichneBildrahmen(e.Graphics)
            ZeichneAuswahlrechteck(e.Graphics)

            ' Paint handlers of the base control are only called in this branch, after the
            ' control's own drawing.
            MyBase.OnPaint(e)

        End If

    End Sub

    ' zeichnet einen Rahmen um das Bild
    Private Sub ZeichneBildrahmen(ByVal Zeichenflaeche As Graphics)

        If Not _RahmenZeigen Then Exit Sub

        If _Bildflaeche.Width <= 0 Then Exit Sub
        If _Bildflaeche.Height <= 0 Then Exit Sub

        Using Stift As New Pen(_Rahmenfarbe, 1!)

            ' Width and height are reduced by one because a one-pixel pen rectangle covers width +
            ' 1 pixels.
            Zeichenflaeche.DrawRectangle(Stift,
                                           _Bildflaeche.Left, _Bildflaeche.Top,
                                           _Bildflaeche.Width - 1, _Bildflaeche.Height - 1)

        End Using

    End Sub

    Private Sub ZeichneEbenen(ByVal Zeichenflaeche As Graphics)

        If Me.Ebenen.Count = 0 Then Exit Sub

        ' One delegate is built and shared by all shapes so that they project through the current
        ' image area.
        Dim InBildschirmFunktion As Func(Of PunktLatLng, Point) = AddressOf NachBildschirm

        ' The caller's smoothing mode is saved and restored at the end, which matters when AlsBild
        ' passes its own Graphics.
        Dim Glaettung As Drawing2D.SmoothingMode =
            Zeichenflaeche.SmoothingMode

        Zeichenflaeche.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Ebenenliste

        For Each Ebene In Me.Ebenen

            If Ebene Is Nothing Then Continue For
            If Not Ebene.IstSichtbar Then Continue For

            ' alle Flächenteile

            For Each Vieleck In Ebene.Vielecke

                Vieleck.Zeichne(Zeichenflaeche,
                                  InBildschirmFunktion)

            Next

            ' alle Linienzüge

            For Each Linienzug In Ebene.Linienzuege

                Linienzug.Zeichne(Zeichenflaeche,
                                  InBildschirmFunktion)

            Next

            ' alle Markierungen
            Zeichenflaeche.SmoothingMode = Drawing2D.SmoothingMode.None

            For Each Markierung In Ebene.Markierungen

                If Not Markierung.IstSichtbar Then Continue For

                Dim Stelle As Point =
                        NachBildschirm(Markierung.Position)

                ' Markers whose position cannot be projected or lies well off screen are skipped.
                If NichtImBild(Stelle) Then Continue For

                Markierung.Zeichne(Zeichenflaeche, Stelle)

            Next
            Zeichenflaeche.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            ' Beschriftungen

            ZeichneBeschriftungen(Zeichenflaeche, Ebene)

        Next

        Zeichenflaeche.SmoothingMode = Glaettung

    End Sub

    ' zeichnet Beschriftungen um die Markierungen einer Ebene herum.
    Private Sub ZeichneBeschriftungen(ByVal Zeichenflaeche As Graphics,
                                      ByVal Ebene As Kartenebene)

        ' The occupied list is created per call, so labels avoid each other only within one layer;
        ' labels of different layers can overlap.
        Dim Belegt As New List(Of Rectangle)
        Dim Textdarstellung As System.Drawing.Text.TextRenderingHint =
            Zeichenflaeche.TextRenderingHint

        Zeichenflaeche.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias

        Using Kontur As New Pen(Color.FromArgb(200, Color.White), 3)

            Kontur.LineJoin = Drawing2D.LineJoin.Round

            For Each Markierung In Ebene.Markierungen

                If Not Markierung.IstSichtbar Then Continue For
                If Markierung.HinweisZeigen <> HinweisArt.zeigen Then Continue For
                If String.IsNullOrEmpty(Markierung.Hinweis) Then Continue For

                Dim Stelle As Point =
                    NachBildschirm(Markierung.Position)

                If NichtImBild(Stelle) Then Continue For

                Dim Schrift As Font =
                        If(Markierung.HinweisSchrift, Font)
                Dim Farbe As Color =
                        If(Markierung.HinweisFarbe.IsEmpty, ForeColor, Markierung.HinweisFarbe)

                Using Pfad As New Drawing2D.GraphicsPath

                    ' The em size is in pixels, so points are converted with the DPI; e.g. 9 pt at
                    ' 96 dpi gives 96 * 9 / 72 = 12 px.
                    Pfad.AddString(Markierung.Hinweis,
                                   Schrift.FontFamily,
                                   CInt(Schrift.Style),
                                   Zeichenflaeche.DpiY * Schrift.SizeInPoints / 72,
                                   PointF.Empty,
                                   StringFormat.GenericTypographic)

                    ' The path bounds can start at a non-zero offset from PointF.Empty, which the
                    ' translation below corrects.
                    Dim Rahmen As RectangleF = Pfad.GetBounds

                    If Rahmen.Width <= 0 Then Continue For
                    If Rahmen.Height <= 0 Then Continue For

                    ' The label box is centred on the marker's screen position.
                    Dim Beschriftung As New Rectangle(CInt(Stelle.X - Rahmen.Width / 2),
                                                      CInt(Stelle.Y - Rahmen.Height / 2),
                                                      CInt(Math.Ceiling(Rahmen.Width)),
                                                      CInt(Math.Ceiling(Rahmen.Height)))

                    ' The first label placed in a layer wins, and a later label that would overlap
                    ' it is left out.
                    If IstBelegt(Belegt, Beschriftung) Then Continue For

                    Belegt.Add(Beschriftung)

                    Using Versetzer As New Drawing2D.Matrix

                        ' Moves the path so that its bounds' top-left corner lands on the label
                        ' box's top-left corner.
                        Versetzer.Translate(Beschriftung.X - Rahmen.Left, Beschriftung.Y - Rahmen.Top)
                        Pfad.Transform(Versetzer)

                    End Using

                    ' The translucent white 3 px outline is drawn before the fill, so it shows as
                    ' a halo around the text.
                    Zeichenflaeche.DrawPath(Kontur, Pfad)

                    Using Pinsel As New SolidBrush(Farbe)

                        Zeichenflaeche.FillPath(Pinsel, Pfad)

                    End Using

                End Using

            Next

        End Using

        Zeichenflaeche.TextRenderingHint = Textdarstellung

    End Sub

    ' stellt fest, ob eine Fläche von anderen bereits belegt ist.
    Private Shared Function IstBelegt(ByVal Belegt As List(Of Rectangle),
                                      ByVal Feld As Rectangle) As Boolean

        ' This is a linear scan over all labels placed so far; rectangles that only touch at an
        ' edge do not count as intersecting.
        For Each Eins In Belegt

            If Eins.IntersectsWith(Feld) Then Return True

        Next

        Return False

    End Function

    Private Function NichtImBild(ByVal Stelle As Point) As Boolean

        ' A 60-pixel margin keeps symbols near the edge that are partly visible; the -10000
        ' fallback point always fails these tests.
        If Stelle.X < -60 Then Return True
        If Stelle.Y < -60 Then Return True
        If Stelle.X > Me.ClientSize.Width + 60 Then Return True
        If Stelle.Y > Me.ClientSize.Height + 60 Then Return True

        Return False

    End Function

    Private Sub ZeichneAuswahlrechteck(ByVal Zeichenflaeche As Graphics)

        If Not _ZiehtAuswahl Then Exit Sub

        Dim Auswahlrechteck As Rectangle = AlsRechteck(_AuswahlStart, _AuswahlJetzt)

        ' A press without movement gives a zero-size rectangle, and nothing is drawn for it.
        If Auswahlrechteck.Width <= 0 Then Exit Sub
        If Auswahlrechteck.Height <= 0 Then Exit Sub

        Using Feder As New Pen(Color.Black, 1!)

            Feder.DashStyle = Drawing2D.DashStyle.Dash
            Zeichenflaeche.DrawRectangle(Feder, Auswahlrechteck)

        End Using

    End Sub

    Private Sub ZeichneHinweisOhneBild(ByVal Zeichenflaeche As Graphics)

        Using Pinsel As New SolidBrush(SystemColors.GrayText)

            Dim Breite As SizeF =
                Zeichenflaeche.MeasureString("Für diese Auswahl liegt kein Kartenbild vor.", Font)

            Zeichenflaeche.DrawString("Für diese Auswahl liegt kein Kartenbild vor.",
                                      Font, Pinsel,
                                      (Me.ClientSize.Width - Breite.Width) / 2,
                                      (Me.ClientSize.Height - Breite.Height) / 2)

        End Using

    End Sub

    ' bestimmt das Rechteck zwischen zwei Punkten
    Private Shared Function AlsRechteck(ByVal Eine As Point,
                                        ByVal Andere As Point) As Rectangle

        ' Normalises the corners so that dragging up or left works; e.g. (100, 50) and (40, 80)
        ' give (40, 50, 60, 30).
        Dim Rechteck As New Rectangle(Math.Min(Eine.X, Andere.X),
                                      Math.Min(Eine.Y, Andere.Y),
                                      Math.Abs(Andere.X - Eine.X),
                                      Math.Abs(Andere.Y - Eine.Y))

        Return Rechteck

    End Function

    ' Zeichen unter den Koordinaten suchen.
    Public Function ZeichenUnter(ByVal X As Integer,
                                 ByVal Y As Integer) As Object

        Dim Stelle As Point = New Point(X, Y)

        ' The hit layer is reset on every call, including calls from mouse moves, so
        ' EbeneVonTreffer always belongs to the latest search.
        _EbeneVonTreffer = Nothing

        ' Markierungen von oben nach unten
        For EbenenIndex As Integer = Ebenen.Count - 1 To 0 Step -1

            Dim Ebene As Kartenebene = Ebenen(EbenenIndex)

            If Ebene Is Nothing Then Continue For
            If Not Ebene.IstSichtbar Then Continue For

            If Not Ebene.NimmtTreffer Then Continue For

            For MarkierungsIndex As Integer = Ebene.Markierungen.Count - 1 To 0 Step -1

                Dim Markierung As Markierung = Ebene.Markierungen(MarkierungsIndex)

                If Not Markierung.IstSichtbar Then Continue For
                If Not Markierung.NimmtTreffer Then Continue For

                Dim Lage As Point = NachBildschirm(Markierung.Position)

                ' A marker is hit within 8 pixels in each direction, which is a 17x17-pixel square
                ' around its position.
                If Math.Abs(Lage.X - X) > 8 Then Continue For
                If Math.Abs(Lage.Y - Y) > 8 Then Continue For

                _EbeneVonTreffer = Ebene
                Return Markierung

            Next

            ' Polygons of a layer are tested only after none of its markers matched.
            For VieleckIndex As Integer = Ebene.Vielecke.Count - 1 To 0 Step -1

                Dim Flaeche As Vieleck = Ebene.Vielecke(VieleckIndex)

                If Not Flaeche.IstSichtbar Then Continue For
                If Not Flaeche.NimmtTreffer Then Continue For

                If LiegtInFlaeche(Flaeche, Stelle) Then

                    _EbeneVonTreffer = Ebene
                    Return Flaeche

                End If

            Next

        Next

        Return Nothing

    End Function

    ' gibt an, in welcher Ebene der zuletzt festgestellte Treffer liegt.
    Public ReadOnly Property EbeneVonTreffer As Kartenebene
        Get
            Return _EbeneVonTreffer
        End Get
    End Property
    Private _EbeneVonTreffer As Kartenebene = Nothing

    ' stellt fest, ob eine Stelle innerhalb einer Fläche liegt.
    Private Function LiegtInFlaeche(ByVal Flaeche As Vieleck,
                                    ByVal Stelle As Point) As Boolean

        ' Fewer than three points do not enclose any area.
        If Flaeche.Punkte.Count < 3 Then Return False

        ' Fläche in Lage auf dem Bildschirm überführen

        Dim Punkte(0 To Flaeche.Punkte.Count - 1) As Point

        For i As Integer = 0 To Flaeche.Punkte.Count - 1

            ' Vertices are projected on every call; a vertex that cannot be placed takes the
            ' (-10000, -10000) fallback point.
            Dim Punkt As Point = NachBildschirm(Flaeche.Punkte(i))

            Punkte(i) = Punkt

        Next

        ' feststellen, ob die Stelle in der Fläche liegt.

        Using Vielflaech As New Drawing2D.GraphicsPath

            Vielflaech.AddPolygon(Punkte)

            ' The path's default alternate fill mode applies, so overlapping parts of a
            ' self-intersecting polygon count as outside.
            Return Vielflaech.IsVisible(Stelle)

        End Using

    End Function

    Protected Overrides Sub OnMouseMove(e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseMove(e)

        If _ZiehtAuswahl Then

            _AuswahlJetzt = e.Location
            ' During a drag only the rectangle is updated, and no hover events are raised.
            Invalidate()

        Else

            Dim Zeichen As Object = ZeichenUnter(e.X, e.Y)
            Dim Markierung As Markierung = TryCast(Zeichen, Markierung)
            Dim Vieleck As Vieleck = TryCast(Zeichen, Vieleck)

            ' Both references are compared, so moving from a shape to empty space also raises the
            ' event, with Nothing.
            If Markierung Is _UnterZeigerMarkierung AndAlso Vieleck Is _UnterZeigerVieleck Then Exit Sub

            _UnterZeigerMarkierung = Markierung
            _UnterZeigerVieleck = Vieleck

            RaiseEvent UnterZeiger(Zeichen)

        End If

    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)

        MyBase.OnMouseDown(e)

        ' Only the left button starts a selection drag.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

        _ZiehtAuswahl = True
        _AuswahlStart = e.Location
        _AuswahlJetzt = e.Location

    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)

        MyBase.OnMouseUp(e)

        If Not _ZiehtAuswahl Then Exit Sub

        _ZiehtAuswahl = False
        Dim Rechteck As Rectangle = AlsRechteck(_AuswahlStart, e.Location)

        ' Repaints first, so the dashed rectangle disappears even when no selection is reported.
        Invalidate()

        ' Drags under 4 pixels in either direction count as clicks and raise no selection.
        If Rechteck.Width < 4 Then Exit Sub
        If Rechteck.Height < 4 Then Exit Sub

        ' Screen bottom-left and top-right are converted; because screen Y grows downwards, Bottom
        ' maps to the lower Lat.
        Dim Unten As PunktLatLng = NachKoordinate(Rechteck.Left, Rechteck.Bottom)
        Dim Oben As PunktLatLng = NachKoordinate(Rechteck.Right, Rechteck.Top)

        ' Min and Max put the bounds in order as left, bottom, right, top, whatever the
        ' orientation of the image bounds.
        RaiseEvent AuswahlFertig(Math.Min(Unten.Lng, Oben.Lng),
                                 Math.Min(Unten.Lat, Oben.Lat),
                                 Math.Max(Unten.Lng, Oben.Lng),
                                 Math.Max(Unten.Lat, Oben.Lat))

    End Sub

    Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)

        MyBase.OnMouseDoubleClick(e)

        ' The second mouse-down of a double click starts a drag; clearing the flag here keeps the
        ' following mouse-up from reporting a selection.
        _ZiehtAuswahl = False

        RaiseEvent Doppelklick(ZeichenUnter(e.X, e.Y))

    End Sub

    Protected Overrides Sub OnMouseLeave(e As System.EventArgs)

        MyBase.OnMouseLeave(e)

        ' The event is raised only if something was under the pointer, so leaving over empty space
        ' stays silent.
        If _UnterZeigerMarkierung Is Nothing Then
            If _UnterZeigerVieleck Is Nothing Then Exit Sub
        End If

        _UnterZeigerMarkierung = Nothing
        _UnterZeigerVieleck = Nothing

        RaiseEvent UnterZeiger(Nothing)

    End Sub

    ' gibt das Bild, auf der das Kartenbild und die Ebenen liegen, als neues Bitmap zurück.
    Public Function AlsBild(Optional ByVal Breite As Integer = 0) As Image

        If Not HatBild Then Return Nothing

        ' The property is used instead of the field so that the area gets computed if it is still
        ' empty.
        Dim Anzeiger As Rectangle = Me.Bildflaeche

        If Anzeiger.Width <= 0 Then Return Nothing
        If Anzeiger.Height <= 0 Then Return Nothing

        ' The scale runs from on-screen size to export size and defaults to the image's native
        ' width; e.g. native 1000 px shown at 800 px gives 1.25, so a 1000x500 bitmap.
        Dim Zoom As Double = CDbl(If(Breite > 0, Breite, _Bild.Image.Width)) / CDbl(Anzeiger.Width)

        If Zoom <= 0 Then Return Nothing

        Dim Neubreite As Integer = CInt(Anzeiger.Width * Zoom)
        Dim Neuhoehe As Integer = CInt(Anzeiger.Height * Zoom)

        If Neubreite <= 0 Then Return Nothing
        If Neuhoehe <= 0 Then Return Nothing

        Dim Kopie As Bitmap = Nothing

        Try

            Kopie = New Bitmap(Neubreite, Neuhoehe)

            Using Zeichenflaeche As Graphics = Graphics.FromImage(Kopie)

                Zeichenflaeche.Clear(Me.BackColor)

                Zeichenflaeche.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                ' The image fills the whole bitmap, because the bitmap has exactly the scaled
                ' aspect of the image area.
                Zeichenflaeche.DrawImage(_Bild.Image, New Rectangle(0, 0, Neubreite, Neuhoehe))

                ' With the default prepend order the translation is applied first, so a control
                ' pixel (x, y) lands at ((x - Left) * Zoom, (y - Top) * Zoom) and the layers line
                ' up with the image.
                Zeichenflaeche.ScaleTransform(CSng(Zoom), CSng(Zoom))
                Zeichenflaeche.TranslateTransform(-Anzeiger.Left, -Anzeiger.Top)

                ' Only the layers are exported; the frame and any selection rectangle are not
                ' drawn into the bitmap.
                ZeichneEbenen(Zeichenflaeche)

            End Using

            Return Kopie

        Catch ex As Exception

            ' On any failure the partly built bitmap is disposed and Nothing is returned; on
            ' success the caller owns the bitmap.
            If Kopie IsNot Nothing Then Kopie.Dispose()

            Return Nothing

        End Try

    End Function

End Class
