Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Der zustandslose SOAP-Aufrufer für ein Asmx-Backend (siehe clsSoapVertrag).
''' Er baut den HTTP-Client über clsHttpVerbindung mit der Proxyeinrichtung auf,
''' schreibt zu jeder Operation den Umschlag, schickt ihn an die Adresse des
''' Vertrags und liefert aus der Antwort das Ergebnis oder wirft eine
''' SoapAusnahme (bzw. SoapNichtAutorisiertAusnahme oder
''' SoapZeitueberschreitungAusnahme).
''' </summary>
Public Class clsSoapDienst
    Implements IDisposable

    ''' <summary>Das Vorgabe-Zeitlimit jedes SOAP-Aufrufs in Millisekunden. Gilt, wird keines übergeben.</summary>
    Public Const VorgabeTimeoutMs As Integer = 100000

    ''' <summary>Namensraum des SOAP-Umschlags.</summary>
    Private Const cSoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"

    ''' <summary>Namensraum der XML-Schema-Instanz.</summary>
    Private Const cXsiNs As String = "http://www.w3.org/2001/XMLSchema-instance"

    ''' <summary>Namensraum des XML-Schemas.</summary>
    Private Const cXsdNs As String = "http://www.w3.org/2001/XMLSchema"

    ''' <summary>Der Vertrag des aufgerufenen Web-Services.</summary>
    Private ReadOnly _Vertrag As clsSoapVertrag

    ''' <summary>Das Zeitlimit jedes Aufrufs in Millisekunden.</summary>
    Private ReadOnly _TimeoutMs As Integer

    ''' <summary>Die Adresse, an die die Aufrufe gehen.</summary>
    Private ReadOnly _Adresse As String

    ''' <summary>Der HTTP-Client aller Aufrufe.</summary>
    Private ReadOnly _Client As HttpClient

    ''' <summary>Ob der Aufrufer bereits entsorgt ist.</summary>
    Private _Entsorgt As Boolean

    ''' <summary>Der Vollname der Kernbibliothek des .NET Frameworks, den der Web-Service in Typnamen erwartet.</summary>
    Private Const cMscorlib As String = "mscorlib, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089"

    ''' <summary>Erkennt einen HTTP-401-Hinweis im Text eines Faults.</summary>
    Private Shared ReadOnly _NichtAutorisiert As New Regex("\b401\b", RegexOptions.CultureInvariant)

    ''' <summary>Der Vollname der Kernbibliothek der laufenden Umgebung.</summary>
    Private Shared ReadOnly _Kernassembly As String = GetType(Guid).Assembly.FullName

    ''' <summary>Ob die laufende Umgebung selbst mscorlib als Kernbibliothek hat.</summary>
    Private Shared ReadOnly _KernIstMscorlib As Boolean = _Kernassembly.StartsWith("mscorlib,", StringComparison.Ordinal)

    ''' <summary>Erzeugt einen SOAP-Dienst für einen Vertrag.</summary>
    ''' <param name="Vertrag">Der Vertrag des aufzurufenden Web-Services.</param>
    ''' <param name="Proxy">Die Proxyeinrichtung der Verbindung.</param>
    ''' <param name="TimeoutMs">Das Zeitlimit jedes SOAP-Aufrufs in Millisekunden. Ohne Angabe gilt VorgabeTimeoutMs.</param>
    ''' <param name="Handler">Ein eigener HTTP-Handler; ohne Angabe wird einer zur Proxyeinrichtung erzeugt.</param>
    ''' <param name="Adresse">Eine abweichende Adresse; ohne Angabe gilt die des Vertrags.</param>
    Public Sub New(ByVal Vertrag As clsSoapVertrag, ByVal Proxy As clsProxyProperties, Optional ByVal TimeoutMs As Integer = VorgabeTimeoutMs, Optional ByVal Handler As HttpMessageHandler = Nothing, Optional ByVal Adresse As String = Nothing)
        If Vertrag Is Nothing Then Throw New ArgumentNullException(NameOf(Vertrag))
        If TimeoutMs <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(TimeoutMs), "Das Timeout muss größer als 0 sein.")

        If Handler Is Nothing Then
            Dim clihandler As HttpClientHandler = clsHttpVerbindung.ErzeugeHandler(Proxy, False)
            ' With automatic decompression set, the handler sends Accept-Encoding for gzip and
            ' deflate and unpacks the body, so the bytes read later are already plain XML.
            clihandler.AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate
            Handler = clihandler
        End If

        _Vertrag = Vertrag
        _TimeoutMs = TimeoutMs
        ' A blank or whitespace-only address falls back to the contract's address.
        ' clsSoapDienstHalter normalizes the same way, so its comparison sees the address used
        ' here.
        _Adresse = If(String.IsNullOrWhiteSpace(Adresse), Vertrag.Adresse, Adresse.Trim())

        ' disposeHandler:=True means Dispose also disposes the handler, including one passed in by
        ' the caller. The Timeout set here surfaces as TaskCanceledException in AufrufRohAsync.
        _Client = New HttpClient(Handler, disposeHandler:=True) With {.Timeout = TimeSpan.FromMilliseconds(TimeoutMs)}
        _Client.DefaultRequestHeaders.TryAddWithoutValidation("User-Agent", clsHttpVerbindung.UserAgent)
    End Sub

    ''' <summary>Der Vertrag, der das aufgerufene Backend beschreibt.</summary>
    Public ReadOnly Property Vertrag As clsSoapVertrag
        Get
            Return _Vertrag
        End Get
    End Property

    ''' <summary>Das Zeitlimit jedes SOAP-Aufrufs in Millisekunden.</summary>
    Public ReadOnly Property TimeoutMs As Integer
        Get
            Return _TimeoutMs
        End Get
    End Property

    ''' <summary>Die Adresse, unter der der Web-Service antwortet.</summary>
    Public ReadOnly Property Adresse As String
        Get
            Return _Adresse
        End Get
    End Property

    ''' <summary>Ruft die im Vertrag bekannte Operation auf und liefert deren Ergebnis.</summary>
    ''' <param name="Operation">Der Name der Operation.</param>
    ''' <param name="Werte">Die Werte der Parameter der Operation.</param>
    ''' <returns>Das Ergebnis des Web-Services oder der Vorgabewert des Typs, wenn keines kam.</returns>
    Public Function Aufruf(Of TErgebnis)(ByVal Operation As String, ByVal ParamArray Werte() As Object) As TErgebnis
        ' This blocks the calling thread. Every await in the chain uses ConfigureAwait(False), so
        ' the continuations do not need the caller's synchronization context.
        Return AufrufAsync(Of TErgebnis)(Operation, Werte).GetAwaiter().GetResult()
    End Function

    ''' <summary>Ruft die im Vertrag bekannte Operation auf, ohne ein Ergebnis zu liefern.</summary>
    ''' <param name="Operation">Der Name der Operation.</param>
    ''' <param name="Werte">Die Werte der Parameter der Operation.</param>
    Public Sub AufrufOhneErgebnis(ByVal Operation As String, ByVal ParamArray Werte() As Object)
        AufrufRohAsync(Operation, Werte).GetAwaiter().GetResult()
    End Sub

    ''' <summary>Schreibt den SOAP-Umschlag mit den serialisierten Parametern.</summary>
    Friend Shared Function ErzeugeUmschlag(ByVal Serialisierer As XmlSerializer, ByVal Werte() As Object) As Byte()
        Using s As New MemoryStream()
            ' UTF-8 without a BOM, matching the charset=utf-8 header sent with the request.
            Dim schreiber As New XmlTextWriter(New StreamWriter(s, New UTF8Encoding(False)))
            schreiber.WriteStartDocument()
            schreiber.WriteStartElement("soap", "Envelope", cSoapNs)
            ' The prefixes are declared on the envelope so the serializer's output can use soap,
            ' xsi and xsd without declaring them again.
            schreiber.WriteAttributeString("xmlns", "soap", Nothing, cSoapNs)
            schreiber.WriteAttributeString("xmlns", "xsi", Nothing, cXsiNs)
            schreiber.WriteAttributeString("xmlns", "xsd", Nothing, cXsdNs)
            schreiber.WriteStartElement("Body", cSoapNs)
            Serialisierer.Serialize(schreiber, Werte)
            schreiber.WriteEndElement()
            schreiber.WriteEndElement()
            ' Flush writes the XmlTextWriter and StreamWriter buffers into the stream. Without it,
            ' ToArray returns a truncated or empty envelope.
            schreiber.Flush()
            Return MitFrameworkTypnamen(s.ToArray())
        End Using
    End Function

    ''' <summary>Ersetzt den Namen der laufenden Kernbibliothek durch den von mscorlib, wenn er im Umschlag steht.</summary>
    Private Shared Function MitFrameworkTypnamen(ByVal Umschlag() As Byte) As Byte()
        ' On .NET the core library is System.Private.CoreLib, and type names written into the
        ' envelope would carry that name. The service expects mscorlib instead. Where the runtime
        ' already is mscorlib, nothing is changed.
        If _KernIstMscorlib Then Return Umschlag
        Dim text As String = Encoding.UTF8.GetString(Umschlag)
        ' The original array is returned untouched when the name does not occur, which avoids a
        ' decode and re-encode.
        If text.IndexOf(_Kernassembly, StringComparison.Ordinal) < 0 Then Return Umschlag
        Return New UTF8Encoding(False).GetBytes(text.Replace(_Kernassembly, cMscorlib))
    End Function

    ''' <summary>Liest die Antwort des Dienstes und liefert das Ergebnis oder wirft den passenden Fehler.</summary>
    Private Function LiesAntwort(ByVal Serialisierer As XmlSerializer, ByVal Operation As clsSoapOperation, ByVal Antwort As HttpResponseMessage, ByVal Inhalt() As Byte) As Object
        Dim status As Integer = CInt(Antwort.StatusCode)
        ' The content type is checked before the status. A 500 with an XML body still reaches the
        ' Fault parsing, while an HTML error page becomes a SoapAusnahme quoting its first 300
        ' bytes.
        If Not IstXml(Antwort.Content.Headers.ContentType) Then
            If status = 401 Then Throw New SoapNichtAutorisiertAusnahme("Der Dienst " & _Adresse & " hat den Aufruf " & Operation.Name & " als nicht autorisiert abgewiesen (HTTP 401).", Operation.Name, status)
            Throw New SoapAusnahme("Der Dienst " & _Adresse & " hat auf " & Operation.Name & " mit HTTP " & status & " und dem Inhaltstyp " & InhaltstypText(Antwort.Content.Headers.ContentType) & " statt text/xml geantwortet: " & InhaltAnfang(Inhalt), Operation.Name, status)
        End If

        Using leser As XmlTextReader = ErzeugeLeser(Antwort.Content.Headers.ContentType, Inhalt)
            leser.MoveToContent()
            If Not IstElement(leser, "Envelope") Then Throw New SoapAusnahme("Die Antwort des Dienstes " & _Adresse & " auf " & Operation.Name & " ist kein SOAP-Umschlag: " & InhaltAnfang(Inhalt), Operation.Name, status)
            leser.ReadStartElement()
            leser.MoveToContent()
            If IstElement(leser, "Header") Then
                leser.Skip()
                leser.MoveToContent()
            End If
            If Not IstElement(leser, "Body") Then Throw New SoapAusnahme("Der Antwort des Dienstes " & _Adresse & " auf " & Operation.Name & " fehlt der Body.", Operation.Name, status)
            leser.ReadStartElement()
            leser.MoveToContent()
            ' The Fault is checked before the HTTP status because SOAP 1.1 services send faults
            ' with status 500. Checking the status first would lose faultcode, faultstring and
            ' detail.
            If IstElement(leser, "Fault") Then Throw LiesFault(leser, Operation, status)
            If Not Antwort.IsSuccessStatusCode Then Throw New SoapAusnahme("Der Dienst " & _Adresse & " hat auf " & Operation.Name & " mit HTTP " & status & " geantwortet.", Operation.Name, status)
            ' An empty Body leaves the reader on an end element, and the result is Nothing.
            If leser.NodeType = XmlNodeType.EndElement Then Return Nothing
            Dim ergebnis As Object() = TryCast(Serialisierer.Deserialize(leser), Object())
            ' A one-way operation returns Nothing even when the response element has content.
            ' Otherwise the first deserialized member is the result.
            If Not Operation.HatErgebnis OrElse ergebnis Is Nothing OrElse ergebnis.Length = 0 Then Return Nothing
            Return ergebnis(0)
        End Using
    End Function

    ''' <summary>Erzeugt einen sicheren XML-Leser über den Inhalt der Antwort.</summary>
    Private Shared Function ErzeugeLeser(ByVal Inhaltstyp As MediaTypeHeaderValue, ByVal Inhalt() As Byte) As XmlTextReader
        Dim strom As New MemoryStream(Inhalt)
        Dim zeichensatz As Encoding = Kodierung(Inhaltstyp)
        Dim leser As XmlTextReader
        If zeichensatz IsNot Nothing Then
            ' With a byte order mark present, the BOM overrides the charset from the header.
            leser = New XmlTextReader(New StreamReader(strom, zeichensatz, True))
        Else
            ' Without a usable charset, XmlTextReader takes the encoding from the BOM or the XML
            ' declaration, with UTF-8 as the default.
            leser = New XmlTextReader(strom)
        End If
        ' A DOCTYPE in the response raises XmlException instead of being processed. With no
        ' resolver, no external resource is fetched.
        leser.DtdProcessing = DtdProcessing.Prohibit
        leser.Normalization = True
        leser.XmlResolver = Nothing
        Return leser
    End Function

    ''' <summary>Die Kodierung aus dem Inhaltstyp oder Nothing, wenn keine oder eine unbekannte angegeben ist.</summary>
    Private Shared Function Kodierung(ByVal Inhaltstyp As MediaTypeHeaderValue) As Encoding
        If Inhaltstyp Is Nothing OrElse String.IsNullOrWhiteSpace(Inhaltstyp.CharSet) Then Return Nothing
        Try
            ' Quoted values such as charset="utf-8" are unquoted first. An unknown name throws
            ' ArgumentException and falls back to detection, as does a code page encoding when no
            ' provider for it is registered.
            Return Encoding.GetEncoding(Inhaltstyp.CharSet.Trim(""""c))
        Catch ex As ArgumentException
            Return Nothing
        End Try
    End Function

    ''' <summary>Liest einen SOAP-Fault und liefert die passende Ausnahme.</summary>
    Private Shared Function LiesFault(ByVal Leser As XmlReader, ByVal Operation As clsSoapOperation, ByVal Status As Integer) As SoapAusnahme
        Dim code As String = ""
        Dim meldung As String = ""
        Dim akteur As String = ""
        Dim detail As String = ""
        ' SOAP 1.1 fault children are unqualified, so they are matched by LocalName alone. Each
        ' branch moves the reader past the element, and the loop ends at the Fault's end tag. A
        ' repeated child keeps its last value.
        Leser.ReadStartElement()
        Leser.MoveToContent()
        Do While Leser.NodeType = XmlNodeType.Element
            Select Case Leser.LocalName
                Case "faultcode"
                    code = Leser.ReadElementContentAsString()
                Case "faultstring"
                    meldung = Leser.ReadElementContentAsString()
                Case "faultactor"
                    akteur = Leser.ReadElementContentAsString()
                Case "detail"
                    detail = Leser.ReadInnerXml()
                Case Else
                    Leser.Skip()
            End Select
            Leser.MoveToContent()
        Loop
        ' The whole word 401 in the faultstring counts as unauthorized. "HTTP 401 Unauthorized"
        ' matches; "Code 4010" does not.
        If Status = 401 OrElse _NichtAutorisiert.IsMatch(meldung) Then Return New SoapNichtAutorisiertAusnahme(Operation.Name, Status, code, meldung, akteur, detail)
        Return New SoapAusnahme(Operation.Name, Status, code, meldung, akteur, detail)
    End Function

    ''' <summary>Ob der Leser auf einem Element des SOAP-Namensraums mit diesem Namen steht.</summary>
    Private Shared Function IstElement(ByVal Leser As XmlReader, ByVal Name As String) As Boolean
        ' The namespace is part of the check. A SOAP 1.2 envelope, although its
        ' application/soap+xml type passes IstXml, is reported as not being a SOAP envelope.
        Return Leser.NodeType = XmlNodeType.Element AndAlso Leser.LocalName = Name AndAlso Leser.NamespaceURI = cSoapNs
    End Function

    ''' <summary>Ob der Inhaltstyp XML bezeichnet.</summary>
    Private Shared Function IstXml(ByVal Inhaltstyp As MediaTypeHeaderValue) As Boolean
        If Inhaltstyp Is Nothing OrElse Inhaltstyp.MediaType Is Nothing Then Return False
        ' MediaType holds no parameters, so "text/xml; charset=utf-8" compares as "text/xml". Case
        ' is ignored.
        Dim art As String = Inhaltstyp.MediaType.Trim().ToLowerInvariant()
        Return art = "text/xml" OrElse art = "application/xml" OrElse art = "application/soap+xml"
    End Function

    ''' <summary>Der Inhaltstyp als Text für Meldungen.</summary>
    Private Shared Function InhaltstypText(ByVal Inhaltstyp As MediaTypeHeaderValue) As String
        If Inhaltstyp Is Nothing Then Return "(keiner)"
        Return Inhaltstyp.ToString()
    End Function

    ''' <summary>Der Anfang des Inhalts als einzeiliger Text für Meldungen.</summary>
    Private Shared Function InhaltAnfang(ByVal Inhalt() As Byte) As String
        If Inhalt Is Nothing OrElse Inhalt.Length = 0 Then Return "(leer)"
        ' Only the first 300 bytes are decoded, so a multi-byte character cut at the edge shows as
        ' a replacement character. A 1000-byte body yields 300 bytes plus " …".
        Dim anfang As String = Encoding.UTF8.GetString(Inhalt, 0, Math.Min(Inhalt.Length, 300))
        anfang = Regex.Replace(anfang, "\s+", " ").Trim()
        If Inhalt.Length > 300 Then anfang &= " …"
        Return anfang
    End Function

    ''' <summary>Die Meldung der innersten Ausnahme.</summary>
    Private Shared Function InnersteMeldung(ByVal Ausnahme As Exception) As String
        ' The innermost message names the actual cause, such as a socket or DNS error, rather than
        ' the generic wrapper text.
        Dim innerste As Exception = Ausnahme
        Do While innerste.InnerException IsNot Nothing
            innerste = innerste.InnerException
        Loop
        Return innerste.Message
    End Function

    ''' <summary>Entsorgt den HTTP-Client.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' A second Dispose does nothing.
        If _Entsorgt Then Return
        _Entsorgt = True
        _Client.Dispose()
    End Sub

    ''' <summary>Ruft die Operation asynchron auf und liefert deren Ergebnis.</summary>
    Public Async Function AufrufAsync(Of TErgebnis)(ByVal Operation As String, ByVal ParamArray Werte() As Object) As Task(Of TErgebnis)
        Dim inhalt As Object = Await AufrufRohAsync(Operation, Werte).ConfigureAwait(False)
        ' Nothing yields the default of TErgebnis, for example 0 for Integer.
        If inhalt Is Nothing Then Return Nothing
        ' For a type parameter this is a cast, not a conversion. A String "5" with TErgebnis
        ' Integer throws InvalidCastException.
        Return CType(inhalt, TErgebnis)
    End Function

    ''' <summary>Schickt den Umschlag der Operation und liefert das ungewandelte Ergebnis.</summary>
    Private Async Function AufrufRohAsync(ByVal Operation As String, ByVal Werte() As Object) As Task(Of Object)
        If _Entsorgt Then Throw New ObjectDisposedException(NameOf(clsSoapDienst))
        Dim soapOperation As clsSoapOperation = _Vertrag.Operation(Operation)
        soapOperation.PruefeWerte(Werte)
        Dim paar As clsSoapSerialisiererPaar = _Vertrag.Serialisierer(soapOperation)
        ' Nothing as values becomes an empty array, so the serializer always receives an array.
        Dim umschlag As Byte() = ErzeugeUmschlag(paar.Anfrage, If(Werte, New Object() {}))
        Using anfrage As New HttpRequestMessage(HttpMethod.Post, _Adresse)
            anfrage.Content = New ByteArrayContent(umschlag)
            anfrage.Content.Headers.ContentType = New MediaTypeHeaderValue("text/xml") With {.CharSet = "utf-8"}
            ' SOAP 1.1 expects the SOAPAction value in double quotes.
            anfrage.Headers.TryAddWithoutValidation("SOAPAction", """" & _Vertrag.SoapAction(soapOperation) & """")
            Dim antwort As HttpResponseMessage = Nothing
            Try
                ' ResponseContentRead buffers the whole body, so the time limit also covers
                ' reading the body.
                antwort = Await _Client.SendAsync(anfrage, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
            Catch ausnahme As TaskCanceledException
                Throw New SoapZeitueberschreitungAusnahme(soapOperation.Name, _TimeoutMs, ausnahme)
            Catch ausnahme2 As HttpRequestException
                ' Status 0 marks that no HTTP response arrived.
                Throw New SoapAusnahme("Der Dienst " & _Adresse & " ist nicht erreichbar: " & InnersteMeldung(ausnahme2), soapOperation.Name, 0, ausnahme2)
            End Try
            Using antwort
                ' The body is held as bytes so LiesAntwort can both parse it and quote its
                ' beginning in messages.
                Dim inhalt As Byte() = Await antwort.Content.ReadAsByteArrayAsync().ConfigureAwait(False)
                Return LiesAntwort(paar.Antwort, soapOperation, antwort, inhalt)
            End Using
        End Using
    End Function
End Class
