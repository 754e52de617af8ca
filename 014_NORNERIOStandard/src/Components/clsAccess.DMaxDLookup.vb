' Reads a single value from a database or an in-memory table, in the style of the Access domain
' functions DMax and DLookup. The connection-based methods check the runtime type of the untyped
' Connection argument and run one branch per provider: OleDb, SQL Server, SQL Server CE, Oracle,
' MySQL, PostgreSQL or SQLite. Each branch builds the SQL text, opens the connection if it is
' closed, binds the optional transaction and timeout, runs ExecuteScalar and maps DBNull to a
' fixed value. Failed queries are stored in the shared _LastQueryError field with the SQL
' attached, except on the branches that rethrow raw or wrapped errors without it. The DataTable
' and DataSet overloads of DLookup filter rows already in memory and touch no database.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports Oracle.ManagedDataAccess.Client
Imports MySql.Data.MySqlClient
Imports Npgsql
Imports System.Data.SQLite
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Namespace Components

    Partial Public Class clsAccess
#Region "Statistiken"
        ''' <summary>
        ''' Returns the largest value of Expr in Domain, optionally filtered by Criteria, which is
        ''' used without its WHERE keyword. A NULL maximum from an empty match is returned as boxed
        ''' Integer 0. A Nothing or unrecognised connection returns Nothing. An opened connection
        ''' stays open afterwards. Example on SqlConnection: Expr "ID", Domain "Orders", Criteria
        ''' "Status=1" gives "SELECT MAX(ID) FROM Orders WHERE Status=1".
        ''' </summary>
        Public Function DMax(ByVal Connection As Object,
                    ByVal Expr As String,
                    ByVal Domain As String,
                    Optional ByVal Criteria As String = "",
                    Optional ByVal nCommandTimeout As Integer = 0,
                    Optional ByVal Transaction As Object = Nothing,
                    Optional IsInsertUpdateLock As Boolean = True) As Object
            Dim strSQL As String = Nothing
            Dim Result As Object = Nothing
            'Connection prüfen
            If Connection Is Nothing Then
                ' With no connection nothing is queried and the caller gets Nothing, not 0.
                Return Nothing
            ElseIf TypeOf (Connection) Is OleDbConnection Then
                Dim cn As OleDbConnection = Connection
                ' The Object parameter is converted implicitly, so Transaction must be Nothing or
                ' an OleDbTransaction; any other type throws InvalidCastException here. The same
                ' rule holds for each provider branch below.
                Dim trx As OleDbTransaction = Transaction
                Dim eDBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS
                eDBMS = DBMS(cn)
                'ggf. Where ergänzen
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                ' Criteria is ByVal, so adding the WHERE prefix never changes the caller's string.
                ' VB treats a Nothing string as equal to "", so a Nothing criteria produces no
                ' WHERE clause.
                Select Case eDBMS
                    Case 3 'ORACLE
                        ' This variant sorts descending and keeps the first row instead of using
                        ' MAX, with a schema prefix from GetSchemaName. Example: "SELECT * FROM
                        ' (SELECT ID FROM <schema>.Orders WHERE Status=1 ORDER BY ID DESC) WHERE
                        ' ROWNUM < 2". With no matching rows ExecuteScalar returns Nothing rather
                        ' than DBNull, so the caller gets Nothing instead of 0.
                        strSQL = "SELECT * FROM (SELECT " & Expr & " FROM " & GetSchemaName(CType(cn, OleDbConnection), "", trx) & "." & Domain & Criteria & " ORDER BY " & Expr & " DESC) WHERE ROWNUM < 2"
                    Case Else
                        strSQL = "Select Max(" & Expr & ") FROM " & Domain & Criteria
                End Select
                'ggf Transaktion prüfen
                If cn.State = ConnectionState.Closed Then cn.Open()
                ' The connection is opened before the command is created, and it is not closed on
                ' return.
                Dim cmd As OleDbCommand
                If Transaction Is Nothing Then
                    cmd = New OleDbCommand(strSQL, CType(cn, OleDbConnection))
                Else
                    cmd = New OleDbCommand(strSQL, CType(cn, OleDbConnection), CType(trx, OleDbTransaction))
                End If
                ' A timeout of zero or less keeps the provider's default CommandTimeout.
                If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
                Result = cmd.ExecuteScalar
                If Not cmd Is Nothing Then cmd.Dispose() : cmd = Nothing
                ' MAX over zero matching rows yields one NULL row, which arrives as DBNull and is
                ' turned into 0 here.
                If Result Is Convert.DBNull Then Result = CType(0, Object)
                Return Result
            ElseIf TypeOf (Connection) Is SqlConnection Then
                Dim cn As SqlConnection = Connection
                Dim trx As SqlTransaction = Transaction
                If cn.State = ConnectionState.Closed Then cn.Open()
                'ggf. Where ergänzen
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                strSQL = "SELECT MAX(" & Expr & ") FROM " & Domain & Criteria
                ' InsertUpdateLock receives the connection and the finished SQL before execution.
                ' This happens only on the SQL Server branch, and only while IsInsertUpdateLock
                ' keeps its default True.
                If IsInsertUpdateLock Then
                    InsertUpdateLock(Connection, strSQL)
                End If

                Using cmd As New SqlCommand(strSQL, CType(cn, SqlConnection))
                    If Not trx Is Nothing Then
                        cmd.Transaction = CType(trx, SqlTransaction)
                    End If
                    If nCommandTimeout > 0 Then
                        cmd.CommandTimeout = nCommandTimeout
                    End If

                    ' The command is retried until it succeeds. An exception whose message
                    ' contains "Deadlocksituation" is swallowed and the same command runs again.
                    ' Any other exception gets the SQL under the "Query" data key, is stored in
                    ' _LastQueryError and is rethrown.
                    Dim blnCheck As Boolean = True
                    While blnCheck
                        Try
                            Result = cmd.ExecuteScalar
                            If Not cmd Is Nothing Then cmd.Dispose()
                            blnCheck = False
                        Catch ex As Exception
                            If ex.Message.Contains("Deadlocksituation") = False Then
                                ex.Data.Add("Query", strSQL)
                                _LastQueryError = ex
                                Throw ex
                            End If
                        End Try
                    End While
                End Using

                ' The DBNull mapping runs after the Using block, so Result already holds the
                ' scalar when the command is gone.
                If Result Is Convert.DBNull Then Result = CType(0, Object)
                Return Result
            ElseIf TypeOf (Connection) Is SqlCeConnection Then
                Dim cn As SqlCeConnection = Connection
                Dim trx As SqlCeTransaction = Transaction
                'ggf. Where ergänzen
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                strSQL = "SELECT MAX(" & Expr & ") FROM " & Domain & Criteria
                If cn.State = ConnectionState.Closed Then cn.Open()
                Dim cmd As SqlCeCommand
                ' This branch never reads nCommandTimeout, so SQL Server CE commands always keep
                ' the provider default.
                If Transaction Is Nothing Then
                    cmd = New SqlCeCommand(strSQL, CType(cn, SqlCeConnection))
                Else
                    cmd = New SqlCeCommand(strSQL, CType(cn, SqlCeConnection), CType(trx, SqlCeTransaction))
                End If
                Result = cmd.ExecuteScalar
                If Not cmd Is Nothing Then cmd.Dispose() : cmd = Nothing
                If Result Is Convert.DBNull Then Result = CType(0, Object)
                Return Result
            ElseIf TypeOf (Connection) Is OracleConnection Then
                Dim cn As OracleConnection = Connection
                Dim trx As OracleTransaction = Transaction
                'ggf. Where ergänzen
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                strSQL = "SELECT MAX(" & Expr & ") FROM " & Domain & Criteria
                If cn.State = ConnectionState.Closed Then cn.Open()
                Dim cmd As New OracleCommand(strSQL, CType(cn, OracleConnection))
                If Not trx Is Nothing Then cmd.Transaction = CType(trx, OracleTransaction)
                If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
                Result = cmd.ExecuteScalar
                If Not cmd Is Nothing Then cmd.Dispose() : cmd = Nothing
                If Result Is Convert.DBNull Then Result = CType(0, Object)
                Return Result
            ElseIf TypeOf (Connection) Is MySqlConnection Then
                Dim cn As MySqlConnection = Connection
                Dim trx As MySqlTransaction = Transaction
                'ggf. Where ergänzen
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                strSQL = "SELECT MAX(" & Expr & ") FROM " & Domain & Criteria
                If cn.State = ConnectionState.Closed Then cn.Open()
                Dim cmd As MySqlCommand
                If Transaction Is Nothing Then
                    cmd = New MySqlCommand(strSQL, CType(cn, MySqlConnection))
                Else
                    cmd = New MySqlCommand(strSQL, CType(cn, MySqlConnection), CType(trx, MySqlTransaction))
                End If
                If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
                Result = cmd.ExecuteScalar
                If Not cmd Is Nothing Then cmd.Dispose() : cmd = Nothing
                If Result Is Convert.DBNull Then Result = CType(0, Object)
                Return Result
            ElseIf TypeOf (Connection) Is NpgsqlConnection Then
                Dim cn As NpgsqlConnection = Connection
                Dim trx As NpgsqlTransaction = Transaction
                'ggf. Where ergänzen
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                strSQL = "SELECT MAX(" & Expr & ") FROM " & Domain & Criteria
                ' For PostgreSQL the SQL text is passed to UpdateQueryForDBMS_ISNULL, tagged as
                ' ePostGreSQL, before the connection is opened.
                UpdateQueryForDBMS_ISNULL(strSQL, Enums.eDBMS.ePostGreSQL)
                If cn.State = ConnectionState.Closed Then cn.Open()
                Dim cmd As NpgsqlCommand
                If Transaction Is Nothing Then
                    cmd = New NpgsqlCommand(strSQL, CType(cn, NpgsqlConnection))
                Else
                    cmd = New NpgsqlCommand(strSQL, CType(cn, NpgsqlConnection), CType(trx, NpgsqlTransaction))
                End If
                If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
                Try
                    Try
                        Result = cmd.ExecuteScalar
                    Catch ex As Exception
                        ' Exceptions are matched by type name, case-insensitively, rather than by
                        ' a typed Catch.
                        Select Case ex.[GetType]().Name.Trim().ToLower
                            ' An NpgsqlOperationInProgressException is swallowed, leaving Result
                            ' as Nothing. Any other error is wrapped in a new Exception whose
                            ' message carries the SQL. This branch does not set _LastQueryError.
                            Case "NpgsqlOperationInProgressException".ToLower
                            Case Else
                                Throw New Exception($"Die Abfrage konnte nicht ausgeführt werden: SQL: {strSQL}", ex)
                        End Select
                    End Try
                Finally
                    ' Finally disposes the command whether the query succeeded, was swallowed or
                    ' threw.
                    cmd?.Dispose() : cmd = Nothing
                End Try
                ' After a swallowed in-progress exception, Result is Nothing rather than DBNull,
                ' so this returns Nothing, not 0.
                If Result Is Convert.DBNull Then Result = CType(0, Object)
                Return Result
            ElseIf TypeOf (Connection) Is SQLiteConnection Then
                Dim cn As SQLiteConnection = Connection
                Dim trx As SQLiteTransaction = Transaction
                'ggf. Where ergänzen
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                strSQL = "SELECT MAX(" & Expr & ") FROM " & Domain & Criteria
                If cn.State = ConnectionState.Closed Then cn.Open()
                Dim cmd As SQLiteCommand
                If Transaction Is Nothing Then
                    cmd = New SQLiteCommand(strSQL, CType(cn, SQLiteConnection))
                Else
                    cmd = New SQLiteCommand(strSQL, CType(cn, SQLiteConnection), CType(trx, SQLiteTransaction))
                End If
                If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
                Result = cmd.ExecuteScalar
                If Not cmd Is Nothing Then cmd.Dispose() : cmd = Nothing
                If Result Is Convert.DBNull Then Result = CType(0, Object)
                Return Result
            Else
                ' Connection types outside the seven handled providers return Nothing without
                ' running any query.
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Returns the Expr column of the first row of DataTable that matches the Criteria filter
        ''' expression. Expr must be a column name, because it goes to DataRow.Item; an unknown name
        ''' throws. A Nothing table or no matching row returns Nothing. A DBNull cell is returned as
        ''' DBNull, unlike the database overloads.
        ''' </summary>
        Public Function DLookup(ByVal DataTable As DataTable,
                    ByVal Expr As String,
                    Optional ByVal Criteria As String = "") As Object
            Dim Result As Object = Nothing
            Dim rows As DataRow()

            If DataTable Is Nothing Then Return Result
            'Query ausführen
            rows = DataTable.Select(Criteria)
            ' When nothing matches, Result still holds its initial Nothing.
            If rows.Length = 0 Then
                Return Result
            Else
                ' Only the first element of the Select result is read; further matches are
                ' ignored.
                Result = rows(0).Item(Expr)
                rows = Nothing
                Return Result
            End If
        End Function

        ''' <summary>
        ''' Same lookup as the DataTable overload, but only on Dataset.Tables(0). Other tables are
        ''' never searched, and a DataSet with no tables throws at the Tables(0) access.
        ''' </summary>
        Public Function DLookup(ByVal Dataset As DataSet,
                                ByVal Expr As String,
                                Optional ByVal Criteria As String = "") As Object
            Dim Result As Object = Nothing
            Dim rows As DataRow()

            If Dataset Is Nothing Then Return Result
            'Query ausführen
            rows = Dataset.Tables(0).Select(Criteria)
            If rows.Length = 0 Then
                Return Result
            Else
                Result = rows(0).Item(Expr)
                rows = Nothing
                Return Result
            End If
        End Function

        ''' <summary>
        ''' Returns the first column of the first row of "SELECT Expr FROM Domain [WHERE Criteria]".
        ''' Zero rows and a NULL value both become Nothing, where DMax returns 0 for an empty match.
        ''' Connection, transaction, timeout and IsInsertUpdateLock follow the same rules as in
        ''' DMax. The errors recorded in _LastQueryError and the exceptions rethrown differ per
        ''' branch.
        ''' </summary>
        Public Function DLookup(ByVal Connection As Object,
                                ByVal Expr As String,
                                ByVal Domain As String,
                                Optional ByVal Criteria As String = "",
                                Optional ByVal nCommandTimeout As Integer = 0,
                                Optional ByVal Transaction As Object = Nothing,
                                Optional IsInsertUpdateLock As Boolean = True) As Object

            Dim eDBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS

            Dim strSQL As String = Nothing
            Dim Result As Object = Nothing

            'Connection prüfen
            If Connection Is Nothing Then
                Return Nothing
            ElseIf TypeOf (Connection) Is OleDbConnection Then
                Dim cn As OleDbConnection = Connection
                Dim trx As OleDbTransaction = Transaction

                eDBMS = DBMS(cn)
                'ggf. Where ergänzen
                If cn.State = ConnectionState.Closed Then cn.Open()
                ' Here the connection is opened before the query is built, so GetSchemaName below
                ' runs on an open connection.
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                Select Case eDBMS
                    Case 3 'ORACLE
                        ' For the case-3 DBMS only the schema prefix is added. There is no row
                        ' limit, and ExecuteScalar simply takes the first row returned.
                        strSQL = "SELECT " & Expr & " FROM " & GetSchemaName(CType(cn, OleDbConnection), "", trx) & "." & Domain & Criteria
                    Case Else
                        strSQL = "SELECT " & Expr & " FROM " & Domain & Criteria
                End Select
                Dim cmd As OleDbCommand
                If Transaction Is Nothing Then
                    cmd = New OleDbCommand(strSQL, CType(cn, OleDbConnection))
                Else
                    cmd = New OleDbCommand(strSQL, CType(cn, OleDbConnection), CType(trx, OleDbTransaction))
                End If
                If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
                ' The SQL is attached under "Query" and kept in _LastQueryError before the
                ' exception is rethrown. The command is disposed only on the success path.
                Try
                    Result = cmd.ExecuteScalar
                Catch ex As Exception
                    ex.Data.Add("Query", strSQL)
                    _LastQueryError = ex
                    Throw ex
                End Try
                If Not cmd Is Nothing Then cmd.Dispose() : cmd = Nothing
                ' DBNull becomes Nothing, so callers cannot tell a NULL column from a missing row.
                If Result Is Convert.DBNull Then Result = Nothing
                Return Result
            ElseIf TypeOf (Connection) Is SqlConnection Then
                Dim cn As SqlConnection = Connection
                Dim trx As SqlTransaction = Transaction
                If cn.State = ConnectionState.Closed Then cn.Open()
                'ggf. Where ergänzen
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                strSQL = "SELECT " & Expr & " FROM " & Domain & Criteria

                If IsInsertUpdateLock Then
                    ' The same InsertUpdateLock step as in DMax, again only for SQL Server.
                    InsertUpdateLock(Connection, strSQL)
                End If

                Using cmd As New SqlCommand(strSQL, CType(cn, SqlConnection))
                    If Not trx Is Nothing Then
                        cmd.Transaction = CType(trx, SqlTransaction)
                    End If
                    If nCommandTimeout > 0 Then
                        cmd.CommandTimeout = nCommandTimeout
                    End If

                    ' A message containing "Deadlocksituation" reruns the command. Any other
                    ' failure is recorded and rethrown. The Using block disposes the command on
                    ' every exit.
                    Dim blnCheck As Boolean = True
                    While blnCheck
                        Try
                            Result = cmd.ExecuteScalar
                            blnCheck = False
                        Catch ex As Exception
                            If ex.Message.Contains("Deadlocksituation") = False Then
                                ex.Data.Add("Query", strSQL)
                                _LastQueryError = ex
                                Throw ex
                            End If
                        End Try
                    End While
                End Using

                If Result Is Convert.DBNull Then Result = Nothing
                Return Result
            ElseIf TypeOf (Connection) Is SqlCeConnection Then
                Dim cn As SqlCeConnection = Connection
                Dim trx As SqlCeTransaction = Transaction
                'ggf. Where ergänzen
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                strSQL = "SELECT " & Expr & " FROM " & Domain & Criteria
                If cn.State = ConnectionState.Closed Then cn.Open()
                Dim cmd As SqlCeCommand
                If Transaction Is Nothing Then
                    cmd = New SqlCeCommand(strSQL, CType(cn, SqlCeConnection))
                Else
                    cmd = New SqlCeCommand(strSQL, CType(cn, SqlCeConnection), CType(trx, SqlCeTransaction))
                End If
                ' No timeout is applied here either; nCommandTimeout is ignored for SQL Server CE.
                Try
                    Result = cmd.ExecuteScalar
                Catch ex As Exception
                    ex.Data.Add("Query", strSQL)
                    _LastQueryError = ex
                    Throw ex
                End Try
                If Not cmd Is Nothing Then cmd.Dispose() : cmd = Nothing
                If Result Is Convert.DBNull Then Result = Nothing
                Return Result
            ElseIf TypeOf (Connection) Is OracleConnection Then
                Dim cn As OracleConnection = Connection
                Dim trx As OracleTransaction = Transaction
                'ggf. Where ergänzen
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                strSQL = "SELECT " & Expr & " FROM " & Domain & Criteria
                If cn.State = ConnectionState.Closed Then cn.Open()
                Dim cmd As New OracleCommand(strSQL, CType(cn, OracleConnection))
                If Not trx Is Nothing Then cmd.Transaction = CType(trx, OracleTransaction)
                If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
                Try
                    Result = cmd.ExecuteScalar
                Catch ex As Exception
                    ex.Data.Add("Query", strSQL)
                    _LastQueryError = ex
                    Throw ex
                End Try
                If Not cmd Is Nothing Then cmd.Dispose() : cmd = Nothing
                If Result Is Convert.DBNull Then Result = Nothing
                Return Result
            ElseIf TypeOf (Connection) Is MySqlConnection Then
                Dim cn As MySqlConnection = Connection
                Dim trx As MySqlTransaction = Transaction
                'ggf. Where ergänzen
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                strSQL = "SELECT " & Expr & " FROM " & Domain & Criteria
                If cn.State = ConnectionState.Closed Then cn.Open()
                Dim cmd As MySqlCommand
                If Transaction Is Nothing Then
                    cmd = New MySqlCommand(strSQL, CType(cn, MySqlConnection))
                Else
                    cmd = New MySqlCommand(strSQL, CType(cn, MySqlConnection), CType(trx, MySqlTransaction))
                End If
                If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
                Try
                    Result = cmd.ExecuteScalar
                Catch ex As Exception
                    ex.Data.Add("Query", strSQL)
                    _LastQueryError = ex
                    Throw ex
                End Try
                If Not cmd Is Nothing Then cmd.Dispose() : cmd = Nothing
                If Result Is Convert.DBNull Then Result = Nothing
                Return Result
            ElseIf TypeOf (Connection) Is NpgsqlConnection Then
                Dim cn As NpgsqlConnection = Connection
                Dim trx As NpgsqlTransaction = Transaction
                'ggf. Where ergänzen
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                strSQL = "SELECT " & Expr & " FROM " & Domain & Criteria
                ' The same UpdateQueryForDBMS_ISNULL call as in DMax, made with the finished
                ' SELECT text.
                UpdateQueryForDBMS_ISNULL(strSQL, Enums.eDBMS.ePostGreSQL)
                If cn.State = ConnectionState.Closed Then cn.Open()
                Dim cmd As NpgsqlCommand
                If Transaction Is Nothing Then
                    cmd = New NpgsqlCommand(strSQL, CType(cn, NpgsqlConnection))
                Else
                    cmd = New NpgsqlCommand(strSQL, CType(cn, NpgsqlConnection), CType(trx, NpgsqlTransaction))
                End If
                If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
                Try
                    Try
                        Result = cmd.ExecuteScalar
                    Catch ex As Exception
                        ' Unlike DMax, the SQL and the error are recorded in _LastQueryError
                        ' before the type check. The swallowed in-progress exception is therefore
                        ' still visible there, even though Nothing is returned.
                        ex.Data.Add("Query", strSQL)
                        _LastQueryError = ex
                        Select Case ex.[GetType]().Name.Trim().ToLower
                            Case "NpgsqlOperationInProgressException".ToLower
                            Case Else
                                Throw New Exception($"Die Abfrage konnte nicht ausgeführt werden: SQL: {strSQL}", ex)
                        End Select
                    End Try
                Finally
                    cmd?.Dispose() : cmd = Nothing
                End Try
                If Result Is Convert.DBNull Then Result = Nothing
                Return Result
            ElseIf TypeOf (Connection) Is SQLiteConnection Then
                Dim cn As SQLiteConnection = Connection
                Dim trx As SQLiteTransaction = Transaction
                'ggf. Where ergänzen
                If Criteria <> "" Then Criteria = " WHERE " & Criteria
                strSQL = "SELECT " & Expr & " FROM " & Domain & Criteria
                If cn.State = ConnectionState.Closed Then cn.Open()
                Dim cmd As SQLiteCommand
                If Transaction Is Nothing Then
                    cmd = New SQLiteCommand(strSQL, CType(cn, SQLiteConnection))
                Else
                    cmd = New SQLiteCommand(strSQL, CType(cn, SQLiteConnection), CType(trx, SQLiteTransaction))
                End If
                If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
                Try
                    ' The same record-and-rethrow pattern as the other non-SQL-Server branches,
                    ' leaving the command undisposed when the query throws.
                    Result = cmd.ExecuteScalar
                Catch ex As Exception
                    ex.Data.Add("Query", strSQL)
                    _LastQueryError = ex
                    Throw ex
                End Try
                If Not cmd Is Nothing Then cmd.Dispose() : cmd = Nothing
                If Result Is Convert.DBNull Then Result = Nothing
                Return Result
            Else
                ' Unrecognised connection types return Nothing, the same value as a missing row.
                Return Nothing
            End If
        End Function

#End Region
    End Class
End Namespace
