' Routes the map form's context-menu tags to map tools, display toggles and zoom actions, and
' reloads the map control, optionally first deleting the visible tiles from a cache database. It
' keeps the polygon fill brush and overlay visibility in step with the form's flags. AddPolygons
' and AddLines convert geometries to WGS and turn them into polygons and polylines on their
' overlay layers. Each call first clears its own layer, so it replaces what that layer held. The
' zoom extents _Geom_ZoomExtent and _Geom_ZoomExtent_All are shared by both methods and are never
' reset here, so they keep growing across calls.
Option Explicit On
Option Infer Off
Imports DevExpress.XtraEditors
Namespace DevEx
Partial Public Class frmMapWebTile
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Select Case tests the cases in order, so a named constant that is 20000 or more is matched
    ''' before the Bundesland range. Unknown tags below 20000 do nothing. Every path ends in
    ''' RefreshButtons.
    ''' </summary>
    Private Sub MenueVerteilen(nTag As Integer)

        Select Case nTag
            Case cCMenu_Fundpunkt_setzen
                SetNewMapFunction(clsMap.eMapFunction.SetPoint)
            Case cCMenu_Fundpunkt_loeschen
                DeleteFundpunkt()
            Case cCMenu_Fundpunkt_speichern
                Apply_Geometry()
            Case cCMenu_Zoom_Plus
                SetNewMapFunction(clsMap.eMapFunction.ZoomIn)
            Case cCMenu_Zoom_Minus
                SetNewMapFunction(clsMap.eMapFunction.ZoomOut)
            Case cCMenu_Karte_verschieben
                SetNewMapFunction(clsMap.eMapFunction.Pan)
            Case cCMenu_Zoom_auf_Raster ' soll auf die Kartenblätter zoomen
                ZoomAll()
            Case cCMenu_Zoom_auf_Fundpunkt 'soll "nur" auf den Fundpunkt -wenn gesetzt-zoomen
                ZoomToPoint()
            Case cCMenu_Zoom_auf_Geometrie
                ZoomToGeometries()
            Case cCMenu_Karte_neu_laden
                RefreshMap(True, True) ' ... unter den Kartentypen ist die Option für die Tiles einstellbar
            Case cCMenu_Ortssuche
                ChangeSearchPlacesVisible()
            Case cCMenu_Karte_speichern
                SavePicture()
            Case cCMenu_Toogle_Uebersicht_Karte
                ChangeMapModus()
            Case cCMenu_Shape_Point_Edit ' 20200121 - Wird der Punkt und dann "editieren" angeklickt - soll direkt in den Digimode geschalten werden
                SetNewMapFunction(clsMap.eMapFunction.DrawPoint)
            Case cCMenu_Shape_Line_Edit ' 20200121 - Wird die Line und dann "editieren" angeklickt - soll direkt in den Digimode geschalten werden
                SetNewMapFunction(clsMap.eMapFunction.DrawLine)
            Case cCMenu_Shape_Rect_Edit ' 20200121 - Wird der Rechteck und dann "editieren" angeklickt - soll direkt in den Digimode geschalten werden
                SetNewMapFunction(clsMap.eMapFunction.DrawRect)
            Case cCMenu_Shape_Polygon_Edit ' 20200121- Wird der Polygonn und dann "editieren" angeklickt - soll direkt in den Digimode geschalten werden
                SetNewMapFunction(clsMap.eMapFunction.DrawPolygon)
            Case cCMenu_Shape_Edit_Features
                ' Toggles: a second click while EditFeatures is active falls back to Pan.
                Select Case _MapFunction
                    Case clsMap.eMapFunction.EditFeatures
                        SetNewMapFunction(clsMap.eMapFunction.Pan)
                    Case Else
                        SetNewMapFunction(clsMap.eMapFunction.EditFeatures)
                End Select
            Case cCMenu_Shape_Trash
                ClearUserObjects()
                MapControl.Refresh() '  Neu zeichnen : Fundpunkt raus... 
            Case cCMenu_Fundpunkt_anzeigen
                ' Only the flag is negated here; this method makes no redraw call of its own, only
                ' RefreshButtons.
                IsShowFundpunkt = Not IsShowFundpunkt
            Case cCMenu_Geometrien_anzeigen
                IsShowGeometrien = Not IsShowGeometrien
            Case cCMenu_Geometrien_Fill_Polygon
                IsFillPolygons = Not IsFillPolygons
            Case cCMenu_UserGeometrien_anzeigen
                IsShowUserGeometrien = Not IsShowUserGeometrien
            Case cCMenu_Kartenkacheln_anzeigen
                IsShowTileGridLines = Not IsShowTileGridLines
            Case cCMenu_MenuDigitalisieren
                ' Any other stored mode, including none, leaves the current map function
                ' unchanged.
                Select Case _User_Edit_LastMode
                    ' holt die letzte .. setzt es .. somit wird ggf. das Editfeatures ausgelassen.
                    Case clsMap.eMapFunction.DrawLine
                        SetNewMapFunction(clsMap.eMapFunction.DrawLine)
                    Case clsMap.eMapFunction.DrawPoint
                        SetNewMapFunction(clsMap.eMapFunction.DrawPoint)
                    Case clsMap.eMapFunction.DrawRect
                        SetNewMapFunction(clsMap.eMapFunction.DrawRect)
                    Case clsMap.eMapFunction.DrawPolygon
                        SetNewMapFunction(clsMap.eMapFunction.DrawPolygon)
                End Select
            ' Any remaining tag of 20000 or more is cast straight to the Bundesland enum, so such
            ' tags must equal enum values.
            Case Is >= 20000
                SetNewBundesland(CType(nTag, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender))
            Case Else
        End Select
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Returns early without _App. The control is always refreshed, but NeuLaden runs only when a
    ''' reload is requested or forced.
    ''' </summary>
    Public Sub RefreshMap(DoReloadMap As Boolean, Optional DoReloadTiles As Boolean = False)
        If _App Is Nothing Then Return

        ' Deleting cached tiles forces a reload, so the purged area is fetched again rather than
        ' shown stale.
        If DoReloadTiles Then
            DoDeleteMapViewTiles()
            DoReloadMap = True
        End If

        ' The control is compared with the form's outer Width and Height and given the form's
        ' Size, not its client area.
        If Not MapControl.Size.Width = Width OrElse
           Not MapControl.Size.Height = Height Then MapControl.Size = Size

        If DoReloadMap Then MapControl.NeuLaden()
        MapControl.Refresh()
    End Sub

    ''' <summary>
    ''' Deletes the cache rows for the current service number and zoom whose tile X and Y fall
    ''' inside the visible tile range. The connection is closed in Finally even if the delete
    ''' throws, and the exception still propagates.
    ''' </summary>
    Private Sub DoDeleteMapViewTiles()

        Dim XStart As Integer = 0, XEnd As Integer = 0
        Dim YStart As Integer = 0, YEnd As Integer = 0
        Dim Zoom As Integer = 0
        Dim Type As Integer = 0
        Dim Con As Object = Nothing

        ' SQL BETWEEN is inclusive and needs start ≤ end. For example, top-left X 100 and
        ' bottom-right X 103 delete X 100, 101, 102 and 103. If the top-left values were the
        ' larger ones, no rows would match.
        Dim ptl As NORNERIO.Standard.GIS.MapViewer.udtTileData = TileTopLeft
        Dim pbr As NORNERIO.Standard.GIS.MapViewer.udtTileData = TileBottomRight

        Type = MapControl.Dienst.Nummer
        Zoom = MapControl.Zoom
        XStart = CInt(ptl.X)
        XEnd = CInt(pbr.X)
        YStart = CInt(ptl.Y)
        YEnd = CInt(pbr.Y)

        Con = _App.Map.Map_Cache_Connection

        Try
            _App.NetObjects.Access.Execute(Con, "DELETE FROM ""GMapNETcache"" WHERE ""Type""=" & Type & " AND ZOOM=" & Zoom & " AND X BETWEEN " & XStart & " AND " & XEnd & " AND Y BETWEEN " & YStart & " AND " & YEnd, 180, Nothing, False)
        Finally
            _App.NetObjects.Access.CloseConnection(Con, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the stored find point and its markers. Only the buttons are refreshed; no map redraw
    ''' is requested here.
    ''' </summary>
    Public Sub DeleteFundpunkt()
        _Fundpunkt = Nothing
        OL_FindSpots.Markierungen.Clear()
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Disposes the old brush before creating a new one, so only one fill brush exists at a time.
    ''' All polygons in both layers then get that same instance, or Nothing, before Invalidate
    ''' triggers painting. This keeps them off the disposed brush.
    ''' </summary>
    Private Sub RefreshFillPolygons()
        Dim DoFill As Boolean = IsFillPolygons
        ' Alpha 155 of 255 makes the fill semi-transparent, so the map tiles show through.
        Dim FillColor As Color = Color.FromArgb(155, 240, 248, 255)
        Dim b As Brush = _PolygonFillBrush
        If b IsNot Nothing Then
            b.Dispose()
            _PolygonFillBrush = Nothing
        End If
        If DoFill Then _PolygonFillBrush = New SolidBrush(FillColor)
        ' die Polygonfläche neu einstellen...
        SetzeFuellung(OL_Polygons, DoFill)
        SetzeFuellung(OL_User_Polygons, DoFill)
        MapControl.Invalidate()
    End Sub

    ''' <summary>
    ''' A null layer is skipped. When filling, each polygon gets _PolygonFillBrush, so that brush
    ''' must be created before this call, as RefreshFillPolygons does.
    ''' </summary>
    Private Sub SetzeFuellung(Ebene As NORNERIO.Standard.WebTile.Steuerung.Kartenebene, IsDrawFill As Boolean)
        If Ebene Is Nothing Then Return
        For Each ply As NORNERIO.Standard.WebTile.Steuerung.Vieleck In Ebene.Vielecke
            ply.IstGefuellt = IsDrawFill

            If IsDrawFill Then
                ply.Fuellung = _PolygonFillBrush
            Else
                ply.Fuellung = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Three flags drive seven layers: the geometry flag sets the three base layers, the user flag
    ''' sets the three user layers, and the find-point flag sets the find-spot layer. Nothing is
    ''' redrawn here.
    ''' </summary>
    Private Sub RefreshOverlaysVisible()
        OL_Lines.IstSichtbar = IsShowGeometrien
        OL_Points.IstSichtbar = IsShowGeometrien
        OL_Polygons.IstSichtbar = IsShowGeometrien

        OL_User_Lines.IstSichtbar = IsShowUserGeometrien
        OL_User_Points.IstSichtbar = IsShowUserGeometrien
        OL_User_Polygons.IstSichtbar = IsShowUserGeometrien
        OL_FindSpots.IstSichtbar = IsShowFundpunkt
    End Sub

    ''' <summary>
    ''' Converts the centre pixel to lat/lng and looks up the TK25 raster item at that point. It
    ''' hands that item to the overview double-click handler. If no item is found, nothing happens.
    ''' </summary>
    Public Sub ZoomAll()
        'zoomt wirklich auf alle Kartenblätter, sonst "macht man es über ein Blatt"
        Dim pos As NORNERIO.Standard.WebTile.Geometrie.PunktLatLng = MapControl.NachKoordinate(CInt(MapControl.Width / 2), CInt(MapControl.Height / 2))
        Dim rItm As NORNERIO.Standard.GIS.clsRasterItem
        rItm = _App.NetObjects.GISFunctions.GetTK25Item(pos.Lng, pos.Lat, cProj4WGS)
        If rItm IsNot Nothing Then OverViewMap_RasterItemDoubleClick(rItm)
    End Sub

    ''' <summary>
    ''' Replaces the content of OL_Polygons. Items not in WGS are projected, and their PROJ4 is set
    ''' to WGS, so a later call skips them. Geometries that are neither Polygon nor MultiPolygon
    ''' still widen the extents but draw nothing. An empty list just clears the layer.
    ''' </summary>
    Public Sub AddPolygons(Geometrys As List(Of clsMapGeometry))

        Dim pg As NetTopologySuite.Geometries.Polygon
        Dim mpg As NetTopologySuite.Geometries.MultiPolygon
        Dim gFunc As New NORNERIO.Standard.GIS.clsFunctions

        ' Loads WGS into the shared coordinate-system object, so IsEqual below compares each
        ' item's PROJ4 against WGS.
        _App.NetObjects.CoordSys.FromPROJ4String(cProj4WGS)

        ' Markers are cleared along with the polygons, so leftover labels from an earlier call
        ' disappear.
        OL_Polygons.Vielecke.Clear()
        OL_Polygons.Markierungen.Clear()

        For i As Integer = 0 To Geometrys.Count - 1
            Dim rng As clsMapGeometry = Geometrys(i)
            If Not _App.NetObjects.CoordSys.IsEqual(rng.PROJ4) Then
                _App.NetObjects.Projection.ProjectGeometry(rng.Geometry, rng.PROJ4, cProj4WGS)
                rng.PROJ4 = cProj4WGS
            End If
            ' Only items flagged IsZoomTo widen _Geom_ZoomExtent, while every item widens
            ' _Geom_ZoomExtent_All. In each extent, the first item creates it from its envelope
            ' and later items expand it.
            If rng.IsZoomTo Then
                If _Geom_ZoomExtent Is Nothing Then
                    _Geom_ZoomExtent = New NORNERIO.Standard.GIS.Ausdehnung(rng.Geometry.EnvelopeInternal)
                Else
                    ExpandExtent(_Geom_ZoomExtent, rng.Geometry)
                End If
            End If
            If _Geom_ZoomExtent_All Is Nothing Then
                _Geom_ZoomExtent_All = New NORNERIO.Standard.GIS.Ausdehnung(rng.Geometry.EnvelopeInternal)
            Else
                ExpandExtent(_Geom_ZoomExtent_All, rng.Geometry)
            End If
            If TypeOf rng.Geometry Is NetTopologySuite.Geometries.Polygon Then
                pg = CType(rng.Geometry, NetTopologySuite.Geometries.Polygon)

                ' Without holes, Coordinates is just the exterior ring. With holes, the exterior
                ' ring and each inner ring are taken separately, so holes are not merged into the
                ' outline.
                If pg.Holes.Length = 0 Then
                    Dim pnte2 As New List(Of NORNERIO.Standard.WebTile.Geometrie.PunktLatLng)
                    ' NTS stores longitude in X and latitude in Y, while PunktLatLng takes (lat,
                    ' lng). For example, (X 13.4, Y 52.5) becomes lat 52.5, lng 13.4.
                    pnte2 = (From pxg In pg.Coordinates
                             Select New NORNERIO.Standard.WebTile.Geometrie.PunktLatLng(pxg.Y, pxg.X)).ToList

                    Dim Vl As New NORNERIO.Standard.WebTile.Steuerung.Vieleck(pnte2, "")
                    With Vl
                        .Linienfarbe = rng.LineColor
                        .Linienstaerke = rng.LineWidth
                    End With
                    OL_Polygons.Vielecke.Add(Vl)
                Else
                    ' Polygon with Holes
                    Dim Vl As NORNERIO.Standard.WebTile.Steuerung.Vieleck

                    ' Extract the outer boundary (exterior ring) as List(Of PunktLatLng)
                    Dim pnte2 As New List(Of NORNERIO.Standard.WebTile.Geometrie.PunktLatLng)
                    ' The exterior ring forms the outline; the inner rings go into Loecher below,
                    ' each in the same (Y, X) order.
                    pnte2 = (From pxg In pg.ExteriorRing.Coordinates
                             Select New NORNERIO.Standard.WebTile.Geometrie.PunktLatLng(pxg.Y, pxg.X)).ToList

                    ' Create the main polygon
                    Vl = New NORNERIO.Standard.WebTile.Steuerung.Vieleck(pnte2, "")

                    ' Extract holes (inner rings) as List(Of List(Of PunktLatLng))
                    For i2 As Integer = 0 To pg.Holes.Length - 1
                        ' Convert each hole to List(Of PunktLatLng) and add it to the polygon
                        Vl.Loecher.Add((From pxg2 In CType(pg.Holes(i2), NetTopologySuite.Geometries.LineString).Coordinates
                                        Select New NORNERIO.Standard.WebTile.Geometrie.PunktLatLng(pxg2.Y, pxg2.X)).ToList)
                    Next

                    ' Set the properties of the polygon
                    With Vl
                        .Linienfarbe = rng.LineColor
                        .Linienstaerke = rng.LineWidth
                    End With

                    ' Add the polygon to the map layer
                    OL_Polygons.Vielecke.Add(Vl)
                End If
            ElseIf TypeOf rng.Geometry Is NetTopologySuite.Geometries.MultiPolygon Then
                ' Each member polygon becomes its own Vieleck with the parent item's line colour
                ' and width. Holes are handled per member, exactly as for a single polygon.
                mpg = CType(rng.Geometry, NetTopologySuite.Geometries.MultiPolygon)

                For i2 As Integer = 0 To mpg.NumGeometries - 1
                    ' Each part is treated like a single polygon, split on whether it has holes.
                    pg = CType(mpg.Geometries(i2), NetTopologySuite.Geometries.Polygon)

                    If pg.Holes.Length = 0 Then
                        Dim pnte2 As New List(Of NORNERIO.Standard.WebTile.Geometrie.PunktLatLng)
                        pnte2 = (From pxg In pg.Coordinates
                                 Select New NORNERIO.Standard.WebTile.Geometrie.PunktLatLng(pxg.Y, pxg.X)).ToList

                        Dim Vl As New NORNERIO.Standard.WebTile.Steuerung.Vieleck(pnte2, "")
                        With Vl
                            .Linienfarbe = rng.LineColor
                            .Linienstaerke = rng.LineWidth
                        End With
                        OL_Polygons.Vielecke.Add(Vl)
                    Else
                        ' Polygon with Holes
                        Dim Vl As NORNERIO.Standard.WebTile.Steuerung.Vieleck

                        ' Extract the outer boundary (exterior ring) as List(Of PunktLatLng)
                        Dim pnte2 As New List(Of NORNERIO.Standard.WebTile.Geometrie.PunktLatLng)
                        pnte2 = (From pxg In pg.ExteriorRing.Coordinates
                                 Select New NORNERIO.Standard.WebTile.Geometrie.PunktLatLng(pxg.Y, pxg.X)).ToList

                        ' Create the main polygon
                        Vl = New NORNERIO.Standard.WebTile.Steuerung.Vieleck(pnte2, "")

                        ' Extract holes (inner rings) as List(Of List(Of PunktLatLng))
                        For i3 As Integer = 0 To pg.Holes.Length - 1
                            ' Convert each hole to List(Of PunktLatLng) and add it to the polygon
                            Vl.Loecher.Add((From pxg2 In CType(pg.Holes(i3), NetTopologySuite.Geometries.LineString).Coordinates
                                            Select New NORNERIO.Standard.WebTile.Geometrie.PunktLatLng(pxg2.Y, pxg2.X)).ToList)
                        Next

                        ' Set the properties of the polygon
                        With Vl
                            .Linienfarbe = rng.LineColor
                            .Linienstaerke = rng.LineWidth
                        End With

                        ' Add the polygon to the map layer
                        OL_Polygons.Vielecke.Add(Vl)
                    End If
                Next i2
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Same flow as AddPolygons, for OL_Lines: clear the layer, convert to WGS, grow the shared
    ''' extents, then build polylines. Geometries other than LineString or MultiLineString only
    ''' widen the extents.
    ''' </summary>
    Public Sub AddLines(Geometrys As List(Of clsMapGeometry))
        Dim ls As NetTopologySuite.Geometries.LineString
        Dim mls As NetTopologySuite.Geometries.MultiLineString
        ' Sets WGS as the comparison system for IsEqual, as in AddPolygons.
        _App.NetObjects.CoordSys.FromPROJ4String(cProj4WGS)

        OL_Lines.Linienzuege.Clear()
        OL_Lines.Markierungen.Clear()

        For i As Integer = 0 To Geometrys.Count - 1
            Dim rng As clsMapGeometry = Geometrys(i)

            If Not _App.NetObjects.CoordSys.IsEqual(rng.PROJ4) Then
                _App.NetObjects.Projection.ProjectGeometry(rng.Geometry, rng.PROJ4, cProj4WGS)
                rng.PROJ4 = cProj4WGS
            End If

            ' The extent rules match AddPolygons: IsZoomTo items widen _Geom_ZoomExtent, and all
            ' items widen _Geom_ZoomExtent_All.
            If rng.IsZoomTo Then
                If _Geom_ZoomExtent Is Nothing Then
                    _Geom_ZoomExtent = New NORNERIO.Standard.GIS.Ausdehnung(rng.Geometry.EnvelopeInternal)
                Else
                    ExpandExtent(_Geom_ZoomExtent, rng.Geometry)
                End If
            End If
            If _Geom_ZoomExtent_All Is Nothing Then
                _Geom_ZoomExtent_All = New NORNERIO.Standard.GIS.Ausdehnung(rng.Geometry.EnvelopeInternal)
            Else
                ExpandExtent(_Geom_ZoomExtent_All, rng.Geometry)
            End If
            If TypeOf rng.Geometry Is NetTopologySuite.Geometries.LineString Then
                ls = CType(rng.Geometry, NetTopologySuite.Geometries.LineString)

                Dim pnte2 As New List(Of NORNERIO.Standard.WebTile.Geometrie.PunktLatLng)

                ' Coordinates are swapped from (X=lng, Y=lat) into PunktLatLng(lat, lng).
                pnte2 = (From pxg In ls.Coordinates
                         Select New NORNERIO.Standard.WebTile.Geometrie.PunktLatLng(pxg.Y, pxg.X)).ToList

                Dim Linie As New NORNERIO.Standard.WebTile.Steuerung.Linienzug(pnte2, "")
                With Linie
                    .Linienfarbe = rng.LineColor
                    .Linienstaerke = rng.LineWidth
                End With

                OL_Lines.Linienzuege.Add(Linie)

            ElseIf TypeOf rng.Geometry Is NetTopologySuite.Geometries.MultiLineString Then
                mls = CType(rng.Geometry, NetTopologySuite.Geometries.MultiLineString)

                ' Each part of a multi-line becomes a separate Linienzug with the parent's colour
                ' and width, so parts are not joined across gaps.
                For i2 As Integer = 0 To mls.NumGeometries - 1
                    ls = CType(mls.Geometries(i2), NetTopologySuite.Geometries.LineString)

                    Dim pnte2 As New List(Of NORNERIO.Standard.WebTile.Geometrie.PunktLatLng)

                    pnte2 = (From pxg In ls.Coordinates
                             Select New NORNERIO.Standard.WebTile.Geometrie.PunktLatLng(pxg.Y, pxg.X)).ToList

                    Dim Linie As New NORNERIO.Standard.WebTile.Steuerung.Linienzug(pnte2, "")
                    With Linie
                        .Linienfarbe = rng.LineColor
                        .Linienstaerke = rng.LineWidth
                    End With

                    OL_Lines.Linienzuege.Add(Linie)

                Next i2

            End If
        Next i

    End Sub

End Class
End Namespace
