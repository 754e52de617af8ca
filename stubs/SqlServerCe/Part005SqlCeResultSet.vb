' Stand-in for System.Data.SqlServerCe's updatable result set (SqlCeResultSet, SqlCeUpdatableRecord), written from the
' callers in part 005 (the MBCS export writes rows straight into a table opened with CommandType.TableDirect): the
' table's columns are read from the SQLite file, and each record inserted becomes one parameterised INSERT.
Imports System.Collections.Generic

Namespace System.Data.SqlServerCe

    <Flags>
    Public Enum ResultSetOptions
        None = 0
        Updatable = 2
        Scrollable = 1
        Sensitive = 4
        Insensitive = 8
    End Enum

    Partial Public Class SqlCeConnection
        ''' <summary>The schema collections (Tables, Columns, ...) of the SQLite file.</summary>
        Public Overrides Function GetSchema(collectionName As String) As DataTable
            Return Inner.GetSchema(collectionName)
        End Function
        Public Overrides Function GetSchema(collectionName As String, restrictionValues As String()) As DataTable
            Return Inner.GetSchema(collectionName, restrictionValues)
        End Function
    End Class

    Partial Public Class SqlCeCommand
        ''' <summary>Opens the table named by CommandText (TableDirect) or the table of the SELECT for inserting records.</summary>
        Public Function ExecuteResultSet(options As ResultSetOptions) As SqlCeResultSet
            Dim table As String = CommandText.Trim()
            Dim m = Text.RegularExpressions.Regex.Match(table, "^SELECT\s.+?\sFROM\s+\[?(\w+)\]?", Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline)
            If m.Success Then table = m.Groups(1).Value
            Return New SqlCeResultSet(Me, table.Trim("["c, "]"c))
        End Function
    End Class

    Public Class SqlCeResultSet
        Implements IDisposable
        Private ReadOnly _Command As SqlCeCommand
        Private ReadOnly _Table As String
        Private ReadOnly _Names As New List(Of String)
        Private ReadOnly _Types As New List(Of String)
        Private _Closed As Boolean

        Friend Sub New(command As SqlCeCommand, table As String)
            _Command = command
            _Table = table
            Using c As New Global.System.Data.SQLite.SQLiteCommand("PRAGMA table_info(""" & table.Replace("""", """""") & """)", command.Connection.Inner)
                If command.Transaction IsNot Nothing Then c.Transaction = command.Transaction.Inner
                Using r = c.ExecuteReader()
                    While r.Read()
                        _Names.Add(CStr(r("name")))
                        ' The declared type without its size, e.g. "nvarchar(255)" -> "nvarchar", "int IDENTITY(1,1)" -> "int".
                        Dim t As String = Convert.ToString(r("type")).Trim()
                        _Types.Add(Text.RegularExpressions.Regex.Match(t, "^\w*").Value)
                    End While
                End Using
            End Using
            If _Names.Count = 0 Then Throw New SqlCeException("The specified table does not exist. [ " & table & " ]")
        End Sub

        Public ReadOnly Property FieldCount As Integer
            Get
                Return _Names.Count
            End Get
        End Property
        Public ReadOnly Property IsClosed As Boolean
            Get
                Return _Closed
            End Get
        End Property
        Public Function GetName(ordinal As Integer) As String
            Return _Names(ordinal)
        End Function
        Public Function GetDataTypeName(ordinal As Integer) As String
            Return _Types(ordinal)
        End Function
        Public Function GetOrdinal(name As String) As Integer
            Return _Names.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Function CreateRecord() As SqlCeUpdatableRecord
            Return New SqlCeUpdatableRecord(Me)
        End Function

        ''' <summary>Writes the columns the record has set (the others keep their defaults).</summary>
        Public Sub Insert(record As SqlCeUpdatableRecord)
            Dim cols As New List(Of String), pars As New List(Of String)
            Using c As New Global.System.Data.SQLite.SQLiteCommand("", _Command.Connection.Inner)
                If _Command.Transaction IsNot Nothing Then c.Transaction = _Command.Transaction.Inner
                For Each kv In record.Values
                    cols.Add("""" & _Names(kv.Key) & """")
                    pars.Add("@p" & kv.Key)
                    c.Parameters.AddWithValue("@p" & kv.Key, If(kv.Value, DBNull.Value))
                Next
                c.CommandText = "INSERT INTO """ & _Table & """ (" & String.Join(",", cols) & ") VALUES (" & String.Join(",", pars) & ")"
                If cols.Count = 0 Then c.CommandText = "INSERT INTO """ & _Table & """ DEFAULT VALUES"
                c.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            _Closed = True
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            _Closed = True
        End Sub
    End Class

    Public Class SqlCeUpdatableRecord
        Private ReadOnly _Set As SqlCeResultSet
        Friend ReadOnly Values As New SortedDictionary(Of Integer, Object)
        Friend Sub New(resultSet As SqlCeResultSet)
            _Set = resultSet
        End Sub
        Public Sub SetValue(ordinal As Integer, value As Object)
            Values(ordinal) = value
        End Sub
        Public Sub SetInt32(ordinal As Integer, value As Integer)
            Values(ordinal) = value
        End Sub
        Public Sub SetDouble(ordinal As Integer, value As Double)
            Values(ordinal) = value
        End Sub
        Public Sub SetDecimal(ordinal As Integer, value As Decimal)
            Values(ordinal) = value
        End Sub
        Public Sub SetGuid(ordinal As Integer, value As Guid)
            Values(ordinal) = value
        End Sub
        Public Sub SetBoolean(ordinal As Integer, value As Boolean)
            Values(ordinal) = value
        End Sub
        Public Sub SetDateTime(ordinal As Integer, value As DateTime)
            Values(ordinal) = value
        End Sub
        Public Sub SetString(ordinal As Integer, value As String)
            Values(ordinal) = value
        End Sub
    End Class

End Namespace
