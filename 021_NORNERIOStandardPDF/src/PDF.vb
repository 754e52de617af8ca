' Builds the fixed letterhead of a PDF letter by acting as the iTextSharp page-event handler for a
' Document. Each iTextSharp page callback is re-raised as a PDFOn… event, and at each page end the
' class first paints its own elements. Fold marks and the footer go on every page, while the logo,
' the info column, the address window and the headlines are drawn only while the writer is on page
' 1. DocumentStyle drives most of this: its setter replaces Firma and sets AddAdress and
' AddFalzMark, so it must be assigned before those are customised. DrawLogoText and DrawHeadline
' share the vertical cursor _iPosY, so logo text has to be drawn before the headline.
Imports iTextSharp
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports iTextSharp.text.html

Friend Class PDF
    Implements iTextSharp.text.pdf.IPdfPageEvent

    ''' <summary>
    ''' Each IPdfPageEvent method below re-raises one of these events with unchanged arguments, so
    ''' callers can react to page and paragraph events without implementing the interface.
    ''' OnEndPage, OnParagraphEnd and OnCloseDocument do their own work before raising.
    ''' </summary>
    Public Event PDFOnChapter(ByVal writer As PdfWriter, ByVal document As Document, ByVal paragraphPosition As Single, ByVal title As Paragraph)
    Public Event PDFOnEndPage(ByVal writer As PdfWriter, ByVal document As Document)
    Public Event PDFOnChapterEnd(ByVal writer As PdfWriter, ByVal document As Document, ByVal paragraphPosition As Single)
    Public Event PDFOnCloseDocument(ByVal writer As PdfWriter, ByVal document As Document)
    Public Event PDFOnGenericTag(ByVal writer As PdfWriter, ByVal document As Document, ByVal rect As Rectangle, ByVal text As String)
    Public Event PDFOnOpenDocument(ByVal writer As PdfWriter, ByVal document As Document)
    Public Event PDFOnParagraph(ByVal writer As PdfWriter, ByVal document As Document, ByVal paragraphPosition As Single)
    Public Event PDFOnParagraphEnd(ByVal writer As PdfWriter, ByVal document As Document, ByVal paragraphPosition As Single)
    Public Event PDFOnSection(ByVal writer As PdfWriter, ByVal document As Document, ByVal paragraphPosition As Single, ByVal depth As Integer, ByVal title As Paragraph)
    Public Event PDFOnSectionEnd(ByVal writer As PdfWriter, ByVal document As Document, ByVal paragraphPosition As Single)
    Public Event PDFOnStartPage(ByVal writer As PdfWriter, ByVal document As Document)

    ''' <summary>
    ''' When NewPageEnabled is True, OnParagraphEnd starts a new page if a paragraph ends below
    ''' NewPageDistance. The distance is compared directly with iTextSharp's paragraphPosition, so
    ''' it is in that same unit.
    ''' </summary>
    Public Property NewPageEnabled As Boolean = False
    Public Property NewPageDistance As Integer = 0
    ''' <summary>
    ''' Selects which of the two tick sets OnEndPage draws at the left edge; it is only read when
    ''' AddFalzMark is True.
    ''' </summary>
    Public Property FalzMarkStyle As PDFDocument.eFalzMarkStyle = PDFDocument.eFalzMarkStyle.Style1

    ''' <summary>
    ''' Set by the constructor; the draw helpers never read it, because they draw through the writer
    ''' passed to each callback.
    ''' </summary>
    Public Property Document As Document
    ''' <summary>
    ''' Title lines drawn on page 1 by DrawHeadline; Headline2 and Headline3 only appear when
    ''' Headline is not blank.
    ''' </summary>
    Public Property Headline As String = ""
    Public Property Headline2 As String = ""
    Public Property Headline3 As String = ""

    Public Property LogoPath As String = ""
    ''' <summary>
    ''' Adress holds the recipient data for the address window, Firma the sender data for footer,
    ''' logo and sender line, and LogoText the date and reference rows printed by DrawLogoText.
    ''' </summary>
    Public Property Adress As New Adress
    Public Property Firma As New Firma
    Public Property LogoText As New LogoText

    ''' <summary>
    ''' Both flags are overwritten whenever DocumentStyle is assigned, so values set before that
    ''' assignment are lost.
    ''' </summary>
    Public Property AddAdress As Boolean = False
    Public Property AddFalzMark As Boolean = True

    Private _DocumentStyle As Enums.DocumentStyle = Enums.DocumentStyle.eLeer
    ''' <summary>
    ''' Setting the style always replaces Firma with a new instance, discarding earlier sender data.
    ''' The two e34u styles then fill it with sample sender data and a style-specific logo, eFirma
    ''' leaves it for the caller to fill, and eLeer turns the address window off. A value not listed
    ''' in the Select leaves AddAdress and AddFalzMark as they were.
    ''' </summary>
    Public Property DocumentStyle As Enums.DocumentStyle
        Get
            Return _DocumentStyle
        End Get
        Set(value As Enums.DocumentStyle)
            _DocumentStyle = value
            Me.Firma = New Firma
            Select Case _DocumentStyle
                Case Enums.DocumentStyle.e34u, Enums.DocumentStyle.e34uGutachten
                    AddAdress = True
                    AddFalzMark = True
                    With Me.Firma
                        .Firma = "Musterfirma GmbH"
                        .Adresse = "Musterstraße 1"
                        .PLZ = "00000"
                        .Ort = "Musterstadt"
                        .Bank_Name = "Musterbank AG"
                        .Bank_BIC = "XXXXDEXXXXX"
                        .Bank_IBAN = "DE00 0000 0000 0000 0000 00"
                        .eMail = "vertrieb@musterfirma.example"
                        .Webseite = "www.musterfirma.example"
                        .Telefon = "01234 567890"

                        .Registergericht = "Amtsgericht Musterstadt"
                        .Registernummer = "HRB 00000"
                        .UmStID = "DE000000000"
                        .SteuerNr = "000/000/00000"

                        .Geschaeftsfuehrer = New List(Of String)
                        .Geschaeftsfuehrer.Add("Dipl. Geogr. Max Mustermann")
                        .Geschaeftsfuehrer.Add("Dipl. Ing. (FH) Erika Musterfrau")
                        ' Only the logo differs between the two e34u styles; all the sender data
                        ' above is shared.
                        Select Case _DocumentStyle
                            Case Is = Enums.DocumentStyle.e34u
                                .Logo = My.Resources.Logo_melrevik
                            Case Is = Enums.DocumentStyle.e34uGutachten
                                .Logo = My.Resources.Logo_melrevik_Gutachten
                        End Select
                    End With
                Case Enums.DocumentStyle.eFirma
                    AddAdress = True
                    AddFalzMark = True
                Case Enums.DocumentStyle.eLeer
                    AddFalzMark = True
                    AddAdress = False
            End Select
        End Set
    End Property

    Private _FirstSpaceAdded As Boolean = False

    Private _ParaAlignment As Integer = Enums.TextAlignment.LEFT
    Private _FileName As String = ""
    ''' <summary>
    ''' Vertical cursor shared by DrawLogoText and DrawHeadline. It starts at 30, so with eLeer
    ''' (where DrawLogoText draws nothing) the headline sits at 30, while the company styles leave
    ''' it at 100.
    ''' </summary>
    Private _iPosY As Integer = 30

    ''' <summary>
    ''' Stores the document in the Document property's backing field; the parameter is never
    ''' reassigned, so ByRef does not change the caller's variable.
    ''' </summary>
    Public Sub New(ByRef Document As Document)
        _Document = Document
    End Sub

    ''' <summary>
    ''' Draws the company footer on every page for the three company styles and returns
    ''' DrawFirmaFooter's result; other styles draw nothing and return True. OnEndPage ignores the
    ''' return values of all Draw helpers.
    ''' </summary>
    Private Function DrawFooter(writer As PdfWriter) As Boolean
        Select Case _DocumentStyle
            Case Enums.DocumentStyle.e34u, Enums.DocumentStyle.e34uGutachten, Enums.DocumentStyle.eFirma
                Return Functions.DrawFirmaFooter(writer, Firma)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Page 1 only. Only the two e34u styles have a logo, so eFirma gets the info column but no
    ''' image.
    ''' </summary>
    Private Function DrawLogo(writer As PdfWriter) As Boolean
        If writer.PageNumber > 1 Then Return False
        Select Case _DocumentStyle
            Case Enums.DocumentStyle.e34u, Enums.DocumentStyle.e34uGutachten
                Functions.DrawLogo(writer, Firma.Logo)
            Case Else
                Return True
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Fills the right-hand info column of page 1, with labels left-aligned at x 122, values
    ''' right-aligned at x 190 and rows 4 apart. Steuer-Nr. is always at 67 and each present
    ''' optional row moves the cursor down 4; for example, a USt-ID and a Rechnungsdatum land at 71
    ''' and 75.
    ''' </summary>
    Private Function DrawLogoText(writer As PdfWriter) As Boolean
        If writer.PageNumber > 1 Then Return False
        Select Case _DocumentStyle
            Case Enums.DocumentStyle.e34u, Enums.DocumentStyle.e34uGutachten, Enums.DocumentStyle.eFirma
                Functions.DrawText(writer, Firma.Adresse, 190, 54, "Helvetica", "Cp1252", Enums.TextAlignment.RIGHT, False, 10, 0)
                Functions.DrawText(writer, Firma.PLZ & " " & Firma.Ort, 190, 58, "Helvetica", "Cp1252", Enums.TextAlignment.RIGHT, False, 10, 0)
                Functions.DrawText(writer, "Steuer-Nr.:", 122, 67, "Helvetica", "Cp1252", Enums.TextAlignment.LEFT, False, 10, 0)
                Functions.DrawText(writer, Firma.SteuerNr, 190, 67, "Helvetica", "Cp1252", Enums.TextAlignment.RIGHT, False, 10, 0)
                _iPosY = 71
                If Firma.UmStID <> "" Then
                    Functions.DrawText(writer, "USt-ID:", 122, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.LEFT, False, 10, 0)
                    Functions.DrawText(writer, Firma.UmStID, 190, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.RIGHT, False, 10, 0)
                    _iPosY = _iPosY + 4
                End If

                ' Only one date row is printed, in priority Rechnungsdatum, then Angebotsdatum,
                ' then Datum.
                If LogoText.Rechnungsdatum <> "" Then
                    Functions.DrawText(writer, "Rechnungsdatum:", 122, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.LEFT, False, 10, 0)
                    Functions.DrawText(writer, LogoText.Rechnungsdatum, 190, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.RIGHT, False, 10, 0)
                    _iPosY = _iPosY + 4
                ElseIf LogoText.Angebotsdatum <> "" Then
                    Functions.DrawText(writer, "Angebotsdatum:", 122, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.LEFT, False, 10, 0)
                    Functions.DrawText(writer, LogoText.Angebotsdatum, 190, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.RIGHT, False, 10, 0)
                    _iPosY = _iPosY + 4
                ElseIf LogoText.Datum <> "" Then
                    Functions.DrawText(writer, "Datum:", 122, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.LEFT, False, 10, 0)
                    Functions.DrawText(writer, LogoText.Datum, 190, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.RIGHT, False, 10, 0)
                    _iPosY = _iPosY + 4
                End If
                If LogoText.Lieferdatum <> "" Then
                    Functions.DrawText(writer, "Lieferdatum:", 122, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.LEFT, False, 10, 0)
                    Functions.DrawText(writer, LogoText.Lieferdatum, 190, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.RIGHT, False, 10, 0)
                    _iPosY = _iPosY + 4
                End If

                If LogoText.Bearbeiter <> "" Then
                    Functions.DrawText(writer, "Bearbeiter:", 122, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.LEFT, False, 10, 0)
                    Functions.DrawText(writer, LogoText.Bearbeiter, 190, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.RIGHT, False, 10, 0)
                    _iPosY = _iPosY + 4
                End If
                If LogoText.Aktenzeichen <> "" Then
                    Functions.DrawText(writer, "Aktenzeichen:", 122, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.LEFT, False, 10, 0)
                    Functions.DrawText(writer, LogoText.Aktenzeichen, 190, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.RIGHT, False, 10, 0)
                    _iPosY = _iPosY + 4
                End If
                If LogoText.UmStID <> "" Then
                    Functions.DrawText(writer, "USt-ID (Kunde):", 122, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.LEFT, False, 10, 0)
                    Functions.DrawText(writer, LogoText.UmStID, 190, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.RIGHT, False, 10, 0)
                    _iPosY = _iPosY + 4
                End If
                ' The cursor is set to 100 however many rows were drawn, so for the company styles
                ' the page-1 headline always starts at 100.
                _iPosY = 100
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Page 1 only and only when AddAdress is set: draws the corner marks of the address window, a
    ''' small sender line, then the recipient block in a text box.
    ''' </summary>
    Private Function DrawAdress(writer As PdfWriter) As Boolean
        If writer.PageNumber > 1 Then Return False
        If Not AddAdress Then Return False

        Dim sText As String
        Dim bHasOldAdress = False

        ' Two L-shaped corner marks at x 25 and x 110, each spanning 2 units horizontally and
        ' vertically between y 83 and 85.
        Functions.DrawLine(writer, 25, 83, 25, 85, 0.3F, 0) '  oben links
        Functions.DrawLine(writer, 25, 85, 27, 85, 0.3F, 0) ' oben links - untere marke
        Functions.DrawLine(writer, 108, 85, 110, 85, 0.3F, 0) ' oben rechts - untere marke
        Functions.DrawLine(writer, 110, 85, 110, 83, 0.3F, 0)  ' oben rechts

        ' The sender line is the company name in bold, then "Adresse, PLZ Ort" in size 8, with
        ' pipe characters removed. For example, "Musterstraße 1", "00000" and "Musterstadt" give
        ' "Musterstraße 1, 00000 Musterstadt"; the comma appears only when PLZ or Ort is
        ' non-blank.
        If Firma.Firma <> "" OrElse Firma.Adresse <> "" Then
            Functions.DrawText(writer, Firma.Firma.Replace("|", ""), 26, 51, "Helvetica-Bold", "Cp1252", Enums.TextAlignment.LEFT, False, 10, 0)
            sText = Firma.Adresse.Replace("|", "")
            If Firma.PLZ.Trim <> "" OrElse Firma.Ort.Trim <> "" Then sText += ","
            If Firma.PLZ.Trim <> "" Then sText += " " & Firma.PLZ
            If Firma.Ort.Trim <> "" Then sText += " " & Firma.Ort
            Functions.DrawText(writer, sText, 26, 54, "Helvetica", "Cp1252", Enums.TextAlignment.LEFT, False, 8, 0)
        End If

        sText = ""

        ' With a recipient company, each "|" in Firma and Abteilung becomes a line break. The name
        ' line gets its own break only when at least one name part is present, so a company
        ' without a contact person has no empty line before the street.
        If Adress.Firma.Trim <> "" Then
            sText = Adress.Firma.Trim.Replace("|", vbCrLf) & vbCrLf
            If Adress.Abteilung.Trim <> "" Then sText += Adress.Abteilung.Trim.Replace("|", vbCrLf) & vbCrLf
            If Adress.Anrede.Trim <> "" Then sText += Adress.Anrede & " "
            If Adress.Vorname.Trim <> "" Then sText += Adress.Vorname & " "
            If Adress.Nachname.Trim <> "" Then sText += Adress.Nachname & " "
            If Trim(Adress.Anrede & Adress.Vorname & Adress.Nachname) <> "" Then bHasOldAdress = True
            If bHasOldAdress Then sText += vbCrLf
        Else
            ' Without a company, Anrede stands on its own line and the name line always ends with
            ' a break, even when both names are empty.
            If Adress.Anrede <> "" Then sText = Adress.Anrede & vbCrLf
            If Adress.Vorname <> "" Then sText += Adress.Vorname & " "
            If Adress.Nachname <> "" Then sText += Adress.Nachname & " "
            sText += vbCrLf
        End If
        If Adress.Adresse <> "" Then sText += Adress.Adresse & vbCrLf
        ' A line holding a single space is always inserted between the street line and the
        ' postcode line.
        sText += " " & vbCrLf

        If Adress.PLZ <> "" Then sText += Adress.PLZ & " "
        If Adress.Ort <> "" Then sText += Adress.Ort

        ' All recipient lines are passed to the text box as one string with CRLF breaks.
        Functions.DrawTextBox(writer, sText, 27, 110, 106, 56, "Helvetica", 0, 12, 0, Enums.FontStyle.NORMAL, 13, 0)
        Return True
    End Function

    ''' <summary>
    ''' Draws on page 1 only and only when Headline is non-blank, starting at the cursor left by
    ''' DrawLogoText. Each further line moves down 5, so Headline3 takes Headline2's place when
    ''' Headline2 is blank; for a company style with all three, they sit at 100, 105 and 110.
    ''' </summary>
    Private Function DrawHeadline(writer As PdfWriter) As Boolean
        If writer.PageNumber > 1 Then Return False
        If Headline.Trim = "" Then Return False
        Functions.DrawText(writer, Headline, 25, _iPosY, "Helvetica-Bold", "Cp1252", Enums.TextAlignment.LEFT, False, 13, 0)
        If Headline2.Trim <> "" Then
            _iPosY = _iPosY + 5
            Functions.DrawText(writer, Headline2, 25, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.LEFT, False, 11, 0)
        End If
        If Headline3.Trim <> "" Then
            _iPosY = _iPosY + 5
            Functions.DrawText(writer, Headline3, 25, _iPosY, "Helvetica", "Cp1252", Enums.TextAlignment.LEFT, False, 11, 0)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Converts millimetres to points at 2.83464 pt per mm (72 pt per inch over 25.4 mm) and rounds
    ''' with CInt; for example, 10 mm gives 28.3464, which is returned as 28.
    ''' </summary>
    Public Function GetPtFromMM(ByVal mm As Integer) As Integer
        Return CInt(mm * 2.83464)
    End Function

    Public Sub OnChapter(writer As PdfWriter, document As Document, paragraphPosition As Single, title As Paragraph) Implements IPdfPageEvent.OnChapter
        RaiseEvent PDFOnChapter(writer, document, paragraphPosition, title)
    End Sub

    Public Sub OnChapterEnd(writer As PdfWriter, document As Document, paragraphPosition As Single) Implements IPdfPageEvent.OnChapterEnd
        RaiseEvent PDFOnChapterEnd(writer, document, paragraphPosition)
    End Sub

    Public Sub OnCloseDocument(writer As PdfWriter, document As Document) Implements IPdfPageEvent.OnCloseDocument

        ' If the writer reports page number 0 at closing, a new page is requested before handlers
        ' are notified.
        If writer.PageNumber = 0 Then
            document.NewPage()
        End If

        RaiseEvent PDFOnCloseDocument(writer, document)
    End Sub

    Public Sub OnEndPage(writer As PdfWriter, document As Document) Implements IPdfPageEvent.OnEndPage

        ' Draws three short ticks from x 7 at the left edge. In both styles the middle tick at 148
        ' is longer (to 13), and only the outer positions differ: 105 and 210 for Style1, 88 and
        ' 191 for Style2. A style outside these two draws no ticks.
        If AddFalzMark Then
            Select Case FalzMarkStyle
                Case PDFDocument.eFalzMarkStyle.Style1
                    Functions.DrawLine(writer, 7, 105, 11, 105, 0.3F, RGB(0, 0, 0))
                    Functions.DrawLine(writer, 7, 148, 13, 148, 0.3F, RGB(0, 0, 0))
                    Functions.DrawLine(writer, 7, 210, 11, 210, 0.3F, RGB(0, 0, 0))
                Case PDFDocument.eFalzMarkStyle.Style2
                    Functions.DrawLine(writer, 7, 88, 11, 88, 0.3F, RGB(0, 0, 0))
                    Functions.DrawLine(writer, 7, 148, 13, 148, 0.3F, RGB(0, 0, 0))
                    Functions.DrawLine(writer, 7, 191, 11, 191, 0.3F, RGB(0, 0, 0))
            End Select
        End If
        ' DrawLogoText must run before DrawHeadline because it sets the _iPosY the headline uses.
        ' Each helper checks its own page and style conditions, so all of them are called on every
        ' page.
        DrawFooter(writer)
        DrawLogo(writer)
        DrawLogoText(writer)
        DrawAdress(writer)
        DrawHeadline(writer)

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
        ' paragraphPosition is the vertical position where the paragraph ended. With
        ' NewPageEnabled and a distance of 100, a paragraph ending at 80 forces a new page and one
        ' ending at 120 does not; with the defaults (False, 0) nothing happens.
        If paragraphPosition < NewPageDistance AndAlso NewPageEnabled Then document.NewPage()
        RaiseEvent PDFOnParagraphEnd(writer, document, paragraphPosition)
    End Sub

    Public Sub OnSection(writer As PdfWriter, document As Document, paragraphPosition As Single, depth As Integer, title As Paragraph) Implements IPdfPageEvent.OnSection
        RaiseEvent PDFOnSection(writer, document, paragraphPosition, depth, title)
    End Sub

    Public Sub OnSectionEnd(writer As PdfWriter, document As Document, paragraphPosition As Single) Implements IPdfPageEvent.OnSectionEnd
        RaiseEvent PDFOnSectionEnd(writer, document, paragraphPosition)
    End Sub

    ''' <summary>
    ''' Nothing is drawn at page start; all letterhead drawing happens in OnEndPage.
    ''' </summary>
    Public Sub OnStartPage(writer As PdfWriter, document As Document) Implements IPdfPageEvent.OnStartPage
        RaiseEvent PDFOnStartPage(writer, document)
    End Sub

End Class
