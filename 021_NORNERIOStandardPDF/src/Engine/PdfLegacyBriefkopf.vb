Namespace Engine
''' <summary>
''' Briefkopf der alten VisualPDF-Schnittstelle.
''' Hält Absenderzeile, Firmenlogo, Anschrift des Empfängers,
''' Betreff, Ort/Datum und die jeweiligen Fonts.
''' </summary>
Public NotInheritable Class PdfLegacyBriefkopf

	''' <summary>
	''' Each font and the address get their own new instance by default. Changing one font therefore
	''' does not change the others.
	''' </summary>
	Public Property AbsenderFont() As PdfLegacyFont = New PdfLegacyFont
	Public Property AbsenderText() As String = ""

	Public Property Logo() As System.Drawing.Image = Nothing
	Public Property LogoPosX() As Integer = 0
	Public Property LogoPosY() As Integer = 0
	Public Property LogoWidth() As Integer = 0
	Public Property LogoHeight() As Integer = 0

	Public Property Anschrift() As PdfLegacyAdress = New PdfLegacyAdress
	Public Property AnschriftFont() As PdfLegacyFont = New PdfLegacyFont

	Public Property Betreff() As String = ""
	Public Property BetreffFont() As PdfLegacyFont = New PdfLegacyFont

	Public Property OrtDatum() As String = ""
	Public Property OrtDatumFont() As PdfLegacyFont = New PdfLegacyFont

End Class
End Namespace
