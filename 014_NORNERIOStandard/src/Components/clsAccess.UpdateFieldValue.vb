' Changes the data and schema of an existing table through whichever ADO.NET provider the runtime
' type of the passed connection belongs to: a batched update of one field, a column type change
' and the replacement of a column default, plus rebuilding a connection string. Each database
' method tests Connection against the provider types in turn, opens it if it is not open and
' leaves it open. It casts the optional transaction to that provider's type with TryCast, so a
' transaction of another provider becomes Nothing and the statement runs without one. Table,
' field, value, type and criteria texts are concatenated straight into the SQL, so each must
' already be valid SQL for the target database. Row counting goes through DCount and statement
' execution through Execute and GetDataSet.
Imports System.Data.OleDb
Imports System.Data.SqlServerCe

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms

Namespace Components
Partial Public Class clsAccess

#Region "Update"

    ''' <summary>
    ''' Sets FieldName to FieldValue on the rows matching Criteria and returns -1 for no connection
    ''' or an unsupported type, 0 when DCount finds no matching row, otherwise a row count whose
    ''' source differs per branch. FieldValue and Criteria are raw SQL, so a text value carries its
    ''' own quotes, e.g. "'X'". SQL Server, Oracle and PostgreSQL update in batches of
    ''' MaxRowsPerQuery rows, and every other database gets a single unlimited UPDATE.
    ''' </summary>
    Public Function UpdateFieldValue(ByVal Connection As Object, ByVal TableName As String, ByVal FieldName As String, _
                                    ByVal FieldValue As String, Optional ByVal Criteria As String = "", Optional ByVal MaxRowsPerQuery As Integer = 5000, _
                                    Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing, _
                                    Optional ByVal oProgress As frmProgress = Nothing, Optional ByVal IsInsertUpdateLock As Boolean = True) As Integer

        'IsInsertUpdateLock nicht verwenden bei SQL Versionen älter als SQL 2008 (z.B. SQL2005 und SQL 2008) und wenn UNION-Abfragen verwendet werden !!!

        Dim SQL As New System.Text.StringBuilder
        Dim nRowAffected As Integer = 0
        ' Holds the DCount result at first and is then reused as the number of progress steps.
        Dim nRowsTotal As Integer = 0
        Dim AllowCancel As Boolean = False
        Dim nRowsForLoop As Integer = 0
        Dim nAffectedRows As Integer = 0
        Dim SQL_Lock As String = ""
        Dim nUpdatedRows As Integer = 0
        ' Keeps the starting row count in the branches whose loop stops once the summed batch
        ' sizes reach it.
        Dim nRowsStart As Integer = 0

        Try

            ' Nothing is counted or sent when no connection is given.
            If Connection Is Nothing Then Return -1

            ' Every value below 100, including the default 0, becomes 100, so the later "greater
            ' than 0" checks always set the timeout on the command.
            If nCommandTimeout < 100 Then
                'Commandtimeout anpassen, wenn die Zeit zu kurz ist, um vernünftig arbeiten zu können
                nCommandTimeout = 100
            End If

            If TypeOf Connection Is OleDbConnection Then

                Dim oConnection As OleDbConnection = TryCast(Connection, OleDbConnection)
                Dim oTransaction As OleDbTransaction = TryCast(Transaction, OleDbTransaction)

                ' Counts the rows matching Criteria inside the passed transaction, so rows changed
                ' earlier in that transaction are seen.
                nRowsTotal = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)

                If nRowsTotal = 0 Then
                    Return 0
                Else

                    nRowsStart = nRowsTotal
                    ' Number of batches for the progress bar, with one extra step. 12000 rows at
                    ' 5000 per query gives Floor(2.4) + 1 = 3, and 10000 rows gives 2 + 1 = 3.
                    nRowsTotal = CInt(Math.Floor(nRowsTotal / MaxRowsPerQuery)) + 1

                    Dim oCommand_OleDb As OleDbCommand

                    If Not oProgress Is Nothing Then
                        With oProgress
                            .Value = 0
                            .MaxValue = nRowsTotal
                            .Increment = 1

                            ' The caller's cancel setting is saved and cancelling is switched off
                            ' while the batches run. It is written back after the loop on the
                            ' normal return path.
                            AllowCancel = .AllowCancel
                            .AllowCancel = False

                        End With
                    End If

                    ' The batching syntax depends on the DBMS the OleDb connection reports, not on
                    ' the provider type.
                    Select Case DBMS(oConnection)
                        Case Enums.eDBMS.eSQLServer
                            SQL.Append("UPDATE ")
                            ' TOP (n) limits each run to n rows. With MaxRowsPerQuery 0 or less
                            ' the clause is left out and one run updates every matching row.
                            If MaxRowsPerQuery > 0 Then SQL.Append("TOP (" & MaxRowsPerQuery & ") ")
                            SQL.Append(TableName & " SET " & FieldName & "=" & FieldValue & " ")
                            If Criteria.Trim <> "" Then SQL.Append("WHERE (" & Criteria & ") ")
                        Case Enums.eDBMS.eOracle
                            SQL.Append("UPDATE ")
                            SQL.Append(TableName & " SET " & FieldName & "=" & FieldValue & " ")

                            If Criteria.Trim <> "" Then
                                SQL.Append("WHERE (" & Criteria & ") ")
                                ' ROWNUM below MaxRowsPerQuery + 1 limits each run, e.g. "ROWNUM
                                ' <5001" for 5000 rows.
                                SQL.Append("AND (ROWNUM <" & MaxRowsPerQuery + 1 & ") ")
                            Else
                                SQL.Append("WHERE (ROWNUM <" & MaxRowsPerQuery + 1 & ") ")
                            End If
                        Case Else
                            ' With MaxRowsPerQuery set to 0 the loop below runs the statement once
                            ' and returns the driver's affected count instead of the counted
                            ' batches.
                            MaxRowsPerQuery = 0
                            SQL.Append("UPDATE ")
                            SQL.Append(TableName & " SET " & FieldName & "=" & FieldValue & " ")
                            If Criteria.Trim <> "" Then SQL.Append("WHERE " & Criteria)
                    End Select

                    ' The connection is opened only if closed and stays open after the method
                    ' returns.
                    If oConnection.State = ConnectionState.Closed Then oConnection.Open()

                    If Transaction Is Nothing Then
                        oCommand_OleDb = New OleDbCommand(SQL.ToString, oConnection)
                    Else
                        oCommand_OleDb = New OleDbCommand(SQL.ToString, oConnection, oTransaction)
                    End If

                    'Commandtimeout anpassen, wenn die Zeit zu kurz ist, um vernünftig arbeiten zu können
                    If nCommandTimeout > 0 Then oCommand_OleDb.CommandTimeout = nCommandTimeout

                    Try
                    Do

                        ' The matching rows are counted again before each batch, and the count is
                        ' capped at the batch size to give the number this batch is credited with.
                        nRowsForLoop = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)
                        If nRowsForLoop = 0 Then Exit Do
                        If nRowsForLoop > MaxRowsPerQuery Then nRowsForLoop = MaxRowsPerQuery

                        nAffectedRows = oCommand_OleDb.ExecuteNonQuery()

                        ' Ends when the statement changed nothing and fewer rows than a full batch
                        ' were left.
                        If nAffectedRows = 0 AndAlso nRowsForLoop < MaxRowsPerQuery Then Exit Do

                        ' Only the unlimited case adds the driver's affected count and leaves
                        ' after one run.
                        If MaxRowsPerQuery = 0 Then
                            nUpdatedRows += nAffectedRows
                            Exit Do
                        End If

                        If nRowsTotal > 0 Then If Not oProgress Is Nothing Then oProgress.PerformStep()

                        ' Adds the counted batch size, not the driver's affected count, so the
                        ' result is the sum of the capped DCount values.
                        nUpdatedRows += nRowsForLoop

                        ' Trace with 12000 rows, 5000 per query and updated rows no longer
                        ' matching: credited 5000, 5000, then 2000, giving 12000, which reaches
                        ' nRowsStart and stops after three runs. The loop also ends if updated
                        ' rows still match, because the credited sizes still add up.
                        If nUpdatedRows >= nRowsStart Then Exit Do

                    Loop

                    Finally
                    ' The command is disposed even when a batch throws.
                    If Not oCommand_OleDb Is Nothing Then oCommand_OleDb.Dispose()
                    End Try

                    If Not oProgress Is Nothing Then
                        oProgress.AllowCancel = AllowCancel
                    End If

                    Return nUpdatedRows

                End If

            ElseIf TypeOf Connection Is System.Data.SqlClient.SqlConnection Then

                Dim oConnection As System.Data.SqlClient.SqlConnection = TryCast(Connection, System.Data.SqlClient.SqlConnection)
                Dim oTransaction As System.Data.SqlClient.SqlTransaction = TryCast(Transaction, System.Data.SqlClient.SqlTransaction)

                nRowsTotal = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)

                If nRowsTotal = 0 Then
                    Return 0
                Else
                    ' CInt rounds, and halves go to the even number: 12000/5000 = 2.4 gives 2,
                    ' 7500/5000 = 1.5 gives 2, and 2500/5000 = 0.5 gives 0, in which case the bar
                    ' never steps.
                    If MaxRowsPerQuery > 0 Then nRowsTotal = CInt(nRowsTotal / MaxRowsPerQuery)

                    If Not oProgress Is Nothing Then
                        With oProgress
                            .Value = 0
                            .MaxValue = nRowsTotal
                            .Increment = 1

                            AllowCancel = .AllowCancel
                            .AllowCancel = False
                        End With
                    End If

                    SQL.Append("UPDATE ")
                    If MaxRowsPerQuery > 0 Then SQL.Append("TOP (" & MaxRowsPerQuery & ") ")
                    SQL.Append(TableName & " SET " & FieldName & "=" & FieldValue & " ")
                    If Criteria.Trim <> "" Then SQL.Append("WHERE (" & Criteria & ") ")

                    If oConnection.State = ConnectionState.Closed Then oConnection.Open()

                    ' The command text is taken from SQL_Lock after InsertUpdateLock has been
                    ' called with it, and only when IsInsertUpdateLock is True.
                    SQL_Lock = SQL.ToString
                    If IsInsertUpdateLock Then InsertUpdateLock(Connection, SQL_Lock)

                    Using oCommand_Sql As New System.Data.SqlClient.SqlCommand(SQL_Lock, oConnection)
                        If Not Transaction Is Nothing Then oCommand_Sql.Transaction = oTransaction

                        'Commandtimeout anpassen, wenn die Zeit zu kurz ist, um vernünftig arbeiten zu können
                        If nCommandTimeout > 0 Then oCommand_Sql.CommandTimeout = nCommandTimeout

                        ' Counted once before the loop. The runs continue until their summed
                        ' affected counts reach this number, a run changes nothing, or
                        ' MaxRowsPerQuery is 0 and one run suffices.
                        nRowsForLoop = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)
                        If nRowsForLoop > 0 Then

                            Do

                                ' Here nUpdatedRows is the affected count of this single run, not
                                ' a running total.
                                nUpdatedRows = oCommand_Sql.ExecuteNonQuery()

                                If nUpdatedRows = 0 Then Exit Do

                                If nRowsTotal > 0 Then If Not oProgress Is Nothing Then oProgress.PerformStep()

                                nRowAffected += nUpdatedRows

                                If MaxRowsPerQuery = 0 Then Exit Do

                                ' Trace with 12000 matching rows and 5000 per query: runs report
                                ' 5000, 5000 and 2000, nRowAffected reaches 12000 and the loop
                                ' ends.
                                If nRowAffected >= nRowsForLoop Then Exit Do

                            Loop

                        End If

                    End Using

                    If Not oProgress Is Nothing Then
                        oProgress.AllowCancel = AllowCancel
                    End If

                    ' Returns the sum of the driver's affected counts.
                    Return nRowAffected

                End If

            ElseIf TypeOf Connection Is SqlCeConnection Then

                Dim oConnection As SqlCeConnection = TryCast(Connection, SqlCeConnection)
                Dim oTransaction As SqlCeTransaction = TryCast(Transaction, SqlCeTransaction)

                nRowsTotal = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)
                ' An empty count leaves the If chain and reaches the end of the function, which
                ' returns the Integer default 0.
                If nRowsTotal = 0 Then

                Else

                    If MaxRowsPerQuery > 0 Then nRowsTotal = CInt(nRowsTotal / MaxRowsPerQuery)

                    Dim oCommand_SqlCe As SqlCeCommand

                    If Not oProgress Is Nothing Then
                        With oProgress
                            .Value = 0
                            .MaxValue = nRowsTotal
                            .Increment = 1

                            AllowCancel = .AllowCancel
                            .AllowCancel = False
                        End With
                    End If

                    ' No row limit is added, so one statement updates every matching row.
                    SQL.Append("UPDATE ")
                    SQL.Append(TableName & " SET " & FieldName & "=" & FieldValue & " ")
                    If Criteria.Trim <> "" Then SQL.Append("WHERE (" & Criteria & ") ")

                    If oConnection.State = ConnectionState.Closed Then oConnection.Open()

                    If Transaction Is Nothing Then
                        oCommand_SqlCe = New SqlCeCommand(SQL.ToString, oConnection)
                    Else
                        oCommand_SqlCe = New SqlCeCommand(SQL.ToString, oConnection, oTransaction)
                    End If

                    Try
                    Do

                        ' A second count of 0 skips the update, and the method returns 0.
                        nRowsForLoop = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)
                        If nRowsForLoop = 0 Then Exit Do
                        If nRowsForLoop > MaxRowsPerQuery Then nRowsForLoop = MaxRowsPerQuery

                        ' The capped count is replaced by the driver's affected count, which
                        ' becomes the result.
                        nRowsForLoop = oCommand_SqlCe.ExecuteNonQuery()

                        If nRowsTotal > 0 Then If Not oProgress Is Nothing Then oProgress.PerformStep()

                        nUpdatedRows += nRowsForLoop

                        ' The loop always ends after its first run, so it executes the update at
                        ' most once.
                        Exit Do

                    Loop

                    Finally
                    If Not oCommand_SqlCe Is Nothing Then oCommand_SqlCe.Dispose()
                    End Try

                    If Not oProgress Is Nothing Then
                        oProgress.AllowCancel = AllowCancel
                    End If

                    Return nUpdatedRows

                End If

            ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then

                Dim oConnection As MySql.Data.MySqlClient.MySqlConnection = TryCast(Connection, MySql.Data.MySqlClient.MySqlConnection)
                Dim oTransaction As MySql.Data.MySqlClient.MySqlTransaction = TryCast(Transaction, MySql.Data.MySqlClient.MySqlTransaction)

                ' Same flow as the SQL Server Compact branch: one unlimited UPDATE, and the
                ' driver's affected count is returned.
                nRowsTotal = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)
                If nRowsTotal = 0 Then

                Else

                    If MaxRowsPerQuery > 0 Then nRowsTotal = CInt(nRowsTotal / MaxRowsPerQuery)

                    Dim oCommand_MySql As MySql.Data.MySqlClient.MySqlCommand

                    If Not oProgress Is Nothing Then
                        With oProgress
                            .Value = 0
                            .MaxValue = nRowsTotal
                            .Increment = 1

                            AllowCancel = .AllowCancel
                            .AllowCancel = False
                        End With
                    End If

                    SQL.Append("UPDATE ")
                    SQL.Append(TableName & " SET " & FieldName & "=" & FieldValue & " ")
                    If Criteria.Trim <> "" Then SQL.Append("WHERE (" & Criteria & ") ")

                    If oConnection.State = ConnectionState.Closed Then oConnection.Open()

                    If Transaction Is Nothing Then
                        oCommand_MySql = New MySql.Data.MySqlClient.MySqlCommand(SQL.ToString, oConnection)
                    Else
                        oCommand_MySql = New MySql.Data.MySqlClient.MySqlCommand(SQL.ToString, oConnection, oTransaction)
                    End If

                    Try
                    Do

                        nRowsForLoop = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)
                        If nRowsForLoop = 0 Then Exit Do
                        If nRowsForLoop > MaxRowsPerQuery Then nRowsForLoop = MaxRowsPerQuery

                        ' As in the SQL Server Compact branch, the affected count reported by the
                        ' driver is the result.
                        nRowsForLoop = oCommand_MySql.ExecuteNonQuery()

                        If nRowsTotal > 0 Then If Not oProgress Is Nothing Then oProgress.PerformStep()

                        nUpdatedRows += nRowsForLoop

                        Exit Do

                    Loop

                    Finally
                    If Not oCommand_MySql Is Nothing Then oCommand_MySql.Dispose()
                    End Try

                    If Not oProgress Is Nothing Then
                        oProgress.AllowCancel = AllowCancel
                    End If


                    Return nUpdatedRows

                End If

            ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then

                Dim oConnection As Npgsql.NpgsqlConnection = TryCast(Connection, Npgsql.NpgsqlConnection)
                Dim oTransaction As Npgsql.NpgsqlTransaction = TryCast(Transaction, Npgsql.NpgsqlTransaction)

                nRowsTotal = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)

                If nRowsTotal = 0 Then

                Else

                    nRowsStart = nRowsTotal
                    ' Progress steps are the count divided by the batch size, rounded by CInt.
                    nRowsTotal = CInt(nRowsTotal / MaxRowsPerQuery)

                    Dim oCommand_Npgsql As Npgsql.NpgsqlCommand

                    If Not oProgress Is Nothing Then
                        With oProgress
                            .Value = 0
                            .MaxValue = nRowsTotal
                            .Increment = 1

                            AllowCancel = .AllowCancel
                            .AllowCancel = False
                        End With
                    End If

                    ' Criteria is passed to UpdateQueryForDBMS_ISNULL before it is placed into the
                    ' statement.
                    UpdateQueryForDBMS_ISNULL(Criteria, Enums.eDBMS.ePostGreSQL)

                    SQL.Append("UPDATE ")
                    ' PostgreSQL's UPDATE has no row limit clause, so the rows are picked by their
                    ' physical row id in a limited subquery, e.g. "UPDATE t SET f=1 WHERE ctid IN
                    ' (SELECT ctid FROM t WHERE (x) LIMIT 5000)".
                    SQL.Append(TableName & " SET " & FieldName & "=" & FieldValue & " WHERE ctid IN (")
                    SQL.Append("SELECT ctid FROM " & TableName & " ")
                    If Criteria.Trim <> "" Then SQL.Append("WHERE (" & Criteria & ") ")
                    SQL.Append("LIMIT " & MaxRowsPerQuery & ")")

                    If oConnection.State = ConnectionState.Closed Then oConnection.Open()

                    If Transaction Is Nothing Then
                        oCommand_Npgsql = New Npgsql.NpgsqlCommand(SQL.ToString, oConnection)
                    Else
                        oCommand_Npgsql = New Npgsql.NpgsqlCommand(SQL.ToString, oConnection, oTransaction)
                    End If

                    'Commandtimeout anpassen, wenn die Zeit zu kurz ist, um vernünftig arbeiten zu können
                    If nCommandTimeout > 0 Then
                        oCommand_Npgsql.CommandTimeout = nCommandTimeout
                    End If

                    Try
                    Do

                        nRowsForLoop = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)
                        If nRowsForLoop = 0 Then Exit Do
                        If nRowsForLoop > MaxRowsPerQuery Then nRowsForLoop = MaxRowsPerQuery

                        ' The affected count is not used. Progress and the result come from the
                        ' capped DCount values, as in the OleDb branch.
                        oCommand_Npgsql.ExecuteNonQuery()

                        If MaxRowsPerQuery = 0 Then Exit Do

                        If nRowsTotal > 0 Then If Not oProgress Is Nothing Then oProgress.PerformStep()

                        nUpdatedRows += nRowsForLoop

                        ' Stops once the credited batches add up to the starting count, e.g. 5000
                        ' + 5000 + 2000 for 12000 rows.
                        If nUpdatedRows >= nRowsStart Then Exit Do

                    Loop

                    Finally
                    If Not oCommand_Npgsql Is Nothing Then oCommand_Npgsql.Dispose()
                    End Try

                    If Not oProgress Is Nothing Then
                        oProgress.AllowCancel = AllowCancel
                    End If

                    Return nUpdatedRows

                End If

            ElseIf TypeOf Connection Is System.Data.SQLite.SQLiteConnection Then

                Dim oConnection As System.Data.SQLite.SQLiteConnection = TryCast(Connection, System.Data.SQLite.SQLiteConnection)
                Dim oTransaction As System.Data.SQLite.SQLiteTransaction = TryCast(Transaction, System.Data.SQLite.SQLiteTransaction)

                ' Same single-run flow as the SQL Server Compact branch, with the command timeout
                ' set as well.
                nRowsTotal = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)

                If nRowsTotal = 0 Then

                Else

                    If MaxRowsPerQuery > 0 Then nRowsTotal = CInt(nRowsTotal / MaxRowsPerQuery)

                    Dim oCommand_Sqlite As System.Data.SQLite.SQLiteCommand

                    If Not oProgress Is Nothing Then
                        With oProgress
                            .Value = 0
                            .MaxValue = nRowsTotal
                            .Increment = 1

                            AllowCancel = .AllowCancel
                            .AllowCancel = False
                        End With
                    End If

                    SQL.Append("UPDATE ")
                    SQL.Append(TableName & " SET " & FieldName & "=" & FieldValue & " ")
                    If Criteria.Trim <> "" Then SQL.Append("WHERE (" & Criteria & ") ")

                    If oConnection.State = ConnectionState.Closed Then oConnection.Open()

                    If Transaction Is Nothing Then
                        oCommand_Sqlite = New System.Data.SQLite.SQLiteCommand(SQL.ToString, oConnection)
                    Else
                        oCommand_Sqlite = New System.Data.SQLite.SQLiteCommand(SQL.ToString, oConnection, oTransaction)
                    End If

                    'Commandtimeout anpassen, wenn die Zeit zu kurz ist, um vernünftig arbeiten zu können
                    If nCommandTimeout > 0 Then
                        oCommand_Sqlite.CommandTimeout = nCommandTimeout
                    End If

                    Try
                    Do

                        nRowsForLoop = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)
                        If nRowsForLoop = 0 Then Exit Do
                        If nRowsForLoop > MaxRowsPerQuery Then nRowsForLoop = MaxRowsPerQuery

                        nRowsForLoop = oCommand_Sqlite.ExecuteNonQuery()

                        If nRowsTotal > 0 Then If Not oProgress Is Nothing Then oProgress.PerformStep()

                        nUpdatedRows += nRowsForLoop

                        Exit Do

                    Loop

                    Finally
                    If Not oCommand_Sqlite Is Nothing Then oCommand_Sqlite.Dispose()
                    End Try

                    If Not oProgress Is Nothing Then
                        oProgress.AllowCancel = AllowCancel
                    End If

                    Return nUpdatedRows

                End If

            ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then

                Dim oConnection As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
                Dim oTransaction As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

                nRowsTotal = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)

                If nRowsTotal = 0 Then

                Else

                    nRowsStart = nRowsTotal
                    nRowsTotal = CInt(nRowsTotal / MaxRowsPerQuery)

                    Dim oCommand_Oracle As Oracle.ManagedDataAccess.Client.OracleCommand

                    If Not oProgress Is Nothing Then
                        With oProgress
                            .Value = 0
                            .MaxValue = nRowsTotal
                            .Increment = 1

                            AllowCancel = .AllowCancel
                            .AllowCancel = False
                        End With
                    End If

                    ' Batches with ROWNUM as in the Oracle case of the OleDb branch, and the loop
                    ' credits the capped counts like the PostgreSQL branch.
                    SQL.Append("UPDATE ")
                    SQL.Append(TableName & " SET " & FieldName & "=" & FieldValue & " ")

                    If Criteria.Trim <> "" Then
                        SQL.Append("WHERE (" & Criteria & ") ")
                        SQL.Append("AND (ROWNUM <" & MaxRowsPerQuery + 1 & ") ")
                    Else
                        SQL.Append("WHERE (ROWNUM <" & MaxRowsPerQuery + 1 & ") ")
                    End If

                    If oConnection.State = ConnectionState.Closed Then oConnection.Open()

                    oCommand_Oracle = New Oracle.ManagedDataAccess.Client.OracleCommand(SQL.ToString, oConnection)
                    ' The transaction is set through the property, and only when the cast produced
                    ' one.
                    If Not oTransaction Is Nothing Then oCommand_Oracle.Transaction = oTransaction

                    Try
                    Do

                        nRowsForLoop = DCount(oConnection, "*", TableName, Criteria, nCommandTimeout, oTransaction, True)
                        If nRowsForLoop = 0 Then Exit Do
                        If nRowsForLoop > MaxRowsPerQuery Then nRowsForLoop = MaxRowsPerQuery

                        oCommand_Oracle.ExecuteNonQuery()

                        If MaxRowsPerQuery = 0 Then Exit Do

                        If nRowsTotal > 0 Then If Not oProgress Is Nothing Then oProgress.PerformStep()

                        nUpdatedRows += nRowsForLoop

                        If nUpdatedRows >= nRowsStart Then Exit Do

                    Loop

                    Finally
                    If Not oCommand_Oracle Is Nothing Then oCommand_Oracle.Dispose()
                    End Try

                    If Not oProgress Is Nothing Then
                        oProgress.AllowCancel = AllowCancel
                    End If

                    Return nUpdatedRows

                End If
            Else
                ' Unsupported connection types return -1 without touching the database.
                Return -1
            End If

        Catch ex As Exception

            ' Any exception, from counting, building or executing, leaves as a new
            ' RethrownException built from the caught one.
            Throw New RethrownException(ex)

        End Try
    End Function

#End Region

#Region "DataType"

    ''' <summary>
    ''' Changes the data type of FieldName to DataType, which is raw SQL such as "NVARCHAR(100)".
    ''' Returns False when Execute reports a negative result or an OleDb DBMS other than Access, SQL
    ''' Server or Oracle is found. Any other connection type, including Nothing, throws
    ''' NotImplementedException.
    ''' </summary>
    Public Function SetFieldDataType(ByVal Connection As Object, ByVal TableName As String, ByVal FieldName As String, _
                                            ByVal DataType As String, Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing) As Boolean


        If TypeOf Connection Is OleDbConnection Then

            Dim oConnection As OleDbConnection = TryCast(Connection, OleDbConnection)
            Dim oTransaction As OleDbTransaction = TryCast(Transaction, OleDbTransaction)

            If oConnection.State <> ConnectionState.Open Then oConnection.Open()

            ' An OleDb connection can reach several DBMS, so the syntax is picked from the DBMS it
            ' reports: ALTER COLUMN for Access and SQL Server, MODIFY for Oracle.
            Select Case DBMS(oConnection)
                Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer

                    Dim SQL As String = "ALTER TABLE " & TableName & " ALTER COLUMN " & FieldName & " " & DataType
                    Dim CreateTableSet As Integer = Execute(oConnection, SQL, nCommandTimeout, oTransaction, False)
                    ' Execute signals failure with a negative value, and any other value counts as
                    ' success.
                    If CreateTableSet < 0 Then Return False

                    Return True

                Case Enums.eDBMS.eOracle
                    Dim SQL As String = "ALTER TABLE " & TableName & " MODIFY " & FieldName & " " & DataType
                    Dim CreateTableSet As Integer = Execute(oConnection, SQL, nCommandTimeout, oTransaction, False)
                    If CreateTableSet < 0 Then Return False

                    Return True

                Case Else
                    Return False
            End Select

        ElseIf TypeOf Connection Is System.Data.SqlClient.SqlConnection Then

            Dim oConnection As System.Data.SqlClient.SqlConnection = TryCast(Connection, System.Data.SqlClient.SqlConnection)
            Dim oTransaction As System.Data.SqlClient.SqlTransaction = TryCast(Transaction, System.Data.SqlClient.SqlTransaction)

            If oConnection.State <> ConnectionState.Open Then oConnection.Open()

            Dim SQL As String = "ALTER TABLE " & TableName & " ALTER COLUMN " & FieldName & " " & DataType
            Dim CreateTableSet As Integer = Execute(oConnection, SQL, nCommandTimeout, oTransaction, False)
            If CreateTableSet < 0 Then Return False

            Return True

        ElseIf TypeOf Connection Is SqlCeConnection Then

            Dim oConnection As SqlCeConnection = TryCast(Connection, SqlCeConnection)
            Dim oTransaction As SqlCeTransaction = TryCast(Transaction, SqlCeTransaction)

            If oConnection.State <> ConnectionState.Open Then oConnection.Open()

            Dim SQL As String = "ALTER TABLE " & TableName & " ALTER COLUMN " & FieldName & " " & DataType
            Dim CreateTableSet As Integer = Execute(oConnection, SQL, nCommandTimeout, oTransaction, False)
            If CreateTableSet < 0 Then Return False

            Return True

        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then

            Dim oConnection As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim oTransaction As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

            If oConnection.State <> ConnectionState.Open Then oConnection.Open()

            ' Oracle and MySQL use MODIFY instead of ALTER COLUMN, e.g. "ALTER TABLE Orders MODIFY
            ' Name VARCHAR2(100)".
            Dim SQL As String = "ALTER TABLE " & TableName & " MODIFY " & FieldName & " " & DataType
            Dim CreateTableSet As Integer = Execute(oConnection, SQL, nCommandTimeout, oTransaction, False)
            If CreateTableSet < 0 Then Return False

            Return True

        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then

            Dim oConnection As MySql.Data.MySqlClient.MySqlConnection = TryCast(Connection, MySql.Data.MySqlClient.MySqlConnection)
            Dim oTransaction As MySql.Data.MySqlClient.MySqlTransaction = TryCast(Transaction, MySql.Data.MySqlClient.MySqlTransaction)

            If oConnection.State <> ConnectionState.Open Then oConnection.Open()

            Dim SQL As String = "ALTER TABLE " & TableName & " MODIFY " & FieldName & " " & DataType
            Dim CreateTableSet As Integer = Execute(oConnection, SQL, nCommandTimeout, oTransaction, False)
            If CreateTableSet < 0 Then Return False

            Return True

        ElseIf TypeOf Connection Is System.Data.SQLite.SQLiteConnection Then

            Dim oConnection As System.Data.SQLite.SQLiteConnection = TryCast(Connection, System.Data.SQLite.SQLiteConnection)
            Dim oTransaction As System.Data.SQLite.SQLiteTransaction = TryCast(Transaction, System.Data.SQLite.SQLiteTransaction)

            If oConnection.State <> ConnectionState.Open Then oConnection.Open()

            Dim SQL As String = "ALTER TABLE " & TableName & " ALTER " & FieldName & " " & DataType
            Dim CreateTableSet As Integer = Execute(oConnection, SQL, nCommandTimeout, oTransaction, False)
            If CreateTableSet < 0 Then Return False

            Return True

        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then

            Dim oConnection As Npgsql.NpgsqlConnection = TryCast(Connection, Npgsql.NpgsqlConnection)
            Dim oTransaction As Npgsql.NpgsqlTransaction = TryCast(Transaction, Npgsql.NpgsqlTransaction)


            If oConnection.State <> ConnectionState.Open Then oConnection.Open()

            ' PostgreSQL needs the TYPE keyword, e.g. "ALTER TABLE Orders ALTER COLUMN Name TYPE
            ' varchar(100)".
            Dim SQL As String = "ALTER TABLE " & TableName & " ALTER COLUMN " & FieldName & " TYPE " & DataType
            Dim CreateTableSet As Integer = Execute(oConnection, SQL, nCommandTimeout, oTransaction, False)
            If CreateTableSet < 0 Then Return False

            Return True
        Else
            ' Unlike the other methods, an unknown provider here throws instead of returning a
            ' status.
            Throw New System.NotImplementedException("Dieses Datenbanksystem wird nicht unterstützt.")
        End If
    End Function

#End Region

#Region "DefaultValue"

    ''' <summary>
    ''' Replaces the default of FieldName with DefaultValue, a raw SQL expression, so text needs its
    ''' own quotes, e.g. "'N'". On SQL Server any existing default constraint is dropped first. True
    ''' is returned once the statements are issued, and the Execute results are not checked.
    ''' </summary>
    Public Function SetDefaultFieldValue(ByVal Connection As Object, ByVal TableName As String, ByVal FieldName As String, _
                                            ByVal DefaultValue As String, Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing) As Boolean


        If TypeOf Connection Is OleDbConnection Then

            Dim oConnection As OleDbConnection = TryCast(Connection, OleDbConnection)
            Dim oTransaction As OleDbTransaction = TryCast(Transaction, OleDbTransaction)

            If oConnection.State <> ConnectionState.Open Then oConnection.Open()

            Select Case DBMS(oConnection)
                Case Enums.eDBMS.eSQLServer

                    ' Finds the default constraints bound to this column. Table and field names
                    ' are compared as SQL literals, with single quotes doubled so a name like
                    ' O'Brien stays one literal.
                    Dim SQL As String = "SELECT c.name AS Name FROM sys.default_constraints c WITH (NOLOCK) " & _
                                        "INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON c.parent_object_id = t.object_id " & _
                                        "INNER JOIN SYS.COLUMNS AS cl WITH (NOLOCK) ON c.parent_column_id = cl.column_id AND cl.default_object_id = c.object_id " & _
                                        "WHERE t.name = '" & TableName.Replace("'", "''") & "' " & _
                                        "AND cl.name = '" & FieldName.Replace("'", "''") & "'"

                    Dim ds As DataSet = GetDataSet(oConnection, SQL, nCommandTimeout, False, oTransaction, False, 0)
                    ' SQL Server allows one default per column, so each found constraint is
                    ' dropped before the new one is added. Otherwise the ADD would fail.
                    For Each tRow As System.Data.DataRow In ds.Tables(0).Rows
                        SQL = "ALTER TABLE " & TableName & " DROP CONSTRAINT " & clsGlobalFunctions.NZ(tRow("Name"), "").ToString
                        Execute(oConnection, SQL, nCommandTimeout, oTransaction, True)
                    Next

                    ' The new constraint is named DEFAULT_<table>_<field>, the same pattern
                    ' AddDefaultValue uses.
                    SQL = "ALTER TABLE " & TableName & " ADD CONSTRAINT DEFAULT_" & TableName & "_" & FieldName & " DEFAULT " & DefaultValue & " FOR " & FieldName
                    Execute(oConnection, SQL, nCommandTimeout, oTransaction, True)

                    Return True

                Case Enums.eDBMS.eOracle

                    ' The SQL Server function GETDATE() is translated to Oracle's SYSDATE. The
                    ' comparison ignores case and surrounding spaces, so " getdate() " also
                    ' matches.
                    If DefaultValue.Trim.ToUpper = "GETDATE()" Then DefaultValue = "SYSDATE"

                    Dim SQL As String = "ALTER TABLE " & TableName & " MODIFY " & FieldName & " DEFAULT " & DefaultValue
                    Execute(oConnection, SQL, nCommandTimeout, oTransaction, False)

                    Return True

                Case Enums.eDBMS.eAccess

                    ' For Access, GETDATE() is translated to the Access function Now.
                    If DefaultValue.Trim.ToUpper = "GETDATE()" Then DefaultValue = "Now ()"

                    Dim SQL As String = "ALTER TABLE " & TableName & " ALTER COLUMN " & FieldName & " DEFAULT " & DefaultValue
                    Execute(oConnection, SQL, nCommandTimeout, oTransaction, False)

                    Return True

                Case Else
                    ' Any other DBMS behind an OleDb connection returns False without a statement.
                    Return False
            End Select

        ElseIf TypeOf Connection Is System.Data.SqlClient.SqlConnection Then

            Dim oConnection As System.Data.SqlClient.SqlConnection = TryCast(Connection, System.Data.SqlClient.SqlConnection)
            Dim oTransaction As System.Data.SqlClient.SqlTransaction = TryCast(Transaction, System.Data.SqlClient.SqlTransaction)

            If oConnection.State <> ConnectionState.Open Then oConnection.Open()

            Dim SQL As String = "SELECT c.name AS Name FROM sys.default_constraints c WITH (NOLOCK) " & _
                                "INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON c.parent_object_id = t.object_id " & _
                                "INNER JOIN SYS.COLUMNS AS cl WITH (NOLOCK) ON c.parent_column_id = cl.column_id AND cl.default_object_id = c.object_id " & _
                                "WHERE t.name = '" & TableName.Replace("'", "''") & "' " & _
                                "AND cl.name = '" & FieldName.Replace("'", "''") & "'"

            Dim ds As DataSet = GetDataSet(oConnection, SQL, nCommandTimeout, False, oTransaction, False, 0)
            For Each tRow As DataRow In ds.Tables(0).Rows
                SQL = "ALTER TABLE " & TableName & " DROP CONSTRAINT " & clsGlobalFunctions.NZ(tRow("Name"), "").ToString
                Execute(oConnection, SQL, nCommandTimeout, oTransaction, True)
            Next

            SQL = "ALTER TABLE " & TableName & " ADD CONSTRAINT DEFAULT_" & TableName & "_" & FieldName & " DEFAULT " & DefaultValue & " FOR " & FieldName
            Execute(oConnection, SQL, nCommandTimeout, oTransaction, True)

            Return True

        ElseIf TypeOf Connection Is SqlCeConnection Then

            Dim oConnection As SqlCeConnection = TryCast(Connection, SqlCeConnection)
            Dim oTransaction As SqlCeTransaction = TryCast(Transaction, SqlCeTransaction)

            If oConnection.State <> ConnectionState.Open Then oConnection.Open()

            ' SQL Server Compact only adds the constraint. No existing default is looked up or
            ' dropped, so a second call for the same column reuses the constraint name.
            Dim SQL As String = "ALTER TABLE " & TableName & " ADD CONSTRAINT DEFAULT_" & TableName & "_" & FieldName & " DEFAULT " & DefaultValue & " FOR " & FieldName
            Execute(oConnection, SQL, nCommandTimeout, oTransaction, True)

            Return True

        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then

            Dim oConnection As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim oTransaction As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

            If oConnection.State <> ConnectionState.Open Then oConnection.Open()

            ' Same GETDATE() to SYSDATE translation as in the OleDb Oracle case.
            If DefaultValue.Trim.ToUpper = "GETDATE()" Then DefaultValue = "SYSDATE"

            Dim SQL As String = "ALTER TABLE " & TableName & " MODIFY " & FieldName & " DEFAULT " & DefaultValue
            Execute(oConnection, SQL, nCommandTimeout, oTransaction, True)

            Return True

        Else

            ' MySQL, PostgreSQL, SQLite, any other type and a missing connection return False.
            Return False


        End If



    End Function


#End Region

#Region "UDL"

    ''' <summary>
    ''' Returns the connection string as clsUDLData rebuilds it after parsing, so the result
    ''' reflects what that class reads and writes back rather than the original text.
    ''' </summary>
    Public Function GetConnectionString_MaskedPassword(ByVal ConnectionString As String) As String

        ' A blank string is returned trimmed without parsing.
        If ConnectionString.Trim = "" Then Return ConnectionString.Trim

        Dim oUDL As New clsUDLData
        oUDL.FromConnectionString(ConnectionString)
        ' The two flags passed to GetConnectionString decide how the rebuilt string is produced.
        ConnectionString = oUDL.GetConnectionString(False, True)
        Return ConnectionString

    End Function

#End Region


End Class
End Namespace
