' Stand-in for System.Data.SqlServerCe, written from this repository's callers: SQL Server Compact does not run on this machine, so the database file is stored with SQLite (System.Data.SQLite) behind these classes; the few SQL Server Compact dialect bits the callers send are translated.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common

Namespace System.Data.SqlServerCe

    Public NotInheritable Class SqlCeException
        Inherits DbException
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Partial Public Class SqlCeConnection
        Inherits DbConnection
        Private _ConnectionString As String = ""
        Friend Inner As Global.System.Data.SQLite.SQLiteConnection

        Public Sub New()
        End Sub
        Public Sub New(connectionString As String)
            _ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _ConnectionString
            End Get
            Set(value As String)
                _ConnectionString = If(value, "")
            End Set
        End Property

        Private Function Part(key As String) As String
            Try
                Dim b As New DbConnectionStringBuilder() With {.ConnectionString = _ConnectionString}
                Dim v As Object = Nothing
                If b.TryGetValue(key, v) Then Return CStr(v)
            Catch ex As ArgumentException
            End Try
            Return ""
        End Function

        Public Overrides ReadOnly Property Database As String
            Get
                Return Part("Initial Catalog")
            End Get
        End Property
        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Part("Data Source")
            End Get
        End Property
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                If State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is not open.")
                ' This is the SQLite library's version string, not a SQL Server Compact version
                ' number.
                Return Inner.ServerVersion
            End Get
        End Property
        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(Inner Is Nothing, ConnectionState.Closed, Inner.State)
            End Get
        End Property
        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New InvalidOperationException("The connection is not open.")
        End Sub
        Public Overrides Sub Close()
            If Inner IsNot Nothing Then Inner.Close()
        End Sub
        Public Overrides Sub Open()
            If State = ConnectionState.Open Then Return
            ' Only Data Source is taken from the connection string: a password and the encryption
            ' it opens, the mode and the size limits that SQL Server Compact honours are all
            ' ignored, and the file is opened as a SQLite database.
            If Not IO.File.Exists(DataSource) Then Throw New SqlCeException("The database file cannot be found. [ Data Source = " & DataSource & " ]")
            ' SQL Server Compact commits deferred by default (written out at its flush interval), so SQLite is not made to wait for the disk on each commit.
            Inner = New Global.System.Data.SQLite.SQLiteConnection("Data Source=" & DataSource & ";DateTimeFormat=InvariantCulture;Synchronous=Off")
            Inner.Open()
        End Sub
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso Inner IsNot Nothing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub
        Public Shadows Function BeginTransaction() As SqlCeTransaction
            Return CType(MyBase.BeginTransaction(), SqlCeTransaction)
        End Function
        Public Shadows Function BeginTransaction(level As IsolationLevel) As SqlCeTransaction
            Return CType(MyBase.BeginTransaction(level), SqlCeTransaction)
        End Function
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            If State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is not open.")
            ' The requested level is only kept for IsolationLevel to report; the SQLite
            ' transaction starts at SQLite's own default, not at the level asked for as SQL Server
            ' Compact would.
            Return New SqlCeTransaction(Me, isolationLevel) With {.Inner = Inner.BeginTransaction()}
        End Function
        Public Shadows Function CreateCommand() As SqlCeCommand
            Return New SqlCeCommand() With {.Connection = Me}
        End Function
        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function
    End Class

    Public Class SqlCeTransaction
        Inherits DbTransaction
        Private ReadOnly _Connection As SqlCeConnection
        Private ReadOnly _Level As IsolationLevel
        Friend Inner As Global.System.Data.SQLite.SQLiteTransaction
        Friend Sub New(connection As SqlCeConnection, level As IsolationLevel)
            _Connection = connection
            _Level = level
        End Sub
        Public Shadows ReadOnly Property Connection As SqlCeConnection
            Get
                Return _Connection
            End Get
        End Property
        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _Connection
            End Get
        End Property
        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return _Level
            End Get
        End Property
        Public Overrides Sub Commit()
            Inner.Commit()
        End Sub
        Public Overrides Sub Rollback()
            Inner.Rollback()
        End Sub
    End Class

    Public Class SqlCeParameter
        Inherits DbParameter
        Public Sub New()
        End Sub
        Public Sub New(parameterName As String, value As Object)
            Me.ParameterName = parameterName
            Me.Value = value
        End Sub
        ''' <summary>
        ''' DbType stays String when only Value is set, unlike SqlCeParameter, which infers its type
        ''' from the value; Build hands on no DbType but Binary.
        ''' </summary>
        Public Overrides Property DbType As DbType = DbType.String
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object
        Public Overrides Sub ResetDbType()
            DbType = DbType.String
        End Sub
    End Class

    Partial Public Class SqlCeParameterCollection
        Inherits DbParameterCollection
        Private ReadOnly _Items As New List(Of SqlCeParameter)

        Public Overloads Function Add(value As SqlCeParameter) As SqlCeParameter
            _Items.Add(value)
            Return value
        End Function
        Public Overloads Function AddWithValue(parameterName As String, value As Object) As SqlCeParameter
            Return Add(New SqlCeParameter(parameterName, value))
        End Function
        Public Overrides Function Add(value As Object) As Integer
            _Items.Add(CType(value, SqlCeParameter))
            Return _Items.Count - 1
        End Function
        Public Overrides Sub AddRange(values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub
        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _Items.Count
            End Get
        End Property
        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return _Items
            End Get
        End Property
        Public Overrides Sub Clear()
            _Items.Clear()
        End Sub
        Public Overrides Function Contains(value As Object) As Boolean
            Return _Items.Contains(TryCast(value, SqlCeParameter))
        End Function
        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function
        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(_Items, System.Collections.ICollection).CopyTo(array, index)
        End Sub
        Public Overrides Function GetEnumerator() As System.Collections.IEnumerator
            Return _Items.GetEnumerator()
        End Function
        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return _Items(index)
        End Function
        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Dim i As Integer = IndexOf(parameterName)
            If i < 0 Then Throw New IndexOutOfRangeException(parameterName)
            Return _Items(i)
        End Function
        Public Overrides Function IndexOf(value As Object) As Integer
            Return _Items.IndexOf(TryCast(value, SqlCeParameter))
        End Function
        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return _Items.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Overrides Sub Insert(index As Integer, value As Object)
            _Items.Insert(index, CType(value, SqlCeParameter))
        End Sub
        Public Overrides Sub Remove(value As Object)
            _Items.Remove(CType(value, SqlCeParameter))
        End Sub
        Public Overrides Sub RemoveAt(index As Integer)
            _Items.RemoveAt(index)
        End Sub
        Public Overrides Sub RemoveAt(parameterName As String)
            _Items.RemoveAt(IndexOf(parameterName))
        End Sub
        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            _Items(index) = CType(value, SqlCeParameter)
        End Sub
        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            _Items(IndexOf(parameterName)) = CType(value, SqlCeParameter)
        End Sub
        Default Public Shadows Property Item(index As Integer) As SqlCeParameter
            Get
                Return _Items(index)
            End Get
            Set(value As SqlCeParameter)
                _Items(index) = value
            End Set
        End Property
        Default Public Shadows Property Item(parameterName As String) As SqlCeParameter
            Get
                Return CType(GetParameter(parameterName), SqlCeParameter)
            End Get
            Set(value As SqlCeParameter)
                SetParameter(parameterName, value)
            End Set
        End Property
    End Class

    Partial Public Class SqlCeCommand
        Inherits DbCommand
        Private ReadOnly _Parameters As New SqlCeParameterCollection()
        Private _Connection As SqlCeConnection
        Private _Transaction As SqlCeTransaction

        Public Sub New()
        End Sub
        Public Sub New(commandText As String)
            Me.CommandText = commandText
        End Sub
        Public Sub New(commandText As String, connection As SqlCeConnection)
            Me.CommandText = commandText
            _Connection = connection
        End Sub
        Public Sub New(commandText As String, connection As SqlCeConnection, transaction As SqlCeTransaction)
            Me.New(commandText, connection)
            _Transaction = transaction
        End Sub

        Public Overrides Property CommandText As String = ""
        Public Overrides Property CommandTimeout As Integer = 30
        ''' <summary>
        ''' Build never consults CommandType, so TableDirect text is run as plain SQL, whereas SQL
        ''' Server Compact opens the named table for TableDirect.
        ''' </summary>
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both
        Public Shadows Property Connection As SqlCeConnection
            Get
                Return _Connection
            End Get
            Set(value As SqlCeConnection)
                _Connection = value
            End Set
        End Property
        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _Connection
            End Get
            Set(value As DbConnection)
                _Connection = CType(value, SqlCeConnection)
            End Set
        End Property
        Public Shadows ReadOnly Property Parameters As SqlCeParameterCollection
            Get
                Return _Parameters
            End Get
        End Property
        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _Parameters
            End Get
        End Property
        Public Shadows Property Transaction As SqlCeTransaction
            Get
                Return _Transaction
            End Get
            Set(value As SqlCeTransaction)
                _Transaction = value
            End Set
        End Property
        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return _Transaction
            End Get
            Set(value As DbTransaction)
                _Transaction = CType(value, SqlCeTransaction)
            End Set
        End Property
        Public Overrides Sub Cancel()
        End Sub
        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New SqlCeParameter()
        End Function
        Public Shadows Function CreateParameter() As SqlCeParameter
            Return New SqlCeParameter()
        End Function
        Private Sub EnsureOpen()
            If _Connection Is Nothing OrElse _Connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("ExecuteNonQuery requires an open and available Connection.")
            End If
        End Sub
        ''' <summary>The same command for SQLite: text translated, transaction and parameters handed on.</summary>
        Friend Function Build() As Global.System.Data.SQLite.SQLiteCommand
            EnsureOpen()
            Dim c As New Global.System.Data.SQLite.SQLiteCommand(Translate(CommandText), _Connection.Inner) With {.CommandTimeout = CommandTimeout}
            If _Transaction IsNot Nothing Then c.Transaction = _Transaction.Inner
            For Each p As SqlCeParameter In _Parameters
                Dim name As String = p.ParameterName
                If name <> "" AndAlso "@:$".IndexOf(name(0)) < 0 Then name = "@" & name
                Dim sp As New Global.System.Data.SQLite.SQLiteParameter(name) With {.Value = If(p.Value, DBNull.Value)}
                If p.DbType = DbType.Binary Then sp.DbType = DbType.Binary
                c.Parameters.Add(sp)
            Next
            Return c
        End Function
        ''' <summary>SQL Server Compact dialect the callers send that SQLite lacks: TOP (n), INFORMATION_SCHEMA.TABLES, .COLUMNS and .INDEXES, YEAR(x) and uniqueidentifier literals.</summary>
        Friend Shared Function Translate(sql As String) As String
            Dim s As String = Text.RegularExpressions.Regex.Replace(If(sql, "").Trim().TrimEnd(";"c), "INFORMATION_SCHEMA\.TABLES", "(SELECT name AS TABLE_NAME, 'TABLE' AS TABLE_TYPE FROM sqlite_master WHERE type='table')", Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' TABLES gives only TABLE_NAME and TABLE_TYPE, and COLUMNS only the four columns
            ' below. DATA_TYPE is the declared SQLite type text, which keeps a length such as
            ' nvarchar(50), whereas SQL Server Compact's views have further columns and hold
            ' lengths apart.
            s = Text.RegularExpressions.Regex.Replace(s, "INFORMATION_SCHEMA\.COLUMNS", "(SELECT t.name COLLATE NOCASE AS TABLE_NAME, c.name COLLATE NOCASE AS COLUMN_NAME, c.type AS DATA_TYPE, c.dflt_value AS COLUMN_DEFAULT FROM sqlite_master t, pragma_table_info(t.name) c WHERE t.type='table')", Text.RegularExpressions.RegexOptions.IgnoreCase)
            s = Text.RegularExpressions.Regex.Replace(s, "INFORMATION_SCHEMA\.INDEXES", "(SELECT t.name COLLATE NOCASE AS TABLE_NAME, l.name COLLATE NOCASE AS INDEX_NAME, i.name COLLATE NOCASE AS COLUMN_NAME, CASE l.origin WHEN 'pk' THEN 1 ELSE 0 END AS PRIMARY_KEY, l.""unique"" AS ""UNIQUE"" FROM sqlite_master t, pragma_index_list(t.name) l, pragma_index_info(l.name) i WHERE t.type='table')", Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' Only a TOP at the very start of the statement is rewritten; one in a subquery is
            ' passed on as written, which SQLite does not accept.
            Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(s, "^SELECT\s+TOP\s*\(?\s*(\d+)\s*\)?\s+", Text.RegularExpressions.RegexOptions.IgnoreCase)
            If m.Success Then s = "SELECT " & s.Substring(m.Length) & " LIMIT " & m.Groups(1).Value
            ' YEAR is rewritten only when its argument holds no parentheses, so YEAR(GETDATE())
            ' stays as written.
            s = Text.RegularExpressions.Regex.Replace(s, "\bYEAR\s*\(([^()]*)\)", "CAST(strftime('%Y', $1) AS INTEGER)", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Return GuidLiterals(s)
        End Function
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            ' The reader returned is SQLite's own, not the SqlCeDataReader that SQL Server Compact
            ' returns.
            Return Build().ExecuteReader(behavior)
        End Function
        Public Overrides Function ExecuteNonQuery() As Integer
            Using c As Global.System.Data.SQLite.SQLiteCommand = Build()
                Return c.ExecuteNonQuery()
            End Using
        End Function
        Public Overrides Function ExecuteScalar() As Object
            Using c As Global.System.Data.SQLite.SQLiteCommand = Build()
                Return c.ExecuteScalar()
            End Using
        End Function
        Public Overrides Sub Prepare()
            ' Nothing is prepared; only the open connection is checked, and the text is translated
            ' again on each execution.
            EnsureOpen()
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Inherits DbDataAdapter
        Public Sub New()
        End Sub
        Public Sub New(selectCommand As SqlCeCommand)
            Me.SelectCommand = selectCommand
        End Sub
        Public Sub New(selectCommandText As String, selectConnection As SqlCeConnection)
            Me.SelectCommand = New SqlCeCommand(selectCommandText, selectConnection)
        End Sub
        Public Shadows Property SelectCommand As SqlCeCommand
            Get
                Return CType(MyBase.SelectCommand, SqlCeCommand)
            End Get
            Set(value As SqlCeCommand)
                MyBase.SelectCommand = value
            End Set
        End Property
        Public Shadows Property InsertCommand As SqlCeCommand
            Get
                Return CType(MyBase.InsertCommand, SqlCeCommand)
            End Get
            Set(value As SqlCeCommand)
                MyBase.InsertCommand = value
            End Set
        End Property
        Public Shadows Property UpdateCommand As SqlCeCommand
            Get
                Return CType(MyBase.UpdateCommand, SqlCeCommand)
            End Get
            Set(value As SqlCeCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property
        Public Shadows Property DeleteCommand As SqlCeCommand
            Get
                Return CType(MyBase.DeleteCommand, SqlCeCommand)
            End Get
            Set(value As SqlCeCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property
    End Class

    Public Class SqlCeCommandBuilder
        Inherits DbCommandBuilder
        Public Sub New()
        End Sub
        Public Sub New(adapter As SqlCeDataAdapter)
            DataAdapter = adapter
        End Sub
        ''' <summary>
        ''' Generated parameters get no type from the schema row here, whereas the SQL Server
        ''' Compact builder sets each parameter's type from it.
        ''' </summary>
        Protected Overrides Sub ApplyParameterInfo(parameter As DbParameter, row As DataRow, statementType As StatementType, whereClause As Boolean)
        End Sub
        Protected Overrides Function GetParameterName(parameterOrdinal As Integer) As String
            Return "@p" & parameterOrdinal
        End Function
        Protected Overrides Function GetParameterName(parameterName As String) As String
            Return "@" & parameterName
        End Function
        Protected Overrides Function GetParameterPlaceholder(parameterOrdinal As Integer) As String
            Return "@p" & parameterOrdinal
        End Function
        ''' <summary>
        ''' No RowUpdating handler is hooked, so an adapter given this builder does not get its
        ''' commands generated during Update as with SQL Server Compact; the commands must be
        ''' fetched with the Get methods and set on the adapter.
        ''' </summary>
        Protected Overrides Sub SetRowUpdatingHandler(adapter As DbDataAdapter)
        End Sub
        Public Shadows Function GetInsertCommand() As SqlCeCommand
            Return CType(MyBase.GetInsertCommand(), SqlCeCommand)
        End Function
        Public Shadows Function GetUpdateCommand() As SqlCeCommand
            Return CType(MyBase.GetUpdateCommand(), SqlCeCommand)
        End Function
        Public Shadows Function GetDeleteCommand() As SqlCeCommand
            Return CType(MyBase.GetDeleteCommand(), SqlCeCommand)
        End Function
    End Class

End Namespace
