' Logs in to a REST service with a username and password, keeps the returned access and refresh
' tokens, and sends bulk delete and bulk upload requests authorised with a Bearer header.
' CheckLoginData has to succeed first, because it stores both tokens and starts the access token's
' lifetime. DeleteBeobachtungen and SetBeobachtungen each call RefreshTokenInt(False), which
' reuses the current access token until the locally computed expiry and otherwise posts the
' refresh token for a new one. SetBeobachtungen rejects incomplete observations, builds site and
' count JSON by hand, and turns an error response into log items and a success count.
Imports NORNERIO.Standard.Components
Imports System.Windows.Forms
Imports System.Net
Imports Newtonsoft.Json
Imports System.Xml
Imports NORNERIO.Standard.Components.Forms
Imports System.Text
Public Class clsREST_Batlas
	Public Property Application As clsApplication
	Public Property Progress As frmProgress = Nothing
    Public Property CancelRequested As Boolean = False
    ''' <summary>
    ''' Stays empty until a login or refresh returns a non-blank access value, and is trimmed before
    ''' it is stored.
    ''' </summary>
    Private _Access_Token As String = ""
    Private _Refresh_Token As String = ""
    ''' <summary>
    ''' Ticks of the local clock at which the access token is treated as expired. The start value 0
    ''' is always in the past, so the first unforced refresh goes to the server.
    ''' </summary>
    Private _AccessTokenValidTo As Long = 0
    ''' <summary>
    ''' Seconds added to the current time after each successful login or refresh. A login at
    ''' 10:00:00 gives an expiry of 10:03:00, and the next request after that refreshes first.
    ''' </summary>
    Private _AccessTokenLifetime As Integer = 180

    ''' <summary>
    ''' Endpoint paths such as "token" and "v0/bulk/" are appended with no separator, so this
    ''' setting must end with one.
    ''' </summary>
    Private ReadOnly cBasisURL As String = My.Settings.BatlasURL
    Public ReadOnly Property Access_Token As String
        Get
            Return _Access_Token
        End Get
    End Property
    Public ReadOnly Property Refresh_Token As String
        Get
            Return _Refresh_Token
        End Get
    End Property
	''' <summary>
	''' Every HTTP call goes through Application.NetObjects.RESTFunctions, so the application object
	''' must be set before any other member is used.
	''' </summary>
	Sub New(ByVal Application As clsApplication)
		Me.Application = Application
	End Sub
    ''' <summary>
    ''' JsonConvert.ToString quotes and escapes both values, so characters such as quotes in the
    ''' password keep the body valid JSON. The JSON reply is read as XML under a "root" element.
    ''' </summary>
    Public Function CheckLoginData(ByVal Username As String, ByVal Password As String) As Boolean
        Dim oXml As XmlDocument = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "token", "POST", "{""username"": " & JsonConvert.ToString(Username) & ", ""password"": " & JsonConvert.ToString(Password) & "}", 60000, "application/json", Nothing)
        ' With no response, the method returns False and leaves the previous tokens and expiry as
        ' they were.
        If oXml Is Nothing Then Return False
        Dim v As String
        v = clsGlobalFunctions.NZ(oXml.SelectSingleNode("root/access").InnerXml, "")
        _Access_Token = v.Trim
        v = clsGlobalFunctions.NZ(oXml.SelectSingleNode("root/refresh").InnerXml, "")
        _Refresh_Token = v.Trim
        ' Success depends only on the access token. A missing refresh token still returns True,
        ' and a later refresh would then send an empty value.
        If _Access_Token.Trim() <> "" Then
            _AccessTokenValidTo = DateAdd(DateInterval.Second, _AccessTokenLifetime, Now).Ticks
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Forces a round trip to the server even when the stored expiry still lies in the future.
    ''' </summary>
    Public Function RefreshToken() As Boolean
        Return RefreshTokenInt(True)
    End Function
    ''' <summary>
    ''' When Force is False and the expiry is still ahead, this returns True with no request.
    ''' Otherwise it exchanges the stored refresh token for a new access token and keeps the refresh
    ''' token unchanged.
    ''' </summary>
    Private Function RefreshTokenInt(Force As Boolean) As Boolean
        If Force = False Then
            If _AccessTokenValidTo > Now.Ticks Then
                Return True
            End If
        End If

        Dim oXml As XmlDocument = Application.NetObjects.RESTFunctions.GetResponse_XMLFromJSON(cBasisURL & "token/refresh", "POST", "{""refresh"": """ & Refresh_Token & """}", 60000, "application/json", Nothing)
        ' A failed call returns False but keeps the old access token. Callers that ignore the
        ' result then send that token anyway.
        If oXml Is Nothing Then Return False
        Dim v As String
        ' This reads "access" at the document level, while login reads it under "root".
        v = clsGlobalFunctions.NZ(oXml.SelectSingleNode("access").InnerXml, "")
        _Access_Token = v.Trim
        If _Access_Token.Trim() <> "" Then
            _AccessTokenValidTo = DateAdd(DateInterval.Second, _AccessTokenLifetime, Now).Ticks
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The method returns nothing and makes no request for an empty list. IsDry goes to the server
    ''' as the "dry" flag.
    ''' </summary>
    Public Sub DeleteBeobachtungen(GUIDs_Daten As List(Of String), IsDry As Boolean)
        Dim Header As New SortedList(Of String, String)
        Dim sJSON_Header As New Text.StringBuilder
        Dim sJSON_UIDs3 As New Text.StringBuilder
        Dim CountsResponse As String = ""
        If GUIDs_Daten.Count = 0 Then Exit Sub
        ' The result is ignored, so the header carries whatever access token is held after the
        ' attempt.
        RefreshTokenInt(False)
        Header.Add("Authorization", "Bearer " & Access_Token)
        For Each UID As String In GUIDs_Daten
            ' UIDs that count as empty GUIDs are skipped. The remaining ones are sent exactly as
            ' given, with no reformatting.
            If clsGlobalFunctions.GUID_Empty(UID) Then Continue For
            If sJSON_UIDs3.Length > 0 Then sJSON_UIDs3.Append(",")
            sJSON_UIDs3.Append("""" & UID & """")
        Next
        ' If every UID was skipped, no request is sent.
        If sJSON_UIDs3.Length = 0 Then Exit Sub
        ' For two UIDs the body becomes {"uids": [ "a","b" ], "dry": false, "clean_errors": true,
        ' "log": false}.
        sJSON_Header.Append("{""uids"": [ " & sJSON_UIDs3.ToString & " ], ")
        If IsDry Then sJSON_Header.Append("""dry"": true, ") Else sJSON_Header.Append("""dry"": false, ")
        sJSON_Header.Append("""clean_errors"": true, ")
        sJSON_Header.Append("""log"": false")
        sJSON_Header.Append("}")
        Dim Ret As HttpWebResponse
        Try
            Ret = Application.NetObjects.RESTFunctions.GetResponse(cBasisURL & "v0/bulk/delete/", "POST", sJSON_Header.ToString, 60000, "application/json", Header, Nothing, CountsResponse)
        Catch ex2 As Exception
            ' If the failed call left no response text, the exception is passed on unchanged.
            If CountsResponse.Trim = "" Then Throw ex2
            ' The response text is wrapped as the value of a "root" property so that it converts
            ' to a single XML document. A reply that contains any "counts" element ends the method
            ' quietly.
            Dim oXml As XmlDocument = JsonConvert.DeserializeXmlNode("{ 'root': " & CountsResponse & " }")
            Dim nl As XmlNodeList = oXml.GetElementsByTagName("counts")
            If nl.Count = 0 Then Throw ex2
        End Try
    End Sub
    ''' <summary>
    ''' Removes invalid entries from the caller's list itself. LogItems is replaced, never appended
    ''' to. The return value is the number of distinct observation uids minus the uids that failed
    ''' locally or on the server.
    ''' </summary>
    Public Function SetBeobachtungen(Beobachtungen As List(Of clsREST_Batlas_Beobachtung), IsDry As Boolean, ByRef LogItems As List(Of clsLogItem), Optional oProgress As frmProgress = Nothing) As Integer
        Dim sJSON_Header As New Text.StringBuilder
        Dim sJSON_Sites As New Text.StringBuilder
        Dim sJSON_Counts As New Text.StringBuilder
        Dim sJSON_Meta As New Text.StringBuilder
        Dim sJSON_Individual As New Text.StringBuilder
        Dim Header As New SortedList(Of String, String)
        Dim Site_UIDs As New List(Of String)
        Dim CurrentSiteUID As String = ""
        Dim bWrittenOK As Boolean = False
        Dim sCountsResponse As String = ""
        Dim xmlResponse As XmlDocument
        Dim nlResponse As XmlNodeList
        Dim ResponseStream As HttpWebResponse
        Dim Err_Msg As String = ""
        Dim Err_Uid As String = ""
        Dim DataSetUIDs As New List(Of String)
        Dim ErrUIDs As New List(Of String)
        LogItems = New List(Of clsLogItem)
        ' An empty input returns 0 before any token refresh or request.
        If Beobachtungen.Count = 0 Then Return 0
        RefreshTokenInt(False)
        Header.Add("Authorization", "Bearer " & Access_Token)
        ' The loop runs backwards so that RemoveAt(i) only shifts entries that have already been
        ' checked. Each uid is recorded before validation, so rejected uids are counted and later
        ' subtracted again.
        For i As Integer = Beobachtungen.Count - 1 To 0 Step -1
            'Prüfen ob gültig
            If Not DataSetUIDs.Contains(Beobachtungen(i).uid) Then DataSetUIDs.Add(Beobachtungen(i).uid)
            ' Only the first failing check is logged for an observation. That check then advances
            ' the progress bar once and drops the entry.
            If Beobachtungen(i).datum Is Nothing Then
                LogItems.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(Beobachtungen(i).uid), "Datum", "", "Keine oder ungültige Datumsangabe vorhanden.", 0, True))
                If Not ErrUIDs.Contains(Beobachtungen(i).uid) Then ErrUIDs.Add(Beobachtungen(i).uid)
                Beobachtungen.RemoveAt(i)
                If Not oProgress Is Nothing Then oProgress.PerformStep()
                Continue For
            End If
            ' Coordinates count as missing only when both are zero. An observation with one zero
            ' coordinate passes.
            If Beobachtungen(i).site_coordx = 0 And Beobachtungen(i).site_coordy = 0 Then
                LogItems.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(Beobachtungen(i).uid), "Koordinaten", "", "Keine Koordinaten vorhanden.", 0, True))
                If Not ErrUIDs.Contains(Beobachtungen(i).uid) Then ErrUIDs.Add(Beobachtungen(i).uid)
                Beobachtungen.RemoveAt(i)
                If Not oProgress Is Nothing Then oProgress.PerformStep()
                Continue For
            End If
            If Beobachtungen(i).species.Trim() = "" Then
                LogItems.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(Beobachtungen(i).uid), "Art", "", "Keine gültige Artangabe vorhanden.", 0, True))
                If Not ErrUIDs.Contains(Beobachtungen(i).uid) Then ErrUIDs.Add(Beobachtungen(i).uid)
                Beobachtungen.RemoveAt(i)
                If Not oProgress Is Nothing Then oProgress.PerformStep()
                Continue For
            End If
            ' Only a count of exactly zero is rejected here.
            If Beobachtungen(i).count = 0 Then
                LogItems.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(Beobachtungen(i).uid), "Anzahl", "", "Keine gültige Anzahl vorhanden.", 0, True))
                If Not ErrUIDs.Contains(Beobachtungen(i).uid) Then ErrUIDs.Add(Beobachtungen(i).uid)
                Beobachtungen.RemoveAt(i)
                If Not oProgress Is Nothing Then oProgress.PerformStep()
                Continue For
            End If
        Next
        'Standorte erzeugen
        For Each oBeobachtung As clsREST_Batlas_Beobachtung In Beobachtungen
            CurrentSiteUID = clsGlobalFunctions.FormatGUID_Std(oBeobachtung.site_uid)
            If Site_UIDs.Contains(CurrentSiteUID) Then Continue For
            Site_UIDs.Add(CurrentSiteUID)
            If sJSON_Sites.Length > 0 Then sJSON_Sites.Append(",")
            sJSON_Sites.Append("{")
            sJSON_Sites.Append("""uid"": """ & CurrentSiteUID & """, ")
            sJSON_Sites.Append("""name"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(oBeobachtung.site_name) & """, ")
            ' Site types not listed here produce no "type" key.
            Select Case oBeobachtung.site_type
                Case clsREST_Batlas_Beobachtung.eBatlas_SiteType.Attic : sJSON_Sites.Append("""type"": ""attic"", ")
                Case clsREST_Batlas_Beobachtung.eBatlas_SiteType.Basement : sJSON_Sites.Append("""type"": ""basement"", ")
                Case clsREST_Batlas_Beobachtung.eBatlas_SiteType.BatBox : sJSON_Sites.Append("""type"": ""batbox"", ")
                Case clsREST_Batlas_Beobachtung.eBatlas_SiteType.Bridge : sJSON_Sites.Append("""type"": ""bridge"", ")
                Case clsREST_Batlas_Beobachtung.eBatlas_SiteType.Building : sJSON_Sites.Append("""type"": ""building"", ")
                Case clsREST_Batlas_Beobachtung.eBatlas_SiteType.Bunker : sJSON_Sites.Append("""type"": ""bunker"", ")
                Case clsREST_Batlas_Beobachtung.eBatlas_SiteType.Cave : sJSON_Sites.Append("""type"": ""cave"", ")
                Case clsREST_Batlas_Beobachtung.eBatlas_SiteType.Mine : sJSON_Sites.Append("""type"": ""mine"", ")
                Case clsREST_Batlas_Beobachtung.eBatlas_SiteType.Other : sJSON_Sites.Append("""type"": ""other"", ")
                Case clsREST_Batlas_Beobachtung.eBatlas_SiteType.Tunnel : sJSON_Sites.Append("""type"": ""tunnel"", ")
                Case clsREST_Batlas_Beobachtung.eBatlas_SiteType.Unknown : sJSON_Sites.Append("""type"": ""unknown"", ")
            End Select
            ' Observations with both coordinates at zero were already removed, so every remaining
            ' site gets coordinates.
            If oBeobachtung.site_coordx <> 0 OrElse oBeobachtung.site_coordy <> 0 Then
                ' ToString follows the current culture. Replacing the comma turns a German-style
                ' 8,5 into the JSON number 8.5.
                sJSON_Sites.Append("""coordx"": " & oBeobachtung.site_coordx.ToString.Replace(",", ".") & ", ")
                sJSON_Sites.Append("""coordy"": " & oBeobachtung.site_coordy.ToString.Replace(",", ".") & ", ")
                ' EPSG is left out for 4326 because the request header already declares 4326 as
                ' the default.
                If oBeobachtung.site_epsg <> 4326 Then sJSON_Sites.Append("""epsg"": " & oBeobachtung.site_epsg & ", ")
            End If
            ' tk25 is written without a trailing comma, so each optional property after it starts
            ' with its own leading comma.
            sJSON_Sites.Append("""tk25"": " & oBeobachtung.site_tk25)
            If oBeobachtung.site_meta.Count > 0 Then
                ' The meta buffer is shared by site, count and individual meta, so it is cleared
                ' before each use.
                sJSON_Meta.Clear()
                For Each MetaItem As KeyValuePair(Of String, String) In oBeobachtung.site_meta
                    If sJSON_Meta.Length > 0 Then sJSON_Meta.Append(",")
                    sJSON_Meta.Append("""" & Application.NetObjects.RESTFunctions.GetJSONContent(MetaItem.Key) & """: """ & Application.NetObjects.RESTFunctions.GetJSONContent(MetaItem.Value) & """")
                Next
                If sJSON_Meta.Length > 0 Then
                    sJSON_Sites.Append(", ""meta"": {" & sJSON_Meta.ToString & "} ")
                End If
            End If
            If oBeobachtung.site_mb_habitat > 0 Then sJSON_Sites.Append(", ""mb_habitat"": " & oBeobachtung.site_mb_habitat)
            If oBeobachtung.site_mb_location_type > 0 Then sJSON_Sites.Append(", ""mb_location_type"": " & oBeobachtung.site_mb_location_type)
            sJSON_Sites.Append("}")
        Next
        'Counts erzeugen
        For Each oBeobachtung As clsREST_Batlas_Beobachtung In Beobachtungen
            ' Progress steps once for each remaining observation. Together with the steps for
            ' rejected ones, the bar advances once per original entry.
            If Not oProgress Is Nothing Then oProgress.PerformStep()
            If sJSON_Counts.Length > 0 Then sJSON_Counts.Append(",")
            sJSON_Counts.Append("{")
            sJSON_Counts.Append("""uid"": """ & clsGlobalFunctions.FormatGUID_Std(oBeobachtung.uid) & """, ")
            sJSON_Counts.Append("""site_uid"": """ & clsGlobalFunctions.FormatGUID_Std(oBeobachtung.site_uid) & """, ")
            ' datum.Value is present here because observations without a date were removed above.
            sJSON_Counts.Append("""date"": """ & oBeobachtung.datum.Value.ToString("yyyy-MM-dd") & """, ")
            ' Observation types other than Winter and Sommer produce no "obs_type" key.
            Select Case oBeobachtung.obs_type
                Case clsREST_Batlas_Beobachtung.eBatlas_ObsType.Winter : sJSON_Counts.Append("""obs_type"": ""W"", ")
                Case clsREST_Batlas_Beobachtung.eBatlas_ObsType.Sommer : sJSON_Counts.Append("""obs_type"": ""S"", ")
            End Select
            sJSON_Counts.Append("""species"": """ & Application.NetObjects.RESTFunctions.GetJSONContent(oBeobachtung.species) & """, ")
            sJSON_Counts.Append("""count"": " & oBeobachtung.count)
            If oBeobachtung.mb_site_type > 0 Then sJSON_Counts.Append(", ""mb_site_type"": " & oBeobachtung.mb_site_type)
            If oBeobachtung.meta.Count > 0 Then
                sJSON_Meta.Clear()
                For Each MetaItem As KeyValuePair(Of String, String) In oBeobachtung.meta
                    If sJSON_Meta.Length > 0 Then sJSON_Meta.Append(",")
                    sJSON_Meta.Append("""" & Application.NetObjects.RESTFunctions.GetJSONContent(MetaItem.Key) & """: """ & Application.NetObjects.RESTFunctions.GetJSONContent(MetaItem.Value) & """")
                Next
                If sJSON_Meta.Length > 0 Then
                    sJSON_Counts.Append(", ""meta"": {" & sJSON_Meta.ToString & "} ")
                End If
            End If
            'Individual
            Dim bIndividualData As Boolean = False
            ' An "individual" object is considered only when a ring, a positive sex value, a
            ' positive weight or individual meta is present.
            If oBeobachtung.individual_ring.Trim <> "" Then bIndividualData = True
            If oBeobachtung.individual_sex > 0 Then bIndividualData = True
            If oBeobachtung.individual_weight > 0 Then bIndividualData = True
            If oBeobachtung.individual_meta.Count > 0 Then bIndividualData = True
            If bIndividualData Then
                sJSON_Individual.Clear()
                If oBeobachtung.individual_ring.Trim <> "" Then
                    If sJSON_Individual.Length > 0 Then sJSON_Individual.Append(", ")
                    sJSON_Individual.Append("""ring"": " & JsonConvert.ToString(oBeobachtung.individual_ring))
                End If
                ' Sex values other than Male and Female add nothing. If that was the only
                ' individual data, the buffer stays empty and the guard below writes no
                ' "individual" key.
                Select Case oBeobachtung.individual_sex
                    Case clsREST_Batlas_Beobachtung.eBatlas_Sex.Male
                        If sJSON_Individual.Length > 0 Then sJSON_Individual.Append(", ")
                        sJSON_Individual.Append("""sex"": ""m""")
                    Case clsREST_Batlas_Beobachtung.eBatlas_Sex.Female
                        If sJSON_Individual.Length > 0 Then sJSON_Individual.Append(", ")
                        sJSON_Individual.Append("""sex"": ""f""")
                End Select
                If oBeobachtung.individual_weight > 0 Then
                    If sJSON_Individual.Length > 0 Then sJSON_Individual.Append(", ")
                    sJSON_Individual.Append("""weight"": " & oBeobachtung.individual_weight.ToString.Replace(",", "."))
                End If
                If oBeobachtung.individual_meta.Count > 0 Then
                    sJSON_Meta.Clear()
                    For Each MetaItem As KeyValuePair(Of String, String) In oBeobachtung.individual_meta
                        If sJSON_Meta.Length > 0 Then sJSON_Meta.Append(",")
                        sJSON_Meta.Append("""" & Application.NetObjects.RESTFunctions.GetJSONContent(MetaItem.Key) & """: """ & Application.NetObjects.RESTFunctions.GetJSONContent(MetaItem.Value) & """")
                    Next
                    If sJSON_Meta.Length > 0 Then
                        If sJSON_Individual.Length > 0 Then sJSON_Individual.Append(", ")
                        sJSON_Individual.Append("""meta"": {" & sJSON_Meta.ToString & "} ")
                    End If
                End If
                If sJSON_Individual.Length > 0 Then
                    sJSON_Counts.Append(", ""individual"": {")
                    sJSON_Counts.Append(sJSON_Individual.ToString)
                    sJSON_Counts.Append("}")
                End If
            End If
            sJSON_Counts.Append("}")
        Next
        ' The counts buffer is empty only when every observation was rejected. In that case the
        ' method returns 0 without a request.
        If sJSON_Counts.Length > 0 Then
            ' The dataset name is the local send time to the second, so two uploads within the
            ' same second get the same name.
            sJSON_Header.Append("{""dataset"": """ & Now.ToString("yyyy-MM-dd HH:mm:ss") & """, ")
            sJSON_Header.Append("""epsg"": 4326, ")
            If IsDry Then sJSON_Header.Append("""dry"": true, ") Else sJSON_Header.Append("""dry"": false, ")
            sJSON_Header.Append("""clean_errors"": true, ")
            sJSON_Header.Append("""log"": false")
            If sJSON_Sites.Length > 0 Then sJSON_Header.Append(", ""sites"": [ " & sJSON_Sites.ToString & " ]")
            If sJSON_Counts.Length > 0 Then sJSON_Header.Append(", ""counts"": [ " & sJSON_Counts.ToString & " ]")
            sJSON_Header.Append("}")
        Else
            Return 0
        End If
        ' A successful call is not inspected, so every observation that passed local checks counts
        ' as written.
        Try
            ResponseStream = Application.NetObjects.RESTFunctions.GetResponse(cBasisURL & "v0/bulk/", "POST", sJSON_Header.ToString, 60000, "application/json", Header, Nothing, sCountsResponse)
        Catch ex2 As Exception
            ' A failure with no response text, or with no "counts" elements in it, is rethrown.
            ' Otherwise it is treated as a partial result.
            If sCountsResponse.Trim = "" Then Throw ex2
            xmlResponse = JsonConvert.DeserializeXmlNode("{ 'root': " & sCountsResponse & " }")
            nlResponse = xmlResponse.GetElementsByTagName("counts")
            If nlResponse.Count = 0 Then Throw ex2
            For Each oNode As XmlNode In nlResponse
                ' Only count nodes that have an "errors" child are logged. Each one logs the first
                ' error text together with the uid from additional_info.
                If oNode.SelectNodes("errors").Count = 0 Then Continue For
                Err_Msg = oNode.SelectNodes("errors").Item(0).InnerText
                Err_Uid = oNode.SelectNodes("additional_info/uid").Item(0).InnerText
                LogItems.Add(New clsLogItem(Err_Uid, "", "", Err_Msg, 0, True))
                If Not ErrUIDs.Contains(Err_Uid) Then ErrUIDs.Add(Err_Uid)
            Next
        End Try
        ' For example, 5 distinct uids, 1 rejected for a missing date and 1 reported by the server
        ' give 5 - 2 = 3.
        Return DataSetUIDs.Count - ErrUIDs.Count
    End Function
End Class
