' Holds one database connection and an optional transaction for the application, and gives the
' rest of the program a single place to connect, run queries, manage transactions, create per-user
' temporary filter tables and take backups. The connection is kept as Object because it can be a
' SqlClient, OleDb, Npgsql, Oracle managed or SqlServerCe connection, and most calls go through
' the clsAccess helper, which handles each provider. A connection is set up only through
' ConnectDataBase (file path) or ConnectDataBaseConnectionString, and both go through
' GetConnection, which retries, checks the DBMS and, when DoDataBaseChecks is on, validates and
' repairs the schema. The Parameter and Version helpers receive the current connection,
' transaction and settings each time their property is read. Version's events are routed back
' here, so its transaction requests use this class's transaction and its notifications are raised
' again to the host.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions

''' <summary>
''' Enthält Funktionen für den Zugriff auf die MultiBaseCS-Datenbank, insbesondere bei Systemcheck und Updates.
''' </summary>
Public Class clsApplication_Database
    ''' <summary>
    ''' Registry section under which BackupDataBase stores the pg_dump user name and the encrypted
    ''' pg_dump password.
    ''' </summary>
    Private Const cRegistryName As String = "BaseClasses.clsApplication_Database"
    ''' <summary>
    ''' DataBase_Changed and AdminCheck are raised after each successful connect, the Transaction_
    ''' events after a commit or rollback, and DataBase_UpdateDone and HideSplash are passed on from
    ''' the Version helper.
    ''' </summary>
    Public Event DataBase_UpdateDone()
    Public Event DataBase_Changed()
    Public Event AdminCheck()
    Public Event HideSplash()
    Public Event AddTraceLog(ByVal Source As String, ByVal ProzedurName As String, ByVal TraceLog As String, ByVal Description As String)
    Public Event Transaction_Commit()
    Public Event Transaction_Rollback()
    ''' <summary>
    ''' Created lazily by the Version property. Its events are handled at the end of this class to
    ''' share the transaction and pass notifications on.
    ''' </summary>
    Private WithEvents _Version As clsApplication_DataBase_Version = Nothing
    ''' <summary>
    ''' Created lazily by the Access property. Several members use _Acc directly and so depend on
    ''' Access having been read before; GetConnection does this at its start, so any connect attempt
    ''' meets that need.
    ''' </summary>
    Private WithEvents _Acc As Standard.Components.clsAccess = Nothing
    Private _User As clsUser = Nothing
    Private _Func As clsFunctions = Nothing
    Private _Parameter As clsApplication_DataBase_Parameter = Nothing
    Private _MainWindow As IWin32Window = Nothing
    ''' <summary>
    ''' Assigning Nothing to an Integer gives 0. This value is passed as the command timeout to
    ''' almost every query the class runs.
    ''' </summary>
    Private _CommandTimeOut As Integer = Nothing
    ''' <summary>
    ''' Number of connect attempts in GetConnection, with 200 ms between failed ones. With 20 there
    ''' are up to 19 pauses, so about 3.8 s of waiting. A value of 0 or 1 still makes exactly one
    ''' attempt.
    ''' </summary>
    Private _MaxTryConnectDataBase As Integer = 20
    Private _ConnectionType As clsEnums.eConnectionType = Nothing
    Private _DataBasePath As String = ""
    Private _DataBaseName As String = ""
    Private _ConnectionString As String = ""
    Private _GUID_DataBase As String = ""
    Private _Hostname As String = ""
    ''' <summary>
    ''' Set from the live connection after each connect and reset by ClearConnection. It selects the
    ''' SQL dialect used in Schema, the limits, SetDataBaseName, CheckTempTable and BackupDataBase.
    ''' </summary>
    Private _DBMS As Enums.eDBMS = Nothing
    ''' <summary>
    ''' With the Home or Professional type, GetConnection (when checks are on) only accepts a server
    ''' DBMS running on the local machine.
    ''' </summary>
    Private _AppType As clsEnums.eAppType = clsEnums.eAppType.Server
    Private _DBVersion As String = ""
    Private _AppTitle As String = ""
    Private _FileLock As Boolean = False
    Private _InUse As Boolean = False
    ''' <summary>
    ''' 0 (the value of Nothing) means unset. The ApplicationTableVersion getter then puts its
    ''' built-in default in place.
    ''' </summary>
    Private _ApplicationTableVersion As Integer = Nothing
    Private _MinTableVersion As Integer = Nothing
    ''' <summary>
    ''' Gates the whole validation and repair block in GetConnection. It is off by default, so
    ''' connections are then only retried, type-checked and opened.
    ''' </summary>
    Private _DoDataBaseChecks As Boolean = False

    ''' <summary>
    ''' Typed Object so one field can hold any provider's connection. Members such as .State and
    ''' .Open are called late-bound.
    ''' </summary>
    Private _OleDBConnection As Object = Nothing
    Private _OleDBTransaction As Object = Nothing

    ''' <summary>
    ''' Cache for ExistField, keyed by lower-case "table:field". It holds negative results too and
    ''' is cleared by ResetExistFields on connect and close.
    ''' </summary>
    Private _ExistFields As New Generic.Dictionary(Of String, Boolean)
    Public Property EnableTraceLog As Boolean = False

    Public Property User As clsUser
        Get
            Return _User
        End Get
        Set(value As clsUser)
            _User = value
        End Set
    End Property

    Public Property MainWindow As IWin32Window
        Get
            Return _MainWindow
        End Get
        Set(value As IWin32Window)
            _MainWindow = value
        End Set
    End Property

    ''' <summary>
    ''' The shared parameter helper gets the current connection and transaction on every read.
    ''' Callers should read the property each time rather than keep the object, so a later reconnect
    ''' or new transaction reaches it.
    ''' </summary>
    Public ReadOnly Property Parameter As clsApplication_DataBase_Parameter
        Get
            If _Parameter Is Nothing Then
                _Parameter = New clsApplication_DataBase_Parameter
            End If
            _Parameter.OleDBConnection = _OleDBConnection
            _Parameter.OleDBTransaction = _OleDBTransaction
            Return _Parameter
        End Get
    End Property

    Public ReadOnly Property IsServerDataBase As Boolean
        Get
            Select Case DBMS
                Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Reports whether the database holds no data. It is True as soon as tblDaten or tblTrash is
    ''' missing, and False as soon as any listed table has a row. Optional tables are counted only
    ''' when they exist. Uses _Acc directly.
    ''' </summary>
    Public ReadOnly Property IsEmptyDataBase As Boolean
        Get
            If Me._Acc.ExistTable(_OleDBConnection, "tblDaten", Nothing, False) = False Then
                Return True
            End If
            If Me._Acc.ExistTable(_OleDBConnection, "tblTrash", Nothing, False) = False Then
                Return True
            End If
            If Me._Acc.DCount(_OleDBConnection, "*", "tblDaten", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                Return False
            End If
            If Me._Acc.DCount(_OleDBConnection, "*", "tblTrash", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                Return False
            End If
            If Me._Acc.ExistTable(_OleDBConnection, "tblDatenZusatz", Nothing, False) Then
                If Me._Acc.DCount(_OleDBConnection, "*", "tblDatenZusatz", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                    Return False
                End If
            End If
            If Me._Acc.ExistTable(_OleDBConnection, "tblDetails", Nothing, False) Then
                If Me._Acc.DCount(_OleDBConnection, "*", "tblDetails", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                    Return False
                End If
            End If
            If Me._Acc.ExistTable(_OleDBConnection, "tblDatenAnzahl", Nothing, False) Then
                If Me._Acc.DCount(_OleDBConnection, "*", "tblDatenAnzahl", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                    Return False
                End If
            End If
            ' These tables are counted without an existence check, so the property relies on them
            ' being present whenever tblDaten and tblTrash exist.
            If Me._Acc.DCount(_OleDBConnection, "*", "tblBeobachter", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                Return False
            End If
            If Me._Acc.DCount(_OleDBConnection, "*", "tblSammlung", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                Return False
            End If
            If Me._Acc.DCount(_OleDBConnection, "*", "tblHerkunft", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                Return False
            End If
            If Me._Acc.DCount(_OleDBConnection, "*", "tblAtlas", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                Return False
            End If
            If Me._Acc.DCount(_OleDBConnection, "*", "tblGeometrie", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                Return False
            End If
            If Me._Acc.ExistTable(_OleDBConnection, "tblGeometrieDetails", Nothing, False) Then
                If Me._Acc.DCount(_OleDBConnection, "*", "tblGeometrieDetails", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                    Return False
                End If
            End If
            If Me._Acc.ExistTable(_OleDBConnection, "tblFFHBewertung", Nothing, False) Then
                If Me._Acc.DCount(_OleDBConnection, "*", "tblFFHBewertung", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                    Return False
                End If
            End If
            If Me._Acc.ExistTable(_OleDBConnection, "tblFFHLRTBewertung", Nothing, False) Then
                If Me._Acc.DCount(_OleDBConnection, "*", "tblFFHLRTBewertung", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                    Return False
                End If
            End If
            ' Only committed imports count: a running import's own record (Flag_Commit 0) brought no data yet.
            If Me._Acc.ExistTable(_OleDBConnection, "tblImporte", Nothing, False) Then
                If Me._Acc.DCount(_OleDBConnection, "*", "tblImporte", "Flag_Commit <> 0", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                    Return False
                End If
            End If
            If Me._Acc.ExistTable(_OleDBConnection, "tblMonitoringDaten", Nothing, False) Then
                If Me._Acc.DCount(_OleDBConnection, "*", "tblMonitoringDaten", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                    Return False
                End If
            End If
            If Me._Acc.ExistTable(_OleDBConnection, "tblRegionen", Nothing, False) Then
                If Me._Acc.DCount(_OleDBConnection, "*", "tblRegionen", "", _CommandTimeOut, _OleDBTransaction, False) > 0 Then
                    Return False
                End If
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Each read copies the current connection, transaction, paths, versions, window and timeout
    ''' into the helper. ApplicationTableVersion and DataBaseName are read through their properties,
    ''' so the default version applies, and the first read may run a query to find the name.
    ''' </summary>
    Public ReadOnly Property Version As clsApplication_DataBase_Version
        Get
            If _Version Is Nothing Then
                _Version = New clsApplication_DataBase_Version
            End If
            With _Version
                .OleDBConnection = _OleDBConnection
                .OleDBTransaction = _OleDBTransaction
                .DataBasePath = _DataBasePath
                .ConnectionString = _ConnectionString
                .ApplicationTableVersion = ApplicationTableVersion
                .MinTableVersion = _MinTableVersion
                .DataBaseName = DataBaseName
                .MainWindow = _MainWindow
                .CommandTimeout = _CommandTimeOut
            End With
            Return _Version
        End Get
    End Property

    Public Property AppType As clsEnums.eAppType
        Get
            Return _AppType
        End Get
        Set(value As clsEnums.eAppType)
            _AppType = value
        End Set
    End Property
    Public Property AppTitle As String
        Get
            Return _AppTitle
        End Get
        Set(value As String)
            _AppTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Stored in the parameter table as "1" or "0". A missing or non-numeric value reads as False.
    ''' CBool makes "0" False and any other number True, e.g. "1" gives True.
    ''' </summary>
    Public Property DataMaintenanceRequired As Boolean
        Get
            Dim sTemp = ""
            sTemp = Me.Parameter.GetParameter(clsEnums.eParameter.DataMaintenanceRequired)
            If clsGlobalFunctions.IsNumber(sTemp) Then
                Return CBool(sTemp)
            End If
            Return False
        End Get
        Set(value As Boolean)
            Dim Wert As String = IIf(value, "1", "0")
            Me.Parameter.SetParameter(clsEnums.eParameter.DataMaintenanceRequired, Wert)
        End Set
    End Property

    Public Property DoDataBaseChecks As Boolean
        Get
            Return _DoDataBaseChecks
        End Get
        Set(value As Boolean)
            _DoDataBaseChecks = value
        End Set
    End Property
    Public Property MinTableVersion As Integer
        Get
            Return _MinTableVersion
        End Get
        Set(value As Integer)
            _MinTableVersion = value
        End Set
    End Property
    Public Property MaxTryConnectDataBase As Integer
        Get
            Return _MaxTryConnectDataBase
        End Get
        Set(value As Integer)
            _MaxTryConnectDataBase = value
        End Set
    End Property

    ''' <summary>
    ''' Lazy creation point for the clsAccess helper.
    ''' </summary>
    Private ReadOnly Property Access As Standard.Components.clsAccess
        Get
            If _Acc Is Nothing Then
                _Acc = New Standard.Components.clsAccess()
            End If
            Return _Acc
        End Get
    End Property
    Private ReadOnly Property Functions As clsFunctions
        Get
            If _Func Is Nothing Then
                _Func = New clsFunctions()
            End If
            Return _Func
        End Get
    End Property
    Public ReadOnly Property IsConnectionNothing As Boolean
        Get
            If Me._OleDBConnection Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gibt zurück, ob die Verbindung zur MultiBaseCS-Datenbank geöffnet ist
    ''' </summary>
    Public ReadOnly Property IsConnectionOpen() As Boolean
        Get
            If Me._OleDBConnection Is Nothing Then
                Return False
            End If
            ' Late-bound State comparison, which works for each provider connection type held in
            ' the field.
            If Me._OleDBConnection.State = ConnectionState.Open Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' True while a transaction object is held. It does not ask the server whether that transaction
    ''' is still active.
    ''' </summary>
    Public ReadOnly Property HasTransaction() As Boolean
        Get
            If Me._OleDBTransaction Is Nothing Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Returns the raw provider transaction or connection (which need not be OleDb, whatever the
    ''' name) so callers can run their own commands within this class's transaction.
    ''' </summary>
    Public ReadOnly Property OLEDBTransaction() As Object
        Get
            Return Me._OleDBTransaction
        End Get
    End Property
    Public ReadOnly Property OLEDBConnection() As Object
        Get
            Return Me._OleDBConnection
        End Get
    End Property

    ''' <summary>
    ''' Prefix put before table names in generated SQL. It is "dbo." only for SQL Server, so the
    ''' concatenation gives a bare name elsewhere. GetConnection moves SQL Server tables into dbo so
    ''' that this prefix matches them.
    ''' </summary>
    Public ReadOnly Property Schema As String
        Get
            Select Case Me._DBMS
                Case Enums.eDBMS.eSQLServer
                    Return "dbo."
            End Select
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Upper bound on how many IDs callers should put into one SQL ID list: 900 for Oracle, 5000
    ''' for all other DBMS.
    ''' </summary>
    Public ReadOnly Property MaxSQLListIDs As Integer
        Get
            Select Case Me._DBMS
                Case Enums.eDBMS.eOracle
                    Return 900
            End Select
            Return 5000
        End Get
    End Property
    ''' <summary>
    ''' Maximum SQL text length callers should build: 5000 for Access, 10000 for Oracle and all
    ''' others.
    ''' </summary>
    Public ReadOnly Property MaxQueryLength As Integer
        Get
            Select Case _DBMS
                Case Enums.eDBMS.eOracle
                    Return 10000
                Case Enums.eDBMS.eAccess
                    Return 5000
            End Select
            Return 10000
        End Get
    End Property
    Public Property FileLock As Boolean
        Get
            Return _FileLock
        End Get
        Set(value As Boolean)
            _FileLock = value
        End Set
    End Property
    ''' <summary>
    ''' Makes sure the user's temporary filter table exists before its name is returned. User must
    ''' be set beforehand.
    ''' </summary>
    Public ReadOnly Property FilterTable() As String
        Get
            Me.CheckTempTable(clsEnums.eTempTableType.FilterDaten)
            Return Me.User.FilterTableName
        End Get
    End Property
    ''' <summary>
    ''' Access uses the fixed table tblFilterOrte without any creation step. Other DBMS get the
    ''' user's own temporary table, created on demand by CheckTempTable.
    ''' </summary>
    Public ReadOnly Property FilterTableOrte() As String
        Get
            Select Case Me._DBMS
                Case Enums.eDBMS.eAccess
                    Return "tblFilterOrte"
            End Select
            Me.CheckTempTable(clsEnums.eTempTableType.FilterOrte)
            Return Me.User.FilterTableName_Orte
        End Get
    End Property
    Public Property GUID_DataBase() As String
        Get
            Return Me._GUID_DataBase
        End Get
        Set(ByVal Value As String)
            Me._GUID_DataBase = Value
        End Set
    End Property
    Public ReadOnly Property DBMS() As Enums.eDBMS
        Get
            Return Me._DBMS
        End Get
    End Property
    ''' <summary>
    ''' Uses _Acc directly, so Access must have been created first.
    ''' </summary>
    Public ReadOnly Property DBMSText() As String
        Get
            Return Me._Acc.DBMSText(DBMS)
        End Get
    End Property

    Public Property DBVersion() As String
        Get
            Return Me._DBVersion
        End Get
        Set(ByVal Value As String)
            Me._DBVersion = Value
        End Set
    End Property

    Public Property ConnectionType() As clsEnums.eConnectionType
        Get
            Return Me._ConnectionType
        End Get
        Set(ByVal Value As clsEnums.eConnectionType)
            Me._ConnectionType = Value
        End Set
    End Property

    Public ReadOnly Property DataBasePath() As String
        Get
            Return Me._DataBasePath
        End Get
    End Property

    Public ReadOnly Property ConnectionString() As String
        Get
            Return Me._ConnectionString
        End Get
    End Property

    ''' <summary>
    ''' The host "(localdb)" names a local SQL Server LocalDB instance, so it maps to this
    ''' computer's name. For PostgreSQL, _Hostname may carry a ":port" suffix added by
    ''' RefreshConnetionData.
    ''' </summary>
    Public ReadOnly Property DataBaseMachineName() As String
        Get
            If Me._Hostname.ToLower.Trim = "(localdb)" Then
                Return Environment.MachineName
            Else
                Return Me._Hostname
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gibt true zurück, wenn der Hostname des Datenbank-Servers mit einem der lokalen Namen oder Ip-Adressen übereinstimmt, ansonsten false
    ''' </summary>
    Public ReadOnly Property IsDataBaseMachineLocal As Boolean
        Get
            Dim HostName As String = DataBaseMachineName
            If HostName.Contains(":") Then
                HostName = HostName.Substring(0, HostName.IndexOf(":"))
            End If
            If HostName.Trim.ToLower.Contains("localhost") Then
                Return True
            End If
            If HostName.Trim.ToLower.Contains("127.0.0.1") Then
                Return True
            End If
            If HostName.Trim.ToLower = Environment.MachineName.Trim.ToLower Then
                Return True
            End If
            ' DNS lookup of this computer's own name. Its address list gives the IP forms under
            ' which a local server could be named.
            Dim Hosts = System.Net.Dns.GetHostEntry(System.Windows.Forms.SystemInformation.ComputerName.ToString).AddressList
            If Hosts.Length > 0 Then
                Dim oIp As System.Net.IPAddress
                For i As Integer = 0 To Hosts.Length - 1
                    oIp = CType(Hosts.GetValue(i), System.Net.IPAddress)
                    If HostName.Trim.ToLower.Contains(oIp.ToString) Then
                        Return True
                    End If
                Next
            End If
            Return False
        End Get
    End Property
    Public Property CommandTimeOut() As Integer
        Get
            Return Me._CommandTimeOut
        End Get
        Set(ByVal Value As Integer)
            Me._CommandTimeOut = Value
        End Set
    End Property

    Public Property InUse() As Boolean
        Get
            Return Me._InUse
        End Get
        Set(ByVal Value As Boolean)
            Me._InUse = Value
        End Set
    End Property

    ''' <summary>
    ''' Gibt die Tabellen-Versionsnummer der aktuellen Datenbank zurück, bzw. legt sie fest
    ''' </summary>
    Public Property DataBaseTableVersion() As Integer
        Get
            Return Me.Parameter.TableVersion
        End Get
        Set(ByVal Value As Integer)
            Me.Parameter.TableVersion = Value
        End Set
    End Property

    ''' <summary>
    ''' Gibt die benötigte Version der Tabellen-Struktur zurück.
    ''' </summary>
    Public Property ApplicationTableVersion() As Integer
        Get
            ' A stored 0 counts as unset, so setting the property to 0 makes the next read return
            ' 430 again.
            If _ApplicationTableVersion = Nothing Then
                _ApplicationTableVersion = 430
            End If
            Return _ApplicationTableVersion
        End Get
        Set(ByVal Value As Integer)
            _ApplicationTableVersion = Value
        End Set
    End Property
    ''' <summary>
    ''' Removes the port from DataBaseNameWithInstance by cutting from the first colon up to the
    ''' next backslash. Example: "pg01:5433\mb" gives "pg01\mb". It relies on a backslash after the
    ''' colon, which DataBaseNameWithInstance adds whenever the instance part is not empty.
    ''' </summary>
    Public ReadOnly Property DataBaseNameWithInstanceWithoutPort As String
        Get
            Dim sTemp As String = ""
            Dim iPos1, iPos2 As Integer
            iPos1 = 0
            iPos2 = 0
            sTemp = DataBaseNameWithInstance
            If sTemp.Contains(":") Then
                iPos1 = sTemp.IndexOf(":")
                iPos2 = sTemp.IndexOf("\", iPos1)
                sTemp = sTemp.Substring(0, iPos1) & sTemp.Substring(iPos2)
            End If
            Return sTemp
        End Get
    End Property
    ''' <summary>
    ''' For server DBMS, builds "instance\database". Example: SQL Server instance "HOST\SQLEXPRESS"
    ''' and database "mb" give "HOST\SQLEXPRESS\mb". An empty instance gives the database name
    ''' alone. File-based databases return their path. Each read may run server queries through
    ''' Instance and DataBaseName.
    ''' </summary>
    Public ReadOnly Property DataBaseNameWithInstance As String
        Get
            Dim sTemp As String = ""
            Select Case DBMS
                Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL
                    sTemp = Instance
                    If Not sTemp.Trim = "" Then
                        If Not sTemp.EndsWith("\") Then sTemp &= "\"
                    End If
                    sTemp &= DataBaseName
                    Return sTemp
            End Select
            Return Me._DataBasePath
        End Get
    End Property
    Public Function GetPostgreSQLDBName(Username As String, Password As String) As String
        Dim Connection As New System.Text.StringBuilder

        If DBMS <> Enums.eDBMS.ePostGreSQL Then Return ""

        Dim udlData As New Standard.Components.clsUDLData

        udlData.FromConnection(_OleDBConnection)

        Connection.Append("postgresql://")
        Connection.Append(Uri.EscapeDataString(If(Username, "")) & ":")
        Connection.Append(Uri.EscapeDataString(If(Password, "")))
        Connection.Append("@127.0.0.1")
        If udlData.DataSource.Contains(":") Then
            ' The substring starts at the colon, so it already includes it, e.g. ":5433". Without
            ' a port in the source, 5432 is used.
            Connection.Append(udlData.DataSource.Substring(udlData.DataSource.IndexOf(":")))
        Else
            Connection.Append(":5432")
        End If

        Connection.Append("/")
        Connection.Append(udlData.InitialCatalog)
        Return Connection.ToString
    End Function
    ''' <summary>
    ''' Filled lazily by SetDataBaseName when empty, and returned trimmed. For a DBMS that
    ''' SetDataBaseName does not handle, it stays empty and each read tries again.
    ''' </summary>
    Public ReadOnly Property DataBaseName As String
        Get
            If Me._DataBaseName.Trim = "" Then
                SetDataBaseName()
            End If
            Return Me._DataBaseName.Trim
        End Get
    End Property
    ''' <summary>
    ''' Server part of the connection, built per DBMS. PostgreSQL gives "host:port", with the port
    ''' from the server and the UDL instance name as fallback. SQL Server gives
    ''' SERVERPROPERTY('ServerName'), e.g. "HOST\INSTANCE". Oracle gives "host\instance" from the
    ''' UDL data. All others give "".
    ''' </summary>
    Public ReadOnly Property Instance As String
        Get
            Dim sInstance As String
            Select Case DBMS
                Case Enums.eDBMS.ePostGreSQL
                    Dim Server As String
                    Dim udlData As New Standard.Components.clsUDLData

                    udlData.FromConnection(_OleDBConnection)
                    Server = ""
                    If Server.Trim = "" Then Server = udlData.HostName
                    If Not Server.Trim = "" Then
                        If Not Server.EndsWith(":") Then Server &= ":"
                    End If
                    sInstance = NZ(Access.ExecuteScalar(_OleDBConnection, "SELECT inet_server_port()", _CommandTimeOut, _OleDBTransaction, True), "").ToString
                    If sInstance.Trim = "" Then sInstance = udlData.InstanceName
                    Return Server & sInstance
                Case Enums.eDBMS.eSQLServer
                    sInstance = NZ(Access.ExecuteScalar(_OleDBConnection, "SELECT SERVERPROPERTY ('ServerName')", _CommandTimeOut, _OleDBTransaction, True), "").ToString
                    Return sInstance

                Case Enums.eDBMS.eOracle
                    Dim Server As String
                    Dim udlData As New Standard.Components.clsUDLData

                    udlData.FromConnection(_OleDBConnection)
                    Server = ""
                    If Server.Trim = "" Then Server = udlData.HostName
                    If Not Server.Trim = "" Then
                        If Not Server.EndsWith("\") Then Server &= "\"
                    End If
                    sInstance = ""
                    If sInstance.Trim = "" Then sInstance = udlData.InstanceName
                    Return Server & sInstance

            End Select
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Öffnet die Verbindung zur MultiBaseCS-Datenbank
    ''' </summary>
    Public Function OpenConnection() As Boolean
        If Me.IsConnectionNothing Then
            Return False
        End If
        If OLEDBConnection Is Nothing Then
            Return False
        End If
        If IsConnectionOpen = False Then
            _OleDBConnection.Open()
        End If
        Return True
    End Function
    ''' <summary>
    ''' Forgets the connection entirely: the identifying fields are reset, the connection is closed
    ''' through the helper, and both references are dropped. Unlike RollbackTransaction, no
    ''' transaction event is raised.
    ''' </summary>
    Public Sub ClearConnection()
        Me._DataBasePath = ""
        Me._DataBaseName = ""
        Me._ConnectionString = ""
        Me._GUID_DataBase = ""
        Me._DBMS = Nothing
        Me._DBVersion = ""
        Me._InUse = False
        If Not Access Is Nothing Then
            If Not Me._OleDBConnection Is Nothing Then Me._Acc.CloseConnection(_OleDBConnection)
        End If
        _OleDBConnection = Nothing
        _OleDBTransaction = Nothing
    End Sub
    ''' <summary>
    ''' Closes but keeps the connection object, so OpenConnection or BeginTransaction can reopen it.
    ''' The field cache is cleared, so the next ExistField asks the database again.
    ''' </summary>
    Public Sub CloseConnection()
        If Not Me._OleDBConnection Is Nothing Then Me._OleDBConnection.Close()
        ResetExistFields()
    End Sub

    ''' <summary>
    ''' Disposes the connection according to its provider type and drops the reference. An object of
    ''' any other type is left in place. GC.Collect then forces a full garbage collection.
    ''' </summary>
    Public Sub DisposeConnection()
        If _OleDBConnection Is Nothing Then
            Exit Sub
        End If
        If TypeOf (_OleDBConnection) Is SqlClient.SqlConnection Then
            CType(_OleDBConnection, SqlClient.SqlConnection).Dispose()
            _OleDBConnection = Nothing
        ElseIf TypeOf (_OleDBConnection) Is OleDb.OleDbConnection Then
            CType(_OleDBConnection, OleDb.OleDbConnection).Dispose()
            _OleDBConnection = Nothing
        ElseIf TypeOf (_OleDBConnection) Is Npgsql.NpgsqlConnection Then
            CType(_OleDBConnection, Npgsql.NpgsqlConnection).Dispose()
            _OleDBConnection = Nothing
        ElseIf TypeOf (_OleDBConnection) Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            CType(_OleDBConnection, Oracle.ManagedDataAccess.Client.OracleConnection).Dispose()
            _OleDBConnection = Nothing
        ElseIf TypeOf (_OleDBConnection) Is SqlServerCe.SqlCeConnection Then
            CType(_OleDBConnection, SqlServerCe.SqlCeConnection).Dispose()
            _OleDBConnection = Nothing
        End If
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Only one transaction is kept: if one already exists, True is returned and nothing nests.
    ''' With no connection object, Exit Function returns the default False. A closed connection is
    ''' opened first.
    ''' </summary>
    Public Function BeginTransaction() As Boolean
        If Me.HasTransaction Then
            Return True
        End If
        If IsConnectionNothing Then
            Exit Function
        End If
        If Not Me.IsConnectionOpen Then
            Me.OpenConnection()
        End If
        Me._OleDBTransaction = Me._Acc.BeginTransaction(_OleDBConnection)
        Return True
    End Function
    ''' <summary>
    ''' Without a transaction this returns False and raises no event. Otherwise it rolls back, drops
    ''' the reference and raises Transaction_Rollback. Both connect methods call it first, so
    ''' uncommitted work on the old connection is discarded before the switch.
    ''' </summary>
    Public Function RollbackTransaction() As Boolean
        If Me.HasTransaction = False Then
            Exit Function
        End If
        If Not _OleDBTransaction Is Nothing Then
            Access.Rollback(_OleDBTransaction)
            _OleDBTransaction = Nothing
        End If
        RaiseEvent Transaction_Rollback()
        Return True
    End Function
    ''' <summary>
    ''' Mirrors RollbackTransaction: False without a transaction; otherwise it commits, drops the
    ''' reference and raises Transaction_Commit.
    ''' </summary>
    Public Function CommitTransaction() As Boolean
        If Me.HasTransaction = False Then
            Exit Function
        End If
        If Not _OleDBTransaction Is Nothing Then
            Access.Commit(_OleDBTransaction)
            _OleDBTransaction = Nothing
        End If
        RaiseEvent Transaction_Commit()
        Return True
    End Function
    ''' <summary>
    ''' Erstellt eine Verbindung zu einer MultiBaseCS-Datenbank mit der angegebenen ConnectionString.
    ''' </summary>
    ''' <param name="NewConnectionString">Verbindungszeichenfolge der Datenbank, die geöffnet werden soll.</param>
    ''' <param name="ShowError">Fehlermeldungen anzeigen, wenn keine Verbindung hergestellt werden kann.</param>
    ''' <param name="ErrorMsg">Enthält die Fehlermeldung, wenn keine Verbindung hergestellt werden konnte.</param>
    Public Sub ConnectDataBaseConnectionString(ByVal NewConnectionString As String, ByRef ErrorMsg As String, ByVal ShowError As Boolean, ByVal ThrowError As Boolean, ByVal SetOracleToCI As Boolean)
        ' Flow: roll back any transaction, obtain a new connection through GetConnection, and only
        ' on success close the old connection, take over the new one, refresh the derived state
        ' and raise the change events. On failure the old connection stays in place.
        Dim sErrorMsg As String = ""
        Try
            Me.RollbackTransaction()
            ' An empty file name makes GetConnection use the connection string. GetConnection
            ' returns an open, checked connection, or Nothing with a message in sErrorMsg.
            Dim oCnn As Object = Me.GetConnection("", NewConnectionString, sErrorMsg, SetOracleToCI)
            If oCnn Is Nothing Then
                ErrorMsg = sErrorMsg
                If ShowError Then
                    MessageBox.Show(sErrorMsg, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                ' The old connection is closed but not disposed before its reference is replaced.
                Me.CloseConnection()
                Me._OleDBConnection = oCnn
                Me._OleDBTransaction = Nothing
                _Acc.OpenConnection(_OleDBConnection)
                ' The DBMS is read from the live connection, not parsed from the string.
                Me._DBMS = Me._Acc.DBMS(_OleDBConnection)
                ' With the path empty, SetDataBaseName yields an empty name for Access and SQL
                ' Server Compact connections opened this way.
                _DataBasePath = ""
                _ConnectionString = NewConnectionString
                RefreshConnetionData()
                ResetExistFields()
                SetDataBaseName()
                ' Events come last, so handlers already see the new connection, DBMS and database
                ' name.
                RaiseEvent AdminCheck()
                RaiseEvent DataBase_Changed()
            End If
        Catch ex As Exception
            ' ErrorMsg is set on every exception. The exception is rethrown only when ThrowError is
            ' True; otherwise ShowError shows why the connection failed.
            ErrorMsg = ex.Message
            If ThrowError Then
                Throw New Exception("Die Verbindung mit der MultiBaseCS Datenbank konnte nicht hergestellt werden.", ex)
            End If
            If ShowError Then MessageBox.Show(ErrorMsg, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
    ''' <summary>
    ''' Takes the host name from the connection. For PostgreSQL it appends the server's port when
    ''' the host has none yet, e.g. "pg01" and port 5433 give "pg01:5433", which
    ''' IsDataBaseMachineLocal later strips again.
    ''' </summary>
    Private Sub RefreshConnetionData()
        Dim udlData As New Standard.Components.clsUDLData
        Dim ServerPort As String

        udlData.FromConnection(_OleDBConnection)
        Me._Hostname = udlData.HostName
        Select Case _Acc.DBMS(_OleDBConnection)
            Case Enums.eDBMS.ePostGreSQL
                ServerPort = NZ(Access.ExecuteScalar(_OleDBConnection, "SELECT inet_server_port()", _CommandTimeOut, _OleDBTransaction, True), "").ToString
                If ServerPort.Trim <> "" And Not Me._Hostname.Contains(":") Then
                    Me._Hostname &= ":" & ServerPort
                End If
        End Select
    End Sub

    ''' <summary>
    '''     Erstellt eine Verbindung zu einer MultiBaseCS-Datenbank.
    ''' </summary>
    ''' <param name="NewDataBasePath">Datenbankpfad, der geöffnet werden soll.</param>
    ''' <param name="ShowError">Fehlermeldungen anzeigen, wenn keine Verbindung hergestellt werden kann.</param>
    ''' <param name="ErrorMsg">Enthält die Fehlermeldung, wenn keine Verbindung hergestellt werden konnte.</param>
    Public Sub ConnectDataBase(
                            ByVal NewDataBasePath As String,
                            Optional ByVal Force As Boolean = False,
                            Optional ByVal ShowError As Boolean = True,
                            Optional ByRef ErrorMsg As String = "",
                            Optional ByVal SetOracleToCI As Boolean = True)
        ' Returns without any message when the file does not exist, or when the same path
        ' (compared case-insensitively) is already connected and Force is False. Unlike the
        ' connection-string variant, every exception is wrapped and rethrown, whatever ShowError
        ' is.
        Dim sErrorMsg As String = ""
        Dim oCnn As Object = Nothing
        Try
            If Not System.IO.File.Exists(NewDataBasePath) Then
                Exit Sub
            End If
            If NewDataBasePath.Trim.ToLower = _DataBasePath.Trim.ToLower And Force = False Then
                Exit Sub
            End If
            RollbackTransaction()

            ' An empty connection string makes GetConnection connect through the file.
            oCnn = Me.GetConnection(NewDataBasePath, "", sErrorMsg, SetOracleToCI)
            If oCnn Is Nothing Then
                ErrorMsg = sErrorMsg
                If ShowError Then
                    MessageBox.Show(sErrorMsg, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                ' Same takeover order as in ConnectDataBaseConnectionString: close the old
                ' connection, then set the connection, DBMS and path.
                Me.CloseConnection()
                Me._OleDBConnection = oCnn
                Me._OleDBTransaction = Nothing
                _Acc.OpenConnection(_OleDBConnection)
                Me._DBMS = Me._Acc.DBMS(_OleDBConnection)
                _DataBasePath = NewDataBasePath
                _ConnectionString = ""

                Dim udlMultiBaseCS As New Standard.Components.clsUDLData
                ' The connection string is rebuilt from the file's data, so ConnectionString is
                ' filled for file connections too.
                udlMultiBaseCS.FromData(NewDataBasePath)
                _ConnectionString = udlMultiBaseCS.ConnectionString(False, False)
                RefreshConnetionData()
                ResetExistFields()
                SetDataBaseName()
                RaiseEvent AdminCheck()
                RaiseEvent DataBase_Changed()
            End If
        Catch ex As Exception
            Throw New Exception("Die Verbindung mit der MultiBaseCS Datenbank konnte nicht hergestellt werden.", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Finds the database name per DBMS: DB_NAME() on SQL Server, current_database() on PostgreSQL,
    ''' the upper-case schema user on Oracle, and the file name of the path for Access and SQL
    ''' Server Compact (e.g. "...\mb.sdf" gives "mb.sdf"). Any other DBMS leaves the field
    ''' unchanged.
    ''' </summary>
    Private Sub SetDataBaseName()
        Select Case Me._DBMS
            Case Enums.eDBMS.eSQLServer
                _DataBaseName = Access.ExecuteScalar(_OleDBConnection, "SELECT DB_NAME() AS DataBaseName", _CommandTimeOut, _OleDBTransaction, False)
            Case Enums.eDBMS.eSQLServerCompact
                _DataBaseName = System.IO.Path.GetFileName(_DataBasePath)
            Case Enums.eDBMS.ePostGreSQL
                _DataBaseName = Access.ExecuteScalar(_OleDBConnection, "SELECT current_database() AS DataBaseName", _CommandTimeOut, _OleDBTransaction, False)
            Case Enums.eDBMS.eOracle
                Dim sTemp = Standard.Components.clsGlobalFunctions.NZ(Access.ExecuteScalar(_OleDBConnection, "SELECT USERNAME FROM user_users", _CommandTimeOut, _OleDBTransaction, False), "").ToString
                _DataBaseName = sTemp.ToUpper
            Case Enums.eDBMS.eAccess
                _DataBaseName = System.IO.Path.GetFileName(_DataBasePath)
        End Select
    End Sub
    ''' <summary>
    ''' Shared connect routine. It decrypts the connection string; if the string is not empty it
    ''' connects through properties parsed from it, otherwise through the file. It retries, accepts
    ''' only five DBMS and opens the connection. When DoDataBaseChecks is on, it also validates and
    ''' repairs the schema. It returns the open connection, or Nothing with ErrorMsg set.
    ''' </summary>
    Private Function GetConnection(ByVal FileName As String, ByVal ConnectionString As String, Optional ByRef ErrorMsg As String = "", Optional ByVal SetOracleToCI As Boolean = True) As Object
        Dim oConnect As Object = Nothing
        Dim lCounter As Integer = 0
        Dim sDBInstance As String = ""
        Dim sTemp As String = ""
        Dim sCreateIndexSQL As String = ""
        Dim ConProp As Standard.Controls.DataBaseConnectionProperties = Nothing
        Dim UDLData As Standard.Components.clsUDLData
        Dim dstData As DataSet
        ErrorMsg = ""
        ' The decrypt step also runs for the empty string that the file path passes in.
        ConnectionString = Access.ConnectionString_Decrypt(ConnectionString.Trim)
        If Not ConnectionString.Trim = "" Then
            UDLData = New Standard.Components.clsUDLData
            UDLData.FromConnectionString(ConnectionString)

            ConProp = New Standard.Controls.DataBaseConnectionProperties
            With ConProp
                .ServerName = UDLData.DataSource
                .IntegratedSecurity = UDLData.IntegratedSecurity
                .InitialCatalog = UDLData.InitialCatalog
                .Password = UDLData.Password
                .UserID = UDLData.UserID
                .DBMS = UDLData.DBMS
                .AttachDBFilename = UDLData.AttachDBFilename
            End With
        End If
        ' Retry trace with the default of 20: attempts 1 to 19 each wait 200 ms after a failure,
        ' attempt 20 ends the loop whatever its result, and a success ends it at once.
        Do
            If Not ConProp Is Nothing Then
                oConnect = Access.ConnectDataBase_Properties(ConProp, SetOracleToCI)
            Else
                oConnect = Access.ConnectDataBase_File(FileName, "", SetOracleToCI, False)
            End If
            lCounter += 1
            If lCounter >= Me._MaxTryConnectDataBase Then
                Exit Do
            Else
                If oConnect Is Nothing Then
                    System.Threading.Thread.Sleep(200)
                End If
            End If
        Loop Until Not oConnect Is Nothing
        If oConnect Is Nothing Then
            ErrorMsg = "Es konnte keine Verbindung zur angegebenen MultiBaseCS-Datenbank hergestellt werden."
            Return Nothing
        End If
        ' Any other DBMS, such as MySQL, is rejected here even though the connection was made.
        Select Case _Acc.DBMS(oConnect)
            Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eSQLServerCompact
                ' OK
            Case Else
                ErrorMsg = "Dieses Datenbanksystem kann nicht für MultiBaseCS verwendet werden."
                Return Nothing
        End Select
        Access.OpenConnection(oConnect)
        If _DoDataBaseChecks Then
            ' The schema check in Functions must accept the database before any repair below runs.
            If Functions.IsMultiBaseCSDataBase(oConnect, FileName, Nothing) = False Then
                ErrorMsg = "Die angegebene Datenbank ist keine MultiBaseCS-Datenbank."
                Return Nothing
            End If
            Select Case Me._AppType
                Case clsEnums.eAppType.Home, clsEnums.eAppType.Professional
                    Select Case Access.DBMS(oConnect)
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                            sDBInstance = ""
                            Select Case Access.DBMS(oConnect)
                                Case Enums.eDBMS.eSQLServer
                                    ' Uses a fixed 30-second timeout instead of _CommandTimeOut.
                                    sDBInstance = Access.ExecuteScalar(oConnect, "SELECT SERVERPROPERTY ('MachineName')", 30, Nothing, True)
                                Case Enums.eDBMS.eOracle
                                    UDLData = New Standard.Components.clsUDLData
                                    UDLData.FromConnection(oConnect)
                                    sDBInstance = UDLData.HostName
                                Case Enums.eDBMS.ePostGreSQL
                                    UDLData = New Standard.Components.clsUDLData
                                    UDLData.FromConnection(oConnect)
                                    sDBInstance = UDLData.HostName
                            End Select
                            If (Not sDBInstance.Trim.ToLower.Contains(Environment.MachineName.Trim.ToLower)) AndAlso (Not sDBInstance.Trim.ToLower.Contains("localhost")) AndAlso (Not sDBInstance.Trim.ToLower.Contains("local")) AndAlso (Not sDBInstance.Trim.ToLower.Contains("127.0.0.1")) Then
                                ErrorMsg = "Eine Verbindung zu Netzwerk-Datenbank-Servern ist mit dieser MultiBaseCS-Edition nicht möglich."
                                Return Nothing
                            End If
                    End Select
            End Select
            ' On SQL Server, each table in a schema other than dbo is moved to dbo with
            ' sp_ChangeObjectOwner, so that the "dbo." prefix from Schema finds it. Single quotes
            ' in the names are doubled for the string literal.
            Select Case Access.DBMS(oConnect)
                Case Enums.eDBMS.eSQLServer
                    dstData = _Acc.GetDataSet(oConnect, "SELECT sys.tables.name AS TableName, sys.schemas.name AS SchemaName FROM sys.tables INNER JOIN sys.schemas ON sys.tables.schema_id = sys.schemas.schema_id WHERE sys.schemas.name <> 'dbo'", _CommandTimeOut, False, Nothing, True, 0)
                    For Each drwSysTable As DataRow In dstData.Tables(0).Rows
                        If NZ(drwSysTable("SchemaName"), "").ToString.Trim = "" Then
                            Continue For
                        End If
                        If NZ(drwSysTable("TableName"), "").ToString.Trim = "" Then
                            Continue For
                        End If
                        _Acc.Execute(oConnect, "exec sp_ChangeObjectOwner '[" & NZ(drwSysTable("SchemaName"), "").ToString.Replace("'", "''") & "]." & NZ(drwSysTable("TableName"), "").ToString.Replace("'", "''") & "', 'dbo';", _CommandTimeOut, Nothing, True)
                    Next
            End Select
            ' Adds the composite index Index_Error to tblErrorLog when neither Index_Error nor
            ' I_Error exists. Statement text is built only for SQL Server Compact, SQL Server and
            ' Oracle.
            If Access.ExistTable(oConnect, "tblErrorLog", Nothing, False) Then
                If Not Access.ExistIndexByName(oConnect, "tblErrorLog", "Index_Error", 0, Nothing) And Not Access.ExistIndexByName(oConnect, "tblErrorLog", "I_Error", 0, Nothing) Then
                    Dim multiIndex As New Tables.clsMultiIndex(310, "Index_Error", "tblErrorLog", "AppVersion ASC, ErrDescription ASC, ErrSource ASC, Procedur ASC", Nothing)
                    Select Case Access.DBMS(oConnect)
                        Case Enums.eDBMS.eSQLServerCompact
                            sCreateIndexSQL = "CREATE NONCLUSTERED INDEX [" & multiIndex.Name & "] ON [" & multiIndex.TableName & "] (" & multiIndex.MultiIndexSQL & ")"
                        Case Enums.eDBMS.eSQLServer
                            sCreateIndexSQL = "CREATE NONCLUSTERED INDEX [" & multiIndex.Name & "] ON " & Me.Schema & "[" & multiIndex.TableName & "] (" & multiIndex.MultiIndexSQL & ") WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]"
                        Case Enums.eDBMS.eOracle
                            sCreateIndexSQL = "CREATE INDEX " & multiIndex.Name & " ON " & Me.Schema & multiIndex.TableName & " (" & multiIndex.MultiIndexSQL & ")"
                    End Select
                    Access.Execute(oConnect, sCreateIndexSQL, 0, Nothing, True)
                End If
            End If

            ' Moves a Bundesland value from row ID=1 of tblSysParameter into tblParameter,
            ' inserting or updating, and then sets the source to 0 so later connects skip this.
            ' Example: 9 becomes Wert 9 in the Bundesland parameter row. A NULL or 0 value changes
            ' nothing.
            If Access.ExistTable(oConnect, "tblSysParameter", Nothing, False) Then
                sTemp = NZ(Access.DLookup(oConnect, "Bundesland", "tblSysParameter", "ID=1", 0, Nothing, True), "0")
                If clsGlobalFunctions.IsNumber(sTemp.Trim) Then
                    If CInt(sTemp) <> 0 Then
                        ' Concatenating the enum into SQL puts in its numeric value.
                        If Access.DCount(oConnect, "*", "tblParameter", "ID_Parameter=" & clsEnums.eParameter.Bundesland, 0, Nothing, True) = 0 Then
                            Access.Execute(oConnect, "INSERT INTO tblParameter (ID_Parameter, Parameter, Wert) VALUES (" & clsEnums.eParameter.Bundesland & ",'Bundesland'," & sTemp & ")", 0, Nothing, True)
                        Else
                            Access.Execute(oConnect, "UPDATE tblParameter SET Wert='" & sTemp & "' WHERE ID_Parameter=" & clsEnums.eParameter.Bundesland, 0, Nothing, True)
                        End If
                        Access.Execute(oConnect, "UPDATE tblSysParameter SET Bundesland=0 WHERE ID=1", 0, Nothing, True)
                    End If
                End If
            End If
        End If
        Return oConnect
    End Function
    ''' <summary>
    ''' These wrappers run on the current connection with the current timeout and inside the current
    ''' transaction, if there is one.
    ''' </summary>
    Public Function GetDataset(ByVal sSQL As String) As DataSet
        Return Access.GetDataSet(Me.OLEDBConnection, sSQL, Me.CommandTimeOut, False, Me.OLEDBTransaction, False, 0)
    End Function
    Public Function DCount(ByVal Expr As String, ByVal Domain As String, Optional ByVal Criteria As String = "") As Integer
        Return Access.DCount(OLEDBConnection, Expr, Domain, Criteria, CommandTimeOut, OLEDBTransaction, False)
    End Function
    Public Function DLookup(ByVal Expr As String, ByVal Domain As String, ByVal Criteria As String) As Object
        Return Access.DLookup(OLEDBConnection, Expr, Domain, Criteria, CommandTimeOut, OLEDBTransaction, False)
    End Function
    Public Function Execute(ByVal sSQL As String) As Integer
        Return Access.Execute(OLEDBConnection, sSQL, CommandTimeOut, OLEDBTransaction, True)
    End Function
    Public Function ExecuteScalar(ByVal sSQL As String) As Object
        Return Access.ExecuteScalar(OLEDBConnection, sSQL, CommandTimeOut, OLEDBTransaction, True)
    End Function

    ''' <summary>
    ''' Closed when no connection object is held; otherwise the provider's state as reported by the
    ''' helper.
    ''' </summary>
    Public Function ConnState() As ConnectionState
        If _OleDBConnection Is Nothing Then
            Return ConnectionState.Closed
        Else
            Return Access.GetConnState(_OleDBConnection)
        End If
    End Function
    Public Sub ResetExistFields()
        If Not Me._ExistFields Is Nothing Then
            Me._ExistFields.Clear()
        End If
    End Sub
    ''' <summary>
    ''' The first call for a pair queries the database and caches the result under lower-case
    ''' "table:field", e.g. "tbldaten:foo". Later calls, in any letter case, read the cache. A False
    ''' result stays cached, so a field added later reads False until ResetExistFields runs.
    ''' </summary>
    Public Function ExistField(ByVal TableName As String, ByVal FieldName As String) As Boolean
        If Me._ExistFields.ContainsKey(TableName.ToLower & ":" & FieldName.ToLower) = False Then
            Dim bExist As Boolean = Me._Acc.ExistField(_OleDBConnection, TableName, FieldName, _OleDBTransaction)
            Me._ExistFields.Add(TableName.ToLower & ":" & FieldName.ToLower, bExist)
        End If
        If Me._ExistFields.ContainsKey(TableName.ToLower & ":" & FieldName.ToLower) = False Then
            Return False
        Else
            Return Me._ExistFields.Item(TableName.ToLower & ":" & FieldName.ToLower)
        End If
    End Function
    ''' <summary>
    ''' Acts only on Oracle: drops the current user's global temporary tables whose creation time in
    ''' DBA_OBJECTS rounds to at least one day. An age of 0.4 days rounds to 0 and the table is
    ''' kept; 0.6 days rounds to 1 and it is dropped.
    ''' </summary>
    Public Sub DeleteTempTables()
        Dim sSQL As String = ""
        Dim dstSys As DataSet
        Dim arrList As New Generic.List(Of String)
        If _OleDBConnection Is Nothing Then
            Exit Sub
        End If
        Select Case DBMS
            Case Enums.eDBMS.eOracle
                sSQL = "SELECT USER_TABLES.TABLE_NAME FROM USER_TABLES INNER JOIN DBA_OBJECTS ON USER_TABLES.TABLE_NAME = DBA_OBJECTS.OBJECT_NAME AND DBA_OBJECTS.OBJECT_TYPE='TABLE' WHERE USER_TABLES.TEMPORARY='Y' AND ROUND((SYSDATE) - DBA_OBJECTS.CREATED) <> 0"
                dstSys = _Acc.GetDataSet(_OleDBConnection, sSQL, _CommandTimeOut, False, _OleDBTransaction, True, 0)
                If dstSys Is Nothing Then Exit Sub
                For Each drwSysTable As DataRow In dstSys.Tables(0).Rows
                    If NZ(drwSysTable(0), "") = "" Then
                        Continue For
                    End If
                    ' DBA_OBJECTS is joined by name only, so the same name can come back in
                    ' several rows. The list makes sure each table is dropped once.
                    If arrList.Contains(NZ(drwSysTable(0), "").ToString.Trim.ToUpper) Then Continue For
                    sSQL = "DROP TABLE " & NZ(drwSysTable(0), "")
                    _Acc.Execute(_OleDBConnection, sSQL, _CommandTimeOut, _OleDBTransaction, True)
                    arrList.Add(NZ(drwSysTable(0), "").ToString.Trim.ToUpper)
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Ensures the user's temporary filter table exists. It returns False with no connection or an
    ''' empty name and True if the table already exists; otherwise it creates the table and its
    ''' Flag_Filter index for SQL Server, PostgreSQL or Oracle. For other DBMS it returns True
    ''' without creating anything. Errors are rethrown, wrapped. User must be set.
    ''' </summary>
    Public Function CheckTempTable(ByVal TempTableType As clsEnums.eTempTableType) As Boolean
        Dim sCreateTempTableSQL As String = ""
        Dim ZaHler As Integer = 0
        Try
            If _OleDBConnection Is Nothing Then
                Return False
            End If
            Select Case TempTableType
                Case clsEnums.eTempTableType.FilterDaten
                    If Me.User.FilterTableName.Trim = "" Then
                        Return False
                    ElseIf Me.User.FilterTableName.Trim <> "" Then
                        If Me._Acc.ExistTable(_OleDBConnection, Me.User.FilterTableName.Trim, _OleDBTransaction, True) = True Then
                            Return True
                        End If
                    End If
                Case clsEnums.eTempTableType.FilterOrte
                    If Me.User.FilterTableName_Orte.Trim = "" Then
                        Return False
                    ElseIf Me.User.FilterTableName_Orte.Trim <> "" Then
                        If Me._Acc.ExistTable(_OleDBConnection, Me.User.FilterTableName_Orte.Trim, _OleDBTransaction, True) = True Then
                            Return True
                        End If
                    End If
            End Select
            Select Case TempTableType
                Case clsEnums.eTempTableType.FilterDaten
                    Select Case DBMS
                        Case Enums.eDBMS.eSQLServer
                            sCreateTempTableSQL = "CREATE TABLE [" & Me.User.FilterTableName.Trim & "] (GUID_Daten uniqueidentifier PRIMARY KEY, Flag_Filter Bit)"
                            ' Up to six CREATE attempts: the counter is checked after each
                            ' Execute, and the loop ends once it passes 5 or the table becomes
                            ' visible. DoEvents keeps the UI responsive between checks.
                            Do
                                Me._Acc.Execute(_OleDBConnection, sCreateTempTableSQL, _CommandTimeOut, _OleDBTransaction, True)
                                ZaHler += 1
                                If ZaHler > 5 Then
                                    Exit Do
                                Else
                                    System.Windows.Forms.Application.DoEvents()
                                    If Me._Acc.ExistTable(_OleDBConnection, Me.User.FilterTableName.Trim, _OleDBTransaction, True) Then
                                        Exit Do
                                    End If
                                End If
                            Loop
                            If Me._Acc.ExistTable(_OleDBConnection, Me.User.FilterTableName.Trim, _OleDBTransaction, True) = False Then
                                Return False
                            End If
                            ' Errors while creating the index are swallowed; the table can be used
                            ' without it.
                            Try
                                If Me._Acc.ExistIndex(_OleDBConnection, Me.User.FilterTableName.Trim, "Flag_Filter", _CommandTimeOut, _OleDBTransaction, True) = "" Then
                                    sCreateTempTableSQL = "CREATE INDEX Index_Flag_Filter ON [" & Me.User.FilterTableName.Trim & "] (Flag_Filter)"
                                    Me._Acc.Execute(_OleDBConnection, sCreateTempTableSQL, _CommandTimeOut, _OleDBTransaction, True)
                                End If
                            Catch ex As Exception
                            End Try
                        Case Enums.eDBMS.ePostGreSQL
                            ' IF NOT EXISTS makes repeated attempts harmless. ON COMMIT PRESERVE
                            ' ROWS keeps filter rows across commits, and the table is visible only
                            ' to this session.
                            sCreateTempTableSQL = "CREATE TEMP TABLE IF NOT EXISTS " & Me.User.FilterTableName.Trim & " (GUID_Daten UUID PRIMARY KEY, Flag_Filter SMALLINT) ON COMMIT PRESERVE ROWS"
                            Do
                                Me._Acc.Execute(_OleDBConnection, sCreateTempTableSQL, _CommandTimeOut, _OleDBTransaction, True)
                                ZaHler += 1
                                If ZaHler > 5 Then
                                    Exit Do
                                Else
                                    System.Windows.Forms.Application.DoEvents()
                                    If Me._Acc.ExistTable(_OleDBConnection, Me.User.FilterTableName.Trim, _OleDBTransaction, True) Then
                                        Exit Do
                                    End If
                                End If
                            Loop
                            If Me._Acc.ExistTable(_OleDBConnection, Me.User.FilterTableName.Trim, _OleDBTransaction, True) = False Then
                                Return False
                            End If
                            ' The index is named I_<table>_F, the same scheme the place filter
                            ' table below uses.
                            If Not Me._Acc.ExistIndexByName(_OleDBConnection, Me.User.FilterTableName.Trim, "I_" & Me.User.FilterTableName.Trim & "_F", _CommandTimeOut, _OleDBTransaction) Then
                                sCreateTempTableSQL = "CREATE INDEX I_" & Me.User.FilterTableName.Trim & "_F ON " & Me.User.FilterTableName.Trim & " (Flag_Filter)"
                                Me._Acc.Execute(_OleDBConnection, sCreateTempTableSQL, _CommandTimeOut, _OleDBTransaction, True)
                            End If
                        Case Enums.eDBMS.eOracle
                            ' A global temporary table keeps its definition while its rows belong
                            ' to each session. The name is quoted in upper case, so the ExistTable
                            ' and ExistIndex lookups, which also use upper case, find it.
                            sCreateTempTableSQL = "CREATE GLOBAL TEMPORARY TABLE """ & Me.User.FilterTableName.Trim.ToUpper & """ (GUID_Daten VARCHAR2(38) PRIMARY KEY, Flag_Filter NUMBER(1)) ON COMMIT PRESERVE ROWS" ' OK
                            Me._Acc.Execute(_OleDBConnection, sCreateTempTableSQL, _CommandTimeOut, _OleDBTransaction, True)
                            If Me._Acc.ExistTable(_OleDBConnection, Me.User.FilterTableName.Trim.ToUpper, _OleDBTransaction, True) = False Then
                                Return False
                            End If
                            If Me._Acc.ExistIndex(_OleDBConnection, Me.User.FilterTableName.Trim.ToUpper, "Flag_Filter", _CommandTimeOut, _OleDBTransaction, True) = "" Then
                                sCreateTempTableSQL = "CREATE INDEX I_" & Me.User.FilterTableName.Trim.ToUpper & "_F ON " & Me.User.FilterTableName.Trim.ToUpper & " (FLAG_FILTER)"
                                Me._Acc.Execute(_OleDBConnection, sCreateTempTableSQL, _CommandTimeOut, _OleDBTransaction, True)
                            End If
                    End Select
                Case clsEnums.eTempTableType.FilterOrte
                    Select Case DBMS
                        Case Enums.eDBMS.eSQLServer
                            sCreateTempTableSQL = "CREATE TABLE [" & Me.User.FilterTableName_Orte.Trim & "] (GUID_Ort uniqueidentifier PRIMARY KEY, Flag_Filter Bit)"
                            Do
                                Me._Acc.Execute(_OleDBConnection, sCreateTempTableSQL, _CommandTimeOut, _OleDBTransaction, True)
                                ZaHler += 1
                                If ZaHler > 5 Then
                                    Exit Do
                                Else
                                    System.Windows.Forms.Application.DoEvents()
                                    If Me._Acc.ExistTable(_OleDBConnection, Me.User.FilterTableName_Orte.Trim, _OleDBTransaction, True) Then
                                        Exit Do
                                    End If
                                End If
                            Loop
                            If Me._Acc.ExistTable(_OleDBConnection, Me.User.FilterTableName_Orte.Trim, _OleDBTransaction, True) = False Then
                                Return False
                            End If
                            Try
                                If Me._Acc.ExistIndex(_OleDBConnection, Me.User.FilterTableName_Orte.Trim, "Flag_Filter", _CommandTimeOut, _OleDBTransaction, True) = "" Then
                                    sCreateTempTableSQL = "CREATE INDEX Index_Flag_Filter ON [" & Me.User.FilterTableName_Orte.Trim & "] (Flag_Filter)"
                                    Me._Acc.Execute(_OleDBConnection, sCreateTempTableSQL, _CommandTimeOut, _OleDBTransaction, True)
                                End If
                            Catch ex As Exception
                            End Try
                        Case Enums.eDBMS.ePostGreSQL
                            sCreateTempTableSQL = "CREATE TEMP TABLE IF NOT EXISTS " & Me.User.FilterTableName_Orte.Trim & " (GUID_Ort UUID PRIMARY KEY, Flag_Filter SMALLINT) ON COMMIT PRESERVE ROWS"
                            Do
                                Me._Acc.Execute(_OleDBConnection, sCreateTempTableSQL, _CommandTimeOut, _OleDBTransaction, True)
                                ZaHler += 1
                                If ZaHler > 5 Then
                                    Exit Do
                                Else
                                    System.Windows.Forms.Application.DoEvents()
                                    If Me._Acc.ExistTable(_OleDBConnection, Me.User.FilterTableName_Orte.Trim, _OleDBTransaction, True) Then
                                        Exit Do
                                    End If
                                End If
                            Loop
                            If Me._Acc.ExistTable(_OleDBConnection, Me.User.FilterTableName_Orte.Trim, _OleDBTransaction, True) = False Then
                                Return False
                            End If
                            ' The index is named after its table, as in the Oracle branch. In
                            ' PostgreSQL, index names must be unique within a schema, and all temp
                            ' tables of the connection (those of every user signed in on it) share
                            ' the session's temp schema. SQL Server scopes index names per table.
                            If Me._Acc.ExistIndexByName(_OleDBConnection, Me.User.FilterTableName_Orte.Trim, "I_" & Me.User.FilterTableName_Orte.Trim & "_F", _CommandTimeOut, _OleDBTransaction) = False Then
                                sCreateTempTableSQL = "CREATE INDEX I_" & Me.User.FilterTableName_Orte.Trim & "_F ON " & Me.User.FilterTableName_Orte.Trim & " (Flag_Filter)"
                                Me._Acc.Execute(_OleDBConnection, sCreateTempTableSQL, _CommandTimeOut, _OleDBTransaction, True)
                            End If
                        Case Enums.eDBMS.eOracle
                            sCreateTempTableSQL = "CREATE GLOBAL TEMPORARY TABLE """ & Me.User.FilterTableName_Orte.Trim.ToUpper & """ (GUID_Ort VARCHAR2(38) PRIMARY KEY, Flag_Filter NUMBER(1)) ON COMMIT PRESERVE ROWS" ' OK
                            Me._Acc.Execute(_OleDBConnection, sCreateTempTableSQL, _CommandTimeOut, _OleDBTransaction, True)
                            If Me._Acc.ExistTable(_OleDBConnection, Me.User.FilterTableName_Orte.Trim.ToUpper, _OleDBTransaction, True) = False Then
                                Return False
                            End If
                            If Me._Acc.ExistIndex(_OleDBConnection, Me.User.FilterTableName_Orte.Trim.ToUpper, "Flag_Filter", _CommandTimeOut, _OleDBTransaction, True) = "" Then
                                sCreateTempTableSQL = "CREATE INDEX I_" & Me.User.FilterTableName_Orte.Trim.ToUpper & "_F ON " & Me.User.FilterTableName_Orte.Trim.ToUpper & " (FLAG_FILTER)"
                                Me._Acc.Execute(_OleDBConnection, sCreateTempTableSQL, _CommandTimeOut, _OleDBTransaction, True)
                            End If

                    End Select
            End Select

            ' Also reached for DBMS without a branch above, where nothing was created.
            Return True
        Catch ex As Exception
            Throw New Exception("Die Temp-Tabellen konnten nicht geprüft oder erstellt werden.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Erstellt eine Sicherung der Datenbank.
    ''' </summary>
    ''' <param name="BackupFilePath">Kompletter Pfad der neuen Datei inkl. Datei-Endung</param>
    ''' <param name="Username">(Optional, Ausnahme PostgreSQL) Benutzerkennung für Login. Wenn nicht angegeben und bisher auch nicht gespeichert worden ist, erfolgt der Login nur über Kennworteingabe.</param>
    ''' <param name="Password">(Optional, Ausnahme PostgreSQL) Kennwort für Login. Wenn nicht angegeben und bisher auch nicht gespeichert worden ist, erfolgt nach Start ein Dialog zur Kennworteingabe.</param>
    Public Function BackupDataBase(BackupFilePath As String, Optional Username As String = "", Optional Password As String = "") As Boolean
        ' Only SQL Server and PostgreSQL are supported. Any existing target file is deleted first,
        ' and the method fails if it cannot be removed. On success, the LastDataBaseBackup
        ' parameter receives the current time in ticks. On failure, a partial file is deleted and
        ' False is returned.
        Dim SQLScript As New System.Text.StringBuilder
        Dim sSQL As String
        Dim udlData As Standard.Components.clsUDLData
        Dim PGPWD As String = ""
        Dim Reg As clsRegistry = Nothing
        Dim ShowLoginDialog As Boolean = False
        Dim NoUsernameOrPassword As Boolean = True
        Dim Backup As Boolean = False

        Select Case DBMS
            Case Enums.eDBMS.eSQLServer, Enums.eDBMS.ePostGreSQL
            Case Else
                Return False
        End Select
        If IO.File.Exists(BackupFilePath) Then IO.File.Delete(BackupFilePath)
        If IO.File.Exists(BackupFilePath) Then Return False

        Select Case DBMS

            Case Enums.eDBMS.eSQLServer
                ' Identifier escaping doubles "]" and string escaping doubles single quotes.
                ' BACKUP DATABASE ... TO DISK writes on the server's file system, with a fixed
                ' 600-second timeout.
                sSQL = "BACKUP DATABASE [" & DataBaseName.Replace("]", "]]") & "] TO DISK='" & Replace(BackupFilePath, "'", "''") & "'"
                Access.Execute(OLEDBConnection, sSQL, 600, OLEDBTransaction, True) ' Nach eigenen Angaben mind. 10 Minuten

                ' Success is judged only by the file being visible from this process afterwards.
                If Not IO.File.Exists(BackupFilePath) Then
                    Backup = False
                Else
                    Backup = True
                End If

            Case Enums.eDBMS.ePostGreSQL
                ' If the caller gives both user name and password, pg_dump runs once, nothing is
                ' read from or saved to the registry, and a failure ends the attempt. Otherwise
                ' missing values come from the registry, with the password decrypted, and the user
                ' name falls back to the connection's user ID.
                If Not Username.Trim = "" AndAlso Not Password.Trim = "" Then
                    ShowLoginDialog = True
                    NoUsernameOrPassword = False
                End If
                If NoUsernameOrPassword Then
                    If Username.Trim = "" Then
                        If Reg Is Nothing Then Reg = New clsRegistry
                        Username = Reg.Get34uFormSetting(AppTitle, cRegistryName, "pg_dump_username", "")
                    End If

                    If Password.Trim = "" Then
                        If Reg Is Nothing Then Reg = New clsRegistry
                        PGPWD = Reg.Get34uFormSetting(AppTitle, cRegistryName, "pg_dump_password", "")
                        If Not PGPWD.Trim = "" Then
                            PGPWD = Standard.Components.clsGlobalFunctions.Decrypt(PGPWD)
                            If Not PGPWD.Trim = "" Then Password = PGPWD
                        End If
                    End If

                    If Username.Trim = "" Then
                        udlData = New Standard.Components.clsUDLData
                        udlData.FromConnection(_OleDBConnection)
                        Username = udlData.UserID
                    End If
                End If
                ' Each pass deletes any old file, asks for a password through the login dialog
                ' whenever none is known, and runs pg_dump. Cancelling the dialog returns False.
                Do
                    If IO.File.Exists(BackupFilePath) Then IO.File.Delete(BackupFilePath)
                    If IO.File.Exists(BackupFilePath) Then Return False
                    If Password.Trim = "" Then
                        Dim fLogin As New Standard.Components.Forms.DevEx.frmLogin
                        With fLogin
                            .Text = AppTitle
                            .CaptionText = "Bitte geben Sie Ihre Zugangsdaten für die PostgreSQL-Datenbank an."
                            .HeaderText = "PostgreSQL Backup erstellen"
                            .Username = Username
                            .Kennwort = ""
                            If .ShowDialog() <> DialogResult.OK Then
                                Return False
                            End If
                            Password = .Kennwort
                            Username = .Username
                        End With
                    End If

                    SQLScript.Clear()
                    SQLScript.Append("--file """ & BackupFilePath & """ ")
                    ' The URI carries the user without a password; removing ":@" turns "app:@host"
                    ' into "app@host". The password reaches pg_dump through the PGPASSWORD
                    ' environment variable.
                    SQLScript.Append("--dbname=""" & GetPostgreSQLDBName(Username, "").Replace(":@", "@") & """ ")
                    ' A custom-format archive with large objects, plus commands to drop and
                    ' recreate the database when it is restored.
                    SQLScript.Append("--format=c --large-objects --create --clean --if-exists")

                    Using oProcess As New Process()
                    Dim oProcessInfo As New ProcessStartInfo()

                    oProcessInfo.Arguments = SQLScript.ToString
                    ' pg_dump is started from a fixed install path without the shell, so
                    ' environment variables can be set and output redirected.
                    oProcessInfo.FileName = "C:\Program Files\pgAdmin 4\runtime\pg_dump.exe"
                    oProcessInfo.WindowStyle = ProcessWindowStyle.Maximized
                    oProcessInfo.UseShellExecute = False
                    oProcessInfo.EnvironmentVariables("PGPASSWORD") = Password
                    oProcessInfo.RedirectStandardOutput = True
                    oProcessInfo.CreateNoWindow = True
                    oProcess.StartInfo = oProcessInfo
                    oProcess.Start()
                    ' Standard output is read to its end and discarded before WaitForExit, so
                    ' pg_dump cannot block on a full output pipe.
                    Do While Not oProcess.StandardOutput.EndOfStream
                        Dim text As String = oProcess.StandardOutput.ReadLine()
                    Loop
                    oProcess.WaitForExit()

                    If oProcess.ExitCode = 0 Then
                        Backup = True
                        Exit Do
                    End If
                    End Using
                    ' Caller-supplied credentials are not retried.
                    If ShowLoginDialog Then
                        Exit Do
                    End If
                    ' Clearing the password makes the next pass show the login dialog again.
                    Password = ""
                Loop
                ' This point is reached in this mode only after a successful dump, so only working
                ' credentials are stored, with the password encrypted.
                If NoUsernameOrPassword Then
                    If Not Username.Trim = "" Then
                        If Reg Is Nothing Then Reg = New clsRegistry
                        Reg.Save34uFormSetting(AppTitle, cRegistryName, "pg_dump_username", Username)
                    End If
                    If Not Password.Trim = "" Then
                        If Reg Is Nothing Then Reg = New clsRegistry
                        PGPWD = Standard.Components.clsGlobalFunctions.Encrypt(Password)
                        Reg.Save34uFormSetting(AppTitle, cRegistryName, "pg_dump_password", PGPWD)
                    End If
                End If
        End Select

        If Not Backup Then
            If IO.File.Exists(BackupFilePath) Then IO.File.Delete(BackupFilePath)
            Return False
        End If

        ' Ticks count 100-nanosecond intervals, so the stored value records the backup time to
        ' sub-second precision.
        Parameter.SetParameter(clsEnums.eParameter.LastDataBaseBackup, Now.Ticks)
        Return True
    End Function

    ''' <summary>
    ''' The admin check is passed on only once a tblUser table exists.
    ''' </summary>
    Private Sub _Version_AdminCheck() Handles _Version.AdminCheck
        If Access.ExistTable(_OleDBConnection, "tblUser", _OleDBTransaction, False) Then
            RaiseEvent AdminCheck()
        End If
    End Sub
    ''' <summary>
    ''' Routes the Version helper's transaction requests to this class, so both work in one shared
    ''' transaction. Reading Version also refreshes its other settings, and Handled = True is
    ''' returned through the ByRef argument.
    ''' </summary>
    Private Sub _Version_BeginTransaction(ByRef Handled As Boolean) Handles _Version.BeginTransaction
        BeginTransaction()
        Version.OleDBTransaction = Me._OleDBTransaction
        Handled = True
    End Sub
    ''' <summary>
    ''' Bestätigt die aktuelle Transaktion und schließt sie ab.
    ''' </summary>
    Private Sub _Version_CommitTransaction(ByRef Handled As Boolean) Handles _Version.CommitTransaction
        CommitTransaction()
        Version.OleDBTransaction = Nothing
        Handled = True
    End Sub
    ''' <summary>
    ''' Verwirft die aktuelle Transaktion und schließt sie ab.
    ''' </summary>
    Private Sub _Version_RollbackTransaction(ByRef Handled As Boolean) Handles _Version.RollbackTransaction
        RollbackTransaction()
        Version.OleDBTransaction = Nothing
        Handled = True
    End Sub
    Private Sub _Version_HideSplash() Handles _Version.HideSplash
        RaiseEvent HideSplash()
    End Sub
    ''' <summary>
    ''' The Version helper has replaced the connection. Only the connection and transaction
    ''' references change here; the transaction reference is dropped with no commit or rollback.
    ''' </summary>
    Private Sub _Version_ConnectionChanged(ByVal oCnn As Object) Handles _Version.ConnectionChanged
        _OleDBConnection = oCnn
        _OleDBTransaction = Nothing
    End Sub
    ''' <summary>
    ''' Passes the Version helper's completion notice on to the host.
    ''' </summary>
    Private Sub _Version_UpdateDone() Handles _Version.UpdateDone
        RaiseEvent DataBase_UpdateDone()
    End Sub
End Class
