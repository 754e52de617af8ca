' Adapts iTextSharp's IPdfPageEvent callbacks into ordinary .NET events, so other code can react
' to document and page milestones with Handles or AddHandler instead of implementing the interface
' itself. Each interface method raises its matching PDF-prefixed event and passes the same
' arguments on unchanged. When no handler is attached, RaiseEvent does nothing. OnEndPage is the
' only callback with an extra step: it calls DrawFooter before raising its event. The instance
' takes effect only after it is set as a PdfWriter's page event handler, and iTextSharp then
' decides when each callback runs.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

''' <summary>
''' Handler zum anlegen eines PDFs. Über die Handler am PdfWriter stehen viele Möglichkeiten zur Verfügung
''' </summary>
Friend Class clsBatBasePDF
    Implements IPdfPageEvent
    ''' <summary>
    ''' The events mirror the IPdfPageEvent members one to one, and each paragraphPosition argument
    ''' carries the vertical position iTextSharp reports for the paragraph, chapter or section.
    ''' </summary>
    Public Event PDFOnChapter(writer As PdfWriter, document As Document, paragraphPosition As Single, title As Paragraph)
    Public Event PDFOnEndPage(writer As PdfWriter, document As Document)
    Public Event PDFOnChapterEnd(writer As PdfWriter, document As Document, paragraphPosition As Single)
    Public Event PDFOnCloseDocument(writer As PdfWriter, document As Document)
    ''' <summary>
    ''' Raised for chunks that carry a generic tag, where rect is the area that chunk took up on the
    ''' page and text is the tag string.
    ''' </summary>
    Public Event PDFOnGenericTag(writer As PdfWriter, document As Document, rect As Rectangle, text As String)
    Public Event PDFOnOpenDocument(writer As PdfWriter, document As Document)
    Public Event PDFOnParagraph(writer As PdfWriter, document As Document, paragraphPosition As Single)
    Public Event PDFOnParagraphEnd(writer As PdfWriter, document As Document, paragraphPosition As Single)
    ''' <summary>
    ''' depth is the section's nesting level as iTextSharp reports it.
    ''' </summary>
    Public Event PDFOnSection(writer As PdfWriter, document As Document, paragraphPosition As Single, depth As Integer, title As Paragraph)
    Public Event PDFOnSectionEnd(writer As PdfWriter, document As Document, paragraphPosition As Single)
    Public Event PDFOnStartPage(writer As PdfWriter, document As Document)
    ''' <param name="document">Zugehöriges Dokument</param>
    Public Sub DrawFooter(ByRef Writer As PdfWriter, document As Document)

    End Sub
    Public Sub OnChapter(writer As PdfWriter, document As Document, paragraphPosition As Single, title As Paragraph) Implements IPdfPageEvent.OnChapter
        RaiseEvent PDFOnChapter(writer, document, paragraphPosition, title)
    End Sub
    Public Sub OnChapterEnd(writer As PdfWriter, document As Document, paragraphPosition As Single) Implements IPdfPageEvent.OnChapterEnd
        RaiseEvent PDFOnChapterEnd(writer, document, paragraphPosition)
    End Sub
    Public Sub OnCloseDocument(writer As PdfWriter, document As Document) Implements IPdfPageEvent.OnCloseDocument
        RaiseEvent PDFOnCloseDocument(writer, document)
    End Sub
    Public Sub OnEndPage(writer As PdfWriter, document As Document) Implements IPdfPageEvent.OnEndPage
        ' DrawFooter runs first, so every PDFOnEndPage subscriber is called after it for each
        ' finished page.
        DrawFooter(writer, document)
        RaiseEvent PDFOnEndPage(writer, document)
    End Sub
    Public Sub OnGenericTag(writer As PdfWriter, document As Document, rect As Rectangle, text As String) Implements IPdfPageEvent.OnGenericTag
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
    Public Sub OnSection(writer As PdfWriter, document As Document, paragraphPosition As Single, depth As Integer, title As Paragraph) Implements IPdfPageEvent.OnSection
        RaiseEvent PDFOnSection(writer, document, paragraphPosition, depth, title)
    End Sub
    Public Sub OnSectionEnd(writer As PdfWriter, document As Document, paragraphPosition As Single) Implements IPdfPageEvent.OnSectionEnd
        RaiseEvent PDFOnSectionEnd(writer, document, paragraphPosition)
    End Sub
    ''' <summary>
    ''' Raised once for each new page, as the counterpart to PDFOnEndPage, which also has DrawFooter
    ''' run ahead of it.
    ''' </summary>
    Public Sub OnStartPage(writer As PdfWriter, document As Document) Implements IPdfPageEvent.OnStartPage
        RaiseEvent PDFOnStartPage(writer, document)
    End Sub
End Class
