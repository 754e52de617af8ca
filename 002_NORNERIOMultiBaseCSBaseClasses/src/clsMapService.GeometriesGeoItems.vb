' Builds the screen-space drawing primitives for one group of geographic items on a map image.
' GetGeometries_GeoItems selects the group's rows whose stored bounding box touches the requested
' WGS84 extent, parses each WKT, and keeps the items that intersect a slightly padded viewport
' polygon. It then projects each kept item from EPSG 4326 into the request's EPSG and turns
' coordinates into image pixels through GetImagePointFromCoords and PointToImagePoint. Points,
' polygon fills and outlines, polylines and label anchors are returned through five ByRef lists.
' The request object oData carries in the extent, target projection and connection, and carries
' back the running item count ResultOrte and the clamped feature limit.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Text
Imports System.Web

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.clsFunctions

Imports System.Drawing.Printing
Imports System.Media
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries

Imports NORNERIO.MultiBaseCS.Tables
Imports System.Runtime.CompilerServices

Partial Public Class clsMapService

#Region "GetGeometries"

    ''' <summary>
    ''' Returns False when the dataset is Nothing or has no rows, otherwise True, even if every row
    ''' is later skipped. The five output lists are replaced with new empty lists before any early
    ''' return, so a caller never sees entries from an earlier call. IsDrawGeometry fills oPoints,
    ''' oLines, oPolygons and oPolygonLines, and IsDrawText fills oTextPoints; with both False the
    ''' rows are still read and counted but nothing is emitted. Geometries other than point, line
    ''' string, multi line string, polygon or multipolygon pass the viewport test and are counted,
    ''' but produce no output.
    ''' </summary>
    Private Function GetGeometries_GeoItems(
        ByVal oData As clsMapRequestData,
        ByVal ID_GeographicItemGroup As Integer,
        ByVal IsDrawGeometry As Boolean,
        ByVal IsDrawText As Boolean,
        ByRef oPoints As List(Of System.Drawing.Point),
        ByRef oLines As List(Of GraphicsPath),
        ByRef oPolygons As List(Of Region),
        ByRef oPolygonLines As List(Of GraphicsPath),
        ByRef oTextPoints As List(Of udtTextPoints)
        ) As Boolean

        Dim sql As New StringBuilder
        Dim oDataSet As DataSet
        Dim iPntIcon As System.Drawing.Point?
        Dim fct As New NORNERIO.Standard.GIS.clsFunctions
        Dim Lon, Lat As Double
        Dim oGeometryPoint As Geometry = Nothing
        Dim oGeometry As Geometry = Nothing
        Dim Geo As String = ""
        ' Pixel positions already emitted as point icons, stored as "X-Y" strings, so two points
        ' that land on the same pixel give a single icon.
        Dim oCoordinates As New List(Of String)
        ' Projected point positions already seen, stored as rounded "Lon-Lat" strings; a repeated
        ' position makes the whole row be skipped.
        Dim oCoordinates_Temp As New List(Of String)
        ' Reused buffer: it first holds the corners of the padded viewport, then the coordinates
        ' of whichever ring or line is being turned into pixels.
        Dim oCoordinatesWGS84 As New List(Of Coordinate)
        Dim oLineString As LineString
        Dim oMultiLine, oMultiLine_temp As MultiLineString
        Dim oPoly As Polygon
        Dim oMultiPoly, oMultiPoly_temp As MultiPolygon
        Dim oTextPoint As udtTextPoints
        Dim oPath As GraphicsPath
        Dim oRegion As Region
        ' Pixel points of one ring or line at a time; it is cleared before each ring or line, and
        ' ToArray hands a snapshot to the GraphicsPath.
        Dim PolyPoints As New List(Of System.Drawing.Point)

        oPoints = New List(Of System.Drawing.Point)
        oLines = New List(Of GraphicsPath)
        oPolygons = New List(Of Region)
        oPolygonLines = New List(Of GraphicsPath)
        oTextPoints = New List(Of udtTextPoints)

        ' Only the WKT text and the label are read; the WHERE clause filters on the stored box
        ' columns xMinBBox, xMaxBBox, yMinBBox and yMaxBBox against the request's WGS84 extent.
        sql.Append("SELECT WKT AS WKT, GeographicItem AS GeographicItem FROM tblGeographicItems WHERE ")
        ' The group id is an Integer, so it is written straight into the SQL text.
        sql.Append("ID_GeographicItemGroup=" & ID_GeographicItemGroup & " ")
        sql.Append("AND ")
        sql.Append("(")
        ' Every extent value is formatted with ToString and any comma is turned into a dot,
        ' because a culture with a comma decimal separator would give "8,5" where the SQL literal
        ' needs "8.5". The first four alternatives each test whether one corner of the item's box
        ' lies inside the extent; this one tests the corner (xMin, yMin).
        sql.Append("(xMinBBox >= " & oData.xMinWGS84.ToString.Replace(",", ".") & " AND xMinBBox <= " & oData.xMaxWGS84.ToString.Replace(",", ".") & " AND yMinBBox >= " & oData.yMinWGS84.ToString.Replace(",", ".") & " AND yMinBBox <= " & oData.yMaxWGS84.ToString.Replace(",", ".") & ") OR ")
        ' Corner (xMin, yMax) inside the extent.
        sql.Append("(xMinBBox >= " & oData.xMinWGS84.ToString.Replace(",", ".") & " AND xMinBBox <= " & oData.xMaxWGS84.ToString.Replace(",", ".") & " AND yMaxBBox >= " & oData.yMinWGS84.ToString.Replace(",", ".") & " AND yMaxBBox <= " & oData.yMaxWGS84.ToString.Replace(",", ".") & ") OR ")
        ' Corner (xMax, yMax) inside the extent.
        sql.Append("(xMaxBBox >= " & oData.xMinWGS84.ToString.Replace(",", ".") & " AND xMaxBBox <= " & oData.xMaxWGS84.ToString.Replace(",", ".") & " AND yMaxBBox >= " & oData.yMinWGS84.ToString.Replace(",", ".") & " AND yMaxBBox <= " & oData.yMaxWGS84.ToString.Replace(",", ".") & ") OR ")
        ' Corner (xMax, yMin) inside the extent.
        sql.Append("(xMaxBBox >= " & oData.xMinWGS84.ToString.Replace(",", ".") & " AND xMaxBBox <= " & oData.xMaxWGS84.ToString.Replace(",", ".") & " AND yMinBBox >= " & oData.yMinWGS84.ToString.Replace(",", ".") & " AND yMinBBox <= " & oData.yMaxWGS84.ToString.Replace(",", ".") & ") OR ")
        ' No corner needs to be inside here: the box's left edge xMin lies within the extent's x
        ' range while the box spans the whole y range, as for a tall narrow item crossing the view
        ' from top to bottom.
        sql.Append("(xMinBBox >= " & oData.xMinWGS84.ToString.Replace(",", ".") & " AND xMinBBox <= " & oData.xMaxWGS84.ToString.Replace(",", ".") & " AND yMinBBox <= " & oData.yMinWGS84.ToString.Replace(",", ".") & " AND yMaxBBox >= " & oData.yMaxWGS84.ToString.Replace(",", ".") & ") OR ")
        ' Same as the previous test, for the right edge xMax.
        sql.Append("(xMaxBBox >= " & oData.xMinWGS84.ToString.Replace(",", ".") & " AND xMaxBBox <= " & oData.xMaxWGS84.ToString.Replace(",", ".") & " AND yMinBBox <= " & oData.yMinWGS84.ToString.Replace(",", ".") & " AND yMaxBBox >= " & oData.yMaxWGS84.ToString.Replace(",", ".") & ") OR ")
        ' The top edge yMax lies within the extent's y range while the box spans the whole x
        ' range, as for a wide flat item crossing the view.
        sql.Append("(yMaxBBox >= " & oData.yMinWGS84.ToString.Replace(",", ".") & " AND yMaxBBox <= " & oData.yMaxWGS84.ToString.Replace(",", ".") & " AND xMinBBox <= " & oData.xMinWGS84.ToString.Replace(",", ".") & " AND xMaxBBox >= " & oData.xMaxWGS84.ToString.Replace(",", ".") & ") OR ")
        ' Same as the previous test, for the bottom edge yMin.
        sql.Append("(yMinBBox >= " & oData.yMinWGS84.ToString.Replace(",", ".") & " AND yMinBBox <= " & oData.yMaxWGS84.ToString.Replace(",", ".") & " AND xMinBBox <= " & oData.xMinWGS84.ToString.Replace(",", ".") & " AND xMaxBBox >= " & oData.xMaxWGS84.ToString.Replace(",", ".") & ") OR ")
        ' The box encloses the whole extent, the one overlap where no corner and no edge of the
        ' box falls inside the view.
        sql.Append("(xMinBBox <= " & oData.xMinWGS84.ToString.Replace(",", ".") & " AND xMaxBBox >= " & oData.xMaxWGS84.ToString.Replace(",", ".") & " AND yMinBBox <= " & oData.yMinWGS84.ToString.Replace(",", ".") & " AND yMaxBBox >= " & oData.yMaxWGS84.ToString.Replace(",", ".") & ")")

        ' The outer parentheses keep the group filter applied to every alternative, since AND
        ' binds tighter than OR.
        sql.Append(")")
        oDataSet = _Acc.GetDataSet(oData.Connection_GeoItems, sql.ToString, 0, False, Nothing, True, 0)
        ' A Nothing dataset and an empty first table both end the call with False, leaving the
        ' freshly created empty output lists.
        If oDataSet Is Nothing Then Return False
        If oDataSet.Tables(0).Rows.Count = 0 Then Return False

        ' Viewport ring in WGS84, widened by 0.01 degrees on each side; an extent of x 8.00 to
        ' 8.50 becomes 7.99 to 8.51. The padding is in degrees whatever oData.EPSG is, because
        ' this test runs before projection.
        oCoordinatesWGS84.Add(New Coordinate(oData.xMinWGS84 - 0.01, oData.yMinWGS84 - 0.01))
        oCoordinatesWGS84.Add(New Coordinate(oData.xMinWGS84 - 0.01, oData.yMaxWGS84 + 0.01))
        oCoordinatesWGS84.Add(New Coordinate(oData.xMaxWGS84 + 0.01, oData.yMaxWGS84 + 0.01))
        oCoordinatesWGS84.Add(New Coordinate(oData.xMaxWGS84 + 0.01, oData.yMinWGS84 - 0.01))
        ' The first corner is repeated to close the ring, which a polygon shell requires.
        oCoordinatesWGS84.Add(New Coordinate(oData.xMinWGS84 - 0.01, oData.yMinWGS84 - 0.01))
        ' The SQL box filter only shows that bounding boxes overlap; intersecting this polygon
        ' with the real geometry below drops items whose shape lies outside the view, such as an
        ' L-shaped line whose box covers the view but whose arms do not.
        Dim oPolygonVPort As Polygon = Factory.CreatePolygon(oCoordinatesWGS84.ToArray)

        ' A limit of 0 becomes 2000 and any limit above 2000 is reduced to 2000; the clamped value
        ' is written back into oData, so the caller sees it too.
        If oData.FeatureCountFeatures = 0 Then oData.FeatureCountFeatures = 2000
        If oData.FeatureCountFeatures > 2000 Then oData.FeatureCountFeatures = 2000

        For Each oRow As DataRow In oDataSet.Tables(0).Rows

            ' Reset for each row, so a row with blank WKT cannot reuse the previous row's
            ' geometry.
            oGeometryPoint = Nothing
            ' WKT is parsed only when it is not blank after trimming; rows for which no geometry
            ' results are skipped without being counted.
            If NZ(oRow("WKT"), "").ToString.Trim <> "" Then oGeometryPoint = fct.WKTToGeometry(oRow("WKT"))
            If oGeometryPoint Is Nothing Then
                Continue For
            End If

            ' Both the stored WKT and the viewport polygon are in EPSG 4326 at this point; the
            ' projection that follows uses 4326 as its source.
            If Not oPolygonVPort.Intersects(oGeometryPoint) Then Continue For
            ' This label is used for every output the row produces, whether point, polygon or line
            ' label.
            Geo = NZ(oRow("GeographicItem"), "").ToString.Trim

            ' ResultOrte lives in oData and is not reset here, so it keeps counting across calls
            ' made with the same request. It counts every item that passes the viewport test,
            ' including points later skipped as duplicates. With a limit of 2000, the 2001st such
            ' item ends the loop and ResultOrte is left at 2001.
            oData.ResultOrte += 1
            If oData.ResultOrte > oData.FeatureCountFeatures Then Exit For

            ' Dispatch on the type parsed from the WKT; each branch projects first and then
            ' converts the projected coordinates into pixels.
            Select Case oGeometryPoint.OgcGeometryType
                Case OgcGeometryType.Point

                    ' Lon and Lat are read after projection, so they hold coordinates in
                    ' oData.EPSG. Rounding to 5 decimals lets near-identical positions share one
                    ' key; 8.123456 and 8.123458 both become 8.12346.
                    _Proj.ProjectGeometry(oGeometryPoint, 4326, oData.EPSG)
                    Lon = oGeometryPoint.Coordinates(0).X
                    Lat = oGeometryPoint.Coordinates(0).Y
                    Lon = Math.Round(Lon, 5)
                    Lat = Math.Round(Lat, 5)

                    ' The key joins the two values with a dash; Lon 8.12346 and Lat 47.5 give
                    ' "8.12346-47.5".
                    If Not oCoordinates_Temp.Contains(Lon & "-" & Lat) Then
                        oCoordinates_Temp.Add(Lon & "-" & Lat)
                        ' When no pixel value comes back, nothing is emitted for this point,
                        ' though its position stays recorded as seen.
                        iPntIcon = GetImagePointFromCoords(Lon, Lat, oData)

                        ' A second check on the pixel, so distinct positions that fall on the same
                        ' pixel draw one icon. The pixel key is recorded only when IsDrawGeometry
                        ' is set, so with text only, labels are filtered by projected position
                        ' alone.
                        If iPntIcon.HasValue AndAlso Not oCoordinates.Contains(iPntIcon.Value.X.ToString & "-" & iPntIcon.Value.Y.ToString) Then
                            If IsDrawGeometry Then
                                oCoordinates.Add(iPntIcon.Value.X.ToString & "-" & iPntIcon.Value.Y.ToString)
                                oPoints.Add(iPntIcon.Value)
                            End If
                            If IsDrawText Then
                                oTextPoint = New udtTextPoints
                                ' The label sits 15 pixels above the icon; point labels carry no
                                ' icon anchor in oPointIcon.
                                oTextPoint.oPoint = New System.Drawing.Point(iPntIcon.Value.X, iPntIcon.Value.Y - 15)
                                oTextPoint.oPointIcon = Nothing
                                oTextPoint.Text = Geo
                                oTextPoints.Add(oTextPoint)
                            End If
                        End If
                    Else
                        ' Repeated projected position: the row has already been counted in
                        ' ResultOrte but adds nothing.
                        Continue For
                    End If

                ' Each member polygon is projected on its own. The projected result is examined
                ' again and handled whether it comes back as a polygon or as a multipolygon.
                Case OgcGeometryType.MultiPolygon
                    oMultiPoly = oGeometryPoint

                    For i As Integer = 0 To oMultiPoly.NumGeometries - 1
                        oPoly = oMultiPoly.Geometries(i)
                        oGeometry = oPoly
                        _Proj.ProjectGeometry(oGeometry, 4326, oData.EPSG)
                        Select Case oGeometry.OgcGeometryType
                            Case OgcGeometryType.MultiPolygon
                                oMultiPoly_temp = oGeometry
                                For c As Integer = 0 To oMultiPoly_temp.NumGeometries - 1
                                    oPoly = oMultiPoly_temp.Geometries(c)
                                    If IsDrawGeometry AndAlso oPoly.NumPoints > 0 Then

                                        PolyPoints.Clear()
                                        ' The exterior ring is copied before each coordinate goes
                                        ' through PointToImagePoint, whose X and Y are then read
                                        ' as pixel positions. Working on the copy leaves the
                                        ' polygon in projected units for the centroid used by the
                                        ' label below. The Double pixel values become Integer
                                        ' point coordinates by rounding.
                                        oCoordinatesWGS84 = oPoly.ExteriorRing.Copy.Coordinates.ToList
                                        For ii As Integer = 0 To oCoordinatesWGS84.Count - 1
                                            PointToImagePoint(oCoordinatesWGS84(ii), oData)
                                            PolyPoints.Add(New System.Drawing.Point(oCoordinatesWGS84(ii).X, oCoordinatesWGS84(ii).Y))
                                        Next
                                        oPath = New GraphicsPath
                                        ' The outline path goes to oPolygonLines for stroking, and
                                        ' the same path seeds the fill region.
                                        oPath.AddPolygon(PolyPoints.ToArray)
                                        oPolygonLines.Add(oPath)

                                        oRegion = New Region(oPath)
                                        ' Each hole ring becomes its own outline path and is cut
                                        ' out of the fill with Exclude, so the hole stays unfilled
                                        ' while its border is still drawn.
                                        If oPoly.Holes.Length > 0 Then
                                            For k As Integer = 0 To oPoly.Holes.Length - 1
                                                PolyPoints.Clear()
                                                oCoordinatesWGS84 = CType(oPoly.Holes(k).Copy, LineString).Coordinates.ToList
                                                For ii As Integer = 0 To oCoordinatesWGS84.Count - 1
                                                    PointToImagePoint(oCoordinatesWGS84(ii), oData)
                                                    PolyPoints.Add(New System.Drawing.Point(oCoordinatesWGS84(ii).X, oCoordinatesWGS84(ii).Y))
                                                Next
                                                oPath = New GraphicsPath
                                                oPath.AddPolygon(PolyPoints.ToArray)
                                                oPolygonLines.Add(oPath)

                                                oRegion.Exclude(oPath)
                                            Next
                                        End If
                                        ' One region per polygon, added after all of its holes
                                        ' have been removed.
                                        oPolygons.Add(oRegion)
                                    End If

                                    ' The label anchor is the centroid of the projected polygon
                                    ' turned into a pixel, with no vertical offset and no icon
                                    ' anchor; polygons with an empty centroid get no label.
                                    If IsDrawText AndAlso oPoly.NumPoints > 0 Then
                                        If Not oPoly.Centroid.IsEmpty Then
                                            iPntIcon = GetImagePointFromCoords(oPoly.Centroid.X, oPoly.Centroid.Y, oData)
                                            oTextPoint = New udtTextPoints
                                            oTextPoint.oPoint = iPntIcon.Value
                                            oTextPoint.oPointIcon = Nothing
                                            oTextPoint.Text = Geo
                                            oTextPoints.Add(oTextPoint)
                                        End If
                                    End If

                                Next
                            ' The member projected to a single polygon: same outline, fill, hole
                            ' and label steps as for each part above.
                            Case OgcGeometryType.Polygon
                                oPoly = oGeometry
                                If IsDrawGeometry AndAlso oPoly.NumPoints > 0 Then
                                    PolyPoints.Clear()
                                    oCoordinatesWGS84 = oPoly.ExteriorRing.Copy.Coordinates.ToList
                                    For ii As Integer = 0 To oCoordinatesWGS84.Count - 1
                                        PointToImagePoint(oCoordinatesWGS84(ii), oData)
                                        PolyPoints.Add(New System.Drawing.Point(oCoordinatesWGS84(ii).X, oCoordinatesWGS84(ii).Y))
                                    Next
                                    oPath = New GraphicsPath
                                    oPath.AddPolygon(PolyPoints.ToArray)
                                    oPolygonLines.Add(oPath)

                                    oRegion = New Region(oPath)
                                    If oPoly.Holes.Length > 0 Then
                                        For k As Integer = 0 To oPoly.Holes.Length - 1
                                            PolyPoints.Clear()
                                            oCoordinatesWGS84 = CType(oPoly.Holes(k).Copy, LineString).Coordinates.ToList
                                            For ii As Integer = 0 To oCoordinatesWGS84.Count - 1
                                                PointToImagePoint(oCoordinatesWGS84(ii), oData)
                                                PolyPoints.Add(New System.Drawing.Point(oCoordinatesWGS84(ii).X, oCoordinatesWGS84(ii).Y))
                                            Next
                                            oPath = New GraphicsPath
                                            oPath.AddPolygon(PolyPoints.ToArray)
                                            oPolygonLines.Add(oPath)

                                            oRegion.Exclude(oPath)
                                        Next
                                    End If
                                    oPolygons.Add(oRegion)
                                End If

                                If IsDrawText AndAlso oPoly.NumPoints > 0 Then
                                    If Not oPoly.Centroid.IsEmpty Then
                                        iPntIcon = GetImagePointFromCoords(oPoly.Centroid.X, oPoly.Centroid.Y, oData)
                                        oTextPoint = New udtTextPoints
                                        oTextPoint.oPoint = iPntIcon.Value
                                        oTextPoint.oPointIcon = Nothing
                                        oTextPoint.Text = Geo
                                        oTextPoints.Add(oTextPoint)
                                    End If
                                End If
                        End Select
                    Next

                ' A single polygon is projected as a whole and then handled as a polygon or a
                ' multipolygon, exactly like a member of a multipolygon.
                Case OgcGeometryType.Polygon
                    oPoly = oGeometryPoint
                    oGeometry = oPoly
                    _Proj.ProjectGeometry(oGeometry, 4326, oData.EPSG)
                    Select Case oGeometry.OgcGeometryType
                        Case OgcGeometryType.MultiPolygon
                            oMultiPoly_temp = oGeometry
                            For c As Integer = 0 To oMultiPoly_temp.NumGeometries - 1
                                oPoly = oMultiPoly_temp.Geometries(c)
                                If IsDrawGeometry AndAlso oPoly.NumPoints > 0 Then
                                    PolyPoints.Clear()
                                    oCoordinatesWGS84 = oPoly.ExteriorRing.Copy.Coordinates.ToList
                                    For ii As Integer = 0 To oCoordinatesWGS84.Count - 1
                                        PointToImagePoint(oCoordinatesWGS84(ii), oData)
                                        PolyPoints.Add(New System.Drawing.Point(oCoordinatesWGS84(ii).X, oCoordinatesWGS84(ii).Y))
                                    Next
                                    oPath = New GraphicsPath
                                    oPath.AddPolygon(PolyPoints.ToArray)
                                    oPolygonLines.Add(oPath)

                                    oRegion = New Region(oPath)
                                    If oPoly.Holes.Length > 0 Then
                                        For k As Integer = 0 To oPoly.Holes.Length - 1
                                            PolyPoints.Clear()
                                            oCoordinatesWGS84 = CType(oPoly.Holes(k).Copy, LineString).Coordinates.ToList
                                            For ii As Integer = 0 To oCoordinatesWGS84.Count - 1
                                                PointToImagePoint(oCoordinatesWGS84(ii), oData)
                                                PolyPoints.Add(New System.Drawing.Point(oCoordinatesWGS84(ii).X, oCoordinatesWGS84(ii).Y))
                                            Next
                                            oPath = New GraphicsPath
                                            oPath.AddPolygon(PolyPoints.ToArray)
                                            oPolygonLines.Add(oPath)

                                            oRegion.Exclude(oPath)
                                        Next
                                    End If
                                    oPolygons.Add(oRegion)
                                End If
                                If IsDrawText AndAlso oPoly.NumPoints > 0 Then
                                    If Not oPoly.Centroid.IsEmpty Then
                                        iPntIcon = GetImagePointFromCoords(oPoly.Centroid.X, oPoly.Centroid.Y, oData)
                                        oTextPoint = New udtTextPoints
                                        oTextPoint.oPoint = iPntIcon.Value
                                        oTextPoint.oPointIcon = Nothing
                                        oTextPoint.Text = Geo
                                        oTextPoints.Add(oTextPoint)
                                    End If
                                End If
                            Next
                        ' The usual result, a single projected polygon, drawn with the same steps.
                        Case OgcGeometryType.Polygon
                            oPoly = oGeometry
                            If IsDrawGeometry AndAlso oPoly.NumPoints > 0 Then
                                PolyPoints.Clear()
                                oCoordinatesWGS84 = oPoly.ExteriorRing.Copy.Coordinates.ToList
                                For ii As Integer = 0 To oCoordinatesWGS84.Count - 1
                                    PointToImagePoint(oCoordinatesWGS84(ii), oData)
                                    PolyPoints.Add(New System.Drawing.Point(oCoordinatesWGS84(ii).X, oCoordinatesWGS84(ii).Y))
                                Next
                                oPath = New GraphicsPath
                                oPath.AddPolygon(PolyPoints.ToArray)
                                oPolygonLines.Add(oPath)

                                oRegion = New Region(oPath)
                                If oPoly.Holes.Length > 0 Then
                                    For k As Integer = 0 To oPoly.Holes.Length - 1
                                        PolyPoints.Clear()
                                        oCoordinatesWGS84 = CType(oPoly.Holes(k).Copy, LineString).Coordinates.ToList
                                        For ii As Integer = 0 To oCoordinatesWGS84.Count - 1
                                            PointToImagePoint(oCoordinatesWGS84(ii), oData)
                                            PolyPoints.Add(New System.Drawing.Point(oCoordinatesWGS84(ii).X, oCoordinatesWGS84(ii).Y))
                                        Next
                                        oPath = New GraphicsPath
                                        oPath.AddPolygon(PolyPoints.ToArray)
                                        oPolygonLines.Add(oPath)

                                        oRegion.Exclude(oPath)
                                    Next
                                End If
                                oPolygons.Add(oRegion)
                            End If
                            If IsDrawText AndAlso oPoly.NumPoints > 0 Then
                                If Not oPoly.Centroid.IsEmpty Then
                                    iPntIcon = GetImagePointFromCoords(oPoly.Centroid.X, oPoly.Centroid.Y, oData)
                                    oTextPoint = New udtTextPoints
                                    oTextPoint.oPoint = iPntIcon.Value
                                    oTextPoint.oPointIcon = Nothing
                                    oTextPoint.Text = Geo
                                    oTextPoints.Add(oTextPoint)
                                End If
                            End If
                    End Select
                ' Each member line is projected on its own and handled as a single line or a multi
                ' line depending on the projected type.
                Case OgcGeometryType.MultiLineString
                    oMultiLine = oGeometryPoint
                    For i As Integer = 0 To oMultiLine.NumGeometries - 1
                        oLineString = oMultiLine.Geometries(i)
                        oGeometry = oLineString
                        _Proj.ProjectGeometry(oGeometry, 4326, oData.EPSG)
                        Select Case oGeometry.OgcGeometryType
                            Case OgcGeometryType.MultiLineString
                                oMultiLine_temp = oGeometry
                                For c As Integer = 0 To oMultiLine_temp.NumGeometries - 1
                                    oLineString = oMultiLine_temp.Geometries(c)
                                    If IsDrawGeometry And oLineString.NumPoints > 0 Then
                                        PolyPoints.Clear()
                                        ' The line is copied before pixel conversion so the
                                        ' projected line stays intact for InteriorPoint below.
                                        ' AddLines builds an open polyline, unlike AddPolygon, so
                                        ' the last point is not joined back to the first.
                                        oCoordinatesWGS84 = oLineString.Copy.Coordinates.ToList
                                        For ii As Integer = 0 To oCoordinatesWGS84.Count - 1
                                            PointToImagePoint(oCoordinatesWGS84(ii), oData)
                                            PolyPoints.Add(New System.Drawing.Point(oCoordinatesWGS84(ii).X, oCoordinatesWGS84(ii).Y))
                                        Next
                                        oPath = New GraphicsPath
                                        oPath.AddLines(PolyPoints.ToArray)
                                        oLines.Add(oPath)
                                    End If
                                    ' The label is anchored at the InteriorPoint of the projected
                                    ' line and raised 20 pixels. Unlike point and polygon labels,
                                    ' oPointIcon keeps the unshifted anchor pixel.
                                    If IsDrawText AndAlso oLineString.NumPoints > 0 Then
                                        iPntIcon = GetImagePointFromCoords(oLineString.InteriorPoint.X, oLineString.InteriorPoint.Y, oData)
                                        oTextPoint = New udtTextPoints
                                        oTextPoint.oPoint = New System.Drawing.Point(iPntIcon.Value.X, iPntIcon.Value.Y - 20)
                                        oTextPoint.oPointIcon = iPntIcon
                                        oTextPoint.Text = Geo
                                        oTextPoints.Add(oTextPoint)
                                    End If
                                Next
                            ' The member projected to a single line string: same path and label
                            ' steps.
                            Case OgcGeometryType.LineString
                                oLineString = oGeometry
                                If IsDrawGeometry AndAlso oLineString.NumPoints > 0 Then
                                    PolyPoints.Clear()
                                    oCoordinatesWGS84 = oLineString.Copy.Coordinates.ToList
                                    For ii As Integer = 0 To oCoordinatesWGS84.Count - 1
                                        PointToImagePoint(oCoordinatesWGS84(ii), oData)
                                        PolyPoints.Add(New System.Drawing.Point(oCoordinatesWGS84(ii).X, oCoordinatesWGS84(ii).Y))
                                    Next
                                    oPath = New GraphicsPath
                                    oPath.AddLines(PolyPoints.ToArray)
                                    oLines.Add(oPath)
                                End If
                                If IsDrawText AndAlso oLineString.NumPoints > 0 Then

                                    iPntIcon = GetImagePointFromCoords(oLineString.InteriorPoint.X, oLineString.InteriorPoint.Y, oData)
                                    oTextPoint = New udtTextPoints
                                    oTextPoint.oPoint = New System.Drawing.Point(iPntIcon.Value.X, iPntIcon.Value.Y - 20)
                                    oTextPoint.oPointIcon = iPntIcon
                                    oTextPoint.Text = Geo
                                    oTextPoints.Add(oTextPoint)

                                End If
                        End Select
                    Next

                ' oGeometry, oLineString and oGeometryPoint all refer to the same object here, so
                ' the geometry passed to the projection is the one examined below.
                Case OgcGeometryType.LineString
                    oLineString = oGeometryPoint
                    oGeometry = oLineString
                    _Proj.ProjectGeometry(oGeometryPoint, 4326, oData.EPSG)
                    Select Case oGeometry.OgcGeometryType
                        ' A line that comes back from projection as a multi line is drawn part by
                        ' part.
                        Case OgcGeometryType.MultiLineString
                            oMultiLine_temp = oGeometry
                            For c As Integer = 0 To oMultiLine_temp.NumGeometries - 1
                                oLineString = oMultiLine_temp.Geometries(c)
                                If IsDrawGeometry And oLineString.NumPoints > 0 Then
                                    PolyPoints.Clear()
                                    oCoordinatesWGS84 = oLineString.Copy.Coordinates.ToList
                                    For ii As Integer = 0 To oCoordinatesWGS84.Count - 1
                                        PointToImagePoint(oCoordinatesWGS84(ii), oData)
                                        PolyPoints.Add(New System.Drawing.Point(oCoordinatesWGS84(ii).X, oCoordinatesWGS84(ii).Y))
                                    Next
                                    oPath = New GraphicsPath
                                    oPath.AddLines(PolyPoints.ToArray)
                                    oLines.Add(oPath)
                                End If
                                If IsDrawText AndAlso oLineString.NumPoints > 0 Then

                                    iPntIcon = GetImagePointFromCoords(oLineString.InteriorPoint.X, oLineString.InteriorPoint.Y, oData)
                                    oTextPoint = New udtTextPoints
                                    oTextPoint.oPoint = New System.Drawing.Point(iPntIcon.Value.X, iPntIcon.Value.Y - 20)
                                    oTextPoint.oPointIcon = iPntIcon
                                    oTextPoint.Text = Geo
                                    oTextPoints.Add(oTextPoint)

                                End If
                            Next
                        ' The usual result, a single projected line string: one open path and one
                        ' label raised 20 pixels.
                        Case OgcGeometryType.LineString
                            oLineString = oGeometry
                            If IsDrawGeometry AndAlso oLineString.NumPoints > 0 Then
                                PolyPoints.Clear()
                                oCoordinatesWGS84 = oLineString.Copy.Coordinates.ToList
                                For ii As Integer = 0 To oCoordinatesWGS84.Count - 1
                                    PointToImagePoint(oCoordinatesWGS84(ii), oData)
                                    PolyPoints.Add(New System.Drawing.Point(oCoordinatesWGS84(ii).X, oCoordinatesWGS84(ii).Y))
                                Next
                                oPath = New GraphicsPath
                                oPath.AddLines(PolyPoints.ToArray)
                                oLines.Add(oPath)
                            End If

                            If IsDrawText AndAlso oLineString.NumPoints > 0 Then

                                iPntIcon = GetImagePointFromCoords(oLineString.InteriorPoint.X, oLineString.InteriorPoint.Y, oData)
                                oTextPoint = New udtTextPoints
                                oTextPoint.oPoint = New System.Drawing.Point(iPntIcon.Value.X, iPntIcon.Value.Y - 20)
                                oTextPoint.oPointIcon = iPntIcon
                                oTextPoint.Text = Geo
                                oTextPoints.Add(oTextPoint)

                            End If
                    End Select
            End Select
        Next

        ' True once the query returned rows, whether or not anything was emitted and whether or
        ' not the feature limit stopped the loop early.
        Return True

    End Function

#End Region

End Class
