''' <summary>
''' Hält einen SOAP-Aufrufer (clsSoapDienst) über mehrere Aufrufe hinweg bereit,
''' damit Vertrag, Serialisierer und Verbindungstopf nicht je Aufruf neu gebaut
''' werden. Er baut den Aufrufer neu, sobald sich Proxy, Adresse oder Zeitlimit
''' geändert haben.
''' </summary>
Public Class clsSoapDienstHalter
    Implements IDisposable

    Private ReadOnly _Vertrag As clsSoapVertrag
    Private ReadOnly _VorgabeTimeoutMs As Integer

    Private _Dienst As clsSoapDienst
    Private _Proxy As clsProxyProperties
    Private _Adresse As String
    Private _TimeoutMs As Integer

    ''' <summary>Legt einen Halter zu einem Vertrag an.</summary>
    ''' <param name="Vertrag">Der Vertrag des Web-Services.</param>
    ''' <param name="TimeoutMs">Das Zeitlimit jedes SOAP-Aufrufs in Millisekunden, wenn ein Aufruf keines angibt.</param>
    Public Sub New(ByVal Vertrag As clsSoapVertrag, Optional ByVal TimeoutMs As Integer = clsSoapDienst.VorgabeTimeoutMs)
        If Vertrag Is Nothing Then Throw New ArgumentNullException(NameOf(Vertrag))
        _Vertrag = Vertrag
        ' The default is not checked here. A value of 0 or less makes Dienst throw
        ' ArgumentOutOfRangeException when it builds the caller.
        _VorgabeTimeoutMs = TimeoutMs
    End Sub

    ''' <summary>
    ''' Liefert den zum Proxy und zur Adresse passenden Aufrufer und baut ihn neu,
    ''' wenn sich die Einstellungen geändert haben.
    ''' </summary>
    ''' <param name="Proxy">Die Proxyeinrichtung des Aufrufs.</param>
    ''' <param name="Adresse">Die Adresse – ohne Angabe die des Vertrags.</param>
    ''' <param name="TimeoutMs">Das Zeitlimit in Millisekunden – ohne Angabe das vorgegebene.</param>
    Public Function Dienst(ByVal Proxy As clsProxyProperties, Optional ByVal Adresse As String = Nothing, Optional ByVal TimeoutMs As Integer = 0) As clsSoapDienst
        Dim adr = If(String.IsNullOrWhiteSpace(Adresse), _Vertrag.Adresse, Adresse.Trim())
        ' 0 or a negative value selects the default given to the constructor.
        Dim zeitlimit = If(TimeoutMs > 0, TimeoutMs, _VorgabeTimeoutMs)
        ' With unchanged settings the same instance is returned, keeping its connection pool.
        If _Dienst Is Nothing OrElse Not ProxyGleich(Proxy) OrElse _Adresse <> adr OrElse _TimeoutMs <> zeitlimit Then
            ' A caller still holding the old instance gets ObjectDisposedException on its next
            ' call.
            Dim neu = New clsSoapDienst(_Vertrag, Proxy, zeitlimit, Adresse:=adr)
            If _Dienst IsNot Nothing Then _Dienst.Dispose()
            _Proxy = Proxy
            _Adresse = adr
            _TimeoutMs = zeitlimit
            _Dienst = neu
        End If
        Return _Dienst
    End Function

    ''' <summary>Verwirft den Aufrufer, etwa wenn der Vertrag selbst gewechselt hat.</summary>
    Public Sub Verwerfen()
        If _Dienst IsNot Nothing Then _Dienst.Dispose()
        _Dienst = Nothing
        _Proxy = Nothing
        _Adresse = Nothing
        ' For Integer, Nothing is 0. Because _Dienst is Nothing, the next Dienst call rebuilds
        ' regardless.
        _TimeoutMs = Nothing
    End Sub

    ''' <summary>Ob der gehaltene Proxy zur verlangten Einrichtung passt.</summary>
    Private Function ProxyGleich(ByVal Proxy As clsProxyProperties) As Boolean
        ' Two missing proxies count as equal. A missing and a present proxy do not.
        If _Proxy Is Nothing Then Return Proxy Is Nothing
        Return _Proxy.IstGleich(Proxy)
    End Function

    ''' <summary>Verwirft den Aufrufer.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Verwerfen()
    End Sub
End Class
