' Handles mouse input on a GMap.NET map control according to the active map function in
' _MapFunction. Clicks set a find-spot marker, pan or zoom the view, or add vertices to
' _User_Points. In edit mode they instead insert or delete vertices of the user polygons and
' lines. A double-click turns the collected vertices into a route or a closed polygon. MouseDown
' picks a snap point from _User_Edit_Points, which a later right-click deletes and which blocks
' vertex insertion on a left-click. MouseMove updates the rubber-band state and arms TimerCoords
' to show the pointer position. Apply_Geometry asks for confirmation, raises the apply events,
' sets _DialogResult and closes the form.
#Region "Imports"
Imports System.Data.OleDb
Imports System.Windows.Forms.Cursor
Imports System.Windows.Forms.Cursors
Imports System.Security
Imports DevExpress.Utils

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.Functions
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Forms
Imports NORNERIO.MultiBaseCS.Tables

Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.clsProj4Net
Imports GMap

Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.MapProviders
Imports GMap.NET.Internals
Imports DotSpatial.Symbology
Imports DotSpatial.Data
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports DevExpress.Utils.DirectXPaint
Imports NetTopologySuite.Geometries

Imports DotSpatial.Controls


Imports DotSpatial.NTSExtension


#End Region

Partial Public Class frmMapGMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Controls"

#End Region

#Region "Properties"



#End Region

#Region "Constants"

    ''' <summary>
    ''' Zoom level used when centring on a single point, both in ZoomToPoint and after a place
    ''' search, and passed as the last argument of the registry read in both places.
    ''' </summary>
    Private Const cPointZoom As Integer = 14

#End Region

#Region "GMap Control"


    ''' <summary>
    ''' Left clicks dispatch on _MapFunction. Right clicks either take back the last collected
    ''' vertex or delete the snap point that MouseDown selected.
    ''' </summary>
    Private Sub GMapControl_MouseClick(sender As Object, e As MouseEventArgs) Handles GMapControl.MouseClick


        Select Case e.Button

            Case MouseButtons.Left

                Select Case _MapFunction

                    Case clsMap.eMapFunction.SetPoint

                        ' Converts the click from control pixels to latitude/longitude at the
                        ' current zoom and position.
                        Dim PointLatLng As PointLatLng = GMapControl.FromLocalToLatLng(e.X, e.Y)

                        ' A new instance replaces any previous _Fundpunkt. SetNewFundpunkt
                        ' receives longitude first, then latitude.
                        _Fundpunkt = New clsFundpunkt

                        'Fundpunkt auf auf Basis des Koordinatenbezugssystems setzen
                        _Fundpunkt.SetNewFundpunkt(PointLatLng.Lng, PointLatLng.Lat, cProj4WGS)

                        ' The marker is placed from the stored find point rather than the raw
                        ' click. Y goes in as latitude and X as longitude, because PointLatLng
                        ' takes latitude first.
                        Dim marker As GMapMarker = New GMarkerGoogle(New PointLatLng(_Fundpunkt.Y, _Fundpunkt.X), GMarkerGoogleType.green)
                        marker.ToolTipMode = MarkerTooltipMode.OnMouseOver
                        marker.ToolTipText = "Fundpunkt"

                        ' Only the marker is added here. The mode then falls back to panning, so
                        ' each SetPoint activation places exactly one point.
                        OL_FindSpots.Markers.Add(marker)

                        'Stellt die Navigationsfunktion wieder her
                        SetNewMapFunction(clsMap.eMapFunction.Pan)

                        'Buttons aktualisieren
                        RefreshButtons()

                    ' In pan mode a click recentres the map on the clicked location without
                    ' changing the zoom.
                    Case clsMap.eMapFunction.Pan

                        Dim PointLatLng As PointLatLng = GMapControl.FromLocalToLatLng(e.X, e.Y)
                        GMapControl.Position = PointLatLng

                    Case clsMap.eMapFunction.ZoomIn

                        Dim PointLatLng As PointLatLng = GMapControl.FromLocalToLatLng(e.X, e.Y)
                        ' Suspending layout groups the recentring and the zoom step. For example,
                        ' a click at zoom 10 leaves the clicked point centred at zoom 11.
                        GMapControl.SuspendLayout()

                        GMapControl.Position = PointLatLng
                        GMapControl.Zoom += 1

                        GMapControl.ResumeLayout(True)

                    Case clsMap.eMapFunction.ZoomOut

                        Dim PointLatLng As PointLatLng = GMapControl.FromLocalToLatLng(e.X, e.Y)
                        ' Same as zoom-in, but one level down. For example, zoom 10 becomes 9,
                        ' centred on the click.
                        GMapControl.SuspendLayout()

                        GMapControl.Position = PointLatLng
                        GMapControl.Zoom -= 1

                        GMapControl.ResumeLayout(True)

                    Case clsMap.eMapFunction.DrawLine

                        ' Each click appends one vertex. The line is built only on double-click,
                        ' and a right-click removes the last vertex again.
                        _User_Points.Add(GMapControl.FromLocalToLatLng(e.Location.X, e.Location.Y))

                    Case clsMap.eMapFunction.DrawPolygon

                        ' Polygon vertices are collected unclosed. The closing point is appended
                        ' on double-click.
                        _User_Points.Add(GMapControl.FromLocalToLatLng(e.Location.X, e.Location.Y))

                    Case clsMap.eMapFunction.DrawPoint

                        ' In single-object mode a point is refused while any line or polygon
                        ' exists. Existing points do not block further points.
                        If AllowUserDrawOnlyOne Then

                            If OL_User_Lines.Routes.Count > 0 Then
                                'nichts tun
                                RefreshButtons()
                                Exit Sub
                            End If

                            If OL_User_Polygons.Polygons.Count > 0 Then
                                'nichts tun
                                RefreshButtons()
                                Exit Sub
                            End If

                        End If

                        ' User points go into their own overlay. They carry no tooltip, unlike the
                        ' find-spot marker.
                        Dim marker As GMapMarker = New GMarkerGoogle(GMapControl.FromLocalToLatLng(e.X, e.Y), GMarkerGoogleType.green)
                        OL_User_Points.Markers.Add(marker)

                        RefreshButtons()

                    ' Left-click in edit mode inserts a new vertex on the first segment of a user
                    ' polygon or line that passes within 3 pixels of the click.
                    Case clsMap.eMapFunction.EditFeatures

                        'GeometrieEditFunktion


                        If _User_Drawing = True And IsShowUserGeometrien = True Then

                            ' If MouseDown has already grabbed an existing vertex, the click is
                            ' ignored, so selecting a vertex never also inserts one.
                            If _User_Edit_Point_Index > -1 Then Exit Sub

                            'Alle Polygon Objekte durchlaufen
                            Dim LineCoords As New List(Of Coordinate)
                            ' Each segment is wrapped as a two-point NTS line string, with X
                            ' holding longitude and Y holding latitude, so the NTS closest-point
                            ' search can be used.
                            Dim SegmentLine As LineString
                            Dim _User_Edit_Point_LL As PointLatLng = GMapControl.FromLocalToLatLng(e.Location.X, e.Location.Y)
                            Dim Coordinate As Coordinate
                            Dim p As System.Drawing.Point = e.Location
                            Dim pl As GPoint

                            ' Polygons are searched before lines. The first segment within
                            ' tolerance wins, and the handler exits right after inserting.
                            For iPolygon As Integer = 0 To OL_User_Polygons.Polygons.Count - 1

                                ' Polygons with holes are checked ring by ring: first the outer
                                ' ring, then each hole list.
                                If TypeOf (OL_User_Polygons.Polygons(iPolygon)) Is GMapPolygonHole Then

                                    'Das ist ein Polygon mit innenliegenden Löchern

                                    Dim PoLyHole As GMapPolygonHole = OL_User_Polygons.Polygons(iPolygon)

                                    'Hauptring behandeln
                                    For i As Integer = 0 To PoLyHole.Points.Count - 2

                                        ' LineCoords is reused, so it must be cleared before
                                        ' building each segment.
                                        LineCoords.Clear()
                                        LineCoords.Add(New Coordinate(PoLyHole.Points(i).Lng, PoLyHole.Points(i).Lat))
                                        LineCoords.Add(New Coordinate(PoLyHole.Points(i + 1).Lng, PoLyHole.Points(i + 1).Lat))
                                        SegmentLine = _App.NetObjects.Factory.CreateLineString(LineCoords.ToArray)

                                        ' The closest point is found in degree space. It is then
                                        ' converted back to pixels, because the tolerance is
                                        ' measured on screen.
                                        Coordinate = SegmentLine.ClosestPoint(New Coordinate(_User_Edit_Point_LL.Lng, _User_Edit_Point_LL.Lat))

                                        'in Formularkoordinaten zurückwandeln, um zu prüfen, ob Punkt innerhalb Toleranzbereich liegt
                                        pl = GMapControl.FromLatLngToLocal(New PointLatLng(Coordinate.Y, Coordinate.X))

                                        ' Both axes must lie within 3 pixels. Example: click at
                                        ' (100,200) and nearest point at (102,199) gives dx 2 and
                                        ' dy 1, so the vertex is inserted; nearest point at
                                        ' (104,200) gives dx 4, so the segment is skipped.
                                        If Math.Abs(p.X - pl.X) > 3 Then Continue For
                                        If Math.Abs(p.Y - pl.Y) > 3 Then Continue For

                                        ' Inserting at i+1 places the new vertex between i and i+1
                                        ' and keeps the ring order. The loop stops at Count-2, so
                                        ' i+1 is always a valid index.
                                        PoLyHole.Points.Insert(i + 1, New PointLatLng(Coordinate.Y, Coordinate.X))
                                        OL_User_Polygons.Polygons(iPolygon) = PoLyHole

                                        ' Rebuilding the snap points makes the new vertex
                                        ' grabbable at once. Invalidate repaints the changed
                                        ' shape.
                                        SetUserEditPoints()
                                        GMapControl.Invalidate()
                                        Exit Sub

                                    Next 'Points Hauptring

                                    'gleiche um löcher zu behandeln

                                    For Each Hole As List(Of PointLatLng) In PoLyHole.LstPointHoles

                                        ' Hole rings use the same segment test and the same
                                        ' 3-pixel tolerance as the outer ring.
                                        For i As Integer = 0 To Hole.Count - 2

                                            LineCoords.Clear()
                                            LineCoords.Add(New Coordinate(Hole(i).Lng, Hole(i).Lat))
                                            LineCoords.Add(New Coordinate(Hole(i + 1).Lng, Hole(i + 1).Lat))
                                            SegmentLine = _App.NetObjects.Factory.CreateLineString(LineCoords.ToArray)

                                            Coordinate = SegmentLine.ClosestPoint(New Coordinate(_User_Edit_Point_LL.Lng, _User_Edit_Point_LL.Lat))

                                            'in Formularkoordinaten zurückwandeln, um zu prüfen, ob Punkt innerhalb Toleranzbereich liegt
                                            pl = GMapControl.FromLatLngToLocal(New PointLatLng(Coordinate.Y, Coordinate.X))

                                            If Math.Abs(p.X - pl.X) > 3 Then Continue For
                                            If Math.Abs(p.Y - pl.Y) > 3 Then Continue For

                                            ' The vertex goes into the hole list itself. The
                                            ' polygon is then written back into the overlay.
                                            Hole.Insert(i + 1, New PointLatLng(Coordinate.Y, Coordinate.X))
                                            OL_User_Polygons.Polygons(iPolygon) = PoLyHole

                                            SetUserEditPoints()
                                            GMapControl.Invalidate()

                                            Exit Sub

                                        Next

                                    Next

                                Else


                                    'normales Polygon
                                    Dim Polygon As GMapPolygon = OL_User_Polygons.Polygons(iPolygon)

                                    'Alle Punkte des polygons durchlaufen
                                    For i As Integer = 0 To Polygon.Points.Count - 2

                                        'Alle Segmente durchlaufen und Distanz vom Punkt zum Segment prüfen
                                        LineCoords.Clear()
                                        ' A plain polygon stores its closing point explicitly, so
                                        ' the last segment (last vertex back to the first) is
                                        ' covered by the normal loop.
                                        LineCoords.Add(New Coordinate(Polygon.Points(i).Lng, Polygon.Points(i).Lat))
                                        LineCoords.Add(New Coordinate(Polygon.Points(i + 1).Lng, Polygon.Points(i + 1).Lat))
                                        SegmentLine = _App.NetObjects.Factory.CreateLineString(LineCoords.ToArray)

                                        Coordinate = SegmentLine.ClosestPoint(New Coordinate(_User_Edit_Point_LL.Lng, _User_Edit_Point_LL.Lat))

                                        'in Formularkoordinaten zurückwandeln, um zu prüfen, ob Punkt innerhalb Toleranzbereich liegt
                                        pl = GMapControl.FromLatLngToLocal(New PointLatLng(Coordinate.Y, Coordinate.X))

                                        If Math.Abs(p.X - pl.X) > 3 Then Continue For
                                        If Math.Abs(p.Y - pl.Y) > 3 Then Continue For

                                        ' Inserting inside the ring leaves the first and last
                                        ' (closing) points unchanged.
                                        Polygon.Points.Insert(i + 1, New PointLatLng(Coordinate.Y, Coordinate.X))
                                        OL_User_Polygons.Polygons(iPolygon) = Polygon
                                        SetUserEditPoints()
                                        GMapControl.Invalidate()

                                        Exit Sub

                                    Next

                                End If

                            Next

                            'Alle Linestring Objekte durchlaufen
                            For iRoute As Integer = 0 To OL_User_Lines.Routes.Count - 1
                                ' Lines are only reached when no polygon segment was within
                                ' tolerance.
                                Dim Route As GMapRoute = OL_User_Lines.Routes(iRoute)

                                'Alle Punkte des Polylines durchlaufen
                                For i As Integer = 0 To Route.Points.Count - 2

                                    LineCoords.Clear()
                                    LineCoords.Add(New Coordinate(Route.Points(i).Lng, Route.Points(i).Lat))
                                    LineCoords.Add(New Coordinate(Route.Points(i + 1).Lng, Route.Points(i + 1).Lat))
                                    SegmentLine = _App.NetObjects.Factory.CreateLineString(LineCoords.ToArray)

                                    Coordinate = SegmentLine.ClosestPoint(New Coordinate(_User_Edit_Point_LL.Lng, _User_Edit_Point_LL.Lat))

                                    'in Formularkoordinaten zurückwandeln, um zu prüfen, ob Punkt innerhalb Toleranzbereich liegt
                                    pl = GMapControl.FromLatLngToLocal(New PointLatLng(Coordinate.Y, Coordinate.X))

                                    If Math.Abs(p.X - pl.X) > 3 Then Continue For
                                    If Math.Abs(p.Y - pl.Y) > 3 Then Continue For

                                    ' The inserted vertex splits segment i of the route into two.
                                    Route.Points.Insert(i + 1, New PointLatLng(Coordinate.Y, Coordinate.X))
                                    OL_User_Lines.Routes(iRoute) = Route
                                    SetUserEditPoints()
                                    GMapControl.Invalidate()
                                    Exit Sub

                                Next

                            Next

                        End If


                End Select

            ' The right button never adds geometry. It only undoes or deletes.
            Case MouseButtons.Right

                Select Case _MapFunction

                    Case clsMap.eMapFunction.DrawLine, clsMap.eMapFunction.DrawPolygon
                        ' Removes the last collected vertex. An empty list is left alone.
                        If _User_Points.Count > 0 Then _User_Points.RemoveAt(_User_Points.Count - 1)
                        GMapControl.Invalidate()

                    ' MouseDown runs the snap search for any button, so a right-click deletes
                    ' whatever vertex lies within 3 pixels of the pointer.
                    Case clsMap.eMapFunction.EditFeatures

                        If _User_Drawing = True And IsShowUserGeometrien = True Then

                            'Punktfang
                            If _User_Edit_Point_Index > -1 Then

                                'GeometrieEditFunktion
                                'Prüfen, ob Punkt, Linie oder Fläche gelöscht werden soll

                                If _User_Edit_Points(_User_Edit_Point_Index).Feature_Type = FeatureType.Polygon Then

                                    ' Feature_Index selects the polygon. For a polygon with holes,
                                    ' Hole_Index -1 means the vertex is on the outer ring; any
                                    ' other value names the hole list to delete from.
                                    If TypeOf (OL_User_Polygons.Polygons(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index)) Is GMapPolygonHole Then

                                        Dim Polygon As GMapPolygonHole = OL_User_Polygons.Polygons(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index)
                                        If _User_Edit_Points(_User_Edit_Point_Index).Hole_Index = -1 Then
                                            Polygon.Points.RemoveAt(_User_Edit_Points(_User_Edit_Point_Index).Point_Index)
                                            OL_User_Polygons.Polygons(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) = Polygon
                                            SetUserEditPoints()
                                        Else
                                            Polygon.LstPointHoles(_User_Edit_Points(_User_Edit_Point_Index).Hole_Index).RemoveAt(_User_Edit_Points(_User_Edit_Point_Index).Point_Index)
                                            OL_User_Polygons.Polygons(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) = Polygon
                                            SetUserEditPoints()
                                        End If


                                    Else


                                        Dim Polygon As GMapPolygon = OL_User_Polygons.Polygons(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index)
                                        ' Plain polygons are stored closed, so 4 points form a
                                        ' triangle and deletion is refused at that size. Example:
                                        ' square A,B,C,D,A with index 2 deleted becomes A,B,D,A.
                                        If Polygon.Points.Count <= 4 Then
                                            'Dreieck mit Schlusspunkt bleibt erhalten
                                        ElseIf _User_Edit_Points(_User_Edit_Point_Index).Point_Index = 0 Then
                                            ' Deleting the first vertex breaks the closure, so the
                                            ' last point is overwritten with the new first.
                                            ' Example: A,B,C,D,A becomes B,C,D,A and then B,C,D,B.
                                            Polygon.Points.RemoveAt(_User_Edit_Points(_User_Edit_Point_Index).Point_Index)

                                            'Letzter Punkt ist auch der erste Punkt
                                            Polygon.Points(Polygon.Points.Count - 1) = Polygon.Points(0)

                                        ElseIf _User_Edit_Points(_User_Edit_Point_Index).Point_Index = Polygon.Points.Count - 1 Then
                                            ' Deleting the closing vertex works the other way
                                            ' round. Example: A,B,C,D,A becomes A,B,C,D, and the
                                            ' first point is set to D, giving D,B,C,D.
                                            Polygon.Points.RemoveAt(_User_Edit_Points(_User_Edit_Point_Index).Point_Index)

                                            'Erster Punkt ist auch der letzte Punkt
                                            Polygon.Points(0) = Polygon.Points(Polygon.Points.Count - 1)
                                        Else
                                            Polygon.Points.RemoveAt(_User_Edit_Points(_User_Edit_Point_Index).Point_Index)
                                        End If

                                        ' The polygon is written back and the snap points are
                                        ' rebuilt, so the stale indices of later vertices are
                                        ' replaced.
                                        OL_User_Polygons.Polygons(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) = Polygon
                                        SetUserEditPoints()

                                    End If

                                ElseIf _User_Edit_Points(_User_Edit_Point_Index).Feature_Type = FeatureType.Line Then

                                    Dim Route As GMapRoute = OL_User_Lines.Routes(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index)
                                    ' A line keeps at least two points. With exactly two points
                                    ' the delete is ignored.
                                    If Route.Points.Count > 2 Then
                                        Route.Points.RemoveAt(_User_Edit_Points(_User_Edit_Point_Index).Point_Index)
                                        OL_User_Lines.Routes(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) = Route
                                        SetUserEditPoints()
                                    End If

                                End If

                                ' Resetting the selection lets the next left-click insert again.
                                ' It also stops a second right-click from reusing the old index.
                                _User_Edit_Point_Index = -1
                                GMapControl.Refresh()
                                RefreshButtons()

                            End If

                        End If


                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Double-click finishes the line or polygon being drawn. The first click of the double-click
    ''' has already added its vertex through MouseClick.
    ''' </summary>
    Private Sub GMapControl_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles GMapControl.MouseDoubleClick

        Select Case e.Button

            Case MouseButtons.Left

                Select Case _MapFunction

                    Case clsMap.eMapFunction.DrawLine
                        ' Too few vertices exits before the clear at the end, so the collected
                        ' points stay and drawing can continue.
                        If _User_Points.Count < 2 Then Exit Sub

                        'Wenn Überzeichnen deaktivert ist, dann prüfen, ob ein anderes Objekt gezeichnet wurde
                        If AllowUserDrawOnlyOne = True Then
                            ' In single-object mode a line is refused while a polygon or point
                            ' exists. The early exit also keeps _User_Points.
                            If OL_User_Polygons.Polygons.Count > 0 Then
                                'nichts tun
                                Exit Sub
                            End If
                            If OL_User_Points.Markers.Count > 0 Then
                                'nichts tun
                                Exit Sub
                            End If
                        End If

                        ' A separate list is built, so the route is not handed _User_Points, which
                        ' is cleared right afterwards.
                        Dim o As List(Of PointLatLng) = New List(Of PointLatLng)

                        For i As Integer = 0 To _User_Points.Count - 1
                            o.Add(_User_Points(i))
                        Next

                        Dim route As GMapRoute =
                        New GMapRoute(o, "")

                        With route
                            .Stroke = New Pen(Drawing.Color.Blue, 2)
                        End With
                        ' Finished lines are drawn with a blue 2-pixel pen in the lines overlay.
                        OL_User_Lines.Routes.Add(route)

                        _User_Points.Clear()

                        RefreshButtons()


                    Case clsMap.eMapFunction.DrawPolygon

                        ' A polygon needs at least three distinct vertices.
                        If _User_Points.Count < 3 Then Exit Sub

                        'Wenn Überzeichnen deaktivert ist, dann prüfen, ob ein anderes Objekt gezeichnet wurde
                        If AllowUserDrawOnlyOne = True Then
                            If OL_User_Lines.Routes.Count > 0 Then
                                'nichts tun
                                Exit Sub
                            End If
                            If OL_User_Points.Markers.Count > 0 Then
                                'nichts tun
                                Exit Sub
                            End If
                        End If

                        Dim o As List(Of PointLatLng) = New List(Of PointLatLng)

                        For i As Integer = 0 To _User_Points.Count - 1
                            o.Add(_User_Points(i))
                        Next
                        ' Appending the first vertex closes the ring. Example: clicks A,B,C give
                        ' A,B,C,A, which matches the 4-point minimum the delete code keeps.
                        o.Add(_User_Points(0))

                        Dim userPolygon As GMapPolygon =
                        New GMapPolygon(o, "")

                        With userPolygon
                            .Stroke = New Pen(Drawing.Color.Red, 2)
                        End With
                        ' Finished polygons are drawn with a red 2-pixel pen in the polygons
                        ' overlay.
                        OL_User_Polygons.Polygons.Add(userPolygon)

                        _User_Points.Clear()

                        RefreshButtons()


                End Select

        End Select

        ' Reached after every double-click that did not exit early, including those in other map
        ' functions, so leftover vertices are discarded.
        _User_Points.Clear()
        RefreshButtons()

    End Sub

    ''' <summary>
    ''' Sets up rectangle dragging on a left press and, in edit mode, selects the snap point near
    ''' the pointer for any button.
    ''' </summary>
    Private Sub GMapControl_MouseDown(sender As Object, e As MouseEventArgs) Handles GMapControl.MouseDown

        Select Case e.Button

            Case MouseButtons.Left

                ' Records the left button as pressed.
                _IsMouseDown = True

                Select Case _MapFunction

                    Case clsMap.eMapFunction.DrawRect
                        ' Anchors the rubber-band rectangle at the press point and starts it
                        ' empty. MouseMove then grows it from this anchor.
                        _User_Point_Start = e.Location
                        _User_Rect = Rectangle.Empty
                        _User_Drawing = True
                        GMapControl.Invalidate()

                End Select

        End Select

        ' This dispatch is outside the button check, so right presses also pick a snap point,
        ' which MouseClick then deletes.
        Select Case _MapFunction

            'Wenn ein editieren aktiviert ist, dann suchen, ob mindestens ein Stützpunkt
            'in der Umgebung des Mauszeigers liegt.
            'Ist dies der Fall, dann wird dieser Fangpunkt aktiv und kann durch das ziehen
            'des Mauszeigers verändert werden.
            '############################################################################

            Case clsMap.eMapFunction.EditFeatures

                If _User_Drawing = True And IsShowUserGeometrien = True Then

                    'Alle Fangpunkte durchlaufen
                    _User_Edit_Point_Index = -1
                    ' The index is reset first, so -1 remains when nothing is close. The first
                    ' snap point with both offsets under 4 pixels wins. Example: snap point
                    ' (50,50) and press at (53,47) selects it; a press at (54,50) does not.
                    For i As Integer = 0 To _User_Edit_Points.Count - 1

                        If Math.Abs(_User_Edit_Points(i).Point.X - e.X) < 4 And Math.Abs(_User_Edit_Points(i).Point.Y - e.Y) < 4 Then
                            'Fangpunkt wurde gefunden
                            _User_Edit_Point_Index = i
                            Exit For
                        End If

                    Next

                    GMapControl.Invalidate()

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Updates the status timer and the rubber-band drawing state as the pointer moves.
    ''' </summary>
    Private Sub GMapControl_MouseMove(sender As Object, e As MouseEventArgs) Handles GMapControl.MouseMove

        'Timer aktivieren
        If TimerCoords.Enabled = False Then TimerCoords.Enabled = True

        ' The tag always holds the latest position, so the tick shows where the pointer is when
        ' the timer fires rather than where it started.
        TimerCoords.Tag = GMapControl.FromLocalToLatLng(e.X, e.Y)

        Select Case _MapFunction

            Case clsMap.eMapFunction.DrawRect

                ' The rectangle is normalised, so dragging up or left still gives a positive size.
                ' Example: start (50,80) and pointer (20,100) give X 20, Y 80, width 30, height
                ' 20.
                _User_Rect.Width = Math.Abs(e.X - _User_Point_Start.X)
                _User_Rect.Height = Math.Abs(e.Y - _User_Point_Start.Y)

                _User_Rect.X = Math.Min(e.X, _User_Point_Start.X)
                _User_Rect.Y = Math.Min(e.Y, _User_Point_Start.Y)

                GMapControl.Invalidate()

            Case clsMap.eMapFunction.DrawLine, clsMap.eMapFunction.DrawPolygon, clsMap.eMapFunction.DrawPoint, clsMap.eMapFunction.EditFeatures

                ' The pointer position is stored and the control is invalidated, so the next paint
                ' can use the current position while drawing or editing.
                _User_Point_Current = e.Location
                GMapControl.Invalidate()

        End Select

    End Sub

    ''' <summary>
    ''' Shows the pointer coordinates and the matching raster item name in the status strip, then
    ''' disables itself until the next mouse move.
    ''' </summary>
    Private Sub TimerCoords_Tick(sender As Object, e As EventArgs) Handles TimerCoords.Tick

        ' In overview mode it returns before the last line, so the timer stays enabled.
        If _MapModus = clsMap.eMapModus.OverviewMap Then Exit Sub

        Dim PointLatLng As PointLatLng = TimerCoords.Tag

        ' Values are rounded to four decimals. For example, longitude 9.993682 is shown as 9.9937.
        stlCoordinates.Text = "X: " & Math.Round(PointLatLng.Lng, 4) & ", Y: " & Math.Round(PointLatLng.Lat, 4)

        ' The lookup is made with the WGS84 longitude/latitude. When no item is found, the label
        ' is blanked rather than left showing the previous name.
        Dim RasterItem As clsRasterItem = _App.NetObjects.GISFunctions.GetTK25Item(PointLatLng.Lng, PointLatLng.Lat, cProj4WGS)
        If RasterItem IsNot Nothing Then
            stlRasterItem.Text = RasterItem.Name
        Else
            stlRasterItem.Text = ""
        End If

        TimerCoords.Enabled = False

    End Sub


    ''' <summary>
    ''' Centres the map on the current find point, but only when a find-spot marker exists.
    ''' </summary>
    Private Sub ZoomToPoint()


        If OL_FindSpots.Markers.Count > 0 Then

            Dim ZoomStep As Integer

            If Application.Map.IsSaveZoomStep = True Then
                ' With saved zoom enabled, the level comes from the registry call, with cPointZoom
                ' passed as its last argument. Otherwise the constant is used directly.
                ZoomStep = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", cPointZoom)
            Else
                ZoomStep = cPointZoom
            End If

            GMapControl.SuspendLayout()

            ' Latitude (Y) is passed first, matching the order used when the marker was created.
            GMapControl.Position = New PointLatLng(_Fundpunkt.Y, _Fundpunkt.X)

            ' The zoom is only assigned when it actually differs from the current level.
            If GMapControl.Zoom <> ZoomStep Then GMapControl.Zoom = ZoomStep

            GMapControl.ResumeLayout()

        End If

    End Sub

    Private Sub SearchPlaces_CloseSearch() Handles SearchPlaces.CloseSearch

        ' Closing the search hides the panel that holds it.
        KryptonSplitContainer.Panel1Collapsed = True

    End Sub

    ''' <summary>
    ''' Clears all three user overlays and the snap points. Each overlay may be Nothing and is
    ''' checked first. _User_Points is not touched here.
    ''' </summary>
    Private Sub ClearUserObjects()

        If OL_User_Lines IsNot Nothing Then OL_User_Lines.Clear()
        If OL_User_Points IsNot Nothing Then OL_User_Points.Clear()
        If OL_User_Polygons IsNot Nothing Then OL_User_Polygons.Clear()

        _User_Edit_Points.Clear()

        GMapControl.Invalidate()
        RefreshButtons()

    End Sub

    ''' <summary>
    ''' Receives the WGS84 longitude and latitude of a selected place. They are swapped into
    ''' PointLatLng's latitude-first order.
    ''' </summary>
    Private Sub SearchPlaces_OrtSelect(xWGS84 As Double, yWGS84 As Double) Handles SearchPlaces.OrtSelect

        Dim ZoomStep As Integer

        If Application.Map.IsSaveZoomStep = True Then
            ' The zoom is chosen the same way as in ZoomToPoint. Here the zoom is set before the
            ' position.
            ZoomStep = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", cPointZoom)
        Else
            ZoomStep = cPointZoom
        End If

        GMapControl.SuspendLayout()

        'Zoomen und positionieren
        GMapControl.Zoom = ZoomStep
        GMapControl.Position = New PointLatLng(yWGS84, xWGS84)

        GMapControl.ResumeLayout()

        'Steuerelement deaktivieren
        KryptonSplitContainer.Panel1Collapsed = True

        'Bei Übersichtskarte in normale Kartenansicht wechseln
        If _MapModus = clsMap.eMapModus.OverviewMap Then SetNewMapModus(clsMap.eMapModus.Map)

        'Buttons aktualisieren
        RefreshButtons()

    End Sub


    ''' <summary>
    ''' Both apply flags start False. Each early exit skips Me.Close, so the form stays open after a
    ''' declined confirmation or when there is nothing to apply.
    ''' </summary>
    Private Sub Apply_Geometry()

        _ApplyCoordinates = False
        _ApplyGeometries = False

        Select Case MapControlModus

            Case clsMap.eMapControlModus.Fundpunktanzeige

                ' Without AllowEdit nothing is applied and _DialogResult is not set here, but the
                ' form still closes.
                If AllowEdit = True Then

                    'prüfen, ob Abfrage bei Positionsübergabe erwünscht ist
                    If _App.Optionen.LocalizationSettings.IsConfirmCoordinate = True Then

                        ' Any answer other than Yes leaves the form open, so the user can keep
                        ' editing.
                        If MessageBox.Show("Möchten Sie die gewählte Koordinate übernehmen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then

                            _ApplyCoordinates = False
                            Exit Sub

                        End If

                        _ApplyCoordinates = True

                    Else
                        _ApplyCoordinates = True
                    End If


                    ' The map manager is switched to cache-only access before the event is raised
                    ' and the form closes.
                    GMapControl.Manager.Mode = AccessMode.CacheOnly

                    If _ApplyCoordinates = True Then
                        'Ereigniss auslösen
                        RaiseEvent ApplyCoordinates()

                        'Dialogergebnis im Formular setzen
                        _DialogResult = DialogResult.OK

                    Else
                        _DialogResult = DialogResult.Cancel
                    End If

                End If

            Case clsMap.eMapControlModus.Digitalisierung

                ' With no user geometry the form neither applies nor closes.
                If UserGeometrieCount = 0 Then Exit Sub
                'prüfen, ob Abfrage bei Positionsübergabe erwünscht ist
                If _App.Optionen.LocalizationSettings.IsConfirmCoordinate = True Then

                    ' The count only decides between the singular and plural wording of the
                    ' question.
                    If UserGeometrieCount > 1 Then


                        If MessageBox.Show("Möchten Sie die erstellten Geometrieobjekte übernehmen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then

                            _ApplyGeometries = False
                            Exit Sub

                        End If

                        _ApplyGeometries = True

                    Else


                        If MessageBox.Show("Möchten Sie das erstellte Geometrieobjekt übernehmen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then

                            _ApplyGeometries = False
                            Exit Sub

                        End If

                        _ApplyGeometries = True

                    End If


                Else
                    _ApplyGeometries = True
                End If

                ' This is the same cache-only switch as in find-spot mode, made before the
                ' geometries event.
                GMapControl.Manager.Mode = AccessMode.CacheOnly


                If _ApplyGeometries = True Then
                    'Ereigniss auslösen
                    RaiseEvent ApplyGeometries()

                    'Dialogergebnis im Formular setzen
                    _DialogResult = DialogResult.OK

                Else
                    _DialogResult = DialogResult.Cancel
                End If

        End Select


        ' Reached on every path that did not exit early, including the mode where nothing was
        ' applied.
        Me.Close()

    End Sub

#End Region

End Class
