' Groups independent shared helpers: elevated service start through sc.exe, dotted version
' comparison, case-insensitive DataTable column lookup, a caller path read from the stack,
' fixed-width text and number formatting, file, path and drive checks, web downloads, menu item
' state, and task dialogs that fall back to a MessageBox. Build and support calls each create a
' fresh CheckBuild or Support object per call and set its Proxy only when a proxy is passed, so
' nothing is shared between calls. Some helpers build on each other: CheckFilePath and
' CheckFileName call IsValidFileNameOrPath, IsOnNetworkDrive calls IsValidString and GetDriveType,
' the string ListEqual calls the list overload, and ShowTaskDialog2 calls ShowTaskDialog.
Imports System.Environment
Imports System.IO

Namespace Components
Partial Public Class clsGlobalFunctions

#Region "Services"

    ''' <summary>
    ''' Launches sc.exe start for the named service with the runas verb, so Windows shows the
    ''' elevation prompt; that verb only takes effect with UseShellExecute set to True. The method
    ''' neither waits for sc.exe nor reads its exit code. True means the command was launched, not
    ''' that the service is running, and a launch failure such as a refused prompt ends in the Catch
    ''' below.
    ''' </summary>
    Public Shared Function StartService(ServiceName As String) As Boolean

        Try
            'Start eines Services
            Dim sps As New ProcessStartInfo()

            With sps
                .FileName = "sc.exe"
                ' Quotes inside the name are removed before the name is wrapped in quotes, so the
                ' argument cannot split; for example My"Svc becomes start "MySvc".
                .Arguments = "start """ & Replace(ServiceName, """", "") & """"
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = True
                .Verb = "runas" ' only this raises the dialog
            End With

            ' Disposing the Process object right after Start only releases this side's handle;
            ' sc.exe keeps running on its own.
            Using p As New Process

                With p
                    .EnableRaisingEvents = True
                    .StartInfo = sps
                    .Start()
                End With

            End Using

            ' Two sleeps of 2000 ms with DoEvents after each give sc.exe about four seconds to act
            ' while pending UI messages still get processed between the pauses; the calling thread
            ' is blocked during each sleep.
            System.Threading.Thread.Sleep(2000)
            Application.DoEvents()

            System.Threading.Thread.Sleep(2000)
            Application.DoEvents()

            Return True

        Catch ex As Exception
            ' The original exception is kept as InnerException, so the caller gets the service
            ' name and the real cause.
            Throw New Exception("Der Service «" & ServiceName & "» konnte nicht gestartet werden.", ex)
        End Try

    End Function

#End Region

#Region "Is DevExpress Installed"

    ''' <summary>
    ''' Compares the dotted parts as integers from left to right and returns True only when
    ''' sNewVersion is strictly greater than sLocal. A missing part and a part that is not a number
    ''' both count as 0, so 1.2 equals 1.2.0 and 1.x equals 1.0. Example: 2.10.1 against 2.9.5
    ''' compares 2 = 2, then 10 &gt; 9, and gives True at once, where a plain string comparison
    ''' would rank 2.9 higher.
    ''' </summary>
    Public Shared Function IsNewVersion(ByVal sNewVersion As String, ByVal sLocal As String) As Boolean

        Dim m_version1() As String = sNewVersion.Split(CChar("."))
        Dim m_version2() As String = sLocal.Split(CChar("."))
        Dim i1, i2 As Integer

        Dim iCount As Integer

        iCount = Math.Max(m_version1.Length, m_version2.Length)

        ' An empty string on either side gives False rather than treating the other version as
        ' newer.
        If sLocal = "" Then
            Return False
        ElseIf sNewVersion = "" Then
            Return False
        End If

        ' iCount is the longer of the two part counts, so extra trailing parts still decide: 1.2.1
        ' against 1.2 reaches the third part, 1 > 0, and gives True.
        For i As Integer = 0 To iCount - 1
            i1 = 0
            i2 = 0

            If i < m_version1.Length Then
                If Not Integer.TryParse(m_version1(i), i1) Then
                    i1 = 0
                End If
            End If

            If i < m_version2.Length Then
                If Not Integer.TryParse(m_version2(i), i2) Then
                    i2 = 0
                End If
            End If

            If i1 < i2 Then
                Return False
            ElseIf i1 > i2 Then
                Return True
            End If
        Next

        ' Every part was equal, so the version is the same and not newer.
        Return False

    End Function


    Public Shared Function IsNumberGerade(ByVal n As Long) As Boolean
        ' Tests the lowest bit. This also holds for negatives in two's complement: -3 And 1 is 1,
        ' so the result is False, and -4 gives True.
        Return (n And 1) = 0
    End Function

#End Region

#Region "Spalte enthalten"

    Public Shared Function ColumnContains(ByVal oTable As System.Data.DataTable, ByVal ColumnName As String) As Boolean

        ' Both names are trimmed and upper-cased before comparing, so " id " matches a column
        ' named ID; an empty column collection gives False.
        For Each oColumn As System.Data.DataColumn In oTable.Columns
            If oColumn.ColumnName.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                Return True
            End If
        Next

        Return False

    End Function

    Public Shared Function ColumnName(ByVal oTable As System.Data.DataTable, ByVal sColumnName As String) As String

        ' Uses the same matching as ColumnContains but returns the column's own spelling, trimmed,
        ' so callers can index the table exactly; no match gives an empty string, which callers
        ' must check.
        For Each oColumn As System.Data.DataColumn In oTable.Columns
            If oColumn.ColumnName.Trim.ToUpper = sColumnName.Trim.ToUpper Then
                Return oColumn.ColumnName.Trim
            End If
        Next

        Return ""

    End Function

#End Region

#Region "Ermittle Pfad mit Hilfe der Klasse StackTrace"

    Public Shared Function GetStackTracePath() As String

        ' Frame 0 is this method and frame 1 its caller, so the walk starts at frame 2 and stops
        ' after frame 3. Trace: frame 2 gives B.Run, then frame 3 is inserted in front as A.Main.,
        ' giving A.Main.B.Run, the outer call first.
        Dim st As New System.Diagnostics.StackTrace
        Dim sb As New System.Text.StringBuilder
        Dim method As System.Reflection.MethodBase
        Dim clsName, methodName As String


        Dim i As Integer = 2
        Do
            method = st.GetFrame(i).GetMethod
            ' A frame without method information ends the walk, and the path collected so far is
            ' returned.
            If method Is Nothing Then
                Exit Do
            End If

            ' Ermitteln der Zieldaten des Funktionsaufrufes
            methodName = method.Name
            clsName = method.DeclaringType.Name

            ' Aufrufendes Ziel als Zeichenfolge erstellen
            If sb.Length > 0 Then
                ' The dot goes after the new entry only when text already exists, so entries stay
                ' separated and the string never ends in a dot.
                sb.Insert(0, clsName & "." & methodName & ".")
            Else
                sb.Insert(0, clsName & "." & methodName)
            End If

            If i > 2 Then
                Exit Do
            End If

            i += 1
        Loop

        Return sb.ToString

    End Function

#End Region

#Region "Send ErrorLogs und Check Build"

    Public Shared Function SendErrorLogs(ErrorLogs As System.Data.DataTable, Optional oProxy As BaseClasses.clsProxyProperties = Nothing) As Boolean

        ' The Proxy property of the new Support object is only assigned when a proxy object is
        ' passed; the result of its SendErrorLogs is returned unchanged.
        Dim oSupport As New CreateSupport.Support

        With oSupport
            If oProxy IsNot Nothing Then .Proxy = oProxy.Proxy
            Return .SendErrorLogs(ErrorLogs)
        End With

    End Function

    Public Shared Function CommitBuild(Optional oProxy As BaseClasses.clsProxyProperties = Nothing) As Boolean

        Dim oCheckBuild As New CheckBuild.CheckBuild

        If oProxy IsNot Nothing Then oCheckBuild.Proxy = oProxy.Proxy

        ' MachineName and UserName come from the System.Environment import, so the build is
        ' committed under this computer and the current Windows user.
        Return oCheckBuild.CommitBuild(MachineName, UserName)

    End Function

    Public Shared Sub SendToMattermost(Title As String, Message As String, Optional oProxy As BaseClasses.clsProxyProperties = Nothing)

        ' No result is returned; title and message go unchanged to a fresh CheckBuild instance.
        Dim oCheckBuild As New CheckBuild.CheckBuild

        If oProxy IsNot Nothing Then oCheckBuild.Proxy = oProxy.Proxy

        oCheckBuild.SendToMattermost(Title, Message)

    End Sub


    Public Shared Function GetNightlyBuildVersion(ID_NighlyBuild As Integer, Optional oProxy As BaseClasses.clsProxyProperties = Nothing) As String

        ' Reads the version stored for the given ID through a new CheckBuild instance and hands
        ' its string back unchanged.
        Dim oCheckBuild As New CheckBuild.CheckBuild

        If oProxy IsNot Nothing Then oCheckBuild.Proxy = oProxy.Proxy

        Return oCheckBuild.GetNightlyBuildVersion(ID_NighlyBuild)
    End Function


    Public Shared Function SetNightlyBuildVersion(ID_NighlyBuild As Integer, NewVersion As String, Optional oProxy As BaseClasses.clsProxyProperties = Nothing) As Boolean

        ' Writes NewVersion for the given ID through a new CheckBuild instance and returns its
        ' Boolean result.
        Dim oCheckBuild As New CheckBuild.CheckBuild

        If oProxy IsNot Nothing Then oCheckBuild.Proxy = oProxy.Proxy

        Return oCheckBuild.SetNightlyBuildVersion(ID_NighlyBuild, NewVersion)
    End Function

#End Region

#Region "Zahlen formatieren"

    Public Shared Function FormatTausendertrennzeichen(Value As Double) As String
        ' Values strictly between -1000 and 1000 keep the default ToString, which needs no
        ' grouping and keeps decimals. Larger magnitudes use German grouping with a dot and are
        ' rounded to whole numbers, for example 1234567.6 gives 1.234.568.
        If Value < 1000 And Value > -1000 Then
            Return Value.ToString
        Else
            Return Value.ToString("#,###0", System.Globalization.CultureInfo.CreateSpecificCulture("de-DE"))
        End If

    End Function

    Public Shared Function FormatTausendertrennzeichen(Value As Integer) As String
        ' Same rule for integers: -999 to 999 unformatted, anything else grouped with dots, so
        ' -25000 gives -25.000.
        If Value < 1000 And Value > -1000 Then
            Return Value.ToString
        Else
            Return Value.ToString("#,###0", System.Globalization.CultureInfo.CreateSpecificCulture("de-DE"))
        End If

    End Function

    Public Shared Function FormatEuro(Value As Decimal) As String

        ' Two decimals, a leading zero for values below 1, a minus sign instead of parentheses for
        ' negatives, grouped digits; symbol and separators come from the current culture, so the
        ' euro sign only appears under a euro culture.
        Return FormatCurrency(Value, 2, TriState.True, TriState.False, TriState.True)

    End Function

#End Region

#Region "NightlyBuild"


    Public Shared Function BeginBuild(ByRef BuildStatus As udtBuildStatus) As Boolean

        ' Asks CheckBuild whether another build is running, reporting this machine and user. A
        ' blank reply means none is running and returns True. Otherwise the reply is read as
        ' computer|user|start time and False is returned; for example HOST|user fills Computer and
        ' Username and leaves Startzeit at Nothing.
        Dim oCheckBuild As New CheckBuild.CheckBuild
        ' BuildStatus is ByRef, so it is reset first; the caller never sees values left over from
        ' an earlier call, even when True is returned.
        BuildStatus = Nothing
        BuildStatus.Computer = ""
        BuildStatus.Username = ""
        BuildStatus.Startzeit = Nothing
        Dim sReturn As String = oCheckBuild.BeginBuild(Environment.MachineName, Environment.UserName)
        Dim sReturnArray As String()

        If sReturn.Trim = "" Then
            'Es konnte kein andere Build gefunden werden --> es kann gestartet werden

            Return True

        Else

            ' Missing trailing fields leave their members at the reset values set above.
            sReturnArray = sReturn.Split("|")

            If sReturnArray.Length > 0 Then
                BuildStatus.Computer = sReturnArray(0)
            End If

            If sReturnArray.Length > 1 Then
                BuildStatus.Username = sReturnArray(1)
            End If

            If sReturnArray.Length > 2 Then
                ' Startzeit is only set when the third field parses as a date; text that does not
                ' parse leaves it at Nothing.
                If IsDate(sReturnArray(2)) Then
                    BuildStatus.Startzeit = CDate(sReturnArray(2))
                End If
            End If

            Return False
        End If


    End Function


    Public Shared Function SetNewNightlyBuildVersion(nID_NightlyBuild As Integer, sVersion As String) As Boolean

        ' Unlike SetNightlyBuildVersion, this takes no proxy, so the new CheckBuild's Proxy
        ' property is never assigned.
        Dim oCheckBuild As New CheckBuild.CheckBuild
        Return oCheckBuild.SetNightlyBuildVersion(nID_NightlyBuild, sVersion)

    End Function

#End Region

#Region "Filename anpassen"

    ''' <summary>
    ''' Every character reported by Path.GetInvalidFileNameChars becomes an underscore through a
    ''' regex character class built from the escaped characters. The cleaned string is passed to
    ''' FileInfo and read back through ToString, which returns the path as given; an empty FileName
    ''' makes the FileInfo constructor throw.
    ''' </summary>
    Public Shared Function GetValidFileName(FileName As String) As String
        ' Replace invalid characters with underscores.
        Dim info As New System.IO.FileInfo(System.Text.RegularExpressions.Regex.Replace(FileName, String.Format("[{0}]", String.Join(String.Empty, System.Text.RegularExpressions.Regex.Escape(New String(System.IO.Path.GetInvalidFileNameChars())))), "_"))

        ' Return cleaned file name, removing additional spaces if necessary.
        GetValidFileName = info.ToString()


        ' Repeats until no double underscore is left, so runs shrink step by step: a:*b first
        ' becomes a__b and then a_b. Underscores that were already in the input collapse the same
        ' way.
        Do Until Not GetValidFileName.Contains("__")

            GetValidFileName = GetValidFileName.Replace("__", "_").Trim
        Loop

        Return GetValidFileName.Trim


    End Function

#End Region

#Region "Export Funktionen"


    ''' <summary>
    ''' Cuts a field out of a fixed-width line with a 1-based Offset and length Laenge, after all
    ''' tabs are removed, so offsets count only the remaining characters. An Offset past the end
    ''' gives an empty string, and a field that runs past the end is shortened. Example: ABCDEFG
    ''' with Offset 5 and Laenge 10 leaves 7 - 5 + 1 = 3, so Substring(4, 3) gives EFG.
    ''' </summary>
    Public Shared Function GetLineText(sLine As String, Offset As Integer, Laenge As Integer) As String

        sLine = sLine.Replace(vbTab, "")

        If sLine.Length < Offset Then Return ""

        If sLine.Length - Offset + 1 < Laenge Then
            Laenge = sLine.Length - Offset + 1
        End If

        Dim sText As String = sLine.Substring(Offset - 1, Laenge).Trim

        ' Marker sequences are turned back into separators: Chr(20), then the digit 3 or 5, then
        ' Chr(183) becomes a pipe, and with 4 it becomes a hash. A lone Chr(20) is removed only
        ' afterwards, because removing it first would break the sequences.
        sText = sText.Replace("⌠", "")
        sText = sText.Replace(Chr(20) & 3 & Chr(183), "|")
        sText = sText.Replace(Chr(20) & 4 & Chr(183), "#")
        sText = sText.Replace(Chr(20) & 5 & Chr(183), "|")
        sText = sText.Replace(Chr(20), "")

        ' Trimmed again because removing the markers can leave spaces at either end.
        Return sText.Trim


    End Function

    ''' <summary>
    ''' Fits Content into exactly FieldLength characters for a fixed-width record. Line breaks
    ''' become pipes so the record stays on one line, longer text is cut, and shorter text is padded
    ''' with FillSign on the left when AlligmentRight is set, otherwise on the right.
    ''' </summary>
    Public Shared Function SetLineText(Content As String, FieldLength As Integer, Optional AlligmentRight As Boolean = False, Optional FillSign As String = " ") As String

        Dim sbLine As New System.Text.StringBuilder

        ' CrLf is replaced before the lone Cr and Lf, so a Windows line break yields one pipe
        ' instead of two.
        Content = Content.Replace(vbCrLf, "|")
        Content = Content.Replace(vbCr, "|")
        Content = Content.Replace(vbLf, "|")

        If Content.Length = FieldLength Then
            'Aufruf der Funktion nicht nötig
            Return Content
        ElseIf Content.Length > FieldLength Then
            'Abschneiden
            Content = Content.Substring(0, FieldLength)
            Return Content
        Else
            ' An empty FillSign would never lengthen the builder, and the padding loops below
            ' would not end, so it falls back to a space.
            If FillSign.Length = 0 Then FillSign = " "

            If AlligmentRight Then
                ' Padding goes first so the content ends at the field's right edge: 42 in a field
                ' of 5 with fill 0 gives 00042.
                Do Until sbLine.Length + Content.Length >= FieldLength
                    sbLine.Append(FillSign)
                Loop

                sbLine.Append(Content)

                Return sbLine.ToString

            Else

                sbLine.Append(Content)

                ' Content first, then fill until the length is reached: ab in a field of 5 gives
                ' ab followed by three spaces.
                Do Until sbLine.Length >= FieldLength
                    sbLine.Append(FillSign)
                Loop

                Return sbLine.ToString
            End If

        End If


    End Function

#End Region

#Region "Number to Roman"

    ''' <summary>
    ''' Converts one decimal digit at a time from the lowest. p points at the current place's
    ''' one-letter (I, X, C, M), p+1 at its five-letter and p+2 at the next place's one-letter,
    ''' which case 9 needs. Zero and negatives skip the loop and give an empty string. Example 1994:
    ''' 4 gives IV, 9 gives XC, 9 gives CM, 1 gives M, so the result is MCMXCIV.
    ''' </summary>
    Public Shared Function NumToRoman(Number As Integer) As String

        Dim roman As String = ""
        Dim p As Integer
        ' Index 0 stays unused so that p can start at 1; entries 1 to 7 hold the letters in rising
        ' value.
        Dim rchars(7) As String

        ' The limit keeps p+1 and p+2 inside the array: the thousands place, with p = 7, then only
        ' meets digits 1 to 3, which need rchars(7) alone.
        If Number > 3999 Then
            NumToRoman = ""
        Else
            rchars(1) = "I"
            rchars(2) = "V"
            rchars(3) = "X"
            rchars(4) = "L"
            rchars(5) = "C"
            rchars(6) = "D"
            rchars(7) = "M"

            p = 1
            Do While Number > 0
                Select Case Number Mod 10
                    Case 1
                        ' Each new place goes in front because higher places are handled later but
                        ' written first.
                        roman = rchars(p) + roman
                    Case 2
                        roman = rchars(p) + rchars(p) + roman
                    Case 3
                        roman = rchars(p) + rchars(p) + rchars(p) + roman
                    Case 4
                        roman = rchars(p) + rchars(p + 1) + roman
                    Case 5
                        roman = rchars(p + 1) + roman
                    Case 6
                        roman = rchars(p + 1) + rchars(p) + roman
                    Case 7
                        roman = rchars(p + 1) + rchars(p) & rchars(p) + roman
                    Case 8
                        roman = rchars(p + 1) + rchars(p) & rchars(p) & rchars(p) + roman
                    Case 9
                        roman = rchars(p) + rchars(p + 2) + roman
                End Select
                p += 2
                Number = Number \ 10
            Loop

            NumToRoman = roman
        End If

    End Function

#End Region

#Region "Write to Path or File"

    Public Shared Function CanWrite(FilePath As String) As Boolean
        Dim FileInfo As System.IO.FileInfo

        Dim sFile As String = ""

        ' Proves write access by creating and deleting WriteTest.34u inside FilePath; any
        ' exception, such as a missing folder or denied access, gives False.
        Try
            sFile = FilePath

            ' The backslash is added when absent so the test file lands inside the folder and not
            ' beside it.
            If Not sFile.EndsWith("\") Then sFile += "\"
            sFile += "WriteTest.34u"
            FileInfo = New System.IO.FileInfo(sFile)
            ' Close right after Create releases the handle so Delete can remove the file.
            FileInfo.Create().Close()
            FileInfo.Delete()

            Return True

        Catch
            Return False

        End Try

    End Function

    Public Shared Function CheckFilePath(FilePath As String) As Boolean

        'Prüft, ob es der Pfad existier und ob der Dateiname OK ist.
        If Not IsValidFileNameOrPath(FilePath) Then Return False
        ' Besides having no invalid characters, the folder must already exist and the path must be
        ' fully qualified: GetFullPath must return the same string, so C:\Temp\a.txt passes when
        ' C:\Temp exists, while Temp\a.txt or paths containing .. fail.
        If Not IO.Directory.Exists(IO.Path.GetDirectoryName(FilePath)) Then Return False
        Return (IO.Path.GetFullPath(FilePath) = FilePath)

    End Function

    Public Shared Function CheckFileName(FileName As String) As Boolean

        'Prüft, ob es der Dateiname gültigem Datateinamen entspricht
        If Not IsValidFileNameOrPath(FileName) Then Return False
        ' A bare name survives the round trip: GetFullPath prefixes the current folder and
        ' GetFileName strips it again. A name with a folder part, such as sub\a.txt, comes back as
        ' a.txt and fails.
        Return (IO.Path.GetFileName(IO.Path.GetFullPath(FileName)) = FileName)


    End Function
#End Region

#Region "Drive Type"

    Public Shared Function GetDriveType(sDrive As String) As DriveType

        ' Takes a drive letter alone, as IsOnNetworkDrive passes it; a name DriveInfo cannot
        ' accept makes the constructor throw.
        Dim di As New DriveInfo(sDrive)

        Return di.DriveType

    End Function

    Public Shared Function IsOnNetworkDrive(sPath As String) As Boolean


        ' Blank paths give False, and UNC paths starting with two backslashes count as network
        ' paths. Otherwise the first character decides, and a relative path such as .\x gives
        ' False without querying any drive.
        If sPath.Trim = "" Then
            Return False
        ElseIf sPath.Trim.StartsWith("\\") Then
            Return True
        ElseIf Not IsValidString(sPath.Trim.Substring(0, 1).ToUpperInvariant, "ABCDEFGHIJKLMNOPQRSTUVWXYZ") Then
            Return False
        ElseIf GetDriveType(sPath.Trim.Substring(0, 1)) = DriveType.Network Then
            Return True
        Else
            Return False
        End If

    End Function

#End Region

#Region "Download eines Files und als DataTable"

    ''' <summary>
    ''' Downloads the whole resource into memory through WebClient, using Proxy when given, and
    ''' writes it to SavePath when one is set. Success is judged by whether SavePath exists
    ''' afterwards, so without a SavePath the result is False even after a good download. Download
    ''' and write errors also return False.
    ''' </summary>
    Public Shared Function DownloadWebFile(Url As String, Optional Proxy As Net.IWebProxy = Nothing, Optional SavePath As String = "") As Boolean

        Try
            Dim dc As New Net.WebClient

            If Proxy IsNot Nothing Then dc.Proxy = Proxy

            Dim data As Byte() = dc.DownloadData(Url)

            Dim m As New MemoryStream(data)

            ' WriteAllBytes with append False replaces an existing file at SavePath.
            If SavePath.Trim <> "" Then My.Computer.FileSystem.WriteAllBytes(SavePath, data, False)

            Return System.IO.File.Exists(SavePath)  'Wenn die Datei existiert, dann war es erfolgreich

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Downloads the bytes, saves them when SavePath is set and decodes them into a Bitmap; any
    ''' failure, including data that is not an image, returns Nothing.
    ''' </summary>
    Public Shared Function DownloadWebImage(Url As String, Optional Proxy As Net.IWebProxy = Nothing, Optional SavePath As String = "") As Image
        Try
            Dim dc As New Net.WebClient

            If Proxy IsNot Nothing Then dc.Proxy = Proxy

            Dim data As Byte() = dc.DownloadData(Url)
            ' The stream stays open because a Bitmap built from a stream needs that stream for its
            ' whole lifetime.
            Dim m As New MemoryStream(data)

            If SavePath.Trim <> "" Then My.Computer.FileSystem.WriteAllBytes(SavePath, data, False)

            Dim bm As New Bitmap(m)

            Return bm

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

#End Region

#Region "MsgBox Checkbox"

    ''' <summary>
    ''' Shows a message box with a do-not-show-again check box through the shell's
    ''' SHMessageBoxCheck. The choice is stored under RegValue, which falls back to Title, so
    ''' messages with different titles keep separate answers. If the call throws, a plain MsgBox
    ''' without the check box is shown instead.
    ''' </summary>
    Public Shared Function MsgBoxCheckBox(Prompt As String, Optional Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional Title As String = "",
            Optional ByVal hwnd As Integer = 0, Optional ByVal nDefault As MsgBoxResult = MsgBoxResult.Ok, Optional RegValue As String = "") As MsgBoxResult

        Try

            ' An hwnd of 0 gives IntPtr.Zero, so the box has no owner window.
            Dim ptr As New IntPtr(hwnd)
            Dim nResult As Integer
            If RegValue = "" Then RegValue = Title

            nResult = SHMessageBoxCheck(ptr, Prompt, Title, Buttons, nDefault, RegValue)

            If IsNothing(nResult) Then nResult = nDefault

            MsgBoxCheckBox = CType(nResult, MsgBoxResult)

        Catch ex As Exception
            MsgBoxCheckBox = MsgBox(Prompt, Buttons, Title)
        End Try
    End Function

#End Region

#Region "Listen vergleichen"

    Public Shared Function ListEqual(List1 As List(Of String), List2 As List(Of String)) As Boolean

        ' Lists of different length cannot match, so this ends the check before any search.
        If List1.Count <> List2.Count Then Return False

        ' Values are compared as sets, case-sensitively, in both directions: duplicates are not
        ' counted, so a, a, b and a, b, b count as equal because the lengths agree and every value
        ' is found.
        For Each sValue As String In List1
            If List2.Contains(sValue) = False Then
                Return False
            End If
        Next

        For Each sValue As String In List2
            If List1.Contains(sValue) = False Then
                Return False
            End If
        Next

        Return True

    End Function

    Public Shared Function ListEqual(List1 As String, Seperator1 As String, List2 As String, Seperator2 As String) As Boolean

        Dim lList1 As New List(Of String)
        Dim lList2 As New List(Of String)

        ' String.Split with a char array splits at each character of the separator, so ;, splits
        ' at both ; and the comma. Blank pieces are dropped and the rest trimmed: a; b; with ; and
        ' b,a with a comma both give a and b, so the result is True.
        Dim arList1 As String() = List1.Split(Seperator1.ToCharArray)
        Dim arList2 As String() = List2.Split(Seperator2.ToCharArray)

        For Each sLine As String In arList1
            If sLine.Trim = "" Then
                Continue For
            Else
                lList1.Add(sLine.Trim)
            End If
        Next

        For Each sLine As String In arList2
            If sLine.Trim = "" Then
                Continue For
            Else
                lList2.Add(sLine.Trim)
            End If
        Next

        Return ListEqual(lList1, lList2)

    End Function

#End Region

#Region "Menü Checked"


    Public Shared Sub SetMenuItemChecked(ByVal Item As ToolStripMenuItem, ByVal Key As String, ByVal IsChecked As Boolean)
        ' Only direct children of Item are searched, by item Name through DropDownItems(Key). A
        ' missing drop-down, no match or a non-menu item such as a separator leaves the menu
        ' unchanged.
        If Not Item.HasDropDownItems Then
            Return
        End If

        Dim childItem As ToolStripItem = Item.DropDownItems(Key)

        If childItem Is Nothing Then
            Return
        End If

        If TypeOf childItem Is ToolStripMenuItem Then
            DirectCast(childItem, ToolStripMenuItem).Checked = IsChecked
        End If


    End Sub

    Public Shared Sub SetMenuItemChecked(ByVal ContextMenuStrip As ContextMenuStrip, ByVal Key As String, ByVal IsChecked As Boolean)
        ' Looks up top-level items of the context menu by Name only; nested sub-items are not
        ' searched.
        Dim childItem As ToolStripItem = ContextMenuStrip.Items(Key)

        If childItem Is Nothing Then
            Return
        End If

        If TypeOf childItem Is ToolStripMenuItem Then
            DirectCast(childItem, ToolStripMenuItem).Checked = IsChecked
        End If
    End Sub

    Public Shared Sub SetMenuItemVisible(ByVal ContextMenuStrip As ContextMenuStrip, ByVal Key As String, ByVal IsVisible As Boolean)
        Dim childItem As ToolStripItem = ContextMenuStrip.Items(Key)

        If childItem Is Nothing Then
            Return
        End If

        ' Visible belongs to every ToolStripItem, so separators and other item types are shown or
        ' hidden too.
        childItem.Visible = IsVisible

        If TypeOf childItem Is ToolStripMenuItem Then
            DirectCast(childItem, ToolStripMenuItem).Visible = IsVisible
        End If
    End Sub

#End Region

#Region "TaskDialogen"


#Region "Alte Funktion mit Icons von Vista"

    ''' <summary>
    ''' Alte Funktion mit Icons von Vista
    ''' </summary>
    ''' <param name="WindowTitle"></param>
    ''' <param name="MainInstruction"></param>
    ''' <param name="MainIcon"></param>
    ''' <param name="Content"></param>
    ''' <param name="CommonButtons"></param>
    ''' <param name="ExpandedInformation"></param>
    ''' <param name="Width"></param>
    ''' <param name="Footer"></param>
    ''' <param name="FooterIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ShowTaskDialog(ByRef owner As Object, Optional WindowTitle As String = "MultiBaseCS",
                                    Optional MainInstruction As String = "",
                                    Optional MainIcon As Microsoft.Samples.TaskDialogIcon = CType(65533, Microsoft.Samples.TaskDialogIcon),
                                    Optional Content As String = "",
                                    Optional CommonButtons As Microsoft.Samples.TaskDialogCommonButtons = Microsoft.Samples.TaskDialogCommonButtons.OK,
                                    Optional ExpandedInformation As String = "", Optional Width As UInteger = 250,
                                    Optional Footer As String = "",
                                    Optional FooterIcon As Microsoft.Samples.TaskDialogIcon = CType(65533, Microsoft.Samples.TaskDialogIcon)) As AKTaskDialogCommonButtons
        ' A KryptonForm, RibbonForm or XtraForm owner that is disposed or disposing returns
        ' OwnerError without showing anything. An owner of another type, or Nothing, passes every
        ' check but matches no branch, so the function ends returning the enum's zero value. On
        ' any exception the Catch decides what the user sees.
        Try

            Dim otheForm As ComponentFactory.Krypton.Toolkit.KryptonForm
            Dim otheRibbonForm As DevExpress.XtraBars.Ribbon.RibbonForm
            Dim otheXtraForm As DevExpress.XtraEditors.XtraForm

            ' Each check below that finds its cast set shows the dialog and returns, so the
            ' Krypton, Ribbon, Xtra order decides which branch handles an owner that matches more
            ' than one cast.
            otheForm = TryCast(owner, ComponentFactory.Krypton.Toolkit.KryptonForm)
            otheRibbonForm = TryCast(owner, DevExpress.XtraBars.Ribbon.RibbonForm)
            otheXtraForm = TryCast(owner, DevExpress.XtraEditors.XtraForm)


            If otheForm IsNot Nothing Then
                If otheForm.IsDisposed Then Return AKTaskDialogCommonButtons.OwnerError
                If otheForm.Disposing Then Return AKTaskDialogCommonButtons.OwnerError
            End If

            If otheRibbonForm IsNot Nothing Then
                If otheRibbonForm.IsDisposed Then Return AKTaskDialogCommonButtons.OwnerError
                If otheRibbonForm.Disposing Then Return AKTaskDialogCommonButtons.OwnerError
            End If


            If otheXtraForm IsNot Nothing Then
                If otheXtraForm.IsDisposed Then Return AKTaskDialogCommonButtons.OwnerError
                If otheXtraForm.Disposing Then Return AKTaskDialogCommonButtons.OwnerError
            End If

            Dim oTaskDialog As New Microsoft.Samples.TaskDialog


            ' A caller can pass an empty title explicitly, so the default title is restored here.
            If WindowTitle.Trim = "" Then
                WindowTitle = "MultiBaseCS"
            End If

            ' MainIcon values outside 65527 to 65535 become 0: 42 becomes 0, while the default
            ' 65533 stays as it is.
            If MainIcon < 65527 Or MainIcon > 65535 Then
                MainIcon = CType(0, Microsoft.Samples.TaskDialogIcon)
            End If

            With oTaskDialog
                .WindowTitle = WindowTitle
                .MainInstruction = MainInstruction
                .MainIcon = MainIcon
                .Content = Content
                .CommonButtons = CommonButtons
                .ExpandFooterArea = True
                .Footer = Footer
                .FooterIcon = FooterIcon
                .Width = Width

                ' The expander with its German captions is only set up when extra text exists; it
                ' starts collapsed.
                If ExpandedInformation <> "" Then
                    .ExpandedByDefault = False
                    .CollapsedControlText = "Mehr Informationen"
                    .ExpandedControlText = "Weniger Informationen"
                    .ExpandFooterArea = True
                    .ExpandedInformation = ExpandedInformation
                End If
            End With

            ' Lets pending messages run before the modal dialog opens.
            Application.DoEvents()

            If Not otheForm Is Nothing Then
                ' A visible Krypton owner gets the task dialog without checking
                ' Native.IsTaskDialogAvailable; a hidden one gets the MessageBox.
                If CType(otheForm, ComponentFactory.Krypton.Toolkit.KryptonForm)?.Visible Then
                    Return oTaskDialog.Show(DirectCast(otheForm, IWin32Window))
                Else
                    ' Fallback text is MainInstruction, then Content and ExpandedInformation, each
                    ' after a blank line when not blank. The caller's buttons and icons are
                    ' ignored, and OK is returned whatever the user does.
                    Dim sText As New System.Text.StringBuilder
                    sText.Append(MainInstruction)
                    If Content.Trim <> "" Then sText.Append(vbCrLf & vbCrLf & Content)
                    If ExpandedInformation.Trim <> "" Then sText.Append(vbCrLf & vbCrLf & ExpandedInformation)

                    MessageBox.Show(sText.ToString, WindowTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return AKTaskDialogCommonButtons.OK
                End If
            End If

            If Not otheRibbonForm Is Nothing Then
                ' The RibbonForm branch shows the task dialog only when the form is visible and
                ' Native.IsTaskDialogAvailable is True; otherwise it uses the same MessageBox
                ' fallback and returns OK.
                If CType(otheRibbonForm, DevExpress.XtraBars.Ribbon.RibbonForm)?.Visible AndAlso Native.IsTaskDialogAvailable() Then
                    Return oTaskDialog.Show(DirectCast(otheRibbonForm, IWin32Window))
                Else
                    Dim sText As New System.Text.StringBuilder
                    sText.Append(MainInstruction)
                    If Content.Trim <> "" Then sText.Append(vbCrLf & vbCrLf & Content)
                    If ExpandedInformation.Trim <> "" Then sText.Append(vbCrLf & vbCrLf & ExpandedInformation)

                    MessageBox.Show(sText.ToString, WindowTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return AKTaskDialogCommonButtons.OK
                End If
            End If

            If Not otheXtraForm Is Nothing Then
                ' The XtraForm branch follows the same rule: visible and task dialog available,
                ' otherwise the MessageBox fallback returning OK.
                If CType(otheXtraForm, DevExpress.XtraEditors.XtraForm)?.Visible AndAlso Native.IsTaskDialogAvailable() Then
                    Return oTaskDialog.Show(DirectCast(otheXtraForm, IWin32Window))
                Else
                    Dim sText As New System.Text.StringBuilder
                    sText.Append(MainInstruction)
                    If Content.Trim <> "" Then sText.Append(vbCrLf & vbCrLf & Content)
                    If ExpandedInformation.Trim <> "" Then sText.Append(vbCrLf & vbCrLf & ExpandedInformation)

                    MessageBox.Show(sText.ToString, WindowTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return AKTaskDialogCommonButtons.OK
                End If
            End If


        Catch ex As Exception
            ' Exceptions are matched by type name in lower case. An
            ' NpgsqlOperationInProgressException is swallowed without any message, any other shows
            ' MainInstruction and Content in a MessageBox, and in both cases the function returns
            ' the enum's zero value.
            Dim sError As String = ex.GetType().Name.Trim.ToLower
            Select Case sError
                Case "NpgsqlOperationInProgressException".ToLower

                Case Else
                    MessageBox.Show(MainInstruction & vbCrLf & vbCrLf & Content, WindowTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End Select

        End Try

    End Function


#End Region

#Region "Neue TaskDialog Funktion"

    ''' <summary>
    ''' Neue TaskDialog Funktion, die die moderenen Icons von Windows 7 benutzt
    ''' </summary>
    ''' <param name="owner"></param>
    ''' <param name="WindowTitle"></param>
    ''' <param name="MainInstruction"></param>
    ''' <param name="MainIcon"></param>
    ''' <param name="Content"></param>
    ''' <param name="CommonButtons"></param>
    ''' <param name="ExpandedInformation"></param>
    ''' <param name="Width"></param>
    ''' <param name="Footer"></param>
    ''' <param name="FooterIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ShowTaskDialog2(ByRef owner As Object, Optional WindowTitle As String = "MultiBaseCS",
                                    Optional MainInstruction As String = "",
                                    Optional MainIcon As AKTaskDialogMainIcon = AKTaskDialogMainIcon.Information,
                                    Optional Content As String = "",
                                    Optional CommonButtons As Microsoft.Samples.TaskDialogCommonButtons = Microsoft.Samples.TaskDialogCommonButtons.OK,
                                    Optional ExpandedInformation As String = "",
                                    Optional Width As UInteger = 250,
                                    Optional Footer As String = "",
                                    Optional FooterIcon As Microsoft.Samples.TaskDialogIcon = CType(65533, Microsoft.Samples.TaskDialogIcon)) As AKTaskDialogCommonButtons

        ' All arguments are passed through as they are; MainIcon also goes through the range check
        ' in ShowTaskDialog, so any value outside 65527 to 65535 ends up as 0.
        Return ShowTaskDialog(owner, WindowTitle, MainInstruction, MainIcon, Content, CommonButtons, ExpandedInformation, Width, Footer, FooterIcon)


    End Function


#End Region

#End Region
#Region "Get Substring of Text (Length < 255)"

    ''' <summary>
    ''' Die Funktion überprüft, ob die Länge des Textes kürzer als <Length> ist. Falls ja, wird der Text so zurückgegeben wie er ist.
    ''' Falls der Text länger is wird er auf <Length> gekürzt und zurückgegeben.
    ''' </summary>
    ''' <param name="Text">Der zu prüfende Text</param>
    ''' <param name="Length">Kürzt den Text, falls er länger als <Length> ist. Falls nicht geht ist wird der Text vorher abgeschnitten (Outofbounzedexeption). MaxVal = 255</param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public Shared Function Substring(Text As String, Optional Length As Integer = 255) As String

        ' Nothing, empty and whitespace-only text all return an empty string, so short whitespace
        ' is not kept as it is; 300 characters with the default Length give the first 255.
        If Text Is Nothing Then Return ""
        If Text.Trim = "" Then Return ""
        If Text.Length <= Length Then
            Return Text
        Else
            Return Text.Substring(0, Length)
        End If

    End Function

#End Region
#Region "Validate Filename"

    ''' <summary>
    ''' Funktion prüft, ob ein String aus einer Liste von Zeichen besteht
    ''' </summary>
    ''' <param name="txt">String der zu prüfenden Zeichen</param>
    ''' <param name="validChars">Liste der erlaubten Zeichen</param>
    ''' <returns>gibt bei korrekten Zeichen true zurück</returns>
    ''' <remarks></remarks>
    Public Shared Function IsValidString(txt As String, validChars As String) As Boolean
        ' Each character is looked up with a case-sensitive Contains, so c fails against A to Z
        ' while C passes; an empty txt returns True because the loop never runs.
        For i As Integer = 0 To txt.Length - 1
            If Not validChars.Contains(txt(i)) Then Return False
        Next
        Return True
    End Function


    ''' <summary>
    ''' Funktion prüft Dateinamen auf korrekte Zeichen incl Pfad Funktion übername die zulässigen Zeichen aus Path.InvalidPathChars
    ''' </summary>
    ''' <param name="Filepath">der zu prüfende Dateina inkl Pfad</param>
    ''' <returns>Bei korrekten Dateinamen wird true zurückgegeben</returns>
    ''' <remarks></remarks>
    Public Shared Function IsValidFileNameOrPath(name As String) As Boolean   'Überprüft auf verbotene Zeichen
        ' If it has the following characters, it is an invalid path
        If name Is Nothing Then Return False
        For Each badChar As Char In System.IO.Path.GetInvalidPathChars
            ' InStr is 1-based and returns 0 when the character is absent, so any positive value
            ' means a forbidden character; an empty name passes.
            If InStr(name, badChar) > 0 Then Return False
        Next
        Return True
    End Function


#End Region
#Region "Seperator Function"

    ''' <summary>
    ''' Macht den ersten Buchstaben der Wörter einer Phrase als Majuskel
    ''' </summary>
    ''' <param name="sText">Text</param>
    ''' <param name="SplitSign">Trennzeichen</param>
    ''' <returns>gibt zurück Text in Groß</returns>
    ''' <remarks></remarks>
    Public Shared Function FirstSignUpper(sText As String, Optional SplitSign As String = " ") As String

        Dim sTextNew As New System.Text.StringBuilder
        Dim arText As String()

        ' Blank text gives an empty string. Text without the separator only has its first
        ' character raised and is not trimmed, for example hallo welt with a hyphen gives Hallo
        ' welt.
        If sText.Trim = "" Then Return ""


        If Not sText.Contains(SplitSign) Then
            Return sText.Substring(0, 1).ToUpper & sText.Substring(1)
        Else
            ' VB's Split cuts at the whole SplitSign string. Empty pieces from doubled separators
            ' are skipped, so a  b with a double space becomes A B.
            arText = Split(sText, SplitSign)

            Dim s As String
            For i As Integer = 0 To arText.Length - 1
                s = arText(i)
                If s = "" Then
                    Continue For
                End If
                sTextNew.Append(s.Substring(0, 1).ToUpper & s.Substring(1))
                ' The separator is only added after a non-empty piece that is not the last one, so
                ' a leading separator disappears while a trailing one stays: a- with a hyphen
                ' gives A-.
                If i < arText.Length - 1 Then sTextNew.Append(SplitSign)
            Next
            ' Trim only removes whitespace, so it drops a trailing space separator but keeps any
            ' other.
            Return sTextNew.ToString.Trim
        End If

    End Function

#End Region
#Region "Test Fkt Data Type ist Double"

    ''' <summary>
    ''' Testet FullName um Variablen Typ als double weiterzuverarbeiten  Python Id Real 38
    ''' </summary>
    ''' <param name="DataTypeFullName">
    ''' Formate 
    '''         Single = "system.single"
    '''         Decimal = "system.decimal"
    '''         Double = "system.double" </param>
    ''' <returns> Bool als True wenn es eines der Formate ist</returns>
    ''' <remarks> </remarks>
    Public Shared Function IsColumnDouble(DataTypeFullName As String) As Boolean
        ' Compares the trimmed, lower-cased name, so " System.Double " and SYSTEM.DECIMAL both
        ' match, while short names such as Double and all integer types give False.
        Dim DataTypeFullName_low As String = DataTypeFullName.Trim.ToLower
        If DataTypeFullName_low = "system.double".ToLower Then Return True
        If DataTypeFullName_low = "system.single".ToLower Then Return True
        If DataTypeFullName_low = "system.decimal".ToLower Then Return True
        Return (False)
    End Function

#End Region

End Class


End Namespace
