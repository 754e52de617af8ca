' Draws a footer on each page of an iTextSharp PDF and passes every page event on to whoever
' subscribes. The class is registered as the writer's IPdfPageEvent handler, and iTextSharp then
' calls its On* methods as it lays out the document. Each of those methods raises a matching PDF*
' event with the same arguments, so callers handle events without implementing the interface
' themselves. OnEndPage first draws a rule and up to two footer texts, chosen by the two flag
' properties, and then raises its event. Set the flags and FirstPage before pages are finished,
' because each footer reads them when it is drawn.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.PDF
Imports iTextSharp.text.pdf
Namespace FFHReport
Friend Class clsFFHPDF
    Implements IPdfPageEvent

    Private _Doc As iTextSharp.text.Document
    ''' <summary>
    ''' Both footer texts are on by default. A caller has to switch a text off to leave it out.
    ''' </summary>
    Private _IsPrintedPageNumbers As Boolean = True
    Private _IsPrintedCopyright As Boolean = True
    ''' <summary>
    ''' A default of 1 makes the printed page number match the writer's own page count.
    ''' </summary>
    Private _FirstPage As Integer = 1
    ''' <summary>
    ''' Each event carries exactly the arguments of the IPdfPageEvent callback it mirrors. Handlers
    ''' therefore get the live writer and document during layout.
    ''' </summary>
    Public Event PDFOnChapter(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single, ByVal title As iTextSharp.text.Paragraph)
    Public Event PDFOnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
    Public Event PDFOnChapterEnd(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single)
    Public Event PDFOnCloseDocument(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
    Public Event PDFOnGenericTag(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal rect As iTextSharp.text.Rectangle, ByVal text As String)
    Public Event PDFOnOpenDocument(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
    Public Event PDFOnParagraph(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single)
    Public Event PDFOnParagraphEnd(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single)
    Public Event PDFOnSection(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single, ByVal depth As Integer, ByVal title As iTextSharp.text.Paragraph)
    Public Event PDFOnSectionEnd(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single)
    Public Event PDFOnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
    Public Sub New(ByRef Document As iTextSharp.text.Document)
        MyBase.new()
        _Doc = Document
    End Sub

    Public Property IsPrintPageNumbers() As Boolean
        Get
            Return _IsPrintedPageNumbers
        End Get
        Set(ByVal value As Boolean)
            _IsPrintedPageNumbers = value
        End Set
    End Property
    Public Property IsPrintCopyright() As Boolean
        Get
            Return _IsPrintedCopyright
        End Get
        Set(ByVal value As Boolean)
            _IsPrintedCopyright = value
        End Set
    End Property
    ''' <summary>
    ''' Offset for printed page numbers, so a report can continue a count from an earlier document.
    ''' For example, FirstPage = 5 prints 5 on the writer's page 1 and 7 on page 3.
    ''' </summary>
    Public Property FirstPage() As Integer
        Get
            Return _FirstPage
        End Get
        Set(ByVal value As Integer)
            _FirstPage = value
        End Set
    End Property
    ''' <summary>
    ''' This callback and the forwarding ones after it do no work of their own. They only re-raise
    ''' the callback as an event, and nothing happens if no handler is attached.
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
    ''' The footer is drawn before the event is raised. Handlers of PDFOnEndPage therefore add their
    ''' content after the rule and the texts on the same page.
    ''' </summary>
    Public Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document) Implements iTextSharp.text.pdf.IPdfPageEvent.OnEndPage
        DrawFooter(writer, document)
        RaiseEvent PDFOnEndPage(writer, document)
    End Sub

    Public Sub OnGenericTag(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal rect As iTextSharp.text.Rectangle, ByVal text As String) Implements iTextSharp.text.pdf.IPdfPageEvent.OnGenericTag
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

    ''' <summary>
    ''' Draws with absolute coordinates handed to the Functions helpers, not relative to the
    ''' document margins. Body content that reaches those coordinates would share the area with the
    ''' footer.
    ''' </summary>
    Public Sub DrawFooter(ByRef Writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
        ' The separator rule is drawn unconditionally, even when both texts are switched off. Only
        ' the two texts depend on the flags.
        Functions.DrawLine(Writer, 20, 285, 195, 285, 0.3, RGB(100, 100, 100))
        ' The page count starts at 1 in document.PageNumber, hence the minus one. With FirstPage 1
        ' and PageNumber 4 the text reads 1 + 4 − 1 = 4.
        If _IsPrintedPageNumbers = True Then Functions.DrawText(Writer, "Seite: " & (_FirstPage + document.PageNumber - 1), 22, 288, "Helvetica-Bold", "Cp1252", 0, False, 8, RGB(100, 100, 100))
        ' This flag is checked separately from the page-number flag. Either text can appear alone,
        ' both use the same font and colour, and they are placed at different horizontal positions
        ' on the same line.
        If _IsPrintedCopyright = True Then Functions.DrawText(Writer, "Erstellt mit MultiBaseCS, © melrevik GmbH", 142, 288, "Helvetica-Bold", "Cp1252", 0, False, 8, RGB(100, 100, 100))
    End Sub
End Class
End Namespace
