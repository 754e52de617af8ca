' Stand-in for Syncfusion.Pdf (grid row styles, standard pens), written from this repository's callers.
Imports System.Drawing

Namespace Syncfusion.Pdf.Grid
    Partial Public Class PdfGridRow
        ''' <summary>Gives every cell of the row the style.</summary>
        Public Sub ApplyStyle(Style As PdfGridCellStyle)
            For Each Cell As PdfGridCell In Cells
                Cell.Style = Style
            Next
        End Sub
    End Class
End Namespace

Namespace Syncfusion.Pdf.Graphics
    Public NotInheritable Class PdfPens
        Public Shared ReadOnly Property White As PdfPen
            Get
                Return New PdfPen(Color.White, 1)
            End Get
        End Property
    End Class
End Namespace
