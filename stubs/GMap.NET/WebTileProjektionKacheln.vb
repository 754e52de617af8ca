' Stand-in for NORNERIO.Standard.WebTile (tile grids, map services and tile storage), written from this repository's callers.
' Web Mercator grids hand on to the GMap.NET stand-in's MercatorProjection; WMTS grids in other systems
' transform with the DotSpatial stand-in (ProjNET). Tiles are fetched from the URL the program's settings give.
Imports System.Net
Imports GMap.NET
Imports NORNERIO.Standard.WebTile.Geometrie

Namespace NORNERIO.Standard.WebTile.Projektion

    ''' <summary>Raised when a PROJ.4 definition cannot serve as a tile grid.</summary>
    Public Class Proj4Ausnahme
        Inherits Exception

        Public Sub New(meldung As String)
            MyBase.New(meldung)
        End Sub
    End Class

    ''' <summary>A tile grid: WGS84 position to pixel and tile numbers per zoom level.</summary>
    Public MustInherit Class Projektion
        ''' <summary>The pixel X that marks "outside the grid".</summary>
        Public Const Ausserhalb As Long = -10000

        Public Overridable ReadOnly Property KachelKante As Integer = 256

        Public MustOverride ReadOnly Property Gueltig As RechteckLatLng

        Public MustOverride Function NachBildpunkt(lat As Double, lng As Double, zoom As Integer) As KachelPunkt

        Public MustOverride Function NachKoordinate(x As Long, y As Long, zoom As Integer) As PunktLatLng

        Public Function NachBildpunkt(punkt As PunktLatLng, zoom As Integer) As KachelPunkt
            Return NachBildpunkt(punkt.Lat, punkt.Lng, zoom)
        End Function

        Public Function NachKoordinate(bildpunkt As KachelPunkt, zoom As Integer) As PunktLatLng
            Return NachKoordinate(bildpunkt.X, bildpunkt.Y, zoom)
        End Function

        ''' <summary>The tile that holds a pixel.</summary>
        Public Function NachKachel(bildpunkt As KachelPunkt) As KachelPunkt
            Return New KachelPunkt(CLng(Math.Floor(bildpunkt.X / KachelKante)), CLng(Math.Floor(bildpunkt.Y / KachelKante)))
        End Function

        Public Function BildpunktZuKachel(bildpunkt As KachelPunkt) As KachelPunkt
            Return NachKachel(bildpunkt)
        End Function
    End Class

    ''' <summary>The Web Mercator grid (EPSG 3857) of the common web maps.</summary>
    Public Class MercatorProjektion
        Inherits Projektion

        Private Shared ReadOnly _Instanz As New MercatorProjektion()
        Private ReadOnly _Merc As New Projections.MercatorProjection()

        Public Shared ReadOnly Property Instanz As MercatorProjektion
            Get
                Return _Instanz
            End Get
        End Property

        Public Overrides ReadOnly Property Gueltig As RechteckLatLng
            Get
                Return _Merc.Bounds
            End Get
        End Property

        Public Overrides Function NachBildpunkt(lat As Double, lng As Double, zoom As Integer) As KachelPunkt
            Return _Merc.FromLatLngToPixel(New PointLatLng(lat, lng), zoom)
        End Function

        Public Overrides Function NachKoordinate(x As Long, y As Long, zoom As Integer) As PunktLatLng
            Return _Merc.FromPixelToLatLng(x, y, zoom)
        End Function
    End Class

    ''' <summary>A WMTS tile grid in any coordinate system: origin, scale denominator and tile count per level.</summary>
    Public Class WmtsProjektion
        Inherits Projektion

        ''' <summary>Metres per degree on the equator (geographic systems carry their resolution in degrees).</summary>
        Private Const MeterJeGrad As Double = 111319.49079327357
        Private ReadOnly _Ziel As DotSpatial.Projections.ProjectionInfo
        Private ReadOnly _Wgs84 As DotSpatial.Projections.ProjectionInfo = DotSpatial.Projections.KnownCoordinateSystems.Geographic.World.WGS1984
        Private ReadOnly _Zahlen As Double()
        Private ReadOnly _Raster As KachelGroesse()
        Private ReadOnly _Gueltig As RechteckLatLng
        Private ReadOnly _Kante As Integer
        Private ReadOnly _Geografisch As Boolean

        Public ReadOnly Property Proj4 As String
        Public ReadOnly Property UrsprungX As Double
        Public ReadOnly Property UrsprungY As Double

        Private Sub New(proj4 As String, ziel As DotSpatial.Projections.ProjectionInfo, ursprungX As Double, ursprungY As Double,
                        zahlen As Double(), raster As KachelGroesse(), gueltig As RechteckLatLng, kante As Integer)
            Me.Proj4 = proj4
            _Ziel = ziel
            Me.UrsprungX = ursprungX
            Me.UrsprungY = ursprungY
            _Zahlen = zahlen
            _Raster = raster
            _Gueltig = gueltig
            _Kante = kante
            _Geografisch = proj4.Contains("+proj=longlat") OrElse proj4.Contains("+proj=latlong")
        End Sub

        ''' <summary>Builds the grid; a PROJ.4 definition that cannot be read raises Proj4Ausnahme.</summary>
        Public Shared Function AusProj4(proj4 As String, ursprungX As Double, ursprungY As Double, zahlen As Double(),
                                        raster As KachelGroesse(), gueltig As RechteckLatLng, kante As Integer) As WmtsProjektion
            If String.IsNullOrWhiteSpace(proj4) Then Throw New Proj4Ausnahme("Keine PROJ.4-Angabe.")
            If zahlen Is Nothing OrElse zahlen.Length = 0 Then Throw New Proj4Ausnahme("Keine Maßstabszahlen.")
            Dim ziel As DotSpatial.Projections.ProjectionInfo
            Try
                ziel = DotSpatial.Projections.ProjectionInfo.FromProj4String(proj4)
            Catch ex As Exception
                Throw New Proj4Ausnahme(ex.Message)
            End Try
            If ziel Is Nothing Then Throw New Proj4Ausnahme("PROJ.4-Angabe nicht lesbar: " & proj4)
            Return New WmtsProjektion(proj4, ziel, ursprungX, ursprungY, zahlen, raster, gueltig, If(kante > 0, kante, 256))
        End Function

        Public Overrides ReadOnly Property KachelKante As Integer
            Get
                Return _Kante
            End Get
        End Property

        Public Overrides ReadOnly Property Gueltig As RechteckLatLng
            Get
                Return _Gueltig
            End Get
        End Property

        ''' <summary>True for a grid in degrees (a geographic system).</summary>
        Public ReadOnly Property IstGradnetz As Boolean
            Get
                Return _Geografisch
            End Get
        End Property

        Public ReadOnly Property Stufen As Integer
            Get
                Return _Zahlen.Length
            End Get
        End Property

        ''' <summary>Map units per pixel on a level (OGC: 0.28 mm per pixel); 0 for a level the grid lacks.</summary>
        Public Function Aufloesung(zoom As Integer) As Double
            If zoom < 0 OrElse zoom >= _Zahlen.Length Then Return 0
            Dim r = _Zahlen(zoom) * 0.00028
            Return If(_Geografisch, r / MeterJeGrad, r)
        End Function

        Public Function Raster(zoom As Integer) As KachelGroesse
            If _Raster Is Nothing OrElse zoom < 0 OrElse zoom >= _Raster.Length Then Return New KachelGroesse(0, 0)
            Return _Raster(zoom)
        End Function

        Public Overrides Function NachBildpunkt(lat As Double, lng As Double, zoom As Integer) As KachelPunkt
            Dim res = Aufloesung(zoom)
            If res <= 0 Then Return New KachelPunkt(Ausserhalb, Ausserhalb)
            Dim xy As Double() = {lng, lat}
            DotSpatial.Projections.Reproject.ReprojectPoints(xy, Nothing, _Wgs84, _Ziel, 0, 1)
            If Double.IsNaN(xy(0)) OrElse Double.IsInfinity(xy(0)) Then Return New KachelPunkt(Ausserhalb, Ausserhalb)
            Return New KachelPunkt(CLng(Math.Floor((xy(0) - UrsprungX) / res)), CLng(Math.Floor((UrsprungY - xy(1)) / res)))
        End Function

        Public Overrides Function NachKoordinate(x As Long, y As Long, zoom As Integer) As PunktLatLng
            Dim res = Aufloesung(zoom)
            If res <= 0 Then Return PunktLatLng.Leer
            Dim xy As Double() = {UrsprungX + x * res, UrsprungY - y * res}
            DotSpatial.Projections.Reproject.ReprojectPoints(xy, Nothing, _Ziel, _Wgs84, 0, 1)
            Return New PunktLatLng(xy(1), xy(0))
        End Function
    End Class
End Namespace

Namespace NORNERIO.Standard.WebTile.Kacheln

    ''' <summary>Where tiles may come from.</summary>
    Public Enum Zugriffsart
        Online
        AllesErlauben
        NurServerNutzen
        KartenspeicherNutzen
        AutomatischKartenspeicher
        NurCacheUndArbeispeicherNutzen
        NurMap
    End Enum


    ''' <summary>How a service wants to be logged on to.</summary>
    Public Enum Zugangsart
        Keine = 0
        Kennwort = 1
        Zugriffsschluessel = 2
    End Enum

    ''' <summary>Log-on data of a service.</summary>
    Public Class Zugangsdaten
        Public Sub New(art As Zugangsart, benutzer As String, kennwort As String, token As String)
            Me.Art = art
            Me.Benutzer = If(benutzer, "")
            Me.Kennwort = If(kennwort, "")
            Me.Token = If(token, "")
        End Sub

        Public ReadOnly Property Art As Zugangsart
        Public ReadOnly Property Benutzer As String
        Public ReadOnly Property Kennwort As String
        Public ReadOnly Property Token As String
    End Class

    ''' <summary>The SQL dialect of a tile store database.</summary>
    Public NotInheritable Class SqlDialekt
        Public Shared ReadOnly Sqlite As New SqlDialekt("Sqlite")
        Public Shared ReadOnly PostgreSql As New SqlDialekt("PostgreSql")
        Public Shared ReadOnly SqlServer As New SqlDialekt("SqlServer")
        Public Shared ReadOnly Oracle As New SqlDialekt("Oracle")

        Public ReadOnly Property Name As String

        Private Sub New(name As String)
            Me.Name = name
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>A tile store.</summary>
    Public Interface IKachelSpeicher
        Function Schreib(dienst As Guid, kachel As KachelPunkt, zoom As Integer, daten As Byte()) As Boolean
        Function Lies(dienst As Guid, kachel As KachelPunkt, zoom As Integer) As Byte()
    End Interface

    ''' <summary>A tile store kept in a database (its dialect and connection); in this stand-in the tiles stay in memory.</summary>
    Public Class DatenbankSpeicher
        Implements IKachelSpeicher

        Private ReadOnly _Kacheln As New Dictionary(Of String, Tuple(Of DateTime, Byte()))

        Public Sub New(dialekt As SqlDialekt, verbindung As String)
            Me.Dialekt = dialekt
            Me.Verbindung = verbindung
        End Sub

        Public ReadOnly Property Dialekt As SqlDialekt
        Public ReadOnly Property Verbindung As String

        Private Shared Function Schluessel(dienst As Guid, kachel As KachelPunkt, zoom As Integer) As String
            Return dienst.ToString() & "/" & zoom & "/" & kachel.X & "/" & kachel.Y
        End Function

        Public Function Schreib(dienst As Guid, kachel As KachelPunkt, zoom As Integer, daten As Byte()) As Boolean Implements IKachelSpeicher.Schreib
            If daten Is Nothing Then Return False
            SyncLock _Kacheln
                _Kacheln(Schluessel(dienst, kachel, zoom)) = Tuple.Create(DateTime.Now, daten)
            End SyncLock
            Return True
        End Function

        Public Function Lies(dienst As Guid, kachel As KachelPunkt, zoom As Integer) As Byte() Implements IKachelSpeicher.Lies
            Dim t As Tuple(Of DateTime, Byte()) = Nothing
            SyncLock _Kacheln
                If _Kacheln.TryGetValue(Schluessel(dienst, kachel, zoom), t) Then Return t.Item2
            End SyncLock
            Return Nothing
        End Function

        Public Function LoescheAelterAls(zeitpunkt As DateTime, dienst As Guid?) As Integer
            SyncLock _Kacheln
                Dim weg = _Kacheln.Where(Function(k) k.Value.Item1 < zeitpunkt AndAlso (Not dienst.HasValue OrElse k.Key.StartsWith(dienst.Value.ToString()))).Select(Function(k) k.Key).ToList()
                For Each k In weg
                    _Kacheln.Remove(k)
                Next
                Return weg.Count
            End SyncLock
        End Function
    End Class

    ''' <summary>Fetches tile images over HTTP.</summary>
    Public NotInheritable Class KachelAbruf
        Private Sub New()
        End Sub

        Public Shared Property Vermittlung As IWebProxy

        ''' <summary>Checks the server certificates of HTTPS requests (Nothing: the system's check).</summary>
        Public Shared Property Zertifikatspruefung As Security.RemoteCertificateValidationCallback

        ''' <summary>The bytes at the URL, or Nothing; Verweigert is set when the server refused (401/403).</summary>
        Public Shared Function Hole(anschrift As String, zugang As Zugangsdaten, ByRef meldung As String, ByRef verweigert As Boolean) As Byte()
            meldung = "" : verweigert = False
            If String.IsNullOrWhiteSpace(anschrift) Then meldung = "Keine Anschrift." : Return Nothing
            Try
                If Zertifikatspruefung IsNot Nothing Then ServicePointManager.ServerCertificateValidationCallback = Zertifikatspruefung
                Using wc As New WebClient()
                    If Vermittlung IsNot Nothing Then wc.Proxy = Vermittlung
                    If zugang IsNot Nothing AndAlso zugang.Benutzer <> "" Then wc.Credentials = New NetworkCredential(zugang.Benutzer, zugang.Kennwort)
                    If zugang IsNot Nothing AndAlso zugang.Token <> "" Then wc.Headers.Add("Authorization", "Bearer " & zugang.Token)
                    Return wc.DownloadData(anschrift)
                End Using
            Catch ex As WebException
                Dim r = TryCast(ex.Response, HttpWebResponse)
                If r IsNot Nothing AndAlso (r.StatusCode = HttpStatusCode.Unauthorized OrElse r.StatusCode = HttpStatusCode.Forbidden) Then verweigert = True
                meldung = ex.Message
                Return Nothing
            End Try
        End Function
    End Class

    ''' <summary>Decides where a viewer's tiles come from: memory, the tile store or the service.</summary>
    Public Class Kachelverwalter
        Private ReadOnly _Arbeitsspeicher As New Dictionary(Of String, Byte())

        Public Property Zugriff As Zugriffsart = Zugriffsart.Online
        Public Property Speicher As IKachelSpeicher
        Public Property ArbeitsspeicherNutzen As Boolean = True

        ''' <summary>The tile's bytes, from memory, store or service as Zugriff allows.</summary>
        Public Function HoleKachel(dienst As Provider.WebTileProvider, kachel As KachelPunkt, zoom As Integer) As Byte()
            If dienst Is Nothing Then Return Nothing
            Dim key = dienst.KachelKennung.ToString() & "/" & zoom & "/" & kachel.X & "/" & kachel.Y
            Dim daten As Byte() = Nothing
            If ArbeitsspeicherNutzen AndAlso _Arbeitsspeicher.TryGetValue(key, daten) Then Return daten
            If Speicher IsNot Nothing AndAlso Zugriff <> Zugriffsart.NurServerNutzen Then daten = Speicher.Lies(dienst.KachelKennung, kachel, zoom)
            If daten Is Nothing AndAlso Zugriff <> Zugriffsart.NurCacheUndArbeispeicherNutzen Then
                daten = dienst.HoleKachel(kachel, zoom)
                If daten IsNot Nothing AndAlso Speicher IsNot Nothing Then Speicher.Schreib(dienst.KachelKennung, kachel, zoom, daten)
            End If
            If daten IsNot Nothing AndAlso ArbeitsspeicherNutzen Then _Arbeitsspeicher(key) = daten
            Return daten
        End Function

        ''' <summary>Fetches the tile again from the service and puts it into the store; False when the service gave nothing.</summary>
        Public Function LadeKachelNeu(dienst As Provider.WebTileProvider, kachel As KachelPunkt, zoom As Integer) As Boolean
            If dienst Is Nothing Then Return False
            Dim daten = dienst.HoleKachel(kachel, zoom)
            If daten Is Nothing Then Return False
            _Arbeitsspeicher(dienst.KachelKennung.ToString() & "/" & zoom & "/" & kachel.X & "/" & kachel.Y) = daten
            If Speicher IsNot Nothing Then Speicher.Schreib(dienst.KachelKennung, kachel, zoom, daten)
            Return True
        End Function

        Public Sub LeereArbeitsspeicher()
            _Arbeitsspeicher.Clear()
        End Sub
    End Class
End Namespace

