' Shared helpers that put lines, text, rectangles and images onto an iTextSharp PDF at positions
' given in millimetres from the top-left page corner, and that build fonts, paragraphs and tables
' for the document's normal flow. The line, text, rectangle, logo and text-box methods draw into
' the writer's DirectContent after GetPDFPos has turned millimetres into points and flipped the Y
' axis; the image overloads repeat that same arithmetic inline. The flow helpers create Paragraph,
' PdfPTable and PdfPCell objects that the caller, or the file-based DrawImage itself, adds to the
' Document. DrawFirmaFooter lays out a company footer purely through DrawText calls, and PDFPages
' reads a PDF file as plain text to estimate its page count.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing
Imports System.IO

''' <summary>
''' The class has no fields; every member is Shared, so each call depends only on its arguments and
''' on the writer, document or table handed in.
''' </summary>
Public Class Functions


  ''' <summary>
  ''' Strokes one straight segment between two millimetre points on the direct content and always
  ''' returns True. The line width and stroke colour set here stay in the page's graphics state, so
  ''' later strokes that set neither, such as DrawRect's outline, inherit them.
  ''' </summary>
  Public Shared Function DrawLine(ByRef Writer As PdfWriter, ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal LineWidth As Single, ByVal LineColor As Integer) As Boolean

    ' An Integer colour of 0, which is also what Nothing means for an Integer, counts as "no
    ' colour" and becomes opaque black, so an ARGB value of 0 always draws black.
    If LineColor = Nothing Then LineColor = System.Drawing.Color.FromArgb(0, 0, 0).ToArgb

    Dim PDFColor As BaseColor
    PDFColor = New BaseColor(LineColor)
    ' The coordinates are ByVal, so GetPDFPos rewrites only these local copies into points; the
    ' caller's millimetre values are left as they were.
    GetPDFPos(Writer, X1, Y1, X2, Y2)

    Dim cb As PdfContentByte = Writer.DirectContent
    cb.SetLineWidth(LineWidth)
    cb.SetColorStroke(PDFColor)
    cb.MoveTo(X1, Y1)
    cb.LineTo(X2, Y2)
    cb.Stroke()

    Return True

  End Function

  ''' <summary>
  ''' Writes one line of text at a millimetre point and always returns True. Font and Encoding are
  ''' passed straight to BaseFont.CreateFont, so they must name a font and encoding that iTextSharp
  ''' can load.
  ''' </summary>
  Public Shared Function DrawText(ByRef Writer As PdfWriter, sText As String,
                                  X1 As Single, Y1 As Single,
                                  Optional Font As String = "Helvetica",
                                  Optional Encoding As String = "Cp1252",
                                  Optional Alignment As Integer = Element.ALIGN_LEFT,
                                  Optional Embedded As Boolean = False,
                                  Optional FontSize As Integer = 12,
                                  Optional TextColor As Integer = Nothing) As Boolean
    If TextColor = Nothing Then TextColor = System.Drawing.Color.FromArgb(0, 0, 0).ToArgb
    Dim PDFColor As BaseColor
    PDFColor = New BaseColor(TextColor)

    Dim cb As PdfContentByte = Writer.DirectContent
    Dim Helvetica As BaseFont
    ' Both branches differ only in the embedding flag, which decides whether the font program is
    ' stored in the PDF.
    If Embedded = True Then
      Helvetica = BaseFont.CreateFont(Font, Encoding, True)
    Else
      Helvetica = BaseFont.CreateFont(Font, Encoding, False)
    End If
    ' Only the first point is converted; X2 and Y2 keep their -1 defaults and GetPDFPos skips
    ' them.
    GetPDFPos(Writer, X1, Y1)

    cb.BeginText()
    cb.SetFontAndSize(Helvetica, FontSize)
    cb.SetColorFill(PDFColor)
    ' Y1 is the text baseline. With ALIGN_LEFT the text starts at X1, with ALIGN_RIGHT it ends at
    ' X1, and with ALIGN_CENTER it is centred on X1; the rotation is 0.
    cb.ShowTextAligned(Alignment, sText, X1, Y1, 0)
    cb.EndText()

    Return True

  End Function

  ''' <summary>
  ''' Places a picture at the fixed position 120 mm from the left and 45 mm from the top, sized by
  ''' its aspect ratio so that it fits either an 80-point-high or a 200-point-wide box. Always
  ''' returns True.
  ''' </summary>
  Public Shared Function DrawLogo(ByRef Writer As PdfWriter, oImage As System.Drawing.Image) As Boolean

    Dim Width As Integer = oImage.Width
    Dim Height As Integer = oImage.Height
    ' Pictures narrower than 2.5:1 get a height of 80 points, wider ones a width of 200 points,
    ' and the other side is scaled to match. For example, 400x200 has a ratio of 2.0, giving
    ' 160x80, while 1000x200 has a ratio of 5.0, giving 200x40.
    If CDbl(Width) / CDbl(Height) < 2.5 Then
      Width = CInt((80 * Width) / Height)
      Height = 80
    Else
      Height = CInt((200 * Height) / Width)
      Width = 200
    End If
    ' RawFormat keeps a loaded JPEG as JPEG; ImageBytes writes every other format as PNG.
    Dim pdfImage As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ImageBytes(oImage, oImage.RawFormat))
    pdfImage.ScaleAbsolute(Width, Height)

    Dim cb As PdfContentByte = Writer.DirectContent

    Dim _X As Integer = 120
    Dim _Y As Integer = 45
    ' GetPDFPos writes the converted point values back into _X and _Y through its ByRef
    ' parameters.
    GetPDFPos(Writer, _X, _Y)

    ' SetAbsolutePosition places the image's lower-left corner, so the logo extends upward from
    ' the 45 mm line.
    pdfImage.SetAbsolutePosition(_X, _Y)
    cb.AddImage(pdfImage)

    Return True

  End Function

  ''' <summary>
  ''' Draws an axis-aligned rectangle between two opposite millimetre corners, filled and outlined
  ''' in one path, and always returns True. No line width is set here, so the outline uses whatever
  ''' width the direct content currently holds.
  ''' </summary>
  Public Shared Function DrawRect(ByRef Writer As PdfWriter, X1 As Single, Y1 As Single, X2 As Single, Y2 As Single, FillColor As Integer, LineColor As Integer) As Boolean

    If FillColor = Nothing Then FillColor = System.Drawing.Color.FromArgb(0, 0, 0).ToArgb
    If LineColor = Nothing Then LineColor = System.Drawing.Color.FromArgb(0, 0, 0).ToArgb

    Dim cb As PdfContentByte = Writer.DirectContent
    ' Both corners are converted, so X2 and Y2 must not be -1 or less; otherwise GetPDFPos leaves
    ' them unconverted.
    GetPDFPos(Writer, X1, Y1, X2, Y2)
    cb.SetColorStroke(New iTextSharp.text.BaseColor(LineColor))
    cb.SetColorFill(New iTextSharp.text.BaseColor(FillColor))
    cb.MoveTo(X1, Y1)
    cb.LineTo(X2, Y1)
    cb.LineTo(X2, Y2)
    cb.LineTo(X1, Y2)
    ' The four corners are visited in order and the path is closed, then filled with FillColor and
    ' stroked with LineColor in a single operator.
    cb.ClosePathFillStroke()

    Return True

  End Function

  ''' <summary>
  ''' Flows text into a rectangular column between two millimetre corners, wrapping lines as needed,
  ''' and returns how many lines ColumnText managed to place. Text that does not fit in the box is
  ''' not drawn, and the returned count reflects only the lines that were written.
  ''' </summary>
  Public Shared Function DrawTextBox(ByRef Writer As PdfWriter, sText As String,
                                     X1 As Single, Y1 As Single, X2 As Single, Y2 As Single,
                                     Optional Font As String = "Helvetica",
                                     Optional Alignment As Integer = Element.ALIGN_LEFT,
                                     Optional FontSize As Integer = 12,
                                     Optional TextColor As Integer = Nothing,
                                     Optional FontStyle As Enums.FontStyle = Enums.FontStyle.NORMAL,
                                     Optional FixedLeading As Single = 13,
                                     Optional MultipliedLeading As Single = Nothing) As Integer

    If TextColor = Nothing Then TextColor = System.Drawing.Color.FromArgb(0, 0, 0).ToArgb
    Dim PDFColor As BaseColor
    PDFColor = New BaseColor(TextColor)

    Dim cb As PdfContentByte = Writer.DirectContent
    ' After conversion, Y1 lies higher on the page than Y2 whenever Y1 was the smaller millimetre
    ' value, and ColumnText fills the column from the top downward.
    GetPDFPos(Writer, X1, Y1, X2, Y2)

    'templates vorbereiten
    Dim haupttemplate() As Single = {X1, Y1, X1, Y2}
    ' Each array holds one vertical edge as x,y,x,y; the left edge runs at X1 and the right edge
    ' at X2, both spanning Y1 to Y2.
    Dim zutemplate() As Single = {X2, Y1, X2, Y2}

    'Erstelle Phrase aus dem Text
    Dim ts As New Phrase(sText, FontFactory.GetFont(Font, FontSize, FontStyle))
    'Und passende Farbe natürlich
    ts.Font.Color = PDFColor

    'erstelle eine Columdefinition, die auf dem PDF Writer aufsetzt
    Dim ct As New ColumnText(cb)
    'Füge die Phrase zum Column Text hinzu
    ct.AddText(ts)
    'Legt die Ausrichtung fest
    ct.Alignment = Alignment
    'Fügt der Columndefinition den Platz hinzu
    ct.SetColumns(haupttemplate, zutemplate)
    ' The leading is FixedLeading plus MultipliedLeading times the font size. When
    ' MultipliedLeading is left as Nothing it is 0, so the default spacing is a fixed 13 points.
    ct.SetLeading(FixedLeading, MultipliedLeading)
    'führt den Text aus
    ct.Go()

    ' The value of ct.Go is ignored; the caller only learns the line count.
    Return ct.LinesWritten

  End Function

  ''' <summary>
  ''' Converts millimetre coordinates measured from the top-left corner into PDF points measured
  ''' from the bottom-left corner, in place through ByRef, and always returns True. X2 and Y2 are
  ''' optional, and any value of -1 or below means "not given" and is left untouched.
  ''' </summary>
  Public Shared Function GetPDFPos(ByRef Writer As PdfWriter, ByRef X1 As Single, ByRef Y1 As Single, Optional ByRef X2 As Single = -1, Optional ByRef Y2 As Single = -1) As Boolean

    Dim PageSize As iTextSharp.text.Rectangle = Writer.PageSize
    Dim Height As Double = PageSize.Height

    ' Millimetres become inches by dividing by 10 and then 2.54, and inches become points by
    ' multiplying by 72; for example, 25.4 mm gives 72 pt.
    X1 = X1 / 10 / 2.54
    X1 = CSng(X1 * 72)
    Y1 = Y1 / 10 / 2.54
    Y1 = CSng(Y1 * 72)

    ' Flipping against the page height turns a distance from the top into a PDF y value. On a page
    ' 842 pt high, 10 mm (about 28.35 pt) becomes about 813.65.
    Y1 = CSng(Height - Y1)

    ' X2 and Y2 are checked separately, so either can be converted without the other.
    If X2 > -1 Then
      X2 = X2 / 10 / 2.54
      X2 = CSng(X2 * 72)
    End If

    If Y2 > -1 Then
      Y2 = Y2 / 10 / 2.54
      Y2 = CSng(Y2 * 72)
      Y2 = CSng(Height - Y2)
    End If

    Return True

  End Function

  ''' <summary>
  ''' Adds a System.Drawing picture to the document at a millimetre point, always scaled to 185 x 86
  ''' points. Returns False for Nothing; otherwise it returns the result of Doc.Add.
  ''' </summary>
  Public Shared Function DrawImage(ByRef Doc As iTextSharp.text.Document, oImage As System.Drawing.Image, X1 As Single, Y1 As Single) As Boolean

    If oImage Is Nothing Then Return False

    ' Because the format passed is Bmp rather than JPEG, ImageBytes hands the picture to
    ' iTextSharp as PNG data.
    Dim logo As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ImageBytes(oImage, System.Drawing.Imaging.ImageFormat.Bmp))

    '-> horizontal/vertikal ausrichten
    logo.ScaleAbsolute(185, 86)
    ' This uses the document's page size rather than a writer's, but the conversion below matches
    ' GetPDFPos.
    Dim Height As Double = Doc.PageSize.Height

    X1 = X1 / 10 / 2.54
    X1 = CSng(X1 * 72)
    Y1 = Y1 / 10 / 2.54
    Y1 = CSng(Y1 * 72)

    Y1 = CSng(Height - Y1)

    ' The converted point becomes the image's lower-left corner, so the picture grows upward from
    ' Y1.
    logo.SetAbsolutePosition(X1, Y1)
    Return Doc.Add(logo)

  End Function

  ''' <summary>
  ''' Draws an iTextSharp image at a millimetre point that becomes its top-left corner. A positive
  ''' ScalePercent scales the image directly; otherwise the image is scaled to fit within MaxWidth x
  ''' MaxHeight millimetres while keeping its aspect ratio. Returns False only when Image is
  ''' Nothing.
  ''' </summary>
  Public Shared Function DrawImage(ByRef Writer As PdfWriter, Image As iTextSharp.text.Image, X1 As Single, Y1 As Single, Optional ScalePercent As Single = Nothing, Optional MaxWidth As Integer = Nothing, Optional MaxHeight As Integer = Nothing) As Boolean

    If Image Is Nothing Then Return False

    If ScalePercent > 0 Then
      Image.ScalePercent(ScalePercent)
      Dim Height As Double = Writer.PageSize.Height

      X1 = X1 / 10 / 2.54
      X1 = CSng(X1 * 72)
      Y1 = Y1 / 10 / 2.54
      Y1 = CSng(Y1 * 72)

      Y1 = CSng(Height - Y1)
      ' Subtracting the scaled height moves the lower-left anchor down, so the given point ends up
      ' at the image's top edge.
      Y1 = CSng(Y1 - Image.PlainHeight)
    Else
      ' The box limits are in millimetres and are converted to points, then to a percentage of the
      ' unscaled image size. For example, a 50 mm limit is about 141.7 pt, which on a 283.4 pt
      ' wide image gives 50%.
      Dim widthScale As Double = MaxWidth / 25.4 * 72
      Dim heightScale As Double = MaxHeight / 25.4 * 72
      widthScale = widthScale / Image.Width * 100
      heightScale = heightScale / Image.Height * 100
      ' The smaller of the two percentages is used, so the image fits both limits without being
      ' distorted.
      If heightScale < widthScale Then
        Image.ScalePercent(CSng(heightScale))
      Else
        Image.ScalePercent(CSng(widthScale))
      End If
      Dim Height As Double = Writer.PageSize.Height

      X1 = X1 / 10 / 2.54
      X1 = CSng(X1 * 72)
      Y1 = Y1 / 10 / 2.54
      Y1 = CSng(Y1 * 72)

      Y1 = CSng(Height - Y1)
      Y1 = CSng(Y1 - Image.PlainHeight)
    End If

    Dim cb As PdfContentByte = Writer.DirectContent

    Image.SetAbsolutePosition(X1, Y1)
    cb.AddImage(Image)

    Return True

  End Function

  ''' <summary>
  ''' Appends a paragraph to the document's normal text flow, so it is not placed at absolute
  ''' coordinates. The colour default and the mapping of Align match the other helpers. Always
  ''' returns True.
  ''' </summary>
  Public Shared Function AddPDFText(ByRef Doc As iTextSharp.text.Document,
                                    Text As String,
                                    Optional Align As System.Windows.Forms.HorizontalAlignment = Windows.Forms.HorizontalAlignment.Left,
                                    Optional SpacingAfter As Integer = 20,
                                    Optional Font As String = "Helvetica",
                                    Optional FontSize As Single = 12,
                                    Optional FontColor As Integer = Nothing,
                                    Optional FontStyle As Enums.FontStyle = Enums.FontStyle.NORMAL,
                                    Optional MultipliedLeading As Single = -1) As Boolean

    If FontColor = Nothing Then FontColor = System.Drawing.Color.FromArgb(0, 0, 0).ToArgb
    Dim PDFColor As BaseColor
    PDFColor = New BaseColor(FontColor)
    Dim _Font As iTextSharp.text.Font
    ' The FontStyle enum value is passed as iTextSharp's integer style argument.
    _Font = FontFactory.GetFont(Font, FontSize, FontStyle, PDFColor)
    Dim _Text As New Paragraph(Text, _Font)
    With _Text
      .SpacingAfter = SpacingAfter
      ' HorizontalAlignment has only Left, Center and Right, so one of the three cases always
      ' applies.
      Select Case Align
        Case System.Windows.Forms.HorizontalAlignment.Center
          .Alignment = Element.ALIGN_CENTER
        Case System.Windows.Forms.HorizontalAlignment.Left
          .Alignment = Element.ALIGN_LEFT
        Case System.Windows.Forms.HorizontalAlignment.Right
          .Alignment = Element.ALIGN_RIGHT
      End Select
      ' A value of -1 or less keeps the paragraph's default leading. Otherwise the fixed part is 0
      ' and the line spacing becomes MultipliedLeading times the font size.
      If MultipliedLeading > -1 Then .SetLeading(0, MultipliedLeading)
    End With

    Doc.Add(_Text)
    Return True

  End Function

  ''' <summary>
  ''' Returns an empty paragraph with its alignment, spacing after and proportional leading already
  ''' set. Text is added to it later, for example with AddParagraphText, and the caller adds it to
  ''' the document.
  ''' </summary>
  Public Shared Function CreateParagraph(Optional Align As System.Windows.Forms.HorizontalAlignment = Windows.Forms.HorizontalAlignment.Left, Optional SpacingAfter As Integer = 20, Optional MultipliedLeading As Single = 1.1) As iTextSharp.text.Paragraph

    Dim _Paragraph As New Paragraph
    With _Paragraph
      .SpacingAfter = SpacingAfter
      Select Case Align
        Case System.Windows.Forms.HorizontalAlignment.Center
          .Alignment = Element.ALIGN_CENTER
        Case System.Windows.Forms.HorizontalAlignment.Left
          .Alignment = Element.ALIGN_LEFT
        Case System.Windows.Forms.HorizontalAlignment.Right
          .Alignment = Element.ALIGN_RIGHT
      End Select
      ' A fixed leading of 0 makes the line spacing depend only on the font size; the default of
      ' 1.1 gives 13.2 points for 12-point text.
      .SetLeading(0, MultipliedLeading)
    End With
    Return _Paragraph

  End Function

  ''' <summary>
  ''' Builds an empty table cell with background, padding, spans, border and alignment; content and
  ''' adding it to a table are left to the caller, for example through AddPDFPTableCell.
  ''' </summary>
  Public Shared Function CreatePDFPTableCell(Optional BackgroundColor As Color = Nothing, Optional Align As System.Windows.Forms.HorizontalAlignment = Windows.Forms.HorizontalAlignment.Center, Optional VAlign As System.Windows.Forms.VisualStyles.VerticalAlignment = Windows.Forms.VisualStyles.VerticalAlignment.Center, Optional Padding As Integer = 0, Optional BorderWidth As Single = -1, Optional MultipliedLeading As Single = 1.1, Optional Colspan As Integer = 1, Optional Rowspan As Integer = 1) As iTextSharp.text.pdf.PdfPCell

    Dim _Cell As New PdfPCell
    Dim PDFColor As BaseColor
    ' An omitted Color is Color.Empty, whose ARGB value is 0, so the cell becomes white. Any other
    ' colour with ARGB 0 is also treated as white.
    If BackgroundColor.ToArgb = Nothing Then
      PDFColor = New BaseColor(Color.White)
    Else
      PDFColor = New BaseColor(BackgroundColor)
    End If

    With _Cell
      .Padding = Padding
      .BackgroundColor = PDFColor
      .SetLeading(0, MultipliedLeading)
      .Colspan = Colspan
      .Rowspan = Rowspan
      ' A BorderWidth of -1 or below keeps iTextSharp's default border width.
      If BorderWidth > -1 Then .BorderWidth = BorderWidth
      Select Case Align
        Case System.Windows.Forms.HorizontalAlignment.Center
          .HorizontalAlignment = Element.ALIGN_CENTER
        Case System.Windows.Forms.HorizontalAlignment.Left
          .HorizontalAlignment = Element.ALIGN_LEFT
        Case System.Windows.Forms.HorizontalAlignment.Right
          .HorizontalAlignment = Element.ALIGN_RIGHT
      End Select
      Select Case VAlign
        Case System.Windows.Forms.VisualStyles.VerticalAlignment.Bottom
          .VerticalAlignment = Element.ALIGN_BOTTOM
        Case System.Windows.Forms.VisualStyles.VerticalAlignment.Top
          .VerticalAlignment = Element.ALIGN_TOP
        Case System.Windows.Forms.VisualStyles.VerticalAlignment.Center
          .VerticalAlignment = Element.ALIGN_MIDDLE
      End Select
    End With

    Return _Cell

  End Function

  ''' <summary>
  ''' Appends an existing cell to the end of the table's current row.
  ''' </summary>
  Public Shared Sub AddPDFPTableCell(ByRef Table As PdfPTable, PDFPTableCell As iTextSharp.text.pdf.PdfPCell)

    Table.AddCell(PDFPTableCell)

  End Sub

  Public Shared Function AddParagraphText(ByRef Paragraph As Paragraph, Text As String, Optional Font As String = "Helvetica", Optional FontSize As Single = 12, Optional FontColor As Integer = Nothing, Optional FontStyle As Enums.FontStyle = Enums.FontStyle.NORMAL) As Boolean

    If FontColor = Nothing Then FontColor = System.Drawing.Color.FromArgb(0, 0, 0).ToArgb
    Dim PDFColor As BaseColor
    PDFColor = New BaseColor(FontColor)

    Dim _Font As iTextSharp.text.Font
    _Font = FontFactory.GetFont(Font, FontSize, FontStyle, PDFColor)
    Paragraph.Add(New Chunk(Text, _Font))
    Return True

  End Function

  ''' <summary>
  ''' Creates a text cell styled like CreatePDFPTableCell's cells and appends it to the table. When
  ''' HeaderRows is positive, it also sets how many leading rows repeat as the header on each page.
  ''' Always returns True.
  ''' </summary>
  Public Shared Function AddPDFPTableCellText(ByRef Table As PdfPTable, Text As String, _
                                    Optional Font As iTextSharp.text.Font = Nothing, Optional BackgroundColor As Color = Nothing, _
                                    Optional Align As System.Windows.Forms.HorizontalAlignment = Windows.Forms.HorizontalAlignment.Center, _
                                    Optional VAlign As System.Windows.Forms.VisualStyles.VerticalAlignment = Windows.Forms.VisualStyles.VerticalAlignment.Center, _
                                    Optional Padding As Integer = 0, Optional HeaderRows As Integer = 0, Optional BorderWidth As Single = -1, _
                                    Optional MultipliedLeading As Single = 1.1, _
                                    Optional Colspan As Integer = 1, Optional Rowspan As Integer = 1) As Boolean

    Dim PDFColor As BaseColor
    If BackgroundColor.ToArgb = Nothing Then
      PDFColor = New BaseColor(Color.White)
    Else
      PDFColor = New BaseColor(BackgroundColor)
    End If
    Dim _Cell As PdfPCell

    ' Without a font, the Phrase uses iTextSharp's default font.
    If Font IsNot Nothing Then
      _Cell = New PdfPCell(New Phrase(Text, Font))
    Else
      _Cell = New PdfPCell(New Phrase(Text))
    End If

    With _Cell
      .Padding = Padding
      .BackgroundColor = PDFColor
      .SetLeading(0, MultipliedLeading)
      .Colspan = Colspan
      .Rowspan = Rowspan
      If BorderWidth > -1 Then .BorderWidth = BorderWidth
      Select Case Align
        Case System.Windows.Forms.HorizontalAlignment.Center
          .HorizontalAlignment = Element.ALIGN_CENTER
        Case System.Windows.Forms.HorizontalAlignment.Left
          .HorizontalAlignment = Element.ALIGN_LEFT
        Case System.Windows.Forms.HorizontalAlignment.Right
          .HorizontalAlignment = Element.ALIGN_RIGHT
      End Select
      Select Case VAlign
        Case System.Windows.Forms.VisualStyles.VerticalAlignment.Bottom
          .VerticalAlignment = Element.ALIGN_BOTTOM
        Case System.Windows.Forms.VisualStyles.VerticalAlignment.Top
          .VerticalAlignment = Element.ALIGN_TOP
        Case System.Windows.Forms.VisualStyles.VerticalAlignment.Center
          .VerticalAlignment = Element.ALIGN_MIDDLE
      End Select
    End With
    Table.AddCell(_Cell)
    ' This sets a table-wide value, so calling again with the same number changes nothing, and 0
    ' leaves any earlier setting in place.
    If HeaderRows > 0 Then Table.HeaderRows = HeaderRows
    Return True

  End Function

  ''' <summary>
  ''' Same as AddPDFPTableCellText, except that each border side can be set on its own.
  ''' </summary>
  Public Shared Function AddPDFPTableCellTextEx(ByRef Table As PdfPTable, Text As String, _
                                      Optional Font As iTextSharp.text.Font = Nothing, Optional BackgroundColor As Color = Nothing, _
                                      Optional Align As System.Windows.Forms.HorizontalAlignment = Windows.Forms.HorizontalAlignment.Center, _
                                      Optional VAlign As System.Windows.Forms.VisualStyles.VerticalAlignment = Windows.Forms.VisualStyles.VerticalAlignment.Center, _
                                      Optional Padding As Integer = 0, Optional HeaderRows As Integer = 0, Optional BorderWidthLeft As Single = -1, _
                                      Optional BorderWidthTop As Single = -1, Optional BorderWidthRight As Single = -1, Optional BorderWidthBottom As Single = -1, _
                                      Optional MultipliedLeading As Single = 1.1, _
                                      Optional Colspan As Integer = 1, Optional Rowspan As Integer = 1) As Boolean
    Dim PDFColor As BaseColor
    If BackgroundColor.ToArgb = Nothing Then
      PDFColor = New BaseColor(Color.White)
    Else
      PDFColor = New BaseColor(BackgroundColor)
    End If
    Dim _Cell As PdfPCell

    If Font IsNot Nothing Then
      _Cell = New PdfPCell(New Phrase(Text, Font))
    Else
      _Cell = New PdfPCell(New Phrase(Text))
    End If

    With _Cell
      .Padding = Padding
      .BackgroundColor = PDFColor
      .SetLeading(0, MultipliedLeading)
      .Colspan = Colspan
      .Rowspan = Rowspan
      ' Each side is checked separately; -1 or less keeps that side's default width.
      If BorderWidthLeft > -1 Then .BorderWidthLeft = BorderWidthLeft
      If BorderWidthTop > -1 Then .BorderWidthTop = BorderWidthTop
      If BorderWidthRight > -1 Then .BorderWidthRight = BorderWidthRight
      If BorderWidthBottom > -1 Then .BorderWidthBottom = BorderWidthBottom
      Select Case Align
        Case System.Windows.Forms.HorizontalAlignment.Center
          .HorizontalAlignment = Element.ALIGN_CENTER
        Case System.Windows.Forms.HorizontalAlignment.Left
          .HorizontalAlignment = Element.ALIGN_LEFT
        Case System.Windows.Forms.HorizontalAlignment.Right
          .HorizontalAlignment = Element.ALIGN_RIGHT
      End Select
      Select Case VAlign
        Case System.Windows.Forms.VisualStyles.VerticalAlignment.Bottom
          .VerticalAlignment = Element.ALIGN_BOTTOM
        Case System.Windows.Forms.VisualStyles.VerticalAlignment.Top
          .VerticalAlignment = Element.ALIGN_TOP
        Case System.Windows.Forms.VisualStyles.VerticalAlignment.Center
          .VerticalAlignment = Element.ALIGN_MIDDLE
      End Select
    End With
    Table.AddCell(_Cell)
    If HeaderRows > 0 Then Table.HeaderRows = HeaderRows
    Return True

  End Function

  ''' <summary>
  ''' Creates a table with the given column count and default-cell formatting, or returns Nothing
  ''' when Columns is below 1, so callers must check before using the result.
  ''' </summary>
  Public Shared Function CreatePDFPTable(Columns As Integer, _
                               Optional WidthPercentage As Integer = 100, Optional HeaderWidths As Single() = Nothing, Optional BorderWidth As Single = 1, _
                               Optional DefaultAlign As System.Windows.Forms.HorizontalAlignment = Windows.Forms.HorizontalAlignment.Center, _
                               Optional DefaultVAlign As System.Windows.Forms.VisualStyles.VerticalAlignment = Windows.Forms.VisualStyles.VerticalAlignment.Center, _
                               Optional SpacingBefore As Integer = 0, Optional SpacingAfter As Integer = 0, _
                               Optional SplitRows As Boolean = True, Optional SplitLate As Boolean = True) As iTextSharp.text.pdf.PdfPTable
    If Columns < 1 Then Return Nothing
    Dim _Table As New PdfPTable(Columns)
    With _Table
      .WidthPercentage = WidthPercentage
      ' DefaultCell settings apply to cells that the table builds itself from text or phrases;
      ' PdfPCell objects passed to AddCell, as the helpers above do, keep their own settings.
      .DefaultCell.BorderWidth = BorderWidth
      .SpacingBefore = SpacingBefore
      .SpacingAfter = SpacingAfter
      .SplitRows = SplitRows
      .SplitLate = SplitLate
      ' HeaderWidths holds relative widths, one per column, so its length must equal Columns.
      If HeaderWidths IsNot Nothing Then
        .SetWidths(HeaderWidths)
      End If
      Select Case DefaultAlign
        Case System.Windows.Forms.HorizontalAlignment.Center
          .DefaultCell.HorizontalAlignment = Element.ALIGN_CENTER
        Case System.Windows.Forms.HorizontalAlignment.Left
          .DefaultCell.HorizontalAlignment = Element.ALIGN_LEFT
        Case System.Windows.Forms.HorizontalAlignment.Right
          .DefaultCell.HorizontalAlignment = Element.ALIGN_RIGHT
      End Select
      Select Case DefaultVAlign
        Case System.Windows.Forms.VisualStyles.VerticalAlignment.Bottom
          .DefaultCell.VerticalAlignment = Element.ALIGN_BOTTOM
        Case System.Windows.Forms.VisualStyles.VerticalAlignment.Top
          .DefaultCell.VerticalAlignment = Element.ALIGN_TOP
        Case System.Windows.Forms.VisualStyles.VerticalAlignment.Center
          .DefaultCell.VerticalAlignment = Element.ALIGN_MIDDLE
      End Select
      ' The default phrase is a single space.
      .DefaultCell.Phrase = New Phrase(" ")
      ' ElementComplete marks the table as fully built when it is added to the document.
      .ElementComplete = True
    End With

    Return _Table

  End Function

  ''' <summary>
  ''' Adds an image file as a block of up to four rows in a one-column table: an optional headline
  ''' with a spacer, the image, and an optional comment with a spacer. A small blank paragraph
  ''' follows the table. Returns False when the file does not exist or cannot be loaded, and True
  ''' otherwise.
  ''' </summary>
  Public Shared Function DrawImage(ByRef Doc As iTextSharp.text.Document, ByRef Writer As PdfWriter, ImagePath As String, Headline As String, HeadlineTextSize As Integer, HeadlineBackgroundColor As Color, Comment As String, CommentTextSize As Integer, Optional MaxPageHeightPercent As Integer = Nothing) As Boolean

    Dim Padding As Single = 0
    If File.Exists(ImagePath) = False Then Return False

    Dim pdfImage As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ImagePath)
    If pdfImage Is Nothing Then Return False

    Dim HeightPage As Double = Doc.PageSize.Height

    ' The width is rounded to whole inches, the border widths are added, and the result is
    ' converted back to points. On A4, 595 pt gives 8 inches and therefore 576 pt; the height of
    ' 842 pt gives 12 inches and therefore 864 pt.
    Dim _PageWidth As Integer = CInt(Doc.PageSize.Width)
    _PageWidth = CInt(_PageWidth / 72)
    _PageWidth = CInt(_PageWidth + Doc.PageSize.BorderWidthRight + Doc.PageSize.BorderWidthLeft)
    _PageWidth = _PageWidth * 72
    Dim _PageHeight As Integer = CInt(Doc.PageSize.Height)
    _PageHeight = CInt(_PageHeight / 72)
    _PageHeight = CInt(_PageHeight + Doc.PageSize.BorderWidthTop + Doc.PageSize.BorderWidthBottom)
    _PageHeight = _PageHeight * 72

    ' By default the image is sized to the computed page width, with its height following the same
    ' ratio.
    Dim pct As Double = _PageWidth / pdfImage.Width
    Dim _ImageHeight As Double = pdfImage.Height * pct

    Dim _ImageWidth As Double = _PageWidth


    'Bild darf nicht zu hoch sein
    If MaxPageHeightPercent > 0 Then
      ' The height cap applies only to portrait images. For example, with 50% and a page height of
      ' 864 pt, a tall image is limited to 432 pt, and its width shrinks by the same ratio.
      If pdfImage.Height > pdfImage.Width Then
        If _ImageHeight > _PageHeight * (MaxPageHeightPercent / 100) Then
          _ImageHeight = CDbl(_PageHeight) * (MaxPageHeightPercent / 100)
          pct = _ImageHeight / pdfImage.Height
          _ImageWidth = pdfImage.Width * pct
        End If
      End If
    End If

    ' ScaleToFit keeps the aspect ratio and fits the image inside the computed width and height.
    pdfImage.ScaleToFit(CSng(_ImageWidth), CSng(_ImageHeight))

    Dim Widths(0) As Single
    Widths.SetValue(100, 0)
    ' One full-width column with no default border; KeepTogether keeps headline, image and comment
    ' from being split across pages when they fit on one page.
    Dim Table = CreatePDFPTable(1, 100, Widths, 0, System.Windows.Forms.HorizontalAlignment.Center, System.Windows.Forms.VisualStyles.VerticalAlignment.Center, 0, 0, True, True)
    Table.KeepTogether = True
    If Headline <> "" Then
      ' The headline cell uses HeadlineBackgroundColor, a bold font, padding 5 and a border width
      ' of 1.
      AddPDFPTableCellText(Table, Headline, FontFactory.GetFont("Helvetica", HeadlineTextSize, iTextSharp.text.Font.BOLD), HeadlineBackgroundColor, System.Windows.Forms.HorizontalAlignment.Center, System.Windows.Forms.VisualStyles.VerticalAlignment.Center, CInt(Padding + 5), 0, 1, 1.1, 1, 1)
      ' A blank spacer with no border and a white background separates the headline from the
      ' image.
      AddPDFPTableCellText(Table, " ", FontFactory.GetFont("Helvetica", HeadlineTextSize, iTextSharp.text.Font.BOLD), Nothing, System.Windows.Forms.HorizontalAlignment.Center, System.Windows.Forms.VisualStyles.VerticalAlignment.Center, CInt(Padding), 0, 0, 1.1, 2, 1)
    End If
    ' The image cell has no border, so only the headline cell shows a frame.
    Dim _Cell = New PdfPCell(pdfImage)
    With _Cell
      .Border = 0
    End With
    Table.AddCell(_Cell)
    If Comment <> "" Then
      AddPDFPTableCellText(Table, Comment, FontFactory.GetFont("Helvetica", CommentTextSize, iTextSharp.text.Font.NORMAL), Nothing, System.Windows.Forms.HorizontalAlignment.Left, System.Windows.Forms.VisualStyles.VerticalAlignment.Center, CInt(Padding), 0, 0, 1.1, 1, 1)
      AddPDFPTableCellText(Table, " ", FontFactory.GetFont("Helvetica", CommentTextSize, iTextSharp.text.Font.BOLD), Nothing, System.Windows.Forms.HorizontalAlignment.Center, System.Windows.Forms.VisualStyles.VerticalAlignment.Center, CInt(Padding), 0, 0, 1.1, 1, 1)
    End If
    Doc.Add(Table)
    ' The 8-point blank paragraph with no spacing after adds a small gap below the table;
    ' FontColor 0 becomes black.
    AddPDFText(Doc, " ", System.Windows.Forms.HorizontalAlignment.Center, 0, "Helvetica", 8, 0, Enums.FontStyle.NORMAL, -1)

    Return True

  End Function

  ''' <summary>
  ''' Prints the company's details in five columns of 8-point text, all starting 272 mm from the top
  ''' of the page. Each column has a bold heading followed by rows 3 mm apart, and the function
  ''' always returns True.
  ''' </summary>
  Friend Shared Function DrawFirmaFooter(ByRef Writer As PdfWriter, ByVal Firma As NORNERIO.Standard.PDF.Firma) As Boolean

    Dim i As Integer
    Dim X As Integer

    ' X holds the vertical millimetre position passed as DrawText's Y1; the horizontal positions
    ' are the literal values 17, 45, 84, 119 and 157 mm.
    X = 272
    DrawText(Writer, "Firma:", 17, X, "Helvetica-Bold", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, Firma.Name, 17, X + 3, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, Firma.Adresse, 17, X + 6, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, Firma.PLZ & " " & Firma.Ort, 17, X + 9, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)

    DrawText(Writer, "Kontaktdaten:", 45, X, "Helvetica-Bold", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, "Telefon:", 45, X + 3, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, Firma.Telefon, 56, X + 3, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, "E-Mail:", 45, X + 6, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, Firma.eMail, 56, X + 6, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, "Internet", 45, X + 9, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, Firma.Webseite, 56, X + 9, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)

    DrawText(Writer, "Unternehmensdaten:", 84, X, "Helvetica-Bold", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, Firma.Registergericht, 84, X + 3, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, Firma.Registernummer, 84, X + 6, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, "USt ID-Nr.:", 84, X + 9, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, Firma.UmStID, 99, X + 9, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, "Steuer-Nr.:", 84, X + 12, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, Firma.SteuerNr, 99, X + 12, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)

    DrawText(Writer, "Geschäftsführer:", 119, X, "Helvetica-Bold", "Cp1252", Element.ALIGN_LEFT, False, 8)
    i = 3
    ' Each managing director gets its own row 3 mm below the previous one, so a long list extends
    ' further down the page.
    For Each Geschaeftsfuehrer As String In Firma.Geschaeftsfuehrer
      DrawText(Writer, Geschaeftsfuehrer, 119, X + i, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
      i = i + 3
    Next

    DrawText(Writer, "Bankverbindung:", 157, X, "Helvetica-Bold", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, "Bank:", 157, X + 3, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, Firma.Bank_Name, 166, X + 3, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, "BIC:", 157, X + 6, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, Firma.Bank_BIC, 166, X + 6, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    DrawText(Writer, "IBAN:", 157, X + 9, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)
    ' Spaces are removed from the IBAN before it is printed.
    DrawText(Writer, Firma.Bank_IBAN.Replace(" ", ""), 166, X + 9, "Helvetica", "Cp1252", Element.ALIGN_LEFT, False, 8)

    Return True

  End Function

  ''' <summary>
  ''' Builds the same coloured font as AddPDFText and AddParagraphText, ready to pass to the
  ''' table-cell helpers; a colour of 0 becomes black.
  ''' </summary>
  Public Shared Function GetFont(Optional Font As String = "Helvetica", Optional FontSize As Single = 12, Optional FontColor As Integer = Nothing, Optional FontStyle As Enums.FontStyle = Enums.FontStyle.NORMAL) As iTextSharp.text.Font

    If FontColor = Nothing Then FontColor = System.Drawing.Color.FromArgb(0, 0, 0).ToArgb
    Dim PDFColor As BaseColor
    PDFColor = New BaseColor(FontColor)
    Dim _Font As iTextSharp.text.Font
    _Font = FontFactory.GetFont(Font, FontSize, FontStyle, PDFColor)
    Return _Font

  End Function

  ''' <summary>
  ''' Returns the page count estimated from a PDF file's text, or -1 if the file is missing, does
  ''' not end in .pdf, or contains no numeric /Count entry.
  ''' </summary>
  Public Shared Function PDFPages(sFileName As String) As Integer

    If File.Exists(sFileName) Then
      Dim fiFile As New FileInfo(sFileName)
      ' The extension check ignores case, so a file ending in ".PDF" is read too.
      If String.Equals(fiFile.Extension, ".pdf", StringComparison.OrdinalIgnoreCase) Then
        Using oSR As New StreamReader(sFileName)
        Dim sLine As String
        Dim iPages As Integer = -1

        ' The file is read as plain text line by line. The largest "/Count" entry that yields a
        ' number is returned as the page count.
        While Not oSR.EndOfStream
          sLine = oSR.ReadLine()

          If sLine.Contains("/Count") Then
            Dim iPos As Integer = sLine.IndexOf("/Count")
            Dim iPos2 As Integer = sLine.IndexOf("/", iPos + 1)

            Dim iCount As String
            If iPos2 > -1 Then
              ' The value starts 7 characters after "/Count", which skips the key and one space,
              ' and ends before the next slash. For example, "/Type /Pages /Count 3 /Kids" yields
              ' "3 ".
              iCount = sLine.Substring(iPos + 7, Math.Max(iPos2 - iPos - 7, 0))
            Else
              iCount = sLine.Substring(Math.Min(iPos + 7, sLine.Length))
            End If
            ' Only a leading integer, optionally negative, is kept; anything else leaves an empty
            ' string, which the IsNumber check rejects.
            iCount = System.Text.RegularExpressions.Regex.Match(iCount, "^\s*-?\d+").Value
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(iCount) = True Then
              ' In a PDF page tree, the root node's /Count covers every page, so the maximum over
              ' all lines picks the total rather than a subtree's count.
              iPages = Math.Max(iPages, CInt(iCount))
            End If

          End If
        End While

        oSR.Close()
        Return iPages
        End Using
      Else
        Return -1
      End If
    Else
      Return -1
    End If

    Return -1

  End Function

  ''' <summary>
  ''' The picture as file bytes for iTextSharp, which reads PNG, JPEG, GIF and BMP data itself. A JPEG
  ''' stays JPEG; every other format (also in-memory bitmaps) is written as PNG.
  ''' </summary>
  Private Shared Function ImageBytes(oImage As System.Drawing.Image, Format As System.Drawing.Imaging.ImageFormat) As Byte()
    Using oStream As New MemoryStream
      ' Formats are compared by their Guid, so an image loaded from a JPEG file is recognised
      ' through its RawFormat; a Nothing format falls through to PNG.
      If Format IsNot Nothing AndAlso Format.Guid = System.Drawing.Imaging.ImageFormat.Jpeg.Guid Then
        oImage.Save(oStream, System.Drawing.Imaging.ImageFormat.Jpeg)
      Else
        oImage.Save(oStream, System.Drawing.Imaging.ImageFormat.Png)
      End If
      ' ToArray copies the whole stream content regardless of the current position, so no rewind
      ' is needed before returning.
      Return oStream.ToArray
    End Using
  End Function

End Class
