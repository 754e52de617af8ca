Imports Microsoft.Win32
Imports System.Drawing

''' <summary>
''' Methods to Read/Write/Delete From/to the Registry
''' </summary>
Public Class clsRegistry
    ''' <summary>
    ''' All possible Registry Base Keys
    ''' </summary>
    Public Enum eRegistryType
        ''' <summary>
        ''' HKEY_CURRENT_USER has configuration data for the current user, including environment variables, desktop settings, network connections, printers, and program preferences. The data stored under this key is also referred to as a user profile.
        ''' </summary>
        HKEY_CURRENT_USER = 1
        ''' <summary>
        ''' HKEY_LOCAL_MACHINE stores configuration data particular to the computer (for all users).
        ''' </summary>
        HKEY_LOCAL_MACHINE = 2
        ''' <summary>
        ''' HKEY_USERS contains all actively loaded user profiles. HKEY_CURRENT_USER maps to a subkey of HKEY_USERS.
        ''' </summary>
        HKEY_USERS = 3
        ''' <summary>
        ''' HKEY_CURRENT_CONFIG stores information about the hardware profile that is used by the local computer at system startup.
        ''' </summary>
        HKEY_CURRENT_CONFIG = 4
        ''' <summary>
        ''' HKEY_CLASSES_ROOT is a combination of information from LocalMachine and CurrentUser. The keys specified in LocalMachine take precedence over user-specific information in CurrentUser. To change settings for the Current User, change them under CurrentUser to override system settings. Maintained for backward compatibility, this subkey is read-only. The structure of this subkey is significantly changed under the Windows 2000 and Active Directory directory services to manage and integrate component categories, shortcut menu extensions, UI extensions, data extractors, and drag-and-drop handlers.
        ''' </summary>
        HKEY_CLASSES_ROOT = 5
    End Enum

    ''' <summary>
    ''' Saves a Setting of a Form to the Registry
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="FormName">Name of the Form</param>
    ''' <param name="Key">The Key to save</param>
    ''' <param name="Setting">The LValue of the Key</param>
    ''' <returns>Success True or False</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\FormSettings\Formname as BasePath</remarks>
    Public Function Save34uFormSetting(ByVal AppName As String, ByVal FormName As String, ByVal Key As String, ByVal Setting As String) As Boolean
        ' All form settings share one per-user path. AppName and FormName are joined in as
        ' they are, so a backslash inside either adds another key level.
        Return Me.SaveSetting(eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppName & "\FormSettings\" & FormName, Key, Setting)
    End Function

    ''' <summary>
    ''' Gets a Setting of a Form from the Registry
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="FormName">Name of the Form</param>
    ''' <param name="Key">The Key to Get</param>
    ''' <param name="DefaultSetting">Default Value of the Key</param>
    ''' <returns>Keys Value or default setting as String</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\FormSettings\Formname as BasePath</remarks>
    Public Function Get34uFormSetting(ByVal AppName As String, ByVal FormName As String, ByVal Key As String, ByVal DefaultSetting As String) As String
        ' Same path as Save34uFormSetting, so a key written there is read back here. When the
        ' path or the value is missing, DefaultSetting is returned.
        Return Me.GetSetting(eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppName & "\FormSettings\" & FormName, Key, DefaultSetting)
    End Function

    ''' <summary>
    ''' Deletes a Setting of a Form from the Registry
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="FormName">Name of the Form</param>
    ''' <param name="Key">The Key to Delete</param>
    ''' <returns>Success True or False</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\FormSettings\Formname as BasePath</remarks>
    Public Function Delete34uFormSetting(ByVal AppName As String, ByVal FormName As String, ByVal Key As String) As Boolean
        ' A missing path or key is not an error; DeleteSetting returns True in both cases.
        Return Me.DeleteSetting(eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppName & "\FormSettings\" & FormName, Key)
    End Function

    ''' <summary>
    ''' Gets all FormSetting Subkeys from the Registry Branch
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="FormName">Name of the Form</param>
    ''' <returns>FormSettings List of String</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\FormSettings\Formname as BasePath</remarks>
    Public Function Get34uFormSettingSubKeys(ByVal AppName As String, ByVal FormName As String) As List(Of String)
        Dim aKeyPArt As String = String.Empty
        Dim aList As New List(Of String)

        Try
            aKeyPArt = "Software\melrevik GmbH\" & AppName & "\FormSettings\" & FormName
            ' Opened read-only. A missing path gives an empty list, and so does any exception,
            ' so callers cannot tell the two apart.
            Dim aReg As RegistryKey = Registry.CurrentUser.OpenSubKey(aKeyPArt, False)
            If Not aReg Is Nothing Then
                ' GetSubKeyNames lists child keys, not values; Get34uFormSettingKeys lists the
                ' values.
                For Each aKey As String In aReg.GetSubKeyNames
                    aList.Add(aKey)
                Next
                aReg.Close()
            End If
            Return aList
        Catch ex As Exception
            Return aList
        End Try
    End Function

    ''' <summary>
    ''' Gets all FormSetting from the Registry Branch
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="FormName">Name of the Form</param>
    ''' <returns>FormSettings List of String</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\FormSettings\Formname as BasePath</remarks>
    Public Function Get34uFormSettingKeys(ByVal AppName As String, ByVal FormName As String) As List(Of String)
        Dim aKeyPArt As String = String.Empty
        Dim aList As New List(Of String)

        Try
            aKeyPArt = "Software\melrevik GmbH\" & AppName & "\FormSettings\" & FormName
            Dim aReg As RegistryKey = Registry.CurrentUser.OpenSubKey(aKeyPArt, False)
            If Not aReg Is Nothing Then
                ' Value names, not subkeys. If the key's default value is set, it appears as
                ' an empty name.
                For Each aKey As String In aReg.GetValueNames
                    aList.Add(aKey)
                Next
                aReg.Close()
            End If
            Return aList
        Catch ex As Exception
            Return aList
        End Try
    End Function

    ''' <summary>
    ''' Saves an AppSetting to the Registry
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="Key">The Key to Save</param>
    ''' <param name="Setting">The LValue of the Key</param>
    ''' <returns>Success True or False</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\Settings as BasePath</remarks>
    Public Function Save34uAppSetting(ByVal AppName As String, ByVal Key As String, ByVal Setting As String) As Boolean
        ' Without a Section the values sit directly under Settings. The Section overload puts
        ' them one level deeper, so the two never see each other's keys.
        Return Me.SaveSetting(eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppName & "\Settings", Key, Setting)
    End Function

    ''' <summary>
    ''' Saves an AppSetting in a Section to the Registry
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="Section">The Section Name</param>
    ''' <param name="Key">The Key to Save</param>
    ''' <param name="Setting">The LValue of the Key</param>
    ''' <returns>Success True or False</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\Settings\Section as BasePath</remarks>
    Public Function Save34uAppSetting(ByVal AppName As String, ByVal Section As String, ByVal Key As String, ByVal Setting As String) As Boolean
        ' Section becomes a subkey of Settings and is created on the first save.
        Return Me.SaveSetting(eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppName & "\Settings\" & Section, Key, Setting)
    End Function

    ''' <summary>
    ''' Gets an AppSetting from the Registry
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="Key">The Key to Get</param>
    ''' <param name="DefaultSetting">Default Value of the Key</param>
    ''' <returns>Keys Value or default setting as String</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\Settings as BasePath</remarks>
    Public Function Get34uAppSetting(ByVal AppName As String, ByVal Key As String, ByVal DefaultSetting As String) As String
        Return Me.GetSetting(eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppName & "\Settings", Key, DefaultSetting)
    End Function

    ''' <summary>
    ''' Gets an AppSetting from the Registry
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="Section">The Section Name</param>
    ''' <param name="Key">The Key to Get</param>
    ''' <param name="DefaultSetting">Default Value of the Key</param>
    ''' <returns>Keys Value or default setting as String</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\Settings\Section as BasePath</remarks>
    Public Function Get34uAppSetting(ByVal AppName As String, ByVal Section As String, ByVal Key As String, ByVal DefaultSetting As String) As String
        Return Me.GetSetting(eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppName & "\Settings\" & Section, Key, DefaultSetting)
    End Function

    ''' <summary>
    ''' Gets all Key of a Section from the Registry
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="Section">The Section Name</param>
    ''' <returns>Keys List of String</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\Settings\Section as BasePath</remarks>
    Public Function Get34uAppSettingKeys(ByVal AppName As String, ByVal Section As String) As List(Of String)
        Dim aKeyPArt As String = String.Empty
        Dim aList As New List(Of String)

        Try
            ' Same path as the Section overloads of Save34uAppSetting and Get34uAppSetting.
            aKeyPArt = "Software\melrevik GmbH\" & AppName & "\Settings\" & Section
            Dim aReg As RegistryKey = Registry.CurrentUser.OpenSubKey(aKeyPArt, False)
            If Not aReg Is Nothing Then
                For Each aKey As String In aReg.GetValueNames
                    aList.Add(aKey)
                Next
                aReg.Close()
            End If
            Return aList
        Catch ex As Exception
            Return aList
        End Try
    End Function

    ''' <summary>
    ''' Deletes a Setting of an AppSetting from the Registry
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="Key">The Key to Delete</param>
    ''' <returns>Success True or False</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\Settings as BasePath</remarks>
    Public Function Delete34uAppSetting(ByVal AppName As String, ByVal Key As String) As Boolean
        Return Me.DeleteSetting(eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppName & "\Settings", Key)
    End Function

    ''' <summary>
    ''' Deletes a Setting of an AppSetting from the Registry
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="Section">The Section Name</param>
    ''' <param name="Key">The Key to Delete</param>
    ''' <returns>Success True or False</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\Settings\Section as BasePath</remarks>
    Public Function Delete34uAppSetting(ByVal AppName As String, ByVal Section As String, ByVal Key As String) As Boolean
        ' Removes only the named value; the Section key itself stays, even if it becomes
        ' empty.
        Return Me.DeleteSetting(eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppName & "\Settings\" & Section, Key)
    End Function

    ''' <summary>
    ''' Saves the Status of a Form to the Registry
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="FormName">Name of the Form</param>
    ''' <param name="FormPosition">The Position of the Form</param>
    ''' <param name="FormSize">The Size of the Form</param>
    ''' <returns>Success True or False</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\FormSettings\Formname as BasePath</remarks>
    Public Function Save34uFormStatus(ByVal AppName As String, ByVal FormName As String, ByVal FormPosition As Point, ByVal FormSize As Size) As Boolean
        ' Each coordinate is a separate string value, read back by Get34uFormStatus under the
        ' same four names. The results of the writes are not checked: True comes back whenever
        ' none of them throws.
        Me.Save34uFormSetting(AppName, FormName, "FormPosition_X", CType(FormPosition.X, String))
        Me.Save34uFormSetting(AppName, FormName, "FormPosition_Y", CType(FormPosition.Y, String))
        Me.Save34uFormSetting(AppName, FormName, "FormSize_Width", CType(FormSize.Width, String))
        Me.Save34uFormSetting(AppName, FormName, "FormSize_Height", CType(FormSize.Height, String))
        Return True
    End Function

    ''' <summary>
    ''' Gets the Status of a Form from the Registry
    ''' </summary>
    ''' <param name="AppName">The Name of the Application</param>
    ''' <param name="FormName">Name of the Form</param>
    ''' <param name="FormPosition">The Position of the Form</param>
    ''' <param name="FormSize">The Size of the Form</param>
    ''' <returns>Success True or False</returns>
    ''' <remarks>This Method uses HKEY_CURRENT_USER\Software\melrevik GmbH\appname\FormSettings\Formname as BasePath</remarks>
    Public Function Get34uFormStatus(ByVal AppName As String, ByVal FormName As String, ByRef FormPosition As Point, ByRef FormSize As Size) As Boolean
        ' The current values serve as defaults, so a coordinate with no stored value stays as
        ' it was. Example: FormPosition (100, 50) with only FormPosition_X = "300" stored
        ' gives (300, 50). A stored value that is not a whole number makes CType throw
        ' InvalidCastException, which leaves this method.
        Dim aInt1 As Integer = CType(Me.Get34uFormSetting(AppName, FormName, "FormPosition_X", CType(FormPosition.X, String)), Integer)
        Dim aInt2 As Integer = CType(Me.Get34uFormSetting(AppName, FormName, "FormPosition_Y", CType(FormPosition.Y, String)), Integer)

        ' Only replaced when a value differs; otherwise the caller's Point is left as it is.
        If aInt1 <> FormPosition.X Or aInt2 <> FormPosition.Y Then FormPosition = New Point(aInt1, aInt2)
        aInt1 = CType(Me.Get34uFormSetting(AppName, FormName, "FormSize_Width", CType(FormSize.Width, String)), Integer)
        aInt2 = CType(Me.Get34uFormSetting(AppName, FormName, "FormSize_Height", CType(FormSize.Height, String)), Integer)

        If aInt1 <> FormSize.Width Or aInt2 <> FormSize.Height Then FormSize = New Size(aInt1, aInt2)
        ' Always True when it returns; failures surface as exceptions.
        Return True
    End Function

    ''' <summary>
    ''' Saves a Setting to the Registry
    ''' </summary>
    ''' <param name="RegType">Type of the Registry</param>
    ''' <param name="RegPath">Path to the Key</param>
    ''' <param name="Key">The Key to Save</param>
    ''' <param name="Setting">The LValue of the Key</param>
    ''' <returns>Success True or False</returns>
    ''' <remarks>If Subkeys not extists yet, these we be created</remarks>
    Public Function SaveSetting(ByVal RegType As eRegistryType, ByVal RegPath As String, ByVal Key As String, ByVal Setting As String) As Boolean
        ' Only an unknown RegType returns False. Registry errors, such as missing write
        ' rights, are not caught and reach the caller as exceptions.
        Dim aReg As RegistryKey = Nothing

        ' The eRegistryType numbers are only used here to pick a hive; they are not native key
        ' handles.
        Select Case RegType
            Case eRegistryType.HKEY_CURRENT_USER
                aReg = Registry.CurrentUser.OpenSubKey(RegPath, True)
                If aReg Is Nothing Then
                    'Path not Exist, Create Path
                    aReg = Registry.CurrentUser.OpenSubKey("", True)
                    ' CreateSubKey creates every missing level of RegPath in one call, e.g.
                    ' both Settings and Section on the first write.
                    aReg.CreateSubKey(RegPath).Close()
                    aReg.Close()
                    ' Reopened writable so that aReg points at the target key, not at the hive
                    ' root.
                    aReg = Registry.CurrentUser.OpenSubKey(RegPath, True)
                End If
            Case eRegistryType.HKEY_LOCAL_MACHINE
                aReg = Registry.LocalMachine.OpenSubKey(RegPath, True)
                If aReg Is Nothing Then
                    'Path not Exist, Create Path
                    aReg = Registry.LocalMachine.OpenSubKey("", True)
                    aReg.CreateSubKey(RegPath).Close()
                    aReg.Close()
                    aReg = Registry.LocalMachine.OpenSubKey(RegPath, True)
                End If
            Case eRegistryType.HKEY_USERS
                aReg = Registry.Users.OpenSubKey(RegPath, True)
                If aReg Is Nothing Then
                    'Path not Exist, Create Path
                    aReg = Registry.Users.OpenSubKey("", True)
                    aReg.CreateSubKey(RegPath).Close()
                    aReg.Close()
                    aReg = Registry.Users.OpenSubKey(RegPath, True)
                End If
            Case eRegistryType.HKEY_CURRENT_CONFIG
                aReg = Registry.CurrentConfig.OpenSubKey(RegPath, True)
                If aReg Is Nothing Then
                    'Path not Exist, Create Path
                    aReg = Registry.CurrentConfig.OpenSubKey("", True)
                    aReg.CreateSubKey(RegPath).Close()
                    aReg.Close()
                    aReg = Registry.CurrentConfig.OpenSubKey(RegPath, True)
                End If
            Case eRegistryType.HKEY_CLASSES_ROOT
                aReg = Registry.ClassesRoot.OpenSubKey(RegPath, True)
                If aReg Is Nothing Then
                    'Path not Exist, Create Path
                    aReg = Registry.ClassesRoot.OpenSubKey("", True)
                    aReg.CreateSubKey(RegPath).Close()
                    aReg.Close()
                    aReg = Registry.ClassesRoot.OpenSubKey(RegPath, True)
                End If
            Case Else
                Return False
        End Select

        ' A String is stored as REG_SZ and replaces any earlier value of that name, whatever
        ' its kind.
        aReg.SetValue(Key, Setting)
        aReg.Close()
        Return True
    End Function

    ''' <summary>
    ''' Deletes a Subkey from Registry
    ''' </summary>
    ''' <param name="RegType">Type of the Registry</param>
    ''' <param name="RegPath">Path to the Key</param>
    ''' <param name="SubKeyName">The Subkey to Delete</param>
    ''' <returns>Success True or False</returns>
    Public Function DeleteSubKey(ByVal RegType As eRegistryType, ByVal RegPath As String, ByVal SubKeyName As String) As Boolean
        Dim aReg As RegistryKey

        Select Case RegType
            Case eRegistryType.HKEY_CURRENT_USER
                aReg = Registry.CurrentUser.OpenSubKey(RegPath, True)
            Case eRegistryType.HKEY_LOCAL_MACHINE
                aReg = Registry.LocalMachine.OpenSubKey(RegPath, True)
            Case eRegistryType.HKEY_USERS
                aReg = Registry.Users.OpenSubKey(RegPath, True)
            Case eRegistryType.HKEY_CURRENT_CONFIG
                aReg = Registry.CurrentConfig.OpenSubKey(RegPath, True)
            Case eRegistryType.HKEY_CLASSES_ROOT
                aReg = Registry.ClassesRoot.OpenSubKey(RegPath, True)
            Case Else
                Return False
        End Select

        ' A missing parent path counts as success.
        If aReg Is Nothing Then
            Return True
        End If

        ' Contains is an exact, case-sensitive compare on the names. DeleteSubKeyTree also
        ' removes all nested keys and values under SubKeyName.
        If aReg.GetSubKeyNames.Contains(SubKeyName) Then
            aReg.DeleteSubKeyTree(SubKeyName)
        End If

        aReg.Close()
        Return True
    End Function

    ''' <summary>
    ''' Deletes a Setting from the Registry
    ''' </summary>
    ''' <param name="RegType">Type of the Registry</param>
    ''' <param name="RegPath">Path to the Key</param>
    ''' <param name="Key">The Key to Delete</param>
    ''' <returns>Success True or False</returns>
    Public Function DeleteSetting(ByVal RegType As eRegistryType, ByVal RegPath As String, ByVal Key As String) As Boolean
        Dim aReg As RegistryKey

        Select Case RegType
            Case eRegistryType.HKEY_CURRENT_USER
                aReg = Registry.CurrentUser.OpenSubKey(RegPath, True)
            Case eRegistryType.HKEY_LOCAL_MACHINE
                aReg = Registry.LocalMachine.OpenSubKey(RegPath, True)
            Case eRegistryType.HKEY_USERS
                aReg = Registry.Users.OpenSubKey(RegPath, True)
            Case eRegistryType.HKEY_CURRENT_CONFIG
                aReg = Registry.CurrentConfig.OpenSubKey(RegPath, True)
            Case eRegistryType.HKEY_CLASSES_ROOT
                aReg = Registry.ClassesRoot.OpenSubKey(RegPath, True)
            Case Else
                Return False
        End Select

        ' A missing path counts as success, so True does not mean a value was removed.
        If aReg Is Nothing Then
            Return True
        End If

        ' Checked first because DeleteValue throws by default when the name is missing. The
        ' compare is exact and case-sensitive.
        If aReg.GetValueNames.Contains(Key) Then
            aReg.DeleteValue(Key)
        End If

        aReg.Close()
        Return True
    End Function

    ''' <summary>
    ''' Gets a Setting from the Registry
    ''' </summary>
    ''' <param name="RegType">Type of the Registry</param>
    ''' <param name="RegPath">Path to the Key</param>
    ''' <param name="Key">The Key to Get</param>
    ''' <param name="DefaultSetting">Default Value of the Key</param>
    ''' <returns>Value of the Key or default Setting as String</returns>
    Public Function GetSetting(ByVal RegType As eRegistryType, ByVal RegPath As String, ByVal Key As String, ByVal DefaultSetting As String) As String
        Dim aReg As RegistryKey

        Select Case RegType
            Case eRegistryType.HKEY_CURRENT_USER
                ' Opened read-only, so reading needs no write rights.
                aReg = Registry.CurrentUser.OpenSubKey(RegPath, False)
            Case eRegistryType.HKEY_LOCAL_MACHINE
                aReg = Registry.LocalMachine.OpenSubKey(RegPath, False)
            Case eRegistryType.HKEY_USERS
                aReg = Registry.Users.OpenSubKey(RegPath, False)
            Case eRegistryType.HKEY_CURRENT_CONFIG
                aReg = Registry.CurrentConfig.OpenSubKey(RegPath, False)
            Case eRegistryType.HKEY_CLASSES_ROOT
                aReg = Registry.ClassesRoot.OpenSubKey(RegPath, False)
            Case Else
                Return DefaultSetting
        End Select

        If Not aReg Is Nothing Then
            ' GetValue returns DefaultSetting when the value is missing, and ToString turns
            ' other kinds, such as DWORD, into text. If DefaultSetting is Nothing and the
            ' value is missing, ToString throws NullReferenceException.
            Dim aString As String = aReg.GetValue(Key, DefaultSetting).ToString
            aReg.Close()
            Return aString
        Else
            Return DefaultSetting
        End If
    End Function

End Class
