' Decides whether the current user may run the application by combining an online check through an
' MBCS_User_License object with a local checksummed license file. Username and PasswordHash are
' read from License.data whenever AppType is set, and WriteLicenseData saves them back; both
' license files live in a folder under the parent of the common documents folder that depends on
' AppType. CheckLicense validates its inputs, probes the web connection until one probe succeeds,
' and asks the service. On success it rewrites License.lic, and it grants InPeriod only when
' HasLicense_File accepts that file. HasLicense_File recomputes an MD5 over the file contents, the
' application GUID, AppType, the machine name and the file's write day, then checks the file's age
' and validity and fills the rights list that HasAppRight reads.
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Imports System.Security.Cryptography.X509Certificates
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography
Imports NORNERIO.MultiBaseCS.BaseClasses.MBCS_User_License

Public Class clsMultiBaseCSLicense

#Region "Properties"

    ''' <summary>
    ''' CheckLicense clears this at the start of each call and sets it on every failure path that
    ''' returns early.
    ''' </summary>
    Private _LastExceptionMessage As String = ""
    ''' <summary>
    ''' Starts True and changes only inside CheckLicense, so it reads True before the first check.
    ''' </summary>
    Private _HasWebConnection As Boolean = True

    ''' <summary>
    ''' Created together with the instance; CheckLicense sets its Proxy and Timeout before each
    ''' query.
    ''' </summary>
    Private WithEvents _License As New MBCS_User_License.MBCS_User_License

    ''' <summary>
    ''' CheckLicense returns Expired by default whenever neither the service nor the local file
    ''' grants a license.
    ''' </summary>
    Public Enum eLicenseStatus
        InPeriod = 1
        Expired = 2
        DataNotValid = 3
        HasError = 4
    End Enum

    ''' <summary>
    ''' [RW] Proxy
    ''' </summary>
    Public Property Proxy() As New clsProxyProperties

    ''' <summary>
    ''' [RO] Liefert die Path zur Lizenz-Datei
    ''' </summary>
    Public ReadOnly Property LicenseFile As String
        Get
            ' Reading this path goes through LicenseFileFolder, which creates any missing folders,
            ' so even reading the property touches the file system.
            Dim myLicFile As String = LicenseFileFolder

            If myLicFile.EndsWith("\") = False Then myLicFile = myLicFile & "\"
            myLicFile = myLicFile & "License.lic"

            Return myLicFile
        End Get

    End Property

    Public ReadOnly Property LicenseDataFile As String
        Get
            Dim myLicFile As String = LicenseFileFolder

            If myLicFile.EndsWith("\") = False Then myLicFile = myLicFile & "\"
            myLicFile = myLicFile & "License.data"

            Return myLicFile
        End Get
    End Property

    ''' <summary>
    ''' [RO] Gibt den Ordner der Lizenz-Datei (License.lic) zurück
    ''' </summary>
    Public ReadOnly Property LicenseFileFolder As String
        Get
            ' Starts at the parent of the common documents folder, then appends a vendor folder
            ' and an AppTitle folder, creating each one if absent. The result carries no trailing
            ' backslash, which is why LicenseFile and LicenseDataFile add one.
            Dim myLicFolder As String = New DirectoryInfo(Environment.GetFolderPath(environment.SpecialFolder.CommonDocuments)).Parent.FullName
            If myLicFolder.EndsWith("\") = False Then myLicFolder = myLicFolder & "\"


            myLicFolder = myLicFolder & "Example Vendor"
            If Directory.Exists(myLicFolder) = False Then Directory.CreateDirectory(myLicFolder)

            If myLicFolder.EndsWith("\") = False Then myLicFolder = myLicFolder & "\"
            myLicFolder = myLicFolder & AppTitle
            If Directory.Exists(myLicFolder) = False Then Directory.CreateDirectory(myLicFolder)

            Return myLicFolder
        End Get
    End Property

    ''' <summary>
    ''' [RO] Gibt die letzte Fehlermeldung zurück
    ''' </summary>
    Public ReadOnly Property LastExceptionMessage As String
        Get
            Return _LastExceptionMessage
        End Get
    End Property

    ''' <summary>
    ''' [RO] Gibt an, ob aktuell eine Web-Ressource erreichbar ist.
    ''' </summary>
    Public ReadOnly Property HasWebConnection As Boolean
        Get
            Return _HasWebConnection
        End Get
    End Property

    ''' <summary>
    ''' Stays True until a web probe succeeds; after that, CheckLicense skips probing for the
    ''' lifetime of this instance.
    ''' </summary>
    Private Property IsCheckWebConnection As Boolean = True

    ''' <summary>
    ''' Gibt die Anwendung zurück.
    ''' </summary>
    ''' <remarks>Die Lizenz-Datei wird als "&filepath;\License.lic" abgespeichert.</remarks>
    Public Property AppType As NORNERIO.Standard.Components.clsEnums.eAppType
        Set(value As NORNERIO.Standard.Components.clsEnums.eAppType)
            ' Reloads the credentials from the new type's folder, overwriting any Username or
            ' PasswordHash assigned earlier, so AppType must be set before credentials are entered
            ' by hand.
            _AppType = value
            ReadLicenseData()
        End Set
        Get
            Return _AppType
        End Get
    End Property
    Dim _AppType As NORNERIO.Standard.Components.clsEnums.eAppType = NORNERIO.Standard.Components.clsEnums.eAppType.Home

    ''' <summary>
    ''' Gibt den Titel der Anwendung zurück
    ''' </summary>
    Private ReadOnly Property AppTitle As String
        Get
            ' Every AppType other than Professional maps to the Home title and therefore to the
            ' same license folder.
            Select Case AppType
                Case NORNERIO.Standard.Components.clsEnums.eAppType.Professional
                    Return "MultiBaseCS 4 Professional"
                Case Else
                    Return "MultiBaseCS Home"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' [RO/RW] ggf. editierbar
    ''' </summary>
    Public Property Username As String = ""
    ''' <summary>
    ''' [RO/RW] ggf. editierbar
    ''' </summary>
    Public Property PasswordHash As String = ""
    ''' <summary>
    ''' [RO/RW] Wird automatisch aktualisiert. Ggf. count:=1 setzen und GUID-Angabe als optionalen Parameter übergeben.
    ''' </summary>
    Public Property GUID_Application As String = ""

    Private _AppRights As New List(Of String)

    Private Function ValidateCertificate(ByVal sender As Object,
                                 ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate,
                                 ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain,
                                 ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean

        ' Accepts a server certificate only when the platform's checks report no SslPolicyErrors
        ' at all.
        Dim ret As Boolean = (sslPolicyErrors = System.Net.Security.SslPolicyErrors.None)

        Return ret
    End Function

#End Region

#Region "Constructor"

    Public Sub New()
        ' The callback is process-wide: it applies to every HTTPS request made through
        ' ServicePointManager, and each new instance replaces the previous registration.
        ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateCertificate
    End Sub

#End Region

#Region "Methods"
    Public Function HasAppRight(AppRight As String) As Boolean
        ' HasLicense_File stores rights trimmed and lower-cased, so the query is normalized the
        ' same way. The list stays empty unless HasLicense_File has succeeded.
        If _AppRights.Contains(AppRight.Trim.ToLower) Then Return True

        Return False
    End Function

    Private Sub ReadLicenseData()
        Dim MyFilename As String
        Dim arr() As String

        MyFilename = LicenseDataFile

        ' Clears the credentials first, so a missing file leaves empty strings, which CheckLicense
        ' rejects as DataNotValid.
        Username = ""
        PasswordHash = ""

        If File.Exists(MyFilename) = False Then Return

        arr = IO.File.ReadAllLines(MyFilename)

        If arr.Count > 0 Then Username = arr(0).Trim
        If arr.Count > 1 Then PasswordHash = arr(1).Trim

    End Sub

    ''' <summary>
    ''' Schreibt die Lizenz-Datei
    ''' </summary>
    Public Sub WriteLicenseData()
        Dim MyFilename As String
        Dim SW As StreamWriter


        MyFilename = LicenseDataFile

        ' If the old file survives deletion, the method exits without writing and without
        ' rereading.
        If File.Exists(MyFilename) Then File.Delete(MyFilename)
        If File.Exists(MyFilename) Then Exit Sub

        SW = New StreamWriter(MyFilename, False)

        SW.WriteLine(Username.Trim)
        SW.WriteLine(PasswordHash.Trim)
        SW.Close()

        ' Rereading replaces the properties with the trimmed values as stored on disk.
        ReadLicenseData()


    End Sub

    ''' <summary>
    ''' Returns True only if License.lic has exactly five lines (user, hash, month/year validity,
    ''' rights, MD5) that match the current credentials and the recomputed checksum, was last
    ''' written within 30 days, and is valid through the current month. Rights are filled only after
    ''' all these checks pass.
    ''' </summary>
    Private Function HasLicense_File() As Boolean
        Dim MyFile As IO.FileInfo
        Dim MyFilename As String
        Dim arr() As String
        Dim myLicData As New System.Text.StringBuilder
        Dim myLastWriteTime As Date
        Dim myMD5 As String
        Dim LicenseAppRights As String
        Dim LicenseValidity As String
        Dim intMonth As Integer = 0
        Dim intYear As Integer = 0

        ' Zurücksetzen der Rechte-Liste
        _AppRights.Clear()

        MyFilename = LicenseFile

        If File.Exists(MyFilename) = False Then Return False

        MyFile = New IO.FileInfo(MyFilename)
        ' The write time is cut to the day because UpdateLicense_File hashes the date it writes
        ' on; touching the file on a later day changes this date and breaks the checksum.
        myLastWriteTime = New Date(MyFile.LastWriteTime.Year, MyFile.LastWriteTime.Month, MyFile.LastWriteTime.Day)

        arr = IO.File.ReadAllLines(MyFilename)

        If arr.Count <> 5 Then Return False ' Es wurde nicht die erforderliche Anzahl an Zeilen erkannt

        ' The user name is compared case-insensitively, the hash exactly.
        If arr(0).Trim.ToLower <> Username.Trim.ToLower Then Return False ' Falscher Benutzername
        If arr(1).Trim <> PasswordHash.Trim Then Return False ' Falsches Kennwort

        LicenseValidity = arr(2).Trim
        LicenseAppRights = arr(3).Trim

        ' MD5-Prüfsumme berechnen
        myLicData.Append(Username.Trim.ToLower & "|")
        ' These fields and their order must stay identical to UpdateLicense_File's; a change to
        ' either method alone makes every stored checksum fail.
        myLicData.Append(PasswordHash.Trim & "|")
        myLicData.Append(FormatGUID_Std(GUID_Application) & "|")
        myLicData.Append(CInt(AppType) & "|")
        myLicData.Append(LicenseValidity & "|")
        myLicData.Append(Environment.MachineName.Trim.ToLower & "|")
        myLicData.Append(LicenseAppRights.Trim.ToLower & "|")
        myLicData.Append(myLastWriteTime.ToString("dd.MM.yyyy") & "|")

        myMD5 = MD5StringHash(myLicData.ToString, True)

        If arr(4).Trim.ToLower <> myMD5.Trim.ToLower Then Return False ' MD5 prüfsumme ungültig / manipuliert

        ' Monat/Jahr vergleichen
        If Math.Abs(DateDiff(DateInterval.Day, myLastWriteTime, Now)) > 30 Then Return False


        ' The age check above rejects files written more than 30 days in either direction. A
        ' malformed validity value leaves both month and year at 0, and year 0 fails the check
        ' that follows. With a validity of 6/Y, the license passes through June of year Y, fails
        ' from July, and passes in any month when Y is a later year.
        arr = LicenseValidity.Split("/"c)
        If arr.Length = 2 Then
            If IsNumber(arr(0)) Then intMonth = CInt(arr(0))
            If IsNumber(arr(1)) Then intYear = CInt(arr(1))
        End If

        If intYear < Now.Year Then Return False
        If intYear = Now.Year Then
            If intMonth < Now.Month Then Return False
        End If

        ' Rechte-Liste ausfüllen
        arr = LicenseAppRights.Split("|"c)
        ' Empty entries, for example from a trailing separator, are skipped.
        For Each item As String In arr
            If item.Trim = "" Then Continue For

            _AppRights.Add(item.Trim.ToLower)
        Next

        Return True
    End Function
    ''' <summary>
    ''' Writes the five lines HasLicense_File expects and hashes today's date, which matches the
    ''' file's write day when it is read on the same day. The month is written unpadded, so 6 stays
    ''' 6. Returns False only when an existing file cannot be removed; in that case the old file is
    ''' already gone and the later local check fails.
    ''' </summary>
    Private Function UpdateLicense_File(LicenseData As String, ValidMonth As Integer, ValidYear As Integer) As Boolean
        Dim SW As StreamWriter
        Dim MyData As New System.Text.StringBuilder
        Dim myMD5 As String

        If File.Exists(LicenseFile) Then File.Delete(LicenseFile)
        If File.Exists(LicenseFile) Then Return False

        ' MD5-Prüfsumme berechnen
        MyData.Append(Username.Trim.ToLower & "|")
        MyData.Append(PasswordHash.Trim & "|")
        MyData.Append(FormatGUID_Std(GUID_Application) & "|")
        MyData.Append(CInt(AppType) & "|")
        MyData.Append(ValidMonth & "/" & ValidYear & "|")
        MyData.Append(Environment.MachineName.Trim.ToLower & "|")
        MyData.Append(LicenseData.Trim.ToLower & "|")
        MyData.Append(Now.ToString("dd.MM.yyyy") & "|")

        myMD5 = MD5StringHash(MyData.ToString, True)

        SW = New StreamWriter(LicenseFile, False)

        SW.WriteLine(Username.Trim)
        SW.WriteLine(PasswordHash.Trim)
        SW.WriteLine(ValidMonth & "/" & ValidYear)
        SW.WriteLine(LicenseData.Trim)
        SW.WriteLine(myMD5.Trim)

        SW.Close()

        Return True
    End Function

    ''' <summary>
    ''' Führt die Lizenzprüfung durch.
    ''' </summary>
    ''' <returns></returns>
    Public Function CheckLicense() As eLicenseStatus
        Dim LicenseStatus As eLicenseStatus = eLicenseStatus.Expired

        Try
            _LastExceptionMessage = ""

            ' Eingaben prüfen
            If AppTitle.Trim = "" Then
                _LastExceptionMessage = "Es wurde kein Anwendungsname angegeben."
                Return eLicenseStatus.DataNotValid
            End If
            If Username.Trim = "" Then
                _LastExceptionMessage = "Es wurde kein Benutzername angegeben."
                Return eLicenseStatus.DataNotValid
            End If
            If PasswordHash.Trim = "" Then
                _LastExceptionMessage = "Es wurde kein Kennwort angegeben."
                Return eLicenseStatus.DataNotValid
            End If

            If GUID_Application.Trim = "" Then
                _LastExceptionMessage = "Die Rechnerkennung konnte nicht ermittelt werden."
                Return eLicenseStatus.DataNotValid
            End If

            ' Lizenzprüfung initialisieren
            If _License Is Nothing Then
                _LastExceptionMessage = "Die Lizenzprüfung konnte nicht initialisiert werden."
                Return eLicenseStatus.HasError
            End If

            ' A failed probe leaves the flag set, so the next call probes again; after one
            ' success, later calls assume a connection without probing.
            If IsCheckWebConnection = True Then
                If CheckWebConnection(Proxy) = False Then
                    _HasWebConnection = False
                Else
                    Me.IsCheckWebConnection = False
                    _HasWebConnection = True
                End If
            End If


            ' Webconnection prüfen


            ' Proxy übernehmen
            _License.Proxy = Proxy.Proxy

            ' Timeout anpassen
            _License.Timeout = 500000

            ' Status online ermitteln
            If HasWebConnection Then
                ' Without a connection this block is skipped and the result rests on the local
                ' file alone, which stays usable for 30 days after its last write. The service
                ' receives the machine name upper-cased, while the local checksum uses it
                ' lower-cased.
                Dim result As MBCS_User_License_Data = _License.HasLicense(Username, PasswordHash, FormatGUID_Std(GUID_Application), CInt(Me.AppType), Environment.MachineName.Trim.ToUpper)

                ' The local file is regenerated with today's date, which restarts its 30-day
                ' window. CheckLicense ignores UpdateLicense_File's return value, and the file on
                ' disk is judged afterwards.
                If result.HasLicense Then
                    ' lokale Datei updaten --> nur lizenzsetzung auslesen (Rest verfällt) und neuem Datum und MD5 erstellen
                    UpdateLicense_File(result.AppRights, result.ValidMonth, result.ValidYear)
                Else
                    ' Each listed ErrorCode returns at once without consulting the local file; any
                    ' code not listed here falls through to the local check.
                    Select Case result.ErrorCode
                        Case -9 ' Lizenz ist abgelaufen
                            If result.ValidMonth > 0 And result.ValidYear > 0 Then
                                ' D2 and D4 pad the values, so month 3 shows as 03.
                                Me._LastExceptionMessage = "Ihre Lizenz ist abgelaufen." & vbNewLine & "(Lizenz gültig bis " & result.ValidMonth.ToString("D2") & "/" & result.ValidYear.ToString("D4") & ")"
                                Return eLicenseStatus.Expired
                            Else
                                Me._LastExceptionMessage = "Ihre Lizenz ist abgelaufen."
                                Return eLicenseStatus.Expired
                            End If
                        Case -11 ' Dieses Gerät ist deaktiviert
                            Me._LastExceptionMessage = "Dieser Computer ist deaktiviert."
                            Return eLicenseStatus.HasError
                        Case -10 ' Max Anzahl Geräte erreicht
                            Me._LastExceptionMessage = "Die maximale Anzahl an Computern wurde erreicht."
                            Return eLicenseStatus.HasError
                        Case -4 ' Anwendung nicht angegegeben
                            Me._LastExceptionMessage = "Es wurde keine gültige Anwendung übergeben."
                            Return eLicenseStatus.HasError
                        Case -6 ' Connect failed
                            Me._LastExceptionMessage = "Es konnte keine Verbindung zur Lizenz-Datenbank hergestellt werden."
                            Return eLicenseStatus.HasError
                        Case -3 ' ID_Application nicht angegeben
                            Me._LastExceptionMessage = "Es wurde keine gültige Anwendungskennung übergeben."
                            Return eLicenseStatus.HasError
                        Case -5 ' Computer nicht angegeben
                            Me._LastExceptionMessage = "Es wurde kein Computername übergeben."
                            Return eLicenseStatus.HasError
                        Case -2 ' Kennwort nicht angegeben
                            Me._LastExceptionMessage = "Es wurde kein Kennwort übergeben."
                            Return eLicenseStatus.HasError
                        Case -1 ' Benutzer nicht angegeben
                            Me._LastExceptionMessage = "Es wurde kein Benutzername übergeben."
                            Return eLicenseStatus.HasError
                        Case -8 ' Lizenzdaten ungültig
                            Me._LastExceptionMessage = "Es wurden keine gültigen Lizenzdaten gefunden."
                            Return eLicenseStatus.HasError

                        Case -7 ' Ungültige Login-Credentials
                            Me._LastExceptionMessage = "Der Benutzername oder das Kennwort sind nicht gültig."
                            Return eLicenseStatus.HasError

                    End Select
                End If
            End If

            ' lokale Datei checken: wenn MD5 passt und Datum nicht Abstand von mehr als 30 Tagen hat ==> Rechte-Array ausfüllen und MBCS 4 Pro starten
            If HasLicense_File() Then
                ' HasLicense_File has just refilled the rights list, so HasAppRight answers only
                ' after this point.
                LicenseStatus = eLicenseStatus.InPeriod
            End If

            Return LicenseStatus
        Catch ex As Exception
            ' Any exception, for example a file access error, yields HasError with its message.
            _LastExceptionMessage = ex.Message
            Return eLicenseStatus.HasError
        End Try

    End Function

#End Region

End Class
