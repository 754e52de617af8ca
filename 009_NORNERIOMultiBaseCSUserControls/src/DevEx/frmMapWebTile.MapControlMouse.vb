' Handles mouse input on the tile map form and turns it into actions chosen by the current
' _MapFunction: placing a find-point marker, panning and zooming, collecting vertices for lines
' and polygons, placing points, and inserting or deleting vertices of user geometries. The draw
' modes share _User_Points: single clicks append to it, a right-click removes the last entry, and
' a double-click turns it into a Linienzug or a closed Vieleck. Editing depends on a fixed
' sequence: MouseMove stores the cursor in _User_Point_Current, MouseDown hit-tests
' _User_Edit_Points against that position, and MouseClick then inserts or deletes a vertex and
' calls SetUserEditPoints. MouseMove also feeds TimerCoords, which shows projected cursor
' coordinates and a raster item name in the status bar. The remaining methods zoom to the find
' point or to a selected place, empty the user overlays, and confirm the result and raise the
' apply events before closing.
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Steuerung
Imports NORNERIO.Standard.WebTile.Formate
Imports NORNERIO.Standard.WebTile.Kacheln
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.Controls.DevEx
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Drawing.Drawing2D
Imports NetTopologySuite.Geometries
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NetTopologySuite.Operation.Distance
Imports DevExpress.XtraSplashScreen
Imports NORNERIO.Standard
Imports DevExpress.XtraEditors

Namespace DevEx

    Partial Public Class frmMapWebTile
        Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "Handels"

#Region "Control Events"

        ''' <summary>
        ''' Dispatches first on the mouse button and then on _MapFunction. The left button acts
        ''' according to the mode. The right button undoes the last pending draw vertex, or deletes
        ''' the selected vertex in edit mode. Any other button or mode does nothing here.
        ''' </summary>
        Private Sub MapControl_MouseClick(sender As Object, e As MouseEventArgs) Handles MapControl.MouseClick

            Select Case e.Button
                Case MouseButtons.Left

                    Select Case _MapFunction
                        Case clsMap.eMapFunction.SetPoint

                            'Fundpunkt
                            Dim wgs84 As PunktLatLng = MapControl.NachKoordinate(e.X, e.Y)
                            ' The click's screen position is converted to lat/lng first. x and y
                            ' start as longitude and latitude, so the projection call below works
                            ' in x/y order.
                            Dim x As Double = wgs84.Lng
                            Dim y As Double = wgs84.Lat
                            Dim aktProj4 As String = Me.AnzeigePROJ4
                            ' A blank display projection, or cProj4WGS itself, keeps the raw
                            ' lat/lng and sets the string to cProj4WGS, so the find point is never
                            ' stored with an empty PROJ string.
                            Select Case aktProj4.Trim
                                Case "", cProj4WGS
                                    aktProj4 = cProj4WGS
                                Case Else
                                    ' When projection to the display system fails, x, y and the
                                    ' PROJ string are all set back to the unprojected values. This
                                    ' keeps the coordinates handed to SetNewFundpunkt matched to
                                    ' the projection string passed with them.
                                    If Not _App.NetObjects.Projection.ProjectPoint(x, y, cProj4WGS, aktProj4) Then
                                        x = wgs84.Lng
                                        y = wgs84.Lat
                                        aktProj4 = cProj4WGS
                                    End If
                            End Select

                            ' Each click in this mode creates a new clsFundpunkt, which replaces
                            ' any earlier one.
                            _Fundpunkt = New NORNERIO.MultiBaseCS.BaseClasses.clsFundpunkt
                            _Fundpunkt.SetNewFundpunkt(x, y, aktProj4)

                            ' The marker is shown and the mode switched to Pan only when
                            ' NeuerFundpunkt returns a marker, so a further left-click pans
                            ' instead of placing another find point. If it returns Nothing, the
                            ' form stays in SetPoint mode.
                            Dim Markierung As Markierung = NeuerFundpunkt(Steuerung.Nadelart.Punkt_blue, "Fundpunkt")
                            If Not Markierung Is Nothing Then
                                OL_FindSpots.Markierungen.Add(Markierung)
                                SetNewMapFunction(clsMap.eMapFunction.Pan)
                                RefreshButtons()
                            End If
                        Case clsMap.eMapFunction.Pan
                            ' Pan mode re-centres the map on the clicked position.
                            Dim wgs84 As PunktLatLng = MapControl.NachKoordinate(e.X, e.Y)
                            MapControl.Position = wgs84
                        Case clsMap.eMapFunction.ZoomIn
                            Dim MausPos As PunktLatLng = MapControl.NachKoordinate(e.X, e.Y)
                            ' Layout is suspended so the new centre and the zoom step are applied
                            ' together. The clicked point becomes the centre and the zoom rises by
                            ' one; for example, zoom 12 becomes 13 around the clicked spot.
                            MapControl.SuspendLayout()

                            MapControl.Position = MausPos
                            MapControl.Zoom = MapControl.Zoom + 1

                            MapControl.ResumeLayout(True)
                        Case clsMap.eMapFunction.ZoomOut
                            ' Mirrors ZoomIn: the map centres on the clicked point and the zoom
                            ' drops by one, e.g. 12 becomes 11.
                            Dim MausPos As PunktLatLng = MapControl.NachKoordinate(e.X, e.Y)
                            MapControl.SuspendLayout()

                            MapControl.Position = MausPos
                            MapControl.Zoom = MapControl.Zoom - 1

                            MapControl.ResumeLayout(True)
                        Case clsMap.eMapFunction.DrawLine
                            ' Each click appends one vertex to the pending list, and the geometry
                            ' is only created on double-click. MouseMove keeps _User_Point_Current
                            ' and invalidates the map so the pending shape can be redrawn.
                            _User_Points.Add(MapControl.NachKoordinate(e.Location.X, e.Location.Y))
                        Case clsMap.eMapFunction.DrawPolygon
                            _User_Points.Add(MapControl.NachKoordinate(e.Location.X, e.Location.Y))
                        Case clsMap.eMapFunction.DrawPoint
                            ' With AllowUserDrawOnlyOne set, an existing line or polygon blocks a
                            ' new point, while existing points do not. The buttons are still
                            ' refreshed before leaving.
                            If AllowUserDrawOnlyOne Then
                                If OL_User_Lines.Linienzuege.Count > 0 Then
                                    RefreshButtons()
                                    Exit Sub
                                End If
                                If OL_User_Polygons.Vielecke.Count > 0 Then
                                    RefreshButtons()
                                    Exit Sub
                                End If
                            End If
                            ' Points are added directly as blue markers; unlike lines and
                            ' polygons, they need no double-click to finish.
                            Dim CurPoint As New Markierung(MapControl.NachKoordinate(e.X, e.Y), Steuerung.Nadelart.Punkt_blue)
                            OL_User_Points.Markierungen.Add(CurPoint)
                            RefreshButtons()
                        Case clsMap.eMapFunction.EditFeatures
                            ' Vertex insertion needs an active edit session, visible user
                            ' geometries and no selected vertex. MouseDown's hit test sets the
                            ' selection, so clicking on an existing vertex does not insert a new
                            ' one beside it.
                            If Not _User_Drawing Then Exit Sub
                            If Not IsShowUserGeometrien Then Exit Sub
                            If _User_Edit_Point_Index > -1 Then Exit Sub

                            ' Each segment is tested on its own. A two-point line string is built
                            ' and the point on it nearest to the click is found. That point is
                            ' then mapped back to screen pixels, so the tolerance is measured in
                            ' pixels rather than degrees and feels the same at every zoom.
                            Dim ls As LineString
                            Dim coords As New List(Of Coordinate)

                            Dim wgs84 As PunktLatLng = MapControl.NachKoordinate(e.Location.X, e.Location.Y)
                            Dim iPointCur As Coordinate
                            Dim BLCur As Drawing.Point = e.Location
                            Dim BL As Drawing.Point
                            Dim iVieleck, iVieleck2 As Vieleck
                            Dim iLinie As Linienzug
                            ' The search order is polygon outer rings, then their holes, then
                            ' lines. The first segment within tolerance gets the new vertex and
                            ' the handler leaves, so at most one vertex is inserted per click.
                            For i As Integer = 0 To OL_User_Polygons.Vielecke.Count - 1
                                If TypeOf OL_User_Polygons.Vielecke(i) Is Vieleck Then
                                    iVieleck = CType(OL_User_Polygons.Vielecke(i), Vieleck)
                                    ' Segments run from j to j+1, so the loop stops at Count - 2.
                                    ' For example, a ring A,B,C,A yields the segments AB, BC and
                                    ' CA.
                                    For j As Integer = 0 To iVieleck.Punkte.Count - 2
                                        coords.Clear()

                                        coords.Add(New Coordinate(iVieleck.Punkte(j).Lng, iVieleck.Punkte(j).Lat))
                                        coords.Add(New Coordinate(iVieleck.Punkte(j + 1).Lng, iVieleck.Punkte(j + 1).Lat))
                                        ls = _App.NetObjects.Factory.CreateLineString(coords.ToArray)

                                        iPointCur = clsFunctions.NaechsterPunktAufLinie(ls, New Coordinate(wgs84.Lng, wgs84.Lat))
                                        BL = MapControl.NachBildschirm(New PunktLatLng(iPointCur.Y, iPointCur.X))
                                        ' Both axes must be within 3 pixels. Example: a click at
                                        ' (100,100) with the nearest point at (102,98) gives
                                        ' differences of 2 and 2, so a vertex is inserted. A
                                        ' nearest point at (105,100) differs by 5, and the next
                                        ' segment is tried.
                                        If Math.Abs(BLCur.X - BL.X) > 3 Then Continue For
                                        If Math.Abs(BLCur.Y - BL.Y) > 3 Then Continue For

                                        ' Inserting at j + 1 places the new vertex between the
                                        ' segment's two ends. PunktLatLng takes latitude first,
                                        ' hence Y before X. SetUserEditPoints is called after the
                                        ' change so the edit handles follow the new list.
                                        iVieleck.Punkte.Insert(j + 1, New PunktLatLng(iPointCur.Y, iPointCur.X))
                                        OL_User_Polygons.Vielecke(i) = iVieleck
                                        SetUserEditPoints()
                                        MapControl.Invalidate()
                                        Exit Sub
                                    Next
                                    ' Holes get the same segment test. The vertex is inserted into
                                    ' the hole list itself, and the polygon is then written back
                                    ' to the overlay.
                                    For Each loShell As List(Of PunktLatLng) In iVieleck.Loecher
                                        For j As Integer = 0 To loShell.Count - 2
                                            coords.Clear()

                                            coords.Add(New Coordinate(loShell(j).Lng, loShell(j).Lat))
                                            coords.Add(New Coordinate(loShell(j + 1).Lng, loShell(j + 1).Lat))
                                            ls = _App.NetObjects.Factory.CreateLineString(coords.ToArray)

                                            iPointCur = clsFunctions.NaechsterPunktAufLinie(ls, New Coordinate(wgs84.Lng, wgs84.Lat))
                                            BL = MapControl.NachBildschirm(New PunktLatLng(iPointCur.Y, iPointCur.X))
                                            If Math.Abs(BLCur.X - BL.X) > 3 Then Continue For
                                            If Math.Abs(BLCur.Y - BL.Y) > 3 Then Continue For

                                            loShell.Insert(j + 1, New PunktLatLng(iPointCur.Y, iPointCur.X))
                                            OL_User_Polygons.Vielecke(i) = iVieleck
                                            SetUserEditPoints()
                                            MapControl.Invalidate()
                                            Exit Sub
                                        Next
                                    Next
                                Else
                                    ' This branch checks only the outer point list; holes are not
                                    ' searched here.
                                    iVieleck2 = CType(OL_User_Polygons.Vielecke(i), Vieleck)
                                    For j As Integer = 0 To iVieleck2.Punkte.Count - 2
                                        coords.Clear()

                                        coords.Add(New Coordinate(iVieleck2.Punkte(j).Lng, iVieleck2.Punkte(j).Lat))
                                        coords.Add(New Coordinate(iVieleck2.Punkte(j + 1).Lng, iVieleck2.Punkte(j + 1).Lat))
                                        ls = _App.NetObjects.Factory.CreateLineString(coords.ToArray)

                                        iPointCur = clsFunctions.NaechsterPunktAufLinie(ls, New Coordinate(wgs84.Lng, wgs84.Lat))
                                        BL = MapControl.NachBildschirm(New PunktLatLng(iPointCur.Y, iPointCur.X))
                                        If Math.Abs(BLCur.X - BL.X) > 3 Then Continue For
                                        If Math.Abs(BLCur.Y - BL.Y) > 3 Then Continue For

                                        iVieleck2.Punkte.Insert(j + 1, New PunktLatLng(iPointCur.Y, iPointCur.X))
                                        OL_User_Polygons.Vielecke(i) = iVieleck2
                                        SetUserEditPoints()
                                        MapControl.Invalidate()
                                        Exit Sub
                                    Next
                                End If
                            Next

                            ' Lines are searched last, with the same per-segment test. An open
                            ' line has no closing segment, so only consecutive points are joined.
                            For k As Integer = 0 To OL_User_Lines.Linienzuege.Count - 1
                                iLinie = OL_User_Lines.Linienzuege(k)
                                For j As Integer = 0 To iLinie.Punkte.Count - 2
                                    coords.Clear()

                                    coords.Add(New Coordinate(iLinie.Punkte(j).Lng, iLinie.Punkte(j).Lat))
                                    coords.Add(New Coordinate(iLinie.Punkte(j + 1).Lng, iLinie.Punkte(j + 1).Lat))
                                    ls = _App.NetObjects.Factory.CreateLineString(coords.ToArray)

                                    iPointCur = clsFunctions.NaechsterPunktAufLinie(ls, New Coordinate(wgs84.Lng, wgs84.Lat))
                                    BL = MapControl.NachBildschirm(New PunktLatLng(iPointCur.Y, iPointCur.X))
                                    If Math.Abs(BLCur.X - BL.X) > 3 Then Continue For
                                    If Math.Abs(BLCur.Y - BL.Y) > 3 Then Continue For

                                    iLinie.Punkte.Insert(j + 1, New PunktLatLng(iPointCur.Y, iPointCur.X))
                                    OL_User_Lines.Linienzuege(k) = iLinie
                                    SetUserEditPoints()
                                    MapControl.Invalidate()
                                    Exit Sub
                                Next
                            Next

                    End Select

                Case MouseButtons.Right

                    Select Case _MapFunction
                        Case clsMap.eMapFunction.DrawLine, clsMap.eMapFunction.DrawPolygon
                            ' In a draw mode, a right-click undoes the most recent pending vertex;
                            ' with no pending vertices, nothing happens.
                            If _User_Points.Count > 0 Then
                                _User_Points.RemoveAt(_User_Points.Count - 1)
                                MapControl.Invalidate()
                            End If
                        Case clsMap.eMapFunction.EditFeatures
                            If Not _User_Drawing Then Exit Sub
                            If Not IsShowUserGeometrien Then Exit Sub
                            ' Deletion only happens on a vertex selected by MouseDown, whose hit
                            ' test runs for every mouse button. Feature_Type, Feature_Index,
                            ' Hole_Index and Point_Index of the selected entry locate the vertex
                            ' in the overlays.
                            If _User_Edit_Point_Index > -1 Then

                                Select Case _User_Edit_Points(_User_Edit_Point_Index).Feature_Type
                                    Case Geometrieart.Vieleck
                                        If TypeOf OL_User_Polygons.Vielecke(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) Is Vieleck Then
                                            'kann Loch sein
                                            Dim iVieleck As Vieleck = OL_User_Polygons.Vielecke(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index)
                                            ' A Hole_Index of -1 means the vertex lies in the
                                            ' outer point list; any other value picks the hole
                                            ' list that loses the point.
                                            If _User_Edit_Points(_User_Edit_Point_Index).Hole_Index = -1 Then
                                                iVieleck.Punkte.RemoveAt(_User_Edit_Points(_User_Edit_Point_Index).Point_Index)

                                                OL_User_Polygons.Vielecke(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) = iVieleck
                                                SetUserEditPoints()
                                            Else
                                                iVieleck.Loecher(_User_Edit_Points(_User_Edit_Point_Index).Hole_Index).RemoveAt(_User_Edit_Points(_User_Edit_Point_Index).Point_Index)

                                                OL_User_Polygons.Vielecke(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) = iVieleck
                                                SetUserEditPoints()
                                            End If
                                        Else

                                            Dim iVieleck As Vieleck = OL_User_Polygons.Vielecke(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index)

                                            ' This polygon ring is closed, so its first and last
                                            ' entries are the same point. Removing index 0 means
                                            ' the last entry must be reset to the new first.
                                            ' Example: A,B,C,D,A becomes B,C,D,A and then B,C,D,B.
                                            ' A triangle with its closing point stays.
                                            If iVieleck.Punkte.Count <= 4 Then
                                            ElseIf _User_Edit_Points(_User_Edit_Point_Index).Point_Index = 0 Then
                                                ' Removing the first entry would leave the old first
                                                ' point as the last one, so the last entry is
                                                ' overwritten with the new first to keep the ring
                                                ' closed.
                                                iVieleck.Punkte.RemoveAt(_User_Edit_Points(_User_Edit_Point_Index).Point_Index)
                                                iVieleck.Punkte(iVieleck.Punkte.Count - 1) = iVieleck.Punkte(0)
                                            ElseIf _User_Edit_Points(_User_Edit_Point_Index).Point_Index = iVieleck.Punkte.Count - 1 Then
                                                ' This is the mirror case: removing the closing
                                                ' entry makes the previous point last, and the first
                                                ' entry is set to match it. Example: A,B,C,D,A with
                                                ' index 4 becomes A,B,C,D and then D,B,C,D.
                                                iVieleck.Punkte.RemoveAt(_User_Edit_Points(_User_Edit_Point_Index).Point_Index)
                                                iVieleck.Punkte(0) = iVieleck.Punkte(iVieleck.Punkte.Count - 1)
                                            Else
                                                ' A middle vertex can be removed directly, because
                                                ' the matching first and last entries stay in place.
                                                iVieleck.Punkte.RemoveAt(_User_Edit_Points(_User_Edit_Point_Index).Point_Index)
                                            End If

                                            OL_User_Polygons.Vielecke(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) = iVieleck
                                            SetUserEditPoints()

                                        End If

                                    Case Geometrieart.Linienzug
                                        Dim iLinie As Linienzug = OL_User_Lines.Linienzuege(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index)
                                        ' A line keeps at least two points: with three points one
                                        ' can be removed, and with two the click is ignored.
                                        If iLinie.Punkte.Count > 2 Then
                                            iLinie.Punkte.RemoveAt(_User_Edit_Points(_User_Edit_Point_Index).Point_Index)

                                            OL_User_Lines.Linienzuege(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) = iLinie
                                            SetUserEditPoints()
                                        End If

                                End Select

                                ' The selection is cleared after every deletion attempt, even when
                                ' the minimum size kept the vertex. Refresh then repaints at once
                                ' rather than waiting for the next paint.
                                _User_Edit_Point_Index = -1

                                MapControl.Refresh()
                                RefreshButtons()
                            End If
                    End Select

            End Select

        End Sub

        ''' <summary>
        ''' A left double-click finishes the pending line or polygon from _User_Points. If Exit Sub
        ''' fires on too few points or on an AllowUserDrawOnlyOne block, the pending points are
        ''' kept. Every other path, including other buttons and modes, ends by clearing them.
        ''' </summary>
        Private Sub MapControl_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles MapControl.MouseDoubleClick
            Select Case e.Button
                Case MouseButtons.Left
                    Select Case _MapFunction
                        Case clsMap.eMapFunction.DrawLine
                            ' A line needs at least two vertices. With AllowUserDrawOnlyOne set,
                            ' an existing polygon or point blocks it, while existing lines do not.
                            If _User_Points.Count < 2 Then Exit Sub
                            If AllowUserDrawOnlyOne Then
                                If OL_User_Polygons.Vielecke.Count > 0 Then Exit Sub
                                If OL_User_Points.Markierungen.Count > 0 Then Exit Sub
                            End If
                            ' The vertices are copied into a fresh list because _User_Points is
                            ' cleared right after and reused for the next drawing.
                            Dim points As New List(Of PunktLatLng)
                            For i As Integer = 0 To _User_Points.Count - 1
                                points.Add(_User_Points(i))
                            Next
                            Dim LZ As New Linienzug(points, "")
                            With LZ
                                .Linienfarbe = Color.Blue
                                .Linienstaerke = 2
                            End With
                            OL_User_Lines.Linienzuege.Add(LZ)
                            _User_Points.Clear()
                            RefreshButtons()
                        Case clsMap.eMapFunction.DrawPolygon
                            ' A polygon needs three vertices. Appending the first point closes the
                            ' ring, so three clicks A,B,C give A,B,C,A: the four-entry minimum
                            ' that right-click deletion leaves untouched.
                            If _User_Points.Count < 3 Then Exit Sub
                            If AllowUserDrawOnlyOne Then
                                If OL_User_Lines.Linienzuege.Count > 0 Then Exit Sub
                                If OL_User_Points.Markierungen.Count > 0 Then Exit Sub
                            End If
                            Dim points As New List(Of PunktLatLng)
                            For i As Integer = 0 To _User_Points.Count - 1
                                points.Add(_User_Points(i))
                            Next
                            points.Add(_User_Points(0))
                            Dim LZ As New Vieleck(points, "")
                            With LZ
                                .Linienfarbe = Color.Red
                                .Linienstaerke = 2
                            End With
                            OL_User_Polygons.Vielecke.Add(LZ)
                            _User_Points.Clear()
                            RefreshButtons()
                    End Select
            End Select
            _User_Points.Clear()
            RefreshButtons()
        End Sub

        ''' <summary>
        ''' A left press starts a DrawRect drag from the press location with an empty rectangle. In
        ''' EditFeatures mode, any button runs the vertex hit test, which MouseClick then uses both
        ''' to suppress insertion and to pick the vertex to delete.
        ''' </summary>
        Private Sub MapControl_MouseDown(sender As Object, e As MouseEventArgs) Handles MapControl.MouseDown
            Select Case e.Button
                Case MouseButtons.Left
                    _IsMouseDown = True
                    Select Case _MapFunction
                        Case clsMap.eMapFunction.DrawRect
                            _User_Point_Start = e.Location
                            _User_Rect = Drawing.Rectangle.Empty
                            _User_Drawing = True
                            MapControl.Invalidate()
                    End Select
            End Select

            Select Case _MapFunction
                Case clsMap.eMapFunction.EditFeatures
                    If _User_Drawing And IsShowUserGeometrien Then

                        ' The hit test uses _User_Point_Current from MouseMove, not e.Location,
                        ' and needs both axes under 4 pixels, so differences of up to 3 match. The
                        ' first matching handle in list order wins, and with no hit the index
                        ' stays at -1.
                        _User_Edit_Point_Index = -1
                        For i As Integer = 0 To _User_Edit_Points.Count - 1
                            If Math.Abs(_User_Edit_Points(i).Point.X - _User_Point_Current.X) < 4 And Math.Abs(_User_Edit_Points(i).Point.Y - _User_Point_Current.Y) < 4 Then
                                _User_Edit_Point_Index = i
                                Exit For
                            End If
                        Next

                        MapControl.Invalidate()
                    End If

            End Select

        End Sub

        ''' <summary>
        ''' Coordinate display is throttled. Each move stores the latest lat/lng in TimerCoords.Tag
        ''' and enables the timer; the tick shows only the newest value and then disables the timer,
        ''' so many moves between ticks cost one status update.
        ''' </summary>
        Private Sub MapControl_MouseMove(sender As Object, e As MouseEventArgs) Handles MapControl.MouseMove
            If Not TimerCoords.Enabled Then TimerCoords.Enabled = True
            TimerCoords.Tag = MapControl.NachKoordinate(e.X, e.Y)
            Select Case _MapFunction
                Case clsMap.eMapFunction.DrawRect
                    ' The rectangle is normalised so that dragging in any direction gives a
                    ' positive size. Example: a start at (50,80) with the mouse at (20,100) gives
                    ' X 20, Y 80, width 30 and height 20.
                    _User_Rect.Width = Math.Abs(e.X - _User_Point_Start.X)
                    _User_Rect.Height = Math.Abs(e.Y - _User_Point_Start.Y)
                    _User_Rect.X = Math.Min(e.X, _User_Point_Start.X)
                    _User_Rect.Y = Math.Min(e.Y, _User_Point_Start.Y)
                    MapControl.Invalidate()
                Case clsMap.eMapFunction.EditFeatures, clsMap.eMapFunction.DrawLine, clsMap.eMapFunction.DrawPolygon
                    ' In edit and draw modes, only the cursor position is kept and a repaint
                    ' requested; MouseDown's hit test reads this value.
                    _User_Point_Current = e.Location
                    MapControl.Invalidate()
            End Select

        End Sub

        Private Sub TimerCoords_Tick(sender As Object, e As EventArgs) Handles TimerCoords.Tick

            ' In overview map mode, the status bar is left untouched.
            If _MapModus = clsMap.eMapModus.OverviewMap Then Exit Sub

            'Koordinatenanzeige
            Dim wgs84 As PunktLatLng = TimerCoords.Tag
            Dim x As Double = wgs84.Lng
            Dim y As Double = wgs84.Lat
            Dim aktProj4 As String = Me.AnzeigePROJ4

            ' A blank display projection clears the coordinate text. cProj4WGS needs no
            ' projection; any other string is projected from cProj4WGS, and a failed projection
            ' also clears the text.
            Select Case aktProj4.Trim
                Case "" : Me.StatusText(eBars.Coordinates) = ""
                Case Else
                    Dim boo As Boolean = True

                    If Not aktProj4 = cProj4WGS Then
                        boo = _App.NetObjects.Projection.ProjectPoint(x, y, cProj4WGS, aktProj4)
                    End If

                    If boo Then
                        ' CoordSys is set from the PROJ string first, and HasDecimals and
                        ' IsMetrisch are read after it. HasDecimals gives four decimals, otherwise
                        ' whole numbers, so 7.123456 shows as 7.1235 or as 7. Metric systems are
                        ' labelled RW/HW, others Lng/Lat.
                        _App.NetObjects.CoordSys.FromPROJ4String(aktProj4)
                        Dim dec As Integer = If(_App.NetObjects.CoordSys.HasDecimals, 4, 0)

                        Dim xT = If(_App.NetObjects.CoordSys.IsMetrisch, "RW", "Lng")
                        Dim yT = If(_App.NetObjects.CoordSys.IsMetrisch, "HW", "Lat")

                        Me.StatusText(eBars.Coordinates) = $"{xT}: {Math.Round(x, dec)}, {yT}: {Math.Round(y, dec)}"
                    Else
                        Me.StatusText(eBars.Coordinates) = ""
                    End If
            End Select

            ' The raster lookup always uses the unprojected lat/lng with cProj4WGS, whatever the
            ' display projection is. When there is no match, the text is cleared.
            Dim raster = _App.NetObjects.GISFunctions.GetTK25Item(wgs84.Lng, wgs84.Lat, cProj4WGS)
            If Not raster Is Nothing Then
                Me.StatusText(eBars.RasterItem) = raster.Name
            Else
                Me.StatusText(eBars.RasterItem) = ""
            End If

            ' Disabling the timer ends the throttle cycle until the next mouse move turns it on
            ' again.
            TimerCoords.Enabled = False
        End Sub

        ''' <summary>
        ''' Centres the map on the find point only when a marker is shown and FundpunktWGS84 has a
        ''' value. The zoom comes from the GMap_LastZoomStep registry setting when IsSaveZoomStep is
        ''' on, with cPointZoom as its default; otherwise it is cPointZoom. The zoom is only
        ''' assigned when it differs from the current one.
        ''' </summary>
        Private Sub ZoomToPoint()
            'holen Sie hier die Zoomstufe ab
            Dim myZoom As Integer
            Dim PointWGS84 As PunktLatLng? = Me.FundpunktWGS84
            If OL_FindSpots.Markierungen.Count > 0 AndAlso PointWGS84.HasValue Then
                If Application.Map.IsSaveZoomStep Then
                    myZoom = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", cPointZoom)
                Else
                    myZoom = cPointZoom
                End If

                MapControl.SuspendLayout()
                Me.MapControl.Position = PointWGS84.Value

                If Not MapControl.Zoom = myZoom Then
                    MapControl.Zoom = myZoom
                End If
                MapControl.ResumeLayout()
            End If
        End Sub

        Private Sub SearchPlaces_CloseSearch() Handles SearchPlaces.CloseSearch
            Me.OrtssucheSichtbar = False
        End Sub

        ''' <summary>
        ''' Each overlay is emptied only if it exists. The edit handles are cleared too, so no stale
        ''' vertex indices point into the emptied lists.
        ''' </summary>
        Private Sub ClearUserObjects()
            If Not OL_User_Lines Is Nothing Then
                OL_User_Lines.Leere()
            End If
            If Not OL_User_Points Is Nothing Then
                OL_User_Points.Leere()
            End If

            If Not OL_User_Polygons Is Nothing Then
                OL_User_Polygons.Leere()
            End If

            _User_Edit_Points.Clear()

            MapControl.Invalidate()

            RefreshButtons()
        End Sub

        ''' <summary>
        ''' Uses the same zoom choice as ZoomToPoint, but sets the zoom before the position and
        ''' always assigns it. PunktLatLng takes latitude first, so yWGS84 comes before xWGS84. A
        ''' selection made in overview map mode switches back to the normal map.
        ''' </summary>
        Private Sub SearchPlaces_OrtSelect(xWGS84 As Double, yWGS84 As Double) Handles SearchPlaces.OrtSelect
            'holen Sie hier die Zoomstufe ab
            Dim myZoom As Integer
            If Application.Map.IsSaveZoomStep Then
                myZoom = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", cPointZoom)
            Else
                myZoom = cPointZoom
            End If

            MapControl.SuspendLayout()
            MapControl.Zoom = myZoom
            MapControl.Position = New PunktLatLng(yWGS84, xWGS84)
            MapControl.ResumeLayout()

            Me.OrtssucheSichtbar = False
            If _MapModus = clsMap.eMapModus.OverviewMap Then
                SetNewMapModus(clsMap.eMapModus.Map)
            End If
            RefreshButtons()

        End Sub

#Region "Button Events"

        Private Sub Apply_Geometry()

            ' Both apply flags are reset first, so a declined dialog leaves them False. When
            ' confirmation is on and the answer is anything but Yes, the method exits before Close
            ' and the form stays open.
            _ApplyCoordinates = False
            _ApplyGeometries = False

            Select Case MapControlModus
                Case clsMap.eMapControlModus.Fundpunktanzeige
                    ' Without AllowEdit, nothing is applied and the form closes with _DialogResult
                    ' left as it was.
                    If AllowEdit Then
                        If _App.Optionen.LocalizationSettings.IsConfirmCoordinate Then
                            If Not clsTaskDialog.ZeigeMeldung(Nothing, "Koordinate übernehmen?", "Möchten Sie die gewählte Koordinate übernehmen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                _ApplyCoordinates = False
                                Exit Sub
                            Else
                                _ApplyCoordinates = True
                            End If
                        Else
                            _ApplyCoordinates = True
                        End If

                        ' The map's Verwalter is switched to Zugriffsart.cache before the event is
                        ' raised and the form closes.
                        MapControl.Verwalter.Zugriff = Zugriffsart.cache

                        'Marker speichern bzw. nicht speichern
                        If _ApplyCoordinates Then
                            RaiseEvent ApplyCoordinates()
                            _DialogResult = Windows.Forms.DialogResult.OK
                        Else
                            _DialogResult = Windows.Forms.DialogResult.Cancel
                        End If
                    End If
                Case clsMap.eMapControlModus.Digitalisierung
                    ' With no user geometry, nothing is applied and the form stays open. The
                    ' confirmation text is chosen by count: plural for more than one geometry,
                    ' singular for exactly one.
                    If Me.UserGeometrieCount = 0 Then Exit Sub

                    If _App.Optionen.LocalizationSettings.IsConfirmCoordinate Then
                        If Me.UserGeometrieCount > 1 Then
                            If Not clsTaskDialog.ZeigeMeldung(Nothing, "Geometrien übernehmen?", "Möchten Sie die erstellten Geometrieobjekte übernehmen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                _ApplyGeometries = False
                                Exit Sub
                            Else
                                _ApplyGeometries = True
                            End If
                        Else
                            If Not clsTaskDialog.ZeigeMeldung(Nothing, "Geometrie übernehmen?", "Möchten Sie das erstellte Geometrieobjekt übernehmen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                _ApplyGeometries = False
                                Exit Sub
                            Else
                                _ApplyGeometries = True
                            End If
                        End If
                    Else
                        Me._ApplyGeometries = True
                    End If

                    ' As in the find-point case, Zugriffsart.cache is set before ApplyGeometries
                    ' is raised and _DialogResult is set to OK.
                    MapControl.Verwalter.Zugriff = Zugriffsart.cache

                    'Marker speichern bzw. nicht speichern
                    If _ApplyGeometries Then
                        RaiseEvent ApplyGeometries()
                        _DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        _DialogResult = Windows.Forms.DialogResult.Cancel
                    End If

            End Select

            ' Close is reached after an applied result, in Fundpunktanzeige without AllowEdit, or
            ' for any other MapControlModus.
            Me.Close()

        End Sub

#End Region

#End Region
#End Region

    End Class

End Namespace
