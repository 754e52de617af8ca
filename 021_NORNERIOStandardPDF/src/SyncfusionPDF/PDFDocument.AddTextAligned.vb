' Draws a line of text centred or right-aligned within the page width, and hands left or no
' alignment over to AddText.
Imports Syncfusion.Pdf
Imports Syncfusion.Pdf.Graphics

Namespace SyncfusionPDF
' AddText with a horizontal alignment across the page width, for 002 clsPDFMaps' header lines.
Partial Public Class PDFDocument

  Public Enum eTextAlignment As Integer
    None = 0
    Left = 1
    Center = 2
    Right = 3
  End Enum

  Public Sub AddTextAligned(Text As String, oFont As Graphics.PdfFont, oColor As Drawing.Color, AddBeforePosX As Integer, AddBeforePosY As Integer, Alignment As eTextAlignment)
    If Alignment = eTextAlignment.None OrElse Alignment = eTextAlignment.Left Then
      Me.AddText(Text, oFont, oColor, AddBeforePosX, AddBeforePosY)
      Return
    End If
    If Me._Doc Is Nothing OrElse Me._Doc.Pages Is Nothing Then Me.SetNewDocument()
    If Me._Doc.Pages.Count = 0 Then Exit Sub
    ' The text is trimmed and drawn without a pen. Right maps to right alignment, and every other
    ' value reaching this line maps to centre.
    Dim oText As New Graphics.PdfTextElement(Text.Trim, oFont, Nothing, New PdfSolidBrush(New PdfColor(oColor)), New Graphics.PdfStringFormat(If(Alignment = eTextAlignment.Right, Graphics.PdfTextAlignment.Right, Graphics.PdfTextAlignment.Center)))
    Dim layoutFormat As New Graphics.PdfLayoutFormat With {.Break = Graphics.PdfLayoutBreakType.FitPage, .Layout = Graphics.PdfLayoutType.Paginate}
    ' The layout width runs from AddBeforePosX to the right edge, so alignment applies only to
    ' that area. Paginate can continue the text onto a further page.
    Dim oResult As Graphics.PdfLayoutResult = oText.Draw(Me._Page, New Drawing.PointF(AddBeforePosX, Me._PosY + AddBeforePosY), Me._Page.GetClientSize().Width - AddBeforePosX, layoutFormat)
    Me._Page = oResult.Page
    ' The page the text ended on becomes current, with Y 10 points below the text and X at its
    ' right edge.
    Me._PosY = CInt(oResult.Bounds.Bottom + 10)
    Me._PosX = CInt(oResult.Bounds.Right)
  End Sub

End Class
End Namespace
