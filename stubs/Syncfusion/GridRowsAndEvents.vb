' Stand-in for the Syncfusion Grid Grouping control, written from this repository's callers (part 009); not the vendor's code.

Namespace Syncfusion.Windows.Forms.Grid

    ''' <summary>QueryColWidth / QueryRowHeight: a handler that sets Size and Handled decides the size.</summary>
    Public Class GridRowColSizeEventArgs
        Inherits EventArgs
        Public Sub New(index As Integer, size As Integer)
            Me.Index = index : Me.Size = size
        End Sub
        Public ReadOnly Property Index As Integer
        Public Property Size As Integer
        Public Property Handled As Boolean
    End Class

    Partial Public Class GridStyleInfo
        ''' <summary>The images a cell draws from; ImageIndex picks one (-1: none).</summary>
        Public Property ImageList As ImageList
        Public Property ImageIndex As Integer = -1
        Public Property CellTipText As String = ""
        Public Property CellIdentity As Object
    End Class

    Public Class GridCellTextEventArgs
        Inherits EventArgs
        Friend Sub New(style As GridStyleInfo, value As Object, text As String)
            Me.Style = style : Me.Value = value : Me.Text = text
        End Sub
        Public ReadOnly Property Style As GridStyleInfo
        Public ReadOnly Property Value As Object
        Public Property Text As String
        Public Property Handled As Boolean
    End Class

End Namespace

Namespace Syncfusion.Grouping
    Partial Public Class Record
        Public ReadOnly Property Item(fieldName As String) As Object
            Get
                Return GetValue(fieldName)
            End Get
        End Property
    End Class

    Partial Public Class Record
        Public Function IsSelected() As Boolean
            Dim i = Owner.RowOf(DataItem)
            Return i >= 0 AndAlso Owner.Dgv.Rows(i).Selected
        End Function
        Public Sub SetSelected(value As Boolean)
            Dim i = Owner.RowOf(DataItem)
            If i >= 0 Then Owner.Dgv.Rows(i).Selected = value
        End Sub
        Public Function IsCurrent() As Boolean
            Dim i = Owner.RowOf(DataItem)
            Return i >= 0 AndAlso Owner.Dgv.CurrentCell IsNot Nothing AndAlso Owner.Dgv.CurrentCell.RowIndex = i
        End Function
        Public Function SetCurrent() As Boolean
            Dim i = Owner.RowOf(DataItem)
            Dim c = Owner.Dgv.Columns.Cast(Of DataGridViewColumn).FirstOrDefault(Function(x) x.Visible)
            If i < 0 OrElse c Is Nothing Then Return False
            Owner.Dgv.CurrentCell = Owner.Dgv.Rows(i).Cells(c.Index)
            Return True
        End Function
    End Class

    Partial Public Class RecordsInTableCollection
        ''' <summary>Deletes the record's row from the bound data.</summary>
        Public Sub Delete(record As Record)
            If record Is Nothing Then Return
            If TypeOf record.DataItem Is DataRowView Then
                DirectCast(record.DataItem, DataRowView).Delete()
            Else
                Dim l = TryCast(record.Owner.DataSource, IList)
                If l IsNot Nothing AndAlso Not l.IsReadOnly Then l.Remove(record.DataItem)
            End If
            Remove(record)
        End Sub
    End Class

    Partial Public Class Table
        ''' <summary>The stand-in grid shows no groups, so there is nothing to expand or collapse.</summary>
        Public Sub ExpandAllGroups()
        End Sub
        ''' <summary>
        ''' Empty here, so it does nothing. In Syncfusion, this collapses every group of the table.
        ''' </summary>
        Public Sub CollapseAllGroups()
        End Sub
    End Class

    Public Enum DisplayElementKind
        None
        Record
        Caption
        ColumnHeader
        FilterBar
        Summary
    End Enum

    Public Class SelectedRecordsChangedEventArgs
        Inherits EventArgs
    End Class

    Public Enum ShowRelationFields
        Hide
        ShowDisplayFields
        ShowAllRelatedFields
    End Enum
End Namespace

Namespace Syncfusion.Windows.Forms.Grid.Grouping

    Partial Public Class GridGroupingControl
        Public Property ShowRowHeaders As Boolean
            Get
                Return Dgv.RowHeadersVisible
            End Get
            Set(value As Boolean)
                Dgv.RowHeadersVisible = value
            End Set
        End Property

        ''' <summary>False: Tab leaves the grid instead of moving between cells.</summary>
        Public Property WantTabKey As Boolean
            Get
                Return Not Dgv.StandardTab
            End Get
            Set(value As Boolean)
                Dgv.StandardTab = Not value
            End Set
        End Property

        Public Property ShowGroupDropArea As Boolean
        Public Property ShowNavigationBar As Boolean
        Public Property ShowNestedPropertiesFields As Boolean = True
        Public Property ShowRelationFields As Syncfusion.Grouping.ShowRelationFields = Syncfusion.Grouping.ShowRelationFields.ShowDisplayFields
        Public Property ForceDisposeOnResetDataSource As Boolean
        Public Property ThemesEnabled As Boolean
    End Class

    Partial Public Class GridTopLevelGroupOptionsStyleInfo
        Public Property ShowAddNewRecordAfterDetails As Boolean
    End Class

    ''' <summary>A shown row of one record.</summary>
    Public Class GridRecordRow
        Inherits DisplayElementInfo
        Friend Sub New(record As Syncfusion.Grouping.Record)
            MyBase.New(record)
        End Sub
        Public ReadOnly Property Kind As Syncfusion.Grouping.DisplayElementKind = Syncfusion.Grouping.DisplayElementKind.Record
    End Class

    Public Class GridGroup
        Friend Sub New(category As Object, records As List(Of Syncfusion.Grouping.Record))
            Me.Category = category : FilteredRecords = records
        End Sub
        Public ReadOnly Property Category As Object
        Public ReadOnly Property FilteredRecords As List(Of Syncfusion.Grouping.Record)
    End Class

    Public Class GridCaptionRow
        Inherits DisplayElementInfo
        Friend Sub New(group As GridGroup)
            MyBase.New(Nothing)
            ParentGroup = group
        End Sub
        Public ReadOnly Property ParentGroup As GridGroup
    End Class

    Partial Public Class GridTableCellStyleInfoIdentity
        Friend Sub New(type As GridTableCellType, column As GridColumnDescriptor, element As DisplayElementInfo)
            _TableCellType = type : _Column = column : _DisplayElement = element
        End Sub
    End Class

    Public Class GridTableCellViewStyleInfoIdentity
        Inherits GridTableCellStyleInfoIdentity
        Friend Sub New(type As GridTableCellType, column As GridColumnDescriptor, element As DisplayElementInfo)
            MyBase.New(type, column, element)
        End Sub
    End Class

    ''' <summary>The style of one cell, with the cell it describes.</summary>
    Public Class GridTableCellStyleInfo
        Inherits GridStyleInfo
        Friend Sub New(identity As GridTableCellStyleInfoIdentity)
            TableCellIdentity = identity : CellIdentity = identity
            If identity.TableCellType = GridTableCellType.ColumnHeaderCell Then CellType = "ColumnHeaderCell"
        End Sub
        Public ReadOnly Property TableCellIdentity As GridTableCellStyleInfoIdentity
    End Class

    Public Class GridDrawCellEventArgs
        Inherits EventArgs
        Friend Sub New(g As Graphics, bounds As Rectangle, rowIndex As Integer, colIndex As Integer, style As GridStyleInfo)
            Graphics = g : Me.Bounds = bounds : Me.RowIndex = rowIndex : Me.ColIndex = colIndex : Me.Style = style
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property ColIndex As Integer
        Public ReadOnly Property Style As GridStyleInfo
    End Class

    Public Class GridTableControlDrawCellEventArgs
        Inherits GridTableControlEventArgs
        Friend Sub New(tableControl As GridTableControl, inner As GridDrawCellEventArgs)
            MyBase.New(tableControl)
            Me.Inner = inner
        End Sub
        Public ReadOnly Property Inner As GridDrawCellEventArgs
    End Class

    Public Class GridPrepareViewStyleInfoEventArgs
        Inherits EventArgs
        Friend Sub New(rowIndex As Integer, colIndex As Integer, style As GridStyleInfo)
            Me.RowIndex = rowIndex : Me.ColIndex = colIndex : Me.Style = style
        End Sub
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property ColIndex As Integer
        Public ReadOnly Property Style As GridStyleInfo
    End Class

    Public Class GridTableControlPrepareViewStyleInfoEventArgs
        Inherits GridTableControlEventArgs
        Friend Sub New(tableControl As GridTableControl, inner As GridPrepareViewStyleInfoEventArgs)
            MyBase.New(tableControl)
            Me.Inner = inner
        End Sub
        Public ReadOnly Property Inner As GridPrepareViewStyleInfoEventArgs
    End Class

    Public Class GridModelColOperations
        Private ReadOnly _Grid As GridGroupingControl
        Friend Sub New(grid As GridGroupingControl)
            _Grid = grid
        End Sub
        ''' <summary>Freezes the first count shown columns.</summary>
        Public Sub SetFrozenCount(count As Integer, update As Boolean)
            For Each c As DataGridViewColumn In _Grid.Dgv.Columns
                c.Frozen = False
            Next
            Dim fc = If(count > 0, _Grid.DgvColumnAt(Math.Min(count, _Grid.TableModel.ColCount) - 1), Nothing)
            If fc IsNot Nothing Then fc.Frozen = True
            If update Then _Grid.Dgv.Invalidate()
        End Sub
    End Class

    Partial Public Class GridTableModel
        Public ReadOnly Property Cols As GridModelColOperations
            Get
                Return New GridModelColOperations(_Grid)
            End Get
        End Property
    End Class

    Partial Public Class GridTableControl
        Public Property HScroll As Boolean
            Get
                Return ScrollBars = ScrollBars.Both OrElse ScrollBars = ScrollBars.Horizontal
            End Get
            Set(value As Boolean)
                Dim v = VScroll
                ScrollBars = If(value, If(v, ScrollBars.Both, ScrollBars.Horizontal), If(v, ScrollBars.Vertical, ScrollBars.None))
            End Set
        End Property
        Public Property VScroll As Boolean
            Get
                Return ScrollBars = ScrollBars.Both OrElse ScrollBars = ScrollBars.Vertical
            End Get
            Set(value As Boolean)
                Dim h = HScroll
                ScrollBars = If(value, If(h, ScrollBars.Both, ScrollBars.Vertical), If(h, ScrollBars.Horizontal, ScrollBars.None))
            End Set
        End Property
    End Class

    Partial Public Class GridGroupingControl
        Public ReadOnly Property ChildGroupOptions As New GridTopLevelGroupOptionsStyleInfo

        Private _FormattedText As EventHandler(Of Syncfusion.Windows.Forms.Grid.GridCellTextEventArgs)
        Private _CellDrawn As EventHandler(Of GridTableControlDrawCellEventArgs)
        Private _PrepareView As EventHandler(Of GridTableControlPrepareViewStyleInfoEventArgs)
        Private _CellHooks As Boolean

        Private Sub HookCells()
            If _CellHooks Then Return
            _CellHooks = True
            AddHandler Dgv.CellFormatting, AddressOf OnDgvFormatting
            AddHandler Dgv.CellPainting, AddressOf OnDgvPainting
        End Sub

        Private Function CellStyleOf(row As Integer, col As Integer) As GridTableCellStyleInfo
            Dim c = TryCast(Dgv.Columns(col).Tag, GridColumnDescriptor)
            Dim t = If(row Mod 2 = 1, GridTableCellType.AlternateRecordFieldCell, GridTableCellType.RecordFieldCell)
            Return New GridTableCellStyleInfo(New GridTableCellViewStyleInfoIdentity(t, c, New GridRecordRow(New GridRecord(Me, Dgv.Rows(row).DataBoundItem))))
        End Function

        Private Sub OnDgvFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim st = CellStyleOf(e.RowIndex, e.ColumnIndex)
            st.CellValue = e.Value
            If _PrepareView IsNot Nothing Then
                _PrepareView(Me, New GridTableControlPrepareViewStyleInfoEventArgs(TableControl, New GridPrepareViewStyleInfoEventArgs(e.RowIndex + TableModel.HeaderRows, VisibleIndexOf(e.ColumnIndex) + 1, st)))
                Dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = st.CellTipText
            End If
            If _FormattedText IsNot Nothing Then
                Dim a As New Syncfusion.Windows.Forms.Grid.GridCellTextEventArgs(st, e.Value, If(e.Value Is Nothing OrElse IsDBNull(e.Value), "", e.Value.ToString))
                _FormattedText(Me, a)
                If a.Handled Then e.Value = a.Text : e.FormattingApplied = True
            End If
        End Sub

        Private Sub OnDgvPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            If _CellDrawn Is Nothing OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            e.Handled = True
            _CellDrawn(Me, New GridTableControlDrawCellEventArgs(TableControl, New GridDrawCellEventArgs(e.Graphics, e.CellBounds, e.RowIndex + TableModel.HeaderRows, VisibleIndexOf(e.ColumnIndex) + 1, CellStyleOf(e.RowIndex, e.ColumnIndex))))
        End Sub

        ''' <summary>Asks the handlers for the text a record cell shows.</summary>
        Public Custom Event QueryCellFormattedText As EventHandler(Of Syncfusion.Windows.Forms.Grid.GridCellTextEventArgs)
            AddHandler(value As EventHandler(Of Syncfusion.Windows.Forms.Grid.GridCellTextEventArgs))
                HookCells() : _FormattedText = CType([Delegate].Combine(_FormattedText, value), EventHandler(Of Syncfusion.Windows.Forms.Grid.GridCellTextEventArgs))
            End AddHandler
            RemoveHandler(value As EventHandler(Of Syncfusion.Windows.Forms.Grid.GridCellTextEventArgs))
                _FormattedText = CType([Delegate].Remove(_FormattedText, value), EventHandler(Of Syncfusion.Windows.Forms.Grid.GridCellTextEventArgs))
            End RemoveHandler
            RaiseEvent(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridCellTextEventArgs)
                _FormattedText?.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>Raised after a record cell is painted, to draw on it.</summary>
        Public Custom Event TableControlCellDrawn As EventHandler(Of GridTableControlDrawCellEventArgs)
            AddHandler(value As EventHandler(Of GridTableControlDrawCellEventArgs))
                HookCells() : _CellDrawn = CType([Delegate].Combine(_CellDrawn, value), EventHandler(Of GridTableControlDrawCellEventArgs))
            End AddHandler
            RemoveHandler(value As EventHandler(Of GridTableControlDrawCellEventArgs))
                _CellDrawn = CType([Delegate].Remove(_CellDrawn, value), EventHandler(Of GridTableControlDrawCellEventArgs))
            End RemoveHandler
            RaiseEvent(sender As Object, e As GridTableControlDrawCellEventArgs)
                _CellDrawn?.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>Raised before a record cell is shown; the tip text a handler sets becomes the cell's tooltip.</summary>
        Public Custom Event TableControlPrepareViewStyleInfo As EventHandler(Of GridTableControlPrepareViewStyleInfoEventArgs)
            AddHandler(value As EventHandler(Of GridTableControlPrepareViewStyleInfoEventArgs))
                HookCells() : _PrepareView = CType([Delegate].Combine(_PrepareView, value), EventHandler(Of GridTableControlPrepareViewStyleInfoEventArgs))
            End AddHandler
            RemoveHandler(value As EventHandler(Of GridTableControlPrepareViewStyleInfoEventArgs))
                _PrepareView = CType([Delegate].Remove(_PrepareView, value), EventHandler(Of GridTableControlPrepareViewStyleInfoEventArgs))
            End RemoveHandler
            RaiseEvent(sender As Object, e As GridTableControlPrepareViewStyleInfoEventArgs)
                _PrepareView?.Invoke(sender, e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class GridTableOptionsStyleInfo
        ''' <summary>0 hides the column header row.</summary>
        Public Property ColumnHeaderRowHeight As Integer = 22
    End Class

    Partial Public Class GridTableDescriptor
        ''' <summary>False: the records cannot be edited in the grid.</summary>
        Public Property AllowEdit As Boolean = True
    End Class

    Partial Public Class GridColWidths
        ''' <summary>Width of the column bound to the named field.</summary>
        Default Public Property Item(columnName As String) As Integer
            Get
                Return If(_Grid.Dgv.Columns(columnName)?.Width, 0)
            End Get
            Set(value As Integer)
                Dim c = _Grid.Dgv.Columns(columnName)
                If c IsNot Nothing Then c.Width = Math.Max(c.MinimumWidth, value)
            End Set
        End Property
    End Class

    Partial Public Class GridTableModel
        Public Event QueryColWidth(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)
        ''' <summary>Asks QueryColWidth for every shown column and applies the widths the handlers decide.</summary>
        Friend Sub ApplyQueryColWidths()
            For i = 1 To ColCount
                Dim e As New Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs(i, ColWidths(i))
                RaiseEvent QueryColWidth(Me, e)
                If e.Handled Then ColWidths(i) = e.Size
            Next
        End Sub
    End Class

    Partial Public Class GridGroupingControl
        Private Sub ApplyLayout()
            Dim h = TableOptions.ColumnHeaderRowHeight
            Dgv.ColumnHeadersVisible = h > 0
            If h > 3 Then Dgv.ColumnHeadersHeight = h
            If Not TableDescriptor.AllowEdit Then Dgv.ReadOnly = True
            TableModel.ApplyQueryColWidths()
        End Sub

        Public Overrides Sub Refresh()
            ApplyLayout()
            MyBase.Refresh()
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            ApplyLayout()
        End Sub
    End Class

End Namespace

Namespace Syncfusion.Drawing
    ''' <summary>Paints icons into cell rectangles.</summary>
    Public Class IconPaint
        Public Sub New(resourcePrefix As String, assembly As System.Reflection.Assembly)
            Me.ResourcePrefix = resourcePrefix : Me.Assembly = assembly
        End Sub
        Public ReadOnly Property ResourcePrefix As String
        Public ReadOnly Property Assembly As System.Reflection.Assembly
        Public Sub PaintIcon(g As Graphics, bounds As Rectangle, offset As Point, image As Image, transparentColor As Color)
            If g Is Nothing OrElse image Is Nothing Then Return
            Dim img = image
            If TypeOf image Is Bitmap AndAlso Not transparentColor.IsEmpty AndAlso transparentColor <> Color.Transparent Then
                img = CType(image.Clone, Bitmap) : DirectCast(img, Bitmap).MakeTransparent(transparentColor)
            End If
            g.DrawImage(img, bounds.X + offset.X, bounds.Y + offset.Y, Math.Min(bounds.Width, image.Width), Math.Min(bounds.Height, image.Height))
        End Sub
    End Class
End Namespace
