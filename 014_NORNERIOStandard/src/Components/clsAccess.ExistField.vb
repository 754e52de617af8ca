' Answers schema questions against several ADO.NET providers: whether a column exists in a table,
' what default expression a column holds, whether a named index exists on a table, and a fixed
' length limit per DBMS. Each lookup first branches on the runtime type of the untyped Connection
' object. For OleDb it branches again on the DBMS that DBMS(oCon) reports, because one OleDb
' provider can front several engines. Each branch opens a closed connection itself and leaves it
' open, and names are spliced into SQL text with single quotes doubled, so O'Neil becomes
' 'O''Neil'.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Data.Common
Imports System.Data.OleDb
Imports Oracle.ManagedDataAccess.Client
Imports MySql.Data.MySqlClient
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Runtime.InteropServices
Imports Npgsql

Namespace Components


    Partial Public Class clsAccess

        ''' <summary>
        ''' Returns True when the named column exists in the table. It uses two strategies. Catalog
        ''' count queries serve SQL Server, SQL Server Compact, Oracle and PostgreSQL, and any count
        ''' above zero means found. For Access and SQL Server over OleDb, and for MySQL and SQLite,
        ''' it reads one row of the table and scans the returned column names. The Transaction
        ''' argument is converted to the provider's own transaction type, so it must be Nothing or
        ''' match the connection's provider, or the conversion throws.
        ''' </summary>
        Public Function ExistField(ByVal Connection As Object,
                                   ByVal sTableName As String,
                                   ByVal sFieldName As String,
                                   Optional Transaction As Object = Nothing) As Boolean

            ' Returning Nothing from a Boolean function yields False in Visual Basic, so a missing
            ' connection reports the field as absent.
            If Connection Is Nothing Then Return Nothing
            ' A blank or whitespace-only table name is answered without any round trip to the
            ' database.
            If sTableName.Trim = "" Then Return False
            ' Table existence is checked first, inside the same transaction. When ExistTable
            ' reports False, no column query is built at all.
            If ExistTable(Connection, sTableName, Transaction, False) = False Then Return False
            '-------------------------------------------------------------------------
            If (TypeOf Connection Is OleDbConnection) Then
                Dim oCon As OleDbConnection = Connection
                Dim oTran As OleDbTransaction = Transaction
                '------------------------------------------------------------------------------------
                Dim vDBMS As BaseClasses.Enums.eDBMS = DBMS(oCon)
                '------------------------------------------------------------------------------------
                If oCon.State = ConnectionState.Closed Then oCon.Open()
                ' OleDb can reach different engines, so the reported DBMS chooses which catalog
                ' dialect is queried.
                Select Case vDBMS
                    Case BaseClasses.Enums.eDBMS.eAccess, BaseClasses.Enums.eDBMS.eSQLServer
                        ' Access and SQL Server over OleDb are probed by fetching at most one row.
                        ' The answer comes from the result's column collection, not from its rows.
                        ' The table name is concatenated unquoted, so any brackets or schema
                        ' prefix must already be in sTableName.
                        Dim ds As DataSet = GetDataSet(oCon, "SELECT TOP 1 * FROM " & sTableName, 0, False, oTran, True, 0)
                        For Each vColumn As DataColumn In ds.Tables(0).Columns
                            ' Both names are trimmed and upper-cased before comparing, so a field
                            ' passed as "name " matches a column named NAME.
                            If vColumn.ColumnName.Trim.ToUpper = sFieldName.Trim.ToUpper Then
                                If Not ds Is Nothing Then ds.Dispose()
                                Return True
                            End If
                        Next
                        Return False
                    Case BaseClasses.Enums.eDBMS.eSQLServerCompact
                        ' SQL Server Compact over OleDb uses INFORMATION_SCHEMA.COLUMNS with exact
                        ' table and column names; no case conversion is done in .NET here.
                        Dim sql As String = "SELECT COUNT(*)" &
                            " FROM INFORMATION_SCHEMA.COLUMNS" &
                            " WHERE TABLE_NAME='" & sTableName.Replace("'", "''") & "'" &
                            " AND COLUMN_NAME='" & sFieldName.Replace("'", "''") & "'"
                        ' The scalar count is converted to Integer, and only a positive value
                        ' counts as found.
                        Dim vCount As Integer = ExecuteScalar(oCon, sql, 0, oTran, True)
                        If vCount > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    Case BaseClasses.Enums.eDBMS.eOracle
                        Dim s As String

                        ' Oracle keeps unquoted identifiers in upper case, so both names are
                        ' upper-cased to match USER_TAB_COLUMNS. That view covers only tables
                        ' owned by the connected user.
                        s = "SELECT COUNT(*)" &
                            " FROM USER_TAB_COLUMNS" &
                            " WHERE TABLE_NAME='" & sTableName.ToUpper.Replace("'", "''") & "'" &
                            " AND COLUMN_NAME='" & sFieldName.ToUpper.Replace("'", "''") & "'"

                        Dim vRet As Integer = ExecuteScalar(oCon, s, 0, oTran, True)

                        If vRet > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    Case BaseClasses.Enums.eDBMS.ePostGreSQL
                        Dim sql As String
                        ' A dotted name is split at its dots, with part 0 as the schema and part 1
                        ' as the table. For example, "sales.orders" gives schema SALES and table
                        ' ORDERS. For "a.b.c", parts beyond the second are ignored.
                        If sTableName.Contains(".") = True Then
                            Dim split() As String = sTableName.Split(New Char() {"."c})
                            ' The .NET side upper-cases the literals and SQL upper-cases the
                            ' catalog columns, so the match ignores case. The search is limited to
                            ' the current database.
                            sql = "SELECT COUNT(*)" &
                                " FROM INFORMATION_SCHEMA.COLUMNS" &
                                " WHERE TABLE_CATALOG=CURRENT_DATABASE()" &
                                " AND UPPER(TABLE_SCHEMA)='" & split(0).ToUpper.Replace("'", "''") & "'" &
                                " AND UPPER(TABLE_NAME)='" & split(1).ToUpper.Replace("'", "''") & "'" &
                                " AND UPPER(COLUMN_NAME)='" & sFieldName.ToUpper.Replace("'", "''") & "'"
                            Dim vCount As Integer = ExecuteScalar(oCon, sql, 0, oTran, True)
                            If vCount > 0 Then
                                Return True
                            End If
                        Else
                            ' Without a schema prefix, the search is restricted to
                            ' CURRENT_SCHEMA(), which is the first existing schema on the
                            ' session's search path.
                            sql = "SELECT COUNT(*)" &
                                " FROM INFORMATION_SCHEMA.COLUMNS" &
                                " WHERE TABLE_CATALOG=CURRENT_DATABASE()" &
                                " AND TABLE_SCHEMA=CURRENT_SCHEMA()" &
                                " AND UPPER(TABLE_NAME)='" & sTableName.ToUpper.Replace("'", "''") & "'" &
                                " AND UPPER(COLUMN_NAME)='" & sFieldName.ToUpper.Replace("'", "''") & "'"
                            Dim vCount As Integer = ExecuteScalar(oCon, sql, 0, oTran, True)
                            If vCount > 0 Then
                                Return True
                            End If
                        End If

                        ' A zero count in either PostgreSQL branch falls through to here.
                        Return False
                    ' No column lookup is attempted for Paradox.
                    Case DBMSOther.Paradox
                        Return False
                    Case Else
                        ' Any other DBMS value returns Nothing, which becomes False for this
                        ' Boolean function.
                        Return Nothing
                End Select
            ElseIf (TypeOf Connection Is SqlConnection) Then
                '------------------------------------------------------------------------------------
                Dim oCon As SqlConnection = Connection
                Dim oTran As SqlTransaction = Transaction
                If oCon.State = ConnectionState.Closed Then oCon.Open()
                ' Joining sys.all_columns to sys.tables on object_id limits matches to user
                ' tables, so view columns do not count. The table name carries no schema filter,
                ' so a same-named table in any schema satisfies the check.
                If CInt(NZ(ExecuteScalar(oCon, "SELECT COUNT(*) AS Anzahl FROM sys.all_columns INNER JOIN sys.tables ON sys.all_columns.object_id = sys.tables.object_id WHERE sys.tables.name='" & sTableName.Replace("'", "''") & "' AND sys.all_columns.name='" & sFieldName.Replace("'", "''") & "'", 0, oTran, True), 0)) > 0 Then
                    Return True
                Else
                    Return False
                End If
            ElseIf (TypeOf Connection Is SqlCeConnection) Then
                '------------------------------------------------------------------------------------
                Dim oCon As SqlCeConnection = Connection
                Dim oTran As SqlCeTransaction = Transaction
                If oCon.State = ConnectionState.Closed Then oCon.Open()
                ' The SqlCe provider gets the same INFORMATION_SCHEMA count query as the Compact
                ' case under OleDb.
                Dim sql As String = "SELECT COUNT(*)" &
                    " FROM INFORMATION_SCHEMA.COLUMNS" &
                    " WHERE TABLE_NAME='" & sTableName.Replace("'", "''") & "'" &
                    " AND COLUMN_NAME='" & sFieldName.Replace("'", "''") & "'"
                Dim vCount As Integer = ExecuteScalar(oCon, sql, 0, oTran, True)
                If vCount > 0 Then
                    Return True
                Else
                    Return False
                End If
            ElseIf (TypeOf Connection Is OracleConnection) Then
                '------------------------------------------------------------------------------------
                Dim oCon As OracleConnection = Connection
                Dim oTran As OracleTransaction = Transaction
                If oCon.State = ConnectionState.Closed Then oCon.Open()

                Dim s As String
                ' The direct Oracle provider uses the same upper-cased USER_TAB_COLUMNS count as
                ' the OleDb Oracle case.
                s = "SELECT COUNT(*)" &
                    " FROM USER_TAB_COLUMNS" &
                    " WHERE TABLE_NAME='" & sTableName.ToUpper.Replace("'", "''") & "'" &
                    " AND COLUMN_NAME='" & sFieldName.ToUpper.Replace("'", "''") & "'"

                Dim vRet As Integer = ExecuteScalar(oCon, s, 0, oTran, True)
                If vRet > 0 Then
                    Return True
                Else
                    Return False
                End If
            ElseIf (TypeOf Connection Is MySqlConnection) Then
                '------------------------------------------------------------------------------------
                Dim oCon As MySqlConnection = Connection
                Dim oTran As MySqlTransaction = Transaction
                If oCon.State = ConnectionState.Closed Then oCon.Open()

                ' MySQL is probed with LIMIT 1 instead of TOP 1. As in the OleDb probe, the table
                ' name is inserted as given, and the match compares trimmed, upper-cased names.
                Dim ds As DataSet = GetDataSet(oCon, "SELECT * FROM " & sTableName & " LIMIT 1", 0, False, oTran, True, 0)
                For Each vColumn As DataColumn In ds.Tables(0).Columns
                    If vColumn.ColumnName.Trim.ToUpper = sFieldName.Trim.ToUpper Then
                        If Not ds Is Nothing Then ds.Dispose()
                        Return True
                    End If
                Next
                Return False

            ElseIf (TypeOf Connection Is NpgsqlConnection) Then
                '------------------------------------------------------------------------------------
                Dim localConnection As NpgsqlConnection = Connection
                Dim localTransaction As NpgsqlTransaction = Transaction
                If localConnection.State = ConnectionState.Closed Then localConnection.Open()

                Dim sql As String
                If sTableName.Contains(".") Then
                    Dim split() As String = sTableName.Split(New [Char]() {"."c})
                    ' Unlike the OleDb PostgreSQL case, the field name is not upper-cased in .NET.
                    ' UPPER() is applied to both sides inside the SQL instead, which gives the
                    ' same case-insensitive result.
                    sql = "SELECT COUNT(*)" &
                            " FROM INFORMATION_SCHEMA.COLUMNS" &
                            " WHERE TABLE_CATALOG=CURRENT_DATABASE()" &
                            " AND UPPER(TABLE_SCHEMA)='" & split(0).ToUpper.Replace("'", "''") & "'" &
                            " AND UPPER(TABLE_NAME)=UPPER('" & split(1).ToUpper.Replace("'", "''") & "')" &
                            " AND UPPER(COLUMN_NAME)=UPPER('" & sFieldName.Replace("'", "''") & "')"
                    Dim rowCount As Integer = ExecuteScalar(localConnection, sql, 0, localTransaction, True)
                    If rowCount > 0 Then
                        Return True
                    End If
                Else
                    ' Undotted names are searched only in CURRENT_SCHEMA() of the current
                    ' database, again comparing with UPPER() on both sides.
                    sql = "SELECT COUNT(*)" &
                            " FROM INFORMATION_SCHEMA.COLUMNS" &
                            " WHERE TABLE_CATALOG=CURRENT_DATABASE()" &
                            " AND TABLE_SCHEMA=CURRENT_SCHEMA()" &
                            " AND UPPER(TABLE_NAME)=UPPER('" & sTableName.Replace("'", "''") & "')" &
                            " AND UPPER(COLUMN_NAME)=UPPER('" & sFieldName.Replace("'", "''") & "')"
                    Dim rowCount As Integer = ExecuteScalar(localConnection, sql, 0, localTransaction, True)
                    If rowCount > 0 Then
                        Return True
                    End If
                End If

                ' Both Npgsql branches reach this point when their count is zero.
                Return False

            ElseIf (TypeOf Connection Is SQLite.SQLiteConnection) Then
                '------------------------------------------------------------------------------------
                Dim oCon As SQLite.SQLiteConnection = Connection
                Dim oTran As SQLite.SQLiteTransaction = Transaction
                If oCon.State = ConnectionState.Closed Then oCon.Open()

                ' SQLite is probed the same way as MySQL, reading one row with LIMIT 1 and
                ' scanning its column names.
                Dim ds As DataSet = GetDataSet(oCon, "SELECT * FROM " & sTableName & " LIMIT 1", 0, False, oTran, True, 0)
                For Each vColumn As DataColumn In ds.Tables(0).Columns
                    If vColumn.ColumnName.Trim.ToUpper = sFieldName.Trim.ToUpper Then
                        If Not ds Is Nothing Then ds.Dispose()
                        Return True
                    End If
                Next

                Return False
            Else
                ' Connection types outside the listed providers report the field as absent.
                Return False
            End If
        End Function

        ''' <summary>
        ''' Gibt die Defaultwertdefinition zurück
        ''' </summary>
        ''' <param name="Connection"></param>
        ''' <param name="TableName"></param>
        ''' <param name="FieldName"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ExistDefaultValue(ByVal Connection As Object,
                                          ByVal TableName As String,
                                          ByVal FieldName As String,
                                          Optional ByVal nCommandTimeout As Integer = 0,
                                          Optional Transaction As Object = Nothing) As String

            ' A missing connection returns Nothing. Every other path returns a String, which is
            ' empty when no default is found or the provider is not handled.
            If Connection Is Nothing Then Return Nothing
            ' Starting from an empty string means providers and DBMS values without a branch
            ' return "" rather than Nothing.
            Dim sRet As String = ""
            '-------------------------------------------------------------------------
            If (TypeOf Connection Is OleDbConnection) Then
                '------------------------------------------------------------------------------------
                Dim oCon As OleDbConnection = Connection
                ' Only the SQL Server and Oracle dialects are queried over OleDb; every other DBMS
                ' falls to the empty result.
                Dim vDBMS As BaseClasses.Enums.eDBMS = DBMS(oCon)
                If oCon.State = ConnectionState.Closed Then oCon.Open()
                Dim sql As String
                Select Case vDBMS
                    Case BaseClasses.Enums.eDBMS.eSQLServer
                        ' INFORMATION_SCHEMA.COLUMNS.Column_Default holds the default as SQL
                        ' Server stores it, for example ((0)) for a default of zero. It is
                        ' returned as that text, not as an evaluated value.
                        sql = "SELECT Column_Default AS Column_Default" &
                            " FROM INFORMATION_SCHEMA.COLUMNS" &
                            " WHERE TABLE_NAME='" & TableName.Replace("'", "''") & "'" &
                            " AND COLUMN_NAME ='" & FieldName.Replace("'", "''") & "'"

                        ' The original Connection and Transaction objects are passed on uncast.
                        ' The scalar goes through NZ with an empty-string fallback and is then
                        ' turned into text.
                        sRet = NZ(ExecuteScalar(Connection, sql, nCommandTimeout, Transaction, True), "").ToString
                    Case BaseClasses.Enums.eDBMS.eOracle
                        Dim s As String
                        ' Unlike ExistField, both names are trimmed as well as upper-cased. For
                        ' example, " orders " is looked up as ORDERS in USER_TAB_COLUMNS.
                        s = "SELECT DATA_DEFAULT AS DATA_DEFAULT" &
                            " FROM USER_TAB_COLUMNS" &
                            " WHERE TABLE_NAME='" & TableName.Trim.ToUpper.Replace("'", "''") & "'" &
                            " AND COLUMN_NAME ='" & FieldName.Trim.ToUpper.Replace("'", "''") & "'"

                        sRet = NZ(ExecuteScalar(Connection, s, nCommandTimeout, Transaction, True), "").ToString
                    ' Access, SQL Server Compact, PostgreSQL and the rest yield an empty default
                    ' over OleDb.
                    Case Else
                        sRet = ""
                End Select
            ElseIf (TypeOf Connection Is SqlConnection) Then
                '------------------------------------------------------------------------------------
                Dim oCon As SqlConnection = Connection
                If oCon.State = ConnectionState.Closed Then oCon.Open()

                Dim sql As String
                ' The direct SQL Server provider runs the same INFORMATION_SCHEMA query as the
                ' OleDb case. The table name has no schema filter.
                sql = "SELECT Column_Default AS Column_Default" &
                    " FROM INFORMATION_SCHEMA.COLUMNS" &
                    " WHERE TABLE_NAME='" & TableName.Replace("'", "''") & "'" &
                    " AND COLUMN_NAME ='" & FieldName.Replace("'", "''") & "'"

                sRet = NZ(ExecuteScalar(Connection, sql, nCommandTimeout, Transaction, True), "").ToString
            ElseIf (TypeOf Connection Is OracleConnection) Then
                '------------------------------------------------------------------------------------
                Dim oCon As OracleConnection = Connection
                If oCon.State = ConnectionState.Closed Then oCon.Open()

                Dim s As String
                s = "SELECT DATA_DEFAULT AS DATA_DEFAULT" &
                    " FROM USER_TAB_COLUMNS" &
                    " WHERE TABLE_NAME='" & TableName.Trim.ToUpper.Replace("'", "''") & "'" &
                    " AND COLUMN_NAME ='" & FieldName.Trim.ToUpper.Replace("'", "''") & "'"

                ' Oracle's DATA_DEFAULT text is returned through the same empty-string fallback as
                ' the other branches.
                sRet = NZ(ExecuteScalar(Connection, s, nCommandTimeout, Transaction, True), "").ToString
            Else
                'Not supported
            End If
            '----------------------------------------------
            Return sRet
        End Function

        ''' <summary>
        ''' Most engines are answered by a catalog count query, where a positive count means the
        ''' index exists. Access and the direct SQL Server provider instead load schema rows through
        ''' GetSchema and filter them in memory, returning on the first row whose table and index
        ''' names match.
        ''' </summary>
        Public Function ExistIndexByName(ByVal Connection As Object,
                                         ByVal sTableName As String,
                                         ByVal sIndexName As String,
                                         Optional ByVal nCommandTimeout As Integer = 0,
                                         Optional Transaction As Object = Nothing) As Boolean
            '---------------------------------------------------------------------------
            ' *** Prüfen, ob für die Tabelle ein Index mit dem angegebenen Namen vorhanden ist
            '---------------------------------------------------------------------------
            If Connection Is Nothing Then Return False
            If (TypeOf Connection Is OleDbConnection) Then
                Dim oCon As OleDbConnection = Connection
                Dim oTran As OleDbTransaction = Transaction
                Dim vDBMS As BaseClasses.Enums.eDBMS = DBMS(oCon)
                If oCon.State = ConnectionState.Closed Then oCon.Open()
                Select Case vDBMS
                    ' The NOLOCK hints let the catalog join read sys.indexes without waiting on
                    ' locks held by other sessions. The table name is matched without any schema.
                    Case BaseClasses.Enums.eDBMS.eSQLServer
                        Dim sql As String = "SELECT COUNT(*) AS Anzahl" &
                            " FROM SYS.INDEXES AS i WITH (NOLOCK)" &
                            " INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON i.[object_id] = t.[object_id]" &
                            " WHERE T.name = '" & sTableName.Replace("'", "''") & "'" &
                            " AND i.name = '" & sIndexName.Replace("'", "''") & "'"
                        Dim nCount As Integer = NZ(ExecuteScalar(oCon, sql, nCommandTimeout, oTran, False), 0)
                        If nCount > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    Case BaseClasses.Enums.eDBMS.eSQLServerCompact
                        Dim sql As String = "SELECT COUNT(*) AS Anzahl" &
                            " FROM INFORMATION_SCHEMA.Indexes" &
                            " WHERE TABLE_NAME='" & sTableName.Replace("'", "''") & "'" &
                            " AND INDEX_NAME='" & sIndexName.Replace("'", "''") & "'"
                        Dim nCount As Integer = NZ(ExecuteScalar(oCon, sql, nCommandTimeout, oTran, False), 0)
                        If nCount > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    Case BaseClasses.Enums.eDBMS.eAccess
                        ' The OleDb "Indexes" schema table follows the OLE DB INDEXES rowset,
                        ' where position 2 is TABLE_NAME and position 5 is INDEX_NAME. Every index
                        ' in the database is read, and both names are compared trimmed and
                        ' lower-cased.
                        Dim tbl As DataTable = oCon.GetSchema("Indexes", Nothing)
                        For Each row As DataRow In tbl.Rows
                            If row.Item(2).ToString.ToLower.Trim = sTableName.ToLower.Trim Then
                                If row.Item(5).ToString.ToLower.Trim = sIndexName.ToLower.Trim Then
                                    Return True
                                End If
                            End If
                        Next
                        Return False
                    Case BaseClasses.Enums.eDBMS.eOracle
                        Dim sql As String = "SELECT COUNT(*) AS Anzahl" &
                            " FROM USER_INDEXES" &
                            " WHERE USER_INDEXES.TABLE_NAME ='" & sTableName.ToUpper.Replace("'", "''") & "'" &
                            " AND USER_INDEXES.INDEX_NAME ='" & sIndexName.ToUpper.Replace("'", "''") & "'"
                        Dim nCount As Integer = NZ(ExecuteScalar(oCon, sql, nCommandTimeout, oTran, False), 0)
                        If nCount > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    Case BaseClasses.Enums.eDBMS.ePostGreSQL
                        ' PostgreSQL folds unquoted identifiers to lower case, so both names are
                        ' lower-cased and trimmed to match pg_indexes. No schema filter is applied
                        ' in this OleDb case.
                        Dim sql As String = "SELECT COUNT(*) AS Anzahl" &
                            " FROM pg_catalog.pg_indexes" &
                            " WHERE pg_indexes.tablename='" & sTableName.ToLower.Trim.Replace("'", "''") & "'" &
                            " AND pg_indexes.indexname ='" & sIndexName.ToLower.Trim.Replace("'", "''") & "'"
                        Dim nCount As Integer = NZ(ExecuteScalar(oCon, sql, nCommandTimeout, oTran, False), 0)
                        If nCount > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    ' Paradox and any other DBMS value over OleDb report no index.
                    Case DBMSOther.Paradox
                        Return False
                    Case Else
                        Return False
                End Select
            ElseIf (TypeOf Connection Is SqlConnection) Then
                Dim oCon As SqlConnection = Connection
                If oCon.State = ConnectionState.Closed Then oCon.Open()
                ' "IndexColumns" has one row per indexed column, so a multi-column index appears
                ' several times, and the first matching row returns True. Table and index names
                ' are compared upper-cased and without schema.
                Dim tbl As DataTable = oCon.GetSchema("IndexColumns")
                ' When GetSchema yields no table, control leaves this If without a Return, and the
                ' function ends with the Boolean default False.
                If Not tbl Is Nothing Then
                    For Each row As DataRow In tbl.Rows
                        If row("TABLE_NAME").ToString.ToUpper = sTableName.ToUpper Then
                            If row("INDEX_NAME").ToString.ToUpper = sIndexName.ToUpper Then
                                Return True
                            End If
                        End If
                    Next
                    Return False
                Else
                    If Not tbl Is Nothing Then tbl.Dispose()
                End If
            ElseIf (TypeOf Connection Is SqlCeConnection) Then
                Dim oCon As SqlCeConnection = Connection
                If oCon.State = ConnectionState.Closed Then oCon.Open()
                '---------------------------------------------------------------------------------------------------
                Using CMD As New SqlCeCommand("SELECT COUNT(*) AS Anzahl" &
                    " FROM INFORMATION_SCHEMA.INDEXES" &
                    " WHERE TABLE_NAME='" & sTableName.Replace("'", "''") & "'" &
                    " AND INDEX_NAME='" & sIndexName.Replace("'", "''") & "'", oCon)
                ' The SqlCe case builds its own command instead of calling ExecuteScalar. The
                ' transaction is attached only when one is given, and it is converted to
                ' SqlCeTransaction on assignment.
                If Transaction IsNot Nothing Then CMD.Transaction = Transaction
                Dim vRetVal As Object = CMD.ExecuteScalar
                '---------------------------------------------------------------------------------------------------
                If vRetVal Is Nothing Then
                    Return False
                Else
                    If CInt(vRetVal) > 0 Then Return True Else Return False
                End If
                End Using
            ElseIf (TypeOf Connection Is OracleConnection) Then
                Dim oCon As OracleConnection = Connection
                Dim oTran As OracleTransaction = Transaction
                If oCon.State = ConnectionState.Closed Then oCon.Open()
                '---------------------------------------------------------------------------
                Dim sql As String = "SELECT COUNT(*) AS Anzahl" &
                    " FROM USER_INDEXES" &
                    " WHERE USER_INDEXES.TABLE_NAME ='" & sTableName.ToUpper.Replace("'", "''") & "'" &
                    " AND USER_INDEXES.INDEX_NAME ='" & sIndexName.ToUpper.Replace("'", "''") & "'"
                ' USER_INDEXES lists only indexes owned by the connected user, so both names are
                ' upper-cased to match Oracle's stored identifiers.
                Dim nCount As Integer = NZ(ExecuteScalar(oCon, sql, nCommandTimeout, oTran, True), 0)
                If nCount > 0 Then
                    Return True
                Else
                    Return False
                End If
            ElseIf (TypeOf Connection Is NpgsqlConnection) Then
                Dim oCon As NpgsqlConnection = Connection
                Dim oTran As NpgsqlTransaction = Transaction
                If oCon.State = ConnectionState.Closed Then oCon.Open()
                Dim sql As String
                ' A dotted name adds a schema filter. For example, "Public.Orders" with index
                ' "ix_orders" is matched as schema PUBLIC, table ORDERS and index IX_ORDERS, all
                ' compared through UPPER() in SQL.
                If sTableName.Contains(".") Then
                    Dim nCount As Integer
                    Dim split() As String = sTableName.Split(New [Char]() {"."c})
                    sql = "SELECT COUNT(*) AS Anzahl" &
                            " FROM pg_catalog.pg_indexes" &
                            " WHERE UPPER(pg_indexes.tablename)='" & split(1).ToUpper.Trim.Replace("'", "''") & "'" &
                            " AND UPPER(pg_indexes.indexname)='" & sIndexName.ToUpper.Trim.Replace("'", "''") & "'" &
                            " AND UPPER(pg_indexes.schemaname)='" & split(0).ToUpper.Trim.Replace("'", "''") & "'"
                    nCount = NZ(ExecuteScalar(oCon, sql, nCommandTimeout, oTran, False), 0)
                    If nCount > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Dim nCount As Integer
                    ' Without a dot, only indexes in current_schema() are counted, again comparing
                    ' upper-cased names.
                    sql = "SELECT COUNT(*) AS Anzahl" &
                            " FROM pg_catalog.pg_indexes" &
                            " WHERE UPPER(pg_indexes.tablename)='" & sTableName.ToUpper.Trim.Replace("'", "''") & "'" &
                            " AND UPPER(pg_indexes.indexname)='" & sIndexName.ToUpper.Trim.Replace("'", "''") & "'" &
                            " AND UPPER(pg_indexes.schemaname)=UPPER(current_schema())"
                    nCount = NZ(ExecuteScalar(oCon, sql, nCommandTimeout, oTran, False), 0)
                    If nCount > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            ElseIf (TypeOf Connection Is SQLite.SQLiteConnection) Then
                Dim oCon As SQLite.SQLiteConnection = Connection
                Dim oTran As SQLite.SQLiteTransaction = Transaction
                If oCon.State = ConnectionState.Closed Then oCon.Open()

                ' sqlite_master rows of type 'index' include the automatic sqlite_autoindex_
                ' entries created for UNIQUE and PRIMARY KEY constraints. Table and index names
                ' are compared trimmed and upper-cased.
                Dim sql As String = "SELECT COUNT(*)" &
                    " FROM sqlite_master WHERE type='index' AND UPPER(tbl_name)='" & sTableName.Trim.ToUpper.Replace("'", "''") & "' AND UPPER(name)='" & sIndexName.Trim.ToUpper.Replace("'", "''") & "'"

                Dim rowCount As Integer = NZ(ExecuteScalar(oCon, sql, nCommandTimeout, oTran, False), 0)
                If rowCount > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                ' Connection types without a branch report no index.
                Return False
            End If
        End Function

        ''' <summary>
        ''' A fixed lookup with no database access. Access gives 5000, while Oracle and every other
        ''' DBMS value give 10000.
        ''' </summary>
        Public Function MaxQueryLength(ByVal DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS) As Integer

            Select Case DBMS
                Case BaseClasses.Enums.eDBMS.eOracle
                    Return 10000
                Case BaseClasses.Enums.eDBMS.eAccess
                    Return 5000
                Case Else
                    Return 10000
            End Select

        End Function

    End Class

End Namespace
