' Edits and saves the current species record held by clsReferenzEditor. Arten_SetValue writes
' normalized values into per-table DataSets cached in _DataSets_Art and records the touched table
' in _HasChanges_Art. Arten_Store later reads that flag and sends the table to Arten_Store_Insert
' or Arten_Store_Update. Both helpers build SQL text column by column from Arten_GetValue, run it
' through Application.NetObjects.Access.Execute and then re-point the editor with Arten_SetItem.
' After a save, the cached DataSets for that table and for Arten are dropped. Arten_CanDelete is a
' separate check that refuses deletion while undeleted child species exist.
Imports System.Text

Partial Public Class clsReferenzEditor

  ''' <summary>
  ''' Changes one field of the cached row for the current species and returns False whenever the
  ''' edit is refused or impossible. Memo edits go to the Germany-wide memo table or the per-state
  ''' memo table depending on ID_Bundesland. Only ArtData, ArtenMemoData and ArtenMemoDataBundesland
  ''' can be edited through this method.
  ''' </summary>
  Public Function Arten_SetValue(Table As eArtenTables, FieldName As String, NewValue As String, Optional ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland) As Boolean
    Dim oDataSet As DataSet
    Dim oRow As DataRow
    Dim oRows As DataRow()
    Dim bNewRow As Boolean = False

    ' A zero _ID_Art, or a species node that Arten_CanEdit rejects, ends the call before any table
    ' is resolved.
    If _ID_Art = 0 Then Return False
    If Not Arten_CanEdit(Arten_ArtenNode(), False) Then Return False

    ' Callers may pass either memo table. The state decides which one is used: Deutschland maps to
    ' ArtenMemoData, and any other state maps to ArtenMemoDataBundesland. Arten_Store applies the
    ' same mapping, so both methods agree on the table.
    Select Case Table
      Case eArtenTables.ArtenMemoData, eArtenTables.ArtenMemoDataBundesland
        If ID_Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland Then
          Table = eArtenTables.ArtenMemoData
        Else
          Table = eArtenTables.ArtenMemoDataBundesland
        End If
    End Select

    Select Case Table
      Case eArtenTables.ArtenMemoDataBundesland
        If Not Arten_CanEditBundesland(ID_Bundesland) Then Return False
    End Select

    ' Tables with no case here fall into Case Else and are rejected, so every other eArtenTables
    ' value returns False.
    Select Case Table
      Case eArtenTables.ArtData, eArtenTables.ArtenMemoData, eArtenTables.ArtenMemoDataBundesland
      Case Else
        Return False
    End Select

    ' When the value is unchanged, the method returns True without touching the row or adding the
    ' table to _HasChanges_Art, so a no-op edit does not trigger a later save.
    If Arten_GetValue(Table, FieldName, ID_Bundesland) = NewValue Then Return True
    If Not _DataSets_Art.ContainsKey(Table) Then Return False

    oDataSet = _DataSets_Art(Table)
    If Not oDataSet.Tables(0).Columns.Contains(FieldName) Then Return False

    ' The per-state memo table may hold one row per state, so the row is found by its
    ' ID_Bundesland. The other tables use their first row. In either case a missing row is created
    ' but is only added to the table after the value is assigned.
    Select Case Table
      Case eArtenTables.ArtenMemoDataBundesland
        ' Example: for a state whose enum value is 3, the filter is "ID_Bundesland=3". With no
        ' match, a fresh row is built and stamped with that state and with _ID_Art.
        oRows = oDataSet.Tables(0).Select("ID_Bundesland=" & CInt(ID_Bundesland))
        If oRows.Count = 0 Then
          oRow = oDataSet.Tables(0).NewRow
          bNewRow = True
        Else
          oRow = oRows(0)
        End If
        oRow("ID_Bundesland") = CInt(ID_Bundesland)
        oRow("ID_Art") = _ID_Art
      Case Else
        If oDataSet.Tables(0).Rows.Count = 0 Then
          oRow = oDataSet.Tables(0).NewRow
          bNewRow = True
        Else
          oRow = oDataSet.Tables(0).Rows(0)
        End If
    End Select

    ' These checks run after the row is chosen but before anything is written. Flag_Visible,
    ' Flag_Sync and ID_Version are always refused, because the store helpers set them themselves.
    ' Flag_Deleted is refused unless the table is a reference-database table.
    Select Case FieldName.Trim.ToLower
      Case "Flag_Visible".ToLower
        Return False
      Case "Flag_Sync".ToLower
        Return False
      Case "ID_Version".ToLower
        Return False
      Case "Flag_Deleted".ToLower
        If Not DataBase_Tables.Table(Table).IsReferenzDBTable Then Return False
    End Select

    ' Values are normalized to the column type. For boolean columns, "1", "true", "ja" and "on"
    ' become "true" after trimming and lower-casing, and everything else, including an empty
    ' string, becomes "false". Example: " Ja " becomes "true".
    If Application.NetObjects.Access.IsColumnBoolean(oRow.Table.Columns(FieldName), Application.NetObjects.Access.DBMS(_Database.Connection)) Then
      Select Case NewValue.Trim.ToLower
        Case "1", "true", "ja", "on"
          NewValue = "true"
        Case Else
          NewValue = "false"
      End Select
    ElseIf Application.NetObjects.Access.IsColumnNumeric(oRow.Table.Columns(FieldName)) Then
      ' The numeric test accepts a comma as the decimal separator by checking the value with
      ' commas turned into dots. A value that fails the test becomes "NULL".
      If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NewValue.Replace(",", ".")) Then NewValue = "NULL"
    ElseIf Application.NetObjects.Access.IsColumnGUID(oRow.Table.Columns(FieldName)) Then
      If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(NewValue) Then
        NewValue = "NULL"
      Else
        NewValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NewValue)
      End If
    End If

    oRow(FieldName) = NewValue
    ' A new row must be added to the table to become visible to later reads. An existing row is
    ' marked unchanged, so pending changes are tracked only by the _HasChanges_Art list, not by
    ' the DataRow state.
    If bNewRow Then
      oDataSet.Tables(0).Rows.Add(oRow)
    Else
      oRow.AcceptChanges()
    End If

    If Not _HasChanges_Art.Contains(Table) Then _HasChanges_Art.Add(Table)

    ' A change to ID_ArtenTyp passes Arten_GetSystemCode's result to Arten_SetValue for SystemCode
    ' on the Arten table. The result of that nested call is ignored.
    If FieldName.Trim.ToLower = "ID_ArtenTyp".ToLower Then
      Arten_SetValue(eArtenTables.Arten, "SystemCode", Arten_GetSystemCode(), NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland)
    End If

    Return True
  End Function

  ''' <summary>
  ''' Saves one cached table of the current species. It returns True when there is nothing to save,
  ''' and otherwise returns the result of the insert or update. Any table not handled below leaves
  ''' bResult at False.
  ''' </summary>
  Public Function Arten_Store(Table As eArtenTables, Optional ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland) As Boolean
    Select Case Table
      Case eArtenTables.ArtenMemoData, eArtenTables.ArtenMemoDataBundesland
        If ID_Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland Then
          Table = eArtenTables.ArtenMemoData
        Else
          Table = eArtenTables.ArtenMemoDataBundesland
        End If
    End Select

    Dim bResult As Boolean

    ' The table is resolved first, so the check for pending changes looks at the same memo table
    ' that Arten_SetValue flagged.
    If Not Arten_HasChanges(Table) Then Return True

    Select Case Table
      Case eArtenTables.ArtData
        ' An empty ID_Art in the cached row means the record has never been stored, so it is
        ' inserted. Any value leads to an update.
        If Arten_GetValue(eArtenTables.ArtData, "ID_Art", NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland).Trim = "" Then
          bResult = Arten_Store_Insert(Table, ID_Bundesland)
        Else
          bResult = Arten_Store_Update(Table, ID_Bundesland)
        End If
        ' Both the saved table and the Arten cache are removed, so the next read loads fresh data
        ' from the database. This happens even when the save failed.
        If _DataSets_Art.ContainsKey(eArtenTables.ArtData) Then _DataSets_Art.Remove(eArtenTables.ArtData)
        If _DataSets_Art.ContainsKey(eArtenTables.Arten) Then _DataSets_Art.Remove(eArtenTables.Arten)
      Case eArtenTables.ArtenMemoData
        If Arten_GetValue(eArtenTables.ArtenMemoData, "ID_Art", NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland).Trim = "" Then
          bResult = Arten_Store_Insert(Table, ID_Bundesland)
        Else
          bResult = Arten_Store_Update(Table, ID_Bundesland)
        End If
        If _DataSets_Art.ContainsKey(eArtenTables.ArtenMemoData) Then _DataSets_Art.Remove(eArtenTables.ArtenMemoData)
        If _DataSets_Art.ContainsKey(eArtenTables.Arten) Then _DataSets_Art.Remove(eArtenTables.Arten)
      Case eArtenTables.ArtenMemoDataBundesland
        ' The per-state memo table is checked on its own key field rather than ID_Art, because a
        ' row for the species can already exist for another state.
        If Arten_GetValue(eArtenTables.ArtenMemoDataBundesland, Arten_Table(Table).KeyFieldName, ID_Bundesland).Trim = "" Then
          bResult = Arten_Store_Insert(Table, ID_Bundesland)
        Else
          bResult = Arten_Store_Update(Table, ID_Bundesland)
        End If
        If _DataSets_Art.ContainsKey(eArtenTables.ArtenMemoDataBundesland) Then _DataSets_Art.Remove(eArtenTables.ArtenMemoDataBundesland)
        If _DataSets_Art.ContainsKey(eArtenTables.Arten) Then _DataSets_Art.Remove(eArtenTables.Arten)
    End Select

    Return bResult
  End Function

  ''' <summary>
  ''' Builds one INSERT statement. Walking Arten_GetColumns, it pairs each column name in sbFields
  ''' with a SQL literal in sbValues, adding a comma before every entry except the first. Columns
  ''' are matched by trimmed, lower-cased name, and Select Case takes the first matching case.
  ''' </summary>
  Private Function Arten_Store_Insert(Table As eArtenTables, ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As Boolean
    Dim sbFields As New StringBuilder
    Dim sbValues As New StringBuilder
    Dim strSQL As String
    Dim intNewID As Integer = 0

    For Each oColumn As DataColumn In Arten_GetColumns(Table)
      Dim strSystemCode As String
      Dim strParent As String

      Select Case oColumn.ColumnName.Trim.ToLower
        ' The key column is handled first. If the key field is itself ID_Art, this case wins over
        ' the ID_Art case below.
        Case Arten_Table(Table).KeyFieldName.Trim.ToLower
          Select Case Table
            Case eArtenTables.ArtenMemoData
              If sbFields.Length > 0 Then sbFields.Append(",")
              sbFields.Append(oColumn.ColumnName)
              If sbValues.Length > 0 Then sbValues.Append(",")
              sbValues.Append(_ID_Art)
            Case Else
              ' A new key is one below the smallest existing key, capped at -1. Example: if the
              ' smallest key is -5, the new key is -6. If it is 3, 3-1=2 is raised to the cap of
              ' -1. ArtenMemoData instead reuses _ID_Art, because its key follows the species.
              intNewID = CInt(Application.NetObjects.Access.DMin(DataBase.Connection, Arten_Table(Table).KeyFieldName, Arten_Table(Table).TableName, "", 0, Nothing, True) - 1)
              If intNewID > -1 Then intNewID = -1
              If sbFields.Length > 0 Then sbFields.Append(",")
              sbFields.Append(oColumn.ColumnName)
              If sbValues.Length > 0 Then sbValues.Append(",")
              sbValues.Append(intNewID)
          End Select

        ' The GUID column always receives a newly generated GUID, formatted by FormatGUID for the
        ' current connection, and ignores any cached value.
        Case Arten_Table(Table).GUIDFieldName.Trim.ToLower
          If sbFields.Length > 0 Then sbFields.Append(",")
          sbFields.Append(oColumn.ColumnName)
          If sbValues.Length > 0 Then sbValues.Append(",")
          sbValues.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Guid.NewGuid.ToString, DataBase.Connection, ",", True))

        Case "ID_Art".ToLower
          If sbFields.Length > 0 Then sbFields.Append(",")
          sbFields.Append(oColumn.ColumnName)
          If sbValues.Length > 0 Then sbValues.Append(",")
          sbValues.Append(_ID_Art)

        ' The state is written as its integer enum value.
        Case "ID_Bundesland".ToLower
          If sbFields.Length > 0 Then sbFields.Append(",")
          sbFields.Append(oColumn.ColumnName)
          If sbValues.Length > 0 Then sbValues.Append(",")
          sbValues.Append(CInt(ID_Bundesland))

        ' Sync and visibility flags are fixed on insert: Flag_Sync is 0 and Flag_Visible is 1.
        ' This matches Arten_SetValue refusing edits to these fields.
        Case "Flag_Sync".ToLower
          If sbFields.Length > 0 Then sbFields.Append(",")
          sbFields.Append(oColumn.ColumnName)
          If sbValues.Length > 0 Then sbValues.Append(",")
          sbValues.Append("0")

        Case "Flag_Visible".ToLower
          If sbFields.Length > 0 Then sbFields.Append(",")
          sbFields.Append(oColumn.ColumnName)
          If sbValues.Length > 0 Then sbValues.Append(",")
          sbValues.Append("1")

        ' The cached Flag_Deleted value is only honoured for reference-database tables, mapped to
        ' 1 or 0. Other tables always insert 0.
        Case "Flag_Deleted".ToLower
          If sbFields.Length > 0 Then sbFields.Append(",")
          sbFields.Append("Flag_Deleted")
          If DataBase_Tables.Table(Table).IsReferenzDBTable Then
            If sbValues.Length > 0 Then sbValues.Append(",")
            Select Case Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland)
              Case "1", "true", "ja", "on"
                sbValues.Append("1")
              Case Else
                sbValues.Append("0")
            End Select
          Else
            If sbValues.Length > 0 Then sbValues.Append(",")
            sbValues.Append("0")
          End If

        ' SystemCode is recomputed from the parent's SystemCode in tblArten, and the cached value
        ' is kept when ID_Parent is not a number.
        Case "SystemCode".ToLower
          strSystemCode = Arten_GetValue(Table, "SystemCode", ID_Bundesland).Trim
          Select Case Arten_GetValue(Table, "ID_TaxaStatus", ID_Bundesland)
            Case "2"
              strParent = Arten_GetValue(Table, "ID_Parent", NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland)
              If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strParent) Then
                ' NZ turns a missing parent row into an empty string.
                strSystemCode = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(DataBase.Connection, "SystemCode", "tblArten", "tblArten.ID_Art=" & strParent, 0, Nothing, True), ""))
              End If
            Case Else
              strParent = Arten_GetValue(Table, "ID_Parent", ID_Bundesland)
              If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strParent) Then
                strSystemCode = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(DataBase.Connection, "SystemCode", "tblArten", "tblArten.ID_Art=" & strParent, 0, Nothing, True), ""))
                strSystemCode = strSystemCode & "." & Arten_GetValue(Table, "ID_Art", ID_Bundesland)
              End If
          End Select
          ' The computed code is also written back to the cache, so the cached row matches what is
          ' inserted. Embedded quotes are doubled for the SQL literal.
          Arten_SetValue(Table, "SystemCode", strSystemCode, ID_Bundesland)
          If sbFields.Length > 0 Then sbFields.Append(",")
          sbFields.Append("SystemCode")
          If sbValues.Length > 0 Then sbValues.Append(",")
          sbValues.Append("'" & strSystemCode.Replace("'", "''") & "'")

        Case Else
          If sbFields.Length > 0 Then sbFields.Append(",")
          sbFields.Append(oColumn.ColumnName)
          If sbValues.Length > 0 Then sbValues.Append(",")
          ' Booleans are written as 1 or 0. Numbers use a dot as the decimal separator, and
          ' invalid numbers or GUIDs become NULL. Text is trimmed and has its quotes doubled.
          ' Example: O'Brien becomes 'O''Brien'.
          If Application.NetObjects.Access.IsColumnBoolean(oColumn, Application.NetObjects.Access.DBMS(_Database.Connection)) Then
            Select Case Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland)
              Case "1", "true", "ja", "on"
                sbValues.Append("1")
              Case Else
                sbValues.Append("0")
            End Select
          ElseIf Application.NetObjects.Access.IsColumnNumeric(oColumn) Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland).Replace(",", ".")) Then
              sbValues.Append(Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland).Replace(",", "."))
            Else
              sbValues.Append("NULL")
            End If
          ElseIf Application.NetObjects.Access.IsColumnGUID(oColumn) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland)) Then
              sbValues.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland), DataBase.Connection, ",", True))
            Else
              sbValues.Append("NULL")
            End If
          Else
            ' On SQL Server and SQL Server Compact, text columns that IsUnicodeField reports as
            ' Unicode get the N prefix, so that non-ASCII characters are kept.
            Select Case Application.NetObjects.Access.DBMS(DataBase.Connection)
              Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                If NORNERIO.MultiBaseCS.Tables.clsFunctions.IsUnicodeField(Arten_Table(Table).TableName, oColumn.ColumnName) Then
                  sbValues.Append("N'" & Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland).Trim.Replace("'", "''") & "'")
                Else
                  sbValues.Append("'" & Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland).Trim.Replace("'", "''") & "'")
                End If
              Case Else
                sbValues.Append("'" & Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland).Trim.Replace("'", "''") & "'")
            End Select
          End If
      End Select
    Next

    strSQL = "INSERT INTO " & Arten_Table(Table).TableName & " (" & sbFields.ToString & ") VALUES (" & sbValues.ToString & ")"
    ' The insert counts as successful only when Execute reports at least one affected row. The
    ' editor is then pointed at the new negative key for ArtData, or at _ID_Art for the memo
    ' tables.
    If Application.NetObjects.Access.Execute(DataBase.Connection, strSQL, 0, Nothing, True) > 0 Then
      If Table = eArtenTables.ArtData Then Arten_SetItem(intNewID) Else Arten_SetItem(_ID_Art)
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Builds one UPDATE statement from the same column walk as the insert. The key column is not
  ''' placed in SET: its value is captured in strKey and used only in the WHERE clause.
  ''' </summary>
  Private Function Arten_Store_Update(Table As eArtenTables, ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As Boolean
    Dim sbSet As New StringBuilder
    Dim strKey As String = ""
    Dim strSQL As String

    For Each oColumn As DataColumn In Arten_GetColumns(Table)
      Dim strSystemCode As String
      Dim strParent As String

      Select Case oColumn.ColumnName.Trim.ToLower
        ' Every update forces Flag_Visible=1 and Flag_Sync=0, whatever value the cache holds.
        Case "Flag_Visible".ToLower
          If sbSet.Length > 0 Then sbSet.Append(",")
          sbSet.Append("Flag_Visible=1")

        ' A numeric key is used only if the cached value is a number. A GUID key is used only if
        ' it is a valid GUID, in which case it is formatted as a literal by FormatGUID. In any
        ' other case strKey stays empty.
        Case Arten_Table(Table).KeyFieldName.Trim.ToLower
          If Application.NetObjects.Access.IsColumnNumeric(oColumn) Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland)) Then strKey = Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland)
          ElseIf Application.NetObjects.Access.IsColumnGUID(oColumn) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland)) Then strKey = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland), DataBase.Connection, ",", True)
          End If

        Case "Flag_Sync".ToLower
          If sbSet.Length > 0 Then sbSet.Append(",")
          sbSet.Append("Flag_Sync=0")

        ' As on insert, the cached deletion flag is honoured only for reference-database tables.
        ' Otherwise the update sets Flag_Deleted=0.
        Case "Flag_Deleted".ToLower
          If DataBase_Tables.Table(Table).IsReferenzDBTable Then
            If sbSet.Length > 0 Then sbSet.Append(",")
            Select Case Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland)
              Case "1", "true", "ja", "on"
                sbSet.Append("Flag_Deleted=1")
              Case Else
                sbSet.Append("Flag_Deleted=0")
            End Select
          Else
            If sbSet.Length > 0 Then sbSet.Append(",")
            sbSet.Append("Flag_Deleted=0")
          End If

        ' SystemCode is derived the same way as on insert. One difference: for ID_TaxaStatus "2",
        ' the parent is read with the given state rather than with Deutschland.
        Case "SystemCode".ToLower
          strSystemCode = Arten_GetValue(Table, "SystemCode", ID_Bundesland).Trim
          Select Case Arten_GetValue(Table, "ID_TaxaStatus", ID_Bundesland)
            Case "2"
              strParent = Arten_GetValue(Table, "ID_Parent", ID_Bundesland)
              If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strParent) Then
                strSystemCode = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(DataBase.Connection, "SystemCode", "tblArten", "tblArten.ID_Art=" & strParent, 0, Nothing, True), ""))
              End If
            Case Else
              strParent = Arten_GetValue(Table, "ID_Parent", ID_Bundesland)
              If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strParent) Then
                strSystemCode = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(DataBase.Connection, "SystemCode", "tblArten", "tblArten.ID_Art=" & strParent, 0, Nothing, True), ""))
                strSystemCode = strSystemCode & "." & Arten_GetValue(Table, "ID_Art", ID_Bundesland)
              End If
          End Select
          Arten_SetValue(Table, "SystemCode", strSystemCode, ID_Bundesland)
          If sbSet.Length > 0 Then sbSet.Append(",")
          sbSet.Append("SystemCode='" & strSystemCode.Replace("'", "''") & "'")

        Case Else
          If sbSet.Length > 0 Then sbSet.Append(",")
          sbSet.Append(oColumn.ColumnName & "=")
          If Application.NetObjects.Access.IsColumnBoolean(oColumn, Application.NetObjects.Access.DBMS(_Database.Connection)) Then
            ' Unlike the Flag_Deleted case, the boolean text here is trimmed and lower-cased
            ' before matching, so "JA" and " true" both give 1.
            Select Case Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland).Trim.ToLower
              Case "1", "true", "ja", "on"
                sbSet.Append("1")
              Case Else
                sbSet.Append("0")
            End Select
          ElseIf Application.NetObjects.Access.IsColumnNumeric(oColumn) Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland).Replace(",", ".")) Then
              sbSet.Append(Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland).Replace(",", "."))
            Else
              sbSet.Append("NULL")
            End If
          ElseIf Application.NetObjects.Access.IsColumnGUID(oColumn) Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland)) Then
              sbSet.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland), DataBase.Connection, ",", True))
            Else
              sbSet.Append("NULL")
            End If
          Else
            Select Case Application.NetObjects.Access.DBMS(DataBase.Connection)
              Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                If NORNERIO.MultiBaseCS.Tables.clsFunctions.IsUnicodeField(Arten_Table(Table).TableName, oColumn.ColumnName) Then
                  sbSet.Append("N'" & Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland).Trim.Replace("'", "''") & "'")
                Else
                  sbSet.Append("'" & Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland).Trim.Replace("'", "''") & "'")
                End If
              Case Else
                sbSet.Append("'" & Arten_GetValue(Table, oColumn.ColumnName, ID_Bundesland).Trim.Replace("'", "''") & "'")
            End Select
          End If
      End Select
    Next

    ' The WHERE clause compares the key field with strKey. This relies on the key having been
    ' captured during the column walk.
    strSQL = "UPDATE " & Arten_Table(Table).TableName & " SET " & sbSet.ToString & " WHERE " & Arten_Table(Table).KeyFieldName & "=" & strKey
    If Application.NetObjects.Access.Execute(DataBase.Connection, strSQL, 0, Nothing, True) > 0 Then
      ' After a successful update, the per-state memo table points the editor at _ID_Art. The
      ' other tables use the key converted to an integer.
      If Table = eArtenTables.ArtenMemoDataBundesland Then Arten_SetItem(_ID_Art) Else Arten_SetItem(CInt(strKey))
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Deletion needs a nonzero, editable species. It also needs the species to have no child rows in
  ''' tblArten, apart from children listed as ID_Art_Old in a tblDeletedArten row with
  ''' Flag_Deleted=0.
  ''' </summary>
  Public Function Arten_CanDelete(oData As clsArtNodeData) As Boolean
    If oData.ID_Art = 0 Then Return False
    If Not Arten_CanEdit(oData, False) Then Return False
    ' Example: species 7 has children 20 and 21, and only 20 appears in such a tblDeletedArten
    ' row. The count is 1, so the method returns False.
    If Application.NetObjects.Access.DCount(DataBase.Connection, "*", "tblArten", "tblArten.ID_Parent=" & oData.ID_Art & " AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)", 0, Nothing, True) > 0 Then Return False
    Return True
  End Function

End Class
