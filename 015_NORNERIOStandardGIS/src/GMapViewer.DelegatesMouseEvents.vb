' Holds the GMap viewer's mouse, paint, resize, timer and menu handlers, which share state through
' fields. _MapFunction picks what a press or release does: identify records the press pixel on
' MouseDown and searches on MouseUp, measuring adds or removes points on each press until a double
' click clears them, and a map click raises MapClicked at once. _IsMouseDown is set on a left
' press and cleared on a left release. Paint draws the layer labels first, then, if IsShowRaster,
' the grid of the chosen raster type.
Imports GMap.NET
Imports GMap.NET.WindowsForms

''' <summary>
''' The event types, nested types and mouse/timer handlers of the GMap viewer, following MapViewer
''' (its WebTile counterpart).
''' </summary>
Partial Public Class GMapViewer

    Public Delegate Sub ContextMenu_MapType_BeforeOpeningEventHandler()
    Public Delegate Sub DeleteMapViewTilesEventHandler()
    Public Delegate Sub GetClickCoordsEventHandler(Coords As Dictionary(Of Integer, PointLatLng))
    Public Delegate Sub ItemClickedEventHandler(Tag As Object)
    Public Delegate Sub ItemsIdentifyEventHandler(Items As List(Of udtIdentifyItem))
    Public Delegate Sub ItemsSelectedEventHandler(Items As List(Of Object))
    Public Delegate Sub MapClickedEventHandler(PointWGS84 As PointLatLng)
    Public Delegate Sub MouseClickedEventHandler(Button As MouseButtons, ByRef Cancel As Boolean)
    Public Delegate Sub OnTileLoadStartEventHandler()
    Public Delegate Sub SelectOverlayLayersEventHandler()

    Public Enum eGeometrieTypes As Integer
        Points = 1
        Lines = 2
        Polygons = 3
        Mixed = 4
    End Enum

    ''' <summary>
    ''' The value in _MapFunction picks the branch in MouseDown and MouseUp; Pan, ZoomOut, ZoomIn
    ''' and SelectItems have no branch in these handlers, so a press in those modes only updates
    ''' _Last_Position_MouseDown and _IsMouseDown.
    ''' </summary>
    Public Enum eMapFunction As Integer
        Pan = 1
        ZoomOut = 2
        ZoomIn = 3
        SelectItems = 4
        IdentifyItems = 5
        MapClick = 6
        Messure = 7
        IdentifyItemsWMS = 8
    End Enum

    ''' <summary>
    ''' One hit of an identify search, handed on in the list of ItemsIdentifyEventHandler.
    ''' </summary>
    Public Structure udtIdentifyItem
        Public Item As Object
        Public LayerKey As String
        Public GUID As String
        Public Caption As String
        Public Type As String
    End Structure

    Public Structure udtTileData
        Public X As Long
        Public Y As Long
        Public Zoom As Integer
    End Structure

    Private Sub GMapControl_MouseDown(sender As Object, e As MouseEventArgs) Handles GMapControl.MouseDown
        ' Stored for every button; a map click raises this press position.
        _Last_Position_MouseDown = GMapControl.FromLocalToLatLng(e.X, e.Y)

        ' Only a left press sets the flag, and MouseUp exits before clearing it on any other
        ' button, so it tracks the left button alone.
        If e.Button = MouseButtons.Left Then _IsMouseDown = True

        Select Case _MapFunction
            Case eMapFunction.IdentifyItems
                ' The press pixel is kept so MouseUp can search the area from here to the release.
                _MapUserStartPoint = e.Location
                _MapUserRect = Rectangle.Empty
            Case eMapFunction.MapClick
                If e.Button = MouseButtons.Left Then RaiseEvent MapClicked(_Last_Position_MouseDown)
            Case eMapFunction.Messure
                ' A left press adds a measuring point, a right press removes the last one.
                Select Case e.Button
                    Case MouseButtons.Left
                        ' The first measuring point also stores its pixel as the start point.
                        If _MapUserPoints.Count = 0 Then _MapUserStartPoint = e.Location
                        _MapUserPoints.Add(_Last_Position_MouseDown)
                    Case MouseButtons.Right
                        ' A right press with no points left does nothing, so the list never
                        ' underflows.
                        If _MapUserPoints.Count > 0 Then _MapUserPoints.RemoveAt(_MapUserPoints.Count - 1)
                End Select
                ' A repaint is requested after every left or right press in measure mode, even
                ' when the list did not change.
                GMapControl.Invalidate()
        End Select
    End Sub

    Private Sub GMapControl_MouseUp(sender As Object, e As MouseEventArgs) Handles GMapControl.MouseUp
        ' As MapViewer.MapControl_MouseUp: only a left release acts. Identify searches from the
        ' press (start pixel (0,0) = none, the released point alone) to the release.
        If e.Button <> MouseButtons.Left Then Exit Sub
        _IsMouseDown = False

        Select Case _MapFunction
            Case eMapFunction.IdentifyItems
                Dim oFrom As New PointLatLng
                ' A press at pixel (0, 35) still counts as a start because Y > 0; only a press at
                ' exactly (0, 0) is taken as no start, and oFrom stays the default PointLatLng.
                If _MapUserStartPoint.X > 0 OrElse _MapUserStartPoint.Y > 0 Then oFrom = GMapControl.FromLocalToLatLng(_MapUserStartPoint.X, _MapUserStartPoint.Y)
                DoIdentifyItems(oFrom, GMapControl.FromLocalToLatLng(e.X, e.Y), New GPoint(e.X, e.Y))
                ' Resetting after the search means a later release with no new identify press
                ' searches the released point alone.
                _MapUserStartPoint = New Point()
                _MapUserRect = Rectangle.Empty
            Case eMapFunction.IdentifyItemsWMS
                ' The WMS identify works from the release pixel only, with no start point.
                DoIdentifyItemsWMS(New GPoint(e.X, e.Y))
        End Select
    End Sub

    Private Sub GMapControl_Paint(sender As Object, e As PaintEventArgs) Handles GMapControl.Paint
        ' The labels of the layers, as MapViewer.MapControl_Paint draws them (without its overlap
        ' check): a point's under its marker, an area's or line's centred on its centre marker.
        For Each oOverlay In Overlays.Where(Function(o) o.IsVisible AndAlso o.IsLabelFeatures)
            ' Point and multipoint layers label their own markers; every other layer labels the
            ' markers of its OverlayCenter.
            Dim IsPunkt = oOverlay.FeatureType = Geometrieart.Punkt OrElse oOverlay.FeatureType = Geometrieart.MultiPunkt
            Using oStift As New MapViewer.Beschriftungsstift(oOverlay.LabelFont.SizeInPoints, oOverlay.LabelFont.Style, oOverlay.LabelColor, oOverlay.LabelFont.Name)
                For Each oMarker In If(IsPunkt, oOverlay.Overlay, oOverlay.OverlayCenter).Markierungen
                    Dim p = GMapControl.FromLatLngToLocal(oMarker.Position)
                    ' For a point marker 16 px high, the label sits 16 \ 2 + 2 = 10 px below the
                    ' marker's position; area and line labels get no offset.
                    MapViewer.ZeichneBeschriftung(e.Graphics, MapViewer.Beschriftungstext(oOverlay, oMarker), New Point(CInt(p.X), CInt(p.Y) + If(IsPunkt, oMarker.Groesse.Height \ 2 + 2, 0)), oStift, If(IsPunkt, oStift.UnterDemPunkt, oStift.AufDemPunkt))
                Next
            End Using
        Next

        ' The grid over the map, as MapViewer.MapControl_Paint draws it: the cells in view (cells
        ' off the view are dropped by IsRasterValid), borders from 20 px cell width, numbers from 80 px.
        If Not IsShowRaster Then Exit Sub
        ' The visible area is handed to the grid functions in WGS84 as left, bottom, right, top.
        Dim oArea As RectLatLng = GMapControl.ViewArea
        Dim Rasterliste As List(Of clsRasterItem)
        Select Case RasterType
            Case clsFunctions.eRasterType.Germany_ETRS_LAEA_1
                Rasterliste = Func.GetLAEA1Items(oArea.Left, oArea.Bottom, oArea.Right, oArea.Top, clsCoordinateSystems.Proj4_WGS84)
            Case clsFunctions.eRasterType.Germany_ETRS_LAEA_10
                Rasterliste = Func.GetLAEA10Items(oArea.Left, oArea.Bottom, oArea.Right, oArea.Top, clsCoordinateSystems.Proj4_WGS84)
            ' Any raster type other than the two LAEA grids draws the TK25 grid.
            Case Else
                Rasterliste = Func.GetTK25Items(oArea.Left, oArea.Bottom, oArea.Right, oArea.Top, clsCoordinateSystems.Proj4_WGS84)
        End Select

        Dim oFormat As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
        Using oPen As New Pen(Color.Red, 2), oFont As New Font("Segoe UI", 12.0F, FontStyle.Bold)
            For Each oItem As clsRasterItem In Rasterliste
                Dim oPolygon = oItem.GetPolygon(clsCoordinateSystems.Proj4_WGS84)
                If Not IsRasterValid(oPolygon) Then Continue For
                Dim aPoints = oPolygon.Coordinates.Select(Function(c)
                                                              Dim p = GMapControl.FromLatLngToLocal(New PointLatLng(c.Y, c.X))
                                                              Return New Point(CInt(p.X), CInt(p.Y))
                                                          End Function).ToArray()
                ' The cell's width in pixels decides what is drawn: at 15 px nothing, at 50 px the
                ' border only, at 100 px border and number.
                Dim iWidth As Integer = aPoints.Max(Function(p) p.X) - aPoints.Min(Function(p) p.X)
                If iWidth > 20 Then e.Graphics.DrawPolygon(oPen, aPoints)
                ' The number is centred on the centre of the cell's envelope, converted to pixels.
                Dim oMitte = GMapControl.FromLatLngToLocal(New PointLatLng(oPolygon.EnvelopeInternal.Centre.Y, oPolygon.EnvelopeInternal.Centre.X))
                If iWidth > 80 Then e.Graphics.DrawString(oItem.Value, oFont, Brushes.Red, oMitte.X, oMitte.Y, oFormat)
            Next
        End Using
    End Sub

    Private Sub GMapControl_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles GMapControl.MouseDoubleClick
        ' A double click ends the measurement and drops its points.
        If _MapFunction = eMapFunction.Messure Then
            _MapUserPoints.Clear()
            GMapControl.Invalidate()
        End If
    End Sub

    Private Sub GMapControl_Resize(sender As Object, e As EventArgs) Handles GMapControl.Resize
        ' The stored zoom step is set to -1 on every resize; the map is refreshed only once
        ' IsInitMap is true.
        _Last_ZoomStep = -1
        If IsInitMap Then RefreshMap(True)
    End Sub

    Private Sub TimerToolTip_Tick(sender As Object, e As EventArgs) Handles TimerToolTip.Tick
        ' Disabling the timer first makes each start show the tooltip at most once; the tip
        ' appears at the cursor, converted to the viewer's own coordinates.
        TimerToolTip.Enabled = False
        If IsShowToolTips AndAlso _Timer_ToolTip <> "" Then
            ToolTip.Show(_Timer_ToolTip, Me, PointToClient(Control.MousePosition))
        End If
    End Sub

    Private Sub cboOverlays_DropDownOpening(sender As Object, e As EventArgs) Handles cboOverlays.DropDownOpening
        ' The checks are rebuilt each time the list opens, so they follow the overlays' current
        ' visibility.
        SetOverlayMenuChecks(cboOverlays.DropDownItems)
    End Sub

    Private Sub SetOverlayMenuChecks(oItems As ToolStripItemCollection)
        For Each oItem As ToolStripItem In oItems
            Dim oMenuItem = TryCast(oItem, ToolStripMenuItem)
            If oMenuItem Is Nothing Then Continue For
            ' Entries with sub entries are groups; an entry's Tag is its overlay key.
            If oMenuItem.HasDropDownItems Then
                SetOverlayMenuChecks(oMenuItem.DropDownItems)
            ElseIf oMenuItem.Tag IsNot Nothing Then
                ' Entries that are neither groups nor tagged keep their check state unchanged.
                oMenuItem.Checked = IsOverlayVisible(oMenuItem.Tag.ToString)
            End If
        Next
    End Sub

    Private Sub stlMap_MouseDown(sender As Object, e As MouseEventArgs) Handles stlMap.MouseDown
        ' The map name in the status bar opens the map type choice.
        If e.Button = MouseButtons.Left AndAlso cboMapType.Visible Then cboMapType.ShowDropDown()
    End Sub

End Class
