' Stand-in for System.Data.SqlServerCe, written from this repository's callers: the database file is created as an (empty) SQLite database, which the stand-in SqlCeConnection opens.
Namespace System.Data.SqlServerCe

    Public Class SqlCeEngine
        Implements IDisposable
        Public Sub New()
        End Sub
        Public Sub New(connectionString As String)
            LocalConnectionString = connectionString
        End Sub
        Public Property LocalConnectionString As String = ""
        Public Sub CreateDatabase()
            Dim file As String = New SqlCeConnection(LocalConnectionString).DataSource
            If file = "" Then Throw New SqlCeException("The connection string has no Data Source.")
            If IO.File.Exists(file) Then Throw New SqlCeException("The database file already exists. [ Data Source = " & file & " ]")
            Global.System.Data.SQLite.SQLiteConnection.CreateFile(file)
        End Sub
        ''' <summary>
        ''' Dispose has an empty body in this stub, whereas SQL Server Compact's SqlCeEngine
        ''' releases the resources it holds here.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace

Namespace System.Data.SqlServerCe

    ''' <summary>Reader handing on to the SQLite reader of the command.</summary>
    Public Class SqlCeDataReader
        Inherits Global.System.Data.Common.DbDataReader
        Private ReadOnly R As Global.System.Data.Common.DbDataReader
        Friend Sub New(reader As Global.System.Data.Common.DbDataReader)
            R = reader
        End Sub
        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return R.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return R.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return R.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return R.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return R.RecordsAffected
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return R(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return R(name)
            End Get
        End Property
        Public Overrides Sub Close()
            R.Close()
        End Sub
        Public Overrides Function GetSchemaTable() As DataTable
            Return R.GetSchemaTable()
        End Function
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return R.GetBoolean(ordinal)
        End Function
        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return R.GetByte(ordinal)
        End Function
        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return R.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return R.GetChar(ordinal)
        End Function
        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return R.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return R.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return R.GetDateTime(ordinal)
        End Function
        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return R.GetDecimal(ordinal)
        End Function
        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return R.GetDouble(ordinal)
        End Function
        Public Overrides Function GetEnumerator() As Collections.IEnumerator
            Return New Global.System.Data.Common.DbEnumerator(Me)
        End Function
        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return R.GetFieldType(ordinal)
        End Function
        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return R.GetFloat(ordinal)
        End Function
        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return R.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return R.GetInt16(ordinal)
        End Function
        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return R.GetInt32(ordinal)
        End Function
        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return R.GetInt64(ordinal)
        End Function
        Public Overrides Function GetName(ordinal As Integer) As String
            Return R.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(name As String) As Integer
            Return R.GetOrdinal(name)
        End Function
        Public Overrides Function GetString(ordinal As Integer) As String
            Return R.GetString(ordinal)
        End Function
        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return R.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(values() As Object) As Integer
            Return R.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return R.IsDBNull(ordinal)
        End Function
        Public Overrides Function NextResult() As Boolean
            Return R.NextResult()
        End Function
        Public Overrides Function Read() As Boolean
            Return R.Read()
        End Function
    End Class

    Partial Public Class SqlCeCommand
        Public Shadows Function ExecuteReader() As SqlCeDataReader
            Return New SqlCeDataReader(Build().ExecuteReader())
        End Function
    End Class

End Namespace
