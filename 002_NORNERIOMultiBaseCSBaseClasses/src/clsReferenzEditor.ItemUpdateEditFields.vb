' Builds and runs a SQL UPDATE for the record open in the editor, and works out which edit fields
' to show for the current table. Item_Store_Update walks the columns of List_DataTable and reads
' each value through Item_GetValue. It turns each value into a "column=value" assignment, with
' special handling for flag columns, joined display columns and the key column, whose value
' becomes the WHERE condition. Get_EditFields walks List_Table.Fields and maps each one to a
' udtEditField: first by name for the flag, module, key, GUID and version columns, then by .NET
' data type for the rest. The UPDATE names List_Table.TableName but takes its columns from
' List_DataTable, so both must describe the same table.
Option Strict Off
Option Explicit On

Imports System.Text
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsReferenzEditor


#Region "Member"

#Region "Item Methods"

    ''' <summary>
    '''   Aktualisiert den aktuellen Datensatz mit den Daten aus den Editoren ...
    ''' </summary>
    ''' <returns>True, wenn der Datensatz gespeichert wurde!</returns>
    Private Function Item_Store_Update() As Boolean
        'ID_Value ermitteln ...
        Dim l_ID_Value As String
        ' Filled only when the key column holds a number or a valid GUID; it is appended as-is
        ' after "=" in the WHERE clause.
        l_ID_Value = ""

        ' Collects the comma-separated assignments; a comma is added before an item only when the
        ' builder already holds text.
        Dim l_SQL As New StringBuilder
        For Each l_column As DataColumn In List_DataTable.Columns
            ' Both the column name and each Case label are lower-cased, so the match ignores case
            ' and surrounding blanks.
            Select Case l_column.ColumnName.Trim.ToLower
                ' Appends nothing, so this column is never written back.
                Case "WKTText".ToLower
                    'Skip this Field
                    'Diese Felder sind nur informativ, daher müssen Sie auch nicht gespeichert werden!
                Case "LRT_Bezeichnung".ToLower, "LRT_CodeFFH".ToLower
                    ' Nothing is appended for these columns whichever way the join helper answers;
                    ' Continue For only moves to the next column sooner.
                    If Me.List_AddJoinFieldLRTNamen(List_Table) = True Then
                        Continue For
                    End If
                Case "Art_Deutsch".ToLower, "Art_Wissenschaftlich".ToLower
                    If Me.List_AddJoinFieldArtenNamen(List_Table) = True Then
                        Continue For
                    End If
                ' Unlike the two name columns above, Autor is written as a quoted text value when
                ' the join helper returns False.
                Case "Autor".ToLower
                    If Me.List_AddJoinFieldArtenNamen(List_Table) = True Then
                        Continue For
                    Else
                        If l_SQL.Length > 0 Then l_SQL.Append(",")
                        l_SQL.Append(l_column.ColumnName & "=")
                        'Achtung DBMS angleichen
                        Select Case Me.Application.NetObjects.Access.DBMS(DataBase.Connection)
                            ' On SQL Server and SQL Server Compact, columns that the table
                            ' definition marks as Unicode get the N prefix; other DBMS get plain
                            ' quotes. Embedded single quotes are doubled, so "d'Or" becomes
                            ' 'd''Or'.
                            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                                If Tables.clsFunctions.IsUnicodeField(List_Table.TableName, l_column.ColumnName) Then
                                    l_SQL.Append("N'" & Item_GetValue(l_column.ColumnName).Trim.Replace("'", "''") & "'")
                                Else
                                    l_SQL.Append("'" & Item_GetValue(l_column.ColumnName).Trim.Replace("'", "''") & "'")
                                End If
                            Case Else
                                l_SQL.Append("'" & Item_GetValue(l_column.ColumnName).Trim.Replace("'", "''") & "'")
                        End Select
                    End If
                ' Only tblArten takes the editor's value; every other table always gets
                ' Flag_Visible=1 on save.
                Case "Flag_Visible".ToLower
                    Select Case Me.List_Table.Table
                        Case clsTables.eTables.tblArten
                            'Für die Artendaten ist dieses Flag die Synconisation der Flag_Visible Werte der Arten! 
                            If l_SQL.Length > 0 Then l_SQL.Append(",")
                            Dim l_value As String = Me.Item_GetValue(l_column.ColumnName)
                            ' The value is matched exactly as read, with no Trim or ToLower, so
                            ' "ja" gives 1 but "Ja" gives 0.
                            Select Case l_value
                                Case "1", "true", "ja", "on"
                                    l_SQL.Append("Flag_Visible=1")
                                Case Else
                                    l_SQL.Append("Flag_Visible=0")
                            End Select
                        Case Else
                            If l_SQL.Length > 0 Then l_SQL.Append(",")
                            l_SQL.Append("Flag_Visible=1")
                    End Select
                ' The key column adds no assignment; its value is only captured for the WHERE
                ' clause. A GUID key is passed through FormatGUID for this connection, and a key
                ' of any other type leaves l_ID_Value empty.
                Case List_Table.KeyFieldName.Trim.ToLower
                    If Me.Application.NetObjects.Access.IsColumnNumeric(l_column) Then
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Item_GetValue(l_column.ColumnName)) Then l_ID_Value = Item_GetValue(l_column.ColumnName)
                    ElseIf Me.Application.NetObjects.Access.IsColumnGUID(l_column) Then
                        If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Item_GetValue(l_column.ColumnName)) Then l_ID_Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Item_GetValue(l_column.ColumnName), DataBase.Connection, ",", True)
                    Else
                        'Nichts unternehmen!
                    End If
                ' Every save resets Flag_Sync to 0, whatever the editor shows.
                Case "Flag_Sync".ToLower
                    'Alles synch
                    If l_SQL.Length > 0 Then l_SQL.Append(",")
                    l_SQL.Append("Flag_Sync=0")
                Case "Flag_Deleted".ToLower
                    ' Reference tables store the editor's value, matched exactly as with
                    ' Flag_Visible; all other tables always write 0.
                    If List_Table.IsReferenzDBTable Then
                        'Das Flag wird bei Referenzdaten NIE verändert, wenn manuell das Flag gesetz wurde, dann wird der Datensatz 
                        'an die MDF bereitgestell zum Löschen für die Server Tabelle   
                        If l_SQL.Length > 0 Then l_SQL.Append(",")
                        Dim l_value As String = Me.Item_GetValue(l_column.ColumnName)
                        Select Case l_value
                            Case "1", "true", "ja", "on"
                                l_SQL.Append("Flag_Deleted=1")
                            Case Else
                                l_SQL.Append("Flag_Deleted=0")
                        End Select
                    Else
                        If l_SQL.Length > 0 Then l_SQL.Append(",")
                        l_SQL.Append("Flag_Deleted=0")
                    End If
                ' All remaining columns are typed from the column metadata, checked in this order:
                ' boolean, numeric, GUID, then text.
                Case Else
                    If l_SQL.Length > 0 Then l_SQL.Append(",")
                    l_SQL.Append(l_column.ColumnName & "=")
                    ' The value is trimmed and lower-cased first, so "True", " JA" and "on" all
                    ' give 1; empty or any other text gives 0.
                    If Me.Application.NetObjects.Access.IsColumnBoolean(l_column, Me.Application.NetObjects.Access.DBMS(_Database.Connection)) Then
                        'Boolean
                        Select Case Me.Item_GetValue(l_column.ColumnName).Trim.ToLower
                            Case "1", "true", "ja", "on"
                                l_SQL.Append("1")
                            Case Else
                                l_SQL.Append("0")
                        End Select
                    ElseIf Me.Application.NetObjects.Access.IsColumnNumeric(l_column) Then
                        'Zahl 
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Item_GetValue(l_column.ColumnName).Replace(",", ".")) Then
                            l_SQL.Append(Item_GetValue(l_column.ColumnName).Replace(",", "."))
                        Else
                            l_SQL.Append("NULL")
                        End If
                    ElseIf Me.Application.NetObjects.Access.IsColumnGUID(l_column) Then
                        'GUID 
                        If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Item_GetValue(l_column.ColumnName)) Then
                            l_SQL.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Item_GetValue(l_column.ColumnName), DataBase.Connection, ",", True))
                        Else
                            l_SQL.Append("NULL")
                        End If
                    Else
                        'Text
                        Select Case Me.Application.NetObjects.Access.DBMS(DataBase.Connection)
                            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                                If Tables.clsFunctions.IsUnicodeField(List_Table.TableName, l_column.ColumnName) Then
                                    l_SQL.Append("N'" & Item_GetValue(l_column.ColumnName).Trim.Replace("'", "''") & "'")
                                Else
                                    l_SQL.Append("'" & Item_GetValue(l_column.ColumnName).Trim.Replace("'", "''") & "'")
                                End If
                            Case Else
                                l_SQL.Append("'" & Item_GetValue(l_column.ColumnName).Trim.Replace("'", "''") & "'")
                        End Select
                    End If
            End Select
        Next

        ' If no assignment was gathered there is nothing to update, and this counts as a
        ' successful save.
        If l_SQL.Length = 0 Then Return True

        ' The result has the form UPDATE tbl SET a=1,b='x' WHERE key=42.
        Dim l_SQLStat As String = "UPDATE " & List_Table.TableName & " SET " & l_SQL.ToString & " WHERE " & List_Table.KeyFieldName & "=" & l_ID_Value

        ' A result greater than zero from Execute counts as stored.
        If Application.NetObjects.Access.Execute(DataBase.Connection, l_SQLStat, 0, Nothing, True) > 0 Then
            ' CInt needs a numeric key. After a successful update with a numeric key the
            ' editor is set to the stored record.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(l_ID_Value) Then Do_SetItem(CInt(l_ID_Value))
            Return True
        Else
            ' On failure the editor is not moved to any record.
            Return False
        End If

    End Function


#End Region

    ''' <summary>
    ''' Fields matched by name in the first Select either add a fixed entry and skip the type
    ''' mapping, or are skipped outright. Only fields that fall through reach the type-based mapping
    ''' below.
    ''' </summary>
    Private Function Get_EditFields() As List(Of udtEditField)
        Dim l_EditFields As New List(Of udtEditField)
        Dim l_EditField As udtEditField

        ' Walks the fields by index in table order, so the returned list keeps the table's column
        ' order.
        For l_Index As Integer = 0 To Me.List_Table.Fields.Count - 1
            Select Case Me.List_Table.Fields.Field(l_Index).FieldName.Trim.ToLower
                ' Flag_1 adds one editable entry named Kategorie, while Flag_2 to Flag_7 add none,
                ' so these seven columns give a single entry.
                Case "Flag_1".ToLower
                    l_EditField = New udtEditField
                    l_EditField.EditFieldName = "Kategorie"
                    l_EditField.EditFieldType = eEditFieldType.nFlagKategorie
                    l_EditField.CanEdit = True
                    l_EditFields.Add(l_EditField)
                    Continue For
                Case "Flag_2".ToLower, "Flag_3".ToLower, "Flag_4".ToLower, "Flag_5".ToLower, "Flag_6".ToLower, "Flag_7".ToLower
                    'Hier nichts machen mehr!
                    Continue For
                ' Likewise, Modul_1 adds one entry named Modul, and Modul_2 to Modul_15 add none.
                Case "Modul_1".ToLower
                    l_EditField = New udtEditField
                    l_EditField.EditFieldName = "Modul"
                    l_EditField.EditFieldType = eEditFieldType.nFlagModul
                    l_EditField.CanEdit = True
                    l_EditFields.Add(l_EditField)
                    Continue For
                Case "Modul_2".ToLower, "Modul_3".ToLower, "Modul_4".ToLower, "Modul_5".ToLower, "Modul_6".ToLower, "Modul_7".ToLower
                    'Hier nichts mehr machen
                    Continue For
                Case "Modul_8".ToLower, "Modul_9".ToLower, "Modul_10".ToLower, "Modul_11".ToLower, "Modul_12".ToLower, "Modul_13".ToLower, "Modul_14".ToLower, "Modul_15".ToLower
                    'Hier nichts mehr machen
                    Continue For
                ' Case labels are tested in order, so a key or GUID field whose name equals one of
                ' the literal labels above is handled by that earlier case instead.
                Case List_Table.KeyFieldName.Trim.ToLower
                    l_EditField = New udtEditField
                    l_EditField.EditFieldName = Me.List_Table.Fields.Field(l_Index).FieldName
                    l_EditField.EditFieldType = eEditFieldType.nInteger
                    ' The key field is listed but read-only, typed nInteger whatever its actual
                    ' data type.
                    l_EditField.CanEdit = False
                    l_EditFields.Add(l_EditField)
                    Continue For
                Case List_Table.GUIDFieldName.Trim.ToLower
                    l_EditField = New udtEditField
                    l_EditField.EditFieldName = Me.List_Table.Fields.Field(l_Index).FieldName
                    l_EditField.EditFieldType = eEditFieldType.nGUID
                    ' The GUID field is listed but read-only.
                    l_EditField.CanEdit = False
                    l_EditFields.Add(l_EditField)
                    Continue For
                Case "ID_Version".ToLower
                    l_EditField = New udtEditField
                    l_EditField.EditFieldName = "ID_Version"
                    l_EditField.EditFieldType = eEditFieldType.nInteger
                    ' ID_Version is read-only here, like Flag_Sync below.
                    l_EditField.CanEdit = False
                    'Add 
                    l_EditFields.Add(l_EditField)
                    Continue For
                Case "Flag_Sync".ToLower
                    l_EditField = New udtEditField
                    l_EditField.EditFieldName = "Flag_Sync"
                    l_EditField.EditFieldType = eEditFieldType.nBoolean
                    l_EditField.CanEdit = False
                    'Add 
                    l_EditFields.Add(l_EditField)
                    Continue For
                Case "Flag_Deleted".ToLower
                    ' For reference tables there is no Continue For, so Flag_Deleted falls through
                    ' and is mapped by its data type as an editable field.
                    If Me.List_Table.IsReferenzDBTable = False Then
                        'Nicht anzeigen
                        Continue For
                    End If
                Case "Flag_Visible".ToLower
                    'Wird automatisch aus übergeordneten Tabellen gefüllt ... 
                    Select Case Me.List_Table.Table
                        ' This empty case lets Flag_Visible fall through to the type mapping for
                        ' tblArten only; for every other table it is not shown.
                        Case clsTables.eTables.tblArten
                        Case Else
                            Continue For
                    End Select
            End Select

            ' Matches the full .NET type name in lower case. Types not listed here, for example
            ' System.DateTime, produce no entry at all.
            Select Case Me.List_Table.Fields.Field(l_Index).DataType.FullName.Trim.ToLower
                Case "System.Double".ToLower
                    l_EditField = New udtEditField
                    l_EditField.EditFieldName = Me.List_Table.Fields.Field(l_Index).FieldName
                    l_EditField.EditFieldType = eEditFieldType.nDouble
                    l_EditField.CanEdit = True
                    l_EditFields.Add(l_EditField)

                Case "System.Guid".ToLower
                    l_EditField = New udtEditField
                    l_EditField.EditFieldName = Me.List_Table.Fields.Field(l_Index).FieldName
                    l_EditField.EditFieldType = eEditFieldType.nGUID
                    l_EditField.CanEdit = True
                    l_EditFields.Add(l_EditField)

                Case "System.Int32".ToLower, "System.Int16".ToLower, "System.Int64".ToLower, "system.int".ToLower
                    l_EditField = New udtEditField
                    l_EditField.EditFieldName = Me.List_Table.Fields.Field(l_Index).FieldName
                    l_EditField.EditFieldType = eEditFieldType.nInteger
                    l_EditField.CanEdit = True
                    l_EditFields.Add(l_EditField)

                Case "System.Boolean".ToLower
                    l_EditField = New udtEditField
                    l_EditField.EditFieldName = Me.List_Table.Fields.Field(l_Index).FieldName
                    l_EditField.EditFieldType = eEditFieldType.nBoolean
                    l_EditField.CanEdit = True
                    l_EditFields.Add(l_EditField)

                Case "System.String".ToLower
                    ' A string field with length 0 becomes a multi-line memo editor; any other
                    ' length gives a single-line text editor.
                    If Me.List_Table.Fields.Field(l_Index).FieldLength = 0 Then
                        'Ein Memo Feld ... 
                        l_EditField = New udtEditField
                        l_EditField.EditFieldName = Me.List_Table.Fields.Field(l_Index).FieldName
                        l_EditField.EditFieldType = eEditFieldType.nMemo
                        l_EditField.CanEdit = True
                        l_EditFields.Add(l_EditField)
                    Else
                        'Ein Text Feld ...      
                        l_EditField = New udtEditField
                        l_EditField.EditFieldName = Me.List_Table.Fields.Field(l_Index).FieldName
                        l_EditField.EditFieldType = eEditFieldType.nText
                        l_EditField.CanEdit = True
                        l_EditFields.Add(l_EditField)

                    End If
            End Select
        Next

        Return l_EditFields
    End Function

#Region "Properties"
    ''' <summary>
    ''' Values are fixed explicitly from 1 to 8, so 0 is not a defined member.
    ''' </summary>
    Public Enum eEditFieldType
        nBoolean = 1
        nInteger = 2
        nDouble = 3
        nText = 4
        nMemo = 5
        nFlagKategorie = 6
        nFlagModul = 7
        nGUID = 8
    End Enum

    ''' <summary>
    ''' One entry per editor: the field name or a group label such as Kategorie, the editor kind,
    ''' and whether the user may change it.
    ''' </summary>
    Public Structure udtEditField
        Dim EditFieldName As String
        Dim EditFieldType As eEditFieldType
        Dim CanEdit As Boolean
    End Structure

#End Region

#End Region

    Public Enum eArtenTables
        ArtData = 1
        ArtenMemoData = 2
        ArtenDetailTyp = 3
        ArtenDetailReferenz = 4
        ArtenPhaenogrammTyp = 5
        ArtenRegion = 6
        ArtenRegionTyp = 7
        ArtenDetails = 8
        ArtenSecundum = 9
        ArtenTyp = 10
        ArtenMapping = 11
        ArtenMemoDataBundesland = 12
        Arten = 13
    End Enum

End Class
