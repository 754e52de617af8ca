' Stand-in for the DevExpress XtraVerticalGrid (VGridControl, rows), written from this repository's callers; it hands the work on to a WinForms DataGridView with a caption and a value column.
Imports System.ComponentModel
Imports DevExpress.XtraVerticalGrid.Rows

Namespace DevExpress.XtraEditors
    Public Class VScrollBar
        Inherits System.Windows.Forms.VScrollBar
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Class CustomDisplayTextEventArgs
        Inherits EventArgs
        Public Sub New(value As Object, displayText As String)
            Me.Value = value : Me.DisplayText = displayText
        End Sub
        Public ReadOnly Property Value As Object
        Public Property DisplayText As String
    End Class

    Partial Public Class EditorButton
        Public Property Image As Image
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Partial Public Class RepositoryItemButtonEdit
        Public Event DoubleClick As EventHandler
        Friend Sub RaiseDoubleClick(sender As Object, e As EventArgs)
            RaiseEvent DoubleClick(sender, e)
        End Sub
    End Class

    Public Class RepositoryItemColorPickEdit
        Inherits RepositoryItemButtonEdit
        Public Property AutomaticColor As Color = Color.Empty
        Public Event CustomDisplayText(sender As Object, e As DevExpress.XtraEditors.Controls.CustomDisplayTextEventArgs)
        ''' <summary>The text shown for a value, as the handlers of CustomDisplayText make it.</summary>
        Friend Function DisplayTextOf(value As Object) As String
            Dim e As New DevExpress.XtraEditors.Controls.CustomDisplayTextEventArgs(value, If(value Is Nothing OrElse IsDBNull(value), "", value.ToString))
            RaiseEvent CustomDisplayText(Me, e)
            Return e.DisplayText
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraVerticalGrid.Rows
    Public Class RowProperties
        Friend Owner As BaseRow
        Public Property Caption As String = ""
        Public Property FieldName As String = ""
        Public Property [ReadOnly] As Boolean?
        Public Property AllowEdit As Boolean = True
        Public Property ToolTip As String = ""
        ''' <summary>
        ''' RowEdit opens no editor in this stub, and each value cell is a plain text box. A row's
        ''' editor only supplies the display text of a colour picker and the double-click of a
        ''' button edit, while DevExpress edits the cell with that repository item.
        ''' </summary>
        Public Property RowEdit As DevExpress.XtraEditors.Repository.RepositoryItem
        Public Property AccessibleName As String
        Public Property AccessibleDescription As String
        Public Property AccessibleRole As AccessibleRole
    End Class

    Public Class VGridRows
        Inherits System.Collections.ObjectModel.Collection(Of BaseRow)
        Friend Grid As DevExpress.XtraVerticalGrid.VGridControl
        Friend Parent As BaseRow
        Protected Overrides Sub InsertItem(index As Integer, item As BaseRow)
            item.ParentRow = Parent
            MyBase.InsertItem(index, item)
            Grid?.RowsChanged()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Grid?.RowsChanged()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Grid?.RowsChanged()
        End Sub
    End Class

    ''' <summary>A row of the vertical grid: a caption and the value of one field of the record.</summary>
    Public MustInherit Class BaseRow
        Private _Visible As Boolean = True
        Private _Expanded As Boolean = True
        Protected Sub New()
            Properties = New RowProperties With {.Owner = Me}
            ChildRows = New VGridRows With {.Parent = Me}
        End Sub
        Public ReadOnly Property Properties As RowProperties
        Public ReadOnly Property ChildRows As VGridRows
        Public Property ParentRow As BaseRow
        Public Property Name As String = ""
        Public Property Tag As Object
        Friend Grid As DevExpress.XtraVerticalGrid.VGridControl
        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value
                Grid?.RowsChanged()
            End Set
        End Property
        Public Property Expanded As Boolean
            Get
                Return _Expanded
            End Get
            Set(value As Boolean)
                _Expanded = value
                Grid?.RowsChanged()
            End Set
        End Property
    End Class

    Public Class EditorRow
        Inherits BaseRow
        Public Sub New()
        End Sub
        Public Sub New(fieldName As String)
            Properties.FieldName = fieldName
        End Sub
    End Class

    Public Class CategoryRow
        Inherits BaseRow
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            Properties.Caption = caption
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraVerticalGrid
    Public Enum LayoutViewStyle
        BandsView
        SingleRecordView
        MultiRecordView
    End Enum

    Public Enum CategoryLevelIndentStyle
        [Default]
        Blocks
        Lines
    End Enum

    Public Enum ShowButtonModeEnum
        [Default]
        ShowAlways
        ShowForFocusedRow
        ShowOnlyInEditor
    End Enum

    Public Class VGridOptionsView
        Public Property ShowFocusedFrame As Boolean = True
        ''' <summary>
        ''' These view options are stored only, and no collapse buttons or indents are drawn. Rows
        ''' expand and collapse only through Expanded or the ExpandAllRows and CollapseAllRows
        ''' calls, unlike DevExpress, where the user can click a category's button.
        ''' </summary>
        Public Property ShowCollapseButtons As Boolean = True
        Public Property ShowRootLevelIndent As Boolean = True
        Public Property LevelIndent As Integer = -1
        Public Property CategoryLevelIndentStyle As CategoryLevelIndentStyle
        Public Property AllowReadOnlyRowAppearance As DevExpress.Utils.DefaultBoolean
        Public Property AutoScaleBands As Boolean
        Public Property MinRowAutoHeight As Integer = 20
    End Class

    Public Class VGridOptionsBehavior
        Public Property ResizeRowHeaders As Boolean = True
        Public Property Editable As Boolean = True
        Public Property CopyToClipboardWithRowHeaders As Boolean = True
        Public Property UseTabKey As Boolean = True
    End Class

    Public Class VGridOptionsMenu
        Public Property EnableContextMenu As Boolean
    End Class

    Public Class VGridOptionsFilter
        Public Property AllowFilter As Boolean = True
    End Class

    Public Class VGridAppearances
        ''' <summary>
        ''' Stored only. The cells are painted with the DataGridView's own styles, so colours and
        ''' fonts set here do not show, unlike DevExpress.
        ''' </summary>
        Public ReadOnly Property RecordValue As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property RowHeaderPanel As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property Category As New DevExpress.Utils.AppearanceObject
    End Class

    ''' <summary>The vertical grid: one DataGridView row per visible row, a caption column and a
    ''' value column that reads and writes the field of the first record of DataSource.</summary>
    Public Class VGridControl
        Inherits DataGridView

        Private ReadOnly _Caption As New DataGridViewTextBoxColumn With {.Name = "Caption", .ReadOnly = True, .SortMode = DataGridViewColumnSortMode.NotSortable}
        Private ReadOnly _Value As New DataGridViewTextBoxColumn With {.Name = "Value", .SortMode = DataGridViewColumnSortMode.NotSortable}
        Private _Source As Object
        Private _Filling As Boolean
        Private _HeaderWidth As Integer = 100

        Public ReadOnly Property Rows As VGridRows
        Public ReadOnly Property OptionsView As New VGridOptionsView
        Public ReadOnly Property OptionsBehavior As New VGridOptionsBehavior
        Public ReadOnly Property OptionsMenu As New VGridOptionsMenu
        Public ReadOnly Property OptionsFilter As New VGridOptionsFilter
        Public Shadows ReadOnly Property Appearance As New VGridAppearances
        Public ReadOnly Property RepositoryItems As New List(Of DevExpress.XtraEditors.Repository.RepositoryItem)
        ''' <summary>
        ''' LayoutStyle is stored only. Whatever style is set, the grid always shows one record as a
        ''' caption column and a value column, unlike DevExpress, which lays out bands or several
        ''' records.
        ''' </summary>
        Public Property LayoutStyle As LayoutViewStyle = LayoutViewStyle.BandsView
        Public Property ShowButtonMode As ShowButtonModeEnum

        Public Event CellValueChanged(sender As Object, e As DevExpress.XtraVerticalGrid.Events.CellValueChangedEventArgs)
        Public Event CustomDrawRowHeaderCell(sender As Object, e As DevExpress.XtraVerticalGrid.Events.CustomDrawRowHeaderCellEventArgs)
        Public Event PopupMenuShowing(sender As Object, e As DevExpress.XtraVerticalGrid.Events.PopupMenuShowingEventArgs)
        Public Event RowHeaderWidthChanged As EventHandler

        Public Sub New()
            Rows = New VGridRows With {.Grid = Me}
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            ColumnHeadersVisible = False
            RowHeadersVisible = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MultiSelect = False
            EditMode = DataGridViewEditMode.EditOnEnter
            MyBase.Columns.Add(_Caption)
            MyBase.Columns.Add(_Value)
            _Caption.Width = _HeaderWidth
            _Value.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End Sub

        ''' <summary>The list whose first record the rows show.</summary>
        Public Shadows Property DataSource As Object
            Get
                Return _Source
            End Get
            Set(value As Object)
                _Source = value
                RowsChanged()
            End Set
        End Property

        Private Function Record() As Object
            Dim list As IList = If(TypeOf _Source Is DataTable, DirectCast(_Source, DataTable).DefaultView, If(TypeOf _Source Is IListSource, DirectCast(_Source, IListSource).GetList, TryCast(_Source, IList)))
            Return If(list IsNot Nothing AndAlso list.Count > 0, list(0), Nothing)
        End Function

        Private Function Field(row As BaseRow) As PropertyDescriptor
            Dim r = Record()
            If r Is Nothing OrElse row Is Nothing OrElse row.Properties.FieldName = "" Then Return Nothing
            Return TypeDescriptor.GetProperties(r).Find(row.Properties.FieldName, True)
        End Function

        ''' <summary>
        ''' The recordIndex is ignored in this stub, and every call reads the first record of
        ''' DataSource. DevExpress reads the record with the given index.
        ''' </summary>
        Public Function GetCellValue(row As BaseRow, recordIndex As Integer) As Object
            Return Field(row)?.GetValue(Record())
        End Function

        Public Sub SetCellValue(row As BaseRow, recordIndex As Integer, value As Object)
            Field(row)?.SetValue(Record(), If(value, DBNull.Value))
            RefreshValues()
        End Sub

        Public Function GetCellDisplayText(row As BaseRow, recordIndex As Integer) As String
            Dim v = GetCellValue(row, recordIndex)
            Dim cp = TryCast(row?.Properties.RowEdit, DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit)
            If cp IsNot Nothing Then Return cp.DisplayTextOf(v)
            Return If(v Is Nothing OrElse IsDBNull(v), "", v.ToString)
        End Function

        Private Iterator Function Shown(list As IEnumerable(Of BaseRow)) As IEnumerable(Of BaseRow)
            For Each r In list
                If Not r.Visible Then Continue For
                Yield r
                If r.Expanded Then
                    For Each c In Shown(r.ChildRows)
                        Yield c
                    Next
                End If
            Next
        End Function

        Private Sub Attach(list As IEnumerable(Of BaseRow))
            For Each r In list
                r.Grid = Me
                r.ChildRows.Grid = Me
                Attach(r.ChildRows)
            Next
        End Sub

        Friend Sub RowsChanged()
            If _Filling Then Return
            _Filling = True
            Try
                Attach(Rows)
                Dim focused = FocusedRow
                MyBase.Rows.Clear()
                For Each r In Shown(Rows)
                    Dim i = MyBase.Rows.Add(r.Properties.Caption, GetCellDisplayText(r, 0))
                    Dim g = MyBase.Rows(i)
                    g.Tag = r
                    g.Cells(1).ToolTipText = r.Properties.ToolTip
                    g.Cells(1).ReadOnly = TypeOf r Is CategoryRow OrElse r.Properties.ReadOnly.GetValueOrDefault OrElse Not r.Properties.AllowEdit OrElse Not OptionsBehavior.Editable
                    ' A category is an ordinary two-cell row here, shown in bold on the control
                    ' colour with a read-only value cell. DevExpress draws a category as one
                    ' header across the whole width.
                    If TypeOf r Is CategoryRow Then g.DefaultCellStyle.Font = New Font(Font, FontStyle.Bold) : g.DefaultCellStyle.BackColor = SystemColors.Control
                Next
                If focused IsNot Nothing Then FocusedRow = focused
            Finally
                _Filling = False
            End Try
        End Sub

        Private Sub RefreshValues()
            For Each g As DataGridViewRow In MyBase.Rows
                Dim r = TryCast(g.Tag, BaseRow)
                If r IsNot Nothing AndAlso Not g.Cells(1).IsInEditMode Then g.Cells(1).Value = GetCellDisplayText(r, 0)
            Next
        End Sub

        Public Property FocusedRow As BaseRow
            Get
                Return If(CurrentRow Is Nothing, Nothing, TryCast(CurrentRow.Tag, BaseRow))
            End Get
            Set(value As BaseRow)
                For Each g As DataGridViewRow In MyBase.Rows
                    If g.Tag Is value Then CurrentCell = g.Cells(1) : Return
                Next
            End Set
        End Property

        Public Sub ExpandAllRows()
            SetExpanded(Rows, True)
        End Sub

        Public Sub CollapseAllRows()
            SetExpanded(Rows, False)
        End Sub

        Private Sub SetExpanded(list As IEnumerable(Of BaseRow), value As Boolean)
            _Filling = True
            For Each r In list
                r.Expanded = value
                SetExpanded(r.ChildRows, value)
            Next
            _Filling = False
            RowsChanged()
        End Sub

        Public Property RowHeaderWidth As Integer
            Get
                Return _Caption.Width
            End Get
            Set(value As Integer)
                _Caption.Width = Math.Max(_Caption.MinimumWidth, value)
            End Set
        End Property

        Public ReadOnly Property BandWidth As Integer
            Get
                Return Math.Max(0, ClientSize.Width - If(VerticalScrollBar.Visible, VerticalScrollBar.Width, 0))
            End Get
        End Property

        Public Property RecordWidth As Integer
            Get
                Return Math.Max(0, BandWidth - RowHeaderWidth)
            End Get
            Set(value As Integer)
                RowHeaderWidth = Math.Max(1, BandWidth - value)
            End Set
        End Property

        Public Sub BestFit()
            AutoResizeColumn(_Caption.Index, DataGridViewAutoSizeColumnMode.AllCells)
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            If e.Column Is _Caption Then RaiseEvent RowHeaderWidthChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnCellParsing(e As DataGridViewCellParsingEventArgs)
            MyBase.OnCellParsing(e)
            Dim r = TryCast(MyBase.Rows(e.RowIndex).Tag, BaseRow)
            Dim f = Field(r)
            If f Is Nothing Then Return
            Try
                Dim t = If(Nullable.GetUnderlyingType(f.PropertyType), f.PropertyType)
                e.Value = If(e.Value Is Nothing OrElse e.Value.ToString = "", DBNull.Value, Convert.ChangeType(e.Value, If(t Is GetType(Object), GetType(String), t)))
                e.ParsingApplied = True
            Catch ex As FormatException
            End Try
        End Sub

        Protected Overrides Sub OnCellValueChanged(e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If _Filling OrElse e.RowIndex < 0 OrElse e.ColumnIndex <> 1 Then Return
            Dim r = TryCast(MyBase.Rows(e.RowIndex).Tag, BaseRow)
            Dim f = Field(r)
            If f Is Nothing Then Return
            Dim v = MyBase.Rows(e.RowIndex).Cells(1).Value
            f.SetValue(Record(), If(v, DBNull.Value))
            RaiseEvent CellValueChanged(Me, New DevExpress.XtraVerticalGrid.Events.CellValueChangedEventArgs(r, 0, v))
        End Sub

        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.ColumnIndex <> 0 OrElse e.RowIndex < 0 Then Return
            Dim a As New DevExpress.XtraVerticalGrid.Events.CustomDrawRowHeaderCellEventArgs(TryCast(MyBase.Rows(e.RowIndex).Tag, BaseRow), e.CellBounds, New DevExpress.Utils.GraphicsCache(e.Graphics))
            RaiseEvent CustomDrawRowHeaderCell(Me, a)
            If a.Handled Then e.Handled = True
        End Sub

        Protected Overrides Sub OnCellDoubleClick(e As DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(e)
            If e.RowIndex < 0 Then Return
            Dim r = TryCast(MyBase.Rows(e.RowIndex).Tag, BaseRow)
            TryCast(r?.Properties.RowEdit, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit)?.RaiseDoubleClick(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnCellContentClick(e As DataGridViewCellEventArgs)
            MyBase.OnCellContentClick(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button <> MouseButtons.Right OrElse Not OptionsMenu.EnableContextMenu Then Return
            Dim t = HitTest(e.X, e.Y)
            Dim r = If(t.RowIndex >= 0, TryCast(MyBase.Rows(t.RowIndex).Tag, BaseRow), Nothing)
            Dim menu As New DevExpress.Utils.Menu.DXPopupMenu
            Dim a As New DevExpress.XtraVerticalGrid.Events.PopupMenuShowingEventArgs(menu, r)
            RaiseEvent PopupMenuShowing(Me, a)
            If a.Allow AndAlso menu.Items.Count > 0 Then menu.ShowPopup(Me, e.Location)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraVerticalGrid.Events
    Public Class CellValueChangedEventArgs
        Inherits EventArgs
        Public Sub New(row As BaseRow, recordIndex As Integer, value As Object)
            Me.Row = row : Me.RecordIndex = recordIndex : Me.Value = value
        End Sub
        Public ReadOnly Property Row As BaseRow
        Public ReadOnly Property RecordIndex As Integer
        Public ReadOnly Property Value As Object
    End Class

    Public Class CustomDrawRowHeaderCellEventArgs
        Inherits EventArgs
        Public Sub New(row As BaseRow, bounds As Rectangle, cache As DevExpress.Utils.GraphicsCache)
            Me.Row = row : Me.Bounds = bounds : Me.Cache = cache
        End Sub
        Public ReadOnly Property Row As BaseRow
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Cache As DevExpress.Utils.GraphicsCache
        Public Property Handled As Boolean
    End Class

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs
        Public Sub New(menu As DevExpress.Utils.Menu.DXPopupMenu, row As BaseRow)
            Me.Menu = menu : Me.Row = row
        End Sub
        Public ReadOnly Property Menu As DevExpress.Utils.Menu.DXPopupMenu
        Public ReadOnly Property Row As BaseRow
        Public Property Allow As Boolean = True
    End Class
End Namespace
