' Obtains, renews and ends sessions with a token server whose base URL comes from the application
' settings, using OAuth 2.0 style form posts (password grant, refresh-token grant, scope openid).
' Login and RefreshLogin follow the same path: they build a URL-encoded form body, POST it to the
' "token" endpoint, and read tokens and lifetimes from the first row of the parsed JSON. They then
' call "userinfo" with a bearer header to fill in the user and cloud IDs. Results are returned in
' udtAuthData, which starts at status 401 and becomes 200 only after the tokens are read. All HTTP
' and JSON work goes through Application.NetObjects, so Application must be set before any call.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web
Imports System.Xml
Imports NORNERIO.Standard.Components
Imports Newtonsoft.Json.Linq

Public Class clsAuthService

    ''' <summary>
    ''' Result record for Login and RefreshLogin. The two Expires fields hold local DateTime ticks,
    ''' and 0 means no usable lifetime was reported. StatusCode is only ever 401 or 200 here.
    ''' ErrorMsg is filled only for blank input or an exception from the token request.
    ''' </summary>
    Public Structure udtAuthData
        Dim ID_User As Integer
        Dim StatusCode As Integer
        Dim AccessToken As String
        Dim RefreshToken As String
        Dim AccessTokenExpires As Long
        Dim RefreshTokenExpires As Long
        Dim ID_Clouds As List(Of Integer)
        Dim AppType As Integer
        Dim ErrorMsg As String
    End Structure

    ''' <summary>
    ''' Supplies NetObjects, which holds the REST and JSON helpers that every method here depends
    ''' on.
    ''' </summary>
    Public Property Application As clsApplication

    Public Sub New(ByVal Application As clsApplication)

        Me.Application = Application

    End Sub

    ''' <summary>
    ''' Matches "Account disabled" anywhere in the message, ignoring case, and replaces it with a
    ''' German text saying the account is not active. Any other message is returned unchanged.
    ''' </summary>
    Private Function GetErrorMsg(ByVal ErrorMsg As String) As String

        If ErrorMsg.ToLower.Contains("Account disabled".ToLower) Then
            Return "Das MultiBaseCS-Benutzerkonto ist nicht aktiv."
        Else
            Return ErrorMsg
        End If

    End Function

    ''' <summary>
    ''' Returns 401 with ErrorMsg set for a blank user name or password, or if the token request
    ''' throws. Returns 401 with no message if the response is Nothing or its body is empty. Errors
    ''' while parsing the token or userinfo response are not caught here and reach the caller.
    ''' </summary>
    Public Function Login(ByVal UserName As String,
                          ByVal Password As String) As udtAuthData

        Dim HWR As HttpWebResponse
        Dim JSON As String
        Dim DT As DataTable = Nothing
        Dim SR As IO.StreamReader = Nothing
        Dim startIndex As Integer
        Dim endIndex As Integer
        Dim XML As XmlDocument = Nothing
        Dim XN As XmlNodeList
        Dim N As Long
        Dim Body As New StringBuilder
        Dim RL As udtAuthData = Nothing
        Dim AccessToken As String = ""
        Dim RefreshToken As String = ""
        Dim ID As String
        Dim Headers As New SortedList(Of String, String)

        ' Failure defaults: every early Return hands back this record, with an empty, non-null
        ' ID_Clouds list.
        RL = New udtAuthData With {
         .AccessToken = "",
         .RefreshToken = "",
         .StatusCode = 401,
         .ID_User = 0,
         .AccessTokenExpires = 0,
         .RefreshTokenExpires = 0,
         .ID_Clouds = New List(Of Integer)
        }

        If UserName.Trim = "" Then
            RL.ErrorMsg = "Es wurde kein Benutzername angegeben."
            Return RL
        End If

        If Password.Trim = "" Then
            RL.ErrorMsg = "Es wurde kein Kennwort angegeben."
            Return RL
        End If

        ' Encoding stops characters such as & or = in the credentials from splitting the form
        ' body; for example, "a&b" is sent as "a%26b".
        UserName = HttpUtility.UrlEncode(UserName)
        Password = HttpUtility.UrlEncode(Password)

        Body.Append("grant_type=password&")
        Body.Append("client_id=YOUR_CLIENT_ID&")
        Body.Append("username=" & UserName & "&")
        Body.Append("password=" & Password & "&")
        Body.Append("scope=openid")

        Try
            HWR = Application.NetObjects.RESTFunctions.GetResponse(My.MySettings.Default.AuthServerURL & "token",
                                                                   "POST",
                                                                   Body.ToString(),
                                                                   60000,
                                                                   "application/x-www-form-urlencoded",
                                                                   Headers,
                                                                   Nothing,
                                                                   "")

            ' A missing response is treated as a failed login, but without an error message.
            If HWR Is Nothing Then
                Return RL
            End If

        Catch ex As Exception
            ' Exception text from the token request is passed through GetErrorMsg so a disabled
            ' account gets a readable message.
            RL.ErrorMsg = GetErrorMsg(ex.Message)
            Return RL
        End Try

        Using HWRStream = HWR.GetResponseStream
            SR = New IO.StreamReader(HWRStream, System.Text.Encoding.UTF8)
            JSON = SR.ReadToEnd
        End Using

        If JSON.Trim() = "" Then Return RL

        ' If the body contains "[", only the part from the first "[" is kept. It ends at the "}"
        ' of the first "}]", or just before the first "]" if no "}]" exists. For example,
        ' [{"a":1}] gives start 0, "}]" at 7, endIndex 8, and keeps [{"a":1}. A body without "["
        ' is passed on whole.
        startIndex = JSON.Trim().IndexOf("[")
        If startIndex > -1 Then
            endIndex = JSON.Trim().IndexOf("}]", startIndex) + 1
            If endIndex = 0 Then endIndex = JSON.Trim().IndexOf("]", startIndex)
            JSON = JSON.Trim().Substring(startIndex, endIndex - startIndex)
        End If

        ' The first row must exist and must have access_token and expires_in columns; otherwise
        ' the lookups below throw.
        DT = Application.NetObjects.Access.JSONToDataTable(JSON.Trim)

        AccessToken = DT.Rows(0).Item("access_token")
        RL.AccessTokenExpires = 0
        ' The lifetime is counted in seconds from now, minus one. For example, expires_in 300
        ' stores now plus 299 seconds, so the token counts as expired slightly early. A
        ' non-numeric or non-positive value leaves 0.
        If IsNumeric(DT.Rows(0).Item("expires_in")) Then
            N = DT.Rows(0).Item("expires_in")
            If N > 0 Then
                RL.AccessTokenExpires = DateAdd(DateInterval.Second, N - 1, Now).Ticks
            End If
        End If

        ' The refresh token is optional. Without that column, RefreshToken stays "" and
        ' RefreshTokenExpires stays 0.
        If DT.Columns.Contains("refresh_token") Then
            RefreshToken = DT.Rows(0).Item("refresh_token")
            RL.RefreshTokenExpires = 0
            If IsNumeric(DT.Rows(0).Item("refresh_expires_in")) Then
                N = DT.Rows(0).Item("refresh_expires_in")
                If N > 0 Then
                    RL.RefreshTokenExpires = DateAdd(DateInterval.Second, N - 1, Now).Ticks
                End If
            End If
        End If

        ' The same Headers list is reused, so it is cleared before the bearer token from the token
        ' response is added.
        Headers.Clear()
        Headers.Add("Authorization", "Bearer " & AccessToken)

        ' Unlike the token request, this call is not inside a Try, so an exception here leaves
        ' Login without a result.
        HWR = Application.NetObjects.RESTFunctions.GetResponse(My.MySettings.Default.AuthServerURL & "userinfo",
                                                               "GET",
                                                               "",
                                                               60000,
                                                               "application/json",
                                                               Headers,
                                                               Nothing,
                                                               "")

        If HWR IsNot Nothing Then

            Using HWRStream = HWR.GetResponseStream
                SR = New IO.StreamReader(HWRStream, System.Text.Encoding.UTF8)
                JSON = SR.ReadToEnd
            End Using

            If JSON.Trim() <> "" Then

                ' The userinfo JSON is turned into XML so the IDs can be found with XPath at any
                ' depth; //idUser takes the first match.
                XML = Application.NetObjects.Access.JSONToXML(JSON)
                If XML.SelectSingleNode("//idUser") IsNot Nothing Then
                    ID = clsGlobalFunctions.NZ(XML.SelectSingleNode("//idUser").InnerText.Trim(), "")
                    ' Only a numeric idUser is stored, converted implicitly to Integer; otherwise
                    ' ID_User stays 0.
                    If IsNumeric(ID) Then RL.ID_User = ID
                End If

                ' Each numeric cloudIds node is added in document order. Non-numeric ones are
                ' skipped, and duplicates are kept.
                XN = XML.SelectNodes("//cloudIds")
                If XN.Count > 0 Then
                    For Each XNImport As XmlNode In XN
                        If IsNumeric(XNImport.InnerText.Trim()) Then
                            RL.ID_Clouds.Add(XNImport.InnerText.Trim())
                        End If
                    Next
                End If

            End If

        End If

        ' Status 200 depends only on the token step. A missing or empty userinfo response still
        ' yields 200, with ID_User 0 and no cloud IDs.
        RL.AccessToken = AccessToken
        RL.RefreshToken = RefreshToken
        RL.StatusCode = 200

        ' Releases the userinfo response, the last reader and the token DataTable before
        ' returning.
        If HWR IsNot Nothing Then
            HWR.Dispose()
            HWR = Nothing
        End If

        If SR IsNot Nothing Then
            SR.Dispose()
            SR = Nothing
        End If

        If DT IsNot Nothing Then
            DT.Dispose()
            DT = Nothing
        End If

        Return RL

    End Function

    ''' <summary>
    ''' Returns False for a blank token, an exception, or a Nothing response. Otherwise it returns
    ''' True without looking at the response body or status.
    ''' </summary>
    Public Function Logout(ByVal RefreshToken As String) As Boolean

        Dim Body As New StringBuilder
        Dim HWR As HttpWebResponse = Nothing
        Dim Headers As New SortedList(Of String, String)

        RefreshToken = clsGlobalFunctions.NZ(RefreshToken, "")
        If RefreshToken.Trim() = "" Then Return False

        ' The token is encoded so it cannot break the form body, as in Login.
        RefreshToken = HttpUtility.UrlEncode(RefreshToken)

        Body.Append("grant_type=refresh_token&")
        Body.Append("client_id=YOUR_CLIENT_ID&")
        Body.Append("refresh_token=" & RefreshToken & "&")
        Body.Append("scope=openid")

        Try

            HWR = Application.NetObjects.RESTFunctions.GetResponse(My.MySettings.Default.AuthServerURL & "logout",
                                                                   "POST",
                                                                   Body.ToString(),
                                                                   60000,
                                                                   "application/x-www-form-urlencoded",
                                                                   Headers,
                                                                   Nothing,
                                                                   "")
            If HWR Is Nothing Then Return False

        Catch ex As Exception
            Return False
        End Try

        ' The response is disposed without being read; only getting a response matters here.
        HWR.Dispose()
        HWR = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Follows the same steps and failure rules as Login, but sends a refresh_token grant. The
    ''' returned RefreshToken is the new one from the response, or "" if the server sends none.
    ''' </summary>
    Public Function RefreshLogin(ByVal RefreshToken As String) As udtAuthData

        Dim HWR As HttpWebResponse
        Dim JSON As String
        Dim DT As DataTable = Nothing
        Dim SR As IO.StreamReader = Nothing
        Dim startIndex As Integer
        Dim endIndex As Integer
        Dim XML As XmlDocument = Nothing
        Dim XN As XmlNodeList
        Dim N As Long
        Dim Body As New StringBuilder
        Dim RL As udtAuthData = Nothing
        Dim AccessToken As String = ""
        Dim NewRefreshToken As String = ""
        Dim ID As String
        Dim UserCount As Integer = 0
        Dim Headers As New SortedList(Of String, String)

        RL = New udtAuthData With {
         .AccessToken = "",
         .RefreshToken = "",
         .StatusCode = 401,
         .ID_User = 0,
         .AccessTokenExpires = 0,
         .RefreshTokenExpires = 0,
         .ID_Clouds = New List(Of Integer)
        }

        RefreshToken = clsGlobalFunctions.NZ(RefreshToken, "")
        ' A blank refresh token gives 401 without any server call and without an ErrorMsg.
        If RefreshToken.Trim() = "" Then Return RL
        RefreshToken = HttpUtility.UrlEncode(RefreshToken)

        Body.Append("grant_type=refresh_token&")
        Body.Append("client_id=YOUR_CLIENT_ID&")
        Body.Append("refresh_token=" & RefreshToken & "&")
        Body.Append("scope=openid")

        Try
            HWR = Application.NetObjects.RESTFunctions.GetResponse(My.MySettings.Default.AuthServerURL & "token",
                                                                   "POST",
                                                                   Body.ToString(),
                                                                   60000,
                                                                   "application/x-www-form-urlencoded",
                                                                   Headers,
                                                                   Nothing,
                                                                   "")

            If HWR Is Nothing Then
                Return RL
            End If

        Catch ex As Exception
            ' Same error mapping as in Login, so a disabled account gets the same readable text.
            RL.ErrorMsg = GetErrorMsg(ex.Message)
            Return RL
        End Try

        Using HWRStream = HWR.GetResponseStream
            SR = New IO.StreamReader(HWRStream, System.Text.Encoding.UTF8)
            JSON = SR.ReadToEnd
        End Using

        If JSON.Trim() = "" Then Return RL

        ' Same array trimming as in Login: for [{"a":1}], the text [{"a":1} is passed to
        ' JSONToDataTable.
        startIndex = JSON.Trim().IndexOf("[")
        If startIndex > -1 Then
            endIndex = JSON.Trim().IndexOf("}]", startIndex) + 1
            If endIndex = 0 Then endIndex = JSON.Trim().IndexOf("]", startIndex)
            JSON = JSON.Trim().Substring(startIndex, endIndex - startIndex)
        End If

        DT = Application.NetObjects.Access.JSONToDataTable(JSON.Trim)

        AccessToken = DT.Rows(0).Item("access_token")
        RL.AccessTokenExpires = 0
        If IsNumeric(DT.Rows(0).Item("expires_in")) Then
            N = DT.Rows(0).Item("expires_in")
            If N > 0 Then
                RL.AccessTokenExpires = DateAdd(DateInterval.Second, N - 1, Now).Ticks
            End If
        End If

        ' A replacement refresh token is read only if the column is present; otherwise
        ' NewRefreshToken stays "".
        If DT.Columns.Contains("refresh_token") Then
            NewRefreshToken = DT.Rows(0).Item("refresh_token")
            RL.RefreshTokenExpires = 0
            If IsNumeric(DT.Rows(0).Item("refresh_expires_in")) Then
                N = DT.Rows(0).Item("refresh_expires_in")
                If N > 0 Then
                    RL.RefreshTokenExpires = DateAdd(DateInterval.Second, N - 1, Now).Ticks
                End If
            End If
        End If

        Headers.Clear()
        Headers.Add("Authorization", "Bearer " & AccessToken)

        ' Uses the newly issued access token, so the user and cloud IDs reflect the renewed
        ' session.
        HWR = Application.NetObjects.RESTFunctions.GetResponse(My.MySettings.Default.AuthServerURL & "userinfo",
                                                               "GET",
                                                               "",
                                                               60000,
                                                               "application/json",
                                                               Headers,
                                                               Nothing,
                                                               "")

        If HWR IsNot Nothing Then

            Using HWRStream = HWR.GetResponseStream
                SR = New IO.StreamReader(HWRStream, System.Text.Encoding.UTF8)
                JSON = SR.ReadToEnd
            End Using

            If JSON.Trim() <> "" Then

                XML = Application.NetObjects.Access.JSONToXML(JSON)
                If XML.SelectSingleNode("//idUser") IsNot Nothing Then
                    ID = clsGlobalFunctions.NZ(XML.SelectSingleNode("//idUser").InnerText.Trim(), "")
                    If IsNumeric(ID) Then RL.ID_User = ID
                End If

                ' Cloud IDs are collected fresh on each refresh into the new record's empty list,
                ' so earlier results are never merged in.
                XN = XML.SelectNodes("//cloudIds")
                If XN.Count > 0 Then
                    For Each XNImport As XmlNode In XN
                        If IsNumeric(XNImport.InnerText.Trim()) Then
                            RL.ID_Clouds.Add(XNImport.InnerText.Trim())
                        End If
                    Next
                End If
            End If

        End If

        RL.AccessToken = AccessToken
        ' The new token is returned, not the one passed in, so a caller that stores this result
        ' replaces its old refresh token.
        RL.RefreshToken = NewRefreshToken
        RL.StatusCode = 200

        ' Cleanup matches Login: the userinfo response, the reader and the DataTable are released
        ' before returning.
        If HWR IsNot Nothing Then
            HWR.Dispose()
            HWR = Nothing
        End If

        If SR IsNot Nothing Then
            SR.Dispose()
            SR = Nothing
        End If

        If DT IsNot Nothing Then
            DT.Dispose()
            DT = Nothing
        End If

        Return RL

    End Function

End Class
