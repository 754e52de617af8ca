' Stand-in for Syncfusion.Grouping (sort columns with a direction, part 002), written from this repository's callers.
Imports System.ComponentModel

Namespace Syncfusion.Windows.Forms.Grid.Grouping

    Partial Public Class SortColumnDescriptorCollection
        ''' <summary>The direction each sorted column was added with (ascending unless given).</summary>
        Public ReadOnly Property Directions As New Dictionary(Of String, ListSortDirection)(StringComparer.OrdinalIgnoreCase)

        Public Overloads Sub Add(Name As String, Direction As ListSortDirection)
            Directions(Name) = Direction
            Add(Name)
        End Sub
    End Class

End Namespace
