' Adds map-control behaviour for status-bar and progress feedback, zooming, feature selection, and
' building and editing shapefiles. Selection state is the stored selection layer key, so only one
' layer holds a selection at a time. SelectionStart switches that key and clears the previous
' layer's selection. The add, remove, select-all, invert, clip, delete and clear routines all act
' on the key's layer and raise SelectionChanged. Mouse-extent selection goes through Selection,
' which gets hits from GetIndices and dispatches on the modifier flags. CreateWKBDataTable fills a
' WKB point column that CreateShapeFile can read back, optionally reproject, write as a shapefile
' with a .prj, and offer to load.
Imports DotSpatial.Data
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Projections

Partial Public Class Map_Control
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Location picks one of four status-bar labels; any other enum value changes nothing.
    ''' Invalidate queues a repaint of just that label.
    ''' </summary>
    Public Sub SetStatusBarText(ByVal Location As eStatusBarText, ByVal Text As String, Optional IsDoEvents As Boolean = False)
        Select Case Location
            Case eStatusBarText.Coords
                Me.stlCoords.Text = Text
                Me.stlCoords.Invalidate()
            Case eStatusBarText.Empty
                Me.stlEmpty.Text = Text
                Me.stlEmpty.Invalidate()
            Case eStatusBarText.Projection
                Me.stlProjection.Text = Text
                Me.stlProjection.Invalidate()
            Case eStatusBarText.Status
                Me.stlStatus.Text = Text
                Me.stlStatus.Invalidate()
        End Select
        ' DoEvents pumps pending window messages so the new text is drawn while the caller keeps
        ' the UI thread busy; it also lets queued user input run before this method returns.
        If IsDoEvents Then System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Does nothing unless a selection layer is set and at least one feature is selected; the zoom
    ''' itself is left to DotSpatial's ZoomToSelectedFeatures on that layer.
    ''' </summary>
    Public Sub ZoomToSelection()
        If Me.SelectionLayerKey.Trim = "" Then Exit Sub
        If Me.SelectionCountFeatures = 0 Then Exit Sub

        If Me.LayerIsFeatureLayer(Me.SelectionLayerKey) Then Me.GetFeatureLayerByKey(Me.SelectionLayerKey).ZoomToSelectedFeatures()
    End Sub
    Public Sub ZoomToExtent(ByVal xMin As Double, ByVal yMin As Double, ByVal xMax As Double, ByVal yMax As Double)
        Me.Map.ViewExtents = New DotSpatial.Data.Extent(xMin, yMin, xMax, yMax)
    End Sub
    Public Sub ZoomToExtent(ByVal oExtent As DotSpatial.Data.Extent)
        Me.Map.ViewExtents = oExtent
    End Sub
    ''' <summary>
    ''' The padding is based on the width alone: an extent 1000 units wide gets ExpandBy(20),
    ''' whatever its height.
    ''' </summary>
    Public Sub ZoomToFullExtent()
        Dim oExtent As DotSpatial.Data.Extent = Me.Map.GetMaxExtent(False)
        Dim dDeltaX As Double = Math.Abs(oExtent.MaxX - oExtent.MinX)

        '***** Erweiterung um 2% zur Überlappung mit den Kartengraphiken
        oExtent.ExpandBy(dDeltaX * 0.02)

        Me.Map.IsZoomedToMaxExtent = False
        Me.Map.ViewExtents = oExtent
    End Sub
    Public Sub ZoomToLayer(ByVal LayerKey As String)
        Dim oExtent As DotSpatial.Data.Extent
        Dim dMax As Double = 0
        Dim dMin As Double = 0

        If LayerKey Is Nothing Then Exit Sub
        If LayerKey.Trim = "" Then Exit Sub
        If LayerExists(LayerKey) = False Then Exit Sub

        ' Any layer type is accepted here as long as it can be treated as IRenderable, because
        ' only its Extent is read.
        oExtent = CType(Me.GetLayerByKey(LayerKey), DotSpatial.Symbology.IRenderable).Extent
        ' A layer whose extent collapses to one spot (width and height both zero after rounding to
        ' 4 decimals, as with a single point) would give a zero-sized view, so it is padded first.
        If Math.Round(oExtent.MaxX, 4) - Math.Round(oExtent.MinX, 4) = 0 And Math.Round(oExtent.MaxY, 4) - Math.Round(oExtent.MinY, 4) = 0 Then
            ' dMax becomes the larger of MaxX and MaxY, and dMin the smaller of MinX and MinY.
            ' Starting at 0 with the "= 0" test makes the first coordinate always taken.
            If oExtent.MaxX > dMax Or dMax = 0 Then dMax = oExtent.MaxX
            If oExtent.MaxY > dMax Or dMax = 0 Then dMax = oExtent.MaxY
            If oExtent.MinX < dMin Or dMin = 0 Then dMin = oExtent.MinX
            If oExtent.MinY < dMin Or dMin = 0 Then dMin = oExtent.MinY
            ' Values beyond ±180 cannot be degrees, so they are treated as projected units. A
            ' point at (3500000, 5800000) gives dMax 5800000 and ExpandBy(1000). A point at (8.5,
            ' 47.3) gives ExpandBy(0.01).
            If dMax > 180 Or dMin < -180 Then
                oExtent.ExpandBy(1000)
            Else
                oExtent.ExpandBy(0.01)
            End If
        End If

        Me.Map.ViewExtents = oExtent
    End Sub
    ''' <summary>
    ''' Undoes ShowProgressBar: the status label gets back the full 300 width that ShowProgressBar
    ''' splits as 200 for the label plus 100 for the bar.
    ''' </summary>
    Private Sub CloseProgressBar()
        With Me.stlStatus
            .Width = 300
            .Text = ""
        End With
        With Me.stlProgress
            .Visible = False
        End With
    End Sub
    ''' <summary>
    ''' MinValue, MaxValue and Value go straight to the progress bar. Value must lie within
    ''' MinValue..MaxValue, or the WinForms progress bar throws. Increment is the amount each
    ''' PerformProgressStep adds.
    ''' </summary>
    Private Sub ShowProgressBar(ByVal StatusText As String, ByVal MinValue As Integer, ByVal MaxValue As Integer, ByVal Value As Integer, Optional ByVal Increment As Integer = 1)
        With Me.stlStatus
            .Width = 200
            .Text = StatusText
            .Visible = True
            .Invalidate()
        End With
        With Me.stlProgress
            .Width = 100
            .Minimum = MinValue
            .Maximum = MaxValue
            .Value = Value
            .Step = Increment
            .Visible = True
            .Invalidate()
        End With
    End Sub
    ''' <summary>
    ''' A blank NewStatusText keeps the current label text. PerformStep adds the configured Step and
    ''' stops at Maximum rather than overflowing.
    ''' </summary>
    Private Sub PerformProgressStep(Optional ByVal NewStatusText As String = "")
        If NewStatusText.Trim <> "" Then Me.stlStatus.Text = NewStatusText
        Me.stlProgress.PerformStep()
        Me.stlProgress.Invalidate()
    End Sub
    ''' <summary>
    ''' Sets an absolute position instead of stepping; a value outside the bar's Minimum..Maximum
    ''' range makes the progress bar throw.
    ''' </summary>
    Private Sub SetProgressValue(value As Integer, Optional ByVal NewStatusText As String = "")
        If NewStatusText.Trim <> "" Then Me.stlStatus.Text = NewStatusText
        Me.stlProgress.Value = value
        Me.stlProgress.Invalidate()
    End Sub
    ''' <summary>
    ''' The current cursor is saved only when the wait cursor is not already on, so repeated enable
    ''' calls keep the original cursor. Disabling puts back the saved one. Cursor.Current makes the
    ''' change visible at once, without waiting for the message loop.
    ''' </summary>
    Private Sub SetWaitCursor(ByVal WaitCorsorEnabled As Boolean)
        If WaitCorsorEnabled Then
            If Me.Cursor <> Cursors.WaitCursor Then
                Me._WaitCursorHolder = Me.Cursor
                Me.Cursor = Cursors.WaitCursor
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            End If
        Else
            Me.Cursor = Me._WaitCursorHolder
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Shows attributes either in the control's own grid, bound to the layer and with its splitter
    ''' panel expanded, or in DotSpatial's attribute window, depending on DataTableMode. Keys that
    ''' are not feature layers are ignored.
    ''' </summary>
    Public Sub ShowDataTable(ByVal LayerKey As String)
        ' LayerKey if !Nothing checks is the layer is a feature laayer
        If Not Me.LayerExists(LayerKey) Then
            Exit Sub
        End If
        If Not Me.LayerIsFeatureLayer(LayerKey) Then Exit Sub
        Select Case Me.DataTableMode
            Case eDataTableMode.DesktopGIS
                With Me.Map_DataTable
                    .FeatureLayer = Me.GetFeatureLayerByKey(LayerKey)
                    .RefreshGrid(True)
                End With
                If Me.SplitterDataTable.Panel2Collapsed Then Me.SplitterDataTable.Panel2Collapsed = False
            Case eDataTableMode.DotSpatial
                Dim oLayer As DotSpatial.Symbology.FeatureLayer = Me.GetFeatureLayerByKey(LayerKey)
                oLayer.FeatureLayerActions.ShowAttributes(oLayer)
        End Select
    End Sub

#Region "Selection"
    ''' <summary>
    ''' Turns a query extent into a test geometry. A zero-size extent, such as a single click,
    ''' becomes a point; anything else becomes a rectangle polygon.
    ''' </summary>
    Private Function GetGeometryFromExtent(ByVal Extent As DotSpatial.Data.Extent) As NetTopologySuite.Geometries.Geometry
        Dim aCoords(4) As NetTopologySuite.Geometries.Coordinate
        Dim oPoint As NetTopologySuite.Geometries.Point
        Dim oPolygon As NetTopologySuite.Geometries.Polygon

        ' Both width and height must be zero for the point case; an extent that is a vertical or
        ' horizontal line still becomes a polygon.
        If Extent.MinX = Extent.MaxX And Extent.MinY = Extent.MaxY Then
            oPoint = Me.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(Extent.MinX, Extent.MinY))
            Return oPoint
        Else
            ReDim aCoords(4)
            '***** Boundary
            aCoords(0) = New NetTopologySuite.Geometries.Coordinate(Extent.MinX, Extent.MinY)
            ' Corners run min/min, min/max, max/max, max/min. The fifth coordinate repeats the
            ' first so the ring is closed, which NetTopologySuite requires for a polygon shell.
            aCoords(1) = New NetTopologySuite.Geometries.Coordinate(Extent.MinX, Extent.MaxY)
            aCoords(2) = New NetTopologySuite.Geometries.Coordinate(Extent.MaxX, Extent.MaxY)
            aCoords(3) = New NetTopologySuite.Geometries.Coordinate(Extent.MaxX, Extent.MinY)
            aCoords(4) = New NetTopologySuite.Geometries.Coordinate(Extent.MinX, Extent.MinY)

            oPolygon = Me.Factory.CreatePolygon(aCoords)
            Return oPolygon
        End If
    End Function

    ''' <summary>
    ''' returns a list of indices. If no features are found an empty list will be returned
    ''' </summary>
    ''' <param name="LayerKey"></param>
    ''' <param name="Extent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIndices(ByVal LayerKey As String, ByVal Extent As DotSpatial.Data.Extent) As System.Collections.Generic.List(Of Integer)
        ' Uses two passes: SelectIndices picks candidates whose bounds meet the extent, then an
        ' exact distance test keeps only features whose geometry really touches the query shape.
        Dim aIndices As New System.Collections.Generic.List(Of Integer)
        Dim aList As System.Collections.Generic.List(Of Integer)
        Dim oTest As NetTopologySuite.Geometries.Geometry
        Dim oFeature As DotSpatial.Data.Feature
        Dim oLayer As DotSpatial.Symbology.FeatureLayer

        If LayerKey.Trim = "" Then Return aIndices
        If Me.LayerExists(LayerKey) = False Then Return aIndices
        If Me.LayerIsFeatureLayer(LayerKey) = False Then Return aIndices
        oTest = Me.GetGeometryFromExtent(Extent)
        If oTest Is Nothing Then Return aIndices

        oLayer = Me.GetFeatureLayerByKey(LayerKey)
        ' The feature set's extent is refreshed first, so the bounds-based search works on current
        ' geometry.
        oLayer.FeatureSet.UpdateExtent()
        aList = oLayer.FeatureSet.SelectIndices(Extent)
        For Each nIndex As Integer In aList
            oFeature = oLayer.FeatureSet.GetFeature(nIndex)

            ' Distance 0 means the feature intersects or touches the point or rectangle. A
            ' diagonal line whose bounding box overlaps the rectangle but passes beside it has
            ' distance > 0 and is dropped.
            If oTest.Distance(oFeature.Geometry) > 0 Then
            Else
                aIndices.Add(nIndex)
            End If
        Next

        Return aIndices
    End Function
    ''' <summary>
    ''' Returns true or false if the currently selected features in the layer contains the index
    ''' </summary>
    ''' <param name="LayerKey"></param>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SelectionIsFeatureSelected(ByVal LayerKey As String, ByVal Index As Integer) As Boolean

        ' Answers True only for the current selection layer, with keys compared trimmed and
        ' case-insensitive; any other layer reports nothing as selected.
        If LayerKey.Trim = "" Then Return False
        If Me.LayerExists(LayerKey) = False Then Return False
        If Me.LayerIsFeatureLayer(LayerKey) = False Then Return False
        If Not LayerKey.Trim.ToLower = Me._SelectionLayerKey.Trim.ToLower Then Return False

        With Me.GetFeatureLayerByKey(LayerKey)
            For Each oFeature As Feature In .Selection.ToFeatureList
                ' A selected feature is matched by the position of its DataRow in the attribute
                ' table, so Index is taken as a row position. Each call walks the whole selection.
                If Index = oFeature.ParentFeatureSet.DataTable.Rows.IndexOf(oFeature.DataRow) Then Return True
            Next
        End With

        Return False
    End Function
    ''' <summary>
    ''' Index and Indices can be given together and both are applied. If neither is given, nothing
    ''' is selected, but SelectionChanged is still raised.
    ''' </summary>
    Public Sub SelectionAdd(ByVal LayerKey As String, Optional Index As Integer = -1, Optional Indices As System.Collections.Generic.List(Of Integer) = Nothing, Optional RefreshMap As Boolean = True)
        Dim oLayer As DotSpatial.Symbology.FeatureLayer

        If LayerKey.Trim = "" Then Exit Sub
        If Not Me.LayerExists(LayerKey) Then Exit Sub
        If Not Me.LayerIsFeatureLayer(LayerKey) Then Exit Sub

        ' Makes this layer the selection layer, clearing another layer's selection first, so
        ' selections never span layers.
        Me.SelectionStart(LayerKey)
        Me.Map.SuspendLayout()

        oLayer = Me.GetFeatureLayerByKey(LayerKey)
        If Index > -1 Then oLayer.Select(oLayer.FeatureSet.GetFeature(Index))
        If Not Indices Is Nothing Then oLayer.Select(Indices)

        RaiseEvent SelectionChanged()

        Me.Map.ResumeLayout(True)
        ' RefreshMap = False lets a caller make several changes and redraw once.
        If RefreshMap Then Me.Map.Refresh()
    End Sub
    ''' <summary>
    ''' Mirrors SelectionAdd. Calling it on a layer other than the current selection layer still
    ''' switches the selection layer, which clears the old layer's selection.
    ''' </summary>
    Public Sub SelectionRemove(ByVal LayerKey As String, Optional Index As Integer = -1, Optional Indices As System.Collections.Generic.List(Of Integer) = Nothing, Optional RefreshMap As Boolean = True)
        Dim oLayer As DotSpatial.Symbology.FeatureLayer

        If LayerKey.Trim = "" Then Exit Sub
        If Not Me.LayerExists(LayerKey) Then Exit Sub
        If Not Me.LayerIsFeatureLayer(LayerKey) Then Exit Sub

        Me.SelectionStart(LayerKey)
        Me.Map.SuspendLayout()

        oLayer = Me.GetFeatureLayerByKey(LayerKey)
        If Index > -1 Then oLayer.UnSelect(oLayer.FeatureSet.GetFeature(Index))
        If Not Indices Is Nothing Then oLayer.UnSelect(Indices)

        RaiseEvent SelectionChanged()

        Me.Map.ResumeLayout(True)
        If RefreshMap Then Me.Map.Refresh()
    End Sub
    ''' <summary>
    ''' Works only on the current selection layer and does not call SelectionStart.
    ''' </summary>
    Public Sub SelectionInvert(Optional RefreshMap As Boolean = True)
        Dim oLayer As DotSpatial.Symbology.FeatureLayer
        Dim oSelection As DotSpatial.Symbology.ISelection
        Dim oEnvelope As NetTopologySuite.Geometries.Envelope
        Dim oNewEnvelope As NetTopologySuite.Geometries.Envelope = Nothing

        If Me.SelectionLayerKey.Trim = "" Then Exit Sub
        If Me.LayerExists(Me.SelectionLayerKey) = False Then Exit Sub
        If Me.LayerIsFeatureLayer(Me.SelectionLayerKey) = False Then Exit Sub

        Me.Map.SuspendLayout()

        oLayer = Me.GetFeatureLayerByKey(Me.SelectionLayerKey)
        oSelection = oLayer.Selection
        ' The query envelope is the layer's full extent, so every feature in the layer is toggled.
        oEnvelope = Me.Functions.ExtentToEnvelope(oLayer.Extent)
        With oSelection
            .InvertSelection(oEnvelope, oNewEnvelope)
        End With

        RaiseEvent SelectionChanged()

        Me.Map.ResumeLayout(True)
        If RefreshMap Then Me.Map.Refresh()
    End Sub
    Public Sub SelectionAll(ByVal LayerKey As String, Optional RefreshMap As Boolean = True)
        Dim oLayer As DotSpatial.Symbology.FeatureLayer

        If LayerKey.Trim = "" Then Exit Sub
        If Me.LayerExists(LayerKey) = False Then Exit Sub
        If Me.LayerIsFeatureLayer(LayerKey) = False Then Exit Sub

        ' Like the other selecting routines, this first makes the layer the selection layer before
        ' selecting all of its features.
        Me.SelectionStart(LayerKey)
        Me.Map.SuspendLayout()

        oLayer = Me.GetFeatureLayerByKey(LayerKey)
        oLayer.SelectAll()

        RaiseEvent SelectionChanged()

        Me.Map.ResumeLayout(True)
        If RefreshMap Then Me.Map.Refresh()
    End Sub
    ''' <summary>
    ''' Clips each selected feature of the selection layer with ClipGeometry through ClipFeature,
    ''' with a progress bar and wait cursor around the work.
    ''' </summary>
    Public Sub SelectionClipFeatures(ByVal ClipGeometry As NetTopologySuite.Geometries.Geometry, Optional RefreshMap As Boolean = True)
        Dim nIndex As Integer
        Dim aIndices As System.Collections.Generic.List(Of Integer)
        Dim aCreatedFeatureIndices As New System.Collections.Generic.List(Of Integer)

        If Me.SelectionLayerKey.Trim = "" Then Exit Sub
        If Me.LayerExists(Me.SelectionLayerKey) = False Then Exit Sub
        If Me.LayerIsFeatureLayer(Me.SelectionLayerKey) = False Then Exit Sub

        Dim LayerKey As String = Me.SelectionLayerKey
        Dim oLayer As DotSpatial.Symbology.FeatureLayer = Me.GetFeatureLayerByKey(LayerKey)
        Me.SetWaitCursor(True)

        ' The indices and layer key are captured before SelectionClear, because clearing empties
        ' both the selection and the stored key.
        aIndices = Me.Functions.SelectionIndices(oLayer.Selection)
        ' Maximum equals the feature count and Step is 1, so the bar is full after the last
        ' feature.
        Me.ShowProgressBar("Verarbeite Elemente...", 0, aIndices.Count, 0, 1)
        Me.SelectionClear(True)
        ' Walking backwards keeps the not-yet-processed indices valid when changing a feature
        ' shifts the features after it, as long as the list is ascending.
        For nRecordIndex As Integer = aIndices.Count - 1 To 0 Step -1
            nIndex = aIndices(nRecordIndex)
            Me.ClipFeature(LayerKey, nIndex, ClipGeometry, False, False, aCreatedFeatureIndices)
            Me.PerformProgressStep()
        Next
        Me.Map.Refresh()

        ' The attribute grid is reloaded only if it is already showing this layer, matched by
        ' trimmed, case-insensitive key.
        If Not Me.Map_DataTable.FeatureLayer Is Nothing Then
            If CType(Me.Map_DataTable.FeatureLayer, DotSpatial.Symbology.Layer).Key.Trim.ToLower = LayerKey.Trim.ToLower Then Me.ShowDataTable(LayerKey)
        End If

        RaiseEvent SelectionChanged()
        If RefreshMap Then Me.Map.Refresh()

        Me.CloseProgressBar()
        Me.SetWaitCursor(False)
    End Sub
    ''' <summary>
    ''' Same flow as SelectionClipFeatures, but each selected feature is removed through
    ''' RemoveFeature and no progress bar is shown.
    ''' </summary>
    Public Sub SelectionDeleteFeatures(Optional RefreshMap As Boolean = True)
        Dim nIndex As Integer
        Dim aIndices As System.Collections.Generic.List(Of Integer)

        If Me.SelectionLayerKey.Trim = "" Then Exit Sub
        If Me.LayerExists(Me.SelectionLayerKey) = False Then Exit Sub
        If Me.LayerIsFeatureLayer(Me.SelectionLayerKey) = False Then Exit Sub

        Dim LayerKey As String = Me.SelectionLayerKey
        Dim oLayer As DotSpatial.Symbology.FeatureLayer = Me.GetFeatureLayerByKey(LayerKey)

        aIndices = Me.Functions.SelectionIndices(oLayer.Selection)
        Me.SelectionClear(True)
        ' Removes from the highest index down, so removing a feature does not shift the positions
        ' of those still to be removed, given an ascending list.
        For nRecordIndex As Integer = aIndices.Count - 1 To 0 Step -1
            nIndex = aIndices(nRecordIndex)
            Me.RemoveFeature(LayerKey, nIndex, False, False)
        Next
        Me.Map.Refresh()

        If Not Me.Map_DataTable.FeatureLayer Is Nothing Then
            If CType(Me.Map_DataTable.FeatureLayer, DotSpatial.Symbology.Layer).Key.Trim.ToLower = LayerKey.Trim.ToLower Then Me.ShowDataTable(LayerKey)
        End If

        RaiseEvent SelectionChanged()

        If RefreshMap Then Me.Map.Refresh()
    End Sub
    Public Sub SelectionClear(Optional RefreshMap As Boolean = True)
        Dim oLayer As DotSpatial.Symbology.FeatureLayer

        If Me.SelectionLayerKey.Trim = "" Then Exit Sub
        If Me.LayerExists(Me.SelectionLayerKey) = False Then Exit Sub
        If Me.LayerIsFeatureLayer(Me.SelectionLayerKey) = False Then Exit Sub

        oLayer = Me.GetFeatureLayerByKey(Me.SelectionLayerKey)
        ' SelectionChanged is raised only when something was actually selected, but the stored key
        ' is emptied either way, so afterwards no layer is the selection layer.
        If oLayer.Selection.Count > 0 Then
            oLayer.Selection.Clear()
            RaiseEvent SelectionChanged()
        End If

        Me._SelectionLayerKey = ""
        If RefreshMap Then Me.Map.Refresh()
    End Sub
    Private Sub SelectionStart(ByVal LayerKey As String)
        ' Reselecting in the same layer (trimmed, case-insensitive) keeps its selection. A
        ' different layer first has the old layer's selection cleared and redrawn, then becomes
        ' the selection layer.
        If Me.SelectionLayerKey.Trim.ToLower = LayerKey.Trim.ToLower Then Exit Sub

        If Not Me.SelectionLayerKey.Trim = "" Then Me.SelectionClear(True)
        Me._SelectionLayerKey = LayerKey
    End Sub
    ''' <summary>
    ''' Applies an extent selection according to the modifier flags. With ShiftKeyDown, hits are
    ''' added. With StrgKeyDown, each hit is toggled. With neither, the selection is replaced.
    ''' </summary>
    Private Sub Selection(LayerKey As String, SelectionExtent As DotSpatial.Data.Extent, StrgKeyDown As Boolean, ShiftKeyDown As Boolean)
        Dim aIndices As System.Collections.Generic.List(Of Integer)
        Dim aIndices2 As System.Collections.Generic.List(Of Integer)
        Dim aIndicesRemove As System.Collections.Generic.List(Of Integer)

        If LayerKey.Trim = "" Then Exit Sub
        If LayerExists(LayerKey) = False Then Exit Sub
        If LayerIsFeatureLayer(LayerKey) = False Then Exit Sub

        Me.SetWaitCursor(True)

        aIndices = Me.GetIndices(LayerKey, SelectionExtent)
        If aIndices.Count > 0 Then
            ' ShiftKeyDown is checked first, so it wins when both flags are set.
            If ShiftKeyDown Then
                Me.SelectionAdd(LayerKey, Indices:=aIndices, RefreshMap:=True)
                Me.SetWaitCursor(False)
                Exit Sub
            ElseIf StrgKeyDown Then
                aIndices2 = New System.Collections.Generic.List(Of Integer)
                aIndicesRemove = New System.Collections.Generic.List(Of Integer)

                ' Hits are split before anything changes, so adding some cannot affect how the
                ' others are classified. If hits are {3,5,8} and only 5 is selected, then 3 and 8
                ' are added and 5 is removed.
                For Each nIndex As Integer In aIndices
                    ' For a layer that is not the current selection layer, every hit counts as
                    ' unselected, so all are added and SelectionAdd moves the selection to this
                    ' layer.
                    If Me.SelectionIsFeatureSelected(LayerKey, nIndex) = True Then
                        aIndicesRemove.Add(nIndex)
                    Else
                        aIndices2.Add(nIndex)
                    End If
                Next

                If aIndices2.Count > 0 Then Me.SelectionAdd(LayerKey, Indices:=aIndices2, RefreshMap:=True)
                If aIndicesRemove.Count > 0 Then Me.SelectionRemove(LayerKey, Indices:=aIndicesRemove, RefreshMap:=True)

                Me.SetWaitCursor(False)
                Exit Sub
            Else
                ' Refresh is skipped here because SelectionAdd redraws right after.
                Me.SelectionClear(RefreshMap:=False)
                Me.SelectionAdd(LayerKey, Indices:=aIndices, RefreshMap:=True)
            End If
        Else
            ' An empty hit with no modifier clears the selection; with a modifier held, the
            ' selection stays as it is.
            If ShiftKeyDown = False And StrgKeyDown = False Then
                Me.SelectionClear(RefreshMap:=True)
            End If
        End If

        Me.SetWaitCursor(False)
    End Sub
#End Region

    ''' <summary>
    ''' Works on the given table in place and returns the same instance. A byte-array column is
    ''' added if missing, and each row gets the WKB of a point built from its x and y columns.
    ''' </summary>
    Public Function CreateWKBDataTable(ByVal DataTable As System.Data.DataTable, ByVal WKBColumnName As String, ByVal xColumnName As String, ByVal yColumnName As String) As System.Data.DataTable
        Dim WGS84_x As Double
        Dim WGS84_y As Double
        Dim oGeometry As NetTopologySuite.Geometries.Geometry

        If DataTable Is Nothing Then Return Nothing

        If Not DataTable.Columns.Contains(WKBColumnName) Then DataTable.Columns.Add(WKBColumnName, System.Type.GetType("System.Byte[]"))
        For Each oRow As System.Data.DataRow In DataTable.Rows
            oGeometry = Nothing
            ' If either coordinate column name is blank, no geometry is built and every row's WKB
            ' cell is left untouched.
            If Not xColumnName.Trim = "" And Not yColumnName.Trim = "" Then
                WGS84_x = NZ(oRow(xColumnName), 0)
                WGS84_y = NZ(oRow(yColumnName), 0)
                oGeometry = Me.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(WGS84_x, WGS84_y))
            End If
            If Not oGeometry Is Nothing Then oRow(WKBColumnName) = oGeometry.AsBinary
        Next

        Return DataTable
    End Function
    Public Function CreateShapeFile(Optional ByVal FileName As String = "", _
                                    Optional ByVal FeatureType As FeatureType = DotSpatial.Data.FeatureType.Unspecified, _
                                    Optional ByVal EPSG As Integer = Nothing, _
                                    Optional ByVal WKBDataTable As System.Data.DataTable = Nothing, _
                                    Optional ByVal WKBColumnName As String = "", _
                                    Optional ByVal WKBEPSG As Integer = Nothing, _
                                    Optional ByVal QueryLoadToProject As Boolean = False, _
                                    Optional ByRef CreateEmptyShapeFile As Boolean = True) As String
        '**** Erstellt anhand von Parametern, die Infos über File, Feature-Typ etc enthalten, eine neue Shapefile
        Dim oFeatureSet As DotSpatial.Data.FeatureSet = Nothing
        Dim frm As frmCreateShapeFile = Nothing
        Dim oProjection As New clsProjection
        Dim dWKBX As Double = 0
        Dim dWKBY As Double = 0
        Dim bProjectionError As Boolean = False
        Dim sPRJFile As String = ""
        Dim oCoordinateSystem As clsCoordinateSystem
        Dim nFeaturesCreated As Integer = 0

        '***** Shape File Name
        If FileName.Trim = "" Or FeatureType = FeatureType.Unspecified Then
            frm = New frmCreateShapeFile
            Using frm
            With frm
                .AppTitle = Me.AppTitle
                .EPSG = Me.EPSG
            End With
            If Not frm.ShowDialog = Windows.Forms.DialogResult.OK Then Return ""
            FileName = frm.FileName
            FeatureType = DirectCast(frm.FeatureType, DotSpatial.Data.FeatureType)
            EPSG = frm.EPSG
            End Using
        End If

        If FileName.Trim = "" Then Return ""
        If FeatureType = DotSpatial.Data.FeatureType.Unspecified Then Return ""

        '***** Feature Set mit DataTable erzeugen
        If Not WKBDataTable Is Nothing Then
            oFeatureSet = New DotSpatial.Data.FeatureSet(FeatureType)
            oFeatureSet.IndexMode = True
            '***** Create Feature Set
            For Each oColumn As System.Data.DataColumn In WKBDataTable.Columns
                ' The WKB column is excluded from the attribute schema, because it becomes the
                ' geometry.
                If oColumn.ColumnName.Trim.ToLower = WKBColumnName.Trim.ToLower Then Continue For

                Dim sType As String = oColumn.DataType.FullName.Trim.ToLower
                Select Case sType
                    ' Guid columns become string columns, and their values are later written
                    ' through FormatGUID_Std.
                    Case "system.guid"
                        oFeatureSet.DataTable.Columns.Add(oColumn.ColumnName, System.Type.GetType("System.String"))
                        Continue For
                End Select
                oFeatureSet.DataTable.Columns.Add(oColumn.ColumnName, oColumn.DataType, oColumn.Expression)
            Next

            For Each oDataRow As System.Data.DataRow In WKBDataTable.Rows
                ' Rows with a null WKB cell are skipped. Rows whose decoded shape has a feature
                ' type other than the target are also skipped, so the feature count can be below
                ' the row count.
                If oDataRow.IsNull(WKBColumnName) Then Continue For
                Dim Fid() As Byte = DirectCast(oDataRow.Item(WKBColumnName), Byte())

                Dim msShape As New System.IO.MemoryStream(Fid)
                Dim shpShape As DotSpatial.Data.Shape = DotSpatial.Data.WkbFeatureReader.ReadShape(msShape)
                Dim oGeometry As NetTopologySuite.Geometries.Geometry

                If shpShape.Range.FeatureType = FeatureType Then
                    '***** At this point, fioer each source dataRow create a target feature (at the same index)
                    Dim featureTarget As DotSpatial.Data.IFeature
                    oGeometry = shpShape.ToGeometry()


                    ' An unset Integer Optional is 0, so reprojection runs only when both EPSG
                    ' codes are non-zero and differ.
                    If Not EPSG = Nothing And Not WKBEPSG = Nothing And Not EPSG = WKBEPSG Then
                        Select Case oGeometry.OgcGeometryType
                            Case NetTopologySuite.Geometries.OgcGeometryType.Point
                                dWKBX = oGeometry.Coordinate.X
                                dWKBY = oGeometry.Coordinate.Y
                                ' A failed projection skips just that row and sets a flag; one
                                ' error-log event for the whole run is raised after the loop.
                                If oProjection.ProjectPoint(dWKBX, dWKBY, WKBEPSG, EPSG) = False Then bProjectionError = True : Continue For
                                oGeometry = Me.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(dWKBX, dWKBY))
                            Case Else

                                If oProjection.ProjectGeometry(oGeometry, WKBEPSG, EPSG) = False Then bProjectionError = True : Continue For
                        End Select

                    End If

                    ' AddFeature returns the new feature, and its DataRow is then filled column by
                    ' column by name from the source row.
                    featureTarget = oFeatureSet.AddFeature(oGeometry)
                    nFeaturesCreated += 1

                    '***** Feature Daten übertragen
                    For Each oColumn As System.Data.DataColumn In WKBDataTable.Columns
                        If oColumn.ColumnName.Trim.ToLower = WKBColumnName.Trim.ToLower Then Continue For

                        Dim sType As String = oColumn.DataType.FullName.Trim.ToLower
                        Select Case sType
                            Case "system.guid"
                                featureTarget.DataRow(oColumn.ColumnName) = FormatGUID_Std(oDataRow(oColumn.ColumnName).ToString)
                                Continue For
                        End Select
                        featureTarget.DataRow(oColumn.ColumnName) = oDataRow(oColumn.ColumnName)
                    Next
                End If
            Next

            ' With CreateEmptyShapeFile False, a run that produced no features writes nothing and
            ' returns "".
            If CreateEmptyShapeFile = False And nFeaturesCreated = 0 Then
                oFeatureSet.Close()
                oFeatureSet = Nothing
                Return ""
            End If

            oFeatureSet.UpdateExtent()
            oFeatureSet.SaveAs(FileName, True)
        Else
            ' Without a WKB table, an empty shapefile of the chosen feature type is written.
            oFeatureSet = New DotSpatial.Data.FeatureSet(FeatureType)
            oFeatureSet.SaveAs(FileName, True)
        End If

        If bProjectionError Then
            RaiseEvent AddErrorLog("Fehler bei der Projektion von Features.", cRegistryName, "CreateShapeFile", "", 0, 0, "")
        End If
        oFeatureSet.Close()
        oFeatureSet = Nothing

        '****** Create the .prj file:
        sPRJFile = System.IO.Path.ChangeExtension(FileName, ".prj")
        oCoordinateSystem = New clsCoordinateSystem(EPSG)

        ' The .prj is written only for a positive EPSG code, replacing any existing file of that
        ' name.
        If Not oCoordinateSystem.EPSG <= 0 Then
            If System.IO.File.Exists(sPRJFile) Then System.IO.File.Delete(sPRJFile)
            oCoordinateSystem.WritePRJFile(sPRJFile)
        End If

        ' Returns the file name whether or not the user chooses to load it into the project.
        If QueryLoadToProject = True Then
            If System.Windows.Forms.MessageBox.Show("Möchten Sie die neue Shape-Datei jetzt dem Projekt hinzufügen?", Me._AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.AddLayer_File(FileName, False, False)
            End If
        End If

        Return FileName
    End Function
    ''' <summary>
    ''' Returns False if the layer is missing or not a feature layer, if the dialog is cancelled, if
    ''' the name is blank, or if a column of that name already exists. Otherwise the column is added
    ''' and the feature set is saved.
    ''' </summary>
    Public Function AddShapeField(ByVal LayerKey As String, Optional ByVal FieldName As String = "", Optional ByVal FieldType As DotSpatial.Data.FieldDataType = DotSpatial.Data.FieldDataType.String, Optional ByVal FieldSize As Integer = 255) As Boolean
        Dim oDataColumn As System.Data.DataColumn
        Dim frm As frmCreateShapeField = Nothing
        Dim oLayer As DotSpatial.Symbology.FeatureLayer

        If Not Me.LayerExists(LayerKey) Then Return False
        If Not Me.LayerIsFeatureLayer(LayerKey) Then Return False
        oLayer = Me.GetFeatureLayerByKey(LayerKey)

        If FieldName.Trim = "" Then
            frm = New frmCreateShapeField
            Using frm
            If Not frm.ShowDialog = Windows.Forms.DialogResult.OK Then Return False

            FieldName = frm.FieldName
            FieldType = DirectCast(frm.FieldType, DotSpatial.Data.FieldDataType)
            FieldSize = frm.FieldSize
            End Using
        End If

        If FieldName.Trim = "" Then Return False

        With oLayer.FeatureSet.DataTable
            If .Columns.Contains(FieldName) = True Then Return False

            ' A new DataColumn defaults to String, so a field type not listed below ends up as a
            ' string column without a length limit.
            oDataColumn = New System.Data.DataColumn(FieldName)
            Select Case FieldType
                Case DotSpatial.Data.FieldDataType.String
                    oDataColumn.DataType = System.Type.GetType("System.String")
                    ' String sizes above 255 are capped, so FieldSize 300 gives MaxLength 255.
                    If FieldSize > 255 Then FieldSize = 255
                    oDataColumn.MaxLength = FieldSize
                Case DotSpatial.Data.FieldDataType.Integer
                    oDataColumn.DataType = System.Type.GetType("System.Int64")
                Case DotSpatial.Data.FieldDataType.Double
                    oDataColumn.DataType = System.Type.GetType("System.Double")
            End Select


            .Columns.Add(oDataColumn)
        End With

        oLayer.FeatureSet.Save()

        Return True
    End Function
    Public Function EditData(ByVal LayerKey As String, ByVal oEditData As clsEditFeatureData) As Boolean
        Dim oFeature As DotSpatial.Data.IFeature
        Dim oLayer As DotSpatial.Symbology.FeatureLayer

        If Not Me.LayerExists(LayerKey) Then Return False
        If Not Me.LayerIsFeatureLayer(LayerKey) Then Return False
        oLayer = Me.GetFeatureLayerByKey(LayerKey)

        ' Each record key is a feature index, and each inner key is a column name written into
        ' that feature's DataRow. Applied records are dropped from oEditData, and the feature set
        ' is saved once after all edits.
        For Each nIndex As Integer In oEditData.EditRecords
            With oLayer
                oFeature = .FeatureSet.GetFeature(nIndex)
                For Each sColumnName As String In oEditData(nIndex).Keys
                    oFeature.DataRow(sColumnName) = oEditData(nIndex).Item(sColumnName)
                Next
            End With
            oEditData.Remove(nIndex)
        Next

        oLayer.FeatureSet.Save()

        Return True
    End Function
End Class
