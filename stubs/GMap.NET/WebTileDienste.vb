' Stand-in for NORNERIO.Standard.WebTile (map services), written from this repository's callers.
' A service names its tile grid and builds the URL of a tile; the bytes come over HTTP from that URL
' (KachelAbruf), or from local tile files (OertlicherKachelProvider).
Imports System.Globalization
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Kacheln
Imports NORNERIO.Standard.WebTile.Projektion

Namespace NORNERIO.Standard.WebTile.Provider

    ''' <summary>A map service: its identity, tile grid, zoom range and how to fetch one tile. It is a GMapProvider, so the map control takes it as its MapProvider.</summary>
    Public MustInherit Class WebTileProvider
        Inherits Global.GMap.NET.MapProviders.GMapProvider
        Private ReadOnly _Kennung As Guid
        Private ReadOnly _Name As String
        Private ReadOnly _Projektion As Projektion.Projektion

        Protected Sub New()
            Me.New(Guid.Empty, "", MercatorProjektion.Instanz)
        End Sub

        Protected Sub New(kennung As Guid, name As String, projektion As Projektion.Projektion)
            _Kennung = kennung
            _Name = If(name, "")
            _Projektion = If(projektion, MercatorProjektion.Instanz)
            SetzeZoomstufen(0, 18)
        End Sub

        Public Overrides ReadOnly Property Id As Guid
            Get
                Return Kennung
            End Get
        End Property

        Public Overridable ReadOnly Property Kennung As Guid
            Get
                Return _Kennung
            End Get
        End Property

        ''' <summary>The key under which the tiles are stored (normally the service's own key).</summary>
        Public Overridable ReadOnly Property KachelKennung As Guid
            Get
                Return Kennung
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property

        Public Overridable ReadOnly Property Projektion As Projektion.Projektion
            Get
                Return _Projektion
            End Get
        End Property

        Public Overridable ReadOnly Property Gueltig As RechteckLatLng
            Get
                Return Projektion.Gueltig
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property MinZoom As Integer
            Get
                Return MyBase.MinZoom
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property MaxZoom As Integer
            Get
                Return MyBase.MaxZoom.GetValueOrDefault(18)
            End Get
        End Property

        ''' <summary>A service drawn below this one, or Nothing.</summary>
        Public Overridable ReadOnly Property Untergrund As WebTileProvider
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>True when the service draws the whole view in one image (HoleVollbild) instead of tiles.</summary>
        Public Overridable ReadOnly Property LiefertVollbild As Boolean
            Get
                Return False
            End Get
        End Property

        Public Property Zugang As Zugangsdaten

        ''' <summary>A number for the service, taken from its key (as a tile store key).</summary>
        Public ReadOnly Property Nummer As Integer
            Get
                Return DbId
            End Get
        End Property

        Public Property LetzteAnschrift As String = ""
        Public Property LetzteMeldung As String = ""
        Public Property LetzterAbrufVerweigert As Boolean

        Public Sub SetzeZoomstufen(minZoom As Integer, maxZoom As Integer)
            MyBase.MinZoom = minZoom
            MyBase.MaxZoom = maxZoom
        End Sub

        ''' <summary>The URL of one tile ("" when the service has none).</summary>
        Public Overridable Function KachelAnschrift(kachel As KachelPunkt, zoom As Integer) As String
            Return ""
        End Function

        ''' <summary>The tile's image bytes, or Nothing.</summary>
        Public Overridable Function HoleKachel(kachel As KachelPunkt, zoom As Integer) As Byte()
            Dim url = KachelAnschrift(kachel, zoom)
            LetzteAnschrift = url
            Dim meldung As String = "", verweigert As Boolean
            Dim daten = KachelAbruf.Hole(url, Zugang, meldung, verweigert)
            LetzteMeldung = meldung
            LetzterAbrufVerweigert = verweigert
            Return daten
        End Function

        ''' <summary>The whole view as one image (services with LiefertVollbild); Nothing here.</summary>
        Public Overridable Function HoleVollbild(EckeObenLinks As PunktLatLng, EckeUntenRechts As PunktLatLng, Breite As Integer, Hoehe As Integer, Zoom As Integer, ByRef Unbrauchbar As Boolean) As Image
            Unbrauchbar = True
            Return Nothing
        End Function

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>A service whose tiles come from a URL template with {x}, {y} and {z} (XYZ tiles).</summary>
    Public Class UrlKachelProvider
        Inherits WebTileProvider

        Public Sub New(kennung As Guid, name As String, projektion As Projektion.Projektion, muster As String, minZoom As Integer,
                       maxZoom As Integer, musterOverlay As String, yUmgekehrt As Boolean, copyright As String)
            MyBase.New(kennung, name, projektion)
            Me.Muster = If(muster, "")
            Me.MusterOverlay = If(musterOverlay, "")
            Me.YUmgekehrt = yUmgekehrt
            Me.Copyright = If(copyright, "")
            SetzeZoomstufen(minZoom, maxZoom)
        End Sub

        Public ReadOnly Property Muster As String
        Public ReadOnly Property MusterOverlay As String
        Public ReadOnly Property YUmgekehrt As Boolean

        Protected Overridable Function Fuelle(muster As String, kachel As KachelPunkt, zoom As Integer) As String
            Dim y = If(YUmgekehrt, (1L << zoom) - 1 - kachel.Y, kachel.Y)
            Return muster.Replace("{x}", kachel.X.ToString(CultureInfo.InvariantCulture)).Replace("{y}", y.ToString(CultureInfo.InvariantCulture)) _
                         .Replace("{z}", zoom.ToString(CultureInfo.InvariantCulture))
        End Function

        Public Overrides Function KachelAnschrift(kachel As KachelPunkt, zoom As Integer) As String
            Return Fuelle(Muster, kachel, zoom)
        End Function
    End Class

    ''' <summary>A WMTS service: the URL template names the tile by {TileMatrix}, {TileRow} and {TileCol} (or {z}/{y}/{x}).</summary>
    Public Class NummernKachelProvider
        Inherits UrlKachelProvider

        Public Sub New(kennung As Guid, name As String, projektion As Projektion.Projektion, muster As String, minZoom As Integer,
                       maxZoom As Integer, musterOverlay As String, yUmgekehrt As Boolean, copyright As String)
            MyBase.New(kennung, name, projektion, muster, minZoom, maxZoom, musterOverlay, yUmgekehrt, copyright)
        End Sub

        Protected Overrides Function Fuelle(muster As String, kachel As KachelPunkt, zoom As Integer) As String
            Return MyBase.Fuelle(muster, kachel, zoom).Replace("{TileMatrix}", zoom.ToString(CultureInfo.InvariantCulture)) _
                .Replace("{TileRow}", kachel.Y.ToString(CultureInfo.InvariantCulture)).Replace("{TileCol}", kachel.X.ToString(CultureInfo.InvariantCulture))
        End Function
    End Class

    ''' <summary>A WMS service cut into tiles of a WMTS grid: each tile is one GetMap request for its box.</summary>
    Public Class WmsKachelProvider
        Inherits WebTileProvider

        Public Sub New(kennung As Guid, name As String, projektion As WmtsProjektion)
            MyBase.New(kennung, name, projektion)
        End Sub

        Public Property Grundanschrift As String = ""
        Public Property Ebene As String = ""
        Public Property Format As String = "image/png"
        Public Property Koordinatensystem As String = ""
        Public Property Darstellung As String = ""
        Public Property Zusatzebenen As String = ""
        Public Property FreifarbeZusatz As Integer
        Public Property Freifarbe As Integer
        Public Property Durchsichtig As Boolean

        Public Overrides Function KachelAnschrift(kachel As KachelPunkt, zoom As Integer) As String
            Dim raster = TryCast(Projektion, WmtsProjektion)
            If raster Is Nothing OrElse Grundanschrift = "" Then Return ""
            Dim res = raster.Aufloesung(zoom)
            If res <= 0 Then Return ""
            Dim kante = raster.KachelKante
            Dim links = raster.UrsprungX + kachel.X * kante * res
            Dim oben = raster.UrsprungY - kachel.Y * kante * res
            Dim ebenen = Ebene & If(Zusatzebenen <> "", "," & Zusatzebenen, "")
            Dim inv = CultureInfo.InvariantCulture
            Dim sep = If(Grundanschrift.Contains("?"), If(Grundanschrift.EndsWith("?") OrElse Grundanschrift.EndsWith("&"), "", "&"), "?")
            Return Grundanschrift & sep & "SERVICE=WMS&VERSION=1.1.1&REQUEST=GetMap&LAYERS=" & Uri.EscapeDataString(ebenen) &
                "&STYLES=" & Uri.EscapeDataString(Darstellung) & "&SRS=" & Uri.EscapeDataString(Koordinatensystem) &
                "&BBOX=" & links.ToString(inv) & "," & (oben - kante * res).ToString(inv) & "," & (links + kante * res).ToString(inv) & "," & oben.ToString(inv) &
                "&WIDTH=" & kante & "&HEIGHT=" & kante & "&FORMAT=" & Uri.EscapeDataString(Format) & If(Durchsichtig, "&TRANSPARENT=TRUE", "")
        End Function
    End Class

    ''' <summary>Tiles kept on this machine: a folder z/x/y.png or an MBTiles-like single file.</summary>
    Public Class OertlicherKachelProvider
        Inherits WebTileProvider

        Private ReadOnly _Verzeichnis As String

        Private Sub New(kennung As Guid, name As String, verzeichnis As String)
            MyBase.New(kennung, name, MercatorProjektion.Instanz)
            _Verzeichnis = verzeichnis
            SetzeZoomstufen(0, 22)
        End Sub

        Public ReadOnly Property Quelle As String
            Get
                Return _Verzeichnis
            End Get
        End Property

        Private Shared Function KennungAus(pfad As String) As Guid
            Using md5 = Security.Cryptography.MD5.Create()
                Return New Guid(md5.ComputeHash(Text.Encoding.UTF8.GetBytes(pfad.ToLowerInvariant())))
            End Using
        End Function

        ''' <summary>A service over a tile folder (z/x/y.png), or Nothing when the folder does not exist.</summary>
        Public Shared Function AusVerzeichnis(verzeichnis As String) As OertlicherKachelProvider
            If Not IO.Directory.Exists(verzeichnis) Then Return Nothing
            Return New OertlicherKachelProvider(KennungAus(verzeichnis), IO.Path.GetFileName(verzeichnis.TrimEnd("/"c, "\"c)), verzeichnis)
        End Function

        ''' <summary>A service over a tile file's folder, or Nothing when the file does not exist.</summary>
        Public Shared Function AusDatei(datei As String) As OertlicherKachelProvider
            If Not IO.File.Exists(datei) Then Return Nothing
            Return New OertlicherKachelProvider(KennungAus(datei), IO.Path.GetFileNameWithoutExtension(datei), IO.Path.GetDirectoryName(datei))
        End Function

        Public Overrides Function KachelAnschrift(kachel As KachelPunkt, zoom As Integer) As String
            Return IO.Path.Combine(_Verzeichnis, zoom.ToString(), kachel.X.ToString(), kachel.Y.ToString() & ".png")
        End Function

        Public Overrides Function HoleKachel(kachel As KachelPunkt, zoom As Integer) As Byte()
            Dim datei = KachelAnschrift(kachel, zoom)
            LetzteAnschrift = datei
            If Not IO.File.Exists(datei) Then LetzteMeldung = "Keine Kachel." : Return Nothing
            Return IO.File.ReadAllBytes(datei)
        End Function
    End Class
End Namespace

Namespace NORNERIO.Standard.WebTile.Provider

    ''' <summary>The predefined map services. Their tiles come from the tile server at Grundanschrift (a local tile server in runs here).</summary>
    Public NotInheritable Class Kartendienste
        Private Sub New()
        End Sub

        ''' <summary>Base URL of the tile server; each service reads {Grundanschrift}/{service}/{z}/{x}/{y}.png.</summary>
        Public Shared Property Grundanschrift As String = "http://localhost:8088/tiles"

        Private Shared Function Dienst(kennung As String, name As String, ordner As String, maxZoom As Integer, copyright As String) As UrlKachelProvider
            Return New UrlKachelProvider(New Guid(kennung), name, MercatorProjektion.Instanz,
                                         Grundanschrift.TrimEnd("/"c) & "/" & ordner & "/{z}/{x}/{y}.png", 0, maxZoom, "", False, copyright)
        End Function

        Public Shared ReadOnly Property OpenStreetMapDe As WebTileProvider = Dienst("6d4c8a8e-3d0b-4f43-9d6f-0b6b1a7d2e01", "OpenStreetMap (Deutschland)", "osmde", 18, "© OpenStreetMap-Mitwirkende")
        Public Shared ReadOnly Property OpenTopoMap As WebTileProvider = Dienst("6d4c8a8e-3d0b-4f43-9d6f-0b6b1a7d2e02", "OpenTopoMap", "opentopomap", 17, "© OpenStreetMap-Mitwirkende, SRTM | © OpenTopoMap")
        Public Shared ReadOnly Property Maps34uDtk As WebTileProvider = Dienst("6d4c8a8e-3d0b-4f43-9d6f-0b6b1a7d2e03", "34u DTK", "34udtk", 18, "")
        Public Shared ReadOnly Property Maps34uOsm As WebTileProvider = Dienst("6d4c8a8e-3d0b-4f43-9d6f-0b6b1a7d2e04", "34u OSM", "34uosm", 18, "")
        Public Shared ReadOnly Property BkgTopPlusOpen As WebTileProvider = Dienst("6d4c8a8e-3d0b-4f43-9d6f-0b6b1a7d2e05", "TopPlusOpen (BKG)", "topplusopen", 18, "© Bundesamt für Kartographie und Geodäsie")

        ''' <summary>A service without tiles (plain background).</summary>
        Public Shared ReadOnly Property OhneHintergrund As WebTileProvider = New UrlKachelProvider(New Guid("6d4c8a8e-3d0b-4f43-9d6f-0b6b1a7d2e00"), "Ohne Hintergrund",
                                                                                                   MercatorProjektion.Instanz, "", 0, 22, "", False, "")
    End Class
End Namespace
