' Builds the map form's ribbon menus and runs its zoom logic. InsertMaps, InsertOverlayMaps and
' InsertBundeslaender fill drop-down menus whose item Tags hold a tile provider, an overlay key or
' a state, and each Popup handler resyncs check marks from form state every time its menu opens.
' Picking a map type swaps MapControl.Dienst and its zoom limits, and picking an overlay toggles
' the form's default property keyed by the Tag. Point and find-spot zooms set Position and Zoom
' inside SuspendLayout/ResumeLayout and then call DienstwahlAnstossen, while rectangle zooms go
' through ZeigeAusschnitt, which first refreshes a WMS group service.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.WebTile.Geo.Transform
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports DevExpress.XtraBars
Namespace DevEx
Partial Public Class frmMapWebTile
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region " Deklarationen "

    'Fundpunkt setzen / anzeigen
    'Fundpunkt setzen
    Private Sub SetFundpunkt()

        'Punktmarker anzeigen:
        Me.OL_FindSpots.Markierungen.Clear()
        ' SetFundpunkt first clears OL_FindSpots, so that layer holds at most one find-spot
        ' marker; with no _Fundpunkt the layer stays empty, but RefreshButtons still runs.
        If Not _Fundpunkt Is Nothing Then
            Dim oMarker As WebTile.Steuerung.Markierung = Nothing
            ' A _MarkerType outside the three listed cases leaves oMarker as Nothing, so no marker
            ' is added.
            Select Case _MarkerType
                Case clsMap.eMapMarkerTypes.Cross
                    oMarker = NeuerFundpunkt(WebTile.Steuerung.Nadelart.Kreuzx17)
                Case clsMap.eMapMarkerTypes.GoogleGreen
                    oMarker = NeuerFundpunkt(WebTile.Steuerung.Nadelart.GoogleGruen)
                Case clsMap.eMapMarkerTypes.GoogleRed
                    oMarker = NeuerFundpunkt(WebTile.Steuerung.Nadelart.GoogleRot)
            End Select
            ' NeuerFundpunkt returns Nothing when FundpunktWGS84 has no value, which is why the
            ' marker is checked before adding.
            If Not oMarker Is Nothing Then Me.OL_FindSpots.Markierungen.Add(oMarker)
        End If

        RefreshButtons()

    End Sub

    ''' <summary>
    ''' Builds the find-spot marker at the WGS84 position, labelled with Hinweis when given and with
    ''' _PlaceName otherwise; it returns Nothing when there is no WGS84 find spot.
    ''' </summary>
    Private Function NeuerFundpunkt(Art As WebTile.Steuerung.Nadelart, Optional Hinweis As String = "") As WebTile.Steuerung.Markierung
        Dim oFunddaten As PunktLatLng? = FundpunktWGS84
        If oFunddaten Is Nothing Then
            Return Nothing
        Else
            ' StandardHinweisArt is passed here, overriding NeueMarkierung's default of
            ' LinksHinweis.
            Return NeueMarkierung(oFunddaten.Value, Art, If(Hinweis <> "", Hinweis, _PlaceName), WebTile.Steuerung.HinweisArt.StandardHinweisArt)
        End If
    End Function

    ''' <summary>
    ''' Creates a marker of the given needle type at Position, with its label text and how the label
    ''' is shown; nothing is added to a layer here.
    ''' </summary>
    Private Function NeueMarkierung(Position As PunktLatLng, Art As WebTile.Steuerung.Nadelart, Optional Hinweis As String = "", Optional Zeigen As WebTile.Steuerung.HinweisArt = WebTile.Steuerung.HinweisArt.LinksHinweis) As WebTile.Steuerung.Markierung
        Dim oMarker As New WebTile.Steuerung.Markierung(Position, Art)
        oMarker.HinweisZeigen = Zeigen
        oMarker.Hinweis = Hinweis
        Return oMarker
    End Function

    ''' <summary>
    ''' Runs on close: it hands the stored _DialogResult to the form, detaches map events, stops
    ''' timers and persists layout.
    ''' </summary>
    Private Sub frmMapWebTile_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        'Dialogstatus übername
        Me.DialogResult = _DialogResult

        'Ereignisse entfernen:
        RemoveHandler MapControl.KarteGezogen, AddressOf Me.Map_Drag
        ' Map_Drag handles both dragging and zoom changes, so both subscriptions must be removed
        ' to keep the control from calling back into a closing form.
        RemoveHandler MapControl.ZoomGeaendert, AddressOf Me.Map_Drag

        'Timer für Dienstauswahl anhalten:
        TimerDienstwahl.Stop()
        ' The coordinate and overview-icon timers are disabled so they cannot tick against a map
        ' that is being torn down.
        TimerCoords.Enabled = False
        TimerOverViewIcon.Enabled = False
        ' OrtssucheBreiteMerken runs before SaveFormStatus, in case the stored place-search width
        ' is part of what gets saved.
        OrtssucheBreiteMerken()

        'Registryeinstellungen speichern:
        If Not _App Is Nothing Then _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

    End Sub

    ''' <summary>
    ''' Disposes per-polygon fill brushes first, then the shared brush once, then the map control
    ''' and finally the base form.
    ''' </summary>
    Public Overloads Sub Dispose()

        ' All four polygon and line layers are scanned, including the user-drawn ones.
        DisposeOverlayPens(Me.OL_Polygons)
        DisposeOverlayPens(Me.OL_User_Polygons)
        DisposeOverlayPens(Me.OL_Lines)
        DisposeOverlayPens(Me.OL_User_Lines)
        ' _PolygonFillBrush is shared by many polygons, so DisposeOverlayPens skips it and it is
        ' disposed only here.
        If Not _PolygonFillBrush Is Nothing Then
            _PolygonFillBrush.Dispose()
            _PolygonFillBrush = Nothing
        End If

        MapControl?.Dispose()

        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Disposes each polygon's own fill brush and clears the reference; a Nothing layer or a
    ''' Nothing fill is skipped.
    ''' </summary>
    Private Sub DisposeOverlayPens(Overlay As WebTile.Steuerung.Kartenebene)
        If Overlay Is Nothing Then Return
        For Each oPolygon As WebTile.Steuerung.Vieleck In Overlay.Vielecke
            If oPolygon.Fuellung Is Nothing Then Continue For
            ' Polygons that reference the shared brush keep it, so it is not disposed twice and is
            ' not disposed while other polygons still use it.
            If oPolygon.Fuellung Is _PolygonFillBrush Then Continue For
            oPolygon.Fuellung.Dispose()
            oPolygon.Fuellung = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Grows Extent in place to take in the geometry's envelope; it never shrinks, so Extent must
    ''' start as a valid box or as a seed such as the first geometry.
    ''' </summary>
    Private Sub ExpandExtent(ByRef Extent As Standard.GIS.Ausdehnung, Geometry As NetTopologySuite.Geometries.Geometry)

        If Geometry.EnvelopeInternal.MinX < Extent.MinX Then Extent.MinX = Geometry.EnvelopeInternal.MinX
        If Geometry.EnvelopeInternal.MinY < Extent.MinY Then Extent.MinY = Geometry.EnvelopeInternal.MinY
        If Geometry.EnvelopeInternal.MaxX > Extent.MaxX Then Extent.MaxX = Geometry.EnvelopeInternal.MaxX
        If Geometry.EnvelopeInternal.MaxY > Extent.MaxY Then Extent.MaxY = Geometry.EnvelopeInternal.MaxY

    End Sub

    ''' <summary>
    ''' Point version: for example, extent X 9..10 and point x 11 gives X 9..11; a point already
    ''' inside leaves Extent unchanged.
    ''' </summary>
    Private Sub ExpandExtent(ByRef Extent As Standard.GIS.Ausdehnung, x As Double, y As Double)

        If x < Extent.MinX Then Extent.MinX = x
        If y < Extent.MinY Then Extent.MinY = y
        If x > Extent.MaxX Then Extent.MaxX = x
        If y > Extent.MaxY Then Extent.MaxY = y

    End Sub

    ''' <summary>
    ''' Merges the polygon at CheckIndex with the nearest earlier polygon it touches, walking back
    ''' from CheckIndex-1 to 0, and stops after the first merge.
    ''' </summary>
    Private Sub CheckGeometryListItem(ByRef oList As List(Of NetTopologySuite.Geometries.Geometry), CheckIndex As Integer)

        ' Index 0 has nothing before it; an index past the end is ignored rather than raising an
        ' error.
        If CheckIndex = 0 Then Exit Sub
        If CheckIndex >= oList.Count Then Exit Sub

        ' Only polygons are merged; points, lines and other entries are left alone.
        If Not TypeOf oList(CheckIndex) Is NetTopologySuite.Geometries.Polygon Then Exit Sub
        Dim oItemCheck As NetTopologySuite.Geometries.Polygon = oList(CheckIndex)
        Dim oItemCheck2 As NetTopologySuite.Geometries.Polygon

        ' Only the entry at index i changes; the merged result is not checked again against
        ' entries before it.
        For i As Integer = CheckIndex - 1 To 0 Step -1
            If Not TypeOf oList(i) Is NetTopologySuite.Geometries.Polygon Then Continue For
            oItemCheck2 = oList(i)
            ' An earlier polygon that contains the new one gets it cut out as a hole: A = 0..10
            ' square and B = 2..4 square give A minus B, and B is removed from the list.
            If oItemCheck2.Contains(oItemCheck) Then
                oList(i) = oItemCheck2.Difference(oItemCheck)
                oList.RemoveAt(CheckIndex)
                Exit For
            End If
            ' When the new polygon encloses the earlier one, the union is just the new polygon's
            ' area, and it takes slot i.
            If oItemCheck.Contains(oItemCheck2) Then
                oList(i) = oItemCheck2.Union(oItemCheck)
                oList.RemoveAt(CheckIndex)
                Exit For
            End If
            ' Overlapping polygons, such as squares 0..2 and 1..3, merge into one outline in slot
            ' i.
            If oItemCheck2.Intersects(oItemCheck) Then
                ' Polygons touching only at a point give no single polygon and stay apart.
                Dim oUnion As NetTopologySuite.Geometries.Geometry = oItemCheck2.Union(oItemCheck)
                ' A union that is not a single Polygon, such as a MultiPolygon from squares
                ' meeting at one corner, leaves both entries unchanged.
                If TypeOf oUnion Is NetTopologySuite.Geometries.Polygon Then
                    oList(i) = oUnion
                    oList.RemoveAt(CheckIndex)
                    Exit For
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Centres the map on X as longitude and Y as latitude, since PunktLatLng takes latitude first.
    ''' </summary>
    Private Sub ZoomToPoint(X As Double, Y As Double)

        ' When IsSaveZoomStep is set, the last zoom step from the registry is used, falling back
        ' to cPointZoom when none is stored.
        Dim ZoomWert As Integer
        If Application.Map.IsSaveZoomStep Then
            ZoomWert = CInt(_App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", cPointZoom))
        Else
            ZoomWert = cPointZoom
        End If
        'Ausdehnung setzt man nicht! Sonst kommt es zur Fehlberechnung, wenn der Zoom in der Folge korrigiert wird)!!!
        'Karten Vollbildmodus verlassen:
        'Sicherstellen, dass der VOllbildmodus nicht verändert wird!

        Dim HalbeBreite As Double = Math.Max(0.001, Me.MapControl.Ausschnitt.Breite / 2)
        ' Half the current view size, kept at least 0.001 so the rectangle never collapses to
        ' zero.
        Dim HalbeHoehe As Double = Math.Max(0.001, Me.MapControl.Ausschnitt.Hoehe / 2)
        ' Rechteck is built from AusKanten as left, top, right, bottom, so top is Y plus half the
        ' height.
        Dim Rechteck = WebTile.Geometrie.RechteckLatLng.AusKanten(X - HalbeBreite, Y + HalbeHoehe, X + HalbeBreite, Y - HalbeHoehe)
        ' Full-screen mode is left before moving the map.
        Me.MapControl.VerwirfVollbild()

        ' Position and zoom are changed while layout is suspended, so the control does not redraw
        ' between the two steps.
        MapControl.SuspendLayout() 'Layout beim Zoom nicht aktualisieren!
        'hier Position explizit setzen:
        'Siehe Funktion DetailWechseln!
        Me.MapControl.Position = New WebTile.Geometrie.PunktLatLng(Y, X)

        'ab der Stufe mit den Orignalbildern IPå den Zoom immer setzen:
        If MapControl.Zoom <> ZoomWert Then
            ' Zoom is assigned only when it differs, to avoid a needless reload at the same level.
            Me.MapControl.Zoom = ZoomWert
        End If
        ' DienstwahlAnstossen runs after ResumeLayout, once position and zoom are both final.
        MapControl.ResumeLayout()

        'Koordinatenanzeige aktualisieren
        DienstwahlAnstossen()

    End Sub

    ''' <summary>
    ''' Zooms to the combined extent of everything shown; when Geom_ZoomExtent_All returns Nothing,
    ''' the view is left as it is.
    ''' </summary>
    Private Sub ZoomToAll()

        Dim Ziel As Standard.GIS.Ausdehnung = Geom_ZoomExtent_All()
        If Not Ziel Is Nothing Then ZoomToRect(Ziel)

    End Sub

    ''' <summary>
    ''' Shows the rectangle Ziel and returns False when there is no map control or when
    ''' IstAusschnittBrauchbar rejects Ziel, and True otherwise.
    ''' </summary>
    Private Function ZeigeAusschnitt(Ziel As WebTile.Geometrie.RechteckLatLng) As Boolean

        If MapControl Is Nothing Then Return False
        If Not IstAusschnittBrauchbar(Ziel) Then Return False

        MapControl.VerwirfVollbild()

        ' Only a WMS group service is refreshed for the new area; other tile services just get
        ' repositioned below.
        Dim oWMSDienst As Standard.GIS.clsWMSGruppenDienst = TryCast(MapControl.Dienst, Standard.GIS.clsWMSGruppenDienst)
        If Not oWMSDienst Is Nothing Then

            ' _DienstwahlLaeuft blocks re-entry while Aktualisiere runs; a nested call skips the
            ' refresh and RasterErneuern but still repositions.
            If Not _DienstwahlLaeuft Then
                _DienstwahlLaeuft = True
                Try
                    'Gestaltung des WMS-Aufrufs
                    Try
                        Dim oBundesland As Standard.BaseClasses.Enums.eBundeslaender = FundpunktBundesland()
                        ' The find spot's state is used when known, and otherwise
                        ' MassgeblichesBundesland(Ziel) is used; the last argument tells
                        ' Aktualisiere whether the state came from the find spot.
                        oWMSDienst.Aktualisiere(Ziel, MapControl.Width, MapControl.Height, _Bundesland, If(oBundesland <> Standard.BaseClasses.Enums.eBundeslaender.Unbekannt, oBundesland, MassgeblichesBundesland(Ziel)), oBundesland <> Standard.BaseClasses.Enums.eBundeslaender.Unbekannt)
                    Catch ex As Exception
                        ' Failures are logged and swallowed, so a failed WMS refresh still lets
                        ' the view move.
                        _App.AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.UserControls", "frmMapWebTile", "ZeigeAusschnitt", 0, 0, "", False)
                    End Try
                Finally
                    ' The finally block clears the flag and the cached EPSG even after an error,
                    ' so later calls are not blocked.
                    _DienstwahlLaeuft = False
                    MapEPSGVergessen()
                End Try

                ' The raster is renewed for Ziel after the WMS service has been updated.
                MapControl.RasterErneuern(Ziel)

            End If
        End If

        ' A True result from ZeigeRechteck leads to one more call, and its result decides the
        ' fallback.
        Dim ZielZentriert As Boolean = MapControl.ZeigeRechteck(Ziel)
        If ZielZentriert Then ZielZentriert = MapControl.ZeigeRechteck(Ziel)

        'Wenn es noch immer nicht zentriert wird, dann lassen wir das bleiben, da die Ansicht nicht gerendert wird:
        If Not ZielZentriert Then MapControl.Position = New WebTile.Geometrie.PunktLatLng(Ziel.Oben - Ziel.Hoehe / 2, Ziel.Links + Ziel.Breite / 2)
        RefreshStatusBar_MapName()
        MapControl.Invalidate()
        Return True

    End Function

    ''' <summary>
    ''' Zooms to an Ausdehnung whose X is longitude and Y is latitude.
    ''' </summary>
    Private Sub ZoomToRect(Extent As Standard.GIS.Ausdehnung)

        ' A zero width or height, such as a single point or an axis-aligned line, cannot form a
        ' rectangle, so the max corner is used as a point zoom.
        If (Extent.Breite = 0) Or (Extent.Hoehe = 0) Then
            ZoomToPoint(Extent.MaxX, Extent.MaxY)
        Else

            ' The rectangle is top-left plus size: MinX 9, MaxX 10, MinY 52, MaxY 53 gives top 53,
            ' left 9, width 1, height 1.
            Dim Ziel As New WebTile.Geometrie.RechteckLatLng(Extent.MaxY, Extent.MinX, Extent.MaxX - Extent.MinX, Extent.MaxY - Extent.MinY)
            ZeigeAusschnitt(Ziel)
            ' Only this branch forces NeuLaden and RefreshButtons; ZoomToPoint instead relies on
            ' DienstwahlAnstossen.
            MapControl.NeuLaden()
            RefreshButtons()

        End If

    End Sub

    ''' <summary>
    ''' Moves the overview map's region icon to the main map's centre, preferring the TK25 sheet
    ''' that covers it.
    ''' </summary>
    Private Sub UpdateOverViewMapIcon()

        Dim Center As NetTopologySuite.Geometries.Point
        Dim Abfrage As Standard.GIS.clsRasterItem

        Center = _App.NetObjects.CreatePoint(MapControl.Position.Lng, MapControl.Position.Lat)

        ' A centre of exactly 0/0 is treated as no position yet, and the icon is left unchanged.
        If (Center.X <> 0) Or (Center.Y <> 0) Then

            ' The lookup is made in WGS84 with longitude as X and latitude as Y, matching
            ' CreatePoint above.
            Abfrage = _App.NetObjects.GISFunctions.GetTK25Item(Center.X, Center.Y, cProj4WGS)

            If Abfrage IsNot Nothing Then

                Me.OverViewMap.SetMapRegionIcon(Abfrage)

            Else

                ' Outside any TK25 sheet, the icon is placed at the bare point instead.
                Me.OverViewMap.SetMapRegionIcon(Center, cProj4WGS)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Centres on the find spot at the saved or default zoom and makes sure exactly one find-spot
    ''' marker is shown.
    ''' </summary>
    Private Sub ZoomToFindSpot()

        Dim ZoomWert As Integer
        If Application.Map.IsSaveZoomStep Then
            ZoomWert = CInt(_App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", cPointZoom))
        Else
            ZoomWert = cPointZoom
        End If
        Dim oFunddaten As PunktLatLng? = FundpunktWGS84
        If Not oFunddaten Is Nothing Then
            ' Any count other than one, including zero or leftovers from other markers, rebuilds
            ' the layer with a green marker labelled Fundpunkt.
            If Me.OL_FindSpots.Markierungen.Count <> 1 Then
                Me.OL_FindSpots.Markierungen.Clear()
                Dim oMarker = NeuerFundpunkt(WebTile.Steuerung.Nadelart.GoogleGruen, "Fundpunkt")
                If Not oMarker Is Nothing Then Me.OL_FindSpots.Markierungen.Add(oMarker)
            End If

            ' The move below repeats ZoomToPoint's sequence: leave full screen, then set position
            ' and zoom while layout is suspended.
            MapControl.VerwirfVollbild()

            MapControl.SuspendLayout() 'Layout beim Zoom nicht aktualisieren!
            'hier Position explizit setzen:
            'Siehe Funktion DetailWechseln!
            Me.MapControl.Position = oFunddaten.Value

            'ab der Stufe mit den Orignalbildern IPå den Zoom immer setzen:
            If MapControl.Zoom <> ZoomWert Then
                Me.MapControl.Zoom = ZoomWert
            End If
            MapControl.ResumeLayout()

            'Koordinatenanzeige aktualisieren
            DienstwahlAnstossen()
        Else
            ' Without a find spot, stale markers are removed and the view stays put.
            Me.OL_FindSpots.Markierungen.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Updates the shared _Bundesland object, creating it on first use, and passes the same
    ''' instance to the overview map.
    ''' </summary>
    Private Sub SetNewBundesland(Bundesland As Standard.BaseClasses.Enums.eBundeslaender)

        If _Bundesland Is Nothing Then
            _Bundesland = New Standard.GIS.clsBundesland(Bundesland)
        Else
            _Bundesland.Bundesland = Bundesland
        End If

        OverViewMap.User_Bundesland = _Bundesland
        ' RefreshMap(False) redraws the overview map for the new state; SetNewMapModus then
        ' reapplies the current mode so the drawing list follows the state.
        OverViewMap.RefreshMap(False)
        'gleich auch die Zeichenliste ändern:
        SetNewMapModus(_MapModus)

    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the map-type menu: one submenu per provider group in display order and one button
    ''' per provider, with excluded maps left out.
    ''' </summary>
    Private Sub InsertMaps()

        If Me._DropKartentypen Is Nothing Then Exit Sub

        Dim oProvider As Standard.GIS.clsWebTileDienste = _App.NetObjects.GetWMTSProvider
        _Ribbon.ClearDropMenuItems(Me._DropKartentypen)
        'Listeneinträge der Dienste:

        Dim mnuGroup As DevExpress.XtraBars.BarSubItem
        For Each sGroup As String In oProvider.GruppenInAnzeigeReihenfolge(_App.ExcludeMaps)
            mnuGroup = _Ribbon.AddDropSubMenu(Me._DropKartentypen, sGroup, Nothing, Standard.GIS.clsWebTileDienste.IstWmsGruppe(sGroup))
            For Each ProviderEntry As KeyValuePair(Of String, WebTile.Provider.WebTileProvider) In oProvider.DiensteSortiert(sGroup, _App.ExcludeMaps)
                ' The provider object goes into the button Tag, and MapType_Select reads it back
                ' from there.
                _Ribbon.AddDropButtonItem(mnuGroup, ProviderEntry.Key, Nothing, ProviderEntry.Value, False, New DevExpress.XtraBars.ItemClickEventHandler(AddressOf MapType_Select), False)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the overlay menu as state submenus of WMS layers; nothing is added when the
    ''' tblConfigWMTS table is missing.
    ''' </summary>
    Private Sub InsertOverlayMaps()

        If Me._DropOverlays Is Nothing Then Exit Sub
        _Ribbon.ClearDropMenuItems(Me._DropOverlays)
        'Liste der Overlays
        If Not _App.NetObjects.Access.ExistTable(_App.Database.OLEDBConnection, "tblConfigWMTS", _App.Database.OLEDBTransaction, False) Then Exit Sub

        Dim oService As Standard.GIS.clsWMSServices = _App.NetObjects.GetWMSServices(Standard.GIS.clsWMSService.eLayerType.WMS_Bundesland)
        ' oSubMenu is declared inside this loop, so category submenus never carry over from one
        ' state to the next.
        For Each intBundesland As Standard.BaseClasses.Enums.eBundeslaender In oService.GetWMSBundeslandSorted()
            Dim oSubMenuBundesland As DevExpress.XtraBars.BarSubItem = _Ribbon.AddDropSubMenu(Me._DropOverlays, Standard.Components.clsGlobalFunctions.GetBundeslandName(intBundesland), Nothing, False)
            Dim oSubMenu As DevExpress.XtraBars.BarSubItem = Nothing

            For Each item As KeyValuePair(Of String, String) In oService.GetWMSServiceKeysSortedByName(intBundesland)

                Dim objLayerName As String = item.Key

                'Kategorie-Zeichen am Anfang? Dann muss man das Menü nach einem Doppelpunkt aufteilen:
                Dim Position As Integer = objLayerName.IndexOf(":")
                ' The category is whatever precedes the first colon: "Boden: Karte" goes under
                ' Boden as "Karte". A colon at index 0 yields position 0, so the full name is
                ' added as a plain item.
                If Position > 0 Then
                    Dim Kategorie As String = objLayerName.Substring(0, Position)
                    ' A new category submenu starts whenever the category differs from the
                    ' previous entry's, so name sorting keeps each category together.
                    If oSubMenu Is Nothing OrElse oSubMenu.Caption <> Kategorie Then
                        oSubMenu = _Ribbon.AddDropSubMenu(oSubMenuBundesland, Kategorie, Nothing, False)
                    End If

                    ' The item value is stored as the Tag; it is the key that Overlay_Select and
                    ' OverlayHaekchenSetzen pass to the form's default property.
                    _Ribbon.AddDropButtonItem(oSubMenu, objLayerName.Substring(Position + 1).Trim, Nothing, item.Value, False, New DevExpress.XtraBars.ItemClickEventHandler(AddressOf Overlay_Select), False)
                Else
                    'normales Overlay einfügen
                    _Ribbon.AddDropButtonItem(oSubMenuBundesland, objLayerName, Nothing, item.Value, False, New DevExpress.XtraBars.ItemClickEventHandler(AddressOf Overlay_Select), False)
                End If

            Next
        Next

    End Sub

    ''' <summary>
    ''' Toggles the overlay whose key is in the Tag, through the form's default Boolean property.
    ''' </summary>
    Private Sub Overlay_Select(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        If e Is Nothing OrElse e.Item Is Nothing Then Exit Sub
        If e.Item.Tag Is Nothing Then Exit Sub

        Me(e.Item.Tag.ToString) = Not Me(e.Item.Tag.ToString)

    End Sub

    ''' <summary>
    ''' Switches the map to the provider stored in the clicked button's Tag, then persists its
    ''' Kennung.
    ''' </summary>
    Private Sub MapType_Select(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        If e Is Nothing OrElse e.Item Is Nothing Then Exit Sub

        Dim oProvider As WebTile.Provider.WebTileProvider = TryCast(e.Item.Tag, WebTile.Provider.WebTileProvider)
        If oProvider Is Nothing Then Exit Sub

        ' This provider type gets the vonServerBild tile access, and every other provider gets the
        ' access chosen by KachelzugriffFestlegen.
        If TypeOf oProvider Is WebTile.Provider.OertlicherKachelProvider Then
            'Das Zentrum in Hannover vom Oertlicher erlaubt KEINE anderen Zugriffs als innerhalb
            'der eigenen Webseite (Kachelzugriff direkt aus Client (Kopfdaten) und Bildzugriff aus Server (als Bild))
            Me.MapControl.Verwalter.Zugriff = WebTile.Kacheln.Zugriffsart.vonServerBild
        Else
            'Workaround für Provider mit speziellen Anforderungen...
            'Josm erfordert z.B. Zugriff aus Browser auf Bild und ist sehr zickig
            'Bei Arcgis ist es hochkant schlecht, wenn ein Bild außerhalb der Extents abgefragt wird, da gibt einen Fehler vom Server
            'in diesem Fall kann die Zoomgrenze auch nicht ausreichen (solange Folgebilder geladen werden müssen, bis eine wirklich gültige Kachel rauskommt
            KachelzugriffFestlegen()
        End If
        ' DienstwahlVorbereiten receives the provider before it is assigned to MapControl.Dienst.
        DienstwahlVorbereiten(oProvider)

        Me.MapControl.Dienst = oProvider
        ' Zoom limits are taken from the new provider after it is assigned.
        UebernimmZoomgrenzen(oProvider)

        ' Cached WMS overlay images are cleared after the base map changes.
        For I As Integer = 0 To WMSServices.Count - 1
            Dim oService = WMSServices(I)
            oService.ClearImage()
        Next

        ' The Kennung is saved under GMap_LastMapType so the same map can be restored later.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastMapType", oProvider.Kennung.ToString)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Refills the state menu with one check item per German state, with Deutschland last.
    ''' </summary>
    Private Sub InsertBundeslaender()

        If _DropBundeslaender Is Nothing Then Exit Sub

        _Ribbon.ClearDropMenuItems(Me._DropBundeslaender)

        'BundeslandWahl
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Baden_WÜrttemberg)
        ' Only Bayern passes True for Trenner, which adds a separator at this point in the list.
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Bayern, True)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Berlin)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Brandenburg)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Bremen)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Hamburg)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Hessen)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Niedersachsen)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Nordrhein_Westfahlen)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Rheinland_Pfalz)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Saarland)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Sachsen)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Sachsen_Anhalt)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Schlesweig_Holstein)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Thüringen)
        BundeslandEintrag(Standard.BaseClasses.Enums.eBundeslaender.Deutschland)

    End Sub

    ''' <summary>
    ''' Adds one check button for a state; the enum's integer value is passed in, and
    ''' _DropBundeslaender_Popup later compares button Ids with _Bundesland.Bundesland.
    ''' </summary>
    Private Sub BundeslandEintrag(Bundesland As Standard.BaseClasses.Enums.eBundeslaender, Optional Trenner As Boolean = False)

        Dim strBundesland As String = Standard.Components.clsGlobalFunctions.GetBundeslandName(Bundesland)
        _Ribbon.AddDropMenuItem(_DropBundeslaender, strBundesland, CInt(Bundesland), 0, RessourcenFiles.eIcons16.None, "Stellt die Übersichtskarte auf " & strBundesland & " um.", Keys.None, "", BarItemVisibility.Always, True, False, Trenner, DevExpress.XtraBars.BarButtonStyle.Check, AddressOf Me.Ribbon_Clicked)

    End Sub


    ''' <summary>
    ''' Before the overlay menu opens, every submenu is walked so each overlay's check mark matches
    ''' its current on/off state.
    ''' </summary>
    Private Sub _DropOverlays_Popup(sender As System.Object, e As System.EventArgs) Handles _DropOverlays.Popup

        For Each objLink As DevExpress.XtraBars.BarItemLink In Me._DropOverlays.ItemLinks
            ' Top-level links that are not submenus give Nothing here and are skipped by
            ' OverlayHaekchenSetzen.
            OverlayHaekchenSetzen(TryCast(objLink.Item, DevExpress.XtraBars.BarSubItem))
        Next

    End Sub

    ''' <summary>
    ''' Recurses through nested submenus and sets each tagged button's Down state from the form's
    ''' default property keyed by its Tag.
    ''' </summary>
    Private Sub OverlayHaekchenSetzen(Knoten As DevExpress.XtraBars.BarSubItem)

        If Knoten Is Nothing Then Exit Sub

        For Each objLink As DevExpress.XtraBars.BarItemLink In Knoten.ItemLinks

            Dim objSubKnoten As DevExpress.XtraBars.BarSubItem = TryCast(objLink.Item, DevExpress.XtraBars.BarSubItem)
            If Not objSubKnoten Is Nothing Then
                OverlayHaekchenSetzen(objSubKnoten)
            Else
                Dim oButton = TryCast(objLink.Item, DevExpress.XtraBars.BarButtonItem)
                If oButton Is Nothing Then Continue For
                If oButton.Tag Is Nothing Then Continue For

                ' Tagged overlay buttons are always made visible before their state is applied.
                oButton.Visibility = BarItemVisibility.Always

                oButton.Down = Me(oButton.Tag.ToString)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Before the map-type menu opens, excluded providers are hidden, the active provider is
    ''' checked, and its group gets a radio icon.
    ''' </summary>
    Private Sub _DropKartentypen_Popup(sender As System.Object, e As System.EventArgs) Handles _DropKartentypen.Popup

        Dim oProvider As WebTile.Provider.WebTileProvider
        Dim ImgRadio As Image = New Standard.RessourcenFiles.clsRessourcen().GetImage(RessourcenFiles.eIcons16.Radio_Checked)
        For Each objLink As DevExpress.XtraBars.BarItemLink In Me._DropKartentypen.ItemLinks

            Dim oGroup = TryCast(objLink.Item, DevExpress.XtraBars.BarSubItem)
            If oGroup Is Nothing Then Continue For

            Dim hasCheckedItem As Boolean = False

            For Each objButtonLink As DevExpress.XtraBars.BarItemLink In oGroup.ItemLinks

                Dim oButton = TryCast(objButtonLink.Item, DevExpress.XtraBars.BarButtonItem)
                If oButton Is Nothing Then Continue For
                oProvider = TryCast(oButton.Tag, WebTile.Provider.WebTileProvider)
                If oProvider Is Nothing Then Continue For

                oButton.Visibility = BarItemVisibility.Always
                ' Kennung is normalised with FormatGUID_Std before the lookup, so it matches
                ' ExcludeMaps regardless of GUID formatting.
                If _App.ExcludeMaps.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(oProvider.Kennung.ToString)) Then
                    oButton.Visibility = BarItemVisibility.Never
                End If

                'Die Karte ist gerade angemeldet?
                If Not MapControl.Dienst Is Nothing AndAlso oProvider.Kennung = MapControl.Dienst.Kennung Then
                    'Dann blutmäßig markieren:
                    oButton.Down = True
                    ' hasCheckedItem marks the group holding the active provider, so only that
                    ' group shows the radio image.
                    hasCheckedItem = True
                Else
                    oButton.Down = False
                End If

            Next

            ' Groups without the active provider get their image cleared, so the icon moves with
            ' each selection.
            oGroup.ImageOptions.Image = If(hasCheckedItem, ImgRadio, Nothing)
        Next

    End Sub


    ''' <summary>
    ''' Sets the drawing menu from the current permissions and the active map function each time it
    ''' opens.
    ''' </summary>
    Private Sub _MenuDigitalisieren_BeforePopup(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles _MenuDigitalisieren.BeforePopup

        _Ribbon.ButtonIsVisible(cCMenu_Shape_Point_Edit) = AllowUserDrawPoints
        _Ribbon.ButtonIsVisible(cCMenu_Shape_Line_Edit) = AllowUserDrawLines
        _Ribbon.ButtonIsVisible(cCMenu_Shape_Rect_Edit) = AllowUserDrawRects
        _Ribbon.ButtonIsVisible(cCMenu_Shape_Polygon_Edit) = AllowUserDrawPolygons

        ' Check marks follow _MapFunction, so at most one draw tool is checked at a time.
        _Ribbon.ButtonIsChecked(cCMenu_Shape_Point_Edit) = _MapFunction = clsMap.eMapFunction.DrawPoint
        _Ribbon.ButtonIsChecked(cCMenu_Shape_Line_Edit) = _MapFunction = clsMap.eMapFunction.DrawLine
        _Ribbon.ButtonIsChecked(cCMenu_Shape_Rect_Edit) = _MapFunction = clsMap.eMapFunction.DrawRect
        _Ribbon.ButtonIsChecked(cCMenu_Shape_Polygon_Edit) = _MapFunction = clsMap.eMapFunction.DrawPolygon

    End Sub

    ''' <summary>
    ''' Checks only the button whose Id equals the current state; before any state is set, no button
    ''' is checked.
    ''' </summary>
    Private Sub _DropBundeslaender_Popup(sender As System.Object, e As System.EventArgs) Handles _DropBundeslaender.Popup

        For Each objLink As DevExpress.XtraBars.BarItemLink In Me._DropBundeslaender.ItemLinks

            Dim oButton = TryCast(objLink.Item, DevExpress.XtraBars.BarButtonItem)
            If oButton Is Nothing Then Continue For

            oButton.Down = (Not _Bundesland Is Nothing) AndAlso (_Bundesland.Bundesland = oButton.Id)

        Next

    End Sub


End Class
End Namespace
