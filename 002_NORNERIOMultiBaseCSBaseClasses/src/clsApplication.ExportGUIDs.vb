' Keeps six GUID lists for export in the application's registry settings, each stored as one
' pipe-separated string. It also runs the database and user-account license checks, sends mail,
' registers map context menus, tracks busy keys and resets a few application fields. Every Add and
' Remove method reads the current list through its property, normalises incoming values with
' clsGlobalFunctions.FormatGUID_Std, edits that list, and writes it back through the matching Set
' method, which stores the string and then sets the backing field to Nothing. Both license methods
' end in Session_LogIn and, on success, SetDataFromLicense. The constructor installs a certificate
' validation callback that delegates to clsGlobalFunctions.
Imports NORNERIO.Standard.Components

Partial Public Class clsApplication

#Region "Export GUIDs"
    ''' <summary>
    ''' Merges the given GUIDs into the region export list. Because each value is normalised before
    ''' the Contains test, two spellings that FormatGUID_Std maps to the same form count as one
    ''' entry. A GUID repeated in the input is added only once, since the list grows during the
    ''' loop. The list is written back once after the loop, even when nothing was added, and the
    ''' method returns True on every path that does not throw.
    ''' </summary>
    Public Function Add_GUID_Regionen_Export(GUID_Regionen As List(Of String)) As Boolean

        ' lRegion is edited in place and then passed to Set_GUID_Regionen_Export, so the stored
        ' setting is exactly what this list holds after the loop.
        Dim lRegion As List(Of String) = GUID_Regionen_Export

        For Each GUID As String In GUID_Regionen
            GUID = clsGlobalFunctions.FormatGUID_Std(GUID)
            If lRegion.Contains(GUID) Then
            Else
                lRegion.Add(GUID)
            End If
        Next
        Call Set_GUID_Regionen_Export(lRegion)

        Return True
    End Function

    ''' <summary>
    ''' Normalises each value the same way as the Add methods so it matches the stored form. GUIDs
    ''' that are not in the list are ignored, and each List.Remove call takes out one occurrence.
    ''' The result is written back even if no entry was removed.
    ''' </summary>
    Public Function Remove_GUID_Regionen_Export(GUID_Regionen As List(Of String)) As Boolean

        Dim lRegion As List(Of String) = GUID_Regionen_Export

        For Each GUID As String In GUID_Regionen
            GUID = clsGlobalFunctions.FormatGUID_Std(GUID)
            If lRegion.Contains(GUID) Then
                lRegion.Remove(GUID)
            End If
        Next
        Call Set_GUID_Regionen_Export(lRegion)

        Return True
    End Function

    ''' <summary>
    ''' Stores an empty string under GUID_Regionen_Export rather than building it from a list, then
    ''' sets the backing field to Nothing.
    ''' </summary>
    Public Function Clear_GUID_Regionen_Export() As Boolean

        Call NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Regionen_Export", "")
        _GUIDs_Regionen_Export = Nothing

        Return True
    End Function
#End Region

#Region "#GUID_Beobachter"
    ''' <summary>
    ''' Serialises the list as normalised GUIDs joined by "|". Blank or whitespace-only entries are
    ''' skipped, so {"a", " ", "b"} is stored as normalised a, a pipe, then normalised b, with no
    ''' separator at either end. An empty list stores an empty string.
    ''' </summary>
    Public Sub Set_GUID_Beobachter_Export(value As List(Of String))
        Dim sb As New Text.StringBuilder

        For Each tmp As String In value
            If tmp.Trim() = "" Then Continue For

            tmp = clsGlobalFunctions.FormatGUID_Std(tmp)
            ' The separator is written only once something is already in the builder, so skipped
            ' blanks never produce doubled or leading pipes.
            If sb.Length > 0 Then sb.Append("|")
            sb.Append(tmp)
        Next

        NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Beobachter_Export", sb.ToString)
        ' The field is set to Nothing only after the registry write has been issued.
        _GUIDs_Beobachter_Export = Nothing
    End Sub

    ''' <summary>
    ''' Single-value overload. When the normalised GUID is already present it returns at once
    ''' without writing the setting; otherwise it appends the GUID and stores the whole list. It
    ''' returns True in both cases.
    ''' </summary>
    Public Function Add_GUID_Beobachter_Export(GUID_Beobachter As String) As Boolean
        Dim lBeob As List(Of String) = GUID_Beobachter_Export

        GUID_Beobachter = clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter)
        If lBeob.Contains(GUID_Beobachter) Then
            Return True
        Else
            lBeob.Add(GUID_Beobachter)
            Call Set_GUID_Beobachter_Export(lBeob)
        End If

        Return True
    End Function

    ''' <summary>
    ''' List overload. Unlike the single-value form, it writes the setting back even when every GUID
    ''' was already present.
    ''' </summary>
    Public Function Add_GUID_Beobachter_Export(GUIDs_Beobachter As List(Of String)) As Boolean
        Dim lBeob As List(Of String) = GUID_Beobachter_Export

        For Each GUID As String In GUIDs_Beobachter
            GUID = clsGlobalFunctions.FormatGUID_Std(GUID)
            If lBeob.Contains(GUID) Then
            Else
                lBeob.Add(GUID)
            End If
        Next
        Call Set_GUID_Beobachter_Export(lBeob)

        Return True
    End Function


    ''' <summary>
    ''' Entries are matched only after normalisation, so callers may pass any spelling
    ''' FormatGUID_Std accepts.
    ''' </summary>
    Public Function Remove_GUID_Beobachter_Export(GUIDs_Beobachter As List(Of String)) As Boolean

        Dim lBeob As List(Of String) = GUID_Beobachter_Export

        For Each GUID As String In GUIDs_Beobachter

            GUID = clsGlobalFunctions.FormatGUID_Std(GUID)

            If lBeob.Contains(GUID) Then
                lBeob.Remove(GUID)
            End If
        Next
        Call Set_GUID_Beobachter_Export(lBeob)

        Return True
    End Function

    ''' <summary>
    ''' Empties the observer export list by storing "" under GUID_Beobachter_Export, then resets the
    ''' backing field.
    ''' </summary>
    Public Function Clear_GUID_Beobachter_Export() As Boolean

        Call NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Beobachter_Export", "")
        _GUIDs_Beobachter_Export = Nothing

        Return True
    End Function
#End Region

#Region "#GUID_Herkunft"
    ''' <summary>
    ''' Uses the same serialisation as Set_GUID_Beobachter_Export (blanks skipped, entries
    ''' normalised, joined by "|") but stores under GUID_Herkunft_Export.
    ''' </summary>
    Public Sub Set_GUID_Herkunft_Export(value As List(Of String))
        Dim sb As New Text.StringBuilder

        For Each tmp As String In value
            If tmp.Trim() = "" Then Continue For

            tmp = clsGlobalFunctions.FormatGUID_Std(tmp)
            If sb.Length > 0 Then sb.Append("|")
            sb.Append(tmp)
        Next

        NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Herkunft_Export", sb.ToString)
        _GUIDs_Herkunft_Export = Nothing
    End Sub

    ''' <summary>
    ''' Writes to the registry only when the normalised GUID is new; an existing entry returns True
    ''' with no write.
    ''' </summary>
    Public Function Add_GUID_Herkunft_Export(GUID_Herkunft As String) As Boolean
        Dim lHerk As List(Of String) = GUID_Herkunft_Export

        GUID_Herkunft = clsGlobalFunctions.FormatGUID_Std(GUID_Herkunft)
        If lHerk.Contains(GUID_Herkunft) Then
            Return True
        Else
            lHerk.Add(GUID_Herkunft)
            Call Set_GUID_Herkunft_Export(lHerk)
        End If

        Return True
    End Function

    ''' <summary>
    ''' A duplicate within the input is added once, because the list is checked after each addition.
    ''' </summary>
    Public Function Add_GUID_Herkunft_Export(GUIDs_Herkunft As List(Of String)) As Boolean
        Dim lHerk As List(Of String) = GUID_Herkunft_Export

        For Each GUID As String In GUIDs_Herkunft
            GUID = clsGlobalFunctions.FormatGUID_Std(GUID)
            If lHerk.Contains(GUID) Then
            Else
                lHerk.Add(GUID)
            End If
        Next
        Call Set_GUID_Herkunft_Export(lHerk)

        Return True
    End Function

    ''' <summary>
    ''' Removes each matching GUID, then always writes the remaining list back through
    ''' Set_GUID_Herkunft_Export.
    ''' </summary>
    Public Function Remove_GUID_Herkunft_Export(GUIDs_Herkunft As List(Of String)) As Boolean
        Dim lHerk As List(Of String) = GUID_Herkunft_Export

        For Each GUID As String In GUIDs_Herkunft
            GUID = clsGlobalFunctions.FormatGUID_Std(GUID)
            If lHerk.Contains(GUID) Then
                lHerk.Remove(GUID)
            End If
        Next
        Call Set_GUID_Herkunft_Export(lHerk)

        Return True
    End Function

    Public Function Clear_GUID_Herkunft_Export() As Boolean

        Call NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Herkunft_Export", "")
        _GUIDs_Herkunft_Export = Nothing

        Return True
    End Function
#End Region

#Region "#GUID_Atlas"
    ''' <summary>
    ''' Uses the same pipe-joined format, stored under GUID_Atlas_Export; an all-blank input list
    ''' stores an empty string.
    ''' </summary>
    Public Sub Set_GUID_Atlas_Export(value As List(Of String))
        Dim sb As New Text.StringBuilder

        For Each tmp As String In value
            If tmp.Trim() = "" Then Continue For

            tmp = clsGlobalFunctions.FormatGUID_Std(tmp)
            If sb.Length > 0 Then sb.Append("|")
            sb.Append(tmp)
        Next

        NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Atlas_Export", sb.ToString)
        _GUIDs_Atlas_Export = Nothing
    End Sub

    ''' <summary>
    ''' Returns True whether or not the GUID was already stored; only a new GUID causes a write.
    ''' </summary>
    Public Function Add_GUID_Atlas_Export(GUID_Atlas As String) As Boolean

        Dim lAtlas As List(Of String) = GUID_Atlas_Export

        GUID_Atlas = clsGlobalFunctions.FormatGUID_Std(GUID_Atlas)
        If lAtlas.Contains(GUID_Atlas) Then
            Return True
        Else
            lAtlas.Add(GUID_Atlas)
            Call Set_GUID_Atlas_Export(lAtlas)
        End If

        Return True
    End Function

    Public Function Add_GUID_Atlas_Export(GUIDs_Atlas As List(Of String)) As Boolean

        Dim lAtlas As List(Of String) = GUID_Atlas_Export

        For Each GUID As String In GUIDs_Atlas
            GUID = clsGlobalFunctions.FormatGUID_Std(GUID)
            If lAtlas.Contains(GUID) Then
            Else
                lAtlas.Add(GUID)
            End If
        Next
        Call Set_GUID_Atlas_Export(lAtlas)

        Return True
    End Function

    Public Function Remove_GUID_Atlas_Export(GUIDs_Atlas As List(Of String)) As Boolean
        Dim lAtlas As List(Of String) = GUID_Atlas_Export

        For Each GUID As String In GUIDs_Atlas
            GUID = clsGlobalFunctions.FormatGUID_Std(GUID)
            If lAtlas.Contains(GUID) Then
                lAtlas.Remove(GUID)
            End If
        Next
        Call Set_GUID_Atlas_Export(lAtlas)

        Return True
    End Function

    Public Function Clear_GUID_Atlas_Export() As Boolean

        Call NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Atlas_Export", "")
        _GUIDs_Atlas_Export = Nothing

        Return True
    End Function
#End Region

#Region "#GUID_Sammlung"
    ''' <summary>
    ''' Uses the same format as the other Set methods, stored under GUID_Sammlung_Export.
    ''' </summary>
    Public Sub Set_GUID_Sammlung_Export(value As List(Of String))
        Dim sb As New Text.StringBuilder

        For Each tmp As String In value
            If tmp.Trim() = "" Then Continue For

            tmp = clsGlobalFunctions.FormatGUID_Std(tmp)
            If sb.Length > 0 Then sb.Append("|")
            sb.Append(tmp)
        Next

        NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Sammlung_Export", sb.ToString)
        _GUIDs_Sammlung_Export = Nothing
    End Sub

    Public Function Add_GUID_Sammlung_Export(GUID_Sammlung As String) As Boolean

        Dim lSammlung As List(Of String) = GUID_Sammlung_Export

        GUID_Sammlung = clsGlobalFunctions.FormatGUID_Std(GUID_Sammlung)
        If lSammlung.Contains(GUID_Sammlung) Then
            Return True
        Else
            lSammlung.Add(GUID_Sammlung)
            Call Set_GUID_Sammlung_Export(lSammlung)
        End If

        Return True
    End Function

    Public Function Add_GUID_Sammlung_Export(GUIDs_Sammlung As List(Of String)) As Boolean

        Dim lSammlung As List(Of String) = GUID_Sammlung_Export

        For Each GUID As String In GUIDs_Sammlung
            GUID = clsGlobalFunctions.FormatGUID_Std(GUID)
            If lSammlung.Contains(GUID) Then
            Else
                lSammlung.Add(GUID)
            End If
        Next
        Call Set_GUID_Sammlung_Export(lSammlung)

        Return True
    End Function

    Public Function Remove_GUID_Sammlung_Export(GUIDs_Sammlung As List(Of String)) As Boolean

        Dim lSammlung As List(Of String) = GUID_Sammlung_Export

        For Each GUID As String In GUIDs_Sammlung
            GUID = clsGlobalFunctions.FormatGUID_Std(GUID)
            If lSammlung.Contains(GUID) Then
                lSammlung.Remove(GUID)
            End If
        Next
        Call Set_GUID_Sammlung_Export(lSammlung)

        Return True
    End Function

    Public Function Clear_GUID_Sammlung_Export() As Boolean

        Call NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Sammlung_Export", "")
        _GUIDs_Sammlung_Export = Nothing

        Return True
    End Function
#End Region

#Region "#GUID_Literatur"
    ''' <summary>
    ''' Uses the same format as the other Set methods, stored under GUID_Literatur_Export.
    ''' </summary>
    Public Sub Set_GUID_Literatur_Export(value As List(Of String))
        Dim sb As New Text.StringBuilder

        For Each tmp As String In value
            If tmp.Trim() = "" Then Continue For

            tmp = clsGlobalFunctions.FormatGUID_Std(tmp)
            If sb.Length > 0 Then sb.Append("|")
            sb.Append(tmp)
        Next

        NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Literatur_Export", sb.ToString)
        _GUIDs_Literatur_Export = Nothing

    End Sub

    Public Function Add_GUID_Literatur_Export(GUID_Literatur As String) As Boolean
        Dim lLitt As List(Of String) = GUID_Literatur_Export

        GUID_Literatur = clsGlobalFunctions.FormatGUID_Std(GUID_Literatur)
        If lLitt.Contains(GUID_Literatur) Then
            Return True
        Else
            lLitt.Add(GUID_Literatur)
            Call Set_GUID_Literatur_Export(lLitt)
        End If

        Return True
    End Function

    Public Function Add_GUID_Literatur_Export(GUIDs_Literatur As List(Of String)) As Boolean
        Dim lLitt As List(Of String) = GUID_Literatur_Export

        For Each GUID As String In GUIDs_Literatur
            GUID = clsGlobalFunctions.FormatGUID_Std(GUID)
            If lLitt.Contains(GUID) Then
            Else
                lLitt.Add(GUID)
            End If
        Next
        Call Set_GUID_Literatur_Export(lLitt)

        Return True
    End Function

    Public Function Remove_GUID_Literatur_Export(GUIDs_Literatur As List(Of String)) As Boolean
        Dim lLitt As List(Of String) = GUID_Literatur_Export

        For Each GUID As String In GUIDs_Literatur
            GUID = clsGlobalFunctions.FormatGUID_Std(GUID)
            If lLitt.Contains(GUID) Then
                lLitt.Remove(GUID)
            End If
        Next
        Call Set_GUID_Literatur_Export(lLitt)

        Return True
    End Function

    Public Function Clear_GUID_Literatur_Export() As Boolean

        Call NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Literatur_Export", "")
        _GUIDs_Literatur_Export = Nothing

        Return True
    End Function
#End Region

    ''' <summary>
    ''' Opens the license database, makes sure it holds valid license data (importing or
    ''' synchronising it when needed) and then starts a database-mode session. It returns True only
    ''' when Session_LogIn succeeds; otherwise ErrorMsg, passed ByRef, carries the reason.
    ''' </summary>
    Public Function ServerCheckLicenseDataBase(Optional ByRef ErrorMsg As String = "") As Boolean

        Dim strDBConnectionString As String = ""
        Dim udlData As clsUDLData

        ErrorMsg = ""

        ' A non-blank connection string from the INI data takes precedence; a blank or
        ' whitespace-only one falls back to the registry.
        strDBConnectionString = Version.INIFileData.Default_ConnectionString_License
        Try

            If strDBConnectionString.Trim <> "" Then
                Call License_DataBase.SetConnectionFromConnectionString(strDBConnectionString)
            Else
                Call License_DataBase.SetConnectionFromRegistry()
            End If
            ' If neither source yields a connection string, the method falls through to Return
            ' False with ErrorMsg still empty.
            If License_DataBase.ConnectionString.Trim <> "" Then

                Call License_DataBase.CheckDataBaseStructure()

                If License_DataBase.ConnectionChecked Then

                    ' When the license table holds no licenses but a valid GUID_License is known,
                    ' the key is pushed to the server first. Exceptions in this block are
                    ' swallowed, so the outcome is judged only by the CheckLicenseData call below.
                    If License_DataBase.Total_Licenses() = 0 Then
                        If clsGlobalFunctions.IsGUID(License_DataBase.GUID_License) Then
                            Try
                                Call License_DataBase.SetProxyProperties(Proxy.Proxy)
                                Call License_DataBase.ImportLicenseDataToServer(License_DataBase.GUID_License)
                                ' Es muss nach Übertragung des Lizenzschlüssels eine Online-Prüfung stattfinden
                                '     -> damit die Checksumme neu berechnet werden kann!
                                Call License_DataBase.UpdateLicenseDataFromServer()
                            Catch ex As Exception
                            End Try
                        End If
                    End If

                    ' A failed check gets one synchronisation attempt with the proxy applied and
                    ' is then checked again. Only a second failure returns False, with
                    ' LastLicenseCheckError appended to the message.
                    If License_DataBase.CheckLicenseData() = False Then
                        Try
                            Call License_DataBase.SetProxyProperties(Proxy.Proxy)
                            Call License_DataBase.UpdateLicenseDataFromServer()
                        Catch ex As Exception
                        End Try
                        If License_DataBase.CheckLicenseData() = False Then
                            ErrorMsg = "Die Lizenz ist ungültig und konnte nicht synchronisiert werden." & vbNewLine & vbNewLine & License_DataBase.LastLicenseCheckError
                            Return False
                        End If
                    End If

                    ' Session_LogIn may fill ErrorMsg through its ByRef argument. On failure that
                    ' text is kept behind the fixed no-free-license sentence.
                    If Session_LogIn(clsApplication_System.eSessionMode.DataBase, ErrorMsg) Then
                        udlData = New clsUDLData
                        ' The text shown in LicenseInfo is the ConnectionString property of
                        ' clsUDLData after it has parsed the license connection string.
                        Call udlData.FromConnectionString(License_DataBase.ConnectionString)
                        Version.LicenseInfo = "Datenbank-Lizenz: " & udlData.ConnectionString

                        Call SetDataFromLicense()
                        Return True
                    Else
                        If ErrorMsg.Trim <> "" Then
                            ErrorMsg = "Es steht keine freie Lizenz für die Nutzung von MultiBaseCS zur Verfügung." & vbNewLine & vbNewLine & ErrorMsg
                        Else
                            ErrorMsg = "Es steht keine freie Lizenz für die Nutzung von MultiBaseCS zur Verfügung."
                        End If
                    End If
                Else
                    ' Reached when CheckDataBaseStructure leaves ConnectionChecked False; the
                    ' message points the user to the license manager.
                    ErrorMsg = "Es konnte keine Verbindung zur MultiBaseCS-Lizenzdatenbank hergestellt werden." & vbNewLine & vbNewLine &
                               "Bitte konfigurieren Sie die Lizenz mit Hilfe des MultiBaseCS Lizenzmanagers."
                End If
            End If
        Catch ex As Exception
            ' Any exception in the steps above ends here. The message combines the exception text
            ' with the connection string as rendered by clsUDLData, and the method then returns
            ' False.
            udlData = New clsUDLData
            Call udlData.FromConnectionString(License_DataBase.ConnectionString)
            ErrorMsg = "Beim Verbinden mit der Lizenzdatenbank ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message & vbNewLine & vbNewLine &
                       "Connection-String: " & udlData.ConnectionString
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Tries an account session with the stored credentials first. When that fails, it shows a
    ''' login dialog in a loop until a session opens (returns True) or the dialog closes with
    ''' anything other than OK (returns False).
    ''' </summary>
    Public Function ServerCheckLicenseUserAccount(Optional ByRef ErrorMsg As String = "") As Boolean

        Dim loginForm As NORNERIO.Standard.Components.Forms.DevEx.frmLogin
        Dim udtAuthData As clsAuthService.udtAuthData

        ErrorMsg = ""

        ' IsQueryLogin is set False before the first Session_LogIn call in this method.
        License_Account.IsQueryLogin = False

        If Session_LogIn(clsApplication_System.eSessionMode.Account, ErrorMsg) Then

            Version.LicenseInfo = "MultiBaseCS-Benutzerkonto: " & License_Account.Username

            ' Defaultwerte einstellen, damit Refresh vom Token überfällig ist
            ' und beim ersten Zugriff auf den Authentifikations-Server der Token erneuert wird
            With Me
                .AuthServer_UserName = License_Account.Username
                .AuthServer_AccessToken = License_Account.AccessToken
                .AuthServer_RefreshToken = License_Account.RefreshToken
                ' The expiry is stored as DateTime ticks (100-nanosecond units) two minutes after
                ' the current local time.
                .AuthServer_AccessTokenExpires = DateAdd(DateInterval.Minute, 2, Now).Ticks
            End With

            Call SetDataFromLicense()
            Return True
        Else
            ' The same dialog instance is reused for every retry, so the username typed last stays
            ' filled in; the password is set to "" only before the first showing.
            loginForm = New NORNERIO.Standard.Components.Forms.DevEx.frmLogin
            loginForm.Username = License_Account.Username
            loginForm.Kennwort = ""
            Do
                If loginForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Only status code 200 updates and persists the stored username and tokens.
                    ' For any other code, the session attempt below runs with the previously
                    ' stored account data.
                    udtAuthData = AuthService.Login(loginForm.Username, loginForm.Kennwort)
                    If udtAuthData.StatusCode = 200 Then
                        License_Account.Username = loginForm.Username
                        License_Account.AccessToken = udtAuthData.AccessToken
                        License_Account.RefreshToken = udtAuthData.RefreshToken
                        Call License_Account.WriteLicenseData()
                    End If
                Else
                    Return False
                End If

                ' When this fails, ErrorMsg is rebuilt and the loop shows the dialog again. Loop
                ' Until False never ends by itself; only the Return statements leave it.
                If Session_LogIn(clsApplication_System.eSessionMode.Account, ErrorMsg) Then
                    Version.LicenseInfo = "MultiBaseCS-Benutzerkonto: " & License_Account.Username

                    ' Defaultwerte einstellen, damit Refresh vom Token überfällig ist
                    ' und beim ersten Zugriff auf den AUthentifikations-Server der Token erneuert wird
                    With Me
                        .AuthServer_UserName = License_Account.Username
                        .AuthServer_AccessToken = License_Account.AccessToken
                        .AuthServer_RefreshToken = License_Account.RefreshToken
                        .AuthServer_AccessTokenExpires = DateAdd(DateInterval.Minute, 2, Now).Ticks
                    End With

                    Call SetDataFromLicense()
                    Return True
                Else
                    If ErrorMsg.Trim <> "" Then
                        ErrorMsg = "Es steht keine freie Lizenz für die Nutzung von MultiBaseCS zur Verfügung." & vbNewLine & vbNewLine & ErrorMsg
                    Else
                        ErrorMsg = "Es steht keine freie Lizenz für die Nutzung von MultiBaseCS zur Verfügung."
                    End If
                End If
            Loop Until False
        End If

    End Function

    Public Sub New()
        Call MyBase.New()

        ' ServicePointManager.ServerCertificateValidationCallback is shared across the application
        ' domain, so each new clsApplication replaces it with a delegate bound to that instance.
        Global.System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateCertificate


    End Sub

    ''' <summary>
    ''' Sends through MBCS_SendMail with the application proxy and a fixed first argument. Any
    ''' exception is caught and returns False, so callers get no reason for a failure.
    ''' </summary>
    Public Function SendMail(From_Adress As String, From_DisplayName As String, To_Adress As String, Subject As String, Body As String) As Boolean
        Dim objSend As New MBCS_SendMail.MBCS_SendMail

        objSend.Proxy = Proxy.Proxy.Proxy
        Try
            Return objSend.SendMail("{00000000-0000-0000-0000-000000000000}", From_Adress, From_DisplayName, To_Adress, Subject, Body)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function SendMailExtended(From_Adress As String, From_DisplayName As String,
                             To_Adresses As List(Of String), Cc_Adresses As List(Of String), Bcc_Adresses As List(Of String),
                             Subject As String, Body As String,
                             Attachments_FileNames As List(Of String), Attachments_Data As List(Of Byte())) As Boolean

        Dim objSend As New MBCS_SendMail.MBCS_SendMail
        objSend.Proxy = Proxy.Proxy.Proxy
        Try
            ' Each list is converted to an array for the call; a Nothing list throws inside the
            ' Try and yields False. Attachment file names and attachment data are passed as two
            ' separate arrays.
            Return objSend.SendMailExtended("{00000000-0000-0000-0000-000000000000}",
                                            From_Adress, From_DisplayName,
                                            To_Adresses.ToArray, Cc_Adresses.ToArray, Bcc_Adresses.ToArray,
                                            Subject, Body,
                                            Attachments_FileNames.ToArray, Attachments_Data.ToArray)
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Wraps the menu strip, menu item and handler in a new clsWebTileMapContextMenu and appends it
    ''' to WebTileMapsContextMenus. There is no duplicate check, so registering the same item twice
    ''' adds two entries.
    ''' </summary>
    Public Sub WebTileMapsContextMenus_Add(ContextMenuStrip As System.Windows.Forms.ContextMenuStrip,
                                           ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem,
                                           EventHandler As System.EventHandler)
        Dim objClass As New clsWebTileMapContextMenu
        With objClass
            .ContextMenuStrip = ContextMenuStrip
            .ToolStripMenuItem = ToolStripMenuItem
            .EventHandler = EventHandler
        End With
        WebTileMapsContextMenus.Add(objClass)

    End Sub

    ''' <summary>
    ''' Uses the same record type as the map version but appends to WebTileOverlayContextMenus,
    ''' which is cleared separately by WebTileOverlaysContextMenus_Clear.
    ''' </summary>
    Public Sub WebTileOverlaysContextMenus_Add(ContextMenuStrip As System.Windows.Forms.ContextMenuStrip,
                                   ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem,
                                   EventHandler As System.EventHandler)
        Dim objClass As New clsWebTileMapContextMenu
        With objClass
            .ContextMenuStrip = ContextMenuStrip
            .ToolStripMenuItem = ToolStripMenuItem
            .EventHandler = EventHandler
        End With
        WebTileOverlayContextMenus.Add(objClass)

    End Sub

    Public Sub WebTileMapsContextMenus_Clear()
        WebTileMapsContextMenus.Clear()
    End Sub

    Public Sub WebTileOverlaysContextMenus_Clear()
        WebTileOverlayContextMenus.Clear()
    End Sub

    ''' <summary>
    ''' Each call creates a new Windows Forms timer in _Timer with an interval of 15 * 1000 = 15000
    ''' ms, so it ticks every 15 seconds on the UI message loop.
    ''' </summary>
    Public Sub InitTimers()
        _Timer = New System.Windows.Forms.Timer
        With _Timer
            .Interval = 15 * 1000
            .Enabled = True
            .Start()
        End With

    End Sub

    ''' <summary>
    ''' Resets the stored error state: debug text to "", line and number to 0.
    ''' </summary>
    Public Sub ClearErrorInfos()
        _ErrorDebugInfo = ""
        _ErrorLine = 0
        _ErrorNumber = 0
    End Sub


    ''' <summary>
    ''' Refreshes the combo-box datasets, then clears the memory and Art data, in that order. It
    ''' returns True unless one of these calls throws.
    ''' </summary>
    Public Function ClearCacheData() As Boolean

        Call NetObjects.ComboBoxDatasets.Refresh()
        Call NetObjects.MemoryData.ClearData()
        Call NetObjects.ArtData.ClearData()

        Return True
    End Function

    ''' <summary>
    ''' RaiseEvent runs any attached ImportReferenzData handlers synchronously on the calling
    ''' thread; with none attached, nothing happens.
    ''' </summary>
    Public Sub DoImportReferenzData(ConnectionString As String)
        RaiseEvent ImportReferenzData(ConnectionString)
    End Sub

    ''' <summary>
    ''' Keys are compared after Trim and ToUpper, so " Export" and "EXPORT" are the same key. A key
    ''' already present is ignored without raising BusyChanged. Because each key is held at most
    ''' once, repeated starts with one key are not counted, and a single BusyEnd releases it.
    ''' </summary>
    Public Sub BusyStart(Key As String)
        If _BusyContainer.Contains(Key.Trim.ToUpper) Then
            Exit Sub
        End If
        Dim IsBusy As Boolean = Me.IsBusy
        _BusyContainer.Add(Key.Trim.ToUpper)
        RaiseEvent BusyChanged()
    End Sub
    ''' <summary>
    ''' Ending a key that is not present returns without raising BusyChanged.
    ''' </summary>
    Public Sub BusyEnd(Key As String)
        If Not _BusyContainer.Contains(Key.Trim.ToUpper) Then
            Exit Sub
        End If
        Dim IsBusy As Boolean = Me.IsBusy
        _BusyContainer.Remove(Key.Trim.ToUpper)
        RaiseEvent BusyChanged()
    End Sub

    ''' <summary>
    ''' Sets _ExcludeGMapMaps to Nothing.
    ''' </summary>
    Public Sub ResetExcludeGMapMaps()
        _ExcludeGMapMaps = Nothing
    End Sub

#Region "#Global_Event_Handler"
    ''' <summary>
    ''' Runs when _Application_Database raises AdminCheck. It creates an admin user through a new
    ''' clsUser only when Database reports an empty database.
    ''' </summary>
    Private Sub _Application_Database_AdminCheck() Handles _Application_Database.AdminCheck
        If Database.IsEmptyDataBase Then
            Call (New clsUser(Me)).CreateAdmin(False)
        End If
    End Sub
#End Region

#Region "SSL-Zertifizierung"
    ''' <summary>
    ''' Matches the signature ServerCertificateValidationCallback requires; the result comes
    ''' entirely from clsGlobalFunctions.ValidateCertificate with the same four arguments.
    ''' </summary>
    Private Function ValidateCertificate(sender As Object, certificate As System.Security.Cryptography.X509Certificates.X509Certificate, chain As System.Security.Cryptography.X509Certificates.X509Chain, sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return clsGlobalFunctions.ValidateCertificate(sender, certificate, chain, sslPolicyErrors)
    End Function
#End Region

End Class
