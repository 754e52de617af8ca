' Supplies the map form with georeferenced map images from three sources: an ArcReader document
' shown through frmMapPMF, a local image catalog, and the MagicMaps tour explorer. It also fills
' the status-bar drop-downs and switches between the detail map and the overview map. InsertMaps
' prepares each source: it loads the PMF document into _frmPMF and picks the code in
' _MagicMapsMap. The GetMapImage functions rely on that state, and each one records the projection
' of its image in _MapPROJ4. SetNewRegion and SetNewBundesland each clear the other's field, so
' only one of them drives the overview at a time, and both then reapply the current mode through
' SetNewMapModus.
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Options
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.IO

Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports DotSpatial.Topology

Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.TourExplorer


Partial Public Class frmMap
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Transverse Mercator with central meridian 9, false easting 3500000 and the Bessel ellipsoid;
    ''' GetMapImage_MagicMaps selects it when a MagicMaps map reports zone 3.
    ''' </summary>
    Const PROJ4_DHDN_GK3 = "+proj=tmerc +lat_0=0 +lon_0=9 +k=1.000000 +x_0=3500000 +y_0=0 +ellps=bessel +units=m +no_defs +datum=potsdam"

    ''' <summary>
    ''' GetMapImage_MagicMaps selects this for zone 32 and the next constant for zone 33. They
    ''' differ only in central meridian (9 versus 15) and false easting (32500000 versus 33500000).
    ''' </summary>
    Const PROJ4_WGS84_GK32 = "+proj=tmerc +lon_0=9 +ellps=GRS80 +k=0.9996 +units=m +datum=WGS84 +x_0=32500000 +y_0=0 +lat_0=0 +no_defs"
    Const PROJ4_WGS84_GK33 = "+proj=tmerc +lon_0=15 +ellps=GRS80 +k=0.9996 +units=m +datum=WGS84 +x_0=33500000 +y_0=0 +lat_0=0 +no_defs"


#Region " Get Map Images "

    ''' <summary>
    ''' Returns Nothing when no PMF document is loaded yet, when SetArea fails, or when an exception
    ''' occurs. In the exception case the user also sees a message with the inner exception if there
    ''' is one, otherwise the exception itself.
    ''' </summary>
    Private Function GetMapImage_PMF(Extent As Extent, PROJ4 As String) As clsGeoRefImage
        Try

            'frmMapPMF initialisieren
            If _frmPMF Is Nothing Then
                ' Created lazily and kept for the life of the form, so the document that
                ' InsertMaps loaded stays available on later calls.
                _frmPMF = New frmMapPMF
            End If

            ' The document itself is loaded only by InsertMaps; this method never loads one, it
            ' just gives up until that has happened.
            If _frmPMF.PMFFile = "" Then Return Nothing

            'Map-Image abrufen
            NORNERIO.Standard.GIS.clsFunctions.UpdateRectToMap(Extent, Map.Width, Map.Height)
            ' The viewer renders at the map control's pixel size, so the returned bitmap matches
            ' the Map control one to one.
            _frmPMF.SetSize(Map.Width, Map.Height)

            If Not _frmPMF.SetArea(Extent, PROJ4) Then Return Nothing

            ' The image comes back in the document's own projection, which may differ from the
            ' requested PROJ4, so callers must read _MapPROJ4 or the image's PROJ4 rather than
            ' assume their own.
            _MapPROJ4 = _frmPMF.PROJ4

            ' The viewer's Extent is used rather than the requested one, because SetArea may have
            ' adjusted the area it actually rendered.
            Return New clsGeoRefImage(_frmPMF.Image, _frmPMF.Extent) With {.PROJ4 = _frmPMF.PROJ4}

        Catch ex As Exception
            ' If(ex.InnerException, ex) shows the wrapped cause when there is one and the
            ' exception itself otherwise.
            MessageBox.Show("Es ist ein Fehler aufgetreten: " + vbCrLf + vbCrLf + If(ex.InnerException, ex).ToString, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Unlike the PMF source, this never shows a message; any exception just yields Nothing.
    ''' </summary>
    Private Function GetMapImage_Images(Extent As Extent, PROJ4 As String) As clsGeoRefImage
        Try
            ' With no catalog there is nothing to draw, but the caller still gets an empty bitmap
            ' of the map's size in the requested projection, so layering code always has an image.
            If _ImageCatalog Is Nothing Then
                _MapPROJ4 = PROJ4
                Return New clsGeoRefImage(New Bitmap(Map.Width, Map.Height), Extent) With {.PROJ4 = PROJ4}
            End If

            ' An empty catalog is handled the same way as a missing one.
            If _ImageCatalog.Count = 0 Then
                _MapPROJ4 = PROJ4
                Return New clsGeoRefImage(New Bitmap(Map.Width, Map.Height), Extent) With {.PROJ4 = PROJ4}
            End If

            'Map-Image abrufen
            NORNERIO.Standard.GIS.clsFunctions.UpdateRectToMap(Extent, Map.Width, Map.Height)
            ' The image limit is re-read from the options on every call, so a changed setting
            ' takes effect on the next redraw.
            _ImageCatalog.MaxImages = _Optionen.LocalizationSettings.Images_MaxLoadedImages
            _ImageCatalog.SetSize(Map.Width, Map.Height)
            ' A failed SetArea also falls back to the empty bitmap. The result goes into the
            ' function name, which VB returns when the method ends.
            If Not _ImageCatalog.SetArea(Extent, PROJ4) Then
                _MapPROJ4 = PROJ4 : GetMapImage_Images = New clsGeoRefImage(New Bitmap(Map.Width, Map.Height), Extent) With {.PROJ4 = PROJ4}
            Else
                ' On success the catalog's own extent and projection replace the requested ones.
                _MapPROJ4 = _ImageCatalog.PROJ4 : GetMapImage_Images = New clsGeoRefImage(_ImageCatalog.Image, _ImageCatalog.Extent) With {.PROJ4 = _ImageCatalog.PROJ4}
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Draws the MagicMaps map whose code ("D_", "A_" or "CH_" plus a version number) InsertMaps
    ''' stored in _MagicMapsMap. Returns Nothing when that code has no map, when SetArea reports
    ''' eCauseError, or on any exception.
    ''' </summary>
    Private Function GetMapImage_MagicMaps(ByVal Extent As Extent, ByVal PROJ4 As String) As clsGeoRefImage
        Try
            ' The result is a nullable structure; an unknown code gives no value.
            Dim MMap As clsTourExplorer.MapInfo? = _MagicMaps.SetMapActiveDirByCode(_MagicMapsMap)

            If Not MMap.HasValue Then Return Nothing

            With MMap.Value
                ' Any zone other than 3, 32 or 33 leaves _MapPROJ4 as the previous call left it.
                Select Case .zone
                    Case 3
                        _MapPROJ4 = PROJ4_DHDN_GK3
                    Case 32
                        _MapPROJ4 = PROJ4_WGS84_GK32
                    Case 33
                        _MapPROJ4 = PROJ4_WGS84_GK33
                End Select
            End With

            ' Loads the requested projection into the shared coordinate-system object so it can be
            ' compared with the map's projection; the corners are projected only when the two
            ' differ.
            _App.NetObjects.CoordSys.FromPROJ4String(PROJ4)
            If Not _App.NetObjects.CoordSys.IsEqual(_MapPROJ4) Then
                _App.NetObjects.Projection.ProjectPoint(Extent.MinX, Extent.MinY, PROJ4, _MapPROJ4)
                _App.NetObjects.Projection.ProjectPoint(Extent.MaxX, Extent.MaxY, PROJ4, _MapPROJ4)
            End If

            ' The extent is adjusted to the map control's size only after the corners are in the
            ' map's projection.
            NORNERIO.Standard.GIS.clsFunctions.UpdateRectToMap(Extent, Map.Width, Map.Height)

            _MagicMaps.SetSize(Map.Width, Map.Height)

            ' Only an error result stops the image; every other selection result goes on to
            ' GetImage.
            Select Case _MagicMaps.SetArea(Extent.MinX, Extent.MinY, Extent.MaxX, Extent.MaxY)
                Case clsTourExplorer.SelectionInfo.eCauseError ' Sel_ERROR = (1): Fehler in der Bereichsauswahl
                    Return Nothing
                Case Else
            End Select


            ' The image is labelled with the map's projection and the extent that was passed to
            ' SetArea.
            Return New clsGeoRefImage(_MagicMaps.GetImage(0), Extent) With {.PROJ4 = _MapPROJ4}
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#Region " LocalizeData "

    ''' <summary>
    ''' Makes a region file the source for the overview map. It clears _Bundesland, the counterpart
    ''' of SetNewBundesland clearing _RegionFile.
    ''' </summary>
    Private Sub SetNewRegion(ByVal DataFilePath As String)
        Try
            _Bundesland = Nothing
            ' The existing region file is kept when the path matches ignoring case and surrounding
            ' spaces, e.g. " C:\R\Nord.mbregdat" and "c:\r\nord.mbregdat". Any other path creates
            ' a new one.
            If _RegionFile Is Nothing Then
                _RegionFile = New clsRegionFile(DataFilePath)
            ElseIf _RegionFile.DataFilePath.Trim.ToLower <> DataFilePath.Trim.ToLower Then
                _RegionFile = New clsRegionFile(DataFilePath)
            End If

            OverViewMap.User_RegionFile = _RegionFile
            OverViewMap.RefreshMap()
            ' Reapplying the current mode refreshes the status-bar labels with the new region's
            ' name.
            SetNewMapModus(_MapModus)

            With Map.ViewExtents.Center

                ' A centre of exactly (0, 0) is treated as no view yet, and no region icon is
                ' placed.
                If .X <> 0 Or .Y <> 0 Then

                    'Ist ein RegionalRaster für die „View-Area“ vorhanden?
                    Dim _RasterItem As clsRasterItem = Nothing
                    If Not _RegionFile Is Nothing Then
                        ' Finds the raster cell containing the view centre, with the centre read
                        ' in the current map projection.
                        _RasterItem = _RegionFile.Raster.GetRasterItemByGeo(.X, .Y, _MapPROJ4)
                    Else
                        _RasterItem = _App.NetObjects.Bundesland.RasterGerman.GetRasterItemByGeo(.X, .Y, _MapPROJ4)

                    End If

                    ' With a matching cell the icon marks that cell; otherwise it marks the bare
                    ' centre point, again in _MapPROJ4.
                    If Not _RasterItem Is Nothing Then
                        OverViewMap.SetMapRegionIcon(_RasterItem)
                    Else
                        OverViewMap.SetMapRegionIcon(New NetTopologySuite.Geometries.Point(Map.ViewExtents.Center), _MapPROJ4)
                    End If
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("Es ist ein Fehler aufgetreten: " + vbCrLf + vbCrLf + If(ex.InnerException, ex).ToString, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Makes a federal-state object the source for the overview map. Errors are swallowed without a
    ''' message.
    ''' </summary>
    Private Sub SetNewBundesland(ByVal Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
        Try
            _RegionFile = Nothing
            ' An existing clsBundesland is reused by switching its Bundesland value rather than
            ' replaced.
            If _Bundesland Is Nothing Then
                _Bundesland = New clsBundesland(Bundesland)
            Else
                _Bundesland.Bundesland = Bundesland
            End If

            OverViewMap.User_Bundesland = _Bundesland
            OverViewMap.RefreshMap()
            SetNewMapModus(_MapModus)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Statusbar "

    ''' <summary>
    ''' Rebuilds the map-type drop-down for the current _MapType and prepares that source. For
    ''' MagicMaps it chooses _MagicMapsMap, for PMF it loads the first usable document into _frmPMF,
    ''' and for web map services it sets _WMS_Gruppe.
    ''' </summary>
    Private Sub InsertMaps()
        Dim _MapList As New SortedList

        Dim _isMapIn As Boolean = False
        Try
            With cboMapType
                .DropDownItems.Clear()
                ' GoogleMaps and TourExplorer add no items. Exit Sub inside Try still runs the
                ' Finally block, which then hides the drop-down.
                Select Case _MapType
                    Case clsEnums.eMapTypes.GoogleMaps
                        Exit Sub

                    Case clsEnums.eMapTypes.MagicMaps
                        ' The last used map code from the registry. It stays selected only if a
                        ' menu item below carries the same tag.
                        Dim _LastMap As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastUsedMagicMapsMap", "")

                        'D
                        Dim _MagicMapsIDS = _MagicMaps.GetAllVersions(clsTourExplorer.eCountry.Deutschland)

                        Dim i As Integer
                        For Each i In _MagicMapsIDS
                            ' The tag format, a country prefix plus the version, matches the
                            ' stored registry value and the code read by GetMapImage_MagicMaps.
                            Dim _MapMenu As New ToolStripButton With {
                                .Text = "Version " & i & " (Deutschland)",
                                .Tag = "D_" & i
                            }
                            AddHandler _MapMenu.Click, New EventHandler(AddressOf cboMapType_Select)
                            If _LastMap = "D_" & i Then _isMapIn = True
                            .DropDownItems.Add(_MapMenu)
                        Next

                        'A
                        _MagicMapsIDS = _MagicMaps.GetAllVersions(clsTourExplorer.eCountry.Österreich)

                        Dim j As Integer
                        For Each j In _MagicMapsIDS
                            Dim _MapMenu As New ToolStripButton With {
                                .Text = "Version " & j & " (Österreich)",
                                .Tag = "A_" & j
                            }
                            AddHandler _MapMenu.Click, New EventHandler(AddressOf cboMapType_Select)
                            If _LastMap = "A_" & j Then _isMapIn = True
                            .DropDownItems.Add(_MapMenu)
                        Next

                        'CH
                        _MagicMapsIDS = _MagicMaps.GetAllVersions(clsTourExplorer.eCountry.Schweiz)

                        Dim k As Integer
                        For Each k In _MagicMapsIDS
                            Dim _MapMenu As New ToolStripButton With {
                                .Text = "Version " & k & " (Schweiz)",
                                .Tag = "CH_" & k
                            }
                            AddHandler _MapMenu.Click, New EventHandler(AddressOf cboMapType_Select)
                            If _LastMap = "CH_" & k Then _isMapIn = True
                            .DropDownItems.Add(_MapMenu)
                        Next

                        ' Fallback order is Germany, then Austria, then Switzerland, taking the
                        ' latest version of the first country that has one. E.g. Germany 0,
                        ' Austria 5 gives "A_5". Germany 7 gives "D_7", and no further lookups
                        ' follow because _Version is no longer 0. If all three are 0, the code
                        ' stays "".
                        If Not _isMapIn Then
                            'Es wurde keine MagicMaps-Karte ausgewählt, also wird eine beliebige Karte verwendet
                            _LastMap = ""

                            Dim _Version As Integer = _MagicMaps.GetLatestVersion(clsTourExplorer.eCountry.Deutschland)
                            If _Version > 0 And _LastMap = "" Then _LastMap = "D_" & _Version
                            If _Version = 0 Then _Version = _MagicMaps.GetLatestVersion(clsTourExplorer.eCountry.Österreich)
                            If _Version > 0 And _LastMap = "" Then _LastMap = "A_" & _Version
                            If _Version = 0 Then _Version = _MagicMaps.GetLatestVersion(clsTourExplorer.eCountry.Schweiz)
                            If _Version > 0 And _LastMap = "" Then _LastMap = "CH_" & _Version
                        End If
                        _MagicMapsMap = _LastMap

                    Case clsEnums.eMapTypes.PMF
                        Dim index As Integer = 0
                        Dim strFile As String = ""
                        Dim PMFFile As String = ""

                        ' Reads numbered registry values 0, 1, 2 and so on. An empty value at 0 is
                        ' skipped, but the first empty value after that ends the scan. E.g. values
                        ' at 0 (empty), 1 and 2 (set) and 3 (empty) yield entries 1 and 2.
                        Do
                            strFile = _App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\VB and VBA Program Settings\MultiBaseCS\PMF", index.ToString, "")
                            If strFile = "" And index > 0 Then Exit Do
                            If strFile <> "" Then
                                ' Keyed by full path, so duplicates are skipped and menu items
                                ' come out sorted by path; the shown text is the file name without
                                ' extension.
                                If Not _MapList.Contains(strFile) Then _MapList.Add(strFile, Path.GetFileNameWithoutExtension(strFile))
                            End If
                            index += 1
                        Loop

                        ' -99 stays when no listed file exists or when loading threw, and the
                        ' Select Case below reports that case as a serious error.
                        Dim _eLoadArcReader As frmMapPMF.ePMFLoadStatus = -99
                        If _MapList.Count = 0 Then
                            MessageBox.Show("Die ArcReader-Kartenanzeige kann nicht geladen werden. Es wurden keine ArcReader-Dokumente konfiguriert.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        'Menüpunkte HINZUFÜGEN
                        For i As Integer = 0 To _MapList.Count - 1
                            ' Paths that no longer exist get no menu item, and no load is
                            ' attempted for them.
                            If IO.File.Exists(_MapList.Keys(i).ToString) Then
                                Dim _MapMenu As New ToolStripButton With {
                                    .Text = _MapList.Values(i).ToString,
                                    .Tag = _MapList.Keys(i)
                                }
                                AddHandler _MapMenu.Click, New EventHandler(AddressOf cboMapType_Select)
                                If Not .DropDownItems.Contains(_MapMenu) Then .DropDownItems.Add(_MapMenu)
                            End If

                            'PMFFile KANN GELADEN WERDEN. Der ArcReader DARF NUR EINMAL initialisiert werden!
                            If PMFFile = "" And _eLoadArcReader <> 1 AndAlso IO.File.Exists(_MapList.Keys(i).ToString) Then
                                PMFFile = _MapList.Keys(i).ToString
                                Try
                                    'frmMapPMF initialisieren
                                    If _frmPMF Is Nothing Then
                                        _frmPMF = New frmMapPMF
                                    End If

                                    'Map-Image abrufen
                                    If _frmPMF.PMFFile = "" And Not PMFFile = "" Then
                                        _eLoadArcReader = _frmPMF.LoadPMFFile(PMFFile)
                                    ElseIf Not _frmPMF.PMFFile = "" Then
                                        _eLoadArcReader = 1
                                    End If

                                Catch ex As Exception
                                    PMFFile = ""
                                    MessageBox.Show("Es ist ein Fehler aufgetreten: " + vbCrLf + vbCrLf + If(ex.InnerException, ex).ToString, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End Try
                                If _eLoadArcReader <> 1 Then PMFFile = ""
                            End If

                        Next

                        ' Status 1 shows nothing. The negative codes match the meanings given in
                        ' the comments on each case.
                        Select Case _eLoadArcReader
                            Case -3, -1 ' Laden der Karte ist fehlgeschlagen oder Abgebrochen
                                MessageBox.Show("Das ArcReader-Dokument konnte nicht geladen werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            Case -2 ' Kartendokument ist ungültig (kein ArcReader)
                                MessageBox.Show("Die ArcReader Kartenanzeige kann nicht geladen werden. Das ArcReader-Dokument ist nicht gültig.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Case -4 ' Referenzsystem ist nicht erkannt
                                MessageBox.Show("Die ArcReader Kartenanzeige kann nicht geladen werden. Das ArcReader-Dokument besitzt kein gültiges Referenzsystem.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            Case -99 ' SCHWERER FEHLER
                                If _frmPMF IsNot Nothing AndAlso _frmPMF.LoadError <> "" Then
                                    MessageBox.Show("Die ArcReader Kartenanzeige kann nicht geladen werden. Es ist ein Fehler beim Initialisieren des ArcReader-Dokumentes aufgetreten." + vbCrLf + vbCrLf + _frmPMF.LoadError, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Else
                                    MessageBox.Show("Die ArcReader Kartenanzeige kann nicht geladen werden. Es ist ein Fehler beim Initialisieren des ArcReader-Dokumentes aufgetreten.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                        End Select

                    Case clsEnums.eMapTypes.TourExplorer
                    Case clsEnums.eMapTypes.WebMapServices
                        ' The group remembered from the last session is reused only if it still
                        ' exists among the configured groups.
                        Dim _LastWMSGruppe As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastUsedWMSGruppe", "")

                        InitWMSServices()
                        Dim _Groups As Collection = _WMSServices.Groups

                        ' The Groups collection is 1-based. Key and value are both the group name,
                        ' so a duplicate name makes SortedList.Add throw, which ends the method
                        ' through the Catch.
                        For i = 1 To _Groups.Count
                            _MapList.Add(_Groups(i), _Groups(i))
                        Next

                        For i = 0 To _MapList.Count - 1
                            Dim _MapMenu As New ToolStripButton With {
                                .Text = _MapList.Keys(i).ToString,
                                .Tag = _MapList.Values(i)
                            }
                            AddHandler _MapMenu.Click, New EventHandler(AddressOf cboMapType_Select)
                            .DropDownItems.Add(_MapMenu)
                            If _LastWMSGruppe = _MapList.Values(i) Then
                                _isMapIn = True
                            End If
                        Next

                        If _isMapIn Then
                            _WMS_Gruppe = _LastWMSGruppe
                        Else
                            ' Default group when the remembered one is missing.
                            _WMS_Gruppe = "Topographische Karte"
                        End If

                End Select
            End With
        Catch ex As Exception
            Exit Sub
        Finally
            ' Whatever path the method took, the drop-down is shown only when it has items and the
            ' detail map is active.
            If cboMapType.DropDownItems.Count > 0 And _MapModus = clsMap.eMapModus.Map Then
                cboMapType.Visible = True
            Else
                cboMapType.Visible = False
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Lists the federal-state codes 20001 to 20017 sorted by name, with 20016 left out of the sort
    ''' and placed last, after a separator. Each item's Tag holds the clsBundesland object itself.
    ''' </summary>
    Private Sub InsertBundeslaender()
        Dim _sb As clsBundesland
        Dim _BundeslandMenu As ToolStripButton
        Dim _BundeslandList As New SortedList

        Try
            With cboBundeslaender
                .DropDownItems.Clear()

                For i As Integer = 20001 To 20017
                    If i <> 20016 Then
                        _sb = New clsBundesland(i)
                        ' The list is keyed by name, so two states with the same name would make
                        ' Add throw. The Catch would then leave the menu empty, because items are
                        ' added only after the list is complete.
                        _BundeslandList.Add(_sb.Name, _sb)
                    End If
                Next

                For i As Integer = 0 To _BundeslandList.Count - 1
                    _BundeslandMenu = New ToolStripButton With {
                        .Text = _BundeslandList.Keys(i).ToString,
                        .Tag = _BundeslandList.Values(i)
                    }
                    AddHandler _BundeslandMenu.Click, New EventHandler(AddressOf cboBundeslaender_Select)
                    .DropDownItems.Add(_BundeslandMenu)
                Next

                Dim newLine As ToolStripSeparator = New ToolStripSeparator
                .DropDownItems.Add(newLine)

                _sb = New clsBundesland(20016)

                _BundeslandMenu = New ToolStripButton With {
                    .Text = _sb.Name,
                    .Tag = _sb
                }
                AddHandler _BundeslandMenu.Click, New EventHandler(AddressOf cboBundeslaender_Select)
                .DropDownItems.Add(_BundeslandMenu)
            End With
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Offers one menu item per .mbregdat file in the region data folder, sorted by file name
    ''' without extension, with the full path as Tag. A missing folder leaves the menu cleared and
    ''' its visibility unchanged.
    ''' </summary>
    Private Sub InsertRegionen()
        Dim _RegionMenu As ToolStripButton
        Dim _RegionList As New SortedList
        Dim _ExplorerFiles As ArrayList
        Dim _FileSearch As clsFileSearch = Nothing
        Try
            With cboRegion
                .DropDownItems.Clear()

                'Verzeichnis vorhanden?
                If Not Directory.Exists(Application.Map.RegionDataFileFolder) Then Exit Sub

                _FileSearch = New clsFileSearch(Application.Map.RegionDataFileFolder, "*.*", "*")
                _FileSearch.Search(New DirectoryInfo(Application.Map.RegionDataFileFolder), "*.mbregdat", Nothing)

                _ExplorerFiles = _FileSearch.Files
                For Each _ExpFile As FileInfo In _ExplorerFiles
                    ' Two files with the same base name make Add throw, and the empty Catch then
                    ' leaves the menu empty.
                    _RegionList.Add(Path.GetFileNameWithoutExtension(_ExpFile.Name), _ExpFile.FullName)
                Next

                For i As Integer = 0 To _RegionList.Count - 1
                    _RegionMenu = New ToolStripButton With {
                        .Text = _RegionList.Keys(i).ToString,
                        .Tag = _RegionList.Values(i)
                    }
                    AddHandler _RegionMenu.Click, New EventHandler(AddressOf cboRegion_Select)
                    .DropDownItems.Add(_RegionMenu)
                Next

                ' Region choices are shown only in overview mode, and only when at least one file
                ' was found.
                If cboRegion.DropDownItems.Count > 0 And _MapModus = clsMap.eMapModus.OverviewMap Then
                    cboRegion.Visible = True
                Else
                    cboRegion.Visible = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores the mode and switches the visible control, the toolbar buttons and the status labels
    ''' to match. Both region setters call this to refresh the labels.
    ''' </summary>
    Private Sub SetNewMapModus(ByVal MapModus As clsMap.eMapModus)
        Try
            _MapModus = MapModus
            Select Case _MapModus
                Case clsMap.eMapModus.Map
                    Map.Visible = True
                    OverViewMap.Visible = False
                    ' Reapplies the stored map function, which overview mode turns off on the
                    ' detail map.
                    SetNewMapFunction(_MapFunction)
                    cmdMapModus.Text = "Übersicht anzeigen"
                    cboRegion.Visible = False
                    cboBundeslaender.Visible = False

                    ' Unlike the Finally block of InsertMaps, this checks only the item count,
                    ' since the mode is already known to be Map.
                    If cboMapType.DropDownItems.Count > 0 Then
                        cboMapType.Visible = True
                    Else
                        cboMapType.Visible = False
                    End If

                    ' When _Bundesland is Nothing, the region's name is shown instead.
                    stlRegion.Text = If(_Bundesland IsNot Nothing, _Bundesland.Name, If(_RegionFile IsNot Nothing, _RegionFile.RegionName, ""))
                    ' The cell and coordinate labels are cleared; UpdateStatusBar then fills the
                    ' detail-map labels.
                    stlRasterItem.Text = ""
                    stlCoordinates.Text = ""

                    UpdateStatusBar()


                Case clsMap.eMapModus.OverviewMap
                    Map.Visible = False
                    OverViewMap.Visible = True
                    ' Disables mouse tools on the hidden detail map so it does not act on input
                    ' while the overview is shown.
                    Map.FunctionMode = DotSpatial.Controls.FunctionMode.None
                    cmdMapModus.Text = "Karte anzeigen"
                    If cboRegion.DropDownItems.Count > 0 Then
                        cboRegion.Visible = True
                    Else
                        cboRegion.Visible = False
                    End If
                    cboMapType.Visible = False
                    ' The state selector appears only when _IsShowBundeslaender is set.
                    cboBundeslaender.Visible = _IsShowBundeslaender

                    ' The reference-system label is set only in overview mode, from the selected
                    ' state's raster, and is blank for a region file.
                    stlReferenzsystem.Text = If(_Bundesland IsNot Nothing, _Bundesland.Raster.RasterFeaturesName, "")
                    stlRegion.Text = If(_Bundesland IsNot Nothing, _Bundesland.Name, If(_RegionFile IsNot Nothing, _RegionFile.RegionName, ""))
                    stlRasterItem.Text = ""
                    stlCoordinates.Text = ""
            End Select

        Catch ex As Exception
        End Try
    End Sub

#End Region


End Class
