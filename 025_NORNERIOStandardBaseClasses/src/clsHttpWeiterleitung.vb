Option Strict On
Option Explicit On

Imports System.Net
Imports System.Net.Http
Imports System.Threading
Imports System.Threading.Tasks

''' <summary>
''' Folgt HTTP-Weiterleitungen selbst und prüft dabei jeden Sprung.
''' </summary>
''' <remarks>
''' Gefolgt wird nur auf http- und https-Ziele und nie von HTTPS auf HTTP.
''' Die Anmeldedaten werden nicht an das Weiterleitungsziel übergeben.
''' </remarks>
Public NotInheritable Class clsHttpWeiterleitung
    Inherits DelegatingHandler

    ''' <summary>Höchstzahl der Anfragen je Abruf, die erste Anfrage eingeschlossen.</summary>
    Public Const MaxSpruenge As Integer = 50

    ''' <summary>
    ''' Erzeugt die Weiterleitungsprüfung auf Basis des inneren Handlers.
    ''' </summary>
    ''' <param name="Innerer">Der innere Handler, zum Beispiel der von <see cref="clsHttpVerbindung.ErzeugeHandler"/> erzeugte, der die eigentlichen Anfragen abwickelt.</param>
    Public Sub New(Innerer As HttpMessageHandler)
        MyBase.New(Innerer)
    End Sub

    ''' <summary>
    ''' Ermittelt das Ziel einer Weiterleitung. Gibt <c>Nothing</c> zurück,
    ''' wenn die Antwort keine Weiterleitung ist oder ihr nicht gefolgt wird.
    ''' </summary>
    Private Shared Function Weiterleitungsziel(Anfrage As HttpRequestMessage, Antwort As HttpResponseMessage) As Uri
        ' Only these redirect codes are followed; any other status, including 304, goes back to
        ' the caller unchanged.
        Select Case CInt(Antwort.StatusCode)
            Case 300, 301, 302, 303, 307, 308
            Case Else
                Return Nothing
        End Select

        Dim Ziel = Antwort.Headers.Location
        If Ziel Is Nothing Then Return Nothing
        If Not Ziel.IsAbsoluteUri Then Ziel = New Uri(Anfrage.RequestUri, Ziel)

        ' Nur http- und https-Zielen folgen.
        If Ziel.Scheme <> Uri.UriSchemeHttp AndAlso Ziel.Scheme <> Uri.UriSchemeHttps Then Return Nothing

        ' Keine Weiterleitung von HTTPS auf unverschlüsseltes HTTP.
        If Anfrage.RequestUri.Scheme = Uri.UriSchemeHttps AndAlso
           Ziel.Scheme = Uri.UriSchemeHttp Then
            ' A refused target is not an error: the redirect response itself is returned.
            Return Nothing
        End If

        Return Ziel
    End Function

    ''' <summary>
    ''' Erzeugt die Anfrage an das Weiterleitungsziel.
    ''' Bei 300 bis 302 wird aus POST ein GET, bei 303 aus allem außer GET und HEAD;
    ''' in diesem Fall entfällt der Inhalt. Authorization und Host werden nicht übernommen.
    ''' </summary>
    Private Shared Function Folgeanfrage(Anfrage As HttpRequestMessage, Status As HttpStatusCode, Ziel As Uri) As HttpRequestMessage
        Dim ZielMethode As Boolean = False
        Select Case CInt(Status)
            Case 300, 301, 302
                ' For 300 to 302 only POST becomes GET; PUT, DELETE and the rest keep their method
                ' and body.
                ZielMethode = Anfrage.Method = HttpMethod.Post
            Case 303
                ' HEAD stays HEAD under 303; everything else but GET becomes GET and loses its
                ' body.
                ZielMethode = Anfrage.Method <> HttpMethod.Get AndAlso
                              Anfrage.Method <> HttpMethod.Head
        End Select

        Dim NeueAnfrage As New HttpRequestMessage(If(ZielMethode, HttpMethod.Get, Anfrage.Method), Ziel) With {
            .Version = Anfrage.Version
        }
        ' Status 307 and 308 always keep method and body; the same content object is passed on.
        If Not ZielMethode Then NeueAnfrage.Content = Anfrage.Content

        For Each Loch In Anfrage.Headers
            ' Anmeldedaten und Host-Kopfzeile nicht an das neue Ziel weitergeben.
            If String.Equals(Loch.Key, "Authorization", StringComparison.OrdinalIgnoreCase) Then Continue For
            If String.Equals(Loch.Key, "Host", StringComparison.OrdinalIgnoreCase) Then Continue For
            ' Content headers belong to Content, not Headers, so they travel with the body or are
            ' dropped with it.
            NeueAnfrage.Headers.TryAddWithoutValidation(Loch.Key, Loch.Value)
        Next

        Return NeueAnfrage
    End Function

    ''' <inheritdoc/>
    Protected Overrides Async Function SendAsync(request As HttpRequestMessage, cancellationToken As CancellationToken) As Task(Of HttpResponseMessage)
        Dim Anfrage As HttpRequestMessage = request
        ' ConfigureAwait(False) avoids resuming on the caller's synchronization context.
        Dim Antwort As HttpResponseMessage = Await MyBase.SendAsync(Anfrage, cancellationToken).ConfigureAwait(False)
        ' Counts requests sent so far, the first one included.
        Dim Sprung = 1

        While Sprung < MaxSpruenge
            Dim Ziel = Weiterleitungsziel(Anfrage, Antwort)
            If Ziel Is Nothing Then Exit While

            Anfrage = Folgeanfrage(Anfrage, Antwort.StatusCode, Ziel)
            ' The previous response is disposed before the next send so its connection is
            ' released; only the last response reaches the caller.
            Antwort.Dispose()
            Antwort = Await MyBase.SendAsync(Anfrage, cancellationToken).ConfigureAwait(False)
            Sprung += 1
        End While

        ' Once the hop limit is reached this may still be a redirect response.
        Return Antwort
    End Function
End Class
