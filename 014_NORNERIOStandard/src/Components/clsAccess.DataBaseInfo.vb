' Collects metadata about a database connection for several ADO.NET providers, choosing a branch
' by the runtime type of an untyped connection object: the current schema, server and version
' details, size figures and candidates for index rebuilds. GetDataBaseInfo is the entry point. It
' opens the connection if it is closed, takes the structure built by GetDatabaseSize, then adds
' version and name fields and asks GetSchemaName for the schema. GetDatabaseSize itself calls
' GetIndexesRebuildInfos and reduces that list to a count and maxima. Size and index results are
' stored as preformatted strings, and these methods open connections but never close them, so
' closing stays with the caller.
Imports System.Data
Imports System.Data.Common
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System.DirectoryServices
Imports System.IO
Imports System.Drawing
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace Components
Partial Public Class clsAccess
    ''' <summary>
    '''     Liefert den aktuell verwendeten Schema-Name ODER Owner-Name bei Oracle
    ''' </summary>
    ''' <param name="sTable">Schema wird für diese Tabelle gesucht</param>
    ''' <param name="Transaction">EventuelleTransaktion</param>
    ''' <remarks>Bei Oracle muss die Tabelle NICHT im Schema des aktuellen Nutzers liegen! </remarks>
    Public Function GetSchemaName(ByVal Connection As Object, Optional ByVal sTable As String = "", Optional ByVal Transaction As Object = Nothing) As String
        Dim sSQL As String
        Dim sResult As String = ""
        Dim oDataTable As DataTable

        ' A missing connection gives an empty string, while an unrecognised connection type at the
        ' end gives Nothing, so callers that test for "" see only the first case.
        If Connection Is Nothing Then
            Return ""
        End If

        If TypeOf (Connection) Is OleDb.OleDbConnection Then
            Dim oConn As OleDb.OleDbConnection = CType(Connection, OleDb.OleDbConnection)
            ' CType of Nothing yields Nothing, so an omitted transaction reaches ExecuteScalar as
            ' Nothing; a transaction object from another provider throws InvalidCastException
            ' here.
            Dim oTran As OleDb.OleDbTransaction = CType(Transaction, OleDb.OleDbTransaction)
            ' The OleDb provider can sit in front of several engines, so the branch follows the
            ' engine reported by DBMS for this connection; any engine not listed leaves the result
            ' as "".
            Select Case DBMS(oConn)
                Case Enums.eDBMS.eAccess, Enums.eDBMS.eDBase
                    sResult = ""
                Case Enums.eDBMS.eSQLServer
                    ' SQL Server has no single session schema to ask for here, so a schema is
                    ' found only when a table name is given, by scanning the provider's "Tables"
                    ' schema collection; with an empty table name the result stays "".
                    If sTable <> "" Then
                        If oConn.State <> ConnectionState.Open Then oConn.Open()
                        oDataTable = oConn.GetSchema("Tables")
                        For Each oRow As DataRow In oDataTable.Rows
                            ' The match ignores case via ToUpper on both sides, and the first
                            ' matching row wins, so a table name present in two schemas yields
                            ' whichever schema the collection lists first.
                            If oRow("TABLE_NAME").ToString().ToUpper = sTable.ToUpper Then
                                sResult = oRow("TABLE_SCHEMA").ToString()
                                Exit For
                            End If
                        Next
                    End If
                    Exit Select
                Case Enums.eDBMS.eOracle
                    ' For Oracle the table name is ignored and the session's current schema is
                    ' returned, which need not be the schema that holds the table.
                    sSQL = "SELECT sys_context('userenv', 'current_schema') FROM DUAL"
                    sResult = ExecuteScalar(oConn, sSQL, 0, oTran, True).ToString
                Case Enums.eDBMS.ePostGreSQL
                    sSQL = "SELECT current_schema()"
                    sResult = ExecuteScalar(oConn, sSQL, 0, oTran, True).ToString
            End Select
            Return sResult
        ElseIf TypeOf (Connection) Is SqlClient.SqlConnection Then
            Dim oConn As SqlClient.SqlConnection = CType(Connection, SqlClient.SqlConnection)
            ' Same table scan as the SQL Server case under OleDb, including the case-insensitive,
            ' first-match rule.
            If sTable <> "" Then
                If oConn.State <> ConnectionState.Open Then oConn.Open()
                oDataTable = oConn.GetSchema("Tables")
                For Each oRow As DataRow In oDataTable.Rows
                    If oRow("TABLE_NAME").ToString().ToUpper = sTable.ToUpper Then
                        sResult = oRow("TABLE_SCHEMA").ToString()
                        Exit For
                    End If
                Next
            End If
            Return sResult
        ElseIf TypeOf (Connection) Is SqlServerCe.SqlCeConnection Then
            Return ""
        ElseIf TypeOf (Connection) Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            Dim oConn As Oracle.ManagedDataAccess.Client.OracleConnection = CType(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim oTran As Oracle.ManagedDataAccess.Client.OracleTransaction = CType(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

            sSQL = "SELECT sys_context('userenv', 'current_schema') FROM DUAL"
            sResult = ExecuteScalar(oConn, sSQL, 0, oTran, True).ToString
            Return sResult
        ElseIf TypeOf (Connection) Is Npgsql.NpgsqlConnection Then
            Dim oConn As Npgsql.NpgsqlConnection = CType(Connection, Npgsql.NpgsqlConnection)
            Dim oTran As Npgsql.NpgsqlTransaction = CType(Transaction, Npgsql.NpgsqlTransaction)

            sSQL = "SELECT current_schema()"
            ' Unlike the Oracle branches, the scalar here passes through NZ with an empty-string
            ' default before ToString.
            sResult = NZ(ExecuteScalar(oConn, sSQL, 0, oTran, True), "").ToString
            Return sResult
        ElseIf TypeOf (Connection) Is MySql.Data.MySqlClient.MySqlConnection Then
            Return ""
        ElseIf TypeOf (Connection) Is SQLite.SQLiteConnection Then
            Return ""
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns Servername and -instance as well als information about the size of a db in MB
    ''' </summary>
    Public Function GetDataBaseInfo(ByVal Connection As Object, sTable As String, Optional ByVal Transaction As Object = Nothing) As DataBaseInfos
        Dim oInfo As New DataBaseInfos

        ' A Nothing table name is replaced with "" so the later GetSchemaName calls always receive
        ' a string.
        If sTable Is Nothing Then sTable = ""

        ' A missing connection returns a structure with every property left at Nothing.
        If Connection Is Nothing Then
            Return New DataBaseInfos
        ElseIf TypeOf (Connection) Is OleDb.OleDbConnection Then
            Dim oConn As OleDb.OleDbConnection = CType(Connection, OleDb.OleDbConnection)
            Dim oTran As OleDb.OleDbTransaction = CType(Transaction, OleDb.OleDbTransaction)
            ' The connection is opened only when it is exactly Closed; any other state is passed
            ' on as it is.
            If oConn.State = ConnectionState.Closed Then oConn.Open()
            Select Case DBMS(oConn)
                Case Enums.eDBMS.eAccess
                    oInfo.DataBaseVersion = oConn.ServerVersion
                    oInfo.DataBaseManagementsystem = "Microsoft Access (Jet)"
                Case Enums.eDBMS.eDBase
                    oInfo.DataBaseVersion = oConn.ServerVersion
                    oInfo.DataBaseManagementsystem = "DBase"
                Case Enums.eDBMS.eSQLServer
                    ' GetDatabaseSize returns a whole new structure that replaces oInfo, so it
                    ' must run before the fields below are set, or they would be lost.
                    oInfo = GetDatabaseSize(oConn)
                    oInfo.DataBaseVersion = oConn.ServerVersion
                    oInfo.DataBaseManagementsystem = "Microsoft SQL Server"
                    oInfo.DataBaseName = oConn.Database
                    ' Server and instance names come from SERVERPROPERTY; for a default SQL Server
                    ' instance InstanceName is NULL, which the NZ default turns into "".
                    oInfo.DataBaseServerName = NZ(ExecuteScalar(oConn, "SELECT SERVERPROPERTY('MachineName')", 0, oTran, True), "").ToString
                    oInfo.DataBaseInstanceName = NZ(ExecuteScalar(oConn, "SELECT SERVERPROPERTY('InstanceName')", 0, oTran, True), "").ToString
                Case Enums.eDBMS.eOracle
                    oInfo.DataBaseVersion = oConn.ServerVersion
                    oInfo.DataBaseManagementsystem = "Oracle"
                    oInfo.DataBaseName = oConn.Database
            End Select
            ' Runs for every OleDb engine; for Access and dBase GetSchemaName yields "".
            oInfo.DataBaseSchema = GetSchemaName(oConn, sTable, oTran)
            Return oInfo
        ElseIf TypeOf (Connection) Is SqlClient.SqlConnection Then
            Dim oConn As SqlClient.SqlConnection = CType(Connection, SqlClient.SqlConnection)
            Dim oTran As SqlClient.SqlTransaction = CType(Transaction, SqlClient.SqlTransaction)
            If oConn.State = ConnectionState.Closed Then oConn.Open()
            ' Same order as the OleDb SQL Server case: size data first, then the fields that would
            ' otherwise be overwritten.
            oInfo = GetDatabaseSize(oConn)
            oInfo.DataBaseVersion = oConn.ServerVersion
            oInfo.DataBaseManagementsystem = "Microsoft SQL Server"
            oInfo.DataBaseName = oConn.Database
            oInfo.DataBaseServerName = NZ(ExecuteScalar(oConn, "SELECT SERVERPROPERTY('MachineName')", 0, oTran, True), "").ToString
            oInfo.DataBaseInstanceName = NZ(ExecuteScalar(oConn, "SELECT SERVERPROPERTY('InstanceName')", 0, oTran, True), "").ToString
            oInfo.DataBaseSchema = GetSchemaName(oConn, sTable, oTran)
            Return oInfo
        ElseIf TypeOf (Connection) Is SqlServerCe.SqlCeConnection Then
            Dim oConn As SqlServerCe.SqlCeConnection = CType(Connection, SqlServerCe.SqlCeConnection)
            If oConn.State = ConnectionState.Closed Then oConn.Open()
            oInfo = GetDatabaseSize(oConn)
            Return oInfo
        ElseIf TypeOf (Connection) Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            Dim oConn As Oracle.ManagedDataAccess.Client.OracleConnection = CType(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim oTran As Oracle.ManagedDataAccess.Client.OracleTransaction = CType(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)
            If oConn.State = ConnectionState.Closed Then oConn.Open()
            ' For Oracle, GetDatabaseSize fills only the index-rebuild fields; version, name and
            ' schema are added afterwards.
            oInfo = GetDatabaseSize(oConn)
            oInfo.DataBaseVersion = oConn.ServerVersion
            oInfo.DataBaseManagementsystem = "Oracle"
            oInfo.DataBaseName = oConn.Database
            oInfo.DataBaseSchema = GetSchemaName(oConn, sTable, oTran)
            Return oInfo
        Else
            Return New DataBaseInfos
        End If
    End Function

    ''' <summary>
    ''' Determines which indexes should be rebuild
    ''' </summary>
    ''' <param name="oConn">Db connection</param>
    Public Function GetIndexesRebuildInfos(oConn As Object) As List(Of IndexesRebuildInfo)
        Dim sSQL As String = ""
        Dim oResult As New DataSet
        ' Each row below creates a fresh structure before it is added, and since
        ' IndexesRebuildInfo is a Structure, Add stores a copy.
        Dim oIndexInfo As New IndexesRebuildInfo
        Dim oIndIf As New List(Of IndexesRebuildInfo)
        Dim sOwner As String = ""

        ' SQL Server reports fragmentation directly. The query keeps only clustered and
        ' nonclustered indexes of the current database with more than 500 pages and more than 5
        ' percent fragmentation. Its German column aliases are the names read back below.
        If TypeOf (oConn) Is SqlClient.SqlConnection Then
            Dim ocSQL As SqlClient.SqlConnection = CType(oConn, SqlClient.SqlConnection)
            If ocSQL.State <> ConnectionState.Open Then ocSQL.Open()
            sSQL = "SELECT s.name [Schema], t.name [Tabelle], i.name [Index], ips.avg_fragmentation_in_percent [Fragmentierung], ips.page_count [Seitenanzahl] FROM sys.dm_db_index_physical_stats(DB_ID(),DEFAULT,DEFAULT,DEFAULT,DEFAULT) ips JOIN sys.indexes i ON i.index_id = ips.index_id AND i.object_id = ips.object_id JOIN sys.tables t ON t.object_id = ips.object_id JOIN sys.schemas s ON s.schema_id = t.schema_id WHERE ips.page_count > 500 AND ips.avg_fragmentation_in_percent > 5.0 AND ips.index_type_desc IN ('CLUSTERED INDEX','NONCLUSTERED INDEX')"
            Dim oCommand As New SqlClient.SqlCommand(sSQL, ocSQL)
            Dim oAdapter As New SqlClient.SqlDataAdapter(oCommand)
            ' This fill has no Try, so a failing query raises its exception to the caller, unlike
            ' the Oracle and PostgreSQL branches, which return an empty list.
            oAdapter.Fill(oResult, "IndexesInfoTable")
            For Each oRow As DataRow In oResult.Tables(0).Rows
                oIndexInfo = New IndexesRebuildInfo
                oIndexInfo.Schema = NZ(oRow("Schema"), "").ToString
                oIndexInfo.Tabelle = NZ(oRow("Tabelle"), "").ToString
                oIndexInfo.Index = NZ(oRow("Index"), "").ToString
                ' Fragmentation is converted through CDbl_DE, with 0 as the NZ default for a null
                ' value.
                oIndexInfo.Fragmentierung = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(oRow("Fragmentierung"), 0))
                oIndexInfo.Seitenzahl = CInt(NZ(oRow("Seitenanzahl"), 0))
                oIndIf.Add(oIndexInfo)
            Next
            Return oIndIf

        ElseIf TypeOf (oConn) Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            Dim oConSQL As Oracle.ManagedDataAccess.Client.OracleConnection = CType(oConn, Oracle.ManagedDataAccess.Client.OracleConnection)
            If oConSQL.State <> ConnectionState.Open Then oConSQL.Open()
            ' No table name is passed, so the owner is the session's current schema.
            sOwner = GetSchemaName(oConSQL)

            ' Oracle has no fragmentation figure here; index segments of the owner with more than
            ' 10 extents are listed instead, and the owner is bound through the :sOwner parameter
            ' rather than concatenated.
            sSQL = "SELECT all_indexes.index_name AS IndexName, all_indexes.TABLE_NAME AS TableName, dba_segments.extents AS Extents, all_indexes.Owner AS Owner FROM dba_segments INNER JOIN all_indexes ON dba_segments.segment_name=all_indexes.index_name AND dba_segments.owner=all_indexes.owner where dba_segments.OWNER=:sOwner AND dba_segments.SEGMENT_TYPE='INDEX' AND dba_segments.extents > 10"
            Dim oCommand As New Oracle.ManagedDataAccess.Client.OracleCommand(sSQL, oConSQL)
            oCommand.Parameters.Add(New Oracle.ManagedDataAccess.Client.OracleParameter("sOwner", sOwner))
            Dim oAdapter As New Oracle.ManagedDataAccess.Client.OracleDataAdapter(oCommand)

            Try
                ' Any failure, such as missing access to the dba_segments view, is swallowed and
                ' yields an empty list.
                oAdapter.Fill(oResult, "IndexesInfoTable")
            Catch ex As Exception
                Return oIndIf
            End Try

            For Each oRow As DataRow In oResult.Tables(0).Rows
                oIndexInfo = New IndexesRebuildInfo
                oIndexInfo.Tabelle = NZ(oRow("TableName"), "").ToString
                oIndexInfo.Index = NZ(oRow("IndexName"), "").ToString
                oIndexInfo.Owner = NZ(oRow("Owner"), "").ToString
                ' Seitenzahl carries the extent count for Oracle rows, not a page count.
                oIndexInfo.Seitenzahl = CInt(NZ(oRow("Extents"), 0))
                oIndIf.Add(oIndexInfo)
            Next
            Return oIndIf
        ElseIf TypeOf (oConn) Is Npgsql.NpgsqlConnection Then
            Dim oConSQL As Npgsql.NpgsqlConnection = CType(oConn, Npgsql.NpgsqlConnection)
            If oConSQL.State <> ConnectionState.Open Then oConSQL.Open()
            ' PostgreSQL candidates are indexes larger than 10,000,000 bytes or scanned more than
            ' 1000 times. Only table and index names are kept, so fragmentation and page count
            ' stay 0 for these rows.
            sSQL = "SELECT relname AS table_name, indexrelname AS index_name, pg_size_pretty(pg_relation_size(indexrelid)) AS index_size, idx_scan FROM pg_stat_user_indexes WHERE pg_relation_size(indexrelid) > 10000000 OR idx_scan > 1000"
            Dim oCommand As New Npgsql.NpgsqlCommand(sSQL, oConSQL)
            Dim oAdapter As New Npgsql.NpgsqlDataAdapter(oCommand)

            Try
                oAdapter.Fill(oResult, "IndexesInfoTable")
            Catch ex As Exception
                Return oIndIf
            End Try

            For Each oRow As DataRow In oResult.Tables(0).Rows
                oIndexInfo = New IndexesRebuildInfo
                oIndexInfo.Tabelle = NZ(oRow("table_name"), "").ToString
                oIndexInfo.Index = NZ(oRow("index_name"), "").ToString
                oIndIf.Add(oIndexInfo)
            Next
            Return oIndIf
        Else
            ' Other connection types return the empty list.
            Return oIndIf
        End If
    End Function

    ''' <summary>
    ''' Liefert die Größe des aktuell geöffneten Datenbank in MB
    ''' </summary>
    ''' <param name="oConn">Db Connection</param>
    Public Function GetDatabaseSize(oConn As Object) As DataBaseInfos
        Dim sSQL As String
        Dim oResult As New DataSet
        Dim oInfoDBSize As New DataBaseInfos
        Dim sDBFileName As String
        Dim sSize As String

        If TypeOf (oConn) Is OleDb.OleDbConnection Then
            Dim ocSQL As OleDb.OleDbConnection = CType(oConn, OleDb.OleDbConnection)
            If ocSQL.State <> ConnectionState.Open Then ocSQL.Open()
            ' The OleDb branch assumes a SQL Server back end because it runs sp_spaceused. Closing
            ' brackets in the name are doubled, so a database named a]b becomes [a]]b].
            sSQL = "USE [" & ocSQL.Database.Replace("]", "]]") & "]; exec sp_spaceused @updateusage=true"
            Dim oCommand As New OleDb.OleDbCommand(sSQL, ocSQL)
            Dim oAdapter As New OleDb.OleDbDataAdapter(oCommand)
            oAdapter.Fill(oResult, "SizeInfoTable")
            ' Row 0 of the first result set holds the sizes as text reported by the server, units
            ' included; an empty result would throw here.
            oInfoDBSize.DataBaseSize = oResult.Tables("SizeInfoTable").Rows(0)("database_size").ToString
            oInfoDBSize.DataBaseName = oResult.Tables("SizeInfoTable").Rows(0)("database_name").ToString
            oInfoDBSize.DataBaseSize_UnallocatedSpace = oResult.Tables("SizeInfoTable").Rows(0)("unallocated space").ToString

            Return oInfoDBSize
        ElseIf TypeOf (oConn) Is SqlClient.SqlConnection Then
            Dim ocSQL As SqlClient.SqlConnection = CType(oConn, SqlClient.SqlConnection)
            If ocSQL.State <> ConnectionState.Open Then ocSQL.Open()
            ' Same sp_spaceused call as the OleDb branch; this branch then goes on to file and
            ' index details.
            sSQL = "USE [" & ocSQL.Database.Replace("]", "]]") & "]; exec sp_spaceused @updateusage=true"
            Dim oCommand As New SqlClient.SqlCommand(sSQL, ocSQL)
            Dim oAdapter As New SqlClient.SqlDataAdapter(oCommand)
            oAdapter.Fill(oResult, "SizeInfoTable")
            oInfoDBSize.DataBaseSize = oResult.Tables("SizeInfoTable").Rows(0)("database_size").ToString
            oInfoDBSize.DataBaseName = oResult.Tables("SizeInfoTable").Rows(0)("database_name").ToString
            oInfoDBSize.DataBaseSize_UnallocatedSpace = oResult.Tables("SizeInfoTable").Rows(0)("unallocated space").ToString

            ' The DataSet is replaced before the second query so the sp_helpdb result sets start
            ' at table index 0 and cannot mix with the sp_spaceused table.
            oResult.Clear()
            oResult?.Dispose()
            oResult = Nothing
            oResult = New DataSet
            sSQL = "exec sp_helpdb @dbname"
            oCommand = New SqlClient.SqlCommand(sSQL, ocSQL)
            ' The database name is sent as a parameter, so it needs no bracket escaping here.
            oCommand.Parameters.AddWithValue("@dbname", ocSQL.Database)
            oAdapter = New SqlClient.SqlDataAdapter(oCommand)
            oAdapter.Fill(oResult, "SizeInfoTable")
            ' sp_helpdb for one database returns two result sets: a one-row summary holding the
            ' status, then one row per database file.
            oInfoDBSize.DataBaseStatus = oResult.Tables(0).Rows(0)("status").ToString

            ' Files are classified only by extension: .mdf for the data file and .ldf for the log.
            ' Other files such as .ndf are skipped, and with several log files the last one read
            ' wins.
            For Each row As DataRow In oResult.Tables(1).Rows
                sDBFileName = NZ(row("filename"), "").ToString.Trim
                If sDBFileName.ToLower.EndsWith(".mdf") Then
                    ' maxsize arrives as text such as "1024000 KB" or "Unlimited". After KB is
                    ' removed, a number is converted to MB: 1024000 / 1024 = 1000 gives "1000.0
                    ' MB", and 2050 KB gives 2.002, rounded to 2.0, shown as "2.0 MB".
                    sSize = NZ(row("maxsize"), "").ToString.ToUpper.Replace("KB", "").Trim
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sSize) Then
                        ' Rounding keeps two decimals but the "0.0" format shows one. The comma is
                        ' replaced so cultures with a comma decimal separator still produce "1.5
                        ' MB".
                        oInfoDBSize.DataBaseSize_Max = Math.Round(CLng(sSize) / 1024, 2).ToString("0.0").Replace(",", ".") & " MB"
                    Else
                        ' Non-numeric text is stored as it stands after ToUpper, so "Unlimited"
                        ' becomes "UNLIMITED".
                        oInfoDBSize.DataBaseSize_Max = sSize
                    End If

                ElseIf sDBFileName.ToLower.EndsWith(".ldf") Then
                    sSize = NZ(row("maxsize"), "").ToString.ToUpper.Replace("KB", "").Trim
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sSize) Then
                        oInfoDBSize.LogFileSize_Max = Math.Round(CLng(sSize) / 1024, 2).ToString("0.0").Replace(",", ".") & " MB"
                    Else
                        oInfoDBSize.LogFileSize_Max = sSize
                    End If

                    ' For the log file the current size is recorded as well as the maximum, using
                    ' the same KB-to-MB conversion; for the data file only the maximum is kept.
                    sSize = NZ(row("size"), "").ToString.ToUpper.Replace("KB", "").Trim
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sSize) Then
                        oInfoDBSize.LogFileSize = Math.Round(CLng(sSize) / 1024, 2).ToString("0.0").Replace(",", ".") & " MB"
                    Else
                        oInfoDBSize.LogFileSize = sSize
                    End If
                End If
            Next

            ' The maxima of pages and fragmentation are taken separately, so they may come from
            ' different indexes. For example, rows (600 pages, 30.0) and (2000 pages, 8.0) give
            ' 2000 and "30.00 %". With no candidates, the three index fields stay Nothing.
            Dim oIndexes = GetIndexesRebuildInfos(oConn)
            If oIndexes.Count > 0 Then
                Dim iMaxPages As Integer = 0
                Dim dMaxFrag As Double = 0

                oInfoDBSize.IndexesToRebuild = oIndexes.Count.ToString

                For Each oIfo As IndexesRebuildInfo In oIndexes
                    If oIfo.Seitenzahl > iMaxPages Then iMaxPages = oIfo.Seitenzahl
                    If oIfo.Fragmentierung > dMaxFrag Then dMaxFrag = oIfo.Fragmentierung
                Next
                oInfoDBSize.IndexesMaxPages = iMaxPages.ToString
                ' Unlike the sizes above, this number keeps the current culture's decimal
                ' separator, for example "12,50 %" under a German culture.
                oInfoDBSize.IndexesMaxFragmentation = dMaxFrag.ToString("0.00") & " %"
            End If

            Return oInfoDBSize

        ElseIf TypeOf (oConn) Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            ' No size query runs for Oracle; only the count and the highest extent count of the
            ' rebuild candidates are filled in.
            Dim oIndexes = GetIndexesRebuildInfos(oConn)
            If oIndexes.Count > 0 Then
                Dim iMaxExtent As Integer = 0

                oInfoDBSize.IndexesToRebuild = oIndexes.Count.ToString

                For Each oIfo As IndexesRebuildInfo In oIndexes
                    If oIfo.Seitenzahl > iMaxExtent Then iMaxExtent = oIfo.Seitenzahl
                Next
                oInfoDBSize.IndexesMaxExtent = iMaxExtent.ToString
            End If
            Return oInfoDBSize
        Else
            ' Every other connection type, including SQL Server Compact, returns a structure with
            ' no fields set.
            Return oInfoDBSize
        End If
    End Function

    ''' <summary>
    ''' Which properties are filled depends on the provider branch taken above, and any property not
    ''' filled stays Nothing. As a value type, the structure is copied on return, so GetDataBaseInfo
    ''' works on its own copy.
    ''' </summary>
    Public Structure DataBaseInfos
        Public DBMS As Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS
        ''' <summary>
        ''' For SQLServer the current Servername
        ''' </summary>
        Public Property DataBaseServerName() As String

        ''' <summary>
        ''' For SQLServer the current Instancename
        ''' </summary>
        Public Property DataBaseInstanceName() As String

        ''' <summary>
        ''' The name of the current DB
        ''' </summary>
        Public Property DataBaseName() As String

        ''' <summary>
        ''' Current size of the db as string
        ''' </summary>
        Public Property DataBaseSize() As String

        ''' <summary>
        ''' size of unallocated space of db
        ''' </summary>
        Public Property DataBaseSize_UnallocatedSpace() As String

        ''' <summary>
        ''' max. size of the data file in MB, otherwise the value reported by the server
        ''' </summary>
        Public Property DataBaseSize_Max() As String

        ''' <summary>
        ''' size of Log-file in MB.
        ''' </summary>
        Public Property LogFileSize() As String

        ''' <summary>
        ''' max. size of Log-file in MB.
        ''' </summary>
        Public Property LogFileSize_Max() As String

        ''' <summary>
        ''' DataBase-Status
        ''' </summary>
        Public Property DataBaseStatus() As String

        ''' <summary>
        ''' Type of the database as string
        ''' </summary>
        Public Property DataBaseType() As String

        ''' <summary>
        ''' The version of the database connected
        ''' </summary>
        Public Property DataBaseVersion() As String

        ''' <summary>
        ''' for SQLServer possible the current model name
        ''' </summary>
        Public Property DataBaseModelName() As String

        ''' <summary>
        ''' Kurzname des hier verwendeten Datenbanksystems, z.B.Microsoft Access (Jet) or Microsoft SQL Server
        ''' </summary>
        Public Property DataBaseManagementsystem() As String

        ''' <summary>
        ''' The Schema of the current Connection
        ''' </summary>
        Public Property DataBaseSchema() As String

        ''' <summary>
        ''' The number of indexes to rebuild
        ''' </summary>
        Public Property IndexesToRebuild() As String

        ''' <summary>
        ''' Highest number of pages of indexes to rebuild (usually above 500)
        ''' </summary>
        Public Property IndexesMaxPages() As String

        ''' <summary>
        ''' Highest percentage of fragmentation of indexes to rebuild (usually above 5%)
        ''' </summary>
        Public Property IndexesMaxFragmentation() As String

        ''' <summary>
        ''' Highest number of extents of indexes to rebuild (Oracle)
        ''' </summary>
        Public Property IndexesMaxExtent() As String
    End Structure

    ''' <summary>
    ''' The meaning of a field depends on the provider that filled it: Seitenzahl is a page count
    ''' for SQL Server but an extent count for Oracle, Fragmentierung is set only for SQL Server,
    ''' and Schema is set for SQL Server while Owner is set for Oracle.
    ''' </summary>
    Public Structure IndexesRebuildInfo
        ''' <summary>
        ''' Index name
        ''' </summary>
        Public Property Index() As String

        ''' <summary>
        ''' Table name
        ''' </summary>
        Public Property Tabelle() As String

        ''' <summary>
        ''' Fragmentation level of the index as a percentage
        ''' </summary>
        Public Property Fragmentierung() As Double

        ''' <summary>
        ''' NO. of index pages
        ''' </summary>
        Public Property Seitenzahl() As Integer

        ''' <summary>
        ''' Kind of the index.
        ''' </summary>
        Public Property Typ() As String

        ''' <summary>
        ''' Schema name on SQLServer
        ''' </summary>
        Public Property Schema() As String

        ''' <summary>
        ''' Schema oder Owner(Oracle)
        ''' </summary>
        Public Property Owner() As String
    End Structure

End Class
End Namespace
