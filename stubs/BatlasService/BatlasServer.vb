' Stand-in for the Batlas bat atlas interface, written from this repository's callers (002 clsREST_Batlas, used by
' 005 clsExport_REST_Batlas): a server on localhost that knows its accounts, hands out bearer tokens ("token",
' "token/refresh"), keeps the sites and counts of bulk uploads ("v0/bulk/") in memory, one per uid, and deletes counts by
' uid ("v0/bulk/delete/"). A dry run checks but keeps nothing. A count without species, date or known site is answered
' with status 400 and its error under "counts", as clsREST_Batlas reads it.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Web.Script.Serialization

Namespace BatlasServiceStandIn

    Public Class BatlasServer
        Implements IDisposable

        Private ReadOnly _Http As New HttpListener
        Private _Running As Boolean
        Private ReadOnly _Json As New JavaScriptSerializer With {.MaxJsonLength = Integer.MaxValue}
        Private ReadOnly _Accounts As Dictionary(Of String, String)
        Private ReadOnly _Tokens As New HashSet(Of String)
        ''' <summary>The stored sites and counts by uid, as posted.</summary>
        Public ReadOnly Property Sites As New Dictionary(Of String, Dictionary(Of String, Object))(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly Property Counts As New Dictionary(Of String, Dictionary(Of String, Object))(StringComparer.OrdinalIgnoreCase)

        ''' <param name="accounts">user name -> password.</param>
        Public Sub New(port As Integer, accounts As Dictionary(Of String, String))
            _Accounts = accounts
            _Http.Prefixes.Add("http://localhost:" & port & "/batlas/api/")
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
                Dim status As Integer = 200, answer As String
                Try
                    Dim body As String
                    Using r As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                        body = r.ReadToEnd()
                    End Using
                    Dim path As String = String.Join("/", ctx.Request.Url.AbsolutePath.Split("/"c).Where(Function(s) s <> "").Skip(2))
                    Dim d As Dictionary(Of String, Object) = _Json.Deserialize(Of Dictionary(Of String, Object))(body)
                    SyncLock Me
                        answer = Handle(path, d, ctx.Request.Headers("Authorization"), status)
                    End SyncLock
                Catch ex As Exception
                    status = 400
                    answer = _Json.Serialize(New Dictionary(Of String, Object) From {{"detail", ex.Message}})
                End Try
                Try
                    Dim data As Byte() = Encoding.UTF8.GetBytes(answer)
                    ctx.Response.StatusCode = status
                    ctx.Response.ContentType = "application/json; charset=utf-8"
                    ctx.Response.ContentLength64 = data.Length
                    ctx.Response.OutputStream.Write(data, 0, data.Length)
                    ctx.Response.Close()
                Catch
                End Try
            End While
        End Sub

        Private Function Handle(path As String, d As Dictionary(Of String, Object), auth As String, ByRef status As Integer) As String
            Select Case path
                Case "token"
                    Dim pw As String = Nothing
                    If Not _Accounts.TryGetValue(CStr(d("username")), pw) OrElse pw <> CStr(d("password")) Then Return Fail(status, 401, "No active account found with the given credentials")
                    Return _Json.Serialize(New Dictionary(Of String, Object) From {{"access", NewToken()}, {"refresh", NewToken()}})
                Case "token/refresh"
                    If Not _Tokens.Contains(CStr(d("refresh"))) Then Return Fail(status, 401, "Token is invalid or expired")
                    Return _Json.Serialize(New Dictionary(Of String, Object) From {{"access", NewToken()}})
            End Select
            If auth Is Nothing OrElse Not auth.StartsWith("Bearer ") OrElse Not _Tokens.Contains(auth.Substring(7)) Then Return Fail(status, 401, "Authentication credentials were not provided.")
            Dim dry As Boolean = d.ContainsKey("dry") AndAlso CBool(d("dry"))
            Select Case path
                Case "v0/bulk"
                    Return Bulk(d, dry, status)
                Case "v0/bulk/delete"
                    Dim n As Integer = 0
                    For Each uid In DirectCast(d("uids"), ArrayList)
                        If Counts.ContainsKey(CStr(uid)) Then n += 1 : If Not dry Then Counts.Remove(CStr(uid))
                    Next
                    Return _Json.Serialize(New Dictionary(Of String, Object) From {{"deleted", n}})
            End Select
            Return Fail(status, 404, "Not found.")
        End Function

        ''' <summary>Stores the sites, then each count whose species, date and site are given; the others come back as errors.</summary>
        Private Function Bulk(d As Dictionary(Of String, Object), dry As Boolean, ByRef status As Integer) As String
            Dim newSites As New Dictionary(Of String, Dictionary(Of String, Object))(StringComparer.OrdinalIgnoreCase)
            If d.ContainsKey("sites") Then
                For Each s As Dictionary(Of String, Object) In DirectCast(d("sites"), ArrayList)
                    newSites(CStr(s("uid"))) = s
                Next
            End If
            Dim results As New ArrayList
            Dim failed As Boolean = False
            Dim good As New List(Of Dictionary(Of String, Object))
            For Each c As Dictionary(Of String, Object) In If(d.ContainsKey("counts"), DirectCast(d("counts"), ArrayList), New ArrayList)
                Dim site As String = If(c.ContainsKey("site_uid"), CStr(c("site_uid")), "")
                Dim err As String = ""
                If Not c.ContainsKey("species") OrElse CStr(c("species")) = "" Then err = "species: This field is required."
                If Not c.ContainsKey("date") OrElse CStr(c("date")) = "" Then err = "date: This field is required."
                If Not newSites.ContainsKey(site) AndAlso Not Sites.ContainsKey(site) Then err = "site_uid: Unknown site."
                If err <> "" Then
                    failed = True
                    results.Add(New Dictionary(Of String, Object) From {{"errors", err}, {"additional_info", New Dictionary(Of String, Object) From {{"uid", c("uid")}}}})
                Else
                    good.Add(c)
                    results.Add(New Dictionary(Of String, Object) From {{"additional_info", New Dictionary(Of String, Object) From {{"uid", c("uid")}}}})
                End If
            Next
            If Not dry Then
                For Each s In newSites : Sites(s.Key) = s.Value : Next
                For Each c In good : Counts(CStr(c("uid"))) = c : Next
            End If
            If failed Then status = 400 Else status = 201
            Return _Json.Serialize(New Dictionary(Of String, Object) From {{"counts", results}})
        End Function

        Private Function NewToken() As String
            Dim t As String = Guid.NewGuid.ToString("N")
            _Tokens.Add(t)
            Return t
        End Function

        Private Function Fail(ByRef status As Integer, code As Integer, message As String) As String
            status = code
            Return _Json.Serialize(New Dictionary(Of String, Object) From {{"detail", message}})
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
        ''' <summary>BatlasServiceStandIn.exe port user password - serves until Enter is pressed (default port 8097, the one
        ''' in 002's BatlasURL setting).</summary>
        Public Sub Main(args As String())
            Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8097)
            Dim accounts As New Dictionary(Of String, String)
            If args.Length > 2 Then accounts(args(1)) = args(2)
            Using srv As New BatlasServer(port, accounts)
                srv.Start()
                Console.WriteLine("Batlas stand-in on http://localhost:" & port & "/batlas/api/ - Enter ends it.")
                Console.ReadLine()
            End Using
        End Sub
    End Module

End Namespace
