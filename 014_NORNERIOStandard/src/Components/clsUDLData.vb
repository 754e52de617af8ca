' Parses a database connection description into public fields such as DataSource, InitialCatalog,
' UserID, Password and DBMS, and builds a connection string back from those fields. The
' description can be a raw connection string, a live connection object, a .udl, .connectionstring,
' .mysql or .postgresql file, or text prefixed "Encrypted|". Entry points route to FromContent,
' FromPostgreSQLFileContent or FromMYSQLFileContent, and ClearData runs before parsing so a new
' parse starts from the listed defaults. FromContent pulls key=value pairs by case-insensitive
' search, infers DBMS and a default provider, and reports success by rebuilding the string through
' GetConnectionString. For MySQL the stored text itself is the connection string, so UDLContent
' must hold it.
Imports NORNERIO.Standard.BaseClasses
Imports System.Text

Namespace Components
    Public Class clsUDLData
        ''' <summary>
        ''' Raw parsed text. FromContent sets it only for .udl input, and the MySQL and PostgreSQL
        ''' parsers always set it. GetConnectionString returns it unchanged as the whole connection
        ''' string when DBMS is eMySQL.
        ''' </summary>
        Public UDLContent As String = ""
        Public DataSource As String = ""
        ''' <summary>
        ''' Set only by FromContent. The part after the first colon is dropped, but a segment after
        ''' a slash in that part is kept: "db:1521/orcl" gives "db/orcl".
        ''' </summary>
        Public DataSourceWithoutPort As String = ""
        Public InitialCatalog As String = ""
        Public IntegratedSecurity As Boolean = False
        Public UserID As String = ""
        ''' <summary>
        ''' Kept as text; the parsers blank it whenever IsNumber rejects the extracted value.
        ''' </summary>
        Public Port As String = ""
        Public Password As String = ""
        Public AttachDBFilename As String = ""
        ''' <summary>
        ''' HostName and InstanceName come from splitting DataSource at a single backslash or slash;
        ''' without such a split HostName is the whole DataSource.
        ''' </summary>
        Public HostName As String = ""
        Public InstanceName As String = ""
        Public IsLocalHost As Boolean = False
        ''' <summary>
        ''' Filled only for SQL Server, as "SQL Server" or "SQL Server (INSTANCE)".
        ''' </summary>
        Public SQLServiceName As String = ""
        Public ProviderName As String = ""
        Public SearchPath As String = ""
        ''' <summary>
        ''' Stays eUnbekannt until a parser sets or infers it; it selects the branch
        ''' GetConnectionString uses.
        ''' </summary>
        Public DBMS As Enums.eDBMS = Enums.eDBMS.eUnbekannt
        ''' <summary>
        ''' Runs at the start of each loader. DBMS returning to eUnbekannt matters because
        ''' FromContent infers the DBMS only while it is still unknown.
        ''' </summary>
        Private Sub ClearData()
            UDLContent = ""
            DataSource = ""
            DataSourceWithoutPort = ""
            InitialCatalog = ""
            IntegratedSecurity = False
            UserID = ""
            Password = ""
            HostName = ""
            InstanceName = ""
            IsLocalHost = False
            SQLServiceName = ""
            ProviderName = ""
            SearchPath = ""
            Port = ""
            DBMS = Enums.eDBMS.eUnbekannt
        End Sub

        ''' <summary>
        ''' A parameterised read-only property that only forwards to GetConnectionString;
        ''' FromContent reads it with (False, False) to judge whether parsing succeeded.
        ''' </summary>
        Public ReadOnly Property ConnectionString(Optional ByVal ExcludeProvider As Boolean = False, Optional ByVal MaskPassword As Boolean = False) As String
            Get
                Return GetConnectionString(ExcludeProvider, MaskPassword)
            End Get
        End Property

        ''' <summary>
        ''' Writes the fields back as "key=value;" pairs in the key names of the current DBMS and
        ''' skips blank values. For example, SQL Server with DataSource "srv\inst", InitialCatalog
        ''' "db", UserID "sa" and Password "x" gives "Provider=sqlncli;Data Source=srv\inst;Initial
        ''' Catalog=db;Integrated Security=false;Persist Security Info=True;User ID=sa;Password=x;".
        ''' For eUnbekannt only the provider part is produced.
        ''' </summary>
        Public Function GetConnectionString(ByVal ExcludeProvider As Boolean, ByVal MaskPassword As Boolean) As String
            Dim _Builder As System.Text.StringBuilder = New System.Text.StringBuilder
            Select Case DBMS
                Case Enums.eDBMS.eMySQL
                    ' MySQL returns the stored text, so ExcludeProvider has no effect for it;
                    ' MaskPassword writes "****" in place of a non-empty pwd value.
                    If MaskPassword AndAlso Password.Trim <> "" Then Return System.Text.RegularExpressions.Regex.Replace(UDLContent, "(pwd=)[^;]*", "$1****", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    Return UDLContent
            End Select
            ' Provider
            If ExcludeProvider = False Then
                ' ProviderName may be blank here, which gives "Provider=;"; the check at the end
                ' turns that alone into an empty result.
                _Builder.Append("Provider=" & ProviderName & ";")
            End If
            ' Data Source
            Select Case DBMS
                Case Enums.eDBMS.eSQLServer
                    ' Empty If-branches are how this method skips a blank value instead of writing
                    ' an empty key.
                    If DataSource.Trim = "" Then
                    Else
                        _Builder.Append("Data Source=" & DataSource & ";")
                    End If
                    ' Initital Catalog
                    If InitialCatalog.Trim = "" Then
                    Else
                        _Builder.Append("Initial Catalog=" & InitialCatalog & ";")
                    End If
                    ' Integrated Security
                    If IntegratedSecurity = True Then
                        _Builder.Append("Integrated Security=true;")
                    Else
                        ' With SQL authentication, Persist Security Info=True is written together
                        ' with the flag. User ID and Password are then added only when they are
                        ' not blank.
                        _Builder.Append("Integrated Security=false;Persist Security Info=True;")
                        If UserID.Trim = "" Then
                        Else
                            _Builder.Append("User ID=" & UserID & ";")
                        End If
                        If Password.Trim = "" Then
                        Else
                            If MaskPassword Then
                                ' A fixed "****" replaces the value, so the masked string hides
                                ' the password's length as well as its text.
                                _Builder.Append("Password=****;")
                            Else
                                _Builder.Append("Password=" & Password & ";")
                            End If
                        End If
                    End If
                ' The Oracle form has no Initial Catalog or Integrated Security. Persist Security
                ' Info appears only together with a non-blank User ID, and SearchPath is passed
                ' through as its own key.
                Case Enums.eDBMS.eOracle
                    If DataSource.Trim = "" Then
                    Else
                        _Builder.Append("Data Source=" & DataSource & ";")
                    End If
                    ' User ID
                    If UserID.Trim = "" Then
                    Else
                        _Builder.Append("Persist Security Info=True;User ID=" & UserID & ";")
                    End If
                    ' Search // Custom String
                    If SearchPath.Trim = "" Then
                    Else
                        _Builder.Append("SearchPath=" & SearchPath & ";")
                    End If
                    ' Passowrt
                    If Password.Trim = "" Then
                    Else
                        If MaskPassword Then
                            _Builder.Append("Password=****;")
                        Else
                            _Builder.Append("Password=" & Password & ";")
                        End If
                    End If
                ' PostgreSQL uses the keys Host, Database, Username, SearchPath and Port. The
                ' provider prefix still comes first unless ExcludeProvider is set.
                Case Enums.eDBMS.ePostGreSQL
                    If DataSource.Trim = "" Then
                    Else
                        _Builder.Append("Host=" & DataSource & ";")
                    End If
                    If InitialCatalog.Trim = "" Then
                    Else
                        _Builder.Append("Database=" & InitialCatalog & ";")
                    End If
                    If UserID.Trim = "" Then
                    Else
                        _Builder.Append("Username=" & UserID & ";")
                    End If
                    If SearchPath.Trim = "" Then
                    Else
                        _Builder.Append("SearchPath=" & SearchPath & ";")
                    End If
                    If Port.Trim = "" Then
                    Else
                        _Builder.Append("Port=" & Port & ";")
                    End If
                    If Password.Trim = "" Then
                    Else
                        If MaskPassword Then
                            _Builder.Append("Password=****;")
                        Else
                            _Builder.Append("Password=" & Password & ";")
                        End If
                    End If

            End Select

            ' Compared case-insensitively after trimming. When nothing but an empty provider key
            ' was written, the caller gets "" rather than a string with no connection data.
            If _Builder.ToString.Trim.ToLower = "Provider=;".ToLower Then
                Return ""
            Else
                Return _Builder.ToString
            End If
        End Function

        ''' <summary>
        ''' clsGlobalFunctions supplies both the string and the DBMS of the connection object. A
        ''' known DBMS is passed on, so FromContent uses it instead of guessing from the text.
        ''' </summary>
        Public Function FromConnection(ByVal Connection As Object) As Boolean
            Return FromContent(clsGlobalFunctions.GetConnectionString(Connection), clsGlobalFunctions.DBMS(Connection), False)
        End Function

        ''' <summary>
        ''' Same parse as FromConnectionString, but the text is also kept in UDLContent.
        ''' </summary>
        Public Function FromUDLContent(ByVal sUDLContent As String) As Boolean
            Return FromContent(sUDLContent, BaseClasses.Enums.eDBMS.eUnbekannt, True)
        End Function

        ''' <summary>
        ''' DBMS is passed as eUnbekannt, so it is inferred from the content.
        ''' </summary>
        Public Function FromConnectionString(ByVal sConnectionString As String) As Boolean
            Return FromContent(sConnectionString, BaseClasses.Enums.eDBMS.eUnbekannt, False)
        End Function

        ''' <summary>
        ''' Accepts either a file path or a connection string. Blank input clears all fields and
        ''' returns False.
        ''' </summary>
        Public Function FromData(ByVal Data As String) As Boolean
            If Data.Trim = "" Then
                ClearData()
                Return False
            Else
                ' Text starting with "encrypted" (any case) is never treated as a path; it goes on
                ' as a connection string and FromContent decrypts it.
                If Data.Trim.ToLower.StartsWith("encrypted") = False Then
                    ' Only names that pass IsValidFileNameOrPath and carry one of the four known
                    ' extensions are loaded as files. Any other input, including a path with
                    ' another extension, falls through to the connection-string parse below.
                    If clsGlobalFunctions.IsValidFileNameOrPath(Data.Trim) Then
                        Dim sExt As String = System.IO.Path.GetExtension(Data).Trim.ToLower
                        Select Case sExt
                            Case ".udl", ".connectionstring", ".mysql", ".postgresql"
                                Return FromUDLFile(Data.Trim)
                        End Select
                    End If
                End If
                Return FromConnectionString(Data.Trim)
            End If
        End Function

        ''' <summary>
        ''' Dispatches on the extension, compared case-insensitively. A missing file returns False,
        ''' and the specific loaders clear the fields again before reading.
        ''' </summary>
        Public Function FromUDLFile(ByVal UDLFile As String) As Boolean
            ClearData()
            If System.IO.File.Exists(UDLFile) Then
                Dim sExt As String = System.IO.Path.GetExtension(UDLFile).Trim.ToLower
                Select Case sExt
                    Case ".mysql"
                        Return FromMYSQLFile(UDLFile)
                    Case ".postgresql"
                        Return FromPostgreSQLFile(UDLFile)
                    Case ".connectionstring"
                        Return FromConnectionStringFile(UDLFile)
                    Case ".udl"
                        ' StreamReader detects a byte order mark, so .udl files saved as Unicode
                        ' are read as text before being parsed like a connection string.
                        Dim oRead As New System.IO.StreamReader(UDLFile)
                        Dim s As String = oRead.ReadToEnd
                        oRead.Close()
                        oRead.Dispose()
                        Return FromUDLContent(s)
                End Select

            Else
                Return False
            End If
            ' Reached for an existing file whose extension is none of the four handled above.
            Return False
        End Function

        ''' <summary>
        ''' Main parser. It clears the fields, decrypts an "Encrypted|" prefix and extracts Provider
        ''' first, because MySQL and NPGSQL providers hand the text to their own parsers. Otherwise
        ''' it extracts the remaining keys, settles DBMS (caller's value first, then hints in the
        ''' text), fills defaults and succeeds only if a non-empty connection string can be rebuilt.
        ''' </summary>
        Private Function FromContent(ByVal sContent As String, ByVal DBMS As BaseClasses.Enums.eDBMS, ByVal IsFromUDLFile As Boolean) As Boolean
            Dim _Value As String
            Dim _Len As Integer
            Dim _Start As Integer
            Dim _End As Integer
            ClearData()
            ' Blank content leaves every field at its cleared value and fails.
            If sContent.Trim = "" Then Return False
            ' "Encrypted|" is 10 characters, hence Substring(10); the trimmed remainder is
            ' decrypted and parsed in place of the input.
            If sContent.ToLower.StartsWith("Encrypted|".ToLower) Then
                sContent = sContent.Substring(10)
                sContent = Global.NORNERIO.Standard.Components.clsGlobalFunctions.Decrypt(sContent.Trim)
            End If
            If IsFromUDLFile Then
                UDLContent = sContent
            End If
            ' Provider
            _Start = sContent.IndexOf("Provider=", System.StringComparison.CurrentCultureIgnoreCase)
            ' Each key block here follows the same pattern: the value runs from just after the key
            ' to the next ";" or to the end of the text. For "Provider=SQLOLEDB.1;Data
            ' Source=srv", _Start 0 and _End 19 give _Len 19-0-9 = 10, which is "SQLOLEDB.1".
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    _Len = _End - _Start - 9
                    ProviderName = sContent.Substring(_Start + 9, _Len).Trim()
                End If
            End If
            ' When the caller supplied MySQL or PostgreSQL but the text has no Provider key, a
            ' provider name is set so the dedicated parser below is used.
            If ProviderName.Trim = ""
                Select case DBMS
                Case Enums.eDBMS.eMySQL
                     ProviderName="MySQL"   
                Case Enums.eDBMS.ePostGreSQL
                    ProviderName="NPGSQL"
                End Select
            End If
            ' These branches return at once, so the DBMS inference and success check further down
            ' do not run; both dedicated parsers return True.
            Select Case ProviderName.Trim.ToLower
                Case "MySQL".ToLower
                    Return FromMYSQLFileContent(sContent)
                Case "NPGSQL".ToLower
                    Return FromPostgreSQLFileContent(sContent)
            End Select
            ' DataSource
            '   Data Source=HOST -> entfernt
            _Start = sContent.IndexOf("Data Source=", System.StringComparison.CurrentCultureIgnoreCase)
            ' 12 is the length of "Data Source="; as in each block, the offset must equal the key
            ' length or the value is cut wrongly.
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    _Len = _End - _Start - 12
                    DataSource = sContent.Substring(_Start + 12, _Len).Trim()
                End If
            End If
            ' DataSourceWithoutPort is derived before HostName; for DataSource "db:1521/orcl" it
            ' becomes "db/orcl".
            If DataSource.Contains(":") Then
                Dim sTemp() As String
                sTemp = DataSource.Trim.Split(":")
                DataSourceWithoutPort = sTemp(0).Trim
                If sTemp.Length > 1 Then
                    sTemp = sTemp(1).Trim.Split("/")
                    If sTemp.Length > 1 Then
                        DataSourceWithoutPort = DataSourceWithoutPort & "/" & sTemp(1).Trim
                    End If
                End If
            Else
                DataSourceWithoutPort = DataSource.Trim
            End If
            ' HostName defaults to the whole DataSource and is split only when exactly one
            ' separator occurs. "srv\inst" gives host "srv" and instance "inst". A slash is
            ' checked after the backslash, so "db:1521/orcl" gives host "db:1521" and instance
            ' "orcl".
            If DataSource.Trim = "" Then
            Else
                HostName = DataSource.Trim
                If DataSource.Contains("\") Then
                    Dim sTemp() As String
                    sTemp = DataSource.Trim.Split("\")
                    If sTemp.Length = 2 Then
                        HostName = sTemp(0).Trim
                        InstanceName = sTemp(1).Trim
                    End If
                End If
                If DataSource.Contains("/") Then
                    Dim sTemp() As String
                    sTemp = DataSource.Trim.Split("/")
                    If sTemp.Length = 2 Then
                        HostName = sTemp(0).Trim
                        InstanceName = sTemp(1).Trim
                    End If
                End If
            End If
            ' A host counts as local by name, by loopback address, or by matching
            ' Environment.MachineName case-insensitively.
            Select Case HostName.Trim.ToLower
                Case "local", "localhost", "127.0.0.1"
                    IsLocalHost = True
                Case System.Environment.MachineName.Trim.ToLower
                    IsLocalHost = True
            End Select
            ' InitialCatalog
            _Start = sContent.IndexOf("Initial Catalog=", System.StringComparison.CurrentCultureIgnoreCase)
            '   Initial Catalog=AKDesigner -> entfernt
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    ' 16 is the length of "Initial Catalog=".
                    _Len = _End - _Start - 16
                    InitialCatalog = sContent.Substring(_Start + 16, _Len).Trim()
                End If
            End If
            ' User ID
            '   User ID=sa -> entfernt
            _Start = sContent.IndexOf("User ID=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    ' 8 is the length of "User ID=".
                    _Len = _End - _Start - 8
                    UserID = sContent.Substring(_Start + 8, _Len).Trim()
                End If
            End If
            ' Port
            '   Port=name -> entfernt
            _Start = sContent.IndexOf("Port=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    ' 5 is the length of "Port=". A value that IsNumber rejects is discarded, so
                    ' Port is either numeric text or blank.
                    _Len = _End - _Start - 5
                    Port = sContent.Substring(_Start + 5, _Len).Trim()
                    If Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Port) = False Then
                        Port = ""
                    End If
                End If
            End If
            ' Password
            '   Password=pwd -> entfernt
            _Start = sContent.IndexOf("Password=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    ' 9 is the length of "Password=". The value is trimmed, so surrounding spaces
                    ' are not part of the stored password.
                    _Len = _End - _Start - 9
                    Password = sContent.Substring(_Start + 9, _Len).Trim()
                End If
            End If
            ' AttachDBFilename
            '   AttachDBFilename=AttachDBFilename -> entfernt
            _Start = sContent.IndexOf("AttachDBFilename=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    ' 17 is the length of "AttachDBFilename="; this field is parsed but
                    ' GetConnectionString never writes it.
                    _Len = _End - _Start - 17
                    AttachDBFilename = sContent.Substring(_Start + 17, _Len).Trim()
                End If
            End If
            ' Integrated Security
            '   Integrated Security=true;" / 'Integrated Security=SSPI;" -> SSPI="True"
            _Start = sContent.IndexOf("Integrated Security=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    _Len = _End - _Start - 20
                    _Value = sContent.Substring(_Start + 20, _Len).Trim()
                    Select Case _Value.Trim().ToLower
                        ' Only sspi, true, ja and 1 (any case) mean integrated security. Any other
                        ' value, including "false" or empty, gives False, and a missing key leaves
                        ' the cleared False.
                        Case "sspi", "true", "ja", "1"
                            IntegratedSecurity = True
                        Case Else
                            IntegratedSecurity = False
                    End Select

                End If
            End If
            ' Search Path
            '   SearchPath=name -> entfernt
            _Start = sContent.IndexOf("SearchPath=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    _Len = _End - _Start - 11
                    SearchPath = sContent.Substring(_Start + 11, _Len).Trim()
                End If
            End If


            ' Inside this method the unqualified DBMS is the parameter and Me.DBMS is the field; a
            ' DBMS given by the caller takes precedence over any inference.
            If Not DBMS = Enums.eDBMS.eUnbekannt Then
                ' DBMS ist vorgegeben
                Me.DBMS = DBMS
            End If
            ' Welches DBMS ist es denn ?
            If Me.DBMS = Enums.eDBMS.eUnbekannt Then
                ' An exact provider name of SQLOLEDB.1 identifies SQL Server before the looser
                ' substring checks.
                Select Case ProviderName.ToUpper.Trim
                    Case "SQLOLEDB.1"
                        Me.DBMS = Enums.eDBMS.eSQLServer
                End Select
            End If
            ' These checks search the whole content, not just the provider, and each one applies
            ' only while the DBMS is still unknown, so the first match wins. For example, text
            ' with both "oracle" and "initial catalog" becomes Oracle, because the Oracle checks
            ' come first.
            If Me.DBMS = Enums.eDBMS.eUnbekannt And sContent.ToLower.Contains("ora") Then Me.DBMS = Enums.eDBMS.eOracle
            If Me.DBMS = Enums.eDBMS.eUnbekannt And sContent.ToLower.Contains("oracle") Then Me.DBMS = Enums.eDBMS.eOracle
            If Me.DBMS = Enums.eDBMS.eUnbekannt And sContent.ToLower.Contains("sqlncli") Then Me.DBMS = Enums.eDBMS.eSQLServer
            If Me.DBMS = Enums.eDBMS.eUnbekannt And sContent.ToLower.Contains("sqloledb") Then Me.DBMS = Enums.eDBMS.eSQLServer
            If Me.DBMS = Enums.eDBMS.eUnbekannt And sContent.ToLower.Contains("initial catalog") Then Me.DBMS = Enums.eDBMS.eSQLServer
            If Me.DBMS = Enums.eDBMS.eUnbekannt And sContent.ToLower.Contains("npgsql") Then Me.DBMS = Enums.eDBMS.ePostGreSQL
            If Me.DBMS = Enums.eDBMS.eUnbekannt And sContent.ToLower.Contains("mysql") Then Me.DBMS = Enums.eDBMS.eMySQL
            ' Provider oder Treiber entfernt  - anfügen
            If ProviderName.Trim = "" Then
                ' Without a Provider key, a default name per DBMS is set; an unknown DBMS leaves
                ' ProviderName blank.
                Select Case Me.DBMS
                    Case Enums.eDBMS.eSQLServer
                        ProviderName = "sqlncli"
                    Case Enums.eDBMS.eOracle
                        ProviderName = "oracle"
                    Case Enums.eDBMS.ePostGreSQL
                        ProviderName = "NPGSQL"
                    Case Enums.eDBMS.eMySQL
                        ProviderName="MySQL"
                End Select
            End If
            If InstanceName.Trim = ""
                Select case Me.DBMS
                    Case Enums.eDBMS.ePostGreSQL
                        ' PostgreSQL gets "public" as InstanceName when none was derived from
                        ' DataSource.
                        InstanceName="public"
                End Select
            End If
            ' The service name follows the instance: a blank instance gives "SQL Server", and
            ' instance "inst" gives "SQL Server (inst)".
            If Me.DBMS = BaseClasses.Enums.eDBMS.eSQLServer
                If InstanceName.Trim = "" Then
                    SQLServiceName = "SQL Server"
                Else
                    SQLServiceName = "SQL Server (" & InstanceName & ")"
                End If
            End If
            ' Success means the fields rebuild into a non-empty string. For an unknown DBMS with a
            ' provider name, that string is only "Provider=name;" and still counts as success.
            If Me.ConnectionString(False, False).Trim.ToLower = "Provider=;".ToLower Then
                Return False
            ElseIf Me.ConnectionString(False, False).Trim = "".ToLower Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Reads Npgsql-style keys (host, username, password, database, port, searchpath), matched
        ''' case-insensitively, into the shared fields. It does not clear the fields itself; its
        ''' callers have already done so. It returns True even when no key is found.
        ''' </summary>
        Private Function FromPostgreSQLFileContent(ByVal sContent As String) As Boolean
            Dim _Value As String
            Dim _Len As Integer
            Dim _Start As Integer
            Dim _End As Integer
            ' Keeps the raw text so UDLContent reflects what was parsed.
            UDLContent = sContent
            ProviderName = "NPGSQL"

            ' Host
            '   host=HOST -> entfernt
            _Start = sContent.IndexOf("host=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    ' The offsets use the key's own Length, so each key and its offset cannot
                    ' drift apart.
                    _Len = _End - _Start - "host=".Length
                    DataSource = sContent.Substring(_Start + "host=".Length, _Len).Trim()
                    ' The host value fills both DataSource and HostName; unlike FromContent, there
                    ' is no instance or port splitting here.
                    HostName = sContent.Substring(_Start + "host=".Length, _Len).Trim()
                End If
            End If
            Select Case HostName.Trim.ToLower
                Case "local", "localhost", "127.0.0.1"
                    IsLocalHost = True
                Case System.Environment.MachineName.Trim.ToLower
                    IsLocalHost = True
            End Select

            ' UserID
            '   User ID=sa -> entfernt
            _Start = sContent.IndexOf("username=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    ' The key searched is "username=", which matches what GetConnectionString
                    ' writes for PostgreSQL ("Username=").
                    _Len = _End - _Start - "username=".Length
                    UserID = sContent.Substring(_Start + "username=".Length, _Len).Trim()
                End If
            End If
            ' Password
            '   Password=pwd -> entfernt
            _Start = sContent.IndexOf("password=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    _Len = _End - _Start - "password=".Length
                    Password = sContent.Substring(_Start + "password=".Length, _Len).Trim()
                End If
            End If
            
            
            ' Database
            '   database=name -> entfernt
            _Start = sContent.IndexOf("database=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    _Len = _End - _Start - "database=".Length
                    InitialCatalog = sContent.Substring(_Start + "database=".Length, _Len).Trim()
                End If
            End If
            ' Port
            '   Port=name -> entfernt
            _Start = sContent.IndexOf("port=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    _Len = _End - _Start - "port=".Length
                    ' As in FromContent, a non-numeric port is discarded.
                    Port = sContent.Substring(_Start + "port=".Length, _Len).Trim()
                    If Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Port) = False Then
                        Port = ""
                    End If
                End If
            End If
            ' Search Path
            '   SearchPath=name -> entfernt
            _Start = sContent.IndexOf("searchpath=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    _Len = _End - _Start - "searchpath=".Length
                    SearchPath = sContent.Substring(_Start + "searchpath=".Length, _Len).Trim()
                End If
            End If

            DBMS = Enums.eDBMS.ePostGreSQL
            Select Case DBMS
                Case Enums.eDBMS.ePostGreSQL
                    ' ClearData has left InstanceName blank, so PostgreSQL content always ends
                    ' with InstanceName "public".
                    If InstanceName.Trim = "" Then
                        InstanceName = "public"
                    End If
            End Select

            ' Always True, whatever keys were found; only a missing file or blank input makes the
            ' PostgreSQL paths fail.
            Return True
        End Function

        ''' <summary>
        ''' Liest die ADO.NET Connection Daten
        ''' </summary>
        ''' <param name="ConnectionStringFile">Pfad zu .connectionstring - Datei</param>
        ''' <returns>True wenn alles ok ist</returns>
        ''' <remarks></remarks>
        Private Function FromConnectionStringFile(ByVal ConnectionStringFile As String) As Boolean
            ' Reads the whole file as one connection string. FromConnectionString clears the
            ' fields again through FromContent, so this ClearData only matters when the file is
            ' missing.
            ClearData()
            If System.IO.File.Exists(ConnectionStringFile) Then
                Dim oRead As New System.IO.StreamReader(ConnectionStringFile)
                Dim s As String = oRead.ReadToEnd
                oRead.Close()
                Return FromConnectionString(s)
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Clears the fields first because FromPostgreSQLFileContent does not.
        ''' </summary>
        Private Function FromPostgreSQLFile(ByVal PostgreSQLFile As String) As Boolean
            ClearData()
            If System.IO.File.Exists(PostgreSQLFile) Then
                Dim oRead As New System.IO.StreamReader(PostgreSQLFile)
                Dim s As String = oRead.ReadToEnd
                oRead.Close()
                Return FromPostgreSQLFileContent(s)
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Clears the fields first because FromMYSQLFileContent does not.
        ''' </summary>
        Private Function FromMYSQLFile(ByVal MYSQLFile As String) As Boolean
            ClearData()
            If System.IO.File.Exists(MYSQLFile) Then
                Dim oRead As New System.IO.StreamReader(MYSQLFile)
                Dim s As String = oRead.ReadToEnd
                oRead.Close()
                Return FromMYSQLFileContent(s)
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' Reads the MySQL keys server, uid, pwd and database into the shared fields. Port,
        ''' SearchPath and security flags are not parsed. The text is kept in UDLContent because
        ''' GetConnectionString returns exactly that for MySQL.
        ''' </summary>
        Private Function FromMYSQLFileContent(ByVal sContent As String) As Boolean
            Dim _Value As String
            Dim _Len As Integer
            Dim _Start As Integer
            Dim _End As Integer
            UDLContent = sContent
            ProviderName = "MySQL"
            ' Name (Datasource)
            '   Server=HOST -> entfernt
            _Start = sContent.IndexOf("server=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    _Len = _End - _Start - "server=".Length
                    DataSource = sContent.Substring(_Start + "server=".Length, _Len).Trim()
                    ' The server value fills both DataSource and HostName, so the local-host test
                    ' below sees the full server text.
                    HostName = sContent.Substring(_Start + "server=".Length, _Len).Trim()
                End If
            End If
            Select Case HostName.Trim.ToLower
                Case "local", "localhost", "127.0.0.1"
                    IsLocalHost = True
                Case System.Environment.MachineName.Trim.ToLower
                    IsLocalHost = True
            End Select


            ' UserID
            '   User ID=sa -> entfernt
            _Start = sContent.IndexOf("uid=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    _Len = _End - _Start - "uid=".Length
                    UserID = sContent.Substring(_Start + "uid=".Length, _Len).Trim()
                End If
            End If
            ' Password
            '   Password=pwd -> entfernt
            _Start = sContent.IndexOf("pwd=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    _Len = _End - _Start - "pwd=".Length
                    ' The password is stored trimmed, while UDLContent keeps the original text
                    ' that GetConnectionString returns.
                    Password = sContent.Substring(_Start + "pwd=".Length, _Len).Trim()
                End If
            End If

            ' Database
            '   database=name -> entfernt
            _Start = sContent.IndexOf("database=", System.StringComparison.CurrentCultureIgnoreCase)
            If _Start > -1 Then
                _End = sContent.IndexOf(";", _Start)
                If _End = -1 Then
                    _End = sContent.Length
                End If
                If _End > 0 Then
                    _Len = _End - _Start - "database=".Length
                    InitialCatalog = sContent.Substring(_Start + "database=".Length, _Len).Trim()
                End If
            End If

            ' DBMS is set last and unconditionally; like the PostgreSQL parser, this always
            ' returns True.
            DBMS = Enums.eDBMS.eMySQL

            Return True
        End Function


    End Class

End Namespace
