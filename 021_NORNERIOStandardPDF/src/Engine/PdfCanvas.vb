' Collects PDF content-stream operators for one page in a byte buffer and hands them to the page
' on Close or Dispose. Every drawing method takes top-left-origin coordinates and passes each Y
' through ToPdfY, so the flip to PDF's bottom-up system happens in one helper. Fonts and images
' are registered with the page as resources and referenced by name in the stream. Link annotations
' go straight to the page instead of the buffer. Text objects are closed before decoration lines
' are drawn, and each path is wrapped in q/Q so its colours and line widths do not affect later
' output.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Engine

    ''' <summary>
    ''' Content-Stream-Builder einer Seite. Macht aus dem System.Drawing-Koordinatensystem
    ''' (Ursprung oben links, Y nach unten) das PDF-Koordinatensystem (Ursprung unten links, Y nach
    ''' oben) — darin liegt die wichtigste Falle dieser Engine, und sie liegt AM EINEN ORT.
    ''' </summary>
    Friend NotInheritable Class PdfCanvas : Implements IDisposable

#Region "Constructors"
        Public Sub New(Page As PdfPage)
            _Page = Page
        End Sub
#End Region

#Region "Private Variables"
        Private ReadOnly _Page As PdfPage
        ''' <summary>
        ''' Receives the operators from every Draw call; its bytes reach the page only in Close.
        ''' </summary>
        Private ReadOnly _Buffer As New PdfByteBuffer
        ''' <summary>
        ''' Guards Close so the buffer is added to the page at most once.
        ''' </summary>
        Private _IsClosed As Boolean
#End Region

#Region "Public Properties"
        ''' <summary>
        ''' Becomes true once any operator has been appended; link annotations do not count because
        ''' they bypass the buffer.
        ''' </summary>
        Public ReadOnly Property HasContent As Boolean
            Get
                Return _Buffer.Length > 0
            End Get
        End Property

        Public ReadOnly Property Page As PdfPage
            Get
                Return _Page
            End Get
        End Property
#End Region

#Region "Public Methods"
        ''' <summary>
        ''' Text in einem Rechteck; X/Y die obere-linke Ecke (System.Drawing-Koordinaten).
        ''' </summary>
        Public Sub DrawString(Text As String, Font As PdfFont, Color As Color, X As Double, Y As Double)
            ' Null or empty text emits nothing, not even an empty BT/ET pair.
            If String.IsNullOrEmpty(Text) Then Exit Sub

            ' CRLF is folded first so it counts as one break, not two; "A\r\nB\rC" becomes three
            ' lines.
            Dim Zeilen() As String = Text.Replace(ControlChars.CrLf, ControlChars.Lf).Replace(ControlChars.Cr, ControlChars.Lf).Split(ControlChars.Lf)

            Dim SchriftRef As String = _Page.RegisterFont(_Page.Owner.GetFontResource(Font))

            ' The font and fill colour are set once per text object and apply to every Tj below.
            _Buffer.AppendLine("BT")
            _Buffer.Append("/" & SchriftRef & " " & PdfNumber.Format(Font.Size))
            _Buffer.AppendLine(" Tf")
            AppendFillColor(Color)

            For Index As Integer = 0 To Zeilen.Length - 1
                Dim Zeile As String = Zeilen(Index)
                ' Index also advances for empty lines, so blank lines keep their vertical space.
                ' Example: Y 100, LineHeight 14, BaselineOffset 10, the second line (Index 1)
                ' lands at 124, which becomes PDF 718 on a page 842 high.
                Dim ZeilenY As Double = Y + Index * Font.LineHeight
                Dim PdfY As Double = ToPdfY(ZeilenY + Font.BaselineOffset)

                If Zeile.Length > 0 Then
                    ' Tm sets the text matrix absolutely, so each line is placed on its own rather
                    ' than moved relative to the previous line.
                    _Buffer.Append(Textmatrix(Font) & PdfNumber.Format(X) & " " & PdfNumber.Format(PdfY))
                    _Buffer.AppendLine(" Tm")

                    Dim Ausgabe As New PdfString(Zeile)
                    Ausgabe.WriteTo(_Buffer)
                    _Buffer.AppendLine(" Tj")
                End If
            Next

            ' ET must come before any decoration because DrawLine emits path operators, and PDF
            ' does not allow those inside a text object.
            _Buffer.AppendLine("ET")

            If Font.Underline OrElse Font.Strikeout Then
                DrawTextDecoration(Zeilen, Font, Color, X, Y)
            End If
        End Sub

        ''' <summary>
        ''' Einzeiliger Text auf einer Grundlinie, an X ausgerichtet gemaess Alignment. Wird immer am
        ''' Stueck gezeichnet (nie umgebrochen, im Gegensatz zu DrawString). Bei Alignment Center/Right
        ''' wird die Breite zum Ermitteln der tatsaechlichen Startkoordinate gebraucht; die Breite zum
        ''' Unterstreichen wird aber auch beim Linksbuendigen aus derselben Messung genommen. Darum
        ''' unterstreicht die Engine nur so weit, wie der Text wirklich geht.
        ''' </summary>
        Public Sub DrawStringAtBaseline(Text As String, Font As PdfFont, Color As Color, X As Double, Baseline As Double, Alignment As PdfTextAlignment)
            If String.IsNullOrEmpty(Text) Then Exit Sub

            ' The text is measured before alignment so the same width both positions the text and
            ' sizes the underline. Example: a width of 60 at X 200 gives StartX 170 for Center and
            ' 140 for Right.
            Dim Breite As Double = Font.MeasureText(Text)

            Dim StartX As Double = X
            Select Case Alignment
                Case PdfTextAlignment.Center : StartX = X - Breite / 2
                Case PdfTextAlignment.Right : StartX = X - Breite
            End Select

            Dim SchriftRef As String = _Page.RegisterFont(_Page.Owner.GetFontResource(Font))

            _Buffer.AppendLine("BT")
            _Buffer.Append("/" & SchriftRef & " " & PdfNumber.Format(Font.Size))
            _Buffer.AppendLine(" Tf")
            AppendFillColor(Color)
            _Buffer.Append(Textmatrix(Font) & PdfNumber.Format(StartX) & " " & PdfNumber.Format(ToPdfY(Baseline)))
            _Buffer.AppendLine(" Tm")

            Dim Ausgabe As New PdfString(Text)
            Ausgabe.WriteTo(_Buffer)
            _Buffer.AppendLine(" Tj")

            _Buffer.AppendLine("ET")

            If Font.Underline Then
                ' Size*0.12 is added in top-down coordinates, so the line sits below the baseline.
                ' Size 12 puts it 1.44 below, with a width of max(0.5, 12/18) ≈ 0.67.
                Dim UnterstreichungY As Double = Baseline + Font.Size * 0.12
                DrawLine(StartX, UnterstreichungY, StartX + Breite, UnterstreichungY, Color, Math.Max(0.5, Font.Size / 18))
            End If
        End Sub

        ''' <summary>
        ''' Builds the first four operands of Tm, and the caller appends X, Y and Tm. A value of 100
        ''' gives the identity, while 80 stretches x by 0.8 and leaves y unchanged.
        ''' </summary>
        Private Shared Function Textmatrix(Font As PdfFont) As String
            If Font.HorizontalScaling = 100 Then Return "1 0 0 1 "
            Return PdfNumber.Format(Font.HorizontalScaling / 100) & " 0 0 1 "
        End Function

        Private Sub DrawTextDecoration(Zeilen() As String, Font As PdfFont, Color As Color, X As Double, Y As Double)
            ' Uses the same stroke-width rule as DrawStringAtBaseline, with a floor of 0.5 for
            ' small fonts.
            Dim LinienBreite As Double = Math.Max(0.5, Font.Size / 18)

            For Index As Integer = 0 To Zeilen.Length - 1
                Dim Zeile As String = Zeilen(Index)
                ' Empty lines get no decoration but still count in Index, so the lines stay
                ' aligned with the positions DrawString used.
                If Zeile.Length = 0 Then Continue For

                Dim Breite As Double = Font.MeasureText(Zeile)
                Dim ZeilenY As Double = Y + Index * Font.LineHeight

                If Font.Underline Then
                    Dim UnterstreichungY As Double = ZeilenY + Font.BaselineOffset + Font.Size * 0.12
                    DrawLine(X, UnterstreichungY, X + Breite, UnterstreichungY, Color, LinienBreite)
                End If

                If Font.Strikeout Then
                    ' Subtracting moves up in top-down coordinates, so the strikeout sits
                    ' Size*0.25 above the baseline; size 12 puts it 3 units above.
                    Dim DurchstreichungY As Double = ZeilenY + Font.BaselineOffset - Font.Size * 0.25
                    DrawLine(X, DurchstreichungY, X + Breite, DurchstreichungY, Color, LinienBreite)
                End If
            Next
        End Sub

        Public Sub DrawLine(X1 As Double, Y1 As Double, X2 As Double, Y2 As Double, Color As Color, LineWidth As Double)
            ' q/Q save and restore the graphics state, so the stroke colour and width set here do
            ' not carry into later operations.
            _Buffer.AppendLine("q")
            AppendStrokeColor(Color)
            _Buffer.AppendLine(PdfNumber.Format(LineWidth) & " w")
            ' Each endpoint is flipped separately, so diagonal lines keep their direction on the
            ' page.
            _Buffer.AppendLine(PdfNumber.Format(X1) & " " & PdfNumber.Format(ToPdfY(Y1)) & " m")
            _Buffer.AppendLine(PdfNumber.Format(X2) & " " & PdfNumber.Format(ToPdfY(Y2)) & " l")
            _Buffer.AppendLine("S")
            _Buffer.AppendLine("Q")
        End Sub

        ''' <summary>
        ''' Rechteck mit getrenntem Rand (LineColor) und Fuellung (FillColor) - beides wird nur
        ''' gezeichnet, wenn der Farbwert nicht voll durchsichtig ist.
        ''' </summary>
        Public Sub DrawRectangle(X As Double, Y As Double, Width As Double, Height As Double,
                                 LineColor As Color, LineWidth As Double, FillColor As Color)
            ' Alpha only decides whether something is painted. ColorTriple writes no alpha, so any
            ' non-zero alpha paints fully opaque.
            Dim RandVorhanden As Boolean = LineColor.A > 0 AndAlso LineWidth > 0
            Dim FuellungVorhanden As Boolean = FillColor.A > 0
            If Not RandVorhanden AndAlso Not FuellungVorhanden Then Exit Sub

            _Buffer.AppendLine("q")
            If RandVorhanden Then
                AppendStrokeColor(LineColor)
                _Buffer.AppendLine(PdfNumber.Format(LineWidth) & " w")
            End If
            If FuellungVorhanden Then AppendFillColor(FillColor)
            ' re expects the lower-left corner, so the bottom edge Y+Height is flipped. Y 100 and
            ' Height 50 on a page 842 high give PDF y 692, and the rectangle extends up to 742.
            _Buffer.AppendLine(PdfNumber.Format(X) & " " & PdfNumber.Format(ToPdfY(Y + Height)) & " " & PdfNumber.Format(Width) & " " & PdfNumber.Format(Height) & " re")

            ' B fills and then strokes the same path; f and S do only one, matching whichever of
            ' the two flags is set.
            If RandVorhanden AndAlso FuellungVorhanden Then
                _Buffer.AppendLine("B")
            ElseIf FuellungVorhanden Then
                _Buffer.AppendLine("f")
            Else
                _Buffer.AppendLine("S")
            End If

            _Buffer.AppendLine("Q")
        End Sub

        ''' <summary>
        ''' Geschlossenes Polygon mit Rand und/oder Fuellung; bei weniger als zwei Punkten wird nichts
        ''' gezeichnet.
        ''' </summary>
        Public Sub DrawPolygon(Points() As PointF, LineColor As Color, LineWidth As Double, FillColor As Color)
            ' With exactly two points the closed path is a single segment, stroked out and back.
            If Points Is Nothing OrElse Points.Length < 2 Then Exit Sub
            Dim RandVorhanden As Boolean = LineColor.A > 0 AndAlso LineWidth > 0
            Dim FuellungVorhanden As Boolean = FillColor.A > 0
            If Not RandVorhanden AndAlso Not FuellungVorhanden Then Exit Sub

            _Buffer.AppendLine("q")
            If RandVorhanden Then
                AppendStrokeColor(LineColor)
                _Buffer.AppendLine(PdfNumber.Format(LineWidth) & " w")
            End If
            If FuellungVorhanden Then AppendFillColor(FillColor)

            _Buffer.AppendLine(PdfNumber.Format(Points(0).X) & " " & PdfNumber.Format(ToPdfY(Points(0).Y)) & " m")
            For Index As Integer = 1 To Points.Length - 1
                _Buffer.AppendLine(PdfNumber.Format(Points(Index).X) & " " & PdfNumber.Format(ToPdfY(Points(Index).Y)) & " l")
            Next
            ' h closes the path back to the first point, so callers need not repeat it.
            _Buffer.AppendLine("h")

            If RandVorhanden AndAlso FuellungVorhanden Then
                _Buffer.AppendLine("B")
            ElseIf FuellungVorhanden Then
                _Buffer.AppendLine("f")
            Else
                _Buffer.AppendLine("S")
            End If

            _Buffer.AppendLine("Q")
        End Sub

        ''' <summary>
        ''' Bild an einer Position; X/Y die obere-linke Ecke. Die cm-Transformation skaliert die
        ''' Einheitsflaeche des Bildes (0..1) auf die gewuenschte Groesse; verankert wird im PDF an der
        ''' UNTEREN-linken Ecke.
        ''' </summary>
        Public Sub DrawImage(Image As PdfImage, X As Double, Y As Double, Width As Double, Height As Double)
            If Image Is Nothing Then Exit Sub
            Dim ImageRef As String = _Page.RegisterXObject(Image.Resource)

            _Buffer.AppendLine("q")
            ' The cm matrix scales the image's unit square to Width by Height and moves its
            ' lower-left corner there. X 20, Y 30, Height 50 on a page 842 high places that corner
            ' at (20, 762).
            _Buffer.AppendLine(PdfNumber.Format(Width) & " 0 0 " & PdfNumber.Format(Height) & " " & PdfNumber.Format(X) & " " & PdfNumber.Format(ToPdfY(Y + Height)) & " cm")
            _Buffer.AppendLine("/" & ImageRef & " Do")
            _Buffer.AppendLine("Q")
        End Sub

        ''' <summary>
        ''' Link-Annotation (klickbarer Bereich) mit einer Adresse - hinterlegt sie auf der Seite.
        ''' </summary>
        Public Sub AddLinkToUri(X As Double, Y As Double, Width As Double, Height As Double, Uri As String)
            If String.IsNullOrEmpty(Uri) Then Exit Sub

            Dim Action As New PdfDictionary
            Action.PutName("Type", "Action")
            Action.PutName("S", "URI")
            Action.Put("URI", New PdfString(Uri))

            Dim Annotation As New PdfDictionary
            Annotation.PutName("Type", "Annot")
            Annotation.PutName("Subtype", "Link")
            ' Rect lists the lower-left then the upper-right corner in PDF space, so the bottom
            ' edge Y+Height is flipped first.
            Annotation.Put("Rect", New PdfArray(X, ToPdfY(Y + Height), X + Width, ToPdfY(Y)))
            Annotation.Put("Border", New PdfArray(0, 0, 0)) ' Rand NIE zeichnen (reine Klickflaeche)
            Annotation.Put("A", Action)

            ' The annotation is stored on the page directly, so the link does not depend on Close
            ' or on the order of buffer contents.
            _Page.AddAnnotation(Annotation)
        End Sub

        Private Function ToPdfY(Y As Double) As Double
            ' The only place the flip happens: with a page height of 842, Y 0 maps to 842 and Y
            ' 842 maps to 0.
            Return _Page.Height - Y
        End Function

        Private Sub AppendFillColor(Color As Color)
            _Buffer.AppendLine(ColorTriple(Color) & " rg")
        End Sub

        Private Sub AppendStrokeColor(Color As Color)
            _Buffer.AppendLine(ColorTriple(Color) & " RG")
        End Sub

        Private Shared Function ColorTriple(Color As Color) As String
            ' Each channel is scaled to 0..1, so 255 becomes 1 and 0 stays 0; alpha is not
            ' written.
            Return PdfNumber.Format(Color.R / 255) & " " & PdfNumber.Format(Color.G / 255) & " " & PdfNumber.Format(Color.B / 255)
        End Function

        Public Sub Close()
            ' Repeated Close or Dispose calls do nothing further. Operators appended after Close
            ' stay in the buffer and never reach the page.
            If _IsClosed Then Exit Sub
            _IsClosed = True
            _Page.AddContent(_Buffer.ToArray)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

End Namespace
