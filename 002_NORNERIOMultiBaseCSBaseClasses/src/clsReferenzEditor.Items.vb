' Loads, edits and stores rows of one reference table chosen by List_Table. Do_FillDataSet fills
' _DataSet with a table-specific query or a generic one that hides rows marked Flag_Deleted.
' Do_SetItem then selects the working row (_DataRow), or creates a new one when the ID is 0.
' Item_GetValue and Item_SetValue read and write that row as normalised strings, and Item_SetValue
' sets _HasChanges. Item_Store then inserts or updates the row, clears the matching species cache
' entry and drops _DataSet.
Imports System.Data.OleDb

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Text
Imports NORNERIO.Standard.RessourcenFiles


Partial Public Class clsReferenzEditor


#Region " Deklarations "
#End Region


#Region " Klassenlogik "


    ''' <summary>
    ''' Rebuilds _DataSet for the current List_Table. If the table does not exist in the database,
    ''' _DataSet stays Nothing.
    ''' </summary>
    Private Sub Do_FillDataSet()

        ' The previous data set is disposed and cleared first, so an early exit below leaves no
        ' stale data behind.
        _DataSet?.Dispose()
        _DataSet = Nothing

        'Check if ExistsTable
        If Application.NetObjects.Access.ExistTable(DataBase.Connection, List_Table.TableName, Nothing, False) = False Then
            Exit Sub
        End If

        Select Case List_Table.Table
            Case clsTables.eTables.tblUserRefList
                ' Rows are filtered by List_ID_UF only when it is positive. With 0 or less,
                ' _DataSet stays Nothing and the generic query below loads every non-deleted row
                ' instead.
                If Me.List_ID_UF > 0 Then
                    _DataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection,
                                                                        "SELECT * FROM tblUserRefList WHERE ID_UF=" & List_ID_UF, 0, False, Nothing, True, 0)
                End If
            Case clsTables.eTables.tblBiotopReferenz
                ' Same rule as for tblUserRefList: a non-positive List_ID_Biotop falls through to
                ' the generic query.
                If Me.List_ID_Biotop > 0 Then
                    _DataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection,
                                                                        "SELECT * FROM tblBiotopReferenz WHERE ID_Biotop=" & List_ID_Biotop, 0, False, Nothing, True, 0)
                End If
#If False Then ' tblBiotopArten: no such table in this schema (008 clsTables.eTables)
            Case clsTables.eTables.tblBiotopArten
                _DataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection,
                                                                    "SELECT " & List_Table.TableName & ".*, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor " &
                                                                    "FROM " & List_Table.TableName & " LEFT OUTER JOIN tblArten ON " & List_Table.TableName & ".ID_Art=tblArten.ID_Art " &
                                                                    "WHERE (" & List_Table.TableName & ".Flag_Deleted IS NULL OR " & List_Table.TableName & ".Flag_Deleted=0) AND ID_Projekt=1", 0, False, Nothing, False, 0)
#End If
            ' The species names come through two joins (row to tblFFHKBS by ID_KBS, then to
            ' tblArten by ID_Art). LEFT OUTER JOIN keeps rows without a match, which then get NULL
            ' name columns.
            Case clsTables.eTables.tblFFHLRTArten
                _DataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection,
                                                                    "SELECT " & List_Table.TableName & ".*, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor " &
                                                                    "FROM " & List_Table.TableName & " LEFT OUTER JOIN tblFFHKBS ON " & List_Table.TableName & ".ID_KBS=tblFFHKBS.ID_KBS LEFT OUTER JOIN tblArten ON tblFFHKBS.ID_Art=tblArten.ID_Art " &
                                                                    "WHERE (" & List_Table.TableName & ".Flag_Deleted IS NULL OR " & List_Table.TableName & ".Flag_Deleted=0)", 0, False, Nothing, False, 0)
#If False Then ' tblLRTKriterien: no such table in this schema (008 clsTables.eTables)
            Case clsTables.eTables.tblLRTKriterien
                _DataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection,
                                                                    "SELECT " & List_Table.TableName & ".*, tblFFHLRT.Bezeichnung AS LRT_Bezeichnung, tblFFHLRT.CodeFFH AS LRT_CodeFFH " &
                                                                    "FROM " & List_Table.TableName & " LEFT OUTER JOIN tblFFHLRT ON " & List_Table.TableName & ".ID_LRT=tblFFHLRT.ID_LRT " &
                                                                    "WHERE " & List_Table.TableName & ".Flag_Deleted IS NULL OR " & List_Table.TableName & ".Flag_Deleted=0", 0, False, Nothing, False, 0)
#End If
#If False Then ' tblLRTKriterienArt: no such table in this schema (008 clsTables.eTables)
            Case clsTables.eTables.tblLRTKriterienArt
                _DataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection,
                                                                    "SELECT " & List_Table.TableName & ".*, tblFFHLRT.Bezeichnung AS LRT_Bezeichnung, tblFFHLRT.CodeFFH AS LRT_CodeFFH " &
                                                                    "FROM " & List_Table.TableName & " LEFT OUTER JOIN tblFFHKBSLRT ON " & List_Table.TableName & ".ID_KBSLRT=tblFFHKBSLRT.ID_KBSLRT LEFT OUTER JOIN tblFFHLRT ON tblFFHKBSLRT.ID_LRT=tblFFHLRT.ID_LRT " &
                                                                    "WHERE " & List_Table.TableName & ".Flag_Deleted IS NULL OR " & List_Table.TableName & ".Flag_Deleted=0", 0, False, Nothing, False, 0)
#End If
#If False Then ' tblReferenzFlaechen: no such table in this schema (008 clsTables.eTables)
            Case clsTables.eTables.tblReferenzFlaechen
                Select Case Application.NetObjects.Access.DBMS(DataBase.Connection)
                    Case Enums.eDBMS.eSQLServer
                        _DataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection,
                                                                         "SELECT *, SUBSTRING(WKT,0,255) AS WKTText " &
                                                                         "FROM " & List_Table.TableName & " " &
                                                                         "WHERE Flag_Deleted IS NULL OR Flag_Deleted=0", 0, False, Nothing, False, 0)
                    Case Else
                        _DataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection,
                                                                         "SELECT * " &
                                                                         "FROM " & List_Table.TableName & " " &
                                                                      "WHERE Flag_Deleted IS NULL OR Flag_Deleted=0", 0, False, Nothing, False, 0)
                End Select
#End If
        End Select

        ' Generic fallback, reached when no case above assigned a data set. Rows whose
        ' Flag_Deleted is NULL are treated as not deleted.
        If _DataSet Is Nothing Then
            ' For tables flagged to show species names, the German name, scientific name and
            ' author are joined from tblArten. Item_Store_Insert later skips these extra columns.
            If List_AddJoinFieldArtenNamen(List_Table) = True Then
                _DataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection,
                                                                    "SELECT " & List_Table.TableName & ".*, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor " &
                                                                    "FROM " & List_Table.TableName & " LEFT OUTER JOIN tblArten ON " & List_Table.TableName & ".ID_Art=tblArten.ID_Art " &
                                                                    "WHERE " & List_Table.TableName & ".Flag_Deleted IS NULL OR " & List_Table.TableName & ".Flag_Deleted=0", 0, False, Nothing, False, 0)
            Else
                _DataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection,
                                                                    "SELECT * " &
                                                                    "FROM " & List_Table.TableName & " " &
                                                                    "WHERE Flag_Deleted IS NULL OR Flag_Deleted=0", 0, False, Nothing, False, 0)
            End If
        End If


        Select Case List_Table.Table
#If False Then ' tblBiotopArten: no such table in this schema (008 clsTables.eTables)
            Case clsTables.eTables.tblBiotopArten
                If _DataSet.Tables(0).Columns.Contains("ID_Projekt") = True Then _DataSet.Tables(0).Columns.Remove("ID_Projekt")
#End If
        End Select

    End Sub

    ''' <summary>
    ''' Makes _DataRow the row with the given key, or a detached new row when ID_Value is 0. Returns
    ''' False, with no row selected, when there is no data table or the key is not found.
    ''' </summary>
    Public Function Do_SetItem(ID_Value As Integer) As Boolean

        ' The row, ID and change flag are reset before any check, so a failed call leaves no
        ' earlier item selected.
        _DataRow = Nothing
        _ID_Value = 0
        _HasChanges = False

        If List_DataTable Is Nothing Then Return False

        If ID_Value = 0 Then
            ' NewRow only creates the row. Item_Store adds it to List_DataTable just before the
            ' insert.
            _DataRow = List_DataTable.NewRow
            _ID_Value = 0
        Else
            ' Builds a filter such as "ID_Art=42". Only the first match is used.
            Dim oDataRows As DataRow() = List_DataTable.Select(List_Table.KeyFieldName & "=" & ID_Value)
            If oDataRows.Length = 0 Then Return False
            _DataRow = oDataRows(0)
            _ID_Value = ID_Value
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns a field of the current row as a string in a fixed format. Booleans come back as "1"
    ''' or "0", numbers in their .NET form, GUIDs in standard form, and anything else as plain text.
    ''' </summary>
    Public Function Item_GetValue(FieldName As String) As String

        ' An empty string stands for no row, an unknown column, and any value that does not fit
        ' its column type.
        If _DataRow Is Nothing Then Return ""

        If _DataRow.Table.Columns.Contains(FieldName) = False Then Return ""
        If Application.NetObjects.Access.IsColumnBoolean(_DataRow.Table.Columns(FieldName), Application.NetObjects.Access.DBMS(_Database.Connection)) = True Then
            ' Stored text such as "True", "ja" or " ON " is matched after trimming and
            ' lowercasing. Any other value, including an empty one, reads as "0".
            Select Case NZ(_DataRow(FieldName).ToString, "").ToString.Trim.ToLower
                Case "1", "true", "ja", "on"
                    Return "1"
                Case Else
                    Return "0"
            End Select
        ElseIf Application.NetObjects.Access.IsColumnDouble(_DataRow.Table.Columns(FieldName)) = True Then
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(_DataRow(FieldName), "")) = True Then Return ""
            ' Floating-point columns go through CDec so the text keeps all digits of the value.
            Return CDec(NZ(_DataRow(FieldName), "")).ToString
        ElseIf Application.NetObjects.Access.IsColumnNumeric(_DataRow.Table.Columns(FieldName)) = True Then
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(_DataRow(FieldName), "")) = True Then Return ""
            ' CInt rounds to the nearest integer, and a midpoint goes to the even number, so 2.5
            ' reads as "2".
            Return CInt(NZ(_DataRow(FieldName), "")).ToString
        ElseIf Application.NetObjects.Access.IsColumnGUID(_DataRow.Table.Columns(FieldName)) = True Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(NZ(_DataRow(FieldName).ToString, "")) = False Then Return ""
            ' GUID columns are returned in standard GUID format. Item_SetValue uses the same
            ' format, so its equality check can match.
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NZ(_DataRow(FieldName).ToString, ""))
        Else
            Return NZ(_DataRow(FieldName).ToString, "")
        End If

    End Function

    ''' <summary>
    ''' Writes a string value into the current row after checking that the field may be changed and
    ''' converting the value to the column's type. Returns True when the value was stored or was
    ''' already equal.
    ''' </summary>
    Public Function Item_SetValue(FieldName As String, ByVal NewValue As String) As Boolean

        ' The comparison uses the normalised form from Item_GetValue. Writing "ja" to a boolean
        ' column that already reads "1" therefore returns True without marking a change.
        If Item_GetValue(FieldName) = NewValue Then Return True

        'überprüfen, ob Wert geändert werden darf
        If _DataRow.Table.Columns.Contains(FieldName) = False Then Return False
        ' Protected fields: Flag_Sync, ID_Version and the key field are always rejected.
        ' Flag_Visible is allowed only for tblUserRefList, and Flag_Deleted only for tables with
        ' IsReferenzDBTable set.
        Select Case FieldName.Trim.ToLower
            Case "Flag_Visible".ToLower
                Select Case List_Table.Table
                    ' An empty case, so the method moves on and Flag_Visible stays editable for
                    ' this table.
                    Case clsTables.eTables.tblUserRefList
                    Case Else
                        Return False
                End Select
            Case "Flag_Sync".ToLower
                Return False
            Case "ID_Version".ToLower
                Return False
            Case "Flag_Deleted".ToLower
                If List_Table.IsReferenzDBTable = False Then Return False
            Case List_Table.KeyFieldName.Trim.ToLower
                Return False
        End Select


        If Application.NetObjects.Access.IsColumnBoolean(_DataRow.Table.Columns(FieldName), Application.NetObjects.Access.DBMS(_Database.Connection)) = True Then
            ' Any text other than "1", "true", "ja" or "on" becomes "false". A boolean can never
            ' be set to NULL this way.
            Select Case NewValue.Trim.ToLower
                Case "1", "true", "ja", "on"
                    NewValue = "true"
                Case Else
                    NewValue = "false"
            End Select
        ElseIf Application.NetObjects.Access.IsColumnNumeric(_DataRow.Table.Columns(FieldName)) = True Then
            ' The test accepts a comma decimal separator by swapping it for a dot. Text that is
            ' still not a number is stored as NULL.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NewValue.Replace(",", ".")) = False Then NewValue = "NULL"
        ElseIf Application.NetObjects.Access.IsColumnGUID(_DataRow.Table.Columns(FieldName)) = True Then
            ' A value that is not a GUID becomes NULL. A valid one is stored in standard form.
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(NewValue) = False Then
                NewValue = "NULL"
            Else
                NewValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NewValue)
            End If
        End If

        ' The text "NULL", in any case and with surrounding spaces, is stored as DBNull in every
        ' column type, text columns included.
        If NewValue.ToUpper.Trim = "NULL" Then
            _DataRow(FieldName) = DBNull.Value
        Else
            _DataRow(FieldName) = NewValue
        End If

        ' Only set after a real write. Do_SetItem clears it again.
        _HasChanges = True

        Return True

    End Function

    ''' <summary>
    ''' Saves the current row. A blank key means a new row and leads to an INSERT; otherwise the
    ''' row's changes are accepted in memory and Item_Store_Update writes them.
    ''' </summary>
    Public Function Item_Store() As Boolean

        Dim fOK As Boolean

        If Item_GetValue(List_Table.KeyFieldName).Trim = "" Then
            ' The new row is added to the table before the insert. Item_Store_Insert walks
            ' List_DataTable's columns, writes the generated key into this row, and then finds the
            ' row again through Do_SetItem.
            List_DataTable.Rows.Add(_DataRow)
            fOK = Item_Store_Insert(List_Table)
        Else
            ' AcceptChanges marks the row unchanged before Item_Store_Update runs.
            _DataRow.AcceptChanges()
            fOK = Item_Store_Update()
        End If

        '############# Cache leeren
        Select Case List_Table.Table
            ' Cached species data built from these two tables is dropped, so it is not read again
            ' from the old state.
            Case clsTables.eTables.tblArtenDetailReferenz
                If _DataSets_Art.ContainsKey(eArtenTables.ArtenDetailReferenz) Then _DataSets_Art.Remove(eArtenTables.ArtenDetailReferenz)
            Case clsTables.eTables.tblUserRefList
                If _DataSets_Art.ContainsKey(eArtenTables.ArtenDetailTyp) Then _DataSets_Art.Remove(eArtenTables.ArtenDetailTyp)
        End Select

        ' The data set is released on every store, whether it succeeded or not.
        _DataSet = Nothing

        Return fOK

    End Function

#Region " Store Item "

    ''' <summary>
    ''' Builds and runs an INSERT from the columns of List_DataTable, using a generated negative key
    ''' and a new GUID. On success it selects the stored row again.
    ''' </summary>
    Private Function Item_Store_Insert(oTable As clsTable) As Boolean

        Dim oSQL_Fields As New StringBuilder
        Dim oSQL_Values As New StringBuilder
        Dim sSQL As String
        Dim ID_Value As Integer = 0

        ' Field and value lists are built in the same order. Each branch that writes something
        ' adds a comma to both lists, or to neither.
        For Each oDC As DataColumn In List_DataTable.Columns

            Select Case oDC.ColumnName.Trim.ToLower
                ' Columns that come only from the LRT or species joins are left out of the INSERT.
                ' If the table is not flagged for that join, the case matches but adds nothing, so
                ' the column is left out either way.
                Case "LRT_Bezeichnung".ToLower, "LRT_CodeFFH".ToLower
                    If List_AddJoinFieldLRTNamen(List_Table) = True Then Continue For
                Case "Art_Deutsch".ToLower, "Art_Wissenschaftlich".ToLower
                    If List_AddJoinFieldArtenNamen(List_Table) = True Then Continue For
                ' ID_Projekt is never written by this loop.
                Case "ID_Projekt".ToLower
                    Continue For
                ' Autor is written as quoted text only for tblLiteratur. For any other table the
                ' column is left out, whether the species join applies or not.
                Case "Autor".ToLower
                    Select Case oTable.Table
                        Case clsTables.eTables.tblLiteratur
                            If oSQL_Fields.Length > 0 Then oSQL_Fields.Append(",")
                            oSQL_Fields.Append(oDC.ColumnName)
                            If oSQL_Values.Length > 0 Then oSQL_Values.Append(",")
                            Select Case Application.NetObjects.Access.DBMS(DataBase.Connection)
                                Case Enums.eDBMS.eSQLServerCompact, Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                                    If Tables.clsFunctions.IsUnicodeField(List_Table.TableName, oDC.ColumnName) = True Then
                                        oSQL_Values.Append("N'" & Item_GetValue(oDC.ColumnName).Trim.Replace("'", "''") & "'")
                                    Else
                                        oSQL_Values.Append("'" & Item_GetValue(oDC.ColumnName).Trim.Replace("'", "''") & "'")
                                    End If
                                Case Else
                                    oSQL_Values.Append("'" & Item_GetValue(oDC.ColumnName).Trim.Replace("'", "''") & "'")
                            End Select
                        Case Else
                            If List_AddJoinFieldArtenNamen(List_Table) = True Then Continue For
                    End Select
                ' The new key is one below the smallest existing key, capped at -1, so new rows
                ' always get negative keys. For example, a smallest key of 5 gives 4, which the
                ' cap turns into -1; a smallest key of -3 gives -4.
                Case List_Table.KeyFieldName.Trim.ToLower
                    ID_Value = Application.NetObjects.Access.DMin(DataBase.Connection, List_Table.KeyFieldName, List_Table.TableName, "", 0, Nothing, True) - 1
                    If ID_Value > -1 Then ID_Value = -1
                    ' The key is also written into the in-memory row, so Do_SetItem can find it
                    ' after the insert.
                    _DataRow(oDC.ColumnName) = ID_Value
                    If oSQL_Fields.Length > 0 Then oSQL_Fields.Append(",")
                    oSQL_Fields.Append(oDC.ColumnName)
                    If oSQL_Values.Length > 0 Then oSQL_Values.Append(",")
                    oSQL_Values.Append(ID_Value)
                ' The GUID column always gets a new GUID, formatted by FormatGUID as a literal for
                ' the connection's database type.
                Case List_Table.GUIDFieldName.Trim.ToLower
                    If oSQL_Fields.Length > 0 Then oSQL_Fields.Append(",")
                    oSQL_Fields.Append(oDC.ColumnName)
                    If oSQL_Values.Length > 0 Then oSQL_Values.Append(",")
                    oSQL_Values.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, DataBase.Connection, ",", True))
                ' New rows always start with Flag_Sync 0.
                Case "Flag_Sync".ToLower
                    If oSQL_Fields.Length > 0 Then oSQL_Fields.Append(",")
                    oSQL_Fields.Append(oDC.ColumnName)
                    If oSQL_Values.Length > 0 Then oSQL_Values.Append(",")
                    oSQL_Values.Append("0")
                ' Only tblUserRefList takes Flag_Visible from the item. Every other table inserts
                ' 1.
                Case "Flag_Visible".ToLower
                    If oSQL_Fields.Length > 0 Then oSQL_Fields.Append(",")
                    oSQL_Fields.Append(oDC.ColumnName)
                    If oSQL_Values.Length > 0 Then oSQL_Values.Append(",")
                    Select Case List_Table.Table
                        Case clsTables.eTables.tblUserRefList
                            ' Item_GetValue gives "1" or "0" for boolean columns, so the other
                            ' texts only matter when the column has another type.
                            Select Case Item_GetValue(oDC.ColumnName)
                                Case "1", "true", "ja", "on"
                                    oSQL_Values.Append("1")
                                Case Else
                                    oSQL_Values.Append("0")
                            End Select
                        Case Else
                            oSQL_Values.Append("1")
                    End Select
                ' Flag_Deleted comes from the item only for tables with IsReferenzDBTable set.
                ' Every other new row starts as not deleted.
                Case "Flag_Deleted".ToLower
                    If oSQL_Fields.Length > 0 Then oSQL_Fields.Append(",")
                    oSQL_Fields.Append("Flag_Deleted")
                    If oSQL_Values.Length > 0 Then oSQL_Values.Append(",")
                    If List_Table.IsReferenzDBTable = True Then
                        Select Case Item_GetValue(oDC.ColumnName)
                            Case "1", "true", "ja", "on"
                                oSQL_Values.Append("1")
                            Case Else
                                oSQL_Values.Append("0")
                        End Select
                    Else
                        oSQL_Values.Append("0")
                    End If
                ' Every other column is written according to its type: booleans as 1 or 0, numbers
                ' with a dot as decimal separator or NULL, GUIDs as database literals or NULL, and
                ' anything else as quoted text.
                Case Else
                    If oSQL_Fields.Length > 0 Then oSQL_Fields.Append(",")
                    oSQL_Fields.Append(oDC.ColumnName)
                    If oSQL_Values.Length > 0 Then oSQL_Values.Append(",")
                    If Application.NetObjects.Access.IsColumnBoolean(oDC, Application.NetObjects.Access.DBMS(_Database.Connection)) = True Then
                        Select Case Item_GetValue(oDC.ColumnName)
                            Case "1", "true", "ja", "on"
                                oSQL_Values.Append("1")
                            Case Else
                                oSQL_Values.Append("0")
                        End Select
                    ElseIf Application.NetObjects.Access.IsColumnNumeric(oDC) = True Then
                        ' A comma decimal separator is replaced by a dot, so "3,5" is written as
                        ' 3.5. Values that are not numbers become NULL.
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Item_GetValue(oDC.ColumnName).Replace(",", ".")) = True Then
                            oSQL_Values.Append(Item_GetValue(oDC.ColumnName).Replace(",", "."))
                        Else
                            oSQL_Values.Append("NULL")
                        End If
                    ElseIf Application.NetObjects.Access.IsColumnGUID(oDC) = True Then
                        If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Item_GetValue(oDC.ColumnName)) = True Then
                            oSQL_Values.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Item_GetValue(oDC.ColumnName), DataBase.Connection, ",", True))
                        Else
                            oSQL_Values.Append("NULL")
                        End If
                    Else
                        ' Text is trimmed and apostrophes are doubled, so O'Brien becomes
                        ' 'O''Brien'. On SQL Server types, fields that IsUnicodeField reports get
                        ' the N prefix.
                        Select Case Application.NetObjects.Access.DBMS(DataBase.Connection)
                            Case Enums.eDBMS.eSQLServerCompact, Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                                If Tables.clsFunctions.IsUnicodeField(List_Table.TableName, oDC.ColumnName) = True Then
                                    oSQL_Values.Append("N'" & Item_GetValue(oDC.ColumnName).Trim.Replace("'", "''") & "'")
                                Else
                                    oSQL_Values.Append("'" & Item_GetValue(oDC.ColumnName).Trim.Replace("'", "''") & "'")
                                End If
                            Case Else
                                oSQL_Values.Append("'" & Item_GetValue(oDC.ColumnName).Trim.Replace("'", "''") & "'")
                        End Select
                    End If
            End Select
        Next

        Select Case oTable.Table
#If False Then ' tblBiotopArten: no such table in this schema (008 clsTables.eTables)
            Case clsTables.eTables.tblBiotopArten
                If oSQL_Fields.Length > 0 Then oSQL_Fields.Append(",")
                oSQL_Fields.Append("ID_Projekt")
                If oSQL_Values.Length > 0 Then oSQL_Values.Append(",")
                oSQL_Values.Append("1")
#End If
        End Select

        sSQL = "INSERT INTO " & List_Table.TableName & " (" & oSQL_Fields.ToString & ") " &
                "VALUES (" & oSQL_Values.ToString & ")"
        ' The insert counts as successful when Execute reports more than zero affected rows.
        If Application.NetObjects.Access.Execute(DataBase.Connection, sSQL, 0, Nothing, True) > 0 Then
            ' Selects the stored row by its new key, which also resets _HasChanges. If the table
            ' has no key column, ID_Value is still 0, and this call starts a new blank row
            ' instead.
            Do_SetItem(ID_Value)
            Return True
        Else
            Return False
        End If

    End Function


#End Region


#End Region


End Class
