' Keeps a license record and user sessions in a license database on SQL Server, Oracle or
' PostgreSQL, and keeps the record in step with a remote activation web service. Session_LogIn
' depends on CheckLicenseData. That method reads the row through GetLicenseData, rebuilds a hash
' with Checksum_Data and compares it with the stored CheckSum. It calls
' UpdateLicenseDataFromServer when the sync date has arrived and the last sync was not today.
' Every method needs _Connection to be set and _ConnectionChecked to be true, and otherwise
' returns early. License rows are chosen by AppTitle and AppEdition, and each statement is written
' per DBMS because date arithmetic differs.
Imports System.IO
Imports System.Xml.XPath
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Security.Cryptography
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.AppActivate

Namespace Components

    Partial Public Class clsDataBaseLicense

#Region "Private Felddeklarationen"

#End Region


        ''' <summary>
        ''' Opens a license session for UserName and returns its ID_Session; every failure path
        ''' returns Nothing, which as an Integer is 0, and ErrMsg is filled for the early checks.
        ''' The checks run in a fixed order: connection, verified structure, valid license data,
        ''' stale-session cleanup, then the free-license count, so seats are counted only after
        ''' expired sessions are gone. DropLicenseCheck skips only the seat count, not the validity
        ''' check.
        ''' </summary>
        Public Function Session_LogIn(ByVal UserName As String, Optional ByRef ErrMsg As String = "", Optional ByVal DropLicenseCheck As Boolean = False) As Integer

            Dim strSQL As New StringBuilder
            ' A fresh GUID is written into DataBaseName as a temporary marker so the inserted row
            ' can be found again, since the insert does not hand back its identity.
            Dim TmpGUID As String = Guid.NewGuid.ToString
            Dim Sessions As Integer = 0
            Dim MaxSessions As Integer = 0
            Dim NewId As Integer

            Try

                'Ist eine Connection gesetzt?
                If _Connection Is Nothing Then
                    ErrMsg = "Es konnte keine Verbindung zur Lizenzdatenbank hergestellt werden." & vbCrLf & vbCrLf &
                             "Connection-String: " & Access.GetConnectionString_MaskedPassword(ConnectionString)
                    Return Nothing
                End If

                'Ist die Connection verifiziert?
                If ConnectionChecked = False Then
                    ErrMsg = "Die Lizenzdatenbank weist nicht die erforderliche Datenbankstruktur auf." & vbCrLf & vbCrLf &
                             "Connection-String: " & Access.GetConnectionString_MaskedPassword(ConnectionString)
                    Return Nothing
                End If

                'Gibt es freie Lizenzen?
                If CheckLicenseData() = False Then
                    ErrMsg = "Die Lizenzinformationen sind nicht gültig." & vbCrLf & vbCrLf &
                             "Connection-String: " & Access.GetConnectionString_MaskedPassword(ConnectionString)
                    Return Nothing
                End If

                'Veraltete Sessions löschen
                CheckSessions()

                'Anzahl der noch freien Lizenzen abrufen und prüfen
                If DropLicenseCheck = False Then
                    ' A return of 0 is treated as no free seat; the two counters passed in appear
                    ' in the message as used/maximum, e.g. 10/10.
                    If Available_Licenses(Sessions, MaxSessions) = 0 Then
                        ErrMsg = "Es stehen keine freien Lizenzen zur Verfügung (genutzte Lizenzen: " & CStr(Sessions) & "/" & CStr(MaxSessions) & "). " & "(Connection-String: " & Access.GetConnectionString_MaskedPassword(ConnectionString) & ")"
                        Return Nothing
                    End If
                End If

                ' Each branch inserts the same columns. SQL Server and PostgreSQL use the server
                ' clock, while Oracle receives the client time as dd.MM.yyyy HH:mm:ss, parsed with
                ' a matching to_date mask. Single quotes in UserName are doubled before the name
                ' is trimmed and embedded.
                Select Case DBMS

                    Case Enums.eDBMS.eSQLServer

                        strSQL.Append("INSERT INTO tblSession (ID_License, UserName, SessionStart, DataBaseName, SessionLogin, DataBaseUserName) VALUES (")
                        strSQL.Append(CStr(ID_License) & ",'" & UserName.Replace("'", "''").Trim & "',GETDATE(),'" & TmpGUID & "',GETDATE(),'')")

                    Case Enums.eDBMS.eOracle

                        strSQL.Append("INSERT INTO tblSession (ID_License, UserName, SessionStart, DataBaseName, SessionLogin, DataBaseUserName) VALUES (")
                        strSQL.Append(CStr(ID_License) & ",'" & UserName.Replace("'", "''").Trim & "',to_date('" & Now.ToString("dd.MM.yyyy HH:mm:ss") & "', 'dd.mm.yyyy hh24:mi:ss'),'" & TmpGUID & "',to_date('" & Now.ToString("dd.MM.yyyy HH:mm:ss") & "', 'dd.mm.yyyy hh24:mi:ss'),'')")


                    Case Enums.eDBMS.ePostGreSQL

                        strSQL.Append("INSERT INTO tblSession (ID_License, UserName, SessionStart, DataBaseName, SessionLogin, DataBaseUserName) VALUES (")
                        strSQL.Append(CStr(ID_License) & ",'" & UserName.Replace("'", "''").Trim & "',now(),'" & TmpGUID & "',now(),'')")

                End Select

                'Sessiondaten anfügen
                If Access.Execute(_Connection, strSQL.ToString, 0, Nothing, True) = 0 Then Return Nothing

                'Die neue ID auslesen
                NewId = CInt(NZ(Access.DLookup(_Connection, "ID_Session", "tblSession", "DataBaseName='" & TmpGUID & "'", 0, Nothing, True), 0))

                'Und die temp. GUID aus der DB löschen
                If NewId > 0 Then
                    ' Clears the marker so DataBaseName is empty again; if the lookup found
                    ' nothing, NewId is 0 and the row keeps its GUID.
                    Access.Execute(_Connection, "UPDATE tblSession SET DataBaseName='' WHERE ID_Session=" & CStr(NewId), 0, Nothing, True)
                End If

                ' The ID read back through the marker lookup, or 0 when no row carried it.
                Return NewId

            Catch ex As Exception
                ' Errors go to AddErrorLog and, when WriteEventLogs is set, to the Windows
                ' Application event log; ErrMsg is left unchanged on this path.
                RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "Session_Renew", 0, 0, "UserName: " & UserName)
                If WriteEventLogs = True Then
                    WriteToEventLog(AppTitle, ex.Message, "", EventLogEntryType.Error, "Application")
                End If
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Removes sessions whose SessionStart is more than five minutes old or whose license is
        ''' stored with LicenseValid=0, so the seat count in Session_LogIn sees only live sessions.
        ''' Errors are logged and swallowed, so a failed cleanup does not stop the login.
        ''' </summary>
        Private Sub CheckSessions()

            Try

                If _Connection Is Nothing Then Return
                If _ConnectionChecked = False Then Exit Sub

                ' Each branch measures age in minutes: DATEDIFF(n, ...) on SQL Server, the day
                ' difference times 24*60 on Oracle, and DateDiff('minute', ...) on PostgreSQL.
                ' Example: a session started at 10:00 is kept by a call at 10:05 (difference 5,
                ' not greater than 5) and deleted by a call at 10:06.
                Select Case DBMS
                    Case Enums.eDBMS.eSQLServer
                        Access.ExecuteScalar(_Connection, "DELETE FROM tblSession WHERE DATEDIFF(n,tblSession.SessionStart, GETDATE()) > 5 OR ID_License IN (SELECT ID_License FROM tblLicense WHERE LicenseValid=0)", 0, Nothing, True)
                    Case Enums.eDBMS.eOracle
                        Access.ExecuteScalar(_Connection, "DELETE FROM tblSession WHERE (sysdate - tblSession.SessionStart) * 24 * 60 > 5 OR ID_License IN (SELECT ID_License FROM tblLicense WHERE LicenseValid=0)", 0, Nothing, True)
                    Case Enums.eDBMS.ePostGreSQL
                        Access.ExecuteScalar(_Connection, "DELETE FROM tblSession WHERE DateDiff('minute', tblSession.SessionStart::timestamp, now()::timestamp) > 5 OR ID_License IN (SELECT ID_License FROM tblLicense WHERE LicenseValid=0)", 0, Nothing, True)
                End Select

                'Ist das Feld SessionExclusive verfügbar?
                If Access.ExistField(_Connection, "tblSession", "SessionExclusive", Nothing) = True Then

                    ' Runs only when the optional SessionExclusive column exists. It deletes every
                    ' non-exclusive session that shares a DataBaseName with an exclusive session,
                    ' so the exclusive session holds that database alone. The SQL Server and
                    ' PostgreSQL variants also count a NULL flag as non-exclusive; the Oracle
                    ' variant matches only 0.
                    Select Case DBMS
                        Case Enums.eDBMS.eSQLServer
                            Access.ExecuteScalar(_Connection, "DELETE FROM tblSession " &
                                                              "WHERE DataBaseName IN (SELECT DataBaseName FROM tblSession WHERE SessionExclusive=1) AND (SessionExclusive=0 OR SessionExclusive IS NULL)", 0, Nothing, True)
                        Case Enums.eDBMS.eOracle
                            Access.ExecuteScalar(_Connection, "DELETE FROM tblSession " &
                                                              "WHERE DataBaseName IN (SELECT DataBaseName FROM tblSession WHERE SessionExclusive=1) AND SessionExclusive=0", 0, Nothing, True)
                        Case Enums.eDBMS.ePostGreSQL
                            Access.ExecuteScalar(_Connection, "DELETE FROM tblSession " &
                                                              "WHERE DataBaseName IN (SELECT DataBaseName FROM tblSession WHERE SessionExclusive=1) AND (SessionExclusive=0 OR SessionExclusive IS NULL)", 0, Nothing, True)
                    End Select

                End If

            Catch ex As Exception
                RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "CheckSessions", 0, 0, "")
                If WriteEventLogs = True Then WriteToEventLog(AppTitle, ex.Message, "", EventLogEntryType.Error, "Application")
            End Try

        End Sub

        ''' <summary>
        ''' Deletes tblImport rows whose ImportStart is more than five minutes old, using the same
        ''' per-DBMS minute arithmetic as CheckSessions; errors are logged and swallowed.
        ''' </summary>
        Private Sub CheckImports()

            Try

                If _Connection Is Nothing Then Return
                If _ConnectionChecked = False Then Exit Sub

                Select Case DBMS
                    Case Enums.eDBMS.eSQLServer
                        Access.ExecuteScalar(_Connection, "DELETE FROM tblImport WHERE DATEDIFF(n,tblImport.ImportStart, GETDATE()) > 5", 0, Nothing, True)
                    Case Enums.eDBMS.eOracle
                        Access.ExecuteScalar(_Connection, "DELETE FROM tblImport WHERE (sysdate - tblImport.ImportStart) * 24 * 60 > 5", 0, Nothing, True)
                    Case Enums.eDBMS.ePostGreSQL
                        Access.ExecuteScalar(_Connection, "DELETE FROM tblImport WHERE DateDiff('minute', tblImport.ImportStart::timestamp, now()::timestamp) > 5", 0, Nothing, True)
                End Select

            Catch ex As Exception
                RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "CheckImports", 0, 0, "")
                If WriteEventLogs = True Then WriteToEventLog(AppTitle, ex.Message, "", EventLogEntryType.Error, "Application")
            End Try

        End Sub

        ''' <summary>
        ''' Reads the tblLicense row for AppTitle and AppEdition into a new clsDataBaseLicenseData.
        ''' A missing connection or row does not throw; instead it raises ShowLicenseMessage with a
        ''' negative code and returns the empty object, whose blank GUID_License makes
        ''' CheckLicenseData fail. Only the first row is used if several match.
        ''' </summary>
        Private Function GetLicenseData() As clsDataBaseLicenseData

            Dim dst As DataSet = Nothing
            Dim oData As New clsDataBaseLicenseData
            Dim ByteArray() As Byte

            If _Connection Is Nothing Then
                RaiseEvent ShowLicenseMessage("Keine Verbindung zur Lizenzdatenbank. (Fehlercode -99)")
            ElseIf _ConnectionChecked = False Then
                RaiseEvent ShowLicenseMessage("Keine gültige Verbindung zur Lizenzdatenbank. (Fehlercode -98)")
            Else

                'Eine Datenbank mehrere Lizenzen vorgehalten werden. Zu beachten ist dabei der Titel und die Version.

                Select Case DBMS
                    Case Enums.eDBMS.eSQLServer
                        ' InValidDays counts whole days from NextSyncDate to now: positive once
                        ' the sync date has passed, 0 on the day itself and negative before it.
                        ' The Oracle and PostgreSQL queries compare AppTitle upper-cased.
                        dst = Access.GetDataSet(_Connection, "SELECT tblLicense.*,DateDiff(dd,NextSyncDate,getdate()) AS InValidDays FROM tblLicense WHERE AppTitle='" & AppTitle & "' AND AppEdition=" & CStr(AppEdition), 0, False, Nothing, True, 0)
                    Case Enums.eDBMS.eOracle
                        dst = Access.GetDataSet(_Connection, "SELECT tblLicense.*,trunc(sysdate - NextSyncDate) AS InValidDays FROM tblLicense WHERE UPPER(AppTitle)=UPPER('" & AppTitle & "') AND AppEdition=" & CStr(AppEdition), 0, False, Nothing, True, 0)
                    Case Enums.eDBMS.ePostGreSQL
                        dst = Access.GetDataSet(_Connection, "SELECT tblLicense.*,DateDiff('day',NextSyncDate::timestamp,now()::timestamp) AS InValidDays FROM tblLicense WHERE UPPER(AppTitle)=UPPER('" & AppTitle & "') AND AppEdition=" & CStr(AppEdition), 0, False, Nothing, True, 0)
                End Select

                If dst Is Nothing Then
                    RaiseEvent ShowLicenseMessage("Lizenzdaten können nicht abgerufen werden. (Fehlercode -97)")
                ElseIf dst.Tables(0).Rows.Count = 0 Then
                    RaiseEvent ShowLicenseMessage("Keine Lizenzdaten vorhanden. (Fehlercode -96)")
                Else
                    With oData
                        .GUID_License = FormatGUID_Std(NZ(dst.Tables(0).Rows(0)("GUID_License"), "").ToString)
                        .AppTitle = NZ(dst.Tables(0).Rows(0)("AppTitle"), "").ToString
                        .AppEdition = CInt(NZ(dst.Tables(0).Rows(0)("AppEdition"), 0))
                        .AppRights = NZ(dst.Tables(0).Rows(0)("AppRights"), "").ToString
                        .Licensee = NZ(dst.Tables(0).Rows(0)("Licensee"), "").ToString
                        .CountLicenses = CInt(NZ(dst.Tables(0).Rows(0)("CountLicenses"), 0))
                        .NextSyncDate = CDate(NZ(dst.Tables(0).Rows(0)("NextSyncDate"), Nothing))
                        .ValidityDate = CDate(NZ(dst.Tables(0).Rows(0)("ValidityDate"), Nothing))
                        .DBData_InValidDays = CInt(NZ(dst.Tables(0).Rows(0)("InValidDays"), 0))
                        .DBData_LicenseValid = CBool(NZ(dst.Tables(0).Rows(0)("LicenseValid"), 0))

                        ' The proxy columns are optional and each is read only if the table has
                        ' it, so older schemas still load; Proxy_Modus falls back to 1 when NULL.
                        If dst.Tables(0).Columns.Contains("Proxy_Modus") = True Then .Proxy_Modus = CInt(NZ(dst.Tables(0).Rows(0)("Proxy_Modus"), 1))
                        If dst.Tables(0).Columns.Contains("Proxy_Port") = True Then .Proxy_Port = CInt(NZ(dst.Tables(0).Rows(0)("Proxy_Port"), 0))
                        If dst.Tables(0).Columns.Contains("Proxy_Benutzer") = True Then .Proxy_Benutzer = NZ(dst.Tables(0).Rows(0)("Proxy_Benutzer"), "").ToString
                        If dst.Tables(0).Columns.Contains("Proxy_Password") = True Then .Proxy_Password = NZ(dst.Tables(0).Rows(0)("Proxy_Password"), "").ToString
                        If dst.Tables(0).Columns.Contains("Proxy_URL") = True Then .Proxy_URL = NZ(dst.Tables(0).Rows(0)("Proxy_URL"), "").ToString

                    End With

                    ' A NULL CheckSum leaves DBData_CheckSum at its default; otherwise the stored
                    ' bytes become the string that CheckLicenseData compares with Checksum_Data.
                    If dst.Tables(0).Rows(0)("CheckSum") Is DBNull.Value Then
                    Else
                        ByteArray = CType(dst.Tables(0).Rows(0)("CheckSum"), Byte())
                        oData.DBData_CheckSum = ByteArrayToString(ByteArray)
                    End If

                End If

            End If

            Return oData

        End Function

        ''' <summary>
        ''' Decides whether the stored license is valid and writes the result back to LicenseValid.
        ''' The flag starts true, and each failing check sets it false: a hash mismatch (-88), a
        ''' passed sync date (-87) or an expiry date before now (-86). _LastLicenseCheckError keeps
        ''' only the last failing message, so an expired license with a bad hash reports -86.
        ''' </summary>
        Public Function CheckLicenseData() As Boolean

            Dim oData As clsDataBaseLicenseData
            Dim ChkSumNew As String
            Dim FileCheckSumIsValid As Boolean
            Dim TmpDif As Integer = 0

            _LastLicenseCheckError = ""

            oData = GetLicenseData()

            If oData.GUID_License = "" Then
                RaiseEvent ShowLicenseMessage("Die GUID_License ist leer. (Fehlercode: -85)")
                Return False
            End If

            FileCheckSumIsValid = True

            ' An empty hash means Checksum_Data failed and counts as invalid; both sides are
            ' trimmed before they are compared.
            ChkSumNew = Checksum_Data(oData)
            If FileCheckSumIsValid = True Then
                If ChkSumNew = "" Then FileCheckSumIsValid = False
            End If

            If FileCheckSumIsValid = True Then
                If oData.DBData_CheckSum.Trim <> ChkSumNew.Trim Then
                    _LastLicenseCheckError = "Die Checksummen stimmen nicht überein. (Fehlercode: -88)"
                    FileCheckSumIsValid = False
                End If
            End If

            ' When the sync date is today or already past, the days since LastSyncDate decide
            ' whether to contact the server, and a NULL result defaults to 1, which forces a
            ' refresh. Example: NextSyncDate yesterday and LastSyncDate three days ago give TmpDif
            ' 3, so server data is fetched and the row reloaded. If LastSyncDate is today, TmpDif
            ' is 0 and no call is made.
            If oData.DBData_InValidDays > -1 Then
                Select Case DBMS
                    Case Enums.eDBMS.eSQLServer
                        TmpDif = CInt(NZ(Access.ExecuteScalar(_Connection, "SELECT DateDiff(dd,LastSyncDate,getdate()) AS LastSyncDays FROM tblLicense WHERE AppTitle='" & AppTitle & "' AND AppEdition=" & CStr(AppEdition), 0, Nothing, True), 1))
                    Case Enums.eDBMS.eOracle
                        TmpDif = CInt(NZ(Access.ExecuteScalar(_Connection, "SELECT trunc(sysdate - LastSyncDate) AS LastSyncDays FROM tblLicense WHERE UPPER(AppTitle)=UPPER('" & AppTitle & "') AND AppEdition=" & CStr(AppEdition), 0, Nothing, True), 1))
                    Case Enums.eDBMS.ePostGreSQL
                        TmpDif = CInt(NZ(Access.ExecuteScalar(_Connection, "SELECT DateDiff('day',LastSyncDate::timestamp,now()::timestamp) AS LastSyncDays FROM tblLicense WHERE UPPER(AppTitle)=UPPER('" & AppTitle & "') AND AppEdition=" & CStr(AppEdition), 0, Nothing, True), 1))
                End Select
                If TmpDif > 0 Then
                    UpdateLicenseDataFromServer()
                    oData = GetLicenseData()
                End If
            End If

            ' Checked against the possibly reloaded data, so a server update that moved
            ' NextSyncDate ahead removes this failure.
            If oData.DBData_InValidDays > 0 Then
                _LastLicenseCheckError = "Die Lizenzinformationen sind nicht aktuell. (Fehlercode: -87)"
                FileCheckSumIsValid = False
            End If

            If oData.ValidityDate < Now Then
                _LastLicenseCheckError = "Die Lizenz ist abgelaufen. (Fehlercode: -86)"
                FileCheckSumIsValid = False
            End If

            ' LicenseValid is written only when it differs, matching the row by AppTitle and
            ' AppEdition; CheckSessions later deletes sessions of licenses stored as 0.
            If oData.DBData_LicenseValid <> FileCheckSumIsValid Then
                Access.Execute(_Connection, "UPDATE tblLicense SET LicenseValid=" & IIf(FileCheckSumIsValid = True, "1", "0").ToString & " WHERE AppTitle='" & AppTitle & "' AND AppEdition=" & CStr(AppEdition), 0, Nothing, True)
            End If

            Return FileCheckSumIsValid

        End Function

        ''' <summary>
        ''' Registers a new license GUID with the activation web service, passing the connection
        ''' host, database, instance and CheckSum, and treats an empty reply as success. It then
        ''' makes sure a minimal tblLicense row exists for that GUID and fills it through
        ''' UpdateLicenseDataFromServer. Here exceptions are logged and rethrown wrapped rather than
        ''' swallowed, and the service object is disposed in Finally.
        ''' </summary>
        Public Function ImportLicenseDataToServer(ByVal NewGUID_License As String) As Boolean

            Dim WS_Data As NORNERIO.Standard.AppActivate.AppActivate = New NORNERIO.Standard.AppActivate.AppActivate
            Dim tmpString As String
            Dim TmpSQL As New StringBuilder

            Try

                If _Connection Is Nothing Then Return False
                If _ConnectionChecked = False Then Return False
                If NewGUID_License.Trim = "" Then Return False

                'Abrufen der XML-Datei vom Server und dann core Information am Server schreiben.
                WS_Data.Url = My.Settings.AK_Standard_Components_AppActivate_AppActivate
                ' 300000 milliseconds, i.e. five minutes.
                WS_Data.Timeout = 300000
                If Proxy IsNot Nothing Then WS_Data.Proxy = Proxy.Proxy
                tmpString = WS_Data.ImportLicenseData(FormatGUID_Std(NewGUID_License), ConnectionHost, ConnectionDataBase, ConnectionInstance, CheckSum, "")

                If tmpString.Trim = "" Then

                    'Bei erfolgtem Import auch gleich den Datensatz appenden, dann kann in CheckLicenseData() nichts weiter schief gehen.
                    If Access.DCount(_Connection, "*", "tblLicense", "GUID_License=" & FormatGUID(NewGUID_License, _Connection, ",", True), 0, Nothing, True) = 0 Then
                        ' Inserts only GUID_License, AppTitle and AppEdition; the remaining
                        ' columns are filled by the update that follows.
                        TmpSQL.Append("INSERT INTO tblLicense (GUID_License, AppTitle, AppEdition) VALUES (")
                        TmpSQL.Append(FormatGUID(NewGUID_License, _Connection, ",", True) & ",'" & AppTitle.Replace("'", "''").Trim & "'," & CStr(AppEdition) & ")")
                        Access.Execute(_Connection, TmpSQL.ToString, 0, Nothing, True)
                    End If

                    'Im letzten Schritt dann die Infos vom Server abrufen und importieren.
                    Return UpdateLicenseDataFromServer()
                Else
                    Return False
                End If

            Catch ex As Exception
                RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "ImportLicenseDataToServer", 0, 0, "NewGUID_License: " & NewGUID_License)
                Throw New Exception("Die Lizenzdaten konnten nicht importiert werden.", ex)
            Finally
                If WS_Data IsNot Nothing Then
                    WS_Data.Dispose()
                End If
            End Try

        End Function

        ''' <summary>
        ''' Downloads the license XML for GUID_License from the activation service and imports it,
        ''' then stamps LastSyncDate so CheckLicenseData skips the server for the rest of the day.
        ''' Returns False on any guard, an empty reply or a failed import; on an exception it
        ''' returns Nothing, which for a Boolean is False.
        ''' </summary>
        Public Function UpdateLicenseDataFromServer() As Boolean

            Dim XPathDoc As XPathDocument
            Dim WS_Data As NORNERIO.Standard.AppActivate.AppActivate = New NORNERIO.Standard.AppActivate.AppActivate

            Try

                If _Connection Is Nothing Then Return False
                If _ConnectionChecked = False Then Return False
                If GUID_License.Trim = "" Then Return False

                WS_Data.Url = My.Settings.AK_Standard_Components_AppActivate_AppActivate
                WS_Data.Timeout = 300000

                If Proxy IsNot Nothing Then WS_Data.Proxy = Proxy.Proxy

                Dim tmpString = WS_Data.GetLicenseData(FormatGUID_Std(GUID_License))
                Dim TmpProxy As clsProxyProperties

                ' An empty reply is retried once through the system proxy, but only when no proxy
                ' is configured or the configured one is eNoProxy; any other configured proxy gets
                ' no retry.
                If tmpString.Trim = "" And Proxy Is Nothing Then
                    TmpProxy = New clsProxyProperties
                    TmpProxy.ProxyType = Enums.eProxyType.eSystemProxy
                    WS_Data.Proxy = TmpProxy.Proxy
                    tmpString = WS_Data.GetLicenseData(FormatGUID_Std(GUID_License))
                End If
                If tmpString.Trim = "" And Proxy IsNot Nothing Then
                    If Proxy.ProxyType = Enums.eProxyType.eNoProxy Then
                        TmpProxy = New clsProxyProperties
                        TmpProxy.ProxyType = Enums.eProxyType.eSystemProxy
                        WS_Data.Proxy = TmpProxy.Proxy
                        tmpString = WS_Data.GetLicenseData(FormatGUID_Std(GUID_License))
                    End If
                End If
                If tmpString.Trim = "" Then Return False

                ' The reply string is turned into UTF-16 bytes and wrapped in a stream so
                ' XPathDocument can parse it.
                Dim mem = New MemoryStream(System.Text.Encoding.Unicode.GetBytes(tmpString))
                XPathDoc = New XPathDocument(mem)

                'Daten in die DB übernehmen
                If Import_LicenseData(XPathDoc, DateAdd(DateInterval.Month, 2, Now)) = True Then
                    ' LastSyncDate is set only after Import_LicenseData succeeds; that import
                    ' received the date two months from now, and the date literal here comes from
                    ' FormatDate for the connection's DBMS.
                    Access.Execute(_Connection, "UPDATE tblLicense SET LastSyncDate=" & FormatDate(Now, _Connection, False).ToString & " WHERE AppTitle='" & AppTitle & "' AND AppEdition=" & CStr(AppEdition), 0, Nothing, True)
                    Return True
                Else
                    Return False
                End If

            Catch ex As Exception
                RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "UpdateLicenseDataFromServer", 0, 0, "")
                Return Nothing
            Finally
                If WS_Data IsNot Nothing Then
                    WS_Data.Dispose()
                End If
            End Try

        End Function

        'Aufbau Datenstring:
        '-------------------
        'GUID_License (String) + "#"
        'AppTitle (String) + "#"
        'AppEdition (Integer) + "#"
        'AppRights (String) + "#"
        'Licensee (String) + "#"
        'CountLicenses (Integer) + "#"
        'Next sync Date (dd.MM.yyyy) + "#"
        'Valid until (dd.MM.yyyy) + "#"
        'DBHost (String) + "#"
        'DBInstance (String) + "#"
        'DataBase (String) + "#"
        'CheckSum (String) + "#"
        Private Function Checksum_Data(ByVal oData As clsDataBaseLicenseData) As String

            ' Builds the '#'-separated text in the field order listed above, upper-cases it,
            ' hashes it with MD5StringHash and Base64-encodes the result for CheckLicenseData to
            ' compare with the stored CheckSum. Because the connection host, instance and database
            ' are part of the text, the same license data read through another server or database
            ' yields a different hash.
            Dim tmpString As StringBuilder = New StringBuilder
            Dim tmpResult As String

            Try

                'Alles in einen String übertragen und dann einen MD5-Wert bilden.
                tmpString.Clear()
                ' Field order and separators must stay exactly as they are; adding, removing or
                ' reordering a field changes every hash, and each existing license then fails with
                ' -88.
                tmpString.Append(FormatGUID_Std(oData.GUID_License).ToString & "#")
                tmpString.Append(oData.AppTitle & "#")
                tmpString.Append(oData.AppEdition & "#")
                tmpString.Append(oData.AppRights & "#")
                tmpString.Append(oData.Licensee & "#")
                tmpString.Append(oData.CountLicenses & "#")

                'Wenn eine Syncdate vorhanden ist, nehmen wir nur Datum (immmer Zeit 00:00:00).
                'Die Uhrzeit ist nicht wichtig, sonst gib es Probleme wenn die Updates alle am gleichen Tag erfolgen.
                '2018-07-10 Wir nehmen nur noch das Datum
                If oData.NextSyncDate.HasValue Then tmpString.Append(oData.NextSyncDate.Value.ToString("dd.MM.yyyy") & "#") Else tmpString.Append("-----#")
                ' Missing dates become '-----' so the field count stays fixed. Only the day part
                ' is hashed, so a sync date at 08:15 and one at 17:40 on the same day give the
                ' same dd.MM.yyyy text.
                If oData.ValidityDate.HasValue Then tmpString.Append(oData.ValidityDate.Value.ToString("dd.MM.yyyy") & "#") Else tmpString.Append("-----#")

                tmpString.Append(ConnectionHost & "#")
                tmpString.Append(ConnectionInstance & "#")
                tmpString.Append(ConnectionDataBase & "#")
                ' This is the class-level CheckSum, the same value sent with ImportLicenseData,
                ' not oData.DBData_CheckSum, so the stored hash is not part of its own input.
                tmpString.Append(CheckSum & "#")

                'MD5 hash
                tmpResult = MD5StringHash(tmpString.ToString.ToUpper, True)

                'Then convert the outputted BinHec Hash Array into a base64 string.
                tmpResult = ToBase64(tmpResult)

                'trim the result
                Return tmpResult.Trim()

            Catch ex As Exception
                RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "Checksum_Data", 0, 0, "")
                ' On failure the message gets code -89 and an empty string is returned, which
                ' CheckLicenseData treats as invalid; later checks there may overwrite this
                ' message.
                _LastLicenseCheckError = ex.Message & " (Fehlercode -89)"
                If WriteEventLogs = True Then
                    WriteToEventLog(AppTitle, _LastLicenseCheckError, "", EventLogEntryType.Error, "Application")
                End If
                Return ""
            End Try

        End Function

    End Class

End Namespace
