' Stand-in for the Syncfusion PDF library (Syncfusion.Pdf), written from this repository's callers (005 clsExport_FFH_PDF).
Namespace Syncfusion.Pdf

    Partial Public MustInherit Class PdfDocumentBase
        ''' <summary>Frees the document after it was saved, as Close does.</summary>
        Public Sub Dispose()
            Close()
        End Sub
    End Class

End Namespace
