Option Explicit On


Namespace Engine
''' <summary>
'''   Faltet einen langen Text in Zeilen, verteilt sie auf mehrere Seiten und berechnet
'''   dabei die Masse. Arbeitet gegen einen PdfPageContext und einen existierenden Font.
''' </summary>
Friend NotInheritable Class PdfTextFlow

   Private Sub New()
   End Sub

   ''' <summary>
   '''   Setzt einen Klartext in das aktuelle Dokument, beginnend bei der angegebenen Seite.
   '''   Ist AllowPageBreak gesetzt, wird automatisch auf die naechste Seite umgebrochen,
   '''   die bei Bedarf angelegt wird.
   ''' </summary>
   Public Shared Function Draw(Context As PdfPageContext, Text As String, Font As PdfFont,
                               Color As Drawing.Color,
                               StartPageIndex As Integer,
                               Left_mm As Double, Top_mm As Double, Width_mm As Double,
                               Alignment As PdfTextAlignment,
                               AllowPageBreak As Boolean) As PdfLayoutResult
      'Startposition
      Dim _PageIndex As Integer = StartPageIndex
      Dim _Y_mm As Double = Top_mm
      If String.IsNullOrEmpty(Text) Then Return New PdfLayoutResult(_PageIndex, Left_mm, Top_mm, 0, 0)

      Dim _LineHeight_mm As Double = PdfUnit.PtToMm(Font.LineHeight)
      Dim _Lines As List(Of String) = BreakIntoLines(Text, Font, Width_mm)
      Dim _MaxWidth_mm As Double = 0
      Dim _TextTop_mm As Double = _Y_mm
      Dim _IsFirstOnPage As Boolean = True

      For Each _Line As String In _Lines
         'eine neue Seite anlegen, falls die Zeile nicht mehr vollstaendig passt
         If AllowPageBreak AndAlso _Y_mm + _LineHeight_mm > Context.ClientBottom_mm Then
            ' Positions here are in mm from the page top; Y restarts at the top margin of the next
            ' page. Without AllowPageBreak lines run on past the bottom margin.
            _PageIndex += 1
            Context.EnsurePage(_PageIndex)
            _Y_mm = Context.MarginTop_mm
            _IsFirstOnPage = True
            _TextTop_mm = _Y_mm
         End If
         If _IsFirstOnPage Then
            _TextTop_mm = _Y_mm
            _IsFirstOnPage = False
         End If

         ' Empty lines draw nothing but still advance Y by one line height.
         If _Line.Length > 0 Then
            Dim _LineWidth_mm As Double = PdfUnit.PtToMm(Font.MeasureText(_Line))
            If _LineWidth_mm > _MaxWidth_mm Then _MaxWidth_mm = _LineWidth_mm
            Dim _X_mm As Double = Left_mm
            Select Case Alignment
               Case PdfTextAlignment.Center : _X_mm = Left_mm + (Width_mm - _LineWidth_mm) / 2
               Case PdfTextAlignment.Right : _X_mm = Left_mm + Width_mm - _LineWidth_mm
            End Select
            Context.CanvasFor(_PageIndex).DrawString(_Line, Font, Color, PdfUnit.MmToPt(_X_mm), PdfUnit.MmToPt(_Y_mm))
         End If
         _Y_mm += _LineHeight_mm
      Next

      ' The height counts only from the text top on the last page used, so after a page break it
      ' covers just that page's part.
      Return New PdfLayoutResult(_PageIndex, Left_mm, _TextTop_mm, _MaxWidth_mm, _Y_mm - _TextTop_mm)
   End Function

   ''' <summary>Berechnet die Hoehe des umgebrochenen Textes in mm, ohne zu zeichnen.</summary>
   Public Shared Function MeasureHeight(Text As String, Font As PdfFont, Width_mm As Double) As Double
      If String.IsNullOrEmpty(Text) Then Return 0
      Dim _Lines As List(Of String) = BreakIntoLines(Text, Font, Width_mm)
      ' Ignores page breaks, so it equals Draw's height only when all lines fit on one page.
      Return _Lines.Count * PdfUnit.PtToMm(Font.LineHeight)
   End Function

   ''' <summary>Bricht den Text in Zeilen um, die in die angegebene Breite passen.</summary>
   Public Shared Function BreakIntoLines(Text As String, Font As PdfFont, Width_mm As Double) As List(Of String)
      Dim _Result As New List(Of String)
      Dim _Width_pt As Double = PdfUnit.MmToPt(Width_mm)
      ' CRLF and lone CR become LF first, so each line ending splits once and blank lines survive
      ' as empty entries.
      Dim _Sections As String() = Text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(vbLf)
      For Each _Section As String In _Sections
         If _Section.Length = 0 Then
            _Result.Add("")
            Continue For
         End If
         ' Zero or negative width turns wrapping off; each section becomes one line.
         If _Width_pt <= 0 Then
            _Result.Add(_Section.TrimEnd())
            Continue For
         End If
         Dim _Remaining As String = _Section
         Do While _Remaining.Length > 0
            Dim _Fit As Integer = FitLength(_Remaining, Font, _Width_pt)
            If _Fit >= _Remaining.Length Then
               _Result.Add(_Remaining.TrimEnd())
               Exit Do
            End If
            Dim _Break As Integer = WordBoundary(_Remaining, _Fit)
            _Result.Add(_Remaining.Substring(0, _Break).TrimEnd())
            ' Leading spaces of the continuation are dropped and trailing spaces of the finished
            ' line trimmed.
            _Remaining = _Remaining.Substring(_Break).TrimStart()
         Loop
      Next
      If _Result.Count = 0 Then _Result.Add("")
      Return _Result
   End Function

   ''' <summary>Berechnet, wie viele Zeichen des Textes in die Breite passen.</summary>
   Private Shared Function FitLength(Text As String, Font As PdfFont, Width_pt As Double) As Integer
      Dim _Accumulated As Double = 0
      ' Glyph widths are in thousandths of the font size, scaled by horizontal scaling in percent,
      ' e.g. 500 at 10 pt and 100 % gives 5 pt.
      Dim _Scale As Double = Font.Size / 1000 * Font.HorizontalScaling / 100
      For iChar As Integer = 0 To Text.Length - 1
         _Accumulated += Font.WidthOf(Text(iChar)) * _Scale
         ' Returns the index of the first overflowing character, which equals how many fit; 0 when
         ' the first character alone is too wide.
         If _Accumulated > Width_pt Then Return iChar
      Next
      Return Text.Length
   End Function

   ''' <summary>
   '''   Sucht ab der Position rueckwaerts die letzte Wortgrenze (Leerzeichen oder Bindestrich).
   '''   Ohne Wortgrenze wird an der Position selbst getrennt.
   ''' </summary>
   Private Shared Function WordBoundary(Text As String, Position As Integer) As Integer
      If Position >= Text.Length Then Return Text.Length
      ' Breaks after a space or hyphen, e.g. "well-known" splits into "well-" and "known"; a
      ' hyphen that is the last fitting character is passed over.
      If Position > 0 AndAlso Text(Position) = " "c Then Return Position
      For iChar As Integer = Position To 1 Step -1
         Dim zeichen As Char = Text(iChar - 1)
         If zeichen = " "c Then Return iChar
         If zeichen = "-"c AndAlso iChar < Position Then Return iChar
      Next
      ' Without a boundary the text is cut at Position, at least one character, so BreakIntoLines
      ' always advances.
      Return Math.Max(1, Position)
   End Function

End Class
End Namespace
