' Wraps an inner GMapViewerInt map control in a user control that ties it to a clsApplication.
' SetApplication stores the application and a registry name. InitControl then copies cache, proxy,
' key and option values from the application into the inner control, loads WMTS and WMS sources
' and initializes the map. Most properties and methods forward straight to the inner control, and
' its click, selection, identify and map-click events are re-raised unchanged. Logic of its own
' covers the beaver-territory loader, which decodes WKB rows, filters them by geometry family and
' detail type and styles one overlay per type, along with the observation loader, unique layer
' naming and deleting cached tiles of the current view. InitControl does nothing until an
' application, a non-blank registry name and a known DBMS are all present.
Imports NORNERIO.Standard.GIS


Public Class GMapViewer

    Private Const cErrModul As String = "BaseClasses.GMapViewer"

#Region "Variablendeklaration"

    ''' <summary>
    ''' Held WithEvents so the application's DataBaseChanged can re-run InitControl. It stays
    ''' Nothing until SetApplication. InitControl, RefreshMap and AddBeobachtung return early while
    ''' it is Nothing; the other members that read it, such as SetMapProvider, the provider
    ''' refreshes and the tile deletion, expect it to be set already.
    ''' </summary>
    Private WithEvents _App As clsApplication = Nothing

#End Region

#Region "Events"
    ''' <summary>
    ''' Each of these events is raised only from the handler of the inner control's event of the
    ''' same name, with the same arguments, so a host form subscribes to this control alone.
    ''' </summary>
    Public Event ItemClicked(ByVal Tag As Object)
    ''' <summary>
    ''' Cancel is ByRef. The forwarding handler passes its own ByRef parameter into RaiseEvent, so a
    ''' value a host handler sets here flows back to the inner control's event argument.
    ''' </summary>
    Public Event MouseClicked(ByVal Button As System.Windows.Forms.MouseButtons, ByRef Cancel As Boolean)
    Public Event ItemsSelected(ByVal Items As List(Of Object))
    Public Event ItemsIdentify(ByVal Items As List(Of NORNERIO.Standard.GIS.GMapViewer.udtIdentifyItem))
    Public Event MapClicked(ByVal PointWGS84 As GMap.NET.PointLatLng)


#End Region

#Region "Constructors"

    ''' <summary>
    ''' The registry name starts blank, and InitControl exits while it is blank, so the map stays
    ''' uninitialized until SetApplication supplies both the application and a name.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.GMapViewerInt.RegistryName = ""

    End Sub

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Browsable(False) and EditorBrowsable(Never) keep this and the other runtime-only values
    ''' marked the same way out of the designer property grid and the editor member list.
    ''' </summary>
    <ComponentModel.Browsable(False)> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public ReadOnly Property LastPositionMouseDown As GMap.NET.PointLatLng
        Get
            Return Me.GMapViewerInt.LastPositionMouseDown
        End Get
    End Property
    <ComponentModel.Browsable(False)> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public ReadOnly Property Overlays As List(Of clsGMapOverlay)
        Get
            Return Me.GMapViewerInt.Overlays
        End Get
    End Property
    <ComponentModel.Browsable(False)> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public ReadOnly Property ViewArea As GMap.NET.RectLatLng
        Get
            Return GMapViewerInt.ViewArea
        End Get
    End Property
    <ComponentModel.Browsable(False)> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public ReadOnly Property RasterFeaturesName As String
        Get
            Return GMapViewerInt.RasterFeaturesName
        End Get
    End Property
    Public Property IsShowButtonZoomToFundpunkt As Boolean
        Get
            Return Me.GMapViewerInt.IsShowButtonZoomToFundpunkt
        End Get
        Set(value As Boolean)
            Me.GMapViewerInt.IsShowButtonZoomToFundpunkt = value
        End Set
    End Property
    Public Property IsShowButtonZoomToGeometries As Boolean
        Get
            Return Me.GMapViewerInt.IsShowButtonZoomToGeometries
        End Get
        Set(value As Boolean)
            Me.GMapViewerInt.IsShowButtonZoomToGeometries = value
        End Set
    End Property
    Public Property IsShowButtonSelectItems As Boolean
        Get
            Return Me.GMapViewerInt.IsShowButtonSelectItems
        End Get
        Set(value As Boolean)
            Me.GMapViewerInt.IsShowButtonSelectItems = value
        End Set
    End Property
    Public Property IsShowButtonVectorVisible As Boolean
        Get
            Return Me.GMapViewerInt.IsShowButtonVectorVisible
        End Get
        Set(value As Boolean)
            Me.GMapViewerInt.IsShowButtonVectorVisible = value
        End Set
    End Property
    Public Property IsShowButtonDrawPolygonFill As Boolean
        Get
            Return Me.GMapViewerInt.IsShowButtonDrawPolygonFill
        End Get
        Set(value As Boolean)
            Me.GMapViewerInt.IsShowButtonDrawPolygonFill = value
        End Set
    End Property
    ''' <summary>
    ''' Default property: viewer("Key") reads or sets the visibility of the overlay with that key.
    ''' SelectOverlayLayers uses it both to snapshot and to apply visibility.
    ''' </summary>
    Default Public Property IsOverlayVisible(Key As String) As Boolean
        Get
            Return Me.GMapViewerInt.IsOverlayVisible(Key)
        End Get
        Set(value As Boolean)
            Me.GMapViewerInt.IsOverlayVisible(Key) = value
        End Set
    End Property
    Public Property IsShowKachelgrenzen As Boolean
        Get
            Return Me.GMapViewerInt.IsShowKachelgrenzen
        End Get
        Set(value As Boolean)
            Me.GMapViewerInt.IsShowKachelgrenzen = value
            ' RefreshMap(False) redraws without a full reload, and only once the inner map is
            ' initialized; before that the flag is just stored and takes effect when the map
            ' starts.
            If Me.GMapViewerInt.IsInitMap Then Me.GMapViewerInt.RefreshMap(False)
        End Set
    End Property
    Public Property IsShowRaster As Boolean
        Get
            Return Me.GMapViewerInt.IsShowRaster
        End Get
        Set(value As Boolean)
            Me.GMapViewerInt.IsShowRaster = value
            ' Same rule as the tile-border setting: redraw only after the inner map has been
            ' initialized.
            If Me.GMapViewerInt.IsInitMap Then Me.GMapViewerInt.RefreshMap(False)
        End Set
    End Property
    Public Property IsShowToolTips As Boolean
        Get
            Return Me.GMapViewerInt.IsShowToolTips
        End Get
        Set(value As Boolean)
            Me.GMapViewerInt.IsShowToolTips = value
        End Set
    End Property
    Public Property IsShowNoMapImage As Boolean
        Get
            Return Me.GMapViewerInt.IsShowNoMapImage
        End Get
        Set(value As Boolean)
            Me.GMapViewerInt.IsShowNoMapImage = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the application given to SetApplication; the layer dialog receives it, and the
    ''' tile-load handler reads the WMTS access token from it.
    ''' </summary>
    <ComponentModel.Browsable(False)> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    Public ReadOnly Property Application As clsApplication
        Get
            Return Me._App
        End Get
    End Property
    ''' <summary>
    ''' Read-only here; the value is set only by the constructor (blank) and by SetApplication.
    ''' </summary>
    Public ReadOnly Property RegistryName As String
        Get
            Return Me.GMapViewerInt.RegistryName
        End Get
    End Property
    Public Property FundpunktName As String
        Get
            Return Me.GMapViewerInt.FundpunktName
        End Get
        Set(value As String)
            Me.GMapViewerInt.FundpunktName = value
        End Set
    End Property
    Public Property ToolBarVisible As Boolean
        Get
            Return Me.GMapViewerInt.ToolBarVisible
        End Get
        Set(value As Boolean)
            Me.GMapViewerInt.ToolBarVisible = value
        End Set
    End Property
    Public Property StatusBarVisible As Boolean
        Get
            Return Me.GMapViewerInt.StatusBarVisible
        End Get
        Set(value As Boolean)
            Me.GMapViewerInt.StatusBarVisible = value
        End Set
    End Property
    Public Property AllowNoBackgroundMap As Boolean
        Get
            Return Me.GMapViewerInt.AllowNoBackgroundMap
        End Get
        Set(value As Boolean)
            Me.GMapViewerInt.AllowNoBackgroundMap = value
        End Set
    End Property
    Public Property MapFunction As NORNERIO.Standard.GIS.GMapViewer.eMapFunction
        Get
            Return Me.GMapViewerInt.MapFunction
        End Get
        Set(value As NORNERIO.Standard.GIS.GMapViewer.eMapFunction)
            Me.GMapViewerInt.MapFunction = value
        End Set
    End Property
    Public ReadOnly Property HasFundpunkt() As Boolean
        Get
            Return Me.GMapViewerInt.HasFundpunkt
        End Get
    End Property
    Public ReadOnly Property HasGeometries() As Boolean
        Get
            Return Me.GMapViewerInt.HasGeometries
        End Get
    End Property

    ''' <summary>
    ''' GetUniqueLayerKey treats -1 from this property as "no overlay with this key" and any larger
    ''' value as taken.
    ''' </summary>
    Public ReadOnly Property OverlayPosition(LayerKey As String) As Integer
        Get
            Return Me.GMapViewerInt.OverlayPosition(LayerKey)
        End Get
    End Property

    Public ReadOnly Property Image() As Drawing.Image
        Get
            Return Me.GMapViewerInt.Image
        End Get
    End Property

    <ComponentModel.Browsable(False)> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public ReadOnly Property MapProvider() As GMap.NET.MapProviders.GMapProvider
        Get
            Return Me.GMapViewerInt.MapProvider
        End Get
    End Property
    <ComponentModel.Browsable(False)> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public ReadOnly Property OverlaySelection As GMap.NET.WindowsForms.GMapOverlay
        Get
            Return Me.GMapViewerInt.OverlaySelection
        End Get
    End Property
    <ComponentModel.Browsable(False)> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public ReadOnly Property OverlayFundpunkt As GMap.NET.WindowsForms.GMapOverlay
        Get
            Return Me.GMapViewerInt.OverlayFundpunkt
        End Get
    End Property


    Public ReadOnly Property Overlay(LayerKey As String) As clsGMapOverlay
        Get
            Return Me.GMapViewerInt.Overlay(LayerKey)
        End Get
    End Property

    Public ReadOnly Property OverlayGeometryType(LayerKey As String) As NORNERIO.Standard.GIS.GMapViewer.eGeometrieTypes
        Get
            Return Me.GMapViewerInt.OverlayGeometryType(LayerKey)
        End Get
    End Property
    Public ReadOnly Property LastItemTag As Object
        Get
            Return Me.GMapViewerInt.LastItemTag
        End Get
    End Property

#End Region

#Region "GMpView Events"
    Private Sub GMapViewerInt_ItemClicked(Tag As Object) Handles GMapViewerInt.ItemClicked
        RaiseEvent ItemClicked(Tag)
    End Sub

    Private Sub GMapViewerInt_MouseClicked(Button As System.Windows.Forms.MouseButtons, ByRef Cancel As Boolean) Handles GMapViewerInt.MouseClicked
        RaiseEvent MouseClicked(Button, Cancel)
    End Sub
    ''' <summary>
    ''' Runs each time the map-type context menu is about to open. It re-reads the excluded map list
    ''' from the application, so a change there appears in the menu without re-running InitControl.
    ''' </summary>
    Private Sub GMapViewerInt_ContextMenu_MapType_BeforeOpening() Handles GMapViewerInt.ContextMenu_MapType_BeforeOpening
        Me.GMapViewerInt.ExcludeGMapMaps = _App.ExcludeGMapMaps

    End Sub
#End Region

    ''' <summary>
    ''' A database switch re-runs the whole initialization, which also reloads the WMTS and WMS
    ''' sources from the new connection.
    ''' </summary>
    Private Sub _App_DataBaseChanged() Handles _App.DataBaseChanged
        Me.InitControl()
    End Sub
    Private Sub GMapViewer_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps the inner control exactly as large as this one; the comparison skips assigning
        ' Size when it already matches. RefreshMap repeats this check before each refresh.
        If Me.GMapViewerInt.Size.Width <> Me.Width OrElse Me.GMapViewerInt.Size.Height <> Me.Height Then
            Me.GMapViewerInt.Size = Me.Size
        End If
    End Sub
    ''' <summary>
    ''' The order matters: the registry name must be set before InitControl, which exits while the
    ''' name is blank. Assigning a new application to the WithEvents field also moves the
    ''' DataBaseChanged subscription to it.
    ''' </summary>
    Public Sub SetApplication(Application As clsApplication, RegistryName As String)
        Me._App = Application
        Me.GMapViewerInt.RegistryName = RegistryName
        Me.InitControl()
    End Sub
    ''' <summary>
    ''' Safe to call repeatedly, for example from DataBaseChanged; each pass reapplies all settings
    ''' and reloads the provider lists.
    ''' </summary>
    Public Sub InitControl()
        If Me._App Is Nothing Then Exit Sub
        If Me.RegistryName.Trim = "" Then Exit Sub
        ' With the DBMS still unknown the method stops here, because the provider loaders below
        ' read the database's OLEDB connection.
        If Me._App.Database.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt Then Exit Sub
        With Me.GMapViewerInt
            .AppTitle = Me._App.Version.AppTitle
            .AppType = Me._App.Version.AppType
            .ServerCacheConnectionString = Me._App.Parameter.ConnectionStringWebTileServer.Value
            .FileCacheFolder = Me._App.Parameter.WebTileFileCache.Value
            .Proxy = Me._App.Proxy.Proxy
            .Dock = DockStyle.Fill
            .IsCacheUsed = Me._App.Map.GMap_IsCacheUsed
            .IsNoCheckWebConnection = Me._App.Optionen.LocalizationSettings.IsNoCheckWebConnection
            .LevelsKeepInMemmory = 0
            ' Every (re)initialization resets the tool to Pan, overriding any MapFunction a caller
            ' set earlier.
            .MapFunction = NORNERIO.Standard.GIS.GMapViewer.eMapFunction.Pan
            .ExcludeGMapMaps = Me._App.ExcludeGMapMaps
            .BingAPIKey = Me._App.Map.BingMapsAPIKey
            .HereMapAppCode = Me._App.Map.HereAppCode
            .HereMapAppID = Me._App.Map.HereAppID
        End With
        ' The WMTS and WMS sources are loaded after the connection, folder, proxy and key values
        ' above are in place, and before the inner control's own InitControl(True).
        Me.RefreshWMTSProvider()
        Me.RefreshWMSServices()
        Me.GMapViewerInt.InitControl(True)
    End Sub
    ''' <summary>
    ''' The list is cleared and then loaded from the database connection plus the WMTS, WMS and
    ''' map-tile data folders. It reads _App without checking it, so it needs SetApplication to have
    ''' run.
    ''' </summary>
    Public Sub RefreshWMTSProvider()
        Me.GMapViewerInt.ClearWMTSProvider()
        Me.GMapViewerInt.AddWMTSProvider(Me._App.Database.OLEDBConnection, Me._App.System.WMTSDataFolder, Me._App.System.WMSDataFolder, Me._App.System.MapTilesDataFolder)
    End Sub
    ''' <summary>
    ''' Same clear-then-load order as the WMTS refresh, using the database connection and the WMS
    ''' data folder only.
    ''' </summary>
    Public Sub RefreshWMSServices()
        Me.GMapViewerInt.ClearWMSServices()
        Me.GMapViewerInt.AddWMSServices(Me._App.Database.OLEDBConnection, Me._App.System.WMSDataFolder)
    End Sub
    ''' <summary>
    ''' Shows the overlay-layer dialog with the current visibility of every overlay map and applies
    ''' the user's choice only when the dialog closes with OK.
    ''' </summary>
    Public Sub SelectOverlayLayers()
        Using oFrm As New frmSelectOverlayLayers(Me.Application)
        Dim OverlayMapsVisible As New Dictionary(Of String, Boolean)

        oFrm.OverlayMaps = Me.GMapViewerInt.OverlayMaps

        ' A snapshot of the current visibility per overlay key, built through the default
        ' property, gives the dialog its starting check states.
        For Each kvp As KeyValuePair(Of String, clsWMSService) In Me.GMapViewerInt.OverlayMaps
            OverlayMapsVisible.Add(kvp.Key, Me.IsOverlayVisible(kvp.Key))
        Next
        oFrm.OverlayMapsVisible = OverlayMapsVisible
        oFrm.RefreshData()
        oFrm.RefreshList()

        ' On any result other than OK the method leaves without touching visibility; Exit Sub
        ' inside Using still disposes the dialog.
        If oFrm.ShowDialog(Me.ParentForm) <> Windows.Forms.DialogResult.OK Then Exit Sub
        For Each kvp As KeyValuePair(Of String, Boolean) In oFrm.OverlayMapsVisible
            Me.IsOverlayVisible(kvp.Key) = kvp.Value
        Next
        ' After the new visibilities are written back, the map is reloaded so shown and hidden
        ' overlays take effect together.
        Me.RefreshMap(True)
        End Using

    End Sub

    ''' <summary>
    ''' Walks every row of the table once and adds only rows that pass three filters. The WKB column
    ''' must be non-null and decode to a geometry. The geometry must be the single or multi form of
    ''' GeometrieTyp. Its ID_Biberrevierdetail category flag must be True: Reviergrenze, Gefährdung,
    ''' Konflikt and Maßnahme each have their own flag, and AddOtherItems covers every other value.
    ''' A passing row goes to a layer named after its detail type, in EPSG 4326, and that layer is
    ''' styled afterwards.
    ''' </summary>
    Private Sub AddOrt_Biberrevierkarte_Add_Items(oDataTable As DataTable, AddGefaehrdung As Boolean, AddKonflikt As Boolean, AddMassnamhe As Boolean, AddReviergrenze As Boolean, AddOtherItems As Boolean, GeometrieTyp As NetTopologySuite.Geometries.OgcGeometryType)
        Dim Geometrie As NetTopologySuite.Geometries.Geometry
        Dim Image As Drawing.Image
        Dim col As Drawing.Color

        For Each row As DataRow In oDataTable.Rows
            If row.Item("WKB") Is DBNull.Value Then Continue For

            Geometrie = clsFunctions.BinaryToGeometry(row("WKB"))
            If Geometrie Is Nothing Then Continue For

            ' A Polygon filter accepts Polygon and MultiPolygon, and lines and points work the
            ' same way. Any other GeometrieTyp value has no case, so no geometry filter is
            ' applied.
            Select Case GeometrieTyp
                Case NetTopologySuite.Geometries.OgcGeometryType.Polygon
                    If Geometrie.OgcGeometryType <> NetTopologySuite.Geometries.OgcGeometryType.Polygon AndAlso Geometrie.OgcGeometryType <> NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon Then Continue For
                Case NetTopologySuite.Geometries.OgcGeometryType.LineString
                    If Geometrie.OgcGeometryType <> NetTopologySuite.Geometries.OgcGeometryType.LineString AndAlso Geometrie.OgcGeometryType <> NetTopologySuite.Geometries.OgcGeometryType.MultiLineString Then Continue For
                Case NetTopologySuite.Geometries.OgcGeometryType.Point
                    If Geometrie.OgcGeometryType <> NetTopologySuite.Geometries.OgcGeometryType.Point AndAlso Geometrie.OgcGeometryType <> NetTopologySuite.Geometries.OgcGeometryType.MultiPoint Then Continue For
            End Select

            ' Category filter: Case Else sends every detail value other than the four named ones
            ' through AddOtherItems.
            Select Case CType(row("ID_Biberrevierdetail"), clsEnums.eBiberrevierdetail)
                Case clsEnums.eBiberrevierdetail.Reviergrenze : If AddReviergrenze = False Then Continue For
                Case clsEnums.eBiberrevierdetail.Gefaehrdungselement : If AddGefaehrdung = False Then Continue For
                Case clsEnums.eBiberrevierdetail.Konfliktelement : If AddKonflikt = False Then Continue For
                Case clsEnums.eBiberrevierdetail.Maßnahmeelement : If AddMassnamhe = False Then Continue For
                Case Else : If AddOtherItems = False Then Continue For
            End Select

            ' Picks the layer and style by detail type. A value that passes the filters but has no
            ' case here adds nothing.
            Select Case CType(row("ID_Biberrevierdetail"), clsEnums.eBiberrevierdetail)
                Case clsEnums.eBiberrevierdetail.Reviergrenze
                    ' Styling follows the add and runs again for every row of the same type,
                    ' writing the same values each time.
                    Me.AddGeometrie("Reviergrenze", Geometrie, 4326, , )
                    Me.Overlay("Reviergrenze").LineColor = Drawing.Color.Red
                    Me.Overlay("Reviergrenze").LineWidth = 2
                Case clsEnums.eBiberrevierdetail.Biberdamm_Hauptdamm
                    Me.AddGeometrie("Biberdamm", Geometrie, 4326, , )
                    Me.Overlay("Biberdamm").LineColor = Drawing.Color.Green
                    Me.Overlay("Biberdamm").LineWidth = 3
                Case clsEnums.eBiberrevierdetail.Biberdamm_Nebendamm
                    Me.AddGeometrie("Biberdamm_Nebendamm", Geometrie, 4326, , )
                    Me.Overlay("Biberdamm_Nebendamm").LineColor = Drawing.Color.Green
                    Me.Overlay("Biberdamm_Nebendamm").LineDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                    Me.Overlay("Biberdamm_Nebendamm").LineWidth = 3

                Case clsEnums.eBiberrevierdetail.Gefaehrdungselement
                    ' The fill is the line colour at alpha 130 of 255, about 51 % opaque. Here
                    ' (255,180,0) becomes ARGB (130,255,180,0); the Konflikt and Maßnahme cases
                    ' apply the same rule to their own colours.
                    col = Drawing.Color.FromArgb(255, 180, 0)
                    Me.AddGeometrie("Gefaehrdungselement", Geometrie, 4326, , )
                    Me.Overlay("Gefaehrdungselement").FillColor = Drawing.Color.FromArgb(130, col.R, col.G, col.B)
                    Me.Overlay("Gefaehrdungselement").LineColor = col
                    Me.Overlay("Gefaehrdungselement").LineWidth = 3
                    Me.Overlay("Gefaehrdungselement").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16
                    Me.Overlay("Gefaehrdungselement").DrawPolygonFill = True
                Case clsEnums.eBiberrevierdetail.Konfliktelement
                    col = Drawing.Color.FromArgb(255, 120, 0)
                    Me.AddGeometrie("Konfliktelement", Geometrie, 4326, , )
                    Me.Overlay("Konfliktelement").FillColor = Drawing.Color.FromArgb(130, col.R, col.G, col.B)
                    Me.Overlay("Konfliktelement").LineColor = col
                    Me.Overlay("Konfliktelement").LineWidth = 3
                    Me.Overlay("Konfliktelement").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16
                    Me.Overlay("Konfliktelement").DrawPolygonFill = True

                Case clsEnums.eBiberrevierdetail.Maßnahmeelement
                    col = Drawing.Color.FromArgb(0, 100, 255)
                    Me.AddGeometrie("Maßnahmeelement", Geometrie, 4326, , )
                    Me.Overlay("Maßnahmeelement").FillColor = Drawing.Color.FromArgb(130, col.R, col.G, col.B)
                    Me.Overlay("Maßnahmeelement").LineColor = col
                    Me.Overlay("Maßnahmeelement").LineWidth = 3
                    Me.Overlay("Maßnahmeelement").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16
                    Me.Overlay("Maßnahmeelement").DrawPolygonFill = True

                Case clsEnums.eBiberrevierdetail.Biberausstieg_Wechsel
                    Me.AddGeometrie("Biberausstieg_Wechsel", Geometrie, 4326, , )
                    Me.Overlay("Biberausstieg_Wechsel").LineColor = Drawing.Color.LightGreen
                    Me.Overlay("Biberausstieg_Wechsel").LineWidth = 2

                Case clsEnums.eBiberrevierdetail.benutzte_Sasse
                    ' Point-like detail types get an icon from the application's resource files at
                    ' Size_16 instead of line styling; each one uses its own icon and its own
                    ' layer.
                    Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons.Biberrevier_benutzte_Sasse)
                    Me.AddGeometrie("benutzte_Sasse", Geometrie, 4326, , )
                    Me.Overlay("benutzte_Sasse").IconImage = Image
                    Me.Overlay("benutzte_Sasse").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16
                Case clsEnums.eBiberrevierdetail.einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_besetzt
                    Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons.Biberrevier_einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_besetzt)
                    Me.AddGeometrie("einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_besetzt", Geometrie, 4326, , )
                    Me.Overlay("einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_besetzt").IconImage = Image
                    Me.Overlay("einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_besetzt").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16
                Case clsEnums.eBiberrevierdetail.einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_unbesetzt
                    Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons.Biberrevier_einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_unbesetzt)
                    Me.AddGeometrie("einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_unbesetzt", Geometrie, 4326, , )
                    Me.Overlay("einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_unbesetzt").IconImage = Image
                    Me.Overlay("einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_unbesetzt").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16
                Case clsEnums.eBiberrevierdetail.Fraßplatz_am_Ufer
                    Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons.Biberrevier_Fraßplatz_am_Ufer)
                    Me.AddGeometrie("Fraßplatz_am_Ufer", Geometrie, 4326, , )
                    Me.Overlay("Fraßplatz_am_Ufer").IconImage = Image
                    Me.Overlay("Fraßplatz_am_Ufer").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16
                Case clsEnums.eBiberrevierdetail.frei_im_Wasser_stehende_Burg_besetzt
                    Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons.Biberrevier_frei_im_Wasser_stehende_Burg_besetzt)
                    Me.AddGeometrie("frei_im_Wasser_stehende_Burg_besetzt", Geometrie, 4326, , )
                    Me.Overlay("frei_im_Wasser_stehende_Burg_besetzt").IconImage = Image
                    Me.Overlay("frei_im_Wasser_stehende_Burg_besetzt").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16
                Case clsEnums.eBiberrevierdetail.frei_im_Wasser_stehende_Burg_unbesetzt
                    Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons.Biberrevier_frei_im_Wasser_stehende_Burg_unbesetzt)
                    Me.AddGeometrie("frei_im_Wasser_stehende_Burg_unbesetzt", Geometrie, 4326, , )
                    Me.Overlay("frei_im_Wasser_stehende_Burg_unbesetzt").IconImage = Image
                    Me.Overlay("frei_im_Wasser_stehende_Burg_unbesetzt").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16
                Case clsEnums.eBiberrevierdetail.Markierungsstelle
                    Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons.Biberrevier_Markierungsstelle)
                    Me.AddGeometrie("Markierungsstelle", Geometrie, 4326, , )
                    Me.Overlay("Markierungsstelle").IconImage = Image
                    Me.Overlay("Markierungsstelle").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16

                Case clsEnums.eBiberrevierdetail.mit_Reisig_abgedeckter_Erdbau_besetzt
                    Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons.Biberrevier_mit_Reisig_abgedeckter_Erdbau_besetzt)
                    Me.AddGeometrie("mit_Reisig_abgedeckter_Erdbau_besetzt", Geometrie, 4326, , )
                    Me.Overlay("mit_Reisig_abgedeckter_Erdbau_besetzt").IconImage = Image
                    Me.Overlay("mit_Reisig_abgedeckter_Erdbau_besetzt").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16
                Case clsEnums.eBiberrevierdetail.mit_Reisig_abgedeckter_Erdbau_unbesetzt
                    Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons.Biberrevier_mit_Reisig_abgedeckter_Erdbau_unbesetzt)
                    Me.AddGeometrie("mit_Reisig_abgedeckter_Erdbau_unbesetzt", Geometrie, 4326, , )
                    Me.Overlay("mit_Reisig_abgedeckter_Erdbau_unbesetzt").IconImage = Image
                    Me.Overlay("mit_Reisig_abgedeckter_Erdbau_unbesetzt").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16

                Case clsEnums.eBiberrevierdetail.Schnittplatz_gefällter_Gehölze
                    Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons.Biberrevier_Schnittplatz_gefällter_Gehölze)
                    Me.AddGeometrie("Schnittplatz_gefällter_Gehölze", Geometrie, 4326, , )
                    Me.Overlay("Schnittplatz_gefällter_Gehölze").IconImage = Image
                    Me.Overlay("Schnittplatz_gefällter_Gehölze").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16
                Case clsEnums.eBiberrevierdetail.Bau_besetzt
                    Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons.Biberrevier_Bau_besetzt)
                    Me.AddGeometrie("Bau_besetzt", Geometrie, 4326, , )
                    Me.Overlay("Bau_besetzt").IconImage = Image
                    Me.Overlay("Bau_besetzt").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16
                Case clsEnums.eBiberrevierdetail.Bau_unbesetzt
                    Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons.Biberrevier_Bau_unbesetzt)
                    Me.AddGeometrie("Bau_unbesetzt", Geometrie, 4326, , )
                    Me.Overlay("Bau_unbesetzt").IconImage = Image
                    Me.Overlay("Bau_unbesetzt").IconSize = Standard.RessourcenFiles.eFundpunkteSize.Size_16

            End Select
        Next
    End Sub
    ''' <summary>
    ''' Loads the detail items of one location, optionally for a date, and passes the same table to
    ''' the helper thirteen times. Each call enables exactly one category and one geometry family,
    ''' so every row is handled by at most one call. The call order fixes the order in which layers
    ''' receive items: polygons, then lines, then points, with Maßnahme, Konflikt and Gefährdung
    ''' before Reviergrenze or other items within each family.
    ''' </summary>
    Public Sub AddOrt_Biberrevierkarte(GUID_Ort As String, Datum As DateTime?)

        Dim oTbl As DataTable

        ' An empty location GUID loads nothing, and no layer is touched.
        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Exit Sub
        oTbl = Me._App.NetObjects.Functions.GetBiberrevierItems(Me._App, GUID_Ort, Datum, False, False)
        ' An empty result returns before any layer is created or styled.
        If oTbl.Rows.Count = 0 Then Exit Sub

        Me.AddOrt_Biberrevierkarte_Add_Items(oTbl, False, False, True, False, False, NetTopologySuite.Geometries.OgcGeometryType.Polygon)
        Me.AddOrt_Biberrevierkarte_Add_Items(oTbl, False, True, False, False, False, NetTopologySuite.Geometries.OgcGeometryType.Polygon)
        Me.AddOrt_Biberrevierkarte_Add_Items(oTbl, True, False, False, False, False, NetTopologySuite.Geometries.OgcGeometryType.Polygon)
        Me.AddOrt_Biberrevierkarte_Add_Items(oTbl, False, False, False, True, False, NetTopologySuite.Geometries.OgcGeometryType.Polygon)

        Me.AddOrt_Biberrevierkarte_Add_Items(oTbl, False, False, True, False, False, NetTopologySuite.Geometries.OgcGeometryType.LineString)
        Me.AddOrt_Biberrevierkarte_Add_Items(oTbl, False, True, False, False, False, NetTopologySuite.Geometries.OgcGeometryType.LineString)
        Me.AddOrt_Biberrevierkarte_Add_Items(oTbl, True, False, False, False, False, NetTopologySuite.Geometries.OgcGeometryType.LineString)
        Me.AddOrt_Biberrevierkarte_Add_Items(oTbl, False, False, False, True, False, NetTopologySuite.Geometries.OgcGeometryType.LineString)
        ' The line family is the only one where other detail types (AddOtherItems) are drawn.
        Me.AddOrt_Biberrevierkarte_Add_Items(oTbl, False, False, False, False, True, NetTopologySuite.Geometries.OgcGeometryType.LineString)

        Me.AddOrt_Biberrevierkarte_Add_Items(oTbl, False, False, True, False, False, NetTopologySuite.Geometries.OgcGeometryType.Point)
        Me.AddOrt_Biberrevierkarte_Add_Items(oTbl, False, True, False, False, False, NetTopologySuite.Geometries.OgcGeometryType.Point)
        Me.AddOrt_Biberrevierkarte_Add_Items(oTbl, True, False, False, False, False, NetTopologySuite.Geometries.OgcGeometryType.Point)
        ' No call combines Reviergrenze with points or other detail types with polygons, so such
        ' rows are never drawn.
        Me.AddOrt_Biberrevierkarte_Add_Items(oTbl, False, False, False, False, True, NetTopologySuite.Geometries.OgcGeometryType.Point)

    End Sub

    ''' <summary>
    ''' Sets the observation point and also draws the assigned location in layer Beobachtung_Ort,
    ''' named "Zugeordneter Ort", unless that location is a point at the same place. The location
    ''' comes from oGeometryOrt, or, when that is Nothing and GUID_Ort is not empty, it is loaded
    ''' from the database by GUID.
    ''' </summary>
    Public Sub AddBeobachtung(xWGS84 As Double, yWGS84 As Double, Optional GUID_Ort As String = "", Optional oGeometryOrt As NetTopologySuite.Geometries.Geometry = Nothing)
        If Me._App Is Nothing Then Exit Sub
        If oGeometryOrt Is Nothing Then
            If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) = False Then
                oGeometryOrt = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(Me._App.Database, GUID_Ort)
            End If
        End If

        Me.GMapViewerInt.SetFundpunkt(xWGS84, yWGS84)
        ' (0,0) counts as no position here, as it does in AddPoint, so with it the location is
        ' drawn even when it is a point.
        If xWGS84 <> 0 OrElse yWGS84 <> 0 Then
            If oGeometryOrt IsNot Nothing Then
                Select Case oGeometryOrt.OgcGeometryType
                    Case NetTopologySuite.Geometries.OgcGeometryType.Point
                        ' Coordinates are compared after rounding to 10 decimals. For example,
                        ' location X 8.1234567890123 and observation X 8.12345678901 both round to
                        ' 8.1234567890, so with equal Y the point location is dropped as a
                        ' duplicate of the marker.
                        If Math.Round(oGeometryOrt.Coordinates(0).X, 10) = Math.Round(xWGS84, 10) AndAlso Math.Round(oGeometryOrt.Coordinates(0).Y, 10) = Math.Round(yWGS84, 10) Then
                            oGeometryOrt = Nothing
                        End If
                End Select
            End If
        End If
        If oGeometryOrt IsNot Nothing Then
            Me.AddGeometrie("Beobachtung_Ort", oGeometryOrt, 4326, , "Zugeordneter Ort")
        End If
    End Sub


    Public Sub ClearSelection()
        Me.GMapViewerInt.ClearSelection()
    End Sub

    Public Sub AddSelectionByTag(oOverlay As GMap.NET.WindowsForms.GMapOverlay, Tag As Object)
        Me.GMapViewerInt.AddSelectionByTag(oOverlay, Tag)
    End Sub
    Public Sub AddSelection(oItem As GMap.NET.WindowsForms.GMapMarker)
        Me.GMapViewerInt.AddSelection(oItem)
    End Sub
    Public Sub AddSelection(oItem As GMap.NET.WindowsForms.GMapRoute)
        Me.GMapViewerInt.AddSelection(oItem)
    End Sub
    Public Sub AddSelection(oItem As GMap.NET.WindowsForms.GMapPolygon)
        Me.GMapViewerInt.AddSelection(oItem)
    End Sub
    Public Sub AddSelection(oItem As GMap.NET.WindowsForms.GMapPolygonHole)
        Me.GMapViewerInt.AddSelection(oItem)
    End Sub

    ''' <summary>
    ''' Returns a layer key that no overlay uses yet. With AllwaysAddNumber False a free key is
    ''' returned as it is. Otherwise numbering starts at 2, so a taken key "Wald" yields "Wald (2)",
    ''' or "Wald (3)" if that is taken too. With AllwaysAddNumber True numbering starts at 1, so the
    ''' result is "Wald (1)" when that key is free.
    ''' </summary>
    Public Function GetUniqueLayerKey(LayerKey As String, AllwaysAddNumber As Boolean) As String
        Dim i As Integer = 1

        If AllwaysAddNumber = False Then
            If Me.OverlayPosition(LayerKey) = -1 Then Return LayerKey
            i = 2
        End If

        Do While Me.OverlayPosition(LayerKey & " (" & i & ")") > -1
            i += 1
        Loop
        Return LayerKey & " (" & i & ")"

    End Function
    Public Function GetLayerDataTable(LayerKey As String) As DataTable
        Return Me.GMapViewerInt.GetLayerDataTable(LayerKey)
    End Function
    Public Sub BeginUpdate()
        Me.GMapViewerInt.BeginUpdate()
    End Sub
    Public Sub EndUpdate(IsRefreshMap As Boolean)
        Me.GMapViewerInt.EndUpdate(IsRefreshMap)
    End Sub
    ''' <summary>
    ''' Returns False without touching the map for a Nothing geometry. A blank key is replaced by
    ''' the geometry's type name from NetTopologySuite, so a polygon goes to layer "Polygon".
    ''' LayerKey itself must not be Nothing, because Trim is called on it.
    ''' </summary>
    Public Function AddGeometrie(LayerKey As String, Geometry As NetTopologySuite.Geometries.Geometry, EPSG As Integer, Optional Tag As Object = Nothing, Optional Name As String = "") As Boolean
        If Geometry Is Nothing Then Return False
        If LayerKey.Trim = "" Then LayerKey = Geometry.GeometryType
        Return Me.GMapViewerInt.AddGeometrie(LayerKey, Geometry, EPSG, Tag, Name)
    End Function

    ''' <summary>
    ''' (0,0) is treated as "no coordinate" and rejected with False before the inner control is
    ''' called; a blank key becomes "Point".
    ''' </summary>
    Public Function AddPoint(LayerKey As String, x As Double, y As Double, EPSG As Integer, Optional Tag As Object = Nothing, Optional ToolTipText As String = "") As Boolean
        If x = 0 AndAlso y = 0 Then Return False
        If LayerKey.Trim = "" Then LayerKey = "Point"
        Return Me.GMapViewerInt.AddPoint(LayerKey, x, y, EPSG, Tag, ToolTipText)
    End Function
    Public Sub AddPointIcon(x As Double, y As Double, Icon As System.Drawing.Image)
        Me.GMapViewerInt.AddPointIcon(x, y, Icon)
    End Sub
    Public Sub ClearPointIcon()
        Me.GMapViewerInt.ClearPointIcon()
    End Sub

    Public Function CreateOverlay(LayerKey As String, FeatureType As DotSpatial.Data.FeatureType) As clsGMapOverlay
        Return Me.GMapViewerInt.CreateOverlay(LayerKey, FeatureType)
    End Function
    Public Sub ClearOverlays()
        Me.GMapViewerInt.ClearOverlays()
    End Sub
    Public Sub ClearFundpunkt()
        Me.GMapViewerInt.ClearFundpunkt()
    End Sub
    Public Sub MoveLayer(Key As String, Direction As NORNERIO.Standard.GIS.clsFunctions.eMoveLayer)
        Me.GMapViewerInt.MoveLayer(Key, Direction)
    End Sub
    Public Sub MoveLayer(Key As String, NewIndex As Integer)
        Me.GMapViewerInt.MoveLayer(Key, NewIndex)
    End Sub

    ''' <summary>
    ''' Deletes from the GMapNETcache table the cached tiles of the current provider (by DbId) at
    ''' the current zoom inside the visible tile range, both ends inclusive. For example, top-left
    ''' tile (10,20) and bottom-right (12,21) give X 10..12 and Y 20..21, which is six DELETE
    ''' statements.
    ''' </summary>
    Private Sub DoDeleteMapViewTiles()

        Dim nZoom As Integer = 0
        Dim nXMin As Integer = 0
        Dim nYMin As Integer = 0
        Dim nXMax As Integer = 0
        Dim nYMax As Integer = 0
        Dim nType As Integer = 0

        Dim ptTopLeft As NORNERIO.Standard.GIS.GMapViewer.udtTileData
        Dim ptBottomRight As NORNERIO.Standard.GIS.GMapViewer.udtTileData
        Dim cn As Object = Nothing

        ptTopLeft = Me.GMapViewerInt.TileTopLeft
        ptBottomRight = Me.GMapViewerInt.TileBottomRight

        nType = Me.MapProvider.DbId

        nZoom = Me.GMapViewerInt.Zoom
        nXMin = CInt(ptTopLeft.X)
        nXMax = CInt(ptBottomRight.X)
        nYMin = CInt(ptTopLeft.Y)
        nYMax = CInt(ptBottomRight.Y)

        cn = Me._App.Map.GMap_Cache_Connection

        For nX As Integer = nXMin To nXMax
            For nY As Integer = nYMin To nYMax
                ' Each statement runs in its own Try, so a failing delete for one tile leaves the
                ' loop running for the rest.
                Try
                    Me._App.NetObjects.Access.Execute(cn, "DELETE FROM ""GMapNETcache"" WHERE ""Type""=" & nType & " AND ZOOM=" & nZoom & " AND X=" & nX & " AND Y=" & nY, 180, Nothing, False)
                Catch ex As Exception

                End Try
            Next
        Next
        ' The cache connection taken from the application is closed once, after the last tile.
        Me._App.NetObjects.Access.CloseConnection(cn, True)
    End Sub

    ''' <summary>
    ''' With DoReloadTiles the cached tiles of the current view are deleted first, and DoReloadMap
    ''' is then forced to True, so the refresh always reloads after a cache wipe. It does nothing
    ''' before SetApplication.
    ''' </summary>
    Public Sub RefreshMap(DoReloadMap As Boolean, Optional DoReloadTiles As Boolean = False)
        If Me._App Is Nothing Then Exit Sub
        If DoReloadTiles = True Then
            Me.DoDeleteMapViewTiles()
            DoReloadMap = True
        End If
        If Me.GMapViewerInt.Size.Width <> Me.Width OrElse Me.GMapViewerInt.Size.Height <> Me.Height Then
            Me.GMapViewerInt.Size = Me.Size
        End If

        ' The raster type is copied from the view settings on every refresh, so a changed option
        ' takes effect at the next refresh.
        Me.GMapViewerInt.RasterType = Me._App.Optionen.ViewSettings.RasterType
        Me.GMapViewerInt.RefreshMap(DoReloadMap)
    End Sub

    Public Sub SavePicture()
        Me.GMapViewerInt.SavePicture()
    End Sub
    Public Sub ZoomToGeometries()
        Me.GMapViewerInt.ZoomToGeometries()
    End Sub
    Public Sub ZoomToProviderExtent()
        Me.GMapViewerInt.ZoomToProviderExtent()
    End Sub
    Public Sub ZoomToFundpunkt()
        Me.GMapViewerInt.ZoomToFundpunkt()
    End Sub
    Public Sub ZoomToLayer(LayerKey As String)
        Me.GMapViewerInt.ZoomToLayer(LayerKey)
    End Sub
    Public Sub ZoomToPoint(xWGS84 As Double, yWGS84 As Double)
        Me.GMapViewerInt.ZoomToPoint(xWGS84, yWGS84)
    End Sub
    Public Sub ZoomToRect(xMin As Double, yMin As Double, xMax As Double, yMax As Double)
        ' The four bounds go into the Extent in the order xMin, yMin, xMax, yMax.
        Me.GMapViewerInt.ZoomToRect(New DotSpatial.Data.Extent(xMin, yMin, xMax, yMax))
    End Sub
    Public Sub SetMapPadding(Optional Force As Boolean = False)
        Me.GMapViewerInt.SetMapPadding(Force)
    End Sub
    Public Sub RemoveOverlay(LayerKey As String)
        Me.GMapViewerInt.RemoveOverlay(LayerKey)
    End Sub

    ''' <summary>
    ''' The Bing and Here keys are pushed from the application before switching, so a provider that
    ''' needs them sees the current values.
    ''' </summary>
    Public Sub SetMapProvider(oMapProvider As GMap.NET.MapProviders.GMapProvider)
        Dim ErrMsg As String
        Me.GMapViewerInt.BingAPIKey = Me._App.Map.BingMapsAPIKey
        Me.GMapViewerInt.HereMapAppCode = Me._App.Map.HereAppCode
        Me.GMapViewerInt.HereMapAppID = Me._App.Map.HereAppID
        ErrMsg = Me.GMapViewerInt.SetMapProvider(oMapProvider)
        ' A blank text from the inner control means success; any other text is shown to the user
        ' as an error, and the method returns no value.
        If ErrMsg.Trim <> "" Then
            Me._App.ShowMsgBox_Error(ErrMsg)
        End If
    End Sub

    Private Sub GMapViewerInt_ItemsSelected(Items As List(Of Object)) Handles GMapViewerInt.ItemsSelected
        RaiseEvent ItemsSelected(Items)
    End Sub

    Private Sub GMapViewerInt_ItemsIdentify(Items As List(Of NORNERIO.Standard.GIS.GMapViewer.udtIdentifyItem)) Handles GMapViewerInt.ItemsIdentify
        RaiseEvent ItemsIdentify(Items)
    End Sub
    Private Sub GMapViewerInt_MapClicked(PointWGS84 As GMap.NET.PointLatLng) Handles GMapViewerInt.MapClicked
        RaiseEvent MapClicked(PointWGS84)
    End Sub

    ''' <summary>
    ''' Before tiles load, a WMTS provider receives the application's current access token, so a
    ''' renewed token is used for the next requests. Other provider types are left unchanged.
    ''' </summary>
    Private Sub GMapViewerInt_OnTileLoadStart() Handles GMapViewerInt.OnTileLoadStart
        If TypeOf GMapViewerInt.MapProvider Is GMap.Net.MapProviders.WMTSProvider Then
            CType(GMapViewerInt.MapProvider, GMap.Net.MapProviders.WMTSProvider).AccessToken = Application.AuthServer_AccessToken
        End If
    End Sub

    Public ReadOnly Property Zoom As Integer
        Get
            Return Me.GMapViewerInt.Zoom
        End Get
    End Property
    Public Function GetTileDownloadCount(oExtent As GMap.NET.RectLatLng, nMaxZoom As Integer, Optional oProvider As GMap.NET.MapProviders.GMapProvider = Nothing) As Long
        Return Me.GMapViewerInt.GetTileDownloadCount(oExtent, nMaxZoom, oProvider)
    End Function
    Public Function DownloadTiles(oExtent As GMap.NET.RectLatLng, nMaxZoom As Integer, Optional oProvider As GMap.NET.MapProviders.GMapProvider = Nothing, Optional bSkipExisting As Boolean = True, Optional oProgress As Standard.Components.Forms.frmProgress = Nothing) As Long
        Return Me.GMapViewerInt.DownloadTiles(oExtent, nMaxZoom, oProvider, bSkipExisting, oProgress)
    End Function

End Class
