' Drops triggers, indexes, primary keys and columns on whichever database the caller's connection
' reaches, choosing the statement by the runtime type of the Connection object. Each method works
' the same way: it casts Connection to one concrete provider class, TryCasts Transaction to that
' provider's transaction class, opens the connection if it is not open, builds a dialect-specific
' DDL string and passes it to Execute. OleDb connections are split further by DBMS, because one
' provider class can reach SQL Server, Oracle or Access. DeleteField and DeletePrimaryKey first
' ask ExistField, ExistIndex, GetPrimaryKeys and DeleteDefaultConstraints what exists, then drop
' dependent objects before the target. Names are concatenated verbatim into the SQL, so callers
' must pass identifiers that are valid in the target dialect.
Option Strict On
Imports NORNERIO.Standard.PDF
#If Framework = "4.6" Then
Imports DevExpress.XtraEditors
#End If
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports Oracle.ManagedDataAccess.Client
Imports MySql.Data.MySqlClient
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses.Common
#If Framework = "2.0" Then
Imports System.Data.Odbc
Imports Microsoft.Win32
#End If
Imports Npgsql
Imports System.Data.SQLite
#If Framework = "2.0" Or Framework = "3.5" Or Framework = "3.5CF" Then
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Common.Strings
#End If
#If Framework = "4.6" Then
Imports System.Security.Cryptography
#End If

Namespace Components
    Partial Public Class clsAccess

#Region "TRIGGER"

        ''' <summary>
        ''' Löscht einen Trigger
        ''' </summary>
        ''' <param name="Connection">Die Connection</param>
        ''' <param name="TriggerName">Der Name de Triggers</param>
        ''' <param name="nCommandTimeout">Timeoutschranke in Sekunden</param>
        ''' <param name="Transaction">Eine Transaktion</param>
        ''' <returns>True erfolgreich / False ungültige Parameter</returns>
        ''' <beschreibung>Löscht einen Trigger</beschreibung>
        Public Function DeleteTrigger(ByVal Connection As Object, ByVal TriggerName As String, Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing) As Boolean
            ' Shared by all branches; each branch assigns it before use.
            Dim strSQL As String

            ' OleDb is provider-neutral, so DBMS(cn) picks the dialect; only SQL Server and Oracle
            ' are handled here.
            If TypeOf Connection Is OleDbConnection Then
                Dim cn As OleDbConnection = CType(Connection, OleDbConnection)
                ' TryCast yields Nothing when no transaction is given or when it belongs to
                ' another provider; that Nothing is passed on to Execute unchanged.
                Dim t As OleDbTransaction = TryCast(Transaction, OleDbTransaction)
                ' The literal 1 is the value of ConnectionState.Open, so this is the same check
                ' DeletePrimaryKey writes with the enum name; any other state triggers Open.
                If cn.State <> 1 Then cn.Open()
                Select Case DBMS(cn)
                    Case eDBMS.eSQLServer
                        strSQL = "DROP TRIGGER " & TriggerName
                        Execute(cn, strSQL, nCommandTimeout, t, True)
                        Return True
                    Case eDBMS.eOracle
                        ' Oracle stores unquoted identifiers in upper case, so the name is
                        ' upper-cased to match what the dictionary holds.
                        strSQL = "DROP TRIGGER " & TriggerName.ToUpper
                        Execute(cn, strSQL, nCommandTimeout, t, True)
                        Return True
                End Select
                ' Reached for any OleDb back end other than SQL Server or Oracle, including
                ' Access; nothing is executed.
                Return False
            ElseIf TypeOf Connection Is SqlConnection Then
                Dim cn As SqlConnection = CType(Connection, SqlConnection)
                Dim t As SqlTransaction = TryCast(Transaction, SqlTransaction)
                If cn.State <> 1 Then cn.Open()
                strSQL = "DROP TRIGGER " & TriggerName
                Execute(cn, strSQL, nCommandTimeout, t, True)
                Return True
            ElseIf TypeOf Connection Is SqlCeConnection Then
                Dim cn As SqlCeConnection = CType(Connection, SqlCeConnection)
                Dim t As SqlCeTransaction = TryCast(Transaction, SqlCeTransaction)
                If cn.State <> 1 Then cn.Open()
                strSQL = "DROP TRIGGER " & TriggerName
                Execute(cn, strSQL, nCommandTimeout, t, True)
                Return True
            ElseIf TypeOf Connection Is OracleConnection Then
                Dim cn As OracleConnection = CType(Connection, OracleConnection)
                Dim t As OracleTransaction = TryCast(Transaction, OracleTransaction)
                If cn.State <> 1 Then cn.Open()
                strSQL = "DROP TRIGGER " & TriggerName.ToUpper
                Execute(cn, strSQL, nCommandTimeout, t, True)
                Return True
            ElseIf TypeOf Connection Is NpgsqlConnection Then
                Dim cn As NpgsqlConnection = CType(Connection, NpgsqlConnection)
                Dim t As NpgsqlTransaction = TryCast(Transaction, NpgsqlTransaction)
                If cn.State <> 1 Then cn.Open()
                ' PostgreSQL's DROP TRIGGER needs the owning table, which the caller does not
                ' supply, so an anonymous DO block looks up every non-internal trigger with this
                ' name in pg_trigger and drops it on each table found. The lookup lowercases the
                ' name because unquoted identifiers fold to lower case: "TrgAudit" matches tgname
                ' 'trgaudit', and the unquoted name in the generated DROP folds the same way. If
                ' no row matches, the loop runs zero times and the method still returns True.
                strSQL = "DO $$ DECLARE r RECORD; BEGIN FOR r IN SELECT tgrelid::regclass AS tbl FROM pg_trigger WHERE NOT tgisinternal AND tgname = '" & TriggerName.ToLower & "' LOOP EXECUTE 'DROP TRIGGER IF EXISTS " & TriggerName & " ON ' || r.tbl::text; END LOOP; END $$"
                Execute(cn, strSQL, nCommandTimeout, t, True)
                Return True
            ElseIf TypeOf Connection Is SQLiteConnection Then
                Dim cn As SQLiteConnection = CType(Connection, SQLiteConnection)
                Dim t As SQLiteTransaction = TryCast(Transaction, SQLiteTransaction)
                If cn.State <> 1 Then cn.Open()
                strSQL = "DROP TRIGGER " & TriggerName
                Execute(cn, strSQL, nCommandTimeout, t, True)
                Return True
            ElseIf TypeOf Connection Is MySqlConnection Then
                Dim cn As MySqlConnection = CType(Connection, MySqlConnection)
                Dim t As MySqlTransaction = TryCast(Transaction, MySqlTransaction)
                If cn.State <> 1 Then cn.Open()
                strSQL = "DROP TRIGGER " & TriggerName
                Execute(cn, strSQL, nCommandTimeout, t, True)
                Return True
            End If
            ' An unrecognised connection type returns False without throwing, unlike DeleteIndex.
            Return False
        End Function


#End Region

#Region "INDEX"

        ''' <summary>
        ''' Löscht einen Index
        ''' </summary>
        ''' <param name="Connection">Die Connection</param>
        ''' <param name="TableName">Der Name der Tabelle</param>
        ''' <param name="IndexName">Der Name des zu löschenden Indexes</param>
        ''' <param name="nCommandTimeout">Timeoutschranke in Sekunden</param>
        ''' <param name="Transaction">optional eine Transaktion</param>
        ''' <beschreibung>Löschen eines Index</beschreibung>
        Public Sub DeleteIndex(ByVal Connection As Object, ByVal TableName As String, ByVal IndexName As String, Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing)
            ' Unlike DeleteTrigger, this reports nothing back and throws for providers it does not
            ' know.
            Dim strSQL As String
            If TypeOf Connection Is OleDbConnection Then
                Dim cn As System.Data.OleDb.OleDbConnection = CType(Connection, OleDbConnection)
                Dim t As OleDbTransaction = TryCast(Transaction, OleDbTransaction)
                If cn.State <> 1 Then cn.Open()
                ' SQL Server and Access both accept DROP INDEX name ON table; Oracle gets a
                ' guarded PL/SQL block; any other OleDb back end falls through and nothing runs.
                Select Case DBMS(cn)
                    Case eDBMS.eSQLServer, eDBMS.eAccess
                        strSQL = "DROP INDEX " & IndexName & " ON " & TableName
                        Execute(cn, strSQL, nCommandTimeout, t, True)
                    Case eDBMS.eOracle
                        ' The PL/SQL block counts matching rows in USER_INDEXES and drops the
                        ' index only when the count is above zero, so a missing index is not an
                        ' error. Only the current schema's indexes are seen, and TableName is not
                        ' used because Oracle index names are unique per schema.
                        strSQL = "DECLARE COUNT_INDEXES INTEGER; " &
                                 "BEGIN " &
                                 "SELECT COUNT(*) INTO COUNT_INDEXES FROM USER_INDEXES WHERE INDEX_NAME = '" & IndexName.ToUpper & "'; " &
                                 "IF COUNT_INDEXES > 0 THEN " &
                                 "EXECUTE IMMEDIATE 'DROP INDEX " & IndexName.ToUpper & "'; " &
                                 "END IF; " &
                                 "END;"
                        ' The block's fixed text is already upper case and the name was
                        ' upper-cased above, so this gives the same statement as the Oracle branch
                        ' further down.
                        Execute(cn, strSQL.ToUpper, nCommandTimeout, t, True)
                End Select
            ElseIf TypeOf Connection Is SqlConnection Then
                Dim cn As SqlConnection = CType(Connection, SqlConnection)
                Dim t As SqlTransaction = TryCast(Transaction, SqlTransaction)
                If cn.State <> 1 Then cn.Open()
                strSQL = "DROP INDEX " & IndexName & " ON " & TableName
                Execute(cn, strSQL, nCommandTimeout, t, True)
            ElseIf TypeOf Connection Is SqlCeConnection Then
                Dim cn As SqlCeConnection = CType(Connection, SqlCeConnection)
                Dim t As SqlCeTransaction = TryCast(Transaction, SqlCeTransaction)
                If cn.State <> 1 Then cn.Open()
                ' SQL Server Compact names the index through its table: TableName "Orders" and
                ' IndexName "IX_Date" give "DROP INDEX Orders.IX_Date".
                strSQL = "DROP INDEX " & TableName & "." & IndexName
                Execute(cn, strSQL, nCommandTimeout, t, True)
            ElseIf TypeOf Connection Is OracleConnection Then
                Dim cn As OracleConnection = CType(Connection, OracleConnection)
                Dim t As OracleTransaction = TryCast(Transaction, OracleTransaction)
                If cn.State <> 1 Then cn.Open()

                strSQL = "DECLARE COUNT_INDEXES INTEGER; " &
                         "BEGIN " &
                         "SELECT COUNT(*) INTO COUNT_INDEXES FROM USER_INDEXES WHERE INDEX_NAME = '" & IndexName.ToUpper & "'; " &
                         "IF COUNT_INDEXES > 0 THEN " &
                         "EXECUTE IMMEDIATE 'DROP INDEX " & IndexName.ToUpper & "'; " &
                         "END IF; " &
                         "END;"
                Execute(cn, strSQL, nCommandTimeout, t, True)
            ElseIf TypeOf Connection Is MySqlConnection Then
                Dim cn As MySqlConnection = CType(Connection, MySqlConnection)
                Dim t As MySqlTransaction = TryCast(Transaction, MySqlTransaction)
                If cn.State <> 1 Then cn.Open()
                strSQL = "DROP INDEX " & IndexName & " ON " & TableName
                Execute(cn, strSQL, nCommandTimeout, t, True)
            ElseIf TypeOf Connection Is NpgsqlConnection Then
                Dim cn As NpgsqlConnection = CType(Connection, NpgsqlConnection)
                Dim t As NpgsqlTransaction = TryCast(Transaction, NpgsqlTransaction)
                If cn.State <> 1 Then cn.Open()
                ' PostgreSQL index names are schema-wide, so TableName is not needed. IF EXISTS
                ' makes a missing index a no-op, and CASCADE also drops objects that depend on the
                ' index.
                strSQL = "DROP INDEX IF EXISTS " & IndexName & " CASCADE"
                Execute(cn, strSQL, nCommandTimeout, t, True)
            ElseIf TypeOf Connection Is SQLiteConnection Then
                Dim cn As SQLiteConnection = CType(Connection, SQLiteConnection)
                Dim t As SQLiteTransaction = TryCast(Transaction, SQLiteTransaction)
                If cn.State <> 1 Then cn.Open()
                ' SQLite identifies the index by name alone; without IF EXISTS the statement fails
                ' when the index does not exist.
                strSQL = "DROP INDEX " & IndexName
                Execute(cn, strSQL, nCommandTimeout, t, True)
            Else
                ' Every provider not matched above ends here, so callers learn about an
                ' unsupported connection instead of getting a silent no-op.
                Throw New NotImplementedException("Dieses Datenbanksystem wird nicht unterstützt.")
            End If
        End Sub

#End Region

#Region "PRIMARYKEY"

        ''' <summary>
        ''' Löscht aus einer Tabelle den Primar Key
        ''' </summary>
        ''' <param name="Connection">Die Connection</param>
        ''' <param name="TableName">Der Name der Tabelle</param>
        ''' <param name="nCommandTimeout">Timeoutschranke in Sekunden</param>
        ''' <param name="Transaction">Die Trasaktion in der eingebunden wird</param>
        ''' <returns>True: gelöscht / False: Parameter falsch</returns>
        ''' <beschreibung>Löscht aus einer Tabelle den Primary Key</beschreibung>
        Public Function DeletePrimaryKey(ByVal Connection As Object, ByVal TableName As String, Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing) As Boolean
            ' GetPrimaryKeys supplies the constraint names to drop; when it returns none, no
            ' statement runs and the method still returns True.
            Dim strSQL As String

            If TypeOf Connection Is OleDbConnection Then
                Dim cn As OleDbConnection = CType(Connection, OleDbConnection)
                Dim t As OleDbTransaction = TryCast(Transaction, OleDbTransaction)
                If cn.State <> ConnectionState.Open Then cn.Open()
                ' Passes the untyped Connection rather than cn; it is the same instance.
                Select Case DBMS(Connection)
                    Case eDBMS.eSQLServer
                        ' SQL Server removes a primary key as a named constraint, so each name
                        ' returned is dropped through ALTER TABLE.
                        For Each Name As String In GetPrimaryKeys(cn, TableName, nCommandTimeout, t)
                            strSQL = "ALTER TABLE " & TableName & " DROP CONSTRAINT " & Name
                            Execute(cn, strSQL, nCommandTimeout, t, True)
                        Next
                        Return True
                    Case eDBMS.eAccess
                        For Each Name As String In GetPrimaryKeys(cn, TableName, nCommandTimeout, t)
                            ' Access treats the primary key as an index, so it is removed with
                            ' DROP INDEX on the table instead of a constraint drop.
                            strSQL = "DROP INDEX " & Name & " ON " & TableName
                            Execute(cn, strSQL, nCommandTimeout, t, True)
                        Next
                        Return True
                    Case eDBMS.eOracle
                        For Each Name As String In GetPrimaryKeys(cn, TableName, nCommandTimeout, t)
                            ' Both table and constraint names are upper-cased to match Oracle's
                            ' stored form of unquoted identifiers.
                            strSQL = "ALTER TABLE " & TableName.ToUpper & " DROP CONSTRAINT " & Name.ToUpper
                            Execute(cn, strSQL, nCommandTimeout, t, True)
                        Next
                        Return True
                End Select
                ' Any other OleDb back end is reported as unsupported with False.
                Return False
            ElseIf TypeOf Connection Is SqlConnection Then
                Dim cn As SqlConnection = CType(Connection, SqlConnection)
                Dim t As SqlTransaction = TryCast(Transaction, SqlTransaction)
                If cn.State <> 1 Then cn.Open()
                For Each Name As String In GetPrimaryKeys(cn, TableName, nCommandTimeout, t)
                    strSQL = "ALTER TABLE " & TableName & " DROP CONSTRAINT " & Name
                    Execute(cn, strSQL, nCommandTimeout, t, True)
                Next
                Return True
            ElseIf TypeOf Connection Is SqlCeConnection Then
                Dim cn As SqlCeConnection = CType(Connection, SqlCeConnection)
                Dim t As SqlCeTransaction = TryCast(Transaction, SqlCeTransaction)
                If cn.State <> ConnectionState.Open Then cn.Open()
                For Each Name As String In GetPrimaryKeys(cn, TableName, nCommandTimeout, t)
                    ' SQL Server Compact uses the same constraint syntax as SQL Server.
                    strSQL = "ALTER TABLE " & TableName & " DROP CONSTRAINT " & Name
                    Execute(cn, strSQL, nCommandTimeout, t, True)
                Next
                Return True
            ElseIf TypeOf Connection Is OracleConnection Then
                Dim cn As OracleConnection = CType(Connection, OracleConnection)
                Dim t As OracleTransaction = TryCast(Transaction, OracleTransaction)
                If cn.State <> 1 Then cn.Open()
                For Each Name As String In GetPrimaryKeys(cn, TableName, nCommandTimeout, t)
                    strSQL = "ALTER TABLE " & TableName.ToUpper & " DROP CONSTRAINT " & Name.ToUpper
                    Execute(cn, strSQL, nCommandTimeout, t, True)
                Next
                Return True
            ElseIf TypeOf Connection Is NpgsqlConnection Then
                Dim cn As NpgsqlConnection = CType(Connection, NpgsqlConnection)
                Dim t As NpgsqlTransaction = TryCast(Transaction, NpgsqlTransaction)
                If cn.State <> 1 Then cn.Open()
                For Each Name As String In GetPrimaryKeys(cn, TableName, nCommandTimeout, t)
                    ' IF EXISTS keeps a name that has already gone from raising an error.
                    strSQL = "ALTER TABLE " & TableName & " DROP CONSTRAINT IF EXISTS " & Name
                    Execute(cn, strSQL, nCommandTimeout, t, True)
                Next
                Return True
            ElseIf TypeOf Connection Is SQLiteConnection Then
                Dim cn As SQLiteConnection = CType(Connection, SQLiteConnection)
                Dim t As SQLiteTransaction = TryCast(Transaction, SQLiteTransaction)
                If cn.State <> 1 Then cn.Open()
                For Each Name As String In GetPrimaryKeys(cn, TableName, nCommandTimeout, t)
                    strSQL = "ALTER TABLE " & TableName & " DROP CONSTRAINT IF EXISTS " & Name
                    Execute(cn, strSQL, nCommandTimeout, t, True)
                Next
                Return True
            ElseIf TypeOf Connection Is MySqlConnection Then
                Dim cn As MySqlConnection = CType(Connection, MySqlConnection)
                Dim t As MySqlTransaction = TryCast(Transaction, MySqlTransaction)
                If cn.State <> 1 Then cn.Open()
                For Each Name As String In GetPrimaryKeys(cn, TableName, nCommandTimeout, t)
                    ' The loop variable is not used: MySQL addresses the primary key by table
                    ' alone. The loop only decides whether the statement runs, and it runs once
                    ' per name returned.
                    strSQL = "ALTER TABLE " & TableName & " DROP PRIMARY KEY"
                    Execute(cn, strSQL, nCommandTimeout, t, True)
                Next
                Return True
            End If
            ' Unknown connection types return False, as in DeleteTrigger.
            Return False
        End Function

#End Region

#Region "FIELD"

        ''' <summary>
        ''' Löschen eines Feldes
        ''' </summary>
        ''' <param name="Connection">Connection</param>
        ''' <param name="TableName">Der Name der Tablle, wenn es der Tabellenname ist</param>
        ''' <param name="FieldName">Der Name von Feld</param>
        ''' <param name="nCommandTimeout">Timeoutschranke in Sekunden</param>
        ''' <param name="Transaction">Die Transaktion in der eingebunden wird</param>
        ''' <beschreibung>Löschen eines Feldes</beschreibung>
        Public Function DeleteField(ByVal Connection As Object, ByVal TableName As String, ByVal FieldName As String, Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing) As Boolean
            ' A column that does not exist counts as already deleted, so repeated calls return
            ' True without touching the schema. ExistField gets the raw Connection and
            ' Transaction, not the typed copies made below.
            If Not ExistField(Connection, TableName, FieldName, Transaction) Then Return True
            Dim strSQL As String
            If TypeOf Connection Is OleDbConnection Then
                Dim cn As OleDbConnection = CType(Connection, OleDbConnection)
                Dim t As OleDbTransaction = TryCast(Transaction, OleDbTransaction)
                If cn.State <> 1 Then cn.Open()
                Select Case DBMS(cn)
                    Case eDBMS.eSQLServer
                        ' ExistIndex returns the name of an index on the column, or a blank string
                        ' when there is none. SQL Server will not drop a column that an index
                        ' still references, so that index is dropped first.
                        strSQL = ExistIndex(cn, TableName, FieldName, nCommandTimeout, t, False)
                        If strSQL.Trim <> "" Then Execute(cn, "DROP INDEX " & strSQL.Trim & " ON " & TableName.Trim, nCommandTimeout, t, True)
                        ' SQL Server also refuses to drop a column that a default constraint is
                        ' bound to, so those are removed after the index and before the column.
                        DeleteDefaultConstraints(cn, TableName, FieldName, nCommandTimeout, t)
                        Execute(cn, "ALTER TABLE " & TableName.Trim & " DROP COLUMN " & FieldName.Trim, nCommandTimeout, t, True)
                        Return True
                    Case eDBMS.eOracle
                        ' This branch does no index or default-constraint cleanup before dropping
                        ' the column.
                        Execute(cn, "ALTER TABLE " & TableName.Trim.ToUpper & " DROP COLUMN " & FieldName.Trim.ToUpper, nCommandTimeout, t, True)
                        Return True
                    Case eDBMS.eAccess
                        strSQL = ExistIndex(cn, TableName, FieldName, nCommandTimeout, t, False)
                        If strSQL.Trim <> "" Then Execute(cn, "DROP INDEX " & strSQL.Trim & " ON " & TableName.Trim, nCommandTimeout, t, True)
                        ' Access syntax omits the COLUMN keyword; the names here are not trimmed,
                        ' unlike the other branches.
                        Execute(cn, "ALTER TABLE " & TableName & " DROP " & FieldName, nCommandTimeout, t, True)
                        Return True
                End Select
                ' Other OleDb back ends drop nothing and return False.
                Return False
            ElseIf TypeOf Connection Is SqlConnection Then
                Dim cn As SqlConnection = CType(Connection, SqlConnection)
                Dim t As SqlTransaction = TryCast(Transaction, SqlTransaction)
                If cn.State <> 1 Then cn.Open()
                strSQL = ExistIndex(cn, TableName, FieldName, nCommandTimeout, t, False)
                ' Same order as the OleDb SQL Server branch: index, then default constraints, then
                ' the column.
                If strSQL.Trim <> "" Then Execute(cn, "DROP INDEX " & strSQL.Trim & " ON " & TableName.Trim, nCommandTimeout, t, True)
                DeleteDefaultConstraints(cn, TableName, FieldName, nCommandTimeout, t)
                Execute(cn, "ALTER TABLE " & TableName.Trim & " DROP COLUMN " & FieldName.Trim, nCommandTimeout, t, True)
                Return True
            ElseIf TypeOf Connection Is SqlCeConnection Then
                Dim cn As SqlCeConnection = CType(Connection, SqlCeConnection)
                Dim t As SqlCeTransaction = TryCast(Transaction, SqlCeTransaction)
                If cn.State <> 1 Then cn.Open()
                strSQL = ExistIndex(cn, TableName, FieldName, nCommandTimeout, t, False)
                ' SQL Server Compact drops the index with its table.index form, then the column;
                ' no default-constraint step is taken here.
                If strSQL.Trim <> "" Then Execute(cn, "DROP INDEX " & TableName.Trim & "." & strSQL.Trim, nCommandTimeout, t, True)
                Execute(cn, "ALTER TABLE " & TableName.Trim & " DROP COLUMN " & FieldName.Trim, nCommandTimeout, t, True)
                Return True
            ElseIf TypeOf Connection Is OracleConnection Then
                Dim cn As OracleConnection = CType(Connection, OracleConnection)
                Dim t As OracleTransaction = TryCast(Transaction, OracleTransaction)
                If cn.State <> 1 Then cn.Open()
                ' As in the OleDb Oracle case, names are trimmed and upper-cased and no index step
                ' precedes the drop.
                Execute(cn, "ALTER TABLE " & TableName.Trim.ToUpper & " DROP COLUMN " & FieldName.Trim.ToUpper, nCommandTimeout, t, True)
                Return True
            ElseIf TypeOf Connection Is NpgsqlConnection Then
                Dim cn As NpgsqlConnection = CType(Connection, NpgsqlConnection)
                Dim t As NpgsqlTransaction = TryCast(Transaction, NpgsqlTransaction)

                If cn.State <> 1 Then cn.Open()
                strSQL = ExistIndex(cn, TableName, FieldName, nCommandTimeout, t, False)
                ' PostgreSQL drops the index by name alone, and IF EXISTS tolerates it having
                ' vanished.
                If strSQL.Trim <> "" Then Execute(cn, "DROP INDEX IF EXISTS " & strSQL.Trim, nCommandTimeout, t, True)
                ' IF EXISTS makes the drop a no-op for a missing column, and CASCADE also removes
                ' views and constraints that depend on it.
                Execute(cn, "ALTER TABLE " & TableName.Trim & " DROP COLUMN IF EXISTS " & FieldName.Trim & " CASCADE", nCommandTimeout, t, True)
                Return True
            ElseIf TypeOf Connection Is MySqlConnection Then
                Dim cn As MySqlConnection = CType(Connection, MySqlConnection)
                Dim t As MySqlTransaction = TryCast(Transaction, MySqlTransaction)
                If cn.State <> 1 Then cn.Open()
                Execute(cn, "ALTER TABLE " & TableName.Trim & " DROP COLUMN " & FieldName.Trim, nCommandTimeout, t, True)
                'Index wird automatisch entfernt
                Return True
            ElseIf TypeOf Connection Is SQLiteConnection Then
                Dim cn As SQLiteConnection = CType(Connection, SQLiteConnection)
                Dim t As SQLiteTransaction = TryCast(Transaction, SQLiteTransaction)
                If cn.State <> 1 Then cn.Open()
                strSQL = ExistIndex(cn, TableName, FieldName, nCommandTimeout, t, False)
                ' SQLite refuses to drop a column that is still indexed, so the index found by
                ' ExistIndex goes first.
                If strSQL.Trim <> "" Then Execute(cn, "DROP INDEX " & strSQL.Trim, nCommandTimeout, t, True)
                Execute(cn, "ALTER TABLE " & TableName.Trim & " DROP COLUMN " & FieldName.Trim, nCommandTimeout, t, True)
                Return True
            End If
            ' Reached only for unrecognised connection types, after ExistField has already been
            ' asked about the column.
            Return False
        End Function
#End Region


    End Class
End Namespace
