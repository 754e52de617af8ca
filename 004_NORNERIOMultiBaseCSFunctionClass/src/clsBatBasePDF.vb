' Forwards every iTextSharp page-event callback to a matching .NET event, so that code building a
' PDF can react to page, chapter, section, paragraph and generic-tag notifications by handling
' events rather than implementing IPdfPageEvent itself. iTextSharp calls the interface methods
' while the document is written, once an instance is set as a PdfWriter's page event. Each method
' raises its event synchronously with the same arguments. The end-of-page callback differs: it
' first runs the class's own footer step, then raises its event.
Imports NORNERIO.Standard.PDF
Imports NORNERIO.MultiBaseCS.Assistents
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports NORNERIO.Standard.Functions

''' <summary>
''' Has no explicit access modifier, so the class is visible only inside its own assembly.
''' </summary>
Class clsBatBasePDF
    Implements iTextSharp.text.pdf.IPdfPageEvent

#Region " IPdfPageEvent Members "

    ''' <summary>
    ''' Holds the document reference passed at construction. Because the field copies that
    ''' reference, a later reassignment of the caller's variable does not reach this field, despite
    ''' the ByRef parameter.
    ''' </summary>
    Private _Doc As iTextSharp.text.Document

#Region " Konstruktoren "

    ''' <summary>
    ''' A document is needed to construct the object, but the callbacks get their own document
    ''' argument from iTextSharp, which they pass on unchanged.
    ''' </summary>
    Public Sub New(ByRef Document As iTextSharp.text.Document)
        _Doc = Document
    End Sub

#End Region

    ''' <summary>
    ''' Each event mirrors one IPdfPageEvent method and has the same signature. Handlers run inside
    ''' iTextSharp's writing pass, so what they draw through the writer lands on the page that is
    ''' being produced at that moment.
    ''' </summary>
    Public Event PDFOnChapter(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single, ByVal title As iTextSharp.text.Paragraph)
    Public Event PDFOnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
    Public Event PDFOnChapterEnd(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single)
    Public Event PDFOnCloseDocument(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
    Public Event PDFOnGenericTag(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal rect As iTextSharp.text.Rectangle, ByVal [text] As String)
    Public Event PDFOnOpenDocument(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
    Public Event PDFOnParagraph(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single)
    Public Event PDFOnParagraphEnd(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single)
    Public Event PDFOnSection(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single, ByVal depth As Integer, ByVal title As iTextSharp.text.Paragraph)
    Public Event PDFOnSectionEnd(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single)
    Public Event PDFOnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)

    ''' <summary>
    ''' The paragraphPosition and title come straight from iTextSharp. A handler sees the chapter
    ''' heading's vertical position on the page, so it can use it for bookmarks or an index.
    ''' </summary>
    Public Sub OnChapter(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single, ByVal title As iTextSharp.text.Paragraph) Implements iTextSharp.text.pdf.IPdfPageEvent.OnChapter
        RaiseEvent PDFOnChapter(writer, document, paragraphPosition, title)
    End Sub

    Public Sub OnChapterEnd(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single) Implements iTextSharp.text.pdf.IPdfPageEvent.OnChapterEnd
        RaiseEvent PDFOnChapterEnd(writer, document, paragraphPosition)
    End Sub

    Public Sub OnCloseDocument(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document) Implements iTextSharp.text.pdf.IPdfPageEvent.OnCloseDocument
        RaiseEvent PDFOnCloseDocument(writer, document)
    End Sub

    ''' <summary>
    ''' The footer step runs before PDFOnEndPage is raised, so on each page a handler that also
    ''' writes to the page always runs after the footer code.
    ''' </summary>
    Public Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document) Implements iTextSharp.text.pdf.IPdfPageEvent.OnEndPage
        DrawFooter(writer, document)
        RaiseEvent PDFOnEndPage(writer, document)
    End Sub

    ''' <summary>
    ''' iTextSharp calls this for chunks that carry a generic tag. The rect is the chunk's area on
    ''' the page and text is the tag string, so a handler can decorate that area.
    ''' </summary>
    Public Sub OnGenericTag(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal rect As iTextSharp.text.Rectangle, ByVal [text] As String) Implements iTextSharp.text.pdf.IPdfPageEvent.OnGenericTag
        RaiseEvent PDFOnGenericTag(writer, document, rect, text)
    End Sub

    Public Sub OnOpenDocument(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document) Implements iTextSharp.text.pdf.IPdfPageEvent.OnOpenDocument
        RaiseEvent PDFOnOpenDocument(writer, document)
    End Sub

    Public Sub OnParagraph(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single) Implements iTextSharp.text.pdf.IPdfPageEvent.OnParagraph
        RaiseEvent PDFOnParagraph(writer, document, paragraphPosition)
    End Sub

    Public Sub OnParagraphEnd(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single) Implements iTextSharp.text.pdf.IPdfPageEvent.OnParagraphEnd
        RaiseEvent PDFOnParagraphEnd(writer, document, paragraphPosition)
    End Sub

    Public Sub OnSection(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single, ByVal depth As Integer, ByVal title As iTextSharp.text.Paragraph) Implements iTextSharp.text.pdf.IPdfPageEvent.OnSection
        RaiseEvent PDFOnSection(writer, document, paragraphPosition, depth, title)
    End Sub

    Public Sub OnSectionEnd(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single) Implements iTextSharp.text.pdf.IPdfPageEvent.OnSectionEnd
        RaiseEvent PDFOnSectionEnd(writer, document, paragraphPosition)
    End Sub

    Public Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document) Implements iTextSharp.text.pdf.IPdfPageEvent.OnStartPage
        RaiseEvent PDFOnStartPage(writer, document)
    End Sub

#End Region

#Region " Funktionen "

    ''' <summary>
    ''' Called from OnEndPage once per finished page. It takes the writer ByRef, which is how it
    ''' receives the writer passed in from the page event.
    ''' </summary>
    Public Sub DrawFooter(ByRef Writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
    End Sub

#End Region

End Class
