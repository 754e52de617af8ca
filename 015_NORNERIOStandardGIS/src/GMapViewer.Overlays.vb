' Keeps the overlay stack of a GMap.NET control in step with a DotSpatial map control, and zooms
' both. Layers live in _Overlays under trimmed, lower-case keys, and each one adds a main overlay
' and a centers overlay to GMapControl.Overlays. The findspot and selection overlays are created
' lazily and pushed to the end of that list. To reorder layers, a key list is built in GMap order,
' the move methods rearrange it, and CheckLayerPositions rewrites the overlay indexes pair by
' pair. Zooming builds an Extent from overlay extents, the findspot point or the provider area,
' and ZoomToRect applies it to both controls.
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports NetTopologySuite.Geometries

Partial Public Class GMapViewer
    Inherits System.Windows.Forms.UserControl

#Region "private vars"

#End Region

#Region "Properties"

    Public Property MapFunction As eMapFunction
        Get
            Return _MapFunction
        End Get
        Set(ByVal value As eMapFunction)
            ' Each mode sets which mouse button drags the GMap: left for Pan and SelectItems,
            ' right for the two zoom modes, none for the identify, click and measure modes. A
            ' value matched by no Case leaves _MapFunction as it was.
            Select Case value
                Case eMapFunction.Pan
                    Me.GMapControl.DragButton = MouseButtons.Left
                    _MapFunction = eMapFunction.Pan
                    Me.RefreshButtons()
                Case eMapFunction.ZoomIn
                    Me.GMapControl.DragButton = MouseButtons.Right
                    _MapFunction = eMapFunction.ZoomIn
                    Me.RefreshButtons()
                Case eMapFunction.ZoomOut
                    Me.GMapControl.DragButton = MouseButtons.Right
                    _MapFunction = eMapFunction.ZoomOut
                    Me.RefreshButtons()
                Case eMapFunction.SelectItems
                    Me.GMapControl.DragButton = MouseButtons.Left
                    _MapFunction = eMapFunction.SelectItems
                    Me.RefreshButtons()
                Case eMapFunction.IdentifyItems
                    Me.GMapControl.DragButton = MouseButtons.None
                    _MapFunction = eMapFunction.IdentifyItems
                    Me.RefreshButtons()
                Case eMapFunction.IdentifyItemsWMS
                    Me.GMapControl.DragButton = MouseButtons.None
                    _MapFunction = eMapFunction.IdentifyItemsWMS
                    Me.RefreshButtons()
                Case eMapFunction.MapClick
                    Me.GMapControl.DragButton = MouseButtons.None
                    _MapFunction = eMapFunction.MapClick
                    Me.RefreshButtons()
                ' Entering Messure clears the collected _MapUserPoints, so a new measurement
                ' starts empty; unlike the other cases this one does not call RefreshButtons.
                Case eMapFunction.Messure
                    Me.GMapControl.DragButton = MouseButtons.None
                    _MapFunction = eMapFunction.Messure
                    Me._MapUserPoints.Clear()
            End Select

            ' Uses the stored field rather than value, so the panel follows the mode actually in
            ' effect.
            Me.Panel_Messure.Visible = (_MapFunction = eMapFunction.Messure)
        End Set
    End Property

    Private ReadOnly Property OverlayFundpunktPosition As Int32
        Get
            ' Reads the field, not the OverlayFundpunkt property, so asking for the position never
            ' creates the overlay; -1 means it does not exist yet.
            If _OverlayFindspot Is Nothing Then
                Return -1
            Else
                Return Me.GMapControl.Overlays.IndexOf(_OverlayFindspot)
            End If
        End Get
    End Property

    Private ReadOnly Property OverlayPositionKeys As List(Of String)
        Get

            Dim List As New List(Of String)

            ' Builds layer keys in GMap draw order, normalised with Trim and ToLower like the
            ' _Overlays keys. Example: overlays with Ids "Roads", "Roads_CENTERS", "Rivers" give
            ' ["roads", "rivers"].
            For i As Int32 = 0 To GMapControl.Overlays.Count - 1

                Dim oOverlay As GMapOverlay = Me.GMapControl.Overlays.Item(i)

                ' The comparison goes through the OverlayFundpunkt property, so reading this list
                ' creates and appends the findspot overlay if it did not exist.
                If oOverlay Is Me.OverlayFundpunkt Then Continue For
                If oOverlay.Id.EndsWith("_CENTERS") Then Continue For

                List.Add(oOverlay.Id.Trim.ToLower)

            Next

            Return List

        End Get
    End Property

    Public ReadOnly Property OverlayPosition(ByVal LayerKey As String) As Int32
        Get
            ' The result is the layer's rank among the layer keys, not its raw index in
            ' GMapControl.Overlays, which also holds centers overlays.
            Dim oKeys As List(Of String) = Me.OverlayPositionKeys
            If Not oKeys.Contains(LayerKey.Trim.ToLower) Then Return -1
            Return oKeys.IndexOf(LayerKey.Trim.ToLower)
        End Get
    End Property

    Public ReadOnly Property LastItemTag As Object
        Get
            Return _LastItemTag
        End Get
    End Property

    Public Property AllowNoBackgroundMap As Boolean
        Get
            Return _AllowNoBackgroundMap
        End Get
        Set(ByVal value As Boolean)
            _AllowNoBackgroundMap = value
        End Set
    End Property

    Public ReadOnly Property OverlayFundpunkt As GMapOverlay
        Get
            ' Created on first access and appended at the end of the GMap overlay list; later
            ' reorders keep it near the end.
            If _OverlayFindspot Is Nothing Then
                _OverlayFindspot = New GMapOverlay(cOverlayIDFindspot)
                Me.GMapControl.Overlays.Add(_OverlayFindspot)
            End If
            Return _OverlayFindspot
        End Get
    End Property

    Public ReadOnly Property OverlaySelection As GMapOverlay
        Get
            ' Created lazily like the findspot overlay. ClearOverlays sets the field to Nothing,
            ' so the next access makes a fresh one.
            If _OverlaySelection Is Nothing Then
                _OverlaySelection = New GMapOverlay(cOverlayIDSelection)
                Me.GMapControl.Overlays.Add(_OverlaySelection)
            End If
            Return _OverlaySelection
        End Get
    End Property

    Public ReadOnly Property ExistsOverlay(ByVal LayerKey As String) As Boolean
        Get
            If _Overlays.ContainsKey(LayerKey.Trim.ToLower) Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property Overlay(ByVal LayerKey As String) As clsGMapOverlay
        Get
            ' An unknown key yields a new, unregistered clsGMapOverlay instead of Nothing; nothing
            ' is added to _Overlays.
            If Not _Overlays.ContainsKey(LayerKey.Trim.ToLower) Then
                Return New clsGMapOverlay("", Nothing, Nothing)
            End If
            Return _Overlays.Item(LayerKey.Trim.ToLower)
        End Get
    End Property

    Public ReadOnly Property OverlayGeometryType(ByVal LayerKey As String) As eGeometrieTypes
        Get

            ' For an unknown key, Nothing becomes the enum's default value of zero.
            If Not _Overlays.ContainsKey(LayerKey.Trim.ToLower) Then
                Return Nothing
            Else

                Dim PointCount As Int32 = Me.Overlay(LayerKey.Trim.ToLower).Overlay.Markers.Count
                Dim LineCount As Int32 = Me.Overlay(LayerKey.Trim.ToLower).Overlay.Routes.Count
                Dim AreaCount As Int32 = Me.Overlay(LayerKey.Trim.ToLower).Overlay.Polygons.Count

                ' Exactly one non-zero kind gives that type. Any other mix, including an overlay
                ' with no items at all, falls through to Mixed.
                If PointCount > 0 AndAlso AreaCount = 0 AndAlso LineCount = 0 Then
                    Return eGeometrieTypes.Points
                ElseIf AreaCount > 0 AndAlso PointCount = 0 AndAlso LineCount = 0 Then
                    Return eGeometrieTypes.Polygons
                ElseIf LineCount > 0 AndAlso AreaCount = 0 AndAlso PointCount = 0 Then
                    Return eGeometrieTypes.Lines
                End If

                Return eGeometrieTypes.Mixed

            End If

        End Get
    End Property

    Public ReadOnly Property HasGeometries As Boolean
        Get
            ' Scans every GMap overlay, centers and selection overlays included, and stops at the
            ' first one holding any route, marker or polygon.
            For i As Int32 = 0 To Me.GMapControl.Overlays.Count - 1

                ' The comparison uses the property, which creates the findspot overlay if it is
                ' missing.
                If Me.GMapControl.Overlays(i) Is Me.OverlayFundpunkt Then Continue For
                If Me.GMapControl.Overlays(i).Routes.Count > 0 Then Return True
                If Me.GMapControl.Overlays(i).Markers.Count > 0 Then Return True
                If Me.GMapControl.Overlays(i).Polygons.Count > 0 Then Return True
            Next
            Return False
        End Get
    End Property

    Public ReadOnly Property HasFundpunkt As Boolean
        Get
            ' Checks the field first, so asking does not create the overlay.
            If _OverlayFindspot Is Nothing Then Return False
            If _OverlayFindspot.Markers.Count > 0 Then Return True
            Return False
        End Get
    End Property

    Public Property FundpunktName As String
        Get
            Return _PlaceName
        End Get
        Set(ByVal Value As String)
            ' Only stored; the marker tooltip takes the new name on the next RefreshFundpunkt, for
            ' example through SetFundpunkt.
            _PlaceName = Value.Trim
        End Set
    End Property

    Public Property FundpunktMarkerType As GMarkerGoogleType
        Get
            Return _FundpunktMarkerType
        End Get
        Set(ByVal value As GMarkerGoogleType)
            ' Changing the marker type redraws the findspot marker straight away.
            _FundpunktMarkerType = value
            Me.RefreshFundpunkt()
        End Set
    End Property

    Public ReadOnly Property IsInitMap As Boolean
        Get
            Return _IsInitMap
        End Get
    End Property

    Public Property ToolBarVisible As Boolean
        Get
            Return Me.ToolStrip.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.ToolStrip.Visible() = Value
        End Set
    End Property

    Public Property StatusBarVisible As Boolean
        Get
            Return Me.StatusStrip.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.StatusStrip.Visible() = Value
        End Set
    End Property

    Public ReadOnly Property MapProvider As GMapProvider
        Get
            Return Me.GMapControl.MapProvider
        End Get
    End Property

    Public ReadOnly Property Image As System.Drawing.Image
        Get

            ' Pumps the message queue, waits 500 ms and pumps again so pending paint and tile
            ' messages can be handled before the capture.
            Application.DoEvents()
            System.Threading.Thread.Sleep(500)
            Application.DoEvents()

            ' Captures whichever of the two controls is visible: the GMap image, or else the
            ' DotSpatial snapshot.
            If Me.GMapControl.Visible Then
                Return Me.GMapControl.ToImage
            Else
                Return Me.DotSpatialMapControl.SnapShot
            End If

        End Get
    End Property

    Public ReadOnly Property Overlays As List(Of clsGMapOverlay)
        Get
            ' Follows the enumeration order of the _Overlays dictionary, not the draw order on the
            ' map.
            Dim List As New List(Of clsGMapOverlay)

            For Each Key As String In _Overlays.Keys
                List.Add(Me.Overlay(Key))
            Next
            Return List
        End Get
    End Property

#End Region

    Private Sub RefreshFundpunkt()

        ' Markers are always cleared first, so clearing the findspot and moving it share this one
        ' path.
        Me.OverlayFundpunkt.Markers.Clear()

        ' (0, 0) means that no findspot is set, so no marker is drawn.
        If _Fundpunkt_X = 0 AndAlso _Fundpunkt_Y = 0 Then Exit Sub

        Dim oMarker As GMapMarker

        ' PointLatLng takes latitude first, so Y is used as latitude. Example: SetFundpunkt(8.5,
        ' 47.3) places the marker at lat 47.3, lng 8.5.
        oMarker = New GMarkerGoogle(New PointLatLng(_Fundpunkt_Y, _Fundpunkt_X), _FundpunktMarkerType)
        oMarker.ToolTipMode = MarkerTooltipMode.OnMouseOver
        oMarker.ToolTipText = _PlaceName

        Me.OverlayFundpunkt.Markers.Add(oMarker)

        Me.RefreshButtons()
    End Sub


    Public Sub SetFundpunkt(ByVal xWGS84 As Double, ByVal yWGS84 As Double)
        _Fundpunkt_X = xWGS84
        _Fundpunkt_Y = yWGS84
        Me.RefreshFundpunkt()
    End Sub

    Public Sub ClearFundpunkt()
        _Fundpunkt_X = 0
        _Fundpunkt_Y = 0
        Me.RefreshFundpunkt()
        ' RefreshFundpunkt returns early at (0, 0) before its own RefreshButtons, so the buttons
        ' are refreshed here instead.
        Me.RefreshButtons()
    End Sub

    Private Sub CheckLayerPositions(ByVal oPositionKeys As List(Of String))

        Dim index As Int32 = 0


        ' Each layer takes two consecutive slots from index 0, main overlay then centers overlay.
        ' Example: keys ["b","a"] give b, b centers, a, a centers.
        For Each Key As String In oPositionKeys

            Dim oOverlay As clsGMapOverlay = Me.Overlay(Key)
            ' Keys without both overlays are skipped and use no slot, so later layers move up.
            If oOverlay.Overlay Is Nothing Then Continue For
            If oOverlay.OverlayCenter Is Nothing Then Continue For


            Me.GMapControl.Overlays.Move(Me.GMapControl.Overlays.IndexOf(oOverlay.Overlay), index)
            index += 1

            Me.GMapControl.Overlays.Move(Me.GMapControl.Overlays.IndexOf(oOverlay.OverlayCenter), index)
            index += 1

        Next

        ' After the layers, the findspot overlay is moved to the end, then the selection overlay;
        ' the selection ends up last, just after the findspot.
        If Not _OverlayFindspot Is Nothing Then
            If Me.GMapControl.Overlays.IndexOf(_OverlayFindspot) > -1 Then Me.GMapControl.Overlays.Move(Me.GMapControl.Overlays.IndexOf(_OverlayFindspot), Me.GMapControl.Overlays.Count - 1)
        End If

        If Not _OverlaySelection Is Nothing Then
            If Me.GMapControl.Overlays.IndexOf(_OverlaySelection) > -1 Then Me.GMapControl.Overlays.Move(Me.GMapControl.Overlays.IndexOf(_OverlaySelection), Me.GMapControl.Overlays.Count - 1)
        End If

    End Sub

    Public Sub MoveLayer(ByVal Key As String, ByVal NewIndex As Int32)
        ' Ignores keys that are not registered in _Overlays.
        If Not _Overlays.ContainsKey(Key.Trim.ToLower) Then Exit Sub

        If Not _OverlayFindspot Is Nothing Then
            If Me.GMapControl.Overlays.IndexOf(_OverlayFindspot) > -1 Then Me.GMapControl.Overlays.Move(Me.GMapControl.Overlays.IndexOf(_OverlayFindspot), Me.GMapControl.Overlays.Count - 1)
        End If

        If Not _OverlaySelection Is Nothing Then
            If Me.GMapControl.Overlays.IndexOf(_OverlaySelection) > -1 Then Me.GMapControl.Overlays.Move(Me.GMapControl.Overlays.IndexOf(_OverlaySelection), Me.GMapControl.Overlays.Count - 1)
        End If

        Dim oPositionKeys As List(Of String) = Me.OverlayPositionKeys

        ' Clamps NewIndex into [0, count-1]. Example: keys [a,b,c] with MoveLayer("A", 5) clamp to
        ' 2, which gives [b,c,a].
        If NewIndex >= oPositionKeys.Count Then NewIndex = oPositionKeys.Count - 1
        If NewIndex < 0 Then NewIndex = 0

        Dim Index As Int32 = oPositionKeys.IndexOf(Key.Trim.ToLower)
        oPositionKeys.RemoveAt(Index)
        oPositionKeys.Insert(NewIndex, Key.Trim.ToLower)

        Me.CheckLayerPositions(oPositionKeys)

    End Sub

    Public Sub MoveLayer(ByVal Key As String, ByVal Direction As clsFunctions.eMoveLayer)

        Dim ListNew As New List(Of String)

        If Not _Overlays.ContainsKey(Key.Trim.ToLower) Then Exit Sub

        If Not _OverlayFindspot Is Nothing Then
            If Me.GMapControl.Overlays.IndexOf(_OverlayFindspot) > -1 Then Me.GMapControl.Overlays.Move(Me.GMapControl.Overlays.IndexOf(_OverlayFindspot), Me.GMapControl.Overlays.Count - 1)
        End If

        If Not _OverlaySelection Is Nothing Then
            If Me.GMapControl.Overlays.IndexOf(_OverlaySelection) > -1 Then Me.GMapControl.Overlays.Move(Me.GMapControl.Overlays.IndexOf(_OverlaySelection), Me.GMapControl.Overlays.Count - 1)
        End If

        Dim oPositionKeys As List(Of String) = Me.OverlayPositionKeys

        ' Index 0 is the start of the GMap list. Bottom puts the key first and Top puts it last.
        ' Down swaps it one place toward the start and Up one place toward the end; both do
        ' nothing at the matching end.
        Select Case Direction

            Case clsFunctions.eMoveLayer.Bottom
                ListNew.Add(Key.Trim.ToLower)

                For Each item As String In oPositionKeys
                    If item.Trim.ToLower = Key.Trim.ToLower Then Continue For
                    ListNew.Add(item)
                Next

                Me.CheckLayerPositions(ListNew)


            Case clsFunctions.eMoveLayer.Top

                For Each item As String In oPositionKeys
                    If item.Trim.ToLower = Key.Trim.ToLower Then Continue For
                    ListNew.Add(item)
                Next

                ListNew.Add(Key.Trim.ToLower)
                Me.CheckLayerPositions(ListNew)


            Case clsFunctions.eMoveLayer.Down
                Dim index As Int32 = oPositionKeys.IndexOf(Key.Trim.ToLower)
                If index = 0 Then Exit Sub
                oPositionKeys.RemoveAt(index)
                index -= 1
                oPositionKeys.Insert(index, Key.Trim.ToLower)
                Me.CheckLayerPositions(oPositionKeys)


            Case clsFunctions.eMoveLayer.Up
                Dim index As Int32 = oPositionKeys.IndexOf(Key.Trim.ToLower)
                ' Example: [a,b,c] with Up on "a" gives [b,a,c]; with Up on "c" nothing changes.
                If index = oPositionKeys.Count - 1 Then Exit Sub
                oPositionKeys.RemoveAt(index)
                index += 1
                oPositionKeys.Insert(index, Key.Trim.ToLower)
                Me.CheckLayerPositions(oPositionKeys)

        End Select

    End Sub


    Public Sub ZoomToFundpunkt()

        If Me.OverlayFundpunkt Is Nothing Then Exit Sub

        ' The zoom is never lowered: a zoom of 8 becomes 13, while 15 stays 15.
        Dim Zoom As Int32 = CInt(Me.GMapControl.Zoom)

        If Zoom < 13 Then Zoom = 13

        ' Centres only when exactly one findspot marker exists. SuspendLayout and ResumeLayout
        ' group the position and zoom change.
        If Me.OverlayFundpunkt.Markers.Count = 1 Then
            Me.GMapControl.SuspendLayout()
            Me.GMapControl.Position = New PointLatLng(_Fundpunkt_Y, _Fundpunkt_X)
            If Me.GMapControl.Zoom <> Zoom Then Me.GMapControl.Zoom = Zoom
            Me.GMapControl.ResumeLayout()
        End If

        Me.SetMapPadding(False)
    End Sub

    Public Sub SetMapPadding(Optional ByVal Force As Boolean = False)

        ' Runs once unless forced. While the control is hidden it returns before setting the flag,
        ' so a later call tries again.
        If _IsSetMapPadding AndAlso Not Force Then Exit Sub
        If Not Me.Visible Then Exit Sub

        Dim oPadding As Padding = Me.Panel_Main.Padding
        ' Widening the right padding by one pixel and restoring it right away triggers a relayout
        ' of Panel_Main.
        Me.Panel_Main.Padding = New Padding(oPadding.Left, oPadding.Top, oPadding.Right + 1, oPadding.Bottom)
        Me.Panel_Main.Padding = oPadding
        _IsSetMapPadding = True


    End Sub

    Public Sub ClearOverlays()

        ' Walks backwards so that removing an item does not shift the indexes still to be visited.
        ' Every overlay except the findspot is removed, centers and selection overlays included.
        For i As Int32 = Me.GMapControl.Overlays.Count - 1 To 0 Step -1
            If Me.GMapControl.Overlays(i) Is OverlayFundpunkt Then Continue For
            Me.GMapControl.Overlays.Remove(Me.GMapControl.Overlays(i))
        Next
        ' Only the reference is dropped; the overlay itself was removed above, and
        ' OverlaySelection will make a new one.
        _OverlaySelection = Nothing

        Me.DotSpatialMapControl?.Layers?.Clear()

        ' Each layer wrapper is disposed before the dictionaries are cleared, so no wrapper is
        ' left reachable.
        For Each key As String In _Overlays.Keys
            _Overlays.Item(key)?.Dispose()
        Next

        _Overlays?.Clear()
        _LayerPositions?.Clear()

    End Sub

    Public Sub RemoveOverlay(ByVal LayerKey As String)

        ' The loop ends right after the first match, because changing the collection during For
        ' Each would break the enumeration.
        For Each oOverlay As GMapOverlay In Me.GMapControl.Overlays
            If oOverlay.Id.Trim.ToLower = LayerKey.Trim.ToLower Then
                Me.GMapControl.Overlays.Remove(oOverlay)
                Exit For
            End If
        Next

        ' The centers overlay is removed by reference, then the wrapper is disposed and the key
        ' unregistered.
        If _Overlays.ContainsKey(LayerKey.Trim.ToLower) Then
            Me.GMapControl.Overlays.Remove(_Overlays.Item(LayerKey.Trim.ToLower).OverlayCenter)
            _Overlays.Item(LayerKey.Trim.ToLower).Dispose()
            _Overlays.Remove(LayerKey.Trim.ToLower)
        End If
    End Sub

    Public Function CreateOverlay(ByVal LayerKey As String, ByVal FeatureType As FeatureType) As clsGMapOverlay

        ' A key that already exists returns the existing wrapper unchanged, and its FeatureType is
        ' not updated.
        If Not _Overlays.ContainsKey(LayerKey.Trim.ToLower) Then

            Dim oOverlay As clsGMapOverlay

            ' The DotSpatial control is given to the layer only when AllowNoBackgroundMap is set.
            If Me.AllowNoBackgroundMap Then
                oOverlay = New clsGMapOverlay(LayerKey, FeatureType, Me.DotSpatialMapControl)
            Else
                oOverlay = New clsGMapOverlay(LayerKey, FeatureType, Nothing)
            End If

            _Overlays.Add(LayerKey.Trim.ToLower, oOverlay)

            ' Main and centers overlays are appended at the end, after the findspot and selection
            ' overlays, until the next CheckLayerPositions.
            Me.GMapControl.Overlays.Add(oOverlay.Overlay)
            Me.GMapControl.Overlays.Add(oOverlay.OverlayCenter)

        End If
        Return _Overlays.Item(LayerKey.Trim.ToLower)
    End Function

    Private Function GetGeometryZoomExtent() As Extent

        Dim oResult As Extent = Nothing

        ' Fundpunkt
        Dim FundpunktExtent As Extent = Nothing
        ' (0, 0) again means no findspot; otherwise the point is a zero-size extent.
        If _Fundpunkt_X <> 0 OrElse _Fundpunkt_Y <> 0 Then
            FundpunktExtent = New Extent(_Fundpunkt_X, _Fundpunkt_Y, _Fundpunkt_X, _Fundpunkt_Y)
        End If

        ' Geometrien
        Dim GeometryExtent As Extent = Nothing
        Dim oOverlay As clsGMapOverlay
        Dim PointMinX As Double
        Dim PointMinY As Double
        Dim PointMaxX As Double
        Dim PointMaxY As Double
        Dim GeometryExpanded As Boolean = False

        For Each Key As String In _Overlays.Keys

            oOverlay = Me.Overlay(Key)
            If oOverlay.Extent Is Nothing Then Continue For

            PointMinX = oOverlay.Extent.MinX
            PointMinY = oOverlay.Extent.MinY
            PointMaxX = oOverlay.Extent.MaxX
            PointMaxY = oOverlay.Extent.MaxY

            ' Each overlay extent is clamped to the provider projection bounds. Example: MinX -200
            ' against a left bound of -180 becomes -180. GeometryExpanded is never reset, so one
            ' clamped layer affects the whole result.
            If Me.MapProvider.Projection.Bounds.Left > PointMinX Then
                PointMinX = Me.MapProvider.Projection.Bounds.Left
                GeometryExpanded = True
            End If
            If Me.MapProvider.Projection.Bounds.Right < PointMaxX Then
                PointMaxX = Me.MapProvider.Projection.Bounds.Right
                GeometryExpanded = True
            End If
            If Me.MapProvider.Projection.Bounds.Top < PointMaxY Then
                PointMaxY = Me.MapProvider.Projection.Bounds.Top
                GeometryExpanded = True
            End If
            If Me.MapProvider.Projection.Bounds.Bottom > PointMinY Then
                PointMinY = Me.MapProvider.Projection.Bounds.Bottom
                GeometryExpanded = True
            End If

            ' Builds the union of the clamped layer extents; it stays Nothing when no overlay has
            ' an Extent.
            If GeometryExtent Is Nothing Then
                GeometryExtent = New Extent(PointMinX, PointMinY, PointMaxX, PointMaxY)
            Else
                GeometryExtent.ExpandToInclude(New Extent(PointMinX, PointMinY, PointMaxX, PointMaxY))
            End If

        Next

        ' Zusammenfassen
        If Not FundpunktExtent Is Nothing Then
            ' Starts the findspot merge, which only widens the geometry extent when the findspot
            ' lies outside it.
            oResult = FundpunktExtent
        End If

        If Not oResult Is Nothing Then

            If Not GeometryExtent Is Nothing Then
                ' Rounding to 10 decimals keeps tiny floating-point differences from moving an
                ' edge.
                If Math.Round(oResult.MaxX, 10) > Math.Round(GeometryExtent.MaxX, 10) Then GeometryExtent.MaxX = oResult.MaxX
                If Math.Round(oResult.MaxY, 10) > Math.Round(GeometryExtent.MaxY, 10) Then GeometryExtent.MaxY = oResult.MaxY
                If Math.Round(oResult.MinX, 10) < Math.Round(GeometryExtent.MinX, 10) Then GeometryExtent.MinX = oResult.MinX
                If Math.Round(oResult.MinY, 10) < Math.Round(GeometryExtent.MinY, 10) Then GeometryExtent.MinY = oResult.MinY
            Else
                ' With no layer geometry, the findspot point alone becomes the result, with zero
                ' width and height.
                GeometryExtent = oResult
            End If

        End If

        If Not GeometryExtent Is Nothing Then
            ' The cRectExpand margin is added only to an extent with area that was not clamped. A
            ' point extent is left as is, and ZoomToRect handles it by zooming to the point.
            If GeometryExtent.Width <> 0 AndAlso GeometryExtent.Height <> 0 AndAlso Not GeometryExpanded Then
                GeometryExtent.ExpandBy(cRectExpand, cRectExpand)
            End If
        End If

        Return GeometryExtent

    End Function

    Public Overloads Sub Dispose()

        ' Clears the DotSpatial layers and disposes the layer wrappers before both map controls
        ' and then the base control are disposed.
        Me.DotSpatialMapControl.Layers.Clear()

        For Each key As String In _Overlays.Keys
            Me.Overlay(key)?.Dispose()
        Next

        ' Clearing here means the Disposed handler, raised by MyBase.Dispose, finds no wrappers
        ' left to dispose a second time.
        _Overlays?.Clear()
        _LayerPositions?.Clear()

        Me.GMapControl?.Dispose()
        Me.DotSpatialMapControl?.Dispose()
        MyBase.Dispose()

    End Sub

    Private Sub GMapViewer_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Covers disposal by the base Dispose path when the overload above is not used; it
        ' disposes the wrappers and empties both collections.
        For Each key As String In _Overlays.Keys
            Me.Overlay(key)?.Dispose()
        Next
        _Overlays?.Clear()
        _LayerPositions?.Clear()
    End Sub

    Public Sub ClearWMTSProvider()
        Me.GMapMaps.ClearWMTSProvider()
    End Sub

    Public Sub AddWMTSProvider(ByVal Connection As Object, ByVal XMLFilesFolderWMTS As String, ByVal XMLFilesFolderWMS As String, ByVal MapTilesFolder As String)
        ' The WMTS providers get the tile cache folder and AppType. WMS providers are loaded from
        ' their own XML folder in the same call.
        Me.GMapMaps.AddWMTSProvider(Connection, XMLFilesFolderWMTS, MapTilesFolder, Me.AppType)
        Me.GMapMaps.AddWMSProvider(Connection, XMLFilesFolderWMS)
    End Sub

    Public Sub ClearWMSServices()
        Me.WMSServices.ClearWMSServices()
    End Sub

    Public Sub AddWMSServices(ByVal Connection As Object, ByVal XMLFilesFolder As String)
        ' Services added here are registered with the WMTSOverlay layer type.
        Me.WMSServices.AddWMSServices(Connection, XMLFilesFolder, clsWMSService.eLayerType.WMTSOverlay)
    End Sub

    Private Sub ExpandExtent(ByRef Extent As Extent, ByVal Geometry As NetTopologySuite.Geometries.Geometry)
        ' Grows Extent in place to cover the geometry's envelope; it never shrinks it.
        If Geometry.Envelope.EnvelopeInternal.MinX < Extent.MinX Then Extent.MinX = Geometry.Envelope.EnvelopeInternal.MinX
        If Geometry.Envelope.EnvelopeInternal.MinY < Extent.MinY Then Extent.MinY = Geometry.Envelope.EnvelopeInternal.MinY
        If Geometry.Envelope.EnvelopeInternal.MaxX > Extent.MaxX Then Extent.MaxX = Geometry.Envelope.EnvelopeInternal.MaxX
        If Geometry.Envelope.EnvelopeInternal.MaxY > Extent.MaxY Then Extent.MaxY = Geometry.Envelope.EnvelopeInternal.MaxY
    End Sub


    Public Sub ZoomToProviderExtent()
        Dim oExtent As Extent = Nothing

        If GMapControl.MapProvider.Area.HasValue Then
            ' The provider Area is used when present: left longitude and bottom latitude as
            ' minimum, right longitude and top latitude as maximum.
            oExtent = New Extent(
                GMapControl.MapProvider.Area.Value.LocationTopLeft.Lng,
                GMapControl.MapProvider.Area.Value.LocationRightBottom.Lat,
                GMapControl.MapProvider.Area.Value.LocationRightBottom.Lng,
                GMapControl.MapProvider.Area.Value.LocationTopLeft.Lat)
        End If

        If oExtent Is Nothing Then
            oExtent = New Extent(
                GMapControl.MapProvider.Projection.Bounds.LocationTopLeft.Lng,
                GMapControl.MapProvider.Projection.Bounds.LocationRightBottom.Lat,
                GMapControl.MapProvider.Projection.Bounds.LocationRightBottom.Lng,
                GMapControl.MapProvider.Projection.Bounds.LocationTopLeft.Lat)
        End If

        If Not oExtent Is Nothing Then
            ' Up to ten tries. After each failed ZoomToRect, every side moves inward by 0.1, for
            ' example -180..180 to -179.9..179.9. If the viewer is not loaded, all ten fail.
            For i As Int32 = 1 To 10
                If Me.ZoomToRect(oExtent) Then Exit Sub
                oExtent.ExpandBy(-0.1)
            Next
        End If
    End Sub

    Public Sub ZoomToGeometries()
        ' Does nothing when there are neither layer extents nor a findspot.
        Dim oExtent As Extent = Me.GetGeometryZoomExtent()
        If oExtent Is Nothing Then Exit Sub
        Me.ZoomToRect(oExtent)
    End Sub

    Public Sub ZoomToLayer(ByVal LayerKey As String)
        If Not Me.ExistsOverlay(LayerKey) Then Exit Sub
        ' Layers without an Extent are ignored.
        Dim oExtent As Extent = Me.Overlay(LayerKey).Extent
        If oExtent Is Nothing Then Exit Sub
        Me.ZoomToRect(oExtent)
    End Sub

    Public Function ZoomToRect(ByVal Extent As Extent) As Boolean

        ' Returns False until the viewer is loaded, so callers such as ZoomToProviderExtent can
        ' retry.
        If Not _IsLoaded Then Return False

        ' An extent with zero width or height counts as a point and zooms to its max corner.
        If Extent.Width = 0 OrElse Extent.Height = 0 Then
            Me.ZoomToPoint(Extent.MaxX, Extent.MaxY)
            Return True
        End If

        ' RectLatLng takes the top latitude, left longitude, width and height. Example:
        ' Extent(8,47,9,48) gives RectLatLng(48, 8, 1, 1).
        Dim oRectLatLng As New RectLatLng(Extent.MaxY, Extent.MinX, Extent.MaxX - Extent.MinX, Extent.MaxY - Extent.MinY)
        ' The fit is applied twice, and a False from either call returns before the DotSpatial
        ' view is changed.
        If Not Me.GMapControl.SetZoomToFitRect(oRectLatLng) Then Return False
        If Not Me.GMapControl.SetZoomToFitRect(oRectLatLng) Then Return False
        Me.GMapControl.Invalidate()

        ' The DotSpatial control gets the same extent, so both controls show the same area before
        ' the padding nudge.
        Me.DotSpatialMapControl.ViewExtents = Extent
        Me.DotSpatialMapControl.Invalidate()

        Me.SetMapPadding()

        Return True

    End Function

End Class
