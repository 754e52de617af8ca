' Lets older drawing code work in millimetres, integer ARGB colours, numeric alignment codes and
' free-form font names, and turns these into PdfDocument and canvas calls in points. Every public
' method first checks the document and returns False or 0 when it is Nothing. Private helpers
' convert colours, alignment codes and font descriptions, and all drawing methods share them. The
' text-box method uses PdfTextFlow to break the text into lines, then draws them baseline by
' baseline downward until the box bottom is reached.
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices

Namespace Engine
	''' <summary>
	''' Kompatibilitätsschicht für alten Zeichencode.
	''' Alle Parameter in MmUnit.
	''' </summary>
	Public NotInheritable Class PdfDrawFunctions
		''' <summary>
		''' The private constructor keeps the class from being created, so only its shared members
		''' are used.
		''' </summary>
		Private Sub New()
		End Sub

		''' <summary>
		''' Vorgabe-Zeilenabstand in Punkten.
		''' Entspricht 1,1-fache Zeilenhöhe bei 12pt Schriftgröße (Helvetica)
		''' </summary>
		Public Const DefaultLeading_pt = 13.0F

		Public Shared Function DrawLine(Document As PdfDocument, X1 As Single, Y1 As Single, X2 As Single, Y2 As Single, LineWidth As Single, LineColor As Integer) As Boolean
			If Document Is Nothing Then Return False
			Document.DrawLine(X1, Y1, X2, Y2, ZuFarbe(LineColor), LineWidth)
			Return True
		End Function

		Public Shared Function DrawRect(Document As PdfDocument, X1 As Single, Y1 As Single, X2 As Single, Y2 As Single, FillColor As Integer, LineColor As Integer) As Boolean
			If Document Is Nothing Then Return False
			' Sorting the corners lets callers pass any two opposite corners; X1=50, X2=10 gives
			' left 10 and width 40.
			Dim LeftMm As Double = Math.Min(X1, X2), TopMm As Double = Math.Min(Y1, Y2)
			Dim WidthMm As Double = Math.Abs(X2 - X1)
			Dim HeightMm As Double = Math.Abs(Y2 - Y1)
			' The border width is always 1.0, whatever the caller wants.
			Document.DrawRectangle(LeftMm, TopMm, WidthMm, HeightMm, ZuFarbe(LineColor), 1.0, ZuFarbe(FillColor))
			Return True
		End Function

		Public Shared Function DrawText(Document As PdfDocument, Text As String, X1 As Single, Y1 As Single, Optional Font As String = "Helvetica", Optional Encoding As String = "Cp1252", Optional Alignment As Integer = 0, Optional Embedded As Boolean = False, Optional FontSize As Integer = 12, Optional TextColor As Integer = 0) As Boolean
			If Document Is Nothing Then Return False
			' Empty or null text draws nothing but still counts as success.
			If String.IsNullOrEmpty(Text) Then Return True
			Document.CurrentCanvas.DrawStringAtBaseline(Text, ZuSchrift(Font, FontSize), ZuFarbe(TextColor), PdfUnit.MmToPt(X1), PdfUnit.MmToPt(Y1), ZuAusrichtung(Alignment))
			Return True
		End Function

		''' <summary>
		''' Returns the number of lines that fit and were drawn, or 0 when there is no document or
		''' no text.
		''' </summary>
		Public Shared Function DrawTextBox(Document As PdfDocument, Text As String, X1 As Single, Y1 As Single, X2 As Single, Y2 As Single, Optional Font As String = "Helvetica", Optional Alignment As Integer = 0, Optional FontSize As Integer = 12, Optional TextColor As Integer = 0, Optional FontStyle As Integer = 0, Optional FixedLeading As Single = DefaultLeading_pt, Optional MultipliedLeading As Single = Nothing, Optional HorizontalScaling As Integer = 100) As Integer
			If Document Is Nothing Then Return 0
			If String.IsNullOrEmpty(Text) Then Return 0
			Dim Schrift = ZuSchrift(Font, FontSize, FontStyle).WithHorizontalScaling(HorizontalScaling)
			Dim Ausrichtung = ZuAusrichtung(Alignment)
			Dim Farbe = ZuFarbe(TextColor)

			Dim LeftMm As Double = Math.Min(X1, X2), RightMm As Double = Math.Max(X1, X2), TopMm As Double = Math.Min(Y1, Y2), BottomMm As Double = Math.Max(Y1, Y2)
			Dim WidthMm As Double = RightMm - LeftMm
			' MultipliedLeading defaults to 0, so the leading is FixedLeading alone; with 13 and
			' 0.5 at size 12 it becomes 13 + 6 = 19 pt.
			Dim LeadingPt As Double = FixedLeading + MultipliedLeading * FontSize
			Dim DeltaYMm As Double = PdfUnit.PtToMm(LeadingPt)
			' The first baseline sits one leading below the top edge, not at the top edge itself.
			Dim CurrentYMm As Double = TopMm + DeltaYMm

			Dim Lines = PdfTextFlow.BreakIntoLines(Text, Schrift, WidthMm)
			Dim Result = 0
			Dim Canvas = Document.CurrentCanvas
			For Each Line In Lines
				' Lines whose baseline falls below the bottom are neither drawn nor counted, so a
				' result smaller than the line count means the text was cut off.
				If CurrentYMm > BottomMm Then Exit For
				' Empty lines still count and still move the baseline down, so they show as blank
				' lines.
				If Line.Length > 0 Then
					Dim Xmm As Double = LeftMm
					Select Case Ausrichtung
						Case PdfTextAlignment.Center
							' For centred text the anchor is the middle of the box, and the canvas
							' centres the string around it.
							Xmm = LeftMm + WidthMm / 2
						Case PdfTextAlignment.Right
							Xmm = RightMm
					End Select
					Canvas.DrawStringAtBaseline(Line, Schrift, Farbe, PdfUnit.MmToPt(Xmm), PdfUnit.MmToPt(CurrentYMm), Ausrichtung)
				End If
				Result += 1
				CurrentYMm += DeltaYMm
			Next
			Return Result
		End Function

		Private Shared Function ZuFarbe(Argb As Integer) As System.Drawing.Color
			' A value of 0, which is also the default text colour, becomes black.
			If Argb = 0 Then Return System.Drawing.Color.Black
			Dim Farbe = System.Drawing.Color.FromArgb(Argb)
			' A zero alpha is treated as fully opaque, so a plain RGB value such as &HFF0000 gives
			' solid red.
			If Farbe.A = 0 Then Farbe = System.Drawing.Color.FromArgb(255, Farbe.R, Farbe.G, Farbe.B)
			Return Farbe
		End Function

		Private Shared Function ZuAusrichtung(Alignment As Integer) As PdfTextAlignment
			Select Case Alignment
				Case 1 : Return PdfTextAlignment.Center
				Case 2 : Return PdfTextAlignment.Right
				' Unknown codes fall back to left alignment.
				Case Else : Return PdfTextAlignment.Left
			End Select
		End Function

		Private Shared Function ZuSchrift(Name As String, Size As Integer, Optional Style As Integer = 0) As PdfFont
			Dim N = (If(Name, "")).Trim().ToLowerInvariant()
			Dim Familie = PdfFontFamily.Helvetica
			' Courier is checked before Times, so a name containing both words picks Courier.
			If N.Contains("courier") Then
				Familie = PdfFontFamily.Courier
			ElseIf N.Contains("times") Then
				Familie = PdfFontFamily.Times
			End If
			' Bold and italic come from the name or from style bits 1 and 2, while underline comes
			' only from bit 4; Style 3 gives bold italic.
			Dim Fett = N.Contains("bold") OrElse (Style And 1) <> 0
			Dim Kursiv = N.Contains("oblique") OrElse N.Contains("italic") OrElse (Style And 2) <> 0
			Dim Unterstrichen = (Style And 4) <> 0
			Return New PdfFont(Familie, CSng(Size), Fett, Kursiv, Unterstrichen, False)
		End Function
	End Class
End Namespace
