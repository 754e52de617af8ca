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

        If e.Button = MouseButtons.Left Then _IsMouseDown = True

        Select Case _MapFunction
            Case eMapFunction.IdentifyItems
                _MapUserStartPoint = e.Location
                _MapUserRect = Rectangle.Empty
            Case eMapFunction.MapClick
                If e.Button = MouseButtons.Left Then RaiseEvent MapClicked(_Last_Position_MouseDown)
            Case eMapFunction.Messure
                ' A left press adds a measuring point, a right press removes the last one.
                Select Case e.Button
                    Case MouseButtons.Left
                        If _MapUserPoints.Count = 0 Then _MapUserStartPoint = e.Location
                        _MapUserPoints.Add(_Last_Position_MouseDown)
                    Case MouseButtons.Right
                        If _MapUserPoints.Count > 0 Then _MapUserPoints.RemoveAt(_MapUserPoints.Count - 1)
                End Select
                GMapControl.Invalidate()
        End Select
    End Sub

    Private Sub GMapControl_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles GMapControl.MouseDoubleClick
        ' A double click ends the measurement and drops its points.
        If _MapFunction = eMapFunction.Messure Then
            _MapUserPoints.Clear()
            GMapControl.Invalidate()
        End If
    End Sub

    Private Sub GMapControl_Resize(sender As Object, e As EventArgs) Handles GMapControl.Resize
        _Last_ZoomStep = -1
        If IsInitMap Then RefreshMap(True)
    End Sub

    Private Sub TimerToolTip_Tick(sender As Object, e As EventArgs) Handles TimerToolTip.Tick
        ' Switched off first so the hint shows once per start of the timer.
        TimerToolTip.Enabled = False
        If IsShowToolTips AndAlso _Timer_ToolTip <> "" Then
            ToolTip.Show(_Timer_ToolTip, Me, PointToClient(Control.MousePosition))
        End If
    End Sub

    Private Sub cboOverlays_DropDownOpening(sender As Object, e As EventArgs) Handles cboOverlays.DropDownOpening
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
                oMenuItem.Checked = IsOverlayVisible(oMenuItem.Tag.ToString)
            End If
        Next
    End Sub

    Private Sub stlMap_MouseDown(sender As Object, e As MouseEventArgs) Handles stlMap.MouseDown
        ' The map name in the status bar opens the map type choice.
        If e.Button = MouseButtons.Left AndAlso cboMapType.Visible Then cboMapType.ShowDropDown()
    End Sub

End Class
