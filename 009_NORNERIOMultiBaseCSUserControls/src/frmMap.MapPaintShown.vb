' Draws the map's interactive overlays, handles map extent changes, exports georeferenced
' snapshots, and sets up the form when it is first shown. Map_Paint reads the drawing state in the
' _User_* fields and draws on top of the map for the active _MapFunction. frmMap_Shown sets
' _IsClosing while it loads maps and switches modes, so Map_ViewExtentsChanged ignores the extent
' changes this causes. It clears the flag only after the form is visible, and then picks the first
' zoom target available. SavePicture asks for a path and hands it to ExportPicture, which stores
' the current view together with its extents and PROJ4 string.
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Symbology

Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports ComponentFactory.Krypton.Ribbon
Imports System.ComponentModel

Partial Public Class frmMap
    Inherits KryptonForm

    Public Delegate Sub ApplyCoordinatesEventHandler()
    Public Delegate Sub ApplyGeometriesEventHandler()

    ''' <summary>
    ''' Runs on every repaint of the map, so these overlays must be redrawn in full each time.
    ''' Nothing drawn here persists between paints.
    ''' </summary>
    Private Sub Map_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Map.Paint

        Dim udtPoint As clsMap.udtEditPoint
        Dim sysPen As Drawing.Pen

        Select Case _MapFunction

            ' While a vertex is being dragged, draws rubber-band lines from its previous and next
            ' neighbours to the cursor. Then it draws a 7x7 handle for every edit point and one
            ' for the cursor.
            Case clsMap.eMapFunction.EditFeatures

                If _User_Drawing Then

                    If _User_Edit_Point_Index > -1 Then

                        ' The dragged vertex may have no previous or next neighbour, for example
                        ' at the ends of a line, so each side is checked separately.
                        udtPoint = _User_Edit_Points(_User_Edit_Point_Index)

                        If udtPoint.Point_Prev.HasValue Then

                            sysPen = New Drawing.Pen(_User_Pen_Color)
                            sysPen.DashStyle = _User_Pen_DashStyle
                            sysPen.Width = _User_Pen_Width

                            Using sysPen

                                e.Graphics.DrawLine(sysPen, _User_Edit_Points(_User_Edit_Point_Index).Point_Prev.Value, _User_Point_Current)

                            End Using

                        End If

                        udtPoint = _User_Edit_Points(_User_Edit_Point_Index)

                        If udtPoint.Point_Next.HasValue Then

                            sysPen = New Drawing.Pen(_User_Pen_Color)
                            sysPen.DashStyle = _User_Pen_DashStyle
                            sysPen.Width = _User_Pen_Width

                            Using sysPen

                                e.Graphics.DrawLine(sysPen, _User_Edit_Points(_User_Edit_Point_Index).Point_Next.Value, _User_Point_Current)

                            End Using

                        End If

                    End If

                    For Each udtPoint In _User_Edit_Points

                        ' A handle turns red when the cursor is less than 4 pixels away on both
                        ' axes. For a point at (100,100), a cursor at (103,97) gives differences
                        ' of 3 and 3, so the handle is red; a cursor at (104,100) leaves it white.
                        If Math.Abs(udtPoint.Point.X - _User_Point_Current.X) < 4 And Math.Abs(udtPoint.Point.Y - _User_Point_Current.Y) < 4 Then

                            Using sysBrush As New SolidBrush(Color.Red)

                                ' An offset of -3 with a size of 7 spans X-3 to X+3, so the square
                                ' is centred on the point.
                                e.Graphics.FillRectangle(sysBrush, udtPoint.Point.X - 3, udtPoint.Point.Y - 3, 7, 7)

                            End Using

                        Else

                            Using sysBrush As New SolidBrush(Color.White)

                                e.Graphics.FillRectangle(sysBrush, udtPoint.Point.X - 3, udtPoint.Point.Y - 3, 7, 7)

                            End Using

                        End If

                        ' Every handle gets a 1-pixel black border whether it is red or white, so
                        ' white handles stay visible on light map backgrounds.
                        Using sysPenBorder As New Drawing.Pen(Color.Black) With {.DashStyle = Drawing2D.DashStyle.Solid, .Width = 1}

                            e.Graphics.DrawRectangle(sysPenBorder, udtPoint.Point.X - 3, udtPoint.Point.Y - 3, 7, 7)

                        End Using

                    Next

                    ' While dragging, a red marker is also drawn at the cursor, which is where the
                    ' vertex will be placed.
                    If _User_Edit_Point_Index > -1 Then

                        Using sysBrush As New SolidBrush(Color.Red)

                            e.Graphics.FillRectangle(sysBrush, _User_Point_Current.X - 3, _User_Point_Current.Y - 3, 7, 7)

                        End Using

                        Using sysPenBorder As New Drawing.Pen(Color.Black) With {.DashStyle = Drawing2D.DashStyle.Solid, .Width = 1}

                            e.Graphics.DrawRectangle(sysPenBorder, _User_Point_Current.X - 3, _User_Point_Current.Y - 3, 7, 7)

                        End Using

                    End If

                End If

            ' _User_Rect is drawn as it is, so it must already be in pixel coordinates.
            Case clsMap.eMapFunction.DrawRect

                If _User_Drawing Then

                    sysPen = New Drawing.Pen(_User_Pen_Color)
                    sysPen.DashStyle = _User_Pen_DashStyle
                    sysPen.Width = _User_Pen_Width

                    Using sysPen

                        e.Graphics.DrawRectangle(sysPen, _User_Rect)

                    End Using

                End If

            Case clsMap.eMapFunction.DrawLine

                ' _User_Points holds map coordinates and is converted with ProjToPixel on every
                ' paint, so committed segments follow pans and zooms. _User_Point_Current is
                ' already in pixels. The Count > 0 test protects the last-point index below.
                If _User_Drawing And _User_Points.Count > 0 Then

                    If _User_Points.Count > 1 Then

                        ' Each segment joins point i-1 to point i, so n points give n-1 segments.
                        ' With a single point the loop is skipped and only the line to the cursor
                        ' is drawn.
                        For intPoint As Integer = 1 To _User_Points.Count - 1

                            sysPen = New Drawing.Pen(_User_Pen_Color)
                            sysPen.DashStyle = _User_Pen_DashStyle
                            sysPen.Width = _User_Pen_Width

                            Using sysPen

                                e.Graphics.DrawLine(sysPen, Map.ProjToPixel(_User_Points(intPoint - 1)), Map.ProjToPixel(_User_Points(intPoint)))

                            End Using

                        Next

                    End If

                    sysPen = New Drawing.Pen(_User_Pen_Color)
                    sysPen.DashStyle = _User_Pen_DashStyle
                    sysPen.Width = _User_Pen_Width

                    Using sysPen

                        ' This is the rubber-band segment from the last committed point to the
                        ' cursor.
                        e.Graphics.DrawLine(sysPen, Map.ProjToPixel(_User_Points(_User_Points.Count - 1)), _User_Point_Current)

                    End Using

                End If

            ' Same as DrawLine, plus a closing edge from the first point to the cursor. This shows
            ' the shape the polygon would take if the cursor became its last vertex.
            Case clsMap.eMapFunction.DrawPolygon

                If _User_Drawing And _User_Points.Count > 0 Then

                    If _User_Points.Count > 1 Then

                        For intPoint As Integer = 1 To _User_Points.Count - 1

                            sysPen = New Drawing.Pen(_User_Pen_Color)
                            sysPen.DashStyle = _User_Pen_DashStyle
                            sysPen.Width = _User_Pen_Width

                            Using sysPen

                                e.Graphics.DrawLine(sysPen, Map.ProjToPixel(_User_Points(intPoint - 1)), Map.ProjToPixel(_User_Points(intPoint)))

                            End Using

                        Next

                    End If

                    sysPen = New Drawing.Pen(_User_Pen_Color)
                    sysPen.DashStyle = _User_Pen_DashStyle
                    sysPen.Width = _User_Pen_Width

                    Using sysPen

                        e.Graphics.DrawLine(sysPen, Map.ProjToPixel(_User_Points(_User_Points.Count - 1)), _User_Point_Current)

                    End Using

                    sysPen = New Drawing.Pen(_User_Pen_Color)
                    sysPen.DashStyle = _User_Pen_DashStyle
                    sysPen.Width = _User_Pen_Width

                    Using sysPen

                        ' With only one point, this closing edge coincides with the segment drawn
                        ' just above.
                        e.Graphics.DrawLine(sysPen, Map.ProjToPixel(_User_Points(0)), _User_Point_Current)

                    End Using

                End If

        End Select

    End Sub

#Region "ExtendMap"

    ''' <summary>
    ''' Reacts to every change of the visible extent, including changes made by code. That is why
    ''' the two guard flags below must be set around programmatic changes.
    ''' </summary>
    Private Sub Map_ViewExtentsChanged(ByVal sender As Object, ByVal e As ExtentArgs) Handles Map.ViewExtentsChanged

        'abfangen für closing
        If _IsClosing Then Exit Sub

        'abfangen für map.extents setzen
        If _IsMapExtentSetting Then Exit Sub

        ' Passes the new extent in the map projection to ZoomToRect. This is skipped while a new
        ' map is loading, when the map has no PROJ4 string, or when there is no image layer.
        If Not _IsLoadingNewMap Then
            If _MapPROJ4 <> "" And Not _Layer_Image Is Nothing Then ZoomToRect(e.Extent, _MapPROJ4)
        End If

        ' Runs only while _IsLoaded is False and the form is visible. frmMap_Shown sets _IsLoaded
        ' to False at its end, so from then on visible extent changes are stored.
        If Not _IsLoaded AndAlso Visible Then

            Dim dblXMin As Double = Map.ViewExtents.MinX
            Dim dblYMin As Double = Map.ViewExtents.MinY

            Dim dblXMax As Double = Map.ViewExtents.MaxX
            Dim dblYMax As Double = Map.ViewExtents.MaxY

            Dim dblLastPointExtentDiffX As Double = 0
            Dim dblLastPointExtentDiffY As Double = 0

            ' Sets the shared CoordSys object to EPSG:4326. Its PROJ4String then serves as the
            ' projection target. This overwrites whatever another method left in the shared
            ' object.
            _App.NetObjects.CoordSys.FromEPSG(4326)

            If Not _App.NetObjects.CoordSys.IsEqual(_MapPROJ4) Then
                ' ProjectPoint is handed the X and Y variables, which are then used as WGS84
                ' values in the checks below.
                _App.NetObjects.Projection.ProjectPoint(dblXMin, dblYMin, _MapPROJ4, _App.NetObjects.CoordSys.PROJ4String)
                _App.NetObjects.Projection.ProjectPoint(dblXMax, dblYMax, _MapPROJ4, _App.NetObjects.CoordSys.PROJ4String)
            End If

            ' A zero-width or zero-height extent is not stored.
            If dblXMin = dblXMax Or dblYMin = dblYMax Then Exit Sub

            ' Stores half the extent on each axis. For X from 6 to 10 and Y from 50 to 52, DiffX
            ' is 2 and DiffY is 1.
            dblLastPointExtentDiffX = Math.Abs((dblXMax - dblXMin) / 2)
            dblLastPointExtentDiffY = Math.Abs((dblYMax - dblYMin) / 2)

            ' CStr formats with the current culture, so reading the value back must use the same
            ' culture.
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Map_LastPointExtentDiffX", CStr(dblLastPointExtentDiffX))
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Map_LastPointExtentDiffY", CStr(dblLastPointExtentDiffY))

        End If

    End Sub

    ''' <summary>
    ''' Three switches control three groups of layers: the standard geometry layers, the user
    ''' geometry layers, and the Fundpunkt layer. All layer fields must exist before this is called.
    ''' </summary>
    Private Sub RefreshGeometrieVisible()

        _Layer_PolyLines.IsVisible = Me.IsShowGeometrien
        _Layer_Points.IsVisible = Me.IsShowGeometrien
        _Layer_Polygons.IsVisible = Me.IsShowGeometrien

        _Layer_User_Lines.IsVisible = Me.IsShowUserGeometrien
        _Layer_User_Points.IsVisible = Me.IsShowUserGeometrien
        _Layer_User_Polygons.IsVisible = Me.IsShowUserGeometrien

        _Layer_Fundpunkt.IsVisible = Me.IsShowFundpunkt

    End Sub

    ''' <summary>
    ''' Wraps the map snapshot with the current view extents and map PROJ4 string, then saves it.
    ''' Save returns True or False, and the user sees a message for each outcome.
    ''' </summary>
    Private Sub ExportPicture(ByVal Filename As String, Optional NewWidth As Integer = 0)

        Dim sysImage As Image = Nothing

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        If NewWidth = 0 Then
            sysImage = Map.SnapShot
        End If

        If sysImage Is Nothing Then Exit Sub

        ' The extents are taken in map units at the time of export, so the map must not have moved
        ' since the snapshot.
        Dim sysGeoRefImage As clsGeoRefImage = New clsGeoRefImage(sysImage, Map.ViewExtents.MinX, Map.ViewExtents.MinY, Map.ViewExtents.MaxX, Map.ViewExtents.MaxY)

        sysGeoRefImage.PROJ4 = _MapPROJ4

        If sysGeoRefImage.Save(Filename, True, True) = True Then

            ' The wait cursor is reset before the modal message box so it does not stay while the
            ' message is shown.
            UseWaitCursor = False
            Cursor = Cursors.Default

            MessageBox.Show("Das Kartenbild wurde exportiert.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else

            UseWaitCursor = False
            Cursor = Cursors.Default

            MessageBox.Show("Das Kartenbild konnte nicht exportiert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If

        ' The snapshot image is disposed only after Save has finished with it.
        sysImage.Dispose()

    End Sub

    ''' <summary>
    ''' Asks for a target file, remembers the chosen path in the registry, and calls ExportPicture.
    ''' </summary>
    Private Sub SavePicture()

        Dim sysFileDialog As SaveFileDialog = New SaveFileDialog
        Dim strLastSaveFile As String

        Using sysFileDialog
        With sysFileDialog
            .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|Graphics Interchange Format (*.gif)|*.gif|Tagged Image File Format (*.tif)|*.tif|JPEG File Interchange Format (*.jpg)|*.jpg"
            .FilterIndex = 1

            ' Only the folder of the last saved file is used as the starting folder. With no
            ' stored value, InitialDirectory is left empty.
            strLastSaveFile = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSavePictureFile", "")

            If strLastSaveFile <> "" Then
                Dim fi As System.IO.FileInfo = New System.IO.FileInfo(strLastSaveFile)
                strLastSaveFile = fi.DirectoryName
            End If

            .InitialDirectory = strLastSaveFile

            .Title = "Kartenbild speichern"
            .FileName = "Karte.png"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.png"

            If .ShowDialog(Me) = DialogResult.OK Then

                strLastSaveFile = .FileName

                ' Leaving early here skips both the registry update and the export.
                If strLastSaveFile = "" Then Exit Sub

            Else

                Exit Sub

            End If

        End With
        End Using

        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSavePictureFile", strLastSaveFile)

        ' Pauses for half a second before ExportPicture takes the snapshot.
        Threading.Thread.Sleep(500)

        ExportPicture(strLastSaveFile)

    End Sub


#End Region

#Region "ShowMap"

    ''' <summary>
    ''' Prepares the form the first time it is shown: flags, map mode, maps, title, window state,
    ''' and the first zoom. Zoom targets are tried in order: the preset WGS84 extent, then the
    ''' Fundpunkt, then the raster item, and otherwise the overview map.
    ''' </summary>
    Private Sub frmMap_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown

        Dim blnMapExtentSetted As Boolean

        ' Setting _IsClosing makes Map_ViewExtentsChanged return at once while maps are inserted
        ' and modes change. It is cleared again once the form is visible.
        _IsClosing = True

        _IsShowFundpunkt = True
        _IsShowGeometries = True
        _IsShowUserGeometries = True

        _DialogResult = DialogResult.Cancel

        _MapExtent = Nothing

        If Me.MapControlModus = clsMap.eMapControlModus.Digitalisierung Then
            SetNewMapModus(clsMap.eMapModus.OverviewMap)
        End If

        InsertMaps()

        SetNewMapFunction(clsMap.eMapFunction.Pan)

        Select Case Me.MapControlModus

            Case clsMap.eMapControlModus.Digitalisierung

                If Application.Version.AppTitle <> "" Then
                    Text = Application.Version.AppTitle & " - Geometrieobjekte digitalisieren"
                Else
                    Text = "Geometrieobjekte digitalisieren"
                End If

            Case clsMap.eMapControlModus.Fundpunktanzeige

                If Application.Version.AppTitle <> "" Then
                    Text = Application.Version.AppTitle & " - Kartenanzeige"
                Else
                    Text = "Kartenanzeige"
                End If

        End Select

        ' Restores the window state saved under cRegistryName, with the current state as the
        ' default.
        WindowState = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "WindowState", CStr(WindowState))

        Visible = True

        _IsClosing = False

        'wurde kein Fundpunkt übergeben
        If _Fundpunkt Is Nothing Then
            'alle Daten löschen
            _FeatureSet_Fundpunkt.Features.Clear()
        End If

        'Map zoomen

        'Prio 1 zoomen auf vorgegebenes MapExtent
        If Not blnMapExtentSetted Then

            ' Each later priority runs only if blnMapExtentSetted is still False, so at most one
            ' zoom target is applied.
            If Not Geom_ZoomExtent_WGS84 Is Nothing Then

                SetNewMapModus(clsMap.eMapModus.Map)
                ZoomToRect(Geom_ZoomExtent_WGS84, cProj4WGS)
                blnMapExtentSetted = True

            End If

        End If

        'prio 2 zoomen auf Fundpunkt
        If Not blnMapExtentSetted Then

            If Not _Fundpunkt Is Nothing Then

                SetNewMapModus(clsMap.eMapModus.Map)

                ZoomToFundpunkt()

                blnMapExtentSetted = True

            End If

        End If

        'Prio 3 Zoom auf rastermap
        If Not blnMapExtentSetted Then

            ' ZoomToRaster greater than 0 looks up a TK25 item. If no item is found, the next
            ' fallback applies.
            If ZoomToRaster > 0 Then

                Dim objRasterItem As clsRasterItem = _App.NetObjects.GISFunctions.GetTK25Item(ZoomToRaster)

                If Not objRasterItem Is Nothing Then

                    SetNewMapModus(clsMap.eMapModus.Map)

                    Dim objGeom As NetTopologySuite.Geometries.Geometry = objRasterItem.Polygon

                    ' Loads the raster's projection into the shared CoordSys object so IsEqual can
                    ' compare it with WGS84.
                    _App.NetObjects.CoordSys.FromPROJ4String(objRasterItem.PROJ4)

                    If Not _App.NetObjects.CoordSys.IsEqual(cProj4WGS) Then
                        _App.NetObjects.Projection.ProjectGeometry(objGeom, objRasterItem.PROJ4, cProj4WGS)
                    End If

                    ' The zoom uses the envelope of objRasterItem.Polygon together with the item's
                    ' own PROJ4 string.
                    ZoomToRect(New Extent(objRasterItem.Polygon.Envelope.EnvelopeInternal.MinX, objRasterItem.Polygon.Envelope.EnvelopeInternal.MinY, objRasterItem.Polygon.Envelope.EnvelopeInternal.MaxX, objRasterItem.Polygon.Envelope.EnvelopeInternal.MaxY), objRasterItem.PROJ4)
                    blnMapExtentSetted = True

                End If

            End If

        End If

        If Not blnMapExtentSetted Then

            SetNewMapModus(clsMap.eMapModus.OverviewMap)

        End If

        ' _User_Edit_LastMode gets a default only while it is 0. Because each line tests that
        ' again, the first allowed mode wins, in the order polygon, line, rectangle, point.
        If _User_Edit_LastMode = 0 And AllowUserDrawPolygons Then _User_Edit_LastMode = clsMap.eMapFunction.DrawPolygon
        If _User_Edit_LastMode = 0 And AllowUserDrawLines Then _User_Edit_LastMode = clsMap.eMapFunction.DrawLine
        If _User_Edit_LastMode = 0 And AllowUserDrawRects Then _User_Edit_LastMode = clsMap.eMapFunction.DrawRect
        If _User_Edit_LastMode = 0 And AllowUserDrawPoints Then _User_Edit_LastMode = clsMap.eMapFunction.DrawPoint

        KryptonRibbon.Refresh()

        RefreshButtons()

        RefreshGeometrieVisible()

        ' From here on, Map_ViewExtentsChanged stores visible extent changes in the registry.
        _IsLoaded = False

    End Sub

    Private Sub SearchPlaces_CloseSearch() Handles SearchPlaces.CloseSearch

        ' Collapsing Panel1 leaves Panel2 filling the split container.
        KryptonSplitContainer.Panel1Collapsed = True

    End Sub

#End Region

    ''' <summary>
    ''' Does nothing when Geom_ZoomExtent_WGS84 is Nothing. Otherwise it zooms with the extent read
    ''' as WGS84.
    ''' </summary>
    Private Sub ZoomToGeometries()

        Dim objExtent As Extent = Geom_ZoomExtent_WGS84

        If Not objExtent Is Nothing Then
            ZoomToRect(objExtent, cProj4WGS)
        End If

    End Sub

    Private Sub ShowWMSInfo()

        Dim sysBaseFormInputExt As NORNERIO.Standard.Components.Forms.frmInputExt = New NORNERIO.Standard.Components.Forms.frmInputExt

        ' The Using block disposes the dialog even on the early exit below.
        Using sysBaseFormInputExt
        ' With empty or whitespace-only info text, no dialog appears.
        If _WMSService.InfoText.Trim = "" Then Exit Sub

        With sysBaseFormInputExt

            .Text = _App.Version.AppTitle
            .Caption = "WMS-Dienst Informationen"
            .Value = _WMSService.InfoText.Trim
            .IsReadOnly = True
            .Height = 350
            .Width = 700
            .IsSelectOnShow = False
            .ShowDialog()

        End With
        End Using

    End Sub

    Private Sub ShowLastURL()

        Dim objForm As NORNERIO.Standard.Components.Forms.frmInputExt = New NORNERIO.Standard.Components.Forms.frmInputExt

        Using objForm
        ' No dialog appears when no URL has been stored.
        If _LastURL = "" Then Exit Sub

        With objForm

            .Text = _App.Version.AppTitle
            .Caption = "Letzte aufgerufene URL"
            .Value = _LastURL
            .IsReadOnly = True
            .Height = 250
            .Width = 700
            .IsSelectOnShow = False
            .ShowDialog()

        End With
        End Using

    End Sub

    ''' <summary>
    ''' Updates the check marks each time the menu opens, so they always match the current WMS
    ''' group. For other map types the items are left unchanged.
    ''' </summary>
    Private Sub _ContextMenuKartentypen_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenuKartentypen.Opening

        Select Case _MapType

            Case clsEnums.eMapTypes.WMS

                For Each objItem As ToolStripItem In _ContextMenuKartentypen.Items

                    ' An item is checked only when its Tag equals _WMS_Gruppe, and every other
                    ' item is unchecked, so at most the matching entries stay checked.
                    BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuKartentypen, objItem.Name, objItem.Tag = _WMS_Gruppe)

                Next

        End Select

    End Sub

End Class
