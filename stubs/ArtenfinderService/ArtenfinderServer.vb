' Stand-in for the Artenfinder REST interface (api/v2), written from this repository's caller 002 clsREST_Artenfinder (used by
' 005 clsImport_REST_Artenfinder): one server on localhost with accounts (login name + SHA1 of the password -> token), the
' sightings it holds (listed page by page with a "next" link, filtered by status, area, animal/plant, state and date; one
' sighting as XML), the review entries (qs) per user, user names and species groups.
Imports System.Collections.Specialized
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Web.Script.Serialization

Namespace ArtenfinderServiceStandIn

    Public Class ArtenfinderServer
        Implements IDisposable

        Private ReadOnly _Http As New HttpListener
        Private ReadOnly _Port As Integer
        Private _Running As Boolean
        Private ReadOnly _Json As New JavaScriptSerializer With {.MaxJsonLength = Integer.MaxValue}
        Private ReadOnly _Tokens As New Dictionary(Of String, String)
        ''' <summary>Login name -> SHA1 of the password (compared without case).</summary>
        Public ReadOnly Property Accounts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>The sightings, each its fields as the list answer gives them (guid, id, art, uid, status, bereich, datum as yyyy-MM-ddTHH:mm:ss, lat/lon, ...).</summary>
        Public ReadOnly Property Sightings As New List(Of Dictionary(Of String, Object))
        ''' <summary>Review entries (id = sighting id, datum, uhrzeit, experte_uid, status_aenderung), listed by the uid of the sighting's author.</summary>
        Public ReadOnly Property Reviews As New List(Of Dictionary(Of String, Object))
        ''' <summary>uid -> (nachname, vorname).</summary>
        Public ReadOnly Property Users As New Dictionary(Of Integer, String())
        ''' <summary>Scientific name -> species group.</summary>
        Public ReadOnly Property SpeciesGroups As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(port As Integer)
            _Port = port
            _Http.Prefixes.Add("http://localhost:" & port & "/artenfinder/")
        End Sub

        ''' <summary>Adds a released public sighting; the species number is the same for the same scientific name.</summary>
        Public Function AddSighting(wissenschaftlich As String, deutsch As String, datum As Date, easting As Integer, northing As Integer, anzahl As String, uid As Integer) As Dictionary(Of String, Object)
            Dim art = Sightings.Where(Function(s) CStr(s("titel_wissenschaftlich")) = wissenschaftlich).Select(Function(s) CInt(s("art"))).FirstOrDefault()
            If art = 0 Then art = Sightings.Select(Function(s) CInt(s("art"))).DefaultIfEmpty(100).Max() + 1
            Dim s1 As New Dictionary(Of String, Object) From {
                {"guid", Guid.NewGuid.ToString}, {"id", Sightings.Count + 1}, {"art", art}, {"uid", uid}, {"status", "Freigegeben"},
                {"bereich", "oeffentlich"}, {"anzahl", anzahl}, {"lat", northing}, {"lon", easting}, {"datum", datum.ToString("yyyy-MM-ddTHH:mm:ss")},
                {"titel_deutsch", deutsch}, {"titel_wissenschaftlich", wissenschaftlich}}
            Sightings.Add(s1)
            Return s1
        End Function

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
                Dim status As Integer = 200, contentType As String = "application/json; charset=utf-8", answer As String
                Try
                    SyncLock Me
                        answer = Handle(ctx.Request, status, contentType)
                    End SyncLock
                Catch ex As Exception
                    status = 400
                    answer = _Json.Serialize(New Dictionary(Of String, Object) From {{"error", ex.Message}})
                End Try
                Try
                    Dim data As Byte() = Encoding.UTF8.GetBytes(answer)
                    ctx.Response.StatusCode = status
                    ctx.Response.ContentType = contentType
                    ctx.Response.ContentLength64 = data.Length
                    ctx.Response.OutputStream.Write(data, 0, data.Length)
                    ctx.Response.Close()
                Catch
                End Try
            End While
        End Sub

        Private Function Handle(req As HttpListenerRequest, ByRef status As Integer, ByRef contentType As String) As String
            Dim q As NameValueCollection = req.QueryString
            Dim parts = req.Url.AbsolutePath.TrimEnd("/"c).Split("/"c)
            Dim i = Array.IndexOf(parts, "v2")
            Dim res As String = If(i >= 0 AndAlso parts.Length > i + 1, parts(i + 1).ToLower, "")
            Dim arg As String = If(i >= 0 AndAlso parts.Length > i + 2, parts(i + 2), "")
            Select Case res
                Case "login"
                    Dim pw As String = Nothing
                    If Not Accounts.TryGetValue(If(q("loginname"), ""), pw) OrElse Not String.Equals(pw, q("password"), StringComparison.OrdinalIgnoreCase) Then Return "[]"
                    Dim token = Guid.NewGuid.ToString("N")
                    _Tokens(token) = q("loginname")
                    Return _Json.Serialize({New Dictionary(Of String, Object) From {{"token", token}}})
                Case "nutzer"
                    Dim names As String() = Nothing
                    If Not Users.TryGetValue(CInt(Val(arg)), names) Then status = 404 : Return "{""error"":""unbekannter Nutzer""}"
                    Return _Json.Serialize(New Dictionary(Of String, Object) From {{"uid", CInt(Val(arg))}, {"nachname", names(0)}, {"vorname", names(1)}})
                Case "arten"
                    Dim pattern = If(q("name_regexp_ci"), "")
                    Dim found = SpeciesGroups.Where(Function(kv) RegularExpressions.Regex.IsMatch(kv.Key, pattern, RegularExpressions.RegexOptions.IgnoreCase)).Take(Limit(q, 100))
                    Return _Json.Serialize(New Dictionary(Of String, Object) From {{"data", found.Select(Function(kv) New Dictionary(Of String, Object) From {{"name", kv.Key}, {"artengruppe", kv.Value}}).ToArray()}})
            End Select
            Dim user As String = Nothing
            If Not _Tokens.TryGetValue(If(req.Headers("X-Auth-Token"), ""), user) OrElse Not String.Equals(user, req.Headers("X-Auth-User"), StringComparison.OrdinalIgnoreCase) Then
                status = 403
                Return "{""error"":""nicht angemeldet""}"
            End If
            Select Case res
                Case "sichtbeobachtungen"
                    If arg <> "" Then
                        Dim s = Sightings.FirstOrDefault(Function(r) CStr(r("id")) = arg)
                        If s Is Nothing Then status = 404 : Return "{""error"":""unbekannte Sichtbeobachtung""}"
                        contentType = "application/xml; charset=utf-8"
                        Dim x As New Xml.Linq.XElement("xml", {"stadium", "aktivitaet", "stadium_id", "aktivitaet_id"}.Select(Function(k) New Xml.Linq.XElement(k, If(s.ContainsKey(k), s(k), ""))))
                        Return x.ToString()
                    End If
                    Dim rows = Sightings.Where(Function(s) Matches(s, q)).ToList()
                    Dim offset = CInt(Val(If(q("offset"), "0"))), count = Limit(q, 100)
                    Dim page = rows.Skip(offset).Take(count).ToArray()
                    Dim body As String = "{""data"":" & _Json.Serialize(page)
                    If offset + count < rows.Count Then
                        Dim nq = System.Web.HttpUtility.ParseQueryString(req.Url.Query)
                        nq("offset") = (offset + count).ToString
                        body &= ",""next"":""http://localhost:" & _Port & req.Url.AbsolutePath & "?" & nq.ToString() & """"
                    End If
                    Return body & "}"
                Case "qs"
                    Dim uid = CInt(Val(If(q("uid"), "0")))
                    Dim ids = Sightings.Where(Function(s) uid <= 0 OrElse CInt(s("uid")) = uid).Select(Function(s) CInt(s("id"))).ToList()
                    Return _Json.Serialize(New Dictionary(Of String, Object) From {{"data", Reviews.Where(Function(r) ids.Contains(CInt(r("id")))).Take(Limit(q, 1000)).ToArray()}})
            End Select
            status = 404
            Return "{""error"":""unbekannte Anfrage""}"
        End Function

        Private Shared Function Limit(q As NameValueCollection, dflt As Integer) As Integer
            Dim l = CInt(Val(If(q("limit"), "0")))
            Return If(l > 0, l, dflt)
        End Function

        ''' <summary>The list filters the client sends: status, bereich, is_animal, mandant (state code) and datum_von/datum_bis (dd.MM.yyyy).</summary>
        Private Shared Function Matches(s As Dictionary(Of String, Object), q As NameValueCollection) As Boolean
            For Each k In {"status", "bereich", "mandant"}
                If q(k) IsNot Nothing AndAlso Not String.Equals(If(s.ContainsKey(k), CStr(s(k)), ""), q(k), StringComparison.OrdinalIgnoreCase) Then Return False
            Next
            If q("is_animal") IsNot Nothing AndAlso s.ContainsKey("is_animal") AndAlso CBool(s("is_animal")) <> (q("is_animal") = "true") Then Return False
            Dim d = Date.ParseExact(CStr(s("datum")), "yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture)
            Dim de = Globalization.CultureInfo.InvariantCulture
            If q("datum_von") IsNot Nothing AndAlso d < Date.ParseExact(q("datum_von"), "dd.MM.yyyy", de) Then Return False
            If q("datum_bis") IsNot Nothing AndAlso d > Date.ParseExact(q("datum_bis"), "dd.MM.yyyy", de) Then Return False
            Return True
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
        ''' <summary>ArtenfinderServiceStandIn.exe port login password-sha1 "Scientific name|German name|dd.MM.yyyy|easting|northing|count" ... -
        ''' serves until Enter is pressed (default port 8096, the one in 002's ArtenfinderURL setting). Positions are UTM 32N
        ''' (EPSG 25832), as the client reads them; every sighting is a released public one of user 1.</summary>
        Public Sub Main(args As String())
            Using srv As New ArtenfinderServer(If(args.Length > 0, CInt(args(0)), 8096))
                If args.Length > 2 Then srv.Accounts(args(1)) = args(2)
                For Each a In args.Skip(3)
                    Dim f = a.Split("|"c)
                    srv.AddSighting(f(0), f(1), Date.ParseExact(f(2), "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture), CInt(f(3)), CInt(f(4)), f(5), 1)
                Next
                srv.Start()
                Console.WriteLine("Artenfinder stand-in on http://localhost:" & If(args.Length > 0, args(0), "8096") & "/artenfinder/api/v2/ - Enter ends it.")
                Console.ReadLine()
            End Using
        End Sub
    End Module

End Namespace
