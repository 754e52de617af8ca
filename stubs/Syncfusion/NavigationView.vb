' Stand-in for Syncfusion (navigation breadcrumb bar, grid members of the place and region trees, part 009), written from this repository's callers.
Imports System.ComponentModel

Namespace Syncfusion.Windows.Forms
    Public Enum Office2010ColorScheme
        [Default]
        Blue
        Silver
        Black
        Managed
    End Enum

    ''' <summary>Draws a small icon into a cell.</summary>
    Public NotInheritable Class IconPainter
        Private Sub New()
        End Sub
        Public Shared Sub PaintIcon(g As Graphics, bounds As Rectangle, offset As Point, image As Image, transparentColor As Color)
            Call New Syncfusion.Drawing.IconPaint("", Nothing).PaintIcon(g, bounds, offset, image, transparentColor)
        End Sub
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms.Tools.Navigation
    Public Enum VisualStyles
        Excel2003
        Vista
        Office2007
        Office2010
        Metro
        Office2016Colorful
    End Enum

    ''' <summary>One step of the breadcrumb path; Bars holds the steps below it.</summary>
    Public Class Bar
        Public Sub New()
            Me.New("")
        End Sub
        Public Sub New(text As String)
            Me.Text = text
            Bars = New BarCollection(Me)
        End Sub
        Public Property Text As String
        Public Property Tag As Object
        Public ReadOnly Property Bars As BarCollection
        Public Property Parent As Bar
    End Class

    Public Class BarCollection
        Inherits System.Collections.ObjectModel.Collection(Of Bar)
        Private ReadOnly _Owner As Bar
        Friend Sub New(owner As Bar)
            _Owner = owner
        End Sub
        Public Sub AddRange(bars As Bar())
            For Each b In bars
                Add(b)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As Bar)
            item.Parent = _Owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class BarSelectionChangedEventArgs
        Inherits EventArgs
        Public Sub New(bar As Bar)
            Me.Bar = bar
        End Sub
        Public ReadOnly Property Bar As Bar
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms.Tools
    Public Class BarPopupEventArgs
        Inherits CancelEventArgs
    End Class

    ''' <summary>A breadcrumb bar: shows the path from the root bar to the selected bar; clicking shows the path's steps to select one.</summary>
    Public Class NavigationView
        Inherits Control
        Implements ISupportInitialize
        Private _Selected As Navigation.Bar

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Event BarSelectionChanged(sender As Object, e As Navigation.BarSelectionChangedEventArgs)
        Public Event BarPopup(sender As Object, e As BarPopupEventArgs)

        Public Sub New()
            Bars = New Navigation.BarCollection(Nothing)
        End Sub
        Public ReadOnly Property Bars As Navigation.BarCollection
        Public Property AllowEditMode As Boolean
        Public Property BeforeTouchSize As Size
        Public Property ShowBorder As Boolean
        Public Property BorderColor As Color = SystemColors.ControlDark
        Public Property ShowRootBarText As Boolean = True
        Public Property ThemeName As String = ""
        Public Property VisualStyle As Navigation.VisualStyles

        Public Property SelectedBar As Navigation.Bar
            Get
                Return _Selected
            End Get
            Set(value As Navigation.Bar)
                _Selected = value
                Invalidate()
                If value IsNot Nothing Then RaiseEvent BarSelectionChanged(Me, New Navigation.BarSelectionChangedEventArgs(value))
            End Set
        End Property

        ''' <summary>The bars from the root to the selected one.</summary>
        Public Function SelectedPath() As List(Of Navigation.Bar)
            Dim Path As New List(Of Navigation.Bar)
            Dim b = _Selected
            While b IsNot Nothing
                Path.Insert(0, b)
                b = b.Parent
            End While
            Return Path
        End Function

        ''' <summary>
        ''' Draws only the path texts joined by " &gt; ", and VisualStyle, ThemeName and
        ''' AllowEditMode have no effect on it. Syncfusion's NavigationView draws its bars in the
        ''' chosen visual style.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim Path = SelectedPath()
            If Not ShowRootBarText AndAlso Path.Count > 0 Then Path.RemoveAt(0)
            TextRenderer.DrawText(e.Graphics, String.Join(" > ", Path.Select(Function(b) b.Text)), Font, ClientRectangle, ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            If ShowBorder Then ControlPaint.DrawBorder(e.Graphics, ClientRectangle, BorderColor, ButtonBorderStyle.Solid)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim Popup As New BarPopupEventArgs
            RaiseEvent BarPopup(Me, Popup)
            If Popup.Cancel Then Return
            Dim Menu As New ContextMenuStrip
            For Each b In SelectedPath()
                Dim Step_ = b
                Menu.Items.Add(b.Text, Nothing, Sub() SelectedBar = Step_)
            Next
            Menu.Show(Me, e.Location)
        End Sub
    End Class
End Namespace

Namespace Syncfusion.Grouping
    Partial Public Class Table
        ''' <summary>The record of the current row; Nothing clears the current cell.</summary>
        Public Property CurrentRecord As Record
            Get
                Dim c = _Grid.Dgv.CurrentCell
                Return If(c Is Nothing, Nothing, New Record(_Grid, _Grid.Dgv.Rows(c.RowIndex).DataBoundItem))
            End Get
            Set(value As Record)
                If value Is Nothing Then _Grid.Dgv.CurrentCell = Nothing : Return
                Dim i = _Grid.RowOf(value.DataItem)
                If i >= 0 Then _Grid.Dgv.CurrentCell = _Grid.Dgv.Rows(i).Cells.Cast(Of DataGridViewCell).FirstOrDefault(Function(x) x.Visible)
            End Set
        End Property
    End Class

    Partial Public Class SelectedRecordsCollection
        Public Function Contains(record As Record) As Boolean
            Dim i = _Grid.RowOf(record?.DataItem)
            Return i >= 0 AndAlso _Grid.Dgv.Rows(i).Selected
        End Function
        Public Sub Remove(record As Record)
            Dim i = _Grid.RowOf(record?.DataItem)
            If i >= 0 Then _Grid.Dgv.Rows(i).Selected = False
        End Sub
    End Class

    Partial Public Class RecordsInTableCollection
        ''' <summary>Removes the records' rows from the bound table and from this list.</summary>
        Public Sub DeleteRecords(records As Record())
            For Each r In records
                Dim v = TryCast(r?.DataItem, DataRowView)
                If v IsNot Nothing Then v.Row.Table.Rows.Remove(v.Row)
                RemoveAll(Function(x) x.DataItem Is r?.DataItem)
            Next
        End Sub
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms.Grid.Grouping
    Partial Public Class GridGroupingControl
        Public Property Office2007ScrollBars As Boolean
        Public Property Office2010ScrollBarsColorScheme As Syncfusion.Windows.Forms.Office2010ColorScheme
        Public Event TableControlCurrentCellKeyDown(sender As Object, e As GridTableControlKeyEventArgs)
        Friend Sub RaiseCurrentCellKeyDown(e As GridTableControlKeyEventArgs)
            RaiseEvent TableControlCurrentCellKeyDown(Me, e)
        End Sub
    End Class

    Partial Public Class GridTableControl
        ''' <summary>Scrolls the row of a grid row index into view.</summary>
        Public Sub ScrollCellInView(rowIndex As Integer, colIndex As Integer)
            ' colIndex is ignored here, so only the row is scrolled into view, and only by making
            ' it the first shown row. Syncfusion's ScrollCellInView also brings the column of the
            ' cell into view.
            Dim r = rowIndex - _Grid.TableModel.HeaderRows
            If r >= 0 AndAlso r < _Grid.Dgv.Rows.Count Then _Grid.Dgv.FirstDisplayedScrollingRowIndex = r
        End Sub
    End Class

    Partial Public Class GridTableOptionsStyleInfo
        Public Property ShowRecordPlusMinus As Boolean
        Public Property ShowRecordPreviewRow As Boolean
    End Class

    Partial Public Class GridTopLevelGroupOptionsStyleInfo
        Public Property ShowColumnHeaders As Boolean = True
    End Class

    Public Class SortColumnDescriptor
        Public Sub New(name As String, direction As ListSortDirection)
            Me.Name = name : SortDirection = direction
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property SortDirection As ListSortDirection
    End Class

    Partial Public Class SortColumnDescriptorCollection
        Default Public Overloads ReadOnly Property Item(Name As String) As SortColumnDescriptor
            Get
                Dim d As ListSortDirection = ListSortDirection.Ascending
                Directions.TryGetValue(Name, d)
                Return New SortColumnDescriptor(Name, d)
            End Get
        End Property
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms.Grid
    Partial Public Class GridStyleInfo
        ''' <summary>The cell value as text.</summary>
        Public Property Text As String
            Get
                Return If(CellValue, "").ToString
            End Get
            Set(value As String)
                CellValue = value
            End Set
        End Property
    End Class
End Namespace
