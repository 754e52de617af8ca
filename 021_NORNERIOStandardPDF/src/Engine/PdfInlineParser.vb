' Turns lightly marked-up text into a list of runs, each holding plain text and a font built from
' the base font through WithStyle with the current bold, italic and underline flags. Parse scans
' the text character by character and collects plain text in a buffer. Every recognized tag or
' line break first flushes that buffer into a run through SchliesseStueck, so each run keeps the
' style that was active while its characters were read. The style flags are plain on/off switches,
' not a stack, so a closing tag always switches its style off.
Option Explicit On
Imports System.Text


Namespace Engine
''' <summary>
'''   Ein einzelnes Stueck Inline-Text mit einheitlichem Schnitt.
'''   Ein Zeilenwechsel (&lt;br/&gt; in der Quelle) wird als eigenes Element ohne Text abgelegt.
''' </summary>
Friend NotInheritable Class PdfInlineRun
   Public Property Text As String = ""
   Public Property Font As PdfFont
   Public Property IsLineBreak As Boolean = False
End Class

''' <summary>
'''   Zerlegt einen Text mit einfachem Markup in Textbausteine mit passendem
'''   Schnitt (&lt;b&gt;, &lt;i&gt;, &lt;u&gt;, &lt;br/&gt;). Geschachtelte Markierungen
'''   wie &lt;b&gt;&lt;i&gt;x&lt;/i&gt;&lt;/b&gt; werden unterstuetzt.
''' </summary>
Friend NotInheritable Class PdfInlineParser

   Private Sub New()
   End Sub

   ''' <summary>
   ''' Lowercasing first makes the tag match case-insensitive; only opening tags and the two compact
   ''' break spellings are looked for here.
   ''' </summary>
   Public Shared Function HasMarkup(Text As String) As Boolean
      If String.IsNullOrEmpty(Text) Then Return False
      Dim _Lower As String = Text.ToLowerInvariant()
      Return _Lower.Contains("<b>") OrElse _Lower.Contains("<i>") OrElse
             _Lower.Contains("<u>") OrElse _Lower.Contains("<br/>") OrElse
             _Lower.Contains("<br>")
   End Function

   Public Shared Function Parse(Text As String, BaseFont As PdfFont) As List(Of PdfInlineRun)
      Dim Stuecke As New List(Of PdfInlineRun)
      ' Empty text or a missing base font gives an empty list rather than a single empty run.
      If String.IsNullOrEmpty(Text) OrElse BaseFont Is Nothing Then Return Stuecke
      Dim Fett As Boolean = False
      Dim Kursiv As Boolean = False
      Dim Unterstrichen As Boolean = False
      Dim Puffer As New StringBuilder()
      Dim Index As Integer = 0
      While Index < Text.Length
         Dim c As Char = Text(Index)
         If c <> "<"c Then
            'Zeichen aus Nutzdaten
            If c = vbLf Then
               'ein Zeilenwechsel (0x0A) im Text gilt als Umbruch
               SchliesseStueck(Stuecke, Puffer, BaseFont, Fett, Kursiv, Unterstrichen)
               Stuecke.Add(New PdfInlineRun() With {.IsLineBreak = True})
            ElseIf c <> vbCr Then
               Puffer.Append(c)
            End If
            Index += 1
            Continue While
         End If
         Dim SchlussIndex As Integer = Text.IndexOf(">"c, Index)
         ' With no ">" anywhere after this point, the "<" is kept as text and scanning goes on
         ' with the next character.
         If SchlussIndex < 0 Then
            'einzelnes "<" ohne Schlussmarke gilt als Klartext
            Puffer.Append("<"c)
            Index += 1
            Continue While
         End If
         ' The tag includes both angle brackets; e.g. "<B>" at index 3 with ">" at 5 gives
         ' Substring(3, 3) = "<B>", which is lowercased to "<b>".
         Dim Tag As String = Text.Substring(Index, SchlussIndex - Index + 1)
         Dim LowerTag As String = Tag.ToLowerInvariant()
         Dim Erkannt As Boolean = True
         Select Case LowerTag
            Case "<b>"
               SchliesseStueck(Stuecke, Puffer, BaseFont, Fett, Kursiv, Unterstrichen)
               Fett = True
            Case "</b>"
               SchliesseStueck(Stuecke, Puffer, BaseFont, Fett, Kursiv, Unterstrichen)
               Fett = False
            Case "<i>"
               SchliesseStueck(Stuecke, Puffer, BaseFont, Fett, Kursiv, Unterstrichen)
               Kursiv = True
            Case "</i>"
               SchliesseStueck(Stuecke, Puffer, BaseFont, Fett, Kursiv, Unterstrichen)
               Kursiv = False
            Case "<u>"
               SchliesseStueck(Stuecke, Puffer, BaseFont, Fett, Kursiv, Unterstrichen)
               Unterstrichen = True
            Case "</u>"
               SchliesseStueck(Stuecke, Puffer, BaseFont, Fett, Kursiv, Unterstrichen)
               Unterstrichen = False
            Case "<br/>", "<br>", "<br />"
               SchliesseStueck(Stuecke, Puffer, BaseFont, Fett, Kursiv, Unterstrichen)
               Stuecke.Add(New PdfInlineRun() With {.IsLineBreak = True})
            Case Else
               Erkannt = False
         End Select
         ' For an unknown tag such as "<span>", only the "<" is taken here and scanning resumes
         ' one character later, so the rest of the tag passes through as ordinary text.
         If Not Erkannt Then
            'unbekanntes Tag als Klartext stehenlassen
            Puffer.Append("<"c)
            Index += 1
         Else
            Index = SchlussIndex + 1
         End If
      End While
      ' Flushes the remaining text with the final flags; a tag that is never closed stays in
      ' effect to the end.
      SchliesseStueck(Stuecke, Puffer, BaseFont, Fett, Kursiv, Unterstrichen)
      Return Stuecke
   End Function

   Private Shared Sub SchliesseStueck(Stuecke As List(Of PdfInlineRun),
                                      Puffer As StringBuilder,
                                      BaseFont As PdfFont,
                                      Fett As Boolean, Kursiv As Boolean, Unterstrichen As Boolean)
      ' An empty buffer adds nothing, so adjacent tags such as "</b><i>" produce no empty runs.
      If Puffer.Length = 0 Then Return
      Stuecke.Add(New PdfInlineRun() With {
         .Text = Puffer.ToString(),
         .Font = BaseFont.WithStyle(Fett, Kursiv, Unterstrichen)
      })
      Puffer.Clear()
   End Sub

End Class
End Namespace
