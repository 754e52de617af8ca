' Stand-in for the Syncfusion Grid Grouping control, written from this repository's callers; it hands the work on to a WinForms DataGridView.
Imports System.ComponentModel
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

Namespace Syncfusion.Drawing
    Public Enum GradientStyle
        None
        Horizontal
        Vertical
        ForwardDiagonal
        BackwardDiagonal
    End Enum

    ''' <summary>A fill: one colour, or a gradient of two of which the first is used here.</summary>
    Partial Public Class BrushInfo
        Public Sub New(color As Color)
            BackColor = color
        End Sub
        Public Sub New(style As GradientStyle, color1 As Color, color2 As Color)
            Me.Style = style : BackColor = color1 : ForeColor = color2
        End Sub
        Public ReadOnly Property BackColor As Color
        Public ReadOnly Property ForeColor As Color
        Public ReadOnly Property Style As GradientStyle
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms
    Public Class LocalizationProvider
        Public Shared Property Provider As ILocalizationProvider
    End Class
End Namespace

Namespace Syncfusion.Grouping
    Public Enum FilterCompareOperator
        Equals
        NotEquals
        [Like]
        LessThan
        GreaterThan
    End Enum

    ''' <summary>A data row of the table, read by field name.</summary>
    Partial Public Class Record
        Friend ReadOnly DataItem As Object
        Friend ReadOnly Owner As GridGroupingControl
        Friend Sub New(owner As GridGroupingControl, item As Object)
            Me.Owner = owner : Me.DataItem = item
        End Sub
        Default Public ReadOnly Property Value(fieldName As String) As Object
            Get
                Return GetValue(fieldName)
            End Get
        End Property
        Public Function GetValue(fieldName As String) As Object
            Dim p = TypeDescriptor.GetProperties(DataItem).Find(fieldName, True)
            Return p?.GetValue(DataItem)
        End Function
        ''' <summary>The model row index the record is shown in, -1 when filtered out.</summary>
        Public Function GetRowIndex() As Integer
            Dim i = Owner.RowOf(DataItem)
            Return If(i < 0, -1, i + Owner.TableModel.HeaderRows)
        End Function
        Public ReadOnly Property ParentRecord As Record
            Get
                Return Me
            End Get
        End Property
        Public Function GetData() As Object
            Return DataItem
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim r = TryCast(obj, Record)
            Return r IsNot Nothing AndAlso Object.Equals(r.DataItem, DataItem)
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return If(DataItem Is Nothing, 0, DataItem.GetHashCode)
        End Function
    End Class

    Partial Public Class RecordsInTableCollection
        Inherits List(Of Record)
        Public Shadows Function GetEnumerator() As RecordsInTableCollectionEnumerator
            Return New RecordsInTableCollectionEnumerator(Me)
        End Function
    End Class

    Public Class RecordsInTableCollectionEnumerator
        Implements IEnumerator
        Private ReadOnly _List As List(Of Record)
        Private _Index As Integer = -1
        Friend Sub New(list As List(Of Record))
            _List = list
        End Sub
        Public ReadOnly Property Current As Record
            Get
                Return _List(_Index)
            End Get
        End Property
        Private ReadOnly Property CurrentObject As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            _Index += 1
            Return _Index < _List.Count
        End Function
        Public Sub Reset() Implements IEnumerator.Reset
            _Index = -1
        End Sub
    End Class

    Public Class DisplayElementList
        Private ReadOnly _Grid As GridGroupingControl
        Friend Sub New(grid As GridGroupingControl)
            _Grid = grid
        End Sub
        ''' <summary>
        ''' This gives a record for a record row and Nothing for any header row, where Syncfusion
        ''' gives the caption, column header or filter-bar element for those rows.
        ''' </summary>
        Default Public ReadOnly Property Item(rowIndex As Integer) As Record
            Get
                Dim r = rowIndex - _Grid.TableModel.HeaderRows
                If r < 0 OrElse r >= _Grid.Dgv.Rows.Count Then Return Nothing
                Return New GridRecord(_Grid, _Grid.Dgv.Rows(r).DataBoundItem)
            End Get
        End Property
    End Class

    Public Class SelectedRecord
        Friend Sub New(record As Record)
            Me.Record = record
        End Sub
        Public ReadOnly Property Record As Record
    End Class

    ''' <summary>The records of the table: all, or those the filters let through.</summary>
    Partial Public Class Table
        Private ReadOnly _Grid As GridGroupingControl
        Friend Sub New(grid As GridGroupingControl)
            _Grid = grid
            SelectedRecords = New SelectedRecordsCollection(grid)
        End Sub
        Public ReadOnly Property SelectedRecords As SelectedRecordsCollection
        Public Property DefaultRecordRowHeight As Integer
            Get
                Return _Grid.Dgv.RowTemplate.Height
            End Get
            Set(value As Integer)
                _Grid.Dgv.RowTemplate.Height = value
            End Set
        End Property
        Public ReadOnly Property Records As RecordsInTableCollection
            Get
                Dim r As New RecordsInTableCollection
                Dim dv = _Grid.BoundView
                If dv IsNot Nothing Then
                    Dim all As New DataView(dv.Table, _Grid.SourceFilter(dv), dv.Sort, DataViewRowState.CurrentRows)
                    r.AddRange(all.Cast(Of Object).Select(Function(x) New GridRecord(_Grid, x)))
                Else
                    r.AddRange(FilteredRecords)
                End If
                Return r
            End Get
        End Property
        Public ReadOnly Property FilteredRecords As List(Of Record)
            Get
                Return _Grid.Dgv.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.DataBoundItem IsNot Nothing).Select(Function(r) CType(New GridRecord(_Grid, r.DataBoundItem), Record)).ToList
            End Get
        End Property
        ''' <summary>The record shown in a model row; Nothing for the header rows.</summary>
        Public ReadOnly Property DisplayElements As DisplayElementList
            Get
                Return New DisplayElementList(_Grid)
            End Get
        End Property
    End Class

    Partial Public Class SelectedRecordsCollection
        Implements IEnumerable
        Private ReadOnly _Grid As GridGroupingControl
        Friend Sub New(grid As GridGroupingControl)
            _Grid = grid
        End Sub
        Private Function Selected() As List(Of DataGridViewRow)
            Return _Grid.Dgv.SelectedRows.Cast(Of DataGridViewRow).OrderBy(Function(r) r.Index).ToList
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return Selected.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As SelectedRecord
            Get
                Return New SelectedRecord(New Record(_Grid, Selected()(index).DataBoundItem))
            End Get
        End Property
        Public Sub Clear()
            _Grid.Dgv.ClearSelection()
        End Sub
        Public Sub Add(record As Record)
            Dim i = _Grid.RowOf(record?.DataItem)
            If i >= 0 Then _Grid.Dgv.Rows(i).Selected = True
        End Sub
        Public Sub AddRange(records As IEnumerable(Of Record))
            For Each r In records
                Add(r)
            Next
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Selected.Select(Function(r) New SelectedRecord(New Record(_Grid, r.DataBoundItem))).GetEnumerator
        End Function
    End Class

    Public Class FieldDescriptor
        Friend Sub New(name As String, type As Type)
            Me.Name = name : FieldPropertyType = type
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property FieldPropertyType As Type
        Public Function GetPropertyType() As Type
            Return FieldPropertyType
        End Function
    End Class

    Public Class FieldDescriptorCollection
        Public Shared Property AllowAddRangeChangedWarning As Boolean = True
    End Class

    Public Class RecordFilterDescriptor
        Friend Sub New(name As String, op As FilterCompareOperator, value As Object)
            Me.Name = name : CompareOperator = op : Me.Value = value
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property CompareOperator As FilterCompareOperator
        Public ReadOnly Property Value As Object
        Friend Function Expression() As String
            Dim v = If(Value, "").ToString.Replace("'", "''")
            Select Case CompareOperator
                Case FilterCompareOperator.Like : Return "Convert([" & Name & "], 'System.String') LIKE '" & v & "'"
                Case FilterCompareOperator.NotEquals : Return "Convert([" & Name & "], 'System.String') <> '" & v & "'"
                Case FilterCompareOperator.LessThan : Return "[" & Name & "] < '" & v & "'"
                Case FilterCompareOperator.GreaterThan : Return "[" & Name & "] > '" & v & "'"
                Case Else : Return "Convert([" & Name & "], 'System.String') = '" & v & "'"
            End Select
        End Function
    End Class

    ''' <summary>Record filters; the grid applies their AND to the bound view.</summary>
    Partial Public Class RecordFilterDescriptorCollection
        Inherits System.Collections.ObjectModel.Collection(Of RecordFilterDescriptor)
        Public Event Changed As EventHandler
        Public Overloads Sub Add(name As String, op As FilterCompareOperator, value As Object)
            Add(New RecordFilterDescriptor(name, op, value))
        End Sub
        Public Overloads Sub Remove(name As String)
            For Each f In Me.Where(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase)).ToList
                MyBase.Remove(f)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As RecordFilterDescriptor)
            MyBase.InsertItem(index, item) : RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index) : RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems() : RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms.Grid
    Public Enum GridBorderStyle
        None
        Solid
        Dotted
        Dashed
    End Enum

    Public Class GridBorder
        Public Sub New(style As GridBorderStyle, color As Color)
            Me.Style = style : Me.Color = color
        End Sub
        ''' <summary>
        ''' The weight argument is dropped in this stub, while Syncfusion's GridBorder keeps it as
        ''' its Weight.
        ''' </summary>
        Public Sub New(style As GridBorderStyle, color As Color, weight As Object)
            Me.New(style, color)
        End Sub
        Public ReadOnly Property Style As GridBorderStyle
        Public ReadOnly Property Color As Color
    End Class

    Public Class GridBordersInfo
        Public Property Bottom As GridBorder
        Public Property Top As GridBorder
        Public Property Left As GridBorder
        Public Property Right As GridBorder
    End Class

    Public Class GridMarginsInfo
        Public Property Top As Integer
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Bottom As Integer
    End Class

    Public Enum GridHorizontalAlignment
        Left
        Center
        Right
    End Enum

    Public Enum GridVerticalAlignment
        Top
        Middle
        Bottom
    End Enum

    <Flags>
    Public Enum GridResizeToFitOptions
        None = 0
        IncludeHeaders = 1
        IncludeCellsWithinCoveredRange = 2
        NoShrinkSize = 4
    End Enum

    <Flags>
    Public Enum GridSelectionFlags
        None = 0
        Row = 1
        Column = 2
        Table = 4
        Cell = 8
        Multiple = 16
        Shift = 32
        Keyboard = 64
        AlphaBlend = 128
        Any = 255
    End Enum

    Public Enum GridListBoxSelectionCurrentCellOptions
        None = 0
        HideCurrentCell = 1
        MoveCurrentCellWithMouse = 2
    End Enum

    Public Enum GridCellActivateAction
        None
        ClickOnCell
        DblClickOnCell
        SetCurrent
        SelectAll
        PositionCaret
    End Enum

    Public Enum GridShowCurrentCellBorder
        AlwaysVisible
        HideAlways
        WhenGridActive
        GrayWhenLostFocus
        Office2007
    End Enum

    Public Enum GridScrollbarMode
        Automatic
        Enabled
        Disabled
        [Shared]
        VariableSize
        Normal
        DetectIfShared
    End Enum

    Public Class GridRangeInfo
        Private Sub New(top As Integer, left As Integer, bottom As Integer, right As Integer)
            Me.Top = top : Me.Left = left : Me.Bottom = bottom : Me.Right = right
        End Sub
        Public ReadOnly Property Top As Integer
        Public ReadOnly Property Left As Integer
        Public ReadOnly Property Bottom As Integer
        Public ReadOnly Property Right As Integer
        Public Shared Function Table() As GridRangeInfo
            Return New GridRangeInfo(0, 0, Integer.MaxValue, Integer.MaxValue)
        End Function
        Public Shared Function Cells(top As Integer, left As Integer, bottom As Integer, right As Integer) As GridRangeInfo
            Return New GridRangeInfo(top, left, bottom, right)
        End Function
    End Class

    Public Class GridFontInfo
        Public Property Bold As Boolean
        Public Property Italic As Boolean
        Public Property Strikeout As Boolean
        Public Property Underline As Boolean
        Public Property Facename As String = ""
        Friend Function Style() As FontStyle
            Return If(Bold, FontStyle.Bold, 0) Or If(Italic, FontStyle.Italic, 0) Or If(Strikeout, FontStyle.Strikeout, 0) Or If(Underline, FontStyle.Underline, 0)
        End Function
    End Class

    ''' <summary>Looks of a cell kind; the grid reads the colours, alignment and wrapping when it paints.</summary>
    Partial Public Class GridStyleInfo
        Public Property TextColor As Color = Color.Empty
        Public Property BackColor As Color = Color.Empty
        Public Property Interior As Syncfusion.Drawing.BrushInfo
        Public Property HorizontalAlignment As GridHorizontalAlignment = GridHorizontalAlignment.Left
        Public Property VerticalAlignment As GridVerticalAlignment = GridVerticalAlignment.Middle
        Public Property WrapText As Boolean = True
        Public Property Trimming As StringTrimming = StringTrimming.None
        Public Property [ReadOnly] As Boolean
        Public Property CellType As String = "TextBox"
        Public Property Format As String = ""
        Public Property CharacterCasing As CharacterCasing = CharacterCasing.Normal
        Public Property CellValue As Object
        Public ReadOnly Property Font As New GridFontInfo
        Public ReadOnly Property TextMargins As New GridMarginsInfo
        Public ReadOnly Property Borders As New GridBordersInfo
    End Class

    Public Class GridModelOptions
        Public Property ShowCurrentCellBorderBehavior As GridShowCurrentCellBorder
        Public Property ActivateCurrentCellBehavior As GridCellActivateAction
        Public Property SelectCellsMouseButtonsMask As MouseButtons = MouseButtons.Left
    End Class

    Public Class GridRowColSizeChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(from As Integer, [to] As Integer)
            Me.From = from : Me.To = [to]
        End Sub
        Public ReadOnly Property From As Integer
        Public ReadOnly Property [To] As Integer
    End Class

    Public Delegate Sub GridRowColSizeChangingEventHandler(sender As Object, e As GridRowColSizeChangingEventArgs)

    Public Class GridRowColSizeChangedEventArgs
        Inherits EventArgs
        Public Sub New(from As Integer, [to] As Integer)
            Me.From = from : Me.To = [to]
        End Sub
        Public ReadOnly Property From As Integer
        Public ReadOnly Property [To] As Integer
    End Class

    Public Delegate Sub GridRowColSizeChangedEventHandler(sender As Object, e As GridRowColSizeChangedEventArgs)

    Public Class GridControlBase
        Inherits DataGridView
        Public Overridable Function PointToRowCol(pt As Point, ByRef rowIndex As Integer, ByRef colIndex As Integer) As Boolean
            Dim t = HitTest(pt.X, pt.Y)
            rowIndex = t.RowIndex : colIndex = t.ColumnIndex
            Return t.Type <> DataGridViewHitTestType.None
        End Function
    End Class

    Public Enum GridBorderWeight
        Thin
        Medium
        Thick
    End Enum

    Public Enum GridResizeCellsReason
        MouseMove
        MouseUp
        DoubleClick
    End Enum
End Namespace

Namespace Syncfusion.Windows.Forms.Grid.Grouping
    Public Enum GridTableCellType
        None
        RecordFieldCell
        AlternateRecordFieldCell
        ColumnHeaderCell
        RowHeaderCell
        GroupCaptionCell
        CaptionCell
        FilterBarCell
        GroupBottomCaptionCell
        RecordPreviewCell
        AlternateRecordPreviewCell
        RecordRowHeaderCell
        AlternateRecordRowHeaderCell
        TableSummaryCell
        NestedTableSummaryCell
    End Enum

    Public Class GridRecord
        Inherits Record
        Friend Sub New(owner As GridGroupingControl, item As Object)
            MyBase.New(owner, item)
        End Sub
        Public Function IsSelected() As Boolean
            Dim i = Owner.RowOf(DataItem)
            Return i >= 0 AndAlso Owner.Dgv.Rows(i).Selected
        End Function
    End Class

    Public Class GridColumnDescriptor
        Friend Sub New(name As String, type As Type)
            Me.Name = name
            MappingName = name
            HeaderText = name
            FieldDescriptor = New FieldDescriptor(name, type)
        End Sub
        Friend Dgv As DataGridViewColumn
        Public Property Name As String
        Public Property MappingName As String
        Public Property AllowFilter As Boolean = True
        Public Property AllowSort As Boolean = True
        Public ReadOnly Property FieldDescriptor As FieldDescriptor
        Private _HeaderText As String
        Public Property HeaderText As String
            Get
                Return _HeaderText
            End Get
            Set(value As String)
                _HeaderText = value
                If Dgv IsNot Nothing Then Dgv.HeaderText = value
            End Set
        End Property
        Private _Width As Integer = 100
        Public Property Width As Integer
            Get
                Return If(Dgv IsNot Nothing, Dgv.Width, _Width)
            End Get
            Set(value As Integer)
                _Width = Math.Max(2, value)
                If Dgv IsNot Nothing Then Dgv.Width = _Width
            End Set
        End Property
        Public ReadOnly Property Appearance As New GridColumnDescriptorAppearance
    End Class

    Public Class GridColumnDescriptorAppearance
        Public ReadOnly Property AnyRecordFieldCell As New GridStyleInfo
        Public ReadOnly Property ColumnHeaderCell As New GridStyleInfo
    End Class

    Public Class GridColumnDescriptorCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridColumnDescriptor)
        Friend Sub New()
        End Sub
        Default Public Overloads ReadOnly Property Item(name As String) As GridColumnDescriptor
            Get
                Return Me.FirstOrDefault(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Overloads Function Contains(name As String) As Boolean
            Return Item(name) IsNot Nothing
        End Function
        Public Overloads Function Add(name As String) As GridColumnDescriptor
            Dim c As New GridColumnDescriptor(name, GetType(Object))
            Add(c)
            Return c
        End Function
        ''' <summary>
        ''' This is empty in this stub, so the columns stay as they are, while Syncfusion's Reset
        ''' restores the default columns taken from the data source.
        ''' </summary>
        Public Sub Reset()
        End Sub
    End Class

    Public Class GridVisibleColumnDescriptor
        Friend Sub New(name As String)
            Me.Name = name
        End Sub
        Public ReadOnly Property Name As String
        Public Property TableDescriptor As GridTableDescriptor
    End Class

    ''' <summary>The columns shown, in order; a change shows or hides and moves the DataGridView columns.</summary>
    Public Class GridVisibleColumnDescriptorCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridVisibleColumnDescriptor)
        Public Event Changed As EventHandler
        Private _Quiet As Boolean
        Default Public Overloads ReadOnly Property Item(name As String) As GridVisibleColumnDescriptor
            Get
                Return Me.FirstOrDefault(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Overloads Function Contains(name As String) As Boolean
            Return Item(name) IsNot Nothing
        End Function
        ''' <summary>Shows a column; one already shown stays where it is (it is not added twice).</summary>
        Public Overloads Function Add(name As String) As GridVisibleColumnDescriptor
            Dim c = Item(name)
            If c IsNot Nothing Then Return c
            c = New GridVisibleColumnDescriptor(name)
            Add(c)
            Return c
        End Function
        Public Overloads Sub Insert(index As Integer, name As String)
            Insert(index, New GridVisibleColumnDescriptor(name))
        End Sub
        Public Overloads Sub Remove(name As String)
            Dim c = Item(name)
            If c IsNot Nothing Then MyBase.Remove(c)
        End Sub
        ''' <summary>Back to the default state: every column of the table, in its order (an untouched VisibleColumns holds them all).</summary>
        Public Sub Reset()
            If Owner Is Nothing Then Clear() : Return
            SetAll(Owner.Columns.Select(Function(c) c.Name))
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Friend Owner As GridTableDescriptor
        Protected Overrides Sub SetItem(index As Integer, item As GridVisibleColumnDescriptor)
            item.TableDescriptor = Owner
            MyBase.SetItem(index, item)
        End Sub
        Friend Sub SetAll(names As IEnumerable(Of String))
            _Quiet = True
            Clear()
            For Each n In names
                Add(n)
            Next
            _Quiet = False
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As GridVisibleColumnDescriptor)
            item.TableDescriptor = Owner
            MyBase.InsertItem(index, item)
            If Not _Quiet Then RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            If Not _Quiet Then RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If Not _Quiet Then RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    Partial Public Class SortColumnDescriptorCollection
        Inherits System.Collections.ObjectModel.Collection(Of String)
        Public Event Changed As EventHandler
        Friend Sub RaiseChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class GridTableDescriptorOptions
        Public Property RecordRowHeight As Integer = 22
        Public Property ColumnHeaderRowHeight As Integer = 22
        Public Property CaptionRowHeight As Integer = 22
    End Class

    Partial Public Class GridTableDescriptor
        Public Sub New()
            VisibleColumns.Owner = Me
        End Sub
        Public ReadOnly Property Columns As New GridColumnDescriptorCollection
        Public ReadOnly Property VisibleColumns As New GridVisibleColumnDescriptorCollection
        Public ReadOnly Property RecordFilters As New RecordFilterDescriptorCollection
        Public ReadOnly Property SortedColumns As New SortColumnDescriptorCollection
        ''' <summary>
        ''' This is a plain list of names, and nothing in this stub groups records by it, unlike
        ''' Syncfusion, which groups the table by each column added here.
        ''' </summary>
        Public ReadOnly Property GroupedColumns As New List(Of String)
        Public ReadOnly Property TableOptions As New GridTableDescriptorOptions
        Public Property AllowNew As Boolean = True
    End Class

    Partial Public Class GridTableOptionsStyleInfo
        Public Property RecordRowHeight As Integer = 22
        Public Property SelectionTextColor As Color = SystemColors.HighlightText
        Public Property SelectionBackColor As Color = SystemColors.Highlight
        Public Property ListBoxSelectionMode As SelectionMode = SelectionMode.One
        Public Property ListBoxSelectionCurrentCellOptions As GridListBoxSelectionCurrentCellOptions
        Public Property GridLineBorder As GridBorder
        Public Property AllowSelection As GridSelectionFlags = GridSelectionFlags.Any
        Public Property ShowRowHeader As Boolean = True
        Public Property DrawTextWithGdiInterop As Boolean
        Public Property AllowMultiColumnSort As Boolean
        Public Property AllowDragColumns As Boolean = True
    End Class

    Partial Public Class GridTopLevelGroupOptionsStyleInfo
        Friend Event ShowFilterBarChanged As EventHandler
        Private _ShowFilterBar As Boolean
        ''' <summary>Shows the grid's filter bar (a row of drop-downs over the columns, see GridFilterBarRow).</summary>
        Public Property ShowFilterBar As Boolean
            Get
                Return _ShowFilterBar
            End Get
            Set(value As Boolean)
                If value = _ShowFilterBar Then Return
                _ShowFilterBar = value
                RaiseEvent ShowFilterBarChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property ShowCaption As Boolean = True
        Public Property ShowAddNewRecordBeforeDetails As Boolean
    End Class

    Public Class GridAppearance
        Public ReadOnly Property AnyRecordFieldCell As New GridStyleInfo
        Public ReadOnly Property RecordFieldCell As New GridStyleInfo
        Public ReadOnly Property AlternateRecordFieldCell As New GridStyleInfo
        Public ReadOnly Property ColumnHeaderCell As New GridStyleInfo
        Public ReadOnly Property RowHeaderCell As New GridStyleInfo
        Public ReadOnly Property FilterBarCell As New GridStyleInfo
        Public ReadOnly Property AnyCell As New GridStyleInfo
        Public ReadOnly Property GroupCaptionCell As New GridStyleInfo
    End Class

    Public Class GridCurrentCell
        Private ReadOnly _Grid As GridGroupingControl
        Friend Sub New(grid As GridGroupingControl)
            _Grid = grid
        End Sub
        Public ReadOnly Property RowIndex As Integer
            Get
                Return If(_Grid.Dgv.CurrentCell Is Nothing, -1, _Grid.Dgv.CurrentCell.RowIndex + _Grid.TableModel.HeaderRows)
            End Get
        End Property
        Public ReadOnly Property ColIndex As Integer
            Get
                Return If(_Grid.Dgv.CurrentCell Is Nothing, -1, _Grid.VisibleIndexOf(_Grid.Dgv.CurrentCell.ColumnIndex) + 1)
            End Get
        End Property
        Public Function MoveTo(rowIndex As Integer, colIndex As Integer) As Boolean
            Dim r = rowIndex - _Grid.TableModel.HeaderRows
            Dim c = _Grid.DgvColumnAt(colIndex - 1)
            If r < 0 OrElse r >= _Grid.Dgv.Rows.Count OrElse c Is Nothing Then Return False
            _Grid.Dgv.CurrentCell = _Grid.Dgv.Rows(r).Cells(c.Index)
            Return True
        End Function
        Public Sub ScrollInView()
            If _Grid.Dgv.CurrentCell IsNot Nothing AndAlso Not _Grid.Dgv.CurrentCell.Displayed Then _Grid.Dgv.FirstDisplayedScrollingRowIndex = _Grid.Dgv.CurrentCell.RowIndex
        End Sub
    End Class

    Public Class GridCellToolTip
        Public Property UseAnimation As Boolean
    End Class

    Public Class GridViewLayout
        Private ReadOnly _Grid As GridGroupingControl
        Friend Sub New(grid As GridGroupingControl)
            _Grid = grid
        End Sub
        Public ReadOnly Property VisibleRows As Integer
            Get
                Return _Grid.Dgv.DisplayedRowCount(False)
            End Get
        End Property
    End Class

    ''' <summary>The table part of the grid: the DataGridView that shows the records.</summary>
    Partial Public Class GridTableControl
        Inherits GridControlBase
        Private ReadOnly _Grid As GridGroupingControl
        Friend Sub New(grid As GridGroupingControl)
            _Grid = grid
            _CurrentCell = New GridCurrentCell(grid)
            ViewLayout = New GridViewLayout(grid)
            AutoGenerateColumns = False
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            AddHandler HorizontalScrollBar.Scroll, AddressOf HorizontalScrollBar_Scroll
        End Sub
        Private ReadOnly _CurrentCell As GridCurrentCell
        Public Shadows ReadOnly Property CurrentCell As GridCurrentCell
            Get
                Return _CurrentCell
            End Get
        End Property
        Public ReadOnly Property ViewLayout As GridViewLayout
        Public ReadOnly Property CellToolTip As New GridCellToolTip
        Public Property EnableIntelliMouse As Boolean
        ''' <summary>Scrolls back to the first column. Mono's DataGridView takes its first shown column from the
        ''' horizontal scroll bar on a scroll or a resize only; kept past fewer columns, its painting fails.</summary>
        Friend Sub ScrollToFirstColumn()
            For Each Bar In Controls.OfType(Of HScrollBar)() : Bar.Value = Bar.Minimum : Next
            OnResize(EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            HorizontalScrollBar_Scroll(HorizontalScrollBar, New ScrollEventArgs(ScrollEventType.ThumbPosition, HorizontalScrollBar.Value))
        End Sub
        ''' <summary>Mono scrolls on its own (the current cell moving out of view, e.g. after a sort or a new source) with the
        ''' bar's value in index order, hidden columns counted; bar and first shown column are matched again as by the thumb.</summary>
        Protected Overrides Sub OnScroll(e As ScrollEventArgs)
            If e.Type = ScrollEventType.ThumbPosition Then HorizontalScrollBar_Scroll(HorizontalScrollBar, New ScrollEventArgs(ScrollEventType.ThumbPosition, HorizontalScrollBar.Value))
            MyBase.OnScroll(e)
        End Sub
        ''' <summary>Scrolls column by column, as Syncfusion's grid: an arrow steps one shown column, the thumb stands at the
        ''' first shown one. Mono's DataGridView (its handler runs first) shows whole columns from first_col_index, a display
        ''' position, but finds it from the scroll bar in index order with the hidden columns' widths and steps by the width of
        ''' the column at that index, so the thumb ran to the end while the first columns stayed.</summary>
        Private Sub HorizontalScrollBar_Scroll(sender As Object, e As ScrollEventArgs)
            Dim Shown = Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
            If Shown.Count = 0 Then Return
            Dim Lefts = Shown.Select(Function(c, n) Shown.Take(n).Sum(Function(x) x.Width)).ToList
            Dim Room = ClientSize.Width - If(RowHeadersVisible, RowHeadersWidth, 0) - If(VerticalScrollBar.Visible, VerticalScrollBar.Width, 0)
            Dim Last = Lefts.FindIndex(Function(l) Lefts.Last + Shown.Last.Width - l <= Room)
            If Last < 0 Then Last = Shown.Count - 1
            ' The bar's end (Maximum - LargeChange + 1, below the last column's left edge; a drag of the thumb gives one less)
            ' stands for the last column from which the rest fits.
            Dim Ende = Math.Max(0, HorizontalScrollBar.Maximum - HorizontalScrollBar.LargeChange + 1)
            Dim At = Function(v As Integer) If(v > 0 AndAlso v >= Ende - 1, Last, Lefts.FindLastIndex(Function(l) l <= v))
            Dim First = At(HorizontalScrollBar.Value)
            Dim i = If(e.Type = ScrollEventType.SmallIncrement, First + 1, If(e.Type = ScrollEventType.SmallDecrement, First - 1, At(e.NewValue)))
            i = Math.Max(0, Math.Min(i, Last))
            GetType(DataGridView).GetField("first_col_index", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Me, If(i = 0, 0, Shown(i).DisplayIndex))
            e.NewValue = Math.Min(Lefts(i), Ende)
            HorizontalScrollBar.Value = e.NewValue
            HorizontalScrollingOffset = e.NewValue
            Invalidate()
        End Sub
        Public Property AllowRowResizeUsingCellBoundaries As Boolean
        Public Property AllowColumnResizeUsingCellBoundaries As Boolean
        Public Property VScrollBehavior As GridScrollbarMode
        Public Property HScrollBehavior As GridScrollbarMode
        Private _ForwardKeys As Boolean
        Public Sub EnableForwardCurrentCellControlKeyMessages(value As Boolean)
            _ForwardKeys = value
        End Sub
        Public ReadOnly Property Table As Table
            Get
                Return _Grid.Table
            End Get
        End Property
        Public Property DefaultRowHeight As Integer
            Get
                Return RowTemplate.Height
            End Get
            Set(value As Integer)
                RowTemplate.Height = value
                For Each r As DataGridViewRow In Rows
                    r.Height = value
                Next
            End Set
        End Property
        Public Property TopRowIndex As Integer
            Get
                Return Math.Max(0, FirstDisplayedScrollingRowIndex) + _Grid.TableModel.HeaderRows
            End Get
            Set(value As Integer)
                Dim r = value - _Grid.TableModel.HeaderRows
                If r >= 0 AndAlso r < Rows.Count Then FirstDisplayedScrollingRowIndex = r
            End Set
        End Property
        Public Sub ScrollInView(record As Record)
            Dim i = _Grid.RowOf(record?.DataItem)
            If i >= 0 AndAlso Not Rows(i).Displayed Then FirstDisplayedScrollingRowIndex = i
        End Sub
        ''' <summary>Model row and column under a point of this control.</summary>
        Public Overrides Function PointToRowCol(pt As Point, ByRef rowIndex As Integer, ByRef colIndex As Integer) As Boolean
            Dim t = HitTest(pt.X, pt.Y)
            rowIndex = t.RowIndex + _Grid.TableModel.HeaderRows
            colIndex = _Grid.VisibleIndexOf(t.ColumnIndex) + 1
            Return t.Type <> DataGridViewHitTestType.None
        End Function

        Private Function ColumnDescriptorOf(columnIndex As Integer) As GridColumnDescriptor
            If columnIndex < 0 OrElse columnIndex >= Columns.Count Then Return Nothing
            Return TryCast(Columns(columnIndex).Tag, GridColumnDescriptor)
        End Function

        ''' <summary>
        ''' QueryCellStyleInfo is raised here only for record cells. Only the back colour, text
        ''' colour, font style, Format and upper casing are taken from the style. Syncfusion also
        ''' raises it for header, caption and other cells, and it applies alignment, wrapping,
        ''' borders and the other style settings as well.
        ''' </summary>
        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim alt = e.RowIndex Mod 2 = 1
            Dim st As New GridStyleInfo With {.CellValue = e.Value}
            Dim basis = If(alt, _Grid.Appearance.AlternateRecordFieldCell, _Grid.Appearance.RecordFieldCell)
            If basis.Interior IsNot Nothing Then st.BackColor = basis.Interior.BackColor
            st.TextColor = _Grid.Appearance.AnyRecordFieldCell.TextColor
            Dim a As New GridTableCellStyleInfoEventArgs(New GridTableCellStyleInfoIdentity(If(alt, GridTableCellType.AlternateRecordFieldCell, GridTableCellType.RecordFieldCell), ColumnDescriptorOf(e.ColumnIndex), New GridRecord(_Grid, Rows(e.RowIndex).DataBoundItem)), st)
            _Grid.RaiseQueryCellStyleInfo(a)
            If Not st.BackColor.IsEmpty Then e.CellStyle.BackColor = st.BackColor
            If Not st.TextColor.IsEmpty Then e.CellStyle.ForeColor = st.TextColor
            Dim fs = st.Font.Style
            If fs <> FontStyle.Regular Then e.CellStyle.Font = New Font(If(e.CellStyle.Font, Font), fs)
            If st.Format <> "" AndAlso TypeOf e.Value Is IFormattable Then e.Value = DirectCast(e.Value, IFormattable).ToString(st.Format, Nothing) : e.FormattingApplied = True
            If st.CharacterCasing = CharacterCasing.Upper AndAlso e.Value IsNot Nothing AndAlso Not IsDBNull(e.Value) Then e.Value = e.Value.ToString.ToUpper : e.FormattingApplied = True
        End Sub

        Protected Overrides Sub OnSelectionChanged(e As EventArgs)
            MyBase.OnSelectionChanged(e)
            _Grid.RaiseSelectedRecordsChanged()
        End Sub

        Private Function Args(row As Integer, col As Integer, e As MouseEventArgs) As GridTableControlCellClickEventArgs
            Return New GridTableControlCellClickEventArgs(Me, New GridCellClickEventArgs(row + _Grid.TableModel.HeaderRows, _Grid.VisibleIndexOf(col) + 1, e))
        End Function

        Protected Overrides Sub OnCellMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseClick(e)
            _Grid.RaiseCellClick(Args(e.RowIndex, e.ColumnIndex, e), False)
        End Sub

        Protected Overrides Sub OnCellMouseDoubleClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseDoubleClick(e)
            _Grid.RaiseCellClick(Args(e.RowIndex, e.ColumnIndex, e), True)
        End Sub

        Private Function MouseArgs(e As DataGridViewCellEventArgs) As GridTableControlCellMouseEventArgs
            Dim p = PointToClient(Cursor.Position)
            Return New GridTableControlCellMouseEventArgs(Me, New GridCellMouseEventArgs(e.RowIndex + _Grid.TableModel.HeaderRows, _Grid.VisibleIndexOf(e.ColumnIndex) + 1, New MouseEventArgs(MouseButtons.None, 0, p.X, p.Y, 0)))
        End Function

        Protected Overrides Sub OnCellMouseEnter(e As DataGridViewCellEventArgs)
            MyBase.OnCellMouseEnter(e)
            _Grid.RaiseHover(MouseArgs(e), True)
        End Sub

        Protected Overrides Sub OnCellMouseLeave(e As DataGridViewCellEventArgs)
            MyBase.OnCellMouseLeave(e)
            _Grid.RaiseHover(MouseArgs(e), False)
        End Sub

        Protected Overrides Sub OnEditingControlShowing(e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            RemoveHandler e.Control.DoubleClick, AddressOf EditorDoubleClick
            AddHandler e.Control.DoubleClick, AddressOf EditorDoubleClick
        End Sub

        Private Sub EditorDoubleClick(sender As Object, e As EventArgs)
            _Grid.RaiseControlDoubleClick(New GridTableControlControlEventArgs(Me))
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            _Grid.RaiseKeyDown(New GridTableControlKeyEventArgs(Me, e))
            If Not e.Handled Then MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            _Grid.RaiseMouseDown(New GridTableControlMouseEventArgs(Me, e))
            Dim Kept = SelectedRows.Cast(Of DataGridViewRow).ToList
            ' A right click leaves the selection to the grid's handlers (Mono's DataGridView would select the row).
            If e.Button <> MouseButtons.Right Then MyBase.OnMouseDown(e)
            ' Ctrl+click on a cell adds or removes its row, as on the row headers (Mono first moves the binding position to
            ' the row, which selects it alone, then switches it).
            Dim Hit = HitTest(e.X, e.Y)
            If e.Button = MouseButtons.Left AndAlso (ModifierKeys And Keys.Control) = Keys.Control AndAlso Hit.Type = DataGridViewHitTestType.Cell AndAlso _Grid.TableOptions.ListBoxSelectionMode = System.Windows.Forms.SelectionMode.MultiExtended Then
                For Each r In Kept : r.Selected = True : Next
                Rows(Hit.RowIndex).Selected = Not Kept.Contains(Rows(Hit.RowIndex))
            End If
        End Sub

        ''' <summary>
        ''' This is raised once, after the width has already changed, with reason MouseUp, so a
        ''' handler's Cancel or new Width changes nothing; Syncfusion raises
        ''' TableControlResizingColumns while the user drags and honours both.
        ''' </summary>
        Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            Dim i = _Grid.VisibleIndexOf(e.Column.Index) + 1
            _Grid.RaiseResizingColumns(New GridTableControlResizingColumnsEventArgs(Me, New GridResizingColumnsEventArgs(GridRangeInfo.Cells(0, i, 0, i), e.Column.Width, GridResizeCellsReason.MouseUp)))
            _Grid.TableModel.RaiseColWidthsChanged(New GridRowColSizeChangedEventArgs(i, i))
        End Sub

        Protected Overrides Sub OnRowHeightChanged(e As DataGridViewRowEventArgs)
            MyBase.OnRowHeightChanged(e)
            Dim i = e.Row.Index + _Grid.TableModel.HeaderRows
            _Grid.TableModel.RaiseRowHeightsChanged(New GridRowColSizeChangedEventArgs(i, i))
        End Sub

        Protected Overrides Sub OnSorted(e As EventArgs)
            MyBase.OnSorted(e)
            _Grid.TableDescriptor.SortedColumns.Clear()
            If SortedColumn IsNot Nothing Then _Grid.TableDescriptor.SortedColumns.Add(SortedColumn.Name)
            _Grid.TableDescriptor.SortedColumns.RaiseChanged()
        End Sub
    End Class

    Partial Public Class GridColWidths
        Private ReadOnly _Grid As GridGroupingControl
        Friend Sub New(grid As GridGroupingControl)
            _Grid = grid
        End Sub
        ''' <summary>Width of model column index (0 is the row header).</summary>
        Default Public Property Item(index As Integer) As Integer
            Get
                If index = 0 Then Return If(_Grid.Dgv.RowHeadersVisible, _Grid.Dgv.RowHeadersWidth, 0)
                Return If(_Grid.DgvColumnAt(index - 1)?.Width, 0)
            End Get
            Set(value As Integer)
                If index = 0 Then
                    _Grid.Dgv.RowHeadersWidth = Math.Max(4, value)
                Else
                    Dim c = _Grid.DgvColumnAt(index - 1)
                    If c IsNot Nothing Then c.Width = Math.Max(c.MinimumWidth, value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Only IncludeHeaders is read. NoShrinkSize and IncludeCellsWithinCoveredRange are ignored
        ''' and the range's rows are not looked at, so AutoResizeColumn can make a column narrower,
        ''' where Syncfusion's NoShrinkSize keeps it from shrinking.
        ''' </summary>
        Public Sub ResizeToFit(range As GridRangeInfo, options As GridResizeToFitOptions)
            Dim mode = If(options.HasFlag(GridResizeToFitOptions.IncludeHeaders), DataGridViewAutoSizeColumnMode.AllCells, DataGridViewAutoSizeColumnMode.AllCellsExceptHeader)
            For i = Math.Max(1, range.Left) To Math.Min(_Grid.TableModel.ColCount, range.Right)
                Dim c = _Grid.DgvColumnAt(i - 1)
                If c IsNot Nothing Then _Grid.Dgv.AutoResizeColumn(c.Index, mode)
            Next
        End Sub
    End Class

    ''' <summary>The cells by model index: header rows first, then the records; column 0 is the row header.</summary>
    Partial Public Class GridTableModel
        Private ReadOnly _Grid As GridGroupingControl
        Friend Sub New(grid As GridGroupingControl)
            _Grid = grid
            ColWidths = New GridColWidths(grid)
        End Sub
        Public ReadOnly Property ColWidths As GridColWidths
        Public ReadOnly Property Options As New GridModelOptions
        Public ReadOnly Property TableStyle As New GridStyleInfo
        Public Property [ReadOnly] As Boolean
            Get
                Return _Grid.Dgv.ReadOnly
            End Get
            Set(value As Boolean)
                _Grid.Dgv.ReadOnly = value
            End Set
        End Property
        Public Event RowHeightsChanging As GridRowColSizeChangingEventHandler
        Public Event RowHeightsChanged As GridRowColSizeChangedEventHandler
        Public Event ColWidthsChanging As GridRowColSizeChangingEventHandler
        Public Event ColWidthsChanged As GridRowColSizeChangedEventHandler

        Friend ReadOnly Property HeaderRows As Integer
            Get
                Return 1 + If(_Grid.Dgv.ColumnHeadersVisible, 1, 0) + If(_Grid.TopLevelGroupOptions.ShowFilterBar, 1, 0)
            End Get
        End Property

        ''' <summary>The shown columns (Mono's GetColumnCount(Visible) counts none: its columns' State lacks Visible).</summary>
        Public ReadOnly Property ColCount As Integer
            Get
                Return _Grid.Dgv.Columns.Cast(Of DataGridViewColumn).Count(Function(c) c.Visible)
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return _Grid.Dgv.Rows.Count + HeaderRows - 1
            End Get
        End Property

        Default Public ReadOnly Property Item(rowIndex As Integer, colIndex As Integer) As GridStyleInfo
            Get
                Dim s As New CellStyle(_Grid, rowIndex - HeaderRows, _Grid.DgvColumnAt(colIndex - 1))
                Return s
            End Get
        End Property

        Private Class CellStyle
            Inherits GridStyleInfo
            Friend Sub New(grid As GridGroupingControl, row As Integer, col As DataGridViewColumn)
                If col Is Nothing Then Return
                If row >= 0 AndAlso row < grid.Dgv.Rows.Count Then
                    Dim item = grid.Dgv.Rows(row).DataBoundItem
                    Dim p = If(item Is Nothing, Nothing, TypeDescriptor.GetProperties(item).Find(col.DataPropertyName, True))
                    MyBase.CellValue = p?.GetValue(item)
                    _Set = Sub(v) If p IsNot Nothing Then p.SetValue(item, If(v, DBNull.Value)) : grid.Dgv.InvalidateRow(row)
                ElseIf row = -1 Then
                    MyBase.CellValue = col.HeaderText
                End If
            End Sub
            Private ReadOnly _Set As Action(Of Object)
            Public Shadows Property CellValue As Object
                Get
                    Return MyBase.CellValue
                End Get
                Set(value As Object)
                    MyBase.CellValue = value
                    _Set?.Invoke(value)
                End Set
            End Property
        End Class

        Friend Sub RaiseColWidthsChanging(e As GridRowColSizeChangingEventArgs)
            RaiseEvent ColWidthsChanging(Me, e)
        End Sub
        Friend Sub RaiseColWidthsChanged(e As GridRowColSizeChangedEventArgs)
            RaiseEvent ColWidthsChanged(Me, e)
        End Sub
        Friend Sub RaiseRowHeightsChanging(e As GridRowColSizeChangingEventArgs)
            RaiseEvent RowHeightsChanging(Me, e)
        End Sub
        Friend Sub RaiseRowHeightsChanged(e As GridRowColSizeChangedEventArgs)
            RaiseEvent RowHeightsChanged(Me, e)
        End Sub
    End Class

    Partial Public Class GridTableCellStyleInfoIdentity
        Friend Sub New(type As GridTableCellType, column As GridColumnDescriptor, record As Record)
            TableCellType = type : Me.Column = column : DisplayElement = New DisplayElementInfo(record)
        End Sub
        Public ReadOnly Property TableCellType As GridTableCellType
        Public ReadOnly Property Column As GridColumnDescriptor
        Public ReadOnly Property DisplayElement As DisplayElementInfo
    End Class

    Public Class DisplayElementInfo
        Friend Sub New(record As Record)
            ParentRecord = record
        End Sub
        Public ReadOnly Property ParentRecord As Record
    End Class

    Public Class GridTableCellStyleInfoEventArgs
        Inherits Syncfusion.ComponentModel.SyncfusionHandledEventArgs
        Friend Sub New(identity As GridTableCellStyleInfoIdentity, style As GridStyleInfo)
            TableCellIdentity = identity : Me.Style = style
        End Sub
        Public ReadOnly Property TableCellIdentity As GridTableCellStyleInfoIdentity
        Public ReadOnly Property Style As GridStyleInfo
    End Class

    Public Class GridCellClickEventArgs
        Inherits EventArgs
        Public Sub New(rowIndex As Integer, colIndex As Integer, e As MouseEventArgs)
            Me.RowIndex = rowIndex : Me.ColIndex = colIndex : MouseEventArgs = e
        End Sub
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property ColIndex As Integer
        Public ReadOnly Property MouseEventArgs As MouseEventArgs
        Public Property Cancel As Boolean
    End Class

    Public Class GridTableControlEventArgs
        Inherits EventArgs
        Public Sub New(tableControl As GridTableControl)
            Me.TableControl = tableControl
        End Sub
        Public ReadOnly Property TableControl As GridTableControl
    End Class

    Public Class GridTableControlCellClickEventArgs
        Inherits GridTableControlEventArgs
        Public Sub New(tableControl As GridTableControl, inner As GridCellClickEventArgs)
            MyBase.New(tableControl)
            Me.Inner = inner
        End Sub
        Public ReadOnly Property Inner As GridCellClickEventArgs
    End Class

    Public Class GridCellMouseEventArgs
        Inherits MouseEventArgs
        Public Sub New(rowIndex As Integer, colIndex As Integer, e As MouseEventArgs)
            MyBase.New(e.Button, e.Clicks, e.X, e.Y, e.Delta)
            Me.RowIndex = rowIndex : Me.ColIndex = colIndex
        End Sub
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property ColIndex As Integer
    End Class

    Public Class GridTableControlCellMouseEventArgs
        Inherits GridTableControlEventArgs
        Public Sub New(tableControl As GridTableControl, inner As GridCellMouseEventArgs)
            MyBase.New(tableControl)
            Me.Inner = inner
        End Sub
        Public ReadOnly Property Inner As GridCellMouseEventArgs
    End Class

    Public Class GridTableControlControlEventArgs
        Inherits GridTableControlEventArgs
        Public Sub New(tableControl As GridTableControl)
            MyBase.New(tableControl)
        End Sub
    End Class

    Public Class GridTableControlKeyEventArgs
        Inherits GridTableControlEventArgs
        Public Sub New(tableControl As GridTableControl, inner As KeyEventArgs)
            MyBase.New(tableControl)
            Me.Inner = inner
        End Sub
        Public ReadOnly Property Inner As KeyEventArgs
    End Class

    Public Class GridTableControlMouseEventArgs
        Inherits GridTableControlEventArgs
        Public Sub New(tableControl As GridTableControl, inner As MouseEventArgs)
            MyBase.New(tableControl)
            Me.Inner = inner
        End Sub
        Public ReadOnly Property Inner As MouseEventArgs
    End Class

    Public Class GridResizingColumnsEventArgs
        Inherits CancelEventArgs
        Public Sub New(columns As GridRangeInfo, width As Integer, reason As GridResizeCellsReason)
            Me.Columns = columns : Me.Width = width : Me.Reason = reason
        End Sub
        Public ReadOnly Property Columns As GridRangeInfo
        Public Property Width As Integer
        Public ReadOnly Property Reason As GridResizeCellsReason
    End Class

    Public Class GridTableControlResizingColumnsEventArgs
        Inherits GridTableControlEventArgs
        Public Sub New(tableControl As GridTableControl, inner As GridResizingColumnsEventArgs)
            MyBase.New(tableControl)
            Me.Inner = inner
        End Sub
        Public ReadOnly Property Inner As GridResizingColumnsEventArgs
    End Class

    Public Class GridTableControlResizingRowsEventArgs
        Inherits GridTableControlEventArgs
        Public Sub New(tableControl As GridTableControl, inner As GridResizingColumnsEventArgs)
            MyBase.New(tableControl)
            Me.Inner = inner
        End Sub
        Public ReadOnly Property Inner As GridResizingColumnsEventArgs
    End Class

    ''' <summary>The grouping grid's filter bar (shown while TopLevelGroupOptions.ShowFilterBar is set): over each shown
    ''' column whose AllowFilter is set a drop-down with "(Alle)" and the column's values; choosing a value makes it the
    ''' column's record filter (Equals), "(Alle)" removes it. With a wired GridDynamicFilter the text typed filters the
    ''' column as "text*" (Like).</summary>
    Friend Class GridFilterBarRow
        Inherits Panel
        Friend Const AllText As String = "(Alle)"
        Private ReadOnly _Grid As GridGroupingControl
        Private _Showing As Boolean
        Friend Dynamic As Boolean
        Friend Sub New(grid As GridGroupingControl)
            _Grid = grid
            Dock = DockStyle.Top : Height = 24 : Visible = False
            AddHandler grid.Dgv.Scroll, Sub() PlaceBoxes()
            AddHandler grid.Dgv.ColumnWidthChanged, Sub() PlaceBoxes()
            AddHandler grid.Dgv.ColumnDisplayIndexChanged, Sub() PlaceBoxes()
            AddHandler grid.Dgv.SizeChanged, Sub() PlaceBoxes()
        End Sub

        Friend Sub Rebuild()
            For Each old In Controls.Cast(Of Control).ToList
                old.Dispose()
            Next
            Visible = _Grid.TopLevelGroupOptions.ShowFilterBar
            If Not Visible Then Return
            Dim dv = _Grid.BoundView()
            For Each d In _Grid.TableDescriptor.Columns.Cast(Of GridColumnDescriptor)
                If d.Dgv Is Nothing OrElse Not d.Dgv.Visible OrElse Not d.AllowFilter Then Continue For
                Dim box As New ComboBox With {.Tag = d.Name, .DropDownStyle = If(Dynamic, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)}
                box.Items.Add(AllText)
                If dv IsNot Nothing AndAlso dv.Table IsNot Nothing AndAlso dv.Table.Columns.Contains(d.Name) Then
                    box.Items.AddRange(dv.Table.Rows.Cast(Of DataRow).Where(Function(r) r.RowState <> DataRowState.Deleted).Select(Function(r) Convert.ToString(r(d.Name))).Where(Function(v) v <> "").Distinct.OrderBy(Function(v) v).Cast(Of Object).ToArray)
                End If
                AddHandler box.SelectionChangeCommitted, Sub() SetFilter(box, Convert.ToString(box.SelectedItem), False)
                If Dynamic Then AddHandler box.TextChanged, Sub() If box.Focused AndAlso box.SelectedIndex < 0 Then SetFilter(box, box.Text, True)
                Controls.Add(box)
            Next
            ShowFilters()
            PlaceBoxes()
        End Sub

        ''' <summary>Each drop-down shows its column's record filter (or "(Alle)").</summary>
        Friend Sub ShowFilters()
            If _Showing Then Return
            _Showing = True
            For Each box As ComboBox In Controls
                Dim f = _Grid.TableDescriptor.RecordFilters.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(box.Tag), StringComparison.OrdinalIgnoreCase))
                Dim t = If(f Is Nothing, AllText, Convert.ToString(f.Value))
                If f IsNot Nothing AndAlso f.CompareOperator = FilterCompareOperator.Like AndAlso t.EndsWith("*") Then t = t.Substring(0, t.Length - 1)
                If box.Focused AndAlso Dynamic Then Continue For
                Dim i = box.Items.IndexOf(t)
                If i >= 0 Then box.SelectedIndex = i Else If Dynamic Then box.Text = t
            Next
            _Showing = False
        End Sub

        Private Sub SetFilter(box As ComboBox, value As String, typed As Boolean)
            If _Showing Then Return
            Dim filters = _Grid.TableDescriptor.RecordFilters
            filters.Remove(CStr(box.Tag))
            If value = AllText OrElse value = "" Then Return
            If typed Then filters.Add(CStr(box.Tag), FilterCompareOperator.Like, value & "*") Else filters.Add(CStr(box.Tag), FilterCompareOperator.Equals, value)
        End Sub

        Private Sub PlaceBoxes()
            If Not Visible Then Return
            For Each box As ComboBox In Controls
                Dim c = _Grid.Dgv.Columns(CStr(box.Tag))
                Dim r = If(c Is Nothing, Rectangle.Empty, _Grid.Dgv.GetColumnDisplayRectangle(c.Index, False))
                box.Visible = r.Width > 0
                If r.Width > 0 Then box.SetBounds(r.X, 1, r.Width, Height - 2)
            Next
        End Sub
    End Class

    ''' <summary>The grouping grid: a panel holding its table control, described by TableDescriptor.</summary>
    Partial Public Class GridGroupingControl
        Inherits UserControl
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate(True)
        End Sub
        Private _Table As Table
        Private ReadOnly _TableControl As GridTableControl
        Private _TableModel As GridTableModel
        Private _Updates As Integer
        Private _DataSource As Object
        Private _SourceFilter As String = "", _RowFilter As String = ""
        Public ReadOnly Property TableDescriptor As New GridTableDescriptor
        Public ReadOnly Property TableOptions As New GridTableOptionsStyleInfo
        Public ReadOnly Property TopLevelGroupOptions As New GridTopLevelGroupOptionsStyleInfo
        Public ReadOnly Property Appearance As New GridAppearance
        Public Property AlphaBlendSelectionColor As Color
        Public Property AllowOptimizeLoadTime As Boolean
        Public Property AccessibilityEnabled As Boolean
        Public Property FreezeCaption As Boolean
        Public Property VersionInfo As String = ""

        Public Event QueryCellStyleInfo(sender As Object, e As GridTableCellStyleInfoEventArgs)
        Public Event SelectedRecordsChanged(sender As Object, e As SelectedRecordsChangedEventArgs)
        Public Event TableControlCellClick(sender As Object, e As GridTableControlCellClickEventArgs)
        Public Event TableControlCellDoubleClick(sender As Object, e As GridTableControlCellClickEventArgs)
        Public Event TableControlCellMouseHoverEnter(sender As Object, e As GridTableControlCellMouseEventArgs)
        Public Event TableControlCellMouseHoverLeave(sender As Object, e As GridTableControlCellMouseEventArgs)
        Public Event TableControlCurrentCellControlDoubleClick(sender As Object, e As GridTableControlControlEventArgs)
        Public Event TableControlKeyDown(sender As Object, e As GridTableControlKeyEventArgs)
        Public Event TableControlMouseDown(sender As Object, e As GridTableControlMouseEventArgs)
        Public Event TableControlResizingColumns(sender As Object, e As GridTableControlResizingColumnsEventArgs)
        Public Event TableControlResizingRows(sender As Object, e As GridTableControlResizingRowsEventArgs)

        Public Sub New()
            _TableControl = New GridTableControl(Me) With {.Dock = DockStyle.Fill}
            Controls.Add(_TableControl)
            FilterBarRow = New GridFilterBarRow(Me)
            Controls.Add(FilterBarRow)
            AddHandler TableDescriptor.VisibleColumns.Changed, Sub() ApplyVisibleColumns()
            AddHandler TableDescriptor.RecordFilters.Changed, Sub() ApplyFilters()
            AddHandler TableDescriptor.RecordFilters.Changed, Sub() FilterBarRow.ShowFilters()
            AddHandler TopLevelGroupOptions.ShowFilterBarChanged, Sub() FilterBarRow.Rebuild()
        End Sub

        Friend ReadOnly FilterBarRow As GridFilterBarRow

        ''' <summary>The DataGridView of the table control.</summary>
        Friend ReadOnly Property Dgv As DataGridView
            Get
                Return _TableControl
            End Get
        End Property

        Public ReadOnly Property TableControl As GridTableControl
            Get
                Return _TableControl
            End Get
        End Property

        Public ReadOnly Property Table As Table
            Get
                If _Table Is Nothing Then _Table = New Table(Me)
                Return _Table
            End Get
        End Property

        Public ReadOnly Property TableModel As GridTableModel
            Get
                If _TableModel Is Nothing Then _TableModel = New GridTableModel(Me)
                Return _TableModel
            End Get
        End Property

        ''' <summary>
        ''' Only layout is suspended, so the grid still repaints between BeginUpdate and EndUpdate,
        ''' unlike Syncfusion, whose BeginUpdate holds painting back until EndUpdate.
        ''' </summary>
        Public Sub BeginUpdate()
            _Updates += 1
            SuspendLayout()
        End Sub

        Public Sub EndUpdate(Optional update As Boolean = True)
            If _Updates > 0 Then _Updates -= 1
            ResumeLayout()
            If update Then Invalidate(True)
        End Sub

        Public Property DataSource As Object
            Get
                Return _DataSource
            End Get
            Set(value As Object)
                _DataSource = value
                ' Only Nothing resets the table descriptor: a new source keeps its columns and the ones shown (where the source has them).
                Dim Kept = If(value Is Nothing, New List(Of GridColumnDescriptor), TableDescriptor.Columns.ToList)
                Dim Shown = TableDescriptor.VisibleColumns.Select(Function(v) v.Name).ToList
                ' A new source is shown from its first column, however far the grid was scrolled.
                _TableControl.ScrollToFirstColumn()
                Dgv.Columns.Clear()
                TableDescriptor.Columns.Clear()
                Dgv.DataSource = value
                BuildColumns(Kept)
                If Kept.Count > 0 AndAlso Not Shown.SequenceEqual(Kept.Select(Function(c) c.Name)) Then
                    TableDescriptor.VisibleColumns.SetAll(Shown.Where(Function(n) TableDescriptor.Columns.Contains(n)))
                    ApplyVisibleColumns()
                End If
                ApplyFilters()
                FilterBarRow.Rebuild()
                RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Friend Function BoundView() As DataView
            If TypeOf _DataSource Is DataTable Then Return DirectCast(_DataSource, DataTable).DefaultView
            If TypeOf _DataSource Is DataView Then Return DirectCast(_DataSource, DataView)
            If TypeOf _DataSource Is BindingSource Then Return TryCast(DirectCast(_DataSource, BindingSource).List, DataView)
            Return Nothing
        End Function

        Friend Function RowOf(item As Object) As Integer
            If item Is Nothing Then Return -1
            For Each r As DataGridViewRow In Dgv.Rows
                Dim b = r.DataBoundItem
                If Object.Equals(b, item) Then Return r.Index
                If TypeOf b Is DataRowView AndAlso TypeOf item Is DataRowView AndAlso DirectCast(b, DataRowView).Row Is DirectCast(item, DataRowView).Row Then Return r.Index
            Next
            Return -1
        End Function

        Private Function Shown() As List(Of DataGridViewColumn)
            Return Dgv.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
        End Function

        Friend Function DgvColumnAt(visibleIndex As Integer) As DataGridViewColumn
            Dim vis = Shown()
            Return If(visibleIndex >= 0 AndAlso visibleIndex < vis.Count, vis(visibleIndex), Nothing)
        End Function

        Friend Function VisibleIndexOf(columnIndex As Integer) As Integer
            If columnIndex < 0 OrElse columnIndex >= Dgv.Columns.Count Then Return -1
            Return Shown.IndexOf(Dgv.Columns(columnIndex))
        End Function

        Private Sub BuildColumns(Kept As List(Of GridColumnDescriptor))
            Dim list As IList = Nothing
            If TypeOf _DataSource Is DataTable Then list = DirectCast(_DataSource, DataTable).DefaultView
            If list Is Nothing AndAlso TypeOf _DataSource Is IListSource Then list = DirectCast(_DataSource, IListSource).GetList
            If list Is Nothing Then list = TryCast(_DataSource, IList)
            Dim props As PropertyDescriptorCollection = Nothing
            If TypeOf list Is ITypedList Then props = DirectCast(list, ITypedList).GetItemProperties(Nothing)
            If props Is Nothing AndAlso list IsNot Nothing AndAlso list.Count > 0 Then props = TypeDescriptor.GetProperties(list(0))
            If props IsNot Nothing Then
                For Each p As PropertyDescriptor In props
                    Dim t = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                    Dim d = Kept.FirstOrDefault(Function(k) k.Name = p.Name)
                    Dim c As DataGridViewColumn = If(t Is GetType(Boolean), New DataGridViewCheckBoxColumn, New DataGridViewTextBoxColumn)
                    c.Name = p.Name : c.DataPropertyName = p.Name : c.HeaderText = p.DisplayName
                    If d IsNot Nothing Then c.HeaderText = d.HeaderText : c.Width = d.Width Else d = New GridColumnDescriptor(p.Name, t)
                    c.Tag = d
                    d.Dgv = c
                    Dgv.Columns.Add(c)
                    TableDescriptor.Columns.Add(d)
                Next
            End If
            TableDescriptor.VisibleColumns.SetAll(TableDescriptor.Columns.Select(Function(c) c.Name))
        End Sub

        Private Sub ApplyVisibleColumns()
            Dim names = TableDescriptor.VisibleColumns.Select(Function(v) v.Name).ToList
            For Each c As DataGridViewColumn In Dgv.Columns
                c.Visible = names.Any(Function(n) String.Equals(n, c.Name, StringComparison.OrdinalIgnoreCase))
            Next
            ' Each shown column in order, then each hidden one, goes behind all others: Mono's DisplayIndex setter moves no
            ' other column (a place already taken ties, in no set order), so only the place past the last one is free.
            For Each n In names.Concat(Dgv.Columns.Cast(Of DataGridViewColumn).Where(Function(x) Not x.Visible).Select(Function(x) x.Name)).ToList
                Dim c = Dgv.Columns.Cast(Of DataGridViewColumn).FirstOrDefault(Function(x) String.Equals(x.Name, n, StringComparison.OrdinalIgnoreCase))
                If c IsNot Nothing Then c.DisplayIndex = Dgv.Columns.Count
            Next
            FilterBarRow.Rebuild()
        End Sub

        Private Sub ApplyFilters()
            Dim dv = BoundView()
            If dv Is Nothing Then Return
            Dim parts = TableDescriptor.RecordFilters.Select(Function(f) f.Expression).ToList
            If SourceFilter(dv) <> "" Then parts.Insert(0, If(parts.Count > 0, "(" & _SourceFilter & ")", _SourceFilter))
            _RowFilter = String.Join(" AND ", parts)
            dv.RowFilter = _RowFilter
        End Sub

        ''' <summary>The filter the source's view has of its own (a BindingSource's Filter): the record filters come on top of it, the grid leaves it alone.</summary>
        Friend Function SourceFilter(dv As DataView) As String
            If dv.RowFilter <> _RowFilter Then _SourceFilter = dv.RowFilter
            Return _SourceFilter
        End Function

        Friend Sub RaiseQueryCellStyleInfo(e As GridTableCellStyleInfoEventArgs)
            RaiseEvent QueryCellStyleInfo(Me, e)
        End Sub
        Friend Sub RaiseSelectedRecordsChanged()
            RaiseEvent SelectedRecordsChanged(Me, New SelectedRecordsChangedEventArgs)
        End Sub
        Friend Sub RaiseCellClick(e As GridTableControlCellClickEventArgs, twice As Boolean)
            If twice Then RaiseEvent TableControlCellDoubleClick(Me, e) Else RaiseEvent TableControlCellClick(Me, e)
        End Sub
        Friend Sub RaiseHover(e As GridTableControlCellMouseEventArgs, enter As Boolean)
            If enter Then RaiseEvent TableControlCellMouseHoverEnter(Me, e) Else RaiseEvent TableControlCellMouseHoverLeave(Me, e)
        End Sub
        Friend Sub RaiseControlDoubleClick(e As GridTableControlControlEventArgs)
            RaiseEvent TableControlCurrentCellControlDoubleClick(Me, e)
        End Sub
        Friend Sub RaiseKeyDown(e As GridTableControlKeyEventArgs)
            RaiseEvent TableControlKeyDown(Me, e) : RaiseCurrentCellKeyDown(e)
        End Sub
        Friend Sub RaiseMouseDown(e As GridTableControlMouseEventArgs)
            RaiseEvent TableControlMouseDown(Me, e)
        End Sub
        Friend Sub RaiseResizingColumns(e As GridTableControlResizingColumnsEventArgs)
            RaiseEvent TableControlResizingColumns(Me, e)
        End Sub
    End Class
End Namespace

Namespace Syncfusion.GridHelperClasses
    Public Class GridPdfMargins
        Public Property Left As Single = 36
        Public Property Right As Single = 36
        Public Property Top As Single = 36
        Public Property Bottom As Single = 36
    End Class

    ''' <summary>Writes the shown columns and rows of a grid as a PDF table (through iTextSharp).</summary>
    Public Class GridPDFConverter
        Public Property ShowHeader As Boolean = True
        Public Property ShowFooter As Boolean
        Public ReadOnly Property Margins As New GridPdfMargins
        Public Sub ExportToPdf(fileName As String, grid As GridControlBase)
            Dim cols = grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
            Dim doc As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4.Rotate, Margins.Left, Margins.Right, Margins.Top, Margins.Bottom)
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create)
                iTextSharp.text.pdf.PdfWriter.GetInstance(doc, fs)
                doc.Open()
                Dim t As New iTextSharp.text.pdf.PdfPTable(Math.Max(1, cols.Count)) With {.WidthPercentage = 100}
                If ShowHeader Then
                    For Each c In cols
                        t.AddCell(c.HeaderText)
                    Next
                    t.HeaderRows = 1
                End If
                For Each r As DataGridViewRow In grid.Rows
                    For Each c In cols
                        t.AddCell(Convert.ToString(r.Cells(c.Index).FormattedValue))
                    Next
                Next
                If cols.Count > 0 Then doc.Add(t)
                doc.Close()
            End Using
        End Sub
    End Class

    ''' <summary>Dynamic filter of a grid: its filter bar takes typed text, which filters the column as the text typed so far ("text*").</summary>
    Public Class GridDynamicFilter
        Private _Grid As GridGroupingControl
        ''' <summary>
        ''' This property is not read in this stub: with a wired grid, typed text filters at each
        ''' change while the box has focus, where Syncfusion with this set waits until the filter
        ''' cell loses focus.
        ''' </summary>
        Public Property ApplyFilterOnlyOnCellLostFocus As Boolean = True
        Public Sub WireGrid(grid As GridGroupingControl)
            _Grid = grid
            grid.FilterBarRow.Dynamic = True
            grid.TopLevelGroupOptions.ShowFilterBar = True
            grid.FilterBarRow.Rebuild()
        End Sub
        Public Sub UnWireGrid(grid As GridGroupingControl)
            If grid IsNot Nothing Then grid.FilterBarRow.Dynamic = False : grid.TopLevelGroupOptions.ShowFilterBar = False
            _Grid = Nothing
        End Sub
    End Class
End Namespace

Namespace Syncfusion.GridExcelConverter
    Public Enum ConverterOptions
        [Default]
        Visible
        RowHeaders
        ColumnHeaders
    End Enum
End Namespace

Namespace Syncfusion.GroupingGridExcelConverter
    ''' <summary>Writes the shown columns and rows of a grouping grid as an .xlsx sheet (through OpenXml).</summary>
    Public Class GroupingGridExcelConverterControl
        Public Property ExportBorders As Boolean = True
        Public Property ExportGroupPlusMinus As Boolean = True
        Public Property ExportPreviewRows As Boolean = True
        Public Property ExportRecordPlusMinus As Boolean = True
        Public Property ExportStyle As Boolean = True

        ''' <summary>
        ''' The options argument and the Export properties are not read. The sheet always holds a
        ''' header row and the shown columns' formatted values as inline text, with no styles or
        ''' borders, unlike Syncfusion, whose converter follows these settings.
        ''' </summary>
        Public Sub GroupingGridToExcel(grid As GridGroupingControl, fileName As String, options As Syncfusion.GridExcelConverter.ConverterOptions)
            Dim dgv As DataGridView = grid.TableControl
            Dim cols = dgv.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
            Using doc = DocumentFormat.OpenXml.Packaging.SpreadsheetDocument.Create(fileName, DocumentFormat.OpenXml.SpreadsheetDocumentType.Workbook)
                Dim wb = doc.AddWorkbookPart()
                wb.Workbook = New DocumentFormat.OpenXml.Spreadsheet.Workbook()
                Dim ws = wb.AddNewPart(Of DocumentFormat.OpenXml.Packaging.WorksheetPart)()
                Dim data As New DocumentFormat.OpenXml.Spreadsheet.SheetData()
                ws.Worksheet = New DocumentFormat.OpenXml.Spreadsheet.Worksheet(data)
                data.Append(MakeRow(cols.Select(Function(c) c.HeaderText)))
                For Each r As DataGridViewRow In dgv.Rows
                    data.Append(MakeRow(cols.Select(Function(c) Convert.ToString(r.Cells(c.Index).FormattedValue))))
                Next
                Dim sheets = wb.Workbook.AppendChild(New DocumentFormat.OpenXml.Spreadsheet.Sheets())
                sheets.Append(New DocumentFormat.OpenXml.Spreadsheet.Sheet() With {.Id = wb.GetIdOfPart(ws), .SheetId = 1UI, .Name = "Tabelle1"})
                wb.Workbook.Save()
            End Using
        End Sub

        Private Shared Function MakeRow(values As IEnumerable(Of String)) As DocumentFormat.OpenXml.Spreadsheet.Row
            Dim row As New DocumentFormat.OpenXml.Spreadsheet.Row()
            For Each v In values
                row.Append(New DocumentFormat.OpenXml.Spreadsheet.Cell() With {.DataType = DocumentFormat.OpenXml.Spreadsheet.CellValues.InlineString, .InlineString = New DocumentFormat.OpenXml.Spreadsheet.InlineString(New DocumentFormat.OpenXml.Spreadsheet.Text(If(v, "")))})
            Next
            Return row
        End Function
    End Class
End Namespace
