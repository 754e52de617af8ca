' Holds the state of a tile-map dialog form and builds it: the map layers, the display and drawing
' flags, lazily created tile stores and service lists, and cached coordinate-system values. The
' constructor assigns the application, builds the ribbon and status bar, adds seven layers to
' MapControl and restores the zoom level. MapEPSG, MapPROJ4 and AnzeigePROJ4 are each computed on
' first read and then cached. A change of MapControl.Dienst is not reflected in them until
' MapEPSGVergessen clears all three. The display setters store their value first and only then
' refresh buttons and overlays, so the refresh code reads the new value.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Threading.Thread
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls.clsMap
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.Drawing
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.MapViewer
Imports NORNERIO.Standard.Kacheln
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Geometrie.Tools
Imports NORNERIO.Standard.WebTile.Kacheln
Imports NORNERIO.Standard.WebTile.Steuerung
Imports NORNERIO.Standard.WebTile.UIParts.EventArgs
Imports DevExpress.Data.Filtering.Helpers
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports NetTopologySuite.Geometries

Namespace DevEx
    Partial Public Class frmMapWebTile
        Inherits RibbonForm

        Dim _OrtssucheBreiteHergestellt As Boolean = False

#Region "Neues zur Map"

        Dim _CopyRightURL As String = ""

#End Region

#Region "Statusfelder"
        ''' <summary>
        ''' Holds at most one status bar item per eBars value, because dictionary keys are unique.
        ''' </summary>
        Private _Statusfelder As Dictionary(Of eBars, BarStaticItem) = New Dictionary(Of eBars, BarStaticItem)


#End Region

#Region "Map"

        Public Property OL_FindSpots As Kartenebene

        Public Property OL_Points As Kartenebene

        Public Property OL_Lines As Kartenebene

        Public Property OL_Polygons As Kartenebene

        Public Property OL_User_Points As Kartenebene

        Public Property OL_User_Lines As Kartenebene

        Public Property OL_User_Polygons As Kartenebene

        ''' <summary>
        ''' This default only lasts until the constructor, which overwrites it with its
        ''' MapControlModus argument.
        ''' </summary>
        Public Property MapControlModus As clsMap.eMapControlModus = clsMap.eMapControlModus.Fundpunktanzeige

        ''' <summary>
        ''' By default the user may draw only one geometry, and every drawing kind is switched off
        ''' until a caller enables it.
        ''' </summary>
        Public Property AllowUserDrawOnlyOne As Boolean = True

        Public Property AllowUserDrawRects As Boolean = False

        Public Property AllowUserDrawPolygons As Boolean = False

        Public Property AllowUserDrawPoints As Boolean = False

        Public Property AllowUserDrawLines As Boolean = False

        Public Property ZoomToRaster As Integer

#Region "Dienst wählen"
        ''' <summary>
        ''' The active map tool starts as panning.
        ''' </summary>
        Private _MapFunction As clsMap.eMapFunction = eMapFunction.Pan

#End Region

#Region "Modul Ribbons direkt"

        ''' <summary>
        ''' The constructor sets this to Cancel again, so it stays Cancel unless other code assigns
        ''' a different result.
        ''' </summary>
        Private _DialogResult As DialogResult = DialogResult.Cancel
        Private _DienstwahlLaeuft As Boolean = False


        ''' <summary>
        ''' MapEPSG: beste Annäherung beim Umrechnen vom Fundpunkt aus.
        ''' Wir merken uns das Ergebnis.
        ''' </summary>
        Private _MapEPSG_Cache As Integer = -1

#Region "Edit"
        Private _AllowEditCache As Boolean = True

#End Region

#End Region


        Private _IsLoaded As Boolean = False


        ''' <summary>
        ''' This flag and the one below are exposed read-only through IsApplyCoordinates and
        ''' IsApplyGeometries.
        ''' </summary>
        Private _ApplyCoordinates As Boolean = False

        Private _ApplyGeometries As Boolean = False

        Public Property AllowEdit As Boolean

        Dim _IsFirstResized As Boolean = False

#Region "Anzeige"

        Public Property IsShowBundeslaender As Boolean = True

        ''' <summary>
        ''' These fields back the IsShow…/IsFillPolygons properties, whose setters also refresh
        ''' buttons and overlays.
        ''' </summary>
        Private _IsShowGridLines As Boolean = False
        Private _IsShowFundpunkt As Boolean = True
        Private _IsShowGeometries As Boolean = True
        Private _IsFillPolygons As Boolean = True
        Private _IsShowUserGeometries As Boolean = True

#End Region

#Region "Map"

        ''' <summary>
        ''' Flag zur Vermeidung von Endlosschleifen
        ''' </summary>
        Dim _IsInit As Boolean = False


        ''' <summary>
        ''' Caches overlay visibility by trimmed, upper-cased key, so each key is read from the
        ''' registry at most once.
        ''' </summary>
        Private _OverlayVisibleCache As New Dictionary(Of String, Boolean)

        ''' <summary>
        ''' Projects the bottom-right corner of the visible area to a pixel at the current zoom,
        ''' then converts that pixel to a tile index. The result carries that zoom, so X and Y are
        ''' only meaningful at that level.
        ''' </summary>
        Private ReadOnly Property TileBottomRight As udtTileData
            Get
                Dim Ausschnitt As RechteckLatLng
                Dim Pixel, KachelPos As KachelPunkt
                Dim Result As udtTileData

                Result = New udtTileData
                Ausschnitt = MapControl.Ausschnitt
                Pixel = MapControl.Dienst.Projektion.NachBildpunkt(Ausschnitt.EckeUntenRechts, MapControl.Zoom)
                KachelPos = MapControl.Dienst.Projektion.NachKachel(Pixel)

                Result.X = KachelPos.X
                Result.Y = KachelPos.Y
                Result.Zoom = MapControl.Zoom

                Return Result
            End Get
        End Property

        ''' <summary>
        ''' Mirrors TileBottomRight for the top-left corner. Together the two give the range of
        ''' tiles that covers the visible area at the current zoom.
        ''' </summary>
        Private ReadOnly Property TileTopLeft As udtTileData
            Get
                Dim Ausschnitt As RechteckLatLng
                Dim Pixel, KachelPos As KachelPunkt
                Dim Result As udtTileData

                Result = New udtTileData
                Ausschnitt = MapControl.Ausschnitt
                Pixel = MapControl.Dienst.Projektion.NachBildpunkt(Ausschnitt.EckeObenLinks, MapControl.Zoom)
                KachelPos = MapControl.Dienst.Projektion.NachKachel(Pixel)

                Result.X = KachelPos.X
                Result.Y = KachelPos.Y
                Result.Zoom = MapControl.Zoom

                Return Result
            End Get
        End Property

        ''' <summary>
        ''' The file store is created from the WebTileFileCache parameter on first access only, so
        ''' later changes to that parameter are not picked up by this form.
        ''' </summary>
        Private ReadOnly Property FileCache As IKachelSpeicher
            Get
                If _FileCache Is Nothing Then
                    _FileCache = clsFunctions.GetWebTileFileSpeicher(_App.Parameter.WebTileFileCache.Value)
                End If
                Return _FileCache
            End Get
        End Property

        ''' <summary>
        ''' Created once on first access, with an empty string as the second argument.
        ''' </summary>
        Private ReadOnly Property ServerCache As IKachelSpeicher
            Get
                If _ServerCache Is Nothing Then
                    _ServerCache = clsFunctions.GetWebTileServerSpeicher(_App.Parameter.ConnectionStringWebTileServer.Value, "")
                End If
                Return _ServerCache
            End Get
        End Property

        Public ReadOnly Property WMSServices As clsWMSServices
            Get
                ' While _App is Nothing the list stays Nothing and nothing is cached, so the next
                ' access tries again. Once created, the list gets this form as its Eigentuemer.
                If _WMSServices Is Nothing Then
                    If Not _App Is Nothing Then
                        _WMSServices = _App.NetObjects.GetWMSServices(clsWMSService.eLayerType.Overlay)
                        _WMSServices.Eigentuemer = Me
                    End If
                End If
                Return _WMSServices
            End Get
        End Property


        Private ReadOnly Property MapEPSG As Integer
            Get

                ' Returns 0 without caching, so the real value is computed once a control with a
                ' service exists.
                If Me.MapControl Is Nothing OrElse Me.MapControl.Dienst Is Nothing Then
                    Return 0
                End If

                ' -1 marks "not computed". Any result of Maps.Epsg that is 0 or more, including 0,
                ' is kept until MapEPSGVergessen.
                If _MapEPSG_Cache >= 0 Then
                    Return _MapEPSG_Cache
                End If

                _MapEPSG_Cache = Me.Maps.Epsg(Me.MapControl.Dienst)

                Return _MapEPSG_Cache
            End Get
        End Property

        ''' <summary>
        ''' All three caches are cleared together because both PROJ4 strings are derived from
        ''' MapEPSG. Clearing only the EPSG code would leave stale PROJ4 strings behind.
        ''' </summary>
        Private Sub MapEPSGVergessen()
            _MapEPSG_Cache = -1
            _MapPROJ4_Cache = Nothing
            _AnzeigePROJ4_Cache = Nothing
        End Sub


        Private ReadOnly Property MapPROJ4 As String
            Get
                ' The test is against Nothing, not against an empty string, because "" is itself a
                ' cached result for EPSG 0 and must not trigger a new lookup.
                If _MapPROJ4_Cache IsNot Nothing Then
                    Return _MapPROJ4_Cache
                End If

                Dim Epsg As Integer
                Epsg = MapEPSG

                ' When MapEPSG is 0, for example because no service exists yet, "" is cached and
                ' kept until MapEPSGVergessen, even after a service appears.
                If Epsg = 0 Then
                    _MapPROJ4_Cache = ""
                Else

                    _MapPROJ4_Cache = _App.NetObjects.CoordSystems.GetProj4String(Epsg)
                End If

                Return _MapPROJ4_Cache
            End Get
        End Property


        Private ReadOnly Property AnzeigeEPSG As Integer
            Get
                Dim Epsg As Integer
                Epsg = MapEPSG

                ' Example: a map in EPSG 3857 is displayed as 4326, while any other code, such as
                ' 31467, passes through unchanged.
                Select Case Epsg
                    ' Für NetTopologySuite nicht registriert!
                    Case 3857
                        Return 4326
                    Case Else
                        Return Epsg
                End Select

            End Get
        End Property

        Private ReadOnly Property AnzeigePROJ4 As String
            Get

                ' Uses the same caching scheme as MapPROJ4: Nothing means "not computed" and "" is
                ' the cached result for code 0.
                If _AnzeigePROJ4_Cache IsNot Nothing Then
                    Return _AnzeigePROJ4_Cache
                End If

                Dim AnzeigeEPSG As Integer
                AnzeigeEPSG = Me.AnzeigeEPSG

                If AnzeigeEPSG = 0 Then
                    _AnzeigePROJ4_Cache = ""
                Else

                    _AnzeigePROJ4_Cache = _App.NetObjects.CoordSystems.GetProj4String(AnzeigeEPSG)
                End If

                Return _AnzeigePROJ4_Cache
            End Get
        End Property

        Private ReadOnly Property FundpunktWGS84 As PunktLatLng?
            Get
                ' A point exactly at (0, 0) counts as unset and yields Nothing, just like a
                ' missing find spot.
                If _Fundpunkt Is Nothing Then Return Nothing
                If _Fundpunkt.X = 0 AndAlso _Fundpunkt.Y = 0 Then Return Nothing

                Dim X As Double = _Fundpunkt.X
                Dim Y As Double = _Fundpunkt.Y
                ' Appending "" turns a Nothing PROJ4 into "" before Trim, and an empty string is
                ' then treated as already being WGS 84.
                Dim QuellProj4 As String = (_Fundpunkt.PROJ4 & "").Trim
                If Not (QuellProj4 = "" OrElse QuellProj4 = cProj4WGS) Then


                    ' If the projection fails, the error is logged and Nothing is returned, so
                    ' callers never receive coordinates that were not converted.
                    If Not _App.NetObjects.Projection.ProjectPoint(X, Y, QuellProj4, cProj4WGS) Then
                        _App.AddErrorLog("Der Fundpunkt lässt sich nicht nach WGS 84 umrechnen: " & QuellProj4, "NORNERIO.MultiBaseCS.UserControls", "frmMapWebTile", "FundpunktWGS84", 0, 0, "", False)
                        Return Nothing
                    End If
                End If

                ' Y is passed as latitude and X as longitude. Example: X = 9.5 and Y = 51.2 give
                ' the point Lat 51.2, Lng 9.5.
                Return New PunktLatLng(Y, X)
            End Get
        End Property

        Public ReadOnly Property Maps As clsWebTileDienste
            Get
                If _Maps Is Nothing Then
                    _Maps = _App.NetObjects.GetWMTSProvider()
                End If
                Return _Maps
            End Get
        End Property


        Public ReadOnly Property ServerCacheConnectionStringText As String
            Get
                Return _App.Map.Map_ServerCacheConnectionStringText
            End Get
        End Property
        Public ReadOnly Property FileCacheFolder As String
            Get
                Return _App.Parameter.WebTileFileCache.Value
            End Get
        End Property

        ''' <summary>
        ''' Starts from a new Ausdehnung built from the stored extent, so ExpandExtent never changes
        ''' _Geom_ZoomExtent itself. It then grows the extent by the envelope of each user geometry.
        ''' </summary>
        Public ReadOnly Property Geom_ZoomExtent As Ausdehnung
            Get
                Dim Result As Ausdehnung = Nothing

                If Not _Geom_ZoomExtent Is Nothing Then
                    Result = New Ausdehnung(_Geom_ZoomExtent.AlsEnvelope)
                End If
                For Each aGeometry As Geometry In Me.GetUserGeometries

                    If Result Is Nothing Then
                        Result = New Ausdehnung(aGeometry.EnvelopeInternal)
                    Else
                        ExpandExtent(Result, aGeometry)
                    End If

                Next

                ' The find spot is added only to an extent that already exists. With no stored
                ' extent and no user geometries the result is Nothing, even if a find spot is set.
                If Not Result Is Nothing Then
                    Dim Koordinate As System.Nullable(Of PunktLatLng)
                    Koordinate = FundpunktWGS84

                    If Not Koordinate Is Nothing Then
                        ExpandExtent(Result, Koordinate.Value.Lng, Koordinate.Value.Lat)
                    End If
                End If

                Return Result
            End Get
        End Property

        ''' <summary>
        ''' Works like Geom_ZoomExtent but starts from _Geom_ZoomExtent_All and never includes the
        ''' find spot.
        ''' </summary>
        Public ReadOnly Property Geom_ZoomExtent_All As Ausdehnung
            Get
                Dim Result As Ausdehnung = Nothing

                If Not _Geom_ZoomExtent_All Is Nothing Then
                    Result = New Ausdehnung(_Geom_ZoomExtent_All.AlsEnvelope)
                End If
                For Each aGeometry As Geometry In Me.GetUserGeometries

                    If Result Is Nothing Then
                        Result = New Ausdehnung(aGeometry.EnvelopeInternal)
                    Else
                        ExpandExtent(Result, aGeometry)
                    End If

                Next

                Return Result

            End Get
        End Property

        <Browsable(False)>
        Public Property Application As clsApplication
            Set(value As clsApplication)
                _App = value
                _IsInit = False

                Me.OverViewMap.Application = _App
                Me.SearchPlaces.Application = _App
            End Set
            Get
                Return _App
            End Get
        End Property

        Public Property MarkerType As eMapMarkerTypes
            Get
                Return _MarkerType
            End Get
            Set(value As eMapMarkerTypes)
                ' Calls SetFundpunkt after storing the value, so the find spot is set again with
                ' the new marker type.
                _MarkerType = value
                SetFundpunkt()
            End Set
        End Property


        Public ReadOnly Property IsApplyCoordinates As Boolean
            Get
                Return _ApplyCoordinates
            End Get

        End Property
        Public ReadOnly Property IsApplyGeometries As Boolean
            Get
                Return _ApplyGeometries
            End Get

        End Property

        Public Property PlaceName As String
            Get
                Return _PlaceName
            End Get
            Set(value As String)
                ' Trims the value before storing it, so leading and trailing spaces never reach
                ' _PlaceName.
                _PlaceName = value.Trim
            End Set
        End Property


        Public Property IsFillPolygons As Boolean
            Get
                Return _IsFillPolygons
            End Get
            Set(value As Boolean)
                ' Stores the field before RefreshButtons and RefreshFillPolygons, so both see the
                ' new value.
                _IsFillPolygons = value

                RefreshButtons()
                RefreshFillPolygons()
            End Set
        End Property

        Public Property IsShowGeometrien As Boolean
            Get
                Return _IsShowGeometries
            End Get
            Set(value As Boolean)
                _IsShowGeometries = value

                RefreshButtons()
                RefreshOverlaysVisible()
            End Set
        End Property

        Public Property IsShowUserGeometrien As Boolean
            Get
                Return _IsShowUserGeometries
            End Get
            Set(value As Boolean)
                _IsShowUserGeometries = value

                RefreshButtons()
                RefreshOverlaysVisible()
            End Set
        End Property

        Public Property IsShowFundpunkt As Boolean
            Get
                Return _IsShowFundpunkt
            End Get
            Set(value As Boolean)
                _IsShowFundpunkt = value
                RefreshButtons()
                RefreshOverlaysVisible()
            End Set
        End Property

        Public Property IsShowTileGridLines As Boolean
            Get
                Return _IsShowGridLines
            End Get
            Set(value As Boolean)
                ' Unlike the other display flags, this one is pushed straight to MapControl and
                ' does not refresh any ribbon buttons.
                _IsShowGridLines = value
                Me.MapControl.KachelgitterZeigen = value
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property FundpunktRasterItem As clsRasterItem
            Get
                ' Returns Nothing without a find spot. Otherwise it looks up the TK25 item from
                ' the find spot's own coordinates and PROJ4, with no conversion to WGS 84 first.
                If _Fundpunkt Is Nothing Then Return Nothing
                Return _App.NetObjects.GISFunctions.GetTK25Item(_Fundpunkt.X, _Fundpunkt.Y, _Fundpunkt.PROJ4)

            End Get
        End Property

        <Browsable(False)>
        Public Property Fundpunkt As clsFundpunkt
            Get
                Return _Fundpunkt
            End Get
            Set(value As clsFundpunkt)
                ' Calls SetFundpunkt after storing, so assigning a new find spot applies it at
                ' once.
                _Fundpunkt = value
                SetFundpunkt()
            End Set
        End Property


        <Browsable(False)>
        Public ReadOnly Property UserGeometrieCount As Integer
            Get
                ' Adds the markers of the user point layer, the line strings of the user line
                ' layer and the polygons of the user polygon layer.
                Return OL_User_Points?.Markierungen?.Count + OL_User_Lines?.Linienzuege?.Count + OL_User_Polygons?.Vielecke?.Count
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property GeometrieCount As Integer
            Get
                ' Does the same count as UserGeometrieCount over the three non-user geometry
                ' layers.
                Return OL_Points?.Markierungen?.Count + OL_Lines?.Linienzuege?.Count + OL_Polygons?.Vielecke?.Count
            End Get
        End Property

        Default Public Overloads Property IsOverlayVisible(Key As String) As Boolean
            Get
                ' Normalizing the key lets " abc" and "ABC" share one cache entry and one registry
                ' value.
                Key = Key.Trim.ToUpper

                If Not _OverlayVisibleCache.ContainsKey(Key) Then
                    ' An uncached key is read from the registry with default "0" and converted to
                    ' Boolean, so a stored "1" becomes True and a missing value becomes False.
                    _OverlayVisibleCache(Key) = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.frmMap_Overlays",
                                                                    Key & "_Visible", "0")
                End If

                Return _OverlayVisibleCache(Key)
            End Get
            Set(value As Boolean)
                Key = Key.Trim.ToUpper

                ' The cache is updated before the value is written to the registry as "1" or "0".
                ' Invalidate then makes MapControl redraw with the new visibility.
                _OverlayVisibleCache(Key) = value
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, "UserControls.frmMap_Overlays",
                                                            Key & "_Visible",
                                                            IIf(value, "1", "0").ToString)

                MapControl.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Clears only the stored extent. Geom_ZoomExtent still returns an extent when user
        ''' geometries exist.
        ''' </summary>
        Public Sub ClearZoomExtent()
            _Geom_ZoomExtent = Nothing
        End Sub

        ''' <summary>
        ''' Marker symbols are registered before InitializeComponent runs. _App is assigned before
        ''' any code below uses it.
        ''' </summary>
        Public Sub New(ByVal Application As clsApplication,
                           ByVal MapControlModus As clsMap.eMapControlModus)

            ' Dieser Aufruf ist für den Designer erforderlich.
            clsMarkerSymbole.Anmelden()

            InitializeComponent()

            _App = Application
            Me.MapControlModus = MapControlModus

            _DialogResult = DialogResult.Cancel

            Me.OverViewMap.Application = _App
            Me.SearchPlaces.Application = _App

            _IsLoaded = False
            _IsInit = False
            OrtssucheSichtbar = False

            ' The ribbon wrapper is created before the module ribbon buttons and the status bar
            ' are built.
            _Ribbon = New clsRibbon(RibbonControl)

            Me.Create_ModulRibbonButtons()
            BuildStatusBar()

            Me.SetNewBundesland(_App.System.Bundesland)

            ' The seven layers are created, added to MapControl.Ebenen and emptied in a fixed
            ' order: polygons, user polygons, lines, user lines, points, user points, then find
            ' spots.
            OL_Polygons = New Kartenebene("OL_Polygons")
            MapControl.Ebenen.Add(OL_Polygons)
            OL_Polygons.Markierungen.Clear()

            OL_User_Polygons = New Kartenebene("OL_User_Polygons")
            MapControl.Ebenen.Add(OL_User_Polygons)
            OL_User_Polygons.Markierungen.Clear()

            OL_Lines = New Kartenebene("OL_Lines")
            MapControl.Ebenen.Add(OL_Lines)
            OL_Lines.Markierungen.Clear()

            OL_User_Lines = New Kartenebene("OL_User_Lines")
            MapControl.Ebenen.Add(OL_User_Lines)
            OL_User_Lines.Markierungen.Clear()

            OL_Points = New Kartenebene("OL_Points")
            MapControl.Ebenen.Add(OL_Points)
            OL_Points.Markierungen.Clear()

            OL_User_Points = New Kartenebene("OL_User_Points")
            MapControl.Ebenen.Add(OL_User_Points)
            OL_User_Points.Markierungen.Clear()

            OL_FindSpots = New Kartenebene("OL_FindSpots")
            MapControl.Ebenen.Add(OL_FindSpots)
            OL_FindSpots.Markierungen.Clear()

            Dim LetzteZoomStep As Integer
            ' With IsSaveZoomStep the last zoom step is read from the registry, with cPointZoom as
            ' its default. Otherwise the map always opens at cPointZoom.
            If Application.Map.IsSaveZoomStep Then
                LetzteZoomStep = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName,
                                                                            "GMap_LastZoomStep", CStr(cPointZoom))
            Else
                LetzteZoomStep = cPointZoom
            End If
            MapControl.Zoom = LetzteZoomStep
        End Sub
#End Region

#End Region

    End Class
End Namespace
