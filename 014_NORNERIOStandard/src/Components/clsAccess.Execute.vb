' Runs SQL against whichever ADO.NET provider the caller's connection object turns out to be,
' choosing the branch by a runtime type test and repeating the same sequence in each branch: open
' if closed, build a command, execute, dispose. Execute returns an affected-row count,
' ExecuteScalar returns a single value, and ExistConstraint builds a provider-specific COUNT(*)
' query and routes it through ExecuteScalar. Each method opens a closed connection itself but
' never closes it, so the caller keeps ownership of the connection's lifetime. Most branches store
' a failure in the shared _LastQueryError field, with the statement attached under the "Query"
' data key, before rethrowing it; some branches instead turn recognised error messages into -1.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports Oracle.ManagedDataAccess.Client
Imports MySql.Data.MySqlClient
Imports Npgsql
Imports System.Data.SQLite
Imports NORNERIO.Standard.BaseClasses.Enums

Namespace Components
Partial Public Class clsAccess
    ''' <summary>
    ''' Return contract: -1 for a missing connection, 0 for blank SQL, otherwise the provider's
    ''' affected-row count with -1 folded to 0. So -1 also marks the recognised errors that the SQL
    ''' Server CE, Oracle and PostgreSQL branches absorb. Transaction is typed Object and must
    ''' belong to the same provider as Connection, because each branch casts it with CType; Nothing
    ''' casts to Nothing and means no transaction.
    ''' </summary>
    Public Function Execute(ByVal Connection As Object, ByVal sSQL As String, Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing, Optional ByVal IsInsertUpdateLock As Boolean = True) As Integer
        Dim nRet As Integer
        ' Only read by the unsupported-connection error at the end, which shows this shortened
        ' text plus "..." instead of the whole statement.
        Dim sTempSQL As String = clsGlobalFunctions.Substring(sSQL, 100) & "..." 'für eine mögliche Dump- LoggerAusgabe
        ' The connection test comes before any use of sSQL, so a null connection returns -1 no
        ' matter what the statement holds.
        If Connection Is Nothing Then
            Return -1
        ElseIf sSQL.Trim = "" Then
            ' Whitespace-only SQL counts as no work and returns zero rows without opening or
            ' touching the connection.
            Return 0
        ElseIf TypeOf Connection Is System.Data.OleDb.OleDbConnection Then
            Dim cConnection As System.Data.OleDb.OleDbConnection = CType(Connection, System.Data.OleDb.OleDbConnection)
            ' CType of Nothing yields Nothing, so an absent transaction passes through here and is
            ' handled by the constructor choice below.
            Dim cTransaction As System.Data.OleDb.OleDbTransaction = CType(Transaction, System.Data.OleDb.OleDbTransaction)
            Dim uCommand As System.Data.OleDb.OleDbCommand
            ' Only the Closed state triggers Open, and the connection is left open after the call
            ' for the caller to reuse or close.
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            If Transaction Is Nothing Then
                uCommand = New OleDb.OleDbCommand(sSQL, cConnection)
            Else
                uCommand = New OleDb.OleDbCommand(sSQL, cConnection, cTransaction)
            End If
            ' Zero, the default, or a negative value keeps the provider's own command timeout.
            If nCommandTimeout > 0 Then uCommand.CommandTimeout = nCommandTimeout
            Try
                nRet = uCommand.ExecuteNonQuery()
            Catch ex As System.Exception
                ' The full statement goes into the exception's Data, and the exception is kept in
                ' _LastQueryError so a caller can inspect it after catching.
                ex.Data.Add("Query", sSQL)
                _LastQueryError = ex
                Throw ex
            End Try
            uCommand?.Dispose()
            ' ExecuteNonQuery reports -1 when no row count applies, for example after CREATE
            ' TABLE, and this maps it to 0 so success is never negative.
            If nRet = -1 Then nRet = 0
            Return nRet

        ElseIf TypeOf Connection Is System.Data.SqlClient.SqlConnection Then
            Dim cConnection As System.Data.SqlClient.SqlConnection = CType(Connection, System.Data.SqlClient.SqlConnection)
            Dim cTransaction As System.Data.SqlClient.SqlTransaction = CType(Transaction, System.Data.SqlClient.SqlTransaction)
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            ' Runs before the command is built and whenever IsInsertUpdateLock is True, which is
            ' the default. It receives the raw SQL and the connection but not the transaction.
            If IsInsertUpdateLock Then InsertUpdateLock(Connection, sSQL)
            ' Using disposes the command on every exit, including an exception thrown out of the
            ' retry loop.
            Using uCommand As New System.Data.SqlClient.SqlCommand(sSQL, cConnection)
                If Not cTransaction Is Nothing Then uCommand.Transaction = cTransaction
                If nCommandTimeout > 0 Then uCommand.CommandTimeout = nCommandTimeout
                ' Retries the same command as long as each failure's message contains
                ' "Deadlocksituation". Success leaves through Exit Do and any other error leaves
                ' through Throw, with no retry count or delay in between.
                Do
                    Try
                        nRet = uCommand.ExecuteNonQuery()
                        Exit Do
                    Catch ex As System.Exception
                        ' The match is on literal message text. A deadlock attempt that is retried
                        ' is not recorded in _LastQueryError and gets no "Query" entry.
                        If ex.Message.Contains("Deadlocksituation") Then
                        Else
                            ex.Data.Add("Query", sSQL)
                            _LastQueryError = ex
                            Throw ex
                        End If
                    End Try
                Loop
            End Using
            If nRet = -1 Then nRet = 0
            Return nRet

        ElseIf TypeOf Connection Is System.Data.SQLite.SQLiteConnection Then
            ' Follows the same sequence as the OleDb branch: open if closed, pick the constructor
            ' by transaction, apply the optional timeout, record the error and rethrow.
            Dim cConnection As System.Data.SQLite.SQLiteConnection = CType(Connection, System.Data.SQLite.SQLiteConnection)
            Dim cTransaction As System.Data.SQLite.SQLiteTransaction = CType(Transaction, System.Data.SQLite.SQLiteTransaction)
            Dim uCommand As System.Data.SQLite.SQLiteCommand
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            If Transaction Is Nothing Then
                uCommand = New System.Data.SQLite.SQLiteCommand(sSQL, cConnection)
            Else
                uCommand = New System.Data.SQLite.SQLiteCommand(sSQL, cConnection, cTransaction)
            End If
            If nCommandTimeout > 0 Then uCommand.CommandTimeout = nCommandTimeout
            Try
                nRet = uCommand.ExecuteNonQuery()
            Catch ex As System.Exception
                ex.Data.Add("Query", sSQL)
                _LastQueryError = ex
                Throw ex
            End Try
            uCommand?.Dispose()
            If nRet = -1 Then nRet = 0
            Return nRet


        ElseIf TypeOf Connection Is System.Data.SqlServerCe.SqlCeConnection Then
            ' This branch never applies nCommandTimeout, so SQL Server CE commands always run with
            ' the provider's default timeout.
            Dim cConnection As System.Data.SqlServerCe.SqlCeConnection = CType(Connection, System.Data.SqlServerCe.SqlCeConnection)
            Dim cTransaction As System.Data.SqlServerCe.SqlCeTransaction = CType(Transaction, System.Data.SqlServerCe.SqlCeTransaction)
            Dim uCommand As System.Data.SqlServerCe.SqlCeCommand
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            If Transaction Is Nothing Then
                uCommand = New SqlServerCe.SqlCeCommand(sSQL, cConnection)
            Else
                uCommand = New SqlServerCe.SqlCeCommand(sSQL, cConnection, cTransaction)
            End If
            Try
                nRet = uCommand.ExecuteNonQuery()
            Catch ex As System.Exception
                ' A message that contains both "NTEXT" and "IMAGE" makes Execute return -1 without
                ' setting _LastQueryError, so the caller learns of it only through the return
                ' value.
                If ex.Message.Contains("NTEXT") AndAlso ex.Message.Contains("IMAGE") Then
                    Return -1
                Else
                    ex.Data.Add("Query", sSQL)
                    _LastQueryError = ex
                    Throw ex
                End If
            End Try
            uCommand?.Dispose()
            If nRet = -1 Then nRet = 0
            Return nRet

        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            Dim cConnection As Oracle.ManagedDataAccess.Client.OracleConnection = CType(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim cTransaction As Oracle.ManagedDataAccess.Client.OracleTransaction = CType(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            ' The transaction is attached through the property after construction rather than
            ' through a constructor overload, which has the same effect as in the other branches.
            Dim uCommand As Oracle.ManagedDataAccess.Client.OracleCommand = New Oracle.ManagedDataAccess.Client.OracleCommand(sSQL, cConnection)
            If Not cTransaction Is Nothing Then uCommand.Transaction = cTransaction
            If nCommandTimeout > 0 Then uCommand.CommandTimeout = nCommandTimeout
            Try
                nRet = uCommand.ExecuteNonQuery()
            Catch ex As System.Exception
                ' Messages beginning with either of these two codes return -1 and are not recorded
                ' in _LastQueryError; every other error is rethrown.
                If ex.Message.StartsWith("ORA-30556") OrElse ex.Message.StartsWith("ORA-22859") Then
                    Return -1
                Else
                    ex.Data.Add("Query", sSQL)
                    _LastQueryError = ex
                    Throw ex
                End If
            End Try
            uCommand?.Dispose()
            If nRet = -1 Then nRet = 0
            Return nRet

        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
            ' Same sequence as the OleDb and SQLite branches, including the optional timeout and
            ' the error recording.
            Dim cConnection As MySql.Data.MySqlClient.MySqlConnection = CType(Connection, MySql.Data.MySqlClient.MySqlConnection)
            Dim cTransaction As MySql.Data.MySqlClient.MySqlTransaction = CType(Transaction, MySql.Data.MySqlClient.MySqlTransaction)
            Dim uCommand As MySql.Data.MySqlClient.MySqlCommand
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            If Transaction Is Nothing Then
                uCommand = New MySql.Data.MySqlClient.MySqlCommand(sSQL, cConnection)
            Else
                uCommand = New MySql.Data.MySqlClient.MySqlCommand(sSQL, cConnection, cTransaction)
            End If
            If nCommandTimeout > 0 Then uCommand.CommandTimeout = nCommandTimeout
            Try
                nRet = uCommand.ExecuteNonQuery()
            Catch ex As System.Exception
                ex.Data.Add("Query", sSQL)
                _LastQueryError = ex
                Throw ex
            End Try
            uCommand?.Dispose()
            If nRet = -1 Then nRet = 0
            Return nRet

        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
            Dim cConnection As Npgsql.NpgsqlConnection = CType(Connection, Npgsql.NpgsqlConnection)
            Dim cTransaction As Npgsql.NpgsqlTransaction = CType(Transaction, Npgsql.NpgsqlTransaction)
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            ' The return value is not kept, so a rewrite of sSQL reaches the command below only if
            ' this routine changes the string through a ByRef parameter.
            UpdateQueryForDBMS_ISNULL(sSQL, eDBMS.ePostGreSQL)
            Dim uCommand As Npgsql.NpgsqlCommand
            If Transaction Is Nothing Then
                uCommand = New Npgsql.NpgsqlCommand(sSQL, cConnection)
            Else
                uCommand = New Npgsql.NpgsqlCommand(sSQL, cConnection, cTransaction)
            End If
            If nCommandTimeout > 0 Then uCommand.CommandTimeout = nCommandTimeout
            ' The outer Try/Finally disposes the command on every path, including the early Return
            ' -1 and the wrapped rethrow.
            Try
                Try
                    nRet = uCommand.ExecuteNonQuery()
                Catch ex As System.Exception
                    ' Unlike the other branches, the error is recorded before it is classified.
                    ' _LastQueryError therefore stays set even when the call ends by returning -1
                    ' or by ignoring the exception.
                    ex.Data.Add("Query", sSQL)
                    _LastQueryError = ex
                    ' The test ignores case. For example, a message like 'relation "x" does not
                    ' exist' returns -1, as does any message starting with "42P01".
                    If ex.Message.ToUpper.StartsWith("42P01") OrElse ex.Message.ToLower.Contains("does not exist") Then Return -1
                    ' The exception is classified by its lower-cased simple type name. For
                    ' NpgsqlOperationInProgressException the empty Case lets execution continue
                    ' with nRet still at its default of 0, so Execute returns 0. Any other type is
                    ' wrapped in a new exception whose message contains the full SQL and whose
                    ' inner exception is the original.
                    Select Case ex.GetType().Name.Trim.ToLower()
                        Case "NpgsqlOperationInProgressException".ToLower()
                        Case Else
                            Throw New System.Exception($"Die Abfrage konnte nicht ausgeführt werden: SQL: {sSQL}", ex)
                    End Select
                End Try
            Finally
                uCommand?.Dispose()
            End Try
            If nRet = -1 Then nRet = 0
            Return nRet

        Else
            ' Any connection type not listed above is rejected with an exception rather than a
            ' return code, unlike the null case.
            Throw New System.Exception($"Ein SQL-Befehl konnte nicht erfolgreich ausgeführt werden. Die angegebene Datenbankverbindung wird nicht unterstützt.{vbCrLf}SQL: {sTempSQL}")

        End If

    End Function

    ''' <summary>
    ''' Returns the first column of the first row, with DBNull mapped to Nothing so callers test a
    ''' single value. A null connection and an unsupported provider both give Nothing, whereas
    ''' Execute throws for an unsupported provider. There is no blank-SQL shortcut, so an empty
    ''' statement goes to the provider.
    ''' </summary>
    Public Function ExecuteScalar(ByVal Connection As Object, ByVal sSQL As String, Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing, Optional ByVal IsInsertUpdateLock As Boolean = True) As Object
        Dim cResult As Object = Nothing
        If Connection Is Nothing Then
            Return Nothing

        ElseIf TypeOf Connection Is System.Data.OleDb.OleDbConnection Then
            Dim cConnection As System.Data.OleDb.OleDbConnection = CType(Connection, System.Data.OleDb.OleDbConnection)
            Dim cTransaction As System.Data.OleDb.OleDbTransaction = CType(Transaction, System.Data.OleDb.OleDbTransaction)
            Dim uCommand As System.Data.OleDb.OleDbCommand
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            If Transaction Is Nothing Then
                uCommand = New OleDb.OleDbCommand(sSQL, cConnection)
            Else
                uCommand = New OleDb.OleDbCommand(sSQL, cConnection, cTransaction)
            End If
            If nCommandTimeout > 0 Then uCommand.CommandTimeout = nCommandTimeout
            Try
                cResult = uCommand.ExecuteScalar
            Catch ex As System.Exception
                ex.Data.Add("Query", sSQL)
                _LastQueryError = ex
                Throw ex
            End Try
            uCommand?.Dispose()
            ' For example, SELECT MAX(x) over an empty table returns DBNull, which the caller
            ' receives as Nothing.
            If cResult Is DBNull.Value Then cResult = Nothing
            Return cResult

        ElseIf TypeOf Connection Is System.Data.SqlClient.SqlConnection Then
            Dim cConnection As System.Data.SqlClient.SqlConnection = CType(Connection, System.Data.SqlClient.SqlConnection)
            Dim cTransaction As System.Data.SqlClient.SqlTransaction = CType(Transaction, System.Data.SqlClient.SqlTransaction)
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            ' Same lock call and deadlock-retry loop as the SQL Server branch of Execute, with the
            ' same message match.
            If IsInsertUpdateLock Then InsertUpdateLock(Connection, sSQL)
            Using uCommand As New System.Data.SqlClient.SqlCommand(sSQL, cConnection)
                If Not cTransaction Is Nothing Then uCommand.Transaction = cTransaction
                If nCommandTimeout > 0 Then uCommand.CommandTimeout = nCommandTimeout
                Do
                    Try
                        cResult = uCommand.ExecuteScalar
                        Exit Do
                    Catch ex As System.Exception
                        If ex.Message.Contains("Deadlocksituation") Then
                        Else
                            ex.Data.Add("Query", sSQL)
                            _LastQueryError = ex
                            Throw ex
                        End If
                    End Try
                Loop
            End Using
            If cResult Is DBNull.Value Then cResult = Nothing
            Return cResult

        ElseIf TypeOf Connection Is System.Data.SqlServerCe.SqlCeConnection Then
            Dim cConnection As System.Data.SqlServerCe.SqlCeConnection = CType(Connection, System.Data.SqlServerCe.SqlCeConnection)
            Dim cTransaction As System.Data.SqlServerCe.SqlCeTransaction = CType(Transaction, System.Data.SqlServerCe.SqlCeTransaction)
            ' As in Execute, the SQL Server CE branch ignores nCommandTimeout, but here every
            ' error is recorded and rethrown, with no NTEXT/IMAGE exception to that.
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            Dim uCommand As System.Data.SqlServerCe.SqlCeCommand
            If Transaction Is Nothing Then
                uCommand = New SqlServerCe.SqlCeCommand(sSQL, cConnection)
            Else
                uCommand = New SqlServerCe.SqlCeCommand(sSQL, cConnection, cTransaction)
            End If
            Try
                cResult = CType(uCommand.ExecuteScalar(), Object)
            Catch ex As System.Exception
                ex.Data.Add("Query", sSQL)
                _LastQueryError = ex
                Throw ex
            End Try
            uCommand?.Dispose()
            If cResult Is DBNull.Value Then cResult = Nothing
            Return cResult

        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            Dim cConnection As Oracle.ManagedDataAccess.Client.OracleConnection = CType(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim cTransaction As Oracle.ManagedDataAccess.Client.OracleTransaction = CType(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            Dim uCommand As Oracle.ManagedDataAccess.Client.OracleCommand = New Oracle.ManagedDataAccess.Client.OracleCommand(sSQL, cConnection)
            If Not cTransaction Is Nothing Then uCommand.Transaction = cTransaction
            If nCommandTimeout > 0 Then uCommand.CommandTimeout = nCommandTimeout
            Try
                cResult = CType(uCommand.ExecuteScalar(), Object)
            Catch ex As System.Exception
                ex.Data.Add("Query", sSQL)
                _LastQueryError = ex
                Throw ex
            End Try
            uCommand?.Dispose()
            If cResult Is DBNull.Value Then cResult = Nothing
            Return cResult

        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
            Dim cConnection As MySql.Data.MySqlClient.MySqlConnection = CType(Connection, MySql.Data.MySqlClient.MySqlConnection)
            Dim cTransaction As MySql.Data.MySqlClient.MySqlTransaction = CType(Transaction, MySql.Data.MySqlClient.MySqlTransaction)
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            Dim uCommand As MySql.Data.MySqlClient.MySqlCommand
            If Transaction Is Nothing Then
                uCommand = New MySql.Data.MySqlClient.MySqlCommand(sSQL, cConnection)
            Else
                uCommand = New MySql.Data.MySqlClient.MySqlCommand(sSQL, cConnection, cTransaction)
            End If
            If nCommandTimeout > 0 Then uCommand.CommandTimeout = nCommandTimeout
            Try
                cResult = uCommand.ExecuteScalar
            Catch ex As System.Exception
                ex.Data.Add("Query", sSQL)
                _LastQueryError = ex
                Throw ex
            End Try
            uCommand?.Dispose()
            If cResult Is DBNull.Value Then cResult = Nothing
            Return cResult

        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
            Dim cConnection As Npgsql.NpgsqlConnection = CType(Connection, Npgsql.NpgsqlConnection)
            Dim cTransaction As Npgsql.NpgsqlTransaction = CType(Transaction, Npgsql.NpgsqlTransaction)
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            UpdateQueryForDBMS_ISNULL(sSQL, eDBMS.ePostGreSQL)
            Dim uCommand As Npgsql.NpgsqlCommand
            If Transaction Is Nothing Then
                uCommand = New Npgsql.NpgsqlCommand(sSQL, cConnection)
            Else
                uCommand = New Npgsql.NpgsqlCommand(sSQL, cConnection, cTransaction)
            End If
            If nCommandTimeout > 0 Then uCommand.CommandTimeout = nCommandTimeout
            Try
                Try
                    cResult = CType(uCommand.ExecuteScalar(), Object)
                Catch ex As System.Exception
                    ' Unlike Execute, this branch does not set _LastQueryError, adds no "Query"
                    ' entry, and has no "does not exist" shortcut. The ignored in-progress
                    ' exception leaves cResult as Nothing.
                    Select Case ex.GetType().Name.Trim.ToLower()
                        Case "NpgsqlOperationInProgressException".ToLower()
                        Case Else
                            Throw New System.Exception($"Die Abfrage konnte nicht ausgeführt werden: SQL: {sSQL}", ex)
                    End Select
                End Try
            Finally
                uCommand?.Dispose()
            End Try
            If cResult Is DBNull.Value Then cResult = Nothing
            Return cResult

        ElseIf TypeOf Connection Is System.Data.SQLite.SQLiteConnection Then
            Dim cConnection As System.Data.SQLite.SQLiteConnection = CType(Connection, System.Data.SQLite.SQLiteConnection)
            Dim cTransaction As System.Data.SQLite.SQLiteTransaction = CType(Transaction, System.Data.SQLite.SQLiteTransaction)
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            Dim uCommand As System.Data.SQLite.SQLiteCommand
            If Transaction Is Nothing Then
                uCommand = New System.Data.SQLite.SQLiteCommand(sSQL, cConnection)
            Else
                uCommand = New System.Data.SQLite.SQLiteCommand(sSQL, cConnection, cTransaction)
            End If
            If nCommandTimeout > 0 Then uCommand.CommandTimeout = nCommandTimeout
            Try
                cResult = CType(uCommand.ExecuteScalar(), Object)
            Catch ex As System.Exception
                ex.Data.Add("Query", sSQL)
                _LastQueryError = ex
                Throw ex
            End Try
            uCommand?.Dispose()
            If cResult Is DBNull.Value Then cResult = Nothing
            Return cResult

        Else
            ' An unsupported connection type gives Nothing, which looks the same as a query that
            ' returned no row or DBNull.
            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' Reports whether a named constraint exists on a table. Each provider branch builds a COUNT(*)
    ''' query, runs it through ExecuteScalar inside the caller's transaction, and returns True when
    ''' the count is above zero. If ExecuteScalar returns Nothing, the Integer cast gives 0 and the
    ''' result is False. Matching rules differ by provider: the SQL Server queries count only
    ''' foreign keys, SQL Server CE always answers False, and MySQL and unknown types throw.
    ''' </summary>
    Public Function ExistConstraint(ByVal Connection As Object, ByVal sTableName As String, ByVal sConstraintName As String, Optional ByVal Transaction As Object = Nothing) As Boolean
        Dim nDBMS As eDBMS, sSQL As String = ""

        If Connection Is Nothing Then
            Return False

        ElseIf TypeOf Connection Is System.Data.OleDb.OleDbConnection Then
            Dim cConnection As System.Data.OleDb.OleDbConnection = CType(Connection, System.Data.OleDb.OleDbConnection)
            Dim cTransaction As System.Data.OleDb.OleDbTransaction = CType(Transaction, System.Data.OleDb.OleDbTransaction)
            ' Classifies the backend behind the OleDb connection. Only Access, SQL Server and
            ' Oracle get a lookup below; any other value returns False.
            nDBMS = DBMS(cConnection)
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()

            Select Case nDBMS
                Case eDBMS.eAccess
                    ' Access is checked through the OLE DB schema rowset instead of SQL. Positions
                    ' 2 and 5 are TABLE_NAME and CONSTRAINT_NAME in the listed column order, and
                    ' both are compared trimmed and lower-cased.
                    Dim dtConstraints As System.Data.DataTable = cConnection.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Table_Constraints, Nothing)
                    For Each dr As System.Data.DataRow In dtConstraints.Rows
                        'TABLE_CATALOG
                        'TABLE_SCHEMA
                        'TABLE_NAME
                        'CONSTRAINT_CATALOG
                        'CONSTRAINT_SCHEMA
                        'CONSTRAINT_NAME
                        'CONSTRAINT_TYPE
                        'IS_DEFERRABLE
                        'INITIALLY_DEFERRED
                        'DESCRIPTION
                        If dr(2).ToString.ToLower.Trim = sTableName.ToLower.Trim AndAlso dr(5).ToString.ToLower.Trim = sConstraintName.ToLower.Trim Then Return True
                    Next

                ' Only rows with type 'F' in sys.foreign_keys are counted, so primary-key, unique
                ' and check constraints are not found by this query. Quotes in both names are
                ' doubled before they are inlined.
                Case eDBMS.eSQLServer, eDBMS.eSQLServer
                    sSQL = $"SELECT COUNT(*) FROM sys.foreign_keys AS k join sys.tables AS t ON t.object_id = k.parent_object_id WHERE k.type='F' AND t.name='{sTableName.Replace("'", "''")}' and k.name='{sConstraintName.Replace("'", "''")}'"
                Case eDBMS.eOracle
                    ' The filter compares sConstraintName with user_cons_columns.column_name. The
                    ' following ToUpper turns the whole statement upper-case, so the name is
                    ' matched in upper case; for example, a table named orders is searched as
                    ' ORDERS.
                    sSQL = $"SELECT COUNT(*) FROM user_constraints LEFT OUTER JOIN user_cons_columns ON user_constraints.constraint_name = user_cons_columns.constraint_name WHERE user_constraints.table_name='{sTableName.ToUpper.Replace("'", "''")}' AND user_cons_columns.column_name='{sConstraintName.Replace("'", "''")}'"
                    sSQL = sSQL.ToUpper
                Case Else
                    Return False
            End Select

            ' Only the Access case leaves sSQL empty. A failed Access scan therefore skips this
            ' block and reaches the final Return False.
            If sSQL <> "" Then
                If CType(ExecuteScalar(cConnection, sSQL, 0, cTransaction), Integer) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If

        ElseIf TypeOf Connection Is System.Data.SqlClient.SqlConnection Then
            Dim cConnection As System.Data.SqlClient.SqlConnection = CType(Connection, System.Data.SqlClient.SqlConnection)
            Dim cTransaction As System.Data.SqlClient.SqlTransaction = CType(Transaction, System.Data.SqlClient.SqlTransaction)
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            ' Same foreign-key-only count as the OleDb SQL Server case, run directly on the native
            ' client.
            sSQL = $"SELECT COUNT(*) FROM sys.foreign_keys AS k join sys.tables AS t ON t.object_id = k.parent_object_id WHERE k.type='F' AND t.name='{sTableName.Replace("'", "''")}' and k.name='{sConstraintName.Replace("'", "''")}'"
            If CType(ExecuteScalar(cConnection, sSQL, 0, cTransaction), Integer) > 0 Then
                Return True
            Else
                Return False
            End If

        ElseIf TypeOf Connection Is System.Data.SqlServerCe.SqlCeConnection Then
            ' SQL Server CE is never queried, and this provider always answers False.
            Return False

        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            Dim cConnection As Oracle.ManagedDataAccess.Client.OracleConnection = CType(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim cTransaction As Oracle.ManagedDataAccess.Client.OracleTransaction = CType(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            ' Same text as the OleDb Oracle case: the table name is upper-cased, and then the
            ' whole statement is upper-cased.
            sSQL = $"SELECT COUNT(*) FROM user_constraints LEFT OUTER JOIN user_cons_columns ON user_constraints.constraint_name = user_cons_columns.constraint_name WHERE user_constraints.table_name='{sTableName.ToUpper.Replace("'", "''")}' AND user_cons_columns.column_name='{sConstraintName.Replace("'", "''")}'"
            sSQL = sSQL.ToUpper
            If CType(ExecuteScalar(cConnection, sSQL, 0, cTransaction), Integer) > 0 Then
                Return True
            Else
                Return False
            End If

        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
            ' MySQL connections are rejected with NotImplementedException instead of a False
            ' result.
            Throw New NotImplementedException

        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
            Dim cConnection As Npgsql.NpgsqlConnection = CType(Connection, Npgsql.NpgsqlConnection)
            Dim cTransaction As Npgsql.NpgsqlTransaction = CType(Transaction, Npgsql.NpgsqlTransaction)
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()

            ' A dotted name is split into schema and table. For example, "sales.orders" compares
            ' "SALES" with the upper-cased table_schema and "orders" with table_name, ignoring
            ' case. With more than one dot, only the first two parts are used.
            If sTableName.Contains(".") Then
                'https://www.postgresql.org/docs/current/information-schema.html
                Dim sSplit() As String = sTableName.Split(CChar("."))
                sSQL = $"SELECT COUNT(*) FROM information_schema.table_constraints WHERE UPPER(information_schema.table_constraints.table_schema)='{sSplit(0).ToUpper.Replace("'", "''")}' AND UPPER(information_schema.table_constraints.table_name)=UPPER('{sSplit(1).Replace("'", "''")}') AND UPPER(information_schema.table_constraints.constraint_name)=UPPER('{sConstraintName.Replace("'", "''")}')"
            Else
                ' An unqualified name is looked up only in current_schema(), so the same table
                ' name in another schema on the search path is not considered.
                sSQL = $"SELECT COUNT(*) FROM information_schema.table_constraints WHERE information_schema.table_constraints.table_schema=current_schema() AND UPPER(information_schema.table_constraints.table_name)=UPPER('{sTableName.Replace("'", "''")}') AND UPPER(information_schema.table_constraints.constraint_name)=UPPER('{sConstraintName.Replace("'", "''")}')"
            End If
            If CType(ExecuteScalar(cConnection, sSQL, 0, cTransaction), Integer) > 0 Then
                Return True
            Else
                Return False
            End If

        ElseIf TypeOf Connection Is System.Data.SQLite.SQLiteConnection Then
            Dim cConnection As System.Data.SQLite.SQLiteConnection = CType(Connection, System.Data.SQLite.SQLiteConnection)
            Dim cTransaction As System.Data.SQLite.SQLiteTransaction = CType(Transaction, System.Data.SQLite.SQLiteTransaction)
            If cConnection.State = ConnectionState.Closed Then cConnection.Open()
            ' This matches the CREATE TABLE text. Only constraints written with the CONSTRAINT
            ' keyword are found. The name must be followed by a character that cannot belong to an
            ' unquoted name, and GLOB special characters in it are matched literally.
            sSQL = $"SELECT COUNT(*) FROM sqlite_master WHERE type='table' AND UPPER(tbl_name) = UPPER('{sTableName.Replace("'", "''")}') AND UPPER(sql) GLOB UPPER('*constraint {sConstraintName.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("?", "[?]")}[^A-Za-z0-9_$]*')"
            ' The count covers table rows in sqlite_master whose CREATE text matches the pattern.
            ' A constraint added without the CONSTRAINT keyword is not found.
            If CType(ExecuteScalar(cConnection, sSQL, 0, cTransaction), Integer) > 0 Then
                Return True
            Else
                Return False
            End If

        Else
            ' Unknown connection types throw here, while a null connection returns False at the
            ' top.
            Throw New NotImplementedException

        End If

        ' Reached only from the OleDb Access case when no schema row matches, because every other
        ' branch returns or throws on its own.
        Return False

    End Function

End Class
End Namespace
