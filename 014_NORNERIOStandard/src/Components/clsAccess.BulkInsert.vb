' Bulk-loads the rows of an in-memory DataTable into a database table, with one entry point each
' for SQL Server, PostgreSQL and Oracle, plus a table-copy wrapper for SQL Server connections.
' With RemoveDoubleQuotes left at its default, the three bulk-insert entry points first rewrite
' string cells in place, turning each doubled single quote into one, so the caller's DataTable is
' changed as a side effect. SQL Server rows go through SqlBulkCopy and PostgreSQL rows through a
' binary COPY stream typed from column metadata. Oracle rows go through array-bound INSERT
' statements that the private helper builds from the table's column metadata. The SQL Server and
' Oracle paths can split the rows into chunks of MaxRowsPerQuery rows, all run on the same
' connection and transaction.
Imports NORNERIO.Standard.BaseClasses

Imports System.DirectoryServices
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Text
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json.Linq
Imports Syncfusion.Pdf.Parsing
Imports Newtonsoft.Json
Imports NORNERIO.Standard.BaseClasses.Params
Imports NORNERIO.Standard.BaseClasses.Structures
Imports NORNERIO.Standard.PDF
Imports Npgsql

Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls.DataGridEXExtensions

Namespace Components
Partial Public Class clsAccess

#Region "Allgemeine Datenbankfunktionen"


    ''' <summary>
    ''' SQL Server path: every return is True, so failures reach the caller only as exceptions from
    ''' SqlBulkCopy. A CommandTimeOut of 0 means SqlBulkCopy waits without a time limit, and a
    ''' Nothing Transaction runs the copy outside any transaction.
    ''' </summary>
    Public Function SQLBulkInsert(ByRef SQLConnection As SqlConnection,
                                  ByVal TableName As String,
                                  ByRef DataTable As DataTable,
                                  Optional CommandTimeOut As Integer = 0,
                                  Optional ByVal Transaction As SqlTransaction = Nothing,
                                  Optional MaxRowsPerQuery As Integer = 0,
                                  Optional RemoveDoubleQuotes As Boolean = True) As Boolean
        Dim DataTableTemp As DataTable
        Dim Count As Integer = 0

        ' An empty table returns True at once, so no bulk copy object is created for zero rows.
        If DataTable.Rows.Count = 0 Then Return True

        Dim col As DataColumn

        ' Only String columns are rewritten, and DBNull cells are skipped so they stay null; e.g.
        ' O''Brien becomes O'Brien. This runs before both branches, so every chunk sees the
        ' rewritten values.
        If RemoveDoubleQuotes = True Then
            For Each col In DataTable.Columns
                If col.DataType.Name = System.Type.GetType("System.String").Name Then
                    For Each row As DataRow In DataTable.Rows
                        If row(col.ColumnName) IsNot DBNull.Value Then
                            row(col.ColumnName) = NZ(row(col.ColumnName), "").ToString.Replace("''", "'")
                        End If

                    Next row
                End If
            Next col
        End If
        If MaxRowsPerQuery = 0 Then
            ' CheckConstraints enforces the target's constraints, TableLock holds a bulk update
            ' lock for the copy, KeepNulls writes nulls instead of column defaults, and
            ' FireTriggers runs insert triggers. With no ColumnMappings, SqlBulkCopy pairs columns
            ' by ordinal, so the DataTable column order must match the destination table.
            Using SQLBulk As New SqlBulkCopy(SQLConnection, SqlBulkCopyOptions.CheckConstraints Or SqlBulkCopyOptions.[TableLock] Or SqlBulkCopyOptions.KeepNulls Or SqlBulkCopyOptions.FireTriggers, Transaction)
                With SQLBulk
                    .DestinationTableName = TableName
                    .BulkCopyTimeout = CommandTimeOut
                    .WriteToServer(DataTable)
                    .Close()
                End With
            End Using

            Return True
        Else

            Using SQLBulk As New SqlBulkCopy(SQLConnection, SqlBulkCopyOptions.CheckConstraints Or SqlBulkCopyOptions.[TableLock] Or SqlBulkCopyOptions.KeepNulls Or SqlBulkCopyOptions.FireTriggers, Transaction)
                ' Chunk count example: 2500 rows with MaxRowsPerQuery 1000 gives Floor(2.5) = 2,
                ' so i runs 0 to 2 and writes 1000, 1000 and then 500 rows.
                Count = Math.Floor(DataTable.Rows.Count / MaxRowsPerQuery)
                For i = 0 To Count
                    ' When the row count is an exact multiple, e.g. 2000 rows in chunks of 1000,
                    ' the last pass starts at row 2000 and exits here, so CopyToDataTable never
                    ' sees an empty range.
                    If i * MaxRowsPerQuery >= DataTable.Rows.Count Then Exit For
                    DataTableTemp = DataTable.Clone
                    DataTableTemp = (From row As DataRow In DataTable
                                     Skip i * MaxRowsPerQuery
                                     Take MaxRowsPerQuery).CopyToDataTable
                    With SQLBulk
                        .DestinationTableName = TableName
                        .BulkCopyTimeout = CommandTimeOut
                        .WriteToServer(DataTableTemp)
                    End With


                    ' Each chunk table is released before the next is built, so only one chunk
                    ' copy is held at a time.
                    DataTableTemp.Clear()
                    DataTableTemp?.Dispose()
                    DataTableTemp = Nothing
                Next i
                ' One SqlBulkCopy serves every chunk. If a later chunk throws, the earlier chunks
                ' stay written unless the caller rolls back the transaction it passed in.
                SQLBulk?.Close()
            End Using
            Return True
        End If
    End Function


    ''' <summary>
    ''' PostgreSQL path: the COPY column list is built from the DataTable column names in table
    ''' order. Each row writes its values in that same order, which is how COPY pairs them.
    ''' </summary>
    Public Function PostgreSQLBulkInsert(ByRef Connection As NpgsqlConnection,
                                     ByVal TableName As String,
                                     ByRef DataTable As DataTable,
                                     Optional RemoveDoubleQuotes As Boolean = True) As Boolean
        Dim Fields As New StringBuilder
        ' Target column types are looked up by column name. A DataTable column missing from this
        ' dictionary falls back to Text below.
        Dim ColumnTypes As Dictionary(Of String, PostgreSQLColumnInfo) = PostgreSQLColumnNpgsqlTypes(Connection, TableName)
        Dim SourceDbType As NpgsqlTypes.NpgsqlDbType
        Dim SourceLength As Integer
        Dim value As String

        For Each col As DataColumn In DataTable.Columns
            If Fields.Length > 0 Then Fields.Append(",")
            Fields.Append(col.ColumnName)
        Next

        If RemoveDoubleQuotes = True Then
            For Each col As DataColumn In DataTable.Columns
                If col.DataType.Name = System.Type.GetType("System.String").Name Then
                    For Each row As DataRow In DataTable.Rows
                        If row(col.ColumnName) IsNot DBNull.Value Then
                            row(col.ColumnName) = NZ(row(col.ColumnName), "").ToString.Replace("''", "'")
                        End If

                    Next row
                End If
            Next col
        End If

        ' Table and column names are concatenated into the COPY statement unquoted. In binary COPY
        ' each row must write exactly one value per listed column, in list order.
        Using destination As Npgsql.NpgsqlBinaryImporter = Connection.BeginBinaryImport("COPY " & TableName & " (" & Fields.ToString & ") FROM STDIN (FORMAT BINARY)")
            For Each row As DataRow In DataTable.Rows
                destination.StartRow()

                For Each col As DataColumn In DataTable.Columns
                    If ColumnTypes.ContainsKey(col.ColumnName) Then
                        SourceDbType = ColumnTypes(col.ColumnName).DbType
                        SourceLength = ColumnTypes(col.ColumnName).FieldLength
                    Else
                        SourceDbType = NpgsqlTypes.NpgsqlDbType.Text
                        SourceLength = 255
                    End If

                    ' DBNull is sent as a COPY null rather than being converted through NZ.
                    If row(col.ColumnName) Is DBNull.Value Then
                        destination.WriteNull()
                    Else
                        Select Case SourceDbType
                            Case NpgsqlTypes.NpgsqlDbType.Text,
                                     NpgsqlTypes.NpgsqlDbType.Varchar
                                value = NZ(row(col.ColumnName), "").ToString
                                ' Backspace and NUL characters are stripped from text values;
                                ' PostgreSQL text values cannot contain a NUL character.
                                value = value.Replace(Chr(8), "")
                                value = value.Replace(Chr(0), "")
                                destination.Write(value, SourceDbType)
                            Case Else
                                ' Other values are passed as objects with the target column's
                                ' type, so Npgsql converts them or throws when the .NET value does
                                ' not fit that type.
                                destination.Write(row(col.ColumnName), SourceDbType)
                        End Select
                    End If
                Next
            Next

            ' Complete commits the streamed rows. If the importer were disposed without it, Npgsql
            ' would cancel the import and keep none of the rows.
            destination.Complete()
            destination.Close()
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Builds one array-bound INSERT for the whole DataTable. Each mapped column becomes a
    ''' parameter whose value is an array holding one element per row. Columns with no metadata row,
    ''' BLOB columns and unlisted Oracle types are left out of the statement.
    ''' </summary>
    Private Function OracleBulkInsertInt(ByRef Connection As Oracle.ManagedDataAccess.Client.OracleConnection,
                                     ByVal TableName As String,
                                     ByRef DataTable As DataTable, ByRef DataTableFields As DataTable,
                                     CommandTimeOut As Integer, ByVal Transaction As Oracle.ManagedDataAccess.Client.OracleTransaction) As Boolean
        Dim parameterList As New Dictionary(Of String, Oracle.ManagedDataAccess.Client.OracleParameter)
        Dim Command As Oracle.ManagedDataAccess.Client.OracleCommand
        Dim SourceDbType As Oracle.ManagedDataAccess.Client.OracleDbType
        Dim Fields As New System.Text.StringBuilder, values As New System.Text.StringBuilder
        Dim Count As Integer, col As Integer = 0
        Dim Fieldrow As DataRow()
        Dim valueList As Array
        Dim OracleLenght As Integer = 255

        Dim SourceDbType2 As System.Data.DbType
        For Each dc As DataColumn In DataTable.Columns
            ' The metadata row is found with a DataTable.Select filter on COLUMN_NAME, with the
            ' column name embedded in the filter literal.
            Fieldrow = DataTableFields.Select("COLUMN_NAME='" & dc.ColumnName & "'")

            If Fieldrow.Count = 0 Then Continue For

            Select Case NZ(Fieldrow(0)("DATA_TYPE"), "").ToString.Trim.ToUpper
                Case "VARCHAR2"
                    SourceDbType = Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2
                    OracleLenght = CType(Fieldrow(0)("DATA_LENGTH"), Integer)
                Case "NVARCHAR2"
                    SourceDbType = Oracle.ManagedDataAccess.Client.OracleDbType.NVarchar2
                    OracleLenght = CType(Fieldrow(0)("DATA_LENGTH"), Integer)
                    ' The NVARCHAR2 DATA_LENGTH is halved to get the truncation limit, e.g. 200
                    ' becomes 100 characters.
                    OracleLenght = Math.Floor(OracleLenght / 2)
                Case "DATE"
                    SourceDbType = Oracle.ManagedDataAccess.Client.OracleDbType.Date
                ' CLOB and NCLOB are bound as Varchar2 and NVarchar2 parameters. The truncation
                ' below applies only to types ending in VARCHAR2, so these values are never
                ' shortened.
                Case "CLOB"
                    SourceDbType = Oracle.ManagedDataAccess.Client.OracleDbType.Varchar2
                Case "NCLOB"
                    SourceDbType = Oracle.ManagedDataAccess.Client.OracleDbType.NVarchar2
                Case "BLOB"
                    Continue For
                Case "NUMBER"
                    ' A null DATA_PRECISION is read as -1 so it can be handled in its own case.
                    Dim data_precision As Integer = NZ(Fieldrow(0)("DATA_PRECISION"), -1)
                    ' Examples: NUMBER(1) binds as Int16; NUMBER(10) with scale 0 binds as Int64;
                    ' NUMBER(10,2) binds as Decimal. A NUMBER with no precision binds as Decimal
                    ' for decimal or double columns, and otherwise as Int64 or Decimal depending
                    ' on its scale.
                    Select Case data_precision
                        Case -1 '-1 entspricht NuLL
                            Select Case dc.DataType.Name.Trim.ToLower
                                Case "decimal", "double"
                                    SourceDbType = Oracle.ManagedDataAccess.Client.OracleDbType.Decimal
                                Case Else
                                    Dim DECIMAL_DIGITS As Integer = NZ(Fieldrow(0)("DATA_SCALE"), 0)
                                    If DECIMAL_DIGITS = 0 Then
                                        SourceDbType = Oracle.ManagedDataAccess.Client.OracleDbType.Int64

                                    Else
                                        SourceDbType = Oracle.ManagedDataAccess.Client.OracleDbType.Decimal
                                    End If
                            End Select
                        Case 1
                            SourceDbType = Oracle.ManagedDataAccess.Client.OracleDbType.Int16 '1zu1 Mapping war für True muss auf 1 sein
                        Case Else
                            Dim DECIMAL_DIGITS As Integer = NZ(Fieldrow(0)("DATA_SCALE"), 0)
                            If DECIMAL_DIGITS = 0 Then
                                SourceDbType = Oracle.ManagedDataAccess.Client.OracleDbType.Int64

                            Else
                                SourceDbType = Oracle.ManagedDataAccess.Client.OracleDbType.Decimal
                            End If
                    End Select
                Case Else
                    Continue For
            End Select

            Dim oracleParam As New Oracle.ManagedDataAccess.Client.OracleParameter()

            ' Every branch projects all rows of the column into an array, with Nothing for null
            ' cells. Every array therefore has the row count as its length, which the shared
            ' ArrayBindCount depends on.
            Select Case dc.DataType.Name.Trim.ToLower
                Case "int16"
                    valueList = (From row As DataRow In DataTable
                    Select If(row.IsNull(dc.ColumnName), Nothing, CType(row.Item(dc.ColumnName), Int16?))).ToArray
                    SourceDbType2 = System.Data.DbType.Int16
                Case "int32"
                    valueList = (From row As DataRow In DataTable
                    Select If(row.IsNull(dc.ColumnName), Nothing, CType(row.Item(dc.ColumnName), Int32?))).ToArray
                    SourceDbType2 = System.Data.DbType.Int32
                Case "int64"
                    valueList = (From row As DataRow In DataTable
                    Select If(row.IsNull(dc.ColumnName), Nothing, CType(row.Item(dc.ColumnName), Int64?))).ToArray
                    SourceDbType2 = System.Data.DbType.Int64
                Case "boolean"
                    valueList = (From row As DataRow In DataTable
                    Select If(row.IsNull(dc.ColumnName), Nothing, CType(If(CBool(row.Item(dc.ColumnName)), 1S, 0S), Int16?))).ToArray
                    SourceDbType2 = System.Data.DbType.Int16
                Case "datetime"
                    valueList = (From row As DataRow In DataTable
                    Select If(row.IsNull(dc.ColumnName), Nothing, CType(row.Item(dc.ColumnName), DateTime?))).ToArray
                    SourceDbType2 = System.Data.DbType.Date
                Case "date"
                    valueList = (From row As DataRow In DataTable
                    Select If(row.IsNull(dc.ColumnName), Nothing, CType(row.Item(dc.ColumnName), DateTime?))).ToArray
                    SourceDbType2 = System.Data.DbType.Date
                Case "decimal"
                    valueList = (From row As DataRow In DataTable
                    Select If(row.IsNull(dc.ColumnName), Nothing, CType(row.Item(dc.ColumnName), Decimal?))).ToArray
                    SourceDbType2 = System.Data.DbType.Decimal
                Case "double"
                    valueList = (From row As DataRow In DataTable
                    Select If(row.IsNull(dc.ColumnName), Nothing, CType(row.Item(dc.ColumnName), Double?))).ToArray
                    SourceDbType2 = System.Data.DbType.Double
                Case "string"
                    valueList = (From row As DataRow In DataTable
                    Select If(row.IsNull(dc.ColumnName), Nothing, CType(row.Item(dc.ColumnName), String))).ToArray
                    Select Case NZ(Fieldrow(0)("DATA_TYPE"), "").ToString.Trim.ToUpper
                        Case "VARCHAR2"
                            SourceDbType2 = System.Data.DbType.AnsiString
                        Case "NVARCHAR2"
                            SourceDbType2 = System.Data.DbType.String
                    End Select
                    ' Non-null values longer than the computed limit are cut to it; e.g. a
                    ' 60-character value for VARCHAR2(50) keeps its first 50 characters.
                    For idx As Integer = 0 To valueList.Length - 1
                        Dim cellValue As Object = valueList.GetValue(idx)
                        If cellValue Is Nothing OrElse Not NZ(Fieldrow(0)("DATA_TYPE"), "").ToString.Trim.ToUpper.EndsWith("VARCHAR2") Then
                        Else
                            If cellValue.ToString.Length > OracleLenght Then
                                valueList.SetValue(cellValue.ToString.Substring(0, OracleLenght), idx)
                            End If
                        End If
                    Next
                Case Else
                    valueList = (From row As DataRow In DataTable
                    Select If(row.IsNull(dc.ColumnName), Nothing, CType(row.Item(dc.ColumnName), String))).ToArray
                    SourceDbType2 = System.Data.DbType.String
            End Select

            oracleParam.DbType = SourceDbType2
            oracleParam.OracleDbType = SourceDbType
            oracleParam.Value = valueList
            ' Parameters are keyed by the trimmed, upper-cased column name. Dictionary.Add throws
            ' if two DataTable columns differ only in case or surrounding spaces.
            parameterList.Add(dc.ColumnName.Trim.ToUpper, oracleParam)

            ' Count ends as the array length of the last mapped column, which equals the row
            ' count. If no column maps, it stays 0 and the parameter list is empty.
            Count = valueList.Length
        Next

        col = 0
        Command = Connection.CreateCommand()
        Using Command
        With Command
            ' ArrayBindCount makes the single ExecuteNonQuery below insert Count rows, one per
            ' array element.
            .ArrayBindCount = Count
            'append sql fields and params
            For Each entry In parameterList.Keys
                col += 1

                If Fields.Length > 0 Then Fields.Append(", ")
                Fields.Append(entry)

                If values.Length > 0 Then values.Append(", ")
                ' Placeholders are positional (:1, :2, ...). Field names, placeholders and
                ' parameters are appended in the same loop, so the nth of each line up.
                values.Append(":" & col)

                .Parameters.Add(parameterList.Item(entry))
            Next
            ' Table and column names go into the statement text unquoted, with the column names
            ' upper-cased.
            .CommandText = "INSERT INTO " & TableName & " (" & Fields.ToString & ") VALUES (" & values.ToString & ")"
            .CommandTimeout = CommandTimeOut
            .Transaction = Transaction

            'execute query
            .ExecuteNonQuery()
        End With
        End Using

    End Function

    ''' <summary>
    ''' Oracle entry point. Only an OracleConnection is handled; any other connection returns False,
    ''' but only after the metadata query and the in-place data rewriting have run. A transaction
    ''' that is not an OracleTransaction becomes Nothing through TryCast.
    ''' </summary>
    Public Function OracleBulkInsert(ByRef Connection As Object,
                                     ByVal TableName As String,
                                     ByRef DataTable As DataTable,
                                     Optional CommandTimeOut As Integer = 0,
                                     Optional ByVal Transaction As Object = Nothing,
                                     Optional MaxRowsPerQuery As Integer = 0,
                                     Optional RemoveDoubleQuotes As Boolean = True) As Boolean
        Dim int_Counter As Integer = 0

        ' An empty table returns True before any metadata query is made.
        If DataTable?.Rows?.Count = 0 Then Return True

#Region "Änderung der Daten der typisierten Spalten Guids"
        'Guids richtig konvertieren
        Dim OracleField As String = ""
        Dim DataTableFields As DataSet
        ' Column metadata is fetched once and its first table is reused for every chunk.
        DataTableFields = GetAllFieldsDataset(Connection, TableName, Transaction)

        For Each col As DataColumn In DataTable.Columns
            ' Columns whose names start with GUID_ (in any case) are reformatted through
            ' FormatGUID for Oracle, with single quotes removed. A result of NULL turns the cell
            ' into DBNull. This runs before the quote rewriting below.
            If col.ColumnName.Trim.ToUpper.StartsWith("GUID_") Then
                For Each row As DataRow In DataTable.Rows
                    OracleField = FormatGUID(NZ(row(col.ColumnName), "").ToString, BaseClasses.Enums.eDBMS.eOracle, ",", True).Replace("'", "").Trim
                    If OracleField.Trim.ToUpper = "NULL" Then
                        row(col.ColumnName) = DBNull.Value
                    Else
                        row(col.ColumnName) = FormatGUID(NZ(row(col.ColumnName), "").ToString, BaseClasses.Enums.eDBMS.eOracle, ",", True).Replace("'", "").Trim
                    End If


                Next row

            End If
        Next col
#End Region

#Region "Gleiche Datenvorbehandung durchführen wie beim SQLBulkInsert (RemoveDoppelteAnfürhungszeichen entfernen)"
        If RemoveDoubleQuotes = True Then
            For Each col As DataColumn In DataTable.Columns
                If col.DataType.Name = System.Type.GetType("System.String").Name Then
                    For Each row As DataRow In DataTable.Rows
                        If row(col.ColumnName) IsNot DBNull.Value Then
                            row(col.ColumnName) = NZ(row(col.ColumnName), "").ToString.Replace("''", "'")
                        End If

                    Next row
                End If
            Next col
        End If
#End Region


        If TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            Dim DataTableNew As DataTable

            Dim OracleTransaction As Oracle.ManagedDataAccess.Client.OracleTransaction
            Dim SqlConnection As Oracle.ManagedDataAccess.Client.OracleConnection
            SqlConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

            ' Chunking follows the same arithmetic as the SQL Server path, with one array-bound
            ' INSERT per chunk. The helper's return value is ignored, so True means only that
            ' every call finished without an exception.
            If MaxRowsPerQuery > 0 Then
                int_Counter = Math.Floor(DataTable.Rows.Count / MaxRowsPerQuery)
                For i = 0 To int_Counter
                    If i * MaxRowsPerQuery >= DataTable.Rows.Count Then Exit For
                    DataTableNew = DataTable.Clone
                    DataTableNew = (From row As DataRow In DataTable
                                    Skip i * MaxRowsPerQuery
                                    Take MaxRowsPerQuery).CopyToDataTable

                    OracleBulkInsertInt(SqlConnection, TableName, DataTableNew, DataTableFields.Tables(0), CommandTimeOut, OracleTransaction)

                    DataTableNew.Clear()
                    DataTableNew?.Dispose()
                    DataTableNew = Nothing
                Next i
            Else
                OracleBulkInsertInt(SqlConnection, TableName, DataTable, DataTableFields.Tables(0), CommandTimeOut, OracleTransaction)
            End If

            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Accepts connections as Object and goes on only when both are non-null SqlConnection
    ''' instances. Otherwise it returns False, and a valid pair is passed to the overload that takes
    ''' SqlConnection arguments.
    ''' </summary>
    Public Function CopyTable(ByVal SorceConnection As Object, ByVal TargetConnection As Object, ByVal TableName As String) As Boolean
        If SorceConnection Is Nothing Then Return False
        If TargetConnection Is Nothing Then Return False
        If Not TypeOf SorceConnection Is SqlConnection Then Return False
        If Not TypeOf TargetConnection Is SqlConnection Then Return False

        Return CopyTable(CType(SorceConnection, SqlConnection), CType(TargetConnection, SqlConnection), TableName)
    End Function

#End Region


End Class
End Namespace
