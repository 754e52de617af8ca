' Implements the Access-style domain functions DCount, DMin and DMax against either a live
' database connection or in-memory ADO.NET data. The connection overloads check the runtime type
' of the untyped Connection argument in a fixed order (OleDb, SqlClient, SqlCe, Oracle managed,
' MySQL, Npgsql, SQLite). They build one SELECT statement from the caller's Expr, Domain and
' Criteria fragments, open the connection if it is closed, and return the result of ExecuteScalar.
' The DataSet and DataTable overloads use DataTable.Select filter syntax instead of SQL, and the
' DataSet overloads always read Tables(0). Connections opened here are left open, so the caller
' owns their lifetime.
Imports System.Data.OleDb
Imports NORNERIO.Standard.BaseClasses.Enums

Namespace Components
Partial Public Class clsAccess


    ''' <summary>
    ''' Returns COUNT(Expr) over Domain and converts the scalar to Integer, or 0 when Connection is
    ''' Nothing or of an unrecognised type. Criteria is a raw SQL condition without the WHERE
    ''' keyword. For example, Expr "*", Domain "Orders" and Criteria "Qty &gt; 5" give "SELECT
    ''' COUNT(*) FROM Orders WHERE Qty &gt; 5". Transaction must be the provider's own transaction
    ''' type; any other type casts to Nothing.
    ''' </summary>
    Public Function DCount(Connection As Object, Expr As String, Domain As String, Optional ByVal Criteria As String = "", Optional nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing, Optional ByVal IsInsertUpdateLock As Boolean = True) As Integer
        Dim strSQL As String = Nothing
        Dim ret As Integer = 0

        If Connection Is Nothing Then Return 0

        If TypeOf Connection Is System.Data.OleDb.OleDbConnection Then

            Dim MyOleDbConnection As System.Data.OleDb.OleDbConnection = TryCast(Connection, System.Data.OleDb.OleDbConnection)
            Dim MyOleDbTransaction As System.Data.OleDb.OleDbTransaction = TryCast(Transaction, System.Data.OleDb.OleDbTransaction)
            ' Finds out which database sits behind the OleDb provider, because an Oracle backend
            ' needs the table name qualified with a schema.
            Dim MyDBMS As eDBMS = Me.DBMS(MyOleDbConnection)

            ' The connection is opened only when it is Closed and is never closed again here, so a
            ' caller's open connection and its transaction stay usable.
            If MyOleDbConnection.State = System.Data.ConnectionState.Closed Then MyOleDbConnection.Open()

            ' An empty Criteria adds no WHERE clause and counts every row of Domain.
            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            ' For Oracle over OleDb the table is prefixed with the schema returned by
            ' GetSchemaName. If that returns "APP" and Domain is "ORDERS", the FROM clause becomes
            ' "FROM APP.ORDERS".
            If MyDBMS = eDBMS.eOracle Then
                strSQL = "SELECT COUNT(" & Expr & ") FROM " & Me.GetSchemaName(MyOleDbConnection, "", MyOleDbTransaction) & "." & Domain & Criteria
            Else
                strSQL = "SELECT COUNT(" & Expr & ") FROM " & Domain & Criteria
            End If

            Dim MyCommand As OleDbCommand

            ' The transaction is passed to the constructor only when one was given, so the command
            ' takes part in the caller's transaction.
            If Transaction Is Nothing Then
                MyCommand = New OleDbCommand(strSQL, MyOleDbConnection)
            Else
                MyCommand = New OleDbCommand(strSQL, MyOleDbConnection, MyOleDbTransaction)
            End If

            ' A timeout of 0 or below keeps the provider's default command timeout.
            If nCommandTimeout > 0 Then MyCommand.CommandTimeout = nCommandTimeout
            ' ExecuteScalar returns Object, and assigning it to the Integer ret relies on implicit
            ' conversion. COUNT always yields a number here.
            ret = MyCommand.ExecuteScalar

            If MyCommand IsNot Nothing Then MyCommand.Dispose()
            Return ret

        ElseIf TypeOf Connection Is SqlClient.SqlConnection Then

            Dim MySqlConnection As SqlClient.SqlConnection = TryCast(Connection, SqlClient.SqlConnection)
            Dim MySqlTransaction As SqlClient.SqlTransaction = TryCast(Transaction, SqlClient.SqlTransaction)

            If MySqlConnection.State = System.Data.ConnectionState.Closed Then
                MySqlConnection.Open()
            End If

            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            strSQL = "SELECT COUNT(" & Expr & ") FROM " & Domain & Criteria

            ' The finished statement is handed to InsertUpdateLock before it runs. Callers can
            ' skip that step by passing IsInsertUpdateLock False; only this SqlClient branch uses
            ' the flag.
            If IsInsertUpdateLock Then
                Me.InsertUpdateLock(Connection, strSQL)
            End If

            ' The Using block disposes the command even when ExecuteScalar throws. The transaction
            ' is attached through the property instead of the constructor.
            Using MyCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, MySqlConnection)

                If MySqlTransaction IsNot Nothing Then
                    MyCommand.Transaction = MySqlTransaction
                End If

                If nCommandTimeout > 0 Then MyCommand.CommandTimeout = nCommandTimeout
                ret = MyCommand.ExecuteScalar

            End Using

            Return ret

        ElseIf TypeOf Connection Is System.Data.SqlServerCe.SqlCeConnection Then

            Dim MySqlCeConnection As System.Data.SqlServerCe.SqlCeConnection = TryCast(Connection, System.Data.SqlServerCe.SqlCeConnection)
            Dim MySqlCeTransaction As System.Data.SqlServerCe.SqlCeTransaction = TryCast(Transaction, System.Data.SqlServerCe.SqlCeTransaction)
            If MySqlCeConnection.State = System.Data.ConnectionState.Closed Then
                MySqlCeConnection.Open()
            End If

            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            strSQL = "SELECT COUNT(" & Expr & ") FROM " & Domain & Criteria

            Dim MyCommand As System.Data.SqlServerCe.SqlCeCommand

            If Transaction Is Nothing Then
                MyCommand = New System.Data.SqlServerCe.SqlCeCommand(strSQL, MySqlCeConnection)
            Else
                MyCommand = New System.Data.SqlServerCe.SqlCeCommand(strSQL, MySqlCeConnection, MySqlCeTransaction)
            End If
            ' No command timeout is applied in the SqlCe branch, so nCommandTimeout has no effect
            ' here.
            ret = MyCommand.ExecuteScalar
            If MyCommand IsNot Nothing Then MyCommand.Dispose()
            Return ret

        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then

            Dim MyOracleConnection As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim MyOracleTransaction As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

            If MyOracleConnection.State = System.Data.ConnectionState.Closed Then
                MyOracleConnection.Open()
            End If

            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            ' Expr and Domain are upper-cased to match Oracle's default upper-case storage of
            ' unquoted identifiers, while Criteria is left as given. Expr "id" and Domain "orders"
            ' give "SELECT COUNT(ID) AS ANZAHL FROM ORDERS". The alias does not change the scalar,
            ' and no schema prefix is added in this branch.
            strSQL = "SELECT COUNT(" & Expr.ToUpper & ") AS ANZAHL FROM " & Domain.ToUpper & Criteria

            Dim cmd As New Oracle.ManagedDataAccess.Client.OracleCommand(strSQL, MyOracleConnection)
            If MyOracleTransaction IsNot Nothing Then
                cmd.Transaction = MyOracleTransaction
            End If

            If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
            ret = cmd.ExecuteScalar

            If cmd IsNot Nothing Then cmd.Dispose()
            Return ret

        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then

            Dim MyMySqlConnection As MySql.Data.MySqlClient.MySqlConnection = TryCast(Connection, MySql.Data.MySqlClient.MySqlConnection)
            Dim MyMySqlTransaction As MySql.Data.MySqlClient.MySqlTransaction = TryCast(Transaction, MySql.Data.MySqlClient.MySqlTransaction)

            If MyMySqlConnection.State = System.Data.ConnectionState.Closed Then
                MyMySqlConnection.Open()
            End If

            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            strSQL = "SELECT COUNT(" & Expr & ") FROM " & Domain & Criteria

            Dim MyMySqlCommand As MySql.Data.MySqlClient.MySqlCommand
            If Transaction Is Nothing Then
                MyMySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(strSQL, MyMySqlConnection)
            Else
                MyMySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(strSQL, MyMySqlConnection, MyMySqlTransaction)
            End If

            If nCommandTimeout > 0 Then MyMySqlCommand.CommandTimeout = nCommandTimeout
            ret = MyMySqlCommand.ExecuteScalar
            If MyMySqlCommand IsNot Nothing Then MyMySqlCommand.Dispose()
            Return ret

        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then

            Dim MyNpgsqlConnection As Npgsql.NpgsqlConnection = TryCast(Connection, Npgsql.NpgsqlConnection)
            Dim MyNpgsqlTransaction As Npgsql.NpgsqlTransaction = TryCast(Transaction, Npgsql.NpgsqlTransaction)

            If MyNpgsqlConnection.State = System.Data.ConnectionState.Closed Then
                MyNpgsqlConnection.Open()
            End If

            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            strSQL = "SELECT COUNT(" & Expr & ") FROM " & Domain & Criteria
            ' The statement goes through UpdateQueryForDBMS_ISNULL with the PostgreSQL dialect
            ' before the command is created from strSQL.
            Me.UpdateQueryForDBMS_ISNULL(strSQL, eDBMS.ePostGreSQL)

            Dim MyNpgsqlCommand As Npgsql.NpgsqlCommand
            If Transaction Is Nothing Then
                MyNpgsqlCommand = New Npgsql.NpgsqlCommand(strSQL, MyNpgsqlConnection)
            Else
                MyNpgsqlCommand = New Npgsql.NpgsqlCommand(strSQL, MyNpgsqlConnection, MyNpgsqlTransaction)
            End If
            If nCommandTimeout > 0 Then MyNpgsqlCommand.CommandTimeout = nCommandTimeout

            ' The outer Finally disposes the command on every path. The inner Catch decides
            ' whether a failure is passed on.
            Try
                Try
                    ret = MyNpgsqlCommand.ExecuteScalar

                Catch ex As Exception
                    ' The exception is recognised by its type name compared in lower case, so only
                    ' that exact class name matches. In that case nothing is thrown and ret keeps
                    ' its initial 0.
                    Dim ExceptionText As String = ex.GetType().Name.Trim.ToLower

                    If ExceptionText = "NpgsqlOperationInProgressException".ToLower Then
                        ' ex: This action cannot be processed because another task is in progress for this connection.

                    Else
                        ' Every other failure is rethrown as a new Exception whose message
                        ' includes the SQL text, with the provider exception kept as
                        ' InnerException.
                        Throw New Exception("Die Abfrage konnte nicht ausgeführt werden: SQL: " & strSQL, ex)
                    End If

                End Try

            Finally
                If MyNpgsqlCommand IsNot Nothing Then MyNpgsqlCommand.Dispose()

            End Try

            Return ret

        ElseIf TypeOf Connection Is System.Data.SQLite.SQLiteConnection Then

            Dim MySQLiteConnection As System.Data.SQLite.SQLiteConnection = TryCast(Connection, System.Data.SQLite.SQLiteConnection)
            Dim MySQLiteTransaction As System.Data.SQLite.SQLiteTransaction = TryCast(Transaction, System.Data.SQLite.SQLiteTransaction)

            If MySQLiteConnection.State = System.Data.ConnectionState.Closed Then
                MySQLiteConnection.Open()
            End If

            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            strSQL = "SELECT COUNT(" & Expr & ") FROM " & Domain & Criteria

            Dim MySQLiteCommand As System.Data.SQLite.SQLiteCommand
            If Transaction Is Nothing Then
                MySQLiteCommand = New System.Data.SQLite.SQLiteCommand(strSQL, MySQLiteConnection)
            Else
                MySQLiteCommand = New System.Data.SQLite.SQLiteCommand(strSQL, MySQLiteConnection, MySQLiteTransaction)
            End If
            If nCommandTimeout > 0 Then MySQLiteCommand.CommandTimeout = nCommandTimeout
            ret = MySQLiteCommand.ExecuteScalar
            If MySQLiteCommand IsNot Nothing Then MySQLiteCommand.Dispose()
            Return ret

        End If

        ' Reached only for a non-Nothing connection whose type matches none of the branches above.
        Return 0

    End Function

    ''' <summary>
    ''' Counts the matching rows of the DataSet's first table. Criteria uses DataTable.Select
    ''' expression syntax; an empty or blank value, or "*", becomes "1=1", which matches every row.
    ''' For example, "Qty &gt; 5" counts rows whose Qty column exceeds 5.
    ''' </summary>
    Public Function DCount(Dataset As Data.DataSet, Optional ByVal Criteria As String = "") As Integer

        If Criteria.Trim = "" Then
            Criteria = "1=1"
        End If

        If Criteria.Trim = "*" Then
            Criteria = "1=1"
        End If

        Return Dataset.Tables(0).Select(Criteria).Count

    End Function

    ''' <summary>
    ''' Same counting as the DataSet overload, but for a single table. A Nothing table gives 0
    ''' instead of an exception.
    ''' </summary>
    Public Function DCount(DataTable As Data.DataTable, Optional ByVal Criteria As String = "") As Integer

        If DataTable Is Nothing Then Return 0

        If Criteria.Trim = "" Then
            Criteria = "1=1"
        End If

        If Criteria.Trim = "*" Then
            Criteria = "1=1"
        End If

        Return DataTable.Select(Criteria).Count

    End Function


    ''' <summary>
    ''' Returns the smallest non-null value of column Expr among the rows matching Criteria, or
    ''' Nothing when no such value exists. Expr must be a plain column name, because it serves both
    ''' as the sort key and as the Item key. The rows are sorted ascending, null rows are dropped
    ''' and the first remaining row is read. For values 7, DBNull and 3 this returns 3. Unlike
    ''' DCount, "*" is not translated here.
    ''' </summary>
    Public Function DMin(Dataset As Data.DataSet, Expr As String, Optional ByVal Criteria As String = "") As Object

        If Criteria.Trim = "" Then
            Criteria = "1=1"
        End If

        Dim rows() As DataRow = Dataset.Tables(0).Select(Criteria, Expr & " ASC").Where(Function(r) Not r.IsNull(Expr)).ToArray()

        If rows.Length = 0 Then
            Return Nothing
        Else
            Return rows.First.Item(Expr)
        End If

    End Function

    ''' <summary>
    ''' DataTable counterpart of the DataSet DMin above, with the same sort, null filter and Nothing
    ''' result.
    ''' </summary>
    Public Function DMin(DataTable As Data.DataTable, Expr As String, Optional ByVal Criteria As String = "") As Object

        If Criteria.Trim = "" Then
            Criteria = "1=1"
        End If

        Dim rows() As DataRow = DataTable.Select(Criteria, Expr & " ASC").Where(Function(r) Not r.IsNull(Expr)).ToArray()

        If rows.Length = 0 Then
            Return Nothing
        Else
            Return rows.First.Item(Expr)
        End If

    End Function


    ''' <summary>
    ''' Returns MIN(Expr) over Domain as the provider's own Object type. A DBNull result, which
    ''' comes from no matching rows or only null values, is turned into 0, so an empty domain and a
    ''' real minimum of 0 give the same answer. Nothing is returned for a Nothing or unrecognised
    ''' connection. Criteria and Transaction follow the same rules as in DCount.
    ''' </summary>
    Public Function DMin(Connection As Object, Expr As String, Domain As String, Optional ByVal Criteria As String = "", Optional nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing, Optional ByVal IsInsertUpdateLock As Boolean = True) As Object
        Dim MyDBMS As eDBMS
        Dim str As String = Nothing
        Dim obj As Object = Nothing

        If Connection Is Nothing Then Return Nothing

        If TypeOf Connection Is System.Data.OleDb.OleDbConnection Then

            Dim MyOleDbConnection As System.Data.OleDb.OleDbConnection = TryCast(Connection, System.Data.OleDb.OleDbConnection)
            Dim MyOleDbTransaction As System.Data.OleDb.OleDbTransaction = TryCast(Transaction, System.Data.OleDb.OleDbTransaction)

            MyDBMS = Me.DBMS(MyOleDbConnection)

            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            ' For Oracle over OleDb, MIN is replaced by sorting on Expr and keeping the first row.
            ' ROWNUM is filtered in the outer query, after the inner ORDER BY has run, so the row
            ' kept is the lowest; Oracle sorts nulls last in ascending order. When no row matches,
            ' ExecuteScalar yields Nothing rather than DBNull, so Nothing is returned instead of
            ' 0.
            If MyDBMS = eDBMS.eOracle Then
                'WICHTIG ist dass wenn die TOP-Option verwendet wird => Expr der ORDER BY Spalte entsprechen muss!!!
                str = "SELECT * FROM (SELECT " & Expr & " FROM " & Me.GetSchemaName(MyOleDbConnection, "", MyOleDbTransaction) & "." & Domain & Criteria & " ORDER BY " & Expr & ") WHERE ROWNUM < 2"
            Else
                str = "SELECT MIN(" & Expr & ") FROM " & Domain & Criteria
            End If


            ' In the DMin branches the SQL is built before the connection is opened; the order
            ' does not affect the statement.
            If MyOleDbConnection.State = System.Data.ConnectionState.Closed Then MyOleDbConnection.Open()

            Dim MyOleDbCommand As System.Data.OleDb.OleDbCommand

            If Transaction Is Nothing Then
                MyOleDbCommand = New System.Data.OleDb.OleDbCommand(str, MyOleDbConnection)
            Else
                MyOleDbCommand = New System.Data.OleDb.OleDbCommand(str, MyOleDbConnection, MyOleDbTransaction)
            End If
            If nCommandTimeout > 0 Then MyOleDbCommand.CommandTimeout = nCommandTimeout
            obj = MyOleDbCommand.ExecuteScalar

            If MyOleDbCommand IsNot Nothing Then MyOleDbCommand.Dispose()

            ' Boxes Integer 0 in place of DBNull, so callers never receive DBNull.Value from this
            ' overload.
            If obj Is DBNull.Value Then obj = 0

            Return obj

        ElseIf TypeOf Connection Is System.Data.SqlClient.SqlConnection Then

            Dim MySqlConnection As System.Data.SqlClient.SqlConnection = TryCast(Connection, System.Data.SqlClient.SqlConnection)
            Dim MySqlTransaction As System.Data.SqlClient.SqlTransaction = TryCast(Transaction, System.Data.SqlClient.SqlTransaction)

            If MySqlConnection.State = System.Data.ConnectionState.Closed Then
                MySqlConnection.Open()
            End If

            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            str = "SELECT MIN(" & Expr & ") FROM " & Domain & Criteria

            If IsInsertUpdateLock Then
                Me.InsertUpdateLock(Connection, str)
            End If

            Using MyCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(str, MySqlConnection)

                If MySqlTransaction IsNot Nothing Then
                    MyCommand.Transaction = MySqlTransaction
                End If

                If nCommandTimeout > 0 Then MyCommand.CommandTimeout = nCommandTimeout

                ' The query is repeated as long as the exception message contains
                ' "Deadlocksituation". That check is done on message text, so it depends on the
                ' language of the server's messages. Any other failure gets the SQL stored in
                ' ex.Data under "Query", is recorded in _LastQueryError and is rethrown.
                While True
                    Try
                        obj = MyCommand.ExecuteScalar

                        ' On success the command is disposed inside the loop, before Exit While
                        ' leaves it, and the Using block disposes it again when it ends.
                        If MyCommand IsNot Nothing Then MyCommand.Dispose()

                        Exit While

                    Catch ex As Exception
                        If Not ex.Message.Contains("Deadlocksituation") Then
                            ex.Data.Add("Query", str)
                            _LastQueryError = ex
                            Throw (ex)
                        End If

                    End Try

                End While

            End Using

            If obj Is DBNull.Value Then obj = 0

            Return obj

        ElseIf TypeOf Connection Is System.Data.SqlServerCe.SqlCeConnection Then

            Dim MySqlCeConnection As System.Data.SqlServerCe.SqlCeConnection = TryCast(Connection, System.Data.SqlServerCe.SqlCeConnection)
            Dim MySqlCeTransaction As System.Data.SqlServerCe.SqlCeTransaction = TryCast(Transaction, System.Data.SqlServerCe.SqlCeTransaction)

            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            str = "SELECT MIN(" & Expr & ") FROM " & Domain & Criteria

            If MySqlCeConnection.State = System.Data.ConnectionState.Closed Then
                MySqlCeConnection.Open()
            End If

            Dim MyCommand As System.Data.SqlServerCe.SqlCeCommand
            If Transaction Is Nothing Then
                MyCommand = New System.Data.SqlServerCe.SqlCeCommand(str, MySqlCeConnection)
            Else
                MyCommand = New System.Data.SqlServerCe.SqlCeCommand(str, MySqlCeConnection, MySqlCeTransaction)
            End If
            ' As in DCount, the SqlCe branch ignores nCommandTimeout.
            obj = MyCommand.ExecuteScalar
            If MyCommand IsNot Nothing Then MyCommand.Dispose()

            If obj Is DBNull.Value Then obj = 0

            Return obj

        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then

            Dim MyOracleConnection As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim MyOracleTransaction As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            ' Unlike the Oracle branch of DCount, Expr and Domain are used here exactly as given,
            ' without upper-casing.
            str = "SELECT MIN(" & Expr & ") FROM " & Domain & Criteria

            If MyOracleConnection.State = System.Data.ConnectionState.Closed Then
                MyOracleConnection.Open()
            End If
            Dim cmd As New Oracle.ManagedDataAccess.Client.OracleCommand(str, MyOracleConnection)
            If MyOracleTransaction IsNot Nothing Then
                cmd.Transaction = MyOracleTransaction
            End If
            If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
            obj = cmd.ExecuteScalar
            If cmd IsNot Nothing Then cmd.Dispose()

            If obj Is DBNull.Value Then obj = 0

            Return obj

        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then

            Dim MyMySqlConnection As MySql.Data.MySqlClient.MySqlConnection = TryCast(Connection, MySql.Data.MySqlClient.MySqlConnection)
            Dim MyMySqlTransaction As MySql.Data.MySqlClient.MySqlTransaction = TryCast(Transaction, MySql.Data.MySqlClient.MySqlTransaction)


            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            str = "SELECT MIN(" & Expr & ") FROM " & Domain & Criteria

            If MyMySqlConnection.State = System.Data.ConnectionState.Closed Then
                MyMySqlConnection.Open()
            End If

            Dim MyMySqlCommand As MySql.Data.MySqlClient.MySqlCommand
            If Transaction Is Nothing Then
                MyMySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(str, MyMySqlConnection)
            Else
                MyMySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(str, MyMySqlConnection, MyMySqlTransaction)
            End If
            If nCommandTimeout > 0 Then MyMySqlCommand.CommandTimeout = nCommandTimeout
            obj = MyMySqlCommand.ExecuteScalar
            If MyMySqlCommand IsNot Nothing Then MyMySqlCommand.Dispose()

            If obj Is DBNull.Value Then obj = 0

            Return obj

        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then

            Dim MyNpgsqlConnection As Npgsql.NpgsqlConnection = TryCast(Connection, Npgsql.NpgsqlConnection)
            Dim MyNpgsqlTransaction As Npgsql.NpgsqlTransaction = TryCast(Transaction, Npgsql.NpgsqlTransaction)

            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            str = "SELECT MIN(" & Expr & ") FROM " & Domain & Criteria

            ' The same PostgreSQL rewrite as in DCount is applied before the command is created.
            Me.UpdateQueryForDBMS_ISNULL(str, eDBMS.ePostGreSQL)

            If MyNpgsqlConnection.State = System.Data.ConnectionState.Closed Then
                MyNpgsqlConnection.Open()
            End If

            Dim MyNpgsqlCommand As Npgsql.NpgsqlCommand

            If Transaction Is Nothing Then
                MyNpgsqlCommand = New Npgsql.NpgsqlCommand(str, MyNpgsqlConnection)
            Else
                MyNpgsqlCommand = New Npgsql.NpgsqlCommand(str, MyNpgsqlConnection, MyNpgsqlTransaction)
            End If
            If nCommandTimeout > 0 Then MyNpgsqlCommand.CommandTimeout = nCommandTimeout

            ' If the operation-in-progress exception is caught, obj stays Nothing. Because Nothing
            ' is not DBNull, this branch then returns Nothing instead of 0.
            Try
                Try
                    obj = MyNpgsqlCommand.ExecuteScalar

                Catch ex As Exception
                    Dim ExceptionText As String = ex.GetType().Name.Trim.ToLower

                    If ExceptionText = "NpgsqlOperationInProgressException".ToLower Then
                        ' ex: This action cannot be processed because another task is in progress for this connection.

                    Else
                        Throw New Exception("Die Abfrage konnte nicht ausgeführt werden: SQL: " & str, ex)
                    End If

                End Try

            Finally
                If MyNpgsqlCommand IsNot Nothing Then MyNpgsqlCommand.Dispose()

            End Try

            If obj Is DBNull.Value Then obj = 0

            Return obj

        ElseIf TypeOf Connection Is System.Data.SQLite.SQLiteConnection Then

            Dim MySQLiteConnection As System.Data.SQLite.SQLiteConnection = TryCast(Connection, System.Data.SQLite.SQLiteConnection)
            Dim MySQLiteTransaction As System.Data.SQLite.SQLiteTransaction = TryCast(Transaction, System.Data.SQLite.SQLiteTransaction)


            If Criteria <> "" Then
                Criteria = " WHERE " & Criteria
            End If

            str = "SELECT MIN(" & Expr & ") FROM " & Domain & Criteria

            If MySQLiteConnection.State = System.Data.ConnectionState.Closed Then
                MySQLiteConnection.Open()
            End If

            Dim MySQLiteCommand As System.Data.SQLite.SQLiteCommand
            If Transaction Is Nothing Then
                MySQLiteCommand = New System.Data.SQLite.SQLiteCommand(str, MySQLiteConnection)
            Else
                MySQLiteCommand = New System.Data.SQLite.SQLiteCommand(str, MySQLiteConnection, MySQLiteTransaction)
            End If
            If nCommandTimeout > 0 Then MySQLiteCommand.CommandTimeout = nCommandTimeout
            obj = MySQLiteCommand.ExecuteScalar
            If MySQLiteCommand IsNot Nothing Then MySQLiteCommand.Dispose()

            If obj Is DBNull.Value Then obj = 0

            Return obj

        End If

        ' Reached only for a connection type that matches no branch.
        Return Nothing

    End Function

    ''' <summary>
    ''' Sorts the matching rows ascending by Expr and returns the value in the last row, or Nothing
    ''' when no row matches. There is no null filter. DBNull sorts before other values in an
    ''' ascending DataTable sort, so DBNull.Value comes back only when every matching value is null.
    ''' As in DMin, Expr must be a column name.
    ''' </summary>
    Public Function DMax(DataTable As Data.DataTable, Expr As String, Optional ByVal Criteria As String = "") As Object
        If Criteria.Trim = "" Then
            Criteria = "1=1"
        End If

        Dim rows() As DataRow = DataTable.Select(Criteria, Expr & " ASC")

        If rows.Length = 0 Then
            Return Nothing
        Else
            Return rows.Last.Item(Expr)
        End If
    End Function

    ''' <summary>
    ''' DataSet counterpart of DMax, reading only the first table, with the same ordering and
    ''' Nothing result for no matching rows.
    ''' </summary>
    Public Function DMax(Dataset As Data.DataSet, Expr As String, Optional ByVal Criteria As String = "") As Object

        If Criteria.Trim = "" Then
            Criteria = "1=1"
        End If


        Dim rows() As DataRow = Dataset.Tables(0).Select(Criteria, Expr & " ASC")

        If rows.Length = 0 Then
            Return Nothing
        Else
            Return rows.Last.Item(Expr)
        End If

    End Function


End Class
End Namespace
