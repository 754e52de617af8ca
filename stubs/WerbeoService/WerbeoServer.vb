' Stand-in for the Werbeo portal REST interface (api/v1), written from this repository's callers (002 clsREST_Werbeo, used by
' 005 clsExport_REST_Werbeo / clsImport_REST_Werbeo and the Werbeo wizards): a server on localhost that knows its accounts
' (e-mail + password), portals and taxa, hands out bearer tokens, keeps the surveys, people and samples sent to it in memory
' and lists their occurrences again (paged, filtered by survey, date and modification time).
Imports System.Collections.Specialized
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Web.Script.Serialization

Namespace WerbeoServiceStandIn

    Public Class WerbeoServer
        Implements IDisposable

        Private ReadOnly _Http As New HttpListener
        Private _Running As Boolean
        Private ReadOnly _Json As New JavaScriptSerializer With {.MaxJsonLength = Integer.MaxValue}
        Private ReadOnly _Accounts As Dictionary(Of String, String)
        Private ReadOnly _Portals As Dictionary(Of Integer, String)
        Private ReadOnly _Taxa As Dictionary(Of Integer, String)
        Private ReadOnly _Tokens As New HashSet(Of String)
        Private _NextID As Integer = 1
        ''' <summary>Surveys as created or updated through POST surveys: id, portal, name, description, availability, tags.</summary>
        Public ReadOnly Property Surveys As New List(Of Dictionary(Of String, Object))
        ''' <summary>People created through POST people: id, portal, firstName, lastName, externalKey.</summary>
        Public ReadOnly Property People As New List(Of Dictionary(Of String, Object))
        ''' <summary>Occurrences in the form the portal lists them, oldest modification first.</summary>
        Public ReadOnly Property Occurrences As New List(Of Dictionary(Of String, Object))
        ''' <summary>German texts of field values ("lifeStage.ADULT" -> "Adult"), answered by translation/de-DE.</summary>
        Public ReadOnly Property Translations As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>The taxon group of the portals' taxa list (Werbeo portals serve flora).</summary>
        Public Property TaxaGroup As String = "Pflanzen"

        ''' <param name="accounts">e-mail -> password.</param>
        ''' <param name="portals">portal id -> name.</param>
        ''' <param name="taxa">the portals' taxon ids and their scientific names.</param>
        Public Sub New(port As Integer, accounts As Dictionary(Of String, String), portals As Dictionary(Of Integer, String), taxa As Dictionary(Of Integer, String))
            _Accounts = New Dictionary(Of String, String)(accounts, StringComparer.OrdinalIgnoreCase)
            _Portals = portals
            _Taxa = taxa
            _Http.Prefixes.Add("http://localhost:" & port & "/werbeo/")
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
                    ' the path after werbeo/api/v1
                    Dim p As String() = ctx.Request.Url.AbsolutePath.Split("/"c).Where(Function(s) s <> "").Skip(3).ToArray()
                    SyncLock Me
                        answer = Handle(ctx.Request.HttpMethod, p, ctx.Request.QueryString, ctx.Request.Headers("Authorization"), body, status)
                    End SyncLock
                Catch ex As Exception
                    status = 400
                    answer = ToJson("message", ex.Message, "status", 400)
                End Try
                Try
                    Dim data As Byte() = Encoding.UTF8.GetBytes(answer)
                    ctx.Response.StatusCode = status
                    ctx.Response.ContentType = If(answer.StartsWith("{"), "application/json", "text/plain") & "; charset=utf-8"
                    ctx.Response.ContentLength64 = data.Length
                    ctx.Response.OutputStream.Write(data, 0, data.Length)
                    ctx.Response.Close()
                Catch
                End Try
            End While
        End Sub

        Private Function Handle(method As String, p As String(), q As NameValueCollection, auth As String, body As String, ByRef status As Integer) As String
            If p.Length = 0 Then Return Listed("portal", _Portals.Select(Function(kv) Obj("id", kv.Key, "name", kv.Value)))
            If p(0) = "security" AndAlso method = "POST" Then
                Dim login = Read(body)
                Dim pw As String = Nothing, token As String = ""
                If _Accounts.TryGetValue(CStr(Field(login, "email")), pw) AndAlso pw = CStr(Field(login, "password")) Then
                    token = Guid.NewGuid.ToString("N")
                    ' A token stays valid until the server stops, unlike the expires_in of 3600
                    ' seconds it announces, which an OAuth-style bearer token honours.
                    _Tokens.Add(token)
                End If
                Return ToJson("token", Obj("access_token", token, "token_type", "bearer"), "expires_in", 3600)
            End If
            Dim portal As Integer
            If Not Integer.TryParse(p(0), portal) OrElse Not _Portals.ContainsKey(portal) Then Return Fail(status, 404, "Portal unbekannt")
            Dim what As String = If(p.Length > 1, p(1), "")
            If what = "surveys" AndAlso method = "GET" Then
                Return Listed("surveys", Surveys.Where(Function(s) CInt(s("portal")) = portal).Select(Function(s) SurveyOut(s, True)))
            End If
            If auth Is Nothing OrElse Not auth.StartsWith("Bearer ") OrElse Not _Tokens.Contains(auth.Substring(7)) Then Return Fail(status, 401, "Nicht angemeldet")
            Select Case what
                Case "surveys"
                    Return SaveSurvey(portal, Read(body), status)
                Case "people"
                    If method = "POST" Then
                        Dim d = Read(body)
                        Dim person = Obj("id", NewID(), "portal", portal, "firstName", Field(d, "firstName"), "lastName", Field(d, "lastName"), "externalKey", Field(d, "externalKey"))
                        People.Add(person)
                        Return ToJson("entityId", person("id"), "message", "Person angelegt")
                    End If
                    Return Listed("person", People.Where(Function(x) CInt(x("portal")) = portal AndAlso {"firstName", "lastName", "externalKey"}.All(
                        Function(k) q(k) Is Nothing OrElse String.Equals(q(k), CStr(x(k)), StringComparison.OrdinalIgnoreCase))).Select(AddressOf PersonOut))
                Case "taxa"
                    If p.Length > 2 Then
                        Dim id As Integer = CInt(p(2))
                        If Not _Taxa.ContainsKey(id) Then Return Fail(status, 404, "Taxon unbekannt")
                        Return ToJson("taxon", TaxonOut(id), "amount", 1)
                    End If
                    Dim part As String = If(q("nameContains"), "")
                    Return Listed("taxon", _Taxa.Keys.Where(Function(id) _Taxa(id).IndexOf(part, StringComparison.OrdinalIgnoreCase) >= 0).Take(CInt(If(q("limit"), "100"))).Select(AddressOf TaxonOut))
                Case "translation"
                    Dim key As String = p.Last()
                    Return If(Translations.ContainsKey(key), Translations(key), key.Substring(key.IndexOf(".") + 1))
                Case "samples"
                    Return SaveSample(portal, Read(body), status)
                Case "occurrences"
                    Dim found = Matching(portal, q)
                    If p.Length > 2 AndAlso p(2) = "count" Then Return ToJson("amount", found.Count, "filter", q.ToString())
                    Dim offset As Integer = CInt(If(q("offset"), "0")), limit As Integer = CInt(If(q("limit"), "25"))
                    Return Listed("occurrences", found.Skip(offset).Take(limit), found.Count)
            End Select
            Return Fail(status, 404, "Unbekannte Anfrage")
        End Function

        ''' <summary>Creates a survey (no id) or replaces name, description, availability and tags of an existing one.</summary>
        Private Function SaveSurvey(portal As Integer, d As Dictionary(Of String, Object), ByRef status As Integer) As String
            If CStr(Field(d, "name")).Trim = "" Then Return Fail(status, 400, "Name fehlt")
            Dim s As Dictionary(Of String, Object)
            If d.ContainsKey("id") Then
                s = FindSurvey(portal, d("id"))
                If s Is Nothing Then Return Fail(status, 404, "Projekt unbekannt")
            Else
                s = Obj("id", NewID(), "portal", portal)
                Surveys.Add(s)
            End If
            s("name") = d("name")
            s("description") = Field(d, "description")
            s("availability") = Field(d, "availability")
            s("tags") = If(d.ContainsKey("tags"), CType(d("tags"), IEnumerable).Cast(Of String).ToList(), New List(Of String))
            Return ToJson("entityId", s("id"), "message", "Projekt gespeichert")
        End Function

        ''' <summary>Stores a sample's occurrences (an occurrence sent again replaces the earlier one) once survey, people and taxa are known.</summary>
        Private Function SaveSample(portal As Integer, s As Dictionary(Of String, Object), ByRef status As Integer) As String
            Dim survey = FindSurvey(portal, s("survey")("id"))
            If survey Is Nothing Then Return Fail(status, 400, "Projekt unbekannt")
            Dim occs As IList = s("occurrences")
            Dim people As New List(Of Object)
            If s.ContainsKey("recorder") Then people.Add(s("recorder")("id"))
            For Each o As Dictionary(Of String, Object) In occs
                If Not _Taxa.ContainsKey(CInt(o("taxon")("id"))) Then Return Fail(status, 400, "Taxon unbekannt: " & o("taxon")("id"))
                If o.ContainsKey("determiner") Then people.Add(o("determiner")("id"))
                If o.ContainsKey("validation") AndAlso o("validation").ContainsKey("validator") Then people.Add(o("validation")("validator")("id"))
            Next
            For Each id In people
                If FindPerson(portal, id) Is Nothing Then Return Fail(status, 400, "Person unbekannt: " & id)
            Next
            Dim sample As New Dictionary(Of String, Object)(s)
            sample.Remove("occurrences")
            sample("survey") = SurveyOut(survey, False)
            If s.ContainsKey("recorder") Then sample("recorder") = PersonOut(FindPerson(portal, s("recorder")("id")))
            Dim pos As Dictionary(Of String, Object) = s("locality")("position")
            Dim xs As New List(Of Double), ys As New List(Of Double)
            For Each m As Match In Regex.Matches(CStr(pos("wkt")), "(-?[\d.]+(?:[eE][-+]?\d+)?)\s+(-?[\d.]+(?:[eE][-+]?\d+)?)")
                xs.Add(Double.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture))
                ys.Add(Double.Parse(m.Groups(2).Value, CultureInfo.InvariantCulture))
            Next
            If xs.Count = 0 Then Return Fail(status, 400, "Geometrie ungültig")
            pos("epsg") = pos("wktEpsg")
            pos("posCenterLongitude") = (xs.Min + xs.Max) / 2
            pos("posCenterLatitude") = (ys.Min + ys.Max) / 2
            For Each o As Dictionary(Of String, Object) In occs
                o("taxon") = TaxonOut(CInt(o("taxon")("id")))
                o("sample") = sample
                If o.ContainsKey("determiner") Then o("determiner") = PersonOut(FindPerson(portal, o("determiner")("id")))
                If o.ContainsKey("validation") AndAlso o("validation").ContainsKey("validator") Then o("validation")("validator") = PersonOut(FindPerson(portal, o("validation")("validator")("id")))
                o("modificationDate") = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
                Occurrences.RemoveAll(Function(x) CStr(x("id")) = CStr(o("id")))
                Occurrences.Add(o)
            Next
            Return ToJson("entityId", s("id"), "message", occs.Count & " Fundmeldung(en) gespeichert")
        End Function

        ''' <summary>The portal's occurrences of surveyId whose sample date meets from/to and that changed since modifiedSince.</summary>
        Private Function Matching(portal As Integer, q As NameValueCollection) As List(Of Dictionary(Of String, Object))
            Dim From As Date? = Day(q("from")), Till As Date? = Day(q("to"))
            Dim Since As Date = If(q("modifiedSince") Is Nothing, Date.MinValue, Date.Parse(q("modifiedSince"), CultureInfo.InvariantCulture))
            Return Occurrences.Where(Function(o)
                                         Dim s = o("sample"), d = s("date")
                                         If q("surveyId") IsNot Nothing AndAlso CStr(s("survey")("id")) <> q("surveyId") Then Return False
                                         If FindSurvey(portal, s("survey")("id")) Is Nothing Then Return False
                                         Dim First As Date = Day(d("from")), Last As Date? = Day(Field(d, "to"))
                                         If Till.HasValue AndAlso First > Till.Value Then Return False
                                         If From.HasValue AndAlso If(Last, First) < From.Value Then Return False
                                         Return Date.Parse(o("modificationDate"), CultureInfo.InvariantCulture) >= Since
                                     End Function).ToList()
        End Function

        Private Function FindSurvey(portal As Integer, id As Object) As Dictionary(Of String, Object)
            Return Surveys.FirstOrDefault(Function(s) CInt(s("portal")) = portal AndAlso CStr(s("id")) = CStr(id))
        End Function

        Private Function FindPerson(portal As Integer, id As Object) As Dictionary(Of String, Object)
            Return People.FirstOrDefault(Function(x) CInt(x("portal")) = portal AndAlso CStr(x("id")) = CStr(id))
        End Function

        Private Function SurveyOut(s As Dictionary(Of String, Object), withTags As Boolean) As Dictionary(Of String, Object)
            Dim d = Obj("id", s("id"), "name", s("name"), "description", s("description"), "availability", s("availability"))
            If withTags AndAlso s("tags").Count > 0 Then d("tags") = s("tags")
            Return d
        End Function

        Private Function PersonOut(x As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
            Return Obj("id", x("id"), "firstName", x("firstName"), "lastName", x("lastName"), "externalKey", x("externalKey"))
        End Function

        Private Function TaxonOut(id As Integer) As Dictionary(Of String, Object)
            Return Obj("id", id, "name", _Taxa(id), "group", TaxaGroup, "taxaList", Obj("name", "Portal-Taxaliste"))
        End Function

        Private Function NewID() As Integer
            _NextID += 1
            Return _NextID - 1
        End Function

        Private Shared Function Day(value As Object) As Date?
            If value Is Nothing OrElse CStr(value) = "" Then Return Nothing
            Return Date.ParseExact(CStr(value).Substring(0, 10), "yyyy-MM-dd", CultureInfo.InvariantCulture)
        End Function

        Private Shared Function Field(d As Dictionary(Of String, Object), key As String) As Object
            Return If(d.ContainsKey(key), d(key), "")
        End Function

        Private Shared Function Obj(ParamArray kv As Object()) As Dictionary(Of String, Object)
            Dim d As New Dictionary(Of String, Object)
            For i As Integer = 0 To kv.Length - 1 Step 2
                d(CStr(kv(i))) = kv(i + 1)
            Next
            Return d
        End Function

        Private Function Read(body As String) As Dictionary(Of String, Object)
            Return _Json.Deserialize(Of Dictionary(Of String, Object))(body)
        End Function

        Private Function ToJson(ParamArray kv As Object()) As String
            Return _Json.Serialize(Obj(kv))
        End Function

        ''' <summary>A list answer: the amount and, when there are any, the items under name.</summary>
        Private Function Listed(name As String, items As IEnumerable(Of Dictionary(Of String, Object)), Optional amount As Integer = -1) As String
            Dim d = Obj("amount", If(amount < 0, items.Count, amount))
            If items.Any Then d(name) = items.ToArray()
            Return _Json.Serialize(d)
        End Function

        Private Function Fail(ByRef status As Integer, code As Integer, message As String) As String
            status = code
            Return ToJson("message", message, "status", code)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Surveys, people and occurrences live only in this object's lists, so ending the
            ' server loses them all, where the real portal keeps what was saved.
            _Running = False
            Try
                _Http.Stop()
                _Http.Close()
            Catch
            End Try
        End Sub
    End Class

    Public Module Program
        ''' <summary>WerbeoServiceStandIn.exe port email password portalId=Name taxonId=Name ... - serves until Enter is pressed
        ''' (default port 8093, the one in 002's WerbeoURL setting).</summary>
        Public Sub Main(args As String())
            Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8093)
            Dim accounts As New Dictionary(Of String, String)
            If args.Length > 2 Then accounts(args(1)) = args(2)
            Dim portals As New Dictionary(Of Integer, String), taxa As New Dictionary(Of Integer, String)
            For Each a In args.Skip(3)
                Dim kv As String() = a.Split({"="c}, 2)
                If portals.Count = 0 Then portals(CInt(kv(0))) = kv(1) Else taxa(CInt(kv(0))) = kv(1)
            Next
            Using srv As New WerbeoServer(port, accounts, portals, taxa)
                srv.Start()
                Console.WriteLine("Werbeo stand-in on http://localhost:" & port & "/werbeo/api/v1 - Enter ends it.")
                Console.ReadLine()
            End Using
        End Sub
    End Module

End Namespace
