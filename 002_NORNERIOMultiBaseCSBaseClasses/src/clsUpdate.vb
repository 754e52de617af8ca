' Checks a remote update service for a newer build matching the running application's type,
' edition and nightly or LTS channel, then downloads and unpacks the update archive in the
' background and offers to run the installer it contains. The constructor queries the service once
' through InitData and caches version, URL, size and archive name; a failure there sets the error
' flag, after which DoUpdate and the worker return at once. DoUpdate is the entry point: when an
' installer already sits in the extracted folder it asks the user, raises DoCloseApplication,
' checks ApplicationCloseCanceled, starts the installer and raises DoEnd. Otherwise it starts the
' background download, so only a later DoUpdate call can find the installer and prompt.
Imports System.ComponentModel
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports ICSharpCode.SharpZipLib.Zip

Public Class clsUpdate

    Private _App As clsApplication = Nothing

    Private _UpdateVersion As String = ""
    Private _UpdateURL As String = ""
    Private _UpdateFileSize As Long = 0
    Private _UpdateZipFileName As String = ""
    Private _UpdateFolderName As String = ""
    ''' <summary>
    ''' Filled lazily by ChangeLogItems; Nothing means not fetched yet.
    ''' </summary>
    Private _ChangeLogItems As List(Of String) = Nothing

    ''' <summary>
    ''' Set and cleared by the worker; DoUpdate reads it to avoid starting a second download.
    ''' </summary>
    Private _DownloadInProgress As Boolean = False
    ''' <summary>
    ''' Set before the prompt and never reset, so each instance asks the user at most once, even if
    ''' the user declines.
    ''' </summary>
    Private _HasUserQuery As Boolean = False

    ''' <summary>
    ''' Set by InitData or by a failed installer start; once True, UpdateFilePath returns "" and
    ''' DoUpdate and the worker do nothing.
    ''' </summary>
    Private _HasError As Boolean = False
    Private _ErrorMsg As String = ""

    Private WithEvents _Update As New BaseClasses.MBCS_Update.MBCS_Update()
    Private WithEvents _BackWorker_DownloadUpdate As BackgroundWorker = Nothing

    Public Event DoCloseApplication()
    Public Event DoEnd()
    ''' <summary>
    ''' A DoCloseApplication handler sets this to True to stop the update; DoUpdate reads it right
    ''' after raising the event, and this class never resets it.
    ''' </summary>
    Public Property ApplicationCloseCanceled As Boolean = False

    Public ReadOnly Property DownloadInProgress As Boolean
        Get
            Return _DownloadInProgress
        End Get
    End Property

    Public ReadOnly Property UpdateFolderName As String
        Get
            Return _UpdateFolderName
        End Get
    End Property

    Public ReadOnly Property UpdateZipFileName As String
        Get
            Return _UpdateZipFileName
        End Get
    End Property

    Public ReadOnly Property UpdateURL As String
        Get
            Return _UpdateURL
        End Get
    End Property

    Public ReadOnly Property UpdateFileSize As Long
        Get
            Return _UpdateFileSize
        End Get
    End Property

    Public ReadOnly Property UpdateVersion As String
        Get
            Return _UpdateVersion
        End Get
    End Property

    Public ReadOnly Property HasError As Boolean
        Get
            Return _HasError
        End Get
    End Property

    Public ReadOnly Property HasUpdateOnServer As Boolean
        Get
            Return IsNewVersion(UpdateVersion, _App.Version.Version)
        End Get
    End Property

    Public ReadOnly Property ChangeLogItems As List(Of String)
        Get
            Try
                If _ChangeLogItems Is Nothing Then
                    ' Only a successful result is cached; after an exception an empty list is
                    ' returned and the next read queries the service again.
                    _ChangeLogItems = _Update.GetChangeLogItems(_App.Version.Version, UpdateVersion).ToList
                End If
                Return _ChangeLogItems
            Catch ex As Exception
                Return New List(Of String)
            End Try
        End Get
    End Property

    Public ReadOnly Property UpdateFilePath As String
        Get
            Dim UpdateFolder As String = UpdateFolderPath
            Dim diUpdateFolder As IO.DirectoryInfo
            Dim UpdateFileName As String

            ' Returns the first .exe or .msi found anywhere under the extracted folder, or "" on
            ' error, a missing folder or no installer; "" makes File.Exists in DoUpdate false.
            If _HasError Then
                Return ""
            ElseIf Not IO.Directory.Exists(UpdateFolder & "\" & UpdateFolderName) Then
                Return ""
            Else
                diUpdateFolder = New IO.DirectoryInfo(UpdateFolder & "\" & UpdateFolderName)

                For Each file As IO.FileInfo In diUpdateFolder.GetFiles("*", IO.SearchOption.AllDirectories)
                    ' Trimmed and lowercased, so ".EXE" and ".Msi" also match.
                    If file.Extension.Trim.ToLower = ".exe" OrElse file.Extension.Trim.ToLower = ".msi" Then
                        Return file.FullName
                    End If
                Next

                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds and creates the folder on every read, e.g. UpdatesFolder "C:\Upd", nightly build,
    ''' Professional, edition 2 gives "C:\Upd\NightlyBuilds\Professional_2" with no trailing
    ''' backslash, so callers append "\".
    ''' </summary>
    Public ReadOnly Property UpdateFolderPath As String
        Get
            Dim UpdateFolder As String = _App.System.UpdatesFolder
            Dim diUpdateFolder As IO.DirectoryInfo

            If Not UpdateFolder.EndsWith("\") Then UpdateFolder &= "\"

            If _App.Version.IsNightlyBuild Then
                UpdateFolder &= "NightlyBuilds"
            Else
                UpdateFolder &= "LTS"
            End If

            If Not IO.Directory.Exists(UpdateFolder) Then
                IO.Directory.CreateDirectory(UpdateFolder)
            End If

            If Not UpdateFolder.EndsWith("\") Then UpdateFolder &= "\"

            Select Case _App.Version.AppType
                Case clsEnums.eAppType.Home
                    UpdateFolder &= "Home"

                Case clsEnums.eAppType.Professional
                    UpdateFolder &= "Professional"

                Case clsEnums.eAppType.Server
                    UpdateFolder &= "Server"

            End Select

            ' Editions of 0 or less add no suffix.
            If _App.Version.AppEdition > 0 Then
                UpdateFolder &= "_" & CInt(_App.Version.AppEdition)
            End If

            If Not IO.Directory.Exists(UpdateFolder) Then
                IO.Directory.CreateDirectory(UpdateFolder)
            End If

            Return UpdateFolder
        End Get
    End Property

    Public Sub New(Application As clsApplication)
        _App = Application
        ' The proxy is set before InitData so the service queries already use it.
        _Update.Proxy = Application.Proxy.Proxy.Proxy
        InitData()
    End Sub

    Private Sub InitData()
        Try
            _UpdateVersion = _Update.GetVersion(_App.Version.AppType, _App.Version.AppEdition, _App.Version.IsNightlyBuild)
            _UpdateURL = _Update.GetDownloadUrl(_App.Version.AppType, _App.Version.AppEdition, _App.Version.IsNightlyBuild)
            _UpdateFileSize = _Update.GetUpdateFileSize(_App.Version.AppType, _App.Version.AppEdition, _App.Version.IsNightlyBuild)
            _UpdateZipFileName = _Update.GetFileName(_App.Version.AppType, _App.Version.AppEdition, _App.Version.IsNightlyBuild)
            ' The worker extracts into a folder derived the same way, which is how UpdateFilePath
            ' finds the installer.
            _UpdateFolderName = IO.Path.GetFileNameWithoutExtension(_UpdateZipFileName)
        Catch ex As Exception
            _HasError = True
            _ErrorMsg = ex.Message
        End Try
    End Sub

    Public Sub DoUpdate()
        Dim newVersion As String = ""
        Dim changeLogList As List(Of String) = Nothing
        Dim changeLog As String = ""

        If _HasError Then
            Return
        End If

        If _HasUserQuery Then
            Return
        End If

        If Not HasUpdateOnServer Then
            Return
        End If

        If DownloadInProgress Then
            Return
        End If

        ' False when no installer has been extracted yet, which leads to the download branch.
        If IO.File.Exists(UpdateFilePath) Then
            ''Frag, ob Anwendung geschlossen werden kann
            newVersion = UpdateVersion
            changeLogList = ChangeLogItems

            If changeLogList IsNot Nothing Then
                changeLog = StringListToString(changeLogList, "Änderungen:", "", True, "-", vbCrLf)
                ' Blank lines separate the change list from the question only when there is one.
                If changeLog <> "" Then changeLog &= vbCrLf & vbCrLf
            End If

            _HasUserQuery = True

            If _App.ShowTaskDialog(_App.System.MainWindow, _App.Version.AppTitle, "Neue MultiBaseCS Version verfügbar", Microsoft.Samples.TaskDialogIcon.Information, "Eine neue MultiBaseCS Version kann installiert werden." & vbCrLf & vbCrLf & "Installierte Version:  " & vbTab & _App.Version.Version & vbCrLf & "Verfügbare Version: " & vbTab & newVersion & vbCrLf & vbCrLf & changeLog & "Möchten Sie die neue Version jetzt installieren?", Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No,
                                   "Diese Benachrichtigung können Sie bei Bedarf in den Optionen ausschalten.", 250, "", Microsoft.Samples.TaskDialogIcon.Information) = AKTaskDialogCommonButtons.Yes Then
                ' Lets pending window messages run after the dialog closes and before the
                ' application is asked to close.
                System.Windows.Forms.Application.DoEvents()
                RaiseEvent DoCloseApplication()
                If ApplicationCloseCanceled Then Return
                Try
                    ' Disposing the Process object releases its handle only; the started installer
                    ' keeps running.
                    Using IProcess As New Process
                        IProcess.StartInfo.FileName = UpdateFilePath
                        IProcess.Start()
                    End Using
                Catch ex As Exception
                    _HasError = True
                    _ErrorMsg = ex.Message
                    Return
                End Try

                ' Raised only after the installer process started without an exception.
                RaiseEvent DoEnd()
            End If

        Else
            ' A fresh worker per call; nothing waits for it, so this call returns while the
            ' download runs.
            _BackWorker_DownloadUpdate = New BackgroundWorker()
            _BackWorker_DownloadUpdate.WorkerSupportsCancellation = True
            _BackWorker_DownloadUpdate.RunWorkerAsync()

            ''Backgroundworker starten
        End If

    End Sub

    Private Sub _BackWorker_DownloadUpdate_DoWork(sender As Object, e As DoWorkEventArgs) Handles _BackWorker_DownloadUpdate.DoWork
        Dim UpdateURL As String = ""
        Dim ZipFileName As String = ""
        Dim UpdateFolder As String = ""
        Dim UpdateFileSize As Long = 0
        Dim DownloadFileSize As Long = 0
        Dim diUpdate As IO.FileInfo
        Dim newVersion As Integer = 0
        Dim newVersionString As String = ""

        If _HasError Then
            Return
        End If

        If Not HasUpdateOnServer Then
            Return
        End If

        ' Cleared in Finally, so every path after this point resets it.
        _DownloadInProgress = True

        ' Drops the field so a later DoUpdate can create a new worker; this DoWork keeps running
        ' to its end.
        If _BackWorker_DownloadUpdate IsNot Nothing Then
            _BackWorker_DownloadUpdate.CancelAsync()
            _BackWorker_DownloadUpdate.Dispose()
            _BackWorker_DownloadUpdate = Nothing
        End If

        Try
            UpdateFolder = UpdateFolderPath
            UpdateURL = Me.UpdateURL
            ZipFileName = UpdateZipFileName
            UpdateFileSize = Me.UpdateFileSize

            ' Any missing value ends the work quietly; Finally still runs.
            If UpdateURL.Trim = "" Then Return
            If ZipFileName.Trim = "" Then Return
            If UpdateFolder.Trim = "" Then Return
            If UpdateFileSize = 0 Then Return

            ' A missing archive counts as size 0, which always differs from the expected size
            ' here, since a size of 0 returned above.
            If IO.File.Exists(UpdateFolder & "\" & ZipFileName) Then
                diUpdate = New IO.FileInfo(UpdateFolder & "\" & ZipFileName)
                DownloadFileSize = diUpdate.Length
            End If

            If DownloadFileSize <> UpdateFileSize Then
                If IO.Directory.Exists(UpdateFolder) Then
                    ' Removes the whole edition folder, including any earlier archive and
                    ' extracted installer, before a fresh download.
                    IO.Directory.Delete(UpdateFolder, True)
                End If

                ' Reading the property recreates the folder just deleted.
                UpdateFolder = UpdateFolderPath

                Using wclient As New Net.WebClient
                    wclient.DownloadFile(UpdateURL, UpdateFolder & "\" & ZipFileName)
                End Using

                If IO.File.Exists(UpdateFolder & "\" & ZipFileName) Then
                    diUpdate = New IO.FileInfo(UpdateFolder & "\" & ZipFileName)
                    DownloadFileSize = diUpdate.Length
                End If

                ' A size mismatch deletes the archive so the check below skips extraction and the
                ' next run downloads again.
                If DownloadFileSize <> UpdateFileSize Then
                    If IO.File.Exists(UpdateFolder & "\" & ZipFileName) Then
                        IO.File.Delete(UpdateFolder & "\" & ZipFileName)
                    End If
                End If
            End If

            If Not IO.File.Exists(UpdateFolder & "\" & ZipFileName) Then
                Return
            End If

            ' Extracts only when the target folder is absent; after a new download it always is,
            ' because the folder was deleted above.
            If Not IO.Directory.Exists(UpdateFolder & "\" & IO.Path.GetFileNameWithoutExtension(ZipFileName)) Then
                Dim izipper As FastZip
                izipper = New FastZip()
                ' Nothing as file filter extracts every entry into a folder named after the
                ' archive.
                izipper.ExtractZip(UpdateFolder & "\" & ZipFileName, UpdateFolder & "\" & IO.Path.GetFileNameWithoutExtension(ZipFileName), Nothing)
            End If
        Catch ex As Exception

        Finally
            ' Covers early exits before the field was released at the start.
            If _BackWorker_DownloadUpdate IsNot Nothing Then
                _BackWorker_DownloadUpdate.CancelAsync()
                _BackWorker_DownloadUpdate.Dispose()
                _BackWorker_DownloadUpdate = Nothing
            End If

            _DownloadInProgress = False
        End Try
    End Sub
End Class
