' Handles the MapViewer's background map services, status bar texts and object picking on the map.
' A menu click runs through SelectMapType into SetMapProvider, which switches the service, applies
' its zoom limits, refreshes the status bar and, for a WMS group service, restarts a one-shot
' timer. The timer's tick picks the group member that fits the current extent, and the shared
' _DienstwahlLaeuft flag keeps that choice from running twice at once. Mouse clicks and moves feed
' the identify and select routines, which test polygons, lines and markers of every overlay and
' hand their hits on through the ItemsIdentify or ItemsSelected events.
Imports System.Threading

Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.Utils

Imports NetTopologySuite.Geometries

Imports NORNERIO.Standard.WebTile.Kacheln
Imports NORNERIO.Standard.WebTile.Provider
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Steuerung
Imports NORNERIO.Standard.GIS.Components.Koordinatensystem
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.GIS.Events
Imports NORNERIO.Standard.GIS.WebTile

Partial Public Class MapViewer
  Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Kartendienste-Menü"
  ''' <summary>
  ''' Walks a menu level recursively and returns True when it, or any nested sub-menu, holds the
  ''' checked entry of the active and visible provider. A sub-menu gets the map service glyph only
  ''' when it contains that entry, so the glyph marks the path down to the current map.
  ''' </summary>
  Private Function SetMapMenuChecks(oLinks As DevExpress.XtraBars.BarItemLinkCollection) As Boolean
    Dim bRet As Boolean = False
    For Each oLink As DevExpress.XtraBars.BarItemLink In oLinks
      Dim oItem As DevExpress.XtraBars.BarItem = oLink.Item
      If TypeOf oItem Is DevExpress.XtraBars.BarSubItem Then
        Dim oSubItem As DevExpress.XtraBars.BarSubItem = DirectCast(oItem, BarSubItem)
        If SetMapMenuChecks(oSubItem.ItemLinks) Then
          oSubItem.Glyph = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Kartendienst_24)
          bRet = True
        Else
          oSubItem.Glyph = Nothing
        End If
      ElseIf TypeOf oItem Is DevExpress.XtraBars.BarCheckItem Then
        Dim oBarCheckItem As DevExpress.XtraBars.BarCheckItem = DirectCast(oItem, BarCheckItem)
        If TypeOf oBarCheckItem.Tag Is WebTileProvider Then
          Dim oDienst As WebTileProvider = DirectCast(oBarCheckItem.Tag, WebTileProvider)
          ' Each provider entry is first made visible and unchecked, so entries hidden or checked
          ' by an earlier run are reset before the exclusion test and the active-service test run
          ' again.
          _Bars.SetVisible(oBarCheckItem, True)

          oBarCheckItem.Checked = False
          ' ExcludeMaps is compared against the provider id in the same standard GUID format, so
          ' both sides must be formatted with FormatGUID_Std for a match.
          If Me.ExcludeMaps.Contains(FormatGUID_Std(oDienst.Kennung.ToString())) Then
            _Bars.SetVisible(oBarCheckItem, False)
          End If

          ' An entry is checked only while the map control is visible. With the map hidden, no
          ' provider entry is checked and the function returns False for this entry.
          If oDienst.Kennung = Me.MapControl.Dienst.Kennung AndAlso Me.MapControl.Visible Then
            oBarCheckItem.Checked = True
            bRet = True
          End If
        ElseIf oBarCheckItem.Tag IsNot Nothing Then
          ' Entries whose tag is not a provider carry a string. "Kein Hintergrund" mirrors the
          ' _NoBackgroundMap state.
          Select Case oBarCheckItem.Tag.ToString()
            Case "Kein Hintergrund"
              oBarCheckItem.Checked = _NoBackgroundMap
          End Select
        End If
      End If
    Next
    Return bRet
  End Function

  ''' <summary>
  ''' Group members are chosen before the new service is assigned. bClear records whether the
  ''' current extent misses the provider's valid area; only then is the view moved to the provider's
  ''' extent at the end. In the shown code the return value is always empty, and SelectMapType
  ''' treats any non-empty text as an error message.
  ''' </summary>
  Public Function SetMapProvider(oMapProvider As WebTileProvider) As String
    Dim bClear As Boolean = False
    DienstwahlVorbereiten(oMapProvider)
    If Not Me.MapControl.Ausschnitt.Schneidet(oMapProvider.Gueltig) Then
      bClear = True
    End If

    ' Local tile providers get the fixed access mode NurServerNutzen. Every other provider has its
    ' tile access set by KachelzugriffFestlegen.
    If TypeOf oMapProvider Is OertlicherKachelProvider Then
      MapControl.Verwalter.Zugriff = Zugriffsart.NurServerNutzen
    Else
      KachelzugriffFestlegen()
    End If

    Me.MapControl.Dienst = oMapProvider
    ' The remembered display coordinate system is dropped whenever the service changes. Each
    ' timer-driven group choice drops it again.
    AnzeigesystemVergessen()

    ' Stores the provider id under "GMap_LastMapType" so the last chosen background can be found
    ' again.
    Registry.Save34uFormSetting(AppTitle, RegistryName, "GMap_LastMapType", oMapProvider.Kennung.ToString())
    Dim iMaxZoom As Integer = oMapProvider.MaxZoom
    Dim iMinZoom As Integer = oMapProvider.MinZoom
    UebernimmZoomgrenzen(iMinZoom, iMaxZoom)

    ' Cached WMS overlay images are cleared, so each overlay is fetched again over the new
    ' background.
    For iIndex As Integer = 0 To Me.WMSServices.Count - 1
      Me.WMSServices(iIndex).ClearImage
    Next

    If bClear Then
      Me.ZoomToProviderExtent()
    End If

    Me.RefreshStatusBar()
    Me.RefreshStatusBar_MapName

    Me.RefreshButtons()
    ' Runs last, once the new service is assigned, because it only starts the timer when
    ' MapControl.Dienst is already a group service.
    DienstwahlAnstossen()

    Return ""
  End Function

  ''' <summary>
  ''' Debounce timer for choosing a group member. Each restart postpones the tick, so a burst of
  ''' drags leads to a single choice.
  ''' </summary>
  Private WithEvents _TimerDienstwahl As New System.Windows.Forms.Timer

  ''' <summary>
  ''' Created on first use for Deutschland and then reused by every member choice and every state
  ''' lookup.
  ''' </summary>
  Private ReadOnly Property Bundeslandkunde() As clsBundesland
    Get
      If _Bundeslandkunde Is Nothing Then
        _Bundeslandkunde = New clsBundesland(eBundeslaender.Deutschland)
      End If
      Return _Bundeslandkunde
    End Get
  End Property

  ''' <summary>
  ''' Übernimmt neue Zoomgrenzen und gibt sie an die Karte durch.
  ''' </summary>
  ''' <param name="MinStufe">Kleinster bekannter Dienst-Zoom</param>
  ''' <param name="MaxStufe">Größter bekannter Dienst-Zoom</param>
  Private Sub UebernimmZoomgrenzen(MinStufe As Integer, MaxStufe As Integer)
    ' Max equal to or below Min leaves the old limits untouched; for example Min 5 and Max 5
    ' change nothing. The current zoom is clamped before the limits are set, so zoom 20 with Max
    ' 18 becomes 18.
    If MapControl Is Nothing Then Return
    If MaxStufe <= MinStufe Then Return
    If MapControl.Zoom > MaxStufe Then
      MapControl.Zoom = MaxStufe
    End If
    If MapControl.Zoom < MinStufe Then
      MapControl.Zoom = MinStufe
    End If
    MapControl.MaxZoom = MaxStufe
    MapControl.MinZoom = MinStufe
  End Sub

  ''' <summary>
  ''' Picks a group member at once, for the current extent and control size. It returns early for
  ''' non-groups, before the control has loaded, while a choice is already running, or when the
  ''' extent is empty or has no width or height.
  ''' </summary>
  Private Sub DienstwahlVorbereiten(Dienst As WebTileProvider)
    Dim oGruppe As clsWMSGruppenDienst = TryCast(Dienst, clsWMSGruppenDienst)
    If oGruppe Is Nothing Then Return
    If MapControl Is Nothing Then Return
    If _DienstwahlLaeuft Then Return
    If _IsLoaded = False Then Return
    Dim oAusschnitt As RechteckLatLng = MapControl.Ausschnitt
    If oAusschnitt = RechteckLatLng.Leer OrElse oAusschnitt.Breite <= 0 OrElse oAusschnitt.Hoehe <= 0 Then Return

    _DienstwahlLaeuft = True
    Try
      Try
        Dim eWechsel As clsWMSGruppenDienst.eWechsel = oGruppe.Aktualisiere(oAusschnitt,
                                                                            MapControl.Width, MapControl.Height,
                                                                            Bundeslandkunde, MassgeblichesBundesland,
                                                                            False)
        ' The raster is rebuilt only if the group is already the active service. From
        ' SetMapProvider the group is assigned after this call, so a first selection is not
        ' rebuilt here.
        If eWechsel = clsWMSGruppenDienst.eWechsel.MitProjektion AndAlso
            Object.ReferenceEquals(MapControl.Dienst, oGruppe) Then
          ' Anzeige neu aufbauen mit Ausschnitt bitte:
          MapControl.RasterErneuern(oAusschnitt)
        End If
      Catch ex As Exception
        ' Keine Ausnahme durchlassen. In diesem Bereich im Hintergrund...
      End Try
    Finally
      ' Reset in Finally, so a failing Aktualisiere cannot leave the flag set and block all later
      ' choices.
      _DienstwahlLaeuft = False
    End Try
  End Sub

  ''' <summary>
  ''' Only loaded controls showing a group service schedule a choice. Stop followed by Start
  ''' restarts the full interval.
  ''' </summary>
  Private Sub DienstwahlAnstossen()
    If _IsLoaded = False Then Return
    If _DienstwahlLaeuft Then Return
    If MapControl Is Nothing Then Return
    If TypeOf MapControl.Dienst IsNot clsWMSGruppenDienst Then
      Return
    End If
    _TimerDienstwahl.Stop()
    _TimerDienstwahl.Start()
  End Sub

  ''' <summary>
  ''' Stopping first makes each Start produce at most one tick.
  ''' </summary>
  Private Sub TimerDienstwahl_Tick(sender As Object, e As EventArgs) Handles _TimerDienstwahl.Tick
    _TimerDienstwahl.Stop()
    If _DienstwahlLaeuft Then Return
    If MapControl Is Nothing Then Return
    Dim oGruppe As clsWMSGruppenDienst = TryCast(MapControl.Dienst, clsWMSGruppenDienst)
    If oGruppe Is Nothing Then Return
    Dim oAusschnitt As RechteckLatLng = MapControl.Ausschnitt
    If oAusschnitt = RechteckLatLng.Leer OrElse oAusschnitt.Breite <= 0 OrElse oAusschnitt.Hoehe <= 0 Then
      ' An unusable extent is recorded in the group as a note, and no member is chosen.
      oGruppe.MerkeVonAussen("Nicht gewählt: der Kartenausschnitt taugt nicht als Grundlage.")
      Return
    End If

    _DienstwahlLaeuft = True
    Dim oAusschnittErste As RechteckLatLng = oAusschnitt
    Try
      Try
        Select Case oGruppe.Aktualisiere(oAusschnittErste,
                                         MapControl.Width, MapControl.Height,
                                         Bundeslandkunde, MassgeblichesBundesland,
                                         False)
          ' NurDienst means only the member changed. Its zoom limits are taken over, tiles are
          ' reloaded and the map name is updated. MitProjektion rebuilds the raster for the extent
          ' that was used for the choice. Any other result does nothing here beyond the Finally
          ' block.
          Case clsWMSGruppenDienst.eWechsel.NurDienst
            UebernimmZoomgrenzen(oGruppe.MinZoom, oGruppe.MaxZoom)
            MapControl.NeuLaden()
            MapControl.Invalidate()
            RefreshStatusBar_MapName()
          Case clsWMSGruppenDienst.eWechsel.MitProjektion
            MapControl.RasterErneuern(oAusschnittErste)
            RefreshStatusBar_MapName()
        End Select
      Catch ex As Exception
        ' Keine Ausnahme durchlassen. In diesem Bereich im Hintergrund...
      End Try
    Finally
      ' Runs on every path, errors included. It clears the flag, forgets the display system, shows
      ' the reference system again and redraws unless the control is disposed.
      _DienstwahlLaeuft = False
      AnzeigesystemVergessen()
      RefreshStatusBar_Referenzsystem()
      If Me.IsDisposed = False AndAlso MapControl IsNot Nothing Then MapControl.Invalidate()
    End Try
  End Sub

  ''' <summary>
  ''' Finds the state at the map centre using WGS84 coordinates, with X = Lng and Y = Lat. A centre
  ''' of exactly 0/0 counts as unset. A result of 0 or None, and any exception, fall back to
  ''' Deutschland.
  ''' </summary>
  Private Function MassgeblichesBundesland() As eBundeslaender
    Try
      Dim oCenter As PunktLatLng = MapControl.Position
      If oCenter.Lat <> 0 OrElse oCenter.Lng <> 0 Then
        Dim p As New NetTopologySuite.Geometries.Coordinate(oCenter.Lng, oCenter.Lat)
        Dim eBL As eBundeslaender = Bundeslandkunde.BundeslandFromPoint(p, New clsCoordinateSystems().GetProj4String(cEPSGWGS))
        If eBL <> 0 AndAlso eBL <> eBundeslaender.None Then
          Return eBL
        End If
      End If
    Catch ex As Exception

    End Try
    Return eBundeslaender.Deutschland
  End Function

  ''' <summary>
  ''' When the control reports the full-frame image as unusable, the current member is discarded and
  ''' a new choice is scheduled.
  ''' </summary>
  Private Sub MapControl_VollbildUnbrauchbar() Handles MapControl.VollbildUnbrauchbar
    Dim oGruppe As clsWMSGruppenDienst = TryCast(MapControl.Dienst, clsWMSGruppenDienst)
    If oGruppe Is Nothing Then Return
    oGruppe.VerwirfAktuellen(False)
    DienstwahlAnstossen()
  End Sub
  Private Sub MapControl_KarteGezogen() Handles MapControl.KarteGezogen
    DienstwahlAnstossen()
  End Sub

  ''' <summary>
  ''' The timer is stopped and disposed together with the control, so no tick reaches a disposed
  ''' viewer.
  ''' </summary>
  Private Sub MapViewer_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
    _TimerDienstwahl.Stop()
    _TimerDienstwahl.Dispose()
  End Sub

#End Region


#Region "Statusleiste"
  ''' <summary>
  ''' The long text is the system name. The short text is "EPSG: " plus the code when the code is
  ''' positive; for example 25832 gives "EPSG: 25832". Otherwise the short text is the long text. A
  ''' changed long name resets _StatusKoordinatenBreite to 0 before StatusleisteAnordnen lays out
  ''' the bar.
  ''' </summary>
  Private Sub RefreshStatusBar_Referenzsystem()
    If _Bars Is Nothing Then Return

    Dim oKoord As clsCoordinateSystem = Anzeigesystem
    Dim sNewLong As String = If(oKoord Is Nothing, "", oKoord.Name)
    Dim sNewShort As String = If(oKoord Is Nothing OrElse oKoord.EPSG <= 0, sNewLong, "EPSG: " & oKoord.EPSG)

    Dim bRedraw As Boolean = (sNewLong <> _StatusReferenzLang)

    If bRedraw Then
      _StatusKoordinatenBreite = 0
    End If
    _StatusReferenzLang = sNewLong
    _StatusReferenzKurz = sNewShort

    StatusleisteAnordnen()
  End Sub
  ''' <summary>
  ''' Shows one of three states: no service, a full-frame WMS service, or a tile service together
  ''' with its count of visible tiles.
  ''' </summary>
  Private Sub RefreshStatusBar_Kartenmodus()
    If _Bars Is Nothing OrElse Me.MapControl Is Nothing Then Return
    Dim oDienst As WebTileProvider = Me.MapControl.Dienst
    If oDienst Is Nothing Then
      StatusSymbol(eMapMenu.stlKartenmodus, RessourcenFiles.eIcons16.Add_24)
      StatusHinweis(eMapMenu.stlKartenmodus, "Kartenherkunft", "Es ist kein Kartendienst aktiv.")
    Else
      If oDienst.LiefertVollbild Then
        Dim sKarte As String = oDienst.Name.Trim()
        Dim oGruppe As clsWMSGruppenDienst = TryCast(oDienst, clsWMSGruppenDienst)
        If oGruppe IsNot Nothing Then
          ' For a group, the title of the chosen member replaces the group's own name.
          If oGruppe.Gewaehlt IsNot Nothing Then
            sKarte = oGruppe.Gewaehlt.Titel.Trim()
          End If
        End If
        StatusSymbol(eMapMenu.stlKartenmodus, RessourcenFiles.eIcons16.WMS_24)
        StatusHinweis(eMapMenu.stlKartenmodus, "WMS-Dienst", "Das Kartenbild wird bei jedem Ausschnitt neu vom Dienst gezeichnet: " & sKarte & "." & Environment.NewLine & "Anklicken zeigt die zuletzt aufgerufene Adresse.")
      Else
        StatusSymbol(eMapMenu.stlKartenmodus, RessourcenFiles.eIcons16.Kacheldienst_24)
        StatusHinweis(eMapMenu.stlKartenmodus, "Kacheldienst", oDienst.Name.Trim() & ", " & MapControl.SichtbareKacheln.ToString() & " Kacheln auf der Fläche." & Environment.NewLine & "Anklicken zeigt die Einzelheiten.")
      End If
    End If
  End Sub

  ''' <summary>
  ''' Builds the provenance text from the service, the zoom, the visible tiles and the tile URL at
  ''' the map centre. It then shows that text in a read-only 700 x 300 dialog.
  ''' </summary>
  Private Sub ZeigeKartenherkunft()
    If Me.MapControl Is Nothing OrElse Me.MapControl.Dienst Is Nothing Then Return
    Dim sTitle As String = "Herkunft des Kartenbildes"
    Dim sMeldung As String = clsWebTileDienste.Kartenherkunft(Me.MapControl.Dienst, Me.MapControl.Zoom, Me.MapControl.SichtbareKacheln, GetTileUrl(Me.MapControl.Position))

    Using oDlg As New NORNERIO.Standard.Components.Forms.frmInputExt
      With oDlg
        .Text = sTitle
        .Caption = sTitle
        .Value = sMeldung
        .IsReadOnly = True
        .Height = 300
        .Width = 700
        .IsSelectOnShow = False
        .ShowDialog(Me)
      End With
    End Using
  End Sub

  ''' <summary>
  ''' Underscores become spaces. For a group, the chosen member's title is appended; for example
  ''' "Top_Karte" with member "X" gives "Top Karte - X". With no chosen member but a fallback
  ''' service, " - Ersatzkarte: " and the fallback's name are appended.
  ''' </summary>
  Private Sub RefreshStatusBar_MapName()
    If _Bars Is Nothing OrElse Me.MapControl Is Nothing Then Return
    If Me.MapControl.Dienst Is Nothing Then Return
    Me.RefreshStatusBar_Kartenmodus()

    Dim sNewMapname As String = Me.MapControl.Dienst.Name.ToString().Replace("_", " ").Trim

    Dim oWMSDienst As clsWMSGruppenDienst = TryCast(Me.MapControl.Dienst, clsWMSGruppenDienst)
    If oWMSDienst IsNot Nothing Then
      If oWMSDienst.Gewaehlt IsNot Nothing Then
        ' Derzeit als Ersatz angezeigt? Dann gesondert anzeigen.
        sNewMapname &= If(oWMSDienst.IstErsatzkarte,
                          " - Ersatzkarte: ",
                          " - ") &
                          oWMSDienst.Gewaehlt.Titel.Trim()
      ElseIf oWMSDienst.Rueckfalldienst IsNot Nothing Then
        sNewMapname &= " - Ersatzkarte: " & oWMSDienst.Rueckfalldienst.Name.Trim()
      End If
    End If

    _StatusKarte = sNewMapname
    StatusleisteAnordnen()
  End Sub
#End Region


#Region "Overlays"
  ''' <summary>
  ''' The item's tag is the overlay key. Clicking switches the tool to Pan and flips that overlay's
  ''' visibility.
  ''' </summary>
  Private Sub SelectOverlay(sender As Object, e As ItemClickEventArgs)
    Dim oItem As BarItem = e.Item
    If oItem Is Nothing OrElse oItem.Tag Is Nothing Then
    Else
      Me.MapFunction = eMapFunction.Pan
      Me.IsOverlayVisible(oItem.Tag.ToString) = Not Me.IsOverlayVisible(oItem.Tag.ToString())
    End If
  End Sub
#End Region

#Region "Kartenwahl"
  ''' <summary>
  ''' The tag "Kein Hintergrund" hides the background. Any other tag is cast to WebTileProvider. A
  ''' non-empty message from SetMapProvider shows a warning and switches to no background.
  ''' </summary>
  Private Sub SelectMapType(sender As Object, e As ItemClickEventArgs)
    Dim oItem As BarItem = e.Item
    If oItem Is Nothing OrElse oItem.Tag Is Nothing Then
    Else
      Select Case oItem.Tag.ToString()
        Case "Kein Hintergrund"
          Me.MapFunction = eMapFunction.Pan
          Me.ZeigeOhneHintergrund()
          Return
      End Select

      Me.MapFunction = eMapFunction.Pan
      Dim oProv As WebTileProvider = DirectCast(oItem.Tag, WebTileProvider)
      Me.NoBackgroundMap = False
      Dim sMsg As String = Me.SetMapProvider(oProv)
      If sMsg.Trim <> "" Then
        NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Hintergrundkarte nicht verfügbar", sMsg, _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Me.NoBackgroundMap = True
        Me.RefreshStatusBar()
        Me.RefreshButtons()
      End If
    End If
  End Sub
#End Region

#Region "Identify Items"

#Region "Maus wird geklickt"
  ''' <summary>
  ''' The click is turned into a map coordinate before MouseClicked is raised, so a subscriber can
  ''' cancel it. Only the left button acts. While _LastItemTag is set, pan and zoom clicks are
  ''' ignored.
  ''' </summary>
  Private Sub MapControl_MouseClick(sender As Object, e As MouseEventArgs) Handles MapControl.MouseClick
    Dim oPoint As PunktLatLng = Me.MapControl.NachKoordinate(e.X, e.Y)
    Dim bCancel As Boolean = False
    RaiseEvent MouseClicked(e.Button, bCancel)
    If bCancel Then Return
    Select Case e.Button
      Case Windows.Forms.MouseButtons.Left
        Select Case Me._MapFunction
          Case eMapFunction.SelectItems
            Me.DoSelectItems(oPoint, New System.Drawing.Point(e.X, e.Y))
          Case eMapFunction.Pan
            If _LastItemTag Is Nothing = False Then Return
            Me.MapControl.Position = oPoint
          Case eMapFunction.ZoomIn
            If _LastItemTag Is Nothing = False Then Return
            Me.MapControl.Position = oPoint
            Me.MapControl.Zoom += 1
          Case eMapFunction.ZoomOut
            If _LastItemTag Is Nothing = False Then Return
            Me.MapControl.Position = oPoint
            Me.MapControl.Zoom -= 1
        End Select

    End Select
  End Sub

  ''' <summary>
  ''' Bounding box in Lng/Lat order. A Nothing or empty list gives a null envelope, which intersects
  ''' nothing, so such objects never pass the prefilter.
  ''' </summary>
  Private Shared Function Huelle(Punkte As List(Of PunktLatLng)) As Envelope
    Dim oRet As New Envelope
    If Punkte Is Nothing Then
    Else
      For Each oP As PunktLatLng In Punkte
        oRet.ExpandToInclude(oP.Lng, oP.Lat)
      Next
    End If
    Return oRet
  End Function

#End Region

#Region "..WMS"
  ''' <summary>
  ''' Queries each visible WMS overlay, in IDSort order, at the given pixel. NurKey limits the query
  ''' to one overlay key, compared trimmed and without regard to case. A DataTable result gives one
  ''' item per row; any other non-Nothing result gives one item holding its text. The event is
  ''' raised even when nothing was found.
  ''' </summary>
  Private Sub DoIdentifyItemsWMS(oPointLocal As System.Drawing.Point, Optional NurKey As String = "")
    Dim oRet As New List(Of udtIdentifyItem)
    Dim sTx As String = ""
    Dim iX As Integer = oPointLocal.X
    Dim iY As Integer = oPointLocal.Y
    ' Einen Aufruf des Dienstes und Rückgabe der Attributwerte
    Dim ret As Object
    Dim sKeys As List(Of String) = Me.WMSServices.GetWMSServiceKeysSortedByIDSort
    For Each sKey As String In sKeys
      If NurKey.Trim <> "" Then
        ' Nur eine Ebene abrufen.
        If Not String.Equals(sKey.Trim, NurKey.Trim, StringComparison.OrdinalIgnoreCase) Then
          Continue For
        End If
      End If
      If Not Me.IsOverlayVisible(sKey) Then
        Continue For
      End If
      Dim oService As clsWMSService = Me.WMSServices.GetWMSServiceByKey(sKey)
      ret = oService.GetFeatureInfoData(iX, iY)

      If ret Is Nothing Then
        Continue For
      ElseIf TypeOf ret Is DataTable Then
        With DirectCast(ret, DataTable)
          For Each oRow As DataRow In .Rows
            Dim oItem As New udtIdentifyItem
            oItem.LayerKey = sKey
            oItem.Item = oRow
            oItem.GUID = ""
            oItem.Caption = oService.Layer
            oItem.Type = "GetFeatureInfoItem"
            oRet.Add(oItem)
          Next
        End With
      Else
        Dim oItem As New udtIdentifyItem
        oItem.LayerKey = sKey
        oItem.Item = ret.ToString
        oItem.GUID = ""
        oItem.Caption = oService.Layer
        oItem.Type = "GetFeatureInfoItem"
        oRet.Add(oItem)
      End If
    Next
    ' Übergeben zur weiteren Bearbeitung
    RaiseEvent ItemsIdentify(oRet)
  End Sub
#End Region

#Region "..Grafik"
  ''' <summary>
  ''' A start point of exactly 0/0 turns the rectangle into the end point alone. The Envelope
  ''' constructor orders both corners, so the drag direction does not matter.
  ''' </summary>
  Private Sub DoIdentifyItems(oGeoPointStart As PunktLatLng, oGeoPointEnde As PunktLatLng, oPointLocal As System.Drawing.Point)
    Dim oRet As New List(Of udtIdentifyItem)
    Dim oVieleck As Vieleck
    Dim oGeom As NetTopologySuite.Geometries.Geometry
    Dim oPoly As NetTopologySuite.Geometries.Polygon
    Dim oGeomLinie As NetTopologySuite.Geometries.LineString

    Dim bFits As Boolean = False

    If oGeoPointStart.Lat = 0 AndAlso oGeoPointStart.Lng = 0 Then
      oGeoPointStart = oGeoPointEnde
    End If

    oGeom = Factory.ToGeometry(New Envelope(oGeoPointStart.Lng, oGeoPointEnde.Lng, oGeoPointStart.Lat, oGeoPointEnde.Lat))

    ' Moves the click pixel by the control's offset, so it matches the screen positions that
    ' NachBildschirm returns.
    oPointLocal.Offset(-MapControl.Versatz.X, -MapControl.Versatz.Y)

    For Each oOverlay As clsMapOverlay In Overlays
      For Each oObject As Object In oOverlay.Overlay.Vielecke
        If TypeOf oObject Is Vieleck Then
          bFits = False
          oVieleck = DirectCast(oObject, Vieleck)
          If bFits = False Then
            ' A polygon matches if it contains the end point. Otherwise the cheap bounding-box
            ' test runs before the exact polygon intersection.
            If oVieleck.Enthaelt(oGeoPointEnde) Then
              bFits = True
            End If
          End If
          If bFits = False AndAlso oGeom IsNot Nothing Then
            If Huelle(oVieleck.Punkte).Intersects(oGeom.EnvelopeInternal) Then
              oPoly = TryCast(Func.MapObjectToGeometry(oVieleck), NetTopologySuite.Geometries.Polygon)
              If oPoly IsNot Nothing Then
                If oPoly.Intersects(oGeom) Then
                  bFits = True
                End If
              End If
            End If
          End If

          If bFits = True Then
            Dim oItem As New udtIdentifyItem
            With oItem
              .LayerKey = oOverlay.LayerKey
              .Item = oObject
              .GUID = ""
              .Caption = oVieleck.Name
              .Type = "MapPolygon"
              If oVieleck.Tag IsNot Nothing Then
                If IsGUID(oVieleck.Tag.ToString()) Then
                  .GUID = FormatGUID_Std(oVieleck.Tag.ToString())
                End If
              End If
            End With
            oRet.Add(oItem)
          Else
          End If
        Else
        End If
      Next

      For Each oObject In oOverlay.Overlay.Linienzuege
        bFits = False
        If bFits = False Then
          ' A line matches if it passes within 10 pixels of the click. Otherwise it matches by
          ' geometric intersection with the rectangle.
          If oObject.Trifft(oPointLocal, AddressOf MapControl.NachBildschirm, 10) Then
            bFits = True
          End If
        End If

        If bFits = False AndAlso oGeom IsNot Nothing Then
          If Huelle(oObject.Punkte).Intersects(oGeom.EnvelopeInternal) Then
            oGeomLinie = TryCast(Func.MapObjectToGeometry(oObject), NetTopologySuite.Geometries.LineString)
            If oGeomLinie IsNot Nothing Then
              If oGeomLinie.Intersects(oGeom) Then
                bFits = True
              End If
            End If
          End If
        End If

        If bFits = True Then
          Dim oItem As New udtIdentifyItem
          With oItem
            .LayerKey = oOverlay.LayerKey
            .Item = oObject
            .GUID = ""
            .Caption = oObject.Name
            .Type = "MapRoute"
            If oObject.Tag IsNot Nothing Then
              If IsGUID(oObject.Tag.ToString()) Then
                .GUID = FormatGUID_Std(oObject.Tag.ToString())
              End If
            End If
          End With
          oRet.Add(oItem)
        Else
        End If
      Next
      For Each oObject In oOverlay.Overlay.Markierungen
        bFits = False
        If bFits = False Then
          ' A marker matches if it is near the click on screen, or if its position lies inside the
          ' rectangle's envelope.
          If Me.TrifftMarkierung(oObject, oPointLocal) Then
            bFits = True
          End If
        End If
        If bFits = False AndAlso oGeom IsNot Nothing Then
          If oGeom.EnvelopeInternal.Intersects(New Coordinate(oObject.Position.Lng, oObject.Position.Lat)) Then
            bFits = True
          End If
        End If

        If bFits = True Then
          Dim oItem As New udtIdentifyItem
          With oItem
            .LayerKey = oOverlay.LayerKey
            .Item = oObject
            .GUID = ""
            .Caption = oObject.Hinweis
            .Type = "MapMarker"
            If oObject.Tag IsNot Nothing Then
              If IsGUID(oObject.Tag.ToString()) Then
                .GUID = FormatGUID_Std(oObject.Tag.ToString())
              End If
            End If
          End With
          oRet.Add(oItem)
        Else
        End If
      Next
    Next
    ' Polygons, lines and markers are collected per overlay in that order, and all hits go out in
    ' one event.
    RaiseEvent ItemsIdentify(oRet)
  End Sub
#End Region

#Region "Pinnadeln wählen"
  ''' <summary>
  ''' Uses point tests only, with no rectangle: the polygon must contain the point, the line must be
  ''' within 10 pixels and the marker within the marker tolerance. The raw objects are passed on
  ''' through ItemsSelected.
  ''' </summary>
  Private Sub DoSelectItems(oPointGeo As PunktLatLng, oPointLocal As System.Drawing.Point)

    Dim oRet As New List(Of Object)
    Dim oVieleck As Vieleck
    oPointLocal.Offset(-MapControl.Versatz.X, -MapControl.Versatz.Y)

    For Each oOverlay As clsMapOverlay In Overlays
      For Each oObject In oOverlay.Overlay.Vielecke

        oVieleck = DirectCast(oObject, Vieleck)
        If oVieleck.Enthaelt(oPointGeo) Then
          oRet.Add(oVieleck)
        Else
        End If
      Next
      For Each oObject In oOverlay.Overlay.Linienzuege
        If oObject.Trifft(oPointLocal, AddressOf MapControl.NachBildschirm, 10) Then
          oRet.Add(oObject)
        Else
        End If
      Next
      For Each oObject In oOverlay.Overlay.Markierungen
        If Me.TrifftMarkierung(oObject, oPointLocal) Then
          oRet.Add(oObject)
        Else
        End If
      Next
    Next
    RaiseEvent ItemsSelected(oRet)
  End Sub
#End Region

  ''' <summary>
  ''' A hit needs both pixel distances to be strictly below 20. For example, dx 19 and dy 5 is a
  ''' hit, while dx 20 is a miss.
  ''' </summary>
  Private Function TrifftMarkierung(oMarkierung As Markierung, ByVal oPointLocal As System.Drawing.Point) As Boolean
    Dim iOffset As Integer = 20
    Dim oPos As System.Drawing.Point = MapControl.NachBildschirm(oMarkierung.Position)

    If Math.Abs(oPos.X - oPointLocal.X) >= iOffset Then
      Return False
    ElseIf Math.Abs(oPos.Y - oPointLocal.Y) >= iOffset Then
      Return False
    Else
      Return True
    End If
  End Function
#End Region

  Private Sub MapControl_MouseMove(sender As Object, e As MouseEventArgs) Handles MapControl.MouseMove
    If Me.StatusBarVisible Then
      ' The latest coordinate is left in TimerCoords.Tag for the coordinate timer, so the status
      ' bar is not redrawn on every move.
      If Me.TimerCoords.Enabled = False Then
        Me.TimerCoords.Enabled = True
      End If
      Me.TimerCoords.Tag = Me.MapControl.NachKoordinate(e.X, e.Y)
    End If
    Select Case Me._MapFunction
      Case eMapFunction.IdentifyItems
        ' The rectangle is tracked only after a start point is set, meaning at least one
        ' coordinate is above 0. It is normalised, so start (100,50) with the mouse at (40,80)
        ' gives X 40, Y 50, W 60, H 30.
        If _MapUserStartPoint.X <= 0 AndAlso _MapUserStartPoint.Y <= 0 Then
        Else
          _MapUserRect.Width = Math.Abs(e.X - _MapUserStartPoint.X)
          _MapUserRect.Height = Math.Abs(e.Y - _MapUserStartPoint.Y)
          _MapUserRect.X = Math.Min(e.X, _MapUserStartPoint.X)
          _MapUserRect.Y = Math.Min(e.Y, _MapUserStartPoint.Y)
          Me.MapControl.Invalidate()
        End If
      ' Measuring keeps the current mouse position, then redraws and recalculates on each move.
      Case eMapFunction.Messure
        _MapUserCurrentPoint = e.Location
        Me.MapControl.Invalidate()
        Me.DoMessure()
    End Select
    Me.TimerToolTip.Enabled = True
  End Sub

End Class
