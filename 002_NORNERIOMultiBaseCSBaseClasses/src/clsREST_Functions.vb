' Wraps HttpWebRequest calls to a REST interface and turns the replies into the form a caller
' needs: GetResponse builds and sends the request through the application's proxy, and
' GetResponse_XML, GetResponse_XMLFromJSON, GetResponse_Text and GetResponse_JSON read its body as
' XML, JSON converted to XML, plain text or a DataTable. WebExceptions are rethrown as plain
' Exceptions, with German messages or the server's error text, and the wrappers wrap them again.
' Application must be set before any call, because the constructor reads the proxy from it and the
' JSON wrappers convert through it. GenerateTimeStamp, GenerateNonce and GetSha1Hash produce
' values for signing requests.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml
Imports System.Security.Cryptography
Imports NORNERIO.MultiBaseCS.Tables
Public Class clsREST_Functions
    ''' <summary>
    ''' Supplies the proxy at construction and the JSON converters (NetObjects.Access) used by
    ''' GetResponse_XMLFromJSON and GetResponse_JSON.
    ''' </summary>
    Public Property Application As clsApplication
    Public Property Proxy As IWebProxy = Nothing

#Region "Constructor"
    Public Sub New(Application As clsApplication)
        Me.Application = Application
        ' Reading the proxy through Application here means an Application of Nothing fails in the
        ' constructor, before the check in GetResponse is ever reached.
        Proxy = Me.Application.Proxy.Proxy.Proxy
    End Sub
#End Region

    ''' <summary>
    ''' The order matters: CRLF becomes the literal text \\n before lone LF and CR become ";",
    ''' otherwise each CRLF would turn into two semicolons. Example: a"b, CRLF, c, LF, LF, d gives
    ''' ab\\nc;d.
    ''' </summary>
    Public Function GetJSONContent(Content As String) As String
        Content = Content.Replace(Chr(34), "")
        Content = Content.Replace("'", "")
        Content = Content.Replace(vbCrLf, "\\n")
        Content = Content.Replace(vbLf, ";")
        Content = Content.Replace(Chr(13), ";")
        Content = Content.Replace(vbTab, "")
        ' Each pass halves a run of semicolons (rounding up), so five passes reduce runs of up to
        ' 32 to a single ";". A run of 33 ends as ";;".
        For i = 1 To 5
            Content = Content.Replace(";;", ";")
        Next
        Return Content.Trim
    End Function

    ''' <summary>
    ''' Returns Nothing without sending anything if the URL does not produce an HttpWebRequest or
    ''' Application is Nothing. Otherwise it returns the open response, and the caller must read and
    ''' close it.
    ''' </summary>
    Public Function GetResponse(requestUrl As String, Optional Request_Method As String = "GET", Optional Request_Content As String = "", Optional TimeOut As Integer = 60000, Optional Request_ContentType As String = "application/json", Optional Request_HeaderData As SortedList(Of String, String) = Nothing, Optional CookieContainer As CookieContainer = Nothing, Optional ByRef WebExceptionErrorString As String = "") As HttpWebResponse
        Dim _request As HttpWebRequest = TryCast(HttpWebRequest.Create(requestUrl), HttpWebRequest)

        If _request Is Nothing Then Return Nothing
        If Application Is Nothing Then Return Nothing

        _request.Proxy = Proxy
        _request.Method = Request_Method
        _request.Timeout = TimeOut
        If CookieContainer IsNot Nothing Then _request.CookieContainer = CookieContainer

        If Request_HeaderData IsNot Nothing Then
            For Each kvp As KeyValuePair(Of String, String) In Request_HeaderData
                _request.Headers.Add(kvp.Key, kvp.Value)
            Next
        End If

        ' ContentLength and ContentType are only set, and the body only written, when there is
        ' content, so a GET sends no body. This part sits outside the Try, so failures while
        ' writing reach the caller unwrapped.
        If Request_Content.Length > 0 Then
            Dim body = Encoding.UTF8.GetBytes(Request_Content)
            _request.ContentLength = body.Length
            _request.ContentType = Request_ContentType
            Dim requestStream = _request.GetRequestStream()
            requestStream.Write(body, 0, body.Length)
            requestStream.Close()
        End If
        Try
            Dim response = DirectCast(_request.GetResponse(), HttpWebResponse)
            Return response
        Catch ex As WebException
            ' The status is found by searching the WebException message text, e.g. "(401)
            ' Unauthorized." A 401 becomes a fixed German message about wrong credentials.
            If ex.Message.Contains("401") Then
                Throw New Exception("Die angegebenen Zugangsdaten sind nicht korrekt.", ex)
            ElseIf ex.Message.Contains("500") Then
                Throw New Exception(ex.Message, ex)
            ElseIf ex.Response Is Nothing Then
                Throw New Exception(ex.Message, ex)
            Else
                ' Any other HTTP error carries a body. It is read, " : " is shortened to ": " and
                ' "<br/>" removed, then it is handed out through the ByRef argument and used as
                ' the exception message.
                Dim sResponse As String = ""
                Using stream As System.IO.Stream = ex.Response.GetResponseStream()
                    Using reader As New System.IO.StreamReader(stream)
                        sResponse = reader.ReadToEnd
                    End Using
                End Using
                sResponse = sResponse.Replace(" : ", ": ").Trim
                sResponse = sResponse.Replace("<br/>", "").Trim
                WebExceptionErrorString = sResponse
                Throw New Exception(sResponse, ex)
            End If
        Catch ex As Exception
            Throw New Exception("Der Aufruf der Schnittstelle war nicht erfolgreich (GetResponse).", ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing for a missing response, an empty or whitespace body, or a body that is not
    ''' well-formed XML, so a caller cannot tell a parse failure from an empty reply.
    ''' </summary>
    Public Function GetResponse_XML(requestUrl As String, Optional Request_Method As String = "GET", Optional Request_Content As String = "", Optional TimeOut As Integer = 60000, Optional Request_ContentType As String = "application/xml", Optional Request_HeaderData As SortedList(Of String, String) = Nothing) As XmlDocument
        Dim response As HttpWebResponse
        Try
            response = GetResponse(requestUrl, Request_Method, Request_Content, TimeOut, Request_ContentType, Request_HeaderData)
            If response Is Nothing Then Return Nothing
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Dim sResponse As String
        Using stream As System.IO.Stream = response.GetResponseStream()
            ' True lets the reader switch encoding when the body starts with a byte order mark,
            ' and UTF-8 is used otherwise.
            Using reader As StreamReader = New StreamReader(stream, True)
                sResponse = reader.ReadToEnd
            End Using
        End Using

        If sResponse.Trim = "" Then
            Return Nothing
        Else
            Try
                Dim XMLDocument As New XmlDocument()
                XMLDocument.LoadXml(sResponse)
                Return XMLDocument
            Catch ex As Exception
                Return Nothing
            End Try
        End If
    End Function

    Public Function GetResponse_XMLFromJSON(requestUrl As String, Optional Request_Method As String = "GET", Optional Request_Content As String = "", Optional TimeOut As Integer = 60000, Optional Request_ContentType As String = "application/json", Optional Request_HeaderData As SortedList(Of String, String) = Nothing) As XmlDocument
        Dim response As HttpWebResponse
        Try
            response = GetResponse(requestUrl, Request_Method, Request_Content, TimeOut, Request_ContentType, Request_HeaderData)
            If response Is Nothing Then Return Nothing
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Dim sResponse As String
        Using stream As System.IO.Stream = response.GetResponseStream()
            Using reader As StreamReader = New StreamReader(stream, True)
                sResponse = reader.ReadToEnd
            End Using
        End Using

        If sResponse.Trim = "" Then
            Return Nothing
        Else
            ' The trimmed body is handed to the application's JSONToXML converter, and its result
            ' is returned as is.
            Dim XMLDocument As XmlDocument = Application.NetObjects.Access.JSONToXML(sResponse.Trim)
            Return XMLDocument
        End If
    End Function


    Public Function GetResponse_Text(requestUrl As String, Optional Request_Method As String = "GET", Optional Request_Content As String = "", Optional TimeOut As Integer = 60000, Optional Request_ContentType As String = "application/json", Optional Request_HeaderData As SortedList(Of String, String) = Nothing) As String
        Dim response As HttpWebResponse = GetResponse(requestUrl, Request_Method, Request_Content, TimeOut, Request_ContentType, Request_HeaderData)
        Dim sResponse As String
        Using stream As System.IO.Stream = response.GetResponseStream()
            Using reader As StreamReader = New StreamReader(stream, Encoding.UTF8)
                sResponse = reader.ReadToEnd
            End Using
        End Using
        ' Every double quote is removed, not only the outer pair, so a JSON string reply "abc"
        ' becomes abc.
        Return sResponse.Trim.Replace(Chr(34), "")
    End Function

    ''' <summary>
    ''' Reads one page of a JSON reply into a DataTable. When the reply has a "next" field, its URL
    ''' is written to requestUrl_next so the caller can loop over pages. Without that field,
    ''' requestUrl_next keeps whatever value the caller passed in.
    ''' </summary>
    Public Function GetResponse_JSON(requestUrl As String, Optional ByRef requestUrl_next As String = "", Optional Request_Method As String = "GET", Optional Request_Content As String = "", Optional TimeOut As Integer = 60000, Optional Request_ContentType As String = "application/json", Optional Request_HeaderData As SortedList(Of String, String) = Nothing, Optional ParseJSONSubItems As Boolean = False) As DataTable
        Dim response As HttpWebResponse
        Dim sResponse As String = ""
        Dim SReader As StreamReader = Nothing

        Try
            Dim WebExceptionErrorString As String = ""
            response = GetResponse(requestUrl, Request_Method, Request_Content, TimeOut, Request_ContentType, Request_HeaderData, Nothing, WebExceptionErrorString)
            If response IsNot Nothing Then
                Using stream As System.IO.Stream = response.GetResponseStream()
                    SReader = New StreamReader(stream, Encoding.UTF8)
                    sResponse = SReader.ReadToEnd
                End Using
            Else
                sResponse = WebExceptionErrorString
            End If

            If sResponse.Trim = "" Then
                Return Nothing
            Else
                If sResponse.IndexOf(",""next"":") > -1 Then
                    'hier steht nun nochmal der komplette next link
                    Dim sNext As String = sResponse.Substring(sResponse.IndexOf(",""next"":") + 8).Trim
                    If sNext.StartsWith("""") AndAlso sNext.IndexOf(Chr(34), 1) > 0 Then
                        requestUrl_next = sNext.Substring(1, sNext.IndexOf(Chr(34), 1) - 1).Replace("\/", "/").Trim
                    Else
                        requestUrl_next = ""
                    End If
                End If

                ' Cuts the reply down to its array, from the first "[" to the last "}]" (or the
                ' last "]"). Example: {"data":[{"a":1}],"next":null} becomes [{"a":1}]. A "[" in
                ' an earlier field would move the start.
                If ParseJSONSubItems = True Then
                    Dim Index_Start As Integer = sResponse.Trim.IndexOf("[")
                    If Index_Start > -1 Then
                        Dim Index_Ende As Integer = sResponse.Trim.LastIndexOf("}]")
                        If Index_Ende > -1 Then
                            Index_Ende = Index_Ende + 2
                            sResponse = sResponse.Trim.Substring(Index_Start, Index_Ende - Index_Start)
                        Else
                            Index_Ende = sResponse.Trim.LastIndexOf("]")
                            If Index_Ende > -1 Then
                                Index_Ende = Index_Ende + 1
                                sResponse = sResponse.Trim.Substring(Index_Start, Index_Ende - Index_Start)
                            End If
                        End If
                    End If
                End If

                Dim DTResponse As DataTable = Application.NetObjects.Access.JSONToDataTable(sResponse.Trim)
                Return DTResponse
            End If
        Catch ex As Exception
            Throw New Exception("Das Ermitteln der JSON-Antwort war nicht erfolgreich.", ex)
        Finally
            If SReader IsNot Nothing Then SReader.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The number of whole seconds since the Unix epoch in UTC. ToString follows the current
    ''' culture, so the decimal separator can be "." or ","; both cases are cut off, e.g. 12345.678
    ''' or 12345,678 gives "12345".
    ''' </summary>
    Public Function GenerateTimeStamp() As String
        'Default implementation of POSIX TimeStamp
        Dim Stamp As String = (DateTime.UtcNow() - New DateTime(1970, 1, 1, 0, 0, 0, 0)).TotalSeconds.ToString
        If Stamp.Contains(".") = True Then Stamp = Stamp.Substring(0, Stamp.IndexOf("."))
        If Stamp.Contains(",") = True Then Stamp = Stamp.Substring(0, Stamp.IndexOf(","))
        Return Stamp
    End Function

    ''' <summary>
    ''' Each round hashes four random integers joined with "|" and extra using SHA-1. The 20-byte
    ''' hash is 28 Base64 characters, and with "=", "/" and "+" removed about 27 letters and digits
    ''' are left. The default length of 11 therefore needs one round. Length 0 returns "", and a
    ''' negative length makes Substring throw.
    ''' </summary>
    Public Function GenerateNonce(Optional Length As Integer = 11, Optional extra As String = "") As String
        Dim sInNonce As String = ""
        Dim hashAlgorithm As System.Security.Cryptography.SHA1 = System.Security.Cryptography.SHA1.Create()
        Dim r As Random = New Random
        While sInNonce.Length < Length
            Dim sTemp(3) As String
            For i = 0 To sTemp.Length - 1
                sTemp(i) = r.Next().ToString()
            Next
            sInNonce &= Convert.ToBase64String(hashAlgorithm.ComputeHash(System.Text.Encoding.ASCII.GetBytes(String.Join("", sTemp) & "|" & extra))).Replace("=", "").Replace("/", "").Replace("+", "")
        End While
        Return sInNonce.Substring(0, Length)
    End Function

    ''' <summary>
    ''' Computes HMAC-SHA1 over message with key and returns the 20-byte result as 28 Base64
    ''' characters. Both strings are ASCII-encoded, so any non-ASCII character is hashed as "?".
    ''' </summary>
    Public Function GetSha1Hash(ByVal key As String, ByVal message As String) As String
        Dim hash As String = String.Empty

        Dim asciiEncoding As New System.Text.ASCIIEncoding
        Dim keyByte As Byte() = asciiEncoding.GetBytes(key)
        Dim messageBytes As Byte() = asciiEncoding.GetBytes(message)

        Using hmacsha256 = New HMACSHA1(keyByte)
            Dim hashmessage As Byte() = hmacsha256.ComputeHash(messageBytes)

            hash = Convert.ToBase64String(hashmessage)
        End Using

        Return hash
    End Function

End Class
