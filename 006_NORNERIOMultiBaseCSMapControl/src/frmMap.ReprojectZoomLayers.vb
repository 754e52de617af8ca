' Loads a background map image for a requested area and keeps the vector feature layers drawn over
' it in the same coordinate system. ZoomToRect is the entry point: an extent with no width or
' height goes through ZoomToPoint, which builds a small WGS84 box and calls ZoomToRect again;
' otherwise the branch for _MapType fetches a georeferenced image from the image catalog, WMS
' services, a PMF document or MagicMaps. The result then passes through AddBackgroundImageToMap,
' ReprojectMapObjects, CheckLayerPositions and UpdateStatusBar in that order. The methods share
' _MapPROJ4 (the map's PROJ.4 string, which a WMS fetch rewrites), _App.NetObjects.CoordSys, the
' wait form and the lazily created _WMSServices and _ImageCatalog. Most methods end in an empty
' Catch, so their failures are not reported.
Partial Public Class frmMap
    Inherits Form

    ''' <summary>
    ''' Loading _MapPROJ4 into the shared CoordSys object first makes each IsEqual call below
    ''' compare a set's ProjectionString against the map system. A set is reprojected only when it
    ''' is non-null, holds at least one feature and differs, so an empty set keeps its old
    ''' ProjectionString. An exception anywhere is swallowed: sets checked earlier are already
    ''' converted, later ones are untouched and the map is not refreshed.
    ''' </summary>
    Private Sub ReprojectMapObjects()

        ' Set by any reprojected set, so the map is redrawn once at the end and not at all when
        ' every set already matched.
        Dim bReproject As Boolean = False

        Try

            ' Ziel KBS setzen
            _App.NetObjects.CoordSys.FromPROJ4String(_MapPROJ4)

            ' Ziel ProjectionInfo erzeugen
            Dim pgDestination As DotSpatial.Projections.ProjectionInfo = DotSpatial.Projections.ProjectionInfo.FromProj4String(_MapPROJ4)

            ' Die FeatureSets prüfen und ggf. Migration durchführen
            If Not _FeatureSet_Fundpunkt Is Nothing Then
                ' The Fundpunkt set gets its projection string from SetNewFundpunkt, so a find
                ' point entered in another system is converted here on the next map load.
                If _FeatureSet_Fundpunkt.Features.Count > 0 Then
                    If _App.NetObjects.CoordSys.IsEqual(_FeatureSet_Fundpunkt.ProjectionString) = False Then
                        _FeatureSet_Fundpunkt.Reproject(pgDestination)
                        ' Recording the target string makes the IsEqual test succeed on the next
                        ' call, so the same set is not converted twice.
                        _FeatureSet_Fundpunkt.ProjectionString = _MapPROJ4
                        bReproject = True
                    End If
                End If
            End If
            ' Each remaining block repeats the null, empty and IsEqual checks for one feature set;
            ' a feature set that has no block here stays in its source system when the map system
            ' changes.
            If Not _FeatureSet_Points Is Nothing Then
                If _FeatureSet_Points.Features.Count > 0 Then
                    If _App.NetObjects.CoordSys.IsEqual(_FeatureSet_Points.ProjectionString) = False Then
                        _FeatureSet_Points.Reproject(pgDestination)
                        _FeatureSet_Points.ProjectionString = _MapPROJ4
                        bReproject = True
                    End If
                End If
            End If
            If Not _FeatureSet_PolyLines Is Nothing Then
                If _FeatureSet_PolyLines.Features.Count > 0 Then
                    If _App.NetObjects.CoordSys.IsEqual(_FeatureSet_PolyLines.ProjectionString) = False Then
                        _FeatureSet_PolyLines.Reproject(pgDestination)
                        _FeatureSet_PolyLines.ProjectionString = _MapPROJ4
                        bReproject = True
                    End If
                End If
            End If
            If Not _FeatureSet_Polygons Is Nothing Then
                If _FeatureSet_Polygons.Features.Count > 0 Then
                    If _App.NetObjects.CoordSys.IsEqual(_FeatureSet_Polygons.ProjectionString) = False Then
                        _FeatureSet_Polygons.Reproject(pgDestination)
                        _FeatureSet_Polygons.ProjectionString = _MapPROJ4
                        bReproject = True
                    End If
                End If
            End If
            If Not _FeatureSet_Polygon_Points Is Nothing Then
                If _FeatureSet_Polygon_Points.Features.Count > 0 Then
                    If _App.NetObjects.CoordSys.IsEqual(_FeatureSet_Polygon_Points.ProjectionString) = False Then
                        _FeatureSet_Polygon_Points.Reproject(pgDestination)
                        _FeatureSet_Polygon_Points.ProjectionString = _MapPROJ4
                        bReproject = True
                    End If
                End If
            End If
            If Not _FeatureSet_PolyLine_Points Is Nothing Then
                If _FeatureSet_PolyLine_Points.Features.Count > 0 Then
                    If _App.NetObjects.CoordSys.IsEqual(_FeatureSet_PolyLine_Points.ProjectionString) = False Then
                        _FeatureSet_PolyLine_Points.Reproject(pgDestination)
                        _FeatureSet_PolyLine_Points.ProjectionString = _MapPROJ4
                        bReproject = True
                    End If
                End If
            End If
            If Not _FeatureSet_User_Points Is Nothing Then
                If _FeatureSet_User_Points.Features.Count > 0 Then
                    If _App.NetObjects.CoordSys.IsEqual(_FeatureSet_User_Points.ProjectionString) = False Then
                        _FeatureSet_User_Points.Reproject(pgDestination)
                        _FeatureSet_User_Points.ProjectionString = _MapPROJ4
                        bReproject = True
                    End If
                End If
            End If
            If Not _FeatureSet_User_Lines Is Nothing Then
                If _FeatureSet_User_Lines.Features.Count > 0 Then
                    If _App.NetObjects.CoordSys.IsEqual(_FeatureSet_User_Lines.ProjectionString) = False Then
                        _FeatureSet_User_Lines.Reproject(pgDestination)
                        _FeatureSet_User_Lines.ProjectionString = _MapPROJ4
                        bReproject = True
                    End If
                End If
            End If
            If Not _FeatureSet_User_Polygons Is Nothing Then
                If _FeatureSet_User_Polygons.Features.Count > 0 Then
                    If _App.NetObjects.CoordSys.IsEqual(_FeatureSet_User_Polygons.ProjectionString) = False Then
                        _FeatureSet_User_Polygons.Reproject(pgDestination)
                        _FeatureSet_User_Polygons.ProjectionString = _MapPROJ4
                        bReproject = True
                    End If
                End If
            End If

            ' Karte aktualisieren
            If bReproject = True Then Me.Map.Refresh()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the find point with one at (x, y) in the system PROJ4. _Fundpunkt is recreated and
    ''' the feature set is cleared before the single new feature is added, so after success the set
    ''' holds only this point. Its ProjectionString is set to PROJ4, not the map system;
    ''' ReprojectMapObjects converts it later when the two differ. Any failure, e.g. a
    ''' _FeatureSet_Fundpunkt that is Nothing, shows an error box naming this procedure.
    ''' </summary>
    Private Sub SetNewFundpunkt(ByVal x As Double, _
                                ByVal y As Double, _
                                ByVal PROJ4 As String)

        Try

            _Fundpunkt = New BaseClasses.clsFundpunkt
            _Fundpunkt.SetNewFundpunkt(x, y, PROJ4)

            ' No projection happens here, so x and y must already be in the units of PROJ4.
            Dim myFeature As DotSpatial.Data.IFeature = New DotSpatial.Data.Feature(New NetTopologySuite.Geometries.Coordinate(x, y))
            _FeatureSet_Fundpunkt.Features.Clear()
            _FeatureSet_Fundpunkt.Features.Add(myFeature)
            _FeatureSet_Fundpunkt.ProjectionString = PROJ4

        Catch ex As Exception
            MessageBox.Show("Es ist ein Fehler aufgetreten." & vbCrLf & vbCrLf & _
                            "Prozedur: " & "frmMap.SetNewFundpunkt" & vbCrLf & _
                            "Error: " & ex.Message, _
                            Application.Version.AppTitle, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Creates the WMS service list only on first use and only when the database connection exists;
    ''' otherwise _WMSServices stays Nothing, which ZoomToRect reports to the user. An existing
    ''' instance is kept as is, so the proxy is taken from the options only at creation. An
    ''' exception from the constructor is swallowed and likewise leaves the field Nothing.
    ''' </summary>
    Private Sub InitWMSServices()

        Try

            If _WMSServices Is Nothing Then
                If Not _App.Database.OLEDBConnection Is Nothing Then
                    Me._WMSServices = New NORNERIO.Standard.GIS.clsWMSServices(_App.Database.OLEDBConnection, _App.Version.AppTitle)
                    With Me._WMSServices
                        .Proxy = _Optionen.ProxySettings.Proxy
                    End With
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Catalog parameters come either from the file in Images_MapParamFile or, for any other save
    ''' option, from the database connection; both variants use Images_MapDir and the subdirectory
    ''' setting before InitData loads the catalog. The field is assigned before InitData runs, so if
    ''' InitData throws, the catalog stays non-Nothing and passes ZoomToRect's Nothing check.
    ''' </summary>
    Private Sub InitImageCatalog()

        Try

            ' An existing catalog is kept only while its UserName matches the application user
            ' name it was built with; otherwise it is rebuilt.
            If Not _ImageCatalog Is Nothing Then
                If _ImageCatalog.UserName = _App.User.UserName Then
                    Exit Sub
                End If
            End If

            Select Case _Optionen.LocalizationSettings.Images_SaveOptionMapParams
                Case BaseClasses.clsEnums.eSaveOptionMapParams.File
                    Me._ImageCatalog = New NORNERIO.Standard.GIS.clsImageCatalog(_Optionen.LocalizationSettings.Images_MapParamFile, _App.User.UserName, _Optionen.LocalizationSettings.Images_MapDir, _App.Version.AppTitle)
                    Me._ImageCatalog.IsSearchInSubDirectorys = _Optionen.LocalizationSettings.Images_IsReadMapSubDir
                    Me._ImageCatalog.InitData()
                Case Else
                    Me._ImageCatalog = New NORNERIO.Standard.GIS.clsImageCatalog(_App.Database.OLEDBConnection, _App.User.UserName, _Optionen.LocalizationSettings.Images_MapDir, _App.Version.AppTitle)
                    Me._ImageCatalog.IsSearchInSubDirectorys = _Optionen.LocalizationSettings.Images_IsReadMapSubDir
                    Me._ImageCatalog.InitData()
            End Select

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Grows the caller's extent in place (ByRef) so it also covers the geometry's envelope; each
    ''' side only moves outward. Example: extent (0, 0, 10, 10) and an envelope from (5, -2) to (12,
    ''' 8) give (0, -2, 12, 10). The extent must already hold real bounds, since a side is replaced
    ''' only when the envelope lies beyond it. A Nothing geometry raises an exception that is
    ''' swallowed, leaving the extent unchanged.
    ''' </summary>
    Private Sub ExpandExtent(ByRef Extent As DotSpatial.Data.Extent, _
                             ByVal Geometry As NetTopologySuite.Geometries.Geometry)

        Try

            If Geometry.EnvelopeInternal.MinX < Extent.MinX Then Extent.MinX = Geometry.EnvelopeInternal.MinX
            If Geometry.EnvelopeInternal.MinY < Extent.MinY Then Extent.MinY = Geometry.EnvelopeInternal.MinY
            If Geometry.EnvelopeInternal.MaxX > Extent.MaxX Then Extent.MaxX = Geometry.EnvelopeInternal.MaxX
            If Geometry.EnvelopeInternal.MaxY > Extent.MaxY Then Extent.MaxY = Geometry.EnvelopeInternal.MaxY

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Extent is given in the coordinates of PROJ4. _IsLoadingNewMap is True for the whole call and
    ''' is reset in Finally on every exit path, including the early exits and the ZoomToPoint
    ''' detour. When a map source itself is unavailable, the branch warns and switches back to the
    ''' overview map mode; when only the chosen area has no data, it warns and keeps the current
    ''' mode.
    ''' </summary>
    Private Sub ZoomToRect(ByVal Extent As DotSpatial.Data.Extent, _
                           ByVal PROJ4 As String)

        ' Stays Nothing when a branch produces no image; AddBackgroundImageToMap then leaves the
        ' current background in place.
        Dim GeoImage As NORNERIO.Standard.GIS.clsGeoRefImage = Nothing

        Try

            _IsLoadingNewMap = True

            ' A zero width or height, e.g. an extent built from a single point or a horizontal
            ' line, cannot be requested as an image, so the centre goes to ZoomToPoint, which
            ' builds a box with half-sizes of at least 0.00001 and calls back here.
            If Extent.Width = 0 Or Extent.Height = 0 Then
                ZoomToPoint(Extent.Center, PROJ4)
                Exit Sub
            End If

            Select Case _MapType

                Case BaseClasses.clsEnums.eMapTypes.Images
                    ' The catalog is created, or rebuilt when the user has changed, right before
                    ' use.
                    InitImageCatalog()
                    If _ImageCatalog Is Nothing Then
                        _IsLoadingNewMap = False
                        _frmWait.Hide()
                        MessageBox.Show("Auf Ihrem System sind keine Daten für die Anzeige von freien Karten konfiguriert." & vbCrLf & _
                                        "Bitte prüfen Sie die Programmoptionen.", _
                                        Application.Version.AppTitle, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
                        SetNewMapModus(clsMap.eMapModus.OverviewMap)
                        Exit Sub
                    Else
                        With _ImageCatalog
                            ' Set on every load, so a changed _Maps_InterpolationMode applies to
                            ' the next image fetched.
                            .InterpolationMode = _Maps_InterpolationMode
                        End With
                    End If
                    With _frmWait
                        .PictureStyle = NORNERIO.Standard.frmWait.ePictureStyle.Load
                        .InfoText = "Lade Karte ..."
                        ' Centres the wait form over this form: a form at X 100 that is 800 wide,
                        ' with a wait form 200 wide, gives X 100 + (400 - 100) = 400.
                        .Location = New System.Drawing.Point(Location.X + (Width / 2 - _frmWait.Width / 2), Location.Y + (Height / 2 - _frmWait.Height / 2))
                    End With
                    _frmWait.Show(Me)
                    ' Refresh paints the wait form at once, because the image fetch that follows
                    ' runs synchronously on this thread.
                    _frmWait.Refresh()
                    GeoImage = GetMapImage_Images(Extent, PROJ4)
                    If GeoImage Is Nothing Then
                        _IsLoadingNewMap = False
                        _frmWait.Hide()
                        MessageBox.Show("Für den gewählten Kartenausschnitt wurden keine Kartendaten gefunden.", _
                                        Application.Version.AppTitle, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                Case BaseClasses.clsEnums.eMapTypes.WebMapServices
                    With _frmWait
                        .PictureStyle = NORNERIO.Standard.frmWait.ePictureStyle.Load
                        .InfoText = "Lade Karte ..."
                        .Location = New System.Drawing.Point(Location.X + (Width / 2 - _frmWait.Width / 2), Location.Y + (Height / 2 - _frmWait.Height / 2))
                    End With
                    _frmWait.Show(Me)
                    _frmWait.Refresh()
                    ' The wait form is shown before the services are created, so it stays visible
                    ' during both the setup and the image request.
                    InitWMSServices()
                    If _WMSServices Is Nothing Then
                        _IsLoadingNewMap = False
                        _frmWait.Hide()
                        MessageBox.Show("Die WMS-Kartendienste konnten nicht initialisiert werden." & vbCrLf & _
                                        "Bitte kontaktieren Sie den MultiBaseCS-Support.", _
                                        Application.Version.AppTitle, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
                        SetNewMapModus(clsMap.eMapModus.OverviewMap)
                        Exit Sub
                    Else
                        ' GetMapImage_WMS also rewrites _MapPROJ4 to the system of the chosen
                        ' service, which ReprojectMapObjects and UpdateStatusBar read afterwards.
                        GeoImage = GetMapImage_WMS(Extent, PROJ4)
                        If GeoImage Is Nothing Then
                            _IsLoadingNewMap = False
                            _frmWait.Hide()
                            MessageBox.Show("Für den gewählten Kartenausschnitt konnten keine WMS-Kartendienste abgerufen werden.", _
                                            Application.Version.AppTitle, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                    End If

                Case BaseClasses.clsEnums.eMapTypes.PMF
                    ' Errors in this branch are shown here instead of reaching the outer Catch,
                    ' and execution then continues below with GeoImage as it stood;
                    ' AddBackgroundImageToMap ignores a Nothing image.
                    Try
                        ' The PMF form is created once and reused; an empty PMFFile means no
                        ' document has been loaded into it.
                        If _frmPMF Is Nothing Then _frmPMF = New NORNERIO.Standard.GIS.frmMapPMF
                        If _frmPMF.PMFFile = "" Then
                            _IsLoadingNewMap = False
                            _frmWait.Hide()
                            MessageBox.Show("Es wurde kein ArcReader Dokument geladen." & vbCrLf & _
                                            "Bitte prüfen Sie die Programmoptionen.", _
                                            Application.Version.AppTitle, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Warning)
                            SetNewMapModus(clsMap.eMapModus.OverviewMap)
                            Exit Sub
                        Else
                            GeoImage = GetMapImage_PMF(Extent, PROJ4)
                            If GeoImage Is Nothing Then
                                _IsLoadingNewMap = False
                                _frmWait.Hide()
                                MessageBox.Show("Für den gewählten Kartenausschnitt konnten keine Kartendaten geladen werden.", _
                                                Application.Version.AppTitle, _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Warning)
                                Exit Sub
                            End If
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Es ist ein Fehler aufgetreten: " & vbCrLf & vbCrLf & If(ex.InnerException, ex).ToString, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try

                Case BaseClasses.clsEnums.eMapTypes.MagicMaps
                    If HasMagicMaps = False Then
                        _IsLoadingNewMap = False
                        _frmWait.Hide()
                        MessageBox.Show("Auf Ihrem System sind keine MagicMaps Karten installiert, oder Sie sind nicht verfügbar.", _
                                        Application.Version.AppTitle, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Warning)
                        SetNewMapModus(clsMap.eMapModus.OverviewMap)
                        Exit Sub
                    Else
                        ' Unlike the other branches, a Nothing result here shows no message; the
                        ' later steps still run and the old background is kept.
                        GeoImage = GetMapImage_MagicMaps(Extent, PROJ4)
                    End If

            End Select

            ' ReprojectMapObjects runs after the fetch so it uses any _MapPROJ4 a WMS request has
            ' just set; CheckLayerPositions then restacks the freshly inserted image layer with
            ' the vectors, and UpdateStatusBar reads the Map.ViewExtents that
            ' AddBackgroundImageToMap has set.
            AddBackgroundImageToMap(GeoImage)                                                                   'Neue Karte anzeigen
            ReprojectMapObjects()                                                                               'Vektoren auf Kartensystem migrieren
            CheckLayerPositions()                                                                               'Kartenobjekte der Layer aktualisieren
            UpdateStatusBar()                                                                                   'Statusleiste aktualisieren
            _frmWait.Hide()

        Catch ex As Exception
        Finally
            _IsLoadingNewMap = False
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites the layer collection from index 0 upward in a fixed drawing order, with the raster
    ''' image at the bottom and the find point on top. Only non-null layers take a slot, so indices
    ''' stay consecutive: with only the image, the points layer and the find point, they land at 0,
    ''' 1 and 2. LockDispose and UnlockDispose bracket the assignments so layers displaced from a
    ''' slot are not disposed while being moved; an exception between them skips UnlockDispose.
    ''' </summary>
    Private Sub CheckLayerPositions()

        ' Next free slot; grows by one for each layer placed.
        Dim myIndex As Integer = 0

        Try

            With Me.Map.Layers
                .LockDispose()

                ' Rasterlayer zuerst
                If Not _Layer_Image Is Nothing Then
                    .Item(myIndex) = _Layer_Image
                    myIndex += 1
                End If

                ' Polygone
                If Not _Layer_Polygons Is Nothing Then
                    .Item(myIndex) = _Layer_Polygons
                    myIndex += 1
                End If
                If Not _Layer_User_Polygons Is Nothing Then
                    .Item(myIndex) = _Layer_User_Polygons
                    myIndex += 1
                End If

                ' Linien und immer auch Points die zur Linie gehören
                If Not _Layer_PolyLines Is Nothing Then
                    .Item(myIndex) = _Layer_PolyLines
                    myIndex += 1
                End If
                If Not _Layer_User_Lines Is Nothing Then
                    .Item(myIndex) = _Layer_User_Lines
                    myIndex += 1
                End If

                ' Punkte
                If Not _Layer_Polygons_Points Is Nothing Then
                    .Item(myIndex) = _Layer_Polygons_Points
                    myIndex += 1
                End If
                If Not _Layer_PolyLines_Points Is Nothing Then
                    .Item(myIndex) = _Layer_PolyLines_Points
                    myIndex += 1
                End If
                If Not _Layer_Points Is Nothing Then
                    .Item(myIndex) = _Layer_Points
                    myIndex += 1
                End If
                If Not _Layer_User_Points Is Nothing Then
                    .Item(myIndex) = _Layer_User_Points
                    myIndex += 1
                End If

                ' Standort ganz oben
                If Not _Layer_Fundpunkt Is Nothing Then
                    .Item(myIndex) = _Layer_Fundpunkt
                    myIndex += 1
                End If

                .UnlockDispose()

            End With

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Turns the georeferenced image into an in-memory raster layer beneath all other layers. The
    ''' bounds map the bitmap's pixels onto the rectangle xLeft, yBottom, xRight, yTop: an 800 by
    ''' 600 pixel image spanning 8000 units in x and 6000 in y gives each pixel 10 by 10 units. The
    ''' previous image layer is removed first, so this method keeps at most one background. A
    ''' Nothing GeoImage or image changes nothing and keeps the old layer and view.
    ''' </summary>
    Private Sub AddBackgroundImageToMap(ByVal GeoImage As NORNERIO.Standard.GIS.clsGeoRefImage)

        Try

            Dim currentImageData As DotSpatial.Data.ImageData
            Dim RasterBounds As DotSpatial.Data.RasterBounds
            Dim NewMapImageLayer As DotSpatial.Controls.MapImageLayer

            ' Objekte erzeugen
            If Not GeoImage Is Nothing Then
                If Not GeoImage.Image Is Nothing Then

                    currentImageData = New DotSpatial.Data.InRamImageData(GeoImage.Image)
                    currentImageData.Projection = GeoImage.ProjectionInfo
                    ' RasterBounds takes the row count (height) before the column count (width),
                    ' then the extent in min x, min y, max x, max y order.
                    RasterBounds = New DotSpatial.Data.RasterBounds(currentImageData.GetBitmap.Height, currentImageData.GetBitmap.Width, New DotSpatial.Data.Extent(GeoImage.xLeft, _
                                                                                                                                                                     GeoImage.yBottom, _
                                                                                                                                                                     GeoImage.xRight, _
                                                                                                                                                                     GeoImage.yTop))
                    currentImageData.Bounds = RasterBounds

                    ' Image Layer entfernen
                    If Not _Layer_Image Is Nothing Then
                        Me.Map.Layers.Remove(_Layer_Image)
                        _Layer_Image = Nothing
                    End If

                    ' Image Layer definieren
                    NewMapImageLayer = New DotSpatial.Controls.MapImageLayer(currentImageData)

                    ' Image Layer in Karte auf unterste Ebene anzeigen
                    Me.Map.MapFrame.Layers.Insert(0, NewMapImageLayer)
                    ' Keeping the reference lets the next call remove this layer and lets
                    ' CheckLayerPositions place it at index 0.
                    _Layer_Image = NewMapImageLayer


                    ' View Extent
                    Me.Map.ViewExtents = _Layer_Image.Extent
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Shows the coordinate system name and map source in the status bar, moves the overview map's
    ''' region icon to the current view centre and enables the vector button when data exists. Each
    ''' of the four known map types loads _MapPROJ4 into the shared CoordSys object, leaving that
    ''' object set to the map system after this call; any other _MapType leaves both labels
    ''' unchanged.
    ''' </summary>
    Private Sub UpdateStatusBar()

        Dim myGeometryCount As Integer = 0

        Try

            ' Referenzsystem
            Select Case _MapType
                Case BaseClasses.clsEnums.eMapTypes.Images
                    _App.NetObjects.CoordSys.FromPROJ4String(_MapPROJ4)
                    stlReferenzsystem.Text = _App.NetObjects.CoordSys.Name
                    stlMap.Text = "Dateibasierte Karten"
                Case BaseClasses.clsEnums.eMapTypes.PMF
                    _App.NetObjects.CoordSys.FromPROJ4String(_MapPROJ4)
                    stlReferenzsystem.Text = _App.NetObjects.CoordSys.Name
                    stlMap.Text = _frmPMF.PMFFileBaseName
                Case BaseClasses.clsEnums.eMapTypes.MagicMaps
                    _App.NetObjects.CoordSys.FromPROJ4String(_MapPROJ4)
                    stlReferenzsystem.Text = _App.NetObjects.CoordSys.Name
                    stlMap.Text = "Tour-Explorer Karten"
                Case BaseClasses.clsEnums.eMapTypes.WebMapServices
                    _App.NetObjects.CoordSys.FromPROJ4String(_MapPROJ4)
                    stlReferenzsystem.Text = _App.NetObjects.CoordSys.Name
                    ' For WMS, the source label changes only when a service has been chosen;
                    ' otherwise the previous text stays.
                    If Not _WMSService Is Nothing Then stlMap.Text = _WMSService.Titel
            End Select

            'Regionsicon im Übersichtskarten-Control neu zeichnen
            Dim myGeometryCoordinate As NetTopologySuite.Geometries.Coordinate = Me.Map.ViewExtents.Center
            Dim myRasterItem As NORNERIO.Standard.GIS.clsRasterItem
            ' A centre at exactly (0, 0) is taken as no usable view, and the icon is not moved.
            If Not (myGeometryCoordinate.X = 0 And myGeometryCoordinate.Y = 0) Then
                ' International regions use Raster and all others use RasterGerman; _MapPROJ4 is
                ' passed along so the lookup knows the system of the coordinate.
                If _Bundesland.Bundesland = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.Bundesland.International Then
                    myRasterItem = _Bundesland.Raster.GetRasterItemByGeo(myGeometryCoordinate.X, myGeometryCoordinate.Y, _MapPROJ4)
                Else
                    myRasterItem = _Bundesland.RasterGerman.GetRasterItemByGeo(myGeometryCoordinate.X, myGeometryCoordinate.Y, _MapPROJ4)
                End If
                ' Without a matching raster cell, the icon falls back to a plain point at the view
                ' centre.
                If Not myRasterItem Is Nothing Then
                    Me.OverViewMap.SetMapRegionIcon(myRasterItem)
                Else
                    Me.OverViewMap.SetMapRegionIcon(New NetTopologySuite.Geometries.Point(myGeometryCoordinate), _MapPROJ4)
                End If
            End If

            ' Anzahl Geoobjekte
            If Not _FeatureSet_Points Is Nothing Then myGeometryCount += _FeatureSet_Points.Features.Count
            If Not _FeatureSet_Polygons Is Nothing Then myGeometryCount += _FeatureSet_Polygons.Features.Count
            If Not _FeatureSet_PolyLines Is Nothing Then myGeometryCount += _FeatureSet_PolyLines.Features.Count
            ' Only the Points, Polygons and PolyLines sets are counted, so user objects and the
            ' find point alone do not enable the button; three polygons and nothing else give 3
            ' and enable it.
            If myGeometryCount = 0 Then
                Me.cmdVectorVisible.Enabled = False
            Else
                Me.cmdVectorVisible.Enabled = True
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' None of the three user sets is checked for Nothing and there is no Try here, so a missing
    ''' set raises its exception to the caller before SetButtonsEnabled runs.
    ''' </summary>
    Private Sub ClearUserObjects()

        _FeatureSet_User_Lines.Features.Clear()
        _FeatureSet_User_Points.Features.Clear()
        _FeatureSet_User_Polygons.Features.Clear()
        SetButtonsEnabled()

    End Sub

    ''' <summary>
    ''' Zooms to a small box around a point by handing ZoomToRect an extent sent with _WGSPROJ4. The
    ''' half-sizes come from the saved registry values when IsSaveZoomStep is on, otherwise from
    ''' _PointExtentDiffX and _PointExtentDiffY. Example: a point at (10, 50) with half-sizes 0.01
    ''' gives the extent (9.99, 49.99, 10.01, 50.01); a stored value of 5 is cut to 1, giving a box
    ''' 2 wide.
    ''' </summary>
    Private Sub ZoomToPoint(ByVal Point As NetTopologySuite.Geometries.Coordinate, _
                            ByVal PROJ4 As String)

        Dim myExtentHalfX As Double
        Dim myExtentHalfY As Double
        Dim myClsCoordSys As NORNERIO.Standard.GIS.clsCoordinateSystem
        Dim myProjection As NORNERIO.Standard.GIS.clsProjection

        Try

            ' Abstand der Extents zum Punkt
            If Application.Map.IsSaveZoomStep Then
                ' The registry returns text, with the field value as its default; a non-numeric
                ' entry falls back to the field, and CDbl parses the text using the current
                ' culture.
                Dim myLastPointExtentDiffX As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Map_LastPointExtentDiffX", _PointExtentDiffX)
                Dim myLastPointExtentDiffY As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Map_LastPointExtentDiffY", _PointExtentDiffY)
                If IsNumeric(myLastPointExtentDiffX) Then
                    myExtentHalfX = CDbl(myLastPointExtentDiffX)
                Else
                    myExtentHalfX = _PointExtentDiffX
                End If
                If IsNumeric(myLastPointExtentDiffY) Then
                    myExtentHalfY = CDbl(myLastPointExtentDiffY)
                Else
                    myExtentHalfY = _PointExtentDiffY
                End If
            Else
                myExtentHalfX = _PointExtentDiffX
                myExtentHalfY = _PointExtentDiffY
            End If

            ' Punkt in WGS projizieren!
            myClsCoordSys = New NORNERIO.Standard.GIS.clsCoordinateSystem(PROJ4)
            ' The point is projected only when the source EPSG is not already 4326; the extent
            ' below is built from Point's X and Y as they stand after this call.
            If Not myClsCoordSys.EPSG = 4326 Then myProjection = New NORNERIO.Standard.GIS.clsProjection : myProjection.ProjectPoint(Point, myClsCoordSys.EPSG, 4326)

            ' Ausdehnungen definieren
            If myExtentHalfX < 0.00001 Then myExtentHalfX = 0.00001
            ' Clamping keeps each half-size within 0.00001 to 1, so a zero, negative or very large
            ' stored value still yields a small positive box.
            If myExtentHalfX > 1 Then myExtentHalfX = 1
            If myExtentHalfY < 0.00001 Then myExtentHalfY = 0.00001
            If myExtentHalfY > 1 Then myExtentHalfY = 1
            ZoomToRect(New DotSpatial.Data.Extent(Point.X - myExtentHalfX, Point.Y - myExtentHalfY, Point.X + myExtentHalfX, Point.Y + myExtentHalfY), _WGSPROJ4)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Fetches one WMS image for the extent at the map control's pixel size and wraps it with its
    ''' own extent and PROJ4. SetArea picks the service for this area and Bundesland. When the list
    ''' is missing or empty, or on any exception, the result is Nothing, which ZoomToRect reports as
    ''' no WMS data for the area; by then _WMSService and _MapPROJ4 may already have been changed.
    ''' </summary>
    Private Function GetMapImage_WMS(ByVal Extent As DotSpatial.Data.Extent, _
                                     ByVal PROJ4 As String) As NORNERIO.Standard.GIS.clsGeoRefImage

        Dim myGeoRefImage As NORNERIO.Standard.GIS.clsGeoRefImage

        Try

            If _WMSServices Is Nothing Then Return Nothing
            If _WMSServices.Count = 0 Then Return Nothing

            ' Eigenschaften Aktualisieren
            _WMSServices.SetSize(Me.Map.Width, Me.Map.Height)
            _WMSServices.Group = _WMS_Gruppe

            ' Kartenbild holen
            _WMSService = _WMSServices.SetArea(Extent, PROJ4, _Bundesland)
            ' From here on, the map system follows whichever service answered; ZoomToRect's later
            ' ReprojectMapObjects call converts the vectors to it.
            _MapPROJ4 = _WMSService.PROJ4
            _WMS_Gruppe = _WMSServices.Group                                                                            ' Ggf. neu von klsWMServices wurde gesetzt

            'Kartenbild erzeugen
            Dim myImage As System.Drawing.Image
            Dim myImageExtent As DotSpatial.Data.Extent
            myImage = _WMSService.Image
            myImageExtent = _WMSService.ImageExtent
            ' The image is georeferenced by the service's ImageExtent rather than by the requested
            ' Extent.
            myGeoRefImage = New NORNERIO.Standard.GIS.clsGeoRefImage(myImage, myImageExtent)
            myGeoRefImage.PROJ4 = _WMSService.PROJ4

            Return myGeoRefImage

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

End Class
