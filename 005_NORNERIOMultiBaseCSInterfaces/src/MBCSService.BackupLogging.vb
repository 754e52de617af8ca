' Runs two scheduled service jobs and routes the service's logging. The backup job asks SQL Server
' for the current database name and skips itself until the configured interval has passed since
' the newest matching .bak file. It then writes a dated full backup, prunes older backups, and can
' zip or copy the result into a second folder, which is pruned in turn. The user SQL job runs each
' configured statement on its own. Job steps and most helper events go through AddLog, which
' either raises AddLogItem or, with file logging on, writes per-kind log files and sends errors to
' the Windows event log.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses

Partial Public Class MBCSService

    ''' <summary>
    ''' Phase and status codes start at 1, so a zero value matches no named member.
    ''' </summary>
    Private Enum ePhase
        Datenpflege = 1
        UserSQL = 2
        Cloud = 3
        Features = 4
    End Enum

    Private Enum ePhaseStatus
        Start = 1
        Progress = 2
        Done = 3
    End Enum

    ''' <summary>
    ''' Creates one SQL Server backup of the service item's application database when its schedule
    ''' allows. The guards run in order: cancellation, the item's backup flag, the DBMS type, the
    ''' backup folder and the database name. The first three return without logging, while the
    ''' folder and name checks write a framed error. An exception escaping any step is logged as an
    ''' error by the outer Catch, which then skips the DoWorkFinished line.
    ''' </summary>
    Private Sub DoWork_Backup(oServiceItem As clsMBCSServiceItem)

        Try

            If _CancelRequested Then Exit Sub

            If Not oServiceItem.DoWork_Backup Then Exit Sub
            If oServiceItem.Application.Database.DBMS <> Enums.eDBMS.eSQLServer Then Exit Sub

            If Not System.IO.Directory.Exists(oServiceItem.BackupPath) Then
                AddLog("DoWork: Backup")
                AddLog("Error: DoWork_Backup: Das Backup-Verzeichnis ist nicht vorhanden.", True, True)
                AddLog("DoWorkFinished: Backup")
                Exit Sub
            End If

            ' DB_NAME() returns the name of the database the open connection is using, so the
            ' backup always targets whatever that connection points at.
            Dim sDataBaseName As String = oServiceItem.Application.NetObjects.Access.ExecuteScalar(oServiceItem.Application.Database.OLEDBConnection,
                                                                                                   "SELECT DB_NAME() AS DataBaseName",
                                                                                                   oServiceItem.DataBase_Timeout,
                                                                                                   oServiceItem.Application.Database.OLEDBTransaction,
                                                                                                   True)
            If sDataBaseName.Trim = "" Then
                AddLog("DoWork: Backup")
                AddLog("Error: DoWork_Backup: Die zu sichernde Datenbank konnte nicht ermittelt werden.", True, True)
                AddLog("DoWorkFinished: Backup")
                Exit Sub
            End If

            ' Only files whose names contain '_Sicherung_' plus the database name plus '.bak'
            ' count below, so backups of other databases in the same folder are ignored.
            Dim oFileSearch As New clsFileSearch(oServiceItem.BackupPath, "*.*", "*")
            oFileSearch.Search(New IO.DirectoryInfo(oServiceItem.BackupPath), "*.bak", Nothing)

            ' Bei sehr grossen Datenbanken soll das verzögerte erstellen der Datensicherung automatisch greifen
            ' Dazu ermittelt das Programm wann die letzte Datensicherung erstellt wurde
            ' Die Pause in Stunden wird hierauf berechnet 
            Dim Alter_Datensicherung_Stunden As Integer = 1000
            ' The start value 1000 stands for no matching backup found. It is above every
            ' threshold below, so a first backup is never delayed. Otherwise the smallest age
            ' wins: files 50 and 200 hours old give 50.
            If oFileSearch.Files.Count > 0 Then
                For Each oFile As IO.FileInfo In oFileSearch.Files
                    If oFile.Name.Contains("_Sicherung_" & sDataBaseName & ".bak") Then
                        ' Age is taken from the file's creation time, not from the date in its
                        ' name.
                        Dim Alter_Stunden As Integer = CInt(DateDiff(DateInterval.Hour, oFile.CreationTime, Now))
                        If Alter_Stunden < Alter_Datensicherung_Stunden Then Alter_Datensicherung_Stunden = Alter_Stunden
                    End If
                Next
            End If

            ' Verzögern, wenn die letzte Datensicherung zu jung ist
            Select Case oServiceItem.BackupIntervall
                ' Returns without logging when the newest backup is younger than the interval. A
                ' backup 30 hours old lets a daily run proceed but stops a weekly run, since 30 <
                ' 168. An interval value matching none of these cases never delays.
                Case clsMBCSServiceItem.eBackupIntervall.Taeglich
                    If Alter_Datensicherung_Stunden < 24 Then Exit Sub
                Case clsMBCSServiceItem.eBackupIntervall.Woechentlich
                    If Alter_Datensicherung_Stunden < 168 Then Exit Sub       ' 7 * 24 Stunden
                Case clsMBCSServiceItem.eBackupIntervall.Monatlich
                    If Alter_Datensicherung_Stunden < 720 Then Exit Sub       ' 30 * 24 Stunden
            End Select

            Dim DateiName As String
            ' The date comes first in the name, so there is one backup file per database per day,
            ' and a second run on the same day replaces that day's file.
            DateiName = Now.ToString("yyyy-MM-dd") & "_Sicherung_" & sDataBaseName & ".bak"

            ' Removing an existing same-day file means the file on disk afterwards holds only this
            ' run's backup.
            If System.IO.File.Exists(oServiceItem.BackupPath & "\" & DateiName) Then
                System.IO.File.Delete(oServiceItem.BackupPath & "\" & DateiName)
            End If
            If System.IO.File.Exists(oServiceItem.BackupPath & "\" & DateiName) Then
                AddLog("DoWork: Backup")
                AddLog("Error: DoWork_Backup: Bestehende Datei konnt nicht gelöscht werden.", True, True)
                AddLog("DoWorkFinished: Backup")
                Exit Sub
            End If

            AddLog("DoWork: Backup")

            ' A closing bracket in the database name is doubled to keep the bracketed identifier
            ' intact, so a database named a]b becomes [a]]b]. Single quotes in the path are
            ' doubled inside the string literal.
            Dim SQL As String = "BACKUP DATABASE [" & sDataBaseName.Replace("]", "]]") & "] TO DISK='" & (oServiceItem.BackupPath & "\" & DateiName).Replace("'", "''") & "' WITH DESCRIPTION='Automatische Sicherung durch den MultiBaseCS Service'"
            ' The timeout here is the fixed value 600, not the item's DataBase_Timeout used for
            ' the name query.
            oServiceItem.Application.NetObjects.Access.Execute(oServiceItem.Application.Database.OLEDBConnection,
                                                               SQL,
                                                               600,
                                                               oServiceItem.Application.Database.OLEDBTransaction,
                                                               True)

            ' The parameter stores the current time as a tick count string, and it is written
            ' before the file check that follows.
            oServiceItem.Application.Database.Parameter.SetParameter(BaseClasses.clsEnums.eParameter.LastDataBaseBackup, CStr(Now.Ticks))

            ' If the backup file did not appear, this reports the failure and skips pruning and
            ' copying.
            If Not System.IO.File.Exists(oServiceItem.BackupPath & "\" & DateiName) Then
                AddLog("Error: DoWork_Backup: Sicherung konnte nicht erstellt werden.", True, True)
                AddLog("DoWorkFinished: Backup")
                Exit Sub
            End If

            ' BackupFiles 1, 2 and 3 keep the newest 1, 3 and 5 matching backups, and 4 or more
            ' skips pruning. A value below 1 matches no case and leaves oDatum at its default, so
            ' no file is older and nothing is deleted.
            If oServiceItem.BackupFiles < 4 Then

                oFileSearch = New clsFileSearch(oServiceItem.BackupPath, "*.*", "*")
                oFileSearch.Search(New IO.DirectoryInfo(oServiceItem.BackupPath), "*.bak", Nothing)

                ' The list is keyed by creation time, so ascending order runs oldest to newest.
                ' Two matching files with the same creation time make Add throw, which the outer
                ' Catch logs.
                Dim oSortList As New SortedList(Of Date, IO.FileInfo)
                oSortList.Clear()
                For Each oFile As IO.FileInfo In oFileSearch.Files
                    If oFile.Name.Contains("_Sicherung_" & sDataBaseName & ".bak") Then
                        oSortList.Add(oFile.CreationTime, oFile)
                    End If
                Next

                Dim bDelete As Boolean = True
                Dim oDatum As Date

                ' Each case demands a minimum count before deleting. With BackupFiles 2 and 5
                ' files, Keys(2) is the third newest, keys 0 and 1 are deleted and three remain.
                ' With 3 files nothing is deleted.
                Select Case oServiceItem.BackupFiles
                    Case 1
                        If oSortList.Keys.Count < 2 Then
                            bDelete = False
                        Else
                            oDatum = oSortList.Keys(oSortList.Keys.Count - 1)
                        End If
                    Case 2
                        If oSortList.Keys.Count < 4 Then
                            bDelete = False
                        Else
                            oDatum = oSortList.Keys(oSortList.Keys.Count - 3)
                        End If
                    Case 3
                        If oSortList.Keys.Count < 6 Then
                            bDelete = False
                        Else
                            oDatum = oSortList.Keys(oSortList.Keys.Count - 5)
                        End If
                End Select

                If bDelete Then
                    ' Only keys strictly older than oDatum are removed, so oDatum's own file and
                    ' every newer one survive.
                    For i As Integer = 0 To oSortList.Keys.Count - 1
                        If oSortList.Keys(i) < oDatum Then
                            IO.File.Delete(oSortList(oSortList.Keys(i)).FullName)
                        End If
                    Next
                End If

            End If

            ' With BackupCopyFile set, the new backup is zipped into the temp folder and moved to
            ' BackupCopyPath. If no zip exists afterwards, the raw .bak is copied there instead.
            If oServiceItem.BackupCopyFile Then

                '' Zunächst das File kopieren, copy/zip richtet sich hierauf aus
                If Not System.IO.Directory.Exists(oServiceItem.BackupCopyPath) Then
                    AddLog("Error: DoWork_Backup: Das Zielverzeichnis für die komprimierte Backup-Datei ist nicht vorhanden.", True, True)
                    AddLog("DoWorkFinished: Backup")
                    Exit Sub
                End If

                Dim TempPath As String

                TempPath = IO.Path.GetTempPath
                ' A trailing backslash is added so plain concatenation yields a valid file path.
                If Not TempPath.EndsWith("\") Then TempPath = TempPath & "\"

                Dim CopyPath As String
                Dim TMP_Filename As String

                ' The archive takes the backup's name with .zip in place of .bak, which is the
                ' pattern the copy-folder pruning later matches.
                TMP_Filename = TempPath & System.IO.Path.GetFileNameWithoutExtension(DateiName) & ".zip"

                ' The backup is streamed in 4096-byte chunks, so the .bak file is never held in
                ' memory as a whole.
                Dim Buffer(4095) As Byte
                Dim CompresseOK As Boolean = False
                Try
                    If IO.File.Exists(TMP_Filename) Then
                        IO.File.Delete(TMP_Filename)
                    End If
                    If Not IO.File.Exists(TMP_Filename) Then
                        Dim newFile As ICSharpCode.SharpZipLib.Zip.ZipOutputStream
                        newFile = New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(IO.File.Create(TMP_Filename))
                        Using sourceStream As New IO.FileStream(oServiceItem.BackupPath & "\" & DateiName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                            ' The archive holds one entry named after the .bak file, without any
                            ' folder path.
                            Dim fileEntry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(DateiName)
                            newFile.PutNextEntry(fileEntry)
                            Dim readCount As Integer = sourceStream.Read(Buffer, 0, Buffer.Length)
                            Do While readCount > 0
                                newFile.Write(Buffer, 0, readCount)
                                readCount = sourceStream.Read(Buffer, 0, Buffer.Length)
                            Loop
                        End Using
                        ' Finish writes the zip's closing directory, and Close then closes the
                        ' file stream beneath it.
                        newFile.Finish()
                        newFile.Close()
                        If CompresseOK Then
                            If IO.File.Exists(TMP_Filename) Then
                                IO.File.Delete(TMP_Filename)
                            End If
                        End If

                    End If

                Catch ex As Exception

                End Try

                ' Whether the temp zip exists decides the branch. Without it, the uncompressed
                ' backup is copied.
                If System.IO.File.Exists(TMP_Filename) Then
                    CopyPath = oServiceItem.BackupCopyPath
                    If Not CopyPath.EndsWith("\") Then
                        CopyPath = CopyPath & "\"
                    End If
                    CopyPath = CopyPath & System.IO.Path.GetFileName(TMP_Filename)
                    ' Move and Copy here do not overwrite, so a file of the same name already in
                    ' BackupCopyPath raises an exception for the outer Catch.
                    System.IO.File.Move(TMP_Filename, CopyPath)
                Else
                    CopyPath = oServiceItem.BackupCopyPath
                    If Not CopyPath.EndsWith("\") Then
                        CopyPath = CopyPath & "\"
                    End If
                    CopyPath = CopyPath & DateiName
                    IO.File.Copy(oServiceItem.BackupPath & "\" & DateiName, CopyPath)
                End If

            End If


            ' Pruning of the copy folder runs whether or not BackupCopyFile is set. It counts only
            ' .zip files matching the database name, so raw .bak copies there are never pruned.
            ' Values 1, 2 and 3 keep the newest 1, 3 and 5 archives, as above.
            If oServiceItem.BackupCopyFiles < 4 Then

                oFileSearch = New clsFileSearch(oServiceItem.BackupCopyPath, "*.*", "*")
                oFileSearch.Search(New IO.DirectoryInfo(oServiceItem.BackupCopyPath), "*.zip", Nothing)

                Dim oSortList As New SortedList(Of Date, IO.FileInfo)
                oSortList.Clear()
                For Each oFile As IO.FileInfo In oFileSearch.Files
                    If oFile.Name.Contains("_Sicherung_" & sDataBaseName & ".zip") Then
                        oSortList.Add(oFile.CreationTime, oFile)
                    End If
                Next

                Dim bDelete As Boolean = True
                Dim oDatum As Date

                Select Case oServiceItem.BackupCopyFiles
                    Case 1
                        If oSortList.Keys.Count < 2 Then
                            bDelete = False
                        Else
                            oDatum = oSortList.Keys(oSortList.Keys.Count - 1)
                        End If
                    Case 2
                        If oSortList.Keys.Count < 4 Then
                            bDelete = False
                        Else
                            oDatum = oSortList.Keys(oSortList.Keys.Count - 3)
                        End If
                    Case 3
                        If oSortList.Keys.Count < 6 Then
                            bDelete = False
                        Else
                            oDatum = oSortList.Keys(oSortList.Keys.Count - 5)
                        End If
                End Select

                If bDelete Then
                    For i As Integer = 0 To oSortList.Keys.Count - 1
                        If oSortList.Keys(i) < oDatum Then
                            IO.File.Delete(oSortList(oSortList.Keys(i)).FullName)
                        End If
                    Next
                End If


            End If

            AddLog("DoWorkFinished: Backup")

        Catch ex As Exception
            AddLog("Error: DoWork_Backup: " & ex.Message, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Runs each configured user SQL statement in turn through the application's connection and
    ''' transaction. A failing statement is caught and logged inside the loop, so the remaining
    ''' statements still run. The outer Catch only sees failures outside a single statement.
    ''' </summary>
    Private Sub DoWork_UserSQL(oServiceItem As clsMBCSServiceItem)

        Try
            If _CancelRequested Then Exit Sub

            If Not oServiceItem.DoWork_UserSQL Then Exit Sub

            AddLog("DoWork: UserSQL")

            If oServiceItem.UserSQL.Count = 0 Then
                AddLog("DoWork: UserSQL: Keine SQL-Statements vorhanden")
                AddLog("DoWorkFinished: UserSQL")
                Exit Sub
            End If

            For Each UserSQL As String In oServiceItem.UserSQL

                Try
                    oServiceItem.Application.NetObjects.Access.Execute _
                        (oServiceItem.Application.Database.OLEDBConnection, UserSQL, oServiceItem.DataBase_Timeout, oServiceItem.Application.Database.OLEDBTransaction, True)

                    AddLog("UserSQL (OK): " & UserSQL)

                Catch ex As Exception
                    ' Logged twice, once as ordinary info and once as an error, so a failure can
                    ' appear in both log files and the event log.
                    AddLog("UserSQL (Error): " & UserSQL & vbNewLine & ex.Message)
                    AddLog("UserSQL (Error): " & UserSQL & vbNewLine & ex.Message, True, True)
                End Try

            Next

            AddLog("DoWorkFinished: UserSQL")

        Catch ex As Exception
            AddLog("Error: DoWork_UserSQL: " & ex.Message, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the night window once per tick. The timer is stopped during the check so no tick
    ''' starts meanwhile, then restarted with a 1000 ms interval. When the item only works at night
    ''' and Is_InWorkTime returns false for its start and end times, running work is cancelled.
    ''' </summary>
    Private Sub _TimerStop_Elapsed(sender As Object, e As Timers.ElapsedEventArgs) Handles _TimerStop.Elapsed

        With _TimerStop
            .Stop()
            .Interval = 1001
        End With

        If _ServiceItem.DoWork_AtNight Then
            If Not Is_InWorkTime(_ServiceItem.DoWork_StartTime, _ServiceItem.DoWork_EndTime) Then
                CancelWork()
            End If
        End If

        With _TimerStop
            .Interval = 1000
            .Start()
        End With

    End Sub

    ''' <summary>
    ''' Writes one entry under the source cAppTitle, registering that source in LogName first if it
    ''' does not exist. It returns False instead of throwing on any failure, which lets AddLog call
    ''' it from its own Catch.
    ''' </summary>
    Public Function WriteToEventLog(Entry As String,
                                    Optional EventType As System.Diagnostics.EventLogEntryType = EventLogEntryType.Information,
                                    Optional LogName As String = "Application") As Boolean

        Dim elog As New EventLog()
        Try
            If Not EventLog.SourceExists(cAppTitle) Then EventLog.CreateEventSource(cAppTitle, LogName)
            elog.Source = cAppTitle
            elog.WriteEntry(Entry, EventType)
            WriteToEventLog = True
        Catch ex As Exception
            WriteToEventLog = False
        End Try
    End Function

#Region "Logging"

    ''' <summary>
    ''' Writes a separator without a timestamp, then an empty line, to mark off a block in the log.
    ''' </summary>
    Private Sub AddLogSpaceLine()
        AddLog("#################################################################################################################", False)
        AddLog("", False)
    End Sub

    ''' <summary>
    ''' Central log sink. With file logging off, the text only goes to the AddLogItem event, and
    ''' nothing is collected or written. With it on, errors are first added to _SB_Errors as HTML
    ''' lines and sent to the event log. That happens before the file name and enabling flags are
    ''' checked, so an error reaches the event log even when error file logging is disabled.
    ''' </summary>
    Private Sub AddLog(LogText As String, Optional AddTime As Boolean = True, Optional IsError As Boolean = False)

        Dim LogFileName As String = ""

        Try
            If AddTime Then
                LogText = Now.ToLongTimeString & ": " & LogText
            End If

            If Not _LogToFile Then
                RaiseEvent AddLogItem(LogText)
                Exit Sub
            End If

            If IsError Then _SB_Errors.Append(LogText & "<br/>")
            If IsError Then WriteToEventLog(LogText, EventLogEntryType.Error)

            ''''''''''    Speicherort ermitteln

            If IsError Then
                LogFileName = Protokolle_FileName_Error
            Else
                LogFileName = Protokolle_FileName_Info
            End If

            ' An empty file name for the chosen kind turns off file output for that kind.
            If LogFileName.Trim = "" Then Exit Sub

            ''''''''''    Log schreiben, wenn DoWork_LogErrors bzw. DoWork_LogData = True 

            If Not _ServiceItem Is Nothing Then
                ' The current service item's flags decide. Without one, the service-wide Log_
                ' flags from _ServiceItems are used.
                If IsError Then
                    If Not _ServiceItem.DoWork_LogErrors Then Exit Sub
                Else
                    If Not _ServiceItem.DoWork_LogData Then Exit Sub
                End If
            Else
                If IsError Then
                    If Not _ServiceItems.Log_LogErrors Then Exit Sub
                Else
                    If Not _ServiceItems.Log_LogData Then Exit Sub
                End If
            End If

            ' Both branches write one UTF-8 line. The else branch, used when the file is missing,
            ' also sets _IsErrorLogCreated when it creates an error file.
            If System.IO.File.Exists(LogFileName) Then
                Dim LogFile As New System.IO.FileStream(LogFileName, System.IO.FileMode.Append)
                Dim strbytes() As Byte = New System.Text.UTF8Encoding().GetBytes(LogText & vbNewLine)
                LogFile.Write(strbytes, 0, strbytes.Length)
                LogFile.Close()
            Else
                If IsError Then
                    _IsErrorLogCreated = True
                End If
                Dim LogFile As New System.IO.FileStream(LogFileName, System.IO.FileMode.OpenOrCreate)
                Dim strbytes() As Byte = New System.Text.UTF8Encoding().GetBytes(LogText & vbNewLine)
                LogFile.Write(strbytes, 0, strbytes.Length)
                LogFile.Close()
            End If

        Catch ex As Exception

            ' A failure while writing falls back to the event log. An info line is written there
            ' in place of the file, while an error only reports the AddLog exception message,
            ' because its text was already sent there before the file step.
            If Not IsError Then
                WriteToEventLog("Log: " & LogText)
            Else
                WriteToEventLog("Error: AddLog: " & ex.Message, EventLogEntryType.Error)
            End If

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Takes the same single string that AddLog raises through AddLogItem.
    ''' </summary>
    Public Delegate Sub AddLogItemEventHandler(LogText As String)

    ''' <summary>
    ''' Deletes logs named by date plus _MBCS-Service.log or _MBCS-Service_Error.log for each day
    ''' from 15 to 2000 days back, counting deletions in nCount. Files are found by exact
    ''' date-derived name, not by listing the folder. A log from 10 days ago stays and one from 20
    ''' days ago goes, while anything older than 2000 days or named differently is never touched. A
    ''' missing log folder counts as success with nCount 0.
    ''' </summary>
    Private Function DeleteOldLogFiles(ByRef nCount As Integer) As Boolean

        Dim ServicePath As String = ""

        Try
            nCount = 0

            ' The folder under %PUBLIC% wins over the one under common application data when both
            ' exist.
            If (System.IO.Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH\MBCS_Service\Protokolle")) Then
                ServicePath = System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH\MBCS_Service\Protokolle"
            ElseIf (System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service\Protokolle")) Then
                ServicePath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service\Protokolle"
            End If

            If Not System.IO.Directory.Exists(ServicePath) Then
                DeleteOldLogFiles = True
                Exit Function
            End If

            Dim nPeriod As Integer = 15       '15 Tage
            Dim DateTime_Period As DateTime
            Dim sPath As String

            Do
                DateTime_Period = DateTime.Now.AddDays(-nPeriod)

                sPath = ServicePath & "\" & Format(DateTime_Period, "yyyy-MM-dd") & "_MBCS-Service.log"
                If System.IO.File.Exists(sPath) Then
                    System.IO.File.Delete(sPath)
                    nCount = nCount + 1
                End If
                sPath = ServicePath & "\" & Format(DateTime_Period, "yyyy-MM-dd") & "_MBCS-Service_Error.log"
                If System.IO.File.Exists(sPath) Then
                    System.IO.File.Delete(sPath)
                    nCount = nCount + 1
                End If

                nPeriod += 1
                ' Days 15 through 2000 inclusive are probed, which is 1986 days with two file
                ' names each.
                If nPeriod > 2000 Then Exit Do

            Loop

            DeleteOldLogFiles = True

        Catch ex As Exception
            AddLog("Error: DeleteOldLogFiles: " & ex.Message, True, True)
            DeleteOldLogFiles = False
        End Try

    End Function

    ''' <summary>
    ''' Takes Config.xml from the Config folder under %PUBLIC% or, failing that, under common
    ''' application data, and returns the result of _ServiceItems.ReadDataFromXML for it. Exceptions
    ''' are logged and return False.
    ''' </summary>
    Private Function ReadDataFromXML() As Boolean

        Dim XMLFile As String = ""

        Try

            If (System.IO.Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH\MBCS_Service\Config")) Then
                XMLFile = System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH\MBCS_Service\Config\Config.xml"
            ElseIf (System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service\Config")) Then
                XMLFile = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service\Config\Config.xml"
            End If

            AddLog("ReadDataFromXML: MBCS-Service Konfiguration auslesen, XML-File: " & XMLFile)

            ReadDataFromXML = _ServiceItems.ReadDataFromXML(XMLFile)

        Catch ex As Exception
            AddLog("Error: ReadDataFromXML: " & ex.Message, True, True)
            ReadDataFromXML = False
        End Try

    End Function

    Private Sub _Cloud_SyncError(ErrNumber As Integer, ErrMessage As String) Handles _Cloud.SyncError
        ' The error code is appended to the message only when it is neither 0 nor -99.
        If ErrNumber <> -99 And ErrNumber <> 0 Then
            AddLog("Error: DoWork_Cloud: SyncError: " & ErrMessage & " (Fehlercode: " & ErrNumber & ")", True, True)
        Else
            AddLog("Error: DoWork_Cloud: SyncError: " & ErrMessage, True, True)
        End If
    End Sub

    Private Sub _Cloud_LogAction(LogText As String) Handles _Cloud.LogAction
        AddLog("Cloud: " & LogText)
    End Sub

    Private Sub _Cloud_LogDetail(LogText As String) Handles _Cloud.LogDetail
        ' Cloud detail lines are logged only when the current service item has
        ' DoWork_LogCloudDetails set.
        If _ServiceItem.DoWork_LogCloudDetails Then
            AddLog("Cloud (Details): " & LogText)
        End If
    End Sub

    ''' <summary>
    ''' The helper events from here on are forwarded to AddLog with a job prefix. LogError events
    ''' take the error path, and the rest become timestamped info lines.
    ''' </summary>
    Private Sub _RefSystemCoords_LogAction(LogText As String) Handles _RefSystemCoords.LogAction
        AddLog("DoWork_GISTable: " & LogText)
    End Sub

    Private Sub _RefSystemCoords_LogError(LogError As String) Handles _RefSystemCoords.LogError
        AddLog("Error: DoWork_GISTable: " & LogError, True, True)
    End Sub

    Private Sub _DataMaintenance_LogError(ErrMsg As String) Handles _DataMaintenance.LogError
        AddLog("Error: DoWork_Datenpflege: " & ErrMsg, True, True)
    End Sub

    Private Sub _DataMaintenance_LogAction(LogMsg As String) Handles _DataMaintenance.LogAction
        AddLog("DoWork_Datenpflege: " & LogMsg)
    End Sub

    Private Sub _DatenTransfer_LogError(ByVal ErrMsg As String) Handles _DatenTransfer.LogError
        AddLog("Error: DoWork_DatenTransfer: " & ErrMsg, True, True)
    End Sub

    Private Sub _TransponierteOrte_LogAction(ByVal LogMsg As String) Handles _TransponierteOrte.LogAction
        AddLog("DoWork_DatenTransferTransponiert: " & LogMsg)
    End Sub
    Private Sub _TransponierteOrte_LogError(ByVal ErrMsg As String) Handles _TransponierteOrte.LogError
        AddLog("Error: DoWork_DatenTransferTransponiert: " & ErrMsg, True, True)
    End Sub


    Private Sub _DatenTransfer_LogAction(ByVal Action As String) Handles _DatenTransfer.LogAction
        AddLog("DoWork_DatenTransfer: " & Action)
    End Sub

    Private Sub _DatenRegionen_LogError(ByVal ErrMsg As String) Handles _DatenRegionen.LogError
        AddLog("Error: DoWork_DatenRegionen: " & ErrMsg, True, True)
    End Sub

    Private Sub _DatenRegionen_LogAction(ByVal Action As String) Handles _DatenRegionen.LogAction
        AddLog("DoWork_DatenRegionen: " & Action)
    End Sub

    Private Sub _Export_Werbeo_LogError(ByVal ErrMsg As String) Handles _Export_Werbeo.LogError
        AddLog("Error: DoWork_Werbeo_Export: " & ErrMsg, True, True)
    End Sub

    Private Sub _Export_Werbeo_LogAction(ByVal Action As String) Handles _Export_Werbeo.LogAction
        AddLog("DoWork_Werbeo_Export: " & Action)
    End Sub

    Private Sub _Import_Werbeo_LogError(ByVal ErrMsg As String) Handles _Import_Werbeo.LogError
        AddLog("Error: DoWork_Werbeo_Import: " & ErrMsg, True, True)
    End Sub

    Private Sub _Import_Werbeo_LogAction(ByVal Action As String) Handles _Import_Werbeo.LogAction
        AddLog("DoWork_Werbeo_Import: " & Action)
    End Sub

    Private Sub _Import_MBCS_ShowMsgBox_Info(ByVal InfoText As String) Handles _Import.ShowMsgBox_Info
        ' Import message-box events bypass AddLog and go to _WorkerItem's AddLogItem and
        ' AddLogErrorItem instead.
        _WorkerItem.AddLogItem(InfoText)
    End Sub

    Private Sub _Import_MBCS_ShowMsgBox_Error(ByVal ErrorText As String) Handles _Import.ShowMsgBox_Error
        _WorkerItem.AddLogErrorItem(ErrorText)
    End Sub

End Class
