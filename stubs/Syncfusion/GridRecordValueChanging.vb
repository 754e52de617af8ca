' Stand-in for the Syncfusion Grid Grouping control (members used by part 023), written from this repository's callers.
Imports System.ComponentModel
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

Namespace Syncfusion.Grouping
    Public Class RecordValueChangingEventArgs
        Inherits EventArgs
        Public Sub New(record As Record, column As String, newValue As Object)
            Me.Record = record : Me.Column = column : Me.NewValue = newValue
        End Sub
        Public ReadOnly Property Record As Record
        Public ReadOnly Property Column As String
        Public ReadOnly Property NewValue As Object
    End Class

    Partial Public Class Record
        ''' <summary>Writes a field of the underlying row (code-side; RecordValueChanging is raised for edits typed into the grid).</summary>
        Public Sub SetValue(fieldName As String, value As Object)
            Dim drv = TryCast(DataItem, DataRowView)
            If drv IsNot Nothing Then
                drv.Row(fieldName) = If(value, DBNull.Value)
            Else
                TypeDescriptor.GetProperties(DataItem).Find(fieldName, True)?.SetValue(DataItem, value)
            End If
        End Sub
    End Class

    Partial Public Class RecordFilterDescriptorCollection
        Public Overloads Function Contains(name As String) As Boolean
            Return Me.Any(Function(f) String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms.Grid.Grouping
    Public Enum GridListBoxSelectionColorOptions
        None
        ApplySelectionColor
    End Enum

    Partial Public Class GridTableOptionsStyleInfo
        Public Property ListBoxSelectionColorOptions As GridListBoxSelectionColorOptions = GridListBoxSelectionColorOptions.ApplySelectionColor
    End Class

    Partial Public Class GridGroupingControl
        Public Event RecordValueChanging(sender As Object, e As RecordValueChangingEventArgs)

        Friend Sub RaiseRecordValueChanging(e As RecordValueChangingEventArgs)
            RaiseEvent RecordValueChanging(Me, e)
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If e.Control Is TableControl Then AddHandler TableControl.CellValidating, AddressOf TableCellValidating
        End Sub

        Private Sub TableCellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs)
            If Not TableControl.IsCurrentCellInEditMode Then Return
            Dim item = TableControl.Rows(e.RowIndex).DataBoundItem
            If item IsNot Nothing Then RaiseRecordValueChanging(New RecordValueChangingEventArgs(New Record(Me, item), TableControl.Columns(e.ColumnIndex).Name, e.FormattedValue))
        End Sub
    End Class
End Namespace
