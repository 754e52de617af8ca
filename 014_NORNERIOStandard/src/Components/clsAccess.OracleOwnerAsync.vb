' Two database helpers for a class that works across several providers. GetOracleOwner finds which
' Oracle schema owns a table by querying ALL_OBJECTS through ExecuteScalar, and returns an empty
' string for any other DBMS. ExecuteScalarAsync checks the runtime type of the connection against
' seven ADO.NET providers in turn. Each branch follows the same steps: open the connection if it
' is closed, build a text command, attach the transaction only when it belongs to that provider,
' and await the provider's ExecuteScalarAsync. The connection passed in is never closed here, so
' the caller stays responsible for it.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Data.SQLite
Imports NORNERIO.Standard.BaseClasses.Enums
Imports MySql.Data.MySqlClient
Imports Npgsql
Imports Oracle.ManagedDataAccess.Client

Namespace Components


    Partial Public Class clsAccess


        Public Delegate Sub HideSplashEventHandler()



#Region "Get Owner"

        ''' <summary>
        ''' The table name is upper-cased because Oracle stores unquoted identifiers in upper case
        ''' in its data dictionary. Single quotes are doubled so the name stays inside the SQL
        ''' literal, so o'rders becomes 'O''RDERS'. The query has no ORDER BY, so if the table
        ''' exists in several visible schemas, which owner comes back is not determined.
        ''' </summary>
        Public Function GetOracleOwner(ByVal Connection As Object, ByVal sTableName As String, Optional ByVal Transaction As Object = Nothing) As String

            Select Case DBMS(Connection)

                Case eDBMS.eOracle

                    Dim sSQL As String = "SELECT OWNER FROM ALL_OBJECTS WHERE OBJECT_NAME = '" & sTableName.ToUpper.Replace("'", "''") & "' AND OBJECT_TYPE = 'TABLE'"

                    ' ToString makes sure the caller always receives a String, whatever object
                    ' ExecuteScalar produced.
                    Return clsGlobalFunctions.NZ(ExecuteScalar(Connection, sSQL, 0, Transaction, True), "").ToString

            End Select

            ' Reached for every DBMS except Oracle, so callers cannot tell an unsupported DBMS
            ' apart from a table that was not found.
            Return ""

        End Function

#End Region

        ''' <summary>
        ''' DebuggerStepThrough makes the debugger step over this method instead of into it.
        ''' </summary>
        <DebuggerStepThrough>
        Public Async Function ExecuteScalarAsync(ByVal Connection As Object, ByVal sSQL As String, Optional ByVal Transaction As Object = Nothing) As Task(Of Object)

            ' A missing connection returns Nothing, the same result as an unrecognised connection
            ' type at the end of the method.
            If Connection Is Nothing Then
                Return Nothing
            End If

            If TypeOf (Connection) Is OleDb.OleDbConnection Then


                Dim MyConnection As OleDb.OleDbConnection = TryCast(Connection, OleDb.OleDbConnection)
                ' TryCast yields Nothing when the transaction is absent or belongs to another
                ' provider, so the command then runs without a transaction instead of throwing.
                Dim MyTransaction As OleDb.OleDbTransaction = TryCast(Transaction, OleDb.OleDbTransaction)

                ' Only a Closed connection is opened, and it is opened synchronously. One that is
                ' already open, or in any other state, is used as it is and left open afterwards.
                If MyConnection.State = ConnectionState.Closed Then MyConnection.Open()

                ' Returning from inside Using still disposes the command, once the awaited result
                ' is available.
                Using MyCommand As New OleDbCommand(sSQL, MyConnection)
                    If MyTransaction IsNot Nothing Then
                        MyCommand.Transaction = MyTransaction
                    End If

                    MyCommand.CommandType = Data.CommandType.Text

                    ' ConfigureAwait(False) lets the continuation resume on any thread. Nothing
                    ' after the await depends on the caller's context.
                    Return Await MyCommand.ExecuteScalarAsync.ConfigureAwait(False)
                End Using


            ElseIf TypeOf (Connection) Is SqlClient.SqlConnection Then


                Dim MyConnection As SqlClient.SqlConnection = TryCast(Connection, SqlClient.SqlConnection)
                Dim MyTransaction As SqlClient.SqlTransaction = TryCast(Transaction, SqlClient.SqlTransaction)

                If MyConnection.State = ConnectionState.Closed Then MyConnection.Open()

                Using MyCommand As New SqlClient.SqlCommand(sSQL, MyConnection)
                    If MyTransaction IsNot Nothing Then
                        MyCommand.Transaction = MyTransaction
                    End If

                    MyCommand.CommandType = Data.CommandType.Text

                    Return Await MyCommand.ExecuteScalarAsync.ConfigureAwait(False)
                End Using

            ElseIf TypeOf (Connection) Is SqlServerCe.SqlCeConnection Then


                Dim MyConnection As SqlServerCe.SqlCeConnection = TryCast(Connection, SqlServerCe.SqlCeConnection)
                Dim MyTransaction As SqlServerCe.SqlCeTransaction = TryCast(Transaction, SqlServerCe.SqlCeTransaction)

                If MyConnection.State = ConnectionState.Closed Then MyConnection.Open()

                Using MyCommand As New SqlServerCe.SqlCeCommand(sSQL, MyConnection)

                    If MyTransaction IsNot Nothing Then
                        MyCommand.Transaction = MyTransaction
                    End If

                    MyCommand.CommandType = Data.CommandType.Text

                    Return Await MyCommand.ExecuteScalarAsync.ConfigureAwait(False)

                End Using
            ElseIf TypeOf (Connection) Is OracleConnection Then


                Dim MyConnection As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, OracleConnection)
                Dim MyTransaction As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, OracleTransaction)

                If MyConnection.State = ConnectionState.Closed Then MyConnection.Open()

                Using MyCommand As New OracleCommand(sSQL, MyConnection)

                    If MyTransaction IsNot Nothing Then
                        MyCommand.Transaction = MyTransaction
                    End If

                    MyCommand.CommandType = Data.CommandType.Text

                    Return Await MyCommand.ExecuteScalarAsync.ConfigureAwait(False)
                End Using

            ElseIf TypeOf (Connection) Is MySqlConnection Then


                Dim MyConnection As MySql.Data.MySqlClient.MySqlConnection = TryCast(Connection, MySqlConnection)
                Dim MyTransaction As MySql.Data.MySqlClient.MySqlTransaction = TryCast(Transaction, MySqlTransaction)

                If MyConnection.State = ConnectionState.Closed Then MyConnection.Open()

                Using MyCommand As New MySqlCommand(sSQL, MyConnection)

                    If MyTransaction IsNot Nothing Then
                        MyCommand.Transaction = MyTransaction
                    End If

                    MyCommand.CommandType = Data.CommandType.Text

                    Return Await MyCommand.ExecuteScalarAsync.ConfigureAwait(False)
                End Using

            ElseIf TypeOf (Connection) Is NpgsqlConnection Then


                Dim MyConnection As NpgsqlConnection = TryCast(Connection, NpgsqlConnection)
                Dim MyTransaction As Npgsql.NpgsqlTransaction = TryCast(Transaction, NpgsqlTransaction)

                If MyConnection.State = ConnectionState.Closed Then MyConnection.Open()

                ' Only the PostgreSQL branch passes the SQL through UpdateQueryForDBMS_ISNULL with
                ' ePostGreSQL before the command is built. Every other provider receives sSQL
                ' unchanged.
                UpdateQueryForDBMS_ISNULL(sSQL, eDBMS.ePostGreSQL)

                Using MyCommand As New NpgsqlCommand(sSQL, MyConnection)

                    If MyTransaction IsNot Nothing Then
                        MyCommand.Transaction = MyTransaction
                    End If

                    MyCommand.CommandType = Data.CommandType.Text

                    Return Await MyCommand.ExecuteScalarAsync.ConfigureAwait(False)
                End Using


            ElseIf TypeOf (Connection) Is SQLiteConnection Then


                Dim MyConnection As SQLiteConnection = TryCast(Connection, SQLiteConnection)
                Dim MyTransaction As SQLiteTransaction = TryCast(Transaction, SQLiteTransaction)

                If MyConnection.State = ConnectionState.Closed Then MyConnection.Open()

                ' SQLite follows the same open, attach-transaction and execute pattern as the
                ' other branches.
                Using MyCommand As New SQLiteCommand(sSQL, MyConnection)


                    If MyTransaction IsNot Nothing Then
                        MyCommand.Transaction = MyTransaction
                    End If

                    MyCommand.CommandType = Data.CommandType.Text

                    Return Await MyCommand.ExecuteScalarAsync.ConfigureAwait(False)
                End Using

            End If

            ' Reached when the connection is none of the seven provider types checked above.
            Return Nothing

        End Function

    End Class

End Namespace
