' Maintains a species reference database: it recalculates species system codes together with their
' parent and group links, forwards check and update runs to Referenz, chooses which reference list
' is being edited, and caches the current user's edit rights. Do_CheckSystemCodes first flattens
' parent and group links in SQL. It then loads lookup data and walks known-status and status-2
' species, rebuilding each code from category, group and the chain from GetValidParents, and
' writes only rows that differ. SetUserData fills the permission lists that List_CanEdit reads.
' Do_SetList and Do_UpdateData drop cached list data so it is rebuilt on the next access.
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.MultiBaseCS.Tables.clsTables.eTables
Imports System.Text
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsLogItem
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Tables.clsTable
Imports GMap.NET.Internals

Partial Public Class clsReferenzEditor

   ''' <summary>
   ''' Becomes True only at the end of SetUserData, after every permission list below has been
   ''' filled.
   ''' </summary>
   Private _IsSetUserData As Boolean = False
   Private _IsUser As Boolean = False
   Private _IsAdmin As Boolean = False
   Private _AllowEditArten As Boolean = False
   Private _AllowEditArtenExtened As Boolean = False
   ''' <summary>
   ''' Permission lists filled by SetUserData and read by List_CanEdit; for non-admins some are
   ''' replaced wholesale by lists returned from Referenz rather than filled in place.
   ''' </summary>
   Private _EditReferenzTables As New List(Of eTables)
   Private _EditUserRefLists As New List(Of Integer)
   Private _EditBiotopLists As New List(Of Integer)
   Private _EditIDKategorie As New List(Of Integer)
   Private _EditIDGruppe As New List(Of Integer)
   Private _EditIDBundesland As New List(Of Integer)


   ''' <summary>
   ''' Do_SetList keeps at most one of _ID_UF and _ID_Biotop non-zero, and List_CanEdit picks its
   ''' check by whichever one is set.
   ''' </summary>
   Private _ID_UF As Integer = 0
   Private _ID_Biotop As Integer = 0
   Private _ID_Value As Integer = 0
   Private _ID_Art As Integer = 0

   Private _HasChanges As Boolean = False
   Private _HasChanges_Art As New List(Of eArtenTables)

   Private _ImportErrors As New List(Of clsLogItem)

   Private _DataSets_Art As New Dictionary(Of eArtenTables, DataSet)
   ''' <summary>
   ''' Returns the summed row counts of the per-species UPDATEs from both loops. The two preparatory
   ''' bulk updates are not included, and a cancelled run returns the partial count reached so far.
   ''' </summary>
   Public Function Do_CheckSystemCodes(ID_Kategorie As clsEnums.eKategorie, Optional ID_Gruppe As Integer = 0) As Integer

      Dim _Access As New clsAccess
      Dim _StringBuilder As New StringBuilder
      Dim _DataSetKategorie As DataSet
      Dim _DataSetArten As DataSet
      Dim _DataSetUnbekannt As DataSet
      Dim _CorrectSystemCode As String = ""
      Dim _Systemcode As String = ""
      Dim _ID_Art_Correct As Integer = 0
      Dim _ID_Art As Integer = 0
      Dim _ID_Kategorie As Integer = 0
      Dim _ID_Gruppe As Integer = 0
      Dim _ID_Parent As Integer = 0
      Dim _ID_Gruppe_Correct As Integer = 0
      Dim _IDs_Parents As List(Of Integer)

      Dim _SQL As String = ""
      Dim _ProgressDialog As Forms.frmProgress = Nothing
      Dim _Counter As Integer = 0
      Dim _ReturnCode As Integer = 0

      ' Re-points every child of a status-2 parent to that parent's own parent. The loop repeats
      ' while Execute reports affected rows, so chains of several status-2 ancestors collapse one
      ' level per pass, with at most 11 passes.
      _SQL = "UPDATE a SET a.ID_Parent = p.ID_Parent, a.Flag_Sync=0 FROM tblArten a INNER JOIN tblArten p ON a.ID_Parent = p.ID_Art WHERE p.ID_TaxaStatus = 2"
      _Counter = 0
      Do
         _ReturnCode = _Access.Execute(DataBase.Connection, _SQL, Application.Database.CommandTimeOut, DataBase.Transaction, False)
         If _ReturnCode = 0 Then Exit Do
         _Counter += 1
         If _Counter > 10 Then Exit Do
      Loop

      ' Copies each parent's group down to children whose group differs; repeating lets a change
      ' travel down several levels, one level per pass.
      _SQL = "UPDATE a SET a.ID_Gruppe = p.ID_Gruppe, a.Flag_Sync=0 FROM tblArten a INNER JOIN tblArten p ON a.ID_Parent = p.ID_Art WHERE a.ID_Gruppe <> p.ID_Gruppe"
      _Counter = 0
      Do
         _ReturnCode = _Access.Execute(DataBase.Connection, _SQL, Application.Database.CommandTimeOut, DataBase.Transaction, False)
         If _ReturnCode = 0 Then Exit Do
         _Counter += 1
         If _Counter > 10 Then Exit Do
      Loop

      ' Reset so the return value counts only the corrections made in the loops below, not the
      ' retry passes above.
      _Counter = 0
      Me.SetDataTableArten(ID_Kategorie, ID_Gruppe)

      ' Valid group/category pairs for the whole database, used to blank out groups that do not
      ' belong to the row's category.
      _DataSetKategorie = _Access.GetDataSet(DataBase.Connection, "SELECT ID_Gruppe AS ID_Gruppe, ID_Kategorie AS ID_Kategorie FROM tblArtengruppen WHERE Flag_Deleted=0", Application.Database.CommandTimeOut, False, DataBase.Transaction, False, 0)

      _StringBuilder.Clear()
      ' Known species are those with ID_TaxaStatus 0 or 1, optionally narrowed to one group;
      ' species listed in tblDeletedArten are excluded from both queries.
      _StringBuilder.Append("ID_TaxaStatus IN (0,1) AND ID_Kategorie=" & ID_Kategorie)
      If ID_Gruppe > 0 Then
         _StringBuilder.Append(" AND ID_Gruppe=" & ID_Gruppe.ToString)
      End If
      _DataSetArten = _Access.GetDataSet(DataBase.Connection, "SELECT ID_Art AS ID_Art, ID_Parent AS ID_Parent, ID_TaxaStatus AS ID_TaxaStatus, SystemCode AS SystemCode, ID_Kategorie AS ID_Kategorie, ID_Gruppe AS ID_Gruppe, ID_Untergruppe AS ID_Untergruppe FROM tblArten WHERE " & _StringBuilder.ToString & " AND NOT ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten)", Application.Database.CommandTimeOut, False, DataBase.Transaction, False, 0)
      _StringBuilder.Clear()
      ' Status-2 species are loaded separately because their system code does not end with their
      ' own ID.
      _StringBuilder.Append("ID_TaxaStatus=2 AND ID_Kategorie=" & ID_Kategorie)
      If ID_Gruppe > 0 Then
         _StringBuilder.Append(" AND ID_Gruppe=" & ID_Gruppe.ToString)
      End If
      _DataSetUnbekannt = _Access.GetDataSet(DataBase.Connection, "SELECT ID_Art AS ID_Art, ID_Parent AS ID_Parent, SystemCode AS SystemCode, ID_Kategorie AS ID_Kategorie, ID_Gruppe AS ID_Gruppe, ID_Untergruppe AS ID_Untergruppe FROM tblArten WHERE " & _StringBuilder.ToString & " AND NOT ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten)", Application.Database.CommandTimeOut, False, DataBase.Transaction, False, 0)

      _ProgressDialog = New Forms.frmProgress(False, Application.Version.AppTitle)
      With _ProgressDialog
         .MinValue = 0
         ' One progress step per row of both loops.
         .MaxValue = _DataSetArten.Tables(0).Rows.Count + _DataSetUnbekannt.Tables(0).Rows.Count
         .Increment = 1
         .AllowCancel = True
         .InfoText = "Systemcodes werden neu berechnet... Bitte warten..."
         .Show(Application.System.MainWindow)
      End With

      For Each _Row As DataRow In _DataSetArten.Tables(0).Rows

         _Systemcode = NZ(_Row("SystemCode"), "")
         _ID_Parent = NZ(_Row("ID_Parent"), 0)
         _ID_Kategorie = NZ(_Row("ID_Kategorie"), 0)
         _ID_Gruppe = NZ(_Row("ID_Gruppe"), 0)
         _ID_Art = NZ(_Row("ID_Art"), 0)

         _ID_Art_Correct = _ID_Parent
         _ID_Gruppe_Correct = _ID_Gruppe

         _ProgressDialog.PerformStep()
         ' DoEvents keeps the dialog responsive so the cancel click is seen. Answering No clears
         ' the flag and continues with the same row.
         Windows.Forms.Application.DoEvents()
         If _ProgressDialog.IsCancelClicked Then
            If Windows.Forms.MessageBox.Show("Möchten Sie die Berechnung der Systemcodes wirklich abbrechen?", Application.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
               Exit For
            Else
               _ProgressDialog.IsCancelClicked = False
            End If
         End If

         ' A group ID that has no matching category pair becomes 0; a group of 0 is left
         ' unchanged.
         If _ID_Gruppe_Correct > 0 Then
            ' keine Gruppe, oder Gruppe ID ungültig
            If _DataSetKategorie.Tables(0).Select("ID_Kategorie=" & _ID_Kategorie & " AND ID_Gruppe=" & _ID_Gruppe_Correct).Length = 0 Then
               _ID_Gruppe_Correct = 0
            End If
         End If
         ' Reloads the species table if it has been cleared, since GetValidParents below is called
         ' right after.
         If _DataTable_Arten Is Nothing Then
            Me.SetDataTableArten(ID_Kategorie, ID_Gruppe)
         End If

         _IDs_Parents = Me.GetValidParents(_ID_Art)
         _ID_Art_Correct = 0
         _StringBuilder.Clear()
         _StringBuilder.Append(_ID_Kategorie & ".")
         _StringBuilder.Append(_ID_Gruppe_Correct & ".")
         _StringBuilder.Append("0")
         For Each _ID_ValidParent As Integer In _IDs_Parents
            _StringBuilder.Append("." & _ID_ValidParent)
            _ID_Art_Correct = _ID_ValidParent
         Next
         _StringBuilder.Append("." & _ID_Art)
         _CorrectSystemCode = _StringBuilder.ToString

         ' Writes only when the code (ignoring surrounding spaces), the group or the parent
         ' differs from the stored values.
         If Not _CorrectSystemCode.Trim = _Systemcode.Trim Or _ID_Gruppe_Correct <> _ID_Gruppe Or _ID_Art_Correct <> _ID_Parent Then
            ' Besides the code, parent and group, ID_Untergruppe is always reset to 0 for the
            ' corrected row.
            _SQL = "UPDATE tblArten SET SystemCode=" & FormatValue(_CorrectSystemCode, True, True, "", _Access.DBMS(DataBase.Connection), False, False, False) & ", ID_Parent=" & _ID_Art_Correct & ", ID_Gruppe=" & _ID_Gruppe_Correct & ", ID_Untergruppe=0, Flag_Sync=0 WHERE ID_Art=" & _ID_Art
            _Counter += _Access.Execute(DataBase.Connection, _SQL, 0, Nothing, True)
            ' Status-2 children of this species receive the parent's full code unchanged, plus the
            ' corrected group. For the example above that is "3.12.0.5.17.40".
            _SQL = "UPDATE tblArten SET SystemCode=" & FormatValue(_CorrectSystemCode, True, True, "", _Access.DBMS(DataBase.Connection), False, False, False) & ", ID_Gruppe=" & _ID_Gruppe_Correct & ", ID_Untergruppe=0, Flag_Sync=0 WHERE ID_Parent=" & _ID_Art & " AND ID_TaxaStatus=2"
            _Counter += _Access.Execute(DataBase.Connection, _SQL, 0, Nothing, True)
            ' Once a parent has changed, the species table is reloaded so later GetValidParents
            ' calls see the new link.
            If _ID_Art_Correct <> _ID_Parent Then Me.SetDataTableArten(ID_Kategorie, ID_Gruppe)
         End If

      Next

      For Each _Row As DataRow In _DataSetUnbekannt.Tables(0).Rows

         _Systemcode = NZ(_Row("SystemCode"), "")
         _ID_Parent = NZ(_Row("ID_Parent"), 0)
         _ID_Kategorie = NZ(_Row("ID_Kategorie"), 0)
         _ID_Gruppe = NZ(_Row("ID_Gruppe"), 0)
         _ID_Art = NZ(_Row("ID_Art"), 0)

         _ID_Art_Correct = _ID_Parent
         _ID_Gruppe_Correct = _ID_Gruppe

         _ProgressDialog.PerformStep()
         Windows.Forms.Application.DoEvents()
         If _ProgressDialog.IsCancelClicked Then
            If Windows.Forms.MessageBox.Show("Möchten Sie die Berechnung der Systemcodes wirklich abbrechen?", Application.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
               Exit For
            Else
               _ProgressDialog.IsCancelClicked = False
            End If
         End If

         If _ID_Gruppe_Correct > 0 Then
            ' keine Gruppe, oder Gruppe ID ungültig
            If _DataSetKategorie.Tables(0).Select("ID_Kategorie=" & _ID_Kategorie & " AND ID_Gruppe=" & _ID_Gruppe_Correct).Length = 0 Then
               _ID_Gruppe_Correct = 0
            End If
         End If
         If _DataTable_Arten Is Nothing Then
            Me.SetDataTableArten(ID_Kategorie, ID_Gruppe)
         End If

         _IDs_Parents = Me.GetValidParents(_ID_Art)
         _ID_Art_Correct = 0
         _StringBuilder.Clear()
         _StringBuilder.Append(_ID_Kategorie & ".")
         _StringBuilder.Append(_ID_Gruppe_Correct & ".")
         _StringBuilder.Append("0")
         For Each _ID_ValidParent As Integer In _IDs_Parents
            _StringBuilder.Append("." & _ID_ValidParent)
            _ID_Art_Correct = _ID_ValidParent
         Next
         _CorrectSystemCode = _StringBuilder.ToString

         If Not _CorrectSystemCode.Trim = _Systemcode.Trim Or _ID_Gruppe_Correct <> _ID_Gruppe Or _ID_Art_Correct <> _ID_Parent Then
            _SQL = "UPDATE tblArten SET SystemCode=" & FormatValue(_CorrectSystemCode, True, True, "", _Access.DBMS(DataBase.Connection), False, False, False) & ", ID_Parent=" & _ID_Art_Correct & ", ID_Gruppe=" & _ID_Gruppe_Correct & ", ID_Untergruppe=0, Flag_Sync=0 WHERE ID_Art=" & _ID_Art
            _Counter += _Access.Execute(DataBase.Connection, _SQL, 0, Nothing, True)
            If _ID_Art_Correct <> _ID_Parent Then Me.SetDataTableArten(ID_Kategorie, ID_Gruppe)
         End If

      Next

      ' Reached on normal completion and after a confirmed cancel alike.
      _ProgressDialog?.CloseProgress()
      _ProgressDialog?.Dispose()
      _ProgressDialog = Nothing

      Return _Counter

   End Function
   ''' <summary>
   ''' Always returns True, whatever DoCheckData does.
   ''' </summary>
   Public Function Do_DoCheckData(Optional ShowProgress As Boolean = True) As Boolean
      Referenz.ShowProgress = ShowProgress
      Referenz.DoCheckData()
      Return True
   End Function
   ''' <summary>
   ''' On failure returns False and keeps the cached list and species data. On success both caches
   ''' are cleared so they are reloaded from the updated tables.
   ''' </summary>
   Public Function Do_UpdateData(TableName As String, IDFieldName As String, Optional ByVal IDValues As List(Of Integer) = Nothing, Optional ShowProgress As Boolean = True) As Boolean
      Referenz.ShowProgress = ShowProgress
      If Not Referenz.DoUpdateData(TableName, IDFieldName, IDValues, False) Then
         Return False
      End If
      Me.List_ClearData()
      Me.Arten_ClearData()
      Return True
   End Function
   ''' <summary>
   ''' Only drops the references without calling Dispose; Dispose below is what releases _DataSet.
   ''' </summary>
   Private Sub List_ClearData()
      _DataSet = Nothing
      _AllFields = Nothing
      _StdFields = Nothing
      _ColumnCaption = Nothing
      _DataRow = Nothing
   End Sub
   ''' <summary>
   ''' tblUser can never be chosen. A user-field ID overrides the type and clears any biotop ID, and
   ''' a biotop ID overrides the type only when no user-field ID was given. For example, (tblX, 7,
   ''' 9) becomes tblUserFields with ID_UF 7 and ID_Biotop 0.
   ''' </summary>
   Public Function Do_SetList(ByVal Type As eTables, Optional ByVal ID_UF As Integer = 0, Optional ByVal ID_Biotop As Integer = 0) As Boolean

      If Type = eTables.tblUser Then Return False

      If ID_UF > 0 Then
         Type = eTables.tblUserFields
         ID_Biotop = 0
      End If

      If ID_Biotop > 0 Then
         Type = eTables.tblBiotop
         ID_UF = 0
      End If

      Dim _Table As New clsTable(Type)
      If _Table Is Nothing Then Return False
      ' Only reference-database tables are accepted, and in that case no state is changed.
      If Not _Table.IsReferenzDBTable Then Return False

      ' Switching lists resets the current value ID and clears cached list data.
      Me._Table = _Table
      Me._ID_UF = ID_UF
      Me._ID_Biotop = ID_Biotop
      Me._ID_Value = 0
      Me.List_ClearData()

      Return True

   End Function
   ''' <summary>
   ''' Resets every flag and list, then refills them. Admins get every editable reference table and
   ''' every user-field list, biotop, category and group ID straight from the database, while other
   ''' users get what Referenz reports. The Bundesland list always comes from Referenz.
   ''' </summary>
   Private Sub SetUserData()

      _IsUser = False
      _IsAdmin = False
      _AllowEditArten = False
      _AllowEditArtenExtened = False

      _EditReferenzTables.Clear()
      _EditUserRefLists.Clear()
      _EditBiotopLists.Clear()
      _EditIDGruppe.Clear()
      _EditIDKategorie.Clear()
      _EditIDBundesland.Clear()

      _IsUser = Referenz.IsUser()
      _IsAdmin = Referenz.IsAdmin()
      _AllowEditArten = Referenz.IsAllowEditArten()
      _AllowEditArtenExtened = Referenz.IsAllowEditArtenExtended()

      If _IsAdmin Then
         For i As Integer = 0 To Me.DataBase_Tables.Count - 1
            If Not Me.DataBase_Tables.Table(i).IsReferenzDBTable Then Continue For
            If Not Me.DataBase_Tables.Table(i).CanEditReferenzData Then Continue For
            _EditReferenzTables.Add(Me.DataBase_Tables.Table(i).Table)
         Next
      Else
         ' Each table name returned by Referenz is mapped back to its eTables value through
         ' TableByName.
         Dim _Tables As List(Of String) = _Referenz.GetCanEditRefTables(Me.DataBase_Tables.EditReferenceTables)
         For Each _Table As String In _Tables
            _EditReferenzTables.Add(Me.DataBase_Tables.TableByName(_Table).Table)
         Next
      End If

      If _IsAdmin Then
         ' Only user fields whose ID_DT is 11 are added as editable user reference lists.
         Dim _DataSet As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, "SELECT ID_UF AS ID_UF FROM tblUserFields WHERE ID_DT=11", 0, False, Nothing, True, 0)
         For Each _DataRow As DataRow In _DataSet.Tables(0).Rows
            _EditUserRefLists.Add(NZ(_DataRow("ID_UF"), 0))
         Next
      Else
         _EditUserRefLists = _Referenz.GetCanEditUserRefLists
      End If

      If _IsAdmin Then
         Dim _DataSet As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, "SELECT ID_Biotop AS ID_Biotop FROM tblBiotop", 0, False, Nothing, True, 0)
         For Each _DataRow As DataRow In _DataSet.Tables(0).Rows
            _EditBiotopLists.Add(NZ(_DataRow("ID_Biotop"), 0))
         Next
      Else
         _EditBiotopLists = _Referenz.GetCanEditBiotopLists
      End If

      If _IsAdmin Then
         Dim _DataSet As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, "SELECT ID_Kategorie AS ID_Kategorie FROM tblKategorie", 0, False, Nothing, True, 0)
         For Each _DataRow As DataRow In _DataSet.Tables(0).Rows
            _EditIDKategorie.Add(NZ(_DataRow("ID_Kategorie"), 0))
         Next
      Else
         _EditIDKategorie = _Referenz.GetCanEditKategories()
      End If

      If _IsAdmin Then
         Dim _DataSet As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, "SELECT ID_Gruppe AS ID_Gruppe FROM tblArtengruppen", 0, False, Nothing, True, 0)
         For Each _DataRow As DataRow In _DataSet.Tables(0).Rows
            _EditIDGruppe.Add(NZ(_DataRow("ID_Gruppe"), 0))
         Next
      Else
         _EditIDGruppe = _Referenz.GetCanEditArtengruppen()
      End If

      _EditIDBundesland = _Referenz.GetCanEditBundeslaender()

      _IsSetUserData = True

   End Sub
   ''' <summary>
   ''' Falls back to the raw field name when no caption is known.
   ''' </summary>
   Public Function List_GetFieldCaption(FieldName As String) As String
      If List_ColumnCaptions.ContainsKey(FieldName) Then Return List_ColumnCaptions(FieldName)
      Return FieldName
   End Function

   Public Sub New(ByVal Application As clsApplication)
      Me.Application = Application
   End Sub

   Public Function DataBase_IsReferenzDB() As Boolean
      Return Me.DataBase.IsReferenzDB
   End Function
   Public Function DataBase_MustCheckDataBaseStructure() As Boolean
      Return Me.DataBase.MustCheckDataBaseStructure()
   End Function
   Public Function DataBase_CheckDataBaseStructure() As Boolean
      Return Me.DataBase.CheckDataBaseStructure()
   End Function

   ''' <summary>
   ''' Checks in a fixed order: a non-user is refused, an admin is allowed everything, and otherwise
   ''' the user-field list, then the biotop list, then the table itself is looked up in the
   ''' permission lists from SetUserData.
   ''' </summary>
   Public Function List_CanEdit() As Boolean
      If Not Me.User_IsUser Then Return False
      If _IsAdmin Then Return True
      If Me.List_ID_UF > 0 Then
         Return _EditUserRefLists.Contains(Me.List_ID_UF)
      ElseIf Me.List_ID_Biotop > 0 Then
         Return _EditBiotopLists.Contains(Me.List_ID_Biotop)
      Else
         Return _EditReferenzTables.Contains(Me.List_Table.Table)
      End If
   End Function
   ''' <summary>
   ''' Blank or whitespace-only SQL returns 0 without touching the database.
   ''' </summary>
   Public Function DataBase_Execute(ByVal sSQL As String) As Integer
      If sSQL.Trim = "" Then Return 0
      Return Application.NetObjects.Access.Execute(Me.DataBase.Connection, sSQL, 0, Nothing, True)
   End Function
   ''' <summary>
   ''' Blank SQL returns a boxed 0 rather than Nothing.
   ''' </summary>
   Public Function DataBase_ExecuteScalar(ByVal sSQL As String) As Object
      If sSQL.Trim = "" Then Return 0
      Return Application.NetObjects.Access.ExecuteScalar(Me.DataBase.Connection, sSQL, 0, Nothing, False)
   End Function
   ''' <summary>
   ''' Only one temporary dataset exists at a time. Each call disposes the dataset returned by the
   ''' previous call, so callers must not hold on to it. Blank SQL returns Nothing after that
   ''' disposal.
   ''' </summary>
   Public Function DataBase_GetDataset(ByVal sSQL As String) As DataSet
      _DataSetTemp?.Dispose()
      _DataSetTemp = Nothing
      If sSQL.Trim = "" Then Return Nothing
      _DataSetTemp = Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, sSQL, 0, False, Nothing, True, 0)
      Return _DataSetTemp
   End Function
   ''' <summary>
   ''' Disposes all cached datasets and tables and clears the fields, so later access has to load
   ''' them again.
   ''' </summary>
   Public Sub Dispose()
      _DataSetTemp?.Dispose()
      _DataSetTemp = Nothing
      _DataSet?.Dispose()
      _DataSet = Nothing
      _DataTable_Arten?.Dispose()
      _DataTable_Arten = Nothing
      _DataTable_Artensuche?.Dispose()
      _DataTable_Artensuche = Nothing
   End Sub

End Class
