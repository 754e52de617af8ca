' Stand-in for Syncfusion.Pdf (grid header rows added by count), written from this repository's callers.
Namespace Syncfusion.Pdf.Grid
    Partial Public Class PdfGridRowCollection
        ''' <summary>Adds Count empty rows, each with one cell per grid column.</summary>
        Public Overloads Sub Add(Count As Integer)
            For Index As Integer = 1 To Count
                Add()
            Next
        End Sub
    End Class
End Namespace
