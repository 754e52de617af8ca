' Lets the user tick which columns of one or more named types are visible and reports the tags of
' ticked or unticked columns. Callers register types with AddType and columns with AddTypeColumn,
' set Application, then show the form. The grid is bound to a fresh two-column DataTable
' (Sichtbar, Spalte) built from the chosen type. Ticks live only in the grid until
' StoreSelectedValues copies them back into that type's column list, which happens on type change,
' Apply, OK and every read of CheckedItems or UnCheckedItems. _IsShown stops that copy-back while
' the form is still filling itself.
Imports NORNERIO.MultiBaseCS.BaseClasses
Public Class frmColumnSelection

#Region "ApplyButtonClick Event"
    Public Event ApplyButtonClick()
#End Region

#Region "Private Structures"
    ''' <summary>
    ''' One named group of columns; Tag identifies the group in the combo and in every SelectedType
    ''' comparison.
    ''' </summary>
    Private Structure ColumnType
        Public TypeName As String
        Public Tag As Object
        Public Columns As List(Of ColumnSelect)
    End Structure

    ''' <summary>
    ''' A Structure, so each read from a list yields a copy; changing IsSelected therefore means
    ''' replacing the entry in the list, as StoreSelectedValues does.
    ''' </summary>
    Private Structure ColumnSelect
        Public ColumnName As String
        Public Tag As Object
        Public IsSelected As Boolean
    End Structure

#End Region

#Region "Private Vars"
    ''' <summary>
    ''' Kept in insertion order; when only one type exists, index 0 is the only one used.
    ''' </summary>
    Private _Types As New List(Of ColumnType)
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' False while the form fills itself or closes, so combo changes in those phases do not copy
    ''' grid rows into a type.
    ''' </summary>
    Private _IsShown As Boolean = False
    ''' <summary>
    ''' Written only by the combo handler, never directly by the SelectedType setter.
    ''' </summary>
    Private _SelectedType As Object = Nothing
#End Region

#Region "Public properties"

#Region "Application"
    ''' <summary>
    ''' Assigning Nothing keeps the current application; every non-null assignment reruns InitForm,
    ''' which needs _App.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            If value Is Nothing Then Exit Property
            _App = value
            InitForm()
        End Set
    End Property

#End Region

#Region "CheckedItem"
    ''' <summary>
    ''' Returns the tags of ticked columns, first copying the grid into the stored values. Example:
    ''' type A has X ticked and Y not, type B has Z ticked, A selected: CheckedItems(True) gives X's
    ''' tag and CheckedItems(False) gives X's and Z's tags.
    ''' </summary>
    Default Public ReadOnly Property CheckedItems(ByVal OnlySelectedType As Boolean) As List(Of String)
        Get
            'Erstellen Rückgabebolist
            Dim List As New List(Of String)
            'Werte aktuellen Typ in Klasse schreiben
            StoreSelectedValues()
            'Alle Typen durchlaufen und die Spalten prüfen ob sie ausgewählt sind
            For Each MyType As ColumnType In _Types
                ' Or evaluates every operand. With the combo empty, or OnlySelectedType False,
                ' every type is included.
                If MyType.Tag = SelectedType Or cboTypes.Items.Count = 0 Or OnlySelectedType = False Then
                    ' Tags come out in the list's current order, which StoreSelectedValues
                    ' rearranges to match the grid's rows.
                    For Each Col As ColumnSelect In MyType.Columns
                        If Col.IsSelected = True Then
                            List.Add(Col.Tag)
                        End If
                    Next
                End If
            Next
            'Bolist zurückgeben
            Return List
        End Get
    End Property


#End Region

#Region "UnCheckedItems"
    ''' <summary>
    ''' Mirror of CheckedItems with the test inverted, so for the same argument the two results
    ''' split the columns between them.
    ''' </summary>
    Public ReadOnly Property UnCheckedItems(ByVal OnlySelectedType As Boolean) As List(Of String)
        Get
            'Erstellen Rückgabebolist
            Dim List As New List(Of String)
            'Werte aktuellen Typ in Klasse schreiben
            StoreSelectedValues()
            'Alle Typen durchlaufen und die Spalten prüfen ob sie nicht ausgewählt sind
            For Each MyType As ColumnType In _Types
                If MyType.Tag = SelectedType Or cboTypes.Items.Count = 0 Or OnlySelectedType = False Then
                    For Each Col As ColumnSelect In MyType.Columns
                        If Col.IsSelected = False Then
                            List.Add(Col.Tag)
                        End If
                    Next
                End If
            Next
            'Bolist zurückgeben
            Return List
        End Get
    End Property

#End Region

#Region "SelectedType"
    ''' <summary>
    ''' Raised by the combo handler after the previous type's ticks are stored, and only once the
    ''' form is shown.
    ''' </summary>
    Public Event SelectedTypeChanged()
    ''' <summary>
    ''' The getter returns what the combo handler last stored. The setter only selects the combo
    ''' entry whose tag matches, and the value changes through SelectedValueChanged; if no entry
    ''' matches, nothing changes.
    ''' </summary>
    Public Property SelectedType() As Object
        Get
            Return _SelectedType
        End Get
        Set(ByVal value As Object)
            'Alles durchlaufen und passenden Eintrag selektieren
            For Each Item As ListViewItem In cboTypes.Items
                If Item.Tag = value Then
                    cboTypes.SelectedItem = Item
                    Exit For
                End If
            Next
        End Set
    End Property
#End Region
#End Region

#Region "Public methods"

#Region "ClearTypes"
    Public Sub ClearTypes()
        ' The combo is cleared too, so on the next Shown the count check refills it.
        cboTypes.Items.Clear()
        _Types.Clear()
    End Sub
#End Region

#End Region

#Region "Private methodes"

#Region "InitForm"
    ''' <summary>
    ''' Sets the tick/untick button icons and gives selected and alternating rows the application's
    ''' colours, with black selected text.
    ''' </summary>
    Private Sub InitForm()
        'Form initialisieren, Icons etc.
        cmdON.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Okay)
        cmdOFF.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Cross)

        With DataGridView
            .AlternatingRowsDefaultCellStyle.SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowsDefaultCellStyle.BackColor = _App.System.AlternatingRowColor
            .AlternatingRowsDefaultCellStyle.SelectionForeColor = Color.Black
            .RowsDefaultCellStyle.BackColor = Color.White
            .RowsDefaultCellStyle.SelectionBackColor = _App.System.SelectionColor
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
        End With
    End Sub
#End Region

#Region "StoreSelectedValues"

    ''' <summary>
    ''' Copies each grid row's Sichtbar value into the matching column of the selected type,
    ''' matching names trimmed and case-insensitive, so a row "Name " matches column "name". With
    ''' one type the index is fixed at 0, because the combo is hidden then.
    ''' </summary>
    Private Sub StoreSelectedValues()
        'Index vom Typ suchen
        Dim SelectedTypeIndex As Integer

        'Suchen Typ indizes
        If _Types.Count > 1 Then
            For SelectedTypeIndex = 0 To _Types.Count - 1
                If _Types(SelectedTypeIndex).Tag = SelectedType Then
                    Exit For
                End If
            Next
        Else
            SelectedTypeIndex = 0
        End If

        'Alle Zeilen durchlaufen und IsSelected setzen
        For Rowindex = 0 To DataGridView.Rows.Count - 1
            For Each Col As ColumnSelect In _Types(SelectedTypeIndex).Columns
                ' The Exit For below is needed because the list is changed inside its own For
                ' Each, and continuing that enumeration would throw.
                If Col.ColumnName.Trim.ToLower = DataGridView.Rows(Rowindex).Cells!Spalte.Value.ToString.Trim.ToLower Then
                    ' Remove and re-add moves the entry to the end, so after all rows the list
                    ' follows grid order: [C,A,B] with rows A,B,C becomes [C,B,A], [C,A,B], then
                    ' [A,B,C].
                    Dim TempCol As ColumnSelect = Col
                    _Types(SelectedTypeIndex).Columns.Remove(Col)
                    TempCol.IsSelected = DataGridView.Rows(Rowindex).Cells!Sichtbar.Value
                    _Types(SelectedTypeIndex).Columns.Add(TempCol)
                    Exit For
                End If
            Next
        Next
    End Sub

#End Region

#Region "AddType"
    ''' <summary>
    ''' Always returns True and accepts duplicate names; name lookups elsewhere use the first match.
    ''' Without a tag, the untrimmed name becomes the tag.
    ''' </summary>
    Public Function AddType(ByVal TypeName As String, ByVal Tag As Object) As Boolean
        Dim NewType As ColumnType = New ColumnType
        If Tag Is Nothing Then Tag = TypeName
        NewType.TypeName = TypeName.Trim
        NewType.Tag = Tag
        NewType.Columns = New List(Of ColumnSelect)
        _Types.Add(NewType)
        Return True
    End Function
#End Region

#Region "AddTypeColumn"
    ''' <summary>
    ''' Adds to the first type whose trimmed, lower-cased name matches and returns False when none
    ''' does. MyType is a copy, but Columns refers to the same List, so the stored type gains the
    ''' column.
    ''' </summary>
    Public Function AddTypeColumn(ByVal TypeName As String, ByVal ColumnName As String, ByVal Tag As Object, ByVal IsSelected As Boolean) As Boolean
        Dim NewColumn As ColumnSelect
        For Each MyType As ColumnType In _Types
            If MyType.TypeName.ToLower.Trim = TypeName.ToLower.Trim Then
                NewColumn = New ColumnSelect
                NewColumn.ColumnName = ColumnName.Trim
                NewColumn.Tag = Tag
                NewColumn.IsSelected = IsSelected
                MyType.Columns.Add(NewColumn)
                Return True
            End If
        Next
        Return False
    End Function
#End Region

#Region "FillGrid"
    ''' <summary>
    ''' Rebuilds the grid from stored values, dropping any unstored ticks; an unknown name leaves
    ''' the grid with headers but no rows.
    ''' </summary>
    Private Sub FillGrid(ByVal TypeName As String)
        Dim DTable As New DataTable
        With DTable
            ' Unbinding first lets the grid take the new table's columns instead of keeping the
            ' old binding.
            DataGridView.DataSource = Nothing
            .Columns.Add("Sichtbar", GetType(Boolean))
            .Columns.Add("Spalte", GetType(String))

            For Each MyType As ColumnType In _Types
                If MyType.TypeName.ToLower.Trim = TypeName.ToLower.Trim Then
                    For Each MyColumn As ColumnSelect In MyType.Columns
                        Dim MyRow As DataRow = DTable.Rows.Add()
                        With MyRow
                            !Sichtbar = MyColumn.IsSelected
                            !Spalte = MyColumn.ColumnName
                        End With
                    Next
                    Exit For
                End If
            Next
        End With

        With DataGridView
            .DataSource = DTable
            .AllowUserToResizeColumns = False
            .Columns!Sichtbar.FillWeight = 10
            .Columns!Spalte.FillWeight = 90
            ' Sorting by name means grid rows need not follow list order, which is why
            ' StoreSelectedValues matches rows by name, not by position.
            .Sort(DataGridView.Columns!Spalte, System.ComponentModel.ListSortDirection.Ascending)
        End With
    End Sub
#End Region

#Region "FillTypes"
    ''' <summary>
    ''' With more than one type, the combo lists them all and the first type's tag is selected,
    ''' which through SelectedValueChanged fills the grid. Otherwise the combo is hidden and the
    ''' grid shows the first type directly.
    ''' </summary>
    Public Sub FillTypes()
        Dim LI As ListViewItem
        ' This local hides the property of the same name, hence Me.SelectedType below.
        Dim SelectedType As Object = Nothing

        cboTypes.Items.Clear()

        If _Types.Count > 1 Then
            For Each MyType As ColumnType In _Types
                LI = New ListViewItem
                With LI
                    .Text = MyType.TypeName
                    .Tag = MyType.Tag
                End With
                cboTypes.Items.Add(LI)

                If SelectedType Is Nothing Then
                    SelectedType = MyType.Tag
                End If
            Next
            ' The entries are ListViewItem objects, so DisplayMember makes the combo show their
            ' Text.
            cboTypes.DisplayMember = "Text"
            cboTypes.Visible = True
            Me.SelectedType = SelectedType
        Else
            cboTypes.Visible = False
            FillGrid(_Types(0).TypeName)
        End If
    End Sub
#End Region

#Region "KeyDownInt"
    ''' <summary>
    ''' Space toggles every selected row, Enter and Escape act as OK and Cancel, Up and Down move a
    ''' single selection clamped to the ends, and Keys.A to Keys.Z (65 to 90) jump to the next row
    ''' whose name starts with that letter.
    ''' </summary>
    Private Sub KeyDownInt(ByVal KeyCode As Integer)
        Select Case KeyCode
            Case Keys.Space
                DataGridView.Focus()
                Dim MyRow As DataGridViewRow
                For Each MyRow In DataGridView.SelectedRows
                    MyRow.Cells!Sichtbar.Value = Not MyRow.Cells!Sichtbar.Value
                Next

            Case Keys.Enter
                FormFooter_OKButtonClick()

            Case Keys.Escape
                FormFooter_CancelButtonClick()

            Case Keys.Up
                If DataGridView.SelectedRows.Count = 0 Then Exit Sub
                Dim PrevSelectedRow As Integer = DataGridView.SelectedRows(0).Index
                Dim NewSelectedRow As Integer = PrevSelectedRow - 1
                If NewSelectedRow < 0 Then NewSelectedRow = 0
                DataGridView.Rows(PrevSelectedRow).Selected = False
                DataGridView.Rows(NewSelectedRow).Selected = True
                If DataGridView.Rows(NewSelectedRow).Displayed = False Then
                    DataGridView.FirstDisplayedScrollingRowIndex = NewSelectedRow
                End If

            Case Keys.Down
                If DataGridView.SelectedRows.Count = 0 Then Exit Sub
                Dim PrevSelectedRow As Integer = DataGridView.SelectedRows(0).Index
                Dim NewSelectedRow As Integer = PrevSelectedRow + 1
                If NewSelectedRow > DataGridView.Rows.Count - 1 Then NewSelectedRow = DataGridView.Rows.Count - 1
                DataGridView.Rows(PrevSelectedRow).Selected = False
                DataGridView.Rows(NewSelectedRow).Selected = True
                If DataGridView.Rows(NewSelectedRow).Displayed = False Then
                    ' Down scrolls by one row when the new row is hidden, while Up and the letter
                    ' jump scroll the row to the top.
                    DataGridView.FirstDisplayedScrollingRowIndex = DataGridView.FirstDisplayedScrollingRowIndex + 1
                End If

            Case 65 To 90
                If DataGridView.SelectedRows.Count = 0 Then Exit Sub
                Dim PrevSelectedRow As Integer = DataGridView.SelectedRows(0).Index
                Dim NewSelectedRow As Integer = PrevSelectedRow

                ' Searches below the current row first and then wraps to the top. Rows Alpha,
                ' Beta, Bravo: on Beta, B gives Bravo; on Bravo, B finds nothing below and wraps
                ' to Beta.
                For I As Integer = PrevSelectedRow + 1 To DataGridView.RowCount - 1
                    If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataGridView.Rows(I).Cells!Spalte.Value, "").ToString.ToUpper.StartsWith(Chr(KeyCode).ToString.ToUpper) Then
                        NewSelectedRow = I
                        Exit For
                    End If
                Next

                If NewSelectedRow = PrevSelectedRow Then
                    For I As Integer = 0 To PrevSelectedRow
                        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataGridView.Rows(I).Cells!Spalte.Value, "").ToString.ToUpper.StartsWith(Chr(KeyCode).ToString.ToUpper) Then
                            NewSelectedRow = I
                            Exit For
                        End If
                    Next
                End If

                DataGridView.Rows(PrevSelectedRow).Selected = False
                DataGridView.Rows(NewSelectedRow).Selected = True
                If DataGridView.Rows(NewSelectedRow).Displayed = False Then
                    DataGridView.FirstDisplayedScrollingRowIndex = NewSelectedRow
                End If
        End Select
    End Sub

#End Region
#End Region

#Region "Private events"

#Region "KeyDown"
    Private Sub frmColumnSelection_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        KeyDownInt(e.KeyCode)
    End Sub

#End Region

#Region "Shown"
    Private Sub frmColumnSelection_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Kept False so that selecting the first type in FillTypes does not store rows from
        ' whatever the grid held before.
        _IsShown = False
        With FormFooter
            .OKButtonText = "OK"
            .CancelButtonText = "Abbrechen"
            .ApplyButtonText = "Übernehmen"
        End With
        ' With several types the counts match after the first show, so the combo and grid are
        ' kept. With one type the combo stays empty, so every show refills the grid.
        If _Types.Count <> cboTypes.Items.Count Then FillTypes()
        With DataGridView
            .Columns!Sichtbar.Width = 40
            .Columns!Sichtbar.MinimumWidth = 40
        End With
        DataGridView.Focus()
        _IsShown = True
    End Sub
#End Region

#Region "SelectedValueChanged of komboBox"
    ''' <summary>
    ''' Stores first, while _SelectedType still names the old type and the grid still shows its
    ''' rows; reversing the order would write the old rows into the new type.
    ''' </summary>
    Private Sub cboTypes_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTypes.SelectedValueChanged
        If _IsShown Then
            StoreSelectedValues()
            RaiseEvent SelectedTypeChanged()
        End If

        Dim Item As ListViewItem = TryCast(cboTypes.SelectedItem, ListViewItem)
        If Item IsNot Nothing Then
            _SelectedType = Item.Tag
        Else
            _SelectedType = Nothing
        End If
        ' The grid is filled by the displayed type name, not by tag.
        FillGrid(cboTypes.Text)
        DataGridView.Focus()
    End Sub

#End Region

#Region "CellMouseClick of DataGridView"
    Private Sub DataGridView_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView.CellMouseClick
        ' A negative row index means the header was clicked. Column 0 is Sichtbar, the first
        ' column FillGrid adds.
        If e.RowIndex < 0 Then Exit Sub
        Select Case e.ColumnIndex
            Case 0
                DataGridView.Rows(e.RowIndex).Cells!Sichtbar.Value = Not DataGridView.Rows(e.RowIndex).Cells!Sichtbar.Value
            Case Else
                'Do nothing
        End Select
    End Sub
#End Region

#Region "Button events"

#Region "Übernehmen"
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        StoreSelectedValues()
        RaiseEvent ApplyButtonClick()
    End Sub
#End Region

#Region "Cancel"
    ''' <summary>
    ''' Refilling from stored values discards ticks made since the last store; _IsShown is cleared
    ''' so closing stores nothing.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        _IsShown = False
        FillGrid(cboTypes.Text)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

#Region "OK"
    ''' <summary>
    ''' Stores and raises ApplyButtonClick just as Apply does, then closes with OK.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        _IsShown = False
        StoreSelectedValues()
        RaiseEvent ApplyButtonClick()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
#End Region

#End Region

#Region "CheckButton"
    ''' <summary>
    ''' Ticks every selected row; cmdOFF below clears them the same way.
    ''' </summary>
    Private Sub cmdON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdON.Click
        For I As Integer = 0 To DataGridView.SelectedRows.Count - 1
            DataGridView.SelectedRows(I).Cells!Sichtbar.Value = True
        Next
        DataGridView.Focus()
    End Sub

    Private Sub cmdOFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOFF.Click
        For I As Integer = 0 To DataGridView.SelectedRows.Count - 1
            DataGridView.SelectedRows(I).Cells!Sichtbar.Value = False
        Next
        DataGridView.Focus()
    End Sub
#End Region

#Region "DataGridView Key Down - unterbinden von Mehrfachauswahl"
    ''' <summary>
    ''' Stops the grid's own Up/Down handling, so it cannot move or extend the selection and row
    ''' movement is left to KeyDownInt.
    ''' </summary>
    Private Sub DataGridView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView.KeyDown
        Select Case e.KeyCode
            Case Keys.Up, Keys.Down
                e.Handled = True
                e.SuppressKeyPress = True
            Case Else
                'Do nothing
        End Select
    End Sub
#End Region

#End Region


End Class
