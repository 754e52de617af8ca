' Handles mouse clicks and file drops on the map, and adds, removes, clips and vertex-edits
' features of the control's feature layers. Clicks are dispatched by the current MapModus. Draw,
' measure and cut modes collect screen points in _MapUserPoints. EditFeature mode inserts or
' deletes vertices of the feature chosen by StartEditFeature, which stores the feature set,
' feature index and on-screen vertex handles (_MapEditPoints) that the click handler later reads.
' Every vertex edit writes a new geometry back, saves the feature set, rebuilds the handles with
' SetUserEditPoints and redraws. AddFeature, RemoveFeature and ClipFeature change a feature set
' and then optionally repaint the map and reload the data table when it shows the same layer.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.DotSpatial
Imports NORNERIO.Standard.DotSpatial.Plugins
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Graphic.CoordinateSystem
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.TourExplorer
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.NTSExtension
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports DotSpatial.Tools
Imports GMap.NET.WindowsForms
Imports NetTopologySuite.Geometries

Imports System.Windows.Forms

Partial Public Class Map_Control
    Inherits System.Windows.Forms.UserControl

#Region "Private membervariables (10)"

#End Region 'Private membervariables (10)

#Region "Events (with code) (5)"

	#Region "Mouse Events (2)"

	''' <summary>
	''' Right click undoes: in draw, measure and cut modes it drops the last collected point, and in
	''' EditFeature mode it deletes the vertex whose handle is active (_MapEditPointIndex above -1).
	''' Left click adds a point, inserts a vertex on an edge within 3 pixels of the cursor, or in
	''' DrawPoint mode adds a point feature to the digitization layer.
	''' </summary>
	Private Sub Map_MouseClick(
         ByVal sender As Object,
         ByVal e As System.Windows.Forms.MouseEventArgs) _
     Handles Map.MouseClick
		Select Case e.Button
			Case MouseButtons.Right
				Select Case Me.MapModus
					Case eMapModus.DrawLine, eMapModus.MeasureLine, eMapModus.CutSelectedFeatures
						' The count guard keeps repeated right clicks on an empty list from
						' throwing. Invalidate then repaints the drawing without the removed
						' point.
						If _MapUserPoints.Count > 0 Then
							_MapUserPoints.RemoveAt(_MapUserPoints.Count - 1)
						End If
						Map.Invalidate()
					Case eMapModus.DrawPolygon, eMapModus.MeasurePolygon
						If _MapUserPoints.Count > 0 Then
							_MapUserPoints.RemoveAt(_MapUserPoints.Count - 1)
						End If
						Map.Invalidate()
					Case eMapModus.EditFeature
                        ' -1 means no vertex handle is active, so a right click without one
                        ' changes nothing.
                        If _MapEditPointIndex > -1 Then
                            Select Case Me._MapEditPoints(_MapEditPointIndex).Feature_Type
                                Case FeatureType.Polygon
                                    ' The vertex is removed from a copy of the coordinate list at
                                    ' its Point_Index, the real coordinate index recorded by
                                    ' SetUserEditPoints. CheckCoordinatesForPolygon runs on that
                                    ' list before CreatePolygon builds the new geometry from it.
                                    Dim MapFeature As Feature = _MapEditFeatureSet.Features(_MapEditFeatureIndex)
                                    Dim NewCoordinates As New List(Of Coordinate)
                                    NewCoordinates = MapFeature.Geometry.Coordinates.ToList()
                                    NewCoordinates.RemoveAt(Me._MapEditPoints(_MapEditPointIndex).Point_Index)
                                    Me.Functions.CheckCoordinatesForPolygon(NewCoordinates)
                                    ' The handle index is reset because removing a coordinate
                                    ' shifts every later index, so the old value would point at a
                                    ' different vertex.
                                    _MapEditPointIndex = -1
                                    _MapEditFeatureSet.Features(_MapEditFeatureIndex).Geometry = Me.Factory.CreatePolygon(NewCoordinates.ToArray())
                                    ' UpdateEnvelope refreshes the feature's own bounds for the
                                    ' changed shape. The calls that follow save the set and
                                    ' refresh its FIDs, extent and cached vertex data, so drawing
                                    ' and hit tests use the new geometry.
                                    _MapEditFeatureSet.Features(_MapEditFeatureIndex).UpdateEnvelope()
                                    _MapEditFeatureSet.Save()
                                    _MapEditFeatureSet.AddFid()
                                    _MapEditFeatureSet.UpdateExtent()
                                    _MapEditFeatureSet.InitializeVertices()
                                    _MapEditFeatureSet.InvalidateEnvelope()
                                    _MapEditFeatureSet.InvalidateVertices()
                                    ' Handles are rebuilt from the updated feature so their pixel
                                    ' positions and Point_Index values match the new coordinate
                                    ' list.
                                    Me.SetUserEditPoints(_MapEditFeatureSet.Features(_MapEditFeatureIndex))
                                    Me.RefreshMap(Nothing)

                                Case FeatureType.Line
                                    Dim MapFeature As Feature = _MapEditFeatureSet.Features(_MapEditFeatureIndex)
                                    Dim NewCoordinates As New List(Of Coordinate)
                                    NewCoordinates = MapFeature.Geometry.Coordinates.ToList()
                                    ' A line keeps at least two vertices. With 3 coordinates,
                                    ' deleting one leaves a valid 2-point line; with 2 coordinates
                                    ' the click is ignored.
                                    If NewCoordinates.Count < 3 Then Exit Sub
                                    NewCoordinates.RemoveAt(Me._MapEditPoints(_MapEditPointIndex).Point_Index)
                                    _MapEditPointIndex = -1
                                    _MapEditFeatureSet.Features(_MapEditFeatureIndex).Geometry = Me.Factory.CreateLineString(NewCoordinates.ToArray())
                                    _MapEditFeatureSet.Save()
                                    _MapEditFeatureSet.AddFid()
                                    _MapEditFeatureSet.UpdateExtent()
                                    _MapEditFeatureSet.InitializeVertices()
                                    _MapEditFeatureSet.InvalidateEnvelope()
                                    _MapEditFeatureSet.InvalidateVertices()
                                    Me.SetUserEditPoints(_MapEditFeatureSet.Features(_MapEditFeatureIndex))
                                    Me.RefreshMap(Nothing)
                            End Select
                        End If
                End Select
            Case MouseButtons.Left
                Select Case Me.MapModus
                    Case eMapModus.DrawLine, eMapModus.MeasureLine, eMapModus.CutSelectedFeatures
                        If e.Button = MouseButtons.Left Then
                            ' Points are stored as screen pixels (e.Location), not map
                            ' coordinates.
                            _MapUserPoints.Add(e.Location)
                        Else
                            _MapUserPoints.RemoveAt(_MapUserPoints.Count - 1)
                            Map.Invalidate()
                        End If
                    Case eMapModus.DrawPolygon, eMapModus.MeasurePolygon
                        If e.Button = MouseButtons.Left Then
                            _MapUserPoints.Add(e.Location)
                        Else
                            _MapUserPoints.RemoveAt(_MapUserPoints.Count - 1)
                            Map.Invalidate()
                        End If
                    Case eMapModus.EditFeature
                        ' While a vertex handle is active, left clicks insert nothing.
                        If _MapEditPointIndex > -1 Then Exit Sub
                        Dim CloseGeometry As New List(Of Coordinate)
                        Dim CloseLine As LineString
                        ' The cursor is converted to map units for the nearest-point search. The
                        ' 3-pixel tolerance is then checked in screen space after converting the
                        ' found point back, so the tolerance stays the same at every zoom level.
                        Dim CursorProjPoint As Coordinate = Me.Map.PixelToProj(e.Location)
                        Dim ClosestCoordinate As Coordinate
                        Dim CursorCoordinate As System.Drawing.Point = e.Location
                        Dim ClosestCoordinatePixel As System.Drawing.Point
                        Dim MapFeature As Feature = _MapEditFeatureSet.Features(_MapEditFeatureIndex)
                        Select Case MapFeature.FeatureType
                            Case FeatureType.Polygon
                                ' Each consecutive coordinate pair forms one edge, and the loop
                                ' ends at Count - 2 so Index + 1 stays in range. A closed ring of
                                ' 5 coordinates (4 corners plus the repeated first one) tests
                                ' edges 0-1 through 3-4. The first edge within tolerance wins, and
                                ' Exit For ends the search.
                                For Index As Integer = 0 To MapFeature.Geometry.Coordinates.Count - 2
                                    CloseGeometry.Clear()
                                    CloseGeometry.Add(MapFeature.Geometry.Coordinates(Index))
                                    CloseGeometry.Add(MapFeature.Geometry.Coordinates(Index + 1))
                                    CloseLine = Me.Factory.CreateLineString(CloseGeometry.ToArray())
                                    ClosestCoordinate = CloseLine.ClosestPoint(CursorProjPoint)
                                    ClosestCoordinatePixel = Me.Map.ProjToPixel(ClosestCoordinate)
                                    ' Example: a cursor at (100, 50) and a nearest edge point at
                                    ' (102, 53) passes both 3-pixel checks, while (100, 54) fails
                                    ' on Y.
                                    If Math.Abs(CursorCoordinate.X - ClosestCoordinatePixel.X) <= 3 Then
                                        If Math.Abs(CursorCoordinate.Y - ClosestCoordinatePixel.Y) <= 3 Then
                                            Dim NewCoordinates As New List(Of Coordinate)
                                            NewCoordinates = MapFeature.Geometry.Coordinates.ToList()
                                            ' Inserting at Index + 1 places the new vertex between
                                            ' the edge's two endpoints, which keeps the ring
                                            ' order.
                                            NewCoordinates.Insert(Index + 1, ClosestCoordinate)
                                            Me.Functions.CheckCoordinatesForPolygon(NewCoordinates)
                                            _MapEditPointIndex = -1
                                            _MapEditFeatureSet.Features(_MapEditFeatureIndex).Geometry = Me.Factory.CreatePolygon(NewCoordinates.ToArray())
                                            _MapEditFeatureSet.Save()
                                            _MapEditFeatureSet.AddFid()
                                            _MapEditFeatureSet.UpdateExtent()
                                            _MapEditFeatureSet.InitializeVertices()
                                            _MapEditFeatureSet.InvalidateEnvelope()
                                            _MapEditFeatureSet.InvalidateVertices()
                                            Me.SetUserEditPoints(_MapEditFeatureSet.Features(_MapEditFeatureIndex))
                                            Me.RefreshMap(Nothing)
                                            Exit For
                                        End If
                                    End If
                                Next
                            Case FeatureType.Line
                                ' Same edge search for lines. A line does not repeat its first
                                ' coordinate, so a 3-point line tests edges 0-1 and 1-2.
                                For Index As Integer = 0 To MapFeature.Geometry.Coordinates.Length - 2
                                    CloseGeometry.Clear()
                                    CloseGeometry.Add(MapFeature.Geometry.Coordinates(Index))
                                    CloseGeometry.Add(MapFeature.Geometry.Coordinates(Index + 1))
                                    CloseLine = Me.Factory.CreateLineString(CloseGeometry.ToArray())
                                    ClosestCoordinate = CloseLine.ClosestPoint(CursorProjPoint)
                                    ClosestCoordinatePixel = Me.Map.ProjToPixel(ClosestCoordinate)
                                    If Math.Abs(CursorCoordinate.X - ClosestCoordinatePixel.X) <= 3 Then
                                        If Math.Abs(CursorCoordinate.Y - ClosestCoordinatePixel.Y) <= 3 Then
                                            Dim NewCoordinates As New List(Of Coordinate)
                                            NewCoordinates = MapFeature.Geometry.Coordinates.ToList()
                                            NewCoordinates.Insert(Index + 1, ClosestCoordinate)
                                            _MapEditPointIndex = -1
                                            _MapEditFeatureSet.Features(_MapEditFeatureIndex).Geometry = Me.Factory.CreateLineString(NewCoordinates.ToArray())
                                            _MapEditFeatureSet.Save()
                                            _MapEditFeatureSet.AddFid()
                                            _MapEditFeatureSet.UpdateExtent()
                                            _MapEditFeatureSet.InitializeVertices()
                                            _MapEditFeatureSet.InvalidateEnvelope()
                                            _MapEditFeatureSet.InvalidateVertices()
                                            Me.SetUserEditPoints(_MapEditFeatureSet.Features(_MapEditFeatureIndex))
                                            Me.RefreshMap(Nothing)
                                            Exit For
                                        End If
                                    End If
                                Next
                        End Select

                    Case eMapModus.DrawPoint
                        ' The clicked pixel becomes a point in map coordinates on the layer set by
                        ' StartDigitization. AddFeature returns -1 and changes nothing if that key
                        ' is empty or does not name a feature layer.
                        Me.AddFeature(_DigitizationLayerKey, Me.Factory.CreatePoint(Me.Map.PixelToProj(e.Location)))

                End Select

        End Select
    End Sub

	#End Region 'Mouse Events

	#Region "DragNDrop Events (2)"

	''' <summary>
	''' Only dropped files with a listed extension are collected. They are passed together to
	''' AddLayer_Files, and the map is redrawn once. Other files are skipped; if none match, nothing
	''' is loaded. Matching ignores case because of Trim and ToLower.
	''' </summary>
	Private Sub Map_DragDrop(
		ByVal sender As System.Object,
		ByVal e As System.Windows.Forms.DragEventArgs) _
	Handles Me.DragDrop
		Dim FileNames() As String
		Dim AddLayerstrings As New List(Of String)
		If e.Data.GetDataPresent(DataFormats.FileDrop) Then
			FileNames = DirectCast(e.Data.GetData(System.Windows.Forms.DataFormats.FileDrop), String())
			For Each FileName As String In FileNames
				Select Case IO.Path.GetExtension(FileName).Trim.ToLower
					Case ".shp", ".jpg", ".tif", ".png", ".gif", ".mws", ".pmf", ".mwsx", ".dslx"
						AddLayerstrings.Add(FileName)
				End Select
			Next
			If AddLayerstrings.Count > 0 Then
                Me.AddLayer_Files(AddLayerstrings, False)
                Me.RefreshMap(Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' One matching file is enough to show the copy cursor. This extension list must stay the same
    ''' as the one in Map_DragDrop, or drops would be accepted and then ignored, or refused. Data
    ''' that is not a file drop leaves Effect unchanged, and exceptions while reading the drag data
    ''' are swallowed.
    ''' </summary>
    Private Sub Map_DragEnter(
        ByVal sender As System.Object,
        ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles Me.DragEnter
        Dim FileNames() As String
        Dim AllowDrop As Boolean = False
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                FileNames = DirectCast(e.Data.GetData(System.Windows.Forms.DataFormats.FileDrop), String())
                For Each FileName As String In FileNames
                    Select Case IO.Path.GetExtension(FileName).Trim.ToLower
                        Case ".shp", ".jpg", ".tif", ".png", ".gif", ".mws", ".pmf", ".mwsx", ".dslx"
                            AllowDrop = True
                            Exit For
                    End Select
                Next
                If AllowDrop Then
                    e.Effect = DragDropEffects.Copy
                Else
                    e.Effect = DragDropEffects.None
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region 'DragNDrop Events

#Region "User Events (1)"

    Private Sub Map_Control_Disposed _
        ( _
         ByVal sender As System.Object, _
         ByVal e As System.EventArgs _
        ) Handles Me.Disposed
        ' Layers are cleared as part of disposing the control.
        Me.ClearLayers()
    End Sub

#End Region 'User Events

#End Region 'Events

#Region "Properties (1)"

#End Region 'Properties

#Region "Public Methoden (4)"

    ''' <summary>
    ''' Fills the identify list with the given feature indices of a feature layer and opens the
    ''' identify pane. The list is cleared first, so an unknown or non-feature key leaves it empty
    ''' and the panes unchanged.
    ''' </summary>
    Public Sub ShowIdentify(ByVal LayerKey As String, ByVal oIndices As List(Of Int32))
        Me.Map_Identify.Clear()
        If Me.LayerExists(LayerKey) = False Then Exit Sub
        If Me.LayerIsFeatureLayer(LayerKey) = False Then Exit Sub
		If LayerKey.Trim = "" Then
			Me.Map_Identify.Clear()
			Exit Sub
		End If
		If Me.LayerExists(LayerKey) = False Then
			Me.Map_Identify.Clear()
			Exit Sub
		End If
		If Me.LayerIsFeatureLayer(LayerKey) = False Then
			Me.Map_Identify.Clear()
			Exit Sub
		End If

        Dim i As Integer
		' With no indices the feature layer is not assigned, but RefreshList still runs and shows
		' the cleared list.
		If oIndices.Count > 0 Then
            'must be feature layer
            Me.Map_Identify.FeatureLayer = GetFeatureLayerByKey(LayerKey)
            For Each i In oIndices
                Me.Map_Identify.AddFeature(i)
            Next
        End If
        Me.Map_Identify.RefreshList()

        ' The legend's lower pane and the identify pane are opened. Panel1Collapsed follows
        ' Map_Measure.Visible, so a measurement already on screen stays visible above the identify
        ' list.
        Me.SplitterLegende.Panel2Collapsed = False
        With Me.SplitterIdentify
            .Panel1Collapsed = Not Me.Map_Measure.Visible
            .Panel2Collapsed = False
            .Visible = True
        End With

    End Sub

    ''' <summary>
    ''' Uses GetIndices to find the layer's features inside IdentifyExtent, then delegates to the
    ''' index-list overload, which does the display.
    ''' </summary>
    Public Sub ShowIdentify(ByVal LayerKey As String, ByVal IdentifyExtent As Extent)
        Me.Map_Identify.Clear()

		If Me.LayerExists(LayerKey) = False Then Exit Sub
		If Me.LayerIsFeatureLayer(LayerKey) = False Then Exit Sub

		If LayerKey.Trim = "" Then
			Me.Map_Identify.Clear()
		ElseIf Me.LayerExists(LayerKey) = False Then
			Me.Map_Identify.Clear()
		ElseIf Me.LayerIsFeatureLayer(LayerKey) = False Then
			Me.Map_Identify.Clear()
		Else
			Dim oIndices As List(Of Int32) = GetIndices(LayerKey, IdentifyExtent)
            Me.ShowIdentify(LayerKey, oIndices)
		End If
	End Sub

    ''' <summary>
    ''' Enters vertex editing for the single selected feature of a layer; with no key it uses the
    ''' map's selected layer. It returns False without changing mode when there is no such layer,
    ''' the layer is not a feature layer, or the selection count is not exactly one.
    ''' </summary>
    Public Function StartEditFeature(Optional ByVal LayerKey As String = "") As Boolean
		If LayerKey.Trim = "" Then
			If Me.Map.Layers.SelectedLayer Is Nothing Then
				Return False
			Else
				LayerKey = Me.Map.Layers.SelectedLayer.Key
			End If
		End If
		If Me.LayerExists(LayerKey) = False Then Return False
		If Me.LayerIsFeatureLayer(LayerKey) = False Then Return False

        Dim oFeatureLayer As FeatureLayer = Me.GetFeatureLayerByKey(LayerKey)
        If oFeatureLayer.Selection.Count <> 1 Then Return False
        _MapEditPointIndex = -1
        _MapEditFeatureSet = oFeatureLayer.FeatureSet
        ' The selected feature's Fid is stored as the index the click handler uses with
        ' _MapEditFeatureSet.Features(...).
        _MapEditFeatureIndex = oFeatureLayer.Selection.ToFeatureList(0).Fid
        SetUserEditPoints(oFeatureLayer.Selection.ToFeatureList(0))
        Me.SetMapModus(eMapModus.EditFeature)

        Return True
    End Function

    ''' <summary>
    ''' Builds the on-screen vertex handles for oFeature: one per coordinate inside the current view
    ''' extent. Each handle holds its pixel position, its coordinate index and the pixel positions
    ''' of its neighbouring vertices.
    ''' </summary>
    Private Sub SetUserEditPoints(oFeature As Feature)
        Dim PointOffset As Integer = 1
        _MapEditPoints.Clear()
        ' The offset comes from the feature set being edited, so _MapEditFeatureSet must be set
        ' before this runs, as StartEditFeature does.
        Select Case _MapEditFeatureSet.FeatureType
            Case DotSpatial.Data.FeatureType.Polygon
                PointOffset = 2
            Case DotSpatial.Data.FeatureType.Line
                PointOffset = 1
        End Select

        ' The upper bound is Length - PointOffset. A 4-coordinate line gives indexes 0..3. A
        ' closed 5-coordinate ring also gives 0..3, which leaves out the repeated closing point.
        ' Other feature types keep offset 1.
        For i As Integer = 0 To oFeature.Geometry.Coordinates.Length - PointOffset
            ' Vertices outside the view get no handle, so a handle's position in the list can
            ' differ from its coordinate index. Point_Index keeps the real index used for
            ' deletion.
            If Me.Map.ViewExtents.Contains(oFeature.Geometry.Coordinates(i)) Then
                Dim NewPoint As System.Drawing.Point = Map.ProjToPixel(oFeature.Geometry.Coordinates(i))
                Dim NewMapEditPoint As New udtMapEditPoint
                NewMapEditPoint.Feature_Type = oFeature.FeatureType
                NewMapEditPoint.Coordinate = oFeature.Geometry.Coordinates(i)
                NewMapEditPoint.Point = NewPoint
                NewMapEditPoint.Point_Index = i
                NewMapEditPoint.Point_Prev = Nothing
                NewMapEditPoint.Point_Next = Nothing
                Select Case oFeature.FeatureType
                    Case DotSpatial.Data.FeatureType.Polygon
                        ' Polygon neighbours wrap around. Vertex 0's previous vertex is at Length
                        ' - 2, the last real corner, and the last corner's next vertex is
                        ' coordinate 0. With 5 coordinates, i = 3 gets coordinate 0 as its next.
                        If i > 0 Then
                            NewMapEditPoint.Point_Prev = Map.ProjToPixel(oFeature.Geometry.Coordinates(i - 1))
                        Else
                            NewMapEditPoint.Point_Prev = Map.ProjToPixel(oFeature.Geometry.Coordinates(oFeature.Geometry.Coordinates.Length - 2))
                        End If
                        If i < oFeature.Geometry.Coordinates.Count - 2 Then
                            NewMapEditPoint.Point_Next = Map.ProjToPixel(oFeature.Geometry.Coordinates(i + 1))
                        Else
                            NewMapEditPoint.Point_Next = Map.ProjToPixel(oFeature.Geometry.Coordinates(0))
                        End If
                    Case DotSpatial.Data.FeatureType.Line
                        ' Line endpoints have no neighbour on their open side, so Point_Prev or
                        ' Point_Next stays Nothing.
                        If i > 0 Then
                            NewMapEditPoint.Point_Prev = Map.ProjToPixel(oFeature.Geometry.Coordinates(i - 1))
                        End If
                        If i < oFeature.Geometry.Coordinates.Count - 1 Then
                            NewMapEditPoint.Point_Next = Map.ProjToPixel(oFeature.Geometry.Coordinates(i + 1))
                        End If
                End Select
                _MapEditPoints.Add(NewMapEditPoint)
            End If
        Next
    End Sub

	''' <summary>
	''' Startet die Digitization für das Layer
	''' </summary>
	Public Function StartDigitization(Optional ByVal LayerKey As String = "") As Boolean
        ' The key is cleared first so a failed start leaves no earlier layer for DrawPoint clicks
        ' to write to. The mode is chosen from the layer's geometry type: point and multipoint
        ' layers both use DrawPoint, and other types return False without changing mode.
        _DigitizationLayerKey = ""
		If LayerKey.Trim = "" Then
			If Me.Map.Layers.SelectedLayer Is Nothing Then
				Return False
			Else
				LayerKey = Me.Map.Layers.SelectedLayer.Key
			End If
		End If
		If Me.LayerExists(LayerKey) = False Then Return False
		If Me.LayerIsFeatureLayer(LayerKey) = False Then Return False

        _DigitizationLayerKey = LayerKey
		Dim oFeatureLayer As FeatureLayer = Me.GetFeatureLayerByKey(LayerKey)
		Select Case oFeatureLayer.FeatureSet.FeatureType
            Case FeatureType.Point, FeatureType.MultiPoint
                Me.MapModus = eMapModus.DrawPoint
                Return True

            Case FeatureType.Line
				Me.MapModus = eMapModus.DrawLine
                Return True

            Case FeatureType.Polygon
				Me.MapModus = eMapModus.DrawPolygon
                Return True

            Case Else
                Me.Map.Invalidate()
                Return False
        End Select
	End Function

	''' <summary>
	''' Removes the shape at Index from a feature layer, refreshes the set's vertices and extent,
	''' and saves it. It then optionally repaints the map and reloads the data table when the table
	''' shows the same layer; keys are compared trimmed and ignoring case. Index must be a valid
	''' feature index. False is returned for an empty, unknown or non-feature key.
	''' </summary>
	Public Function RemoveFeature(
		ByVal LayerKey As String,
		ByVal Index As Integer,
		Optional ByVal RefreshMap As Boolean = True,
		Optional ByVal RefreshTable As Boolean = True) As Boolean
		If LayerKey.Trim = "" Then
			Return False
		End If
		If Me.LayerExists(LayerKey) = False Then Return False
		If Me.LayerIsFeatureLayer(LayerKey) = False Then Return False
		Dim oFeatureLayer As FeatureLayer = Me.GetFeatureLayerByKey(LayerKey)
		Dim oFeatureSet = oFeatureLayer.FeatureSet
		oFeatureSet.RemoveShapeAt(Index)
		oFeatureSet.InvalidateVertices()
		oFeatureSet.UpdateExtent()
		oFeatureSet.Save()
		oFeatureSet = Nothing
		If RefreshMap = True Then
			Me.Map.Refresh()
		End If
		If RefreshTable = True Then
			If Me.Map_DataTable.FeatureLayer Is Nothing = False Then
				If Me.Map_DataTable.FeatureLayer.Key.Trim.ToLower = LayerKey.Trim.ToLower Then
					Me.ShowDataTable(LayerKey)
				End If
			End If
		End If
		Return True
	End Function

	''' <summary>
	''' Splits a polygon feature with a line. ClipMultiPartPolyWithLine writes the pieces into the
	''' local feature set, the original feature is removed, and each piece is added back with the
	''' original attribute values. Any other geometry combination returns False. New indexes are
	''' appended to NewFeatureIndexes only when the caller passes a list.
	''' </summary>
	Public Function ClipFeature(
		ByVal LayerKey As String,
		ByVal Index As Integer,
		ByVal ClipGeometry As Geometry,
		Optional ByVal RefreshMap As Boolean = True,
		Optional ByVal RefreshTable As Boolean = True,
		Optional ByRef NewFeatureIndexes As List(Of Integer) = Nothing) _
		As Boolean
		Dim oFeatureSet As New FeatureSet
		If LayerKey.Trim = "" Then
			Return False
		ElseIf Me.LayerExists(LayerKey) = False Then
			Return False
		ElseIf Me.LayerIsFeatureLayer(LayerKey) = False Then
			Return False
		End If
		Dim oCopyFeature As IFeature = Me.GetFeatureLayerByKey(LayerKey).FeatureSet.Features(Index).Copy
        If oCopyFeature Is Nothing = True Then Return False
        ' The attribute values are read from the copy before the original is removed, so every
        ' piece can be given them.
        Dim oDataRow = oCopyFeature.DataRow.ItemArray

        If ClipGeometry Is Nothing = True Then Return False
        Dim oClipFeature As IFeature = New Feature(ClipGeometry)

        Select Case oCopyFeature.Geometry.OgcGeometryType
            Case OgcGeometryType.Polygon
                Select Case ClipGeometry.OgcGeometryType
                    Case OgcGeometryType.LineString
                        If ClipPolygonWithLine.ClipMultiPartPolyWithLine(oCopyFeature, oClipFeature, oFeatureSet, False) = False Then Return False
                        ' Removal and the adds pass False for both refresh flags, so the map and
                        ' table refresh once at the end rather than once per piece.
                        If Me.RemoveFeature(LayerKey, Index, False, False) = False Then Return False
                        For Each oClippedFeature As Feature In oFeatureSet.Features
                            ' AddFeature saves after each piece by default and returns -1 on
                            ' failure, and that value is appended to the list like any other
                            ' index.
                            Dim NewIndex As Integer = Me.AddFeature(LayerKey, oClippedFeature.Geometry, oDataRow, False, False)
                            If NewFeatureIndexes Is Nothing = False Then NewFeatureIndexes.Add(NewIndex)
                        Next
                    Case Else
                        Return False
                End Select

            Case OgcGeometryType.LineString
                Return False
            Case Else
                Return False
        End Select
        If RefreshMap = True Then
            Me.Map.Refresh()
        End If
        If RefreshTable = True Then
            If Me.Map_DataTable.FeatureLayer Is Nothing = False Then
                If Me.Map_DataTable.FeatureLayer.Key.Trim.ToLower = LayerKey.Trim.ToLower Then
                    Me.ShowDataTable(LayerKey)
                End If
            End If
        End If
        Return True
    End Function

	''' <summary>
	''' Adds oGeometry to a feature layer and optionally fills its attribute row from ItemArray,
	''' which must match the attribute table's column layout. It returns the feature's index in the
	''' feature set, or -1 for an empty, unknown or non-feature key. EditMode is on only while the
	''' feature is added and saved.
	''' </summary>
	Public Function AddFeature(
		ByVal LayerKey As String,
		ByVal oGeometry As Geometry,
		Optional ByVal ItemArray() As Object = Nothing,
		Optional ByVal IsRefreshMap As Boolean = True,
        Optional ByVal IsRefreshTable As Boolean = True,
        Optional ByVal IsSaveFeatureSet As Boolean = True) As Integer
        Dim oIFeature As IFeature
        Dim NewIndex As Integer = -1
		If LayerKey.Trim = "" Then
			Return -1
		ElseIf Me.LayerExists(LayerKey) = False Then
			Return -1
		ElseIf Me.LayerIsFeatureLayer(LayerKey) = False Then
			Return -1
		End If
		Me.GetFeatureLayerByKey(LayerKey).EditMode = True
		Dim oFeatureSet As IFeatureSet = Me.GetFeatureLayerByKey(LayerKey).FeatureSet
		oIFeature = oFeatureSet.AddFeature(oGeometry)
		If ItemArray Is Nothing = False Then
			oIFeature.DataRow.ItemArray = ItemArray
		End If
		oFeatureSet.InvalidateVertices()
		oFeatureSet.UpdateExtent()
        If IsSaveFeatureSet = True Then
            oFeatureSet.Save()
        End If
		oFeatureSet = Nothing
        ' The index is found by searching for the returned feature object after the save; IndexOf
        ' gives -1 if that object is no longer in the list.
        NewIndex = Me.GetFeatureLayerByKey(LayerKey).FeatureSet.Features.IndexOf(oIFeature)
        Me.GetFeatureLayerByKey(LayerKey).EditMode = False
        If IsRefreshMap = True Then
            Me.RefreshMap(Nothing)
        End If
		' The empty Then branch skips the table when IsRefreshTable is False. Otherwise the table
		' is reloaded only if it shows this layer.
		If Not (IsRefreshTable) Then
		ElseIf Me.Map_DataTable.FeatureLayer Is Nothing = False Then
			If Me.Map_DataTable.FeatureLayer.Key.Trim.ToLower = LayerKey.Trim.ToLower Then
				Me.ShowDataTable(LayerKey)
			End If
        End If
        Return NewIndex
    End Function

#End Region 'Public Methoden

#Region "Private Methoden (3)"

    ''' <summary>
    ''' Passes the geometry to the measure control, together with whether the projection is metric,
    ''' then opens the panes that show it.
    ''' </summary>
    Private Sub ShowMeasure(ByVal oGeometry As Geometry)
        Me.Map_Measure.SetMeasureGeometry(oGeometry, Me.ProjectionIsMetrisch)
        Me.Map_Measure.Visible = True
        ' The measure panel is the upper half of the legend's lower split, which starts collapsed.
        Me.SplitterLegende.Panel2Collapsed = False
        Me.SplitterIdentify.Panel1Collapsed = False
        Me.SplitterIdentify.Visible = True
    End Sub

    ''' <summary>
    ''' Returns a blank bitmap the size of the map control, georeferenced to Extent with the given
    ''' PROJ4 string and flagged IsValid = False, so it is marked as holding no rendered map
    ''' content.
    ''' </summary>
    Private Function GetEmptyImage(ByVal Extent As Extent, ByVal PROJ4 As String) As clsGeoRefImage
        Dim oBitmap As Bitmap = New Bitmap(Me.Map.Width, Me.Map.Height)
        Dim oGeoRefImage As New clsGeoRefImage(oBitmap, Extent)
        oGeoRefImage.PROJ4 = PROJ4
        oGeoRefImage.IsValid = False
        Return oGeoRefImage
    End Function

    Private Function GetMapImage_Images(ByVal Extent As Extent, ByVal PROJ4 As String) As clsGeoRefImage
        Return Nothing
    End Function

#End Region 'Private Methoden

End Class
