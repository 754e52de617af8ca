' Loads a background map for a requested area and keeps the form's vector overlays aligned with
' it. ZoomToRect is the central path. It brings the extent into WGS84 to check for a change, then
' gets a georeferenced image from the file image catalog or from the WMS services. It installs
' that image as the bottom layer, reprojects the feature sets into the projection the image source
' chose, reorders layers and updates the status bar. ZoomToPoint turns one coordinate into a small
' rectangle and goes back through ZoomToRect. The image getters overwrite the shared _MapPROJ4
' before ReprojectMapObjects reads it, and _MapExtent holds the last loaded WGS84 extent.
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports System.Drawing.Drawing2D
Imports NORNERIO.Standard.GIS
Imports ComponentFactory.Krypton.Ribbon
Imports SD = System.Drawing
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports DotSpatial.Symbology
Imports NORNERIO.Standard.KryptonEx

Partial Public Class frmMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm


#Region "Konstanten"

#End Region

#Region "Private Properties"


#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Alle Polygone und Layer anhand des vorher definierten Projektionsstrings(_MapPROJ4) reprojecten.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReprojectMapObjects()
        ' Records whether any feature set was actually transformed, so the map is redrawn only
        ' when something moved.
        Dim IsProjectionChanged As Boolean = False
        ' The shared CoordSys object holds the target system and is the reference for each IsEqual
        ' check below. The DotSpatial ProjectionInfo built from the same string performs the
        ' transform.
        _App.NetObjects.CoordSys.FromPROJ4String(_MapPROJ4)
        Dim DS_ProjectionInfo As ProjectionInfo = ProjectionInfo.FromProj4String(_MapPROJ4)

        ' All seven feature sets follow one pattern: skipped when Nothing or empty, and
        ' reprojected only when their stored ProjectionString differs from the target. An empty
        ' set keeps its old ProjectionString.
        If Not _FeatureSet_Fundpunkt Is Nothing Then
            If _FeatureSet_Fundpunkt.Features.Count > 0 Then
                If Not _App.NetObjects.CoordSys.IsEqual(_FeatureSet_Fundpunkt.ProjectionString) Then
                    _FeatureSet_Fundpunkt.Reproject(DS_ProjectionInfo)
                    ' The string is updated after Reproject so the next call sees this set as
                    ' already in the map projection and does not transform it a second time.
                    _FeatureSet_Fundpunkt.ProjectionString = _MapPROJ4
                    IsProjectionChanged = True
                End If
            End If
        End If
        If Not _FeatureSet_Points Is Nothing Then
            If _FeatureSet_Points.Features.Count > 0 Then
                If Not _App.NetObjects.CoordSys.IsEqual(_FeatureSet_Points.ProjectionString) Then
                    _FeatureSet_Points.Reproject(DS_ProjectionInfo)
                    _FeatureSet_Points.ProjectionString = _MapPROJ4
                    IsProjectionChanged = True
                End If
            End If
        End If
        If Not _FeatureSet_PolyLines Is Nothing Then
            If _FeatureSet_PolyLines.Features.Count > 0 Then
                If Not _App.NetObjects.CoordSys.IsEqual(_FeatureSet_PolyLines.ProjectionString) Then
                    _FeatureSet_PolyLines.Reproject(DS_ProjectionInfo)
                    _FeatureSet_PolyLines.ProjectionString = _MapPROJ4
                    IsProjectionChanged = True
                End If
            End If
        End If
        If Not _FeatureSet_Polygons Is Nothing Then
            If _FeatureSet_Polygons.Features.Count > 0 Then
                If Not _App.NetObjects.CoordSys.IsEqual(_FeatureSet_Polygons.ProjectionString) Then
                    _FeatureSet_Polygons.Reproject(DS_ProjectionInfo)
                    _FeatureSet_Polygons.ProjectionString = _MapPROJ4
                    IsProjectionChanged = True
                End If
            End If
        End If
        If Not _FeatureSet_User_Points Is Nothing Then
            If _FeatureSet_User_Points.Features.Count > 0 Then
                If Not _App.NetObjects.CoordSys.IsEqual(_FeatureSet_User_Points.ProjectionString) Then
                    _FeatureSet_User_Points.Reproject(DS_ProjectionInfo)
                    _FeatureSet_User_Points.ProjectionString = _MapPROJ4
                    IsProjectionChanged = True
                End If
            End If
        End If
        If Not _FeatureSet_User_Lines Is Nothing Then
            If _FeatureSet_User_Lines.Features.Count > 0 Then
                If Not _App.NetObjects.CoordSys.IsEqual(_FeatureSet_User_Lines.ProjectionString) Then
                    _FeatureSet_User_Lines.Reproject(DS_ProjectionInfo)
                    _FeatureSet_User_Lines.ProjectionString = _MapPROJ4
                    IsProjectionChanged = True
                End If
            End If
        End If
        If Not _FeatureSet_User_Polygons Is Nothing Then
            If _FeatureSet_User_Polygons.Features.Count > 0 Then
                If Not _App.NetObjects.CoordSys.IsEqual(_FeatureSet_User_Polygons.ProjectionString) Then
                    _FeatureSet_User_Polygons.Reproject(DS_ProjectionInfo)
                    _FeatureSet_User_Polygons.ProjectionString = _MapPROJ4
                    IsProjectionChanged = True
                End If
            End If
        End If
        ' Set even when no feature set needed a transform.
        _Geom_PROJ4 = _MapPROJ4

        If IsProjectionChanged Then Map.Refresh()
    End Sub

    ''' <summary>
    ''' Replaces the find point with a single point feature in the given projection. Tagging the set
    ''' with PROJ4 lets a later ReprojectMapObjects call move it into the map projection when the
    ''' two differ.
    ''' </summary>
    Private Sub SetNewFundpunkt(x As Double, y As Double, PROJ4 As String)
        _Fundpunkt = New clsFundpunkt
        _Fundpunkt.SetNewFundpunkt(x, y, PROJ4)

        Dim oFeature As IFeature = New Feature(New NetTopologySuite.Geometries.Point(x, y))
        ' Cleared first so the set holds at most this one point.
        _FeatureSet_Fundpunkt.Features.Clear()
        _FeatureSet_Fundpunkt.Features.Add(oFeature)
        _FeatureSet_Fundpunkt.ProjectionString = PROJ4
    End Sub

    ''' <summary>
    ''' Loads the WMS service list on first use only; it stays Nothing while _App is Nothing, which
    ''' callers test for.
    ''' </summary>
    Private Sub InitWMSServices()
        If _WMSServices Is Nothing Then
            If Not (_App Is Nothing) Then
                _WMSServices = _App.NetObjects.GetWMSServices(clsWMSService.eLayerType.WMS)
            End If
        End If
    End Sub

    ''' <summary>
    ''' An existing catalog is reused while its user name matches the current application user
    ''' it was built with. Otherwise a new one is built.
    ''' </summary>
    Private Sub InitImageCatalog()
        If Not _ImageCatalog Is Nothing Then
            If _ImageCatalog.UserName = _App.User.UserName Then Exit Sub
        End If

        ' Only XMLFile builds from the parameter file and returns early. DataBase, and any other
        ' value, falls through to the OLE DB construction below.
        Select Case _App.Optionen.LocalizationSettings.Images_SaveOptionMapParams
            Case clsEnums.eSaveOptionMapParams.DataBase
            Case clsEnums.eSaveOptionMapParams.XMLFile
                _ImageCatalog = New clsImageCatalog(_App.Optionen.LocalizationSettings.Images_MapParamFile, _App.User.UserName, _App.Optionen.LocalizationSettings.Images_MapDir, _App.Version.AppTitle)
                _ImageCatalog.IsSearchInSubDirectorys = _App.Optionen.LocalizationSettings.Images_IsReadMapSubDir
                ' InitData runs after the subdirectory option is set so that option applies to the
                ' load.
                _ImageCatalog.InitData()
                Exit Sub
        End Select

        _ImageCatalog = New clsImageCatalog(_App.Database.OLEDBConnection, _App.User.UserName, _App.Optionen.LocalizationSettings.Images_MapDir, _App.Version.AppTitle)
        _ImageCatalog.IsSearchInSubDirectorys = _App.Optionen.LocalizationSettings.Images_IsReadMapSubDir
        _ImageCatalog.InitData()
    End Sub

    ''' <summary>
    ''' Grows Extent in place to also cover the geometry's bounding envelope, comparing each bound
    ''' independently.
    ''' </summary>
    Private Sub ExpandExtent(ByRef Extent As Extent, ByVal Geometry As NetTopologySuite.Geometries.Geometry)
        If Geometry.Envelope.EnvelopeInternal.MinX < Extent.MinX Then Extent.MinX = Geometry.Envelope.EnvelopeInternal.MinX
        If Geometry.Envelope.EnvelopeInternal.MinY < Extent.MinY Then Extent.MinY = Geometry.Envelope.EnvelopeInternal.MinY
        If Geometry.Envelope.EnvelopeInternal.MaxX > Extent.MaxX Then Extent.MaxX = Geometry.Envelope.EnvelopeInternal.MaxX
        If Geometry.Envelope.EnvelopeInternal.MaxY > Extent.MaxY Then Extent.MaxY = Geometry.Envelope.EnvelopeInternal.MaxY
    End Sub

    ''' <summary>
    ''' Example: extent (0,0,10,10) with point (12,-3) becomes (0,-3,12,10); a point already inside
    ''' changes nothing.
    ''' </summary>
    Private Sub ExpandExtent(ByRef Extent As Extent, ByVal x As Double, ByVal y As Double)
        If x < Extent.MinX Then Extent.MinX = x
        If y < Extent.MinY Then Extent.MinY = y
        If x > Extent.MaxX Then Extent.MaxX = x
        If y > Extent.MaxY Then Extent.MaxY = y
    End Sub

    ''' <summary>
    ''' Merges a box into Extent; each of the four bounds only ever widens.
    ''' </summary>
    Private Sub ExpandExtent(ByRef Extent As Extent, ByVal xMin As Double, ByVal yMin As Double, ByVal xMax As Double, ByVal yMax As Double)
        If xMin < Extent.MinX Then Extent.MinX = xMin
        If yMin < Extent.MinY Then Extent.MinY = yMin
        If xMax > Extent.MaxX Then Extent.MaxX = xMax
        If yMax > Extent.MaxY Then Extent.MaxY = yMax
    End Sub

    Private Sub ZoomToRect(ByVal Extent As Extent, ByVal PROJ4 As String)
        Dim GeoImage As clsGeoRefImage = Nothing
        Dim NewExtent As Extent = Nothing

        _IsLoadingNewMap = True

        ' The WGS84 conversion below works on these copies, so the original Extent still goes to
        ' the image getters in its own projection.
        Dim ExtentMinX As Double = Extent.MinX
        Dim ExtentMinY As Double = Extent.MinY
        Dim ExtentMaxX As Double = Extent.MaxX
        Dim ExtentMaxY As Double = Extent.MaxY
        ' Eigenen Extent auf WGS84 reprojecten
        _App.NetObjects.CoordSys.FromPROJ4String(PROJ4)
        ' Skipped when EPSG is 0 or already 4326 (WGS84). Only the two corner points are
        ' converted.
        If _App.NetObjects.CoordSys.EPSG <> 0 And _App.NetObjects.CoordSys.EPSG <> 4326 Then
            _App.NetObjects.Projection.ProjectPoint(ExtentMinX, ExtentMinY, _App.NetObjects.CoordSys.EPSG, 4326)
            _App.NetObjects.Projection.ProjectPoint(ExtentMaxX, ExtentMaxY, _App.NetObjects.CoordSys.EPSG, 4326)
        End If
        ' Rounding to 3 decimals makes the change check below tolerant. For example, 8.12345 and
        ' 8.12349 both become 8.123, so such a request counts as the same extent and is skipped.
        ExtentMinX = Math.Round(ExtentMinX, 3)
        ExtentMinY = Math.Round(ExtentMinY, 3)
        ExtentMaxX = Math.Round(ExtentMaxX, 3)
        ExtentMaxY = Math.Round(ExtentMaxY, 3)
        NewExtent = New Extent(ExtentMinX, ExtentMinY, ExtentMaxX, ExtentMaxY)

        ' A zero width or height is treated as a point request. ZoomToPoint builds a
        ' non-degenerate rectangle around the centre and calls back into this method.
        If Extent.Width = 0.0# Or Extent.Height = 0.0# Then
            ZoomToPoint(Extent.Center, PROJ4)
            Exit Sub
        End If

        ' Nothing is reloaded when the rounded extent equals the last successfully loaded one.
        If Not _MapExtent Is Nothing Then
            If _MapExtent.Equals(NewExtent) Then Exit Sub
        End If
        Select Case _MapType
            Case clsEnums.eMapTypes.Images
                InitImageCatalog()
                ' On failure the loading flag is lowered, the wait bar closed and the form falls
                ' back to overview mode.
                If _ImageCatalog Is Nothing Then
                    _IsLoadingNewMap = False
                    CloseWaitBar()
                    MessageBox.Show("Auf Ihrem System sind keine Daten für die Anzeige von dateibasierten Karten konfiguriert." & vbNewLine & "Bitte prüfen Sie die Programmoptionen.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    SetNewMapModus(clsMap.eMapModus.OverviewMap)
                    Exit Sub
                End If

                _ImageCatalog.InterpolationMode = Maps_InterpolationMode
                ShowWaitBar("Lade Karte ...")
                GeoImage = GetMapImage_Images(Extent, PROJ4)
                If GeoImage Is Nothing Then
                    _IsLoadingNewMap = False
                    CloseWaitBar()
                    MessageBox.Show("Für den gewählten Kartenausschnitt wurden keine Kartendaten gefunden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

            Case clsEnums.eMapTypes.WMS
                ShowWaitBar("Lade Karte ...")
                ' An exception from setup or the WMS request is caught and not reported. Execution
                ' then continues below with GeoImage possibly still Nothing, and
                ' AddBackgroundImageToMap ignores that.
                Try
                    InitWMSServices()
                    If _WMSServices Is Nothing Then
                        _IsLoadingNewMap = False
                        CloseWaitBar()
                        MessageBox.Show("Die WMS-Kartendienste konnten nicht initialisiert werden." & vbNewLine & "Bitte kontaktieren Sie den MultiBaseCS-Support.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        SetNewMapModus(clsMap.eMapModus.OverviewMap)
                        Exit Sub
                    End If

                    GeoImage = GetMapImage_WMS(Extent, PROJ4)
                    If GeoImage Is Nothing Then
                        _IsLoadingNewMap = False
                        CloseWaitBar()
                        MessageBox.Show("Für den gewählten Kartenausschnitt konnten keine WMS-Kartendienste abgerufen werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                Catch Excep As Exception
                End Try

        End Select

        ' The order matters. The getter has already set _MapPROJ4 to the image's projection, so
        ' ReprojectMapObjects can then bring the features into it, and CheckLayerPositions puts
        ' the new image at the bottom. _MapExtent is stored only on this path, so an aborted load
        ' can be retried with the same request.
        AddBackgroundImageToMap(GeoImage)

        ReprojectMapObjects()
        CheckLayerPositions()
        UpdateStatusBar()
        _MapExtent = NewExtent

        Map.Invalidate()
        CloseWaitBar()

        _IsLoadingNewMap = False

    End Sub

    ''' <summary>
    ''' Rewrites the layer collection from index 0 in a fixed drawing order: image, polygons, user
    ''' polygons, lines, user lines, points, user points, find point. Layers that are Nothing are
    ''' skipped, so the indices stay contiguous. For example, without an image the polygons go to
    ''' slot 0. Slots are overwritten, not added, so the collection must already hold at least that
    ''' many entries.
    ''' </summary>
    Private Sub CheckLayerPositions()
        Dim LayerIndex As Integer = 0
        Dim oMapLayerCollection As MapLayerCollection = CType(Map.Layers, MapLayerCollection)

        ' Disposal is suspended while items are reassigned, so moving a layer to another slot does
        ' not dispose it.
        oMapLayerCollection.LockDispose()
        If Not _Layer_Image Is Nothing Then
            oMapLayerCollection.Item(LayerIndex) = _Layer_Image
            LayerIndex += 1
        End If
        If Not _Layer_Polygons Is Nothing Then
            oMapLayerCollection.Item(LayerIndex) = CType(_Layer_Polygons, IMapLayer)
            LayerIndex += 1
        End If
        If Not _Layer_User_Polygons Is Nothing Then
            oMapLayerCollection.Item(LayerIndex) = CType(_Layer_User_Polygons, IMapLayer)
            LayerIndex += 1
        End If
        If Not _Layer_PolyLines Is Nothing Then
            oMapLayerCollection.Item(LayerIndex) = CType(_Layer_PolyLines, IMapLayer)
            LayerIndex += 1
        End If
        If Not _Layer_User_Lines Is Nothing Then
            oMapLayerCollection.Item(LayerIndex) = CType(_Layer_User_Lines, IMapLayer)
            LayerIndex += 1
        End If
        If Not _Layer_Points Is Nothing Then
            oMapLayerCollection.Item(LayerIndex) = CType(_Layer_Points, IMapLayer)
            LayerIndex += 1
        End If
        If Not _Layer_User_Points Is Nothing Then
            oMapLayerCollection.Item(LayerIndex) = CType(_Layer_User_Points, IMapLayer)
            LayerIndex += 1
        End If
        If Not _Layer_Fundpunkt Is Nothing Then
            oMapLayerCollection.Item(LayerIndex) = CType(_Layer_Fundpunkt, IMapLayer)
            LayerIndex += 1
        End If
        oMapLayerCollection.UnlockDispose()
    End Sub

    ''' <summary>
    ''' Rejects a missing image, a zero pixel size, and a BAx or BAy of zero before anything is
    ''' changed on the map.
    ''' </summary>
    Private Sub AddBackgroundImageToMap(ByVal GeoImage As clsGeoRefImage)
        If GeoImage Is Nothing Then Exit Sub
        If GeoImage.Image Is Nothing Then Exit Sub
        If GeoImage.Image.Width = 0 Then Exit Sub
        If GeoImage.Image.Height = 0 Then Exit Sub
        If GeoImage.BAx = 0 Then Exit Sub
        If GeoImage.BAy = 0 Then Exit Sub

        Dim ImageData As ImageData = New InRamImageData(GeoImage.Image)
        ' Die richtige Projektion muss gesetzt werden, damit das Package Re-projecte die Extents richtig berechnet.
        ImageData.Projection = GeoImage.ProjectionInfo

        ' Rows come from the bitmap height and columns from its width, so the pixels span the
        ' xLeft..xRight by yBottom..yTop rectangle.
        Dim bounds As RasterBounds = New RasterBounds(ImageData.GetBitmap.Height, ImageData.GetBitmap.Width, New Extent(GeoImage.xLeft, GeoImage.yBottom, GeoImage.xRight, GeoImage.yTop))
        ImageData.Bounds = bounds

        Dim MapLayer As MapImageLayer

        ' Nach altem Hintergrundbild schauen und dieses ggf löschen
        If Not _Layer_Image Is Nothing Then
            If Not Map.Layers Is Nothing Then
                Map.Layers.Remove(_Layer_Image)
            End If
            _Layer_Image = Nothing
        End If

        ' Neues Layer erzeugen
        MapLayer = New MapImageLayer(ImageData)
        If MapLayer Is Nothing Then Exit Sub

        ' Neues Layer einfügen
        Me.Map?.Layers?.Insert(0, MapLayer)
        _Layer_Image = MapLayer

        ' The flag marks this view change as set by code; it is lowered again directly after the
        ' assignment.
        Me._IsMapExtentSetting = True
        Map.ViewExtents = _Layer_Image.Extent
        Me._IsMapExtentSetting = False

        GeoImage?.Dispose()
        GeoImage = Nothing

    End Sub

    ''' <summary>
    ''' Shows the coordinate system name and the map source in the status bar, adding the rounded
    ''' scale hint in development builds. It then marks the view centre on the overview map.
    ''' </summary>
    Private Sub UpdateStatusBar()
        Dim Coordinate As NetTopologySuite.Geometries.Coordinate
        Dim TK25Item As clsRasterItem

        Select Case _MapType
            Case clsEnums.eMapTypes.Images
                _App.NetObjects.CoordSys.FromPROJ4String(_MapPROJ4)
                stlReferenzsystem.Text = _App.NetObjects.CoordSys.Name
                stlMap.Text = "Dateibasierte Karten"

            Case clsEnums.eMapTypes.WMS
                _App.NetObjects.CoordSys.FromPROJ4String(_MapPROJ4)
                stlReferenzsystem.Text = _App.NetObjects.CoordSys.Name
                If Not _WMSService Is Nothing Then
                    If _App.Version.Entwicklung Then
                        stlMap.Text = _WMSService.Titel & " (Scale-Hint: " & Math.Round(_LastScaleHint, 2) & ")"
                    Else
                        stlMap.Text = _WMSService.Titel
                    End If
                End If

        End Select

        Coordinate = Map.ViewExtents.Center
        ' Skipped only when both coordinates are exactly zero. Otherwise the centre shows as its
        ' TK25 sheet, or as a plain point when no sheet is found.
        If Not (Coordinate.X = 0) Or Not (Coordinate.Y = 0) Then
            TK25Item = _App.NetObjects.GISFunctions.GetTK25Item(Coordinate.X, Coordinate.Y, _MapPROJ4)
            If Not TK25Item Is Nothing Then
                OverViewMap.SetMapRegionIcon(TK25Item)
            Else
                OverViewMap.SetMapRegionIcon(_App.NetObjects.Factory.CreatePoint(Coordinate), _MapPROJ4)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The three user feature sets are cleared without a Nothing check, so they must exist. The
    ''' redraw is optional, but the buttons are always refreshed.
    ''' </summary>
    Private Sub ClearUserObjects(bRefreshMap As Boolean)
        _FeatureSet_User_Lines.Features.Clear()
        _FeatureSet_User_Points.Features.Clear()
        _FeatureSet_User_Polygons.Features.Clear()

        If bRefreshMap Then Map.Refresh()
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' PointExtentDiffX/Y are half the width and height of the rectangle, in degrees. They come
    ''' from the registry when zoom steps are saved, and the constants are used when a stored value
    ''' is not numeric.
    ''' </summary>
    Private Sub ZoomToPoint(ByVal Point As NetTopologySuite.Geometries.Coordinate, ByVal PROJ4 As String)
        Dim sPointExtentDiffX As String
        Dim sPointExtentDiffY As String
        Dim PointExtentDiffX As Double
        Dim PointExtentDiffY As Double

        If Application.Map.IsSaveZoomStep Then
            sPointExtentDiffX = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Map_LastPointExtentDiffX", cPointExtentDiffX)
            sPointExtentDiffY = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Map_LastPointExtentDiffY", cPointExtentDiffY)

            If BaseClasses.clsGlobalFunctions.IsNumber(sPointExtentDiffX) Then
                PointExtentDiffX = CDbl(sPointExtentDiffX)
            Else
                PointExtentDiffX = cPointExtentDiffX
            End If
            If BaseClasses.clsGlobalFunctions.IsNumber(sPointExtentDiffY) Then
                PointExtentDiffY = CDbl(sPointExtentDiffY)
            Else
                PointExtentDiffY = cPointExtentDiffY
            End If
        Else
            PointExtentDiffX = cPointExtentDiffX
            PointExtentDiffY = cPointExtentDiffY
        End If

        ' Aktuellen Punkt ggf auf WGS84 transformieren
        Dim oProj4 As clsCoordinateSystem = New clsCoordinateSystem(PROJ4)
        ' The point is brought to WGS84 so the rectangle below can be built in degrees and passed
        ' with cProj4WGS.
        If Not (oProj4.EPSG = 4326) Then
            Dim Projection As New clsProjection
            Projection.ProjectPoint(Point, oProj4.EPSG, 4326)
        End If

        ' Einschränkungen berücksichtigen
        If PointExtentDiffX < 0.00001 Then PointExtentDiffX = 0.00001
        ' Clamped to 0.00001..1.0. The lower bound keeps the rectangle's width and height above
        ' zero, so ZoomToRect does not send it back here. Example: (10.0, 51.0) with 0.01 and
        ' 0.005 gives (9.99, 50.995, 10.01, 51.005).
        If PointExtentDiffX > 1.0 Then PointExtentDiffX = 1.0
        If PointExtentDiffY < 0.00001 Then PointExtentDiffY = 0.00001
        If PointExtentDiffY > 1.0 Then PointExtentDiffY = 1.0

        ZoomToRect(New Extent(Point.X - PointExtentDiffX, Point.Y - PointExtentDiffY, Point.X + PointExtentDiffX, Point.Y + PointExtentDiffY), cProj4WGS)
    End Sub

    ''' <summary>
    ''' Requests an image sized to the map control for the current group. SetArea chooses a service
    ''' for the extent and _Bundesland, and that service's PROJ4 becomes the map projection.
    ''' </summary>
    Private Function GetMapImage_WMS(ByVal Extent As Extent, ByVal PROJ4 As String) As clsGeoRefImage
        If _WMSServices Is Nothing Then Return Nothing
        If _WMSServices.Count = 0 Then Return Nothing
        _WMSServices.SetSize(Map.Width, Map.Height)
        _WMSServices.Group = _WMS_Gruppe

        _WMSService = _WMSServices.SetArea(Extent, PROJ4, _Bundesland)
        If _WMSService Is Nothing Then Return Nothing

        _MapPROJ4 = _WMSService.PROJ4
        ' Read back because SetArea may have switched to another group.
        _WMS_Gruppe = _WMSServices.Group

        Dim GeoImage As clsGeoRefImage
        Dim Image As System.Drawing.Image = _WMSService.Image

        GeoImage = New clsGeoRefImage(Image, _WMSService.ImageExtent)
        GeoImage.PROJ4 = _WMSService.PROJ4

        ' Kept for later use; UpdateStatusBar shows the scale hint in development builds.
        _LastURL = _WMSService.LastURL
        _LastScaleHint = _WMSService.ScaleHint_Image

        Return GeoImage
    End Function

    ''' <summary>
    ''' When there is no catalog, it is empty or SetArea fails, the method returns a blank bitmap of
    ''' map size georeferenced to the requested extent and projection. The map then still gets a
    ''' background, and features stay in PROJ4. Otherwise the catalog's image, extent and projection
    ''' are used.
    ''' </summary>
    Private Function GetMapImage_Images(ByVal Extent As Extent, ByVal PROJ4 As String) As clsGeoRefImage
        If _ImageCatalog Is Nothing Then
            Dim Bitmap As New System.Drawing.Bitmap(Map.Width, Map.Height)
            Dim Image As System.Drawing.Image = CType(Bitmap, SD.Image)
            Dim GeoImage As clsGeoRefImage

            _MapPROJ4 = PROJ4

            GeoImage = New clsGeoRefImage(Image, Extent)
            GeoImage.PROJ4 = PROJ4

            Return GeoImage
        End If

        If _ImageCatalog.Count = 0 Then
            Dim Bitmap As New System.Drawing.Bitmap(Map.Width, Map.Height)
            Dim Image As System.Drawing.Image = CType(Bitmap, SD.Image)
            Dim GeoImage As clsGeoRefImage

            _MapPROJ4 = PROJ4

            GeoImage = New clsGeoRefImage(Image, Extent)
            GeoImage.PROJ4 = PROJ4

            Return GeoImage
        End If


        ' Adjusts the extent against the control's pixel size before the catalog is queried.
        NORNERIO.Standard.GIS.clsFunctions.UpdateRectToMap(Extent, Map.Width, Map.Height)

        ' Caps how many images the catalog loads, taken from the options on every call.
        _ImageCatalog.MaxImages = _App.Optionen.LocalizationSettings.Images_MaxLoadedImages

        _ImageCatalog.SetSize(Map.Width, Map.Height)
        If Not _ImageCatalog.SetArea(Extent, PROJ4) Then
            Dim Bitmap As New System.Drawing.Bitmap(Map.Width, Map.Height)
            Dim Image As System.Drawing.Image = CType(Bitmap, SD.Image)
            Dim GeoImage As clsGeoRefImage

            _MapPROJ4 = PROJ4

            GeoImage = New clsGeoRefImage(Image, Extent)
            GeoImage.PROJ4 = PROJ4

            Return GeoImage
        Else
            Dim GeoImage As clsGeoRefImage
            Dim Image As System.Drawing.Image

            _MapPROJ4 = _ImageCatalog.PROJ4
            Image = _ImageCatalog.Image

            GeoImage = New clsGeoRefImage(Image, _ImageCatalog.Extent)
            GeoImage.PROJ4 = _ImageCatalog.PROJ4

            Return GeoImage
        End If
    End Function

    ''' <summary>
    ''' The existing object is updated rather than replaced when present. It is handed to the
    ''' overview map, which is redrawn, and the current map mode is then applied again.
    ''' </summary>
    Private Sub SetNewBundesland(ByVal Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
        If _Bundesland Is Nothing Then
            _Bundesland = New clsBundesland(Bundesland)
        Else
            _Bundesland.Bundesland = Bundesland
        End If

        OverViewMap.User_Bundesland = _Bundesland
        OverViewMap.RefreshMap(False)
        SetNewMapModus(_MapModus)
    End Sub

#End Region

    Private Sub InsertMaps()
        Dim SortKartenliste As SortedList = New SortedList
        Dim ctlBase As Microsoft.VisualBasic.Collection
        Dim MapType As Boolean = False
        Dim KartenArt As String
        Dim Controls As clsControls = New clsControls
        Dim RibbonGroupButton As KryptonRibbonGroupButton = Nothing

        ' The menu is reset and only rebuilt when the ribbon button tagged for map types exists.
        _ContextMenuKartentypen = Nothing
        RibbonGroupButton = _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_MenuKartentypen)
        If Not RibbonGroupButton Is Nothing Then

            ' Wegen NullReferenceException beim Draggen der Karte.
            _ContextMenuKartentypen = New ContextMenuStrip

            Select Case _MapType
                ' For file-based maps the menu stays empty.
                Case clsEnums.eMapTypes.Images

                Case clsEnums.eMapTypes.WMS
                    ' The last used WMS group, or an empty string when none was saved.
                    KartenArt = _App.NetObjects.Registry.Get34uFormSetting("MultiBaseCS", cRegistryName, "LastUsedWMSGruppe", "")

                    InitWMSServices()
                    ' Group names go through a 1-based Collection into a SortedList keyed by name,
                    ' so menu items appear alphabetically. SortedList.Add throws on a duplicate
                    ' key, so the group names must be distinct.
                    ctlBase = New Microsoft.VisualBasic.Collection : For Each g As String In _WMSServices.Groups : ctlBase.Add(g) : Next
                    For i As Integer = 1 To ctlBase.Count
                        SortKartenliste.Add(ctlBase(i), ctlBase(i))
                    Next i

                    ' Each item carries its group name and routes clicks to MapType_Select.
                    For i As Integer = 0 To SortKartenliste.Count - 1
                        Controls.AddToolStripMenuItem(_ContextMenuKartentypen, SortKartenliste.Values(i).ToString, SortKartenliste.Values(i).ToString, SortKartenliste.Values(i), Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf MapType_Select, Keys.None)
                        If KartenArt = SortKartenliste.Values(i) Then
                            MapType = True
                        End If
                    Next

                    ' The saved group is restored only if it is still offered; otherwise the fixed
                    ' default group is used.
                    If MapType Then
                        _WMS_Gruppe = KartenArt
                    Else
                        _WMS_Gruppe = "Topographische Karte"
                    End If
            End Select

            ' The menu is attached even when empty.
            RibbonGroupButton.ContextMenuStrip = _ContextMenuKartentypen
        End If

    End Sub


End Class
