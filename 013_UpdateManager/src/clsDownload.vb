' Works out whether a newer release of a named application is available and prepares its local
' download folder. FillData is the entry point, run after AppName and LocalVersion are set. It
' checks connectivity, reads the FTP host, credentials, path, file name, version and flags from
' the SOAP update service, then queries the file size over FTP. Comparing versions sets
' HasDownload. A per-application folder holds the finished archive, a partial file ending in
' .download, and an UPDATEVERSION marker with the last unpacked version. SetLocalFileSize
' reconciles these files, unpacking a completed download, so the size and DownloadFinished
' properties reflect the disk.
Imports System.IO
Imports System.Net

Imports NORNERIO.Standard.BaseClasses
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Imports ICSharpCode.SharpZipLib.Zip
Imports System.Security
Imports UpdateManager.clsEnums.eMenuConstants

Public Class clsDownload
    Private ReadOnly cWebService As String = My.Settings._melrevik_Update_Manager_de_3_4_u_service_SWUpdate

    ''' <summary>
    ''' The fields below are filled by FillData from the first row returned by the service;
    ''' mLocalFileSize caches the byte count found on disk.
    ''' </summary>
    Private mHost As String
    Private mUsername As String
    Private mPassword As String
    Private mAppName As String = ""
    Private mID As Integer = 0
    Private mWebFile As String = ""
    Private mWebPath As String = ""
    Private mWebVersion As String = ""
    Private mWebFileSize As Integer = 0
    Private mLocalVersion As String = ""
    Private mLocalFile As String = ""
    Private mLocalTempFile As String = ""
    Private mLocalFileSize As Integer = 0
    ''' <summary>
    ''' Set by FillData only when the service version is newer than LocalVersion and the FTP size is
    ''' positive.
    ''' </summary>
    Private mHasDownload As Boolean = False
    ''' <summary>
    ''' True when neither archive nor partial file exists but UPDATEVERSION matches the service
    ''' version, meaning this release was already unpacked.
    ''' </summary>
    Private mDownloadFinished As Boolean = False
    Private mMessageIfReady As Boolean = False
    Private mExecutableFile As String = ""
    Private mBasisPath As String

    ReadOnly Property WebFile() As String
        Get
            Return mWebFile
        End Get
    End Property

    ReadOnly Property WebPath() As String
        Get
            Return mWebPath
        End Get
    End Property

    ReadOnly Property MessageIfReady() As Boolean
        Get
            Return mMessageIfReady
        End Get
    End Property


    ReadOnly Property HostName() As String
        Get
            Return mHost
        End Get
    End Property

    ReadOnly Property Username() As String
        Get
            Return mUsername
        End Get
    End Property

    ReadOnly Property Password() As String
        Get
            Return mPassword
        End Get
    End Property

    ReadOnly Property HasDownload() As Boolean
        Get
            Return mHasDownload
        End Get
    End Property

    ReadOnly Property DownloadFinished() As Boolean
        Get
            Return mDownloadFinished
        End Get
    End Property

    ReadOnly Property ExecutableFile() As String
        Get
            Return mExecutableFile
        End Get
    End Property


    ReadOnly Property WebVersion() As String
        Get
            Return mWebVersion
        End Get
    End Property

    ReadOnly Property LocalFileSize() As Integer
        Get
            ' Zero means not yet measured or nothing on disk, so each read re-runs the disk check,
            ' which may also unpack a completed download as a side effect.
            If mLocalFileSize = 0 Then
                SetLocalFileSize()
            End If
            Return mLocalFileSize
        End Get
    End Property
    ReadOnly Property LocalFile() As String
        Get
            Return mLocalFile
        End Get
    End Property

    ReadOnly Property LocalTempFile() As String
        Get
            Return mLocalTempFile
        End Get
    End Property

    ReadOnly Property WebFileSize() As Integer
        Get
            Return mWebFileSize
        End Get
    End Property

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(value As Integer)
            mID = value
        End Set
    End Property

    Public Property AppName() As String
        Get
            Return mAppName
        End Get
        Set(value As String)
            ' Trimmed on assignment, and FillData refuses to run while it is empty; assigning
            ' Nothing throws here.
            mAppName = value.Trim
        End Set
    End Property

    Public Property LocalVersion() As String
        Get
            Return mLocalVersion
        End Get
        Set(value As String)
            mLocalVersion = value.Trim
        End Set
    End Property


    Private Function ValidateCertificate(sender As Object, certificate As X509Certificate, chain As X509Chain, sslPolicyErrors As SslPolicyErrors) As Boolean
        ' Installed process-wide by the constructor: a server certificate is accepted only when no
        ' name, chain or availability error was reported.
        Return sslPolicyErrors = SslPolicyErrors.None
    End Function

    Function FillData() As Boolean
        ' Both inputs are required: the name selects the service record and the version is the
        ' baseline for the comparison.
        If mLocalVersion = "" Or mAppName = "" Then
            Return False
        End If

        If CheckWebConnection() = False Then Return False

        Dim sws As New UpdateService.SWUpdate
        Dim pDS As DataSet

        ' Proxy setup errors are ignored, so the service call still runs with the client's
        ' defaults.
        Try
            ' Das Standard Webproxy wird genutzt.
            Dim wp As System.Net.IWebProxy = System.Net.WebRequest.GetSystemWebProxy()
            wp.Credentials = System.Net.CredentialCache.DefaultCredentials
            sws.PreAuthenticate = True
            sws.Proxy = wp
            sws.Url = cWebService
        Catch ex As Exception

        End Try

        Try


            pDS = sws.GetAppData(mAppName)

            ' Only the first row of the first table is used; any exception in this block, such as
            ' a missing table or column, is swallowed and leaves the fields set so far.
            If pDS Is Nothing Then Return False
            If pDS.Tables(0).Rows.Count = 0 Then
                Return False
            End If

            Me.mHost = pDS.Tables(0).Rows(0).Item("Host").ToString.Trim
            Me.mUsername = pDS.Tables(0).Rows(0).Item("UserName").ToString.Trim
            Me.mPassword = pDS.Tables(0).Rows(0).Item("Password").ToString.Trim
            Me.mWebPath = pDS.Tables(0).Rows(0).Item("Path").ToString.Trim
            Me.mWebFile = pDS.Tables(0).Rows(0).Item("FileName").ToString.Trim
            Me.mWebVersion = pDS.Tables(0).Rows(0).Item("Version").ToString.Trim
            Me.mExecutableFile = pDS.Tables(0).Rows(0).Item("ExecutableFile").ToString.Trim
            ' CBool throws on a DBNull value, which also ends processing through the Catch.
            Me.mMessageIfReady = CBool(pDS.Tables(0).Rows(0).Item("MessageIfReady"))

            ' Needs host, path, file name and credentials already set; 0 means the size could not
            ' be read.
            mWebFileSize = GetWebFileSize()

            ' Check ob Ordner existieren
            Dim sOrdner As String
            sOrdner = mBasisPath & "\melrevik GmbH\Updates\" & mAppName
            If Not Directory.Exists(sOrdner) Then
                Directory.CreateDirectory(sOrdner)
            End If

            mLocalFile = sOrdner & "\" & mWebFile
            ' Partial downloads use the same name with .download appended, so SetLocalFileSize can
            ' tell an unfinished transfer from a complete one.
            mLocalTempFile = sOrdner & "\" & mWebFile & ".download"
            ' A complete archive left from an earlier run is unpacked now; if unpacking fails it
            ' is deleted so it will be fetched again.
            If File.Exists(mLocalFile) Then
                If Not UnZipFile() Then
                    File.Delete(mLocalFile)
                End If
            End If


            SetLocalFileSize()

            ' And evaluates both sides; a zero size from a failed FTP query suppresses the
            ' download even when the version is newer.
            If IsNewVersion(mWebVersion, mLocalVersion) And mWebFileSize > 0 Then          ' check WebVersion > LocalVersion
                mHasDownload = True
            Else
                mHasDownload = False
            End If
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Unzippen
    ''' </summary>
    Private Function UnZipFile() As Boolean
        ' Non-zip files stay in place and count as success; a zip is extracted into its own
        ' folder, deleted, and replaced by an UPDATEVERSION marker holding mWebVersion.
        If File.Exists(mLocalFile) Then
            Dim pFile As New FileInfo(mLocalFile)

            If pFile.Extension.ToLower <> ".zip" Then
                Return True
            End If

            Try
                Dim mDirUnZipper As New FastZip

                mDirUnZipper.ExtractZip(mLocalFile, System.IO.Path.GetDirectoryName(mLocalFile), "")
                File.Delete(mLocalFile)


                ' The marker is recreated so its content is exactly the version text in UTF-8,
                ' which SetLocalFileSize later compares with the service version.
                If File.Exists(System.IO.Path.GetDirectoryName(mLocalFile) & "\UPDATEVERSION") Then File.Delete(System.IO.Path.GetDirectoryName(mLocalFile) & "\UPDATEVERSION")
                Dim fs As New IO.FileStream(System.IO.Path.GetDirectoryName(mLocalFile) & "\UPDATEVERSION", IO.FileMode.Create)
                Dim vByte() As Byte = New Text.UTF8Encoding().GetBytes(mWebVersion)
                fs.Write(vByte, 0, vByte.Length)
                fs.Close()

                Return True
            Catch ex As Exception
                File.Delete(mLocalFile)
                Return False
            End Try
        Else

        End If
    End Function

    ''' <summary>
    ''' Berechnung über die Webvariante 4.0.1
    ''' </summary>
    Private Function IsNewVersion(ByVal sNewVersion As String, ByVal sLocal As String) As Boolean
        Try

            Dim sVersionComparison() As String = Split(sNewVersion, ".")
            Dim H1 As Double
            If UBound(sVersionComparison) < 3 Then ReDim Preserve sVersionComparison(3)

            For i As Long = LBound(sVersionComparison) To UBound(sVersionComparison)
                If clsGlobalFunctions.IsNumber(sVersionComparison(i)) = False Then sVersionComparison(i) = "0"
            Next
            H1 = sVersionComparison(3) + sVersionComparison(2) * (1000) + sVersionComparison(1) * (1000 * 1000) + sVersionComparison(0) * (1000 * 1000 * 1000)


            Dim sVersionLocal() As String = Split(sLocal, ".")
            Dim H2 As Double
            If UBound(sVersionLocal) < 3 Then ReDim Preserve sVersionLocal(3)

            For i As Long = LBound(sVersionLocal) To UBound(sVersionLocal)
                If clsGlobalFunctions.IsNumber(sVersionLocal(i)) = False Then sVersionLocal(i) = "0"
            Next
            H2 = sVersionLocal(3) + sVersionLocal(2) * (1000) + sVersionLocal(1) * (1000 * 1000) + sVersionLocal(0) * (1000 * 1000 * 1000)

            ' Equal versions return False, so only a strictly newer service version counts.
            If H1 > H2 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Ermittle die Dateigröße des Arbeitsquelle
    ''' </summary>
    Private Function GetWebFileSize() As Integer
        Dim HOST_WEBFILE As String = mHost + mWebPath & mWebFile
        Dim WebFileLength As Integer = 0
        Dim oRequest As FtpWebRequest = WebRequest.Create(HOST_WEBFILE)
        Try
            With oRequest
                ' The FTP login uses the credentials from the service record; the proxy gets the
                ' current user's default credentials.
                .Credentials = New NetworkCredential(Me.Username, Me.Password)

                Dim wp As System.Net.IWebProxy = System.Net.WebRequest.GetSystemWebProxy()
                wp.Credentials = System.Net.CredentialCache.DefaultCredentials

                .Proxy = wp
                .KeepAlive = False
                .UseBinary = True
                ' Active mode: the server opens the data connection back to this machine.
                .UsePassive = False
                .Method = WebRequestMethods.Ftp.GetFileSize
            End With

            Using ftpResponse As FtpWebResponse = CType(oRequest.GetResponse(), FtpWebResponse)
                ' The server's reported size; any error in this block leaves 0.
                WebFileLength = ftpResponse.ContentLength
                ftpResponse.Close()
            End Using
        Catch
            ' wenn Fehler kann Datei nicht existieren
        Finally
            ' Abort releases the connection whether or not the query succeeded.
            oRequest.Abort()
        End Try
        Return WebFileLength
    End Function

    ''' <summary>
    ''' Setzen  der Größe der lokalen Datei
    ''' </summary>
    Public Function SetLocalFileSize(ByVal Size As Integer) As Boolean
        ' Records a byte count supplied by the caller without touching the disk.
        Me.mLocalFileSize = Size
        Return True
    End Function


    ''' <summary>
    ''' Prüfen der Größe der Lokalen Datei.
    ''' </summary>
    Public Function SetLocalFileSize() As Boolean
        ' Checks the finished archive, then the partial file, then the marker; the first present
        ' decides the size. Returns False only when an I/O or extraction error is thrown.
        Try
            ' Reset on every check; only the marker branch sets it again.
            mDownloadFinished = False
            If File.Exists(mLocalFile) Then
                Dim pFile As New System.IO.FileStream(mLocalFile, System.IO.FileMode.Open)
                Me.mLocalFileSize = pFile.Length
                pFile.Close()
                Return True
            ElseIf File.Exists(mLocalTempFile) Then
                Dim pFile As New System.IO.FileStream(mLocalTempFile, System.IO.FileMode.Open)
                Me.mLocalFileSize = pFile.Length
                pFile.Close()

                ' A partial file that has reached the FTP size counts as complete and is renamed,
                ' extracted, deleted and replaced by the marker. Example: 5242880 bytes both
                ' locally and on the server triggers this; 5000000 locally keeps it partial with
                ' that size.
                If mLocalFileSize = mWebFileSize Then
                    Dim pFileInfo As New FileInfo(mLocalTempFile)
                    pFileInfo.MoveTo(mLocalFile)
                    If File.Exists(mLocalFile) Then
                        ' Unzip 
                        Dim mDirUnZipper As New FastZip
                        mDirUnZipper.ExtractZip(mLocalFile, System.IO.Path.GetDirectoryName(mLocalFile), "")
                        File.Delete(Me.mLocalFile)


                        If File.Exists(System.IO.Path.GetDirectoryName(mLocalFile) & "\UPDATEVERSION") Then File.Delete(System.IO.Path.GetDirectoryName(mLocalFile) & "\UPDATEVERSION")
                        Dim fs As New IO.FileStream(System.IO.Path.GetDirectoryName(mLocalFile) & "\UPDATEVERSION", IO.FileMode.Create)
                        Dim vByte() As Byte = New Text.UTF8Encoding().GetBytes(mWebVersion)
                        fs.Write(vByte, 0, vByte.Length)
                        fs.Close()

                        ' The archive is gone now, so the server size is reported to show the
                        ' transfer as complete.
                        mLocalFileSize = mWebFileSize

                        Return True
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                ' Nothing is on disk; if the marker matches the service version the release was
                ' already unpacked, so the download counts as finished at the server size.
                If File.Exists(System.IO.Path.GetDirectoryName(mLocalFile) & "\UPDATEVERSION") Then
                    Dim pFile As IO.StreamReader
                    pFile = File.OpenText(System.IO.Path.GetDirectoryName(mLocalFile) & "\UPDATEVERSION")
                    Dim sRead As String = pFile.ReadToEnd
                    If mWebVersion.Trim = sRead.Trim Then
                        mDownloadFinished = True

                        mLocalFileSize = mWebFileSize
                        Return True
                    End If
                    pFile.Close()
                End If
            End If
            ' No usable file: size 0, so the LocalFileSize property probes again on its next read.
            mLocalFileSize = 0
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Überprüfe ob Webzugang möglich ist
    ''' </summary>
    Public Function CheckWebConnection() As Boolean
        Dim myConnection As Boolean = False
        Try
            ' First a ping to the configured host with a 500 ms timeout; an exception counts as no
            ' connection.
            myConnection = My.Computer.Network.Ping(My.Settings.WebCheckHost, 500)
        Catch ex As Exception

        End Try
        Try
            ' Fallback when ping fails: an HTTP request through the system proxy with a one-second
            ' timeout, accepted only on status 200; errors leave the result False.
            If myConnection = False Then             ' Prüfung über eine normale Webaktion
                Dim myWebRequest As HttpWebRequest = WebRequest.Create(My.Settings.WebCheckUrl)
                ' Das Standard Webproxy wird genutzt.
                Dim wp As System.Net.IWebProxy = System.Net.WebRequest.GetSystemWebProxy()
                wp.Credentials = System.Net.CredentialCache.DefaultCredentials
                myWebRequest.Proxy = wp
                myWebRequest.PreAuthenticate = True
                myWebRequest.Timeout = 1000
                Dim myWebResponse As HttpWebResponse = myWebRequest.GetResponse()
                If myWebResponse.StatusCode = HttpStatusCode.OK Then
                    myConnection = True
                End If
            End If
        Catch ex As Exception

        End Try
        Return myConnection
    End Function

    Sub New()

        ' Major version below 6 selects the common application data folder; later systems use the
        ' Public Documents folder.
        If System.Environment.OSVersion.Version.Major < 6 Then
            mBasisPath = (System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)).ToString
        Else
            mBasisPath = System.Environment.ExpandEnvironmentVariables("%PUBLIC%\Documents").ToString
        End If

        ' Sets the callback for the whole process, so every TLS connection it makes uses
        ' ValidateCertificate; each new instance assigns it again.
        ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateCertificate

    End Sub
End Class
