' Helpers for compass words and bearings, for finding target points from a bearing and a distance,
' and for buffering and measuring geometries in metres. BufferGeometry, GetMaxDistanceToCenter and
' GetAreaAndLength follow one pattern: take a reference point in geographic coordinates and pass
' it to CoordSys.GetEPSGForAreaCalculation; if that returns 0, fall back to EPSG 6933; then
' project the geometry into that system, measure it or buffer it there, and project it back where
' needed. GetVectorPoint works differently: it goes to GK coordinates, adds metre offsets and
' converts the result back. The other members wrap geocoding through GMap.NET, attribute queries
' on DotSpatial feature sets, copying of geometries and feature sets, and moving all files of a
' shapefile together.
Imports System.IO
Imports DotSpatial.Data
Imports GMap.NET
Imports GMap.NET.MapProviders

Partial Public Class clsFunctions

    ''' <summary>
    ''' Gibt den zu einem Richtungswort gehörenden Winkel gegenüber N (N=0°, O=90°, S=180°, W=-90) zurück.
    ''' </summary>
    ''' <param name="DirectionText">Richtungswort, für das der Winkel ermittlet wird. Mögliche Richtungen: N,NO,NE,O,E,SO,SE,OS,ES,S,SW,WS,W,NW</param>
    ''' <returns>Winkel in Grad, -999 bei unbekannter Richtung</returns>
    Public Function GetDirectionValue(DirectionText As String) As Double
        ' The input is trimmed and upper-cased, so " ne " matches "NE", and O is accepted
        ' alongside E. A Nothing argument throws at Trim; an empty or unknown word reaches Case
        ' Else.
        Select Case DirectionText.Trim.ToUpper
            Case "N"
                Return 0
            Case "E", "O"
                Return 90
            Case "S"
                Return 180
            Case "W"
                Return -90
            Case "NE", "NO" ' ignore_language
                Return 45
            Case "SO", "SE", "OS", "ES" ' ignore_language 
                Return 135
            Case "SW", "WS" ' ignore_language
                Return -135
            Case "NW"
                Return -45
            Case Else
                ' -999 lies outside every bearing this method returns (-135 to 180), so callers
                ' can test for it to detect an unknown direction word.
                Return -999
        End Select
    End Function

    ''' <summary>
    ''' Gibt für eine Peilung in Grad die zugehörige Richtung zurück
    ''' </summary>
    ''' <param name="Angle">Peilung in Grad</param>
    ''' <param name="UseShortDirections">Wenn true, werden nur N, NE, E, SE, S, SW, W und NW zurückgegeben, sonst werden noch die Zwischenrichtungen verwendet</param>
    Public Function GetDirectionText(Angle As Double, Optional UseShortDirections As Boolean = False) As String
        If UseShortDirections = True Then
            ' Ranges are tested top to bottom and the first match wins, so a shared boundary
            ' belongs to the earlier case: 22.5 gives "N", while 22.6 gives "NE". Bearings from 0
            ' to 360 and from -180 to 0 are both accepted.
            Select Case Angle
                Case 337.5 To 360
                    Return "N"
                Case 0 To 22.5
                    Return "N"
                Case 22.5 To 67.5
                    Return "NE"
                Case 67.5 To 112.5
                    Return "E"
                Case 112.5 To 157.5
                    Return "SE"
                Case 157.5 To 202.5
                    Return "S"
                Case 202.5 To 247.5
                    Return "SW"
                Case 247.5 To 292.5
                    Return "W"
                Case 292.5 To 337.5
                    Return "NW"

                ' This negative branch covers bearings in the -180..0 form that GetAngle and
                ' GetDirectionValue return; -30 falls in -67.5..-22.5 and gives "NW", and -180
                ' gives "S".
                Case -180 To -157.5
                    Return "S"
                Case -157.5 To -112.5
                    Return "SW"
                Case -112.5 To -67.5
                    Return "W"
                Case -67.5 To -22.5
                    Return "NW"
                Case -22.5 To 0
                    Return "N"

                ' Anything below -180 or above 360, and NaN, returns "-".
                Case Else
                    Return "-"
            End Select
        Else
            ' Sixteen sectors of 22.5° each are centred on the directions. Boundaries again go to
            ' the earlier case, so 11.25 gives "N" and 33.75 gives "NNE".
            Select Case Angle
                Case 348.75 To 360
                    Return "N"
                Case 0 To 11.25
                    Return "N"
                Case 11.25 To 33.75
                    Return "NNE"
                Case 33.75 To 56.25
                    Return "NE"
                Case 56.25 To 78.75
                    Return "ENE"
                Case 78.75 To 101.25
                    Return "E"
                Case 101.25 To 123.75
                    Return "ESE"
                Case 123.75 To 146.25
                    Return "SE"
                Case 146.25 To 168.75
                    Return "SSE"
                Case 168.75 To 191.25
                    Return "S"
                Case 191.25 To 213.75
                    Return "SSW"
                Case 213.75 To 236.25
                    Return "SW"
                Case 236.25 To 258.75
                    Return "WSW"
                Case 258.75 To 281.25
                    Return "W"
                Case 281.25 To 303.75
                    Return "WNW"
                Case 303.75 To 326.25
                    Return "NW"
                Case 326.25 To 348.75
                    Return "NNW"

                ' These are the same sixteen sectors for negative bearings; -11.25 matches the
                ' earlier "NNW" case, not "N".
                Case -180 To -168.75
                    Return "S"
                Case -168.75 To -146.25
                    Return "SSW"
                Case -146.25 To -123.75
                    Return "SW"
                Case -123.75 To -101.25
                    Return "WSW"
                Case -101.25 To -78.75
                    Return "W"
                Case -78.75 To -56.25
                    Return "WNW"
                Case -56.25 To -33.75
                    Return "NW"
                Case -33.75 To -11.25
                    Return "NNW"
                Case -11.25 To 0
                    Return "N"

                Case Else
                    Return "-"
            End Select
        End If
    End Function

    ''' <summary>
    ''' Gibt den aktuellen Winkel von Objekt 1 aus gegenüber Objekt nach Norden zurück.
    ''' </summary>
    Private Function GetAngle_Int(ByVal alaenge As Double, ByVal abreite As Double, ByVal zlaenge As Double, ByVal zbreite As Double) As Integer
        Dim deltalaenge As Double
        Dim deltapsi As Double
        Dim azimut As Double
        ' Axis-aligned pairs are answered directly, which keeps a zero denominator out of the Atan
        ' term. Identical points give 360 as a distinct result, unlike GetAngle, which returns 0.
        If alaenge = zlaenge And abreite = zbreite Then
            azimut = 360
        ElseIf alaenge = zlaenge And abreite < zbreite Then
            azimut = 0
        ElseIf alaenge < zlaenge And abreite = zbreite Then
            azimut = 90
        ElseIf alaenge = zlaenge And abreite > zbreite Then
            azimut = 180
        ElseIf alaenge > zlaenge And abreite = zbreite Then
            azimut = -90
        Else
            deltalaenge = zlaenge - alaenge
            ' This is the rhumb-line form: the difference of the laenge values divided by the
            ' difference of ln(tan(0.7853981625 + breite/2)) for the two points. Atan only yields
            ' -90..90 degrees, so the quadrant checks below extend the range.
            deltapsi = Math.Atan(deltalaenge / (Math.Log((Math.Tan(0.7853981625 + zbreite / 2))) - Math.Log((Math.Tan(0.7853981625 + abreite / 2)))))
            azimut = deltapsi * 180 / Math.PI
            'Je nach quadrant Winkel Korrigieren
            If azimut >= 0 And deltalaenge > 0 Then
                'I Quadrant
                azimut = azimut
            End If
            ' The first two quadrant checks leave the value unchanged; only the two checks below
            ' shift it by 180.
            If azimut < 0 And deltalaenge < 0 Then
                'II Quadrant
                azimut = azimut
            End If
            ' Example: deltalaenge -1 and a denominator of -1 give Atan(1) = 45°, which becomes 45
            ' - 180 = -135, pointing south-west.
            If azimut >= 0 And deltalaenge < 0 Then
                'III Quadrant
                azimut = azimut - 180
            End If
            ' Example: deltalaenge 1 and a denominator of -1 give -45°, which becomes 135,
            ' pointing south-east.
            If azimut < 0 And deltalaenge > 0 Then
                'IV Quadrant
                azimut = azimut + 180
            End If
        End If
        ' CInt rounds to the nearest integer and sends halves to the even number, so 44.5 becomes
        ' 44 and 45.5 becomes 46.
        Return CInt(azimut)
    End Function

    ''' <summary>
    ''' Gibt für einen Startpunkt (WGS84), eine Peilung und eine Länge den Zielpunkt (WGS84) zurück.
    ''' </summary>
    ''' <param name="xStart">X-Koordinate des Startpunktes</param>
    ''' <param name="yStart">Y-Koordinate des Startpunktes</param>
    ''' <param name="Angle">Peilung (0=Norden, 90=Osten, 180=Süden, 270=Westen)</param>
    ''' <param name="Length">Entfernung zum Zielpunkt in Metern</param>
    ''' <returns>Zielpunkt als Coordinate</returns>
    Function GetVectorPoint(xStart As Double, yStart As Double, Angle As Double, Length As Double) As NetTopologySuite.Geometries.Coordinate

        Dim xNew As Double
        Dim yNew As Double
        Dim xNewGK As Double
        Dim yNewGK As Double

        ' Negative bearings are shifted by one full turn: 180 + (180 - 90) turns -90 into 270, and
        ' -45 becomes 315.
        If Angle < 0 Then
            'Umrechnung des negativen Winkels (-90) in eine 360-Winkelangabe (270)
            Angle = 180 + (180 - (Angle * -1))
        End If
        ' Only bearings below -360 are still negative after the shift; for these the method
        ' returns Nothing.
        If Angle < 0 Then
            Return Nothing
        End If

        ' Subtracts 360 until the bearing is at most 360, e.g. 750 → 390 → 30. A bearing of
        ' exactly 360 is kept and handled like 0 below.
        Do
            If Angle > 360 Then
                Angle = Angle - 360
            End If
            If Angle <= 360 Then
                Exit Do
            End If
        Loop

        ' Exact cardinal bearings are set directly. Math.Abs makes the sign of Length irrelevant,
        ' so -100 and 100 move the same way; this also holds in the quadrant branches.
        Select Case Angle
            Case 0, 360
                xNewGK = 0
                yNewGK = Math.Abs(Length)
            Case 90
                xNewGK = Math.Abs(Length)
                yNewGK = 0
            Case 180
                xNewGK = 0
                yNewGK = Math.Abs(Length) * -1
            Case 270
                xNewGK = Math.Abs(Length) * -1
                yNewGK = 0

        End Select

        ' Each quadrant takes one component as Sin(angle within the quadrant) * Length and the
        ' other by Pythagoras, then applies that quadrant's signs. Example: 30° and 100 m give x =
        ' 50 and y = √(10000 − 2500) ≈ 86.6.
        If Angle > 0 And Angle < 90 Then
            Dim radian = Angle * Math.PI / 180
            xNewGK = Math.Sin(radian) * Length
            xNewGK = Math.Abs(xNewGK)
            yNewGK = Math.Sqrt((Length * Length - xNewGK * xNewGK))
            yNewGK = Math.Abs(yNewGK)
        ElseIf Angle > 90 And Angle < 180 Then
            ' The bearing is first reduced by 90 so that Sin yields the southward part. Example:
            ' 120° and 100 m give y = -50 and x ≈ 86.6.
            Angle = Angle - 90
            Dim radian = Angle * Math.PI / 180
            yNewGK = Math.Sin(radian) * Length
            yNewGK = Math.Abs(yNewGK) * -1
            xNewGK = Math.Sqrt((Length * Length - yNewGK * yNewGK))
            xNewGK = Math.Abs(xNewGK)
        ElseIf Angle > 180 And Angle < 270 Then
            ' South-west: after reducing by 180, Sin gives the westward part, and both components
            ' end up negative.
            Angle = Angle - 180
            Dim radian = Angle * Math.PI / 180
            xNewGK = Math.Sin(radian) * Length
            xNewGK = Math.Abs(xNewGK) * -1
            yNewGK = Math.Sqrt((Length * Length - xNewGK * xNewGK))
            yNewGK = Math.Abs(yNewGK) * -1
        ElseIf Angle > 270 And Angle < 360 Then
            ' North-west: after reducing by 270, Sin gives the northward part, and x is made
            ' negative.
            Angle = Angle - 270
            Dim radian = Angle * Math.PI / 180
            yNewGK = Math.Sin(radian) * Length
            yNewGK = Math.Abs(yNewGK)
            xNewGK = Math.Sqrt((Length * Length - yNewGK * yNewGK))
            xNewGK = Math.Abs(xNewGK) * -1

        End If

        xNew = xStart
        yNew = yStart

        ' The start point is converted to GK so the metre offsets can be added directly and the
        ' sum converted back. A False from either conversion makes the method return Nothing.
        If (Proj.ProjectPointWGS84ToGK(xNew, yNew) = False) Then
            Return Nothing
        End If

        xNew = xNew + xNewGK
        yNew = yNew + yNewGK

        If (Proj.ProjectPointGKToWGS84(xNew, yNew) = False) Then
            Return Nothing
        End If

        Return New NetTopologySuite.Geometries.Coordinate(xNew, yNew)

    End Function


    ''' <summary>
    ''' Gibt den Richtungswinkel (Winkel zum Nordpol) in Grad für 2 Punkte zurück
    ''' </summary>
    ''' <param name="xStart">X-Koordinate des 1.Punktes (WGS84)</param>
    ''' <param name="yStart">Y-Koordinate des 1.Punktes (WGS84)</param>
    ''' <param name="xEnde">X-Koordinate des 2.Punktes (WGS84)</param>
    ''' <param name="yEnde">Y-Koordinate des 2.Punktes (WGS84)</param>
    ''' <returns>Richtungswinkel in Grad</returns>
    Function GetAngle(xStart As Double, yStart As Double, xEnde As Double, yEnde As Double) As Double

        ' Coordinates are compared after rounding to 5 decimals, so points that differ only beyond
        ' that count as aligned on an axis. Identical points return 0 here.
        If Math.Round(xStart, 5) = Math.Round(xEnde, 5) And Math.Round(yStart, 5) = Math.Round(yEnde, 5) Then
            'Punkte sind identisch
            Return 0
        ElseIf Math.Round(xStart, 5) = Math.Round(xEnde, 5) And Math.Round(yStart, 5) < Math.Round(yEnde, 5) Then
            Return 0
        ElseIf Math.Round(xStart, 5) < Math.Round(xEnde, 5) And Math.Round(yStart, 5) = Math.Round(yEnde, 5) Then
            Return 90
        ElseIf Math.Round(xStart, 5) = Math.Round(xEnde, 5) And Math.Round(yStart, 5) > Math.Round(yEnde, 5) Then
            Return 180
        ElseIf Math.Round(xStart, 5) > Math.Round(xEnde, 5) And Math.Round(yStart, 5) = Math.Round(yEnde, 5) Then
            Return -90
        Else
            Dim Angle As Double
            ' Oblique cases use clsGeoCoordinate.CourseAngle on two points built by the shared
            ' Factory. The quadrant checks below then use the unrounded coordinates.
            Angle = clsGeoCoordinate.CourseAngle(Me.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(xStart, yStart)), Me.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(xEnde, yEnde)))
            ' The result is adjusted by where the end point lies: north-west negates the angle,
            ' south-west subtracts 360, and south-east takes 360 minus the angle. North-east keeps
            ' CourseAngle's value.
            If xEnde < xStart And yEnde > yStart Then
                Angle = Angle * -1
            End If
            If xEnde < xStart And yEnde < yStart Then
                Angle = Angle - 360
            End If
            If xEnde > xStart And yEnde < yStart Then
                Angle = 360 - Angle
            End If
            Return Angle
        End If

    End Function

    ''' <summary>
    ''' Puffert eine Geometry
    ''' </summary>
    ''' <param name="oGeometry">Zu puffernde Geometry</param>
    ''' <param name="EPSG">EPSG-Code der Ausgangsdaten</param>
    ''' <param name="Buffer">Entfernung in Metern</param>
    Public Function BufferGeometry(ByRef oGeometry As NetTopologySuite.Geometries.Geometry, EPSG As Integer, Buffer As Double) As Boolean

        ' 6933 is the fallback EPSG code used whenever GetEPSGForAreaCalculation returns 0.
        Dim Zone As Integer = 6933
        Dim startX As Double
        Dim startY As Double

        ' The metric system is chosen from a single reference point: the point itself for point
        ' geometries, otherwise the centroid in the input EPSG.
        If oGeometry.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.Point Then
            startX = oGeometry.Coordinates(0).X
            startY = oGeometry.Coordinates(0).Y
        Else
            startX = oGeometry.Centroid.X
            startY = oGeometry.Centroid.Y
        End If


        ' GetEPSGForAreaCalculation is given EPSG 4326 coordinates, so the reference point is
        ' converted first when the input uses another system.
        If EPSG <> 4326 Then
            Proj.ProjectPoint(startX, startY, EPSG, 4326)
        End If
        Zone = Me.CoordSys.GetEPSGForAreaCalculation(startX, startY)

        If Zone = 0 Then
            Zone = 6933
        End If

        ' Buffer is a distance in metres, so the geometry is buffered in the metric system and
        ' then projected back to EPSG. oGeometry is ByRef and ends up replaced by the buffered
        ' result.
        If Proj.ProjectGeometry(oGeometry, EPSG, Zone) = False Then
            Return False
        End If

        ' Example: a point buffered by 10 becomes a polygon approximating a circle of 10 m radius.
        oGeometry = oGeometry.Buffer(Buffer)

        If Proj.ProjectGeometry(oGeometry, Zone, EPSG) = False Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Ermittelt den größtmöglichen Abstand zum Mittelpunkt des Objektes (für Punkte ist dies 0 (der Mittelpunkt wird als Punkt angenommen), für Linien die halbe Länge und für Flächen die Entfernung zum am weitesten entfernten Eckpunkt).
    ''' </summary>
    ''' <param name="oGeometry">Zu prüfende Geometry</param>
    ''' <param name="EPSG">EPSG-Code der Geometry</param>
    ''' <returns>Maximaler Abstand zum Mittelpunkt</returns>
    Public Function GetMaxDistanceToCenter(oGeometry As NetTopologySuite.Geometries.Geometry, EPSG As Integer) As Double

        Dim MaxDistance As Double = 0
        Dim Distance As Double = 0
        Dim Zone As Integer = 6933
        Dim MittelPunkt As NetTopologySuite.Geometries.Coordinate
        Dim geom As NetTopologySuite.Geometries.Geometry

        ' Nothing, points and any type other than polygons, multipolygons, linestrings and
        ' multilinestrings give 0.
        If oGeometry Is Nothing Then
            Return 0
        End If
        Select Case oGeometry.OgcGeometryType
            Case NetTopologySuite.Geometries.OgcGeometryType.Polygon, NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon

            Case NetTopologySuite.Geometries.OgcGeometryType.MultiLineString, NetTopologySuite.Geometries.OgcGeometryType.LineString

            Case Else
                Return 0
        End Select

        Dim CenterX As Double = oGeometry.Centroid.X
        Dim CenterY As Double = oGeometry.Centroid.Y
        If EPSG <> 4326 Then
            Proj.ProjectPoint(CenterX, CenterY, EPSG, 4326)
        End If
        Zone = Me.CoordSys.GetEPSGForAreaCalculation(CenterX, CenterY)
        If Zone = 0 Then
            Zone = 6933
        End If

        ' The projection is applied to a copy, so the caller's geometry keeps its original
        ' coordinates.
        geom = oGeometry.Copy

        If EPSG <> Zone Then
            Proj.ProjectGeometry(geom, EPSG, Zone)
        End If

        Select Case oGeometry.OgcGeometryType
            Case NetTopologySuite.Geometries.OgcGeometryType.Polygon, NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon

                ' For areas, the result is the largest distance from GetCenterPoint to any vertex,
                ' hole vertices included. Positions between vertices are not checked.
                MittelPunkt = GetCenterPoint(geom)
                For Each Point As NetTopologySuite.Geometries.Coordinate In geom.Coordinates
                    Distance = MittelPunkt.Distance(Point)
                    If Distance > MaxDistance Then
                        MaxDistance = Distance
                    End If
                Next

            Case NetTopologySuite.Geometries.OgcGeometryType.MultiLineString, NetTopologySuite.Geometries.OgcGeometryType.LineString
                ' For lines, half of the total projected length is used, e.g. 1000 m gives 500, no
                ' matter where the center lies.
                MaxDistance = geom.Length / 2

        End Select

        Return MaxDistance

    End Function

    ''' <summary>
    ''' Berechnet für eine Geometry die Länge oder Fläche nach dem Koordinatensystem mit dem angegebenen EPSG-Code
    ''' </summary>
    ''' <param name="oGeometry">Zu berechnende Geometry</param>
    ''' <param name="EPSG">EPSG-Code der Geometry</param>
    ''' <param name="Area">Fläche in m² (nur bei Flächen berechnet)</param>
    ''' <param name="Length">Länge in m (nur bei Linien und Flächen berechnet)</param>
    Public Function GetAreaAndLength(oGeometry As NetTopologySuite.Geometries.Geometry, EPSG As Integer, ByRef Area As Double, ByRef Length As Double) As Boolean

        Dim LengthTemp As Double = 0
        Dim AreaTemp As Double = 0
        Dim Center As NetTopologySuite.Geometries.Coordinate
        Dim Zone As Integer
        Dim GeoTemp As NetTopologySuite.Geometries.Geometry = Nothing

        Try
            ' Multi-geometries recurse into each part and sum the results. A part whose call fails
            ' sets its temporaries to 0 and adds nothing, and the outer call still returns True.
            ' Example: parts of 100 m² and 50 m² give an Area of 150.
            Select Case oGeometry.OgcGeometryType
                Case NetTopologySuite.Geometries.OgcGeometryType.MultiLineString, NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                    Area = 0
                    Length = 0
                    For cnt = 0 To oGeometry.NumGeometries - 1
                        GetAreaAndLength(oGeometry.GetGeometryN(cnt), EPSG, AreaTemp, LengthTemp)
                        Length = Length + LengthTemp
                        Area = Area + AreaTemp
                    Next
                Case NetTopologySuite.Geometries.OgcGeometryType.LineString
                    Area = 0
                    ' For the listed geographic EPSG codes, the geometry is rebuilt through the
                    ' Factory, projected into the system chosen from its center, and measured
                    ' there in metres. Any other EPSG is measured directly in its own units.
                    Select Case EPSG
                        Case 4178, 4258, 4314, 4326
                            GeoTemp = Me.Factory.CreateGeometry(oGeometry)
                            Center = GetCenterPoint(GeoTemp)
                            Zone = Me.CoordSys.GetEPSGForAreaCalculation(Center.X, Center.Y)
                            If Zone = 0 Then
                                Zone = 6933
                            End If
                            Proj.ProjectGeometry(GeoTemp, EPSG, Zone)
                            Length = GeoTemp.Length
                        Case Else
                            Length = oGeometry.Length
                    End Select
                Case NetTopologySuite.Geometries.OgcGeometryType.Polygon
                    Select Case EPSG
                        Case 4178, 4258, 4314, 4326
                            GeoTemp = Me.Factory.CreateGeometry(oGeometry)
                            Center = GetCenterPoint(GeoTemp)
                            Zone = Me.CoordSys.GetEPSGForAreaCalculation(Center.X, Center.Y)
                            If Zone = 0 Then
                                Zone = 6933
                            End If
                            Proj.ProjectGeometry(GeoTemp, EPSG, Zone)
                            ' For a polygon, Length is the perimeter of all its rings, outer shell
                            ' and holes together.
                            Length = GeoTemp.Length
                            Area = GeoTemp.Area
                        Case Else
                            Length = oGeometry.Length
                            Area = oGeometry.Area
                    End Select
                ' Points, multipoints and geometry collections report 0 for both values but still
                ' return True.
                Case Else
                    Area = 0
                    Length = 0
            End Select
            Return True
        Catch ex As Exception
            ' Any exception resets both outputs to 0 and returns False, including an exception
            ' from a Nothing geometry.
            Area = 0
            Length = 0
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Geocodiert einen Suchstring und gibt die X und Y-Koordinate zurück
    ''' </summary>
    ''' <param name="PointText">Zu suchender Text</param>
    ''' <param name="X">Gefundene X-Koordinate</param>
    ''' <param name="Y">Gefundene Y-Koordinate</param>
    ''' <returns>True, wenn ein Punkt gefunden wurde, sonst False</returns>
    Public Function GeocodePoint_Ex(PointText As String, ByRef X As Double, ByRef Y As Double) As Boolean

        Try

            ' A missing result and an exception from GetGeocodePoint both end with X = Y = 0 and
            ' False. Because 0/0 is also a valid coordinate, the Boolean is the only reliable
            ' signal.
            Dim Punkt As NetTopologySuite.Geometries.Coordinate = GetGeocodePoint(PointText)
            If Punkt Is Nothing Then
                X = 0
                Y = 0
                Return False
            End If
            X = Punkt.X
            Y = Punkt.Y
            Return True

        Catch ex As Exception
            X = 0
            Y = 0
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Löscht eine ShapeFile mit allen zugehörigen Dateien
    ''' </summary>
    ''' <param name="ShapeFilePath">Pfad zur ShapeFile</param>
    Public Function DeleteShapeFile_Ex(ShapeFilePath As String) As Boolean

        Return Me.DeleteShapeFile(ShapeFilePath)

    End Function


    ''' <summary>
    ''' Gibt für eine Minutenzahl die Zahl in Dezimalgrad zurück
    ''' </summary>
    ''' <param name="Minuten">Wert in Minuten</param>
    ''' <returns>Wert in Dezimalgrad</returns>
    Public Function MinuteToDezimal(Minuten As Double) As Double

        ' Example: 30 minutes give 0.5 degrees.
        Return Minuten / 60

    End Function

    ''' <summary>
    ''' Gibt für einen Dezimalgradwert die Winkelangaben in Grad, Minuten, Sekunden und Millisekunden zurück
    ''' </summary>
    ''' <param name="Dezimalgrad">Winkel in Dezimalgrad</param>
    ''' <param name="Grad">In diese Variable wird der Gradanteil eingetragen</param>
    ''' <param name="Minute">In diese Variable wird der Minutenanteil eingetragen</param>
    ''' <param name="Sekunde">In diese Variable wird der Sekundenanteil eingetragen</param>
    ''' <param name="Millisekunde">In diese Variable wird der Millisekundenanteil eingetragen</param>
    ''' <returns>True, wenn keine Fehler aufgetreten sind, sonst False</returns>
    Public Function Dezimalgrad2Grad_ex(Dezimalgrad As Double, ByRef Grad As Int32, ByRef Minute As Int32, ByRef Sekunde As Int32, ByRef Millisekunde As Decimal) As Boolean

        Return Me.Dezimalgrad2Grad(Dezimalgrad, Grad, Minute, Sekunde, Millisekunde)

    End Function
    ''' <summary>
    ''' Gibt für einen Winkel in Grad/Minuten/Sekunden etc. die Zahl in Dezimalgrad zurück
    ''' </summary>
    ''' <param name="Grad">Winkelwert in Grad</param>
    ''' <param name="Minute">Winkelwert in Minuten</param>
    ''' <param name="Sekunde">Winkelwert in Sekunden</param>
    ''' <param name="Millisekunde">Winkelwert in Millisekunden</param>
    ''' <returns>Winkel in Dezimalgrad</returns>
    Public Function Grad2Dezimalgrad_Ex(Grad As Integer, Optional Minute As Double = 0, Optional Sekunde As Double = 0, Optional Millisekunde As Double = 0) As Double
        Return Me.Grad2Dezimalgrad(Grad, Minute, Sekunde, Millisekunde)

    End Function

    ''' <summary>
    ''' Gibt für einen Winkel in Gradform ('(w)w°(w)w'(w)w,(w)ww'') die Zahl in Dezimalgrad zurück
    ''' </summary>
    ''' <param name="GradString">Winkelwert als String</param>
    ''' <returns>Winkel in Dezimalgrad</returns>
    Public Function GradString2Dezimalgrad_Ex(GradString As String) As Double

        Return Me.GradString2Dezimalgrad(GradString)

    End Function

    ''' <summary>
    ''' Geocodiert einen Suchstring und gibt den gefundenen Punkt (WGS84) zurück
    ''' </summary>
    ''' <param name="PointText">Zu suchender Text</param>
    ''' <returns>Gefundener Punkt, sonst Nothing</returns>
    Public Shared Function GetGeocodePoint(PointText As String) As NetTopologySuite.Geometries.Coordinate

        ' The lookup goes through the GMap.NET Google provider. Status is filled by the call but
        ' not inspected here.
        Dim Provider As GoogleMapProvider = GoogleMapProvider.Instance
        Dim Punkt As PointLatLng
        Dim Status As GeoCoderStatusCode = GeoCoderStatusCode.OK

        ' .Value on the returned nullable throws when the provider gives no point; GeocodePoint_Ex
        ' turns that exception into False.
        Punkt = Provider.GetPoint(PointText, Status).Value
        If Punkt.IsEmpty = False Then
            ' Coordinates are stored with X = longitude and Y = latitude, matching the WGS84 x/y
            ' order used elsewhere in this class.
            Return New NetTopologySuite.Geometries.Coordinate(Punkt.Lng, Punkt.Lat)
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Gibt ein FeatureSet mit den Features zurück, die dem Filterausdruck entsprechen
    ''' </summary>
    Public Shared Function GetQueryFeatureSet(FeatureSet As FeatureSet, Query As String) As FeatureSet

        ' Only the column schema is recreated; matching features are then added in the order
        ' DataTable.Select returns their rows.
        Dim NewFeatureSet As New FeatureSet(FeatureSet.FeatureType)
        Dim FeatureRows As System.Data.DataRow()
        Dim RowIndex As Integer

        For ColumnCnt As Integer = 0 To FeatureSet.DataTable.Columns.Count - 1
            NewFeatureSet.DataTable.Columns.Add(FeatureSet.DataTable.Columns(ColumnCnt).ColumnName, FeatureSet.DataTable.Columns(ColumnCnt).DataType)
        Next

        ' Query uses DataTable filter-expression syntax, and a blank query selects every row. An
        ' invalid expression throws out of this method.
        FeatureRows = FeatureSet.DataTable.Select(Query.Trim)
        If FeatureRows.Length > 0 Then
            For Each Row As System.Data.DataRow In FeatureRows
                ' Finding the feature relies on a row's index in DataTable matching that feature's
                ' position in Features.
                RowIndex = FeatureSet.DataTable.Rows.IndexOf(Row)
                NewFeatureSet.Features.Add(FeatureSet.Features.Item(RowIndex))
            Next
        End If

        Return NewFeatureSet

    End Function

    Public Shared Function GetShapeFileFeatures(ShapeFilePath As String, FieldName As String, FieldValue As String) As List(Of Feature)

        Dim oReturn As New List(Of Feature)
        Dim oFeatures As System.Data.DataRow()
        Dim oIndex As Integer

        ' Nothing means the file is missing or has no rows, whereas an empty list means rows exist
        ' but none match; callers must tell these apart.
        If File.Exists(ShapeFilePath) = False Then
            Return Nothing
        End If

        Dim oFeatureSet As Shapefile = Shapefile.OpenFile(ShapeFilePath)
        If oFeatureSet.NumRows = 0 Then
            Return Nothing
        End If

        ' Single quotes in FieldValue are doubled for the filter expression, so a'b becomes
        ' 'a''b'. FieldName is inserted unquoted, and matching is exact string equality.
        oFeatures = oFeatureSet.DataTable.Select(FieldName & "='" & Replace(FieldValue, "'", "''") & "'")
        If oFeatures.Length > 0 Then
            For Each Row As System.Data.DataRow In oFeatures
                ' Uses the same row-index-to-feature mapping as GetQueryFeatureSet.
                oIndex = oFeatureSet.DataTable.Rows.IndexOf(Row)
                oReturn.Add(oFeatureSet.Features.Item(oIndex))
            Next
        End If

        Return oReturn

    End Function

    ''' <summary>
    ''' Gibt eine Kopie einer Geometrie zurück
    ''' </summary>
    ''' <param name="Geometry">Zu kopierende Geometrie</param>
    ''' <returns>Kopierte Geometrie</returns>
    Function CopyGeometrie(Geometry As NetTopologySuite.Geometries.Geometry) As NetTopologySuite.Geometries.Geometry

        Return Me.Factory.CreateGeometry(Geometry)

    End Function

    ''' <summary>
    ''' Gibt eine Kopie eines FeatureSets zurück
    ''' </summary>
    ''' <param name="SourceFeatureSet">Source-FeatureSet</param>
    ''' <returns>Kopiertes FeatureSet</returns>
    Function CopyFeatureSet(SourceFeatureSet As FeatureSet) As FeatureSet

        Dim NewFeatureSet As New FeatureSet(SourceFeatureSet.FeatureType)
        ' Schema, CoordinateType, geometries and attribute values are transferred. Attributes are
        ' copied by column index, which works because the loop below adds the columns in the
        ' source order.
        NewFeatureSet.CoordinateType = SourceFeatureSet.CoordinateType
        Dim NewGeometry As NetTopologySuite.Geometries.Geometry
        Dim NewFeature As IFeature
        For ColumnIndex = 0 To SourceFeatureSet.DataTable.Columns.Count - 1
            NewFeatureSet.DataTable.Columns.Add(SourceFeatureSet.DataTable.Columns(ColumnIndex).ColumnName, SourceFeatureSet.DataTable.Columns(ColumnIndex).DataType)
        Next

        For FeatureIndex As Integer = 0 To SourceFeatureSet.Features.Count - 1
            ' Each geometry goes through Factory.CreateGeometry before AddFeature, and that call
            ' supplies the DataRow filled in below.
            NewGeometry = Me.Factory.CreateGeometry(SourceFeatureSet.Features(FeatureIndex).Geometry)
            NewFeature = NewFeatureSet.AddFeature(NewGeometry)
            With NewFeature
                For ColumnIndex = 0 To SourceFeatureSet.DataTable.Columns.Count - 1
                    .DataRow.Item(ColumnIndex) = SourceFeatureSet.Features(FeatureIndex).DataRow.Item(ColumnIndex)

                Next
            End With
        Next

        Return NewFeatureSet

    End Function

    'Verschiebt eine Shape-Datei mit allen zugehörigen Dateien
    Public Shared Function MoveShapeFile(SourceFilePath As String, TargetFilePath As String) As Boolean

        ' A blank source or target path is treated as nothing to do and reported as success.
        If SourceFilePath.Trim = "" Then
            Return True
        End If
        If TargetFilePath.Trim = "" Then
            Return True
        End If

        ' Each file of the shapefile is moved only if it exists, renamed to the target's directory
        ' and base name; the target's own extension is ignored. Example: src\x.shp moved to
        ' dst\y.tmp produces dst\y.dbf, dst\y.shp and so on.
        If File.Exists(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".dbf") Then
            ' File.Move throws if the destination already exists. That exception is not caught
            ' here, and any files moved before it stay at the target.
            File.Move(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".dbf", Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".dbf")
            If File.Exists(Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".dbf") = False Then
                Return False
            End If
        End If

        If File.Exists(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".shx") Then
            File.Move(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".shx", Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".shx")
            If File.Exists(Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".shx") = False Then
                Return False
            End If
        End If

        If File.Exists(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".prj") Then
            File.Move(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".prj", Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".prj")
            If File.Exists(Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".prj") = False Then
                Return False
            End If
        End If

        If File.Exists(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".sbn") Then
            File.Move(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".sbn", Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".sbn")
            If File.Exists(Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".sbn") = False Then
                Return False
            End If
        End If

        If File.Exists(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".sbx") Then
            File.Move(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".sbx", Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".sbx")
            If File.Exists(Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".sbx") = False Then
                Return False
            End If
        End If

        ' The .shp is moved after its companion files. A False at any step returns at once, and
        ' earlier files are not moved back.
        If File.Exists(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".shp") Then
            File.Move(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".shp", Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".shp")
            If File.Exists(Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".shp") = False Then
                Return False
            End If
        End If

        If File.Exists(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".shp.xml") Then
            File.Move(Path.GetDirectoryName(SourceFilePath) & "\" & Path.GetFileNameWithoutExtension(SourceFilePath) & ".shp.xml", Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".shp.xml")
            If File.Exists(Path.GetDirectoryName(TargetFilePath) & "\" & Path.GetFileNameWithoutExtension(TargetFilePath) & ".shp.xml") = False Then
                Return False
            End If
        End If

        ' True is also returned when none of the files existed at the source.
        Return True

    End Function

End Class
