' Reads which rows of the reference tables are not yet synchronised (Flag_Sync null or 0), builds
' dotted system codes for taxa, passes send, reset and update requests to Referenz, and reports
' names shared by several taxa. After each Referenz call succeeds, the Do_ methods clear the lists
' and the species data. GetValidParents reads the parent chain from _DataTable_Arten, so
' SetDataTableArten must fill that table first. Do_CheckNamen works alone: it queries tblArten
' itself and returns a new DataTable of duplicate names. With Option Strict Off, lookup results
' are converted to Integer or String without explicit casts.
Option Strict Off
Option Explicit On

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports System.Data.OleDb
Imports System.Text
Imports NORNERIO.Standard.RessourcenFiles


Partial Public Class clsReferenzEditor

 ''' <summary>
 ''' Returns the key values of unsynchronised rows in ascending order. The result is an empty list,
 ''' never Nothing, when the query returns no DataSet or no rows.
 ''' </summary>
 Public Function DataBase_GetSyncIDValues(ByVal TableName As String, ByVal IDFieldName As String, Optional ByVal WhereClause As String = "") As List(Of Integer)

  Dim IDList As New List(Of Integer)
  Dim DS As DataSet
  Dim SQL As String

  If WhereClause.Trim = "" Then
   SQL = "SELECT " & IDFieldName & " AS " & IDFieldName & " FROM " & TableName & " WHERE Flag_Sync IS NULL OR Flag_Sync=0 ORDER BY " & IDFieldName & " ASC"
  Else
   ' The extra clause is wrapped in parentheses so that an OR inside it cannot get around the
   ' Flag_Sync condition.
   SQL = "SELECT " & IDFieldName & " AS " & IDFieldName & " FROM " & TableName & " WHERE (Flag_Sync IS NULL OR Flag_Sync=0) AND (" & WhereClause & ") ORDER BY " & IDFieldName & " ASC"
  End If

  DS = Application.NetObjects.Access.GetDataSet(DataBase.Connection, SQL, 0, False, Nothing, True, 0)
  If DS Is Nothing Then Return IDList
  If DS.Tables(0).Rows.Count = 0 Then Return IDList

  For Each oRow As DataRow In DS.Tables(0).Rows
   IDList.Add(NZ(oRow.Item(IDFieldName), 0))
  Next

  Return IDList

 End Function

 ''' <summary>
 ''' Uses the same filter as DataBase_GetSyncIDValues but returns every column. It returns Nothing
 ''' when no DataSet comes back.
 ''' </summary>
 Public Function DataBase_GetSyncValues(ByVal TableName As String, ByVal IDFieldName As String, Optional ByVal WhereClause As String = "") As DataSet

  Dim IDList As New List(Of Integer)
  Dim DS As DataSet
  Dim SQL As String

  If WhereClause.Trim = "" Then
   SQL = "SELECT * FROM " & TableName & " WHERE Flag_Sync IS NULL OR Flag_Sync=0 ORDER BY " & IDFieldName & " ASC"
  Else
   SQL = "SELECT * FROM " & TableName & " WHERE (Flag_Sync IS NULL OR Flag_Sync=0) AND (" & WhereClause & ") ORDER BY " & IDFieldName & " ASC"
  End If

  DS = Application.NetObjects.Access.GetDataSet(DataBase.Connection, SQL, 0, False, Nothing, True, 0)
  If DS Is Nothing Then Return Nothing

  Return DS

 End Function

 ''' <summary>
 ''' Builds one summary object for each reference table, or only for the table whose name matches
 ''' TableName ignoring case and surrounding spaces. A blank TableName selects all reference tables.
 ''' </summary>
 Private Function DataBase_GetChangedData(Optional ByVal TableName As String = "") As List(Of clsReferenzTableData)

  Dim oData As List(Of clsReferenzTableData) = Nothing
  Dim oReferenzTableData As clsReferenzTableData
  Dim oTables As New NORNERIO.MultiBaseCS.Tables.clsTables

  oData = New List(Of clsReferenzTableData)

  For i As Integer = 0 To oTables.Count - 1

   If oTables.Table(i).IsReferenzDBTable = False Then Continue For
   If TableName.Trim <> "" AndAlso TableName.Trim.ToLower <> oTables.Table(i).TableName.Trim.ToLower Then Continue For

   oReferenzTableData = New clsReferenzTableData
   With oReferenzTableData
    .Connection = DataBase.Connection
    .IDFieldName = oTables.Table(i).KeyFieldName
    .TableName = oTables.Table(i).TableName
    .TableCaption = oTables.Table(i).Caption
    ' Each summary starts from version 0 and ID 0.
    .LastIDVersion = 0
    .LastIDValue = 0

    ' The unsynchronised rows are counted only when the table exists in the database. Otherwise
    ' CountNewItems keeps the default of clsReferenzTableData.
    If Application.NetObjects.Access.ExistTable(DataBase.Connection, oTables.Table(i).TableName) Then
     .CountNewItems = Application.NetObjects.Access.DCount(DataBase.Connection, "*", oTables.Table(i).TableName, "Flag_Sync IS NULL OR Flag_Sync=0")
    End If

    ' UpdateFlagVisible is set to False as soon as Flag_Visible is found among the editable
    ' fields, matched ignoring case. The loop stops at the first match.
    For Each sField As String In oTables.Table(i).EditableFields
     Select Case sField.Trim.ToLower
      Case "Flag_Visible".ToLower
       .UpdateFlagVisible = False
       Exit For
     End Select
    Next

   End With
   oData.Add(oReferenzTableData)

  Next

  Return oData

 End Function

 Public Sub List_ResetDataTable()
  _DataSet = Nothing
 End Sub

#Region "Artentabelle"

 ''' <summary>
 ''' Builds the code for the current _ID_Art, or returns an empty string when no species is set.
 ''' IDKategorie receives the ID_Parent value and IDGruppe the ID_TaxaStatus value. A value that is
 ''' not numeric leaves the variable at 0.
 ''' </summary>
 Public Function Arten_GetSystemCode() As String

  Dim sBuilder As New StringBuilder
  Dim IDKategorie As Integer = 0
  Dim IDGruppe As Integer = 0
  Dim SystemCode As String
  Dim str As String

  If _ID_Art = 0 Then
   Return ""
  End If

  str = Arten_GetValue(eArtenTables.ArtData, "ID_Parent", 20016)
  If IsNumber(str) Then
   IDKategorie = CInt(str)
  End If

  str = Arten_GetValue(eArtenTables.ArtData, "ID_TaxaStatus", 20016)
  If IsNumber(str) Then
   IDGruppe = CInt(str)
  End If

  'Systemcode der Art ermitteln
  SystemCode = NZ(Application.NetObjects.Access.DLookup(DataBase.Connection, "SystemCode", "tblArten", "ID_Art=" & IDKategorie, 0, Nothing, True), "")

  'Systemcode eines Synonyms immer vom Parent ermitteln
  If IDGruppe = 2 Then
   Return SystemCode
  End If

  sBuilder.Append(SystemCode)
  sBuilder.Append(".")
  sBuilder.Append(_ID_Art)

  Return sBuilder.ToString

 End Function

 Public Function Arten_GetSystemCode(ByVal oData As clsArtNodeData) As String

  Dim sBuilder As StringBuilder
  Dim str As String

  If oData.ID_Parent = 0 Then

   sBuilder = New StringBuilder
   sBuilder.Append(oData.ID_Kategorie & ".")
   sBuilder.Append(oData.ID_Gruppe & ".")
   sBuilder.Append("0.")
   sBuilder.Append(oData.ID_Art)

   Return sBuilder.ToString

  Else

   Select Case oData.ID_TaxaStatus
    Case clsEnums.eTaxaStatus.TaxaSynonym

     'Systemcode des Parents
     str = NZ(Application.NetObjects.Access.DLookup(DataBase.Connection, "SystemCode", "tblArten", "ID_Art=" & oData.ID_Parent, 0, DataBase.Transaction, True), "")
     Return str

    Case Else

     sBuilder = New StringBuilder

     'Systemcode des Parents
     str = NZ(Application.NetObjects.Access.DLookup(DataBase.Connection, "SystemCode", "tblArten", "ID_Art=" & oData.ID_Parent, 0, DataBase.Transaction, True), "")

     sBuilder.Append(str & ".")
     sBuilder.Append(oData.ID_Art)

     Return sBuilder.ToString

   End Select

  End If

 End Function

#End Region

 Public Function Get_BiotopName(ByVal ID_Biotop As Integer) As String
  Return Application.NetObjects.Access.DLookup(DataBase.Connection, "Biotop", "tblBiotop", "ID_Biotop=" & ID_Biotop, 0, Nothing, True)
 End Function

 Public Function Get_UserFieldName(ByVal ID_UF As Integer) As String
  Return Application.NetObjects.Access.DLookup(DataBase.Connection, "UserField", "tblUserFields", "ID_UF=" & ID_UF, 0, Nothing, True)
 End Function

#Region "Zugriff auf Referenzdatenmodul"

 ''' <summary>
 ''' Returns False without sending when IDValues is Nothing or Referenz.IsUser is False. Lists and
 ''' species data are cleared only after a successful send. The result is that of the following
 ''' update of the same table.
 ''' </summary>
 Public Function Do_SendData(ByVal TableName As String, ByVal IDFieldName As String, ByVal IDValues As List(Of Integer), ByVal ShowProgress As Boolean) As Boolean

  If IDValues Is Nothing Then Return False
  If Referenz.IsUser = False Then Return False

  'Progress merken
  Referenz.ShowProgress = ShowProgress

  'Daten übertragen
  If Referenz.DoSendData(TableName, IDFieldName, IDValues) = False Then Return False

  'Listen und Baumansichten deaktivieren
  List_ClearData()
  Arten_ClearData()

  Return Referenz.DoUpdateData(TableName, IDFieldName, Nothing, False)

 End Function

 ''' <summary>
 ''' Lists and species data are cleared only when the reset succeeds.
 ''' </summary>
 Public Function Do_ResetData(ByVal TableNames As List(Of String), Optional ByVal ShowProgress As Boolean = True) As Boolean

  'Progress merken
  Referenz.ShowProgress = ShowProgress

  'Tabellen zurücksetzen
  If Referenz.DoResetData(TableNames) = False Then Return False

  'Listen und Baumansichten deaktivieren
  List_ClearData()
  Arten_ClearData()

  Return True

 End Function

 ''' <summary>
 ''' Passes an empty table name to DoUpdateData.
 ''' </summary>
 Public Function Do_UpdateData(Optional ByVal ShowProgress As Boolean = True) As Boolean

  'Progress merken
  Referenz.ShowProgress = ShowProgress

  'Tabellen updaten
  If Referenz.DoUpdateData("", False) = False Then Return False

  'Listen und Baumansichten deaktivieren
  List_ClearData()
  Arten_ClearData()

  Return True

 End Function

#End Region

 ''' <summary>
 ''' Returns the ancestors of ID_Art, root first, without ID_Art itself. Example: 30→20, 20→10, 10→0
 ''' gives [10, 20]. The result is empty when the start row is missing, when any row names itself as
 ''' its parent, or when the chain leads back to ID_Art. A repeated ancestor ends the walk but keeps
 ''' the list.
 ''' </summary>
 Private Function GetValidParents(ByVal ID_Art As Integer) As List(Of Integer)

  Dim oList As New List(Of Integer)
  Dim ID_Parent As Integer = ID_Art
  Dim oRows() As DataRow

  Do

   'Zeile zur aktuellen Art finden (Parent)
   oRows = _DataTable_Arten.Select("ID_Art=" & ID_Parent)

   If oRows.Length = 0 Then Exit Do

   'Prüfen, ob es sich um die oberste Art handelt. Diese darf keinen Parent haben.
   If ID_Parent = NZ(oRows(0).Item("ID_Parent"), 0) Then
    oList.Clear()
    Exit Do
   End If

   'Parent ermitteln
   ID_Parent = NZ(oRows(0).Item("ID_Parent"), 0)

   'Prüfen, ob schon bekannt
   If ID_Parent = ID_Art Then
    oList.Clear()
    Exit Do
   End If

   'Nicht weiter suchen, wenn oberste Art erreicht.
   If ID_Parent = 0 Then Exit Do

   'Nicht weiter geben, falls Redundanz
   If oList.Contains(ID_Parent) = True Then Exit Do

   'Parent in die Liste einfügen
   oList.Insert(0, ID_Parent)

  Loop

  Return oList

 End Function

 ''' <summary>
 ''' Replaces _DataTable_Arten with the ID_Art and ID_Parent pairs of one category. The taxa are
 ''' further limited to one group when ID_Gruppe is greater than 0, and taxa listed in
 ''' tblDeletedArten are excluded. The old table is disposed before it is replaced.
 ''' </summary>
 Private Sub SetDataTableArten(ByVal ID_Kategorie As clsEnums.eKategorie, ByVal ID_Gruppe As Integer)

  Dim sBuilder As New StringBuilder

  'IDs der Arten ermitteln
  sBuilder.Append("ID_Kategorie=" & ID_Kategorie)
  If ID_Gruppe > 0 Then
   sBuilder.Append(" AND ID_Gruppe=" & ID_Gruppe)
  End If

  _DataTable_Arten?.Dispose()
  _DataTable_Arten = Nothing

  _DataTable_Arten = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT ID_Art AS ID_Art, ID_Parent AS ID_Parent FROM tblArten" _
                                                                                   & " WHERE " & sBuilder.ToString _
                                                                                   & " AND NOT ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten)", Application.Database.CommandTimeOut, False, DataBase.Transaction, False, 0).Tables(0)

 End Sub

 ''' <summary>
 ''' Returns one row for each name that two or more taxa share. Each row holds the name, the number
 ''' of taxa and their IDs in ascending order, separated by commas. The check runs over a category,
 ''' optionally one group, and optionally the subtree under the system code of ID_Art.
 ''' </summary>
 Public Function Do_CheckNamen(ByVal ID_Kategorie As clsEnums.eKategorie,
                               Optional ByVal ID_Gruppe As Integer = 0,
                               Optional ByVal ID_Art As Integer = 0) As DataTable

  Dim DS As DataSet
  Dim Access As New clsAccess
  Dim sBuilder As New StringBuilder
  Dim oList_Namen_ID As New SortedList(Of String, List(Of Integer))
  Dim oList_Namen_ID_Duplikate As New SortedList(Of String, List(Of Integer))
  Dim strTemp As String, strTemp_Alt1 As String, strTemp_Alt2 As String
  Dim oProgress As frmProgress = Nothing
  Dim SystemCode As String = ""
  Dim IDArtenTyp As Integer = 0
  Dim iDs As List(Of Integer)
  Dim oDataTable As DataTable = Nothing
  Dim oRow As DataRow = Nothing
  Dim oSortedList_Rank As New SortedList(Of Integer, Integer)

  oDataTable = New DataTable
  oDataTable.Columns.Add(New DataColumn("Name", System.Type.GetType("System.String")))
  oDataTable.Columns.Add(New DataColumn("Anzahl", System.Type.GetType("System.Int32")))
  oDataTable.Columns.Add(New DataColumn("ID_Art", System.Type.GetType("System.String")))

  'IDs der Arten ermitteln
  sBuilder.Clear()
  sBuilder.Append("ID_Kategorie=" & ID_Kategorie)
  If ID_Gruppe > 0 Then
   sBuilder.Append(" AND ID_Gruppe=" & ID_Gruppe)
  End If
  ' ID_Art only sets the subtree filter here. From the loop on it is overwritten with each row's
  ' ID.
  If ID_Art > 0 Then
   SystemCode = NZ(Access.DLookup(DataBase.Connection, "SystemCode", "tblArten", "ID_Art=" & ID_Art, Application.Database.CommandTimeOut, Nothing, Application.Database.OLEDBTransaction), "")
  End If

  If SystemCode.Trim <> "" Then
   ' Limits the check to taxa whose code equals the given species' code or starts with it followed
   ' by a dot, that is, this taxon and the ones below it.
   sBuilder.Append(" AND (Systemcode=" & FormatValue(SystemCode, True, True) & " OR Systemcode LIKE " & FormatValue(SystemCode & ".%", True, True) & ")")
  End If

  DS = Access.GetDataSet(DataBase.Connection, "SELECT tblArten.ID_Art AS ID_Art, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich, tblArten.Art_Subgenus AS Art_Subgenus, tblArten.Autor AS Autor, tblArten.ID_ArtenTyp AS ID_ArtenTyp" _
                                                                              & " FROM tblArten" _
                                                                              & " WHERE " & sBuilder.ToString _
                                                                              & " AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten)", Application.Database.CommandTimeOut, False, DataBase.Transaction, False, 0)

  'Progress erzeugen
  oProgress = New frmProgress(False, Application.Version.AppTitle)
  With oProgress
   .MinValue = 0
   .MaxValue = DS.Tables(0).Rows.Count
   .Increment = 1
   .AllowCancel = True
   .InfoText = "Namen werden geprüft... Bitte warten..."
   .Show(Application.System.MainWindow)
  End With

  'Namen extrahieren
  For Each oTableRow As DataRow In DS.Tables(0).Rows

   ' Up to three names are built for each row. The primary name is the scientific name followed by
   ' the author, trimmed. Alt2 is the subgenus with the author. Alt1 is the German name, but only
   ' when it is filled and differs from the scientific name ignoring case.
   IDArtenTyp = NZ(oTableRow.Item("ID_ArtenTyp"), 0)
   ID_Art = NZ(oTableRow.Item("ID_Art"), 0)
   strTemp = NZ(oTableRow.Item("Art_Wissenschaftlich"), "").ToString.Trim & " " &
             NZ(oTableRow.Item("Autor"), "").ToString.Trim
   strTemp = strTemp.Trim()
   strTemp_Alt1 = strTemp
   strTemp_Alt2 = strTemp

   If Not NZ(oTableRow.Item("Art_Subgenus"), "").ToString.Trim = "" Then
    strTemp_Alt2 = (NZ(oTableRow.Item("Art_Subgenus"), "").ToString.Trim() & " " & NZ(oTableRow.Item("Autor"), "").ToString.Trim).Trim()
   End If
   If Not NZ(oTableRow.Item("Art_Deutsch"), "").ToString.Trim = "" And
      NZ(oTableRow.Item("Art_Deutsch"), "").ToString.Trim.ToLower <> NZ(oTableRow.Item("Art_Wissenschaftlich"), "").ToString.Trim.ToLower Then
    strTemp_Alt1 = NZ(oTableRow.Item("Art_Deutsch"), "").ToString.Trim
   End If

   ' A variant equal to the primary name is dropped, so that the row does not register the same
   ' key twice.
   If strTemp.Trim.ToLower = strTemp_Alt1.Trim.ToLower Then
    strTemp_Alt1 = ""
   End If
   If strTemp.Trim.ToLower = strTemp_Alt2.Trim.ToLower Then
    strTemp_Alt2 = ""
   End If

   'Rank ermitteln
   If IDArtenTyp < 140 Then
   Else
    ' All types from 140 upward share one bucket. Names are compared only within the same bucket,
    ' because the bucket is the key prefix.
    IDArtenTyp = 140
   End If

   'Keys: Rank:Art
   'Items: Liste von IDs zu einem Artname

   If oList_Namen_ID.ContainsKey(IDArtenTyp & ":" & strTemp.Trim.ToLower) = True Then

    ' oList_Namen_ID holds the first list under the key "type:lowercase name". On a repeat, the
    ' same List instance is stored in oList_Namen_ID_Duplikate under the name as written in the
    ' current row. Example: rows 5 and 9 share a name, so [5] grows to [5, 9].
    If oList_Namen_ID_Duplikate.ContainsKey(IDArtenTyp & ":" & strTemp.Trim) = True Then
     iDs = oList_Namen_ID_Duplikate.Item(IDArtenTyp & ":" & strTemp.Trim)
     oList_Namen_ID_Duplikate.Remove(IDArtenTyp & ":" & strTemp.Trim)
    Else
     iDs = oList_Namen_ID.Item(IDArtenTyp & ":" & strTemp.Trim.ToLower)
    End If

    ' Because of this check a list never holds an ID twice, so the SortedList used for the output
    ' below never gets a duplicate key.
    If iDs.Contains(ID_Art) = False Then
     iDs.Add(ID_Art)
    End If
    oList_Namen_ID_Duplikate.Add(IDArtenTyp & ":" & strTemp.Trim, iDs)

   Else
    ' The first occurrence of a name starts a new list with one ID.
    iDs = New List(Of Integer)
    iDs.Add(ID_Art)
    oList_Namen_ID.Add(IDArtenTyp & ":" & strTemp.Trim.ToLower, iDs)
   End If

   ' Alt2 and Alt1 go through the same register-or-collect steps, so a German name or a subgenus
   ' name can also match another taxon's primary name.
   If strTemp_Alt2.Trim <> "" Then

    If oList_Namen_ID.ContainsKey(IDArtenTyp & ":" & strTemp_Alt2.Trim.ToLower) = True Then

     If oList_Namen_ID_Duplikate.ContainsKey(IDArtenTyp & ":" & strTemp_Alt2.Trim) = True Then
      iDs = oList_Namen_ID_Duplikate.Item(IDArtenTyp & ":" & strTemp_Alt2.Trim)
      oList_Namen_ID_Duplikate.Remove(IDArtenTyp & ":" & strTemp_Alt2.Trim)
     Else
      iDs = oList_Namen_ID.Item(IDArtenTyp & ":" & strTemp_Alt2.Trim.ToLower)
     End If

     If iDs.Contains(ID_Art) = False Then
      iDs.Add(ID_Art)
     End If
     oList_Namen_ID_Duplikate.Add(IDArtenTyp & ":" & strTemp_Alt2.Trim, iDs)
    Else
     iDs = New List(Of Integer)
     iDs.Add(ID_Art)
     oList_Namen_ID.Add(IDArtenTyp & ":" & strTemp_Alt2.Trim.ToLower, iDs)
    End If

   End If

   If strTemp_Alt1.Trim <> "" Then

    If oList_Namen_ID.ContainsKey(IDArtenTyp & ":" & strTemp_Alt1.Trim.ToLower) = True Then

     If oList_Namen_ID_Duplikate.ContainsKey(IDArtenTyp & ":" & strTemp_Alt1.Trim) = True Then
      iDs = oList_Namen_ID_Duplikate.Item(IDArtenTyp & ":" & strTemp_Alt1.Trim)
      oList_Namen_ID_Duplikate.Remove(IDArtenTyp & ":" & strTemp_Alt1.Trim)
     Else
      iDs = oList_Namen_ID.Item(IDArtenTyp & ":" & strTemp_Alt1.Trim.ToLower)
     End If

     If iDs.Contains(ID_Art) = False Then
      iDs.Add(ID_Art)
     End If
     oList_Namen_ID_Duplikate.Add(IDArtenTyp & ":" & strTemp_Alt1.Trim, iDs)

    Else
     iDs = New List(Of Integer)
     iDs.Add(ID_Art)
     oList_Namen_ID.Add(IDArtenTyp & ":" & strTemp_Alt1.Trim.ToLower, iDs)
    End If

   End If

   ' DoEvents lets the form handle a click on Cancel during the loop. Answering Yes stops reading
   ' rows, but the names collected so far are still reported. Answering No resets the flag and the
   ' loop continues.
   oProgress.PerformStep()
   System.Windows.Forms.Application.DoEvents()
   If oProgress.IsCancelClicked = True Then
    If MessageBox.Show("Möchten Sie die Prüfung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
     Exit For
    Else
     oProgress.IsCancelClicked = False
    End If
   End If

  Next

  'Namen, die mehr als einmal vorkommen, ermitteln
  For Each strName As String In oList_Namen_ID_Duplikate.Keys
   ' An entry can reach the duplicates with a single ID, for example when a row's Alt1 and Alt2
   ' names are equal. Such entries are skipped.
   If oList_Namen_ID_Duplikate.Item(strName).Count < 2 Then Continue For

   oRow = oDataTable.NewRow
   ' The rank prefix is removed up to the first colon. A colon inside the name is kept.
   oRow.Item("Name") = strName.Substring(strName.IndexOf(":") + 1)
   oRow.Item("Anzahl") = oList_Namen_ID_Duplikate.Item(strName).Count
   ' The IDs are sorted through the SortedList keys. Example: [9, 5] gives "5, 9".
   oSortedList_Rank.Clear()
   For Each iD As Integer In oList_Namen_ID_Duplikate.Item(strName)
    oSortedList_Rank.Add(iD, iD)
   Next

   sBuilder.Clear()
   For Each key As Integer In oSortedList_Rank.Keys
    If sBuilder.Length > 0 Then
     sBuilder.Append(", ")
    End If
    sBuilder.Append(key)
   Next
   oRow.Item("ID_Art") = sBuilder.ToString

   oDataTable.Rows.Add(oRow)
  Next

  ' The progress form is closed and released before returning, also after a cancel.
  oProgress?.CloseProgress()
  oProgress?.Dispose()
  oProgress = Nothing

  Return oDataTable

 End Function

End Class
