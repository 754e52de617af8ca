' Loads tblInvalidRefListItems once into a cached DataSet and answers questions about which
' reference-list items (picked by table and item ID) are restricted for a category, group, species
' and Bundesland. Every public check runs DataTable.Select against those cached rows, so edits
' made in the database are seen only after Refresh discards the cache. GetItemUpdateWhereClause
' turns an item's restriction rows into SQL filter text. HasItemInvalidProperties only tests
' whether such rows exist. IsItemValid checks one item against a concrete context and produces a
' German error message. GetInvalidItems lists every restricted item ID of a table for a context.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Public Class clsInvalidRefListItems
    Private _App As clsApplication
    Private _Dataset As DataSet = Nothing

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property
    Private ReadOnly Property DataTable As DataTable
        Get
            ' Lazy load: the first read after construction or Refresh queries the whole table, so
            ' _App must be set by then; only Tables(0) is used.
            If _Dataset Is Nothing Then _Dataset = _App.Database.GetDataset("SELECT * FROM tblInvalidRefListItems")
            Return _Dataset.Tables(0)
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

    ''' <summary>
    ''' Disposes and clears the cache so the next DataTable access reloads all rows from the
    ''' database.
    ''' </summary>
    Public Sub Refresh()
        If _Dataset IsNot Nothing Then
            _Dataset.Dispose()
        End If
        _Dataset = Nothing
    End Sub

    ''' <summary>
    ''' Returns "" when the item has no restriction rows. Otherwise it joins one group per row with
    ''' AND. Example: a row with ID_Kategorie=3 and ID_Valid_Art=17 gives "(NOT ID_Art IN (SELECT
    ''' ID_Art FROM tblArten WHERE (ID_Kategorie=3) AND NOT ID_Art=17))".
    ''' </summary>
    Public Function GetItemUpdateWhereClause(ByVal Table As eTables, ByVal ID_Item As Integer) As String
        Dim sbSql As New System.Text.StringBuilder
        Dim sb1 As New System.Text.StringBuilder
        Dim sb2 As New System.Text.StringBuilder
        Dim aRows As DataRow()

        ' The same table-plus-item filter is used by HasItemInvalidProperties; the enum value is
        ' compared against the numeric ID_RefListTable column.
        sbSql.Append("ID_RefListTable=" & Table & " AND ")
        sbSql.Append("ID_RefListItem=" & ID_Item)
        aRows = DataTable.Select(sbSql.ToString)
        If aRows.Length = 0 Then
            Return ""
        Else
            ' sbSql is reused from here on to collect the output clause instead of the filter.
            sbSql.Clear()
            For Each _Row As DataRow In aRows
                sb1.Clear()
                sb2.Clear()

                ' Category, group and species keys are AND-joined, so the subquery covers every
                ' species matching all keys the row sets.
                If NZ(_Row("ID_Kategorie"), 0) > 0 Then sb2.Append("ID_Kategorie=" & NZ(_Row("ID_Kategorie"), 0))

                If NZ(_Row("ID_Gruppe"), 0) > 0 Then
                    If sb2.Length > 0 Then sb2.Append(" AND ")
                    sb2.Append("ID_Gruppe=" & NZ(_Row("ID_Gruppe"), 0))
                End If

                If NZ(_Row("ID_Art"), 0) > 0 Then
                    If sb2.Length > 0 Then sb2.Append(" AND ")
                    sb2.Append("ID_Art=" & NZ(_Row("ID_Art"), 0))
                End If

                ' The subquery picks the species restricted by this row, and the outer NOT IN
                ' keeps only records whose species lies outside them.
                sb1.Append("NOT ID_Art IN (SELECT ID_Art FROM tblArten WHERE (" & sb2.ToString & ")")
                ' sb2 is emptied so it can collect this row's exemptions.
                sb2.Clear()

                ' ID_Valid_Gruppe and ID_Valid_Art carve species back out of the restricted set,
                ' so those species stay allowed even when they match the keys above.
                If NZ(_Row("ID_Valid_Gruppe"), 0) > 0 Then
                    If sb2.Length > 0 Then sb2.Append(" AND ")
                    sb2.Append("NOT ID_Gruppe=" & NZ(_Row("ID_Valid_Gruppe"), 0))
                End If

                If NZ(_Row("ID_Valid_Art"), 0) > 0 Then
                    If sb2.Length > 0 Then sb2.Append(" AND ")
                    sb2.Append("NOT ID_Art=" & NZ(_Row("ID_Valid_Art"), 0))
                End If
                ' The exemptions are added inside the subquery only when the row sets at least
                ' one; otherwise the subquery is just the key condition.
                If sb2.Length > 0 Then sb1.Append(" AND " & sb2.ToString)
                ' Closes the subquery opened above, before the row's group is wrapped in its own
                ' parentheses.
                sb1.Append(")")
                ' With several rows, a record matches when its species lies outside every
                ' row's restricted set.
                If sbSql.Length > 0 Then sbSql.Append(" AND ")
                sbSql.Append("(" & sb1.ToString & ")")
            Next
            Return sbSql.ToString
        End If
    End Function


    ''' <summary>
    ''' True as soon as any restriction row exists for the item, whatever the category, group,
    ''' species or Bundesland; no context is checked.
    ''' </summary>
    Public Function HasItemInvalidProperties(ByVal Table As eTables, ByVal ID_Item As Integer) As Boolean
        Dim sbSql As New System.Text.StringBuilder
        Dim aRows As DataRow()

        sbSql.Append("ID_RefListTable=" & Table & " AND ")
        sbSql.Append("ID_RefListItem=" & ID_Item)
        aRows = DataTable.Select(sbSql.ToString)
        If aRows.Length > 0 Then Return True Else Return False
    End Function

    ''' <summary>
    ''' A row applies when table, item and category match and its group, species and Bundesland
    ''' either match or are 0, which acts as a wildcard. With no applying row the item is valid. A
    ''' row exempting the given group or species makes it valid at once: with ID_Gruppe=5 and a row
    ''' whose ID_Valid_Gruppe is 5, the result is True. A zero category returns False without
    ''' setting ErrorMsg.
    ''' </summary>
    Public Function IsItemValid(ByVal Table As eTables, ByVal ID_Item As Integer, ByVal ID_Kategorie As Integer, ByVal ID_Gruppe As Integer, ByVal ID_Art As Integer, ByVal Bundesland As eBundeslaender, ByRef ErrorMsg As String) As Boolean
        Dim sbSql As New System.Text.StringBuilder
        Dim aRows As DataRow()
        Dim Value As String = ""
        Dim TableName As String = ""

        If ID_Kategorie = 0 Then
            Return False
        Else
            sbSql.Append("ID_RefListTable=" & Table & " AND ")
            sbSql.Append("ID_RefListItem=" & ID_Item & " AND ")
            sbSql.Append("ID_Kategorie=" & ID_Kategorie & " AND ")
            sbSql.Append("(ID_Gruppe=" & ID_Gruppe & " OR ID_Gruppe=0) AND ")
            sbSql.Append("(ID_Art=" & ID_Art & " OR ID_Art=0) AND ")
            sbSql.Append("(Bundesland=" & Bundesland & " OR Bundesland=0)")
            aRows = DataTable.Select(sbSql.ToString)
            If aRows.Length = 0 Then
                Return True
            Else
                ' ErrorMsg is overwritten on each pass, so the description of the last applying
                ' row is the one kept.
                For Each _Row As DataRow In aRows
                    If ID_Gruppe > 0 AndAlso NZ(_Row("ID_Valid_Gruppe"), 0) = ID_Gruppe Then Return True
                    If ID_Art > 0 AndAlso NZ(_Row("ID_Valid_Art"), 0) = ID_Art Then Return True
                    ErrorMsg = NZ(_Row("ErrorDescription"), "")
                Next
                ' With no stored description, a fallback message is built from the item's German
                ' display value, looked up in MemoryData by item ID.
                If ErrorMsg.Trim = "" Then
                    Select Case Table
                        Case eTables.tblHabitat
                            Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Habitat, CStr(ID_Item), clsEnums.eSprache.German)
                            TableName = "Habitat"
                        Case eTables.tblVerhalten
                            Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Verhalten, CStr(ID_Item), clsEnums.eSprache.German)
                            TableName = "Verhalten"
                        Case eTables.tblNachweistyp
                            Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweistyp, CStr(ID_Item), clsEnums.eSprache.German)
                            TableName = "Nachweistyp"
                        Case eTables.tblReproduktion
                            Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Reproduktion, CStr(ID_Item), clsEnums.eSprache.German)
                            TableName = "Reproduktion"
                        Case eTables.tblEinheiten
                            Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Einheit, CStr(ID_Item), clsEnums.eSprache.German)
                            TableName = "Einheit"
                        Case eTables.tblAlter
                            Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Alter, CStr(ID_Item), clsEnums.eSprache.German)
                            TableName = "Alter"
                        ' No TableName is set here, so the message at the end omits the field
                        ' name.
                        Case eTables.tblUserRefList
                            Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(ID_Item), clsEnums.eSprache.German)
                        Case Else
                            ' Other tables get a message naming the table from clsTables; ErrorMsg
                            ' is then non-empty, so the fallback below is skipped.
                            Dim oTables As New clsTables
                            ErrorMsg = oTables.Table(Table).TableName
                            ErrorMsg = "Der ausgewählte Wert aus der Tabelle " & ErrorMsg & " ist für diese Art nicht gültig."
                    End Select
                    If ErrorMsg.Trim = "" Then
                        If TableName.Trim <> "" Then
                            ErrorMsg = "Der Wert »" & Value & "« im Feld »" & TableName & "« ist für diese Art nicht gültig."
                        Else
                            ErrorMsg = "Der Wert »" & Value & "« ist für diese Art nicht gültig."
                        End If
                    End If
                End If
                ' Reached only when no row exempted the context, with or without a message.
                Return False
            End If
        End If
    End Function
    ''' <summary>
    ''' Collects the IDs of all items in the table that are restricted for the given context and not
    ''' exempted by any applying row. The row matching is the same as in IsItemValid, but it is not
    ''' narrowed to one item.
    ''' </summary>
    Public Function GetInvalidItems(ByVal Table As eTables, ByVal ID_Kategorie As Integer, ByVal ID_Gruppe As Integer, ByVal ID_Art As Integer, ByVal Bundesland As eBundeslaender) As List(Of Integer)
        Dim lstValids As New List(Of Integer)
        Dim lstInvalids As New List(Of Integer)
        Dim sbSql As New System.Text.StringBuilder
        Dim aRows As DataRow()

        ' A known species supplies a missing category or group from ArtData, so callers may pass
        ' only ID_Art.
        If ID_Art > 0 And ID_Kategorie = 0 Then ID_Kategorie = _App.NetObjects.ArtData(ID_Art).ID_Kategorie
        If ID_Art > 0 And ID_Gruppe = 0 Then ID_Gruppe = _App.NetObjects.ArtData(ID_Art).ID_Gruppe

        ' Without a category no row can apply, so an empty list is returned.
        If ID_Kategorie = 0 Then
            Return lstInvalids
        Else
            sbSql.Append("ID_RefListTable=" & Table & " AND ")
            sbSql.Append("ID_Kategorie=" & ID_Kategorie & " AND ")
            sbSql.Append("(ID_Gruppe=" & ID_Gruppe & " OR ID_Gruppe=0) AND ")
            sbSql.Append("(ID_Art=" & ID_Art & " OR ID_Art=0) AND ")
            sbSql.Append("(Bundesland=" & Bundesland & " OR Bundesland=0)")
            aRows = DataTable.Select(sbSql.ToString)
            If aRows.Length = 0 Then
                Return lstInvalids
            Else
                For Each _Row As DataRow In aRows
                    ' Rows whose ID_RefListItem is not numeric are skipped, because the IDs are
                    ' gathered into integer lists.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(_Row("ID_RefListItem"), "")) = False Then Continue For
                    ' The group exemption is checked before the species exemption; a row matching
                    ' either counts its item as valid.
                    If ID_Gruppe > 0 And NZ(_Row("ID_Valid_Gruppe"), 0) = ID_Gruppe Then
                        If Not lstValids.Contains(NZ(_Row("ID_RefListItem"), "")) Then lstValids.Add(NZ(_Row("ID_RefListItem"), ""))
                    ElseIf ID_Art > 0 And NZ(_Row("ID_Valid_Art"), 0) = ID_Art Then
                        If Not lstValids.Contains(NZ(_Row("ID_RefListItem"), "")) Then lstValids.Add(NZ(_Row("ID_RefListItem"), ""))
                    Else
                        If Not lstInvalids.Contains(NZ(_Row("ID_RefListItem"), "")) Then lstInvalids.Add(NZ(_Row("ID_RefListItem"), ""))
                    End If
                Next
                ' An item made valid by any row is dropped, even if another row restricts it.
                ' Example: item 7 has a row exempting group 5 and a row without exemptions; with
                ' ID_Gruppe=5 it is not returned.
                For Each _ID_Valid As Integer In lstValids
                    If lstInvalids.Contains(_ID_Valid) Then lstInvalids.Remove(_ID_Valid)
                Next
                Return lstInvalids
            End If
        End If
    End Function

End Class
