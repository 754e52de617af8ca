' Holds the map form's public settings for drawing permissions, the find point and its raster
' cell, and geometry overlays. The three Geom_ setters follow one path: they set the shared
' coordinate system to Proj4WGS, clear their overlay, reproject any item whose PROJ4 differs, grow
' the zoom extents, and turn each polygon, line or point into GMap shapes plus markers. The
' extents _Geom_ZoomExtent and _Geom_ZoomExtent_All are shared by all three setters and keep
' growing across calls, so ClearZoomExtent has to run before a new set of data should start a
' fresh zoom area. UserGeometries and UserGeometrieCount read back what was drawn on the three
' user overlays.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.GIS
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports DotSpatial.Topology
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.DATA
Imports NORNERIO.Standard.TourExplorer
Imports NORNERIO.MultiBaseCS.Options
Imports NORNERIO.Standard.Components

Partial Public Class frmMapGMap
    Inherits Form

    ''' <summary>
    ''' Gets or sets a value indicating whether [allow user draw polygons].
    ''' </summary>
    ''' <value><c>true</c> if [allow user draw polygons]; otherwise, <c>false</c>.</value>
    Public Property AllowUserDrawPolygons() As Boolean
        Get
            ' Plain accessor for the polygon drawing permission; this file stores the flag but
            ' does not read it anywhere else.
            Return _AllowUserDrawPolygons
        End Get
        Set(ByVal value As Boolean)
            _AllowUserDrawPolygons = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether [allow user draw points].
    ''' </summary>
    ''' <value><c>true</c> if [allow user draw points]; otherwise, <c>false</c>.</value>
    Public Property AllowUserDrawPoints() As Boolean
        Get
            Return _AllowUserDrawPoints
        End Get
        Set(ByVal value As Boolean)
            _AllowUserDrawPoints = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether [allow user draw lines].
    ''' </summary>
    ''' <value><c>true</c> if [allow user draw lines]; otherwise, <c>false</c>.</value>
    Public Property AllowUserDrawLines() As Boolean
        Get
            Return _AllowUserDrawLines
        End Get
        Set(ByVal value As Boolean)
            _AllowUserDrawLines = value
        End Set
    End Property

    ''' <summary>
    ''' Gets a value indicating whether this instance is apply coordinates.
    ''' </summary>
    ''' <value><c>true</c> if this instance is apply coordinates; otherwise, <c>false</c>.</value>
    Public ReadOnly Property IsApplyCoordinates() As Boolean
        Get
            ' Read-only here; _ApplyCoordinates is only read in this file, so whatever sets it
            ' lies outside these properties.
            Return Me._ApplyCoordinates
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating whether this instance is apply geometries.
    ''' </summary>
    ''' <value><c>true</c> if this instance is apply geometries; otherwise, <c>false</c>.</value>
    Public ReadOnly Property IsApplyGeometries() As Boolean
        Get
            Return Me._ApplyGeometries
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the zoom to raster.
    ''' </summary>
    ''' <value>The zoom to raster.</value>
    Public Property ZoomToRaster() As Integer
        Get
            ' Stored as given, with no range check on the zoom level.
            Return Me._ZoomToRaster
        End Get
        Set(ByVal value As Integer)
            Me._ZoomToRaster = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the name of the place.
    ''' </summary>
    ''' <value>The name of the place.</value>
    Public Property PlaceName() As String
        Get
            Return _PlaceName
        End Get
        Set(ByVal value As String)
            ' Surrounding blanks are removed on store, so " Wien " is kept as "Wien"; a Nothing
            ' value cannot be passed because Trim is called on it directly.
            _PlaceName = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether [allow edit].
    ''' </summary>
    ''' <value><c>true</c> if [allow edit]; otherwise, <c>false</c>.</value>
    Public Property AllowEdit() As Boolean
        Get
            Return _AllowEdit
        End Get
        Set(ByVal value As Boolean)
            _AllowEdit = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether this instance is show bundeslaender.
    ''' </summary>
    ''' <value><c>true</c> if this instance is show bundeslaender; otherwise, <c>false</c>.</value>
    Public Property IsShowBundeslaender() As Boolean
        Get
            Return _IsShowBundeslaender
        End Get
        Set(ByVal value As Boolean)
            _IsShowBundeslaender = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the fundpunkt raster item.
    ''' </summary>
    ''' <value>The fundpunkt raster item.</value>
    Public ReadOnly Property FundpunktRasterItem() As clsRasterItem
        Get
            ' With no find point set there is no cell to look up, so Nothing is returned instead
            ' of calling a raster.
            If _Fundpunkt Is Nothing Then Return Nothing
            ' Austria looks the point up in the Raster grid, and every other Bundesland uses
            ' RasterGerman; for those other states this property and FundpunktRasterItemGerman
            ' give the same result.
            If _Bundesland.Bundesland = Bundesland.Austria Then
                Return _Bundesland.Raster.GetRasterItemByGeo(_Fundpunkt.X, _Fundpunkt.Y, _Fundpunkt.PROJ4)
            Else
                Return _Bundesland.RasterGerman.GetRasterItemByGeo(_Fundpunkt.X, _Fundpunkt.Y, _Fundpunkt.PROJ4)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the fundpunkt raster item german.
    ''' </summary>
    ''' <value>The fundpunkt raster item german.</value>
    Public ReadOnly Property FundpunktRasterItemGerman() As clsRasterItem
        Get
            If _Fundpunkt Is Nothing Then Return Nothing
            ' Always uses the German grid, whatever the Bundesland, and passes the point's own
            ' PROJ4 so the raster can handle coordinates that are not in its own system.
            Return _Bundesland.RasterGerman.GetRasterItemByGeo(_Fundpunkt.X, _Fundpunkt.Y, _Fundpunkt.PROJ4)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the fundpunkt.
    ''' </summary>
    ''' <value>The fundpunkt.</value>
    Public Property Fundpunkt() As clsFundpunkt
        Get
            Return _Fundpunkt
        End Get
        Set(ByVal value As clsFundpunkt)
            ' The field is assigned before SetFundpunkt runs, so anything that routine reads
            ' through _Fundpunkt or this property already sees the new point.
            _Fundpunkt = value
            SetFundpunkt()
        End Set
    End Property

    ''' <summary>
    ''' Sets the geom_ polygons.
    ''' </summary>
    ''' <value>The geom_ polygons.</value>
    Public WriteOnly Property Geom_Polygons() As List(Of clsGeometry)
        Set(ByVal value As List(Of clsGeometry))
            ' Provides GetCenterPoint, which places the one marker drawn for each polygon
            ' geometry.
            Dim func As New clsFunctions
            Try
                ' Sets the shared CoordSys to WGS first, so the IsEqual test inside the loop
                ' compares each item's PROJ4 against WGS and nothing else.
                _App.NetObjects.CoordSys.FromPROJ4String(Proj4WGS)
                ' A new list replaces the old drawing; the polygons and their center markers are
                ' removed together so that no marker is left without its shape.
                OL_Polygons.Polygons.Clear()
                OL_Polygons.Markers.Clear()
                For i As Integer = 0 To value.Count - 1
                    ' The inner Try means an item that throws is skipped, and the loop goes on
                    ' with the rest of the list.
                    Try
                    Dim g As clsGeometry = value(i)
                    ' Only items that are not already in WGS are projected; after that their PROJ4
                    ' is set to Proj4WGS, so a later pass over the same item skips the projection.
                    If _App.NetObjects.CoordSys.IsEqual(g.PROJ4) = False Then
                        'Project the geometry
                        _App.NetObjects.Projection.ProjectGeometry(g.Geometry, g.PROJ4, Proj4WGS)
                        'Set the new PROJ4 information
                        g.PROJ4 = Proj4WGS
                    End If
                    ' Only items flagged IsZoomTo add to _Geom_ZoomExtent. The first such item
                    ' creates the extent from its envelope, and later ones widen it.
                    If g.IsZoomTo = True Then
                        If _Geom_ZoomExtent Is Nothing Then
                            _Geom_ZoomExtent = New DotSpatial.Data.Extent(g.Geometry.EnvelopeInternal)
                        Else
                            ExpandExtent(_Geom_ZoomExtent, g.Geometry)
                        End If
                    End If
                    ' Every item, flagged or not, adds to _Geom_ZoomExtent_All. ClearZoomExtent
                    ' does not reset this extent.
                    If _Geom_ZoomExtent_All Is Nothing Then
                        _Geom_ZoomExtent_All = New DotSpatial.Data.Extent(g.Geometry.EnvelopeInternal)
                    Else
                        ExpandExtent(_Geom_ZoomExtent_All, g.Geometry)
                    End If
                    ' Only Polygon and MultiPolygon are drawn here. A geometry of any other type
                    ' still widens the extents above but adds no shape.
                    If TypeOf g.Geometry Is Polygon Then
                        Dim pa As Polygon = g.Geometry
                        Dim l As New List(Of PointLatLng)
                        For j As Integer = 0 To pa.NumPoints - 1
                            ' PointLatLng takes latitude first, so Y goes before X. For example,
                            ' the coordinate X=16.37, Y=48.21 becomes lat 48.21, lng 16.37.
                            l.Add(New PointLatLng(pa.Coordinates(j).Y, pa.Coordinates(j).X))
                        Next
                        Dim p As New GMapPolygon(l, "")
                        With p
                            .Stroke = New Pen(g.LineColor, g.LineWidth)
                        End With
                        OL_Polygons.Polygons.Add(p)
                        'Insert a center marker
                        Dim c As Coordinate = func.GetCenterPoint(pa)
                        ' The same Y-before-X swap applies to the center point. The tooltip is
                        ' switched off, so the marker only shows the position.
                        Dim pll As New PointLatLng(c.Y, c.X)
                        Dim marker As New GMarkerGoogle(pll, GMarkerGoogleType.red_dot) With {.ToolTipMode = MarkerTooltipMode.Never,
                                                                                              .ToolTipText = ""}
                        OL_Polygons.Markers.Add(marker)
                    ElseIf TypeOf g.Geometry Is MultiPolygon Then
                        ' Each part of the MultiPolygon becomes its own GMapPolygon with the
                        ' item's pen, but only one marker is placed, at the center of the whole
                        ' MultiPolygon.
                        Dim ma As MultiPolygon = g.Geometry
                        For j As Integer = 0 To ma.NumGeometries - 1
                            Dim pa As Polygon = ma.Geometries(j)
                            Dim l As New List(Of PointLatLng)
                            For k As Integer = 0 To pa.NumPoints - 1
                                l.Add(New PointLatLng(pa.Coordinates(k).Y, pa.Coordinates(k).X))
                            Next
                            Dim p As New GMapPolygon(l, "")
                            With p
                                .Stroke = New Pen(g.LineColor, g.LineWidth)
                            End With
                            OL_Polygons.Polygons.Add(p)
                        Next
                        'Insert a center marker
                        Dim c As Coordinate = func.GetCenterPoint(ma)
                        ' One red_dot marker per item, so a MultiPolygon with three parts adds
                        ' three polygons but a single marker.
                        Dim pll As New PointLatLng(c.Y, c.X)
                        Dim marker As New GMarkerGoogle(pll, GMarkerGoogleType.red_dot) With {.ToolTipMode = MarkerTooltipMode.Never,
                                                                                              .ToolTipText = ""}
                        OL_Polygons.Markers.Add(marker)
                    End If

                    Catch exItem As Exception
                    End Try
                Next
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Sets the geom_ lines.
    ''' </summary>
    ''' <value>The geom_ lines.</value>
    Public WriteOnly Property Geom_Lines() As List(Of clsGeometry)
        Set(ByVal value As List(Of clsGeometry))
            Dim func As New clsFunctions
            Try
                ' Works the same way as Geom_Polygons, but for lines. The CoordSys is reset to WGS
                ' before the loop, and the routes and markers are cleared so that the new list
                ' replaces the old one.
                _App.NetObjects.CoordSys.FromPROJ4String(Proj4WGS)
                OL_Lines.Routes.Clear()
                OL_Lines.Markers.Clear()
                For i As Integer = 0 To value.Count - 1
                    Try
                    Dim g As clsGeometry = value(i)
                    If _App.NetObjects.CoordSys.IsEqual(g.PROJ4) = False Then
                        'Project the geometry
                        _App.NetObjects.Projection.ProjectGeometry(g.Geometry, g.PROJ4, Proj4WGS)
                        'Set the new PROJ4 information
                        g.PROJ4 = Proj4WGS
                    End If
                    ' Line items add to the same two shared extents as polygons and points, so
                    ' zooming covers the union of all three lists that were set.
                    If g.IsZoomTo = True Then
                        If _Geom_ZoomExtent Is Nothing Then
                            _Geom_ZoomExtent = New DotSpatial.Data.Extent(g.Geometry.EnvelopeInternal)
                        Else
                            ExpandExtent(_Geom_ZoomExtent, g.Geometry)
                        End If
                    End If
                    If _Geom_ZoomExtent_All Is Nothing Then
                        _Geom_ZoomExtent_All = New DotSpatial.Data.Extent(g.Geometry.EnvelopeInternal)
                    Else
                        ExpandExtent(_Geom_ZoomExtent_All, g.Geometry)
                    End If
                    ' LineString and MultiLineString are drawn as GMapRoute objects; any other
                    ' geometry type only affects the extents.
                    If TypeOf g.Geometry Is LineString Then
                        Dim l As LineString = g.Geometry
                        Dim la As New List(Of PointLatLng)
                        For j As Integer = 0 To l.NumPoints - 1
                            la.Add(New PointLatLng(l.Coordinates(j).Y, l.Coordinates(j).X))
                        Next
                        ' GMapRoute is an open path, so the last point is not joined back to the
                        ' first, unlike a GMapPolygon.
                        Dim p As New GMapRoute(la, "")
                        With p
                            .Stroke = New Pen(g.LineColor, g.LineWidth)
                        End With
                        OL_Lines.Routes.Add(p)
                        'Insert a center marker
                        Dim c As Coordinate = func.GetCenterPoint(l)
                        ' blue_small marks the line's center, which keeps it apart from the red
                        ' markers used for polygons and points.
                        Dim pll As New PointLatLng(c.Y, c.X)
                        Dim marker As New GMarkerGoogle(pll, GMarkerGoogleType.blue_small) With {.ToolTipMode = MarkerTooltipMode.Never,
                                                                                                 .ToolTipText = ""}
                        OL_Lines.Markers.Add(marker)
                    ElseIf TypeOf g.Geometry Is MultiLineString Then
                        ' One route is drawn per part, while the single center marker is computed
                        ' over the whole MultiLineString.
                        Dim ml As MultiLineString = g.Geometry
                        For j As Integer = 0 To ml.NumGeometries - 1
                            Dim l As LineString = ml.Geometries(j)
                            Dim la As New List(Of PointLatLng)
                            For k As Integer = 0 To l.NumPoints - 1
                                la.Add(New PointLatLng(l.Coordinates(k).Y, l.Coordinates(k).X))
                            Next
                            Dim p As New GMapRoute(la, "")
                            With p
                                .Stroke = New Pen(g.LineColor, g.LineWidth)
                            End With
                            OL_Lines.Routes.Add(p)
                        Next
                        'Insert a center marker
                        Dim c As Coordinate = func.GetCenterPoint(ml)
                        Dim pll As New PointLatLng(c.Y, c.X)
                        Dim marker As New GMarkerGoogle(pll, GMarkerGoogleType.blue_small) With {.ToolTipMode = MarkerTooltipMode.Never,
                                                                                                 .ToolTipText = ""}
                        OL_Lines.Markers.Add(marker)
                    End If

                    Catch exItem As Exception
                    End Try
                Next
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Sets the geom_ points.
    ''' </summary>
    ''' <value>The geom_ points.</value>
    Public WriteOnly Property Geom_Points() As List(Of clsGeometry)
        Set(ByVal value As List(Of clsGeometry))
            Try
                ' Only markers are cleared for points, because this overlay holds no routes or
                ' polygons.
                _App.NetObjects.CoordSys.FromPROJ4String(Proj4WGS)
                OL_Points.Markers.Clear()
                For i As Integer = 0 To value.Count - 1
                    Try
                    Dim g As clsGeometry = value(i)
                    If _App.NetObjects.CoordSys.IsEqual(g.PROJ4) = False Then
                        'Project the geometry
                        _App.NetObjects.Projection.ProjectGeometry(g.Geometry, g.PROJ4, Proj4WGS)
                        'Set the new PROJ4 information
                        g.PROJ4 = Proj4WGS
                    End If
                    If g.IsZoomTo = True Then
                        If _Geom_ZoomExtent Is Nothing Then
                            _Geom_ZoomExtent = New DotSpatial.Data.Extent(g.Geometry.EnvelopeInternal)
                        Else
                            ExpandExtent(_Geom_ZoomExtent, g.Geometry)
                        End If
                    End If
                    If _Geom_ZoomExtent_All Is Nothing Then
                        _Geom_ZoomExtent_All = New DotSpatial.Data.Extent(g.Geometry.EnvelopeInternal)
                    Else
                        ExpandExtent(_Geom_ZoomExtent_All, g.Geometry)
                    End If
                    ' Point and MultiPoint each give one red_small marker per point; no center
                    ' marker is added, because the point marks itself.
                    If TypeOf g.Geometry Is NetTopologySuite.Geometries.Point Then
                        Dim p As NetTopologySuite.Geometries.Point = g.Geometry
                        ' Latitude comes from Y and longitude from X, the same swap used for
                        ' polygons and lines.
                        Dim pl As New PointLatLng(p.Y, p.X)
                        Dim marker As New GMarkerGoogle(pl, GMarkerGoogleType.red_small) With {.ToolTipMode = MarkerTooltipMode.Never,
                                                                                               .ToolTipText = ""}
                        OL_Points.Markers.Add(marker)
                    ElseIf TypeOf g.Geometry Is MultiPoint Then
                        Dim mp As MultiPoint = g.Geometry
                        For j As Integer = 0 To mp.NumGeometries - 1
                            ' A MultiPoint with four members adds four separate markers to
                            ' OL_Points.
                            Dim p As NetTopologySuite.Geometries.Point = mp.Geometries(j)
                            Dim pl As New PointLatLng(p.Y, p.X)
                            Dim marker As New GMarkerGoogle(pl, GMarkerGoogleType.red_small) With {.ToolTipMode = MarkerTooltipMode.Never,
                                                                                                   .ToolTipText = ""}
                            OL_Points.Markers.Add(marker)
                        Next
                    End If
                    Catch exItem As Exception
                    End Try
                Next

            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Gets the user geometrie count.
    ''' </summary>
    ''' <value>The user geometrie count.</value>
    Public ReadOnly Property UserGeometrieCount() As Integer
        Get
            ' Counts drawn objects, not vertices. For example, two user points, one line and three
            ' polygons give 2 + 1 + 3 = 6.
            Dim count As Integer = 0
            count += OL_User_Points.Markers.Count
            count += OL_User_Lines.Routes.Count
            count += OL_User_Polygons.Polygons.Count
            Return count
        End Get
    End Property

    ''' <summary>
    ''' Gets the user geometries.
    ''' </summary>
    ''' <value>The user geometries.</value>
    Public ReadOnly Property UserGeometries() As List(Of Geometry)
        Get
            ' The order of results is fixed: all points first, then lines, then polygons, each
            ' kept in the order of its overlay collection.
            Dim g As Geometry
            Dim geomList As New List(Of Geometry)
            Dim points As New List(Of PointLatLng)
            If OL_User_Points.Markers.Count > 0 Then
                For Each m As GMapMarker In OL_User_Points.Markers
                    ' Coordinates are turned back from lat/lng to X=longitude, Y=latitude, the
                    ' reverse of the swap used when drawing.
                    g = New NetTopologySuite.Geometries.Point(m.Position.Lng, m.Position.Lat)
                    geomList.Add(g)
                Next
            End If
            If OL_User_Lines.Routes.Count > 0 Then
                For Each r As GMapRoute In OL_User_Lines.Routes
                    points = r.Points
                    ' The array is sized from the route's point count, so the LineString keeps
                    ' every vertex in drawing order.
                    Dim coords(points.Count - 1) As Coordinate
                    For i As Integer = 0 To points.Count - 1
                        coords(i) = New Coordinate(points(i).Lng, points(i).Lat)
                    Next
                    g = New LineString(coords)
                    geomList.Add(g)
                Next
            End If
            If OL_User_Polygons.Polygons.Count > 0 Then
                For Each p As GMapPolygon In OL_User_Polygons.Polygons
                    points = p.Points
                    Dim coords(points.Count - 1) As Coordinate
                    For i As Integer = 0 To points.Count - 1
                        coords(i) = New Coordinate(points(i).Lng, points(i).Lat)
                    Next
                    ' The polygon's points form the shell of a LinearRing with no holes, and the
                    ' geometry carries no PROJ4, only raw WGS lat/lng values.
                    g = New Polygon(New LinearRing(coords))
                    geomList.Add(g)
                Next
            End If
            Return geomList
        End Get
    End Property

    ''' <summary>
    ''' Clears the zoom extent.
    ''' </summary>
    Public Sub ClearZoomExtent()
        ' Only the IsZoomTo extent is reset; the next IsZoomTo item in a Geom_ setter then starts
        ' it again from its own envelope.
        _Geom_ZoomExtent = Nothing
    End Sub

End Class
