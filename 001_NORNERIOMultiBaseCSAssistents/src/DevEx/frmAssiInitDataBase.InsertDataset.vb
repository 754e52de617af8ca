' Copies the rows of a source DataTable into one target table in one of two ways. The first
' generates and executes one literal INSERT statement per row. The second fills a DataTable with
' the target's schema and hands it to BulkInsertSchreiben in blocks. Both skip columns unknown to
' the table definition or on the exclude list, force certain service columns, and number the keys
' of four tables by row position. On Oracle, long memo text is left out of the insert and queued
' with OracleUpdateCLOB_Add, keyed by a WHERE clause built per row; OracleUpdateCLOB_DoWork runs
' after the last row.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard
Imports System.Data.OleDb
Imports Microsoft.Data.SqlClient
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents.DevEx
Imports NORNERIO.MultiBaseCS.Tables.DevEx
Imports NORNERIO.Standard.BaseClasses.Enums.Zielcodetypen
Imports NORNERIO.Standard.Components.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.SRID
Imports NORNERIO.Standard.RessourcenFiles


Namespace DevEx
Partial Public Class frmAssiInitDataBase
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Fields"

#End Region

#Region "Prozedur des Assistenten"

#Region "Daten übernehmen"

    ''' <summary>
    ''' Returns True on every path that completes, including an empty source table; the only
    ''' caller-visible failure is an exception from the executed SQL or the value conversions.
    ''' </summary>
    Private Function InsertDataset_Insert(ByVal oCnn As Object, ByVal oTable As clsTable, ByVal oDataTable As DataTable) As Boolean

        Dim oExcludeList As New List(Of String)
        Dim oSBSqlColums As New Text.StringBuilder
        Dim oSBSqlValues As New Text.StringBuilder
        Dim oSBSql As New Text.StringBuilder
        Dim oDate As Date
        Dim iRow As Integer = 0
        Dim sWHERE As String = ""

        ' An empty source table returns before any statement or CLOB work touches the connection.
        If oDataTable.Rows.Count = 0 Then Return True

        'Spalten die nicht insertet werden sollen
        oExcludeList.Add("Date_Service_Upload".ToLower)
        oExcludeList.Add("Date_Service_Download".ToLower)

        ' The memo list holds upper-case names, so it is later checked against ColumnName.ToUpper.
        Dim oMemoFields As List(Of String) = oTable.MemoFields_Upper

        oSBSqlColums.Append("INSERT INTO " & oTable.TableName & " (")

        'SQL Feldliste aufbauen
        Dim i As Integer
        i = 0
        ' Builds the column list once for all rows; the value loop below must apply exactly the
        ' same skip rules, or values shift against columns. Example: source columns A,
        ' Date_Service_Upload, B, all known to the table, give "INSERT INTO T (A,B) VALUES ".
        For Each oCol As DataColumn In oDataTable.Columns
            If Not oTable.Fields.Contains(oCol.ColumnName) Then
                Continue For
            Else
                If oExcludeList.Contains(oCol.ColumnName.Trim.ToLower) Then Continue For
                i = i + 1
                If i = 1 Then
                    oSBSqlColums.Append(oCol.ColumnName)
                Else
                    oSBSqlColums.Append("," & oCol.ColumnName)
                End If
            End If
        Next
        oSBSqlColums.Append(") VALUES ")

        ' Runs once before any row is processed; the same call is repeated after the last INSERT,
        ' so CLOB entries queued during the loop come after their rows exist.
        _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(oCnn, _App.Database.CommandTimeOut, Nothing)

        Dim sTableKeyDataype As String = ""
        If oTable.KeyFieldDataType IsNot Nothing Then sTableKeyDataype = oTable.KeyFieldDataType.Name

        Dim iCounter As Integer = 0

        '#########################
        'Daten durchlaufen
        For Each oRow As DataRow In oDataTable.Rows
            iRow = iRow + 1

            ' The WHERE clause is only needed when an Oracle memo value is queued for a later CLOB
            ' update, so it is built only for Oracle tables that have memo fields. Example: the
            ' third row of tblATLAS gets "ID_Atlas=3", matching the renumbered key written below.
            If _App.NetObjects.Access.DBMS(oCnn) = Enums.eDBMS.eOracle Then
                'Nachbearbeiten der MEMO Felder
                If oMemoFields.Count > 0 Then
                    ' The int key WHERE uses the 1-based position iRow for the four tables
                    ' renumbered below, and the row's own key value for all others.
                    Select Case sTableKeyDataype.ToLower
                        Case "Int".ToLower, "Int32".ToLower
                            Select Case oTable.Table
                                Case clsTables.eTables.tblATLAS, clsTables.eTables.tblSammlung, clsTables.eTables.tblHerkunft, clsTables.eTables.tblBeobachter
                                    sWHERE = oTable.KeyFieldName & "=" & CStr(iRow)
                                Case Else
                                    sWHERE = oTable.KeyFieldName & "=" & oRow(oTable.KeyFieldName).ToString
                            End Select
                        Case "guid".ToLower
                            sWHERE = oTable.GUIDFieldName & "=" & FormatGUID(oRow(oTable.GUIDFieldName).ToString, oCnn, ",", True)
                        Case Else
                    End Select
                End If
            End If

            oSBSqlValues.Clear()
            For Each oCol As DataColumn In oDataTable.Columns
                ' "####" marks that no forced value has been chosen yet; only then is the value
                ' formatted from the row by data type.
                Dim sValue As String = "####"
                If Not oTable.Fields.Contains(oCol.ColumnName) Then
                    Continue For
                Else
                    If oExcludeList.Contains(oCol.ColumnName.Trim.ToLower) Then Continue For
                End If

                'Überprüfung auf bestimmte Feldnamen -> Korrektur der Werte
                Select Case oCol.ColumnName.Trim.ToLower
                    ' Flag_Service is always written as 0 and Date_Insert as the current time,
                    ' whatever the source row holds; these forced values skip the type-based
                    ' formatting below.
                    Case "Flag_Service".ToLower
                        sValue = "0"
                    Case "Date_Insert".ToLower
                        sValue = FormatDate(Now(), oCnn, False)
                End Select

                ' For these four tables the integer key is replaced by the 1-based row position,
                ' so the target keys run 1, 2, 3 … in source order regardless of the source key
                ' values.
                Select Case oTable.Table
                    Case clsTables.eTables.tblATLAS
                        If oCol.ColumnName.Trim.ToLower = "ID_Atlas".Trim.ToLower Then sValue = CStr(iRow)
                    Case clsTables.eTables.tblSammlung
                        If oCol.ColumnName.Trim.ToLower = "ID_Sammlung".Trim.ToLower Then sValue = CStr(iRow)
                    Case clsTables.eTables.tblHerkunft
                        If oCol.ColumnName.Trim.ToLower = "ID_Herkunft".Trim.ToLower Then sValue = CStr(iRow)
                    Case clsTables.eTables.tblBeobachter
                        If oCol.ColumnName.Trim.ToLower = "ID_Beobachter".Trim.ToLower Then sValue = CStr(iRow)
                End Select

                If sValue = "####" Then
                    Select Case oCol.DataType.Name.ToLower
                        Case "Date".ToLower, "DateTime".ToLower, "Time".ToLower
                            If Not oRow.Item(oCol.ColumnName) Is DBNull.Value Then
                                oDate = oRow.Item(oCol.ColumnName)
                                sValue = FormatDate(oDate, oCnn, False)
                            Else
                                sValue = "NULL"
                            End If
                        ' Numbers are written as SQL literals with a dot as decimal separator,
                        ' e.g. "3,5" becomes 3.5. An empty integer column whose name starts with
                        ' ID_ becomes 0; any other empty number becomes NULL.
                        Case "Int".ToLower, "Int32".ToLower, "Byte".ToLower, "Double".ToLower, "Single".ToLower, "Decimal".ToLower, "Numeric".ToLower
                            sValue = oRow.Item(oCol.ColumnName).ToString.Replace(",", ".")
                            If sValue.Trim = "" Then
                                If oCol.ColumnName.Trim.ToUpper.StartsWith("ID_") AndAlso {"int", "int32", "byte"}.Contains(oCol.DataType.Name.ToLower) Then
                                    sValue = "0"
                                Else
                                    sValue = "NULL"
                                End If
                            End If
                        Case "guid".ToLower
                            ' The all-zero GUID is cleared, then an empty GUID_User is filled from
                            ' the current user; anything still empty after FormatGUID becomes
                            ' NULL.
                            sValue = NZ(oRow.Item(oCol.ColumnName).ToString, "")
                            If sValue.Contains("00000000-0000-0000-0000-000000000000") Then sValue = ""
                            Select Case oCol.ColumnName.Trim.ToLower
                                Case "GUID_User".ToLower
                                    If sValue.Trim = "" Then sValue = _App.User.GUID_User
                            End Select
                            sValue = FormatGUID(sValue, oCnn, ",", True)
                            If sValue.Trim = "" Then sValue = "NULL"
                        Case "Boolean".ToLower
                            ' A DBNull boolean is turned into 0 by NZ and so is written as false.
                            sValue = FormatBoolean(CBool(NZ(oRow.Item(oCol.ColumnName), 0)), oCnn)
                        Case Else
                            ' Text is quoted with inner single quotes doubled, e.g. it's becomes
                            ' 'it''s'. NUL characters are then removed from the literal.
                            sValue = "'" & oRow.Item(oCol.ColumnName).ToString.Replace("'", "''") & "'"
                            'https://stackoverflow.com/questions/8152195/how-to-handle-null-character-when-inserting-into-oracle-database
                            sValue = sValue.Replace(vbNullChar, "")
                            If _App.NetObjects.Access.DBMS(oCnn) = Enums.eDBMS.eOracle Then
                                ' The length tested is that of the quoted, escaped literal. A
                                ' longer memo value is inserted as an empty string, and its full
                                ' text is queued with the row's WHERE clause, to be written by
                                ' OracleUpdateCLOB_DoWork after the inserts.
                                If oMemoFields.Contains(oCol.ColumnName.ToUpper) AndAlso sValue.Length > 4000 Then
                                    'Oracle Clob Update für Memo Felder 
                                    'Bedingung Inhalt muss länger als 4000 Zeichen sein
                                    sValue = "''"
                                    _App.NetObjects.Functions.OracleUpdateCLOB_Add(oTable.TableName, oCol.ColumnName, oRow.Item(oCol.ColumnName).ToString.Replace("'", "''"), sWHERE)
                                End If
                            End If
                    End Select
                End If

                ' The comma is decided by whether anything has been appended yet; every branch
                ' above yields a non-empty value, so the first value never gets a leading comma.
                If oSBSqlValues.ToString.Trim = "" Then
                    oSBSqlValues.Append(sValue)
                Else
                    oSBSqlValues.Append("," & sValue)
                End If
            Next

            oSBSql.Clear()
            oSBSql.Append(oSBSqlColums.ToString & "(" & oSBSqlValues.ToString & ")")
            Progress.PerformStep()

            iCounter = iCounter + 1
            ' Yields to the UI message loop once every 11 rows.
            If iCounter > 10 Then
                Application.DoEvents()
                iCounter = 0
            End If
            ' Each row is sent as its own statement on the given connection with the configured
            ' command timeout.
            _App.NetObjects.Access.Execute(oCnn, oSBSql.ToString, _App.Database.CommandTimeOut, Nothing, True)
        Next

        Application.DoEvents()

        ' Runs the CLOB updates queued during the loop, after every row has been inserted.
        _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(oCnn, _App.Database.CommandTimeOut, Nothing)

        Return True

    End Function

    ''' <summary>
    ''' Importiert alle Daten für eine spezifische Tabelle
    ''' </summary>
    ''' <param name="oCnn">Zieldatenbank</param>
    ''' <param name="oTable">Tabelle</param>
    Private Sub InsertDataset_Insert_Bulk(ByVal oCnn As Object, ByVal oTable As clsTable, ByVal oDataTable As DataTable)

        '--- Fordert die Tabellenstruktur von der Zieldatenbank an
        Dim oDataTableInsert As DataTable
        ' Holds the row being filled; it is added to oDataTableInsert once all target columns are
        ' set.
        Dim oDataRowInsert As DataRow
        Dim oDate As Date

        Dim oExcludeList As New List(Of String)
        Dim sWHERE As String = ""
        Dim iRow As Integer = 0
        Dim iCounter As Integer = 0
        ' An empty source table returns before the target schema is requested or any CLOB work
        ' starts.
        If oDataTable.Rows.Count = 0 Then Exit Sub

        'Spalten die nicht insertet werden sollen
        oExcludeList.Add("Date_Service_Upload".ToLower)
        oExcludeList.Add("Date_Service_Download".ToLower)

        Dim oMemoFields As List(Of String) = oTable.MemoFields_Upper

        '--- Fordert eine leere Tabellenstruktur von der Zieldatenbank an (WHERE 1=0)
        oDataTableInsert = _App.NetObjects.Access.GetDataSet(oCnn, "SELECT * FROM " & oTable.TableName & " WHERE 1=0", _App.Database.CommandTimeOut, False, Nothing, False, 0).Tables(0)

        'Oracle CLOBs müssen zuerst als "EMPTY_CLOB()" eingetragen werden und per UPDATE geschrieben werden 
        _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(oCnn, _App.Database.CommandTimeOut, Nothing)


        'Daten durchlaufen
        For Each oRow As DataRow In oDataTable.Rows
            oDataRowInsert = oDataTableInsert.NewRow
            iRow = iRow + 1

            ' Builds the same WHERE clause as in InsertDataset_Insert, so a queued CLOB update
            ' finds the row by its renumbered key or its own key or GUID.
            If _App.NetObjects.Access.DBMS(oCnn) = Enums.eDBMS.eOracle Then
                'Nachbearbeiten der MEMO Felder
                If oMemoFields.Count > 0 Then
                    ' Same WHERE rule as the row-by-row insert: int keys are matched against the
                    ' 1-based row position for the four renumbered tables and the row's own key
                    ' otherwise, GUID keys against the row's own GUID column.
                    Select Case If(oTable.KeyFieldDataType Is Nothing, "", oTable.KeyFieldDataType.Name.ToLower)
                        Case "Int".ToLower, "Int32".ToLower
                            Select Case oTable.Table
                                Case clsTables.eTables.tblATLAS, clsTables.eTables.tblSammlung, clsTables.eTables.tblHerkunft, clsTables.eTables.tblBeobachter
                                    sWHERE = oTable.KeyFieldName & "=" & CStr(iRow)
                                Case Else
                                    sWHERE = oTable.KeyFieldName & "=" & oRow(oTable.KeyFieldName).ToString
                            End Select
                        Case "guid".ToLower
                            sWHERE = oTable.GUIDFieldName & "=" & FormatGUID(oRow(oTable.GUIDFieldName).ToString, oCnn, ",", True)
                        Case Else
                    End Select
                End If
            End If

            'Eine Zeile befüllen
            For Each oCol As DataColumn In oDataTableInsert.Columns
                Dim oValue As Object = Nothing
                If Not oTable.Fields.Contains(oCol.ColumnName) Then
                    Continue For
                Else
                    If oExcludeList.Contains(oCol.ColumnName.Trim.ToLower) Then Continue For
                End If

                'Überprüfung auf bestimmte Feldnamen -> Korrektur der Werte
                Select Case oCol.ColumnName.Trim.ToLower
                    Case "Flag_Service".ToLower
                        ' Flag_Service is forced to False here. No Date_Insert override exists in
                        ' this path, so that column keeps the source value.
                        oValue = False
                End Select

                Select Case oTable.Table
                    Case clsTables.eTables.tblATLAS
                        If oCol.ColumnName.Trim.ToLower = "ID_Atlas".Trim.ToLower Then oValue = iRow
                    Case clsTables.eTables.tblSammlung
                        If oCol.ColumnName.Trim.ToLower = "ID_Sammlung".Trim.ToLower Then oValue = iRow
                    Case clsTables.eTables.tblHerkunft
                        If oCol.ColumnName.Trim.ToLower = "ID_Herkunft".Trim.ToLower Then oValue = iRow
                    Case clsTables.eTables.tblBeobachter
                        If oCol.ColumnName.Trim.ToLower = "ID_Beobachter".Trim.ToLower Then oValue = iRow
                End Select

                ' Integer ID_ columns of any width (byte to int64) get 0 instead of DBNull
                ' whenever no value is found.
                Dim bIDASSpaltenname64 As Boolean = oCol.ColumnName.Trim.ToUpper.StartsWith("ID_") AndAlso {"byte", "int16", "int32", "int64"}.Contains(oCol.DataType.Name.ToLower)
                ' A target column that the source table lacks gets 0 if it is an integer ID_
                ' column. Otherwise it is not assigned and keeps the new row's default.
                If oValue Is Nothing AndAlso Not oRow.Table.Columns.Contains(oCol.ColumnName) Then
                    If bIDASSpaltenname64 Then
                        oDataRowInsert(oCol.ColumnName) = 0
                    End If
                Else

                    If oValue Is Nothing Then
                        Select Case oCol.DataType.Name.ToLower
                            Case "Date".ToLower, "DateTime".ToLower, "Time".ToLower
                                If Not oRow.Item(oCol.ColumnName) Is DBNull.Value Then
                                    oDate = oRow.Item(oCol.ColumnName)
                                    oValue = oDate
                                End If
                            Case "Int".ToLower, "Int32".ToLower, "Byte".ToLower
                                ' Non-numeric or empty text leaves oValue Nothing, which later
                                ' becomes 0 for ID_ columns and DBNull otherwise.
                                Dim sValue As String = oRow.Item(oCol.ColumnName).ToString.Replace(",", ".")
                                If sValue.Trim <> "" AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then
                                    oValue = CInt(sValue.Trim)
                                End If
                            Case "Double".ToLower, "Single".ToLower, "Decimal".ToLower, "Numeric".ToLower
                                Dim sValue As String = oRow.Item(oCol.ColumnName).ToString.Replace(",", ".")
                                If sValue.Trim <> "" AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then
                                    oValue = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(sValue.Trim)
                                End If
                            Case "guid".ToLower
                                Dim sValue As String = NZ(oRow.Item(oCol.ColumnName).ToString, "")
                                If sValue.Contains("00000000-0000-0000-0000-000000000000") Then sValue = ""
                                Select Case oCol.ColumnName.Trim.ToLower
                                    Case "GUID_User".ToLower
                                        If sValue.Trim = "" Then sValue = _App.User.GUID_User
                                End Select
                                ' A GUID string that formats to empty or to the text NULL is left
                                ' unset, which later becomes DBNull; any other string is parsed
                                ' into a System.Guid.
                                sValue = FormatGUID_Std(sValue)
                                If sValue.Trim.ToUpper = "NULL" Then sValue = ""
                                If sValue.Trim <> "" Then
                                    oValue = New System.Guid(sValue)
                                End If
                            Case "Boolean".ToLower
                                oValue = CBool(NZ(oRow.Item(oCol.ColumnName), 0))
                            Case Else
                                ' The text keeps its doubled single quotes, as in the SQL path.
                                Dim sValue As String = oRow.Item(oCol.ColumnName).ToString.Replace("'", "''")
                                If _App.NetObjects.Access.DBMS(oCnn) = Enums.eDBMS.eOracle Then
                                    Dim sValue_Input As String = oRow.Item(oCol.ColumnName).ToString
                                    ' Unlike the per-row INSERT, the long memo column is skipped
                                    ' entirely with Continue For. It stays unset in the new row,
                                    ' and its full text is queued with the row's WHERE clause for
                                    ' the CLOB update.
                                    If oMemoFields.Contains(oCol.ColumnName.ToUpper) AndAlso sValue_Input.Length > 4000 Then
                                        'Oracle Clob Update für Memo Felder 
                                        'Bedingung Inhalt muss länger als 4000 Zeichen sein
                                        _App.NetObjects.Functions.OracleUpdateCLOB_Add(oTable.TableName, oCol.ColumnName, sValue_Input, sWHERE)
                                        Continue For
                                    End If
                                End If

                                ' Empty or whitespace-only text is not assigned a value here, so
                                ' it ends as DBNull.
                                If sValue.Trim <> "" Then
                                    oValue = sValue
                                End If
                        End Select
                    End If

                    ' Final fallback for any value still unset: 0 for integer ID_ columns, DBNull
                    ' for everything else.
                    If oValue Is Nothing AndAlso bIDASSpaltenname64 Then
                        oValue = 0
                    ElseIf oValue Is Nothing Then
                        oValue = DBNull.Value
                    End If

                    ' Oracle receives booleans as 1 or 0. SQL Server, PostgreSQL and Access take
                    ' the value unchanged.
                    Select Case _App.NetObjects.Access.DBMS(oCnn)
                        Case Enums.eDBMS.eOracle
                            Select Case oCol.DataType.Name.ToLower
                                Case "Boolean".ToLower
                                    If oValue IsNot DBNull.Value Then
                                        oValue = If(CBool(oValue), 1, 0)
                                    End If
                                Case "Int16".ToLower
                                    If oValue IsNot DBNull.Value Then
                                        oValue = If(CBool(oValue), 1, 0)
                                    End If
                            End Select

                        Case Enums.eDBMS.eSQLServer
                        Case Enums.eDBMS.ePostGreSQL
                        Case Enums.eDBMS.eAccess
                    End Select

                    oDataRowInsert(oCol.ColumnName) = oValue
                End If
            Next

            'Die Zeile in die Tabelle kopieren
            iCounter = iCounter + 1
            oDataTableInsert.Rows.Add(oDataRowInsert)
            Progress.PerformStep()

            'Die Daten blockweise schreiben
            If iCounter > 200 Then
                Application.DoEvents()
                BulkInsertSchreiben(oCnn, oTable, oDataTableInsert)
                oDataTableInsert.Rows.Clear()

                iCounter = 0
            End If
        Next

        Application.DoEvents()

        ' Writes the rows left after the last full block. With exactly 201 source rows this
        ' receives an empty table.
        BulkInsertSchreiben(oCnn, oTable, oDataTableInsert)

        'Oracle CLOBs müssen zuerst als "EMPTY_CLOB()" eingetragen werden und per UPDATE geschrieben werden 
        _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(oCnn, _App.Database.CommandTimeOut, Nothing)

    End Sub

    ''' <summary>
    ''' Passes one block to the bulk routine matching the connection's DBMS. The Oracle and SQL
    ''' Server routines get the command timeout and the table's BulkRemoveDoubleQuotes setting. A
    ''' PostgreSQL connection is opened first if needed. For Access nothing is written.
    ''' </summary>
    Private Sub BulkInsertSchreiben(ByVal oCnn As Object, ByVal oTable As clsTable, ByVal oDataTableInsert As DataTable)

        '----------
        Select Case _App.NetObjects.Access.DBMS(oCnn)
            Case Enums.eDBMS.eOracle
                _App.NetObjects.Access.OracleBulkInsert(oCnn, oTable.TableName, oDataTableInsert, _App.Database.CommandTimeOut, Nothing, 0, oTable.BulkRemoveDoubleQuotes)
            Case Enums.eDBMS.eSQLServer
                _App.NetObjects.Access.SQLBulkInsert(CType(oCnn, System.Data.SqlClient.SqlConnection), oTable.TableName, oDataTableInsert, _App.Database.CommandTimeOut, Nothing, 0, oTable.BulkRemoveDoubleQuotes)
            Case Enums.eDBMS.ePostGreSQL
                Dim oCnnPostgres As Npgsql.NpgsqlConnection = oCnn
                If oCnnPostgres.State <> ConnectionState.Open Then oCnnPostgres.Open()
                _App.NetObjects.Access.PostgreSQLBulkInsert(oCnnPostgres, oTable.TableName, oDataTableInsert, oTable.BulkRemoveDoubleQuotes)
            Case Enums.eDBMS.eAccess
        End Select
    End Sub

#End Region

#End Region

End Class
End Namespace
