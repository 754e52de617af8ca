' Routes the map form's context-menu commands to map actions, rebuilds the map view and its cached
' tiles, and loads polygon and line geometries into the map overlays. Each menu item carries an
' integer command ID in its Tag; Menu_Clicked picks the action from it and then always calls
' RefreshButtons. AddPolygons and AddLines reproject each geometry to WGS84 longitude/latitude
' when its PROJ4 differs, and they grow the shared extents _Geom_ZoomExtent and
' _Geom_ZoomExtent_All. They then turn the coordinates into GMap polygons or routes, swapping X/Y
' into latitude/longitude. RefreshMap can first delete the cached tiles of the visible tile range
' from the GMapNETcache table, so the following reload has to fetch them again.
Imports GMap.NET
Imports NetTopologySuite

Partial Public Class frmMapGMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "MemberVariables"

#End Region 'MemberVariables

#Region "Binding-Properties"

    ''' <summary>
    ''' Target coordinate system for all geometries put on the map. AddPolygons and AddLines
    ''' reproject into it, and ZoomAll passes it to GetTK25Item because GMap positions are WGS84
    ''' degrees.
    ''' </summary>
    Private Const cProj4WGS As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs"

#End Region '"Binding-Properties"

#Region "Constants ContextMenu"

    ' MENU
    Private Const cCMenu_MenuDigitalisieren As Integer = 1503

    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Fundpunkt_setzen As Integer = 2001
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Fundpunkt_loeschen As Integer = 2002
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Zoom_Plus As Integer = 2003
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Zoom_Minus As Integer = 2004
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Karte_verschieben As Integer = 2005
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Zoom_auf_Raster As Integer = 2006
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Zoom_auf_Fundpunkt As Integer = 2007
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Zoom_auf_Geometrie As Integer = 2008
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Karte_neu_laden As Integer = 2009
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Ortssuche As Integer = 2010
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Geometrien_anzeigen As Integer = 2011
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Karte_speichern As Integer = 2012
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Kartenkacheln_anzeigen As Integer = 2015
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Fundpunkt_speichern As Integer = 2016
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Toogle_Uebersicht_Karte As Integer = 2017
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Fundpunkt_anzeigen As Integer = 2018
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_UserGeometrien_anzeigen As Integer = 2019

    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Geometrien_Fill_Polygon As Integer = 2020

    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Shape_Point_Edit As Integer = 2021
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Shape_Line_Edit As Integer = 2022
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Shape_Rect_Edit As Integer = 2023
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Shape_Polygon_Edit As Integer = 2024
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Shape_Trash As Integer = 2025
    ''' <summary>
    ''' Cmd-Konstante für die Zuweisung Map.CommandId
    ''' </summary>
    Private Const cCMenu_Shape_Edit_Features As Integer = 2026

#End Region 'Constants ContextMenu

#Region "ContextMenu Momentum"

    ''' <summary>
    ''' Shared click handler for the context menu items. The command ID comes from the sender's Tag,
    ''' and the Select Case below maps it to a map function, a toggle or an action.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim CmdID As Integer = 0
        Dim TagObject As Object = Nothing
        Dim Menu As ToolStripMenuItem

        Menu = TryCast(sender, ToolStripMenuItem)

        If Not Menu Is Nothing Then
            TagObject = Menu.Tag
            CmdID = TagObject
        End If

        ' If the Tag of a ToolStripMenuItem is not numeric, or the sender is some other kind of
        ' item, the handler falls back to the sender's own Tag through late binding. If that is
        ' still not a number, it exits early and RefreshButtons is not called.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(TagObject) Then
            ' hole CMD aus reportitem
            If TagObject Is Nothing Then TagObject = sender.Tag


            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(TagObject) Then Exit Sub

            CmdID = TagObject

        End If

        ' Cases are tested top to bottom, so the fixed command constants win before the final
        ' range case. An ID that matches no case changes nothing, but RefreshButtons still runs.
        Select Case CmdID

            Case Is = cCMenu_Fundpunkt_setzen
                ' Only switches the active map function; the point itself is placed later by the
                ' map interaction for SetPoint.
                SetNewMapFunction(clsMap.eMapFunction.SetPoint)

            Case Is = cCMenu_Fundpunkt_loeschen
                DeleteFundpunkt()

            Case Is = cCMenu_Fundpunkt_speichern
                'NOT USED ANY MORE - SAVE button ist weggefallen
                Apply_Geometry()

            Case Is = cCMenu_Zoom_Plus
                SetNewMapFunction(clsMap.eMapFunction.ZoomIn)

            Case Is = cCMenu_Zoom_Minus
                SetNewMapFunction(clsMap.eMapFunction.ZoomOut)

            Case Is = cCMenu_Karte_verschieben
                SetNewMapFunction(clsMap.eMapFunction.Pan)

            Case Is = cCMenu_Zoom_auf_Raster
                ZoomAll()

            Case Is = cCMenu_Zoom_auf_Fundpunkt
                ZoomToPoint()

            Case Is = cCMenu_Zoom_auf_Geometrie
                ZoomToGeometries()

            Case Is = cCMenu_Karte_neu_laden
                RefreshMap(True, True)

            Case Is = cCMenu_Ortssuche
                ChangeSearchPlacesVisible()

            Case Is = cCMenu_Karte_speichern
                SavePicture()

            Case Is = cCMenu_Toogle_Uebersicht_Karte
                ChangeMapModus()

            Case Is = cCMenu_Shape_Point_Edit
                SetNewMapFunction(clsMap.eMapFunction.DrawPoint)
            Case Is = cCMenu_Shape_Line_Edit
                SetNewMapFunction(clsMap.eMapFunction.DrawLine)
            Case Is = cCMenu_Shape_Rect_Edit
                SetNewMapFunction(clsMap.eMapFunction.DrawRect)
            Case Is = cCMenu_Shape_Polygon_Edit
                SetNewMapFunction(clsMap.eMapFunction.DrawPolygon)
            ' Acts as a toggle. When the current function is EditFeatures, it goes back to Pan;
            ' from any other function, including a drawing mode, it switches to EditFeatures.
            Case Is = cCMenu_Shape_Edit_Features
                ' Logic:
                ' wenn aktuell im MapEdit-Modus (MapFunction=EditFeatures)
                '           wechsele zurück in den Pan-Modus
                ' sonst
                '           wechsele in den MapEdit-Modus

                Select Case _MapFunction
                    Case clsMap.eMapFunction.EditFeatures
                        SetNewMapFunction(clsMap.eMapFunction.Pan)
                    Case Else
                        SetNewMapFunction(clsMap.eMapFunction.EditFeatures)
                End Select

            ' Clears every user-drawn object, not only the shape currently being recorded. The
            ' explicit Refresh repaints the control right away.
            Case Is = cCMenu_Shape_Trash
                'loesche alle geometrie-objekte nicht nur gerade aufgezeichnet
                ClearUserObjects()
                GMapControl.Refresh()

            ' These cases only invert the flags; any redraw that follows depends on the property
            ' setters and on RefreshButtons.
            Case Is = Me.cCMenu_Fundpunkt_anzeigen
                IsShowFundpunkt = Not IsShowFundpunkt

            Case Is = Me.cCMenu_Geometrien_anzeigen
                IsShowGeometrien = Not IsShowGeometrien

            Case Is = Me.cCMenu_Geometrien_Fill_Polygon
                ' Flag FillPolygons
                IsFillPolygons = Not (IsFillPolygons)
            Case Is = Me.cCMenu_UserGeometrien_anzeigen
                IsShowUserGeometrien = Not IsShowUserGeometrien

            Case Is = Me.cCMenu_Kartenkacheln_anzeigen
                IsShowTileGridLines = Not IsShowTileGridLines

            ' Switches back to whichever drawing mode was last used, so an unfinished line or
            ' polygon can be continued. If _User_Edit_LastMode holds anything other than the four
            ' draw modes, the map function stays unchanged.
            Case Is = cCMenu_MenuDigitalisieren
                ' neue Mapfunction setzen: die zuletzt verwendete Digitalisier-Funktion
                ' Schalter soll dazu führen, dass man begonnene Arbeiten am Polygon, etc. fortsetzen kann
                Select Case _User_Edit_LastMode
                    Case clsMap.eMapFunction.DrawLine
                        SetNewMapFunction(clsMap.eMapFunction.DrawLine)
                    Case clsMap.eMapFunction.DrawPoint
                        SetNewMapFunction(clsMap.eMapFunction.DrawPoint)
                    Case clsMap.eMapFunction.DrawRect
                        SetNewMapFunction(clsMap.eMapFunction.DrawRect)
                    Case clsMap.eMapFunction.DrawPolygon
                        SetNewMapFunction(clsMap.eMapFunction.DrawPolygon)
                End Select

            ' Any ID of 20000 or more is cast straight to eBundeslaender, so such menu items must
            ' carry the enum value itself in their Tag.
            Case Is >= 20000
                SetNewBundesland(CType(CmdID, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender))

        End Select

        ' Runs after every command that got past the numeric Tag check, so button states follow
        ' the new map function and flags.
        RefreshButtons()

    End Sub

#End Region '"ContextMenu Momentum"

#Region "Refresh Map"

    ''' <summary>
    ''' Does nothing until _App is set. Asking for tile reload also forces a map reload, because the
    ''' cache rows for the visible tiles are gone and must be fetched again; the context menu calls
    ''' RefreshMap(True, True) for this.
    ''' </summary>
    Sub RefreshMap(DoReloadMap As Boolean, Optional DoReloadTiles As Boolean = False)

        If _App Is Nothing Then Exit Sub

        If DoReloadTiles = True Then
            'LOOK! Delete map view tiles from DB
            DoDeleteMapViewTiles()
            'when tiles were deleted, so we reload always to refresh them
            DoReloadMap = True
        End If

        ' Keeps the map control the same size as the form before it is reloaded or repainted.
        If Me.GMapControl.Size.Width <> Me.Width OrElse Me.GMapControl.Size.Height <> Me.Height Then
            Me.GMapControl.Size = Me.Size
        End If

        ' Now refresh the Map here
        If DoReloadMap = True Then GMapControl.ReloadMap()
        ' Repaints in every case, even when no reload was requested.
        GMapControl.Refresh()

    End Sub

    ''' <summary>
    ''' ATTENTION!!! - The map maybe can locked in edit-mode!
    ''' </summary>
    Private Sub DoDeleteMapViewTiles()
        ' Deletes the cache rows for the current provider (DbId), the current zoom and the visible
        ' tile range. BETWEEN includes both ends, so TopLeft (10,20) and BottomRight (12,22)
        ' remove the 3×3 = 9 tiles with X 10–12 and Y 20–22.
        Dim zoom As Integer = 0
        Dim xMin As Integer = 0
        Dim yMin As Integer = 0
        Dim xMax As Integer = 0
        Dim yMax As Integer = 0
        Dim MapType As Integer = 0
        Dim TopLeft As NORNERIO.Standard.GIS.GMapViewer.udtTileData
        Dim BottomRight As NORNERIO.Standard.GIS.GMapViewer.udtTileData
        Dim Connection As Object = Nothing
        ' The visible range is taken from TileTopLeft and TileBottomRight, so it matches the tiles
        ' drawn at the current zoom.
        TopLeft = TileTopLeft
        BottomRight = TileBottomRight
        MapType = GMapControl.MapProvider.DbId
        zoom = GMapControl.Zoom
        xMin = TopLeft.X
        xMax = BottomRight.X
        yMin = TopLeft.Y
        yMax = BottomRight.Y
        ' Now open the GMapNETCache connection
        Connection = _App.Map.GMap_Cache_Connection
        ' The SQL is built by joining integer values into the text, and the table and Type column
        ' are wrapped in double quotes by Chr(34). Any exception from Execute is swallowed, so the
        ' connection below is still closed.
        Try
            _App.NetObjects.Access.Execute(Connection,
            "DELETE FROM " & Chr(34) & "GMapNETcache" & Chr(34) & " WHERE " & Chr(34) & "Type" & Chr(34) & "=" & MapType & " AND ZOOM=" & zoom & " AND X BETWEEN " & xMin & " AND " & xMax & " AND Y BETWEEN " & yMin & " AND " & yMax,
                                           180, Nothing, False)
        Catch ex As Exception
        End Try
        ' Closes the cache connection whether or not the delete succeeded.
        _App.NetObjects.Access.CloseConnection(Connection, True)
    End Sub

#End Region '"Refresh Map"

    ''' <summary>
    ''' Clears the stored find spot and its markers, then updates the buttons that depend on whether
    ''' a find spot exists.
    ''' </summary>
    Public Sub DeleteFundpunkt()
        _Fundpunkt = Nothing
        OL_FindSpots.Markers.Clear()
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Refresh the fill of all polygons
    ''' </summary>
    Private Sub RefreshFillPolygons()
        ' Reads the flag once and builds a single semi-transparent brush (alpha 155 of 255) that
        ' all filled polygons share. When filling is off, polygons get Brushes.Transparent
        ' instead.
        Dim FillPolygons = IsFillPolygons
        Dim Color = Drawing.Color.FromArgb(155, 240, 248, 255)
        ' Destroy Brush
        If _PolygonFillBrush IsNot Nothing Then
            ' Disposes the old shared brush before a new one is made; the loops below then give
            ' every polygon either the new brush or the transparent one.
            _PolygonFillBrush.Dispose()
            _PolygonFillBrush = Nothing
        End If
        ' Assign Brush 
        If FillPolygons = True Then
            _PolygonFillBrush = New Drawing.SolidBrush(Color)
        End If

        ' Refresh all Polygons
        Dim polygon As GMap.NET.WindowsForms.GMapPolygon
        ' Applies the fill to both the loaded polygons and the user-drawn polygons, so both layers
        ' look the same.
        For Each polygon In OL_Polygons.Polygons
            polygon.Fill = If(FillPolygons, _PolygonFillBrush, Brushes.Transparent)
        Next

        For Each polygon In OL_User_Polygons.Polygons
            polygon.Fill = If(FillPolygons, _PolygonFillBrush, Drawing.Brushes.Transparent)
        Next

        ' Invalidate schedules a repaint, so the changed fills show without reloading the map.
        GMapControl.Invalidate()
    End Sub

    ''' <summary>
    ''' Reflect the boolen flags
    ''' </summary>
    Private Sub RefreshOverlaysVisible()
        ' Copies the three display flags to the overlays. The loaded geometries, the user
        ' geometries and the find-spot markers are each shown or hidden as one group.
        OL_Lines.IsVisibile = IsShowGeometrien
        OL_Points.IsVisibile = IsShowGeometrien
        OL_Polygons.IsVisibile = IsShowGeometrien

        OL_User_Lines.IsVisibile = IsShowUserGeometrien
        OL_User_Points.IsVisibile = IsShowUserGeometrien
        OL_User_Polygons.IsVisibile = IsShowUserGeometrien

        OL_FindSpots.IsVisibile = IsShowFundpunkt

    End Sub

#Region "Zoom to Extent"

    ''' <summary>
    ''' Zomm auf TK25-Item-Extent in der Mitte-Map
    ''' </summary>
    Public Sub ZoomAll()
        ' Takes the pixel at the centre of the control (800×600 gives 400,300) and converts it to
        ' latitude/longitude. That position then selects the TK25 raster item under the map
        ' centre.
        Dim LatLng As PointLatLng = GMapControl.FromLocalToLatLng(GMapControl.Width / 2, GMapControl.Height / 2)
        Dim CurrentMap As NORNERIO.Standard.GIS.clsRasterItem = _App.NetObjects.GISFunctions.GetTK25Item(LatLng.Lng, LatLng.Lat, cProj4WGS)
        ' Hands the found item to the overview map's double-click handler to zoom to it; when no
        ' item lies under the centre, nothing happens.
        If CurrentMap IsNot Nothing Then OverViewMap_RasterItemDoubleClick(CurrentMap)
    End Sub

#End Region

#Region "Geometries-List Add to Overlay"

    ''' <summary>
    ''' Reprojects all to standard
    ''' </summary>
    Public Sub AddPolygons(Geometrys As List(Of clsMapGeometry))
        Dim SInvoice As New NORNERIO.Standard.GIS.clsFunctions

        Dim GeometryPoly As NetTopologySuite.Geometries.Polygon
        Dim GeometryMPoly As NetTopologySuite.Geometries.MultiPolygon
        ' Sets the reference coordinate system to WGS84, so IsEqual below tests each geometry's
        ' PROJ4 against it.
        _App.NetObjects.CoordSys.FromPROJ4String(cProj4WGS)


        ' Each call replaces the polygon overlay contents, while the zoom extents below keep
        ' growing across calls.
        OL_Polygons.Polygons.Clear()
        OL_Polygons.Markers.Clear()

        For i = 0 To Geometrys.Count - 1
            ' Geometrys In die Karte schreiben

            ' polygon API:
            ' points contains outer points (clockwise)
            ' holes contains ogligatory empty but added list or inner points (contraclockwise)

            ' wenn bei empfangenren GEOMETRY auf Standard ungleich dann reproject
            If _App.NetObjects.CoordSys.IsEqual(Geometrys(i).PROJ4) = False Then
                ' The geometry's PROJ4 is then set to WGS84, so running the same list through
                ' again does not reproject it a second time.
                _App.NetObjects.Projection.ProjectGeometry(Geometrys(i).Geometry, Geometrys(i).PROJ4, cProj4WGS)
                Geometrys(i).PROJ4 = cProj4WGS
            End If

            ' Only geometries flagged IsZoomTo go into _Geom_ZoomExtent, while every geometry goes
            ' into _Geom_ZoomExtent_All. The first one creates the extent from its envelope, and
            ' later ones widen it through ExpandExtent.
            If Geometrys(i).IsZoomTo = True Then
                If _Geom_ZoomExtent Is Nothing Then
                    _Geom_ZoomExtent = New DotSpatial.Data.Extent(Geometrys(i).Geometry.EnvelopeInternal)
                Else
                    ExpandExtent(_Geom_ZoomExtent, Geometrys(i).Geometry)
                End If
            End If

            If _Geom_ZoomExtent_All Is Nothing Then
                _Geom_ZoomExtent_All = New DotSpatial.Data.Extent(Geometrys(i).Geometry.EnvelopeInternal)
            Else
                ExpandExtent(_Geom_ZoomExtent_All, Geometrys(i).Geometry)
            End If


            ' Geometries that are neither Polygon nor MultiPolygon still widen the extents but
            ' draw nothing in this overlay.
            If TypeOf Geometrys(i).Geometry Is NetTopologySuite.Geometries.Polygon Then
                GeometryPoly = Geometrys(i).Geometry

                ' A polygon without holes becomes a plain GMapPolygon from all its coordinates.
                If GeometryPoly.Holes.Length = 0 Then
                    Dim route As New List(Of PointLatLng)
                    ' NTS stores X as longitude and Y as latitude, while PointLatLng takes
                    ' latitude first, so (X=8.5, Y=53.1) becomes PointLatLng(53.1, 8.5).
                    route = GeometryPoly.Coordinates.Select(Of PointLatLng)(Function(e) New PointLatLng(e.Y, e.X)).ToList

                    Dim polygon As New GMap.NET.WindowsForms.GMapPolygon(route, "")

                    With polygon
                        ' Stroke colour and width come from the geometry. Fill is not set here;
                        ' RefreshFillPolygons controls it.
                        .Stroke = New Pen(Geometrys(i).LineColor, Geometrys(i).LineWidth)
                    End With

                    OL_Polygons.Polygons.Add(polygon)
                Else
                    ' A polygon with holes becomes a GMapPolygonHole built from the exterior ring,
                    ' with each interior ring added as a hole.
                    Dim routeExtRing As New List(Of PointLatLng)
                    routeExtRing = GeometryPoly.ExteriorRing.Coordinates.Select(Of PointLatLng)(Function(e) New PointLatLng(e.Y, e.X)).ToList

                    Dim polyHoled As New GMap.NET.WindowsForms.GMapPolygonHole(routeExtRing, "")

                    For i2 As Integer = 0 To GeometryPoly.Holes.Length - 1
                        routeExtRing.Clear()
                        ' Each hole is cast to LineString and converted with the same
                        ' latitude/longitude swap as the outer ring.
                        routeExtRing = CType(GeometryPoly.Holes(i2), NetTopologySuite.Geometries.LineString).Coordinates.Select(Of PointLatLng)(Function(e) New PointLatLng(e.Y, e.X)).ToList
                        polyHoled.AddNormalHole(routeExtRing)
                    Next

                    With polyHoled
                        .Stroke = New Pen(Geometrys(i).LineColor, Geometrys(i).LineWidth)
                    End With

                    OL_Polygons.Polygons.Add(polyHoled)
                End If

            ElseIf TypeOf Geometrys(i).Geometry Is NetTopologySuite.Geometries.MultiPolygon Then
                ' MULTIPOLYGON
                GeometryMPoly = Geometrys(i).Geometry
                ' Each member polygon of a MultiPolygon becomes its own overlay polygon with the
                ' parent's stroke; members with holes are handled like single polygons above.
                For j = 0 To CType(GeometryMPoly, NetTopologySuite.Geometries.GeometryCollection).NumGeometries - 1
                    GeometryPoly = CType(GeometryMPoly, NetTopologySuite.Geometries.GeometryCollection).Geometries(j)

                    If GeometryPoly.Holes.Length = 0 Then
                        Dim route As New List(Of PointLatLng)
                        route = GeometryPoly.Coordinates.Select(Of PointLatLng)(Function(e) New PointLatLng(e.Y, e.X)).ToList

                        Dim polygon As New GMap.NET.WindowsForms.GMapPolygon(route, "")

                        With polygon
                            .Stroke = New Pen(Geometrys(i).LineColor, Geometrys(i).LineWidth)
                        End With

                        OL_Polygons.Polygons.Add(polygon)
                    Else
                        Dim routeExtRing As New List(Of PointLatLng)
                        routeExtRing = GeometryPoly.ExteriorRing.Coordinates.Select(Of PointLatLng)(Function(e) New PointLatLng(e.Y, e.X)).ToList

                        Dim polyHoled As New GMap.NET.WindowsForms.GMapPolygonHole(routeExtRing, "")

                        For i2 As Integer = 0 To GeometryPoly.Holes.Length - 1
                            routeExtRing.Clear()
                            routeExtRing = CType(GeometryPoly.Holes(i2), NetTopologySuite.Geometries.LineString).Coordinates.Select(Of PointLatLng)(Function(e) New PointLatLng(e.Y, e.X)).ToList
                            polyHoled.AddNormalHole(routeExtRing)
                        Next

                        With polyHoled
                            .Stroke = New Pen(Geometrys(i).LineColor, Geometrys(i).LineWidth)

                        End With

                        OL_Polygons.Polygons.Add(polyHoled)
                    End If
                Next
            End If

        Next

    End Sub

    ''' <summary>
    ''' Does the same as AddPolygons for line geometries. It clears the line overlay, reprojects to
    ''' WGS84, widens both zoom extents and draws each line as a GMapRoute with the geometry's
    ''' colour and width.
    ''' </summary>
    Public Sub AddLines(Geometrys As List(Of clsMapGeometry))
        ' Sets the WGS84 reference that IsEqual compares each geometry's PROJ4 against.
        _App.NetObjects.CoordSys.FromPROJ4String(cProj4WGS)

        OL_Lines.Routes.Clear()
        OL_Lines.Markers.Clear()

        Dim GeometryLine As NetTopologySuite.Geometries.LineString
        Dim GeometryMLine As NetTopologySuite.Geometries.MultiLineString

        For i = 0 To Geometrys.Count - 1
            ' Geometrys In die Karte schreiben

            ' wenn bei empfangenren GEOMETRY auf Standard ungleich dann reproject
            If _App.NetObjects.CoordSys.IsEqual(Geometrys(i).PROJ4) = False Then
                _App.NetObjects.Projection.ProjectGeometry(Geometrys(i).Geometry, Geometrys(i).PROJ4, cProj4WGS)
                Geometrys(i).PROJ4 = cProj4WGS
            End If


            ' Only IsZoomTo geometries widen _Geom_ZoomExtent, while all of them widen
            ' _Geom_ZoomExtent_All, the same as in AddPolygons.
            If Geometrys(i).IsZoomTo = True Then
                If _Geom_ZoomExtent Is Nothing Then
                    _Geom_ZoomExtent = New DotSpatial.Data.Extent(Geometrys(i).Geometry.EnvelopeInternal)
                Else
                    ExpandExtent(_Geom_ZoomExtent, Geometrys(i).Geometry)
                End If
            End If

            If _Geom_ZoomExtent_All Is Nothing Then
                _Geom_ZoomExtent_All = New DotSpatial.Data.Extent(Geometrys(i).Geometry.EnvelopeInternal)
            Else
                ExpandExtent(_Geom_ZoomExtent_All, Geometrys(i).Geometry)
            End If

            ' A LineString becomes one route. Coordinates are swapped from (X=lng, Y=lat) to
            ' PointLatLng(lat, lng).
            If TypeOf Geometrys(i).Geometry Is NetTopologySuite.Geometries.LineString Then
                ' LINESTRING

                GeometryLine = Geometrys(i).Geometry


                Dim route As New List(Of PointLatLng)
                route = GeometryLine.Coordinates.Select(Of PointLatLng)(Function(e) New PointLatLng(e.Y, e.X)).ToList

                Dim GMapRoute As New GMap.NET.WindowsForms.GMapRoute(route, "")


                With GMapRoute
                    .Stroke = New Pen(Geometrys(i).LineColor, Geometrys(i).LineWidth)
                End With

                OL_Lines.Routes.Add(GMapRoute)

            ElseIf TypeOf Geometrys(i).Geometry Is NetTopologySuite.Geometries.MultiLineString Then
                ' MULTILINESTRING
                GeometryMLine = Geometrys(i).Geometry
                ' Each member of a MultiLineString becomes a separate route with the parent's
                ' stroke. Geometry types other than these two widen the extents but add no route.
                For j = 0 To CType(GeometryMLine, NetTopologySuite.Geometries.GeometryCollection).NumGeometries - 1
                    GeometryLine = CType(GeometryMLine, NetTopologySuite.Geometries.GeometryCollection).Geometries(j)

                    Dim route As New List(Of PointLatLng)
                    route = GeometryLine.Coordinates.Select(Of PointLatLng)(Function(e) New PointLatLng(e.Y, e.X)).ToList

                    Dim GMapRoute As New GMap.NET.WindowsForms.GMapRoute(route, "")

                    With GMapRoute
                        .Stroke = New Pen(Geometrys(i).LineColor, Geometrys(i).LineWidth)
                    End With

                    OL_Lines.Routes.Add(GMapRoute)
                Next

            End If

        Next


    End Sub

#End Region '"Geometries-List Add to Overlay"

End Class
