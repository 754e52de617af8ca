Partial Public Class GridGroupingEx
    ''' <summary>True when the grid shows a column of that field name.</summary>
    Public Function IsFieldVisible(ByVal FieldName As String) As Boolean
        Return Me.TableDescriptor.VisibleColumns.Cast(Of Syncfusion.Windows.Forms.Grid.Grouping.GridVisibleColumnDescriptor).Any(Function(c) String.Equals(c.Name.Trim, FieldName.Trim, StringComparison.OrdinalIgnoreCase))
    End Function
End Class
