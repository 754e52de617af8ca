' Wraps a cloud web-service client so that the application can sync and query data. Every public
' call follows the same path: check that the internet is reachable, make sure an access token
' exists, call the matching client method with that token and the cloud ID taken from the
' username, then retry once after renewing the token if the first call fails with a "401" error.
' RefreshAccessData gets the token in this order: refresh token, then the stored username and
' password, then a login dialog. Credentials and tokens are fields shared by all calls, and
' changing Username or Password empties both tokens. When IsForSync is set, several calls first
' register this computer with the cloud.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports MBCS_Cloud_Web = NORNERIO.MultiBaseCS.BaseClasses.MBCS_Cloud_Web

Public Class clsCloudService

    ''' <summary>
    ''' Created lazily by the Cloud property, which also re-applies the proxy, URL and timeout every
    ''' time it is read.
    ''' </summary>
    Private WithEvents _Cloud As MBCS_Cloud_Web.MBCS_Cloud = Nothing
    ''' <summary>
    ''' Set once by the constructor. It supplies AuthService for logins, the main window that owns
    ''' the login dialog, the message-box title and GUID_Application for computer registration.
    ''' </summary>
    Private _App As clsApplication = Nothing
    Private _Proxy As clsProxyProperties = Nothing
    ''' <summary>
    ''' Cached result of the reachability probe. It is only meaningful once _HasCheckedWebConnection
    ''' is True.
    ''' </summary>
    Private _HasWebConnection As Boolean = True
    ''' <summary>
    ''' Nothing in this class sets it back to False, so the probe runs at most once for the lifetime
    ''' of an instance.
    ''' </summary>
    Private _HasCheckedWebConnection As Boolean = False
    ''' <summary>
    ''' May end in "#" plus a number. ID_Cloud_Int and Username_Int split it at the last "#".
    ''' </summary>
    Private _Username As String = ""
    Private _Password As String = ""
    ''' <summary>
    ''' An empty string means "no token". Every web call tests this field against "" before it uses
    ''' the token.
    ''' </summary>
    Private _AccessToken As String = ""
    Private _RefreshToken As String = ""

#Region "Properties"

    ''' <summary>
    ''' The getter creates a default proxy object on first read, so Cloud and the reachability
    ''' checks never see Nothing from it.
    ''' </summary>
    Public Property Proxy As clsProxyProperties
        Get
            If _Proxy Is Nothing Then
                _Proxy = New clsProxyProperties
            End If
            Return _Proxy
        End Get
        Set(value As clsProxyProperties)
            _Proxy = value

            ' The new proxy is pushed to the application only when both it and the application
            ' exist. Assigning Nothing just clears the field, and the next read creates a fresh
            ' default.
            If _Proxy IsNot Nothing AndAlso _App IsNot Nothing Then
                _App.Proxy.SetProxy(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Copied to the client's Timeout on each read of Cloud, so a change takes effect on the next
    ''' web call.
    ''' </summary>
    Property TimeOut As Integer = 500000
    ''' <summary>
    ''' The default comes from the application settings. GetClouds also probes this address directly
    ''' before it calls the service.
    ''' </summary>
    Property ServerURL As String = My.MySettings.Default.AK_MultiBaseCS_BaseClasses_MBCS_Cloud_Web_MBCS_Cloud
    ''' <summary>
    ''' When this is False, HasWebConnection returns True without probing, and every call goes
    ''' straight to the token and service steps.
    ''' </summary>
    Property IsCheckWebConnection As Boolean = True
    ''' <summary>
    ''' Passed through to most service calls. CloudLimitReached, GetCloudName and CheckLoginData
    ''' also call InsertComputerToCloud first when it is True.
    ''' </summary>
    Property IsForSync As Boolean = True
    ''' <summary>
    ''' When this is False, RefreshAccessData returns False instead of showing the login dialog, so
    ''' calls fail quietly without user interaction.
    ''' </summary>
    Property IsQueryLogin As Boolean = True

    Private ReadOnly Property Application As clsApplication
        Get
            Return _App
        End Get
    End Property
    ''' <summary>
    ''' Probes the check URL from settings through the current proxy only on the first read. Every
    ''' later read returns the cached answer, even if connectivity changes meanwhile.
    ''' </summary>
    Public ReadOnly Property HasWebConnection As Boolean
        Get
            If IsCheckWebConnection Then
                If Not _HasCheckedWebConnection Then
                    If NORNERIO.Standard.Components.clsGlobalFunctions.CheckWebConnection(Proxy, My.MySettings.Default.WebConnectionCheckURL) = False Then
                        _HasWebConnection = False
                    Else
                        _HasWebConnection = True
                    End If
                    _HasCheckedWebConnection = True
                End If

                Return _HasWebConnection
            Else
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reuses one client instance but overwrites Proxy, Url and Timeout on every access, so changes
    ''' to those properties reach the client without rebuilding it.
    ''' </summary>
    Private ReadOnly Property Cloud As MBCS_Cloud_Web.MBCS_Cloud
        Get
            If _Cloud Is Nothing Then
                _Cloud = New MBCS_Cloud_Web.MBCS_Cloud
            End If
            With _Cloud
                .Proxy = Proxy.Proxy
                .Url = ServerURL
                .Timeout = TimeOut
            End With

            Return _Cloud
        End Get
    End Property
    ''' <summary>
    ''' Setting the same name is ignored so that valid tokens survive. Any real change empties both
    ''' tokens, which forces a fresh login on the next call.
    ''' </summary>
    Public Property Username As String
        Get
            Return _Username
        End Get
        Set(value As String)
            If _Username = value Then
                Exit Property
            End If

            _Username = value
            _AccessToken = ""
            _RefreshToken = ""
        End Set
    End Property
    ''' <summary>
    ''' Works like Username: an unchanged value keeps the tokens, and a new one empties them so that
    ''' the old session is not reused.
    ''' </summary>
    Public Property Password As String
        Get
            Return _Password
        End Get
        Set(value As String)
            If _Password = value Then
                Exit Property
            End If

            _Password = value
            _AccessToken = ""
            _RefreshToken = ""
        End Set
    End Property
    ''' <summary>
    ''' Returns the number after the last "#". For example, "anna#42" gives index 4, Substring(5) is
    ''' "42", and the result is 42. "a#b#7" gives 7. "anna#x", or a name without "#", gives 0. The
    ''' result is passed as the cloud ID to almost every service call.
    ''' </summary>
    Private ReadOnly Property ID_Cloud_Int As Integer
        Get
            Dim ID As Integer = 0

            If _Username.Contains("#") = False Then
                Return 0
            End If

            ID = _Username.LastIndexOf("#")

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_Username.Substring(ID + 1)) = True Then
                Return CInt(_Username.Substring(ID + 1))
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the text before the last "#". "anna#42" gives "anna", "a#b#7" gives "a#b", and a
    ''' name without "#" is returned whole. This is the name sent to the login service, so the
    ''' numeric suffix never reaches authentication.
    ''' </summary>
    Private ReadOnly Property Username_Int As String
        Get
            Dim ID As Integer = 0

            If _Username.Contains("#") = False Then
                Return _Username
            End If

            ID = _Username.LastIndexOf("#")

            Return _Username.Substring(0, ID)
        End Get
    End Property

#End Region 'Properties

    Sub New(Application As clsApplication)

        MyBase.New()

        ' ServicePointManager.ServerCertificateValidationCallback is process-wide, so this handler
        ' decides certificate acceptance for every HTTPS connection in the process. Each new
        ' instance assigns the callback again.
        System.Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateCertificate)

        _App = Application

    End Sub

#Region "WebService"
    ''' <returns>True, wenn AccessToken vorhanden, sonst False</returns>
    Private Function RefreshAccessData(Optional ByRef ErrMsg As String = "") As Boolean
        ' Tries three sources in turn and stops at the first that yields a token: the refresh
        ' token, then the stored credentials, then an interactive login dialog. Failures of the
        ' silent steps are collected in ErrMsg, and it returns False when no token results.
        Dim ResultData As clsAuthService.udtAuthData = Nothing

        ' The token is emptied first, so it stays empty unless a step below succeeds. The "= """
        ' tests later in this method and in every caller rely on that.
        _AccessToken = ""
        ErrMsg = ""

        ' A refresh is only attempted when a refresh token is held. After a username or password
        ' change both tokens are empty, so this step is skipped.
        If _RefreshToken.Trim <> "" Then
            Try
                ResultData = Application.AuthService.RefreshLogin(_RefreshToken)
                ' Only status 200 counts as success, and that success also replaces the refresh
                ' token with the new one from the service.
                If ResultData.StatusCode = 200 Then
                    _RefreshToken = ResultData.RefreshToken
                    _AccessToken = ResultData.AccessToken
                Else
                    If ResultData.ErrorMsg.Trim <> "" Then
                        ErrMsg = "RefreshAccessData: RefreshLogin: " & ResultData.ErrorMsg
                    End If
                End If

            Catch ex As Exception
                ' An exception in the refresh is recorded, not thrown, so the credential login
                ' below still runs.
                ErrMsg = "RefreshAccessData: RefreshLogin: " & ex.Message
            End Try
        End If

        ' Reached when the refresh was skipped or failed. It needs both a non-blank password and a
        ' non-blank name part.
        If _AccessToken = "" Then
            If _Password.Trim <> "" AndAlso Username_Int.Trim <> "" Then
                Try
                    ' The password is trimmed before sending, and the name is sent without any
                    ' "#number" suffix.
                    ResultData = Application.AuthService.Login(Username_Int, _Password.Trim)
                    If ResultData.StatusCode = 200 Then
                        _RefreshToken = ResultData.RefreshToken
                        _AccessToken = ResultData.AccessToken
                    Else
                        If ResultData.ErrorMsg.Trim <> "" Then
                            If ErrMsg.Trim <> "" Then
                                ' Errors from both stages are joined with ", ", so a caller may
                                ' get "RefreshAccessData: RefreshLogin: ..., RefreshAccessData:
                                ' Login: ...".
                                ErrMsg = ErrMsg & ", " & "RefreshAccessData: Login: " & ResultData.ErrorMsg
                            Else
                                ErrMsg = "RefreshAccessData: Login: " & ResultData.ErrorMsg
                            End If
                        End If
                    End If
                Catch ex As Exception
                    If ErrMsg.Trim <> "" Then
                        ErrMsg = ErrMsg & ", " & "RefreshAccessData: Login: " & ex.Message
                    Else
                        ErrMsg = "RefreshAccessData: Login: " & ex.Message
                    End If
                End Try
            End If
        End If

        If _AccessToken = "" Then
            ' With IsQueryLogin off, the dialog below is never reached and the caller just sees
            ' False.
            If IsQueryLogin = False Then
                Return False
            End If
        End If

        If _AccessToken = "" Then
            ' The dialog opens with the current username and an empty password field.
            Dim frm As New Forms.DevEx.frmLogin

            With frm
                .Username = Me.Username
                .Kennwort = ""
            End With
' The loop repeats until a login succeeds, which returns True, or the user leaves the dialog with
' anything other than OK, which returns False. Each rejected attempt shows a warning and then
' shows the dialog again.
TryAgain:
            frm.Username = _Username
            If frm.ShowDialog(Application.System.MainWindow) = Windows.Forms.DialogResult.OK Then
                ' Writes the field directly, not through the Username setter, so no token clearing
                ' happens here. ID_Cloud_Int and Username_Int then follow the name that was typed.
                ' The typed password is not stored in _Password.
                _Username = frm.Username

                ' Unlike the silent login above, this call has no Try, so an exception from it
                ' leaves RefreshAccessData.
                ResultData = Application.AuthService.Login(Username_Int, frm.Kennwort)
                If ResultData.StatusCode = 200 Then
                    _RefreshToken = ResultData.RefreshToken
                    _AccessToken = ResultData.AccessToken

                    Return True
                Else
                    ' An empty ErrorMsg gets a plain "invalid credentials" warning, while a
                    ' non-empty one is shown after a general failure text.
                    If ResultData.ErrorMsg.Trim = "" Then
                        System.Windows.Forms.MessageBox.Show("Die eingegebenen Zugangsdaten sind nicht gültig.", Application.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                    Else
                        System.Windows.Forms.MessageBox.Show("Die Prüfung der Zugangsdaten war nicht erfolgreich." & vbNewLine & vbNewLine & ResultData.ErrorMsg, Application.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                    End If
                    GoTo TryAgain
                End If
            Else
                Return False
            End If
        End If

        ' Reached only when the refresh or the stored-credential login produced a token.
        Return True
    End Function
    ''' <summary>
    ''' Maps known codes to German texts. For example, -4 gives "Fehlercode: -4; Die Anmeldedaten
    ''' sind nicht korrekt.", while an unmapped code such as 1 gives just "Fehlercode: 1".
    ''' </summary>
    Public Function GetErrorCodeText(ErrCode As Integer) As String
        Dim ErrText As String = ""

        Select Case ErrCode
            Case -96
                ErrText = "Die Internet-Prüfung war nicht erfolgreich."
            Case -12
                ErrText = "Die maximale Anzahl der Computer wurde erreicht."
            Case -11
                ErrText = "Die maximale Anzahl der Computer konnte nicht ermittelt werden."
            Case -6
                ErrText = "Der Computer ist in der Cloud nicht vorhanden oder bereits gelöscht."
            Case -4
                ErrText = "Die Anmeldedaten sind nicht korrekt."
        End Select

        If ErrText.Trim <> "" Then
            Return "Fehlercode: " & ErrCode & "; " & ErrText
        Else
            Return "Fehlercode: " & ErrCode
        End If
    End Function
    ''' <summary>
    ''' Returns False when there is no connection or no token can be obtained. Otherwise it returns
    ''' the service's answer for this cloud ID and sync mode. The token handling and single retry
    ''' here are repeated in the public calls below.
    ''' </summary>
    Public Function CanUploadData() As Boolean
        If HasWebConnection = False Then
            Return False
        End If

        Dim ResultBool As Boolean
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            ' The error text is discarded. Only whether a token now exists matters.
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return False
        End If

        Try
            ResultBool = Cloud.CanUploadData(_AccessToken, ID_Cloud_Int, IsForSync)
            Return ResultBool
        Catch ex As Exception
            ' A 401 is detected only by "401" appearing in the exception message. After a
            ' successful token renewal, control falls to the second call below.
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return False
                End If
            Else
                ' Other exceptions also leave the Try and reach the second call. That call has no
                ' handler, so if it fails again the exception propagates to the caller.
                Exit Try
            End If
        End Try

        ' Uses the renewed token after a 401, or the same token after any other first failure.
        ResultBool = Cloud.CanUploadData(_AccessToken, ID_Cloud_Int, IsForSync)

        Return ResultBool

    End Function
    ''' <summary>
    ''' Uses the same check, token and single-retry flow as CanUploadData, and asks the service
    ''' about downloading for this cloud ID and sync mode.
    ''' </summary>
    Public Function CanDownloadData() As Boolean
        If HasWebConnection = False Then
            Return False
        End If

        Dim ResultBool As Boolean
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return False
        End If

        Try
            ResultBool = Cloud.CanDownloadData(_AccessToken, ID_Cloud_Int, IsForSync)
            Return ResultBool
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return False
                End If
            Else
                Exit Try
            End If
        End Try

        ResultBool = Cloud.CanDownloadData(_AccessToken, ID_Cloud_Int, IsForSync)

        Return ResultBool

    End Function
    ''' <summary>
    ''' Uses the same flow as CanUploadData, but the service call takes no IsForSync argument.
    ''' </summary>
    Public Function CanSyncUser() As Boolean
        If HasWebConnection = False Then
            Return False
        End If

        Dim ResultBool As Boolean
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return False
        End If

        Try
            ResultBool = Cloud.CanSyncUser(_AccessToken, ID_Cloud_Int)
            Return ResultBool
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return False
                End If
            Else
                Exit Try
            End If
        End Try

        ResultBool = Cloud.CanSyncUser(_AccessToken, ID_Cloud_Int)

        Return ResultBool

    End Function
    ''' <summary>
    ''' Returns False on no connection, no token or failed computer registration, so a False result
    ''' does not prove the limit is below its maximum.
    ''' </summary>
    Public Function CloudLimitReached() As Boolean
        If HasWebConnection = False Then
            Return False
        End If

        Dim ResultBool As Boolean
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return False
        End If

        If IsForSync = True Then
            ' Registration must return exactly 1. Any other code, including -4 and -85 from
            ' InsertComputerToCloud, ends the check with False.
            If InsertComputerToCloud() <> 1 Then
                Return False
            End If
        End If

        Try
            ResultBool = Cloud.CloudLimitReached(_AccessToken, ID_Cloud_Int)
            Return ResultBool
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return False
                End If
            Else
                Exit Try
            End If
        End Try

        ResultBool = Cloud.CloudLimitReached(_AccessToken, ID_Cloud_Int)

        Return ResultBool

    End Function
    ''' <summary>
    ''' Returns "" for no connection, no token or failed registration. Otherwise it returns the name
    ''' reported by the service for ID_Cloud_Int.
    ''' </summary>
    Public Function GetCloudName() As String
        Dim ResultString As String = ""

        If HasWebConnection = False Then
            Return ""
        End If

        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return ""
        End If

        If IsForSync = True Then
            If InsertComputerToCloud() <> 1 Then
                Return ""
            End If
        End If

        Try
            ResultString = Cloud.GetCloudName(_AccessToken, ID_Cloud_Int)
            Return ResultString
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return ""
                End If
            Else
                Exit Try
            End If
        End Try

        ResultString = Cloud.GetCloudName(_AccessToken, ID_Cloud_Int)

        Return ResultString

    End Function
    ''' <summary>
    ''' Does not fetch a token first, because IsVersionValid takes none. The version is sent as
    ''' major, minor, build and a fixed 0, and a 401 only triggers a token renewal before the same
    ''' call is repeated.
    ''' </summary>
    Public Function CheckVersion(Version_Major As Integer, Version_Minor As Integer, Version_Build As Integer) As Boolean
        Dim IsValid As Boolean = False

        If HasWebConnection = False Then
            Return False
        End If


        Try
            IsValid = Cloud.IsVersionValid(Version_Major, Version_Minor, Version_Build, 0)
            Return IsValid
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                Dim ErrMsg As String = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return False
                End If
            Else
                Exit Try
            End If
        End Try

        IsValid = Cloud.IsVersionValid(Version_Major, Version_Minor, Version_Build, 0)

        Return IsValid
    End Function
    ''' <summary>
    ''' Lists clouds using only the token, without ID_Cloud_Int. Login errors from RefreshAccessData
    ''' flow into the caller's ErrMsg, and Nothing means no connection, no token or an unreachable
    ''' server.
    ''' </summary>
    Public Function GetClouds(Optional ByRef ErrMsg As String = "") As DataSet
        If HasWebConnection = False Then
            Return Nothing
        End If

        If _AccessToken = "" Then
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return Nothing
        End If

        ' A second reachability probe, this time against the service URL itself rather than the
        ' general check URL. It runs on every call, unlike the cached HasWebConnection.
        If NORNERIO.Standard.Components.clsGlobalFunctions.CheckWebConnection(Proxy, ServerURL) = False Then
            Return Nothing
        End If

        Dim ResultSet As DataSet

        Try
            ResultSet = Cloud.GetClouds(_AccessToken)
            Return ResultSet
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ' A separate variable keeps the caller's ErrMsg from being cleared or overwritten
                ' during the renewal after a 401.
                Dim TempErrMsg As String = ""
                If RefreshAccessData(TempErrMsg) = False Then
                    Return Nothing
                End If
            Else
                Exit Try
            End If
        End Try

        ResultSet = Cloud.GetClouds(_AccessToken)


        Return ResultSet
    End Function
    ''' <summary>
    ''' Returns -96 for no connection, -4 when no token can be obtained, the registration code when
    ''' registration does not return 1, and otherwise the service's own code. ErrMsg explains each
    ''' local failure, and GetErrorCodeText turns these codes into text.
    ''' </summary>
    Public Function CheckLoginData(Optional ByRef ErrMsg As String = "") As Integer
        Dim ErrCode As Integer = 0

        ErrMsg = ""

        If HasWebConnection = False Then
            ErrMsg = "Es ist keine Internetverbindung vorhanden."
            Return -96
        End If

        If _AccessToken = "" Then
            ' ErrMsg is not cleared beforehand here. RefreshAccessData sets it to "" itself and
            ' then fills it with any login errors.
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            If ErrMsg.Trim = "" Then
                ErrMsg = "Es ist kein Access-Token vorhanden."
            End If

            Return -4
        End If

        If IsForSync = True Then
            ' The registration result is returned unchanged when it is not 1, so callers can see
            ' codes such as -12 or -11 from this path.
            ErrCode = InsertComputerToCloud()
            If ErrCode <> 1 Then
                ErrMsg = "Der Computer konnte nicht zur Cloud hinzugefügt werden."
                Return ErrCode
            End If
        End If

        Try
            ErrCode = Cloud.CheckLoginData(_AccessToken, ID_Cloud_Int)
            Return ErrCode
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ' When the renewal fails, its error text is kept. A fixed message is used only
                ' when RefreshAccessData reported nothing.
                If RefreshAccessData(ErrMsg) = False Then
                    If ErrMsg.Trim = "" Then
                        ErrMsg = "Es konnte kein Access-Token erstellt werden."
                    End If

                    Return -4
                End If
            Else
                Exit Try
            End If
        End Try

        ' Unlike the other public calls, the retry is wrapped in its own handler. An exception
        ' here becomes -4 with the exception text, unless an earlier message is already in ErrMsg.
        Try
            ErrCode = Cloud.CheckLoginData(_AccessToken, ID_Cloud_Int)
            Return ErrCode
        Catch ex2 As Exception
            If ErrMsg.Trim = "" Then
                ErrMsg = ex2.Message
            End If

            Return -4
        End Try

    End Function
    ''' <summary>
    ''' Returns an empty list, never Nothing, on no connection, no token or a failed renewal. The
    ''' service result is converted with ToList, so callers get a new list either way.
    ''' </summary>
    Public Function GetRequiredItems(TableName As String) As List(Of String)
        Dim oList As New List(Of String)

        If HasWebConnection = False Then
            Return oList
        End If

        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return oList
        End If

        Try
            oList = Cloud.GetRequiredItems(_AccessToken, ID_Cloud_Int, IsForSync, TableName).ToList
            Return oList
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return New List(Of String)
                End If
            Else
                Exit Try
            End If
        End Try

        oList = Cloud.GetRequiredItems(_AccessToken, ID_Cloud_Int, IsForSync, TableName).ToList

        Return oList
    End Function
    ''' <summary>
    ''' Returns 0 on every local failure, which a caller cannot tell apart from an empty table. The
    ''' default "" table name is passed to the service unchanged.
    ''' </summary>
    Public Function GetNumInCloud(Optional TableName As String = "") As Integer
        If HasWebConnection = False Then
            Return 0
        End If

        Dim Num As Integer
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return 0
        End If

        Try
            Num = Cloud.GetNumItems(_AccessToken, ID_Cloud_Int, TableName)
            Return Num
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return 0
                End If
            Else
                Exit Try
            End If
        End Try

        Num = Cloud.GetNumItems(_AccessToken, ID_Cloud_Int, TableName)

        Return Num
    End Function
    ''' <summary>
    ''' Passes the nullable start and end dates and the where clause to the service unchanged. It
    ''' returns 0 for no connection, no token or a failed renewal.
    ''' </summary>
    Public Function GetNumItemsByDatum(StartDate As DateTime?, EndDate As DateTime?, WhereClause As String) As Integer
        If HasWebConnection = False Then
            Return 0
        End If

        Dim Num As Integer = 0
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return 0
        End If

        Try
            Num = Cloud.GetNumItemsByDatum(StartDate, EndDate, _AccessToken, ID_Cloud_Int, WhereClause)
            Return Num
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return 0
                End If
            Else
                Exit Try
            End If
        End Try

        Num = Cloud.GetNumItemsByDatum(StartDate, EndDate, _AccessToken, ID_Cloud_Int, WhereClause)

        Return Num
    End Function
    ''' <summary>
    ''' Sends the dataset to the service's delete call and returns the dataset the service sends
    ''' back. Nothing means no connection, no token or a failed renewal.
    ''' </summary>
    Public Function DeleteData(oDataset As DataSet) As DataSet
        If HasWebConnection = False Then
            Return Nothing
        End If

        Dim ResultSet As DataSet
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return Nothing
        End If

        Try
            ResultSet = Cloud.DeleteData(oDataset, _AccessToken, ID_Cloud_Int, IsForSync)
            Return ResultSet
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return Nothing
                End If
            Else
                Exit Try
            End If
        End Try

        ResultSet = Cloud.DeleteData(oDataset, _AccessToken, ID_Cloud_Int, IsForSync)

        Return ResultSet
    End Function
    ''' <summary>
    ''' Passes the IDs dataset and the mapping table names through for this cloud ID and sync mode.
    ''' It follows the same token and single-retry flow as the other calls.
    ''' </summary>
    Public Function GetMappingParents(oDatasetIDs As DataSet, IDFieldName As String, TableNameMapping As String, TableNameMappingParents As String) As DataSet
        If HasWebConnection = False Then
            Return Nothing
        End If

        Dim ResultSet As DataSet
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return Nothing
        End If

        Try
            ResultSet = Cloud.GetMappingParents(oDatasetIDs, _AccessToken, ID_Cloud_Int, IsForSync, IDFieldName, TableNameMapping, TableNameMappingParents)
            Return ResultSet
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return Nothing
                End If
            Else
                Exit Try
            End If
        End Try

        ResultSet = Cloud.GetMappingParents(oDatasetIDs, _AccessToken, ID_Cloud_Int, IsForSync, IDFieldName, TableNameMapping, TableNameMappingParents)

        Return ResultSet
    End Function
    ''' <summary>
    ''' Forwards the caller's SQL text unchanged to the service together with the table and ID field
    ''' names. The result dataset comes straight from the service.
    ''' </summary>
    Public Function DatenFromServerIDsByQuery(sSQL As String, TableName As String, IDFieldName As String) As DataSet
        If HasWebConnection = False Then
            Return Nothing
        End If

        Dim ResultSet As DataSet
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return Nothing
        End If

        Try
            ResultSet = Cloud.DatenFromServerIDsByQuery(sSQL, _AccessToken, ID_Cloud_Int, IsForSync, TableName, IDFieldName)
            Return ResultSet
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return Nothing
                End If
            Else
                Exit Try
            End If
        End Try

        ResultSet = Cloud.DatenFromServerIDsByQuery(sSQL, _AccessToken, ID_Cloud_Int, IsForSync, TableName, IDFieldName)

        Return ResultSet
    End Function
    ''' <summary>
    ''' Fetches rows for the IDs in oDatasetIDs, passing both the ID and GUID field names so the
    ''' service can match them.
    ''' </summary>
    Public Function DatenFromServerByIDs(oDatasetIDs As DataSet, TableName As String, IDFieldName As String, GUIDFieldName As String) As DataSet
        If HasWebConnection = False Then
            Return Nothing
        End If

        Dim ResultSet As DataSet
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return Nothing
        End If

        Try
            ResultSet = Cloud.DatenFromServerByIDs(oDatasetIDs, _AccessToken, ID_Cloud_Int, IsForSync, TableName, IDFieldName, GUIDFieldName)
            Return ResultSet
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return Nothing
                End If
            Else
                Exit Try
            End If
        End Try

        ResultSet = Cloud.DatenFromServerByIDs(oDatasetIDs, _AccessToken, ID_Cloud_Int, IsForSync, TableName, IDFieldName, GUIDFieldName)

        Return ResultSet
    End Function
    ''' <summary>
    ''' Unlike most calls it sends no IsForSync. The start and end dates (one declared as Date?, the
    ''' other as DateTime?) and the where clause go to the service unchanged.
    ''' </summary>
    Public Function DatenFromServerByDatum(StartDate As Date?, EndDate As DateTime?, WhereClause As String) As DataSet
        If HasWebConnection = False Then
            Return Nothing
        End If

        Dim ResultSet As DataSet
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return Nothing
        End If

        Try
            ResultSet = Cloud.DatenFromServerByDatum(StartDate, EndDate, _AccessToken, ID_Cloud_Int, WhereClause)
            Return ResultSet
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return Nothing
                End If
            Else
                Exit Try
            End If
        End Try

        ResultSet = Cloud.DatenFromServerByDatum(StartDate, EndDate, _AccessToken, ID_Cloud_Int, WhereClause)

        Return ResultSet
    End Function
    ''' <summary>
    ''' Sends a single cut-off date with the table and ID field names, and returns whatever dataset
    ''' the service produces for it.
    ''' </summary>
    Public Function DatenFromServerByDate(oMaxDateService As Date, TableName As String, IDFieldName As String) As DataSet
        If HasWebConnection = False Then
            Return Nothing
        End If

        Dim ResultSet As DataSet
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return Nothing
        End If

        Try
            ResultSet = Cloud.DatenFromServerByDate(oMaxDateService, _AccessToken, ID_Cloud_Int, IsForSync, TableName, IDFieldName)
            Return ResultSet
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return Nothing
                End If
            Else
                Exit Try
            End If
        End Try

        ResultSet = Cloud.DatenFromServerByDate(oMaxDateService, _AccessToken, ID_Cloud_Int, IsForSync, TableName, IDFieldName)

        Return ResultSet
    End Function
    ''' <summary>
    ''' Passes the main and dependent table and field names so the service can return dependent rows
    ''' for the given main IDs.
    ''' </summary>
    Public Function DatenFromServerDependent(oDatasetIDs As DataSet, TableNameMain As String, TableNameDependent As String, IDFieldNameMain As String, IDFieldNameDependent As String) As DataSet
        If HasWebConnection = False Then
            Return Nothing
        End If

        Dim ResultSet As DataSet
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return Nothing
        End If

        Try
            ResultSet = Cloud.DatenFromServerDependent(oDatasetIDs, _AccessToken, ID_Cloud_Int, IsForSync, TableNameMain, TableNameDependent, IDFieldNameMain, IDFieldNameDependent)
            Return ResultSet
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return Nothing
                End If
            Else
                Exit Try
            End If
        End Try

        ResultSet = Cloud.DatenFromServerDependent(oDatasetIDs, _AccessToken, ID_Cloud_Int, IsForSync, TableNameMain, TableNameDependent, IDFieldNameMain, IDFieldNameDependent)

        Return ResultSet
    End Function
    ''' <summary>
    ''' Calls the service's WithRestore variant of the deleted-records query, passing the cut-off
    ''' date for this cloud ID and sync mode.
    ''' </summary>
    Public Function DeletedRecordsFromServer(oDate As DateTime) As DataSet
        If HasWebConnection = False Then
            Return Nothing
        End If

        Dim ResultSet As DataSet
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return Nothing
        End If

        Try
            ResultSet = Cloud.DeletedRecordsFromServerWithRestore(oDate, _AccessToken, ID_Cloud_Int, IsForSync)
            Return ResultSet
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return Nothing
                End If
            Else
                Exit Try
            End If
        End Try

        ResultSet = Cloud.DeletedRecordsFromServerWithRestore(oDate, _AccessToken, ID_Cloud_Int, IsForSync)

        Return ResultSet
    End Function
    ''' <summary>
    ''' Uploads the dataset and returns the service's answer dataset. Nothing means no connection,
    ''' no token or a failed renewal.
    ''' </summary>
    Public Function DatenToServer(oDataset As DataSet, TableName As String, GUIDFieldName As String, IDFieldName As String) As DataSet
        If HasWebConnection = False Then
            Return Nothing
        End If

        Dim ResultSet As DataSet
        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return Nothing
        End If

        Try
            ResultSet = Cloud.DatenToServer(oDataset, _AccessToken, ID_Cloud_Int, IsForSync, TableName, GUIDFieldName, IDFieldName)
            Return ResultSet
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return Nothing
                End If
            Else
                Exit Try
            End If
        End Try

        ResultSet = Cloud.DatenToServer(oDataset, _AccessToken, ID_Cloud_Int, IsForSync, TableName, GUIDFieldName, IDFieldName)

        Return ResultSet
    End Function
    ''' <summary>
    ''' Returns False on every local failure, so False does not show whether the service rejected
    ''' the data or was never called. DeleteSQL is passed through to the service unchanged.
    ''' </summary>
    Public Function DatenToServerDependent(oDatasetDependent As DataSet, TableName As String, GUIDFieldName As String, IDFieldName As String, DeleteSQL As String) As Boolean
        Dim Result As Boolean = False

        If HasWebConnection = False Then
            Return False
        End If

        Dim ErrMsg As String

        If _AccessToken = "" Then
            ErrMsg = ""
            RefreshAccessData(ErrMsg)
        End If

        If _AccessToken = "" Then
            Return False
        End If

        Try
            Result = Cloud.DatenToServerDependent(oDatasetDependent, _AccessToken, ID_Cloud_Int, IsForSync, TableName, GUIDFieldName, IDFieldName, DeleteSQL)
            Return Result
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ErrMsg = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return False
                End If
            Else
                Exit Try
            End If
        End Try

        Result = Cloud.DatenToServerDependent(oDatasetDependent, _AccessToken, ID_Cloud_Int, IsForSync, TableName, GUIDFieldName, IDFieldName, DeleteSQL)

        Return Result
    End Function

#End Region 'WebService

#Region "Private Methods"

    ''' <summary>
    ''' Delegates the accept-or-reject decision for server certificates to the shared helper,
    ''' passing all four callback arguments through.
    ''' </summary>
    Private Function ValidateCertificate(sender As Object, certificate As System.Security.Cryptography.X509Certificates.X509Certificate, chain As System.Security.Cryptography.X509Certificates.X509Chain, sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return NORNERIO.Standard.Components.clsGlobalFunctions.ValidateCertificate(sender, certificate, chain, sslPolicyErrors)
    End Function
    ''' <summary>
    ''' Registers this computer under the current token and cloud ID and returns the service's code.
    ''' It returns -4 when a token renewal after a 401 fails, and -85 when the second attempt
    ''' throws. Callers treat only 1 as success.
    ''' </summary>
    Private Function InsertComputerToCloud() As Integer
        Dim oSysInfo As New clsSystemInfo
        Dim Domain As String = ""
        Dim ComputerName As String
        Dim ErrCode As Integer

        If oSysInfo.Domain.Trim <> "" Then
            Domain = oSysInfo.Domain & "\"
        End If

        ' A non-blank workgroup replaces a domain prefix set just above. With domain "DOM" and no
        ' workgroup, the name sent becomes "DOM\PC01". With neither set, it is just "PC01".
        If oSysInfo.Workgroup.Trim <> "" Then
            Domain = oSysInfo.Workgroup & "\"
        End If

        ComputerName = System.Environment.MachineName

        Try
            ' The caller must have obtained a token first, since this method does not call
            ' RefreshAccessData unless the service answers with a 401.
            ErrCode = Cloud.InsertComputerToCloud(_AccessToken, ID_Cloud_Int, Application.GUID_Application, Domain & ComputerName, "")
            Return ErrCode
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                Dim ErrMsg As String = ""
                If RefreshAccessData(ErrMsg) = False Then
                    Return -4
                End If
            Else
                ' Any non-401 exception still leads to the second attempt below, whose failure is
                ' turned into -85 instead of being thrown.
                Exit Try
            End If
        End Try

        Try
            ErrCode = Cloud.InsertComputerToCloud(_AccessToken, ID_Cloud_Int, Application.GUID_Application, Domain & ComputerName, "")
            Return ErrCode
        Catch ex2 As Exception
            Return -85
        End Try


    End Function

#End Region 'Private Methods


End Class
