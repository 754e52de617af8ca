' Runs SQL text against whichever ADO.NET provider the connection object turns out to be and
' returns the rows as a DataSet. Helpers alongside it read column lists and connection-string
' values and strip empty rows. GetDataSet checks the runtime type of Connection against OleDb,
' SqlClient, SQL Server CE, ODBC, MySQL, SQLite, PostgreSQL and Oracle in turn, then fills through
' the matching adapter. It records the elapsed time in _LastServerResponseTime and a failing
' exception, tagged with the query, in _LastQueryError. GetAllFieldsDataset and GetAllFieldNames
' build catalog queries and run them through GetDataSet, so its per-provider behaviour also shapes
' their results, including the PostgreSQL rewrite and column renaming.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports System.Data.SQLite
Imports Npgsql
Imports System.Data.Common
Imports NORNERIO.Standard.BaseClasses.Enums

Namespace Components

 Partial Public Class clsAccess

  ''' <summary>
  ''' Returns Nothing for a null or unrecognised connection, otherwise the DataSet the provider's
  ''' adapter filled. MaxRows above 0 caps the fill at that many rows, starting from the first, in a
  ''' table named "MyDataTable"; 0 or less reads everything into the adapter's default table.
  ''' nCommandTimeout is applied only when positive, so 0 keeps the provider default.
  ''' IsInsertUpdateLock is consulted only on the SqlClient path.
  ''' </summary>
  Public Function GetDataSet(ByVal Connection As Object,
                             ByVal sSQL As String,
                             Optional ByVal nCommandTimeout As Integer = 0,
                             Optional ByVal IsCloseConnection As Boolean = False,
                             Optional ByVal Transaction As Object = Nothing,
                             Optional ByVal IsInsertUpdateLock As Boolean = True,
                             Optional ByVal MaxRows As Integer = 0) As DataSet
   Dim oDataset As New DataSet
   Dim nTicksS, nTicksE As Long
   Dim nIndex As Integer = 0
   Dim sColumnText As String = ""

   ' Reset first, so a call that returns early or throws does not leave the previous query's
   ' timing behind.
   _LastServerResponseTime = 0

   If Connection Is Nothing Then
    Return Nothing
   ElseIf TypeOf Connection Is System.Data.OleDb.OleDbConnection Then
    ' This branch never opens cn itself. A DataAdapter opens a closed connection for the fill and
    ' closes it again, and leaves an already open one open.
    Dim cn As System.Data.OleDb.OleDbConnection = Connection
    Dim co As System.Data.OleDb.OleDbTransaction = Transaction
    Using cm As New OleDbCommand(sSQL, cn)
     If co IsNot Nothing Then
      cm.Transaction = co
      ' A transaction needs its connection to stay open, so any close request is dropped whenever
      ' a transaction is supplied.
      IsCloseConnection = False
     End If
     If nCommandTimeout > 0 Then cm.CommandTimeout = nCommandTimeout
     Using da As New OleDbDataAdapter
      da.SelectCommand = cm
      nTicksS = Now.Ticks
      Try
       If MaxRows > 0 Then
        da.Fill(oDataset, 0, MaxRows, "MyDataTable")
       Else
        da.Fill(oDataset)
       End If
      Catch ex As Exception
       ' The SQL text is attached to the exception's Data so handlers further up can tell which
       ' statement failed. The same exception is also kept in _LastQueryError before it is
       ' rethrown.
       ex.Data.Add("Query", sSQL)
       _LastQueryError = ex
       Throw ex
      End Try
      nTicksE = Now.Ticks
      ' Ticks are 100-nanosecond units, so the quotient is seconds with a fraction: a gap of
      ' 15,000,000 ticks gives 1.5. Only the Fill call falls between the two readings.
      _LastServerResponseTime = (nTicksE - nTicksS) / TimeSpan.TicksPerSecond
     End Using
    End Using
    If IsCloseConnection Then cn.Close()
    Return oDataset

   ElseIf TypeOf Connection Is System.Data.SqlClient.SqlConnection Then
    Dim cn As System.Data.SqlClient.SqlConnection = Connection
    Dim co As SqlTransaction = Transaction

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    If IsInsertUpdateLock Then
     ' Only the SqlClient branch makes this call. It runs with the raw SQL text after the
     ' connection is open and before the command is built.
     InsertUpdateLock(Connection, sSQL)
    End If
    Using cm As New SqlCommand(sSQL, cn)
     If co IsNot Nothing Then
      cm.Transaction = co
     End If
     If nCommandTimeout > 0 Then
      cm.CommandTimeout = nCommandTimeout
     End If
     Using da As New SqlDataAdapter
      da.SelectCommand = cm
      ' Taken once before the loop, so the recorded time spans every retry.
      nTicksS = Now.Ticks
      ' Fill repeats until it succeeds. An error whose message contains "Deadlocksituation" is
      ' swallowed and the same command runs again, with no cap on attempts. Any other error is
      ' tagged and rethrown.
      While True
       Try
        If MaxRows > 0 Then
         da.Fill(oDataset, 0, MaxRows, "MyDataTable")
        Else
         da.Fill(oDataset)
        End If
        Exit While
       Catch ex As Exception
        If ex.Message.Contains("Deadlocksituation") Then
        Else
         ex.Data.Add("Query", sSQL)
         _LastQueryError = ex
         Throw ex
        End If
       End Try
      End While
      nTicksE = Now.Ticks
      _LastServerResponseTime = (nTicksE - nTicksS) / TimeSpan.TicksPerSecond
     End Using
    End Using
    If IsCloseConnection Then cn.Close()
    Return oDataset

   ElseIf TypeOf Connection Is System.Data.SqlServerCe.SqlCeConnection Then
    Dim cn As System.Data.SqlServerCe.SqlCeConnection = Connection
    Dim co As SqlCeTransaction = Transaction

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    ' Unlike the neighbouring branches, nCommandTimeout is not applied to this command.
    Using cm As New SqlCeCommand(sSQL, cn)
     If co IsNot Nothing Then
      cm.Transaction = co
     End If
     Using da As New SqlCeDataAdapter
      da.SelectCommand = cm
      nTicksS = Now.Ticks
      Try
       If MaxRows > 0 Then
        da.Fill(oDataset, 0, MaxRows, "MyDataTable")
       Else
        da.Fill(oDataset)
       End If
      Catch ex As Exception
       ex.Data.Add("Query", sSQL)
       _LastQueryError = ex
       Throw ex
      End Try
      nTicksE = Now.Ticks
      _LastServerResponseTime = (nTicksE - nTicksS) / TimeSpan.TicksPerSecond
     End Using
    End Using
    If IsCloseConnection Then cn.Close()
    Return oDataset

   ElseIf TypeOf Connection Is System.Data.Odbc.OdbcConnection Then
    Dim cn As System.Data.Odbc.OdbcConnection = Connection
    Dim co As System.Data.Odbc.OdbcTransaction = Transaction
    Dim cm As System.Data.Odbc.OdbcCommand
    Dim da As System.Data.Odbc.OdbcDataAdapter

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    ' With a transaction, the three-argument constructor enlists the command in it; co is the same
    ' object cast to the ODBC type.
    If Transaction Is Nothing Then
     cm = New OdbcCommand(sSQL, cn)
    Else
     cm = New OdbcCommand(sSQL, cn, co)
    End If
    da = New OdbcDataAdapter
    da.SelectCommand = cm
    nTicksS = Now.Ticks
    Try
     If MaxRows > 0 Then
      da.Fill(oDataset, 0, MaxRows, "MyDataTable")
     Else
      da.Fill(oDataset)
     End If
    Catch ex As Exception
     ex.Data.Add("Query", sSQL)
     _LastQueryError = ex
     Throw ex
    End Try
    nTicksE = Now.Ticks
    _LastServerResponseTime = (nTicksE - nTicksS) / TimeSpan.TicksPerSecond
    ' The adapter and command are disposed after a successful fill. IsCloseConnection is not
    ' consulted in this branch, so the connection stays open.
    da?.Dispose()
    cm?.Dispose()
    Return oDataset

   ElseIf TypeOf Connection Is MySqlConnection Then
    Dim cn As MySql.Data.MySqlClient.MySqlConnection = Connection
    Dim co As MySql.Data.MySqlClient.MySqlTransaction = Transaction
    Dim cm As MySql.Data.MySqlClient.MySqlCommand
    Dim da As MySql.Data.MySqlClient.MySqlDataAdapter

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    If Transaction Is Nothing Then
     cm = New MySqlCommand(sSQL, cn)
    Else
     cm = New MySqlCommand(sSQL, cn, co)
    End If
    If nCommandTimeout > 0 Then
     cm.CommandTimeout = nCommandTimeout
    End If
    da = New MySqlDataAdapter
    da.SelectCommand = cm
    nTicksS = Now.Ticks
    Try
     If MaxRows > 0 Then
      da.Fill(oDataset, 0, MaxRows, "MyDataTable")
     Else
      da.Fill(oDataset)
     End If
    Catch ex As Exception
     ex.Data.Add("Query", sSQL)
     _LastQueryError = ex
     Throw ex
    End Try
    nTicksE = Now.Ticks
    _LastServerResponseTime = (nTicksE - nTicksS) / TimeSpan.TicksPerSecond
    ' As in the ODBC branch, the connection stays open whatever IsCloseConnection says.
    da?.Dispose()
    cm?.Dispose()
    Return oDataset

   ElseIf TypeOf Connection Is System.Data.SQLite.SQLiteConnection Then
    Dim cn As System.Data.SQLite.SQLiteConnection = Connection
    Dim co As System.Data.SQLite.SQLiteTransaction = Transaction
    Dim cm As System.Data.SQLite.SQLiteCommand
    Dim da As System.Data.SQLite.SQLiteDataAdapter

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    If Transaction Is Nothing Then
     cm = New SQLiteCommand(sSQL, cn)
    Else
     cm = New SQLiteCommand(sSQL, cn, co)
    End If
    If nCommandTimeout > 0 Then
     cm.CommandTimeout = nCommandTimeout
    End If
    da = New SQLiteDataAdapter
    da.SelectCommand = cm
    nTicksS = Now.Ticks
    Try
     If MaxRows > 0 Then
      da.Fill(oDataset, 0, MaxRows, "MyDataTable")
     Else
      da.Fill(oDataset)
     End If
    Catch ex As Exception
     ex.Data.Add("Query", sSQL)
     _LastQueryError = ex
     Throw ex
    End Try
    nTicksE = Now.Ticks
    _LastServerResponseTime = (nTicksE - nTicksS) / TimeSpan.TicksPerSecond
    ' The SQLite branch likewise leaves the connection open regardless of IsCloseConnection.
    da?.Dispose()
    cm?.Dispose()
    Return oDataset

   ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
    Dim cn As Npgsql.NpgsqlConnection = Connection
    Dim co As Npgsql.NpgsqlTransaction = Transaction

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    ' The rewrite (ILIKE, COALESCE) changes this method's copy of sSQL. Both the command and the
    ' column renaming below use that copy, and the caller's string is untouched because sSQL
    ' arrived ByVal.
    UpdateQueryForDBMS_ISNULL(sSQL, eDBMS.ePostGreSQL)
    Using cm As New Npgsql.NpgsqlCommand(sSQL, cn)
     If co IsNot Nothing Then
      cm.Transaction = co
     End If
     If nCommandTimeout > 0 Then
      cm.CommandTimeout = nCommandTimeout
     End If
     Using da As New Npgsql.NpgsqlDataAdapter
      da.SelectCommand = cm
      nTicksS = Now.Ticks
      Try
       If MaxRows > 0 Then
        da.Fill(oDataset, 0, MaxRows, "MyDataTable")
       Else
        da.Fill(oDataset)
       End If
      Catch ex As Exception
       ' A failure whose message starts with "A command is already in progress" (compared
       ' case-insensitively) is ignored, and execution continues with whatever the DataSet holds.
       ' If no table was created, the check below returns Nothing.
       If Not ex.Message.ToLower().StartsWith("A command is already in progress".ToLower()) Then
        ex.Data.Add("Query", sSQL)
        _LastQueryError = ex
        Throw ex
       Else
       End If
      End Try
      nTicksE = Now.Ticks
      _LastServerResponseTime = (nTicksE - nTicksS) / TimeSpan.TicksPerSecond
     End Using
    End Using
    If IsCloseConnection Then cn.Close()

    ' Only this branch turns a result without tables into Nothing; the other branches return the
    ' empty DataSet.
    If oDataset.Tables.Count = 0 Then
     oDataset?.Dispose()
     Return Nothing
    Else
     ' PostgreSQL folds unquoted aliases to lower case. So each column of the first table whose
     ' name follows " AS " in the SQL, matched case-insensitively, gets the spelling written in
     ' the query. For "SELECT id AS UserId FROM t" the column arrives as userid, IndexOf finds "
     ' AS USERID" at 9, and Substring(13, 6) restores "UserId". Only the first occurrence in the
     ' text is used.
     For Each column As DataColumn In oDataset.Tables(0).Columns
      If sSQL.ToUpper().Contains(" AS " & column.ColumnName.ToUpper()) Then
       nIndex = sSQL.ToUpper().IndexOf(" AS " & column.ColumnName.ToUpper())
       If nIndex = -1 Then
        Continue For
       End If
       sColumnText = sSQL.Substring(nIndex + 4, column.ColumnName.Length)

       column.ColumnName = sColumnText
      End If
     Next
    End If
    Return oDataset
   ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
    Dim cn As Oracle.ManagedDataAccess.Client.OracleConnection = Connection
    Dim tra As Oracle.ManagedDataAccess.Client.OracleTransaction = Transaction

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    Using cm As New Oracle.ManagedDataAccess.Client.OracleCommand(sSQL, cn)
     If tra IsNot Nothing Then
      cm.Transaction = tra
     End If
     If nCommandTimeout > 0 Then
      cm.CommandTimeout = nCommandTimeout
     End If
     Using da As New Oracle.ManagedDataAccess.Client.OracleDataAdapter
      da.SelectCommand = cm
      nTicksS = Now.Ticks
      Try
       If MaxRows > 0 Then
        da.Fill(oDataset, 0, MaxRows, "MyDataTable")
       Else
        da.Fill(oDataset)
       End If
      Catch ex As Exception
       ex.Data.Add("Query", sSQL)
       _LastQueryError = ex
       Throw ex
      End Try

      nTicksE = Now.Ticks
      _LastServerResponseTime = (nTicksE - nTicksS) / TimeSpan.TicksPerSecond
     End Using
    End Using
    If IsCloseConnection Then cn.Close()
    Return oDataset
   Else
    Return Nothing

   End If
  End Function

  ''' <summary>
  ''' Applies the DataTable overload to every table; a null DataSet is ignored.
  ''' </summary>
  Public Sub RemoveEmptyRows(ByRef oDataSet As DataSet)
   If oDataSet Is Nothing Then Exit Sub
   For Each Table As DataTable In oDataSet.Tables
    RemoveEmptyRows(Table)
   Next
  End Sub
  ''' <summary>
  ''' A row counts as empty when every field is Nothing, DBNull, or an empty or whitespace string.
  ''' Any other value, including 0 or False, keeps the row. A table with no columns therefore loses
  ''' all its rows.
  ''' </summary>
  Public Sub RemoveEmptyRows(ByRef oDataTable As DataTable)
   If oDataTable Is Nothing Then Exit Sub
   Dim nLastIndex As Integer = oDataTable.Rows.Count - 1

   ' Walking down from the last index means RemoveAt only shifts rows already checked, so no row
   ' is skipped.
   For i As Integer = nLastIndex To 0 Step -1
    Dim isEmptyRow As Boolean = True
    For Each value As Object In oDataTable.Rows(i).ItemArray
     If value IsNot Nothing AndAlso value IsNot DBNull.Value Then
      If Not TypeOf value Is String OrElse Not String.IsNullOrWhiteSpace(CStr(value)) Then
       isEmptyRow = False
       Exit For
      End If
     End If
    Next
    If isEmptyRow Then
     oDataTable.Rows.RemoveAt(i)
    End If
   Next
  End Sub

  ''' <summary>
  ''' Rewrites query text in place for the target DBMS; only ePostGreSQL changes anything. Matching
  ''' is case-insensitive, so " like " also becomes " ILIKE ", but LIKE is caught only with a space
  ''' on both sides.
  ''' </summary>
  Public Sub UpdateQueryForDBMS_ISNULL(ByRef QueryText As String, ByVal nDMBS As eDBMS)
   Select Case nDMBS
    Case eDBMS.ePostGreSQL
     QueryText = Replace(QueryText, " LIKE ", " ILIKE ", 1, -1, CompareMethod.Text)
     ' The argument list is kept as it is, so "ISNULL(a,0)" becomes " COALESCE( a,0)".
     QueryText = Replace(QueryText, "ISNULL(", " COALESCE( ", 1, -1, CompareMethod.Text)

     ' Replace can hand back Nothing; this guard keeps the ByRef result a non-null String.
     If QueryText Is Nothing Then QueryText = ""
    Case Else
   End Select
  End Sub

  ''' <summary>
  ''' Only OleDb connection strings are read. The string is split on ';', and each segment
  ''' containing "User ID=" or "UserID=" (case-sensitive) loses that key and is trimmed. A later
  ''' matching segment overwrites an earlier one. For "Provider=P;User ID=app;Password=x" the result
  ''' is "app"; no match gives an empty string.
  ''' </summary>
  Public Function GetUserID(ByVal Connection As Object) As String
   Dim sTmpUID As String = ""

   If TypeOf Connection Is System.Data.OleDb.OleDbConnection Then
    Dim cn As System.Data.OleDb.OleDbConnection = TryCast(Connection, System.Data.OleDb.OleDbConnection)
    Dim Col, Cols() As String

    Cols = cn.ConnectionString.Split(CChar(";"))
    For Each Col In Cols
     If Col.Contains("User ID=") Then
      sTmpUID = Col.Replace("User ID=", "").Trim
     End If
     If Col.Contains("UserID=") Then
      sTmpUID = Col.Replace("UserID=", "").Trim
     End If
    Next
    Return sTmpUID
   Else
    Return ""
   End If
  End Function

  ''' <summary>
  ''' Uses the same segment scan as GetUserID with four keys. Later checks win within a segment and
  ''' later segments overwrite earlier ones, so "Data Source=db.mdb" yields "db.mdb". Every
  ''' non-OleDb connection gets an empty string.
  ''' </summary>
  Public Function GetFileName(ByVal Connection As Object) As String
   Dim sTmpUID As String = ""

   If TypeOf Connection Is System.Data.OleDb.OleDbConnection Then
    Dim cn As System.Data.OleDb.OleDbConnection = TryCast(Connection, System.Data.OleDb.OleDbConnection)
    Dim Col, Cols() As String

    Cols = cn.ConnectionString.Split(CChar(";"))
    For Each Col In Cols
     If Col.Contains("Filename=") Then
      sTmpUID = Col.Replace("Filename=", "").Trim
     End If
     If Col.Contains("File Name=") Then
      sTmpUID = Col.Replace("File Name=", "").Trim
     End If
     If Col.Contains("Datasource=") Then
      sTmpUID = Col.Replace("Datasource=", "").Trim
     End If
     If Col.Contains("Data Source=") Then
      sTmpUID = Col.Replace("Data Source=", "").Trim
     End If
    Next
    Return sTmpUID
   ElseIf TypeOf Connection Is System.Data.SqlServerCe.SqlCeConnection Then
    Return ""
   ElseIf TypeOf Connection Is System.Data.SqlClient.SqlConnection Then
    Return ""
   Else
    Return ""
   End If
  End Function


  ''' <summary>
  ''' Handles only Oracle connections; other types return Nothing. The owner comes from
  ''' GetSchemaName, and both it and the table name are upper-cased with quotes doubled before going
  ''' into the ALL_TAB_COLUMNS query. The comparison against UPPER(...) is therefore
  ''' case-insensitive. The result has one row per column, sorted by name, with type, length,
  ''' precision and scale. The transaction reaches only GetSchemaName.
  ''' </summary>
  Public Function GetAllFieldsDataset(ByVal Connection As Object,
                                      ByVal sTableName As String,
                                      Optional ByVal Transaction As Object = Nothing) As DataSet
   Dim oDS As System.Data.DataSet
   Dim sSQL As String


   If Connection Is Nothing Then
    Return Nothing
   ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
    Dim cn As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
    Dim co As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)
    Dim sOwner As String

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    sOwner = GetSchemaName(cn, "", co)
    sSQL = "SELECT COLUMN_NAME AS COLUMN_NAME, DATA_TYPE AS DATA_TYPE, DATA_LENGTH AS DATA_LENGTH, DATA_PRECISION AS DATA_PRECISION, DATA_SCALE AS DATA_SCALE FROM ALL_TAB_COLUMNS WHERE UPPER(TABLE_NAME)='" & sTableName.ToUpper.Replace("'", "''") & "' AND UPPER(OWNER)='" & sOwner.ToUpper.Replace("'", "''") & "' ORDER BY COLUMN_NAME"
    oDS = GetDataSet(cn, sSQL)

    Return oDS
   Else
    Return Nothing
   End If
  End Function

  Public Function GetAllFieldNames(ByVal Connection As Object,
                                   ByVal sTableName As String,
                                   Optional ByVal Transaction As Object = Nothing) As Microsoft.VisualBasic.Collection
   Dim DT As System.Data.DataTable
   Dim oColumns As New Microsoft.VisualBasic.Collection
   Dim DR As System.Data.DataRow
   Dim nDBMS As eDBMS
   Dim sSchema As String
   Dim sSQL As String
   Dim Rows() As System.Data.DataRow
   Dim ds As DataSet

   If Connection Is Nothing Then
    Return Nothing
   ElseIf TypeOf Connection Is System.Data.OleDb.OleDbConnection Then
    Dim cn As System.Data.OleDb.OleDbConnection = TryCast(Connection, System.Data.OleDb.OleDbConnection)
    Dim co As System.Data.OleDb.OleDbTransaction = TryCast(Transaction, System.Data.OleDb.OleDbTransaction)

    ' DBMS(cn) picks the OleDb strategy; any value other than those in the cases below leaves the
    ' collection empty.
    nDBMS = DBMS(cn)
    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    Select Case nDBMS
     Case eDBMS.eAccess, eDBMS.eSQLite, DBMSOther.Firebird
      ' GetSchema("Columns") lists the columns of every table, so rows are kept only on a
      ' case-insensitive table-name match.
      DT = cn.GetSchema("Columns")
      If DT IsNot Nothing Then
       For Each DR In DT.Rows
        If DR("TABLE_NAME").ToString.ToUpper = sTableName.ToUpper Then
         oColumns.Add(DR("COLUMN_NAME").ToString.Trim)
        End If
       Next
      End If
      DT?.Dispose()

     Case eDBMS.eOracle
      sSchema = GetSchemaName(Connection, "", co)
      DT = cn.GetSchema("Columns")
      If DT IsNot Nothing Then
       ' Quotes are doubled so a name containing ' stays valid inside the DataTable.Select filter
       ' expression.
       Rows = DT.Select("TABLE_NAME='" & sTableName.ToUpper.Replace("'", "''") & "' AND TABLE_SCHEMA='" & sSchema.ToUpper.Replace("'", "''") & "'")
       For Each DR In Rows
        oColumns.Add(DR("COLUMN_NAME").ToString.Trim)
       Next
      End If
      DT?.Dispose()
     Case Else
    End Select
    Return oColumns
   ElseIf TypeOf Connection Is System.Data.SqlClient.SqlConnection Then
    Dim cn As System.Data.SqlClient.SqlConnection = TryCast(Connection, System.Data.SqlClient.SqlConnection)

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    ' Rows from every schema are scanned, so a table name that exists in several schemas
    ' contributes the columns of each.
    DT = cn.GetSchema("Columns")
    If DT IsNot Nothing Then
     For Each DR In DT.Rows
      If DR("TABLE_NAME").ToString.ToUpper = sTableName.ToUpper Then
       oColumns.Add(DR("COLUMN_NAME").ToString.Trim)
      End If
     Next
    End If
    DT?.Dispose()
    Return oColumns
   ElseIf TypeOf Connection Is System.Data.SqlServerCe.SqlCeConnection Then
    Dim cn As System.Data.SqlServerCe.SqlCeConnection = TryCast(Connection, System.Data.SqlServerCe.SqlCeConnection)
    Dim co As System.Data.SqlServerCe.SqlCeTransaction = TryCast(Transaction, System.Data.SqlServerCe.SqlCeTransaction)
    Dim oColumn As System.Data.DataColumn

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    ' WHERE 1=0 returns no rows, but the adapter still builds the table's columns, and the names
    ' are read from those. The table name is inserted unquoted, so it must already be valid SQL
    ' for this provider.
    sSQL = "SELECT * FROM " & sTableName & " WHERE 1=0"
    ds = GetDataSet(cn, sSQL, , , co)
    For Each oColumn In ds.Tables(0).Columns
     oColumns.Add(oColumn.ColumnName.Trim)
    Next
    Return oColumns
   ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
    Dim cn As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
    Dim co As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    sSchema = GetSchemaName(cn, "", co)
    sSQL = "SELECT COLUMN_NAME AS COLUMN_NAME FROM ALL_TAB_COLUMNS WHERE UPPER(TABLE_NAME)='" & sTableName.ToUpper.Replace("'", "''") & "' AND UPPER(OWNER)='" & sSchema.ToUpper.Replace("'", "''") & "' ORDER BY COLUMN_NAME"
    ' Unlike GetAllFieldsDataset, this branch passes the transaction through to GetDataSet.
    ds = GetDataSet(cn, sSQL, , , co)
    For Each DR In ds.Tables(0).Rows
     oColumns.Add(DR("COLUMN_NAME").ToString.Trim)
    Next
    Return oColumns
   ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
    Dim cn As MySql.Data.MySqlClient.MySqlConnection = TryCast(Connection, MySql.Data.MySqlClient.MySqlConnection)
    Dim co As MySql.Data.MySqlClient.MySqlTransaction = TryCast(Transaction, MySql.Data.MySqlClient.MySqlTransaction)
    Dim oColumn As System.Data.DataColumn

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    ' Uses the same zero-row select as the SQL Server CE branch.
    sSQL = "SELECT * FROM " & sTableName & " WHERE 1=0"
    ds = GetDataSet(cn, sSQL, , , co)
    For Each oColumn In ds.Tables(0).Columns
     oColumns.Add(oColumn.ColumnName.Trim)
    Next
    Return oColumns
   ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
    Dim cn As Npgsql.NpgsqlConnection = TryCast(Connection, Npgsql.NpgsqlConnection)
    Dim co As Npgsql.NpgsqlTransaction = TryCast(Transaction, Npgsql.NpgsqlTransaction)

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    ' attnum > 0 skips system columns and attisdropped skips dropped ones. The relation is matched
    ' by lower-cased name in any namespace. GetDataSet's PostgreSQL path renames the lower-cased
    ' result column to "Column", taken from " AS Column" in this text, which matches DR!Column
    ' below.
    sSQL = "SELECT pg_attribute.attname AS Column " &
            "FROM pg_catalog.pg_attribute " &
            "WHERE pg_attribute.attnum > 0 " &
            "AND NOT pg_attribute.attisdropped " &
            "AND pg_attribute.attrelid = (SELECT pg_class.oid FROM pg_catalog.pg_class LEFT JOIN pg_catalog.pg_namespace ON pg_namespace.oid = pg_class.relnamespace WHERE LOWER(pg_class.relname) = '" & sTableName.Trim.ToLower.Replace("'", "''") & "')"
    ds = GetDataSet(cn, sSQL, , , co)
    For Each DR In ds.Tables(0).Rows
     oColumns.Add(DR!Column.ToString.Trim)
    Next
    Return oColumns
   ElseIf TypeOf Connection Is System.Data.SQLite.SQLiteConnection Then
    Dim cn As System.Data.SQLite.SQLiteConnection = TryCast(Connection, System.Data.SQLite.SQLiteConnection)
    Dim co As System.Data.SQLite.SQLiteTransaction = TryCast(Transaction, System.Data.SQLite.SQLiteTransaction)

    If cn.State = ConnectionState.Closed Then
     cn.Open()
    End If
    sSQL = "PRAGMA table_info(" & sTableName.Trim & ")"
    ds = GetDataSet(cn, sSQL, , , co)
    For Each DR In ds.Tables(0).Rows
     oColumns.Add(DR!Name.ToString.Trim)
    Next
    Return oColumns
   Else
    Return Nothing

   End If

  End Function

 End Class


End Namespace
