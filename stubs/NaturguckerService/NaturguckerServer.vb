' Stand-in for the naturgucker.de mobile interface, written from this repository's callers (002 clsREST_Naturgucker, used by
' 005 clsExport_REST_Naturgucker / clsImport_REST_Naturgucker): a portal on localhost that knows its accounts (e-mail + MD5 of
' the password) and its species list (fiart -> scientific name), keeps the sightings sent to it in memory and lists them again.
Imports System.Globalization
Imports System.Net
Imports System.Text
Imports System.Threading

Namespace NaturguckerServiceStandIn

    Public Class NaturguckerServer
        Implements IDisposable

        Private ReadOnly _Http As New HttpListener
        Private _Running As Boolean
        Private ReadOnly _Accounts As Dictionary(Of String, String)
        Private ReadOnly _Species As Dictionary(Of Integer, String)
        ''' <summary>The sightings held, in the order they came: each the query values it was sent with, plus "email1".</summary>
        Public ReadOnly Property Sightings As New List(Of Dictionary(Of String, String))

        ''' <param name="accounts">e-mail -> lower-case MD5 of the password.</param>
        ''' <param name="species">the portal's species numbers (fiart) and their scientific names.</param>
        Public Sub New(port As Integer, accounts As Dictionary(Of String, String), species As Dictionary(Of Integer, String))
            _Accounts = New Dictionary(Of String, String)(accounts, StringComparer.OrdinalIgnoreCase)
            _Species = species
            _Http.Prefixes.Add("http://localhost:" & port & "/mobil/")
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
                    Dim data As Byte() = Encoding.UTF8.GetBytes(Answer(ctx.Request.QueryString))
                    ctx.Response.ContentType = "application/json; charset=utf-8"
                    ctx.Response.ContentLength64 = data.Length
                    ctx.Response.OutputStream.Write(data, 0, data.Length)
                    ctx.Response.Close()
                Catch
                    ctx.Response.StatusCode = 500
                    ctx.Response.Close()
                End Try
            End While
        End Sub

        Private Function Answer(q As Specialized.NameValueCollection) As String
            Dim email As String = If(q("email1"), "")
            If Not _Accounts.ContainsKey(email) OrElse _Accounts(email) <> If(q("md5"), "").ToLower Then Return "{""meldung"":""Nutzer unbekannt""}"
            Select Case q("modul")
                Case "login"
                    Return "{""meldung"":""Nutzer bekannt""}"
                Case "beobachtungen_eintragen"
                    Dim fiart As Integer
                    If Not Integer.TryParse(q("fiart"), fiart) OrElse Not _Species.ContainsKey(fiart) OrElse q("guid") = "" OrElse q("datum") = "" Then Return "{""status"":""1""}"
                    Dim s As New Dictionary(Of String, String)
                    For Each k As String In q.AllKeys
                        If k <> "md5" AndAlso k <> "modul" AndAlso k <> "service" Then s(k) = q(k)
                    Next
                    SyncLock Sightings
                        Sightings.RemoveAll(Function(x) x("guid") = s("guid"))
                        Sightings.Add(s)
                    End SyncLock
                    Return "{""status"":""0""}"
                Case "beobachtungen"
                    Return List(email, q)
                Case Else
                    Return "{""meldung"":""Unbekanntes Modul""}"
            End Select
        End Function

        ''' <summary>One page (offset, zeilen) of the sightings that match the dates and, with nureigenedaten=1, the account's own.</summary>
        Private Function List(email As String, q As Specialized.NameValueCollection) As String
            Dim de As CultureInfo = CultureInfo.GetCultureInfo("de-DE")
            Dim von, bis As Date
            Dim hasVon As Boolean = Date.TryParseExact(q("datumvon"), "dd.MM.yyyy", de, DateTimeStyles.None, von)
            Dim hasBis As Boolean = Date.TryParseExact(q("datumbis"), "dd.MM.yyyy", de, DateTimeStyles.None, bis)
            Dim found As New List(Of Dictionary(Of String, String))
            SyncLock Sightings
                For Each s In Sightings
                    Dim d As Date = Date.ParseExact(s("datum"), "dd.MM.yyyy", de)
                    If hasVon AndAlso d < von Then Continue For
                    If hasBis AndAlso d > bis Then Continue For
                    If q("nureigenedaten") = "1" AndAlso Not String.Equals(s("email1"), email, StringComparison.OrdinalIgnoreCase) Then Continue For
                    found.Add(s)
                Next
            End SyncLock
            Dim offset As Integer = CInt(Val(q("offset")))
            Dim rows As Integer = CInt(Val(If(q("zeilen"), "100")))
            Dim sb As New StringBuilder("{offset:" & found.Count & ",daten:[")
            For i As Integer = offset To Math.Min(found.Count, offset + rows) - 1
                Dim s = found(i)
                Dim name As String = _Species(CInt(s("fiart")))
                Dim parts As String() = name.Split({" "c}, 2)
                If i > offset Then sb.Append(",")
                sb.Append("{")
                For Each kv In {("guid", s("guid")), ("datum", s("datum")), ("detailzeit", Field(s, "detailzeit")), ("fiart", s("fiart")),
                                ("artname", name), ("gattung", parts(0)), ("taxon", If(parts.Length > 1, parts(1), "")), ("gruppe", ""),
                                ("anzahl", Field(s, "anzahl")), ("fialter", Field(s, "fialter")), ("figeschlecht", Field(s, "figeschlecht")), ("fiwas", Field(s, "fiwas")),
                                ("geschaetzt", Field(s, "geschaetzt")), ("bemerkung", Field(s, "bemerkung")), ("lat", Field(s, "lat")), ("lng", Field(s, "lng")),
                                ("vorname", ""), ("name", s("email1")), ("bundesland", ""), ("land", "")}
                    ' Species number, count, codes and position are JSON numbers, as the portal lists them; the rest is text.
                    Dim n As Double
                    sb.Append("""" & kv.Item1 & """:" & If({"fiart", "anzahl", "fialter", "figeschlecht", "fiwas", "lat", "lng"}.Contains(kv.Item1) AndAlso Double.TryParse(kv.Item2, NumberStyles.Float, CultureInfo.InvariantCulture, n), kv.Item2, """" & kv.Item2.Replace("\", "\\").Replace("""", "\""") & """") & ",")
                Next
                sb.Length -= 1
                sb.Append("}")
            Next
            Return sb.Append("]}").ToString()
        End Function

        Private Shared Function Field(s As Dictionary(Of String, String), key As String) As String
            Return If(s.ContainsKey(key), s(key), "")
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
        ''' <summary>NaturguckerServiceStandIn.exe port email md5 fiart=Name ... - serves until Enter is pressed (default port 8092, the one in 002's settings).</summary>
        Public Sub Main(args As String())
            Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8092)
            Dim accounts As New Dictionary(Of String, String)
            If args.Length > 2 Then accounts(args(1)) = args(2).ToLower
            Dim species As New Dictionary(Of Integer, String)
            For Each a In args.Skip(3)
                species(CInt(a.Split("="c)(0))) = a.Split("="c)(1)
            Next
            Using srv As New NaturguckerServer(port, accounts, species)
                srv.Start()
                Console.WriteLine("naturgucker stand-in on http://localhost:" & port & "/mobil/ - Enter ends it.")
                Console.ReadLine()
            End Using
        End Sub
    End Module

End Namespace
