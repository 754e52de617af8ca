' Watches a per-application update folder for a newer installer and announces it through the
' HasUpdate event. Given a title and a positive major version, the constructor starts a repeating
' timer and launches an external update manager whose path is read from the registry. Each timer
' tick runs CheckForUpdate, which calls GetUpdate with the stored version parts. GetUpdate finds
' an installer and a version file in a shared download directory, then asks IsNewVersion whether
' the file's version is higher than the local one. Failures are swallowed and reported as an empty
' path.
Imports System.IO
Imports Microsoft.Win32

Namespace Components
    Public Class clsUpdateManager

        ''' <summary>
        ''' Raised with the full installer path when the version file is newer. The timer has no
        ''' synchronizing object, so this is raised on a thread-pool thread.
        ''' </summary>
        Public Event HasUpdate(ByVal MSIPath As String)

        Dim WithEvents _Timer As System.Timers.Timer

        ' Local Version
        Dim _AppTitle As String = ""
        Dim _Major As Integer = 0
        ''' <summary>
        ''' The value -1 in Minor, Build or Revision means that part is left out of the local
        ''' version string. Major 0 disables the whole manager.
        ''' </summary>
        Dim _Minor As Integer = -1
        Dim _Build As Integer = -1
        Dim _Revision As Integer = -1

        Dim _TimerInterval As Integer = 10 * 60 * 1000  ' = 10 Minuten

        ''' <summary>
        ''' Revision comes before Build here, unlike GetUpdate, so positional callers must keep this
        ''' order.
        ''' </summary>
        Public Sub New(Optional ByVal AppTitle As String = "", _
                       Optional ByVal Major As Integer = 0, _
                       Optional ByVal Minor As Integer = -1, _
                       Optional ByVal Revision As Integer = -1, _
                       Optional ByVal Build As Integer = -1, _
                       Optional ByVal TimerInterval As Integer = 10 * 60 * 1000)

            _AppTitle = AppTitle
            ' Only values above the defaults overwrite the fields, so Major 0 or a negative part
            ' keeps the "omitted" default.
            If Major > 0 Then _Major = Major
            If Minor > -1 Then _Minor = Minor
            If Revision > -1 Then _Revision = Revision
            If Build > -1 Then _Build = Build

            ' Without a title and a positive major version nothing starts: no timer, no external
            ' manager, and HasUpdate never fires. The timer repeats, and its first check comes
            ' only after one full interval, not here.
            If _AppTitle <> "" And _Major > 0 Then
                _TimerInterval = TimerInterval

                _Timer = New Timers.Timer

                With _Timer
                    .Interval = _TimerInterval
                    .Start()
                End With

                StartUpdateManager()
            End If

        End Sub


        Private Sub TimerTick() Handles _Timer.Elapsed

            CheckForUpdate()
        End Sub

        Private Sub CheckForUpdate()
            ' Any exception is ignored, so a failed check simply waits for the next tick.
            Try

                Dim sInstallfile As String = GetUpdate(_AppTitle, _Major, _Minor, _Build, _Revision)
                If sInstallfile.Trim <> "" Then
                    RaiseEvent HasUpdate(sInstallfile)
                End If

            Catch ex As Exception

            End Try
        End Sub


        Public Function GetUpdate(ByVal AppTitle As String, ByVal Major As Integer, Optional ByVal Minor As Integer = -1, Optional ByVal Build As Integer = -1, Optional ByVal Revision As Integer = -1) As String

            Dim sVersion As String = ""
            Dim oFs As NORNERIO.Standard.BaseClasses.clsFileSearch = Nothing

            Try
                Dim sDownloadDir As String
                Dim sMSIPath As String
                Dim sVersionFile As String

                ' Windows versions before major 6 use the common application data folder. Later
                ' ones use the Public user's Documents folder.
                If Environment.OSVersion.Version.Major < 6 Then
                    sDownloadDir = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString
                Else
                    sDownloadDir = Environment.ExpandEnvironmentVariables("%PUBLIC%\Documents").ToString
                End If


                ' Omitted parts are skipped. For example, Major 2, Minor 1, Build -1 and Revision
                ' 3 give "2.1.3", so Revision moves into the third position.
                sVersion = Major.ToString
                If Minor > -1 Then sVersion &= "." & Minor.ToString
                If Build > -1 Then sVersion &= "." & Build.ToString
                If Revision > -1 Then sVersion &= "." & Revision.ToString

                ' Die Downloaddatei definieren
                sMSIPath = sDownloadDir & "\melrevik GmbH\Updates\" & AppTitle & "\setup.exe"
                'Check if setup.exe exists if not try search for Exe file and use first one
                If Not File.Exists(sMSIPath) Then
                    ' This is the fallback when setup.exe is absent. It takes the first file with
                    ' an .exe extension, in any letter case, in the order clsFileSearch returns.
                    ' If there is none, sMSIPath keeps the setup.exe path and the later
                    ' File.Exists check fails.
                    oFs = New NORNERIO.Standard.BaseClasses.clsFileSearch(sDownloadDir & "\melrevik GmbH\Updates\" & AppTitle, "*.*", "*")
                    oFs.Search(Nothing, Nothing, Nothing)
                    For Each oFile As FileInfo In oFs.Files
                        Dim sExt As String = oFile.Extension.Trim().ToLower()
                        If sExt <> ".exe" Then
                            Continue For
                        End If
                        sMSIPath = oFile.FullName
                        Exit For
                    Next
                End If

                ' Die VersionsInfoDatei definieren
                sVersionFile = sDownloadDir & "\melrevik GmbH\Updates\" & AppTitle & "\UPDATEVERSION"

                ' Wenn es die Version gibt, die msi vorhanden ist und die Version neuer ist als die des Programms

                If File.Exists(sVersionFile) Then
                    ' Die UpdateDateiversion aus dem File auslesen
                    Dim sr As StreamReader
                    ' The whole file content, including any line break, becomes the candidate
                    ' version for IsNewVersion.
                    sr = New StreamReader(sVersionFile)
                    Dim sFileVersion As String = sr.ReadToEnd
                    sr.Close()
                    sr.Dispose()

                    ' und mit dem Programm vergleichen
                    If IsNewVersion(sFileVersion, sVersion) And File.Exists(sMSIPath) Then

                        ' Dann ein Update anbieten
                        Return sMSIPath

                    End If

                End If

                ' Reached when the version file is missing, its version is not higher, or no
                ' installer exists.
                Return ""


            Catch ex As Exception
                Return ""
            End Try

        End Function


        Public Sub StartUpdateManager()
            '**************************************************************
            ' Name: StartUpdateManager
            '
            ' Parameter: keine
            '
            ' Returnwert: keiner
            '
            ' Beschreibung: Startet den Updatemanager, der sich automatisch selber in den Systray legt.

            '**************************************************************
            Dim rkey As RegistryKey = Nothing
            Try

                ' Pfad des Updatemanagers aus der Registry holen
                rkey = Registry.LocalMachine.OpenSubKey("Software")
                ' Each level is opened read-only and its parent is closed right away. A missing
                ' level ends the method quietly.
                If rkey Is Nothing Then Exit Sub

                Dim rkeyParent As RegistryKey = rkey
                rkey = rkey.OpenSubKey("melrevik GmbH")
                rkeyParent.Close()
                If rkey Is Nothing Then Exit Sub

                rkeyParent = rkey
                rkey = rkey.OpenSubKey("UpdateManager")
                rkeyParent.Close()

                ' stimmt der Eintrag, dann wird der Updatemanager gestartet
                ' Der Parameter "-h" sorgt dafür, dass er im Systray startet
                If rkey.GetValue("Path") IsNot Nothing Then

                    ' Der angegebene Updatemanager ist existent, dann starten.
                    Dim sPfad As String = rkey.GetValue("Path").ToString

                    If File.Exists(sPfad) Then
                        ' Shell starts the process and returns without waiting for it.
                        Shell(sPfad & " -h")
                    End If

                End If

            Catch ex As Exception

            Finally
                ' Only the deepest opened key is still open here, because the parents were closed
                ' along the way.
                If rkey IsNot Nothing Then rkey.Close()
            End Try

        End Sub


        ' Diese Funktion gibt wahr zurück, wenn sCurrent-Version > sLocal-Version ist.
        Private Function IsNewVersion(ByVal sCurrent As String, ByVal sLocal As String) As Boolean

            ' Normalises the candidate version. It is padded to four parts, any entry that
            ' IsNumber rejects becomes 0, and parts two to four are zero-padded to four digits.
            Dim sVersion() As String = Split(sCurrent, ".")
            If UBound(sVersion) < 3 Then ReDim Preserve sVersion(3)
            Dim i As Integer
            For i = LBound(sVersion) To UBound(sVersion)
                If Not BaseClasses.clsGlobalFunctions.IsNumber(sVersion(i)) Then sVersion(i) = "0"
            Next
            ' After padding there are always at least four entries. With more than four, no case
            ' matches and the raw string is compared.
            Select Case UBound(sVersion)
                Case 2
                    sCurrent = CInt(sVersion(0)) & "." & Format(CInt(sVersion(1)), "0000") & "." & Format(CInt(sVersion(2)), "0000")

                Case 3
                    sCurrent = CInt(sVersion(0)) & "." & Format(CInt(sVersion(1)), "0000") & "." & Format(CInt(sVersion(2)), "0000") & "." & Format(CInt(sVersion(3)), "0000")
            End Select

            sVersion = Split(sLocal, ".")
            If UBound(sVersion) < 3 Then ReDim Preserve sVersion(3)
            For i = LBound(sVersion) To UBound(sVersion)
                If Not BaseClasses.clsGlobalFunctions.IsNumber(sVersion(i)) Then sVersion(i) = "0"
            Next
            Select Case UBound(sVersion)
                Case 2
                    sLocal = CInt(sVersion(0)) & "." & Format(CInt(sVersion(1)), "0000") & "." & Format(CInt(sVersion(2)), "0000")

                Case 3
                    sLocal = CInt(sVersion(0)) & "." & Format(CInt(sVersion(1)), "0000") & "." & Format(CInt(sVersion(2)), "0000") & "." & Format(CInt(sVersion(3)), "0000")
            End Select


            ' Dots are dropped and the digit strings are compared as numbers. For example, file
            ' "2.1.10" becomes 2.0001.0010.0000, giving 2000100100000. Local "2.1.3" gives
            ' 2000100030000, so the file version is newer. Each part stays in its own digit block
            ' while it is below 10000.
            Return Val(sCurrent.Replace(".", "")) > Val(sLocal.Replace(".", ""))

        End Function

    End Class

End Namespace
