' Stand-in for Oracle.ManagedDataAccess, written from this repository's callers: the engine (Oracle Database) does not run on this machine, so a connection cannot be opened; the ADO.NET objects themselves work (parameters, commands, adapters, builders).
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common

Namespace Oracle.ManagedDataAccess.Client

    ''' <summary>
    ''' Imitates the managed Oracle provider's ADO.NET classes on top of the System.Data.Common base
    ''' classes. Parameters, collections, commands, adapters and command builders can be built and
    ''' configured as with the library. However, Open always throws an OracleException, so a
    ''' connection never reaches the Open state. Every execute call, Prepare and BeginTransaction
    ''' then fails its open-connection check instead of reaching a database.
    ''' </summary>
    Public NotInheritable Class OracleException
        Inherits DbException
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class OracleConnection
        Inherits DbConnection
        Private _ConnectionString As String = ""
        Private _State As ConnectionState = ConnectionState.Closed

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
                Throw New InvalidOperationException("The connection is not open.")
            End Get
        End Property
        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return _State
            End Get
        End Property
        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New InvalidOperationException("The connection is not open.")
        End Sub
        Public Overrides Sub Close()
            _State = ConnectionState.Closed
        End Sub
        Public Overrides Sub Open()
            ' Unlike the library, which opens a session to the server named by Data Source, this
            ' always throws and leaves State as Closed, so callers only ever take their path for
            ' an unreachable database.
            Throw New OracleException("Oracle Database is not available on this machine; the connection '" & DataSource & "' cannot be opened.")
        End Sub
        Public Shadows Function BeginTransaction() As OracleTransaction
            Return CType(MyBase.BeginTransaction(), OracleTransaction)
        End Function
        Public Shadows Function BeginTransaction(level As IsolationLevel) As OracleTransaction
            Return CType(MyBase.BeginTransaction(level), OracleTransaction)
        End Function
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            If _State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is not open.")
            Return New OracleTransaction(Me, isolationLevel)
        End Function
        Public Shadows Function CreateCommand() As OracleCommand
            Return New OracleCommand() With {.Connection = Me}
        End Function
        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function
    End Class

    Public Class OracleTransaction
        Inherits DbTransaction
        Private ReadOnly _Connection As OracleConnection
        Private ReadOnly _Level As IsolationLevel
        Friend Sub New(connection As OracleConnection, level As IsolationLevel)
            _Connection = connection
            _Level = level
        End Sub
        Public Shadows ReadOnly Property Connection As OracleConnection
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
            Throw New InvalidOperationException("The connection is not open.")
        End Sub
        Public Overrides Sub Rollback()
            Throw New InvalidOperationException("The connection is not open.")
        End Sub
    End Class

    Partial Public Class OracleParameter
        Inherits DbParameter
        Public Sub New()
        End Sub
        Public Sub New(parameterName As String, value As Object)
            Me.ParameterName = parameterName
            Me.Value = value
        End Sub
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

    Partial Public Class OracleParameterCollection
        Inherits DbParameterCollection
        Private ReadOnly _Items As New List(Of OracleParameter)

        Public Overloads Function Add(value As OracleParameter) As OracleParameter
            _Items.Add(value)
            Return value
        End Function
        Public Overloads Function AddWithValue(parameterName As String, value As Object) As OracleParameter
            Return Add(New OracleParameter(parameterName, value))
        End Function
        Public Overrides Function Add(value As Object) As Integer
            _Items.Add(CType(value, OracleParameter))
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
            Return _Items.Contains(TryCast(value, OracleParameter))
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
            Return _Items.IndexOf(TryCast(value, OracleParameter))
        End Function
        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return _Items.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Overrides Sub Insert(index As Integer, value As Object)
            _Items.Insert(index, CType(value, OracleParameter))
        End Sub
        Public Overrides Sub Remove(value As Object)
            _Items.Remove(CType(value, OracleParameter))
        End Sub
        Public Overrides Sub RemoveAt(index As Integer)
            _Items.RemoveAt(index)
        End Sub
        Public Overrides Sub RemoveAt(parameterName As String)
            _Items.RemoveAt(IndexOf(parameterName))
        End Sub
        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            _Items(index) = CType(value, OracleParameter)
        End Sub
        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            _Items(IndexOf(parameterName)) = CType(value, OracleParameter)
        End Sub
        Default Public Shadows Property Item(index As Integer) As OracleParameter
            Get
                Return _Items(index)
            End Get
            Set(value As OracleParameter)
                _Items(index) = value
            End Set
        End Property
        Default Public Shadows Property Item(parameterName As String) As OracleParameter
            Get
                Return CType(GetParameter(parameterName), OracleParameter)
            End Get
            Set(value As OracleParameter)
                SetParameter(parameterName, value)
            End Set
        End Property
    End Class

    Partial Public Class OracleCommand
        Inherits DbCommand
        Private ReadOnly _Parameters As New OracleParameterCollection()
        Private _Connection As OracleConnection
        Private _Transaction As OracleTransaction

        Public Sub New()
        End Sub
        Public Sub New(commandText As String)
            Me.CommandText = commandText
        End Sub
        Public Sub New(commandText As String, connection As OracleConnection)
            Me.CommandText = commandText
            _Connection = connection
        End Sub
        Public Sub New(commandText As String, connection As OracleConnection, transaction As OracleTransaction)
            Me.New(commandText, connection)
            _Transaction = transaction
        End Sub

        Public Overrides Property CommandText As String = ""
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both
        Public Shadows Property Connection As OracleConnection
            Get
                Return _Connection
            End Get
            Set(value As OracleConnection)
                _Connection = value
            End Set
        End Property
        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _Connection
            End Get
            Set(value As DbConnection)
                _Connection = CType(value, OracleConnection)
            End Set
        End Property
        Public Shadows ReadOnly Property Parameters As OracleParameterCollection
            Get
                Return _Parameters
            End Get
        End Property
        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _Parameters
            End Get
        End Property
        Public Shadows Property Transaction As OracleTransaction
            Get
                Return _Transaction
            End Get
            Set(value As OracleTransaction)
                _Transaction = value
            End Set
        End Property
        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return _Transaction
            End Get
            Set(value As DbTransaction)
                _Transaction = CType(value, OracleTransaction)
            End Set
        End Property
        ''' <summary>
        ''' Empty body: the library asks the server to stop the running statement, but here no
        ''' statement can ever be running.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub
        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OracleParameter()
        End Function
        Public Shadows Function CreateParameter() As OracleParameter
            Return New OracleParameter()
        End Function
        Private Sub EnsureOpen()
            If _Connection Is Nothing OrElse _Connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("ExecuteNonQuery requires an open and available Connection.")
            End If
        End Sub
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            EnsureOpen()
            ' Where the library returns a reader, this returns Nothing; it is never reached,
            ' because EnsureOpen throws for every connection this class can have.
            Return Nothing
        End Function
        Public Overrides Function ExecuteNonQuery() As Integer
            EnsureOpen()
            Return 0
        End Function
        Public Overrides Function ExecuteScalar() As Object
            EnsureOpen()
            Return Nothing
        End Function
        Public Overrides Sub Prepare()
            EnsureOpen()
        End Sub
    End Class

    Public Class OracleDataAdapter
        Inherits DbDataAdapter
        Public Sub New()
        End Sub
        Public Sub New(selectCommand As OracleCommand)
            Me.SelectCommand = selectCommand
        End Sub
        Public Sub New(selectCommandText As String, selectConnection As OracleConnection)
            Me.SelectCommand = New OracleCommand(selectCommandText, selectConnection)
        End Sub
        Public Shadows Property SelectCommand As OracleCommand
            Get
                Return CType(MyBase.SelectCommand, OracleCommand)
            End Get
            Set(value As OracleCommand)
                MyBase.SelectCommand = value
            End Set
        End Property
        Public Shadows Property InsertCommand As OracleCommand
            Get
                Return CType(MyBase.InsertCommand, OracleCommand)
            End Get
            Set(value As OracleCommand)
                MyBase.InsertCommand = value
            End Set
        End Property
        Public Shadows Property UpdateCommand As OracleCommand
            Get
                Return CType(MyBase.UpdateCommand, OracleCommand)
            End Get
            Set(value As OracleCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property
        Public Shadows Property DeleteCommand As OracleCommand
            Get
                Return CType(MyBase.DeleteCommand, OracleCommand)
            End Get
            Set(value As OracleCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property
    End Class

    Public Class OracleCommandBuilder
        Inherits DbCommandBuilder
        Public Sub New()
        End Sub
        Public Sub New(adapter As OracleDataAdapter)
            DataAdapter = adapter
        End Sub
        Protected Overrides Sub ApplyParameterInfo(parameter As DbParameter, row As DataRow, statementType As StatementType, whereClause As Boolean)
        End Sub
        Protected Overrides Function GetParameterName(parameterOrdinal As Integer) As String
            Return ":p" & parameterOrdinal
        End Function
        Protected Overrides Function GetParameterName(parameterName As String) As String
            Return ":" & parameterName
        End Function
        Protected Overrides Function GetParameterPlaceholder(parameterOrdinal As Integer) As String
            Return ":p" & parameterOrdinal
        End Function
        ''' <summary>
        ''' Empty body: the library hooks the adapter's RowUpdating event here so that generated
        ''' commands are used during Update, but this stub registers nothing.
        ''' </summary>
        Protected Overrides Sub SetRowUpdatingHandler(adapter As DbDataAdapter)
        End Sub
        ''' <summary>
        ''' The base builder derives insert, update and delete commands from the adapter's
        ''' SelectCommand by reading its schema from the database. Here that read cannot happen, so
        ''' this call and its update and delete siblings fail instead of returning a command.
        ''' </summary>
        Public Shadows Function GetInsertCommand() As OracleCommand
            Return CType(MyBase.GetInsertCommand(), OracleCommand)
        End Function
        Public Shadows Function GetUpdateCommand() As OracleCommand
            Return CType(MyBase.GetUpdateCommand(), OracleCommand)
        End Function
        Public Shadows Function GetDeleteCommand() As OracleCommand
            Return CType(MyBase.GetDeleteCommand(), OracleCommand)
        End Function
    End Class

End Namespace
