' Collects geometry and location helpers: building DotSpatial attribute-field definitions, finding
' a representative center point for NetTopologySuite geometries, reading the Windows location
' sensor, converting between coordinates and what3words, mapcode and Plus Codes, and measuring
' distances on the WGS84 ellipsoid. GetCenterPoint dispatches by geometry type to the private
' center helpers. Those helpers call each other: polygon and multipolygon repair can hand off to
' one another, and lines use GetPointInLineByLength. Points not on the shape go to
' GetClosestPoint, and test points are built with Factory. The web lookups all follow one pattern:
' build a URL with latitude before longitude, apply the optional proxy, wait up to 60 seconds,
' read the UTF-8 body and pull values out by plain text search, returning an empty result when the
' request throws.
Partial Public Class clsFunctions

    ''' <summary>
    ''' Builds a DotSpatial attribute-field definition, using type-specific defaults wherever
    ''' FieldLength or FieldPrecision is left at 0. Because both parameters are Byte, neither can
    ''' exceed 255. Returns Nothing for a blank name or for an enum value that no case handles.
    ''' </summary>
    Public Function GetShapeField(FieldName As String, FieldType As eShapeFieldType, Optional FieldLength As Byte = 0, Optional FieldPrecision As Byte = 0) As DotSpatial.Data.Field
        ' A name made only of spaces counts as blank once trimmed.
        If FieldName.Trim = "" Then
            Return Nothing
        Else
            Dim oField As DotSpatial.Data.Field
            Select Case FieldType
                Case eShapeFieldType.DoubleField
                    oField = New DotSpatial.Data.Field(FieldName, DotSpatial.Data.FieldDataType.[Double])
                    oField.AllowDBNull = True
                    If FieldPrecision > 0 Then
                        oField.DecimalCount = FieldPrecision
                    Else
                        ' Example: GetShapeField("AREA", eShapeFieldType.DoubleField) yields a
                        ' nullable double field 20 wide with 6 decimals.
                        oField.DecimalCount = 6
                    End If
                    If FieldLength > 0 Then
                        oField.Length = FieldLength
                    Else
                        oField.Length = 20
                    End If
                    Return oField
                Case eShapeFieldType.IntegerField
                    oField = New DotSpatial.Data.Field(FieldName, DotSpatial.Data.FieldDataType.[Integer])
                    oField.AllowDBNull = True
                    ' Integer fields always get zero decimals, and any FieldPrecision passed in is
                    ' ignored.
                    oField.DecimalCount = 0
                    If FieldLength > 0 Then
                        oField.Length = FieldLength
                    Else
                        oField.Length = 20
                    End If
                    Return oField
                Case eShapeFieldType.StringField
                    oField = New DotSpatial.Data.Field(FieldName, DotSpatial.Data.FieldDataType.[String])
                    oField.AllowDBNull = True
                    If FieldLength > 0 Then
                        oField.Length = FieldLength
                        oField.MaxLength = FieldLength
                    Else
                        ' 254 is the widest character field a dBase attribute table allows. Length
                        ' and MaxLength are kept equal in both branches.
                        oField.Length = 254
                        oField.MaxLength = 254
                    End If
                    Return oField
            End Select
            ' Reached only when FieldType matches none of the three handled cases.
            Return Nothing
        End If
    End Function

#Region "Kalkulaionsfunktionen"

    ''' <summary>
    ''' Berechnet bei einer gegebenen Linie einen Punkt anhand der Längen-Angabe.
    ''' </summary>
    ''' <param name="PointStart">Startpunkt der Linie.</param>
    ''' <param name="PointEnd">Endpunkt der Linie.</param>
    ''' <param name="LineLength">Linienlänge.</param>
    ''' <param name="PointLength">Länge bis zum Zielpunkt.</param>
    ''' <returns>Punkt-Koordinate</returns>
    Private Function GetPointInLineByLength(PointStart As NetTopologySuite.Geometries.Coordinate, PointEnd As NetTopologySuite.Geometries.Coordinate, LineLength As Double, PointLength As Double) As NetTopologySuite.Geometries.Coordinate
        ' Finds the point PointLength along the straight segment from PointStart. The endpoints
        ' are ordered so that A has the smaller X, the distance is re-measured from A, and that
        ' distance is split into an x offset (distance times cosine) and a y offset (Pythagoras).
        ' LineLength must be the segment's length and must not be zero.
        Dim m As Double
        Dim xA As Double
        Dim xB As Double
        Dim yA As Double
        Dim yB As Double
        Dim w As Double
        Dim vx As Double
        Dim vy As Double

        ' When both X values are equal the Else branch runs, so the distance is measured from
        ' PointEnd. On a vertical segment m becomes 0 and the whole distance becomes the y offset.
        If PointStart.X < PointEnd.X Then
            xA = PointStart.X
            yA = PointStart.Y
            xB = PointEnd.X
            yB = PointEnd.Y
            w = PointLength
        Else
            xB = PointStart.X
            yB = PointStart.Y
            xA = PointEnd.X
            yA = PointEnd.Y
            ' A is now the end point, so the distance from A is the rest of the line. Example:
            ' start (3,4), end (0,0), LineLength 5, PointLength 1 gives w = 4 from (0,0).
            w = LineLength - PointLength
        End If

        m = xB - xA
        ' vx is the cosine of the segment's angle to the x axis, which is why both the x and y
        ' offsets can be derived from w alone.
        vx = m / LineLength
        m = vx * w
        ' Abs keeps tiny negative rounding results, possible when the segment is nearly
        ' horizontal, from producing NaN in Sqrt.
        w = w * w - m * m
        w = System.Math.Sqrt(System.Math.Abs(w))

        ' The y offset has no sign of its own, so it follows the segment's direction from A to B.
        If yB < yA Then
            vy = yA - w
        Else
            vy = yA + w
        End If

        ' Trace for (0,0)-(3,4), length 5, distance 2.5: m = 0.6·2.5 = 1.5, y offset =
        ' √(6.25−2.25) = 2, giving (1.5,2). The reversed example above gives (2.4,3.2), which lies
        ' 1 from (3,4).
        Return New NetTopologySuite.Geometries.Coordinate(xA + m, vy)
    End Function

    ''' <summary>
    ''' Ermittelt das Zentrum in einer Polygon-Geometrie und gibt den entsprechenden Punkt zurück.
    ''' </summary>
    ''' <param name="Polygon">Polygon, dessen Zentrumspunkt zu ermitteln ist.</param>
    ''' <returns>Punkt-Koordinaten.</returns>
    Private Function GetCenterFromPolygon(Polygon As NetTopologySuite.Geometries.Polygon) As NetTopologySuite.Geometries.Coordinate
        ' A missing polygon yields (0,0) rather than Nothing, so callers always receive a
        ' coordinate.
        If Polygon Is Nothing Then
            Return New NetTopologySuite.Geometries.Coordinate(0, 0)
        End If

        If Not Polygon.IsValid Then
            ' Buffer(0) rebuilds an invalid polygon. If the repair splits it into several parts,
            ' the multipolygon routine takes over, and that routine calls back here for each
            ' single part.
            Dim oGeom As NetTopologySuite.Geometries.Geometry = Polygon.Buffer(0)
            If TypeOf (oGeom) Is NetTopologySuite.Geometries.MultiPolygon Then Return GetCenterFromMultiPolygon(DirectCast(DirectCast(oGeom, Object), NetTopologySuite.Geometries.MultiPolygon))
            Polygon = DirectCast(DirectCast(oGeom, Object), NetTopologySuite.Geometries.Polygon)
        End If

        ' When the envelope has collapsed to a single point, that point is returned directly,
        ' which avoids a centroid and containment test on a shape with no area.
        If Polygon.Envelope.EnvelopeInternal.MinX = Polygon.Envelope.EnvelopeInternal.MaxX And Polygon.Envelope.EnvelopeInternal.MinY = Polygon.Envelope.EnvelopeInternal.MaxY Then
            Return New NetTopologySuite.Geometries.Coordinate(Polygon.Envelope.EnvelopeInternal.MinX, Polygon.Envelope.EnvelopeInternal.MaxY)
        End If

        ' The library centroid is used when it lies inside the polygon. For concave shapes such as
        ' an L or a U it can fall outside, which triggers the manual calculation below.
        If Polygon.Contains(Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(Polygon.Centroid.X, Polygon.Centroid.Y))) Then
            Return New NetTopologySuite.Geometries.Coordinate(Polygon.Centroid.X, Polygon.Centroid.Y)
        Else
            Dim xLen As Double = 0
            Dim Flaeche As Double = 0
            Dim xSchwerpunkt As Double = 0
            Dim ySchwerpunkt As Double = 0
            Dim i As Integer
            Dim vx As Double
            Dim ax As Double
            Dim vy As Double
            Dim ay As Double
            Dim SchwerpunktWGS As NetTopologySuite.Geometries.Coordinate

            ' Shoelace loop over the exterior ring only, so holes are ignored. The ring repeats
            ' its first vertex at the end, so stopping at Length−2 visits each edge exactly once.
            ' Example with the unit square: the cross products sum to 2, giving an area of 1, and
            ' xLen sums to 3, so x = 3/(6·1) = 0.5.
            For i = 0 To Polygon.ExteriorRing.Coordinates.Length - 2
                vx = Polygon.ExteriorRing.Coordinates(i).X
                ax = Polygon.ExteriorRing.Coordinates(i + 1).X
                vy = Polygon.ExteriorRing.Coordinates(i).Y
                ay = Polygon.ExteriorRing.Coordinates(i + 1).Y

                'Flächengewichteter x,y-Schwerpunkt
                Flaeche = Flaeche + (vx * ay - ax * vy)
                ' xLen and ySchwerpunkt accumulate the first moments. ySchwerpunkt serves as the y
                ' accumulator until it is divided below.
                xLen = xLen + (vx + ax) * (vx * ay - ax * vy)
                ySchwerpunkt = ySchwerpunkt + (vy + ay) * (vx * ay - ax * vy)
            Next

            ' The area is signed and negative for clockwise rings. Dividing the moments by 6·area
            ' cancels that sign, so both orientations give the same center.
            Flaeche = 0.5 * Flaeche
            ' A zero area, such as a ring whose points all lie on one line, would divide by zero,
            ' so the library centroid is returned instead.
            If Not Flaeche = 0 Then
                xSchwerpunkt = (1 / (6 * Flaeche)) * xLen
                ySchwerpunkt = (1 / (6 * Flaeche)) * ySchwerpunkt
                SchwerpunktWGS = New NetTopologySuite.Geometries.Coordinate(xSchwerpunkt, ySchwerpunkt)
                If Polygon.Contains(Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(xSchwerpunkt, ySchwerpunkt))) Then
                    Return SchwerpunktWGS
                Else
                    ' A center that still lies outside the polygon is replaced by the result of
                    ' GetClosestPoint.
                    Return GetClosestPoint(Polygon, New NetTopologySuite.Geometries.Coordinate(xSchwerpunkt, ySchwerpunkt))
                End If
            Else
                Return New NetTopologySuite.Geometries.Coordinate(Polygon.Centroid.X, Polygon.Centroid.Y)
            End If
        End If
    End Function

    ''' <summary>
    ''' Ermittelt das Zentrum in einer Multipolygon-Geometrie und gibt den entsprechenden Punkt zurück.
    ''' </summary>
    ''' <param name="MultiPolygon">MultiPolygon, dessen Zentrumspunkt zu ermitteln ist.</param>
    ''' <returns>Punkt-Koordinaten.</returns>
    Private Function GetCenterFromMultiPolygon(MultiPolygon As NetTopologySuite.Geometries.MultiPolygon) As NetTopologySuite.Geometries.Coordinate
        ' Averages the center points of the parts without weighting them by area, so a small
        ' island pulls the result as hard as a large part. Example: part centers (0,0) and (10,0)
        ' average to (5,0). That point may fall in the gap between the parts, in which case
        ' GetClosestPoint supplies the result.
        Dim SchwerpunktPolygon As NetTopologySuite.Geometries.Coordinate
        Dim xCount As Integer = 0
        Dim ySumme As Double = 0
        Dim xSumme As Double = 0

        If MultiPolygon Is Nothing Then
            Return New NetTopologySuite.Geometries.Coordinate(0, 0)
        End If

        If Not MultiPolygon.IsValid Then
            ' Repair can merge the parts into a single polygon, which is then handled by the
            ' polygon routine.
            Dim oGeom As NetTopologySuite.Geometries.Geometry = MultiPolygon.Buffer(0)
            If TypeOf (oGeom) Is NetTopologySuite.Geometries.Polygon Then Return GetCenterFromPolygon(DirectCast(DirectCast(oGeom, Object), NetTopologySuite.Geometries.Polygon))
            MultiPolygon = DirectCast(DirectCast(oGeom, Object), NetTopologySuite.Geometries.MultiPolygon)
        End If

        For i = 0 To MultiPolygon.Count - 1
            ' Each part goes through GetCenterFromPolygon, so each part contributes its own
            ' repaired, inside-or-snapped center.
            SchwerpunktPolygon = GetCenterFromPolygon(DirectCast(MultiPolygon.Item(i), NetTopologySuite.Geometries.Polygon))
            xSumme = xSumme + SchwerpunktPolygon.X
            ySumme = ySumme + SchwerpunktPolygon.Y
            xCount = xCount + 1
        Next

        ' Only a multipolygon with no parts reaches this branch.
        If xCount = 0 Then
            Return New NetTopologySuite.Geometries.Coordinate(MultiPolygon.Centroid.X, MultiPolygon.Centroid.Y)
        Else
            xSumme = xSumme / xCount
            ySumme = ySumme / xCount

            SchwerpunktPolygon = New NetTopologySuite.Geometries.Coordinate(xSumme, ySumme)
            Dim bIsWithin As Boolean
            ' An exception from Contains is swallowed. bIsWithin then keeps its default of False
            ' and the closest-point path is taken.
            Try
                bIsWithin = MultiPolygon.Contains(Factory.CreatePoint(SchwerpunktPolygon))
            Catch ex As Exception

            End Try
            If bIsWithin Then
                Return SchwerpunktPolygon
            Else
                Return GetClosestPoint(MultiPolygon, SchwerpunktPolygon)
            End If
        End If
    End Function

#End Region

    ''' <summary>
    ''' Starts the Windows location watcher, waits briefly for a fix and returns longitude and
    ''' latitude as a coordinate. Returns Nothing when no position is known.
    ''' </summary>
    Public Function GetGPSCoordinate() As NetTopologySuite.Geometries.Coordinate
        Dim lCount As Integer = 0

        Dim GPS As System.Device.Location.GeoCoordinateWatcher = New System.Device.Location.GeoCoordinateWatcher
        GPS.Start()
        ' Waits at most eleven 500 ms sleeps, about 5.5 seconds. DoEvents keeps the UI message
        ' loop running during the wait. The code carries on even if the status never becomes
        ' Ready, and the location then usually reports IsUnknown.
        Do While Not GPS.Status = System.Device.Location.GeoPositionStatus.Ready
            lCount += 1
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(500)
            If lCount > 10 Then Exit Do
        Loop

        ' Das Location Objekt auslesen
        Dim MyLoc As System.Device.Location.GeoCoordinate = GPS.Position.Location

        With MyLoc
            ' Callers must check for Nothing, which is returned whenever the sensor supplied no
            ' usable position.
            If .IsUnknown Then
                GPS?.Dispose()
                GPS = Nothing
                Return Nothing
            Else
                GPS?.Stop()
                GPS?.Dispose()
                GPS = Nothing
                ' Longitude becomes X and latitude Y, the axis order every other method here uses.
                Return New NetTopologySuite.Geometries.Coordinate(.Longitude, .Latitude)
            End If
        End With
    End Function

#Region "Proprietary Projections"

    ''' <summary>
    ''' Asks the what3words service for the German-language three-word address of a WGS84 point,
    ''' where x is longitude and y is latitude. Returns an empty string when the request throws.
    ''' </summary>
    Public Function What3Words_Encode(xWGS84 As Double, yWGS84 As Double, Optional Proxy As NORNERIO.Standard.BaseClasses.clsProxyProperties = Nothing) As String
        Dim _3Words As String = ""
        ' The service expects latitude first. The two values are joined by %2C, an encoded comma.
        ' Any comma decimal separator produced by the current culture is replaced with a dot so
        ' the number stays valid in the URL.
        Dim sMyUri As String = "https://api.what3words.com/v3/convert-to-3wa?coordinates=" & yWGS84.ToString.Replace(",", ".") & "%2C" & xWGS84.ToString.Replace(",", ".") & "&key=YOUR_WHAT3WORDS_API_KEY&language=de&format=json"
        Dim myHttpWebRequest As System.Net.HttpWebRequest = TryCast(System.Net.WebRequest.Create(sMyUri), System.Net.HttpWebRequest)
        ' Without a proxy object the request keeps whatever default proxy the framework supplies.
        If Proxy IsNot Nothing Then myHttpWebRequest.Proxy = Proxy.Proxy
        ' Timeout is in milliseconds, so 60 seconds.
        myHttpWebRequest.Timeout = 60000
        Dim myHttpWebResponse As System.Net.HttpWebResponse
        Try
            ' Network failures, timeouts and HTTP error statuses all surface here as exceptions
            ' and are turned into an empty result.
            myHttpWebResponse = myHttpWebRequest.GetResponse()
        Catch ex As Exception
            Return ""
        End Try

        Using aStream As System.IO.Stream = myHttpWebResponse.GetResponseStream
            ' The body is decoded as UTF-8 so that umlauts in German words survive.
            Dim SReade As System.IO.StreamReader = New IO.StreamReader(aStream, System.Text.Encoding.UTF8)
            _3Words = SReade.ReadToEnd
        End Using

        ' The value is located on a lower-cased copy, but Substring reads the original text, so
        ' the words keep their case. Positions match because the response is plain ASCII apart
        ' from the word letters.
        Dim iPos As Integer = _3Words.ToLower.IndexOf("words")
        Dim iPos1 As Integer = _3Words.ToLower.IndexOf(",", iPos)
        ' Example: for "words":"a.b.c", the slice is words":"a.b.c". Removing colons, the key and
        ' the quotes leaves a.b.c.
        Dim sWords As String = _3Words.Substring(iPos, (iPos1 - iPos)).Trim
        sWords = sWords.Replace(":", "").Trim
        sWords = sWords.Replace("words", "").Trim
        sWords = sWords.Replace("""", "").Trim

        Return sWords

    End Function

    ''' <summary>
    ''' Looks up the longitude and latitude for a three-word address. The code is inserted into the
    ''' URL unchanged. Returns Nothing when the request throws.
    ''' </summary>
    Public Function What3Words_Decode(ThreeWordsCode As String, Optional Proxy As NORNERIO.Standard.BaseClasses.clsProxyProperties = Nothing) As NetTopologySuite.Geometries.Coordinate
        Dim _3Words As String = ""
        Dim sMyUri As String = "https://api.what3words.com/v3/convert-to-coordinates?words=" & ThreeWordsCode & "&key=YOUR_WHAT3WORDS_API_KEY"
        Dim myHttpWebRequest As System.Net.HttpWebRequest = TryCast(System.Net.WebRequest.Create(sMyUri), System.Net.HttpWebRequest)
        If Proxy IsNot Nothing Then myHttpWebRequest.Proxy = Proxy.Proxy
        myHttpWebRequest.Timeout = 60000
        Dim myHttpWebResponse As System.Net.HttpWebResponse
        Try
            myHttpWebResponse = TryCast(myHttpWebRequest.GetResponse(), System.Net.HttpWebResponse)
        Catch ex As Exception
            Return Nothing
        End Try

        Using aStream As System.IO.Stream = myHttpWebResponse.GetResponseStream
            Dim SReade As System.IO.StreamReader = New IO.StreamReader(aStream, System.Text.Encoding.UTF8)
            _3Words = SReade.ReadToEnd
        End Using

        ' The lng and lat keys are searched only from the "coordinates" key onward.
        Dim iPos As Integer = _3Words.ToLower.IndexOf("coordinates")
        Dim iPosX As Integer = _3Words.ToLower.IndexOf("lng".ToLower, iPos)
        Dim iPosY As Integer = _3Words.ToLower.IndexOf("lat".ToLower, iPos)
        ' The longitude value ends at the next comma and the latitude value at the next closing
        ' brace, so lng must come before lat inside that object. Example: "lng":7.1,"lat":51.2}
        ' yields 7.1 and 51.2.
        Dim iPos1 As Integer = _3Words.ToLower.IndexOf(",", iPosX)
        Dim xString As String = _3Words.ToLower.Substring(iPosX, (iPos1 - iPosX)).Trim.ToLower
        xString = xString.Replace(":", "").Trim
        xString = xString.Replace("lng".ToLower, "").Trim
        xString = xString.Replace("""", "").Trim
        iPos1 = _3Words.ToLower.IndexOf("}", iPosY)
        Dim yString As String = _3Words.ToLower.Substring(iPosY, (iPos1 - iPosY)).Trim.ToLower
        yString = yString.Replace(":", "").Trim
        yString = yString.Replace("lat".ToLower, "").Trim
        yString = yString.Replace("""", "").Trim

        ' Parsed with "." as the decimal separator regardless of the machine's culture, matching
        ' the JSON number format.
        Dim dX As Double = NORNERIO.Standard.Components.clsGlobalFunctions.StringToDouble(xString, ".")
        Dim dY As Double = NORNERIO.Standard.Components.clsGlobalFunctions.StringToDouble(yString, ".")

        ' Longitude becomes X and latitude Y.
        Return New NetTopologySuite.Geometries.Coordinate(dX, dY)

    End Function

    ''' <summary>
    ''' Resolves a mapcode to longitude and latitude. The optional territory is sent as the context
    ''' query parameter, which national codes need. Returns Nothing when the request throws.
    ''' </summary>
    Public Function MapCode_Decode(MapCode As String, Optional MapCode_NationalContext As String = "", Optional Proxy As NORNERIO.Standard.BaseClasses.clsProxyProperties = Nothing) As NetTopologySuite.Geometries.Coordinate
        Dim MapCode_Decoded As String = ""
        Dim sMyUri As String
        If MapCode_NationalContext.Trim = "" Then
            sMyUri = "https://api.mapcode.com/mapcode/coords/" & MapCode
        Else
            sMyUri = "https://api.mapcode.com/mapcode/coords/" & MapCode & "?context=" & MapCode_NationalContext
        End If

        Dim myHttpWebRequest As System.Net.HttpWebRequest = TryCast(System.Net.WebRequest.Create(sMyUri), System.Net.HttpWebRequest)
        If Proxy IsNot Nothing Then myHttpWebRequest.Proxy = Proxy.Proxy
        myHttpWebRequest.Timeout = 60000
        Dim myHttpWebResponse As System.Net.HttpWebResponse
        Try
            myHttpWebResponse = myHttpWebRequest.GetResponse()
        Catch ex As Exception
            Return Nothing
        End Try

        Using aStream As System.IO.Stream = myHttpWebResponse.GetResponseStream
            Dim SReade As System.IO.StreamReader = New IO.StreamReader(aStream, System.Text.Encoding.UTF8)
            MapCode_Decoded = SReade.ReadToEnd
        End Using

        ' The latDeg value ends at the next comma and the lonDeg value at the next closing brace,
        ' so the latitude must precede the longitude and the longitude must close the object.
        ' Example: "latDeg":51.2,"lonDeg":7.1} yields 51.2 and 7.1.
        Dim iPosY As Integer = MapCode_Decoded.ToLower.IndexOf("latDeg".ToLower)
        Dim iPosX As Integer = MapCode_Decoded.ToLower.IndexOf("lonDeg".ToLower)
        Dim iPos1 As Integer = MapCode_Decoded.ToLower.IndexOf(",", iPosY)
        Dim yString As String = MapCode_Decoded.ToLower.Substring(iPosY, (iPos1 - iPosY)).Trim.ToLower
        yString = yString.Replace(":", "").Trim
        yString = yString.Replace("latDeg".ToLower, "").Trim
        yString = yString.Replace("""", "").Trim
        iPos1 = MapCode_Decoded.ToLower.IndexOf("}", iPosX)
        Dim xString As String = MapCode_Decoded.ToLower.Substring(iPosX, (iPos1 - iPosX)).Trim.ToLower
        xString = xString.Replace(":", "").Trim
        xString = xString.Replace("lonDeg".ToLower, "").Trim
        xString = xString.Replace("""", "").Trim

        ' Parsed with "." as the decimal separator, independent of the machine's culture.
        Dim dX As Double = NORNERIO.Standard.Components.clsGlobalFunctions.StringToDouble(xString, ".")
        Dim dY As Double = NORNERIO.Standard.Components.clsGlobalFunctions.StringToDouble(yString, ".")

        Return New NetTopologySuite.Geometries.Coordinate(dX, dY)

    End Function

    ''' <summary>
    ''' Fetches the mapcodes for a WGS84 point. It fills the international code, plus a national
    ''' code and its territory, taken from the local code or from the entry matching
    ''' MapCode_NationalContext.
    ''' </summary>
    Public Function MapCode_Encode(xWGS84 As Double, yWGS84 As Double, Optional MapCode_NationalContext As String = "", Optional Proxy As NORNERIO.Standard.BaseClasses.clsProxyProperties = Nothing) As udtMapCode
        Dim uMapCode As New udtMapCode
        Dim MapCode_Encoded As String = ""
        ' All three fields start empty, so a failed request returns a structure of empty strings
        ' rather than Nothing.
        uMapCode.MapCode_International = ""
        uMapCode.MapCode_National = ""
        uMapCode.MapCode_NationalContext = ""

        ' Latitude comes first in the path, and comma decimal separators are replaced by dots.
        Dim sMyUri As String = "https://api.mapcode.com/mapcode/codes/" & yWGS84.ToString.Replace(",", ".") & "," & xWGS84.ToString.Replace(",", ".")
        Dim myHttpWebRequest As System.Net.HttpWebRequest = TryCast(System.Net.WebRequest.Create(sMyUri), System.Net.HttpWebRequest)
        If Proxy IsNot Nothing Then myHttpWebRequest.Proxy = Proxy.Proxy
        myHttpWebRequest.Timeout = 60000
        Dim myHttpWebResponse As System.Net.HttpWebResponse
        Try
            myHttpWebResponse = myHttpWebRequest.GetResponse()
        Catch ex As Exception
            Return uMapCode
        End Try

        Using aStream As System.IO.Stream = myHttpWebResponse.GetResponseStream
            Dim SReade As System.IO.StreamReader = New IO.StreamReader(aStream, System.Text.Encoding.UTF8)
            MapCode_Encoded = SReade.ReadToEnd
        End Using

        ' Chained searches find "international", then its "mapcode" key, then the colon. The value
        ' runs to the next closing brace. Substring reads the original text, so the code keeps its
        ' upper-case letters.
        Dim iPos As Integer = MapCode_Encoded.ToLower.IndexOf("international")
        iPos = MapCode_Encoded.ToLower.IndexOf("mapcode", iPos)
        iPos = MapCode_Encoded.ToLower.IndexOf(":", iPos)
        Dim iEndPos As Integer = MapCode_Encoded.ToLower.IndexOf("}", iPos)
        Dim sMapCode As String = MapCode_Encoded.Substring(iPos, (iEndPos - iPos)).Trim
        sMapCode = sMapCode.Replace(":", "").Trim
        sMapCode = sMapCode.Replace("""", "").Trim
        uMapCode.MapCode_International = sMapCode

        ' In the local entry the code ends at a comma because the territory follows it. The
        ' territory is read separately below and ends at the closing brace.
        iPos = MapCode_Encoded.ToLower.IndexOf("local")
        iPos = MapCode_Encoded.ToLower.IndexOf("mapcode", iPos)
        iPos = MapCode_Encoded.ToLower.IndexOf(":", iPos)
        iEndPos = MapCode_Encoded.ToLower.IndexOf(",", iPos)
        sMapCode = MapCode_Encoded.Substring(iPos, (iEndPos - iPos)).Trim
        sMapCode = sMapCode.Replace(":", "").Trim
        sMapCode = sMapCode.Replace("""", "").Trim
        Dim sLocalMapCode As String = sMapCode

        iPos = MapCode_Encoded.ToLower.IndexOf("local")
        iPos = MapCode_Encoded.ToLower.IndexOf("territory", iPos)
        iPos = MapCode_Encoded.ToLower.IndexOf(":", iPos)
        iEndPos = MapCode_Encoded.ToLower.IndexOf("}", iPos)
        sMapCode = MapCode_Encoded.Substring(iPos, (iEndPos - iPos)).Trim
        sMapCode = sMapCode.Replace(":", "").Trim
        sMapCode = sMapCode.Replace("""", "").Trim
        Dim sTerritory As String = sMapCode

        ' If no territory was requested, or the requested one equals the local territory (compared
        ' case-insensitively), the local code is used.
        If MapCode_NationalContext.Trim = "" Or MapCode_NationalContext.Trim.ToLower = sTerritory.Trim.ToLower Then
            uMapCode.MapCode_National = sLocalMapCode
            uMapCode.MapCode_NationalContext = sTerritory
            Return uMapCode
        Else
            ' Otherwise the list of all codes is scanned. If no such list exists, only the
            ' international code is returned.
            iPos = MapCode_Encoded.ToLower.IndexOf("mapcodes", 0)
            If iPos < 0 Then Return uMapCode
            While True
                ' Starting one character past the match keeps the "mapcodes" key itself from
                ' matching again, so each later "mapcode" begins one list entry.
                iPos = MapCode_Encoded.ToLower.IndexOf("mapcode", iPos + 1)
                If iPos < 0 Then Return uMapCode
                iPos = MapCode_Encoded.ToLower.IndexOf(":", iPos)
                iEndPos = MapCode_Encoded.ToLower.IndexOf(",", iPos)
                sMapCode = MapCode_Encoded.Substring(iPos, (iEndPos - iPos)).Trim
                sMapCode = sMapCode.Replace(":", "").Trim
                sMapCode = sMapCode.Replace("""", "").Trim
                sLocalMapCode = sMapCode

                ' The territory is searched from the end of the code just read, so it belongs to
                ' the same entry.
                iPos = MapCode_Encoded.ToLower.IndexOf("territory", iEndPos)
                iPos = MapCode_Encoded.ToLower.IndexOf(":", iPos)
                iEndPos = MapCode_Encoded.ToLower.IndexOf("}", iPos)
                sMapCode = MapCode_Encoded.Substring(iPos, (iEndPos - iPos)).Trim
                sMapCode = sMapCode.Replace(":", "").Trim
                sMapCode = sMapCode.Replace("""", "").Trim
                sTerritory = sMapCode

                ' The first entry whose territory matches the requested context, ignoring case,
                ' wins.
                If MapCode_NationalContext.Trim.ToLower = sTerritory.Trim.ToLower Then
                    uMapCode.MapCode_National = sLocalMapCode
                    uMapCode.MapCode_NationalContext = sTerritory
                    Return uMapCode
                End If

                ' The next search starts after this entry. When no further "mapcode" key exists,
                ' the method returns with only the international code set.
                iPos = iEndPos
            End While
        End If

    End Function

#End Region

    ''' <summary>
    ''' Accepts only full Plus Codes that the library considers valid. Short codes, which need a
    ''' reference location to decode, are rejected. The validity test receives PlusCode untrimmed
    ''' and unsplit.
    ''' </summary>
    Public Function GooglePlus_CanDecode(PlusCode As String) As Boolean
        Dim Words As String() = PlusCode.Trim.Split(New Char() {" "c})
        If Words.Length = 0 Then
            Return False
        Else
            If Not Google.OpenLocationCode.OpenLocationCode.IsValid(PlusCode) Then
                Return False
            ElseIf Google.OpenLocationCode.OpenLocationCode.IsShort(PlusCode) Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    Public Function GooglePlus_Decode(PlusCode As String) As Google.OpenLocationCode.CodeArea
        Dim Words As String() = PlusCode.Trim.Split(New Char() {" "c})
        If Words.Length = 0 Then
            Return Nothing
        ElseIf GooglePlus_CanDecode(PlusCode) = False Then
            Return Nothing
        Else
            ' Only the first space-separated token is decoded, so any text after the code is
            ' ignored.
            Dim oPoint As Google.OpenLocationCode.CodeArea = Google.OpenLocationCode.OpenLocationCode.Decode(Words(0).Trim)
            Return oPoint
        End If
    End Function

    ''' <summary>
    ''' Returns the center of the decoded code area with longitude as X. Undecodable input yields
    ''' (0,0) instead of Nothing.
    ''' </summary>
    Public Function GooglePlus_DecodeToCoordinate(PlusCode As String) As NetTopologySuite.Geometries.Coordinate
        Dim Words As String() = PlusCode.Trim.Split(New Char() {" "c})
        If Words.Length = 0 Then
            Return New NetTopologySuite.Geometries.Coordinate(0, 0)
        ElseIf GooglePlus_CanDecode(PlusCode) = False Then
            Return New NetTopologySuite.Geometries.Coordinate(0, 0)
        Else
            ' GooglePlus_Decode validates the token again before decoding it.
            Dim oPoint As Google.OpenLocationCode.CodeArea = GooglePlus_Decode(Words(0).Trim)
            Return New NetTopologySuite.Geometries.Coordinate(oPoint.CenterLongitude, oPoint.CenterLatitude)
        End If
    End Function

    Public Function GooglePlus_Encode(xWGS84 As Double, yWGS84 As Double) As String
        ' The library takes latitude first. A length of 10 requests a 10-digit code.
        Dim PlusCode As String = Google.OpenLocationCode.OpenLocationCode.Encode(yWGS84, xWGS84, 10)
        Return PlusCode
    End Function
    Public Function GooglePlus_EncodeFromCoordinate(oCoordinate As NetTopologySuite.Geometries.Coordinate) As String
        ' Same encoding as GooglePlus_Encode, reading Y as latitude and X as longitude.
        Dim PlusCode As String = Google.OpenLocationCode.OpenLocationCode.Encode(oCoordinate.Y, oCoordinate.X, 10)
        Return PlusCode
    End Function

#Region "Convert DotSpatial Extent to NetTopologySuite.Geometries.Envelope"

    Public Function ExtentToEnvelope(oExtent As DotSpatial.Data.Extent) As NetTopologySuite.Geometries.Envelope
        ' The NetTopologySuite Envelope constructor takes (x1, x2, y1, y2), whereas the DotSpatial
        ' Extent constructor below takes (minX, minY, maxX, maxY), hence the different argument
        ' orders.
        Return New NetTopologySuite.Geometries.Envelope(oExtent.MinX, oExtent.MaxX, oExtent.MinY, oExtent.MaxY)
    End Function
    Public Function EnvelopeToExtent(oEnvelope As NetTopologySuite.Geometries.Envelope) As DotSpatial.Data.Extent
        Return New DotSpatial.Data.Extent(oEnvelope.MinX, oEnvelope.MinY, oEnvelope.MaxX, oEnvelope.MaxY)
    End Function

#End Region

#Region "Helper functions for spatial selection"

    ''' <summary>
    ''' Returns the point halfway along the line's total length by walking the segments. Example:
    ''' for (0,0)-(4,0)-(4,2), the length is 6 and half is 3. The first segment spans 0 to 4, so
    ''' GetPointInLineByLength is asked for 3 along it and gives (3,0).
    ''' </summary>
    Private Function GetCenterFromLineString(LineString As NetTopologySuite.Geometries.LineString) As NetTopologySuite.Geometries.Coordinate
        Dim cPoints As New List(Of NetTopologySuite.Geometries.Coordinate)
        Dim PartialLineString As NetTopologySuite.Geometries.LineString
        Dim LengthBefore As Double = 0
        Dim Length As Double = LineString.Length / 2
        Dim LengthNow As Double

        ' LengthNow holds the distance at the segment's start and LengthBefore the running total
        ' at its end.
        For i = 0 To LineString.Coordinates.Length - 2
            cPoints.Clear()
            cPoints.Add(LineString.Coordinates(i))
            cPoints.Add(LineString.Coordinates(i + 1))
            PartialLineString = Factory.CreateLineString(cPoints.ToArray)
            LengthNow = LengthBefore
            LengthBefore = LengthNow + PartialLineString.Length
            ' Both comparisons are strict. If the halfway point falls exactly on an interior
            ' vertex, such as (0,0)-(2,0)-(2,2) with half = 2, no segment matches and the centroid
            ' path below is used.
            If LengthNow < Length And LengthBefore > Length Then
                Dim PointOnLine As NetTopologySuite.Geometries.Coordinate = GetPointInLineByLength(LineString.Coordinates(i), LineString.Coordinates(i + 1), PartialLineString.Length, Length - LengthNow)
                ' Rounding can leave the computed point just off the line, in which case
                ' DotSpatial's ClosestPoint snaps it back onto the line.
                If LineString.Contains(Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(PointOnLine.X, PointOnLine.Y))) Then
                    Return PointOnLine
                Else
                    Return DotSpatial.NTSExtension.LineStringExt.ClosestPoint(LineString, PointOnLine)
                End If
            End If
        Next

        ' A value compared with itself is unequal only when it is NaN, so a NaN centroid falls
        ' back to the first vertex.
        If LineString.Centroid.X = LineString.Centroid.X And LineString.Centroid.Y = LineString.Centroid.Y Then
            Return New NetTopologySuite.Geometries.Coordinate(LineString.Centroid.X, LineString.Centroid.Y)
        Else
            Return LineString.Coordinates(0)
        End If
    End Function

    ''' <summary>
    ''' Averages the halfway points of all parts without weighting by length. The average goes
    ''' through GetClosestPoint when it does not lie on the lines. A missing geometry yields (0,0).
    ''' </summary>
    Private Function GetCenterFromMultiLineString(MultiLineString As NetTopologySuite.Geometries.MultiLineString) As NetTopologySuite.Geometries.Coordinate
        Dim xCount As Integer = 0
        Dim ySumme As Double = 0
        Dim xSumme As Double = 0

        If MultiLineString Is Nothing Then
            Return New NetTopologySuite.Geometries.Coordinate(0, 0)
        End If

        Dim SchwerpunktPolygon As NetTopologySuite.Geometries.Coordinate
        For i = 0 To MultiLineString.Count - 1
            SchwerpunktPolygon = GetCenterFromLineString(DirectCast(MultiLineString.Item(i), NetTopologySuite.Geometries.LineString))
            xSumme = xSumme + SchwerpunktPolygon.X
            ySumme = ySumme + SchwerpunktPolygon.Y
            xCount = xCount + 1
        Next

        ' Only a multilinestring with no parts reaches this branch.
        If xCount = 0 Then
            Return New NetTopologySuite.Geometries.Coordinate(MultiLineString.Centroid.X, MultiLineString.Centroid.Y)
        Else
            xSumme = xSumme / xCount
            ySumme = ySumme / xCount

            SchwerpunktPolygon = New NetTopologySuite.Geometries.Coordinate(xSumme, ySumme)
            If MultiLineString.Contains(Factory.CreatePoint(SchwerpunktPolygon)) Then
                Return SchwerpunktPolygon
            Else
                Return GetClosestPoint(MultiLineString, SchwerpunktPolygon)
            End If
        End If
    End Function

#End Region

    Public Function GetPointWKT(x As Double, y As Double) As String
        ' Commas from the current culture become dots so the text stays valid WKT. Example: x =
        ' 7.5, y = 51.2 gives POINT(7.5 51.2).
        Dim sPoint As String = "POINT(" & x.ToString.Replace(",", ".") & " " & y.ToString.Replace(",", ".") & ")"
        Return sPoint
    End Function

    ''' <summary>
    ''' Picks a representative coordinate for any geometry by dispatching on its type to the
    ''' specialised helpers. Points are returned as they are.
    ''' </summary>
    Public Function GetCenterPoint(Geometry As NetTopologySuite.Geometries.Geometry) As NetTopologySuite.Geometries.Coordinate
        If TypeOf Geometry Is NetTopologySuite.Geometries.Point Then
            Dim oPunkt As NetTopologySuite.Geometries.Point = DirectCast(DirectCast(Geometry, Object), NetTopologySuite.Geometries.Point)
            Return New NetTopologySuite.Geometries.Coordinate(oPunkt.X, oPunkt.Y)
        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.Polygon Then
            ' Above 10000 vertices the plain centroid is returned, which skips repair, the
            ' shoelace loop and the containment tests, so the result may lie outside the shape.
            If Geometry.NumPoints > 10000 Then Return New NetTopologySuite.Geometries.Coordinate(Geometry.Centroid.X, Geometry.Centroid.Y)
            Dim oPolygon As NetTopologySuite.Geometries.Polygon = DirectCast(DirectCast(Geometry, Object), NetTopologySuite.Geometries.Polygon)
            Return GetCenterFromPolygon(oPolygon)
        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiPolygon Then
            If Geometry.NumPoints > 10000 Then Return New NetTopologySuite.Geometries.Coordinate(Geometry.Centroid.X, Geometry.Centroid.Y)
            Dim oMultiPolygon As NetTopologySuite.Geometries.MultiPolygon = DirectCast(DirectCast(Geometry, Object), NetTopologySuite.Geometries.MultiPolygon)
            Return GetCenterFromMultiPolygon(oMultiPolygon)
        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.LineString Then
            Dim oLinestring As NetTopologySuite.Geometries.LineString = DirectCast(DirectCast(Geometry, Object), NetTopologySuite.Geometries.LineString)
            Return GetCenterFromLineString(oLinestring)
        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiLineString Then
            Dim oMultiLinestring As NetTopologySuite.Geometries.MultiLineString = DirectCast(DirectCast(Geometry, Object), NetTopologySuite.Geometries.MultiLineString)
            Return GetCenterFromMultiLineString(oMultiLinestring)
        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiPoint Then
            Dim oMultiPoint As NetTopologySuite.Geometries.MultiPoint = DirectCast(DirectCast(Geometry, Object), NetTopologySuite.Geometries.MultiPoint)
            ' A multipoint yields its first member rather than an average. Only an empty
            ' multipoint falls back to the centroid.
            If oMultiPoint.Geometries.Length = 0 Then
                Return New NetTopologySuite.Geometries.Coordinate(Geometry.Centroid.X, Geometry.Centroid.Y)
            Else
                Dim Punkt As NetTopologySuite.Geometries.Point = DirectCast(DirectCast(oMultiPoint.Geometries(0), Object), NetTopologySuite.Geometries.Point)
                Return New NetTopologySuite.Geometries.Coordinate(Punkt.X, Punkt.Y)
            End If
        Else
            ' Any other type, for example a GeometryCollection, gets its centroid.
            Return New NetTopologySuite.Geometries.Coordinate(Geometry.Centroid.X, Geometry.Centroid.Y)
        End If
    End Function

    ''' <summary>
    ''' Returns the straight-line chord distance in metres between two longitude/latitude points.
    ''' Each point is converted to Earth-centred Cartesian coordinates on the WGS84 ellipsoid at
    ''' height zero, so the result is slightly shorter than the distance along the surface.
    ''' </summary>
    Public Function GetLengthFromWGS84(xStart As Double, yStart As Double, xEnde As Double, yEnde As Double) As Double

        Dim R As Double = 6378137
        Dim B As Double = 6356752.3142
        ' FF is the flattening derived from the semi-major and semi-minor axes. E2 is the first
        ' eccentricity squared, 2f − f².
        Dim FF As Double = (R - B) / R
        Dim E2 As Double = 2 * FF - FF * FF
        ' Factor for degrees to radians, π/180.
        Dim Faktor As Double = 0.017453292519944444

        ' na is the prime-vertical radius of curvature at the start latitude. Abs only guards the
        ' square root against rounding.
        Dim na As Double = R / Math.Sqrt(Math.Abs(1.0 - E2 * Math.Sin(yStart * Faktor) * Math.Sin(yStart * Faktor)))
        Dim xa As Double = na * Math.Cos(yStart * Faktor) * Math.Cos(xStart * Faktor)
        Dim ya As Double = na * Math.Cos(yStart * Faktor) * Math.Sin(xStart * Faktor)
        Dim za As Double = na * (1.0 - E2) * Math.Sin(yStart * Faktor)

        Dim nb As Double = R / Math.Sqrt(Math.Abs(1.0 - E2 * Math.Sin(yEnde * Faktor) * Math.Sin(yEnde * Faktor)))
        Dim xb As Double = nb * Math.Cos(yEnde * Faktor) * Math.Cos(xEnde * Faktor)
        Dim yb As Double = nb * Math.Cos(yEnde * Faktor) * Math.Sin(xEnde * Faktor)
        Dim zb As Double = nb * (1.0 - E2) * Math.Sin(yEnde * Faktor)

        ' Example: two points on the equator one degree of longitude apart give a chord of
        ' 2·6378137·sin(0.5°), about 111319 m.
        Dim a As Double = Math.Sqrt(Math.Abs((za - zb) * (za - zb) + (xa - xb) * (xa - xb) + (ya - yb) * (ya - yb)))
        ' Distances under one metre are reported as 0.
        If a < 1 Then Return 0
        Return a

    End Function

End Class
