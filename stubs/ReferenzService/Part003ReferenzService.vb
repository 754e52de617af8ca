' Stand-in for the maker's reference-data service (MBCS_Referenz.asmx), written from this repository's callers (002 clsReferenz /
' MBCS_Referenz proxy, used by 003 ctlReferenzEditor): it answers the rights questions (IsUser, IsAdmin, IsAllowEditArten,
' IsAllowEditArtenExtended) from its own user table, keyed by the caller's access token. Other operations are not served (404).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Xml

Namespace ReferenzServiceStandIn

    Public Class ReferenzServer
        Implements IDisposable

        ''' <summary>Rights of one user of the reference service.</summary>
        Public Class UserRights
            Public Property IsAdmin As Boolean
            Public Property AllowEditArten As Boolean
            Public Property AllowEditArtenExtended As Boolean
        End Class

        Private ReadOnly _Http As HttpListener
        Private _Running As Boolean
        Private ReadOnly _Users As New Dictionary(Of String, UserRights)
        Private ReadOnly _Requests As New List(Of String)

        Public ReadOnly Property Port As Integer

        Public ReadOnly Property ServiceUrl As String
            Get
                Return "http://localhost:" & Port & "/MBCS_Referenz.asmx"
            End Get
        End Property

        ''' <summary>Names of the operations asked for so far.</summary>
        Public ReadOnly Property Requests As List(Of String)
            Get
                SyncLock _Requests
                    Return New List(Of String)(_Requests)
                End SyncLock
            End Get
        End Property

        ''' <summary>Port 0 picks a free port.</summary>
        Public Sub New(Optional port As Integer = 0)
            If port = 0 Then
                Dim l As New TcpListener(IPAddress.Loopback, 0)
                l.Start()
                port = CType(l.LocalEndpoint, IPEndPoint).Port
                l.Stop()
            End If
            Me.Port = port
            _Http = New HttpListener
            _Http.Prefixes.Add("http://localhost:" & port & "/")
        End Sub

        ''' <summary>Registers a user under its access token.</summary>
        Public Sub AddUser(accessToken As String, rights As UserRights)
            SyncLock _Users
                _Users(accessToken) = rights
            End SyncLock
        End Sub

        Public Sub Start()
            _Http.Start()
            _Running = True
            Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start()
        End Sub

        Private Sub Serve()
            While _Running
                Dim ctx As HttpListenerContext
                Try
                    ctx = _Http.GetContext()
                Catch
                    Exit While
                End Try
                Try
                    Answer(ctx)
                Catch
                    ctx.Response.StatusCode = 500
                    ctx.Response.Close()
                End Try
            End While
        End Sub

        Private Sub Answer(ctx As HttpListenerContext)
            Dim body As String
            Using r As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                body = r.ReadToEnd()
            End Using
            Dim doc As New XmlDocument
            doc.LoadXml(body)
            Dim nsm As New XmlNamespaceManager(doc.NameTable)
            nsm.AddNamespace("s", "http://schemas.xmlsoap.org/soap/envelope/")
            Dim op As XmlNode = doc.SelectSingleNode("/s:Envelope/s:Body/*", nsm)
            If op Is Nothing Then
                ctx.Response.StatusCode = 400
                ctx.Response.Close()
                Return
            End If
            SyncLock _Requests
                _Requests.Add(op.LocalName)
            End SyncLock
            Dim tokenNode As XmlNode = op.SelectSingleNode("*[local-name()='AccessToken']")
            Dim rights As UserRights = Nothing
            SyncLock _Users
                If tokenNode IsNot Nothing Then _Users.TryGetValue(tokenNode.InnerText, rights)
            End SyncLock
            Dim result As Boolean
            Select Case op.LocalName
                Case "IsUser" : result = rights IsNot Nothing
                Case "IsAdmin" : result = rights IsNot Nothing AndAlso rights.IsAdmin
                Case "IsAllowEditArten" : result = rights IsNot Nothing AndAlso (rights.IsAdmin Or rights.AllowEditArten)
                Case "IsAllowEditArtenExtended" : result = rights IsNot Nothing AndAlso (rights.IsAdmin Or rights.AllowEditArtenExtended)
                Case Else
                    ctx.Response.StatusCode = 404
                    ctx.Response.Close()
                    Return
            End Select
            Dim xml As String = "<?xml version=""1.0"" encoding=""utf-8""?>" &
                "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
                "<" & op.LocalName & "Response xmlns=""" & op.NamespaceURI & """><" & op.LocalName & "Result>" & If(result, "true", "false") &
                "</" & op.LocalName & "Result></" & op.LocalName & "Response></soap:Body></soap:Envelope>"
            Dim data As Byte() = Encoding.UTF8.GetBytes(xml)
            ctx.Response.ContentType = "text/xml; charset=utf-8"
            ctx.Response.ContentLength64 = data.Length
            ctx.Response.OutputStream.Write(data, 0, data.Length)
            ctx.Response.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _Running = False
            Try
                _Http.Stop()
                _Http.Close()
            Catch
            End Try
        End Sub
    End Class

End Namespace
