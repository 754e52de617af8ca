' Stand-in for Syncfusion grid members used by 003 ctlFFHAnalysis/ctlFFHAnalysisLRT (sum of column widths, sorted-column
' descriptors, column enumerator, Excel export options), written from this repository's callers; not the vendor's code.
Imports System.Drawing

Namespace Syncfusion.Windows.Forms.Grid.Grouping

    Partial Public Class GridColWidths
        ''' <summary>Sum of the widths of the model columns From to [To], both included.</summary>
        Public Function GetTotal(From As Integer, [To] As Integer) As Integer
            Dim Sum = 0
            For i = From To [To] : Sum += Item(i) : Next
            Return Sum
        End Function
    End Class

    Partial Public Class SortColumnDescriptorCollection
        ''' <summary>For Each yields the sorted columns as descriptors (name and direction), in sort order.</summary>
        Public Shadows Function GetEnumerator() As IEnumerator(Of SortColumnDescriptor)
            Return Me.Items.Select(Function(n) Item(n)).ToList.GetEnumerator()
        End Function
    End Class

    Public Class GridColumnDescriptorCollectionEnumerator
        Implements IEnumerator(Of GridColumnDescriptor)
        Private ReadOnly _Items As IList(Of GridColumnDescriptor)
        Private _Index As Integer = -1
        Friend Sub New(Items As IList(Of GridColumnDescriptor))
            _Items = Items
        End Sub
        Public ReadOnly Property Current As GridColumnDescriptor Implements IEnumerator(Of GridColumnDescriptor).Current
            Get
                Return _Items(_Index)
            End Get
        End Property
        Private ReadOnly Property CurrentObject As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            _Index += 1
            Return _Index < _Items.Count
        End Function
        Public Sub Reset() Implements IEnumerator.Reset
            _Index = -1
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Partial Public Class GridColumnDescriptorCollection
        Public Shadows Function GetEnumerator() As GridColumnDescriptorCollectionEnumerator
            Return New GridColumnDescriptorCollectionEnumerator(Me.Items)
        End Function
    End Class

End Namespace

Namespace Syncfusion.GroupingGridExcelConverter
    Partial Public Class GroupingGridExcelConverterControl
        Public Property ExportCaptionSummary As Boolean = True
        Public Property HeaderBackColor As Color = Color.Empty
    End Class
End Namespace
