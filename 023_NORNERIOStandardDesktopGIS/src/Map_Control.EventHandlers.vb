' Connects the map control's mouse, menu, toolbar and panel events to its own methods, and keeps
' layers ready to be used by key, projection, menu and redraw. A sketch is collected in
' _MapUserPoints, painted in red while _MapUserDrawing is on, and turned into a geometry on a
' double click according to MapModus. A mouse up turns the drag rectangle into a selection,
' identify or zoom. The data table and identify panels send their requests against the layer the
' data table shows, or raise them again as the control's own events.
Imports DotSpatial.Controls
Imports DotSpatial.Symbology

''' <summary>
''' The handlers and helpers of the map control that the designer and the other parts name but no
''' file declares; each hands on to the control's own methods.
''' </summary>
Partial Public Class Map_Control

#Region " Layer helpers "

    ''' <summary>
    ''' A key that is missing or only blank gets a new GUID, so every layer passing through here can
    ''' later be found by its key.
    ''' </summary>
    Private Sub Check_LayerKey(ByVal oLayer As IMapLayer)
        If oLayer.Key Is Nothing OrElse oLayer.Key.Trim() = "" Then oLayer.Key = Guid.NewGuid().ToString()
    End Sub

    Private Sub Check_LayerProjection(ByVal oLayer As IMapLayer)
        ' The map's projection is copied only when the layer has none, so a projection the layer
        ' already has is kept.
        If oLayer.Projection Is Nothing AndAlso Map.Projection IsNot Nothing Then oLayer.Projection = Map.Projection
    End Sub

    Private Sub Check_ContextMenu(ByVal oLayer As IMapLayer)
        ' Group layers get no entries here.
        If TypeOf oLayer Is IMapGroup Then Return
        If oLayer.ContextMenuItems Is Nothing Then oLayer.ContextMenuItems = New List(Of SymbologyMenuItem)
        ' The check by entry name keeps repeated calls from adding the entries twice.
        If oLayer.ContextMenuItems.Any(Function(m) m.Name = "Beschriftung ein") Then Return
        ' Only feature layers get the three entries; other layers keep the list as it was.
        If TypeOf oLayer Is FeatureLayer Then
            oLayer.ContextMenuItems.Add(New SymbologyMenuItem("Beschriftung ein", AddressOf Handler_SelectedLayer_Beschriftung_Ein))
            oLayer.ContextMenuItems.Add(New SymbologyMenuItem("Beschriftung aus", AddressOf Handler_SelectedLayer_Beschriftung_Aus))
            oLayer.ContextMenuItems.Add(New SymbologyMenuItem("Darstellung laden", AddressOf Handler_SelectedLayer_Darstellung_Load))
        End If
    End Sub

    Private Sub Check_ContextMenuMapFrame()
        Dim oFrame As ILegendItem = CType(Map.MapFrame, ILegendItem)
        ' The same check by name keeps the Layout entry from being added more than once.
        If oFrame.ContextMenuItems.Any(Function(m) m.Name = "Layout") Then Return
        oFrame.ContextMenuItems.Add(New SymbologyMenuItem("Layout", AddressOf Handler_ShowLayout))
    End Sub

    Private Sub Check_Handlers(ByVal oLayer As IMapLayer)
        ' Removing before adding leaves exactly one subscription however often this runs, because
        ' RemoveHandler for a handler that is not attached does nothing.
        RemoveHandler oLayer.VisibleChanged, AddressOf Handler_Layer_VisibleChanged
        AddHandler oLayer.VisibleChanged, AddressOf Handler_Layer_VisibleChanged
    End Sub

    ''' <summary>
    ''' A change in a layer's visibility does not redraw by itself, so the map is invalidated.
    ''' </summary>
    Private Sub Handler_Layer_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
        Map.Invalidate()
    End Sub

    Private Sub Map_Layers_Layer_SelectedLayerChanged(ByVal sender As Object, ByVal e As LayerSelectedEventArgs)
        RaiseEvent SelectedLayerChanged()
    End Sub

    Private Sub AddTourExplorer(ByVal sender As Object, ByVal e As EventArgs)
        ' The menu item's Tag carries the text that is passed on.
        AddLayer_TourExplorer(CStr(CType(sender, ToolStripItem).Tag), True)
    End Sub

    Private Sub AddWebTileServer(ByVal sender As Object, ByVal e As EventArgs)
        ' TryCast turns a Tag that is not a provider into Nothing, and then no layer is added.
        Dim oProvider = TryCast(CType(sender, ToolStripItem).Tag, GMap.NET.MapProviders.GMapProvider)
        If oProvider IsNot Nothing Then AddLayer_WebTile(oProvider, True)
    End Sub

    Public Sub ShowLayoutForm()
        ' The form is reused while it is open; a new one is made only if none exists yet or the
        ' last one was closed and disposed.
        If _Layout Is Nothing OrElse _Layout.IsDisposed Then _Layout = New LayoutForm With {.MapControl = Map, .Text = _AppTitle}
        _Layout.Show()
        _Layout.BringToFront()
    End Sub

#End Region

#Region " Map events "

    Private Sub Map_ProjectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Map.ProjectionChanged
        RaiseEvent ProjectionChanged()
    End Sub

    Private Sub Map_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Map.SelectionChanged
        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' Finishes the line or polygon clicked on the map: measuring shows its size, drawing adds it to
    ''' the digitised layer, cutting clips the selected features with it.
    ''' </summary>
    Private Sub Map_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Map.MouseDoubleClick
        ' Right and middle double clicks, and double clicks outside a sketch, change nothing.
        If e.Button <> MouseButtons.Left OrElse Not _MapUserDrawing Then Exit Sub
        ' The sketch is kept in screen pixels and converted to map coordinates only now.
        Dim aCoords = _MapUserPoints.Select(Function(p) Map.PixelToProj(p)).ToList()
        Dim oGeometry As NetTopologySuite.Geometries.Geometry = Nothing
        Select Case MapModus
            Case eMapModus.DrawLine, eMapModus.MeasureLine, eMapModus.CutSelectedFeatures
                ' A line needs at least two points; with fewer, oGeometry stays Nothing.
                If aCoords.Count >= 2 Then oGeometry = Factory.CreateLineString(aCoords.ToArray())
            Case eMapModus.DrawPolygon, eMapModus.MeasurePolygon
                If aCoords.Count >= 3 Then
                    ' A polygon's ring has to end on its first point, so a copy of it is appended:
                    ' three clicks give four coordinates.
                    aCoords.Add(aCoords(0).Copy())
                    oGeometry = Factory.CreatePolygon(aCoords.ToArray())
                End If
        End Select
        ' The points are cleared before the result is used, so the next sketch starts empty
        ' whether or not a geometry was made.
        _MapUserPoints.Clear()
        ' Without a geometry the case is chosen on 0 instead of on the mode.
        Select Case If(oGeometry Is Nothing, 0, MapModus)
            Case eMapModus.MeasureLine, eMapModus.MeasurePolygon : ShowMeasure(oGeometry)
            ' A drawn geometry is stored only while a digitisation layer key is set; otherwise it
            ' is dropped.
            Case eMapModus.DrawLine, eMapModus.DrawPolygon : If _DigitizationLayerKey <> "" Then AddFeature(_DigitizationLayerKey, oGeometry)
            Case eMapModus.CutSelectedFeatures : SelectionClipFeatures(oGeometry)
        End Select
        Map.Invalidate()
    End Sub

    ''' <summary>
    ''' Selecting, identifying and zooming with the mouse: the rectangle dragged on the map (a click counts
    ''' as a few pixels round its point) goes to the layer chosen in the legend. A right click in pan mode
    ''' opens the map's context menu.
    ''' </summary>
    Private Sub Map_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Map.MouseDown
        ' Only the left button's start point is kept, and Map_MouseUp reads it to build the
        ' rectangle.
        If e.Button = MouseButtons.Left Then _MapMouseDownPoint = e.Location
    End Sub

    Private Sub Map_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Map.MouseUp
        ' The menu is shown only in pan mode; _ContextMenu_Opening still cancels it when the map
        ' has no layers.
        If e.Button = MouseButtons.Right AndAlso MapModus = eMapModus.Pan Then _ContextMenu.Show(Map, e.Location)
        ' While sketching, the map is invalidated so that Map_Paint draws the current line again.
        If _MapUserDrawing Then Map.Invalidate()
        If e.Button <> MouseButtons.Left Then Exit Sub
        ' The rectangle is padded by 3 pixels on each side, so a click without dragging still
        ' covers an area: a click at (100, 50) gives the rectangle from (97, 47) to (103, 53).
        Dim oRect = System.Drawing.Rectangle.FromLTRB(Math.Min(_MapMouseDownPoint.X, e.X) - 3, Math.Min(_MapMouseDownPoint.Y, e.Y) - 3, Math.Max(_MapMouseDownPoint.X, e.X) + 3, Math.Max(_MapMouseDownPoint.Y, e.Y) + 3)
        Select Case MapModus
            ' The state of the Control and Shift keys is handed to Selection as its last two
            ' arguments.
            Case eMapModus.SelectFeatures : Selection(SelectedLayerKey, Map.PixelToProj(oRect), (ModifierKeys And Keys.Control) = Keys.Control, (ModifierKeys And Keys.Shift) = Keys.Shift)
            Case eMapModus.Identify : ShowIdentify(SelectedLayerKey, Map.PixelToProj(oRect))
            ' A drag counts only if the padded rectangle is over 10 pixels both ways; otherwise a
            ' rectangle half the map's size around the click is used: on an 800 by 600 map, a
            ' click at (400, 300) shows (200, 150) to (600, 450).
            Case eMapModus.ZoomIn : Map.ViewExtents = Map.PixelToProj(If(oRect.Width > 10 AndAlso oRect.Height > 10, oRect, New System.Drawing.Rectangle(e.X - Map.Width \ 4, e.Y - Map.Height \ 4, Map.Width \ 2, Map.Height \ 2)))
            ' The new extent is twice the map's width and height and centred on the click, so one
            ' click halves the scale.
            Case eMapModus.ZoomOut : Map.ViewExtents = Map.PixelToProj(New System.Drawing.Rectangle(e.X - Map.Width, e.Y - Map.Height, Map.Width * 2, Map.Height * 2))
        End Select
    End Sub

    ''' <summary>The line or polygon being clicked for measuring, drawing or cutting.</summary>
    Private Sub Map_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Map.Paint
        ' DrawLines needs at least two points, hence the count above 1.
        If _MapUserDrawing AndAlso _MapUserPoints.Count > 1 Then e.Graphics.DrawLines(Pens.Red, _MapUserPoints.ToArray())
    End Sub

    Private Sub _ContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        ' With no layers, the menu is not opened at all.
        e.Cancel = Map.Layers.Count = 0
    End Sub

#End Region

#Region " Toolbar "

    Private Sub cmdAddFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddFile.Click
        AddLayer_Files(Nothing, True)
    End Sub

    Private Sub cmdOpenProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpenProject.Click
        OpenProjectFile()
    End Sub

    Private Sub cmdSaveProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSaveProject.Click
        SaveProjectFile()
    End Sub

    Private Sub cmdPan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPan.Click
        SetMapModus(eMapModus.Pan)
    End Sub

    Private Sub cmdZoomIn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdZoomIn.Click
        SetMapModus(eMapModus.ZoomIn)
    End Sub

    Private Sub cmdZoomOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdZoomOut.Click
        SetMapModus(eMapModus.ZoomOut)
    End Sub

    Private Sub cmdZoomAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdZoomAll.Click
        ZoomToFullExtent()
    End Sub

    Private Sub cmdIdentify_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdIdentify.Click
        SetMapModus(eMapModus.Identify)
    End Sub

    Private Sub cmdSelectFeatures_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSelectFeatures.Click
        SetMapModus(eMapModus.SelectFeatures)
    End Sub

    Private Sub devCreateShapeFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles devCreateShapeFile.Click
        CreateShapeFile(QueryLoadToProject:=True)
    End Sub

    Private Sub devStartDigitalisierung_Click(ByVal sender As Object, ByVal e As EventArgs) Handles devStartDigitalisierung.Click
        StartDigitization()
    End Sub

    Private Sub devMeasureLine_Click(ByVal sender As Object, ByVal e As EventArgs) Handles devMeasureLine.Click
        SetMapModus(eMapModus.MeasureLine)
    End Sub

    Private Sub devMeasurePolygon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles devMeasurePolygon.Click
        SetMapModus(eMapModus.MeasurePolygon)
    End Sub

    Private Sub devCutFeatures_Click(ByVal sender As Object, ByVal e As EventArgs) Handles devCutFeatures.Click
        SetMapModus(eMapModus.CutSelectedFeatures)
    End Sub

    ''' <summary>
    ''' Draws the layer chosen in the legend by categories: one per value of the field picked from its columns,
    ''' each with its filter expression and the symbolizer of the layer's feature type.
    ''' </summary>
    Private Sub devAddCategories_Click(ByVal sender As Object, ByVal e As EventArgs) Handles devAddCategories.Click
        ' The layer chosen in the legend must be a feature layer; GetFeatureLayerByKey yields
        ' Nothing otherwise.
        Dim oLayer As FeatureLayer = GetFeatureLayerByKey(SelectedLayerKey)
        ' Without a layer, or without columns to choose from, nothing happens.
        If oLayer Is Nothing OrElse oLayer.FeatureSet.DataTable.Columns.Count = 0 Then Exit Sub
        Dim oColumn As DataColumn
        Using oForm As New NORNERIO.Standard.Components.Forms.DevEx.frmInput With {.Title = _AppTitle, .HeaderText = "Kategorieen hinzufügen", .Label = "Feld:", .IsLabelVisible = True, .InputType = NORNERIO.Standard.Components.Forms.DevEx.frmInput.eInputType.ComboBox}
            For Each oColumn In oLayer.FeatureSet.DataTable.Columns
                oForm.AddItem(oColumn.ColumnName, oColumn.ColumnName)
            Next
            ' The first column is preselected, so confirming the dialog at once always names an
            ' existing column.
            oForm.Value = oLayer.FeatureSet.DataTable.Columns(0).ColumnName
            ' Cancelling leaves the layer's categories as they were.
            If oForm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            oColumn = oLayer.FeatureSet.DataTable.Columns(CStr(oForm.Value))
        End Using
        ' The old categories are removed only after a field was chosen, so the new ones replace
        ' them and do not add to them.
        oLayer.Symbology.ClearCategories()
        ' ToTable with True keeps distinct values only: a column holding A, B, A gives two
        ' categories.
        For Each oRow As DataRow In oLayer.FeatureSet.DataTable.DefaultView.ToTable(True, oColumn.ColumnName).Rows
            ' The invariant culture keeps the text of numbers and dates the same on every system.
            Dim oCategorie As New clsMapLayerCategorie(oColumn, Convert.ToString(oRow(0), Globalization.CultureInfo.InvariantCulture))
            Dim oCategory As FeatureCategory
            Select Case oLayer.FeatureSet.FeatureType
                Case DotSpatial.Data.FeatureType.Line : oCategory = New LineCategory(oCategorie.LineSymbolizer)
                Case DotSpatial.Data.FeatureType.Polygon : oCategory = New PolygonCategory(oCategorie.PolygonSymbolizer)
                ' Every feature type other than line or polygon gets a point category.
                Case Else : oCategory = New PointCategory(oCategorie.PointSymbolizer)
            End Select
            oCategory.FilterExpression = oCategorie.FilterExpression
            oLayer.Symbology.AddCategory(oCategory)
        Next
        Map.Invalidate()
    End Sub

#End Region

#Region " Data table and identify panels "

    Private ReadOnly Property DataTableLayerKey As String
        Get
            ' While the data table shows no layer, the key is "", and the requests below go to
            ' that key.
            Return If(Map_DataTable.FeatureLayer Is Nothing, "", Map_DataTable.FeatureLayer.Key)
        End Get
    End Property

    Private Sub Map_DataTable_CloseDataTable() Handles Map_DataTable.CloseDataTable
        CloseDataTable()
    End Sub

    Private Sub Map_DataTable_SelectionNew(ByVal Indexes As List(Of Integer)) Handles Map_DataTable.SelectionNew
        ' A new selection replaces the old one: it is cleared first and then filled with the rows
        ' sent.
        SelectionClear(False)
        SelectionAdd(DataTableLayerKey, Indices:=Indexes)
    End Sub

    Private Sub Map_DataTable_SelectionAdd(ByVal Indexes As List(Of Integer)) Handles Map_DataTable.SelectionAdd
        SelectionAdd(DataTableLayerKey, Indices:=Indexes)
    End Sub

    Private Sub Map_DataTable_SelectionRemove(ByVal Indexes As List(Of Integer)) Handles Map_DataTable.SelectionRemove
        SelectionRemove(DataTableLayerKey, Indices:=Indexes)
    End Sub

    Private Sub Map_DataTable_SelectionZoom() Handles Map_DataTable.SelectionZoom
        ZoomToSelection()
    End Sub

    Private Sub Map_DataTable_Identify(ByVal Indexes As List(Of Integer)) Handles Map_DataTable.Identify
        ShowIdentify(DataTableLayerKey, Indexes)
    End Sub

    Private Sub Map_DataTable_EditData() Handles Map_DataTable.EditData
        EditData(DataTableLayerKey, Map_DataTable.EditRecords)
    End Sub

    Private Sub Map_DataTable_AddField() Handles Map_DataTable.AddField
        AddShapeField(DataTableLayerKey)
    End Sub

    ''' <summary>
    ''' The data table and the identify panel share this handler and raise the same event.
    ''' </summary>
    Private Sub Map_DataTable_ShowEingabe(ByVal GUID_Daten As String) Handles Map_DataTable.ShowEingabe, Map_Identify.ShowEingabe
        RaiseEvent ShowEingabe(GUID_Daten)
    End Sub

    Private Sub Map_DataTable_ShowGroup(ByVal GUID_Group As String) Handles Map_DataTable.ShowGroup, Map_Identify.ShowGroup
        RaiseEvent ShowGroup(GUID_Group)
    End Sub

    Private Sub Map_DataTable_ShowAddIn(ByVal GUID_Daten As String, ByVal ID_AddIn As Integer) Handles Map_DataTable.ShowAddIn, Map_Identify.ShowAddIn
        RaiseEvent ShowAddIn(GUID_Daten, ID_AddIn)
    End Sub

    Private Sub Map_Identify_CloseIdentity() Handles Map_Identify.CloseIdentity
        CloseIdentify()
    End Sub

    ''' <summary>Shows the feature picked in the identify list in the identify layer of its kind.</summary>
    Private Sub Map_Identify_IdentifyFeatureChanged() Handles Map_Identify.IdentifyFeatureChanged
        ' The identify layers are made on first use; only the point set is checked, because
        ' SetIdentifyLayers creates them together.
        If _IdentifyFeatureset_Point Is Nothing Then SetIdentifyLayers(4.0R, 2.0R)
        ' All three sets are emptied, so only the newly picked feature stays highlighted.
        _IdentifyFeatureset_Point.Features.Clear()
        _IdentifyFeatureset_Line.Features.Clear()
        _IdentifyFeatureset_Polygons.Features.Clear()
        Dim oFeature = Map_Identify.IdentifyFeature
        If oFeature IsNot Nothing AndAlso oFeature.Geometry IsNot Nothing Then
            Select Case oFeature.FeatureType
                ' A copy of the geometry goes into the identify layer, so the source feature is
                ' not shared with it.
                Case DotSpatial.Data.FeatureType.Line : _IdentifyFeatureset_Line.AddFeature(oFeature.Geometry.Copy())
                Case DotSpatial.Data.FeatureType.Polygon : _IdentifyFeatureset_Polygons.AddFeature(oFeature.Geometry.Copy())
                ' Any feature type other than line or polygon goes into the point set.
                Case Else : _IdentifyFeatureset_Point.AddFeature(oFeature.Geometry.Copy())
            End Select
        End If
        ' The map is redrawn even when no feature is picked, so the old highlight disappears.
        Map.Invalidate()
    End Sub

#End Region

End Class
