' Stand-in for Microsoft.Office.Interop.Word (Word automation over COM), written from this repository's callers (018 clsWordTemplate).
Imports System.IO
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports P = iTextSharp.text
Imports PP = iTextSharp.text.pdf

Namespace Microsoft.Office.Interop.Word

    Public Enum WdExportFormat
        wdExportFormatPDF = 17
    End Enum

    Public Enum WdExportOptimizeFor
        wdExportOptimizeForPrint = 0
    End Enum

    Public Enum WdExportRange
        wdExportAllDocument = 0
    End Enum

    Public Enum WdExportItem
        wdExportDocumentContent = 0
    End Enum

    Public Enum WdExportCreateBookmarks
        wdExportCreateNoBookmarks = 0
    End Enum

    Public Enum WdSeekView
        wdSeekMainDocument = 0
        wdSeekCurrentPageFooter = 10
    End Enum

    Public Enum WdUnits
        wdParagraph = 4
    End Enum

    Public Enum WdMovementType
        wdMove = 0
    End Enum

    Public Enum WdWindowState
        wdWindowStateMaximize = 1
    End Enum

    ''' <summary>
    ''' CreateObject("Word.Application") finds this class through its ProgId. Documents are .docx/.dotx
    ''' packages held in memory (DocumentFormat.OpenXml); nothing is shown on screen.
    ''' </summary>
    <ProgId("Word.Application")>
    Public Class Application

        Public ReadOnly Property Documents As New Documents()
        Public Property Visible As Boolean = False
        Public Property WindowState As WdWindowState

        Public ReadOnly Property ActiveDocument As Document
            Get
                If Documents.Active Is Nothing Then
                    Throw New COMException("Dieser Befehl ist nicht verfügbar, weil kein Dokument geöffnet ist.", &H800A1098)
                End If
                Return Documents.Active
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return ActiveDocument.Window
            End Get
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return ActiveWindow.Selection
            End Get
        End Property

        ''' <summary>SaveChanges True saves the documents that have a file; otherwise changes are discarded.</summary>
        Public Sub Quit(Optional SaveChanges As Object = Nothing)
            For Each doc As Document In Documents.Items.ToArray()
                ' With SaveChanges omitted, every change is thrown away here without asking.
                ' Word's default is to prompt the user to save each changed document.
                If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) AndAlso doc.FullName <> "" Then doc.SaveAs(doc.FullName)
                doc.Close()
            Next
            Documents.Items.Clear()
            Documents.Active = Nothing
        End Sub

    End Class

    Public Class Documents

        Friend ReadOnly Items As New List(Of Document)
        Friend Active As Document

        ''' <summary>
        ''' A new document based on the template: the template file is read, never changed; a .dotx
        ''' becomes a document. The path may come wrapped in quotes, as Word accepts it.
        ''' </summary>
        Public Function Add(Optional Template As Object = Nothing) As Document
            ' An omitted Template gives a blank package with one empty paragraph and no styles,
            ' whereas Word bases the new document on the Normal template. A template file that
            ' does not exist raises a FileNotFoundException from File.ReadAllBytes instead of the
            ' COMException Word raises.
            Dim doc As New Document(If(Template Is Nothing, "", CStr(Template).Trim().Trim(""""c)))
            Items.Add(doc)
            Active = doc
            Return doc
        End Function

    End Class

    Public Class Document

        Private ReadOnly _Stream As New MemoryStream()
        Friend ReadOnly Package As WordprocessingDocument
        Friend ReadOnly Window As Window
        Friend FullName As String = ""

        Friend Sub New(TemplatePath As String)
            If TemplatePath = "" Then
                Package = WordprocessingDocument.Create(_Stream, WordprocessingDocumentType.Document)
                Package.AddMainDocumentPart().Document = New W.Document(New W.Body(New W.Paragraph()))
            Else
                Dim bytes As Byte() = File.ReadAllBytes(TemplatePath)
                _Stream.Write(bytes, 0, bytes.Length)
                Package = WordprocessingDocument.Open(_Stream, True)
                If Package.DocumentType <> WordprocessingDocumentType.Document Then
                    Package.ChangeDocumentType(If(Package.DocumentType = WordprocessingDocumentType.MacroEnabledTemplate, WordprocessingDocumentType.MacroEnabledDocument, WordprocessingDocumentType.Document))
                End If
            End If
            Window = New Window(Me)
        End Sub

        Friend ReadOnly Property Body As W.Body
            Get
                Return Package.MainDocumentPart.Document.Body
            End Get
        End Property

        ''' <summary>
        ''' The footer shown on the current page. Pages are not laid out here: the current page is the
        ''' first page of the first section, where the cursor of a new document stands.
        ''' </summary>
        Friend Function CurrentPageFooter() As W.Footer
            Dim sect As W.SectionProperties = Body.Descendants(Of W.SectionProperties)().FirstOrDefault()
            If sect Is Nothing Then Return Nothing
            Dim wanted As W.HeaderFooterValues = If(sect.GetFirstChild(Of W.TitlePage)() IsNot Nothing, W.HeaderFooterValues.First, W.HeaderFooterValues.Default)
            For Each ref As W.FooterReference In sect.Elements(Of W.FooterReference)()
                If ref.Type IsNot Nothing AndAlso ref.Type.Value = wanted OrElse ref.Type Is Nothing AndAlso wanted = W.HeaderFooterValues.Default Then
                    Return CType(Package.MainDocumentPart.GetPartById(ref.Id.Value), FooterPart).Footer
                End If
            Next
            Return Nothing
        End Function

        Private Function FirstSectionHeader() As W.Header
            Dim sect As W.SectionProperties = Body.Descendants(Of W.SectionProperties)().FirstOrDefault()
            If sect Is Nothing Then Return Nothing
            Dim ref As W.HeaderReference = sect.Elements(Of W.HeaderReference)().FirstOrDefault(Function(r) r.Type Is Nothing OrElse r.Type.Value = W.HeaderFooterValues.Default)
            If ref Is Nothing Then Return Nothing
            Return CType(Package.MainDocumentPart.GetPartById(ref.Id.Value), HeaderPart).Header
        End Function

        ''' <summary>Saves the document as a Word document (.docx) under FileName (quotes around it are allowed).</summary>
        Public Sub SaveAs(Optional FileName As Object = Nothing)
            ' An omitted FileName becomes an empty path, so the write throws. Word would instead
            ' save under the document's default name.
            Dim path As String = CStr(FileName).Trim().Trim(""""c)
            Package.Save()
            File.WriteAllBytes(path, _Stream.ToArray())
            FullName = path
        End Sub

        ''' <summary>
        ''' Writes the document's text to a PDF through iTextSharp: the header and footer of the first
        ''' section on every page, the body's paragraphs and tables in order. Formatting and pictures
        ''' are not carried over.
        ''' </summary>
        Public Sub ExportAsFixedFormat(OutputFileName As String, ExportFormat As WdExportFormat,
                                       Optional ExportOptimizeFor As WdExportOptimizeFor = WdExportOptimizeFor.wdExportOptimizeForPrint,
                                       Optional Range As WdExportRange = WdExportRange.wdExportAllDocument,
                                       Optional Item As WdExportItem = WdExportItem.wdExportDocumentContent,
                                       Optional CreateBookmarks As WdExportCreateBookmarks = WdExportCreateBookmarks.wdExportCreateNoBookmarks)
            ' Word can also export XPS, which throws here. The optimize, range, item and bookmark
            ' options are accepted but have no effect.
            If ExportFormat <> WdExportFormat.wdExportFormatPDF Then Throw New NotSupportedException("Nur PDF wird exportiert.")

            Dim font As New P.Font(PP.BaseFont.CreateFont(PP.BaseFont.HELVETICA, PP.BaseFont.CP1252, False), 11)
            Dim pdf As New P.Document(P.PageSize.A4)
            Using fs As New FileStream(OutputFileName, FileMode.Create)
                PP.PdfWriter.GetInstance(pdf, fs)
                Dim header As W.Header = FirstSectionHeader()
                If header IsNot Nothing Then pdf.Header = New P.HeaderFooter(New P.Phrase(StoryText(header), font), False) With {.Border = P.Rectangle.NO_BORDER}
                Dim footer As W.Footer = CurrentPageFooter()
                If footer IsNot Nothing Then pdf.Footer = New P.HeaderFooter(New P.Phrase(StoryText(footer), font), False) With {.Border = P.Rectangle.NO_BORDER}
                pdf.Open()
                ' Only paragraphs and tables that sit directly in the body are written. Content
                ' controls and other block elements at that level are skipped, unlike Word, which
                ' exports all visible content.
                For Each block As OpenXmlElement In Body.ChildElements
                    If TypeOf block Is W.Paragraph Then
                        pdf.Add(New P.Paragraph(ParagraphText(CType(block, W.Paragraph)), font))
                    ElseIf TypeOf block Is W.Table Then
                        Dim rows As List(Of W.TableRow) = block.Elements(Of W.TableRow)().ToList()
                        Dim columns As Integer = rows.Select(Function(r) r.Elements(Of W.TableCell)().Count()).DefaultIfEmpty(0).Max()
                        If columns = 0 Then Continue For
                        Dim table As New PP.PdfPTable(columns) With {.WidthPercentage = 100}
                        For Each row As W.TableRow In rows
                            Dim cells As List(Of W.TableCell) = row.Elements(Of W.TableCell)().ToList()
                            For i As Integer = 0 To columns - 1
                                table.AddCell(New P.Phrase(If(i < cells.Count, StoryText(cells(i)), ""), font))
                            Next
                        Next
                        pdf.Add(table)
                    End If
                Next
                If Not Body.ChildElements.Any(Function(e) TypeOf e Is W.Paragraph OrElse TypeOf e Is W.Table) Then pdf.Add(New P.Paragraph(" ", font))
                pdf.Close()
            End Using
        End Sub

        Friend Sub Close()
            Package.Dispose()
            _Stream.Dispose()
        End Sub

        Private Shared Function StoryText(root As OpenXmlElement) As String
            Return String.Join(vbLf, root.Descendants(Of W.Paragraph)().Select(Function(p) ParagraphText(p)))
        End Function

        ''' <summary>The visible text of a paragraph: field codes and deleted text are left out.</summary>
        Friend Shared Function ParagraphText(p As W.Paragraph) As String
            Dim sb As New System.Text.StringBuilder()
            For Each e As OpenXmlElement In p.Descendants()
                If TypeOf e Is W.Text Then
                    sb.Append(CType(e, W.Text).Text)
                ElseIf TypeOf e Is W.TabChar Then
                    sb.Append(vbTab)
                ElseIf TypeOf e Is W.Break OrElse TypeOf e Is W.CarriageReturn Then
                    sb.Append(vbLf)
                End If
            Next
            Return sb.ToString()
        End Function

    End Class

    Public Class Window

        Public ReadOnly Property ActivePane As Pane
        Public ReadOnly Property Selection As Selection

        Friend Sub New(doc As Document)
            Selection = New Selection(doc)
            ActivePane = New Pane(Selection)
        End Sub

    End Class

    Public Class Pane

        Public ReadOnly Property View As View

        Friend Sub New(sel As Selection)
            View = New View(sel)
        End Sub

    End Class

    Public Class View

        Private ReadOnly _Selection As Selection
        Private _SeekView As WdSeekView = WdSeekView.wdSeekMainDocument

        Friend Sub New(sel As Selection)
            _Selection = sel
        End Sub

        ''' <summary>Switching the view moves the cursor to the start of that story (Nothing when the page has no footer).</summary>
        Public Property SeekView As WdSeekView
            Get
                Return _SeekView
            End Get
            Set(value As WdSeekView)
                _SeekView = value
                If value = WdSeekView.wdSeekCurrentPageFooter Then
                    ' A section without a matching footer leaves the selection with no story, so a
                    ' later Fields.Update collects nothing. Word would open an empty footer for
                    ' editing instead.
                    _Selection.MoveToStory(_Selection.Document.CurrentPageFooter())
                Else
                    _Selection.MoveToStory(_Selection.Document.Body)
                End If
            End Set
        End Property

    End Class

    ''' <summary>
    ''' The cursor: a story (body or footer) and a character range in it. Each paragraph counts its
    ''' text plus one for its paragraph mark; tabs and breaks count one.
    ''' </summary>
    Public Class Selection

        Friend ReadOnly Document As Document
        Friend Story As OpenXmlElement
        Friend Start As Integer
        Friend [End] As Integer

        Friend Sub New(doc As Document)
            Document = doc
            Story = doc.Body
        End Sub

        Friend Sub MoveToStory(root As OpenXmlElement)
            Story = root
            Start = 0
            [End] = 0
        End Sub

        Public Sub WholeStory()
            Start = 0
            [End] = ParagraphEnds().DefaultIfEmpty(0).Last()
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        ''' <summary>Moves the cursor to the end of the paragraph holding the selection's end; returns the characters moved.</summary>
        Public Function EndOf(Optional Unit As Object = Nothing, Optional Extend As Object = Nothing) As Integer
            ' Word takes an omitted Unit as wdWord, but this stub moves by paragraph. Every other
            ' unit and movement type throws here, where Word accepts them.
            If Unit IsNot Nothing AndAlso CInt(Unit) <> WdUnits.wdParagraph Then Throw New NotSupportedException("EndOf: nur wdParagraph.")
            If Extend IsNot Nothing AndAlso CInt(Extend) <> WdMovementType.wdMove Then Throw New NotSupportedException("EndOf: nur wdMove.")
            Dim oldEnd As Integer = [End]
            Dim target As Integer = ParagraphEnds().Where(Function(e) e >= oldEnd).DefaultIfEmpty(oldEnd).First()
            Start = target
            [End] = target
            Return target - oldEnd
        End Function

        Private Function ParagraphEnds() As List(Of Integer)
            Dim ends As New List(Of Integer)
            If Story Is Nothing Then Return ends
            Dim pos As Integer = 0
            For Each p As W.Paragraph In Story.Descendants(Of W.Paragraph)()
                pos += Document.ParagraphText(p).Length + 1
                ends.Add(pos)
            Next
            Return ends
        End Function

        ''' <summary>Character position in the story at which each paragraph starts.</summary>
        Friend Function ParagraphStarts() As Dictionary(Of W.Paragraph, Integer)
            Dim starts As New Dictionary(Of W.Paragraph, Integer)
            If Story Is Nothing Then Return starts
            Dim pos As Integer = 0
            For Each p As W.Paragraph In Story.Descendants(Of W.Paragraph)()
                starts(p) = pos
                pos += Document.ParagraphText(p).Length + 1
            Next
            Return starts
        End Function

    End Class

    ''' <summary>
    ''' The fields that start inside the selection: simple fields (w:fldSimple) and complex ones
    ''' (w:fldChar begin / instrText / separate / result / end). Nested fields stay as they are.
    ''' </summary>
    Public Class Fields

        Private Class FieldItem
            Public Code As String = ""
            Public Simple As W.SimpleField
            Public BeginRun As W.Run
            Public SeparateRun As W.Run
            Public EndRun As W.Run
            Public ResultRuns As New List(Of W.Run)
        End Class

        Private ReadOnly _Selection As Selection

        Friend Sub New(sel As Selection)
            _Selection = sel
        End Sub

        ''' <summary>
        ''' Recomputes the fields whose value this stand-in knows (DATE, TIME, CREATEDATE, SAVEDATE,
        ''' PRINTDATE, AUTHOR, TITLE, SUBJECT, KEYWORDS, COMMENTS, LASTSAVEDBY, DOCPROPERTY); others,
        ''' such as PAGE, keep their last result. Returns 0, or the 1-based number of the first field
        ''' that names an unknown document property.
        ''' </summary>
        Public Function Update() As Integer
            Dim firstError As Integer = 0
            Dim items As List(Of FieldItem) = Collect()
            For i As Integer = 0 To items.Count - 1
                Dim value As String = Nothing
                Dim known As Boolean = Evaluate(items(i).Code, value)
                If known AndAlso value Is Nothing Then
                    If firstError = 0 Then firstError = i + 1
                ElseIf value IsNot Nothing Then
                    SetResult(items(i), value)
                End If
            Next
            Return firstError
        End Function

        Private Function Collect() As List(Of FieldItem)
            Dim result As New List(Of FieldItem)
            Dim sel As Selection = _Selection
            If sel.Story Is Nothing OrElse sel.Start >= sel.End Then Return result
            Dim starts As Dictionary(Of W.Paragraph, Integer) = sel.ParagraphStarts()
            Dim current As FieldItem = Nothing
            Dim depth As Integer = 0
            For Each p As W.Paragraph In starts.Keys
                Dim pos As Integer = starts(p)
                For Each e As OpenXmlElement In p.Descendants()
                    If TypeOf e Is W.SimpleField AndAlso depth = 0 Then
                        If pos >= sel.Start AndAlso pos < sel.End Then result.Add(New FieldItem With {.Code = CType(e, W.SimpleField).Instruction?.Value, .Simple = CType(e, W.SimpleField)})
                    ElseIf TypeOf e Is W.FieldChar Then
                        Dim run As W.Run = e.Ancestors(Of W.Run)().FirstOrDefault()
                        Dim kind As W.FieldCharValues = CType(e, W.FieldChar).FieldCharType.Value
                        If kind = W.FieldCharValues.Begin Then
                            depth += 1
                            If depth = 1 Then
                                current = New FieldItem With {.BeginRun = run}
                                If pos < sel.Start OrElse pos >= sel.End Then current = Nothing
                            End If
                        ElseIf kind = W.FieldCharValues.Separate Then
                            If depth = 1 AndAlso current IsNot Nothing Then current.SeparateRun = run
                        ElseIf kind = W.FieldCharValues.End Then
                            If depth = 1 AndAlso current IsNot Nothing Then
                                current.EndRun = run
                                result.Add(current)
                                current = Nothing
                            End If
                            depth = System.Math.Max(0, depth - 1)
                        End If
                    ElseIf TypeOf e Is W.FieldCode AndAlso depth = 1 AndAlso current IsNot Nothing AndAlso current.SeparateRun Is Nothing Then
                        current.Code &= CType(e, W.FieldCode).Text
                    ElseIf TypeOf e Is W.Run AndAlso depth = 1 AndAlso current IsNot Nothing AndAlso current.SeparateRun IsNot Nothing AndAlso e IsNot current.SeparateRun AndAlso Not e.Descendants(Of W.FieldChar)().Any() Then
                        current.ResultRuns.Add(CType(e, W.Run))
                    End If
                    If TypeOf e Is W.Text Then
                        pos += CType(e, W.Text).Text.Length
                    ElseIf TypeOf e Is W.TabChar OrElse TypeOf e Is W.Break OrElse TypeOf e Is W.CarriageReturn Then
                        pos += 1
                    End If
                Next
            Next
            Return result
        End Function

        ''' <summary>
        ''' True when the field type is one this stand-in computes; value is then the new result, or
        ''' Nothing when the field is in error (unknown document property).
        ''' </summary>
        Private Function Evaluate(code As String, ByRef value As String) As Boolean
            value = Nothing
            Dim m As Match = Regex.Match(If(code, ""), "^\s*(\w+)\s*(""[^""]*""|\S+)?")
            If Not m.Success Then Return False
            Dim fieldName As String = m.Groups(1).Value.ToUpperInvariant()
            Dim argument As String = m.Groups(2).Value.Trim(""""c)
            If argument.StartsWith("\") Then argument = ""
            Dim props = _Selection.Document.Package.PackageProperties

            If fieldName = "DOCPROPERTY" Then
                fieldName = argument.ToUpperInvariant()
                Select Case fieldName
                    Case "AUTHOR", "TITLE", "SUBJECT", "KEYWORDS", "COMMENTS", "LASTSAVEDBY", "CREATEDATE", "SAVEDATE", "PRINTDATE"
                    Case "CREATETIME" : fieldName = "CREATEDATE"
                    Case "LASTSAVEDTIME" : fieldName = "SAVEDATE"
                    Case "LASTPRINTED" : fieldName = "PRINTDATE"
                    Case Else
                        ' Built-in properties not named above, such as Company or Pages, are
                        ' looked up among the custom properties here. They end as errors unless a
                        ' custom property has that name, while Word reads them from the built-in
                        ' properties. A custom date or number comes back as its raw stored text,
                        ' not formatted the way Word shows it.
                        value = CustomProperty(argument)
                        Return True
                End Select
            End If

            Dim dateValue As DateTime? = Nothing
            Select Case fieldName
                Case "DATE", "TIME" : dateValue = DateTime.Now
                Case "CREATEDATE" : dateValue = If(props.Created, DateTime.MinValue)
                Case "SAVEDATE" : dateValue = If(props.Modified, DateTime.MinValue)
                Case "PRINTDATE" : dateValue = If(props.LastPrinted, DateTime.MinValue)
                Case "AUTHOR" : value = If(props.Creator, "")
                Case "TITLE" : value = If(props.Title, "")
                Case "SUBJECT" : value = If(props.Subject, "")
                Case "KEYWORDS" : value = If(props.Keywords, "")
                Case "COMMENTS" : value = If(props.Description, "")
                Case "LASTSAVEDBY" : value = If(props.LastModifiedBy, "")
                Case Else
                    Return False
            End Select

            If dateValue.HasValue Then
                If dateValue.Value = DateTime.MinValue Then
                    value = ""
                Else
                    Dim picture As Match = Regex.Match(code, "\\@\s*(""[^""]*""|\S+)")
                    Dim fmt As String
                    If picture.Success Then
                        fmt = Regex.Replace(picture.Groups(1).Value.Trim(""""c), "am/pm", "tt", RegexOptions.IgnoreCase)
                    ElseIf fieldName = "TIME" Then
                        fmt = CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern
                    Else
                        fmt = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
                    End If
                    value = dateValue.Value.ToLocalTime().ToString(fmt, CultureInfo.CurrentCulture)
                End If
            End If
            Return True
        End Function

        Private Function CustomProperty(name As String) As String
            Dim part As CustomFilePropertiesPart = _Selection.Document.Package.CustomFilePropertiesPart
            If part Is Nothing OrElse part.Properties Is Nothing Then Return Nothing
            For Each prop As DocumentFormat.OpenXml.CustomProperties.CustomDocumentProperty In part.Properties.Elements(Of DocumentFormat.OpenXml.CustomProperties.CustomDocumentProperty)()
                If String.Equals(prop.Name?.Value, name, StringComparison.OrdinalIgnoreCase) Then Return prop.InnerText
            Next
            Return Nothing
        End Function

        ''' <summary>Puts value in as the field's result, in the formatting of the old result's first run.</summary>
        Private Shared Sub SetResult(item As FieldItem, value As String)
            If item.Simple IsNot Nothing Then
                Dim oldRuns As List(Of W.Run) = item.Simple.Elements(Of W.Run)().ToList()
                Dim newRun As W.Run = NewResultRun(oldRuns.FirstOrDefault(), value)
                For Each r As W.Run In oldRuns
                    r.Remove()
                Next
                item.Simple.AppendChild(newRun)
                Return
            End If

            Dim template As W.Run = If(item.ResultRuns.FirstOrDefault(), item.BeginRun)
            Dim resultRun As W.Run = NewResultRun(template, value)
            For Each r As W.Run In item.ResultRuns
                r.Remove()
            Next
            If item.SeparateRun Is Nothing Then
                Dim separate As New W.Run(New W.FieldChar() With {.FieldCharType = W.FieldCharValues.Separate})
                item.EndRun.InsertBeforeSelf(separate)
            End If
            item.EndRun.InsertBeforeSelf(resultRun)
        End Sub

        Private Shared Function NewResultRun(template As W.Run, value As String) As W.Run
            Dim run As New W.Run()
            If template IsNot Nothing AndAlso template.RunProperties IsNot Nothing Then run.AppendChild(CType(template.RunProperties.CloneNode(True), W.RunProperties))
            run.AppendChild(New W.Text(value) With {.Space = SpaceProcessingModeValues.Preserve})
            Return run
        End Function

    End Class

End Namespace
