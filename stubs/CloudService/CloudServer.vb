' Stand-in for the maker's cloud service (MBCS_Cloud.asmx) and the sign-in server it relies on, written from this
' repository's callers (002 clsCloudService, clsAuthService): accounts and clouds given at start, tokens, computers.
' The data operations (upload, download, delete) are not served: they answer with a SOAP fault. GetClouds lists the
' signed-in account's clouds.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Web
Imports System.Xml

Namespace CloudServiceStandIn

    ''' <summary>
    ''' Serves http://localhost:PORT/auth/realms/multibasecs/protocol/openid-connect/ (token, userinfo, logout) and the
    ''' SOAP operations of MBCS_Cloud.asmx that check sign-in, version, rights and computers.
    ''' </summary>
    Public Class CloudServer
        Implements IDisposable

        Private Class Account
            Public User As String, Password As String, ID_User As Integer
            Public Clouds As New List(Of Integer)
        End Class

        Private ReadOnly _Http As New HttpListener
        Private _Running As Boolean
        Private ReadOnly _Accounts As New List(Of Account)
        Private ReadOnly _CloudNames As New Dictionary(Of Integer, String)
        Private ReadOnly _Computers As New Dictionary(Of Integer, HashSet(Of String))
        Private ReadOnly _Tokens As New Dictionary(Of String, Account)
        Private ReadOnly _RefreshTokens As New Dictionary(Of String, Account)

        Public ReadOnly Property Port As Integer
        ''' <summary>Computers one cloud accepts.</summary>
        Public Property MaxComputers As Integer = 5
        ''' <summary>Oldest program version the cloud accepts.</summary>
        Public Property MinVersion As New Version(0, 0, 0, 0)

        ''' <summary>Port 0 picks a free port.</summary>
        Public Sub New(Optional port As Integer = 0)
            If port = 0 Then
                Dim l As New TcpListener(IPAddress.Loopback, 0)
                l.Start()
                port = CType(l.LocalEndpoint, IPEndPoint).Port
                l.Stop()
            End If
            Me.Port = port
            _Http.Prefixes.Add("http://localhost:" & port & "/")
        End Sub

        ''' <summary>Adds an account that belongs to a cloud (created on first mention).</summary>
        Public Sub AddAccount(User As String, Password As String, ID_Cloud As Integer, CloudName As String)
            Dim a = _Accounts.Find(Function(x) x.User = User)
            If a Is Nothing Then
                a = New Account With {.User = User, .Password = Password, .ID_User = _Accounts.Count + 1}
                _Accounts.Add(a)
            End If
            a.Clouds.Add(ID_Cloud)
            _CloudNames(ID_Cloud) = CloudName
            If Not _Computers.ContainsKey(ID_Cloud) Then _Computers(ID_Cloud) = New HashSet(Of String)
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
                    SyncLock _Accounts
                        Answer(ctx)
                    End SyncLock
                Catch
                    ctx.Response.StatusCode = 500
                    ctx.Response.Close()
                End Try
            End While
        End Sub

        Private Shared Sub Send(ctx As HttpListenerContext, Status As Integer, ContentType As String, Text As String)
            Dim data = Encoding.UTF8.GetBytes(Text)
            ctx.Response.StatusCode = Status
            ctx.Response.ContentType = ContentType
            ctx.Response.ContentLength64 = data.Length
            ctx.Response.OutputStream.Write(data, 0, data.Length)
            ctx.Response.Close()
        End Sub

        Private Sub Answer(ctx As HttpListenerContext)
            Dim body As String
            Using r As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                body = r.ReadToEnd()
            End Using
            Dim path = ctx.Request.Url.AbsolutePath
            If path.StartsWith("/auth/") Then
                AnswerAuth(ctx, path.Substring(path.LastIndexOf("/"c) + 1), HttpUtility.ParseQueryString(body))
            ElseIf ctx.Request.HttpMethod = "GET" Then ' an .asmx answers a GET with its service page (the program's connection check asks for it)
                Send(ctx, 200, "text/html; charset=utf-8", "<html><body>MBCS_Cloud</body></html>")
            Else
                AnswerSoap(ctx, body)
            End If
        End Sub

        Private Function NewTokens(a As Account) As String
            Dim access = Guid.NewGuid.ToString("N"), refresh = Guid.NewGuid.ToString("N")
            _Tokens(access) = a
            _RefreshTokens(refresh) = a
            ' The expires_in and refresh_expires_in values are only announced. Tokens stay in the
            ' dictionaries and are accepted at any age until the process ends, and logout drops
            ' only the refresh token. An OAuth server that keeps to these lifetimes refuses a
            ' token once its lifetime has passed.
            Return "{""access_token"":""" & access & """,""expires_in"":300,""refresh_token"":""" & refresh & """,""refresh_expires_in"":1800,""token_type"":""Bearer""}"
        End Function

        Private Sub AnswerAuth(ctx As HttpListenerContext, Endpoint As String, Form As Specialized.NameValueCollection)
            Select Case Endpoint
                Case "token"
                    Dim a As Account = Nothing
                    If Form("grant_type") = "password" Then
                        a = _Accounts.Find(Function(x) x.User = Form("username") AndAlso x.Password = Form("password"))
                    ElseIf Form("grant_type") = "refresh_token" AndAlso _RefreshTokens.ContainsKey(If(Form("refresh_token"), "")) Then
                        a = _RefreshTokens(Form("refresh_token"))
                        _RefreshTokens.Remove(Form("refresh_token"))
                    End If
                    If a Is Nothing Then
                        Send(ctx, 401, "application/json", "{""error"":""invalid_grant"",""error_description"":""Invalid user credentials""}")
                    Else
                        Send(ctx, 200, "application/json", NewTokens(a))
                    End If
                Case "userinfo"
                    Dim a = TokenAccount(If(ctx.Request.Headers("Authorization"), "").Replace("Bearer ", ""))
                    If a Is Nothing Then
                        Send(ctx, 401, "application/json", "{""error"":""invalid_token""}")
                    Else
                        Send(ctx, 200, "application/json", "{""idUser"":" & a.ID_User & ",""cloudIds"":[" & String.Join(",", a.Clouds) & "]}")
                    End If
                Case "logout"
                    _RefreshTokens.Remove(If(Form("refresh_token"), ""))
                    Send(ctx, 204, "text/plain", "")
                Case Else
                    Send(ctx, 404, "text/plain", "")
            End Select
        End Sub

        Private Function TokenAccount(Token As String) As Account
            Return If(_Tokens.ContainsKey(Token), _Tokens(Token), Nothing)
        End Function

        ''' <summary>The account of the token when it belongs to the cloud, else Nothing.</summary>
        Private Function Member(Token As String, ID_Cloud As String) As Account
            Dim a = TokenAccount(Token)
            If a Is Nothing OrElse Not a.Clouds.Contains(CInt(Val(ID_Cloud))) Then Return Nothing
            Return a
        End Function

        Private Sub AnswerSoap(ctx As HttpListenerContext, body As String)
            Dim doc As New XmlDocument
            doc.LoadXml(body)
            Dim nsm As New XmlNamespaceManager(doc.NameTable)
            nsm.AddNamespace("s", "http://schemas.xmlsoap.org/soap/envelope/")
            Dim op As XmlNode = doc.SelectSingleNode("/s:Envelope/s:Body/*", nsm)
            Dim Arg = Function(name As String) If(op.SelectSingleNode("*[local-name()='" & name & "']")?.InnerText, "")
            Dim Token = Arg("AccessToken"), ID_Cloud = Arg("ID_Cloud")
            Dim result As String
            Select Case op.LocalName
                Case "CheckLoginData"
                    result = If(Member(Token, ID_Cloud) Is Nothing, "-4", "1")
                Case "InsertComputerToCloud"
                    If Member(Token, ID_Cloud) Is Nothing Then
                        result = "-4"
                    Else
                        Dim Computers = _Computers(CInt(Val(ID_Cloud)))
                        Dim Computer = Arg("GUID_Software") & "|" & Arg("ComputerName")
                        If Computers.Contains(Computer) OrElse Computers.Count < MaxComputers Then
                            Computers.Add(Computer)
                            result = "1"
                        Else
                            result = "-12"
                        End If
                    End If
                Case "IsVersionValid"
                    result = If(New Version(CInt(Arg("Version_Major")), CInt(Arg("Version_Minor")), CInt(Arg("Version_Build")), Math.Max(0, CInt(Arg("Version_Revision")))) >= MinVersion, "true", "false")
                Case "GetCloudName"
                    result = If(Member(Token, ID_Cloud) Is Nothing, "", SecurityElement(_CloudNames(CInt(Val(ID_Cloud)))))
                Case "CanUploadData", "CanDownloadData", "CanSyncUser"
                    result = If(Member(Token, ID_Cloud) Is Nothing, "false", "true")
                Case "GetClouds"
                    ' the clouds of the signed-in account (ID_Cloud, Bezeichnung), as the DataSet the service returns
                    Dim a = TokenAccount(Token)
                    If a Is Nothing Then
                        Send(ctx, 401, "text/plain", "")
                        Return
                    End If
                    Using ds As New DataSet("NewDataSet")
                        Dim t = ds.Tables.Add("Table")
                        t.Columns.Add("ID_Cloud", GetType(Integer))
                        t.Columns.Add("Bezeichnung", GetType(String))
                        For Each id In a.Clouds.Distinct()
                            t.Rows.Add(id, _CloudNames(id))
                        Next
                        ds.AcceptChanges()
                        Dim Schema As New StringWriter, Data As New StringWriter
                        ds.WriteXmlSchema(Schema)
                        ds.WriteXml(Data, XmlWriteMode.DiffGram)
                        result = Text.RegularExpressions.Regex.Replace(Schema.ToString(), "^\s*<\?xml[^>]*\?>", "") & Data.ToString().Replace("<NewDataSet>", "<NewDataSet xmlns="""">") ' out of the answer's namespace, as the schema has it
                    End Using
                Case "CloudLimitReached"
                    result = "false" ' nothing is stored here, so no storage limit is reached
                Case Else
                    Send(ctx, 500, "text/xml; charset=utf-8", "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><soap:Fault><faultcode>soap:Server</faultcode><faultstring>" &
                         op.LocalName & " is not served by the cloud stand-in.</faultstring></soap:Fault></soap:Body></soap:Envelope>")
                    Return
            End Select
            Send(ctx, 200, "text/xml; charset=utf-8", "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
                 "<" & op.LocalName & "Response xmlns=""" & op.NamespaceURI & """><" & op.LocalName & "Result>" & result &
                 "</" & op.LocalName & "Result></" & op.LocalName & "Response></soap:Body></soap:Envelope>")
        End Sub

        Private Shared Function SecurityElement(Text As String) As String
            Return Global.System.Security.SecurityElement.Escape(Text)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _Running = False
            Try
                _Http.Stop()
                _Http.Close()
            Catch
            End Try
        End Sub
    End Class

    Public Module Program
        ''' <summary>CloudServiceStandIn.exe [port [user:password:cloud-id:cloud-name ...]] - serves until Enter, or for good when the input has ended (started in the background)
        ''' (default port 8091, the one in 002's settings).</summary>
        Public Sub Main(args As String())
            Using srv As New CloudServer(If(args.Length > 0, CInt(args(0)), 8091))
                For Each a In args.Skip(1)
                    Dim p = a.Split(":"c)
                    srv.AddAccount(p(0), p(1), CInt(p(2)), p(3))
                Next
                srv.Start()
                Console.WriteLine("Cloud service stand-in on http://localhost:" & srv.Port & "/MBCS_Cloud.asmx")
                If Console.In.ReadLine() Is Nothing Then Threading.Thread.Sleep(Threading.Timeout.Infinite)
            End Using
        End Sub
    End Module

End Namespace
