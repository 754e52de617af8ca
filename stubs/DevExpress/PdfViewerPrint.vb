' Stand-in (own code) for the DevExpress PdfViewer print call with printer settings, used by 003 BirdBase.frmShowBrief.
Namespace DevExpress.XtraPdfViewer
    Partial Public Class PdfViewer
        ''' <summary>The stand-in has no print engine: the document goes to the system's PDF program as in Print().</summary>
        Public Sub Print(Settings As System.Drawing.Printing.PrinterSettings)
            Print()
        End Sub
    End Class
End Namespace
