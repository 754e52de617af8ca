' Runs one cloud synchronisation pass for the local database and registers this computer with the
' cloud web service. DoWork checks the web connection, the login, the sync status, the database
' connection and the database system in that order. Any failure fills the _SyncError* fields,
' raises SyncErrorIntern, calls SyncStop and ends the run. After that, DoWork runs the upload,
' download and delete steps in a fixed order, and each step runs only while _IsStopped is False.
' ReplaceEmptyChangeDates fills in missing dates before those steps.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Multibase.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Threading
Imports NORNERIO.Standard.BaseClasses.clsGlobals
Imports System.Web.Services.Protocols
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Data
Imports NORNERIO.Standard.Controls
Imports GMap.NET
Imports GMap.NET.MapProviders


Partial Public Class clsCloud
	Implements IDisposable


#Region "Member"

	' Infrastruktur

    ' Kennungen


    'Parameter

	' Interne Fehlerbehandlung

	' Ereignisse

#End Region

#Region "Cloud: Properties"




#End Region

#Region "Cloud: Methods"

    ''' <summary>
    ''' Returns the ID from the web service unchanged, or a negative code that marks where it
    ''' failed: -89 blank GUID, -88 no _Cloud client, -84 error while preparing data, -87 error
    ''' setting proxy or URL, -86 machine name not readable, -85 the web call threw. Each caught
    ''' exception leaves its message in _LastExceptionMessage.
    ''' </summary>
    Private Function InsertComputerToCloud(ByVal UserName As String, ByVal Password As String) As Integer

        Dim ComputerID As Integer = 0
        Dim MethodIntro As String = "MultiBaseCS"
        Dim MethodOutro As String = ""
        ' GUID and system info are fetched before the first Try, so exceptions here reach the
        ' caller instead of becoming a negative code.
        Dim sComputerGUID As String = GetApplicationGUID(MethodIntro, MethodOutro)
        Dim Info As New clsSystemInfo
        Dim sDomain As String = ""
        Dim sComputerName As String = ""

        Try

            'Daten vorbereiten
            If Info.Domain.Trim() <> "" Then
                ' sDomain carries its own trailing backslash so it can be prefixed to the machine
                ' name directly; an empty domain gives just the bare name.
                sDomain = Info.Domain & "\"
            End If
            ' Workgroup is checked second and overwrites Domain when both are non-blank, e.g.
            ' Domain "CORP", Workgroup "WG" gives "WG\".
            If Info.Workgroup.Trim() <> "" Then
                sDomain = Info.Workgroup & "\"
            End If

            'Daten prüfen
            If sComputerGUID.Trim() = "" Then
                Return -89
            End If
            If _Cloud Is Nothing Then
                Return -88
            End If

        Catch Ex As Exception
            _LastExceptionMessage = Ex.Message
            Return -84
        End Try

        ' Proxy, URL and timeout are applied to the shared _Cloud client on every call, so changed
        ' Proxy or ServerURL settings take effect on the next registration.
        Try

            'Proxy
            _Cloud.Proxy = Proxy.Proxy

            'Webservice 
            _Cloud.Url = ServerURL
            _Cloud.Timeout = 500000

        Catch Ex As Exception
            _LastExceptionMessage = Ex.Message
            Return -87
        End Try

        Try
            sComputerName = Environment.MachineName
        Catch Ex As Exception
            _LastExceptionMessage = Ex.Message
            Return -86
        End Try


        'Synchronisation über Webservice starten
        Try
            ' The computer is sent as "DOMAIN\NAME", e.g. "WG\PC01", together with the GUID; the
            ' final argument is always passed empty.
            ComputerID = _Cloud.InsertComputerToCloud(UserName, Password, sComputerGUID, sDomain & sComputerName, "")

            Return ComputerID

        Catch Ex As Exception
            _LastExceptionMessage = Ex.Message
            Return -85
        End Try

    End Function

#End Region


#Region "Cloud: Eventhandler"

    ''' <summary>
    ''' Each pre-check failure uses its own _SyncErrorNumber: -1 no web connection, -2 bad login, -3
    ''' no connection object, -4 open failed, -5 unsupported DBMS, -6 date defaults failed, -7 close
    ''' failed, -9 any other exception inside the main Try.
    ''' </summary>
    Private Sub DoWork()

		Dim UserID As Integer

        ' --- Synchronisation-Webserver überprüfen, falls noch nicht überprüft
        If (_IsCheckWebConnection) Then
            If (Not CheckWebConnection(Proxy)) Then
                _HasWebConnection = False
                _SyncErrorMessage = "Es ist keine Internetverbindung vorhanden."
                _SyncErrorNumber = -1
                _SyncErrorSource = "DoWork"
                RaiseEvent SyncErrorIntern()
                SyncStop()
                Return
            Else
                _HasWebConnection = True
                _IsCheckWebConnection = False
            End If
        Else
            _HasWebConnection = True
        End If

        ' --- Benutzerdaten prüfen
        UserID = CheckLoginData(_ServerUserName, _ServerPassword)
        ' Any result below 1 counts as invalid, and the code is put into the message so the caller
        ' can see which value came back, e.g. 0 or a negative number.
        If (UserID < 1) Then
            _SyncErrorMessage = "Es wurden keine gültigen Cloud-Benutzer-Daten verwendet (Fehlercode: " & UserID & ")."
            _SyncErrorNumber = -2
            _SyncErrorSource = "DoWork"
            RaiseEvent SyncErrorIntern()
            SyncStop()
            Return
        End If

        ' The login check above sits outside this Try, so an exception from CheckLoginData is not
        ' turned into error -9.
        Try

			' --- Synchronisation starten
			If (_SyncStatus <> eSyncStatus.IsStarted) Then Return

			' The counters are reset only after all checks up to this point pass, so they describe
			' the current run.
			_NumDownloaded = 0
			_NumUploaded = 0

            ' --- DB-Verbindung prüfen
            If (_App.Database.OLEDBConnection Is Nothing) Then
                _SyncErrorMessage = "Es ist keine Datenbankverbindung vorhanden."
                _SyncErrorNumber = -3
                _SyncErrorSource = "DoWork"
                RaiseEvent SyncErrorIntern()
                SyncStop()
                Return
            End If
            ' Only the Closed state leads to an Open call; a connection in any other state is used
            ' as it is.
            If (_App.Database.OLEDBConnection.State = ConnectionState.Closed) Then
                Try
                    _App.Database.OLEDBConnection.Open()
                Catch Ex As Exception
                    _SyncErrorMessage = Ex.Message
                    _SyncErrorNumber = -4
                    _SyncErrorSource = "DoWork"
                    RaiseEvent SyncErrorIntern()
                    SyncStop()
                    Return
                End Try
            End If

            ' --- DB-System bestimmen
            If (DBMS(_App.Database.OLEDBConnection) = eDBMS.eUnbekannt) Then
                _SyncErrorMessage = "Das Datenbanksystem wird nicht unterstützt."
                _SyncErrorNumber = -5
                _SyncErrorSource = "DoWork"
                RaiseEvent SyncErrorIntern()
                SyncStop()
                Return
            End If

            ' --- Standardwerte für die Änderungs- und Erstellungsdaten
            If (Not ReplaceEmptyChangeDates()) Then
                _SyncErrorMessage = "Die Standardwerte für Date_Changed konnten nicht gesetzt werden."
                _SyncErrorNumber = -6
                _SyncErrorSource = "DoWork"
                RaiseEvent SyncErrorIntern()
                SyncStop()
                Return
            End If

            ' --- Log-Eintrag Start der Synchronisation
            LogActionIntern("Synchronisation gestartet")
            ' _IsStopped is cleared only after the start is logged. Every later step checks it, so
            ' once a step sets the flag, all remaining steps are skipped and the run ends in the
            ' Else branch below. Maintenance and the deleted-items check each run twice, once
            ' before and once after the uploads and downloads.
            _IsStopped = False

            ' --- Durchführung Datenbank-Pflege
            If (Not _IsStopped) Then DoDataMaintenance()

            ' --- Lokal GELÖSCHTE Datensätze in die Cloud hochladen
            If (Not _IsStopped) Then UploadDeletedDataToCloud()

            ' --- Cloud-Datensätze löschen, die sich im Netz nach der letzten Synchronisation GELÖSCHT worden sind
            If (Not _IsStopped) Then CheckForDeletedItems()

            ' --- Lokal NEUE und VERÄNDERTE Datensätze in die Cloud hochladen
            If (Not _IsStopped) Then
                ' When the init step returns False, the upload is skipped without an error and the
                ' download still runs.
                If (UploadDataToCloudInit()) Then
                    If (Not _IsStopped) Then UploadDataToCloud()
                End If
            End If

            ' --- Cloud-Datensätze (NEU/VERÄNDERT) in die lokale Datenbank synchronisieren
            If (Not _IsStopped) Then DownloadDataFromCloud()

            ' --- Cloud-Datensätze löschen, die sich im Netz nach der letzten Synchronisation GELÖSCHT worden sind
            If (Not _IsStopped) Then CheckForDeletedItems()

            ' --- Lokal nicht in der Cloud vorhandene Datensätze (NEU/VERÄNDERT) ermitteln
            If (Not _IsStopped) Then CheckForMissingItems()

            ' --- Durchführung Datenbank-Pflege
            If (Not _IsStopped) Then DoDataMaintenance()

            ' --- Log-Eintrag Ende der Synchronisation
            If (Not _IsStopped) Then
                LogActionIntern("Synchronisation fertiggestellt")
	
				' The status returns to NoAction only after a run that was not stopped; a stopped
				' run goes through SyncStop instead.
				SetNewSyncStatus(eSyncStatus.NoAction)

			Else
				SyncStop()
				Return
			End If

			' --- Freisetzen
			Try
				' The connection is closed only after a full successful run; the early exits above
				' leave it as it was.
				_App.Database.CloseConnection()
			Catch ex As Exception
				_SyncErrorMessage = ex.Message
				_SyncErrorNumber = -7
				_SyncErrorSource = "DoWork"
				RaiseEvent SyncErrorIntern()
				SyncStop()
				Return
			End Try

		Catch ex As Exception
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = -9
            _SyncErrorSource = "DoWork"
            RaiseEvent SyncErrorIntern()
            SyncStop()
        End Try
	End Sub

	''' <summary>
	''' Sets NULL Date_Create to the current time in 12 tables and NULL Date_Changed in those same
	''' 12 plus tblFiles. Each statement is committed on its own with no transaction, so a failure
	''' partway keeps the updates done before it. Now is read again for every statement, so the
	''' stored times can differ slightly. On failure it raises its own SyncErrorIntern with number
	''' 0; DoWork then replaces the message with its -6 text and raises the event a second time.
	''' </summary>
	Private Function ReplaceEmptyChangeDates() As Boolean

		Dim oCmd As OleDb.OleDbCommand = Nothing

		Try

			' The command texts depend on the open connection, because FormatDate is given it to
			' format the date literal.
			If (Not _App.Database.IsConnectionOpen()) Then _App.Database.OLEDBConnection.Open()

			' --- Date_Create
			oCmd = New OleDb.OleDbCommand("UPDATE tblAtlas SET Date_Create=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Create IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblAufnahme SET Date_Create=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Create IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblBeobachter SET Date_Create=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Create IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblDaten SET Date_Create=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Create IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblFFHBewertung SET Date_Create=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Create IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblLiteratur SET Date_Create=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Create IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblGeometrie SET Date_Create=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Create IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblHerkunft SET Date_Create=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Create IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblMonitoringDaten SET Date_Create=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Create IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblSammlung SET Date_Create=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Create IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblDatenbankherkunft SET Date_Create=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Create IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblLockStatus SET Date_Create=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Create IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()

			' --- Date_Changed
			oCmd = New OleDb.OleDbCommand("UPDATE tblAtlas SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Changed IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblAufnahme SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Changed IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblBeobachter SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Changed IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblDaten SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Changed IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblFFHBewertung SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Changed IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblLiteratur SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Changed IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblGeometrie SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Changed IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblHerkunft SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Changed IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblMonitoringDaten SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Changed IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblSammlung SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Changed IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblDatenbankherkunft SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Changed IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblLockStatus SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Changed IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()
			oCmd = New OleDb.OleDbCommand("UPDATE tblFiles SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False, False) & " WHERE Date_Changed IS NULL", _App.Database.OLEDBConnection)
			oCmd.ExecuteNonQuery()

			Return True

		Catch ex As Exception

			_SyncErrorMessage = ex.Message
			_SyncErrorNumber = 0
			' Each command is executed right after it is built, so oCmd holds the failing SQL; it
			' is Nothing only if opening the connection failed.
			If (Not oCmd Is Nothing) Then
				If (oCmd.CommandText.Trim() <> "") Then
					_SyncErrorSource = "ReplaceEmptyChangeDates: " & oCmd.CommandText.Trim()
				Else
					_SyncErrorSource = "ReplaceEmptyChangeDates"
				End If
			Else
				_SyncErrorSource = "ReplaceEmptyChangeDates"
			End If
			RaiseEvent SyncErrorIntern()
			Return False

		End Try

	End Function

	''' <summary>
	''' Only the field changes here; no event is raised, and an unchanged status is left alone.
	''' </summary>
	Private Sub SetNewSyncStatus(ByVal NewStatus As eSyncStatus)

		Try

			' --- Verändert?
			If (_SyncStatus <> NewStatus) Then
				_SyncStatus = NewStatus
			End If

		Catch ex As Exception

			_SyncErrorMessage = ex.Message
			_SyncErrorNumber = 0
			_SyncErrorSource = "SetNewSyncStatus"
			RaiseEvent SyncErrorIntern()

		End Try

	End Sub

	''' <summary>
	''' Pushes Flag_Service=1 up the geometry tree, one parent level per pass. The loop relies on
	''' Execute returning the number of rows changed and ends when a pass changes none. Example:
	''' child flagged 1, parent and grandparent 0. Pass 1 marks the parent, pass 2 marks the
	''' grandparent, and pass 3 changes 0 rows and stops. The loop always ends, because a row is
	''' only set from NULL or 0 to 1 and never changes back. Geometries that have a lock entry with
	''' ID_Locktype&gt;0 are never marked, and the chain stops at them.
	''' </summary>
	Private Sub SetFlagServiceForGeometrieParents()

        Dim Count As Integer

        Try

            ' --- DB-Verbindung prüfen
            If (Not _App.Database.IsConnectionOpen()) Then _App.Database.OLEDBConnection.Open()

            Do

                ' --- Bei den offenen Eltern-Geometrien das Flag Flag_Service = 1 setzen
                Count = _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET Flag_Service=1 WHERE GUID_Ort IN (SELECT DISTINCT GUID_Parent FROM tblGeometrie WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=" & eEntity.geometrie & " AND ID_Locktype>0)", _CommandTimeOut, _App.Database.OLEDBTransaction)

            Loop While Count > 0

        Catch ex As Exception

            ' Errors go to the event only and nothing is returned, so the caller cannot tell from
            ' the call whether the loop finished.
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "SetFlagServiceForGeometrieParents"
            RaiseEvent SyncErrorIntern()

        End Try

    End Sub


#End Region


End Class
