' Builds the map viewer's toolbar and status bar, sets up the map control from registry settings,
' and keeps the status fields sized and current. BuildBars creates every bar item once and sends
' all clicks to Menu_Clicked. InitControl resets the status texts and calls InitMap, which picks
' the stored zoom and map service, clamps the zoom to that service's range, then refreshes the
' buttons and the status bar. RefreshStatusBar sets the connection and cache symbols, and
' StatusleisteAnordnen chooses the longest mix of reference, zoom and map texts that fits the
' width. The StatusSymbol, StatusHinweis and StatusSichtbar helpers remember their last values, so
' calling them again with the same value changes nothing.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Kacheln
Imports NORNERIO.Standard.WebTile.Provider
Imports NORNERIO.Standard.WebTile.Steuerung
Imports DevExpress.Utils
Imports DevExpress.XtraBars

Imports NORNERIO.Standard.RessourcenFiles

Partial Public Class MapViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Bedienelemente"

    ' Zustand aktueller Bar-Items

#End Region ' Zustand Bedienelemente

    ' Informationen zur Karte
    '   Einheitlich über alle Karten hinweg

#Region "Initialisierung"

    ''' <summary>
    ''' InitControl and InitMap call this only while _Bars is Nothing, so the bar items are created
    ''' once per instance; the visibility of the toolbar and status bar comes from _ToolBarVisible
    ''' and _StatusBarVisible at the end.
    ''' </summary>
    Private Sub BuildBars()
        ' Bedienelemente aufbauen
        Dim lClick As ItemClickEventHandler

        ' One handler serves every button and the two clickable status fields; Menu_Clicked tells
        ' them apart by the eMapMenu id passed when each item is added.
        lClick = AddressOf Menu_Clicked

        _Bars = New clsBars(Me, components)
        _ToolBar = _Bars.CreateToolBar()
        _StatusBar = _Bars.CreateStatusBar()

        ' Icons und Symbole
        _Bars.AddCheckButton(_ToolBar, "In die Karte hineinzoomen", eMapMenu.ZoomIn, eIcons16.Zoom_In, Keys.Control Or Keys.Add, "ZI", lClick, False, "", "", False)
        _Bars.AddCheckButton(_ToolBar, "Aus der Karte herauszoomen", eMapMenu.ZoomOut, eIcons16.Zoom_Out, Keys.Control Or Keys.Subtract, "ZO", lClick, False, "", "", False)
        ' ZoomIn, ZoomOut, Pan and SelectItems set MapFunction in Menu_Clicked, while the later
        ' check buttons toggle display flags.
        _Bars.AddCheckButton(_ToolBar, "Karte verschieben aktivieren", eMapMenu.Pan, eIcons16.DragHand16, Keys.None, "PA", lClick, True, "", "", False)
        _Bars.AddCheckButton(_ToolBar, "Elemente auswählen aktivieren", eMapMenu.SelectItems, eIcons16.SelectObject16, Keys.None, "SE", lClick, False, "", "", False)
        _Bars.AddButton(_ToolBar, "Auf Fundpunkt zoomen", eMapMenu.ZoomToFundpunkt, eIcons16.MapCenter16, Keys.None, "ZF", lClick, False, "", "", False)
        _Bars.AddButton(_ToolBar, "Auf Geometrieobjekte zoomen", eMapMenu.ZoomGeometries, eIcons16.MapVectorFit16, Keys.None, "ZG", lClick, False, "", "", False)
        _Bars.AddButton(_ToolBar, "Auf maximale Ausdehnung zoomen", eMapMenu.ZoomAll, eIcons16.MapMaxExtent16, Keys.None, "ZA", lClick, False, "", "", False)
        ' F5 triggers the same path as the button: the view tiles are cleared first and then
        ' RefreshMap(True) runs.
        _Bars.AddButton(_ToolBar, "Karte neu laden", eMapMenu.RefreshPic, eIcons16.Refresh, Keys.F5, "RE", lClick, True, "", "", False)
        _Bars.AddCheckButton(_ToolBar, "Geometriedaten anzeigen", eMapMenu.VectorVisible, eIcons16.MapVectorVisible16, Keys.None, "VE", lClick, True, "", "", False)
        _Bars.AddCheckButton(_ToolBar, "Polygone ausfüllen", eMapMenu.DrawPolygonFill, eIcons16.MapVectorPolygonFill16, Keys.None, "PF", lClick, False, "", "", False)
        _Bars.AddCheckButton(_ToolBar, "Raster darstellen", eMapMenu.DrawRaster, eIcons16.PixelGrid16, Keys.None, "RA", lClick, False, "", "", False)
        _Bars.AddCheckButton(_ToolBar, "Kachelgrenzen darstellen", eMapMenu.DrawTileBorders, eIcons16.MapTileBorders16, Keys.None, "KG", lClick, False, "", "", False)
        _Bars.AddButton(_ToolBar, "Kartenbild speichern", eMapMenu.SavePicture, eIcons16.SaveImage16, Keys.None, "SP", lClick, False, "", "", False)
        ' The export and import buttons are created here, but InitControl hides them, together
        ' with ZoomGeometries and ZoomToFundpunkt.
        _Bars.AddButton(_ToolBar, "Kartendaten exportieren", eMapMenu.ExportMapData, eIcons16.Export, Keys.None, "EX", lClick, True, "", "", False)
        _Bars.AddButton(_ToolBar, "Kartendaten importieren", eMapMenu.ImportMapData, eIcons16.Import, Keys.None, "IM", lClick, False, "", "", False)

        ' The two submenus get Popup handlers rather than the shared click handler, so they are
        ' not dispatched through Menu_Clicked.
        Dim MapSub As BarSubItem = _Bars.AddSubMenu(_ToolBar, "Kartentyp", eMapMenu.MapType, "KT", True, "", "")
        Dim OverSub As BarSubItem = _Bars.AddSubMenu(_ToolBar, "Datenlayer", eMapMenu.Overlays, "DL", False, "", "")

        AddHandler MapSub.Popup, AddressOf cboMapType_Popup
        AddHandler OverSub.Popup, AddressOf cboOverlays_Popup

        ' Status-Bar
        _Bars.AddStatus(_StatusBar, eMapMenu.stlConnection, cStatusSymbolBreite, False, Nothing, "")
        ' The connection and cache fields get the fixed symbol width; the text fields start at
        ' width 1 and are sized later by StatusleisteAnordnen.
        _Bars.AddStatus(_StatusBar, eMapMenu.stlCache, cStatusSymbolBreite, False, Nothing, "")
        _Bars.AddStatus(_StatusBar, eMapMenu.stlMap, 1, False, Nothing, "")
        ' The reference-system field is clickable: Menu_Clicked copies the provider URL format to
        ' the clipboard.
        _Bars.AddStatus(_StatusBar, eMapMenu.stlReferenzsystem, 1, False, lClick, "")
        ' Zoom, coordinates and map-mode fields are right-aligned, so the free width left over
        ' belongs to the left-hand text fields.
        _Bars.AddStatus(_StatusBar, eMapMenu.stlZoom, 1, False, Nothing, "").Alignment = BarItemLinkAlignment.Right
        _Bars.AddStatus(_StatusBar, eMapMenu.stlCoordinates, 1, False, Nothing, "").Alignment = BarItemLinkAlignment.Right
        Dim StatusFrei As BarStaticItem = _Bars.AddStatus(_StatusBar, eMapMenu.stlKartenmodus, cStatusSymbolBreite, False, lClick, "")
        StatusFrei.Alignment = BarItemLinkAlignment.Right
        StatusFrei.Border = DevExpress.XtraEditors.Controls.BorderStyles.Default

        _ToolBar.Visible = _ToolBarVisible
        _StatusBar.Visible = _StatusBarVisible

    End Sub

    ''' <summary>
    ''' Dispatches on the clicked item's id. The toggle cases flip their flag, apply it, then call
    ''' RefreshButtons so the check state matches the flag.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Allgemeine Reaktion auf Menüaktivitäten

        Select Case clsBars.GetId(e)

            Case eMapMenu.ZoomIn
                MapFunction = eMapFunction.ZoomIn

            Case eMapMenu.ZoomOut
                MapFunction = eMapFunction.ZoomOut

            Case eMapMenu.Pan
                MapFunction = eMapFunction.Pan

            Case eMapMenu.SelectItems
                MapFunction = eMapFunction.SelectItems

            Case eMapMenu.ZoomToFundpunkt
                ZoomToFundpunkt()

            Case eMapMenu.ZoomGeometries
                ZoomToGeometries()

            Case eMapMenu.ZoomAll
                ZoomToProviderExtent()

            Case eMapMenu.RefreshPic
                ' The order matters: the current view's tiles are cleared before the forced redraw
                ' is requested.
                DoDeleteMapViewTiles()
                RefreshMap(True)

            Case eMapMenu.VectorVisible
                VectorVisible = Not VectorVisible
                RefreshVectorVisible()
                RefreshButtons()

            Case eMapMenu.DrawPolygonFill
                DrawPolygonFill = Not DrawPolygonFill
                RefreshDrawPolygonFill()
                RefreshButtons()

            Case eMapMenu.DrawRaster
                IsShowRaster = Not IsShowRaster
                ' Before the map has been initialised, only the flag is stored; the raster takes
                ' effect on the next redraw.
                If IsInitMap Then RefreshMap(False)
                RefreshButtons()

            Case eMapMenu.DrawTileBorders
                ' Only the flag and the buttons change here; no redraw is triggered.
                IsShowKachelgrenzen = Not IsShowKachelgrenzen
                RefreshButtons()

            Case eMapMenu.SavePicture
                SavePicture()

            Case eMapMenu.stlReferenzsystem
                ' Without a map service there is nothing to copy; a blank or whitespace-only URL
                ' also leaves the clipboard untouched.
                If MapControl.Dienst Is Nothing Then Return
                Dim URL As String = clsFunctions.GetMapProviderURLFormat(MapProvider)
                If URL.Trim <> "" Then
                    Clipboard.SetText(URL)
                End If

            Case eMapMenu.stlKartenmodus
                ZeigeKartenherkunft()

        End Select

    End Sub


#End Region ' Kreierung Bedienelemente

#Region "Initialisierung"

    ''' <summary>
    ''' Runs once unless ForceInit is set. It builds the bars if needed, fixes the visibility of
    ''' some buttons, clears all status texts, shows the no-map panel and then initialises the map.
    ''' </summary>
    Public Sub InitControl(Optional ForceInit As Boolean = False)

        If _IsInit AndAlso Not ForceInit Then Return

        MapControl.Dock = DockStyle.Fill

        If _Bars Is Nothing Then BuildBars()

        ' These visibilities are set again on every forced init, which overrides any change made
        ' to them in between.
        _Bars.IsVisible(eMapMenu.ExportMapData) = False
        _Bars.IsVisible(eMapMenu.ImportMapData) = False
        _Bars.IsVisible(eMapMenu.ZoomAll) = True
        _Bars.IsVisible(eMapMenu.ZoomGeometries) = False
        _Bars.IsVisible(eMapMenu.ZoomToFundpunkt) = False

        ' With empty texts, StatusleisteAnordnen gives these fields zero width and hides them
        ' until the map fills them.
        _StatusKarte = ""
        _StatusZoomLang = ""
        _StatusZoomKurz = ""
        _StatusKoordinaten = ""
        _StatusReferenzLang = ""
        _StatusReferenzKurz = ""

        StatusleisteAnordnen()

        picNoMap.Image = _Ressourcen.GetImage(eIcons.Globus64)
        Panel_NoMap.Dock = DockStyle.Fill
        Panel_NoMap.Visible = True

        ' This has to run before _IsInit is set, because InitMap returns early when _IsInit is
        ' True and ForceInit is False.
        InitMap(ForceInit)

        _IsInit = True

    End Sub

    ''' <summary>
    ''' Reads the stored zoom and map type, chooses the tile access mode, picks the map service
    ''' (falling back to OpenStreetMapDe), clamps the zoom to the service's range and fills the
    ''' menus. It ends by refreshing buttons and the status bar and prompting a service update.
    ''' </summary>
    Public Sub InitMap(Optional ForceInit As Boolean = False)
        ' Bei jedem InitMap wird ein neues MapView angelegt

        If _IsInit AndAlso Not ForceInit Then Return

        If _Bars Is Nothing Then BuildBars()

        Dim LastZoomStep As Integer
        Dim DefaultKartenname As String
        ' _IsLoaded stays False while the settings are applied and becomes True only near the end.
        _IsLoaded = False

        ' Karteneinstellungen laden und in den Bedienelementen übernehmen
        LastZoomStep = CInt(Registry.Get34uFormSetting(AppTitle, RegistryName, "LastZoomStep", cPointZoom.ToString))
        ' This zoom is provisional; further down it is clamped to the chosen service's
        ' Maps.MinZoom/MaxZoom.
        MapControl.Zoom = LastZoomStep

        ' The store is reset and assigned again only when IsCacheUsed. KachelzugriffFestlegen
        ' reads it, so this has to come first.
        MapControl.Verwalter.Speicher = Nothing
        If IsCacheUsed Then MapControl.Verwalter.Speicher = TileCache

        KachelzugriffFestlegen()

        With MapControl

            .Verwalter.ArbeitsspeicherNutzen = True

            ' Festlegungen übertragen
            .MinZoom = 0
            ' The range 0..17 is provisional; the service's MaxZoom and then the Maps limits
            ' replace it.
            .MaxZoom = 17

        End With

        ' Karte suchen und anzeigen, Zoomstufen ermitteln
        Dim MinZoomStep, MaxZoomStep As Integer

        ' Assigning the property to itself runs its setter again with the current value.
        IsShowKachelgrenzen = IsShowKachelgrenzen

        ' The key of OpenStreetMapDe is the default when no map type has been stored and when the
        ' stored one is excluded.
        DefaultKartenname = Kartendienste.OpenStreetMapDe.Kennung.ToString

        Try

            Dim LastKartenName As String = Registry.Get34uFormSetting(AppTitle, RegistryName, "GMap_LastMapType", DefaultKartenname)
            ' The stored key is normalised with FormatGUID_Std before it is checked against
            ' ExcludeMaps; an excluded key is replaced by the default in the registry as well.
            If ExcludeMaps.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(LastKartenName)) Then
                Registry.Save34uFormSetting(AppTitle, RegistryName, "GMap_LastMapType", DefaultKartenname)
                LastKartenName = DefaultKartenname
            End If

            ' The key "0" means no background map. In that case MapControl.Dienst keeps whatever
            ' service it already had.
            Select Case LastKartenName
                Case "0"
                    ' Leere Karte erzeugen
                    NoBackgroundMap = True

                Case Else

                    ' An unknown key falls back to OpenStreetMapDe, so a service is always
                    ' assigned in this branch.
                    Dim Dienst As WebTileProvider = Maps.Finde(LastKartenName)

                    If Dienst Is Nothing Then
                        Dienst = Kartendienste.OpenStreetMapDe
                    End If

                    MapControl.Dienst = Dienst
                    MapControl.MaxZoom = Dienst.MaxZoom
                    ' Underscores become spaces for display; for example, a name "A_B" is shown as
                    ' "A B".
                    _StatusKarte = MapControl.Dienst.Name.ToString.Replace("_", " ").Trim

                    NoBackgroundMap = False

            End Select

        Catch ex As Exception
            ' Any failure in the lookup falls back to OpenStreetMapDe; NoBackgroundMap and
            ' _StatusKarte keep their earlier values.
            MapControl.Dienst = Kartendienste.OpenStreetMapDe
        End Try

        ' Dienste begrenzen
        MaxZoomStep = Maps.MaxZoom(MapControl.Dienst.Kennung.ToString)
        MinZoomStep = Maps.MinZoom(MapControl.Dienst.Kennung.ToString)

        If MapControl.Zoom > MaxZoomStep Then MapControl.Zoom = MaxZoomStep
        If MapControl.Zoom < MinZoomStep Then MapControl.Zoom = MinZoomStep

        MapControl.MaxZoom = MaxZoomStep
        MapControl.MinZoom = MinZoomStep

        ' The hand cursor and the left mouse button are used for dragging the map.
        Cursor = Cursors.Hand
        MapControl.ZiehTaste = MouseButtons.Left

        InsertMaps()
        InsertOverlayMaps()
        SetMapPadding(False)

        ' Karte nun fertig erzeugt
        Visible = True

        ' Both flags are set before RefreshButtons and RefreshStatusBar, so those calls already
        ' see a loaded map.
        _IsLoaded = True
        _IsInitMap = True

        RefreshButtons()
        RefreshStatusBar()  ' Liest Referenzsystem aus der Karte

        ' ggf Dienst aktualisieren lassen
        DienstwahlAnstossen()

    End Sub

    ''' <summary>
    ''' With no tile store, tiles are fetched online only; with a store, access mode
    ''' AutomatischKartenspeicher is used.
    ''' </summary>
    Private Sub KachelzugriffFestlegen()

        If MapControl.Verwalter.Speicher Is Nothing Then
            MapControl.Verwalter.Zugriff = Zugriffsart.Online
        Else
            MapControl.Verwalter.Zugriff = Zugriffsart.AutomatischKartenspeicher
        End If

    End Sub


#End Region ' Steuerelement erzeugen

#Region "Status-Bar anordnen"

    ''' <summary>
    ''' Updates the connection symbol and hint, the cache field, the reference system, the map name
    ''' and the zoom, and caps the map zoom at the service's Maps.MaxZoom.
    ''' </summary>
    Private Sub RefreshStatusBar()

        Dim sProxy As String = ""
        Dim lMaxZoom As Integer

        ' Before BuildBars has run there are no items to update.
        If _Bars Is Nothing Then Return

        ' Proxy mit aufzählen
        If Proxy IsNot Nothing Then
            ' The proxy note is added to the hint only when an actual proxy object is set.
            If Proxy.Proxy IsNot Nothing Then
                sProxy = " (Proxy-Einstellungen gesetzt)"
            End If
        End If

        ' Only KartenspeicherNutzen shows the offline symbol; Online and AutomatischKartenspeicher
        ' both show the network symbol.
        Select Case MapControl.Verwalter.Zugriff

            Case Zugriffsart.KartenspeicherNutzen
                StatusSymbol(eMapMenu.stlConnection, eIcons16.Offline16)
                StatusHinweis(eMapMenu.stlConnection, "Kartenquelle", "Lade keine Kartenkacheln aus dem Internet" & sProxy)

            Case Else
                StatusSymbol(eMapMenu.stlConnection, eIcons16.Network16)
                StatusHinweis(eMapMenu.stlConnection, "Kartenquelle", "Lade Kartenkacheln aus dem Internet" & sProxy)

        End Select

        RefreshStatusBarSpeicher()

        ' Referenzsystem
        RefreshStatusBar_Referenzsystem()

        ' Karte: Name, Logo, Zoomstufen
        If MapControl.Dienst IsNot Nothing AndAlso MapControl.Visible Then
            ' The map name is shown only with a service and a visible control; otherwise the name
            ' is cleared and the layout is recomputed.
            RefreshStatusBar_MapName()
        Else
            _StatusKarte = ""
            StatusleisteAnordnen()
        End If

        ' Without a service, the control's own MaxZoom is used. The zoom is only lowered to fit
        ' here, never raised.
        lMaxZoom = If(MapControl.Dienst Is Nothing, MapControl.MaxZoom, Maps.MaxZoom(MapControl.Dienst.Kennung.ToString))

        If MapControl.Zoom > lMaxZoom Then
            MapControl.Zoom = lMaxZoom
        End If

        MapControl.MaxZoom = lMaxZoom
        RefreshStatusLabelZoom()

    End Sub

    ''' <summary>
    ''' The cache field appears only when access is not Online and the store is a DatenbankSpeicher.
    ''' Sqlite shows the file path, with an error variant; the three server dialects show icon and
    ''' connection text; any other dialect hides the field.
    ''' </summary>
    Private Sub RefreshStatusBarSpeicher()
        Dim Speicher As DatenbankSpeicher = Nothing
        Dim lIcon As eIcons16
        Dim sToolTipText As String

        ' Eine Datenbank ist in der Registry festgelegt. Prüfen, ob es geht.
        ' Und auch ob wirklich ein Datenbank-Caching aktiviert ist

        If MapControl.Verwalter.Zugriff <> Zugriffsart.Online Then
            ' TryCast yields Nothing for other store types, which hides the field below.
            Speicher = TryCast(MapControl.Verwalter.Speicher, DatenbankSpeicher)
        End If

        If Speicher Is Nothing Then
            StatusSichtbar(eMapMenu.stlCache, False)
            Return

        Else
            StatusSichtbar(eMapMenu.stlCache, True)

            ' Dialects are compared by reference with Is, so each dialect is a single shared
            ' instance.
            If Speicher.Dialekt Is SqlDialekt.Sqlite Then
                ' Datei
                Dim sDatei As String = FileCacheFolder
                ' The path gets exactly one separator; for example, "C:\Cache" becomes
                ' "C:\Cache\TileDBv3\Data.db".
                If Not sDatei.EndsWith("\") Then sDatei &= "\"
                sDatei &= "TileDBv3\Data.db"

                ' A non-blank connection error shows the error symbol, and the hint names the file
                ' used instead of the server store.
                If ServerCacheConnectionError.Trim <> "" Then
                    StatusSymbol(eMapMenu.stlCache, eIcons16.DatabaseError16)
                    StatusHinweis(eMapMenu.stlCache, "Server-Kartenspeicher nicht erreichbar", ServerCacheConnectionStringText & vbCrLf & ServerCacheConnectionError & vbCrLf & vbCrLf & "Die Kacheln werden stattdessen in der Datei abgelegt:" & vbCrLf & sDatei)
                Else
                    StatusSymbol(eMapMenu.stlCache, eIcons16.FileDatabase16)
                    StatusHinweis(eMapMenu.stlCache, "Datei-Kartenspeicher", sDatei)
                End If

                ' Returning here skips the shared icon and hint code used by the server dialects.
                Exit Sub

            ElseIf Speicher.Dialekt Is SqlDialekt.SqlServer Then
                ' SQL Server
                lIcon = eIcons16.DataBase_SQLServer
                sToolTipText = "SQL-Server Kartenspeicher"

            ElseIf Speicher.Dialekt Is SqlDialekt.Oracle Then
                ' Oracle
                lIcon = eIcons16.DataBase_Oracle
                sToolTipText = "Oracle Kartenspeicher"

            ElseIf Speicher.Dialekt Is SqlDialekt.PostgreSql Then
                ' PostGreSQL
                lIcon = eIcons16.DatabasePostgresSQL16
                sToolTipText = "PostGreSQL Kartenspeicher"

            Else
                ' An unrecognised dialect hides the cache field instead of showing a wrong symbol.
                StatusSichtbar(eMapMenu.stlCache, False)
                Exit Sub

            End If

            StatusSymbol(eMapMenu.stlCache, lIcon)
            StatusHinweis(eMapMenu.stlCache, sToolTipText, ServerCacheConnectionStringText)

        End If

    End Sub

#End Region ' Status-Bar anordnen

#Region "Status-Bar verwalten"

    ''' <summary>
    ''' Divides the current client width among the status text fields. It returns early without bars
    ''' or when the width is 0 or less, as happens before the control has a size.
    ''' </summary>
    Private Sub StatusleisteAnordnen()

        Dim lFreeWidth As Integer ' Verfügbare Breite im Menü
        Dim lSymbolAbstand As Integer ' Pixelabstand zwischen Symbolen
        Dim kgr_Symbolbreite As Integer
        Dim lKoordinatenBreite As Integer

        If _Bars Is Nothing OrElse _StatusBar Is Nothing Then Return

        lFreeWidth = MyBase.ClientSize.Width
        If lFreeWidth <= 0 Then Return

        ' The 2 logical pixels are scaled to device pixels, so the gaps follow the DPI.
        lSymbolAbstand = MyBase.LogicalToDeviceUnits(2)

        ' Verfügbare Breite ermitteln
        lFreeWidth -= MyBase.LogicalToDeviceUnits(cStatusRandRechts)
        ' The right margin is subtracted, then the symbol width plus gap for each visible
        ' fixed-size field. For example, with width 800, margin R and two visible symbols of width
        ' S, 800 - R - 2*(S+2) remains.
        For Each eStauts As eMapMenu In {eMapMenu.stlConnection, eMapMenu.stlCache, eMapMenu.stlKartenmodus}
            If _Bars.IsVisible(eStauts) Then
                lFreeWidth -= (MyBase.LogicalToDeviceUnits(cStatusSymbolBreite) + lSymbolAbstand)
            End If
        Next

        ' Koordinaten und Zoomstufe
        If _StatusKoordinaten <> "" Then
            ' The coordinates width only ever grows, and digits are normalised to 8, so the field
            ' does not jump as the values change.
            _StatusKoordinatenBreite = Math.Max(_StatusKoordinatenBreite, StatusTextbreite(StatusZiffernNormiert(_StatusKoordinaten)))
        End If
        ' Empty coordinates take no room and get no gap.
        lKoordinatenBreite = If(_StatusKoordinaten = "", 0, _StatusKoordinatenBreite)

        ' Ermittle maximal mögliche Textkombination
        Dim sReferenzText As String = ""
        Dim sZoomText As String = ""
        Dim bMitKarte As Boolean = False
        Dim lMaxKartenbreite As Integer = 0
        Dim lTextbreite As Integer
        Dim lKartenbreite As Integer

        ' Candidates run from fullest to shortest: long reference with long zoom and map, then
        ' shorter versions, down to no texts at all. The first candidate that fits wins; if none
        ' fits, the values from case 5 remain.
        For n As Integer = 0 To 5
            Select Case n
                Case 0
                    sReferenzText = _StatusReferenzLang
                    sZoomText = _StatusZoomLang
                    bMitKarte = True
                Case 1
                    sReferenzText = _StatusReferenzLang
                    sZoomText = _StatusZoomKurz
                    bMitKarte = True
                Case 2
                    sReferenzText = _StatusReferenzKurz
                    sZoomText = _StatusZoomKurz
                    bMitKarte = True
                Case 3
                    sReferenzText = _StatusReferenzKurz
                    sZoomText = _StatusZoomKurz
                    bMitKarte = False
                Case 4
                    sReferenzText = ""
                    sZoomText = _StatusZoomKurz
                    bMitKarte = False
                Case Else
                    sReferenzText = ""
                    sZoomText = ""
                    bMitKarte = False
            End Select

            ' A combination that includes the map counts as map-less when there is no map name.
            bMitKarte = bMitKarte AndAlso _StatusKarte <> ""

            ' Darstellbare Zoomstufe ermitteln
            lTextbreite = StatusFeldbedarf(sReferenzText, lSymbolAbstand) + StatusFeldbedarf(StatusZiffernNormiert(sZoomText), lSymbolAbstand) + If(lKoordinatenBreite > 0, lKoordinatenBreite + lSymbolAbstand, 0)

            ' lTextbreite is the sum of the reference, zoom and coordinates needs, each with its
            ' own gap.
            If bMitKarte Then
                kgr_Symbolbreite = StatusTextbreite(_StatusKarte) ' Die normale Symbolbreite
                ' The map gets the space left over, capped at its natural width. It is accepted if
                ' that is at least the smaller of its natural width and the scaled minimum; for
                ' example, free 600, texts 350 and natural 300 give min(248, 300) = 248.
                lKartenbreite = Math.Min(lFreeWidth - lTextbreite - lSymbolAbstand, kgr_Symbolbreite)

                If lKartenbreite >= Math.Min(kgr_Symbolbreite, MyBase.LogicalToDeviceUnits(cStatusKarteMindestbreite)) Then
                    Exit For
                End If
            Else
                ' Without a map, a combination is accepted as soon as the texts alone fit.
                If lTextbreite <= lFreeWidth Then
                    Exit For
                End If
            End If
        Next

        ' If the chosen combination has no map, the width is 0 and StatusGekuerzt returns "", so
        ' the map field is hidden.
        If Not bMitKarte Then
            lKartenbreite = 0
        End If

        ' StatusLabels setzen
        Dim aStat As (Id As eMapMenu, Text As String, Breite As Integer)() = {
            (eMapMenu.stlReferenzsystem, sReferenzText, If(sReferenzText = "", 0, StatusTextbreite(sReferenzText))),
            (eMapMenu.stlMap, StatusGekuerzt(_StatusKarte, lKartenbreite), lKartenbreite),
            (eMapMenu.stlCoordinates, _StatusKoordinaten, lKoordinatenBreite),
            (eMapMenu.stlZoom, sZoomText, If(sZoomText = "", 0, StatusTextbreite(StatusZiffernNormiert(sZoomText))))
        }
        ' The first pass only checks whether any visibility or width changes, so
        ' BeginUpdate/EndUpdate wraps the second pass only when there is something to do.
        Dim bUpdate As Boolean = False

        For Each StatLabel In aStat
            Dim barLabel As BarStaticItem = TryCast(_Bars.GetBarItem(StatLabel.Id), BarStaticItem)
            If barLabel Is Nothing Then Continue For
            ' A field is shown only when it has both a positive width and non-empty text.
            Dim bZeigen As Boolean = StatLabel.Breite > 0 AndAlso StatLabel.Text <> ""

            If (barLabel.Visibility = DevExpress.XtraBars.BarItemVisibility.Always) <> bZeigen Then bUpdate = True
            If bZeigen AndAlso barLabel.Width <> StatLabel.Breite Then bUpdate = True
        Next

        If bUpdate Then
            _Bars.Manager.BeginUpdate()
        End If

        Try

            For Each StatLabel In aStat
                Dim barLabel As BarStaticItem = TryCast(_Bars.GetBarItem(StatLabel.Id), BarStaticItem)
                If barLabel Is Nothing Then Continue For
                Dim bZeigen As Boolean = StatLabel.Breite > 0 AndAlso StatLabel.Text <> ""

                If bZeigen Then
                    If barLabel.Width <> StatLabel.Breite Then barLabel.Width = StatLabel.Breite
                    If barLabel.Caption <> StatLabel.Text Then barLabel.Caption = StatLabel.Text
                End If
                ' Anordnen=False keeps StatusSichtbar from calling this method again from inside
                ' its own loop.
                StatusSichtbar(StatLabel.Id, bZeigen, False)
            Next

        Finally
            ' Finally pairs EndUpdate with BeginUpdate even if setting an item throws.
            If bUpdate Then _Bars.Manager.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Measures with the default menu font and no padding, plus 10 logical pixels of slack, scaled
    ''' to the DPI.
    ''' </summary>
    Private Function StatusTextbreite(ByVal sText As String) As Integer
        Return System.Windows.Forms.TextRenderer.MeasureText(sText, AppearanceObject.DefaultMenuFont, Size.Empty, TextFormatFlags.NoPadding).Width + MyBase.LogicalToDeviceUnits(10)
    End Function

    ''' <summary>
    ''' Empty text needs no width and no gap.
    ''' </summary>
    Private Function StatusFeldbedarf(ByVal sText As String, ByVal lAbstand As Integer) As Integer
        If sText = "" Then
            Return 0
        Else
            Return StatusTextbreite(sText) + lAbstand
        End If
    End Function

    ''' <summary>
    ''' Every digit becomes 8, so the measured width depends only on the digit count; for example,
    ''' "1:250" is measured as "8:888".
    ''' </summary>
    Private Shared Function StatusZiffernNormiert(sText As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(sText, "\d", "8")
    End Function

    ''' <summary>
    ''' Returns the text unchanged if it fits. Otherwise it drops one character at a time, trimming
    ''' trailing spaces, until the text plus "…" fits, and returns "" if nothing fits. Only the last
    ''' text and width pair is cached.
    ''' </summary>
    Private Function StatusGekuerzt(ByVal sText As String, ByVal lBreite As Integer) As String
        ' Abgekürzt zurückgeben, falls Textlänge zu groß
        If sText = "" OrElse lBreite <= 0 Then
            Return ""
        ElseIf StatusTextbreite(sText) <= lBreite Then
            Return sText
        ElseIf _StatusGekuerztText = sText AndAlso _StatusGekuerztBreite = lBreite Then
            Return _StatusGekuerzt
        End If

        Dim sSzene As String = sText

        ' Each step measures the text again, so the cost grows with the number of characters
        ' removed.
        Do Until sSzene.Length <= 0 OrElse StatusTextbreite(sSzene & "…") <= lBreite
            sSzene = sSzene.Substring(0, sSzene.Length - 1).TrimEnd
        Loop

        _StatusGekuerztText = sText
        _StatusGekuerztBreite = lBreite
        _StatusGekuerzt = If(sSzene = "", "", sSzene & "…")
        Return _StatusGekuerzt

    End Function

    ''' <summary>
    ''' The last icon per id is kept in _StatusSymbole, so the image is fetched and set only when it
    ''' changes.
    ''' </summary>
    Private Sub StatusSymbol(ByVal eId As eMapMenu, ByVal eBild As eIcons16)
        If _Bars Is Nothing Then Exit Sub

        Dim eAlt As eIcons16

        If _StatusSymbole.TryGetValue(eId, eAlt) AndAlso eAlt = eBild Then Exit Sub
        _StatusSymbole(eId) = eBild
        _Bars.SetImage(eId, _Ressourcen.GetImage(eBild))
    End Sub

    ''' <summary>
    ''' Title and text are compared as one string joined by a line feed; SetHint runs only when that
    ''' string changes.
    ''' </summary>
    Private Sub StatusHinweis(ByVal eId As eMapMenu, ByVal sTitel As String, ByVal sText As String)

        If _Bars Is Nothing Then Exit Sub

        Dim sAlt As String = Nothing
        Dim sNeu As String = sTitel & vbLf & sText

        If _StatusHinweise.TryGetValue(eId, sAlt) AndAlso sAlt = sNeu Then Exit Sub
        _StatusHinweise(eId) = sNeu

        _Bars.SetHint(eId, sTitel, sText)
    End Sub

    ''' <summary>
    ''' Does nothing when the visibility is unchanged. By default it re-lays out the bar, since a
    ''' shown or hidden field changes the free width.
    ''' </summary>
    Private Sub StatusSichtbar(ByVal eId As eMapMenu, ByVal bSichtbar As Boolean, Optional Anordnen As Boolean = True)

        If _Bars Is Nothing Then Exit Sub
        If _Bars.IsVisible(eId) = bSichtbar Then Exit Sub
        _Bars.IsVisible(eId) = bSichtbar
        If Anordnen Then StatusleisteAnordnen()

    End Sub

#End Region ' Status-Bar verwalten

#Region "MapControl"

    ''' <summary>
    ''' Any resize redistributes the status bar width.
    ''' </summary>
    Private Sub MapViewer_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        StatusleisteAnordnen()
    End Sub

    ''' <summary>
    ''' Only a left click raises ItemClicked, passing the marker's Tag; polygons and routes below
    ''' behave the same way.
    ''' </summary>
    Private Sub MapControl_OnMarkerClick(item As Markierung, e As MouseEventArgs) Handles MapControl.MarkierungGeklickt
        Select Case e.Button
            Case MouseButtons.Left
                RaiseEvent ItemClicked(item.Tag)
        End Select

    End Sub

    Private Sub MapControl_OnMarkerEnter(item As Markierung) Handles MapControl.MarkierungBetreten

        ' When tooltips are off, _Timer_ToolTip stays empty, while the hovered tag is still
        ' recorded.
        _LastItemTag = item.Tag
        _Timer_ToolTip = ""

        If IsShowToolTips Then
            _Timer_ToolTip = item.Hinweis.Trim
        End If

    End Sub

    Private Sub MapControl_OnMarkerLeave(item As Markierung) Handles MapControl.MarkierungVerlassen

        ' The tag is cleared only if it still belongs to this item (reference compare), so a late
        ' leave does not wipe the tag of an item entered since.
        If _LastItemTag Is item.Tag Then _LastItemTag = Nothing

        _Timer_ToolTip = ""
        ToolTipController.HideHint()

    End Sub

    Private Sub MapControl_OnPolygonClick(item As Vieleck, e As MouseEventArgs) Handles MapControl.VieleckGeklickt
        Select Case e.Button
            Case MouseButtons.Left
                RaiseEvent ItemClicked(item.Tag)
        End Select

    End Sub

    ''' <summary>
    ''' Polygons and routes record the hovered tag but set no tooltip text.
    ''' </summary>
    Private Sub MapControl_OnPolygonEnter(item As Vieleck) Handles MapControl.VieleckBetreten

        _LastItemTag = item.Tag

    End Sub

    Private Sub MapControl_OnPolygonLeave(item As Vieleck) Handles MapControl.VieleckVerlassen

        If _LastItemTag Is item.Tag Then _LastItemTag = Nothing

    End Sub

    Private Sub MapControl_OnRouteClick(item As Linienzug, e As MouseEventArgs) Handles MapControl.LinienzugGeklickt
        Select Case e.Button
            Case MouseButtons.Left
                RaiseEvent ItemClicked(item.Tag)
        End Select

    End Sub

    Private Sub MapControl_OnRouteEnter(item As Linienzug) Handles MapControl.LinienzugBetreten

        _LastItemTag = item.Tag

    End Sub

    Private Sub MapControl_OnRouteLeave(item As Linienzug) Handles MapControl.LinienzugVerlassen

        If _LastItemTag Is item.Tag Then _LastItemTag = Nothing

    End Sub

    Private Sub MapControl_OnTileLoadComplete() Handles MapControl.LadenBeendet
        ' A full garbage collection runs after each finished tile load, then the map-mode field is
        ' updated.
        System.GC.Collect()
        RefreshStatusBar_Kartenmodus()

    End Sub

    Private Sub MapControl_OnTileLoadStart() Handles MapControl.LadenBegonnen
        ' The event is raised first; the status bar refresh then shows the current access mode,
        ' cache and zoom.
        RaiseEvent OnTileLoadStart()
        RefreshStatusBar()
    End Sub

#End Region ' Maps


End Class
