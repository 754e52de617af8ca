' Event handlers for a GMap.NET map form. Toolbar commands pick the current map function, zoom to
' the find spot or to a searched place, and draw user rectangles that go into the user overlays.
' cmdApply returns either the chosen coordinate or the drawn geometries to the caller, depending
' on _MapControlModus. Registry entries under cRegistryName hold the last zoom step, vector
' visibility, grid-line visibility and the last picture path, so these survive between sessions.
' After changing map state, most handlers call SetButtonsEnabled so the toolbar matches the new
' state, and many errors are silently ignored.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Threading

Imports NORNERIO.MultiBaseCS.Options
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.DATA
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders
Imports GMap.NET
Imports NORNERIO.Standard
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Data
Imports System.Data.SqlClient
Imports GMap.NET.WindowsForms.ToolTips

Partial Public Class frmMapGMap
    Inherits System.Windows.Forms.Form

    'Optionen

#Region " Events "

#End Region

#Region " Form Load "

    ''' <summary>
    ''' Shows the coordinate stored in TimerCoords.Tag, rounded to 4 decimals (a longitude of
    ''' 13.404954 is shown as 13.405), together with the name of the raster item under that point.
    ''' </summary>
    Private Sub TimerCoords_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerCoords.Tick
        Dim LatLongCoordinates As PointLatLng = Nothing

        Try

            ' This early return comes before the timer is disabled, so in overview mode the timer
            ' keeps firing without updating the labels.
            If _MapModus = clsMap.eMapModus.OverviewMap Then Return

            LatLongCoordinates = TimerCoords.Tag

            stlCoordinates.Text = "X: " & Math.Round(LatLongCoordinates.Lng, 4) & ", " & "Y: " & Math.Round(LatLongCoordinates.Lat, 4)

            Dim RasterItem As clsRasterItem

            ' The Pakistan configuration looks points up in Raster, and every other state uses
            ' RasterGerman. Both receive longitude first and a WGS84 projection string.
            If _Bundesland.Bundesland = Bundesland.Pakistan Then
                RasterItem = _Bundesland.Raster.GetRasterItemByGeo(LatLongCoordinates.Lng, LatLongCoordinates.Lat, Proj4WGS)
            Else
                RasterItem = _Bundesland.RasterGerman.GetRasterItemByGeo(LatLongCoordinates.Lng, LatLongCoordinates.Lat, Proj4WGS)
            End If

            If Not RasterItem Is Nothing Then
                stlRasterItem.Text = RasterItem.Name
            Else
                stlRasterItem.Text = ""
            End If
            ' The timer is switched off only after a successful update, so a tick that fails
            ' clears the labels and the timer fires again.
            TimerCoords.Enabled = False
        Catch ex As Exception
            stlRasterItem.Text = ""
            stlCoordinates.Text = ""
        End Try

    End Sub

#End Region

#Region " Cmd Click "

    ''' <summary>
    ''' Shared by both delete buttons. It drops the find-spot point and its marker, so
    ''' cmdZoomToPoint has nothing to zoom to afterwards.
    ''' </summary>
    Private Sub cmdDeletePoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeletePoint.Click, cmdDeletePoint2.Click
        _Fundpunkt = Nothing
        OL_FindSpots.Markers.Clear()
        SetButtonsEnabled()
    End Sub

    ''' <summary>
    ''' The map-function buttons all follow this pattern: switch the function, then refresh the
    ''' enabled state of the buttons.
    ''' </summary>
    Private Sub cmdSetPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetPoint.Click
        SetNewMapFunction(clsMap.eMapFunction.SetPoint)
        SetButtonsEnabled()
    End Sub

    Private Sub cmdZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomIn.Click
        SetNewMapFunction(clsMap.eMapFunction.ZoomIn)
        SetButtonsEnabled()
    End Sub

    Private Sub cmdZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomOut.Click
        SetNewMapFunction(clsMap.eMapFunction.ZoomOut)
        SetButtonsEnabled()
    End Sub

    ''' <summary>
    ''' Does nothing unless a find-spot marker exists. The zoom step is the one saved by
    ''' GMapControl_OnMapZoomChanged when IsSaveZoomStep is set, and PointZoom otherwise, which is
    ''' also the fallback when nothing has been stored.
    ''' </summary>
    Private Sub cmdZoomToPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomToPoint.Click
        Dim ZoomStep As Integer

        Try
            If OL_FindSpots.Markers.Count > 0 Then
                If Application.Map.IsSaveZoomStep Then
                    ZoomStep = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", PointZoom)
                Else
                    ZoomStep = PointZoom
                End If
                GMapControl.SuspendLayout()
                ' PointLatLng takes latitude first, so the point's Y goes before its X.
                GMapControl.Position = New PointLatLng(_Fundpunkt.Y, _Fundpunkt.X)
                ' Zoom is assigned only when it differs, so the current zoom is not set again when
                ' it already matches.
                If GMapControl.Zoom <> ZoomStep Then
                    GMapControl.Zoom = ZoomStep
                End If
                GMapControl.ResumeLayout()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Converts the pixel at the centre of the control to lat/lng (an 800×600 control gives local
    ''' point 400,300). It then handles the raster item at that point as if that item had been
    ''' double-clicked in the overview map.
    ''' </summary>
    Private Sub cmdZoomAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomAll.Click
        Dim GeoPoint As PointLatLng = GMapControl.FromLocalToLatLng(GMapControl.Width / 2, GMapControl.Height / 2)

        Try
            ' Unlike the coordinate timer, this looks only in RasterGerman, whatever the current
            ' state is. When no item contains the centre, nothing happens.
            If _Bundesland.RasterGerman Is Nothing = False Then
                Dim Item As clsRasterItem

                Item = _Bundesland.RasterGerman.GetRasterItemByGeo(GeoPoint.Lng, GeoPoint.Lat, Proj4WGS)
                If Item Is Nothing = False Then
                    OverViewMap_RasterItemDoubleClick(Item)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " SearchPlaces "

    ''' <summary>
    ''' Closing the search panel only collapses the left split panel and leaves the map unchanged.
    ''' </summary>
    Private Sub SearchPlaces_CloseSearch() Handles SearchPlaces.CloseSearch
        KryptonSplitContainer.Panel1Collapsed = True
    End Sub

    ''' <summary>
    ''' Each user overlay is checked for Nothing before it is cleared, so this can run before all of
    ''' them exist. GMapControl_MouseUp calls it when only one user geometry is allowed.
    ''' </summary>
    Private Sub ClearUserObjects()

        If OL_User_Lines Is Nothing = False Then OL_User_Lines.Clear()
        If OL_User_Points Is Nothing = False Then OL_User_Points.Clear()
        If OL_User_Polygons Is Nothing = False Then OL_User_Polygons.Clear()

        SetButtonsEnabled()
    End Sub

    ''' <summary>
    ''' Centres the map on the selected place, using the same zoom-step choice as cmdZoomToPoint.
    ''' The zoom is set before the position, with layout suspended in between.
    ''' </summary>
    Private Sub SearchPlaces_OrtSelect(ByVal Ort As clsDataOrt) Handles SearchPlaces.OrtSelect
        Dim ZoomStep As Integer

        Try

            If Application.Map.IsSaveZoomStep Then
                ZoomStep = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", PointZoom)
            Else
                ZoomStep = PointZoom
            End If

            GMapControl.SuspendLayout()

            GMapControl.Zoom = ZoomStep
            ' Ort.Y is used as latitude and Ort.X as longitude, matching the PointLatLng argument
            ' order.
            GMapControl.Position = New PointLatLng(Ort.Y, Ort.X)

            GMapControl.ResumeLayout()

            KryptonSplitContainer.Panel1Collapsed = True

            ' When the form is in overview mode, it switches to the normal map so the selected
            ' place is shown in detail.
            If _MapModus = clsMap.eMapModus.OverviewMap Then SetNewMapModus(clsMap.eMapModus.Map)

            SetButtonsEnabled()

        Catch ex As Exception
            clsLog.LogError(System.Reflection.Assembly.GetExecutingAssembly, System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodInfo.GetCurrentMethod.Name(), ex)
        End Try

    End Sub

#End Region

#Region " Apply Events "

    ''' <summary>
    ''' Returns the result to the caller. In find-spot mode it returns the coordinate, and in
    ''' digitising mode it returns the drawn geometries. Declining the confirmation exits with the
    ''' form still open, so the user can keep working.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdApply.Click

        Try

            Select Case _MapControlModus

                Case clsMap.eMapControlModus.Fundpunktanzeige

                    ' When editing is not allowed, the coordinate cannot be applied and the button
                    ' has no effect.
                    If _AllowEdit = False Then Exit Sub

                    If _Optionen.LocalizationSettings.IsConfirmCoordinate = True Then
                        If MessageBox.Show("Möchten Sie die gewählte Koordinate übernehmen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            _ApplyCoordinates = False
                            Exit Sub
                        Else
                            _ApplyCoordinates = True
                        End If
                    Else
                        _ApplyCoordinates = True
                    End If

                    'Aktuelle Operation unterbrechen
                    GMapControl.Manager.Mode = AccessMode.CacheOnly

                    'Formular ausblenden und schliessen
                    Me.Hide()
                    ' Tile loading is switched to cache only and the form is hidden first. The
                    ' result event is then raised while the form still exists, before DialogResult
                    ' is set.
                    If _frmWait Is Nothing = False Then _frmWait.Visible = False
                    GC.Collect()

                    If _ApplyCoordinates = True Then
                        RaiseEvent ApplyCoordinates()
                        ' Setting DialogResult on a modally shown form ends its ShowDialog call
                        ' with this result.
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    End If

                Case clsMap.eMapControlModus.Digitalisierung

                    ' With no drawn geometry there is nothing to return, so the button does
                    ' nothing.
                    If UserGeometrieCount = 0 Then Exit Sub

                    If _Optionen.LocalizationSettings.IsConfirmCoordinate = True Then

                        ' Only the wording of the confirmation changes between one geometry and
                        ' several. Either answer is handled the same way.
                        If UserGeometrieCount > 1 Then
                            If MessageBox.Show("Möchten Sie die erstellten Geometrieobjekte übernehmen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                                _ApplyGeometries = False
                                Exit Sub
                            Else
                                _ApplyGeometries = True
                            End If
                        Else
                            If MessageBox.Show("Möchten Sie das erstellte Geometrieobjekt übernehmen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                                _ApplyGeometries = False
                                Exit Sub
                            Else
                                _ApplyGeometries = True
                            End If
                        End If
                    Else
                        _ApplyGeometries = True
                    End If

                    'Aktuelle Operation unterbrechen
                    GMapControl.Manager.Mode = AccessMode.CacheOnly

                    'Formular ausblenden und schliessen
                    Me.Hide()
                    If _frmWait Is Nothing = False Then _frmWait.Visible = False
                    GC.Collect()

                    If _ApplyGeometries = True Then
                        RaiseEvent ApplyGeometries()
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    End If
            End Select
        Catch ex As Exception
            ' Any failure while applying is logged and reported with a warning. By then the form
            ' may already have been hidden.
            clsLog.LogError(System.Reflection.Assembly.GetExecutingAssembly, System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodInfo.GetCurrentMethod.Name(), ex)
            MessageBox.Show("Die Daten konnten nicht übernommen werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
    ''' <summary>
    ''' Reloads the map tiles in the current view.
    ''' </summary>
    Private Sub cmdRefreshPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshPic.Click
        GMapControl.ReloadMap()
    End Sub

    ''' <summary>
    ''' Before the region menu opens, only the entry whose Tag path equals the DataFilePath of the
    ''' current region file is checked. With no region file loaded, every entry stays unchecked.
    ''' </summary>
    Private Sub cboRegion_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRegion.DropDownOpening
        Try
            Dim Item As ToolStripButton

            For Each Item In cboRegion.DropDownItems
                Item.Checked = False

                If _RegionFile Is Nothing = False AndAlso _RegionFile.DataFilePath = TryCast(Item.Tag, String) Then
                    Item.Checked = True
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only for menu items it is attached to with
    ''' AddHandler. sender.Tag is late-bound and is passed unchanged to SetNewRegion.
    ''' </summary>
    Private Sub cboRegion_Select(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            SetNewRegion(sender.Tag)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPan.Click
        SetNewMapFunction(clsMap.eMapFunction.Pan)
        SetButtonsEnabled()
    End Sub

    ''' <summary>
    ''' Finishes a rectangle drawn with the left button in DrawRect mode. The other buttons and map
    ''' functions are ignored.
    ''' </summary>
    Private Sub GMapControl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GMapControl.MouseUp
        Dim Rect As GMapPolygon
        Dim Points As List(Of PointLatLng)

        Try
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Left
                    Select Case _MapFunction
                        Case clsMap.eMapFunction.DrawRect
                            ' A click without dragging gives no area, so no rectangle is added.
                            If e.X = _User_Point_Start.X Or e.Y = _User_Point_Start.Y Then
                                ' The test uses Or, so a drag that is purely horizontal or purely
                                ' vertical (zero width or zero height) is also discarded. Drawing
                                ' mode ends and the control is repainted.
                                _User_Drawing = False
                                GMapControl.Invalidate()
                                Return
                            End If
                            ' Builds a closed ring of five points from the press and release
                            ' positions. For a press at (100,50) and a release at (300,200) the
                            ' points are (100,50), (100,200), (300,200), (300,50) and (100,50)
                            ' again, each converted to lat/lng.
                            Points = New List(Of PointLatLng)

                            Points.Add(GMapControl.FromLocalToLatLng(_User_Point_Start.X, _User_Point_Start.Y))
                            Points.Add(GMapControl.FromLocalToLatLng(_User_Point_Start.X, e.Y))
                            Points.Add(GMapControl.FromLocalToLatLng(e.X, e.Y))
                            Points.Add(GMapControl.FromLocalToLatLng(e.X, _User_Point_Start.Y))
                            Points.Add(GMapControl.FromLocalToLatLng(_User_Point_Start.X, _User_Point_Start.Y))

                            Rect = New GMapPolygon(Points, "")
                            Rect.Stroke = New Pen(_User_Pen_Color, 2)

                            ' When only one user geometry is allowed, the existing user lines,
                            ' points and polygons are removed so the new rectangle replaces them.
                            If UserGeometrieCount > 0 And _AllowUserDrawOnlyOne = True Then
                                ClearUserObjects()
                            End If

                            OL_User_Polygons.Polygons.Add(Rect)

                            _User_Drawing = False

                            SetButtonsEnabled()
                    End Select
            End Select

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the map name in the status bar in step with the provider. The label is blanked if this
    ''' fails.
    ''' </summary>
    Private Sub GMapControl_OnMapTypeChanged(ByVal type As GMapProvider) Handles GMapControl.OnMapTypeChanged

        Try
            RefreshStatusBar_MapName()
        Catch ex As Exception
            stlMap.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' The zoom is saved only once the form is loaded, so zoom changes during setup do not
    ''' overwrite the stored step that cmdZoomToPoint and SearchPlaces_OrtSelect read back.
    ''' </summary>
    Private Sub GMapControl_OnMapZoomChanged() Handles GMapControl.OnMapZoomChanged
        If _IsLoaded = True Then
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", CStr(GMapControl.Zoom))
        End If
    End Sub

    Private Sub GMapControl_OnTileLoadStart() Handles GMapControl.OnTileLoadStart
        RefreshStatus()

        ' The timer is started only if it is not already running. A burst of tile loads therefore
        ' leads to a single overview-icon update, because the tick handler switches the timer off
        ' again before updating.
        If TimerOverViewIcon.Enabled = False Then
            TimerOverViewIcon.Enabled = True
        End If

        stlRegion.Text = "Zoomstufe: " & CStr(GMapControl.Zoom)
    End Sub

    Private Sub TimerOverViewIcon_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerOverViewIcon.Tick
        TimerOverViewIcon.Enabled = False
        UpdateOverViewMapIcon()
    End Sub

#End Region

#Region " ExportMapData "

    ''' <summary>
    ''' Opens the editor form modally with the application object and disposes of it once it closes.
    ''' </summary>
    Private Sub cmdExportMapData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditData.Click
        Dim frmEditor As frmGMapEditor

        frmEditor = New frmGMapEditor
        With frmEditor
            .Application = _App
            .ShowDialog()
            .Dispose()
        End With
    End Sub

#End Region

#Region " Vector Visible und Show Grid Lines "

    ''' <summary>
    ''' One check button controls the visibility of the lines, points and polygons overlays
    ''' together. The state is stored in the registry as "1" or "0".
    ''' </summary>
    Private Sub cmdVectorVisible_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVectorVisible.CheckStateChanged
        OL_Lines.IsVisibile = cmdVectorVisible.Checked
        OL_Points.IsVisibile = cmdVectorVisible.Checked
        OL_Polygons.IsVisibile = cmdVectorVisible.Checked
        GMapControl.Refresh()

        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Vector_Visible", If(cmdVectorVisible.Checked = True, "1", "0"))
    End Sub

    ''' <summary>
    ''' Shows or hides the tile grid lines and stores the choice in the registry as "1" or "0".
    ''' </summary>
    Private Sub cmdShowGridLines_CheckStateChanged(sender As Object, e As System.EventArgs) Handles cmdShowGridLines.CheckStateChanged

        GMapControl.ShowTileGridLines = cmdShowGridLines.Checked
        GMapControl.Refresh()

        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Show_Grid_Lines", If(cmdShowGridLines.Checked = True, "1", "0"))
    End Sub

    ''' <summary>
    ''' The click only flips Checked. The CheckStateChanged handler above then applies the setting
    ''' and saves it.
    ''' </summary>
    Private Sub cmdVectorVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVectorVisible.Click
        cmdVectorVisible.Checked = Not cmdVectorVisible.Checked
    End Sub

    ''' <summary>
    ''' The same toggle pattern as the vector button: the click flips Checked and CheckStateChanged
    ''' does the rest.
    ''' </summary>
    Private Sub cmdShowGridLines_Click(sender As System.Object, e As System.EventArgs) Handles cmdShowGridLines.Click
        cmdShowGridLines.Checked = Not cmdShowGridLines.Checked
    End Sub

#End Region

#Region " SavePicture "

    ''' <summary>
    ''' Saves the current map view as an image georeferenced in WGS84. The dialog starts in the
    ''' folder of the last saved picture, and the new path is stored before the export starts.
    ''' </summary>
    Private Sub cmdSavePicture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSavePicture.Click
        Dim dlg As New SaveFileDialog
        Dim path As String
        Dim fil As FileInfo

        Dim img As Drawing.Image = Nothing
        Dim oGeoImage As clsGeoRefImage = Nothing

        Try
            With dlg
                .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|Graphics Interchange Format (*.gif)|*.gif|Tagged Image File Format (*.tif)|*.tif|JPEG File Interchange Format (*.jpg)|*.jpg"
                .FilterIndex = 1
                path = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSavePictureFile", "")
                ' Only the folder of the stored path is used as the initial directory. An empty
                ' stored value leaves the initial directory empty.
                If path <> "" Then
                    fil = New FileInfo(path)
                    path = fil.DirectoryName
                End If
                .InitialDirectory = path
                .Title = "Kartenbild speichern"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.png"
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                path = .FileName
            End With

            If path = "" Then Exit Sub

            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSavePictureFile", path)

            System.Windows.Forms.Application.DoEvents()

            Thread.Sleep(1000)

            ' An existing file is deleted first, and IO or access errors are swallowed. If the
            ' file still exists, a warning is shown, but the export is still attempted.
            If File.Exists(path) = True Then
                Try
                    File.Delete(path)
                Catch exIo As IOException
                Catch exAccess As UnauthorizedAccessException
                End Try

                If File.Exists(path) = True Then
                    MessageBox.Show("Das Kartenbild konnte nicht exportiert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If

            img = GMapControl.ToImage

            ' The extent is passed as west longitude, south latitude, east longitude, north
            ' latitude, taken from the view corners. A view with top-left (52.6, 13.1) and
            ' bottom-right (52.3, 13.7) gives 13.1, 52.3, 13.7, 52.6.
            oGeoImage = New clsGeoRefImage(img, GMapControl.ViewArea.LocationTopLeft.Lng, GMapControl.ViewArea.LocationRightBottom.Lat, GMapControl.ViewArea.LocationRightBottom.Lng, GMapControl.ViewArea.LocationTopLeft.Lat)
            oGeoImage.PROJ4 = Proj4WGS

            If oGeoImage.Save(path, True, True) = True Then
                MessageBox.Show("Das Kartenbild wurde exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Das Kartenbild konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            clsLog.LogError(System.Reflection.Assembly.GetExecutingAssembly, System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodInfo.GetCurrentMethod.Name(), ex)
            MessageBox.Show("Das Kartenbild konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
            ' The captured image and the georeferenced wrapper are disposed of on every path,
            ' including after a failed save.
            If Not img Is Nothing Then
                img.Dispose()
                img = Nothing
            End If
            If Not oGeoImage Is Nothing Then
                oGeoImage.Dispose()
                oGeoImage = Nothing
            End If
        End Try
    End Sub

#End Region

#Region " Funktionen "

    ''' <summary>
    ''' Translates a GMap.NET provider DbId into the matching clsMap.eMapType value. The cases are
    ''' checked in order, and an unlisted provider or any exception gives 0.
    ''' </summary>
    Private Function GetOldMapTypID(ByVal NewID As Integer) As Integer

        Try
            Select Case NewID
                Case OpenStreetMapProvider.Instance.DbId
                    Return CInt(clsMap.eMapType.OpenStreetMap)

                Case OviMapProvider.Instance.DbId
                    Return CInt(clsMap.eMapType.OviMap)

                Case OviHybridMapProvider.Instance.DbId
                    Return CInt(clsMap.eMapType.OviHybrid)

                Case OviSatelliteMapProvider.Instance.DbId
                    Return CInt(clsMap.eMapType.OviSatellite)

                Case YahooMapProvider.Instance.DbId
                    Return CInt(clsMap.eMapType.YahooMap)

                Case YahooSatelliteMapProvider.Instance.DbId
                    Return CInt(clsMap.eMapType.YahooSatellite)

                Case YandexHybridMapProvider.Instance.DbId
                    Return CInt(clsMap.eMapType.YandexHybrid)

                Case BingMapProvider.Instance.DbId
                    Return CInt(clsMap.eMapType.BingMap)

                Case BingSatelliteMapProvider.Instance.DbId
                    Return CInt(clsMap.eMapType.BingSatellite)

                Case BingHybridMapProvider.Instance.DbId
                    Return CInt(clsMap.eMapType.BingHybrid)

                Case Else
                    Return 0
            End Select
        Catch ex As Exception
            Return 0
        End Try

    End Function

#End Region

End Class
