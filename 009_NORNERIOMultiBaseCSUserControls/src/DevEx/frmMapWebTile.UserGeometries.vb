' Moves geometries between NetTopologySuite objects and the map form's overlays, in both
' directions. AddPoints reprojects incoming geometries to the WGS PROJ4 definition when needed,
' grows the zoom extents and draws their points as markers. SetUserGeometrys fills the user
' overlays for lines, points and polygons from geometries given in longitude/latitude.
' GetUserGeometries reads those same user overlays back into geometries, and can merge them into
' one multi-geometry when AllowUserDrawOnlyOne is set. Overlay content uses PunktLatLng with
' latitude first, while geometries keep X as longitude and Y as latitude, so every conversion
' swaps the order.
Imports NORNERIO.Standard.WebTile

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls.My.Resources
Imports NORNERIO.MultiBaseCS.Tables

Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core

Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraVerticalGrid

Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.WebTile.Geometrie

Namespace DevEx
Partial Public Class frmMapWebTile
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Replaces the markers in OL_Points with the points of the given geometries. Geometries are
    ''' changed in place, so reprojected ones keep their new coordinates and PROJ4 afterwards. The
    ''' two zoom extents are only grown here and never reset, so repeated calls widen them across
    ''' all batches.
    ''' </summary>
    Public Sub AddPoints(Geometrys As List(Of clsMapGeometry))

        Dim dummy = _App.NetObjects.CoordSys.FromPROJ4String(cProj4WGS)
        OL_Points.Markierungen.Clear()

        For i As Integer = 0 To Geometrys.Count - 1

            With Geometrys(i)

                ' Reprojection happens only when the geometry's PROJ4 differs. Setting PROJ4 to
                ' the WGS string afterwards marks the geometry as done, so a later call with the
                ' same object skips the projection.
                If Not _App.NetObjects.CoordSys.IsEqual(.PROJ4) Then
                    _App.NetObjects.Projection.ProjectGeometry(.Geometry, .PROJ4, cProj4WGS)
                    .PROJ4 = cProj4WGS
                End If

                ' _Geom_ZoomExtent covers only geometries flagged IsZoomTo, while
                ' _Geom_ZoomExtent_All covers every geometry. Each extent starts from the first
                ' envelope it sees and is then widened by ExpandExtent.
                If .IsZoomTo Then
                    If _Geom_ZoomExtent Is Nothing Then
                        _Geom_ZoomExtent = New Ausdehnung(.Geometry.EnvelopeInternal)
                    Else
                        ExpandExtent(_Geom_ZoomExtent, .Geometry)
                    End If
                End If

                If _Geom_ZoomExtent_All Is Nothing Then
                    _Geom_ZoomExtent_All = New Ausdehnung(.Geometry.EnvelopeInternal)
                Else
                    ExpandExtent(_Geom_ZoomExtent_All, .Geometry)
                End If

                Dim Punkt As Point

                Dim MultiPunkte As MultiPoint

                ' Only Point and MultiPoint produce markers. Lines and polygons still count toward
                ' the extents above but are not drawn here. Y is passed as latitude and X as
                ' longitude.
                If TypeOf .Geometry Is Point Then

                    Punkt = .Geometry
                    OL_Points.Markierungen.Add(NeueMarkierung(New PunktLatLng(Punkt.Y, Punkt.X), Steuerung.Nadelart.Keine, "", Steuerung.HinweisArt.Immer))

                ElseIf TypeOf .Geometry Is MultiPoint Then

                    MultiPunkte = .Geometry

                    ' One marker is added per member point, so a MultiPoint with 3 members adds 3
                    ' markers.
                    For j = 0 To MultiPunkte.NumGeometries - 1

                        Punkt = MultiPunkte.Geometries(j)
                        OL_Points.Markierungen.Add(NeueMarkierung(New PunktLatLng(Punkt.Y, Punkt.X), Steuerung.Nadelart.Keine, "", Steuerung.HinweisArt.Immer))

                    Next j

                End If

            End With

        Next i

    End Sub
    ''' <summary>
    ''' Replaces the user overlays for lines, points and polygons with the given geometries.
    ''' Coordinates are used as given, without reprojection, so X and Y must already be longitude
    ''' and latitude. Geometry types not listed in the Select Case, such as a geometry collection,
    ''' add nothing.
    ''' </summary>
    Public Sub SetUserGeometrys(Geometrys As List(Of Geometry))

        Dim dummy = _App.NetObjects.CoordSys.FromPROJ4String(cProj4WGS)

        OL_User_Lines.Linienzuege.Clear()
        OL_User_Points.Markierungen.Clear()
        OL_User_Polygons.Vielecke.Clear()

        For Each Geometrie In Geometrys

            Dim Punkte As List(Of PunktLatLng)

            Select Case Geometrie.OgcGeometryType

                ' A single line becomes one blue polyline of width 2.
                Case NetTopologySuite.Geometries.OgcGeometryType.LineString


                    Dim Polyline As LineString = Geometrie
                    Punkte = Polyline.Coordinates.Select(Function(e) New PunktLatLng(e.Y, e.X)).ToList

                    Dim Linie As New Steuerung.Linienzug(Punkte, "")
                    With Linie
                        .Linienfarbe = Color.Blue
                        .Linienstaerke = 2
                    End With
                    OL_User_Lines.Linienzuege.Add(Linie)


                Case NetTopologySuite.Geometries.OgcGeometryType.MultiLineString


                    Dim MultiPolyline As MultiLineString = Geometrie

                    ' Each member line becomes its own polyline, styled like a single LineString,
                    ' so a MultiLineString of 3 parts adds 3 entries to Linienzuege.
                    For i As Integer = 0 To MultiPolyline.Count - 1

                        Dim Polyline As LineString = MultiPolyline(i)
                        Punkte = Polyline.Coordinates.Select(Function(e) New PunktLatLng(e.Y, e.X)).ToList

                        Dim Linie As New Steuerung.Linienzug(Punkte, "")
                        With Linie
                            .Linienfarbe = Color.Blue
                            .Linienstaerke = 2
                        End With
                        OL_User_Lines.Linienzuege.Add(Linie)

                    Next i


                Case NetTopologySuite.Geometries.OgcGeometryType.Polygon


                    Dim Polygon As Polygon = Geometrie

                    ' Without holes, the polygon's full coordinate list equals its exterior ring.
                    ' With holes, only the exterior ring forms the outline and each hole is added
                    ' separately, so hole vertices do not end up in the outline.
                    Select Case Polygon.Holes.Length

                        Case 0

                            Punkte = Polygon.Coordinates.Select(Function(e) New PunktLatLng(e.Y, e.X)).ToList

                            Dim Flaeche As New Steuerung.Vieleck(Punkte, "")
                            With Flaeche
                                .Linienfarbe = Color.Red
                                .Linienstaerke = 2
                            End With
                            OL_User_Polygons.Vielecke.Add(Flaeche)

                        Case Else

                            Punkte = Polygon.ExteriorRing.Coordinates.Select(Function(e) New PunktLatLng(e.Y, e.X)).ToList

                            Dim Flaeche As New Steuerung.Vieleck(Punkte, "")
                            With Flaeche

                                Dim Liste As List(Of List(Of PunktLatLng))
                                ' Loecher is taken from the Vieleck and extended directly, and
                                ' each hole becomes one point list in it.
                                For i As Integer = 0 To Polygon.Holes.Length - 1
                                    Liste = .Loecher
                                    Liste.Add(DirectCast(Polygon.Holes(i), LineString).Coordinates.Select(Function(e) New PunktLatLng(e.Y, e.X)).ToList)
                                Next i

                                .Linienfarbe = Color.Red
                                .Linienstaerke = 2
                            End With
                            OL_User_Polygons.Vielecke.Add(Flaeche)

                    End Select

                Case NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon


                    Dim MultiPolygon As MultiPolygon = Geometrie

                    ' Each member polygon becomes a separate Vieleck, with the same hole handling
                    ' and red styling as a single Polygon.
                    For j As Integer = 0 To MultiPolygon.Count - 1

                        Dim Polygon As Polygon = MultiPolygon(j)

                        Select Case Polygon.Holes.Length

                            Case 0

                                Punkte = Polygon.Coordinates.Select(Function(e) New PunktLatLng(e.Y, e.X)).ToList

                                Dim Flaeche As New Steuerung.Vieleck(Punkte, "")
                                With Flaeche
                                    .Linienfarbe = Color.Red
                                    .Linienstaerke = 2
                                End With
                                OL_User_Polygons.Vielecke.Add(Flaeche)

                            Case Else

                                Punkte = Polygon.ExteriorRing.Coordinates.Select(Function(e) New PunktLatLng(e.Y, e.X)).ToList

                                Dim Flaeche As New Steuerung.Vieleck(Punkte, "")
                                With Flaeche

                                    Dim Liste As List(Of List(Of PunktLatLng))
                                    For i As Integer = 0 To Polygon.Holes.Length - 1
                                        Liste = .Loecher
                                        Liste.Add(DirectCast(Polygon.Holes(i), LineString).Coordinates.Select(Function(e) New PunktLatLng(e.Y, e.X)).ToList)
                                    Next i

                                    .Linienfarbe = Color.Red
                                    .Linienstaerke = 2
                                End With
                                OL_User_Polygons.Vielecke.Add(Flaeche)

                        End Select

                    Next j


                ' Points and multipoint members become markers in OL_User_Points, built the same
                ' way AddPoints builds its markers.
                Case NetTopologySuite.Geometries.OgcGeometryType.Point

                    Dim Punkt As Point = Geometrie
                    OL_User_Points.Markierungen.Add(NeueMarkierung(New PunktLatLng(Punkt.Y, Punkt.X), Steuerung.Nadelart.Keine, "", Steuerung.HinweisArt.Immer))

                Case NetTopologySuite.Geometries.OgcGeometryType.MultiPoint

                    Dim MultiPunkte As MultiPoint = Geometrie

                    For j = 0 To MultiPunkte.NumGeometries - 1

                        Dim Punkt As Point = MultiPunkte.Geometries(j)
                        OL_User_Points.Markierungen.Add(NeueMarkierung(New PunktLatLng(Punkt.Y, Punkt.X), Steuerung.Nadelart.Keine, "", Steuerung.HinweisArt.Immer))

                    Next j

            End Select

        Next

    End Sub

    ''' <summary>
    ''' Builds geometries from what the user overlays currently hold, in the order points, lines,
    ''' polygons, all in one list. Coordinates come back as X = longitude and Y = latitude. With
    ''' AllowUserDrawOnlyOne set, each section may collapse the list into a single multi-geometry.
    ''' </summary>
    Public Function GetUserGeometries() As List(Of Geometry)

        Dim Geometry_User As New List(Of Geometry)
        Dim Geometry_This As Geometry = Nothing

        If OL_User_Points.Markierungen.Count > 0 Then

            For Each Marker In OL_User_Points.Markierungen
                Geometry_This = _App.NetObjects.CreatePoint(Marker.Position.Lng, Marker.Position.Lat)
                Geometry_User.Add(Geometry_This)
            Next

            ' The merge counts the whole list, so 4 markers become one MultiPoint with 4 members
            ' instead of 4 separate Points.
            If Geometry_User.Count > 1 AndAlso AllowUserDrawOnlyOne Then
                Dim Punkte(Geometry_User.Count - 1) As Point
                For i As Integer = 0 To Geometry_User.Count - 1
                    Punkte(i) = New Point(Geometry_User(i).Coordinate.X, Geometry_User(i).Coordinate.Y)
                Next
                Geometry_User.Clear()
                Geometry_User.Add(_App.NetObjects.Factory.CreateMultiPoint(Punkte))
            End If

        End If

        ' Each polyline maps vertex by vertex to a LineString, keeping the drawing order.
        If OL_User_Lines.Linienzuege.Count > 0 Then

            For Each Linienzug In OL_User_Lines.Linienzuege

                With Linienzug.Punkte
                    Dim Coordinaten(.Count - 1) As Coordinate

                    For i As Integer = 0 To .Count - 1
                        Coordinaten(i) = New Coordinate(.Item(i).Lng, .Item(i).Lat)
                    Next i

                    Geometry_This = _App.NetObjects.Factory.CreateLineString(Coordinaten)
                    Geometry_User.Add(Geometry_This)
                End With

            Next

            ' Geometry_User is shared by all three sections, so this count and the array below
            ' include every item already in the list, not only the lines just added.
            If Geometry_User.Count > 1 AndAlso AllowUserDrawOnlyOne Then
                Dim Linien(Geometry_User.Count - 1) As LineString
                For i As Integer = 0 To Geometry_User.Count - 1
                    Linien(i) = Geometry_User(i)
                Next
                Geometry_User.Clear()
                Geometry_User.Add(_App.NetObjects.Factory.CreateMultiLineString(Linien))
            End If

        End If

        If OL_User_Polygons.Vielecke.Count > 0 Then

            For Each Polygon In OL_User_Polygons.Vielecke

                ' Vieleck entries carry holes and are converted ring by ring. Any other overlay
                ' entry is treated as a plain outline in the Else branch.
                If TypeOf Polygon Is Steuerung.Vieleck Then

                    Dim MyPolygon As Steuerung.Vieleck = Polygon

                    With MyPolygon.Punkte

                        Dim ExteriorRing As LinearRing = Nothing
                        ' An outline with fewer than 2 points gets no exterior ring, and the
                        ' polygon is then skipped below, holes included.
                        If .Count >= 2 Then

                            Dim Coordianten_ExteriorRing(.Count - 1) As Coordinate

                            For i As Integer = 0 To .Count - 1
                                Coordianten_ExteriorRing(i) = New Coordinate(.Item(i).Lng, .Item(i).Lat)
                            Next

                            ExteriorRing = _App.NetObjects.Factory.CreateLinearRing(Coordianten_ExteriorRing)

                        End If

                        Dim InteriorRings As New List(Of LinearRing)
                        Dim Coordianten_InteriorRing() As Coordinate

                        For Each Ring As List(Of PunktLatLng) In MyPolygon.Loecher

                            ReDim Coordianten_InteriorRing(Ring.Count - 1)

                            For k As Integer = 0 To Ring.Count - 1
                                With Ring(k)
                                    Coordianten_InteriorRing(k) = New Coordinate(.Lng, .Lat)
                                End With
                            Next k

                            ' Holes with 2 coordinates or fewer are dropped; longer ones become
                            ' interior rings of the polygon.
                            If Coordianten_InteriorRing.Count > 2 Then
                                Dim InteriorRing As LinearRing = _App.NetObjects.Factory.CreateLinearRing(Coordianten_InteriorRing)
                                If Not InteriorRing Is Nothing Then InteriorRings.Add(InteriorRing)
                            End If

                        Next

                        If Not ExteriorRing Is Nothing Then
                            Geometry_This = _App.NetObjects.Factory.CreatePolygon(ExteriorRing, InteriorRings.ToArray)
                            Geometry_User.Add(Geometry_This)
                        End If

                    End With

                Else

                    ' The outline is closed here if needed: the array gets one extra slot when the
                    ' last point differs from the first. For example, A, B, C becomes A, B, C, A
                    ' with 4 coordinates, while A, B, C, A is copied as is.
                    With Polygon.Punkte

                        If .Count >= 2 Then
                            Dim coordinaten() As Coordinate

                            If (.Item(.Count - 1).Lng = .Item(0).Lng) AndAlso (.Item(.Count - 1).Lat = .Item(0).Lat) Then
                                ReDim coordinaten(.Count - 1)
                            Else
                                ReDim coordinaten(.Count)
                            End If

                            For i As Integer = 0 To .Count - 1
                                coordinaten(i) = New Coordinate(.Item(i).Lng, .Item(i).Lat)
                            Next

                            If Not ((.Item(.Count - 1).Lng = .Item(0).Lng) AndAlso (.Item(.Count - 1).Lat = .Item(0).Lat)) Then
                                coordinaten(coordinaten.Count - 1) = New Coordinate(.Item(0).Lng, .Item(0).Lat)
                            End If

                            Geometry_This = _App.NetObjects.Factory.CreatePolygon(coordinaten)

                            Geometry_User.Add(Geometry_This)
                        End If

                    End With

                End If

            Next

            ' Walking the indexes from the end means that, if CheckGeometryListItem removes the
            ' entry at ix, the entries still to be visited keep their positions.
            If Geometry_User.Count > 1 Then
                For ix As Integer = Geometry_User.Count - 1 To 0 Step -1
                    CheckGeometryListItem(Geometry_User, ix)
                Next
            End If

            ' Collapses the list into one MultiPolygon. The DirectCast expects every entry still
            ' in the list to be a Polygon.
            If Geometry_User.Count > 1 AndAlso AllowUserDrawOnlyOne Then
                Dim Polygone(Geometry_User.Count - 1) As Polygon
                For i As Integer = 0 To Geometry_User.Count - 1
                    Polygone(i) = DirectCast(Geometry_User(i), Polygon)
                Next
                Geometry_User.Clear()
                Geometry_User.Add(_App.NetObjects.Factory.CreateMultiPolygon(Polygone))
            End If

        End If

        ' When all overlays are empty, the result is an empty list, not Nothing.
        Return Geometry_User

    End Function

End Class
End Namespace
