' Turns Access, Paradox, Excel and OpenDocument spreadsheet files into DataSets and gives
' provider-neutral helpers for transactions, table drops and DataColumn type checks. Connections
' and transactions are passed around as Object, and each helper finds the concrete ADO.NET
' provider class with TypeOf before calling it. BeginTransaction returns Nothing when no provider
' matches, and Commit and Rollback exit quietly on Nothing, so callers can chain all three without
' checking the provider. Every file loader returns Nothing when the file does not exist and
' otherwise passes the DataSet through RemoveEmptyRows before returning it.
#If ZUGFERD = 1 Then
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports MySql.Data.MySqlClient
Imports Npgsql
Imports System.Data.SQLite
Imports System.Data.SQLite.SQLiteConnection
Imports Oracle.ManagedDataAccess.Client
Imports NORNERIO.Standard.BaseClasses
#Else
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports MySql.Data.MySqlClient
Imports Npgsql
Imports System.Data.SQLite
Imports System.Data.SQLite.SQLiteConnection
Imports Oracle.ManagedDataAccess.Client
Imports NORNERIO.Standard.BaseClasses
#End If
Namespace Components
Partial Public Class clsAccess


    ''' <summary>
    ''' Reads a data link file through clsUDLData and returns its InitialCatalog value.
    ''' </summary>
    Public Function ParseUDL_Get_InitialCatalog(ByVal UDLFile As String) As String

        ' A missing file gives an empty string, so callers cannot tell a missing file apart from a
        ' file with no catalog.
        If IO.File.Exists(UDLFile) = False Then
            Return ""
        End If

        Dim UDLData As New clsUDLData
        UDLData.FromUDLFile(UDLFile)

        Return UDLData.InitialCatalog

    End Function


    ''' <summary>
    ''' Compares the lowercased full .NET type name of the column; a Nothing column always gives
    ''' False.
    ''' </summary>
    Public Function IsColumnBoolean(ByVal oColumn As DataColumn, ByVal nDBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS) As Boolean

        If oColumn Is Nothing = True Then Return False

        ' Lowercasing both sides makes the checks below case-insensitive, so "System.Boolean" and
        ' "system.boolean" match alike.
        Dim SystemType As String = oColumn.DataType.FullName.Trim.ToLower

        If SystemType = "System.bit".ToLower Then Return True
        If SystemType = "System.Boolean".ToLower Then Return True

        ' Int16 columns count as boolean only for DBMSOther.IBM_DB2 and eOracle; for example an
        ' Int16 column read with eSQLServer returns False.
        If SystemType = "System.Int16".ToLower Then

            Select Case nDBMS

                Case DBMSOther.IBM_DB2,
                     Enums.eDBMS.eOracle
                    Return True

                Case Else
                    Return False

            End Select

        End If

        Return False

    End Function


    ''' <summary>
    ''' Matches only on the full type name, so a System.DateTime column returns True while
    ''' System.DateTimeOffset ("system.datetimeoffset") does not match and returns False.
    ''' </summary>
    Public Function IsColumnDate(ByVal oColumn As DataColumn) As Boolean

        If oColumn Is Nothing = True Then Return False

        Dim SystemType As String = oColumn.DataType.FullName.Trim.ToLower

        If SystemType = "System.date".ToLower Then Return True
        If SystemType = "System.datetime".ToLower Then Return True

        Return False

    End Function


    ''' <summary>
    ''' True either for a System.Guid column or for any column whose name starts with "GUID_",
    ''' whatever the type.
    ''' </summary>
    Public Function IsColumnGUID(ByVal oColumn As DataColumn) As Boolean

        If oColumn Is Nothing = True Then Return False

        Dim SystemType As String = oColumn.DataType.FullName.Trim.ToLower

        If SystemType = "System.guid".ToLower Then Return True

        ' ToUpper makes the prefix test case-insensitive, so a String column named "guid_Kunde"
        ' also counts as a GUID column.
        If oColumn.ColumnName.ToUpper.StartsWith("GUID_") Then Return True

        Return False

    End Function


    ''' <summary>
    ''' Both numeric checks hand off to clsGlobalFunctions so the rules live in one place.
    ''' </summary>
    Public Function IsColumnDouble(ByVal oColumn As DataColumn) As Boolean
        Return clsGlobalFunctions.IsColumnDouble(oColumn)
    End Function

    Public Function IsColumnNumeric(ByVal oColumn As DataColumn) As Boolean
        Return clsGlobalFunctions.IsColumnNumeric(oColumn)
    End Function

    ''' <summary>
    ''' Starts a transaction on whichever provider the connection object belongs to and returns it
    ''' as Object for Commit, Rollback and DeleteTable.
    ''' </summary>
    Public Function BeginTransaction(ByVal Connection As Object) As Object

        If TypeOf Connection Is OleDbConnection Then
            Dim Conn As OleDbConnection = Connection
            ' OleDb connections get a transaction only for eAccess and DBMSOther.IBM_DB2; any
            ' other OleDb backend falls through every check below and ends with Nothing.
            Select Case DBMS(Conn)

                Case Enums.eDBMS.eAccess,
                         DBMSOther.IBM_DB2
                    Return Conn.BeginTransaction

            End Select

        End If

        If TypeOf Connection Is SqlConnection Then
            Dim Conn As SqlConnection = Connection
            Return Conn.BeginTransaction
        End If

        If TypeOf Connection Is SqlCeConnection Then
            Dim Conn As SqlCeConnection = Connection
            Return Conn.BeginTransaction
        End If

        If TypeOf Connection Is MySqlConnection Then
            Dim Conn As MySqlConnection = Connection
            Return Conn.BeginTransaction
        End If

        If TypeOf Connection Is NpgsqlConnection Then
            Dim Conn As NpgsqlConnection = Connection
            Return Conn.BeginTransaction
        End If

        If TypeOf Connection Is SQLiteConnection Then
            Dim Conn As SQLiteConnection = Connection
            Return Conn.BeginTransaction
        End If

        If TypeOf Connection Is OracleConnection Then
            Dim Conn As OracleConnection = Connection
            Return Conn.BeginTransaction
        End If

        ' Reached for unknown connection types and for OleDb backends other than those above;
        ' Commit and Rollback accept this Nothing without error.
        Return Nothing

    End Function

    ''' <summary>
    ''' Each If tests a distinct provider transaction class, so at most one branch runs for a given
    ''' object.
    ''' </summary>
    Public Sub Rollback(ByVal Transaction As Object)

        ' Lets callers roll back the Nothing that BeginTransaction returns for unsupported
        ' connections.
        If Transaction Is Nothing = True Then Exit Sub

        If TypeOf Transaction Is OleDbTransaction Then
            Dim Trans As OleDbTransaction = Transaction
            Trans.Rollback()
        End If

        If TypeOf Transaction Is SqlTransaction Then
            Dim Trans As SqlTransaction = Transaction
            Trans.Rollback()
        End If

        If TypeOf Transaction Is SqlCeTransaction Then
            Dim Trans As SqlCeTransaction = Transaction
            Trans.Rollback()
        End If

        If TypeOf Transaction Is MySqlTransaction Then
            Dim Trans As MySqlTransaction = Transaction
            Trans.Rollback()
        End If

        If TypeOf Transaction Is NpgsqlTransaction Then
            Dim Trans As NpgsqlTransaction = Transaction
            Trans.Rollback()
        End If

        If TypeOf Transaction Is SQLiteTransaction Then
            Dim Trans As SQLiteTransaction = Transaction
            Trans.Rollback()
        End If

        If TypeOf Transaction Is OracleTransaction Then
            Dim Trans As OracleTransaction = Transaction
            Trans.Rollback()
        End If

    End Sub

    ''' <summary>
    ''' Same dispatch as Rollback; a Nothing or unrecognised transaction object is ignored without
    ''' error.
    ''' </summary>
    Public Sub Commit(ByVal Transaction As Object)

        If Transaction Is Nothing = True Then Exit Sub

        If TypeOf Transaction Is OleDbTransaction Then
            Dim Trans As OleDbTransaction = Transaction
            Trans.Commit()
        End If

        If TypeOf Transaction Is SqlTransaction Then
            Dim Trans As SqlTransaction = Transaction
            Trans.Commit()
        End If

        If TypeOf Transaction Is SqlCeTransaction Then
            Dim Trans As SqlCeTransaction = Transaction
            Trans.Commit()
        End If

        If TypeOf Transaction Is MySqlTransaction Then
            Dim Trans As MySqlTransaction = Transaction
            Trans.Commit()
        End If

        If TypeOf Transaction Is NpgsqlTransaction Then
            Dim Trans As NpgsqlTransaction = Transaction
            Trans.Commit()
        End If

        If TypeOf Transaction Is SQLiteTransaction Then
            Dim Trans As SQLiteTransaction = Transaction
            Trans.Commit()
        End If

        If TypeOf Transaction Is OracleTransaction Then
            Dim Trans As OracleTransaction = Transaction
            Trans.Commit()
        End If

    End Sub


    ''' <summary>
    ''' Opens the Access file through ConnectDataBase_File, reads every row of sTableName, and
    ''' returns the table's primary key names through the ByRef oPrimaryKeys argument.
    ''' </summary>
    Public Function AccessFileToDataset(ByVal sFileName As String,
                                        ByVal sTableName As String,
                                        Optional ByRef oPrimaryKeys As List(Of String) = Nothing) As DataSet

        If IO.File.Exists(sFileName) = False Then Return Nothing

        Dim Connection As Object
        Connection = ConnectDataBase_File(sFileName, "", False, False)

        If Connection Is Nothing Then Return Nothing
        ' Only an OleDb connection is accepted here; any other connection type returns Nothing and
        ' leaves oPrimaryKeys unchanged.
        If TypeOf Connection Is OleDbConnection = False Then Return Nothing

        Dim DataSet As DataSet
        ' The table name is joined into the SQL as given, so a name with spaces or reserved words
        ' must arrive already bracketed, for example "[Meine Tabelle]".
        DataSet = GetDataSet(Connection, "SELECT * FROM " & sTableName, 0, True, Nothing, True, 0)

        ' Uses the same connection as the SELECT, so the keys describe the table that was just
        ' read.
        oPrimaryKeys = GetPrimaryKeys(Connection, sTableName, 0, Nothing)

        '--- Entfernen aller leeren Zeilen
        RemoveEmptyRows(DataSet)

        Connection = Nothing

        Return DataSet

    End Function


    ''' <summary>
    ''' Reads a Paradox table and builds one DataTable; fields named in the three lists get Boolean,
    ''' Int32 or Double columns, and every other field gets a String column.
    ''' </summary>
    Public Function ParadoxFileToDataset(ByVal Filename As String,
                                         Optional ByVal BooleanFieldNames As List(Of String) = Nothing,
                                         Optional ByVal IntegerFieldNames As List(Of String) = Nothing,
                                         Optional ByVal DoubleFieldNames As List(Of String) = Nothing) As DataSet

        If IO.File.Exists(Filename) = False Then Return Nothing

        Dim PathName As String = ""
        Dim TableName As String = ""
        Dim PTable As ParadoxReader.ParadoxTable
        Dim oDataSet As New DataSet
        Dim oDataTable As New DataTable
        Dim oDataRow As DataRow = Nothing

        ' ParadoxTable takes the folder and the bare table name, so "C:\Daten\KUNDEN.DB" becomes
        ' "C:\Daten" and "KUNDEN".
        PathName = IO.Path.GetDirectoryName(Filename)
        TableName = IO.Path.GetFileNameWithoutExtension(Filename)

        PTable = New ParadoxReader.ParadoxTable(PathName, TableName)

        Dim oValue As Object

        ' Columns are added in FieldNames order, so column i of the DataTable lines up with field
        ' i used by the row loop below.
        For Each sColumn_Name As String In PTable.FieldNames

            Dim bTypedColumn As Boolean = False

            If BooleanFieldNames Is Nothing = False Then

                For Each sItem As String In BooleanFieldNames
                    ' Names are matched after trimming and without regard to case, so a list entry
                    ' " aktiv " types the field "AKTIV".
                    If sItem.Trim.Equals(sColumn_Name.Trim, StringComparison.OrdinalIgnoreCase) = True Then
                        oDataTable.Columns.Add(New DataColumn(sColumn_Name, GetType(System.Boolean)))
                        bTypedColumn = True
                    End If
                Next

            End If

            If IntegerFieldNames Is Nothing = False Then
                For Each sItem As String In IntegerFieldNames
                    If sItem.Trim.Equals(sColumn_Name.Trim, StringComparison.OrdinalIgnoreCase) = True Then
                        oDataTable.Columns.Add(New DataColumn(sColumn_Name, GetType(System.Int32)))
                        bTypedColumn = True
                    End If
                Next
            End If

            If DoubleFieldNames Is Nothing = False Then
                For Each sItem As String In DoubleFieldNames
                    If sItem.Trim.Equals(sColumn_Name.Trim, StringComparison.OrdinalIgnoreCase) = True Then
                        oDataTable.Columns.Add(New DataColumn(sColumn_Name, GetType(System.Double)))
                        bTypedColumn = True
                    End If
                Next
            End If

            ' A field in none of the lists stays a String column.
            If bTypedColumn = False Then
                oDataTable.Columns.Add(New DataColumn(sColumn_Name, GetType(System.String)))
            End If

        Next

        ' Each Paradox record becomes one DataRow, filled by position through the field index.
        For Each rec As ParadoxReader.ParadoxRecord In PTable.Enumerate(Nothing)

            oDataRow = oDataTable.NewRow

            ' Each value is converted by the same list lookup that typed its column, so the stored
            ' value fits the column's type.
            For i As Integer = 0 To PTable.FieldCount - 1
                oValue = rec.DataValues(i)

                Dim bTypedValue As Boolean = False

                If BooleanFieldNames Is Nothing = False Then
                    For Each sItem As String In BooleanFieldNames
                        If sItem.Trim.Equals(PTable.FieldNames(i).Trim, StringComparison.OrdinalIgnoreCase) = True Then

                            ' Only "1", "ja", "true", "wahr" and "yes" (after trim, any case) give
                            ' True; any other text, such as "0", "nein" or "", gives False.
                            Select Case oValue.ToString.Trim.ToLower
                                Case "1", "ja", "true", "wahr", "yes"
                                    oDataRow.Item(i) = True
                                Case Else
                                    oDataRow.Item(i) = False
                            End Select
                            bTypedValue = True
                        End If
                    Next
                End If

                If IntegerFieldNames Is Nothing = False Then
                    For Each sItem As String In IntegerFieldNames
                        If sItem.Trim.Equals(PTable.FieldNames(i).Trim, StringComparison.OrdinalIgnoreCase) = True Then
                            ' A value that fails IsNumber is not written, so the cell stays DBNull
                            ' rather than 0.
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oValue) = True Then
                                ' CInt rounds to the nearest even integer, so a stored 2.5 becomes
                                ' 2 and 3.5 becomes 4.
                                oDataRow.Item(i) = CInt(oValue)
                            End If
                            bTypedValue = True
                        End If
                    Next
                End If

                If DoubleFieldNames Is Nothing = False Then
                    For Each sItem As String In DoubleFieldNames
                        If sItem.Trim.Equals(PTable.FieldNames(i).Trim, StringComparison.OrdinalIgnoreCase) = True Then
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oValue) = True Then
                                ' Converted with clsGlobalFunctions.CDbl_DE; as above, a value
                                ' failing IsNumber leaves the cell DBNull.
                                oDataRow.Item(i) = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(oValue)
                            End If
                            bTypedValue = True
                        End If
                    Next
                End If

                If bTypedValue = False Then
                    ' Untyped fields go through clsGlobalFunctions.NZ with "" as the fallback
                    ' argument before being stored in the String column.
                    oDataRow.Item(i) = clsGlobalFunctions.NZ(oValue, "")
                End If
            Next

            ' Rows are added before empty-row removal, so records with all blank fields are
            ' dropped only afterwards by RemoveEmptyRows.
            oDataTable.Rows.Add(oDataRow)

        Next

        oDataSet.Tables.Add(oDataTable)

        '--- Entfernen aller leeren Zeilen
        RemoveEmptyRows(oDataSet)

        Return oDataSet

    End Function


    ''' <summary>
    ''' Selects the sheet by index; ".ods" goes to the OpenDocument reader and every other
    ''' extension, ".xls" included, goes to the clsXLSX reader.
    ''' </summary>
    Public Function ExcelFileToDataset(ByVal sFileName As String, ByVal lTableIndex As Integer) As DataSet

        If IO.File.Exists(sFileName) = False Then Return Nothing

        ' The extension test is trimmed and lowercased, so "Liste.ODS" also takes the ODS path.
        If IO.Path.GetExtension(sFileName).Trim.ToLower = ".ods" Then
            Return ODSToDataset(sFileName, lTableIndex)
        Else
            Return ExcelFileXLSXToDataset(sFileName, lTableIndex)
        End If

    End Function

    ''' <summary>
    ''' Selects the sheet by name and picks the reader from the extension: ".ods" to clsODS, ".xlsx"
    ''' to clsXLSX, ".xls" to the Jet OLEDB reader.
    ''' </summary>
    Public Function ExcelFileToDataset(ByVal sFileName As String, ByVal sTableName As String, Optional ByVal UseConvertXLSX As Boolean = False) As DataSet

        If IO.File.Exists(sFileName) = False Then Return Nothing

        Select Case IO.Path.GetExtension(sFileName).Trim.ToLower
            Case ".ods"
                Return ODSToDataset(sFileName, sTableName)

            Case ".xlsx"
                Return ExcelFileXLSXToDataset(sFileName, sTableName)

            Case ".xls"
                Return ExcelFileXLSToDataset(sFileName, sTableName)

            ' Other extensions such as ".xlsm" or ".csv" go to clsXLSX only when UseConvertXLSX is
            ' True; otherwise they go to the Jet OLEDB reader.
            Case Else
                If UseConvertXLSX = True Then
                    Return ExcelFileXLSXToDataset(sFileName, sTableName)
                Else
                    Return ExcelFileXLSToDataset(sFileName, sTableName)
                End If
        End Select

    End Function

    ''' <summary>
    ''' Reads an Excel 97-2003 sheet through the Jet OLEDB provider in two passes: one to learn the
    ''' columns, one to load only the rows that have at least one value.
    ''' </summary>
    Private Function ExcelFileXLSToDataset(ByVal sFileName As String, ByVal sTableName As String) As DataSet

        If IO.File.Exists(sFileName) = False Then Return Nothing
        ' A blank sheet name returns Nothing before any connection is opened.
        If sTableName.Trim = "" Then Return Nothing

        Dim DS As New DataSet
        Dim Conn As OleDbConnection
        Dim DA As OleDbDataAdapter
        Dim Filter As New System.Text.StringBuilder
        ' Jet addresses a worksheet as [Name$], so a sheet called "Daten" is queried below as
        ' [Daten$].
        Conn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties=Excel 8.0;Data Source=" & sFileName & ";")
        Try
        Conn.Open()

        ' The first pass reads only two rows, enough to get the column names; the eSQLServer
        ' branch differs only in writing TOP (2) with parentheses.
        Select Case DBMS(Conn)

            Case Enums.eDBMS.eSQLServer
                DA = New OleDbDataAdapter("SELECT TOP (2) * FROM [" & sTableName & "$]", Conn)
                DA.Fill(DS)

            Case Else
                DA = New OleDbDataAdapter("SELECT TOP 2 * FROM [" & sTableName & "$]", Conn)
                DA.Fill(DS)

        End Select

        ' Builds an OR chain over all columns, for example "NOT [A] IS NULL OR NOT [B] IS NULL",
        ' so the second query skips rows where every cell is null.
        For Each oColumn As DataColumn In DS.Tables(0).Columns

            If Filter.Length = 0 Then
                Filter.Append("NOT [" & oColumn.ColumnName & "] IS NULL")
            Else
                Filter.Append(" OR NOT [" & oColumn.ColumnName & "] IS NULL")
            End If

        Next

        ' With no columns from the first pass there is nothing to filter on, so the whole sheet is
        ' read unfiltered.
        If Filter.Length = 0 Then
            DA = New OleDbDataAdapter("SELECT * FROM [" & sTableName & "$]", Conn)
        Else
            DA = New OleDbDataAdapter("SELECT * FROM [" & sTableName & "$] WHERE " & Filter.ToString, Conn)
        End If


        ' Clear removes the two sample rows but keeps the table and its columns, so the second
        ' Fill loads into the same table without duplicating those rows.
        DS.Clear()
        DA.Fill(DS)

        Finally
        ' The Finally block closes and disposes the connection even when Open or Fill throws; the
        ' exception still reaches the caller and RemoveEmptyRows is then skipped.
        If Conn Is Nothing = True Then
        Else
            Conn.Close()
        End If

        Conn?.Dispose()
        Conn = Nothing
        End Try

        '--- Entfernen aller leeren Zeilen
        RemoveEmptyRows(DS)

        Return DS

    End Function


    ''' <summary>
    ''' Reads an OpenDocument spreadsheet by sheet index through clsODS and then drops empty rows;
    ''' the name-based overload below works the same way.
    ''' </summary>
    Private Function ODSToDataset(ByVal sFileName As String, ByVal lTableIndex As Integer) As DataSet

        Dim ODS As New NORNERIO.Standard.Controls.clsODS
        Dim DS As DataSet = ODS.ODSToDataSet(sFileName, lTableIndex)

        '--- Entfernen aller leeren Zeilen
        RemoveEmptyRows(DS)

        ODSToDataset = DS

    End Function

    Private Function ODSToDataset(ByVal sFileName As String, ByVal sTableName As String) As DataSet

        Dim ODS As New NORNERIO.Standard.Controls.clsODS
        Dim DS As DataSet = ODS.ODSToDataSet(sFileName, sTableName)

        '--- Entfernen aller leeren Zeilen
        RemoveEmptyRows(DS)

        ODSToDataset = DS

    End Function

    ''' <summary>
    ''' Reads an xlsx sheet by index through clsXLSX and drops empty rows; the name-based overload
    ''' below does the same by sheet name.
    ''' </summary>
    Private Function ExcelFileXLSXToDataset(ByVal sFileName As String, ByVal lTableIndex As Integer) As DataSet

        Dim xlsx As New NORNERIO.Standard.Controls.clsXLSX
        Dim DS As DataSet = xlsx.ExcelToDataSet(sFileName, lTableIndex)

        '--- Entfernen aller leeren Zeilen
        RemoveEmptyRows(DS)

        ExcelFileXLSXToDataset = DS

    End Function


    Private Function ExcelFileXLSXToDataset(ByVal sFileName As String, ByVal sTableName As String) As DataSet

        Dim xlsx As New NORNERIO.Standard.Controls.clsXLSX
        Dim DS As DataSet = xlsx.ExcelToDataSet(sFileName, sTableName)

        '--- Entfernen aller leeren Zeilen
        RemoveEmptyRows(DS)

        ExcelFileXLSXToDataset = DS

    End Function


    ''' <summary>
    ''' Drops a table on any supported provider, opening the connection first if needed; True means
    ''' the DROP statement was passed to Execute, and False means the connection type or OleDb
    ''' backend is not handled.
    ''' </summary>
    Public Function DeleteTable(ByVal Connection As Object,
                                ByVal TableName As String,
                                Optional ByVal nCommandTimeout As Integer = 0,
                                Optional ByVal Transaction As Object = Nothing) As Boolean

        Dim SQL As String

        If TypeOf Connection Is OleDbConnection Then
            Dim Conn As OleDbConnection = Connection
            Dim Trans As OleDbTransaction = TryCast(Transaction, OleDbTransaction)
            ' The method opens a closed connection itself and does not close it again afterwards.
            If Not Conn.State = ConnectionState.Open Then Conn.Open()

            Select Case DBMS(Conn)

                ' For OleDb only eAccess and DBMSOther.IBM_DB2 run the DROP; other OleDb backends
                ' fall out of the Select and return False.
                Case Enums.eDBMS.eAccess,
                     Enums.eDBMS.eAccess,
                     DBMSOther.IBM_DB2
                    SQL = "DROP TABLE " & TableName
                    Execute(Conn, SQL, nCommandTimeout, Trans, True)
                    Return True

            End Select

            ' A transaction of the wrong provider type has already become Nothing through TryCast,
            ' so Execute gets Nothing rather than a mismatched transaction.
            Return False

        ElseIf TypeOf Connection Is SqlConnection Then
            Dim Conn As SqlConnection = Connection
            Dim Trans As SqlTransaction = TryCast(Transaction, SqlTransaction)
            If Not Conn.State = ConnectionState.Open Then Conn.Open()
            SQL = "DROP TABLE " & TableName
            Execute(Conn, SQL, nCommandTimeout, Trans, True)
            Return True

        ElseIf TypeOf Connection Is SqlCeConnection Then
            Dim Conn As SqlCeConnection = Connection
            Dim Trans As SqlCeTransaction = TryCast(Transaction, SqlCeTransaction)
            If Not Conn.State = ConnectionState.Open Then Conn.Open()
            SQL = "DROP TABLE " & TableName
            Execute(Conn, SQL, nCommandTimeout, Trans, True)
            Return True

        ElseIf TypeOf Connection Is MySqlConnection Then
            Dim Conn As MySqlConnection = Connection
            Dim Trans As MySqlTransaction = TryCast(Transaction, MySqlTransaction)
            If Not Conn.State = ConnectionState.Open Then Conn.Open()
            SQL = "DROP TABLE " & TableName
            Execute(Conn, SQL, nCommandTimeout, Trans, True)
            Return True

        ElseIf TypeOf Connection Is NpgsqlConnection Then
            Dim Conn As NpgsqlConnection = Connection
            Dim Trans As NpgsqlTransaction = TryCast(Transaction, NpgsqlTransaction)
            If Not Conn.State = ConnectionState.Open Then Conn.Open()
            ' For PostgreSQL IF EXISTS avoids an error when the table is missing, and CASCADE also
            ' drops objects that depend on the table, such as views.
            SQL = "DROP TABLE IF EXISTS " & TableName & " CASCADE"
            Execute(Conn, SQL, nCommandTimeout, Trans, True)
            Return True

        ElseIf TypeOf Connection Is SQLiteConnection Then
            Dim Conn As SQLiteConnection = Connection
            Dim Trans As SQLiteTransaction = TryCast(Transaction, SQLiteTransaction)
            If Not Conn.State = ConnectionState.Open Then Conn.Open()
            SQL = "DROP TABLE " & TableName
            Execute(Conn, SQL, nCommandTimeout, Trans, True)
            Return True

        ElseIf TypeOf Connection Is OracleConnection Then
            Dim Conn As OracleConnection = Connection
            Dim Trans As OracleTransaction = TryCast(Transaction, OracleTransaction)
            If Not Conn.State = ConnectionState.Open Then Conn.Open()
            SQL = "DROP TABLE " & TableName
            Execute(Conn, SQL, nCommandTimeout, Trans, True)
            Return True

        Else
            ' Reached for Nothing and for any connection class not tested above; nothing is
            ' executed.
            Return False
        End If

    End Function


End Class
End Namespace
