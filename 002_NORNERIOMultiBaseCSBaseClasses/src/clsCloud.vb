' Wraps a web-service client (_Cloud) for cloud synchronisation and keeps the settings, status,
' counters and logs that go with it. The account calls (CanUploadData, CanDownloadData,
' CloudLimitReached, GetCloudName, CheckLoginData) share one pattern: an optional one-time
' web-connection probe, then Proxy, Url and Timeout are applied to _Cloud, and the service is
' called. The last three of these first register the computer through InsertComputerToCloud and go
' on only when that returns 1. StartSync moves _SyncStatus away from NoAction, configures the
' client and runs DoWork. Failures are written to the _SyncError* fields before SyncErrorIntern is
' raised. Log and error texts build up in three lists, which are exposed either as pipe-joined
' strings or as the live lists.
Imports System
Imports System.Data.OleDb
Imports System.Text
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports NORNERIO.MultiBaseCS.BaseClasses.MBCS_Cloud_Web
Imports NORNERIO.MultiBaseCS.BaseClasses.clsDataMaintenance
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Partial Public Class clsCloud
    Implements IDisposable

#Region "Members"
    ''' <summary>
    ''' Application context whose Database connection is used by IsGUIDDatenDeleted and closed by
    ''' SyncStop; it is replaced through the Application property.
    ''' </summary>
    Private _App As New clsApplication

    ''' <summary>
    ''' Created only in the Application setter, so it stays Nothing until Application is assigned;
    ''' it takes the CommandTimeOut current at that moment, and later CommandTimeOut changes are not
    ''' passed on to it.
    ''' </summary>
    Private _CloudTables As clsCloudTables
    Private _ServerUserName As String
    Private _ServerPassword As String
    ''' <summary>
    ''' Default service endpoint; the ServerURL setter replaces it and also pushes it to _Cloud.
    ''' </summary>
    Private _ServerURL As String = "https://service.cloudsync.example/MBCS_Cloud_36.asmx"
    ''' <summary>
    ''' StartSync proceeds only while this is NoAction, so it acts as the guard against overlapping
    ''' sync runs.
    ''' </summary>
    Private _SyncStatus As eSyncStatus = eSyncStatus.NoAction
    Private _SendingTable As clsCloudTables.eCloudTables
    Private _NumToUpload As Integer = 0
    Private _NumUploaded As Integer = 0
    Private _NumDownloaded As Integer = 0
    Private _IsStopped As Boolean = False
    Private _LogDetails As List(Of String) = New List(Of String)
    Private _Logs As List(Of String) = New List(Of String)
    Private _Errors As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Stays True until a probe succeeds; after the first successful check every later account call
    ''' skips the probe, while a failed probe leaves it True so the next call probes again.
    ''' </summary>
    Private _IsCheckWebConnection As Boolean = True
    Private _HasWebConnection As Boolean = True
    Private _IsSyncAllMasterData As Boolean = False
    Private _IsSyncAllGeometrie As Boolean = False
    Private _IsSyncAllMonitoring As Boolean = False
    Private _IsSyncAllAufnahme As Boolean = False
    Private _IsSyncAllDaten As Boolean = False
    Private _IsSyncAllFiles As Boolean = False
    Private _MaxSendFilesBytes As Integer = 1000000
    ''' <summary>
    ''' Passed to DCount in IsGUIDDatenDeleted and copied into _CloudTables when the Application is
    ''' set.
    ''' </summary>
    Private _CommandTimeOut As Integer = 300

    Private _LastExceptionMessage As String = ""

    ''' <summary>
    ''' Created once with the instance; each service call re-applies Proxy and Url (and usually
    ''' Timeout) first, so changes to Proxy or ServerURL take effect on the next call.
    ''' </summary>
    Private WithEvents _Cloud As New MBCS_Cloud_Web.MBCS_Cloud
    ''' <summary>
    ''' Built lazily by the DataMaintenance property and dropped when Application changes.
    ''' </summary>
    Private WithEvents _DataMaintenance As clsDataMaintenance = Nothing

    Private _PicturePath As String = ""
    ''' <summary>
    ''' These three fields are always filled before SyncErrorIntern is raised; in StartSync and
    ''' SyncStop, -1 marks a failure in the first Try block and -2 a failure in the second.
    ''' </summary>
    Private _SyncErrorNumber As Integer
    Private _SyncErrorMessage As String
    Private _SyncErrorSource As String

#End Region

#Region "Events"
    ''' <summary>
    ''' Carries no arguments, so handlers must read _SyncErrorNumber, _SyncErrorMessage and
    ''' _SyncErrorSource, which is why those fields are set before each RaiseEvent.
    ''' </summary>
    Private Event SyncErrorIntern()
    Public Event SyncError(ByVal SyncErrorNumber As Integer, ByVal SyncErrorMessage As String)
    Public Event LogAction(ByVal sLog As String)
    Public Event LogDetail(ByVal sLog As String)
#End Region

#Region "Properties"
    ''' <summary>
    ''' Its Proxy value is copied to _Cloud.Proxy before service calls, and the whole object is
    ''' passed to CheckWebConnection for the probe.
    ''' </summary>
    Public Property Proxy As New clsProxyProperties
    Public ReadOnly Property LastExceptionMessage As String
        Get
            Return _LastExceptionMessage
        End Get
    End Property
    Private ReadOnly Property DataMaintenance As clsDataMaintenance
        Get
            ' Lazy creation means the helper is always bound to whatever _App is current when it
            ' is first read after an Application change.
            If _DataMaintenance Is Nothing Then
                _DataMaintenance = New clsDataMaintenance(_App)
            End If

            Return _DataMaintenance
        End Get
    End Property
    Public Property CommandTimeOut As Integer
        Get
            Return _CommandTimeOut
        End Get
        Set(value As Integer)
            _CommandTimeOut = value
        End Set
    End Property
    Public Property MaxSendFilesBytes As Integer
        Get
            Return _MaxSendFilesBytes
        End Get
        Set(value As Integer)
            _MaxSendFilesBytes = value
        End Set
    End Property
    Public Property IsSyncAllGeometrie As Boolean
        Get
            Return _IsSyncAllGeometrie
        End Get
        Set(value As Boolean)
            _IsSyncAllGeometrie = value
        End Set
    End Property
    Public Property IsSyncAllMonitoring As Boolean
        Get
            Return _IsSyncAllMonitoring
        End Get
        Set(value As Boolean)
            _IsSyncAllMonitoring = value
        End Set
    End Property
    Public Property IsSyncAllAufnahme As Boolean
        Get
            Return _IsSyncAllAufnahme
        End Get
        Set(value As Boolean)
            _IsSyncAllAufnahme = value
        End Set
    End Property
    Public Property IsSyncAllDaten As Boolean
        Get
            Return _IsSyncAllDaten
        End Get
        Set(value As Boolean)
            _IsSyncAllDaten = value
        End Set
    End Property
    Public Property IsSyncAllMasterData As Boolean
        Get
            Return _IsSyncAllMasterData
        End Get
        Set(value As Boolean)
            _IsSyncAllMasterData = value
        End Set
    End Property
    Public Property IsSyncAllFiles As Boolean
        Get
            Return _IsSyncAllFiles
        End Get
        Set(value As Boolean)
            _IsSyncAllFiles = value
        End Set
    End Property
    Public Property IsCheckWebConnection As Boolean
        Get
            Return _IsCheckWebConnection
        End Get
        Set(value As Boolean)
            _IsCheckWebConnection = value
        End Set
    End Property
    Public Property IsStopped As Boolean
        Get
            Return _IsStopped
        End Get
        Set(value As Boolean)
            _IsStopped = value
        End Set
    End Property

    Public ReadOnly Property SyncStatus As eSyncStatus
        Get
            Return _SyncStatus
        End Get
    End Property

    Public Property ServerUserName As String
        Get
            Return _ServerUserName
        End Get
        Set(ByVal UserName As String)
            ' Trim is called on the incoming value, so assigning Nothing raises a
            ' NullReferenceException; the same holds for PicturePath, ServerPassword and
            ' ServerURL.
            _ServerUserName = UserName.Trim
        End Set
    End Property
    Public Property PicturePath As String
        Get
            Return _PicturePath
        End Get
        Set(ByVal value As String)
            _PicturePath = value.Trim
        End Set
    End Property
    Public Property ServerPassword As String
        Get
            Return _ServerPassword
        End Get
        Set(ByVal Password As String)
            _ServerPassword = Password.Trim
        End Set
    End Property
    Public Property ServerURL As String
        Get
            Return _ServerURL
        End Get
        Set(ByVal Url As String)
            _ServerURL = Url.Trim
            ' Updates the live client immediately, so even calls that do not re-apply Url use the
            ' new address.
            If Not _Cloud Is Nothing Then
                _Cloud.Url = _ServerURL
            End If
        End Set
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal NewApp As clsApplication)
            _App = NewApp


            ' Must follow the assignment of _App, because the table helper is built from the new
            ' application object.
            _CloudTables = New clsCloudTables(_App)
            _CloudTables.CommandTimeOut = _CommandTimeOut

            ' Cleared so the DataMaintenance property rebuilds the helper for the new _App on next
            ' access.
            _DataMaintenance = Nothing
        End Set
    End Property
    Public Sub ResetLastErrorMessage()
        _LastExceptionMessage = ""
    End Sub
    ''' <summary>
    ''' Returns False alike for a failed probe, a missing client, a service refusal or any
    ''' exception, so callers cannot tell these cases apart.
    ''' </summary>
    Public Function CanUploadData(ByVal UserName As String, ByVal Password As String) As Boolean
        Try
            If _IsCheckWebConnection Then
                If Not CheckWebConnection(Proxy) Then

                    _HasWebConnection = False

                    Return False
                Else
                    _IsCheckWebConnection = False
                    _HasWebConnection = True
                End If
            End If

            If Not _Cloud Is Nothing Then
                _Cloud.Proxy = Proxy.Proxy
                _Cloud.Url = _ServerURL
                _Cloud.Timeout = 500000
                Return _Cloud.CanUploadData(UserName, Password)
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function CanDownloadData(ByVal UserName As String, ByVal Password As String) As Boolean
        Try
            If _IsCheckWebConnection Then
                If Not CheckWebConnection(Proxy) Then

                    _HasWebConnection = False

                    Return False
                Else
                    _IsCheckWebConnection = False
                    _HasWebConnection = True
                End If
            End If

            If Not _Cloud Is Nothing Then
                _Cloud.Proxy = Proxy.Proxy
                _Cloud.Url = _ServerURL
                _Cloud.Timeout = 500000
                Return _Cloud.CanDownloadData(UserName, Password)
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' False is also returned when the probe fails, when computer registration does not return 1,
    ''' or when an exception occurs, so False does not by itself confirm that the limit is
    ''' unreached.
    ''' </summary>
    Public Function CloudLimitReached(ByVal UserName As String, ByVal Password As String) As Boolean
        Try
            If _IsCheckWebConnection Then
                If Not CheckWebConnection(Proxy) Then

                    _HasWebConnection = False

                    Return False
                Else
                    _IsCheckWebConnection = False
                    _HasWebConnection = True
                End If
            End If

            If Not _Cloud Is Nothing Then
                _Cloud.Proxy = Proxy.Proxy
                _Cloud.Url = _ServerURL
                _Cloud.Timeout = 500000

                ' Registers this computer with the service; any result other than 1 stops the
                ' check before the limit query is sent.
                Dim ComputerCheck As Integer = InsertComputerToCloud(UserName, Password)

                If ComputerCheck <> 1 Then
                    Return False
                Else
                    Return _Cloud.CloudLimitReached(UserName, Password, GetApplicationGUID("MultiBaseCS", "", Nothing))
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Any failure path (probe, registration, missing client, exception) yields an empty name.
    ''' </summary>
    Public Function GetCloudName(ByVal UserName As String, ByVal Password As String) As String
        Try
            If _IsCheckWebConnection Then
                If Not CheckWebConnection(Proxy) Then

                    _HasWebConnection = False

                    Return ""
                Else
                    _IsCheckWebConnection = False
                    _HasWebConnection = True
                End If
            End If

            If Not _Cloud Is Nothing Then
                _Cloud.Proxy = Proxy.Proxy
                _Cloud.Url = _ServerURL
                _Cloud.Timeout = 500000

                Dim ComputerCheck As String = InsertComputerToCloud(UserName, Password)

                If ComputerCheck <> 1 Then
                    Return ""
                Else
                    Return _Cloud.GetCloudName(UserName, Password, GetApplicationGUID("MultiBaseCS", "", Nothing))
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Result codes: -96 when the web probe fails, -97 when there is no client, -99 on an exception
    ''' (message kept in LastExceptionMessage), the registration code when it is not 1, otherwise
    ''' the service's own result; GetErrorCodeText turns these into text.
    ''' </summary>
    Public Function CheckLoginData(ByVal UserName As String, ByVal Password As String) As Integer
        Try

            If _IsCheckWebConnection Then
                If Not CheckWebConnection(Proxy) Then

                    _HasWebConnection = False

                    Return -96
                Else
                    _IsCheckWebConnection = False
                    _HasWebConnection = True
                End If
            End If

            If Not _Cloud Is Nothing Then

                _Cloud.Proxy = Proxy.Proxy
                _Cloud.Url = _ServerURL
                _Cloud.Timeout = 500000

                Dim ComputerCheck As Integer = InsertComputerToCloud(UserName, Password)

                If ComputerCheck <> 1 Then
                    'Fehler beim Anlegen des Rechners
                    Return ComputerCheck
                Else
                    Return _Cloud.CheckLoginData(UserName, Password, GetApplicationGUID("MultiBaseCS", "", Nothing))
                End If

            Else
                Return -97
            End If

        Catch ex As Exception
            _LastExceptionMessage = ex.Message
            Return -99
        End Try
    End Function

    Private ReadOnly Property IsGUIDDatenDeleted(ByVal GUID_Daten As String) As Boolean
        Get
            ' Opens the shared connection if needed and leaves it open afterwards; SyncStop is
            ' where it gets closed.
            If _App.Database.IsConnectionOpen = False Then
                _App.Database.OLEDBConnection.Open()
            End If

            ' Counts rows in tblDeletedRecords whose GUID_DR matches the formatted GUID, inside
            ' the current transaction; any count above zero means the record is marked deleted.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDeletedRecords", "GUID_DR=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#End Region

#Region "Properties für Logeinträge"
    Public ReadOnly Property LogDetails As String
        Get
            Try
                ' Entries are joined with "|" in insertion order, e.g. two entries "A" and "B"
                ' give "A|B"; an empty list gives "".
                Dim sReturn As New StringBuilder
                For Each sLog As String In _LogDetails
                    ' The separator is skipped while the builder is still empty, so if the first
                    ' entry is an empty string, the next one is appended without a leading "|".
                    If sReturn.ToString = "" Then
                        sReturn.Append(sLog)
                    Else
                        sReturn.Append("|" & sLog)
                    End If
                Next
                Return sReturn.ToString
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    Public ReadOnly Property Logs As String
        Get
            Try
                Dim sReturn As New StringBuilder
                For Each sLog As String In _Logs
                    If sReturn.ToString = "" Then
                        sReturn.Append(sLog)
                    Else
                        sReturn.Append("|" & sLog)
                    End If
                Next
                Return sReturn.ToString
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    Public ReadOnly Property Errors As String
        Get
            Try
                Dim sReturn As New StringBuilder
                For Each sError As String In _Errors
                    If sReturn.ToString = "" Then
                        sReturn.Append(sError)
                    Else
                        sReturn.Append("|" & sError)
                    End If
                Next
                Return sReturn.ToString
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns the live list itself, so a caller can read, add to or clear the stored errors
    ''' directly; the same applies to Logs_List and LogDetails_List.
    ''' </summary>
    Public ReadOnly Property Errors_List As List(Of String)
        Get
            Return _Errors
        End Get
    End Property
    Public ReadOnly Property Logs_List As List(Of String)
        Get
            Return _Logs
        End Get
    End Property
    Public ReadOnly Property LogDetails_List As List(Of String)
        Get
            Return _LogDetails
        End Get
    End Property

    ''' <summary>
    ''' Skips the web probe and uses the stored ServerUserName and ServerPassword rather than
    ''' parameters; a blank or whitespace-only TableName is sent as "".
    ''' </summary>
    Public ReadOnly Property NumInCloud(Optional ByVal TableName As String = "") As Integer
        Get
            If _Cloud Is Nothing Then
                Return 0
            Else
                _Cloud.Proxy = Proxy.Proxy
                _Cloud.Url = _ServerURL

                ' Trimming means a name like "  " is treated the same as an omitted name.
                If TableName.Trim = "" Then
                    Return _Cloud.GetNumItems(_ServerUserName, _ServerPassword, GetApplicationGUID("MultiBaseCS", "", Nothing), "")
                Else
                    Return _Cloud.GetNumItems(_ServerUserName, _ServerPassword, GetApplicationGUID("MultiBaseCS", "", Nothing), TableName)
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property NumUploaded As Integer
        Get
            Return _NumUploaded
        End Get
    End Property

    Public ReadOnly Property NumDownloaded As Integer
        Get
            Return _NumDownloaded
        End Get
    End Property
#End Region

#Region "Con- / Destructors"
    Public Sub New()
        ' The callback is set on ServicePointManager, so it applies to every HTTPS request in the
        ' process, and each new instance replaces the callback installed by the previous one.
        System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateCertificate


        _SyncStatus = eSyncStatus.NoAction
    End Sub

    Private Function ValidateCertificate(
    ByVal sender As Object,
    ByVal certificate As X509Certificate,
    ByVal chain As X509Chain,
    ByVal sslPolicyErrors As SslPolicyErrors
    ) As Boolean
        ' A certificate is accepted only when the framework reports no policy errors at all, so
        ' chain, name or availability problems all reject the connection.
        Dim bIsOK As Boolean = (sslPolicyErrors = SslPolicyErrors.None)
        Return bIsOK
    End Function

    ''' <summary>
    ''' Builds "Fehlercode: &lt;code&gt;; &lt;text&gt;" for the five known codes, e.g. -12 gives
    ''' "Fehlercode: -12; " followed by its text; any other code, such as -97, gives just
    ''' "Fehlercode: -97".
    ''' </summary>
    Public Function GetErrorCodeText(ByVal ErrCode As Integer) As String
        Dim ErrCodeText As String = ""
        Try
            Select Case ErrCode
                Case -4
                    ErrCodeText = "Die Anmeldedaten sind nicht korrekt"
                Case -6
                    ErrCodeText = "Der Computer ist in der Cloud nicht vorhanden oder bereits gelöscht"
                Case -11
                    ErrCodeText = "Die maximale Anzahl der Computer konnte nicht ermittelt werden"
                Case -12
                    ErrCodeText = "Die maximale Anzahl der Computer wurde erreicht"
                Case -96
                    ErrCodeText = "Die Internet-Prüfung war nicht erfolgreich"
            End Select

            If ErrCodeText.Trim <> "" Then
                Return "Fehlercode: " & ErrCode & "; " & ErrCodeText
            Else
                Return "Fehlercode: " & ErrCode
            End If
        Catch ex As Exception
            Return "Fehlercode: " & ErrCode
        End Try
    End Function

    ''' <summary>
    ''' Releases nothing; the client, connection and event handlers are left as they are.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
#End Region

#Region "Synchronisation"
    ''' <summary>
    ''' Returns False immediately if a sync is already running; otherwise the status is set to
    ''' IsStarted before any check, so a second call made during DoWork is rejected.
    ''' </summary>
    Public Function StartSync() As Boolean
        If _SyncStatus <> eSyncStatus.NoAction Then
            Return False
        Else
            SetNewSyncStatus(eSyncStatus.IsStarted)

            Try
                If _Cloud Is Nothing Then
                    Return False
                End If

                If Not _Cloud.Url.ToString.Trim.ToLower = _ServerURL.Trim.ToLower Then
                    _Cloud.Url = _ServerURL
                End If

                ' Configuration errors here are swallowed, so the sync still runs with whatever
                ' proxy, URL and timeout the client already had.
                Try
                    _Cloud.Proxy = Proxy.Proxy
                    _Cloud.Url = _ServerURL
                    _Cloud.Timeout = 500000
                Catch

                End Try
            Catch ex As Exception
                _SyncErrorMessage = ex.Message
                _SyncErrorNumber = -1
                _SyncErrorSource = "StartSync"
                RaiseEvent SyncErrorIntern()
                SetNewSyncStatus(eSyncStatus.NoAction)
                Return False
            End Try

            Try
                ' Any exception escaping DoWork is reported with number -2 and resets the status
                ' to NoAction, so a new StartSync becomes possible.
                DoWork()

            Catch ex As Exception
                _SyncErrorMessage = ex.Message
                _SyncErrorNumber = -2
                _SyncErrorSource = "StartSync"
                RaiseEvent SyncErrorIntern()
                SetNewSyncStatus(eSyncStatus.NoAction)
                Return False
            End Try

            ' True means only that DoWork returned without throwing; per-item problems are
            ' reported through LogError and the Errors lists.
            Return True
        End If
    End Function
    ''' <summary>
    ''' Uses two separate Try blocks so that a failure while resetting the status still lets the
    ''' database connection be closed, and each failure is reported with its own number.
    ''' </summary>
    Private Sub SyncStop()
        Try

            SetNewSyncStatus(eSyncStatus.NoAction)
        Catch ex As Exception
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = -1
            _SyncErrorSource = "SyncStop"
            RaiseEvent SyncErrorIntern()
        End Try

        Try
            _App.Database.CloseConnection()
        Catch ex As Exception
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = -2
            _SyncErrorSource = "SyncStop"
            RaiseEvent SyncErrorIntern()
        End Try
    End Sub
#End Region


#Region "Logging"
    ''' <summary>
    ''' The stored entry is stamped with the current date and short time, while LogAction handlers
    ''' receive the unstamped text.
    ''' </summary>
    Private Sub LogActionIntern(ByVal sLog As String)
        _Logs.Add(Now.ToShortDateString & " " & Now.ToShortTimeString & ": " & sLog)
        RaiseEvent LogAction(sLog)
    End Sub

    Private Sub LogDetailIntern(ByVal sLog As String)
        _LogDetails.Add(Now.ToShortDateString & " " & Now.ToShortTimeString & ": " & sLog)
        RaiseEvent LogDetail(sLog)
    End Sub

    ''' <summary>
    ''' -99 is the default meaning no code, in which case no "(Fehlercode: ...)" suffix is added;
    ''' e.g. LogError("x", "Upload", -5) stores "...: ERR(Upload): x (Fehlercode: -5)" and raises
    ''' SyncError(-5, "Upload: x").
    ''' </summary>
    Private Sub LogError(ByVal ErrText As String, Optional ByVal MethodTitle As String = "", Optional ByVal ErrNumber As Integer = -99)
        Try
            If MethodTitle.Trim = "" Then
                If ErrNumber = -99 Then
                    _Errors.Add(Now.ToShortDateString & " " & Now.ToShortTimeString & ": ERR: " & ErrText)
                Else
                    _Errors.Add(Now.ToShortDateString & " " & Now.ToShortTimeString & ": ERR: " & ErrText & " (Fehlercode: " & ErrNumber.ToString & ")")
                End If
                ' Without a method title, the event carries the bare error text; exceptions raised
                ' anywhere in here, including in SyncError handlers, are swallowed so logging
                ' never interrupts the sync.
                RaiseEvent SyncError(ErrNumber, ErrText)
            Else
                If ErrNumber = -99 Then
                    _Errors.Add(Now.ToShortDateString & " " & Now.ToShortTimeString & ": ERR(" & MethodTitle.Trim & "): " & ErrText)
                Else
                    _Errors.Add(Now.ToShortDateString & " " & Now.ToShortTimeString & ": ERR(" & MethodTitle.Trim & "): " & ErrText & " (Fehlercode: " & ErrNumber.ToString & ")")
                End If
                RaiseEvent SyncError(ErrNumber, MethodTitle.Trim & ": " & ErrText)
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
