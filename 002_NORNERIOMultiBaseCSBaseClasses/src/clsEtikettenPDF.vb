' Relays every page and document callback that iTextSharp sends through IPdfPageEvent to a
' matching .NET event of the same signature, passing all arguments on unchanged. A caller can then
' handle PDF layout moments with Handles or AddHandler instead of implementing the interface
' itself. Nothing reaches a handler unless an instance is set as a PdfWriter's page event, and
' RaiseEvent does nothing when no handler is attached.
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Friend Class clsEtikettenPDF
    Implements iTextSharp.text.pdf.IPdfPageEvent

    ''' <summary>
    ''' Each event mirrors one interface method one-to-one, so a handler sees exactly the writer,
    ''' document and position values that iTextSharp supplied.
    ''' </summary>
    Public Event PDFOnChapter(writer As PdfWriter, document As Document, paragraphPosition As Single, title As Paragraph)
    Public Event PDFOnEndPage(writer As PdfWriter, document As Document)
    Public Event PDFOnChapterEnd(writer As PdfWriter, document As Document, paragraphPosition As Single)
    Public Event PDFOnCloseDocument(writer As PdfWriter, document As Document)
    Public Event PDFOnGenericTag(writer As PdfWriter, document As Document, rect As iTextSharp.text.Rectangle, text As String)
    Public Event PDFOnOpenDocument(writer As PdfWriter, document As Document)
    Public Event PDFOnParagraph(writer As PdfWriter, document As Document, paragraphPosition As Single)
    Public Event PDFOnParagraphEnd(writer As PdfWriter, document As Document, paragraphPosition As Single)
    Public Event PDFOnSection(writer As PdfWriter, document As Document, paragraphPosition As Single, depth As Integer, title As Paragraph)
    Public Event PDFOnSectionEnd(writer As PdfWriter, document As Document, paragraphPosition As Single)
    Public Event PDFOnStartPage(writer As PdfWriter, document As Document)

    Public Property FirstPage As Integer = 1

    Public Sub New(ByRef Document As Document)


    End Sub

    Public Sub OnChapter(writer As PdfWriter, document As Document, paragraphPosition As Single, title As Paragraph) Implements IPdfPageEvent.OnChapter
        RaiseEvent PDFOnChapter(writer, document, paragraphPosition, title)
    End Sub

    Public Sub OnChapterEnd(writer As PdfWriter, document As Document, paragraphPosition As Single) Implements IPdfPageEvent.OnChapterEnd
        RaiseEvent PDFOnChapterEnd(writer, document, paragraphPosition)
    End Sub

    ''' <summary>
    ''' iTextSharp calls this once while the document closes, after the last page, when totals such
    ''' as the page count are known.
    ''' </summary>
    Public Sub OnCloseDocument(writer As PdfWriter, document As Document) Implements IPdfPageEvent.OnCloseDocument
        RaiseEvent PDFOnCloseDocument(writer, document)
    End Sub

    ''' <summary>
    ''' This runs as each page is finished, before its content is written out, which is the usual
    ''' point for drawing headers, footers or page numbers.
    ''' </summary>
    Public Sub OnEndPage(writer As PdfWriter, document As Document) Implements IPdfPageEvent.OnEndPage
        RaiseEvent PDFOnEndPage(writer, document)
    End Sub

    ''' <summary>
    ''' The rectangle is the area of a chunk that was marked with a generic tag, and text is that
    ''' tag's string, so several tagged chunks can be told apart.
    ''' </summary>
    Public Sub OnGenericTag(writer As PdfWriter, document As Document, rect As iTextSharp.text.Rectangle, text As String) Implements IPdfPageEvent.OnGenericTag
        RaiseEvent PDFOnGenericTag(writer, document, rect, text)
    End Sub

    Public Sub OnOpenDocument(writer As PdfWriter, document As Document) Implements IPdfPageEvent.OnOpenDocument
        RaiseEvent PDFOnOpenDocument(writer, document)
    End Sub

    Public Sub OnParagraph(writer As PdfWriter, document As Document, paragraphPosition As Single) Implements IPdfPageEvent.OnParagraph
        RaiseEvent PDFOnParagraph(writer, document, paragraphPosition)
    End Sub

    Public Sub OnParagraphEnd(writer As PdfWriter, document As Document, paragraphPosition As Single) Implements IPdfPageEvent.OnParagraphEnd
        RaiseEvent PDFOnParagraphEnd(writer, document, paragraphPosition)
    End Sub

    ''' <summary>
    ''' Depth is the section's nesting level, so one handler can treat top-level and nested sections
    ''' differently.
    ''' </summary>
    Public Sub OnSection(writer As PdfWriter, document As Document, paragraphPosition As Single, depth As Integer, title As Paragraph) Implements IPdfPageEvent.OnSection
        RaiseEvent PDFOnSection(writer, document, paragraphPosition, depth, title)
    End Sub

    Public Sub OnSectionEnd(writer As PdfWriter, document As Document, paragraphPosition As Single) Implements IPdfPageEvent.OnSectionEnd
        RaiseEvent PDFOnSectionEnd(writer, document, paragraphPosition)
    End Sub

    Public Sub OnStartPage(writer As PdfWriter, document As Document) Implements IPdfPageEvent.OnStartPage
        RaiseEvent PDFOnStartPage(writer, document)
    End Sub

End Class
