' Stand-in for the maker's reference-data service (MBCS_Referenz.asmx), written from this repository's callers (002 clsReferenz /
' MBCS_Referenz proxy, used by 003 ctlReferenzEditor and frmCreateMissingSpecies): it answers the rights questions (IsUser, IsAdmin,
' IsAllowEditArten(Extended), CanEditKategories/Groups/Bundeslaender/UserRefLists/BiotopLists/ReferenzTables) from its own user table,
' keyed by the caller's access token or by the user id that the sign-in server (the cloud stand-in's) gives for that token, and keeps
' the missing-species reports (AddMissingSpecies, GetMissingSpeciesData, CloseMissingSpecies). Other operations are not served (404).
Imports System.Data
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security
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
            ''' <summary>Categories (ID_Kategorie) and species groups (ID_Gruppe) whose taxa the user may edit.</summary>
            Public Property Kategorien As New List(Of Integer)
            Public Property Gruppen As New List(Of Integer)

            ''' <summary>Rights as written on the command line: admin, arten, extended, K&lt;ID_Kategorie&gt;, G&lt;ID_Gruppe&gt;, comma separated.</summary>
            Public Shared Function Parse(Text As String) As UserRights
                Dim r As New UserRights
                For Each Item In Text.Split(","c).Select(Function(x) x.Trim.ToLowerInvariant).Where(Function(x) x <> "")
                    Select Case True
                        Case Item = "admin" : r.IsAdmin = True
                        Case Item = "arten" : r.AllowEditArten = True
                        Case Item = "extended" : r.AllowEditArtenExtended = True
                        Case Item.StartsWith("k") : r.Kategorien.Add(CInt(Item.Substring(1)))
                        Case Item.StartsWith("g") : r.Gruppen.Add(CInt(Item.Substring(1)))
                        Case Else : Throw New ArgumentException("Unknown right: " & Item)
                    End Select
                Next
                Return r
            End Function
        End Class

        ''' <summary>A missing-species report (Hilfe > Fehlende Art anlegen) as the service keeps it.</summary>
        Private Class MissingSpecies
            Public ID As Integer, Art_Wissenschaftlich As String, Autor As String, Art_Deutsch As String
            Public ID_Kategorie As Integer, ID_Gruppe As Integer, ID_Untergruppe As Integer, Bemerkungen As String
            Public User_Name As String, User_EMail As String, User_Telefon As String, Date_Create As Date
            Public IsClosed As Boolean, ID_Art As Integer, Editor_Bemerkung As String
        End Class

        Private ReadOnly _Http As HttpListener
        Private _Running As Boolean
        Private ReadOnly _Users As New Dictionary(Of String, UserRights)
        Private ReadOnly _UsersById As New Dictionary(Of Integer, UserRights)
        Private ReadOnly _Missing As New List(Of MissingSpecies)
        Private ReadOnly _Requests As New List(Of String)

        ''' <summary>The sign-in server's OpenID Connect address (002 AuthServerURL), asked for the user id of a token the table does not hold.</summary>
        Public Property AuthServerUrl As String = "http://localhost:8091/auth/realms/multibasecs/protocol/openid-connect/"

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

        ''' <summary>Registers a user of the sign-in server by its user id (the idUser its userinfo gives for a token).</summary>
        Public Sub AddUser(ID_User As Integer, rights As UserRights)
            SyncLock _Users
                _UsersById(ID_User) = rights
            End SyncLock
        End Sub

        Private Function FindUser(Token As String) As UserRights
            If Token = "" Then Return Nothing
            SyncLock _Users
                If _Users.ContainsKey(Token) Then Return _Users(Token)
                If _UsersById.Count = 0 Then Return Nothing
            End SyncLock
            Try
                Dim req = CType(WebRequest.Create(AuthServerUrl & "userinfo"), HttpWebRequest)
                req.Headers("Authorization") = "Bearer " & Token
                Using resp = req.GetResponse(), r As New StreamReader(resp.GetResponseStream)
                    Dim m = RegularExpressions.Regex.Match(r.ReadToEnd, """idUser""\s*:\s*(\d+)")
                    If Not m.Success Then Return Nothing
                    Dim rights As UserRights = Nothing
                    SyncLock _Users
                        _UsersById.TryGetValue(CInt(m.Groups(1).Value), rights)
                    End SyncLock
                    Return rights
                End Using
            Catch ex As WebException
                Return Nothing
            End Try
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
            Dim Arg = Function(Name As String) As String
                          Dim n As XmlNode = op.SelectSingleNode("*[local-name()='" & Name & "']")
                          Return If(n Is Nothing, "", n.InnerText)
                      End Function
            Dim rights As UserRights = Nothing
            If op.LocalName <> "AddMissingSpecies" Then rights = FindUser(Arg("AccessToken"))
            Dim result As String
            Select Case op.LocalName
                Case "IsUser" : result = Bool(rights IsNot Nothing)
                Case "IsAdmin" : result = Bool(rights IsNot Nothing AndAlso rights.IsAdmin)
                Case "IsAllowEditArten" : result = Bool(rights IsNot Nothing AndAlso (rights.IsAdmin Or rights.AllowEditArten))
                Case "IsAllowEditArtenExtended" : result = Bool(rights IsNot Nothing AndAlso (rights.IsAdmin Or rights.AllowEditArtenExtended))
                Case "CanEditKategories" : result = Ints(If(rights Is Nothing, New List(Of Integer), rights.Kategorien))
                Case "CanEditGroups" : result = Ints(If(rights Is Nothing, New List(Of Integer), rights.Gruppen))
                Case "CanEditBundeslaender", "CanEditUserRefLists", "CanEditBiotopLists" : result = "" ' no such rights are given to users here
                Case "CanEditReferenzTables" : result = "" ' nor table rights beyond an admin's (the client grants an admin every table itself)
                Case "AddMissingSpecies"
                    Dim m As New MissingSpecies With {.Art_Wissenschaftlich = Arg("Art_Wissenschaftlich").Trim, .Autor = Arg("Autor").Trim, .Art_Deutsch = Arg("Art_Deutsch").Trim,
                        .ID_Kategorie = CInt(Val(Arg("ID_Kategorie"))), .ID_Gruppe = CInt(Val(Arg("ID_Gruppe"))), .ID_Untergruppe = CInt(Val(Arg("ID_Untergruppe"))),
                        .Bemerkungen = Arg("Bemerkungen"), .User_Name = Arg("User_Name"), .User_EMail = Arg("User_EMail"), .User_Telefon = Arg("User_Telefon"), .Date_Create = Now}
                    SyncLock _Missing
                        ' An open report of the same names in the same category is there already: False, as the caller reads it.
                        If _Missing.Any(Function(x) Not x.IsClosed AndAlso x.ID_Kategorie = m.ID_Kategorie AndAlso
                                            String.Equals(x.Art_Wissenschaftlich, m.Art_Wissenschaftlich, StringComparison.OrdinalIgnoreCase) AndAlso
                                            String.Equals(x.Art_Deutsch, m.Art_Deutsch, StringComparison.OrdinalIgnoreCase)) Then
                            result = Bool(False)
                        Else
                            m.ID = _Missing.Count + 1
                            _Missing.Add(m)
                            result = Bool(True)
                        End If
                    End SyncLock
                Case "GetMissingSpeciesData"
                    If rights Is Nothing Then
                        Fault(ctx, "Kein Benutzer des Referenzdienstes.")
                        Return
                    End If
                    result = MissingTable()
                Case "CloseMissingSpecies"
                    Dim Done As Boolean = False
                    If rights IsNot Nothing AndAlso (rights.IsAdmin OrElse rights.AllowEditArten) Then
                        SyncLock _Missing
                            Dim m = _Missing.Find(Function(x) x.ID = CInt(Val(Arg("ID_MissingSpecies"))) AndAlso Not x.IsClosed)
                            If m IsNot Nothing Then
                                m.IsClosed = True
                                m.ID_Art = CInt(Val(Arg("ID_Art")))
                                m.Editor_Bemerkung = Arg("Bemerkung")
                                Done = True
                            End If
                        End SyncLock
                    End If
                    result = Bool(Done)
                Case Else
                    ctx.Response.StatusCode = 404
                    ctx.Response.Close()
                    Return
            End Select
            Send(ctx, 200, "<" & op.LocalName & "Response xmlns=""" & op.NamespaceURI & """><" & op.LocalName & "Result>" & result &
                "</" & op.LocalName & "Result></" & op.LocalName & "Response>")
        End Sub

        Private Shared Function Bool(Value As Boolean) As String
            Return If(Value, "true", "false")
        End Function

        Private Shared Function Ints(Values As List(Of Integer)) As String
            Return String.Concat(Values.Select(Function(x) "<int>" & x & "</int>"))
        End Function

        ''' <summary>The open reports as a serialized DataTable (schema and diffgram, as a web service returns one).</summary>
        Private Function MissingTable() As String
            Dim dt As New DataTable("MissingSpecies")
            For Each c In {"ID_MissingSpecies:I", "Art_Wissenschaftlich:S", "Autor:S", "Art_Deutsch:S", "ID_Kategorie:I", "ID_Gruppe:I", "ID_Untergruppe:I",
                           "Bemerkungen:S", "User_Name:S", "User_EMail:S", "User_Telefon:S", "Date_Create:D", "IsClosed:B", "ID_Art:I", "Editor_Bemerkung:S"}
                Dim p = c.Split(":"c)
                dt.Columns.Add(p(0), If(p(1) = "I", GetType(Integer), If(p(1) = "D", GetType(Date), If(p(1) = "B", GetType(Boolean), GetType(String)))))
            Next
            SyncLock _Missing
                For Each m In _Missing.Where(Function(x) Not x.IsClosed)
                    dt.Rows.Add(m.ID, m.Art_Wissenschaftlich, m.Autor, m.Art_Deutsch, m.ID_Kategorie, m.ID_Gruppe, m.ID_Untergruppe, m.Bemerkungen,
                                m.User_Name, m.User_EMail, m.User_Telefon, m.Date_Create, m.IsClosed, m.ID_Art, m.Editor_Bemerkung)
                Next
            End SyncLock
            dt.AcceptChanges()
            Dim sb As New StringBuilder
            ' one writer each: the schema writer starts a document, which a fragment writer refuses
            Using w = XmlWriter.Create(sb, New XmlWriterSettings With {.OmitXmlDeclaration = True})
                dt.WriteXmlSchema(w)
            End Using
            Using w = XmlWriter.Create(sb, New XmlWriterSettings With {.OmitXmlDeclaration = True})
                dt.WriteXml(w, XmlWriteMode.DiffGram)
            End Using
            ' the rows are in no namespace, not in the answer element's default namespace (else the client reads no rows)
            Return sb.Replace("<DocumentElement>", "<DocumentElement xmlns="""">").ToString
        End Function

        Private Shared Sub Send(ctx As HttpListenerContext, Status As Integer, Body As String)
            Dim xml As String = "<?xml version=""1.0"" encoding=""utf-8""?>" &
                "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" & Body & "</soap:Body></soap:Envelope>"
            Dim data As Byte() = Encoding.UTF8.GetBytes(xml)
            ctx.Response.StatusCode = Status
            ctx.Response.ContentType = "text/xml; charset=utf-8"
            ctx.Response.ContentLength64 = data.Length
            ctx.Response.OutputStream.Write(data, 0, data.Length)
            ctx.Response.Close()
        End Sub

        Private Shared Sub Fault(ctx As HttpListenerContext, Message As String)
            Send(ctx, 500, "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>" & SecurityElement.Escape(Message) & "</faultstring></soap:Fault>")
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
        ''' <summary>ReferenzServiceStandIn.exe [port [sign-in-url] [user=rights ...]] - serves until Enter, or for good when the input has ended
        ''' (started in the background); default port 8098, the one in 002's settings. A user is the sign-in server's user id (the cloud
        ''' stand-in numbers its accounts from 1 in the order given) or an access token; rights: admin, arten, extended, K&lt;ID_Kategorie&gt;,
        ''' G&lt;ID_Gruppe&gt;, comma separated (none: a user without edit rights).</summary>
        Public Sub Main(args As String())
            Using srv As New ReferenzServer(If(args.Length > 0, CInt(args(0)), 8098))
                For Each a In args.Skip(1)
                    If a.StartsWith("http") Then
                        srv.AuthServerUrl = a
                        Continue For
                    End If
                    Dim p = a.Split({"="c}, 2)
                    Dim Rights = ReferenzServer.UserRights.Parse(If(p.Length > 1, p(1), ""))
                    If p(0).All(AddressOf Char.IsDigit) Then srv.AddUser(CInt(p(0)), Rights) Else srv.AddUser(p(0), Rights)
                Next
                srv.Start()
                Console.WriteLine("Reference service stand-in on " & srv.ServiceUrl)
                If Console.In.ReadLine() Is Nothing Then Threading.Thread.Sleep(Threading.Timeout.Infinite)
            End Using
        End Sub
    End Module

End Namespace
