' Turns pending queues of observation GUIDs, place GUIDs and geographic-item IDs, each keyed by
' layer, into map overlays. It also provides overlay clearing, the map refresh entry point, the
' info-panel close handlers and the right-click context menu. RefreshMap holds a reentrancy flag,
' resets CancelImport and then runs Add_GUID_Objects followed by the shape, GeoPackage and XML
' loaders. Add_GUID_Objects reads its queues in batched IN queries, creates or fills layers,
' styles them and records each layer's source. Every queue is emptied after each pass, whether it
' completed, was cancelled or failed, so pending work is never replayed on the next refresh.
Imports NORNERIO.Application
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Locale
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.UserControls.Standard
Imports NORNERIO.Standard.GIS
Imports DevExpress.Utils.Menu
Imports NORNERIO.MultiBaseCS.UserControls.MapVorlagen
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class MapView
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Überladene Funktionen"

    ' Layer_GUID_Daten auswerten
    ' Layer_GUID_Ort auswerten
    Private Sub Add_GUID_Objects(IsShowProgress As Boolean)
        Dim Dataset As DataSet = Nothing
        ' Collects the comma-separated ID list for one IN clause. It is shared by all three phases
        ' and emptied after each batch is queried.
        Dim cIDs As New System.Text.StringBuilder
        Dim sArt As String = ""
        Dim dLatitude As Double
        Dim dLongitude As Double
        Dim GUID_Daten As String
        Dim eID_Rasterfeldtyp As Integer
        Dim Geometry As Geometry
        Dim OrtGeometryWKB As String
        Dim Count As Integer
        Dim MaxGeom As Integer = 0
        Dim LayerKey As String = ""
        ' Keeps a margin of 100 characters below the database's query length limit. A batch is
        ' flushed only after the list passes this limit, so a batch can exceed it by one formatted
        ' ID plus its comma.
        Dim MaxLength As Integer = _App.Database.MaxQueryLength - 100
        ' Layers that received data in this pass; the Finally block enables hit testing on them.
        Dim AddedLayers As New List(Of String)
        ' Layer keys that did not exist before this pass; if the import is cancelled, the Finally
        ' block removes them again.
        Dim LayerAdded As New List(Of String)

        ' Returning here or on the next check happens before BeginUpdate, so no EndUpdate call is
        ' owed.
        If CancelImport Then Exit Sub

        If _Layer_GUID_Daten.Count = 0 AndAlso
            _Layer_GUID_Ort.Count = 0 AndAlso
            _Layer_ID_GeographicItem.Count = 0 Then Exit Sub

        ' Paired with EndUpdate in the Finally block, so every later exit, including the Exit Sub
        ' statements inside Try, closes the update.
        MapViewer.BeginUpdate()

        Try
            ' GUID_Daten verarbeiten
            If IsShowProgress = True Then
                ' The progress total is the sum of all queued GUIDs, and each item raises one
                ' ProgressStep, so an uncancelled run ends exactly at Count.
                Count = 0
                For Each sLayerKey In _Layer_GUID_Daten.Keys
                    If _Layer_GUID_Daten(sLayerKey).Count() = 0 Then Continue For
                    Count += _Layer_GUID_Daten(sLayerKey).Count
                Next
                If Count > 0 Then
                    RaiseEvent StartProgress(0, Count, "Lade Beobachtungen... Bitte warten...", True)
                End If
            End If
            For Each Layer In _Layer_GUID_Daten.Keys
                If _Layer_GUID_Daten(Layer).Count() = 0 Then Continue For
                If CancelImport Then Exit For
                ' Observation layers use the queue key itself as the layer key; a key that is new
                ' is remembered so a cancel can remove it.
                If Not EbeneVorhanden(Layer) Then
                    LayerAdded.Add(Layer)
                End If
                '' Mit InAnfrage arbeiten
                For i = 0 To _Layer_GUID_Daten(Layer).Count - 1
                    If IsShowProgress = True Then
                        RaiseEvent ProgressStep()
                        If CancelImport Then Exit For
                    End If
                    If cIDs.Length > 0 Then cIDs.Append(",")
                    cIDs.Append(FormatGUID(_Layer_GUID_Daten(Layer)(i), _App.Database.OLEDBConnection, ",", True))
                    '' Bei Überlauf oder wenn letztes Element hinzufügen
                    If cIDs.Length > MaxLength OrElse i = _Layer_GUID_Daten(Layer).Count - 1 Then
                        ' Type and filter are set before Dataset is read, so the returned rows
                        ' belong to this batch's IN list.
                        Beobachtungen.DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
                        Beobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" & cIDs.ToString & ")"
                        cIDs.Clear()
                        Dataset = Beobachtungen.Dataset
                        ' Distinct positive species IDs of the batch go to LadeArtenVorab before
                        ' the per-row ArtData lookups; rows with a null or zero ID_Art are left
                        ' out here but are still looked up as ID 0 below.
                        Dim hs As New HashSet(Of Integer)
                        For Each dr As DataRow In Dataset.Tables(0).Rows
                            Dim ID_Art As Integer = NZ(dr("ID_Art"), 0)
                            If ID_Art > 0 Then
                                hs.Add(ID_Art)
                            End If
                        Next
                        LadeArtenVorab(hs)
                        For Each dr As DataRow In Dataset.Tables(0).Rows
                            ' The display mode selects which name property of the species becomes
                            ' the label text; a mode not listed leaves sArt as it was for the
                            ' previous row.
                            Select Case _App.Optionen.Options.ArtDisplayModus
                                Case clsEnums.eArtDisplayModus.Art_BirdBase
                                    sArt = _App.NetObjects.ArtData(NZ(dr("ID_Art"), 0)).Art_BirdBase
                                Case clsEnums.eArtDisplayModus.Art_Deutsch
                                    sArt = _App.NetObjects.ArtData(NZ(dr("ID_Art"), 0)).Art_Deutsch
                                Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                                    sArt = _App.NetObjects.ArtData(NZ(dr("ID_Art"), 0)).Art_Wissenschaftlich
                                Case clsEnums.eArtDisplayModus.Art_German
                                    sArt = _App.NetObjects.ArtData(NZ(dr("ID_Art"), 0)).Art_German
                                Case clsEnums.eArtDisplayModus.Art_Subgenus
                                    sArt = _App.NetObjects.ArtData(NZ(dr("ID_Art"), 0)).Art_Subgenus
                                Case clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                                    sArt = _App.NetObjects.ArtData(NZ(dr("ID_Art"), 0)).Art_Subgenus_Autor
                                Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                                    sArt = _App.NetObjects.ArtData(NZ(dr("ID_Art"), 0)).Art_Wissenschaftlich_Autor
                            End Select
                            ' The label is the record ID plus the species name, for example "4711:
                            ' " followed by the name; null coordinates become 0 before conversion
                            ' with CDbl_DE.
                            Add_Beobachtung(Layer,
                                            NZ(dr("GUID_Daten"), "").ToString,
                                            CDbl_DE(NZ(dr("xWGS84"), 0)),
                                            CDbl_DE(NZ(dr("yWGS84"), 0)),
                                            NZ(dr("ID_Daten"), 0) & ": " & sArt)
                        Next
                        Dataset.Dispose()
                    End If
                Next
                ' A layer interrupted by cancel is neither marked as added nor recorded as a
                ' source.
                If CancelImport Then Exit For
                AddedLayers.Add(Layer)
                Quelle_Merken(Layer, eKartenQuelle.Beobachtungen, "", "", Nothing)
            Next
            _Layer_GUID_Daten.Clear()
            _Layer_GUID_Daten_Menge.Clear()
            ' Exit Sub still runs the Finally block, which removes the layers created in this pass
            ' and ends the update.
            If CancelImport Then Exit Sub
            '
            ' GUID_Ort verarbeiten... jetzt als Layer
            If IsShowProgress = True Then
                Count = 0
                For Each sLayerKey In _Layer_GUID_Ort.Keys
                    If _Layer_GUID_Ort(sLayerKey).Count() = 0 Then Continue For
                    Count += _Layer_GUID_Ort(sLayerKey).Count
                Next
                If Count > 0 Then
                    RaiseEvent StartProgress(0, Count, "Lade Orte... Bitte warten...", True)
                End If
            End If
            For Each Layer In _Layer_GUID_Ort.Keys
                If _Layer_GUID_Ort(Layer).Count() = 0 Then Continue For
                ' Sind wir schon abgebrochen?
                If CancelImport Then Exit For
                '     Zielebene und Layer_Key bestimmen
                LayerKey = ""
                ' MaxGeom is reset for each layer because it drives that layer's default colour.
                MaxGeom = 0
                '
                If _Layer_Zielschluessel.ContainsKey(Layer) Then
                    LayerKey = _Layer_Zielschluessel(Layer)
                ElseIf _Layer_GUID_Ort(Layer).Count > 1 Then
                    If _Layer_Caption.ContainsKey(Layer) Then
                        LayerKey = MapViewer.GetUniqueLayerKey(_Layer_Caption(Layer), False)
                    Else
                        LayerKey = MapViewer.GetUniqueLayerKey("Orte und Gebiete", False)
                    End If
                End If
                If LayerKey <> "" Then
                    If Not EbeneVorhanden(LayerKey) Then
                        LayerAdded.Add(LayerKey)
                    End If
                End If
                ' Mit InAnfrage arbeiten
                For i = 0 To _Layer_GUID_Ort(Layer).Count - 1
                    If IsShowProgress = True Then
                        RaiseEvent ProgressStep()
                        If CancelImport Then Exit For
                    End If
                    If cIDs.Length > 0 Then cIDs.Append(",")
                    cIDs.Append(FormatGUID(_Layer_GUID_Ort(Layer)(i), _App.Database.OLEDBConnection, ",", True))
                    '' Bei Überlauf oder wenn letztes Element hinzufügen
                    If cIDs.Length > MaxLength OrElse i = _Layer_GUID_Ort(Layer).Count - 1 Then
                        Orte.DatasetTyp = clsOrte.eDatasetTyp.tblOrte
                        Orte.WhereClause = "GUID_Ort IN (" & cIDs.ToString & ")"
                        Orte.IncludeGliederung = True
                        cIDs.Clear()
                        Dataset = Orte.Dataset
                        For Each dr As DataRow In Dataset.Tables(0).Rows
                            ' Values are reset for each row so nothing carries over from the
                            ' previous place.
                            dLongitude = 0
                            dLatitude = 0
                            eID_Rasterfeldtyp = 0
                            Geometry = Nothing
                            '
                            OrtGeometryWKB = ""
                            '
                            If IsNumber(dr("xWGS84")) Then
                                dLongitude = CDbl_DE(NZ(dr("xWGS84"), 0))
                            End If
                            If IsNumber(dr("yWGS84")) Then
                                dLatitude = CDbl_DE(NZ(dr("yWGS84"), 0))
                            End If
                            eID_Rasterfeldtyp = NZ(dr("Geometrietyp"), 0)
                            GUID_Daten = NZ(dr("GUID_Ort"), "").ToString
                            ' Despite its name, this variable holds the place's designation; it
                            ' becomes the label and, for a single place, the basis of the layer
                            ' key.
                            OrtGeometryWKB = NZ(dr("Ortsbezeichnung"), "")
                            ' Geometrie bestimmen
                            If eID_Rasterfeldtyp = 1 Then
                                Geometry = _App.NetObjects.CreatePoint(dLongitude, dLatitude)
                            Else
                                If NZ(dr("WKB"), "").ToString.Trim <> "" Then
                                    Geometry = BaseClasses.clsFunctions.BinaryToGeometry(dr("WKB"))
                                Else
                                    If dLongitude <> 0 Or dLatitude <> 0 Then
                                        Geometry = _App.NetObjects.CreatePoint(dLongitude, dLatitude)
                                    End If
                                End If
                            End If
                            ' Rows without geometry are skipped and do not count toward MaxGeom.
                            If Geometry Is Nothing Then
                                Continue For
                            End If
                            If eID_Rasterfeldtyp > MaxGeom Then
                                MaxGeom = eID_Rasterfeldtyp
                            End If
                            If _Layer_GUID_Ort(Layer).Count = 1 AndAlso
                                Not _Layer_Zielschluessel.ContainsKey(Layer) Then
                                ' The unique key for a single place is computed while its row is
                                ' processed, because its designation is only known from the
                                ' dataset.
                                LayerKey = MapViewer.GetUniqueLayerKey(OrtGeometryWKB, False)
                                If Not EbeneVorhanden(LayerKey) Then
                                    LayerAdded.Add(LayerKey)
                                End If
                            End If
                            Add_Ort(LayerKey, GUID_Daten, CInt(NZ(dr("ID_Ort"), 0)), Geometry, OrtGeometryWKB, False)
                        Next
                        Dataset.Dispose()
                    End If
                Next
                If CancelImport Then Exit For
                '    Ebene bekannt geben
                If LayerKey.Trim = "" Then Continue For
                If Not EbeneVorhanden(LayerKey) Then Continue For
                Dim MapOverlay As clsMapOverlay = MapViewer.Overlay(LayerKey)
                '
                If _Layer_Farbe.ContainsKey(Layer) Then
                    MapOverlay.LineColor = _Layer_Farbe(Layer).Item1
                    MapOverlay.FillColor = _Layer_Farbe(Layer).Item1
                    MapOverlay.IconFundpunkt = _Layer_Farbe(Layer).Item2
                Else
                    If MaxGeom <= 3 Then
                        MapOverlay.LineColor = Color.Blue
                        MapOverlay.FillColor = Color.Blue
                    Else
                        MapOverlay.LineColor = Color.Red
                        MapOverlay.FillColor = Color.Red
                    End If
                    MapOverlay.IconFundpunkt = GetRandomIconColor()
                End If
                MapOverlay.IconSize = eFundpunkteSize.Size_16
                MapOverlay.Transparenz = 75
                MapOverlay.LineWidth = 2
                ' Several queue entries can share one target key, so the key is added only once.
                If Not AddedLayers.Contains(LayerKey) Then
                    AddedLayers.Add(LayerKey)
                End If
                Quelle_Merken(LayerKey, eKartenQuelle.Orte, "", "", Nothing)
                '     Nur Ebenen nehmen, bei denen GUIDs zugeordnet wurden
            Next
            If CancelImport Then Exit Sub
            ' GeographicItem
            If IsShowProgress = True Then
                Count = 0
                For Each sLayerKey In _Layer_ID_GeographicItem.Keys
                    If _Layer_ID_GeographicItem(sLayerKey).Count() = 0 Then Continue For
                    Count += _Layer_ID_GeographicItem(sLayerKey).Count
                Next
                If Count > 0 Then
                    RaiseEvent StartProgress(0, Count, "Lade geographische Elemente... Bitte warten...", True)
                End If
            End If
            For Each Layer In _Layer_ID_GeographicItem.Keys
                If _Layer_ID_GeographicItem(Layer).Count() = 0 Then Continue For
                If CancelImport Then Exit For
                '' Mit InAnfrage arbeiten
                '
                LayerKey = ""
                '     Zielebene und Layer_Key bestimmen
                If _Layer_Zielschluessel.ContainsKey(Layer) Then LayerKey = _Layer_Zielschluessel(Layer)
                If LayerKey <> "" Then
                    If Not EbeneVorhanden(LayerKey) Then
                        LayerAdded.Add(LayerKey)
                    End If
                End If
                For i = 0 To _Layer_ID_GeographicItem(Layer).Count - 1
                    If IsShowProgress = True Then
                        RaiseEvent ProgressStep()
                        If CancelImport Then Exit For
                    End If
                    If cIDs.Length > 0 Then cIDs.Append(",")
                    ' Geographic-item IDs are integers and are appended as plain numbers, without
                    ' GUID formatting.
                    cIDs.Append(_Layer_ID_GeographicItem(Layer)(i).ToString)
                    '' Bei Überlauf oder wenn letztes Element hinzufügen
                    If cIDs.Length > MaxLength OrElse i = _Layer_ID_GeographicItem(Layer).Count - 1 Then
                        ' The join through tblUserRefList supplies the item group's name as
                        ' Gruppe, next to each item's WKT and designation.
                        Dataset = Application.Database.GetDataset("SELECT tblUserRefList.ItemValue AS Gruppe, WKT AS WKT, GeographicItem AS Bezeichnung FROM tblGeographicItems INNER JOIN tblUserRefList ON tblGeographicItems.ID_GeographicItemGroup=tblUserRefList.ID_URef WHERE ID_GeographicItem IN (" & cIDs.ToString & ")")
                        For Each dr As DataRow In Dataset.Tables(0).Rows
                            Geometry = Nothing
                            ' Geometrie bestimmen
                            Geometry = _App.NetObjects.GISFunctions.WKTToGeometry(NZ(dr("WKT"), ""))
                            If Geometry Is Nothing Then Continue For
                            ' With a single ID the layer is named after that item's designation,
                            ' otherwise after "Geographische Elemente"; once set, the key is
                            ' reused for the remaining batches of this queue entry.
                            If LayerKey.Trim = "" Then
                                If _Layer_ID_GeographicItem(Layer).Count = 1 Then
                                    LayerKey = MapViewer.GetUniqueLayerKey(NZ(dr("Bezeichnung"), ""), False)
                                Else
                                    LayerKey = MapViewer.GetUniqueLayerKey("Geographische Elemente", False)
                                End If
                                If Not EbeneVorhanden(LayerKey) Then
                                    LayerAdded.Add(LayerKey)
                                End If
                            End If
                            ' Geometries are added with SRID 4326 (WGS 84), together with the
                            ' whole data row and its designation.
                            Add_Geometry(LayerKey, Geometry, 4326, CType(dr, DataRow), NZ(dr("Bezeichnung"), ""))
                        Next
                        If Dataset.Tables(0).Columns.Contains("WKT") Then
                            Dataset.Tables(0).Columns.Remove("WKT")
                        End If
                        cIDs.Clear()
                    End If
                Next
                If CancelImport Then Exit For
                '    Ebene bekannt geben
                If LayerKey.Trim = "" Then Continue For
                If Not EbeneVorhanden(LayerKey) Then Continue For
                Dim MapOverlay As clsMapOverlay = MapViewer.Overlay(LayerKey)
                ' Fill colour follows the randomly chosen line colour, so outline and area match.
                MapOverlay.LineColor = GetRandomLineColor()
                MapOverlay.FillColor = MapOverlay.LineColor
                MapOverlay.Transparenz = 75
                MapOverlay.LineWidth = 2
                If Not AddedLayers.Contains(LayerKey) Then
                    AddedLayers.Add(LayerKey)
                End If
                ' The source record stores the IDs as invariant-culture strings, for example 12
                ' and 345 become "12" and "345".
                Quelle_Merken(LayerKey, eKartenQuelle.GeographischeElemente, "", "", _Layer_ID_GeographicItem(Layer).ConvertAll(Function(n As Integer) n.ToString(System.Globalization.CultureInfo.InvariantCulture)))
                '     Nur Ebenen nehmen, bei denen GUIDs zugeordnet wurden
            Next
        Finally
            ' On cancel, every layer created in this pass is removed, using the trimmed lower-case
            ' key; otherwise hit testing is enabled on every layer that received data.
            If CancelImport Then
                For Each sLayerKey In LayerAdded
                    If EbeneVorhanden(sLayerKey) Then
                        MapViewer.RemoveOverlay(sLayerKey.Trim.ToLower)
                    End If
                Next
            Else
                For Each sLayerKey In AddedLayers
                    If EbeneVorhanden(sLayerKey) Then
                        MapViewer.Overlay(sLayerKey).IsHitTestEnabled = True
                    End If
                Next
            End If
            ' All GUID queues, captions, target keys and colours are emptied regardless of the
            ' outcome, so a cancelled or failed pass is not replayed on the next refresh.
            _Layer_GUID_Daten.Clear()
            _Layer_GUID_Daten_Menge.Clear()
            _Layer_GUID_Ort.Clear()
            _Layer_Caption.Clear()
            _Layer_ID_GeographicItem.Clear()
            _Layer_Zielschluessel.Clear()
            _Layer_Farbe.Clear()
            MapViewer.EndUpdate(False)
        End Try
    End Sub
    '
    Public Sub ClearOverlays()
        ' Pending queues, recorded sources, captions and both identify keys are reset before the
        ' map's overlays are removed.
        Warteschlangen_Leeren()
        _Layer_Quelle.Clear()
        _Layer_Caption.Clear()
        _IdentifyLayerKey = ""
        MapViewer.IdentifyWMSKey = ""
        MapViewer.ClearOverlays()
    End Sub
    '
    Private Sub Warteschlangen_Leeren()
        ' Empties every pending queue, including the shape, GeoPackage and XML queues and the
        ' pre-read caches; overlays already on the map are left untouched.
        _Layer_GUID_Daten.Clear()
        _Layer_Caption.Clear()
        _Layer_GUID_Daten_Menge.Clear()
        _Layer_GUID_Ort.Clear()
        _Layer_ID_GeographicItem.Clear()
        _Layer_Zielschluessel.Clear()
        _Layer_Farbe.Clear()
        _Layer_Shape_Files.Clear()
        _Layer_GeoPackages.Clear()
        _Layer_XMLGeometrien.Clear()
        _Datei_Zielschluessel.Clear()
        _XML_Vorgelesen.Clear()
        Vorgelesen_Leeren()
    End Sub
    '
    Public Sub ClearOverlay(LayerKey As String)
        ' Data layers have their own removal path; for other layers the identify panel is closed
        ' and the queue entries and source record are dropped before the overlay is removed.
        If IstDatenlayer(LayerKey) Then
            Datenlayer_Entfernen(LayerKey)
        Else
            CloseIdentify()
            ' The key is normalized to trimmed lower case, the same form the cancel path passes to
            ' RemoveOverlay.
            Dim sKey As String = LayerKey.Trim.ToLower
            _Layer_GUID_Daten.Remove(sKey)
            _Layer_GUID_Daten_Menge.Remove(sKey)
            _Layer_Quelle.Remove(sKey)
            If String.Equals(_IdentifyLayerKey.Trim, sKey, StringComparison.OrdinalIgnoreCase) Then
                _IdentifyLayerKey = ""
            End If
            MapViewer.RemoveOverlay(sKey)
        End If
    End Sub
    '
    Public Function RefreshMap(ZoomToAll As Boolean, IsShowProgress As Boolean, DoReloadTiles As Boolean) As Boolean
        ' A refresh that is already running, which DoEvents can make possible, returns False at
        ' once without touching the cursor or raising any events.
        If _RefreshLaeuft Then Return False
        _RefreshLaeuft = True
        Try
            ' Cleared so that a cancel from an earlier run does not abort this one.
            CancelImport = False
            MyBase.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor show before the loaders run; pending UI events can also run
            ' here, which is why the flag is set beforehand.
            Windows.Forms.Application.DoEvents()
            ' Loaders run in a fixed order: GUID queues first, then shape files, GeoPackages and
            ' XML geometries.
            Add_GUID_Objects(IsShowProgress)
            Add_Shape_Objects(IsShowProgress)
            Add_GeoPackage_Objects(IsShowProgress)
            Add_XMLGeometrie_Objects(IsShowProgress)
            ' After a cancel, the queues not yet processed are emptied as well, so nothing remains
            ' for the next refresh.
            If CancelImport Then Warteschlangen_Leeren()
            MapViewer.RefreshMap(False, DoReloadTiles)
            If ZoomToAll Then
                MapViewer.ZoomToGeometries()
            End If
            Return True
        Catch ex As Exception
            ' On any exception, all queues are emptied, the error is logged and shown, and the
            ' function returns False.
            Warteschlangen_Leeren()
            _App.AddErrorLog(ex.ToString, cRegistryName, "MapView", "RefreshMap", 0, 0, "", False)
            clsTaskDialog.ZeigeMeldung(Me, "Karte nicht vollständig aktualisiert", "Die Karte konnte nicht vollständig aktualisiert werden." & Environment.NewLine & Environment.NewLine & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            ' Cursor reset, flag release, CloseProgress and MapRefreshed happen on both success
            ' and failure.
            MyBase.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Windows.Forms.Application.DoEvents()
            _RefreshLaeuft = False
            RaiseEvent CloseProgress()
            RaiseEvent MapRefreshed()
        End Try
    End Function
#End Region

#Region "Infofenster"
    ''' <summary>
    ''' Closing an info panel clears its marker or selection on the map and hides the panel area.
    ''' </summary>
    Private Sub Punkt_Info_CloseForm() Handles Punkt_Info.CloseForm
        MapViewer.ClearPointIcon()
        SetPanel1Visible(SplitContainerInfos, False)
    End Sub

    Private Sub Daten_Info_CloseForm() Handles Daten_Info.CloseForm
        MapViewer.ClearSelection()
        SetPanel1Visible(SplitContainerInfos, False)
    End Sub

    Private Sub Ort_Info_CloseForm() Handles Ort_Info.CloseForm
        MapViewer.ClearSelection()
        SetPanel1Visible(SplitContainerInfos, False)
    End Sub

    ''' <summary>
    ''' Clears both selection and point marker and hides the shape panel, so any kind of identify
    ''' display is closed.
    ''' </summary>
    Private Sub CloseIdentify()
        MapViewer.ClearSelection()
        MapViewer.ClearPointIcon()
        Shape_Info.Visible = False
        SetPanel1Visible(SplitContainerInfos, False)
    End Sub

    Private Sub Shape_Info_CloseForm() Handles Shape_Info.CloseForm
        CloseIdentify()
    End Sub

    ''' <summary>
    ''' Forwarded unchanged, so the host handles showing the observation.
    ''' </summary>
    Private Sub Daten_Info_ShowBeobachtung(GUID_Daten As String) Handles Daten_Info.ShowBeobachtung
        RaiseEvent ShowBeobachtung(GUID_Daten)
    End Sub

#End Region

#Region "ContextMenu"

    Private Sub MapViewer_MouseClicked(Button As MouseButtons, ByRef Cancel As Boolean) Handles MapViewer.MouseClicked
        ' Only right clicks open the menu; in measuring mode the click is left to the map.
        If Button <> MouseButtons.Right Then Exit Sub
        ' In measuring mode the right click is left to the map, and Cancel stays unset.
        Select Case MapViewer.MapFunction
            Case MapViewer.eMapFunction.Messure
                Exit Sub
        End Select
        If _ContextMenu IsNot Nothing Then
            ContextMenu_Vorbereiten()
            _ContextMenu.ShowPopup(MapViewer, MapViewer.PointToClient(MousePosition))
        End If
        ' Cancel is set even when no context menu exists, so the map does not process the right
        ' click further.
        Cancel = True
    End Sub

    Private Sub ContextMenu_Vorbereiten()
        ' Coordinate copying and geodata/WKT import appear only when AppType is above 200; the
        ' separators follow the same condition.
        _Menue.Eintrag(cMenu_Copy_Coords).Visible = _App.Version.AppType > 200
        _Menue.TrennerZeigen(cMenu_Copy_Coords_Seperator, _App.Version.AppType > 200)
        _Menue.Eintrag(cMenu_Add_Geodaten).Visible = _App.Version.AppType > 200
        _Menue.Eintrag(cMenu_Add_WKT).Visible = _App.Version.AppType > 200
        _Menue.TrennerZeigen(cMenu_Add_Geodaten_Seperator, _App.Version.AppType > 200)
        ' Showing an observation needs the last picked object to be a GUID object.
        _Menue.Eintrag(cMenu_Show_Beobachtung).Enabled = LetztesObjektIstGUID()
        _Menue.Eintrag(cMenu_Show_InMap).Enabled = LetztesObjektIstGUID()
        _Menue.Eintrag(cMenu_ShowTileUrl).Enabled = MapViewer.MapProvider IsNot Nothing
        _Menue.Eintrag(cMenu_ReloadMap).Enabled = MapViewer.MapProvider IsNot Nothing
        ' Reloading a single tile needs a map provider that does not deliver a full image.
        _Menue.Eintrag(cMenu_ReloadTile).Enabled = MapViewer.MapProvider IsNot Nothing AndAlso MapViewer.MapProvider.LiefertVollbild = False
        ' Tile download appears only in development builds.
        _Menue.Eintrag(cMenu_DownloadTiles).Visible = Application.Version.Entwicklung
        _Menue.TrennerZeigen(cMenu_DownloadTiles_Seperator, Application.Version.Entwicklung)
    End Sub

#End Region

#Region "Orte und Gebiete"

    ' Bearbeiten eines Ortes aus dem infofenster
    Private Sub Ort_Info_EditOrt(GUID_Ort As String) Handles Ort_Info.EditOrt
        ' Editing is forwarded to the host through EditOrt with the place's GUID.
        RaiseEvent EditOrt(GUID_Ort)
    End Sub

#End Region

End Class
