' Exercises the desktop GIS. It starts with category filter expressions and hatch fills. It then
' hosts the map control in a shown 900×700 form and loads a freshly written five-point shapefile.
' Tests drive the control through its public methods, through toolbar buttons and panels reached
' by reflection, and through protected mouse handlers invoked on the inner DotSpatial map. Modal
' dialogs are answered from a 200 ms timer that finds the top modal form and fills or clicks it.
' Results are read from the view extents, the selection, internal DataTables, map snapshots, and
' the shapefile and dBASE bytes on disk.
Imports System.Drawing

' Part 023 (NORNERIO.Standard.DesktopGIS): the parts of the desktop GIS that build so far.
Public Class Part023Tests

    <Fact>
    Public Sub MapLayerCategorie_FilterExpressionQuotesOnlyTextValues()
        Dim t As New DataTable()
        t.Columns.Add("Art", GetType(String))
        t.Columns.Add("Anzahl", GetType(Integer))
        ' A text column gets its value in single quotes and an Integer column the bare value, each
        ' after the bracketed column name.
        Assert.Equal("[Art] = 'Eiche'", New NORNERIO.Standard.DesktopGIS.clsMapLayerCategorie(t.Columns("Art"), "Eiche").FilterExpression)
        Assert.Equal("[Anzahl] = 5", New NORNERIO.Standard.DesktopGIS.clsMapLayerCategorie(t.Columns("Anzahl"), "5").FilterExpression)
        Dim quoted = New NORNERIO.Standard.DesktopGIS.clsMapLayerCategorie(t.Columns("Art"), "O'Brien").FilterExpression
        ' The row is added only after the expression is built; Select finding exactly that row
        ' shows the apostrophe in O'Brien is escaped for the filter syntax.
        t.Rows.Add("O'Brien", 1)
        Assert.Single(t.Select(quoted))
    End Sub

    <Fact>
    Public Sub MapLayerCategorie_PartlyFilledPolygonGetsHatchPattern()
        Dim t As New DataTable()
        t.Columns.Add("Art", GetType(String))
        Dim cat As New NORNERIO.Standard.DesktopGIS.clsMapLayerCategorie(t.Columns("Art"), "Eiche")
        cat.FillColor = Color.Green
        ' A fill below 100 percent sets MustRefresh. The symbolizer then carries one hatch pattern
        ' whose style matches the percentage, drawn in the fill colour.
        cat.FillPercentage = 30
        Assert.True(cat.MustRefresh)
        Dim ps = cat.PolygonSymbolizer
        Dim hatch = Assert.IsType(Of DotSpatial.Symbology.HatchPattern)(Assert.Single(ps.Patterns))
        Assert.Equal(Drawing2D.HatchStyle.Percent30, hatch.HatchStyle)
        Assert.Equal(Color.Green.ToArgb(), hatch.ForeColor.ToArgb())
        ' At 100 percent the pattern list empties, and the colour moves to the plain polygon fill.
        cat.FillPercentage = 100
        Assert.Empty(cat.PolygonSymbolizer.Patterns)
        Assert.Equal(Color.Green.ToArgb(), cat.PolygonSymbolizer.FillColor.ToArgb())
    End Sub

    Private Shared Function WritePointShapefile() As String
        ' Each call writes into a new GUID-named folder under the temp path, so tests and second
        ' layers do not share file names.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "p023_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim fs As New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Point)
        fs.DataTable.Columns.Add("NR", GetType(Integer))
        fs.DataTable.Columns.Add("Name", GetType(String))
        Dim gf As New NetTopologySuite.Geometries.GeometryFactory()
        For i = 0 To 4
            ' Five points run diagonally: i from 0 to 4 gives (500000, 5700000) up to (500400,
            ' 5700400), 100 m apart on each axis, with NR = i and Name "P" & i.
            fs.AddFeature(gf.CreatePoint(New NetTopologySuite.Geometries.Coordinate(500000 + i * 100, 5700000 + i * 100))).DataRow.ItemArray = {i, "P" & i}
        Next
        ' EPSG 25832 has metre coordinates, so buffer widths, lengths and extents below are in
        ' metres.
        fs.Projection = DotSpatial.Projections.ProjectionInfo.FromEpsgCode(25832)
        Dim shp = IO.Path.Combine(dir, "punkte.shp")
        ' True overwrites; the projection saved alongside the shapefile lets GetLayerEPSG return
        ' 25832 later.
        fs.SaveAs(shp, True)
        Return shp
    End Function

    Private Shared Function Friendly(Of T)(owner As Object, name As String) As T
        ' Reads an instance property, public or not, by name, so tests reach the control's inner
        ' map, buttons, panels and grids; a name that does not exist makes GetProperty return
        ' Nothing and the call fail.
        Return CType(owner.GetType().GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(owner), T)
    End Function

    Private Shared Sub WithMap(job As Action(Of NORNERIO.Standard.DesktopGIS.Map_Control, String))
        Using frm As New Form With {.Width = 900, .Height = 700}
            Dim mc As New NORNERIO.Standard.DesktopGIS.Map_Control With {.Dock = DockStyle.Fill}
            frm.Controls.Add(mc)
            frm.Show()
            ' DoEvents lets the form create its handles and lay out the docked control before the
            ' job runs; disposing the form at the end disposes the control with it.
            Application.DoEvents()
            job(mc, WritePointShapefile())
        End Using
    End Sub

    <Fact>
    Public Sub MapControl_OpensEmpty()
        WithMap(Sub(mc, shp)
                    Assert.Equal(0, mc.LayerCount)
                    Assert.Equal(0, mc.SelectionCountFeatures)
                    Assert.True(Friendly(Of DotSpatial.Controls.Map)(mc, "Map").Visible)
                End Sub)
    End Sub

    <Fact>
    Public Sub MapControl_AddsShapefileLayer()
        WithMap(Sub(mc, shp)
                    Dim key = mc.AddLayer_File(shp, True)
                    Assert.NotEqual("", key)
                    Assert.Equal(1, mc.LayerCount)
                    ' AddLayer_File returns the layer's key, the handle the other calls take to
                    ' address that layer.
                    Assert.Equal(5, mc.GetFeatureLayerByKey(key).FeatureSet.Features.Count)
                    Assert.Equal(25832, mc.GetLayerEPSG(key))
                End Sub)
    End Sub

    <Fact>
    Public Sub MapControl_ZoomsToFullAndGivenExtent()
        WithMap(Sub(mc, shp)
                    mc.AddLayer_File(shp, True)
                    Dim map = Friendly(Of DotSpatial.Controls.Map)(mc, "Map")
                    mc.ZoomToFullExtent()
                    ' The full extent covers the bounding box of all five points, 500000–500400 by
                    ' 5700000–5700400.
                    Assert.True(map.ViewExtents.Contains(New DotSpatial.Data.Extent(500000, 5700000, 500400, 5700400)))
                    mc.ZoomToExtent(500000, 5700000, 500100, 5700100)
                    ' A 100 m box is requested; the range leaves room for the view to widen to the
                    ' control's aspect ratio.
                    Assert.InRange(map.ViewExtents.Width, 99, 300)
                End Sub)
    End Sub

    ' Job: "Auswahl exportieren" with a buffer width typed in its dialog writes the buffered selection as polygons.
    <Fact>
    Public Sub MapControl_ExportsSelectionWithTypedBuffer()
        WithMap(Sub(mc, shp)
                    Dim key = mc.AddLayer_File(shp, True)
                    ' The extent 499950–500250 holds points 0, 1 and 2 (500300 lies outside), so
                    ' three features are selected.
                    mc.SelectionAdd(key, Indices:=mc.GetIndices(key, New DotSpatial.Data.Extent(499950, 5699950, 500250, 5700250)))
                    Dim out = IO.Path.Combine(IO.Path.GetDirectoryName(shp), "auswahl.shp")
                    Dim Typed As Boolean
                    ' ExportShapeFile blocks in a modal dialog; this timer keeps ticking in that
                    ' modal loop and plays the user's part.
                    Dim Answer As New Timer With {.Interval = 200}
                    AddHandler Answer.Tick, Sub()
                                                ' The newest visible modal form is whatever is on
                                                ' top: the export dialog, or a message raised from
                                                ' it.
                                                Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                                Dim Dialog = TryCast(f, NORNERIO.Standard.DesktopGIS.frmExportShapeFile)
                                                If Dialog IsNot Nothing AndAlso Not Typed Then
                                                    Typed = True
                                                    Dialog.FileName = out
                                                    Dim Buffer = CType(Dialog.Controls.Find("txtBuffer", True)(0), NORNERIO.Standard.Controls.Eingabe)
                                                    ' The inner text box gets the focus first, so the
                                                    ' value is set as if it had been typed into the
                                                    ' field.
                                                    Part009MapTests.Descendants(Of TextBox)(Buffer).First().Focus()
                                                    Buffer.Value = "50"
                                                    ' after the tick: Mono's timer does not tick in its own tick, and a refusal opens a message
                                                    Dialog.BeginInvoke(Sub() StandInClickTests.MouseClick(Dialog.Controls.Find("cmdOK", True)(0)))
                                                ElseIf Dialog IsNot Nothing Then
                                                    ' still open: the typed width was refused
                                                    Dialog.Close()
                                                ElseIf f IsNot Nothing Then
                                                    ' Any other modal form, such as a message box, is
                                                    ' answered with its first button so the export can
                                                    ' finish.
                                                    Part009MapTests.Descendants(Of Button)(f).First().PerformClick()
                                                End If
                                            End Sub
                    Answer.Start()
                    ' The empty name and the 0 leave the file and the buffer to the dialog; the
                    ' call returns the path actually written.
                    Dim Result = mc.ExportShapeFile(key, "", 0, True)
                    Answer.Dispose()
                    Assert.Equal(out, Result)
                    Dim fs = DotSpatial.Data.FeatureSet.Open(out)
                    ' One buffered polygon is written per selected point, three in all.
                    Assert.Equal(3, fs.Features.Count)
                    ' a circle of 50 m: pi * 50 * 50 = 7854 square metres
                    Assert.All(fs.Features, Sub(x) Assert.InRange(x.Geometry.Area, 7000, 8000))
                End Sub)
    End Sub

    <Fact>
    Public Sub MapControl_SelectsFeaturesInExtent()
        WithMap(Sub(mc, shp)
                    Dim key = mc.AddLayer_File(shp, True)
                    mc.SelectionAdd(key, Indices:=mc.GetIndices(key, New DotSpatial.Data.Extent(499950, 5699950, 500250, 5700250)))
                    Assert.Equal(3, mc.SelectionCountFeatures)
                    ' Point 2 at 500200 lies inside the chosen extent, while point 3 at 500300
                    ' falls outside it.
                    Assert.True(mc.SelectionIsFeatureSelected(key, 2))
                    Assert.False(mc.SelectionIsFeatureSelected(key, 3))
                End Sub)
    End Sub

    <Fact>
    Public Sub MapControl_MeasuresClickedLine()
        WithMap(Sub(mc, shp)
                    mc.AddLayer_File(shp, True)
                    mc.ZoomToFullExtent()
                    ' In measure mode clicks on the map add line vertices, and a double-click ends
                    ' the line.
                    mc.SetMapModus(NORNERIO.Standard.DesktopGIS.Map_Control.eMapModus.MeasureLine)
                    Dim map = Friendly(Of DotSpatial.Controls.Map)(mc, "Map")
                    ' OnMouseClick and OnMouseDoubleClick are protected members of Control;
                    ' reflection invokes them on the map as if the user had clicked.
                    Dim click = GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Dim dbl = GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    ' ProjToPixel turns both map points into screen pixels under the current
                    ' full-extent view.
                    Dim p1 = map.ProjToPixel(New NetTopologySuite.Geometries.Coordinate(500000, 5700000))
                    Dim p2 = map.ProjToPixel(New NetTopologySuite.Geometries.Coordinate(500300, 5700400))
                    click.Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, p1.X, p1.Y, 0)})
                    click.Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, p2.X, p2.Y, 0)})
                    dbl.Invoke(map, {New MouseEventArgs(MouseButtons.Left, 2, p2.X, p2.Y, 0)})
                    Dim measure = Friendly(Of NORNERIO.Standard.DesktopGIS.Map_Measure)(mc, "Map_Measure")
                    ' The measurement lands in the private _MeasureTable, one row per Feldname
                    ' with its Wert.
                    Dim t = CType(measure.GetType().GetField("_MeasureTable", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(measure), DataTable)
                    Dim laenge = t.Select("Feldname = 'Linienlänge'").Single()("Wert").ToString()
                    Assert.EndsWith(" m", laenge)
                    ' The points differ by 300 m and 400 m, so the line is 500 m long. Separators
                    ' are removed before parsing, and ±10 m absorbs pixel rounding.
                    Assert.InRange(CDbl(laenge.Replace(" m", "").Replace(".", "").Replace(",", "")), 490, 510)
                End Sub)
    End Sub

    <Fact>
    Public Sub MapControl_MeasuresAfterIdentify()
        WithMap(Sub(mc, shp)
                    Dim key = mc.AddLayer_File(shp, True)
                    mc.ZoomToFullExtent()
                    ' Shows the development toolbar, where devMeasureLine sits.
                    mc.IsToolStripDevelopmentVisible = True
                    ' Identify works on the layer selected in the legend.
                    mc.GetFeatureLayerByKey(key).IsSelected = True
                    Dim map = Friendly(Of DotSpatial.Controls.Map)(mc, "Map")
                    Dim mouse = Function(name As String) GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Dim p1 = map.ProjToPixel(New NetTopologySuite.Geometries.Coordinate(500000, 5700000))
                    Dim p2 = map.ProjToPixel(New NetTopologySuite.Geometries.Coordinate(500300, 5700400))
                    Friendly(Of ToolStripButton)(mc, "cmdIdentify").PerformClick()
                    ' Identify reacts to a mouse down followed by a mouse up, not to a click
                    ' event.
                    mouse("OnMouseDown").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, p1.X, p1.Y, 0)})
                    mouse("OnMouseUp").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, p1.X, p1.Y, 0)})
                    Dim legende = Friendly(Of ComponentFactory.Krypton.Toolkit.KryptonSplitContainer)(mc, "SplitterLegende")
                    ' An identify result opens the legend's lower panel.
                    Assert.False(legende.Panel2Collapsed)
                    Friendly(Of ToolStripButton)(mc, "devMeasureLine").PerformClick()
                    ' The identify panel is closed: no empty area under the legend.
                    Assert.True(legende.Panel2Collapsed)
                    mouse("OnMouseClick").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, p1.X, p1.Y, 0)})
                    mouse("OnMouseClick").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, p2.X, p2.Y, 0)})
                    mouse("OnMouseDoubleClick").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 2, p2.X, p2.Y, 0)})
                    ' Measuring after an identify still brings up the measure panel.
                    Assert.True(Friendly(Of NORNERIO.Standard.DesktopGIS.Map_Measure)(mc, "Map_Measure").Visible)
                End Sub)
    End Sub

    <Fact>
    Public Sub MapControl_LegendLowerHalfOpenOnlyWithMeasureResult()
        WithMap(Sub(mc, shp)
                    mc.AddLayer_File(shp, True)
                    mc.ZoomToFullExtent()
                    mc.IsToolStripDevelopmentVisible = True
                    Dim map = Friendly(Of DotSpatial.Controls.Map)(mc, "Map")
                    Dim mouse = Function(name As String) GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Dim p1 = map.ProjToPixel(New NetTopologySuite.Geometries.Coordinate(500000, 5700000))
                    Dim p2 = map.ProjToPixel(New NetTopologySuite.Geometries.Coordinate(500300, 5700400))
                    Dim legende = Friendly(Of ComponentFactory.Krypton.Toolkit.KryptonSplitContainer)(mc, "SplitterLegende")
                    ' Selection mode produces no result, so the lower panel stays collapsed.
                    Friendly(Of ToolStripButton)(mc, "cmdSelectFeatures").PerformClick()
                    Assert.True(legende.Panel2Collapsed)
                    Friendly(Of ToolStripButton)(mc, "devMeasureLine").PerformClick()
                    ' Picking the measure tool alone does not open the lower panel either.
                    Assert.True(legende.Panel2Collapsed)
                    mouse("OnMouseClick").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, p1.X, p1.Y, 0)})
                    mouse("OnMouseClick").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, p2.X, p2.Y, 0)})
                    mouse("OnMouseDoubleClick").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 2, p2.X, p2.Y, 0)})
                    ' The finished measurement opens the lower half.
                    Assert.False(legende.Panel2Collapsed)
                    Friendly(Of ToolStripButton)(mc, "cmdPan").PerformClick()
                    ' Switching to pan closes it again.
                    Assert.True(legende.Panel2Collapsed)
                End Sub)
    End Sub

    <Fact>
    Public Sub MapControl_SavesAndOpensProject()
        WithMap(Sub(mc, shp)
                    mc.AddLayer_File(shp, True)
                    Dim prj = IO.Path.Combine(IO.Path.GetDirectoryName(shp), "karte.dspx")
                    ' The .dspx project refers to the layer's shapefile lying beside it.
                    mc.SaveProjectFile(prj)
                    Assert.True(IO.File.Exists(prj))
                    mc.ClearLayers()
                    Assert.Equal(0, mc.LayerCount)
                    ' Opening the project after ClearLayers restores the layer from its file, with
                    ' all five features.
                    mc.OpenProjectFile(prj)
                    Assert.Equal(1, mc.LayerCount)
                    Assert.Equal(5, mc.GetFeatureLayerByKey(mc.LayerKeys(0)).FeatureSet.Features.Count)
                End Sub)
    End Sub

    <Fact>
    Public Sub MapControl_DataTableShowsOnlySelectedFeatures()
        WithMap(Sub(mc, shp)
                    Dim key = mc.AddLayer_File(shp, True)
                    ' Rows 1 and 3 are selected by an index list, not by an extent.
                    mc.SelectionAdd(key, Indices:=New List(Of Integer) From {1, 3})
                    mc.ShowDataTable(key)
                    Dim dt = Friendly(Of NORNERIO.Standard.DesktopGIS.Map_DataTable)(mc, "Map_DataTable")
                    Dim grid = Friendly(Of NORNERIO.Standard.Controls.GridGroupingEx)(dt, "GridGrouping")
                    ' Without a filter the grid lists all five records.
                    Assert.Equal(5, grid.Table.FilteredRecords.Count)
                    ' The count line: the secondary header shows its description.
                    Assert.Contains(Part009MapTests.Descendants(Of Label)(Friendly(Of Control)(dt, "HeaderTable")), Function(l) l.Visible AndAlso l.Text = "5 Elemente (2 Elemente ausgewählt)")
                    ' ShowOnlySelected narrows the grid to P1 and P3; clearing it brings back all
                    ' five.
                    dt.ShowOnlySelected = True
                    Assert.Equal({"P1", "P3"}, grid.Table.FilteredRecords.Select(Function(r) CStr(r("Name"))).OrderBy(Function(n) n).ToArray())
                    dt.ShowOnlySelected = False
                    Assert.Equal(5, grid.Table.FilteredRecords.Count)
                End Sub)
    End Sub

    ' Job: in the attribute table "Bearbeitung starten", a value typed into a NR cell, "Änderungen übernehmen":
    ' the shapefile reads back with it; a value typed then dropped with "Änderungen verwerfen" is not written; out of the edit
    ' mode the cells are read-only again.
    <Fact>
    Public Sub MapControl_DataTableEditsValueIntoShapefile()
        WithMap(Sub(mc, shp)
                    ' ShowDataTable opens the attribute table for the key that AddLayer_File just
                    ' returned.
                    mc.ShowDataTable(mc.AddLayer_File(shp, True))
                    Dim dt = Friendly(Of NORNERIO.Standard.DesktopGIS.Map_DataTable)(mc, "Map_DataTable")
                    Dim Rows As DataGridView = Friendly(Of NORNERIO.Standard.Controls.GridGroupingEx)(dt, "GridGrouping").TableControl
                    Dim Button = Function(name As String) Friendly(Of ComponentFactory.Krypton.Toolkit.ButtonSpecAny)(dt, name)
                    ' A click on the first NR cell, the value typed, then the next row: False if the cell takes no input.
                    Dim Type = Function(value As String)
                                   Rows.CurrentCell = Rows.Rows(0).Cells("NR")
                                   ' BeginEdit returns False on a read-only cell, which is how the
                                   ' test tells whether edit mode is on.
                                   If Not Rows.BeginEdit(True) Then Return False
                                   Rows.EditingControl.Text = value
                                   ' Moving the current cell to the next row ends the edit and
                                   ' hands the typed text to the table.
                                   Rows.CurrentCell = Rows.Rows(1).Cells("NR")
                                   Return True
                               End Function
                    Button("cmdEditData").PerformClick()
                    Assert.True(Type("7"))
                    ' A pending change enables the commit button.
                    Assert.Equal(ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, Button("cmdEditDataCommit").Enabled)
                    Button("cmdEditDataCommit").PerformClick()
                    ' Reopening the shapefile from disk shows the commit wrote NR 7 into the first
                    ' feature.
                    Assert.Equal(7, CInt(DotSpatial.Data.FeatureSet.Open(shp).Features(0).DataRow("NR")))
                    ' After the commit the edit mode has ended, so the cell refuses input.
                    Assert.False(Type("8"))
                    Button("cmdEditData").PerformClick()
                    Assert.True(Type("9"))
                    Button("cmdEditDataCancel").PerformClick()
                    ' The cancelled 9 reaches neither the file nor the grid; both still show 7.
                    Assert.Equal(7, CInt(DotSpatial.Data.FeatureSet.Open(shp).Features(0).DataRow("NR")))
                    Assert.Equal(7, CInt(Rows.Rows(0).Cells("NR").Value))
                    ' After the cancel the edit mode has ended as well.
                    Assert.False(Type("8"))
                End Sub)
    End Sub

    ' Job: a layer chosen in the legend, "Kategorieen hinzufügen", the field "Name" picked in the dialog:
    ' one category per name, and each point is drawn in its category's colour.
    <Fact>
    Public Sub MapControl_AddsCategoriesByPickedField()
        WithMap(Sub(mc, shp)
                    Dim key = mc.AddLayer_File(shp, True)
                    mc.ZoomToFullExtent()
                    Dim layer = mc.GetFeatureLayerByKey(key)
                    AddCategories(mc, key, "Name")
                    ' One category per distinct Name, in value order, each a quoted text filter.
                    Assert.Equal({"[Name] = 'P0'", "[Name] = 'P1'", "[Name] = 'P2'", "[Name] = 'P3'", "[Name] = 'P4'"}, layer.Symbology.Categories.Select(Function(c) c.FilterExpression).ToArray())
                    Dim map = Friendly(Of DotSpatial.Controls.Map)(mc, "Map")
                    Using bmp = map.SnapShot()
                        ' Pixel (0, 0) lies away from every point, so it gives the background
                        ' colour.
                        Dim bg = bmp.GetPixel(0, 0)
                        For i = 0 To 4
                            Dim c = layer.Symbology.Categories(i).Symbolizer.DrawColor
                            Dim p = map.ProjToPixel(New NetTopologySuite.Geometries.Coordinate(500000 + i * 100, 5700000 + i * 100))
                            Dim px = bmp.GetPixel(p.X, p.Y)
                            ' Each point's pixel must show the category colour blended over the
                            ' background at 96/255. On a white background with a red channel of 0:
                            ' 255 + (0 − 255) × 96 \ 255 = 159, within ±3.
                            Assert.InRange(px.R, bg.R + (CInt(c.R) - bg.R) * 96 \ 255 - 3, bg.R + (CInt(c.R) - bg.R) * 96 \ 255 + 3)
                            Assert.InRange(px.G, bg.G + (CInt(c.G) - bg.G) * 96 \ 255 - 3, bg.G + (CInt(c.G) - bg.G) * 96 \ 255 + 3)
                            Assert.InRange(px.B, bg.B + (CInt(c.B) - bg.B) * 96 \ 255 - 3, bg.B + (CInt(c.B) - bg.B) * 96 \ 255 + 3)
                        Next
                    End Using
                End Sub)
    End Sub

    ' "Kategorieen hinzufügen" on the layer chosen in the legend, the field picked in the dialog.
    Private Shared Sub AddCategories(mc As NORNERIO.Standard.DesktopGIS.Map_Control, key As String, field As String)
        ' The development toolbar holds devAddCategories, which acts on the layer selected in the
        ' legend.
        mc.IsToolStripDevelopmentVisible = True
        mc.GetFeatureLayerByKey(key).IsSelected = True
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    ' The timer waits for the visible input form; the button's
                                    ' click blocks there until the form is answered.
                                    Dim f = Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.DevEx.frmInput)().FirstOrDefault(Function(x) x.Visible)
                                    If f Is Nothing Then Exit Sub
                                    ' The timer is stopped at once, so a later tick cannot answer
                                    ' the form a second time.
                                    Answer.Stop()
                                    Dim Box = Part009MapTests.Descendants(Of ComboBox)(f).First(Function(b) b.Visible)
                                    ' The field is found by its text among the combo box items and
                                    ' chosen by index.
                                    Box.SelectedIndex = Box.Items.Cast(Of Object).Select(Function(x) x.ToString).ToList.IndexOf(field)
                                    StandInClickTests.MouseClick(f.Controls.Find("cmdOK", True)(0))
                                End Sub
        Answer.Start()
        Friendly(Of ToolStripButton)(mc, "devAddCategories").PerformClick()
        ' The timer is disposed once the click has returned, after the dialog has closed.
        Answer.Dispose()
    End Sub

    Private Shared Function Looks(layer As DotSpatial.Symbology.FeatureLayer) As String()
        ' Each category becomes its filter plus its draw colour's ARGB value, so two layers, or
        ' one layer before and after, compare as string arrays.
        Return layer.Symbology.Categories.Select(Function(c) c.FilterExpression & " " & c.Symbolizer.DrawColor.ToArgb()).ToArray()
    End Function

    ' Job: categories added, "Projekt speichern", "Projekt laden": the layer comes back with its categories and colours.
    <Fact>
    Public Sub MapControl_ProjectKeepsCategories()
        WithMap(Sub(mc, shp)
                    Dim key = mc.AddLayer_File(shp, True)
                    AddCategories(mc, key, "Name")
                    Dim before = Looks(mc.GetFeatureLayerByKey(key))
                    Assert.Equal(5, before.Length)
                    Dim prj = IO.Path.Combine(IO.Path.GetDirectoryName(shp), "karte.dspx")
                    mc.SaveProjectFile(prj)
                    mc.ClearLayers()
                    mc.OpenProjectFile(prj)
                    ' The reopened layer has the same five filters and colours, in the same order.
                    Assert.Equal(before, Looks(mc.GetFeatureLayerByKey(mc.LayerKeys(0))))
                End Sub)
    End Sub

    ' Job: a layer with categories and labels saved as .dslx; "Darstellung laden" onto another layer gives it both.
    <Fact>
    Public Sub MapControl_DarstellungLadenCopiesCategoriesAndLabels()
        WithMap(Sub(mc, shp)
                    Dim key = mc.AddLayer_File(shp, True)
                    AddCategories(mc, key, "Name")
                    ' Labels take their text from the Name field.
                    mc.GetFeatureLayerByKey(key).LabelLayer.FieldName = "Name"
                    mc.LayerLabelVisible(key) = True
                    Dim dslx = IO.Path.Combine(IO.Path.GetDirectoryName(shp), "punkte.dslx")
                    ' LayerToFile returns the path it wrote, here the .dslx beside the shapefile.
                    Assert.Equal(dslx, mc.LayerToFile(key, dslx))
                    Dim key2 = mc.AddLayer_File(WritePointShapefile(), True)
                    ' The second layer, made from a new shapefile, starts without categories.
                    Assert.Empty(Looks(mc.GetFeatureLayerByKey(key2)))
                    ' LayerSymbologyLoad reports success and carries over the categories, the
                    ' label field and the label visibility.
                    Assert.True(mc.LayerSymbologyLoad(key2, dslx))
                    Assert.Equal(Looks(mc.GetFeatureLayerByKey(key)), Looks(mc.GetFeatureLayerByKey(key2)))
                    Assert.True(mc.LayerLabelVisible(key2))
                    Assert.Equal("Name", mc.GetFeatureLayerByKey(key2).LabelLayer.FieldName)
                End Sub)
    End Sub

    ' Job: "Beschriftung ein" from the layer's legend menu draws each point's name next to it; "aus" takes it away.
    <Fact>
    Public Sub MapControl_ShownLabelsDrawFieldText()
        WithMap(Sub(mc, shp)
                    Dim key = mc.AddLayer_File(shp, True)
                    mc.ZoomToFullExtent()
                    Dim layer = mc.GetFeatureLayerByKey(key)
                    layer.LabelLayer.FieldName = "Name"
                    layer.IsSelected = True
                    Dim map = Friendly(Of DotSpatial.Controls.Map)(mc, "Map")
                    Dim Shot = Function(item As String)
                                   ' The menu item's click handler is invoked directly, and a
                                   ' snapshot of the map is taken right after.
                                   layer.ContextMenuItems.First(Function(m) m.Name = item).ClickHandler.Invoke(Nothing, EventArgs.Empty)
                                   Return map.SnapShot()
                               End Function
                    ' The first shot has labels off and the second has them on; the Using block
                    ' disposes both bitmaps.
                    Using bmpOff = Shot("Beschriftung aus"), bmpOn = Shot("Beschriftung ein")
                        For i = 0 To 4
                            Dim p = map.ProjToPixel(New NetTopologySuite.Geometries.Coordinate(500000 + i * 100, 5700000 + i * 100))
                            Dim changed = 0
                            ' A 21 × 11 pixel area right of and below each point is compared,
                            ' clipped to the bitmap; more than 20 changed pixels count as a drawn
                            ' label.
                            For x = p.X To Math.Min(p.X + 20, bmpOn.Width - 1)
                                For y = p.Y To Math.Min(p.Y + 10, bmpOn.Height - 1)
                                    If bmpOn.GetPixel(x, y) <> bmpOff.GetPixel(x, y) Then changed += 1
                                Next
                            Next
                            Assert.True(changed > 20, "label of point " & i & ": " & changed)
                        Next
                    End Using
                End Sub)
    End Sub

    <Fact>
    Public Sub MapControl_PansWithLeftDrag()
        WithMap(Sub(mc, shp)
                    mc.AddLayer_File(shp, True)
                    mc.ZoomToFullExtent()
                    Dim map = Friendly(Of DotSpatial.Controls.Map)(mc, "Map")
                    Dim mouse = Function(name As String) GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    ' Pan mode makes a left drag move the view.
                    Friendly(Of ToolStripButton)(mc, "cmdPan").PerformClick()
                    ' a and b are the map points under the drag's start and end pixels, taken
                    ' before the view moves.
                    Dim before = map.ViewExtents.Clone(), a = map.PixelToProj(New Point(100, 100)), b = map.PixelToProj(New Point(160, 140))
                    mouse("OnMouseDown").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0)})
                    mouse("OnMouseMove").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 0, 160, 140, 0)})
                    mouse("OnMouseUp").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, 160, 140, 0)})
                    ' The view moved by the dragged distance: the map point under the mouse went with it.
                    Assert.Equal(before.MinX - (b.X - a.X), map.ViewExtents.MinX, 3)
                    ' b.Y − a.Y is negative because pixel y grows downward, so MaxY rises and the
                    ' map follows the mouse down the screen.
                    Assert.Equal(before.MaxY - (b.Y - a.Y), map.ViewExtents.MaxY, 3)
                End Sub)
    End Sub

    ''' <summary>Creates the empty shapefile neu with the control's button, answering its dialogs as the user does (type as offered, Yes to adding it).</summary>
    Private Shared Sub CreateShapefile(mc As NORNERIO.Standard.DesktopGIS.Map_Control, button As String, neu As String)
        ' While the button's click blocks, the timer answers each modal form in turn: the save
        ' dialog, the create dialog before and after its file name is set, and the closing
        ' question.
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                    ' The modal form's private owner field, read by reflection,
                                    ' holds a FileDialog while the platform's file dialog is open.
                                    Dim Owner = f?.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(f)
                                    Dim Dialog = TryCast(f, NORNERIO.Standard.DesktopGIS.frmCreateShapeFile)
                                    If TypeOf Owner Is FileDialog Then
                                        ' TestDb.OpenInFileDialog enters the new path into that
                                        ' file dialog.
                                        TestDb.OpenInFileDialog(Owner, neu)
                                    ElseIf Dialog IsNot Nothing AndAlso Dialog.FileName = "" Then
                                        ' the file name field's button opens the save dialog (after the tick: Mono's timer does not tick in its own tick)
                                        Dim Feld = Part009MapTests.Descendants(Of DevExpress.XtraEditors.ButtonEdit)(Dialog.Controls.Find("txtFileName", True)(0)).First()
                                        Dialog.BeginInvoke(Sub() Feld.PerformClick(Feld.Properties.Buttons(0)))
                                    ElseIf Dialog IsNot Nothing Then
                                        ' With a file name in place, OK creates the shapefile.
                                        StandInClickTests.MouseClick(Dialog.Controls.Find("cmdOK", True)(0))
                                    ElseIf f IsNot Nothing Then
                                        ' "Möchten Sie die neue Shape-Datei jetzt dem Projekt hinzufügen?"
                                        Part009MapTests.Descendants(Of Button)(f).First(Function(x) {"Ja", "Yes"}.Contains(x.Text.Replace("&", ""))).PerformClick()
                                    End If
                                End Sub
        Answer.Start()
        Friendly(Of ToolStripButton)(mc, button).PerformClick()
        Answer.Dispose()
    End Sub

    <Theory>
    <InlineData("cmdCreateShapeFile")>
    <InlineData("devCreateShapeFile")>
    Public Sub MapControl_CreatesEmptyShapefileAndAddsIt(button As String)
        WithMap(Sub(mc, shp)
                    Dim neu = IO.Path.Combine(IO.Path.GetDirectoryName(shp), "flaechen.shp")
                    CreateShapefile(mc, button, neu)
                    ' All four files are written, the projection file included.
                    For Each ext In {".shp", ".shx", ".dbf", ".prj"}
                        Assert.True(IO.File.Exists(IO.Path.ChangeExtension(neu, ext)), ext)
                    Next
                    ' an empty shapefile's headers give its length as 50 16-bit words (big-endian at byte 24)
                    For Each ext In {".shp", ".shx"}
                        ' Bytes 24–27 hold the file length in 16-bit words; 50 words are the
                        ' 100-byte header alone, so no record has been written.
                        Assert.Equal(New Byte() {0, 0, 0, 50}, IO.File.ReadAllBytes(IO.Path.ChangeExtension(neu, ext)).Skip(24).Take(4).ToArray())
                    Next
                    Assert.Equal(1, mc.LayerCount)
                    ' The file created through the dialog's default type is a polygon layer.
                    Assert.Equal(DotSpatial.Data.FeatureType.Polygon, mc.GetFeatureLayerByKey(mc.LayerKeys(0)).FeatureSet.FeatureType)
                End Sub)
    End Sub

    ' A square digitised in the first view of the new empty layer is stored as a square.
    <Fact>
    Public Sub MapControl_DigitisesPolygonIntoNewEmptyShapefile()
        WithMap(Sub(mc, shp)
                    Dim neu = IO.Path.Combine(IO.Path.GetDirectoryName(shp), "flaechen.shp")
                    CreateShapefile(mc, "devCreateShapeFile", neu)
                    Dim map = Friendly(Of DotSpatial.Controls.Map)(mc, "Map")
                    Dim mouse = Function(name As String) GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    ' Selecting the first legend entry picks the new layer for digitising.
                    Friendly(Of ListBox)(mc, "Legend").SelectedIndex = 0
                    Friendly(Of ToolStripButton)(mc, "devStartDigitalisierung").PerformClick()
                    ' A 200 × 200 pixel square; with equal map units per pixel on both axes, it is
                    ' a square in map units too.
                    Dim pts = {New Point(100, 100), New Point(300, 100), New Point(300, 300), New Point(100, 300)}
                    For Each p In pts
                        mouse("OnMouseClick").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
                    Next
                    ' The double-click on the last corner ends the polygon and writes it.
                    mouse("OnMouseDoubleClick").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 2, 100, 300, 0)})
                    ' Reopened from disk, the file holds exactly one feature.
                    Dim shape = Assert.Single(DotSpatial.Data.FeatureSet.Open(neu).Features).Geometry
                    Assert.Equal(shape.EnvelopeInternal.Width, shape.EnvelopeInternal.Height, 6)
                    Dim stored = shape.Coordinates
                    For i = 0 To 3
                        Assert.False(Double.IsNaN(stored(i).X))
                        ' Each stored vertex equals the map point under its clicked pixel, to 6
                        ' decimals.
                        Assert.Equal(map.PixelToProj(pts(i)).X, stored(i).X, 6)
                        Assert.Equal(map.PixelToProj(pts(i)).Y, stored(i).Y, 6)
                    Next
                    ' After a view is set and the window is resized, a square digitised is stored as a square too.
                    Friendly(Of ToolStripButton)(mc, "cmdZoomAll").PerformClick()
                    ' Zoom-all followed by a resize changes the view and the pixel scale; the
                    ' second polygon must still have equal width and height.
                    mc.FindForm().Size = New Size(750, 600)
                    Application.DoEvents()
                    For Each p In pts
                        mouse("OnMouseClick").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
                    Next
                    mouse("OnMouseDoubleClick").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 2, 100, 300, 0)})
                    ' The second digitised polygon is feature index 1.
                    Dim second = DotSpatial.Data.FeatureSet.Open(neu).Features(1).Geometry.EnvelopeInternal
                    Assert.Equal(second.Width, second.Height, 6)
                End Sub)
    End Sub

    ' Job: "Neue Shape-Datei anlegen", a polygon digitised into it, Identify on it: the grid shows its field Id from the .dbf.
    <Fact>
    Public Sub MapControl_IdentifiesFieldOfFeatureInNewShapefile()
        WithMap(Sub(mc, shp)
                    CreateShapefile(mc, "devCreateShapeFile", IO.Path.Combine(IO.Path.GetDirectoryName(shp), "flaechen.shp"))
                    Dim map = Friendly(Of DotSpatial.Controls.Map)(mc, "Map")
                    Dim mouse = Function(name As String) GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Friendly(Of ListBox)(mc, "Legend").SelectedIndex = 0
                    Friendly(Of ToolStripButton)(mc, "devStartDigitalisierung").PerformClick()
                    ' A triangle with corners (100,100), (300,120) and (200,300); the identify
                    ' point (200,170) lies inside it.
                    For Each p In {New Point(100, 100), New Point(300, 120), New Point(200, 300)}
                        mouse("OnMouseClick").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
                    Next
                    mouse("OnMouseDoubleClick").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 2, 200, 300, 0)})
                    Friendly(Of ToolStripButton)(mc, "cmdIdentify").PerformClick()
                    mouse("OnMouseDown").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, 200, 170, 0)})
                    mouse("OnMouseUp").Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, 200, 170, 0)})
                    Dim identify = Friendly(Of NORNERIO.Standard.DesktopGIS.Map_Identify)(mc, "Map_Identify")
                    Dim t = CType(identify.GetType().GetField("_IdentifyFeatureTable", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(identify), DataTable)
                    ' The feature table lists one row per field; the newly created file's only
                    ' field is Id.
                    Assert.Equal({"Id"}, t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Feldname"))).ToArray())
                End Sub)
    End Sub

    ' Job: "Shape-Datei Attributfeld hinzufügen" (String, Feldgröße 20) on an own shapefile with Name C20 / Nr N5:
    ' the saved .dbf has the new field as C20 and keeps the widths of its own fields.
    <Fact>
    Public Sub MapControl_AddedFieldAndOwnFieldsKeepTheirWidths()
        WithMap(Sub(mc, shp)
                    Dim own = IO.Path.Combine(IO.Path.GetDirectoryName(shp), "eigen.shp")
                    ' Writes Name as a character field of width 20 and Nr as a numeric field of
                    ' width 5, outside the map control.
                    Using w = NetTopologySuite.IO.Esri.Shapefile.OpenWrite(own, New NetTopologySuite.IO.Esri.Shapefiles.Writers.ShapefileWriterOptions(NetTopologySuite.IO.Esri.ShapeType.Point, {New NetTopologySuite.IO.Esri.Dbf.Fields.DbfCharacterField("Name", 20), New NetTopologySuite.IO.Esri.Dbf.Fields.DbfNumericInt32Field("Nr", 5)}))
                        w.Write(New NetTopologySuite.Features.Feature(New NetTopologySuite.Geometries.Point(8, 49), New NetTopologySuite.Features.AttributesTable From {{"Name", "Eiche"}, {"Nr", 7}}))
                    End Using
                    mc.AddLayer_File(own, True)
                    ' The dialog is answered with the field name Typ and the size 20.
                    AddShapeField(mc, "Typ", "20")
                    ' The .dbf keeps both of its own fields at their widths and appends Typ as
                    ' C20.
                    Assert.Equal({"Name C20", "Nr N5", "Typ C20"}, DbfFields(own))
                End Sub)
    End Sub

    ''' <summary>"Shape-Datei Attributfeld hinzufügen" on the first layer: the field's name and Feldgröße (String), then OK.</summary>
    Private Shared Sub AddShapeField(mc As NORNERIO.Standard.DesktopGIS.Map_Control, name As String, size As String)
        ' The dialog acts on the layer selected in the legend; the first entry is the only layer
        ' here.
        Friendly(Of ListBox)(mc, "Legend").SelectedIndex = 0
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    ' Only the create-field dialog is answered; any other modal
                                    ' form is left alone.
                                    Dim f = TryCast(Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible), NORNERIO.Standard.DesktopGIS.frmCreateShapeField)
                                    If f Is Nothing Then Return
                                    Answer.Stop()
                                    ' The fields are set late-bound through CObj, so their Value
                                    ' property is used without naming their type.
                                    CObj(f.Controls.Find("txtFieldName", True)(0)).Value = name
                                    CObj(f.Controls.Find("txtFieldSize", True)(0)).Value = size
                                    StandInClickTests.MouseClick(f.Controls.Find("cmdOK", True)(0))
                                End Sub
        Answer.Start()
        Friendly(Of ToolStripButton)(mc, "cmdAddShapeField").PerformClick()
        Answer.Dispose()
    End Sub

    ''' <summary>The dBASE header's fields as "name type width": 32-byte field descriptors from byte 32 (name, type at 11, width at 16).</summary>
    Private Shared Function DbfFields(shp As String) As String()
        Dim dbf = IO.File.ReadAllBytes(IO.Path.ChangeExtension(shp, ".dbf"))
        ' Bytes 8–9 give the header length, little-endian: 32 main bytes, 32 per field and one
        ' terminator, so 3 fields give 129 and (129 − 33) \ 32 = 3. For field i the name sits at
        ' 32 + 32i, the type at 43 + 32i and the width at 48 + 32i.
        Return Enumerable.Range(0, (dbf(8) + dbf(9) * 256 - 33) \ 32).Select(Function(i) System.Text.Encoding.ASCII.GetString(dbf, 32 + i * 32, 11).TrimEnd(ChrW(0)) & " " & ChrW(dbf(43 + i * 32)) & dbf(48 + i * 32)).ToArray()
    End Function

    ' Job: "Shape-Datei Attributfeld hinzufügen" on an own polygon shapefile in Windows ANSI (language driver 0x57,
    ' no .cpg): the set is saved with the new field and reads back with its umlauts, whole.
    <Fact>
    Public Sub MapControl_AddsFieldToAnsiShapefileWithoutCpg()
        WithMap(Sub(mc, shp)
                    Dim own = IO.Path.Combine(IO.Path.GetDirectoryName(shp), "ansi.shp")
                    ' Code page 1252 stores the umlauts of the name as single ANSI bytes.
                    Using w = NetTopologySuite.IO.Esri.Shapefile.OpenWrite(own, New NetTopologySuite.IO.Esri.Shapefiles.Writers.ShapefileWriterOptions(NetTopologySuite.IO.Esri.ShapeType.Polygon, {New NetTopologySuite.IO.Esri.Dbf.Fields.DbfCharacterField("Name", 20), New NetTopologySuite.IO.Esri.Dbf.Fields.DbfNumericInt32Field("Nr", 5)}) With {.Encoding = System.Text.Encoding.GetEncoding(1252)})
                        w.Write(New NetTopologySuite.Features.Feature(New NetTopologySuite.IO.WKTReader().Read("POLYGON((8 49, 9 49, 9 50, 8 49))"), New NetTopologySuite.Features.AttributesTable From {{"Name", "Süßkirsche Hügelrand"}, {"Nr", 7}}))
                    End Using
                    ' With the .cpg deleted, the header byte is the only hint to the encoding.
                    IO.File.Delete(IO.Path.ChangeExtension(own, ".cpg"))
                    Using Dbf = IO.File.OpenWrite(IO.Path.ChangeExtension(own, ".dbf"))
                        ' Offset 29 of a dBASE header is the language driver byte, set here to
                        ' 0x57.
                        Dbf.Position = 29
                        Dbf.WriteByte(&H57)
                    End Using
                    mc.AddLayer_File(own, True)
                    AddShapeField(mc, "Art", "15")
                    ' After the save the original fields keep their widths, and Art is appended as
                    ' C15.
                    Assert.Equal({"Name C20", "Nr N5", "Art C15"}, DbfFields(own))
                    ' The name reads back with every umlaut intact, so the save kept the file's
                    ' encoding.
                    Assert.Equal("Süßkirsche Hügelrand", CStr(DotSpatial.Data.FeatureSet.Open(own).Features(0).DataRow("Name")))
                End Sub)
    End Sub

    <Fact>
    Public Sub MapControl_ZoomsToSelectionWidenedByATenth()
        WithMap(Sub(mc, shp)
                    ' EPSG 4326 has coordinates in degrees, so the view widths and margins below
                    ' are in degrees.
                    Dim fs As New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Point) With {.Projection = DotSpatial.Projections.ProjectionInfo.FromEpsgCode(4326)}
                    fs.DataTable.Columns.Add("NR", GetType(Integer))
                    For i = 0 To 2
                        ' The points are (8, 49), (8.15, 49.035) and (8.3, 49.07).
                        fs.AddFeature(New NetTopologySuite.Geometries.GeometryFactory().CreatePoint(New NetTopologySuite.Geometries.Coordinate(8 + i * 0.15, 49 + i * 0.035))).DataRow("NR") = i
                    Next
                    Dim wgs = IO.Path.Combine(IO.Path.GetDirectoryName(shp), "wgs.shp")
                    fs.SaveAs(wgs, True)
                    Dim key = mc.AddLayer_File(wgs, True)
                    Dim map = Friendly(Of DotSpatial.Controls.Map)(mc, "Map")
                    ' The extent 7.9–8.4 by 48.9–49.1 holds all three points.
                    mc.SelectionAdd(key, Indices:=mc.GetIndices(key, New DotSpatial.Data.Extent(7.9, 48.9, 8.4, 49.1)))
                    Friendly(Of ToolStripButton)(mc, "cmdZoomToSelection").PerformClick()
                    Assert.True(map.ViewExtents.Contains(New DotSpatial.Data.Extent(8, 49, 8.3, 49.07)))
                    ' The selection is 0.30 wide; a tenth added on each side gives 0.30 + 2 × 0.03
                    ' = 0.36.
                    Assert.Equal(0.36, map.ViewExtents.Width, 3)
                    ' one point: a margin of a fraction of a degree
                    mc.SelectionClear(True)
                    ' After the selection is cleared, only point 1 is selected, by index.
                    mc.SelectionAdd(key, Index:=1)
                    Friendly(Of ToolStripButton)(mc, "cmdZoomToSelection").PerformClick()
                    ' A single point has no extent of its own, yet the zoom gives a view between
                    ' 0.001 and 0.1 degrees wide.
                    Assert.InRange(map.ViewExtents.Width, 0.001, 0.1)
                End Sub)
    End Sub

End Class
