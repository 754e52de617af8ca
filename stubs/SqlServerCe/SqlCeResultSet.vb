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
        ''' <summary>The schema collections of the file: Tables, Views and Columns read from the SQLite catalogue as SQL Server
        ''' Compact lists them (restrictions: catalog, schema, table, then column or table type, names without regard to case);
        ''' other collections from SQLite.</summary>
        Public Overrides Function GetSchema(collectionName As String) As DataTable
            Return GetSchema(collectionName, Nothing)
        End Function
        Public Overrides Function GetSchema(collectionName As String, restrictionValues As String()) As DataTable
            If State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is not open.")
            Dim sql As String
            Select Case If(collectionName, "").ToUpperInvariant()
                Case "TABLES"
                    sql = "SELECT NULL AS TABLE_CATALOG, NULL AS TABLE_SCHEMA, name AS TABLE_NAME, 'TABLE' AS TABLE_TYPE FROM sqlite_master WHERE type='table' AND name NOT LIKE 'sqlite!_%' ESCAPE '!'" &
                          " AND (@t IS NULL OR name=@t COLLATE NOCASE) AND (@x IS NULL OR @x='TABLE' COLLATE NOCASE) ORDER BY name"
                Case "VIEWS"
                    sql = "SELECT NULL AS TABLE_CATALOG, NULL AS TABLE_SCHEMA, name AS TABLE_NAME, sql AS VIEW_DEFINITION FROM sqlite_master WHERE type='view' AND (@t IS NULL OR name=@t COLLATE NOCASE) ORDER BY name"
                Case "COLUMNS"
                    sql = "SELECT NULL AS TABLE_CATALOG, NULL AS TABLE_SCHEMA, t.name AS TABLE_NAME, c.name AS COLUMN_NAME, c.cid + 1 AS ORDINAL_POSITION, c.dflt_value AS COLUMN_DEFAULT," &
                          " CASE WHEN c.""notnull"" = 0 AND c.pk = 0 THEN 'YES' ELSE 'NO' END AS IS_NULLABLE, c.type AS DATA_TYPE, NULL AS CHARACTER_MAXIMUM_LENGTH" &
                          " FROM sqlite_master t, pragma_table_info(t.name) c WHERE t.type='table' AND t.name NOT LIKE 'sqlite!_%' ESCAPE '!'" &
                          " AND (@t IS NULL OR t.name=@t COLLATE NOCASE) AND (@x IS NULL OR c.name=@x COLLATE NOCASE) ORDER BY t.name, c.cid"
                Case Else
                    Return Inner.GetSchema(collectionName, restrictionValues)
            End Select
            Dim r As String() = If(restrictionValues, New String() {})
            Dim dt As New DataTable(collectionName)
            Using c As New Global.System.Data.SQLite.SQLiteCommand(sql, Inner)
                c.Parameters.AddWithValue("@t", If(r.Length > 2 AndAlso r(2) IsNot Nothing, CObj(r(2)), DBNull.Value))
                c.Parameters.AddWithValue("@x", If(r.Length > 3 AndAlso r(3) IsNot Nothing, CObj(r(3)), DBNull.Value))
                Using a As New Global.System.Data.SQLite.SQLiteDataAdapter(c)
                    a.Fill(dt)
                End Using
            End Using
            If dt.Columns.Contains("DATA_TYPE") Then
                ' The declared type as SQL Server Compact names it: "nvarchar(255)" is nvarchar of at most 255 characters.
                dt.Columns("CHARACTER_MAXIMUM_LENGTH").ReadOnly = False
                For Each row As DataRow In dt.Rows
                    Dim m = Text.RegularExpressions.Regex.Match(Convert.ToString(row("DATA_TYPE")), "^\s*(\w*)\s*(?:\(\s*(\d+))?")
                    row("DATA_TYPE") = m.Groups(1).Value.ToLowerInvariant()
                    If m.Groups(2).Success AndAlso m.Groups(1).Value.ToLowerInvariant().Contains("char") Then row("CHARACTER_MAXIMUM_LENGTH") = CInt(m.Groups(2).Value)
                Next
            End If
            Return dt
        End Function
    End Class

    Partial Public Class SqlCeCommand
        ''' <summary>Opens the table named by CommandText (TableDirect) or the table of the SELECT for inserting records.</summary>
        Public Function ExecuteResultSet(options As ResultSetOptions) As SqlCeResultSet
            ' The options argument is ignored. Every set allows Insert, and none can be read,
            ' scrolled or updated. In SQL Server Compact, SqlCeResultSet is a data reader whose
            ' rows can be read, and it accepts inserts only when opened with
            ' ResultSetOptions.Updatable.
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
            ' FindIndex gives -1 for a name that matches no column. A data reader's GetOrdinal in
            ' SQL Server Compact throws IndexOutOfRangeException instead.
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
