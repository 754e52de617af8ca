Namespace Engine
''' <summary>
''' Das Ergebnis einer Layoutoperation: wo ist Text gelandet und wie gross ist der
''' Bereich geworden. Die Werte liegen in Millimetern und beziehen sich auf die
''' ganze Dokumentenfläche (nicht auf den Client innerhalb der Ränder).
''' Ein <see cref="PdfDocument.AddText"/> aufruf etwa kann ueber mehrere Seiten gehen,
''' EndPageIndex zeigt auf die letzte.
''' </summary>
Public NotInheritable Class PdfLayoutResult

	''' <summary>
	''' All fields are set once in the constructor and only read afterwards, so a stored result
	''' cannot change later.
	''' </summary>
	Private ReadOnly _EndPageIndex As Integer
	Private ReadOnly _Left As Double
	Private ReadOnly _Top As Double
	Private ReadOnly _Width As Double
	Private ReadOnly _Height As Double

	Public Sub New(ByVal EndPageIndex As Integer, ByVal Left_mm As Double, ByVal Top_mm As Double, ByVal Width_mm As Double, ByVal Height_mm As Double)

		_EndPageIndex = EndPageIndex
		_Left = Left_mm
		_Top = Top_mm
		_Width = Width_mm
		_Height = Height_mm

	End Sub

	Public ReadOnly Property EndPageIndex() As Integer
		Get
			Return _EndPageIndex
		End Get
	End Property

	Public ReadOnly Property Left_mm() As Double
		Get
			Return _Left
		End Get
	End Property

	Public ReadOnly Property Top_mm() As Double
		Get
			Return _Top
		End Get
	End Property

	Public ReadOnly Property Width_mm() As Double
		Get
			Return _Width
		End Get
	End Property

	Public ReadOnly Property Height_mm() As Double
		Get
			Return _Height
		End Get
	End Property

	''' <summary>Untere Kante der Textflaeche.</summary>
	Public ReadOnly Property Bottom_mm() As Double
		Get
			' Top plus height, in page coordinates: Top 40 mm and Height 25 mm give 65 mm. AddText
			' puts the cursor below this value.
			Return _Top + _Height
		End Get
	End Property

	''' <summary>Rechte Kante der Textflaeche (Maximalbreite).</summary>
	Public ReadOnly Property Right_mm() As Double
		Get
			' Left plus width: Left 25 mm and Width 160 mm give 185 mm.
			Return _Left + _Width
		End Get
	End Property

End Class
End Namespace
