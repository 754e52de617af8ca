' Checks and maintains the license database schema, then answers license, session and message
' queries against it. CheckDataBaseStructure has to succeed first, because it is the only code
' here that sets _ConnectionChecked, and every other public method tests that flag before it
' touches the database. Most methods then call CheckLicenseData and CheckSessions to validate the
' license data and purge expired sessions before reading or writing tblLicense, tblSession or
' tblMessages. SQL is built as strings with single quotes doubled. Date expressions are chosen per
' DBMS, because they differ between SQL Server, Oracle and PostgreSQL. Problems are reported
' through ShowLicenseMessage with negative error codes, and exceptions go through AddErrorLog.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports Microsoft.Win32
Imports System.DirectoryServices
Imports System.Text
Imports System.Management
Imports System.Web
Imports System.Security.Cryptography
Imports Newtonsoft.Json

Namespace Components

    Partial Public Class clsDataBaseLicense

        ''' <summary>
        ''' Prüfung, ob die Datenbank vorhanden ist. Falls nicht, dann wird die Datenbank automatisch angelegt.
        ''' </summary>
        ''' <param name="OnlyCheck">Nur prüfen, keine Struktur anlegen.</param>
        Public Function CheckDataBaseStructure(Optional OnlyCheck As Boolean = False) As Boolean
            ' The Finally block closes the connection on every exit path, including each early
            ' Return False below and any exception.
            Try
                ' The flag is cleared up front so that a failed or throwing check leaves the other
                ' methods refusing to work. It becomes True again only at the very end, after
                ' every check has passed.
                _ConnectionChecked = False
                If _Connection Is Nothing Then
                    RaiseEvent ShowLicenseMessage("Es wurde keine Verbindung zur Datenbank angegeben. (Fehlercode: -21)")
                    Return False
                End If

                ' Only the three server DBMS are accepted. Any other kind of connection ends with
                ' code -22 before the connection is opened.
                Select Case Access.DBMS(_Connection)
                    Case eDBMS.eSQLServer, eDBMS.eOracle, eDBMS.ePostGreSQL
                    Case Else
                        RaiseEvent ShowLicenseMessage("Die angegebene Datenbank ist keine gültige Server Datenbank (Fehlercode: -22).")
                        Return False
                End Select

                ' The connection is opened once for all the existence checks that follow and is
                ' closed again in Finally.
                Access.OpenConnection(_Connection)

                ' tblLicense, tblSession and tblImport must already exist. CreateBataBaseStructure
                ' is never tried for a missing one of these, even when OnlyCheck is False.
                If Access.ExistTable(_Connection, "tblLicense", Nothing, False) = False Then
                    RaiseEvent ShowLicenseMessage("Die Tabelle tblLicense ist nicht vorhanden. (Fehlercode: -23)")
                    Return False
                End If
                If Access.ExistTable(_Connection, "tblSession", Nothing, False) = False Then
                    RaiseEvent ShowLicenseMessage("Die Tabelle tblSession ist nicht vorhanden. (Fehlercode: -24)")
                    Return False
                End If
                If Access.ExistTable(_Connection, "tblImport", Nothing, False) = False Then
                    RaiseEvent ShowLicenseMessage("Die Tabelle tblImport ist nicht vorhanden. (Fehlercode: -25)")
                    Return False
                End If
                If OnlyCheck = False Then
                    ' CreateBataBaseStructure is run only when the table is missing. The second
                    ' existence check then confirms the result, and if creation did not help, the
                    ' method returns code -30.
                    If Access.ExistTable(_Connection, "tblParameter", Nothing, False) = False Then CreateBataBaseStructure()
                    If Access.ExistTable(_Connection, "tblParameter", Nothing, False) = False Then
                        RaiseEvent ShowLicenseMessage("Die Tabelle tblParameter ist nicht vorhanden. (Fehlercode: -30)")
                        Return False
                    End If
                End If
                If OnlyCheck = False Then
                    If Access.ExistTable(_Connection, "tblMessages", Nothing, False) = False Then CreateBataBaseStructure()
                    ' Unlike tblParameter, a tblMessages table that is still missing only raises
                    ' -40 and the check goes on. Its field check further down is then skipped, so
                    ' the method can still return True.
                    If Access.ExistTable(_Connection, "tblMessages", Nothing, False) = False Then
                        RaiseEvent ShowLicenseMessage("Die Tabelle tblMessages ist nicht vorhanden. (Fehlercode: -40)")
                    End If
                End If

                Dim Result As Boolean
                Dim ReadProperty As Integer
                ' Two-pass pattern. Pass 0 finds a missing column and runs
                ' CreateBataBaseStructure, and pass 1 checks again. With OnlyCheck=True, a missing
                ' column such as Checksum ends in -26 already on pass 0.
                For ReadProperty = 0 To 1
                    Result = True
                    ' Result only ever goes from True to False, so every column is tested even
                    ' after the first one is found missing.
                    If Not Access.ExistField(_Connection, "tblLicense", "GUID_License", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "AppTitle", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "AppEdition", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "AppRights", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "Licensee", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "CountLicenses", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "LastSyncDate", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "NextSyncDate", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "ValidityDate", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "LicenseValid", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "Checksum", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "Proxy_Modus", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "Proxy_Port", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "Proxy_URL", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "Proxy_Benutzer", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblLicense", "Proxy_Password", Nothing) Then Result = False
                    If Result = False Then
                        ' Creation is allowed only on the first pass and only when OnlyCheck is
                        ' False. A column that is still missing on the second pass is reported as
                        ' an error.
                        If ReadProperty = 0 And OnlyCheck = False Then
                            CreateBataBaseStructure()
                        Else
                            RaiseEvent ShowLicenseMessage("Die benötigen Felder für die Tabelle tblLicense sind nicht vorhanden. (Fehlercode: -26)")
                            Return False
                        End If
                    Else
                        ' All columns are present, so the loop ends without calling
                        ' CreateBataBaseStructure.
                        Exit For
                    End If
                Next
                ' The same two-pass check is run on tblSession. CreateBataBaseStructure may run
                ' once per table in this method, so a single call can trigger it several times.
                For ReadProperty = 0 To 1
                    Result = True
                    If Not Access.ExistField(_Connection, "tblSession", "ID_License", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblSession", "UserName", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblSession", "SessionStart", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblSession", "DataBaseName", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblSession", "SessionLogin", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblSession", "DataBaseName", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblSession", "DataBaseUserName", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblSession", "SessionExclusive", Nothing) Then Result = False
                    If Result = False Then
                        If ReadProperty = 0 And OnlyCheck = False Then
                            CreateBataBaseStructure()
                        Else
                            RaiseEvent ShowLicenseMessage("Die benötigen Felder für die Tabelle tblSession sind nicht vorhanden. (Fehlercode: -27)")
                            Return False
                        End If
                    Else
                        Exit For
                    End If
                Next
                For ReadProperty = 0 To 1
                    Result = True
                    If Not Access.ExistField(_Connection, "tblImport", "UserName", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblImport", "ImportStart", Nothing) Then Result = False
                    If Not Access.ExistField(_Connection, "tblImport", "DataBaseName", Nothing) Then Result = False
                    If Result = False Then
                        If ReadProperty = 0 And OnlyCheck = False Then
                            CreateBataBaseStructure()
                        Else
                            RaiseEvent ShowLicenseMessage("Die benötigen Felder für die Tabelle tblImport sind nicht vorhanden. (Fehlercode: -28)")
                            Return False
                        End If
                    Else
                        Exit For
                    End If
                Next
                ' The existence guard matters in OnlyCheck mode, where tblParameter has not been
                ' created and its columns cannot be checked.
                If Access.ExistTable(_Connection, "tblParameter", Nothing, False) Then
                    For ReadProperty = 0 To 1
                        Result = True
                        If Not Access.ExistField(_Connection, "tblParameter", "Value_Int", Nothing) Then Result = False
                        If Not Access.ExistField(_Connection, "tblParameter", "Value_Text", Nothing) Then Result = False
                        If Result = False Then
                            If ReadProperty = 0 And OnlyCheck = False Then
                                CreateBataBaseStructure()
                            Else
                                RaiseEvent ShowLicenseMessage("Die benötigen Felder für die Tabelle tblParameter sind nicht vorhanden. (Fehlercode: -29)")
                                Return False
                            End If
                        Else
                            Exit For
                        End If
                    Next
                End If
                ' This is guarded by existence too, so a tblMessages table that is still missing
                ' skips its column check instead of failing with -41.
                If Access.ExistTable(_Connection, "tblMessages", Nothing, False) Then
                    For ReadProperty = 0 To 1
                        Result = True
                        If Not Access.ExistField(_Connection, "tblMessages", "DataBaseName", Nothing) Then Result = False
                        If Not Access.ExistField(_Connection, "tblMessages", "Message", Nothing) Then Result = False
                        If Not Access.ExistField(_Connection, "tblMessages", "ValidTo", Nothing) Then Result = False
                        If Result = False Then
                            If ReadProperty = 0 And OnlyCheck = False Then
                                CreateBataBaseStructure()
                            Else
                                RaiseEvent ShowLicenseMessage("Die benötigen Felder für die Tabelle tblMessages sind nicht vorhanden. (Fehlercode: -41)")
                                Return False
                            End If
                        Else
                            Exit For
                        End If
                    Next
                End If

                ' This is reached only after all required tables and columns were found or
                ' created. The other public methods depend on this flag.
                _ConnectionChecked = True

                Return True
            Catch ex As Exception
                ' The error is logged, and also written to the Windows event log when
                ' WriteEventLogs is set. It is then rethrown wrapped, so callers see an exception
                ' rather than False. Finally still closes the connection.
                RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "CheckDataBaseStructure", 0, 0, "")
                If WriteEventLogs Then clsGlobalFunctions.WriteToEventLog(AppTitle, ex.Message, "", EventLogEntryType.Error, "Application")
                Throw New Exception("Die Datenbankstruktur der Lizenzdatenbank konnte nicht geprüft werden.", ex)
            Finally
                ' The null-conditional keeps Finally from throwing a second exception when Access
                ' itself is Nothing.
                Access?.CloseConnection(_Connection, False)
            End Try
        End Function

        ''' <summary>
        '''  Prüft, ob das Programm aufgrund der ausgecheckten Lizenz, das übergebene Recht hat.
        ''' </summary>
        Public Function HasAppRight(AppRight As String) As Boolean
            ' Unlike most checks here, a missing connection or unchecked structure is reported to
            ' the user through ShowLicenseMessage.
            If _Connection Is Nothing Then
                RaiseEvent ShowLicenseMessage("Die Datenbank-Verbindung ist nicht vorhanden. (Fehlercode: -79)")
                Return False
            End If
            ' CheckDataBaseStructure must have completed successfully beforehand. Otherwise code
            ' -78 is raised.
            If Not _ConnectionChecked Then
                RaiseEvent ShowLicenseMessage("Die Datenbank-Verbindung ist nicht geprüft. (Fehlercode: -78)")
                Return False
            End If
            ' Lizenzdaten prüfen
            If CheckLicenseData() = False Then Return False

            ' This is a substring match over AppRights of any valid license row. For example,
            ' AppRight "Export" matches "Import|Export|ID_Owner:5", but it also matches
            ' "ExportPlus". Quotes are doubled, and the trimmed text is placed between %
            ' wildcards.
            If Access.DCount(_Connection, "*", "tblLicense", "AppRights LIKE '%" & AppRight.Trim.Replace("'", "''") & "%' AND LicenseValid=1", 0, Nothing, True) > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        '''  Gibt die ID_Owner aus den Programmrechten der gültigen Lizenz zurück.
        ''' </summary>
        Public Function ID_Owner() As Integer
            If _Connection Is Nothing Then
                RaiseEvent ShowLicenseMessage("Die Datenbank-Verbindung ist nicht vorhanden. (Fehlercode: -79)")
                Return 0
            End If
            If Not _ConnectionChecked Then
                RaiseEvent ShowLicenseMessage("Die Datenbank-Verbindung ist nicht geprüft. (Fehlercode: -78)")
                Return 0
            End If
            ' Lizenzdaten prüfen
            If CheckLicenseData() = False Then Return 0

            ' DLookup reads AppRights from a row with LicenseValid=1. A Null value becomes "",
            ' which returns 0 on the next line.
            Dim Data As String = NZ(Access.DLookup(_Connection, "AppRights", "tblLicense", "LicenseValid=1", 0, Nothing, True), "").ToString
            If Data.Trim = "" Then Return 0
            If Data.Contains("ID_Owner") = False Then Return 0

            ' Start des Wertes (ID_Owner:) ermitteln
            Dim _Start As Integer = Data.IndexOf("ID_Owner:")
            ' Ende finden (indem noch mal ein | gesucht wird)
            Dim _End As Integer = Data.IndexOf("|", _Start)
            ' When ID_Owner is the last entry and no "|" follows it, the value runs to the end of
            ' the string.
            If _End = -1 Then _End = Data.Length
            ' Wert auslesen
            Data = Data.Substring(_Start, _End - _Start)
            ' Prefix entfernen
            Data = Data.Replace("ID_Owner:", "")
            ' Trace for "Admin|ID_Owner:42|Export": _Start is the index of "ID_Owner:", _End is
            ' the next "|", the substring is "ID_Owner:42", and removing the prefix gives "42", so
            ' 42 is returned. A non-numeric remainder gives 0.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Data) Then
                Return CInt(Data)
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Entfernt die übergebene ID_Session aus der Datenbank.
        ''' </summary>
        Public Function Session_LogOff(ID_Session As Integer) As Boolean
            ' The error codes here are -69 and -68, not the -79 and -78 used by the license-right
            ' methods, so callers can tell where a message came from.
            If _Connection Is Nothing Then
                RaiseEvent ShowLicenseMessage("Die Datenbank-Verbindung ist nicht vorhanden. (Fehlercode: -69)")
                Return False
            End If
            If Not _ConnectionChecked Then
                RaiseEvent ShowLicenseMessage("Die Datenbank-Verbindung ist nicht geprüft. (Fehlercode: -68)")
                Return False
            End If

            ' Session prüfen (abgelaufene Sessions entfernen)
            CheckSessions()

            ' Only rows of the current ID_License are deleted. The method returns True even when
            ' no row matched, for example when CheckSessions had already purged that session.
            Access.Execute(_Connection, "DELETE FROM tblSession WHERE ID_License=" & ID_License & " AND ID_Session=" & ID_Session, 0, Nothing, True)
            Return True
        End Function


        ''' <summary>
        ''' Gibt den Benutzernamen für die DataBase zurück
        ''' </summary>
        Public Function GetSessionDataBaseUserName(UserName As String) As String
            ' These getters fail silently with "" and raise no message, unlike HasAppRight.
            If _Connection Is Nothing Then Return ""
            If _ConnectionChecked = False Then Return ""

            ' Session prüfen (abgelaufene Sessions entfernen)
            CheckSessions()
            ' Returns DataBaseUserName from the user's session row under this license. The user
            ' name is trimmed and has its quotes doubled before the lookup, and no row or a Null
            ' value gives "".
            Return NZ(Access.DLookup(_Connection, "DataBaseUserName", "tblSession", "ID_License=" & ID_License & " AND UserName='" & UserName.Replace("'", "''").Trim & "'", 0, Nothing, True), "").ToString
        End Function

        ''' <summary>
        ''' Gibt den Namen der Datenbank zurück
        ''' </summary>
        Public Function GetSessionDataBaseName(UserName As String) As String
            If _Connection Is Nothing Then Return ""
            If _ConnectionChecked = False Then Return ""

            ' Session prüfen (abgelaufene Sessions entfernen)
            CheckSessions()
            ' Same lookup as above, for the DataBaseName column.
            Return NZ(Access.DLookup(_Connection, "DataBaseName", "tblSession", "ID_License=" & ID_License & " AND UserName='" & UserName.Replace("'", "''").Trim & "'", 0, Nothing, True), "").ToString
        End Function

        ''' <summary>
        ''' Prüft, ob bereits ein Eintrag für die übergebene Session in der Datenbank eingetragen ist. Falls ja, dann wird der Zeitstempel der Session erneuert.
        ''' Sind ID_Session und / oder DataBaseName in tblSession nicht eingetragen, dann werden diese Daten eingetragen.
        ''' </summary>
        Public Function Session_Renew(ByRef ID_Session As Integer, UserName As String, DataBaseName As String, Optional DataBaseUserName As String = "", Optional IsExclusive As Boolean = False) As Boolean
            Dim SQL As New StringBuilder()

            ' Fails silently with False, without a message, when there is no connection or the
            ' structure is unchecked.
            If _Connection Is Nothing Then Return False
            If _ConnectionChecked = False Then Return False
            ' Lizenzdaten prüfen
            If CheckLicenseData() = False Then Return False

            ' Session prüfen (abgelaufene Sessions entfernen)
            CheckSessions()

            ' The timestamp comes from the server on SQL Server (GETDATE) and PostgreSQL (now()).
            ' On Oracle it is the local clock, formatted as dd.MM.yyyy HH:mm:ss and parsed by
            ' to_date with the matching mask.
            Select Case DBMS
                Case eDBMS.eSQLServer
                    SQL.Append("UPDATE tblSession SET SessionStart=GETDATE(), DataBaseName='" & DataBaseName.Replace("'", "''").Trim & "', DataBaseUserName='" & DataBaseUserName.Replace("'", "''").Trim & "' ")
                    SQL.Append("WHERE ID_Session=" & ID_Session)
                Case eDBMS.eOracle
                    SQL.Append("UPDATE tblSession SET SessionStart=to_date('" & Now.ToString("dd.MM.yyyy HH:mm:ss") & "', 'dd.mm.yyyy hh24:mi:ss'), DataBaseName='" & DataBaseName.Replace("'", "''").Trim & "', DataBaseUserName='" & DataBaseUserName.Replace("'", "''").Trim & "' ")
                    SQL.Append("WHERE ID_Session=" & ID_Session)
                Case eDBMS.ePostGreSQL
                    SQL.Append("UPDATE tblSession SET SessionStart=now(), DataBaseName='" & DataBaseName.Replace("'", "''").Trim & "', DataBaseUserName='" & DataBaseUserName.Replace("'", "''").Trim & "' ")
                    SQL.Append("WHERE ID_Session=" & ID_Session)
            End Select
            ' Zero affected rows means the session row no longer exists, for example because
            ' CheckSessions purged it as expired.
            If Access.Execute(_Connection, SQL.ToString, 0, Nothing, True) = 0 Then
                ' Keine Session vorhanden -> Neu einloggen
                If ID_Session > 0 Then
                    ' Only a positive ID_Session is re-logged. The new ID from Session_LogIn is
                    ' passed back to the caller through the ByRef parameter, and an ID of 0 or
                    ' below stays as it is without a login.
                    ID_Session = Session_LogIn(UserName, "", True)
                End If
            End If
            ' Exclusivity is handled only when the SessionExclusive column exists, so a table
            ' without that column skips this block.
            If Access.ExistField(_Connection, "tblSession", "SessionExclusive", Nothing) Then
                If IsExclusive = True Then
                    ' Exclusive access is granted only if no session with another DataBaseUserName
                    ' already holds it for the same database. For example, B asking for "Sales"
                    ' while A's row has SessionExclusive=1 counts 1, so B silently stays
                    ' non-exclusive.
                    If Access.DCount(_Connection, "*", "tblSession", "DataBaseName='" & DataBaseName.Replace("'", "''").Trim & "' AND DataBaseUserName <> '" & DataBaseUserName.Replace("'", "''").Trim & "' AND SessionExclusive=1", 0, Nothing, True) = 0 Then
                        Access.Execute(_Connection, "UPDATE tblSession SET SessionExclusive=1 WHERE ID_Session=" & ID_Session, 0, Nothing, True)
                    End If
                Else
                    ' A non-exclusive renewal always clears the flag, which releases any
                    ' exclusivity this session held before.
                    Access.Execute(_Connection, "UPDATE tblSession SET SessionExclusive=0 WHERE ID_Session=" & ID_Session, 0, Nothing, True)
                End If
                ' Session prüfen (abgelaufene Sessions entfernen)
                CheckSessions()
            End If

            ' True is returned whether or not exclusivity was actually granted, so callers cannot
            ' tell from the result alone.
            Return True
        End Function

#Region "tblMessages"

        ''' <summary>
        ''' Gibt die Nachrichten für die übergebene Zieldatenbank als Dictionary zurück.
        ''' Key = ID_Message
        ''' Value = Nachricht
        ''' </summary>
        Function Messages_Get(DataBaseName As String) As Dictionary(Of Integer, String)
            Dim SQL As New System.Text.StringBuilder
            Dim ds As DataSet
            Dim Data As String
            Dim Result As New Dictionary(Of Integer, String)

            ' A blank database name, a missing or unchecked connection, invalid license data or an
            ' unavailable messages table all return an empty dictionary instead of Nothing.
            If DataBaseName.Trim = "" Then Return Result
            If _Connection Is Nothing Then Return Result
            If _ConnectionChecked = False Then Return Result
            ' Lizenzdaten prüfen
            If CheckLicenseData() = False Then Return Result
            ' Session prüfen (abgelaufene Sessions entfernen)
            CheckSessions()
            If Messages_IsAvailable = False Then Return Result

            ' Expired messages are deleted before reading. SQL Server and Oracle get a date
            ' literal from FormatDate, and PostgreSQL gets a timestamp from GetTimestamp.
            Select Case DBMS
                Case eDBMS.eSQLServer, eDBMS.eOracle
                    Data = FormatDate(Now(), _Connection, False)
                    SQL.Append("DELETE FROM tblMessages WHERE ValidTo < " & Data)
                Case eDBMS.ePostGreSQL
                    Data = GetTimestamp(Now(), True).ToString
                    SQL.Append("DELETE FROM tblMessages WHERE ValidTo < " & Data)
            End Select
            Access.Execute(_Connection, SQL.ToString, 0, Nothing, True)
            SQL.Clear()

            ' Oracle and PostgreSQL compare both sides in upper case. The name is used as a LIKE
            ' pattern on every DBMS, so a % or _ in DataBaseName acts as a wildcard.
            Select Case DBMS
                Case eDBMS.eSQLServer
                    Data = FormatDate(Now(), _Connection, False)
                    SQL.Append("SELECT * FROM tblMessages WHERE ValidTo >= " & Data & " AND DataBaseName LIKE '" & DataBaseName.Replace("'", "''").Trim & "' ORDER BY ID_Message")
                Case eDBMS.eOracle
                    Data = FormatDate(Now(), _Connection, False)
                    SQL.Append("SELECT * FROM tblMessages WHERE ValidTo >= " & Data & " AND UPPER(DataBaseName) LIKE '" & DataBaseName.Replace("'", "''").Trim.ToUpper & "' ORDER BY ID_Message")
                Case eDBMS.ePostGreSQL
                    Data = GetTimestamp(Now(), True).ToString
                    SQL.Append("SELECT * FROM tblMessages WHERE ValidTo >= " & Data & " AND UPPER(DataBaseName) LIKE '" & DataBaseName.Replace("'", "''").Trim.ToUpper & "' ORDER BY ID_Message")
            End Select

            ds = Access.GetDataSet(_Connection, SQL.ToString, 0, False, Nothing, True, 0)
            ' When the query returns no DataSet, the result is empty.
            If ds Is Nothing Then Return Result
            ' Rows come in ascending ID_Message order, and rows whose message is blank after
            ' trimming are skipped.
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Nachricht überprüfen
                If NZ(dr("Message"), "").ToString.Trim = "" Then
                    ' keine Nachricht vorhanden
                Else
                    ' A Null ID_Message becomes key 0, and the message is stored untrimmed even
                    ' though the blank test used the trimmed value.
                    Result.Add(NZ(dr("ID_Message"), 0), NZ(dr("Message"), "").ToString)
                End If
            Next

            Return Result
        End Function

        ''' <summary>
        ''' Fügt der Datenanken-Lizenz die übergebene Nachricht hinzu.
        ''' </summary>
        Function Message_Add(DataBaseName As String, Message As String, ValidMinutes As Integer) As Integer
            Dim SQL As New StringBuilder
            Dim Converted As String

            Try

                ' Blank text, a blank database name or ValidMinutes=0 returns 0 without inserting
                ' anything. A negative value is accepted and yields a ValidTo in the past, which
                ' the next Messages_Get purge removes.
                If Message.Trim = "" Then Return 0
                If DataBaseName.Trim = "" Then Return 0
                If ValidMinutes = 0 Then Return 0
                If _Connection Is Nothing Then Return 0
                If _ConnectionChecked = False Then Return 0
                ' Lizenzdaten prüfen
                If CheckLicenseData() = False Then Return 0
                ' Session prüfen (abgelaufene Sessions entfernen)
                CheckSessions()
                If Messages_IsAvailable = False Then Return 0

                Select Case DBMS
                    Case eDBMS.eSQLServer, eDBMS.eOracle
                        ' ValidTo is the current local time plus ValidMinutes. For example, 30
                        ' minutes at 10:00 gives 10:30.
                        Converted = FormatDate(DateAdd(DateInterval.Minute, ValidMinutes, Now), _Connection, False)
                        SQL.Append("INSERT INTO tblMessages (DataBaseName, Message, ValidTo) VALUES (")
                        SQL.Append("'" & DataBaseName.Replace("'", "''").Trim & "','" & Message.Replace("'", "''").Trim & "'," & Converted & ")")
                    Case eDBMS.ePostGreSQL
                        Converted = GetTimestamp(DateAdd(DateInterval.Minute, ValidMinutes, Now), True).ToString
                        SQL.Append("INSERT INTO tblMessages (DataBaseName, Message, ValidTo) VALUES (")
                        SQL.Append("'" & DataBaseName.Replace("'", "''").Trim & "','" & Message.Replace("'", "''").Trim & "'," & Converted & ")")
                End Select
                ' When the insert affects no row, 0 is returned and no ID is read back.
                If Access.Execute(_Connection, SQL.ToString, 0, Nothing, True) = 0 Then Return 0

                ' The new ID is read back as the highest ID matching database name and message text,
                ' compared in upper case and with the same quote doubling as the insert.
                Dim ID_Message As Integer = 0
                ' With several identical messages for the same database, MAX picks the newest one,
                ' which is the row just inserted.
                Dim ds As DataSet = Access.GetDataSet(_Connection, "SELECT MAX(ID_Message) AS ID_Message FROM tblMessages WHERE UPPER(DataBaseName)='" & DataBaseName.Replace("'", "''").Trim.ToUpper & "' AND UPPER(Message)='" & Message.Replace("'", "''").Trim.ToUpper & "'", 0, False, Nothing, True, 0)
                ' If the lookup returns no table or row, the ID stays 0, the same value used for
                ' every failure.
                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then ID_Message = NZ(ds.Tables(0).Rows(0)("ID_Message"), 0)
                Return ID_Message
            Catch ex As Exception
                ' Unlike CheckDataBaseStructure, exceptions are logged but not rethrown, so a
                ' failure is visible to callers only as 0.
                RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "Message_Add", 0, 0, "DataBaseName: " & DataBaseName)
                If WriteEventLogs Then clsGlobalFunctions.WriteToEventLog(AppTitle, ex.Message, "", EventLogEntryType.Error, "Application")
                Return 0
            End Try
        End Function

#End Region

    End Class

End Namespace
