' Handles the end of mouse input on the map, the map's provider, zoom and tile events, and the
' export of the current map view as a georeferenced image file. On left mouse-up it either closes
' a dragged rectangle into a new user polygon or writes a dragged vertex into the user polygon,
' line or point it belongs to, using the form fields _User_Point_Start, _User_Point_Current,
' _User_Edit_Points and _User_Edit_Point_Index. Tile loading refreshes the WMTS access token,
' remembers the view area outside drawing and starts a one-shot timer whose tick updates the
' overview icon. SavePicture asks for a path, stores it in the registry, removes an existing file
' and saves the rendered map with its WGS bounds.
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports GMap.NET
Imports GMap.NET.ObjectModel
Imports System.Drawing.Drawing2D
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports GMap.Net.MapProviders
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class frmMapGMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    '--- Kartenfunktion, die aktuell aktiviert ist ---

    '--- BEGIN Steuerung der Karte per Maus ---
    Private Sub GMapControl_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GMapControl.MouseUp
        ' Only the left button changes map state, but RefreshButtons at the end runs for every
        ' button and every map function.
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                _IsMouseDown = False

                Select Case _MapFunction
                    Case clsMap.eMapFunction.DrawRect
                        ' In single-geometry mode an existing user line or point blocks a new
                        ' rectangle; the drawing flag is still cleared so the drag ends.
                        If AllowUserDrawOnlyOne Then
                            If OL_User_Lines.Routes.Count > 0 Then
                                _User_Drawing = False
                                Exit Sub
                            End If
                            If OL_User_Points.Markers.Count > 0 Then
                                _User_Drawing = False
                                Exit Sub
                            End If
                        End If
                        ' A click without dragging gives no area, so no rectangle is added.
                        If e.X = _User_Point_Start.X Or e.Y = _User_Point_Start.Y Then
                            _User_Drawing = False
                            GMapControl.Invalidate()
                            Exit Sub
                        End If
                        ' Corners are converted from pixels to lat/lng in ring order and the start
                        ' is repeated to close it; start (10,20) released at (110,80) gives
                        ' (10,20), (10,80), (110,80), (110,20), (10,20).
                        Dim XPoints As New List(Of PointLatLng)
                        XPoints.Add(GMapControl.FromLocalToLatLng(_User_Point_Start.X, _User_Point_Start.Y))
                        XPoints.Add(GMapControl.FromLocalToLatLng(_User_Point_Start.X, e.Y))
                        XPoints.Add(GMapControl.FromLocalToLatLng(e.X, e.Y))
                        XPoints.Add(GMapControl.FromLocalToLatLng(e.X, _User_Point_Start.Y))
                        XPoints.Add(GMapControl.FromLocalToLatLng(_User_Point_Start.X, _User_Point_Start.Y))
                        Dim XPol As New GMapPolygon(XPoints, "")
                        XPol.Stroke = New Pen(_User_Pen_Color, 2)
                        OL_User_Polygons.Polygons.Add(XPol)
                        _User_Drawing = False
                    Case clsMap.eMapFunction.EditFeatures
                        ' The dropped position is taken from _User_Point_Current, not from the
                        ' event coordinates, and the edit is only applied while drawing is active
                        ' and user geometries are shown.
                        If _User_Drawing AndAlso IsShowUserGeometrien Then
                            Dim XPLL As PointLatLng = GMapControl.FromLocalToLatLng(_User_Point_Current.X, _User_Point_Current.Y)
                            ' An index of -1 means no vertex was grabbed; it is reset to -1 after
                            ' the move so a later mouse-up does not apply the same edit again.
                            If _User_Edit_Point_Index > -1 Then
                                Select Case _User_Edit_Points(_User_Edit_Point_Index).Feature_Type
                                    Case DotSpatial.Data.FeatureType.Polygon
                                        ' For a polygon with holes, a Hole_Index above -1 selects
                                        ' the hole ring to edit; otherwise the outer ring is
                                        ' edited.
                                        If TypeOf OL_User_Polygons.Polygons.Item(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) Is GMapPolygonHole Then
                                            Dim XPol As GMapPolygonHole = OL_User_Polygons.Polygons.Item(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index)
                                            If _User_Edit_Points(_User_Edit_Point_Index).Hole_Index > -1 Then
                                                XPol.LstPointHoles(_User_Edit_Points(_User_Edit_Point_Index).Hole_Index).Item(_User_Edit_Points(_User_Edit_Point_Index).Point_Index) = XPLL
                                                ' A closed ring stores its first vertex again as the
                                                ' last point, so moving point 0 also moves the last
                                                ' point; in a five-point ring, index 4 follows index
                                                ' 0.
                                                If _User_Edit_Points(_User_Edit_Point_Index).Point_Index = 0 Then
                                                    XPol.LstPointHoles(_User_Edit_Points(_User_Edit_Point_Index).Hole_Index).Item(XPol.LstPointHoles(_User_Edit_Points(_User_Edit_Point_Index).Hole_Index).Count - 1) = XPLL
                                                End If
                                            Else
                                                XPol.Points.Item(_User_Edit_Points(_User_Edit_Point_Index).Point_Index) = XPLL
                                                If _User_Edit_Points(_User_Edit_Point_Index).Point_Index = 0 Then
                                                    XPol.Points.Item(XPol.Points.Count - 1) = XPLL
                                                End If
                                            End If
                                            ' The changed polygon is written back into the overlay
                                            ' collection before SetUserEditPoints is called, the
                                            ' same order used for every feature type below.
                                            OL_User_Polygons.Polygons.Item(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) = XPol
                                            SetUserEditPoints()
                                        Else
                                            Dim XPol As GMapPolygon = OL_User_Polygons.Polygons.Item(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index)
                                            XPol.Points.Item(_User_Edit_Points(_User_Edit_Point_Index).Point_Index) = XPLL
                                            If _User_Edit_Points(_User_Edit_Point_Index).Point_Index = 0 Then
                                                XPol.Points.Item(XPol.Points.Count - 1) = XPLL
                                            End If
                                            OL_User_Polygons.Polygons.Item(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) = XPol
                                            SetUserEditPoints()
                                        End If
                                    Case DotSpatial.Data.FeatureType.Line
                                        ' Routes are open lines, so only the grabbed point moves
                                        ' and no end point is kept in step.
                                        Dim XRoute As GMapRoute = OL_User_Lines.Routes.Item(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index)
                                        XRoute.Points.Item(_User_Edit_Points(_User_Edit_Point_Index).Point_Index) = XPLL
                                        OL_User_Lines.Routes.Item(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) = XRoute
                                        SetUserEditPoints()
                                    Case DotSpatial.Data.FeatureType.Point
                                        ' A point feature has one position, so the marker's
                                        ' position is simply replaced.
                                        Dim XMarker As GMapMarker = OL_User_Points.Markers.Item(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index)
                                        XMarker.Position = XPLL
                                        OL_User_Points.Markers.Item(_User_Edit_Points(_User_Edit_Point_Index).Feature_Index) = XMarker
                                        SetUserEditPoints()
                                End Select
                                _User_Edit_Point_Index = -1
                            End If
                            ' Refresh redraws at once, also when no vertex was grabbed.
                            GMapControl.Refresh()
                        End If
                End Select
        End Select
        RefreshButtons()
    End Sub

    Private Sub GMapControl_OnMapTypeChanged(type As GMapProvider) Handles GMapControl.OnMapTypeChanged
        RefreshStatusBar_MapName()
    End Sub

    Private Sub GMapControl_OnMapZoomChanged() Handles GMapControl.OnMapZoomChanged
        ' Zoom changes before the form has finished loading are not stored, so the saved last zoom
        ' step only follows zooms made afterwards.
        If Not _IsLoaded Then
            Exit Sub
        End If
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", GMapControl.Zoom)
    End Sub

    Private Sub GMapControl_OnTileLoadStart() Handles GMapControl.OnTileLoadStart
        ' A WMTS provider gets the current access token before tiles start loading.
        If TypeOf GMapControl.MapProvider Is WMTSProvider Then
            CType(GMapControl.MapProvider, WMTSProvider).AccessToken = Application.AuthServer_AccessToken
        End If
        ' While the user is drawing, the last view area is kept unchanged.
        If Not _User_Drawing Then
            _Last_ViewArea = GMapControl.ViewArea
        End If
        RefreshStatus()
        ' The timer acts as a one-shot delay: every tile load start enables it, and its tick
        ' disables it before updating the icon, so several loads within one interval give one
        ' update.
        If Not TimerOverViewIcon.Enabled Then
            TimerOverViewIcon.Enabled = True
        End If
        stlRegion.Text = "Zoomstufe: " & GMapControl.Zoom
    End Sub

    Private Sub TimerOverViewIcon_Tick(sender As Object, e As EventArgs) Handles TimerOverViewIcon.Tick
        TimerOverViewIcon.Enabled = False
        UpdateOverViewMapIcon()
    End Sub
    '--- END Steuerung der Karte per Maus ---

    '--- BEGIN Export PNG ---
    Private Sub SavePicture()
        ' The dialog is disposed by the Using block even when cancelling exits early.
        Dim XFileDialogPicture As New SaveFileDialog
        Dim XFilePicture As String
        Dim XImage As Image = Nothing
        Dim XRefImage As NORNERIO.Standard.GIS.clsGeoRefImage = Nothing
        '--- Bild speichern ---
        Using XFileDialogPicture
        With XFileDialogPicture
            '--- Filter für die Speicherung von Dateien definieren ---
            .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|Graphics Interchange Format (*.gif)|*.gif|Tagged Image File Format (*.tif)|*.tif|JPEG File Interchange Format (*.jpg)|*.jpg"
            .FilterIndex = 1
            ' Only the directory of the last saved file is used as the start folder; an empty
            ' setting leaves the start folder empty.
            XFilePicture = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSavePictureFile", "")
            If XFilePicture <> "" Then
                Dim XInfo As New System.IO.FileInfo(XFilePicture)
                XFilePicture = XInfo.DirectoryName
            End If
            .InitialDirectory = XFilePicture
            .Title = "Kartenbild speichern"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.png"
            ' Cancelling, or a dialog result with an empty file name, ends the export before
            ' anything is written.
            If Not .ShowDialog(Me) = DialogResult.OK Then
                Exit Sub
            End If
            XFilePicture = .FileName

            '--- Dateiname nicht spezifiziert ---
            If XFilePicture = "" Then
                Exit Sub
            End If

        End With
        End Using

        ' The chosen path is stored before exporting, so it is remembered even when the export
        ' fails.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSavePictureFile", XFilePicture)
        System.Windows.Forms.Application.DoEvents()

        ' An existing file is deleted first; if it still exists afterwards, the export stops with
        ' an error message.
        If System.IO.File.Exists(XFilePicture) Then
            System.IO.File.Delete(XFilePicture)
            If System.IO.File.Exists(XFilePicture) Then
                MessageBox.Show("Das Kartenbild konnte nicht exportiert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If

        XImage = GMapControl.ToImage()
        ' The bounds are passed as left longitude, bottom latitude, right longitude and top
        ' latitude of the current view area.
        XRefImage = New NORNERIO.Standard.GIS.clsGeoRefImage(XImage, GMapControl.ViewArea.LocationTopLeft.Lng, GMapControl.ViewArea.LocationRightBottom.Lat, GMapControl.ViewArea.LocationRightBottom.Lng, GMapControl.ViewArea.LocationTopLeft.Lat)
        XRefImage.PROJ4 = cProj4WGS
        ' The return value of Save alone decides which message is shown.
        If XRefImage.Save(XFilePicture, True, True) Then
            MessageBox.Show("Das Kartenbild wurde exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Das Kartenbild konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' The rendered image and the georeferenced wrapper are disposed after either outcome; the
        ' earlier exits happen before either is created.
        If Not XImage Is Nothing Then
            XImage.Dispose()
        End If
        XImage = Nothing

        If Not XRefImage Is Nothing Then
            XRefImage.Dispose()
        End If
        XRefImage = Nothing

    End Sub
    '--- END Export PNG ---

End Class
