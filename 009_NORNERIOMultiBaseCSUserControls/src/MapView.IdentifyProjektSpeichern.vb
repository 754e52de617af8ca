' Handles file drops onto the map, identify results and map clicks, and saving map projects. Drop
' wiring is applied recursively to every child control, and drops are queued through BeginInvoke
' before the files are added as overlays. Identify hits are sorted by the source recorded in
' _Layer_Quelle, or by a database lookup, and shown in one info panel. Projekt_Speichern collects
' the view and the overlays in position order into a clsKartenprojekt and writes it as indented
' JSON. The saved file records which source each overlay came from.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class MapView
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Member"
#End Region

#Region "Properties"

#End Region

#Region "Dragdrop Ziel"
    ''' <summary>
    ''' Wires Ziel and its whole subtree as drop targets. Handlers are removed before being added,
    ''' so a control that is set up twice still gets only one call per event.
    ''' </summary>
    Private Sub DropZiel_Einrichten(Ziel As Control)

        If Ziel Is Nothing Then Return

        ' If setting AllowDrop throws, this control and all of its children are left without drop
        ' handlers.
        Try
            Ziel.AllowDrop = True
        Catch
            Return
        End Try

        RemoveHandler Ziel.DragEnter, AddressOf Geodaten_DragEnter
        RemoveHandler Ziel.DragDrop, AddressOf Geodaten_DragDrop
        RemoveHandler Ziel.ControlAdded, AddressOf DropZiel_Hinzugekommen

        AddHandler Ziel.DragEnter, AddressOf Geodaten_DragEnter
        AddHandler Ziel.DragDrop, AddressOf Geodaten_DragDrop
        ' Hooking ControlAdded means controls inserted later also become drop targets through
        ' DropZiel_Hinzugekommen.
        AddHandler Ziel.ControlAdded, AddressOf DropZiel_Hinzugekommen

        For Each child As Control In Ziel.Controls
            DropZiel_Einrichten(child)
        Next
    End Sub
    Private Sub DropZiel_Hinzugekommen(sender As Object, e As ControlEventArgs)

        DropZiel_Einrichten(e.Control)
    End Sub
    ''' <summary>
    ''' The effect starts as None and becomes Copy only if the app type is above 200, no refresh is
    ''' running and at least one dropped file passes IstGeodatei. Any exception leaves it at None.
    ''' </summary>
    Private Sub Geodaten_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        e.Effect = DragDropEffects.None

        Try
            If _App Is Nothing OrElse _App.Version.AppType <= 200 Then Return
            If _RefreshLaeuft Then Return
            If e.Data.GetDataPresent(DataFormats.FileDrop) = False Then Return

            Dim fileNames As String() = TryCast(e.Data.GetData(DataFormats.FileDrop), String())
            If fileNames Is Nothing Then Return

            For Each fileName As String In fileNames
                If IstGeodatei(fileName) Then
                    e.Effect = DragDropEffects.Copy
                    Exit For
                End If
            Next

        Catch
            e.Effect = DragDropEffects.None
        End Try

    End Sub
    ''' <summary>
    ''' Repeats the app-type check but not the refresh check. An empty or missing file list ends the
    ''' drop silently.
    ''' </summary>
    Private Sub Geodaten_DragDrop(sender As Object, e As DragEventArgs)

        If _App Is Nothing OrElse _App.Version.AppType <= 200 Then Return

        Dim Dateien = TryCast(e.Data.GetData(DataFormats.FileDrop), String())
        If Dateien Is Nothing OrElse Dateien.Length = 0 Then Return

        ' The array is wrapped in an Object() so BeginInvoke passes it as one argument instead of
        ' spreading the strings into separate parameters. Deferring the work lets the drop event
        ' return before the files are loaded.
        BeginInvoke(New Action(Of String())(AddressOf Geodaten_Ablegen), New Object() {Dateien})

    End Sub
    ''' <summary>
    ''' Files are filtered again here because a drop may mix geodata with other files. Unsupported
    ''' files are skipped without a message.
    ''' </summary>
    Private Sub Geodaten_Ablegen(Dateien As String())

        Dim OverlayAdded As Boolean = False

        For Each Datei In Dateien
            If Not IstGeodatei(Datei) Then Continue For

            If Add_Geodatei(Datei) = True Then
                OverlayAdded = True
            End If
        Next

        ' The map is refreshed once, after all files, and only if at least one Add_Geodatei call
        ' returned True.
        If OverlayAdded = True Then RefreshMap(True, True, False)
    End Sub
#End Region

#Region "Identify, click Map"

    ''' <summary>
    ''' Builds a comma-separated list of distinct layer names for the items. The name comes from the
    ''' overlay if one exists, then from the caption of a GetFeatureInfoItem, then from the
    ''' LayerProperties caption, and finally from the bare key. For example, keys "a", "a" and a WMS
    ''' item captioned "Boden" give "NameOfA, Boden". Empty names are dropped.
    ''' </summary>
    Private Function IdentifyQuelle(Items As List(Of GIS.MapViewer.udtIdentifyItem)) As String

        Dim Result As New List(Of String)

        For Each Item In Items
            Dim LayerKey As String = If(Item.LayerKey, "").Trim
            Dim LayerName As String = ""

            Dim Layer = MapViewer.OverlayMap(LayerKey)
            If Layer IsNot Nothing Then
                LayerName = DatenlayerBezeichnung(Layer)
            ElseIf Item.Type = "GetFeatureInfoItem" Then
                LayerName = If(Item.Caption, "")
            ElseIf Not LayerKey = "" Then
                LayerName = If(LayerProperties(LayerKey).Caption, "")
                If LayerName.Trim = "" Then LayerName = LayerKey
            End If

            LayerName = LayerName.Trim

            If Not LayerName = "" Then
                If Not Result.Contains(LayerName) Then
                    Result.Add(LayerName)
                End If
            End If
        Next

        Return String.Join(", ", Result)
    End Function
    ''' <summary>
    ''' Only items whose trimmed, lowercased key equals IdentifyLayerKey, plus GetFeatureInfoItem
    ''' entries, are kept. Items on any other layer are ignored.
    ''' </summary>
    Private Sub MapViewer_ItemsIdentify(Items As List(Of GIS.MapViewer.udtIdentifyItem)) Handles MapViewer.ItemsIdentify

        Dim WMSitems As New List(Of GIS.MapViewer.udtIdentifyItem)
        Dim Beobachtungen As New List(Of GIS.MapViewer.udtIdentifyItem)
        Dim Orte As New List(Of GIS.MapViewer.udtIdentifyItem)

        If Items.Count = 0 Then
            CloseIdentify()
        Else

            Dim layerKey As String = IdentifyLayerKey.Trim.ToLower
            Dim Quelle As clsKartenQuelle = Nothing
            Dim HasQuelle As Boolean = _Layer_Quelle.TryGetValue(layerKey, Quelle)

            For Each Item In Items
                Dim itmLK As String = Item.LayerKey.Trim.ToLower
                If itmLK = layerKey Then
                    ' Items without a GUID always go to the WMS list.
                    If Not GUID_Empty(Item.GUID) Then
                        If HasQuelle AndAlso Quelle.Art = eKartenQuelle.Orte Then
                            Orte.Add(Item)
                        ElseIf HasQuelle AndAlso Quelle.Art = eKartenQuelle.Beobachtungen Then
                            Beobachtungen.Add(Item)
                        ElseIf Not HasQuelle Then
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", "GUID_Ort=" & FormatGUID(Item.GUID, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                Orte.Add(Item)
                            ElseIf _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Daten=" & FormatGUID(Item.GUID, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                Beobachtungen.Add(Item)
                            Else
                                ' An item whose source is known but is neither Orte nor
                                ' Beobachtungen also lands in the WMS list.
                                WMSitems.Add(Item)
                            End If
                        Else
                            WMSitems.Add(Item)
                        End If
                    Else
                        WMSitems.Add(Item)
                    End If
                ElseIf Item.Type = "GetFeatureInfoItem" Then
                    WMSitems.Add(Item)
                End If

            Next

            MapViewer.ClearPointIcon()

            ' Only one panel is shown, with priority Orte, then Beobachtungen, then WMS items.
            ' Items in the lower-priority lists are not displayed when a higher list is non-empty.
            If Orte.Count > 0 Then
                Daten_Info.Visible = False
                Shape_Info.Visible = False
                Punkt_Info.Visible = False

                With Ort_Info
                    .Items = Orte
                    .Visible = True
                    .RefreshGrid()
                End With
                SetPanel1Visible(SplitContainerInfos, True)
            ElseIf Beobachtungen.Count > 0 Then
                Ort_Info.Visible = False
                Shape_Info.Visible = False
                Punkt_Info.Visible = False

                With Daten_Info
                    .Items = Beobachtungen
                    .Visible = True
                    .RefreshGrid()
                End With
                SetPanel1Visible(SplitContainerInfos, True)
            ElseIf WMSitems.Count > 0 Then
                Ort_Info.Visible = False
                Daten_Info.Visible = False
                Punkt_Info.Visible = False

                With Shape_Info
                    .Items = WMSitems
                    .Quelle = IdentifyQuelle(WMSitems)
                    .Visible = True
                    .RefreshGrid()
                End With
                SetPanel1Visible(SplitContainerInfos, True)
            Else
                CloseIdentify()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Shared by all three info grids. Clearing first keeps exactly one highlighted item.
    ''' CallByName binds late, so the runtime type of oItem selects the AddSelection overload.
    ''' </summary>
    Private Sub Shape_Info_ShowItem(oItem As Object) _
    Handles Daten_Info.ShowItem, Ort_Info.ShowItem, Shape_Info.ShowItem

        MapViewer.ClearSelection()
        If oItem IsNot Nothing Then CallByName(MapViewer, "AddSelection", CallType.Method, oItem)

        MapViewer.RefreshMap(False, False)
    End Sub
    Private Sub MapViewer_MapClicked(PointWGS84 As WebTile.Geometrie.PunktLatLng) Handles MapViewer.MapClicked

        Dim Coords As New Dictionary(Of Integer, NetTopologySuite.Geometries.Coordinate)
        Dim ItemGeoItems_administrativ As New Dictionary(Of String, String)
        Dim ItemGeoItems_Naturraum As New Dictionary(Of String, String)
        Dim ItemGeoItems_Other As New Dictionary(Of String, String)
        Dim ItemShapeInfo As String = ""

        Daten_Info.Visible = False
        Shape_Info.Visible = False
        Ort_Info.Visible = False

        ' The panels are already hidden, so a click reported at (0,0) just closes the info view.
        If PointWGS84.Lat = 0 AndAlso PointWGS84.Lng = 0 Then Exit Sub

        ' Projects the click into every known EPSG system except value 0 and systems reported as
        ' having decimals. The resulting coordinates are keyed by the enum's integer value, and
        ' systems whose projection fails are left out.
        Dim Projekte = System.Enum.GetValues(GetType(GIS.clsCoordinateSystems.eKnownEPSGSystems))
        For Each Projekt As GIS.clsCoordinateSystems.eKnownEPSGSystems In Projekte
            If Projekt = 0 Then Continue For

            If Application.NetObjects.CoordSystems.HasDecimals(Projekt) Then Continue For

            ' lng and lat are reset from the clicked point on every pass, so one system's result
            ' never feeds the next projection.
            Dim lng As Double = PointWGS84.Lng
            Dim lat As Double = PointWGS84.Lat
            If Application.NetObjects.Projection.ProjectPoint(lng, lat, 4326, Projekt) Then
                Coords.Add(Projekt, New NetTopologySuite.Geometries.Coordinate(lng, lat))
            End If
        Next

        If Application.Optionen.ViewControlSettings.IsShapeInformationen Then
            If Application.ShapeInfo.CanGetShapeInfo Then
                ItemShapeInfo = _App.ShapeInfo.GetShapeInfo(PointWGS84.Lng, PointWGS84.Lat, True)
            End If
        End If

        ' Rows are split by ID_Group into 1661, 1660 and everything else. Within each dictionary,
        ' the first row for a given Typ wins and later duplicates are skipped. A null Typ becomes
        ' the key "".
        Using tbl As DataTable = _App.GetGeographicItemsTable(PointWGS84.Lng, PointWGS84.Lat)
            For Each row As DataRow In tbl.Rows
                Select Case CInt(NZ(row("ID_Group"), 0))
                    Case 1661
                        If Not ItemGeoItems_administrativ.ContainsKey(CStr(NZ(row("Typ"), ""))) Then
                            ItemGeoItems_administrativ.Add(CStr(NZ(row("Typ"), "")), CStr(NZ(row("Wert"), "")))
                        End If
                    Case 1660
                        If Not ItemGeoItems_Naturraum.ContainsKey(CStr(NZ(row("Typ"), ""))) Then
                            ItemGeoItems_Naturraum.Add(CStr(NZ(row("Typ"), "")), CStr(NZ(row("Wert"), "")))
                        End If
                    Case Else
                        If Not ItemGeoItems_Other.ContainsKey(CStr(NZ(row("Typ"), ""))) Then
                            ItemGeoItems_Other.Add(CStr(NZ(row("Typ"), "")), CStr(NZ(row("Wert"), "")))
                        End If
                End Select
            Next
        End Using

        With Punkt_Info
            .Item_Coords = Coords
            .Item_CoordWGS84 = New NetTopologySuite.Geometries.Coordinate(PointWGS84.Lng, PointWGS84.Lat)
            .Item_ShapeInfo = ItemShapeInfo
            .Item_GeoItems_Administrativ = ItemGeoItems_administrativ
            .Item_GeoItems_Naturraum = ItemGeoItems_Naturraum
            .Item_GeoItems_Other = ItemGeoItems_Other
            .Visible = True
            .RefreshItemData()
        End With

        SetPanel1Visible(SplitContainerInfos, True)

        ' The pin marks the clicked point. It is cleared by ClearPointIcon on the next identify.
        MapViewer.AddPointIcon(PointWGS84.Lng, PointWGS84.Lat, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Pin_Ortsangabe))

    End Sub

    ''' <summary>
    ''' Forwards the event from Ort_Info unchanged to users of MapView.
    ''' </summary>
    Private Sub Ort_Info_ShowFFHData(ID_Art As Integer, ID_LRT As Integer, GUID_Ort As String, Jahr As Integer) Handles Ort_Info.ShowFFHData
        RaiseEvent ShowFFHData(ID_Art, ID_LRT, GUID_Ort, Jahr)
    End Sub

#End Region

#Region "Zwischengespeicherte Dialoge"
    ''' <summary>
    ''' The cached layer-properties dialog lives as long as this control. The null-conditional call
    ''' makes this a no-op when the dialog was never created.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        _frmLayerPropertys?.Dispose()
    End Sub
#End Region

#Region "Layer-Quelle merken"
    ''' <summary>
    ''' Records where a layer's data came from, so identify and project saving can use it later.
    ''' Keys are stored trimmed and lowercased, and a later call for the same key replaces the
    ''' entry. A blank key is ignored.
    ''' </summary>
    Private Sub Quelle_Merken(LayerKey As String, Art As eKartenQuelle, Optional Datei As String = "", Optional FeatureSet As String = "", Optional IDs As List(Of String) = Nothing)

        If LayerKey Is Nothing OrElse LayerKey.Trim = "" Then Exit Sub

        Dim oQuelle As New clsKartenQuelle
        oQuelle.Art = Art
        oQuelle.Datei = Datei
        oQuelle.FeatureSet = FeatureSet
        ' The IDs are copied into the source's own list, so later changes to the caller's list do
        ' not affect it.
        If IDs IsNot Nothing Then oQuelle.IDs.AddRange(IDs)

        _Layer_Quelle(LayerKey.Trim.ToLower) = oQuelle

    End Sub
#End Region

#Region "Projekte"
    ''' <summary>
    ''' With no path given, a save dialog asks for one. Cancelling returns False and writes nothing.
    ''' </summary>
    Public Function Projekt_Speichern(Optional Datei As String = "") As Boolean

        If Datei.Trim = "" Then
            Using dlg As New SaveFileDialog
                dlg.Filter = cProjektFilter
                dlg.DefaultExt = "mbmap"
                dlg.AddExtension = True
                dlg.OverwritePrompt = True
                dlg.Title = "Kartenprojekt speichern"

                Projekt_DialogVorbelegen(dlg)

                If Not dlg.ShowDialog(Me) = DialogResult.OK Then Return False
                Datei = dlg.FileName
            End Using
        End If

        Try
            Dim Projekt As clsKartenprojekt = Projekt_Erfassen(Datei)
            Dim JSON As String = System.Text.Json.JsonSerializer.Serialize(Projekt, NORNERIO.Standard.Components.clsJsonSchreibweise.Eingerueckt)

            ' The file is written as UTF-8 without a byte-order mark. The path is remembered in
            ' the registry only after the write succeeds.
            System.IO.File.WriteAllText(Datei, JSON, New System.Text.UTF8Encoding(False))

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastKartenProjekt", Datei)

            Return True
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cRegistryName, "MapView", "Projekt_Speichern", 0, 0, "", False)
            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Me, "Kartenprojekt nicht gespeichert", "Das Kartenprojekt konnte nicht gespeichert werden." & Environment.NewLine & Environment.NewLine & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Captures the view (center, zoom, background, grid flags and the keys of visible overlays)
    ''' and then one Ebene per overlay.
    ''' </summary>
    Private Function Projekt_Erfassen(Projektdatei As String) As clsKartenprojekt
        Dim Result As New clsKartenprojekt

        Dim Mitte As NetTopologySuite.Geometries.Coordinate = MapViewer.Mittelpunkt

        Result.Format = 1
        Result.Programm = $"{_App.Version.AppTitle} {NORNERIO.Standard.BaseClasses.clsProduktVersion.Aktuell.ToString()}"
        Result.Gespeichert = Date.Now

        With Result.Ansicht
            .X = Mitte.X
            .Y = Mitte.Y
            .Zoom = MapViewer.Zoom
            .Hintergrund = MapViewer.HintergrundKennung
            .Raster = MapViewer.IsShowRaster
            .Kachelgrenzen = MapViewer.IsShowKachelgrenzen

            For Each Layer In MapViewer.OverlayMapKeys
                If MapViewer.IsOverlayVisible(Layer) Then
                    .Datenlayer.Add(Layer)
                End If
            Next

        End With

        ' The SortedList puts the layers in ascending position order. Overlays without a position
        ' (negative) are skipped, and for a duplicate position only the first overlay is kept. For
        ' example, positions 2, 0, 2 and -1 give layers for 0 and 2.
        Dim OLs As New SortedList(Of Integer, GIS.clsMapOverlay)

        For Each OL In MapViewer.Overlays
            Dim Pos = MapViewer.OverlayPosition(OL.LayerKey)
            If Pos < 0 Then Continue For
            If OLs.ContainsKey(Pos) Then Continue For

            OLs.Add(Pos, OL)
        Next

        For Each oOverlay In OLs.Values
            Result.Ebenen.Add(Projekt_EbeneErfassen(oOverlay, Projektdatei))
        Next

        Return Result
    End Function
    ''' <summary>
    ''' Layers with no recorded source are treated as Geometrien and saved with their drawn objects.
    ''' </summary>
    Private Function Projekt_EbeneErfassen(oOverlay As GIS.clsMapOverlay, Projektdatei As String) As clsKartenprojektEbene
        Dim Result As New clsKartenprojektEbene

        Result.Schluessel = oOverlay.LayerKey

        Dim Quelle As clsKartenQuelle = Nothing
        Dim eQuelle As eKartenQuelle = eKartenQuelle.Geometrien
        If _Layer_Quelle.TryGetValue(oOverlay.LayerKey, Quelle) Then
            eQuelle = Quelle.Art
        End If

        Select Case eQuelle
            Case eKartenQuelle.Beobachtungen, eKartenQuelle.Orte
                Dim IDs = Projekt_Kennungen(oOverlay)
                ' When the overlay's tags are not all GUIDs, the layer falls back to Geometrien
                ' and its objects are stored instead of IDs.
                If IDs Is Nothing Then
                    eQuelle = eKartenQuelle.Geometrien
                Else
                    Result.IDs = IDs
                End If

            Case eKartenQuelle.GeographischeElemente
                Result.IDs = New List(Of String)(Quelle.IDs)

            ' File-based layers keep the absolute path, a path relative to the project file and
            ' the feature set, so the project can still find the data if it is moved.
            Case eKartenQuelle.Shape, eKartenQuelle.GeoPackage, eKartenQuelle.GPX, eKartenQuelle.KML
                Result.Datei = Quelle.Datei
                Result.DateiRelativ = Projekt_RelativerPfad(Quelle.Datei, Projektdatei)
                Result.FeatureSet = Quelle.FeatureSet

        End Select

        If eQuelle = eKartenQuelle.Geometrien Then
            Result.Objekte = Projekt_Objekte(oOverlay)
        End If

        ' The source is stored as the enum member's name, not as its number.
        Result.Quelle = eQuelle.ToString

        Result.Stil = Stil_Erfassen(oOverlay)

        Return Result
    End Function

    ''' <summary>
    ''' Collects the tags of all markers, polygons and polylines and returns the distinct normalized
    ''' GUIDs in first-seen order. An overlay without content yields an empty list rather than
    ''' Nothing.
    ''' </summary>
    Private Function Projekt_Kennungen(oOverlay As GIS.clsMapOverlay) As List(Of String)
        Dim Result As New List(Of String)

        Dim Dict As New HashSet(Of String)

        If oOverlay.Overlay Is Nothing Then Return Result

        Dim Kennungen As New List(Of Object)

        For Each p In oOverlay.Overlay.Markierungen
            Kennungen.Add(p.Tag)
        Next
        For Each p In oOverlay.Overlay.Vielecke
            Kennungen.Add(p.Tag)
        Next
        For Each p In oOverlay.Overlay.Linienzuege
            Kennungen.Add(p.Tag)
        Next

        For Each kennung In Kennungen
            Dim s As String = TryCast(kennung, String)
            ' A single non-string or non-GUID tag makes the whole overlay count as not ID-based.
            If s Is Nothing OrElse IsGUID(s) = False Then Return Nothing ' Nicht eine GUID: Also keine Datenlayer der MultiBase

            ' GUIDs are normalized before the duplicate check, so different spellings of the same
            ' GUID are stored once.
            s = FormatGUID_Std(s)
            If Dict.Add(s) = True Then
                Result.Add(s)
            End If
        Next

        Return Result
    End Function

#End Region

End Class
