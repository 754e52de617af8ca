' Chooses, for each map extent, one WMS service out of a named group and presents it to the map
' frame as a single WebTileProvider. Aktualisiere drives the choice: it samples which states the
' extent covers, asks clsWMSServices for a service, may probe one tile, and builds a
' WmsKachelProvider for it; failing that, it switches to a fixed fallback provider picked by
' whether the extent lies inside Germany's rectangle. The provider members (projection, zoom
' range, tiles) forward to the fallback when one is set, otherwise to the inner provider.
' HoleVollbild renders the chosen service's full image, makes near-white pixels transparent when a
' base layer or neighbour states must show through, and layers up to three neighbour services
' beneath it. Every step is written to a per-call log, and VerwirfAktuellen lets the caller drop a
' service whose image proved unusable, so the next Aktualisiere picks again.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Projektion
Imports NORNERIO.Standard.WebTile.Provider
Imports NetTopologySuite.Geometries

Public Class clsWMSGruppenDienst
    Inherits WebTileProvider

#Region "Regeln"
    'Die Gruppe ist selbst ein WebTileProvider und kann in den Kartenrahmen eingehängt werden.
#End Region

#Region "Wahlbericht"

    'Die Gruppe hält ihre Entscheidung nacherzählbar fest - als Tagebuch, damit das Vorgehen für die Benutzer abzulesen ist, die sich wundern, dass die Karte plötzlich z.B. Bayern zeigt.
    Private ReadOnly _Bericht As New List(Of String)

    ''' <summary>
    ''' Joins the log lines with CR/LF. The log holds what the latest Aktualisiere call wrote,
    ''' because that call clears the list first, plus any lines added by VerwirfAktuellen
    ''' afterwards.
    ''' </summary>
    ReadOnly Property Wahlbericht As String
        Get
            Return String.Join(vbCrLf, _Bericht)
        End Get
    End Property

    Private Sub Merke(Zeile As String)

        _Bericht.Add(Zeile)

    End Sub

    'Eintrag von außen - für Zeilen, die die Gruppe selbst nicht sieht, z.B. die Antwort des Dienstes zur Probekachel.
    Public Sub MerkeVonAussen(Zeile As String)

        ' Unlike Merke, this replaces the whole log: after the call the log consists of this
        ' single line.
        _Bericht.Clear()
        _Bericht.Add(Zeile)

    End Sub

#End Region

#Region "Backupproblematik"

    Public Sub VerwirfAktuellen(Verweigert As Boolean)

        'Der Aufrufer hat den zuvor gelieferten Dienst als unbrauchbar erkannt. Hat der Dienst dabei ausdrücklich verweigert, wird er für den Rest dieser Sitzung gesperrt. Die Gruppe vergisst ihre Wahl; der nächste Aktualisiere-Aufruf dieser Gruppe wählt neu.
        If _Gewaehlt Is Nothing Then Exit Sub

        Merke("Das Kartenbild von " & _Gewaehlt.Titel & " war unbrauchbar" & If(Verweigert, " - der Dienst wird für diese Sitzung übergangen.", "."))
        If Verweigert AndAlso _Dienste IsNot Nothing Then _Dienste.SperreDienst(_Gewaehlt)
        'Der Fehlversuch dieses Dienstes mit genau diesem Ausschnitt wird gemerkt - damit versucht die Gruppe sich nicht ein zweites Mal daran (siehe IstDurchgefallen).
        _FehlschlagKey = _Gewaehlt.Key
        ' The extent is the one stored by the latest Aktualisiere call, so the block matches only
        ' that exact extent. Only one failed pair is held, and a second discard overwrites the
        ' first.
        _FehlschlagAusschnitt = _LetzterAusschnitt
        ' With both cleared and no fallback set, Aktueller is Nothing, so tile calls and
        ' HoleVollbild return Nothing until Aktualisiere chooses again.
        _Gewaehlt = Nothing
        _Innerer = Nothing

    End Sub

    ''' <summary>
    ''' Extent of the latest Aktualisiere call with a non-empty extent. It is used for the failure
    ''' memory and to pick the base-layer provider in Untergrund.
    ''' </summary>
    Private _LetzterAusschnitt As RechteckLatLng = RechteckLatLng.Leer

    'Der Diensteschlüssel des letzten Fehlversuchs und der zugehörige Ausschnitt - daran erkennt die Gruppe die Wiederholung (siehe IstDurchgefallen).
    Private _FehlschlagKey As String = ""
    Private _FehlschlagAusschnitt As RechteckLatLng = RechteckLatLng.Leer

    ''' <summary>
    ''' Answers whether this exact service already failed for this exact extent. All four rectangle
    ''' values must be equal as Doubles, so a pan by even a fraction of a degree counts as a new
    ''' extent and the service may be tried again.
    ''' </summary>
    Private Function IstDurchgefallen(Dienst As clsWMSService, AusschnittWGS84 As RechteckLatLng) As Boolean

        If Dienst Is Nothing OrElse _FehlschlagKey = "" Then Return False
        ' Guards the initial state, in which no extent has been stored with a failure.
        If _FehlschlagAusschnitt = RechteckLatLng.Leer Then Return False
        If Dienst.Key <> _FehlschlagKey Then Return False
        Return _FehlschlagAusschnitt.Lat = AusschnittWGS84.Lat AndAlso _FehlschlagAusschnitt.Lng = AusschnittWGS84.Lng AndAlso _FehlschlagAusschnitt.Breite = AusschnittWGS84.Breite AndAlso _FehlschlagAusschnitt.Hoehe = AusschnittWGS84.Hoehe

    End Function

#End Region

#Region "die Nachbarn"

    ''' <summary>
    ''' Services of other states drawn beneath the chosen one. ErmittleNachbarn fills the list after
    ''' each selection, and HoleVollbild reads it.
    ''' </summary>
    Private ReadOnly _Nachbarn As New List(Of clsWMSService)
    ''' <summary>
    ''' Upper limit of neighbour services per extent; each neighbour adds one more WMS image request
    ''' per full image.
    ''' </summary>
    Private Const cNachbarnHoechstens As Integer = 3

    ''' <summary>
    ''' Collects services for the other states the extent touches. Anteile arrive sorted by share,
    ''' largest first, so the states with the most area are served first until three neighbours are
    ''' found. A state adds no neighbour when no service exists for it, when the answer is the
    ''' chosen service itself, when that service is already listed, or when its EPSG differs from
    ''' the chosen service's.
    ''' </summary>
    Private Sub ErmittleNachbarn(Anteile As List(Of udtLandanteil), Hauptland As eBundeslaender, AusschnittWGS84 As RechteckLatLng, Bundeslandkunde As clsBundesland, Breite As Integer, Hoehe As Integer)

        _Nachbarn.Clear()
        If _Gewaehlt Is Nothing OrElse _Dienste Is Nothing Then Exit Sub
        ' With fewer than two sampled states there is no neighbour to add; the list stays empty
        ' after the Clear above.
        If Anteile Is Nothing OrElse Anteile.Count < 2 Then Exit Sub
        'Auf der Ersatzkarte werden keine Nachbarn ergänzt (siehe IstErsatzkarte).
        If IstErsatzkarte Then Exit Sub

        'Für jedes weitere Land nach der Ordnung über die Fläche holt sich die Gruppe den Dienst der Art, überspringt ihn aber, wenn der EPSG nicht zum Hauptbild passt - das Nachbarbild passt nur, wenn beide Lagen in einem Bezugssystem entstanden sind.
        Dim Bereich As New Ausdehnung(AusschnittWGS84.Links, AusschnittWGS84.Unten, AusschnittWGS84.Rechts, AusschnittWGS84.Oben)
        ' Neighbours are searched in WGS84 over the same degree rectangle as the main search.
        Dim Proj4_SRS As String = clsCoordinateSystems.Proj4_WGS84

        For Each Anteil In Anteile

            If _Nachbarn.Count >= cNachbarnHoechstens Then Exit For
            ' The main state is skipped. It is the first entry, or any later entry when the state
            ' came from the find point.
            If Anteil.Land = Hauptland Then Continue For

            Dim Nachbar As clsWMSService = _Dienste.WaehleDienstFuerLand(Bereich, Proj4_SRS, Bundeslandkunde, Anteil.Land)
            ' Getting the main service back counts the same as getting no service for that state.
            If Nachbar Is Nothing OrElse Nachbar.Key = _Gewaehlt.Key Then

                'Kein Dienst der Art in diesem Land - den Grund schreibt die Gruppe ins Tagebuch.
                MerkeFehlendenNachbarn(Anteil, AusschnittWGS84, Breite, Hoehe)
                Continue For
            ElseIf _Nachbarn.Exists(Function(d) d.Key = Nachbar.Key) Then

                Continue For
            End If

            'Ein abweichender EPSG bleibt in dieser Runde beiseite.
            If Not Nachbar.EPSG = _Gewaehlt.EPSG Then

                Merke("Ergänzung " & Nachbar.Titel & " entfällt: Er führt EPSG " & CStr(Nachbar.EPSG) & ", die Karte rechnet in " & CStr(_Gewaehlt.EPSG) & ".")

            Else

                _Nachbarn.Add(Nachbar)
                ' The share is printed as a whole percent, so 0.3125 becomes 31 %.
                Merke("Ergänzt um " & Nachbar.Titel & " (" & clsGlobalFunctions.GetBundeslandName(Anteil.Land) & ", " & (Anteil.Anteil * 100).ToString("F0") & " % der Fläche).")

            End If

        Next

    End Sub

    ''' <summary>
    ''' Builds one composite image. Each neighbour is fetched for the same projected rectangle and
    ''' pixel size as the main image, made transparent where near-white, and drawn at 0,0; the main
    ''' image goes on top last. The loop runs backwards, so the neighbour with the largest share is
    ''' painted last among the neighbours and wins where they overlap. On success the passed main
    ''' bitmap is disposed and the new one returned.
    ''' </summary>
    Private Function ErgaenzeNachbarn(Hauptbild As Bitmap, Links As Double, Oben As Double, Rechts As Double, Unten As Double, Breite As Integer, Hoehe As Integer) As Bitmap

        If Hauptbild Is Nothing Then Return Nothing

        Dim Gesamtbild As Bitmap = Nothing
        Try

            Gesamtbild = New Bitmap(Breite, Hoehe, PixelFormat.Format32bppArgb)
            Using Zeichner As Graphics = Graphics.FromImage(Gesamtbild)

                Dim Bereich As New Ausdehnung(Links, Unten, Rechts, Oben)
                For Nummer As Integer = _Nachbarn.Count - 1 To 0 Step -1

                    Dim Nachbar As clsWMSService = _Nachbarn(Nummer)
                    ' A neighbour that throws is left out without a log entry; the rest of the
                    ' composite is still built.
                    Try

                        ' The neighbour's service object keeps its previous image, so it is
                        ' cleared and resized before the area is set and the image read. Since
                        ' ErmittleNachbarn admits only services with the main EPSG, the bounds fit
                        ' its system.
                        Nachbar.ClearImage()
                        Nachbar.SetSize(Breite, Hoehe)
                        Nachbar.SetArea(Bereich, Nachbar.PROJ4, False)
                        Dim Bild As Image = Nachbar.Image
                        If Bild Is Nothing OrElse Not Nachbar.ImageValid Then Continue For
                        ' A uniform picture carries nothing to draw and is skipped.
                        If IstLeeresBild(Bild) Then Continue For
                        Using Durchsichtig As Bitmap = MacheHellesDurchsichtig(New Bitmap(Bild))
                            ' Drawing unscaled at 0,0 lines up only because SetSize requested
                            ' exactly Breite x Hoehe pixels.
                            Zeichner.DrawImageUnscaled(Durchsichtig, 0, 0)
                        End Using

                    Catch ex As Exception

                    End Try

                Next
                ' The main image is drawn last so it covers the neighbours wherever it is opaque.
                ' When neighbours exist, HoleVollbild has already turned its near-white areas
                ' transparent.
                Zeichner.DrawImageUnscaled(Hauptbild, 0, 0)

            End Using
            Hauptbild.Dispose()
            Return Gesamtbild

        Catch ex As Exception

            If Gesamtbild IsNot Nothing Then Gesamtbild.Dispose()
            ' If building the composite fails, the original main image comes back undisposed, so
            ' the caller still gets the single-service picture.
            Return Hauptbild

        End Try

    End Function

#End Region

#Region "einrichten"

    ''' <summary>
    ''' Derived from the group name alone (see KennungFuerGruppe), so two instances for the same
    ''' group share it.
    ''' </summary>
    Private ReadOnly _Kennung As Guid
    Private ReadOnly _Gruppe As String
    Private ReadOnly _Dienste As clsWMSServices
    Private ReadOnly _Sammlung As clsWebTileDienste
    ''' <summary>
    ''' Provider built for _Gewaehlt. Aktualisiere sets both fields together, and VerwirfAktuellen
    ''' and SetzeRueckfall clear them together.
    ''' </summary>
    Private _Innerer As WmsKachelProvider
    Private _Gewaehlt As clsWMSService

    ''' <summary>
    ''' Gruppe is trimmed, and Nothing becomes an empty name, which yields Guid.Empty as Kennung. If
    ''' Dienste is Nothing, every selection goes to the fallback; if Sammlung is Nothing, no inner
    ''' provider can be built.
    ''' </summary>
    Public Sub New(Gruppe As String, Dienste As clsWMSServices, Sammlung As clsWebTileDienste)

        _Gruppe = If(Gruppe, "").Trim
        _Dienste = Dienste
        _Sammlung = Sammlung
        _Kennung = KennungFuerGruppe(_Gruppe)

    End Sub

    ''' <summary>
    ''' Asks the tile collection for a provider, copies the service's connection and rendering
    ''' settings onto it, then narrows its zoom range from the service's scale hints. It returns
    ''' Nothing when the collection cannot build a provider; the error text the collection reports
    ''' is not passed on.
    ''' </summary>
    Private Function BaueInneren(Dienst As clsWMSService) As WmsKachelProvider

        If Dienst Is Nothing Then Return Nothing
        If _Sammlung Is Nothing Then Return Nothing

        Dim Fehler As String = ""
        Dim Kachel As WmsKachelProvider = _Sammlung.BaueGruppenKachel(Dienst, Fehler)
        If Kachel Is Nothing Then Return Nothing

        With Kachel
            .Copyright = Dienst.Copyright
            .Grundanschrift = Dienst.BasisURL
            .Ebene = Dienst.Layer
            .Format = Dienst.Format
            .Koordinatensystem = Dienst.SRS
            .Darstellung = Dienst.Styles
            .Zusatzebenen = Dienst.MergeLayers
            .FreifarbeZusatz = Dienst.MergeLayersTransparent
            .Freifarbe = Dienst.Transparent
            .Durchsichtig = Dienst.UseTransparent
            ' The authentication type is passed as its integer value together with the base URL
            ' and the credentials.
            .Zugang = clsWebTileZugang.FuerWmsDienst(CInt(Dienst.AuthType), Dienst.BasisURL, Dienst.Username, Dienst.Password)
        End With
        SetzeZoomstufenAusScaleHint(Kachel, Dienst)
        Return Kachel

    End Function

    ''' <summary>
    ''' Turns the service's ScaleHint range into a zoom range on the tile grid. For each zoom, the
    ''' hint is the resolution in meters times √2, the diagonal of one pixel. Zooms whose hint
    ''' exceeds ScaleHint_Max are cut from below, and zooms whose hint is under ScaleHint_Min are
    ''' cut from above. Example: resolutions 100, 50, 25 and 12.5 m for zooms 0 to 3, with Max 100
    ''' and Min 30, give hints 141, 71, 35 and 18, so the range becomes 1 to 2.
    ''' </summary>
    Private Shared Sub SetzeZoomstufenAusScaleHint(Kachel As WmsKachelProvider, Dienst As clsWMSService)

        If Kachel Is Nothing OrElse Dienst Is Nothing Then Exit Sub
        ' When neither hint is positive, the grid keeps its full range.
        If Dienst.ScaleHint_Min <= 0 AndAlso Dienst.ScaleHint_Max <= 0 Then Exit Sub

        Dim Raster As WmtsProjektion = TryCast(Kachel.Projektion, WmtsProjektion)
        If Raster Is Nothing Then Exit Sub

        ' A grid in degrees needs a meters-per-unit factor so its hints compare with the ScaleHint
        ' values; a projected grid uses factor 1.
        Dim MeterJeEinheit As Double = If(Raster.IstGradnetz, 111319.49079327357, 1.0)
        Dim Wurzel2 As Double = Math.Sqrt(2)
        Dim VonZoom As Integer = Kachel.MinZoom
        Dim BisZoom As Integer = Kachel.MaxZoom

        For Zoom As Integer = Kachel.MinZoom To Kachel.MaxZoom

            Dim Hinweis As Double = Raster.Aufloesung(Zoom) * MeterJeEinheit * Wurzel2
            If Hinweis <= 0 Then Continue For
            ' VonZoom is overwritten each time, so it ends one above the last zoom whose hint
            ' exceeds the maximum.
            If Dienst.ScaleHint_Max > 0 AndAlso Hinweis > Dienst.ScaleHint_Max Then VonZoom = Zoom + 1
            If Dienst.ScaleHint_Min > 0 AndAlso Hinweis < Dienst.ScaleHint_Min Then
                ' BisZoom only shrinks, so it ends one below the first zoom whose hint is under
                ' the minimum.
                If Zoom - 1 < BisZoom Then BisZoom = Zoom - 1
            End If

        Next

        ' If the hints exclude every zoom, the grid keeps its unrestricted range instead of
        ' getting an empty one.
        If VonZoom > BisZoom Then Exit Sub
        If VonZoom < Kachel.MinZoom Then VonZoom = Kachel.MinZoom
        If BisZoom > Kachel.MaxZoom Then BisZoom = Kachel.MaxZoom
        Kachel.SetzeZoomstufen(VonZoom, BisZoom)

    End Sub

#End Region

    ''' <summary>
    ''' Builds a stable Guid from the group name. The name is trimmed, lower-cased and prefixed,
    ''' then hashed with MD5, and the 16 hash bytes form the Guid. So "Luftbild " and "luftbild"
    ''' give the same Kennung, and an empty or Nothing name gives Guid.Empty.
    ''' </summary>
    Public Shared Function KennungFuerGruppe(Gruppe As String) As Guid

        Dim Ordner As String = If(Gruppe, "").Trim.ToLowerInvariant
        If Ordner = "" Then Return Guid.Empty

        'Deterministisch aus dem Namen, damit der Kartenrahmen die Gruppe bei späteren Aufrufen wiedererkennt.
        Using Hasher = MD5.Create
            Dim Name() As Byte = Hasher.ComputeHash(Encoding.UTF8.GetBytes("WMS-Gruppe:" & Ordner))
            Return New Guid(Name)
        End Using

    End Function

#Region "Eigenschaften"

    ''' <summary>
    ''' Maximum zoom reported while neither an inner provider nor a fallback exists.
    ''' </summary>
    Private Const cErsatzMaxZoom As Integer = 18

    Public Overrides ReadOnly Property Kennung As Guid
        Get

            Return _Kennung

        End Get
    End Property

    ''' <summary>
    ''' The provider that actually serves tiles. The fallback takes priority over the inner
    ''' provider, and the value is Nothing before any selection or after VerwirfAktuellen.
    ''' </summary>
    Private ReadOnly Property Aktueller As WebTileProvider
        Get

            If _Rueckfall IsNot Nothing Then Return _Rueckfall
            Return _Innerer

        End Get
    End Property

    ''' <summary>
    ''' Turns False as soon as a fallback takes over, and back to True once Aktualisiere selects a
    ''' service of the group again.
    ''' </summary>
    Public Overrides ReadOnly Property LiefertVollbild As Boolean
        Get

            Return _Rueckfall Is Nothing

        End Get
    End Property

    ''' <summary>
    ''' Identifies the current tile source. Under a fallback this is the fallback's own ID.
    ''' Otherwise it is the chosen service's GUID_WMS normalised by FormatGUID_Std, or the group's
    ''' Kennung when nothing is chosen or the value is not a valid GUID.
    ''' </summary>
    Public Overrides ReadOnly Property KachelKennung As Guid
        Get

            If _Rueckfall IsNot Nothing Then Return _Rueckfall.KachelKennung

            If _Gewaehlt Is Nothing Then Return _Kennung
            Dim Digest As String = clsGlobalFunctions.FormatGUID_Std(_Gewaehlt.GUID_WMS)
            If Not clsGlobalFunctions.IsGUID(Digest) Then Return _Kennung
            Return New Guid(Digest)

        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get

            Return _Gruppe

        End Get
    End Property

    'Der aktuell gewählte Dienst.
    Public ReadOnly Property Gewaehlt As clsWMSService
        Get

            Return _Gewaehlt

        End Get
    End Property

    'Der gewählte Dienst gehört nicht zur Kartenart der Gruppe - es gilt eine Ersatzkarte aus einer anderen Art.
    Public ReadOnly Property IstErsatzkarte As Boolean
        Get

            If _Gewaehlt Is Nothing Then Return False
            ' The names are compared trimmed and ignoring case, so a service with Group "Luftbild
            ' " still belongs to group "luftbild". A service with no Group counts as a substitute
            ' for any non-empty group.
            Return Not String.Equals(If(_Gewaehlt.Group, "").Trim, _Gruppe.Trim, StringComparison.OrdinalIgnoreCase)

        End Get
    End Property

    Public ReadOnly Property Rueckfalldienst As WebTileProvider
        Get

            Return _Rueckfall

        End Get
    End Property

    ''' <summary>
    ''' Base layer offered beneath the chosen service. It is offered only while no fallback is
    ''' active, not for groups whose name contains "luftbild", and only once the service is known
    ''' not to cover the extent or to return transparent pixels. It is the same provider
    ''' SetzeRueckfall would pick for the latest extent.
    ''' </summary>
    Public Overrides ReadOnly Property Untergrund As WebTileProvider
        Get

            If _Rueckfall IsNot Nothing Then Return Nothing
            If IstLuftbild Then Return Nothing
            If Not _UntergrundNoetig Then Return Nothing
            Return RueckfallFuer(_LetzterAusschnitt)

        End Get
    End Property

    Public Overrides ReadOnly Property Projektion As Global.NORNERIO.Standard.WebTile.Projektion.Projektion
        Get

            ' Before any selection, projection, valid area and zoom range default to Mercator,
            ' zoom 0 and cErsatzMaxZoom.
            If Aktueller Is Nothing Then Return MercatorProjektion.Instanz
            Return Aktueller.Projektion

        End Get
    End Property

    Public Overrides ReadOnly Property Gueltig As RechteckLatLng
        Get

            If Aktueller Is Nothing Then Return MercatorProjektion.Instanz.Gueltig
            Return Aktueller.Gueltig

        End Get
    End Property

    Public Overrides ReadOnly Property MinZoom As Integer
        Get

            If Aktueller Is Nothing Then Return 0
            Return Aktueller.MinZoom

        End Get
    End Property

    Public Overrides ReadOnly Property MaxZoom As Integer
        Get

            If Aktueller Is Nothing Then Return cErsatzMaxZoom
            Return Aktueller.MaxZoom

        End Get
    End Property

    Public ReadOnly Property LetzteAnschrift As String
        Get

            ' Only the inner provider's last request is reported. Under a fallback this is empty,
            ' because SetzeRueckfall clears _Innerer.
            If _Innerer Is Nothing Then Return ""
            Return _Innerer.LetzteAnschrift

        End Get
    End Property

    Public ReadOnly Property LetzteMeldung As String
        Get

            If _Innerer Is Nothing Then Return ""
            Return _Innerer.LetzteMeldung

        End Get
    End Property

    Private ReadOnly Property IstLuftbild As Boolean
        Get

            ' A substring test on the lower-cased name, so any group name containing "luftbild"
            ' counts.
            Return _Gruppe.Trim.ToLowerInvariant.Contains("luftbild")

        End Get
    End Property

#End Region

#Region "Kacheln und Bilder"

    ''' <summary>
    ''' Tile URL and tile bytes come from whichever provider Aktueller names. Without one, the URL
    ''' is empty and the data Nothing, until Aktualisiere has chosen a service or a fallback.
    ''' </summary>
    Public Overrides Function KachelAnschrift(Kachel As KachelPunkt, Zoom As Integer) As String

        If Aktueller Is Nothing Then Return ""
        Return Aktueller.KachelAnschrift(Kachel, Zoom)

    End Function

    Public Overrides Function HoleKachel(Kachel As KachelPunkt, Zoom As Integer) As Byte()

        If Aktueller Is Nothing Then Return Nothing
        Return Aktueller.HoleKachel(Kachel, Zoom)

    End Function

    ''' <summary>
    ''' Renders the whole view as one WMS image from the chosen service. The pixel rectangle from
    ''' the top-left corner and the requested size becomes projected bounds, and the service is
    ''' asked for that area. The result is then post-processed: a uniform image flags Unbrauchbar,
    ''' transparent samples raise the base-layer need, and near-white turns transparent before
    ''' neighbours are merged. The method returns Nothing on any failure; Unbrauchbar is set only
    ''' for a uniform image or when the service reports an error text.
    ''' </summary>
    Public Overrides Function HoleVollbild(EckeObenLinks As PunktLatLng, EckeUntenRechts As PunktLatLng, Breite As Integer, Hoehe As Integer, Zoom As Integer, ByRef Unbrauchbar As Boolean) As Image

        Dim Links As Double = 0
        Dim Oben As Double = 0
        Dim Rechts As Double = 0
        Dim Unten As Double = 0
        Unbrauchbar = False

        Dim Dienst As clsWMSService = _Gewaehlt
        If Dienst Is Nothing Then Return Nothing
        ' Not Hoehe > 0 is the same as Hoehe <= 0; a zero size in either direction yields no
        ' image.
        If Breite <= 0 OrElse Not Hoehe > 0 Then Return Nothing

        Try

            ' The bounds follow the inner provider's tile grid at this zoom, so the full image
            ' lines up with the tiles.
            If Not BereichAusKachelraster(EckeObenLinks, Breite, Hoehe, Zoom, Links, Oben, Rechts, Unten) Then Return Nothing

            Dim Bereich As New Ausdehnung(Links, Unten, Rechts, Oben)
            ' The service object keeps its previous image, so it is cleared and resized before the
            ' new area is set and the image read. Passing Dienst.PROJ4 states the bounds in the
            ' service's own system.
            Dienst.ClearImage()
            Dienst.SetSize(Breite, Hoehe)
            Dienst.SetArea(Bereich, Dienst.PROJ4, False)
            Dim Bild As Image = Dienst.Image
            If Bild IsNot Nothing AndAlso Dienst.ImageValid Then

                ' A uniform picture means the service answered but drew nothing. The caller learns
                ' this through Unbrauchbar and can hand it to VerwirfAktuellen.
                If IstLeeresBild(Bild) Then
                    Unbrauchbar = True
                    Return Nothing
                End If
                ' Once set, the flag stays for this selection. It is recomputed only when
                ' Aktualisiere switches service or SetzeRueckfall resets it, so Untergrund keeps
                ' offering the base layer for later images too.
                If HatLuecken(Bild) Then _UntergrundNoetig = True
                ' Copies the service's image, so the processing below, which disposes its input,
                ' leaves Dienst.Image untouched.
                Dim Ergebnis As Bitmap = New Bitmap(Bild)
                ' Near-white turns transparent whenever something is drawn beneath it: the base
                ' layer or neighbour images.
                If _UntergrundNoetig OrElse _Nachbarn.Count > 0 Then Ergebnis = MacheHellesDurchsichtig(Ergebnis)
                If _Nachbarn.Count > 0 Then Ergebnis = ErgaenzeNachbarn(Ergebnis, Links, Oben, Rechts, Unten, Breite, Hoehe)
                Return Ergebnis

            End If

            ' Without an image, only an error text from the service marks it unusable; an empty
            ' answer with no text is not flagged.
            If Dienst.ImageErrorText.Trim <> "" Then Unbrauchbar = True
            Return Nothing

        Catch ex As Exception

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Converts the pixel position of the top-left corner at this zoom into projected bounds: Links
    ''' = UrsprungX + X * Aufloesung and Oben = UrsprungY - Y * Aufloesung, with the far edges
    ''' Breite or Hoehe pixels away. Example: origin 0 / 1000000, resolution 10, pixel 2000 / 3000
    ''' and size 800 x 600 give 20000, 970000, 28000 and 964000. It returns False for a projection
    ''' that is not a tile grid, a non-positive resolution, or a corner the grid maps to X = -10000.
    ''' </summary>
    Private Function BereichAusKachelraster(EckeObenLinks As PunktLatLng, Breite As Integer, Hoehe As Integer, Zoom As Integer, ByRef Links As Double, ByRef Oben As Double, ByRef Rechts As Double, ByRef Unten As Double) As Boolean

        Dim Raster As WmtsProjektion = TryCast(Projektion, WmtsProjektion)
        If Raster Is Nothing Then Return False

        Dim Aufloesung As Double = Raster.Aufloesung(Zoom)
        If Aufloesung <= 0 Then Return False

        Dim Bildpunkt As KachelPunkt = Raster.NachBildpunkt(EckeObenLinks.Lat, EckeObenLinks.Lng, Zoom)
        If Bildpunkt.X = -10000 Then Return False

        Links = Raster.UrsprungX + Bildpunkt.X * Aufloesung
        Oben = Raster.UrsprungY - Bildpunkt.Y * Aufloesung
        Rechts = Links + Breite * Aufloesung
        Unten = Oben - Hoehe * Aufloesung
        Return True

    End Function

    ''' <summary>
    ''' Copies the image into 32-bit ARGB and sets alpha to 0 for each pixel whose three colour
    ''' bytes are all 250 or more. In this format each pixel is stored as B, G, R, A bytes, hence
    ''' the test of offsets 0 to 2 and the write at offset 3. Example: RGB 255/251/252 becomes
    ''' transparent, while RGB 255/255/249 stays. On success the input bitmap is disposed; on
    ''' failure it is returned unchanged.
    ''' </summary>
    Private Shared Function MacheHellesDurchsichtig(Bild As Bitmap) As Bitmap

        If Bild Is Nothing Then Return Nothing

        Dim Ergebnis As Bitmap = Nothing
        Try

            Ergebnis = New Bitmap(Bild.Width, Bild.Height, PixelFormat.Format32bppArgb)
            Using Zeichner As Graphics = Graphics.FromImage(Ergebnis)
                Zeichner.DrawImageUnscaled(Bild, 0, 0)
            End Using

            Dim Rahmen As New Rectangle(0, 0, Ergebnis.Width, Ergebnis.Height)
            Dim Daten As BitmapData = Ergebnis.LockBits(Rahmen, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)
            Try

                ' Stride is negative for bottom-up bitmaps, hence the absolute value. At 32 bits
                ' per pixel rows carry no padding, so each 4-byte step is exactly one pixel.
                Dim Laenge As Integer = Math.Abs(Daten.Stride) * Ergebnis.Height
                Dim Bytes(Laenge - 1) As Byte
                Marshal.Copy(Daten.Scan0, Bytes, 0, Laenge)
                For Stelle As Integer = 0 To Laenge - 4 Step 4
                    If Bytes(Stelle) >= 250 AndAlso Bytes(Stelle + 1) >= 250 AndAlso Bytes(Stelle + 2) >= 250 Then Bytes(Stelle + 3) = 0
                Next
                Marshal.Copy(Bytes, 0, Daten.Scan0, Laenge)

            Finally

                ' Unlocking in Finally releases the bitmap even if a copy fails.
                Ergebnis.UnlockBits(Daten)

            End Try
            Bild.Dispose()
            Return Ergebnis

        Catch ex As Exception

            If Ergebnis IsNot Nothing Then Ergebnis.Dispose()
            Return Bild

        End Try

    End Function

    ''' <summary>
    ''' Samples a 13 x 13 grid that includes the corners and reports a gap as soon as one sample has
    ''' alpha below 255. For a width of 256, X = 255 * Spalte \ 12 gives columns 0, 21, 42 up to
    ''' 255. Images that are not a Bitmap, are smaller than 2 px or have no alpha channel count as
    ''' gap-free, and so does any exception.
    ''' </summary>
    Private Shared Function HatLuecken(Bild As Image) As Boolean

        Dim Raster As Bitmap = TryCast(Bild, Bitmap)
        If Raster Is Nothing Then Return False
        If Raster.Width < 2 OrElse Raster.Height < 2 Then Return False
        If Not Image.IsAlphaPixelFormat(Raster.PixelFormat) Then Return False

        Try

            For Spalte As Integer = 0 To 12
                For Zeile As Integer = 0 To 12
                    ' The product is formed in Long before the integer division spreads the
                    ' samples evenly across the image.
                    Dim X As Integer = CInt(CLng(Raster.Width - 1) * Spalte \ 12)
                    Dim Y As Integer = CInt(CLng(Raster.Height - 1) * Zeile \ 12)
                    If Raster.GetPixel(X, Y).A < 255 Then Return True
                Next
            Next

        Catch ex As Exception

            Return False

        End Try
        Return False

    End Function

    ''' <summary>
    ''' Uses the same 13 x 13 sample grid as HatLuecken and returns True only if all 169 samples
    ''' equal the top-left pixel in A, R, G and B. A single differing sample ends the check with
    ''' False, as do non-Bitmap or tiny images and exceptions.
    ''' </summary>
    Private Shared Function IstLeeresBild(Bild As Image) As Boolean

        Dim Raster As Bitmap = TryCast(Bild, Bitmap)
        If Raster Is Nothing Then Return False
        If Raster.Width < 2 OrElse Raster.Height < 2 Then Return False

        Try

            Dim Erste As Color = Raster.GetPixel(0, 0)
            For Spalte As Integer = 0 To 12
                For Zeile As Integer = 0 To 12
                    Dim X As Integer = CInt(CLng(Raster.Width - 1) * Spalte \ 12)
                    Dim Y As Integer = CInt(CLng(Raster.Height - 1) * Zeile \ 12)
                    Dim Farbe As Color = Raster.GetPixel(X, Y)
                    ' The condition is False only when all four channels match the first pixel.
                    If Not (Farbe.A = Erste.A AndAlso Farbe.R = Erste.R AndAlso Farbe.G = Erste.G) OrElse Not Farbe.B = Erste.B Then Return False
                Next
            Next

        Catch ex As Exception

            Return False

        End Try
        Return True

    End Function

    ''' <summary>
    ''' Fetches one tile at the centre of the extent, at the middle zoom of the provider's range,
    ''' and classifies the answer. Example: a zoom range of 5 to 18 gives 5 + 13 \ 2 = 11. No bytes
    ''' means Verweigert when the provider marks its last request as refused, otherwise
    ''' KeineAntwort; a uniform tile means LeeresBlatt, and exceptions count as KeineAntwort.
    ''' </summary>
    Private Function PruefeProbe(Kachel As WmsKachelProvider, AusschnittWGS84 As RechteckLatLng) As eProbe

        If Kachel Is Nothing Then Return eProbe.KeineAntwort

        Try

            Dim Lat As Double = AusschnittWGS84.Oben - AusschnittWGS84.Hoehe / 2
            Dim Lng As Double = AusschnittWGS84.Links + AusschnittWGS84.Breite / 2
            Dim Zoom As Integer = Kachel.MinZoom + (Kachel.MaxZoom - Kachel.MinZoom) \ 2
            Dim Bildpunkt As KachelPunkt = Kachel.Projektion.NachBildpunkt(Lat, Lng, Zoom)
            ' A centre that the projection cannot place as a pixel is not tested, and the service
            ' counts as usable.
            If Bildpunkt.X = -10000 Then Return eProbe.Brauchbar

            Dim Punkt As KachelPunkt = Kachel.Projektion.BildpunktZuKachel(Bildpunkt)
            Dim Daten() As Byte = Kachel.HoleKachel(Punkt, Zoom)
            If Daten Is Nothing OrElse Daten.Length = 0 Then Return If(Kachel.LetzterAbrufVerweigert, eProbe.Verweigert, eProbe.KeineAntwort)

            Using Strom As New MemoryStream(Daten)
                Using Bild As Image = Image.FromStream(Strom)
                    If IstLeeresBild(Bild) Then Return eProbe.LeeresBlatt
                End Using
            End Using
            Return eProbe.Brauchbar

        Catch ex As Exception

            Return eProbe.KeineAntwort

        End Try

    End Function

#End Region

#Region "die Wahl"

    ''' <summary>
    ''' Chooses the service for the extent and reports how much changed. Kein means the displayed
    ''' source stays; NurDienst means another service with the same EPSG takes over. MitProjektion
    ''' means the EPSG changes, a fallback is entered or left, or no service was chosen before. The
    ''' state is decided first, then the service, then the failure memory, then the probe and its
    ''' replacement; only then are the fields replaced. Exits that do not go to the fallback
    ''' therefore leave the previous selection in place.
    ''' </summary>
    Public Function Aktualisiere(AusschnittWGS84 As RechteckLatLng, Breite As Integer, Hoehe As Integer, Bundeslandkunde As clsBundesland, MassgeblichesLand As eBundeslaender, Optional LandAusFundpunkt As Boolean = False) As eWechsel

        ' Each call starts a fresh log, so lines from VerwirfAktuellen and MerkeVonAussen are gone
        ' afterwards.
        _Bericht.Clear()
        If AusschnittWGS84 = RechteckLatLng.Leer Then
            Merke("Es liegt kein Kartenausschnitt vor, für den gewählt werden könnte.")
            Return eWechsel.Kein
        End If

        ' Stored before any exit below, so Untergrund and VerwirfAktuellen refer to this extent
        ' even when the selection fails.
        _LetzterAusschnitt = AusschnittWGS84
        If _Dienste Is Nothing OrElse _Dienste.Count = 0 Then
            Merke("Die Gruppe " & _Gruppe & " enthält keine Dienste.")
            Return SetzeRueckfall(AusschnittWGS84)
        End If

        ' An extent that does not touch Germany's rectangle is not searched at all; it goes to the
        ' fallback meant for areas not wholly inside that rectangle.
        If Not AusschnittWGS84.Schneidet(Deutschland) Then
            Merke("Der Ausschnitt liegt ausserhalb Deutschlands; dort führt kein Landesdienst eine Karte.")
            Return SetzeRueckfall(AusschnittWGS84)
        End If

        Dim Bereich As New Ausdehnung(AusschnittWGS84.Links, AusschnittWGS84.Unten, AusschnittWGS84.Rechts, AusschnittWGS84.Oben)
        ' Services are searched in WGS84 (EPSG 4326), with the extent in degrees.
        Dim SRS As String = New clsCoordinateSystems().GetProj4String(4326)
        ' The shared collection gets this call's size, at least 1 x 1, and the group name before
        ' any search.
        _Dienste.SetSize(Math.Max(1, Breite), Math.Max(1, Hoehe))
        _Dienste.Group = _Gruppe

        Dim Anteile As List(Of udtLandanteil) = Flaechenanteile(AusschnittWGS84, Bundeslandkunde)
        Dim Land As eBundeslaender = MassgeblichesLand
        ' The caller's state wins only when LandAusFundpunkt is set and the state is not
        ' Other_Region; otherwise the state with the largest sampled share wins. When no state was
        ' sampled, for example without a Bundeslandkunde, MassgeblichesLand is used unchanged.
        If Anteile.Count > 0 Then
            If LandAusFundpunkt AndAlso Land <> eBundeslaender.Other_Region Then
                Merke("Maßgebend ist das Land des Fundpunktes: " & clsGlobalFunctions.GetBundeslandName(Land) & " (grösster Flächenanteil: " & clsGlobalFunctions.GetBundeslandName(Anteile(0).Land) & " mit " & (Anteile(0).Anteil * 100).ToString("F0") & " %).")
            Else
                Land = Anteile(0).Land
                Merke("Grösster Flächenanteil: " & clsGlobalFunctions.GetBundeslandName(Land) & " mit " & (Anteile(0).Anteil * 100).ToString("F0") & " %.")
            End If
        End If

        Merke("Gesucht für " & Land.ToString() & ", Mitte " & (AusschnittWGS84.Links + AusschnittWGS84.Breite / 2).ToString("F4") & " / " & (AusschnittWGS84.Oben - AusschnittWGS84.Hoehe / 2).ToString("F4") & ", Ausdehnung " & AusschnittWGS84.Breite.ToString("F4") & " x " & AusschnittWGS84.Hoehe.ToString("F4") & " Grad, Gruppe """ & _Gruppe & """ mit " & CStr(_Dienste.Count) & " Diensten.")

        ' The search widens in three steps: the group's service for the state, then the state's
        ' default service, then any service covering the area regardless of state.
        Dim Dienst As clsWMSService = _Dienste.WaehleDienst(Bereich, SRS, Bundeslandkunde, Land)
        If Dienst IsNot Nothing Then
            Merke("Gewählt: " & Dienst.Titel & " (" & Dienst.Layer & ", EPSG " & CStr(Dienst.EPSG) & ")")
        Else
            Merke("Die Gruppe hat für diesen Ausschnitt keinen Dienst; es gilt der Rückfall.")
            Dienst = _Dienste.GetDefaultService(Bereich, SRS, Land)
            If Dienst IsNot Nothing Then
                Merke("Rückfall: " & Dienst.Titel & " (" & Dienst.Layer & ")")
            Else
                Merke("Auch der Rückfall des Landes greift nicht; gesucht wird ohne Landesbindung.")
                Dienst = _Dienste.GetAnyServiceForArea(Bereich, SRS)
                If Dienst IsNot Nothing Then Merke("Gefunden: " & Dienst.Titel & " (" & Dienst.Layer & ")")
            End If
        End If

        If Dienst Is Nothing Then
            Merke("Kein Dienst deckt diese Gegend ab.")
            Return SetzeRueckfall(AusschnittWGS84)
        End If

        ' A service that already failed for this exact extent is not tried again; the fallback
        ' takes over instead.
        If IstDurchgefallen(Dienst, AusschnittWGS84) Then
            Merke("Der zuständige Dienst " & Dienst.Titel & " hat für diesen Ausschnitt bereits kein Bild geliefert.")
            Return SetzeRueckfall(AusschnittWGS84)
        End If

        ' For the same service as before nothing is rebuilt, but neighbours are recomputed because
        ' the extent and its state shares may have changed.
        If _Gewaehlt IsNot Nothing AndAlso _Gewaehlt.Key = Dienst.Key Then
            Merke("Derselbe Dienst wie zuvor - nichts zu tun.")
            ErmittleNachbarn(Anteile, Land, AusschnittWGS84, Bundeslandkunde, Breite, Hoehe)
            Return eWechsel.Kein
        End If

        ' A value of 0 marks that no service was chosen before, which later forces MitProjektion.
        Dim AltesEPSG As Integer = If(_Gewaehlt Is Nothing, 0, _Gewaehlt.EPSG)
        Dim Innerer As WmsKachelProvider = BaueInneren(Dienst)
        ' A service with no buildable grid leaves the previous selection and its provider in
        ' place.
        If Innerer Is Nothing Then
            Merke("Für diesen Dienst liess sich kein Kachelraster bilden.")
            Return eWechsel.Kein
        End If

        ' LiefertVollbild is True while no fallback is active, so the sample tile is fetched only
        ' when leaving a fallback; in every other case the service counts as usable.
        Dim Probe As eProbe = If(LiefertVollbild, eProbe.Brauchbar, PruefeProbe(Innerer, AusschnittWGS84))
        If Probe <> eProbe.Brauchbar Then

            Merke("Die Probekachel war unbrauchbar (" & Probe.ToString() & ").")
            If Innerer.LetzteAnschrift.Trim <> "" Then Merke("Probe-Anfrage: " & Innerer.LetzteAnschrift)
            If Innerer.LetzteMeldung.Trim <> "" Then Merke("Antwort: " & Innerer.LetzteMeldung)
            If Probe = eProbe.Verweigert Then
                Merke("Der Dienst hat ausdrücklich abgelehnt - er wird für diese Sitzung übergangen.")
                ' A refusal blocks the service in the collection for the session, just as
                ' VerwirfAktuellen does with Verweigert.
                _Dienste.SperreDienst(Dienst)
            End If

            ' The replacement is the state's default service. It may be the very service that just
            ' failed, in which case that service is kept.
            Dim Ersatz As clsWMSService = _Dienste.GetDefaultService(Bereich, SRS, Land)
            If Ersatz Is Nothing Then
                Merke("Es gibt keinen Rückfalldienst des Landes.")
                Return SetzeRueckfall(AusschnittWGS84)
            End If

            If Ersatz.Key = Dienst.Key Then
                Merke("Der Rückfall ist derselbe Dienst - er wird trotzdem verwendet.")
            Else
                Merke("Rückfall: " & Ersatz.Titel & " (" & Ersatz.Layer & ")")
                ' If the default is already the one shown, the current selection stays and nothing
                ' is rebuilt.
                If _Gewaehlt IsNot Nothing AndAlso Ersatz.Key = _Gewaehlt.Key Then
                    Merke("Der Rückfall ist bereits gewählt - nichts zu tun.")
                    Return eWechsel.Kein
                End If
                Dim ErsatzInnerer As WmsKachelProvider = BaueInneren(Ersatz)
                If ErsatzInnerer Is Nothing Then
                    Merke("Für den Rückfall des Landes liess sich kein Kachelraster bilden.")
                    Return SetzeRueckfall(AusschnittWGS84)
                End If
                Innerer = ErsatzInnerer
                Dienst = Ersatz
            End If

        End If

        ' Whether a fallback was active is read before it is cleared, because leaving a fallback
        ' is reported as MitProjektion.
        Dim WarRueckfall As Boolean = _Rueckfall IsNot Nothing
        _Rueckfall = Nothing
        _Innerer = Innerer
        _Gewaehlt = Dienst
        ' The base layer is needed when the service's area or state does not cover the whole
        ' extent. HoleVollbild may also set the flag later if the image has gaps.
        _UntergrundNoetig = Not DecktAusschnittAb(Dienst, AusschnittWGS84, Bundeslandkunde)
        If IstErsatzkarte Then Merke("In der Kartenart """ & _Gruppe & """ trägt hier kein Dienst - es gilt eine Ersatzkarte aus """ & If(Dienst.Group, "").Trim & """. Beim Hineinzoomen kommt die gewählte Art von selbst zurück.")
        ErmittleNachbarn(Anteile, Land, AusschnittWGS84, Bundeslandkunde, Breite, Hoehe)
        Copyright = If(Dienst.Copyright, "").Trim

        If WarRueckfall Then Return eWechsel.MitProjektion
        If AltesEPSG = 0 OrElse Not AltesEPSG = Dienst.EPSG Then Return eWechsel.MitProjektion
        Return eWechsel.NurDienst

    End Function

    ''' <summary>
    ''' Estimates which states the extent covers by testing the centres of an 8 x 8 cell grid, 64
    ''' points, in WGS84. Points outside every state still count in the total, so the shares need
    ''' not add up to 1. Example: 40 points in one state, 16 in another and 8 outside give shares of
    ''' 0.625 and 0.25. Any exception returns an empty list.
    ''' </summary>
    Private Shared Function Flaechenanteile(AusschnittWGS84 As RechteckLatLng, Bundeslandkunde As clsBundesland) As List(Of udtLandanteil)

        Dim Ergebnis As New List(Of udtLandanteil)
        If Bundeslandkunde Is Nothing Then Return Ergebnis
        If AusschnittWGS84 = RechteckLatLng.Leer Then Return Ergebnis

        Dim Zaehler As New Dictionary(Of eBundeslaender, Integer)
        Dim Gesamt As Integer = 0
        Dim SRS As String = clsCoordinateSystems.Proj4_WGS84

        Try

            For Spalte As Integer = 0 To 7
                For Zeile As Integer = 0 To 7
                    ' These are cell centres: column 0 lies at Links + Breite/16 and column 7 at
                    ' Links + 15 * Breite/16.
                    Dim X As Double = AusschnittWGS84.Links + AusschnittWGS84.Breite * (Spalte + 0.5) / 8
                    Dim Y As Double = AusschnittWGS84.Oben - AusschnittWGS84.Hoehe * (Zeile + 0.5) / 8
                    Dim Punkt As New Coordinate(X, Y)
                    Dim Land As eBundeslaender = Bundeslandkunde.BundeslandFromPoint(Punkt, SRS)
                    Gesamt += 1
                    If Land = eBundeslaender.Other_Region Then

                    ElseIf Zaehler.ContainsKey(Land) Then
                        Zaehler(Land) += 1
                    Else
                        Zaehler.Add(Land, 1)
                    End If
                Next
            Next

        Catch ex As Exception

            Return Ergebnis

        End Try

        If Gesamt = 0 Then Return Ergebnis

        For Each Eintrag In Zaehler
            Dim Anteil As New udtLandanteil
            Anteil.Land = Eintrag.Key
            Anteil.Anteil = Eintrag.Value / Gesamt
            Ergebnis.Add(Anteil)
        Next
        ' Sorted by share in descending order; the state choice in Aktualisiere and
        ' ErmittleNachbarn take the first entry as the largest.
        Ergebnis.Sort(Function(Erster, Zweiter) Zweiter.Anteil.CompareTo(Erster.Anteil))
        Return Ergebnis

    End Function

    ''' <summary>
    ''' Answers whether the service alone fills the extent. The extent must lie inside the service's
    ''' WGS84 box, or Germany's rectangle when the box is all zeros. For a service bound to one
    ''' state, all four corners must also fall in that state. Nationwide or regionless services skip
    ''' the corner test, and a failing state lookup counts as covered.
    ''' </summary>
    Private Shared Function DecktAusschnittAb(Dienst As clsWMSService, AusschnittWGS84 As RechteckLatLng, Bundeslandkunde As clsBundesland) As Boolean

        If Dienst Is Nothing Then Return False
        If Not LiegtGanzIn(AusschnittWGS84, GebietVon(Dienst)) Then Return False
        If Bundeslandkunde Is Nothing Then Return True

        Dim Land As eBundeslaender = Dienst.Bundesland
        If Land = eBundeslaender.Deutschland OrElse Land = eBundeslaender.Other_Region Then Return True

        Try

            Dim Ecken(,) As Double = {{AusschnittWGS84.Links, AusschnittWGS84.Oben}, {AusschnittWGS84.Rechts, AusschnittWGS84.Oben}, {AusschnittWGS84.Links, AusschnittWGS84.Unten}, {AusschnittWGS84.Rechts, AusschnittWGS84.Unten}}
            Dim SRS As String = clsCoordinateSystems.Proj4_WGS84
            For Ecke As Integer = 0 To 3
                Dim Punkt As New Coordinate(Ecken(Ecke, 0), Ecken(Ecke, 1))
                If Not Bundeslandkunde.BundeslandFromPoint(Punkt, SRS) = Land Then Return False
            Next

        Catch ex As Exception

            Return True

        End Try
        Return True

    End Function

    Private Shared Function GebietVon(Dienst As clsWMSService) As RechteckLatLng

        If Dienst Is Nothing Then Return Deutschland
        ' A box of four zeros is read as unset and replaced by Germany's rectangle.
        If Dienst.xMinWGS84 = 0 AndAlso Dienst.yMinWGS84 = 0 AndAlso Dienst.xMaxWGS84 = 0 AndAlso Dienst.yMaxWGS84 = 0 Then Return Deutschland
        Return RechteckLatLng.AusKanten(Dienst.xMinWGS84, Dienst.yMaxWGS84, Dienst.xMaxWGS84, Dienst.yMinWGS84)

    End Function

    ''' <summary>
    ''' The edges may touch: equal bounds count as inside, while an empty inner rectangle never
    ''' does.
    ''' </summary>
    Private Shared Function LiegtGanzIn(Inneres As RechteckLatLng, Aeusseres As RechteckLatLng) As Boolean

        If Inneres = RechteckLatLng.Leer Then Return False
        Return Inneres.Links >= Aeusseres.Links AndAlso Inneres.Rechts <= Aeusseres.Rechts AndAlso Inneres.Unten >= Aeusseres.Unten AndAlso Inneres.Oben <= Aeusseres.Oben

    End Function

#End Region

#Region "der Rückfall"

    ''' <summary>
    ''' When set, this provider replaces the group's own selection for tiles, projection and zoom
    ''' range.
    ''' </summary>
    Private _Rueckfall As WebTileProvider = Nothing
    ''' <summary>
    ''' True when the chosen service leaves parts of the extent uncovered or transparent; it enables
    ''' Untergrund.
    ''' </summary>
    Private _UntergrundNoetig As Boolean = False

    ''' <summary>
    ''' Setzt den Rückfall: Kartengrund und Kopierrecht kommen dann aus dem Rückfalldienst.
    ''' </summary>
    Private Function SetzeRueckfall(AusschnittWGS84 As RechteckLatLng) As eWechsel

        ' The fallback depends only on the extent. If it matches the active fallback by Kennung,
        ' the state is left untouched and Kein is returned.
        Dim Rueckfall As WebTileProvider = RueckfallFuer(AusschnittWGS84)
        If Rueckfall Is Nothing Then

            Merke("Es steht kein Rückfalldienst zur Verfügung - die Karte bleibt leer.")
            Return eWechsel.Kein
        End If

        Merke("Rückfall auf " & Rueckfall.Name & ".")
        If _Rueckfall IsNot Nothing AndAlso _Rueckfall.Kennung = Rueckfall.Kennung Then

            Merke("Er zeigt die Karte bereits - nichts zu tun.")
            Return eWechsel.Kein
        End If

        ' Entering the fallback drops the chosen service, its provider and the base-layer flag.
        ' Tile calls then go to the fallback, and HoleVollbild returns Nothing.
        _Rueckfall = Rueckfall
        _Innerer = Nothing
        _Gewaehlt = Nothing
        _UntergrundNoetig = False
        Copyright = If(Rueckfall.Copyright, "").Trim
        Return eWechsel.MitProjektion

    End Function

    'Das umschließende Rechteck Deutschlands. Was ganz darin liegt, zeigt TopPlusOpen, alles andere OpenStreetMap.de.
    Private Shared ReadOnly Deutschland As RechteckLatLng = RechteckLatLng.AusKanten(5.5, 55.5, 15.5, 47)

    ''' <summary>
    ''' Decides by containment alone: an extent wholly inside Germany's rectangle gets the first
    ''' provider, and anything else, including a partial overlap, gets the second.
    ''' </summary>
    Private Shared Function RueckfallFuer(AusschnittWGS84 As RechteckLatLng) As WebTileProvider

        If LiegtGanzIn(AusschnittWGS84, Deutschland) Then Return Kartendienste.BkgTopPlusOpen
        Return Kartendienste.OpenStreetMapDe

    End Function

#End Region

#Region "der fehlende Nachbar"

    ''' <summary>
    ''' Logs why a state's area stays empty: the group has no service there, the service's
    ''' ScaleHint_Max is below the extent's scale value, or the service does not carry the extent
    ''' for another reason.
    ''' </summary>
    Private Sub MerkeFehlendenNachbarn(Anteil As udtLandanteil, AusschnittWGS84 As RechteckLatLng, Breite As Integer, Hoehe As Integer)

        Dim Name As String = clsGlobalFunctions.GetBundeslandName(Anteil.Land)
        Dim Anteiltext As String = (Anteil.Anteil * 100).ToString("F0") & " %"
        Dim Dienst As clsWMSService = DienstDerGruppe(Anteil.Land)
        If Dienst Is Nothing Then

            Merke("Für " & Name & " (" & Anteiltext & ") führt die Kartenart keinen Dienst; die Fläche bleibt weiss.")
            Exit Sub
        End If

        Dim Scale As Double = ScaleHintDesAusschnitts(AusschnittWGS84, Breite, Hoehe)
        ' Example: a ScaleHint_Max of 50 against a scale value of about 51 for the extent produces
        ' the zoom-in message.
        If Dienst.ScaleHint_Max > 0 AndAlso Scale > Dienst.ScaleHint_Max Then

            Merke("Für " & Name & " (" & Anteiltext & ") sperrt " & Dienst.Titel.Trim &
                  " diesen Massstab: Er reicht bis " & Dienst.ScaleHint_Max.ToString("F0") &
                  ", der Ausschnitt liegt bei " & Scale.ToString("F0") & ". Beim Hineinzoomen kommt er von selbst.")
        Else

            Merke("Für " & Name & " (" & Anteiltext & ") trägt " & Dienst.Titel.Trim & " diesen Ausschnitt nicht; die Fläche bleibt weiss.")
        End If

    End Sub

    ''' <summary>
    ''' Returns the first service, in the name order of the state's keys, whose Group equals this
    ''' group ignoring case and surrounding blanks. It returns Nothing if none matches or the lookup
    ''' throws.
    ''' </summary>
    Private Function DienstDerGruppe(Land As eBundeslaender) As clsWMSService

        Try

            For Each Eintrag In _Dienste.GetWMSServiceKeysSortedByName(Land)

                Dim Dienst As clsWMSService = _Dienste.GetWMSServiceByKey(Eintrag.Value)
                If Dienst Is Nothing Then

                ElseIf String.Equals(If(Dienst.Group, "").Trim, _Gruppe.Trim, StringComparison.OrdinalIgnoreCase) Then

                    Return Dienst
                End If

            Next

        Catch ex As Exception

        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Approximates the extent's scale value in the same way the zoom limits use for the grid:
    ''' ground meters per pixel across the width at the centre latitude, times √2. Example: 0.5
    ''' degrees wide at latitude 50 on 1000 px gives 0.5 * 111320 * 0.643, about 35780 m, which is
    ''' 35.8 m per pixel and about 50.6 after √2. A width of zero or less returns 0, which never
    ''' exceeds a positive ScaleHint_Max.
    ''' </summary>
    Private Shared Function ScaleHintDesAusschnitts(AusschnittWGS84 As RechteckLatLng, Breite As Integer, Hoehe As Integer) As Double

        If Not Breite > 0 Then Return 0

        Dim Mitte As Double = AusschnittWGS84.Oben - AusschnittWGS84.Hoehe / 2
        Dim EbeneMeter As Double = AusschnittWGS84.Breite * 111320 * Math.Cos(Mitte * Math.PI / 180)
        Return EbeneMeter / Breite * Math.Sqrt(2)

    End Function

#End Region

#Region "Typen"

    ''' <summary>
    ''' Outcome of PruefeProbe: only Brauchbar keeps the probed service, and Verweigert also blocks
    ''' it for the session.
    ''' </summary>
    Private Enum eProbe As Integer
        Brauchbar = 0
        LeeresBlatt = 1
        KeineAntwort = 2
        Verweigert = 3
    End Enum

    ''' <summary>
    ''' Tells the caller how far a selection reaches: nothing, the tile source only, or the tile
    ''' source together with the projection.
    ''' </summary>
    Public Enum eWechsel As Integer
        Kein = 0
        NurDienst = 1
        MitProjektion = 2
    End Enum

    ''' <summary>
    ''' One state's share of the sampled extent, from 0 to 1, as built by Flaechenanteile.
    ''' </summary>
    Private Structure udtLandanteil
        Public Land As eBundeslaender
        Public Anteil As Double
    End Structure

#End Region

End Class
