' Stand-in for the maker's online licence/activation service (AppActivate_V4.asmx), written from this repository's callers (014 AppActivate proxy, clsAppLic, clsDataBaseLicense): every request is refused.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Xml

Namespace LicenseServiceStandIn

    ''' <summary>
    ''' Answers the SOAP operations of AppActivate_V4.asmx on http://localhost:PORT/. Activation
    ''' (AppActivate, AppActivateEx) answers False; licence data (GetLicenseData) answers an empty string, a key import (ImportLicenseData)
    ''' a refusal message. No key and no licence is ever handed out.
    ''' </summary>
    Public Class LicenseServer
        Implements IDisposable

        Private ReadOnly _Http As HttpListener
        Private _Running As Boolean
        Private ReadOnly _Requests As New List(Of String)

        Public ReadOnly Property Port As Integer

        Public ReadOnly Property ServiceUrl As String
            Get
                Return "http://localhost:" & Port & "/AppActivate_V4.asmx"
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
            If ctx.Request.HttpMethod = "GET" Then
                ' a plain page, as an .asmx service shows one to a browser
                Dim page As Byte() = Encoding.UTF8.GetBytes("<html><body>AppActivate_V4 stand-in: every request is refused.</body></html>")
                ctx.Response.ContentType = "text/html; charset=utf-8"
                ctx.Response.OutputStream.Write(page, 0, page.Length)
                ctx.Response.Close()
                Return
            End If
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
            Dim result As String
            Select Case op.LocalName
                Case "AppActivate", "AppActivateEx"
                    result = "false"
                Case "GetLicenseData"
                    result = ""
                Case "ImportLicenseData"
                    ' clsDataBaseLicense reads an empty answer as accepted: the refusal is a message
                    result = "Der Lizenzschlüssel wurde nicht angenommen."
                Case Else
                    ctx.Response.StatusCode = 404
                    ctx.Response.Close()
                    Return
            End Select
            Dim xml As String = "<?xml version=""1.0"" encoding=""utf-8""?>" &
                "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
                "<" & op.LocalName & "Response xmlns=""" & op.NamespaceURI & """><" & op.LocalName & "Result>" & result &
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

    Public Module Program
        ''' <summary>LicenseServiceStandIn.exe [port] - serves until Enter, or for good when the input has ended (started in the background; default port 8089, the one in 014's settings).</summary>
        Public Sub Main(args As String())
            Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8089)
            Using srv As New LicenseServer(port)
                srv.Start()
                Console.WriteLine("Licence service stand-in (always refuses) on " & srv.ServiceUrl)
                If Console.In.ReadLine() Is Nothing Then Threading.Thread.Sleep(Threading.Timeout.Infinite)
            End Using
        End Sub
    End Module

End Namespace
