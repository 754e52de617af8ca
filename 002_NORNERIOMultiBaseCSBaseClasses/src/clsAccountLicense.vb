' Keeps a license for this application on the local machine. The cached user name and tokens sit
' in one text file, and a hash-protected license file sits beside it, both in a folder built from
' the parent of the common documents folder plus the app title. The constructor removes files with
' the old names and loads the cached credentials. HasLicense asks the clsUserLicense instance for
' a license, rewrites or deletes the local files according to the returned status, and then
' re-validates the license file, whose rights feed HasAppRight. The remaining public methods
' forward to that same instance after copying the current credentials into it.
Imports System.IO
Imports System.Text

Public Class clsAccountLicense

    Private _UserLicense As clsUserLicense = Nothing
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Holds rights as trimmed, lower-cased entries, so HasAppRight can compare case-insensitively;
    ''' it is rebuilt by HasLicense, HasValidLicenseFile and Session_LogIn.
    ''' </summary>
    Private _AppRightsList As New List(Of String)
    Private _ID_Owner As Integer = 0
    Private _AppRights As String = ""
    Private _ValidMonth As Integer = 0
    Private _ValidYear As Integer = 0

    Public ReadOnly Property ID_Owner As Integer
        Get
            Return _ID_Owner
        End Get
    End Property
    Public ReadOnly Property AppRights As String
        Get
            Return _AppRights
        End Get
    End Property

    ''' <summary>
    ''' Five-line file written by WriteLicenseFile and checked by HasValidLicenseFile; the trailing
    ''' backslash is added only when the folder lacks one.
    ''' </summary>
    Private ReadOnly Property LicenseFile As String
        Get
            Dim Files As String = LicenseFileFolder
            If Files.EndsWith("\") = False Then
                Files = Files & "\"
            End If
            Return Files & "License.v2.lic"
        End Get
    End Property
    ''' <summary>
    ''' Three-line text file (user name, access token, refresh token) read by ReadLicenseData and
    ''' written by WriteLicenseData.
    ''' </summary>
    Private ReadOnly Property LicenseDataFile As String
        Get
            Dim Files As String = LicenseFileFolder
            If Files.EndsWith("\") = False Then
                Files = Files & "\"
            End If
            Return Files & "License.v2.data"
        End Get
    End Property
    ''' <summary>
    ''' Each read of this property creates any missing folders, so every use of LicenseFile or
    ''' LicenseDataFile touches the file system.
    ''' </summary>
    Private ReadOnly Property LicenseFileFolder As String
        Get
            Dim Ordner As String
            Dim Files As String

            '-----------------------------
            ' Ordner lesen und checken...
            Ordner = New DirectoryInfo(If(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments) <> "", Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments), Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Documents"))).Parent.FullName ' Mono has no public documents folder: the profile's stands in
            If Ordner.EndsWith("\") = False Then Ordner = Ordner & "\"
            Ordner = Ordner & "melrevik GmbH"
            If Directory.Exists(Ordner) = False Then
                Directory.CreateDirectory(Ordner)
            End If

            If Ordner.EndsWith("\") = False Then Ordner = Ordner & "\"
            Ordner = Ordner & AppTitle
            If Directory.Exists(Ordner) = False Then
                Directory.CreateDirectory(Ordner)
            End If

            '-----------------------------
            ' Dateinamen bauen und checken
            Files = Ordner
            Return Files
        End Get
    End Property

    ''' <summary>
    ''' The app type picks the sub-folder name, so each app type keeps its own license files.
    ''' </summary>
    Private ReadOnly Property AppTitle As String
        Get

            Select Case _App.Version.AppType

                Case clsEnums.eAppType.Home
                    Return "MultiBaseCS Home"

                Case clsEnums.eAppType.Professional
                    Return "MultiBaseCS Professional"

#If CONFIG <> "Home" Then

                ' This case exists only when the build constant CONFIG is not "Home"; in such a
                ' build a Server app type ends up with the default title below.
                Case clsEnums.eAppType.Server
                    Return "MultiBaseCS Server"

#End If

            End Select

            ' Any app type not matched above shares the Home folder.
            Return "MultiBaseCS Home"
        End Get
    End Property

    Public Property IsQueryLogin As Boolean = True

    Public Property Username As String = ""

    Public ReadOnly Property ValidMonth As Integer
        Get
            Return _ValidMonth
        End Get
    End Property

    Public ReadOnly Property ValidYear As Integer
        Get
            Return _ValidYear
        End Get
    End Property

    Public Property AccessToken As String = ""
    Public Property RefreshToken As String = ""

    ''' <summary>
    ''' Order matters: _App must be set before LicenseDataFile is read, because the folder path
    ''' depends on _App.Version.AppType.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        _App = Application
        _UserLicense = New clsUserLicense(Application)

        ' Alte Lizenzdateien im Ordner LÖSCHEN
        Dim DataFile As String

        ' Lizenzdaten HOME
        Try
            DataFile = LicenseDataFile
            ' Deletes the data file under its old name (".data" instead of ".v2.data"); any error
            ' is swallowed so that cleanup can never stop construction.
            If File.Exists(DataFile.Replace(".v2.data", ".data")) = True Then File.Delete(DataFile.Replace(".v2.data", ".data"))
        Catch ex As Exception
            ' Egal...
        End Try

        ' Lizenzattribute HOME
        Try
            DataFile = LicenseFile
            If File.Exists(DataFile.Replace(".v2.lic", ".lic")) = True Then File.Delete(DataFile.Replace(".v2.lic", ".lic"))
        Catch ex As Exception
            ' Egal...
        End Try

        ' Loads the cached user name and tokens so that HasLicense can send them without a fresh
        ' login.
        ReadLicenseData()
    End Sub

#Region "Rechte ;-)"
    Public Function HasAppRight(AppRight As String) As Boolean
        ' The argument is trimmed and lower-cased to match how entries are stored; a Nothing
        ' argument would throw here.
        If _AppRightsList.Contains(AppRight.Trim.ToLower) = True Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "Daten in Standarddatei vormerken"
    ''' <summary>
    ''' Resets the credentials and the valid month and year before reading, so a missing or short
    ''' file leaves the later fields empty rather than stale; a one-line file, for example, yields
    ''' only a user name.
    ''' </summary>
    Private Sub ReadLicenseData()

        Dim DataFile As String = LicenseDataFile
        Dim Datas() As String


        Username = ""
        AccessToken = ""
        RefreshToken = ""
        _ValidMonth = 0
        _ValidYear = 0

        ' Datendatei checken
        If File.Exists(DataFile) = False Then Return

        ' Datendatei lesen und einlesen...
        Datas = File.ReadAllLines(DataFile)
        If Datas.Count > 0 Then Username = Datas(0).Trim
        If Datas.Count > 1 Then AccessToken = Datas(1).Trim
        If Datas.Count > 2 Then RefreshToken = Datas(2).Trim

    End Sub

    Public Sub WriteLicenseData()

        Dim DataFile As String = LicenseDataFile
        Dim Stream As StreamWriter

        ' Alles löschen, wenn vorhanden
        If File.Exists(DataFile) Then File.Delete(DataFile)
        ' If the delete did not remove the file, nothing is written and the old contents stay.
        If File.Exists(DataFile) = True Then Return

        ' Datendatei schreiben
        Stream = New StreamWriter(DataFile, False)
        Stream.WriteLine(Username.Trim)
        ' Tokens are written as they are, but ReadLicenseData trims them on reload, so the
        ' properties hold trimmed values afterwards.
        Stream.WriteLine(AccessToken)
        Stream.WriteLine(RefreshToken)
        Stream.Close()
        Stream.Dispose()
        Stream = Nothing

        ' Re-reading also sets ValidMonth and ValidYear back to 0; HasLicense restores them later
        ' through HasValidLicenseFile.
        ReadLicenseData()

    End Sub
#End Region

#Region "Lizenzdatei prüfen und schreiben"
    Private Function HasValidLicenseFile() As Boolean

        Dim File_FileInfo As FileInfo
        Dim File_FileName As String = LicenseFile
        Dim ValueStr As String
        Dim Values() As String
        Dim sbData As New StringBuilder
        Dim DC As DateTime
        Dim LIC_A As String
        Dim LIC_B As String
        Dim Datas() As String


        '----------------------------------------------------------
        ' Standardwerte
        _AppRights = ""
        _AppRightsList.Clear()

        ' Datei checken
        If File.Exists(File_FileName) = False Then Return False

        ' Dateidaten einlesen
        File_FileInfo = New FileInfo(File_FileName)
        ' Only the calendar date of the last write is kept, because the hash includes the date the
        ' file was written.
        DC = New DateTime(File_FileInfo.LastWriteTime.Year, File_FileInfo.LastWriteTime.Month, File_FileInfo.LastWriteTime.Day)

        Values = System.IO.File.ReadAllLines(File_FileName)

        '----------------------------------------------------------
        ' Dateiinhalt checken
        If Values.Count <> 6 Then Return False

        ' User checken
        If Values(0).Trim.ToLower <> Username.Trim.ToLower Then Return False
        ' Tokens are compared case-sensitively, while the user name above is compared
        ' case-insensitively.
        If Values(1).Trim <> AccessToken Then Return False
        If Values(2).Trim <> RefreshToken Then Return False

        LIC_A = Values(3).Trim
        LIC_B = Values(4).Trim


        '----------------------------------------------------------
        ' Datei checken
        sbData.Append(Username.Trim.ToLower & "|")
        sbData.Append(AccessToken & "|")
        sbData.Append(RefreshToken & "|")
        sbData.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_App.GUID_Application) & "|")
        sbData.Append(_App.Version.AppType & "|")
        sbData.Append(LIC_A & "|")
        sbData.Append(System.Environment.MachineName.Trim.ToLower & "|")
        sbData.Append(LIC_B.Trim.ToLower & "|")
        ' Uses the file's last-write date in place of the write-time date; if the file is written
        ' on one day and modified on a later day, the hash no longer matches.
        sbData.Append(DC.ToString("dd.MM.yyyy") & "|")


        ' Dateidaten checken
        ValueStr = NORNERIO.Standard.Components.clsGlobalFunctions.MD5StringHash(sbData.ToString, True)
        If Values(5).Trim.ToLower <> ValueStr.Trim.ToLower Then Return False

        ' Dateidatum checken
        If Math.Abs(DateDiff(DateInterval.Day, DC, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) > 30 Then Return False

        ' Muss zu diesem Monat passen...
        Datas = LIC_A.Split("/")
        If Datas.Length = 2 Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Datas(0)) = True Then _ValidMonth = Datas(0)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Datas(1)) = True Then _ValidYear = Datas(1)
        End If
        ' Example: a file reading "5/" plus the current year, checked in month 6 of that year,
        ' fails; the same month 5 with next year's number passes.
        If ValidYear < Now.Year Then
            '
            Return False
            '
        ElseIf ValidYear = Now.Year Then
            '
            If ValidMonth < Now.Month Then
                '
                Return False
                '
            End If
        End If

        ' Rechte prüfen
        Datas = LIC_B.Split("|")
        ' Empty segments, such as the one after a trailing "|", are skipped.
        For Each ForApp As String In Datas
            If ForApp.Trim = "" Then
                '
            Else
                _AppRightsList.Add(ForApp.Trim.ToLower)
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Writes the six lines in the order HasValidLicenseFile reads them. The hash covers today's
    ''' date, so the check above only succeeds while the file's last-write date stays the date of
    ''' this call.
    ''' </summary>
    Private Function WriteLicenseFile(LicenseData As String, SetValidMonth As Integer, SetValidYear As Integer) As Boolean


        Dim Stream As StreamWriter
        Dim sbData As New StringBuilder
        Dim VALUE As String

        '----------------------------------------------------------
        ' Datei löschen
        If File.Exists(LicenseFile) = True Then File.Delete(LicenseFile)
        ' Returns False without writing if the old file could not be removed.
        If File.Exists(LicenseFile) = True Then Return False

        '----------------------------------------------------------
        ' Datei checken
        sbData.Append(Username.Trim.ToLower & "|")
        sbData.Append(AccessToken & "|")
        sbData.Append(RefreshToken & "|")
        sbData.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_App.GUID_Application) & "|")
        sbData.Append(_App.Version.AppType & "|")
        sbData.Append(SetValidMonth & "/" & SetValidYear & "|")
        sbData.Append(System.Environment.MachineName.Trim.ToLower & "|")
        sbData.Append(LicenseData.Trim.ToLower & "|")
        sbData.Append(Now.ToString("dd.MM.yyyy") & "|") ' Prüfdatum, muss kleiner sein...

        ' Checken und schreiben
        VALUE = NORNERIO.Standard.Components.clsGlobalFunctions.MD5StringHash(sbData.ToString, True)

        ' Dateien schreiben wie im Check lesen...
        Stream = New StreamWriter(LicenseFile, False)

        Stream.WriteLine(Username.Trim)
        Stream.WriteLine(AccessToken)
        Stream.WriteLine(RefreshToken)
        Stream.WriteLine(SetValidMonth & "/" & SetValidYear)
        Stream.WriteLine(LicenseData.Trim)
        Stream.WriteLine(VALUE.Trim)

        Stream.Close()
        Stream.Dispose()
        Stream = Nothing

        Return True
    End Function
#End Region

#Region "LIZENZAPI - Check ..."

    ''' <summary>
    ''' Must run before every call into _UserLicense so that it works with the credentials currently
    ''' held here.
    ''' </summary>
    Private Sub SetUserLicenseData()
        _UserLicense.UserName = Username
        _UserLicense.AccessToken = AccessToken
        _UserLicense.RefreshToken = RefreshToken
        _UserLicense.IsQueryLogin = IsQueryLogin
    End Sub

    ''' <summary>
    ''' Only Home and Professional app types go on to contact the license service; any other type
    ''' gets DataNotValid straight away.
    ''' </summary>
    Public Function HasLicense(Optional UserName As String = "", Optional Password As String = "") As clsUserLicense.udtLicenseData

        Dim Data As clsUserLicense.udtLicenseData


        Select Case _App.Version.AppType

            Case clsEnums.eAppType.Home, clsEnums.eAppType.Professional
                ' Do nothing...

            Case Else
                ' Fehler
                Data = New clsUserLicense.udtLicenseData
                Data.Status = clsUserLicense.eLicenseStatus.DataNotValid
                Data.ErrMsg = ""
                Data.ValidMonth = 0
                Data.ValidYear = 0
                Data.AppRights = ""
                Return Data

        End Select


        '----------------------------------------------------------------------------------------
        ' SERVER...
        SetUserLicenseData()

        '----------------------------------------------------------------------------------------
        ' Werte löschen
        _AppRightsList.Clear()
        _AppRights = ""
        _ID_Owner = 0


        '----------------------------------------------------------------------------------------
        ' SERVER...
        If UserName.Trim <> "" AndAlso Password.Trim <> "" Then
            Data = _UserLicense.HasLicense(UserName, Password)
        Else
            Data = _UserLicense.HasLicense("", "")
        End If

        '----------------------------------------------------------------------------------------
        ' Server Antwort prüfen
        Select Case Data.Status

            Case clsUserLicense.eLicenseStatus.InPeriod

                '--------------------------------------------------------------
                ' Lokale Dateien schreiben
                Username = _UserLicense.UserName
                AccessToken = _UserLicense.AccessToken
                RefreshToken = _UserLicense.RefreshToken
                WriteLicenseData()
                WriteLicenseFile(Data.AppRights, Data.ValidMonth, Data.ValidYear)


                '--------------------------------------------------------------
                ' Werte übernehmen
                _AppRights = Data.AppRights

                ' This list is cleared and rebuilt again from the file by HasValidLicenseFile
                ' below, so the final rights are those the file yields.
                Dim Datas() As String = Data.AppRights.Split("|")
                For Each ForApp As String In Datas
                    If ForApp.Trim = "" Then
                        '
                    Else
                        _AppRightsList.Add(ForApp.Trim.ToLower)
                    End If
                Next

            Case clsUserLicense.eLicenseStatus.Expired, clsUserLicense.eLicenseStatus.DataNotValid, clsUserLicense.eLicenseStatus.HasErrorNoLicense

                '--------------------------------------------------------------
                ' Lokale Dateien löschen
                If File.Exists(LicenseFile) = True Then File.Delete(LicenseFile)


            ' Any other status leaves the local license file in place, so the check below can
            ' still pass.
            Case Else
                '
        End Select

        ' Zuletzt wird das lokale File geprüft und daraufhin verfahren ...
        If HasValidLicenseFile() = True Then Data.Status = clsUserLicense.eLicenseStatus.InPeriod
        '----------------------------------------------------------------------------------------
        ' Übernommene Daten der Anwendung bereitstellen
        Return Data

    End Function

    Public Function ExclusiveUserName(DataBaseName As String) As String
        SetUserLicenseData()
        Return _UserLicense.ExclusiveUserName(DataBaseName)
    End Function

    Public Function HasImport(DataBaseName As String) As String
        SetUserLicenseData()
        Return _UserLicense.HasImport(DataBaseName)
    End Function

    Public Function Import_Start(OSUserName As String, DataBaseName As String) As String
        SetUserLicenseData()
        Import_Start = _UserLicense.Import_Start(OSUserName, DataBaseName)
    End Function

    Public Function Import_Renew(OSUserName As String, DataBaseName As String) As String
        SetUserLicenseData()
        Import_Renew = _UserLicense.Import_Renew(OSUserName, DataBaseName)
    End Function

    Public Function Import_CanStart(OSUserName As String, DataBaseName As String) As String
        SetUserLicenseData()
        Import_CanStart = _UserLicense.Import_CanStart(OSUserName, DataBaseName)
    End Function

    Public Function Import_Stop(DataBaseName As String) As String
        SetUserLicenseData()
        Import_Stop = _UserLicense.Import_Stop(DataBaseName)
    End Function

    Public Function Session_LogIn(OSUserName As String, Optional ByRef ErrMsg As String = "") As Integer

        SetUserLicenseData()

        '----------------------------------------------------------------------------------------
        ' Werte löschen
        _AppRightsList.Clear()
        _AppRights = ""
        _ID_Owner = 0


        '----------------------------------------------------------------------
        ' Einloggen...
        Dim LdataL As clsUserLicense.udtSessionData
        Dim AppList() As String


        '----------------------------------------------------------------------
        ' Einloggen...
        LdataL = _UserLicense.Session_LogIn(OSUserName)
        ' A session id above zero counts as a successful login; otherwise the id is returned as it
        ' is and only ErrMsg is filled.
        If LdataL.ID_Session > 0 Then
            '
            _AppRights = LdataL.AppRights
            _ID_Owner = LdataL.ID_Owner

            ' Rechte prüfen
            AppList = LdataL.AppRights.Split("|")
            For Each ForApp As String In AppList
                If ForApp.Trim = "" Then
                    '
                Else
                    _AppRightsList.Add(ForApp.Trim.ToLower)
                End If
            Next

        Else
            ErrMsg = LdataL.ErrMsg
        End If

        ' Antwort geben...
        Return LdataL.ID_Session

    End Function

    Public Function Session_LogOff(ID_Session As Integer) As Boolean
        SetUserLicenseData()
        Return _UserLicense.Session_LogOff(ID_Session)
    End Function

    Public Function Session_Renew(ID_Session As Integer, DataBaseName As String, DataBaseUserName As String, IsExclusive As Boolean) As Boolean
        SetUserLicenseData()
        Return _UserLicense.Session_Renew(ID_Session, DataBaseName, DataBaseUserName, IsExclusive)
    End Function

    Public Function Messages_Get(DataBaseName As String) As Dictionary(Of Integer, String)
        SetUserLicenseData()
        Return _UserLicense.Messages_Get(DataBaseName)
    End Function

    Public Function Message_Add(DataBaseName As String, Message As String, ValidMinutes As Integer) As Integer
        SetUserLicenseData()
        Return _UserLicense.Message_Add(DataBaseName, Message, ValidMinutes)
    End Function

    Public Function GetUserDataset(ByRef ErrMsg As String) As DataSet
        SetUserLicenseData()
        Return _UserLicense.GetUserDataset(ErrMsg)
    End Function

    Public Function Licenses_ValidTo() As String
        SetUserLicenseData()
        Return _UserLicense.Licenses_ValidTo()
    End Function

    Public Function Licenses_Count() As Integer
        SetUserLicenseData()
        Return _UserLicense.Licenses_Count()
    End Function

    Public Function Licenses_Used() As Integer
        SetUserLicenseData()
        Return _UserLicense.Licenses_Used()
    End Function
#End Region

End Class
