' Two helpers for a data-access layer that works with several database systems. ExistIndex finds
' the name of an index that covers a given column of a given table. GetSQLDataType turns a .NET
' type, a type name or an enum value into column-type text for a chosen database system.
' ExistIndex branches first on the runtime type of the connection object, and for OleDb again on
' the system DBMS reports; it opens a closed connection before querying and returns the first
' index name found or an empty string. The enum and type-name overloads resolve a System.Type and
' forward to the System.Type overload, which either honours an explicit SQL field type by
' recursing with a fixed .NET type or maps the type's full name for each system.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Management
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ServiceProcess
Imports System.DirectoryServices
Imports Npgsql

Namespace Components
    Partial Public Class clsAccess

        ''''''''''''''''''''''''''''
        '   Klasse Index
        ''''''''''''''''''''''''''''

        Public Function ExistIndex(ByVal Connection As Object, ByVal sTableName As String, ByVal sFieldName As String, Optional nCommandTimeout As Integer = Nothing, Optional ByVal Transaction As Object = Nothing, Optional ByVal IsTempTable As Boolean = False) As String
            ' Returns the name of an index whose columns include sFieldName on table sTableName.
            ' It returns an empty string when Connection is Nothing, when nothing matches, and on
            ' the Oracle, PostgreSQL and MySQL cases under OleDb and on the managed Oracle branch,
            ' which return an empty string without querying. Where several indexes match, only the
            ' first row's value comes back.
            Dim CurrentDBMS As eDBMS
            Dim SqlString As String
            Dim dtIndexes As DataTable
            Dim sSplit() As String

            If Connection Is Nothing Then Return ""
            ' Single quotes are doubled only for the SQL Server and SQL Server Compact queries
            ' that are built by concatenation, e.g. table O'Hara becomes O''Hara inside the quoted
            ' literal. The parameterized branches below bind the raw names instead. A Nothing name
            ' becomes an empty string here.
            Dim sTableNameSql As String = If(sTableName, "").Replace("'", "''")
            Dim sFieldNameSql As String = If(sFieldName, "").Replace("'", "''")
            ' An OleDb connection can point at several database systems, so this branch asks DBMS
            ' which one it is and builds a query in that system's catalog dialect.
            If TypeOf (Connection) Is System.Data.OleDb.OleDbConnection Then
                Dim Cn As OleDbConnection = CType(Connection, OleDbConnection)
                ' TryCast yields Nothing when Transaction is missing or belongs to another
                ' provider, so the query then runs without a transaction.
                Dim Tr As OleDbTransaction = TryCast(Transaction, OleDbTransaction)
                CurrentDBMS = DBMS(Cn)
                ' GetSchema and the scalar query both need an open connection; the connection is
                ' opened only when closed and is not closed again in this method.
                If CType(Connection, OleDbConnection).State = ConnectionState.Closed Then CType(Connection, OleDbConnection).Open()
                Select Case CurrentDBMS
                    Case eDBMS.eSQLServer
                        ' With IsTempTable the same join runs against the tempDB catalog views
                        ' instead of the current database's catalog. The join goes from index to
                        ' table to index column to column, so an index is found through any column
                        ' that SYS.INDEX_COLUMNS lists for it.
                        If IsTempTable Then
                            SqlString = "SELECT i.name FROM tempDB.SYS.INDEXES AS i WITH (NOLOCK) " _
                                        & "INNER JOIN tempDB.SYS.TABLES AS t WITH (NOLOCK) ON i.[object_id] = t.[object_id] " _
                                        & "INNER JOIN tempDB.SYS.INDEX_COLUMNS AS ic WITH (NOLOCK) ON i.[object_id] = ic.[object_id] AND i.index_id = ic.index_id " _
                                        & "INNER JOIN tempDB.SYS.columns AS c WITH (NOLOCK) ON i.[object_id] = c.[object_id] AND ic.column_id = c.column_id " _
                                        & "WHERE t.name='" & sTableNameSql & "' AND c.name='" & sFieldNameSql & "'"
                        Else
                            SqlString = "SELECT i.name FROM SYS.INDEXES AS i WITH (NOLOCK) " _
                                        & "INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON i.[object_id] = t.[object_id] " _
                                        & "INNER JOIN SYS.INDEX_COLUMNS AS ic WITH (NOLOCK) ON i.[object_id] = ic.[object_id] AND i.index_id = ic.index_id " _
                                        & "INNER JOIN SYS.columns AS c WITH (NOLOCK) ON i.[object_id] = c.[object_id] AND ic.column_id = c.column_id " _
                                        & "WHERE t.name='" & sTableNameSql & "' AND c.name='" & sFieldNameSql & "'"

                        End If
                        ' The scalar result passes through clsGlobalFunctions.NZ with an
                        ' empty-string fallback and is then converted to text. nCommandTimeout (0
                        ' when omitted) and the trailing False go to ExecuteScalar unchanged.
                        Return clsGlobalFunctions.NZ(ExecuteScalar(CType(Connection, OleDbConnection), SqlString, nCommandTimeout, Tr, False), "").ToString

                    Case eDBMS.eSQLServerCompact
                        ' SQL Server Compact exposes indexes through INFORMATION_SCHEMA.Indexes,
                        ' whose rows carry both TABLE_NAME and COLUMN_NAME, so a single filter
                        ' finds an index on the field.
                        SqlString = "SELECT INDEX_NAME FROM INFORMATION_SCHEMA.Indexes WHERE TABLE_NAME='" & sTableNameSql & "' AND COLUMN_NAME='" & sFieldNameSql & "'"
                        Return clsGlobalFunctions.NZ(ExecuteScalar(CType(Connection, OleDbConnection), SqlString, nCommandTimeout, Tr, False), "").ToString

                    Case eDBMS.eAccess
                        ' For Access the whole OleDb Indexes schema table is loaded and scanned in
                        ' memory rather than queried with a filter.
                        dtIndexes = CType(Connection, OleDbConnection).GetSchema("Indexes", Nothing)
                        For Each dvIndexRow As DataRow In dtIndexes.Rows
                            ' Column 2 is compared with the table name and column 17 with the
                            ' field name, both sides lowercased and trimmed, so "Orders " matches
                            ' "orders". The first matching row's column 5 is returned. Without a
                            ' match the loop ends, and control falls through to the final Return
                            ' "".
                            If dvIndexRow(2).ToString.ToLower.Trim = sTableName.ToLower.Trim AndAlso dvIndexRow(17).ToString.ToLower.Trim = sFieldName.ToLower.Trim Then
                                Return dvIndexRow(5).ToString
                            End If
                        Next
                    Case eDBMS.eOracle
                        Return ""
                    Case eDBMS.ePostGreSQL
                        Return ""
                    Case eDBMS.eMySQL
                        Return ""
                End Select


            ElseIf TypeOf (Connection) Is System.Data.SqlClient.SqlConnection Then
                ' A SqlClient connection always means SQL Server, so no DBMS lookup is needed and
                ' the same two catalog queries as in the OleDb SQL Server case are built.
                Dim Cn As SqlConnection = CType(Connection, SqlConnection)
                Dim Tr As SqlTransaction = TryCast(Transaction, SqlTransaction)
                If Cn.State = ConnectionState.Closed Then Cn.Open()
                If IsTempTable Then
                    SqlString = "SELECT i.name FROM tempDB.SYS.INDEXES AS i WITH (NOLOCK) " _
                                & "INNER JOIN tempDB.SYS.TABLES AS t WITH (NOLOCK) ON i.[object_id] = t.[object_id] " _
                                & "INNER JOIN tempDB.SYS.INDEX_COLUMNS AS ic WITH (NOLOCK) ON i.[object_id] = ic.[object_id] AND i.index_id = ic.index_id " _
                                & "INNER JOIN tempDB.SYS.columns AS c WITH (NOLOCK) ON i.[object_id] = c.[object_id] AND ic.column_id = c.column_id " _
                                & "WHERE t.name='" & sTableNameSql & "' AND c.name='" & sFieldNameSql & "'"
                Else
                    SqlString = "SELECT i.name FROM SYS.INDEXES AS i WITH (NOLOCK) " _
                                & "INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON i.[object_id] = t.[object_id] " _
                                & "INNER JOIN SYS.INDEX_COLUMNS AS ic WITH (NOLOCK) ON i.[object_id] = ic.[object_id] AND i.index_id = ic.index_id " _
                                & "INNER JOIN SYS.columns AS c WITH (NOLOCK) ON i.[object_id] = c.[object_id] AND ic.column_id = c.column_id " _
                                & "WHERE t.name='" & sTableNameSql & "' AND c.name='" & sFieldNameSql & "'"
                End If
                ' Result handling is the same as in the OleDb SQL Server case, through the
                ' SqlConnection overload of ExecuteScalar.
                Return clsGlobalFunctions.NZ(ExecuteScalar(CType(Connection, SqlConnection), SqlString, nCommandTimeout, Tr, False), "").ToString
            ElseIf TypeOf Connection Is System.Data.SqlServerCe.SqlCeConnection Then
                Dim Cn As System.Data.SqlServerCe.SqlCeConnection = CType(Connection, System.Data.SqlServerCe.SqlCeConnection)
                If Cn.State = ConnectionState.Closed Then Cn.Open()
                ' SQL Server CE is queried with bound parameters, so the unescaped names are
                ' passed rather than the quote-doubled ones.
                Dim Cmd As New System.Data.SqlServerCe.SqlCeCommand("SELECT INDEX_NAME FROM INFORMATION_SCHEMA.INDEXES WHERE TABLE_NAME=@TableName AND COLUMN_NAME=@FieldName", Cn)
                Cmd.Parameters.AddWithValue("@TableName", If(sTableName, ""))
                Cmd.Parameters.AddWithValue("@FieldName", If(sFieldName, ""))
                If Transaction IsNot Nothing Then
                    ' CType is used here rather than TryCast, so a supplied transaction must be an
                    ' SqlCeTransaction or the cast throws.
                    Cmd.Transaction = CType(Transaction, System.Data.SqlServerCe.SqlCeTransaction)
                End If
                Dim Index As Object = Cmd.ExecuteScalar
                ' ExecuteScalar returns Nothing when no row matches, and that becomes an empty
                ' string.
                If Index IsNot Nothing Then
                    Return CType(Index, String)
                Else
                    Return ""
                End If
            ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
                Return ""

            ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
                Dim Cn As NpgsqlConnection = CType(Connection, NpgsqlConnection)
                Dim Tr As NpgsqlTransaction = TryCast(Transaction, NpgsqlTransaction)
                If Cn.State = ConnectionState.Closed Then Cn.Open()
                Dim Cmd As NpgsqlCommand
                ' A dotted name is read as schema.table. For public.Orders, the schema parameter
                ' is PUBLIC and is compared with UPPER(nspname), while Orders is uppercased on
                ' both sides in SQL. Only the first two dot-separated parts are used.
                If sTableName.Contains(".") Then
                    sSplit = sTableName.Split("."c)
                    ' pg_index stores each index's key columns as attribute numbers in the indkey
                    ' array. unnest turns that array into one row per column, so each column can
                    ' be joined to pg_attribute and filtered by name.
                    Cmd = New NpgsqlCommand("SELECT irel.relname AS index_name " _
                        & "FROM pg_index AS i " _
                        & "JOIN pg_class AS trel ON trel.oid = i.indrelid " _
                        & "JOIN pg_namespace AS tnsp ON trel.relnamespace = tnsp.oid " _
                        & "JOIN pg_class AS irel ON irel.oid = i.indexrelid " _
                        & "CROSS JOIN LATERAL unnest (i.indkey) WITH ORDINALITY AS c (colnum, ordinality) " _
                        & "JOIN pg_attribute AS a ON trel.oid = a.attrelid AND a.attnum = c.colnum " _
                        & "WHERE UPPER(tnsp.nspname)=@SchemaName AND UPPER(a.attname)=@FieldName AND UPPER(trel.relname)=UPPER(@TableName)", Cn)
                    Cmd.Parameters.AddWithValue("@SchemaName", sSplit(0).ToUpper)
                    ' The field name is uppercased here and compared with UPPER(attname), so
                    ' CustomerId and customerid both match a column named customerid.
                    Cmd.Parameters.AddWithValue("@FieldName", sFieldName.ToUpper)
                    Cmd.Parameters.AddWithValue("@TableName", sSplit(1))
                Else
                    ' Without a schema prefix the search is limited to current_schema(), the first
                    ' existing schema on the search path.
                    Cmd = New NpgsqlCommand("SELECT irel.relname AS index_name " _
                        & "FROM pg_index AS i " _
                        & "JOIN pg_class AS trel ON trel.oid = i.indrelid " _
                        & "JOIN pg_namespace AS tnsp ON trel.relnamespace = tnsp.oid " _
                        & "JOIN pg_class AS irel ON irel.oid = i.indexrelid " _
                        & "CROSS JOIN LATERAL unnest (i.indkey) WITH ORDINALITY AS c (colnum, ordinality) " _
                        & "JOIN pg_attribute AS a ON trel.oid = a.attrelid AND a.attnum = c.colnum " _
                        & "WHERE tnsp.nspname=current_schema() AND UPPER(a.attname)=@FieldName AND UPPER(trel.relname)=UPPER(@TableName)", Cn)
                    Cmd.Parameters.AddWithValue("@FieldName", sFieldName.ToUpper)
                    Cmd.Parameters.AddWithValue("@TableName", sTableName)
                End If
                ' Tr is Nothing when Transaction is not an NpgsqlTransaction, so a transaction
                ' object from another provider leaves the command without one.
                If Transaction IsNot Nothing Then
                    Cmd.Transaction = Tr
                End If
                Dim Index As Object = Cmd.ExecuteScalar
                If Index IsNot Nothing Then
                    Return CType(Index, String)
                Else
                    Return ""
                End If
            ElseIf TypeOf Connection Is System.Data.SQLite.SQLiteConnection Then
                Dim Cn As System.Data.SQLite.SQLiteConnection = CType(Connection, System.Data.SQLite.SQLiteConnection)
                Dim Tr As System.Data.SQLite.SQLiteTransaction = TryCast(Transaction, System.Data.SQLite.SQLiteTransaction)
                If Cn.State = ConnectionState.Closed Then Cn.Open()
                ' SQLite keeps each index's CREATE statement in sqlite_master.sql. An index counts
                ' when that uppercased text contains the field name anywhere, so this is a
                ' substring test rather than a per-column match. Implicitly created indexes have
                ' NULL there and never match.
                Dim Cmd As New System.Data.SQLite.SQLiteCommand("SELECT name FROM sqlite_master WHERE type='index' AND UPPER(SQL) LIKE '%' || @FieldName || '%' AND UPPER(tbl_name)=UPPER(@TableName)", Cn)
                ' The field name is trimmed and uppercased before it is bound, because the LIKE
                ' pattern is compared against uppercased SQL text.
                Cmd.Parameters.AddWithValue("@FieldName", sFieldName.Trim.ToUpper)
                Cmd.Parameters.AddWithValue("@TableName", If(sTableName, ""))
                If Transaction IsNot Nothing Then
                    Cmd.Transaction = Tr
                End If
                Dim Index As Object = Cmd.ExecuteScalar
                If Index IsNot Nothing Then
                    Return CType(Index, String)
                Else
                    Return ""
                End If
            End If
            ' Reached when Connection is none of the listed provider types, or when the Access
            ' scan found no matching row.
            Return ""
        End Function

        ''' <summary>
        ''' Resolves the enum value to a type name through GetSystemTypeName and then to a
        ''' System.Type. An unresolvable name gives Nothing, and the System.Type overload then
        ''' returns an empty string unless SQLFieldType is set. Oracle_MemoAsCLOB is not forwarded,
        ''' so it stays True.
        ''' </summary>
        Public Function GetSQLDataType(ByVal DataType As eBasisDataTypes, ByVal DBMS As eDBMS, Optional ByVal SQLFieldType As String = "", Optional TextField_Length As Integer = 255, Optional ByVal TextField_UseUniCodeText As Boolean = False, Optional ByVal NumberField_Length As Integer = 18, Optional ByVal NumberField_Precision As Integer = 8) As String
            Dim Typ As System.Type = System.Type.GetType(GetSystemTypeName(DataType))
            Return GetSQLDataType(Typ, DBMS, SQLFieldType, TextField_Length, TextField_UseUniCodeText, NumberField_Length, NumberField_Precision)
        End Function

        ''' <summary>
        ''' Gets the SQL data type.
        ''' </summary>
        ''' <param name="DataTypeName">Name of the data type.</param>
        ''' <param name="DBMS">The DBMS.</param>
        ''' <param name="SQLFieldType">Type of the SQL field.</param>
        ''' <param name="TextField_Length">Length of the text field.</param>
        ''' <param name="TextField_UseUniCodeText">if set to <c>true</c> [text field use uni code text].</param>
        ''' <param name="NumberField_Length">Length of the number field.</param>
        ''' <param name="NumberField_Precision">The number field precision.</param>
        ''' <returns>System.String.</returns>
        Public Function GetSQLDataType(ByVal DataTypeName As String, ByVal DBMS As eDBMS, Optional ByVal SQLFieldType As String = "", Optional TextField_Length As Integer = 255, Optional ByVal TextField_UseUniCodeText As Boolean = False, Optional ByVal NumberField_Length As Integer = 18, Optional ByVal NumberField_Precision As Integer = 8) As String
            ' Type.GetType resolves core names such as System.Int32 or System.String without an
            ' assembly qualifier. Other names must be assembly-qualified, or they resolve to
            ' Nothing.
            Dim Typ As System.Type = System.Type.GetType(DataTypeName)
            Return GetSQLDataType(Typ, DBMS, SQLFieldType, TextField_Length, TextField_UseUniCodeText, NumberField_Length, NumberField_Precision)
        End Function

        ''' <summary>
        ''' Liefert den SQL Datentyp zu einem Standarddatentyp
        ''' </summary>
        Public Function GetSQLDataType(ByVal DataType As System.Type, ByVal DBMS As eDBMS, Optional ByVal SQLFieldType As String = "", Optional TextField_Length As Integer = 255, Optional ByVal TextField_UseUniCodeText As Boolean = False, Optional ByVal NumberField_Length As Integer = 18, Optional ByVal NumberField_Precision As Integer = 8, Optional ByVal Oracle_MemoAsCLOB As Boolean = True) As String

            ' An explicit SQLFieldType takes precedence over DataType. A blank or whitespace-only
            ' value means the type mapping below is used.
            If SQLFieldType.Trim <> "" Then
                ' When Unicode is requested, TEXT and MEMO are renamed to NTEXT and NMEMO, so the
                ' Select below routes them to the Unicode string mapping.
                If TextField_UseUniCodeText Then
                    Select Case SQLFieldType.Trim.ToUpper
                        Case "TEXT" : SQLFieldType = "NTEXT"
                        Case "MEMO" : SQLFieldType = "NMEMO"
                    End Select
                End If

                Select Case SQLFieldType.Trim.ToUpper
                    ' LONGBINARY is mapped as System.Object, e.g. BLOB for Oracle or BYTEA for
                    ' PostgreSQL. The recursive calls leave SQLFieldType empty, so they go
                    ' straight to the type mapping.
                    Case "LONGBINARY" : Return GetSQLDataType(System.Type.GetType("System.Object"), DBMS, , 255, False, 18, 8)
                    Case "TEXT",
                         "MEMO" 'Zu berücksichtigen: PostgreSQL liefert in der MemoFelddefinition die MemoLänge gleich als Text mit!
                        ' For Oracle a length of 0 normally ends as CLOB. With Oracle_MemoAsCLOB
                        ' False a bounded length is set instead, so TEXT with length 0 becomes
                        ' VARCHAR2(4000 CHAR). The recursive call does not pass Oracle_MemoAsCLOB,
                        ' so it is True there, and a length left at 0 gives CLOB.
                        If DBMS = eDBMS.eOracle Then
                            If TextField_Length = 0 AndAlso Oracle_MemoAsCLOB = False Then
                                If TextField_UseUniCodeText Then
                                    TextField_Length = 2000
                                Else
                                    TextField_Length = 4000
                                End If
                            End If
                        End If
                        Return GetSQLDataType(System.Type.GetType("System.String"), DBMS, , TextField_Length, False, 18, 8)
                    Case "NTEXT",
                         "NMEMO"
                        ' Unicode text keeps the given length. For SQL Server, 100 gives
                        ' NVARCHAR(100) and 0 gives NVARCHAR(MAX); for Oracle, 3000 is capped to
                        ' NVARCHAR2(2000).
                        Return GetSQLDataType(System.Type.GetType("System.String"), DBMS, , TextField_Length, True, 18, 8)
                    ' GEOMETRY is mapped only for Oracle and SQL Server; every other system gets
                    ' an empty string.
                    Case "GEOMETRY"
                        Select Case DBMS
                            Case eDBMS.eOracle : Return "SDO.GEOMETRY"
                            Case eDBMS.eSQLServer : Return "GEOMETRY"
                            Case Else : Return ""
                        End Select
                    Case Else
                        ' Any other explicit type is returned as passed, not trimmed or
                        ' uppercased, so "decimal(10,2)" comes back exactly as written.
                        Return SQLFieldType
                End Select
            End If

            ' A type name that failed to resolve arrives here as Nothing.
            If DataType Is Nothing Then Return ""

            ' The mapping keys on the lowercased full type name. Int32 and Int64 share one
            ' mapping, and any full name not listed here, System.String included, takes the Case
            ' Else text mapping.
            Select Case DataType.FullName.ToLower.Trim

                Case "system.integer",
                     "system.int",
                     "system.int32",
                     "system.int64"
                    Select Case DBMS
                        Case eDBMS.eAccess : Return "INT"
                        Case eDBMS.eOracle : Return "NUMBER(10)"
                        Case eDBMS.eSQLServerCompact : Return "INTEGER"
                        Case eDBMS.eSQLServer : Return "INT"
                        Case eDBMS.ePostGreSQL : Return "BIGINT"
                        Case eDBMS.eMySQL : Return "BIGINT"
                        Case eDBMS.eSQLite : Return "INTEGER"
                    End Select
                Case "system.guid"
                    Select Case DBMS
                        Case eDBMS.eAccess : Return "GUID"
                        Case eDBMS.eOracle : Return "VARCHAR2(38 CHAR)"
                        Case eDBMS.eSQLServerCompact : Return "UNIQUEIDENTIFIER"
                        Case eDBMS.eSQLServer : Return "UNIQUEIDENTIFIER"
                        Case eDBMS.ePostGreSQL : Return "UUID"
                        Case eDBMS.eMySQL : Return "VARCHAR(38)"
                        Case eDBMS.eSQLite : Return "TEXT(38)"
                    End Select
                ' The date and datetime keys differ only for SQL Server Compact and SQL Server;
                ' every other system gets the same type for both.
                Case "system.date"
                    Select Case DBMS
                        Case eDBMS.eAccess : Return "DATE"
                        Case eDBMS.eOracle : Return "DATE"
                        Case eDBMS.eSQLServerCompact : Return "DATE"
                        Case eDBMS.eSQLServer : Return "DATE"
                        Case eDBMS.ePostGreSQL : Return "TIMESTAMP"
                        Case eDBMS.eMySQL : Return "DATETIME"
                        Case eDBMS.eSQLite : Return "DATETIME"
                    End Select
                Case "system.datetime"
                    Select Case DBMS
                        Case eDBMS.eAccess : Return "DATE"
                        Case eDBMS.eOracle : Return "DATE"
                        Case eDBMS.eSQLServerCompact : Return "DATETIME"
                        Case eDBMS.eSQLServer : Return "DATETIME"
                        Case eDBMS.ePostGreSQL : Return "TIMESTAMP"
                        Case eDBMS.eMySQL : Return "DATETIME"
                        Case eDBMS.eSQLite : Return "DATETIME"
                    End Select
                Case "system.boolean"
                    Select Case DBMS
                        Case eDBMS.eAccess : Return "BIT"
                        Case eDBMS.eOracle : Return "NUMBER(1)"
                        Case eDBMS.eSQLServerCompact : Return "BIT"
                        Case eDBMS.eSQLServer : Return "BIT"
                        Case eDBMS.ePostGreSQL : Return "SMALLINT"
                        Case eDBMS.eMySQL : Return "BIT"
                        Case eDBMS.eSQLite : Return "NUMERIC"
                    End Select
                Case "system.byte"
                    Select Case DBMS
                        Case eDBMS.eAccess : Return "BYTE"
                        Case eDBMS.eOracle : Return "NUMBER(3)"
                        Case eDBMS.eSQLServerCompact : Return "TINYINT"
                        Case eDBMS.eSQLServer : Return "TINYINT"
                        Case eDBMS.ePostGreSQL : Return "SMALLINT"
                        Case eDBMS.eMySQL : Return "TINYINT"
                        Case eDBMS.eSQLite : Return "INTEGER"
                    End Select
                Case "system.double"
                    ' A NumberField_Length of 0 asks for a floating-point column. Any other length
                    ' gives a fixed type of that length and precision, so the defaults 18 and 8
                    ' produce DECIMAL(18,8), or NUMBER(18,8) on Oracle. Access and SQLite ignore
                    ' the length and get DOUBLE and REAL.
                    If NumberField_Length = 0 Then
                        Select Case DBMS
                            Case eDBMS.eAccess : Return "DOUBLE"
                            Case eDBMS.eOracle : Return "NUMBER"
                            Case eDBMS.eSQLServerCompact : Return "FLOAT"
                            Case eDBMS.eSQLServer : Return "FLOAT(53)"
                            Case eDBMS.ePostGreSQL : Return "DOUBLE PRECISION"
                            Case eDBMS.eMySQL : Return "DOUBLE"
                            Case eDBMS.eSQLite : Return "REAL"
                        End Select
                    End If
                    Select Case DBMS
                        Case eDBMS.eAccess : Return "DOUBLE"
                        Case eDBMS.eOracle : Return "NUMBER(" & CStr(NumberField_Length) & "," & CStr(NumberField_Precision) & ")"
                        Case eDBMS.eSQLServerCompact : Return "DECIMAL(" & CStr(NumberField_Length) & "," & CStr(NumberField_Precision) & ")"
                        Case eDBMS.eSQLServer : Return "DECIMAL(" & CStr(NumberField_Length) & "," & CStr(NumberField_Precision) & ")"
                        Case eDBMS.ePostGreSQL : Return "DECIMAL(" & CStr(NumberField_Length) & "," & CStr(NumberField_Precision) & ")"
                        Case eDBMS.eMySQL : Return "DECIMAL(" & CStr(NumberField_Length) & "," & CStr(NumberField_Precision) & ")"
                        Case eDBMS.eSQLite : Return "REAL"
                    End Select
                ' System.Object stands for binary content; an explicit LONGBINARY field type is
                ' also routed here.
                Case "system.object"
                    Select Case DBMS
                        Case eDBMS.eAccess : Return "LONGBINARY"
                        Case eDBMS.eOracle : Return "BLOB"
                        Case eDBMS.eSQLServerCompact : Return "IMAGE"
                        Case eDBMS.eSQLServer : Return "IMAGE"
                        Case eDBMS.ePostGreSQL : Return "BYTEA"
                        Case eDBMS.eMySQL : Return "BLOB"
                        Case eDBMS.eSQLite : Return "BLOB"
                    End Select

                Case Else 'Standardtyp:String <=> PostgreSQL: Standarltyp TEXT
                    ' Access lengths above 255 are reset to 0, which selects MEMO below. For
                    ' example, 300 gives MEMO and 100 gives TEXT(100).
                    If DBMS = eDBMS.eAccess Then
                        If TextField_Length > 255 Then TextField_Length = 0 'Entspricht der Minimallänge des Memofeldes
                    End If

                    If TextField_UseUniCodeText Then
                        If DBMS = eDBMS.eOracle Then
                            ' With Oracle_MemoAsCLOB False, a length of 0 becomes 4000 instead of
                            ' producing CLOB. In this Unicode branch it is then capped to 2000,
                            ' giving NVARCHAR2(2000).
                            If TextField_Length = 0 AndAlso Oracle_MemoAsCLOB = False Then TextField_Length = 4000
                        End If

                        ' A length of 0 means unbounded text, so each system gets its large-text
                        ' type here.
                        If TextField_Length = 0 Then
                            '-----------------------------------------------------------------------------------------------------------
                            ' UNICODE Typen: Memo, CLOB, NTEXT, NVARCHAR(MAX), TEXT
                            '-----------------------------------------------------------------------------------------------------------
                            Select Case DBMS
                                Case eDBMS.eAccess : Return "MEMO"
                                Case eDBMS.eOracle : Return "CLOB"
                                Case eDBMS.eSQLServerCompact : Return "NTEXT"
                                Case eDBMS.eSQLServer : Return "NVARCHAR(MAX)"
                                Case eDBMS.ePostGreSQL : Return "TEXT"
                                Case eDBMS.eMySQL : Return "TEXT"
                                Case eDBMS.eSQLite : Return "TEXT"
                            End Select
                        Else
                            Select Case DBMS
                                Case eDBMS.eAccess : Return "TEXT(" & CStr(TextField_Length) & ")"
                                Case eDBMS.eOracle
                                    ' NVARCHAR2 lengths are capped at 2000 here, half the VARCHAR2
                                    ' cap used in the non-Unicode branch.
                                    If TextField_Length > 2000 Then TextField_Length = 2000
                                    Return "NVARCHAR2(" & CStr(TextField_Length) & ")"
                                Case eDBMS.eSQLServerCompact : Return "NVARCHAR(" & CStr(TextField_Length) & ")"
                                Case eDBMS.eSQLServer : Return "NVARCHAR(" & CStr(TextField_Length) & ")"
                                Case eDBMS.ePostGreSQL : Return "CHARACTER VARYING(" & CStr(TextField_Length) & ")"
                                Case eDBMS.eMySQL : Return "VARCHAR(" & CStr(TextField_Length) & ")"
                                Case eDBMS.eSQLite : Return "TEXT(" & CStr(TextField_Length) & ")"
                            End Select
                        End If
                    Else
                        ' With Oracle_MemoAsCLOB False, a length of 0 becomes 4000, so the result
                        ' below is VARCHAR2(4000 CHAR) instead of CLOB.
                        If DBMS = eDBMS.eOracle Then
                            If TextField_Length = 0 AndAlso Oracle_MemoAsCLOB = False Then TextField_Length = 4000
                        End If

                        If TextField_Length = 0 Then
                            '-----------------------------------------------------------------------------------------------------------
                            ' Typen: Memo, CLOB, NTEXT, VARCHAR(MAX), TEXT
                            '-----------------------------------------------------------------------------------------------------------
                            Select Case DBMS
                                Case eDBMS.eAccess : Return "MEMO"
                                Case eDBMS.eOracle : Return "CLOB"
                                Case eDBMS.eSQLServerCompact : Return "NTEXT"
                                Case eDBMS.eSQLServer : Return "VARCHAR(MAX)"
                                Case eDBMS.ePostGreSQL : Return "TEXT"
                                Case eDBMS.eMySQL : Return "TEXT"
                                Case eDBMS.eSQLite : Return "TEXT"
                            End Select
                        Else
                            Select Case DBMS
                                Case eDBMS.eAccess : Return "TEXT(" & CStr(TextField_Length) & ")"
                                Case eDBMS.eOracle
                                    ' Lengths above 4000 are capped, so 5000 gives VARCHAR2(4000
                                    ' CHAR). The CHAR qualifier makes the length count characters
                                    ' rather than bytes.
                                    If TextField_Length > 4000 Then TextField_Length = 4000
                                    Return "VARCHAR2(" & CStr(TextField_Length) & " CHAR)"
                                ' SQL Server Compact gets NVARCHAR here, and NTEXT above, even
                                ' when Unicode was not requested.
                                Case eDBMS.eSQLServerCompact : Return "NVARCHAR(" & CStr(TextField_Length) & ")"
                                Case eDBMS.eSQLServer : Return "VARCHAR(" & CStr(TextField_Length) & ")"
                                Case eDBMS.ePostGreSQL : Return "CHARACTER VARYING(" & CStr(TextField_Length) & ")"
                                Case eDBMS.eMySQL : Return "VARCHAR(" & CStr(TextField_Length) & ")"
                                Case eDBMS.eSQLite : Return "TEXT(" & CStr(TextField_Length) & ")"
                            End Select
                        End If
                    End If
            End Select

            ' Reached when the inner Select for a matched type has no case for DBMS. The value is
            ' then mapped as a non-Unicode string with the current TextField_Length, while the
            ' number settings and Oracle_MemoAsCLOB go back to their defaults.
            Return GetSQLDataType(System.Type.GetType("System.String"), DBMS, , TextField_Length)
        End Function

    End Class
End Namespace
