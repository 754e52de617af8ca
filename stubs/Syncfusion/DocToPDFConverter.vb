' Stand-in for Syncfusion DocIO's DocToPDFConverter (and the PdfPageBase its callers reach pages through), written from this repository's callers (002 report classes); it lays the Word document out on pages of the Syncfusion.Pdf stand-in.
Imports System.Drawing
Imports Syncfusion.DocIO
Imports Syncfusion.DocIO.DLS
Imports Syncfusion.Pdf
Imports Syncfusion.Pdf.Graphics

Namespace Syncfusion.DocToPDFConverter

    Public Class DocToPDFConverter

        ''' <summary>Lays every section out on A4 pages with its header and footer; the PDF's graphics work in page points.</summary>
        Public Function ConvertToPDF(Document As WordDocument) As PdfDocument
            If Document Is Nothing Then Throw New ArgumentNullException("Document")
            Dim Pdf As New PdfDocument
            Pdf.PageSettings.Margins.All = 0
            Dim Setzer As New DocLayout
            For Index As Integer = 0 To Document.Sections.Count - 1
                Dim Abschnitt As WSection = Document.Sections(Index)
                If Index = 0 OrElse Abschnitt.PageSetup.RestartPageNumbering Then Setzer.PageNumber = Abschnitt.PageSetup.PageStartingNumber - 1
                Pdf.PageSettings.Size = Abschnitt.PageSetup.PageSize
                Setzer.LayoutSection(Pdf, Abschnitt)
            Next
            If Pdf.Pages.Count = 0 Then Pdf.Pages.Add()
            Return Pdf
        End Function

        ''' <summary>Releases the converter after ConvertToPDF; the stand-in holds nothing to free.</summary>
        Public Sub Dispose()
        End Sub
    End Class

    ''' <summary>A slice of a page's height: one line of a paragraph or one table row.</summary>
    Friend NotInheritable Class Piece
        Friend Height As Single
        Friend IsPageBreak As Boolean
        Friend Draw As Action(Of PdfGraphics, Single, Single)
    End Class

    Friend NotInheritable Class Token
        Friend Const Text As Integer = 0, Picture As Integer = 1, Figure As Integer = 2, LineBreak As Integer = 3, PageBreak As Integer = 4
        Friend Kind As Integer
        Friend Value As String
        Friend Font As PdfFont
        Friend Image As WPicture
        Friend Shape As Shape
        Friend Width As Single
    End Class

    Friend Class DocLayout
        ''' <summary>
        ''' The header and footer always sit this fixed 36 points from the page edge, and the
        ''' section's own header and footer distances are never read. Syncfusion's converter places
        ''' them by the distances in the section's page setup.
        ''' </summary>
        Private Const HeaderDistance As Single = 36
        Friend PageNumber As Integer
        Private ReadOnly _Fonts As New Dictionary(Of String, PdfFont)
        Private ReadOnly _Bitmaps As New Dictionary(Of WPicture, PdfImage)
        ''' <summary>
        ''' All text is drawn with this one black brush, so each run's text colour is ignored.
        ''' Syncfusion's converter draws every run in its own colour.
        ''' </summary>
        Private ReadOnly _Black As New PdfSolidBrush(New PdfColor(Color.Black))

        ''' <summary>The body flows from page to page below the header and above the footer; a page break starts a new page.</summary>
        Friend Sub LayoutSection(Pdf As PdfDocument, Abschnitt As WSection)
            Dim Setup As WPageSetup = Abschnitt.PageSetup
            Dim Breite As Single = Setup.ClientWidth
            Dim Links As Single = Setup.Margins.Left
            Dim Hoehe As Single = Setup.PageSize.Height
            Dim Seite As PdfPage = Nothing
            Dim Oben As Single, Unten As Single, Y As Single
            Dim NeueSeite = Sub()
                                Seite = Pdf.Pages.Add()
                                PageNumber += 1
                                Dim Kopf As List(Of Piece) = Block(Abschnitt.HeadersFooters.Header.Items, Breite)
                                Dim Fuss As List(Of Piece) = Block(Abschnitt.HeadersFooters.Footer.Items, Breite)
                                Dim FussHoehe As Single = Fuss.Sum(Function(P) P.Height)
                                Dim KopfHoehe As Single = Kopf.Sum(Function(P) P.Height)
                                DrawPieces(Kopf, Seite.Graphics, Links, HeaderDistance)
                                DrawPieces(Fuss, Seite.Graphics, Links, Hoehe - HeaderDistance - FussHoehe)
                                Oben = Math.Max(Setup.Margins.Top, HeaderDistance + KopfHoehe)
                                Unten = Math.Min(Hoehe - Setup.Margins.Bottom, Hoehe - HeaderDistance - FussHoehe)
                                Y = Oben
                            End Sub
            NeueSeite()
            For Each Teil As Piece In Block(Abschnitt.Body.Items, Breite)
                If Teil.IsPageBreak Then
                    NeueSeite()
                    Continue For
                End If
                If Y + Teil.Height > Unten AndAlso Y > Oben Then NeueSeite()
                Teil.Draw(Seite.Graphics, Links, Y)
                Y += Teil.Height
            Next
        End Sub

        Private Shared Sub DrawPieces(Teile As List(Of Piece), Grafik As PdfGraphics, X As Single, Y As Single)
            For Each Teil As Piece In Teile
                If Teil.IsPageBreak Then Continue For
                Teil.Draw(Grafik, X, Y)
                Y += Teil.Height
            Next
        End Sub

        Private Function Block(Elemente As List(Of Object), Breite As Single) As List(Of Piece)
            Dim Ergebnis As New List(Of Piece)
            For Each Element As Object In Elemente
                If TypeOf Element Is WParagraph Then Ergebnis.AddRange(ParagraphPieces(DirectCast(Element, WParagraph), Breite))
                If TypeOf Element Is WTable Then Ergebnis.AddRange(TablePieces(DirectCast(Element, WTable)))
            Next
            Return Ergebnis
        End Function

        Private Function FontFor(Format As WCharacterFormat) As PdfFont
            Dim Name As String = If(Format.FontName, "").ToLowerInvariant
            ' Only the three PDF standard fonts are used. A font name containing "times", or
            ' "serif" without "sans", gives Times, one containing "courier" or "mono" gives
            ' Courier, and every other name gives Helvetica. Widths, line breaks and looks
            ' therefore differ from Syncfusion's converter, which renders with the document's own
            ' TrueType fonts.
            Dim Familie As PdfFontFamily = PdfFontFamily.Helvetica
            If Name.Contains("times") OrElse (Name.Contains("serif") AndAlso Not Name.Contains("sans")) Then Familie = PdfFontFamily.TimesRoman
            If Name.Contains("courier") OrElse Name.Contains("mono") Then Familie = PdfFontFamily.Courier
            Dim Stil As PdfFontStyle = PdfFontStyle.Regular
            If Format.Bold Then Stil = Stil Or PdfFontStyle.Bold
            If Format.Italic Then Stil = Stil Or PdfFontStyle.Italic
            If Format.Underline Then Stil = Stil Or PdfFontStyle.Underline
            Dim Groesse As Single = If(Format.FontSize > 0, Format.FontSize, 11)
            Dim Schluessel As String = Familie & "|" & Groesse & "|" & Stil
            Dim Schrift As PdfFont = Nothing
            If Not _Fonts.TryGetValue(Schluessel, Schrift) Then
                Schrift = New PdfStandardFont(Familie, Groesse, Stil)
                _Fonts.Add(Schluessel, Schrift)
            End If
            Return Schrift
        End Function

        Private Sub AddWords(Tokens As List(Of Token), Inhalt As String, Schrift As PdfFont)
            Dim Zeilen As String() = Inhalt.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbTab, "    ").Split(CChar(vbLf))
            For Index As Integer = 0 To Zeilen.Length - 1
                If Index > 0 Then Tokens.Add(New Token With {.Kind = Token.LineBreak})
                For Each Wort As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(Zeilen(Index), "[^ ]* *")
                    If Wort.Length = 0 Then Continue For
                    Tokens.Add(New Token With {.Kind = Token.Text, .Value = Wort.Value, .Font = Schrift, .Width = Schrift.Width(Wort.Value)})
                Next
            Next
        End Sub

        ''' <summary>Words fill lines up to the width; line and page breaks end a line; the last line always stands (the paragraph mark).</summary>
        Private Function ParagraphPieces(Absatz As WParagraph, Breite As Single) As List(Of Piece)
            Dim Tokens As New List(Of Token)
            For Each Element As Object In Absatz.Items
                If TypeOf Element Is WField Then
                    Dim Feld As WField = DirectCast(Element, WField)
                    AddWords(Tokens, If(Feld.Type = FieldType.FieldPage, PageNumber.ToString, Feld.Text), FontFor(Feld.CharacterFormat))
                ElseIf TypeOf Element Is WTextRange Then
                    Dim Bereich As WTextRange = DirectCast(Element, WTextRange)
                    AddWords(Tokens, Bereich.Text, FontFor(Bereich.CharacterFormat))
                ElseIf TypeOf Element Is Break Then
                    Tokens.Add(New Token With {.Kind = If(DirectCast(Element, Break).Type = BreakType.PageBreak, Token.PageBreak, Token.LineBreak)})
                ElseIf TypeOf Element Is WPicture Then
                    Dim Bild As WPicture = DirectCast(Element, WPicture)
                    Tokens.Add(New Token With {.Kind = Token.Picture, .Image = Bild, .Width = Bild.Width})
                ElseIf TypeOf Element Is Shape Then
                    Tokens.Add(New Token With {.Kind = Token.Figure, .Shape = DirectCast(Element, Shape)})
                End If
            Next

            Dim Ergebnis As New List(Of Piece)
            If Absatz.ParagraphFormat.BeforeSpacing > 0 Then Ergebnis.Add(New Piece With {.Height = Absatz.ParagraphFormat.BeforeSpacing, .Draw = Sub(G, X, Y) Return})
            Dim Marke As PdfFont = FontFor(Absatz.BreakCharacterFormat)
            Dim Zeile As New List(Of Token)
            Dim ZeilenBreite As Single = 0
            Dim Abschliessen = Sub()
                                   Ergebnis.Add(LinePiece(Zeile, Marke, Absatz.ParagraphFormat.HorizontalAlignment, Breite))
                                   Zeile = New List(Of Token)
                                   ZeilenBreite = 0
                               End Sub
            For Each Teil As Token In Tokens
                Select Case Teil.Kind
                    Case Token.LineBreak
                        Abschliessen()
                    Case Token.PageBreak
                        Abschliessen()
                        Ergebnis.Add(New Piece With {.IsPageBreak = True})
                    Case Else
                        Dim Noetig As Single = If(Teil.Kind = Token.Text, Teil.Font.Width(Teil.Value.TrimEnd), Teil.Width)
                        If Zeile.Any(Function(T) T.Width > 0) AndAlso ZeilenBreite + Noetig > Breite Then
                            Abschliessen()
                            If Teil.Kind = Token.Text AndAlso Teil.Value.Trim = "" Then Continue For
                        End If
                        Zeile.Add(Teil)
                        ZeilenBreite += Teil.Width
                End Select
            Next
            Abschliessen()
            Return Ergebnis
        End Function

        Private Function LinePiece(Zeile As List(Of Token), Marke As PdfFont, Ausrichtung As HorizontalAlignment, Breite As Single) As Piece
            Dim Oberlaenge As Single = 0, Unterlaenge As Single = 0
            Dim Inhalt As Boolean = False
            For Each Teil As Token In Zeile
                If Teil.Kind = Token.Text Then
                    Oberlaenge = Math.Max(Oberlaenge, Teil.Font.Ascent)
                    Unterlaenge = Math.Max(Unterlaenge, Teil.Font.Height - Teil.Font.Ascent)
                    Inhalt = True
                ElseIf Teil.Kind = Token.Picture Then
                    Oberlaenge = Math.Max(Oberlaenge, Teil.Image.Height)
                    Inhalt = True
                End If
            Next
            If Not Inhalt Then
                Oberlaenge = Marke.Ascent
                Unterlaenge = Marke.Height - Marke.Ascent
            End If
            Dim Belegt As Single = Zeile.Sum(Function(T) T.Width)
            Dim Letzter As Token = Zeile.LastOrDefault(Function(T) T.Kind = Token.Text OrElse T.Kind = Token.Picture)
            If Letzter IsNot Nothing AndAlso Letzter.Kind = Token.Text Then Belegt -= Letzter.Width - Letzter.Font.Width(Letzter.Value.TrimEnd)
            Dim Versatz As Single = 0
            ' Justified paragraphs fall through to left alignment, and paragraph indents are never
            ' applied. Syncfusion's converter honours both.
            If Ausrichtung = HorizontalAlignment.Center Then Versatz = (Breite - Belegt) / 2
            If Ausrichtung = HorizontalAlignment.Right Then Versatz = Breite - Belegt
            Dim Grundlinie As Single = Oberlaenge
            Return New Piece With {
                .Height = Oberlaenge + Unterlaenge,
                .Draw = Sub(G, X, Y)
                            Dim Links As Single = X + Versatz
                            For Each Teil As Token In Zeile
                                Select Case Teil.Kind
                                    Case Token.Text
                                        G.DrawString(Teil.Value, Teil.Font, _Black, Links, Y + Grundlinie - Teil.Font.Ascent)
                                    Case Token.Picture
                                        Dim Bitmap As PdfImage = BitmapFor(Teil.Image)
                                        If Bitmap IsNot Nothing Then G.DrawImage(Bitmap, Links, Y + Grundlinie - Teil.Image.Height, Teil.Image.Width, Teil.Image.Height)
                                    Case Token.Figure
                                        ' A shape is drawn from the left edge of its line, shifted
                                        ' down by its vertical position. It is an outline only: a
                                        ' straight line for a line shape and a rectangle for every
                                        ' other type. Syncfusion's converter renders the shape's
                                        ' real geometry, fill and horizontal position.
                                        DrawShape(G, Teil.Shape, X, Y + Teil.Shape.VerticalPosition)
                                End Select
                                Links += Teil.Width
                            Next
                        End Sub}
        End Function

        Private Function BitmapFor(Bild As WPicture) As PdfImage
            If Bild.Image Is Nothing Then Return Nothing
            Dim Ergebnis As PdfImage = Nothing
            If Not _Bitmaps.TryGetValue(Bild, Ergebnis) Then
                Ergebnis = New PdfBitmap(Bild.Image)
                _Bitmaps.Add(Bild, Ergebnis)
            End If
            Return Ergebnis
        End Function

        Private Shared Sub DrawShape(G As PdfGraphics, Form As Shape, X As Single, Y As Single)
            Dim Stift As New PdfPen(Form.LineFormat.Color, Form.LineFormat.Weight)
            If Form.Type = AutoShapeType.Line Then
                G.DrawLine(Stift, X, Y, X + Form.Width, Y + Form.Height)
            Else
                G.DrawRectangle(Stift, Nothing, X, Y, Form.Width, Form.Height)
            End If
        End Sub

        ''' <summary>One piece per row: cell widths as set (a merged cell spans its neighbours), height from the content or as the row demands.</summary>
        Private Function TablePieces(Tabelle As WTable) As List(Of Piece)
            Dim Ergebnis As New List(Of Piece)
            Dim Polster As Paddings = Tabelle.TableFormat.Paddings
            For Each Reihe As WTableRow In Tabelle.Rows
                Dim Zellen As New List(Of Tuple(Of WTableCell, Single, Single, List(Of Piece)))
                Dim Links As Single = 0
                Dim InhaltHoehe As Single = 0
                For Index As Integer = 0 To Reihe.Cells.Count - 1
                    Dim Zelle As WTableCell = Reihe.Cells(Index)
                    If Zelle.Span = 0 Then Continue For
                    Dim Breite As Single = 0
                    For Weiter As Integer = Index To Math.Min(Reihe.Cells.Count - 1, Index + Zelle.Span - 1)
                        Breite += Reihe.Cells(Weiter).Width
                    Next
                    Dim Innen As Single = Math.Max(1, Breite - Polster.Left - Polster.Right)
                    ' A cell always holds at least one (empty) paragraph.
                    Dim Inhalt As List(Of Piece) = If(Zelle.Items.Count = 0, ParagraphPieces(New WParagraph, Innen), Block(Zelle.Items, Innen))
                    InhaltHoehe = Math.Max(InhaltHoehe, Inhalt.Sum(Function(P) P.Height))
                    Zellen.Add(Tuple.Create(Zelle, Links, Breite, Inhalt))
                    Links += Breite
                Next
                Dim Hoehe As Single = InhaltHoehe + Polster.Top + Polster.Bottom
                If Reihe.HeightType = TableRowHeightType.Exactly Then Hoehe = Reihe.Height Else Hoehe = Math.Max(Hoehe, Reihe.Height)
                Dim Rahmen As Borders = Tabelle.TableFormat.Borders
                ' Each row becomes one piece that cannot be divided, so a row that does not fit in
                ' the space left moves whole to the next page and is never split. Syncfusion's
                ' converter lets a row break across pages when its row format allows it.
                Ergebnis.Add(New Piece With {
                    .Height = Hoehe,
                    .Draw = Sub(G, X, Y)
                                For Each Z In Zellen
                                    Dim Farbe As Color = Z.Item1.CellFormat.BackColor
                                    If Not Farbe.IsEmpty AndAlso Farbe.A > 0 Then G.DrawRectangle(Nothing, New PdfSolidBrush(New PdfColor(Farbe)), X + Z.Item2, Y, Z.Item3, Hoehe)
                                Next
                                For Each Z In Zellen
                                    DrawPieces(Z.Item4, G, X + Z.Item2 + Polster.Left, Y + Polster.Top)
                                Next
                                For Each Z In Zellen
                                    Dim Rand As Borders = If(Z.Item1.CellFormat.Borders.IsSet, Z.Item1.CellFormat.Borders, Rahmen)
                                    If Rand.BorderType = BorderStyle.None Then Continue For
                                    G.DrawRectangle(New PdfPen(Rand.Color, If(Rand.LineWidth > 0, Rand.LineWidth, 0.5F)), Nothing, X + Z.Item2, Y, Z.Item3, Hoehe)
                                Next
                            End Sub})
            Next
            Return Ergebnis
        End Function
    End Class

End Namespace

Namespace Syncfusion.Pdf

    ''' <summary>What the callers reach through a page of a converted document: its graphics.</summary>
    Public MustInherit Class PdfPageBase
        Public ReadOnly Property Graphics As PdfGraphics
            Get
                Return PageGraphics()
            End Get
        End Property

        Friend MustOverride Function PageGraphics() As PdfGraphics
    End Class

    Partial Public Class PdfPage
        Inherits PdfPageBase

        Friend Overrides Function PageGraphics() As PdfGraphics
            Return _Graphics
        End Function
    End Class

End Namespace
