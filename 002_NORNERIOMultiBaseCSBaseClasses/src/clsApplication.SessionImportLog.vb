' Ties the application to the license layer and keeps it in step when the database changes. Every
' session, import, message and rights call goes through the same switch: in Account session mode
' the call goes to License_Account, and otherwise to License_DataBase. Below app type 400 most of
' these calls skip the license layer and report success or an empty result. A database change or
' update event clears cached state, reloads parameters and menus, restarts the timer and renews
' the session. Login, user-login and action records are written as SQL INSERTs on the current
' connection.
Imports System.Text
Imports System.Data.OleDb
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses.Classes
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Classes
Imports NORNERIO.Standard.Components.Enums
Imports System.Runtime.InteropServices
Imports NORNERIO.Standard.Controls.clsWebTileMap

Partial Public Class clsApplication

    ''' <summary>
    ''' Rebuilds the map and overlay menu entries for every registered menu holder, using
    ''' ExcludeGMapMaps to leave some maps out. A holder can carry a tool strip item, a context menu
    ''' strip or both, and each part it has is filled. Overlay holders only use their context menu
    ''' strip.
    ''' </summary>
    Public Sub UpdateWebTileMapsContextMenus()
        For Each cms In WebTileMapsContextMenus
            If cms.ToolStripMenuItem IsNot Nothing Then
                NetObjects.Functions.AddGMapMapsToToolStripItem(Me, cms.ToolStripMenuItem, ExcludeGMapMaps, cms.EventHandler)
            End If

            If cms.ContextMenuStrip IsNot Nothing Then
                NetObjects.Functions.AddGMapMapsToContextMenuStrip(Me, cms.ContextMenuStrip, ExcludeGMapMaps, cms.EventHandler)
            End If
        Next

        For Each cms In WebTileOverlayContextMenus
            If cms.ContextMenuStrip IsNot Nothing Then
                NetObjects.Functions.AddGMapOverlaysToContextMenuStrip(Me, cms.ContextMenuStrip, cms.EventHandler)
            End If
        Next
    End Sub

    ''' <summary>
    ''' After a database update, DataBaseUpdated is raised first and then the full database-change
    ''' reload runs, as if the database had been switched.
    ''' </summary>
    Private Sub _Application_DataBase_UpdateDone() Handles _Application_Database.DataBase_UpdateDone
        RaiseEvent DataBaseUpdated()
        _Application_Database_DataBase_Changed()
    End Sub

    ''' <summary>
    ''' Does nothing until a connection exists. Otherwise the cached user, options and excluded-map
    ''' list are cleared before the parameters are re-read and the menus rebuilt, so the rebuild
    ''' runs after the old database's state is gone.
    ''' </summary>
    Private Sub _Application_Database_DataBase_Changed() Handles _Application_Version.ApplicationType_Changed, _Application_Database.DataBase_Changed
        If Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        _User = Nothing

        _Application_Optionen = Nothing

        _ExcludeGMapMaps = Nothing

        If _Application_NetObjects IsNot Nothing Then _Application_NetObjects.Reset()
        If _Application_Proxy IsNot Nothing Then _Application_Proxy.LoadData()

        Clear_GUID_Beobachter_Export()
        Clear_GUID_Herkunft_Export()
        Clear_GUID_Orte_Export()

        NetObjects.Functions.GetFamily_Reset()

        Optionen.NewDataPreserveFields.ClearData()

        Parameter.ReadParameters()

        UpdateWebTileMapsContextMenus()

        ' The stored Bundesland parameter is cast to the enum only when it is numeric, so a
        ' missing or text value leaves the current Bundesland unchanged.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Database.Parameter.GetParameter(eParameter.Bundesland)) Then
            System.Bundesland = CType(Database.Parameter.GetParameter(eParameter.Bundesland), eBundeslaender)
        End If

        ' The timer is stopped and restarted so it counts a fresh 5000 interval from this point;
        ' the value it ends with is 5000.
        If _Timer IsNot Nothing Then
            With _Timer
                .Stop()
                .Interval = 100
                .Interval = 5000
                .Start()
            End With
        End If

        RaiseEvent DataBaseChanged()

        ' The session is renewed as exclusive only when the license's exclusive user matches the
        ' current user, ignoring case and surrounding spaces. For example, "USER1 " and "user1"
        ' match.
        If Session_ExclusiveUserName().Trim.ToUpper = User.CurrentUserName.Trim.ToUpper Then
            _SessionValid = Session_Renew(True)
        Else
            _SessionValid = Session_Renew(False)
        End If
    End Sub

    ''' <summary>
    ''' Passes the new Bundesland on to NetObjects before the event is raised, so handlers of
    ''' BundeslandChanged see the updated value there.
    ''' </summary>
    Private Sub _Application_System_Bundesland_Changed() Handles _Application_System.Bundesland_Changed
        NetObjects.Bundesland.Bundesland = _Application_System.Bundesland
        RaiseEvent BundeslandChanged()
    End Sub

    ''' <summary>
    ''' Checks the exclusive lock before the import flag, so a database that is both locked by
    ''' someone else and importing reports HasExclusiveConnection. An empty exclusive name means
    ''' there is no lock. A lock held by the same domain user, compared without case and spaces,
    ''' does not block the login.
    ''' </summary>
    Public Function Session_CanLogIn(ByVal DataBaseName As String) As eCanLoginStatus
        If Version.AppType < 400 Then Return eCanLoginStatus.CanLogin

        Select Case System.SessionMode
            Case clsApplication_System.eSessionMode.Account
                Dim ExclusiveUserName As String = License_Account.ExclusiveUserName(DataBaseName)

                If ExclusiveUserName.Trim <> "" Then
                    If ExclusiveUserName.Trim.ToUpper <> User.DomainUser.Trim.ToUpper Then
                        Return eCanLoginStatus.HasExclusiveConnection
                    End If
                End If

                If License_Account.HasImport(DataBaseName) Then
                    Return eCanLoginStatus.HasImport
                End If

            Case Else
                Dim ExclusiveUserName As String = License_DataBase.ExclusiveUserName(DataBaseName)

                If ExclusiveUserName.Trim <> "" Then
                    If ExclusiveUserName.Trim.ToUpper <> User.DomainUser.Trim.ToUpper Then
                        Return eCanLoginStatus.HasExclusiveConnection
                    End If
                End If

                If License_DataBase.HasImport(DataBaseName) = True Then
                    Return eCanLoginStatus.HasImport
                End If
        End Select

        Return eCanLoginStatus.CanLogin
    End Function

    ''' <summary>
    ''' Keeps an existing session when it can still be renewed. Otherwise it opens a new one through
    ''' the chosen license source. A session ID of 0 means the login failed, and ErrMsg is passed
    ''' through ByRef so the caller gets the message. Any mode other than Account is stored as
    ''' DataBase.
    ''' </summary>
    Public Function Session_LogIn(ByVal Mode As clsApplication_System.eSessionMode, Optional ByRef ErrMsg As String = "") As Boolean
        If Version.AppType < 400 Then Return True

        If System.ID_Session > 0 Then
            If Session_Renew(False) = True Then
                Return True
            End If
        End If

        Select Case Mode
            Case clsApplication_System.eSessionMode.Account
                Dim ID_Session As Int32 = License_Account.Session_LogIn(System.OSUserName, ErrMsg)

                If ID_Session = 0 Then Return False

                System.ID_Session = ID_Session
                System.SessionMode = clsApplication_System.eSessionMode.Account

                Return True

            Case Else
                Dim ID_Session As Int32 = License_DataBase.Session_LogIn(System.OSUserName, ErrMsg, False)

                If ID_Session = 0 Then Return False

                System.ID_Session = ID_Session
                System.SessionMode = clsApplication_System.eSessionMode.DataBase

                Return True
        End Select
    End Function

    ''' <summary>
    ''' Registers an import for the current OS user on the current database, including its instance,
    ''' with whichever license source the session uses.
    ''' </summary>
    Public Function Import_Start() As Boolean
        If Version.AppType < 400 Then Return True

        Select Case System.SessionMode
            Case clsApplication_System.eSessionMode.Account
                Return License_Account.Import_Start(System.OSUserName, Database.DataBaseNameWithInstance)

            Case Else
                Return License_DataBase.Import_Start(System.OSUserName, Database.DataBaseNameWithInstance)

        End Select
    End Function

    ''' <summary>
    ''' A blank or whitespace-only name falls back to the current database, including its instance,
    ''' so callers can stop the import of the open database without naming it.
    ''' </summary>
    Public Function Import_Stop(Optional ByVal DataBaseName As String = "") As Boolean
        If Version.AppType < 400 Then Return True
        If DataBaseName.Trim = "" Then DataBaseName = Database.DataBaseNameWithInstance

        Select Case System.SessionMode
            Case clsApplication_System.eSessionMode.Account
                Return License_Account.Import_Stop(DataBaseName)

            Case Else
                Return License_DataBase.Import_Stop(DataBaseName)

        End Select
    End Function

#Region "HomeLimit"
    ''' <summary>
    ''' The flag is reset first, so it ends up True only for the Home app type, outside the BirdBase
    ''' edition, with an open connection and at least 50000 rows in tblDaten. With 49999 rows the
    ''' flag stays False, and with 50000 it becomes True.
    ''' </summary>
    Public Sub UpdateLimitReached()
        Version.IsLimitReached = False

        Select Case Version.AppType
            Case eAppType.Home
                Select Case Version.AppEdition
                    Case eAppEdition.BirdBase
                        Exit Sub
                End Select

                If Database.OLEDBConnection Is Nothing = False Then
                    Dim RowCount As Integer = NetObjects.Access.DCount(Database.OLEDBConnection, "*", "tblDaten", "", Database.CommandTimeOut, Database.OLEDBTransaction, True)

                    If RowCount >= 50000 Then
                        Version.IsLimitReached = True
                    End If
                End If
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Uses eAppType.Server as the threshold. When the session mode matches neither case, the
    ''' function reaches its end without a Return and gives False.
    ''' </summary>
    Public Function Import_CanStart() As Boolean
        If Version.AppType < eAppType.Server Then Return True

        Select Case System.SessionMode
            Case clsApplication_System.eSessionMode.DataBase
                Return License_DataBase.Import_CanStart(System.OSUserName, Database.DataBaseNameWithInstance)

            Case clsApplication_System.eSessionMode.Account
                Return License_Account.Import_CanStart(System.OSUserName, Database.DataBaseNameWithInstance)

        End Select
    End Function

    ''' <summary>
    ''' Copies the license data onto Version and UserRights: the owner ID, the development flag and
    ''' the app rights. Because HasAppRight answers False for every type except Server, all of these
    ''' rights end up False on any other app type of 400 or above.
    ''' </summary>
    Public Sub SetDataFromLicense()
        If Version.AppType < 400 Then Exit Sub

        Version.Entwicklung = HasAppRight("Entwicklung")
        UserRights.ID_Owner = ID_Owner()

        Select Case System.SessionMode
            Case clsApplication_System.eSessionMode.DataBase
                Version.GUID_License = License_DataBase.GUID_License

            Case clsApplication_System.eSessionMode.Account
                Version.AccountUsername = License_Account.Username

        End Select

        UserRights.AllowEditBatBaseOrte = HasAppRight("BatBase")
        UserRights.AllowLockItems = HasAppRight("Änderungsschutz")
        UserRights.AllowEditFFHOrte = HasAppRight("FFH-Orte")
        UserRights.AllowOtherSQLConnection = HasAppRight("Oracle")

        ' The BirdBase place right is granted only in the BirdBase edition. It is set to False
        ' explicitly otherwise, so a value left from an earlier license cannot remain.
        If Version.AppEdition = eAppEdition.BirdBase Then
            UserRights.AllowEditBirdBaseOrte = HasAppRight("BirdBase")
        Else
            UserRights.AllowEditBirdBaseOrte = False
        End If

        ' Sets the access-token expiry to two minutes before now, in ticks, so the token counts as
        ' already expired when AuthServer_RefreshLogin runs next.
        AuthServer_AccessTokenExpires = DateAdd(DateInterval.Minute, -2, Now).Ticks
        AuthServer_RefreshLogin()
    End Sub

    ''' <summary>
    ''' The import lease is renewed only while the database has an open transaction; without one the
    ''' call does nothing.
    ''' </summary>
    Public Sub Import_Renew()
        If Version.AppType < 400 Then Exit Sub

        Select Case System.SessionMode
            Case clsApplication_System.eSessionMode.Account
                If Database.HasTransaction = True Then
                    License_Account.Import_Renew(System.OSUserName, Database.DataBaseNameWithInstance)
                End If

            Case Else
                If Database.HasTransaction = True Then
                    License_DataBase.Import_Renew(System.OSUserName, Database.DataBaseNameWithInstance)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Returns an empty string when no session exists. The DataBase license is queried with the
    ''' database name without the port, while the Account license uses the name with its instance.
    ''' </summary>
    Public Function Session_ExclusiveUserName() As String
        If Version.AppType < 400 Then Return ""
        If System.ID_Session = Nothing Then Return ""

        Select Case System.SessionMode
            Case clsApplication_System.eSessionMode.Account
                Return License_Account.ExclusiveUserName(Database.DataBaseNameWithInstance)
            Case Else
                Return License_DataBase.ExclusiveUserName(Database.DataBaseNameWithInstanceWithoutPort)
        End Select
    End Function

    ''' <summary>
    ''' Each guard returns a new empty dictionary rather than Nothing, so callers can loop over the
    ''' result without a null check.
    ''' </summary>
    Public Function Messages_Get(ByVal DataBaseName As String) As Dictionary(Of Integer, String)
        If Version.AppType < 400 Then Return New Dictionary(Of Integer, String)
        If System.ID_Session = Nothing Then Return New Dictionary(Of Integer, String)
        If DataBaseName.Trim = "" Then Return New Dictionary(Of Integer, String)

        Select Case System.SessionMode
            Case clsApplication_System.eSessionMode.Account
                Return License_Account.Messages_Get(DataBaseName)
            Case Else
                Return License_DataBase.Messages_Get(DataBaseName)
        End Select

    End Function

    ''' <summary>
    ''' Returning Nothing from an Integer function gives 0, so 0 is the result whenever a guard
    ''' fails.
    ''' </summary>
    Public Function Message_Add(ByVal DataBaseName As String, ByVal Message As String, ByVal ValidMinutes As Integer) As Integer
        If Version.AppType < 400 Then Return Nothing
        If System.ID_Session = Nothing Then Return Nothing
        If DataBaseName.Trim = "" Then Return Nothing

        Select Case System.SessionMode
            Case clsApplication_System.eSessionMode.Account
                Return License_Account.Message_Add(DataBaseName, Message, ValidMinutes)
            Case Else
                Return License_DataBase.Message_Add(DataBaseName, Message, ValidMinutes)
        End Select

    End Function

#Region "UserLoginLog"

    ''' <summary>
    ''' The Login and Logout checks run before the Server check: a repeated login for the same user
    ''' writes nothing, and so does a logout when no user is remembered. Only the Server app type
    ''' writes a row. Each row gets a new GUID, the current time, the Windows user name and the
    ''' machine name.
    ''' </summary>
    Public Sub AddUserLoginLog(ByVal GUID_User As String, ByVal ID_Action As eUserLoginAction)
        Dim SB As New StringBuilder
        Dim WindowsUserManagement As New clsWindowsUserManagement

        Select Case ID_Action
            Case eUserLoginAction.Login
                If clsGlobalFunctions.GUID_Equal(_LoginGUIDUser, GUID_User) = True Then Exit Sub
            Case eUserLoginAction.Logout
                If clsGlobalFunctions.GUID_Empty(_LoginGUIDUser) = True Then Exit Sub
        End Select

        If clsGlobalFunctions.GUID_Empty(GUID_User) = True Then Exit Sub
        If Version.AppType <> eAppType.Server Then Exit Sub

        SB.Append("INSERT INTO tblUserLogin (")
        SB.Append("GUID_UserLogin,GUID_User,ID_Action,Date_Action,DomainUser,MaschineName")
        SB.Append(") VALUES (")
        SB.Append(clsGlobalFunctions.FormatGUID(Guid.NewGuid.ToString, Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatGUID(GUID_User, Database.OLEDBConnection, ",", True) & ",")
        SB.Append(clsGlobalFunctions.FormatValue(CInt(ID_Action), False, True, "0") & "," & clsGlobalFunctions.FormatDate(Now, Database.OLEDBConnection, True) & ",")
        SB.Append(clsGlobalFunctions.FormatValue(WindowsUserManagement.GetCurrentUserName, True, True, "") & "," & clsGlobalFunctions.FormatValue(Environment.MachineName, True, True, ""))
        SB.Append(")")

        NetObjects.Query.InitQuery(SB.ToString)
        NetObjects.Query.ExecuteNonQuery()

        ' The user is remembered only after the insert has run, and forgotten after a logout.
        If ID_Action = eUserLoginAction.Logout Then
            _LoginGUIDUser = ""
        Else
            _LoginGUIDUser = GUID_User
        End If
    End Sub

    ''' <summary>
    ''' Every app type except Server answers False without asking a license.
    ''' </summary>
    Public Function HasAppRight(ByVal AppRight As String) As Boolean
        If Version.AppType <> eAppType.Server Then Return False

        Select Case System.SessionMode
            Case clsApplication_System.eSessionMode.Account
                Return License_Account.HasAppRight(AppRight)
            Case Else
                Return License_DataBase.HasAppRight(AppRight)
        End Select

    End Function

    ''' <summary>
    ''' Returning Nothing from an Integer function gives 0 for every app type except Server.
    ''' </summary>
    Public Function ID_Owner() As Integer
        If Version.AppType <> eAppType.Server Then Return Nothing

        Select Case System.SessionMode
            Case clsApplication_System.eSessionMode.Account
                Return License_Account.ID_Owner
            Case Else
                Return License_DataBase.ID_Owner()
        End Select
    End Function
#End Region

    ''' <summary>
    ''' The _SessionRenewInProgress flag stops nested renewals: a call made while one is running
    ''' returns True at once. If the first renewal fails, the code logs in again and retries once,
    ''' and every path clears the flag before it returns. Session_LogIn is called while the flag is
    ''' set, so its own Session_Renew call also returns True straight away.
    ''' </summary>
    Public Function Session_Renew(ByVal IsExclusive As Boolean) As Boolean
        If Version.AppType < 400 Then Return True
        If System.ID_Session = Nothing Then Return False
        If _SessionRenewInProgress = True Then Return True

        _SessionRenewInProgress = True
        _Application_Database_AddTraceLog("clsApplication", "Session_Renew", "ID_Session: " & System.ID_Session, "")

        Select Case System.SessionMode
            Case clsApplication_System.eSessionMode.Account
                If License_Account.Session_Renew(System.ID_Session, Database.DataBaseNameWithInstance, User.UserName, IsExclusive) = True Then
                    _SessionRenewInProgress = False
                    Return True
                End If

                If Session_LogIn(clsApplication_System.eSessionMode.Account) = False Then
                    _SessionRenewInProgress = False
                    Return False
                End If

                If License_Account.Session_Renew(System.ID_Session, Database.DataBaseNameWithInstance, User.UserName, IsExclusive) = True Then
                    _SessionRenewInProgress = False
                    Return True
                End If

            Case Else
                If License_DataBase.Session_Renew(System.ID_Session, System.OSUserName, Database.DataBaseNameWithInstance, User.UserName, IsExclusive) = True Then
                    _SessionRenewInProgress = False
                    Return True
                End If

                If Session_LogIn(clsApplication_System.eSessionMode.DataBase) = False Then
                    _SessionRenewInProgress = False
                    Return False
                End If

                If License_DataBase.Session_Renew(System.ID_Session, System.OSUserName, Database.DataBaseNameWithInstance, User.UserName, IsExclusive) = True Then
                    _SessionRenewInProgress = False
                    Return True
                End If

        End Select

        _SessionRenewInProgress = False
        Return False
    End Function

    ''' <summary>
    ''' An ID below 1 means there is no session to end, and this counts as a successful logoff.
    ''' </summary>
    Public Function Session_LogOff() As Boolean
        If Version.AppType < 400 Then Return True
        If System.ID_Session < 1 Then Return True

        Select Case System.SessionMode
            Case clsApplication_System.eSessionMode.Account
                Return License_Account.Session_LogOff(System.ID_Session)
            Case Else
                Return License_DataBase.Session_LogOff(System.ID_Session)
        End Select
    End Function

    ''' <summary>
    ''' Collects version, database, system, user and machine details into the error-mail form, then
    ''' shows it modally and disposes it once it closes. frm refers to the same object as NewForm.
    ''' </summary>
    Public Sub SendErrorMail()
        Dim NewForm As New Forms.frmSendErrorMail
        Dim frm As Forms.frmSendErrorMail

        With NewForm
            frm = CType(NewForm, Forms.frmSendErrorMail)
            frm.AppTitle = Version.AppTitle

            Select Case Version.AppType
                Case eAppType.Home
                    frm.AddAppInfo("Version: Edition", "Home")
                    frm.AddAppInfo("Version: Version", Version.Version)
                Case eAppType.Professional
                    frm.AddAppInfo("Version: Edition", "Professional")
                    frm.AddAppInfo("Version: Version", Version.Version)
                Case eAppType.Server
                    frm.AddAppInfo("Version: Edition", "Server")
                    frm.AddAppInfo("Version: Version", Version.Version)
            End Select

            frm.AddAppInfo("Database: ApplicationTableVersion", Database.ApplicationTableVersion)
            frm.AddAppInfo("Database: DataBaseTableVersion", Database.DataBaseTableVersion)
            frm.AddAppInfo("Database: DBMS", Database.DBMSText)
            frm.AddAppInfo("Database: DBVersion", Database.DBVersion)

            frm.AddAppInfo("System: ComputerName", System.ComputerName)
            frm.AddAppInfo("System: DisplayEPSG", Optionen.ViewSettings.EPSG)
            frm.AddAppInfo("System: OSUserName", System.OSUserName)
            frm.AddAppInfo("System: PicturePath", Parameter.PicturePath.Value)
            frm.AddAppInfo("System: UserName", System.UserName)
            frm.AddAppInfo("System: UseTimer", System.UseTimer)

            frm.AddAppInfo("User: Login", User.Login)
            frm.AddAppInfo("User: UserGroup", GetEnumDescription(User.UserGroup))

            ' Machine details are optional: if reading them throws, those entries are skipped
            ' silently and the form still opens.
            Try
                Dim myComputerInfo As New Devices.ComputerInfo

                frm.AddAppInfo("Maschine: Arbeitsspeicher (total)", NORNERIO.Standard.BaseClasses.clsFileFunctions.GetFileSize(myComputerInfo.TotalPhysicalMemory))
                frm.AddAppInfo("Maschine: Arbeitsspeicher (verfügbar)", NORNERIO.Standard.BaseClasses.clsFileFunctions.GetFileSize(myComputerInfo.AvailablePhysicalMemory))
                frm.AddAppInfo("Maschine: Betriebssystem", myComputerInfo.OSFullName)
                frm.AddAppInfo("Maschine: Culture", myComputerInfo.InstalledUICulture.DisplayName)
            Catch ex As Exception
            End Try

            Dim Counter As Int32 = 0

            Try
                Dim Processor
                Dim Prozessoren

                ' The processors are read through WMI with late binding. The first one is labelled
                ' "Maschine: Prozessor" and later ones get their number added, for example
                ' "Maschine: Prozessor 2". A failure here drops the processor entries and nothing
                ' else.
                Prozessoren = (GetObject("winmgmts:").InstancesOf("Win32_Processor"))

                For Each Processor In Prozessoren
                    Counter = Counter + 1

                    If Counter = 1 Then
                        frm.AddAppInfo("Maschine: Prozessor", Processor.Name & "; " & Processor.DeviceID & "; " & Processor.MaxClockSpeed & "; " & Processor.ProcessorId)
                    Else
                        frm.AddAppInfo("Maschine: Prozessor " & Counter, Processor.Name & "; " & Processor.DeviceID & "; " & Processor.MaxClockSpeed & "; " & Processor.ProcessorId)
                    End If
                Next

                Processor = Nothing
                Prozessoren = Nothing
            Catch ex As Exception
            End Try

            .ShowDialog()
            .Dispose()

        End With
    End Sub

#Region "System_AddLog"
    ''' <summary>
    ''' Writes only when trace logging is enabled. The source is built from both trimmed names, for
    ''' example "clsApplication.Session_Renew".
    ''' </summary>
    Public Sub AddApplicationLog(ByVal Source As String, ByVal ProzedurName As String, ByVal ApplicationLog As String, Optional ByVal Description As String = "")
        If System.IsEnableTraceLog = False Then Exit Sub

        clsGlobalFunctions.AddApplicationLog(Version.AppTitle, Source.Trim & "." & ProzedurName.Trim, ApplicationLog, Description)
    End Sub

    ''' <summary>
    ''' Unlike AddApplicationLog, this writes whether or not trace logging is enabled.
    ''' </summary>
    Public Sub AddTextLog(ByVal LogFileTitle As String, ByVal LogText As String, Optional ByVal Description As String = "")
        clsGlobalFunctions.AddLog(Version.AppTitle, LogFileTitle.Trim, LogText.Trim, Description)
    End Sub

    ''' <summary>
    ''' Returns False when there is no connection or when ID_Action is 0. The new ID is one more
    ''' than the current maximum ID_Log. Counts left at -1 are written as -1.
    ''' </summary>
    Public Function AddLog(ByVal ID_Action As clsEnums.eAction, ByVal Aktion As String, ByVal Beschreibung As String, Optional ByVal CountNewRS As Integer = -1, Optional ByVal CountChangedRS As Integer = -1) As Boolean
        Dim SQL As New StringBuilder
        Dim ID_Log As Integer

        If Database.OLEDBConnection Is Nothing Then Return False
        If ID_Action = Nothing Then Return False

        ID_Log = NetObjects.Access.DMax(Database.OLEDBConnection, "ID_Log", "tblLog", "", 0, Database.OLEDBTransaction, True) + 1

        Dim DBUser As String

        ' With no user name, only the user group's description is stored; otherwise the stored
        ' value is "name / group", with quotes in the name doubled for the SQL literal.
        If User.UserName.Trim = "" Then
            DBUser = GetEnumDescription(User.UserGroup)
        Else
            DBUser = User.UserName.Replace("'", "''") & " / " & GetEnumDescription(User.UserGroup)
        End If

        Aktion = clsGlobalFunctions.Substring(Aktion.Trim.Replace("'", "''"), 255)
        Beschreibung = clsGlobalFunctions.Substring(Beschreibung.Trim.Replace("'", "''"), 255)

        ' Doubling quotes and then cutting at 255 can split a doubled pair and leave one lone
        ' quote at the end, which would close the SQL literal early. A trailing pair is removed
        ' first, then a single quote when the trailing run of quotes is odd. This also drops a
        ' real trailing apostrophe.
        If Beschreibung.EndsWith("''") Then Beschreibung = Beschreibung.Substring(0, Beschreibung.Length - 2)
        If (Beschreibung.Length - Beschreibung.TrimEnd("'"c).Length) Mod 2 = 1 Then Beschreibung = Beschreibung.Substring(0, Beschreibung.Length - 1)
        If Aktion.EndsWith("''") Then Aktion = Aktion.Substring(0, Aktion.Length - 2)
        If (Aktion.Length - Aktion.TrimEnd("'"c).Length) Mod 2 = 1 Then Aktion = Aktion.Substring(0, Aktion.Length - 1)

        SQL.Append("INSERT INTO tblLog (ID_Log, ID_Action, Datum, DBUser, Aktion, Description, CountNewRS, CountChangedRS) VALUES (")
        SQL.Append(ID_Log & "," & ID_Action & "," & clsGlobalFunctions.FormatDate(Now, Database.OLEDBConnection, False) & ",")
        SQL.Append("'" & DBUser & "','" & Aktion & "',")
        SQL.Append("'" & Beschreibung & "'," & clsGlobalFunctions.FormatValue(CountNewRS, False, True, "-1") & ",")
        SQL.Append(clsGlobalFunctions.FormatValue(CountChangedRS, False, True, "-1") & ")")

        ' Any exception from the insert is swallowed. The result is True only when at least one
        ' row is affected, so a failed write shows up only as False.
        Try
            If NetObjects.Access.Execute(Database.OLEDBConnection, SQL.ToString, 0, Database.OLEDBTransaction, True) > 0 Then
                Return True
            End If
        Catch ex As Exception
        End Try

        Return False
    End Function
#End Region

End Class
