Imports NORNERIO.Standard.GIS

''' <summary>
''' The web-tile map viewer as the program's pages use it (009 MapView): 015's MapViewer fed with the application's
''' settings, map sources and layer names. Declared nowhere in the repository; written from its callers on the
''' pattern of GMapViewer, which does the same for the GMap viewer.
''' </summary>
Public Class MapViewer
    Inherits NORNERIO.Standard.GIS.MapViewer

    Private WithEvents _App As clsApplication = Nothing

    ''' <summary>Application and registry name must both be set before the viewer is initialised.</summary>
    Public Sub SetApplication(Application As clsApplication, RegistryName As String)
        _App = Application
        Me.RegistryName = RegistryName
        InitFromApplication()
    End Sub

    ''' <summary>Copies the application's viewer settings, reloads the map sources and initialises the viewer.</summary>
    Private Sub InitFromApplication()
        If _App Is Nothing OrElse RegistryName.Trim = "" Then Exit Sub
        If _App.Database.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt Then Exit Sub
        AppTitle = _App.Version.AppTitle
        AppType = _App.Version.AppType
        ServerCacheConnectionString = _App.Parameter.ConnectionStringWebTileServer.Value
        FileCacheFolder = _App.Parameter.WebTileFileCache.Value
        Proxy = _App.Proxy.Proxy
        IsCacheUsed = _App.Map.GMap_IsCacheUsed
        IsNoCheckWebConnection = _App.Optionen.LocalizationSettings.IsNoCheckWebConnection
        ExcludeMaps = _App.ExcludeGMapMaps
        RefreshWMTSProvider()
        RefreshWMSServices()
        InitControl(True)
    End Sub

    Private Sub _App_DataBaseChanged() Handles _App.DataBaseChanged
        InitFromApplication()
    End Sub

    Public Sub RefreshWMTSProvider()
        ClearWMTSProvider()
        AddWMTSProvider(_App.Database.OLEDBConnection, _App.System.WMTSDataFolder, _App.System.WMSDataFolder, _App.System.MapTilesDataFolder)
    End Sub

    Public Sub RefreshWMSServices()
        ClearWMSServices()
        AddWMSServices(_App.Database.OLEDBConnection, _App.System.WMSDataFolder)
    End Sub

    ''' <summary>
    ''' Redraws the map; DoReloadTiles first loads the tiles of the view again (at points a fifth of the view apart,
    ''' so every tile of a view up to five tiles wide is met), and the map is then reloaded too.
    ''' </summary>
    Public Overloads Sub RefreshMap(DoReloadMap As Boolean, DoReloadTiles As Boolean)
        If DoReloadTiles Then
            Dim Bereich = ViewArea
            For i As Integer = 0 To 4
                For j As Integer = 0 To 4
                    ReloadTile(New NORNERIO.Standard.WebTile.Geometrie.PunktLatLng(Bereich.Oben - Bereich.Hoehe * (j + 0.5) / 5, Bereich.Links + Bereich.Breite * (i + 0.5) / 5))
                Next
            Next
            DoReloadMap = True
        End If
        RefreshMap(DoReloadMap)
    End Sub

    ''' <summary>The keys of the overlay maps (WMS services) the viewer offers.</summary>
    Public ReadOnly Property OverlayMapKeys As List(Of String)
        Get
            Return OverlayMaps.Keys.ToList()
        End Get
    End Property

    ''' <summary>The same keys, as the strings the layer list stores.</summary>
    Public ReadOnly Property OverlayMapKeysZeichenfolge As List(Of String)
        Get
            Return OverlayMapKeys
        End Get
    End Property

    ''' <summary>The overlay map of the key, or Nothing.</summary>
    Public ReadOnly Property OverlayMap(Key As String) As clsWMSService
        Get
            Dim Service As clsWMSService = Nothing
            OverlayMaps.TryGetValue(Key, Service)
            Return Service
        End Get
    End Property

    ''' <summary>
    ''' Lets the user switch the overlay maps on and off; True when the choice was taken over (OK). Cancel leaves every
    ''' overlay as it was.
    ''' </summary>
    Public Shadows Function SelectOverlayLayers() As Boolean
        Using oFrm As New frmSelectOverlayLayers(_App)
        Dim OverlayMapsVisible As New Dictionary(Of String, Boolean)
        oFrm.OverlayMaps = OverlayMaps
        For Each Key As String In OverlayMaps.Keys
            OverlayMapsVisible.Add(Key, IsOverlayVisible(Key))
        Next
        oFrm.OverlayMapsVisible = OverlayMapsVisible
        oFrm.RefreshData()
        oFrm.RefreshList()
        If oFrm.ShowDialog(ParentForm) <> Windows.Forms.DialogResult.OK Then Return False
        For Each kvp As KeyValuePair(Of String, Boolean) In oFrm.OverlayMapsVisible
            IsOverlayVisible(kvp.Key) = kvp.Value
        Next
        RefreshMap(True)
        Return True
        End Using
    End Function

    ''' <summary>
    ''' A layer key not yet in use, as GMapViewer.GetUniqueLayerKey: "Revier", else "Revier (2)", "Revier (3)"; with
    ''' AllwaysAddNumber from "Revier (1)" on.
    ''' </summary>
    Public Function GetUniqueLayerKey(LayerKey As String, AllwaysAddNumber As Boolean) As String
        Dim i As Integer = 1
        If AllwaysAddNumber = False Then
            If OverlayPosition(LayerKey) = -1 Then Return LayerKey
            i = 2
        End If
        Do While OverlayPosition(LayerKey & " (" & i & ")") > -1
            i += 1
        Loop
        Return LayerKey & " (" & i & ")"
    End Function

End Class
