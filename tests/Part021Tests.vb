' Writes PDFs through three paths: the own engine, the legacy document and the Syncfusion-based
' document. Each test then reads the saved bytes back as Latin-1 text and searches for PDF syntax
' such as base font names, Tj text operators and image objects. The helpers make a unique
' temporary file name, read and then delete the file, and check header, trailer and catalog.
' Further tests cover page navigation, page breaks in long text, standard font metrics, address
' line layout and TrueType embedding.
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.PDF.Engine

Public Class Part021Tests

    Private Shared Function TempPdf() As String
        ' A GUID in the name keeps tests that run in parallel from writing to the same file.
        Return Path.Combine(Path.GetTempPath(), "p021_" & Guid.NewGuid.ToString("N") & ".pdf")
    End Function

    ''' <summary>The file as Latin-1 text, so the PDF syntax can be searched.</summary>
    Private Shared Function ReadPdf(File As String) As String
        Dim Daten As Byte() = IO.File.ReadAllBytes(File)
        ' The file is deleted as soon as its bytes are in memory, so a test that reads its output
        ' leaves no temporary file behind.
        IO.File.Delete(File)
        ' Code page 28591 maps each byte to exactly one character, so binary streams cannot upset
        ' the decoding, and the ASCII syntax stays searchable.
        Return Encoding.GetEncoding(28591).GetString(Daten)
    End Function

    Private Shared Sub AssertValidPdf(Text As String)
        Assert.StartsWith("%PDF-", Text)
        ' Only the last 32 characters are searched, so the end-of-file marker must sit at the very
        ' end, give or take a few trailing line breaks.
        Assert.Contains("%%EOF", Text.Substring(Math.Max(0, Text.Length - 32)))
        ' Writers differ in whether a space follows /Type; the replace turns the compact spelling
        ' into the spaced one before the search.
        Assert.Contains("/Type /Catalog", Text.Replace("/Type/Catalog", "/Type /Catalog"))
    End Sub

    Private Shared Function Picture() As Bitmap
        Dim Bild As New Bitmap(40, 20)
        Using G As Graphics = Graphics.FromImage(Bild)
            G.Clear(Color.SteelBlue)
        End Using
        Return Bild
    End Function

    <Fact>
    Public Sub Engine_Document_WritesTextPdf()
        Dim Datei As String = TempPdf()
        Using Dokument As New Engine.PdfDocument()
            Dokument.AddText("Hallo Welt", New PdfFont(PdfFontFamily.Helvetica, 12, True, False, False, False), Color.Black)
            Dokument.Save(Datei)
        End Using
        Dim Text As String = ReadPdf(Datei)
        AssertValidPdf(Text)
        ' The True right after the size selects the bold face, which the font dictionary names
        ' Helvetica-Bold.
        Assert.Contains("/BaseFont /Helvetica-Bold", Text)
        ' One short line fits on one page, so the page tree counts exactly 1.
        Assert.Contains("/Count 1", Text)
    End Sub

    <Fact>
    Public Sub Legacy_LetterTableAndImage_AreWritten()
        Dim Datei As String = TempPdf()
        ' Without compression the content streams stay plain text, so the Tj operators asserted
        ' below can be found.
        Using Dokument As New PdfLegacyDocument(Compression:=PdfLegacyDocument.eCompression.None)
            With Dokument.Briefkopf
                .AbsenderText = "Muster GmbH<br/>Hauptstrasse 1"
                .Anschrift.Vorname = "Max"
                .Anschrift.Nachname = "Mustermann"
                .Anschrift.PLZ = "12345"
                .Anschrift.Ort = "Musterstadt"
                .Betreff = "Ihre Anfrage"
                .OrtDatum = "Musterstadt, 1.1.2024"
                .Logo = Picture()
            End With
            Dokument.AddLetterhead()
            Dim Tabelle As New DataTable
            Tabelle.Columns.Add("Art") : Tabelle.Columns.Add("Anzahl")
            ' The <b> and <r> prefixes are cell markup; the assertions find Kiebitz without its
            ' tag and a bold base font in the file, so the tag is stripped from the text and
            ' applied as formatting.
            Tabelle.Rows.Add("<b>Kiebitz", "<r>12")
            Dokument.AddDataTable(Tabelle, New PdfFont(PdfFontFamily.Helvetica, 10, False, False, False, False), Color.Black, New List(Of Integer) From {200, 80}, 0, 0.5F, Color.Black)
            Dokument.AddImage(Picture(), 100, 100)
            Dokument.Save(Datei)
        End Using
        Dim Text As String = ReadPdf(Datei)
        AssertValidPdf(Text)
        ' The first and last name of the address end up joined by a space in one text operation of
        ' the letterhead.
        Assert.Contains("(Max Mustermann) Tj", Text)
        Assert.Contains("(Ihre Anfrage) Tj", Text)
        Assert.Contains("(Kiebitz) Tj", Text)
        Assert.Contains("/BaseFont /Helvetica-Bold", Text)
        Assert.Contains("/Subtype /Image", Text)
    End Sub

    <Fact>
    Public Sub SyncfusionPdf_ReportWithTextTableImage_CanBeReadBack()
        Dim Dokument As New SyncfusionPDF.PDFDocument()
        Dokument.Briefkopf.Anschrift.Nachname = "Musterfrau"
        Dokument.Briefkopf.Betreff = "Bericht"
        Dokument.AddLetterhead()
        Dim Schrift As New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, 10)
        Dokument.AddText("Bestand <b>Rotmilan</b>", Schrift, Color.Black)
        Dim Tabelle As New DataTable
        Tabelle.Columns.Add("Gebiet") : Tabelle.Columns.Add("Paare")
        Tabelle.Rows.Add("Auwald", "7")
        Dokument.AddDataTable(Tabelle, Schrift, Color.Black, New List(Of Integer))
        Dokument.AddImage(Picture(), 60, 30)
        Dokument.AddPfalzMarkers = True
        Dim Datei As String = TempPdf()
        Using Strom As MemoryStream = Dokument.PDFDocumentStream
            File.WriteAllBytes(Datei, Strom.ToArray)
        End Using
        Dim Leser As New iTextSharp.text.pdf.PdfReader(Datei)
        ' GetPageContent returns page 1's raw content stream, decoded byte for byte like the file
        ' itself.
        Dim Inhalt As String = Encoding.GetEncoding(28591).GetString(Leser.GetPageContent(1))
        Leser.Close()
        AssertValidPdf(ReadPdf(Datei))
        ' The page of the working document is stamped as a template; its text lives in that XObject.
        Assert.Contains("Do", Inhalt)
        ' The internal working stream, not the stamped output, still holds the image object; this
        ' writer puts no space in /Subtype/Image.
        Dim Quelle As String = Encoding.GetEncoding(28591).GetString(Dokument.PDFDocumentInternStream.ToArray)
        Assert.Contains("/Subtype/Image", Quelle)
    End Sub

    <Fact>
    Public Sub Engine_GoToMissingPage_Throws()
        Using Dokument As New Engine.PdfDocument()
            ' A freshly created document has no page that index 1 reaches, so the jump throws.
            Assert.Throws(Of ArgumentOutOfRangeException)(Sub() Dokument.GoToPage(1))
        End Using
    End Sub

    <Fact>
    Public Sub Legacy_LongText_BreaksOntoNextPage()
        Using Dokument As New PdfLegacyDocument()
            ' 3000 words in 12-point Times cannot fit on one page, so the text has to flow onto
            ' further pages.
            Dim Lang As String = String.Join(" ", Enumerable.Repeat("Wort", 3000))
            Dokument.AddText(Lang, New PdfFont(PdfFontFamily.Times, 12, False, False, False, False), Color.Black)
            Assert.True(Dokument.PageCount > 1)
            ' After the breaks the write position stays inside the client height, with 10 units of
            ' slack.
            Assert.True(Dokument.PosY <= Dokument.ClientHeight + 10)
        End Using
    End Sub

    <Fact>
    Public Sub Font_MeasuresWithStandardMetrics()
        ' Helvetica widths: H 722, a 556, l 222, l 222, o 556 = 2278/1000 em.
        Dim Schrift As New PdfFont(PdfFontFamily.Helvetica, 10, False, False, False, False)
        ' 10 pt × 2278/1000 = 22.78, compared to two decimals.
        Assert.Equal(22.78, Schrift.MeasureText("Hallo"), 2)
        ' The minus sign U+2212 is measured with the width of the ASCII hyphen, to three decimals.
        Assert.Equal(Schrift.MeasureText("-"), Schrift.MeasureText(ChrW(&H2212)), 3)
    End Sub

    <Fact>
    Public Sub Address_DomesticAndForeignLines()
        Dim Inland As New PdfLegacyAdress With {.Nachname = "Meier", .PLZ = "12345", .Ort = "Bonn", .Land = "Deutschland"}
        ' With Land set to Deutschland no country line is written, and the city keeps its case.
        Assert.Equal("Meier" & vbNewLine & "12345 Bonn", Inland.AnschriftText)
        Dim Ausland As New PdfLegacyAdress With {.Anrede = "Herrn", .Nachname = "Smith", .Institution = "Uni", .Strasse = "Road 1", .PLZ = "W1", .Ort = "London", .Land = "England"}
        ' For an address abroad the institution comes first, the Anrede precedes the surname, and
        ' city and country are upper-cased, each on a line of its own.
        Assert.Equal("Uni" & vbNewLine & "Herrn Smith" & vbNewLine & "Road 1" & vbNewLine & "W1 LONDON" & vbNewLine & "ENGLAND", Ausland.AnschriftText)
    End Sub

    <Fact>
    Public Sub TrueTypeFont_IsEmbedded()
        Dim Datei As String = "/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf"
        ' Where the DejaVu font file is not installed, the test returns early and passes without
        ' checking anything.
        If Not File.Exists(Datei) Then Return
        Dim Schriften As New PdfLegacyFont With {.FontFile_Regular = Datei}
        Dim Ziel As String = TempPdf()
        Using Dokument As New PdfLegacyDocument()
            Dokument.AddText("Grüße", Schriften.FontRegular, Color.Black)
            Dokument.Save(Ziel)
        End Using
        Dim Text As String = ReadPdf(Ziel)
        ' /FontFile2 is the key of an embedded TrueType font program, so the font is embedded and
        ' not merely named.
        Assert.Contains("/Subtype /TrueType", Text)
        Assert.Contains("/FontFile2", Text)
    End Sub

End Class
