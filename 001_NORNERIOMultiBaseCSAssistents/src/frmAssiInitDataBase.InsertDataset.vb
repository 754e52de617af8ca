' Copies the rows of an in-memory DataTable into the database table described by a clsTable, on
' Oracle or SQL Server connections. One method builds and runs a literal INSERT statement per row;
' the other fills a DataTable shaped like the target table and sends it in bulk batches. Both skip
' columns not in oTable.Fields and the two service date columns, force Flag_Service off, number
' the ID column of four tables from 1 by row position, and fill an empty GUID_User with the
' current user's GUID. On Oracle, memo text longer than 4000 characters is queued with
' OracleUpdateCLOB_Add under a key filter, and OracleUpdateCLOB_DoWork runs before the row loop
' and again after every row is written. The Progress bar advances once per row and DoEvents keeps
' the form responsive during long loads.
Imports Syncfusion.Windows.Forms.Tools
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses

Partial Public Class frmAssiInitDataBase
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Insert Import"

    ''' <summary>
    ''' Formats each value as an SQL literal and runs one INSERT per row straight away. The VALUES
    ''' list lines up with the column header because both loops walk oDataTable.Columns with the
    ''' same two skip tests. The shown code returns True both for an empty table and after the last
    ''' row.
    ''' </summary>
    Private Function InsertDataset_Insert(ByVal oCnn As Object, ByVal oTable As clsTable, ByVal oDataTable As DataTable) As Boolean

        ' Names are stored lower-cased and compared against trimmed, lower-cased column names, so
        ' the match ignores case.
        Dim FieldsNoUpdate As New List(Of String)

        ' An empty source table returns before any SQL is built and before any CLOB work is
        ' started.
        If oDataTable.Rows.Count = 0 Then
            Return True
        End If

        FieldsNoUpdate.Add("Date_Service_Upload".ToLower)
        FieldsNoUpdate.Add("Date_Service_Download".ToLower)

        Dim SQLInsertCommand As New System.Text.StringBuilder
        Dim SQLInsertValues As New System.Text.StringBuilder
        Dim SQLInsertFinal As New System.Text.StringBuilder

        Dim tmpdate As Date

        ' KeyIndex is a 1-based row counter. It is the new ID for the four renumbered tables and
        ' the key value in their CLOB filters.
        Dim KeyIndex As Integer = 0
        Dim KeyFilter As String = ""

        ' The list holds upper-case names, which is why the memo test below compares against
        ' ColumnName.ToUpper.
        Dim MemoFieldNames As List(Of String) = oTable.MemoFields_Upper

        SQLInsertCommand.Append("INSERT INTO " & oTable.TableName & " (")

        ' Starting at -1 makes the first included column 0, so it gets no leading comma.
        Dim FieldCount As Integer = -1

        For Each oColumne As DataColumn In oDataTable.Columns
            If Not oTable.Fields.Contains(oColumne.ColumnName) Then
                Continue For
            End If
            If FieldsNoUpdate.Contains(oColumne.ColumnName.Trim.ToLower) Then
                Continue For
            End If

            FieldCount += 1

            If FieldCount = 0 Then
                SQLInsertCommand.Append(oColumne.ColumnName)
            Else
                SQLInsertCommand.Append("," & oColumne.ColumnName)
            End If

        Next

        SQLInsertCommand.Append(") VALUES ")

        _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(oCnn, _App.Database.CommandTimeOut, Nothing)

        Dim DataTypeNameKeyField As String = ""

        ' If the key type is unknown the name stays empty, no Case matches below, and KeyFilter
        ' stays empty for every row.
        If Not oTable.KeyFieldDataType Is Nothing Then
            DataTypeNameKeyField = oTable.KeyFieldDataType.Name
        End If

        Dim CounterInsert As Integer = 0

        For Each oRow As DataRow In oDataTable.Rows

            KeyIndex += 1

            ' A key filter is only needed on Oracle tables with memo fields, because only those
            ' queue CLOB updates. The four renumbered tables use KeyIndex because the row is
            ' inserted with that ID, not its source ID. For example, the third row gives
            ' "<KeyFieldName>=3". Other int-keyed tables use the row's own key value, and
            ' GUID-keyed tables use the formatted GUID.
            If _App.NetObjects.Access.DBMS(oCnn) = Enums.eDBMS.eOracle Then
                If MemoFieldNames.Count > 0 Then
                    Select Case DataTypeNameKeyField.ToLower
                        Case "Int".ToLower, "Int32".ToLower
                            Select Case oTable.Table
                                Case clsTables.eTables.tblAtlas, clsTables.eTables.tblSammlung, clsTables.eTables.tblHerkunft, clsTables.eTables.tblBeobachter
                                    KeyFilter = oTable.KeyFieldName & "=" & KeyIndex
                                Case Else
                                    KeyFilter = oTable.KeyFieldName & "=" & oRow.Item(oTable.KeyFieldName).ToString
                            End Select
                        Case "guid".ToLower
                            KeyFilter = oTable.GUIDFieldName & "=" & FormatGUID(oRow.Item(oTable.GUIDFieldName).ToString, oCnn, ",", True)
                    End Select
                End If
            End If

            Dim FieldValue As String
            SQLInsertValues.Clear()

            For Each oColumne As DataColumn In oDataTable.Columns
                ' "####" means no override has been chosen yet. A value set by the name or table
                ' checks below skips the type-based formatting.
                FieldValue = "####"
                If Not oTable.Fields.Contains(oColumne.ColumnName) Then
                    Continue For
                End If
                If FieldsNoUpdate.Contains(oColumne.ColumnName.Trim.ToLower) Then
                    Continue For
                End If

                ' Whatever the source row holds, Flag_Service is inserted as 0 and Date_Insert as
                ' the current time.
                Select Case oColumne.ColumnName.Trim.ToLower
                    Case "Flag_Service".ToLower
                        FieldValue = "0"
                    Case "Date_Insert".ToLower
                        FieldValue = FormatDate(Now, oCnn, False)
                End Select

                ' For these four tables the ID column takes the row position rather than the
                ' source value, so the IDs run 1, 2, 3 in the order of oDataTable.Rows.
                Select Case oTable.Table
                    Case clsTables.eTables.tblAtlas
                        If oColumne.ColumnName.Trim.ToLower = "ID_Atlas".Trim.ToLower Then
                            FieldValue = KeyIndex
                        End If
                    Case clsTables.eTables.tblSammlung
                        If oColumne.ColumnName.Trim.ToLower = "ID_Sammlung".Trim.ToLower Then
                            FieldValue = KeyIndex
                        End If
                    Case clsTables.eTables.tblHerkunft
                        If oColumne.ColumnName.Trim.ToLower = "ID_Herkunft".Trim.ToLower Then
                            FieldValue = KeyIndex
                        End If
                    Case clsTables.eTables.tblBeobachter
                        If oColumne.ColumnName.Trim.ToLower = "ID_Beobachter".Trim.ToLower Then
                            FieldValue = KeyIndex
                        End If
                End Select

                If FieldValue = "####" Then
                    ' The branch is chosen by the lower-cased .NET type name of the source column.
                    ' Unmatched types fall through to the quoted-string case.
                    Select Case oColumne.DataType.Name.ToLower
                        Case "Date".ToLower,
                             "DateTime".ToLower,
                             "Time".ToLower
                            If Not oRow.Item(oColumne.ColumnName) Is DBNull.Value Then
                                tmpdate = CDate(oRow.Item(oColumne.ColumnName))
                                FieldValue = FormatDate(tmpdate, oCnn, False)
                            Else
                                FieldValue = "NULL"
                            End If
                        Case "Int".ToLower,
                             "Int32".ToLower,
                             "Byte".ToLower,
                             "Double".ToLower,
                             "Single".ToLower,
                             "Decimal".ToLower,
                             "Numeric".ToLower
                            ' A comma is swapped for a dot, so a value rendered as "3,5" becomes
                            ' the literal 3.5. DBNull renders as "" and is sent as NULL.
                            FieldValue = oRow.Item(oColumne.ColumnName).ToString.Replace(",", ".")
                            If FieldValue.Trim = "" Then
                                FieldValue = "NULL"
                            End If
                        Case "guid".ToLower
                            ' The all-zero GUID counts as missing. For GUID_User the current
                            ' user's GUID replaces it, and any other GUID that is still empty
                            ' after FormatGUID is sent as NULL.
                            FieldValue = NZ(oRow.Item(oColumne.ColumnName).ToString, "")
                            If FieldValue.Contains("00000000-0000-0000-0000-000000000000") Then
                                FieldValue = ""
                            End If

                            Select Case oColumne.ColumnName.Trim.ToLower
                                Case "GUID_User".ToLower
                                    If FieldValue.Trim = "" Then
                                        FieldValue = _App.User.GUID_User
                                    End If
                            End Select

                            FieldValue = FormatGUID(FieldValue, oCnn, ",", True)
                            If FieldValue.Trim = "" Then
                                FieldValue = "NULL"
                            End If
                        Case "Boolean".ToLower
                            ' NZ is given 0 as the fallback, and FormatBoolean turns the result
                            ' into the literal for the connection's DBMS.
                            FieldValue = FormatBoolean(NZ(oRow.Item(oColumne.ColumnName), 0), oCnn)
                        Case Else
                            ' Text is wrapped in single quotes with embedded quotes doubled, and
                            ' NUL characters are removed.
                            FieldValue = "'" & oRow.Item(oColumne.ColumnName).ToString.Replace("'", "''") & "'"
                            FieldValue = FieldValue.Replace(Chr(0), "")
                            If _App.NetObjects.Access.DBMS(oCnn) = Enums.eDBMS.eOracle Then
                                If MemoFieldNames.Contains(oColumne.ColumnName.ToUpper) Then
                                    ' The length is measured on the quoted, escaped literal. For
                                    ' example, 3999 characters with one apostrophe become 4002 and
                                    ' take this path. The column is then inserted as an empty
                                    ' string, and the full escaped text is queued under KeyFilter
                                    ' to be written after the row exists.
                                    If FieldValue.Length > 4000 Then
                                        FieldValue = "''"
                                        _App.NetObjects.Functions.OracleUpdateCLOB_Add(oTable.TableName, oColumne.ColumnName, oRow.Item(oColumne.ColumnName).ToString.Replace("'", "''"), KeyFilter)
                                    End If
                                End If
                            End If
                    End Select
                End If

                ' Whether a comma is needed is decided by whether the value list is still empty.
                If SQLInsertValues.ToString.Trim = "" Then
                    SQLInsertValues.Append(FieldValue)
                Else
                    SQLInsertValues.Append("," & FieldValue)
                End If

            Next

            SQLInsertFinal.Clear()
            ' The result has the form INSERT INTO table (A,B) VALUES (1,'x'). It is rebuilt from
            ' the shared header for each row.
            SQLInsertFinal.Append(SQLInsertCommand.ToString & "(" & SQLInsertValues.ToString & ")")

            Me.Progress.PerformStep()

            CounterInsert += 1

            ' The counter is reset only after it passes 10, so DoEvents runs once every 11 rows.
            If CounterInsert > 10 Then
                System.Windows.Forms.Application.DoEvents()
                CounterInsert = 0
            End If

            _App.NetObjects.Access.Execute(oCnn, SQLInsertFinal.ToString, _App.Database.CommandTimeOut, Nothing, True)
        Next

        System.Windows.Forms.Application.DoEvents()
        ' The queued CLOB updates can only be applied now, because every row they filter on has
        ' been inserted.
        _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(oCnn, _App.Database.CommandTimeOut, Nothing)

        Return True

    End Function

    ''' <summary>
    ''' Bulk variant of the insert. The empty SELECT gives a DataTable with the target table's
    ''' columns and no rows. The loop therefore walks target columns, not source columns, and
    ''' assigns typed values instead of SQL literals. Rows are sent in batches of 201, and the
    ''' remainder is sent at the end.
    ''' </summary>
    Private Sub InsertDataset_Insert_Bulk(ByVal oCnn As Object, ByVal oTable As clsTable, ByVal oDataTable As DataTable)

        Dim FieldsNoUpdate As New List(Of String)

        If oDataTable.Rows.Count = 0 Then
            Exit Sub
        End If

        FieldsNoUpdate.Add("Date_Service_Upload".ToLower)
        FieldsNoUpdate.Add("Date_Service_Download".ToLower)

        Dim tmpdate As Date

        Dim KeyFilter As String = ""

        Dim MemoFieldNames As List(Of String) = oTable.MemoFields_Upper

        Dim KeyIndex As Integer = 0

        Dim oDTBulk As DataTable = _App.NetObjects.Access.GetDataSet(oCnn, "SELECT * FROM " & oTable.TableName & " WHERE 1=0", _App.Database.CommandTimeOut, False, Nothing, False, 0).Tables(0)

        Dim ValueToSet As Object

        ' This runs before any row is added, as in the per-row method.
        _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(oCnn, _App.Database.CommandTimeOut, Nothing)

        Dim FieldValue As String

        Dim CounterAll As Integer = 0

        For Each oRowOrgin As DataRow In oDataTable.Rows

            ' NewRow creates a row with the target schema. It is only added to oDTBulk after all
            ' its columns are set.
            Dim oRow As DataRow = oDTBulk.NewRow

            KeyIndex += 1

            If _App.NetObjects.Access.DBMS(oCnn) = Enums.eDBMS.eOracle Then
                If MemoFieldNames.Count > 0 Then
                    ' The inline If stands in for an unknown key type, which then matches no Case
                    ' and leaves KeyFilter empty.
                    Select Case If(oTable.KeyFieldDataType Is Nothing, "", oTable.KeyFieldDataType.Name.ToLower)
                        Case "Int".ToLower, "Int32".ToLower
                            Select Case oTable.Table
                                Case clsTables.eTables.tblAtlas, clsTables.eTables.tblSammlung, clsTables.eTables.tblHerkunft, clsTables.eTables.tblBeobachter
                                    KeyFilter = oTable.KeyFieldName & "=" & KeyIndex
                                Case Else
                                    KeyFilter = oTable.KeyFieldName & "=" & oRowOrgin.Item(oTable.KeyFieldName).ToString
                            End Select
                        Case "guid".ToLower
                            KeyFilter = oTable.GUIDFieldName & "=" & FormatGUID(oRowOrgin.Item(oTable.GUIDFieldName).ToString, oCnn, ",", True)
                    End Select
                End If
            End If

            For Each oColumne As DataColumn In oDTBulk.Columns
                ValueToSet = Nothing

                If Not oTable.Fields.Contains(oColumne.ColumnName) Then
                    Continue For
                End If
                If FieldsNoUpdate.Contains(oColumne.ColumnName.Trim.ToLower) Then
                    Continue For
                End If

                ' Only Flag_Service is forced here. Unlike the per-row method, Date_Insert takes
                ' the source value.
                Select Case oColumne.ColumnName.Trim.ToLower
                    Case "Flag_Service".ToLower
                        ValueToSet = False
                End Select

                Select Case oTable.Table
                    Case clsTables.eTables.tblAtlas
                        If oColumne.ColumnName.Trim.ToLower = "ID_Atlas".Trim.ToLower Then
                            ValueToSet = KeyIndex
                        End If
                    Case clsTables.eTables.tblSammlung
                        If oColumne.ColumnName.Trim.ToLower = "ID_Sammlung".Trim.ToLower Then
                            ValueToSet = KeyIndex
                        End If
                    Case clsTables.eTables.tblHerkunft
                        If oColumne.ColumnName.Trim.ToLower = "ID_Herkunft".Trim.ToLower Then
                            ValueToSet = KeyIndex
                        End If
                    Case clsTables.eTables.tblBeobachter
                        If oColumne.ColumnName.Trim.ToLower = "ID_Beobachter".Trim.ToLower Then
                            ValueToSet = KeyIndex
                        End If
                End Select

                ' A target column that is absent from the source and has no override is skipped,
                ' so it keeps the new row's default value.
                If ValueToSet Is Nothing Then
                    If Not oRowOrgin.Table.Columns.Contains(oColumne.ColumnName) Then
                        Continue For
                    End If
                End If

                If ValueToSet Is Nothing Then
                    Select Case oColumne.DataType.Name.ToLower
                        Case "Date".ToLower,
                             "DateTime".ToLower,
                             "Time".ToLower
                            ' A DBNull date leaves ValueToSet as Nothing, and that is turned into
                            ' DBNull further down.
                            If Not oRowOrgin.Item(oColumne.ColumnName) Is DBNull.Value Then
                                tmpdate = CDate(oRowOrgin.Item(oColumne.ColumnName))
                                ValueToSet = tmpdate
                            End If
                        Case "Int".ToLower,
                             "Int32".ToLower,
                             "Byte".ToLower
                            ' Values are converted only if IsNumber accepts them. Empty or
                            ' rejected text ends up as DBNull rather than raising an error.
                            FieldValue = oRowOrgin.Item(oColumne.ColumnName).ToString.Replace(",", ".")
                            If Not FieldValue.Trim = "" Then
                                If IsNumber(FieldValue.Trim) Then
                                    ValueToSet = CInt(FieldValue.Trim)
                                End If
                            End If
                        Case "Double".ToLower,
                             "Single".ToLower,
                             "Decimal".ToLower,
                             "Numeric".ToLower
                            FieldValue = oRowOrgin.Item(oColumne.ColumnName).ToString.Replace(",", ".")
                            If Not FieldValue.Trim = "" Then
                                If IsNumber(FieldValue.Trim) Then
                                    ValueToSet = CDbl_DE(FieldValue.Trim)
                                End If
                            End If
                        Case "guid".ToLower
                            FieldValue = NZ(oRowOrgin.Item(oColumne.ColumnName).ToString, "")
                            If FieldValue.Contains("00000000-0000-0000-0000-000000000000") Then
                                FieldValue = ""
                            End If

                            Select Case oColumne.ColumnName.Trim.ToLower
                                Case "GUID_User".ToLower
                                    If FieldValue.Trim = "" Then
                                        FieldValue = _App.User.GUID_User
                                    End If
                            End Select

                            ' A "NULL" result from FormatGUID_Std is treated as empty, so only a
                            ' non-empty string reaches the Guid constructor.
                            FieldValue = FormatGUID_Std(FieldValue)
                            If FieldValue.Trim.ToUpper = "NULL" Then
                                FieldValue = ""
                            End If
                            If Not FieldValue.Trim = "" Then
                                ValueToSet = New Guid(FieldValue)
                            End If
                        Case "Boolean".ToLower
                            ValueToSet = CBool(NZ(oRowOrgin.Item(oColumne.ColumnName), 0))
                        Case Else
                            ' Escaped text longer than 4000 characters on an Oracle memo column is
                            ' queued for the CLOB update. Continue For then leaves that column
                            ' unset in the bulk row. Text that is empty or only whitespace becomes
                            ' DBNull.
                            FieldValue = oRowOrgin.Item(oColumne.ColumnName).ToString.Replace("'", "''")
                            If _App.NetObjects.Access.DBMS(oCnn) = Enums.eDBMS.eOracle Then
                                If MemoFieldNames.Contains(oColumne.ColumnName.ToUpper) Then
                                    If FieldValue.Length > 4000 Then
                                        _App.NetObjects.Functions.OracleUpdateCLOB_Add(oTable.TableName, oColumne.ColumnName, FieldValue, KeyFilter)
                                        Continue For
                                    End If
                                End If
                            End If
                            If Not FieldValue.Trim = "" Then
                                ValueToSet = FieldValue
                            End If
                    End Select
                End If

                If ValueToSet Is Nothing Then
                    ValueToSet = DBNull.Value
                End If

                ' On Oracle, Boolean and Int16 values become 1 or 0 through CBool. For example, an
                ' Int16 of 5 is stored as 1, while DBNull is left as it is. SQL Server values pass
                ' through unchanged.
                Select Case _App.NetObjects.Access.DBMS(oCnn)
                    Case Enums.eDBMS.eOracle
                        Select Case oColumne.DataType.Name.ToLower
                            Case "Boolean".ToLower
                                If Not ValueToSet Is DBNull.Value Then
                                    If CBool(ValueToSet) Then
                                        ValueToSet = 1
                                    Else
                                        ValueToSet = 0
                                    End If
                                End If
                            Case "Int16".ToLower
                                If Not ValueToSet Is DBNull.Value Then
                                    If CBool(ValueToSet) Then
                                        ValueToSet = 1
                                    Else
                                        ValueToSet = 0
                                    End If
                                End If
                        End Select
                    Case Enums.eDBMS.eSQLServer
                End Select

                oRow.Item(oColumne.ColumnName) = ValueToSet

            Next

            CounterAll += 1
            oDTBulk.Rows.Add(oRow)

            Me.Progress.PerformStep()

            ' CounterAll passes 200 on the 201st row, so each batch holds 201 rows. Clearing
            ' oDTBulk afterwards means each row is sent only once.
            If CounterAll > 200 Then
                System.Windows.Forms.Application.DoEvents()
                Select Case _App.NetObjects.Access.DBMS(oCnn)
                    Case Enums.eDBMS.eOracle
                        _App.NetObjects.Access.OracleBulkInsert(oCnn, oTable.TableName, oDTBulk, _App.Database.CommandTimeOut, Nothing, 0, oTable.BulkRemoveDoubleQuotes)
                    Case Enums.eDBMS.eSQLServer
                        _App.NetObjects.Access.SQLBulkInsert(oCnn, oTable.TableName, oDTBulk, _App.Database.CommandTimeOut, Nothing, 0, oTable.BulkRemoveDoubleQuotes)
                End Select
                oDTBulk.Rows.Clear()
                CounterAll = 0
            End If
        Next

        System.Windows.Forms.Application.DoEvents()

        ' This sends the rows left over after the last full batch. The table is empty here when
        ' the row count is a multiple of 201.
        Select Case _App.NetObjects.Access.DBMS(oCnn)
            Case Enums.eDBMS.eOracle
                _App.NetObjects.Access.OracleBulkInsert(oCnn, oTable.TableName, oDTBulk, _App.Database.CommandTimeOut, Nothing, 0, oTable.BulkRemoveDoubleQuotes)
            Case Enums.eDBMS.eSQLServer
                _App.NetObjects.Access.SQLBulkInsert(oCnn, oTable.TableName, oDTBulk, _App.Database.CommandTimeOut, Nothing, 0, oTable.BulkRemoveDoubleQuotes)
        End Select

        ' The queued CLOB updates run after the final batch, once every filtered row exists in the
        ' table.
        _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(oCnn, _App.Database.CommandTimeOut, Nothing)

    End Sub

#End Region

End Class
