' Wraps one database connection from any of five ADO.NET provider families behind a single query
' object: OLE DB, SQL Server, SQL Server CE, Oracle managed and Npgsql. Each member asks
' _Acc.ProviderType which family the connection belongs to, then works on the matching typed
' connection, command and transaction fields. The expected sequence is: construct with a
' connection and optional transaction, call InitQuery, add parameters, then call ExecuteNonQuery.
' InitQuery must come first, because AddParameterWithValue, CommandText and ExecuteNonQuery all
' use the command field it creates.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Namespace Components
Public Class clsDBQuery
    ''' <summary>
    ''' The caller's connection, kept untyped; every provider dispatch reads it again, so the typed
    ''' _Conn fields below must stay in step with it.
    ''' </summary>
    Private _Connection As Object
    Private _Acc As New clsAccess
    ''' <summary>
    ''' One command slot per provider, and only the slot matching the current provider is used.
    ''' InitQuery fills it and a successful ExecuteNonQuery disposes it and sets it back to Nothing.
    ''' </summary>
    Private _QueryOLEDB As OleDb.OleDbCommand = Nothing
    Private _QuerySQL As SqlClient.SqlCommand = Nothing
    Private _QuerySQLCE As SqlServerCe.SqlCeCommand = Nothing
    Private _QueryOracle As Oracle.ManagedDataAccess.Client.OracleCommand = Nothing
    Private _QueryNpgsql As Npgsql.NpgsqlCommand = Nothing

    Private _ConnOLEDB As OleDb.OleDbConnection = Nothing
    Private _ConnSQL As SqlClient.SqlConnection = Nothing
    Private _ConnSQLCE As SqlServerCe.SqlCeConnection = Nothing
    Private _ConnOracle As Oracle.ManagedDataAccess.Client.OracleConnection = Nothing
    Private _ConnNpgsql As Npgsql.NpgsqlConnection = Nothing

    ''' <summary>
    ''' Transactions are kept per provider and are not cleared when Connection is reassigned, so an
    ''' earlier transaction of the same family stays attached.
    ''' </summary>
    Private _TransOLEDB As OleDb.OleDbTransaction = Nothing
    Private _TransSQL As SqlClient.SqlTransaction = Nothing
    Private _TransSQLCE As SqlServerCe.SqlCeTransaction = Nothing
    Private _TransOracle As Oracle.ManagedDataAccess.Client.OracleTransaction = Nothing
    Private _TransNpgsql As Npgsql.NpgsqlTransaction = Nothing

    ''' <summary>
    ''' Read only inside InitQuery, so a change after InitQuery does not affect the command already
    ''' built. It is not applied for SQL Server CE.
    ''' </summary>
    Public Property CommandTimeOut As Integer = 30 'Oracle hat einen Standardwert von 30

    Public Property Connection As Object
        Get
            Return _Connection
        End Get
        Set(value As Object)
            _Connection = value
            ' Only the typed field for the detected family is set and the other four are cleared.
            ' TryCast gives Nothing if the object is not actually that class. If no case matches,
            ' the typed fields keep their previous values.
            Select Case _Acc.ProviderType(_Connection)
                Case eProviderType.OleDb
                    _ConnOLEDB = TryCast(_Connection, OleDb.OleDbConnection)
                    _ConnSQL = Nothing
                    _ConnSQLCE = Nothing
                    _ConnOracle = Nothing
                    _ConnNpgsql = Nothing

                Case eProviderType.SQLClient
                    _ConnSQL = TryCast(_Connection, SqlClient.SqlConnection)
                    _ConnOLEDB = Nothing
                    _ConnSQLCE = Nothing
                    _ConnOracle = Nothing
                    _ConnNpgsql = Nothing

                Case eProviderType.SqlServerCe
                    _ConnSQLCE = TryCast(_Connection, SqlServerCe.SqlCeConnection)
                    _ConnOLEDB = Nothing
                    _ConnSQL = Nothing
                    _ConnOracle = Nothing
                    _ConnNpgsql = Nothing

                Case eProviderType.OracleClient
                    _ConnOracle = TryCast(_Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
                    _ConnOLEDB = Nothing
                    _ConnSQL = Nothing
                    _ConnSQLCE = Nothing
                    _ConnNpgsql = Nothing

                Case eProviderType.Npgsql
                    _ConnNpgsql = TryCast(_Connection, Npgsql.NpgsqlConnection)
                    _ConnOLEDB = Nothing
                    _ConnSQL = Nothing
                    _ConnSQLCE = Nothing
                    _ConnOracle = Nothing

            End Select
        End Set
    End Property

    Public Property Transaction As Object
        Get
            ' Returns the stored transaction for the current provider, or Nothing when the
            ' provider matches no case.
            Select Case _Acc.ProviderType(_Connection)
                Case eProviderType.OleDb : Return _TransOLEDB
                Case eProviderType.SQLClient : Return _TransSQL
                Case eProviderType.SqlServerCe : Return _TransSQLCE
                Case eProviderType.OracleClient : Return _TransOracle
                Case eProviderType.Npgsql : Return _TransNpgsql
            End Select
            Return Nothing
        End Get
        Set(value As Object)
            ' A value of the wrong type is silently ignored, and so is Nothing, because TypeOf
            ' Nothing Is X is False. Assigning Nothing therefore does not detach an existing
            ' transaction.
            Select Case _Acc.ProviderType(_Connection)
                Case eProviderType.OleDb : If TypeOf (value) Is OleDb.OleDbTransaction Then _TransOLEDB = DirectCast(value, OleDb.OleDbTransaction)
                Case eProviderType.SQLClient : If TypeOf (value) Is SqlClient.SqlTransaction Then _TransSQL = DirectCast(value, SqlClient.SqlTransaction)
                Case eProviderType.SqlServerCe : If TypeOf (value) Is SqlServerCe.SqlCeTransaction Then _TransSQLCE = DirectCast(value, SqlServerCe.SqlCeTransaction)
                Case eProviderType.OracleClient : If TypeOf (value) Is Oracle.ManagedDataAccess.Client.OracleTransaction Then _TransOracle = DirectCast(value, Oracle.ManagedDataAccess.Client.OracleTransaction)
                Case eProviderType.Npgsql : If TypeOf (value) Is Npgsql.NpgsqlTransaction Then _TransNpgsql = DirectCast(value, Npgsql.NpgsqlTransaction)
            End Select
        End Set
    End Property

    Public ReadOnly Property CommandText As String
        Get
            ' Needs a live command: before InitQuery, or after a successful ExecuteNonQuery has
            ' set the field to Nothing, this dereferences Nothing.
            Select Case _Acc.ProviderType(_Connection)
                Case eProviderType.OleDb : Return _QueryOLEDB.CommandText
                Case eProviderType.SQLClient : Return _QuerySQL.CommandText
                Case eProviderType.SqlServerCe : Return _QuerySQLCE.CommandText
                Case eProviderType.OracleClient : Return _QueryOracle.CommandText
                Case eProviderType.Npgsql : Return _QueryNpgsql.CommandText
                Case Else : Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Connection state as observed by InitQuery before it asks _Acc to open the connection.
    ''' </summary>
    Private _ConnState As ConnectionState

    ''' <summary>
    ''' Performs the same typed-field selection as the Connection setter, and also stores the
    ''' transaction if its type matches the provider.
    ''' </summary>
    Public Sub New(ByVal Connection As Object, Optional ByVal Transaction As Object = Nothing)
        _Connection = Connection
        Select Case _Acc.ProviderType(_Connection)

            Case eProviderType.OleDb
                _ConnOLEDB = TryCast(_Connection, OleDb.OleDbConnection)
                _ConnSQL = Nothing 'Andere _Conn auf Nothing setzen!
                _ConnSQLCE = Nothing
                _ConnOracle = Nothing
                _ConnNpgsql = Nothing

                If TypeOf (Transaction) Is OleDb.OleDbTransaction Then _TransOLEDB = DirectCast(Transaction, OleDb.OleDbTransaction)

            Case eProviderType.SQLClient
                _ConnSQL = TryCast(_Connection, SqlClient.SqlConnection)
                _ConnOLEDB = Nothing
                _ConnSQLCE = Nothing
                _ConnOracle = Nothing
                _ConnNpgsql = Nothing

                If TypeOf (Transaction) Is SqlClient.SqlTransaction Then _TransSQL = DirectCast(Transaction, SqlClient.SqlTransaction)

            Case eProviderType.SqlServerCe
                _ConnSQLCE = TryCast(_Connection, SqlServerCe.SqlCeConnection)
                _ConnOLEDB = Nothing
                _ConnSQL = Nothing
                _ConnOracle = Nothing
                _ConnNpgsql = Nothing

                If TypeOf (Transaction) Is SqlServerCe.SqlCeTransaction Then _TransSQLCE = DirectCast(Transaction, SqlServerCe.SqlCeTransaction)

            Case eProviderType.OracleClient
                _ConnOracle = TryCast(_Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
                _ConnOLEDB = Nothing
                _ConnSQL = Nothing
                _ConnSQLCE = Nothing
                _ConnNpgsql = Nothing

                If TypeOf (Transaction) Is Oracle.ManagedDataAccess.Client.OracleTransaction Then _TransOracle = DirectCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

            Case eProviderType.Npgsql
                _ConnNpgsql = TryCast(_Connection, Npgsql.NpgsqlConnection)
                _ConnOracle = Nothing
                _ConnOLEDB = Nothing
                _ConnSQL = Nothing
                _ConnSQLCE = Nothing

                If TypeOf (Transaction) Is Npgsql.NpgsqlTransaction Then _TransNpgsql = DirectCast(Transaction, Npgsql.NpgsqlTransaction)

        End Select
    End Sub

    ''' <summary>
    ''' Opens the connection through _Acc when it is closed, then creates a fresh command on the
    ''' typed connection. A previous command in the slot is replaced without being disposed.
    ''' </summary>
    Public Sub InitQuery(ByVal CommandText As String)
        _ConnState = _Acc.GetConnState(_Connection)
        If _ConnState = ConnectionState.Closed Then _Acc.SetConnState(_Connection, ConnectionState.Open, False)
        Select Case _Acc.ProviderType(_Connection)
            Case eProviderType.OleDb
                _QueryOLEDB = _ConnOLEDB.CreateCommand
                _QueryOLEDB.CommandText = CommandText
                _QueryOLEDB.CommandTimeout = CommandTimeOut

            Case eProviderType.SQLClient
                _QuerySQL = _ConnSQL.CreateCommand
                _QuerySQL.CommandText = CommandText
                _QuerySQL.CommandTimeout = CommandTimeOut

            Case eProviderType.OracleClient
                _QueryOracle = _ConnOracle.CreateCommand
                _QueryOracle.CommandText = CommandText
                _QueryOracle.CommandTimeout = CommandTimeOut

            Case eProviderType.Npgsql
                ' Both replacements compare case-insensitively (CompareMethod.Text) and replace
                ' every occurrence (count -1). Only " LIKE " with a space on each side matches, so
                ' "name like @n" becomes "name ILIKE @n", PostgreSQL's case-insensitive match, and
                ' "NOT LIKE" becomes "NOT ILIKE". The text inside string literals is rewritten
                ' too.
                CommandText = Replace(CommandText, " LIKE ", " ILIKE ", 1, -1, CompareMethod.Text)
                ' Maps the SQL Server function name to COALESCE and pads it with spaces, so
                ' "ISNULL(a,0)" becomes " COALESCE( a,0)".
                CommandText = Replace(CommandText, "ISNULL(", " COALESCE( ", 1, -1, CompareMethod.Text)

                _QueryNpgsql = _ConnNpgsql.CreateCommand
                _QueryNpgsql.CommandText = CommandText
                _QueryNpgsql.CommandTimeout = CommandTimeOut

            ' No timeout is set here, so the command keeps its provider default.
            Case eProviderType.SqlServerCe
                _QuerySQLCE = _ConnSQLCE.CreateCommand
                _QuerySQLCE.CommandText = CommandText

        End Select
    End Sub

    Public Sub AddParameterWithValue(ByVal ParameterName As String, ByVal ParameterValue As Object)
        If ParameterName.Substring(0, 1) <> "@" Then ParameterName = "@" & ParameterName

        Select Case _Acc.ProviderType(_Connection)
            Case eProviderType.OleDb
                _QueryOLEDB.Parameters.AddWithValue(ParameterName, ParameterValue)

            Case eProviderType.SQLClient
                _QuerySQL.Parameters.AddWithValue(ParameterName, ParameterValue)

            Case eProviderType.OracleClient
                ' Oracle's collection is filled through Add(name, value) rather than AddWithValue,
                ' with the same "@"-prefixed name.
                _QueryOracle.Parameters.Add(ParameterName, ParameterValue)

            Case eProviderType.Npgsql
                _QueryNpgsql.Parameters.AddWithValue(ParameterName, ParameterValue)

            Case eProviderType.SqlServerCe
                _QuerySQLCE.Parameters.AddWithValue(ParameterName, ParameterValue)

        End Select
    End Sub

    ''' <summary>
    ''' Returns the affected-row count reported by the provider. It returns 0 when no provider case
    ''' matches or when the Npgsql branch swallows an error.
    ''' </summary>
    Public Function ExecuteNonQuery() As Integer
        Dim Result As Integer = 0
        Select Case _Acc.ProviderType(_Connection)
            Case eProviderType.OleDb
                Try
                    ' The stored transaction must be attached before executing; when it is Nothing
                    ' the command runs outside any transaction.
                    _QueryOLEDB.Transaction = _TransOLEDB
                    Result = _QueryOLEDB.ExecuteNonQuery
                    _QueryOLEDB.Dispose()
                    _QueryOLEDB = Nothing
                Catch ex As Exception
                    ' The failing SQL text is attached to the exception under the key "Query"
                    ' before it is rethrown, so callers can log it.
                    ex.Data.Add("Query", _QueryOLEDB.CommandText)
                    Throw ex
                End Try

            Case eProviderType.SQLClient

' On a deadlock, control jumps back to this label and reruns the same command with the same
' parameters and transaction. This repeats until it succeeds or fails with a different message.
RetrySql:       Try
                    _QuerySQL.Transaction = _TransSQL
                    Result = _QuerySQL.ExecuteNonQuery
                    _QuerySQL.Dispose()
                    _QuerySQL = Nothing

                Catch ex As Exception
                    ' Detection is a plain substring test on the message text, so it matches only
                    ' messages that contain this exact word.
                    If ex.Message.Contains("Deadlocksituation") Then
                        GoTo RetrySql
                    Else
                        ex.Data.Add("Query", _QuerySQL.CommandText)
                        Throw ex
                    End If
                End Try

            Case eProviderType.OracleClient
                Try
                    _QueryOracle.Transaction = _TransOracle

                    Result = _QueryOracle.ExecuteNonQuery
                    _QueryOracle.Dispose()
                    _QueryOracle = Nothing
                Catch ex As Exception
                    ex.Data.Add("Query", _QueryOracle.CommandText)
                    Throw ex
                End Try

            Case eProviderType.Npgsql
                Try
                    _QueryNpgsql.Transaction = _TransNpgsql
                    Result = _QueryNpgsql.ExecuteNonQuery
                    _QueryNpgsql.Dispose()
                    _QueryNpgsql = Nothing
                Catch ex As Exception
                    ' The prefix is compared case-insensitively. When it matches, the exception is
                    ' swallowed, Result stays 0, and the command is neither disposed nor cleared,
                    ' so CommandText still returns its text.
                    If Not ex.Message.ToLower.StartsWith(("A command is already in progress").ToLower) Then
                        ex.Data.Add("Query", _QueryNpgsql.CommandText)
                        Throw ex
                    End If
                End Try

            ' Same flow as the OLE DB branch: attach the transaction, execute, dispose and clear
            ' on success, and tag and rethrow on failure.
            Case eProviderType.SqlServerCe
                Try
                    _QuerySQLCE.Transaction = _TransSQLCE
                    Result = _QuerySQLCE.ExecuteNonQuery
                    _QuerySQLCE.Dispose()
                    _QuerySQLCE = Nothing
                Catch ex As Exception
                    ex.Data.Add("Query", _QuerySQLCE.CommandText)
                    Throw ex
                End Try

        End Select
        ' Holds 0 unless a branch completed its ExecuteNonQuery.
        Return Result
    End Function

End Class
End Namespace
