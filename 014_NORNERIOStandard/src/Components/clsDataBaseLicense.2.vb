' Connects the license component to a server database, taking the connection from registry values,
' a connection string, or a connection file. Each entry point fills the shared plain and encrypted
' connection string fields and then calls ConnectDataBase. ConnectDataBase clears the old
' connection state, opens the new connection through Access, accepts only SQL Server, PostgreSQL
' or Oracle, and records host, instance and database name. The string and file variants can also
' write the encrypted string to HKLM through an elevated reg.exe process, where
' SetConnectionFromRegistry looks for it.
Namespace Components
Partial Public Class clsDataBaseLicense

    ' Private/Intern

#Region " Private Methods "

    ''' <summary>
    ''' Versucht eine Datenbankverbindung aus der Registry zu holen
    ''' </summary>
    Public Function SetConnectionFromRegistry() As Boolean
        ' ret keeps its default False, which is what the caller gets when neither a registry
        ' connection string nor an existing license file is found.
        Dim ret As Boolean
        Dim sUDLFile As String = ""
        Dim sUDLString As String = ""

        ' Verbindung zur Datenbank aus der Registry holen
        If AppTitle.Trim() <> "" Then
            ' Verbindungszeichenfolge als Text
            If sUDLString.Trim() = "" Then sUDLString = Registry.GetSetting(BaseClasses.clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\" & AppTitle, "LicenseConnectionString_" & AppEdition, "")
            ' Each further key is read only while the value is still blank, so the first non-blank
            ' value wins. With AppEdition "Pro", the value name read is
            ' LicenseConnectionString_Pro.
            If sUDLString.Trim() = "" Then sUDLString = Registry.GetSetting(BaseClasses.clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\Wow6432Node\" & AppTitle, "LicenseConnectionString_" & AppEdition, "")
            If sUDLString.Trim() = "" Then sUDLString = Registry.GetSetting(BaseClasses.clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\melrevik GmbH\" & AppTitle, "LicenseConnectionString_" & AppEdition, "")
            If sUDLString.Trim() = "" Then sUDLString = Registry.GetSetting(BaseClasses.clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\Wow6432Node\melrevik GmbH\" & AppTitle, "LicenseConnectionString_" & AppEdition, "")
            ' The registry holds the string encrypted. It is decrypted for use and encrypted again
            ' so both fields come from the same plain text.
            If sUDLString.Trim() <> "" Then
                _ConnectionString = Me.Access.ConnectionString_Decrypt(sUDLString)
                _ConnectionStringEncrypted = Me.Access.ConnectionString_Encrypt(_ConnectionString)
                ' Returning here means the license file path is never consulted once a registry
                ' connection string exists.
                Return Me.ConnectDataBase()
            End If
        End If

        ' Pfad zur lizenzDatei
        If sUDLFile.Trim = "" Then sUDLFile = Registry.GetSetting(BaseClasses.clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\" & AppTitle, "DBLicensefile_" & AppEdition, "")
        ' The file path lookup uses the same fallback order. Unlike the string lookup, it also
        ' runs when AppTitle is blank.
        If sUDLFile.Trim = "" Then sUDLFile = Registry.GetSetting(BaseClasses.clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\Wow6432Node\" & AppTitle, "DBLicensefile_" & AppEdition, "")
        If sUDLFile.Trim = "" Then sUDLFile = Registry.GetSetting(BaseClasses.clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\melrevik GmbH\" & AppTitle, "DBLicensefile_" & AppEdition, "")
        If sUDLFile.Trim = "" Then sUDLFile = Registry.GetSetting(BaseClasses.clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\Wow6432Node\melrevik GmbH\" & AppTitle, "DBLicensefile_" & AppEdition, "")
        ' A blank path fails FileExists, so finding no registry entry at all ends in the False
        ' return below.
        If My.Computer.FileSystem.FileExists(sUDLFile) Then
            Dim udl As New clsUDLData
            Call udl.FromUDLFile(sUDLFile)
            _ConnectionString = udl.GetConnectionString(False, False)
            _ConnectionStringEncrypted = Me.Access.ConnectionString_Encrypt(_ConnectionString)
            Return Me.ConnectDataBase()
        Else
            ' nur das Register, kann wahrscheinlich mit dem aktuellen Nutzer nicht aufgerufen werden
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Setzt die Verbindung zu einer Datenbank über eine Verbindungszeichenfolge
    ''' </summary>
    Public Function SetConnectionFromConnectionString(ByVal sConnectionString As String, Optional ByVal StoreInRegistry As Boolean = False) As Boolean
        Dim cmdString As String = ""
        Dim startInfo As ProcessStartInfo
        Dim process As Process

        ' A blank string is rejected before any field is changed, so the current connection state
        ' is kept.
        If sConnectionString.Trim() = "" Then Return False

        Dim udl As New clsUDLData
        Call udl.FromConnectionString(sConnectionString)
        _ConnectionString = udl.GetConnectionString(False, False)
        _ConnectionStringEncrypted = Me.Access.ConnectionString_Encrypt(_ConnectionString)

        ' The store is skipped without AppTitle because the key path is built from it.
        If StoreInRegistry = True AndAlso AppTitle.Trim() <> "" Then

            If System.Environment.Is64BitOperatingSystem Then
                ' Double quotes are removed from the title and the encrypted value because both
                ' are wrapped in quotes inside the reg.exe arguments. /f overwrites an existing
                ' value without a prompt, and REG_SZ stores it as plain text.
                cmdString = "ADD ""HKLM\SOFTWARE\" & AppTitle.Replace("""", "") & """ /f /v LicenseConnectionString_" & AppEdition & " /t REG_SZ /d """ & _ConnectionStringEncrypted.Replace("""", "") & """"
            Else
                cmdString = "ADD ""HKLM\SOFTWARE\WOW6432Node\" & AppTitle.Replace("""", "") & """ /f /v LicenseConnectionString_" & AppEdition & " /t REG_SZ /d """ & _ConnectionStringEncrypted.Replace("""", "") & """"
            End If

            startInfo = New ProcessStartInfo
            With startInfo
                .FileName = "reg.exe"
                .Arguments = cmdString
                .WindowStyle = ProcessWindowStyle.Hidden
                ' The runas verb only works with UseShellExecute enabled, and it asks Windows to
                ' run reg.exe elevated, which writing under HKLM normally needs.
                .UseShellExecute = True
                .Verb = "runas"
            End With

            process = New Process
            With process
                .EnableRaisingEvents = True
                .StartInfo = startInfo
                ' The process is started but not awaited, so ConnectDataBase below runs whether or
                ' not the registry write has finished.
                .Start()
            End With

        End If

        Return ConnectDataBase()

    End Function

    ''' <summary>
    ''' Setzt die Verbindung zu einer Datenbank über eine Verbindungsdatei
    ''' </summary>
    Public Function SetConnectionFromFile(ByVal sConnectionFile As String, ByVal StoreInRegistry As Boolean) As Boolean
        Dim cmdString As String = ""
        Dim startInfo As ProcessStartInfo
        Dim process As Process

        ' A missing file returns False and leaves the previous connection fields unchanged.
        If Not My.Computer.FileSystem.FileExists(sConnectionFile) Then Return False

        Dim udl As New clsUDLData
        Call udl.FromUDLFile(sConnectionFile)
        _ConnectionString = udl.GetConnectionString(False, False)
        _ConnectionStringEncrypted = Me.Access.ConnectionString_Encrypt(_ConnectionString)

        ' The registry store mirrors SetConnectionFromConnectionString. It writes the encrypted
        ' string, not the file path, so later registry lookups find a connection string.
        If StoreInRegistry = True AndAlso AppTitle.Trim() <> "" Then

            If System.Environment.Is64BitOperatingSystem Then
                cmdString = "ADD ""HKLM\SOFTWARE\" & AppTitle.Replace("""", "") & """ /f /v LicenseConnectionString_" & AppEdition & " /t REG_SZ /d """ & _ConnectionStringEncrypted.Replace("""", "") & """"
            Else
                cmdString = "ADD ""HKLM\SOFTWARE\WOW6432Node\" & AppTitle.Replace("""", "") & """ /f /v LicenseConnectionString_" & AppEdition & " /t REG_SZ /d """ & _ConnectionStringEncrypted.Replace("""", "") & """"
            End If

            startInfo = New ProcessStartInfo
            With startInfo
                .FileName = "reg.exe"
                .Arguments = cmdString
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = True
                .Verb = "runas"
            End With

            process = New Process
            With process
                .EnableRaisingEvents = True
                .StartInfo = startInfo
                .Start()
            End With

        End If

        Return ConnectDataBase()

    End Function

    Private Function ValidateCertificate(sender As Object, certificate As System.Security.Cryptography.X509Certificates.X509Certificate, chain As System.Security.Cryptography.X509Certificates.X509Chain, sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean

        ' The signature matches the RemoteCertificateValidationCallback delegate, and the check
        ' itself is left to the shared global function.
        Return clsGlobalFunctions.ValidateCertificate(sender, certificate, chain, sslPolicyErrors)

    End Function

    ''' <summary>
    ''' Entfernt die aktuell verwendete Datenbankverbindung
    ''' </summary>
    Private Sub ClearConnection(ByVal IsClearConnectionString As Boolean)

        ' The connection is closed through Access before the reference is dropped.
        If _Acc IsNot Nothing Then _Acc.CloseConnection(_Connection, True)
        _Connection = Nothing

        _ConnectionHost = ""
        _ConnectionInstance = ""
        _ConnectionDataBase = ""
        _ConnectionChecked = False
        _ConnectionCheckSum = ""

        _GUID_License = ""
        _ID_License = 0

        ' ConnectDataBase passes False here, so the connection string set just before it survives
        ' the reset.
        If IsClearConnectionString = True Then
            _ConnectionString = ""
            _ConnectionStringEncrypted = ""
        End If

    End Sub

    Private Function ConnectDataBase() As Boolean
        Dim udl As clsUDLData
        Dim Temp_Connection As Object

        ' Clearing first means a failure below leaves no stale connection, host data or license
        ' GUID and ID from an earlier connection.
        Call Me.ClearConnection(False)

        ' The entry points fill _ConnectionString before calling, so this only triggers when the
        ' source produced an empty string.
        If _ConnectionString.Trim() = "" Then Throw New NotImplementedException("Es wurde keine Datenbankverbindung angegeben.")

        Temp_Connection = Me.Access.ConnectDataBase_ConnectionString(_ConnectionString, False)

        If Temp_Connection Is Nothing Then Throw New NotImplementedException("Es konnte keine Verbidnung zur angegebenen Datenbank hergestellt werden.")

        ' Only server systems pass. Any other DBMS kind reported for the opened connection throws
        ' with code -12.
        Select Case Me.Access.DBMS(Temp_Connection)
            Case BaseClasses.Enums.eDBMS.eSQLServer, BaseClasses.Enums.eDBMS.ePostGreSQL, BaseClasses.Enums.eDBMS.eOracle
            Case Else
                Throw New NotImplementedException("Die Verbindung ist keine gültige Server Verbindung. (Fehlercode: -12)")
        End Select

        udl = New clsUDLData
        ' The connection string is parsed again only to read its host, instance and database
        ' parts.
        Call udl.FromConnectionString(ConnectionString)

        _ConnectionHost = udl.HostName
        _ConnectionInstance = udl.InstanceName

        Select Case Me.Access.DBMS(Temp_Connection)
            Case BaseClasses.Enums.eDBMS.eOracle
                ' For Oracle the user ID is recorded as the database name, while other systems use
                ' the initial catalog.
                _ConnectionDataBase = udl.UserID
            Case Else
                _ConnectionDataBase = udl.InitialCatalog
        End Select

        ' _Connection is assigned only after every check has passed, so it stays Nothing after any
        ' exception above.
        _Connection = Temp_Connection

        Return True

    End Function

#End Region

End Class
End Namespace
