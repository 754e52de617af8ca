' Deletes table rows, default constraints, named constraints and views through any supported
' ADO.NET connection passed in as Object. Each method picks a branch by the connection's runtime
' type, and for OleDb by the engine that DBMS reports. It opens a closed connection, builds
' dialect-specific SQL by string concatenation, and runs it on the optional transaction cast to
' that provider's type. Row deletion first checks the table with ExistTable and counts the
' matching rows with DCount. That count sizes an optional progress form before a possibly
' row-limited DELETE is repeated until a run removes nothing. Connection types no branch
' recognises fall through to -1 or False.
Imports System.Security.Cryptography
Imports System.DirectoryServices
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses.Const
Imports NORNERIO.Standard.BaseClasses.DBTools
Imports NORNERIO.Standard.BaseClasses.Validations
Imports NORNERIO.Standard.BaseClasses.Interfaces
Imports System.Runtime.InteropServices
Imports System.Data.Odbc
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Text
Imports DevExpress.Data.Filtering
Imports MetadataExtractor
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Extensions
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Export.Pdf
Imports NORNERIO.Standard.BaseClasses.DBTools.Function

Namespace Components


    Partial Public Class clsAccess

#Region "DELETE"


        ''' <summary>
        ''' Removes the rows of TableName that match Criteria, or every row when Criteria is blank,
        ''' and returns how many went. Where the dialect allows, it works in batches of
        ''' MaxRowsPerQuery. It returns 0 when ExistTable rejects the table or DCount finds no
        ''' match, and -1 when Connection is Nothing or of an unhandled type. The optional progress
        ''' form is driven by the number of rows each run affects.
        ''' </summary>
        Public Function DeleteRows(Connection As Object, TableName As String, Optional Criteria As String = "", Optional MaxRowsPerQuery As Integer = 1000, Optional nCommandTimeout As Integer = 0, Optional Transaction As Object = Nothing, Optional oProgress As frmProgress = Nothing, Optional UseProgressMaster As Boolean = False, Optional ResetMaxProgressValue As Boolean = True, Optional IsTempTable As Boolean = False) As Integer

            ' Holds the DCount result. It decides the early exit and becomes the progress maximum
            ' when the bar is reset.
            Dim nCount As Integer = 0
            Dim SQL As String
            Dim sbSQL As New Text.StringBuilder()
            ' Starts at 0 and sums the rows affected by every run of the DELETE; this sum is the
            ' return value.
            Dim totalRowCount As Integer
            Dim affectedRowCount As Integer
            Dim nTimeOut As Integer = 0
            Dim stmt As String = ""

            ' A missing connection gives -1, so callers can tell it apart from a table that simply
            ' had nothing to delete (0).
            If Connection Is Nothing Then Return -1

            ' The timeout has a floor of 240 seconds: 0 or 60 becomes 240, while 600 stays 600.
            ' The raised value is what DCount receives.
            nTimeOut = nCommandTimeout
            If nTimeOut < 240 Then nTimeOut = 240

            ' Checked before the type branches, so a missing table returns 0 without building or
            ' running any DELETE.
            If Not ExistTable(Connection, TableName, Transaction, IsTempTable) Then Return 0

            If TypeOf Connection Is OleDb.OleDbConnection Then

                Dim oCon As OleDb.OleDbConnection = TryCast(Connection, OleDb.OleDbConnection)
                Dim oTran As OleDb.OleDbTransaction = TryCast(Transaction, OleDb.OleDbTransaction)

                ' The connection is opened here when closed and is left open afterwards; closing
                ' it stays the caller's job.
                If oCon.State = ConnectionState.Closed Then oCon.Open()

                ' Counting first lets the method skip everything when nothing matches and gives
                ' the progress bar its maximum.
                nCount = DCount(oCon, "*", TableName, Criteria, nTimeOut, oTran, True)
                If nCount = 0 Then Return 0

                ' With no progress form passed, the loop below only sums the affected rows.
                If oProgress IsNot Nothing Then
                    With oProgress
                        ' With ResetMaxProgressValue False, the bar keeps its current value and
                        ' maximum. A caller working through several tables can size it once and
                        ' let each call add to it.
                        If ResetMaxProgressValue Then
                            If UseProgressMaster Then
                                .ValueMaster = 0
                                .MaxValueMaster = nCount
                                .IncrementMaster = 1
                            Else
                                .Value = 0
                                .MaxValue = nCount
                                .Increment = 1
                            End If
                        End If
                        ' Cancelling is switched off for the whole delete; the loop below has no
                        ' cancel check.
                        .AllowCancel = False
                    End With
                End If

                ' An OleDb provider can front several engines, so DBMS picks the SQL dialect that
                ' fits the row limit syntax.
                Select Case DBMS(oCon)

                    Case eDBMS.eSQLServer

                        sbSQL.Append("DELETE ")
                        ' TOP (n) caps each run; for example, MaxRowsPerQuery 1000 gives DELETE
                        ' TOP (1000) FROM t WHERE (c).
                        If MaxRowsPerQuery > 0 Then sbSQL.Append("TOP (" & MaxRowsPerQuery & ") ")
                        sbSQL.Append("FROM " & TableName & " ")
                        If Criteria.Trim <> "" Then sbSQL.Append("WHERE (" & Criteria & ") ")

                    Case eDBMS.eOracle

                        sbSQL.Append("DELETE ")
                        sbSQL.Append("FROM " & TableName & " ")
                        ' WHERE is written once if either a criterion or a row limit follows. The
                        ' criterion is wrapped in parentheses so an OR inside it cannot bind to
                        ' the ROWNUM test: "a=1 OR b=2" becomes (a=1 OR b=2) AND (ROWNUM <1001).
                        If Criteria.Trim <> "" OrElse MaxRowsPerQuery > 0 Then sbSQL.Append("WHERE ")
                        If Criteria.Trim <> "" Then sbSQL.Append("(" & Criteria & ") ")
                        If MaxRowsPerQuery > 0 Then
                            If Criteria.Trim() <> "" Then
                                ' ROWNUM < n+1 keeps at most n rows per run: 1000 gives ROWNUM
                                ' <1001.
                                sbSQL.Append("AND (ROWNUM <" & MaxRowsPerQuery + 1 & ") ")
                            Else
                                sbSQL.Append("ROWNUM <" & MaxRowsPerQuery + 1)
                            End If
                        End If

                    Case Else

                        ' No row-limit syntax is built for other engines, so zeroing the limit
                        ' makes the loop stop after its single run.
                        MaxRowsPerQuery = 0
                        sbSQL.Append("DELETE ")
                        sbSQL.Append("FROM " & TableName & " ")
                        If Criteria.Trim <> "" Then sbSQL.Append("WHERE (" & Criteria & ") ")

                End Select

                Dim oCmd As OleDb.OleDbCommand
                ' The transaction is passed to the command only when one was supplied.
                If Transaction Is Nothing Then
                    oCmd = New OleDb.OleDbCommand(sbSQL.ToString, oCon)
                Else
                    oCmd = New OleDb.OleDbCommand(sbSQL.ToString, oCon, oTran)
                End If

                ' Because nTimeOut was raised to at least 240 above, this assignment always takes
                ' place.
                If nTimeOut > 0 Then oCmd.CommandTimeout = nTimeOut

                Try
                ' Repeats the same statement until a run affects no rows. For example, 2500
                ' matches with a limit of 1000 run four times, removing 1000, 1000, 500 and 0, and
                ' return 2500.
                Do
                    affectedRowCount = oCmd.ExecuteNonQuery()
                    ' A run that removes nothing means no matching rows remain, which ends the
                    ' batching.
                    If affectedRowCount = 0 Then Exit Do
                    ' Each batch moves the chosen bar by the rows it actually removed, not by its
                    ' Increment of 1.
                    If nCount > 0 AndAlso oProgress IsNot Nothing Then
                        If UseProgressMaster Then
                            oProgress.ValueMaster += affectedRowCount
                            ' DoEvents lets the form repaint between batches, since the delete
                            ' runs on the calling thread.
                            Application.DoEvents()
                        Else
                            oProgress.Value += affectedRowCount
                            Application.DoEvents()
                        End If
                    End If
                    totalRowCount += affectedRowCount
                    ' Without a row limit one run has already removed every match, so no second
                    ' run is needed.
                    If MaxRowsPerQuery = 0 Then Exit Do
                Loop
                Finally
                    If oCmd IsNot Nothing Then oCmd.Dispose()
                End Try

                ' The sum counts the rows the DELETE runs actually removed. It can differ from
                ' nCount if rows changed between the count and the delete.
                Return totalRowCount

            ElseIf TypeOf Connection Is SqlClient.SqlConnection Then

                ' The transaction is cast to the SqlClient type. Anything else becomes Nothing,
                ' and the command then gets no transaction.
                Dim oCon As SqlClient.SqlConnection = TryCast(Connection, SqlClient.SqlConnection)
                Dim oTran As SqlClient.SqlTransaction = TryCast(Transaction, SqlClient.SqlTransaction)

                If oCon.State = ConnectionState.Closed Then oCon.Open()

                ' The count and the delete below use the same TableName and Criteria, so the bar
                ' maximum matches the rows targeted.
                nCount = DCount(oCon, "*", TableName, Criteria, nTimeOut, oTran, True)
                If nCount = 0 Then Return 0

                ' Here cancel is disabled before the reset check, so it is disabled even when the
                ' bar is not reset.
                If oProgress IsNot Nothing Then
                    oProgress.AllowCancel = False
                    With oProgress
                        If ResetMaxProgressValue Then
                            If UseProgressMaster Then
                                .ValueMaster = 0
                                .MaxValueMaster = nCount
                                .IncrementMaster = 1
                            Else
                                .Value = 0
                                .MaxValue = nCount
                                .Increment = 1
                            End If
                        End If
                    End With
                End If

                sbSQL.Append("DELETE ")
                If MaxRowsPerQuery > 0 Then sbSQL.Append("TOP (" & MaxRowsPerQuery & ") ")
                ' The table is aliased DATA, and DELETE targets that alias. Criteria can therefore
                ' qualify columns as DATA.column. With a limit of 500 the text is DELETE TOP (500)
                ' DATA FROM t DATA WHERE (c).
                sbSQL.Append("DATA FROM " & TableName & " DATA ")
                If Criteria.Trim <> "" Then sbSQL.Append("WHERE (" & Criteria & ") ")
                stmt = sbSQL.ToString

                ' The Using block disposes the command even when ExecuteNonQuery throws.
                Using oCmd As New SqlClient.SqlCommand(stmt, oCon)
                    If Transaction IsNot Nothing Then oCmd.Transaction = oTran

                    ' This loop has no limit check. Without TOP, the first run removes every match
                    ' and the second affects 0 rows, which ends it.
                    Do
                        affectedRowCount = oCmd.ExecuteNonQuery()
                        If affectedRowCount = 0 Then Exit Do
                        If nCount > 0 AndAlso oProgress IsNot Nothing Then
                            If UseProgressMaster Then
                                oProgress.ValueMaster += affectedRowCount
                                Application.DoEvents()
                            Else
                                oProgress.Value += affectedRowCount
                                Application.DoEvents()
                            End If
                        End If
                        totalRowCount += affectedRowCount
                    Loop

                End Using

                Return totalRowCount

            ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then

                ' SQL Server Compact gets a single unlimited DELETE; MaxRowsPerQuery plays no part
                ' in this branch.
                Dim oCon As SqlServerCe.SqlCeConnection = TryCast(Connection, SqlServerCe.SqlCeConnection)
                Dim oTran As SqlServerCe.SqlCeTransaction = TryCast(Transaction, SqlServerCe.SqlCeTransaction)

                If oCon.State = ConnectionState.Closed Then oCon.Open()

                nCount = DCount(oCon, "*", TableName, Criteria, nTimeOut, oTran, True)
                If nCount = 0 Then Return 0

                If oProgress IsNot Nothing Then
                    oProgress.AllowCancel = False
                    With oProgress
                        If ResetMaxProgressValue Then
                            If UseProgressMaster Then
                                .ValueMaster = 0
                                .MaxValueMaster = nCount
                                .IncrementMaster = 1
                            Else
                                .Value = 0
                                .MaxValue = nCount
                                .Increment = 1
                            End If
                        End If
                    End With
                End If

                ' With no row-limit clause, the first run removes all matches and the second
                ' returns 0 to leave the loop.
                sbSQL.Append("DELETE ")
                sbSQL.Append("FROM " & TableName & " ")
                If Criteria.Trim <> "" Then sbSQL.Append("WHERE (" & Criteria & ") ")

                Dim oCmd As SqlServerCe.SqlCeCommand
                If Transaction Is Nothing Then
                    oCmd = New SqlServerCe.SqlCeCommand(sbSQL.ToString, oCon)
                Else
                    oCmd = New SqlServerCe.SqlCeCommand(sbSQL.ToString, oCon, oTran)
                End If

                Try
                Do
                    affectedRowCount = oCmd.ExecuteNonQuery()
                    If affectedRowCount = 0 Then Exit Do
                    If nCount > 0 AndAlso oProgress IsNot Nothing Then
                        If UseProgressMaster Then
                            oProgress.ValueMaster += affectedRowCount
                            Application.DoEvents()
                        Else
                            oProgress.Value += affectedRowCount
                            Application.DoEvents()
                        End If
                    End If
                    totalRowCount += affectedRowCount
                Loop
                Finally
                    ' Disposal sits in Finally, so the command is released even if a run fails.
                    oCmd.Dispose()
                End Try

                Return totalRowCount

            ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then

                ' MySQL gets the same single unlimited DELETE as SQL Server Compact; no LIMIT
                ' clause is added.
                Dim oCon As MySql.Data.MySqlClient.MySqlConnection = TryCast(Connection, MySql.Data.MySqlClient.MySqlConnection)
                Dim oTran As MySql.Data.MySqlClient.MySqlTransaction = TryCast(Transaction, MySql.Data.MySqlClient.MySqlTransaction)

                If oCon.State = ConnectionState.Closed Then oCon.Open()

                nCount = DCount(oCon, "*", TableName, Criteria, nTimeOut, oTran, True)
                If nCount = 0 Then Return 0

                If oProgress IsNot Nothing Then
                    oProgress.AllowCancel = False
                    With oProgress
                        If ResetMaxProgressValue Then
                            If UseProgressMaster Then
                                .ValueMaster = 0
                                .MaxValueMaster = nCount
                                .IncrementMaster = 1
                            Else
                                .Value = 0
                                .MaxValue = nCount
                                .Increment = 1
                            End If
                        End If
                    End With
                End If

                sbSQL.Append("DELETE ")
                sbSQL.Append("FROM " & TableName & " ")
                If Criteria.Trim <> "" Then sbSQL.Append("WHERE (" & Criteria & ") ")

                Dim oCmd As MySql.Data.MySqlClient.MySqlCommand
                If Transaction Is Nothing Then
                    oCmd = New MySql.Data.MySqlClient.MySqlCommand(sbSQL.ToString, oCon)
                Else
                    oCmd = New MySql.Data.MySqlClient.MySqlCommand(sbSQL.ToString, oCon, oTran)
                End If

                Try
                Do
                    ' The first run affects every match; the next run affects 0 and exits.
                    affectedRowCount = oCmd.ExecuteNonQuery()
                    If affectedRowCount = 0 Then Exit Do
                    If nCount > 0 AndAlso oProgress IsNot Nothing Then
                        If UseProgressMaster Then
                            ' The master bar advances by the rows each batch removed, against a
                            ' maximum of nCount rows.
                            oProgress.ValueMaster += affectedRowCount
                            Application.DoEvents()
                        Else
                            oProgress.Value += affectedRowCount
                            Application.DoEvents()
                        End If
                    End If
                    totalRowCount += affectedRowCount
                Loop
                Finally
                    oCmd.Dispose()
                End Try

                Return totalRowCount

            ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then

                ' PostgreSQL's DELETE has no row-limit clause, so batching goes through a ctid
                ' subquery instead.
                Dim oCon As Npgsql.NpgsqlConnection = TryCast(Connection, Npgsql.NpgsqlConnection)
                Dim oTran As Npgsql.NpgsqlTransaction = TryCast(Transaction, Npgsql.NpgsqlTransaction)
                If oCon.State = ConnectionState.Closed Then oCon.Open()
                nCount = DCount(oCon, "*", TableName, Criteria, nTimeOut, oTran, True)
                If nCount = 0 Then Return 0

                If oProgress IsNot Nothing Then
                    oProgress.AllowCancel = False
                    With oProgress
                        If ResetMaxProgressValue Then
                            If UseProgressMaster Then
                                .ValueMaster = 0
                                .MaxValueMaster = nCount
                                .IncrementMaster = 1
                            Else
                                .Value = 0
                                .MaxValue = nCount
                                .Increment = 1
                            End If
                        End If
                    End With
                End If

                ' Criteria is handed to UpdateQueryForDBMS_ISNULL for PostgreSQL before it is
                ' spliced into the statement.
                UpdateQueryForDBMS_ISNULL(Criteria, eDBMS.ePostGreSQL)

                sbSQL.Append("DELETE ")
                ' ctid names a physical row version, so DELETE FROM t WHERE ctid IN (SELECT ctid
                ' FROM t WHERE (c) LIMIT 1000) removes at most 1000 matching rows per run.
                sbSQL.Append("FROM " & TableName & " WHERE ctid IN (")
                sbSQL.Append("SELECT ctid FROM " & TableName & " ")
                If Criteria.Trim <> "" Then sbSQL.Append("WHERE (" & Criteria & ") ")
                ' Without a row limit the subquery selects every matching row, so the first run
                ' removes them all.
                If MaxRowsPerQuery > 0 Then sbSQL.Append("LIMIT " & MaxRowsPerQuery)
                ' Closes the subquery opened with "ctid IN (", whether or not a LIMIT was added.
                sbSQL.Append(")")

                Dim oCmd As Npgsql.NpgsqlCommand
                If Transaction Is Nothing Then
                    oCmd = New Npgsql.NpgsqlCommand(sbSQL.ToString, oCon)
                Else
                    oCmd = New Npgsql.NpgsqlCommand(sbSQL.ToString, oCon, oTran)
                End If

                Try
                Do
                    ' Each run picks fresh ctids, because the rows removed by the previous run no
                    ' longer match.
                    affectedRowCount = oCmd.ExecuteNonQuery()
                    If affectedRowCount = 0 Then Exit Do
                    If nCount > 0 AndAlso oProgress IsNot Nothing Then
                        If UseProgressMaster Then
                            oProgress.ValueMaster += affectedRowCount
                            Application.DoEvents()
                        Else
                            oProgress.Value += affectedRowCount
                            Application.DoEvents()
                        End If
                    End If
                    totalRowCount += affectedRowCount
                Loop
                Finally
                    oCmd.Dispose()
                End Try

                Return totalRowCount

            ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then

                ' The transaction cast yields Nothing for any non-Oracle transaction object.
                Dim oCon As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
                Dim oTran As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

                If oCon.State = ConnectionState.Closed Then oCon.Open()

                ' An unqualified name gets the schema from GetSchemaName as its prefix, so ORDERS
                ' becomes <schema>.ORDERS. A name that already has a dot is left alone.
                If TableName.Contains(".") = False Then
                    TableName = GetSchemaName(Connection, "", Nothing) & "." & TableName
                End If

                ' The count runs after qualification, so it and the DELETE address the same table.
                nCount = DCount(oCon, "*", TableName, Criteria, nTimeOut, oTran, True)
                If nCount = 0 Then Return 0

                If oProgress IsNot Nothing Then
                    oProgress.AllowCancel = False
                    If ResetMaxProgressValue Then
                        With oProgress
                            If UseProgressMaster Then
                                .ValueMaster = 0
                                .MaxValueMaster = nCount
                                .IncrementMaster = 1
                            Else
                                .Value = 0
                                .MaxValue = nCount
                                .Increment = 1
                            End If
                        End With
                    End If
                End If

                ' Built the same way as the OleDb Oracle dialect: a parenthesised criterion, then
                ' ROWNUM < n+1 to cap each run.
                sbSQL.Append("DELETE ")
                sbSQL.Append("FROM " & TableName & " ")
                If Criteria.Trim <> "" OrElse MaxRowsPerQuery > 0 Then sbSQL.Append("WHERE ")
                If Criteria.Trim <> "" Then sbSQL.Append("(" & Criteria & ") ")
                If MaxRowsPerQuery > 0 Then
                    If Criteria.Trim() <> "" Then
                        sbSQL.Append("AND (ROWNUM <" & MaxRowsPerQuery + 1 & ") ")
                    Else
                        sbSQL.Append("ROWNUM <" & MaxRowsPerQuery + 1)
                    End If
                End If

                ' The transaction is attached only when the cast succeeded; a transaction of
                ' another provider type is ignored here.
                Dim oCmd As New Oracle.ManagedDataAccess.Client.OracleCommand(sbSQL.ToString, oCon)
                If oTran IsNot Nothing Then oCmd.Transaction = oTran

                Try
                Do
                    ' Each run deletes up to MaxRowsPerQuery rows; with no limit the first run
                    ' takes all matches and the second ends the loop.
                    affectedRowCount = oCmd.ExecuteNonQuery()
                    If affectedRowCount = 0 Then Exit Do
                    If nCount > 0 AndAlso oProgress IsNot Nothing Then
                        If UseProgressMaster Then
                            oProgress.ValueMaster += affectedRowCount
                            Application.DoEvents()
                        Else
                            oProgress.Value += affectedRowCount
                            Application.DoEvents()
                        End If
                    End If
                    totalRowCount += affectedRowCount
                Loop
                Finally
                    oCmd.Dispose()
                End Try

                Return totalRowCount

            Else

                ' Reached only for a connection type none of the branches handles, after
                ' ExistTable has accepted the table.
                Return -1
            End If
        End Function

        ''' <summary>
        ''' Drops every default constraint bound to FieldName of TableName on SQL Server, reached
        ''' directly or through OleDb. It returns True once that has run, even when the column had
        ''' no default, and False for any other engine or connection type.
        ''' </summary>
        Public Function DeleteDefaultConstraints(Connection As Object, TableName As String, FieldName As String, Optional nCommandTimeout As Integer = 0, Optional Transaction As Object = Nothing) As Boolean

            Dim oDs As DataSet
            Dim SQL As String

            If TypeOf Connection Is OleDb.OleDbConnection Then

                Dim oCon As OleDb.OleDbConnection = TryCast(Connection, OleDb.OleDbConnection)
                Dim oTran As OleDb.OleDbTransaction = TryCast(Transaction, OleDb.OleDbTransaction)

                ' Any state other than Open triggers Open, and the connection is left open for the
                ' caller.
                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                ' Only SQL Server is handled over OleDb, because the lookup reads SQL Server
                ' catalog views.
                Select Case DBMS(Connection)

                    Case eDBMS.eSQLServer


                        ' The column join also matches default_object_id to the constraint, since
                        ' column_id is only unique within one table. Doubling quotes keeps names
                        ' such as O'Brien inside the string literal. The lookup matches the table
                        ' by name only, not by schema.
                        SQL = "SELECT c.name AS Name FROM sys.default_constraints c WITH (NOLOCK) " &
                                    "INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON c.parent_object_id = t.object_id " &
                                    "INNER JOIN SYS.COLUMNS AS cl WITH (NOLOCK) ON c.parent_column_id = cl.column_id " &
                                    "AND cl.default_object_id = c.object_id " &
                                    "WHERE t.name = '" & Replace(TableName, "'", "''") & "' AND cl.name = '" & Replace(FieldName, "'", "''") & "'"

                        ' The constraint names come back in the first table of the returned
                        ' DataSet.
                        oDs = GetDataSet(oCon, SQL, nCommandTimeout, False, oTran, False, 0)

                        ' Each found constraint needs its own ALTER TABLE, because SQL Server
                        ' drops one named constraint per statement here.
                        For Each dr As DataRow In oDs.Tables(0).Rows
                            SQL = "ALTER TABLE " & TableName & " DROP CONSTRAINT " & clsGlobalFunctions.NZ(dr("Name"), "").ToString
                            Execute(oCon, SQL, nCommandTimeout, oTran, True)
                        Next
                        ' True means the lookup and drops ran, not that something was dropped.
                        Return True

                End Select

                ' An OleDb connection to an engine other than SQL Server ends here without running
                ' anything.
                Return False

            ElseIf TypeOf Connection Is SqlClient.SqlConnection Then

                Dim oCon As SqlClient.SqlConnection = TryCast(Connection, SqlClient.SqlConnection)
                Dim oTran As SqlClient.SqlTransaction = TryCast(Transaction, SqlClient.SqlTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                ' The same catalog query as the OleDb branch, with quotes doubled the same way.
                SQL = "SELECT c.name AS Name FROM sys.default_constraints c WITH (NOLOCK) " &
                            "INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON c.parent_object_id = t.object_id " &
                            "INNER JOIN SYS.COLUMNS AS cl WITH (NOLOCK) ON c.parent_column_id = cl.column_id " &
                            "AND cl.default_object_id = c.object_id " &
                            "WHERE t.name = '" & Replace(TableName, "'", "''") & "' AND cl.name = '" & Replace(FieldName, "'", "''") & "'"

                oDs = GetDataSet(oCon, SQL, nCommandTimeout, False, oTran, False, 0)

                ' With no default on the column, the loop body never runs and the method still
                ' returns True.
                For Each dr As DataRow In oDs.Tables(0).Rows
                    SQL = "ALTER TABLE " & TableName & " DROP CONSTRAINT " & clsGlobalFunctions.NZ(dr("Name"), "").ToString
                    Execute(oCon, SQL, nCommandTimeout, oTran, True)
                Next

                Return True

            End If
            ' Reached for every connection type other than OleDb and SqlClient.
            Return False

        End Function


        ''' <summary>
        ''' Drops ConstraintName from TableName with the statement each engine expects. It returns
        ''' True once Execute has been called for a handled engine, and False when the engine or
        ''' connection type is not handled.
        ''' </summary>
        Public Function DeleteConstraint(Connection As Object, TableName As String, ConstraintName As String, Optional nCommandTimeout As Integer = 0, Optional Transaction As Object = Nothing) As Boolean

            Dim SQL As String

            If TypeOf Connection Is OleDb.OleDbConnection Then

                Dim oCon As OleDb.OleDbConnection = TryCast(Connection, OleDb.OleDbConnection)
                Dim oTran As OleDb.OleDbTransaction = TryCast(Transaction, OleDb.OleDbTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                ' Over OleDb, the statement depends on the engine reported by DBMS, and engines
                ' with no case return False.
                Select Case DBMS(Connection)

                    Case eDBMS.eSQLServer
                        Execute(oCon, "ALTER TABLE " & TableName & " DROP CONSTRAINT " & ConstraintName, nCommandTimeout, oTran, True)
                        Return True

                    Case eDBMS.eAccess
                        ' Access drops the named constraint as an index with DROP INDEX name ON
                        ' table.
                        Execute(oCon, "DROP INDEX " & ConstraintName & " ON " & TableName, nCommandTimeout, oTran, True)
                        Return True

                    Case eDBMS.eOracle
                        ' Oracle gets upper-cased, unquoted table and constraint names.
                        Execute(oCon, "ALTER TABLE " & TableName.ToUpper & " DROP CONSTRAINT " & ConstraintName.ToUpper, nCommandTimeout, oTran, True)
                        Return True

                End Select

                Return False


            ElseIf TypeOf Connection Is SqlClient.SqlConnection Then

                Dim oCon As SqlClient.SqlConnection = TryCast(Connection, SqlClient.SqlConnection)
                Dim oTran As SqlClient.SqlTransaction = TryCast(Transaction, SqlClient.SqlTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                ' SQL Server takes the names as given, with no case change.
                Execute(oCon, "ALTER TABLE " & TableName & " DROP CONSTRAINT " & ConstraintName, nCommandTimeout, oTran, True)

                Return True

            ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then

                Dim oCon As SqlServerCe.SqlCeConnection = TryCast(Connection, SqlServerCe.SqlCeConnection)
                Dim oTran As SqlServerCe.SqlCeTransaction = TryCast(Transaction, SqlServerCe.SqlCeTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                Execute(oCon, "ALTER TABLE " & TableName & " DROP CONSTRAINT " & ConstraintName, nCommandTimeout, oTran, True)

                Return True

            ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then

                Dim oCon As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
                Dim oTran As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                ' Same upper-cased form as the OleDb Oracle case above.
                Execute(oCon, "ALTER TABLE " & TableName.ToUpper & " DROP CONSTRAINT " & ConstraintName.ToUpper, nCommandTimeout, oTran, True)

                Return True

            ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then

                Dim oCon As MySql.Data.MySqlClient.MySqlConnection = TryCast(Connection, MySql.Data.MySqlClient.MySqlConnection)
                Dim oTran As MySql.Data.MySqlClient.MySqlTransaction = TryCast(Transaction, MySql.Data.MySqlClient.MySqlTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                ' The table and constraint names are upper-cased before the statement is built.
                SQL = "ALTER TABLE "
                SQL &= TableName.ToUpper
                SQL &= " DROP CONSTRAINT " & ConstraintName.ToUpper

                Execute(oCon, SQL, nCommandTimeout, oTran, True)

                Return True

            ElseIf TypeOf Connection Is System.Data.SQLite.SQLiteConnection Then

                Dim oCon As System.Data.SQLite.SQLiteConnection = TryCast(Connection, System.Data.SQLite.SQLiteConnection)
                Dim oTran As System.Data.SQLite.SQLiteTransaction = TryCast(Transaction, System.Data.SQLite.SQLiteTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                ' Same upper-cased ALTER TABLE ... DROP CONSTRAINT text as the MySQL branch.
                SQL = "ALTER TABLE "
                SQL &= TableName.ToUpper
                SQL &= " DROP CONSTRAINT " & ConstraintName.ToUpper

                Execute(oCon, SQL, nCommandTimeout, oTran, True)

                Return True

            ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then

                Dim oCon As Npgsql.NpgsqlConnection = TryCast(Connection, Npgsql.NpgsqlConnection)
                Dim oTran As Npgsql.NpgsqlTransaction = TryCast(Transaction, Npgsql.NpgsqlTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                SQL = "ALTER TABLE "
                SQL &= TableName.ToUpper
                ' IF EXISTS makes a missing constraint a no-op instead of an error, and CASCADE
                ' also drops objects that depend on it. The upper-cased names are unquoted, so
                ' PostgreSQL folds them to lower case when it resolves them.
                SQL &= " DROP CONSTRAINT IF EXISTS " & ConstraintName.ToUpper & " CASCADE"

                Execute(oCon, SQL, nCommandTimeout, oTran, True)

                Return True

            Else

                ' Connection types not listed above, including Nothing, give False without running
                ' anything.
                Return False

            End If
        End Function

        ''' <summary>
        ''' Drops ViewName on the given connection and returns True after Execute has been called.
        ''' It returns False for OleDb engines other than Access, SQL Server and Oracle, and for
        ''' unhandled connection types.
        ''' </summary>
        Public Function DeleteView(Connection As Object, ViewName As String, Optional nCommandTimeout As Integer = 0, Optional Transaction As Object = Nothing) As Boolean

            Dim SQL As String

            If TypeOf Connection Is OleDb.OleDbConnection Then

                Dim oCon As OleDb.OleDbConnection = TryCast(Connection, OleDb.OleDbConnection)
                Dim oTran As OleDb.OleDbTransaction = TryCast(Transaction, OleDb.OleDbTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                ' Access and SQL Server share one statement with the name as given; Oracle is
                ' handled separately below.
                Select Case DBMS(oCon)
                    Case eDBMS.eAccess, eDBMS.eSQLServer

                        SQL = "DROP VIEW " & ViewName
                        Execute(oCon, SQL, nCommandTimeout, oTran, True)
                        Return True

                    Case eDBMS.eOracle

                        ' Oracle receives the view name upper-cased.
                        SQL = "DROP VIEW " & ViewName.ToUpper
                        Execute(oCon, SQL, nCommandTimeout, oTran, True)
                        Return True
                End Select
                Return False


            ElseIf TypeOf Connection Is SqlClient.SqlConnection Then

                Dim oCon As SqlClient.SqlConnection = TryCast(Connection, SqlClient.SqlConnection)
                Dim oTran As SqlClient.SqlTransaction = TryCast(Transaction, SqlClient.SqlTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                ' SQL Server gets a plain DROP VIEW, so the outcome for a view that does not exist
                ' is left to Execute.
                SQL = "DROP VIEW " & ViewName
                Execute(oCon, SQL, nCommandTimeout, oTran, True)
                Return True

            ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then

                Dim oCon As SqlServerCe.SqlCeConnection = TryCast(Connection, SqlServerCe.SqlCeConnection)
                Dim oTran As SqlServerCe.SqlCeTransaction = TryCast(Transaction, SqlServerCe.SqlCeTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                SQL = "DROP VIEW " & ViewName
                Execute(oCon, SQL, nCommandTimeout, oTran, True)
                Return True

            ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then

                Dim oCon As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
                Dim oTran As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                SQL = "DROP VIEW " & ViewName.ToUpper
                Execute(oCon, SQL, nCommandTimeout, oTran, True)
                Return True

            ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then

                Dim oCon As Npgsql.NpgsqlConnection = TryCast(Connection, Npgsql.NpgsqlConnection)
                Dim oTran As Npgsql.NpgsqlTransaction = TryCast(Transaction, Npgsql.NpgsqlTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                ' IF EXISTS turns a missing view into a no-op, and CASCADE also removes objects
                ' that depend on the view. The name is not upper-cased here.
                SQL = "DROP VIEW IF EXISTS " & ViewName & " CASCADE"
                Execute(oCon, SQL, nCommandTimeout, oTran, True)
                Return True

            ElseIf TypeOf Connection Is System.Data.SQLite.SQLiteConnection Then

                Dim oCon As System.Data.SQLite.SQLiteConnection = TryCast(Connection, System.Data.SQLite.SQLiteConnection)
                Dim oTran As System.Data.SQLite.SQLiteTransaction = TryCast(Transaction, System.Data.SQLite.SQLiteTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                ' SQLite gets a plain DROP VIEW with the name unchanged.
                SQL = "DROP VIEW " & ViewName
                Execute(oCon, SQL, nCommandTimeout, oTran, True)
                Return True

            ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then

                Dim oCon As MySql.Data.MySqlClient.MySqlConnection = TryCast(Connection, MySql.Data.MySqlClient.MySqlConnection)
                Dim oTran As MySql.Data.MySqlClient.MySqlTransaction = TryCast(Transaction, MySql.Data.MySqlClient.MySqlTransaction)

                If Not oCon.State = ConnectionState.Open Then
                    oCon.Open()
                End If

                SQL = "DROP VIEW " & ViewName
                Execute(oCon, SQL, nCommandTimeout, oTran, True)
                Return True
            Else
                ' Connection types not listed above, including Nothing, return False without
                ' running anything.
                Return False
            End If
        End Function
#End Region
    End Class

End Namespace
