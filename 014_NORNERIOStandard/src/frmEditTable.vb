' A dialog form that loads one database table into a grid and writes each edited cell straight
' back to the database as the edit completes. The constructor stores the connection, table, key
' column and optional filter. The Shown handler picks which buttons appear and loads the rows
' through FillGrid. CellBeginEdit decides whether a cell may be edited, keeps its old value and
' marks it in mActiveCell; CellValidated then calls SaveData, which updates rows with a real key
' and inserts rows that AddNewItem created with a placeholder key (0 or the empty GUID).
' DeleteItems removes or flags the selected rows in the database, and the grid row goes only when
' a row was affected.
Imports NORNERIO.Standard.Components


Public Class frmEditTable

#Region "Konstanten"

    ''' <summary>
    ''' Chooses how SaveData obtains the key of a new row; the values start at 1, so an AddType that
    ''' was never set stays 0 and the Shown handler hides the add button.
    ''' </summary>
    Public Enum eNewIDType
        Identity = 1
        NextID = 2
        NewGUID = 3
    End Enum

    ''' <summary>
    ''' Chooses whether DeleteItems removes the record or sets its Flag_Deleted column; an unset
    ''' value (0) hides the delete button.
    ''' </summary>
    Public Enum eDeleteType
        FlagDeleted = 1
        DeleteRecord = 2
    End Enum

#End Region

#Region "Properties"
    Property DeleteType As eDeleteType
        Get
            Return mDeleteType
        End Get
        Set(value As eDeleteType)
            mDeleteType = value
        End Set
    End Property

    Property AddType As eNewIDType
        Get
            Return mNewIDType
        End Get
        Set(value As eNewIDType)
            mNewIDType = value
        End Set
    End Property

    ''' <summary>
    ''' Column names made invisible by FillGrid; each name is looked up directly in the grid's
    ''' columns, so it must match a column returned by the query.
    ''' </summary>
    Property HideColumns As Collection
        Get
            Return mHideColumns
        End Get
        Set(value As Collection)
            mHideColumns = value
        End Set
    End Property

    ''' <summary>
    ''' Column names that CellBeginEdit lets the user edit and that AddNewItem uses to place the
    ''' cursor; the comparison trims and ignores case.
    ''' </summary>
    Property EditableColumns As Collection
        Get
            Return mEditableColumns
        End Get
        Set(value As Collection)
            mEditableColumns = value
        End Set
    End Property


    Overloads Property Icon As Icon
        Get
            Return MyBase.Icon
        End Get
        Set(value As Icon)
            MyBase.Icon = value
        End Set
    End Property


    Overloads Property AutoSizeColumnsMode As DataGridViewAutoSizeColumnsMode
        Get
            Return Me.DataGridView.AutoSizeColumnsMode
        End Get
        Set(value As DataGridViewAutoSizeColumnsMode)
            Me.DataGridView.AutoSizeColumnsMode = value
        End Set
    End Property

    Property AppTitle As String
        Get
            Return mAppTitle
        End Get
        Set(value As String)
            ' The value is trimmed, so the setter needs a value that is not Nothing; the same
            ' holds for IndexColumn, Text and HeaderTitle.
            mAppTitle = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Name of the key column; SaveData writes with it in WHERE clauses, and its cell values of "0"
    ''' or the empty GUID mark rows not yet in the database.
    ''' </summary>
    Property IndexColumn As String
        Get
            Return mIndexColumn
        End Get
        Set(value As String)
            mIndexColumn = value.Trim
        End Set
    End Property

    Overloads Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            MyBase.Text = value.Trim
        End Set
    End Property

    Property HeaderTitle As String
        Get
            Return mHeaderTitle
        End Get
        Set(value As String)
            mHeaderTitle = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Read only by FillGrid when the form is shown, so this and the other Allow flags must be set
    ''' before showing the form.
    ''' </summary>
    Property AllowEdit As Boolean
        Get
            Return mAllowEdit
        End Get
        Set(value As Boolean)
            mAllowEdit = value
        End Set
    End Property

    Property AllowAdd As Boolean
        Get
            Return mAllowAdd
        End Get
        Set(value As Boolean)
            mAllowAdd = value
        End Set
    End Property

    Property AllowDelete As Boolean
        Get
            Return mAllowDelete
        End Get
        Set(value As Boolean)
            mAllowDelete = value
        End Set
    End Property

#End Region

#Region "Privte Membervariabeln"

    Private mHideColumns As Collection = New Collection(),
            mEditableColumns As Collection = New Collection()

    Private mConnection As Object = Nothing,
            mAppTitle As String = "",
            mTableName As String = "",
            mIndexColumn As String = "",
            mHeaderTitle As String = "",
            mWhereClause As String = "",
            mNewIDType As eNewIDType,
            mDeleteType As eDeleteType,
            mAllowEdit As Boolean = False,
            mAllowAdd As Boolean = False,
            mAllowDelete As Boolean = False

    ''' <summary>
    ''' Set by CellBeginEdit only for an editable cell and cleared by CellValidated, so each
    ''' permitted edit is saved once and validating other cells does nothing.
    ''' </summary>
    Private mActiveCell As DataGridViewCell

#End Region

    ''' <summary>
    ''' An empty WhereClause loads the whole table; a non-empty one is appended after WHERE exactly
    ''' as given.
    ''' </summary>
    Public Sub New(ByVal Connection As Object, ByVal TableName As String, ByVal IndexColumn As String, Optional ByVal WhereClause As String = "")

        MyBase.New()
        InitializeComponent()
        Me.KryptonHG.ValuesPrimary.Image = Nothing
        Me.KryptonHG.ValuesSecondary.Heading = " "

        mConnection = Connection
        mTableName = TableName

        mIndexColumn = IndexColumn
        mWhereClause = WhereClause

    End Sub

    Private Sub frmEditTable_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim ress As New Ressourcen16.clsRessources

        ' Both the flag and a chosen AddType are required, so AllowAdd alone does not show the
        ' button; deletion follows the same rule.
        If (mAllowAdd = True) And (mNewIDType <> 0) Then
            btn_Add.Visible = True
            btn_Add.Image = ress.GetImage(Ressourcen16.eIcons.CreateNewItem)
        Else
            btn_Add.Visible = False
        End If

        If (mAllowDelete = True) And (mDeleteType <> 0) Then
            btn_Delete.Visible = True
            btn_Delete.Image = ress.GetImage(Ressourcen16.eIcons.RemoveItem)
        Else
            btn_Delete.Visible = False
        End If

        '-----------------------------------------

        FillGrid()
        KryptonHG.ValuesPrimary.Heading = mHeaderTitle

    End Sub

    ''' <summary>
    ''' Loads every column of the table and sets up the grid; with AllowEdit off the grid is
    ''' read-only, and otherwise single cells are still filtered by CellBeginEdit.
    ''' </summary>
    Private Sub FillGrid()

        Dim tDBAccess As New clsAccess
        Dim sSQL As String
        Dim tQueryErgebnis As DataSet

        Try
            ' The filter extender is detached while the grid gets a new data source and attached
            ' again afterwards. If anything throws first, it is attached again when the error is shown.
            FilterExtender.DataGridView = Nothing

            sSQL = "SELECT * FROM " & mTableName
            If mWhereClause <> "" Then
                sSQL = sSQL & " WHERE " & mWhereClause
            End If

            tQueryErgebnis = tDBAccess.GetDataSet(mConnection, sSQL, 0, False, Nothing)

            ' When no DataSet comes back, the grid keeps its previous content and only the filter
            ' extender is attached again.
            If Not tQueryErgebnis Is Nothing Then

                With DataGridView

                    .DataSource = tQueryErgebnis.Tables(0)

                    .ScrollBars = ScrollBars.Both
                    .MultiSelect = True
                    .AllowUserToAddRows = False
                    .AllowUserToDeleteRows = False
                    .AllowUserToResizeRows = False

                    .RowHeadersVisible = False

                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    .AutoSize = True
                    .ReadOnly = Not mAllowEdit

                    ' Runs after DataSource is set, because the columns exist only once the table
                    ' is bound.
                    For Each FieldName As String In mHideColumns
                        DataGridView.Columns(FieldName).Visible = False
                    Next

                End With

            End If

            FilterExtender.DataGridView = DataGridView
        Catch ex As Exception
            FilterExtender.DataGridView = DataGridView
            MessageBox.Show(ex.Message, mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Cancels the edit for any column not listed in EditableColumns; any error while checking also
    ''' cancels it.
    ''' </summary>
    Private Sub DataGridView_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView.CellBeginEdit

        Dim bIsEditAble As Boolean = False
        mActiveCell = Nothing

        Try

            For Each FieldName As Object In mEditableColumns
                If FieldName.ToString.Trim.ToLower = DataGridView.Columns(e.ColumnIndex).Name.ToString.Trim.ToLower Then
                    bIsEditAble = True
                    Exit For
                End If
            Next

            ' The old value is kept in the cell's Tag for every cell, so CellValidated can put it
            ' back when an UPDATE fails.
            DataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = DataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If bIsEditAble Then
                mActiveCell = DataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex)
            End If

            e.Cancel = Not bIsEditAble
        Catch ex As Exception
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' Any row whose key is still the placeholder when this runs is dropped, together with every
    ''' other row holding the same placeholder, so an unsaved new row does not stay in the grid;
    ''' errors, for example a DBNull key, are ignored.
    ''' </summary>
    Private Sub DataGridView_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView.CellEndEdit
        Dim Col As Integer, sTemp As String
        Try
            sTemp = DataGridView.Rows(e.RowIndex).Cells(mIndexColumn).Value.ToString

            If (sTemp = "0") Or (sTemp = Guid.Empty.ToString) Then
                ' The variable runs over rows, not columns, and counts down so that RemoveAt does
                ' not shift rows still to be checked.
                For Col = DataGridView.Rows.Count - 1 To 0 Step -1
                    If DataGridView.Rows(Col).Cells(mIndexColumn).Value.ToString = sTemp Then
                        DataGridView.Rows.RemoveAt(Col)
                    End If
                Next
            End If

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Appends a row with a placeholder key to the bound table and opens it for editing; the real
    ''' key is set only when CellValidated saves the first value.
    ''' </summary>
    Private Sub AddNewItem()

        Dim Col As Integer, iInsertAt As Integer
        Dim Row As Integer

        Dim dt As DataTable = CType(DataGridView.DataSource, DataTable)
        Dim dr As DataRow = dt.NewRow

        ' Identity and NextID rows get 0 and NewGUID rows get Guid.Empty; those are exactly the
        ' values that SaveData, CellEndEdit and CellValidated treat as "not yet stored".
        With dr
            Select Case mNewIDType
                Case eNewIDType.NewGUID
                    .Item(mIndexColumn) = Guid.Empty

                Case eNewIDType.Identity, eNewIDType.NextID
                    .Item(mIndexColumn) = 0

            End Select
        End With

        dt.Rows.Add(dr)
        DataGridView.Refresh()

        ' Finds the first visible editable column; a match at index 0 does not stop the search, so
        ' with editable columns at 0 and 3 iInsertAt ends as 3, and it stays 0 only when no later
        ' one exists.
        For Col = 0 To DataGridView.Columns.Count - 1
            If DataGridView.Columns(Col).Visible Then
                For Each FieldName As String In mEditableColumns
                    If FieldName.Trim.ToLower = DataGridView.Columns(Col).Name.Trim.ToLower Then
                        iInsertAt = Col
                        Exit For
                    End If
                Next
            End If
            If iInsertAt > 0 Then Exit For
        Next

        ' The first row holding the placeholder gets the cursor; BeginEdit(False) opens the editor
        ' without selecting its text and passes through CellBeginEdit like a user edit.
        Select Case mNewIDType
            Case eNewIDType.NewGUID
                For Row = 0 To DataGridView.Rows.Count - 1
                    If DataGridView.Rows(Row).Cells(mIndexColumn).Value.ToString = Guid.Empty.ToString Then
                        DataGridView.CurrentCell = DataGridView.Rows(Row).Cells(iInsertAt)
                        DataGridView.BeginEdit(False)
                        Exit For
                    End If
                Next
            Case eNewIDType.Identity, eNewIDType.NextID
                For Row = 0 To DataGridView.Rows.Count - 1
                    If DataGridView.Rows(Row).Cells(mIndexColumn).Value.ToString = "0" Then
                        DataGridView.CurrentCell = DataGridView.Rows(Row).Cells(iInsertAt)
                        DataGridView.BeginEdit(False)
                        Exit For
                    End If
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Asks once for confirmation, then handles each selected row by key; any exception stops the
    ''' remaining rows silently.
    ''' </summary>
    Private Sub DeleteItems()

        Dim tDBAccess As New clsAccess
        Dim sSQL As String
        Dim id As String
        Dim iRow As Integer

        Try

            ' Wenn nichts markiert, nur return
            If DataGridView.SelectedRows.Count = 0 Then Exit Sub

            ' Rückfrage
            If DataGridView.SelectedRows.Count = 1 Then
                If MessageBox.Show("Möchten Sie diesen Eintrag wirklich löschen?", mAppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            Else
                If MessageBox.Show("Möchten Sie diese Einträge wirklich löschen?", mAppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            '---------------------------------------------------
            For iRow = DataGridView.SelectedRows.Count - 1 To 0 Step -1
                ' The loop counts down because removing a grid row shrinks SelectedRows, and a
                ' lower index stays valid after a higher one is removed.
                id = DataGridView.SelectedRows.Item(iRow).Cells(mIndexColumn).Value.ToString

                Select Case mDeleteType
                    Case eDeleteType.DeleteRecord
                        sSQL = "DELETE FROM " & mTableName & " WHERE " & mIndexColumn & "='" & Replace(id, "'", "''") & "'"
                        ' The grid row is removed only when the database reports at least one
                        ' affected row, so a key that no longer exists stays visible.
                        If tDBAccess.Execute(mConnection, sSQL, 0, Nothing) > 0 Then
                            DataGridView.Rows.Remove(DataGridView.SelectedRows(iRow))
                        End If

                    Case eDeleteType.FlagDeleted
                        ' Soft delete needs a Flag_Deleted column in the table; the row disappears
                        ' from the grid but stays in the database.
                        sSQL = "UPDATE " & mTableName & " SET Flag_Deleted=1 WHERE " & mIndexColumn & "='" & Replace(id, "'", "''") & "'"
                        If tDBAccess.Execute(mConnection, sSQL, 0, Nothing) > 0 Then
                            DataGridView.Rows.Remove(DataGridView.SelectedRows(iRow))
                        End If
                End Select

            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Writes one field value as a quoted string; for a new row KeyValue comes back holding the
    ''' created key, which CellValidated puts into the grid.
    ''' </summary>
    Private Function SaveData(ByRef KeyValue As String, ByVal FieldName As String, ByVal FieldValue As String) As Boolean

        Dim iTemp As Integer
        Dim gTemp As Guid

        Dim tDBAccess As New clsAccess
        Dim sSQL As String

        Try
            '-------------------------------------------------
            If (KeyValue <> "0") And (KeyValue <> Guid.Empty.ToString) Then
                ' A real key means the row exists, so only this one field is updated, and success
                ' depends on at least one row being affected.
                sSQL = "UPDATE " & mTableName & " SET " & FieldName & "='" & Replace(FieldValue, "'", "''") & "' WHERE " & mIndexColumn & "='" & Replace(KeyValue, "'", "''") & "'"
                If tDBAccess.Execute(mConnection, sSQL, 0, Nothing) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If

            '-------------------------------------------------
            Select Case mNewIDType
                Case eNewIDType.NewGUID
                    gTemp = Guid.NewGuid
                    sSQL = "INSERT INTO " & mTableName & " (" & mIndexColumn & "," & FieldName & ") VALUES ('" & gTemp.ToString & "','" & Replace(FieldValue, "'", "''") & "')"

                    If tDBAccess.Execute(mConnection, sSQL, 0, Nothing) > 0 Then
                        KeyValue = gTemp.ToString
                        Return True
                    Else
                        Return False
                    End If

                Case eNewIDType.NextID
                    ' The new key is the current maximum plus one, e.g. a largest key of 41 gives
                    ' 42; the maximum is read and the row inserted in two separate calls.
                    iTemp = CInt(tDBAccess.DMax(mConnection, mIndexColumn, mTableName, "", 0, Nothing)) + 1

                    sSQL = "INSERT INTO " & mTableName & " (" & mIndexColumn & "," & FieldName & ") VALUES ('" & iTemp & "','" & Replace(FieldValue, "'", "''") & "')"
                    If tDBAccess.Execute(mConnection, sSQL, 0, Nothing) > 0 Then
                        KeyValue = iTemp.ToString
                        Return True
                    Else
                        Return False
                    End If

                Case eNewIDType.Identity
                    ' The key column is left out so the database assigns it; the largest key in
                    ' the table is then read back as the new row's key.
                    sSQL = "INSERT INTO " & mTableName & " (" & FieldName & ") VALUES ('" & Replace(FieldValue, "'", "''") & "')"
                    If tDBAccess.Execute(mConnection, sSQL, 0, Nothing) > 0 Then
                        iTemp = CInt(tDBAccess.DMax(mConnection, mIndexColumn, mTableName, "", 0, Nothing))
                        KeyValue = iTemp.ToString
                        Return True
                    Else
                        Return False
                    End If

            End Select
            '-------------------------------------------------
        Catch ex As Exception
            ' Any error, and also an AddType matching no branch above, results in False, so the
            ' caller reverts or drops the row.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Only closes with OK; nothing is saved here because each cell was already written when it was
    ''' validated.
    ''' </summary>
    Private Sub btnUebernehmen_Click(sender As Object, e As EventArgs) Handles btnUebernehmen.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_Add_Click(sender As Object, e As EventArgs) Handles btn_Add.Click
        AddNewItem()
    End Sub

    Private Sub btn_Delete_Click(sender As Object, e As EventArgs) Handles btn_Delete.Click
        DeleteItems()
    End Sub

    ''' <summary>
    ''' Runs the save only for a cell that CellBeginEdit accepted; clearing mActiveCell first keeps
    ''' a second validation of the same cell from writing again.
    ''' </summary>
    Private Sub DataGridView_CellValidated1(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView.CellValidated
        If mActiveCell Is Nothing Then Exit Sub
        mActiveCell = Nothing

        Dim iRow As Integer, sTemp As String

        Try
            sTemp = DataGridView.Rows(e.RowIndex).Cells(mIndexColumn).Value.ToString

            ' A row with a real key gets an UPDATE, and the old value comes back from Tag if it
            ' fails. A placeholder row is inserted instead: on failure it is removed, and on
            ' success the row's placeholder key is replaced by the key SaveData returned.
            If (sTemp <> "0") And (sTemp <> Guid.Empty.ToString) Then
                If SaveData(sTemp, DataGridView.Columns(e.ColumnIndex).Name, DataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString) = False Then
                    DataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = DataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag
                    Exit Sub
                End If

            Else
                If SaveData(sTemp, DataGridView.Columns(e.ColumnIndex).Name, DataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString) = False Then
                    For iRow = DataGridView.Rows.Count - 1 To 0 Step -1
                        If DataGridView.Rows(iRow).Cells(mIndexColumn).Value.ToString = sTemp Then
                            DataGridView.Rows.RemoveAt(iRow)
                        End If
                    Next
                Else
                    For iRow = 0 To DataGridView.Rows.Count - 1
                        If (iRow = e.RowIndex) And ((DataGridView.Rows(iRow).Cells(mIndexColumn).Value.ToString = "0") Or (DataGridView.Rows(iRow).Cells(mIndexColumn).Value.ToString = Guid.Empty.ToString)) Then
                            DataGridView.Rows(iRow).Cells(mIndexColumn).Value = sTemp
                        End If
                    Next
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Visibility of the delete button is decided in the Shown handler; this only enables it while
    ''' at least one row is selected.
    ''' </summary>
    Private Sub DataGridView_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView.SelectionChanged

        If DataGridView.SelectedRows.Count > 0 Then
            btn_Delete.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        Else
            btn_Delete.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        End If
    End Sub

End Class
