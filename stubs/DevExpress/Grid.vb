' Stand-in for the DevExpress XtraGrid (GridControl/GridView), written from this repository's callers; it hands the work on to a WinForms DataGridView.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace DevExpress.Data
    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    Public Enum CollectionChangeAction
        Add
        Remove
        Refresh
    End Enum

    Public Class SelectionChangedEventArgs
        Inherits EventArgs
        Public Sub New(action As CollectionChangeAction, controllerRow As Integer)
            Me.Action = action
            Me.ControllerRow = controllerRow
        End Sub
        Public ReadOnly Property Action As CollectionChangeAction
        Public ReadOnly Property ControllerRow As Integer
    End Class
End Namespace

Namespace DevExpress.Data.Filtering
    Public MustInherit Class CriteriaOperator
        Public MustOverride Overrides Function ToString() As String
    End Class

    Public Enum BinaryOperatorType
        Equal
        NotEqual
        Greater
        Less
        LessOrEqual
        GreaterOrEqual
        [Like]
    End Enum

    Public Class BinaryOperator
        Inherits CriteriaOperator
        Private ReadOnly _Field As String, _Value As Object, _Type As BinaryOperatorType
        Public Sub New(propertyName As String, value As Object, type As BinaryOperatorType)
            _Field = propertyName : _Value = value : _Type = type
        End Sub
        Public Overrides Function ToString() As String
            Dim op = {"=", "<>", ">", "<", "<=", ">=", "Like"}(_Type)
            Dim v As String
            If _Value Is Nothing OrElse IsDBNull(_Value) Then
                Return If(_Type = BinaryOperatorType.NotEqual, "Not ", "") & "[" & _Field & "] Is Null"
            ElseIf TypeOf _Value Is String OrElse TypeOf _Value Is Guid OrElse TypeOf _Value Is Char Then
                v = "'" & _Value.ToString.Replace("'", "''") & "'"
            ElseIf TypeOf _Value Is Date Then
                v = "#" & CDate(_Value).ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#"
            ElseIf TypeOf _Value Is Boolean Then
                v = If(CBool(_Value), "True", "False")
            Else
                v = Convert.ToString(_Value, Globalization.CultureInfo.InvariantCulture)
            End If
            Return "[" & _Field & "] " & op & " " & v
        End Function
    End Class
End Namespace

Namespace DevExpress.Utils
    Public Enum EditorShowMode
        [Default]
        MouseDown
        MouseUp
        Click
        MouseDownFocused
    End Enum

    Partial Public Class ToolTipControlInfo
        Public Sub New(obj As Object, text As String)
            [Object] = obj
            Me.Text = text
        End Sub
        Public Property [Object] As Object
        Public Property Text As String
    End Class

    Public Class ToolTipControllerGetActiveObjectInfoEventArgs
        Inherits EventArgs
        Public Sub New(control As Control, pt As Point)
            SelectedControl = control
            ControlMousePosition = pt
        End Sub
        Public ReadOnly Property SelectedControl As Control
        Public ReadOnly Property ControlMousePosition As Point
        Public Property Info As ToolTipControlInfo
    End Class

    Partial Public Class ToolTipController
        Public Event GetActiveObjectInfo As EventHandler(Of ToolTipControllerGetActiveObjectInfoEventArgs)
        Private _LastInfo As Object

        ''' <summary>Asks the handlers which object is under the mouse and shows its text.</summary>
        Friend Sub ShowFor(control As Control, pt As Point)
            Dim e As New ToolTipControllerGetActiveObjectInfoEventArgs(control, pt)
            RaiseEvent GetActiveObjectInfo(Me, e)
            Dim key = If(e.Info Is Nothing, Nothing, e.Info.Object)
            If Equals(key, _LastInfo) Then Return
            _LastInfo = key
            _Tip.SetToolTip(control, If(e.Info Is Nothing, Nothing, e.Info.Text))
        End Sub
    End Class

    Partial Public Class GraphicsCache
        Private ReadOnly _Clips As New Stack(Of Region)
        Public Function SaveAndSetClip(bounds As Rectangle, intersect As Boolean) As GraphicsClipState
            Dim st As New GraphicsClipState With {.Clip = Graphics.Clip}
            If intersect Then Graphics.SetClip(bounds, Drawing2D.CombineMode.Intersect) Else Graphics.SetClip(bounds)
            Return st
        End Function
        Public Sub RestoreClipRelease(state As GraphicsClipState)
            If state?.Clip IsNot Nothing Then Graphics.Clip = state.Clip
        End Sub
        Public Sub DrawImage(img As Image, bounds As Rectangle)
            If img IsNot Nothing Then Graphics.DrawImage(img, bounds)
        End Sub
        Public Sub FillRectangle(brush As Brush, bounds As Rectangle)
            Graphics.FillRectangle(brush, bounds)
        End Sub
        Public Sub FillRectangle(color As Color, bounds As Rectangle)
            Using b As New SolidBrush(color)
                Graphics.FillRectangle(b, bounds)
            End Using
        End Sub
    End Class

    Public Enum Trimming
        [Default]
        None
        Character
        Word
        EllipsisCharacter
        EllipsisWord
        EllipsisPath
    End Enum

    Partial Public Class TextOptions
        Public Property Trimming As Trimming = Trimming.Default
    End Class

    Partial Public Class AppearanceObject
        Public Sub DrawBackground(cache As GraphicsCache, bounds As Rectangle)
            FillRectangle(cache, bounds)
        End Sub

        ''' <summary>
        ''' This stub always centres the text vertically and ends overlong text with an ellipsis,
        ''' whatever the appearance's text options say, and the brush passed in gives the colour;
        ''' the DevExpress AppearanceObject lays text out by its TextOptions.
        ''' </summary>
        Public Sub DrawString(cache As GraphicsCache, text As String, bounds As Rectangle, brush As Brush)
            Using sf As New StringFormat With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}
                cache.Graphics.DrawString(text, GetFont(), brush, bounds, sf)
            End Using
        End Sub
    End Class
End Namespace

Namespace DevExpress.Utils
    Public Class GraphicsClipState
        Friend Clip As Region
    End Class

    Public Class ObjectInfoArgs
        Public Property Bounds As Rectangle
        Public Property ImageIndex As Integer = -1
        Friend Graphics As Graphics
        Friend Paint As Action
    End Class

    Public Class ObjectPainter
        ''' <summary>
        ''' This stub only runs the Paint action, which paints the cell the DataGridView way, so
        ''' ImageIndex is never drawn; the DevExpress painter draws the indicator glyph that
        ''' ImageIndex chooses.
        ''' </summary>
        Public Sub DrawObject(info As ObjectInfoArgs)
            info?.Paint?.Invoke()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Class LookUpColumnInfo
        Public Sub New(fieldName As String)
            Me.FieldName = fieldName
        End Sub
        Public Sub New(fieldName As String, caption As String)
            Me.FieldName = fieldName : Me.Caption = caption
        End Sub
        Public Property FieldName As String
        Public Property Caption As String
        Public Property Visible As Boolean = True
        Public Property Width As Integer
    End Class

    Public Enum SearchMode
        [Default]
        OnlyInPopup
        AutoComplete
        AutoFilter
        AutoSearch
    End Enum

    Public Enum BestFitMode
        None
        BestFit
        BestFitResizePopup
    End Enum

    Public Class LookUpColumnInfoCollection
        Inherits List(Of LookUpColumnInfo)
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Partial Public Class RepositoryItem
        Implements IDisposable
        Public Event KeyPress As KeyPressEventHandler
        Public Event EditValueChanged As EventHandler
        Public Property Name As String
        Public Property Tag As Object
        Public Overridable Function Clone() As Object
            Return MemberwiseClone()
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
            OwnerControl = Nothing
        End Sub
        Friend Sub RaiseKeyPress(sender As Object, e As KeyPressEventArgs)
            RaiseEvent KeyPress(sender, e)
        End Sub
        Friend Sub RaiseEditValueChanged(sender As Object, e As EventArgs)
            RaiseEvent EditValueChanged(sender, e)
        End Sub
    End Class

    Partial Public Class RepositoryItemButtonEdit
        Public Event ButtonClick As DevExpress.XtraEditors.Controls.ButtonPressedEventHandler
        Friend Sub RaiseButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
            RaiseEvent ButtonClick(sender, e)
        End Sub
    End Class

    Partial Public Class RepositoryItemCheckEdit
        Public Property ValueChecked As Object = True
        Public Property ValueUnchecked As Object = False
        Public Property ValueGrayed As Object
        Public Property AllowGrayed As Boolean
    End Class

    Public Class RepositoryItemMemoExEdit
        Inherits RepositoryItemButtonEdit
        Public Property ShowIcon As Boolean = True
        Public Property AllowDropDownWhenReadOnly As DevExpress.Utils.DefaultBoolean
        Public Property PopupSizeable As Boolean = True
        Public Property PopupFormSize As Size
        Public Property ScrollBars As ScrollBars = ScrollBars.Vertical
        Public Property WordWrap As Boolean = True
    End Class

    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemButtonEdit
        Public Property DataSource As Object
        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""
        Public Property NullText As String = ""
        Public Property ShowHeader As Boolean = True
        Public Property ShowFooter As Boolean = True
        Public Property DropDownRows As Integer = 7
        Public ReadOnly Property Columns As New DevExpress.XtraEditors.Controls.LookUpColumnInfoCollection
        Public Property SearchMode As DevExpress.XtraEditors.Controls.SearchMode
        Public Property BestFitMode As DevExpress.XtraEditors.Controls.BestFitMode

        ''' <summary>The display text of the row whose value member equals the value.</summary>
        Public Function GetDisplayText(value As Object) As String
            Dim items = DevExpress.XtraGrid.GridControl.ListOf(DataSource, "")
            If items Is Nothing OrElse String.IsNullOrEmpty(ValueMember) Then Return If(value, "").ToString
            For Each item In items
                Dim props = TypeDescriptor.GetProperties(item)
                If Equals(props(ValueMember)?.GetValue(item), value) OrElse (value IsNot Nothing AndAlso $"{props(ValueMember)?.GetValue(item)}" = value.ToString) Then
                    Return $"{props(If(DisplayMember = "", ValueMember, DisplayMember))?.GetValue(item)}"
                End If
            Next
            Return NullText
        End Function
    End Class

    ''' <summary>The grid cell of a column whose editor is a RepositoryItemLookUpEdit: a list of the editor's rows that opens on the cell's row; the row picked by its display text gives the value member.</summary>
    Friend Class LookUpEditCell
        Inherits DataGridViewComboBoxCell
        Friend Edit As RepositoryItemLookUpEdit
        Public Overrides Function Clone() As Object
            Dim c = CType(MyBase.Clone(), LookUpEditCell)
            c.Edit = Edit
            Return c
        End Function
        Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim list = CType(DataGridView.EditingControl, ComboBox)
            list.SelectedIndex = list.FindStringExact($"{initialFormattedValue}")
        End Sub
        Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle, formattedValueTypeConverter As TypeConverter, valueTypeConverter As TypeConverter) As Object
            For Each item In DevExpress.XtraGrid.GridControl.ListOf(Edit.DataSource, "")
                Dim v = TypeDescriptor.GetProperties(item)(Edit.ValueMember)?.GetValue(item)
                If Edit.GetDisplayText(v) = $"{formattedValue}" Then Return v
            Next
            Return DBNull.Value
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraGrid
    ''' <summary>The grid; a DataGridView whose columns and rows its MainView describes.</summary>
    Partial Public Class GridControl
        Inherits DataGridView
        Public Const InvalidRowHandle As Integer = Integer.MinValue

        Private _MainView As BaseView
        Public ReadOnly Property ViewCollection As New List(Of BaseView)
        Public ReadOnly Property RepositoryItems As New List(Of DevExpress.XtraEditors.Repository.RepositoryItem)
        ''' <summary>
        ''' Only stored in this stub: no navigator is ever shown, while the XtraGrid shows its
        ''' embedded navigator below the rows when this is True.
        ''' </summary>
        Public Property UseEmbeddedNavigator As Boolean
        Public Property UseDirectXPaint As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property ToolTipController As DevExpress.Utils.ToolTipController

        Public Sub New()
            AutoGenerateColumns = False
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            BackgroundColor = SystemColors.Window
            AddHandler HorizontalScrollBar.Scroll, AddressOf HorizontalScrollBar_Scroll
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            HorizontalScrollBar_Scroll(HorizontalScrollBar, New ScrollEventArgs(ScrollEventType.ThumbPosition, HorizontalScrollBar.Value))
        End Sub

        ''' <summary>Scrolls column by column, as the XtraGrid: an arrow steps one shown column, the thumb stands at the first
        ''' shown one, the bar's end shows the last column whole. Mono's DataGridView (its handler runs first) shows whole
        ''' columns from first_col_index, a display position, but finds it from the scroll bar in index order with the hidden
        ''' columns' widths and steps by the width of the column at that index (as in the Syncfusion stand-in's GridTableControl).
        ''' The bar's end (Maximum - LargeChange + 1, from the thumb's pixel one less) lies below the last column's left edge.</summary>
        Private Sub HorizontalScrollBar_Scroll(sender As Object, e As ScrollEventArgs)
            Dim Shown = Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
            If Shown.Count = 0 Then Return
            Dim Lefts = Shown.Select(Function(c, n) Shown.Take(n).Sum(Function(x) x.Width)).ToList
            Dim Room = ClientSize.Width - If(RowHeadersVisible, RowHeadersWidth, 0) - If(VerticalScrollBar.Visible, VerticalScrollBar.Width, 0)
            Dim Last = Lefts.FindIndex(Function(l) Lefts.Last + Shown.Last.Width - l <= Room)
            If Last < 0 Then Last = Shown.Count - 1
            Dim First = Lefts.FindLastIndex(Function(l) l <= HorizontalScrollBar.Value)
            Dim AtEnd = e.NewValue > 0 AndAlso e.NewValue >= HorizontalScrollBar.Maximum - HorizontalScrollBar.LargeChange
            Dim i = If(e.Type = ScrollEventType.SmallIncrement, First + 1, If(e.Type = ScrollEventType.SmallDecrement, First - 1, If(AtEnd, Last, Lefts.FindLastIndex(Function(l) l <= e.NewValue))))
            i = Math.Max(0, Math.Min(i, Last))
            GetType(DataGridView).GetField("first_col_index", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Me, If(i = 0, 0, Shown(i).DisplayIndex))
            e.NewValue = Math.Min(Lefts(i), HorizontalScrollBar.Maximum)
            HorizontalScrollBar.Value = e.NewValue
            HorizontalScrollingOffset = e.NewValue
            Invalidate()
        End Sub

        ''' <summary>The screen's dots per inch (Mono's Control has no DeviceDpi).</summary>
        Public Shadows ReadOnly Property DeviceDpi As Integer
            Get
                Using g As Graphics = CreateGraphics()
                    Return CInt(g.DpiX)
                End Using
            End Get
        End Property

        Public Property MainView As BaseView
            Get
                Return _MainView
            End Get
            Set(value As BaseView)
                _MainView = value
                If value IsNot Nothing AndAlso value.GridControl IsNot Me Then value.GridControl = Me
            End Set
        End Property

        ''' <summary>The list a data source stands for (table, view, data set member, list source or list).</summary>
        Friend Shared Function ListOf(source As Object, member As String) As IList
            If TypeOf source Is DataSet AndAlso Not String.IsNullOrEmpty(member) Then Return DirectCast(source, DataSet).Tables(member)?.DefaultView
            If TypeOf source Is DataTable Then Return DirectCast(source, DataTable).DefaultView
            If TypeOf source Is IListSource Then Return DirectCast(source, IListSource).GetList
            Return TryCast(source, IList)
        End Function

        Friend Shared Function ItemProperties(list As IList) As PropertyDescriptorCollection
            If list Is Nothing Then Return Nothing
            If TypeOf list Is ITypedList Then Return DirectCast(list, ITypedList).GetItemProperties(Nothing)
            If list.Count > 0 AndAlso list(0) IsNot Nothing Then Return TypeDescriptor.GetProperties(list(0))
            Dim t = list.GetType.GetInterfaces.FirstOrDefault(Function(i) i.IsGenericType AndAlso i.GetGenericTypeDefinition Is GetType(IList(Of )))
            Return If(t Is Nothing, Nothing, TypeDescriptor.GetProperties(t.GetGenericArguments(0)))
        End Function

        Protected Overrides Sub OnDataSourceChanged(e As EventArgs)
            TryCast(_MainView, ColumnView)?.DataSourceSet()
            MyBase.OnDataSourceChanged(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            ToolTipController?.ShowFor(Me, e.Location)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            TryCast(_MainView, ColumnView)?.ApplyOptions()
            MyBase.OnPaint(e)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Enum FixedStyle
        None
        Left
        Right
    End Enum

    Public Class ColumnFilterInfo
        Public Sub New()
        End Sub
        Public Sub New(filter As DevExpress.Data.Filtering.CriteriaOperator)
            FilterCriteria = filter
        End Sub
        Public Property FilterCriteria As DevExpress.Data.Filtering.CriteriaOperator
        Public ReadOnly Property FilterString As String
            Get
                Return If(FilterCriteria Is Nothing, "", FilterCriteria.ToString)
            End Get
        End Property
    End Class

    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property FixedWidth As Boolean
        Public Property AllowSize As Boolean = True
        Public Property AllowSort As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property AllowFocus As Boolean = True
        Public Property AllowMove As Boolean = True
    End Class

    Public Class OptionsColumnFilter
        Public Property AllowFilter As Boolean = True
        Public Property AllowAutoFilter As Boolean = True
    End Class

    Public Class GridColumnImageOptions
        Inherits DevExpress.Utils.ImageOptions
        Public Property Alignment As StringAlignment = StringAlignment.Near
    End Class

    ''' <summary>A column of the view; shown through one DataGridView column bound to FieldName.</summary>
    Partial Public Class GridColumn
        Friend View As ColumnView
        Friend Dgv As DataGridViewColumn
        Private _FieldName As String = ""
        Private _Caption As String
        ''' <summary>
        ''' A new column starts visible in this stub; in the XtraGrid a new GridColumn is hidden
        ''' (VisibleIndex -1) until Visible is set.
        ''' </summary>
        Private _Visible As Boolean = True
        Private _Width As Integer = 75
        Private _MinWidth As Integer = 20
        Private _VisibleIndex As Integer = -1
        Private _SortOrder As DevExpress.Data.ColumnSortOrder
        Private _FilterInfo As New ColumnFilterInfo

        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property AccessibleName As String
        Public Property ToolTip As String = ""
        Public Property GroupIndex As Integer = -1
        Public Property Fixed As FixedStyle
        Public Property FieldNameSortGroup As String = ""
        Public Property UnboundType As DevExpress.Data.UnboundColumnType
        Private _ColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem
        Public Property ColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem
            Get
                Return _ColumnEdit
            End Get
            Set(value As DevExpress.XtraEditors.Repository.RepositoryItem)
                If value Is _ColumnEdit Then Return
                _ColumnEdit = value
                View?.ColumnEditChanged(Me)
            End Set
        End Property
        Public ReadOnly Property OptionsColumn As New OptionsColumn
        Public ReadOnly Property OptionsFilter As New OptionsColumnFilter
        Public ReadOnly Property ImageOptions As New GridColumnImageOptions
        Public ReadOnly Property DisplayFormat As New DevExpress.Utils.FormatInfo
        Public ReadOnly Property AppearanceCell As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property AppearanceHeader As New DevExpress.Utils.AppearanceObject

        Public Property FieldName As String
            Get
                Return _FieldName
            End Get
            Set(value As String)
                _FieldName = If(value, "")
                If Dgv IsNot Nothing Then Dgv.DataPropertyName = _FieldName : Dgv.Name = _FieldName
            End Set
        End Property

        Public Property Caption As String
            Get
                Return _Caption
            End Get
            Set(value As String)
                _Caption = value
                If Dgv IsNot Nothing Then Dgv.HeaderText = GetCaption()
            End Set
        End Property

        Public Function GetCaption() As String
            Return If(String.IsNullOrEmpty(_Caption), _FieldName, _Caption)
        End Function

        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                If _Visible = value Then Return
                _Visible = value
                View?.ColumnVisibilityChanged(Me)
            End Set
        End Property

        Public Property VisibleIndex As Integer
            Get
                If Not _Visible Then Return -1
                If View Is Nothing Then Return _VisibleIndex
                Return View.VisibleColumns.IndexOf(Me)
            End Get
            Set(value As Integer)
                _VisibleIndex = value
                If value < 0 Then
                    Visible = False
                Else
                    _Visible = True
                    View?.MoveVisible(Me, value)
                End If
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return If(Dgv IsNot Nothing, Dgv.Width, _Width)
            End Get
            Set(value As Integer)
                _Width = Math.Max(value, _MinWidth)
                If Dgv IsNot Nothing Then Dgv.Width = Math.Max(_Width, Dgv.MinimumWidth)
            End Set
        End Property

        Public ReadOnly Property VisibleWidth As Integer
            Get
                Return If(_Visible, Width, 0)
            End Get
        End Property

        Public Property MinWidth As Integer
            Get
                Return _MinWidth
            End Get
            Set(value As Integer)
                _MinWidth = Math.Max(2, value)
                If Dgv IsNot Nothing Then Dgv.MinimumWidth = _MinWidth
            End Set
        End Property

        Public ReadOnly Property ColumnType As Type
            Get
                Dim t = View?.FieldType(_FieldName)
                Return If(t, GetType(Object))
            End Get
        End Property

        Public Property SortOrder As DevExpress.Data.ColumnSortOrder
            Get
                Return _SortOrder
            End Get
            Set(value As DevExpress.Data.ColumnSortOrder)
                _SortOrder = value
                View?.SortChanged(Me)
            End Set
        End Property

        Public Property FilterInfo As ColumnFilterInfo
            Get
                Return _FilterInfo
            End Get
            Set(value As ColumnFilterInfo)
                _FilterInfo = If(value, New ColumnFilterInfo)
                View?.ApplyFilter()
            End Set
        End Property

        Public Sub ClearFilter()
            FilterInfo = Nothing
        End Sub

        ''' <summary>
        ''' Setting AbsoluteIndex does nothing in this stub, so the column keeps its place in
        ''' Columns; in the XtraGrid, setting it moves the column within the collection.
        ''' </summary>
        Public Property AbsoluteIndex As Integer
            Get
                Return If(View Is Nothing, -1, View.Columns.IndexOf(Me))
            End Get
            Set(value As Integer)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return GetCaption()
        End Function
    End Class

    Public Class GridColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridColumn)
        Private ReadOnly _View As ColumnView

        Friend Sub New(view As ColumnView)
            _View = view
        End Sub

        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return ColumnByFieldName(fieldName)
            End Get
        End Property

        Public Function ColumnByFieldName(fieldName As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function ColumnByName(name As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) c.Name = name)
        End Function

        ''' <summary>
        ''' Because a new GridColumn starts visible here, AddField gives a shown column, the same as
        ''' AddVisible; in the XtraGrid, AddField adds the column hidden.
        ''' </summary>
        Public Function AddField(fieldName As String) As GridColumn
            Dim c As New GridColumn With {.FieldName = fieldName}
            Add(c)
            Return c
        End Function

        Public Function AddVisible(fieldName As String) As GridColumn
            Dim c = AddField(fieldName)
            c.Visible = True
            Return c
        End Function

        Public Sub AddRange(cols As IEnumerable(Of GridColumn))
            For Each c In cols
                Add(c)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            MyBase.InsertItem(index, item)
            _View.ColumnAdded(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim c = Me(index)
            MyBase.RemoveItem(index)
            _View.ColumnRemoved(c)
        End Sub

        Protected Overrides Sub ClearItems()
            Dim all = Me.ToList
            MyBase.ClearItems()
            For Each c In all
                _View.ColumnRemoved(c)
            Next
        End Sub
    End Class
End Namespace

Namespace DevExpress.Data
    Public Enum UnboundColumnType
        Bound
        [Integer]
        [Decimal]
        [DateTime]
        [String]
        [Boolean]
        [Object]
    End Enum
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Enum ScrollVisibility
        Auto
        Always
        Never
    End Enum

    Public Enum ShowFilterPanelMode
        [Default]
        ShowAlways
        Never
    End Enum

    Public Enum ShowButtonModeEnum
        [Default]
        ShowAlways
        ShowForFocusedRow
        ShowForFocusedCell
        ShowOnlyInEditor
    End Enum

    Public Class ColumnEventArgs
        Inherits EventArgs
        Public Sub New(column As GridColumn)
            Me.Column = column
        End Sub
        Public ReadOnly Property Column As GridColumn
    End Class

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public Sub New(prevFocusedRowHandle As Integer, focusedRowHandle As Integer)
            Me.PrevFocusedRowHandle = prevFocusedRowHandle
            Me.FocusedRowHandle = focusedRowHandle
        End Sub
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
    End Class

    Public Class FocusedColumnChangedEventArgs
        Inherits EventArgs
        Public Sub New(prevFocusedColumn As GridColumn, focusedColumn As GridColumn)
            Me.PrevFocusedColumn = prevFocusedColumn
            Me.FocusedColumn = focusedColumn
        End Sub
        Public ReadOnly Property PrevFocusedColumn As GridColumn
        Public ReadOnly Property FocusedColumn As GridColumn
    End Class

    Public Class CellValueChangedEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer, column As GridColumn, value As Object)
            Me.RowHandle = rowHandle : Me.Column = column : Me.Value = value
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value As Object
    End Class

    Public Class CustomColumnDisplayTextEventArgs
        Inherits EventArgs
        Public Sub New(column As GridColumn, listSourceRowIndex As Integer, value As Object, displayText As String)
            Me.Column = column : Me.ListSourceRowIndex = listSourceRowIndex : Me.Value = value : Me.DisplayText = displayText
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property ListSourceRowIndex As Integer
        Public ReadOnly Property Value As Object
        Public Property DisplayText As String
        ''' <summary>
        ''' IsForGroupRow and IsForFilter are always False in this stub, because display text is
        ''' asked for only from CellFormatting of data cells; there are no group rows or filter
        ''' lists to ask for it.
        ''' </summary>
        Public ReadOnly Property IsForGroupRow As Boolean
        Public ReadOnly Property IsForFilter As Boolean
    End Class

    ''' <summary>Custom drawing of a part of the grid; DefaultDraw paints it the usual way.</summary>
    Public Class CustomDrawEventArgs
        Inherits EventArgs
        Private ReadOnly _Default As Action
        Friend Sub New(cache As DevExpress.Utils.GraphicsCache, bounds As Rectangle, appearance As DevExpress.Utils.AppearanceObject, defaultDraw As Action)
            Me.Cache = cache : Me.Bounds = bounds : Me.Appearance = appearance : _Default = defaultDraw
        End Sub
        Public ReadOnly Property Cache As DevExpress.Utils.GraphicsCache
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
        Public Property Handled As Boolean
        Public ReadOnly Property Graphics As Graphics
            Get
                Return Cache.Graphics
            End Get
        End Property
        Public Sub DefaultDraw()
            _Default?.Invoke()
            Handled = True
        End Sub
    End Class

    Public Class RowCellCustomDrawEventArgs
        Inherits CustomDrawEventArgs
        Friend Sub New(cache As DevExpress.Utils.GraphicsCache, bounds As Rectangle, appearance As DevExpress.Utils.AppearanceObject, defaultDraw As Action, rowHandle As Integer, column As GridColumn, value As Object, displayText As String)
            MyBase.New(cache, bounds, appearance, defaultDraw)
            Me.RowHandle = rowHandle : Me.Column = column : Me.CellValue = value : Me.DisplayText = displayText
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property CellValue As Object
        Public Property DisplayText As String
    End Class

    Public Class RowObjectCustomDrawEventArgs
        Inherits CustomDrawEventArgs
        Friend Sub New(cache As DevExpress.Utils.GraphicsCache, bounds As Rectangle, appearance As DevExpress.Utils.AppearanceObject, defaultDraw As Action, rowHandle As Integer, info As DevExpress.Utils.ObjectInfoArgs)
            MyBase.New(cache, bounds, appearance, defaultDraw)
            Me.RowHandle = rowHandle : Me.Info = info
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Info As DevExpress.Utils.ObjectInfoArgs
        Public ReadOnly Property g As Graphics
            Get
                Return Cache.Graphics
            End Get
        End Property
    End Class

    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Protected _Grid As GridControl
        Public Property Name As String = ""
        Public Property Tag As Object
        Private _BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles = DevExpress.XtraEditors.Controls.BorderStyles.Default

        Public Overridable Property GridControl As GridControl
            Get
                Return _Grid
            End Get
            Set(value As GridControl)
                _Grid = value
                If value IsNot Nothing AndAlso value.MainView Is Nothing Then value.MainView = Me
            End Set
        End Property

        Public Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
            Get
                Return _BorderStyle
            End Get
            Set(value As DevExpress.XtraEditors.Controls.BorderStyles)
                _BorderStyle = value
                If _Grid IsNot Nothing Then _Grid.BorderStyle = If(value = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            LayoutChanged()
        End Sub

        Public Overridable Sub LayoutChanged()
            _Grid?.Invalidate()
        End Sub

        Public ReadOnly Property ViewRect As Rectangle
            Get
                Return If(_Grid Is Nothing, Rectangle.Empty, _Grid.ClientRectangle)
            End Get
        End Property
    End Class

    ''' <summary>Rows and columns of the bound list; row handles are DataGridView row indexes.</summary>
    Public MustInherit Class ColumnView
        Inherits BaseView

        Public Const InvalidRowHandle As Integer = Integer.MinValue
        Private _Columns As GridColumnCollection
        Private _Updates As Integer
        Private _Removing As Boolean ' a column is being taken out: the editor the DataGridView commits then is no user edit
        Private _LastRow As Integer = InvalidRowHandle
        Private _LastCol As GridColumn
        Private _FilterString As String = ""
        Private _SourceFilter As String = "", _RowFilter As String = ""

        Public Event FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs)
        Public Event FocusedColumnChanged(sender As Object, e As FocusedColumnChangedEventArgs)
        Public Event SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs)
        Public Event CellValueChanged(sender As Object, e As CellValueChangedEventArgs)
        Public Event CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs)
        Public Event ColumnFilterChanged As EventHandler
        Public Event ShowingEditor As CancelEventHandler
        Public Event ShownEditor As EventHandler
        Public Event HiddenEditor As EventHandler
        Public Event RowCountChanged As EventHandler
        Public Event EndSorting As EventHandler
        Public Event DataSourceChanged As EventHandler

        Public ReadOnly Property Columns As GridColumnCollection
            Get
                If _Columns Is Nothing Then _Columns = New GridColumnCollection(Me)
                Return _Columns
            End Get
        End Property

        Public Overrides Property GridControl As GridControl
            Get
                Return _Grid
            End Get
            Set(value As GridControl)
                If _Grid Is value Then Return
                If _Grid IsNot Nothing Then Unhook(_Grid)
                MyBase.GridControl = value
                If value IsNot Nothing Then
                    Hook(value)
                    For Each c In Columns
                        ColumnAdded(c)
                    Next
                    ApplyOptions()
                End If
            End Set
        End Property

        Protected Overridable Sub Hook(g As GridControl)
            AddHandler g.CurrentCellChanged, AddressOf Grid_CurrentCellChanged
            AddHandler g.SelectionChanged, AddressOf Grid_SelectionChanged
            AddHandler g.CellValueChanged, AddressOf Grid_CellValueChanged
            AddHandler g.CellFormatting, AddressOf Grid_CellFormatting
            AddHandler g.CellBeginEdit, AddressOf Grid_CellBeginEdit
            AddHandler g.EditingControlShowing, AddressOf Grid_EditingControlShowing
            AddHandler g.CellEndEdit, AddressOf Grid_CellEndEdit
            AddHandler g.DataBindingComplete, AddressOf Grid_RowCountChanged
            AddHandler g.RowsRemoved, AddressOf Grid_RowCountChanged
            AddHandler g.Sorted, AddressOf Grid_Sorted
        End Sub

        Protected Overridable Sub Unhook(g As GridControl)
            RemoveHandler g.CurrentCellChanged, AddressOf Grid_CurrentCellChanged
            RemoveHandler g.SelectionChanged, AddressOf Grid_SelectionChanged
            RemoveHandler g.CellValueChanged, AddressOf Grid_CellValueChanged
            RemoveHandler g.CellFormatting, AddressOf Grid_CellFormatting
            RemoveHandler g.CellBeginEdit, AddressOf Grid_CellBeginEdit
            RemoveHandler g.EditingControlShowing, AddressOf Grid_EditingControlShowing
            RemoveHandler g.CellEndEdit, AddressOf Grid_CellEndEdit
            RemoveHandler g.DataBindingComplete, AddressOf Grid_RowCountChanged
            RemoveHandler g.RowsRemoved, AddressOf Grid_RowCountChanged
            RemoveHandler g.Sorted, AddressOf Grid_Sorted
        End Sub

        Friend Overridable Sub ApplyOptions()
        End Sub

        Friend Sub DataSourceSet()
            If Columns.Count = 0 Then PopulateColumns()
            ApplyFilter()
            RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
        End Sub

#Region "columns"
        Friend Function FieldType(fieldName As String) As Type
            Dim p = ListProperties()?.Find(fieldName, True)
            If p Is Nothing Then Return Nothing
            Return If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
        End Function

        Private Function ListProperties() As PropertyDescriptorCollection
            If _Grid?.DataSource Is Nothing Then Return Nothing
            Return DevExpress.XtraGrid.GridControl.ItemProperties(DevExpress.XtraGrid.GridControl.ListOf(_Grid.DataSource, _Grid.DataMember))
        End Function

        Public Sub PopulateColumns()
            Columns.Clear()
            Dim props = ListProperties()
            If props Is Nothing Then Return
            For Each p As PropertyDescriptor In props
                If GetType(IList).IsAssignableFrom(p.PropertyType) Then Continue For
                Columns.Add(New GridColumn With {.FieldName = p.Name, .Caption = p.DisplayName, .Name = "col" & p.Name})
            Next
        End Sub

        Friend Sub ColumnAdded(c As GridColumn, Optional index As Integer = -1)
            c.View = Me
            If _Grid Is Nothing OrElse c.Dgv IsNot Nothing Then Return
            Dim t = FieldType(c.FieldName)
            ' Only a Boolean field gets a check box column, and only a lookup editor changes the
            ' column. Any other ColumnEdit leaves a plain text or check box column in this stub,
            ' including a RepositoryItemCheckEdit whose ValueChecked and ValueUnchecked are
            ' ignored, while the XtraGrid edits and draws each cell with its ColumnEdit.
            Dim d As DataGridViewColumn = If(t Is GetType(Boolean), New DataGridViewCheckBoxColumn, New DataGridViewTextBoxColumn)
            Dim lookup = TryCast(c.ColumnEdit, DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit)
            If lookup IsNot Nothing Then d = New DataGridViewComboBoxColumn With {.CellTemplate = New DevExpress.XtraEditors.Repository.LookUpEditCell With {.Edit = lookup}, .DataSource = lookup.DataSource, .DisplayMember = lookup.DisplayMember, .ValueMember = lookup.ValueMember}
            d.DataPropertyName = c.FieldName
            d.Name = c.FieldName
            d.HeaderText = c.GetCaption
            d.MinimumWidth = c.MinWidth
            d.Width = Math.Max(c.Width, c.MinWidth)
            d.Visible = c.Visible
            d.Tag = c
            c.Dgv = d
            If index < 0 Then _Grid.Columns.Add(d) Else _Grid.Columns.Insert(index, d)
        End Sub

        ''' <summary>A lookup editor shows its column as a list of the editor's rows; another editor gives the plain column back.</summary>
        Friend Sub ColumnEditChanged(c As GridColumn)
            If c.Dgv Is Nothing OrElse (Not TypeOf c.ColumnEdit Is DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit AndAlso Not TypeOf c.Dgv Is DataGridViewComboBoxColumn) Then Return
            Dim index = c.Dgv.Index, shownAt = c.Dgv.DisplayIndex, w = c.Width
            ColumnRemoved(c)
            ColumnAdded(c, index)
            c.Dgv.DisplayIndex = shownAt
            c.Width = w
            ApplyOptions()
        End Sub

        Friend Sub ColumnRemoved(c As GridColumn)
            _Removing = True
            If c.Dgv IsNot Nothing AndAlso _Grid IsNot Nothing AndAlso _Grid.Columns.Contains(c.Dgv) Then _Grid.Columns.Remove(c.Dgv)
            _Removing = False
            c.Dgv = Nothing
            c.View = Nothing
        End Sub

        Friend Sub ColumnVisibilityChanged(c As GridColumn)
            If c.Dgv IsNot Nothing Then c.Dgv.Visible = c.Visible
        End Sub

        Friend Sub MoveVisible(c As GridColumn, index As Integer)
            If c.Dgv Is Nothing Then Return
            c.Dgv.Visible = True
            Dim vis = VisibleColumns.Where(Function(x) x IsNot c).ToList
            vis.Insert(Math.Min(index, vis.Count), c)
            For i = 0 To vis.Count - 1
                If vis(i).Dgv IsNot Nothing Then vis(i).Dgv.DisplayIndex = Math.Min(i, _Grid.Columns.Count - 1)
            Next
        End Sub

        Public ReadOnly Property VisibleColumns As List(Of GridColumn)
            Get
                Return Columns.Where(Function(c) c.Visible).OrderBy(Function(c) If(c.Dgv Is Nothing, Columns.IndexOf(c), c.Dgv.DisplayIndex)).ToList
            End Get
        End Property

        Public ReadOnly Property SortedColumns As List(Of GridColumn)
            Get
                Return Columns.Where(Function(c) c.SortOrder <> DevExpress.Data.ColumnSortOrder.None).ToList
            End Get
        End Property

        Private Function ColumnOf(index As Integer) As GridColumn
            If _Grid Is Nothing OrElse index < 0 OrElse index >= _Grid.Columns.Count Then Return Nothing
            Return TryCast(_Grid.Columns(index).Tag, GridColumn)
        End Function

        Public Property FocusedColumn As GridColumn
            Get
                Return If(_Grid?.CurrentCell Is Nothing, Nothing, ColumnOf(_Grid.CurrentCell.ColumnIndex))
            End Get
            Set(value As GridColumn)
                If value?.Dgv Is Nothing OrElse Not value.Visible Then Return
                Dim r = If(_Grid.CurrentCell Is Nothing, If(_Grid.Rows.Count > 0, 0, -1), _Grid.CurrentCell.RowIndex)
                If r >= 0 Then _Grid.CurrentCell = _Grid.Rows(r).Cells(value.Dgv.Index)
            End Set
        End Property
#End Region

#Region "rows"
        Public ReadOnly Property RowCount As Integer
            Get
                Return If(_Grid Is Nothing, 0, _Grid.Rows.Count)
            End Get
        End Property

        Public ReadOnly Property DataRowCount As Integer
            Get
                Return RowCount
            End Get
        End Property

        Public Function IsDataRow(rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle < RowCount
        End Function

        Public Function IsValidRowHandle(rowHandle As Integer) As Boolean
            Return IsDataRow(rowHandle)
        End Function

        ''' <summary>
        ''' This mapping and the next three give the index back unchanged, or an invalid value when
        ''' it is out of range, because row handles here are DataGridView row indexes. The XtraGrid
        ''' keeps row handles, visible indexes and data source indexes apart, and they differ once
        ''' rows are sorted, filtered or grouped.
        ''' </summary>
        Public Function GetVisibleRowHandle(visibleIndex As Integer) As Integer
            Return If(IsDataRow(visibleIndex), visibleIndex, InvalidRowHandle)
        End Function

        Public Function GetVisibleIndex(rowHandle As Integer) As Integer
            Return If(IsDataRow(rowHandle), rowHandle, -1)
        End Function

        Public Function GetRowHandle(listSourceIndex As Integer) As Integer
            Return If(IsDataRow(listSourceIndex), listSourceIndex, InvalidRowHandle)
        End Function

        Public Function GetDataSourceRowIndex(rowHandle As Integer) As Integer
            Return If(IsDataRow(rowHandle), rowHandle, -1)
        End Function

        Public Function IsRowVisible(rowHandle As Integer) As DevExpress.XtraGrid.Views.Grid.RowVisibleState
            If Not IsDataRow(rowHandle) OrElse Not _Grid.Rows(rowHandle).Displayed Then Return DevExpress.XtraGrid.Views.Grid.RowVisibleState.Hidden
            Dim r = _Grid.GetRowDisplayRectangle(rowHandle, False)
            Return If(r.Height < _Grid.Rows(rowHandle).Height, DevExpress.XtraGrid.Views.Grid.RowVisibleState.Partially, DevExpress.XtraGrid.Views.Grid.RowVisibleState.Visible)
        End Function

        Public Sub MakeRowVisible(rowHandle As Integer, Optional invalidate As Boolean = True)
            If IsDataRow(rowHandle) AndAlso Not _Grid.Rows(rowHandle).Displayed Then _Grid.FirstDisplayedScrollingRowIndex = rowHandle
        End Sub

        Public Function GetRow(rowHandle As Integer) As Object
            Return If(IsDataRow(rowHandle), _Grid.Rows(rowHandle).DataBoundItem, Nothing)
        End Function

        Public Function GetDataRow(rowHandle As Integer) As DataRow
            Return TryCast(GetRow(rowHandle), DataRowView)?.Row
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            If column Is Nothing Then Return Nothing
            Return GetRowCellValue(rowHandle, column.FieldName)
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Dim item = GetRow(rowHandle)
            If item Is Nothing Then Return Nothing
            Dim p = TypeDescriptor.GetProperties(item).Find(fieldName, True)
            Return p?.GetValue(item)
        End Function

        Public Function LocateByValue(fieldName As String, value As Object) As Integer
            For r = 0 To RowCount - 1
                Dim v = GetRowCellValue(r, fieldName)
                If Object.Equals(v, value) OrElse (v IsNot Nothing AndAlso value IsNot Nothing AndAlso String.Equals(v.ToString(), value.ToString())) Then Return r
            Next
            Return InvalidRowHandle
        End Function

        Public Sub SetRowCellValue(rowHandle As Integer, column As GridColumn, value As Object)
            If column Is Nothing Then Return
            SetRowCellValue(rowHandle, column.FieldName, value)
        End Sub

        Public Sub SetRowCellValue(rowHandle As Integer, fieldName As String, value As Object)
            Dim item = GetRow(rowHandle)
            If item Is Nothing Then Return
            Dim p = TypeDescriptor.GetProperties(item).Find(fieldName, True)
            If p Is Nothing Then Return
            p.SetValue(item, If(value, DBNull.Value))
            _Grid.InvalidateRow(rowHandle)
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(rowHandle, Columns.ColumnByFieldName(fieldName), value))
        End Sub

        Public Function GetFocusedRowCellValue(column As GridColumn) As Object
            Return GetRowCellValue(FocusedRowHandle, column)
        End Function

        Public Function GetFocusedRowCellValue(fieldName As String) As Object
            Return GetRowCellValue(FocusedRowHandle, fieldName)
        End Function

        Public Function GetRowCellDisplayText(rowHandle As Integer, column As GridColumn) As String
            If column?.Dgv Is Nothing OrElse Not IsDataRow(rowHandle) Then Return ""
            Return $"{_Grid.Rows(rowHandle).Cells(column.Dgv.Index).FormattedValue}"
        End Function

        Public Sub DeleteRow(rowHandle As Integer)
            If IsDataRow(rowHandle) Then _Grid.Rows.RemoveAt(rowHandle)
        End Sub

        Public Sub RefreshData()
            TryCast(_Grid?.DataSource, CurrencyManager)?.Refresh()
            _Grid?.Refresh()
        End Sub

        Public Property FocusedRowHandle As Integer
            Get
                If _Grid?.CurrentCell Is Nothing Then Return InvalidRowHandle
                Return _Grid.CurrentCell.RowIndex
            End Get
            Set(value As Integer)
                If _Grid Is Nothing OrElse Not IsDataRow(value) Then Return
                Dim col = If(_Grid.CurrentCell IsNot Nothing AndAlso _Grid.Columns(_Grid.CurrentCell.ColumnIndex).Visible, _Grid.CurrentCell.ColumnIndex, FirstVisibleColumnIndex())
                If col < 0 Then Return
                _Grid.CurrentCell = _Grid.Rows(value).Cells(col)
            End Set
        End Property

        Private Function FirstVisibleColumnIndex() As Integer
            Dim c = _Grid.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
            Return If(c Is Nothing, -1, c.Index)
        End Function
#End Region

#Region "selection"
        Public Function GetSelectedRows() As Integer()
            If _Grid Is Nothing Then Return New Integer() {}
            Dim sel = _Grid.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index).ToList
            For Each c As DataGridViewCell In _Grid.SelectedCells
                If Not sel.Contains(c.RowIndex) Then sel.Add(c.RowIndex)
            Next
            sel.Sort()
            Return sel.ToArray
        End Function

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows.Length
            End Get
        End Property

        Public Function IsRowSelected(rowHandle As Integer) As Boolean
            Return IsDataRow(rowHandle) AndAlso _Grid.Rows(rowHandle).Selected
        End Function

        Public Sub SelectRow(rowHandle As Integer)
            ApplyOptions()
            If IsDataRow(rowHandle) Then _Grid.Rows(rowHandle).Selected = True
        End Sub

        Public Sub UnselectRow(rowHandle As Integer)
            If IsDataRow(rowHandle) Then _Grid.Rows(rowHandle).Selected = False
        End Sub

        Public Sub ClearSelection()
            _Grid?.ClearSelection()
        End Sub

        Public Sub SelectAll()
            ApplyOptions()
            _Grid?.SelectAll()
        End Sub
#End Region

#Region "sorting and filtering"
        ''' <summary>
        ''' In this stub, sorting and filtering work only on a source that comes down to a DataView:
        ''' a table, a view, a data set member, or a BindingSource over a view. For any other list,
        ''' SortChanged and ApplyFilter do nothing, while the XtraGrid sorts and filters any list
        ''' itself.
        ''' </summary>
        Private Function BoundView() As DataView
            Dim src = _Grid?.DataSource
            If TypeOf src Is DataTable Then Return DirectCast(src, DataTable).DefaultView
            If TypeOf src Is DataView Then Return DirectCast(src, DataView)
            If TypeOf src Is BindingSource Then Return TryCast(DirectCast(src, BindingSource).List, DataView)
            If TypeOf src Is DataSet AndAlso _Grid.DataMember <> "" Then Return DirectCast(src, DataSet).Tables(_Grid.DataMember).DefaultView
            Return Nothing
        End Function

        Friend Sub SortChanged(c As GridColumn)
            Dim dv = BoundView()
            If dv Is Nothing Then Return
            dv.Sort = String.Join(", ", SortedColumns.Select(Function(x) "[" & x.FieldName & "]" & If(x.SortOrder = DevExpress.Data.ColumnSortOrder.Descending, " DESC", "")))
            RaiseEvent EndSorting(Me, EventArgs.Empty)
        End Sub

        Public Sub ClearSorting()
            For Each c In SortedColumns
                c.SortOrder = DevExpress.Data.ColumnSortOrder.None
            Next
            Dim dv = BoundView()
            If dv IsNot Nothing Then dv.Sort = ""
        End Sub

        Public Property ActiveFilterString As String
            Get
                Dim parts = Columns.Select(Function(c) c.FilterInfo.FilterString).Where(Function(s) s <> "").ToList
                If _FilterString <> "" Then parts.Insert(0, _FilterString)
                Return String.Join(" And ", parts.Select(Function(s) If(parts.Count > 1, "(" & s & ")", s)))
            End Get
            Set(value As String)
                _FilterString = If(value, "")
                ApplyFilter()
            End Set
        End Property

        Friend Sub ApplyFilter()
            Dim dv = BoundView()
            If dv IsNot Nothing Then
                Dim f = ActiveFilterString
                ' The view's filter comes on top of the filter the source's view has of its own (a BindingSource's Filter), which it leaves alone.
                If dv.RowFilter <> _RowFilter Then _SourceFilter = dv.RowFilter
                If _SourceFilter <> "" Then f = If(f = "", _SourceFilter, "(" & _SourceFilter & ") And (" & f & ")")
                _RowFilter = f
                If dv.RowFilter <> f Then
                    dv.RowFilter = f
                    RaiseEvent ColumnFilterChanged(Me, EventArgs.Empty)
                End If
            End If
        End Sub

        Public Sub ClearColumnsFilter()
            _FilterString = ""
            For Each c In Columns
                c.FilterInfo = Nothing
            Next
            ApplyFilter()
        End Sub
#End Region

#Region "editing"
        Public ReadOnly Property ActiveEditor As DevExpress.XtraEditors.BaseEdit
            Get
                Return TryCast(_Grid?.EditingControl, DevExpress.XtraEditors.BaseEdit)
            End Get
        End Property

        Public Sub ShowEditor()
            _Grid?.BeginEdit(True)
        End Sub

        Public Sub HideEditor()
            _Grid?.CancelEdit()
            _Grid?.EndEdit()
        End Sub

        Public Sub CloseEditor()
            _Grid?.EndEdit()
        End Sub

        Public Function UpdateCurrentRow() As Boolean
            If _Grid Is Nothing Then Return False
            _Grid.EndEdit()
            Dim cm = TryCast(_Grid.BindingContext?(_Grid.DataSource, _Grid.DataMember), CurrencyManager)
            cm?.EndCurrentEdit()
            Return True
        End Function
#End Region

        Public Sub BeginUpdate()
            _Updates += 1
            _Grid?.SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            If _Updates > 0 Then _Updates -= 1
            If _Grid IsNot Nothing Then
                _Grid.ResumeLayout()
                ApplyOptions()
                _Grid.Invalidate()
            End If
        End Sub

        Public Overrides Sub LayoutChanged()
            ApplyOptions()
            MyBase.LayoutChanged()
        End Sub

#Region "grid events"
        Private Sub Grid_CurrentCellChanged(sender As Object, e As EventArgs)
            Dim r = FocusedRowHandle
            Dim c = FocusedColumn
            If r <> _LastRow Then
                Dim prev = _LastRow
                _LastRow = r
                RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(prev, r))
            End If
            If c IsNot _LastCol Then
                Dim prev = _LastCol
                _LastCol = c
                RaiseEvent FocusedColumnChanged(Me, New FocusedColumnChangedEventArgs(prev, c))
            End If
        End Sub

        Private Sub Grid_SelectionChanged(sender As Object, e As EventArgs)
            ' This stub always reports Refresh, with the focused row, whatever changed; the
            ' XtraGrid reports Add or Remove with the row whose selection changed.
            RaiseEvent SelectionChanged(Me, New DevExpress.Data.SelectionChangedEventArgs(DevExpress.Data.CollectionChangeAction.Refresh, FocusedRowHandle))
        End Sub

        Private Sub Grid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 OrElse _Removing Then Return
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(e.RowIndex, ColumnOf(e.ColumnIndex), GetRowCellValue(e.RowIndex, ColumnOf(e.ColumnIndex))))
        End Sub

        Protected Overridable Sub Grid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            Dim col = ColumnOf(e.ColumnIndex)
            If col Is Nothing OrElse e.RowIndex < 0 Then Return
            Dim lookup = TryCast(col.ColumnEdit, DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit)
            If lookup IsNot Nothing Then e.Value = lookup.GetDisplayText(e.Value) : e.FormattingApplied = True
            If col.DisplayFormat.FormatString <> "" AndAlso TypeOf e.Value Is IFormattable Then
                e.Value = String.Format("{0:" & col.DisplayFormat.FormatString.Trim("{"c, "}"c).Replace("0:", "") & "}", e.Value)
                e.FormattingApplied = True
            End If
            Dim a As New CustomColumnDisplayTextEventArgs(col, GetDataSourceRowIndex(e.RowIndex), GetRowCellValue(e.RowIndex, col), If(e.Value Is Nothing OrElse IsDBNull(e.Value), "", e.Value.ToString))
            Dim before = a.DisplayText
            RaiseEvent CustomColumnDisplayText(Me, a)
            If a.DisplayText <> before AndAlso Not TypeOf col.Dgv Is DataGridViewCheckBoxColumn Then
                e.Value = a.DisplayText
                e.FormattingApplied = True
            End If
        End Sub

        Private Sub Grid_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
            Dim a As New CancelEventArgs
            RaiseEvent ShowingEditor(Me, a)
            If a.Cancel Then e.Cancel = True
        End Sub

        Private Sub Grid_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)
            RaiseEvent ShownEditor(Me, EventArgs.Empty)
        End Sub

        Private Sub Grid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs)
            RaiseEvent HiddenEditor(Me, EventArgs.Empty)
        End Sub

        Private Sub Grid_RowCountChanged(sender As Object, e As EventArgs)
            RaiseEvent RowCountChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub Grid_Sorted(sender As Object, e As EventArgs)
            RaiseEvent EndSorting(Me, EventArgs.Empty)
        End Sub
#End Region
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum RowVisibleState
        Hidden
        Visible
        Partially
    End Enum

    Public Enum DrawFocusRectStyle
        None
        CellFocus
        RowFocus
        RowFullFocus
    End Enum

    Public Enum GridMultiSelectMode
        RowSelect
        CellSelect
        CheckBoxRowSelect
    End Enum

    Public Class GridOptionsView
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowIndicator As Boolean = True
        Public Property ColumnAutoWidth As Boolean = True
        Public Property ShowColumnHeaders As Boolean = True
        Public Property ShowFooter As Boolean
        Public Property BestFitMaxRowCount As Integer = -1
        Public Property ShowVerticalLines As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property ShowHorizontalLines As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property ShowFilterPanelMode As ShowFilterPanelMode = ShowFilterPanelMode.Default
        Public Property ShowAutoFilterRow As Boolean
        Public Property EnableAppearanceOddRow As Boolean
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property ShowButtonMode As ShowButtonModeEnum = ShowButtonModeEnum.Default
        Public Property RowAutoHeight As Boolean
    End Class

    Public Class GridOptionsCustomization
        Public Property AllowSort As Boolean = True
        Public Property AllowFilter As Boolean = True
        Public Property AllowColumnResizing As Boolean = True
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowGroup As Boolean = True
        Public Property AllowRowSizing As Boolean
    End Class

    Public Class GridOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableGroupPanelMenu As Boolean = True
    End Class

    Public Class GridOptionsSelection
        Public Property MultiSelect As Boolean
        Public Property MultiSelectMode As GridMultiSelectMode = GridMultiSelectMode.RowSelect
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean = True
        Public Property EnableAppearanceHideSelection As Boolean = True
    End Class

    Public Class GridOptionsBehavior
        Public Property Editable As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property EditorShowMode As DevExpress.Utils.EditorShowMode = DevExpress.Utils.EditorShowMode.Default
    End Class

    Public Class GridViewAppearances
        Public ReadOnly Property Row As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property FooterPanel As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property HeaderPanel As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property EvenRow As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property OddRow As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property FocusedRow As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property SelectedRow As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property GroupRow As New DevExpress.Utils.AppearanceObject
    End Class

    Public Class RowCellStyleEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer, column As GridColumn, appearance As DevExpress.Utils.AppearanceObject)
            Me.RowHandle = rowHandle : Me.Column = column : Me.Appearance = appearance
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
    End Class

    Public Class CustomRowCellEditEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer, column As GridColumn, item As DevExpress.XtraEditors.Repository.RepositoryItem)
            Me.RowHandle = rowHandle : Me.Column = column : RepositoryItem = item
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public Property RepositoryItem As DevExpress.XtraEditors.Repository.RepositoryItem
    End Class

    Public Class RowIndicatorCustomDrawEventArgs
        Inherits CustomDrawEventArgs
        Friend Sub New(cache As DevExpress.Utils.GraphicsCache, bounds As Rectangle, appearance As DevExpress.Utils.AppearanceObject, defaultDraw As Action, rowHandle As Integer, info As DevExpress.Utils.ObjectInfoArgs)
            MyBase.New(cache, bounds, appearance, defaultDraw)
            Me.RowHandle = rowHandle : Me.Info = info
            Painter = New DevExpress.Utils.ObjectPainter
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Info As DevExpress.Utils.ObjectInfoArgs
        Public ReadOnly Property Painter As DevExpress.Utils.ObjectPainter
    End Class

    Public Class FooterCellCustomDrawEventArgs
        Inherits RowCellCustomDrawEventArgs
        Friend Sub New(cache As DevExpress.Utils.GraphicsCache, bounds As Rectangle, appearance As DevExpress.Utils.AppearanceObject, defaultDraw As Action, column As GridColumn, text As String)
            MyBase.New(cache, bounds, appearance, defaultDraw, GridControl.InvalidRowHandle, column, Nothing, text)
        End Sub
    End Class

    ''' <summary>The grid view: GridView options handed on to the DataGridView of its GridControl.</summary>
    Partial Public Class GridView
        Inherits ColumnView

        Public ReadOnly Property OptionsView As New GridOptionsView
        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization
        Public ReadOnly Property OptionsMenu As New GridOptionsMenu
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
        Public ReadOnly Property Appearance As New GridViewAppearances
        Public Property VertScrollVisibility As ScrollVisibility = ScrollVisibility.Auto
        Public Property HorzScrollVisibility As ScrollVisibility = ScrollVisibility.Auto
        Public Property FocusRectStyle As DrawFocusRectStyle = DrawFocusRectStyle.CellFocus
        Public Property GroupFormat As String = "{0}: [#image]{1} {2}"
        Public Property IndicatorWidth As Integer = -1
        Public Property RowHeight As Integer = -1
        ''' <summary>
        ''' Grouping is not done in this stub: GroupCount stays 0, ExpandAllGroups and
        ''' CollapseAllGroups do nothing, GetChildRowCount gives 0, GetGroupRowValue gives Nothing,
        ''' and GroupIndex is only stored. The XtraGrid groups the rows by the columns' GroupIndex.
        ''' </summary>
        Public ReadOnly Property GroupCount As Integer = 0

        ''' <summary>The column filters now in force.</summary>
        Public ReadOnly Property ActiveFilter As List(Of ColumnFilterInfo)
            Get
                Return Columns.Select(Function(c) c.FilterInfo).Where(Function(f) f.FilterString <> "").ToList
            End Get
        End Property

        Public Event RowCellStyle(sender As Object, e As RowCellStyleEventArgs)
        Public Event CustomRowCellEdit(sender As Object, e As CustomRowCellEditEventArgs)
        Public Event CustomDrawCell(sender As Object, e As RowCellCustomDrawEventArgs)
        Public Event CustomDrawRowIndicator(sender As Object, e As RowIndicatorCustomDrawEventArgs)
        ''' <summary>
        ''' In this stub, CustomDrawGroupRow, CustomDrawFooter and CustomDrawFooterCell are never
        ''' raised, since the DataGridView has no group rows or footer; only CustomDrawCell and
        ''' CustomDrawRowIndicator come, from CellPainting.
        ''' </summary>
        Public Event CustomDrawGroupRow(sender As Object, e As RowObjectCustomDrawEventArgs)
        Public Event CustomDrawFooter(sender As Object, e As RowObjectCustomDrawEventArgs)
        Public Event CustomDrawFooterCell(sender As Object, e As FooterCellCustomDrawEventArgs)
        Public Event ColumnWidthChanged(sender As Object, e As ColumnEventArgs)
        Public Event ColumnPositionChanged As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(grid As GridControl)
            GridControl = grid
        End Sub

        ''' <summary>
        ''' Only the options below reach the DataGridView. In this stub, ShowGroupPanel, ShowFooter,
        ''' ShowAutoFilterRow, ShowFilterPanelMode, RowAutoHeight, FocusRectStyle, MultiSelectMode,
        ''' the menu options and the FocusedRow and SelectedRow appearances are stored but change
        ''' nothing, while the XtraGrid acts on each of them.
        ''' </summary>
        Friend Overrides Sub ApplyOptions()
            Dim g = _Grid
            If g Is Nothing Then Return
            If g.RowHeadersVisible <> OptionsView.ShowIndicator Then g.RowHeadersVisible = OptionsView.ShowIndicator
            If IndicatorWidth > 0 AndAlso g.RowHeadersWidth <> IndicatorWidth Then g.RowHeadersWidth = Math.Max(4, IndicatorWidth)
            If g.ColumnHeadersVisible <> OptionsView.ShowColumnHeaders Then g.ColumnHeadersVisible = OptionsView.ShowColumnHeaders
            Dim fill = If(OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            If g.AutoSizeColumnsMode <> fill Then g.AutoSizeColumnsMode = fill
            Dim ro = Not OptionsBehavior.Editable OrElse OptionsBehavior.ReadOnly
            If g.ReadOnly <> ro Then g.ReadOnly = ro
            If g.MultiSelect <> OptionsSelection.MultiSelect Then g.MultiSelect = OptionsSelection.MultiSelect
            If g.AllowUserToResizeColumns <> OptionsCustomization.AllowColumnResizing Then g.AllowUserToResizeColumns = OptionsCustomization.AllowColumnResizing
            If g.AllowUserToOrderColumns <> OptionsCustomization.AllowColumnMoving Then g.AllowUserToOrderColumns = OptionsCustomization.AllowColumnMoving
            If g.AllowUserToResizeRows <> OptionsCustomization.AllowRowSizing Then g.AllowUserToResizeRows = OptionsCustomization.AllowRowSizing
            If RowHeight > 0 AndAlso g.RowTemplate.Height <> RowHeight Then
                g.RowTemplate.Height = RowHeight
                For Each r As DataGridViewRow In g.Rows
                    r.Height = RowHeight
                Next
            End If
            Dim sb As ScrollBars = ScrollBars.None
            If HorzScrollVisibility <> ScrollVisibility.Never Then sb = sb Or ScrollBars.Horizontal
            If VertScrollVisibility <> ScrollVisibility.Never Then sb = sb Or ScrollBars.Vertical
            If g.ScrollBars <> sb Then g.ScrollBars = sb
            Dim h = OptionsView.ShowHorizontalLines <> DevExpress.Utils.DefaultBoolean.False
            Dim v = OptionsView.ShowVerticalLines <> DevExpress.Utils.DefaultBoolean.False
            Dim bs = If(h AndAlso v, DataGridViewCellBorderStyle.Single, If(h, DataGridViewCellBorderStyle.SingleHorizontal, If(v, DataGridViewCellBorderStyle.SingleVertical, DataGridViewCellBorderStyle.None)))
            If g.CellBorderStyle <> bs Then g.CellBorderStyle = bs
            For Each c In Columns
                If c.Dgv Is Nothing Then Continue For
                Dim cro = c.OptionsColumn.ReadOnly OrElse Not c.OptionsColumn.AllowEdit
                If c.Dgv.ReadOnly <> cro AndAlso Not g.ReadOnly Then c.Dgv.ReadOnly = cro
                Dim rs = If(c.OptionsColumn.AllowSize AndAlso Not c.OptionsColumn.FixedWidth, DataGridViewTriState.True, DataGridViewTriState.False)
                If c.Dgv.Resizable <> rs Then c.Dgv.Resizable = rs
                Dim sm = If(OptionsCustomization.AllowSort AndAlso c.OptionsColumn.AllowSort <> DevExpress.Utils.DefaultBoolean.False, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
                If c.Dgv.SortMode <> sm Then c.Dgv.SortMode = sm
                Dim fr = c.Fixed <> FixedStyle.None
                If c.Dgv.Frozen <> fr Then c.Dgv.Frozen = fr
            Next
        End Sub

        Protected Overrides Sub Hook(g As GridControl)
            MyBase.Hook(g)
            AddHandler g.CellPainting, AddressOf Grid_CellPainting
            AddHandler g.ColumnWidthChanged, AddressOf Grid_ColumnWidthChanged
            AddHandler g.ColumnDisplayIndexChanged, AddressOf Grid_ColumnDisplayIndexChanged
            AddHandler g.CellBeginEdit, AddressOf Grid_CellBeginEditEditor
        End Sub

        Protected Overrides Sub Unhook(g As GridControl)
            MyBase.Unhook(g)
            RemoveHandler g.CellPainting, AddressOf Grid_CellPainting
            RemoveHandler g.ColumnWidthChanged, AddressOf Grid_ColumnWidthChanged
            RemoveHandler g.ColumnDisplayIndexChanged, AddressOf Grid_ColumnDisplayIndexChanged
            RemoveHandler g.CellBeginEdit, AddressOf Grid_CellBeginEditEditor
        End Sub

        Public Property LeftCoord As Integer
            Get
                Return If(_Grid Is Nothing, 0, _Grid.HorizontalScrollingOffset)
            End Get
            Set(value As Integer)
                If _Grid IsNot Nothing Then _Grid.HorizontalScrollingOffset = Math.Max(0, value)
            End Set
        End Property

        Public Property TopRowIndex As Integer
            Get
                Return If(_Grid Is Nothing OrElse _Grid.FirstDisplayedScrollingRowIndex < 0, 0, _Grid.FirstDisplayedScrollingRowIndex)
            End Get
            Set(value As Integer)
                If IsDataRow(value) Then _Grid.FirstDisplayedScrollingRowIndex = value
            End Set
        End Property

        Public Sub ExpandAllGroups()
        End Sub

        Public Sub CollapseAllGroups()
        End Sub

        Public Sub ClearGrouping()
            For Each c In Columns
                c.GroupIndex = -1
            Next
        End Sub

        Public Function GetChildRowCount(rowHandle As Integer) As Integer
            Return 0
        End Function

        Public Function GetGroupRowValue(rowHandle As Integer) As Object
            Return Nothing
        End Function

        Public Sub InvalidateFooter()
            _Grid?.Invalidate()
        End Sub

        ''' <summary>
        ''' This stub fits the columns to the rows displayed now and does not use
        ''' OptionsView.BestFitMaxRowCount, which in the XtraGrid limits how many rows the best fit
        ''' measures.
        ''' </summary>
        Public Sub BestFitColumns()
            _Grid?.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        End Sub

        ''' <summary>
        ''' This stub tells apart only data cells, row indicators and column headers; a point
        ''' anywhere else gives GridHitTest.None with the invalid row handle. The XtraGrid also
        ''' reports other areas, such as group rows and the footer.
        ''' </summary>
        Public Function CalcHitInfo(pt As Point) As GridHitInfo
            Dim hi As New GridHitInfo
            If _Grid Is Nothing Then Return hi
            Dim t = _Grid.HitTest(pt.X, pt.Y)
            hi.HitPoint = pt
            If t.ColumnIndex >= 0 Then hi.Column = TryCast(_Grid.Columns(t.ColumnIndex).Tag, GridColumn)
            Select Case t.Type
                Case DataGridViewHitTestType.Cell
                    hi.RowHandle = t.RowIndex : hi.InRow = True : hi.InRowCell = True : hi.HitTest = GridHitTest.RowCell
                Case DataGridViewHitTestType.RowHeader
                    hi.RowHandle = t.RowIndex : hi.InRow = True : hi.HitTest = GridHitTest.RowIndicator
                Case DataGridViewHitTestType.ColumnHeader
                    hi.InColumnPanel = True : hi.HitTest = GridHitTest.Column
            End Select
            Return hi
        End Function

        ''' <summary>
        ''' Built from the DataGridView's layout on each call. In this stub, Footer stays empty and
        ''' ColumnPanelRowCount stays 1, and the result is typed Object, while the XtraGrid's
        ''' GetViewInfo returns its BaseViewInfo, which callers cast to GridViewInfo.
        ''' </summary>
        Public Function GetViewInfo() As Object
            Dim vi As New GridViewInfo
            If _Grid Is Nothing Then Return vi
            Dim client = _Grid.DisplayRectangle
            Dim ind = If(_Grid.RowHeadersVisible, _Grid.RowHeadersWidth, 0)
            vi.ViewRects.Client = client
            vi.ViewRects.ColumnPanel = New Rectangle(client.Left + ind, client.Top, client.Width - ind, If(_Grid.ColumnHeadersVisible, _Grid.ColumnHeadersHeight, 0))
            vi.ActualDataRowMinRowHeight = _Grid.RowTemplate.Height
            vi.ViewRects.IndicatorWidth = ind
            vi.ColumnRowHeight = If(_Grid.ColumnHeadersVisible, _Grid.ColumnHeadersHeight, 0)
            vi.Bounds = New Rectangle(Point.Empty, _Grid.Size)
            vi.ClientBounds = _Grid.ClientRectangle
            For Each r As DataGridViewRow In _Grid.Rows
                If Not r.Displayed Then Continue For
                Dim b = _Grid.GetRowDisplayRectangle(r.Index, False)
                vi.RowsInfo.Add(New GridRowInfo With {.RowHandle = r.Index, .Bounds = b})
                vi.VisibleRowsHeight += b.Height
            Next
            Dim top = client.Top + vi.ColumnRowHeight
            vi.ViewRects.Rows = New Rectangle(client.Left, top, client.Width, Math.Max(0, client.Bottom - top))
            Dim used = top + vi.VisibleRowsHeight
            If used < client.Bottom Then vi.ViewRects.EmptyRows = New Rectangle(client.Left, used, client.Width, client.Bottom - used)
            vi.IsReady = _Grid.IsHandleCreated
            Return vi
        End Function

        Protected Overrides Sub Grid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            MyBase.Grid_CellFormatting(sender, e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim col = TryCast(_Grid.Columns(e.ColumnIndex).Tag, GridColumn)
            Dim a As New DevExpress.Utils.AppearanceObject
            Dim row = Appearance.Row
            If OptionsView.EnableAppearanceOddRow AndAlso e.RowIndex Mod 2 = 1 Then row = Appearance.OddRow
            If OptionsView.EnableAppearanceEvenRow AndAlso e.RowIndex Mod 2 = 0 Then row = Appearance.EvenRow
            a.Font = If(col?.AppearanceCell.Font, If(row.Font, Appearance.Row.Font))
            a.ForeColor = If(col IsNot Nothing AndAlso Not col.AppearanceCell.ForeColor.IsEmpty, col.AppearanceCell.ForeColor, row.ForeColor)
            a.BackColor = If(col IsNot Nothing AndAlso Not col.AppearanceCell.BackColor.IsEmpty, col.AppearanceCell.BackColor, row.BackColor)
            RaiseEvent RowCellStyle(Me, New RowCellStyleEventArgs(e.RowIndex, col, a))
            If a.Font IsNot Nothing Then e.CellStyle.Font = a.Font
            If Not a.ForeColor.IsEmpty Then e.CellStyle.ForeColor = a.ForeColor
            If Not a.BackColor.IsEmpty Then e.CellStyle.BackColor = a.BackColor
        End Sub

        Private Sub Grid_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            Dim cache As New DevExpress.Utils.GraphicsCache(e.Graphics)
            Dim app As New DevExpress.Utils.AppearanceObject With {.Font = e.CellStyle?.Font, .ForeColor = If(e.CellStyle Is Nothing, Color.Empty, e.CellStyle.ForeColor), .BackColor = If(e.CellStyle Is Nothing, Color.Empty, e.CellStyle.BackColor)}
            Dim paintAll As Action = Sub() e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim col = TryCast(_Grid.Columns(e.ColumnIndex).Tag, GridColumn)
                Dim a As New RowCellCustomDrawEventArgs(cache, e.CellBounds, app, paintAll, e.RowIndex, col, e.Value, $"{e.FormattedValue}")
                RaiseEvent CustomDrawCell(Me, a)
                If a.Handled Then e.Handled = True
            ElseIf e.RowIndex >= 0 AndAlso e.ColumnIndex < 0 Then
                Dim info As New DevExpress.Utils.ObjectInfoArgs With {.Bounds = e.CellBounds, .Graphics = e.Graphics, .Paint = paintAll}
                Dim a As New RowIndicatorCustomDrawEventArgs(cache, e.CellBounds, app, paintAll, e.RowIndex, info)
                RaiseEvent CustomDrawRowIndicator(Me, a)
                If a.Handled Then e.Handled = True
            End If
        End Sub

        Private Sub Grid_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs)
            Dim col = TryCast(e.Column.Tag, GridColumn)
            If col IsNot Nothing Then RaiseEvent ColumnWidthChanged(Me, New ColumnEventArgs(col))
        End Sub

        Private Sub Grid_ColumnDisplayIndexChanged(sender As Object, e As DataGridViewColumnEventArgs)
            Dim col = TryCast(e.Column.Tag, GridColumn)
            If col IsNot Nothing Then RaiseEvent ColumnPositionChanged(col, EventArgs.Empty)
        End Sub

        Private Sub Grid_CellBeginEditEditor(sender As Object, e As DataGridViewCellCancelEventArgs)
            Dim col = TryCast(_Grid.Columns(e.ColumnIndex).Tag, GridColumn)
            RaiseEvent CustomRowCellEdit(Me, New CustomRowCellEditEventArgs(e.RowIndex, col, col?.ColumnEdit))
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
    Public Enum GridHitTest
        None
        Row
        RowCell
        RowIndicator
        Column
        ColumnPanel
    End Enum

    Public Class GridHitInfo
        Public Property HitPoint As Point
        Public Property HitTest As GridHitTest
        Public Property Column As GridColumn
        Public Property RowHandle As Integer = DevExpress.XtraGrid.GridControl.InvalidRowHandle
        Public Property InRow As Boolean
        Public Property InRowCell As Boolean
        Public Property InColumnPanel As Boolean
        Public ReadOnly Property InColumn As Boolean
            Get
                Return InColumnPanel AndAlso Column IsNot Nothing
            End Get
        End Property
    End Class

    Public Class GridRowInfo
        Inherits DevExpress.Utils.ObjectInfoArgs
        Public Property RowHandle As Integer
    End Class

    Public Class GridGroupRowInfo
        Inherits GridRowInfo
        Public Property GroupText As String = ""
        Public Property EditValue As Object
        Public Property Level As Integer
    End Class

    Public Class GridViewRects
        Public Property Client As Rectangle
        Public Property ColumnPanel As Rectangle
        Public Property Footer As Rectangle
        Public Property IndicatorWidth As Integer
        Public Property Rows As Rectangle
        Public Property EmptyRows As Rectangle
    End Class

    Public Class GridViewInfo
        Public ReadOnly Property ViewRects As New GridViewRects
        Public Property ActualDataRowMinRowHeight As Integer
        Public ReadOnly Property RowsInfo As New List(Of GridRowInfo)
        Public Property VisibleRowsHeight As Integer
        Public Property ColumnRowHeight As Integer
        Public Property ColumnPanelRowCount As Integer = 1
        Public Property Bounds As Rectangle
        Public Property ClientBounds As Rectangle
        Public Property IsReady As Boolean
    End Class
End Namespace

Namespace DevExpress.Utils.Menu
    Partial Public Class DXPopupMenu
        Implements IDisposable
        Public Sub New(owner As Control)
            Me.New()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Items.Clear()
        End Sub
    End Class
End Namespace
