' Brings a connected database's schema up to the version the application expects: tables, fields,
' per-field and multi-column indexes, views, triggers, foreign keys, default values and versioned
' SQL scripts. CheckDataBase drives the work. It opens the connection, temporarily renames an
' Access file, optionally opens a transaction and disables four locks. It then runs the private
' CheckDataBase_* steps in a fixed order and finally stores the new table version through
' Parameter. UpdateDataBase puts the version gate of MustUpdateDataBase and CanUpdateDataBase and
' a confirmation dialog in front of that run. Existence checks on server databases are answered
' from four lazily filled upper-case catalog caches, which ClearObjects empties when the
' connection changes and around structural steps. Events let the host take over transaction
' handling, hide a splash screen and follow a replaced connection object.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.Tables

''' --------------------------------------------------------------------------------------------------
''' <summary> Datenbank Version. </summary>
''' --------------------------------------------------------------------------------------------------
Public Class clsApplication_DataBase_Version

  ''' <summary>
  ''' Typed as Object and used late-bound under Option Strict Off, so State, Open and the Access
  ''' helpers all work on whatever connection the host supplies. DBMS reads its dialect from this
  ''' object on every call, and CheckDataBase may swap it for a new connection when it renames an
  ''' Access file.
  ''' </summary>
  Private _OleDBConnection As Object = Nothing
  ''' <summary>
  ''' Backing value for ApplicationTableVersion, where 0 means not set; the getter turns 0 into its
  ''' built-in default.
  ''' </summary>
  Private _ApplicationTableVersion As Integer = 0
  Private _Acc As NORNERIO.Standard.Components.clsAccess = Nothing
  Private _Func As clsFunctions = Nothing
  Private _Parameter As clsApplication_DataBase_Parameter = Nothing

  ''' <summary>
  ''' Cache of upper-case table names, filled on the first read of DataBase_Tables; an entry looks
  ''' like "TBLARTEN".
  ''' </summary>
  Private _DataBase_Tables As New List(Of String)
  ''' <summary>
  ''' Cache of upper-case "TABLE.COLUMN" keys, filled on the first read of DataBase_Fields.
  ''' </summary>
  Private _DataBase_Fields As New List(Of String)
  ''' <summary>
  ''' Cache of "TABLE.COLUMN" keys for columns that carry a single-column index; multi-column
  ''' indexes are filtered out when the list is built.
  ''' </summary>
  Private _DataBase_Indexes As New List(Of String)
  ''' <summary>
  ''' Cache of "TABLE.INDEXNAME" keys used by ExistIndexByName when the name of an index is known.
  ''' </summary>
  Private _DataBase_IndexNames As New List(Of String)

#Region "Eventhandler"
  ''' <summary>
  ''' Raised by UpdateDataBase after a successful CheckDataBase run, just before UpdateDone.
  ''' </summary>
  Public Event AdminCheck()
  Public Event UpdateDone()

  ''' <summary>
  ''' Each of the three transaction events passes Handled by reference; a host that sets it to True
  ''' takes over that step, and the class then skips its own begin, commit or rollback call.
  ''' </summary>
  Public Event BeginTransaction(ByRef Handled As Boolean)
  Public Event CommitTransaction(ByRef Handled As Boolean)
  Public Event RollbackTransaction(ByRef Handled As Boolean)
  ''' <summary>
  ''' Raised only by UpdateDataBase, right before it throws, so that a splash screen does not cover
  ''' the error.
  ''' </summary>
  Public Event HideSplash()
  ''' <summary>
  ''' Raised with the new connection object whenever CheckDataBase replaces _OleDBConnection, both
  ''' after renaming an Access file and after restoring its name, so the host can drop references to
  ''' the closed connection.
  ''' </summary>
  Public Event ConnectionChanged(ByVal oCnn As Object)
#End Region

#Region "Eigenschaften"
  Public Property DataBaseName As String = ""
  Public Property DataBasePath As String = ""
  ''' <summary>
  ''' Timeout passed to most statements of the update; the catalog queries behind DataBase_Tables
  ''' and DataBase_Fields pass 0 and no transaction instead.
  ''' </summary>
  Public Property CommandTimeout As Integer = 300
  Public Property ConnectionString As String = ""
  ''' <summary>
  ''' Set by CheckDataBase when it opens its own transaction and reset to Nothing after commit or
  ''' rollback; Parameter and all Access calls read it, so they run inside the same transaction.
  ''' </summary>
  Public Property OleDBTransaction As Object = Nothing

  ''' <summary>
  ''' Owner window for the confirmation dialog and the progress forms.
  ''' </summary>
  Public Property MainWindow As System.Windows.Forms.IWin32Window = Nothing

  ''' <summary>
  ''' The wrapper object is created once, but every read copies in the current connection and
  ''' transaction. As a result, TableVersion and HasIndexes are always read and written on the live
  ''' connection, even after CheckDataBase has swapped it.
  ''' </summary>
  Public ReadOnly Property Parameter As clsApplication_DataBase_Parameter
    Get
      If _Parameter Is Nothing Then _Parameter = New clsApplication_DataBase_Parameter
      _Parameter.OleDBConnection = _OleDBConnection
      _Parameter.OleDBTransaction = Me.OleDBTransaction
      Return _Parameter
    End Get
  End Property


  ''' <summary>
  ''' Lowest stored version that CanUpdateDataBase accepts for conversion; with the default of 0, no
  ''' positive version is rejected on this ground.
  ''' </summary>
  Public Property MinTableVersion As Integer = 0
  Public Property ApplicationTableVersion As Integer
    Get
      ' An Integer compared with Nothing equals 0, so an unset field or an explicit 0 both yield
      ' 430 on the next read; 0 cannot be kept as a value.
      If _ApplicationTableVersion = Nothing Then _ApplicationTableVersion = 430
      Return _ApplicationTableVersion
    End Get
    Set(ByVal value As Integer)
      _ApplicationTableVersion = value
    End Set
  End Property

  ''' <summary>
  ''' Not cached: the dialect is derived from the current connection on every use, so it follows a
  ''' connection replaced during the Access rename.
  ''' </summary>
  Public ReadOnly Property DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS
    Get
      Return Access.DBMS(_OleDBConnection)
    End Get
  End Property

  Public Property OleDBConnection() As Object
    Get
      Return _OleDBConnection
    End Get
    Set(ByVal value As Object)
      ' The four catalog caches describe the old database, so assigning a new connection empties
      ' them; the next existence check then re-reads the catalog.
      _OleDBConnection = value
      ClearObjects()
    End Set
  End Property

  ''' <summary>
  ''' Created on first use and kept for the object's lifetime; every catalog query and DDL statement
  ''' in this class goes through this helper.
  ''' </summary>
  Public ReadOnly Property Access() As NORNERIO.Standard.Components.clsAccess
    Get
      If _Acc Is Nothing Then _Acc = New clsAccess()
      Return _Acc
    End Get
  End Property

  ''' <summary>
  ''' Lazily created helper used for the two database-type checks and for disabling and enabling the
  ''' entity locks.
  ''' </summary>
  Public ReadOnly Property Functions() As clsFunctions
    Get
      If _Func Is Nothing Then _Func = New clsFunctions
      Return _Func
    End Get
  End Property

  ''' <summary>
  ''' True when the connected database is recognised as a regular application database;
  ''' CheckDataBase returns -1 when neither this nor IsMultiBaseCSHomeDataBase holds.
  ''' </summary>
  Public ReadOnly Property IsMultiBaseCSDataBase As Boolean
    Get
      Return Functions.IsMultiBaseCSDataBase(_OleDBConnection, Me.DataBasePath, Me.OleDBTransaction)
    End Get
  End Property

  Public ReadOnly Property IsMultiBaseCSHomeDataBase As Boolean
    Get
      Return Functions.IsMultiBaseCSHomeDataBase(_OleDBConnection, Me.OleDBTransaction)
    End Get
  End Property

  ''' <summary>
  ''' A blank name counts as existing so that callers simply skip it. For the listed server dialects
  ''' the answer comes only from the upper-case cache, so the lookup ignores case: "tblArten" is
  ''' found as "TBLARTEN". Every other dialect, Access included, asks Access.ExistTable directly on
  ''' each call.
  ''' </summary>
  Private ReadOnly Property ExistTable(ByVal TableName As String) As Boolean
    Get
      If TableName.Trim = "" Then Return True
      ' Optimierung
      ' Schlüssel: Name der Tabelle
      ' Wert: Existenz der Tabelle
      Select Case DBMS
        Case Enums.eDBMS.eOracle, Enums.eDBMS.eSQLServer, _
             Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL, Enums.eDBMS.eSQLServer
          If DataBase_Tables.Contains(TableName.ToUpper) Then Return True
          Return False
      End Select
      ' Reached only by dialects outside the cached list; the False argument is passed through to
      ' the helper unchanged.
      Return Access.ExistTable(_OleDBConnection, TableName, Me.OleDBTransaction, False)
    End Get
  End Property

  ''' <summary>
  ''' Same rules as the name-based overload, taking the name from a table definition.
  ''' </summary>
  Private ReadOnly Property ExistTable(ByVal oTable As clsTable) As Boolean
    Get
      If oTable.TableName.Trim = "" Then Return True

      Select Case DBMS
        Case Enums.eDBMS.eOracle, Enums.eDBMS.eSQLServer, _
             Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL, Enums.eDBMS.eSQLServer
          If DataBase_Tables.Contains(oTable.TableName.ToUpper) Then Return True
          Return False
      End Select
      Return Access.ExistTable(_OleDBConnection, oTable.TableName, Me.OleDBTransaction, False)
    End Get
  End Property

  ''' <summary>
  ''' Blank table or field names count as existing. For server dialects the key "TABLE.FIELD" is
  ''' looked up in DataBase_Fields, e.g. table tblArten and field ID_Gruppe become
  ''' "TBLARTEN.ID_GRUPPE". Other dialects query the database for each call.
  ''' </summary>
  Private ReadOnly Property ExistField(ByVal TableName As String, ByVal FieldName As String) As Boolean
    Get
      If TableName.Trim = "" Then Return True
      If FieldName.Trim = "" Then Return True
      ' Optimierung
      Select Case DBMS
        Case Enums.eDBMS.eOracle, Enums.eDBMS.eSQLServer, _
             Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL, Enums.eDBMS.eSQLServer
          If DataBase_Fields.Contains(TableName.ToUpper & "." & FieldName.ToUpper) Then Return True
          Return False
      End Select

      Return Access.ExistField(_OleDBConnection, TableName, FieldName, Me.OleDBTransaction)
    End Get
  End Property

  ''' <summary>
  ''' A missing table definition or a blank table name returns True, so callers treat the field as
  ''' present and do nothing.
  ''' </summary>
  Private ReadOnly Property ExistField(ByVal oTable As clsTable, ByVal oField As clsField) As Boolean
    Get
      If oTable Is Nothing Then Return True
      If oTable.TableName.Trim = "" Then Return True
      ' Optimierung
      Select Case DBMS
        Case Enums.eDBMS.eOracle, Enums.eDBMS.eSQLServer, _
             Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL, Enums.eDBMS.eSQLServer
          If DataBase_Fields.Contains(oTable.TableName.ToUpper & "." & oField.FieldName.ToUpper) Then Return True
          Return False
      End Select
      Return Access.ExistField(_OleDBConnection, oTable.TableName, oField.FieldName, Me.OleDBTransaction)
    End Get
  End Property

  ''' <summary>
  ''' For server dialects this reports only fields that carry a single-column index, because
  ''' DataBase_Indexes omits every multi-column index. Other dialects ask Access.ExistIndex, which
  ''' returns the index name; an empty name means no index covers the field.
  ''' </summary>
  Private ReadOnly Property ExistIndex(ByVal TableName As String, ByVal FieldName As String) As Boolean
    Get
      If TableName.Trim = "" Then Return True
      If FieldName.Trim = "" Then Return True

      ' Optimierung
      Select Case DBMS
        Case Enums.eDBMS.eOracle, Enums.eDBMS.eSQLServer, _
             Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL, Enums.eDBMS.eSQLServer
          If DataBase_Indexes.Contains(TableName.ToUpper & "." & FieldName.ToUpper) Then Return True
          Return False
      End Select

      ' 11.17 Nicht mehr mit Rückgabewert Boolean sondern mit Rückgabestring, Code zur Optimierung eingefügt
      Dim sIndexName As String = Access.ExistIndex(_OleDBConnection, TableName, FieldName,
                                                   0, Me.OleDBTransaction, False).Trim
      ' The helper's result is already trimmed, so any non-blank name counts as an existing index.
      If sIndexName.Trim = "" Then Return False
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Looks an index up by its own name instead of by a field, using "TABLE.INDEXNAME" keys. Blank
  ''' input counts as existing; dialects outside the list query the database directly.
  ''' </summary>
  Private ReadOnly Property ExistIndexByName(ByVal TableName As String, ByVal IndexName As String) As Boolean
    Get
      If TableName.Trim = "" Then Return True
      If IndexName.Trim = "" Then Return True

      Select Case DBMS
        Case Enums.eDBMS.eOracle, Enums.eDBMS.eSQLServer, _
             Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL, Enums.eDBMS.eSQLServer
          If DataBase_IndexNames.Contains(TableName.ToUpper & "." & IndexName.ToUpper) Then Return True
          Return False
      End Select

      Return Access.ExistIndexByName(_OleDBConnection, TableName, IndexName, 0, Me.OleDBTransaction)
    End Get
  End Property

  ''' <summary>
  ''' Declared As String: under Option Strict Off the Boolean results become the strings "True" and
  ''' "False", and CheckDataBase_FieldIndexes converts them back with CBool. MySQL is not in this
  ''' Select, so for MySQL the lookup falls through to Access.ExistIndex.
  ''' </summary>
  Private ReadOnly Property ExistIndex(ByVal oTable As clsTable, ByVal oField As clsField) As String
    Get
      If oTable Is Nothing Then Return True
      If oTable.TableName.Trim = "" Then Return True

      ' Optimierung
      Select Case DBMS
        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eSQLServer
          If DataBase_Indexes.Contains(oTable.TableName.ToUpper & "." & oField.FieldName.ToUpper) Then Return True
          Return False
      End Select

      ' 11.17 Nicht mehr mit Rückgabewert Boolean sondern mit Rückgabestring, Code zur Optimierung eingefügt
      Dim sIndexName As String = Access.ExistIndex(_OleDBConnection, oTable.TableName, oField.FieldName,
                                                   0, Me.OleDBTransaction, False).Trim
      If sIndexName.Trim = "" Then Return False
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Count &gt; 0 doubles as the "already loaded" flag, so a schema that has no tables is queried
  ''' again on every read. Each dialect reads its own catalog: USER_TABLES holds the current Oracle
  ''' user's tables, SYS.TABLES the SQL Server tables, and the PostgreSQL query is limited to the
  ''' current database and schema. NZ turns a NULL name into "" before it is upper-cased.
  ''' </summary>
  Private ReadOnly Property DataBase_Tables As List(Of String)
    Get
      If _DataBase_Tables.Count > 0 Then Return _DataBase_Tables

      Dim ds As DataSet
      Select Case DBMS
        Case Enums.eDBMS.eOracle
          ds = Access.GetDataSet(_OleDBConnection, "SELECT TABLE_NAME AS TABLE_NAME FROM USER_TABLES", 0, False, Nothing, True, 0)
          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_Tables.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper)
          Next

        Case Enums.eDBMS.eSQLServer
          ds = Access.GetDataSet(_OleDBConnection, "SELECT Name AS Name FROM SYS.TABLES",
                                 0, False, Nothing, True, 0)

          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_Tables.Add(Standard.Components.clsGlobalFunctions.NZ(dr("Name"), "").ToString.ToUpper)
          Next

        Case Enums.eDBMS.eSQLServer
          ds = Access.GetDataSet(_OleDBConnection, "SELECT TABLE_NAME AS TABLE_NAME FROM INFORMATION_SCHEMA.TABLES",
                                 0, False, Nothing, True, 0)

          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_Tables.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper)
          Next

        Case Enums.eDBMS.eMySQL

        Case Enums.eDBMS.ePostGreSQL
          ds = Access.GetDataSet(_OleDBConnection, "SELECT TABLE_NAME AS TABLE_NAME FROM INFORMATION_SCHEMA.TABLES " &
                                                 "WHERE TABLE_CATALOG=current_database() AND TABLE_SCHEMA=current_schema()",
                                 0, False, Nothing, True, 0)

          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_Tables.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper)
          Next

      End Select

      Return _DataBase_Tables
    End Get
  End Property

  ''' <summary>
  ''' Builds "TABLE.COLUMN" keys from each dialect's column catalog. The SQL Server variant joins
  ''' SYS.ALL_COLUMNS to SYS.TABLES so that only columns of user tables are kept; PostgreSQL is
  ''' again limited to the current database and schema. As with tables, an empty result triggers a
  ''' new query on the next read.
  ''' </summary>
  Private ReadOnly Property DataBase_Fields As List(Of String)
    Get
      If _DataBase_Fields.Count > 0 Then Return _DataBase_Fields

      Dim ds As DataSet
      Select Case DBMS
        Case Enums.eDBMS.eOracle
          ds = Access.GetDataSet(_OleDBConnection, "SELECT TABLE_NAME AS TABLE_NAME,COLUMN_NAME AS COLUMN_NAME" &
                                                   " FROM USER_TAB_COLUMNS",
                                 0, False, Nothing, True, 0)

          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_Fields.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                 Standard.Components.clsGlobalFunctions.NZ(dr("COLUMN_NAME"), "").ToString.ToUpper)
          Next

        Case Enums.eDBMS.eSQLServer
          ds = Access.GetDataSet(_OleDBConnection, "SELECT SYS.ALL_COLUMNS.Name AS COLUMN_NAME, SYS.TABLES.Name AS TABLE_NAME" &
                                                   " FROM SYS.ALL_COLUMNS" &
                                                   " INNER JOIN SYS.TABLES ON SYS.ALL_COLUMNS.OBJECT_ID = SYS.TABLES.OBJECT_ID",
                                 0, False, Nothing, True, 0)

          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_Fields.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                 Standard.Components.clsGlobalFunctions.NZ(dr("COLUMN_NAME"), "").ToString.ToUpper)
          Next

        Case Enums.eDBMS.eSQLServer
          ds = Access.GetDataSet(_OleDBConnection, "SELECT COLUMN_NAME AS COLUMN_NAME, TABLE_NAME AS TABLE_NAME FROM INFORMATION_SCHEMA.COLUMNS ",
                                 0, False, Nothing, True, 0)

          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_Fields.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                 Standard.Components.clsGlobalFunctions.NZ(dr("COLUMN_NAME"), "").ToString.ToUpper)
          Next

        Case Enums.eDBMS.ePostGreSQL
          ds = Access.GetDataSet(_OleDBConnection, "SELECT COLUMN_NAME AS COLUMN_NAME, TABLE_NAME AS TABLE_NAME FROM INFORMATION_SCHEMA.COLUMNS " &
                                                   "WHERE TABLE_CATALOG=current_database() AND TABLE_SCHEMA=current_schema()",
                                 0, False, Nothing, True, 0)

          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_Fields.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                 Standard.Components.clsGlobalFunctions.NZ(dr("COLUMN_NAME"), "").ToString.ToUpper)
          Next

      End Select

      Return _DataBase_Fields
    End Get
  End Property

  ''' <summary>
  ''' Fills "TABLE.INDEXNAME" keys. Unlike the table and field caches, these queries run with
  ''' CommandTimeout and inside the current transaction, so they can see indexes created earlier in
  ''' the same transaction. On PostgreSQL the rows come from pg_stat_all_indexes, which is not
  ''' limited to the current schema.
  ''' </summary>
  Private ReadOnly Property DataBase_IndexNames As List(Of String)
    Get
      If _DataBase_IndexNames.Count > 0 Then Return _DataBase_IndexNames

      Dim sqlQuery As String
      Dim ds As DataSet

      Select Case DBMS
        Case Enums.eDBMS.eOracle
          ds = Access.GetDataSet(_OleDBConnection,
                                 "SELECT USER_INDEXES.TABLE_NAME AS TABLE_NAME, " &
                                 "USER_INDEXES.INDEX_NAME AS INDEX_NAME" &
                                 " FROM USER_INDEXES ", Me.CommandTimeout,
                                 False, Me.OleDBTransaction, True, 0)

          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_IndexNames.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                     Standard.Components.clsGlobalFunctions.NZ(dr("INDEX_NAME"), "").ToString.ToUpper)
          Next

        Case Enums.eDBMS.eSQLServer
          sqlQuery = "SELECT t.name AS TABLE_NAME, i.name AS INDEX_NAME " &
                     "FROM SYS.INDEXES AS i WITH (NOLOCK) INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON i.[object_id] = t.[object_id]      "

          ds = Access.GetDataSet(_OleDBConnection, sqlQuery, Me.CommandTimeout, False, Me.OleDBTransaction, False, 0)

          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_IndexNames.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                     Standard.Components.clsGlobalFunctions.NZ(dr("INDEX_NAME"), "").ToString.ToUpper)
          Next

        Case Enums.eDBMS.eSQLServer
          sqlQuery = "SELECT TABLE_NAME AS TABLE_NAME, INDEX_NAME AS INDEX_NAME " &
                     "FROM INFORMATION_SCHEMA.Indexes "
          ds = Access.GetDataSet(_OleDBConnection, sqlQuery, Me.CommandTimeout,
                                 False, Me.OleDBTransaction, True, 0)

          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_IndexNames.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                     Standard.Components.clsGlobalFunctions.NZ(dr("INDEX_NAME"), "").ToString.ToUpper)
          Next

        Case Enums.eDBMS.eMySQL

        Case Enums.eDBMS.ePostGreSQL
          sqlQuery = "SELECT RELNAME AS TABLE_NAME, INDEXRELNAME AS INDEX_NAME " &
                     "FROM pg_stat_all_indexes"

          ds = Access.GetDataSet(_OleDBConnection, sqlQuery, Me.CommandTimeout,
                                 False, Me.OleDBTransaction, True, 0)

          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_IndexNames.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                     Standard.Components.clsGlobalFunctions.NZ(dr("INDEX_NAME"), "").ToString.ToUpper)
          Next

      End Select

      Return _DataBase_IndexNames
    End Get
  End Property

  ''' <summary>
  ''' Builds "TABLE.COLUMN" keys for single-column indexes only. On Oracle and SQL Server the first
  ''' query collects every index that has a column at position 2 or higher; the second query lists
  ''' every index column and skips rows of those indexes. Example: I1 on (A) and I2 on (B, C) give
  ''' TableFields {"T.I2"}, so only "T.A" is cached. PostgreSQL joins an index's columns with
  ''' commas, so "T.B,C" can never match a single field key.
  ''' </summary>
  Private ReadOnly Property DataBase_Indexes As List(Of String)
    Get
      Dim ds As DataSet
      Dim sqlQuery As String
      Dim TableFields As New List(Of String)

      ' Checked after the declarations; once filled, the cache is reused until ClearObjects
      ' empties it.
      If _DataBase_Indexes.Count > 0 Then Return _DataBase_Indexes

      Select Case DBMS
        Case Enums.eDBMS.eOracle
          ' ORACLE
          sqlQuery = "SELECT USER_INDEXES.TABLE_NAME AS TABLE_NAME, USER_INDEXES.INDEX_NAME AS INDEX_NAME" &
                     " FROM USER_INDEXES" &
                     " INNER JOIN USER_IND_COLUMNS ON USER_INDEXES.INDEX_NAME = USER_IND_COLUMNS.INDEX_NAME" &
                     " WHERE USER_IND_COLUMNS.COLUMN_POSITION > 1"

          ' First pass: every row is an index column at position 2 or higher, and each index is
          ' recorded once in TableFields as "TABLE.INDEXNAME".
          ds = Access.GetDataSet(_OleDBConnection, sqlQuery, Me.CommandTimeout, False, Me.OleDBTransaction, False, 0)
          For Each dr As DataRow In ds.Tables(0).Rows
            If TableFields.Contains(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                    Standard.Components.clsGlobalFunctions.NZ(dr("INDEX_NAME"), "").ToString.ToUpper) = True Then
              Continue For
            End If
            TableFields.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                           Standard.Components.clsGlobalFunctions.NZ(dr("INDEX_NAME"), "").ToString.ToUpper)

          Next

          sqlQuery = "SELECT USER_INDEXES.TABLE_NAME AS TABLE_NAME, USER_INDEXES.INDEX_NAME AS INDEX_NAME, USER_IND_COLUMNS.COLUMN_NAME AS COLUMN_NAME" &
                     " FROM USER_INDEXES" &
                     " INNER JOIN USER_IND_COLUMNS ON USER_INDEXES.INDEX_NAME = USER_IND_COLUMNS.INDEX_NAME "

          ds = Access.GetDataSet(_OleDBConnection, sqlQuery, Me.CommandTimeout, False, Me.OleDBTransaction, True, 0)

          ' Second pass over all index columns: rows whose index was recorded as multi-column are
          ' skipped, and the rest add their column as "TABLE.COLUMN".
          For Each dr As DataRow In ds.Tables(0).Rows

            'nur 1. Index-Feld berücksichtigen
            If TableFields.Contains(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                    Standard.Components.clsGlobalFunctions.NZ(dr("INDEX_NAME"), "").ToString.ToUpper) = True Then
              Continue For
            End If

            _DataBase_Indexes.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                  Standard.Components.clsGlobalFunctions.NZ(dr("COLUMN_NAME"), "").ToString.ToUpper)
          Next

        ' Same two-pass filter for SQL Server, except that the index is identified by its numeric
        ' index_id, e.g. "TBLARTEN.3", because both queries return INDEX_ID rather than a name.
        Case Enums.eDBMS.eSQLServer
          ' SQL Server
          sqlQuery = "SELECT t.name AS TABLE_NAME, i.index_id AS INDEX_ID " &
                     "FROM SYS.INDEXES AS i WITH (NOLOCK) INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON i.[object_id] = t.[object_id] " &
                     "INNER JOIN SYS.INDEX_COLUMNS AS ic WITH (NOLOCK) ON i.[object_id] = ic.[object_id] AND i.index_id = ic.index_id " &
                     "INNER JOIN SYS.columns AS c WITH (NOLOCK) ON i.[object_id] = c.[object_id] AND ic.column_id = c.column_id " &
                     "WHERE ic.index_column_id > 1"

          ds = Access.GetDataSet(_OleDBConnection, sqlQuery, Me.CommandTimeout, False, Me.OleDBTransaction, False, 0)
          For Each dr As DataRow In ds.Tables(0).Rows
            If TableFields.Contains(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                    Standard.Components.clsGlobalFunctions.NZ(dr("INDEX_ID"), "").ToString.ToUpper) = True Then
              Continue For
            End If
            TableFields.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                           Standard.Components.clsGlobalFunctions.NZ(dr("INDEX_ID"), "").ToString.ToUpper)

          Next

          sqlQuery = "SELECT t.name AS TABLE_NAME, c.name AS COLUMN_NAME, i.index_id AS INDEX_ID " &
                     "FROM SYS.INDEXES AS i WITH (NOLOCK) INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON i.[object_id] = t.[object_id] " &
                     "INNER JOIN SYS.INDEX_COLUMNS AS ic WITH (NOLOCK) ON i.[object_id] = ic.[object_id] AND i.index_id = ic.index_id " &
                     "INNER JOIN SYS.columns AS c WITH (NOLOCK) ON i.[object_id] = c.[object_id] AND ic.column_id = c.column_id"

          ds = Access.GetDataSet(_OleDBConnection, sqlQuery, Me.CommandTimeout, False, Me.OleDBTransaction, False, 0)

          For Each dr As DataRow In ds.Tables(0).Rows

            'nur 1. Index-Feld berücksichtigen
            If TableFields.Contains(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                    Standard.Components.clsGlobalFunctions.NZ(dr("INDEX_ID"), "").ToString.ToUpper) = True Then
              Continue For
            End If

            _DataBase_Indexes.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                  Standard.Components.clsGlobalFunctions.NZ(dr("COLUMN_NAME"), "").ToString.ToUpper)
          Next

        Case Enums.eDBMS.eSQLServer
          ' SQL Server Local
          sqlQuery = "SELECT TABLE_NAME AS TABLE_NAME, COLUMN_NAME AS COLUMN_NAME FROM INFORMATION_SCHEMA.Indexes"

          ds = Access.GetDataSet(_OleDBConnection, sqlQuery, Me.CommandTimeout, False, Me.OleDBTransaction, True, 0)

          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_Indexes.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                  Standard.Components.clsGlobalFunctions.NZ(dr("COLUMN_NAME"), "").ToString.ToUpper)
          Next

        Case Enums.eDBMS.eMySQL

        ' Groups pg_index by index and aggregates its column names in key order with array_agg and
        ' ORDINALITY. A one-column index therefore yields "TABLE.COLUMN" and a composite one a
        ' comma list such as "TABLE.A,B".
        Case Enums.eDBMS.ePostGreSQL
          ' Postgres
          sqlQuery = "SELECT tnsp.nspname AS schema_name, trel.relname AS table_name, irel.relname AS index_name, " &
                             "array_to_string(array_agg (a.attname ORDER BY c.ordinality), ',') AS COLUMN_NAME " &
                     "FROM pg_index AS i " &
                          "JOIN pg_class AS trel ON trel.oid = i.indrelid " &
                          "JOIN pg_namespace AS tnsp ON trel.relnamespace = tnsp.oid " &
                          "JOIN pg_class AS irel ON irel.oid = i.indexrelid " &
                          "CROSS JOIN LATERAL unnest (i.indkey) WITH ORDINALITY AS c (colnum, ordinality) " &
                          "JOIN pg_attribute AS a ON trel.oid = a.attrelid AND a.attnum = c.colnum " &
                     "WHERE tnsp.nspname=current_schema() " &
                     "GROUP BY tnsp.nspname, trel.relname, irel.relname"

          ds = Access.GetDataSet(_OleDBConnection, sqlQuery, Me.CommandTimeout, False, Me.OleDBTransaction, True, 0)

          For Each dr As DataRow In ds.Tables(0).Rows
            _DataBase_Indexes.Add(Standard.Components.clsGlobalFunctions.NZ(dr("TABLE_NAME"), "").ToString.ToUpper & "." &
                                  Standard.Components.clsGlobalFunctions.NZ(dr("COLUMN_NAME"), "").ToString.ToUpper)
          Next
      End Select

      Return _DataBase_Indexes
    End Get
  End Property

  ''' <summary>
  ''' Empties the lists in place instead of replacing them, so each cache property reloads from the
  ''' catalog on its next read. The structural steps call this before and after their work so that
  ''' names added or removed in between are not answered from stale data.
  ''' </summary>
  Private Sub ClearObjects()
    Me._DataBase_Tables?.Clear()
    Me._DataBase_Fields?.Clear()
    Me._DataBase_Indexes?.Clear()
    Me._DataBase_IndexNames?.Clear()
  End Sub
#End Region

#Region "Private Methoden"
  ''' <summary>
  ''' Builds a warning task dialog saying that the database must be converted and then cannot be
  ''' opened by older versions. In a test run it returns True before the dialog is shown, so a dry
  ''' run never blocks on user input. Otherwise only a Yes answer returns True; No or closing the
  ''' dialog returns False.
  ''' </summary>
  Private Function QueryDoUpdateDataBase(ByVal bTestlauf As Boolean) As Boolean
    Dim sb As New StringBuilder
    Dim sbExpanded As New StringBuilder
    Dim td As New Microsoft.Samples.TaskDialog
    Dim Ress As New clsRessourcen
    Dim dlgRes As DialogResult
    sb.Clear()

    sb.Append("Die zu öffnende Datenbank ist eine MultiBaseCS-Datenbank einer Vorgängerversion." & vbNewLine & vbNewLine)
    sb.Append("Datenbankname: " & Me.DataBaseName & vbNewLine & vbNewLine)
    sb.Append("Um die Datenbank verwenden zu können, muss diese in die neue Datenbankversion konvertiert werden." & vbNewLine & vbNewLine)
    sb.Append("Möchten Sie fortfahren?")

    sbExpanded.Clear()
    sbExpanded.Append("Nach dem Konvertieren in die aktuelle Datenbankversion kann diese Datenbank nicht mehr mit älteren Versionen von MultiBaseCS geöffnet werden.")

    With td
      .WindowTitle = "MultiBaseCS"
      .MainInstruction = "Konvertierung der Datenbank erforderlich..."
      .MainIcon = Microsoft.Samples.TaskDialogIcon.Warning
      .Content = sb.ToString
      .ExpandedControlText = "Weniger Informationen"
      .CollapsedControlText = "Mehr Informationen"
      .ExpandedByDefault = False
      .ExpandedInformation = sbExpanded.ToString
      .ExpandFooterArea = False
      .Footer = "Zum Konvertieren sind Administratorrechte auf der Datenbank erforderlich!"
      .FooterIcon = Microsoft.Samples.TaskDialogIcon.Shield
      .CommonButtons = Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No
      .Width = 270
    End With
    If bTestlauf = True Then Return True
    dlgRes = td.Show(Me.MainWindow)
    If dlgRes = DialogResult.Yes Then Return True
    Return False
  End Function
#End Region

#Region "Öffentliche Methoden"
  ''' <summary>
  ''' Compares the stored table version with the expected one; e.g. a stored 420 against 430 returns
  ''' True, and 430 or higher returns False.
  ''' </summary>
  Public Function MustUpdateDataBase() As Boolean
    If Parameter.TableVersion < Me.ApplicationTableVersion Then Return True
    Return False
  End Function

  ''' <summary>
  ''' Returns True at once when no update is due. Otherwise the order of the cases matters: 0 first
  ''' marks a database that is still to be created, then versions below MinTableVersion are rejected
  ''' and versions above ApplicationTableVersion are refused as newer. sMsg is set only on the False
  ''' paths and keeps the caller's value otherwise. Example with MinTableVersion 300 and
  ''' ApplicationTableVersion 430: 0 gives True, 250 gives False with the conversion message, and
  ''' 400 gives True.
  ''' </summary>
  Public Function CanUpdateDataBase(ByRef sMsg As String) As Boolean
    If MustUpdateDataBase() = False Then Return True

    Select Case Parameter.TableVersion
      Case 0
        'Datenbank muss neu erstellt werden
        Return True
      Case Is < Me.MinTableVersion
        sMsg = "Die angegebene MultiBaseCS-Datenbank kann nicht mit dieser MultiBaseCS-Version konvertiert werden." & vbNewLine & vbNewLine &
               "Bitte senden Sie die Datenbank gezippt an die E-Mail-Adresse [service@support.example]. Sie erhalten die Datenbank " &
               "nach einer Bearbeitungszeit in die aktuelle MultiBaseCS-Version konvertiert zurück."
        Return False
      Case Is > Me.ApplicationTableVersion
        sMsg = "Die angegebene MultiBaseCS-Datenbank wurde bereits mit einer neueren MultiBaseCS-Version geöffnet." & vbNewLine & vbNewLine &
               "Diese MultiBaseCS-Datenbank kann nicht mit der aktuellen MultiBaseCS-Version geöffnet werden. " &
               "Bitte aktualisieren Sie Ihre MultiBaseCS-Installation."
        Return False
      Case Is < Me.ApplicationTableVersion
        Return True
      Case Else
        sMsg = "Die angegebene MultiBaseCS-Datenbank kann nicht mit dieser MultiBaseCS-Version konvertiert werden."
        Return False
    End Select
  End Function

  ''' <summary>
  ''' Runs the whole update when one is due. A stored version above 0 marks an existing database
  ''' that needs the user's confirmation; 0 marks a new one, which is built without asking.
  ''' bTestlauf only suppresses the dialog; CheckDataBase still runs and changes the database. A
  ''' negative result code becomes an exception carrying the code and any ErrorMsg text, while an
  ''' exception from CheckDataBase itself passes straight through.
  ''' </summary>
  Public Function UpdateDataBase(ByVal CheckIndexes As Boolean, ByRef ErrorMsg As String, bTestlauf As Boolean) As Boolean
    Dim lngRet As Integer
    Dim sMessage As String
    Dim bIsNewDataBase As Boolean

    If MustUpdateDataBase() = False Then Return True
    If CanUpdateDataBase(ErrorMsg) = False Then Return False

    If Parameter.TableVersion > 0 Then
      If Me.QueryDoUpdateDataBase(bTestlauf) = False Then Return False
      sMessage = "konvertiert"
      bIsNewDataBase = False
    Else
      sMessage = "erstellt"
      bIsNewDataBase = True
    End If

    ' Called without a class-owned transaction and with a visible progress form; a result of 0 or
    ' above counts as success.
    lngRet = Me.CheckDataBase(CheckIndexes, False, bIsNewDataBase, True)
    If lngRet < 0 Then
      RaiseEvent HideSplash()
      Throw New Exception("Die angegebene MultiBaseCS-Datenbank konnte nicht " & sMessage & " werden (Fehlercode: " & lngRet & ")." & vbNewLine & vbNewLine & ErrorMsg)
    End If
    ' Raised only after a successful run: AdminCheck first, then UpdateDone.
    RaiseEvent AdminCheck()
    RaiseEvent UpdateDone()
    Return True

  End Function

  ''' <summary>
  ''' Thin wrappers that hand the current connection, transaction, timeout and schema prefix to the
  ''' shared table helpers; the helper's Boolean result is returned unchanged.
  ''' </summary>
  Public Function CreateTable(ByVal oTable As clsTable, ByVal Schema As String) As Boolean
    Return NORNERIO.MultiBaseCS.Tables.clsFunctions.CreateTable(oTable, Me._OleDBConnection, Me.OleDBTransaction, Me.CommandTimeout, Schema)
  End Function

  Public Function CreateField(ByVal oTable As clsTable, ByVal oField As clsField, ByVal Schema As String) As Boolean
    Return NORNERIO.MultiBaseCS.Tables.clsFunctions.CreateField(oTable, oField, Me._OleDBConnection, Me.OleDBTransaction, Me.CommandTimeout, Schema)
  End Function

  Public Function CreateIndex(ByVal oTable As clsTable, ByVal oField As clsField, ByVal Schema As String) As Boolean
    Return NORNERIO.MultiBaseCS.Tables.clsFunctions.CreateIndex(oTable, oField, Me._OleDBConnection, Me.OleDBTransaction, Me.CommandTimeout, Schema)
  End Function

  ''' <summary>
  ''' Composes a single ALTER TABLE ... ADD CONSTRAINT ... FOREIGN KEY statement from the constraint
  ''' definition. The cascade flags append ON UPDATE CASCADE and ON DELETE CASCADE, e.g. "ALTER
  ''' TABLE tblB ADD CONSTRAINT FK_B FOREIGN KEY (ID_A) REFERENCES tblA (ID) ON DELETE CASCADE".
  ''' </summary>
  Private Sub CreateConstraint(ByVal oConstraint As clsConstraint)
    Dim sSQL As New Text.StringBuilder

    sSQL.Append("ALTER TABLE ")
    sSQL.Append(oConstraint.ForeignTableName & " ")
    sSQL.Append("ADD CONSTRAINT ")
    sSQL.Append(oConstraint.ConstraintName & " ")
    sSQL.Append("FOREIGN KEY (" & oConstraint.ForeignFieldName & ") ")
    sSQL.Append("REFERENCES " & oConstraint.PrimaryTableName & " (" & oConstraint.PrimaryFieldName & ") ")

    If oConstraint.OnUpdateCascade = True Then sSQL.Append("ON UPDATE CASCADE ")
    If oConstraint.OnDeleteCascade = True Then sSQL.Append("ON DELETE CASCADE ")

    Access.Execute(_OleDBConnection, sSQL.ToString, Me.CommandTimeout, Me.OleDBTransaction, True)

  End Sub

  ''' <summary>
  ''' Creates missing application tables and fields and adjusts existing fields. It returns -2 when
  ''' a table cannot be created, -3 when a field cannot be created, and 0 otherwise. The fields of a
  ''' table created in this pass are not examined. Existing fields may get a data type rewrite and,
  ''' on Oracle and SQL Server, their default value.
  ''' </summary>
  Private Function CheckDataBase_TableStructure(ByVal oTables As clsTables, ByVal oProgress As frmProgress, ByVal Schema As String) As Integer
    Dim blnTableCreated As Boolean = False
    Dim blnRet As Boolean
    Dim oTable As clsTable
    Dim oFields As clsFields
    Dim oField As clsField
    Dim sDefault As String
    Dim sIndexName As String
    Dim blnUpdateDataType As Boolean = False

    ' The progress bar advances once per table definition, including those that are skipped.
    If Not oProgress Is Nothing Then
      With oProgress
        .MinValue = 0
        .MaxValue = oTables.Count
        .Value = 0
        .Increment = 1
        .InfoText = "Tabellenstruktur wird geprüft... Bitte warten..."
        .AllowCancel = False
      End With
    End If

    ' Empties the caches before the loop so that objects removed by the preceding deleted-objects
    ' step are not reported as existing.
    Me.ClearObjects()


    ' Application.DoEvents on each pass keeps the progress form responsive while the loop runs on
    ' the UI thread.
    For i = 0 To oTables.Count - 1
      oProgress?.PerformStep()
      Application.DoEvents()

      blnTableCreated = False

      oTable = oTables.Table(i)
      If oTable Is Nothing Then Continue For
      ' Definitions not flagged as application tables are left untouched.
      If oTable.IsMultiBaseCSDBTable = False Then Continue For

      '#######################################
      'Tabellen anlegen
      '#######################################
      If Me.ExistTable(oTable) = False Then
        ' A failed create aborts the whole check with -2, and CheckDataBase returns it unchanged.
        blnRet = CreateTable(oTable, Schema)
        If blnRet = False Then Return -2
        blnTableCreated = True
      End If


      '#######################################
      'Felder anlegen
      '#######################################
      If blnTableCreated = False Then
        oFields = oTable.Fields
        For j = 0 To oFields.Count - 1

          oField = oFields.Field(j)
          If oField Is Nothing Then Continue For

          ' ExistField answers from the field cache here, which was emptied above and is re-read
          ' on first use.
          If Me.ExistField(oTable, oField) = False Then
            blnRet = CreateField(oTable, oField, Schema)
            If blnRet = False Then Return -3
          Else
            ' A rewrite is forced for every Unicode field, and on SQL Server also for String
            ' fields with length 0. The SQL type comes from Access.GetSQLDataType with the field's
            ' length, precision and Unicode flag.
            blnUpdateDataType = False
            If oField.IsUnicodeField = True Then
              blnUpdateDataType = True
            End If

            Select Case Access.DBMS(Me.OleDBConnection)
              Case Enums.eDBMS.eSQLServer
                If oField.DataType.FullName.Trim.ToUpper = "System.String".ToUpper AndAlso oField.FieldLength = 0 Then
                  blnUpdateDataType = True
                End If
            End Select

            If blnUpdateDataType = True Then

              ' An exception from the first attempt is treated as a failed change, so the
              ' index-drop retry below gets its chance.
              Try
                blnRet = Access.SetFieldDataType(_OleDBConnection, oTable.TableName, oField.FieldName,
                                                 Access.GetSQLDataType(oField.DataType, DBMS, oField.FieldSQLType, oField.FieldLength,
                                                                       oField.IsUnicodeField, oField.Decimal_Length, oField.Decimal_Precision, True),
                                                 Me.CommandTimeout, Me.OleDBTransaction)
              Catch ex As Exception
                ' Felder (z.B. Text) oder Indizes die nicht geändert werden können müssen ggfs. gelöscht werden
                blnRet = False
              End Try

              ' A column that belongs to an index may refuse a type change, so the index covering
              ' the field is looked up by field and dropped. The change is then tried once more.
              ' This second attempt is outside the Try, so an exception from it ends the whole
              ' CheckDataBase run. The dropped index is not recreated here.
              If blnRet = False Then
                ' Feld ist Bestandteil von Index oder Primärschlüssel => Indexname ermitteln
                sIndexName = Access.ExistIndex(_OleDBConnection, oTable.TableName, oField.FieldName,
                                               Me.CommandTimeout, Me.OleDBTransaction, False)
                If sIndexName <> "" Then
                  Access.DeleteIndex(_OleDBConnection, oTable.TableName, sIndexName,
                                     Me.CommandTimeout, Me.OleDBTransaction)
                End If
                'Nochmal versuche zu ändern
                blnRet = Access.SetFieldDataType(_OleDBConnection, oTable.TableName, oField.FieldName,
                                                 Access.GetSQLDataType(oField.DataType, DBMS, oField.FieldSQLType, oField.FieldLength, oField.IsUnicodeField,
                                                                       oField.Decimal_Length, oField.Decimal_Precision, True),
                                                 Me.CommandTimeout, Me.OleDBTransaction)
                ' A second failure is turned into success for Oracle, SQL Server and PostgreSQL,
                ' and blnRet is not checked again afterwards, so a type change that still fails
                ' never stops the loop.
                If blnRet = False Then
                  Select Case DBMS
                    Case Enums.eDBMS.eOracle, Enums.eDBMS.eSQLServer
                      blnRet = True
                    Case Enums.eDBMS.ePostGreSQL
                      blnRet = True
                  End Select
                End If
              End If
            End If

            'Default-Werte setzen
            Select Case DBMS
              ' For these dialects every existing field with a non-blank DefaultValue gets its
              ' default applied on each run, whether or not its type was changed.
              Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.eSQLServer
                sDefault = oField.DefaultValue.Trim
                If sDefault <> "" Then
                  Access.SetDefaultFieldValue(_OleDBConnection, oTable.TableName, oField.FieldName, sDefault,
                                              Me.CommandTimeout, Me.OleDBTransaction)
                End If
            End Select
          End If
        Next
      End If
    Next

    ' Clears the caches again because tables and fields were just added, which makes the loaded
    ' lists incomplete.
    Me.ClearObjects()

    Return 0
  End Function

  ''' <summary>
  ''' Creates a single-field index for every eligible field that lacks one and returns -4 if a
  ''' create fails, 0 otherwise. Eligibility rules out MEMO and LONGBINARY fields, String fields of
  ''' length 0, Object fields, fields flagged ExcludeIndex or excluded for the current dialect, and
  ''' fields missing from the database. Key, GUID and primary-key fields never get a new index here.
  ''' When it finishes it marks the database as indexed.
  ''' </summary>
  Private Function CheckDataBase_FieldIndexes(ByVal oTables As clsTables, ByVal oProgress As frmProgress,
                                              ByVal IsNewDataBase As Boolean, ByVal Schema As String) As Integer

    Dim oTable As clsTable
    Dim oFields As clsFields
    Dim oField As clsField
    Dim blnIndexExists As Boolean
    Dim blnMakeIndex As Boolean
    Dim sIndexName As String = ""
    Dim lngMax As Integer = 0


    ' On server dialects the new-database shortcut is switched off, so existing indexes are always
    ' looked up there; only other dialects such as Access trust IsNewDataBase and skip the lookup.
    Select Case DBMS
      Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eSQLServer
        IsNewDataBase = False
    End Select


    Me.ClearObjects()

    ' The progress maximum is the field count of all application tables, computed before any of
    ' them is skipped.
    For i = 0 To oTables.Count - 1
      If oTables.Table(i).IsMultiBaseCSDBTable = False Then Continue For
      lngMax += oTables.Table(i).Fields.Count
    Next

    If Not oProgress Is Nothing Then
      With oProgress
        .MinValue = 0
        .MaxValue = lngMax
        .Value = 0
        .Increment = 1
        .InfoText = "Feld-Indizes werden geprüft und neu organisiert... Bitte warten..."
        .AllowCancel = False
      End With
    End If

    For i = 0 To oTables.Count - 1
      oTable = oTables.Table(i)
      If oTable Is Nothing Then Continue For
      If oTable.IsMultiBaseCSDBTable = False Then Continue For
      If Me.ExistTable(oTable) = False Then Continue For
      oFields = oTable.Fields
      For j = 0 To oFields.Count - 1
        If Not oProgress Is Nothing Then
          oProgress.PerformStep()
          Application.DoEvents()
        End If

        oField = oFields.Field(j)
        If oField Is Nothing Then Continue For

        '#######################################
        'Indizes für Tabellenfelder anlegen
        '#######################################
        If oField.FieldSQLType.ToLower = "MEMO".ToLower Then Continue For
        If oField.FieldSQLType.ToLower = "LONGBINARY".ToLower Then Continue For

        ' Compares lower-cased .NET type names: "system.string" with length 0 and "system.object"
        ' are never indexed.
        Select Case oField.DataType.FullName.Trim.ToLower
          Case GetType(System.String).FullName.ToLower
            If oField.FieldLength = 0 Then Continue For
          Case GetType(System.Object).FullName.ToLower
            Continue For
        End Select

        If oField.ExcludeIndex = True Then Continue For

        Select Case DBMS
          Case Enums.eDBMS.eAccess
            If oField.ExcludeIndexOnAccess = True Then Continue For
          Case Enums.eDBMS.eOracle
            If oField.ExcludeIndexOnOracle = True Then Continue For
        End Select


        If Me.ExistField(oTable, oField) = False Then Continue For

        blnIndexExists = False

        ' ExistIndex returns "True" or "False" as a string, which CBool converts back.
        If IsNewDataBase = False Then
          blnIndexExists = CBool(Me.ExistIndex(oTable, oField))

          ' On Oracle an index may exist under the name that GetIndexName derives from table and
          ' field, even when the column lookup found none, so that name is checked too and kept in
          ' sIndexName.
          If blnIndexExists = False And DBMS = Enums.eDBMS.eOracle Then
            sIndexName = NORNERIO.MultiBaseCS.Tables.clsFunctions.GetIndexName(oTable.TableName, oField.FieldName)
            blnIndexExists = Me.ExistIndexByName(oTable.TableName, sIndexName)
          End If
        End If

        ' Every branch of the following Select sets blnMakeIndex to True, so the key-field
        ' exclusions below apply on every dialect.
        If blnIndexExists = False Then
          ' Indizes für diese Felder müssen nicht erzeugt werden
          Select Case DBMS
            Case Enums.eDBMS.eOracle
              ' im Gegensatz zu Access/SQLServer (dort wird für alle Felder mit Ausnahme der
              ' speziell ausgeschlossenen ein Index erzeugt), muss für Oracle explizit entschieden
              ' werden, welche Felder indiziert werden sollen.

              If oField.IsColumnNumeric = True Then
                'numerische Werte
                blnMakeIndex = True
              ElseIf oField.FieldSQLType.Trim.ToLower = "GEOMETRY".ToLower Then
                ' geometrie (räumliche Felder)
                blnMakeIndex = True
              Else
                Select Case oField.DataType.FullName.Trim.ToLower
                  Case GetType(System.String).FullName.ToLower, GetType(System.Guid).FullName.ToLower
                    ' Textfelder
                    blnMakeIndex = True
                  Case Else
                    ' sonstige Felder
                    blnMakeIndex = True
                End Select
              End If

            Case Else
              blnMakeIndex = True
          End Select

          ' The key field, the GUID field and a single-field primary key definition are compared
          ' case-insensitively after trimming; a match skips the field, so no second index is
          ' placed on them.
          If blnMakeIndex = True Then
            If oTable.KeyFieldName.Trim.ToLower = oField.FieldName.Trim.ToLower Then Continue For
            If oTable.GUIDFieldName.Trim.ToLower = oField.FieldName.Trim.ToLower Then Continue For
            If oTable.PrimaryKeyDefinition.Trim.ToLower = oField.FieldName.Trim.ToLower Then Continue For
          End If

        End If

        'Sequenz-Mengen-Indexe müssen immer neu erzeugt werden
        If oField.IsDeleteIndexOnCheck = True And blnIndexExists = True Then
          ' Fields flagged IsDeleteIndexOnCheck lose their existing index, named by sIndexName, on
          ' every run. Existence is then read again by that name, so the index is created anew
          ' just below.
          Access.DeleteIndex(_OleDBConnection, oTable.TableName, sIndexName,
                             Me.CommandTimeout, Me.OleDBTransaction)
          blnIndexExists = Access.ExistIndexByName(_OleDBConnection, oTable.TableName, sIndexName,
                                                   Me.CommandTimeout, Me.OleDBTransaction)
        End If

        If blnIndexExists = False Then

          ' A failed create aborts the step with -4.
          If Me.CreateIndex(oTable, oField, Schema) = False Then Return -4

        Else
          ' An existing index on a "#geometry#" field is not recreated; on Oracle it is rebuilt in
          ' place under the name held in sIndexName.
          If oField.FieldSQLType.Trim.ToLower = "#geometry#" Then
            If DBMS = Enums.eDBMS.eOracle Then
              ' (11.03.2014) Räumliche Indizes rebuilden
              Access.Execute(_OleDBConnection, "ALTER INDEX " & sIndexName & " REBUILD",
                             Me.CommandTimeout, Me.OleDBTransaction, True)
            End If
          End If
        End If
      Next

    Next

    ' Written through Parameter, so the flag joins the caller's transaction; CheckIndexes returns
    ' early once this is set.
    Parameter.HasIndexes = True

    Me.ClearObjects()

    Return 0
  End Function

  ''' <summary>
  ''' Creates versioned multi-column indexes and returns 1 at once for Access, 0 otherwise. A blank
  ''' schema is resolved from the connection and given a trailing dot, e.g. "dbo" becomes "dbo.".
  ''' Only definitions newer than OldTableVersion and meant for any dialect or the current one are
  ''' handled. CheckIndexes passes 200, so there only definitions with TableVersion above 200
  ''' qualify.
  ''' </summary>
  Private Function CheckDataBase_MultiIndexes(ByVal oProgress As frmProgress, ByVal OldTableVersion As Integer, ByVal IsNewDataBase As Boolean, ByVal Schema As String) As Integer
    Dim oMultiIndexes As clsMultiIndexes
    Dim oMultiIndex As clsMultiIndex
    Dim sSQL As String

    Dim sIndexName As String
    '11.17 für Postgres
    If Schema.Trim = "" Then
      Schema = Standard.Components.clsGlobalFunctions.NZ(Access.GetSchemaName(Me._OleDBConnection, "MultiBaseCS", Me.OleDBTransaction), "")
      If Schema.Trim <> "" Then
        'Punkt nachsetzen
        Schema = Schema & "."
      End If
    End If

    Select Case DBMS
      Case Enums.eDBMS.eAccess
        Return 1
    End Select


    ' The definition list is built from the shared table library; this class only reads Count and
    ' the entries.
    oMultiIndexes = New clsMultiIndexes(False)


    If Not oProgress Is Nothing Then
      With oProgress
        .MinValue = 0
        .MaxValue = oMultiIndexes.Count
        .Value = 0
        .Increment = 1
        .InfoText = "Multi-Indizes werden geprüft... Bitte warten..."
        .AllowCancel = False
      End With
    End If

    For i = 0 To oMultiIndexes.Count - 1
      oProgress?.PerformStep()
      Application.DoEvents()
      oMultiIndex = oMultiIndexes.MultiIndex(i)
      If oMultiIndex Is Nothing Then Continue For
      ' Definitions whose TableVersion is not above the database's old version were already
      ' applied by an earlier update and are skipped.
      If OldTableVersion < oMultiIndex.TableVersion Then
        If oMultiIndex.DBMS = NORNERIO.MultiBaseCS.Tables.DBMSTables.Any Or oMultiIndex.DBMS = DBMS Then

          sIndexName = oMultiIndex.Name
          ' On Oracle the "Index_" prefix is shortened to "I_", e.g. "Index_Arten_Gruppe" becomes
          ' "I_Arten_Gruppe"; the same shortened name is used both to check for and to create the
          ' index.
          Select Case DBMS
            Case Enums.eDBMS.eOracle
              sIndexName = sIndexName.Replace("Index_", "I_")
          End Select
          ' On an existing database, definitions flagged IsDeleteIndexOnCheck are dropped first,
          ' so the check below recreates them from the current column list.
          If IsNewDataBase = False Then
            If Access.ExistIndexByName(_OleDBConnection, oMultiIndex.TableName, sIndexName, Me.CommandTimeout, Me.OleDBTransaction) = True And oMultiIndex.IsDeleteIndexOnCheck = True Then
              Access.DeleteIndex(_OleDBConnection, oMultiIndex.TableName, sIndexName, Me.CommandTimeout, Me.OleDBTransaction)
            End If
          End If

          ' Existence is read from the database rather than from the cache, so an index dropped
          ' just above is seen as missing.
          If Access.ExistIndexByName(_OleDBConnection, oMultiIndex.TableName, sIndexName, Me.CommandTimeout, Me.OleDBTransaction) = False Then
            ' Index wurde noch nicht erzeugt
            Select Case DBMS
              Case Enums.eDBMS.eSQLServer
                ' SQL Server puts brackets around the index and table names, with the schema
                ' prefix in front, e.g. "ON dbo.[tblArten] (ID_Gruppe, ID_Artentyp)".
                sSQL = "CREATE NONCLUSTERED INDEX [" & sIndexName & "] " &
                       "ON " & Schema & "[" & oMultiIndex.TableName & "] (" & oMultiIndex.MultiIndexSQL & ")"
                Access.Execute(_OleDBConnection, sSQL, Me.CommandTimeout, Me.OleDBTransaction, True)
              Case Enums.eDBMS.eSQLServer
                sSQL = "CREATE NONCLUSTERED INDEX [" & sIndexName & "] " &
                       "ON " & Schema & "[" & oMultiIndex.TableName & "] (" & oMultiIndex.MultiIndexSQL & ") " &
                       "WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, ONLINE = OFF, " &
                       "ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]"
                Access.Execute(_OleDBConnection, sSQL, Me.CommandTimeout, Me.OleDBTransaction, True)
              ' The Oracle statement is upper-cased as a whole before execution, column list
              ' included.
              Case Enums.eDBMS.eOracle
                sSQL = "CREATE INDEX " & sIndexName &
                       " ON " & Schema & oMultiIndex.TableName &
                       " (" & oMultiIndex.MultiIndexSQL & ")"
                Access.Execute(_OleDBConnection, sSQL.ToUpper, Me.CommandTimeout, Me.OleDBTransaction, True)
              ' IF NOT EXISTS lets PostgreSQL ignore an index that already exists under this name.
              Case Enums.eDBMS.ePostGreSQL
                sSQL = "CREATE INDEX IF NOT EXISTS " & sIndexName &
                       " ON " & Schema & oMultiIndex.TableName &
                       " (" & oMultiIndex.MultiIndexSQL & ")"
                Access.Execute(_OleDBConnection, sSQL, Me.CommandTimeout, Me.OleDBTransaction, True)
            End Select
          End If
        End If
      End If
    Next

    Return 0
  End Function

  ''' <summary>
  ''' Creates versioned views on Oracle and PostgreSQL; Access and SQL Server return 1 at once
  ''' without touching views. Otherwise it returns 0.
  ''' </summary>
  Private Function CheckDataBase_Views(ByVal oProgress As frmProgress, ByVal OldTableVersion As Integer) As Integer
    Dim oViews As clsViews
    Dim oView As clsView
    Dim sSQL As String

    sSQL = ""

    Select Case DBMS
      Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer
        Return 1
    End Select

    oViews = New clsViews

    If Not oProgress Is Nothing Then
      With oProgress
        .MinValue = 0
        .MaxValue = oViews.Count
        .Value = 0
        .Increment = 1
        .InfoText = "Sichten werden geprüft... Bitte warten..."
        .AllowCancel = False
      End With
    End If

    For i = 0 To oViews.Count - 1
      oProgress?.PerformStep()
      Application.DoEvents()
      oView = oViews.View(i)
      If oView Is Nothing Then Continue For

      ' Same version and dialect filter as for multi-indexes: only views newer than the stored
      ' version that are meant for any dialect or the current one.
      If OldTableVersion < oView.TableVersion Then
        If oView.DBMS = NORNERIO.MultiBaseCS.Tables.DBMSTables.Any Or oView.DBMS = DBMS Then
          ' Flagged views are dropped first so that the existence check below triggers a fresh
          ' CREATE.
          If Access.ExistView(_OleDBConnection, oView.Name, Me.OleDBTransaction) = True And oView.IsDeleteViewOnCheck = True Then
            Access.DeleteView(_OleDBConnection, oView.Name, Me.CommandTimeout, Me.OleDBTransaction)
          End If

          If Access.ExistView(_OleDBConnection, oView.Name, Me.OleDBTransaction) = False Then

            Select Case DBMS
              Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eAccess
                sSQL = "CREATE VIEW " & oView.Name & " AS " & oView.SQLStatement
                Access.Execute(_OleDBConnection, sSQL, Me.CommandTimeout, Me.OleDBTransaction, True)

              Case Enums.eDBMS.eOracle
                ' CREATE OR REPLACE also covers a view that still exists. The whole statement,
                ' including any quoted text inside SQLStatement, is upper-cased before execution.
                sSQL = "CREATE OR REPLACE VIEW " & oView.Name & " AS " & oView.SQLStatement
                Access.Execute(_OleDBConnection, sSQL.ToUpper, Me.CommandTimeout, Me.OleDBTransaction, True)

              Case Enums.eDBMS.ePostGreSQL
                sSQL = "CREATE OR REPLACE VIEW " & oView.Name & " AS " & oView.SQLStatement
                Access.Execute(_OleDBConnection, sSQL.ToUpper, Me.CommandTimeout, Me.OleDBTransaction, True)

            End Select
          End If
        End If
      End If
    Next

    Return 0
  End Function

  ''' <summary>
  ''' Installs versioned triggers and returns 1 at once for Access and SQL Server, 0 otherwise. On
  ''' PostgreSQL the trigger functions are created first, because a PostgreSQL trigger calls a
  ''' function that must already exist. The progress form is reset between the two phases.
  ''' </summary>
  Private Function CheckDataBase_Triggers(ByVal oProgress As frmProgress, ByVal OldTableVersion As Integer) As Integer
    Dim oTriggers As clsTriggers
    Dim oTrigger As clsTrigger
    Dim oTriggerProcedures As clsTriggerProcedures
    Dim oTriggerProcedure As clsTriggerProcedure
    Dim sSQL As String

    Select Case DBMS
      Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer
        Return 1
    End Select

    ' create/replace TRIGGER FUNCTIONS
    Select Case DBMS
      Case Enums.eDBMS.ePostGreSQL
        oTriggerProcedures = New clsTriggerProcedures

        If Not oProgress Is Nothing Then
          With oProgress
            .MinValue = 0
            .MaxValue = oTriggerProcedures.Count
            .Value = 0
            .Increment = 1
            .InfoText = "Trigger-Funktionen werden geprüft... Bitte warten..."
            .AllowCancel = False
          End With
        End If

        For i = 0 To oTriggerProcedures.Count - 1
          oProgress?.PerformStep()
          Application.DoEvents()
          oTriggerProcedure = oTriggerProcedures.TriggerProcedure(i)
          If oTriggerProcedure Is Nothing Then Continue For

          If OldTableVersion < oTriggerProcedure.TableVersion Then
            If oTriggerProcedure.DBMS = Enums.eDBMS.ePostGreSQL Then
              ' Wraps the declare section and body into a plpgsql function returning trigger,
              ' quoted with $BODY$; CREATE OR REPLACE makes a rerun overwrite the previous body.
              sSQL = "CREATE OR REPLACE FUNCTION " & oTriggerProcedure.Name & "() RETURNS trigger AS $BODY$ " & oTriggerProcedure.DeclareSQL & " " _
                     & "BEGIN " & oTriggerProcedure.TriggerProcedureSQL & " " _
                     & "END; $BODY$ LANGUAGE plpgsql;"
              Access.Execute(_OleDBConnection, sSQL.ToUpper, Me.CommandTimeout, Me.OleDBTransaction, True)
            End If
          End If
        Next
    End Select

    oTriggers = New clsTriggers

    If Not oProgress Is Nothing Then
      With oProgress
        .MinValue = 0
        .MaxValue = oTriggers.Count
        .Value = 0
        .Increment = 1
        .InfoText = "Trigger werden geprüft... Bitte warten..."
        .AllowCancel = False
      End With
    End If

    For i = 0 To oTriggers.Count - 1
      oProgress?.PerformStep()
      Application.DoEvents()
      oTrigger = oTriggers.Trigger(i)
      If oTrigger Is Nothing Then Continue For

      ' Skips triggers that the stored version already contains and triggers meant for another
      ' dialect; Any matches every dialect.
      If OldTableVersion >= oTrigger.TableVersion Then Continue For
      If oTrigger.DBMS <> NORNERIO.MultiBaseCS.Tables.DBMSTables.Any AndAlso oTrigger.DBMS <> DBMS Then Continue For


      ' Bei Oracle werden Trigger als Schema-Objekte behandelt. Das hat den Vorteil,
      ' dass Trigger noch zusätzlich unabhängig von Tabellen gepflegt werden können.
      ' Z.B. können, die in Trigger aufgerufenen Funktionen schneller/können Fehler
      ' schneller korrigiert werden.
      ' Daher wird auf Oracle nicht mehr das DROPPEN des Triggers durchgeführt, sondern
      ' ein CREATE OR REPLACE

      Select Case Me.DBMS
        ' Oracle triggers are always issued with CREATE OR REPLACE, so no existence check or drop
        ' is needed.
        Case Enums.eDBMS.eOracle
          sSQL = "CREATE OR REPLACE TRIGGER  " & oTrigger.Name & " " & oTrigger.SQLStatement
          Access.Execute(_OleDBConnection, sSQL.ToUpper, Me.CommandTimeout, Me.OleDBTransaction, True)

        Case Else
          ' For other dialects, flagged triggers are dropped first and every missing one is
          ' created. SQL Server needs the table in the statement; on PostgreSQL the table is
          ' expected inside SQLStatement.
          If Access.ExistTrigger(_OleDBConnection, oTrigger.TableName, oTrigger.Name, Me.OleDBTransaction) = True AndAlso oTrigger.IsDeleteTriggerOnCheck = True Then
            Access.DeleteTrigger(_OleDBConnection, oTrigger.Name, Me.CommandTimeout, Me.OleDBTransaction)
          End If

          If Access.ExistTrigger(_OleDBConnection, oTrigger.TableName, oTrigger.Name, Me.OleDBTransaction) = False Then
            Select Case DBMS
              Case Enums.eDBMS.eSQLServer
                sSQL = "CREATE TRIGGER " & oTrigger.Name & " ON " &
                       oTrigger.TableName & " " & oTrigger.SQLStatement
                Access.Execute(_OleDBConnection, sSQL, Me.CommandTimeout, Me.OleDBTransaction, True)

              Case Enums.eDBMS.ePostGreSQL
                sSQL = "CREATE TRIGGER " & oTrigger.Name & " " & oTrigger.SQLStatement
                Access.Execute(_OleDBConnection, sSQL.ToUpper, Me.CommandTimeout, Me.OleDBTransaction, True)

            End Select

          End If

      End Select

    Next

    Return 0
  End Function

  ''' <summary>
  ''' Removes objects that the definition list marks as deleted, limited to the given WorkTime;
  ''' CheckDataBase calls it for BeforeCreate, AfterCreate and AfterIndexCreate. It makes six passes
  ''' in a fixed order: constraints, triggers, indexes, views, fields and finally tables, so that
  ''' objects depending on a table or field go before it. Always returns 0.
  ''' </summary>
  Private Function CheckDataBase_DeletedObjects(ByVal oProgress As frmProgress, ByVal OldTableVersion As Integer, ByVal WorkTime As clsDeletedObject.eWorkTime) As Integer
    Dim oDeletedObjects As clsDeletedObjects
    Dim oDeletedObject As clsDeletedObject
    Dim enDeletedObject As clsDeletedObject.eType
    Dim sconstraintname As String

    oDeletedObjects = New clsDeletedObjects

    If Not oProgress Is Nothing Then
      With oProgress
        .MinValue = 0
        .MaxValue = oDeletedObjects.Count
        .Value = 0
        .Increment = 1
        .InfoText = "Gelöschte Objekte werden geprüft... Bitte warten..."
        .AllowCancel = False
      End With
    End If

    ' Emptied so that the existence checks below see the current catalog; entries are then removed
    ' from the caches as objects are dropped.
    Me.ClearObjects()

    'Löschen von Objekten
    For iOrder = 1 To 6
      Select Case iOrder
        Case 1
          enDeletedObject = clsDeletedObject.eType.Constraint
        Case 2
          enDeletedObject = clsDeletedObject.eType.Trigger
        Case 3
          enDeletedObject = clsDeletedObject.eType.Index
        Case 4
          enDeletedObject = clsDeletedObject.eType.View
        Case 5
          enDeletedObject = clsDeletedObject.eType.Field
        Case 6
          enDeletedObject = clsDeletedObject.eType.Table
      End Select
      ' Access and SQL Server skip the view and trigger passes entirely by jumping to SkipProcess.
      Select Case DBMS
        Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer
          Select Case enDeletedObject
            Case clsDeletedObject.eType.View, clsDeletedObject.eType.Trigger
              GoTo SkipProcess
          End Select
      End Select

      For i = 0 To oDeletedObjects.Count - 1
        oDeletedObject = oDeletedObjects.DeletedObject(i)
        If oDeletedObject Is Nothing Then Continue For
        If oDeletedObject.Type <> enDeletedObject Then Continue For
        ' The progress bar advances for each object of the current type before the WorkTime
        ' filter, so it also moves for objects handled in a different call.
        If Not oProgress Is Nothing Then
          oProgress.PerformStep()
          Application.DoEvents()
        End If
        If oDeletedObject.WorkTime <> WorkTime Then Continue For
        ' A definition with TableVersion 0 applies to every database version; any other value
        ' applies only when it is newer than the stored version.
        If OldTableVersion < oDeletedObject.TableVersion OrElse oDeletedObject.TableVersion = 0 Then
          Select Case oDeletedObject.Type
            Case clsDeletedObject.eType.Table
              If oDeletedObject.DBMS = NORNERIO.MultiBaseCS.Tables.DBMSTables.Any Or oDeletedObject.DBMS = DBMS Then
                ' Foreign keys and the primary key are dropped before the table itself; the table
                ' is then removed from the cache so a later ExistTable call reports it as gone.
                If ExistTable(oDeletedObject.Name) = True Then
                  Access.DeleteForeignKey(_OleDBConnection, oDeletedObject.Name, Me.CommandTimeout, Me.OleDBTransaction)
                  Access.DeletePrimaryKey(_OleDBConnection, oDeletedObject.Name, Me.CommandTimeout, Me.OleDBTransaction)
                  Access.DeleteTable(_OleDBConnection, oDeletedObject.Name, Me.CommandTimeout, Me.OleDBTransaction)
                  If Not _DataBase_Tables Is Nothing Then
                    If _DataBase_Tables.Contains(oDeletedObject.Name.ToUpper) Then _DataBase_Tables.Remove(oDeletedObject.Name.ToUpper)
                  End If
                End If
              End If

            Case clsDeletedObject.eType.Field
              If oDeletedObject.DBMS = NORNERIO.MultiBaseCS.Tables.DBMSTables.Any Or oDeletedObject.DBMS = DBMS Then
                ' Cache keys are built with a trimmed, upper-cased field name to match the
                ' "TABLE.FIELD" form of DataBase_Fields.
                If ExistField(oDeletedObject.TableName, oDeletedObject.Name) = True Then
                  Access.DeleteField(_OleDBConnection, oDeletedObject.TableName, oDeletedObject.Name, Me.CommandTimeout, Me.OleDBTransaction)
                  If Not _DataBase_Fields Is Nothing Then
                    If _DataBase_Fields.Contains(oDeletedObject.TableName.ToUpper & "." & oDeletedObject.Name.Trim.ToUpper) Then _DataBase_Fields.Remove(oDeletedObject.TableName.ToUpper & "." & oDeletedObject.Name.Trim.ToUpper)
                  End If
                End If
              End If

            Case clsDeletedObject.eType.Index
              If oDeletedObject.DBMS = NORNERIO.MultiBaseCS.Tables.DBMSTables.Any OrElse oDeletedObject.DBMS = DBMS Then
                Select Case DBMS
                  Case Enums.eDBMS.eOracle
                    ' For index entries Name is a field name. On Oracle an index found on that
                    ' field is dropped under its real name, taken from Access.ExistIndex.
                    ' Otherwise the name that GetIndexName derives from table and field is tried.
                    If ExistIndex(oDeletedObject.TableName, oDeletedObject.Name) = True Then
                      sconstraintname = Access.ExistIndex(_OleDBConnection, oDeletedObject.TableName, oDeletedObject.Name, Me.CommandTimeout, Me.OleDBTransaction, False)
                      Access.DeleteIndex(_OleDBConnection, oDeletedObject.TableName, sconstraintname, Me.CommandTimeout, Me.OleDBTransaction)
                      If Not _DataBase_Indexes Is Nothing Then
                        If _DataBase_Indexes.Contains(oDeletedObject.TableName.ToUpper & "." & oDeletedObject.Name.Trim.ToUpper) Then _DataBase_Indexes.Remove(oDeletedObject.TableName.ToUpper & "." & oDeletedObject.Name.Trim.ToUpper)
                      End If
                    Else
                      sconstraintname = NORNERIO.MultiBaseCS.Tables.clsFunctions.GetIndexName(oDeletedObject.TableName, oDeletedObject.Name).Trim.ToUpper
                      If ExistIndexByName(oDeletedObject.TableName, sconstraintname) = True Then
                        Access.DeleteIndex(_OleDBConnection, oDeletedObject.TableName, sconstraintname, Me.CommandTimeout, Me.OleDBTransaction)
                      End If

                    End If
                  ' PostgreSQL only tries the derived index name, upper-cased, and drops the index
                  ' if it exists.
                  Case Enums.eDBMS.ePostGreSQL
                    sconstraintname = NORNERIO.MultiBaseCS.Tables.clsFunctions.GetIndexName(oDeletedObject.TableName, oDeletedObject.Name).Trim.ToUpper
                    If ExistIndexByName(oDeletedObject.TableName, sconstraintname) = True Then
                      Access.DeleteIndex(_OleDBConnection, oDeletedObject.TableName, sconstraintname, Me.CommandTimeout, Me.OleDBTransaction)
                    End If

                  ' Other dialects first look for an index on a field of that name; failing that,
                  ' Name is taken as the index name itself.
                  Case Else
                    If ExistIndex(oDeletedObject.TableName, oDeletedObject.Name) = True Then
                      sconstraintname = Access.ExistIndex(_OleDBConnection, oDeletedObject.TableName, oDeletedObject.Name, Me.CommandTimeout, Me.OleDBTransaction, False)
                      Access.DeleteIndex(_OleDBConnection, oDeletedObject.TableName, sconstraintname, Me.CommandTimeout, Me.OleDBTransaction)
                      If Not _DataBase_Indexes Is Nothing Then
                        If _DataBase_Indexes.Contains(oDeletedObject.TableName.ToUpper & "." & oDeletedObject.Name.Trim.ToUpper) Then _DataBase_Indexes.Remove(oDeletedObject.TableName.ToUpper & "." & oDeletedObject.Name.Trim.ToUpper)
                      End If
                    Else
                      If ExistIndexByName(oDeletedObject.TableName, oDeletedObject.Name) = True Then
                        Access.DeleteIndex(_OleDBConnection, oDeletedObject.TableName, oDeletedObject.Name, Me.CommandTimeout, Me.OleDBTransaction)
                      End If
                    End If
                End Select
              End If

            Case clsDeletedObject.eType.Trigger
              Select Case DBMS
                Case Enums.eDBMS.eAccess

                Case Else
                  If oDeletedObject.DBMS = NORNERIO.MultiBaseCS.Tables.DBMSTables.Any Or oDeletedObject.DBMS = DBMS Then
                    ' The trigger is disabled before it is dropped; Access skips this branch
                    ' because its case is empty.
                    If Access.ExistTrigger(_OleDBConnection, oDeletedObject.TableName, oDeletedObject.Name, Me.OleDBTransaction) = True Then
                      Access.DisableTrigger(_OleDBConnection, oDeletedObject.TableName, oDeletedObject.Name, Me.CommandTimeout, Me.OleDBTransaction)
                      Access.DeleteTrigger(_OleDBConnection, oDeletedObject.Name, Me.CommandTimeout, Me.OleDBTransaction)
                    End If
                  End If
              End Select

            Case clsDeletedObject.eType.View
              If oDeletedObject.DBMS = NORNERIO.MultiBaseCS.Tables.DBMSTables.Any Or oDeletedObject.DBMS = DBMS Then
                ' The view check passes Nothing as transaction, unlike the drop that follows.
                If Access.ExistView(_OleDBConnection, oDeletedObject.Name, Nothing) = True Then
                  Access.DeleteView(_OleDBConnection, oDeletedObject.Name, Me.CommandTimeout, Me.OleDBTransaction)
                End If
              End If
            Case clsDeletedObject.eType.Constraint
              If oDeletedObject.DBMS = NORNERIO.MultiBaseCS.Tables.DBMSTables.Any Or oDeletedObject.DBMS = DBMS Then
                If Access.ExistConstraint(_OleDBConnection, oDeletedObject.TableName, oDeletedObject.Name, Me.OleDBTransaction) = True Then
                  Access.DeleteConstraint(_OleDBConnection, oDeletedObject.TableName, oDeletedObject.Name, Me.CommandTimeout, Me.OleDBTransaction)
                End If
              End If
          End Select
        End If
      Next
' Target of the GoTo that skips the view and trigger passes on Access and SQL Server.
SkipProcess:
    Next

    Return 0
  End Function

  ''' <summary>
  ''' Runs the versioned SQL statements for the given WorkTime; CheckDataBase calls it at four
  ''' points of the update. A statement runs only when it is newer than the stored version, meant
  ''' for any dialect or the current one, and its table, if named, exists. The scalar result is not
  ''' used, and the method always returns 0.
  ''' </summary>
  Private Function CheckDataBase_SQLStatements(ByVal oProgress As frmProgress, ByVal OldTableVersion As Integer, ByVal WorkTime As clsSQLStatement.eWorkTime) As Integer
    Dim oSQLStatements As clsSQLStatements
    Dim oSQLStatement As clsSQLStatement
    Dim objResult As Object

    oSQLStatements = New clsSQLStatements

    If Not oProgress Is Nothing Then
      With oProgress
        .MinValue = 0
        .MaxValue = oSQLStatements.Count
        .Value = 0
        .Increment = 1
        .InfoText = "Datenbankfunktionen werden ausgeführt... Bitte warten..."
        .AllowCancel = False
      End With
    End If

    For i = 0 To oSQLStatements.Count - 1
      oProgress?.PerformStep()
      Application.DoEvents()
      oSQLStatement = oSQLStatements.SQLStatement(i)
      If oSQLStatement Is Nothing Then Continue For

      If oSQLStatement.WorkTime <> WorkTime Then Continue For

      If OldTableVersion < oSQLStatement.TableVersion Then
        If oSQLStatement.DBMS = NORNERIO.MultiBaseCS.Tables.DBMSTables.Any Or oSQLStatement.DBMS = DBMS Then
          If oSQLStatement.TableName <> "" Then
            ' This existence check passes Nothing as transaction, so a table created earlier in
            ' the same open transaction may not be visible to it.
            If Access.ExistTable(_OleDBConnection, oSQLStatement.TableName, Nothing, False) = False Then
              Continue For
            End If
          End If
          objResult = Access.ExecuteScalar(_OleDBConnection, oSQLStatement.SQLStatement, Me.CommandTimeout, Me.OleDBTransaction, True)
        End If
      End If
    Next

    Return 0

  End Function

  ''' <summary>
  ''' Adds versioned foreign-key constraints that the database does not have yet, without cascade
  ''' options. Access returns at once. SQL Server and Oracle each get a case, and Oracle's statement
  ''' is upper-cased; on PostgreSQL no statement is built, so nothing is added there. There is no
  ''' return code.
  ''' </summary>
  Private Sub CheckDataBase_Contraints(ByVal oProgress As frmProgress, ByVal OldTableVersion As Integer)
    Dim oConstraints As clsConstraints
    Dim oConstraint As clsConstraint
    Dim sSQL As String

    Select Case DBMS
      Case Enums.eDBMS.eAccess
        Exit Sub
    End Select

    oConstraints = New clsConstraints

    If Not oProgress Is Nothing Then
      With oProgress
        .MinValue = 0
        .MaxValue = oConstraints.Count
        .Value = 0
        .Increment = 1
        .InfoText = "Tabellenverbindungen werden geprüft... Bitte warten..."
        .AllowCancel = False
      End With
    End If

    For i = 0 To oConstraints.Count - 1
      If Not oProgress Is Nothing Then
        oProgress.PerformStep()
      End If
      oConstraint = oConstraints.Constraint(i)
      If oConstraint Is Nothing Then Continue For

      If OldTableVersion < oConstraint.TableVersion Then
        If Access.ExistConstraint(_OleDBConnection, oConstraint.ForeignTableName, oConstraint.ConstraintName, Me.OleDBTransaction) = False Then
          Select Case DBMS
            Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
              sSQL = "ALTER TABLE " & oConstraint.ForeignTableName &
                     " ADD CONSTRAINT " & oConstraint.ConstraintName &
                     " FOREIGN KEY (" & oConstraint.ForeignFieldName & ")" &
                     " REFERENCES " & oConstraint.PrimaryTableName & "(" & oConstraint.PrimaryFieldName & ")"
              Access.Execute(_OleDBConnection, sSQL, Me.CommandTimeout, Me.OleDBTransaction, True)
              '#####################################################################################
            Case Enums.eDBMS.eOracle
              sSQL = "ALTER TABLE " & oConstraint.ForeignTableName &
                     " ADD CONSTRAINT " & oConstraint.ConstraintName &
                     " FOREIGN KEY (" & oConstraint.ForeignFieldName & ")" &
                     " REFERENCES " & oConstraint.PrimaryTableName & "(" & oConstraint.PrimaryFieldName & ")"
              Access.Execute(_OleDBConnection, sSQL.ToUpper, Me.CommandTimeout, Me.OleDBTransaction, True)

          End Select
        End If
      End If
    Next

  End Sub

  ''' <summary>
  ''' Only on SQL Server: makes sure every field that has a DefaultValue and is not flagged
  ''' ExcludeIndex has a database default, and fills NULL values with it. Fields of tables marked as
  ''' reference tables are skipped. The first loop only counts the qualifying fields to size the
  ''' progress bar. Always returns 0.
  ''' </summary>
  Private Function CheckDataBase_StandardValues(ByVal oTables As clsTables, ByVal oProgress As frmProgress) As Integer
    Dim oFields As clsFields
    Dim lngCount As Integer = 0


    If Not DBMS = Enums.eDBMS.eSQLServer Then Return 0

    For i = 0 To oTables.Count - 1
      If Not oTables.Table(i).IsReferenzDBTable = True Then
        oFields = oTables.Table(i).Fields
        For j = 0 To oFields.Count - 1
          If oFields.Field(j).DefaultValue.Trim = "" Then
            Continue For
          End If
          If oFields.Field(j).ExcludeIndex = True Then
            Continue For
          End If
          lngCount += 1
        Next
      End If
    Next

    If Not oProgress Is Nothing Then
      With oProgress
        .MinValue = 0
        .MaxValue = lngCount
        .Value = 0
        .Increment = 1
        .InfoText = "Standardwerte werden geprüft... Bitte warten..."
        .AllowCancel = False
      End With
    End If

    For i = 0 To oTables.Count - 1
      'Initiale Stadardwerte setzen (nur in Tabellen, die nicht als Referenz benutzt werden)
      If oTables.Table(i).IsReferenzDBTable = False Then
        oFields = oTables.Table(i).Fields
        For j = 0 To oFields.Count - 1
          If oFields.Field(j).DefaultValue.Trim = "" Then
            Continue For
          End If
          If oFields.Field(j).ExcludeIndex = True Then
            Continue For
          End If
          If Not oProgress Is Nothing Then
            oProgress.PerformStep()
            Application.DoEvents()
          End If

          ' A default constraint is added only when ExistDefaultValue returns an empty string.
          If Access.ExistDefaultValue(_OleDBConnection, oTables.Table(i).TableName, oFields.Field(j).FieldName, Me.CommandTimeout, Me.OleDBTransaction) = "" Then
            Access.SetDefaultFieldValue(_OleDBConnection, oTables.Table(i).TableName, oFields.Field(j).FieldName, oFields.Field(j).DefaultValue,
                                        Me.CommandTimeout, Me.OleDBTransaction)
          End If

          ' lngCount is reused to hold the number of NULL rows in the current column; an empty
          ' column moves on to the next field.
          lngCount = Access.DCount(_OleDBConnection, "*", oTables.Table(i).TableName, oFields.Field(j).FieldName & " IS NULL",
                                   Me.CommandTimeout, Me.OleDBTransaction, True)

          If lngCount = 0 Then Continue For

          If Not oProgress Is Nothing Then
            ' Above 100000 NULL rows the form shows a footer naming the column being filled;
            ' smaller columns hide it again.
            If lngCount > 100000 Then
              With oProgress
                .FooterText = "Aktualisiere Werte: " & oTables.Table(i).TableName & "." & oFields.Field(j).FieldName
                .IsShowFooterText = True
              End With
            Else
              oProgress.IsShowFooterText = False
            End If
          End If

          ' Booleans and integer types such as Int32 and Int64 are written without quotes, and
          ' strings are wrapped in single quotes. The update works in batches of 25000 rows; other
          ' types are left NULL.
          Select Case oFields.Field(j).DataType.FullName.ToLower.Trim
            Case "system.boolean"
              Access.UpdateFieldValue(_OleDBConnection, oTables.Table(i).TableName, oFields.Field(j).FieldName, oFields.Field(j).DefaultValue,
                                      oFields.Field(j).FieldName & " IS NULL", 25000, Me.CommandTimeout, Me.OleDBTransaction, Nothing, True)

            Case "system.integer", "system.int", "system.int32", "system.int64"
              Access.UpdateFieldValue(_OleDBConnection, oTables.Table(i).TableName, oFields.Field(j).FieldName, oFields.Field(j).DefaultValue,
                                      oFields.Field(j).FieldName & " IS NULL", 25000, Me.CommandTimeout, Me.OleDBTransaction, Nothing, True)

            Case "system.string"
              Access.UpdateFieldValue(_OleDBConnection,
                                      oTables.Table(i).TableName, oFields.Field(j).FieldName, "'" & oFields.Field(j).DefaultValue & "'",
                                      oFields.Field(j).FieldName & " IS NULL", 25000, Me.CommandTimeout, Me.OleDBTransaction, Nothing, True)
          End Select
        Next
      End If
    Next

    If Not oProgress Is Nothing Then
      oProgress.IsShowFooterText = False
    End If

    Return 0
  End Function

  ''' <summary>
  ''' Runs one fixed data update for databases whose stored version is below 333. FormatBoolean
  ''' writes True in the connection's dialect. The result of Execute is returned, and CheckDataBase
  ''' treats only a negative value as failure.
  ''' </summary>
  Private Function CheckDataBase_SpecialFunctions(ByVal OldTableVersion As Integer) As Integer
    Dim lngRet As Integer

    lngRet = 0

    If OldTableVersion < 333 Then
      lngRet = Access.Execute(_OleDBConnection, "UPDATE tblArten SET Flag_DownloadQuery=" & Standard.Components.clsGlobalFunctions.FormatBoolean(True, Me._OleDBConnection) & " WHERE ID_Gruppe=42 AND ID_Artentyp >= 140", Me.CommandTimeout, Me.OleDBTransaction, True)
    End If

    Return lngRet

  End Function
#End Region

#Region "Überladene Methoden"
  ''' <summary>
  ''' Creates missing field indexes and multi-indexes without touching the table structure and
  ''' without a transaction. It returns True at once when Parameter already reports indexes. It
  ''' always shows a progress form and closes it on every exit path; a negative step result gives
  ''' False.
  ''' </summary>
  Public Function CheckIndexes(ByVal IsNewDataBase As Boolean, ByVal Schema As String) As Boolean
    Dim lngRet As Integer
    Dim oProgress As frmProgress
    Dim oTables As clsTables

    If Parameter.HasIndexes = True Then Return True

    oTables = New clsTables
    oProgress = New frmProgress(False, "Datenbankwartung")
    oProgress.Show(Me.MainWindow)

    lngRet = Me.CheckDataBase_FieldIndexes(oTables, oProgress, IsNewDataBase, Schema)
    If lngRet < 0 Then
      oProgress.CloseProgress()
      oProgress.Dispose()
      Return False
    End If

    ' 200 is passed as the old version, so only multi-index definitions with TableVersion above
    ' 200 are considered.
    lngRet = Me.CheckDataBase_MultiIndexes(oProgress, 200, IsNewDataBase, Schema)
    If lngRet < 0 Then
      oProgress.CloseProgress()
      oProgress.Dispose()
      Return False
    End If

    If Not oProgress Is Nothing Then
      oProgress.CloseProgress()
      oProgress.Dispose()
      oProgress = Nothing
    End If

    Return True

  End Function

  ''' <summary>
  ''' Runs the complete structure update and returns -1 when the database is not recognised or the
  ''' Access rename fails, 1 when nothing is due or all steps succeeded, and a step's negative code
  ''' on failure. Steps run in a fixed order: early deletions and scripts, structure, later
  ''' deletions and scripts, field and multi-indexes, views, triggers, constraints, scripts, special
  ''' functions, defaults, scripts and final index deletions. Any exception is wrapped with the
  ''' original as inner exception; the Finally block always re-enables the locks, restores the
  ''' Access file name and rolls back an open transaction.
  ''' </summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Reliability", "CA2000:DisposeObjectsBeforeLosingScope")>
  Public Function CheckDataBase(ByVal bCheckIndexes As Boolean, ByVal UseTransaction As Boolean, ByVal IsNewDataBase As Boolean, ByVal ShowProgress As Boolean) As Integer
    Dim oProgress As frmProgress = Nothing
    Dim blnExecuteTableUpdate As Boolean = False
    Dim blnExecuteIndexUpdate As Boolean = False
    Dim lngOldTableVersion As Integer
    Dim lngRet As Integer
    Dim blnTransactionHandled As Boolean = False
    Dim sSource As String = ""
    Dim sTarget As String = ""
    Try
      ' State and Open are late-bound on the Object-typed connection, which works because of
      ' Option Strict Off.
      If _OleDBConnection.State <> ConnectionState.Open Then _OleDBConnection.Open()
      If Not IsMultiBaseCSDataBase AndAlso Not IsMultiBaseCSHomeDataBase Then Return -1

      ' Read before any change; every step compares its definitions against this old version,
      ' never against the updated one.
      lngOldTableVersion = Me.Parameter.TableVersion

      Select Case DBMS
        ' For Access the database file is renamed while it is worked on. The "<name>.mbcs" part of
        ' the path is replaced by a new GUID plus ".mdb", e.g. "Birds.mbcs" becomes "<guid>.mdb".
        ' A path without that ending leaves sTarget equal to sSource and skips the rename. The
        ' Finally block renames the file back.
        Case Enums.eDBMS.eAccess
          ' Backup der Datenbank erstellen
          Dim acc As OleDb.OleDbConnection = TryCast(_OleDBConnection, OleDb.OleDbConnection)
          If acc Is Nothing Then Return -1
          sSource = acc.DataSource
          sTarget = sSource.Replace(System.IO.Path.GetFileNameWithoutExtension(sSource) &
                                    ".mbcs", System.Guid.NewGuid().ToString & ".mdb")
          If sTarget.Trim <> sSource.Trim Then
            ' The connection is closed first, because the open file cannot be renamed.
            Access.CloseConnection(_OleDBConnection, True)
            Rename(sSource, sTarget)
            'die Datei darf nicht existieren
            If System.IO.File.Exists(sTarget) = False Then
              ' If no file exists under the new name, the original connection is reopened and the
              ' check ends with -1.
              Access.OpenConnection(_OleDBConnection)
              Return -1
            End If
            ' A new connection object is opened on the renamed file and announced via
            ' ConnectionChanged.
            _OleDBConnection = Access.ConnectDataBase_File(sTarget, "", False, False)
            Access.OpenConnection(_OleDBConnection)
            '#############################################################################################################
            'Event informieren
            RaiseEvent ConnectionChanged(_OleDBConnection)
            '#############################################################################################################
          End If
      End Select

      ' The target version comes from this table list, not from ApplicationTableVersion; a
      ' structure update runs only when the stored version is below clsTabs.TableVersion.
      Dim clsTabs As New clsTables

      'DataBase-Version updaten
      If lngOldTableVersion < clsTabs.TableVersion Then
        blnExecuteTableUpdate = True
      End If

      ' Indexes are checked only when the caller asks for it and the database either has never
      ' been indexed or is about to get a structure update.
      If bCheckIndexes = True And (Me.Parameter.HasIndexes = False Or blnExecuteTableUpdate = True) Then
        blnExecuteIndexUpdate = True
      End If

      'Sind alle Versionsnummern aktuell, ist kein Update erforderlich
      If blnExecuteTableUpdate = False And blnExecuteIndexUpdate = False Then
        ' Nothing is due, so no transaction is opened; the Finally block still runs, re-enabling
        ' the locks and restoring a renamed Access file.
        Return 1
      End If

      If UseTransaction = True Then
        'Folgender Event-Code ist dafür da, um eine Transaktion zu unterdrücken
        'wenn die Datenbank am Standort geteilt liegt (da dann im direkten Zugriff, da die Datenbank kopiert
        'wird und nur lokal ohne Netzwerkumgebung, da in ihr Bedienpunkte ausgeblendet werden).

        blnTransactionHandled = False

        ' sSource equals sTarget for every non-Access database, where both stay blank, and for an
        ' Access file that was not renamed; only then may the host handle the transaction through
        ' BeginTransaction.
        If sSource = sTarget Then
          'Backup und Ausblenden der Bedienpunkte
          RaiseEvent BeginTransaction(blnTransactionHandled)
        End If

        ' If the host did not take over, the class opens its own transaction; Parameter and every
        ' Access call below run inside it.
        If blnTransactionHandled = False Then
          Me.OleDBTransaction = Access.BeginTransaction(_OleDBConnection)
        End If
      End If

      ' The schema name is given a trailing dot so it can be put directly in front of table names,
      ' e.g. "dbo" becomes "dbo.".
      Dim sSchema As String = Standard.Components.clsGlobalFunctions.NZ(Access.GetSchemaName(_OleDBConnection, "MultiBaseCS", Me.OleDBTransaction), "")
      If sSchema.Trim <> "" Then sSchema &= "."

      ' The four entity locks are disabled for the whole run and re-enabled in Finally on every
      ' exit path, including the early return of 1.
      Functions.Disable_Lock(_OleDBConnection, clsEnums.eLockEntity.Beobachtungen, Me.CommandTimeout, Me.OleDBTransaction, True)
      Functions.Disable_Lock(_OleDBConnection, clsEnums.eLockEntity.OrteUndGebiete, Me.CommandTimeout, Me.OleDBTransaction, True)
      Functions.Disable_Lock(_OleDBConnection, clsEnums.eLockEntity.Herkunft, Me.CommandTimeout, Me.OleDBTransaction, True)
      Functions.Disable_Lock(_OleDBConnection, clsEnums.eLockEntity.Beobachter, Me.CommandTimeout, Me.OleDBTransaction, True)

      ' One progress form is shared by all steps; each step sets its own range and text.
      If ShowProgress = True Then
        oProgress = New frmProgress(False, "Datenbankwartung")
        oProgress.Show(Me.MainWindow)
      End If

      'Tabellenstruktur ext. und int. prüfen/anpassen
      If blnExecuteTableUpdate = True Then
        ' d) Tabellen löschen
        If Not IsNewDataBase Then
          ' A new database has nothing to delete yet, so the BeforeCreate deletions and the
          ' BeforeTableStructure scripts run only for existing databases.
          lngRet = Me.CheckDataBase_DeletedObjects(oProgress, lngOldTableVersion, clsDeletedObject.eWorkTime.BeforeCreate)
          If lngRet < 0 Then Return lngRet
        End If

        ' c) Stored Procedures und Funktionen löschen/anlegen
        ' k) Datenbankfunktionen ausführen
        ' q) Sichten löschen                  und
        ' t) Stored Procedures und Funktionen löschen/anlegen
        If Not IsNewDataBase Then
          lngRet = Me.CheckDataBase_SQLStatements(oProgress, lngOldTableVersion, clsSQLStatement.eWorkTime.BeforeTableStructure)
          If lngRet < 0 Then Return lngRet
        End If

        ' Tabellen anlegen
        lngRet = Me.CheckDataBase_TableStructure(clsTabs, oProgress, sSchema)
        ' Creating missing tables and fields must precede the AfterCreate deletions and the index
        ' steps, which expect the new columns to exist.
        If lngRet < 0 Then Return lngRet
      End If

      ' AfterCreate deletions and AfterTableStructure scripts run for new and existing databases
      ' alike.
      If blnExecuteTableUpdate = True Then
        ' h) gelöschte Felder, Verbindungen etc. löschen
        lngRet = Me.CheckDataBase_DeletedObjects(oProgress, lngOldTableVersion, clsDeletedObject.eWorkTime.AfterCreate)
        If lngRet < 0 Then Return lngRet

        ' k) Datenbankfunktionen ausführen
        lngRet = Me.CheckDataBase_SQLStatements(oProgress, lngOldTableVersion, clsSQLStatement.eWorkTime.AfterTableStructure)
        If lngRet < 0 Then Return lngRet
      End If

      ' Field indexes are rebuilt before the multi-indexes, and HasIndexes is set once the field
      ' index step succeeds.
      If blnExecuteIndexUpdate = True Then
        'Felder-Indizes aktualisieren
        lngRet = Me.CheckDataBase_FieldIndexes(clsTabs, oProgress, IsNewDataBase, sSchema)
        If lngRet < 0 Then Return lngRet
        Me.Parameter.HasIndexes = True
      End If

      ' Multi-indexes use the stored old version, so only definitions newer than it are created.
      If blnExecuteIndexUpdate = True Then
        'Multi-Indizes aktualisieren
        lngRet = Me.CheckDataBase_MultiIndexes(oProgress, lngOldTableVersion, IsNewDataBase, sSchema)
        If lngRet < 0 Then Return lngRet
      End If

      ' Views and then triggers are created only after the tables, fields and indexes they refer
      ' to are in place.
      If blnExecuteTableUpdate = True Then
        'Sichten aktualisieren
        lngRet = Me.CheckDataBase_Views(oProgress, lngOldTableVersion)
        If lngRet < 0 Then Return lngRet
      End If

      If blnExecuteTableUpdate = True Then
        'Trigger aktualisieren
        lngRet = Me.CheckDataBase_Triggers(oProgress, lngOldTableVersion)
        If lngRet < 0 Then Return lngRet
      End If

      ' Constraints have no return code, so this step cannot abort the run.
      If blnExecuteTableUpdate = True Then
        'Constraints aktualisieren
        Me.CheckDataBase_Contraints(oProgress, lngOldTableVersion)
      End If

      ' BeforeSpecialFunctions scripts, special functions, default values and
      ' AfterSpecialFunctions scripts follow in this order.
      If blnExecuteTableUpdate = True Then
        'q) Datenbankfunktionen ausführen
        lngRet = Me.CheckDataBase_SQLStatements(oProgress, lngOldTableVersion, clsSQLStatement.eWorkTime.BeforeSpecialFunctions)
        If lngRet < 0 Then Return lngRet
      End If

      If blnExecuteTableUpdate = True Then
        'Spezielle Funktionen
        lngRet = Me.CheckDataBase_SpecialFunctions(lngOldTableVersion)
        If lngRet < 0 Then Return lngRet
      End If

      If blnExecuteTableUpdate = True Then
        'Standardwerte
        lngRet = Me.CheckDataBase_StandardValues(clsTabs, oProgress)
        If lngRet < 0 Then Return lngRet
      End If

      If blnExecuteTableUpdate = True Then
        'n) Datenbankfunktionen ausführen
        lngRet = Me.CheckDataBase_SQLStatements(oProgress, lngOldTableVersion, clsSQLStatement.eWorkTime.AfterSpecialFunctions)
        If lngRet < 0 Then Return lngRet
      End If

      ' A last pass of AfterIndexCreate deletions runs after all other steps.
      If blnExecuteTableUpdate = True Then
        'g) gelöschte Indexe noch einmal löschen
        lngRet = Me.CheckDataBase_DeletedObjects(oProgress, lngOldTableVersion, clsDeletedObject.eWorkTime.AfterIndexCreate)
        If lngRet < 0 Then Return lngRet
      End If

      'Tableversion updaten
      Me.Parameter.TableVersion = clsTabs.TableVersion

      ' Just before this block the new version from clsTabs has been written through Parameter,
      ' inside the same transaction, so it is kept or discarded together with the structural
      ' changes. A transaction the class opened itself is committed and then set to Nothing, so
      ' the rollback in Finally finds nothing to undo.
      If UseTransaction = True Then
        If Not Me.OleDBTransaction Is Nothing Then
          If sSource = sTarget Then
            'ggf. Bedienpunkt wieder einblenden
            RaiseEvent CommitTransaction(blnTransactionHandled)
          End If
          If blnTransactionHandled = False Then
            Access.Commit(Me.OleDBTransaction)
            Me.OleDBTransaction = Nothing
          End If
        End If
      End If

      Return 1

    Catch ex As Exception
      ' The original exception is kept as InnerException under a general failure message.
      Throw New Exception("Die Prüfung der Datenstruktur war nicht erfolgreich.", ex)

    Finally
      ' Runs on every exit, before the rollback below; after a failure the lock calls therefore
      ' still use the open transaction.
      Me.Functions.Enable_Lock(_OleDBConnection, clsEnums.eLockEntity.OrteUndGebiete, Me.CommandTimeout, Me.OleDBTransaction, True)
      Me.Functions.Enable_Lock(_OleDBConnection, clsEnums.eLockEntity.Beobachtungen, Me.CommandTimeout, Me.OleDBTransaction, True)
      Me.Functions.Enable_Lock(_OleDBConnection, clsEnums.eLockEntity.Herkunft, Me.CommandTimeout, Me.OleDBTransaction, True)
      Me.Functions.Enable_Lock(_OleDBConnection, clsEnums.eLockEntity.Beobachter, Me.CommandTimeout, Me.OleDBTransaction, True)

      ' For non-Access databases both names are blank and this is skipped. Otherwise the file is
      ' renamed back to its original name and reopened, and ConnectionChanged is raised a second
      ' time.
      If sTarget.Trim <> sSource Then
        If System.IO.File.Exists(sTarget) = True Then
          Access.CloseConnection(_OleDBConnection, True)
          Rename(sTarget, sSource)
          If System.IO.File.Exists(sSource) = True Then
            _OleDBConnection = Access.ConnectDataBase_File(sSource, "", False, False)
            Access.OpenConnection(_OleDBConnection)
            '#############################################################################################################
            'Event informieren
            RaiseEvent ConnectionChanged(_OleDBConnection)
            '#############################################################################################################
          End If
        End If
      End If

      ' A transaction still set here means the run did not reach the commit. The host is offered
      ' RollbackTransaction regardless of the Access rename, and the class rolls back itself only
      ' if the host did not handle it.
      If UseTransaction = True Then
        If Not Me.OleDBTransaction Is Nothing Then
          RaiseEvent RollbackTransaction(blnTransactionHandled)
          If blnTransactionHandled = False Then
            Access.Rollback(Me.OleDBTransaction)
            Me.OleDBTransaction = Nothing
          End If
        End If
      End If

      ' The shared progress form is closed and disposed on every exit path.
      If Not oProgress Is Nothing Then
        oProgress.CloseProgress()
        oProgress.Dispose()
        oProgress = Nothing
      End If
    End Try
  End Function
#End Region

  ''' <summary>
  ''' Private value type holding the integers MTB and MTBQ together with a Raster string.
  ''' </summary>
  Private Structure udtRasterItem
    Public MTB As Integer
    Public MTBQ As Integer
    Public Raster As String
  End Structure

End Class
