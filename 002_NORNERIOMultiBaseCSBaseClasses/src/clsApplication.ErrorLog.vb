' Runs a periodic timer that refreshes the auth-server login, renews the session and imports and
' shows new database messages, and also provides file dialogs, check-box message boxes, per-user
' filter tables and a background start log. Error logging has two steps. AddErrorLog either writes
' a record at once through AddErrorLogInt or queues it in _ErrorLogs while there is no connection
' or a transaction is open. SendErrorLogs later reads the newest 100 rows of tblErrorLog, sends
' them, deletes the sent IDs and truncates the table once more than 500 rows remain.
' AuthServer_RefreshLogin shares the token fields and the _AuthServer_Refreshing and
' _AuthServer_CancelRefresh flags with the timer.
Imports System.ComponentModel
Imports System.Net
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports Microsoft.Samples

Partial Public Class clsApplication


#Region "Timer"


    ''' <summary>
    ''' Any interval below 60000 ms is raised to one minute after its first tick, so a short start
    ''' interval gives one early tick (e.g. 5000 ms fires once after 5 s, then every 60 s);
    ''' intervals of a minute or more are left unchanged.
    ''' </summary>
    Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
        If _Timer.Interval < 60000 Then
            _Timer.Stop()
            _Timer.Interval = 60000
            _Timer.Start()
        End If

        ' The login refresh runs before the DisableTimer check, so tokens keep being refreshed
        ' even while the rest of the tick is switched off.
        AuthServer_RefreshLogin()

        If DisableTimer Then Exit Sub

        ' The user names are compared after trimming and upper-casing, so " Meier" and "MEIER"
        ' count as the same exclusive session owner; the result decides the flag passed to
        ' Session_Renew and is kept in _SessionValid.
        If Session_ExclusiveUserName.Trim.ToUpper = User.CurrentUserName.Trim.ToUpper Then
            _SessionValid = Session_Renew(True)
        Else
            _SessionValid = Session_Renew(False)
        End If

        ' Import renewal and message display run only when the timer is not disabled, and in this
        ' order on every tick.
        Import_Renew()
        Show_Messages()
    End Sub

    ''' <summary>
    ''' Joins every message whose integer key is not yet in Messages_HasShown, with a blank line
    ''' between them, and shows them in one task dialog. With {1:"A", 2:"B"} and key 1 already
    ''' shown, only "B" is displayed and key 2 is recorded, so each message appears at most once
    ''' while the set keeps its entries.
    ''' </summary>
    Private Sub Show_Messages()
        'Nachrichten einlesen und zur Liste hinzufügen
        Dim Messages As Dictionary(Of Integer, String)
        Dim Text As New StringBuilder

        Messages = Messages_Get(Database.DataBaseNameWithInstance)
        ' This count check expects Messages_Get to return a dictionary, not Nothing.
        If Messages.Count = 0 Then Exit Sub

        For Each Item As KeyValuePair(Of Integer, String) In Messages
            If Messages_HasShown.Contains(Item.Key) Then Continue For
            If Text.Length > 0 Then Text.Append(vbNewLine & vbNewLine)
            Text.Append(Item.Value)
            ' A key is marked as shown as soon as its text is collected, before the dialog opens.
            Messages_HasShown.Add(Item.Key)
        Next

        ' The dialog opens only when at least one message was new, so a tick with only known
        ' messages stays silent.
        If Text.Length > 0 Then
            ShowTaskDialog(Me.System.MainWindow, Version.AppTitle, "Es sind neue Benachrichtigungen vorhanden", TaskDialogIcon.Warning, Text.ToString, TaskDialogCommonButtons.Ok, "", 250, "", TaskDialogIcon.Information)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Counts the rows of tblDaten on the calling thread before the worker starts, so the
    ''' background code only reads the stored number. A failed count is ignored and leaves zero, and
    ''' with no connection the count stays zero.
    ''' </summary>
    Public Sub AddStartLogWeb()
        _BackWorker_AnzahlDaten = 0
        If Database.OLEDBConnection Is Nothing = False Then
            Try
                _BackWorker_AnzahlDaten = NetObjects.Access.DCount(Database.OLEDBConnection, "*", "tblDaten", "", 10, Database.OLEDBTransaction, False)
            Catch ex As Exception
            End Try
        End If

        ' A new worker is created on each call; assigning it to the WithEvents field hooks the
        ' DoWork handler below before RunWorkerAsync starts it.
        _BackWorker_StartLog = New BackgroundWorker
        _BackWorker_StartLog.RunWorkerAsync()
    End Sub

    Private Sub _BackWorker_StartLog_DoWork(sender As Object, e As DoWorkEventArgs) Handles _BackWorker_StartLog.DoWork
        ' Nothing is logged unless the internet state is exactly Connected.
        If IsConnectedToInternet <> clsEnums.eInternetConnectState.Connected Then Return
        ' The app type text is sent with its "MultiBaseCS:" prefix removed and trimmed, together
        ' with the row count taken before the worker started.
        clsLog.LogStart(Version.AppTitle, Version.Version, Version.AppTypeText.Replace("MultiBaseCS:", "").Trim, True, Version.LicenseInfo, 0, _BackWorker_AnzahlDaten, "", clsGlobalFunctions.GetBundeslandName(Me.System.Bundesland), 0, Proxy.Proxy)
    End Sub

#Region "Auth Server Login Refresh"
    ''' <summary>
    ''' Returns False only when no user name is set or the refresh and any login attempt fail. It
    ''' returns True without contacting the server when no expiry is stored, the token is still
    ''' valid, refreshing was cancelled, no refresh token exists or a refresh is already running.
    ''' </summary>
    Public Function AuthServer_RefreshLogin() As Boolean
        Dim Auth As clsAuthService.udtAuthData
        Dim frmLogin As frmLogin
        Dim Result As Boolean = False


        If AuthServer_UserName.Trim = "" Then Return False
        If AuthServer_AccessTokenExpires = 0 Then Return True
        ' The expiry is compared with Now.Ticks, so AuthServer_AccessTokenExpires is held in
        ' ticks.
        If AuthServer_AccessTokenExpires > Now.Ticks Then Return True
        If _AuthServer_CancelRefresh Then Return True
        If AuthServer_RefreshToken.Trim = "" Then Return True
        ' This guard blocks re-entry, e.g. a timer tick that fires while the modal login form
        ' below is pumping messages.
        If _AuthServer_Refreshing Then Return True

        _AuthServer_Refreshing = True
        Auth = AuthService.RefreshLogin(AuthServer_RefreshToken)
        If Auth.StatusCode = 200 Then
            AuthServer_RefreshToken = Auth.RefreshToken
            AuthServer_AccessToken = Auth.AccessToken
            ' 900000000 ticks are 90 seconds, so the stored expiry lies 90 seconds before the
            ' server's value and the refresh starts before the token actually runs out.
            AuthServer_AccessTokenExpires = Auth.AccessTokenExpires - 900000000
            Result = True
        Else
            ' When the refresh fails, the login form is shown again and again until a login
            ' succeeds or the user cancels; each failed attempt shows a warning, with the server's
            ' error text when one is given.
            If _AuthServer_CancelRefresh = False Then
                frmLogin = New frmLogin
                frmLogin.Kennwort = ""
                Do
                    frmLogin.Username = AuthServer_UserName
                    If frmLogin.ShowDialog(Me.System.MainWindow) = DialogResult.OK Then
                        AuthServer_UserName = frmLogin.Username

                        Auth = AuthService.Login(AuthServer_UserName, frmLogin.Kennwort)
                        If Auth.StatusCode = 200 Then
                            AuthServer_RefreshToken = Auth.RefreshToken
                            AuthServer_AccessToken = Auth.AccessToken
                            AuthServer_AccessTokenExpires = Auth.AccessTokenExpires - 900000000
                            Result = True
                            Exit Do
                        Else
                            If Auth.ErrorMsg.Trim = "" Then
                                MessageBox.Show("Die eingegebenen Zugangsdaten sind nicht gültig.", Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Else
                                MessageBox.Show("Die Prüfung der Zugangsdaten war nicht erfolgreich." & vbNewLine & vbNewLine & Auth.ErrorMsg, Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                    Else
                        ' Cancelling sets _AuthServer_CancelRefresh, which makes every later call
                        ' return True early, so the user is not asked again.
                        _AuthServer_CancelRefresh = True
                        Exit Do
                    End If
                Loop
                frmLogin.Dispose()
            End If
        End If

        ' After a successful refresh or login, only Home and Professional app types pass the new
        ' tokens to License_Account and re-run its license check; the check's result is not used
        ' here.
        If Result Then
            Select Case Version.AppType
                Case clsEnums.eAppType.Home, clsEnums.eAppType.Professional
                    License_Account.Username = AuthServer_UserName
                    License_Account.RefreshToken = AuthServer_RefreshToken
                    License_Account.AccessToken = AuthServer_AccessToken
                    License_Account.HasLicense("", "")
            End Select

            ' The re-entry flag is cleared on both the success and the failure path, so a failed
            ' attempt does not block later refreshes.
            _AuthServer_Refreshing = False
            Return True
        Else
            _AuthServer_Refreshing = False
            Return False
        End If
    End Function
#End Region

    ''' <summary>
    ''' Maps each known eMsgBoxCheckBox value to a key string, default result, text and style, then
    ''' hands them to clsGlobalFunctions.MsgBoxCheckBox. Only MissingSystemComponents uses the
    ''' MsgBoxText argument. Any other value returns Cancel without showing anything.
    ''' </summary>
    Public Function MsgBoxCheckBox(ByVal nMsgBoxCheckBox As eMsgBoxCheckBox, Optional ByVal MsgBoxText As String = "") As DialogResult
        Dim _Msg As String, _MsgBoxText As String
        Dim _MsgBoxResult As MsgBoxResult, _Result As MsgBoxResult
        Dim _MsgBoxStyle As MsgBoxStyle

        Select Case nMsgBoxCheckBox
            Case eMsgBoxCheckBox.InfoBundesland
                _Msg = "MultiBaseCS_InfoBundesland"
                _MsgBoxResult = MsgBoxResult.Ok
                _MsgBoxText = "Das Bundesland können Sie in den Optionen (Menü [Extras]) dauerhaft als Standard für diese Datenbank einstellen."
                _MsgBoxStyle = MsgBoxStyle.Information
            Case eMsgBoxCheckBox.KeinePunkteInDerKarte
                _Msg = "MultiBaseCS_KeinePunkteInDerKarte"
                _MsgBoxResult = MsgBoxResult.Ok
                _MsgBoxText = "In der aktuellen MultiBaseCS-Version können Sie mehrere Layer in der Karte zeichnen. Daher werden die Fundpunkte nicht mehr automatisch auf die Karte gezeichnet." & vbNewLine & vbNewLine & "Nutzen Sie zum Zeichnen der Fundpunkte das Werkzeug »Beobachtungen anzeigen« im Aktionsbereich der Modulauswahl im Modul Liste."
                _MsgBoxStyle = MsgBoxStyle.Information
            Case eMsgBoxCheckBox.Beenden
                _Msg = "MultiBaseCS_Exit"
                _MsgBoxResult = MsgBoxResult.Ok
                _MsgBoxText = "Möchten Sie MultiBaseCS wirklich beenden?"
                ' Beenden is the only case that combines Question with OkCancel, so it is the only
                ' one whose result can be Cancel when shown.
                _MsgBoxStyle = MsgBoxStyle.Question Or MsgBoxStyle.OkCancel
            Case eMsgBoxCheckBox.DisableLiveProjection
                _Msg = "MultiBaseCS_DisableLiveProjection"
                _MsgBoxResult = MsgBoxResult.Ok
                _MsgBoxText = "Bei der Anzeige von Fundpunkten auf WebTileKarten kann es zu Lageverschiebungen bei der Live-Projektion kommen." & vbNewLine & vbNewLine & "Die Live-Projektion wird daher deaktiviert."
                _MsgBoxStyle = MsgBoxStyle.Information
            Case eMsgBoxCheckBox.MissingSystemComponents
                _Msg = "MultiBaseCS_MissingSystemComponents"
                _MsgBoxResult = MsgBoxResult.Ok
                _MsgBoxText = MsgBoxText
                _MsgBoxStyle = MsgBoxStyle.Information
            Case Else
                Return DialogResult.Cancel
        End Select

        _Result = clsGlobalFunctions.MsgBoxCheckBox(_MsgBoxText, _MsgBoxStyle, "MultiBaseCS", Me.System.MainWindow.Handle, _MsgBoxResult, _Msg)

        ' The MsgBoxResult is returned through the DialogResult return type by conversion of the
        ' enum value.
        Return _Result
    End Function

    ''' <summary>
    ''' Drops and recreates the current user's data and location filter tables. A blank table name
    ''' skips that table, and an existing table is deleted before Database.CheckTempTable is called
    ''' for the matching type. Returns False only when there is no connection; otherwise it returns
    ''' True.
    ''' </summary>
    Public Function CreateFilterTables() As Boolean
        Dim TableName As String

        If Database.OLEDBConnection Is Nothing Then Return False
        TableName = User.FilterTableName

        If TableName.Trim <> "" Then
            If NetObjects.Access.ExistTable(Database.OLEDBConnection, TableName, Database.OLEDBTransaction, True) = True Then
                NetObjects.Access.DeleteTable(Database.OLEDBConnection, TableName, Database.CommandTimeOut, Database.OLEDBTransaction)
            End If
            Database.CheckTempTable(clsEnums.eTempTableType.FilterDaten)
        End If

        TableName = User.FilterTableName_Orte

        If TableName.Trim <> "" Then
            If NetObjects.Access.ExistTable(Database.OLEDBConnection, TableName, Database.OLEDBTransaction, True) = True Then
                NetObjects.Access.DeleteTable(Database.OLEDBConnection, TableName, Database.CommandTimeOut, Database.OLEDBTransaction)
            End If
            Database.CheckTempTable(clsEnums.eTempTableType.FilterOrte)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Opens in the folder of the last path stored under RegistryName/RegistryKey and stores the
    ''' newly chosen full path there. Returns an empty string when the dialog is cancelled or the
    ''' file name is blank.
    ''' </summary>
    Public Function ShowSaveFileDialog(ByVal Title As String, ByVal RegistryName As String, ByVal RegistryKey As String, Optional ByVal Filter As String = "Alle Dateien (*.*)|*.*", Optional ByVal FilterIndex As Integer = 1, Optional ByVal DefaultExtension As String = "", Optional ByVal DefaultFileName As String = "") As String
        Dim SaveFile As New SaveFileDialog
        Dim Registry As String

        With SaveFile
            .Filter = Filter
            .FilterIndex = FilterIndex

            Registry = NetObjects.Registry.Get34uFormSetting(Version.AppTitle, RegistryName, RegistryKey, "")
            ' The registry holds a full file path, so only its directory part becomes the start
            ' folder.
            If Registry <> "" Then .InitialDirectory = IO.Path.GetDirectoryName(Registry)

            .Title = Title
            .CheckPathExists = True
            ' RestoreDirectory resets the process's current directory after the dialog closes, so
            ' browsing does not change relative paths elsewhere.
            .RestoreDirectory = True
            .DefaultExt = DefaultExtension
            .FileName = DefaultFileName

            If .ShowDialog(Me.System.MainWindow) <> DialogResult.OK Then Return ""
            If .FileName.Trim = "" Then Return ""

            Registry = .FileName

            NetObjects.Registry.Save34uFormSetting(Version.AppTitle, RegistryName, RegistryKey, Registry)
            Return Registry
        End With
    End Function

    ''' <summary>
    ''' Returns the chosen paths as a list, which is empty on cancel, and stores each one under
    ''' RegistryName/RegistryKey.
    ''' </summary>
    Public Function ShowOpenFileDialog(ByVal Title As String, ByVal RegistryName As String, ByVal RegistryKey As String, Optional ByVal Filter As String = "Alle Dateien (*.*)|*.*", Optional ByVal FilterIndex As Integer = 1, Optional ByVal MultiSelect As Boolean = False) As Generic.List(Of String)
        Dim Result As New Generic.List(Of String)
        Dim OpenFile As New OpenFileDialog
        Dim Registry As String

        With OpenFile
            .Filter = Filter
            .FilterIndex = FilterIndex

            Registry = NetObjects.Registry.Get34uFormSetting(Version.AppTitle, RegistryName, RegistryKey, "")
            If Registry <> "" Then .InitialDirectory = IO.Path.GetDirectoryName(Registry)

            .Title = Title
            .CheckPathExists = True
            .RestoreDirectory = True
            .Multiselect = MultiSelect

            If .ShowDialog(Me.System.MainWindow) <> DialogResult.OK Then Return Result

            If MultiSelect = False Then
                Registry = .FileName

                If Registry.Trim = "" Then Return Result

                Result.Add(Registry)

                NetObjects.Registry.Save34uFormSetting(Version.AppTitle, RegistryName, RegistryKey, Registry)
                Return Result
            Else
                ' The Registry variable doubles as the loop variable. Every non-blank file is
                ' saved in turn, so after a multi-selection the last file in FileNames stays
                ' stored as the start path.
                For Each Registry In .FileNames
                    If Registry.Trim = "" Then Continue For
                    Result.Add(Registry)
                    NetObjects.Registry.Save34uFormSetting(Version.AppTitle, RegistryName, RegistryKey, Registry)
                Next
                Return Result
            End If
        End With
    End Function

    ''' <summary>
    ''' Forwards the database object's HideSplash event as this class's own HideSplash event.
    ''' </summary>
    Private Sub _Application_Database_HideSplash() Handles _Application_Database.HideSplash
        RaiseEvent HideSplash()
    End Sub

    ''' <summary>
    ''' Trace messages from the database object go into the application log unchanged.
    ''' </summary>
    Private Sub _Application_Database_AddTraceLog(ByVal Source As String, ByVal ProzedurName As String, ByVal TraceLog As String, ByVal Description As String) Handles _Application_Database.AddTraceLog
        AddApplicationLog(Source, ProzedurName, TraceLog, Description)
    End Sub

    ''' <summary>
    ''' License database errors use the module overload of AddErrorLog and are never written to the
    ''' Windows event log.
    ''' </summary>
    Private Sub _License_AddErrorLog(ByVal ErrMessage As String, ByVal ErrSource As String, ByVal ErrModul As String, ByVal ErrProcedur As String, ByVal ErrNumber As Integer, ByVal ErrLine As Integer, ByVal DebugInfo As String) Handles _LicenseDataBase.AddErrorLog
        AddErrorLog(ErrMessage, ErrSource, ErrModul, ErrProcedur, ErrNumber, ErrLine, DebugInfo, False)
    End Sub

    Private Sub _License_AddTraceLog(ByVal Source As String, ByVal ProzedurName As String, ByVal TraceLog As String, ByVal Description As String) Handles _LicenseDataBase.AddTraceLog
        AddApplicationLog(Source, ProzedurName, TraceLog, Description)
    End Sub

#Region "Fehlerprotokollierung"

    ''' <summary>
    ''' Returns False when offline, busy (checked only if IgnoreIsBusy is False), when no dataset or
    ''' table comes back, or when sending fails. It returns True when the read throws, when the
    ''' table is empty or after a successful send. Each DBMS branch selects at most 100 rows ordered
    ''' by ID_Err descending.
    ''' </summary>
    Public Function SendErrorLogs(Optional ByVal ClearTableOnSuccess As Boolean = True, Optional ByVal IgnoreIsBusy As Boolean = True) As Boolean
        Dim ds As DataSet = Nothing
        Dim ErrorLogIDs As New StringBuilder

        If IsConnectedToInternet <> clsEnums.eInternetConnectState.Connected Then Return False

        If IgnoreIsBusy = False Then
            If IsBusy = True Then
                Return False
            End If
        End If

        Try
            ' A DBMS other than these three leaves ds as Nothing, which leads to the False result
            ' below.
            Select Case Database.DBMS
                Case eDBMS.eMySQL
                    ds = Database.GetDataset("SELECT ID_Err AS ID_Err, Application AS Application, DBMS AS DBMS, AppVersion AS AppVersion, ErrNumber AS ErrNumber, ErrDescription AS ErrDescription, ErrSource AS ErrSource, DBUser AS DBUser, OSUser AS OSUser, Computername AS Computername, IPAdress AS IPAdress, Procedur AS Procedur, DebugInfo AS DebugInfo, DateError AS DateError, CauseList AS CauseList, StackList AS StackList FROM tblErrorLog ORDER BY ID_Err DESC LIMIT 100")
                Case eDBMS.eOracle
                    ds = Database.GetDataset("SELECT ID_Err AS ID_Err, Application AS Application, DBMS AS DBMS, AppVersion AS AppVersion, ErrNumber AS ErrNumber, ErrDescription AS ErrDescription, ErrSource AS ErrSource, DBUser AS DBUser, OSUser AS OSUser, Computername AS Computername, IPAdress AS IPAdress, Procedur AS Procedur, DebugInfo AS DebugInfo, DateError AS DateError, CauseList AS CauseList, StackList AS StackList FROM tblErrorLog WHERE ROWNUM < 101 ORDER BY ID_Err DESC")
                Case eDBMS.eSQLServer
                    ds = Database.GetDataset("SELECT TOP 100 ID_Err AS ID_Err, Application AS Application, DBMS AS DBMS, AppVersion AS AppVersion, ErrNumber AS ErrNumber, ErrDescription AS ErrDescription, ErrSource AS ErrSource, DBUser AS DBUser, OSUser AS OSUser, Computername AS Computername, IPAdress AS IPAdress, Procedur AS Procedur, DebugInfo AS DebugInfo, DateError AS DateError, CauseList AS CauseList, StackList AS StackList FROM tblErrorLog ORDER BY ID_Err DESC")
            End Select
        Catch ex As Exception
            ' A failing read reports True.
            Return True
        End Try

        If ds Is Nothing Then
            Return False
        ElseIf ds.Tables.Count = 0 Then
            ds.Dispose()
            Return False
        ElseIf ds.Tables(0).Rows.Count = 0 Then
            ds.Dispose()
            Return True
        Else
            If clsGlobalFunctions.SendErrorLogs(ds.Tables(0), Proxy.Proxy) = False Then
                ds.Dispose()
                Return False
            Else
                ' Collects the sent IDs as a comma list, e.g. rows 7, 5 and 3 give "7,5,3"; a null
                ' ID becomes 0 through NZ.
                For Each Row As DataRow In ds.Tables(0).Rows
                    If ErrorLogIDs.Length > 0 Then ErrorLogIDs.Append(",")
                    ErrorLogIDs.Append(clsGlobalFunctions.NZ(Row("ID_Err"), 0))
                Next

                ds.Dispose()

                ' Deleting by the collected IDs removes only the rows that were sent, so entries
                ' written in the meantime stay for the next run.
                If ClearTableOnSuccess = True Then
                    Select Case Database.DBMS
                        Case eDBMS.eSQLServer, eDBMS.eOracle, eDBMS.eMySQL
                            'Nach dem Senden die Fehlerprotokolle löschen
                            Database.Execute("DELETE FROM tblErrorLog WHERE ID_Err IN (" & ErrorLogIDs.ToString & ")")
                    End Select
                End If

                'Tabelle leeren, wenn sie mehr als 500 Einträge enthält
                If NetObjects.Access.DCount(Database.OLEDBConnection, "*", "tblErrorLog", "", Database.CommandTimeOut, Database.OLEDBTransaction, True) > 500 Then
                    ' After the delete, if more than 500 rows are still left, the whole table is
                    ' emptied.
                    Database.Execute("TRUNCATE TABLE tblErrorLog")
                End If

                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Writes the record at once through the caller's connection and transaction, bypassing the
    ''' _ErrorLogs queue and the open-transaction check. With InsertToEventLog, the event log text
    ''' reads "Source: Procedure: Message: ", where a blank source or procedure is left out. Any
    ''' exception returns False.
    ''' </summary>
    Public Function AddErrorLogWithConnection(ByVal oCnn As Object, ByVal oTrans As Object, ByVal ErrMessage As String, ByVal ErrSource As String, ByVal ErrProcedur As String, ByVal CauseList As String, ByVal StackList As String, Optional ByVal DebugInfo As String = "", Optional ByVal ErrNumber As Integer = 0, Optional ByVal InsertToEventLog As Boolean = False) As Boolean
        Dim Err As New udtErrorLog
        Dim Text As New StringBuilder

        Try
            With Err
                .ErrMessage = ErrMessage
                .ErrSource = ErrSource
                .ErrProcedur = ErrProcedur
                .ErrNumber = ErrNumber
                .DebugInfo = DebugInfo
                .CauseList = CauseList
                .StackList = StackList
            End With

            ' Passing an external connection makes AddErrorLogInt use it instead of Database's
            ' connection.
            AddErrorLogInt(Err, oCnn, oTrans)

            If InsertToEventLog Then
                Text.Clear()
                If ErrSource.Trim <> "" Then
                    Text.Append(ErrSource & ": ")
                End If
                If ErrProcedur.Trim <> "" Then
                    Text.Append(ErrProcedur & ": ")
                End If
                Text.Append(ErrMessage & ": ")

                clsGlobalFunctions.WriteToEventLog(Version.AppTitle, Text.ToString, Version.Version, EventLogEntryType.Error, "Application")
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Queues the record in _ErrorLogs while there is no connection or Database has an open
    ''' transaction; otherwise it writes at once through AddErrorLogInt. The event log text is built
    ''' as in AddErrorLogWithConnection, and any exception returns False.
    ''' </summary>
    Public Function AddErrorLog(ByVal ErrMessage As String, ByVal ErrSource As String, ByVal ErrProcedur As String, ByVal CauseList As String, ByVal StackList As String, Optional ByVal DebugInfo As String = "", Optional ByVal ErrNumber As Integer = 0, Optional ByVal InsertToEventLog As Boolean = False) As Boolean
        Dim Err As New udtErrorLog
        Dim Text As New StringBuilder

        Try
            With Err
                .ErrMessage = ErrMessage
                .ErrSource = ErrSource
                .ErrProcedur = ErrProcedur
                .ErrNumber = ErrNumber
                .DebugInfo = DebugInfo
                .CauseList = CauseList
                .StackList = StackList
            End With

            If Database.OLEDBConnection Is Nothing Then
                _ErrorLogs.Add(Err)
            Else
                ' AddErrorLogInt refuses to write while a transaction is open, so the record is
                ' queued here instead of being lost.
                If Database.HasTransaction = True Then
                    _ErrorLogs.Add(Err)
                Else
                    AddErrorLogInt(Err)
                End If
            End If
            If InsertToEventLog Then
                Text.Clear()
                If ErrSource.Trim <> "" Then
                    Text.Append(ErrSource & ": ")
                End If
                If ErrProcedur.Trim <> "" Then
                    Text.Append(ErrProcedur & ": ")
                End If
                Text.Append(ErrMessage & ": ")

                clsGlobalFunctions.WriteToEventLog(Version.AppTitle, Text.ToString, Version.Version, EventLogEntryType.Error, "Application")
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function AddErrorLog(ByVal ErrMessage As String, ByVal ErrSource As String, ByVal ErrModul As String, ByVal ErrProcedur As String, Optional ByVal ErrNumber As Integer = 0, Optional ByVal ErrLine As Integer = 0, Optional ByVal DebugInfo As String = "", Optional ByVal InsertToEventLog As Boolean = False) As Boolean
        ' The module name is appended to the source and the result trimmed, e.g. "App" and "Mod"
        ' give "AppMod"; the cause and stack lists are passed as empty strings.
        Return AddErrorLog(ErrMessage, (ErrSource & ErrModul).Trim, ErrProcedur, "", "", DebugInfo, ErrNumber, InsertToEventLog)
    End Function

    ''' <summary>
    ''' Writes one record to tblErrorLog unless an identical one exists. It returns False only when
    ''' it would use Database's own connection while a transaction is open. Without any connection
    ''' the text goes to the Windows event log instead, and insert failures are ignored while True
    ''' is still returned.
    ''' </summary>
    Private Function AddErrorLogInt(ByVal oErrorLog As udtErrorLog, Optional ByVal oCnnExt As Object = Nothing, Optional ByVal oTransExt As Object = Nothing) As Boolean
        Dim cnns As Object
        Dim trans As Object
        Dim CheckString As StringBuilder
        Dim ID_Err As Integer
        Dim DBName As String = Version.AppTypeText
        Dim DBMSName As String

        If oCnnExt Is Nothing Then
            If Database.HasTransaction = True Then Return False
            cnns = Database.OLEDBConnection
            trans = Database.OLEDBTransaction
        Else
            cnns = oCnnExt
            trans = oTransExt
        End If

        If cnns Is Nothing Then
            CheckString = New StringBuilder
            CheckString.Clear()
            If oErrorLog.ErrSource.Trim <> "" Then CheckString.Append(oErrorLog.ErrSource & ": ")
            If oErrorLog.ErrProcedur.Trim <> "" Then CheckString.Append(oErrorLog.ErrProcedur & ": ")
            CheckString.Append(oErrorLog.ErrMessage & ": ")

            clsGlobalFunctions.WriteToEventLog(Version.AppTitle, CheckString.ToString, Version.Version, EventLogEntryType.Error, "Application")
            Return True
        End If

        Select Case NetObjects.Access.DBMS(cnns)
            Case eDBMS.eOracle
                ' Only on Oracle are the debug, stack and cause texts cut to 3998 characters;
                ' other DBMS receive the full texts.
                If oErrorLog.DebugInfo.Length > 3998 Then oErrorLog.DebugInfo = oErrorLog.DebugInfo.Substring(0, 3998)
                If oErrorLog.StackList.Length > 3998 Then oErrorLog.StackList = oErrorLog.StackList.Substring(0, 3998)
                If oErrorLog.CauseList.Length > 3998 Then oErrorLog.CauseList = oErrorLog.CauseList.Substring(0, 3998)
        End Select

        Dim OwnerName As String

        ' Without a user name, the owner is just the user group's description; otherwise it is
        ' "name / group", with the name's apostrophes doubled.
        If User.UserName.Trim = "" Then
            OwnerName = clsEnums.GetEnumDescription(User.UserGroup)
        Else
            OwnerName = User.UserName.Replace("'", "''") & " / " & clsEnums.GetEnumDescription(User.UserGroup)
        End If

        'Prüfen ob der Eintrag schon im System ist
        CheckString = New StringBuilder
        CheckString.Clear()
        ' Builds the duplicate filter from version, procedure, trimmed source and message,
        ' doubling apostrophes so the values fit inside SQL string literals.
        CheckString.Append("AppVersion='" & Version.Version & "' AND ")
        CheckString.Append("Procedur='" & oErrorLog.ErrProcedur.Replace("'", "''") & "' AND ")
        CheckString.Append("ErrSource='" & oErrorLog.ErrSource.Trim.Replace("'", "''") & "' AND ")
        ' The message is cut to 255 characters here and in the INSERT, so the check compares
        ' against the value actually stored.
        CheckString.Append("ErrDescription='" & clsGlobalFunctions.Substring(oErrorLog.ErrMessage, 255).Replace("'", "''") & "'")
        Try
            ' A failed count is treated like an existing entry, so nothing is inserted.
            If NetObjects.Access.DCount(cnns, "*", "tblErrorLog", CheckString.ToString, 30, trans, False) > 0 Then Return True
        Catch ex As Exception
            Return True
        End Try

        DBMSName = NetObjects.Access.DBMSText(NetObjects.Access.DBMS(cnns))

        ' The new ID is the current maximum plus one; an empty table gives null, which NZ turns
        ' into 0, so the first ID is 1, and a maximum of 41 gives 42.
        ID_Err = clsGlobalFunctions.NZ(NetObjects.Access.DMax(cnns, "ID_Err", "tblErrorLog", "", 0, trans, True), 0) + 1

        Dim HostName As String = Dns.GetHostName()
        ' Only the first address of the host entry is stored, which may be IPv4 or IPv6 depending
        ' on the order the resolver returns.
        Dim strIpAddress As String = Dns.GetHostEntry(HostName).AddressList.GetValue(0).ToString

        CheckString = New StringBuilder
        CheckString.Clear()
        CheckString.Append("INSERT INTO tblErrorLog (ID_Err, Application, DBMS, AppVersion, ErrNumber, ErrDescription, ErrSource, ")
        CheckString.Append("DBUser, OSUser, Computername, IPAdress, Procedur, CauseList, StackList, DebugInfo, DateError) VALUES (")
        CheckString.Append(ID_Err & ",'" & DBName.Replace("'", "''") & "','" & DBMSName.Replace("'", "''") & "',")
        CheckString.Append("'" & Version.Version & "'," & oErrorLog.ErrNumber & ",")
        CheckString.Append("'" & clsGlobalFunctions.Substring(oErrorLog.ErrMessage, 255).Replace("'", "''") & "','" & oErrorLog.ErrSource.Trim.Replace("'", "''") & "',")
        CheckString.Append("'" & OwnerName & "','" & Environment.UserName.Replace("'", "''") & "','" & HostName & "',")
        ' The current time is formatted by clsGlobalFunctions.FormatDate for the DBMS of the
        ' connection in use.
        CheckString.Append("'" & strIpAddress & "','" & oErrorLog.ErrProcedur.Replace("'", "''") & "','" & oErrorLog.CauseList.Replace("'", "''") & "','" & oErrorLog.StackList.Replace("'", "''") & "','" & oErrorLog.DebugInfo.Replace("'", "''") & "'," & clsGlobalFunctions.FormatDate(Now, cnns, True) & ")")
        Try
            ' Insert errors are swallowed, so the method still reports True after a failed write.
            NetObjects.Access.Execute(cnns, CheckString.ToString, 0, trans, True)
        Catch ex As Exception
        End Try

        Return True
    End Function
#End Region
End Class
