' Stand-in for the ornitho.de observation interface, written from this repository's callers (002 clsREST_Ornitho, used by
' 005 clsExport_REST_Ornitho / clsImport_REST_Ornitho and the Ornitho wizards): a server on localhost that knows its
' accounts (e-mail + password -> observer) and species, keeps the sightings posted to it in memory (one per GUID, owned
' by the posting observer) and lists them again by observation date or GUID.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Web.Script.Serialization

Namespace OrnithoServiceStandIn

    ''' <summary>
    ''' Serves a local HTTP imitation of an observation portal's API. A background thread takes one
    ''' request at a time from an HttpListener on localhost, splits the path after the api prefix
    ''' and, under a lock on the server, checks the e-mail and password from the query string or
    ''' JSON body against the configured accounts. A login call returns the observer. A POST to
    ''' observations stores a sighting keyed by its trimmed, lower-cased GUID and fills in observer
    ''' and species names, while a GET lists the caller's own sightings by GUID or by a date range
    ''' compared as strings. Everything stays in memory and is lost on Dispose, and errors come back
    ''' as JSON with a status code.
    ''' </summary>
    Public Class OrnithoServer
        Implements IDisposable

        ''' <summary>An account of the portal: its password and the observer it stands for.</summary>
        Public Class Account
            Public Password As String
            Public ID As Integer
            Public Name As String
            Public Code As String
        End Class

        Private ReadOnly _Http As New HttpListener
        Private _Running As Boolean
        Private ReadOnly _Json As New JavaScriptSerializer With {.MaxJsonLength = Integer.MaxValue}
        Private ReadOnly _Accounts As Dictionary(Of String, Account)
        Private ReadOnly _Species As Dictionary(Of Integer, String())
        Private _NextID As Integer = 1
        ''' <summary>The sightings as posted (groups observer, species, place, form, protocol; details, medias), completed by the portal.</summary>
        Public ReadOnly Property Sightings As New List(Of Dictionary(Of String, Object))

        ''' <param name="accounts">e-mail -> account.</param>
        ''' <param name="species">species id -> {latin name, German name}.</param>
        Public Sub New(port As Integer, accounts As Dictionary(Of String, Account), species As Dictionary(Of Integer, String()))
            _Accounts = New Dictionary(Of String, Account)(accounts, StringComparer.OrdinalIgnoreCase)
            _Species = species
            _Http.Prefixes.Add("http://localhost:" & port & "/ornitho/api/")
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
                    ' the path after ornitho/api
                    Dim p As String() = ctx.Request.Url.AbsolutePath.Split("/"c).Where(Function(s) s <> "").Skip(2).Select(AddressOf Uri.UnescapeDataString).ToArray()
                    SyncLock Me
                        answer = Handle(ctx.Request.HttpMethod, p, ctx.Request.QueryString, body, status)
                    End SyncLock
                Catch ex As Exception
                    status = 400
                    answer = ToJson("message", ex.Message, "status", 400)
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

        Private Function Handle(method As String, p As String(), q As NameValueCollection, body As String, ByRef status As Integer) As String
            Dim d As Dictionary(Of String, Object) = If(method = "POST", _Json.Deserialize(Of Dictionary(Of String, Object))(body), Nothing)
            Dim user As Account = If(d Is Nothing, Logged(q("user_email"), q("user_pw")), Logged(d("user_email"), d("user_pw")))
            If user Is Nothing Then Return Fail(status, 401, "Anmeldung fehlgeschlagen")
            Select Case If(p.Length > 0, p(0), "")
                Case "login"
                    Return ToJson("observer_id", user.ID, "name", user.Name)
                Case "observations"
                    If method = "POST" Then Return Save(user, d("sighting"), status)
                    Dim own = Sightings.Where(Function(s) CInt(s("observer")("id")) = user.ID)
                    If p.Length > 1 Then
                        own = own.Where(Function(s) Key(s("observer")("guid")) = Key(p(1)))
                    Else
                        Dim From As String = If(q("date_from"), ""), Till As String = If(q("date_to"), "9999")
                        own = own.Where(Function(s) String.CompareOrdinal(CStr(s("observer")("datum")), From) >= 0 AndAlso String.CompareOrdinal(CStr(s("observer")("datum")), Till) <= 0)
                    End If
                    Return ToJson("count", own.Count, "sightings", own.ToArray())
            End Select
            Return Fail(status, 404, "Unbekannte Anfrage")
        End Function

        ''' <summary>Stores a sighting of a known species with a GUID and a date; one sent again replaces the earlier one and keeps its id.</summary>
        Private Function Save(user As Account, s As Dictionary(Of String, Object), ByRef status As Integer) As String
            Dim obs As Dictionary(Of String, Object) = s("observer")
            Dim sp As Dictionary(Of String, Object) = s("species")
            Dim id As Integer = CInt(sp("id"))
            If Not _Species.ContainsKey(id) Then Return Fail(status, 400, "Art unbekannt: " & id)
            If Key(obs("guid")) = "" Then Return Fail(status, 400, "GUID fehlt")
            If CStr(obs("datum")) = "" Then Return Fail(status, 400, "Datum fehlt")
            Dim old = Sightings.FirstOrDefault(Function(x) Key(x("observer")("guid")) = Key(obs("guid")))
            If old IsNot Nothing AndAlso CInt(old("observer")("id")) <> user.ID Then Return Fail(status, 403, "Beobachtung eines anderen Beobachters")
            If old IsNot Nothing Then
                obs("id_sighting") = old("observer")("id_sighting")
                Sightings.Remove(old)
            Else
                obs("id_sighting") = _NextID
                _NextID += 1
            End If
            obs("id") = user.ID
            obs("name") = user.Name
            obs("code") = user.Code
            sp("latinname") = _Species(id)(0)
            sp("name") = _Species(id)(1)
            Sightings.Add(s)
            Return ToJson("id_sighting", obs("id_sighting"), "status", "ok")
        End Function

        Private Function Logged(email As Object, pw As Object) As Account
            Dim a As Account = Nothing
            If email IsNot Nothing AndAlso _Accounts.TryGetValue(CStr(email), a) AndAlso a.Password = CStr(pw) Then Return a
            Return Nothing
        End Function

        Private Shared Function Key(guid As Object) As String
            Return CStr(If(guid, "")).Trim("{"c, "}"c, " "c).ToLowerInvariant()
        End Function

        Private Function ToJson(ParamArray kv As Object()) As String
            Dim d As New Dictionary(Of String, Object)
            For i As Integer = 0 To kv.Length - 1 Step 2
                d(CStr(kv(i))) = kv(i + 1)
            Next
            Return _Json.Serialize(d)
        End Function

        Private Function Fail(ByRef status As Integer, code As Integer, message As String) As String
            status = code
            Return ToJson("message", message, "status", code)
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
        ''' <summary>OrnithoServiceStandIn.exe port email password observerId name code speciesId=Latin|German ... - serves until
        ''' Enter is pressed (default port 8095, the one in 002's OrnithoURL setting).</summary>
        Public Sub Main(args As String())
            Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8095)
            Dim accounts As New Dictionary(Of String, OrnithoServer.Account)
            If args.Length > 5 Then accounts(args(1)) = New OrnithoServer.Account With {.Password = args(2), .ID = CInt(args(3)), .Name = args(4), .Code = args(5)}
            Dim species As New Dictionary(Of Integer, String())
            For Each a In args.Skip(6)
                Dim kv As String() = a.Split({"="c}, 2)
                species(CInt(kv(0))) = kv(1).Split("|"c)
            Next
            Using srv As New OrnithoServer(port, accounts, species)
                srv.Start()
                Console.WriteLine("ornitho.de stand-in on http://localhost:" & port & "/ornitho/api/ - Enter ends it.")
                Console.ReadLine()
            End Using
        End Sub
    End Module

End Namespace
