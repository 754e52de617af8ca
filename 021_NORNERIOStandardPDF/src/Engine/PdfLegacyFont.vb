Namespace Engine
''' <summary>
''' Abbildung der «alten» Schriftverwaltung auf den neuen Weg. Spiegelt eine
''' Klasse `Schriftart` des aufrufenden Programms, bei der je nach Stil eine
''' eigene TTF-Datei hinterlegt sein kann:
'''   FontFile_Regular    = «DejaVuSans.ttf»
'''   FontFile_Bold       = «DejaVuSans-Bold.ttf»
'''   FontFile_Italic     = «DejaVuSans-Oblique.ttf»
'''   FontFile_ItalicBold = «DejaVuSans-BoldOblique.ttf»
''' Ein leerer Dateiname heisst: bei diesem Stil faellt der Zugriff auf die
''' eingebaute Standard-Schrift (Helvetica) zurueck, da die PDF-Standardfonts jede
''' Schriftart einschliessen.
'''
''' Aufgeloest wird ueber den <see cref="TrueTypeRegistry"/>. Auf diese Weise
''' wird jede TTF-Datei hoechstens einmal geladen, auch wenn mehrere Briefkoepfe,
''' Anschriften oder Texte dieselbe Face verwenden.
''' </summary>
Public NotInheritable Class PdfLegacyFont

	''' <summary>Schriftfarbe (fuer Aufrufer, die bereits ihre eigene Vorstellung von Farbe haben).</summary>
	Public Property FontColor() As System.Drawing.Color = System.Drawing.Color.Black

	''' <summary>Schriftgroesse in Punkt.</summary>
	Public Property FontSize() As Integer = 10

	''' <summary>
	''' An empty or blank name means the style is unset. DateiFuer trims it, and GetFont then uses
	''' Helvetica for that style.
	''' </summary>
	Public Property FontFile_Regular() As String = ""
	Public Property FontFile_Bold() As String = ""
	Public Property FontFile_Italic() As String = ""
	Public Property FontFile_ItalicBold() As String = ""

	''' <summary>Bequemer Zugriff: Regular-Schrift (PDF-Stil).</summary>
	Public ReadOnly Property FontRegular() As PdfFont
		Get
			Return GetFont(FontSize, False, False, False)
		End Get
	End Property

	''' <summary>Bequemer Zugriff: Bold-Schrift (PDF-Stil).</summary>
	Public ReadOnly Property FontBold() As PdfFont
		Get
			Return GetFont(FontSize, True, False, False)
		End Get
	End Property

	''' <summary>
	''' Liefert eine <see cref="PdfFont"/> zur gewünschten Grösse und zum
	''' angeforderten Stil.
	''' Ist die passende Datei für den Stil nicht gesetzt, wird mit Helvetica
	''' rückgefallen, da dessen PDF-Standardfonts bereits Bold, Italic und die
	''' Kombination umfassen.
	'''
	''' Underline wird nicht vorgerechnet, sondern weitergegeben; der Aufrufer
	''' (oder der Close-over im Fall des <see cref="PdfFont.SetStyleProvider"/>-Aufrufs,
	''' s.u.) entscheidet, ob es bleibt oder fällt.
	''' </summary>
	Public Function GetFont(ByVal FontSize As Integer, ByVal IsBold As Boolean, ByVal IsItalic As Boolean, ByVal IsUnderline As Boolean) As PdfFont

		Dim Datei As String = DateiFuer(IsBold, IsItalic)

		Dim newFont As PdfFont
		' The TrueType path runs only if the name is non-empty and the registry returns a face.
		' The TrueType constructor gets no bold or italic flag, so the chosen file alone carries
		' the style.
		If Datei <> "" AndAlso TrueTypeRegistry.Load(Datei) IsNot Nothing Then
			newFont = New PdfFont(Datei, FontSize, IsUnderline, False)
		Else
			newFont = New PdfFont(PdfFontFamily.Helvetica, FontSize, IsBold, IsItalic, IsUnderline, False)
		End If

		' The provider calls GetFont again with the same size. A style switch therefore picks the
		' file for the new style, or Helvetica, using the property values at the time of the
		' switch. The lambda refers to this instance.
		newFont.SetStyleProvider(Function(b, i, u) GetFont(FontSize, b, i, u))
		Return newFont

	End Function

	Private Function DateiFuer(ByVal IsBold As Boolean, ByVal IsItalic As Boolean) As String

		' Bold and italic together use only the combined file. If it is empty, there is no
		' fallback to the bold or italic file. Appending "" turns Nothing into "" before Trim.
		If IsBold AndAlso IsItalic Then Return (FontFile_ItalicBold & "").Trim
		If IsBold Then Return (FontFile_Bold & "").Trim
		If IsItalic Then Return (FontFile_Italic & "").Trim
		Return (FontFile_Regular & "").Trim

	End Function

End Class
End Namespace
