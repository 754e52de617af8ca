''' <summary>
''' Stellt eine Maske zur Verfügung, in der die Spalten bestimmt werden können, die man sehen will. Dafür wird jeder Spaltentyp in einer Liste
''' angelegt. Siehe dazu <see cref="AddTypeColumn"></see>.
''' </summary>
''' <remarks>Siehe auch die Eigenschaft <see cref="NORNERIO.Standard.BaseClasses.ConfigParams.ColumnSelection"></see></remarks>
Public Class frmColumnSelection
    ''' <summary>
    ''' One entry in a type's column list. ColumnName is stored trimmed, Tag is what CheckedItems
    ''' and UnCheckedItems hand back, and IsSelected only sets the checkbox's starting state when
    ''' FillGrid builds the table.
    ''' </summary>
    Private Structure ColumnSelect
        Dim ColumnName As String
        Dim Tag As Object
        Dim IsSelected As Boolean
    End Structure

    ''' <summary>
    ''' One column type with its own column list. The Columns list is created in AddType. A copy of
    ''' this structure made by For Each still points to the same list, so AddTypeColumn can add
    ''' columns through its loop variable and the entry in _Types sees them.
    ''' </summary>
    Private Structure ColumnType
        Dim TypeName As String
        Dim Tag As Object
        Dim Columns As List(Of ColumnSelect)
    End Structure

    ''' <summary>
    ''' Handle, der geworfen wird, wenn der Übernehmen-Button gedrückt wurde
    ''' </summary>
    Public Event ApplyButtonClick()
    Private _SelectionBackColor As System.Drawing.Color = System.Drawing.Color.FromArgb(192, 221, 252)
    ''' <summary>
    ''' Gibt die Hintergrundfarbe jeder zweiten Zeile im DataGridView an
    ''' </summary>
    ''' <remarks>Default ist SystemColors.Info</remarks>
    Public Property AlternatingRowColor() As Color
        Get
            Return _AlternatingRowColor
        End Get
        Set(ByVal Value As Color)
            _AlternatingRowColor = Value
            ' Re-applying the styles right away means a new colour also shows on a grid that is
            ' already on screen.
            InitForm()
        End Set
    End Property

    Private _AlternatingRowColor As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 255, 225)
    ''' <summary>
    ''' Gibt die Hintergrundfarbe einer markierten Zeile im DataGridView an
    ''' </summary>
    ''' <remarks>Default ist SystemColors.GradientActiveCaption</remarks>
    Public Property SelectionBackColor() As Color
        Get
            Return _SelectionBackColor
        End Get
        Set(ByVal Value As Color)
            _SelectionBackColor = Value
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' All registered types, in the order AddType added them. FillTypes uses this order for the
    ''' combo box. When the combo box is hidden, CheckedItems and UnCheckedItems only look at the
    ''' first entry.
    ''' </summary>
    Private _Types As New List(Of ColumnType)
    ''' <summary>
    ''' Gibt eine List(Of String) mit den eingeschalteten Spalten zurück
    ''' </summary>
    ''' <remarks>only get</remarks>
    Public ReadOnly Property CheckedItems() As List(Of String)
        Get
            ' For each row whose Sichtbar cell is True, finds the type on display and collects the
            ' Tag of every column whose trimmed name matches the row's Spalte text, ignoring case.
            ' If a name appears twice in a type, both Tags are added for each such row.
            Dim Ergeb As New List(Of String)
            For i As Integer = 0 To DataGridView.Rows.Count - 1
                If DataGridView.Rows(i).Cells("Sichtbar").Value = True Then
                    For Each CT As ColumnType In _Types
                        ' When the combo box is hidden (only one type), this condition holds for
                        ' the first type. Exit For then stops the search after that one type.
                        If CT.Tag = SelectedType Or Not cboTypes.Visible Then
                            For Each CS As ColumnSelect In CT.Columns
                                If CS.ColumnName.ToLower.Trim = DataGridView.Rows(i).Cells("Spalte").Value.ToString.ToLower.Trim Then
                                    Ergeb.Add(CS.Tag)
                                End If
                            Next
                            Exit For
                        End If
                    Next
                End If
            Next
            Return Ergeb
        End Get
    End Property

    ''' <summary>
    ''' Gibt eine List(Of String) mit den ausgeschalteten Spalten zurück
    ''' </summary>
    ''' <remarks>Only get</remarks>
    Public ReadOnly Property UnCheckedItems() As List(Of String)
        Get
            ' Mirrors CheckedItems, but collects the Tags of rows whose Sichtbar cell is False.
            Dim Ergeb As New List(Of String)
            For i As Integer = 0 To DataGridView.Rows.Count - 1
                If DataGridView.Rows(i).Cells("Sichtbar").Value = False Then
                    For Each CT As ColumnType In _Types
                        If CT.Tag = SelectedType Or Not cboTypes.Visible Then
                            For Each CS As ColumnSelect In CT.Columns
                                If CS.ColumnName.ToLower.Trim = DataGridView.Rows(i).Cells("Spalte").Value.ToString.ToLower.Trim Then
                                    Ergeb.Add(CS.Tag)
                                End If
                            Next
                            Exit For
                        End If
                    Next
                End If
            Next
            Return Ergeb
        End Get
    End Property

    ''' <summary>
    ''' Turns Nothing and DBNull into ValueIfNull, by default an empty string. The letter search
    ''' uses it so that ToString never runs on an empty cell.
    ''' </summary>
    Private Function NZ(ByVal oValue As Object, Optional ByVal ValueIfNull As Object = "") As Object
        Try
            If oValue Is Nothing Then
                Return ValueIfNull
            ElseIf oValue Is DBNull.Value Then
                Return ValueIfNull
            Else
                Return oValue
            End If
        Catch ex As Exception
            Return ValueIfNull
        End Try
    End Function

    ''' <summary>
    ''' Entfernt alle Typen/Spalten aus dem Hauptspeicher
    ''' </summary>
    Public Sub ClearTypes()
        ' Only the list is emptied; the combo box and the grid keep showing the old content until
        ' FillTypes or FillGrid runs again.
        _Types.Clear()
    End Sub

    'Kümmert sich den ganzen Formkram
    Private Sub InitForm()
        ' Normal rows and alternating rows get the same selection colours. Only the unselected
        ' background differs: white, or AlternatingRowColor.
        With DataGridView
            .AlternatingRowsDefaultCellStyle.SelectionBackColor = SelectionBackColor
            .AlternatingRowsDefaultCellStyle.BackColor = AlternatingRowColor
            .AlternatingRowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.White
            .RowsDefaultCellStyle.SelectionBackColor = SelectionBackColor
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black

        End With
    End Sub

    ''' <summary>
    ''' Fügt einen Datensatz einer Spaltentypenliste hinzu
    ''' </summary>
    ''' <param name="TypeName">Name des Spaltentyps (z.B. Adressen, Kreditoren, etc.)</param>
    ''' <param name="Tag">Beliebiges Object zur Identifikation des Datensatzes (meist eine ID)</param>
    Public Function AddType(ByVal TypeName As String, ByVal Tag As Object) As Boolean
        ' Names are not checked for duplicates, and the result is always True. If a second type
        ' has the same name (case ignored), it never receives columns, because AddTypeColumn and
        ' FillGrid use the first match.
        Dim CT As ColumnType
        CT.TypeName = TypeName.Trim
        CT.Tag = Tag
        CT.Columns = New List(Of ColumnSelect)
        _Types.Add(CT)
        Return True
    End Function

    ''' <summary>
    ''' Fügt eine Spalte einem Spaltentyp hinzu
    ''' </summary>
    ''' <param name="TypeName">Name des Types (siehe dazu <see cref="AddType">AddType</see>)</param>
    ''' <param name="ColumnName">Spaltenname</param>
    ''' <param name="Tag">Beliebiges Object zur Identifikation der Spalte (Meist eine ID)</param>
    ''' <param name="IsSelected">Gibt an, ob die Spalte standardmäßig ein- oder ausgeschaltet sein soll</param>
    Public Function AddTypeColumn(ByVal TypeName As String, ByVal ColumnName As String, ByVal Tag As Object, ByVal IsSelected As Boolean) As Boolean
        ' Finds the first type whose trimmed name matches, ignoring case, and returns False when
        ' none matches. So AddType must be called for a type before columns are added to it.
        For Each CT As ColumnType In _Types
            If CT.TypeName.ToLower.Trim = TypeName.ToLower.Trim Then
                Dim CS As ColumnSelect
                CS.ColumnName = ColumnName.Trim
                CS.Tag = Tag
                CS.IsSelected = IsSelected
                CT.Columns.Add(CS)
                Return True
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Übergibt die Spalten eines Type's an das DataGrid zur Anzeige
    ''' </summary>
    ''' <param name="TypeName">Typenname (siehe <see cref="AddType">AddType</see>)</param>
    Private Sub FillGrid(ByVal TypeName As String)
        'Tabelle mit den Spalten des gewünschten Types laden
        Dim TypeTable As New DataTable
        Dim DR As DataRow
        With TypeTable
            'Kurzzeitig das Datasource entfernen, um Fehlermeldungen zu vermeiden
            DataGridView.DataSource = Nothing
            'Spalten anlegen
            .Columns.Add("Sichtbar", GetType(Boolean))
            ' The names "Sichtbar" and "Spalte" are the keys that CheckedItems, UnCheckedItems,
            ' the key handling and the button handlers use to reach the grid cells.
            .Columns.Add("Spalte", GetType(String))
            ' Only the first type with a matching name is loaded. An unknown name gives a table
            ' with both columns but no rows.
            For Each CT As ColumnType In _Types
                If CT.TypeName.ToLower.Trim = TypeName.ToLower.Trim Then
                    'Zeilen einfügen
                    For Each CS As ColumnSelect In CT.Columns
                        DR = TypeTable.Rows.Add()
                        With DR
                            .Item("Sichtbar") = CS.IsSelected
                            .Item("Spalte") = CS.ColumnName
                        End With
                    Next
                    Exit For
                End If
            Next
        End With
        With DataGridView
            ' Binding creates the grid columns from the table. After that the widths are weighted
            ' 10 to 90 and the rows are sorted by name. The grid order can therefore differ from
            ' the order the columns were added in, which is why CheckedItems matches rows by name
            ' and not by position.
            .DataSource = TypeTable
            .AllowUserToResizeColumns = False
            .Columns("Sichtbar").FillWeight = 10
            .Columns("Spalte").FillWeight = 90
            .Sort(DataGridView.Columns("Spalte"), ComponentModel.ListSortDirection.Ascending)
        End With
    End Sub

    ''' <summary>
    ''' Füllt die Typ-Liste am Anfang des Dialogs
    ''' </summary>
    Public Sub FillTypes()
        ' With two or more types, each one goes into the combo box as a ListViewItem carrying its
        ' name and Tag, and no entry is preselected, so the grid stays as it is until a type is
        ' chosen. With exactly one type, the combo box is hidden and the grid is loaded at once.
        ' At least one type must be registered, or Item(0) throws.
        Dim item As ListViewItem
        cboTypes.Items.Clear()
        If _Types.Count > 1 Then
            For Each CT As ColumnType In _Types
                item = New ListViewItem()
                With item
                    .Text = CT.TypeName
                    .Tag = CT.Tag
                End With
                cboTypes.Items.Add(item)
            Next
            cboTypes.DisplayMember = "Text"
            cboTypes.Visible = True
        Else
            cboTypes.Visible = False
            FillGrid(_Types.Item(0).TypeName)
        End If
    End Sub

    ''' <summary>
    ''' Setzt spezifische Tastenfunktionen um.
    ''' </summary>
    ''' <param name="KeyCode">Windows Keycode des gedrückten Keys</param>
    Private Sub KeyDownInt(ByVal KeyCode As Integer)
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Space
                DataGridView.Focus()
                For Each DR As DataGridViewRow In DataGridView.SelectedRows
                    ' Flips the checkbox of every selected row, not only the current one.
                    DR.Cells("Sichtbar").Value = Not DR.Cells("Sichtbar").Value
                Next
            Case System.Windows.Forms.Keys.Enter
                FormFooter_OKButtonClick()
            Case System.Windows.Forms.Keys.Escape
                FormFooter_CancelButtonClick()
            Case System.Windows.Forms.Keys.Up
                ' Moves the selection one row up and stops at row 0. It scrolls to the new row
                ' only if that row is out of view.
                If DataGridView.SelectedRows.Count = 0 Then Exit Sub
                Dim StartRow As Integer = DataGridView.SelectedRows(0).Index
                Dim NewRow As Integer = StartRow - 1
                If NewRow < 0 Then NewRow = 0
                DataGridView.Rows(StartRow).Selected = False
                DataGridView.Rows(NewRow).Selected = True
                If Not DataGridView.Rows(NewRow).Displayed Then DataGridView.FirstDisplayedScrollingRowIndex = NewRow

            Case System.Windows.Forms.Keys.Down
                ' Moves the selection one row down and stops at the last row. If the new row is
                ' out of view, the grid scrolls by one row.
                If DataGridView.SelectedRows.Count = 0 Then Exit Sub
                Dim StartRow As Integer = DataGridView.SelectedRows(0).Index
                Dim NewRow As Integer = StartRow + 1
                If NewRow > DataGridView.Rows.Count - 1 Then NewRow = DataGridView.Rows.Count - 1
                DataGridView.Rows(StartRow).Selected = False
                DataGridView.Rows(NewRow).Selected = True
                If Not DataGridView.Rows(NewRow).Displayed Then DataGridView.FirstDisplayedScrollingRowIndex = DataGridView.FirstDisplayedScrollingRowIndex + 1
            ' The values of Keys.A to Keys.Z are the character codes of the upper-case letters, so
            ' Chr(KeyCode) gives the pressed letter. The search starts below the current row and
            ' then wraps from the top. Example with rows Adresse, Bank, Betrag and Bank selected:
            ' pressing B finds Betrag (row 2). Pressing B again finds nothing below row 2, so the
            ' wrap-around loop finds Bank at row 1. If nothing matches, the selection stays where
            ' it is.
            Case Keys.A To Keys.Z
                If DataGridView.SelectedRows.Count = 0 Then Exit Sub
                Dim StartRow As Integer = DataGridView.SelectedRows(0).Index
                Dim FoundIdx As Integer = StartRow
                Dim i As Integer
                For i = StartRow + 1 To DataGridView.RowCount - 1
                    If NZ(DataGridView.Rows(i).Cells("Spalte").Value).ToString.ToUpper.StartsWith(Chr(KeyCode).ToString.ToUpper) Then
                        FoundIdx = i
                        Exit For
                    End If
                Next
                If FoundIdx = StartRow Then
                    'von oben aus noch mal suchen
                    For i = 0 To StartRow
                        If NZ(DataGridView.Rows(i).Cells("Spalte").Value).ToString.ToUpper.StartsWith(Chr(KeyCode).ToString.ToUpper) Then
                            FoundIdx = i
                            Exit For
                        End If
                    Next
                End If
                DataGridView.Rows(StartRow).Selected = False
                DataGridView.Rows(FoundIdx).Selected = True
                If Not DataGridView.Rows(FoundIdx).Displayed Then DataGridView.FirstDisplayedScrollingRowIndex = FoundIdx
        End Select
    End Sub

    Private Sub frmColumnSelection_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' All key handling of the form goes through KeyDownInt, so Enter and Escape act like the
        ' OK and Cancel buttons.
        KeyDownInt(e.KeyCode)

    End Sub

    Private Sub frmColumnSelection_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        With FormFooter
            .OKButtonText = "OK"
            .CancelButtonText = "Abbrechen"
            .ApplyButtonText = "Übernehmen"
        End With
        ' Builds the types list again only when the number of combo entries differs from the
        ' number of types. With a single type the hidden combo box has no entries, so every Shown
        ' reloads the grid. The checkbox column is sized afterwards because FillGrid recreates the
        ' grid columns.
        If _Types.Count <> cboTypes.Items.Count Then FillTypes()
        DataGridView.Columns("Sichtbar").Width = 40
        DataGridView.Columns("Sichtbar").MinimumWidth = 40
        DataGridView.Focus()
    End Sub

    Private Sub cboTypes_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypes.SelectedValueChanged
        ' The combo box shows the type name, and FillGrid looks the type up by that name.
        FillGrid(cboTypes.Text)
        DataGridView.Focus()
    End Sub

    Private Sub DataGridView_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView.CellMouseClick
        ' A click on a header has RowIndex -1 and is ignored. Column 0 is Sichtbar because it is
        ' the first column of the bound table, so a click there flips the checkbox.
        If e.RowIndex < 0 Then Exit Sub
        Select Case e.ColumnIndex
            Case 0
                DataGridView.Rows(e.RowIndex).Cells("Sichtbar").Value = Not DataGridView.Rows(e.RowIndex).Cells("Sichtbar").Value
        End Select
    End Sub

    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        ' Apply raises the event but leaves the dialog open, so listeners can read CheckedItems
        ' and the user can keep editing.
        RaiseEvent ApplyButtonClick()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Cancel raises no event, so nothing outside the dialog is told about the changes.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' The event is raised before the dialog closes, so handlers still read the current grid.
        ' The Enter key takes this same path.
        RaiseEvent ApplyButtonClick()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdON.Click
        'Ausgewählte Spalten einschalten
        For i As Integer = 0 To DataGridView.SelectedRows.Count - 1
            ' Turns on every selected row, then puts the focus back on the grid so the key
            ' handling keeps working.
            DataGridView.SelectedRows(i).Cells("Sichtbar").Value = True
        Next
        DataGridView.Focus()
    End Sub

    Private Sub cmdOFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOFF.Click
        'Ausgewählte Spalten ausschalten
        For i As Integer = 0 To DataGridView.SelectedRows.Count - 1
            ' Turns off every selected row, then gives the focus back to the grid.
            DataGridView.SelectedRows(i).Cells("Sichtbar").Value = False
        Next
        DataGridView.Focus()
    End Sub

    Private Sub DataGridView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView.KeyDown
        Select Case e.KeyCode
            Case Keys.Down, Keys.Up
                ' hier behandeln wir Cursor hoch und runter manuell
                e.Handled = True
                e.SuppressKeyPress = True
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Gibt an, welcher Typ gerade angezeigt wird
    ''' </summary>
    ''' <returns>⇒Tag Object der gewählten Type</returns>
    ''' <remarks>Ein object</remarks>
    Public Property SelectedType() As Object
        Get
            ' Returns the Tag of the chosen combo entry, or Nothing when no entry is chosen, for
            ' example when only one type exists and the combo box is empty.
            Dim Item As ListViewItem = TryCast(Me.cboTypes.SelectedItem, ListViewItem)
            If Item IsNot Nothing Then
                Return Item.Tag
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Object)
            ' Selects the first entry whose Tag equals the value. Changing the selection raises
            ' SelectedValueChanged, which reloads the grid for that type. If no Tag matches, the
            ' selection stays as it is.
            For Each item As ListViewItem In cboTypes.Items
                If item.Tag = value Then
                    cboTypes.SelectedItem = item
                    Exit For
                End If
            Next
        End Set
    End Property
End Class
