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
