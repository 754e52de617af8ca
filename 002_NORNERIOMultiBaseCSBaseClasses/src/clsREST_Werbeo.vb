' Wraps a REST service whose base URL comes from the application settings and which serves as the
' portal list endpoint. Each public method builds a URL, and for POSTs a hand-assembled JSON body,
' then sends it through Application.NetObjects.RESTFunctions, which hands back the JSON response
' as an XmlDocument that is read with XPath. CheckLoginData yields the bearer string that callers
' pass as SessionToken to the portal-scoped methods, which send it as the Authorization header;
' GetPortals and GetSurveys send no header. Most methods return 0, an empty string or an empty
' collection when no response arrives or a value is not numeric. GetBeobachtungen pages through
' occurrences and shares the TimeOut, Progress and CancelRequested properties with its caller.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports System.Threading
Imports System.Text
Imports System.Xml

Public Class clsREST_Werbeo
    ''' <summary>
    ''' Read from the settings once per instance. GetPortals queries this URL directly, and every
    ''' other endpoint is formed by appending "/security/token" or "/" &amp; PortalID &amp; "/..."
    ''' to it, so the value must be the portal collection endpoint itself.
    ''' </summary>
    Private ReadOnly cBasisURL As String = My.Settings.WerbeoURL

#Region "Properties"
    ''' <summary>
    ''' Supplies the NetObjects.RESTFunctions helper that every request in this class goes through.
    ''' It is set by the constructor and is read on each call, never cached.
    ''' </summary>
    Public Property Application As clsApplication
    ''' <summary>
    ''' Optional progress form. Only GetBeobachtungen touches it, calling PerformStep once for every
    ''' occurrence it parses. The caller must size it beforehand, for example with
    ''' GetBeobachtungen_Count.
    ''' </summary>
    Public Property Progress As frmProgress = Nothing
    ''' <summary>
    ''' Polled only by GetBeobachtungen, after each parsed occurrence. That method calls
    ''' Windows.Forms.Application.DoEvents during its loop, so a UI handler can set this flag while
    ''' the download is running. The flag is never reset here.
    ''' </summary>
    Public Property CancelRequested As Boolean = False
    ''' <summary>
    ''' Passed unchanged as the timeout argument of every request made by this class, so one setting
    ''' governs all calls.
    ''' </summary>
    Public Property TimeOut As Integer = 60000
#End Region

#Region "Methods"
    ''' <summary>
    ''' Only stores the application object. No request is sent and no login happens here.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub
    ''' <summary>
    ''' Logs in by POSTing the credentials to /security/token. On success it returns "Bearer "
    ''' followed by the access token, for example "Bearer abc" for a token "abc". That string is
    ''' exactly what the other methods expect as SessionToken, because they put it into the
    ''' Authorization header verbatim. An empty string means the login failed.
    ''' </summary>
    Public Function CheckLoginData(eMail As String, Password As String) As String
        Dim XML As XmlDocument
        Dim Token As String

        ' JsonConvert.ToString turns each value into a quoted JSON string literal with quotes and
        ' backslashes escaped, so the body stays valid JSON for any e-mail address or password.
        ' The header argument is Nothing because this call is the one that obtains the token.
        XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "/security/token", "POST", "{""email"": " & Newtonsoft.Json.JsonConvert.ToString(eMail) & ", ""password"": " & Newtonsoft.Json.JsonConvert.ToString(Password) & "}", TimeOut, "application/json", Nothing)
        ' A missing response is reported the same way as an empty token: as an empty string.
        If XML Is Nothing Then Return ""

        ' The converted document places the top-level JSON object under a root element, so the
        ' token's access_token field is read as root/token/access_token.
        Token = NZ(XML.SelectSingleNode("root/token/access_token").InnerXml, "")
        ' A token that is empty or whitespace counts as a failed login, so a caller can test the
        ' result against "" alone.
        If Not Token.Trim = "" Then
            Return "Bearer " & Token
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Returns portal names mapped to their numeric IDs, with the keys ordered by name through
    ''' SortedList. Only one page is requested, with limit=1000 and offset 0, so no further portals
    ''' are fetched beyond that page. No Authorization header is sent, so this call works before
    ''' login.
    ''' </summary>
    Public Function GetPortals() As SortedList(Of String, Integer)
        Dim liPortals As New SortedList(Of String, Integer)
        Dim XML As XmlDocument
        Dim Nodes As XmlNodeList
        Dim ID_Portal As String = ""
        Dim Portal As String = ""

        ' The query asks for ascending ID order. Together with the duplicate check below, this
        ' decides which portal survives when two portals share a name.
        XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "?limit=1000&offset=0&sortField=ID&sortOrder=ASC",
                                                                            "GET", "", TimeOut, "application/json", Nothing)
        If XML Is Nothing Then Return liPortals

        ' Each element of the response's portal array becomes its own root/portal element, so this
        ' loop visits one portal per node.
        Nodes = XML.SelectNodes("root/portal")
        For Each Node As XmlNode In Nodes
            ID_Portal = NZ(Node.SelectSingleNode("id").InnerText, "").trim
            ' Entries whose ID is not numeric are skipped before the CInt conversion below.
            If IsNumber(ID_Portal) = False Then Continue For

            Portal = NZ(Node.SelectSingleNode("name").InnerText, "").trim
            ' Portals without a name are dropped, because the name is the key of the result.
            If Portal = "" Then Continue For
            ' On duplicate names the first portal in the response is kept, which is the lower ID
            ' given the requested sort, and later ones are silently dropped.
            If liPortals.ContainsKey(Portal) Then Continue For
            liPortals.Add(Portal, CInt(ID_Portal))
        Next

        Return liPortals
    End Function
    ''' <summary>
    ''' Lists the surveys of one portal, keyed and sorted by survey name, as clsREST_Werbeo_Survey
    ''' objects carrying the ID, description, availability and tags. It uses the same single-page
    ''' request (limit=1000) and sends no Authorization header.
    ''' </summary>
    Public Function GetSurveys(ID_Portal As Integer) As SortedList(Of String, clsREST_Werbeo_Survey)
        Dim liSurveys As New SortedList(Of String, clsREST_Werbeo_Survey)
        Dim Survey As clsREST_Werbeo_Survey
        Dim XML As XmlDocument
        Dim Nodes As XmlNodeList
        Dim Node As XmlNode
        Dim surveyID As String = ""
        Dim surveyName As String = ""
        Dim Description As String = ""
        Dim Availability As String = ""

        XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "/" & ID_Portal & "/surveys?limit=1000&offset=0&sortField=ID&sortOrder=ASC",
                                                                            "GET", "", TimeOut, "application/json", Nothing)
        If XML Is Nothing Then Return liSurveys

        ' The surveys array of the response appears as repeated root/surveys elements, one per
        ' survey.
        Nodes = XML.SelectNodes("root/surveys")
        For Each Node In Nodes
            surveyID = NZ(Node.SelectSingleNode("id").InnerText, "").trim
            ' Surveys with a non-numeric ID are skipped so that CInt below only receives numeric
            ' text.
            If IsNumber(surveyID) = False Then Continue For

            surveyName = NZ(Node.SelectSingleNode("name").InnerText, "").trim
            If surveyName = "" Then Continue For
            ' Description and availability are copied trimmed. Empty values stay empty here;
            ' CreateSurvey fills defaults for such values only when a survey is sent back.
            Description = NZ(Node.SelectSingleNode("description").InnerText, "").trim
            Availability = NZ(Node.SelectSingleNode("availability").InnerText, "").trim
            ' The duplicate-name check comes after all the fields are read. Either way, only the
            ' first survey with a given name reaches the list.
            If liSurveys.ContainsKey(surveyName) Then Continue For

            Survey = New clsREST_Werbeo_Survey With {
                .name = surveyName,
                .id = CInt(surveyID),
                .description = Description,
                .availability = Availability
            }
            ' A JSON tags array is represented as repeated tags child elements, so each element
            ' holds one tag text. The tags are added to the survey in response order.
            Dim Tags As XmlNodeList = Node.SelectNodes("tags")
            If Tags.Count > 0 Then
                For Each Tag As XmlNode In Tags
                    Survey.AddTag(Tag.InnerText)
                Next
            End If
            ' The name is the key, so callers look surveys up by name and read the numeric ID from
            ' the stored object.
            liSurveys.Add(surveyName, Survey)
        Next

        Return liSurveys
    End Function
    ''' <summary>
    ''' Creates a person in the portal and returns the entityId from the response, or 0 on any
    ''' failure. When GUID_Beobachter is not empty it is sent as externalKey, which lets the GUID
    ''' overload of GetPersonID find the person again later.
    ''' </summary>
    Public Function CreatePerson(SessionToken As String, PortalID As Integer, FirstName As String, LastName As String, GUID_Beobachter As String) As Integer
        Dim XML As XmlDocument
        Dim Header As New SortedList(Of String, String)
        Dim Nodes As XmlNodeList

        ' If both names are blank, nothing is sent and 0 is returned.
        If FirstName.Trim = "" AndAlso LastName.Trim = "" Then Return 0
        ' A single blank name is replaced by "-" so that both fields always carry a value. For
        ' example, FirstName "" and LastName "B" are sent as firstName "-" and lastName "B".
        If FirstName.Trim = "" Then FirstName = "-"
        If LastName.Trim = "" Then LastName = "-"

        ' SessionToken is sent exactly as given, so it must already carry the "Bearer " prefix
        ' that CheckLoginData returns.
        Header.Add("Authorization", SessionToken)

        ' The two branches differ only in whether the externalKey field is included in the body.
        If GUID_Empty(GUID_Beobachter) Then
            XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "/" & PortalID & "/people",
                                                                               "POST",
                                                                               "{""firstName"": " & Newtonsoft.Json.JsonConvert.ToString(FirstName.Trim) & ", ""lastName"": " & Newtonsoft.Json.JsonConvert.ToString(LastName.Trim) & " }",
                                                                               TimeOut,
                                                                               "application/json",
                                                                               Header)
        Else
            ' The externalKey is formed as FormatGUID_Std, then braces stripped, then trimmed and
            ' lower-cased. This is the same transformation the GUID overload of GetPersonID
            ' applies to its query, so the stored key and the lookup key match.
            XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "/" & PortalID & "/people",
                                                                               "POST",
                                                                               "{""firstName"": " & Newtonsoft.Json.JsonConvert.ToString(FirstName.Trim) & ", ""lastName"": " & Newtonsoft.Json.JsonConvert.ToString(LastName.Trim) & ", ""externalKey"": """ & FormatGUID_Std(GUID_Beobachter).Replace("{", "").Replace("}", "").Trim.ToLower & """ }",
                                                                               TimeOut,
                                                                               "application/json",
                                                                               Header)
        End If
        If XML Is Nothing Then Return 0

        ' The new person's ID is expected in an entityId field at the top level of the response
        ' object.
        Nodes = XML.SelectNodes("//root")
        If Nodes.Count = 0 Then Return 0

        ' Item("entityId") returns the first child element with that name. The ID is converted
        ' only when it is numeric; otherwise the result is 0.
        If IsNumber(Nodes.Item(0).Item("entityId").InnerText.Trim) = True Then
            Return CInt(Nodes.Item(0).Item("entityId").InnerText.Trim)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Sends a survey to the portal's /surveys endpoint with POST and returns the entityId from the
    ''' response, or 0. When oSurvey.id is 0 the body carries no id; otherwise the id is included.
    ''' Tags are included only when there are any, which gives four variants of the body. The passed
    ''' object is modified in place: a blank description is replaced by the name and a blank
    ''' availability by "RESTRICTED", and the caller sees both changes.
    ''' </summary>
    Public Function CreateSurvey(SessionToken As String, PortalID As Integer, oSurvey As clsREST_Werbeo_Survey, ByRef ErrMsg As String) As Integer
        Dim XML As XmlDocument
        Dim Header As New SortedList(Of String, String)
        Dim entityId As String
        Dim TagString As New StringBuilder

        ' A missing survey or a blank name returns 0 without any request and without setting
        ' ErrMsg.
        If oSurvey Is Nothing Then Return 0
        If oSurvey.name.Trim = "" Then Return 0
        If oSurvey.description.Trim = "" Then oSurvey.description = oSurvey.name.Trim
        If oSurvey.availability.Trim = "" Then oSurvey.availability = "RESTRICTED"
        ' Builds a comma-separated list of JSON string literals. For example, tags x and y give
        ' "x","y", and the body then ends with "tags": [ "x","y" ].
        For Each Tag As String In oSurvey.tags
            If TagString.Length > 0 Then TagString.Append(",")
            TagString.Append(Newtonsoft.Json.JsonConvert.ToString(Tag))
        Next
        Header.Add("Authorization", SessionToken)

        Try
            ' An id of 0 marks a survey that is not yet known to the service.
            If oSurvey.id = 0 Then
                ' When there are no tags, the tags field is left out entirely rather than sent as
                ' an empty array.
                If TagString.Length > 0 Then
                    XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "/" & PortalID & "/surveys",
                                                                                       "POST",
                                                                                       "{""name"": " & Newtonsoft.Json.JsonConvert.ToString(oSurvey.name.Trim) & ", ""description"": " & Newtonsoft.Json.JsonConvert.ToString(oSurvey.description.Trim) & ", ""availability"": """ & oSurvey.availability.Trim & """, ""tags"": [ " & TagString.ToString & " ] }",
                                                                                       TimeOut,
                                                                                       "application/json",
                                                                                       Header)
                Else
                    XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "/" & PortalID & "/surveys",
                                                                                       "POST",
                                                                                       "{""name"": " & Newtonsoft.Json.JsonConvert.ToString(oSurvey.name.Trim) & ", ""description"": " & Newtonsoft.Json.JsonConvert.ToString(oSurvey.description.Trim) & ", ""availability"": """ & oSurvey.availability.Trim & """ }",
                                                                                       TimeOut,
                                                                                       "application/json",
                                                                                       Header)
                End If
            Else
                If TagString.Length > 0 Then
                    ' Here the existing id is written as a quoted value, while the name and
                    ' description go through JsonConvert.ToString. Availability is placed between
                    ' quotes exactly as it stands after trimming.
                    XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "/" & PortalID & "/surveys",
                                                                                       "POST",
                                                                                       "{""id"": """ & oSurvey.id & """,""name"": " & Newtonsoft.Json.JsonConvert.ToString(oSurvey.name.Trim) & ", ""description"": " & Newtonsoft.Json.JsonConvert.ToString(oSurvey.description.Trim) & ", ""availability"": """ & oSurvey.availability.Trim & """, ""tags"": [ " & TagString.ToString & " ] }",
                                                                                       TimeOut,
                                                                                       "application/json",
                                                                                       Header)
                Else
                    XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "/" & PortalID & "/surveys",
                                                                                       "POST",
                                                                                       "{""id"": """ & oSurvey.id & """,""name"": " & Newtonsoft.Json.JsonConvert.ToString(oSurvey.name.Trim) & ", ""description"": " & Newtonsoft.Json.JsonConvert.ToString(oSurvey.description.Trim) & ", ""availability"": """ & oSurvey.availability.Trim & """ }",
                                                                                       TimeOut,
                                                                                       "application/json",
                                                                                       Header)
                End If
            End If
        Catch ex As Exception
            ' Any exception thrown by the request ends up here. ErrMsg receives a German hint that
            ' the user may lack permission to create a new project, and 0 is returned.
            ErrMsg = "Ggf. besitzen Sie keine Berechtigung ein neues Projekt anzulegen."
            Return 0
        End Try

        ' A missing response also returns 0 but leaves ErrMsg untouched, so a 0 result does not
        ' always come with a message.
        If XML Is Nothing Then Return 0

        ' The new or updated survey ID is read from root/entityId. A non-numeric value yields 0.
        entityId = NZ(XML.SelectSingleNode("root/entityId").InnerXml, "")
        If IsNumber(entityId.Trim) = True Then
            Return CInt(entityId.Trim)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Counts occurrences for a portal. It uses the same filters as GetBeobachtungen, so it can
    ''' size the progress form before the download starts. For example, PortalID 7 with SurveyID 3
    ''' and a StartDatum gives
    ''' .../7/occurrences/count?includeChildTaxa=true&amp;from=yyyy-MM-dd&amp;surveyId=3.
    ''' </summary>
    Public Function GetBeobachtungen_Count(SessionToken As String, PortalID As Integer, Optional SurveyID As Integer = 0, Optional StartDatum As System.Nullable(Of Date) = Nothing, Optional EndDatum As System.Nullable(Of Date) = Nothing, Optional ModifiedSince As System.Nullable(Of Date) = Nothing) As Integer
        Dim XML As XmlDocument
        Dim sbHTML As New System.Text.StringBuilder
        Dim htHeader As New SortedList(Of String, String)
        Dim Result As String

        sbHTML.Append(cBasisURL & "/" & PortalID & "/occurrences/count?")
        ' The first parameter is always present, so each optional filter below can begin with "&".
        sbHTML.Append("includeChildTaxa=true")
        ' Date filters are written date-only as yyyy-MM-dd. ModifiedSince additionally carries the
        ' time, as yyyy-MM-dd HH:mm:ss.
        If StartDatum.HasValue = True Then sbHTML.Append("&from=" & StartDatum.Value.ToString("yyyy-MM-dd"))
        If EndDatum.HasValue = True Then sbHTML.Append("&to=" & EndDatum.Value.ToString("yyyy-MM-dd"))
        If ModifiedSince.HasValue = True Then sbHTML.Append("&modifiedSince=" & ModifiedSince.Value.ToString("yyyy-MM-dd HH:mm:ss"))
        ' A SurveyID of 0 or less adds no survey filter, so occurrences from all surveys of the
        ' portal are counted.
        If SurveyID > 0 Then sbHTML.Append("&surveyId=" & SurveyID)

        htHeader.Add("Authorization", SessionToken)

        XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(sbHTML.ToString, "GET", "", TimeOut, "application/json", htHeader)
        ' The amount field is searched anywhere in the document. A missing response or a missing
        ' field both give 0.
        If XML Is Nothing OrElse XML.SelectSingleNode("//amount") Is Nothing Then Return 0

        Result = XML.SelectSingleNode("//amount").InnerText
        ' A non-numeric amount also gives 0, so 0 stands for both "no occurrences" and "count
        ' unavailable".
        If IsNumber(Result) = True Then
            Return CInt(Result)
        Else
            Return 0
        End If
    End Function


    ''' <summary>
    ''' Searches the portal's taxa for Latin names containing the given text, with synonyms
    ''' included. It returns a name-to-ID list of at most one page of 100 results. Blank input
    ''' returns an empty list without sending a request.
    ''' </summary>
    Public Function GetTaxons(SessionToken As String, PortalID As Integer, Art_Wissenschaftlich As String) As SortedList(Of String, Integer)
        Dim htHeader As New SortedList(Of String, String)
        Dim Url As String = ""
        Dim XML As XmlDocument
        Dim Nodes As XmlNodeList
        Dim liTaxon As New SortedList(Of String, Integer)
        Dim ID_Taxon As Integer = 0
        Dim Taxon As String = ""

        If Art_Wissenschaftlich.Trim <> "" Then
            ' Only spaces are percent-encoded. For example, "Bufo bufo" becomes
            ' nameContains=Bufo%20bufo, while other characters are placed into the URL unchanged.
            Url = cBasisURL & "/" & PortalID & "/taxa?languages=LAT&limit=100&nameContains=" & Art_Wissenschaftlich.Trim.Replace(" ", "%20") & "&offset=0&onlyTaxaAvailableForInput=false&onlyUsedTaxa=false&withSynonyms=true"
            htHeader.Clear()
            htHeader.Add("Authorization", SessionToken)
            XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(Url, "GET", "", TimeOut, "application/json", htHeader)
            If XML Is Nothing Then Return liTaxon
            Nodes = XML.SelectNodes("//taxon")
            For i As Integer = 0 To Nodes.Count - 1
                ID_Taxon = 0
                ' Each taxon node must contain name and id children, which are read through Item
                ' by element name.
                Taxon = Nodes.Item(i).Item("name").InnerText.Trim
                If IsNumber(Nodes.Item(i).Item("id").InnerText.Trim) = True Then ID_Taxon = CInt(Nodes.Item(i).Item("id").InnerText.Trim)
                ' Entries whose ID is not a positive number are dropped. For duplicate names, the
                ' first ID in the response is kept.
                If ID_Taxon > 0 AndAlso liTaxon.Keys.Contains(Taxon) = False Then liTaxon.Add(Taxon, ID_Taxon)
            Next
        End If

        ' The list is returned by assigning it to the function name, which VB treats as the return
        ' value.
        GetTaxons = liTaxon
    End Function
    ''' <summary>
    ''' Fetches one taxon by its ID and returns its name, or an empty string when there is no
    ''' response or no taxon node.
    ''' </summary>
    Public Function GetTaxonName(SessionToken As String, PortalID As Integer, TaxonID As Integer) As String
        Dim htHeader As New SortedList(Of String, String)
        Dim Url As String = ""
        Dim XML As XmlDocument
        Dim Nodes As XmlNodeList

        Url = cBasisURL & "/" & PortalID & "/taxa/" & TaxonID
        htHeader.Clear()
        htHeader.Add("Authorization", SessionToken)
        XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(Url, "GET", "", TimeOut, "application/json", htHeader)
        If XML Is Nothing Then Return ""

        Nodes = XML.SelectNodes("//taxon")
        If Nodes Is Nothing Then Return ""
        If Nodes.Count = 0 Then Return ""
        ' The name is read from the first taxon element of the response.
        Return NZ(XML.SelectNodes("//taxon").Item(0).Item("name").InnerText, "")

    End Function
    ''' <summary>
    ''' Looks up a person by first and last name, with both trimmed, and returns the ID of the first
    ''' person in the response, or 0. When several people match, all but the first are ignored.
    ''' </summary>
    Public Function GetPersonID(SessionToken As String, PortalID As Integer, Vorname As String, Nachname As String) As Integer
        Dim htHeader As New SortedList(Of String, String)
        Dim Url As String
        Dim XML As XmlDocument
        Dim Nodes As XmlNodeList

        ' The names are appended to the query as they stand after trimming; no encoding is applied
        ' here.
        Url = cBasisURL & "/" & PortalID & "/people?firstName=" & Vorname.Trim & "&lastName=" & Nachname.Trim
        htHeader.Clear()
        htHeader.Add("Authorization", SessionToken)
        XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(Url, "GET", "", TimeOut, "application/json", htHeader)
        If XML Is Nothing Then Return 0
        Nodes = XML.SelectNodes("//person")
        If Nodes.Count = 0 Then Return 0

        If IsNumber(Nodes.Item(0).Item("id").InnerText.Trim) = True Then
            Return CInt(Nodes.Item(0).Item("id").InnerText.Trim)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Looks up a person by the external key that CreatePerson stores for a GUID. The GUID is
    ''' formatted the same way: braces stripped, trimmed and lower-cased.
    ''' </summary>
    Public Function GetPersonID(SessionToken As String, PortalID As Integer, GUID_Beobachter As String) As Integer
        Dim htHeader As New SortedList(Of String, String)
        Dim Url As String
        Dim XML As XmlDocument
        Dim Nodes As XmlNodeList

        Url = cBasisURL & "/" & PortalID & "/people?externalKey=" & FormatGUID_Std(GUID_Beobachter).Replace("{", "").Replace("}", "").Trim.ToLower
        htHeader.Clear()
        htHeader.Add("Authorization", SessionToken)
        XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(Url, "GET", "", TimeOut, "application/json", htHeader)
        If XML Is Nothing Then Return 0
        Nodes = XML.SelectNodes("//person")
        ' An empty person list means no one carries this key, and 0 is returned.
        If Nodes.Count = 0 Then Return 0

        If IsNumber(Nodes.Item(0).Item("id").InnerText.Trim) = True Then
            Return CInt(Nodes.Item(0).Item("id").InnerText.Trim)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Runs the same taxa search as GetTaxons but returns the ID of the first result whose name
    ''' equals the input, ignoring case. FoundTaxa receives every distinct name from the response,
    ''' so a caller can offer candidates when nothing matches exactly. For example, input "bufo
    ''' bufo" with results "Bufo bufo" (id 12) and "Bufo bufo spinosus" returns 12, and FoundTaxa
    ''' holds both names.
    ''' </summary>
    Public Function GetTaxonID(SessionToken As String, PortalID As Integer, Art_Wissenschaftlich As String, Optional ByRef FoundTaxa As SortedSet(Of String) = Nothing) As Integer
        Dim htHeader As New SortedList(Of String, String)
        Dim Url As String = ""
        Dim XML As XmlDocument
        Dim Nodes As XmlNodeList
        Dim myID_Taxon As Integer = 0

        ' The set is replaced on every call, even for blank input or a failed request. The caller
        ' therefore never sees names left over from an earlier call and gets an empty set in those
        ' cases.
        FoundTaxa = New SortedSet(Of String)

        If Art_Wissenschaftlich.Trim <> "" Then
            Url = cBasisURL & "/" & PortalID & "/taxa?languages=LAT&limit=100&nameContains=" & Art_Wissenschaftlich.Trim.Replace(" ", "%20") & "&offset=0&onlyTaxaAvailableForInput=false&onlyUsedTaxa=false&withSynonyms=true"
            htHeader.Clear()
            htHeader.Add("Authorization", SessionToken)
            XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(Url, "GET", "", TimeOut, "application/json", htHeader)
            If XML Is Nothing Then Return 0
            Nodes = XML.SelectNodes("//taxon")
            For i As Integer = 0 To Nodes.Count - 1
                ' Both sides are trimmed and lower-cased before the comparison, so differences in
                ' case or in surrounding spaces do not prevent a match.
                If Nodes.Item(i).Item("name").InnerText.Trim.ToLower = Art_Wissenschaftlich.Trim.ToLower Then
                    ' The myID_Taxon = 0 condition keeps the first exact match when several
                    ' results, such as synonyms, share the name.
                    If IsNumber(Nodes.Item(i).Item("id").InnerText.Trim) = True AndAlso myID_Taxon = 0 Then
                        myID_Taxon = CInt(Nodes.Item(i).Item("id").InnerText.Trim)
                    End If
                End If
                ' Every result name is collected, whether or not it matched, so FoundTaxa shows
                ' the whole search outcome.
                If FoundTaxa.Contains(Nodes.Item(i).Item("name").InnerText.Trim) = False Then FoundTaxa.Add(Nodes.Item(i).Item("name").InnerText.Trim)
            Next
        End If

        Return myID_Taxon
    End Function
    ''' <summary>
    ''' Fetches one taxon and returns its numeric externalKey, but only when the taxon's taxaList
    ''' name begins with "germansl", ignoring case. A missing node at any level, a taxon from
    ''' another list, or a non-numeric key all return 0.
    ''' </summary>
    Public Function GetExternalKeyGermanSL(SessionToken As String, PortalID As Integer, taxon_id As Integer) As Integer
        Dim htHeader As New SortedList(Of String, String)
        Dim Url As String = ""
        Dim XML As XmlDocument
        Dim Nodes As XmlNodeList
        Dim GermanSL As String = ""
        Dim ExternalKey As String = ""

        Url = cBasisURL & "/" & PortalID & "/taxa/" & taxon_id.ToString
        htHeader.Add("Authorization", SessionToken)
        XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(Url, "GET", "", TimeOut, "application/json", htHeader)
        If XML Is Nothing Then Return 0
        Nodes = XML.SelectNodes("//taxon")
        If Nodes.Count = 0 Then Return 0
        ' The checks run in order from the outer element to the inner one, so each Item access
        ' below only happens after its parent element has been found.
        If Nodes.Item(0).Item("taxaList") Is Nothing Then Return 0
        If Nodes.Item(0).Item("taxaList").Item("name") Is Nothing Then Return 0
        GermanSL = Nodes.Item(0).Item("taxaList").Item("name").InnerXml
        ' Both sides are lower-cased and leading spaces are trimmed. For example, a list named
        ' "GermanSL list" passes, while any name beginning differently returns 0.
        If GermanSL.Trim.ToLower.StartsWith("germanSL".ToLower) = False Then Return 0
        If Nodes.Item(0).Item("externalKey") Is Nothing Then Return 0

        ' The key is used only as a number. Text keys produce 0, just like a missing key.
        ExternalKey = Nodes.Item(0).Item("externalKey").InnerText.Trim
        If IsNumber(ExternalKey) = True Then
            Return CInt(ExternalKey)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Asks the translation endpoint for the German text of a field value. For example, Fieldname
    ''' "lifeStage" and FieldValue "ADULT" request .../translation/de-DE/lifeStage.ADULT.
    ''' </summary>
    Public Function GetGermanTextValue(SessionToken As String, PortalID As Integer, Fieldname As String, FieldValue As String) As String
        Dim htHeader As New SortedList(Of String, String)
        Dim Url As String = ""
        Dim Text As String

        Url = cBasisURL & "/" & PortalID & "/translation/de-DE/" & Fieldname.Trim & "." & FieldValue.Trim
        htHeader.Add("Authorization", SessionToken)
        ' Uses the text variant of the helper, so the response body is returned as-is instead of
        ' being converted to XML.
        Text = Application.NetObjects.RESTFunctions.GetResponse_Text(Url, "GET", "", TimeOut, "application/json", htHeader)

        Return Text.Trim
    End Function
    ''' <summary>
    ''' Uploads one sample together with all of its observations as a single POST to /samples. It
    ''' returns the number of observations sent when the response carries a GUID entityId, and 0
    ''' otherwise. LogItems is always replaced with a new list, which collects validation problems
    ''' or the request error.
    ''' </summary>
    Public Function SetBeobachtungen(SessionToken As String, PortalID As Integer, SurveyID As Integer, Sample As clsREST_Werbeo_Sample, ByRef LogItems As List(Of clsLogItem)) As Integer
        Dim Header As New SortedList(Of String, String)
        Dim XML As XmlDocument
        Dim jsonParameters As New StringBuilder
        Dim jsonOccurrences As New StringBuilder
        Dim Nodes As XmlNodeList
        Dim StatusCode As Integer

        LogItems = New List(Of clsLogItem)
        ' A sample without observations returns 0 with an empty LogItems list and sends nothing.
        If Sample.HasBeobachtungen = False Then Return 0

        ' Both dates must be set, even for DAY samples where only the start date is sent. The
        ' problem is logged against the first observation's GUID.
        If Sample.date_from Is Nothing OrElse Sample.date_to Is Nothing Then LogItems.Add(New clsLogItem(FormatGUID_Std(Sample.Beobachtungen.Item(0).guid), "Datum", "", "Es wurde kein Datum angegeben.", 0, True))
        For Each Beobachtung As clsREST_Werbeo_Beobachtung In Sample.Beobachtungen
            ' All observations are checked before returning, so one call reports every observation
            ' that lacks a species instead of only the first.
            If Beobachtung.taxon_id = 0 Then LogItems.Add(New clsLogItem(FormatGUID_Std(Beobachtung.guid), "Art", "", "Es konnte keine Art ermittelt werden.", 0, True))
        Next
        ' Any validation entry stops the upload before the request is built.
        If LogItems.Count > 0 Then Return 0

        Header.Add("Authorization", SessionToken)

        '{
        '"id": "test_12345678",
        '"date": {
        '  "from": "2010-10-10",
        '  "to": "2010-10-11",
        '  "type": "DAY"
        '},
        'recordStatus": "COMPLETE",
        '"taxon": {
        '  "id": 1
        '},
        '"occurrenceType": "OCCURRENCE",
        '"locality": {
        '  "position": {
        '    "wkt": "POINT (10 20)",
        '    "wktEpsg": 4326,
        '    "type": "MTB_RASTER_CENTROID"
        '  },
        '  "blur": 1000
        '},
        '"survey": {
        '  "id": 2
        '},
        '"recorder": {
        '  "id": 3
        '},
        '"determiner": {
        '  "id": 3
        '}
        '}

        jsonParameters.Clear()
        ' The JSON is assembled by hand. The sample id is the sample GUID without braces, trimmed
        ' and lower-cased, following the same convention as the person externalKey.
        jsonParameters.Append("{")
        jsonParameters.Append("""id"": """ & FormatGUID_Std(Sample.guid).Replace("{", "").Replace("}", "").Trim.ToLower & """, ")
        jsonParameters.Append("""date"": {")
        ' The type is trimmed and upper-cased before the comparison, so " day " also selects the
        ' DAY branch. That branch sends only the start date; every other type sends the start
        ' date, the end date and the upper-cased type.
        Select Case Sample.date_type.Trim.ToUpper
            Case "DAY"
                jsonParameters.Append("""from"": """ & Sample.date_from.Value.ToString("yyyy-MM-dd") & """, ""type"": ""DAY""")
            Case Else
                jsonParameters.Append("""from"": """ & Sample.date_from.Value.ToString("yyyy-MM-dd") & """, ""to"": """ & Sample.date_to.Value.ToString("yyyy-MM-dd") & """, ""type"": """ & Sample.date_type.Trim.ToUpper & """")

        End Select
        jsonParameters.Append("}, ")
        jsonParameters.Append("""locality"": {")
        jsonParameters.Append("""position"": {")
        ' Text values go through GetJSONContent before being placed between quotes. The numeric
        ' wktEpsg and blur values are appended without quotes.
        jsonParameters.Append("""wkt"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Sample.locality_position_wkt) & """, ")
        jsonParameters.Append("""wktEpsg"": " & Sample.locality_position_wktepsg & ", ")
        jsonParameters.Append("""type"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Sample.locality_position_type) & """")
        jsonParameters.Append("}, ")
        jsonParameters.Append("""blur"": " & Sample.locality_blur)
        ' Locality name and location comment are added only when they are not blank, each preceded
        ' by its own comma.
        If Sample.locality_locality.Trim <> "" Then jsonParameters.Append(", ""locality"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Sample.locality_locality) & """")
        If Sample.locality_locationComment.Trim <> "" Then jsonParameters.Append(", ""locationComment"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Sample.locality_locationComment) & """")
        jsonParameters.Append("}, ")
        jsonParameters.Append("""survey"": { ")
        ' The survey object always carries Sample.survey_id.
        jsonParameters.Append("""id"": " & Sample.survey_id)
        jsonParameters.Append("}")
        ' The recorder is sent only when it has a positive ID; otherwise the field is left out.
        If Sample.recorder_id > 0 Then
            jsonParameters.Append(", ""recorder"": { ")
            jsonParameters.Append("""id"": " & Sample.recorder_id)
            jsonParameters.Append("} ")
        End If

        'unbedingt am Ende:
        jsonParameters.Append(", ""occurrences"": [ ")
        jsonOccurrences.Clear()
        ' Every observation becomes one occurrence object. The length check on jsonOccurrences
        ' places ", " between objects but not before the first one.
        For Each Beobachtung As clsREST_Werbeo_Beobachtung In Sample.Beobachtungen
            If jsonOccurrences.Length > 0 Then jsonOccurrences.Append(", ")
            jsonOccurrences.Append("{")
            ' Every occurrence is sent with recordStatus COMPLETE, whatever its other fields
            ' contain.
            jsonOccurrences.Append("""recordStatus"": ""COMPLETE"",")
            ' The occurrence id is the observation GUID, formatted the same way as the sample id.
            jsonOccurrences.Append("""id"": """ & FormatGUID_Std(Beobachtung.guid).Replace("{", "").Replace("}", "").Trim.ToLower & """, ")
            jsonOccurrences.Append("""taxon"": { ")
            jsonOccurrences.Append("""id"": " & Beobachtung.taxon_id)
            jsonOccurrences.Append("}")
            ' A determiner is sent only when its ID is positive, mirroring the handling of the
            ' recorder.
            If Beobachtung.determiner_id > 0 Then
                jsonOccurrences.Append(", ""determiner"": { ")
                jsonOccurrences.Append("""id"": " & Beobachtung.determiner_id)
                jsonOccurrences.Append("}")
            End If
            If Beobachtung.observers.Trim <> "" Then jsonOccurrences.Append(", ""observers"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Beobachtung.observers) & """")
            If Beobachtung.numericAmountAccuracy.Trim <> "" Then jsonOccurrences.Append(", ""numericAmountAccuracy"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Beobachtung.numericAmountAccuracy) & """")
            ' A numericAmount of "0" is treated like a blank one and left out of the occurrence.
            If Beobachtung.numericAmount.Trim <> "" AndAlso Beobachtung.numericAmount.Trim <> "0" Then jsonOccurrences.Append(", ""numericAmount"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Beobachtung.numericAmount) & """")
            If Beobachtung.reproduction.Trim <> "" Then jsonOccurrences.Append(", ""reproduction"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Beobachtung.reproduction) & """")
            If Beobachtung.lifeStage.Trim <> "" Then jsonOccurrences.Append(", ""lifeStage"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Beobachtung.lifeStage) & """")
            If Beobachtung.coveredArea.Trim <> "" Then jsonOccurrences.Append(", ""coveredArea"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Beobachtung.coveredArea) & """")
            If Beobachtung.settlementStatusFukarek.Trim <> "" Then jsonOccurrences.Append(", ""settlementStatusFukarek"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Beobachtung.settlementStatusFukarek) & """")
            If Beobachtung.comment.Trim <> "" Then jsonOccurrences.Append(", ""comment"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Beobachtung.comment) & """")
            If Beobachtung.remark.Trim <> "" Then jsonOccurrences.Append(", ""remark"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Beobachtung.remark) & """")
            ' A validation object is built only when a status is present. Its time, comment and
            ' validator are then optional inside it.
            If Beobachtung.validation_status.Trim <> "" Then
                jsonOccurrences.Append(", ""validation"": { ")
                jsonOccurrences.Append("""status"": """ & Beobachtung.validation_status.Trim & """")
                ' Only the date part of the validation time is sent, as yyyy-MM-dd.
                If Beobachtung.validation_validationTime Is Nothing = False Then jsonOccurrences.Append(", ""validationTime"": """ & Beobachtung.validation_validationTime.Value.ToString("yyyy-MM-dd") & """")
                If Beobachtung.validation_comment.Trim <> "" Then jsonOccurrences.Append(", ""comment"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(Beobachtung.validation_comment) & """")
                If Beobachtung.validation_validator_id > 0 Then
                    jsonOccurrences.Append(", ""validator"": { ")
                    jsonOccurrences.Append("""id"": " & Beobachtung.validation_validator_id)
                    jsonOccurrences.Append("}")
                End If
                jsonOccurrences.Append("}")
            End If
            jsonOccurrences.Append("}")
        Next
        ' The occurrence list is added last and then closed with the array bracket and the outer
        ' brace.
        jsonParameters.Append(jsonOccurrences.ToString)
        jsonParameters.Append(" ] ")
        jsonParameters.Append("}")

        Try
            ' This single request creates the sample and all of its occurrences together.
            XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "/" & PortalID & "/samples",
                                                                               "POST",
                                                                               jsonParameters.ToString,
                                                                               TimeOut,
                                                                               "application/json",
                                                                               Header)
            If XML Is Nothing Then Return 0
        Catch ex As Exception
            ' When the exception thrown by the helper wraps a WebException with an HTTP response,
            ' its numeric status code is logged; otherwise StatusCode stays 0.
            If TypeOf (ex.InnerException) Is System.Net.WebException Then
                Dim MyExeption As System.Net.WebException = CType(ex.InnerException, System.Net.WebException)
                Dim MyResponse As System.Net.HttpWebResponse = TryCast(MyExeption.Response, System.Net.HttpWebResponse)
                If MyResponse IsNot Nothing Then StatusCode = CInt(MyResponse.StatusCode)
            End If
            ' For a group of observations the error is logged against the sample GUID with a
            ' German group message. For a single observation it is logged against that
            ' observation's GUID.
            If Sample.Beobachtungen.Count > 1 Then
                LogItems.Add(New clsLogItem(FormatGUID_Std(Sample.guid), "Die Gruppenbeobachtung konnte nicht exportiert werden.", "", ex.Message, StatusCode, True))
            Else
                LogItems.Add(New clsLogItem(FormatGUID_Std(Sample.Beobachtungen.Item(0).guid), "Die Beobachtung konnte nicht exportiert werden.", "", ex.Message, StatusCode, True))
            End If
            Return 0
        End Try

        ' Success here requires the top-level entityId to be a GUID, unlike the numeric IDs that
        ' CreatePerson and CreateSurvey read. For example, a sample with 3 observations then
        ' returns 3.
        Nodes = XML.SelectNodes("//root")
        If Nodes.Count = 0 Then Return 0
        If IsGUID(Nodes.Item(0).Item("entityId").InnerText.Trim) = True Then
            Return Sample.Beobachtungen.Count
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Downloads occurrences page by page and maps each one to a clsREST_Werbeo_Beobachtung. It
    ''' uses the same filters as GetBeobachtungen_Count, and MaxItems 0 means no limit.
    ''' </summary>
    Public Function GetBeobachtungen(SessionToken As String,
                                     PortalID As Integer, Optional SurveyID As Integer = 0,
                                     Optional StartDatum As System.Nullable(Of Date) = Nothing,
                                     Optional EndDatum As System.Nullable(Of Date) = Nothing,
                                     Optional ModifiedSince As System.Nullable(Of Date) = Nothing,
                                     Optional MaxItems As Integer = 0) As List(Of clsREST_Werbeo_Beobachtung)
        Dim XML As XmlDocument
        Dim Url As New StringBuilder
        Dim Header As New SortedList(Of String, String)
        Dim myResults As New List(Of clsREST_Werbeo_Beobachtung)

        Dim XMLBeobachtungen As XmlNodeList
        Dim myBeobachtung As clsREST_Werbeo_Beobachtung
        Dim Value As String
        Dim Startposition As Integer = 0
        Dim aValues As String()
        Dim myLatitude As Double
        Dim counter As Integer = 0

        ' The base query is built once without an offset. The offset is appended fresh on every
        ' request.
        Url.Append(cBasisURL & "/" & PortalID & "/occurrences?")
        Url.Append("includeChildTaxa=true")
        Url.Append("&inlineThumbs=false")
        ' Pages hold 25 items and are requested in ascending modification-date order, with the
        ' offset advancing through that order.
        Url.Append("&limit=25")
        Url.Append("&sortField=MOD_DATE&sortOrder=ASC")
        If StartDatum.HasValue = True Then Url.Append("&from=" & StartDatum.Value.ToString("yyyy-MM-dd"))
        If EndDatum.HasValue = True Then Url.Append("&to=" & EndDatum.Value.ToString("yyyy-MM-dd"))
        If ModifiedSince.HasValue = True Then Url.Append("&modifiedSince=" & ModifiedSince.Value.ToString("yyyy-MM-dd HH:mm:ss"))
        If SurveyID > 0 Then Url.Append("&surveyId=" & SurveyID)

        Header.Add("Authorization", SessionToken)
        ' The loop ends when a response is missing or a page contains no occurrences. For example,
        ' pages of 25, 25 and 7 items are requested at offsets 0, 25 and 50; the next request at
        ' offset 57 returns nothing and ends the loop.
        While True
            ' Processing window messages before each request keeps the UI responsive and gives a
            ' handler the chance to set CancelRequested.
            Windows.Forms.Application.DoEvents()
            XML = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(Url.ToString & "&offset=" & Startposition, "GET", "", TimeOut, "application/json", Header)
            If XML Is Nothing Then Exit While
            XMLBeobachtungen = XML.SelectNodes("//occurrences")
            If XMLBeobachtungen.Count = 0 Then Exit While
            ' The offset advances by the number of items actually received, so a short page moves
            ' it correctly.
            Startposition += XMLBeobachtungen.Count
            For Each XMLBeobachtung As XmlNode In XMLBeobachtungen
                ' Every field that is missing from an occurrence keeps the default value of a new
                ' clsREST_Werbeo_Beobachtung.
                myBeobachtung = New clsREST_Werbeo_Beobachtung

                If XMLBeobachtung.Item("id") Is Nothing = False Then
                    Value = XMLBeobachtung.Item("id").InnerText.Trim
                    ' Only values that are GUIDs are stored, in standard form; any other id is
                    ' ignored.
                    If IsGUID(Value) = True Then myBeobachtung.guid = FormatGUID_Std(Value)
                End If

                If XMLBeobachtung.Item("taxon") Is Nothing = False Then
                    If XMLBeobachtung.Item("taxon").Item("id") Is Nothing = False Then
                        Value = XMLBeobachtung.Item("taxon").Item("id").InnerText.Trim
                        If IsNumber(Value) = True Then myBeobachtung.taxon_id = CInt(Value)
                    End If
                    If XMLBeobachtung.Item("taxon").Item("name") Is Nothing = False Then myBeobachtung.taxon_name = XMLBeobachtung.Item("taxon").Item("name").InnerText.Trim
                    If XMLBeobachtung.Item("taxon").Item("group") Is Nothing = False Then myBeobachtung.taxon_group = XMLBeobachtung.Item("taxon").Item("group").InnerText.Trim
                End If

                ' The sample block supplies the date, locality, survey and recorder. Each nested
                ' level is checked for Nothing before it is read.
                If XMLBeobachtung.Item("sample") Is Nothing = False Then
                    If XMLBeobachtung.Item("sample").Item("id") Is Nothing = False Then
                        Value = XMLBeobachtung.Item("sample").Item("id").InnerText.Trim
                        If IsGUID(Value) = True Then myBeobachtung.sample_guid = FormatGUID_Std(Value)
                    End If
                    If XMLBeobachtung.Item("sample").Item("date") Is Nothing = False Then
                        If XMLBeobachtung.Item("sample").Item("date").Item("from") Is Nothing = False Then
                            Value = XMLBeobachtung.Item("sample").Item("date").Item("from").InnerText.Trim
                            ' Dates are set only when IsDate accepts the text; otherwise the field
                            ' keeps its default.
                            If IsDate(Value) = True Then myBeobachtung.sample_date_from = CDate(Value)
                        End If
                        If XMLBeobachtung.Item("sample").Item("date").Item("to") Is Nothing = False Then
                            Value = XMLBeobachtung.Item("sample").Item("date").Item("to").InnerText.Trim
                            If IsDate(Value) = True Then myBeobachtung.sample_date_to = CDate(Value)
                        End If
                        If XMLBeobachtung.Item("sample").Item("date").Item("type") Is Nothing = False Then myBeobachtung.sample_date_type = XMLBeobachtung.Item("sample").Item("date").Item("type").InnerText.Trim
                    End If
                    If XMLBeobachtung.Item("sample").Item("locality") Is Nothing = False Then
                        If XMLBeobachtung.Item("sample").Item("locality").Item("position") Is Nothing = False Then

                            ' The grid value is either a plain number or two numbers separated by
                            ' "/". For example, "1234/2" sets mtb 1234 and raster 2, while "1234"
                            ' sets only mtb.
                            If XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("mtb") Is Nothing = False Then
                                If XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("mtb").Item("mtb") Is Nothing = False Then
                                    Value = XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("mtb").Item("mtb").InnerText.Trim
                                    If IsNumber(Value) = True Then
                                        myBeobachtung.sample_locality_position_mtb = CInt(Value)
                                    ElseIf Value.Contains("/") Then
                                        aValues = Value.Split("/"c)
                                        If IsNumber(aValues(0)) = True Then myBeobachtung.sample_locality_position_mtb = CInt(aValues(0))
                                        If IsNumber(aValues(1)) = True Then myBeobachtung.sample_locality_position_raster = CInt(aValues(1))
                                    End If
                                End If
                            End If

                            If XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("epsg") Is Nothing = False Then
                                Value = XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("epsg").InnerText.Trim
                                If IsNumber(Value) = True Then
                                    myBeobachtung.sample_locality_position_epsg = CInt(Value)
                                End If
                            End If
                            If XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("wktEpsg") Is Nothing = False Then
                                Value = XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("wktEpsg").InnerText.Trim
                                If IsNumber(Value) = True Then
                                    myBeobachtung.sample_locality_position_wktepsg = CInt(Value)
                                End If
                            End If
                            If XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("wkt") Is Nothing = False Then
                                myBeobachtung.sample_locality_position_wkt = XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("wkt").InnerText.Trim
                            End If
                            If XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("wktEpsg") Is Nothing = False Then
                                Value = XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("wktEpsg").InnerText.Trim
                                If IsNumber(Value) = True Then
                                    myBeobachtung.sample_locality_position_wktepsg = CInt(Value)
                                End If
                            End If
                            ' Both centre coordinates are stored only when IsNumber accepts the
                            ' text. They are then converted with StringToDouble and "." as its
                            ' second argument.
                            If XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("posCenterLatitude") Is Nothing = False Then
                                Value = XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("posCenterLatitude").InnerText.Trim
                                If IsNumber(Value) = True Then
                                    myLatitude = StringToDouble(Value, ".")
                                    myBeobachtung.sample_locality_position_posCenterLatitude = myLatitude
                                End If
                            End If
                            If XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("posCenterLongitude") Is Nothing = False Then
                                Value = XMLBeobachtung.Item("sample").Item("locality").Item("position").Item("posCenterLongitude").InnerText.Trim
                                If IsNumber(Value) = True Then
                                    myLatitude = StringToDouble(Value, ".")
                                    myBeobachtung.sample_locality_position_posCenterLongitude = myLatitude
                                End If
                            End If
                        End If
                        ' Blur is stored only when it is numeric.
                        If XMLBeobachtung.Item("sample").Item("locality").Item("blur") Is Nothing = False Then
                            Value = XMLBeobachtung.Item("sample").Item("locality").Item("blur").InnerText.Trim
                            If IsNumber(Value) = True Then
                                myBeobachtung.sample_locality_blur = CInt(Value)
                            End If
                        End If
                        If XMLBeobachtung.Item("sample").Item("locality").Item("locationComment") Is Nothing = False Then myBeobachtung.sample_locality_locationComment = XMLBeobachtung.Item("sample").Item("locality").Item("locationComment").InnerText.Trim
                        If XMLBeobachtung.Item("sample").Item("locality").Item("locality") Is Nothing = False Then myBeobachtung.sample_locality_locality = XMLBeobachtung.Item("sample").Item("locality").Item("locality").InnerText.Trim
                    End If
                    ' The survey ID, name and description are copied from the nested survey
                    ' object.
                    If XMLBeobachtung.Item("sample").Item("survey") Is Nothing = False Then
                        If XMLBeobachtung.Item("sample").Item("survey").Item("id") Is Nothing = False Then
                            Value = XMLBeobachtung.Item("sample").Item("survey").Item("id").InnerText.Trim
                            If IsNumber(Value) = True Then myBeobachtung.sample_survey_id = CInt(Value)
                        End If
                        If XMLBeobachtung.Item("sample").Item("survey").Item("name") Is Nothing = False Then myBeobachtung.sample_survey_name = XMLBeobachtung.Item("sample").Item("survey").Item("name").InnerText.Trim
                        If XMLBeobachtung.Item("sample").Item("survey").Item("description") Is Nothing = False Then myBeobachtung.sample_survey_description = XMLBeobachtung.Item("sample").Item("survey").Item("description").InnerText.Trim
                    End If
                    ' The recorder's ID, names and external-key GUID are copied when present. The
                    ' external key is stored only when it is a GUID.
                    If XMLBeobachtung.Item("sample").Item("recorder") Is Nothing = False Then
                        If XMLBeobachtung.Item("sample").Item("recorder").Item("id") Is Nothing = False Then
                            Value = XMLBeobachtung.Item("sample").Item("recorder").Item("id").InnerText.Trim
                            If IsNumber(Value) = True Then myBeobachtung.sample_recorder_id = CSng(Value)
                        End If
                        If XMLBeobachtung.Item("sample").Item("recorder").Item("firstName") Is Nothing = False Then myBeobachtung.sample_recorder_firstName = XMLBeobachtung.Item("sample").Item("recorder").Item("firstName").InnerText.Trim
                        If XMLBeobachtung.Item("sample").Item("recorder").Item("lastName") Is Nothing = False Then myBeobachtung.sample_recorder_lastName = XMLBeobachtung.Item("sample").Item("recorder").Item("lastName").InnerText.Trim
                        If XMLBeobachtung.Item("sample").Item("recorder").Item("externalKey") Is Nothing = False Then
                            Value = XMLBeobachtung.Item("sample").Item("recorder").Item("externalKey").InnerText.Trim
                            If IsGUID(Value.Trim) = True Then myBeobachtung.sample_recorder_guid = FormatGUID_Std(Value.Trim)
                        End If
                        ' The first names "unknown" and "hidden" are cleared only when a last name
                        ' exists. For example, "Unknown" with last name "B" becomes "", while
                        ' "hidden" with an empty last name is kept.
                        If myBeobachtung.sample_recorder_firstName.Trim.ToLower = "unknown" AndAlso myBeobachtung.sample_recorder_lastName.Trim.ToLower <> "" Then myBeobachtung.sample_recorder_firstName = ""
                        If myBeobachtung.sample_recorder_firstName.Trim.ToLower = "hidden" AndAlso myBeobachtung.sample_recorder_lastName.Trim.ToLower <> "" Then myBeobachtung.sample_recorder_firstName = ""
                    End If
                End If

                ' The determiner is read the same way as the recorder, including the clearing of
                ' "unknown" and "hidden" first names.
                If XMLBeobachtung.Item("determiner") Is Nothing = False Then
                    If XMLBeobachtung.Item("determiner").Item("id") Is Nothing = False Then
                        Value = XMLBeobachtung.Item("determiner").Item("id").InnerText.Trim
                        If IsNumber(Value) = True Then myBeobachtung.determiner_id = CSng(Value)
                    End If
                    If XMLBeobachtung.Item("determiner").Item("firstName") Is Nothing = False Then myBeobachtung.determiner_firstName = XMLBeobachtung.Item("determiner").Item("firstName").InnerText.Trim
                    If XMLBeobachtung.Item("determiner").Item("lastName") Is Nothing = False Then myBeobachtung.determiner_lastName = XMLBeobachtung.Item("determiner").Item("lastName").InnerText.Trim
                    If XMLBeobachtung.Item("determiner").Item("externalKey") Is Nothing = False Then
                        Value = XMLBeobachtung.Item("determiner").Item("externalKey").InnerText.Trim
                        If IsGUID(Value.Trim) = True Then myBeobachtung.determiner_guid = FormatGUID_Std(Value.Trim)
                    End If
                    If myBeobachtung.determiner_firstName.Trim.ToLower = "unknown" AndAlso myBeobachtung.determiner_lastName.Trim.ToLower <> "" Then myBeobachtung.determiner_firstName = ""
                    If myBeobachtung.determiner_firstName.Trim.ToLower = "hidden" AndAlso myBeobachtung.determiner_lastName.Trim.ToLower <> "" Then myBeobachtung.determiner_firstName = ""
                End If

                If XMLBeobachtung.Item("observers") Is Nothing = False Then myBeobachtung.observers = XMLBeobachtung.Item("observers").InnerText.Trim

                ' The modification date is stored only when IsDate accepts the text.
                If XMLBeobachtung.Item("modificationDate") Is Nothing = False Then
                    Value = XMLBeobachtung.Item("modificationDate").InnerText.Trim
                    If IsDate(Value) = True Then myBeobachtung.modificationDate = CDate(Value)
                End If

                If XMLBeobachtung.Item("amount") Is Nothing = False Then myBeobachtung.amount = XMLBeobachtung.Item("amount").InnerText.Trim
                If XMLBeobachtung.Item("settlementStatus") Is Nothing = False Then myBeobachtung.settlementStatus = XMLBeobachtung.Item("settlementStatus").InnerText.Trim
                If XMLBeobachtung.Item("externalKey") Is Nothing = False Then myBeobachtung.externalKey = XMLBeobachtung.Item("externalKey").InnerText.Trim

                ' A remark may arrive either as a nested object with a remark child or as plain
                ' text. The nested child is preferred, and otherwise the element's whole text is
                ' used. Comment and determinationComment below follow the same rule.
                If XMLBeobachtung.Item("remark") Is Nothing = False Then
                    If XMLBeobachtung.Item("remark").Item("remark") Is Nothing = False Then
                        myBeobachtung.remark = XMLBeobachtung.Item("remark").Item("remark").InnerText.Trim
                    Else
                        myBeobachtung.remark = XMLBeobachtung.Item("remark").InnerText.Trim
                    End If
                End If
                If XMLBeobachtung.Item("comment") Is Nothing = False Then
                    If XMLBeobachtung.Item("comment").Item("comment") Is Nothing = False Then
                        myBeobachtung.comment = XMLBeobachtung.Item("comment").Item("comment").InnerText.Trim
                    Else
                        myBeobachtung.comment = XMLBeobachtung.Item("comment").InnerText.Trim
                    End If
                End If
                If XMLBeobachtung.Item("determinationComment") Is Nothing = False Then
                    If XMLBeobachtung.Item("determinationComment").Item("comment") Is Nothing = False Then
                        myBeobachtung.determinationComment = XMLBeobachtung.Item("determinationComment").Item("comment").InnerText.Trim
                    Else
                        myBeobachtung.determinationComment = XMLBeobachtung.Item("determinationComment").InnerText.Trim
                    End If
                End If

                ' These fields are copied trimmed as text, with no validation of their values.
                If XMLBeobachtung.Item("lifeStage") Is Nothing = False Then myBeobachtung.lifeStage = XMLBeobachtung.Item("lifeStage").InnerText.Trim
                If XMLBeobachtung.Item("makropter") Is Nothing = False Then myBeobachtung.makropter = XMLBeobachtung.Item("makropter").InnerText.Trim
                If XMLBeobachtung.Item("coveredArea") Is Nothing = False Then myBeobachtung.coveredArea = XMLBeobachtung.Item("coveredArea").InnerText.Trim
                If XMLBeobachtung.Item("vitality") Is Nothing = False Then myBeobachtung.vitality = XMLBeobachtung.Item("vitality").InnerText.Trim
                If XMLBeobachtung.Item("settlementStatusFukarek") Is Nothing = False Then myBeobachtung.settlementStatusFukarek = XMLBeobachtung.Item("settlementStatusFukarek").InnerText.Trim
                If XMLBeobachtung.Item("bloomingSprouts") Is Nothing = False Then myBeobachtung.bloomingSprouts = XMLBeobachtung.Item("bloomingSprouts").InnerText.Trim
                If XMLBeobachtung.Item("quantity") Is Nothing = False Then myBeobachtung.quantity = XMLBeobachtung.Item("quantity").InnerText.Trim
                If XMLBeobachtung.Item("reproduction") Is Nothing = False Then myBeobachtung.reproduction = XMLBeobachtung.Item("reproduction").InnerText.Trim
                If XMLBeobachtung.Item("sex") Is Nothing = False Then myBeobachtung.sex = XMLBeobachtung.Item("sex").InnerText.Trim
                If XMLBeobachtung.Item("habitat") Is Nothing = False Then myBeobachtung.habitat = XMLBeobachtung.Item("habitat").InnerText.Trim
                If XMLBeobachtung.Item("absence") Is Nothing = False Then myBeobachtung.absence = XMLBeobachtung.Item("absence").InnerText.Trim
                If XMLBeobachtung.Item("numericAmount") Is Nothing = False Then myBeobachtung.numericAmount = XMLBeobachtung.Item("numericAmount").InnerText.Trim
                If XMLBeobachtung.Item("numericAmountAccuracy") Is Nothing = False Then myBeobachtung.numericAmountAccuracy = XMLBeobachtung.Item("numericAmountAccuracy").InnerText.Trim


                ' The validation block supplies the time, status, comment and validator. The
                ' validator is handled like the recorder and the determiner.
                If XMLBeobachtung.Item("validation") Is Nothing = False Then
                    If XMLBeobachtung.Item("validation").Item("validationTime") Is Nothing = False Then
                        Value = XMLBeobachtung.Item("validation").Item("validationTime").InnerText.Trim
                        If IsDate(Value) = True Then myBeobachtung.validation_validationTime = CDate(Value)
                    End If
                    If XMLBeobachtung.Item("validation").Item("status") Is Nothing = False Then myBeobachtung.validation_status = XMLBeobachtung.Item("validation").Item("status").InnerText.Trim
                    If XMLBeobachtung.Item("validation").Item("comment") Is Nothing = False Then myBeobachtung.validation_comment = XMLBeobachtung.Item("validation").Item("comment").InnerText.Trim
                    If XMLBeobachtung.Item("validation").Item("validator") Is Nothing = False Then
                        If XMLBeobachtung.Item("validation").Item("validator").Item("id") Is Nothing = False Then
                            Value = XMLBeobachtung.Item("validation").Item("validator").Item("id").InnerText.Trim
                            If IsNumber(Value) = True Then myBeobachtung.validation_validator_id = CSng(Value)
                        End If
                        If XMLBeobachtung.Item("validation").Item("validator").Item("firstName") Is Nothing = False Then myBeobachtung.validation_validator_firstName = XMLBeobachtung.Item("validation").Item("validator").Item("firstName").InnerText.Trim
                        If XMLBeobachtung.Item("validation").Item("validator").Item("lastName") Is Nothing = False Then myBeobachtung.validation_validator_lastName = XMLBeobachtung.Item("validation").Item("validator").Item("lastName").InnerText.Trim
                        If XMLBeobachtung.Item("validation").Item("validator").Item("externalKey") Is Nothing = False Then
                            Value = XMLBeobachtung.Item("validation").Item("validator").Item("externalKey").InnerText.Trim
                            If IsGUID(Value.Trim) = True Then myBeobachtung.validation_validator_guid = FormatGUID_Std(Value.Trim)
                        End If
                        If myBeobachtung.validation_validator_firstName.Trim.ToLower = "unknown" AndAlso myBeobachtung.validation_validator_lastName.Trim.ToLower <> "" Then myBeobachtung.validation_validator_firstName = ""
                        If myBeobachtung.validation_validator_firstName.Trim.ToLower = "hidden" AndAlso myBeobachtung.validation_validator_lastName.Trim.ToLower <> "" Then myBeobachtung.validation_validator_firstName = ""
                    End If
                End If

                ' Any infinite coordinate is reset to 0 before the item is stored.
                If Double.IsInfinity(myBeobachtung.sample_locality_position_posCenterLatitude) Then myBeobachtung.sample_locality_position_posCenterLatitude = 0
                If Double.IsInfinity(myBeobachtung.sample_locality_position_posCenterLongitude) Then myBeobachtung.sample_locality_position_posCenterLongitude = 0

                ' The item is added before the cancel and limit checks, so it is included in any
                ' partial result returned below.
                myResults.Add(myBeobachtung)

                ' The counter tracks items since the last message pass. It goes from 1 to 11,
                ' triggers DoEvents at 11 and restarts at 0, so messages are processed once every
                ' 11 items while a progress form is attached.
                If Progress Is Nothing = False Then
                    Progress?.PerformStep()
                    counter += 1
                    If counter > 10 Then
                        Windows.Forms.Application.DoEvents()
                        counter = 0
                    End If
                End If
                ' Cancelling returns the items collected so far, including the current one.
                If CancelRequested = True Then Return myResults
                ' The count is checked after each addition, so exactly MaxItems items are
                ' returned. For example, MaxItems 30 returns after the fifth item of the second
                ' page.
                If MaxItems > 0 Then
                    If myResults.Count >= MaxItems Then Return myResults
                End If
            Next
        End While

        ' Reached only when paging ends because a response is missing or a page is empty.
        Return myResults
    End Function

#End Region

End Class
