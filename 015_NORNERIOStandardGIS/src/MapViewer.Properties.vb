' Gathers the configuration surface of the MapViewer control: helper services created on first use
' (projection, coordinate systems, registry, map service list, WMS services), a cached display
' coordinate system, tile cache selection, persisted display switches, overlay layer lookup and
' the active map tool. Many switches read and write through Registry with AppTitle and
' RegistryName as the location, so those two values decide where settings are stored. The display
' coordinate system is derived from MapControl.Dienst and kept in three cache fields that only
' AnzeigesystemVergessen resets together. Setters that change what is drawn mostly finish with
' MapControl.Invalidate or RefreshButtons so the screen follows the new value.
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Geometrie

Imports NetTopologySuite.Geometries

Imports DevExpress.Data.Filtering

Imports Microsoft.VisualBasic.FileIO

Imports NORNERIO.Standard.Controls
Imports DevExpress.XtraEditors
Imports System.ComponentModel

Imports DevExpress.XtraEditors.Repository

Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core


Imports NORNERIO.Standard.WebTile.Kacheln

Partial Public Class MapViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Hintergrundkarten"
#Region "Services"
    ''' <summary>
    ''' Unlike the neighbouring helpers, nothing is created here: _FactoryClass must already exist,
    ''' otherwise reading Factory fails.
    ''' </summary>
    Private ReadOnly Property Factory As GeometryFactory
        Get
            Return _FactoryClass.Factory
        End Get
    End Property
    ''' <summary>
    ''' Func, Proj, CoordSysWGS84 and CoordSys each build their helper on first access and reuse
    ''' that instance afterwards; the WGS84 system is built once from cProj4WGS.
    ''' </summary>
    Private ReadOnly Property Func As clsFunctions
        Get
            If _Func Is Nothing Then _Func = New clsFunctions()
            Return _Func
        End Get
    End Property
    Private ReadOnly Property Proj As clsProjection
        Get
            If _Proj Is Nothing Then _Proj = New clsProjection()
            Return _Proj
        End Get
    End Property
    Private ReadOnly Property CoordSysWGS84 As clsCoordinateSystem
        Get
            If _CoordSysWGS84 Is Nothing Then _CoordSysWGS84 = New clsCoordinateSystem(cProj4WGS)
            Return _CoordSysWGS84
        End Get
    End Property
    Private ReadOnly Property CoordSys As clsCoordinateSystems
        Get
            If _CoordSys Is Nothing Then _CoordSys = New clsCoordinateSystems()
            Return _CoordSys
        End Get
    End Property
#Region "Anzeigesystem"
    ''' <summary>
    ''' Resolves the EPSG code of the current map service. Any cached value of zero or more is
    ''' returned as is; -1 from AnzeigesystemVergessen forces a new lookup.
    ''' </summary>
    Private ReadOnly Property AnzeigeEPSG As Integer
        Get
            If _AnzeigeEPSG_Cache >= 0 Then Return _AnzeigeEPSG_Cache
            ' Without a control or service the WGS84 code is returned but not cached, so a later
            ' call after a service is set still computes the real code.
            If MapControl Is Nothing Then Return cEPSGWGS
            If MapControl.Dienst Is Nothing Then Return cEPSGWGS
            ' Example: a service reporting 3857 is mapped to cEPSGWGS, and that value is the one
            ' cached.
            Dim epsg As Integer = Maps.Epsg(MapControl.Dienst)
            'Rechnung beruht auf WebMercator: Die wird aber nicht mehr verwendet
            If epsg = 3857 Then epsg = cEPSGWGS
            _AnzeigeEPSG_Cache = epsg
            Return epsg
        End Get
    End Property
    Private ReadOnly Property AnzeigePROJ4 As String
        Get
            If _AnzeigePROJ4_Cache IsNot Nothing Then Return _AnzeigePROJ4_Cache
            Dim epsg As Integer = AnzeigeEPSG
            ' EPSG 0 yields an empty string instead of a lookup. The empty string is cached, so
            ' the lookup is not repeated until the caches are reset.
            _AnzeigePROJ4_Cache = If(epsg = 0, "", CoordSys.GetProj4String(epsg))
            Return _AnzeigePROJ4_Cache
        End Get
    End Property
    Private ReadOnly Property Anzeigesystem As clsCoordinateSystem
        Get
            If _Anzeigesystem IsNot Nothing Then Return _Anzeigesystem

            Dim proj As String = AnzeigePROJ4
            ' An empty or blank PROJ.4 text gives Nothing and stores no system, so callers must
            ' handle Nothing.
            If proj.Trim = "" Then Return Nothing
            _Anzeigesystem = New clsCoordinateSystem(proj)
            Return _Anzeigesystem
        End Get
    End Property
    ''' <summary>
    ''' Clears all three display-system caches at once. None of the getters above notice a change of
    ''' MapControl.Dienst by themselves, so this needs to run whenever the service changes.
    ''' </summary>
    Private Sub AnzeigesystemVergessen()
        _AnzeigeEPSG_Cache = -1
        _AnzeigePROJ4_Cache = Nothing
        _Anzeigesystem = Nothing
    End Sub
#End Region
#End Region
    ''' <summary>
    ''' Switching on remembers the active service before replacing it with the empty background.
    ''' Switching off restores that service only if the empty background is still shown, so a
    ''' service picked in the meantime is kept. The remembered service is dropped in both cases.
    ''' </summary>
    Public Property NoBackgroundMap As Boolean
        Get
            Return _NoBackgroundMap
        End Get
        Set(value As Boolean)
            ' Returning early on an unchanged value keeps a repeated True from overwriting the
            ' remembered service.
            If value = _NoBackgroundMap Then Return
            _NoBackgroundMap = value
            If _NoBackgroundMap Then
                If MapControl.Dienst IsNot Nothing Then
                    ' The empty background itself is never remembered, so restoring cannot bring
                    ' it back.
                    If Not MapControl.Dienst Is Provider.Kartendienste.OhneHintergrund Then _DienstVorOhneHintergrund = MapControl.Dienst
                End If
                MapControl.Dienst = Provider.Kartendienste.OhneHintergrund
            Else
                If _DienstVorOhneHintergrund IsNot Nothing Then
                    If MapControl.Dienst Is Provider.Kartendienste.OhneHintergrund Then MapControl.Dienst = _DienstVorOhneHintergrund
                    _DienstVorOhneHintergrund = Nothing
                End If
            End If
            MapControl.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Stored as "1" or "0" with default "1", so polygon fill is on until switched off. The setter
    ''' compares with the stored value so unchanged values are neither written nor redrawn.
    ''' </summary>
    Public Property DrawPolygonFill As Boolean
        Get
            DrawPolygonFill = Registry.Get34uFormSetting(AppTitle, RegistryName, "DrawPolygonFill", "1")
        End Get
        Set(value As Boolean)
            If value = DrawPolygonFill Then Return
            Registry.Save34uFormSetting(AppTitle, RegistryName, "DrawPolygonFill", If(value, "1", "0"))

            RefreshDrawPolygonFill()
        End Set
    End Property
    Public Property ExcludeMaps As List(Of String)
    Public Property IsShowNoMapImage As Boolean
    Private ReadOnly Property ServerCacheConnectionStringText As String
        Get
            ' A blank string returns empty. Otherwise the text is parsed into clsUDLData and
            ' rebuilt with the (False, True) flags of its ConnectionString method.
            If _ServerCacheConnectionString.Trim = "" Then Return ""
            Dim udl As New NORNERIO.Standard.Components.clsUDLData()
            udl.FromConnectionString(_ServerCacheConnectionString)
            Return udl.ConnectionString(False, True)
        End Get
    End Property
    ''' <summary>
    ''' Tries the server store first. If that yields Nothing, the reason is left in
    ''' _ServerCacheConnectionError and a file store under FileCacheFolder is used. The chosen store
    ''' is kept, and the setters of ServerCacheConnectionString and FileCacheFolder below do not
    ''' reset it.
    ''' </summary>
    Private ReadOnly Property TileCache As IKachelSpeicher
        Get
            If _TileCache IsNot Nothing Then Return _TileCache
            ' Cleared before each attempt so an old message is not reported after a successful
            ' connection.
            _ServerCacheConnectionError = ""
            _TileCache = clsFunctions.GetWebTileServerSpeicher(ServerCacheConnectionString, _ServerCacheConnectionError)
            If _TileCache IsNot Nothing Then Return _TileCache 'Nothing: Server-Cache nicht möglich; siehe ServerCacheConnectionError
            _TileCache = clsFunctions.GetWebTileFileSpeicher(FileCacheFolder)
            Return _TileCache
        End Get
    End Property
    ''' <summary>
    ''' Opens a database connection only when the tile cache is a DatenbankSpeicher; a file store
    ''' gives Nothing. SQLite uses the file TileDBv3\Data.db under FileCacheFolder. For other
    ''' dialects the server string is rebuilt with the (True, False) flags and prefixed with a
    ''' matching Provider= entry. A dialect not handled here returns Nothing.
    ''' </summary>
    Public ReadOnly Property Map_Cache_Connection As Object
        Get
            Dim speicher As DatenbankSpeicher = TryCast(TileCache, DatenbankSpeicher)
            If speicher Is Nothing Then Return Nothing
            If _Acc Is Nothing Then _Acc = New NORNERIO.Standard.Components.clsAccess()
            Dim udl As NORNERIO.Standard.Components.clsUDLData
            Dim verbindung As String
            If speicher.Dialekt Is SqlDialekt.Sqlite Then
                Dim pfad As String = FileCacheFolder
                ' Example: "C:\Cache" becomes "C:\Cache\", giving "C:\Cache\TileDBv3\Data.db"; a
                ' folder already ending in a backslash is used unchanged.
                If Not pfad.EndsWith("\") Then pfad &= "\"
                Return _Acc.ConnectDataBase_File(pfad & "TileDBv3\Data.db", "", False, False)
            End If
            udl = New NORNERIO.Standard.Components.clsUDLData()
            udl.FromConnectionString(ServerCacheConnectionString)
            verbindung = udl.ConnectionString(True, False)
            If speicher.Dialekt Is SqlDialekt.SqlServer Then Return _Acc.ConnectDataBase_ConnectionString("Provider=sqlncli;" & verbindung, False)
            If speicher.Dialekt Is SqlDialekt.Oracle Then Return _Acc.ConnectDataBase_ConnectionString("Provider=oracle;" & verbindung, False)
            If speicher.Dialekt Is SqlDialekt.PostgreSql Then Return _Acc.ConnectDataBase_ConnectionString("Provider=NPGSQL;" & verbindung, False)
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Holds the message from the last server cache attempt in TileCache; it is empty when the
    ''' server store was created.
    ''' </summary>
    Public ReadOnly Property ServerCacheConnectionError As String
        Get
            Return _ServerCacheConnectionError
        End Get
    End Property
    ''' <summary>
    ''' Only stores the text; a tile cache already chosen by TileCache keeps being used.
    ''' </summary>
    Public Property ServerCacheConnectionString As String
        Get
            Return _ServerCacheConnectionString
        End Get
        Set(value As String)
            _ServerCacheConnectionString = value
        End Set
    End Property
    Public Property FileCacheFolder As String
        Get
            Return _FileCacheFolder
        End Get
        Set(value As String)
            _FileCacheFolder = value
        End Set
    End Property
    Public Property IsCacheUsed As Boolean
        Get
            Return _IsCacheUsed
        End Get
        Set(value As Boolean)
            _IsCacheUsed = value
        End Set
    End Property
    Public Property IsNoCheckWebConnection As Boolean
        Get
            Return _IsNoCheckWebConnection
        End Get
        Set(value As Boolean)
            _IsNoCheckWebConnection = value
        End Set
    End Property

    ''' <summary>
    ''' The inner proxy is assigned on the KachelAbruf type rather than on an instance. Setting
    ''' Nothing, or a value without an inner proxy, leaves the previously assigned proxy in place.
    ''' </summary>
    Public Property Proxy As NORNERIO.Standard.BaseClasses.clsProxyProperties
        Get
            Return _Proxy
        End Get
        Set(value As NORNERIO.Standard.BaseClasses.clsProxyProperties)
            _Proxy = value
            If _Proxy Is Nothing Then Return
            If _Proxy.Proxy Is Nothing Then Return
            WebTile.Kacheln.KachelAbruf.Vermittlung = _Proxy.Proxy
        End Set
    End Property
    Public Property AppType As Integer

        Get
            Return _AppType
        End Get
        Set(value As Integer)
            _AppType = value
        End Set
    End Property
    ''' <summary>
    ''' Used together with RegistryName as the registry location for DrawPolygonFill, VectorVisible,
    ''' IsShowKachelgrenzen, IsShowRaster and overlay visibility, so both should be set before those
    ''' are read.
    ''' </summary>
    Public Property AppTitle As String
        Get
            Return _AppTitle
        End Get
        Set(value As String)
            _AppTitle = value
        End Set
    End Property
    Public Property RegistryName As String
        Get
            Return _RegistryName
        End Get
        Set(value As String)
            _RegistryName = value
        End Set
    End Property

    Private ReadOnly Property Registry As NORNERIO.Standard.BaseClasses.clsRegistry
        Get
            If _Registry Is Nothing Then _Registry = New NORNERIO.Standard.BaseClasses.clsRegistry()
            Return _Registry
        End Get
    End Property
    ''' <summary>
    ''' Created on first access; AnzeigeEPSG reads the EPSG code of a service through this list.
    ''' </summary>
    Public ReadOnly Property Maps As clsWebTileDienste
        Get
            If _Maps Is Nothing Then _Maps = New clsWebTileDienste
            Return _Maps
        End Get
    End Property
#End Region
#Region "WMS/WFS"
    Private Const VectorVisibleKey As String = "Vector_Visible"
    ''' <summary>
    ''' Same pattern as DrawPolygonFill, default "1": only a changed value is written and then
    ''' passed on through RefreshVectorVisible.
    ''' </summary>
    Private Property VectorVisible As Boolean
        Get
            Return Registry.Get34uFormSetting(AppTitle, RegistryName, VectorVisibleKey, "1")
        End Get
        Set(value As Boolean)
            If value = VectorVisible Then Return

            Registry.Save34uFormSetting(AppTitle, RegistryName, VectorVisibleKey, If(value, "1", "0"))

            RefreshVectorVisible()
        End Set
    End Property
    Public Property IdentifyWMSKey As String
        Get
            Return _IdentifyWMSKey
        End Get
        Set(value As String)
            ' Nothing becomes an empty string and surrounding blanks are removed, so the getter
            ' never returns Nothing once a value was set.
            _IdentifyWMSKey = If(value, "").Trim
        End Set
    End Property
    Public ReadOnly Property WMSServices As clsWMSServices
        Get
            If _WMSServices Is Nothing Then
                ' The owner is set once when the collection is created, so the services can refer
                ' back to this viewer.
                _WMSServices = New clsWMSServices
                _WMSServices.Eigentuemer = Me
            End If
            Return _WMSServices
        End Get
    End Property
    Public ReadOnly Property OverlayMaps As Dictionary(Of String, clsWMSService)
        Get
            Return _OverlayMaps
        End Get
    End Property
    ''' <summary>
    ''' Default property, so viewer("key") reads this value. It is stored under the fixed section
    ''' "WMS-ScaleHints", independent of AppTitle, with the key trimmed and lowercased, so " Luft"
    ''' and "luft" share one entry. A missing entry gives -1, and a blank one also gives -1.
    ''' </summary>
    Default Public Property ScaleHintMax(ByVal Key As String) As Double
        Get
            Dim Wert As String = Registry.Get34uFormSetting("WMS-ScaleHints", Key.Trim.ToLower, "ScaleHintMax", "-1")
            If Wert.Trim = "" Then Return -1
            ' The stored text uses a decimal comma. Example: 2500.5 is saved as "2500,5", turned
            ' back into "2500.5" here and parsed with the invariant culture into 2500.5.
            Return Double.Parse(Wert.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        End Get
        Set(value As Double)
            Registry.Save34uFormSetting("WMS-ScaleHints", Key.Trim.ToLower, "ScaleHintMax", value.ToString.Replace(".", ","))
            MapControl.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Same storage and number format as ScaleHintMax, under the value name "ScaleHintMin".
    ''' </summary>
    Public Property ScaleHintMin(ByVal Key As String) As Double
        Get
            Dim Wert As String = Registry.Get34uFormSetting("WMS-ScaleHints", Key.Trim.ToLower, "ScaleHintMin", "-1")
            If Wert.Trim = "" Then Return -1
            Return Double.Parse(Wert.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        End Get
        Set(value As Double)
            Registry.Save34uFormSetting("WMS-ScaleHints", Key.Trim.ToLower, "ScaleHintMin", value.ToString.Replace(".", ","))
            MapControl.Invalidate()
        End Set
    End Property
    Public Property IsOverlayVisible(ByVal Key As String) As Boolean
        Get
            ' Unlike the scale hints, the key is uppercased and stored under RegistryName plus
            ' "_Overlays". The default "0" means an overlay is hidden until switched on.
            Return CBool(Registry.Get34uFormSetting(AppTitle, RegistryName & "_Overlays", Key.Trim.ToUpper & "_Visible", "0"))
        End Get
        Set(value As Boolean)
            Registry.Save34uFormSetting(AppTitle, RegistryName & "_Overlays", Key.Trim.ToUpper & "_Visible", IIf(value, "1", "0").ToString)
            MapControl.Invalidate()
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Each tool sets which mouse button drags the map: left for panning and selecting, right for
    ''' both zoom tools, none for the click-based tools. Measuring clears the collected points and
    ''' skips RefreshButtons. A value not listed changes nothing, but ZeigeMesswerte is still called
    ''' with empty strings.
    ''' </summary>
    Public Property MapFunction As eMapFunction
        Get
            Return _MapFunction
        End Get
        Set(ByVal value As eMapFunction)
            Select Case value
                Case eMapFunction.Pan
                    MapControl.ZiehTaste = MouseButtons.Left
                    _MapFunction = eMapFunction.Pan
                    RefreshButtons()
                Case eMapFunction.ZoomIn
                    MapControl.ZiehTaste = MouseButtons.Right
                    _MapFunction = eMapFunction.ZoomIn
                    RefreshButtons()
                Case eMapFunction.ZoomOut
                    MapControl.ZiehTaste = MouseButtons.Right
                    _MapFunction = eMapFunction.ZoomOut
                    RefreshButtons()
                Case eMapFunction.SelectItems
                    MapControl.ZiehTaste = MouseButtons.Left
                    _MapFunction = eMapFunction.SelectItems
                    RefreshButtons()
                Case eMapFunction.IdentifyItems
                    MapControl.ZiehTaste = MouseButtons.None
                    _MapFunction = eMapFunction.IdentifyItems
                    RefreshButtons()
                Case eMapFunction.IdentifyItemsWMS
                    MapControl.ZiehTaste = MouseButtons.None
                    _MapFunction = eMapFunction.IdentifyItemsWMS
                    RefreshButtons()
                Case eMapFunction.MapClick
                    MapControl.ZiehTaste = MouseButtons.None
                    _MapFunction = eMapFunction.MapClick
                    RefreshButtons()
                Case eMapFunction.Messure
                    MapControl.ZiehTaste = MouseButtons.None
                    _MapFunction = eMapFunction.Messure
                    _MapUserPoints.Clear()
            End Select
            ZeigeMesswerte("", "")
        End Set
    End Property
#Region "MapControl"

#Region "Overlays"
#Region "Private Eigenschaften"
    ''' <summary>
    ''' Reads the field, not OverlayFundpunkt, so asking for the position never creates the layer.
    ''' Gives -1 when the layer does not exist or is not in Ebenen.
    ''' </summary>
    Private ReadOnly Property OverlayFundpunktPosition As Integer
        Get
            If _OverlayFindspot Is Nothing Then Return -1
            Return MapControl.Ebenen.IndexOf(_OverlayFindspot)
        End Get
    End Property
    ''' <summary>
    ''' Collects trimmed, lowercased names of all layers except the findspot layer and layers ending
    ''' in "_CENTERS". Comparing with OverlayFundpunkt creates and appends that layer on first use.
    ''' The loop bound is fixed when the loop starts, so a layer added this way is not visited.
    ''' </summary>
    Private ReadOnly Property OverlayPositionKeys As List(Of String)
        Get
            Dim liste As New List(Of String)
            Dim Ebene As WebTile.Steuerung.Kartenebene
            For I As Integer = 0 To MapControl.Ebenen.Count - 1
                Ebene = (MapControl.Ebenen(I))
                If Ebene Is OverlayFundpunkt Then Continue For
                If Ebene.Name.EndsWith("_CENTERS") Then Continue For
                liste.Add(Ebene.Name.Trim.ToLower)
            Next
            Return liste
        End Get
    End Property
#End Region
#Region "Öffentliche Eigenschaften"
    ''' <summary>
    ''' The position counts only the layers kept by OverlayPositionKeys. Example: Ebenen [findspot,
    ''' "A", "A_CENTERS", "B"] gives keys ["a", "b"], so "B" is at 1 while its index in Ebenen is 3.
    ''' An unknown key gives -1.
    ''' </summary>
    Public ReadOnly Property OverlayPosition(ByVal LayerKey As String) As Integer
        Get
            Dim liste As List(Of String) = OverlayPositionKeys()
            If Not liste.Contains(LayerKey.Trim.ToLower) Then Return -1
            Return liste.IndexOf(LayerKey.Trim.ToLower)
        End Get
    End Property
    Public ReadOnly Property LastItemTag As Object
        Get
            Return _LastItemTag
        End Get
    End Property
    ''' <summary>
    ''' Legt fest, ob man überhaupt keine Hintergrundkarte verwenden darf.
    ''' </summary>
    Public Property AllowNoBackgroundMap As Boolean
    ''' <summary>
    ''' Created and appended to the end of Ebenen on first access, so its place among the layers
    ''' depends on when it is first read.
    ''' </summary>
    Public ReadOnly Property OverlayFundpunkt As WebTile.Steuerung.Kartenebene
        Get
            If _OverlayFindspot Is Nothing Then
                _OverlayFindspot = New WebTile.Steuerung.Kartenebene(cOverlayIDFindspot)
                MapControl.Ebenen.Add(_OverlayFindspot)
            End If
            Return _OverlayFindspot
        End Get
    End Property
    Public ReadOnly Property OverlaySelection As WebTile.Steuerung.Kartenebene
        Get
            ' Same creation on first access as the findspot layer, appended to Ebenen at that
            ' moment.
            If _OverlaySelection Is Nothing Then
                _OverlaySelection = New WebTile.Steuerung.Kartenebene(cOverlayIDSelection)
                MapControl.Ebenen.Add(_OverlaySelection)
            End If
            Return _OverlaySelection
        End Get
    End Property
#End Region
#Region "Overlays"
    ''' <summary>
    ''' Gibt zurück, ob ein Layer, der einen bestimmten Geschäftsschlüssel hat/hatte angelegt wurde.
    ''' </summary>
    Public ReadOnly Property ExistsOverlay(ByVal LayerKey As String) As Boolean
        Get
            ' Keys are matched trimmed and lowercased, the same way as in Overlay and
            ' OverlayGeometryType.
            If _Overlays.ContainsKey(LayerKey.Trim.ToLower) Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property Overlay(ByVal LayerKey As String) As clsMapOverlay
        Get
            ' An unknown key returns a fresh empty overlay that is not added to _Overlays. Changes
            ' to it are lost, and ExistsOverlay stays False.
            If Not _Overlays.ContainsKey(LayerKey.Trim.ToLower) Then Return New clsMapOverlay("", Geometrieart.Keine)
            Return _Overlays(LayerKey.Trim.ToLower)
        End Get
    End Property
    Public ReadOnly Property OverlayGeometryType(ByVal LayerKey As String) As eGeometrieTypes
        Get
            If Not _Overlays.ContainsKey(LayerKey.Trim.ToLower) Then Return eGeometrieTypes.None
            Dim anzahlPunkte As Integer = Overlay(LayerKey.Trim.ToLower).Overlay.Markierungen.Count
            Dim anzahlLinien As Integer = Overlay(LayerKey.Trim.ToLower).Overlay.Linienzuege.Count
            Dim anzahlFlaechen As Integer = Overlay(LayerKey.Trim.ToLower).Overlay.Vielecke.Count
            ' Example: 3 markers with no lines or polygons give Points, while 2 markers plus 1
            ' polygon give Mixed. An existing overlay with no elements at all also ends as Mixed.
            If anzahlPunkte > 0 AndAlso anzahlFlaechen = 0 AndAlso anzahlLinien = 0 Then Return eGeometrieTypes.Points
            If anzahlFlaechen > 0 AndAlso anzahlPunkte = 0 AndAlso anzahlLinien = 0 Then Return eGeometrieTypes.Polygons
            If anzahlLinien > 0 AndAlso anzahlFlaechen = 0 AndAlso anzahlPunkte = 0 Then Return eGeometrieTypes.Lines
            Return eGeometrieTypes.Mixed
        End Get
    End Property

#End Region
#End Region
#Region "Messwerte"
    ''' <summary>
    ''' Enthält den Ausschnitt, den die Karte anzeigt.
    ''' </summary>
    Public ReadOnly Property ViewArea As WebTile.Geometrie.RechteckLatLng
        Get
            Return MapControl.Ausschnitt
        End Get
    End Property
    ''' <summary>
    ''' Projects the lower-left and upper-right corners of the view from WGS84 to Web Mercator and
    ''' returns the diagonal length of one screen pixel. Example: 1000 across 500 pixels gives dX 2,
    ''' 750 across 375 pixels gives dY 2, and the result is √8 ≈ 2.83. A control with zero width or
    ''' height gives an infinite or NaN value, because Double division does not throw.
    ''' </summary>
    Public ReadOnly Property ScaleHint As Double
        Get
            'Longitude (lon) is X
            'Latitude (lat) is Y
            Dim links As Double = ViewArea.Links 'Longitude
            Dim unten As Double = ViewArea.Unten 'Latitude
            Dim rechts As Double = ViewArea.Rechts 'Longitude
            Dim oben As Double = ViewArea.Oben 'Latitude
            Proj.ProjectPoint(links, unten, cProj4WGS, clsCoordinateSystems.Proj4_WebMercator)
            Proj.ProjectPoint(rechts, oben, cProj4WGS, clsCoordinateSystems.Proj4_WebMercator)
            'Distance: we have width x and height y onscreen for a large amount in meters => the same on screen can be handled by a "smaller distance in LonLat"
            Dim dX As Double = (rechts - links) / Size.Width 'DistanceInMeters_of_one_Pixel
            Dim dY As Double = (oben - unten) / Size.Height 'DistanceInMeters_of_one_Pixel
            Dim Distance2 As Double = dX * dX + dY * dY
            Return Distance2 ^ 0.5
        End Get
    End Property
    Public ReadOnly Property Zoom As Integer
        Get
            Return MapControl.Zoom
        End Get
    End Property
    ''' <summary>
    ''' Converts the upper-left corner of the view to a pixel at the current zoom and then to a tile
    ''' index using the active service's projection. MapControl.Dienst must not be Nothing here.
    ''' </summary>
    Public ReadOnly Property TileTopLeft As udtTileData
        Get
            Dim returnvalue As udtTileData = Nothing
            Dim ausschnitt As RechteckLatLng = MapControl.Ausschnitt
            Dim bildpunkt As Geometrie.KachelPunkt = MapControl.Dienst.Projektion.NachBildpunkt(ausschnitt.EckeObenLinks, Zoom)
            Dim kachel As Geometrie.KachelPunkt = MapControl.Dienst.Projektion.NachKachel(bildpunkt)
            returnvalue.X = kachel.X
            returnvalue.Y = kachel.Y
            returnvalue.Zoom = Zoom
            Return returnvalue
        End Get
    End Property
    ''' <summary>
    ''' Same conversion for the lower-right corner; together with TileTopLeft it gives the range of
    ''' tiles covering the view at that zoom.
    ''' </summary>
    Public ReadOnly Property TileBottomRight As udtTileData
        Get
            Dim returnvalue As udtTileData = Nothing
            Dim ausschnitt As RechteckLatLng = MapControl.Ausschnitt
            Dim bildpunkt As Geometrie.KachelPunkt = MapControl.Dienst.Projektion.NachBildpunkt(ausschnitt.EckeUntenRechts, Zoom)
            Dim kachel As Geometrie.KachelPunkt = MapControl.Dienst.Projektion.NachKachel(bildpunkt)
            returnvalue.X = kachel.X
            returnvalue.Y = kachel.Y
            returnvalue.Zoom = Zoom
            Return returnvalue
        End Get
    End Property
    Public ReadOnly Property LastPositionMouseDown As Geometrie.PunktLatLng
        Get
            Return _Last_Position_MouseDown
        End Get
    End Property
#End Region
#Region "Anzeigen"
    ''' <summary>
    ''' The IsShowButton setters call RefreshButtons at once, so the toolbar follows each change;
    ''' IsShowToolTips below only stores its value.
    ''' </summary>
    Public Property IsShowButtonSelectItems As Boolean
        Get
            Return _IsShowButtonSelectItems
        End Get
        Set(value As Boolean)
            _IsShowButtonSelectItems = value
            RefreshButtons()
        End Set
    End Property
    Public Property IsShowButtonDrawPolygonFill As Boolean
        Get
            Return _IsShowButtonDrawPolygonFill
        End Get
        Set(value As Boolean)
            _IsShowButtonDrawPolygonFill = value
            RefreshButtons()
        End Set
    End Property
    Public Property IsShowButtonVectorVisible As Boolean
        Get
            Return _IsShowButtonVectorVisible
        End Get
        Set(value As Boolean)
            _IsShowButtonVectorVisible = value
            RefreshButtons()
        End Set
    End Property
    Public Property IsShowButtonZoomToFundpunkt As Boolean
        Get
            Return _IsShowButtonZoomToFundpunkt
        End Get
        Set(value As Boolean)
            _IsShowButtonZoomToFundpunkt = value
            RefreshButtons()
        End Set
    End Property
    Public Property IsShowButtonZoomToGeometries As Boolean
        Get
            Return _IsShowButtonZoomToGeometries
        End Get
        Set(value As Boolean)
            _IsShowButtonZoomToGeometries = value
            RefreshButtons()
        End Set
    End Property
    Public Property IsShowToolTips As Boolean
        Get
            Return _IsShowToolTips
        End Get
        Set(value As Boolean)
            _IsShowToolTips = value
        End Set
    End Property
    Public Property IsShowKachelgrenzen As Boolean
        Get
            ' Default "0" keeps tile borders hidden. The setter writes the value and passes it to
            ' the control every time, without comparing with the old value.
            Return Registry.Get34uFormSetting(AppTitle, RegistryName, "IsShowKachelgrenzen", "0")
        End Get
        Set(value As Boolean)
            Registry.Save34uFormSetting(AppTitle, RegistryName, "IsShowKachelgrenzen", If(value, "1", "0"))
            Me.MapControl.KachelgitterZeigen = value
        End Set
    End Property
    ''' <summary>
    ''' Only persisted; nothing here redraws the map when it changes.
    ''' </summary>
    Public Property IsShowRaster As Boolean
        Get
            Return Registry.Get34uFormSetting(AppTitle, RegistryName, "IsShowRaster", "0")
        End Get
        Set(value As Boolean)
            If value = IsShowRaster Then Return
            Registry.Save34uFormSetting(AppTitle, RegistryName, "IsShowRaster", If(value, "1", "0"))
        End Set
    End Property
    Public Property RasterType As clsFunctions.eRasterType
        Get
            Return _RasterType
        End Get
        Set
            _RasterType = Value
        End Set
    End Property
    Public ReadOnly Property RasterFeaturesName As String
        Get
            ' Any raster type other than Germany_ETRS_LAEA_10 falls through to the TK 25 label.
            Select Case _RasterType
                Case clsFunctions.eRasterType.Germany_ETRS_LAEA_10
                    Return "ETRS-LAEA Raster (Deutschland, 10 km)"
                Case Else
                    Return "TK 25 Deutschland"
            End Select
        End Get
    End Property
#End Region
#Region "Methoden - Kartenebenen"
    ''' <summary>
    ''' Events through which the viewer reports identify results, map clicks, click coordinates,
    ''' tile loading, tile deletion and overlay selection to its host.
    ''' </summary>
    Public Event ItemsIdentify As ItemsIdentifyEventHandler
    Public Event MapClicked As MapClickedEventHandler
    Public Event GetClickCoords As GetClickCoordsEventHandler
    Public Event OnTileLoadStart As OnTileLoadStartEventHandler
    Public Event DeleteMapViewTiles As DeleteMapViewTilesEventHandler
    Public Event SelectOverlayLayers As SelectOverlayLayersEventHandler

#End Region
#End Region
End Class
