Option Strict On
Option Explicit On

Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' Erzeugt konfigurierte <see cref="HttpClientHandler"/>-Instanzen
''' und liefert den User-Agent der Anwendung.
''' </summary>
Public NotInheritable Class clsHttpVerbindung

    Private Shared _UserAgent As String

    ''' <summary>
    ''' Only shared members; no instances are made.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Baut einen <see cref="HttpClientHandler"/> mit der üblichen
    ''' Konfiguration auf.
    ''' </summary>
    ''' <param name="Proxy">Anzuwendende Proxy-Einstellungen.</param>
    ''' <param name="Weiterleitungen">
    ''' Legt fest, ob der Handler selbst automatische Weiterleitungen
    ''' ausführen soll. Vorgabe ist <c>False</c>.
    ''' </param>
    ''' <returns>Konfigurierter Handler.</returns>
    ''' <remarks>
    ''' <list type="bullet">
    ''' <item><description>Automatische Dekomprimierung ist abgeschaltet
    ''' (<see cref="DecompressionMethods.None"/>).</description></item>
    ''' <item><description>Cookies werden nicht automatisch verwaltet.</description></item>
    ''' <item><description>Serverzertifikate werden über
    ''' <see cref="clsZertifikatPruefung.ValidateCertificate"/> geprüft.</description></item>
    ''' </list>
    ''' </remarks>
    Public Shared Function ErzeugeHandler(Proxy As clsProxyProperties,
                                          Optional Weiterleitungen As Boolean = False) As HttpClientHandler
        ' Redirects are off by default so that clsHttpWeiterleitung, wrapped around this handler,
        ' sees every 3xx response and checks each hop; with this on, the inner handler would
        ' follow them first.
        Dim Handler As New HttpClientHandler With {
            .AutomaticDecompression = DecompressionMethods.None,
            .UseCookies = False,
            .AllowAutoRedirect = Weiterleitungen
        }

        ' Proxy-Einstellung übertragen. Ohne Proxy wird gar keiner verwendet.
        If Proxy IsNot Nothing Then
            ' A settings object whose Proxy is Nothing switches proxy use off, including any
            ' system default; a Nothing argument leaves the handler's defaults unchanged.
            Dim Wahl = Proxy.Proxy
            If Wahl Is Nothing Then
                Handler.UseProxy = False
            Else
                Handler.Proxy = Wahl
            End If
        End If

        ' Serverzertifikate über die gemeinsame Prüfung abwickeln.
        Handler.ServerCertificateCustomValidationCallback =
            Function(Anfrage, Zertifikat, Kette, Fehler) clsZertifikatPruefung.ValidateCertificate(Rechnername(Anfrage), Zertifikat, Kette, Fehler)
        Return Handler
    End Function

    ''' <summary>
    ''' User-Agent der Anwendung in der Form Name/Major.Minor.Build.
    ''' </summary>
    Public Shared ReadOnly Property UserAgent As String
        Get
            ' Built on first access and reused afterwards.
            If _UserAgent Is Nothing Then _UserAgent = ErmittleUserAgent()
            Return _UserAgent
        End Get
    End Property

    ' Liefert den Rechnernamen der Anfrage oder einen leeren Text.
    Private Shared Function Rechnername(Anfrage As HttpRequestMessage) As String
        ' Keeps the certificate callback from throwing when the request or its URI is missing.
        If Anfrage Is Nothing OrElse Anfrage.RequestUri Is Nothing Then
            Return ""
        Else
            Return Anfrage.RequestUri.Host
        End If
    End Function

    ' Baut den User-Agent aus dem Namen der gestarteten Anwendung und der Produktversion.
    Private Shared Function ErmittleUserAgent() As String
        Dim Name As String = "NORNERIO.Standard"
        Dim Einstieg As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
        If Einstieg IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Einstieg.GetName().Name) Then Name = Einstieg.GetName().Name
        ' Characters other than letters, digits, dot, underscore and hyphen become hyphens, so "My
        ' App" gives "My-App" and the product token stays valid in the header.
        Name = Regex.Replace(Name, "[^A-Za-z0-9._-]", "-")
        Dim Produktversion As Version = clsProduktVersion.Aktuell()
        Return Name & "/" & Produktversion.Major & "." & Produktversion.Minor & "." & Produktversion.Build
    End Function

End Class
