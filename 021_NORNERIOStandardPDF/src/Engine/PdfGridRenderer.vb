' Lays out a grid of header and body rows across one or more canvases, measuring each row before
' drawing it. Draw keeps a running Y, measured from the top of the current page. For each row it
' checks whether that row, or its KeepWithNext block, still fits in ClientHeight. If it does not,
' Draw advances PageIndex, calls EnsurePage and restarts at Y 0, optionally redrawing the headers.
' Measuring (ZeilenHoehe) and drawing (ZeichneZeile) resolve width, padding and font through the
' same helpers, so reserved and drawn heights agree. EnsurePage must leave a canvas at the new
' index, because Canvases(PageIndex) is read right after it.
Imports NORNERIO.Standard.PDF.Engine

Namespace Engine
    ''' <summary>
    ''' Zeichnet ein <see cref="PdfGrid"/> samt <see cref="PdfGridCell"/>.
    ''' Die Breite einer Zelle ist die <em>Spaltensumme</em> der überspannten Spalten.
    ''' Die Höhe einer Zeile ergibt sich aus dem höchsten Zellinhalt plus den
    ''' <em>Innenabständen</em> (Zelle, sonst <see cref="PdfGrid.Style"/>); die
    ''' <em>Ausrichtung</em> kommt aus der <see cref="PdfStringFormat"/> der Zelle
    ''' (Fallback das <see cref="PdfGridCellStyle"/>, sonst linksbündig).
    ''' <em>Inhalt</em> ist mehrzeiliger umbrochener Text
    ''' (<see cref="PdfTextFlow.BreakIntoLines"/>) <em>und/oder</em> ein eingebettetes Bild.
    ''' </summary>
    ''' <remarks>
    ''' Den Seitenumbruch je Zeile bestimmen <see cref="PdfGridRow.KeepWithNext"/>
    ''' und <see cref="PdfGrid.RepeatHeader"/>.
    ''' </remarks>
    Friend NotInheritable Class PdfGridRenderer

        ''' <summary>
        ''' The private constructor keeps the class from being instantiated; every member is Shared.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Returns the Y just below the last drawn row, relative to the top of the page that
        ''' PageIndex points to when the call ends. PageIndex is ByRef so the caller learns which
        ''' page the grid ended on.
        ''' </summary>
        Public Shared Function Draw(Grid As PdfGrid, Canvases As List(Of PdfCanvas), EnsurePage As Action(Of Integer), ToAbsoluteX As Func(Of Double, Double), ToAbsoluteY As Func(Of Double, Double), ClientHeight As Double, ByRef PageIndex As Integer, Left As Double, Top As Double, Optional EmbedImage As Func(Of System.Drawing.Image, PdfImage) = Nothing) As Double
            Dim aktuellY As Double = Top

            For Each kopfZeile As PdfGridRow In Grid.Headers
                Dim kopfHoehe As Double = ZeilenHoehe(Grid, kopfZeile)
                ' The aktuellY > 0 guard means a header taller than a whole page is drawn on the
                ' fresh page anyway, rather than breaking before it and leaving a blank page.
                If aktuellY + kopfHoehe > ClientHeight AndAlso aktuellY > 0 Then
                    PageIndex += 1
                    EnsurePage(PageIndex)
                    aktuellY = 0
                End If
                ZeichneZeile(Grid, kopfZeile, Canvases(PageIndex), ToAbsoluteX, ToAbsoluteY, Left, aktuellY, kopfHoehe, EmbedImage)
                aktuellY += kopfHoehe
            Next

            For index As Integer = 0 To Grid.Rows.Count - 1
                Dim zeile As PdfGridRow = Grid.Rows(index)
                Dim hoehe As Double = ZeilenHoehe(Grid, zeile)
                ' The break test uses the height of the whole KeepWithNext chain starting here, so
                ' tied rows move to the next page together. Each row in the chain repeats the test
                ' with its own remaining block. For heights 10, 12 and 8, where only the first two
                ' keep with next, row 0 tests 30 and row 1 tests 20.
                Dim blockHoeheWert As Double = BlockHoehe(Grid, index)
                If aktuellY + blockHoeheWert > ClientHeight AndAlso aktuellY > 0 Then
                    PageIndex += 1
                    EnsurePage(PageIndex)
                    aktuellY = 0
                    ' Repeated headers go at Y 0 of the new page and the body row follows below
                    ' them; their height is not part of the fit test above.
                    If Grid.RepeatHeader Then
                        For Each kopfZeile As PdfGridRow In Grid.Headers
                            Dim kopfHoehe As Double = ZeilenHoehe(Grid, kopfZeile)
                            ZeichneZeile(Grid, kopfZeile, Canvases(PageIndex), ToAbsoluteX, ToAbsoluteY, Left, aktuellY, kopfHoehe, EmbedImage)
                            aktuellY += kopfHoehe
                        Next
                    End If
                End If
                ZeichneZeile(Grid, zeile, Canvases(PageIndex), ToAbsoluteX, ToAbsoluteY, Left, aktuellY, hoehe, EmbedImage)
                aktuellY += hoehe
            Next

            ' This is the page-relative Y, not an absolute coordinate; the caller converts it if
            ' needed.
            Return aktuellY
        End Function

        ''' <summary>
        ''' Sums row heights from Index up to and including the first row whose KeepWithNext is
        ''' False. If every remaining row keeps with next, the sum runs to the last row.
        ''' </summary>
        Private Shared Function BlockHoehe(Grid As PdfGrid, Index As Integer) As Double
            Dim summe As Double = 0
            For zeilenIndex As Integer = Index To Grid.Rows.Count - 1
                summe += ZeilenHoehe(Grid, Grid.Rows(zeilenIndex))
                If Not Grid.Rows(zeilenIndex).KeepWithNext Then
                    Exit For
                End If
            Next
            Return summe
        End Function

        ''' <summary>
        ''' A cell font overrides the grid font. When neither exists the result is Nothing, and that
        ''' cell's text is then neither measured nor drawn.
        ''' </summary>
        Private Shared Function SchriftFuer(Grid As PdfGrid, Zelle As PdfGridCell) As PdfFont
            If Zelle.Style IsNot Nothing AndAlso Zelle.Style.Font IsNot Nothing Then
                Return Zelle.Style.Font
            ElseIf Grid.Style IsNot Nothing Then
                Return Grid.Style.Font
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Precedence is: a cell padding marked IstGesetzt, then a grid padding marked IstGesetzt,
        ''' then an unmarked cell padding, then an unmarked grid padding, then a new PdfPaddings. So
        ''' a marked grid padding beats an unmarked cell padding.
        ''' </summary>
        Private Shared Function PolsterFuer(Grid As PdfGrid, Zelle As PdfGridCell) As PdfPaddings
            If Zelle.Style IsNot Nothing AndAlso Zelle.Style.CellPadding IsNot Nothing AndAlso Zelle.Style.CellPadding.IstGesetzt Then
                Return Zelle.Style.CellPadding
            ElseIf Grid.Style IsNot Nothing AndAlso Grid.Style.CellPadding IsNot Nothing AndAlso Grid.Style.CellPadding.IstGesetzt Then
                Return Grid.Style.CellPadding
            ElseIf Zelle.Style IsNot Nothing AndAlso Zelle.Style.CellPadding IsNot Nothing Then
                Return Zelle.Style.CellPadding
            ElseIf Grid.Style IsNot Nothing AndAlso Grid.Style.CellPadding IsNot Nothing Then
                Return Grid.Style.CellPadding
            Else
                Return New PdfPaddings()
            End If
        End Function

        ''' <summary>
        ''' The cell's StringFormat wins over its style; there is no grid-level alignment fallback.
        ''' </summary>
        Private Shared Function AusrichtungFuer(Zelle As PdfGridCell) As PdfTextAlignment
            If Zelle.StringFormat IsNot Nothing Then
                Return Zelle.StringFormat.Alignment
            ElseIf Zelle.Style IsNot Nothing Then
                Return Zelle.Style.Alignment
            Else
                Return PdfTextAlignment.Left
            End If
        End Function

        ''' <summary>
        ''' spalte indexes both Cells and Columns and jumps by the span. A cell spanning two columns
        ''' at index 0 means Cells(1) is never read, so Cells needs one entry per column, including
        ''' the spanned ones.
        ''' </summary>
        Private Shared Function ZeilenHoehe(Grid As PdfGrid, Zeile As PdfGridRow) As Double
            Dim maxHoehe As Double = 0
            Dim spalte As Integer = 0
            While spalte < Zeile.Cells.Count
                Dim zelle As PdfGridCell = Zeile.Cells(spalte)
                ' A ColumnSpan of zero or less counts as one column.
                Dim spannweite As Integer = Math.Max(1, zelle.ColumnSpan)
                Dim breite As Double = SpaltenBreite(Grid, spalte, spannweite)
                Dim polster As PdfPaddings = PolsterFuer(Grid, zelle)
                Dim schrift As PdfFont = SchriftFuer(Grid, zelle)
                ' The inner width is clamped to at least 1, so text breaking and image scaling
                ' never receive a zero or negative width.
                Dim innen As Double = Math.Max(1.0, breite - polster.Left - polster.Right)
                Dim hoehe As Double = polster.Top + polster.Bottom
                If schrift IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(zelle.Value) Then
                    If PdfInlineParser.HasMarkup(zelle.Value) Then
                        hoehe += PdfRichTextFlow.MeasureInWidth(zelle.Value, schrift, innen)
                    Else
                        ' The grid works in points while BreakIntoLines takes millimetres, hence
                        ' PtToMm; the height is the line count times the font's LineHeight.
                        hoehe += PdfTextFlow.BreakIntoLines(zelle.Value, schrift, PdfUnit.PtToMm(innen)).Count * schrift.LineHeight
                    End If
                End If
                If zelle.Image IsNot Nothing Then
                    Dim bildBreite As Double = 0
                    Dim bildHoehe As Double = 0
                    BildMasse(zelle, innen, bildBreite, bildHoehe)
                    hoehe += bildHoehe
                End If
                If hoehe > maxHoehe Then maxHoehe = hoehe
                spalte += spannweite
            End While
            ' For a tallest cell of 14, RowExtra 2 and MinHeight 20, the result is 20; with
            ' MinHeight 0 it would be 16. The floor of 1 keeps empty rows from collapsing.
            Return Math.Max(Math.Max(maxHoehe + Grid.RowExtra, Zeile.MinHeight), 1.0)
        End Function

        ''' <summary>
        ''' Both outputs stay 0 when there is no image or its pixel size is not positive; callers
        ''' treat 0 as nothing to place.
        ''' </summary>
        Private Shared Sub BildMasse(Zelle As PdfGridCell, Innen As Double, ByRef Breite As Double, ByRef Hoehe As Double)
            Breite = 0
            Hoehe = 0
            If Zelle.Image Is Nothing Then Return
            ' Pixel sizes are scaled by 0.75 to give the natural size used when no explicit size
            ' is set.
            Dim natBreite As Double = Zelle.Image.Width * 0.75
            Dim natHoehe As Double = Zelle.Image.Height * 0.75
            If natBreite <= 0 OrElse natHoehe <= 0 Then Return
            Breite = If(Zelle.ImageWidth > 0, Zelle.ImageWidth, natBreite)
            ' An explicit ImageHeight is kept as is; otherwise the height follows the aspect ratio
            ' of the chosen width. A 200x100 pixel image with no explicit size gives 150 by 75.
            Hoehe = If(Zelle.ImageHeight > 0, Zelle.ImageHeight, Breite * natHoehe / natBreite)
            ' Images wider than the inner width are scaled down proportionally, explicit height
            ' included. The 150 by 75 image in a cell with inner width 100 becomes 100 by 50.
            If Breite > Innen Then
                Hoehe = Hoehe * Innen / Breite
                Breite = Innen
            End If
        End Sub

        ''' <summary>
        ''' The end index is clamped to the last column, so a span past the grid's edge sums only
        ''' existing columns. For widths 50, 60 and 70, column 1 with span 5 gives 130; a start past
        ''' the last column gives 0.
        ''' </summary>
        Private Shared Function SpaltenBreite(Grid As PdfGrid, Spalte As Integer, Spannweite As Integer) As Double
            Dim summe As Double = 0
            Dim bis As Integer = Math.Min(Spalte + Spannweite - 1, Grid.Columns.Count - 1)
            For index As Integer = Spalte To bis
                summe += Grid.Columns(index).Width
            Next
            Return summe
        End Function

        ''' <summary>
        ''' Paints each cell in order: background, borders, text, then image, so text and image lie
        ''' on top of the fill. x advances by each cell's summed width.
        ''' </summary>
        Private Shared Sub ZeichneZeile(Grid As PdfGrid, Zeile As PdfGridRow, Flaeche As PdfCanvas, ToAbsoluteX As Func(Of Double, Double), ToAbsoluteY As Func(Of Double, Double), Left As Double, Y As Double, Hoehe As Double, EmbedImage As Func(Of System.Drawing.Image, PdfImage))
            Dim x As Double = Left
            Dim spalte As Integer = 0
            While spalte < Zeile.Cells.Count
                Dim zelle As PdfGridCell = Zeile.Cells(spalte)
                Dim spannweite As Integer = Math.Max(1, zelle.ColumnSpan)
                Dim breite As Double = SpaltenBreite(Grid, spalte, spannweite)
                Dim stil As PdfGridCellStyle = zelle.Style
                Dim schrift As PdfFont = SchriftFuer(Grid, zelle)
                Dim polster As PdfPaddings = PolsterFuer(Grid, zelle)
                ' The background is only filled when its alpha is above 0; the rectangle uses a
                ' transparent outline of width 0.
                If stil IsNot Nothing AndAlso stil.BackColor.A > 0 Then
                    Flaeche.DrawRectangle(ToAbsoluteX(x), ToAbsoluteY(Y), breite, Hoehe, System.Drawing.Color.Transparent, 0.0, stil.BackColor)
                End If
                If stil IsNot Nothing AndAlso stil.Borders IsNot Nothing Then
                    ZeichneRaender(Flaeche, ToAbsoluteX, ToAbsoluteY, stil.Borders, x, Y, breite, Hoehe)
                End If
                Dim ausrichtung As PdfTextAlignment = AusrichtungFuer(zelle)
                Dim innen As Double = Math.Max(1.0, breite - polster.Left - polster.Right)
                ' textY starts below the top padding and moves down with each drawn line; the
                ' image is placed at the final textY, below any text.
                Dim textY As Double = Y + polster.Top
                If schrift IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(zelle.Value) Then
                    ' The cell style's TextColor is used whenever a cell style exists; otherwise
                    ' the grid style's color, else black.
                    Dim farbe As System.Drawing.Color = If(stil IsNot Nothing, stil.TextColor, If(Grid.Style IsNot Nothing, Grid.Style.TextColor, System.Drawing.Color.Black))
                    If PdfInlineParser.HasMarkup(zelle.Value) Then
                        ' DrawInWidth returns the Y after the rich text, which then positions the
                        ' image.
                        textY = PdfRichTextFlow.DrawInWidth(zelle.Value, schrift, farbe, Flaeche, ToAbsoluteX, ToAbsoluteY, x + polster.Left, textY, innen, ausrichtung)
                    Else
                        For Each zeilenText As String In PdfTextFlow.BreakIntoLines(zelle.Value, schrift, PdfUnit.PtToMm(innen))
                            ' Empty lines draw nothing but still advance by LineHeight, matching
                            ' the line count used in ZeilenHoehe.
                            If zeilenText.Length > 0 Then
                                Dim textBreite As Double = schrift.MeasureText(zeilenText)
                                Dim textX As Double = x + polster.Left
                                Select Case ausrichtung
                                    Case PdfTextAlignment.Center
                                        ' Centering uses the full cell width and ignores padding,
                                        ' while right alignment subtracts the right padding. With
                                        ' width 100, text 40 and right padding 5, center gives
                                        ' x+30 and right gives x+55.
                                        textX = x + (breite - textBreite) / 2.0
                                    Case PdfTextAlignment.Right
                                        textX = x + breite - polster.Right - textBreite
                                End Select
                                Flaeche.DrawString(zeilenText, schrift, farbe, ToAbsoluteX(textX), ToAbsoluteY(textY))
                            End If
                            textY += schrift.LineHeight
                        Next
                    End If
                End If
                ' Without EmbedImage the image height is still reserved by ZeilenHoehe, so the
                ' space stays empty.
                If zelle.Image IsNot Nothing AndAlso EmbedImage IsNot Nothing Then
                    Dim bildBreite As Double = 0
                    Dim bildHoehe As Double = 0
                    BildMasse(zelle, innen, bildBreite, bildHoehe)
                    If bildBreite > 0 AndAlso bildHoehe > 0 Then
                        ' EmbedImage is called for each drawn cell image, including every redraw
                        ' of a repeated header.
                        Dim bild As PdfImage = EmbedImage(zelle.Image)
                        If bild IsNot Nothing Then
                            Dim bildX As Double = x + polster.Left
                            Select Case ausrichtung
                                Case PdfTextAlignment.Center
                                    bildX = x + (breite - bildBreite) / 2.0
                                Case PdfTextAlignment.Right
                                    bildX = x + breite - polster.Right - bildBreite
                            End Select
                            Flaeche.DrawImage(bild, ToAbsoluteX(bildX), ToAbsoluteY(textY), bildBreite, bildHoehe)
                        End If
                    End If
                End If
                x += breite
                spalte += spannweite
            End While
        End Sub

        ''' <summary>
        ''' Each visible edge is drawn separately along the cell rectangle, so neighbouring cells
        ''' that both define a shared edge draw that line twice.
        ''' </summary>
        Private Shared Sub ZeichneRaender(Flaeche As PdfCanvas, ToAbsoluteX As Func(Of Double, Double), ToAbsoluteY As Func(Of Double, Double), Raender As PdfGridBorders, X As Double, Y As Double, Breite As Double, Hoehe As Double)
            If Raender.Top IsNot Nothing AndAlso Raender.Top.IsVisible Then
                Flaeche.DrawLine(ToAbsoluteX(X), ToAbsoluteY(Y), ToAbsoluteX(X + Breite), ToAbsoluteY(Y), Raender.Top.Color, Raender.Top.Width)
            End If
            If Raender.Bottom IsNot Nothing AndAlso Raender.Bottom.IsVisible Then
                Flaeche.DrawLine(ToAbsoluteX(X), ToAbsoluteY(Y + Hoehe), ToAbsoluteX(X + Breite), ToAbsoluteY(Y + Hoehe), Raender.Bottom.Color, Raender.Bottom.Width)
            End If
            If Raender.Left IsNot Nothing AndAlso Raender.Left.IsVisible Then
                Flaeche.DrawLine(ToAbsoluteX(X), ToAbsoluteY(Y), ToAbsoluteX(X), ToAbsoluteY(Y + Hoehe), Raender.Left.Color, Raender.Left.Width)
            End If
            If Raender.Right IsNot Nothing AndAlso Raender.Right.IsVisible Then
                Flaeche.DrawLine(ToAbsoluteX(X + Breite), ToAbsoluteY(Y), ToAbsoluteX(X + Breite), ToAbsoluteY(Y + Hoehe), Raender.Right.Color, Raender.Right.Width)
            End If
        End Sub

    End Class
End Namespace
