' Tests the Word template wrapper against a template built on the fly with the Open XML SDK. It
' covers filling the template and saving it as a document, exporting it to PDF over an existing
' file, and refusing a missing template or empty target names. The first two tests each create and
' delete their own template folder, and all three dispose the wrapper in Finally.
Imports System.IO
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports NORNERIO.Standard.Word

Public Class Part018Tests

    ''' <summary>A small Word template: one body paragraph, a footer with a stale DATE field and an AUTHOR field.</summary>
    Private Shared Function MakeTemplate() As String
        ' A unique temporary folder holds the template so that callers can delete it in one step,
        ' together with any outputs written beside it.
        Dim dir = Path.Combine(Path.GetTempPath(), "mbcs018_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim file = Path.Combine(dir, "Vorlage.dotx")
        Using doc = WordprocessingDocument.Create(file, WordprocessingDocumentType.Template)
            Dim main = doc.AddMainDocumentPart()
            Dim footerPart = main.AddNewPart(Of FooterPart)()
            ' DATE is written as a complex field: begin marker, field code, separator, the cached
            ' result 1999-01-01 and end marker. AUTHOR is a simple field whose cached result is
            ' "alt".
            footerPart.Footer = New W.Footer(
                New W.Paragraph(
                    New W.Run(New W.Text("Stand: ") With {.Space = SpaceProcessingModeValues.Preserve}),
                    New W.Run(New W.FieldChar With {.FieldCharType = W.FieldCharValues.Begin}),
                    New W.Run(New W.FieldCode(" DATE \@ ""yyyy-MM-dd"" ") With {.Space = SpaceProcessingModeValues.Preserve}),
                    New W.Run(New W.FieldChar With {.FieldCharType = W.FieldCharValues.Separate}),
                    New W.Run(New W.Text("1999-01-01")),
                    New W.Run(New W.FieldChar With {.FieldCharType = W.FieldCharValues.End})),
                New W.Paragraph(New W.SimpleField(New W.Run(New W.Text("alt"))) With {.Instruction = " AUTHOR "}))
            main.Document = New W.Document(New W.Body(
                New W.Paragraph(New W.Run(New W.Text("Bericht über Fundorte"))),
                New W.SectionProperties(New W.FooterReference With {.Type = W.HeaderFooterValues.Default, .Id = main.GetIdOfPart(footerPart)})))
            ' The package creator is the value an updated AUTHOR field is expected to show.
            doc.PackageProperties.Creator = "Erika Muster"
        End Using
        Return file
    End Function

    Private Shared Function FooterText(doc As WordprocessingDocument) As String
        ' Only Text elements are collected, so FieldCode content stays out and each paragraph
        ' yields just its visible text. Single() requires exactly one footer part, and the
        ' paragraphs are joined with a bar.
        Return String.Join("|", doc.MainDocumentPart.FooterParts.Single().Footer.Descendants(Of W.Paragraph)().
                           Select(Function(p) String.Concat(p.Descendants(Of W.Text)().Select(Function(t) t.Text))))
    End Function

    <Fact>
    Public Sub TemplateIsFilledAndSavedAsNewDocument()
        Dim template = MakeTemplate()
        ' The Ausgabe subfolder does not exist yet, so SaveAs is also expected to cope with a
        ' missing target folder.
        Dim target = Path.Combine(Path.GetDirectoryName(template), "Ausgabe", "Bericht.docx")
        Dim wt As New clsWordTemplate()
        Try
            Assert.True(wt.OpenTemplate(template))
            Assert.True(wt.Open())
            Assert.True(wt.SaveAs(target))

            Using doc = WordprocessingDocument.Open(target, False)
                ' Saving under .docx is expected to turn the package type from template into
                ' document.
                Assert.Equal(WordprocessingDocumentType.Document, doc.DocumentType)
                Assert.Equal("Bericht über Fundorte", doc.MainDocumentPart.Document.Body.InnerText)
                ' Open() refreshed the footer fields
                Assert.Equal("Stand: " & Date.Today.ToString("yyyy-MM-dd") & "|Erika Muster", FooterText(doc))
            End Using
            ' the template itself stays untouched
            Using tpl = WordprocessingDocument.Open(template, False)
                Assert.Equal(WordprocessingDocumentType.Template, tpl.DocumentType)
                Assert.Equal("Stand: 1999-01-01|alt", FooterText(tpl))
            End Using
        Finally
            ' The wrapper is disposed before the folder is deleted so that any files it still
            ' holds are released.
            wt.Dispose()
            Directory.Delete(Path.GetDirectoryName(template), True)
        End Try
    End Sub

    <Fact>
    Public Sub ExportToPdfReplacesAnOldFile()
        Dim template = MakeTemplate()
        Dim target = Path.Combine(Path.GetDirectoryName(template), "Bericht.pdf")
        ' A short text file is placed at the target first. The size and the %PDF header checked
        ' below show it was replaced by a real PDF.
        File.WriteAllText(target, "alt")
        Dim wt As New clsWordTemplate()
        Try
            Assert.True(wt.OpenTemplate(template))
            ' Here SaveAsPDF follows OpenTemplate directly, without a call to Open.
            Assert.True(wt.SaveAsPDF(target))
            Dim bytes = File.ReadAllBytes(target)
            Assert.True(bytes.Length > 100)
            Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(bytes, 0, 4))
        Finally
            wt.Dispose()
            Directory.Delete(Path.GetDirectoryName(template), True)
        End Try
    End Sub

    <Fact>
    Public Sub MissingTemplateOrEmptyNameIsRefused()
        Dim wt As New clsWordTemplate()
        Try
            ' A GUID in the name makes sure the template path does not exist.
            Assert.False(wt.OpenTemplate(Path.Combine(Path.GetTempPath(), "gibt_es_nicht_" & Guid.NewGuid().ToString("N") & ".dotx")))
            ' Both save methods are expected to refuse an empty name even though no template has
            ' been opened.
            Assert.False(wt.SaveAs(""))
            Assert.False(wt.SaveAsPDF(""))
        Finally
            wt.Dispose()
        End Try
    End Sub

End Class
