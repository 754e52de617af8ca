' Handles mouse input, measuring, overlay content and toolbar state for the GMapViewer control,
' which hosts a GMap.NET map and also a DotSpatial map control. Mouse moves feed a throttled
' coordinate display through TimerCoords. In measure mode they rebuild a line or polygon from
' _MapUserPoints plus the cursor and show its length and area. Points and geometries are converted
' to WGS84 when needed and placed into overlays that CreateOverlay returns for a LayerKey.
' RefreshMap is the central redraw path: it reorders the findspot and selection overlays, rebuilds
' overlays flagged MustRefresh, then updates buttons, the no-map panel and the status bar.
' BeginUpdate and EndUpdate work as a pair around bulk loading.
Imports GMap.NET.WindowsForms
Imports GMap.NET
Imports System.Drawing
Imports GMap.NET.MapProviders

Partial Public Class GMapViewer
    Inherits System.Windows.Forms.UserControl

#Region "Events der User-Controls"

    ''' <summary>
    ''' Collects every polygon, route and marker hit at one click across all overlays and raises
    ''' ItemsSelected with them. An item is added once per overlay that holds it, and the event is
    ''' raised even when the list is empty.
    ''' </summary>
    Private Sub DoSelectItems(ByVal oPointGeo As PointLatLng, ByVal oPointLocal As GPoint)
        ' ITEMS selektieren

        Dim oItemsSelected As New List(Of Object)()

        ' Relativer zum Rand der Karte, was wir haben wollen, 
        ' vom Client-Rectangle abziehen
        oPointLocal.OffsetNegative(GMapControl.RenderOffset)

        ' Each kind of item uses its own hit test: polygons use the geographic point, while routes
        ' and markers use the pixel point corrected by RenderOffset.
        For Each oOverlay As clsGMapOverlay In Me.Overlays
            ' Suchen der Polygone die angeklickt wurden
            For Each oPolys As GMapPolygon In oOverlay.Overlay.Polygons
                ' Polygon hits are exact containment in lat/lng, with no pixel tolerance.
                If oPolys.IsInside(oPointGeo) Then
                    oItemsSelected.Add(oPolys)
                End If
            Next

            For Each oLine As GMapRoute In oOverlay.Overlay.Routes
                ' The 20-pixel-wide pen widens the line for hit testing, giving a tolerance of
                ' about 10 pixels on either side of the route.
                Using oPen As New Pen(Color.Red, 20)
                    If oLine.IsInside(CInt(oPointLocal.X), CInt(oPointLocal.Y), oPen) Then
                        oItemsSelected.Add(oLine)
                    End If
                End Using
            Next

            For Each oMarker As GMapMarker In oOverlay.Overlay.Markers
                ' Markers count as hit when their local position lies strictly inside a 40 x 40
                ' pixel box centred on the click. For example, a click at (100, 100) selects a
                ' marker at (119, 81) but not one at (120, 100).
                If oMarker.LocalPosition.X > (oPointLocal.X - 20) AndAlso oMarker.LocalPosition.X < (oPointLocal.X + 20) AndAlso oMarker.LocalPosition.Y > oPointLocal.Y - 20 AndAlso oMarker.LocalPosition.Y < (oPointLocal.Y + 20) Then
                    oItemsSelected.Add(oMarker)
                End If
            Next
        Next

        ' Feuert das Ereigniss.
        RaiseEvent ItemsSelected(oItemsSelected)
    End Sub

#End Region

    ''' <summary>
    ''' The timer is only armed here and the position is parked in its Tag. The label is therefore
    ''' written once per timer interval instead of on every mouse event.
    ''' </summary>
    Private Sub GMapControl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GMapControl.MouseMove
        If Me.StatusBarVisible Then
            If Not TimerCoords.Enabled Then TimerCoords.Enabled = True
            TimerCoords.Tag = Me.GMapControl.FromLocalToLatLng(e.X, e.Y)
        End If

        Select Case _MapFunction
            Case eMapFunction.IdentifyItems
                ' A start point of (0, 0) means no drag is in progress, so a drag that really
                ' starts at the control's top-left pixel draws no rectangle.
                If (_MapUserStartPoint.X > 0 OrElse _MapUserStartPoint.Y > 0) Then
                    ' Abs and Min normalise the rectangle so dragging up or left works. Start
                    ' (100, 50) with the mouse at (40, 80) gives X = 40, Y = 50, Width = 60,
                    ' Height = 30.
                    _MapUserRect.Width = Math.Abs(e.X - _MapUserStartPoint.X)
                    _MapUserRect.Height = Math.Abs(e.Y - _MapUserStartPoint.Y)
                    _MapUserRect.X = Math.Min(e.X, _MapUserStartPoint.X)
                    _MapUserRect.Y = Math.Min(e.Y, _MapUserStartPoint.Y)
                    ' Refresh.
                    Me.GMapControl.Invalidate()
                End If

            ' In measure mode the cursor acts as the next, not yet fixed, vertex. Each move
            ' repaints the rubber line and recomputes the figures.
            Case eMapFunction.Messure
                _MapUserCurrentPoint = e.Location
                ' Refresh.
                Me.GMapControl.Invalidate()

                Me.DoMessure()
        End Select

        ' Tooltip aktivieren
        Me.TimerToolTip.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds a temporary geometry from the fixed points in _MapUserPoints plus the current cursor
    ''' and writes its length and area, scaled to sensible units, into the two measure fields.
    ''' Coordinates are passed as (longitude, latitude), and the result is measured in the WGS84
    ''' system given by cEPSGWGS.
    ''' </summary>
    Private Sub DoMessure()
        Dim Area As Double = 0
        Dim leng As Double = 0

        Dim tmp As NetTopologySuite.Geometries.Coordinate()
        Dim Geom As NetTopologySuite.Geometries.Geometry = Nothing

        txtMessureArea.TextAlign = HorizontalAlignment.Right
        txtMessureLength.TextAlign = HorizontalAlignment.Right

        ' The number of fixed points picks the shape: none clears the fields, one gives a
        ' two-point line to the cursor, and two or more give a closed polygon.
        Select Case _MapUserPoints.Count
            Case 0
                Me.txtMessureArea.Value = ""
                Me.txtMessureLength.Value = ""
                Me.txtMessureLength.Einheit = "m"
                Me.txtMessureArea.Einheit = "m²"
                Exit Sub

            Case 1
                ' Nur 2 Punkte: eine "Schnur" messen
                ReDim tmp(0 To 1)
                tmp(0) = New NetTopologySuite.Geometries.Coordinate(_MapUserPoints(0).Lng, _MapUserPoints(0).Lat)
                tmp(1) = New NetTopologySuite.Geometries.Coordinate(GMapControl.FromLocalToLatLng(_MapUserCurrentPoint.X, _MapUserCurrentPoint.Y).Lng,
                                                                    GMapControl.FromLocalToLatLng(_MapUserCurrentPoint.X, _MapUserCurrentPoint.Y).Lat)
                ' Create a line string
                Geom = _FactoryClass.Factory.CreateLineString(tmp)

            Case Else
                ' The array holds Count + 2 coordinates: every fixed point, then the cursor, then
                ' the first point again so the ring is closed. With 2 fixed points it holds p0,
                ' p1, cursor, p0, which is a triangle.
                ReDim tmp(0 To _MapUserPoints.Count + 1)
                For i As Integer = 0 To _MapUserPoints.Count - 1
                    tmp(i) = New NetTopologySuite.Geometries.Coordinate(_MapUserPoints(i).Lng, _MapUserPoints(i).Lat)
                Next i
                tmp(_MapUserPoints.Count) = New NetTopologySuite.Geometries.Coordinate(GMapControl.FromLocalToLatLng(_MapUserCurrentPoint.X, _MapUserCurrentPoint.Y).Lng,
                                                                                       GMapControl.FromLocalToLatLng(_MapUserCurrentPoint.X, _MapUserCurrentPoint.Y).Lat)
                tmp(_MapUserPoints.Count + 1) = New NetTopologySuite.Geometries.Coordinate(_MapUserPoints(0).Lng, _MapUserPoints(0).Lat)
                ' Create a polygon
                Geom = _FactoryClass.Factory.CreatePolygon(tmp)
        End Select

        ' When GetAreaAndLength reports failure, the fields are cleared and the units reset,
        ' exactly as in the empty case.
        If Not Func.GetAreaAndLength(Geom, cEPSGWGS, Area, leng) Then
            Me.txtMessureArea.Value = ""
            Me.txtMessureLength.Value = ""
            Me.txtMessureLength.Einheit = "m"
            Me.txtMessureArea.Einheit = "m²"
            Exit Sub
        End If

        ' A zero length, for example when the cursor sits on the single fixed point, is shown as
        ' empty rather than "0 m".
        If leng = 0 Then
            Me.txtMessureArea.Value = ""
            Me.txtMessureLength.Value = ""
            Me.txtMessureLength.Einheit = "m"
            Me.txtMessureArea.Einheit = "m²"
            Exit Sub
        End If

        ' Length below 10,000 is shown in whole metres, below 1,000,000 in kilometres with two
        ' decimals, and above that in whole kilometres. For example, 8,500 m stays "8,500 m",
        ' 25,000 becomes "25.00 km" and 2,000,000 becomes "2,000 km". Separators follow the
        ' current culture.
        If leng < 10000 Then
            Me.txtMessureLength.Value = leng.ToString("##,##0")
            Me.txtMessureLength.Einheit = "m"
        ElseIf leng < 10 ^ 6 Then
            leng = leng / 1000
            Me.txtMessureLength.Value = leng.ToString("##,##0.00")
            Me.txtMessureLength.Einheit = "km"
        Else
            leng = leng / 1000
            Me.txtMessureLength.Value = leng.ToString("##,##0")
            Me.txtMessureLength.Einheit = "km"
        End If

        ' A line has no area, so a two-point measurement leaves the area field empty.
        If Area > 0 Then
            ' Area below 100,000 m² is shown in square metres, and larger areas in km² with fewer
            ' decimals as the value grows. For example, 50,000 gives "50,000 m²", 3,500,000 gives
            ' "3.50 km²", 45,000,000 gives "45.0 km²" and 200,000,000 gives "200 km²".
            If Area < 10 ^ 5 Then
                Me.txtMessureArea.Value = Area.ToString("##,##0")
                Me.txtMessureArea.Einheit = "m²"
            ElseIf Area < 10 ^ 7 Then
                Area /= 10 ^ 6
                Me.txtMessureArea.Value = Area.ToString("##,##0.00")
                Me.txtMessureArea.Einheit = "km²"
            ElseIf Area < 10 ^ 8 Then
                Area /= 10 ^ 6
                Me.txtMessureArea.Value = Area.ToString("##,##0.0")
                Me.txtMessureArea.Einheit = "km²"
            Else
                Area /= 10 ^ 6
                Me.txtMessureArea.Value = Area.ToString("##,##0")
                Me.txtMessureArea.Einheit = "km²"
            End If
        Else
            Me.txtMessureArea.Value = ""
            Me.txtMessureArea.Einheit = "m²"
        End If
    End Sub

#Region "DotSpatialMapControl"

    ''' <summary>
    ''' Feeds the same throttled coordinate display as the GMap control, converting the pixel to map
    ''' units first.
    ''' </summary>
    Private Sub DotSpatialMapControl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DotSpatialMapControl.MouseMove
        If Me.StatusBarVisible Then
            If Not TimerCoords.Enabled Then TimerCoords.Enabled = True
            Dim p As NetTopologySuite.Geometries.Coordinate = Me.DotSpatialMapControl.PixelToProj(e.Location)
            ' PointLatLng takes latitude first, so the projected Y goes in as Lat and X as Lng.
            TimerCoords.Tag = New PointLatLng(p.Y, p.X)
        End If
    End Sub

#End Region

#Region " Statusbar "

    ''' <summary>
    ''' The tick switches the timer off at once, so it fires only once per burst of mouse movement
    ''' until the next move re-arms it.
    ''' </summary>
    Private Sub TimerCoords_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCoords.Tick
        Me.TimerCoords.Enabled = False

        If Me.StatusBarVisible Then
            Dim Pos As PointLatLng = TimerCoords.Tag
            ' Tag is read as a PointLatLng set by either MouseMove handler. X is the longitude and
            ' Y the latitude, each rounded to 4 decimals.
            Me.stlCoordinates.Text = "X: " & Math.Round(Pos.Lng, 4) & "; Y: " & Math.Round(Pos.Lat, 4) & "   "
        End If
    End Sub

#End Region

#Region " Map-Nutzer "

    ''' <summary>Fügt ein Icon ein. Wenn x und y = 0, dann wird das Icon entfernt.</summary>
    ''' <param name="x">in WGS84</param>
    ''' <param name="y">in WGS84</param>
    ''' <param name="Icon">Das Icon</param>
    Public Sub AddPointIcon(ByVal x As Double, ByVal y As Double, ByVal Icon As System.Drawing.Image)
        ' The parameters are in x/y order but PointLatLng expects lat/lng, hence y comes first.
        ' Invalidate makes the next paint use the new point and image.
        _Icon_Point = New PointLatLng(y, x)
        _Icon = Icon
        Me.GMapControl.Invalidate()
    End Sub
    ''' <summary>
    ''' A point of (0, 0) with no image is the "no icon" state the summary above describes.
    ''' </summary>
    Public Sub ClearPointIcon()
        _Icon_Point.Lng = 0
        _Icon_Point.Lat = 0
        _Icon = Nothing
        Me.GMapControl.Invalidate()
    End Sub

#End Region

#Region " Overlay "

    ''' <summary>Fügt einen Punkt als Marker dem Overlay hinzu</summary>
    ''' <param name="LayerKey">Schlüssel des Overlays</param>
    ''' <param name="x">in WGS84</param>
    ''' <param name="y">in WGS84</param>
    Public Function AddPoint(ByVal LayerKey As String, ByVal x As Double, ByVal y As Double, ByVal EPSG As Integer, Optional ByVal Tag As Object = Nothing, Optional ByVal ToolTipText As String = "") As Boolean
        ' A point at exactly (0, 0) is treated as "no coordinate" and rejected before any
        ' projection.
        If x = 0 AndAlso y = 0 Then Return False
        ' Coordinates already in WGS84, or in a system that CoordSysWGS84 marks as such, are used
        ' unchanged. Otherwise a failed projection makes the method return False without touching
        ' any overlay.
        If Not EPSG = cEPSGWGS Then
            ' Muss zuvor koordinaten-transformiert sein
            If Not CoordSysWGS84.Item(EPSG) Then If Not Proj.ProjectPoint(x, y, EPSG, cEPSGWGS) Then Return False
        End If

        Dim oOverlay As clsGMapOverlay = CreateOverlay(LayerKey, DotSpatial.Data.FeatureType.Point)

        If oOverlay Is Nothing Then Return False
        ' The overlay for the key may hold another feature type. In that case the point is
        ' rejected instead of being mixed into a polygon or line layer.
        If Not oOverlay.FeatureType = DotSpatial.Data.FeatureType.Point Then Return False

        oOverlay.AddPoint(x, y, Tag, ToolTipText)

        Return True
    End Function

    ''' <summary>Verhindert, dass beim Laden mehrerer Overlays, welche auch noch angezeigt werden sollen, permanent die Map nach neuladen der Vektoren refresht wird.
    ''' Wenn Sie die Sichtbarkeit anderer sichtbarer Overlay verändern, müssen Sie deshalb anschliessend noch ein EndUpdate ausführen.</summary>
    Public Sub BeginUpdate()

        ' Only overlays that are visible now are remembered and hidden, so EndUpdate re-shows
        ' exactly these keys. A second call before EndUpdate finds them already hidden and records
        ' none of them.
        _UpdateVisibleLayers.Clear()
        For Each oGMapOverlay As clsGMapOverlay In Me.Overlays
            If oGMapOverlay.IsVisible = True Then
                _UpdateVisibleLayers.Add(oGMapOverlay.LayerKey)
                oGMapOverlay.IsVisible = False
            End If
        Next

        ' RefreshMap(False) redraws with the overlays hidden but without reloading map tiles.
        Me.RefreshMap(False)

    End Sub

    ''' <summary>Beendet die Workaround um das "refreshen" der Maps zu verhindern während des laden mehrerer Overlays.
    ''' Ob die Map neu geladen wird, wird mit IsRefreshMap gesteuert.</summary>
    Public Sub EndUpdate(ByVal IsRefreshMap As Boolean)

        For Each oGMapOverlay As clsGMapOverlay In Me.Overlays
            ' Overlays added between the two calls are matched by key. Those not recorded at
            ' BeginUpdate keep whatever visibility they have.
            If _UpdateVisibleLayers.Contains(oGMapOverlay.LayerKey) Then oGMapOverlay.IsVisible = True
        Next

        If IsRefreshMap Then Me.RefreshMap(True)

    End Sub

    ''' <summary>
    ''' Merges the DataRow tags of all polygons, markers and routes in one overlay into a single
    ''' table. Returns Nothing when the key is unknown or no item carries a DataRow tag. Tags of
    ''' other types are skipped.
    ''' </summary>
    Public Function GetLayerDataTable(ByVal LayerKey As String) As System.Data.DataTable

        Dim oGMapOverlay As clsGMapOverlay
        Dim dt As System.Data.DataTable = Nothing

        If Not Me.ExistsOverlay(LayerKey) Then Return Nothing

        oGMapOverlay = Me.Overlay(LayerKey)

        ' The first DataRow found, searching polygons, then markers, then routes, supplies the
        ' starting schema through Clone, which copies structure but no rows.
        For Each oPolys As GMapPolygon In oGMapOverlay.Overlay.Polygons
            If oPolys.Tag Is Nothing Then
            ElseIf TypeOf oPolys.Tag Is System.Data.DataRow Then
                ' Struktur der ersten Tabelle übernehmen
                If dt Is Nothing Then dt = DirectCast(oPolys.Tag, DataRow).Table.Clone()
                AddRowWithMissingColumns(dt, oPolys.Tag)
            End If
        Next

        For Each oMarker As GMapMarker In oGMapOverlay.Overlay.Markers
            If oMarker.Tag Is Nothing Then
            ElseIf TypeOf oMarker.Tag Is System.Data.DataRow Then
                ' Struktur der ersten Tabelle übernehmen
                If dt Is Nothing Then dt = DirectCast(oMarker.Tag, DataRow).Table.Clone()
                AddRowWithMissingColumns(dt, oMarker.Tag)
            End If
        Next

        For Each oLine As GMapRoute In oGMapOverlay.Overlay.Routes
            If oLine.Tag Is Nothing Then
            ElseIf TypeOf oLine.Tag Is System.Data.DataRow Then
                ' Struktur der ersten Tabelle übernehmen
                If dt Is Nothing Then dt = DirectCast(oLine.Tag, DataRow).Table.Clone()
                AddRowWithMissingColumns(dt, oLine.Tag)
            End If
        Next

        Return dt

    End Function
    ''' <summary>
    ''' Appends one row, copied from a row of possibly different structure, to targetTable. Columns
    ''' the target lacks are added first, so the table grows to the union of all source schemas.
    ''' </summary>
    Private Sub AddRowWithMissingColumns(ByRef targetTable As System.Data.DataTable, ByVal sourceRow As System.Data.DataRow)
        ' Stelle sicher, dass alle Spalten aus sourceRow in targetTable vorhanden sind
        For Each col As System.Data.DataColumn In sourceRow.Table.Columns
            ' A column that already exists by name keeps its first data type, so values from a
            ' later table must convert to that type.
            If Not targetTable.Columns.Contains(col.ColumnName) Then
                ' Erstelle neue Spalte mit NULL allowed
                Dim newColumn As New System.Data.DataColumn(col.ColumnName, col.DataType) With {
                .AllowDBNull = col.AllowDBNull,
                .ReadOnly = False
            }
                targetTable.Columns.Add(newColumn)
            End If
        Next

        ' Neue Zeile in targetTable erstellen
        Dim newRow As System.Data.DataRow = targetTable.NewRow()

        ' Werte aus sourceRow kopieren oder DBNull.Value einfügen
        For Each col As System.Data.DataColumn In targetTable.Columns
            ' Columns marked read-only or auto-increment in the target, including flags inherited
            ' from the first cloned table, are left at their default or generated value.
            If sourceRow.Table.Columns.Contains(col.ColumnName) Then
                ' Keine Angst vor Expressions, aber schreibgeschützt ist schreibgeschützt!
                If Not col.ReadOnly AndAlso Not col.AutoIncrement Then
                    newRow(col.ColumnName) = If(sourceRow(col.ColumnName) Is Nothing, DBNull.Value, sourceRow(col.ColumnName))
                End If
            Else
                ' Columns that come from other source tables get DBNull in this row.
                newRow(col.ColumnName) = DBNull.Value
            End If
        Next

        ' Zeile hinzufügen
        targetTable.Rows.Add(newRow)
    End Sub

#Region " Geometrien "

    ''' <summary>Fügt eine Geometry dem Overlay hinzu</summary>
    ''' <param name="Geometry">in EPSG</param>
    ''' <param name="LayerKey">Schlüssel des Feature</param>
    ''' <param name="EPSG">EPSG der gewünschten Geometrie</param>
    Public Function AddGeometrie(LayerKey As String, ByVal Geometry As NetTopologySuite.Geometries.Geometry, ByVal EPSG As Integer, Optional ByVal Tag As Object = Nothing, Optional ByVal Name As String = "") As Boolean
        ' Reprojects a geometry to WGS84 when needed, maps its type to a DotSpatial feature type,
        ' and hands it to the overlay for LayerKey. Returns False on a null geometry, a failed
        ' projection, or when no overlay is returned.
        Dim FeatureType As DotSpatial.Data.FeatureType

        If Geometry Is Nothing Then Return False
        If Not EPSG = cEPSGWGS Then
            ' Muss zuvor koordinaten-transformiert sein
            If Not Me.CoordSysWGS84.Item(EPSG) Then
                If Not Proj.ProjectGeometry(Geometry, EPSG, cEPSGWGS) Then Return False
            End If
        End If

        ' Single and multi geometries of one kind map to the same feature type. NTS LinearRing
        ' derives from LineString and so maps to Line. Any other geometry type leaves FeatureType
        ' at its default value, which is passed on unchanged.
        If TypeOf Geometry Is NetTopologySuite.Geometries.Polygon Then
            FeatureType = DotSpatial.Data.FeatureType.Polygon
        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiPolygon Then
            FeatureType = DotSpatial.Data.FeatureType.Polygon
        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.LineString Then
            FeatureType = DotSpatial.Data.FeatureType.Line
        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiLineString Then
            FeatureType = DotSpatial.Data.FeatureType.Line
        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.Point Then
            FeatureType = DotSpatial.Data.FeatureType.Point
        ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiPoint Then
            FeatureType = DotSpatial.Data.FeatureType.Point
        End If

        Dim oGMapOverlay As clsGMapOverlay = CreateOverlay(LayerKey, FeatureType)
        If oGMapOverlay Is Nothing Then Return False

        oGMapOverlay.AddGeometrie(Geometry, Tag, Name)

        Return True
    End Function

#End Region

#End Region

#Region " Buttons "

    ''' <summary>
    ''' Each tool button only sets MapFunction. RefreshButtons derives the checked state from
    ''' _MapFunction.
    ''' </summary>
    Private Sub cmdZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomIn.Click
        Me.MapFunction = eMapFunction.ZoomIn
    End Sub

    Private Sub cmdZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomOut.Click
        Me.MapFunction = eMapFunction.ZoomOut
    End Sub

    Private Sub cmdPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPan.Click
        Me.MapFunction = eMapFunction.Pan
    End Sub

    Private Sub cmdSelectItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectItems.Click
        Me.MapFunction = eMapFunction.SelectItems
    End Sub

#End Region

#Region " Funktionen "
    ''' <summary>
    ''' The same VectorVisible flag is applied both to the GMap overlay and to the DotSpatial map
    ''' layer of every entry, so both views stay in step. Refresh repaints at once rather than
    ''' waiting for the next paint.
    ''' </summary>
    Private Sub RefreshVectorVisible()
        ' Durchläuft alle Overlays und setzt die Sichtbarkeit der Vektor-Darstellung.
        For Each k As String In _Overlays.Keys
            If _Overlays.ContainsKey(k) Then
                _Overlays.Item(k).Overlay.IsVisibile = VectorVisible
                _Overlays.Item(k).MapLayer.IsVisible = VectorVisible
            End If
        Next

        Me.GMapControl.Refresh()
    End Sub
    ''' <summary>
    ''' After each overlay is invalidated, RefreshMap(False) rebuilds the overlays that report
    ''' MustRefresh, passing the current DrawPolygonFill.
    ''' </summary>
    Private Sub RefreshDrawPolygonFill()
        ' Durchläuft alle Overlays und invalidiert sie.
        For Each k As String In _Overlays.Keys
            If _Overlays.ContainsKey(k) Then
                _Overlays.Item(k).Invalidate()
            End If
        Next

        Me.RefreshMap(False)
    End Sub

#End Region

    ''' <summary>
    ''' Recomputes the enabled, checked, visible and tooltip state of the toolbar from the current
    ''' flags. It is called at the end of RefreshMap and after each toggle.
    ''' </summary>
    Private Sub RefreshButtons()

        If Me.NoBackgroundMap Then
            Me.cmdZoomAll.Enabled = False
            Me.cmdZoomGeometries.Enabled = False
            Me.cmdZoomToFundpunkt.Enabled = False
            Me.cmdRefreshPic.Enabled = False
            Me.cmdZoomIn.Enabled = False
            Me.cmdZoomOut.Enabled = False
            Me.cmdPan.Enabled = False
        Else
            Me.cmdZoomIn.Enabled = True
            Me.cmdZoomOut.Enabled = True
            Me.cmdPan.Enabled = True
            Me.cmdZoomAll.Enabled = True
            Me.cmdZoomGeometries.Enabled = True
            Me.cmdZoomToFundpunkt.Enabled = True
            Me.cmdRefreshPic.Enabled = True
        End If

        Me.cmdZoomIn.Checked = Me._MapFunction = eMapFunction.ZoomIn
        Me.cmdZoomOut.Checked = Me._MapFunction = eMapFunction.ZoomOut
        Me.cmdPan.Checked = Me._MapFunction = eMapFunction.Pan
        Me.cmdSelectItems.Checked = Me._MapFunction = eMapFunction.SelectItems

        Me.cmdSelectItems.Visible = IsShowButtonSelectItems
        Me.cmdZoomGeometries.Visible = IsShowButtonZoomToGeometries
        Me.cmdZoomToFundpunkt.Visible = IsShowButtonZoomToFundpunkt
        ' These assignments run after the NoBackgroundMap branch, so for these two buttons
        ' HasGeometries and HasFundpunkt decide the final enabled state.
        Me.cmdZoomGeometries.Enabled = HasGeometries
        Me.cmdZoomToFundpunkt.Enabled = HasFundpunkt

        ' Button-Vector-Visible
        Me.cmdVectorVisible.Visible = IsShowButtonVectorVisible
        Me.cmdVectorVisible.Enabled = HasGeometries
        Me.cmdVectorVisible.Checked = VectorVisible

        ' Button-DrawPolygonFill
        Me.cmdDrawPolygonFill.Visible = IsShowButtonDrawPolygonFill
        Me.cmdDrawPolygonFill.Enabled = HasGeometries
        Me.cmdDrawPolygonFill.Checked = DrawPolygonFill

        ' Button-Show-Raster
        If Me.RasterType > clsFunctions.eRasterType.None Then
            Me.cmdDrawRaster.Visible = True
            Me.cmdDrawRaster.Checked = IsShowRaster
            If Not RasterFeaturesName.Trim = "" Then
                Me.cmdDrawRaster.ToolTipText = "Raster (" & RasterFeaturesName & ") anzeigen"
            Else
                Me.cmdDrawRaster.ToolTipText = "Raster anzeigen"
            End If
        Else
            Me.cmdDrawRaster.Visible = False
        End If

        ' Button-Show-Kachelgrenzen
        Me.cmdDrawTileBorders.Checked = IsShowKachelgrenzen
        Me.cmdDrawTileBorders.ToolTipText = "Kachelgrenzen anzeigen"

    End Sub

    ''' <summary>Macht einen Refresh auf die Map. Sie können entscheiden, ob die Geometrie, Findspot, etc. neu geladen oder refresht werden soll.
    ''' Overlays, welche nicht mehr benötigt werden, werden aus der Collection der Overlay entfernt.</summary>
    ''' <param name="DoReloadMap">Sind Geometrie, Findspot, etc. verändert worden, dann true, ansonsten false.</param>
    Public Sub RefreshMap(ByVal DoReloadMap As Boolean)
        ' The findspot overlay is moved to the end first and the selection overlay after it, so
        ' when both exist the selection is drawn on top and the findspot just below it.
        Me.InitMap(False)

        ' Punkt muss zuletzt gezeichnet werden, damit er der TopOverlay ist
        If Me._OverlayFindspot IsNot Nothing Then If Me.GMapControl.Overlays.IndexOf(Me._OverlayFindspot) > -1 Then Me.GMapControl.Overlays.Move(Me.GMapControl.Overlays.IndexOf(Me._OverlayFindspot), Me.GMapControl.Overlays.Count - 1)

        If Me._OverlaySelection IsNot Nothing Then If Me.GMapControl.Overlays.IndexOf(Me._OverlaySelection) > -1 Then Me.GMapControl.Overlays.Move(Me.GMapControl.Overlays.IndexOf(Me._OverlaySelection), Me.GMapControl.Overlays.Count - 1)

        'Alle Overlays durchlaufen und nachexecuten
        For Each oGMapOverlay As clsGMapOverlay In Me.Overlays
            ' Only overlays flagged MustRefresh are rebuilt, using the current vector visibility
            ' and fill settings.
            If oGMapOverlay.MustRefresh Then oGMapOverlay.RefreshOverlay(VectorVisible, DrawPolygonFill)
        Next

        If DoReloadMap Then
            ' Tiles are reloaded only while the control is visible, and any exception from
            ' ReloadMap is swallowed so a failed tile load cannot break the refresh.
            If GMapControl.Visible Then
                Try
                    Me.GMapControl.ReloadMap()
                Catch ex As Exception
                End Try
            End If
        End If

        Me.GMapControl.Refresh()
        Me.RefreshButtons()
        Me.RefreshDesign()
        Me.RefreshStatusBar()
    End Sub
    Private Sub RefreshDesign()
        ' Steuert die Sichtbarkeit der Hintergrund-Map
        If Not Me.HasFundpunkt AndAlso Not Me.HasGeometries AndAlso Me.IsShowNoMapImage Then
            ' Zeigt das Bild ohne Karte
            Me.Panel_NoMap.Visible = True
        Else
            Me.Panel_NoMap.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes the cache rows of every tile in the visible rectangle for the current provider (its
    ''' DbId) and zoom level. The bounds are inclusive: tiles X 10..12 and Y 5..6 produce 6 DELETE
    ''' statements.
    ''' </summary>
    Private Sub DoDeleteMapViewTiles()
        Dim z As Integer = 0
        Dim x1 As Long = 0
        Dim x2 As Long = 0
        Dim y1 As Long = 0
        Dim y2 As Long = 0
        Dim Type As Integer = 0
        Dim Tile1 As GMapViewer.udtTileData
        Dim Tile2 As GMapViewer.udtTileData
        Dim oCon As Object = Nothing

        ' Ermittelt alle Tiles, die angezeigt werden und löscht Sie aus dem Cache
        Tile1 = Me.TileTopLeft
        Tile2 = Me.TileBottomRight
        Type = Me.MapProvider.DbId
        z = Me.Zoom
        x1 = Tile1.X
        x2 = Tile2.X
        y1 = Tile1.Y
        y2 = Tile2.Y

        ' The access helper is created lazily and reused on later calls.
        If _Acc Is Nothing Then _Acc = New NORNERIO.Standard.Components.clsAccess()

        oCon = Me.GMap_Cache_Connection

        For iX As Long = x1 To x2
            For iY As Long = y1 To y2
                Try
                    ' Failures for single tiles are ignored so the remaining tiles are still
                    ' deleted, and the connection is closed once after the loop.
                    _Acc.Execute(oCon, "DELETE FROM ""GMapNETcache"" WHERE ""Type""=" & Type & " AND ZOOM=" & z & " AND X=" & iX & " AND Y=" & iY, 180, Nothing, False)
                Catch ex As Exception
                End Try
            Next
        Next

        _Acc.CloseConnection(oCon, True)
    End Sub

    ''' <summary>
    ''' Cache rows for the visible tiles are removed before RefreshMap(True) reloads the map.
    ''' </summary>
    Private Sub cmdRefreshPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshPic.Click
        Me.DoDeleteMapViewTiles()
        RefreshMap(True)
    End Sub

#Region " Map "

    Private Sub GMapControl_OnMapTypeChanged(ByVal type As MapProviders.GMapProvider) Handles GMapControl.OnMapTypeChanged
        Me.RefreshStatusBar()
    End Sub
    ''' <summary>
    ''' The number of decimals in the scale hint depends on its size: 1234.6 becomes "1235", 45.67
    ''' becomes "45.7" and 3.456 becomes "3.46". Replacing the comma makes the separator a dot in
    ''' every culture.
    ''' </summary>
    Private Sub RefreshStatusLabelZoom()

        Dim hint As Double = ScaleHint

        If hint >= 100 Then
            stlZoom.ToolTipText = "Zoom: " & GMapControl.Zoom & ", Scale-Hint: " & Math.Round(ScaleHint, 0).ToString.Replace(",", ".")
        ElseIf hint >= 10 Then
            stlZoom.ToolTipText = "Zoom: " & GMapControl.Zoom & ", Scale-Hint: " & Math.Round(ScaleHint, 1).ToString.Replace(",", ".")
        Else
            stlZoom.ToolTipText = "Zoom: " & GMapControl.Zoom & ", Scale-Hint: " & Math.Round(ScaleHint, 2).ToString.Replace(",", ".")
        End If

        ' A wide status strip shows the full zoom and scale text, while a narrower one shows only
        ' the zoom level and keeps the full text in the tooltip.
        If StatusStrip.Width > 600 Then
            ' Angezeigter MapScale
            stlZoom.Width = 220
            stlZoom.Text = stlZoom.ToolTipText
        Else
            ' Originaler Zoom
            stlZoom.Width = 120
            stlZoom.Text = "Zoom: " & GMapControl.Zoom
        End If

    End Sub
    Private Sub GMapControl_OnMapZoomChanged() Handles GMapControl.OnMapZoomChanged

        RefreshStatusLabelZoom()

        ' The zoom is saved only after loading is complete, so zoom changes made while the control
        ' initialises are not stored. CInt rounds the fractional zoom to an integer step.
        If _IsLoaded Then Registry.Save34uFormSetting(AppTitle, RegistryName, "LastZoomStep", CInt(GMapControl.Zoom).ToString)

    End Sub
#End Region

#Region " ToolBar "

    Private Sub cmdImportMapData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportMapData.Click
        Me.GMapControl.ShowImportDialog()
    End Sub

    Private Sub cmdExportMapData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportMapData.Click
        Me.GMapControl.ShowExportDialog()
    End Sub

    Private Sub cmdVectorVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVectorVisible.Click
        ' Each toggle follows the same order: flip the flag, apply it to the overlays, then redraw
        ' the buttons so the checked state matches.
        Me.VectorVisible = Not VectorVisible
        Me.RefreshVectorVisible()
        Me.RefreshButtons()
    End Sub

    Private Sub cmdDrawPolygonFill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawPolygonFill.Click
        Me.DrawPolygonFill = Not DrawPolygonFill
        Me.RefreshDrawPolygonFill()
        Me.RefreshButtons()
    End Sub

    Private Sub cmdSavePicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSavePicture.Click
        SavePicture()
    End Sub

#End Region


End Class
