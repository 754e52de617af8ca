Imports System.Globalization
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports System.Reflection
Imports System.Xml
Imports Newtonsoft.Json
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms

''' <summary>
''' Client of the ornitho.de observation interface (My.Settings.OrnithoURL): login, the user's own sightings of a date
''' range, one sighting by its GUID, upload; and reader of a sightings file saved from it (XML or JSON). A sighting is a
''' JSON object with the groups observer, species, place, form and protocol, holding the fields of
''' clsREST_Ornitho_Beobachtung under the name after their prefix (observers_guid -> observer/guid), and the lists
''' details and medias. Answers are read as XML (RESTFunctions.GetResponse_XMLFromJSON), sightings under root/sightings.
''' </summary>
Public Class clsREST_Ornitho
    Private ReadOnly cBasisURL As String = My.Settings.OrnithoURL

    ''' <summary>The local observer an ornitho.de observer code is assigned to (import wizard, file mode).</summary>
    Public Class udtMappingData
        Public GUID_Beobachter As String = ""
        Public Beobachter As String = ""
        Public Ort As String = ""
    End Class

    Public Property Application As clsApplication
    ''' <summary>Set by the import's cancel button; a download still running returns Nothing.</summary>
    Public Property WorkCanceled As Boolean = False
    Public Property TimeOut As Integer = 60000

    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub

    ''' <summary>Returns the user's ornitho.de observer id, or -1 with the reason in Message.</summary>
    Public Function CheckLoginData(eMail As String, Password As String, Optional ByRef Message As String = "") As Integer
        Dim XML As XmlDocument
        Try
            XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "login", "POST", JsonConvert.SerializeObject(Login(eMail, Password)), TimeOut)
        Catch ex As Exception
            Message = ex.Message
            Return -1
        End Try
        Dim ID As String = If(XML?.SelectSingleNode("root/observer_id")?.InnerText, "")
        If IsNumber(ID) AndAlso CInt(ID) > 0 Then Return CInt(ID)
        Message = If(XML?.SelectSingleNode("root/message")?.InnerText, "Das Portal ornitho.de antwortet nicht.")
        Return -1
    End Function

    ''' <summary>The user's sightings observed from Start to Ende (both days included); at most MaxItems when above 0.</summary>
    Public Function GetBeobachtungen(eMail As String, Password As String, Start As Date, Ende As Date, Progress As frmProgress, MaxItems As Integer) As List(Of clsREST_Ornitho_Beobachtung)
        If Progress IsNot Nothing Then Progress.InfoText = "Beobachtungen werden von ornitho.de geladen... Bitte warten..."
        Dim XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "observations?" & Query(eMail, Password) &
                    "&date_from=" & Start.ToString("yyyy-MM-dd") & "&date_to=" & Ende.ToString("yyyy-MM-dd"), "GET", "", TimeOut)
        If XML Is Nothing OrElse WorkCanceled Then Return Nothing
        Return ReadSightings(XML, MaxItems)
    End Function

    ''' <summary>The sightings of a file saved from ornitho.de (.json, else XML); at most MaxItems when above 0.</summary>
    Public Function GetBeobachtungen(FileName As String, MaxItems As Integer) As List(Of clsREST_Ornitho_Beobachtung)
        Dim Doc As XmlDocument
        If IO.Path.GetExtension(FileName).ToLower = ".json" Then
            Doc = Application.NetObjects.Access.JSONToXML(IO.File.ReadAllText(FileName))
        Else
            Doc = New XmlDocument
            Doc.Load(FileName)
        End If
        If Doc Is Nothing Then Return Nothing
        Return ReadSightings(Doc, MaxItems)
    End Function

    ''' <summary>The user's sighting with this GUID, or Nothing when the portal has none.</summary>
    Public Function GetBeobachtung(eMail As String, Password As String, GUID_Daten As String) As clsREST_Ornitho_Beobachtung
        Dim XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "observations/" & Uri.EscapeDataString(FormatGUID_Std(GUID_Daten)) & "?" & Query(eMail, Password), "GET", "", TimeOut)
        If XML Is Nothing Then Return Nothing
        Return ReadSightings(XML, 1).FirstOrDefault
    End Function

    ''' <summary>
    ''' Sends each sighting (a new GUID creates, a known one replaces) and returns how many the portal took; each refusal
    ''' becomes an entry of Results. Progress is stepped once per sighting.
    ''' </summary>
    Public Function SetBeobachtungen(eMail As String, Password As String, Beobachtungen As List(Of clsREST_Ornitho_Beobachtung), ByRef Results As List(Of clsLogItem), Progress As frmProgress) As Integer
        Dim Done As Integer = 0
        Results = New List(Of clsLogItem)
        For Each B In Beobachtungen
            Try
                Dim Body = Login(eMail, Password)
                Body.Add("sighting", ToJson(B))
                Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "observations", "POST", JsonConvert.SerializeObject(Body), TimeOut)
                Done += 1
            Catch ex As Exception
                Results.Add(New clsLogItem(FormatGUID_Std(B.observers_guid), "", "", ex.Message, 0, True))
            End Try
            Progress?.PerformStep()
        Next
        Return Done
    End Function

    Private Shared Function Login(eMail As String, Password As String) As Dictionary(Of String, Object)
        Return New Dictionary(Of String, Object) From {{"user_email", eMail}, {"user_pw", Password}}
    End Function

    Private Shared Function Query(eMail As String, Password As String) As String
        Return "user_email=" & Uri.EscapeDataString(eMail) & "&user_pw=" & Uri.EscapeDataString(Password)
    End Function

    ''' <summary>Group and field of a flat property: observers_guid -> observer, guid; species_id -> species, id.</summary>
    Private Shared Function Place(P As PropertyInfo) As String()
        Dim Parts = P.Name.Split({"_"c}, 2)
        If Parts(0) = "observers" Then Parts(0) = "observer"
        Return Parts
    End Function

    Private Shared Function Fields() As IEnumerable(Of PropertyInfo)
        Return GetType(clsREST_Ornitho_Beobachtung).GetProperties().Where(Function(p) p.CanWrite AndAlso p.Name.Contains("_"))
    End Function

    Private Shared Function ToJson(B As clsREST_Ornitho_Beobachtung) As Dictionary(Of String, Object)
        Dim Sighting As New Dictionary(Of String, Object)
        For Each P In Fields()
            Dim Pl = Place(P)
            If Not Sighting.ContainsKey(Pl(0)) Then Sighting(Pl(0)) = New Dictionary(Of String, Object)
            Dim V = P.GetValue(B)
            If TypeOf V Is Date Then V = CDate(V).ToString("yyyy-MM-dd")
            Sighting(Pl(0))(Pl(1)) = V
        Next
        Sighting("details") = B.Details.Select(Function(d) New Dictionary(Of String, Object) From {{"count", d.count}, {"sex", d.sex}, {"age", d.age}}).ToList
        Sighting("medias") = B.Medias.Select(Function(m) New Dictionary(Of String, Object) From {{"type", m.type}, {"id", m.id}, {"filename", m.filename}, {"path", m.path}, {"metadata", m.metadata}}).ToList
        Return Sighting
    End Function

    Private Shared Function ReadSightings(Doc As XmlDocument, MaxItems As Integer) As List(Of clsREST_Ornitho_Beobachtung)
        Dim List As New List(Of clsREST_Ornitho_Beobachtung)
        For Each Node As XmlNode In Doc.SelectNodes("//sightings")
            If MaxItems > 0 AndAlso List.Count >= MaxItems Then Exit For
            Dim B As New clsREST_Ornitho_Beobachtung
            For Each P In Fields()
                Dim Pl = Place(P)
                Dim Group = Node.SelectSingleNode(Pl(0))
                If Group Is Nothing Then Continue For
                Dim V As String = GetChildValue(Group, Pl(1), "")
                If V = "" Then Continue For
                Select Case If(Nullable.GetUnderlyingType(P.PropertyType), P.PropertyType)
                    Case GetType(String) : P.SetValue(B, V)
                    Case GetType(Integer) : P.SetValue(B, CInt(Double.Parse(V, CultureInfo.InvariantCulture)))
                    Case GetType(Double) : P.SetValue(B, Double.Parse(V, CultureInfo.InvariantCulture))
                    Case GetType(Boolean) : P.SetValue(B, V.ToLower = "true" OrElse V = "1")
                    Case GetType(Date) : P.SetValue(B, CType(Date.ParseExact(V.Substring(0, 10), "yyyy-MM-dd", CultureInfo.InvariantCulture), Date?))
                End Select
            Next
            For Each D As XmlNode In Node.SelectNodes("details")
                B.Details_Add(New clsREST_Ornitho_Beobachtung_Detail With {.count = CInt(Val(GetChildValue(D, "count", "0"))), .sex = GetChildValue(D, "sex", ""), .age = GetChildValue(D, "age", "")})
            Next
            For Each M As XmlNode In Node.SelectNodes("medias")
                B.Medias_Add(New clsREST_Ornitho_Beobachtung_Media With {.type = GetChildValue(M, "type", ""), .id = CInt(Val(GetChildValue(M, "id", "0"))), .filename = GetChildValue(M, "filename", ""), .path = GetChildValue(M, "path", ""), .metadata = GetChildValue(M, "metadata", "")})
            Next
            List.Add(B)
        Next
        Return List
    End Function
End Class
