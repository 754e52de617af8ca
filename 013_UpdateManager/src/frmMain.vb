' The form reads the registry for locally installed applications and asks each clsDownload item
' for its web data. It shows them in a grid and downloads pending update archives over FTP on a
' BackgroundWorker, resuming from the size of the partial file already on disk. A completed
' archive is extracted into its update folder and deleted, then an UPDATEVERSION file holding the
' web version is written. Startup runs in order: the constructor sets the base path, ends a second
' instance and reads the -h tray switch; Load builds the ribbon; Shown reads the registry, fills
' the data and the grid, and acts on GetDownloadsStatus. The UI thread and the worker share _Coll,
' _Download and the _DoWork flag, and the worker reaches the UI only through helpers that marshal
' with Invoke or BeginInvoke. In tray mode several paths end the whole process with End once
' nothing is left to do.
Option Explicit On

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.KryptonEx
Imports NORNERIO.Standard.RessourcenFiles
Imports Microsoft.Win32

Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Text

Public Class frmMain

    ''' <summary>
    ''' Visual Basic Collection of clsDownload items, indexed from 1, built by GetLocalApplications.
    ''' Each item's ID is its zero-based insertion position, and that ID, not the collection index,
    ''' is what the grid's hidden ID column and GetDownload match on.
    ''' </summary>
    Private _Coll As Collection
    ''' <summary>
    ''' Set to True by StartDownload and to False by StopDownload. The worker loop checks it before
    ''' each item and the FTP read loop after every buffer, so clearing it is how a running download
    ''' stops. RefreshButtons also uses it to choose whether the start or the stop ribbon button is
    ''' visible.
    ''' </summary>
    Private _DoWork As Boolean = False
    ''' <summary>
    ''' A new worker is created on every StartDownload; StopDownload disposes it and sets it to
    ''' Nothing, so Nothing means no worker exists.
    ''' </summary>
    Private _BW As BackgroundWorker
    ''' <summary>
    ''' The item currently being downloaded, or Nothing between downloads. UpdateRow uses it as the
    ''' default item and to mark the active row, and DeleteTempFile refuses to delete its files.
    ''' </summary>
    Private _Download As clsDownload
    ''' <summary>
    ''' The last FTP request is kept so the next DownloadFile call can abort it, and so stop and
    ''' error paths can abort it.
    ''' </summary>
    Private _ftp As FtpWebRequest
    ''' <summary>
    ''' Root folder for both the log file and the per-application update folders; set once in the
    ''' constructor before anything logs.
    ''' </summary>
    Private _BasisPath As String
    ''' <summary>
    ''' True when the program was started with -h. It then starts hidden behind the tray icon and
    ''' ends itself whenever there is nothing to download or the download stops.
    ''' </summary>
    Private _InTray As Boolean = False
    Private _Res As New clsRessourcen
    ''' <summary>
    ''' Ribbon helper that RefreshButtons uses to find ribbon buttons by their menu-constant tag.
    ''' </summary>
    Private _Ribbon As New NORNERIO.Standard.KryptonEx.clsRibbon

    ''' <summary>
    ''' Result of GetDownloadsStatus. "New" means no pending item has any local bytes yet.
    ''' "Complete" means no pending item's local file is shorter than its web file. "InProgress"
    ''' covers everything in between. The WithMessages variants are chosen when at least one pending
    ''' item has MessageIfReady set.
    ''' </summary>
    Private Enum eAllStatus
        AllNewNoMessages = 1
        InProgressNoMessages = 2
        AllCompleteNoMessages = 3
        NoUpdates = 4
        AllCompleteWithMessages = 5
        AllNewWithMessages = 6
        InProgressWithMessages = 7
    End Enum

    ''' <summary>
    ''' Shared lock so that log writes from the UI thread and from the worker thread never open the
    ''' log file at the same time.
    ''' </summary>
    Private Shared ReadOnly _LogLock As New Object

    ''' <summary>
    ''' Appends one timestamped UTF-8 line to UpdateManager.log below the base path, creating the
    ''' folder first. It takes the shared lock because both threads log, and each write opens and
    ''' closes the file, so no handle stays open between calls.
    ''' </summary>
    Public Sub LogData(ByVal LogText As String)
        SyncLock _LogLock
            'Schreiben in das Logfile
            Dim uFile = _BasisPath & "\melrevik GmbH\UpdateManager\UpdateManager.log"

            If Not IO.Directory.Exists(IO.Path.GetDirectoryName(uFile)) Then
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(uFile))
            End If

            If IO.File.Exists(uFile) Then
                Dim fInfo As New FileInfo(uFile)
                ' When the log is above 1,000,000 bytes it is deleted, and the Append open below
                ' then creates a fresh file, so the log restarts with this entry instead of
                ' growing without end.
                If fInfo.Length > 1000000 Then IO.File.Delete(uFile)

                Dim fs As New FileStream(uFile, FileMode.Append)
                Dim Data As Byte() = New UTF8Encoding().GetBytes(Now.ToString & ": " & LogText & vbCrLf)
                fs.Write(Data, 0, Data.Length)
                fs.Close()
            Else
                ' This branch runs only when the file does not exist, so OpenOrCreate just creates
                ' it and writes from position 0.
                Dim fs As New FileStream(uFile, FileMode.OpenOrCreate)
                Dim Data As Byte() = New UTF8Encoding().GetBytes(Now.ToString & ": " & LogText & vbCrLf)
                fs.Write(Data, 0, Data.Length)
                fs.Close()
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Decides the base path, blocks a second instance and chooses between tray and window mode
    ''' before the form is ever shown.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Windows versions with a major number below 6 have no PUBLIC folder, so those use the
        ' common application data folder; newer versions expand %PUBLIC%\Documents. This must run
        ' before the instance check, because LogData builds its path from _BasisPath.
        If Environment.OSVersion.Version.Major < 6 Then
            _BasisPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString
        Else
            ' Public\Documents als Ordnerbasis für Updates
            _BasisPath = Environment.ExpandEnvironmentVariables("%PUBLIC%\Documents").ToString
        End If


        'Test auf bereits laufende Instanz
        Dim CurrentProcess As Process = Process.GetCurrentProcess()
        ' Any other process with the same name counts as a running instance. The new one logs,
        ' removes its tray icon and ends, while the instance that was already running keeps going.
        Dim Processes = Process.GetProcessesByName(CurrentProcess.ProcessName)
        If Processes.Length > 1 Then
            'bereits aktiv
            LogData("UpdateManager bereits aktiv - Beende zweite Instanz")
            NotifyIcon.Visible = False
            NotifyIcon.Dispose()
            End
        End If


        'Parameter überprüfen
        ' Keine Parameter : Status normal - Fenster öffnen
        ' -h : Status minimiert in Tray starten/reagiert auf Tray-Click

        For i As Integer = 0 To My.Application.CommandLineArgs.Count - 1
            ' The switch is compared in lower case, so -H works too; every other argument is
            ' ignored.
            If My.Application.CommandLineArgs(i).ToLower = "-h" Then
                _InTray = True
            End If
        Next

        ' In tray mode, if neither the ping nor the HTTP check in CheckWebConnection succeeds, the
        ' process ends here before the form appears and without writing a log entry.
        If _InTray Then
            If Not CheckWebConnection() Then
                End
            End If

            ' Tray mode starts minimized and hidden with only the notify icon visible; Load hides
            ' the form again once it has been created.
            NotifyIcon.Visible = True
            WindowState = FormWindowState.Minimized
            Visible = False

            LogData("Starte minimiert")
        Else
            NotifyIcon.Visible = False
            WindowState = FormWindowState.Normal
            Visible = True

            LogData("Starte maximiert")
        End If
    End Sub

    ''' <summary>
    ''' Builds one ribbon group with two triples of three large buttons. Each button carries a menu
    ''' constant as its tag and routes to Menu_Clicked. Any exception while building is swallowed,
    ''' and RefreshButtons in Finally then sets which of the start and stop buttons is visible.
    ''' </summary>
    Private Sub Create_ModulRibbonButtons()
        Dim Group As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroup
        Dim Popup As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
        Dim rib As New clsRibbon

        Try

            Group = rib.Control_Create_KryptonRibbonGroup(
                    clsEnums.eMenuConstants.cRibbon_Group_Updates, "Funktionen", "", False, Nothing, True, False)


            Popup = New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple With {
                     .MinimumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large,
                     .MaximumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
            }

            ' Start and stop carry the same Ctrl+D shortcut; RefreshButtons keeps exactly one of
            ' the two visible, and Menu_Clicked treats both constants as one toggle.
            rib.Control_Create_KryptonRibbonGroupButton(
                                Popup,
                                "Updates",
                                "herunterladen",
                                _Res.GetImage(eIcons32.Download_Down_Blue_32),
                                _Res.GetImage(eIcons16.Download_Down_Blue_16),
                                clsEnums.eMenuConstants.cMenu_Functions_StartDownload,
                                ComponentFactory.Krypton.Ribbon.GroupButtonType.Push,
                                "Updates herunterladen",
                                "Lädt die angezeigten Updates aus dem Internet herunter.",
                                Keys.Control + Keys.D,
                                True, True,
                                AddressOf Menu_Clicked)

            rib.Control_Create_KryptonRibbonGroupButton(
                                Popup,
                                "Download",
                                "anhalten",
                                _Res.GetImage(eIcons32.Stop2_Red_32),
                                _Res.GetImage(eIcons16.Stop2_Red_16),
                                clsEnums.eMenuConstants.cMenu_Functions_StopDownload,
                                ComponentFactory.Krypton.Ribbon.GroupButtonType.Push,
                                "Download anhalten",
                                "Hält den Download der Updates aus dem Internet an.",
                                Keys.Control + Keys.D,
                                True, True,
                                AddressOf Menu_Clicked)

            rib.Control_Create_KryptonRibbonGroupButton(
                                Popup,
                                "Download-Ordner",
                                "öffnen",
                                _Res.GetImage(eIcons32.Folder_Favorites__Document_Blue_32),
                                _Res.GetImage(eIcons16.Folder_Favorites__Document_Blue_16),
                                clsEnums.eMenuConstants.cMenu_Functions_OpenFolder,
                                ComponentFactory.Krypton.Ribbon.GroupButtonType.Push,
                                "Download-Ordner öffnen",
                                "Öffnet den Ordner, in dem die Downloads gespeichert sind.",
                                Nothing,
                                True, True,
                                AddressOf Menu_Clicked)

            ' A triple is added to the group only after its three buttons exist; the second triple
            ' reuses the same variable for a new object.
            Group.Items.Add(Popup)


            Popup = New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple With {
                     .MinimumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large,
                     .MaximumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
            }

            rib.Control_Create_KryptonRibbonGroupButton(
                                Popup,
                                "Installation",
                                "starten",
                                _Res.GetImage(eIcons32.Apply_Profile_Green_32),
                                _Res.GetImage(eIcons16.Apply_Profile_Green_16),
                                clsEnums.eMenuConstants.cMenu_Functions_Setup,
                                ComponentFactory.Krypton.Ribbon.GroupButtonType.Push,
                                "Installation starten",
                                "Startet die Installation der ausgewählen Komponente.",
                                Nothing,
                                True, True,
                                AddressOf Menu_Clicked)

            rib.Control_Create_KryptonRibbonGroupButton(
                                Popup,
                                "Download",
                                "löschen",
                                _Res.GetImage(eIcons32.Delete_Blue_32),
                                _Res.GetImage(eIcons16.Delete_Blue_16),
                                clsEnums.eMenuConstants.cMenu_Functions_DeleteTempFile,
                                ComponentFactory.Krypton.Ribbon.GroupButtonType.Push,
                                "Download löschen",
                                "Löscht die Download-Datei.",
                                Keys.Delete,
                                True, True,
                                AddressOf Menu_Clicked)


            rib.Control_Create_KryptonRibbonGroupButton(
                                Popup,
                                "Update-Manager",
                                "beenden",
                                _Res.GetImage(eIcons32.Shut_Down_White_32),
                                _Res.GetImage(eIcons16.Shut_Down_White_16),
                                clsEnums.eMenuConstants.cMenu_Functions_Quit,
                                ComponentFactory.Krypton.Ribbon.GroupButtonType.Push,
                                "melrevik Update-Manager beenden",
                                "Beendet den melrevik Update-Manager.",
                                Nothing,
                                True, True,
                                AddressOf Menu_Clicked)


            Group.Items.Add(Popup)

            ' The group is attached to the Updates tab only after both triples are filled, so a
            ' failure while building leaves the tab without the group.
            Tab_Updates.Groups.Add(Group)

        Catch ex As Exception

        Finally
            RefreshButtons()
        End Try
    End Sub

    ''' <summary>
    ''' Turns the clicked item into a menu constant and runs the matching action. It reads the tag
    ''' from a ToolStripMenuItem first. Otherwise it reads the Tag of any sender by late binding,
    ''' which covers the Krypton ribbon buttons. A tag that is not numeric ends the method silently.
    ''' Any error an action raises is logged and shown in a message box, and Finally refreshes the
    ''' ribbon buttons.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim tagValue As Object = Nothing
        Dim ID As Integer = 0

        Try

            Dim tsItem = TryCast(sender, ToolStripMenuItem)

            If tsItem IsNot Nothing Then
                tagValue = tsItem.Tag
                ID = CInt(tagValue)
            End If

            If clsGlobalFunctions.IsNumber(tagValue) = False Then
                If tagValue Is Nothing Then
                    ' Late-bound member access, which compiles because the file does not turn on
                    ' Option Strict.
                    tagValue = sender.Tag
                End If
                If clsGlobalFunctions.IsNumber(tagValue) = False Then Exit Sub
                ID = CInt(tagValue)
            End If

            Select Case ID
                ' Both constants toggle on _DoWork rather than on which button was pressed. For
                ' example, Ctrl+D while a download runs reaches this case and stops it.
                Case clsEnums.eMenuConstants.cMenu_Functions_StartDownload, clsEnums.eMenuConstants.cMenu_Functions_StopDownload
                    If _DoWork = False Then
                        StartDownload()
                    ElseIf _DoWork = True Then
                        StopDownload()
                    End If

                Case clsEnums.eMenuConstants.cMenu_Functions_OpenFolder
                    OpenFolder()

                Case clsEnums.eMenuConstants.cMenu_Functions_Setup
                    Setup()

                Case clsEnums.eMenuConstants.cMenu_Functions_DeleteTempFile
                    DeleteTempFile()

                Case clsEnums.eMenuConstants.cMenu_Functions_Quit
                    Quit()
            End Select


        Catch ex As Exception
            LogData("Fehler aufgetreten - " & ex.Message)
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            RefreshButtons()
        End Try
    End Sub

    ''' <summary>
    ''' The worker calls this method too, so it reposts itself to the UI thread with BeginInvoke,
    ''' which does not block the worker. After that, start is visible only when no download runs and
    ''' stop only while one does.
    ''' </summary>
    Private Sub RefreshButtons()
        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(AddressOf RefreshButtons))
            Exit Sub
        End If

        _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, clsEnums.eMenuConstants.cMenu_Functions_StartDownload).Visible = Not _DoWork
        _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, clsEnums.eMenuConstants.cMenu_Functions_StopDownload).Visible = _DoWork

    End Sub

    ''' <summary>
    ''' Only items with HasDownload are counted. Example: item A has web size 500 and local size 0,
    ''' item B has 300 and 300. NoDownloads becomes False, Ready becomes False because of A, and
    ''' None becomes False because of B, so the result is InProgressNoMessages, or
    ''' InProgressWithMessages if either item has MessageIfReady set. Any exception returns
    ''' NoUpdates.
    ''' </summary>
    Private Function GetDownloadsStatus() As eAllStatus
        Dim Ready As Boolean = True
        Dim None As Boolean = True
        Dim NoDownloads As Boolean = True
        Dim Down As clsDownload
        Dim MessageText As Integer = 0

        Try
            'Alle fertig? -> Readly 
            '2. Keine neuen vorhanden? -> none
            '3. Keine Downloads -> NoDownload
            For i As Integer = 1 To _Coll.Count
                Down = TryCast(_Coll(i), clsDownload)
                If Not Down Is Nothing Then

                    If Down.HasDownload Then
                        NoDownloads = False

                        ' A local file larger than the web file still counts as ready; only a
                        ' shorter local file marks the set as unfinished.
                        If Down.WebFileSize > Down.LocalFileSize Then
                            Ready = False
                        End If
                        If Down.LocalFileSize > 0 Then None = False

                        If Down.MessageIfReady = True Then MessageText += 1
                    End If
                End If
            Next

            If NoDownloads Then
                Return eAllStatus.NoUpdates
            End If

            ' None is tested before Ready, so when every pending item has zero local bytes the
            ' result is an AllNew status even if a web size is also zero.
            If None Then
                If MessageText > 0 Then
                    Return eAllStatus.AllNewWithMessages
                Else
                    Return eAllStatus.AllNewNoMessages
                End If
            End If

            If Ready Then
                If MessageText > 0 Then
                    Return eAllStatus.AllCompleteWithMessages
                Else
                    Return eAllStatus.AllCompleteNoMessages
                End If
            End If

            If MessageText > 0 Then
                Return eAllStatus.InProgressWithMessages
            Else
                Return eAllStatus.InProgressNoMessages
            End If

        Catch ex As Exception
            Return eAllStatus.NoUpdates
        End Try
    End Function

    'Hilfsfunktion: Bild in Byte-Array umwandeln
    Function GetArray(ByVal Img As Image) As Byte()
        Dim tmpStream As New IO.MemoryStream()
        Img.Save(tmpStream, System.Drawing.Imaging.ImageFormat.Png)
        tmpStream.Flush()
        Return tmpStream.ToArray()
    End Function


    ''' <summary>
    ''' Uses binary units with two decimals, formatted in the current culture. Example: 1536 gives
    ''' 1.50 KB and 5242880 gives 5.00 MB. A negative size matches no case and falls through to the
    ''' plain number. Because the parameter is an Integer, the GB case reaches at most about 2.00
    ''' GB.
    ''' </summary>
    Private Function FormatFileSize(ByVal Size As Integer) As String
        Select Case Size
            Case 0 To 1023
                Return CStr(Size) & " Bytes"

            Case 1024 To 1048575
                Return Format(CDbl(Size / 1024), "###0.00") & " KB"

            Case 1048576 To 1073741823
                Return Format(CDbl(Size / 1048576), "###0.00") & " MB"

            Case Is > 1073741823
                Return Format(CDbl(Size / 1073741824), "###0.00") & " GB"

        End Select

        Return CStr(Size)
    End Function

    ''' <summary>
    ''' Reads the UpdateManager key below HKLM\Software in three steps, closing each parent after
    ''' opening its child. Each subkey name becomes an AppName, and its VersionMSI value becomes the
    ''' local version. It returns False as soon as any level is missing. _Coll has already been
    ''' replaced by an empty collection by then, so callers still see Count = 0.
    ''' </summary>
    Private Function GetLocalApplications() As Boolean
        Dim Down As clsDownload
        Dim rkApp As RegistryKey
        Dim rkUp As RegistryKey
        Dim rkProd As RegistryKey
        Dim aValues() As String

        _Coll = New Collection()

        rkApp = Registry.LocalMachine.OpenSubKey("Software")
        If rkApp Is Nothing Then Return False

        rkUp = rkApp.OpenSubKey("melrevik GmbH")
        rkApp.Close()
        If rkUp Is Nothing Then Return False

        rkProd = rkUp.OpenSubKey("UpdateManager")
        rkUp.Close()
        If rkProd Is Nothing Then Return False

        aValues = rkProd.GetSubKeyNames

        For i As Integer = 0 To aValues.Length - 1

            rkUp = rkProd.OpenSubKey(aValues(i), False)
            Down = New clsDownload()
            With Down
                .AppName = aValues(i)
                ' GetValue returns Nothing for a missing value, and Visual Basic string comparison
                ' treats Nothing as equal to "". A missing value and an empty value therefore both
                ' give the local version "0".
                If rkUp.GetValue("VersionMSI") = "" Then
                    .LocalVersion = CStr(0)
                Else
                    .LocalVersion = CStr(rkUp.GetValue("VersionMSI"))
                End If
                ' The ID is the count before Add, so the first item gets 0, the second 1, and so
                ' on. This is one less than its 1-based collection index, and it is why lookups go
                ' through GetDownload.
                .ID = _Coll.Count
            End With
            rkUp.Close()
            _Coll.Add(Down)

        Next
        rkProd.Close()

        Return True

    End Function

    ''' <summary>
    ''' Builds a DataTable with one row per collection item and binds it to the grid. Visible
    ''' columns show icon, name, versions, size and percent. The hidden columns carry the ID, a
    ''' status code and file names for UpdateRow, UpdateStatus, Setup, DeleteTempFile and
    ''' OpenFolder. Status codes are 0 for no update, 1 for waiting, 2 for downloading (set only by
    ''' UpdateRow) and 3 for complete.
    ''' </summary>
    Private Sub FillDataGridView()
        Dim DTable As New DataTable()
        Dim DCol As DataColumn

        'Spalten definieren
        DCol = New DataColumn("Img")
        DCol.DataType = System.Type.GetType("System.Byte[]")
        DTable.Columns.Add(DCol)

        DCol = New DataColumn("Application")
        DCol.DataType = System.Type.GetType("System.String")
        DTable.Columns.Add(DCol)

        DCol = New DataColumn("VersionLocal")
        DCol.DataType = System.Type.GetType("System.String")
        DTable.Columns.Add(DCol)

        DCol = New DataColumn("VersionWeb")
        DCol.DataType = System.Type.GetType("System.String")
        DTable.Columns.Add(DCol)

        DCol = New DataColumn("FileSize")
        DCol.DataType = System.Type.GetType("System.String")
        DTable.Columns.Add(DCol)

        DCol = New DataColumn("Percent")
        DCol.DataType = System.Type.GetType("System.String")
        DTable.Columns.Add(DCol)

        DCol = New DataColumn("ID")
        ' ID and Status are stored as Double; the later lookups compare these cells with Integer
        ' values by late-bound equality and CInt.
        DCol.DataType = System.Type.GetType("System.Double")
        DTable.Columns.Add(DCol)

        DCol = New DataColumn("Status")
        DCol.DataType = System.Type.GetType("System.Double")
        DTable.Columns.Add(DCol)

        DCol = New DataColumn("ExecutableFile")
        DCol.DataType = System.Type.GetType("System.String")
        DTable.Columns.Add(DCol)

        DCol = New DataColumn("LocalFile")
        DCol.DataType = System.Type.GetType("System.String")
        DTable.Columns.Add(DCol)

        DCol = New DataColumn("LocalTempFile")
        DCol.DataType = System.Type.GetType("System.String")
        DTable.Columns.Add(DCol)


        'Ladevorgang

        Dim DRow As DataRow
        Dim Down As clsDownload
        Dim iPerc As Integer

        If IsNothing(_Coll) = False Then
            For i As Integer = 1 To _Coll.Count
                Down = TryCast(_Coll(i), clsDownload)
                If Down.LocalVersion = "" Then Down.LocalVersion = "---"

                If Not Down Is Nothing Then
                    ' Example: local 750 and web 1000 give CInt(75.0) = 75, shown as "75 %". With
                    ' no web size the value is -1, but such rows take the no-update branch, which
                    ' writes an empty percent.
                    If Down.WebFileSize > 0 Then iPerc = CInt(Down.LocalFileSize / Down.WebFileSize * 100) Else iPerc = -1
                    If iPerc > 100 Then iPerc = 100

                    ' A row counts as updatable only when the web size is known and the item
                    ' reports HasDownload. Otherwise it shows "nicht verfügbar" when the web size
                    ' is 0 and "bereits aktuell" when a size exists but no download is pending.
                    If Down.WebFileSize > 0 And Down.HasDownload Then
                        'Update möglich
                        DRow = DTable.Rows.Add()
                        ' Completion needs exact equality here, so a local file larger than the
                        ' web file is still shown as waiting.
                        If Down.LocalFileSize = Down.WebFileSize Then
                            DRow.Item("Img") = _Res.GetArray(eIcons16.Download_Complete_16, System.Drawing.Imaging.ImageFormat.Png)
                            DRow.Item("Status") = 3
                        Else
                            DRow.Item("Img") = GetArray(My.Resources.ticket_green)
                            DRow.Item("Status") = 1

                        End If
                        DRow.Item("Application") = Down.AppName
                        DRow.Item("VersionLocal") = Down.LocalVersion
                        DRow.Item("VersionWeb") = Down.WebVersion
                        DRow.Item("FileSize") = FormatFileSize(Down.WebFileSize)
                        DRow.Item("Percent") = CStr(iPerc) & " %"
                        DRow.Item("ID") = Down.ID
                        DRow.Item("ExecutableFile") = Down.ExecutableFile
                        DRow.Item("LocalFile") = Down.LocalFile
                        DRow.Item("LocalTempFile") = Down.LocalTempFile

                    Else
                        'Kein Update
                        DRow = DTable.Rows.Add()
                        DRow.Item("Img") = _Res.GetArray(eIcons16.Clipboard_Mail_Ok_16, System.Drawing.Imaging.ImageFormat.Png)
                        DRow.Item("Status") = 0
                        DRow.Item("Application") = Down.AppName
                        DRow.Item("VersionLocal") = Down.LocalVersion
                        If Down.WebFileSize = 0 Then
                            DRow.Item("VersionWeb") = Down.WebVersion
                            DRow.Item("FileSize") = "nicht verfügbar"
                        Else
                            DRow.Item("VersionWeb") = Down.WebVersion
                            DRow.Item("FileSize") = "bereits aktuell"
                        End If

                        DRow.Item("Percent") = ""
                        DRow.Item("ID") = Down.ID
                        DRow.Item("ExecutableFile") = ""
                        DRow.Item("LocalFile") = Down.LocalFile
                        DRow.Item("LocalTempFile") = Down.LocalTempFile


                    End If

                End If
                ' This runs on the UI thread from Shown, so messages are pumped after each row to
                ' keep the window responsive while the table is filled.
                Application.DoEvents()
            Next

        End If

        With DataGridView
            ' Mono generates no column for Byte() data; .NET makes this image column itself.
            If Not .Columns.Contains("Img") Then .Columns.Add(New DataGridViewImageColumn With {.Name = "Img", .DataPropertyName = "Img"})
            .DataSource = DTable
            .ScrollBars = ScrollBars.Vertical
            ' In Fill mode the weights are relative among the visible columns: 5 + 25 + 4 × 18 =
            ' 102, so Application gets about 25/102, roughly a quarter of the width. The hidden
            ' columns' weights of 1 take no visible space.
            .Columns("Img").FillWeight = 5
            .Columns("Application").FillWeight = 25
            .Columns("VersionLocal").FillWeight = 18
            .Columns("VersionWeb").FillWeight = 18
            .Columns("FileSize").FillWeight = 18
            .Columns("Percent").FillWeight = 18
            .Columns("ID").FillWeight = 1
            .Columns("Status").FillWeight = 1
            .Columns("ExecutableFile").FillWeight = 1
            .Columns("LocalFile").FillWeight = 1

            .Columns("Img").Visible = True
            .Columns("Application").Visible = True
            .Columns("VersionLocal").Visible = True
            .Columns("VersionWeb").Visible = True
            .Columns("FileSize").Visible = True
            .Columns("Percent").Visible = True
            .Columns("ID").Visible = False
            .Columns("Status").Visible = False
            .Columns("ExecutableFile").Visible = False
            .Columns("LocalFile").Visible = False
            .Columns("LocalTempFile").Visible = False

            .Columns("Img").HeaderText = ""
            .Columns("Application").HeaderText = "Anwendung"
            .Columns("VersionLocal").HeaderText = "Installierte Version"
            .Columns("VersionWeb").HeaderText = "Verfügbare Version"
            .Columns("FileSize").HeaderText = "Dateigröße"
            .Columns("Percent").HeaderText = "Download"
            .Columns("ID").HeaderText = ""
            .Columns("Status").HeaderText = ""

            .Columns("Img").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Application").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("VersionLocal").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("VersionWeb").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("FileSize").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Percent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("ID").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Status").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns("VersionLocal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("VersionWeb").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("FileSize").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Percent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' The grid is read-only and single full-row select, which matches Setup,
            ' DeleteTempFile and OpenFolder, each of which acts only when exactly one row is
            ' selected.
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With

    End Sub

    ''' <summary>
    ''' Downloads _Download from HostName + WebPath + WebFile into LocalTempFile over FTP, resuming
    ''' at the current LocalFileSize. Once the temp file's length equals WebFileSize, it is renamed
    ''' to LocalFile. This runs on the worker thread and reaches the grid and tray only through the
    ''' Invoke-marshalled helpers. It returns True when the download finished or nothing needed
    ''' doing, and False when stopped or when an exception was logged; nothing is rethrown.
    ''' </summary>
    Private Function DownloadFile() As Boolean
        Dim cnt As Integer = 0
        Dim WebUri As String = _Download.HostName & _Download.WebPath & _Download.WebFile
        Dim fs As FileStream = Nothing
        Dim FtpResp As FtpWebResponse = Nothing

        Try
            ' Any request left from the previous item is aborted first; errors from aborting are
            ' ignored.
            If Not _ftp Is Nothing Then _ftp.Abort()
        Catch ex As Exception

        End Try


        Try


            ' The row is marked with the item passed in, before the folder and the network are
            ' touched, so the grid shows which item is being worked on.
            UpdateRow(_Download)
            UpdateStatus()
            UpdateNotifyStatus()

            Dim DirLocalUpdate As String = _BasisPath & "\melrevik GmbH\Updates\" & _Download.AppName
            If Not Directory.Exists(DirLocalUpdate) Then Directory.CreateDirectory(DirLocalUpdate)


            'Evtl. Bisherige Updatedateien aufräumen
            'Vorhandene Downloads löschen die nicht zum aktuellen Download gehören

            Dim FilesInDir As String() = Directory.GetFiles(DirLocalUpdate)

            ' GetFiles returns full paths. Every file in the application's update folder is
            ' deleted unless its trimmed, upper-cased path equals LocalFile or LocalTempFile, so
            ' the two are kept only when they are given as full paths of this folder. Failed
            ' deletions are ignored.
            If FilesInDir.Length > 0 Then
                For counter As Integer = 0 To FilesInDir.Length - 1
                    If FilesInDir(counter).Trim.ToUpper <> _Download.LocalFile.Trim.ToUpper And
                       FilesInDir(counter).Trim.ToUpper <> _Download.LocalTempFile.Trim.ToUpper Then
                        'File löschen
                        Try
                            File.Delete(FilesInDir(counter))
                        Catch ex As Exception

                        End Try
                    End If

                Next

            End If


            'Create a New FTP Request Object to the Server
            If _Download.WebFileSize <> _Download.LocalFileSize Then

                LogData("Starte Download - " & _Download.WebFile & " (Version: " & _Download.WebVersion & ")")
                LogData("Zielpfad - " & _Download.LocalFile)
                'create the WebRequest object
                _ftp = CType(FtpWebRequest.Create(WebUri), System.Net.FtpWebRequest)

                With _ftp
                    'User Information
                    .Credentials = New Net.NetworkCredential(_Download.Username, _Download.Password)

                    ' The system proxy is used with the current user's default credentials, while
                    ' the FTP login comes from the item's own user name and password.
                    Dim defaultProxy As IWebProxy = WebRequest.GetSystemWebProxy
                    defaultProxy.Credentials = CredentialCache.DefaultCredentials
                    _ftp.Proxy = defaultProxy

                    .KeepAlive = False
                    .UseBinary = True
                    ' A stall of more than 1000 ms makes Read throw, which ends in the Catch with
                    ' False. The partial temp file stays on disk, and the item's size was kept
                    ' current, so a later run resumes from there.
                    .ReadWriteTimeout = 1000
                    .UsePassive = False
                    .Method = Net.WebRequestMethods.Ftp.DownloadFile
                    ' The server is asked to start at the local size, and the file is opened in
                    ' Append mode, so the two must stay equal. Example: web 10,000 bytes and local
                    ' 4,096 give offset 4,096, and the remaining 5,904 bytes are appended to the
                    ' end of the temp file.
                    .ContentOffset = _Download.LocalFileSize
                End With


                LogData("FTP wird geöffnet")
                Dim FtpWResp As System.Net.WebResponse = _ftp.GetResponse()
                FtpResp = CType(FtpWResp, System.Net.FtpWebResponse)

                Dim ftpStream As Stream = FtpResp.GetResponseStream()
                LogData("FTP Stream geöffnet - Position: " & _Download.LocalFileSize.ToString)

                fs = New FileStream(_Download.LocalTempFile, FileMode.Append)

                ' Reads in chunks of up to 2048 bytes; a read of 0 bytes marks the end of the
                ' stream.
                Dim Buffer As Byte() = New Byte(2047) {}
                Dim length As Integer = 0
                Dim iSize As Integer = 0

                LogData("File Stream geöffnet - Position: " & fs.Position)
                Do
                    length = ftpStream.Read(Buffer, 0, Buffer.Length)
                    fs.Write(Buffer, 0, length)

                    'Aktualisieren
                    _Download.SetLocalFileSize(CInt(fs.Length))

                    cnt += 1
                    ' Every 30 chunks, about 60 KB when the reads are full, the row and the tray
                    ' text are refreshed. Each refresh is a blocking Invoke onto the UI thread, so
                    ' doing it less often keeps the transfer from waiting on the UI.
                    If cnt = 30 Then
                        UpdateRow()
                        UpdateNotifyStatus()
                        cnt = 0
                    End If

                    ' Checked after each chunk. The file is flushed and closed, so every byte
                    ' received so far stays in the temp file, and the request is aborted before
                    ' returning False.
                    If _DoWork = False Then

                        'Abbruch registrieren - Ende
                        UpdateRow()
                        UpdateStatus()
                        UpdateNotifyStatus()
                        fs.Flush()
                        fs.Close()
                        _ftp.Abort()
                        Return False
                    End If


                Loop Until length = 0 Or _DoWork = False
                fs.Flush()
                fs.Close()
                _ftp.Abort()

                If _DoWork = True Then
                    ftpStream.Close()
                Else
                    FtpResp.Close()
                    Return False
                End If
                FtpResp.Close()

                ' The temp file is reopened only to read its final length. It is renamed only on
                ' an exact match with WebFileSize; any other length leaves the temp file in place,
                ' and the method still returns True. FileInfo.MoveTo throws when LocalFile already
                ' exists, which leads to the Catch and False.
                If File.Exists(_Download.LocalTempFile) Then
                    LogData("Download beendet - " & _Download.WebFile & " (Version: " & _Download.WebVersion & ")")
                    fs = New FileStream(_Download.LocalTempFile, FileMode.Open)
                    iSize = CInt(fs.Length)
                    fs.Close()

                    If iSize = _Download.WebFileSize Then
                        Dim fInfo As New FileInfo(_Download.LocalTempFile)
                        fInfo.MoveTo(_Download.LocalFile)
                        _Download.SetLocalFileSize()
                        UpdateRow()
                        UpdateStatus()
                        UpdateNotifyStatus()

                    End If


                End If
            End If

            Return True
        Catch ex As Exception
            ' Closes whatever was opened, ignores errors while closing the response and aborts the
            ' request, so the next call starts from a closed temp file.
            LogData("Fehler aufgetreten - " & ex.Message)
            If fs IsNot Nothing Then fs.Close()
            Try
                If FtpResp IsNot Nothing Then FtpResp.Close()
            Catch
            End Try
            If Not _ftp Is Nothing Then _ftp.Abort()
            Return False
        Finally
            ' Runs on the worker thread, where RefreshButtons reposts itself to the UI thread.
            RefreshButtons()
        End Try

    End Function

    ''' <summary>
    ''' Has the signature of a remote certificate validation callback: it accepts a certificate only
    ''' when there are no policy errors, and otherwise writes the errors to the console and rejects
    ''' it.
    ''' </summary>
    Public Function ValidateServerCertificate(ByVal sender As Object,
           ByVal certificate As X509Certificate,
           ByVal chain As X509Chain,
           ByVal sslPolicyErrors As SslPolicyErrors
    ) As Boolean

        If (sslPolicyErrors = SslPolicyErrors.None) Then
            Return True
        End If

        Console.WriteLine("Certificate error {0}", sslPolicyErrors)

        'Do not allow this client to communicate with unauthenticated servers.
        Return False
    End Function

    ''' <summary>
    ''' Walks the collection in order. Each item that has a download and is not finished becomes
    ''' _Download and goes through DownloadFile. _DoWork is checked before every item, so a stop
    ''' skips the remaining ones, and CancellationPending is never read. At the end it shows a
    ''' balloon when everything is complete with messages, clears _Download and calls StopDownload,
    ''' which in tray mode ends the process. Errors are logged.
    ''' </summary>
    Private Sub BackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs)
        Dim Down As clsDownload = Nothing

        LogData("Starte Background Worker")
        Try
            If Not _Coll Is Nothing Then
                For i As Integer = 1 To _Coll.Count
                    If _DoWork Then
                        Down = CType(_Coll(i), clsDownload)
                        If Not Down Is Nothing Then
                            LogData("Download geladen - " & Down.WebPath)
                            If Down.HasDownload = True And Down.DownloadFinished = False Then
                                _Download = Down
                                DownloadFile()
                                ' The check looks at LocalFile on disk rather than at
                                ' DownloadFile's result, so an archive already present from an
                                ' earlier run is extracted too, while a stopped or failed download
                                ' only leaves its temp file.
                                If File.Exists(_Download.LocalFile) Then

                                    Dim fz As New ICSharpCode.SharpZipLib.Zip.FastZip
                                    ' SharpZipLib's FastZip extracts the archive next to itself
                                    ' with an empty file filter, and the archive is then deleted.
                                    fz.ExtractZip(_Download.LocalFile, Path.GetDirectoryName(_Download.LocalFile), "")
                                    File.Delete(_Download.LocalFile)

                                    ' Any UPDATEVERSION file, including one that came out of the
                                    ' archive, is removed, and the file is rewritten below with
                                    ' only the web version text and no line break.
                                    If File.Exists(Path.GetDirectoryName(_Download.LocalFile) & "\UPDATEVERSION") Then
                                        File.Delete(Path.GetDirectoryName(_Download.LocalFile) & "\UPDATEVERSION")
                                    End If

                                    'NEU: Versionsdatei schreiben
                                    Dim fs As New FileStream(Path.GetDirectoryName(_Download.LocalFile) & "\UPDATEVERSION", FileMode.Create)
                                    Dim Data As Byte() = New UTF8Encoding().GetBytes(_Download.WebVersion)
                                    fs.Write(Data, 0, Data.Length)
                                    fs.Close()

                                    ' Down and _Download are the same object here; its size is
                                    ' refreshed after the archive has been deleted.
                                    Down.SetLocalFileSize()
                                End If
                            Else
                                LogData("Kein Download vorhanden oder bereits beendet")
                            End If
                        End If
                    End If
                Next
            End If
            If GetDownloadsStatus() = eAllStatus.AllCompleteWithMessages Then
                NotifyIcon.BalloonTipTitle = "Downloads fertigstellt"
                NotifyIcon.BalloonTipText = "Hier klicken um Downloads zu installieren"
                NotifyIcon.ShowBalloonTip(5000)
                _DoWork = False
            End If

            _Download = Nothing

            RefreshButtons()
            ' StopDownload called from the worker sees InvokeRequired, so it skips its wait loop.
            ' It still disposes the worker and, in tray mode, ends the process right away.
            StopDownload()
        Catch ex As Exception
            LogData("Fehler aufgetreten - " & ex.Message)
        Finally
            RefreshButtons()
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing while a worker is busy. Otherwise it builds a new worker, attaches DoWork and
    ''' sets _DoWork before RunWorkerAsync, so the worker's first check already sees True. Errors
    ''' are swallowed, and the buttons are refreshed in Finally.
    ''' </summary>
    Private Sub StartDownload()

        Try
            If _BW IsNot Nothing AndAlso _BW.IsBusy Then Exit Sub
            _BW = New BackgroundWorker()
            Dim handler As DoWorkEventHandler
            _BW.WorkerSupportsCancellation = True

            handler = AddressOf BackgroundWorker_DoWork
            AddHandler _BW.DoWork, handler
            _DoWork = True

            LogData("Downloads gestartet")
            _BW.RunWorkerAsync()

        Catch ex As Exception


        Finally
            RefreshButtons()
        End Try
    End Sub

    ''' <summary>
    ''' Clears _DoWork first, so the worker and the FTP loop stop at their next check. On the UI
    ''' thread with a created handle it then pumps messages until the worker ends. This pumping is
    ''' needed because the worker's UpdateRow, UpdateStatus and UpdateNotifyStatus use blocking
    ''' Invoke, which could never complete if the UI thread just waited. The worker is then disposed
    ''' and cleared. In tray mode, stopping always ends the whole process.
    ''' </summary>
    Private Sub StopDownload()
        Dim i As Integer = 0

        Try


            _DoWork = False
            If _BW Is Nothing Then Exit Sub
            _BW.CancelAsync()
            LogData("Downloads angehalten")

            If _BW.WorkerSupportsCancellation Then
                ' Cancel the asynchronous operation.
                _BW.CancelAsync()

                While _BW.IsBusy And IsHandleCreated And Not InvokeRequired
                    _BW.CancelAsync()
                    Application.DoEvents()

                    i += 1
                End While
            End If
            _BW.Dispose()
            _BW = Nothing

            Application.DoEvents()

            If _InTray Then
                NotifyIcon.Visible = False
                NotifyIcon.Dispose()
                LogData("Beende UpdateManager")

                End
            End If

        Catch ex As Exception


        Finally
            RefreshButtons()
        End Try
    End Sub

    ''' <summary>
    ''' A user close hides the window and shows the tray icon instead of closing, so the program
    ''' keeps running. Any other close reason goes ahead. The menu and tray exits use End, which
    ''' stops the process abruptly.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try


            Select Case e.CloseReason

                Case CloseReason.UserClosing
                    e.Cancel = True
                    Visible = False
                    NotifyIcon.Visible = True

            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds the ribbon, then hides the form again in tray mode once it has been loaded.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Create_ModulRibbonButtons()
        If _InTray Then Visible = False

    End Sub

    ''' <summary>
    ''' Startup sequence. It reads the registry and calls FillData for each item under the progress
    ''' bar, then fills the grid and acts on the overall status. In tray mode it ends the process
    ''' when no applications are registered, when there are no updates, or when all downloads are
    ''' complete. New or in-progress updates start the download, with a balloon first when an item
    ''' asks for messages. Errors are logged and shown.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Try

            Application.EnableVisualStyles()
            RefreshButtons()

            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            lblStatus.Text = "Prüfe auf installierte Anwendungen... Bitte warten..."
            lblStatus.Invalidate()
            Application.DoEvents()

            'Lesen der lokalen Registry nach installierten Applikationen
            If Not GetLocalApplications() Then
                ' Outside tray mode a missing registry key is not fatal: _Coll is empty, so the
                ' progress bar, the grid and the status check all work on zero items and give
                ' NoUpdates.
                If _InTray Then
                    NotifyIcon.Visible = False
                    NotifyIcon.Dispose()
                    LogData("Keine melrevik Applikationen gefunden - Beende UpdateManager")
                    End
                End If
            End If


            Dim Down As clsDownload
            With ToolStripProgressBar
                .Style = ProgressBarStyle.Continuous
                .Value = 0
                ' One PerformStep per item, so the bar is full when every item's FillData has run.
                .Maximum = _Coll.Count
                .Minimum = 0
                .Step = 1
                .Visible = True
            End With
            Application.DoEvents()

            'Lesen der Downloads
            For i As Integer = 1 To _Coll.Count
                Down = TryCast(_Coll(i), clsDownload)
                ' FillData runs one item after another on the UI thread, before the grid is
                ' filled, so FillDataGridView and GetDownloadsStatus see the web sizes and
                ' versions it supplies.
                Down.FillData()
                ToolStripProgressBar.PerformStep()
            Next

            'Füllen des Datagrids
            FillDataGridView()

            Select Case GetDownloadsStatus()

                Case eAllStatus.NoUpdates
                    'Keine neuen Updates - Beenden
                    If _InTray Then
                        LogData("Keine neuen Updates gefunden - Beende UpdateManager")
                        NotifyIcon.Visible = False
                        NotifyIcon.Dispose()
                        End
                    Else
                        LogData("Keine neuen Updates gefunden")
                    End If

                Case eAllStatus.AllCompleteWithMessages
                    'Alle Downloads fertig - Message
                    NotifyIcon.BalloonTipTitle = "Downloads fertigstellt"
                    NotifyIcon.BalloonTipText = "Hier klicken um Downloads zu installieren"
                    NotifyIcon.ShowBalloonTip(5000)
                    If _InTray Then
                        LogData("Keine neuen Updates gefunden - Beende UpdateManager")
                        NotifyIcon.Visible = False
                        NotifyIcon.Dispose()
                        End
                    Else
                        LogData("Keine neuen Updates gefunden")
                    End If

                Case eAllStatus.AllCompleteNoMessages
                    'Alle Downloads fertig - keine Message
                    If _InTray Then
                        LogData("Keine neuen Updates gefunden - Beende UpdateManager")
                        NotifyIcon.Visible = False
                        NotifyIcon.Dispose()
                        End
                    Else
                        LogData("Keine neuen Updates gefunden")
                    End If


                ' The WithMessages variants show a balloon before starting; the NoMessages
                ' variants below start silently.
                Case eAllStatus.AllNewWithMessages, eAllStatus.InProgressWithMessages
                    'Neue Updates mit Messaging
                    NotifyIcon.BalloonTipTitle = "Neue Updates sind verfügbar"
                    NotifyIcon.BalloonTipText = "Hier klicken für mehr Informationen"
                    NotifyIcon.ShowBalloonTip(5000)
                    LogData("Neue Updates sind verfügbar - Starte Download")
                    StartDownload()

                Case eAllStatus.AllNewNoMessages, eAllStatus.InProgressNoMessages
                    'Neue Updates ohne Messaging - Downloads starten
                    LogData("Neue Updates sind verfügbar - Starte Download")
                    StartDownload()
            End Select


        Catch ex As Exception
            LogData("Fehler aufgetreten - " & ex.Message)
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Runs even after StartDownload has launched the worker, so the status label is
            ' cleared while a download is running; UpdateStatus fills it again when the selection
            ' changes or a download step refreshes it.
            UseWaitCursor = False
            Cursor = Cursors.Default
            With ToolStripProgressBar
                .MarqueeAnimationSpeed = 0
                .Visible = False
            End With
            lblStatus.Text = ""
            lblStatus.Invalidate()
            Application.DoEvents()
            RefreshButtons()
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes one grid row from a download item, using a blocking Invoke when called from the
    ''' worker. With no argument it uses _Download, so one of the two must be set. Example: local
    ''' 1,536 of 2,048 gives 75 %, while 625 of 1,000 gives CInt(62.5) = 62, because CInt rounds
    ''' halves to even. Status becomes 3 on equal sizes, 2 while working on the current item, and 1
    ''' otherwise.
    ''' </summary>
    Private Sub UpdateRow(Optional ByVal oDownload As clsDownload = Nothing)
        If InvokeRequired Then
            Invoke(New Action(Of clsDownload)(AddressOf UpdateRow), oDownload)
            Exit Sub
        End If
        Dim iPerc As Integer
        Dim SelID As Integer = -1
        If oDownload Is Nothing Then oDownload = _Download
        If _Download IsNot Nothing Then SelID = _Download.ID

        If oDownload.WebFileSize = 0 Then iPerc = 0 Else iPerc = CInt(oDownload.LocalFileSize / oDownload.WebFileSize * 100)
        If iPerc > 100 Then iPerc = 100


        For i As Integer = 0 To DataGridView.Rows.Count - 1
            ' The row is found through the hidden ID column; the loop stops at the first match,
            ' and nothing changes when no row has that ID.
            If DataGridView.Rows(i).Cells("ID").Value = oDownload.ID Then
                DataGridView.Rows(i).Cells("Percent").Value = iPerc.ToString & " %"

                'Haben wir den gesuchten Download? -> Download läuft!
                If oDownload.LocalFileSize = oDownload.WebFileSize Then
                    DataGridView.Rows(i).Cells("Img").Value = _Res.GetArray(eIcons16.Download_Complete_16, System.Drawing.Imaging.ImageFormat.Png)
                    DataGridView.Rows(i).Cells("Status").Value = 3
                Else
                    If _DoWork = True And SelID = oDownload.ID Then
                        DataGridView.Rows(i).Cells("Img").Value = _Res.GetArray(eIcons16.Download_Actual_16, System.Drawing.Imaging.ImageFormat.Png)
                        DataGridView.Rows(i).Cells("Status").Value = 2
                    Else
                        DataGridView.Rows(i).Cells("Img").Value = GetArray(My.Resources.ticket_green)
                        DataGridView.Rows(i).Cells("Status").Value = 1
                    End If
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the selected row's status code as text on the UI thread. Status 0, a row without an
    ''' update, matches no case, so the label keeps whatever text it had.
    ''' </summary>
    Private Sub UpdateStatus()
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf UpdateStatus))
            Exit Sub
        End If

        If DataGridView.SelectedRows.Count = 0 Then
            lblStatus.Text = ""
        Else
            If clsGlobalFunctions.IsNumber(DataGridView.SelectedRows(0).Cells("ID").Value) Then
                Select Case CInt(DataGridView.SelectedRows(0).Cells("Status").Value)
                    Case 1
                        lblStatus.Text = "Warten auf Download ..."

                    Case 2
                        lblStatus.Text = "Download der Datei ..."

                    Case 3
                        lblStatus.Text = "Download abgeschlossen"
                End Select

            Else
                lblStatus.Text = ""
            End If
            lblStatus.Invalidate()
        End If

    End Sub

    ''' <summary>
    ''' Adds up all unfinished pending items and writes their count and overall percent into the
    ''' tray tooltip. Example: A with web 1000 and local 500, and B with web 3000 and local 0, give
    ''' 500/4000 × 100 = 12.5, which CInt turns into 12, so the text reads "2 Downloads (12 %
    ''' fertiggestellt)". When no item is pending, the text is left as it was.
    ''' </summary>
    Private Sub UpdateNotifyStatus()
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf UpdateNotifyStatus))
            Exit Sub
        End If
        Dim Down As clsDownload
        Dim iAnz As Integer = 0
        Dim iWebSize As Integer = 0
        Dim iLocalSize As Integer = 0
        Dim iPerc As Integer

        For i As Integer = 1 To _Coll.Count
            Down = TryCast(_Coll(i), clsDownload)
            If Not Down Is Nothing Then
                If Down.HasDownload And Down.DownloadFinished = False Then
                    iAnz += 1
                    iWebSize += Down.WebFileSize
                    iLocalSize += Down.LocalFileSize

                End If
            End If
        Next

        If iAnz > 0 Then
            If iWebSize = 0 Then iPerc = 0 Else iPerc = CInt(iLocalSize / iWebSize * 100)
            If iPerc > 100 Then iPerc = 100
            If iAnz = 1 Then
                NotifyIcon.Text = "1 Download (" & CStr(iPerc) & " % fertiggestellt)"
            Else
                NotifyIcon.Text = CStr(iAnz) & " Downloads (" & CStr(iPerc) & " % fertiggestellt)"
            End If
        End If
    End Sub

    Private Sub DataGridView_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView.SelectionChanged
        UpdateStatus()

    End Sub

    ''' <summary>
    ''' Starts the item's ExecutableFile from the folder of LocalFile, but only when exactly one row
    ''' is selected, the sizes match, an executable name exists, DownloadFinished is set and the
    ''' file is on disk. In every other case, and on any error, nothing happens and no message is
    ''' shown.
    ''' </summary>
    Private Sub Setup()

        Try


            If DataGridView.SelectedRows.Count = 1 Then

                If clsGlobalFunctions.IsNumber(DataGridView.SelectedRows(0).Cells("ID").Value) Then
                    Dim Down As clsDownload = GetDownload(CInt(DataGridView.SelectedRows(0).Cells("ID").Value))

                    If Down.LocalFileSize = Down.WebFileSize And Down.ExecutableFile <> "" And Down.DownloadFinished Then
                        If File.Exists(Path.GetDirectoryName(Down.LocalFile) & "\" & Down.ExecutableFile) Then
                            Dim p As System.Diagnostics.Process = New System.Diagnostics.Process()
                            p = System.Diagnostics.Process.Start(Path.GetDirectoryName(Down.LocalFile) & "\" & Down.ExecutableFile, "")

                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Refuses the item that is downloading and items without a LocalFile. After confirmation it
    ''' deletes every file in the folder of LocalFile, including extracted files and UPDATEVERSION,
    ''' and ignores files that cannot be deleted. It then refreshes the item's size, its row and the
    ''' status label.
    ''' </summary>
    Private Sub DeleteTempFile()
        If DataGridView.SelectedRows.Count = 1 Then
            If clsGlobalFunctions.IsNumber(DataGridView.SelectedRows(0).Cells("ID").Value) Then


                Dim Down As clsDownload = GetDownload(CInt(DataGridView.SelectedRows(0).Cells("ID").Value))
                If Not _Download Is Nothing Then
                    If Down.ID = _Download.ID Then Exit Sub
                End If

                If Down.LocalFile = "" Then Exit Sub

                If MessageBox.Show("Möchten Sie die heruntergeladenen Dateien wirklich löschen?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim FList As String() = Directory.GetFiles(Path.GetDirectoryName(Down.LocalFile))
                    For i As Integer = 0 To FList.Length - 1
                        'File löschen
                        Try
                            File.Delete(FList(i))
                        Catch ex As Exception
                        End Try
                    Next
                    Down.SetLocalFileSize()
                    UpdateRow(Down)
                    UpdateStatus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Linear search by ID, because IDs are zero-based while the collection is 1-based. It returns
    ''' Nothing when no item matches, and the callers use the result directly.
    ''' </summary>
    Private Function GetDownload(ByVal ID As Integer) As clsDownload
        Dim Down As clsDownload

        For i As Integer = 1 To _Coll.Count
            Down = TryCast(_Coll(i), clsDownload)
            If Not Down Is Nothing Then
                If Down.ID = ID Then Return Down
            End If
        Next


        Return Nothing

    End Function

    ''' <summary>
    ''' Tray menu items are dispatched by their string Tag. "Exit" ends the process at once without
    ''' stopping the worker, and "Cancel" goes through StopDownload, so in tray mode it also ends
    ''' the process.
    ''' </summary>
    Private Sub ContextMenuStrip_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ContextMenuStrip.ItemClicked
        Dim Item = TryCast(e.ClickedItem, ToolStripMenuItem)

        If Not Item Is Nothing Then

            Select Case Item.Tag
                Case "Restore"
                    NotifyIcon.Visible = False
                    WindowState = FormWindowState.Normal
                    Visible = True
                    ' A minimized window reports a large negative position, so the form gets its
                    ' default size and is centred on screen instead of reappearing off-screen.
                    If Location.X < 0 Or Location.Y < 0 Then
                        Size = New Size(685, 418)
                        Refresh()
                        CenterToScreen()
                        Refresh()
                    End If
                    WindowState = FormWindowState.Normal
                    Visible = True
                    Activate()


                Case "Exit"
                    NotifyIcon.Visible = False
                    NotifyIcon.Dispose()
                    End

                Case "Cancel"
                    StopDownload()

                Case "Start"
                    StartDownload()
            End Select
        End If


    End Sub


    ''' <summary>
    ''' Clicking either balloon brings the window back and hides the tray icon.
    ''' </summary>
    Private Sub NotifyIcon_BalloonTipClicked(sender As Object, e As System.EventArgs) Handles NotifyIcon.BalloonTipClicked
        Visible = True
        WindowState = FormWindowState.Normal
        NotifyIcon.Visible = False

    End Sub
    ''' <summary>
    ''' End sits in Finally, so the process ends even if disposing the tray icon throws.
    ''' </summary>
    Private Sub Quit()
        Try
            NotifyIcon.Visible = False
            NotifyIcon.Dispose()

        Catch ex As Exception

        Finally
            End
        End Try
    End Sub


    ''' <summary>
    ''' Tries a ping to WebCheckHost with a 200 ms timeout first. When that fails or throws, it
    ''' requests WebCheckUrl through the system proxy with a 500 ms timeout. It returns True only on
    ''' a ping reply or an HTTP 200; error statuses make GetResponse throw, and every exception is
    ''' swallowed, giving False.
    ''' </summary>
    Public Function CheckWebConnection() As Boolean
        Dim bRet = False

        Try
            bRet = My.Computer.Network.Ping(My.Settings.WebCheckHost, 200)
        Catch ex As Exception

        End Try


        Try

            If bRet = False Then
                Dim req As HttpWebRequest = WebRequest.Create(My.Settings.WebCheckUrl)
                Dim defaultProxy As IWebProxy = WebRequest.GetSystemWebProxy
                defaultProxy.Credentials = CredentialCache.DefaultCredentials
                req.Proxy = defaultProxy

                req.PreAuthenticate = True
                req.Timeout = 500
                Dim resp As HttpWebResponse = req.GetResponse()
                If resp.StatusCode = System.Net.HttpStatusCode.OK Then bRet = True
                resp.Close()
            End If
        Catch ex As Exception

        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Opens the folder that holds the selected item's LocalFile through the shell, again only when
    ''' exactly one row is selected.
    ''' </summary>
    Private Sub OpenFolder()
        If DataGridView.SelectedRows.Count = 1 Then
            If clsGlobalFunctions.IsNumber(DataGridView.SelectedRows(0).Cells("ID").Value) Then


                Dim Down As clsDownload = GetDownload(CInt(DataGridView.SelectedRows(0).Cells("ID").Value))
                Process.Start(Path.GetDirectoryName(Down.LocalFile))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Attached through Handles to the form's BackgroundWorker component; all it does is refresh
    ''' the ribbon buttons.
    ''' </summary>
    Private Sub BackgroundWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker.RunWorkerCompleted
        RefreshButtons()
    End Sub

End Class
