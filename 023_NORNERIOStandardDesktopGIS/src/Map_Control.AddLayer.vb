' Manages the layers of the map control. It builds and styles the highlight layers for identify
' results, keeps the toolbar buttons in step with the map mode, and removes layers or clears all
' of them. It adds WMS, web-tile and Tour-Explorer base maps, exports the current view as a
' georeferenced image, and copies features with an optional buffer. The three base-map adders
' follow one pattern: remove the other two kinds' groups and layers from the map's top-level layer
' list, find or create their own group by key, add the new layer, then take the view extent and
' projection from that layer.
Imports System.IO
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports System.ComponentModel.Composition
Imports NORNERIO.Standard.GIS
Imports NetTopologySuite.Geometries
Imports System.Drawing

Partial Public Class Map_Control
    Inherits System.Windows.Forms.UserControl

#Region "Konstanten"
#End Region


#Region "Variablen"

    'Variablen zur Darstellung von Suchergebnissen


#End Region


    ''' <summary>
    ''' Initialisiert bei Bedarf die Layer, in denen die Suchtreffer abgelegt werden
    ''' </summary>
    ''' <param name="PointSize">Punktgröße</param>
    ''' <param name="LineWidth">Liniendicke</param>
    Public Sub SetIdentifyLayers(PointSize As Double, LineWidth As Double)
        ' Each feature set and layer is created only on the first call and then reused, so
        ' features already placed in them survive later calls.
        If _IdentifyFeatureset_Point Is Nothing Then _IdentifyFeatureset_Point = New FeatureSet(FeatureType.Point)
        If _IdentifyFeatureset_Line Is Nothing Then _IdentifyFeatureset_Line = New FeatureSet(FeatureType.Line)
        If _IdentifyFeatureset_Polygons Is Nothing Then _IdentifyFeatureset_Polygons = New FeatureSet(FeatureType.Polygon)
        If _IdentifyLayer_Point Is Nothing Then _IdentifyLayer_Point = New MapPointLayer(_IdentifyFeatureset_Point)
        If _IdentifyLayer_Line Is Nothing Then _IdentifyLayer_Line = New MapLineLayer(_IdentifyFeatureset_Line)
        If _IdentifyLayer_Polygons Is Nothing Then _IdentifyLayer_Polygons = New MapPolygonLayer(_IdentifyFeatureset_Polygons)
        ' The Contains checks keep a layer from being added twice to the drawing layers when this
        ' method is called again, for example to change sizes.
        If Map.MapFrame.DrawingLayers.Contains(_IdentifyLayer_Point) = False Then Map.MapFrame.DrawingLayers.Add(_IdentifyLayer_Point)
        If Map.MapFrame.DrawingLayers.Contains(_IdentifyLayer_Line) = False Then Map.MapFrame.DrawingLayers.Add(_IdentifyLayer_Line)
        If Map.MapFrame.DrawingLayers.Contains(_IdentifyLayer_Polygons) = False Then Map.MapFrame.DrawingLayers.Add(_IdentifyLayer_Polygons)
        ' Symbolizers are replaced on every call, so new PointSize and LineWidth values take
        ' effect even when the layers already existed.
        _IdentifyLayer_Point.Symbolizer = New PointSymbolizer(_IdentifyColor, PointShape.Rectangle, PointSize)
        _IdentifyLayer_Line.Symbolizer = New LineSymbolizer(_IdentifyColor, LineWidth)
        ' Polygon hits get a transparent fill and only an outline in the identify colour, so the
        ' feature underneath stays visible.
        _IdentifyLayer_Polygons.Symbolizer = New PolygonSymbolizer(Color.Transparent, _IdentifyColor, LineWidth)
    End Sub

    ''' <summary>
    ''' Stellt sicher, dass nur der passende Button auf "Checked" eingestellt ist
    ''' </summary>
    Public Sub RefreshButtons()
        ' Each mode button is checked only when _MapModus equals its own mode, so at most one of
        ' these six is checked.
        Me.cmdPan.Checked = (_MapModus = eMapModus.Pan)
        Me.cmdZoomIn.Checked = (_MapModus = eMapModus.ZoomIn)
        Me.cmdZoomOut.Checked = (_MapModus = eMapModus.ZoomOut)
        Me.cmdIdentify.Checked = (_MapModus = eMapModus.Identify)
        Me.cmdSelectFeatures.Checked = (_MapModus = eMapModus.SelectFeatures)
        Me.cmdEditFeature.Checked = (_MapModus = eMapModus.EditFeature)
        ' The create-feature button covers three modes; Temp starts False so it stays unchecked
        ' unless both conditions below hold.
        Dim Temp As Boolean = False
        ' Checked only when a digitizing layer key is set and the mode is DrawPoint, DrawLine or
        ' DrawPolygon; for example, DrawLine with a blank key leaves it unchecked.
        If _DigitizationLayerKey.Trim <> "" Then
            Select Case _MapModus
                Case eMapModus.DrawPoint, eMapModus.DrawLine, eMapModus.DrawPolygon
                    Temp = True
            End Select
        End If
        Me.cmdCreateFeature.Checked = Temp
    End Sub

    ''' <summary>
    ''' Löscht alle Layer
    ''' </summary>
    Public Sub ClearLayers()
        ' Returns early when the map control is already disposed; otherwise every layer is removed
        ' and the map is redrawn.
        If Map.IsDisposed = True Then Exit Sub
        Map?.Layers?.Clear()
        Map?.Refresh()
    End Sub

    ''' <summary>
    ''' Entfernt einen Layer, sofern er existiert
    ''' </summary>
    ''' <param name="LayerKey"></param>
    ''' <returns></returns>
    Public Function RemoveLayer(LayerKey As String) As Boolean

        ' A missing key also yields True, so the result does not tell callers whether anything was
        ' removed; every path that completes returns True.
        If LayerExists(LayerKey) = False Then Return True

        Dim MapLayer As IMapLayer = GetLayerByKey(LayerKey)
        ' The layer is first taken out of every group that holds it, because a grouped layer is
        ' not removed by the top-level Remove below.
        For Each Group As IMapGroup In Map.GetAllGroups
            If Group.Layers.Contains(MapLayer) Then Group.Layers.Remove(MapLayer)
        Next

        Map.Layers.Remove(MapLayer)
        ' The layer is disposed after removal, so callers must not keep using a layer object
        ' obtained for this key.
        MapLayer?.Dispose()

        ' Keys are compared trimmed and case-insensitively; an open identify view or data table
        ' bound to the removed layer is closed so it does not point at a disposed layer.
        If _IdentifyLayerKey.Trim.ToLower = LayerKey.Trim.ToLower Then CloseIdentify()
        If Me.Map_DataTable.FeatureLayer IsNot Nothing Then
            If Me.Map_DataTable.FeatureLayer.Key.Trim.ToLower = LayerKey.Trim.ToLower Then CloseDataTable()
        End If

        ' Redraws the map so the removed layer disappears at once.
        Map.RefreshMap(Nothing)

        Return True

    End Function

    ''' <summary>
    ''' Fügt einer WMS-Karte dem Map-Control hinzu
    ''' </summary>
    ''' <param name="BasisURL">Basis-URL des WMS-Servers</param>
    ''' <param name="Layer">Name des Layers</param>
    ''' <param name="Format">Ausgabeformat</param>
    ''' <param name="SRS">SRS, in dem die Daten übergeben werden sollen</param>
    ''' <param name="Styles">Gewünschtes Ausgabestyle</param>
    ''' <param name="ScaleHin_Min">Gibt an, ab welchem Mindest-Maßstab der Layer sichtbar sein soll</param>
    ''' <param name="ScaleHin_Max">Gibt an, bis zu welchem Maximal-Maßstab der Layer sichtbar sein soll</param>
    ''' <param name="Proxy">Eigenschaften für einen eigenen Proxy-Server</param>
    ''' <returns></returns>
    Public Function AddLayer_WMS(BasisURL As String, Layer As String, Format As String, SRS As String,
                                 Optional Styles As String = "",
                                 Optional ScaleHin_Min As Double = 0, Optional ScaleHin_Max As Double = 0,
                                 Optional Proxy As clsProxyProperties = Nothing,
                                 Optional DoRefreshMap As Boolean = False) As WMSLayer

        'Einen WMS-Service erstellen
        Dim WMSService As New clsWMSService With {
            .BasisURL = BasisURL,
            .Format = Format,
            .Layer = Layer,
            .SRS = SRS,
            .ScaleHint_Min = ScaleHin_Min,
            .ScaleHint_Max = ScaleHin_Max,
            .Proxy = Proxy,
            .Styles = Styles
        }

        ' Only bundles the arguments into a service object; duplicate checks, proxy defaulting and
        ' grouping happen in the overload below.
        Return AddLayer_WMS(WMSService, DoRefreshMap)

    End Function

    ''' <summary>
    ''' Fügt einer WMS-Karte dem Map-Control hinzu
    ''' </summary>
    ''' <param name="WMSService">WMS-Service</param>
    ''' <returns></returns>
    Public Function AddLayer_WMS(WMSService As clsWMSService, Optional DoRefreshMap As Boolean = False) As WMSLayer

        Dim TempListe As New List(Of IMapLayer)
        ' The layer's key is read only after the service is assigned, so the duplicate check that
        ' follows relies on the service settings.
        Dim Layer As New WMSLayer
        ' A proxy already set on the passed service is kept; only a service without one gets the
        ' control's Proxy.
        If WMSService.Proxy Is Nothing Then WMSService.Proxy = Me.Proxy
        Layer.WMSService = WMSService

        ' Returns Nothing when a layer with the same key exists; the passed service's proxy may
        ' already have been filled in at that point.
        If LayerExists(Layer.Key) Then Return Nothing

        ' Collects the Tour-Explorer and web-tile groups plus Tour-Explorer and WMS layers, so
        ' another base-map kind is not shown together with the new WMS map.
        For Each Gruppe As IMapGroup In Me.Map.GetAllGroups
            If Gruppe.Key = "TourExplorer" Then TempListe.Add(Gruppe)
            If Gruppe.Key = "WebTileMaps" Then TempListe.Add(Gruppe)
        Next
        For Each Layer1 In Me.Map.GetAllLayers
            If TypeOf Layer1 Is TourExplorerLayer Then TempListe.Add(Layer1) 'Tour-Explorer-Layer
            If TypeOf Layer1 Is WMSLayer Then TempListe.Add(Layer1) 'WMSTimeLayer
        Next
        ' Removal happens in a second loop because the collections returned by GetAllGroups and
        ' GetAllLayers are read while the list is built.
        For Each Layer2 As IMapLayer In TempListe
            Me.Map.Layers.Remove(Layer2)
        Next

        ' Reuses an existing group with key "WMSMaps" if there is one; otherwise a new group is
        ' created with that key so later searches find it.
        Dim NewGroup As IMapGroup = Nothing
        For Each Group As IMapGroup In Me.Map.GetAllGroups
            If Group.Key = "WMSMaps" Then
                NewGroup = Group
                Exit For
            End If
        Next
        If NewGroup Is Nothing Then
            NewGroup = New MapGroup(Map, "WMS-Server Karten") With {
                .Key = "WMSMaps",
                .LegendText = "WMS-Server Karten",
                .LegendTextReadOnly = True
            }
        End If
        NewGroup.Add(Layer)

        ' The map view jumps to the new layer's extent and switches to its projection, which
        ' replaces the previous map projection.
        Me.Map.ViewExtents = Layer.Extent
        Me.Map.Projection = Layer.Projection
        ' Redrawing is left to the caller unless DoRefreshMap is True, so several layers can be
        ' added before one refresh.
        If DoRefreshMap Then RefreshMap(Nothing)
        Return Layer

    End Function

    ''' <summary>
    ''' Fügt das Map-Control einen weiteren, leicht zu konfigurierenden Layer hinzu
    ''' </summary>
    ''' <param name="MapProvider">Kachel-Karte über einen WebTileService</param>
    Public Sub AddLayer_WebTile(MapProvider As GMap.NET.MapProviders.GMapProvider, Optional DoRefreshMap As Boolean = False)

        Dim TempListe As New List(Of IMapLayer)
        Dim Layer As GMapTileLayer

        Dim Fehlertext As String = ""
        ' The provider's GUID selects the case; only the Bing and Here providers need credentials,
        ' and every other provider skips straight to layer creation.
        Select Case clsGMapFunctions.GetEnumFromGUID(MapProvider.Id.ToString)
            Case clsGMapFunctions.eStandardWebTileMaps.BingHybridMapProvider
                ' A blank key only records the message; the key is still assigned to the provider,
                ' and the method leaves at the check after the Select.
                If Me.BingAPIKey.Trim = "" Then
                    Fehlertext = "Zur Nutzung der Bing-Maps Karten ist die Angabe eines Bing-API-Keys erforderlich." & vbNewLine & vbNewLine &
                                 "Bitte geben Sie den Bing-API-Key in den Optionen an."
                End If
                CType(MapProvider, GMap.NET.MapProviders.BingHybridMapProviderAPI).BingAPIKey = Me.BingAPIKey
            Case clsGMapFunctions.eStandardWebTileMaps.BingMapProvider
                If Me.BingAPIKey.Trim = "" Then
                    Fehlertext = "Zur Nutzung der Bing-Maps Karten ist die Angabe eines Bing-API-Keys erforderlich." & vbNewLine & vbNewLine &
                                 "Bitte geben Sie den Bing-API-Key in den Optionen an."
                End If
                CType(MapProvider, GMap.NET.MapProviders.BingMapProviderAPI).BingAPIKey = Me.BingAPIKey
            Case clsGMapFunctions.eStandardWebTileMaps.BingSatelliteMapProvider
                If Me.BingAPIKey.Trim = "" Then
                    Fehlertext = "Zur Nutzung der Bing-Maps Karten ist die Angabe eines Bing-API-Keys erforderlich." & vbNewLine & vbNewLine &
                                 "Bitte geben Sie den Bing-API-Key in den Optionen an."
                End If
                CType(MapProvider, GMap.NET.MapProviders.BingSatelliteMapProviderAPI).BingAPIKey = Me.BingAPIKey

            Case clsGMapFunctions.eStandardWebTileMaps.HereMapProvider
                ' Either a blank app code or a blank app ID sets the same message, so one or both
                ' missing gives a single warning.
                If Me.HereMapAppCode.Trim = "" Then
                    Fehlertext = "Zur Nutzung der Here Karten ist die Angabe einer App-ID und eines App-Codes erforderlich." & vbNewLine & vbNewLine &
                                 "Bitte geben Sie die App-ID und den App-Code in den Optionen an."
                End If
                If Me.HereMapAppID.Trim = "" Then
                    Fehlertext = "Zur Nutzung der Here Karten ist die Angabe einer App-ID und eines App-Codes erforderlich." & vbNewLine & vbNewLine &
                                 "Bitte geben Sie die App-ID und den App-Code in den Optionen an."
                End If
                CType(MapProvider, GMap.NET.MapProviders.HereMapProvider).AppID = Me.HereMapAppID
                CType(MapProvider, GMap.NET.MapProviders.HereMapProvider).AppKey = Me.HereMapAppCode

            Case clsGMapFunctions.eStandardWebTileMaps.HereSatelliteMapProvider
                If Me.HereMapAppCode.Trim = "" Then
                    Fehlertext = "Zur Nutzung der Here Karten ist die Angabe einer App-ID und eines App-Codes erforderlich." & vbNewLine & vbNewLine &
                                 "Bitte geben Sie die App-ID und den App-Code in den Optionen an."
                End If
                If Me.HereMapAppID.Trim = "" Then
                    Fehlertext = "Zur Nutzung der Here Karten ist die Angabe einer App-ID und eines App-Codes erforderlich." & vbNewLine & vbNewLine &
                                 "Bitte geben Sie die App-ID und den App-Code in den Optionen an."
                End If
                CType(MapProvider, GMap.NET.MapProviders.HereSateliteMapProvider).AppID = Me.HereMapAppID
                CType(MapProvider, GMap.NET.MapProviders.HereSateliteMapProvider).AppKey = Me.HereMapAppCode

            Case clsGMapFunctions.eStandardWebTileMaps.HereHybridMapProvider
                If Me.HereMapAppCode.Trim = "" Then
                    Fehlertext = "Zur Nutzung der Here Karten ist die Angabe einer App-ID und eines App-Codes erforderlich." & vbNewLine & vbNewLine &
                                 "Bitte geben Sie die App-ID und den App-Code in den Optionen an."
                End If
                If Me.HereMapAppID.Trim = "" Then
                    Fehlertext = "Zur Nutzung der Here Karten ist die Angabe einer App-ID und eines App-Codes erforderlich." & vbNewLine & vbNewLine &
                                 "Bitte geben Sie die App-ID und den App-Code in den Optionen an."
                End If
                CType(MapProvider, GMap.NET.MapProviders.HereHybridMapProvider).AppID = Me.HereMapAppID
                CType(MapProvider, GMap.NET.MapProviders.HereHybridMapProvider).AppKey = Me.HereMapAppCode

        End Select
        ' With a message set, the user is warned and no layer is created or added.
        If Fehlertext.Trim <> "" Then
            MessageBox.Show(Fehlertext, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The tile layer takes the control's proxy and cache settings, with a fixed memory cache
        ' size of 20.
        Layer = New GMapTileLayer With {
            .MapProvider = MapProvider,
            .Proxy = Me.Proxy,
            .FileCacheFolder = Me.GMap_FileCacheFolder,
            .ServerCacheConnectionString = Me.GMap_ServerCacheConnectionString,
            .MemoryCacheSize = 20
        }
        ' Tile loading progress from this layer is reported to MapTileLayer_TilesLoaded, which
        ' drives the control's progress bar.
        AddHandler Layer.TilesLoaded, AddressOf MapTileLayer_TilesLoaded

        ' Leaves without adding anything when a layer with the same key already exists.
        If LayerExists(Layer.Key) Then Exit Sub

        ' Removes the Tour-Explorer and WMS groups and their layer kinds from the top level before
        ' the web-tile map is added.
        For Each Gruppe As IMapGroup In Me.Map.GetAllGroups
            If Gruppe.Key = "TourExplorer" Then TempListe.Add(Gruppe)
            If Gruppe.Key = "WMSMaps" Then TempListe.Add(Gruppe)
        Next
        For Each Layer1 In Me.Map.GetAllLayers
            If TypeOf Layer1 Is TourExplorerLayer Then TempListe.Add(Layer1) 'Tour-Explorer-Layer
            If TypeOf Layer1 Is WMSLayer Then TempListe.Add(Layer1) 'WMSTimeLayer
        Next
        For Each Layer2 As IMapLayer In TempListe
            Me.Map.Layers.Remove(Layer2)
        Next

        Dim NewGroup As IMapGroup = Nothing
        ' Reuses the "WebTileMaps" group if present, so repeated tile maps collect in one legend
        ' group.
        For Each Group As IMapGroup In Me.Map.GetAllGroups
            If Group.Key = "WebTileMaps" Then
                NewGroup = Group
                Exit For
            End If
        Next
        If NewGroup Is Nothing Then
            NewGroup = New MapGroup(Map, "WebTileServer Karten") With {
                .Key = "WebTileMaps",
                .LegendText = "WebTileServer Karten",
                .LegendTextReadOnly = True
            }
        End If
        NewGroup.Add(Layer)

        ' As with WMS, the view and projection follow the newly added tile layer.
        Me.Map.ViewExtents = Layer.Extent
        Me.Map.Projection = Layer.Projection
        If DoRefreshMap Then RefreshMap(Nothing)
    End Sub

    ''' <summary>
    ''' Drives the progress bar from tile counts: 0 of 12 opens it with range 0 to 12, 5 of 12 sets
    ''' the value to 5, and 12 of 12 closes it; a total of 0 closes it straight away.
    ''' </summary>
    Private Sub MapTileLayer_TilesLoaded(LegendText As String, NumTiles As Integer, NumTilesTotal As Integer)
        If NumTiles < NumTilesTotal Then
            If NumTiles = 0 Then
                Me.ShowProgressBar("Lade Kacheln: " & LegendText, 0, NumTilesTotal, 0, 1)
            Else
                Me.SetProgressValue(NumTiles, "")
            End If
        Else
            Me.CloseProgressBar()
        End If

    End Sub


    ''' <summary>
    ''' Fügt einen Tour-Explorer Layer dem Map-Control hinzu
    ''' </summary>
    ''' <param name="MapCode">Code des Tour-Explorer Layers</param>
    Public Sub AddLayer_TourExplorer(MapCode As String, Optional DoRefreshMap As Boolean = False)

        Dim TempListe As New List(Of IMapLayer)
        Dim Layer As New TourExplorerLayer With {
            .MapCode = MapCode
        }
        ' The duplicate check comes before the handler is attached, so an existing Tour-Explorer
        ' map leaves the control unchanged.
        If LayerExists(Layer.Key) Then Exit Sub
        ' Visibility changes of this layer are passed to Handler_Layer_VisibleChanged.
        AddHandler Layer.VisibleChanged, AddressOf Handler_Layer_VisibleChanged

        ' Removes the web-tile and WMS groups and those layer kinds, so the Tour-Explorer map
        ' replaces other web base maps at the top level.
        For Each Gruppe As IMapGroup In Me.Map.GetAllGroups
            If Gruppe.Key = "WebTileMaps" Then TempListe.Add(Gruppe)
            If Gruppe.Key = "WMSMaps" Then TempListe.Add(Gruppe)
        Next
        For Each Layer1 As ILayer In Me.Map.GetAllLayers
            If TypeOf Layer1 Is GMapTileLayer Then TempListe.Add(Layer1) 'TileLayer
            If TypeOf Layer1 Is WMSLayer Then TempListe.Add(Layer1) 'WMSTimeLayer
        Next
        For Each Layer2 As IMapLayer In TempListe
            Me.Map.Layers.Remove(Layer2)
        Next
        Dim NewGroup As IMapGroup = Nothing
        ' Reuses the "TourExplorer" group when it exists; otherwise a new group is created with
        ' that key.
        For Each Group As IMapGroup In Me.Map.GetAllGroups
            If Group.Key = "TourExplorer" Then
                NewGroup = Group
                Exit For
            End If
        Next
        If NewGroup Is Nothing Then
            NewGroup = New MapGroup(Map, "Tour-Explorer Karten") With {
                .Key = "TourExplorer",
                .LegendText = "Tour-Explorer Karten",
                .LegendTextReadOnly = True
            }
        End If
        NewGroup.Add(Layer)

        ' The view extent and projection are taken from the Tour-Explorer layer.
        Me.Map.ViewExtents = Layer.Extent
        Me.Map.Projection = Layer.Projection
        If DoRefreshMap Then RefreshMap(Nothing)
    End Sub


    ''' <summary>
    ''' Exportiert die aktuelle Kartenanzeige als Bilddatei
    ''' </summary>
    ''' <param name="FileName"></param>
    Public Function ExportMap(Optional FileName As String = "") As String

        ' With no file name given, a save dialog asks for one; an explicit name skips the dialog
        ' and the stored last path.
        If FileName.Trim = "" Then
            Using Filedialog As New SaveFileDialog
            With Filedialog
                .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|Graphics Interchange Format (*.gif)|*.gif|Tagged Image File Format (*.tif)|*.tif|JPEG File Interchange Format (*.jpg)|*.jpg"
                .FilterIndex = 1
                ' The last saved file path is read from the registry, and only its directory is
                ' used as the dialog's starting folder.
                FileName = Reg.Get34uFormSetting(_AppTitle, cRegistryName, "LastSaveMapFile", "")
                If FileName <> "" Then
                    Dim Info As New System.IO.FileInfo(FileName)
                    FileName = Info.DirectoryName
                End If
                .InitialDirectory = FileName
                .Title = "Kartenbild speichern..."
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.png"
                ' Cancelling the dialog returns an empty string, which callers can treat as no
                ' export.
                If .ShowDialog(Me) <> DialogResult.OK Then Return "" 'Es wurde kein Pfad ausgewählt
                FileName = .FileName
                If FileName = "" Then Return "" 'Es wurde kein Pfad ausgewählt
                ' The full chosen path is stored, so the next dialog opens in that file's folder.
                Reg.Save34uFormSetting(_AppTitle, cRegistryName, "LastSaveMapFile", FileName)
            End With
            End Using
        End If

        If FileName.Trim = "" Then Return "" 'Es wurde kein Pfad ausgewählt

        'Datei mit überschreiben erlauben
        If System.IO.File.Exists(FileName) Then System.IO.File.Delete(FileName)
        ' Returns an empty string if the old file is still present after the delete.
        If System.IO.File.Exists(FileName) Then Return "" 'Datei kann nicht gelöscht werden

        Cursor.Current = Cursors.WaitCursor
        ' The image is taken from what the map currently shows and is described by the current
        ' view extents.
        Dim Bitmap As Bitmap = Me.Map.SnapShot
        Dim Bildbeschreibung As New clsGeoRefImage(Bitmap, Me.Map.ViewExtents)
        ' The projection data is checked before use; the PROJ.4 string is attached only when it is
        ' not blank, otherwise the image keeps whatever clsGeoRefImage sets by default.
        CheckMapProjectionData()
        If _MapProjectionData.MapProjectionProj4.Trim <> "" Then Bildbeschreibung.PROJ4 = _MapProjectionData.MapProjectionProj4.Trim
        Bildbeschreibung.Save(FileName, True, True)
        ' The snapshot bitmap is disposed after saving because it is not needed once written.
        Bitmap.Dispose()
        Cursor.Current = Cursors.Default

        ' Success is judged only by whether the file exists afterwards; the path is returned then,
        ' otherwise an empty string.
        If IO.File.Exists(FileName) Then Return FileName Else Return ""

    End Function


    ''' <summary>
    ''' Kopiert einen Layer und gibt ein FeatureSet zurück....
    ''' </summary>
    ''' <param name="oFeatureLayer">Die Layer, die kopiert werden soll</param>
    ''' <param name="OnlySelected">O = Alle Feature, 1 = Selections</param>
    Private Function CopyFeatureSet(oFeatureLayer As FeatureLayer, OnlySelected As Boolean, BufferWidth As Double) As FeatureSet

        ' The new set takes the feature type of the source layer, or polygon when buffering.
        Dim oFeatureSet As New FeatureSet(If(BufferWidth > 0, FeatureType.Polygon, oFeatureLayer.FeatureSet.FeatureType))
        ' Each source feature is copied before any change, so buffering never alters the original
        ' layer's geometry.
        Dim oFeature As Feature
        Dim NewGeometry As Geometry

        ' generates the features to copy
        If OnlySelected = True Then

            'only selection
            For Each Item As Feature In oFeatureLayer.Selection.ToFeatureList
                oFeature = Item.Copy
                ' Buffering happens only for widths above zero, in the layer's coordinate units;
                ' for example, a point buffered by 10 becomes a polygon of radius about 10, while
                ' 0 or negative widths keep the geometry as is.
                If BufferWidth > 0 Then
                    NewGeometry = oFeature.Geometry
                    NewGeometry = NewGeometry.Buffer(BufferWidth)
                    oFeature.Geometry = NewGeometry
                End If
                oFeatureSet.Features.Add(oFeature)
            Next
        Else

            'all features
            For Each Item As Feature In oFeatureLayer.FeatureSet.Features
                ' Without OnlySelected, every feature of the layer's feature set is copied,
                ' whatever the current selection is.
                oFeature = Item.Copy
                If BufferWidth > 0 Then
                    NewGeometry = oFeature.Geometry
                    NewGeometry = NewGeometry.Buffer(BufferWidth)
                    oFeature.Geometry = NewGeometry
                End If
                oFeatureSet.Features.Add(oFeature)
            Next
        End If

        ' The returned set is new and not attached to any layer or to the map.
        Return oFeatureSet

    End Function

End Class
