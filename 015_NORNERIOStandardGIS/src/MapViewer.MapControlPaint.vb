' Paints everything the map shows on top of its tiles: overlay images, an optional set of raster
' cells with borders, inner lines and cell texts, feature labels, a centre icon and the live shape
' of an identify rectangle or measurement. MapControl_Paint runs these steps in that fixed order
' on each Paint event, so later layers are drawn over earlier ones. Raster cells are filtered with
' IsRasterValid, and the on-screen width of a single cell decides how much raster detail is drawn.
' Feature labels take their text from Beschriftungstext and an estimated box from
' Beschriftungsmass, and a Beschriftungsraster drops labels whose box collides. All text is drawn
' through ZeichneBeschriftung; of the shared state read here, only the last zoom and position are
' written.
Imports System.Security.Policy
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Drawing.Text
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.BaseClasses.Enumerationen
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Kacheln
Imports NORNERIO.Standard.WebTile.Steuerung

Partial Public Class MapViewer
    Inherits XtraUserControl

    Public Sub New()
        ' Marker symbols are registered and the certificate check for KachelAbruf is set before
        ' InitializeComponent, so both are in place before the designer-built controls exist.
        clsMarkerSymbole.Anmelden()
        KachelAbruf.Zertifikatspruefung = AddressOf clsZertifikatPruefung.ValidateCertificate

        ' Dieser Aufruf wird vom Designer benötigt.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Decides whether a raster cell is kept. Its first four corners are converted to screen pixels
    ''' and clamped into the control's rectangle, and the cell is rejected when two corners that
    ''' share an edge collapse onto the same pixel. The polygon must have at least four coordinates.
    ''' For a cell whose edges run along the screen axes, an edge only collapses when both its
    ''' corners lie beyond the same side. For example, in an 800 by 600 view, corners (-300, 100)
    ''' and (-100, 100) both become (0, 100), so False is returned.
    ''' </summary>
    Private Function IsRasterValid(oPolygon As NetTopologySuite.Geometries.Polygon) As Boolean
        Dim koord1 As Point = MapControl.NachBildschirm(New PunktLatLng(oPolygon.Coordinates(0).Y, oPolygon.Coordinates(0).X))
        Dim koord2 As Point = MapControl.NachBildschirm(New PunktLatLng(oPolygon.Coordinates(1).Y, oPolygon.Coordinates(1).X))
        Dim koord3 As Point = MapControl.NachBildschirm(New PunktLatLng(oPolygon.Coordinates(2).Y, oPolygon.Coordinates(2).X))
        Dim koord4 As Point = MapControl.NachBildschirm(New PunktLatLng(oPolygon.Coordinates(3).Y, oPolygon.Coordinates(3).X))
        ' Clamping puts each corner into 0..Width and 0..Height, so a corner far off screen ends
        ' up on the nearest border of the control.
        If koord1.X < 0 Then koord1.X = 0
        If koord1.X > MapControl.Width Then koord1.X = MapControl.Width
        If koord1.Y < 0 Then koord1.Y = 0
        If koord1.Y > MapControl.Height Then koord1.Y = MapControl.Height
        If koord2.X < 0 Then koord2.X = 0
        If koord2.X > MapControl.Width Then koord2.X = MapControl.Width
        If koord2.Y < 0 Then koord2.Y = 0
        If koord2.Y > MapControl.Height Then koord2.Y = MapControl.Height
        If koord3.X < 0 Then koord3.X = 0
        If koord3.X > MapControl.Width Then koord3.X = MapControl.Width
        If koord3.Y < 0 Then koord3.Y = 0
        If koord3.Y > MapControl.Height Then koord3.Y = MapControl.Height
        If koord4.X < 0 Then koord4.X = 0
        If koord4.X > MapControl.Width Then koord4.X = MapControl.Width
        If koord4.Y < 0 Then koord4.Y = 0
        If koord4.Y > MapControl.Height Then koord4.Y = MapControl.Height


        If koord1.X < -4000 OrElse koord1.Y < -4000 Then
            Return False
        ElseIf koord2.X < -4000 OrElse koord2.Y < -4000 Then
            Return False
        ElseIf koord3.X < -4000 OrElse koord3.Y < -4000 Then
            Return False
        ElseIf koord4.X < -4000 OrElse koord4.Y < -4000 Then
            Return False
        ElseIf koord1.X = koord2.X AndAlso koord1.Y = koord2.Y Then
            Return False
        ElseIf koord2.X = koord3.X AndAlso koord2.Y = koord3.Y Then
            Return False
        ElseIf koord3.X = koord4.X AndAlso koord3.Y = koord4.Y Then
            Return False
        ElseIf koord4.X = koord1.X AndAlso koord4.Y = koord1.Y Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Berechnet die Größe der Beschriftung
    ''' </summary>
    ''' <param name="Text"></param>
    ''' <param name="Stift"></param>
    ''' <returns></returns>
    Private Function Beschriftungsmass(Text As String, Stift As Beschriftungsstift) As Size
        ' The box is estimated, not measured: each character counts as half the line height wide.
        ' With 10 characters and a Zeilenhoehe of 16 the result is 80 by 16 pixels. Missing or
        ' empty text, or a missing pen, gives Size.Empty.
        If Text IsNot Nothing AndAlso Text <> "" AndAlso Stift IsNot Nothing Then
            Return New Size(CInt(Text.Length * Stift.Zeilenhoehe * 0.5F), CInt(Stift.Zeilenhoehe))
        Else
            Return Size.Empty
        End If
    End Function

    ''' <summary>
    ''' Draws outlined text. Four copies in the pen's Rand brush are drawn, each shifted one pixel
    ''' diagonally, and then the Fuellung copy is drawn at the exact spot. Blank or whitespace-only
    ''' text, a missing Graphics or a missing pen draws nothing. The method is Shared, so it needs
    ''' no MapViewer instance.
    ''' </summary>
    Friend Shared Sub ZeichneBeschriftung(Zeichenflaeche As Graphics, Text As String, Stelle As Point, Stift As Beschriftungsstift, Format As StringFormat)
        If Text Is Nothing OrElse Text.Trim = "" Then Exit Sub
        If Zeichenflaeche Is Nothing OrElse Stift Is Nothing Then Exit Sub

        Dim x As Integer = Stelle.X
        Dim y As Integer = Stelle.Y

        Zeichenflaeche.DrawString(Text, Stift.Schrift, Stift.Rand, x - 1, y - 1, Format)
        Zeichenflaeche.DrawString(Text, Stift.Schrift, Stift.Rand, x + 1, y - 1, Format)
        Zeichenflaeche.DrawString(Text, Stift.Schrift, Stift.Rand, x - 1, y + 1, Format)
        Zeichenflaeche.DrawString(Text, Stift.Schrift, Stift.Rand, x + 1, y + 1, Format)

        ' This copy is drawn last so that the fill covers the middle of the four outline copies,
        ' leaving only their one-pixel fringe visible.
        Zeichenflaeche.DrawString(Text, Stift.Schrift, Stift.Fuellung, x, y, Format)
    End Sub

    ''' <summary>
    ''' Chooses a marker's label: the trimmed value of the layer's LabelField column from the
    ''' DataRow in the marker's Tag. Marker.Hinweis is the fallback when the field name is blank,
    ''' the Tag is not a DataRow, the table lacks the column or the value is empty. A missing layer
    ''' or marker yields an empty string.
    ''' </summary>
    Friend Shared Function Beschriftungstext(Ebene As clsMapOverlay, Marker As Markierung) As String
        If Ebene Is Nothing Then Return ""
        If Marker Is Nothing Then Return ""

        Dim Spalte = Ebene.LabelField.Trim

        If Spalte = "" Then Return Marker.Hinweis
        Dim Datensatz = TryCast(Marker.Tag, DataRow)
        If Datensatz Is Nothing Then Return Marker.Hinweis
        If Not Datensatz.Table.Columns.Contains(Spalte) Then Return Marker.Hinweis
        Dim Text As String = NZ(Datensatz(Spalte), "").ToString.Trim()
        If Text = "" Then Return Marker.Hinweis
        Return Text
    End Function

    ''' <summary>
    ''' A point counts as visible while it lies no more than 150 pixels outside the control on any
    ''' side, so labels of markers just beyond the edge can still reach into view. With a width of
    ''' 800, X = 950 counts as in view and X = 951 does not.
    ''' </summary>
    Private Function Nicht_Im_Bild(Stelle As Point) As Boolean
        If Stelle.X < -150 Then Return True
        If Stelle.Y < -150 Then Return True
        If Stelle.X > MapControl.Width + 150 Then Return True
        If Stelle.Y > MapControl.Height + 150 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Every screen position is recomputed from geographic coordinates through
    ''' MapControl.NachBildschirm on each call, so nothing drawn here has to be moved separately
    ''' when the map pans or zooms.
    ''' </summary>
    Private Sub MapControl_Paint(sender As Object, e As PaintEventArgs) Handles MapControl.Paint
        Dim Refreshed As Boolean = False
        Dim RasterPosUnten, RasterPosLinks, RasterPosRechts, RasterPosOben As Double
        Dim StringformatRaster As New StringFormat
        Dim RasterPoly As NetTopologySuite.Geometries.Polygon
        Dim IsShowRasterBorder As Boolean = False
        Dim IsShowRasterNummbers As Boolean = False
        Dim IsShowRasterHashBigX As Boolean = False
        Dim IsShowRasterBorderBigX As Boolean = False
        Dim IsShowRasterHash As Boolean = False
        Dim intDiffGrid As Integer = 0
        Dim Rasterliste As New List(Of clsRasterItem)

        StringformatRaster.Alignment = StringAlignment.Center
        StringformatRaster.LineAlignment = StringAlignment.Center

        ' These are the raster label pens: the 12.0F red pen for cell numbers, the 8.0F pen for
        ' the smaller cell labels, and the pale 12.0F pen for the texts placed by PointsForText.
        ' They are disposed at the end of the method.
        Dim BeschriftungsstiftRasterjahr As New Beschriftungsstift(12.0F, FontStyle.Bold, Color.Red, "Segoe UI")
        Dim BeschriftungsstiftMeilenstein As New Beschriftungsstift(8.0F, FontStyle.Bold, Color.Red, "Segoe UI")
        Dim BeschriftungsstiftRasterjahre As New Beschriftungsstift(12.0F, FontStyle.Bold, Color.FromArgb(255, 180, 180), "Segoe UI")

        ' While the mouse button is down, overlay images are skipped and the last zoom and
        ' position are not updated. The first paint after release therefore compares against the
        ' view before the drag, and reports Refreshed as True if the view moved.
        If Not _IsMouseDown Then
            'Prüfung, ob neu gezeichnet werden muss
            If MapControl.Zoom <> _Last_ZoomStep Then Refreshed = True
            If MapControl.Position.Lat <> _Last_Position.Lat Then Refreshed = True
            If MapControl.Position.Lng <> _Last_Position.Lng Then Refreshed = True

            If Refreshed Then
                _Last_ZoomStep = MapControl.Zoom
                _Last_Position = MapControl.Position
            End If

            DrawOverlayImagesOnMap(e.Graphics, Refreshed)
        End If

        'Nun Raster anzeigen.
        If IsShowRaster Then
            ' weiter fortfahren
            Select Case RasterType
                ' Each branch asks Func for the cells of the chosen raster that cover the current
                ' map extent in WGS84. Any RasterType other than the two LAEA values uses
                ' GetTK25Items.
                Case clsFunctions.eRasterType.Germany_ETRS_LAEA_1
                    Rasterliste = Func.GetLAEA1Items(MapControl.Ausschnitt.Links, MapControl.Ausschnitt.Unten, MapControl.Ausschnitt.Rechts, MapControl.Ausschnitt.Oben, clsCoordinateSystems.Proj4_WGS84)
                Case clsFunctions.eRasterType.Germany_ETRS_LAEA_10
                    Rasterliste = Func.GetLAEA10Items(MapControl.Ausschnitt.Links, MapControl.Ausschnitt.Unten, MapControl.Ausschnitt.Rechts, MapControl.Ausschnitt.Oben, clsCoordinateSystems.Proj4_WGS84)
                Case Else
                    Rasterliste = Func.GetTK25Items(MapControl.Ausschnitt.Links, MapControl.Ausschnitt.Unten, MapControl.Ausschnitt.Rechts, MapControl.Ausschnitt.Oben, clsCoordinateSystems.Proj4_WGS84)
            End Select
            'Liste durchgehen und checken, ob die Rasterzellen im Bereich der Karte sind.

            If Rasterliste.Count > 0 Then
                ' The loop runs backwards so that RemoveAt does not shift cells that are still to
                ' be checked. Cells rejected by IsRasterValid are neither measured nor drawn.
                For i As Integer = Rasterliste.Count - 1 To 0 Step -1
                    RasterPoly = Rasterliste(i).GetPolygon(clsCoordinateSystems.Proj4_WGS84)
                    RasterPosLinks = RasterPoly.EnvelopeInternal.MinX
                    RasterPosRechts = RasterPoly.EnvelopeInternal.MaxX
                    RasterPosUnten = RasterPoly.EnvelopeInternal.MinY
                    RasterPosOben = RasterPoly.EnvelopeInternal.MaxY
                    If Not IsRasterValid(RasterPoly) Then Rasterliste.RemoveAt(i)
                Next
            End If

            'Bereich der rasterzellen checken
            Dim RasterMittePoint As Point
            ' After the next loop these hold the screen points of the left and right edge, at
            ' mid-latitude, of the cell that set the detail level, or of the last cell tried. With
            ' an empty list they stay at (0, 0), so every width difference below is 0 and no
            ' raster is drawn.
            Dim RasterRechtsPoint As Point

            If Rasterliste.Count > 0 Then
                For Each item In Rasterliste
                    RasterPoly = item.GetPolygon(clsCoordinateSystems.Proj4_WGS84)
                    RasterPosLinks = RasterPoly.EnvelopeInternal.MinX
                    RasterPosRechts = RasterPoly.EnvelopeInternal.MaxX
                    RasterPosUnten = RasterPoly.EnvelopeInternal.MinY
                    RasterPosOben = RasterPoly.EnvelopeInternal.MaxY


                    ' The cell's on-screen width is the X distance between its left and right edge
                    ' at the middle latitude.
                    RasterMittePoint = MapControl.NachBildschirm(New PunktLatLng((RasterPosUnten + RasterPosOben) / 2, RasterPosLinks))
                    RasterRechtsPoint = MapControl.NachBildschirm(New PunktLatLng((RasterPosUnten + RasterPosOben) / 2, RasterPosRechts))
                    'Rasterzellen isoliert anzeigen: ab welchem Abstand in Pixeln Rand, Schraffur und Nummern gezeichnet werden.
                    Select Case RasterType
                        Case clsFunctions.eRasterType.Germany_ETRS_LAEA_10
                            ' A cell is skipped only when both measuring points have negative X
                            ' and Y. The first cell that is not skipped sets the detail flags for
                            ' the whole raster, and Exit For ends the loop.
                            If RasterMittePoint.X < 0 AndAlso RasterMittePoint.Y < 0 AndAlso RasterRechtsPoint.X < 0 AndAlso RasterRechtsPoint.Y < 0 Then

                            Else
                                ' LAEA 10 thresholds: a cell wider than 20 pixels gets borders,
                                ' wider than 55 the small labels, and wider than 90 the large
                                ' numbers. A 60-pixel cell therefore gets borders and small
                                ' labels.
                                If RasterRechtsPoint.X - RasterMittePoint.X > 20 Then
                                    IsShowRasterBorder = True
                                End If
                                If RasterRechtsPoint.X - RasterMittePoint.X > 55 Then
                                    IsShowRasterHash = True
                                End If
                                If RasterRechtsPoint.X - RasterMittePoint.X > 90 Then
                                    IsShowRasterNummbers = True
                                End If
                                Exit For
                            End If
                        Case Else
                            If RasterMittePoint.X < 0 AndAlso RasterMittePoint.Y < 0 AndAlso RasterRechtsPoint.X < 0 AndAlso RasterRechtsPoint.Y < 0 Then

                            Else
                                ' All other rasters use 20, 40 and 80 pixels, so a 60-pixel cell
                                ' again gets borders and small labels, and an 85-pixel cell also
                                ' gets the large numbers.
                                If RasterRechtsPoint.X - RasterMittePoint.X > 20 Then
                                    IsShowRasterBorder = True
                                End If
                                If RasterRechtsPoint.X - RasterMittePoint.X > 40 Then
                                    IsShowRasterHash = True
                                End If
                                If RasterRechtsPoint.X - RasterMittePoint.X > 80 Then
                                    IsShowRasterNummbers = True
                                End If
                                Exit For
                            End If
                    End Select

                Next
            End If

            ' For LAEA 10, a deciding cell wider than 1000 pixels replaces the centred numbers and
            ' small labels with repeated texts and adds inner lines. Above 500 pixels only the
            ' inner lines are added. intDiffGrid is the subdivision count passed to PointsFromLine
            ' and PointsForText.
            If RasterType = clsFunctions.eRasterType.Germany_ETRS_LAEA_10 Then
                'LAEA 10km
                If RasterRechtsPoint.X - RasterMittePoint.X > 1000 Then
                    'Rasterzahlen größer
                    IsShowRasterBorderBigX = True
                    IsShowRasterNummbers = False
                    IsShowRasterHash = False
                    IsShowRasterHashBigX = True
                ElseIf RasterRechtsPoint.X - RasterMittePoint.X > 500 Then
                    IsShowRasterHashBigX = True
                End If
                intDiffGrid = 10
            Else
                ' Other rasters switch at 200 and 100 pixels and use 2 subdivisions instead of 10.
                If RasterRechtsPoint.X - RasterMittePoint.X > 200 Then
                    'Rasterzahlen größer
                    IsShowRasterBorderBigX = True
                    IsShowRasterNummbers = False
                    IsShowRasterHash = False
                    IsShowRasterHashBigX = True
                ElseIf RasterRechtsPoint.X - RasterMittePoint.X > 100 Then
                    IsShowRasterHashBigX = True
                End If
                intDiffGrid = 2
            End If
        End If

        ' Drawing only starts when at least one detail flag is set, which also covers IsShowRaster
        ' being off, because all flags then stay False.
        If IsShowRasterBorder OrElse IsShowRasterHash OrElse IsShowRasterBorderBigX OrElse IsShowRasterNummbers OrElse IsShowRasterHashBigX Then

            ' PenLinie draws the inner lines and PenKreuz the cell borders. Both are disposed
            ' after the cell loop.
            Dim PenLinie As New Pen(Color.FromArgb(255, 180, 180), 0.5)
            Dim PenKreuz As New Pen(Color.FromArgb(255, 0, 0), 2)
            Dim x1 As Point
            Dim x2 As Point
            Dim Raster_Nummern_Anzeigesystem As Integer = 0
            Dim i As Integer
            ' This is the highest index used in each set of inner lines. With intDiffGrid 10 there
            ' are 9 lines per direction (i = 0..8); with intDiffGrid 2 there is one line (i = 0).
            Dim meHund As Integer = intDiffGrid - 2
            Dim llX1 As Double
            Dim llX3 As Double
            Dim llY1 As Double
            Dim llY3 As Double
            Dim PunktXBild As Point
            Dim PunktYBild As Point
            Dim Rastertext As String = ""
            For Each item In Rasterliste
                RasterPoly = item.GetPolygon(clsCoordinateSystems.Proj4_WGS84)
                llX1 = RasterPoly.EnvelopeInternal.MinX
                llX3 = RasterPoly.EnvelopeInternal.MaxX
                llY1 = RasterPoly.EnvelopeInternal.MinY
                llY3 = RasterPoly.EnvelopeInternal.MaxY

                ' Borders follow the ring order 0-1, 1-2, 2-3, 3-0. The polygon needs four
                ' coordinates here and five for the inner lines below.
                If IsShowRasterBorder Then
                    'Die Rasterlinien zeichnen
                    'Linke Kante(Oben nach Unten)
                    x1 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(0).Y, RasterPoly.Coordinates(0).X))
                    x2 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(1).Y, RasterPoly.Coordinates(1).X))
                    e.Graphics.DrawLine(PenKreuz, New Point(x1.X, x1.Y), New Point(x2.X, x2.Y))
                    'Obere Kante (links nach rechts)
                    x1 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(1).Y, RasterPoly.Coordinates(1).X))
                    x2 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(2).Y, RasterPoly.Coordinates(2).X))
                    e.Graphics.DrawLine(PenKreuz, New Point(x1.X, x1.Y), New Point(x2.X, x2.Y))
                    'Rechte Kante (Oben nach Unten)
                    x1 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(2).Y, RasterPoly.Coordinates(2).X))
                    x2 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(3).Y, RasterPoly.Coordinates(3).X))
                    e.Graphics.DrawLine(PenKreuz, New Point(x1.X, x1.Y), New Point(x2.X, x2.Y))
                    'Untere Kante (Links nach Rechts)
                    x1 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(3).Y, RasterPoly.Coordinates(3).X))
                    x2 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(0).Y, RasterPoly.Coordinates(0).X))
                    e.Graphics.DrawLine(PenKreuz, New Point(x1.X, x1.Y), New Point(x2.X, x2.Y))

                End If

                If IsShowRasterHashBigX Then
                    'Kreuzungen zeichnen
                    'Linke Kante(Oben nach Unten)
                    Dim PointsLine1 As List(Of Point)
                    Dim PointsLine2 As List(Of Point)
                    x1 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(0).Y, RasterPoly.Coordinates(0).X))
                    x2 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(1).Y, RasterPoly.Coordinates(1).X))
                    ' PointsFromLine receives the edges 0-1 and 2-3. Because the ring runs round
                    ' the cell, the second edge goes the opposite way, so point i of the first
                    ' list is joined with point intDiffGrid - 2 - i of the second, counted from
                    ' its far end. Both lists must hold at least intDiffGrid - 1 points.
                    PointsLine1 = PointsFromLine(New Point(x1.X, x1.Y), New Point(x2.X, x2.Y), intDiffGrid)
                    'Obere Kante (links nach rechts)
                    x1 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(2).Y, RasterPoly.Coordinates(2).X))
                    x2 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(3).Y, RasterPoly.Coordinates(3).X))
                    PointsLine2 = PointsFromLine(New Point(x1.X, x1.Y), New Point(x2.X, x2.Y), intDiffGrid)

                    For i = 0 To meHund
                        e.Graphics.DrawLine(PenLinie, PointsLine1(i), PointsLine2(intDiffGrid - 2 - i))
                    Next

                    'Obere Kante (links nach rechts)
                    x1 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(1).Y, RasterPoly.Coordinates(1).X))
                    x2 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(2).Y, RasterPoly.Coordinates(2).X))
                    ' The second set uses the edges 1-2 and 3-4, where coordinate 4 is the closing
                    ' point of the ring. This gives lines in the other direction.
                    PointsLine1 = PointsFromLine(New Point(x1.X, x1.Y), New Point(x2.X, x2.Y), intDiffGrid)
                    'Rechte Kante (Oben nach Unten)
                    x1 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(3).Y, RasterPoly.Coordinates(3).X))
                    x2 = MapControl.NachBildschirm(New PunktLatLng(RasterPoly.Coordinates(4).Y, RasterPoly.Coordinates(4).X))
                    PointsLine2 = PointsFromLine(New Point(x1.X, x1.Y), New Point(x2.X, x2.Y), intDiffGrid)

                    For i = 0 To meHund
                        e.Graphics.DrawLine(PenLinie, PointsLine1(i), PointsLine2(intDiffGrid - 2 - i))
                    Next


                End If
                ' The cell text item.Value goes to the centre of the cell's envelope. It is
                ' dropped when that centre is more than 100 pixels left of or above the control,
                ' or beyond its right or bottom edge.
                If IsShowRasterNummbers OrElse IsShowRasterHash Then
                    Rastertext = item.Value
                    PunktYBild = MapControl.NachBildschirm(New PunktLatLng((llY1 + llY3) / 2, (llX1 + llX3) / 2))
                    If PunktYBild.X < -100 Then Rastertext = ""
                    If PunktYBild.Y < -100 Then Rastertext = ""
                    If PunktYBild.X > MapControl.Width Then Rastertext = ""
                    If PunktYBild.Y > MapControl.Height Then Rastertext = ""
                    If Rastertext.Trim <> "" Then
                        ' The large red numbers are used when the cell passed the numbers
                        ' threshold; otherwise the smaller 8.0F pen is used.
                        If IsShowRasterNummbers Then
                            ZeichneBeschriftung(e.Graphics, Rastertext, PunktYBild, BeschriftungsstiftRasterjahr, StringformatRaster)
                        Else
                            ZeichneBeschriftung(e.Graphics, Rastertext, PunktYBild, BeschriftungsstiftMeilenstein, StringformatRaster)
                        End If
                    End If
                End If
                ' For very wide cells the text is placed several times. PointsForText works from
                ' the item's coordinates in the raster's display system (3035 for LAEA 10,
                ' otherwise clsCoordinateSystems.EPSG_TK25), and each point it returns is
                ' converted from that system back to WGS84 and then to screen pixels.
                If IsShowRasterBorderBigX Then
                    Rastertext = item.Value
                    Select Case RasterType
                        Case clsFunctions.eRasterType.Germany_ETRS_LAEA_10
                            Raster_Nummern_Anzeigesystem = 3035
                        Case Else
                            Raster_Nummern_Anzeigesystem = clsCoordinateSystems.EPSG_TK25
                    End Select
                    'Gitterpunkte einteilen
                    Proj.ProjectPoint(llX1, llY3, Me.cEPSGWGS, Raster_Nummern_Anzeigesystem)
                    Proj.ProjectPoint(llX3, llY1, Me.cEPSGWGS, Raster_Nummern_Anzeigesystem)

                    Dim Raster_Texte As List(Of udtRasterTextPoint) = PointsForText(item.X1, item.Y1, item.X3, item.Y3, intDiffGrid, Rastertext)

                    For Each Raster As udtRasterTextPoint In Raster_Texte
                        llX1 = Raster.X
                        llY3 = Raster.Y
                        ' llX1 and llY3 are reused here and converted in place. The cell's
                        ' envelope is read again at the start of the next cell, so the reuse does
                        ' not carry over to it.
                        Proj.ProjectPoint(llX1, llY3, Raster_Nummern_Anzeigesystem, Me.cEPSGWGS)
                        PunktXBild = MapControl.NachBildschirm(New PunktLatLng(llY3, llX1))
                        ZeichneBeschriftung(e.Graphics, Raster.Text.Trim, PunktXBild, BeschriftungsstiftRasterjahre, StringformatRaster)
                    Next

                End If
            Next
            PenLinie.Dispose()
            PenKreuz.Dispose()
        End If


        'Beschriftungen
        Dim Beschriftungsgrenzen As New Beschriftungsraster(MapControl.Width, MapControl.Height)
        ' Belege is asked, per label, whether the label's box can be claimed within the control. A
        ' False answer skips the label, so when boxes compete, the label asked first wins: earlier
        ' layers and earlier markers take precedence.
        Dim ebene As clsMapOverlay
        Dim Text_Beschriftung As String
        Dim Text_Masse As Size
        Dim Text_Punkt As Point
        Dim Text_Marker As Markierung

        ' Layers are visited in the key order of _Overlays. A key whose Overlay lookup gives
        ' Nothing, a hidden layer, or a layer without IsLabelFeatures gets no labels.
        For Each Overlayschicht As String In _Overlays.Keys
            ebene = Overlay(Overlayschicht)
            If ebene Is Nothing Then Continue For
            If Not ebene.IsVisible Then Continue For
            If Not ebene.IsLabelFeatures Then Continue For

            ' One pen is built per layer from its LabelFont and LabelColor, and Using releases it
            ' after that layer.
            Using EbenenStift As New Beschriftungsstift(ebene.LabelFont.SizeInPoints, ebene.LabelFont.Style, ebene.LabelColor, ebene.LabelFont.Name)

                'Punkte Linien und Polygone, Beschriftung auf dem Punkt
                Select Case ebene.FeatureType
                    Case Geometrieart.Punkt, Geometrieart.MultiPunkt
                        If ebene.Overlay IsNot Nothing Then
                            ' Point labels hang below the marker. The anchor moves down by half
                            ' the marker height plus 2 pixels, so a 20-pixel marker moves it 12
                            ' pixels. The estimated box is claimed at that anchor before the text
                            ' is drawn with the UnterDemPunkt format.
                            For Each Text_Marker In ebene.Overlay.Markierungen
                                Text_Punkt = MapControl.NachBildschirm(Text_Marker.Position)

                                'Punkt im Bild?
                                If Nicht_Im_Bild(Text_Punkt) Then Continue For

                                'Beschriftung festlegen-----------------------------------------------------
                                Text_Beschriftung = Beschriftungstext(ebene, Text_Marker)

                                'Nichts zu beschriften?
                                If Text_Beschriftung.Trim = "" Then Continue For

                                'Position der Beschriftung bestimmen
                                Text_Punkt.Y += Text_Marker.Groesse.Height \ 2 + 2

                                'Grösse der Beschriftung bestimmen
                                Text_Masse = Beschriftungsmass(Text_Beschriftung, EbenenStift)

                                'Kollisionsprüfung und ggf. abbrechen
                                If Not Beschriftungsgrenzen.Belege(Text_Punkt, Text_Masse.Width, Text_Masse.Height) Then Continue For
                                ZeichneBeschriftung(e.Graphics, Text_Beschriftung, Text_Punkt, EbenenStift, EbenenStift.UnterDemPunkt)
                            Next
                        End If

                    ' Lines, polygons and any other feature type are labelled at the markers of
                    ' OverlayCenter rather than on their geometry.
                    Case Else
                        'Beschriftung auf Marker zentriert
                        If ebene.OverlayCenter IsNot Nothing Then
                            For Each Text_Marker In ebene.OverlayCenter.Markierungen
                                Text_Punkt = MapControl.NachBildschirm(Text_Marker.Position)

                                'Punkt im Bild?
                                If Nicht_Im_Bild(Text_Punkt) Then Continue For

                                'Beschriftung festlegen-----------------------------------------------------
                                Text_Beschriftung = Beschriftungstext(ebene, Text_Marker)

                                'Nichts zu beschriften?
                                If Text_Beschriftung.Trim = "" Then Continue For

                                'Grösse der Beschriftung bestimmen
                                Text_Masse = Beschriftungsmass(Text_Beschriftung, EbenenStift)

                                'Position der Beschriftung bestimmen
                                Dim Beschriftungspunkt As New Point(Text_Punkt.X, Text_Punkt.Y - Text_Masse.Height \ 2)

                                'Kollisionsprüfung und ggf. abbrechen
                                If Not Beschriftungsgrenzen.Belege(Beschriftungspunkt, Text_Masse.Width, Text_Masse.Height) Then Continue For
                                ' The claimed box is moved up by half its height (8 pixels for a
                                ' 16-pixel label) so that it is centred on the marker. The text
                                ' itself is drawn at the marker point with the AufDemPunkt format.
                                ZeichneBeschriftung(e.Graphics, Text_Beschriftung, Text_Punkt, EbenenStift, EbenenStift.AufDemPunkt)
                            Next
                        End If
                End Select
            End Using
        Next

        'Zentumsicon anzeigen
        If _Icon IsNot Nothing AndAlso (_Icon_Point.Lat <> 0 Or _Icon_Point.Lng <> 0) Then
            'Position im Bild bestimmen
            Text_Punkt = MapControl.NachBildschirm(_Icon_Point)

            ' The icon stands on its point, with its bottom edge at the point and centred
            ' horizontally: a 32 by 32 icon at (400, 300) is drawn from (384, 268). A point of
            ' exactly (0, 0) counts as unset and draws no icon.
            e.Graphics.DrawImage(_Icon, Text_Punkt.X - CInt(_Icon.Width / 2.0), Text_Punkt.Y - _Icon.Height)
        End If

        ' Live feedback for the active map function is drawn after all other layers, so it stays
        ' on top.
        Select Case _MapFunction
            Case eMapFunction.IdentifyItems
                ' A start point with neither coordinate above 0 means no identify rectangle has
                ' been started.
                If _MapUserStartPoint.X > 0 OrElse _MapUserStartPoint.Y > 0 Then
                    Using PenLinie As New Pen(Brushes.Black)
                        PenLinie.DashStyle = Drawing2D.DashStyle.Dash
                        PenLinie.Width = 0.5
                        e.Graphics.DrawRectangle(PenLinie, _MapUserRect)
                    End Using
                End If
            Case eMapFunction.Messure
                Select Case _MapUserPoints.Count
                    Case 0
                    ' With one measuring point, only a rubber-band line from that point to the
                    ' current mouse position is drawn.
                    Case 1
                        Using PenLinie As New Pen(_MapUserColor)
                            PenLinie.DashStyle = _MapUserDashStyle
                            PenLinie.Width = _MapUserWidth
                            'Nur Maus nach _MapUserAltIsDown draufzeichnen
                            Dim p = MapControl.NachBildschirm(_MapUserPoints(0))
                            e.Graphics.DrawLine(PenLinie, New Point(p.X, p.Y), _MapUserCurrentPoint)
                        End Using
                    ' Two or more points form a polygon of the stored points, the current mouse
                    ' position and the first point again. The stored points are geographic and
                    ' re-projected on every paint, while _MapUserCurrentPoint is already in screen
                    ' pixels.
                    Case Else
                        Dim Punkte As New List(Of Point)
                        For i As Integer = 0 To _MapUserPoints.Count - 1
                            Punkte.Add(New Point(MapControl.NachBildschirm(_MapUserPoints(i)).X, MapControl.NachBildschirm(_MapUserPoints(i)).Y))
                        Next
                        'Maus raufzeichnen
                        Punkte.Add(New Point(_MapUserCurrentPoint.X, _MapUserCurrentPoint.Y))
                        'Auf Startpunkt schliessen
                        Punkte.Add(New Point(MapControl.NachBildschirm(_MapUserPoints(0)).X, MapControl.NachBildschirm(_MapUserPoints(0)).Y))

                        'Messpunktefläche: selbe Farbe wie Kontur nur leicht transparent.
                        Using Flaeche As New SolidBrush(Color.FromArgb(80, _MapUserColor.R, _MapUserColor.G, _MapUserColor.B))
                            ' The area is filled first, with alpha 80 in the line colour, so the
                            ' outline drawn afterwards stays opaque on top.
                            e.Graphics.FillPolygon(Flaeche, Punkte.ToArray)
                        End Using

                        Using PenLinie As New Pen(_MapUserColor)
                            PenLinie.DashStyle = _MapUserDashStyle
                            PenLinie.Width = _MapUserWidth
                            e.Graphics.DrawPolygon(PenLinie, Punkte.ToArray)
                        End Using
                End Select
        End Select

        'Normale und Missionsgrösse anzeigen
        RefreshStatusLabelZoom()

        'freigeben
        BeschriftungsstiftRasterjahr.Dispose()
        ' Together with the previous Dispose call, this releases the three raster label pens; the
        ' per-layer pens were already released by their Using blocks.
        BeschriftungsstiftMeilenstein.Dispose()
        BeschriftungsstiftRasterjahre.Dispose()
    End Sub

End Class
