' Stand-in for the two insect portals, written from this repository's callers (002 clsREST_InSax and clsREST_Coleoweb, used by
' 005 clsExport_REST_InSax / clsExport_REST_Coleoweb): one server on localhost with
'  - InSax (insax/v2/api/multibase/): clients, accounts (e-mail + password), auth codes; the uploaded MultiBaseCS data set
'    (XML with schema) is checked row by row (taxon, date, finder, locality) and the accepted rows are kept;
'  - Coleoweb (coleoweb/ajax/req/): accounts (login + MD5 of the password) and the beetle species it knows; records sent
'    as query values are checked and kept by their guid.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Web.Script.Serialization

Namespace InsectPortalsServiceStandIn

    Partial Public Class InsectPortalsServer
        Implements IDisposable

        Private ReadOnly _Http As New HttpListener
        Private _Running As Boolean
        Private ReadOnly _Json As New JavaScriptSerializer With {.MaxJsonLength = Integer.MaxValue}
        Private ReadOnly _AuthCodes As New Dictionary(Of String, String)
        ''' <summary>InSax: client id (upper case, no braces) -> name.</summary>
        Public ReadOnly Property InSaxClients As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>InSax: e-mail -> password.</summary>
        Public ReadOnly Property InSaxAccounts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>InSax: the scientific names of the portal's taxa.</summary>
        Public ReadOnly Property InSaxTaxa As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>InSax: the uploaded rows the portal accepted.</summary>
        Public ReadOnly Property InSaxRecords As New List(Of DataRow)
        ''' <summary>Coleoweb: login -> lower-case MD5 of the password.</summary>
        Public ReadOnly Property ColeowebAccounts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>Coleoweb: the beetle species it knows ("Genus species").</summary>
        Public ReadOnly Property ColeowebSpecies As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>Coleoweb: the records held, by guid, each the query values it was sent with.</summary>
        Public ReadOnly Property ColeowebRecords As New Dictionary(Of String, Dictionary(Of String, String))

        Public Sub New(port As Integer)
            _Http.Prefixes.Add("http://localhost:" & port & "/insax/")
            _Http.Prefixes.Add("http://localhost:" & port & "/coleoweb/")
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
                    Dim body As Byte()
                    Using m As New MemoryStream
                        ctx.Request.InputStream.CopyTo(m)
                        body = m.ToArray()
                    End Using
                    Dim path As String = ctx.Request.Url.AbsolutePath.ToLower
                    SyncLock Me
                        If path.StartsWith("/coleoweb/") Then
                            answer = Coleoweb(path, ctx.Request.QueryString)
                        Else
                            answer = InSax(path, ctx.Request.ContentType, body, status)
                        End If
                    End SyncLock
                Catch ex As Exception
                    status = 400
                    answer = _Json.Serialize(New Dictionary(Of String, Object) From {{"Message", ex.Message}})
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

        Private Function InSax(path As String, contentType As String, body As Byte(), ByRef status As Integer) As String
            Select Case path.Substring(path.LastIndexOf("/"c) + 1)
                Case "clientlist"
                    Return _Json.Serialize(InSaxClients.Select(Function(kv) New Dictionary(Of String, Object) From {{"ClientID", kv.Key}, {"ClientName", kv.Value}}).ToArray())
                Case "register"
                    Dim d = _Json.Deserialize(Of Dictionary(Of String, Object))(Encoding.UTF8.GetString(body))
                    Dim pw As String = Nothing, code As String = "invalid user"
                    If InSaxClients.ContainsKey(CStr(d("clientid"))) AndAlso InSaxAccounts.TryGetValue(CStr(d("username")), pw) AndAlso pw = CStr(d("password")) Then
                        code = Guid.NewGuid.ToString("N")
                        _AuthCodes(code) = CStr(d("clientid")).ToUpper
                    End If
                    Return _Json.Serialize({New Dictionary(Of String, Object) From {{"AuthCode", code}}})
                Case "prepareexportdata", "exportdata"
                    Return InSaxExport(path, body, status)
                Case "import"
                    Dim parts = FormParts(contentType, body)
                    Dim client As String = Nothing
                    If Not parts.ContainsKey("authCode") OrElse Not _AuthCodes.TryGetValue(Encoding.UTF8.GetString(parts("authCode")), client) OrElse
                        client <> Encoding.UTF8.GetString(parts("clientId")).ToUpper Then
                        status = 401
                        Return _Json.Serialize(New Dictionary(Of String, Object) From {{"Message", "Nicht angemeldet"}})
                    End If
                    Dim ds As New DataSet
                    ds.ReadXml(New MemoryStream(parts.Values.Last()), XmlReadMode.ReadSchema)
                    Dim result As New List(Of Dictionary(Of String, Object))
                    For Each r As DataRow In ds.Tables("tblDaten").Rows
                        Dim taxon As Boolean = Not InSaxTaxa.Contains(If(r("Art_Wissenschaftlich"), "").ToString())
                        Dim day As Boolean = IsDBNull(r("Funddatum"))
                        Dim name As Boolean = IsDBNull(r("GUID_Beobachter"))
                        Dim locality As Boolean = IsDBNull(r("X")) OrElse IsDBNull(r("Y")) OrElse (CDbl(r("X")) = 0 AndAlso CDbl(r("Y")) = 0)
                        Dim msg As New List(Of String)
                        If taxon Then msg.Add("Taxon unbekannt")
                        If day Then msg.Add("Funddatum fehlt")
                        If name Then msg.Add("Finder fehlt")
                        If locality Then msg.Add("Fundort fehlt")
                        If msg.Count = 0 Then InSaxRecords.Add(r)
                        result.Add(New Dictionary(Of String, Object) From {{"Identifier", r("GUID_Daten").ToString()}, {"ErrorTaxon", taxon}, {"ErrorDate", day},
                                   {"ErrorName", name}, {"ErrorLocality", locality}, {"ImportMessage", If(msg.Count = 0, "importiert", String.Join(", ", msg))}})
                    Next
                    Return _Json.Serialize(result)
            End Select
            status = 404
            Return _Json.Serialize(New Dictionary(Of String, Object) From {{"Message", "Unbekannte Anfrage"}})
        End Function

        ''' <summary>The parts of a multipart/form-data body by name (a file part under its name too).</summary>
        Private Shared Function FormParts(contentType As String, body As Byte()) As Dictionary(Of String, Byte())
            Dim parts As New Dictionary(Of String, Byte())
            Dim boundary As String = "--" & Regex.Match(contentType, "boundary=""?([^"";]+)").Groups(1).Value
            Dim latin As Encoding = Encoding.GetEncoding(28591)
            Dim text As String = latin.GetString(body)
            For Each part In text.Split({boundary}, StringSplitOptions.None)
                Dim split As Integer = part.IndexOf(vbCrLf & vbCrLf)
                If split < 0 Then Continue For
                Dim name As String = Regex.Match(part.Substring(0, split), "name=""?([^"";\r\n]+)").Groups(1).Value
                Dim content As String = part.Substring(split + 4)
                If content.EndsWith(vbCrLf) Then content = content.Substring(0, content.Length - 2)
                parts(name) = latin.GetBytes(content)
            Next
            Return parts
        End Function

        Private Function Coleoweb(path As String, q As NameValueCollection) As String
            Dim pw As String = Nothing
            Dim known As Boolean = ColeowebAccounts.TryGetValue(If(q("login"), ""), pw) AndAlso pw = If(q("password"), "").ToLower
            Dim answer As New Dictionary(Of String, Object)
            If path.Contains("/stillalive") Then
                answer("message") = If(known, "OK", "Login fehlgeschlagen")
            ElseIf path.Contains("/recordy") Then
                Dim day As Date
                If Not known Then
                    answer("error") = "Login fehlgeschlagen"
                ElseIf Not ColeowebSpecies.Contains(q("genus") & " " & q("species")) Then
                    answer("error") = "Art unbekannt: " & q("genus") & " " & q("species")
                ElseIf Not Date.TryParseExact(q("date1"), "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, day) Then
                    answer("error") = "Datum ungültig"
                ElseIf If(q("guid"), "") = "" Then
                    answer("error") = "guid fehlt"
                Else
                    ColeowebRecords(q("guid")) = q.AllKeys.Where(Function(k) k <> "password").ToDictionary(Function(k) k, Function(k) q(k))
                    answer("message") = "OK"
                    answer("id") = ColeowebRecords.Keys.ToList().IndexOf(q("guid")) + 1
                End If
            Else
                answer("error") = "Unbekannte Anfrage"
            End If
            Return _Json.Serialize(answer)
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
        ''' <summary>InsectPortalsServiceStandIn.exe port insax-client-id insax-email insax-password coleoweb-login coleoweb-md5 taxon ... -
        ''' serves until Enter is pressed (default port 8094, the one in 002's InSaxURL and ColeowebURL settings). The taxa (scientific
        ''' names) are known to both portals.</summary>
        Public Sub Main(args As String())
            Using srv As New InsectPortalsServer(If(args.Length > 0, CInt(args(0)), 8094))
                If args.Length > 3 Then
                    srv.InSaxClients(args(1).Trim("{"c, "}"c).ToUpper) = "InSax"
                    srv.InSaxAccounts(args(2)) = args(3)
                End If
                If args.Length > 5 Then srv.ColeowebAccounts(args(4)) = args(5).ToLower
                For Each a In args.Skip(6)
                    srv.InSaxTaxa.Add(a)
                    srv.ColeowebSpecies.Add(a)
                Next
                srv.Start()
                Console.WriteLine("InSax/Coleoweb stand-in on http://localhost:" & If(args.Length > 0, args(0), "8094") & "/insax/v2/ and /coleoweb/ - Enter ends it.")
                Console.ReadLine()
            End Using
        End Sub
    End Module

End Namespace
