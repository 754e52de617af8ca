' Moves geometry between NetTopologySuite and the GMap overlays of the map form, in both
' directions. AddPoints reprojects point geometries to the WGS PROJ4 string when needed, widens
' the two zoom extents and draws red markers on OL_Points. SetUserGeometrys replaces the contents
' of the three user overlays with routes, polygons and markers built from lon/lat geometries.
' GetUserGeometries reads those overlays back into NTS geometries, merges overlapping polygons
' through CheckGeometryListItem and, when AllowUserDrawOnlyOne is set, may pack the list into one
' multi-geometry. Throughout, NTS X is treated as longitude and Y as latitude.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Drawing.Drawing2D
Imports NetTopologySuite.Geometries
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data

Partial Public Class frmMapGMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Feld"

#End Region

#Region "Props"
#End Region


#Region "NOTE COORD◄ FuncName:"
#End Region
#Region "NOTE COORD► FuncName:"
#Region "NOTE GEOM◄ FuncName:"
#End Region
#Region "NOTE GEOM► FuncName:"
    Public Sub AddPoints(Geometrys As List(Of clsMapGeometry))
        ' The shared coordinate system object is set to WGS first, so the per-geometry IsEqual
        ' test below compares each geometry's PROJ4 against WGS.
        If _App.NetObjects.CoordSys.IsEqual(cProj4WGS) = False Then
            _App.NetObjects.CoordSys.FromPROJ4String(cProj4WGS)
        End If

        ' Only this overlay is cleared; the zoom extents are not reset here, so they keep growing
        ' across calls.
        OL_Points.Markers.Clear()
        Dim oPoint As NetTopologySuite.Geometries.Point
        Dim oMultiPoint As NetTopologySuite.Geometries.MultiPoint

        Dim oMapGeometryPoint As clsMapGeometry
        For iPnt = 0 To Geometrys.Count - 1
            oMapGeometryPoint = Geometrys.Item(iPnt)
            ' Geometries without a PROJ4 string are used as they are and taken to be lon/lat
            ' already.
            If oMapGeometryPoint.PROJ4 IsNot Nothing Then
                If _App.NetObjects.CoordSys.IsEqual(oMapGeometryPoint.PROJ4) = False Then
                    ' The return value is not used; afterwards the PROJ4 tag is set to WGS, so a
                    ' second call with the same object skips the projection.
                    _App.NetObjects.Projection.ProjectGeometry(oMapGeometryPoint.Geometry, oMapGeometryPoint.PROJ4, cProj4WGS)
                    oMapGeometryPoint.PROJ4 = cProj4WGS
                End If
            End If
            ' _Geom_ZoomExtent covers only geometries flagged IsZoomTo, while _Geom_ZoomExtent_All
            ' below covers every geometry; each starts from the first envelope it sees and is then
            ' widened by ExpandExtent.
            If oMapGeometryPoint.IsZoomTo = True Then
                If _Geom_ZoomExtent Is Nothing Then
                    _Geom_ZoomExtent = New Extent(oMapGeometryPoint.Geometry.EnvelopeInternal)
                Else
                    ExpandExtent(_Geom_ZoomExtent, oMapGeometryPoint.Geometry)
                End If
            End If
            If _Geom_ZoomExtent_All Is Nothing Then
                _Geom_ZoomExtent_All = New Extent(oMapGeometryPoint.Geometry.EnvelopeInternal)
            Else
                ExpandExtent(_Geom_ZoomExtent_All, oMapGeometryPoint.Geometry)
            End If
            ' Only Point and MultiPoint are drawn; any other geometry type still widens the
            ' extents but adds no marker.
            If TypeOf oMapGeometryPoint.Geometry Is NetTopologySuite.Geometries.Point Then
                oPoint = DirectCast(oMapGeometryPoint.Geometry, NetTopologySuite.Geometries.Point)

                ' PointLatLng takes latitude first, so Y goes before X: a point with X 8.5 and Y
                ' 47.3 becomes lat 47.3, lng 8.5.
                Dim om0 As New GMarkerGoogle(New PointLatLng(oPoint.Y, oPoint.X), GMarkerGoogleType.red_small)
                om0.ToolTipMode = MarkerTooltipMode.Never
                om0.ToolTipText = ""
                ' om1 is a second reference to the same marker, not a copy.
                Dim om1 As GMarkerGoogle = om0
                OL_Points.Markers.Add(om1)
            ElseIf TypeOf oMapGeometryPoint.Geometry Is NetTopologySuite.Geometries.MultiPoint Then
                oMultiPoint = DirectCast(oMapGeometryPoint.Geometry, NetTopologySuite.Geometries.MultiPoint)
                ' Each member of the MultiPoint gets its own marker, so one input geometry can add
                ' several markers.
                For ipt = 0 To oMultiPoint.NumGeometries - 1
                    oPoint = DirectCast(oMultiPoint.Geometries(ipt), NetTopologySuite.Geometries.Point)

                    Dim om0 As New GMarkerGoogle(New PointLatLng(oPoint.Y, oPoint.X), GMarkerGoogleType.red_small)
                    om0.ToolTipMode = MarkerTooltipMode.Never
                    om0.ToolTipText = ""
                    Dim om1 As GMarkerGoogle = om0
                    OL_Points.Markers.Add(om1)
                Next
            End If
        Next
    End Sub

#Region "NOTE USR▼ FuncName:"

    Public Sub SetUserGeometrys(Geometrys As List(Of Geometry))
        ' Unlike AddPoints, the coordinate system is set to WGS unconditionally and no geometry is
        ' reprojected, so the input must already hold longitude in X and latitude in Y.
        _App.NetObjects.CoordSys.FromPROJ4String(cProj4WGS)

        ' All three user overlays are emptied, so the call replaces rather than adds to what the
        ' user drew; an empty list leaves the map with no user geometry.
        Me.OL_User_Lines.Routes.Clear()
        Me.OL_User_Points.Markers.Clear()
        Me.OL_User_Polygons.Polygons.Clear()

        Dim oPoint As NetTopologySuite.Geometries.Point
        Dim oLineString As NetTopologySuite.Geometries.LineString
        Dim oPolygon As NetTopologySuite.Geometries.Polygon
        Dim oMultiPoint As NetTopologySuite.Geometries.MultiPoint
        Dim oMultiLineString As NetTopologySuite.Geometries.MultiLineString
        Dim oMultiPolygon As NetTopologySuite.Geometries.MultiPolygon

        ' The OGC type decides the overlay: lines become blue routes, polygons red polygons,
        ' points red markers; types not matched here, such as GeometryCollection, add nothing.
        For Each oGeometry As Geometry In Geometrys
            Select Case oGeometry.OgcGeometryType
                Case NetTopologySuite.Geometries.OgcGeometryType.LineString
                    oLineString = DirectCast(oGeometry, NetTopologySuite.Geometries.LineString)
                    Dim points As List(Of PointLatLng) = New List(Of PointLatLng)()
                    ' Each coordinate becomes a PointLatLng with Y as latitude and X as longitude;
                    ' the empty list created just above is replaced by this one.
                    points = oLineString.Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList()
                    Dim oGMapRoute As New GMapRoute(points, "")
                    oGMapRoute.Stroke = New Pen(Color.Blue, 2)

                    OL_User_Lines.Routes.Add(oGMapRoute)
                Case NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                    oMultiLineString = DirectCast(oGeometry, NetTopologySuite.Geometries.MultiLineString)
                    ' Each part of a MultiLineString becomes a separate route, so
                    ' GetUserGeometries later sees them as separate lines.
                    For ilines = 0 To oMultiLineString.Count - 1
                        oLineString = oMultiLineString(ilines)
                        Dim points As List(Of PointLatLng) = New List(Of PointLatLng)()
                        points = oLineString.Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList()
                        Dim oGMapRoute As New GMapRoute(points, "")

                        oGMapRoute.Stroke = New Pen(Color.Blue, 2)

                        OL_User_Lines.Routes.Add(oGMapRoute)
                    Next
                Case NetTopologySuite.Geometries.OgcGeometryType.Polygon
                    oPolygon = DirectCast(oGeometry, NetTopologySuite.Geometries.Polygon)
                    ' Without holes the polygon's Coordinates are just the exterior ring,
                    ' including its closing point, so a plain GMapPolygon is enough.
                    If oPolygon.Holes.Length = 0 Then
                        Dim points As List(Of PointLatLng) = New List(Of PointLatLng)()

                        points = oPolygon.Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList()

                        Dim oGMapPolygon As New GMapPolygon(points, "")

                        oGMapPolygon.Stroke = New Pen(Color.Red, 2)
                        Me.OL_User_Polygons.Polygons.Add(oGMapPolygon)
                    Else
                        Dim points As List(Of PointLatLng) = New List(Of PointLatLng)()

                        ' With holes, the exterior ring feeds a GMapPolygonHole and each interior
                        ' ring is added through AddNormalHole; a polygon with two holes adds two
                        ' rings.
                        points = oPolygon.ExteriorRing.Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList()
                        Dim oGMapPolyHole As New GMapPolygonHole(points, "")
                        For ihole = 0 To oPolygon.Holes.Length - 1
                            points.Clear()
                            ' Interior rings are LinearRing, a LineString subtype, which is why
                            ' this cast succeeds.
                            points = DirectCast(oPolygon.Holes(ihole), NetTopologySuite.Geometries.LineString).Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList()
                            oGMapPolyHole.AddNormalHole(points)
                        Next
                        oGMapPolyHole.Stroke = New Pen(Color.Red, 2)

                        Me.OL_User_Polygons.Polygons.Add(oGMapPolyHole)
                    End If
                Case NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                    oMultiPolygon = DirectCast(oGeometry, NetTopologySuite.Geometries.MultiPolygon)
                    ' Each member polygon is drawn on its own, using the same hole / no-hole split
                    ' as the single Polygon case.
                    For ipoly = 0 To oMultiPolygon.Count - 1
                        oPolygon = DirectCast(oMultiPolygon(ipoly), NetTopologySuite.Geometries.Polygon)
                        If oPolygon.Holes.Length = 0 Then
                            Dim points As List(Of PointLatLng) = New List(Of PointLatLng)()

                            points = oPolygon.Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList()

                            Dim oGMapPolygon As New GMapPolygon(points, "")

                            oGMapPolygon.Stroke = New Pen(Color.Red, 2)
                            Me.OL_User_Polygons.Polygons.Add(oGMapPolygon)
                        Else
                            Dim points As List(Of PointLatLng) = New List(Of PointLatLng)()

                            points = oPolygon.ExteriorRing.Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList()
                            Dim oGMapPolyHole As New GMapPolygonHole(points, "")
                            For ihole = 0 To oPolygon.Holes.Length - 1
                                points.Clear()
                                points = DirectCast(oPolygon.Holes(ihole), NetTopologySuite.Geometries.LineString).Coordinates.Select(Function(e) New PointLatLng(e.Y, e.X)).ToList()
                                oGMapPolyHole.AddNormalHole(points)
                            Next
                            oGMapPolyHole.Stroke = New Pen(Color.Red, 2)

                            Me.OL_User_Polygons.Polygons.Add(oGMapPolyHole)
                        End If

                    Next
                ' Points use the same small red marker with tooltips off as AddPoints, but go on
                ' OL_User_Points.
                Case NetTopologySuite.Geometries.OgcGeometryType.Point
                    oPoint = DirectCast(oGeometry, NetTopologySuite.Geometries.Point)
                    Dim oNewPoint As GMapMarker
                    oNewPoint = New GMarkerGoogle(New PointLatLng(oPoint.Y, oPoint.X), GMarkerGoogleType.red_small)
                    oNewPoint.ToolTipMode = MarkerTooltipMode.Never
                    oNewPoint.ToolTipText = ""
                    Me.OL_User_Points.Markers.Add(oNewPoint)
                Case NetTopologySuite.Geometries.OgcGeometryType.MultiPoint
                    oMultiPoint = DirectCast(oGeometry, NetTopologySuite.Geometries.MultiPoint)
                    For ipt = 0 To oMultiPoint.Count - 1
                        oPoint = DirectCast(oMultiPoint(ipt), NetTopologySuite.Geometries.Point)
                        Dim oNewPoint As GMapMarker
                        oNewPoint = New GMarkerGoogle(New PointLatLng(oPoint.Y, oPoint.X), GMarkerGoogleType.red_small)
                        oNewPoint.ToolTipMode = MarkerTooltipMode.Never
                        oNewPoint.ToolTipText = ""
                        Me.OL_User_Points.Markers.Add(oNewPoint)
                    Next
            End Select

        Next


    End Sub
    ''' <summary> Ruft alle eingetragenen User-Geometrys ab. </summary>
    Public Function GetUserGeometries() As List(Of Geometry)
        ' Points, then lines, then polygons are appended to this one list, so the result is
        ' ordered by overlay kind and, within each kind, by overlay order.
        Dim lstGeometry As New List(Of Geometry)
        Dim lstPoints As List(Of PointLatLng)
        Dim oCoordArray() As NetTopologySuite.Geometries.Coordinate
        Dim oPointsArray() As NetTopologySuite.Geometries.Point
        Dim oLineStringsArray() As NetTopologySuite.Geometries.LineString
        Dim oPolygonsArray() As NetTopologySuite.Geometries.Polygon
        Dim oPolyHole As GMapPolygonHole
        Dim oLinearRing As LinearRing = Nothing
        Dim oNetTopoLinearRing As LinearRing
        Dim oHoleLinearRing As List(Of LinearRing)

        Dim oNewGeometry As Geometry

        If OL_User_Points.Markers.Count > 0 Then
            For Each oMarker As GMapMarker In OL_User_Points.Markers
                ' Marker positions are turned back into NTS order, longitude as X and latitude as
                ' Y, the reverse of how they were drawn.
                oNewGeometry = Me._App.NetObjects.CreatePoint(oMarker.Position.Lng, oMarker.Position.Lat)
                lstGeometry.Add(oNewGeometry)
            Next

            ' With AllowUserDrawOnlyOne set and more than one entry, the list is replaced by a
            ' single MultiPoint; a single point stays a plain Point.
            If lstGeometry.Count > 1 AndAlso AllowUserDrawOnlyOne = True Then
                ReDim oPointsArray(lstGeometry.Count - 1)
                For iPoint = 0 To lstGeometry.Count - 1
                    oPointsArray(iPoint) = New NetTopologySuite.Geometries.Point(lstGeometry(iPoint).Coordinate.X, lstGeometry(iPoint).Coordinate.Y)
                Next
                lstGeometry.Clear()
                lstGeometry.Add(Me._App.NetObjects.Factory.CreateMultiPoint(oPointsArray))
            End If
        End If

        If OL_User_Lines.Routes.Count > 0 Then
            For Each oLine As GMapRoute In OL_User_Lines.Routes
                lstPoints = oLine.Points

                ' The array has exactly one slot per route point, so a route of 3 points gives a
                ' 3-coordinate LineString.
                ReDim oCoordArray(lstPoints.Count - 1)
                For i As Integer = 0 To lstPoints.Count - 1
                    oCoordArray(i) = New NetTopologySuite.Geometries.Coordinate(lstPoints(i).Lng, lstPoints(i).Lat)
                Next

                oNewGeometry = Me._App.NetObjects.Factory.CreateLineString(oCoordArray)
                lstGeometry.Add(oNewGeometry)
            Next

            ' Same packing as for points: more than one entry with AllowUserDrawOnlyOne becomes a
            ' single MultiLineString.
            If lstGeometry.Count > 1 AndAlso AllowUserDrawOnlyOne = True Then
                ReDim oLineStringsArray(lstGeometry.Count - 1)
                For iLine = 0 To lstGeometry.Count - 1
                    oLineStringsArray(iLine) = lstGeometry(iLine)
                Next
                lstGeometry.Clear()
                lstGeometry.Add(Me._App.NetObjects.Factory.CreateMultiLineString(oLineStringsArray))
            End If

        End If
        If OL_User_Polygons.Polygons.Count > 0 Then
            For Each oPolygon As GMapPolygon In OL_User_Polygons.Polygons

                ' Polygons with holes and plain polygons take different paths: the hole type
                ' carries its interior rings in LstPointHoles.
                If TypeOf oPolygon Is GMapPolygonHole = True Then
                    oPolyHole = DirectCast(oPolygon, GMapPolygonHole)
                    lstPoints = oPolygon.Points
                    ' The exterior ring is built only when the polygon has at least two points;
                    ' its coordinates are taken as stored, without adding a closing point.
                    If lstPoints.Count >= 2 Then
                        ReDim oCoordArray(lstPoints.Count - 1)
                        For i As Integer = 0 To lstPoints.Count - 1
                            oCoordArray(i) = New NetTopologySuite.Geometries.Coordinate(lstPoints(i).Lng, lstPoints(i).Lat)
                        Next

                        oLinearRing = Me._App.NetObjects.Factory.CreateLinearRing(oCoordArray)
                    End If

                    oHoleLinearRing = New List(Of LinearRing)
                    For Each lstHoles As List(Of PointLatLng) In oPolyHole.LstPointHoles
                        ReDim oCoordArray(lstHoles.Count - 1)
                        For i As Integer = 0 To lstHoles.Count - 1
                            oCoordArray(i) = New NetTopologySuite.Geometries.Coordinate(lstHoles(i).Lng, lstHoles(i).Lat)
                        Next
                        ' Hole rings with fewer than three coordinates are skipped, and a null
                        ' ring from the factory is not added.
                        If oCoordArray.Count > 2 Then
                            oNetTopoLinearRing = Me._App.NetObjects.Factory.CreateLinearRing(oCoordArray)
                            If oNetTopoLinearRing IsNot Nothing Then
                                oHoleLinearRing.Add(oNetTopoLinearRing)
                            End If
                        End If
                    Next

                    If oLinearRing IsNot Nothing Then
                        ' The polygon is built from the exterior ring plus every hole ring that
                        ' passed the checks above.
                        oNewGeometry = Me._App.NetObjects.Factory.CreatePolygon(oLinearRing, oHoleLinearRing.ToArray)
                        lstGeometry.Add(oNewGeometry)
                    End If
                Else
                    lstPoints = oPolygon.Points
                    If lstPoints.Count >= 2 Then
                        ' Closing the ring: if last equals first the array has one slot per point,
                        ' otherwise one slot more so the first point can be repeated at the end.
                        ' Example: points A, B, C give an array of 4 holding A, B, C, A; points A,
                        ' B, C, A give the same 4 slots with nothing added.
                        If lstPoints(lstPoints.Count - 1).Lng = lstPoints(0).Lng AndAlso lstPoints(lstPoints.Count - 1).Lat = lstPoints(0).Lat Then
                            ReDim oCoordArray(lstPoints.Count - 1)
                        Else
                            ReDim oCoordArray(lstPoints.Count)
                        End If
                        For i As Integer = 0 To lstPoints.Count - 1
                            oCoordArray(i) = New NetTopologySuite.Geometries.Coordinate(lstPoints(i).Lng, lstPoints(i).Lat)
                        Next

                        If Not (lstPoints(lstPoints.Count - 1).Lng = lstPoints(0).Lng AndAlso lstPoints(lstPoints.Count - 1).Lat = lstPoints(0).Lat) Then
                            oCoordArray(oCoordArray.Count - 1) = New NetTopologySuite.Geometries.Coordinate(lstPoints(0).Lng, lstPoints(0).Lat)
                        End If

                        oNewGeometry = Me._App.NetObjects.Factory.CreatePolygon(oCoordArray)
                        lstGeometry.Add(oNewGeometry)
                    End If
                End If
            Next
            ' Walking from the end backward, each later polygon is checked against earlier ones;
            ' removing the item at i never shifts the lower indexes still to be visited. Points
            ' and lines in the list are skipped by CheckGeometryListItem.
            If lstGeometry.Count > 1 Then
                For i As Integer = lstGeometry.Count - 1 To 0 Step -1
                    CheckGeometryListItem(lstGeometry, i)
                Next
            End If

            ' After merging, more than one remaining entry is packed into one MultiPolygon when
            ' AllowUserDrawOnlyOne is set.
            If lstGeometry.Count > 1 AndAlso AllowUserDrawOnlyOne = True Then
                ReDim oPolygonsArray(lstGeometry.Count - 1)
                For iPoly = 0 To lstGeometry.Count - 1
                    oPolygonsArray(iPoly) = lstGeometry(iPoly)
                Next
                lstGeometry.Clear()
                lstGeometry.Add(Me._App.NetObjects.Factory.CreateMultiPolygon(oPolygonsArray))
            End If
        End If


        ' An empty list is returned when all three overlays are empty.
        Return lstGeometry
    End Function

    ''' <summary>
    ''' Compares the polygon at CheckIndex with each earlier polygon, nearest first, and folds it
    ''' into the first one it touches whose union is still a single polygon. The polygon at
    ''' CheckIndex is then removed, so the list shrinks by at most one per call. Index 0 has nothing
    ''' before it and is left alone. Items that are not polygons are left alone.
    ''' </summary>
    Private Sub CheckGeometryListItem(ByRef oList As List(Of Geometry), CheckIndex As Integer)
        ' Index 0 has no earlier item to compare with, and an index past the end returns without
        ' change.
        If CheckIndex = 0 Then Exit Sub
        If CheckIndex >= oList.Count Then Exit Sub
        If Not TypeOf oList(CheckIndex) Is NetTopologySuite.Geometries.Polygon Then Exit Sub
        Dim oRemovePoly As NetTopologySuite.Geometries.Polygon = oList(CheckIndex)
        Dim oPoly As NetTopologySuite.Geometries.Polygon

        ' Candidates are scanned from CheckIndex-1 down to 0, so the nearest earlier polygon is
        ' tried first; non-polygons are passed over.
        For i As Integer = CheckIndex - 1 To 0 Step -1
            If Not TypeOf oList(i) Is NetTopologySuite.Geometries.Polygon Then Continue For
            oPoly = oList(i)
            ' If the earlier polygon contains this one, this one is cut out of it: a 0-10 square
            ' containing a 2-4 square becomes the 0-10 square with a 2-4 hole, and the small
            ' square is dropped.
            If oPoly.Contains(oRemovePoly) = True Then
                oList(i) = oPoly.Difference(oRemovePoly)
                oList.RemoveAt(CheckIndex)
                Exit For
            ElseIf oRemovePoly.Contains(oPoly) = True Then
                oList(i) = oPoly.Union(oRemovePoly)
                oList.RemoveAt(CheckIndex)
                Exit For
            ElseIf oPoly.Intersects(oRemovePoly) = True Then
                Dim oUnion As Geometry = oPoly.Union(oRemovePoly)
                If TypeOf oUnion Is NetTopologySuite.Geometries.Polygon Then
                    oList(i) = oUnion
                    oList.RemoveAt(CheckIndex)
                    Exit For
                End If
            End If
        Next

    End Sub

#End Region
#End Region
#Region "NOTE GEOM◄ FuncName:"
#End Region
#End Region

End Class
