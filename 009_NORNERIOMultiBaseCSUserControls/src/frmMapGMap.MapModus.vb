' Switches the form between the tile map (GMapControl) and the raster overview map (OverViewMap),
' and keeps the status bar labels and context menu checks in step with the current view and map
' function. SetNewMapModus and SetNewMapFunction are the two entry points that change the shared
' state _MapModus and _MapFunction; the context menus, ChangeMapModus and the overview map
' handlers all go through them. For feature editing, SetNewMapFunction calls SetUserEditPoints,
' which flattens every vertex of the user overlays into _User_Edit_Points with the screen
' positions for the current view. Overview map selections are projected to WGS 84, the view is
' switched to Map mode, and then the tile map is zoomed to the selection.
Imports System.ComponentModel
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.ToolTips
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports ComponentFactory.Krypton.Toolkit
Imports System.Drawing.Imaging

Partial Public Class frmMapGMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Variables/Constants"

#End Region

#Region "Events"

    ''' <summary>
    ''' Runs each time the menu opens, so it reflects the current state: each draw item is visible
    ''' only when its Allow flag is set, and it is checked only when _MapFunction is that drawing
    ''' mode. Items are found by the ToString name of their constant, so menu item names must match
    ''' those constant names.
    ''' </summary>
    Private Sub _ContextMenuDigitalisieren_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenuDigitalisieren.Opening

        clsGlobalFunctions.SetMenuItemVisible(_ContextMenuDigitalisieren, cCMenu_Shape_Point_Edit.ToString, AllowUserDrawPoints)
        clsGlobalFunctions.SetMenuItemVisible(_ContextMenuDigitalisieren, cCMenu_Shape_Line_Edit.ToString, AllowUserDrawLines)
        clsGlobalFunctions.SetMenuItemVisible(_ContextMenuDigitalisieren, cCMenu_Shape_Rect_Edit.ToString, AllowUserDrawRects)
        clsGlobalFunctions.SetMenuItemVisible(_ContextMenuDigitalisieren, cCMenu_Shape_Polygon_Edit.ToString, AllowUserDrawPolygons)

        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuDigitalisieren, cCMenu_Shape_Point_Edit.ToString, _MapFunction = clsMap.eMapFunction.DrawPoint)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuDigitalisieren, cCMenu_Shape_Line_Edit.ToString, _MapFunction = clsMap.eMapFunction.DrawLine)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuDigitalisieren, cCMenu_Shape_Rect_Edit.ToString, _MapFunction = clsMap.eMapFunction.DrawRect)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuDigitalisieren, cCMenu_Shape_Polygon_Edit.ToString, _MapFunction = clsMap.eMapFunction.DrawPolygon)

    End Sub

    ''' <summary>
    ''' Checks exactly the item whose constant equals _Bundesland.Bundesland and unchecks every
    ''' other item. _Bundesland is read here without a Nothing check, so it is expected to be
    ''' assigned before this menu can open.
    ''' </summary>
    Private Sub _ContextMenuBundeslandauswahl_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenuBundeslandauswahl.Opening

        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Baden_Wuerttemberg.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Baden_Wuerttemberg)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Bayern.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Bayern)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Berlin.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Berlin)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Brandenburg.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Brandenburg)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Bremen.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Bremen)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Hamburg.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Hamburg)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Hessen.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Hessen)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Mecklenburg_Vorpommern.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Mecklenburg_Vorpommern)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Niedersachsen.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Niedersachsen)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Nordrhein_Westfalen.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Nordrhein_Westfalen)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Rheinland_Pfalz.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Rheinland_Pfalz)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Saarland.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Saarland)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen_Anhalt.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen_Anhalt)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Schleswig_Holstein.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Schleswig_Holstein)
        clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Thueringen.ToString, _Bundesland.Bundesland = BaseClasses.clsEnums.eMenuConstants.cMenu_Bundesland_Thueringen)

    End Sub

#End Region

#Region "Subs/Functions"

    Private Sub RefreshStatusBar_MapName()

        Dim MapURL As String = ""
        Dim MapName As String

        ' The tile map works in geographic WGS 84 coordinates; overview mode overwrites this label
        ' with its own reference system.
        stlReferenzsystem.Text = "Geogr. Koordinaten (WGS 84)"

        MapName = GMapControl.MapProvider.Name.ToString.Replace("_", " ").Trim
        If GMapControl.MapProvider.Copyright.Trim <> "" Then MapName = "© " & MapName

        stlMap.ToolTipText = GMapControl.MapProvider.Copyright

        If TypeOf GMapControl.MapProvider Is OpenStreetMapProvider Then MapURL = "http://www.openstreetmap.org/copyright"

        stlMap.Text = MapName
        stlMap.Tag = MapURL

    End Sub

    ''' <summary>
    ''' Stores the new mode first, then shows exactly one of the two map controls. It also clears
    ''' the coordinate and raster labels so values from the other view are not left in the status
    ''' bar.
    ''' </summary>
    Private Sub SetNewMapModus(MapModus As clsMap.eMapModus)

        _MapModus = MapModus

        Select Case _MapModus
            Case clsMap.eMapModus.Map

                OverViewMap.Visible = False
                GMapControl.Visible = True

                stlRegion.Text = ""
                stlRasterItem.Text = ""
                stlCoordinates.Text = ""

                RefreshStatusBar_MapName()

                ' LoadedFirstMap is raised only on the first switch into Map mode. Once
                ' _IsFirstResized is True, later switches skip the event.
                If Not _IsFirstResized Then
                    RaiseEvent LoadedFirstMap()
                    _IsFirstResized = True
                End If

            Case clsMap.eMapModus.OverviewMap

                OverViewMap.Visible = True
                GMapControl.Visible = False

                stlReferenzsystem.Text = "TK 25 Deutschland"
                ' The region label is filled only when _Bundesland is assigned; otherwise it keeps
                ' its previous text.
                If _Bundesland IsNot Nothing Then stlRegion.Text = _Bundesland.Name
                stlRasterItem.Text = ""
                stlCoordinates.Text = ""
        End Select

    End Sub

#End Region

#Region "Functions/Subs Digitalisieren"

    ''' <summary>
    ''' Rebuilds _User_Edit_Points as one flat list holding every vertex of the user polygons (outer
    ''' rings and holes), lines and markers. Each entry has its lat/lng coordinate and the pixel
    ''' positions of itself and its neighbours. Pixels come from FromLatLngToLocal at call time, so
    ''' the list matches only the zoom and pan that were active when it was built. Entries are
    ''' identified by Feature_Type, Feature_Index (position within its overlay), Hole_Index and
    ''' Point_Index.
    ''' </summary>
    Private Sub SetUserEditPoints()

        Dim LocalPoint As GPoint
        Dim EditPoint As clsMap.udtEditPoint
        Dim Polygon As GMapPolygon
        Dim Polyline As GMapRoute
        Dim Marker As GMapMarker
        Dim PolygonHole As GMapPolygonHole
        Dim Hole_Index As Integer

        Hole_Index = 0

        ' Clearing first keeps repeated calls from adding duplicate entries.
        _User_Edit_Points.Clear()

        'Hole-Polygone auslesen
        For i As Integer = 0 To OL_User_Polygons.Polygons.Count - 1 'Alle Polygon des Overlays

            Polygon = OL_User_Polygons.Polygons(i)  'Aktuelles Polygon

            ' Polygon rings are stored closed, with the last point repeating the first, so the
            ' loop stops at Count-2. For example, a square stored as A,B,C,D,A gives j = 0..3,
            ' which is four edit points.
            For j As Integer = 0 To Polygon.Points.Count - 2   'Alle Punkte des Polygons    Im Register Polygondaten wird der doppelte Punkt am Anfang und Ende nicht angezeigt

                LocalPoint = GMapControl.FromLatLngToLocal(Polygon.Points.Item(j))
                ' Assigning Nothing resets every field of the structure, so neighbour points and
                ' indices from the previous vertex cannot carry over.
                EditPoint = Nothing
                EditPoint.Feature_Type = FeatureType.Polygon
                EditPoint.Coordinate = New NetTopologySuite.Geometries.Coordinate(Polygon.Points.Item(j).Lng, Polygon.Points.Item(j).Lat)
                EditPoint.Feature_Index = i
                EditPoint.Point = New Point(LocalPoint.X, LocalPoint.Y)
                EditPoint.Point_Index = j
                ' -1 marks a vertex of the outer ring, as opposed to a hole.
                EditPoint.Hole_Index = -1
                EditPoint.Point_Prev = Nothing
                EditPoint.Point_Next = Nothing

                If j > 0 Then
                    LocalPoint = GMapControl.FromLatLngToLocal(Polygon.Points.Item(j - 1))
                    EditPoint.Point_Prev = New Point(LocalPoint.X, LocalPoint.Y)
                Else
                    ' The first vertex wraps around to the last distinct vertex at Count-2. In
                    ' A,B,C,D,A the entry for A at j=0 gets D at index 3 as its previous point.
                    LocalPoint = GMapControl.FromLatLngToLocal(Polygon.Points.Item(Polygon.Points.Count - 2))
                    EditPoint.Point_Prev = New Point(LocalPoint.X, LocalPoint.Y)
                End If

                ' The last distinct vertex wraps to point 0 as its next point. In A,B,C,D,A the
                ' entry for D at j=3 gets A.
                If j < Polygon.Points.Count - 2 Then 'Im Register Polygondaten wird der Punkt am Anfang und Ende als einer angezeigt
                    LocalPoint = GMapControl.FromLatLngToLocal(Polygon.Points.Item(j + 1))
                    EditPoint.Point_Next = New Point(LocalPoint.X, LocalPoint.Y)
                Else
                    LocalPoint = GMapControl.FromLatLngToLocal(Polygon.Points.Item(0))
                    EditPoint.Point_Next = New Point(LocalPoint.X, LocalPoint.Y)
                End If

                _User_Edit_Points.Add(EditPoint)

            Next j

            ' Holes exist only on the GMapPolygonHole subtype. Hole_Index starts at -1 and is
            ' incremented before each hole, so holes are numbered 0, 1, … in LstPointHoles order.
            If TypeOf (Polygon) Is GMapPolygonHole Then

                PolygonHole = Polygon
                Hole_Index = -1

                For Each hole_points As List(Of PointLatLng) In PolygonHole.LstPointHoles
                    Hole_Index += 1

                    ' Hole rings are treated as closed just like outer rings: the duplicate
                    ' closing point is skipped and the neighbours wrap around at both ends.
                    For j As Integer = 0 To hole_points.Count - 2

                        LocalPoint = GMapControl.FromLatLngToLocal(hole_points.Item(j))
                        EditPoint = Nothing
                        EditPoint.Feature_Type = FeatureType.Polygon
                        EditPoint.Coordinate = New NetTopologySuite.Geometries.Coordinate(hole_points.Item(j).Lng, hole_points.Item(j).Lat)
                        EditPoint.Feature_Index = i
                        EditPoint.Point = New Point(LocalPoint.X, LocalPoint.Y)
                        EditPoint.Point_Index = j
                        EditPoint.Hole_Index = Hole_Index
                        EditPoint.Point_Prev = Nothing
                        EditPoint.Point_Next = Nothing

                        If j > 0 Then
                            LocalPoint = GMapControl.FromLatLngToLocal(hole_points.Item(j - 1))
                            EditPoint.Point_Prev = New Point(LocalPoint.X, LocalPoint.Y)
                        Else
                            LocalPoint = GMapControl.FromLatLngToLocal(hole_points.Item(hole_points.Count - 2))
                            EditPoint.Point_Prev = New Point(LocalPoint.X, LocalPoint.Y)
                        End If

                        If j < hole_points.Count - 2 Then
                            LocalPoint = GMapControl.FromLatLngToLocal(hole_points.Item(j + 1))
                            EditPoint.Point_Next = New Point(LocalPoint.X, LocalPoint.Y)
                        Else
                            LocalPoint = GMapControl.FromLatLngToLocal(hole_points.Item(0))
                            EditPoint.Point_Next = New Point(LocalPoint.X, LocalPoint.Y)
                        End If

                        _User_Edit_Points.Add(EditPoint)

                    Next j
                Next

            End If

        Next

        ' Lines are open, so every point becomes an entry. The first point has no previous
        ' neighbour and the last has no next neighbour; both stay at Nothing.
        For i As Integer = 0 To OL_User_Lines.Routes.Count - 1

            Polyline = OL_User_Lines.Routes(i)

            For j As Integer = 0 To Polyline.Points.Count - 1

                LocalPoint = GMapControl.FromLatLngToLocal(Polyline.Points.Item(j))
                EditPoint = Nothing
                EditPoint.Feature_Type = FeatureType.Line
                EditPoint.Coordinate = New NetTopologySuite.Geometries.Coordinate(Polyline.Points.Item(j).Lng, Polyline.Points.Item(j).Lat)
                EditPoint.Feature_Index = i
                EditPoint.Point = New Point(LocalPoint.X, LocalPoint.Y)
                EditPoint.Point_Index = j
                ' Hole_Index is not set for lines and markers, so it keeps the value from the
                ' Nothing reset rather than -1. Code that tells holes apart should check
                ' Feature_Type as well.
                EditPoint.Point_Prev = Nothing
                EditPoint.Point_Next = Nothing

                If j > 0 Then
                    LocalPoint = GMapControl.FromLatLngToLocal(Polyline.Points.Item(j - 1))
                    EditPoint.Point_Prev = New Point(LocalPoint.X, LocalPoint.Y)
                End If
                If j < Polyline.Points.Count - 1 Then
                    LocalPoint = GMapControl.FromLatLngToLocal(Polyline.Points.Item(j + 1))
                    EditPoint.Point_Next = New Point(LocalPoint.X, LocalPoint.Y)
                End If

                _User_Edit_Points.Add(EditPoint)

            Next j

        Next

        ' Each marker contributes one entry with Point_Index 0 and no neighbours.
        For i As Integer = 0 To OL_User_Points.Markers.Count - 1

            Marker = OL_User_Points.Markers(i)

            LocalPoint = GMapControl.FromLatLngToLocal(Marker.Position)
            EditPoint = Nothing
            EditPoint.Feature_Type = FeatureType.Point
            EditPoint.Coordinate = New NetTopologySuite.Geometries.Coordinate(Marker.Position.Lng, Marker.Position.Lat)
            EditPoint.Feature_Index = i
            EditPoint.Point = New Point(LocalPoint.X, LocalPoint.Y)
            EditPoint.Point_Index = 0
            EditPoint.Point_Prev = Nothing
            EditPoint.Point_Next = Nothing

            _User_Edit_Points.Add(EditPoint)

        Next i

    End Sub

    ''' <summary>
    ''' Sets _MapFunction and resets _User_Drawing to False, then configures dragging, drag button
    ''' and cursors for the chosen mode, and finally repaints and refreshes the buttons. If the user
    ''' answers No in a conflict prompt, _MapFunction already holds the new value and _User_Drawing
    ''' is False, but the cursor setup, Invalidate and RefreshButtons are skipped.
    ''' </summary>
    Public Sub SetNewMapFunction(MapFunction As clsMap.eMapFunction)

        _MapFunction = MapFunction

        _User_Drawing = False

        Select Case _MapFunction

            ' Map dragging is turned off so left-button drags are free for the map's other mouse
            ' handling. The selected vertex index is reset to -1, and the vertex list is rebuilt
            ' before the repaint requested by Invalidate.
            Case clsMap.eMapFunction.EditFeatures
                GMapControl.CanDragMap = False
                GMapControl.DragButton = MouseButtons.Left
                GMapControl.Cursor = Cursors.Cross
                Cursor = Cursors.Cross
                _User_Edit_Point_Index = -1
                SetUserEditPoints()
                _User_Drawing = True
                GMapControl.Invalidate()

            Case clsMap.eMapFunction.DrawLine
                ' With AllowUserDrawOnlyOne, only one geometry type may exist at a time. If
                ' markers or polygons are present, the user is asked to delete them: Yes clears
                ' both overlays, and No leaves the current geometries and returns at once.
                If AllowUserDrawOnlyOne Then
                    If OL_User_Points.Markers.Count + OL_User_Polygons.Polygons.Count > 0 Then
                        Select Case MessageBox.Show("Es können nur Geometrien vom gleichen Geometrietyp hinzugefügt werden. Um eine neue Linie hinzuzufügen, müssen die bestehenden Geometrien anderer Geometrietypen gelöscht werden." & vbNewLine & vbNewLine & "Möchten Sie die bestehenden Geometrien anderer Geometrietypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Case DialogResult.Yes
                                OL_User_Points.Clear()
                                OL_User_Polygons.Clear()
                            Case Else
                                Exit Sub
                        End Select
                    End If
                End If
                GMapControl.CanDragMap = False
                GMapControl.DragButton = MouseButtons.Left
                GMapControl.Cursor = Cursors.Cross
                Cursor = Cursors.Cross
                ' The last drawing mode is recorded. _User_Points is emptied so the new line
                ' starts with an empty vertex buffer.
                _User_Edit_LastMode = clsMap.eMapFunction.DrawLine
                _User_Points.Clear()
                _User_Drawing = True

            ' The conflict check here counts lines and polygons. Unlike the line and polygon
            ' modes, this branch does not clear _User_Points and does not set _User_Drawing, so
            ' the flag stays False.
            Case clsMap.eMapFunction.DrawPoint
                If AllowUserDrawOnlyOne Then
                    If OL_User_Lines.Routes.Count + OL_User_Polygons.Polygons.Count > 0 Then
                        Select Case MessageBox.Show("Es können nur Geometrien vom gleichen Geometrietyp hinzugefügt werden. Um einen neuen Punkt hinzuzufügen, müssen die bestehenden Geometrien anderer Geometrietypen gelöscht werden." & vbNewLine & vbNewLine & "Möchten Sie die bestehenden Geometrien anderer Geometrietypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Case DialogResult.Yes
                                OL_User_Lines.Clear()
                                OL_User_Polygons.Clear()
                            Case Else
                                Exit Sub
                        End Select
                    End If
                End If
                GMapControl.CanDragMap = False
                GMapControl.DragButton = MouseButtons.Left
                GMapControl.Cursor = Cursors.Cross
                Cursor = Cursors.Cross
                _User_Edit_LastMode = clsMap.eMapFunction.DrawPoint

            ' Lines and markers count as conflicting geometry here; existing polygons are kept.
            Case clsMap.eMapFunction.DrawPolygon
                If AllowUserDrawOnlyOne Then
                    If OL_User_Lines.Routes.Count + OL_User_Points.Markers.Count > 0 Then
                        Select Case MessageBox.Show("Es können nur Geometrien vom gleichen Geometrietyp hinzugefügt werden. Um ein neues Polygon hinzuzufügen, müssen die bestehenden Geometrien anderer Geometrietypen gelöscht werden." & vbNewLine & vbNewLine & "Möchten Sie die bestehenden Geometrien anderer Geometrietypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Case DialogResult.Yes
                                OL_User_Lines.Clear()
                                OL_User_Points.Clear()
                            Case Else
                                Exit Sub
                        End Select
                    End If
                End If
                GMapControl.CanDragMap = False
                GMapControl.DragButton = MouseButtons.Left
                GMapControl.Cursor = Cursors.Cross
                Cursor = Cursors.Cross
                _User_Edit_LastMode = clsMap.eMapFunction.DrawPolygon
                ' A new polygon starts from an empty vertex buffer, and drawing is flagged as
                ' active.
                _User_Points.Clear()
                _User_Drawing = True

            ' Rectangles use the same conflict check as polygons (lines and markers), so they can
            ' coexist with polygons. Like DrawPoint, this branch leaves _User_Points and
            ' _User_Drawing untouched.
            Case clsMap.eMapFunction.DrawRect
                If AllowUserDrawOnlyOne Then
                    If OL_User_Lines.Routes.Count + OL_User_Points.Markers.Count > 0 Then
                        Select Case MessageBox.Show("Es können nur Geometrien vom gleichen Geometrietyp hinzugefügt werden. Um ein neues Polygon hinzuzufügen, müssen die vorhandenen Geometrien anderer Geometrietypen gelöscht werden." & vbNewLine & vbNewLine & "Möchten Sie die Geometrien anderer Geometrietypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Case DialogResult.Yes
                                OL_User_Lines.Clear()
                                OL_User_Points.Clear()
                            Case Else
                                Exit Sub
                        End Select
                    End If
                End If
                GMapControl.CanDragMap = False
                GMapControl.DragButton = MouseButtons.Left
                GMapControl.Cursor = Cursors.Cross
                Cursor = Cursors.Cross
                _User_Edit_LastMode = clsMap.eMapFunction.DrawRect

            ' The left button is always set as the drag button. Dragging is turned off and the
            ' crosshair shown only when AllowEdit is set; otherwise CanDragMap keeps whatever
            ' value the previous mode left.
            Case clsMap.eMapFunction.SetPoint
                GMapControl.DragButton = MouseButtons.Left
                If AllowEdit Then
                    GMapControl.CanDragMap = False
                    GMapControl.Cursor = Cursors.Cross
                    Cursor = Cursors.Cross
                End If

            ' Pan is the only mode that restores both map dragging with the left button and the
            ' hand cursor.
            Case clsMap.eMapFunction.Pan
                GMapControl.Cursor = Cursors.Hand
                Cursor = Cursors.Hand
                GMapControl.CanDragMap = True
                GMapControl.DragButton = MouseButtons.Left

            ' In the zoom modes the map still drags, but with the right button, so a left-button
            ' drag no longer moves the map.
            Case clsMap.eMapFunction.ZoomIn
                GMapControl.Cursor = Cursors.Hand
                Cursor = Cursors.Hand
                GMapControl.CanDragMap = True
                GMapControl.DragButton = MouseButtons.Right

            Case clsMap.eMapFunction.ZoomOut
                GMapControl.Cursor = Cursors.Hand
                Cursor = Cursors.Hand
                GMapControl.CanDragMap = True
                GMapControl.DragButton = MouseButtons.Right
        End Select

        ' Every path that reaches the end repaints the map and refreshes the button states for the
        ' new function.
        GMapControl.Invalidate()

        RefreshButtons()
    End Sub

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Toggles between the two views. The tile map is refused while its position is exactly 0/0
    ''' lat/lng, because that value is taken to mean no map area has been chosen yet.
    ''' </summary>
    Private Sub ChangeMapModus()

        Select Case _MapModus
            Case clsMap.eMapModus.Map
                SetNewMapModus(clsMap.eMapModus.OverviewMap)
            Case clsMap.eMapModus.OverviewMap
                If GMapControl.Position.Lat = 0 And GMapControl.Position.Lng = 0 Then
                    MessageBox.Show("Es wurde bisher kein darzustellender Kartenbereich ausgewählt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    SetNewMapModus(clsMap.eMapModus.Map)
                End If
        End Select

    End Sub

#End Region

#Region "Komponenten"

    ''' <summary>
    ''' Toggles the search panel in Panel1 of the split container. Data is loaded only when the
    ''' panel is about to open, with wait cursors on the form and the map during the load. Both
    ''' cursors are then restored to the ones captured on entry.
    ''' </summary>
    Private Sub ChangeSearchPlacesVisible()
        Dim DefaultCursor_ThisForm As System.Windows.Forms.Cursor = Cursor
        Dim DefaultCursor_Map As System.Windows.Forms.Cursor = GMapControl.Cursor

        If KryptonSplitContainer.Panel1Collapsed Then
            Cursor = Cursors.WaitCursor
            GMapControl.Cursor = Cursors.WaitCursor
            SearchPlaces.LoadData()
            Cursor = DefaultCursor_ThisForm
            GMapControl.Cursor = DefaultCursor_Map
        End If

        KryptonSplitContainer.Panel1Collapsed = Not KryptonSplitContainer.Panel1Collapsed

        ' Focus is moved into the search control only after the panel has been made visible.
        If Not KryptonSplitContainer.Panel1Collapsed Then SearchPlaces.SetFocus()
    End Sub

#End Region

#Region "Übersichtskarte"

    ''' <summary>
    ''' While the mouse is over a raster item, the label shows "Value: Name", or only Name when
    ''' Value is blank. For example, Value "1234" and Name "X" give "1234: X". When both are empty,
    ''' a fixed fallback text is shown. The map label is blanked in both branches.
    ''' </summary>
    Private Sub OverViewMap_OverRasterItem(RasterItem As clsRasterItem) Handles OverViewMap.OverRasterItem

        If RasterItem IsNot Nothing Then
            stlMap.Text = ""
            If RasterItem.Value.Trim <> "" Then
                stlRasterItem.Text = RasterItem.Value & ": " & RasterItem.Name
            Else
                stlRasterItem.Text = RasterItem.Name
            End If
            If stlRasterItem.Text = "" Then stlRasterItem.Text = "unbenanntes Raster"
            ' Forces an immediate redraw of the status bar, because this handler fires during
            ' mouse movement.
            StatusStrip.Refresh()
        Else
            stlMap.Text = ""
            stlRasterItem.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The shared coordinate system object is reset to the item's PROJ4 definition, so this handler
    ''' changes that global state as a side effect. The extent comes from the envelope of the item's
    ''' polygon.
    ''' </summary>
    Private Sub OverViewMap_RasterItemDoubleClick(RasterItem As clsRasterItem) Handles OverViewMap.RasterItemDoubleClick

        _App.NetObjects.CoordSys.FromPROJ4String(RasterItem.PROJ4)

        Dim ExtentRect As Extent = New Extent(RasterItem.Polygon.EnvelopeInternal)

        ' Only the min and max corners are converted to WGS 84, and only when the item's
        ' projection differs from it. The resulting extent is the box spanned by those two
        ' projected corners.
        If Not _App.NetObjects.CoordSys.IsEqual(cProj4WGS) Then
            _App.NetObjects.Projection.ProjectPoint(ExtentRect.MinX, ExtentRect.MinY, RasterItem.PROJ4, cProj4WGS)
            _App.NetObjects.Projection.ProjectPoint(ExtentRect.MaxX, ExtentRect.MaxY, RasterItem.PROJ4, cProj4WGS)
        End If

        ' The tile map is made visible before it is zoomed to the item's extent.
        SetNewMapModus(clsMap.eMapModus.Map)

        ZoomToRect(ExtentRect)

    End Sub

    ''' <summary>
    ''' Links, Unten, Rechts and Oben are passed to Extent as min x, min y, max x and max y in the
    ''' overview map's projection. They then follow the same projection, switch and zoom path as a
    ''' double-clicked raster item.
    ''' </summary>
    Private Sub OverViewMap_SelectBoxFinal(Links As Double, Unten As Double, Rechts As Double, Oben As Double, Proj4 As String) Handles OverViewMap.SelectBoxFinal
        Dim SelectBox As New Extent(Links, Unten, Rechts, Oben)
        _App.NetObjects.CoordSys.FromPROJ4String(Proj4)

        If Not _App.NetObjects.CoordSys.IsEqual(cProj4WGS) Then

            _App.NetObjects.Projection.ProjectPoint(SelectBox.MinX, SelectBox.MinY, Proj4, cProj4WGS)
            _App.NetObjects.Projection.ProjectPoint(SelectBox.MaxX, SelectBox.MaxY, Proj4, cProj4WGS)

        End If

        SetNewMapModus(clsMap.eMapModus.Map)

        ZoomToRect(SelectBox)

    End Sub

#End Region

    ''' <summary>
    ''' Ctrl+F opens the search panel only when it is collapsed; this key never closes the panel.
    ''' </summary>
    Private Sub GMapControl_KeyDown(sender As Object, e As KeyEventArgs) Handles GMapControl.KeyDown

        Select Case e.KeyCode
            Case Keys.F
                If e.Control Then
                    If KryptonSplitContainer.Panel1Collapsed Then ChangeSearchPlacesVisible()
                End If

        End Select

    End Sub

End Class
