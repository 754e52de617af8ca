' Shows the rows of one database table in a DevExpress grid, writes each accepted cell edit
' straight back to that table, and offers optional header buttons to add and delete rows. Callers
' supply connection, table, key column and optional filter through the constructor, then set the
' Allow flags, AddType, DeleteType, HideColumns and EditableColumns before showing, because Shown
' reads them to build the buttons and fill the grid. ShowingEditor admits editing only in listed
' columns and records the old value plus a flag; CellValueChanged consumes that flag and calls
' SaveData, rolling the cell back or dropping an unsaved row on failure. New rows carry a
' placeholder key until their first successful save replaces it with the real one.
Option Strict On

Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars.Docking2010
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports System.ComponentModel

Namespace Components.Forms.DevEx
Public Class frmEditTable

   ''' <summary>
   ''' Unset value 0 matches neither member, and Shown then creates no delete button; FlagDeleted
   ''' updates a Flag_Deleted column while DeleteRecord removes the row.
   ''' </summary>
   Public Enum eDeleteType
      FlagDeleted = 1
      DeleteRecord = 2
   End Enum
   ''' <summary>
   ''' Unset value 0 hides the add button in Shown; the member chosen decides how SaveData obtains
   ''' the key of an inserted row.
   ''' </summary>
   Public Enum eNewIDType
      Identity = 1
      NextID = 2
      NewGUID = 3
   End Enum

   ''' <summary>
   ''' Identifiers given to Kopfschaltflaechen.Anlegen in Shown and matched against KennungVon in
   ''' Header_CustomButtonClick, so both uses must stay equal.
   ''' </summary>
   Private Const cKnopfAdd As String = "Hinzufuegen"
   Private Const cKnopfDelete As String = "Loeschen"

   ''' <summary>
   ''' Column names hidden in FillGrid after the columns are built; names that match no grid column
   ''' are ignored.
   ''' </summary>
   Private mHideColumns As New Collection   ' Spaltennamen die versteckt werden sollen
   ''' <summary>
   ''' Column names matched trimmed and case-insensitively in ShowingEditor; their order also
   ''' decides which column AddNewItem opens first for a new row.
   ''' </summary>
   Private mEditableColumns As New Collection   ' Spaltennamen die editierbar sind
   Private mConnection As Object = Nothing   ' Connection die für den Zugriff auf die DB benutzt werden soll
   Private mAppTitle As String = ""
   Private mTableName As String = "" ' Tabellenname der zu editierenden Tabelle
   Private mIndexColumn As String = "" ' Schlüsselspalte
   Private mHeaderTitle As String = "" ' Text für die Header-Group
   Private mWhereClause As String = "" ' where Klausel für die Datenanzeige
   Private mNewIDType As eNewIDType   ' Art der ID eines neuen Eintrags
   Private mDeleteType As eDeleteType ' Typ des Löschens eines Eintrags
   Private mAllowEdit As Boolean = False   ' Benutzer darf Daten des Grids editieren
   Private mAllowAdd As Boolean = False   ' Benutzer darf Daten einfügen
   Private mAllowDelete As Boolean = False   ' Benutzer darf Daten löschen
   ''' <summary>
   ''' Value of the cell before editing, captured in ShowingEditor and written back by
   ''' CellValueChanged when saving fails.
   ''' </summary>
   Private mAlterWert As Object = Nothing ' Zwischenspeicher, um den Wert vor dem Editieren zu speichern
   ''' <summary>
   ''' Set only when ShowingEditor admits an edit and cleared at the start of CellValueChanged, so
   ''' only edits begun in an allowed column reach SaveData.
   ''' </summary>
   Private mIstAmBearbeiten As Boolean = False

   Public Property DeleteType() As eDeleteType
      Get
         Return mDeleteType
      End Get
      Set(Value As eDeleteType)
         mDeleteType = Value
      End Set
   End Property
   Public Property AddType() As eNewIDType
      Get
         Return mNewIDType
      End Get
      Set(Value As eNewIDType)
         mNewIDType = Value
      End Set
   End Property

   Public Property HideColumns() As Collection
      Get
         Return mHideColumns
      End Get
      Set(Value As Collection)
         mHideColumns = Value
      End Set
   End Property
   Public Property EditableColumns() As Collection
      Get
         Return mEditableColumns
      End Get
      Set(Value As Collection)
         mEditableColumns = Value
      End Set
   End Property

   Public Overloads Property Icon() As System.Drawing.Icon
      Get
         Return MyBase.Icon
      End Get
      Set(Value As System.Drawing.Icon)
         MyBase.Icon = Value
      End Set
   End Property
   ''' <summary>
   ''' Maps the WinForms enum onto ColumnAutoWidth: every value other than None turns auto width on,
   ''' so reading back yields only Fill or None, e.g. setting AllCells reads back as Fill.
   ''' </summary>
   Public Property AutoSizeColumnsMode() As DataGridViewAutoSizeColumnsMode
      Get
         If GridView.OptionsView.ColumnAutoWidth = True Then
            Return DataGridViewAutoSizeColumnsMode.Fill
         Else
            Return DataGridViewAutoSizeColumnsMode.None
         End If
      End Get
      Set(Value As DataGridViewAutoSizeColumnsMode)
         GridView.OptionsView.ColumnAutoWidth = (Value <> DataGridViewAutoSizeColumnsMode.None)
      End Set
   End Property

   ''' <summary>
   ''' Setter trims, so the value must not be Nothing or Trim throws.
   ''' </summary>
   Public Property AppTitle() As String
      Get
         Return mAppTitle
      End Get
      Set(Value As String)
         mAppTitle = Value.Trim
      End Set
   End Property
   ''' <summary>
   ''' Setter trims, whereas the constructor stores its IndexColumn argument unchanged.
   ''' </summary>
   Public Property IndexColumn() As String
      Get
         Return mIndexColumn
      End Get
      Set(Value As String)
         mIndexColumn = Value.Trim
      End Set
   End Property

   ''' <summary>
   ''' Hides the base Text property to trim the caption; the value must not be Nothing.
   ''' </summary>
   Public Overloads Property Text() As String
      Get
         Return MyBase.Text
      End Get
      Set(Value As String)
         MyBase.Text = Value.Trim
      End Set
   End Property
   Public Property HeaderTitle() As String
      Get
         Return mHeaderTitle
      End Get
      Set(Value As String)
         mHeaderTitle = Value.Trim
      End Set
   End Property

   Public Property AllowEdit() As Boolean
      Get
         Return mAllowEdit
      End Get
      Set(Value As Boolean)
         mAllowEdit = Value
      End Set
   End Property
   Public Property AllowAdd() As Boolean
      Get
         Return mAllowAdd
      End Get
      Set(Value As Boolean)
         mAllowAdd = Value
      End Set
   End Property
   Public Property AllowDelete() As Boolean
      Get
         Return mAllowDelete
      End Get
      Set(Value As Boolean)
         mAllowDelete = Value
      End Set
   End Property

   ' **************************************************************************************
   ' Methode:		<<constructor(Connection,TableName)>>
   '
   ' Parameter:	s.o.
   ' Rückgabe:	---
   ' Aufrufe: 	---
   ' **************************************************************************************
   Public Sub New(Connection As Object, TableName As String, IndexColumn As String, Optional WhereClause As String = "")

      InitializeComponent()

      ' Arguments are only stored; nothing is loaded until Shown calls FillGrid, so properties set
      ' after construction still take effect.
      mConnection = Connection
      mTableName = TableName
      mIndexColumn = IndexColumn
      mWhereClause = WhereClause

   End Sub
   ''' <summary>
   ''' Leaves connection, table name and where clause at their defaults, and no public property sets
   ''' them afterwards.
   ''' </summary>
   Public Sub New()

      InitializeComponent()

   End Sub
   ' **************************************************************************************
   ' Methode: 		<<frmEditTable.Shown>>
   '
   ' Parameter:	s. Sub
   ' Rückgabe:	---
   ' Beschreibung: Anzeige des Dialogs
   ' Aufrufe:		---
   ' **************************************************************************************
   Private Sub frmEditTable_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

      Dim icons As New clsRessourcen

      ' The add button needs both AllowAdd and a non-zero AddType; likewise the delete button
      ' needs AllowDelete and a non-zero DeleteType.
      If mAllowAdd = True And mNewIDType <> 0 Then
         Kopfschaltflaechen.Anlegen(Header, icons.GetImage(eIcons16.Neuer_Eintrag_grün), "neuen Eintrag hinzufügen", cKnopfAdd)
      End If
      If mAllowDelete = True And mDeleteType <> 0 Then
         Kopfschaltflaechen.Anlegen(Header, icons.GetImage(eIcons16.Löschen_rot), "markierte Einträge entfernen", cKnopfDelete)
         ' Starts disabled because no row is selected yet; GridView_SelectionChanged enables it
         ' once rows are selected.
         Kopfschaltflaechen.Freigeben(Header, cKnopfDelete, False)
      End If

      ' Grid is filled before the header caption is set, each time the form is shown.
      Call FillGrid()

      Header.Text = mHeaderTitle

   End Sub
   ' **************************************************************************************
   ' Methode: 		<<FillGrid>>
   '
   ' Parameter: 	------
   ' Rückgabe: 	------
   ' Beschreibung:	Füllen des Grid-Controls mit Daten aus der Tabelle mTableName.
   ' Aufrufe:		------
   ' **************************************************************************************
   Private Sub FillGrid()

      Dim wAccess As New clsAccess
      Dim wSql As String
      Dim wCol As String
      Dim wSet As DataSet

      ' Where clause is appended verbatim, e.g. table T with clause "A=1" gives "SELECT * FROM T
      ' WHERE A=1".
      wSql = "SELECT * FROM " & mTableName
      If mWhereClause <> "" Then
         wSql = wSql & " WHERE " & mWhereClause
      End If

      wSet = wAccess.GetDataSet(mConnection, wSql, 0, False, Nothing, True, 0)
      ' Without a DataSet the grid stays empty and none of the view options below are applied.
      If wSet Is Nothing Then Exit Sub

      ' The first table is bound directly; AddNewItem later casts DataSource back to this
      ' DataTable to add rows.
      GridControl.DataSource = wSet.Tables(0)

      ' Rebuilds the columns from the bound table so the lookups by field name below can find
      ' them; must precede the hiding loop.
      GridView.PopulateColumns()
      With GridView
         ' Global switch for editing; ShowingEditor further limits it to the columns in
         ' mEditableColumns.
         .OptionsBehavior.Editable = mAllowEdit
         ' Row multi-select supplies the several selected handles that DeleteItems processes.
         .OptionsSelection.MultiSelect = True
         .OptionsSelection.MultiSelectMode = GridMultiSelectMode.RowSelect
         .OptionsView.ShowGroupPanel = False
         .OptionsView.ShowIndicator = False
         For Each wCol In mHideColumns
            If .Columns(wCol) Is Nothing = False Then .Columns(wCol).Visible = False
         Next
      End With

   End Sub
   ' **************************************************************************************
   ' Methode:		<<GridView_ShowingEditor>>
   '
   ' Parameter: 	s.u.
   ' Rückgabe:	s.u.
   ' Beschreibung:	Prüft, ob für die ausgelesene Spalte ein Editieren laut Konfiguration 
   ' 				erlaubt ist.
   ' Aufrufe: 	---
   ' **************************************************************************************
   Private Sub GridView_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridView.ShowingEditor

      Dim wOK As Boolean
      Dim wCol As Object

      ' Reset on every editor opening so a value or flag from an earlier cell never carries over
      ' to this one.
      mIstAmBearbeiten = False
      mAlterWert = Nothing

      Try
         ' Without a focused column there is nothing to check, so the editor is refused.
         If GridView.FocusedColumn Is Nothing Then
            e.Cancel = True
            Exit Sub
         End If

         wOK = False
         For Each wCol In mEditableColumns
            ' Both sides are trimmed and lower-cased, e.g. " Name " in the list matches field
            ' "name".
            If wCol.ToString.Trim.ToLower = GridView.FocusedColumn.FieldName.Trim.ToLower Then
               wOK = True
               Exit For
            End If
         Next
         If wOK = True Then
            ' Old value is captured before the user types so CellValueChanged can restore it.
            mAlterWert = GridView.GetFocusedRowCellValue(GridView.FocusedColumn)
            mIstAmBearbeiten = True
         End If
         e.Cancel = (Not wOK)
      Catch ex As Exception
         ' Any failure while checking refuses the editor rather than allowing an unchecked edit.
         e.Cancel = True
      End Try

   End Sub
   ' **************************************************************************************
   ' Methode: 		<<GridView_CellValueChanged>>
   '
   ' Parameter:	s. Sub
   ' Rückgabe:	---
   ' Beschreibung:	Speichern der geänderten Daten in der Datenbank.
   ' Aufrufe: 	---
   ' **************************************************************************************
   Private Sub GridView_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles GridView.CellValueChanged

      Dim wKey As String
      Dim wNew As Boolean
      Dim wValue As String
      Dim wRowHandle As Integer

      ' Flag is cleared before saving, so the SetRowCellValue calls below, should they raise this
      ' event again, stop at this check and are not saved.
      If mIstAmBearbeiten = False Then Exit Sub
      mIstAmBearbeiten = False

      wRowHandle = e.RowHandle
      wKey = SchluesselVon(wRowHandle)
      wValue = ""
      ' A Nothing value is saved as an empty string.
      If Not e.Value Is Nothing Then wValue = e.Value.ToString

      ' Recognises the placeholder keys written by AddNewItem: "0" for Identity and NextID, the
      ' Guid.Empty text for NewGUID.
      wNew = (wKey = "0" OrElse wKey = Guid.Empty.ToString)

      ' SaveData takes wKey ByRef and replaces it with the real key after a successful insert.
      If Not SaveData(wKey, e.Column.FieldName, wValue) Then
         If wNew = True Then
            ' A failed insert removes the unsaved placeholder row; a failed update puts the
            ' captured old value back.
            GridView.DeleteRow(wRowHandle)
         Else
            GridView.SetRowCellValue(wRowHandle, e.Column, mAlterWert)
         End If
      Else
         ' The real key replaces the placeholder so later edits of this row take SaveData's UPDATE
         ' branch.
         If wNew = True Then GridView.SetRowCellValue(wRowHandle, GridView.Columns(mIndexColumn), wKey)
      End If

   End Sub
   ' **************************************************************************************
   ' Methode: 		<<private SchluesselVon(Integer)As String>>
   '
   ' Parameter:	Integer-Zahl mit Zeilenindex v. Gridview
   ' Rückgabe:	String-Wert mit Schlüsselfeldinhalt
   ' Beschreibung:	Liest Schlüsselfeldinhalt aus dem Grid.
   ' Aufrufe:		---
   ' **************************************************************************************
   Private Function SchluesselVon(ByVal RowHandle As Integer) As String

      Dim wOut As Object

      ' Nothing gives "", which DeleteItems treats as a row to skip.
      wOut = GridView.GetRowCellValue(RowHandle, mIndexColumn)
      If wOut Is Nothing Then Return ""

      Return wOut.ToString

   End Function
   ' **************************************************************************************
   ' Methode: 		<<private AddNewItem>>
   '
   ' Beschreibung:	Fügt eine neue Zeile ins Grid ein und öffnet den Editor der ersten
   ' 				sichtbaren editierbaren Spalte.
   ' **************************************************************************************
   Private Sub AddNewItem()

      Dim wNewRow As System.Data.DataRow
      Dim wSet As DataTable
      Dim wCol As String
      Dim wColumn As GridColumn
      Dim wRowHandle As Integer
      Dim wIDValue As String

      ' DataSource is Nothing when FillGrid returned early, and then no row can be added.
      wSet = CType(GridControl.DataSource, DataTable)
      If wSet Is Nothing Then Exit Sub

      wNewRow = wSet.NewRow

      ' Placeholder key lets CellValueChanged recognise the row as not yet saved; Identity and
      ' NextID both use 0.
      Select Case mNewIDType
         Case eNewIDType.NewGUID
            wNewRow(mIndexColumn) = Guid.Empty
            wIDValue = Guid.Empty.ToString
         Case Else
            wNewRow(mIndexColumn) = 0
            wIDValue = "0"
      End Select

      ' Row exists only in the DataTable; nothing reaches the database until the first edited cell
      ' is saved.
      wSet.Rows.Add(wNewRow)
      GridView.RefreshData()

      wColumn = Nothing
      ' Picks the first listed column that exists and is visible; if none qualifies, the row stays
      ' unsaved with no editor opened.
      For Each wCol In mEditableColumns
         Dim wTemp As GridColumn = GridView.Columns(wCol.Trim)
         If wTemp Is Nothing = False AndAlso wTemp.Visible = True Then
            wColumn = wTemp
            Exit For
         End If
      Next
      If wColumn Is Nothing Then Exit Sub

      ' LocateByValue returns Int32.MinValue when no row holds the placeholder key.
      wRowHandle = GridView.LocateByValue(mIndexColumn, wIDValue)
      If wRowHandle = Int32.MinValue Then Exit Sub

      GridView.FocusedRowHandle = wRowHandle
      GridView.FocusedColumn = wColumn
      ' Opening the editor raises ShowingEditor, which arms the flag, so the first value entered
      ' goes through SaveData's insert branch.
      GridView.ShowEditor()

   End Sub
   ' **************************************************************************************
   ' Methode: 		<<private DeleteItems>>
   '
   ' Parameter:	---
   ' Rückgabe:	---
   ' Beschreibung: Löschen eines Datensatzes aus dem Grid bzw. der Datenbank oder Setzen des Löschflags
   ' Aufrufe: 	---
   ' **************************************************************************************
   Private Sub DeleteItems()

      Dim wAccess As New clsAccess
      Dim wRowHandle As Integer
      Dim wKey As String
      Dim wSql As String
      Dim wEntries As Integer()
      Dim wMeldung As String

      wEntries = GridView.GetSelectedRows
      If wEntries Is Nothing Then Exit Sub
      If wEntries.Length = 0 Then Exit Sub

      wMeldung = "Möchten Sie diese Einträge wirklich löschen?"
      If wEntries.Length = 1 Then wMeldung = "Möchten Sie diesen Eintrag wirklich löschen?"
      ' Singular or plural question by selection size; any answer other than Yes deletes nothing.
      If clsMeldung.Zeige(wMeldung, mAppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub

      ' Handles are sorted ascending and walked from the highest down, because deleting a row
      ' shifts the handles after it; e.g. selections 2 and 5 delete 5 first, leaving 2 valid.
      System.Array.Sort(wEntries)
      For wRowHandle = wEntries.Length - 1 To 0 Step -1
         Dim wRow As Integer = wEntries(wRowHandle)
         wKey = SchluesselVon(wRow)
         ' Rows without a key value are skipped.
         If wKey = "" Then Continue For
         Select Case mDeleteType
            Case eDeleteType.DeleteRecord
               ' Key is compared as a quoted literal with apostrophes doubled, e.g. O'B becomes
               ' 'O''B'.
               wSql = "DELETE FROM " & mTableName & " WHERE " & mIndexColumn & "='" & wKey.Replace("'", "''") & "'"
               ' The grid row is removed only when Execute reports at least one affected row.
               If wAccess.Execute(mConnection, wSql, 0, Nothing, True) > 0 Then GridView.DeleteRow(wRow)
            Case eDeleteType.FlagDeleted
               ' The record stays in the table with Flag_Deleted set to 1; FillGrid filters it out
               ' only if the where clause does.
               wSql = "UPDATE " & mTableName & " SET Flag_Deleted=1 WHERE " & mIndexColumn & "='" & wKey.Replace("'", "''") & "'"
               If wAccess.Execute(mConnection, wSql, 0, Nothing, True) > 0 Then GridView.DeleteRow(wRow)
         End Select
      Next

   End Sub
   ' **************************************************************************************
   ' Methode: 		<<private boolean :: SaveData(string,string,string)>>
   '
   ' Parameter:	(ByRef KeyValue As String, FieldName As String, FieldValue As String)
   '              Schlüssel(in)/eingetragener Schlüssel(out),Fieldname=> aktuelle Spalte,
   '              FieldValue=> aktueller Wert .
   ' Rückgabe:	Es wurde etwas eingetragen oder geändert.
   ' Beschreibung:	Speichert die geänderten Daten.
   ' Aufrufe: 	---
   ' **************************************************************************************
   Private Function SaveData(ByRef KeyValue As String, FieldName As String, FieldValue As String) As Boolean

      Dim wAccess As New clsAccess
      Dim wSql As String
      Dim wGUID As Guid
      Dim wID As Integer
      ' Apostrophes are doubled so value and key can sit inside single-quoted SQL literals.
      Dim wValue As String = FieldValue.Replace("'", "''")
      Dim wKey As String = KeyValue.Replace("'", "''")

      ' A real key means an UPDATE of this one field; success is at least one affected row.
      If KeyValue <> "0" And KeyValue <> Guid.Empty.ToString Then
         ' Datensatz update
         wSql = "UPDATE " & mTableName & " SET " & FieldName & "='" & wValue & "' WHERE " & mIndexColumn & "='" & wKey & "'"
         Return (wAccess.Execute(mConnection, wSql, 0, Nothing, True) > 0)
      Else
         ' Neuen Datensatz einfügen
         Select Case mNewIDType
            Case eNewIDType.NewGUID
               ' GUID is created here and inserted with the field; KeyValue changes only when the
               ' insert succeeds.
               wGUID = Guid.NewGuid
               wSql = "INSERT INTO " & mTableName & " (" & mIndexColumn & "," & FieldName & ") VALUES ('" & wGUID.ToString & "','" & wValue & "')"
               If wAccess.Execute(mConnection, wSql, 0, Nothing, True) > 0 Then
                  KeyValue = wGUID.ToString
                  Return True
               Else
                  Return False
               End If

            Case eNewIDType.NextID
               ' New key is the DMax result for the index column plus one, e.g. 41 gives 42.
               wID = CInt(wAccess.DMax(mConnection, mIndexColumn, mTableName, "", 0, Nothing, True)) + 1
               wSql = "INSERT INTO " & mTableName & " (" & mIndexColumn & "," & FieldName & ") VALUES ('" & wID & "','" & wValue & "')"
               If wAccess.Execute(mConnection, wSql, 0, Nothing, True) > 0 Then
                  KeyValue = wID.ToString
                  Return True
               Else
                  Return False
               End If

            Case eNewIDType.Identity
               ' Only the edited field is inserted, then the DMax result for the index column is
               ' taken as the new row's key.
               wSql = "INSERT INTO " & mTableName & " (" & FieldName & ") VALUES ('" & wValue & "')"
               If wAccess.Execute(mConnection, wSql, 0, Nothing, True) > 0 Then
                  wID = CInt(wAccess.DMax(mConnection, mIndexColumn, mTableName, "", 0, Nothing, True))
                  KeyValue = wID.ToString
                  Return True
               Else
                  Return False
               End If

         End Select
      End If

      ' Reached when AddType has none of the three values, e.g. 0, so no insert runs and
      ' CellValueChanged drops the placeholder row.
      Return False

   End Function
   ' **************************************************************************************
   ' Methode: 		<<private Header_CustomButtonClick>>
   '
   ' Parameter:	(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) 
   ' Rückgabe:	---
   ' Beschreibung:	Click event handler for custom buttons
   ' Aufrufe: 	---
   ' **************************************************************************************
   Private Sub Header_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Header.CustomButtonClick

      ' Button identifier is compared with the constants given to Anlegen in Shown; other buttons
      ' are ignored.
      Select Case Kopfschaltflaechen.KennungVon(e)
         Case cKnopfAdd
            Call AddNewItem()
         Case cKnopfDelete
            Call DeleteItems()
      End Select

   End Sub
   ' **************************************************************************************
   ' Methode: 		<<GridView_SelectionChanged>>
   '
   ' Parameter:	(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs)
   ' Rückgabe:	---
   ' Beschreibung:	Selection of rows was changed
   ' Aufrufe: 	---
   ' **************************************************************************************
   Private Sub GridView_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView.SelectionChanged

      ' Delete button is enabled exactly while at least one row is selected.
      Kopfschaltflaechen.Freigeben(Header, cKnopfDelete, GridView.SelectedRowsCount > 0)

   End Sub
   ' **************************************************************************************
   ' Methode: 		<<FormFooter_OKButtonClick>>
   '
   ' Parameter:	---
   ' Rückgabe:	---
   ' Beschreibung:	Close button was clicked, close form
   ' Aufrufe: 	---
   ' **************************************************************************************
   Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

      ' DialogResult is set before closing so a ShowDialog caller receives OK; edits were already
      ' written when each cell changed.
      DialogResult = System.Windows.Forms.DialogResult.OK
      Close()

   End Sub

End Class
End Namespace
