' Holds database helpers for one part of clsAccess. It compares connection strings, passes SQL
' text checks on to clsGlobalFunctions, installs a SQL Server style DateDiff function in
' PostgreSQL, turns common Oracle error texts into German messages, and test-runs SQL on several
' ADO.NET providers. CreateFunctions_NPGSQL uses the class's ExecuteScalar and Execute against a
' connection it opens and then closes. CheckSQL picks a provider branch from the runtime type of
' the connection object. Its caller gets an error string back instead of an exception.
#Region "Import from Namespaces"

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraPrinting
Imports GridViewExtensions
Imports Microsoft.VisualBasic.PowerPacks
Imports MultiBaseCS.Controls
Imports Npgsql
Imports ParadoxReader
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.DirectoryServices
Imports System.Drawing
Imports System.Management
Imports System.Security.Principal
Imports System.ServiceProcess
Imports System.Text
Imports System.Web.Services
Imports System.Windows.Forms
Imports vb = Microsoft.VisualBasic

#End Region
Namespace Components
Partial Public Class clsAccess
#Region "Private Members"

    ''' <summary>
    ''' Backing field for LastServerResponseTime; it starts at zero until some code assigns it.
    ''' </summary>
    Private _LastServerResponseTime As Double = 0.0#

#End Region 'Private Members

#Region "Events and Delegates"

    Public Event HideSplash As HideSplashEventHandler

    ''' <summary>
    ''' Auto-property with a default title; callers may overwrite it at any time.
    ''' </summary>
    Public Property AppTitle As String = "MultiBaseCS"
#End Region 'Events and Delegates

    Public ReadOnly Property LastServerResponseTime As Double
        Get
            Return _LastServerResponseTime
        End Get
    End Property


#Region "Database Related Functions"

#Region "udl and ConnectionString Functions"


    ''' <summary>
    ''' Checks if two Connectionstrings are equal.
    ''' Username and password are ignored.
    ''' </summary>
    Public Function IsCnnStringEqual(ByVal sCnn1 As String, ByVal sCnn2 As String) As Boolean
        ' Both strings go through clsUDLData so that their key order and formatting are rebuilt
        ' the same way, and only the rebuilt strings are compared.
        Dim udl1 As New clsUDLData()
        udl1.FromConnectionString(sCnn1)
        Dim udl2 As New clsUDLData()
        udl2.FromConnectionString(sCnn2)
        ' The comparison is trimmed, ordinal and case-insensitive, so "Data Source=SRV" and "data
        ' source=srv " count as equal.
        If udl1.ConnectionString(False, False).Trim().Equals(udl2.ConnectionString(False, False).Trim(), StringComparison.OrdinalIgnoreCase) Then
            Return True
        Else
            Return False
        End If
    End Function


#End Region 'udl and ConnectionString Functions

    ''' <summary>
    ''' Thin wrapper so callers holding a clsAccess instance can reach the shared check without
    ''' referencing clsGlobalFunctions.
    ''' </summary>
    Public Function CheckTextForDataBase(ByVal Text As String, Optional ByVal IsAllowSelect As Boolean = False) As String
        Return clsGlobalFunctions.CheckTextForDataBase(Text, IsAllowSelect)
    End Function

    ''' <summary>
    ''' Thin wrapper around the shared clsGlobalFunctions.IsUpdateSQL test.
    ''' </summary>
    Public Function IsUpdateSQL(ByVal sQuery As String) As Boolean
        Return clsGlobalFunctions.IsUpdateSQL(sQuery)
    End Function


#Region "SQL-Functions"

    ''' <summary>
    ''' Installs a DateDiff(units, start, end) function in the connection's current schema, so
    ''' queries written for SQL Server's DATEDIFF can run on PostgreSQL. The connection is opened if
    ''' needed and is closed at the end, even if the caller passed it in already open.
    ''' </summary>
    Private Sub CreateFunctions_NPGSQL(ByVal oConn_Npgsql As NpgsqlConnection)
        Dim sb As New StringBuilder()
        Dim sCurSchema As String = ""
        If oConn_Npgsql.State <> ConnectionState.Open Then oConn_Npgsql.Open()

        ' A null result from current_schema() becomes an empty string through NZ, and the function
        ' is then created without a schema prefix.
        sCurSchema = clsGlobalFunctions.NZ(Me.ExecuteScalar(oConn_Npgsql, "SELECT current_schema()", 0, Nothing, True), "").ToString()
        If sCurSchema.Trim() <> "" Then
            ' A dot is appended only when one is missing, so "public" becomes "public." and
            ' "public." stays as it is.
            sCurSchema = sCurSchema & If(sCurSchema.EndsWith("."), "", ".")
        End If

        ' CREATE OR REPLACE lets this run again on a database that already has the function; the
        ' existing definition with the same signature is replaced.
        sb.Append("CREATE OR REPLACE FUNCTION " + sCurSchema + "DateDiff (units VARCHAR(30), start_t TIMESTAMP, end_t TIMESTAMP)" + vbCrLf)
        sb.Append("RETURNS INT AS $$ " + vbCrLf)
        sb.Append("DECLARE " + vbCrLf)
        sb.Append("diff_interval INTERVAL; " + vbCrLf)
        sb.Append("diff INT = 0; " + vbCrLf)
        sb.Append("years_diff INT = 0; " + vbCrLf)
        sb.Append("BEGIN " + vbCrLf)
        ' Years and months use only calendar parts and ignore days. For example, 2020-11-15 to
        ' 2021-02-01 gives years_diff 1 and a month result of 1*12 + (2-11) = 3.
        sb.Append("IF units IN ('yy', 'yyyy', 'year', 'mm', 'm', 'month') THEN " + vbCrLf)
        sb.Append("years_diff = DATE_PART('year', end_t) - DATE_PART('year', start_t); " + vbCrLf)
        sb.Append("IF units IN ('yy', 'yyyy', 'year') THEN " + vbCrLf)
        sb.Append("-- SQL Server does not count full years passed (only difference between year parts) " + vbCrLf)
        sb.Append("RETURN years_diff; " + vbCrLf)
        sb.Append("ELSE " + vbCrLf)
        sb.Append("-- If end month is less than start month it will subtracted " + vbCrLf)
        sb.Append("RETURN years_diff * 12 + (DATE_PART('month', end_t) - DATE_PART('month', start_t)); " + vbCrLf)
        sb.Append("END IF; " + vbCrLf)
        sb.Append("END IF; " + vbCrLf)
        sb.Append("-- Minus operator returns interval 'DDD days HH:MI:SS' " + vbCrLf)
        ' Subtracting two timestamps yields an interval of days plus time with no month part, so
        ' DATE_PART('day') is the whole day count.
        sb.Append("diff_interval = end_t - start_t; " + vbCrLf)
        sb.Append("diff = diff + DATE_PART('day', diff_interval); " + vbCrLf)
        sb.Append("IF units IN ('wk', 'ww', 'week') THEN " + vbCrLf)
        ' Integer division truncates, so 13 days gives 1 week.
        sb.Append("diff = diff/7; " + vbCrLf)
        sb.Append("RETURN diff; " + vbCrLf)
        sb.Append("END IF; " + vbCrLf)
        sb.Append("IF units IN ('dd', 'd', 'day') THEN " + vbCrLf)
        sb.Append("RETURN diff; " + vbCrLf)
        sb.Append("END IF; " + vbCrLf)
        ' Each finer unit builds on the coarser ones. For 10:00:00 to 11:30:15 on the same day,
        ' days 0 become hours 1, then minutes 90, then seconds 5415.
        sb.Append("diff = diff * 24 + DATE_PART('hour', diff_interval); " + vbCrLf)
        sb.Append("IF units IN ('hh', 'hour') THEN " + vbCrLf)
        sb.Append("RETURN diff; " + vbCrLf)
        sb.Append("END IF; " + vbCrLf)
        sb.Append("diff = diff * 60 + DATE_PART('minute', diff_interval); " + vbCrLf)
        sb.Append("IF units IN ('mi', 'n', 'minute') THEN " + vbCrLf)
        sb.Append("RETURN diff; " + vbCrLf)
        sb.Append("END IF; " + vbCrLf)
        ' Any unit string not matched above, including an unknown one, falls through to a result
        ' in seconds.
        sb.Append("diff = diff * 60 + DATE_PART('second', diff_interval); " + vbCrLf)
        sb.Append("RETURN diff; " + vbCrLf)
        sb.Append("END; " + vbCrLf)
        sb.Append("$$ LANGUAGE plpgsql;" + vbCrLf)
        Me.Execute(oConn_Npgsql, sb.ToString(), 300, Nothing, False)
        ' Leaves the connection closed whatever its state on entry, so callers must reopen it
        ' before using it again.
        If oConn_Npgsql.State <> ConnectionState.Closed Then oConn_Npgsql.Close()

    End Sub
    ''' <summary>
    ''' The return value of ReplaceAsStatements is ignored. The caller sees rewritten text only if
    ''' that method changes sSQL through a by-reference parameter.
    ''' </summary>
    Public Function ReplaceFieldAlias(ByVal sSQL As String, ByVal nDBMS As eDBMS) As String
        clsGlobalFunctions.ReplaceAsStatements(sSQL, nDBMS)
        Return sSQL
    End Function

    ''' <summary>
    ''' Rewrites Oracle error text into German. It first tries substring matches, which are
    ''' case-sensitive and checked in order, and then exact matches on the trimmed, upper-cased
    ''' text. Any text that matches nothing comes back unchanged. sError must not be Nothing,
    ''' because Contains is called on it at once.
    ''' </summary>
    Public Function TranslateOracleError(ByVal sError As String) As String
        If sError.Contains("ORA-00904:") Then
            'Ungültiger Bezeichner
            'Ungültiger Bezeichner "Lager"
            Return sError.Replace("invalid identifier", "Ungültiger Bezeichner (ORA-00904)").Replace("ORA-00904:", "").Trim()
        ElseIf sError.Contains("ORA-12899: value too large for column") Then
            'Wert zu groß für Spalte <Spaltenname> (tatsächlich: <Wert1>, maximal: <Wert2>)
            'Wert zu groß für Spalte "Kurzbezeichnung" (tatsächlich: 10, maximal: 2)
            Return sError.Replace("value too large for column", "Wert zu groß für Spalte").Replace("actual:", "aktuell:").Replace("maximum:", "maximal:").Trim()
        ElseIf sError.Contains("ORA-01502: index") Then
            'Der Index oder Partition eines solchen Index ist unbrauchbar.
            Return sError.Replace("or partition of such index is in unusable state", "oder die Partition eines solchen Index ist unbrauchbar.").Replace(": index", "Der Index").Replace("ORA-01502", "").Trim()
        ElseIf sError.Contains("ORA-01536: space quota exceeded for tablespace") Then
            'Speicherplatz-Zuteilung für Tablespace <Name des Arbeitsbereichs> überschritten (ORA-01536)
            sError = sError.Replace("ORA-01536: space quota exceeded for tablespace", "")
            ' The leading space left after removing the prefix stays in place. "ORA-01536: space
            ' quota exceeded for tablespace USERS" becomes "Speicherplatz-Zuteilung für Tablespace
            ' USERS überschritten (ORA-01536)" with a double space.
            sError = "Speicherplatz-Zuteilung für Tablespace " + sError + " überschritten (ORA-01536)"
            Return sError
        ElseIf sError.Contains("ORA-01654: unable to extend index") Then
            'ORA-01654: unable to extend index MASTER.PK_POSITION by 32 in tablespace DATEN
            'ORA-01654: Der Index MASTER.PK_POSITION kann nicht um 32 in Tablespace DATEN erweitert werden. (ORA-01654)
            sError = sError.Replace("ORA-01654: unable to extend index", "Der Index").Replace(" by ", " kann nicht um ").Replace("in tablespace", "in Tablespace")
            sError += " erweitert werden. (ORA-01654)"
            Return sError
        ElseIf sError.Contains("ORA-01045") AndAlso sError.Contains("CREATE SESSION privilege; logon denied") Then
            'ORA-01045 : user MASTER lacks CREATE SESSION privilege; logon denied
            sError = "Der Benutzer hat keine Berechtigung zum Erstellen einer Sitzung. Anmeldung verweigert (ORA-01045)"
            Return sError
        Else
            ' Exact matching means any extra text, such as a second line or a trailing statement,
            ' sends the message to Case Else untranslated. Only surrounding whitespace and letter
            ' case are ignored.
            Select Case sError.Trim().ToUpper()
                Case "ORA-00903: invalid table name".ToUpper() : Return "Ungültiger Tabellenname (ORA-00903)"
                Case "ORA-00905: missing keyword".ToUpper() : Return "Fehlendes Schlüsselwort (ORA-00905)"
                Case "ORA-00907: missing right parenthesis".ToUpper() : Return "Rechte Klammer fehlt (ORA-00907)"
                Case "ORA-00918: column ambiguously defined".ToUpper() : Return "Mehrdeutiger Spaltenname (ORA-00918)"
                Case "ORA-00920: invalid relational operator".ToUpper() : Return "Ungültiger Vergleichsoperator (ORA-00920)"
                Case "ORA-00923: FROM keyword not found where expected".ToUpper() : Return "Das Schlüsselwort FROM wurde nicht an erwarteter Stelle gefunden. (ORA-00923)"
                Case "ORA-00928: missing SELECT keyword".ToUpper() : Return "Schlüsselwort SELECT fehlt (ORA-00928)"
                Case "ORA-00933: SQL command not properly ended".ToUpper() : Return "Der SQL-Befehl wurde nicht ordnungsgemäß beendet. (ORA-00933)"
                Case "ORA-00936: missing expression".ToUpper() : Return "Fehlender Ausdruck (ORA-00936)"
                Case "ORA-00942: table or view does not exist".ToUpper() : Return "Tabelle oder Sicht existiert nicht (ORA-00942)"
                Case "ORA-00947: not enough values".ToUpper() : Return "Nicht genügend Werte (ORA-00947)"
                Case "ORA-00972: identifier is too long".ToUpper() : Return "Bezeichner ist zu lang (ORA-00972)"
                Case "ORA-01031: insufficient privileges".ToUpper() : Return "Keine ausreichenden Berechtigungen. (ORA-01031)"
                ' The German form of ORA-01408 is matched here so it is returned as is, before the
                ' English form below is translated.
                Case "ORA-01408: Diese Spaltenliste hat bereits einen Index".ToUpper() : Return sError 'Kann vorerst nicht übersetzt werden
                Case "ORA-01408: such column list already indexed".ToUpper() : Return "Diese Spaltenliste hat bereits einen Index. (ORA-01408)"
                Case "ORA-12170: TNS:Connect timeout occurred".ToUpper() : Return "Verbindungs-Timeout ist aufgetreten (ORA-12170)"
                Case "ORA-12514: TNS:Listener does not currently know of service requested in connect descriptor".ToUpper() : Return "Der Listener kennt den im Verbindungsdeskriptor angeforderten Dienst derzeit nicht. (ORA-12514)"
                Case "ORA-12704: character set mismatch".ToUpper() : Return "Zeichensatz stimmt nicht überein (ORA-12704)"
                Case "ORA-01427: single-row subquery returns more than one row".ToUpper() : Return "Unterabfrage für eine Zeile liefert mehr als eine Zeile (ORA-01427)"
                Case "ORA-01722: invalid number".ToUpper() : Return "Ungültige Zahl (ORA-01722)"
                Case "ORA-01756: quoted string not properly terminated".ToUpper() : Return "Anführungszeichenfolge nicht ordnungsgemäß terminiert (ORA-01756)"
                Case "ORA-28001: the password has expired".ToUpper() : Return "Das Kennwort ist abgelaufen. (ORA-28001)" 'die Kennwortsperre aufheben ALTER USER
                Case "ORA-01950: no privileges on tablespace 'USERS'".ToUpper() : Return "Keine Berechtigungen auf Tablespace 'USERS'. (ORA-01950)" 'Zuweisen könnte helfen ALTER USER
                Case "ORA-30556: either functional or bitmap join index is defined on the column to be modified".ToUpper() : Return "Für die zu ändernde Spalte ist entweder ein Funktions- oder ein Bitmap-Verknüpfungsindex definiert. (ORA-30556)"
                ' Unlike the other cases, this message gets no code suffix.
                Case "ORA-01033: ORACLE initialization or shutdown in progress".ToUpper() : Return "ORACLE-Initialisierung oder Herunterfahren wird ausgeführt"
                Case Else : Return sError
            End Select
        End If
    End Function

    ''' <summary>
    ''' Checks the SQL Statement by executing it. If an error occurs this Error will be returned.
    ''' </summary>
    Public Function CheckSQL(ByRef Connection As Object, ByVal sSQL As String,
                                    Optional ByVal Transaction As Object = Nothing,
                                    Optional ByVal nCommandTimeout As Integer = 10,
                                    Optional ByRef RecordCount As Integer = 0) As String
        ' Runs the statement through a data adapter to check it. The result is an empty string on
        ' success or an error text otherwise. RecordCount receives the row count of the first
        ' result table. Because Fill really executes the command, INSERT, UPDATE and DELETE
        ' statements change data unless the caller's transaction is rolled back.
        Dim sError As String
        Dim ds As New DataSet()

        ' With no connection, RecordCount is not reset and keeps the value the caller passed in.
        If Connection Is Nothing Then
            sError = "Es ist keine Datenbankverbindung vorhanden."
            Return sError
        Else
            RecordCount = 0
            Try
#Region "OLEDB: Access, Excel"
                ' Each branch opens a closed connection and leaves it open afterwards; closing it
                ' is left to the caller.
                If TypeOf Connection Is OleDbConnection Then 'Personal GeoDatabase
                    Dim Oleconn As OleDbConnection = TryCast(Connection, OleDbConnection)
                    ' TryCast gives Nothing when the transaction object belongs to another
                    ' provider. A non-Nothing Transaction of the wrong type then reaches the
                    ' command constructor as a null transaction.
                    Dim Oletrans As OleDbTransaction = TryCast(Transaction, OleDbTransaction)
                    Dim cmd As OleDbCommand
                    Dim da As New OleDbDataAdapter

                    If Oleconn.State = ConnectionState.Closed Then Oleconn.Open()

                    If Transaction Is Nothing Then
                        cmd = New OleDbCommand(sSQL, Oleconn)
                    Else
                        cmd = New OleDbCommand(sSQL, Oleconn, Oletrans)
                    End If
                    ' The timeout is assigned without a range check, so a negative value makes the
                    ' setter throw, and the message is returned through the Catch block.
                    cmd.CommandTimeout = nCommandTimeout
                    da.SelectCommand = cmd

                    da.Fill(ds)
                    ' Only the first table is counted. A batch that returns several result sets
                    ' reports the rows of the first one, and a statement with no result set leaves
                    ' RecordCount at 0.
                    If ds.Tables.Count > 0 Then RecordCount = ds.Tables(0).Rows.Count
                    ds?.Clear()
                    ds?.Dispose()
                    Return ""
                ElseIf TypeOf Connection Is SqlConnection Then
#End Region
#Region "SQL Server"
                    Dim con As SqlConnection = TryCast(Connection, SqlConnection)
                    Dim trans As SqlTransaction = TryCast(Transaction, SqlTransaction)

                    If con.State = ConnectionState.Closed Then con.Open()

                    Using cmd As New SqlCommand(sSQL, con)
                        If trans IsNot Nothing Then
                            cmd.Transaction = trans
                        End If
                        ' Only this branch skips the timeout when it is 0 or less, keeping the
                        ' provider's default. The Oracle, PostgreSQL, SQLite and OLE DB branches
                        ' assign the value as given.
                        If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
                        Using da As New SqlDataAdapter()
                            da.SelectCommand = cmd ' Parameterübergabe wichtig, sonst keine Meldung über Berechtigungsfehler
                            da.Fill(ds)
                        End Using
                    End Using
                    If ds.Tables.Count > 0 Then RecordCount = ds.Tables(0).Rows.Count
                    ds?.Clear()
                    ds?.Dispose()
                    Return ""
                ElseIf TypeOf Connection Is SqlCeConnection Then
#End Region
#Region "SQL Server Compact"
                    Dim con As SqlCeConnection = TryCast(Connection, SqlCeConnection)
                    Dim trans As SqlCeTransaction = TryCast(Transaction, SqlCeTransaction)

                    Dim cmd As SqlCeCommand
                    Dim da As New SqlCeDataAdapter

                    If con.State = ConnectionState.Closed Then con.Open()

                    If Transaction Is Nothing Then
                        cmd = New SqlCeCommand(sSQL, con)
                    Else
                        cmd = New SqlCeCommand(sSQL, con, trans)
                    End If
                    ' No CommandTimeout is set in this branch, so nCommandTimeout has no effect on
                    ' SQL Server Compact.
                    da.SelectCommand = cmd

                    da.Fill(ds)
                    da?.Dispose()
                    If ds.Tables.Count > 0 Then RecordCount = ds.Tables(0).Rows.Count

                    ds?.Clear()
                    ds?.Dispose()
                    Return ""
                ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
#End Region
#Region "Oracle"
                    Dim con As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
                    Dim trans As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

                    Dim cmd As Oracle.ManagedDataAccess.Client.OracleCommand
                    Dim da As New Oracle.ManagedDataAccess.Client.OracleDataAdapter

                    If con.State = ConnectionState.Closed Then con.Open()

                    cmd = New Oracle.ManagedDataAccess.Client.OracleCommand(sSQL, con)
                    If Transaction IsNot Nothing Then cmd.Transaction = trans
                    cmd.CommandTimeout = nCommandTimeout
                    da.SelectCommand = cmd

                    da.Fill(ds)
                    da?.Dispose()
                    If ds.Tables.Count > 0 Then RecordCount = ds.Tables(0).Rows.Count

                    ds?.Clear()
                    ds?.Dispose()
                    Return ""
                ElseIf TypeOf Connection Is NpgsqlConnection Then
#End Region
#Region "PostgreSQL"
                    Dim nConnection As NpgsqlConnection = TryCast(Connection, NpgsqlConnection)
                    Dim nTrans As NpgsqlTransaction = TryCast(Transaction, NpgsqlTransaction)

                    Dim ncmd As NpgsqlCommand
                    Dim nda As New NpgsqlDataAdapter

                    If nConnection.State = ConnectionState.Closed Then nConnection.Open()

                    ' The query is adjusted for PostgreSQL before execution. sSQL is a by-value
                    ' parameter, so any rewrite stays inside this call.
                    UpdateQueryForDBMS_ISNULL(sSQL, eDBMS.ePostGreSQL)

                    ncmd = New NpgsqlCommand(sSQL, nConnection)
                    ' The check is on the untyped Transaction argument, so a transaction of
                    ' another provider assigns Nothing here.
                    If Transaction IsNot Nothing Then ncmd.Transaction = nTrans
                    ncmd.CommandTimeout = nCommandTimeout
                    nda.SelectCommand = ncmd

                    nda.Fill(ds)
                    nda?.Dispose()
                    If ds.Tables.Count > 0 Then RecordCount = ds.Tables(0).Rows.Count

                    ds?.Clear()
                    ds?.Dispose()
                    Return ""
#End Region
#Region "SQLite"
                ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then
                    Dim SQLiteConnection As SQLite.SQLiteConnection = TryCast(Connection, SQLite.SQLiteConnection)
                    Dim SQLiteTrans As SQLite.SQLiteTransaction = TryCast(Transaction, SQLite.SQLiteTransaction)

                    Dim SQLiteCommand As SQLite.SQLiteCommand
                    Dim da As New SQLite.SQLiteDataAdapter

                    If SQLiteConnection.State = ConnectionState.Closed Then SQLiteConnection.Open()
                    SQLiteCommand = New SQLite.SQLiteCommand(sSQL, SQLiteConnection)
                    If Transaction IsNot Nothing Then SQLiteCommand.Transaction = SQLiteTrans
                    SQLiteCommand.CommandTimeout = nCommandTimeout
                    da.SelectCommand = SQLiteCommand
                    da.Fill(ds)
                    da?.Dispose()
                    If ds.Tables.Count > 0 Then RecordCount = ds.Tables(0).Rows.Count
                    ds?.Clear()
                    ds?.Dispose()
                    Return ""

#End Region
                Else
                    ' Reached for any connection type not tested above, and also returned without
                    ' touching the database.
                    sError = "Kein unterstütztes Datenbanksystem."
                    Return sError
                End If
            Catch ex As System.Exception
                ' Provider exceptions are turned into their message text, which callers can pass
                ' through TranslateOracleError for Oracle errors.
                sError = ex.Message
                Return sError
            Finally
                ' Runs on every path, including the successful Returns, so the DataSet is released
                ' even when Fill throws. Clearing and disposing it a second time after the
                ' branches have done so does no harm.
                ds?.Clear()
                ds?.Dispose()
            End Try
        End If
        Return ""
    End Function

#End Region 'SQL-Functions

#End Region 'Database Related Functions

End Class
End Namespace
