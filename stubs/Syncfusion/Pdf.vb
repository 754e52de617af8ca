' Stand-in for the Syncfusion PDF library (Syncfusion.Pdf), written from this repository's callers (021 SyncfusionPDF); it hands the file writing on to iTextSharp.LGPLv2.Core.
Imports System.Drawing
Imports System.IO
Imports Syncfusion.Pdf.Graphics
Imports IT = iTextSharp.text
Imports ITP = iTextSharp.text.pdf

Namespace Syncfusion.Pdf

    Public Enum PdfPageOrientation
        Portrait = 0
        Landscape = 1
    End Enum

    Public Enum PdfCompressionLevel
        None = 0
        BestSpeed = 1
        BelowNormal = 3
        Normal = 5
        AboveNormal = 7
        Best = 9
    End Enum

    ''' <summary>Inner distances of a grid cell in points.</summary>
    Public Class PdfPaddings
        Public Property Left As Single = 0.5F
        Public Property Right As Single = 0.5F
        Public Property Top As Single = 0.5F
        Public Property Bottom As Single = 0.5F

        Public Sub New()
        End Sub

        Public Sub New(Left As Single, Right As Single, Top As Single, Bottom As Single)
            Me.Left = Left : Me.Right = Right : Me.Top = Top : Me.Bottom = Bottom
        End Sub

        Public WriteOnly Property All As Single
            Set(value As Single)
                Left = value : Right = value : Top = value : Bottom = value
            End Set
        End Property
    End Class

    ''' <summary>Size, orientation and margins that new pages take over.</summary>
    Public Class PdfPageSettings
        Private _Size As New SizeF(595.0F, 842.0F)
        Public Property Orientation As PdfPageOrientation = PdfPageOrientation.Portrait
        Public Property Margins As New PdfMargins

        Public Property Size As SizeF
            Get
                Return _Size
            End Get
            Set(value As SizeF)
                _Size = value
            End Set
        End Property

        Public ReadOnly Property Width As Single
            Get
                Return _Size.Width
            End Get
        End Property

        Public ReadOnly Property Height As Single
            Get
                Return _Size.Height
            End Get
        End Property
    End Class

    Public Class PdfPageCollection
        Private ReadOnly _Document As PdfDocument
        Private ReadOnly _Pages As New List(Of PdfPage)

        Friend Sub New(Document As PdfDocument)
            _Document = Document
        End Sub

        Public Function Add() As PdfPage
            Dim Seite As New PdfPage(_Document)
            _Pages.Add(Seite)
            Return Seite
        End Function

        Default Public ReadOnly Property Item(Index As Integer) As PdfPage
            Get
                Return _Pages(Index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _Pages.Count
            End Get
        End Property

        Friend Function IndexOf(Page As PdfPage) As Integer
            Return _Pages.IndexOf(Page)
        End Function
    End Class

    Partial Public MustInherit Class PdfDocumentBase
        Public MustOverride Sub Save(Stream As Stream)

        ''' <summary>
        ''' Close has an empty body here, so the document stays usable after it and Close(True) does
        ''' nothing more; in Syncfusion, closing a document releases its resources.
        ''' </summary>
        Public Overridable Sub Close()
        End Sub

        Public Sub Close(CompletelyClose As Boolean)
            Close()
        End Sub
    End Class

    ''' <summary>
    ''' The document keeps what is drawn on each page and writes a new PDF file from it on every
    ''' Save, so drawing can go on after a save.
    ''' </summary>
    Public Class PdfDocument
        Inherits PdfDocumentBase

        Public Sub New()
            Pages = New PdfPageCollection(Me)
        End Sub

        Public Property Compression As PdfCompressionLevel = PdfCompressionLevel.Normal
        ''' <summary>
        ''' Nothing in this stub reads this flag, so setting it changes nothing; in Syncfusion it
        ''' switches on the library's memory optimization for large documents.
        ''' </summary>
        Public Property EnableMemoryOptimization As Boolean = False
        Public ReadOnly Property PageSettings As New PdfPageSettings
        Public ReadOnly Property Pages As PdfPageCollection

        Public Overrides Sub Save(Stream As Stream)
            If Stream Is Nothing Then Throw New ArgumentNullException("Stream")
            If Pages.Count = 0 Then Pages.Add()
            Using Puffer As New MemoryStream
                Dim Erste As PdfPage = Pages(0)
                Dim Dokument As New IT.Document(New IT.Rectangle(Erste.Size.Width, Erste.Size.Height), 0, 0, 0, 0)
                Dim Writer As ITP.PdfWriter = ITP.PdfWriter.GetInstance(Dokument, Puffer)
                Writer.CloseStream = False
                Writer.CompressionLevel = Math.Max(0, Math.Min(9, CInt(Compression)))
                Dokument.Open()
                Dim Kontext As New PdfRenderContext(Writer)
                For Index As Integer = 0 To Pages.Count - 1
                    Dim Seite As PdfPage = Pages(Index)
                    If Index > 0 Then
                        Dokument.SetPageSize(New IT.Rectangle(Seite.Size.Width, Seite.Size.Height))
                        Dokument.NewPage()
                    End If
                    Kontext.Content = Writer.DirectContent
                    Seite.Graphics.Render(Kontext)
                    Writer.PageEmpty = False
                Next
                Dokument.Close()
                Puffer.Position = 0
                Puffer.CopyTo(Stream)
            End Using
        End Sub
    End Class

    ''' <summary>One page; its graphics take positions in points from the top-left corner of the client area.</summary>
    Partial Public Class PdfPage
        Private ReadOnly _Document As PdfDocument
        Private ReadOnly _Size As SizeF
        Private ReadOnly _Margins As PdfMargins
        Private ReadOnly _Graphics As PdfGraphics

        Friend Sub New(Document As PdfDocument)
            _Document = Document
            Dim Einstellung As PdfPageSettings = Document.PageSettings
            Dim Breite As Single = Einstellung.Size.Width
            Dim Hoehe As Single = Einstellung.Size.Height
            ' Landscape turns a portrait size around.
            If Einstellung.Orientation = PdfPageOrientation.Landscape AndAlso Hoehe > Breite Then
                Dim Tausch As Single = Breite : Breite = Hoehe : Hoehe = Tausch
            End If
            _Size = New SizeF(Breite, Hoehe)
            _Margins = Einstellung.Margins.Clone()
            _Graphics = New PdfGraphics(Me)
        End Sub

        Public ReadOnly Property Document As PdfDocument
            Get
                Return _Document
            End Get
        End Property

        Public ReadOnly Property Size As SizeF
            Get
                Return _Size
            End Get
        End Property

        Friend ReadOnly Property Margins As PdfMargins
            Get
                Return _Margins
            End Get
        End Property

        Public ReadOnly Property Graphics As PdfGraphics
            Get
                Return _Graphics
            End Get
        End Property

        Public Function GetClientSize() As SizeF
            Return New SizeF(_Size.Width - _Margins.Left - _Margins.Right, _Size.Height - _Margins.Top - _Margins.Bottom)
        End Function

        ''' <summary>The page after this one; added when it does not exist yet.</summary>
        Friend Function NextPage() As PdfPage
            Dim Index As Integer = _Document.Pages.IndexOf(Me)
            If Index + 1 < _Document.Pages.Count Then Return _Document.Pages(Index + 1)
            Return _Document.Pages.Add()
        End Function
    End Class

    ''' <summary>What one save needs while the recorded drawing is written out.</summary>
    Friend NotInheritable Class PdfRenderContext
        Friend ReadOnly Writer As ITP.PdfWriter
        Friend Content As ITP.PdfContentByte
        Private ReadOnly _Images As New Dictionary(Of PdfImage, IT.Image)
        Private ReadOnly _Readers As New Dictionary(Of Byte(), ITP.PdfReader)

        Friend Sub New(Writer As ITP.PdfWriter)
            Me.Writer = Writer
        End Sub

        Friend Function ImageFor(Image As PdfImage) As IT.Image
            Dim Bild As IT.Image = Nothing
            If Not _Images.TryGetValue(Image, Bild) Then
                Bild = IT.Image.GetInstance(Image.Data)
                _Images.Add(Image, Bild)
            End If
            Return Bild
        End Function

        Friend Function ReaderFor(Data As Byte()) As ITP.PdfReader
            Dim Leser As ITP.PdfReader = Nothing
            If Not _Readers.TryGetValue(Data, Leser) Then
                Leser = New ITP.PdfReader(Data)
                _Readers.Add(Data, Leser)
            End If
            Return Leser
        End Function
    End Class

End Namespace

Namespace Syncfusion.Pdf.Parsing

    ''' <summary>An existing PDF file whose pages can be placed as templates on new pages.</summary>
    Public Class PdfLoadedDocument
        Inherits PdfDocumentBase

        Private ReadOnly _Data As Byte()
        Private ReadOnly _Pages As New List(Of PdfLoadedPage)

        Public Sub New(Stream As Stream)
            Using Kopie As New MemoryStream
                Stream.Position = 0
                Stream.CopyTo(Kopie)
                _Data = Kopie.ToArray
            End Using
            Dim Leser As New ITP.PdfReader(_Data)
            For Nummer As Integer = 1 To Leser.NumberOfPages
                Dim Groesse As IT.Rectangle = Leser.GetPageSize(Nummer)
                _Pages.Add(New PdfLoadedPage(_Data, Nummer, New SizeF(Groesse.Width, Groesse.Height)))
            Next
            Leser.Close()
        End Sub

        Public ReadOnly Property Pages As List(Of PdfLoadedPage)
            Get
                Return _Pages
            End Get
        End Property

        Public Overrides Sub Save(Stream As Stream)
            Stream.Write(_Data, 0, _Data.Length)
        End Sub
    End Class

    Public Class PdfLoadedPage
        Private ReadOnly _Data As Byte()
        Private ReadOnly _Number As Integer
        Private ReadOnly _Size As SizeF

        Friend Sub New(Data As Byte(), Number As Integer, Size As SizeF)
            _Data = Data : _Number = Number : _Size = Size
        End Sub

        Public ReadOnly Property Size As SizeF
            Get
                Return _Size
            End Get
        End Property

        Public Function CreateTemplate() As PdfTemplate
            Return New PdfTemplate(_Data, _Number, _Size)
        End Function
    End Class

End Namespace

Namespace Syncfusion.Pdf.Graphics

    Public Class PdfMargins
        Public Property Left As Single = 40.0F
        Public Property Right As Single = 40.0F
        Public Property Top As Single = 40.0F
        Public Property Bottom As Single = 40.0F

        Public WriteOnly Property All As Single
            Set(value As Single)
                Left = value : Right = value : Top = value : Bottom = value
            End Set
        End Property

        Friend Function Clone() As PdfMargins
            Return New PdfMargins With {.Left = Left, .Right = Right, .Top = Top, .Bottom = Bottom}
        End Function
    End Class

    Public Class PdfColor
        Public Sub New(Color As Color)
            Me.Color = Color
        End Sub

        Public ReadOnly Property Color As Color

        Public Shared Widening Operator CType(Color As Color) As PdfColor
            Return New PdfColor(Color)
        End Operator

        Friend ReadOnly Property IsVisible As Boolean
            Get
                Return Color.A > 0
            End Get
        End Property

        Friend Function ToBaseColor() As IT.BaseColor
            Return New IT.BaseColor(Color.R, Color.G, Color.B)
        End Function
    End Class

    Public MustInherit Class PdfBrush
        Friend MustOverride ReadOnly Property Color As PdfColor
    End Class

    Public Class PdfSolidBrush
        Inherits PdfBrush

        Private ReadOnly _Color As PdfColor

        Public Sub New(Color As PdfColor)
            _Color = If(Color, New PdfColor(System.Drawing.Color.Black))
        End Sub

        Friend Overrides ReadOnly Property Color As PdfColor
            Get
                Return _Color
            End Get
        End Property
    End Class

    Public Class PdfPen
        Public Sub New(Color As Color, Width As Single)
            Me.New(New PdfColor(Color), Width)
        End Sub

        Public Sub New(Color As PdfColor, Width As Single)
            Me.Color = Color
            Me.Width = Width
        End Sub

        Public Property Color As PdfColor
        Public Property Width As Single

        Friend ReadOnly Property IsVisible As Boolean
            Get
                Return Color IsNot Nothing AndAlso Color.IsVisible AndAlso Width > 0
            End Get
        End Property
    End Class

    Public Enum PdfFontFamily
        Helvetica = 0
        Courier = 1
        TimesRoman = 2
        Symbol = 3
        ZapfDingbats = 4
    End Enum

    <Flags>
    Public Enum PdfFontStyle
        Regular = 0
        Bold = 1
        Italic = 2
        Underline = 4
        Strikeout = 8
    End Enum

    Public Enum PdfTextAlignment
        Left = 0
        Center = 1
        Right = 2
        Justify = 3
    End Enum

    Public Class PdfStringFormat
        Public Sub New()
        End Sub

        Public Sub New(Alignment As PdfTextAlignment)
            Me.Alignment = Alignment
        End Sub

        Public Property Alignment As PdfTextAlignment = PdfTextAlignment.Left
    End Class

    ''' <summary>A font at one size; measuring and drawing go through its iTextSharp base font.</summary>
    Public MustInherit Class PdfFont
        Private _Base As ITP.BaseFont

        Protected Sub New(Size As Single, Style As PdfFontStyle)
            Me.Size = Size
            Me.Style = Style
        End Sub

        Public ReadOnly Property Size As Single
        Public ReadOnly Property Style As PdfFontStyle

        Public ReadOnly Property Bold As Boolean
            Get
                Return (Style And PdfFontStyle.Bold) <> 0
            End Get
        End Property

        Public ReadOnly Property Italic As Boolean
            Get
                Return (Style And PdfFontStyle.Italic) <> 0
            End Get
        End Property

        Public ReadOnly Property Underline As Boolean
            Get
                Return (Style And PdfFontStyle.Underline) <> 0
            End Get
        End Property

        ''' <summary>Line height in points.</summary>
        Public ReadOnly Property Height As Single
            Get
                Return Ascent - Descent + Size * 0.15F
            End Get
        End Property

        Public Function MeasureString(Text As String) As SizeF
            Dim Zeilen As String() = If(Text, "").Replace(vbCrLf, vbLf).Split(CChar(vbLf))
            Dim Breite As Single = 0
            For Each Zeile As String In Zeilen
                Breite = Math.Max(Breite, Width(Zeile))
            Next
            Return New SizeF(Breite, Zeilen.Length * Height)
        End Function

        Friend Function Width(Text As String) As Single
            If String.IsNullOrEmpty(Text) Then Return 0
            Return BaseFont.GetWidthPoint(Text, Size)
        End Function

        Friend ReadOnly Property Ascent As Single
            Get
                Return BaseFont.GetFontDescriptor(ITP.BaseFont.ASCENT, Size)
            End Get
        End Property

        Friend ReadOnly Property Descent As Single
            Get
                Return BaseFont.GetFontDescriptor(ITP.BaseFont.DESCENT, Size)
            End Get
        End Property

        Friend ReadOnly Property BaseFont As ITP.BaseFont
            Get
                If _Base Is Nothing Then _Base = CreateBaseFont()
                Return _Base
            End Get
        End Property

        Protected MustOverride Function CreateBaseFont() As ITP.BaseFont

        ''' <summary>The same font with other bold/italic/underline flags (for the HTML text element).</summary>
        Friend MustOverride Function WithStyle(Style As PdfFontStyle) As PdfFont
    End Class

    Public Class PdfStandardFont
        Inherits PdfFont

        Public Sub New(Family As PdfFontFamily, Size As Single)
            Me.New(Family, Size, PdfFontStyle.Regular)
        End Sub

        Public Sub New(Family As PdfFontFamily, Size As Single, Style As PdfFontStyle)
            MyBase.New(Size, Style)
            Me.FontFamily = Family
        End Sub

        ''' <summary>The family of the prototype (Helvetica if it is no standard font) at a new size and style.</summary>
        Public Sub New(Prototype As PdfFont, Size As Single, Style As PdfFontStyle)
            Me.New(If(TypeOf Prototype Is PdfStandardFont, DirectCast(Prototype, PdfStandardFont).FontFamily, PdfFontFamily.Helvetica), Size, Style)
        End Sub

        Public ReadOnly Property FontFamily As PdfFontFamily

        Protected Overrides Function CreateBaseFont() As ITP.BaseFont
            Dim Name As String
            Select Case FontFamily
                Case PdfFontFamily.Courier
                    Name = If(Bold AndAlso Italic, ITP.BaseFont.COURIER_BOLDOBLIQUE, If(Bold, ITP.BaseFont.COURIER_BOLD, If(Italic, ITP.BaseFont.COURIER_OBLIQUE, ITP.BaseFont.COURIER)))
                Case PdfFontFamily.TimesRoman
                    Name = If(Bold AndAlso Italic, ITP.BaseFont.TIMES_BOLDITALIC, If(Bold, ITP.BaseFont.TIMES_BOLD, If(Italic, ITP.BaseFont.TIMES_ITALIC, ITP.BaseFont.TIMES_ROMAN)))
                Case PdfFontFamily.Symbol
                    Return ITP.BaseFont.CreateFont(ITP.BaseFont.SYMBOL, ITP.BaseFont.CP1252, ITP.BaseFont.NOT_EMBEDDED)
                Case PdfFontFamily.ZapfDingbats
                    Return ITP.BaseFont.CreateFont(ITP.BaseFont.ZAPFDINGBATS, ITP.BaseFont.CP1252, ITP.BaseFont.NOT_EMBEDDED)
                Case Else
                    Name = If(Bold AndAlso Italic, ITP.BaseFont.HELVETICA_BOLDOBLIQUE, If(Bold, ITP.BaseFont.HELVETICA_BOLD, If(Italic, ITP.BaseFont.HELVETICA_OBLIQUE, ITP.BaseFont.HELVETICA)))
            End Select
            Return ITP.BaseFont.CreateFont(Name, ITP.BaseFont.CP1252, ITP.BaseFont.NOT_EMBEDDED)
        End Function

        Friend Overrides Function WithStyle(Style As PdfFontStyle) As PdfFont
            Return New PdfStandardFont(FontFamily, Size, Style)
        End Function
    End Class

    ''' <summary>A TrueType file, embedded; if the file cannot be read, Helvetica stands in.</summary>
    Public Class PdfTrueTypeFont
        Inherits PdfFont

        Private ReadOnly _FileName As String

        Public Sub New(FileName As String, Size As Single, Style As PdfFontStyle)
            MyBase.New(Size, Style)
            _FileName = FileName
        End Sub

        ''' <summary>
        ''' The face of the given font is ignored here: with no file name, CreateBaseFont falls back
        ''' to Helvetica, and the mask 7 keeps only the bold, italic and underline bits. Syncfusion
        ''' instead embeds the given system font.
        ''' </summary>
        Public Sub New(Font As Font, Size As Single)
            MyBase.New(Size, CType(CInt(Font.Style) And 7, PdfFontStyle))
            _FileName = ""
        End Sub

        Protected Overrides Function CreateBaseFont() As ITP.BaseFont
            If Not String.IsNullOrEmpty(_FileName) AndAlso File.Exists(_FileName) Then
                Try
                    Return ITP.BaseFont.CreateFont(_FileName, ITP.BaseFont.CP1252, ITP.BaseFont.EMBEDDED)
                Catch ex As IT.DocumentException
                Catch ex As IOException
                End Try
            End If
            Return New PdfStandardFont(PdfFontFamily.Helvetica, Size, Style).BaseFont
        End Function

        Friend Overrides Function WithStyle(Style As PdfFontStyle) As PdfFont
            If String.IsNullOrEmpty(_FileName) Then Return New PdfStandardFont(PdfFontFamily.Helvetica, Size, Style)
            Return New PdfTrueTypeFont(_FileName, Size, Style)
        End Function
    End Class

    Public Enum PdfLayoutBreakType
        FitPage = 0
        FitElement = 1
        FitColumnsToPage = 2
    End Enum

    Public Enum PdfLayoutType
        Paginate = 0
        OnePage = 1
    End Enum

    Public Class PdfLayoutFormat
        Public Property Break As PdfLayoutBreakType = PdfLayoutBreakType.FitPage
        Public Property Layout As PdfLayoutType = PdfLayoutType.Paginate
    End Class

    Public Class PdfMetafileLayoutFormat
        Inherits PdfLayoutFormat
        ''' <summary>
        ''' Neither flag is read anywhere in this stub; in Syncfusion they decide whether a metafile
        ''' may split text lines or images at a page break.
        ''' </summary>
        Public Property SplitTextLines As Boolean = False
        Public Property SplitImages As Boolean = False
    End Class

    Public Class PdfLayoutResult
        Public Sub New(Page As PdfPage, Bounds As RectangleF)
            Me.Page = Page
            Me.Bounds = Bounds
        End Sub

        Public ReadOnly Property Page As PdfPage
        Public ReadOnly Property Bounds As RectangleF
    End Class

    ''' <summary>
    ''' Records what is drawn on a page (positions in points from the top-left corner of the client
    ''' area) and writes it with iTextSharp when the document is saved.
    ''' </summary>
    Public Class PdfGraphics
        Private ReadOnly _Page As PdfPage
        Private ReadOnly _Operations As New List(Of Action(Of PdfRenderContext))

        Friend Sub New(Page As PdfPage)
            _Page = Page
        End Sub

        Public ReadOnly Property ClientSize As SizeF
            Get
                Return _Page.GetClientSize()
            End Get
        End Property

        Friend Sub Render(Context As PdfRenderContext)
            For Each Operation As Action(Of PdfRenderContext) In _Operations
                Operation(Context)
            Next
        End Sub

        Private Function PdfX(X As Single) As Single
            Return _Page.Margins.Left + X
        End Function

        Private Function PdfY(Y As Single) As Single
            Return _Page.Size.Height - (_Page.Margins.Top + Y)
        End Function

        Public Sub DrawLine(Pen As PdfPen, X1 As Single, Y1 As Single, X2 As Single, Y2 As Single)
            If Pen Is Nothing OrElse Not Pen.IsVisible Then Return
            Dim Farbe As IT.BaseColor = Pen.Color.ToBaseColor
            Dim Breite As Single = Pen.Width
            Dim A As New PointF(PdfX(X1), PdfY(Y1)), B As New PointF(PdfX(X2), PdfY(Y2))
            _Operations.Add(Sub(C)
                                C.Content.SaveState()
                                C.Content.SetColorStroke(Farbe)
                                C.Content.SetLineWidth(Breite)
                                C.Content.MoveTo(A.X, A.Y)
                                C.Content.LineTo(B.X, B.Y)
                                C.Content.Stroke()
                                C.Content.RestoreState()
                            End Sub)
        End Sub

        Public Sub DrawLine(Pen As PdfPen, Point1 As PointF, Point2 As PointF)
            DrawLine(Pen, Point1.X, Point1.Y, Point2.X, Point2.Y)
        End Sub

        Public Sub DrawRectangle(Pen As PdfPen, Brush As PdfBrush, X As Single, Y As Single, Width As Single, Height As Single)
            DrawPolygon(Pen, Brush, {New PointF(X, Y), New PointF(X + Width, Y), New PointF(X + Width, Y + Height), New PointF(X, Y + Height)})
        End Sub

        Public Sub DrawPolygon(Pen As PdfPen, Brush As PdfBrush, Points As PointF())
            If Points Is Nothing OrElse Points.Length < 2 Then Return
            Dim Rand As Boolean = Pen IsNot Nothing AndAlso Pen.IsVisible
            Dim Fuellung As Boolean = Brush IsNot Nothing AndAlso Brush.Color.IsVisible
            If Not Rand AndAlso Not Fuellung Then Return
            Dim Punkte As PointF() = Points.Select(Function(P) New PointF(PdfX(P.X), PdfY(P.Y))).ToArray
            Dim Linie As IT.BaseColor = If(Rand, Pen.Color.ToBaseColor, Nothing)
            Dim Breite As Single = If(Rand, Pen.Width, 0)
            Dim Flaeche As IT.BaseColor = If(Fuellung, Brush.Color.ToBaseColor, Nothing)
            _Operations.Add(Sub(C)
                                C.Content.SaveState()
                                If Linie IsNot Nothing Then C.Content.SetColorStroke(Linie) : C.Content.SetLineWidth(Breite)
                                If Flaeche IsNot Nothing Then C.Content.SetColorFill(Flaeche)
                                C.Content.MoveTo(Punkte(0).X, Punkte(0).Y)
                                For Index As Integer = 1 To Punkte.Length - 1
                                    C.Content.LineTo(Punkte(Index).X, Punkte(Index).Y)
                                Next
                                C.Content.ClosePath()
                                If Linie IsNot Nothing AndAlso Flaeche IsNot Nothing Then
                                    C.Content.FillStroke()
                                ElseIf Flaeche IsNot Nothing Then
                                    C.Content.Fill()
                                Else
                                    C.Content.Stroke()
                                End If
                                C.Content.RestoreState()
                            End Sub)
        End Sub

        ''' <summary>One line of text; Point is the top-left corner of the line.</summary>
        Public Sub DrawString(Text As String, Font As PdfFont, Brush As PdfBrush, Point As PointF)
            DrawString(Text, Font, Brush, Point.X, Point.Y)
        End Sub

        Public Sub DrawString(Text As String, Font As PdfFont, Brush As PdfBrush, X As Single, Y As Single)
            If String.IsNullOrEmpty(Text) OrElse Font Is Nothing Then Return
            Dim Zeilen As String() = Text.Replace(vbCrLf, vbLf).Split(CChar(vbLf))
            For Index As Integer = 0 To Zeilen.Length - 1
                DrawTextRun(Zeilen(Index), Font, If(Brush Is Nothing, New PdfColor(Color.Black), Brush.Color), X, Y + Index * Font.Height)
            Next
        End Sub

        Friend Sub DrawTextRun(Text As String, Font As PdfFont, Color As PdfColor, X As Single, Y As Single)
            If String.IsNullOrEmpty(Text) Then Return
            Dim Basis As ITP.BaseFont = Font.BaseFont
            Dim Groesse As Single = Font.Size
            Dim Farbe As IT.BaseColor = Color.ToBaseColor
            Dim Links As Single = PdfX(X)
            Dim Grundlinie As Single = PdfY(Y) - Font.Ascent
            ' Only the Underline style gets an extra line here, and a Strikeout style is drawn as
            ' plain text; Syncfusion draws the strikeout line through the text.
            Dim Unterstrichen As Boolean = Font.Underline
            Dim Breite As Single = Font.Width(Text)
            _Operations.Add(Sub(C)
                                C.Content.BeginText()
                                C.Content.SetFontAndSize(Basis, Groesse)
                                C.Content.SetColorFill(Farbe)
                                C.Content.SetTextMatrix(Links, Grundlinie)
                                C.Content.ShowText(Text)
                                C.Content.EndText()
                                If Unterstrichen Then
                                    C.Content.SaveState()
                                    C.Content.SetColorStroke(Farbe)
                                    C.Content.SetLineWidth(Math.Max(0.5F, Groesse / 18))
                                    C.Content.MoveTo(Links, Grundlinie - Groesse * 0.12F)
                                    C.Content.LineTo(Links + Breite, Grundlinie - Groesse * 0.12F)
                                    C.Content.Stroke()
                                    C.Content.RestoreState()
                                End If
                            End Sub)
        End Sub

        Friend Sub AddLink(Url As String, X As Single, Y As Single, Width As Single, Height As Single)
            If String.IsNullOrEmpty(Url) Then Return
            Dim Links As Single = PdfX(X), Oben As Single = PdfY(Y), Unten As Single = PdfY(Y + Height)
            _Operations.Add(Sub(C) C.Content.SetAction(New ITP.PdfAction(Url), Links, Unten, Links + Width, Oben))
        End Sub

        Public Sub DrawImage(Image As PdfImage, X As Single, Y As Single)
            If Image Is Nothing Then Return
            DrawImage(Image, X, Y, Image.PhysicalDimension.Width, Image.PhysicalDimension.Height)
        End Sub

        Public Sub DrawImage(Image As PdfImage, Rectangle As RectangleF)
            DrawImage(Image, Rectangle.X, Rectangle.Y, Rectangle.Width, Rectangle.Height)
        End Sub

        Public Sub DrawImage(Image As PdfImage, Point As PointF, Size As SizeF)
            DrawImage(Image, Point.X, Point.Y, Size.Width, Size.Height)
        End Sub

        Public Sub DrawImage(Image As PdfImage, X As Single, Y As Single, Width As Single, Height As Single)
            If Image Is Nothing OrElse Image.Data Is Nothing Then Return
            If Width <= 0 Then Width = Image.PhysicalDimension.Width
            If Height <= 0 Then Height = Image.PhysicalDimension.Height
            Dim Links As Single = PdfX(X), Unten As Single = PdfY(Y + Height)
            _Operations.Add(Sub(C) C.Content.AddImage(C.ImageFor(Image), Width, 0, 0, Height, Links, Unten))
        End Sub

        ''' <summary>A page of another PDF file, its top-left corner at Location.</summary>
        Public Sub DrawPdfTemplate(Template As PdfTemplate, Location As PointF)
            If Template Is Nothing Then Return
            Dim Links As Single = PdfX(Location.X), Unten As Single = PdfY(Location.Y) - Template.Size.Height
            _Operations.Add(Sub(C)
                                Dim Seite As ITP.PdfImportedPage = C.Writer.GetImportedPage(C.ReaderFor(Template.Data), Template.PageNumber)
                                C.Content.AddTemplate(Seite, Links, Unten)
                            End Sub)
        End Sub
    End Class

    ''' <summary>A page of a loaded PDF file, ready to be drawn onto another page.</summary>
    Public Class PdfTemplate
        Friend ReadOnly Data As Byte()
        Friend ReadOnly PageNumber As Integer

        Friend Sub New(Data As Byte(), PageNumber As Integer, Size As SizeF)
            Me.Data = Data
            Me.PageNumber = PageNumber
            Me.Size = Size
        End Sub

        Public ReadOnly Property Size As SizeF
    End Class

    Public Enum PdfImageType
        Bitmap = 0
        Metafile = 1
    End Enum

    ''' <summary>A picture kept as PNG or JPEG bytes; its natural size is 0.75 pt per pixel (96 dpi).</summary>
    Public MustInherit Class PdfImage
        Friend Property Data As Byte()
        Protected _Size As SizeF

        Public Overridable ReadOnly Property PhysicalDimension As SizeF
            Get
                Return _Size
            End Get
        End Property

        Public ReadOnly Property Width As Integer
            Get
                Return CInt(_Size.Width / 0.75F)
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return CInt(_Size.Height / 0.75F)
            End Get
        End Property

        Public Shared Function FromImage(Image As Image) As PdfImage
            If Image Is Nothing Then Throw New ArgumentNullException("Image")
            Return New PdfBitmap(Image)
        End Function

        Public Shared Function FromStream(Stream As Stream) As PdfImage
            Return New PdfBitmap(Stream)
        End Function

        ''' <summary>RTF text as a text block of the given width; the RTF is read by the WinForms RichTextBox.</summary>
        Public Shared Function FromRtf(Rtf As String, Width As Single, Type As PdfImageType) As PdfMetafile
            ' The Type argument is ignored here. The stub keeps only the plain text of the RTF and
            ' lays it out in Helvetica 10, so fonts, colours and other formatting are lost;
            ' Syncfusion renders the formatted RTF as a picture.
            Dim Text As String = Rtf
            Using Box As New System.Windows.Forms.RichTextBox
                Try
                    Box.Rtf = Rtf
                    Text = Box.Text
                Catch ex As ArgumentException
                    Text = If(Rtf, "")
                End Try
            End Using
            Return New PdfMetafile(Text, Width)
        End Function

        ''' <summary>Draws the picture into Bounds; a zero size takes the natural size.</summary>
        Public Function Draw(Page As PdfPage, Bounds As RectangleF, Format As PdfLayoutFormat) As PdfLayoutResult
            Dim Breite As Single = If(Bounds.Width > 0, Bounds.Width, PhysicalDimension.Width)
            Dim Hoehe As Single = If(Bounds.Height > 0, Bounds.Height, PhysicalDimension.Height)
            Dim Seite As PdfPage = Page
            Dim Y As Single = Bounds.Y
            If Format IsNot Nothing AndAlso Format.Layout = PdfLayoutType.Paginate AndAlso Y + Hoehe > Seite.GetClientSize.Height AndAlso Y > 0 Then
                Seite = Seite.NextPage()
                Y = 0
            End If
            Seite.Graphics.DrawImage(Me, Bounds.X, Y, Breite, Hoehe)
            Return New PdfLayoutResult(Seite, New RectangleF(Bounds.X, Y, Breite, Hoehe))
        End Function
    End Class

    Public Class PdfBitmap
        Inherits PdfImage

        Public Sub New(Stream As Stream)
            Me.New(Image.FromStream(Stream))
        End Sub

        Public Sub New(Image As Image)
            Using Puffer As New MemoryStream
                If Image.RawFormat.Guid = Imaging.ImageFormat.Jpeg.Guid Then
                    Image.Save(Puffer, Imaging.ImageFormat.Jpeg)
                Else
                    Image.Save(Puffer, Imaging.ImageFormat.Png)
                End If
                Data = Puffer.ToArray
            End Using
            _Size = New SizeF(Image.Width * 0.75F, Image.Height * 0.75F)
        End Sub

        ''' <summary>
        ''' Quality is stored but never read in this stub: JPEG sources are re-encoded with the
        ''' encoder's default setting and all others become PNG, whereas in Syncfusion this value
        ''' sets the JPEG quality.
        ''' </summary>
        Public Property Quality As Long = 100
    End Class

    ''' <summary>Text read from RTF, laid out like a text element.</summary>
    Public Class PdfMetafile
        Inherits PdfImage

        Private ReadOnly _Text As String
        Private ReadOnly _Font As PdfFont = New PdfStandardFont(PdfFontFamily.Helvetica, 10)

        Friend Sub New(Text As String, Width As Single)
            _Text = If(Text, "")
            Dim Zeilen As Integer = PdfTextLayout.Lines(PdfTextLayout.Runs(_Text, _Font, False), Width).Count
            _Size = New SizeF(Width, Zeilen * _Font.Height)
        End Sub

        Public Overloads Function Draw(Page As PdfPage, X As Single, Y As Single, Format As PdfLayoutFormat) As PdfLayoutResult
            Return PdfTextLayout.Draw(PdfTextLayout.Runs(_Text, _Font, False), New PdfColor(Color.Black), Nothing, Page, X, Y, _Size.Width, Format)
        End Function
    End Class

    ''' <summary>Plain text that wraps within a width and runs on to the next page.</summary>
    Public Class PdfTextElement
        Public Sub New(Text As String, Font As PdfFont)
            Me.Text = Text : Me.Font = Font
        End Sub

        Public Sub New(Text As String, Font As PdfFont, Brush As PdfBrush)
            Me.New(Text, Font)
            Me.Brush = Brush
        End Sub

        ''' <summary>
        ''' The Pen argument is dropped, so text is only filled with the brush colour; in Syncfusion
        ''' a pen given here outlines the glyphs.
        ''' </summary>
        Public Sub New(Text As String, Font As PdfFont, Pen As PdfPen, Brush As PdfBrush, Format As PdfStringFormat)
            Me.New(Text, Font, Brush)
            Me.StringFormat = Format
        End Sub

        Public Property Text As String
        Public Property Font As PdfFont
        Public Property Brush As PdfBrush
        Public Property StringFormat As PdfStringFormat

        Public Function Draw(Page As PdfPage, Location As PointF, Width As Single, Format As PdfLayoutFormat) As PdfLayoutResult
            Dim Farbe As PdfColor = If(Brush Is Nothing, New PdfColor(Color.Black), Brush.Color)
            Return PdfTextLayout.Draw(PdfTextLayout.Runs(Text, Font, False), Farbe, StringFormat, Page, Location.X, Location.Y, Width, Format)
        End Function

        Public Function Draw(Page As PdfPage, Bounds As RectangleF, Format As PdfLayoutFormat) As PdfLayoutResult
            Return Draw(Page, Bounds.Location, Bounds.Width, Format)
        End Function

        Public Function Draw(Page As PdfPage, Location As PointF) As PdfLayoutResult
            Return Draw(Page, Location, 0, New PdfLayoutFormat)
        End Function
    End Class

    ''' <summary>Text with &lt;b&gt;, &lt;i&gt;, &lt;u&gt; and &lt;br/&gt; markup; other tags are dropped.</summary>
    Public Class PdfHTMLTextElement
        Public Sub New(HtmlText As String, Font As PdfFont, Brush As PdfBrush)
            Me.HTMLText = HtmlText : Me.Font = Font : Me.Brush = Brush
        End Sub

        Public Property HTMLText As String
        Public Property Font As PdfFont
        Public Property Brush As PdfBrush
        Public Property TextAlign As PdfTextAlignment = PdfTextAlignment.Left

        Public Function Draw(Page As PdfPage, Location As PointF, Width As Single, Format As PdfLayoutFormat) As PdfLayoutResult
            Dim Farbe As PdfColor = If(Brush Is Nothing, New PdfColor(Color.Black), Brush.Color)
            Return PdfTextLayout.Draw(PdfTextLayout.Runs(HTMLText, Font, True), Farbe, New PdfStringFormat(TextAlign), Page, Location.X, Location.Y, Width, Format)
        End Function
    End Class

    ''' <summary>Word wrapping and page flow shared by the text elements, the grid and the link.</summary>
    Friend NotInheritable Class PdfTextLayout

        Friend NotInheritable Class Run
            Friend Text As String
            Friend Font As PdfFont
            Friend IsBreak As Boolean
        End Class

        Private Sub New()
        End Sub

        ''' <summary>Splits text into words (each keeps its trailing space) and line breaks.</summary>
        Friend Shared Function Runs(Text As String, Font As PdfFont, Html As Boolean) As List(Of Run)
            Dim Ergebnis As New List(Of Run)
            If Font Is Nothing Then Font = New PdfStandardFont(PdfFontFamily.Helvetica, 8)
            Dim Quelle As String = If(Text, "").Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
            Dim Stil As PdfFontStyle = Font.Style
            Dim Wort As New System.Text.StringBuilder
            Dim Schrift As PdfFont = Font
            Dim Abschliessen = Sub()
                                   If Wort.Length > 0 Then Ergebnis.Add(New Run With {.Text = Wort.ToString, .Font = Schrift})
                                   Wort.Clear()
                               End Sub
            Dim Index As Integer = 0
            While Index < Quelle.Length
                Dim Zeichen As Char = Quelle(Index)
                If Html AndAlso Zeichen = "<"c AndAlso Quelle.IndexOf(">"c, Index) > Index Then
                    Dim Ende As Integer = Quelle.IndexOf(">"c, Index)
                    Dim Tag As String = Quelle.Substring(Index + 1, Ende - Index - 1).Trim.ToLowerInvariant.Replace(" ", "")
                    Abschliessen()
                    Select Case Tag
                        Case "b", "strong" : Stil = Stil Or PdfFontStyle.Bold
                        Case "/b", "/strong" : Stil = Stil And Not PdfFontStyle.Bold
                        Case "i", "em" : Stil = Stil Or PdfFontStyle.Italic
                        Case "/i", "/em" : Stil = Stil And Not PdfFontStyle.Italic
                        Case "u" : Stil = Stil Or PdfFontStyle.Underline
                        Case "/u" : Stil = Stil And Not PdfFontStyle.Underline
                        Case "br", "br/", "/p" : Ergebnis.Add(New Run With {.IsBreak = True})
                    End Select
                    Schrift = If(Stil = Font.Style, Font, Font.WithStyle(Stil))
                    Index = Ende + 1
                    Continue While
                End If
                If Zeichen = vbLf Then
                    Abschliessen()
                    Ergebnis.Add(New Run With {.IsBreak = True})
                ElseIf Zeichen = vbTab Then
                    Wort.Append("    ")
                Else
                    Wort.Append(Zeichen)
                    If Zeichen = " "c Then Abschliessen()
                End If
                Index += 1
            End While
            Abschliessen()
            If Html Then
                For Each Teil As Run In Ergebnis
                    If Teil.Text IsNot Nothing Then Teil.Text = System.Net.WebUtility.HtmlDecode(Teil.Text)
                Next
            End If
            Return Ergebnis
        End Function

        ''' <summary>Fills lines up to Width (0 or less: no wrapping); a word longer than a line stands alone.</summary>
        Friend Shared Function Lines(Words As List(Of Run), Width As Single) As List(Of List(Of Run))
            Dim Ergebnis As New List(Of List(Of Run))
            Dim Zeile As New List(Of Run)
            Dim Breite As Single = 0
            For Each Wort As Run In Words
                If Wort.IsBreak Then
                    Ergebnis.Add(Zeile) : Zeile = New List(Of Run) : Breite = 0
                    Continue For
                End If
                Dim WortBreite As Single = Wort.Font.Width(Wort.Text)
                If Width > 0 AndAlso Zeile.Count > 0 AndAlso Breite + Wort.Font.Width(Wort.Text.TrimEnd) > Width Then
                    Ergebnis.Add(Zeile) : Zeile = New List(Of Run) : Breite = 0
                    If Wort.Text.Trim = "" Then Continue For
                End If
                Zeile.Add(Wort)
                Breite += WortBreite
            Next
            If Zeile.Count > 0 OrElse Ergebnis.Count = 0 Then Ergebnis.Add(Zeile)
            Return Ergebnis
        End Function

        Friend Shared Function LineHeight(Line As List(Of Run), Font As PdfFont) As Single
            Dim Hoehe As Single = 0
            For Each Wort As Run In Line
                Hoehe = Math.Max(Hoehe, Wort.Font.Height)
            Next
            If Hoehe <= 0 Then Hoehe = If(Font Is Nothing, 10, Font.Height)
            Return Hoehe
        End Function

        Friend Shared Function LineWidth(Line As List(Of Run)) As Single
            Dim Breite As Single = 0
            For Index As Integer = 0 To Line.Count - 1
                Dim Text As String = If(Index = Line.Count - 1, Line(Index).Text.TrimEnd, Line(Index).Text)
                Breite += Line(Index).Font.Width(Text)
            Next
            Return Breite
        End Function

        ''' <summary>Draws the lines from (X, Y) in Width; with Paginate a line that does not fit goes to the next page.</summary>
        Friend Shared Function Draw(Words As List(Of Run), Color As PdfColor, Format As PdfStringFormat, Page As PdfPage, X As Single, Y As Single, Width As Single, Layout As PdfLayoutFormat) As PdfLayoutResult
            If Width <= 0 Then Width = Page.GetClientSize.Width - X
            Dim Umbruch As Boolean = Layout Is Nothing OrElse Layout.Layout = PdfLayoutType.Paginate
            Dim Ausrichtung As PdfTextAlignment = If(Format Is Nothing, PdfTextAlignment.Left, Format.Alignment)
            Dim Seite As PdfPage = Page
            Dim Oben As Single = Y
            Dim Aktuell As Single = Y
            Dim Breiteste As Single = 0
            Dim SchriftVorgabe As PdfFont = If(Words.Count > 0, Words(0).Font, Nothing)
            For Each Zeile As List(Of Run) In Lines(Words, Width)
                Dim Hoehe As Single = LineHeight(Zeile, SchriftVorgabe)
                If Umbruch AndAlso Aktuell + Hoehe > Seite.GetClientSize.Height AndAlso Aktuell > 0 Then
                    Seite = Seite.NextPage()
                    Aktuell = 0
                    Oben = 0
                End If
                Dim Breite As Single = LineWidth(Zeile)
                Breiteste = Math.Max(Breiteste, Breite)
                Dim Links As Single = X
                ' Only Center and Right move the line; Justify falls through to left alignment in
                ' this stub, while Syncfusion spreads justified lines across the full width.
                If Ausrichtung = PdfTextAlignment.Center Then Links = X + (Width - Breite) / 2
                If Ausrichtung = PdfTextAlignment.Right Then Links = X + Width - Breite
                For Each Wort As Run In Zeile
                    Seite.Graphics.DrawTextRun(Wort.Text, Wort.Font, Color, Links, Aktuell)
                    Links += Wort.Font.Width(Wort.Text)
                Next
                Aktuell += Hoehe
            Next
            Return New PdfLayoutResult(Seite, New RectangleF(X, Oben, Math.Min(Breiteste, Width), Aktuell - Oben))
        End Function
    End Class

End Namespace

Namespace Syncfusion.Pdf.Grid

    Public Class PdfGridStyle
        Public Property Font As PdfFont
        Public Property TextBrush As PdfBrush
        Public Property CellSpacing As Single = 0
        Public Property CellPadding As New PdfPaddings
    End Class

    Public Class PdfBorders
        Public Property Left As PdfPen
        Public Property Right As PdfPen
        Public Property Top As PdfPen
        Public Property Bottom As PdfPen

        Public Property All As PdfPen
            Get
                Return Top
            End Get
            Set(value As PdfPen)
                Left = value : Right = value : Top = value : Bottom = value
            End Set
        End Property
    End Class

    Public Class PdfGridCellStyle
        Public Property Font As PdfFont
        Public Property TextBrush As PdfBrush
        Public Property BackgroundBrush As PdfBrush
        Public Property CellPadding As PdfPaddings
        Public Property Borders As New PdfBorders
    End Class

    Public Class PdfGridCell
        Public Property Value As Object = ""
        Public Property Style As PdfGridCellStyle
        Public Property StringFormat As New PdfStringFormat
        Public Property ColumnSpan As Integer = 1
    End Class

    Partial Public Class PdfGridRow
        Public ReadOnly Property Cells As New List(Of PdfGridCell)
        Public Property Height As Single = 0
    End Class

    Public Class PdfGridColumn
        Public Property Width As Single = 0
    End Class

    Partial Public Class PdfGridRowCollection
        Inherits List(Of PdfGridRow)
        Private ReadOnly _Grid As PdfGrid

        Friend Sub New(Grid As PdfGrid)
            _Grid = Grid
        End Sub

        Public Overloads Function Add() As PdfGridRow
            Dim Zeile As New PdfGridRow
            For Index As Integer = 1 To _Grid.Columns.Count
                Zeile.Cells.Add(New PdfGridCell)
            Next
            MyBase.Add(Zeile)
            Return Zeile
        End Function
    End Class

    Public Class PdfGridColumnCollection
        Inherits List(Of PdfGridColumn)

        Public Overloads Sub Add(Count As Integer)
            For Index As Integer = 1 To Count
                MyBase.Add(New PdfGridColumn)
            Next
        End Sub
    End Class

    ''' <summary>A table: columns, header rows and rows of cells, drawn with borders and page flow.</summary>
    Public Class PdfGrid
        Public Sub New()
            Rows = New PdfGridRowCollection(Me)
            Headers = New PdfGridRowCollection(Me)
        End Sub

        Public ReadOnly Property Rows As PdfGridRowCollection
        Public ReadOnly Property Headers As PdfGridRowCollection
        Public ReadOnly Property Columns As New PdfGridColumnCollection
        Public Property Style As New PdfGridStyle
        ''' <summary>
        ''' This property is never read here: a row that does not fit is always moved whole to the
        ''' next page and never split; in Syncfusion, True lets a tall row continue onto the next
        ''' page.
        ''' </summary>
        Public Property AllowRowBreakAcrossPages As Boolean = True
        Public Property RepeatHeader As Boolean = False

        Public WriteOnly Property DataSource As Object
            Set(value As Object)
                Rows.Clear() : Headers.Clear() : Columns.Clear()
                Dim Tabelle As DataTable = TryCast(value, DataTable)
                If Tabelle Is Nothing AndAlso TypeOf value Is DataView Then Tabelle = DirectCast(value, DataView).ToTable
                If Tabelle Is Nothing Then Return
                Columns.Add(Tabelle.Columns.Count)
                Dim Kopf As PdfGridRow = Headers.Add()
                For Index As Integer = 0 To Tabelle.Columns.Count - 1
                    Kopf.Cells(Index).Value = Tabelle.Columns(Index).ColumnName
                Next
                For Each Zeile As DataRow In Tabelle.Rows
                    Dim Ziel As PdfGridRow = Rows.Add()
                    For Index As Integer = 0 To Tabelle.Columns.Count - 1
                        Ziel.Cells(Index).Value = If(Zeile.IsNull(Index), "", Zeile(Index).ToString)
                    Next
                Next
            End Set
        End Property

        Public Function Draw(Page As PdfPage, Location As PointF) As PdfLayoutResult
            Return Draw(Page, Location.X, Location.Y, 0)
        End Function

        Public Function Draw(Page As PdfPage, X As Single, Y As Single, Width As Single) As PdfLayoutResult
            If Width <= 0 Then Width = Page.GetClientSize.Width - X
            Dim Breiten As Single() = SpaltenBreiten(Width)
            Dim Seite As PdfPage = Page
            Dim Oben As Single = Y
            Dim Aktuell As Single = Y
            Dim Zeichne = Sub(Zeile As PdfGridRow)
                              Dim Hoehe As Single = ZeilenHoehe(Zeile, Breiten)
                              If Aktuell + Hoehe > Seite.GetClientSize.Height AndAlso Aktuell > 0 Then
                                  Seite = Seite.NextPage()
                                  Aktuell = 0 : Oben = 0
                                  If RepeatHeader AndAlso Not Headers.Contains(Zeile) Then
                                      For Each Kopf As PdfGridRow In Headers
                                          Dim KopfHoehe As Single = ZeilenHoehe(Kopf, Breiten)
                                          ZeichneZeile(Seite, Kopf, Breiten, X, Aktuell, KopfHoehe)
                                          Aktuell += KopfHoehe
                                      Next
                                  End If
                              End If
                              ZeichneZeile(Seite, Zeile, Breiten, X, Aktuell, Hoehe)
                              Aktuell += Hoehe
                          End Sub
            For Each Kopf As PdfGridRow In Headers
                Zeichne(Kopf)
            Next
            For Each Zeile As PdfGridRow In Rows
                Zeichne(Zeile)
            Next
            Return New PdfLayoutResult(Seite, New RectangleF(X, Oben, Breiten.Sum, Aktuell - Oben))
        End Function

        ''' <summary>Set widths stay; the rest of the width is shared by the columns without one.</summary>
        Private Function SpaltenBreiten(Width As Single) As Single()
            Dim Ergebnis(Columns.Count - 1) As Single
            Dim Fest As Single = 0, Offen As Integer = 0
            For Each Spalte As PdfGridColumn In Columns
                If Spalte.Width > 0 Then Fest += Spalte.Width Else Offen += 1
            Next
            Dim Rest As Single = If(Offen = 0, 0, Math.Max(1, (Width - Fest) / Offen))
            For Index As Integer = 0 To Columns.Count - 1
                Ergebnis(Index) = If(Columns(Index).Width > 0, Columns(Index).Width, Rest)
            Next
            Return Ergebnis
        End Function

        Private Function SchriftFuer(Zelle As PdfGridCell) As PdfFont
            If Zelle.Style IsNot Nothing AndAlso Zelle.Style.Font IsNot Nothing Then Return Zelle.Style.Font
            If Style IsNot Nothing AndAlso Style.Font IsNot Nothing Then Return Style.Font
            Return New PdfStandardFont(PdfFontFamily.Helvetica, 8)
        End Function

        Private Function PolsterFuer(Zelle As PdfGridCell) As PdfPaddings
            If Zelle.Style IsNot Nothing AndAlso Zelle.Style.CellPadding IsNot Nothing Then Return Zelle.Style.CellPadding
            If Style IsNot Nothing AndAlso Style.CellPadding IsNot Nothing Then Return Style.CellPadding
            Return New PdfPaddings
        End Function

        Private Function FarbeFuer(Zelle As PdfGridCell) As PdfColor
            If Zelle.Style IsNot Nothing AndAlso Zelle.Style.TextBrush IsNot Nothing Then Return Zelle.Style.TextBrush.Color
            If Style IsNot Nothing AndAlso Style.TextBrush IsNot Nothing Then Return Style.TextBrush.Color
            Return New PdfColor(Color.Black)
        End Function

        Private Shared Function Spanne(Zelle As PdfGridCell, Spalte As Integer, Breiten As Single()) As Single
            Dim Summe As Single = 0
            For Index As Integer = Spalte To Math.Min(Breiten.Length - 1, Spalte + Math.Max(1, Zelle.ColumnSpan) - 1)
                Summe += Breiten(Index)
            Next
            Return Summe
        End Function

        Private Function ZeilenHoehe(Zeile As PdfGridRow, Breiten As Single()) As Single
            Dim Hoehe As Single = 0
            Dim Spalte As Integer = 0
            While Spalte < Zeile.Cells.Count AndAlso Spalte < Breiten.Length
                Dim Zelle As PdfGridCell = Zeile.Cells(Spalte)
                Dim Polster As PdfPaddings = PolsterFuer(Zelle)
                Dim Schrift As PdfFont = SchriftFuer(Zelle)
                Dim Innen As Single = Math.Max(1, Spanne(Zelle, Spalte, Breiten) - Polster.Left - Polster.Right)
                Dim Text As String = If(Zelle.Value Is Nothing, "", Zelle.Value.ToString)
                Dim Summe As Single = Polster.Top + Polster.Bottom
                For Each Teil As List(Of PdfTextLayout.Run) In PdfTextLayout.Lines(PdfTextLayout.Runs(Text, Schrift, False), Innen)
                    Summe += PdfTextLayout.LineHeight(Teil, Schrift)
                Next
                Hoehe = Math.Max(Hoehe, Summe)
                Spalte += Math.Max(1, Zelle.ColumnSpan)
            End While
            Return Math.Max(Hoehe, Zeile.Height)
        End Function

        Private Sub ZeichneZeile(Seite As PdfPage, Zeile As PdfGridRow, Breiten As Single(), X As Single, Y As Single, Hoehe As Single)
            Dim Links As Single = X
            Dim Spalte As Integer = 0
            While Spalte < Zeile.Cells.Count AndAlso Spalte < Breiten.Length
                Dim Zelle As PdfGridCell = Zeile.Cells(Spalte)
                Dim Breite As Single = Spanne(Zelle, Spalte, Breiten)
                Dim Polster As PdfPaddings = PolsterFuer(Zelle)
                Dim Rahmen As PdfBorders = If(Zelle.Style IsNot Nothing, Zelle.Style.Borders, Nothing)
                If Zelle.Style IsNot Nothing AndAlso Zelle.Style.BackgroundBrush IsNot Nothing Then
                    Seite.Graphics.DrawRectangle(Nothing, Zelle.Style.BackgroundBrush, Links, Y, Breite, Hoehe)
                End If
                If Rahmen Is Nothing Then
                    Dim Stift As New PdfPen(Color.Black, 0.5F)
                    Rahmen = New PdfBorders With {.All = Stift}
                End If
                Seite.Graphics.DrawLine(Rahmen.Top, Links, Y, Links + Breite, Y)
                Seite.Graphics.DrawLine(Rahmen.Bottom, Links, Y + Hoehe, Links + Breite, Y + Hoehe)
                Seite.Graphics.DrawLine(Rahmen.Left, Links, Y, Links, Y + Hoehe)
                Seite.Graphics.DrawLine(Rahmen.Right, Links + Breite, Y, Links + Breite, Y + Hoehe)
                Dim Text As String = If(Zelle.Value Is Nothing, "", Zelle.Value.ToString)
                If Text <> "" Then
                    Dim Format As New PdfLayoutFormat With {.Layout = PdfLayoutType.OnePage}
                    PdfTextLayout.Draw(PdfTextLayout.Runs(Text, SchriftFuer(Zelle), False), FarbeFuer(Zelle), Zelle.StringFormat, Seite,
                                       Links + Polster.Left, Y + Polster.Top, Math.Max(1, Breite - Polster.Left - Polster.Right), Format)
                End If
                Links += Breite
                Spalte += Math.Max(1, Zelle.ColumnSpan)
            End While
        End Sub
    End Class

End Namespace

Namespace Syncfusion.Pdf.Interactive

    ''' <summary>A line of text that opens Url when clicked.</summary>
    Public Class PdfTextWebLink
        Public Property Url As String = ""
        Public Property Text As String = ""
        Public Property Font As PdfFont
        Public Property Brush As PdfBrush

        Public Function DrawTextWebLink(Page As PdfPage, Location As PointF) As PdfLayoutResult
            Dim Schrift As PdfFont = If(Font, New PdfStandardFont(PdfFontFamily.Helvetica, 10))
            Dim Farbe As PdfColor = If(Brush Is Nothing, New PdfColor(Color.Black), Brush.Color)
            Dim Ergebnis As PdfLayoutResult = PdfTextLayout.Draw(PdfTextLayout.Runs(Text, Schrift, False), Farbe, Nothing, Page, Location.X, Location.Y, 0, New PdfLayoutFormat)
            Ergebnis.Page.Graphics.AddLink(Url, Ergebnis.Bounds.X, Ergebnis.Bounds.Y, Ergebnis.Bounds.Width, Ergebnis.Bounds.Height)
            Return Ergebnis
        End Function
    End Class

End Namespace
