' Stand-in for the maker's update service (Updates_V4.asmx GetAppData + FTP download), written from this repository's callers (013 clsDownload / frmMain).
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Xml

Namespace UpdateServiceStandIn

    ''' <summary>
    ''' Serves updates from a folder: &lt;root&gt;\&lt;AppName&gt;\&lt;name&gt;_&lt;a.b.c.d&gt;.zip. GetAppData answers with the
    ''' highest version found there; the FTP side hands out the files (SIZE, REST, RETR).
    ''' </summary>
    Public Class UpdateServer
        Implements IDisposable

        Private Const cNamespace As String = "https://service.melrevik.de/Updates_V4.asmx"
        Private ReadOnly _Root As String
        Private ReadOnly _Http As HttpListener
        Private ReadOnly _Ftp As TcpListener
        Private _Running As Boolean

        Public ReadOnly Property HttpPort As Integer
        Public ReadOnly Property FtpPort As Integer
        Public Property UserName As String = "update"
        Public Property Password As String = "update"

        Public ReadOnly Property ServiceUrl As String
            Get
                Return "http://localhost:" & HttpPort & "/Updates_V4.asmx"
            End Get
        End Property

        ''' <summary>Port 0 picks free ports.</summary>
        Public Sub New(root As String, Optional httpPort As Integer = 0, Optional ftpPort As Integer = 0)
            _Root = Path.GetFullPath(root)
            If httpPort = 0 Then httpPort = FreePort()
            Me.HttpPort = httpPort
            _Http = New HttpListener
            _Http.Prefixes.Add("http://localhost:" & httpPort & "/")
            _Ftp = New TcpListener(IPAddress.Loopback, ftpPort)
        End Sub

        Private Shared Function FreePort() As Integer
            Dim l As New TcpListener(IPAddress.Loopback, 0)
            l.Start()
            Dim p As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
            l.Stop()
            Return p
        End Function

        Public Sub Start()
            _Running = True
            _Http.Start()
            _Ftp.Start()
            _FtpPort = CType(_Ftp.LocalEndpoint, IPEndPoint).Port
            Dim t1 As New Thread(AddressOf HttpLoop) With {.IsBackground = True}
            t1.Start()
            Dim t2 As New Thread(AddressOf FtpLoop) With {.IsBackground = True}
            t2.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _Running = False
            Try
                _Http.Close()
            Catch
            End Try
            Try
                _Ftp.Stop()
            Catch
            End Try
        End Sub

#Region "Update data"
        ''' <summary>The table GetAppData returns: one row for the newest update of the application, none if there is none.</summary>
        Public Function GetAppData(appName As String) As DataSet
            Dim ds As New DataSet("NewDataSet")
            Dim t As DataTable = ds.Tables.Add("Table")
            For Each c As String In {"Host", "UserName", "Password", "Path", "FileName", "Version", "ExecutableFile"}
                t.Columns.Add(c, GetType(String))
            Next
            t.Columns.Add("MessageIfReady", GetType(Boolean))

            ' Application names are matched without regard to case (the registry keeps key names in any case).
            Dim dir As String = Nothing
            If appName <> "" Then
                For Each d As String In Directory.GetDirectories(_Root)
                    If String.Equals(Path.GetFileName(d), appName, StringComparison.OrdinalIgnoreCase) Then dir = d
                Next
            End If
            If dir Is Nothing Then Return ds

            Dim bestFile As String = Nothing
            Dim bestVersion As Version = Nothing
            For Each f As String In Directory.GetFiles(dir, "*.zip")
                Dim v As Version = VersionOf(f)
                If v IsNot Nothing AndAlso (bestVersion Is Nothing OrElse v > bestVersion) Then
                    bestVersion = v
                    bestFile = f
                End If
            Next
            If bestFile Is Nothing Then Return ds

            t.Rows.Add("ftp://localhost:" & FtpPort, UserName, Password, "/" & Path.GetFileName(dir) & "/", Path.GetFileName(bestFile),
                       bestVersion.ToString, ExecutableIn(bestFile), File.Exists(Path.Combine(dir, "MessageIfReady")))
            Return ds
        End Function

        ''' <summary>"Name_1.2.3.4.zip" gives 1.2.3.4.</summary>
        Private Shared Function VersionOf(file As String) As Version
            Dim name As String = Path.GetFileNameWithoutExtension(file)
            Dim i As Integer = name.LastIndexOf("_"c)
            Dim v As Version = Nothing
            If i >= 0 AndAlso Version.TryParse(name.Substring(i + 1), v) Then Return v
            Return Nothing
        End Function

        ''' <summary>The first setup program (.exe, .msi) in the archive.</summary>
        Private Shared Function ExecutableIn(file As String) As String
            Try
                Using z As ZipArchive = ZipFile.OpenRead(file)
                    For Each e As ZipArchiveEntry In z.Entries
                        Dim ext As String = Path.GetExtension(e.Name).ToLowerInvariant
                        If ext = ".exe" OrElse ext = ".msi" Then Return e.FullName
                    Next
                End Using
            Catch
            End Try
            Return ""
        End Function
#End Region

#Region "SOAP"
        Private Sub HttpLoop()
            While _Running
                Dim ctx As HttpListenerContext
                Try
                    ctx = _Http.GetContext()
                Catch
                    Exit While
                End Try
                Try
                    HandleHttp(ctx)
                Catch ex As Exception
                    Try
                        ctx.Response.StatusCode = 500
                        ctx.Response.Close()
                    Catch
                    End Try
                End Try
            End While
        End Sub

        Private Sub HandleHttp(ctx As HttpListenerContext)
            Dim resp As HttpListenerResponse = ctx.Response
            ' Any GET, to any path, gets this one plain-text line here, while an ASP.NET .asmx
            ' service answers a GET on its address with an HTML page describing its operations.
            If ctx.Request.HttpMethod <> "POST" Then
                ' A plain GET is the connectivity check.
                Write(resp, 200, "text/plain", "UpdateService stand-in")
                Return
            End If
            Dim doc As New XmlDocument
            Using r As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                doc.LoadXml(r.ReadToEnd)
            End Using
            Dim ns As New XmlNamespaceManager(doc.NameTable)
            ns.AddNamespace("u", cNamespace)
            Dim nApp As XmlNode = doc.SelectSingleNode("//u:GetAppData/u:AppName", ns)
            If doc.SelectSingleNode("//u:GetAppData", ns) Is Nothing Then
                Write(resp, 500, "text/xml; charset=utf-8", Fault("Unknown operation"))
                Return
            End If
            Dim ds As DataSet = GetAppData(If(nApp Is Nothing, "", nApp.InnerText))

            Dim sb As New StringBuilder
            Using w As XmlWriter = XmlWriter.Create(sb, New XmlWriterSettings With {.OmitXmlDeclaration = False})
                w.WriteStartElement("soap", "Envelope", "http://schemas.xmlsoap.org/soap/envelope/")
                w.WriteStartElement("soap", "Body", "http://schemas.xmlsoap.org/soap/envelope/")
                w.WriteStartElement("GetAppDataResponse", cNamespace)
                w.WriteStartElement("GetAppDataResult", cNamespace)
                ' A DataSet travels as its schema followed by its diffgram.
                ds.WriteXmlSchema(w)
                ds.WriteXml(w, XmlWriteMode.DiffGram)
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndElement()
            End Using
            Write(resp, 200, "text/xml; charset=utf-8", sb.ToString.Replace("encoding=""utf-16""", "encoding=""utf-8"""))
        End Sub

        Private Shared Function Fault(msg As String) As String
            Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><soap:Fault><faultcode>soap:Client</faultcode><faultstring>" &
                   Global.System.Security.SecurityElement.Escape(msg) & "</faultstring></soap:Fault></soap:Body></soap:Envelope>"
        End Function

        Private Shared Sub Write(resp As HttpListenerResponse, status As Integer, contentType As String, body As String)
            Dim b As Byte() = Encoding.UTF8.GetBytes(body)
            resp.StatusCode = status
            resp.ContentType = contentType
            resp.ContentLength64 = b.Length
            resp.OutputStream.Write(b, 0, b.Length)
            resp.Close()
        End Sub
#End Region

#Region "FTP"
        Private Sub FtpLoop()
            While _Running
                Dim c As TcpClient
                Try
                    c = _Ftp.AcceptTcpClient()
                Catch
                    Exit While
                End Try
                Dim t As New Thread(Sub() FtpSession(c)) With {.IsBackground = True}
                t.Start()
            End While
        End Sub

        Private Sub FtpSession(client As TcpClient)
            Using client
                Dim s As NetworkStream = client.GetStream()
                Dim r As New StreamReader(s, Encoding.ASCII)
                Dim w As New StreamWriter(s, Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf}
                Dim user As String = ""
                Dim loggedIn As Boolean = False
                Dim offset As Long = 0
                Dim activeEP As IPEndPoint = Nothing
                Dim passive As TcpListener = Nothing
                w.WriteLine("220 UpdateService stand-in")
                Try
                    Do
                        Dim line As String = r.ReadLine()
                        If line Is Nothing Then Exit Do
                        Dim sp As Integer = line.IndexOf(" "c)
                        Dim cmd As String = If(sp < 0, line, line.Substring(0, sp)).ToUpperInvariant
                        Dim arg As String = If(sp < 0, "", line.Substring(sp + 1))
                        Select Case cmd
                            Case "USER"
                                user = arg
                                w.WriteLine("331 Password required")
                            Case "PASS"
                                loggedIn = (user = UserName AndAlso arg = Password)
                                w.WriteLine(If(loggedIn, "230 Logged in", "530 Login incorrect"))
                            Case "QUIT"
                                w.WriteLine("221 Bye")
                                Exit Do
                            Case "NOOP", "OPTS"
                                w.WriteLine("200 OK")
                            Case "SYST"
                                w.WriteLine("215 UNIX Type: L8")
                            Case Else
                                If Not loggedIn Then
                                    w.WriteLine("530 Not logged in")
                                    Continue Do
                                End If
                                Select Case cmd
                                    Case "PWD"
                                        w.WriteLine("257 ""/""")
                                    ' CWD changes nothing and PWD always reports /, unlike a
                                    ' standard FTP server, which keeps a working directory per
                                    ' session; SIZE and RETR therefore always resolve their
                                    ' argument from the root through MapPath, so a bare file name
                                    ' sent after CWD /App is looked up in the root, not in App.
                                    Case "CWD"
                                        w.WriteLine("250 OK")
                                    ' Any TYPE is accepted and RETR always sends the file's bytes
                                    ' unchanged, whereas in ASCII type a standard FTP server
                                    ' converts line endings to CRLF.
                                    Case "TYPE"
                                        w.WriteLine("200 Type set")
                                    Case "REST"
                                        offset = CLng(arg)
                                        w.WriteLine("350 Restarting at " & offset)
                                    Case "PORT"
                                        Dim p() As String = arg.Split(","c)
                                        activeEP = New IPEndPoint(IPAddress.Parse(String.Join(".", p, 0, 4)), CInt(p(4)) * 256 + CInt(p(5)))
                                        w.WriteLine("200 PORT OK")
                                    Case "EPRT"
                                        Dim p() As String = arg.Split(arg(0))
                                        activeEP = New IPEndPoint(IPAddress.Parse(p(2)), CInt(p(3)))
                                        w.WriteLine("200 EPRT OK")
                                    Case "PASV", "EPSV"
                                        passive = New TcpListener(IPAddress.Loopback, 0)
                                        passive.Start()
                                        Dim port As Integer = CType(passive.LocalEndpoint, IPEndPoint).Port
                                        If cmd = "PASV" Then
                                            w.WriteLine("227 Entering Passive Mode (127,0,0,1," & (port \ 256) & "," & (port Mod 256) & ")")
                                        Else
                                            w.WriteLine("229 Entering Extended Passive Mode (|||" & port & "|)")
                                        End If
                                    Case "SIZE"
                                        Dim f As String = MapPath(arg)
                                        If f IsNot Nothing AndAlso File.Exists(f) Then
                                            w.WriteLine("213 " & New FileInfo(f).Length)
                                        Else
                                            w.WriteLine("550 File not found")
                                        End If
                                    Case "RETR"
                                        Dim f As String = MapPath(arg)
                                        If f Is Nothing OrElse Not File.Exists(f) Then
                                            w.WriteLine("550 File not found")
                                        Else
                                            w.WriteLine("150 Opening data connection")
                                            Dim data As TcpClient
                                            If passive IsNot Nothing Then
                                                data = passive.AcceptTcpClient()
                                                passive.Stop()
                                                passive = Nothing
                                            Else
                                                data = New TcpClient()
                                                data.Connect(activeEP)
                                            End If
                                            Using fs As New FileStream(f, FileMode.Open, FileAccess.Read, FileShare.Read)
                                                fs.Seek(Math.Min(offset, fs.Length), SeekOrigin.Begin)
                                                fs.CopyTo(data.GetStream())
                                            End Using
                                            data.Close()
                                            offset = 0
                                            w.WriteLine("226 Transfer complete")
                                        End If
                                    Case Else
                                        w.WriteLine("502 Command not implemented")
                                End Select
                        End Select
                    Loop
                Catch
                Finally
                    If passive IsNot Nothing Then passive.Stop()
                End Try
            End Using
        End Sub

        ''' <summary>An FTP path below the root, or Nothing when it would leave the root.</summary>
        Private Function MapPath(ftpPath As String) As String
            Dim rel As String = ftpPath.Replace("\"c, "/"c).TrimStart("/"c)
            Dim full As String = Path.GetFullPath(Path.Combine(_Root, rel))
            If Not full.StartsWith(_Root, StringComparison.Ordinal) Then Return Nothing
            Return full
        End Function
#End Region
    End Class

    Module Program
        ''' <summary>UpdateServiceStandIn.exe ROOT [HTTPPORT] [FTPPORT]: serves until Enter or end of input.</summary>
        Sub Main(args As String())
            Dim root As String = If(args.Length > 0, args(0), "updates")
            Dim httpPort As Integer = If(args.Length > 1, CInt(args(1)), 8089)
            Dim ftpPort As Integer = If(args.Length > 2, CInt(args(2)), 2121)
            Using srv As New UpdateServer(root, httpPort, ftpPort)
                srv.Start()
                Console.WriteLine("Update service stand-in: " & srv.ServiceUrl & " , ftp://localhost:" & srv.FtpPort & " , root " & root)
                If Console.In.ReadLine() Is Nothing Then Thread.Sleep(Timeout.Infinite)
            End Using
        End Sub
    End Module
End Namespace
