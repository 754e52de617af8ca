' Lays out marked-up text word by word. ZerlegeInWoerter runs PdfInlineParser and splits each run
' at spaces into Wort items, each measured in its own styled font, plus markers for line breaks.
' Draw fills lines greedily and places each one through SetzeZeile, which moves to the next page
' via the EnsurePage callback and the shared Canvases list when a line would cross ClientHeight,
' and passes the page number back to the caller by reference. MeasureInWidth and DrawInWidth
' instead wrap all words up front with BrichUm and stay on one canvas, with DrawInWidth adding
' alignment. Positions are relative and become absolute through the ToAbsoluteX/ToAbsoluteY
' callbacks.
Option Explicit On
Imports System.Text


Namespace Engine
''' <summary>
'''   Setzt Inline-Text mit Markup, Wortumbruch und seitenuebergreifendem Zeilenlayout.
''' </summary>
Friend NotInheritable Class PdfRichTextFlow

   ''' <summary>
   ''' Either a word with its trailing space attached, or a break marker with no text and no font;
   ''' Breite is the width measured in the word's own font.
   ''' </summary>
   Private NotInheritable Class Wort
      Public Property Text As String = ""
      Public Property Font As PdfFont
      Public Property IstZeilenwechsel As Boolean = False
      Public Property Breite As Double = 0
   End Class

   Private Sub New()
   End Sub

   ''' <summary>
   '''   Setzt Inline-Text ab der angegebenen Position. Bricht den Text innerhalb der Breite um
   '''   und legt fehlende Seiten bei Bedarf an.
   '''   Gibt die Y-Position nach der letzten Zeile zurueck.
   ''' </summary>
   Public Shared Function Draw(Text As String, BaseFont As PdfFont, Color As Drawing.Color,
                               Canvases As List(Of PdfCanvas),
                               EnsurePage As Action(Of Integer),
                               ToAbsoluteX As Func(Of Double, Double),
                               ToAbsoluteY As Func(Of Double, Double),
                               ClientHeight As Double,
                               ByRef PageIndex As Integer,
                               Left As Double, Top As Double, Width As Double) As Double
      'zerlegt in Woerter und Zeilenwechsel
      Dim _Woerter As List(Of Wort) = ZerlegeInWoerter(Text, BaseFont)
      ' With no words, Top is returned and PageIndex stays unchanged.
      If _Woerter.Count = 0 Then Return Top
      Dim _Y As Double = Top
      Dim _Zeile As New List(Of Wort)()
      Dim _ZeileBreite As Double = 0
      For Each _Wort As Wort In _Woerter
         ' A break places the current line even when it is empty; an empty line gets the fallback
         ' height of 12, so "a<br/><br/>b" leaves a 12-point gap.
         If _Wort.IstZeilenwechsel Then
            'Zeilenwechsel: die aktuelle Zeile setzen
            _Y = SetzeZeile(_Zeile, Canvases, EnsurePage, ToAbsoluteX, ToAbsoluteY, ClientHeight, PageIndex, Left, _Y, Color)
            _Zeile.Clear()
            _ZeileBreite = 0
            Continue For
         End If
         ' The first word of a line is always accepted, so an overlong word overflows the width
         ' instead of looping; e.g. Width 100, line width 70 and a word of 40 give 110 > 100, so
         ' the line is set and the word starts the next one.
         If _Zeile.Count > 0 AndAlso _ZeileBreite + _Wort.Breite > Width Then
            'es passt nicht mehr: neue Zeile
            _Y = SetzeZeile(_Zeile, Canvases, EnsurePage, ToAbsoluteX, ToAbsoluteY, ClientHeight, PageIndex, Left, _Y, Color)
            _Zeile.Clear()
            _ZeileBreite = 0
            'die neue Zeile nicht mit Leerraum beginnen
            If _Wort.Text.Trim() = "" Then Continue For
         End If
         _Zeile.Add(_Wort)
         _ZeileBreite += _Wort.Breite
      Next
      If _Zeile.Count > 0 Then _Y = SetzeZeile(_Zeile, Canvases, EnsurePage, ToAbsoluteX, ToAbsoluteY, ClientHeight, PageIndex, Left, _Y, Color)
      Return _Y
   End Function

   ''' <summary>
   '''   Berechnet die Hoehe von Inline-Text mit Wortumbruch bei der angegebenen Breite.
   '''   Beruecksichtigt auch Zeilenwechsel.
   ''' </summary>
   Public Shared Function MeasureInWidth(Text As String, BaseFont As PdfFont, Width As Double) As Double
      Dim _MaxY As Double = 0
      ' Line heights come from BrichUm's lines, which follow the same wrap rules as Draw's loop
      ' but without any page break.
      For Each _Zeile As List(Of Wort) In BrichUm(ZerlegeInWoerter(Text, BaseFont), Width)
         _MaxY += HoeheDerZeile(_Zeile)
      Next
      Return _MaxY
   End Function

   ''' <summary>
   '''   Zeichnet Inline-Text mit Wortumbruch und Ausrichtung in einem
   '''   vorgegebenen Feld einer Zeichenflaeche. Gibt die Y-Position nach der letzten Zeile zurueck.
   ''' </summary>
   Public Shared Function DrawInWidth(Text As String, BaseFont As PdfFont, Color As Drawing.Color,
                                      Flaeche As PdfCanvas,
                                      ToAbsoluteX As Func(Of Double, Double), ToAbsoluteY As Func(Of Double, Double),
                                      Left As Double, Top As Double, Width As Double,
                                      Alignment As PdfTextAlignment) As Double
      Dim _Y As Double = Top
      For Each _Zeile As List(Of Wort) In BrichUm(ZerlegeInWoerter(Text, BaseFont), Width)
         Dim _Breite As Double = 0
         For Each _Wort As Wort In _Zeile
            _Breite += _Wort.Breite
         Next
         Dim _X As Double = Left
         Select Case Alignment
            ' The line width includes the trailing space of its last word; e.g. Width 200 and a
            ' line of 150 give X = Left + 25 when centred and Left + 50 when right-aligned.
            Case PdfTextAlignment.Center : _X = Left + (Width - _Breite) / 2
            Case PdfTextAlignment.Right : _X = Left + Width - _Breite
         End Select
         For Each _Wort As Wort In _Zeile
            If _Wort.Text.Length > 0 Then Flaeche.DrawString(_Wort.Text, _Wort.Font, Color, ToAbsoluteX(_X), ToAbsoluteY(_Y))
            _X += _Wort.Breite
         Next
         ' Y keeps growing past the field; nothing here starts a new page.
         _Y += HoeheDerZeile(_Zeile)
      Next
      Return _Y
   End Function

#Region "Wortumbruch-Helfer"

   Private Shared Function BrichUm(Woerter As List(Of Wort), Width As Double) As List(Of List(Of Wort))
      Dim _Zeilen As New List(Of List(Of Wort))()
      Dim _Zeile As New List(Of Wort)()
      Dim _ZeileBreite As Double = 0
      For Each _Wort As Wort In Woerter
         If _Wort.IstZeilenwechsel Then
            ' On a break the current line is stored even when empty, so two breaks in a row give
            ' an empty line.
            _Zeilen.Add(_Zeile)
            _Zeile = New List(Of Wort)()
            _ZeileBreite = 0
            Continue For
         End If
         If _Zeile.Count > 0 AndAlso _ZeileBreite + _Wort.Breite > Width Then
            _Zeilen.Add(_Zeile)
            _Zeile = New List(Of Wort)()
            _ZeileBreite = 0
            If _Wort.Text.Trim() = "" Then Continue For
         End If
         _Zeile.Add(_Wort)
         _ZeileBreite += _Wort.Breite
      Next
      ' A trailing empty line is not stored, so text ending in a break adds no extra line.
      If _Zeile.Count > 0 Then _Zeilen.Add(_Zeile)
      Return _Zeilen
   End Function

   Private Shared Function HoeheDerZeile(Zeile As List(Of Wort)) As Double
      Dim _Hoehe As Double = 0
      For Each _Wort As Wort In Zeile
         ' The null check skips break markers, which carry no font.
         If _Wort.Font IsNot Nothing AndAlso _Wort.Font.LineHeight > _Hoehe Then
            _Hoehe = _Wort.Font.LineHeight
         End If
      Next
      If _Hoehe <= 0 Then _Hoehe = 12
      Return _Hoehe
   End Function

   ''' <summary>Setzt eine bereits umgebrochene Zeile und gibt die Y-Position danach zurueck.</summary>
   Private Shared Function SetzeZeile(Zeile As List(Of Wort),
                                      Canvases As List(Of PdfCanvas),
                                      EnsurePage As Action(Of Integer),
                                      ToAbsoluteX As Func(Of Double, Double), ToAbsoluteY As Func(Of Double, Double),
                                      ClientHeight As Double, ByRef PageIndex As Integer,
                                      Left As Double, Y As Double, Color As Drawing.Color) As Double
      Dim _LineHeight As Double = 0
      For Each _Wort As Wort In Zeile
         ' No null check is needed here, because Draw adds only text words to a line.
         If _Wort.Font.LineHeight > _LineHeight Then _LineHeight = _Wort.Font.LineHeight
      Next
      If _LineHeight <= 0 Then _LineHeight = 12
      'umbrechen, wenn die Zeile in der Hoehe nicht mehr passt
      If Y + _LineHeight > ClientHeight AndAlso Y > 0 Then
         PageIndex += 1
         EnsurePage(PageIndex)
         Y = 0
      End If
      'Woerter nacheinander in X setzen
      Dim _X As Double = Left
      For Each _Wort As Wort In Zeile
         ' Indexing Canvases only works because EnsurePage has added the new page's canvas to this
         ' same list.
         If _Wort.Text.Length > 0 Then Canvases(PageIndex).DrawString(_Wort.Text, _Wort.Font, Color, ToAbsoluteX(_X), ToAbsoluteY(Y))
         _X += _Wort.Breite
      Next
      Return Y + _LineHeight
   End Function

#End Region

   ''' <summary>Zerlegt markierten Text in Woerter und Zeilenwechsel.</summary>
   Private Shared Function ZerlegeInWoerter(Text As String, BaseFont As PdfFont) As List(Of Wort)
      Dim _Woerter As New List(Of Wort)()
      For Each _Run As PdfInlineRun In PdfInlineParser.Parse(Text, BaseFont)
         If _Run.IsLineBreak Then
            _Woerter.Add(New Wort() With {.IstZeilenwechsel = True})
            Continue For
         End If
         'Text an Leerzeichen in Woerter schneiden
         Dim _Puffer As New StringBuilder()
         ' The space stays with the word before it, so "ab cd" becomes "ab " and "cd", and each
         ' extra space in a row becomes a word of its own.
         For Each zeichen As Char In _Run.Text
            _Puffer.Append(zeichen)
            If zeichen = " "c Then
               _Woerter.Add(MacheWort(_Puffer.ToString(), _Run.Font))
               _Puffer.Clear()
            End If
         Next
         If _Puffer.Length > 0 Then _Woerter.Add(MacheWort(_Puffer.ToString(), _Run.Font))
      Next
      Return _Woerter
   End Function

   ''' <summary>Legt ein Wort an, das in seinem eigenen Font gemessen wird.</summary>
   Private Shared Function MacheWort(Text As String, Font As PdfFont) As Wort
      ' The width includes any trailing space, which is what the line-width sums in Draw and
      ' BrichUm add up.
      Return New Wort() With {
         .Text = Text,
         .Font = Font,
         .Breite = Font.MeasureText(Text)
      }
   End Function

End Class
End Namespace
