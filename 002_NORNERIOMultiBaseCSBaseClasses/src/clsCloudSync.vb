' Runs one synchronisation pass between the local database and a cloud service, and reports its
' progress through timestamped logs and events. StartSync checks that no pass is running, prepares
' the web file transfer object, and calls DoWork synchronously. DoWork checks the web connection,
' the login, the client version, the table version and the database connection, and stops at the
' first failure with its own error code. It then runs upload, deletion, download and missing-item
' phases as CloudModus allows, checking _IsStopped between phases. The lazily built service and
' function objects get their settings again from this class each time they are read, so property
' changes take effect on their next use.
#Region "Imports"

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.Tables


#End Region  ' Imports

#Region "Namespace"

#End Region  ' Namespace


Partial Public Class clsCloudSync
    Implements System.IDisposable

#Region "Mitglieder"

#Region "Mitglieder privat"

    Private _App As clsApplication

    ''' <summary>
    ''' Created in the constructor with the default command timeout; later CommandTimeOut changes
    ''' are not copied to it here.
    ''' </summary>
    Private _CloudTables As clsCloudTables
    ''' <summary>
    ''' Replaced in the constructor by the application's proxy settings, so this initial instance
    ''' only matters until then.
    ''' </summary>
    Private _Proxy As New clsProxyProperties

    ''' <summary>
    ''' Guards against re-entry: StartSync refuses to run unless this is NoAction, and SyncStop or a
    ''' completed DoWork sets it back.
    ''' </summary>
    Private _SyncStatus As eSyncStatus = eSyncStatus.NoAction
    ''' <summary>
    ''' Holds the table currently being sent.
    ''' </summary>
    Private _SendingTable As clsCloudTables.eCloudTables

    ''' <summary>
    ''' Counters for the current pass; DoWork sets the upload and download counts to zero once all
    ''' pre-checks pass.
    ''' </summary>
    Private _NumToUpload As Integer = 0
    Private _NumUploaded As Integer = 0
    Private _NumDownloaded As Integer = 0

    ''' <summary>
    ''' Checked between the DoWork phases; once it is true, no further phase starts and the pass
    ''' ends through SyncStop.
    ''' </summary>
    Private _IsStopped As Boolean = False
    Private _IsCheckWebConnection As Boolean = True
    '
    Private _LogDetails As New List(Of String)
    ''' <summary>
    ''' Each entry is prefixed with the date and the time to the minute, as in "05.03.2024 14:07:
    ''' text", built by LogActionIntern, LogDetailIntern and LogError.
    ''' </summary>
    Private _Logs As New List(Of String)
    Private _Errors As New List(Of String)

    Private _IsSyncAllMasterData As Boolean = False
    Private _IsSyncAllGeometrie As Boolean = False
    Private _IsSyncAllMonitoring As Boolean = False
    Private _IsSyncAllAufnahme As Boolean = False
    Private _IsSyncAllDaten As Boolean = False
    Private _IsSyncAllFiles As Boolean = False

    Private _UploadFilesToCloud As Boolean = True

    Private _IsUseInternTransactions As Boolean = True

    Private _MaxSendFilesBytes As Integer = 1000000
    Private _CommandTimeOut As Integer = 300

    Private _PicturePath As String = ""
    Private _CloudModus As eCloudModus = eCloudModus.Synchronisation

#End Region  ' Mitglieder privat

#End Region  ' Mitglieder

#Region "Klassen"
    ''' <summary>
    ''' Declared WithEvents so that handlers with Handles clauses elsewhere in the class can receive
    ''' events from these objects.
    ''' </summary>
    Private WithEvents _CloudService As clsCloudService = Nothing
    Private WithEvents _CloudFunctions As clsCloudFunctions = Nothing
    Private WithEvents _DataMaintenance As clsDataMaintenance = Nothing
#End Region  ' Klassen

#Region "Events"

    Public Event SyncError As SyncErrorEventHandler
    Public Event LogAction As LogActionEventHandler
    Public Event LogDetail As LogDetailEventHandler

#End Region  ' Events

#Region "Eigenschaften"

    Public Property Proxy() As clsProxyProperties
        Get
            Return _Proxy
        End Get
        Set(ByVal Value As clsProxyProperties)
            _Proxy = Value
        End Set
    End Property

    Public ReadOnly Property CloudTables() As clsCloudTables
        Get
            Return _CloudTables
        End Get
    End Property


#Region "Klassen"
    '
    Private ReadOnly Property CloudService() As clsCloudService
        Get
            ' Created on first read, then set up again on every read, so a new Proxy or
            ' IsCheckWebConnection value reaches the service on its next use.
            If _CloudService Is Nothing Then _CloudService = New clsCloudService(Application)
            With _CloudService
                .IsForSync = True
                .IsQueryLogin = False
                .Proxy = _Proxy
                .IsCheckWebConnection = _IsCheckWebConnection
            End With
            Return _CloudService
        End Get
    End Property

    Private ReadOnly Property CloudFunctions() As clsCloudFunctions
        Get
            ' Set up again on every read like CloudService, so the current CommandTimeOut is
            ' passed along each time the object is used.
            If _CloudFunctions Is Nothing Then _CloudFunctions = New clsCloudFunctions(Application)
            With _CloudFunctions
                .CommandTimeOut = CommandTimeOut
                .DoDeleteData = True
                .CanDisableLockStatus = True

                .SetDateServiceDownload = True
                .SetFlagServiceDownload = True
                .SetFlagLastImport = False

                ' Every Changed* flag below is set to true, so the functions object treats all
                ' listed entity groups as changed.
                .CloudWorkModus = clsEnums.eCloudWorkModus.Sync
                .GUID_Import = ""

                .ChangedAtlas = True
                .ChangedAufnahmen = True
                .ChangedBeobachter = True
                .ChangedBeobachtungen = True
                .ChangedHerkunft = True
                .ChangedLiteratur = True
                .ChangedOrte = True
                .ChangedRegionen = True
                .ChangedSammlung = True
            End With
            Return _CloudFunctions
        End Get
    End Property

    Private ReadOnly Property DataMaintenance() As clsDataMaintenance
        Get
            ' Created with the application only; unlike the other two objects, it gets no settings
            ' from this class on later reads.
            If _DataMaintenance Is Nothing Then _DataMaintenance = New clsDataMaintenance(_App)
            Return _DataMaintenance
        End Get
    End Property
#End Region  ' Klassen

    Public Property CloudModus() As eCloudModus
        Get
            Return _CloudModus
        End Get
        Set(ByVal Value As eCloudModus)
            _CloudModus = Value
        End Set
    End Property

    Public Property CommandTimeOut() As Integer
        Get
            Return _CommandTimeOut
        End Get
        Set(ByVal Value As Integer)
            _CommandTimeOut = Value
        End Set
    End Property

    Public Property MaxSendFilesBytes() As Integer
        Get
            Return _MaxSendFilesBytes
        End Get
        Set(value As Integer)
            _MaxSendFilesBytes = value
        End Set
    End Property

    Public Property IsUploadFilesToCloud() As Boolean
        Get
            Return _UploadFilesToCloud
        End Get
        Set(ByVal Value As Boolean)
            _UploadFilesToCloud = Value
        End Set
    End Property

    Public Property IsSyncAllGeometrie() As Boolean
        Get
            Return _IsSyncAllGeometrie
        End Get
        Set(ByVal Value As Boolean)
            _IsSyncAllGeometrie = Value
        End Set
    End Property

    Public Property IsSyncAllMonitoring() As Boolean
        Get
            Return _IsSyncAllMonitoring
        End Get
        Set(ByVal Value As Boolean)
            _IsSyncAllMonitoring = Value
        End Set
    End Property

    Public Property IsSyncAllAufnahme() As Boolean
        Get
            Return _IsSyncAllAufnahme
        End Get
        Set(ByVal Value As Boolean)
            _IsSyncAllAufnahme = Value
        End Set
    End Property

    Public Property IsSyncAllDaten() As Boolean
        Get
            Return _IsSyncAllDaten
        End Get
        Set(ByVal Value As Boolean)
            _IsSyncAllDaten = Value
        End Set
    End Property

    Public Property IsSyncAllMasterData() As Boolean
        Get
            Return _IsSyncAllMasterData
        End Get
        Set(ByVal Value As Boolean)
            _IsSyncAllMasterData = Value
        End Set
    End Property

    Public Property IsSyncAllFiles() As Boolean
        Get
            Return _IsSyncAllFiles
        End Get
        Set(ByVal Value As Boolean)
            _IsSyncAllFiles = Value
        End Set
    End Property

    Public Property IsCheckWebConnection() As Boolean
        Get
            Return _IsCheckWebConnection
        End Get
        Set(ByVal Value As Boolean)
            _IsCheckWebConnection = Value
        End Set
    End Property

    Public Property IsStopped() As Boolean
        Get
            Return _IsStopped
        End Get
        Set(ByVal Value As Boolean)
            _IsStopped = Value
            ' Forwards the cancel request only to a maintenance object that already exists; one
            ' created later does not receive this value here.
            If _DataMaintenance IsNot Nothing Then _DataMaintenance.CancelRequested = Value
        End Set
    End Property

    Public ReadOnly Property SyncStatus() As eSyncStatus
        Get
            Return _SyncStatus
        End Get
    End Property

    Public Property Account_UserName() As String
        Get
            ' The CloudService getter creates the service when needed, so reading these account
            ' values also creates it.
            If CloudService Is Nothing Then Return ""
            Return CloudService.Username
        End Get
        Set(ByVal Value As String)
            If CloudService Is Nothing Then Exit Property
            CloudService.Username = Value
        End Set
    End Property

    Public Property PicturePath() As String
        Get
            Return _PicturePath
        End Get
        Set(ByVal Value As String)
            ' Stored trimmed, so leading or trailing blanks in a path are dropped.
            _PicturePath = Value.Trim
        End Set
    End Property

    Public Property Account_Password() As String
        Get
            If CloudService Is Nothing Then Return ""
            Return CloudService.Password
        End Get
        Set(ByVal Value As String)
            If CloudService Is Nothing Then Exit Property
            CloudService.Password = Value
        End Set
    End Property

    Public Property ServerURL() As String
        Get
            If CloudService Is Nothing Then Return ""
            Return CloudService.ServerURL
        End Get
        Set(ByVal Value As String)
            If CloudService Is Nothing Then Exit Property
            CloudService.ServerURL = Value
        End Set
    End Property

    Public ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property

    Public Function CanUploadData() As Boolean
        Return CloudService.CanUploadData
    End Function

    Public Function CanDownloadData() As Boolean
        Return CloudService.CanDownloadData
    End Function

    Public Function CloudLimitReached() As Boolean
        Return CloudService.CloudLimitReached
    End Function

    Public Function GetCloudName() As String
        Return CloudService.GetCloudName
    End Function

    Public Function GetNumInCloud(Optional TableName As String = "") As Integer
        Return CloudService.GetNumInCloud(TableName)
    End Function

    Public ReadOnly Property NumUploaded() As Integer
        Get
            Return _NumUploaded
        End Get
    End Property

    Public ReadOnly Property NumDownloaded() As Integer
        Get
            Return _NumDownloaded
        End Get
    End Property

#End Region  ' Eigenschaften

#Region "Konstruktoren und Destruktor"

    Public Sub New(ByVal Application As clsApplication)

        ' ServicePointManager is process-wide, so this certificate callback applies to every HTTPS
        ' request in the process, not only to this sync.
        System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf Standard.Components.clsGlobalFunctions.ValidateCertificate

        _SyncStatus = eSyncStatus.NoAction

        _App = Application
        ' Takes the proxy from the application's settings, so the Proxy property starts with the
        ' application's values.
        _Proxy = _App.Proxy.Proxy

        _CloudTables = New clsCloudTables(_App)
        ' Copies the default of 300 at construction time, because CommandTimeOut cannot yet have
        ' been set by a caller.
        _CloudTables.CommandTimeOut = _CommandTimeOut

        _DataMaintenance = Nothing

    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
    End Sub

#End Region  ' Konstruktoren und Destruktor

#Region "Methoden"

    '
    Public Function GetErrorCodeText(ByVal ErrCode As Integer) As String
        Return CloudService.GetErrorCodeText(ErrCode)
    End Function

    Public Function CheckLoginData(Optional ByRef ErrMsg As String = "") As Integer
        ' Returns -96 with a German message when the optional connection test fails; otherwise the
        ' service's own login code is returned, which DoWork treats as invalid when it is below 1.
        If IsCheckWebConnection Then
            If Not Standard.Components.clsGlobalFunctions.CheckWebConnection(Proxy, CloudService.ServerURL) Then
                ErrMsg = "Es ist keine Internetverbindung vorhanden."
                Return -96
            End If
        End If

        Return CloudService.CheckLoginData(ErrMsg)
    End Function

    Public Function CheckVersion(Version_Major As Integer, Version_Minor As Integer, Version_Build As Integer) As Boolean
        Return CloudService.CheckVersion(Version_Major, Version_Minor, Version_Build)
    End Function

    Public Function StartSync() As Boolean

        ' A second call while a pass is running returns False at once and changes nothing.
        If _SyncStatus <> eSyncStatus.NoAction Then Return False

        SetNewSyncStatus(eSyncStatus.IsStarted)
        If Application IsNot Nothing Then
            ' Resets the web file transfer object and clears its stop request, so a pass stopped
            ' earlier does not block the file transfers of this one.
            Application.NetObjects.FilesWeb.ResetConnection()
            Application.NetObjects.FilesWeb.StopRequested = False
            Application.NetObjects.FilesWeb.Enabled = True
        End If


        ' DoWork runs on the calling thread, so StartSync returns only after the pass ends; True
        ' means only that it started, and failures are reported through SyncError and the logs.
        DoWork()

        Return True

    End Function

    Private Sub SyncStop()
        If Application IsNot Nothing Then
            ' Stops and disables file transfers before the status is set back, so no transfer
            ' keeps running once the status shows no action.
            Application.NetObjects.FilesWeb.StopRequested = True
            Application.NetObjects.FilesWeb.Enabled = False
        End If

        SetNewSyncStatus(eSyncStatus.NoAction)
        ' The null-conditional calls let SyncStop run even when there is no application or
        ' database object.
        _App?.Database?.CloseConnection()
    End Sub

    Private Sub LogActionIntern(ByVal sLog As String)
        _Logs.Add(Now.ToString("dd.MM.yyyy") + " " + Now.ToString("HH:mm") & ": " & sLog)
        ' The event gets the raw text, while the stored entry carries the timestamp.
        RaiseEvent LogAction(sLog)
    End Sub

    Private Sub LogDetailIntern(ByVal sLog As String)
        _LogDetails.Add(Now.ToString("dd.MM.yyyy") + " " + Now.ToString("HH:mm") & ": " & sLog)
        RaiseEvent LogDetail(sLog)
    End Sub

    Private Sub LogError(ByVal ErrText As String,
                         Optional ByVal MethodTitle As String = "",
                         Optional ByVal ErrNumber As Integer = -99,
                         Optional ByVal DebugInfo As String = "")
        ' Debug information is added to the text before logging, so it appears in both the action
        ' log and the error list.
        If DebugInfo.Trim <> "" Then
            ErrText = ErrText + "; DebugInfo: " + DebugInfo.Trim
        End If
        ' Every error is also written to the action log with an "ERROR: " prefix, so listeners of
        ' LogAction see it as well.
        LogActionIntern("ERROR: " & ErrText)

        If MethodTitle.Trim = "" Then
            ' -99 is the default meaning that no code was given, so no code suffix is added;
            ' LogError("x", "DoWork", -3) stores "...: ERR(DoWork): x (Fehlercode: -3)" and raises
            ' SyncError(-3, "DoWork: x").
            If ErrNumber = -99 Then
                _Errors.Add(Now.ToString("dd.MM.yyyy") + " " + Now.ToString("HH:mm") & ": ERR: " & ErrText)
            Else
                _Errors.Add(Now.ToString("dd.MM.yyyy") + " " + Now.ToString("HH:mm") & ": ERR: " & ErrText + " " +
                            "(Fehlercode: " & ErrNumber.ToString & ")")
            End If
            RaiseEvent SyncError(ErrNumber, ErrText)
        Else
            If ErrNumber = -99 Then
                _Errors.Add(Now.ToString("dd.MM.yyyy") + " " + Now.ToString("HH:mm") & ": ERR(" & MethodTitle.Trim & "): " & ErrText)
            Else
                _Errors.Add(Now.ToString("dd.MM.yyyy") + " " + Now.ToString("HH:mm") & ": ERR(" & MethodTitle.Trim & "): " & ErrText + " " +
                            "(Fehlercode: " & ErrNumber.ToString & ")")
            End If
            RaiseEvent SyncError(ErrNumber, MethodTitle.Trim & ": " & ErrText)
        End If
    End Sub

#Region "Simultanarbeit"

    Private Sub DoWork()
        Dim Errnummer As Integer
        Dim ErrMsg As String = ""
        Dim FalscheVersion As Boolean

        ' A stop requested before the pass began ends it here, and the status goes back to
        ' NoAction.
        If _IsStopped Then
            SyncStop()
            Exit Sub
        End If

        If Not CloudService.HasWebConnection Then
            LogError("Es ist keine Internetverbindung vorhanden.", "DoWork", -1)
            SyncStop()
            Exit Sub
        End If

        ' The pre-checks run in a fixed order, each with its own code: no connection -1, bad login
        ' -2, outdated client -10, outdated tables -11, no connection object -3, open failed -4,
        ' unknown DBMS -5.
        Errnummer = CloudService.CheckLoginData(ErrMsg)
        If Errnummer < 1 Then
            LogError("Es wurden keine gültigen Cloud-Benutzer-Daten verwendet (Fehlercode: " & Errnummer & ", " &
                     "Fehlermeldung: " & ErrMsg & ").", "DoWork", -2)
            SyncStop()
            Exit Sub
        End If

        If CloudService.HasWebConnection Then
            FalscheVersion = CloudService.CheckVersion(_App.Version.Version_Major, _App.Version.Version_Minor, _App.Version.Version_Build)
            ' A False result from the version check is reported as an outdated client and aborts
            ' the pass.
            If Not FalscheVersion Then
                LogError("Ihre MultiBaseCS Version ist veraltet. " &
                         "Bitte aktualisieren Sie Ihre MultiBaseCS Installation.", "DoWork", -10)
                SyncStop()
                Exit Sub
            End If
        End If

        ' A database whose table version is below the version the application expects is refused,
        ' and the message names the machine and the database.
        If _App.Database.DataBaseTableVersion < _App.Database.ApplicationTableVersion Then
            LogError("Die Tabellenversion Ihrer MultiBaseCS-Datenbank ist veraltet. " &
                     "Bitte konvertieren Sie zunächst die Datenbank mit der aktuellen MultiBaseCS-Version." & " (" & _App.Database.DataBaseMachineName & "\" & _App.Database.DataBaseName & ")", "DoWork", -11)
            SyncStop()
            Exit Sub
        End If
        ' Leaves without SyncStop when the status is no longer IsStarted, so the status is not
        ' reset here.
        If _SyncStatus <> eSyncStatus.IsStarted Then Exit Sub

        _NumDownloaded = 0
        _NumUploaded = 0

        If _App.Database.OLEDBConnection Is Nothing Then
            LogError("Es ist keine Datenbankverbindung vorhanden.", "DoWork", -3)
            SyncStop()
            Exit Sub
        End If

        ' Only a closed connection is opened here; an open failure is reported with code -4 and
        ' the exception text.
        If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then
            Try
                _App.Database.OLEDBConnection.Open()
            Catch ex As Exception
                LogError(ex.Message, "DoWork", -4)
                SyncStop()
                Exit Sub
            End Try
        End If
        If Standard.Components.clsGlobalFunctions.DBMS(_App.Database.OLEDBConnection) = eDBMS.eUnbekannt Then
            LogError("Das Datenbanksystem wird nicht unterstützt.", "DoWork", -5)
            SyncStop()
            Exit Sub
        End If

        ' Empty creation and change dates are filled in before any transfer; the pass is aborted
        ' if that fails.
        If Not ReplaceEmptyChangeDates() Then
            SyncStop()
            Exit Sub
        End If

        LogActionIntern("Synchronisation gestartet")
        ' Clears the stop flag so that the phase checks below start from a running state.
        _IsStopped = False

        If _IsStopped = False Then
            DoDataMaintenance(False, False)
        End If

        ' Syncro nur für Liste mit Seriennummern
        CloudFunctions.CanSyncUser = False
        ' Reset to false first, then taken from the service, so the value from an earlier pass is
        ' never kept.
        CloudFunctions.CanSyncUser = CloudService.CanSyncUser

        ' OnlyDownload skips both upload phases, and OnlyUpload skips all download-side phases;
        ' Synchronisation runs every phase.
        If _IsStopped = False And Not _CloudModus = eCloudModus.OnlyDownload Then UploadDeletedDataToCloud()

        ' Deleted items are checked both before the upload and again after the download.
        If _IsStopped = False And Not _CloudModus = eCloudModus.OnlyUpload Then CheckForDeletedItems()

        If _IsStopped = False And Not _CloudModus = eCloudModus.OnlyDownload Then
            ' The upload itself runs only when its initialisation succeeds.
            If UploadDataToCloudInit() Then
                If _IsStopped = False Then
                    If _CloudModus = eCloudModus.OnlyDownload Then

                    Else
                        UploadDataToCloud()
                    End If
                End If
            End If
        End If

        If _IsStopped = False And Not _CloudModus = eCloudModus.OnlyUpload Then DownloadDataFromCloud()

        If _IsStopped = False And Not _CloudModus = eCloudModus.OnlyUpload Then CheckForDeletedItems()

        If _IsStopped = False And Not _CloudModus = eCloudModus.OnlyUpload Then CheckForMissingItems()

        ' A pass that finishes without a stop request disables file transfers and sets the status
        ' back directly; a stopped pass goes through SyncStop.
        If _IsStopped = False Then
            If Application IsNot Nothing Then
                Application.NetObjects.FilesWeb.StopRequested = True
                Application.NetObjects.FilesWeb.Enabled = False
            End If

            LogActionIntern("Synchronisation fertiggestellt")
            SetNewSyncStatus(eSyncStatus.NoAction)
        Else
            SyncStop()
        End If

        ' The database connection is closed at the end of every pass that gets this far, whether
        ' or not it was stopped.
        _App.Database.CloseConnection()

    End Sub

    Private Function ReplaceEmptyChangeDates() As Boolean
        ' Loops over every table that clsTables lists; for each one, the creation and change date
        ' columns are handled separately.
        Dim _Tabellen As New clsTables
        Dim sTable As String = ""

        Try
            If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()


            For x As Integer = 0 To _Tabellen.Count - 1

                sTable = _Tabellen.Table(x).TableName

                ' Only tables that have the column are updated; rows where it is NULL get the
                ' current time, formatted for the connected database system.
                If _App.NetObjects.Access.ExistField(_App.Database.OLEDBConnection, sTable, "Date_Create", _App.Database.OLEDBTransaction) Then
                    _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, sTable, "Date_Create", Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 2500, 0, _App.Database.OLEDBTransaction, Nothing, True)
                End If

                If _App.NetObjects.Access.ExistField(_App.Database.OLEDBConnection, sTable, "Date_Changed", _App.Database.OLEDBTransaction) Then
                    _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, sTable, "Date_Changed", Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 2500, 0, _App.Database.OLEDBTransaction, Nothing, True)
                End If
            Next

            Return True

        Catch ex As Exception
            ' The table being processed is named in the method title, so the log shows where the
            ' update failed; the caller then aborts the pass.
            LogError(ex.Message, "ReplaceEmptyChangeDates (Tabelle: " & sTable & ")", 0)
            Return False
        End Try
    End Function

    Private Sub SetNewSyncStatus(ByVal NewStatus As eSyncStatus)
        ' Only changes the stored value; no event is raised for a status change.
        If _SyncStatus = NewStatus Then Exit Sub
        _SyncStatus = NewStatus
    End Sub

#End Region  ' Simultanarbeit

#Region "Überschreibungsfunktionen"

    Private Sub SetFlagServiceForRegionParents()
        Dim ErrCode As Integer

        Try
            If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()
            ' Each pass flags the still unflagged parents of flagged regions and clears their
            ' upload date. The loop repeats while Execute returns a value above zero; if that
            ' value is the number of changed rows, a flagged leaf flags its parent in pass one,
            ' the grandparent in pass two, and pass three changes nothing and ends the loop.
            Do
                ErrCode = _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblRegionen " &
                                                         "SET Flag_Service=" & Standard.Components.clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL " &
                                                         "WHERE GUID_Region IN (SELECT DISTINCT GUID_Parent FROM tblRegionen WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", _CommandTimeOut, _App.Database.OLEDBTransaction, True)
            Loop While ErrCode > 0
        Catch ex As Exception
            ' The exception is logged with code 0 and not passed on, so the caller continues after
            ' a failure here.
            LogError(ex.Message, "SetFlagServiceForRegionParents", 0)
        End Try
    End Sub

    Private Sub SetFlagServiceForGeometrieParents()
        Dim ErrCode As Integer

        Try
            If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()
            ' Works like the region version, walking the geometry parent chain upward, but skips
            ' parents that tblLockStatus lists with a lock type above zero for this entity.
            Do
                ErrCode = _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblGeometrie " &
                                                         "SET Flag_Service=" & Standard.Components.clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL " &
                                                         "WHERE GUID_Ort IN (SELECT DISTINCT GUID_Parent FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", _CommandTimeOut, _App.Database.OLEDBTransaction, True)
            Loop While ErrCode > 0
        Catch ex As Exception
            LogError(ex.Message, "SetFlagServiceForGeometrieParents", 0)
        End Try
    End Sub

#End Region

#End Region  ' Methoden

End Class  ' clsCloudSync
