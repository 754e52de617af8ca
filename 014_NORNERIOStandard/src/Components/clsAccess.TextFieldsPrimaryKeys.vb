' Reads database metadata through several ADO.NET providers. It lists a table's text column names
' and its primary key constraint or index names, builds an empty DataTable shaped like a table,
' and enumerates SQL Server instances. Each metadata method branches on the runtime type of the
' untyped Connection argument, and OleDb connections branch again on the DBMS(...) result. A
' connection that is not open is opened before it is used. Queries go through the shared
' GetDataSet helper, and the optional Transaction, passed as Object, is cast to the matching
' provider type. Helpers also turn OleDbType codes and eBasisDataTypes values into names or
' System.Type, and build a SqlClient connection string from an OleDb one, optionally encrypted.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports Microsoft.VisualBasic.FileIO
Imports System.Text
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32
Imports NORNERIO.Standard.LogTypen
Imports NORNERIO.Standard.Extensions
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.CodeTypeReference
Imports System.Data.Common
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Globals
Imports NORNERIO.Standard.Controls


Namespace Components

Partial Public Class clsAccess

#Region "Functions (GetAllTextFieldNames, GetSQLServerInstances...)"

    ''' <summary>
    ''' Returns a VB Collection of column names whose DATA_TYPE marks them as text, read from the
    ''' provider's schema metadata. A Nothing connection or an unhandled provider type gives Nothing
    ''' instead of an empty collection, so callers must test for both results.
    ''' </summary>
    Public Function GetAllTextFieldNames(ByVal Connection As Object, ByVal sTableName As String, Optional ByVal Transaction As Object = Nothing) As Microsoft.VisualBasic.Collection

        ' Filled in the order the schema rows arrive; as a VB Collection it is read by index
        ' 1..Count, and Add without a key accepts duplicate names.
        Dim TextColumns As New Microsoft.VisualBasic.Collection
        Dim tb As DataTable

        If Connection Is Nothing Then

            ' Nothing here differs from an empty collection, which means "table has no text
            ' columns or is unknown".
            Return Nothing

        ' ---------------------------------------
        ' Access
        ' ---------------------------------------

        ElseIf TypeOf Connection Is OleDbConnection Then

            Dim conn As OleDbConnection = Connection
            Dim Trans As OleDbTransaction = Transaction
            Dim eDBMS As Enums.eDBMS = DBMS(conn)

            ' Only the Closed state triggers Open, because GetSchema needs an open connection.
            If conn.State = ConnectionState.Closed Then conn.Open()

            Select Case eDBMS

                Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLite

                    ' GetSchema("Columns") without restrictions returns the columns of every
                    ' visible table, so the table filter is applied on the client in the loop
                    ' below.
                    tb = conn.GetSchema("Columns")

                    If tb IsNot Nothing Then
                        For Each dr As DataRow In tb.Rows
                            ' Both sides are uppercased, so "Kunden" matches "KUNDEN". Only
                            ' TABLE_NAME is checked, so same-named tables in other schemas or
                            ' catalogs add their columns too.
                            If dr("TABLE_NAME").ToString.ToUpper = sTableName.ToUpper Then
                                Dim sField As String = dr("DATA_TYPE").ToString
                                ' DATA_TYPE is compared as text against the two literal codes; any
                                ' other code, including a DBNull that becomes "", is skipped.
                                If sField = "129" OrElse sField = "130" Then
                                    ' Trim drops surrounding blanks so callers can compare the
                                    ' names directly.
                                    TextColumns.Add(dr("COLUMN_NAME").ToString.Trim)
                                End If
                            End If
                        Next
                    End If
                    ' The schema table is disposed once the names are copied, because only the
                    ' strings are kept.
                    If tb IsNot Nothing Then tb.Dispose()
                    tb = Nothing

                    Return TextColumns

                ' For an Oracle backend reached through OleDb, the owning schema is resolved first
                ' so that the filter can exclude same-named tables of other users.
                Case Enums.eDBMS.eOracle

                    ' ---------------------------------------
                    ' Oracle
                    ' ---------------------------------------

                    Dim Schema As String = GetSchemaName(Connection, "", Trans)
                    ' Unlike the other branches, the rows are picked with DataTable.Select on both
                    ' the uppercased table name and the uppercased schema from GetSchemaName, for
                    ' example TABLE_NAME='ORDERS' AND TABLE_SCHEMA='APP'.
                    tb = conn.GetSchema("Columns")

                    If tb IsNot Nothing Then
                        Dim drArr As DataRow() = tb.Select("TABLE_NAME='" & sTableName.ToUpper & "' AND TABLE_SCHEMA='" & Schema.ToUpper & "'")
                        For i As Integer = 0 To drArr.Length - 1
                            Dim dr As DataRow = drArr(i)
                            Dim sField As String = dr("DATA_TYPE").ToString
                            If sField = "129" OrElse sField = "130" Then
                                TextColumns.Add(dr("COLUMN_NAME").ToString.Trim)
                            End If
                        Next
                    End If
                    If tb IsNot Nothing Then tb.Dispose()
                    tb = Nothing

                ' Any other OleDb engine falls through and gets the still-empty collection, not
                ' Nothing.
                Case Else

            End Select

            ' Reached after the Oracle case (holding its matches) and after Case Else (empty).
            Return TextColumns

        ' ---------------------------------------
        ' SQLSRV
        ' ---------------------------------------

        ElseIf TypeOf Connection Is SqlConnection Then

            Dim conn As SqlConnection = Connection
            If conn.State = ConnectionState.Closed Then conn.Open()

            ' A SqlConnection gets the same unrestricted GetSchema call and client-side name and
            ' code filter as the OleDb path.
            tb = conn.GetSchema("Columns")
            If tb IsNot Nothing Then
                For Each dr As DataRow In tb.Rows
                    If dr("TABLE_NAME").ToString.ToUpper = sTableName.ToUpper Then
                        Dim sField As String = dr("DATA_TYPE").ToString
                        If sField = "129" OrElse sField = "130" Then
                            TextColumns.Add(dr("COLUMN_NAME").ToString.Trim)
                        End If
                    End If
                Next
            End If
            If tb IsNot Nothing Then tb.Dispose()
            tb = Nothing

            Return TextColumns

        ' ---------------------------------
        ' SQL Server Compact
        ' ---------------------------------

        ElseIf TypeOf Connection Is SqlCeConnection Then

            Dim conn As SqlCeConnection = Connection
            If conn.State = ConnectionState.Closed Then conn.Open()

            ' SQL Server Compact uses the identical schema scan and filter.
            tb = conn.GetSchema("Columns")
            If tb IsNot Nothing Then
                For Each dr As DataRow In tb.Rows
                    If dr("TABLE_NAME").ToString.ToUpper = sTableName.ToUpper Then
                        Dim sField As String = dr("DATA_TYPE").ToString
                        If sField = "129" OrElse sField = "130" Then
                            TextColumns.Add(dr("COLUMN_NAME").ToString.Trim)
                        End If
                    End If
                Next
            End If
            If tb IsNot Nothing Then tb.Dispose()
            tb = Nothing

            Return TextColumns

        ' ---------------------------------
        ' Oracle
        ' ---------------------------------
        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then

            ' A managed Oracle connection skips GetSchema and queries the ALL_TAB_COLUMNS data
            ' dictionary view directly.
            Dim conn As Oracle.ManagedDataAccess.Client.OracleConnection = Connection
            Dim Trans As Oracle.ManagedDataAccess.Client.OracleTransaction = Transaction
            If conn.State = ConnectionState.Closed Then conn.Open()

            ' The schema name from GetSchemaName becomes the OWNER filter, so only the current
            ' schema's table is read.
            Dim Schema As String = GetSchemaName(conn, "", Trans)

            ' Single quotes are doubled in both literals. The table name keeps the case it was
            ' given, while the owner is uppercased, so the TABLE_NAME match depends on the
            ' caller's casing.
            Dim sSQL As String = _
                   "SELECT " & _
                        "COLUMN_NAME AS COLUMN_NAME, " & _
                        "DATA_TYPE AS DATA_TYPE " & _
                   "FROM ALL_TAB_COLUMNS " & _
                   "WHERE TABLE_NAME='" & Replace(sTableName, "'", "''") & "' AND OWNER='" & Schema.ToUpper.Replace("'", "''") & "' " & _
                   "ORDER BY COLUMN_NAME"

            ' The first table of the returned DataSet holds one row per column, sorted by
            ' COLUMN_NAME.
            Dim ds As DataSet = GetDataSet(conn, sSQL, 0, False, Nothing, True, 0)

            For Each dr As DataRow In ds.Tables(0).Rows
                ' Here DATA_TYPE holds Oracle type names, so it is lower-cased and trimmed before
                ' matching; "VARCHAR2" becomes "varchar2" and matches. Types not in the list, such
                ' as CHAR or CLOB, are not reported.
                Dim sField As String = dr("DATA_TYPE").ToString.ToLower.Trim
                If sField = "129" OrElse sField = "130" OrElse sField = "varchar2" OrElse sField = "varchar" OrElse sField = "nvarchar" OrElse sField = "nvarchar2" Then
                    TextColumns.Add(dr("COLUMN_NAME").ToString.Trim)
                End If
            Next

            Return TextColumns

        Else

            ' Providers without a branch here, for example Npgsql, SQLite or MySQL connections,
            ' get Nothing.
            Return Nothing

        End If
    End Function

    ''' <summary>
    ''' Asks SqlDataSourceEnumerator for visible SQL Server instances and formats each one as
    ''' "Server\Instance", or just "Server" for a default instance. Only when that yields nothing
    ''' does it fall back to instance names registered on the local machine.
    ''' </summary>
    Public Function GetSQLServerInstances() As List(Of String)

        Dim Instances As New List(Of String)
        Dim Instance As String
        Dim SQLServerInstances As DataTable = System.Data.Sql.SqlDataSourceEnumerator.Instance.GetDataSources

        If SQLServerInstances IsNot Nothing Then
            For Each SQLServerInstance As DataRow In SQLServerInstances.Rows
                Instance = SQLServerInstance("ServerName").ToString
                ' A blank or whitespace-only InstanceName means a default instance, so the entry
                ' stays "DB01". "DB01" with "SQLEXPRESS" becomes "DB01\SQLEXPRESS".
                If SQLServerInstance("InstanceName").ToString.Trim <> "" Then Instance &= "\" & SQLServerInstance("InstanceName").ToString.Trim
                Instances.Add(Instance)
            Next
        End If

        ' Registry values are consulted only when the enumerator found no instances, so the two
        ' sources are never mixed.
        If Instances.Count > 0 Then
            Return Instances
        End If

        ' If (System.Data.Sql.SqlDataSourceEnumerator.Instance.GetDataSources()) is Empty
        Dim baseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
        ' A missing hive or key ends the search with the empty list rather than an exception.
        If baseKey Is Nothing Then Return Instances
        ' The 64-bit registry view is opened explicitly above, so this key is read from the 64-bit
        ' view whatever the bitness of the process.
        Dim instanceKey As RegistryKey = baseKey.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL")
        If instanceKey Is Nothing Then Return Instances
        ' Each value name under the key is an instance name and is prefixed with the local machine
        ' name; value "SQLEXPRESS" on machine "PC1" gives "PC1\SQLEXPRESS".
        Dim i_Instances As String() = instanceKey.GetValueNames()
        For Each i_Instance As String In i_Instances
            Instances.Add(Environment.MachineName & "\" & i_Instance)
        Next

        Return Instances

    End Function

    ''' <summary>
    ''' Returns the names of the primary key constraint or index for a table, not its key columns,
    ''' with duplicates removed. An unsupported provider or engine, a Nothing result or an empty
    ''' result gives an empty list, never Nothing. Casing differs per branch: Oracle and PostgreSQL
    ''' names are uppercased, SQLite names lower-cased, and the SQL Server and Compact names kept as
    ''' stored.
    ''' </summary>
    Public Function GetPrimaryKeys(ByVal Connection As Object, ByVal TableName As String, Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing) As List(Of String)


        Dim Keys As New List(Of String)

        Dim DataSet As DataSet
        Dim Table As DataTable
        Dim sSQL As String
        Dim bClose As Boolean
        ' Holds the schema and table parts when a PostgreSQL table name is written as
        ' "schema.table".
        Dim sBase As String()

        ' ---------------------------------
        ' Access
        ' ---------------------------------

        If TypeOf Connection Is OleDbConnection Then

            Dim conn As OleDbConnection = Connection
            Dim Trans As OleDbTransaction = Transaction
            If conn.State <> ConnectionState.Open Then bClose = True : conn.Open()
            ' The OleDb backend decides the catalog source: sys views for SQL Server, the Indexes
            ' schema rowset for Access, and user_constraints for Oracle.
            Dim oDBMS As Enums.eDBMS = DBMS(conn)

            Select Case oDBMS
                Case Enums.eDBMS.eSQLServer ' SQLSRV
                    ' Joins key constraints to their tables through parent_object_id and keeps
                    ' type 'PK'. Only the table name is matched, so same-named tables in different
                    ' schemas all contribute their key names.
                    sSQL = "SELECT k.name AS CONSTRAINT_NAME FROM sys.key_constraints AS k join sys.tables AS t ON t.object_id = k.parent_object_id WHERE k.type='PK' AND t.name='" & Replace(TableName, "'", "''") & "'"
                    DataSet = GetDataSet(conn, sSQL, nCommandTimeout, False, Trans, True, 0)
                    If DataSet Is Nothing Then Return Keys
                    ' An empty result set disposes the DataSet before returning the empty list.
                    If DataSet.Tables(0).Rows.Count = 0 Then DataSet.Dispose() : DataSet = Nothing : Return Keys
                    For Each DataRow As DataRow In DataSet.Tables(0).Rows
                        ' The Contains check keeps each constraint name once, even if the query
                        ' returns it repeatedly.
                        If Not Keys.Contains(DataRow(0).ToString) Then Keys.Add(DataRow(0).ToString)
                    Next
                    DataSet.Dispose() : DataSet = Nothing
                    Return Keys

                Case Enums.eDBMS.eAccess
                    ' The Indexes schema rowset can list an index once per indexed column, so a
                    ' composite primary key yields repeated rows that the Contains check collapses
                    ' into one name.
                    Table = conn.GetSchema("Indexes", Nothing)
                    For Each Row As DataRow In Table.Rows
                        ' Column 2 is compared with the table name, trimmed and case-insensitive;
                        ' column 6 is treated as the primary-key flag and column 5 as the name
                        ' collected.
                        If Row(2).ToString.ToLower.Trim = TableName.ToLower.Trim Then
                            If CType(Row(6), Boolean) = True Then
                                If Not Keys.Contains(Row(5).ToString) Then Keys.Add(Row(5).ToString)
                            End If
                        End If
                    Next
                    Return Keys

                Case Enums.eDBMS.eOracle
                    ' user_constraints covers only the connected user's schema. The left join to
                    ' user_cons_columns returns one row per key column, so the constraint name
                    ' repeats for composite keys. The table name is uppercased to match Oracle's
                    ' stored names.
                    sSQL = "SELECT user_constraints.constraint_name FROM user_constraints LEFT OUTER JOIN user_cons_columns ON user_constraints.constraint_name = user_cons_columns.constraint_name WHERE user_constraints.table_name='" & TableName.ToUpper.Replace("'", "''") & "' AND user_constraints.constraint_type='P'"
                    DataSet = GetDataSet(conn, sSQL, nCommandTimeout, False, Trans, True, 0)
                    If DataSet Is Nothing Then Return Keys
                    If DataSet.Tables(0).Rows.Count = 0 Then DataSet.Dispose() : DataSet = Nothing : Return Keys
                    For Each DataRow As DataRow In DataSet.Tables(0).Rows
                        If Not Keys.Contains(DataRow(0).ToString.ToUpper) Then Keys.Add(DataRow(0).ToString.ToUpper)
                    Next
                    DataSet.Dispose() : DataSet = Nothing
                    Return Keys

                ' Other OleDb engines are not queried and get the empty list.
                Case Else
                    Return Keys
            End Select

        ' ---------------------------------
        ' SQL Server
        ' ---------------------------------

        ElseIf TypeOf Connection Is SqlConnection Then

            Dim conn As SqlConnection = Connection
            Dim Trans As SqlTransaction = Transaction
            If conn.State <> ConnectionState.Open Then bClose = True : conn.Open()

            ' Same sys.key_constraints query as the OleDb-to-SQL-Server case, so both routes
            ' return the same names.
            sSQL = "SELECT k.name AS CONSTRAINT_NAME FROM sys.key_constraints AS k join sys.tables AS t ON t.object_id = k.parent_object_id WHERE k.type='PK' AND t.name='" & Replace(TableName, "'", "''") & "'"
            DataSet = GetDataSet(conn, sSQL, nCommandTimeout, False, Trans, True, 0)
            If DataSet Is Nothing Then Return Keys
            If DataSet.Tables(0).Rows.Count = 0 Then DataSet.Dispose() : DataSet = Nothing : Return Keys
            For Each DataRow As DataRow In DataSet.Tables(0).Rows
                If Not Keys.Contains(DataRow(0).ToString) Then Keys.Add(DataRow(0).ToString)
            Next
            DataSet.Dispose() : DataSet = Nothing
            Return Keys

        ' ---------------------------------
        ' SQL Server Compact
        ' ---------------------------------
        ElseIf TypeOf Connection Is SqlCeConnection Then

            Dim conn As SqlCeConnection = Connection
            Dim Trans As SqlCeTransaction = Transaction
            If conn.State <> ConnectionState.Open Then bClose = True : conn.Open()

            ' INFORMATION_SCHEMA.Indexes in SQL Server Compact flags the primary key index with
            ' PRIMARY_KEY=1. It has one row per indexed column, which the Contains check below
            ' deduplicates.
            sSQL = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.Indexes WHERE PRIMARY_KEY=1 AND TABLE_NAME='" & Replace(TableName, "'", "''") & "'"
            DataSet = GetDataSet(conn, sSQL, nCommandTimeout, False, Trans, True, 0)
            If DataSet Is Nothing Then Return Keys
            If DataSet.Tables(0).Rows.Count = 0 Then DataSet.Dispose() : DataSet = Nothing : Return Keys
            For Each DataRow As DataRow In DataSet.Tables(0).Rows
                If Not Keys.Contains(DataRow(0).ToString) Then Keys.Add(DataRow(0).ToString)
            Next
            DataSet.Dispose() : DataSet = Nothing
            Return Keys

        ' ---------------------------------
        ' Oracle
        ' ---------------------------------

        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then

            Dim conn As Oracle.ManagedDataAccess.Client.OracleConnection = Connection
            Dim Trans As Oracle.ManagedDataAccess.Client.OracleTransaction = Transaction
            If conn.State <> ConnectionState.Open Then bClose = True : conn.Open()

            ' Same user_constraints query as the OleDb Oracle case; names are uppercased below for
            ' consistency.
            sSQL = "SELECT user_constraints.constraint_name FROM user_constraints LEFT OUTER JOIN user_cons_columns ON user_constraints.constraint_name = user_cons_columns.constraint_name WHERE user_constraints.table_name='" & TableName.ToUpper.Replace("'", "''") & "' AND user_constraints.constraint_type='P'"
            DataSet = GetDataSet(conn, sSQL, nCommandTimeout, False, Trans, True, 0)
            If DataSet Is Nothing Then Return Keys
            If DataSet.Tables(0).Rows.Count = 0 Then DataSet.Dispose() : DataSet = Nothing : Return Keys
            For Each DataRow As DataRow In DataSet.Tables(0).Rows
                If Not Keys.Contains(DataRow(0).ToString.ToUpper) Then Keys.Add(DataRow(0).ToString.ToUpper)
            Next
            DataSet.Dispose() : DataSet = Nothing
            Return Keys

        ' ---------------------------------
        ' PGSQL
        ' ---------------------------------

        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then

            Dim conn As Npgsql.NpgsqlConnection = Connection
            Dim Trans As Npgsql.NpgsqlTransaction = Transaction
            If conn.State <> ConnectionState.Open Then bClose = True : conn.Open()

            ' A dotted name is split into schema and table. For "public.Kunden", sBase(0) is
            ' "public" and sBase(1) is "Kunden", and both are compared uppercased. Parts after a
            ' second dot are ignored.
            If TableName.Contains(".") = True Then

                sBase = TableName.Split(".")
                ' The joins to key_column_usage and constraint_column_usage multiply rows per key
                ' column, so the same constraint name can appear several times before
                ' deduplication.
                sSQL = "SELECT tc.constraint_name" & _
                       " FROM information_schema.table_constraints AS tc" & _
                       " JOIN information_schema.key_column_usage AS kcu" & _
                       " ON tc.constraint_name = kcu.constraint_name" & _
                       " JOIN information_schema.constraint_column_usage AS ccu" & _
                       " ON ccu.constraint_name = tc.constraint_name" & _
                       " WHERE constraint_type = 'PRIMARY KEY' AND UPPER(tc.table_name)=UPPER('" & sBase(1).Replace("'", "''") & "') AND UPPER(tc.table_schema)='" & sBase(0).ToUpper.Replace("'", "''") & "'"

            Else

                ' Without a schema prefix the lookup is limited to current_schema(), so a
                ' same-named table in another schema is not matched.
                sSQL = "SELECT tc.constraint_name" & _
                       " FROM information_schema.table_constraints AS tc" & _
                       " JOIN information_schema.key_column_usage AS kcu" & _
                       " ON tc.constraint_name = kcu.constraint_name" & _
                       " JOIN information_schema.constraint_column_usage AS ccu" & _
                       " ON ccu.constraint_name = tc.constraint_name" & _
                       " WHERE constraint_type = 'PRIMARY KEY' AND UPPER(tc.table_name)=UPPER('" & TableName.Replace("'", "''") & "') AND tc.table_schema=current_schema()"

            End If

            DataSet = GetDataSet(conn, sSQL, nCommandTimeout, False, Trans, True, 0)

            If DataSet Is Nothing Then Return Keys
            If DataSet.Tables(0).Rows.Count = 0 Then DataSet.Dispose() : DataSet = Nothing : Return Keys
            For Each DataRow As DataRow In DataSet.Tables(0).Rows
                ' Names are uppercased before the duplicate check, so "Kunden_pkey" and
                ' "KUNDEN_PKEY" count as one entry.
                If Not Keys.Contains(DataRow(0).ToString.ToUpper) Then Keys.Add(DataRow(0).ToString.ToUpper)
            Next
            DataSet.Dispose() : DataSet = Nothing

            Return Keys

        '---------------------------------
        'SQLITE
        '---------------------------------
        ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then

            Dim conn As SQLite.SQLiteConnection = Connection
            Dim Trans As SQLite.SQLiteTransaction = Transaction
            If conn.State <> ConnectionState.Open Then bClose = True : conn.Open()

            sSQL = "PRAGMA index_list('" & Replace(TableName, "'", "''") & "')"
            DataSet = GetDataSet(conn, sSQL, nCommandTimeout, False, Trans, True, 0)
            If DataSet Is Nothing Then Return Keys
            If DataSet.Tables(0).Rows.Count = 0 Then DataSet.Dispose() : DataSet = Nothing : Return Keys

            For Each DataRow As DataRow In DataSet.Tables(0).Rows
                ' Null origin or name values are read through clsGlobalFunctions.NZ with "" as the
                ' second argument before the text is trimmed and lower-cased.
                If clsGlobalFunctions.NZ(DataRow("origin"), "").ToString.Trim.ToLower <> "pk" Then Continue For
                ' The index name is stored trimmed and lower-cased, and duplicates are skipped.
                If Keys.Contains(clsGlobalFunctions.NZ(DataRow("name"), "").ToString.Trim.ToLower) = False Then Keys.Add(clsGlobalFunctions.NZ(DataRow("name"), "").ToString.Trim.ToLower)
            Next

            DataSet.Dispose() : DataSet = Nothing
            Return Keys

        Else
            ' Providers without a branch here, for example MySQL connections, get an empty list.
            Return Keys
        End If

    End Function

    ''' <summary>
    ''' Turns an integer OleDbType value into the enum member's name. Select Case compares the
    ''' integer with each member's value, so the order of the cases does not matter. An unknown
    ''' value returns "DataType: " plus the number, for example 999 gives "DataType: 999".
    ''' </summary>
    Public Function GetDataTypeName(ByVal OLEDBDataType As Integer) As String

        ' See: https://learn.microsoft.com/en-us/previous-versions/windows/desktop/ms737460(v=vs.85)

        Select Case OLEDBDataType

            Case System.Data.OleDb.OleDbType.SmallInt                       'DBTYPE_I2           0x0002  
                Return "SmallInt"

            Case System.Data.OleDb.OleDbType.Integer                        'DBTYPE_I4           0x0003  
                Return "Integer"

            Case System.Data.OleDb.OleDbType.Single                         'DBTYPE_R4           0x0004  
                Return "Single"

            Case System.Data.OleDb.OleDbType.Double                         'DBTYPE_R8           0x0005  
                Return "Double"

            Case System.Data.OleDb.OleDbType.Currency                       'DBTYPE_CY           0x0006  
                Return "Currency"

            Case System.Data.OleDb.OleDbType.Date                           'DBTYPE_DATE         0x0007  
                Return "Date"

            Case System.Data.OleDb.OleDbType.BSTR                           'DBTYPE_BSTR         0x0008  
                Return "BSTR"

            Case System.Data.OleDb.OleDbType.IDispatch                      'DBTYPE_IDISPATCH    0x0009  
                Return "IDispatch"

            Case System.Data.OleDb.OleDbType.Error                          'DBTYPE_ERROR        0x000a  
                Return "Error"

            Case System.Data.OleDb.OleDbType.Boolean                        'DBTYPE_BOOL         0x000b  
                Return "Boolean"

            Case System.Data.OleDb.OleDbType.Variant                        'DBTYPE_VARIANT      0x000c  
                Return "Variant"

            Case System.Data.OleDb.OleDbType.IUnknown                       'DBTYPE_IUNKNOWN     0x000d  
                Return "IUnknown"

            Case System.Data.OleDb.OleDbType.Decimal                        'DBTYPE_DECIMAL      0x000e  
                Return "Decimal"

            Case System.Data.OleDb.OleDbType.TinyInt                        'DBTYPE_I1           0x0010  
                Return "TinyInt"

            Case System.Data.OleDb.OleDbType.UnsignedTinyInt                'DBTYPE_UI1          0x0011  
                Return "UnsignedTinyInt"

            Case System.Data.OleDb.OleDbType.UnsignedSmallInt               'DBTYPE_UI2          0x0012  
                Return "UnsignedSmallInt"

            Case System.Data.OleDb.OleDbType.UnsignedInt                    'DBTYPE_UI4          0x0013  
                Return "UnsignedInt"

            Case System.Data.OleDb.OleDbType.BigInt                         'DBTYPE_I8           0x0014  
                Return "BigInt"

            Case System.Data.OleDb.OleDbType.UnsignedBigInt                 'DBTYPE_UI8          0x0015  
                Return "UnsignedBigInt"

            Case System.Data.OleDb.OleDbType.Filetime                       'DBTYPE_FILETIME     0x0040  
                Return "Filetime"

            Case System.Data.OleDb.OleDbType.Guid                           'DBTYPE_GUID         0x0048  
                Return "Guid"

            Case System.Data.OleDb.OleDbType.Binary                         'DBTYPE_BYTES        0x0080  
                Return "Binary"

            Case System.Data.OleDb.OleDbType.Char                           'DBTYPE_STR          0x0081  
                Return "Char"

            Case System.Data.OleDb.OleDbType.WChar                          'DBTYPE_WSTR         0x0082  
                Return "WChar"

            Case System.Data.OleDb.OleDbType.Numeric                        'DBTYPE_NUMERIC      0x0083  
                Return "Numeric"

            Case System.Data.OleDb.OleDbType.DBDate                         'DBTYPE_DBDATE       0x0085  
                Return "DBDate"

            Case System.Data.OleDb.OleDbType.DBTime                         'DBTYPE_DBTIME       0x0086  
                Return "DBTime"

            Case System.Data.OleDb.OleDbType.DBTimeStamp                    'DBTYPE_DBTIMESTAMP  0x0087  
                Return "DBTimeStamp"

            Case System.Data.OleDb.OleDbType.PropVariant                    'DBTYPE_PROP_VARIANT 0x008A  
                Return "PropVariant"

            Case System.Data.OleDb.OleDbType.VarNumeric                     'DBTYPE_VARNUMERIC   0x8B    
                Return "VarNumeric"

            Case System.Data.OleDb.OleDbType.VarChar                        'DBTYPE_STR          0x00C8  
                Return "VarChar"

            Case System.Data.OleDb.OleDbType.LongVarChar                    'DBTYPE_STR|                         
                Return "LongVarChar"

            Case System.Data.OleDb.OleDbType.VarWChar                       'DBTYPE_WSTR         0x00CA  
                Return "VarWChar"

            Case System.Data.OleDb.OleDbType.LongVarWChar                   'DBTYPE_WSTR|                        
                Return "LongVarWChar"

            Case System.Data.OleDb.OleDbType.VarBinary                      'DBTYPE_BYTES        0x00CC  
                Return "VarBinary"

            Case System.Data.OleDb.OleDbType.LongVarBinary                  'DBTYPE_BYTES|                       
                Return "LongVarBinary"

            Case System.Data.OleDb.OleDbType.Empty                          'DBTYPE_EMPTY        0x0000  
                Return "Empty"

            Case Else
                Return "DataType: " & OLEDBDataType

        End Select

    End Function

    ''' <summary>
    ''' Maps the project's eBasisDataTypes values to type name strings that GetSystemType passes to
    ''' System.Type.GetType.
    ''' </summary>
    Public Function GetSystemTypeName(ByVal Type As Enums.eBasisDataTypes) As String

        Select Case Type
            Case Enums.eBasisDataTypes.System_Boolean ' Boolean
                Return "System.Boolean"
            Case Enums.eBasisDataTypes.System_Byte '  Byte()
                Return "System.Byte"
            Case Enums.eBasisDataTypes.System_Datatime ' System.DateTime
                Return "System.DateTime"
            Case Enums.eBasisDataTypes.System_Date ' System.DateTime
                Return "System.Date"
            Case Enums.eBasisDataTypes.System_Double '  System.Double
                Return "System.Double"
            Case Enums.eBasisDataTypes.System_GUID ' System.Guid 
                Return "System.Guid"
            Case Enums.eBasisDataTypes.System_Integer ' System.Int32
                Return "System.Int32"
            Case Enums.eBasisDataTypes.System_Object ' System.Object (POCO-Objekt)
                Return "System.Object"
            Case Enums.eBasisDataTypes.System_String ' System.String
                Return "System.String"
            ' Any value not listed maps to "System.Object", so callers always receive a name.
            Case Else
                Return "System.Object"
        End Select

    End Function

    ''' <summary>
    ''' Type.GetType resolves these names without an assembly qualifier; it returns Nothing for a
    ''' name it cannot resolve.
    ''' </summary>
    Public Function GetSystemType(ByVal Type As Enums.eBasisDataTypes) As System.Type
        Dim s As String = GetSystemTypeName(Type)
        Return System.Type.GetType(s)
    End Function

    ''' <summary>
    ''' Builds the SqlClient form of the connection string and passes it, trimmed, to
    ''' ConnectionString_Encrypt. A connection with no conversion hands "" to the encryption step.
    ''' </summary>
    Public Function GetSQLClientConnectionString_Encrypted(ByVal Connection As Object) As String

        Dim SQLClientConnectionString As String = ""

        SQLClientConnectionString = GetSQLClientConnectionString(Connection)
        Return ConnectionString_Encrypt(SQLClientConnectionString.Trim)

    End Function

    ''' <summary>
    ''' Only an OleDb connection whose DBMS is SQL Server produces a result; every other connection
    ''' or engine gets "". Settings come from clsUDLData and are rewritten as SqlClient key/value
    ''' pairs.
    ''' </summary>
    Public Function GetSQLClientConnectionString(ByVal Connection As Object) As String

        Dim sb As New StringBuilder

        ' ---------------------------------
        ' Access
        ' ---------------------------------
        If TypeOf Connection Is OleDbConnection Then
            Dim conn As OleDbConnection = Connection
            Dim eDBMS As Enums.eDBMS = DBMS(conn)
            Select Case eDBMS

                Case Enums.eDBMS.eSQLServer
                    Dim udl_data As New clsUDLData
                    ' The whole OleDb string is lower-cased and "file name=" is removed before
                    ' parsing; "File Name=C:\Db.udl" becomes "c:\db.udl".
                    udl_data.FromConnectionString(conn.ConnectionString.ToLower.Replace("file name=", "").Trim)

                    sb.Append("Data Source=" & udl_data.DataSource & ";")
                    sb.Append("Initial Catalog=" & udl_data.InitialCatalog & ";")
                    ' Integrated security decides whether credentials are appended. A udl with
                    ' integrated security yields "Data Source=srv;Initial Catalog=db;Integrated
                    ' Security=true;", with no User ID or Password.
                    sb.Append("Integrated Security=" & IIf(udl_data.IntegratedSecurity = True, "true", "false").ToString & ";")
                    If udl_data.IntegratedSecurity = False Then
                        sb.Append("User ID=" & udl_data.UserID & ";")
                        sb.Append("Password=" & udl_data.Password & ";")
                    End If
                    Return sb.ToString

            End Select
        End If

        Return ""

    End Function

    ''' <summary>
    ''' Returns a DataTable with the table's columns and no rows by running SELECT * ... WHERE 1=0,
    ''' a condition that matches nothing. TableName is pasted in unchanged, so it must already be
    ''' valid for the engine, including any schema prefix or quoting. The result is Nothing when
    ''' ExistTable rejects the table, the provider or engine is unhandled, or GetDataSet returns
    ''' Nothing.
    ''' </summary>
    Public Function GetEmptyDataTable(ByVal Connection As Object,
                                      ByVal TableName As String,
                                      Optional ByVal nCommandTimeout As Integer = 0,
                                      Optional ByVal Transaction As Object = Nothing) As System.Data.DataTable

        ' The existence check runs first, so a missing table gives Nothing instead of a provider
        ' error from the SELECT.
        If Not ExistTable(Connection, TableName, Transaction, False) Then Return Nothing

        Dim ds As DataSet

        If TypeOf Connection Is OleDb.OleDbConnection Then

            Dim m_oleDbConnection As OleDb.OleDbConnection = Connection
            Dim m_oleDbTransaction As OleDb.OleDbTransaction = Transaction

            If m_oleDbConnection.State <> ConnectionState.Open Then m_oleDbConnection.Open()

            ' Through OleDb only Access, SQL Server and Oracle backends are queried; other engines
            ' fall through to the final Nothing.
            Select Case DBMS(m_oleDbConnection)
                Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle
                    ds = GetDataSet(m_oleDbConnection, "SELECT * FROM " & TableName & " WHERE 1=0", nCommandTimeout, False, m_oleDbTransaction, True, 0)
                    If ds IsNot Nothing Then Return ds.Tables(0)
                Case Else
            End Select


        ElseIf TypeOf Connection Is SqlClient.SqlConnection Then

            Dim m_oleDbConnection As SqlClient.SqlConnection = Connection
            Dim m_oleDbTransaction As SqlClient.SqlTransaction = Transaction

            If m_oleDbConnection.State <> ConnectionState.Open Then m_oleDbConnection.Open()

            ' The branches differ only in the cast connection and transaction types; the zero-row
            ' SELECT and the first-table result are the same for every provider.
            ds = GetDataSet(m_oleDbConnection, "SELECT * FROM " & TableName & " WHERE 1=0", nCommandTimeout, False, m_oleDbTransaction, True, 0)
            If ds IsNot Nothing Then Return ds.Tables(0)

        ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then

            Dim m_oleDbConnection As SqlServerCe.SqlCeConnection = Connection
            Dim m_oleDbTransaction As SqlServerCe.SqlCeTransaction = Transaction

            If m_oleDbConnection.State <> ConnectionState.Open Then m_oleDbConnection.Open()

            ds = GetDataSet(m_oleDbConnection, "SELECT * FROM " & TableName & " WHERE 1=0", nCommandTimeout, False, m_oleDbTransaction, True, 0)
            If ds IsNot Nothing Then Return ds.Tables(0)

        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then

            Dim m_oleDbConnection As MySql.Data.MySqlClient.MySqlConnection = Connection
            Dim m_oleDbTransaction As MySql.Data.MySqlClient.MySqlTransaction = Transaction

            If m_oleDbConnection.State <> ConnectionState.Open Then m_oleDbConnection.Open()

            ds = GetDataSet(m_oleDbConnection, "SELECT * FROM " & TableName & " WHERE 1=0", nCommandTimeout, False, m_oleDbTransaction, True, 0)
            If ds IsNot Nothing Then Return ds.Tables(0)

        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then

            Dim m_oleDbConnection As Npgsql.NpgsqlConnection = Connection
            Dim m_oleDbTransaction As Npgsql.NpgsqlTransaction = Transaction

            If m_oleDbConnection.State <> ConnectionState.Open Then m_oleDbConnection.Open()

            ds = GetDataSet(m_oleDbConnection, "SELECT * FROM " & TableName & " WHERE 1=0", nCommandTimeout, False, m_oleDbTransaction, True, 0)
            If ds IsNot Nothing Then Return ds.Tables(0)

        ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then

            Dim m_oleDbConnection As SQLite.SQLiteConnection = Connection
            Dim m_oleDbTransaction As SQLite.SQLiteTransaction = Transaction

            If m_oleDbConnection.State <> ConnectionState.Open Then m_oleDbConnection.Open()

            ds = GetDataSet(m_oleDbConnection, "SELECT * FROM " & TableName & " WHERE 1=0", nCommandTimeout, False, m_oleDbTransaction, True, 0)
            If ds IsNot Nothing Then Return ds.Tables(0)

        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then

            Dim m_oleDbConnection As Oracle.ManagedDataAccess.Client.OracleConnection = Connection
            Dim m_oleDbTransaction As Oracle.ManagedDataAccess.Client.OracleTransaction = Transaction

            If m_oleDbConnection.State <> ConnectionState.Open Then m_oleDbConnection.Open()

            ds = GetDataSet(m_oleDbConnection, "SELECT * FROM " & TableName & " WHERE 1=0", nCommandTimeout, False, m_oleDbTransaction, True, 0)
            If ds IsNot Nothing Then Return ds.Tables(0)

        End If

        ' Reached for unhandled providers or engines and whenever GetDataSet returned Nothing.
        Return Nothing

    End Function

#End Region

End Class

End Namespace
