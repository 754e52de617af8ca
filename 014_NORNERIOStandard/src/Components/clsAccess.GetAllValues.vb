' Reads schema details and column values from databases of several provider types, choosing the
' code path by the runtime type of an untyped connection object. Each connection-based method
' tests the connection's type, casts it and the optional transaction with TryCast, opens it if
' needed, then builds SQL by string concatenation and runs it through GetDataSet or a provider
' command and reader. Results come back as string lists, a VB Collection, an open data reader or a
' DataTable, and none of these methods closes the connection afterwards. GetDistinctValues and
' GetDataTable work on an in-memory DataTable through a DataView instead of a connection.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums


Namespace Components
Partial Public Class clsAccess
    ''' <summary>
    ''' Ermittelt den Datentyp-Namen des Feldes.
    ''' </summary>
    ''' <param name="Connection">Verbindung zu einer DB. Es werden SQLite Verbindungen unterstützt.</param>
    ''' <param name="TableName">Name der Tabelle</param>
    ''' <param name="FieldName">Name des Feldes</param>
    ''' <returns>Der Datentyp-Namen des Feldes oder  "" wenn nicht erfolgreich.</returns>
    Public Function GetFieldDataTypeName(ByVal Connection As Object,
                                    ByVal TableName As String,
                                    ByVal FieldName As String,
                                    Optional ByVal nCommandTimeout As Integer = 0,
                                    Optional ByVal Transaction As Object = Nothing) As String
        Dim sSQL As String = ""
        Dim rsResult As DataSet
        ' Only SQLite connections are looked up here; any other connection type skips straight to
        ' the empty-string return.
        If TypeOf Connection Is SQLite.SQLiteConnection Then
            Dim SQLiteConnection As SQLite.SQLiteConnection = TryCast(Connection, SQLite.SQLiteConnection)
            ' TryCast yields Nothing when no transaction is given or it belongs to another
            ' provider, and that Nothing is what GetDataSet then receives.
            Dim SQLiteTransaction As SQLite.SQLiteTransaction = TryCast(Transaction, SQLite.SQLiteTransaction)
            ' Only a Closed connection is opened; a connection in any other state is used as it
            ' is.
            If SQLiteConnection.State = ConnectionState.Closed Then SQLiteConnection.Open()
            sSQL = "PRAGMA table_info(" & TableName.Trim() & ")"
            rsResult = GetDataSet(SQLiteConnection, sSQL, 0, False, SQLiteTransaction, True, 0)
            If rsResult IsNot Nothing Then
                For Each DR As DataRow In rsResult.Tables(0).Rows
                    ' Names are trimmed on both sides and compared case-insensitively, so a
                    ' FieldName of " Price " matches a column declared as "price".
                    If clsGlobalFunctions.NZ(DR("name"), "").ToString.Trim.Equals(FieldName.Trim(), StringComparison.OrdinalIgnoreCase) Then
                        ' The declared type is returned trimmed and upper-cased, so a column
                        ' declared as "varchar(20)" yields "VARCHAR(20)".
                        Dim Ret As String = clsGlobalFunctions.NZ(DR("type"), "").ToString.Trim.ToUpper()
                        ' The DataSet is disposed here because the early return skips the Dispose
                        ' after the loop.
                        rsResult.Dispose()
                        Return Ret
                    End If
                Next
                rsResult.Dispose()
            End If
        End If
        ' Reached for non-SQLite connections, when GetDataSet gives Nothing, or when no column
        ' name matched.
        Return ""
    End Function


    ''' <summary>
    ''' Gibt die Value Einträge alle Datensätze des angegebenen Feldes, die den angegebenen Kriterien entsprechen zurück
    ''' </summary>
    ''' <param name="Connection">Verbindung zu einer DB. Es werden OLE Verbindungen oder SQLClient Verbindungen unterstützt.</param>
    ''' <param name="TableName">Name der Tabelle</param>
    ''' <param name="FieldName">Name des Feldes, deren Value Einträge ermittelt werden sollen</param>
    ''' <param name="WhereClause">Where Clause, Bedinung, welche Datensätze ermittelt werden sollen.</param>
    ''' <remarks>Gibt Empty Liste zurück, wenn Tabelle nicht gefunden wird oder Feld nicht gefunden bzw. keine passenden Datensätze gefunden wurden.</remarks>
    Public Function GetAllValues(ByVal Connection As Object,
                                 ByVal TableName As String,
                                 ByVal FieldName As String,
                                 ByVal WhereClause As String,
                                 Optional ByVal Transaction As Object = Nothing) As List(Of String)

        ' The list starts empty, so every early return and every connection type not handled below
        ' yields an empty list rather than Nothing.
        Dim oResultList As New List(Of String)
        Dim rstResult As DataSet
        If TypeOf Connection Is OleDb.OleDbConnection Then
            Dim cn As OleDb.OleDbConnection = TryCast(Connection, OleDb.OleDbConnection)
            Dim trans As OleDb.OleDbTransaction = TryCast(Transaction, OleDb.OleDbTransaction)
            If cn.State <> ConnectionState.Open Then cn.Open()
            ' Trim is called on WhereClause, so it must not be Nothing; pass "" to select from the
            ' whole table.
            If WhereClause.Trim() <> "" Then
                ' The field is aliased to its own name so that the column in the returned table
                ' can be read back with row(FieldName) below.
                rstResult = GetDataSet(cn, "SELECT DISTINCT " & FieldName & " AS " & FieldName & " FROM " & TableName & " WHERE " & WhereClause, 0, False, trans, True, 0)
            Else
                rstResult = GetDataSet(cn, "SELECT DISTINCT " & FieldName & " AS " & FieldName & " FROM " & TableName, 0, False, trans, True, 0)
            End If

            ' A missing DataSet or one without tables gives the empty list instead of an
            ' exception.
            If rstResult Is Nothing Then Return oResultList
            If rstResult.Tables.Count = 0 Then Return oResultList
            ' DISTINCT in the query means each value appears once; the list keeps the row order of
            ' the returned table, which has no ORDER BY behind it.
            oResultList = (From row As DataRow In rstResult.Tables(0) Select CStr(clsGlobalFunctions.NZ(row(FieldName), "failed"))).ToList()


        ElseIf TypeOf Connection Is SqlClient.SqlConnection Then
            Dim cn As SqlClient.SqlConnection = TryCast(Connection, SqlClient.SqlConnection)
            Dim trans As SqlClient.SqlTransaction = TryCast(Transaction, SqlClient.SqlTransaction)
            If cn.State <> ConnectionState.Open Then cn.Open()
            If WhereClause.Trim() <> "" Then
                rstResult = GetDataSet(cn, "SELECT DISTINCT " & FieldName & " AS " & FieldName & " FROM " & TableName & " WHERE " & WhereClause, 0, False, trans, True, 0)
            Else
                rstResult = GetDataSet(cn, "SELECT DISTINCT " & FieldName & " AS " & FieldName & " FROM " & TableName, 0, False, trans, True, 0)
            End If
            If rstResult Is Nothing Then Return oResultList
            If rstResult.Tables.Count = 0 Then Return oResultList
            oResultList = (From row As DataRow In rstResult.Tables(0) Select CStr(clsGlobalFunctions.NZ(row(FieldName), "failed"))).ToList()
        ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then
            Dim cn As SqlServerCe.SqlCeConnection = TryCast(Connection, SqlServerCe.SqlCeConnection)
            Dim trans As SqlServerCe.SqlCeTransaction = TryCast(Transaction, SqlServerCe.SqlCeTransaction)
            If cn.State <> ConnectionState.Open Then cn.Open()
            Dim cmd As SqlCeCommand
            If WhereClause.Trim() <> "" Then
                ' The SQL Server Compact branch uses no alias and reads through a data reader by
                ' column position 0 instead of by name through GetDataSet.
                cmd = New SqlServerCe.SqlCeCommand("SELECT DISTINCT " & FieldName & " FROM " & TableName & " WHERE " & WhereClause, cn, trans)
            Else
                cmd = New SqlServerCe.SqlCeCommand("SELECT DISTINCT " & FieldName & " FROM " & TableName, cn, trans)
            End If

            Using dr As SqlCeDataReader = cmd.ExecuteReader()
                While dr.Read
                    ' Unlike the other branches, each value here is passed through FormatGUID_Std
                    ' before it is added.
                    oResultList.Add(clsGlobalFunctions.FormatGUID_Std(dr.GetValue(0).ToString))
                End While
            End Using
            ' The command is disposed once the reader has been closed by the Using block above.
            cmd.Dispose()

        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            Dim cn As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim trans As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)
            If cn.State <> ConnectionState.Open Then cn.Open()
            If WhereClause.Trim() <> "" Then
                rstResult = GetDataSet(cn, "SELECT DISTINCT " & FieldName & " AS " & FieldName & " FROM " & TableName & " WHERE " & WhereClause, 0, False, trans, True, 0)
            Else
                rstResult = GetDataSet(cn, "SELECT DISTINCT " & FieldName & " AS " & FieldName & " FROM " & TableName, 0, False, trans, True, 0)
            End If
            If rstResult Is Nothing Then Return oResultList
            If rstResult.Tables.Count = 0 Then Return oResultList
            oResultList = (From row As DataRow In rstResult.Tables(0) Select CStr(clsGlobalFunctions.NZ(row(FieldName), "failed"))).ToList()

        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
            ' MySQL and SQLite connections throw NotImplementedException here instead of returning
            ' a list.
            Throw New NotImplementedException

        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
            Dim cn As Npgsql.NpgsqlConnection = TryCast(Connection, Npgsql.NpgsqlConnection)
            Dim trans As Npgsql.NpgsqlTransaction = TryCast(Transaction, Npgsql.NpgsqlTransaction)
            If cn.State <> ConnectionState.Open Then cn.Open()
            If WhereClause.Trim() <> "" Then
                rstResult = GetDataSet(cn, "SELECT DISTINCT " & FieldName & " AS " & FieldName & " FROM " & TableName & " WHERE " & WhereClause, 0, False, trans, True, 0)
            Else
                rstResult = GetDataSet(cn, "SELECT DISTINCT " & FieldName & " AS " & FieldName & " FROM " & TableName, 0, False, trans, True, 0)
            End If
            If rstResult Is Nothing Then Return oResultList
            If rstResult.Tables.Count = 0 Then Return oResultList
            oResultList = (From row As DataRow In rstResult.Tables(0) Select CStr(clsGlobalFunctions.NZ(row(FieldName), "failed"))).ToList()

        ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then
            Throw New NotImplementedException
        End If
        ' A Nothing connection also lands here, because every TypeOf test is False for Nothing, so
        ' the caller gets an empty list.
        Return oResultList
    End Function

    ''' <summary>
    ''' Gibt alle GUIDs als std Format zurück
    ''' </summary>
    ''' <param name="Connection">Verbindung zu einer DB. Es werden OLE Verbindungen oder SQLClient Verbindungen unterstützt.</param>
    ''' <param name="TableName">Name der Tabelle</param>
    ''' <param name="GUIDFieldName">Name des GUID Feldes</param>
    ''' <remarks>Gibt Empty Liste zurück, wenn Tabelle nicht gefunden wird oder Feld nicht gefunden bzw. keine passenden Datensätze gefunden wurden.</remarks>
    Public Function GetAllGUIDValues(ByVal Connection As Object,
                                     ByVal TableName As String,
                                     ByVal GUIDFieldName As String,
                                     Optional ByVal Transaction As Object = Nothing) As List(Of String)
        ' As in GetAllValues, unhandled connection types and Nothing give an empty list; this
        ' query has no DISTINCT and no WHERE, so there is one entry per row.
        Dim oResultList As New List(Of String)
        Dim rstResult As DataSet
        If TypeOf Connection Is OleDb.OleDbConnection Then
            Dim cn As OleDb.OleDbConnection = TryCast(Connection, OleDb.OleDbConnection)
            Dim trans As OleDb.OleDbTransaction = TryCast(Transaction, OleDb.OleDbTransaction)
            If cn.State <> ConnectionState.Open Then cn.Open()
            ' Each dialect turns the GUID column into text in SQL; for Access this is done with
            ' CStr and the result is aliased back to the field name.
            rstResult = GetDataSet(cn, "SELECT CStr(" & GUIDFieldName & ") AS " & GUIDFieldName & " FROM " & TableName, 0, False, trans, True, 0)

            If rstResult Is Nothing Then Return oResultList
            If rstResult.Tables.Count = 0 Then Return oResultList
            ' Rows are read by the aliased field name, which is why every SQL variant in this
            ' method uses the field name as its alias.
            oResultList = (From row As DataRow In rstResult.Tables(0) Select CStr(clsGlobalFunctions.NZ(row(GUIDFieldName), "failed"))).ToList()

        ElseIf TypeOf Connection Is SqlClient.SqlConnection Then
            Dim cn As SqlClient.SqlConnection = TryCast(Connection, SqlClient.SqlConnection)
            Dim trans As SqlClient.SqlTransaction = TryCast(Transaction, SqlClient.SqlTransaction)
            If cn.State <> ConnectionState.Open Then cn.Open()
            ' SQL Server casts the uniqueidentifier to a 36-character varchar and wraps it in
            ' braces, so each value comes back as a 38-character string of the form
            ' {xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx}.
            rstResult = GetDataSet(cn, "SELECT '{' + CAST(" & GUIDFieldName & " AS varchar(36)) + '}' AS " & GUIDFieldName & " FROM " & TableName, 0, False, trans, True, 0)

            If rstResult Is Nothing Then Return oResultList
            If rstResult.Tables.Count = 0 Then Return oResultList
            oResultList = (From row As DataRow In rstResult.Tables(0) Select CStr(clsGlobalFunctions.NZ(row(GUIDFieldName), "failed"))).ToList()

        ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then
            Dim cn As SqlServerCe.SqlCeConnection = TryCast(Connection, SqlServerCe.SqlCeConnection)
            Dim trans As SqlServerCe.SqlCeTransaction = TryCast(Transaction, SqlServerCe.SqlCeTransaction)
            If cn.State <> ConnectionState.Open Then cn.Open()

            ' SQL Server Compact gets the raw column value and does the formatting on the client
            ' through FormatGUID_Std instead of in SQL.
            Using cmd As New SqlServerCe.SqlCeCommand("SELECT " & GUIDFieldName & " FROM " & TableName, cn, trans)
                Using dr As SqlCeDataReader = cmd.ExecuteReader()
                    While dr.Read
                        oResultList.Add(clsGlobalFunctions.FormatGUID_Std(dr.GetValue(0).ToString))
                    End While
                End Using
            End Using

        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            Dim cn As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim trans As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)
            If cn.State <> ConnectionState.Open Then cn.Open()
            ' Oracle only upper-cases the stored value and adds no braces, so the shape of each
            ' string depends on how the column is stored.
            rstResult = GetDataSet(cn, "SELECT UPPER(" & GUIDFieldName & ") AS " & GUIDFieldName & " FROM " & TableName, 0, False, trans, True, 0)
            If rstResult Is Nothing Then Return oResultList
            If rstResult.Tables.Count = 0 Then Return oResultList
            oResultList = (From row As DataRow In rstResult.Tables(0) Select CStr(clsGlobalFunctions.NZ(row(GUIDFieldName), "failed"))).ToList()

        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
            Throw New NotImplementedException

        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
            Dim cn As Npgsql.NpgsqlConnection = TryCast(Connection, Npgsql.NpgsqlConnection)
            Dim trans As Npgsql.NpgsqlTransaction = TryCast(Transaction, Npgsql.NpgsqlTransaction)
            If cn.State <> ConnectionState.Open Then cn.Open()
            ' PostgreSQL uses || for concatenation and upper-cases the cast text before adding the
            ' braces, giving the same braced form as the SQL Server branch.
            rstResult = GetDataSet(cn, "SELECT '{' || UPPER(CAST(" & GUIDFieldName & " AS varchar(36))) || '}' AS " & GUIDFieldName & " FROM " & TableName, 0, False, trans, True, 0)
            If rstResult Is Nothing Then Return oResultList
            If rstResult.Tables.Count = 0 Then Return oResultList
            oResultList = (From row As DataRow In rstResult.Tables(0) Select CStr(clsGlobalFunctions.NZ(row(GUIDFieldName), "failed"))).ToList()

        ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then
            Throw New NotImplementedException
        End If
        Return oResultList
    End Function

    ''' <summary>
    ''' Gibt die Namen alle Tabellen zurück
    ''' </summary>
    ''' <param name="Connection">Verbindung zu einer DB. Es werden OLE Verbindungen oder SQLClient Verbindungen, SqlCeConnection, OracleConnection unterstützt</param>
    ''' <remarks>Gibt Nothing zurück, wenn keine Verbindung angegeben wurde oder der Verbindungstyp nicht unterstützt wird.</remarks>
    Public Function GetAllTables(ByVal Connection As Object, Optional Transaction As Object = Nothing, Optional inclViews As Boolean = False) As Microsoft.VisualBasic.Collection

        ' A VB Collection is 1-based, so callers indexing the result start at 1.
        Dim oResultCollection As New Microsoft.VisualBasic.Collection
        Dim dtTable As DataTable
        Dim SchemaName As String
        Dim nDBMS As BaseClasses.Enums.eDBMS
        Dim sSQL As String
        Dim rstResult As DataSet
        ' Unlike the value methods, a missing connection here returns Nothing rather than an empty
        ' result.
        If Connection Is Nothing Then Return Nothing
        If TypeOf Connection Is OleDb.OleDbConnection Then
            Dim cnn As OleDbConnection = TryCast(Connection, OleDbConnection)
            Dim Trans As OleDb.OleDbTransaction = TryCast(Transaction, OleDbTransaction)

            ' DBMS is asked which database sits behind the OleDb connection before it is opened;
            ' its answer picks between the schema path and the Oracle query below.
            nDBMS = DBMS(cnn)
            If cnn.State = ConnectionState.Closed Then cnn.Open()
            Select Case nDBMS
                ' Any DBMS value without a Case here leaves the collection empty and it is
                ' returned as such.
                Case eDBMS.eAccess, eDBMS.eAccess, eDBMS.eAccess
                    'Für die Ermittlung der Tabellen Namen wird die Schema Methode verwendet. Dataset ist aus mir nicht bekannten Gründen zu langsam.
                    dtTable = cnn.GetSchema("Tables")

                    ' The SortedList puts the names in key order, and its Add throws on a
                    ' duplicate key, for example a table and a view of the same name when
                    ' inclViews is True.
                    Dim sl As New System.Collections.Generic.SortedList(Of String, String)
                    For Each row As DataRow In dtTable.Rows
                        ' Only rows typed TABLE, and VIEW when inclViews is set, are taken; every
                        ' other TABLE_TYPE value is skipped.
                        If row("TABLE_TYPE").ToString = "TABLE" Then sl.Add(row("TABLE_NAME").ToString, row("TABLE_NAME").ToString)
                        If row("TABLE_TYPE").ToString = "VIEW" AndAlso inclViews Then sl.Add(row("TABLE_NAME").ToString, row("TABLE_NAME").ToString)
                    Next
                    For Each kvp As String In sl.Keys
                        oResultCollection.Add(kvp)
                    Next

                Case eDBMS.eOracle
                    'Für die Ermittlung der Tabellen Namen mit OELDB wird die Schema Methode verwendet. Dataset ist aus mir nicht bekannten Gründen zu langsam.
                    SchemaName = GetSchemaName(cnn, "", Trans)
                    ' The schema name is upper-cased and each single quote is doubled so it sits
                    ' inside the string literal, e.g. o'neil becomes 'O''NEIL'.
                    sSQL = "SELECT TABLE_NAME FROM ALL_TABLES WHERE OWNER='" & SchemaName.ToUpper.Replace("'", "''") & "' ORDER BY TABLE_NAME"
                    rstResult = GetDataSet(cnn, sSQL, 0, False, Trans, True, 0)
                    ' The rows of the first table are read directly, without the Nothing and
                    ' table-count checks used in the value methods.
                    For Each dr As DataRow In (rstResult.Tables(0)).Rows
                        oResultCollection.Add(dr("TABLE_NAME").ToString)
                    Next
            End Select
            Return oResultCollection
        ElseIf TypeOf Connection Is SqlClient.SqlConnection Then
            ' This branch does not use the Transaction argument; GetSchema runs on the connection
            ' alone.
            Dim cnn As SqlConnection = TryCast(Connection, SqlConnection)
            If cnn.State = ConnectionState.Closed Then cnn.Open()

            'Für die Ermittlung der Tabellen Namen mit SQL wird die Schema Methode verwendet. Dataset ist hier anderst als bei OleDB schnell .
            dtTable = cnn.GetSchema("Tables")

            Dim sl As New System.Collections.Generic.SortedList(Of String, String)
            For Each row As DataRow In dtTable.Rows
                ' Only "BASE TABLE" rows are kept, so views are left out here whatever inclViews
                ' is set to.
                If row("TABLE_TYPE").ToString = "BASE TABLE" Then sl.Add(row("TABLE_NAME").ToString, row("TABLE_NAME").ToString)
            Next
            For Each kvp As String In sl.Keys
                oResultCollection.Add(kvp)
            Next

            Return oResultCollection
        ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then
            Dim cnn As SqlCeConnection = TryCast(Connection, SqlCeConnection)
            If cnn.State = ConnectionState.Closed Then cnn.Open()

            ' SQL Server Compact is read through INFORMATION_SCHEMA, and the ORDER BY in the query
            ' supplies the ordering that the SortedList gives in the other branches.
            sSQL = "SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'TABLE' ORDER BY TABLE_NAME"
            ' The untyped Transaction object is handed to GetDataSet without a cast.
            rstResult = GetDataSet(cnn, sSQL, 0, False, Transaction, True, 0)
            For Each dr As DataRow In (rstResult.Tables(0)).Rows
                oResultCollection.Add(dr("TABLE_NAME").ToString)
            Next
            Return oResultCollection

        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            Dim cnn As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim Trans As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

            If cnn.State = ConnectionState.Closed Then cnn.Open()

            ' The schema name lookup receives the cast transaction, while the table query below is
            ' given Nothing.
            SchemaName = GetSchemaName(cnn, "", Trans)
            sSQL = "SELECT TABLE_NAME FROM ALL_TABLES WHERE OWNER='" & SchemaName.ToUpper.Replace("'", "''") & "' ORDER BY TABLE_NAME"
            rstResult = GetDataSet(cnn, sSQL, 0, False, Nothing, True, 0)
            For Each dr As DataRow In (rstResult.Tables(0)).Rows
                oResultCollection.Add(dr("TABLE_NAME").ToString)
            Next
            Return oResultCollection

        Else
            ' Connection types with no branch here, such as MySQL, PostgreSQL and SQLite, return
            ' Nothing.
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Gibt den für die Verbindung zu einer DB notwendigen ConnectionString zurück.
    ''' </summary>
    ''' <param name="Connection">Verbindung zu einer DB. Es werden OLE Verbindungen oder SQLClient Verbindungen unterstützt</param>
    Public Function GetConnectionString(ByVal Connection As Object) As String
        ' Delegates to the shared clsGlobalFunctions implementation so that both entry points
        ' build the string the same way.
        Return clsGlobalFunctions.GetConnectionString(Connection)
    End Function

    ''' <summary>
    ''' Gibt den für die Verbindung zu einer DB notwendigen ConnectionString Encypted zurück. 
    ''' (Mit Consistent Encryption, für ConnectionString Verschlüsselung bei der sehr viele Datenbankverbindungen benötigt werden)
    ''' </summary>
    ''' <param name="Connection">Verbindung zu einer DB. Es werden OLE Verbindungen oder SQLClient Verbindungen unterstützt</param>
    Public Function GetConnectionString_Encrypted(ByVal Connection As Object) As String
        Dim oResult As String = clsGlobalFunctions.GetConnectionString(Connection)
        ' The string is trimmed before it is encrypted, so leading or trailing blanks do not
        ' change the encrypted value.
        Return ConnectionString_Encrypt(oResult.Trim)
    End Function

    ''' <summary>
    ''' Erzeugt ein DataReader Objekt.
    ''' </summary>
    ''' <param name="Connection">Verbindung zu einer DB. Es werden OLE Verbindungen, SqlClient, 
    ''' SQLServerCeClient, OracleManagedData, MySql, PostgreSQL, SQLite Verbindungen unterstützt.</param>
    ''' <param name="sSQL">SQL String</param>
    Public Function GetDataReader(ByVal Connection As Object, ByVal sSQL As String, Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing) As Object

        ' Each branch hands back an open reader that the caller must close; the connection is left
        ' open for it.
        If Connection Is Nothing Then Return Nothing
        If TypeOf Connection Is OleDb.OleDbConnection Then
            'OleDbConnection
            Dim cnn As OleDbConnection = TryCast(Connection, OleDbConnection)
            Dim Trans As OleDb.OleDbTransaction = TryCast(Transaction, OleDb.OleDbTransaction)
            If cnn.State = ConnectionState.Closed Then cnn.Open()
            Dim cmd As OleDb.OleDbCommand
            ' The choice is made on the untyped Transaction, so a transaction of another
            ' provider's type still takes the three-argument path, with Trans set to Nothing by
            ' TryCast.
            If Transaction Is Nothing Then
                cmd = New OleDb.OleDbCommand(sSQL, cnn)
            Else
                cmd = New OleDb.OleDbCommand(sSQL, cnn, Trans)
            End If
            ' The timeout is set only for values above zero; 0 or a negative value keeps the
            ' provider's default.
            If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
            Dim result As OleDb.OleDbDataReader = cmd.ExecuteReader
            Return result

        ElseIf TypeOf Connection Is SqlClient.SqlConnection Then
            Dim cnn As SqlClient.SqlConnection = TryCast(Connection, SqlClient.SqlConnection)
            Dim Trans As SqlClient.SqlTransaction = TryCast(Transaction, SqlClient.SqlTransaction)
            If cnn.State = ConnectionState.Closed Then cnn.Open()
            Dim dr As SqlClient.SqlDataReader
            ' The command is created in a Using block, gets the transaction through its property,
            ' and is disposed before the reader is returned.
            Using cmd As New SqlCommand(sSQL, cnn)
                If Transaction IsNot Nothing Then cmd.Transaction = Trans
                If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
                dr = cmd.ExecuteReader
            End Using
            Return dr

        ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then
            Dim cnn As SqlServerCe.SqlCeConnection = TryCast(Connection, SqlServerCe.SqlCeConnection)
            Dim Trans As SqlServerCe.SqlCeTransaction = TryCast(Transaction, SqlServerCe.SqlCeTransaction)
            If cnn.State = ConnectionState.Closed Then cnn.Open()
            Dim cmd As SqlCeCommand
            If Transaction Is Nothing Then
                cmd = New SqlServerCe.SqlCeCommand(sSQL, cnn)
            Else
                cmd = New SqlServerCe.SqlCeCommand(sSQL, cnn, Trans)
            End If
            ' This branch does not apply nCommandTimeout.
            Dim dr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
            Return dr

        ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            Dim cnn As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim Trans As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)
            If cnn.State = ConnectionState.Closed Then cnn.Open()
            Dim cmd As Oracle.ManagedDataAccess.Client.OracleCommand
            cmd = New Oracle.ManagedDataAccess.Client.OracleCommand(sSQL, cnn)
            ' Here the check is on the cast Trans, so a transaction of the wrong type is simply
            ' not attached.
            If Trans IsNot Nothing Then cmd.Transaction = Trans
            If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
            Dim dr As Oracle.ManagedDataAccess.Client.OracleDataReader = cmd.ExecuteReader
            Return dr

        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
            Dim cnn As MySql.Data.MySqlClient.MySqlConnection = TryCast(Connection, MySql.Data.MySqlClient.MySqlConnection)
            Dim Trans As MySql.Data.MySqlClient.MySqlTransaction = TryCast(Transaction, MySql.Data.MySqlClient.MySqlTransaction)
            If cnn.State = ConnectionState.Closed Then cnn.Open()
            Dim cmd As MySql.Data.MySqlClient.MySqlCommand
            If Transaction Is Nothing Then
                cmd = New MySql.Data.MySqlClient.MySqlCommand(sSQL, cnn)
            Else
                cmd = New MySql.Data.MySqlClient.MySqlCommand(sSQL, cnn, Trans)
            End If
            If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
            Dim dr As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
            Return dr

        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
            'Bei ConnectionString für Verbindung zu PostGreSQL DB müssen folgende oder weitere Werte im ConnectionString angegeben werden
            'Datasource=XXXXXXX;Persist Security Info=True;Database=XXXXXXX;User ID=XXXXXXX;Password=XXXXXXXXXX;Use Extended Types='True'
            Dim cnn As Npgsql.NpgsqlConnection = TryCast(Connection, Npgsql.NpgsqlConnection)
            Dim Trans As Npgsql.NpgsqlTransaction = TryCast(Transaction, Npgsql.NpgsqlTransaction)
            If cnn.State = ConnectionState.Closed Then cnn.Open()
            ' sSQL is handed to UpdateQueryForDBMS_ISNULL for PostgreSQL before the command is
            ' built, so any change it makes to the text by reference reaches the command.
            UpdateQueryForDBMS_ISNULL(sSQL, eDBMS.ePostGreSQL)
            Dim cmd As Npgsql.NpgsqlCommand
            If Transaction Is Nothing Then
                cmd = New Npgsql.NpgsqlCommand(sSQL, cnn)
            Else
                cmd = New Npgsql.NpgsqlCommand(sSQL, cnn, Trans)
            End If
            If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
            ' CommandBehavior.Default means closing the reader does not close the connection.
            Dim dr As Npgsql.NpgsqlDataReader = cmd.ExecuteReader(CommandBehavior.Default)
            Return dr

        ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then
            'Bei ConnectionString für Verbindung zu SQLite DB müssen folgende oder weitere Werte im ConnectionString angegeben werden
            'Data Source=<Pfad>\test.sqlite3
            'Data Source=:memory:
            Dim cnn As SQLite.SQLiteConnection = TryCast(Connection, SQLite.SQLiteConnection)
            Dim Trans As SQLite.SQLiteTransaction = TryCast(Transaction, SQLite.SQLiteTransaction)
            If cnn.State = ConnectionState.Closed Then cnn.Open()
            Dim cmd As SQLite.SQLiteCommand
            If Transaction Is Nothing Then
                cmd = New SQLite.SQLiteCommand(sSQL, cnn)
            Else
                cmd = New SQLite.SQLiteCommand(sSQL, cnn, Trans)
            End If
            If nCommandTimeout > 0 Then cmd.CommandTimeout = nCommandTimeout
            Dim dr As SQLite.SQLiteDataReader = cmd.ExecuteReader
            Return dr

        End If
        ' A connection type none of the branches recognise returns Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' Gibt alle eindeutigen Werte des angegebenen Feldes als DataTable zurück.
    ''' </summary>
    ''' <param name="DataTable">Eingabe Tabelle, für welche die aktuellen Werte in Feld ermittelt werden sollen.</param>
    ''' <param name="ColumnName">Spalten Name der Tabelle, dessen Werte aktuell ermittelt werden sollen.</param>
    ''' <param name="sSQL">Optionale WHERE Bedingung nach welcher der DataView der Eingabe Tabelle vorgeschaltet ist.</param>
    ''' <returns>DataTable</returns>
    ''' <remarks>Ähnlich dem T-SQL " SELECT DISTINCT " & FieldName ... </remarks>
    Public Function GetDistinctValues(ByVal DataTable As DataTable, ByVal ColumnName As String, Optional ByVal sSQL As String = "") As DataTable
        Dim oView As DataView = Nothing
        Try
            ' A missing table or a column name that is not in it returns Nothing, not an empty
            ' table.
            If DataTable Is Nothing Then Return Nothing
            If Not DataTable.Columns.Contains(ColumnName) Then Return Nothing
            oView = New DataView(DataTable)
            ' sSQL is a DataView RowFilter expression rather than SQL, for example "Status = 'A'";
            ' it must not be Nothing because Trim is called on it.
            If sSQL.Trim() <> "" Then
                oView.RowFilter = sSQL
            End If
            ' ToTable(True, ColumnName) builds a new table with only that column and one row per
            ' distinct value, so values A, B, A come back as A, B.
            Return oView.ToTable(True, ColumnName)
        Catch ex As Exception
            ' Any failure, including bad filter syntax, is rethrown with a fixed message and the
            ' original exception as its inner exception.
            Throw New Exception("GetDistinctValues war nicht erfolgreich.", ex)
        Finally
            ' The view is disposed in Finally on both paths; the table returned by ToTable was
            ' already created from it.
            If oView IsNot Nothing Then oView.Dispose()
            oView = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gibt alle passenden Datensätze als DataTable zurück.
    ''' </summary>
    ''' <param name="DataTable">Eingabe Tabelle, für welche die allen Datensätze nach den Vorgaben gewünscht sind.</param>
    ''' <param name="sSQL">Filterkriterien (Where Bedinung)</param>
    ''' <returns>DataTable</returns>
    ''' <remarks>Ähnlich dem T-SQL " SELECT * FROM ! WHERE sSQL ... </remarks>
    Public Function GetDataTable(ByVal DataTable As DataTable, ByVal sSQL As String) As DataTable
        Dim oView As DataView = Nothing
        Try
            ' There is no check on DataTable here, so any problem creating the view ends up in the
            ' Catch below.
            oView = New DataView(DataTable)
            ' An empty RowFilter applies no filter, so all rows of the input table are copied.
            oView.RowFilter = sSQL
            ' ToTable without arguments copies every column of the filtered rows into a new table.
            Return oView.ToTable()
        Catch ex As Exception
            ' Failures, such as a filter naming an unknown column, are rethrown with this message
            ' and the original exception inside.
            Throw New Exception("GetDataTable war nicht erfolgreich.", ex)
        Finally
            ' The view is disposed in Finally whether the copy succeeded or not.
            If oView IsNot Nothing Then oView.Dispose()
            oView = Nothing
        End Try
    End Function

End Class
End Namespace
