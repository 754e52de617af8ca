' Wraps a license web service client for one application instance. It tests connectivity, gets and
' refreshes access tokens through the application's auth service, and forwards license, session,
' import and message calls with the current AccessToken. Every public function first runs the same
' connectivity gate. While offline, HasLicense falls back to GetOfflineCache and the other
' functions return an empty, zero, False or error result without calling the service. Calls that
' throw an exception whose message contains 401 go through RefreshAccessData and are then repeated
' once. Only a successful HasLicense writes the registry-backed offline cache that GetOfflineCache
' later reads.
Imports NORNERIO.MultiBaseCS.BaseClasses.MBCS_User_License
Imports NORNERIO.Standard.Components

Public Class clsUserLicense

#Region "Declarations (classes)"

    ''' <summary>
    ''' Service client created in the constructor and shared by every call, so its proxy and timeout
    ''' settings apply to all requests made here.
    ''' </summary>
    Private WithEvents _License As MBCS_User_License.MBCS_User_License = Nothing
    ''' <summary>
    ''' Supplies the proxy, auth service, main window, version, application type and application
    ''' GUID used throughout; it must be set before any other member runs.
    ''' </summary>
    Private _App As clsApplication = Nothing

#End Region

#Region "Declarations"

    ''' <summary>
    ''' Written only by the connectivity gate at the top of each public function, which overwrites
    ''' it before its first read.
    ''' </summary>
    Private _HasWebConnection As Boolean = True

    ''' <summary>
    ''' Largest number of calendar days since the stored LastCheck that GetOfflineCache accepts: a
    ''' difference of 30 still passes, 31 fails.
    ''' </summary>
    Private Const cOfflineLicenseDays As Integer = 30
    ''' <summary>
    ''' Base path under HKEY_CURRENT_USER; the cache key appends "\OfflineLicense_" and the numeric
    ''' AppType, so each application type keeps its own entry.
    ''' </summary>
    Private Const cOfflineRegKey As String = "Software\Fabrikam GmbH\MultiBaseCS"
    ''' <summary>
    ''' Appended last to the hashed text on both save and read; changing it makes every existing
    ''' cache entry fail the checksum.
    ''' </summary>
    Private Const cOfflineSalt As String = "OFFLINE_SALT_PLACEHOLDER"

    ''' <summary>
    ''' When False, RefreshAccessData never shows the login dialog and reports failure once the
    ''' passed credentials and the refresh token have not produced a token.
    ''' </summary>
    Public Property IsQueryLogin As Boolean = True

    ''' <summary>
    ''' Kept across calls: HasLicense falls back to it when no user name is passed, the login dialog
    ''' is prefilled from it, and it is stored and hashed in the offline cache.
    ''' </summary>
    Public Property UserName As String = ""
    ''' <summary>
    ''' Sent with every service call; RefreshAccessData clears it first and sets it, together with
    ''' RefreshToken, only from a status 200 response.
    ''' </summary>
    Public Property AccessToken As String = ""
    ''' <summary>
    ''' Left unchanged by a failed refresh and replaced only by a successful login or refresh.
    ''' </summary>
    Public Property RefreshToken As String = ""

    ''' <summary>
    ''' Set to False after the first successful connectivity test, after which no public function
    ''' tests again; a failed test leaves it True so the next call tests again.
    ''' </summary>
    Public Property MustCheckWebConnection As Boolean = True

#End Region

#Region "ENUMS"

    ''' <summary>
    ''' InPeriod is the only status returned for a usable license; Expired comes either from server
    ''' code -9 or from the end date stored in the offline cache.
    ''' </summary>
    Public Enum eLicenseStatus
        InPeriod = 1
        Expired = 2
        DataNotValid = 3
        HasError = 4
        HasErrorNoLicense = 5
    End Enum

#End Region

#Region "Structs"

    ''' <summary>
    ''' Filled by HasLicense and GetOfflineCache; ValidMonth and ValidYear of 0 mean no end date was
    ''' delivered, and GetOfflineCache then skips its expiry check.
    ''' </summary>
    Public Structure udtLicenseData
        Dim Status As eLicenseStatus
        Dim ErrMsg As String
        Dim AppRights As String
        Dim ValidMonth As Integer
        Dim ValidYear As Integer
    End Structure

    ''' <summary>
    ''' Result of Session_LogIn; ID_Session and ID_Owner stay 0 whenever the login does not succeed,
    ''' and ErrMsg then carries the reason if the error code is known.
    ''' </summary>
    Public Structure udtSessionData
        Dim ID_Session As Integer
        Dim ID_Owner As Integer
        Dim ErrMsg As String
        Dim AppRights As String
    End Structure

#End Region

#Region "Properties"

    Private ReadOnly Property HasWebConnection As Boolean
        Get
            Return _HasWebConnection
        End Get
    End Property

#End Region

#Region "Contructors / Destructors"

    ''' <summary>
    ''' Application must not be Nothing, because its Proxy is read at once. The certificate callback
    ''' is assigned to ServicePointManager, which is process-wide, so it governs every HTTPS request
    ''' made through it, not only this client's.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf clsGlobalFunctions.ValidateCertificate

        _App = Application

        _License = New MBCS_User_License.MBCS_User_License()

        With _License
            ' The client gets _App.Proxy.Proxy.Proxy, whereas the connectivity test is given
            ' _App.Proxy.Proxy one level higher.
            .Proxy = _App.Proxy.Proxy.Proxy
            .Timeout = 500000
        End With

    End Sub

#End Region

#Region "Functions (private)"

    ''' <summary>
    ''' Tries three sources for a token in order and returns True as soon as one yields status 200:
    ''' the passed user name and password, then the stored RefreshToken, then the login dialog, but
    ''' only if IsQueryLogin is True. Passed credentials that are rejected end the attempt at once,
    ''' with the server's message in ErrorMsg, without trying the refresh token or the dialog. The
    ''' wrapper functions call it with no arguments, so for them it starts at the refresh token.
    ''' </summary>
    Private Function RefreshAccessData(Optional UserName As String = "", Optional Password As String = "", Optional ByRef ErrorMsg As String = "") As Boolean

        Dim oResultData As clsAuthService.udtAuthData = Nothing

        ' Cleared first so that a failed attempt leaves no old token behind for later calls to
        ' send.
        AccessToken = ""
        ErrorMsg = ""

        ' Both values must be non-blank; a user name with an empty password skips this branch and
        ' falls through to the refresh token.
        If UserName.Trim <> "" AndAlso Password.Trim <> "" Then
            Me.UserName = UserName
            oResultData = _App.AuthService.Login(UserName, Password)
            If oResultData.StatusCode = 200 Then
                RefreshToken = oResultData.RefreshToken
                AccessToken = oResultData.AccessToken
                Return True
            Else
                ErrorMsg = oResultData.ErrorMsg
                Return False
            End If
        End If

        ' A failed refresh is not reported; control moves on to the IsQueryLogin check and the
        ' dialog.
        If RefreshToken.Trim <> "" Then
            oResultData = _App.AuthService.RefreshLogin(RefreshToken)
            If oResultData.StatusCode = 200 Then
                RefreshToken = oResultData.RefreshToken
                AccessToken = oResultData.AccessToken
                Return True
            End If
        End If

        If Not IsQueryLogin Then Return False

        If AccessToken = "" Then

            Dim oFrm As New Forms.DevEx.frmLogin

            With oFrm
                .Username = UserName
                .Kennwort = ""
            End With

            ' Repeats until a login succeeds or the dialog closes with anything but OK; each
            ' rejected attempt shows a message box and opens the dialog again.
            Do

                ' Set on every round, so the dialog shows the name the user entered last rather
                ' than the parameter assigned before the loop.
                oFrm.Username = Me.UserName

                If Not oFrm.ShowDialog(_App.System.MainWindow) = DialogResult.OK Then Exit Do

                Me.UserName = oFrm.Username

                oResultData = _App.AuthService.Login(Me.UserName, oFrm.Kennwort)

                If oResultData.StatusCode = 200 Then
                    RefreshToken = oResultData.RefreshToken
                    AccessToken = oResultData.AccessToken
                    Return True
                Else
                    ' An empty server message is treated as rejected credentials; only a non-empty
                    ' message is copied into ErrorMsg for the caller.
                    If oResultData.ErrorMsg.Trim = "" Then
                        MessageBox.Show("Die eingegebenen Zugangsdaten sind nicht gültig.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        MessageBox.Show("Die Prüfung der Zugangsdaten war nicht erfolgreich." & vbCrLf & vbCrLf & oResultData.ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ErrorMsg = oResultData.ErrorMsg
                    End If
                End If

            Loop

            If AccessToken = "" Then Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' Speichert den letzten erfolgreichen Online-Lizenz-Check in der Registry.
    ''' Der Eintrag enthält das aktuelle Datum (LastCheck) als Anker für das
    ''' Offline-Zeitfenster und eine Checksumme zum Schutz gegen Manipulation.
    ''' </summary>
    Private Sub SaveOfflineCache(oResult As udtLicenseData)

        Try

            Dim LastCheck As String = Now.ToString("yyyyMMdd") ' Anker: Zeitpunkt des letzten Online-Checks
            Dim RegPath As String = cOfflineRegKey & "\OfflineLicense_" & CInt(_App.Version.AppType)
            ' The hashed text joins the stored values with "|" in the same order GetOfflineCache
            ' rebuilds it, and adds the upper-cased machine name, which is not stored. A copy of
            ' the key on another computer, or an edited value, therefore fails the checksum. The
            ' integers join as their decimal text, which matches the ToString values written
            ' below.
            Dim Hash As String = clsGlobalFunctions.MD5StringHash(
                LastCheck & "|" &
                oResult.ValidMonth & "|" &
                oResult.ValidYear & "|" &
                oResult.AppRights & "|" &
                UserName & "|" &
                Environment.MachineName.Trim.ToUpper & "|" & cOfflineSalt, True)

            ' CreateSubKey opens the key or creates it, and the values are overwritten, so each
            ' successful save replaces the previous entry.
            Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegPath)
                k.SetValue("LastCheck", LastCheck)
                k.SetValue("ValidMonth", oResult.ValidMonth.ToString)
                k.SetValue("ValidYear", oResult.ValidYear.ToString)
                k.SetValue("AppRights", oResult.AppRights)
                k.SetValue("UserName", UserName)
                k.SetValue("CheckSum", Hash)
            End Using

        Catch
            ' Registry-Zugriffsfehler ignorieren – kein Offline-Cache gespeichert
        End Try

    End Sub

    ''' <summary>
    ''' Liest den gespeicherten Offline-Cache aus der Registry und validiert ihn:
    ''' 1. Checksum-Prüfung (Manipulationsschutz)
    ''' 2. LastCheck-Datum gegen aktuelles Datum: Höchstens cOfflineLicenseDays Tage → gültig
    ''' 3. ValidMonth/ValidYear: Lizenz-Ablaufdatum prüfen
    ''' </summary>
    Private Function GetOfflineCache() As udtLicenseData

        ' This preset HasError result is what the caller gets for a missing key, an empty
        ' LastCheck or any exception. Such exceptions include an unparsable date or an
        ' out-of-range month, because the Catch leaves oResult as it is. A checksum or time-window
        ' failure changes only ErrMsg, so Status stays HasError.
        Dim oResult As New udtLicenseData
        oResult.Status = eLicenseStatus.HasError
        oResult.ErrMsg = "Es ist keine Internetverbindung vorhanden. Die gespeicherte Lizenz konnte nicht validiert werden."

        Try

            Dim RegPath As String = cOfflineRegKey & "\OfflineLicense_" & CInt(_App.Version.AppType)
            Dim LastCheck As String = ""
            Dim sValidMonth As String = "0"
            Dim sValidYear As String = "0"
            Dim AppRights As String = ""
            Dim CachedUserName As String = ""
            Dim Checksum As String = ""

            Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegPath)
                ' Returning inside Using still disposes the key.
                If k Is Nothing Then Return oResult
                LastCheck = k.GetValue("LastCheck", "").ToString
                sValidMonth = k.GetValue("ValidMonth", "0").ToString
                sValidYear = k.GetValue("ValidYear", "0").ToString
                AppRights = k.GetValue("AppRights", "").ToString
                CachedUserName = k.GetValue("UserName", "").ToString
                Checksum = k.GetValue("CheckSum", "").ToString
            End Using

            If LastCheck.Trim = "" Then Return oResult

            ' Checksum validieren (Manipulation erkennen)
            Dim ExpectedHash As String = clsGlobalFunctions.MD5StringHash(
                LastCheck & "|" &
                sValidMonth & "|" &
                sValidYear & "|" &
                AppRights & "|" &
                CachedUserName & "|" &
                Environment.MachineName.Trim.ToUpper & "|" & cOfflineSalt, True)

            ' Plain string comparison, so the stored checksum must match the recomputed hash
            ' character for character.
            If Checksum <> ExpectedHash Then
                oResult.ErrMsg = "Es ist keine Internetverbindung vorhanden. Die gespeicherte Lizenz ist ungültig."
                Return oResult
            End If

            ' Offline-Zeitfenster prüfen: höchstens cOfflineLicenseDays Tage seit letztem Online-Check
            Dim LastCheckDate As Date = Date.ParseExact(LastCheck, "yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)
            ' DateDiff counts calendar-day boundaries. A LastCheck 30 days before today passes and
            ' 31 days fails. A LastCheck later than today gives a negative difference and passes.
            If DateDiff(DateInterval.Day, LastCheckDate, Now.Date) > cOfflineLicenseDays Then
                oResult.ErrMsg = "Es ist keine Internetverbindung vorhanden." & vbCrLf &
                                 "Die Offline-Nutzungsdauer von " & cOfflineLicenseDays & " Tagen wurde überschritten."
                Return oResult
            End If

            ' Lizenz-Ablaufdatum prüfen (ValidMonth/ValidYear kommt aus dem online-gecachten Wert)
            Dim ValidMonth As Integer = If(IsNumeric(sValidMonth), CInt(sValidMonth), 0)
            ' Text that is not numeric becomes 0, which skips the expiry check below.
            Dim ValidYear As Integer = If(IsNumeric(sValidYear), CInt(sValidYear), 0)

            If ValidYear > 0 AndAlso ValidMonth > 0 Then
                ' The license runs to the last day of ValidMonth: month 2 in a leap year gives day
                ' 29, and month 4 gives day 30. A month outside 1 to 12 makes DaysInMonth throw,
                ' and the Catch turns that into the preset HasError.
                Dim ValidUntil As New Date(ValidYear, ValidMonth, Date.DaysInMonth(ValidYear, ValidMonth))
                ' The status becomes Expired only once today is past that last day; on the last
                ' day itself the license is still InPeriod.
                If ValidUntil < Now.Date Then
                    oResult.Status = eLicenseStatus.Expired
                    oResult.ErrMsg = "Ihre Lizenz ist abgelaufen." & vbCrLf &
                                     "(Lizenz gültig bis " & ValidMonth.ToString("D2") & "/" & ValidYear.ToString("D4") & ")"
                    Return oResult
                End If
            End If

            ' Reached only after the checksum, the time window and, where an end date exists, the
            ' expiry check have all passed.
            oResult.Status = eLicenseStatus.InPeriod
            oResult.ValidMonth = ValidMonth
            oResult.ValidYear = ValidYear
            oResult.AppRights = AppRights
            oResult.ErrMsg = ""

        Catch
            ' Registry-Zugriffsfehler – Fehler beibehalten
        End Try

        Return oResult

    End Function

#End Region

#Region "Functions"

    ''' <summary>
    ''' Offline, returns GetOfflineCache unchanged and ignores the passed credentials. Online, it
    ''' logs in first when a full user name and password pair is available, then asks the service. A
    ''' success is cached and returned as InPeriod. A failure's negative ErrorCode is mapped to a
    ''' status and a German message.
    ''' </summary>
    Public Function HasLicense(Optional sUserName As String = "", Optional sPassword As String = "") As udtLicenseData

        Dim oResultData As MBCS_User_License_Data = Nothing

        Dim ErrMsg As String = ""
        Dim ResultData As New udtLicenseData
        ResultData.Status = eLicenseStatus.DataNotValid
        ResultData.ErrMsg = ""
        ResultData.ValidMonth = 0
        ResultData.ValidYear = 0
        ResultData.AppRights = ""

        ' Connectivity gate, repeated in every public function. The URL test runs only while
        ' MustCheckWebConnection is True, and a success switches it off for the lifetime of this
        ' object, so a connection lost later is not detected by this gate.
        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return GetOfflineCache()
        End If

        ' A passed user name replaces the stored one; otherwise the stored name is used, trimmed.
        If sUserName.Trim <> "" Then
            UserName = sUserName
        ElseIf UserName.Trim <> "" Then
            sUserName = UserName.Trim
        End If

        ' Only a full pair triggers a fresh login; without a password the existing AccessToken is
        ' used as it is.
        If sUserName.Trim <> "" AndAlso sPassword.Trim <> "" Then
            If Not RefreshAccessData(sUserName, sPassword, ErrMsg) Then
                If ErrMsg.Trim = "" Then
                    ErrMsg = "Der Benutzername oder das Kennwort sind nicht gültig."
                End If
                ResultData.Status = eLicenseStatus.HasError
                ResultData.ErrMsg = ErrMsg
                Return ResultData
            End If
        End If

        Try
            ' The machine name is sent trimmed and upper-cased, the same form that goes into the
            ' offline cache hash.
            oResultData = _License.HasLicense(AccessToken, _App.GUID_Application, CInt(_App.Version.AppType), Environment.MachineName.Trim.ToUpper)
        Catch ex As Exception
            ' Only an exception whose message contains 401 triggers a token refresh. Any other
            ' exception falls through to the second call below, whose exceptions are not caught
            ' here.
            If ex.Message.Contains("401") Then
                If Not RefreshAccessData("", "", ErrMsg) Then
                    If ErrMsg.Trim = "" Then
                        ErrMsg = "Der Benutzername oder das Kennwort sind nicht gültig."
                    End If
                    ResultData.Status = eLicenseStatus.HasError
                    ResultData.ErrMsg = ErrMsg
                    Return ResultData
                End If
            End If
            oResultData = Nothing
        End Try

        ' The repeat uses whatever AccessToken now holds, both after a successful refresh and
        ' after an exception without 401.
        If oResultData Is Nothing Then
            oResultData = _License.HasLicense(AccessToken, _App.GUID_Application, CInt(_App.Version.AppType), Environment.MachineName.Trim.ToUpper)
        End If

        If oResultData Is Nothing Then
            ResultData.Status = eLicenseStatus.HasError
            ResultData.ErrMsg = "Die Lizenzinformationen können nicht abgerufen werden."
            Return ResultData
        End If

        ' This is the only place the offline cache is written, so it reflects the last successful
        ' online check.
        If oResultData.HasLicense Then
            ResultData.Status = eLicenseStatus.InPeriod
            ResultData.ValidYear = oResultData.ValidYear
            ResultData.ValidMonth = oResultData.ValidMonth
            ResultData.AppRights = oResultData.AppRights
            SaveOfflineCache(ResultData)
            Return ResultData
        Else
            ' Codes -12, -11, -10, -8, -2 and -1 give HasErrorNoLicense, and codes -7, -6, -5, -4
            ' and -3 give HasError. A code not listed leaves Status at DataNotValid and ErrMsg
            ' empty.
            Select Case oResultData.ErrorCode
                Case -9
                    ' The month is shown with two digits, so 3 becomes "03", and the year with
                    ' four digits.
                    If oResultData.ValidMonth > 0 AndAlso oResultData.ValidYear > 0 Then
                        ResultData.ErrMsg = "Ihre Lizenz ist abgelaufen." & vbCrLf &
                                            "(Lizenz gültig bis " & oResultData.ValidMonth.ToString("D2") & "/" & oResultData.ValidYear.ToString("D4") & ")"
                        ResultData.Status = eLicenseStatus.Expired
                    Else
                        ResultData.ErrMsg = "Ihre Lizenz ist abgelaufen."
                        ResultData.Status = eLicenseStatus.Expired
                    End If
                Case -12
                    ResultData.ErrMsg = "Es wurden mehrere Benutzerkonten zur Aktivierung verwendet."
                    ResultData.Status = eLicenseStatus.HasErrorNoLicense
                Case -11
                    ResultData.ErrMsg = "Dieser Computer ist deaktiviert." & vbCrLf & "Um diesen Computer erneut zu aktivieren, wenden Sie sich bitte an unseren Support."
                    ResultData.Status = eLicenseStatus.HasErrorNoLicense
                Case -10
                    ResultData.ErrMsg = "Die maximale Anzahl an Computern wurde erreicht." & vbCrLf & vbCrLf &
                                        "Sie können die Lizenz für einen nicht mehr benötigten Computer in ihrem Benutzerkonto deaktivieren." & vbCrLf & vbCrLf &
                                        "Dazu melden Sie sich auf der Webseite https://account.example an Ihrem Benutzerkonto an." & vbCrLf &
                                        "Navigieren Sie dann in den Bereich [Lizenzen] und wählen Sie Ihre Lizenz durch einen Klick auf den entsprechenden Eintrag aus." & vbCrLf &
                                        "Auf der Seite [Ihre Lizenzinformationen] können Sie anschließend einen nicht mehr benötigten Computer durch Klick auf das Kreuz am rechten Bildrand deaktivieren." & vbCrLf & vbCrLf &
                                        "Bitte beachten Sie, dass ein deaktivierter Computer nur durch den MultiBaseCS Support wieder aktiviert werden kann!"
                    ResultData.Status = eLicenseStatus.HasErrorNoLicense
                Case -4
                    ResultData.ErrMsg = "Es wurde keine gültige Anwendung übergeben."
                    ResultData.Status = eLicenseStatus.HasError
                Case -6
                    ResultData.ErrMsg = "Es konnte keine Verbindung zur Lizenz-Datenbank hergestellt werden."
                    ResultData.Status = eLicenseStatus.HasError
                Case -3
                    ResultData.ErrMsg = "Es wurde keine gültige Anwendungskennung übergeben." & vbCrLf & vbCrLf & "Bitte starten Sie MultiBaseCS zur Aktivierung mit Administrator-Rechten."
                    ResultData.Status = eLicenseStatus.HasError
                Case -5
                    ResultData.ErrMsg = "Es wurde kein Computername übergeben."
                    ResultData.Status = eLicenseStatus.HasError
                Case -2
                    ResultData.ErrMsg = "Es wurde kein Kennwort übergeben."
                    ResultData.Status = eLicenseStatus.HasErrorNoLicense
                Case -1
                    ResultData.ErrMsg = "Es wurde kein Benutzername übergeben."
                    ResultData.Status = eLicenseStatus.HasErrorNoLicense
                Case -8
                    ' For an AppType other than Home, Professional or Server, ErrMsg stays empty
                    ' while Status is still set below.
                    Select Case _App.Version.AppType
                        Case clsEnums.eAppType.Home
                            ResultData.ErrMsg = "Es wurden keine gültigen Lizenzdaten gefunden." & vbCrLf & vbCrLf & "Bitte prüfen Sie in Ihrem MultiBaseCS-Benutzerkonto, ob eine Lizenz für [MultiBaseCS 365 Home] vorhanden ist."
                        Case clsEnums.eAppType.Professional
                            ResultData.ErrMsg = "Es wurden keine gültigen Lizenzdaten gefunden." & vbCrLf & vbCrLf & "Bitte prüfen Sie in Ihrem MultiBaseCS-Benutzerkonto, ob eine Lizenz für [MultiBaseCS 365 Professional] vorhanden ist."
                        Case clsEnums.eAppType.Server
                            ResultData.ErrMsg = "Es wurden keine gültigen Lizenzdaten gefunden." & vbCrLf & vbCrLf & "Bitte prüfen Sie in Ihrem MultiBaseCS-Benutzerkonto, ob eine Lizenz für [MultiBaseCS 365 Server] vorhanden ist."
                    End Select
                    ResultData.Status = eLicenseStatus.HasErrorNoLicense
                Case -7
                    ResultData.ErrMsg = "Der Benutzername oder das Kennwort ist nicht gültig."
                    ResultData.Status = eLicenseStatus.HasError
            End Select
        End If

        Return ResultData

    End Function

#Region "Nicht ausgelagerte Funktionen"

    ''' <summary>
    ''' Returns the service's user name for DataBaseName. It returns "" when offline, or when a 401
    ''' cannot be resolved by RefreshAccessData.
    ''' </summary>
    Public Function ExclusiveUserName(DataBaseName As String) As String

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return ""
        End If

        Try
            Return _License.ExclusiveUserName(AccessToken, 400, DataBaseName)
        Catch ex As Exception
            ' After a successful refresh or an exception without 401, the call is repeated once
            ' below, and an exception from that repeat reaches the caller.
            If ex.Message.Contains("401") Then
                If Not RefreshAccessData() Then
                    Return ""
                End If
            End If
        End Try

        Return _License.ExclusiveUserName(AccessToken, 400, DataBaseName)

    End Function

    ''' <summary>
    ''' Same gate, refresh and single-repeat pattern as ExclusiveUserName; it returns the service's
    ''' string, or "" when offline or when the refresh fails.
    ''' </summary>
    Public Function HasImport(DataBaseName As String) As String

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return ""
        End If

        Try
            Return _License.HasImport(AccessToken, 400, DataBaseName)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                If Not RefreshAccessData() Then
                    Return ""
                End If
            End If
        End Try

        Return _License.HasImport(AccessToken, 400, DataBaseName)

    End Function

    ''' <summary>
    ''' Opens a license session for this machine and the given OS user, and copies the session id,
    ''' owner id and rights on success. Offline, a failed refresh and an unsuccessful login all
    ''' return ResultData with both ids at 0.
    ''' </summary>
    Public Function Session_LogIn(OSUserName As String) As udtSessionData

        Dim oResult As MBCS_Session_License_Data = Nothing

        Dim ErrMsg As String = ""
        Dim ResultData As New udtSessionData
        ResultData.ID_Session = 0
        ResultData.ID_Owner = 0
        ResultData.ErrMsg = ""
        ResultData.AppRights = ""

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            ResultData.ErrMsg = "Es konnte keine Verbindung zum Fabrikam-Lizenzserver hergestellt werden."
            Return ResultData
        End If

        Try
            ' The machine name is sent in the same trimmed, upper-cased form as in HasLicense.
            oResult = _License.Session_LogIn(AccessToken, 400, Environment.MachineName.Trim.ToUpper, OSUserName)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ' A failed refresh returns either the message RefreshAccessData reported or a
                ' generic credentials message.
                If Not RefreshAccessData("", "", ErrMsg) Then
                    If ErrMsg.Trim = "" Then
                        ResultData.ErrMsg = "Der Benutzername oder das Kennwort sind nicht gültig."
                    Else
                        ResultData.ErrMsg = ErrMsg
                    End If
                    Return ResultData
                End If
            End If
            oResult = Nothing
        End Try

        If oResult Is Nothing Then
            ' Repeated after a successful refresh or an exception without 401; an exception from
            ' this call is not caught.
            oResult = _License.Session_LogIn(AccessToken, 400, Environment.MachineName.Trim.ToUpper, OSUserName)
        End If

        ' Codes not listed, such as -10 or -12, return with ErrMsg empty and both ids still 0.
        If Not oResult.HasLicense Then
            Select Case oResult.ErrorCode
                Case -1
                    ResultData.ErrMsg = "Es wurde kein Benutzername angegeben."
                Case -2
                    ResultData.ErrMsg = "Es wurde kein Kennwort angegeben."
                Case -3
                    ResultData.ErrMsg = "Es wurde keine gültige Applikation angegeben."
                Case -4
                    ResultData.ErrMsg = "Es wurde kein gültiger Applikationstyp angegeben."
                Case -5
                    ResultData.ErrMsg = "Es wurde kein Maschinenname angegeben."
                Case -6
                    ResultData.ErrMsg = "Es konnte keine Verbindung zur Fabrikam-Lizenzdatenbank hergestellt werden."
                Case -7
                    ResultData.ErrMsg = "Es wurden keine gültigen Zugangsdaten für das MultiBaseCS-Benutzerkonto angegeben."
                Case -8
                    ResultData.ErrMsg = "Es ist keine gültige Lizenz vorhanden."
                Case -9
                    ResultData.ErrMsg = "Die Lizenz ist abgelaufen."
                Case -11
                    ResultData.ErrMsg = "Die Lizenz für diesen Computer wurde deaktiviert."
            End Select
            Return ResultData
        End If

        ResultData.ID_Owner = oResult.ID_Owner
        ResultData.ID_Session = oResult.ID_Session
        ResultData.AppRights = oResult.AppRights

        Return ResultData

    End Function

    ''' <summary>
    ''' Asks the service to start an import for DataBaseName; Return Nothing in a Boolean function
    ''' yields False, so offline it reports the same value as a refused start.
    ''' </summary>
    Public Function Import_Start(OSUserName As String, DataBaseName As String) As Boolean

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return Nothing
        End If

        Try
            Return _License.Import_Start(AccessToken, 400, OSUserName, DataBaseName)
        Catch ex As Exception
            ' Only a 401 leads to RefreshAccessData; in every other non-returning case the request
            ' is repeated below.
            If ex.Message.Contains("401") Then
                If Not RefreshAccessData() Then
                    Return False
                End If
            End If
        End Try

        Return _License.Import_Start(AccessToken, 400, OSUserName, DataBaseName)

    End Function

    ''' <summary>
    ''' Stops the import for DataBaseName, with the same offline, refresh and repeat behaviour as
    ''' Import_Start.
    ''' </summary>
    Public Function Import_Stop(DataBaseName As String) As Boolean

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return Nothing
        End If

        Try
            Return _License.Import_Stop(AccessToken, 400, DataBaseName)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                If Not RefreshAccessData() Then
                    Return False
                End If
            End If
        End Try

        Return _License.Import_Stop(AccessToken, 400, DataBaseName)

    End Function

    ''' <summary>
    ''' Renews the import for the given user and database; returns False offline or when a 401
    ''' cannot be resolved.
    ''' </summary>
    Public Function Import_Renew(OSUserName As String, DataBaseName As String) As Boolean

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return False
        End If

        Try
            Return _License.Import_Renew(AccessToken, 400, OSUserName, DataBaseName)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                If Not RefreshAccessData() Then
                    Return False
                End If
            End If
        End Try

        Return _License.Import_Renew(AccessToken, 400, OSUserName, DataBaseName)

    End Function

    ''' <summary>
    ''' Returns the service's answer on whether an import may start; False offline or after a failed
    ''' refresh.
    ''' </summary>
    Public Function Import_CanStart(OSUserName As String, DataBaseName As String) As Boolean

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return False
        End If

        Try
            Return _License.Import_CanStart(AccessToken, 400, OSUserName, DataBaseName)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                If Not RefreshAccessData() Then
                    Return False
                End If
            End If
        End Try

        Return _License.Import_CanStart(AccessToken, 400, OSUserName, DataBaseName)

    End Function

    ''' <summary>
    ''' Ends the session whose id came from Session_LogIn; returns False offline or after a failed
    ''' refresh.
    ''' </summary>
    Public Function Session_LogOff(ID_Session As Integer) As Boolean

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return False
        End If

        Try
            Return _License.Session_LogOff(AccessToken, 400, ID_Session)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                If Not RefreshAccessData() Then
                    Return False
                End If
            End If
        End Try

        Return _License.Session_LogOff(AccessToken, 400, ID_Session)

    End Function

    ''' <summary>
    ''' Renews the session and passes the database, database user and IsExclusive to the service as
    ''' given; returns False offline or after a failed refresh.
    ''' </summary>
    Public Function Session_Renew(ID_Session As Integer, DataBaseName As String, DataBaseUserName As String, IsExclusive As Boolean) As Boolean

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return False
        End If

        Try
            Return _License.Session_Renew(AccessToken, 400, ID_Session, DataBaseName, DataBaseUserName, IsExclusive)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                If Not RefreshAccessData() Then
                    Return False
                End If
            End If
        End Try

        Return _License.Session_Renew(AccessToken, 400, ID_Session, DataBaseName, DataBaseUserName, IsExclusive)

    End Function

    ''' <summary>
    ''' Fetches messages for DataBaseName as "id|text" strings and returns them keyed by id; offline
    ''' or after a failed refresh the dictionary is empty.
    ''' </summary>
    Public Function Messages_Get(DataBaseName As String) As Dictionary(Of Integer, String)

        Dim sResults() As String = Nothing
        Dim aResult() As String
        Dim Results As New Dictionary(Of Integer, String)

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return Results
        End If

        Try
            sResults = _License.Messages_Get(AccessToken, 400, DataBaseName)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                Dim Uname As String = ""
                Dim Pword As String = ""
                Dim ErrorMsg As String = ""
                ' Blank user name and password make RefreshAccessData skip the direct login, the
                ' same as the argument-less calls elsewhere.
                If Not RefreshAccessData(Uname, Pword, ErrorMsg) Then
                    Return Results
                End If
            End If
        End Try

        ' sResults is Nothing both after a successful refresh and after an exception without 401,
        ' so either case repeats the request.
        If sResults Is Nothing Then
            sResults = _License.Messages_Get(AccessToken, 400, DataBaseName)
        End If

        For Each sResult In sResults
            ' "12|Backup" yields key 12 and text "Backup". An entry such as "a|b|c" is skipped for
            ' having three parts, and "x|text" is skipped because "x" is not a number.
            aResult = sResult.Split("|"c)
            If aResult.Length <> 2 Then Continue For
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(aResult(0).Trim) = False Then Continue For
            ' Dictionary.Add throws ArgumentException if the service sends the same id twice.
            Results.Add(CInt(aResult(0).Trim), aResult(1).Trim)
        Next

        Return Results

    End Function

    ''' <summary>
    ''' Adds a message valid for ValidMinutes and returns the service's integer result; 0 offline or
    ''' after a failed refresh.
    ''' </summary>
    Public Function Message_Add(DataBaseName As String, Message As String, ValidMinutes As Integer) As Integer

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return 0
        End If

        Try
            Return _License.Message_Add(AccessToken, 400, DataBaseName, Message, ValidMinutes)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                If Not RefreshAccessData() Then
                    Return 0
                End If
            End If
        End Try

        Return _License.Message_Add(AccessToken, 400, DataBaseName, Message, ValidMinutes)

    End Function

    ''' <summary>
    ''' Returns the user's DataSet from the service. ErrMsg is set when offline or when both
    ''' attempts return Nothing.
    ''' </summary>
    Public Function GetUserDataset(ByRef ErrMsg As String) As DataSet

        Dim oResult As DataSet = Nothing

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            ErrMsg = "Die Benutzerinformationen konnten nicht abgerufen werden."
            Return Nothing
        End If

        Try
            oResult = _License.GetUserDataset(AccessToken, 400)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                ' A failed refresh returns Nothing without setting ErrMsg.
                If Not RefreshAccessData() Then
                    Return Nothing
                End If
            End If
            oResult = Nothing
        End Try

        If oResult Is Nothing Then
            oResult = _License.GetUserDataset(AccessToken, 400)
        End If

        If oResult Is Nothing Then
            ErrMsg = "Die Benutzerinformationen konnten nicht abgerufen werden."
        End If

        Return oResult

    End Function

    ''' <summary>
    ''' Returns the service's validity text for the licenses; "" offline or after a failed refresh.
    ''' </summary>
    Public Function Licenses_ValidTo() As String

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return ""
        End If

        Try
            Return _License.Licenses_ValidTo(AccessToken, 400)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                If Not RefreshAccessData() Then
                    Return ""
                End If
            End If
        End Try

        Return _License.Licenses_ValidTo(AccessToken, 400)

    End Function

    ''' <summary>
    ''' Returns the service's license count; 0 offline or after a failed refresh, the same as a
    ''' count of zero.
    ''' </summary>
    Public Function Licenses_Count() As Integer

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return 0
        End If

        Try
            Return _License.Licenses_Count(AccessToken, 400)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                If Not RefreshAccessData() Then
                    Return 0
                End If
            End If
        End Try

        Return _License.Licenses_Count(AccessToken, 400)

    End Function

    ''' <summary>
    ''' Returns the number of licenses in use according to the service; 0 offline or after a failed
    ''' refresh.
    ''' </summary>
    Public Function Licenses_Used() As Integer

        If MustCheckWebConnection Then
            If Not clsGlobalFunctions.CheckWebConnection(_App.Proxy.Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                MustCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If

        If Not HasWebConnection Then
            Return 0
        End If

        Try
            Return _License.Licenses_Used(AccessToken, 400)
        Catch ex As Exception
            If ex.Message.Contains("401") Then
                If Not RefreshAccessData() Then
                    Return 0
                End If
            End If
        End Try

        Return _License.Licenses_Used(AccessToken, 400)

    End Function

#End Region


#End Region

End Class
