' Gathers connection helpers for the clsAccess class: PostgreSQL column type lookup, record
' counts, server version text, provider detection, an UPDLOCK rewrite for SQL Server statements,
' and JSON conversions through Json.NET. Connections arrive as Object and each method dispatches
' on the runtime connection type with TypeOf checks, so one call site serves OleDb, SqlClient,
' SqlServerCe, Oracle, Npgsql and SQLite. Several methods open a closed connection themselves and
' leave it open, so closing stays with the caller. The JSON readers try the text as given, then
' retry once with square brackets added, and return Nothing when both attempts fail.
Imports System.Management
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Windows.Forms
Imports System.Xml
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.RessourcenFiles.clsResxRessourcen
Imports NORNERIO.Standard.Components.frmAutoUpdates
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports Ionic.Zip
Imports Ionic.Zlib
Imports MetadataExtractor
Imports MetadataExtractor.Formats.Exif
Imports Microsoft.ApplicationBlocks.Data
Imports Newtonsoft.Json
Imports Npgsql
Imports NpgsqlTypes
Imports Oracle.ManagedDataAccess.Client
Imports QRCoder
Imports Task = System.Threading.Tasks.Task
Imports System.Web.Services
Imports NORNERIO.Standard.RessourcenFiles
Imports System.Web

Namespace Components
Partial Public Class clsAccess
#Region "Streaming"
    ''' <summary>
    ''' Builds a map from column name to length and Npgsql type by reading
    ''' INFORMATION_SCHEMA.COLUMNS. A name like "public.Orders" is split at the dot, giving
    ''' UPPER(table_name) = UPPER('Orders') AND UPPER(table_schema) = 'PUBLIC', so schema and table
    ''' both match case-insensitively. A name without a dot is looked up in current_schema(). Only
    ''' the first two dot-separated parts are used.
    ''' </summary>
    Public Function PostgreSQLColumnNpgsqlTypes(ByVal Connection As NpgsqlConnection, ByVal TableName As String) As Dictionary(Of String, PostgreSQLColumnInfo)
        Dim NNBPGCheckTable As String = ""
        If TableName.Contains(".") Then
            Dim TableSplit() As String = TableName.Split(New Char() {"."c})
            NNBPGCheckTable = "SELECT column_name, data_type, character_maximum_length FROM INFORMATION_SCHEMA.COLUMNS WHERE UPPER(table_name) = UPPER('" & TableSplit(1).Replace("'", "''") & "') AND UPPER(table_schema) = '" & TableSplit(0).ToUpper.Replace("'", "''") & "' AND table_catalog = current_database()"
        Else
            NNBPGCheckTable = "SELECT column_name, data_type, character_maximum_length FROM INFORMATION_SCHEMA.COLUMNS WHERE UPPER(table_name) = UPPER('" & TableName.Replace("'", "''") & "') AND table_schema = current_schema() AND table_catalog = current_database()"
        End If
        Dim NNBPGCheckTableDS As DataSet = GetDataSet(Connection, NNBPGCheckTable, 0, False, Nothing, True, 0)

        Dim ColumnName As String
        Dim ColumnLength As Integer
        Dim DBType As NpgsqlDbType
        Dim Result As New Dictionary(Of String, PostgreSQLColumnInfo)
        Dim Item As PostgreSQLColumnInfo

        ' Each result row becomes one dictionary entry; Dictionary.Add throws on a repeated key,
        ' so a column name that appears twice in the result stops the whole call.
        For Each Row As DataRow In NNBPGCheckTableDS.Tables(0).Rows
            ColumnName = clsGlobalFunctions.NZ(Row("column_name"), "").ToString
            ' character_maximum_length is NULL for non-character columns, which NZ turns into 0.
            ColumnLength = CInt(clsGlobalFunctions.NZ(Row("character_maximum_length"), 0))
            ' information_schema reports SQL-standard spellings such as "character varying" and
            ' "timestamp without time zone", so those are listed next to the short internal names.
            ' Any other name, for example "jsonb", falls through to Text.
            Select Case clsGlobalFunctions.NZ(Row("data_type"), "").ToString.Trim.ToLower
                Case "integer", "int", "int4"
                    DBType = NpgsqlDbType.Integer
                Case "bool"
                    DBType = NpgsqlDbType.Boolean
                Case "varchar"
                    DBType = NpgsqlDbType.Varchar
                Case "char"
                    DBType = NpgsqlDbType.Char
                Case "real", "float4"
                    DBType = NpgsqlDbType.Real
                Case "float8", "double precision"
                    DBType = NpgsqlDbType.Double
                Case "numeric", "decimal"
                    DBType = NpgsqlDbType.Numeric
                Case "citext"
                    DBType = NpgsqlDbType.Citext
                Case "text"
                    DBType = NpgsqlDbType.Text
                Case "int8", "bigint"
                    DBType = NpgsqlDbType.Bigint
                Case "timetz"
                    DBType = NpgsqlDbType.TimeTz
                Case "time"
                    DBType = NpgsqlDbType.Time
                Case "date"
                    DBType = NpgsqlDbType.Date
                Case "smallint"
                    DBType = NpgsqlDbType.Smallint
                Case "uuid"
                    DBType = NpgsqlDbType.Uuid
                Case "timestamp"
                    DBType = NpgsqlDbType.Timestamp
                Case "timestamptz"
                    DBType = NpgsqlDbType.TimestampTz
                Case "timestamp without time zone"
                    DBType = NpgsqlDbType.Timestamp
                Case "bpchar"
                    DBType = NpgsqlDbType.Char
                Case "hstore"
                    DBType = NpgsqlDbType.Hstore
                Case "character varying"
                    DBType = NpgsqlDbType.Varchar
                Case "bytea"
                    DBType = NpgsqlDbType.Bytea
                Case Else
                    DBType = NpgsqlDbType.Text
            End Select
            ' PostgreSQLColumnInfo is a Structure, so Add stores a copy, and reusing the Item
            ' variable on the next row does not change earlier entries.
            Item = New PostgreSQLColumnInfo
            Item.FieldLength = ColumnLength
            Item.DbType = DBType
            Result.Add(ColumnName, Item)
        Next
        Return Result
    End Function
#End Region

#Region "Funktionen"
    ''' <summary>
    ''' Value type of the dictionary built above, pairing a column's character length with the
    ''' Npgsql parameter type chosen for it.
    ''' </summary>
    Public Structure PostgreSQLColumnInfo
        ''' <summary>
        ''' Holds 0 when the column reports no maximum character length.
        ''' </summary>
        Public FieldLength As Integer
        Public DbType As NpgsqlDbType
    End Structure

    ''' <summary>
    ''' Gibt die Anzahl an Datensätzen zurück
    ''' </summary>
    ''' <param name="Connection">Verbindungsobjekt</param>
    ''' <param name="sTable">Tabellenname (Abfrage)</param>
    ''' <returns>Anzahl an Datensätzen (-1 bei Fehler)</returns>
    Public Function TableRecordCount(ByVal Connection As Object, ByVal sTable As String, Optional ByVal Transaction As Object = Nothing) As Integer
        ' A missing connection gives -1, the same value the summary names for errors. A connection
        ' of any type not tested below reaches End Function without a Return and yields 0.
        If Connection Is Nothing Then Return -1
        If TypeOf Connection Is OleDb.OleDbConnection Then
            Dim oCon As OleDb.OleDbConnection = TryCast(Connection, OleDb.OleDbConnection)
            Dim nTrans As OleDb.OleDbTransaction = TryCast(Transaction, OleDb.OleDbTransaction)

            Dim sSQL As String

            ' Opens a closed connection and leaves it open afterwards.
            If oCon.State = ConnectionState.Closed Then oCon.Open()
            Select Case DBMS(oCon)
                Case eDBMS.eAccess, eDBMS.eSQLServer
                    ' For Access and SQL Server over OleDb, the count comes from the CARDINALITY
                    ' column of the Statistics schema rowset, not from a COUNT query. An empty or
                    ' null CARDINALITY passes through Val as 0. A table with no statistics row
                    ' returns -1.
                    Dim statTab As DataTable = oCon.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Statistics, Nothing)
                    If Not statTab Is Nothing Then
                        Dim rows() As DataRow
                        ' DataTable.Select compares without case by default, and the loop below
                        ' checks again with both sides uppercased. For sTable "Orders" it matches
                        ' a row with TABLE_NAME "ORDERS" and returns, for example, 1250 for a
                        ' CARDINALITY of "1250".
                        rows = statTab.Select("TABLE_NAME='" & sTable.ToUpper.Replace("'", "''") & "'")
                        For Each row As DataRow In rows
                            If row("TABLE_NAME").ToString.ToUpper = sTable.ToUpper Then
                                Return CInt(Val(row("CARDINALITY").ToString))
                            End If
                        Next
                    End If

                    Return -1
                Case eDBMS.eOracle
                    ' UCase turns the whole statement into upper case, the table name included, so
                    ' it matches how Oracle stores unquoted names. NUM_ROWS is NULL or 0 until
                    ' statistics are gathered.
                    sSQL = UCase("SELECT NUM_ROWS FROM SYS.USER_TAB_STATISTICS WHERE Table_NAME = '" & sTable.Replace("'", "''") & "'")
                    Dim oCmd As OleDb.OleDbCommand
                    If nTrans Is Nothing Then
                        oCmd = New OleDb.OleDbCommand(sSQL, oCon)
                    Else
                        oCmd = New OleDb.OleDbCommand(sSQL, oCon, nTrans)
                    End If
                    Dim oAnzahl As Object = oCmd.ExecuteScalar
                    Dim Anzahl As Integer
                    If oAnzahl Is DBNull.Value Then Anzahl = 0 Else Anzahl = CInt(Val(oAnzahl))
                    ' A zero or NULL statistic is not trusted, so the rows are counted with DCount
                    ' on the same connection instead.
                    If Anzahl = 0 Then
                        Anzahl = DCount(Connection, "*", sTable, "", 0, Nothing, True)
                    End If
                    Return Anzahl
                ' Paradox has an empty Case, so it leaves the Select and ends with the default 0,
                ' while dBase returns -1 explicitly.
                Case DBMSOther.Paradox

                Case eDBMS.eDBase
                    Return -1
            End Select
        ElseIf TypeOf Connection Is SqlClient.SqlConnection Then
            Dim oCon As SqlClient.SqlConnection = TryCast(Connection, SqlClient.SqlConnection)
            Dim oTrans As SqlClient.SqlTransaction = TryCast(Transaction, SqlClient.SqlTransaction)

            If oCon.State = ConnectionState.Closed Then oCon.Open()

            ' sTable is inserted as-is after FROM, so a bracketed name or a parenthesised query
            ' with an alias also works. UCase applies to all of that text.
            Dim sSQL As String = UCase("SELECT COUNT(*) AS Anzahl FROM " & sTable)
            Dim oAnzahl As Object
            Using oCmd As New SqlClient.SqlCommand(sSQL, oCon)
                If oTrans IsNot Nothing Then oCmd.Transaction = oTrans
                oAnzahl = oCmd.ExecuteScalar
            End Using
            Dim Anzahl As Integer
            ' COUNT(*) yields a number. CInt throws OverflowException for a count above
            ' Integer.MaxValue.
            If oAnzahl Is DBNull.Value Then Anzahl = 0 Else Anzahl = CInt(Val(oAnzahl))
            Return Anzahl

        ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then
            ' SqlServerCe ignores the Transaction argument; the command runs without one.
            Dim oCon As SqlServerCe.SqlCeConnection = TryCast(Connection, SqlServerCe.SqlCeConnection)
            If oCon.State = ConnectionState.Closed Then oCon.Open()

            Dim sSQL As String = UCase("SELECT COUNT(*) AS Anzahl FROM " & sTable)
            Dim oCmd As New SqlServerCe.SqlCeCommand(sSQL, oCon)
            Dim oAnzahl As Object
            oAnzahl = oCmd.ExecuteScalar
            Dim Anzahl As Integer
            If oAnzahl Is DBNull.Value Then Anzahl = 0 Else Anzahl = CInt(Val(oAnzahl))
            Return Anzahl
        ElseIf TypeOf Connection Is OracleConnection Then
            Dim oCon As OracleConnection = TryCast(Connection, OracleConnection)
            Dim oTrans As OracleTransaction = TryCast(Transaction, OracleTransaction)

            If oCon.State = ConnectionState.Closed Then oCon.Open()

            Dim sSQL As String = UCase("SELECT COUNT(*) AS Anzahl FROM " & sTable)
            Dim oCmd As New OracleCommand(sSQL, oCon)
            If oTrans IsNot Nothing Then oCmd.Transaction = oTrans
            Dim oAnzahl As Object = oCmd.ExecuteScalar
            Dim Anzahl As Integer
            If oAnzahl Is DBNull.Value Then Anzahl = 0 Else Anzahl = CInt(Val(oAnzahl))
            Return Anzahl
        ElseIf TypeOf Connection Is NpgsqlConnection Then
            Dim oCon As NpgsqlConnection = TryCast(Connection, NpgsqlConnection)
            Dim oTrans As NpgsqlTransaction = TryCast(Transaction, NpgsqlTransaction)

            If oCon.State = ConnectionState.Closed Then oCon.Open()

            ' PostgreSQL folds unquoted identifiers to lower case, so the uppercased name still
            ' resolves to a lower-case table. Quoted mixed-case names are changed by UCase.
            Dim sSQL As String = UCase("SELECT COUNT(*) AS Anzahl FROM " & sTable)
            Dim oCmd As New NpgsqlCommand(sSQL, oCon)
            If oTrans IsNot Nothing Then oCmd.Transaction = oTrans
            Dim oAnzahl As Object = oCmd.ExecuteScalar
            Dim Anzahl As Integer
            If oAnzahl Is DBNull.Value Then Anzahl = 0 Else Anzahl = CInt(Val(oAnzahl))
            Return Anzahl
        ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then
            Dim oCon As SQLite.SQLiteConnection = TryCast(Connection, SQLite.SQLiteConnection)
            Dim oTrans As SQLite.SQLiteTransaction = TryCast(Transaction, SQLite.SQLiteTransaction)

            If oCon.State = ConnectionState.Closed Then oCon.Open()

            Dim sSQL As String = UCase("SELECT COUNT(*) AS Anzahl FROM " & sTable)
            Dim oCmd As New SQLite.SQLiteCommand(sSQL, oCon)
            If oTrans IsNot Nothing Then oCmd.Transaction = oTrans
            Dim oAnzahl As Object = oCmd.ExecuteScalar
            Dim Anzahl As Integer
            If oAnzahl Is DBNull.Value Then Anzahl = 0 Else Anzahl = CInt(Val(oAnzahl))
            Return Anzahl
        End If

    End Function

    ''' <summary>
    ''' Only SQL Server and Oracle over OleDb query the server. Access returns the provider's
    ''' ServerVersion, and every other case ends with an empty string.
    ''' </summary>
    Public Function DatabaseVersion(ByVal Connection As Object) As String
        If Connection Is Nothing Then Return ""
        If TypeOf Connection Is OleDb.OleDbConnection Then
            Dim oCon As OleDb.OleDbConnection = TryCast(Connection, OleDb.OleDbConnection)
            Dim sSQL As String

            Select Case DBMS(oCon)
                Case eDBMS.eSQLServer
                    If oCon.State = ConnectionState.Closed Then oCon.Open()
                    sSQL = "SELECT SERVERPROPERTY('productversion')"
                    ' NZ turns a null scalar result into an empty string, so callers get "" rather
                    ' than Nothing.
                    Return clsGlobalFunctions.NZ(ExecuteScalar(Connection, sSQL, 0, Nothing, True), "").ToString
                Case eDBMS.eAccess
                    Return oCon.ServerVersion
                Case eDBMS.eOracle
                    If oCon.State = ConnectionState.Closed Then oCon.Open()
                    sSQL = "SELECT Version FROM product_component_version WHERE Product LIKE 'Oracle%'"
                    Return clsGlobalFunctions.NZ(ExecuteScalar(Connection, sSQL, 0, Nothing, True), "").ToString
                ' Paradox and dBase have empty Cases, so they fall through to the final Return "".
                Case DBMSOther.Paradox

                Case eDBMS.eDBase

            End Select
        ElseIf TypeOf Connection Is SqlClient.SqlConnection Then
            Return ""
        ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then
            Return ""
        ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then
            Return ""
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Maps the runtime connection class to eProviderType. Nothing and unlisted classes both give
    ''' the enum value 0, so the caller cannot tell the two apart.
    ''' </summary>
    Public Function ProviderType(ByRef Connection As Object) As eProviderType
        If Connection Is Nothing Then Return CType(0, eProviderType)
        If TypeOf Connection Is OleDb.OleDbConnection Then
            Return eProviderType.OleDb
        ElseIf TypeOf Connection Is SqlClient.SqlConnection Then
            Return eProviderType.SQLClient
        ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then
            Return eProviderType.SqlServerCE
        ElseIf TypeOf Connection Is OracleConnection Then
            Return eProviderType.OracleClient
        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
            Return eProviderType.MySQL
        ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then
            Return eProviderType.SQLite
        ElseIf TypeOf Connection Is NpgsqlConnection Then
            Return eProviderType.NPGSQL
        Else
            Return CType(0, eProviderType)
        End If
    End Function

    ''' <summary>
    ''' Returns True in every path; the result for the caller is the rewritten sSQL, passed ByRef.
    ''' The tests below are plain substring checks, so text such as "LASTUPDATE " in a column name
    ''' also counts as UPDATE and leaves the statement untouched.
    ''' </summary>
    Public Function InsertUpdateLock(Connection As Object, ByRef sSQL As String) As Boolean
        'IN DIE FROM (SELECT) UND JOIN ABSCHNITTE EINDEUTIG "LOCKEN" UPDLOC

        If sSQL.ToUpper.Contains("UPDATE ") Then Return True
        If sSQL.ToUpper.Contains("INSERT ") Then Return True
        If sSQL.ToUpper.Contains("DROP ") Then Return True
        If sSQL.ToUpper.Contains("DELETE ") Then Return True
        If sSQL.ToUpper.Contains("TRUNCATE ") Then Return True
        If sSQL.ToUpper.Contains("CREATE ") Then Return True
        If sSQL.ToUpper.Contains("ALTER ") Then Return True

        Dim sTmpSQL As String
        Dim x As Integer = 0
        Dim i, y As Integer

        ' The earliest of these markers after a table name decides where the lock hint goes; "("
        ' and ")" end a table reference inside or before a subquery.
        Dim mKeywords As New List(Of String)
        mKeywords.Add(" WHERE ")
        mKeywords.Add(" INNER JOIN ")
        mKeywords.Add(" LEFT OUTER JOIN ")
        mKeywords.Add(" FULL OUTER JOIN ")
        mKeywords.Add(" ORDER BY ")
        mKeywords.Add(" ON ")
        mKeywords.Add(")")
        mKeywords.Add("(")

        ' Only SqlClient connections are rewritten, since WITH (UPDLOCK) is SQL Server table-hint
        ' syntax; for every other type sSQL comes back unchanged.
        If TypeOf Connection Is SqlClient.SqlConnection Then
            sTmpSQL = sSQL

            ' Line breaks are removed so that the space-delimited markers " FROM " and " WHERE "
            ' can be found. The pieces are joined without a space.
            sTmpSQL = sTmpSQL.Replace(vbNewLine, "")
            sTmpSQL = sTmpSQL.Replace(vbLf, "")
            sTmpSQL = sTmpSQL.Replace(vbCr, "")

            ' Example: "SELECT * FROM Orders WHERE Id = 1" finds " FROM " at 8 and " WHERE " at
            ' 20, and inserts the hint there, giving "SELECT * FROM Orders WITH (UPDLOCK) WHERE Id
            ' = 1". x then becomes 35, past the 15-character hint.
            Do
                x = sTmpSQL.ToUpper.IndexOf(" FROM ", x)

                If x = -1 Then Exit Do

                ' Math.Min keeps Substring within the string when FROM is near the end. A "("
                ' within the next three characters marks a derived table, so the search skips
                ' ahead and the inner FROM gets the hint instead.
                If sTmpSQL.ToUpper.Substring(x + 6, Math.Min(3, sTmpSQL.Length - x - 6)).Trim.StartsWith("(") Then
                    'MÖGLICHE SUBQUERY
                    x = x + 6
                Else

                    ' i keeps the smallest marker position found after this FROM, or -1 if there
                    ' is none.
                    i = -1
                    For Each sKeyword As String In mKeywords
                        y = sTmpSQL.ToUpper.IndexOf(sKeyword, x)
                        If y = -1 Then Continue For
                        If i = -1 OrElse y < i Then i = y
                    Next

                    If i > -1 Then
                        sTmpSQL = sTmpSQL.Insert(i, " WITH (UPDLOCK)")
                        x = i + 15
                    Else
                        ' With no marker after the FROM, the table runs to the end of the
                        ' statement, so the hint is appended there.
                        sTmpSQL = sTmpSQL & " WITH (UPDLOCK)"
                        x = x + 21
                    End If
                End If
            Loop
            ' Writes the rewritten text back through the ByRef parameter.
            sSQL = sTmpSQL
        End If
        Return True
    End Function

    ''' <summary>
    ''' Json.NET writes a DataTable as an array of objects, one per row, keyed by column name.
    ''' </summary>
    Public Function DataTableToJSON(ByVal DataTable As DataTable) As String
        'https://stackoverflow.com/questions/21460177/newtonsoft-json-dynamic-serialization
        Return JsonConvert.SerializeObject(DataTable)
    End Function

    ''' <summary>
    ''' Each key becomes a property name of one JSON object.
    ''' </summary>
    Public Function DictionaryToJSON(ByVal Data As Dictionary(Of String, String)) As String
        'https://stackoverflow.com/questions/9933304/json-net-framework-how-to-serialize-dictionaries-whose-keys-are-not-strings
        Return JsonConvert.SerializeObject(Data)
    End Function

    ''' <summary>
    ''' A Nothing argument throws at Trim, before any Try. Only CR-LF pairs are removed; lone line
    ''' feeds stay, which JSON accepts as whitespace.
    ''' </summary>
    Public Function JSONToDictionary(ByVal JSONString As String) As Dictionary(Of String, String)
        'https://stackoverflow.com/questions/9990870/deserialize-json-to-dictionary-using-json-net
        'https://www.newtonsoft.com/json/help/html/SerializingJSON.htm
        JSONString = JSONString.Trim
        JSONString = JSONString.Replace(vbNewLine, "")
        Try
            Return JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(JSONString)
        Catch ex As Exception

        End Try
        ' Second attempt after the plain parse failed; an error here gives Nothing rather than an
        ' exception.
        If Not JSONString.StartsWith("[") Then JSONString = "[" & JSONString
        If Not JSONString.EndsWith("]") Then JSONString = JSONString & "]"
        Try
            Return JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(JSONString)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Json.NET reads a DataTable from an array of row objects. A bare object such as {"Id":1} is
    ''' therefore retried as [{"Id":1}].
    ''' </summary>
    Public Function JSONToDataTable(ByVal JSONString As String) As DataTable
        'https://stackoverflow.com/questions/9381382/json-net-serialization-attributes
        'https://stackoverflow.com/questions/34675203/c-sharp-convert-json-to-datatable
        JSONString = JSONString.Trim
        JSONString = JSONString.Replace(vbNewLine, "")
        Try
            ' Assigning to the function name and then calling Exit Function returns that table.
            JSONToDataTable = JsonConvert.DeserializeObject(Of DataTable)(JSONString)
            Exit Function
        Catch ex As Exception

        End Try
        If Not JSONString.StartsWith("[") Then JSONString = "[" & JSONString
        If Not JSONString.EndsWith("]") Then JSONString = JSONString & "]"
        Try
            Return JsonConvert.DeserializeObject(Of DataTable)(JSONString)
        Catch ex As Exception
            ' Both parse failures end in Nothing, so callers must check for it.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' DeserializeXmlNode needs JSON with a single top-level property to form the root element. For
    ''' input like {"a":1,"b":2} the retry wraps it as
    ''' &lt;root&gt;&lt;a&gt;1&lt;/a&gt;&lt;b&gt;2&lt;/b&gt;&lt;/root&gt;.
    ''' </summary>
    Public Function JSONToXML(ByVal JSONString As String) As XmlDocument
        Try
            Return JsonConvert.DeserializeXmlNode(JSONString)
        Catch ex As Exception
            Try
                Return JsonConvert.DeserializeXmlNode(JSONString, "root")
            Catch ex2 As Exception
                Return Nothing
            End Try
        End Try
    End Function

#End Region
End Class
End Namespace
