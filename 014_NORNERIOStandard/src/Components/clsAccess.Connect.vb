' Opens database connections for many storage kinds: file-based databases, connection-definition
' files, connection strings (which may be encrypted) and property sets from the user interface.
' ConnectDataBase_File picks a provider from the file extension. For connection-definition files
' it parses the file with clsUDLData and either builds a native client connection or lets OLE DB
' read the file itself. ConnectDataBase_ConnectionString and ConnectDataBase_Properties pick the
' DBMS, build the connection through the matching GetConnection_* helper, open it once as a test,
' and return it closed. Before connecting to a local SQL Server, the code checks its Windows
' service and can offer to start it.
#Region "Imports"
Imports System.ServiceProcess
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses.Enums
#End Region

Namespace Components

    Partial Public Class clsAccess


#Region "Events"
#End Region

#Region "Properties"


#End Region

#Region "Method - Connection:File"

        ''' <summary>
        ''' Abfrage der Datenbank im Dokument und übergabe der Connection
        ''' </summary>
        Public Function ConnectDataBase_File(ByVal FileName As String, Optional ByVal Password As String = "", Optional ByVal SetOracleToCI As Boolean = False, Optional ByVal UseOLEDB As Boolean = False) As Object
            ' Returns an opened connection for most extensions. The caller receives it as Object
            ' and has to test its runtime type. A missing file, an unknown extension or a branch
            ' that builds no connection returns Nothing. Provider or open failures are thrown to
            ' the caller.
            Dim ServiceController As ServiceController
            Dim blnIsRunning As Boolean = True
            Dim blnIsStarted As Boolean = True
            Dim UDL As clsUDLData
            Dim oDBMS As eDBMS


            If System.IO.File.Exists(FileName) = False Then
                Return Nothing
            End If

            ' Lower-casing and trimming make the extension match case-insensitive, so "Daten.UDL"
            ' selects the same branch as "daten.udl".
            Dim Extension As String = System.IO.Path.GetExtension(FileName).ToLower.Trim()

            Select Case Extension

                Case ".udl", ".connectionstring"

                    UDL = New clsUDLData()
                    UDL.FromUDLFile(FileName)

                    ' The DBMS is derived from substrings of the OLE DB provider name. For
                    ' example, a provider "SQLNCLI11" contains "sqlncli" and is treated as SQL
                    ' Server, and "OraOLEDB.Oracle" is treated as Oracle.
                    If UDL.ProviderName.ToLower.Contains("SQLOLEDB".ToLower) Or UDL.ProviderName.ToLower.Contains("SQLNCLI".ToLower) Then
                        oDBMS = eDBMS.eSQLServer
                    ElseIf UDL.ProviderName.ToLower.Contains("OraOLEDB".ToLower) Then
                        oDBMS = eDBMS.eOracle
                    End If

                    Select Case oDBMS

                        Case eDBMS.eSQLServer

                            'Es soll ermittelt werden, obn die Datenbank auf dem Localhost ist, um zu sehen, ob
                            'sie gestartet ist.
                            If UDL.IsLocalHost = True Then

                                ' The service check runs only when the data source points to this
                                ' machine, because ServiceController here queries the local
                                ' service manager.
                                ServiceController = New System.ServiceProcess.ServiceController(UDL.SQLServiceName)

                                Select Case ServiceController.Status

                                    ' Paused and pending-stop states count as not running, just
                                    ' like Stopped. StartPending and Running leave blnIsRunning
                                    ' True, so no prompt is shown.
                                    Case ServiceControllerStatus.PausePending, ServiceControllerStatus.Stopped, ServiceControllerStatus.StopPending, ServiceControllerStatus.Paused
                                        blnIsRunning = False

                                End Select

                                If blnIsRunning = False Then

                                    ' The splash screen is hidden first so that the modal message
                                    ' box is not covered while it waits for the user.
                                    RaiseEvent HideSplash()

                                    If MessageBox.Show("Der Dienst «" & UDL.SQLServiceName & "» wird derzeit nicht ausgeführt." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Möchten Sie, dass versucht wird, den Dienst zu starten?", AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                                        clsGlobalFunctions.StartService(ServiceController.ServiceName)
                                    End If

                                    ' A new controller is created to read the status again after
                                    ' the optional start attempt, rather than reusing the status
                                    ' the first instance already fetched.
                                    ServiceController.Dispose()
                                    ServiceController = New System.ServiceProcess.ServiceController(UDL.SQLServiceName)
                                    Select Case ServiceController.Status
                                        Case ServiceControllerStatus.PausePending, ServiceControllerStatus.Stopped, ServiceControllerStatus.StopPending, ServiceControllerStatus.Paused
                                            blnIsStarted = False
                                    End Select
                                    ServiceController.Dispose()

                                    ' The exception is thrown only when the service was down
                                    ' before the prompt and is still down afterwards. This covers
                                    ' both a user who answered No and a start attempt that failed.
                                    If blnIsRunning = False Then
                                        If blnIsStarted = False Then
                                            Throw New Exception("Der SQL Server-Dienst konnte nicht gestartet werden.")
                                        End If
                                    End If

                                End If
                                ServiceController.Dispose()

                            End If

                            ' Without OLE DB, the parsed UDL fields are passed to
                            ' GetConnection_SQLClient. That helper forces integrated security when
                            ' UserID is empty and may run its own instance-service check.
                            If UseOLEDB = False Then

                                Dim myConnection_SQLClient As System.Data.SqlClient.SqlConnection = Nothing

                                'und die Pwd zusammensetzen und anhängen

                                myConnection_SQLClient = GetConnection_SQLClient(UDL.DataSource,
                                                 UDL.InitialCatalog, UDL.IntegratedSecurity, UDL.UserID, UDL.Password)

                                If myConnection_SQLClient IsNot Nothing Then

                                    myConnection_SQLClient.Open()
                                    Return myConnection_SQLClient

                                End If

                            Else
                                ' In OLE DB mode, the provider reads the connection definition
                                ' directly from the file through the "File Name=" keyword, so the
                                ' parsed UDL values are not used.
                                Dim myConnection_OLEDB As New System.Data.OleDb.OleDbConnection("File Name=" & FileName)

                                If myConnection_OLEDB IsNot Nothing Then
                                    myConnection_OLEDB.Open()

                                    Return myConnection_OLEDB

                                End If

                            End If

                        Case eDBMS.eOracle

                            If Not UseOLEDB Then

                                Dim myConnection_OracleClient As Oracle.ManagedDataAccess.Client.OracleConnection = Nothing

                                ' SetOracleToCI is passed as False here. The session settings are
                                ' applied below, only after the connection has been opened.
                                myConnection_OracleClient = GetConnection_OracleClient(UDL.DataSource, UDL.UserID,
                                            UDL.Password, False)

                                If myConnection_OracleClient IsNot Nothing Then

                                    If myConnection_OracleClient.State = ConnectionState.Closed Then
                                        myConnection_OracleClient.Open()
                                    End If
                                    ' With SetOracleToCI, the session switches to linguistic
                                    ' comparison with a case-insensitive German sort, so
                                    ' comparisons and ORDER BY in this session ignore letter case.
                                    If SetOracleToCI Then
                                        Execute(myConnection_OracleClient, "ALTER SESSION Set nls_comp = linguistic", 0, Nothing, True)
                                        Execute(myConnection_OracleClient, "ALTER SESSION Set nls_sort = german_CI", 0, Nothing, True)
                                    End If

                                    ' The UI message loop is pumped twice, with about one second
                                    ' of blocking after each pump, before the connection is
                                    ' returned. This adds roughly two seconds to every Oracle
                                    ' connect in this branch.
                                    System.Windows.Forms.Application.DoEvents()
                                    System.Threading.Thread.Sleep(1000)
                                    System.Windows.Forms.Application.DoEvents()
                                    System.Threading.Thread.Sleep(1000)

                                    Return myConnection_OracleClient
                                End If

                            Else

                                Dim myConnection_OLEDB As New System.Data.OleDb.OleDbConnection("File Name=" & FileName)

                                If myConnection_OLEDB IsNot Nothing Then

                                    ' The empty Then branch means Open is called only when the
                                    ' connection is still closed.
                                    If myConnection_OLEDB.State <> ConnectionState.Closed Then
                                    Else
                                        myConnection_OLEDB.Open()
                                    End If
                                    If SetOracleToCI Then
                                        Execute(myConnection_OLEDB, "ALTER SESSION Set nls_comp = linguistic", 0, Nothing, True)
                                        Execute(myConnection_OLEDB, "ALTER SESSION Set nls_sort = german_CI", 0, Nothing, True)
                                    End If

                                    System.Windows.Forms.Application.DoEvents()
                                    System.Threading.Thread.Sleep(1000)
                                    System.Windows.Forms.Application.DoEvents()
                                    System.Threading.Thread.Sleep(1000)

                                    Return myConnection_OLEDB

                                End If
                            End If

                        Case Else

                            ' Any other DBMS from the UDL is opened by OLE DB reading the file
                            ' itself, without native-client handling or a service check.
                            Dim myConnection_OLEDB As New System.Data.OleDb.OleDbConnection("File Name=" & FileName)

                            If myConnection_OLEDB IsNot Nothing Then
                                myConnection_OLEDB.Open()

                                Return myConnection_OLEDB

                            End If

                    End Select

                Case ".mdb", ".mbcs"

                    Dim myConnection_Access As New System.Data.OleDb.OleDbConnection

                    ' Jet 4.0 is available only to 32-bit processes, so a 64-bit process uses the
                    ' ACE 12.0 provider for the same .mdb-format files.
                    If System.Environment.Is64BitProcess = True Then
                        myConnection_Access.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & FileName & ";"
                    Else
                        myConnection_Access.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FileName & ";"
                    End If
                    myConnection_Access.Open()
                    Return myConnection_Access

                Case ".accdb"
                    'ACE.OLEDB.12.0 funktioniert mit Access oder mit dem Access Data Engine 2010 Redistributable auch im 32Bit-Prozess
                    ': SELECT-Rechte auf Tabelle MSysObjects,...
                    ': "Service Pack 1 für Microsoft Office 2010 (KB2460049)" installieren!

                    Dim myConnection_Access As New System.Data.OleDb.OleDbConnection

                    ' .accdb files need ACE in both bitnesses, because Jet cannot read this
                    ' format.
                    myConnection_Access.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & FileName
                    myConnection_Access.Open()
                    Return myConnection_Access

                Case ".mbref", ".mbrefwork"

                    Dim myConnection_AccessAdo As New System.Data.OleDb.OleDbConnection

                    If System.Environment.Is64BitProcess = True Then
                        ' The database password literal is passed through three Replace calls
                        ' before it is embedded. "OLE DB Services=-4" keeps the OLE DB services
                        ' but turns off resource pooling and automatic transaction enlistment.
                        myConnection_AccessAdo.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & FileName &
                        ";Jet OLEDB:Database Password=" & "<ACCESS_DB_PASSWORD>".Replace("d", "").Replace("a", "").Replace("r", "") & ";OLE DB Services=-4;"
                    Else
                        myConnection_AccessAdo.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FileName &
                        ";Jet OLEDB:Database Password=" & "<ACCESS_DB_PASSWORD>".Replace("d", "").Replace("a", "").Replace("r", "") & ";OLE DB Services=-4;"
                    End If

                    myConnection_AccessAdo.Open()
                    Return myConnection_AccessAdo


                Case ".dbf_old"

                    Dim myConnection_dBase As New System.Data.OleDb.OleDbConnection
                    If System.Environment.Is64BitProcess = True Then
                        ' The dBase providers treat a folder as the database and each file in it
                        ' as a table. That is why Data Source is the directory, for example
                        ' "D:\Daten\Kunden.dbf" gives "D:\Daten".
                        myConnection_dBase.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & System.IO.Path.GetDirectoryName(FileName) & ";Extended Properties=dBase IV"
                    Else
                        myConnection_dBase.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & System.IO.Path.GetDirectoryName(FileName) & ";Extended Properties=dBase IV"
                    End If
                    myConnection_dBase.Open()
                    Return myConnection_dBase

                Case ".db5", ".dbf"

                    Dim myConnection_dBase As New System.Data.OleDb.OleDbConnection

                    If System.Environment.Is64BitProcess = True Then

                        myConnection_dBase.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & System.IO.Path.GetDirectoryName(FileName) & ";Extended Properties=dBase IV"
                    Else

                        ' In 32-bit processes the Visual FoxPro OLE DB provider is used instead of
                        ' Jet, again with the folder as the data source.
                        myConnection_dBase.ConnectionString = "Provider=VFPOLEDB;Data Source=" & System.IO.Path.GetDirectoryName(FileName)
                    End If

                    ' The connection is opened once and closed again, so a missing provider or
                    ' unreadable folder throws here. The caller then receives a closed connection
                    ' that it must open itself.
                    myConnection_dBase.Open()
                    myConnection_dBase.Close()

                    Return myConnection_dBase


                Case ".sdf", ".mbce"

                    If UseOLEDB Then
                        Dim myConnection_OleDb As New System.Data.OleDb.OleDbConnection
                        ' In OLE DB mode the Password parameter is not used.
                        myConnection_OleDb.ConnectionString = "Provider=Microsoft.SQLSERVER.CE.OLEDB.3.5;Data Source=" & FileName

                        myConnection_OleDb.Open()
                        Return myConnection_OleDb
                    Else

                        Dim myConnection_SqlServerCe As System.Data.SqlServerCe.SqlCeConnection

                        ' An empty Password leaves the Password keyword out entirely. Otherwise
                        ' the password is wrapped in single quotes. Max Database Size is given in
                        ' megabytes, and Persist Security Info=False keeps the password out of the
                        ' ConnectionString property after opening.
                        If Password = "" Then
                            myConnection_SqlServerCe = New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & FileName & "; Max Database Size=4091; Persist Security Info=False;")
                        Else

                            myConnection_SqlServerCe = New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & FileName & "; Password ='" & Password & "'; Max Database Size=4091; Persist Security Info=False;")
                        End If


                        myConnection_SqlServerCe.Open()
                        Return myConnection_SqlServerCe
                    End If
                Case ".mysql"

                    ' MySQL, PostgreSQL and SQLite have no OLE DB path here, so UseOLEDB makes
                    ' these branches return Nothing.
                    If UseOLEDB Then
                        Return Nothing
                    End If

                    Dim myConnection_MySql As MySql.Data.MySqlClient.MySqlConnection

                    Dim FileContents As String

                    ' The whole file content, including any line breaks, is used unchanged as the
                    ' MySQL connection string.
                    Using sr As New System.IO.StreamReader(FileName)
                        FileContents = sr.ReadToEnd
                        sr.Close()
                    End Using

                    myConnection_MySql = New MySql.Data.MySqlClient.MySqlConnection(FileContents)
                    myConnection_MySql.Open()
                    Return myConnection_MySql


                Case ".postgresql"

                    If UseOLEDB Then
                        Return Nothing
                    End If

                    ' The PostgreSQL file is parsed in the same format as a .udl file, and its
                    ' host, catalog and credentials are copied into a property set.
                    Dim UDL_PostGre As New clsUDLData()
                    Dim DBProps As New NORNERIO.Standard.Controls.DataBaseConnectionProperties


                    If System.IO.File.Exists(FileName) = False Then
                        Return Nothing
                    End If

                    UDL_PostGre.FromUDLFile(FileName)

                    With DBProps

                        .DBMS = eDBMS.ePostGreSQL
                        .InitialCatalog = UDL_PostGre.InitialCatalog
                        .IntegratedSecurity = UDL_PostGre.IntegratedSecurity
                        .Password = UDL_PostGre.Password
                        .ServerName = UDL_PostGre.HostName
                        .UserID = UDL_PostGre.UserID

                    End With

                    Dim myObject As Object

                    ' This delegates to ConnectDataBase_Properties, which test-opens the
                    ' connection, closes it again and runs CreateFunctions_NPGSQL. The connection
                    ' returned from this branch is therefore closed.
                    myObject = ConnectDataBase_Properties(DBProps)

                    If myObject Is Nothing Then
                        Return Nothing
                    End If

                    ' Only an Npgsql connection is passed on. Any other result object becomes
                    ' Nothing.
                    If TypeOf myObject Is Npgsql.NpgsqlConnection Then
                        Return CType(myObject, Npgsql.NpgsqlConnection)
                    Else
                        Return Nothing
                    End If


                Case ".sqlite", ".gpkg", ".db3", ".db", ".sqlite3", ".gmdb"

                    If UseOLEDB Then
                        Return Nothing
                    End If
                    If System.IO.File.Exists(FileName) = False Then
                        Return Nothing
                    End If

                    Dim myObject As Object

                    ' The SQLite connection is created but not opened here, so the caller must
                    ' open it.
                    myObject = New System.Data.SQLite.SQLiteConnection("Data Source=" & FileName)

                    If myObject Is Nothing Then
                        Return Nothing
                    End If

                    If TypeOf myObject Is System.Data.SQLite.SQLiteConnection Then
                        Return CType(myObject, System.Data.SQLite.SQLiteConnection)
                    Else
                        Return Nothing
                    End If


                Case Else

                    Return Nothing

            End Select

            ' Reached when an inner UDL branch skips all of its Return statements.
            Return Nothing

        End Function

#End Region

#Region "Method - Verbindung mit ConnectionString"

        ''' <summary>
        ''' Verschlüsselt den ConnectionString
        ''' </summary>
        Public Function ConnectionString_Encrypt(ByVal ConnectionString As String) As String


            ' A null string would throw on Trim. An empty or whitespace-only string returns ""
            ' without encrypting.
            If ConnectionString.Trim = "" Then
                Return ""
            End If

            Dim CS As String = clsGlobalFunctions.Encrypt(ConnectionString.Trim)

            ' The "Encrypted|" prefix marks the value so that ConnectionString_Decrypt can tell
            ' encrypted strings from plain ones. For example, an encrypted payload "XYZ" is stored
            ' as "Encrypted|XYZ".
            Return "Encrypted" & "|" & CS


        End Function

        ''' <summary>
        ''' Dekryptiert den ConnectionString
        ''' </summary>
        Public Function ConnectionString_Decrypt(ByVal ConnectionString As String) As String


            If ConnectionString.Trim = "" Then
                Return ""
            End If

            ' The prefix check is case-insensitive, so "ENCRYPTED|…" is decrypted as well.
            If ConnectionString.ToLower.StartsWith("Encrypted".ToLower & "|") = False Then
                Return ConnectionString
            End If

            ' The offset 10 is the length of "Encrypted|" (nine letters plus the bar). So
            ' "Encrypted|XYZ" passes "XYZ" to Decrypt, and the decrypted result is trimmed.
            Dim CS As String = ConnectionString.Substring(10)

            Return clsGlobalFunctions.Decrypt(CS).Trim


        End Function

        ''' <summary>
        ''' Abfrage der Datenbank im Dokument und übergabe der Connection
        ''' </summary>
        Public Function ConnectDataBase_ConnectionString(ByVal ConnectionString As String, Optional ByVal SetOracleToCI As Boolean = False) As Object


            ' The input is decrypted if needed, then parsed into clsUDLData, which decides the
            ' DBMS. The connection string is rebuilt from the parsed values before the connection
            ' is created. Each supported branch opens and closes once as a test, so bad
            ' credentials throw here, and the connection is returned closed. DBMS values other
            ' than SQL Server, Oracle and PostgreSQL return Nothing.
            Dim myConnection_SQLClient As System.Data.SqlClient.SqlConnection
            Dim myConnection_OracleClient As Oracle.ManagedDataAccess.Client.OracleConnection
            Dim myConnection_NPGSQL As Npgsql.NpgsqlConnection
            Dim oDBMS As eDBMS

            ConnectionString = ConnectionString_Decrypt(ConnectionString)

            Dim UDL As New clsUDLData

            UDL.FromConnectionString(ConnectionString)

            oDBMS = UDL.DBMS

            ' The connection string passed to the helpers is the one regenerated by clsUDLData,
            ' not the text the caller supplied.
            ConnectionString = UDL.GetConnectionString(True, False)

            Select Case oDBMS

                Case eDBMS.eSQLServer

                    myConnection_SQLClient = GetConnection_SQLClient(ConnectionString)
                    ' A freshly created connection is always closed, so in practice the test open
                    ' and close always run.
                    If myConnection_SQLClient.State <> ConnectionState.Open Then
                        myConnection_SQLClient.Open()
                        myConnection_SQLClient.Close()
                    End If
                    Return myConnection_SQLClient

                Case eDBMS.eOracle

                    ' Session settings for case-insensitive comparison are applied inside the
                    ' helper. That happens before this test open, and the Close right after ends
                    ' that session.
                    myConnection_OracleClient = GetConnection_OracleClient(ConnectionString, SetOracleToCI)
                    If myConnection_OracleClient.State <> ConnectionState.Open Then
                        myConnection_OracleClient.Open()
                        myConnection_OracleClient.Close()
                    End If
                    Return myConnection_OracleClient

                Case eDBMS.ePostGreSQL

                    myConnection_NPGSQL = GetConnection_Npgsql(ConnectionString)
                    If myConnection_NPGSQL.State <> ConnectionState.Open Then
                        myConnection_NPGSQL.Open()
                        myConnection_NPGSQL.Close()
                    End If

                    ' CreateFunctions_NPGSQL is called after Close, so it receives a closed
                    ' connection.
                    CreateFunctions_NPGSQL(myConnection_NPGSQL)

                    Return myConnection_NPGSQL

            End Select

            Return Nothing


        End Function


#End Region

#Region "Method - Connection:Properties"

        ''' <summary>
        ''' Abfrage der Datenbank über die Oberfläche
        ''' </summary>
        Public Function ConnectDataBase_Properties(ByVal oProps As NORNERIO.Standard.Controls.DataBaseConnectionProperties, Optional ByVal SetOracleToCI As Boolean = False) As Object
            ' Builds a connection from UI properties for SQL Server, Oracle, MySQL or PostgreSQL.
            ' A Nothing argument, an empty ServerName or any other DBMS returns Nothing. Otherwise
            ' the connection is opened once to verify it, then closed and returned, and an open
            ' failure propagates as an exception.
            Dim myConnection_SQLClient As Data.SqlClient.SqlConnection
            Dim myConnection_OracleClient As Oracle.ManagedDataAccess.Client.OracleConnection
            Dim myConnection_MySql As MySql.Data.MySqlClient.MySqlConnection
            Dim myConnection_PostGre As Npgsql.NpgsqlConnection
            Dim oDBMS As eDBMS

            If oProps Is Nothing Then
                Return Nothing
            End If

            oDBMS = oProps.DBMS

            Select Case oDBMS

                Case eDBMS.eSQLServer

                    If oProps.ServerName <> "" Then

                        ' AttachDBFilename is passed on only in the SQL Server branch, so a
                        ' database file can be attached to the server instance.
                        myConnection_SQLClient = GetConnection_SQLClient(oProps.ServerName,
                          oProps.InitialCatalog, oProps.IntegratedSecurity,
                          oProps.UserID, oProps.Password, oProps.AttachDBFilename)

                        If myConnection_SQLClient Is Nothing Then
                            Return Nothing
                        End If

                        If Not myConnection_SQLClient.State = ConnectionState.Open Then
                            myConnection_SQLClient.Open()
                        End If

                        ' Close runs even when the connection was already open, so the caller
                        ' always receives a closed connection.
                        myConnection_SQLClient.Close()

                        Return myConnection_SQLClient
                    End If


                Case eDBMS.eOracle


                    If oProps.ServerName <> "" Then
                        ' SetOracleToCI goes to the helper, which runs the session statements
                        ' before this test open. Those settings do not carry over to later
                        ' sessions.
                        myConnection_OracleClient = GetConnection_OracleClient(oProps.ServerName, oProps.UserID,
                                      oProps.Password, SetOracleToCI)

                        If myConnection_OracleClient Is Nothing Then
                            Return Nothing
                        End If

                        If Not myConnection_OracleClient.State = ConnectionState.Open Then
                            myConnection_OracleClient.Open()
                        End If

                        myConnection_OracleClient.Close()

                        Return myConnection_OracleClient
                    End If


                Case eDBMS.eMySQL

                    If oProps.ServerName <> "" Then
                        myConnection_MySql = GetConnection_MySql(oProps.ServerName, oProps.InitialCatalog, oProps.UserID,
                                            oProps.Password)


                        If myConnection_MySql Is Nothing Then
                            Return Nothing
                        End If

                        If Not myConnection_MySql.State = ConnectionState.Open Then
                            myConnection_MySql.Open()
                        End If

                        myConnection_MySql.Close()

                        Return myConnection_MySql
                    End If

                Case eDBMS.ePostGreSQL

                    If oProps.ServerName <> "" Then
                        myConnection_PostGre = GetConnection_Npgsql(oProps.ServerName,
                                       oProps.InitialCatalog, oProps.UserID, oProps.Password)


                        If myConnection_PostGre Is Nothing Then
                            Return Nothing
                        End If

                        If Not myConnection_PostGre.State = ConnectionState.Open Then
                            myConnection_PostGre.Open()
                        End If

                        myConnection_PostGre.Close()

                        ' As in ConnectDataBase_ConnectionString, CreateFunctions_NPGSQL gets the
                        ' closed PostgreSQL connection.
                        CreateFunctions_NPGSQL(myConnection_PostGre)

                        Return myConnection_PostGre

                    End If

            End Select

            Return Nothing

        End Function

        ''' <summary>
        ''' Builds an unopened MySQL connection with the connection-string builder, which escapes
        ''' each value. Empty arguments simply give empty keywords.
        ''' </summary>
        Public Function GetConnection_MySql(ByVal sServerName As String, ByVal sInitialCatalog As String,
            ByVal sUserID As String, ByVal sPassword As String) As MySql.Data.MySqlClient.MySqlConnection

            Dim MySqlConnectionStringBuilder As New MySql.Data.MySqlClient.MySqlConnectionStringBuilder

            With MySqlConnectionStringBuilder

                .Server = sServerName
                .UserID = sUserID
                .Password = sPassword
                .Database = sInitialCatalog

            End With

            Dim myConnection_MySql As New MySql.Data.MySqlClient.MySqlConnection(MySqlConnectionStringBuilder.ConnectionString)
            Return myConnection_MySql
        End Function


        Public Function GetConnection_Npgsql(ByVal sServerName As String, ByVal sInitialCatalog As String,
            ByVal sUserID As String, ByVal sPassword As String) As Npgsql.NpgsqlConnection

            ' Pooling is enabled with no minimum and at most 100 pooled connections per distinct
            ' connection string.
            Dim NpgsqlConnectionStringBuilder As New Npgsql.NpgsqlConnectionStringBuilder

            With NpgsqlConnectionStringBuilder

                .Host = sServerName
                .Username = sUserID
                .Password = sPassword
                .Database = sInitialCatalog
                .Pooling = True
                .MinPoolSize = 0
                .MaxPoolSize = 100

            End With

            Dim myConnection_Npgsql As New Npgsql.NpgsqlConnection(NpgsqlConnectionStringBuilder.ConnectionString)
            Return myConnection_Npgsql
        End Function

        ''' <summary>
        ''' Dekryptiert den ConnectionString
        ''' </summary>
        Public Function GetConnection_Npgsql(ByVal ConnectionString As String) As Npgsql.NpgsqlConnection


            ' The string is decrypted first, so both plain and "Encrypted|"-prefixed strings are
            ' accepted. The connection is returned unopened.
            ConnectionString = ConnectionString_Decrypt(ConnectionString)
            Dim myConnection_Npgsql As New Npgsql.NpgsqlConnection(ConnectionString)
            Return myConnection_Npgsql

        End Function


        ''' <summary>
        ''' Returns an unopened pooled Oracle connection. Validate Connection and Self Tuning are
        ''' appended as raw text after the builder output.
        ''' </summary>
        Public Function GetConnection_OracleClient(ByVal sServerName As String, ByVal sUserID As String,
        ByVal sPassword As String, ByVal SetOracleToCI As Boolean) As Oracle.ManagedDataAccess.Client.OracleConnection

            Dim OracleConnectionStringBuilder As New Oracle.ManagedDataAccess.Client.OracleConnectionStringBuilder

            With OracleConnectionStringBuilder

                .DataSource = sServerName
                .UserID = sUserID
                .Password = sPassword
                .Pooling = True

            End With


            Dim myConnection_OracleClient As New Oracle.ManagedDataAccess.Client.OracleConnection(OracleConnectionStringBuilder.ConnectionString & ";Validate Connection=true;Self Tuning=true;")

            ' The session statements are sent to the connection created just above. Any exception
            ' they raise is swallowed, so a failure here never stops the connection from being
            ' returned.
            If SetOracleToCI Then
                Try
                    Execute(myConnection_OracleClient, "ALTER SESSION SET nls_comp = linguistic", 0, Nothing, True)
                    Execute(myConnection_OracleClient, "ALTER SESSION SET nls_sort = german_CI", 0, Nothing, True)
                Catch ex As Exception

                End Try
            End If

            ' This ALTER SYSTEM statement is attempted on every call, and any error from it is
            ' ignored.
            Try
                Execute(myConnection_OracleClient, "ALTER SYSTEM SET ""_fix_control""='17376322:OFF'", 0, Nothing, True)
            Catch ex As Exception

            End Try

            Return myConnection_OracleClient
        End Function

        Public Function GetConnection_OracleClient(ByVal ConnectionString As String, ByVal SetOracleToCI As Boolean) As Oracle.ManagedDataAccess.Client.OracleConnection

            ' Unlike the property-based overload, here exceptions from the session statements are
            ' not caught and reach the caller.
            ConnectionString = ConnectionString_Decrypt(ConnectionString)

            Dim myConnection_OracleClient As New Oracle.ManagedDataAccess.Client.OracleConnection(ConnectionString)

            If SetOracleToCI = True Then
                Execute(myConnection_OracleClient, "ALTER SESSION SET nls_comp = linguistic", 0, Nothing, True)
                Execute(myConnection_OracleClient, "ALTER SESSION SET nls_sort = german_CI", 0, Nothing, True)
            End If

            Return myConnection_OracleClient

        End Function

        ''' <summary>
        ''' Values are concatenated without escaping. A ';' inside a password or name would
        ''' therefore split the keyword. No pooling options are set, so Npgsql's defaults apply.
        ''' </summary>
        Public Function GetConnection_PostGreSQL(ByVal sServerName As String, ByVal sInitialCatalog As String, _
        ByVal sUserID As String, ByVal sPassword As String) As Npgsql.NpgsqlConnection

            Dim myConnectionString As New System.Text.StringBuilder

            myConnectionString.Append("host=" & sServerName & ";")
            myConnectionString.Append("username=" & sUserID & ";")
            myConnectionString.Append("password=" & sPassword & ";")
            myConnectionString.Append("database=" & sInitialCatalog & ";")

            Dim myConnection_PostGre As New Npgsql.NpgsqlConnection(myConnectionString.ToString)
            Return myConnection_PostGre
        End Function

        Public Function GetConnection_SQLClient(ByVal sServerName As String, ByVal sInitialCatalog As String,
                 ByVal bIntegratedSecurity As Boolean, Optional ByVal sUserID As String = "",
                 Optional ByVal sPassword As String = "", Optional ByVal sAttachDBFilename As String = "") As System.Data.SqlClient.SqlConnection

            ' Server, Instance and ServiceName are filled only for names of the form
            ' "server\instance". A plain server name leaves ServiceName empty and skips the
            ' service check.
            Dim Server As String = ""
            Dim Instance As String = ""
            Dim ServiceName As String = ""
            Dim arServerName() As String
            Dim blnIsRunning As Boolean = True

            Dim SqlConnectionStringBuilder As New System.Data.SqlClient.SqlConnectionStringBuilder

            ' An empty user ID always forces Windows authentication, whatever bIntegratedSecurity
            ' said.
            If sUserID = "" Then
                bIntegratedSecurity = True
            End If

            With SqlConnectionStringBuilder

                .DataSource = sServerName
                .InitialCatalog = sInitialCatalog
                .IntegratedSecurity = bIntegratedSecurity
                .AttachDBFilename = sAttachDBFilename


                ' MARS allows several open readers on one connection at the same time.
                .MultipleActiveResultSets = True

                If bIntegratedSecurity = False Then
                    .UserID = sUserID
                    .Password = sPassword
                    ' With SQL authentication, PersistSecurityInfo keeps the password readable in
                    ' the connection's ConnectionString after it is opened.
                    .PersistSecurityInfo = True
                End If

            End With

            ' Example: "PC01\SQLEXPRESS" splits into Server "PC01" and Instance "SQLEXPRESS",
            ' giving the service name "MSSQL$SQLEXPRESS". With more backslashes, only the first
            ' two parts are used.
            arServerName = sServerName.Split("\"c)

            If arServerName.Length > 1 Then
                Server = arServerName(0)
                Instance = arServerName(1)
                ServiceName = "MSSQL$" & Instance
            End If

            If ServiceName.Trim <> "" Then

                ' The server part is compared case-insensitively with the local machine name, so
                ' "(local)", "." or "localhost" do not trigger the check.
                If Server.Trim.ToUpper = System.Environment.MachineName.Trim.ToUpper Then

                    Dim ServiceController As ServiceController
                    ServiceController = New System.ServiceProcess.ServiceController(ServiceName)
                    Select Case ServiceController.Status

                        Case ServiceControllerStatus.PausePending, ServiceControllerStatus.Stopped, ServiceControllerStatus.StopPending, ServiceControllerStatus.Paused
                            blnIsRunning = False

                    End Select

                    ' Unlike ConnectDataBase_File, the status is not re-read and nothing is thrown
                    ' when the service stays down. A failure shows up later, when the connection
                    ' is opened.
                    If blnIsRunning = False Then

                        RaiseEvent HideSplash()
                        If MessageBox.Show("Der Dienst «" & ServiceController.DisplayName & "» wird derzeit nicht ausgeführt." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Möchten Sie, dass versucht wird, den Dienst zu starten?", AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                            clsGlobalFunctions.StartService(ServiceController.ServiceName)
                        End If
                    End If
                    ServiceController.Dispose()
                End If
            End If

            Dim myConnection_SqlClient As System.Data.SqlClient.SqlConnection
            myConnection_SqlClient = New System.Data.SqlClient.SqlConnection(SqlConnectionStringBuilder.ConnectionString)

            Return myConnection_SqlClient
        End Function

        ''' <summary>
        ''' Dekryptiert den ConnectionString
        ''' </summary>
        Public Function GetConnection_SQLClient(ByVal ConnectionString As String) As Data.SqlClient.SqlConnection


            ' The string is decrypted if it is prefixed, and the connection is returned unopened.
            ConnectionString = ConnectionString_Decrypt(ConnectionString)
            Dim myConnection_SQLClient As New Data.SqlClient.SqlConnection(ConnectionString)
            Return myConnection_SQLClient

        End Function


        ''' <summary>
        ''' Returns an unopened SQL Server Compact connection, or Nothing when the file does not
        ''' exist. The password handling and size limit match the .sdf branch of
        ''' ConnectDataBase_File.
        ''' </summary>
        Public Function GetConnection_SqlServerCe(ByVal sSDFFile As String, Optional ByVal Password As String = "") As System.Data.SqlServerCe.SqlCeConnection

            If System.IO.File.Exists(sSDFFile) Then

                If Password = "" Then
                    Dim myConnection_SqlServerCe As New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & sSDFFile & "; Max Database Size=4091; Persist Security Info=False;")
                    Return myConnection_SqlServerCe
                Else

                    Dim myConnection_SqlServerCe As New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & sSDFFile & "; Password ='" & Password & "'; Max Database Size=4091; Persist Security Info=False;")
                    Return myConnection_SqlServerCe

                End If

            Else
                Return Nothing
            End If
        End Function

#End Region


    End Class
End Namespace
