' Stand-in for Debian's mono-xsp4 (xsp4.exe), written from this repository's callers (002 MapService.ashx): serves one ASP.NET site on localhost through System.Web's own runtime.
Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Web
Imports System.Web.Hosting

Namespace Xsp4StandIn

    ''' <summary>xsp4 --root DIR --port N: the site's bin/ must hold xsp4.exe next to the handler's assemblies.</summary>
    Public Module Program
        Public Function Main(args As String()) As Integer
            Dim root As String = "."
            Dim port As Integer = 8080
            For i = 0 To args.Length - 2
                If args(i) = "--root" Then root = args(i + 1)
                If args(i) = "--port" Then port = CInt(args(i + 1))
            Next
            root = Path.GetFullPath(root)
            Dim site = CType(ApplicationHost.CreateApplicationHost(GetType(SiteGateway), "/", root), SiteGateway)
            Dim listener As New HttpListener
            ' Only localhost is bound, while xsp4 by default listens on every address; any option
            ' but --root and --port is ignored here.
            listener.Prefixes.Add("http://localhost:" & port & "/")
            listener.Start()
            Console.WriteLine("Listening on http://localhost:" & port & "/, root " & root)
            Do
                Try
                    Dim ctx = listener.GetContext()
                    Try
                        Dim headers As New Dictionary(Of String, String)
                        For Each k As String In ctx.Request.Headers.AllKeys
                            headers(k) = ctx.Request.Headers(k)
                        Next
                        Dim answer = site.Process(ctx.Request.Url.AbsolutePath.TrimStart("/"c), ctx.Request.Url.Query.TrimStart("?"c), port, headers)
                        ctx.Response.StatusCode = answer.Status
                        If answer.ContentType IsNot Nothing Then ctx.Response.ContentType = answer.ContentType
                        ctx.Response.OutputStream.Write(answer.Body, 0, answer.Body.Length)
                    Catch ex As ThreadAbortException
                        Thread.ResetAbort()
                    Catch ex As Exception
                        Console.Error.WriteLine(ex.ToString())
                        ctx.Response.StatusCode = 500
                    End Try
                    ctx.Response.Close()
                Catch ex As ThreadAbortException
                    ' A handler's Response.End aborts the thread that runs it (also this one, where the site runs the
                    ' request on it), wherever the abort lands: the host goes on with the next request.
                    Thread.ResetAbort()
                Catch ex As Exception
                    Console.Error.WriteLine(ex.ToString())
                End Try
            Loop
        End Function
    End Module

    <Serializable>
    Public Class SiteAnswer
        Public Status As Integer = 200
        Public ContentType As String
        Public Body As Byte() = New Byte() {}
    End Class

    ''' <summary>Lives in the site's application domain and hands each request to HttpRuntime.</summary>
    Public Class SiteGateway
        Inherits MarshalByRefObject

        Public Overrides Function InitializeLifetimeService() As Object
            Return Nothing
        End Function

        Public Function Process(page As String, query As String, port As Integer, headers As Dictionary(Of String, String)) As SiteAnswer
            ' Only the path, the query and the known request headers reach the site. The HTTP
            ' method and the request body are not passed on, and SimpleWorkerRequest reports GET,
            ' unlike xsp4, which hands the full request to ASP.NET.
            Dim wr As New WorkerRequest(page, query, port, headers)
            Try
                HttpRuntime.ProcessRequest(wr)
                wr.Done.WaitOne()
            Catch ex As ThreadAbortException
                ' Response.End reached this thread: the answer written so far is the answer.
                Thread.ResetAbort()
            End Try
            Return New SiteAnswer With {.Status = wr.Status, .ContentType = wr.ContentType, .Body = wr.Body.ToArray()}
        End Function
    End Class

    Friend Class WorkerRequest
        Inherits SimpleWorkerRequest

        Public ReadOnly Done As New ManualResetEvent(False)
        Public ReadOnly Body As New MemoryStream
        Public Status As Integer = 200
        Public ContentType As String
        Private ReadOnly _Port As Integer
        Private ReadOnly _Headers As Dictionary(Of String, String)

        Public Sub New(page As String, query As String, port As Integer, headers As Dictionary(Of String, String))
            MyBase.New(page, query, TextWriter.Null)
            _Port = port
            _Headers = headers
        End Sub

        Public Overrides Function GetLocalPort() As Integer
            Return _Port
        End Function

        Public Overrides Function GetServerName() As String
            Return "localhost"
        End Function

        Public Overrides Function GetKnownRequestHeader(index As Integer) As String
            Dim v As String = Nothing
            _Headers.TryGetValue(GetKnownRequestHeaderName(index), v)
            Return v
        End Function

        Public Overrides Sub SendStatus(statusCode As Integer, statusDescription As String)
            Status = statusCode
        End Sub

        ''' <summary>
        ''' Only Content-Type is kept, and every other response header is dropped, while xsp4 sends
        ''' all of them to the client.
        ''' </summary>
        Public Overrides Sub SendKnownResponseHeader(index As Integer, value As String)
            If index = HeaderContentType Then ContentType = value
        End Sub

        Public Overrides Sub SendResponseFromMemory(data As Byte(), length As Integer)
            Body.Write(data, 0, length)
        End Sub

        Public Overrides Sub EndOfRequest()
            Done.Set()
        End Sub
    End Class

End Namespace
