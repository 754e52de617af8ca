' Handles the map form's input: the apply button, keys, mouse, repaint, view changes, vector
' visibility and image export. The mouse handlers work together through _MapFunction. MouseDown
' stores the press point and starts a rectangle, and MouseMove tracks the cursor for the rubber
' band. MouseClick adds points or vertices, or recenters on a plain click; MouseDoubleClick
' finishes lines and polygons, MouseUp finishes rectangles, and Paint draws the pending shape.
' Vertices stay pixel positions in _User_Points until a geometry is completed and converted to map
' coordinates.
#Region "Imports"

Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMapTypes
Imports DotSpatial.Topology
Imports DotSpatial.Controls
Imports System.Drawing.Drawing2D

Imports NORNERIO.Standard.DATA
Imports DotSpatial.Symbology
Imports DotSpatial.Data
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Forms
Imports NORNERIO.MultiBaseCS.Options
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.TourExplorer

#End Region

Partial Public Class frmMap
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Closes the form with a result that depends on the control mode. In the point display mode it
    ''' acts only when editing is allowed and raises ApplyCoordinates. In digitizing mode it raises
    ''' ApplyGeometries. Any other mode leaves the click without effect, and any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Try
            Select Case _MapControlModus
                Case clsMap.eMapControlModus.Fundpunktanzeige
                    'Fundpunktanzeige
                    If _AllowEdit Then
                        'Koordinaten stehen zur Bearbeitung bereit
                        'Nachfragen, ob diese Koordinaten übertragen werden sollen
                        If _Optionen.LocalizationSettings.IsConfirmCoordinate Then
                            ' A No answer returns at once, so the form stays open and the user can
                            ' keep adjusting the coordinate.
                            If MessageBox.Show("Möchten Sie die gewählte Koordinate übernehmen?", Application.Version.AppTitle,
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                                _ApplyCoordinates = False
                                Return
                            Else
                                _ApplyCoordinates = True
                            End If
                        Else
                            _ApplyCoordinates = True
                        End If

                        ' The form is hidden before the event is raised, so subscribers read the
                        ' coordinates while the map is no longer shown.
                        If _frmWait IsNot Nothing Then _frmWait.Visible = False
                        Me.Hide()
                        GC.Collect()

                        If _ApplyCoordinates Then
                            RaiseEvent ApplyCoordinates()
                            ' For a form shown with ShowDialog, setting DialogResult ends the
                            ' dialog with that result.
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                        Else
                            Me.DialogResult = Windows.Forms.DialogResult.Cancel
                        End If
                    End If

                Case clsMap.eMapControlModus.Digitalisierung
                    ' With no digitized geometry there is nothing to hand over, so the button does
                    ' nothing and the form stays open.
                    If UserGeometrieCount = 0 Then Return

                    'Nachfragen, ob diese Koordinaten übertragen werden sollen
                    If _Optionen.LocalizationSettings.IsConfirmCoordinate Then
                        ' Only the question text differs, plural or singular, depending on how
                        ' many user geometries exist; both answers lead to the same flags.
                        If UserGeometrieCount > 1 Then
                            If MessageBox.Show("Möchten Sie die erstellten Geometrieobjekte übernehmen?", Application.Version.AppTitle,
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                                _ApplyGeometries = False
                                Return
                            Else
                                _ApplyGeometries = True
                            End If
                        Else
                            If MessageBox.Show("Möchten Sie das erstellte Geometrieobjekt übernehmen?", Application.Version.AppTitle,
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                                _ApplyGeometries = False
                                Return
                            Else
                                _ApplyGeometries = True
                            End If
                        End If
                    Else
                        _ApplyGeometries = True
                    End If

                    ' Same closing order as the coordinate case: hide first, then raise
                    ' ApplyGeometries, then set the dialog result.
                    If _frmWait IsNot Nothing Then _frmWait.Visible = False
                    Me.Hide()
                    GC.Collect()

                    If _ApplyGeometries = True Then
                        RaiseEvent ApplyGeometries()
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    End If

            End Select

        Catch ex As Exception

        End Try
    End Sub


    Private Sub Map_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Map.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.F
                    ' Ctrl+F is honoured only while the split container's first panel is
                    ' collapsed; otherwise the key is ignored.
                    If e.Control AndAlso KryptonSplitContainer.Panel1Collapsed Then
                        'Suchfeld einblenden bzw. ausblenden
                        ChangeSearchPlacesVisible()
                    End If
            End Select
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Left clicks act according to the current map function; right clicks undo the last vertex
    ''' while drawing a line or polygon.
    ''' </summary>
    Private Sub Map_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseClick
        Try
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Left
                    Select Case _MapFunction
                        Case clsMap.eMapFunction.SetPoint
                            'Punkt setzen
                            Dim vPoint As Coordinate = Map.PixelToProj(e.Location)
                            ' The clicked pixel is converted to map coordinates and passed on with
                            ' the map's PROJ4 string. The tool then falls back to Pan, so each
                            ' activation of SetPoint places exactly one point.
                            SetNewFundpunkt(vPoint.X, vPoint.Y, _MapPROJ4)
                            Map.Refresh()
                            SetNewMapFunction(clsMap.eMapFunction.Pan)
                            SetButtonsEnabled()

                        Case clsMap.eMapFunction.Pan
                            ' _MapClickPoint was stored by Map_MouseDown, so equal positions mean
                            ' the mouse did not move between press and click. A drag is left to
                            ' the map's own panning, and only a plain click recenters.
                            If _MapClickPoint.X = e.X And _MapClickPoint.Y = e.Y Then
                                'Point Extent um den geklickten Punkt erstellen
                                Dim vPoint As Coordinate = Map.PixelToProj(e.Location)
                                Dim vDiffX As Double = Math.Abs(Map.ViewExtents.MaxX - Map.ViewExtents.MinX)
                                Dim vDiffY As Double = Math.Abs(Map.ViewExtents.MaxY - Map.ViewExtents.MinY)
                                ' Keeps the current view size and centres it on the clicked point.
                                ' Example: a view from X 1000 to 3000 gives vDiffX 2000; a click
                                ' at X 2500 yields the extent 1500 to 3500.
                                Dim vRect As Extent = New Extent(vPoint.X - vDiffX / 2, vPoint.Y - vDiffY / 2, vPoint.X + vDiffX / 2, vPoint.Y + vDiffY / 2)
                                ZoomToRect(vRect, _MapPROJ4)
                            End If

                        Case clsMap.eMapFunction.DrawLine
                            If e.Button = Windows.Forms.MouseButtons.Left Then
                                ' Vertices are stored as pixel locations; they become map
                                ' coordinates only when the shape is finished in
                                ' Map_MouseDoubleClick.
                                _User_Points.Add(e.Location)
                            Else
                                _User_Points.RemoveAt(_User_Points.Count - 1)
                                Map.Invalidate()
                            End If

                        Case clsMap.eMapFunction.DrawPolygon
                            If e.Button = Windows.Forms.MouseButtons.Left Then
                                _User_Points.Add(e.Location)
                            Else
                                _User_Points.RemoveAt(_User_Points.Count - 1)
                                Map.Invalidate()
                            End If

                        Case clsMap.eMapFunction.DrawPoint
                            ' When only one user geometry is allowed, any existing line, point or
                            ' polygon is removed before the new point is added.
                            If UserGeometrieCount > 0 And _AllowUserDrawOnlyOne Then
                                ClearUserObjects()
                            End If
                            ' The point is created directly in the map's projected coordinates,
                            ' and the feature set is tagged with the same PROJ4 string each time.
                            Dim vFeat As New Feature(New NetTopologySuite.Geometries.Point(Map.PixelToProj(e.Location)))
                            _FeatureSet_User_Points.Features.Add(vFeat)
                            _FeatureSet_User_Points.ProjectionString = _MapPROJ4
                            Map.Refresh()
                            SetButtonsEnabled()

                    End Select
                    ' Resetting to (0,0) ensures the pan test above needs a fresh MouseDown before
                    ' it can match again.
                    _MapClickPoint = New System.Drawing.Point


                Case Windows.Forms.MouseButtons.Right
                    Select Case _MapFunction
                        Case clsMap.eMapFunction.DrawLine
                            ' Removes the most recently placed vertex. With an empty list
                            ' RemoveAt(-1) throws, and the empty Catch leaves the list as it was.
                            _User_Points.RemoveAt(_User_Points.Count - 1)
                            Map.Invalidate()

                        Case clsMap.eMapFunction.DrawPolygon
                            _User_Points.RemoveAt(_User_Points.Count - 1)
                            Map.Invalidate()

                    End Select

            End Select

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Finishes a line or polygon from the vertices collected by Map_MouseClick. The first click of
    ''' the double-click has already added its vertex there.
    ''' </summary>
    Private Sub Map_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseDoubleClick
        Try
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Left
                    Select Case _MapFunction
                        Case clsMap.eMapFunction.DrawLine
                            ' A line needs at least two vertices; fewer are discarded without
                            ' creating a feature.
                            If _User_Points.Count < 2 Then
                                _User_Points.Clear()
                                Return
                            End If
                            ' Converts every stored pixel vertex to map coordinates at the current
                            ' view. The view must not have changed since the vertices were
                            ' clicked, otherwise they land elsewhere.
                            Dim vPointList(_User_Points.Count - 1) As Coordinate
                            For iPoint As Integer = 0 To _User_Points.Count - 1
                                vPointList(iPoint) = Map.PixelToProj(_User_Points(iPoint))
                            Next
                            If UserGeometrieCount > 0 And _AllowUserDrawOnlyOne Then
                                ClearUserObjects()
                            End If
                            Dim vFeat As New Feature(New LineString(vPointList))
                            _FeatureSet_User_Lines.Features.Add(vFeat)
                            _FeatureSet_User_Lines.ProjectionString = _MapPROJ4
                            ' Clearing the pixel list ends the pending rubber band, so the next
                            ' click starts a new line.
                            _User_Points.Clear()
                            Map.Refresh()
                            SetButtonsEnabled()

                        Case clsMap.eMapFunction.DrawPolygon
                            ' A polygon needs at least three vertices; fewer are dropped.
                            If _User_Points.Count < 3 Then
                                _User_Points.Clear()
                                Return
                            End If
                            Dim vPointList(_User_Points.Count - 1) As Coordinate
                            For iPoint As Integer = 0 To _User_Points.Count - 1
                                vPointList(iPoint) = Map.PixelToProj(_User_Points(iPoint))
                            Next
                            If UserGeometrieCount > 0 And _AllowUserDrawOnlyOne Then
                                ClearUserObjects()
                            End If

                            ' The ring is built from the clicked vertices in click order, as they
                            ' were converted above.
                            Dim vFeat As New Feature(New Polygon(New LinearRing(vPointList.ToArray())))
                            _FeatureSet_User_Polygons.Features.Add(vFeat)
                            _FeatureSet_User_Polygons.ProjectionString = _MapPROJ4
                            _User_Points.Clear()
                            Map.Refresh()
                            SetButtonsEnabled()

                    End Select
            End Select

        Catch ex As Exception

        End Try
    End Sub


    Private Sub Map_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseDown
        Try
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Left
                    ' Stores the press location for the plain-click test in Map_MouseClick,
                    ' whatever tool is active.
                    _MapClickPoint = e.Location

                    Select Case _MapFunction
                        Case clsMap.eMapFunction.DrawRect
                            ' Starts a rubber-band rectangle: the anchor is the press point and
                            ' the rectangle starts empty. _User_Drawing lets Map_Paint draw it
                            ' until MouseUp.
                            _User_Point_Start = e.Location
                            _User_Rect = Rectangle.Empty
                            _User_Drawing = True
                            Map.Invalidate()

                    End Select

            End Select

        Catch ex As Exception

        End Try
    End Sub


    Private Sub Map_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseMove
        Try
            ' Every move converts the cursor to map coordinates and hands the latest value to
            ' TimerCoords through its Tag. The timer is only switched on here, never off.
            Dim vCoord As Coordinate = Map.PixelToProj(e.Location)
            If Not TimerCoords.Enabled Then TimerCoords.Enabled = True
            TimerCoords.Tag = vCoord

            Select Case _MapFunction
                Case clsMap.eMapFunction.DrawRect
                    ' Normalises the rectangle so width and height are never negative. Example:
                    ' anchor (200,150) and cursor (120,180) give X 120, Y 150, width 80, height
                    ' 30.
                    _User_Rect.Width = Math.Abs(e.X - _User_Point_Start.X)
                    _User_Rect.Height = Math.Abs(e.Y - _User_Point_Start.Y)
                    _User_Rect.X = Math.Min(e.X, _User_Point_Start.X)
                    _User_Rect.Y = Math.Min(e.Y, _User_Point_Start.Y)
                    Map.Invalidate()

                Case clsMap.eMapFunction.DrawLine, clsMap.eMapFunction.DrawPolygon
                    ' Only the current cursor is stored; Map_Paint draws the segment from the last
                    ' vertex to this point.
                    _User_Point_Current = e.Location
                    Map.Invalidate()
            End Select

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Completes a rectangle drawn in DrawRect mode and turns it into a user polygon.
    ''' </summary>
    Private Sub Map_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseUp
        Try
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Left
                    Select Case _MapFunction
                        Case clsMap.eMapFunction.DrawRect
                            'Polygon erzeugen
                            If e.X = _User_Point_Start.X Or e.Y = _User_Point_Start.Y Then
                                _User_Drawing = False
                                Map.Invalidate()
                                Return
                            End If
                            ' Five corners are used: press point, (start X, release Y), release
                            ' point, (release X, start Y), and the press point again. Repeating
                            ' the first corner closes the ring.
                            Dim vPointList(5 - 1) As Coordinate
                            vPointList(0) = Map.PixelToProj(New System.Drawing.Point(_User_Point_Start.X, _User_Point_Start.Y))
                            vPointList(1) = Map.PixelToProj(New System.Drawing.Point(_User_Point_Start.X, e.Y))
                            vPointList(2) = Map.PixelToProj(New System.Drawing.Point(e.X, e.Y))
                            vPointList(3) = Map.PixelToProj(New System.Drawing.Point(e.X, _User_Point_Start.Y))
                            vPointList(4) = Map.PixelToProj(New System.Drawing.Point(_User_Point_Start.X, _User_Point_Start.Y))
                            If UserGeometrieCount > 0 And _AllowUserDrawOnlyOne Then
                                ClearUserObjects()
                            End If

                            Dim vFeat As New Feature(New Polygon(New LinearRing(vPointList.ToArray())))
                            _FeatureSet_User_Polygons.Features.Add(vFeat)
                            _FeatureSet_User_Polygons.ProjectionString = _MapPROJ4
                            ' Ends rubber-band drawing so Map_Paint stops drawing the outline once
                            ' the polygon feature exists.
                            _User_Drawing = False
                            _User_Points.Clear()
                            Map.Refresh()
                            SetButtonsEnabled()
                    End Select
            End Select

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Draws the pending shape over the map in pixel coordinates, using the user pen's colour, dash
    ''' style and width. It draws only while _User_Drawing is True.
    ''' </summary>
    Private Sub Map_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Map.Paint
        Try
            Select Case _MapFunction
                Case clsMap.eMapFunction.DrawRect
                    ' The rectangle drawn here is the normalised one maintained by Map_MouseMove.
                    If _User_Drawing Then
                        Using _User_Pen As New Pen(_User_Pen_Color)
                            _User_Pen.DashStyle = _User_Pen_DashStyle
                            _User_Pen.Width = _User_Pen_Width
                            e.Graphics.DrawRectangle(_User_Pen, _User_Rect)
                        End Using
                    End If

                Case clsMap.eMapFunction.DrawLine
                    If _User_Drawing And _User_Points.Count > 0 Then
                        If _User_Points.Count > 1 Then
                            ' Each segment between consecutive vertices gets its own pen, which
                            ' the Using block disposes after drawing.
                            For iLine As Integer = 1 To _User_Points.Count - 1
                                Using _User_Pen As New Pen(_User_Pen_Color)
                                    _User_Pen.DashStyle = _User_Pen_DashStyle
                                    _User_Pen.Width = _User_Pen_Width
                                    e.Graphics.DrawLine(_User_Pen, _User_Points(iLine - 1), _User_Points(iLine))
                                End Using
                            Next
                        End If

                        Using _User_Pen As New Pen(_User_Pen_Color)
                            _User_Pen.DashStyle = _User_Pen_DashStyle
                            _User_Pen.Width = _User_Pen_Width
                            ' The rubber-band segment from the last vertex to the current cursor;
                            ' the count check above guarantees the last index exists.
                            e.Graphics.DrawLine(_User_Pen, _User_Points(_User_Points.Count - 1), _User_Point_Current)
                        End Using

                    End If

                Case clsMap.eMapFunction.DrawPolygon
                    If _User_Drawing And _User_Points.Count > 0 Then
                        If _User_Points.Count > 1 Then
                            For iLine As Integer = 1 To _User_Points.Count - 1
                                Using _User_Pen As New Pen(_User_Pen_Color)
                                    _User_Pen.DashStyle = _User_Pen_DashStyle
                                    _User_Pen.Width = _User_Pen_Width
                                    e.Graphics.DrawLine(_User_Pen, _User_Points(iLine - 1), _User_Points(iLine))
                                End Using
                            Next
                        End If

                        Using _User_Pen As New Pen(_User_Pen_Color)
                            _User_Pen.DashStyle = _User_Pen_DashStyle
                            _User_Pen.Width = _User_Pen_Width
                            e.Graphics.DrawLine(_User_Pen, _User_Points(_User_Points.Count - 1), _User_Point_Current)
                        End Using

                        Using _User_Pen As New Pen(_User_Pen_Color)
                            _User_Pen.DashStyle = _User_Pen_DashStyle
                            _User_Pen.Width = _User_Pen_Width
                            ' Also draws the closing edge from the first vertex to the cursor, so
                            ' the user sees the polygon as it would be closed.
                            e.Graphics.DrawLine(_User_Pen, _User_Points(0), _User_Point_Current)
                        End Using

                    End If
            End Select


        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Runs on every view change. After loading, it passes the new extent to ZoomToRect. Before
    ''' loading ends, it stores the view's half-size for the next point extent.
    ''' </summary>
    Private Sub Map_ViewExtentsChanged(ByVal sender As Object, ByVal e As ExtentArgs) Handles Map.ViewExtentsChanged
        ' Ignores extent changes fired while the form is closing.
        If _IsClosing Then Exit Sub

        If Not _IsLoadingNewMap Then
            ' The re-zoom needs both a map projection and an image layer; without them it is
            ' skipped.
            If _MapPROJ4 <> "" And Not _Layer_Image Is Nothing Then
                ZoomToRect(e.Extent, _MapPROJ4)
            End If
        End If

        If Not _IsLoaded And Me.Visible Then
            Dim vfUnterschiedX As Double = 0.0
            Dim vfUnterschiedY As Double = 0.0
            Dim vX1 As Double = Map.ViewExtents.MinX
            Dim vY1 As Double = Map.ViewExtents.MinY
            Dim vX2 As Double = Map.ViewExtents.MaxX
            Dim vY2 As Double = Map.ViewExtents.MaxY

            ' Sets the shared coordinate system object to EPSG 4326. Other users of
            ' _App.NetObjects.CoordSys see this change.
            _App.NetObjects.CoordSys.EPSG = 4326
            ' Both corners are converted from the map projection into the 4326 system unless the
            ' map already uses it.
            If Not _App.NetObjects.CoordSys.IsEqual(_MapPROJ4) Then
                _App.NetObjects.Projection.ProjectPoint(vX1, vY1, _MapPROJ4, _App.NetObjects.CoordSys.PROJ4String)
                _App.NetObjects.Projection.ProjectPoint(vX2, vY2, _MapPROJ4, _App.NetObjects.CoordSys.PROJ4String)
            End If

            ' A view with no width or height would store a zero half-size, so nothing is saved.
            If (vX1 = vX2 Or vY1 = vY2) Then Exit Sub

            ' Half the width and height in the 4326 system. Example: corners at X 7.0 and 8.0 give
            ' 0.5, which is saved as a string in the form settings.
            vfUnterschiedX = Math.Abs((vX2 - vX1) / 2)
            vfUnterschiedY = Math.Abs((vY2 - vY1) / 2)
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Map_LastPointExtentDiffX", CStr(vfUnterschiedX))
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Map_LastPointExtentDiffY", CStr(vfUnterschiedY))
        End If

    End Sub

    Private Sub cmdRefreshPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshPic.Click
        ' Passes the current extent to ZoomToRect, the same call Map_ViewExtentsChanged makes, so
        ' the view is rebuilt without moving.
        ZoomToRect(Map.ViewExtents, _MapPROJ4)
    End Sub

    Private Sub cboRegion_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRegion.DropDownOpening
        Try
            Dim vBtn As ToolStripButton
            ' Checks only the entry whose Tag equals the current region file path. With no region
            ' file, every entry stays unchecked. An entry that is not a ToolStripButton makes the
            ' loop throw, and the Catch stops the update.
            For Each vBtn In cboRegion.DropDownItems
                vBtn.Checked = False
                If _RegionFile IsNot Nothing Then
                    If _RegionFile.DataFilePath = TryCast(vBtn.Tag, String) Then vBtn.Checked = True
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPan.Click
        ' Switches to panning and refreshes the button states to match the new map function.
        SetNewMapFunction(clsMap.eMapFunction.Pan)
        SetButtonsEnabled()
    End Sub

    ''' <summary>
    ''' Applies the check state to all five vector layers and saves it as "1" or "0" under
    ''' Vector_Visible.
    ''' </summary>
    Private Sub cmdVectorVisible_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmdVectorVisible.CheckStateChanged
        _Layer_Points.IsVisible = cmdVectorVisible.Checked
        _Layer_PolyLines.IsVisible = cmdVectorVisible.Checked
        _Layer_Polygons.IsVisible = cmdVectorVisible.Checked
        _Layer_Polygons_Points.IsVisible = cmdVectorVisible.Checked
        _Layer_PolyLines_Points.IsVisible = cmdVectorVisible.Checked
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Vector_Visible", If(cmdVectorVisible.Checked, "1", "0"))
    End Sub

    Private Sub cmdVectorVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVectorVisible.Click
        ' Only flips Checked; the CheckStateChanged handler above does the layer and settings
        ' work.
        cmdVectorVisible.Checked = Not cmdVectorVisible.Checked
    End Sub

    ''' <summary>
    ''' Writes the current map view as a georeferenced image, using the view extents and the map's
    ''' PROJ4 string. The wait cursor is reset and the image disposed in Finally on every path.
    ''' </summary>
    Private Sub ExportPicture(ByVal Filename As String, Optional ByVal NewWidth As Integer = 0)
        Dim vImage As Image = Nothing
        Try
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            ' A width of 0, or any map type other than TilePack, exports the on-screen snapshot.
            ' Only tile packs are re-rendered at the requested width.
            If NewWidth = 0 Or Not MapType = TilePack Then
                vImage = Map.SnapShot
            Else
                vImage = _MagicMaps.GetImage(NewWidth)
            End If

            Dim vImg As New clsGeoRefImage(vImage, Map.ViewExtents.MinX, Map.ViewExtents.MinY, Map.ViewExtents.MaxX, Map.ViewExtents.MaxY)
            vImg.PROJ4 = _MapPROJ4
            ' The success or failure message depends on the Save result; an exception shows the
            ' same failure message through the Catch.
            If vImg.Save(Filename, True, True) Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                MessageBox.Show("Das Kartenbild wurde exportiert.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                MessageBox.Show("Das Kartenbild konnte nicht exportiert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            GC.Collect()

        Catch ex As Exception
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            MessageBox.Show("Das Kartenbild konnte nicht exportiert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            If vImage IsNot Nothing Then vImage.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Asks for an image width, then a file name, then exports. Cancelling the width dialog keeps
    ''' vNewWidth at 0, so the export falls back to a screen snapshot.
    ''' </summary>
    Private Sub cmdSavePictureEx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSavePictureEx.Click
        Dim vNewWidth As Integer = 0
        Dim frmSaveWidth As New frmInputExtStyle("Kartenbild exportieren (erweitert)", "Bildbreite:", CStr(5000))
        Dim vDialog As New SaveFileDialog
        Try
            With frmSaveWidth
                ' Only digits can be typed, so a negative or fractional width cannot be entered.
                .AllowedChars = "0123456789"
                .Height = 140
                .LabelHeight = 17
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If Not IsNumeric(frmSaveWidth.Value) Then
                        MessageBox.Show("Die eingegebene Bildbreite ist nicht gültig.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    ' Accepts widths from 100 to 10000 inclusive; for example 50 or 20000 are
                    ' rejected. A digit string too large for Integer makes CInt throw, and the
                    ' outer Catch ends the method.
                    If CInt(frmSaveWidth.Value) < 100 Or CInt(frmSaveWidth.Value) > 10000 Then
                        MessageBox.Show("Die eingegebene Bildbreite ist nicht gültig.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    vNewWidth = CInt(frmSaveWidth.Value)
                End If
            End With

            With vDialog
                .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|Graphics Interchange Format (*.gif)|*.gif|Tagged Image File Format (*.tif)|*.tif|JPEG File Interchange Format (*.jpg)|*.jpg"
                .FilterIndex = 1
                ' The last saved file is remembered in the form settings, and its folder becomes
                ' the dialog's starting directory.
                Dim vFullPath As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSavePictureFile", "")
                If vFullPath <> "" Then
                    Dim vFile As New System.IO.FileInfo(vFullPath)
                    vFullPath = vFile.DirectoryName
                End If
                .InitialDirectory = vFullPath
                .Title = "Kartenbild speichern"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.png"
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    vFullPath = .FileName
                    If vFullPath <> "" Then
                        ' Saves the chosen path before exporting, so the next save dialog starts
                        ' in the same folder even if the export fails.
                        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSavePictureFile", vFullPath)
                        Threading.Thread.Sleep(500)
                        ExportPicture(vFullPath, vNewWidth)
                    End If
                Else
                    Exit Sub
                End If
            End With
        Catch ex As Exception
        Finally
            ' Disposes the width dialog whether the method ends normally, exits early or fails.
            frmSaveWidth.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same file dialog and settings handling as cmdSavePictureEx_Click. The width is always 0, so
    ''' ExportPicture takes the screen snapshot.
    ''' </summary>
    Private Sub cmdSavePicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSavePicture.Click
        Dim vDialog As New SaveFileDialog
        Try
            With vDialog
                .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|Graphics Interchange Format (*.gif)|*.gif|Tagged Image File Format (*.tif)|*.tif|JPEG File Interchange Format (*.jpg)|*.jpg"
                .FilterIndex = 1
                Dim vFullPath As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSavePictureFile", "")
                If vFullPath <> "" Then
                    Dim vFile As New System.IO.FileInfo(vFullPath)
                    vFullPath = vFile.DirectoryName
                End If
                .InitialDirectory = vFullPath
                .Title = "Kartenbild speichern"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.png"
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    vFullPath = .FileName
                    If vFullPath <> "" Then
                        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSavePictureFile", vFullPath)
                        Threading.Thread.Sleep(500)
                        ' Passing 0 selects Map.SnapShot in ExportPicture whatever the map type.
                        ExportPicture(vFullPath, 0)
                    End If
                Else
                    Exit Sub
                End If
            End With
        Catch ex As Exception
        End Try

    End Sub


End Class
