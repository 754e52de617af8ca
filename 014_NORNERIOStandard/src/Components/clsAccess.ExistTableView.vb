' Answers whether a trigger, a view or a table exists, given a connection passed as Object and an
' optional transaction. Each method checks the runtime provider type of the connection, and for
' OleDb it also asks DBMS which database engine sits behind the connection. In most branches a
' COUNT(*) catalog query is built with single quotes doubled, run through ExecuteScalar with the
' matching typed transaction, and a count above zero means the object exists. A closed connection
' is opened and left open, and a null connection or an unhandled provider yields False. Only
' ExistTable wraps failures, and its wrapper adds the SQL text to the message.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports Oracle.ManagedDataAccess.Client
Imports Npgsql
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient

Namespace Components
Partial Public Class clsAccess

    ''' <summary>
    ''' The result starts as False and becomes True only when a count above zero comes back for a
    ''' trigger attached to the named table.
    ''' </summary>
    Public Function ExistTrigger(ByVal Connection As Object, ByVal sTableName As String, ByVal sTriggerName As String, Optional ByVal Transaction As Object = Nothing) As Boolean
        Dim sSQL As String = ""
        Dim eDBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS
        Dim s() As String

        ExistTrigger = False

        ' A null connection returns False before any provider test.
        If Connection Is Nothing Then Exit Function

        If TypeOf Connection Is OleDbConnection Then
            Dim Conn As OleDbConnection
            Dim Trans As OleDbTransaction

            Conn = TryCast(Connection, OleDbConnection)
            ' TryCast gives Nothing when no transaction was passed or it belongs to another
            ' provider, so the query then runs without one.
            Trans = TryCast(Transaction, OleDbTransaction)
            ' DBMS picks the catalog dialect, because a single OleDb connection type can reach
            ' several database engines.
            eDBMS = DBMS(Conn)

            ' A connection opened here stays open after the function returns, so closing it is
            ' left to the caller.
            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If

            Select Case eDBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                    ' Access is answered False without a query.
                    Return False

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    ' Joining sys.triggers to sys.tables on parent_id keeps only triggers owned by
                    ' the named table, and doubling each quote keeps a name like O'Brien inside
                    ' its literal.
                    sSQL = "SELECT COUNT(*) FROM sys.triggers INNER JOIN sys.tables ON sys.triggers.parent_id = sys.tables.object_id WHERE sys.triggers.name = '" & sTriggerName.Replace("'", "''") & "' AND sys.tables.name = '" & sTableName.Replace("'", "''") & "'"

                Case DBMSOther.Sybase
                    ' The self join of sysobjects links each trigger row through parent_obj to its
                    ' table row A, and OBJECTPROPERTY keeps only trigger objects.
                    sSQL = "SELECT COUNT(*) FROM dbo.sysobjects INNER JOIN dbo.sysobjects AS A ON dbo.sysobjects.parent_obj = A.id WHERE OBJECTPROPERTY(dbo.sysobjects.id, N'IsTrigger') = 1 AND dbo.sysobjects.name = '" & sTriggerName.Replace("'", "''") & "' AND A.name = '" & sTableName.Replace("'", "''") & "'"

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    sSQL = "SELECT COUNT(*) FROM USER_TRIGGERS WHERE TRIGGER_NAME='" & sTriggerName.Replace("'", "''") & "' AND TABLE_NAME='" & sTableName.Replace("'", "''") & "'"
                    ' Upper-casing the whole statement also upper-cases both literals, so
                    ' trgOrders on Orders is looked up as TRGORDERS on ORDERS in USER_TRIGGERS.
                    sSQL = sSQL.ToUpper

            End Select

            ' A DBMS value that matches no case above leaves sSQL as initialised, so the query is
            ' skipped and the result stays False.
            If sSQL <> "" Then
                'Wenn das Objekt existiert
                If CInt(ExecuteScalar(Conn, sSQL, 0, Trans, True)) > 0 Then
                    ExistTrigger = True
                Else : ExistTrigger = False
                End If
            End If

            'Ist die Verbindung SQL-Server
        ElseIf TypeOf Connection Is SqlConnection Then
            Dim Conn As SqlConnection
            Dim Trans As SqlTransaction

            Conn = TryCast(Connection, SqlConnection)
            Trans = TryCast(Transaction, SqlTransaction)

            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If

            ' This is the same sys.triggers join as in the OleDb SQL Server case, run through the
            ' native client with its own transaction type.
            sSQL = "SELECT COUNT(*) FROM sys.triggers INNER JOIN sys.tables ON sys.triggers.parent_id = sys.tables.object_id WHERE sys.triggers.name = '" & sTriggerName.Replace("'", "''") & "' AND sys.tables.name = '" & sTableName.Replace("'", "''") & "'"

            If sSQL <> "" Then
                'Wenn das Objekt existiert
                If CInt(ExecuteScalar(Conn, sSQL, 0, Trans, True)) > 0 Then
                    ExistTrigger = True
                Else : ExistTrigger = False
                End If
            End If

            'Ist die Verbindung SQLServerCE
        ElseIf TypeOf Connection Is SqlCeConnection Then
            ' SQL Server Compact is answered False without a query.
            Return False

            'Ist die Verbindung Oracle
        ElseIf TypeOf Connection Is OracleConnection Then
            Dim Conn As OracleConnection
            Dim Trans As OracleTransaction

            Conn = TryCast(Connection, OracleConnection)
            Trans = TryCast(Transaction, OracleTransaction)

            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If

            sSQL = "SELECT COUNT(*) FROM USER_TRIGGERS WHERE TRIGGER_NAME='" & sTriggerName.Replace("'", "''") & "' AND TABLE_NAME='" & sTableName.Replace("'", "''") & "'"
            sSQL = sSQL.ToUpper

            If sSQL <> "" Then
                'Wenn das Objekt existiert
                If CInt(ExecuteScalar(Conn, sSQL, 0, Trans, True)) > 0 Then
                    ExistTrigger = True
                Else : ExistTrigger = False
                End If
            End If

            'MySQL
        ElseIf TypeOf Connection Is MySqlConnection Then
            ' Nothing converted to the Boolean return type is False, so a MySQL connection never
            ' reports a trigger.
            Return Nothing

            'Postgre
        ElseIf TypeOf Connection Is NpgsqlConnection Then
            Dim Conn As NpgsqlConnection
            Dim Trans As NpgsqlTransaction

            Conn = TryCast(Connection, NpgsqlConnection)
            Trans = TryCast(Transaction, NpgsqlTransaction)

            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If

            ' A dotted name is read as schema.table, with s(0) as the schema and s(1) as the
            ' table, so any part after a second dot is ignored; for example "sales.orders" checks
            ' schema SALES and table orders, while a name without a dot searches current_schema()
            ' of current_database().
            If sTableName.Contains(".") Then
                s = sTableName.Split("."c)
                sSQL = "SELECT COUNT(*) FROM information_schema.triggers WHERE UPPER(trigger_name)=UPPER('" & sTriggerName.Replace("'", "''") & "') AND UPPER(event_object_table)=UPPER('" & s(1).Replace("'", "''") & "') AND trigger_catalog=current_database() AND UPPER(trigger_schema)='" & s(0).ToUpper.Replace("'", "''") & "'"
                ' The UPPER calls on both sides keep the match case-insensitive, even though
                ' ToUpper has already raised the literals themselves.
                sSQL = sSQL.ToUpper
            Else
                sSQL = "SELECT COUNT(*) FROM information_schema.triggers WHERE UPPER(trigger_name)=UPPER('" & sTriggerName.Replace("'", "''") & "') AND UPPER(event_object_table)=UPPER('" & sTableName.Replace("'", "''") & "') AND trigger_catalog=current_database() AND trigger_schema=current_schema()"
                sSQL = sSQL.ToUpper
            End If

            ' Both paths above always build a statement, so this branch runs the count without the
            ' guard used in the branches before it.
            If CInt(ExecuteScalar(Conn, sSQL, 0, Trans, True)) > 0 Then
                ExistTrigger = True
            Else : ExistTrigger = False
            End If

            'SQLite
        ElseIf TypeOf Connection Is SQLiteConnection Then
            Dim Conn As SQLiteConnection
            Dim Trans As SQLiteTransaction

            Conn = TryCast(Connection, SQLiteConnection)
            Trans = TryCast(Transaction, SQLiteTransaction)

            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If

            ' sqlite_master holds one row per schema object; type selects triggers, tbl_name ties
            ' each trigger to its table, and both names are compared case-insensitively.
            sSQL = "SELECT COUNT(*) FROM sqlite_master WHERE UPPER(type)='TRIGGER' AND UPPER(name)=UPPER('" & sTriggerName.Replace("'", "''") & "') AND UPPER(tbl_name)=UPPER('" & sTableName.Replace("'", "''") & "')"
            sSQL = sSQL.ToUpper

            If CInt(ExecuteScalar(Conn, sSQL, 0, Trans, True)) > 0 Then
                ExistTrigger = True
            Else : ExistTrigger = False
            End If

        Else
            ' Any other provider type is answered False.
            Return False
        End If
    End Function
    ''' <summary>Prüft ob eine Sicht existiert</summary>
    ''' <param name="Connection">Datenbankverbindung</param>
    ''' <param name="sViewName">Sichtname</param>
    ''' <param name="Transaction">Transaktion</param>
    ''' <remarks>True wenn Sicht existiert, sonst False</remarks>
    Public Function ExistView(ByVal Connection As Object, ByVal sViewName As String, Optional ByVal Transaction As Object = Nothing) As Boolean
        Dim sSql As String
        Dim eDBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS
        Dim s() As String

        ExistView = False

        If Connection Is Nothing Then Exit Function

        'OleDb
        If TypeOf Connection Is OleDbConnection Then
            Dim Conn As OleDbConnection
            Dim Trans As OleDbTransaction
            Dim dt As DataTable

            Conn = TryCast(Connection, OleDbConnection)
            Trans = TryCast(Transaction, OleDbTransaction)
            eDBMS = DBMS(Conn)

            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If

            Select Case eDBMS
                ' Sybase and Access are answered from the provider's Views schema collection
                ' rather than from a catalog query.
                Case DBMSOther.Sybase, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                    dt = Conn.GetSchema("Views")

                    If dt IsNot Nothing Then
                        ' The filter uses the upper-cased name, and the loop compares again in
                        ' upper case, so a hit does not depend on how the DataTable compares text;
                        ' the first match ends the loop.
                        For Each row As DataRow In dt.Select("TABLE_NAME='" & sViewName.ToUpper & "'")
                            If row("TABLE_NAME").ToString.ToUpper = sViewName.ToUpper Then
                                ExistView = True
                                Exit For
                            End If
                        Next
                    End If

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    ' INFORMATION_SCHEMA.VIEWS is filtered by name only, so a view of that name in
                    ' any schema counts.
                    sSql = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.VIEWS WHERE Table_Name='" & sViewName.Replace("'", "''") & "'"

                    If CInt(ExecuteScalar(Conn, sSql, 30, Trans, True)) > 0 Then
                        ExistView = True
                    End If

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    ' Only the name is upper-cased, matching the form in which Oracle stores
                    ' unquoted identifiers; USER_VIEWS limits the search to views owned by the
                    ' connected user.
                    sSql = "SELECT COUNT(*) FROM USER_VIEWS WHERE VIEW_NAME='" & sViewName.ToUpper.Replace("'", "''") & "'"

                    If CInt(ExecuteScalar(Conn, sSql, 30, Trans, True)) > 0 Then
                        ExistView = True
                    End If

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    ' PostgreSQL and Empress reached through OleDb are answered False without any
                    ' lookup.
                    ExistView = False

                Case DBMSOther.Empress
                    ExistView = False

            End Select

            'SQLServer
        ElseIf TypeOf Connection Is SqlConnection Then
            Dim Conn As SqlConnection
            Dim Trans As SqlTransaction

            Conn = TryCast(Connection, SqlConnection)
            Trans = TryCast(Transaction, SqlTransaction)

            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If

            sSql = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.VIEWS WHERE Table_Name='" & sViewName.Replace("'", "''") & "'"

            If CInt(ExecuteScalar(Conn, sSql, 30, Trans, True)) > 0 Then
                ExistView = True
            End If

            'SQLCE
        ElseIf TypeOf Connection Is SqlCeConnection Then
            Dim Conn As SqlCeConnection
            Dim dt As DataTable

            Conn = TryCast(Connection, SqlCeConnection)

            If Conn.State = ConnectionState.Closed Then
                Conn.Open()
            End If

            ' SQL Server Compact reads its Views schema collection and uses the same two-step
            ' upper-case match as the OleDb path.
            dt = Conn.GetSchema("Views")

            If dt IsNot Nothing Then
                For Each row As DataRow In dt.Select("TABLE_NAME='" & sViewName.ToUpper & "'")
                    If row("TABLE_NAME").ToString.ToUpper = sViewName.ToUpper Then
                        ExistView = True
                        Exit For
                    End If
                Next
            End If

            'Oracle
        ElseIf TypeOf Connection Is OracleConnection Then
            Dim Conn As OracleConnection
            Dim Trans As OracleTransaction

            Conn = TryCast(Connection, OracleConnection)
            Trans = TryCast(Transaction, OracleTransaction)

            ' The same USER_VIEWS lookup as the OleDb Oracle case, run with the native Oracle
            ' transaction.
            sSql = "SELECT COUNT(*) FROM USER_VIEWS WHERE VIEW_NAME='" & sViewName.ToUpper.Replace("'", "''") & "'"

            If CInt(ExecuteScalar(Conn, sSql, 30, Trans, True)) > 0 Then
                ExistView = True
            End If

            'Postgres
        ElseIf TypeOf Connection Is NpgsqlConnection Then
            Dim Conn As NpgsqlConnection
            Dim Trans As NpgsqlTransaction

            Conn = TryCast(Connection, NpgsqlConnection)
            Trans = TryCast(Transaction, NpgsqlTransaction)

            ' The name is split into schema and view as in ExistTrigger, so "app.v_orders" checks
            ' schema APP and view v_orders, while a name without a dot searches current_schema().
            If sViewName.Contains(".") Then
                s = sViewName.Split("."c)
                sSql = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.views WHERE UPPER(TABLE_NAME)=UPPER('" & s(1).Replace("'", "''") & "') AND table_catalog=current_database() AND UPPER(table_schema)='" & s(0).ToUpper.Replace("'", "''") & "'"
            Else
                sSql = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.views WHERE UPPER(TABLE_NAME)=UPPER('" & sViewName.Replace("'", "''") & "') AND table_catalog=current_database() AND table_schema=current_schema()"
            End If


            If CInt(ExecuteScalar(Conn, sSql, 30, Trans, True)) > 0 Then
                ExistView = True
            End If

            'SQLite
        ElseIf TypeOf Connection Is SQLiteConnection Then
            Dim Conn As SQLiteConnection
            Dim Trans As SQLiteTransaction

            Conn = TryCast(Connection, SQLiteConnection)
            Trans = TryCast(Transaction, SQLiteTransaction)

            ' type is matched as the literal 'view', while the view name is compared
            ' case-insensitively.
            sSql = "SELECT COUNT(*) FROM sqlite_master WHERE type='view' AND UPPER(name)=UPPER('" & sViewName.Replace("'", "''") & "')"

            If CInt(ExecuteScalar(Conn, sSql, 30, Trans, True)) > 0 Then
                ExistView = True
            End If


        Else
            ' Any other provider type is answered False.
            Return False
        End If
    End Function
    ''' <summary>Prüft ob eine Tabelle existiert</summary>
    ''' <param name="Connection">Datenbankverbindung</param>
    ''' <param name="sTableName">Tabellenname</param>
    ''' <param name="Transaction">Transaktion</param>
    ''' <returns>True wenn Tabelle existiert, sonst False</returns>
    Public Function ExistTable(ByVal Connection As Object, ByVal sTableName As String, Optional ByVal Transaction As Object = Nothing, Optional ByVal IsTempTable As Boolean = False) As Boolean
        Dim sSql As String = ""
        Dim eDBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS
        Dim s() As String

        ' Any failure in the body is rethrown as a new exception that carries the last SQL text
        ' built and keeps the original as its inner exception; the SQL Server temp-table probes
        ' catch their own errors first.
        Try
            ExistTable = False

            If Connection Is Nothing Then Exit Function

            'Ist die Verbindung OleDb
            If TypeOf Connection Is OleDbConnection Then
                Dim Conn As OleDbConnection
                Dim Trans As OleDbTransaction
                Dim dt As DataTable

                Conn = TryCast(Connection, OleDbConnection)
                Trans = TryCast(Transaction, OleDbTransaction)
                eDBMS = DBMS(Conn)

                If Conn.State = ConnectionState.Closed Then
                    Conn.Open()
                End If

                Select Case eDBMS
                    Case DBMSOther.Sybase, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                        ' The Tables schema collection is searched with the same upper-case filter
                        ' and re-check used for views.
                        dt = Conn.GetSchema("Tables")

                        If dt IsNot Nothing Then
                            For Each row As DataRow In dt.Select("TABLE_NAME='" & sTableName.ToUpper & "'")
                                If row("TABLE_NAME").ToString.ToUpper = sTableName.ToUpper Then
                                    ExistTable = True
                                    Exit For
                                End If
                            Next
                        End If

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        If IsTempTable Then
                            ' Temporary tables are listed in tempdb, so a temp table is looked up
                            ' in that database's catalog instead of the current one.
                            sSql = "SELECT COUNT(*) FROM tempDB.INFORMATION_SCHEMA.TABLES WHERE Table_Name='" & sTableName.Replace("'", "''") & "'"
                        Else : sSql = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE Table_Name='" & sTableName.Replace("'", "''") & "'"
                        End If

                        If CInt(ExecuteScalar(Conn, sSql, 0, Trans, True)) > 0 Then
                            ExistTable = True
                        End If

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        ' USER_TABLES is searched with the name in upper case and covers only
                        ' tables owned by the connected user.
                        sSql = "SELECT COUNT(*) FROM USER_TABLES WHERE TABLE_NAME='" & sTableName.ToUpper.Replace("'", "''") & "'"

                        If CInt(ExecuteScalar(Conn, sSql, 0, Trans, True)) > 0 Then
                            ExistTable = True
                        End If

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                        ' For PostgreSQL through OleDb, "sales.orders" becomes schema SALES and
                        ' table ORDERS, each compared with the upper-cased catalog column.
                        If sTableName.Contains(".") Then
                            s = sTableName.Split("."c)

                            sSql = "SELECT COUNT(*) FROM information_schema.tables WHERE table_catalog=CURRENT_DATABASE() AND UPPER(table_schema)='" & s(0).ToUpper.Replace("'", "''") & "' AND UPPER(table_name)='" & s(1).ToUpper.Replace("'", "''") & "'"

                            If CInt(ExecuteScalar(Conn, sSql, 0, Trans, True)) > 0 Then
                                ExistTable = True
                            End If

                        Else
                            ' Without a dot, only current_schema() of the current database is
                            ' searched.
                            sSql = "SELECT COUNT(*) FROM information_schema.tables WHERE table_catalog=CURRENT_DATABASE() AND table_schema=current_schema() AND UPPER(table_name)='" & sTableName.ToUpper.Replace("'", "''") & "'"

                            If CInt(ExecuteScalar(Conn, sSql, 0, Trans, True)) > 0 Then
                                ExistTable = True
                            End If
                        End If

                    Case DBMSOther.Empress
                        ' Empress returns False directly.
                        Return False

                End Select

                'Ist die Verbindung SQL-Server
            ElseIf TypeOf Connection Is SqlConnection Then
                Dim Conn As SqlConnection
                Dim Trans As SqlTransaction

                Conn = TryCast(Connection, SqlConnection)
                Trans = TryCast(Transaction, SqlTransaction)

                If Conn.State = ConnectionState.Closed Then
                    Conn.Open()
                End If

                ' A temp table is checked in two stages. The tempdb catalog lookup comes first and
                ' a match there is final. If that lookup finds nothing or throws, the code falls
                ' back to selecting from the table itself.
                If IsTempTable Then
                    ' This tempdb lookup compares names case-insensitively, unlike the lookup used
                    ' for ordinary tables.
                    sSql = "SELECT COUNT(*) FROM tempDB.INFORMATION_SCHEMA.TABLES WHERE UPPER(Table_Name)=UPPER('" & sTableName.Replace("'", "''") & "')"

                    Try
                        If CInt(ExecuteScalar(Conn, sSql, 0, Trans, True)) > 0 Then
                            ExistTable = True
                            ' Exit Function inside the Try returns at once with the True result,
                            ' skipping the direct probe below.
                            Exit Function
                        Else
                            ExistTable = False
                        End If
                    Catch ex As Exception
                        'Ignorieren und mit der nächsten Bedingung weitermachen: Tabellen in der Struktur "tempdb.dbo." können nicht abgefragt werden, in SQL-Server 2019
                    End Try

                    'Im Grunde die vereinfachte Logik von oben: Die Tabelle abzufragen ist die sicherste Variante festzustellen, ob die Temp-Tabelle noch existiert. Damit funktioniert auch temp.insert, update, delete nach einen select * into
                    sSql = "SELECT COUNT(*) FROM " & sTableName

                    Try
                        ' The name is concatenated without quotes, so it is parsed as a table
                        ' reference; the statement succeeding is taken as proof that the table
                        ' exists, and its count is discarded.
                        ExecuteScalar(Conn, sSql, 0, Trans, False)

                        ExistTable = True
                        Exit Function
                    Catch ex As Exception
                        ' Any failure of the probe becomes False here, so it never reaches the
                        ' outer wrapping exception.
                        ExistTable = False
                        Exit Function
                    End Try

                Else
                    ' Ordinary tables are matched by exact Table_Name in any schema of the current
                    ' database.
                    sSql = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE Table_Name='" & sTableName.Replace("'", "''") & "'"

                    If CInt(ExecuteScalar(Conn, sSql, 0, Trans, True)) > 0 Then
                        ExistTable = True
                    End If
                End If

                'Ist die Verbindung SQLServerCE
            ElseIf TypeOf Connection Is SqlCeConnection Then
                Dim Conn As SqlCeConnection
                Dim Trans As SqlCeTransaction
                Dim iResult As Integer

                Conn = TryCast(Connection, SqlCeConnection)
                Trans = TryCast(Transaction, SqlCeTransaction)

                If Conn.State = ConnectionState.Closed Then
                    Conn.Open()
                End If

                ' SQL Server Compact builds its own SqlCeCommand instead of using ExecuteScalar,
                ' and attaches the transaction only when one was passed.
                Dim cmd As New SqlCeCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME='" & sTableName.Replace("'", "''") & "'", Conn)


                If Trans IsNot Nothing Then
                    cmd.Transaction = Trans
                End If
                ' CInt converts the COUNT(*) result, and any count above zero sets the result.
                iResult = CInt(cmd.ExecuteScalar)

                If iResult > 0 Then
                    ExistTable = True
                Else : ExistTable = False
                End If

                'Ist die Verbindung Oracle
            ElseIf TypeOf Connection Is OracleConnection Then
                Dim Conn As OracleConnection
                Dim Trans As OracleTransaction

                Conn = TryCast(Connection, OracleConnection)
                Trans = TryCast(Transaction, OracleTransaction)

                If Conn.State = ConnectionState.Closed Then
                    Conn.Open()
                End If

                sSql = "SELECT COUNT(*) FROM USER_TABLES WHERE TABLE_NAME='" & sTableName.ToUpper.Replace("'", "''") & "'"

                If CInt(ExecuteScalar(Conn, sSql, 0, Trans, True)) > 0 Then
                    ExistTable = True
                End If

            ElseIf TypeOf Connection Is NpgsqlConnection Then
                Dim Conn As NpgsqlConnection
                Dim Trans As NpgsqlTransaction


                Conn = TryCast(Connection, NpgsqlConnection)
                Trans = TryCast(Transaction, NpgsqlTransaction)

                If Conn.State = ConnectionState.Closed Then
                    Conn.Open()
                End If

                If sTableName.Contains(".") Then
                    s = sTableName.Split("."c)
                    ' relkind='r' keeps ordinary tables, and relpersistence='t' accepts a
                    ' temporary table of that name in any schema, so "sales.tmp_x" also matches a
                    ' temp table tmp_x outside sales.
                    sSql = "SELECT COUNT(*) FROM pg_catalog.pg_class LEFT JOIN pg_catalog.pg_namespace ON pg_catalog.pg_namespace.oid = pg_catalog.pg_class.relnamespace WHERE UPPER(relname) = UPPER('" & s(1).Replace("'", "''") & "') AND relkind='r' AND (UPPER(nspname)='" & s(0).ToUpper.Replace("'", "''") & "' OR relpersistence='t')"

                    If CInt(ExecuteScalar(Conn, sSql, 0, Trans, True)) > 0 Then
                        ExistTable = True
                    End If
                Else
                    ' The same pg_class lookup without a schema: the name matches in
                    ' current_schema() or as a temporary table.
                    sSql = "SELECT COUNT(*) FROM pg_catalog.pg_class LEFT JOIN pg_catalog.pg_namespace ON pg_catalog.pg_namespace.oid = pg_catalog.pg_class.relnamespace WHERE UPPER(relname) = UPPER('" & sTableName.Replace("'", "''") & "') AND relkind='r' AND (nspname=current_schema() OR relpersistence='t')"

                    If CInt(ExecuteScalar(Conn, sSql, 0, Trans, True)) > 0 Then
                        ExistTable = True
                    End If
                End If


                ' Only after a catalog hit for a temp table is the table itself queried, and a
                ' return of -1 from Execute turns the result back to False.
                If IsTempTable AndAlso ExistTable Then
                    'Lt. Kommentare oben müssen wir die Tabelle zum Teil abfragen, die omnpi_temp-Logik ist nur am SQL-Server relevant
                    sSql = "SELECT COUNT(*) FROM " & sTableName

                    'Wir prüfen hier auf fehlerfreie Ausführung
                    If Execute(Conn, sSql, 100, Trans, False) = -1 Then
                        ExistTable = False
                    End If
                End If

                'SQLite
            ElseIf TypeOf Connection Is SQLiteConnection Then
                Dim Conn As SQLiteConnection
                Dim Trans As SQLiteTransaction

                Conn = TryCast(Connection, SQLiteConnection)
                Trans = TryCast(Transaction, SQLiteTransaction)

                If Conn.State = ConnectionState.Closed Then
                    Conn.Open()
                End If

                ' Every sqlite_master row whose tbl_name equals the name adds to the count,
                ' including the table row itself and rows for its indexes or triggers; only a
                ' count above zero matters.
                sSql = "SELECT COUNT(*) FROM sqlite_master WHERE UPPER(tbl_name) = UPPER('" & sTableName.Replace("'", "''") & "')"

                If CInt(ExecuteScalar(Conn, sSql, 0, Trans, True)) > 0 Then
                    ExistTable = True
                End If

            Else
                ' Any other provider type is answered False.
                ExistTable = False
                Exit Function
            End If

        Catch Ex As Exception
            ' The message carries the last SQL text built, which helps trace which branch failed.
            Throw New Exception("ExistTable war nicht erfolgreich. SQL: " & sSql, Ex)
        End Try
    End Function

End Class
End Namespace
