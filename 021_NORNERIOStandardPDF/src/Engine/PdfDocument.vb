Namespace Engine
''' <summary>
''' Das Hauptdokument, an dem Generatoren Seiten bauen, Text setzen und Formen zeichnen.
'''
''' Koordinaten werden als Millimeter an der Klasse gegeben. Oberer linker Punkt des
''' Seitenraumes ist (0,0).
''' </summary>
Partial Public NotInheritable Class PdfDocument
	Implements IDisposable

	''' <summary>
	''' The context holds the pages, the canvases and the writer. The document itself keeps only the
	''' page index and the cursor.
	''' </summary>
	Private ReadOnly _Context As PdfPageContext

	Private _PageIndex As Integer = 0
	Private _CursorX_mm As Double = 0
	Private _CursorY_mm As Double = 0
	Private _IsDisposed As Boolean = False

	''' <summary>
	''' The defaults are A4 portrait with margins of 25 mm left and 20 mm on the other sides. The
	''' cursor starts at the top left of the client area.
	''' </summary>
	Public Sub New(Optional ByVal PageSize As PdfPageSize = PdfPageSize.A4, Optional ByVal Orientation As PdfPageOrientation = PdfPageOrientation.Portrait, Optional ByVal MarginLeft_mm As Double = 25, Optional ByVal MarginTop_mm As Double = 20, Optional ByVal MarginRight_mm As Double = 20, Optional ByVal MarginBottom_mm As Double = 20)

		_Context = New PdfPageContext(PageSize, Orientation, MarginLeft_mm, MarginTop_mm, MarginRight_mm, MarginBottom_mm)
		_CursorX_mm = MarginLeft_mm
		_CursorY_mm = MarginTop_mm

	End Sub

	Public ReadOnly Property PageWidth_mm() As Double
		Get
			Return _Context.PageWidth_mm
		End Get
	End Property

	Public ReadOnly Property PageHeight_mm() As Double
		Get
			Return _Context.PageHeight_mm
		End Get
	End Property

	Public ReadOnly Property ClientWidth_mm() As Double
		Get
			Return _Context.ClientWidth_mm
		End Get
	End Property

	Public ReadOnly Property ClientHeight_mm() As Double
		Get
			Return _Context.ClientHeight_mm
		End Get
	End Property

	Public ReadOnly Property PageCount() As Integer
		Get
			Return _Context.PageCount
		End Get
	End Property

	Friend ReadOnly Property CurrentCanvas() As PdfCanvas
		Get
			Return _Context.CanvasFor(_PageIndex)
		End Get
	End Property

	Public ReadOnly Property CurrentPageIndex() As Integer
		Get
			Return _PageIndex
		End Get
	End Property

	''' <summary>
	''' The setters do no range check, so positions outside the page are accepted.
	''' </summary>
	Public Property CursorX_mm() As Double
		Get
			Return _CursorX_mm
		End Get
		Set(ByVal Value As Double)
			_CursorX_mm = Value
		End Set
	End Property

	Public Property CursorY_mm() As Double
		Get
			Return _CursorY_mm
		End Get
		Set(ByVal Value As Double)
			_CursorY_mm = Value
		End Set
	End Property

	''' <summary>
	''' Neue leere Seite anlegen und den Schreibzeiger davor setzen.
	''' Liegt auf der aktuellen Seite noch kein Inhalt, wird keine weitere
	''' angelegt: Aufruf am Anfang eines leeren Dokuments baut keine leere
	''' Seite mehr als nötig.
	''' </summary>
	Public Sub NewPage()

		' A page is added only if the current one has content, so repeated calls never stack blank
		' pages. The cursor is reset in both cases.
		If _Context.PageHasContent(_PageIndex) Then
			_PageIndex = _Context.AddPage()
		End If

		_CursorX_mm = _Context.MarginLeft_mm
		_CursorY_mm = _Context.MarginTop_mm

	End Sub

	''' <summary>Zu einer bekannten Seite springen, etwa um den Frame umzuzeichnen.</summary>
	Public Sub GoToPage(ByVal PageIndex As Integer)

		' Valid indices run from 0 to PageCount - 1. Only the drawing target changes; the cursor
		' keeps its position.
		If PageIndex < 0 OrElse PageIndex >= _Context.PageCount Then
			Throw New ArgumentOutOfRangeException("PageIndex", "Die Seite " & PageIndex.ToString(Globalization.CultureInfo.InvariantCulture) & " gibt es nicht. Das Dokument hat " & _Context.PageCount.ToString(Globalization.CultureInfo.InvariantCulture) & " Seiten.")
		End If

		_PageIndex = PageIndex

	End Sub

	''' <summary>
	''' Einen Text an fester Position zeichnen — ohne Fluss-Logik. Das Ergebnis kommt
	''' als <see cref="PdfLayoutResult"/> zurück, so kann der Generator sehen, wie
	''' weit er gegangen ist (wichtig für Reihen-nebeneinander und die alten Positions-
	''' logiken aus VisualPDF).
	''' </summary>
	Public Function DrawText(ByVal Text As String, ByVal Font As PdfFont, ByVal Color As System.Drawing.Color, ByVal PosX_mm As Double, ByVal PosY_mm As Double, Optional ByVal Width_mm As Double = 0.0, Optional ByVal Alignment As PdfTextAlignment = PdfTextAlignment.Left) As PdfLayoutResult

		' The last argument is False, unlike in AddText. Neither the page index nor the cursor is
		' updated here.
		Return PdfTextFlow.Draw(_Context, Text, Font, Farbe(Color), _PageIndex, PosX_mm, PosY_mm, Width_mm, Alignment, False)

	End Function

	''' <summary>Linie von (X1,Y1) nach (X2,Y2) zeichnen, alle Werte in mm.</summary>
	Public Sub DrawLine(ByVal X1_mm As Double, ByVal Y1_mm As Double, ByVal X2_mm As Double, ByVal Y2_mm As Double, ByVal Color As System.Drawing.Color, Optional ByVal LineWidth_pt As Double = 0.5)

		' Coordinates are converted from mm to pt. The line width is already in points and is
		' passed as it is.
		_Context.CanvasFor(_PageIndex).DrawLine(PdfUnit.MmToPt(X1_mm), PdfUnit.MmToPt(Y1_mm), PdfUnit.MmToPt(X2_mm), PdfUnit.MmToPt(Y2_mm), Farbe(Color), LineWidth_pt)

	End Sub

	''' <summary>Rechteck zeichnen, alle Werte in mm.</summary>
	Public Sub DrawRectangle(ByVal PosX_mm As Double, ByVal PosY_mm As Double, ByVal Width_mm As Double, ByVal Height_mm As Double, ByVal LineColor As System.Drawing.Color, Optional ByVal LineWidth_pt As Double = 0.5, Optional ByVal FillColor As System.Drawing.Color = Nothing)

		' FillColor defaults to Color.Empty, which becomes Transparent, so the rectangle is not
		' filled. An empty line colour becomes black through Farbe.
		_Context.CanvasFor(_PageIndex).DrawRectangle(PdfUnit.MmToPt(PosX_mm), PdfUnit.MmToPt(PosY_mm), PdfUnit.MmToPt(Width_mm), PdfUnit.MmToPt(Height_mm), Farbe(LineColor), LineWidth_pt, If(FillColor.IsEmpty, System.Drawing.Color.Transparent, FillColor))

	End Sub

	''' <summary>Geschlossenes Polygon aus Punkten zeichnen, alle Werte in mm.</summary>
	Public Sub DrawPolygon(ByVal PointsX_mm() As Double, ByVal PointsY_mm() As Double, ByVal LineColor As System.Drawing.Color, Optional ByVal LineWidth_pt As Double = 0.5, Optional ByVal FillColor As System.Drawing.Color = Nothing)

		If PointsX_mm Is Nothing OrElse PointsY_mm Is Nothing Then Return

		' If the arrays differ in length, the extra values of the longer one are ignored. Fewer
		' than 2 points draw nothing.
		Dim n As Integer = Math.Min(PointsX_mm.Length, PointsY_mm.Length)
		If n < 2 Then Return

		Dim pts(n - 1) As System.Drawing.PointF
		For i As Integer = 0 To n - 1
			' PointF holds Single, so the converted values lose precision here.
			pts(i) = New System.Drawing.PointF(CSng(PdfUnit.MmToPt(PointsX_mm(i))), CSng(PdfUnit.MmToPt(PointsY_mm(i))))
		Next

		_Context.CanvasFor(_PageIndex).DrawPolygon(pts, Farbe(LineColor), LineWidth_pt, If(FillColor.IsEmpty, System.Drawing.Color.Transparent, FillColor))

	End Sub

End Class

' --------------------------------------------------------------------------------
' Funktionserweiterung für Documents
Partial Public NotInheritable Class PdfDocument

	''' <summary>Bild ohne Fluss-Positionierung einzeichnen, alle Werte in mm.</summary>
	Public Sub DrawImage(ByVal Image As System.Drawing.Image, ByVal PosX_mm As Double, ByVal PosY_mm As Double, ByVal Width_mm As Double, ByVal Height_mm As Double)

		If Image Is Nothing Then Return

		Dim Bild As PdfImage = PdfImage.FromImage(_Context.Writer, Image, 85)
		' If FromImage returns Nothing, nothing is drawn and no error is raised.
		If Bild Is Nothing Then Return

		_Context.CanvasFor(_PageIndex).DrawImage(Bild, PdfUnit.MmToPt(PosX_mm), PdfUnit.MmToPt(PosY_mm), PdfUnit.MmToPt(Width_mm), PdfUnit.MmToPt(Height_mm))

	End Sub

	''' <summary>
	''' Bild in einen Rahmen einpassen: das Bild wird so skaliert dass es in
	''' MaxWidth_mm x MaxHeight_mm passt, ohne verzerrt zu werden, und innerhalb
	''' des Rahmens zentriert.
	''' </summary>
	Public Sub DrawImageFitted(ByVal Image As System.Drawing.Image, ByVal PosX_mm As Double, ByVal PosY_mm As Double, ByVal MaxWidth_mm As Double, ByVal MaxHeight_mm As Double)

		If Image Is Nothing Then Return
		' An image with zero width or height would cause a division by zero in the scale.
		If Image.Width <= 0 OrElse Image.Height <= 0 Then Return

		' The scale mixes pixels and mm; only the aspect ratio matters. For example, a 400 x 200
		' px image in a 60 x 40 mm frame gives scale 0.15 and a size of 60 x 30 mm. The offset is
		' then 0 mm in X and 5 mm in Y.
		Dim Scale As Double = Math.Min(MaxWidth_mm / Image.Width, MaxHeight_mm / Image.Height)
		Dim newWidth As Double = Image.Width * Scale
		Dim newHeight As Double = Image.Height * Scale

		Dim newX As Double = PosX_mm + (MaxWidth_mm - newWidth) / 2.0
		Dim newY As Double = PosY_mm + (MaxHeight_mm - newHeight) / 2.0

		DrawImage(Image, newX, newY, newWidth, newHeight)

	End Sub

	''' <summary>
	''' Klickbaren Link über einen rechteckigen Bereich legen. Die Koordinaten
	''' sind in mm, die Grösse wird automatisch in PostScript-Punkte umgerechnet.
	''' </summary>
	Public Sub DrawLink(ByVal PosX_mm As Double, ByVal PosY_mm As Double, ByVal Width_mm As Double, ByVal Height_mm As Double, ByVal Url As String)

		' The Url is passed on unchanged, with no check.
		_Context.CanvasFor(_PageIndex).AddLinkToUri(PdfUnit.MmToPt(PosX_mm), PdfUnit.MmToPt(PosY_mm), PdfUnit.MmToPt(Width_mm), PdfUnit.MmToPt(Height_mm), Url)

	End Sub

End Class

' --------------------------------------------------------------------------------
' Funktionserweiterung für Documents
Partial Public NotInheritable Class PdfDocument

	''' <summary>
	''' Text ausgehend vom aktuellen Cursor über den freien Bereich fliessen lassen
	''' und den Cursor danach unter die ausgedruckte Fläche schieben.
	''' </summary>
	Public Function AddText(ByVal Text As String, ByVal Font As PdfFont, ByVal Color As System.Drawing.Color, Optional ByVal Indent_mm As Double = 0, Optional ByVal SpaceBefore_mm As Double = 0, Optional ByVal SpaceAfter_mm As Double = 2, Optional ByVal Alignment As PdfTextAlignment = PdfTextAlignment.Left) As PdfLayoutResult

		' Text always starts at the left margin plus the indent, and CursorX is not used. With the
		' default A4 margins the client width is 165 mm, so an indent of 10 mm leaves 150 mm...
		' no: it leaves 155 mm.
		Dim x As Double = _Context.MarginLeft_mm + Indent_mm
		Dim y As Double = _CursorY_mm + SpaceBefore_mm
		Dim Width As Double = _Context.ClientWidth_mm - Indent_mm

		Dim Result As PdfLayoutResult = PdfTextFlow.Draw(_Context, Text, Font, Farbe(Color), _PageIndex, x, y, Width, Alignment, True)

		' The flow can end on a later page. Taking over that page lets the next call continue
		' there. Bottom_mm is in page coordinates, so it can be stored directly as the cursor.
		_PageIndex = Result.EndPageIndex
		_CursorY_mm = Result.Bottom_mm + SpaceAfter_mm
		_CursorX_mm = Result.Right_mm

		Return Result

	End Function

	''' <summary>
	''' Bild am aktuellen Cursor einzeichnen. Falls die Höhe nicht ins Client passt,
	''' wird eine neue Seite angehängt.
	''' </summary>
	Public Sub AddImage(ByVal Image As System.Drawing.Image, ByVal Width_mm As Double, ByVal Height_mm As Double, Optional ByVal Indent_mm As Double = 0, Optional ByVal SpaceAfter_mm As Double = 2)

		If Image Is Nothing Then Return

		' A new page is started only if the image would pass the bottom of the client area and the
		' cursor is below the top margin. An image taller than the client area on a fresh page is
		' drawn anyway, instead of starting new pages without end.
		If _CursorY_mm + Height_mm > _Context.ClientBottom_mm AndAlso _CursorY_mm > _Context.MarginTop_mm Then
			NewPage()
		End If

		DrawImage(Image, _Context.MarginLeft_mm + Indent_mm, _CursorY_mm, Width_mm, Height_mm)

		_CursorX_mm = _Context.MarginLeft_mm + Indent_mm + Width_mm
		_CursorY_mm += (Height_mm + SpaceAfter_mm)

	End Sub

	''' <summary>Vertikalen Abstand vorgeben, ohne etwas zu zeichnen.</summary>
	Public Sub AddSpace(ByVal Height_mm As Double)

		' Negative values move the cursor up. No page break is triggered, even past the bottom
		' margin.
		_CursorY_mm += Height_mm

	End Sub

	''' <summary>Hilfsfunktion: Breite des Textes in mm bei der gegebenen Font.</summary>
	Public Shared Function MeasureTextWidth_mm(ByVal Text As String, ByVal Font As PdfFont) As Double

		If Font Is Nothing Then Return 0
		' MeasureText returns points, which are converted to mm here. A missing font gives 0.
		Return PdfUnit.PtToMm(Font.MeasureText(Text))

	End Function

	''' <summary>Hoehe des Textes in mm, wenn er bei der gegebenen Font in Width_mm umgebrochen wuerde.</summary>
	Public Shared Function MeasureTextHeight_mm(ByVal Text As String, ByVal Font As PdfFont, ByVal Width_mm As Double) As Double

		If Font Is Nothing Then Return 0
		Return PdfTextFlow.MeasureHeight(Text, Font, Width_mm)

	End Function

	''' <summary>Datei als PDF-Anhang (Embedded File) hinzufügen.</summary>
	Public Sub AddEmbeddedFile(ByVal FileName As String, ByVal Data() As Byte, ByVal MimeType As String, Optional ByVal Description As String = "", Optional ByVal Relationship As String = "Alternative")

		_Context.Writer.AddEmbeddedFile(FileName, Data, MimeType, Description, Relationship)

	End Sub

	''' <summary>Dokument abspeichern.</summary>
	Public Sub Save(ByVal Path As String)

		_Context.SaveTo(Path)

	End Sub

	''' <summary>Dokument in einen Stream schreiben.</summary>
	Public Sub Save(ByVal Stream As System.IO.Stream)

		_Context.SaveTo(Stream)

	End Sub

	''' <summary>PdfDocument fertigen und als MemoryStream liefern.</summary>
	Public Function ToStream() As System.IO.MemoryStream

		Dim ms As New System.IO.MemoryStream
		_Context.SaveTo(ms)
		' The stream is rewound so the caller reads from the start. The caller owns the stream and
		' must dispose it.
		ms.Position = 0
		Return ms

	End Function

	Private Shared Function Farbe(ByVal Color As System.Drawing.Color) As System.Drawing.Color

		' Color.Empty, which is also the default for Nothing, is drawn as black.
		If Color.IsEmpty Then Return System.Drawing.Color.Black
		Return Color

	End Function

	Public Sub Dispose() Implements IDisposable.Dispose

		' A second call to Dispose does nothing.
		If _IsDisposed Then Return
		_IsDisposed = True

		_Context.Dispose()
		GC.SuppressFinalize(Me)

	End Sub

End Class
End Namespace
