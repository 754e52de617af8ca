' Builds geometric helpers for the GIS layer. GetRectSQLs lays a grid of Delta-degree cells over a
' WGS84 polygon's bounding box and returns one tagged coordinate filter per cell: contained,
' outside or intersecting. AddToExtent grows a running extent geometry by geometry, and several
' small converters move between coordinate lists, line strings, polygons, envelopes and extents
' through the class's shared Factory. The GetLAEA*Item functions turn a 1 km or 10 km ETRS-LAEA
' cell number, or a point in any projection, into a raster item; every one of them ends in
' CreateRasterItem.
Imports System.Text
Imports DevExpress.Export.Xl
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO
Imports System.Windows.Forms
Imports GMap.NET
Imports NORNERIO.Standard.RessourcenFiles
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports NORNERIO.Standard.GIS.Render

Partial Public Class clsFunctions

    ''' <summary>
    ''' Walks the grid column by column (x outer, y inner) and produces one string per cell in that
    ''' order. Each string starts with a tag such as #CONTAINS#, which is not SQL syntax, followed
    ''' by a bracketed range condition on xWGS84/yWGS84 and, if given, the extra WhereClause.
    ''' Returns an empty list for unsupported geometry, for out-of-range coordinates or when the
    ''' user confirms cancellation.
    ''' </summary>
    Public Function GetRectSQLs(ByVal oPolygonWGS84 As Geometry, Optional ByVal WhereClause As String = "", Optional ByVal oProgress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing, Optional ByVal ProgressInfoText As String = "", Optional ByVal Delta As Double = 0.25) As List(Of String)
        Dim out As New List(Of String)
        Dim oRect As Polygon
        Dim oCoordinates(4) As NetTopologySuite.Geometries.Coordinate
        Dim oIntersect As Geometry
        Dim sLess1 As String
        Dim sLess2 As String
        Dim oSB As New StringBuilder
        Dim xMin As Integer
        Dim yMin As Integer
        Dim xMax As Integer
        Dim yMax As Integer
        Dim iCount As Integer = 0

        ' Only Polygon and MultiPolygon are gridded; any other geometry type yields an empty list.
        If Not TypeOf oPolygonWGS84 Is Polygon And Not TypeOf oPolygonWGS84 Is MultiPolygon Then Return out

        ' Coordinates outside the valid longitude/latitude range mean the geometry is not in
        ' degrees, so nothing is produced.
        If oPolygonWGS84.Envelope.EnvelopeInternal.MinX < -180 Then Return out
        If oPolygonWGS84.Envelope.EnvelopeInternal.MinY < -90 Then Return out
        If oPolygonWGS84.Envelope.EnvelopeInternal.MaxX > 180 Then Return out
        If oPolygonWGS84.Envelope.EnvelopeInternal.MaxY > 90 Then Return out

        ' Snaps the box outward to whole degrees: MinX 7.3 and MaxX 8.6 give xMin 7 and xMax 9.
        ' The +1 also applies when MaxX is already whole, so a MaxX of 8.0 still gives 9.
        xMin = Math.Floor(oPolygonWGS84.Envelope.EnvelopeInternal.MinX)
        yMin = Math.Floor(oPolygonWGS84.Envelope.EnvelopeInternal.MinY)
        xMax = Math.Floor(oPolygonWGS84.Envelope.EnvelopeInternal.MaxX) + 1
        yMax = Math.Floor(oPolygonWGS84.Envelope.EnvelopeInternal.MaxY) + 1

        ' The progress dialog is set up only when the cell count exceeds 50. For example, a 2x2
        ' degree box at Delta 0.25 gives 8*8 = 64 cells, so progress is shown.
        If Not oProgress Is Nothing Then
            ' Assigning the Double quotient to an Integer rounds it, so this count matches the
            ' xSteps/ySteps computed below for the same inputs.
            iCount = (xMax - xMin) / Delta
            iCount = iCount * CInt((yMax - yMin) / Delta)
            If iCount > 50 Then
                If ProgressInfoText = "" Then ProgressInfoText = "Geometrieobjekt wird aufbereitet... Bitte warten..."
                With oProgress
                    .InfoText = ProgressInfoText
                    .MinValue = 0
                    .MaxValue = iCount
                    .Increment = 1
                    .Value = 0
                    .Refresh()
                End With
            End If
        End If

        ' CInt rounds the step count. If Delta does not divide the span evenly, the grid may stop
        ' short of the span or run past it. A span of 2 with Delta 0.3 gives 6.67, rounded to 7
        ' columns that cover 2.1 degrees.
        Dim xSteps As Integer = CInt((xMax - xMin) / Delta)
        Dim ySteps As Integer = CInt((yMax - yMin) / Delta)
        For ix As Integer = 0 To xSteps - 1
            Dim x As Double = xMin + ix * Delta
            For iy As Integer = 0 To ySteps - 1
                Dim y As Double = yMin + iy * Delta
                ' Interior cells use a strict upper bound, so a point on a shared edge falls into
                ' exactly one cell. Only the last column or row includes its upper edge.
                sLess1 = " < "
                sLess2 = " < "
                If ix = xSteps - 1 Then sLess1 = " <= "
                If iy = ySteps - 1 Then sLess2 = " <= "
                ' Closed five-point ring for the current cell, with the first corner repeated at
                ' the end.
                oCoordinates(0) = New Coordinate(x, y)
                oCoordinates(1) = New Coordinate(x, y + Delta)
                oCoordinates(2) = New Coordinate(x + Delta, y + Delta)
                oCoordinates(3) = New Coordinate(x + Delta, y)
                oCoordinates(4) = New Coordinate(x, y)

                CheckCoordinatesForPolygon(oCoordinates)

                oRect = Factory.CreatePolygon(oCoordinates)

                ' Advances the progress bar once per cell, which matches MaxValue = iCount set
                ' above.
                If Not oProgress Is Nothing And iCount > 50 Then
                    oProgress.PerformStep()
                    If oProgress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", oProgress.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            ' Confirming the cancellation throws away all cells built so far and
                            ' returns an empty list. Declining clears the flag and the loop
                            ' carries on with the next cell.
                            Return New List(Of String)
                        Else
                            oProgress.IsCancelClicked = False
                        End If
                    End If
                End If

                ' A cell lying fully inside the polygon keeps its exact cell bounds, with the
                ' half-open upper bounds chosen above.
                If oPolygonWGS84.Contains(oRect) Then
                    oSB.Clear()
                    oSB.Append("#CONTAINS#")
                    oSB.Append("(")
                    ' ToString follows the current culture, which may use a comma as the decimal
                    ' separator. The replacement forces a point, so 7,25 becomes 7.25 in the
                    ' condition text.
                    oSB.Append("xWGS84 >= " & x.ToString.Replace(",", ".") & " AND " & "xWGS84 " & sLess1 & (x + Delta).ToString.Replace(",", ".") & " AND ")
                    oSB.Append("yWGS84 >= " & y.ToString.Replace(",", ".") & " AND " & "yWGS84 " & sLess2 & (y + Delta).ToString.Replace(",", "."))
                    oSB.Append(")")
                    ' The caller's extra condition is wrapped in parentheses so that any OR inside
                    ' it cannot escape the AND with the range.
                    If WhereClause.Trim <> "" Then oSB.Append(" AND (" & WhereClause & ")")
                    out.Add(oSB.ToString)
                Else
                    ' Only computed for cells not fully contained. A zero-area result also covers
                    ' cells that merely touch the polygon along an edge or at a point.
                    oIntersect = oPolygonWGS84.Intersection(oRect)
                    ' Cells with no shared area are still emitted, tagged #OUTSIDE#, so the list
                    ' always holds one entry per cell unless the run is cancelled.
                    If oIntersect.Area = 0 Then
                        oSB.Clear()
                        oSB.Append("#OUTSIDE#")
                        oSB.Append("(")
                        oSB.Append("xWGS84 >= " & x.ToString.Replace(",", ".") & " AND " & "xWGS84 " & sLess1 & (x + Delta).ToString.Replace(",", ".") & " AND ")
                        oSB.Append("yWGS84 >= " & y.ToString.Replace(",", ".") & " AND " & "yWGS84 " & sLess2 & (y + Delta).ToString.Replace(",", "."))
                        oSB.Append(")")
                        If WhereClause.Trim <> "" Then oSB.Append(" AND (" & WhereClause & ")")
                        out.Add(oSB.ToString)
                    Else
                        oSB.Clear()
                        oSB.Append("#INTERSECTS#")
                        oSB.Append("(")
                        ' For partly covered cells the range is narrowed to the bounding box of
                        ' the overlapping part and uses inclusive bounds on both sides. As a
                        ' result it can be smaller than the cell.
                        oSB.Append("xWGS84 >= " & oIntersect.EnvelopeInternal.MinX.ToString.Replace(",", ".") & " AND " & "xWGS84 <= " & oIntersect.EnvelopeInternal.MaxX.ToString.Replace(",", ".") & " AND ")
                        oSB.Append("yWGS84 >= " & oIntersect.EnvelopeInternal.MinY.ToString.Replace(",", ".") & " AND " & "yWGS84 <= " & oIntersect.EnvelopeInternal.MaxY.ToString.Replace(",", "."))
                        oSB.Append(")")
                        If WhereClause.Trim <> "" Then oSB.Append(" AND (" & WhereClause & ")")
                        out.Add(oSB.ToString)
                    End If
                End If
            Next
        Next

        ' The list has xSteps*ySteps entries in column-major order.
        Return out
    End Function

    ''' <summary>
    ''' Widens the ByRef extent so that it also covers the geometry, creating the extent on the
    ''' first call when it is Nothing. Callers can fold a sequence of geometries by passing the same
    ''' variable each time. The result is always True.
    ''' </summary>
    Public Function AddToExtent(ByRef oExtent As Extent, ByVal oGeometry As Geometry) As Boolean

        ' Füge ggf. Envelope von Geometrie hinzu
        If oExtent Is Nothing Then
            ' Es existiert noch kein Envelope -> neu anlegen....
            If TypeOf oGeometry Is Point Then
                ' Eine Punkt-Geometrie erhält keine Extent-Abmessung, sondern Position/Koordinate der Geometrie (genauer Punkt)
                Dim oPoint As Point = oGeometry
                ' A point produces a zero-size extent whose min and max both equal the point's
                ' coordinates.
                oExtent = New Extent(oPoint.X, oPoint.Y, oPoint.X, oPoint.Y)
            Else
                oExtent = New Extent(oGeometry.Envelope.EnvelopeInternal.MinX, oGeometry.Envelope.EnvelopeInternal.MinY, oGeometry.Envelope.EnvelopeInternal.MaxX, oGeometry.Envelope.EnvelopeInternal.MaxY)
            End If
        Else
            ' Envelope existiert bereits und muss ggf. vergrößert/angepasst werden
            If TypeOf oGeometry Is Point Then
                ' Handelt es sich um eine Punktgeometrie ?
                ' Mit einer Punktgeometrie wird der Extent "verkleinert" - hier muss die Position der Geometrie (genauer Punkt) als MinX/MinY und als MaxX/MaxY 
                ' verwendet werden.
                Dim oPoint As Point = oGeometry
                ' Each bound moves outward independently. An extent of 0..10 in x, grown by a
                ' point at x = 12, becomes 0..12.
                If oExtent.MinX > oPoint.X Then oExtent.MinX = oPoint.X
                If oExtent.MinY > oPoint.Y Then oExtent.MinY = oPoint.Y
                If oExtent.MaxX < oPoint.X Then oExtent.MaxX = oPoint.X
                If oExtent.MaxY < oPoint.Y Then oExtent.MaxY = oPoint.Y
            Else
                ' Non-point geometries contribute their envelope's corners, compared bound by
                ' bound like the point case.
                If oExtent.MinX > oGeometry.Envelope.EnvelopeInternal.MinX Then oExtent.MinX = oGeometry.Envelope.EnvelopeInternal.MinX
                If oExtent.MinY > oGeometry.Envelope.EnvelopeInternal.MinY Then oExtent.MinY = oGeometry.Envelope.EnvelopeInternal.MinY
                If oExtent.MaxX < oGeometry.Envelope.EnvelopeInternal.MaxX Then oExtent.MaxX = oGeometry.Envelope.EnvelopeInternal.MaxX
                If oExtent.MaxY < oGeometry.Envelope.EnvelopeInternal.MaxY Then oExtent.MaxY = oGeometry.Envelope.EnvelopeInternal.MaxY
            End If
        End If

        ' No branch can fail, so the return value carries no information.
        Return True

    End Function


    ''' <summary>
    ''' The list order becomes the vertex order of the line.
    ''' </summary>
    Public Function CoordinatesToLineString(ByVal Coordinates As List(Of Coordinate)) As LineString
        Return Factory.CreateLineString(Coordinates.ToArray)
    End Function

    ''' <summary>
    ''' Copies the vertices of a single LineString, Polygon, Point or MultiPoint into a new list.
    ''' Multi-line and multi-polygon inputs, and every other geometry type, return Nothing rather
    ''' than an empty list.
    ''' </summary>
    Public Function GeometryToCoordinates(ByVal Geometry As Geometry) As List(Of Coordinate)
        Dim out As List(Of Coordinate)
        ' These two collection types are rejected outright, so their parts are never flattened
        ' into one list.
        If TypeOf Geometry Is MultiLineString Then Return Nothing
        If TypeOf Geometry Is MultiPolygon Then Return Nothing

        If TypeOf Geometry Is LineString Then
            out = New List(Of Coordinate)
            For Each oC As Coordinate In CType(Geometry, LineString).Coordinates
                out.Add(oC)
            Next
            Return out
        ElseIf TypeOf Geometry Is Polygon Then
            out = New List(Of Coordinate)
            ' For a polygon, NetTopologySuite's Coordinates returns the shell followed by any hole
            ' rings, so the holes' vertices are included in the list.
            For Each oC As Coordinate In CType(Geometry, Polygon).Coordinates
                out.Add(oC)
            Next
            Return out
        ElseIf TypeOf Geometry Is Point Then
            out = New List(Of Coordinate)
            For Each oC As Coordinate In CType(Geometry, Point).Coordinates
                out.Add(oC)
            Next
            Return out
        ElseIf TypeOf Geometry Is MultiPoint Then
            out = New List(Of Coordinate)
            For Each oC As Coordinate In CType(Geometry, MultiPoint).Coordinates
                out.Add(oC)
            Next
            Return out
        End If

        ' Reached only by geometry types not handled above, such as a GeometryCollection.
        Return Nothing
    End Function


    ''' <summary>
    ''' Keeps only the exterior ring, so any holes are dropped; the line is closed because the ring
    ''' is.
    ''' </summary>
    Private Function PolygonToLineString(ByVal Polygon As Polygon) As LineString
        Dim out As LineString

        out = Factory.CreateLineString(Polygon.ExteriorRing.Coordinates)

        Return out
    End Function

    ''' <summary>
    ''' Turns a line into a polygon, first closing it when its first and last vertices differ.
    ''' </summary>
    Private Function LineStringToPolygon(ByVal LineString As LineString) As Polygon
        Dim out As Polygon
        Dim oCoords As Coordinate() = LineString.Coordinates

        ' A line with no coordinates has no index 0, so the input must hold at least one vertex.
        If oCoords(0).X <> oCoords(oCoords.Length - 1).X Or oCoords(0).Y <> oCoords(oCoords.Length - 1).Y Then
            ' ReDim Preserve copies into a new array one element longer, so the line's own
            ' coordinate array is left as it was. A-B-C-D becomes A-B-C-D-A.
            ReDim Preserve oCoords(oCoords.Length)
            oCoords.SetValue(oCoords(0), oCoords.Length - 1)
        End If

        CheckCoordinatesForPolygon(oCoords)

        out = Factory.CreatePolygon(oCoords)

        Return out

    End Function

    ''' <summary>
    ''' Rectangle ring: min/min, min/max, max/max, max/min, then back to the start so the ring is
    ''' closed.
    ''' </summary>
    Public Function EnvelopeToPolygon(ByVal oEnvelope As NetTopologySuite.Geometries.Envelope) As Geometry

        Dim oCoordinates As New List(Of Coordinate)

        oCoordinates.Add(New Coordinate(oEnvelope.MinX, oEnvelope.MinY))
        oCoordinates.Add(New Coordinate(oEnvelope.MinX, oEnvelope.MaxY))
        oCoordinates.Add(New Coordinate(oEnvelope.MaxX, oEnvelope.MaxY))
        oCoordinates.Add(New Coordinate(oEnvelope.MaxX, oEnvelope.MinY))
        oCoordinates.Add(New Coordinate(oEnvelope.MinX, oEnvelope.MinY))

        Return Factory.CreatePolygon(oCoordinates.ToArray)

    End Function

    ''' <summary>
    ''' Unlike LineStringToPolygon, this does not close the ring; the list must already end with its
    ''' first coordinate.
    ''' </summary>
    Public Function PointsToPolygon(ByVal oCoordinates As List(Of Coordinate)) As Geometry

        Return Factory.CreatePolygon(oCoordinates.ToArray)

    End Function

    ''' <summary>
    ''' Same ring order as EnvelopeToPolygon, built from a DotSpatial extent instead of an envelope.
    ''' </summary>
    Public Function ExtentToPolygon(ByVal oExtent As Extent) As Geometry

        Dim oCoordinates As New List(Of Coordinate)

        oCoordinates.Add(New Coordinate(oExtent.MinX, oExtent.MinY))
        oCoordinates.Add(New Coordinate(oExtent.MinX, oExtent.MaxY))
        oCoordinates.Add(New Coordinate(oExtent.MaxX, oExtent.MaxY))
        oCoordinates.Add(New Coordinate(oExtent.MaxX, oExtent.MinY))
        oCoordinates.Add(New Coordinate(oExtent.MinX, oExtent.MinY))

        Return Factory.CreatePolygon(oCoordinates.ToArray)

    End Function

    ''' <summary>
    ''' Builds the item for a 1 km LAEA cell from its nine-digit number. The geometry comes from
    ''' GetLAEA1Extent and stays in LAEA metres.
    ''' </summary>
    Public Function GetLAEA1Item(ByVal LAEA1Num As Integer) As clsRasterItem
        Dim out As clsRasterItem
        Dim oExtent As Extent
        Dim oCoordinates(4) As Coordinate
        Dim X As Integer
        Dim Y As Integer

        ' Only nine-digit numbers starting with 1 are accepted; anything else returns Nothing.
        If LAEA1Num < 100000000 Then Return Nothing
        If LAEA1Num > 199999999 Then Return Nothing

        ' The digits after the leading 1 split into two four-digit groups. For example, 132103345
        ' gives X 3210 and Y 3345, and the name becomes 1kmE3210N3345. Because X and Y are
        ' Integers, any leading zeros of a group do not appear in the name.
        X = LAEA1Num.ToString.Substring(1, 4)
        Y = LAEA1Num.ToString.Substring(5)

        oExtent = clsRasterFunctions.GetLAEA1Extent(LAEA1Num)

        oCoordinates(0) = New Coordinate(oExtent.MinX, oExtent.MinY)
        oCoordinates(1) = New Coordinate(oExtent.MinX, oExtent.MaxY)
        oCoordinates(2) = New Coordinate(oExtent.MaxX, oExtent.MaxY)
        oCoordinates(3) = New Coordinate(oExtent.MaxX, oExtent.MinY)
        oCoordinates(4) = New Coordinate(oExtent.MinX, oExtent.MinY)

        ' The GUID and display name tag the raster system. The 1 km point overload and the 1 km
        ' WGS84 overload pass the same values.
        out = CreateRasterItem(oCoordinates, "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs", "1kmE" & X & "N" & Y, "F7C89558-E1B8-40CF-9F7D-F87325BCF27A", "ETRS-LAEA Raster (Deutschland, 1 km)", LAEA1Num.ToString)

        Return out

    End Function

    ''' <summary>
    ''' Finds the 1 km cell containing a point given in any PROJ4 system.
    ''' </summary>
    Public Function GetLAEA1Item(ByVal X As Double, ByVal Y As Double, ByVal PROJ4 As String) As clsRasterItem
        Dim out As clsRasterItem
        Dim oExtent As Extent
        Dim oCoordinates(4) As Coordinate
        Dim XRaster As Integer
        Dim YRaster As Integer
        Dim LAEA1Num As Integer

        ' The point is projected only when its system differs from the LAEA definition, and a
        ' failed projection returns Nothing. After this step, X and Y are used directly as LAEA
        ' coordinates.
        If Not CoordSys.IsEqualData(PROJ4, "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs") Then
            If Not Proj.ProjectPoint(X, Y, PROJ4, "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs") Then Return Nothing
        End If

        ' Points outside the numbered grid produce a number outside the range checked below and
        ' return Nothing.
        LAEA1Num = clsRasterFunctions.GetLAEA1Num(X, Y)

        If LAEA1Num < 100000000 Then Return Nothing
        If LAEA1Num > 199999999 Then Return Nothing

        XRaster = LAEA1Num.ToString.Substring(1, 4)
        YRaster = LAEA1Num.ToString.Substring(5)

        oExtent = clsRasterFunctions.GetLAEA1Extent(LAEA1Num)

        oCoordinates(0) = New Coordinate(oExtent.MinX, oExtent.MinY)
        oCoordinates(1) = New Coordinate(oExtent.MinX, oExtent.MaxY)
        oCoordinates(2) = New Coordinate(oExtent.MaxX, oExtent.MaxY)
        oCoordinates(3) = New Coordinate(oExtent.MaxX, oExtent.MinY)
        oCoordinates(4) = New Coordinate(oExtent.MinX, oExtent.MinY)

        out = CreateRasterItem(oCoordinates, "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs", "1kmE" & XRaster & "N" & YRaster, "F7C89558-E1B8-40CF-9F7D-F87325BCF27A", "ETRS-LAEA Raster (Deutschland, 1 km)", LAEA1Num.ToString)

        Return out

    End Function

    ''' <summary>
    ''' Same as the 1 km version for 10 km cells, with eight-digit numbers.
    ''' </summary>
    Public Function GetLAEA10Item(ByVal LAEA10Num As Integer) As clsRasterItem
        Dim out As clsRasterItem
        Dim oExtent As Extent
        Dim oCoordinates(4) As Coordinate
        Dim X As Integer
        Dim Y As Integer

        ' Valid numbers run from 10000000 to 10999999, that is, eight digits starting with 10.
        If LAEA10Num < 10000000 Then Return Nothing
        If LAEA10Num > 10999999 Then Return Nothing

        ' After the two-digit prefix, three digits give X and three give Y. For example, 10432321
        ' yields the name 10kmE432N321.
        X = LAEA10Num.ToString.Substring(2, 3)
        Y = LAEA10Num.ToString.Substring(5)

        oExtent = clsRasterFunctions.GetLAEA10Extent(LAEA10Num)

        oCoordinates(0) = New Coordinate(oExtent.MinX, oExtent.MinY)
        oCoordinates(1) = New Coordinate(oExtent.MinX, oExtent.MaxY)
        oCoordinates(2) = New Coordinate(oExtent.MaxX, oExtent.MaxY)
        oCoordinates(3) = New Coordinate(oExtent.MaxX, oExtent.MinY)
        oCoordinates(4) = New Coordinate(oExtent.MinX, oExtent.MinY)

        out = CreateRasterItem(oCoordinates, "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs", "10kmE" & X & "N" & Y, "F03D4475-DBE3-4B01-94E4-11175C754D3F", "ETRS-LAEA Raster (Deutschland, 10 km)", LAEA10Num.ToString)

        Return out

    End Function

    ''' <summary>
    ''' Point lookup for 10 km cells; the flow matches the 1 km point overload, including the
    ''' projection step and the range check.
    ''' </summary>
    Public Function GetLAEA10Item(ByVal X As Double, ByVal Y As Double, ByVal PROJ4 As String) As clsRasterItem
        Dim out As clsRasterItem
        Dim oExtent As Extent
        Dim oCoordinates(4) As Coordinate
        Dim XRaster As Integer
        Dim YRaster As Integer
        Dim LAEA10Num As Integer

        If Not CoordSys.IsEqualData(PROJ4, "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs") Then
            If Not Proj.ProjectPoint(X, Y, PROJ4, "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs") Then Return Nothing
        End If

        LAEA10Num = clsRasterFunctions.GetLAEA10Num(X, Y)

        If LAEA10Num < 10000000 Then Return Nothing
        If LAEA10Num > 10999999 Then Return Nothing

        XRaster = LAEA10Num.ToString.Substring(2, 3)
        YRaster = LAEA10Num.ToString.Substring(5)

        oExtent = clsRasterFunctions.GetLAEA10Extent(LAEA10Num)

        oCoordinates(0) = New Coordinate(oExtent.MinX, oExtent.MinY)
        oCoordinates(1) = New Coordinate(oExtent.MinX, oExtent.MaxY)
        oCoordinates(2) = New Coordinate(oExtent.MaxX, oExtent.MaxY)
        oCoordinates(3) = New Coordinate(oExtent.MaxX, oExtent.MinY)
        oCoordinates(4) = New Coordinate(oExtent.MinX, oExtent.MinY)

        out = CreateRasterItem(oCoordinates, "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs", "10kmE" & XRaster & "N" & YRaster, "F03D4475-DBE3-4B01-94E4-11175C754D3F", "ETRS-LAEA Raster (Deutschland, 10 km)", LAEA10Num.ToString)

        Return out

    End Function


    ''' <summary>
    ''' Finds the 10 km cell for a point as above, but returns its corners in longitude/latitude
    ''' instead of LAEA metres.
    ''' </summary>
    Public Function GetLAEA10ItemWGS84(ByVal X As Double, ByVal Y As Double, ByVal PROJ4 As String) As clsRasterItem
        Dim out As clsRasterItem
        Dim oExtent As Extent
        Dim oCoordinates(4) As Coordinate
        Dim XRaster As Integer
        Dim YRaster As Integer
        Dim LAEA10Num As Integer
        Dim XX As Double
        Dim YY As Double

        If Not CoordSys.IsEqualData(PROJ4, "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs") Then
            If Not Proj.ProjectPoint(X, Y, PROJ4, "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs") Then Return Nothing
        End If

        LAEA10Num = clsRasterFunctions.GetLAEA10Num(X, Y)

        If LAEA10Num < 10000000 Then Return Nothing
        If LAEA10Num > 10999999 Then Return Nothing

        XRaster = LAEA10Num.ToString.Substring(2, 3)
        YRaster = LAEA10Num.ToString.Substring(5)

        oExtent = clsRasterFunctions.GetLAEA10Extent(LAEA10Num)

        ' Each corner is reprojected on its own, so the result is a general quadrilateral in
        ' degrees rather than an axis-aligned box. The first corner fills both slot 0 and slot 4
        ' to close the ring.
        XX = oExtent.MinX
        YY = oExtent.MinY
        Proj.ProjectPoint(XX, YY, 3035, 4326)
        oCoordinates(0) = New Coordinate(XX, YY)
        oCoordinates(4) = New Coordinate(XX, YY)
        XX = oExtent.MinX
        YY = oExtent.MaxY
        Proj.ProjectPoint(XX, YY, 3035, 4326)
        oCoordinates(1) = New Coordinate(XX, YY)
        XX = oExtent.MaxX
        YY = oExtent.MaxY
        Proj.ProjectPoint(XX, YY, 3035, 4326)
        oCoordinates(2) = New Coordinate(XX, YY)
        XX = oExtent.MaxX
        YY = oExtent.MinY
        Proj.ProjectPoint(XX, YY, 3035, 4326)
        oCoordinates(3) = New Coordinate(XX, YY)

        ' The stored PROJ4 is the geographic WGS84 definition, which matches the reprojected
        ' corners.
        out = CreateRasterItem(oCoordinates, "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs", "10kmE" & XRaster & "N" & YRaster, "F03D4475-DBE3-4B01-94E4-11175C754D3F", "ETRS-LAEA Raster (Deutschland, 10 km)", LAEA10Num.ToString)

        Return out

    End Function

    ''' <summary>
    ''' 1 km counterpart of GetLAEA10ItemWGS84, using the 1 km number range and digit split.
    ''' </summary>
    Public Function GetLAEA1ItemWGS84(ByVal X As Double, ByVal Y As Double, ByVal PROJ4 As String) As clsRasterItem
        Dim out As clsRasterItem
        Dim oExtent As Extent
        Dim oCoordinates(4) As Coordinate
        Dim XRaster As Integer
        Dim YRaster As Integer
        Dim LAEA1Num As Integer
        Dim XX As Double
        Dim YY As Double

        If Not CoordSys.IsEqualData(PROJ4, "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs") Then
            If Not Proj.ProjectPoint(X, Y, PROJ4, "+proj=laea +lat_0=52 +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs") Then Return Nothing
        End If

        LAEA1Num = clsRasterFunctions.GetLAEA1Num(X, Y)

        If LAEA1Num < 100000000 Then Return Nothing
        If LAEA1Num > 199999999 Then Return Nothing

        XRaster = LAEA1Num.ToString.Substring(1, 4)
        YRaster = LAEA1Num.ToString.Substring(5)

        oExtent = clsRasterFunctions.GetLAEA1Extent(LAEA1Num)

        XX = oExtent.MinX
        YY = oExtent.MinY
        Proj.ProjectPoint(XX, YY, 3035, 4326)
        oCoordinates(0) = New Coordinate(XX, YY)
        oCoordinates(4) = New Coordinate(XX, YY)
        XX = oExtent.MinX
        YY = oExtent.MaxY
        Proj.ProjectPoint(XX, YY, 3035, 4326)
        oCoordinates(1) = New Coordinate(XX, YY)
        XX = oExtent.MaxX
        YY = oExtent.MaxY
        Proj.ProjectPoint(XX, YY, 3035, 4326)
        oCoordinates(2) = New Coordinate(XX, YY)
        XX = oExtent.MaxX
        YY = oExtent.MinY
        Proj.ProjectPoint(XX, YY, 3035, 4326)
        oCoordinates(3) = New Coordinate(XX, YY)

        out = CreateRasterItem(oCoordinates, "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs", "1kmE" & XRaster & "N" & YRaster, "F7C89558-E1B8-40CF-9F7D-F87325BCF27A", "ETRS-LAEA Raster (Deutschland, 1 km)", LAEA1Num.ToString)

        Return out

    End Function

    ''' <summary>
    ''' Fills a raster item from a ring of corners plus its metadata; RasterID becomes the item's
    ''' Value.
    ''' </summary>
    Private Function CreateRasterItem(ByVal Points() As Coordinate, ByVal PROJ4 As String, ByVal Name As String, ByVal RasterSystemGUID As String, ByVal RasterSystemName As String, ByVal RasterID As String) As clsRasterItem
        Dim out As New clsRasterItem

        ' At least four corners are needed; shorter arrays return Nothing.
        If Points.Length < 4 Then Return Nothing

        With out
            .PROJ4 = PROJ4
            .Name = Name
            .RasterSystemGUID = RasterSystemGUID
            .RasterSystemName = RasterSystemName
            .Value = RasterID

            ' Only the first four points are copied, so the fifth, ring-closing point that the
            ' callers supply is ignored.
            .X1 = Points(0).X
            .X2 = Points(1).X
            .X3 = Points(2).X
            .X4 = Points(3).X
            .Y1 = Points(0).Y
            .Y2 = Points(1).Y
            .Y3 = Points(2).Y
            .Y4 = Points(3).Y
        End With

        out.CheckRaster()

        Return out
    End Function

End Class
