Option Explicit On
Imports System.Globalization
Imports System.IO

Namespace Engine

''' <summary>
''' A font at one size and style: either one of the standard PDF fonts (Helvetica, Times, Courier,
''' never embedded) or a TrueType file that is embedded as a WinAnsi subset. Measures text in
''' points; every text this engine writes is WinAnsi encoded.
''' </summary>
Public NotInheritable Class PdfFont

   Private ReadOnly _Family As PdfFontFamily
   Private ReadOnly _FontFile As String
   Private ReadOnly _Reader As TrueTypeReader
   Private ReadOnly _Size As Single
   Private ReadOnly _Bold As Boolean
   Private ReadOnly _Italic As Boolean
   Private ReadOnly _Underline As Boolean
   Private ReadOnly _Strikeout As Boolean
   Private _HorizontalScaling As Integer = 100
   Private _StyleProvider As Func(Of Boolean, Boolean, Boolean, PdfFont)

   ''' <summary>A standard font. The style picks the face, e.g. Helvetica-BoldOblique.</summary>
   Public Sub New(Family As PdfFontFamily, Size As Single, Bold As Boolean, Italic As Boolean, Underline As Boolean, Strikeout As Boolean)
      _Family = Family
      _FontFile = ""
      _Size = Size
      _Bold = Bold
      _Italic = Italic
      _Underline = Underline
      _Strikeout = Strikeout
   End Sub

   ''' <summary>
   ''' A TrueType font from a file; the file carries the style. If the file cannot be read, the
   ''' font behaves as Helvetica.
   ''' </summary>
   Public Sub New(FontFile As String, Size As Single, Underline As Boolean, Strikeout As Boolean)
      _Family = PdfFontFamily.Helvetica
      _FontFile = If(FontFile, "").Trim
      _Reader = TrueTypeRegistry.Load(_FontFile)
      _Size = Size
      _Underline = Underline
      _Strikeout = Strikeout
   End Sub

   Public ReadOnly Property Family As PdfFontFamily
      Get
         Return _Family
      End Get
   End Property

   Public ReadOnly Property FontFile As String
      Get
         Return _FontFile
      End Get
   End Property

   Public ReadOnly Property IsTrueType As Boolean
      Get
         Return _Reader IsNot Nothing
      End Get
   End Property

   Public ReadOnly Property Size As Single
      Get
         Return _Size
      End Get
   End Property

   Public ReadOnly Property Bold As Boolean
      Get
         Return _Bold
      End Get
   End Property

   Public ReadOnly Property Italic As Boolean
      Get
         Return _Italic
      End Get
   End Property

   Public ReadOnly Property Underline As Boolean
      Get
         Return _Underline
      End Get
   End Property

   Public ReadOnly Property Strikeout As Boolean
      Get
         Return _Strikeout
      End Get
   End Property

   ''' <summary>Horizontal scaling in percent; 100 is unscaled.</summary>
   Public ReadOnly Property HorizontalScaling As Integer
      Get
         Return _HorizontalScaling
      End Get
   End Property

   ''' <summary>Distance from one baseline to the next, in points.</summary>
   Public ReadOnly Property LineHeight As Double
      Get
         If _Reader IsNot Nothing Then
            Dim Einheiten As Integer = _Reader.Ascent - _Reader.Descent + _Reader.LineGap
            If Einheiten > 0 Then Return Einheiten / 1000.0 * _Size
         End If
         Return 1.2 * _Size
      End Get
   End Property

   ''' <summary>Distance from the top of a line to its baseline, in points.</summary>
   Public ReadOnly Property BaselineOffset As Double
      Get
         If _Reader IsNot Nothing AndAlso _Reader.Ascent > 0 Then
            Return (_Reader.Ascent + _Reader.LineGap / 2.0) / 1000.0 * _Size
         End If
         Return (Oberlaenge() + 100) / 1000.0 * _Size
      End Get
   End Property

   ''' <summary>Width of a character in 1/1000 of the font size (characters WinAnsi lacks are measured as their replacement).</summary>
   Public Function WidthOf(Character As Char) As Integer
      If Not WinAnsiEncoding.IstDarstellbar(Character) OrElse AscW(Character) = 9 Then
         Dim Summe As Integer = 0
         For Each Ersatz As Char In WinAnsiEncoding.Ersatz(Character)
            Summe += ZeichenBreite(Ersatz)
         Next
         Return Summe
      End If
      Return ZeichenBreite(Character)
   End Function

   ''' <summary>Width of a single-line text in points, with horizontal scaling.</summary>
   Public Function MeasureText(Text As String) As Double
      If String.IsNullOrEmpty(Text) Then Return 0
      Dim Summe As Long = 0
      For Each Zeichen As Char In Text
         Summe += WidthOf(Zeichen)
      Next
      Return Summe * _Size / 1000.0 * _HorizontalScaling / 100.0
   End Function

   ''' <summary>
   ''' The same font in another style. A style provider (set by <see cref="PdfLegacyFont"/>) picks
   ''' the file for the style; otherwise standard fonts switch their face and TrueType fonts keep
   ''' their file.
   ''' </summary>
   Public Function WithStyle(Bold As Boolean, Italic As Boolean, Underline As Boolean) As PdfFont
      Dim Ergebnis As PdfFont
      If _StyleProvider IsNot Nothing Then
         Ergebnis = _StyleProvider(Bold, Italic, Underline)
      ElseIf _FontFile <> "" Then
         Ergebnis = New PdfFont(_FontFile, _Size, Underline, _Strikeout)
      Else
         Ergebnis = New PdfFont(_Family, _Size, Bold, Italic, Underline, _Strikeout)
      End If
      If Ergebnis Is Nothing Then Return Me
      If Ergebnis._StyleProvider Is Nothing Then Ergebnis._StyleProvider = _StyleProvider
      Ergebnis._HorizontalScaling = _HorizontalScaling
      Return Ergebnis
   End Function

   Public Function WithHorizontalScaling(Percent As Integer) As PdfFont
      Dim Kopie As PdfFont = DirectCast(MemberwiseClone(), PdfFont)
      Kopie._HorizontalScaling = If(Percent <= 0, 100, Percent)
      Return Kopie
   End Function

   Public Sub SetStyleProvider(Provider As Func(Of Boolean, Boolean, Boolean, PdfFont))
      _StyleProvider = Provider
   End Sub

#Region "Resources"

   ''' <summary>The PostScript name of a standard face, e.g. Times-BoldItalic.</summary>
   Friend ReadOnly Property BaseFontName As String
      Get
         If _Reader IsNot Nothing Then Return _Reader.PostScriptName.Replace(" ", "")
         Select Case _Family
            Case PdfFontFamily.Times
               If _Bold AndAlso _Italic Then Return "Times-BoldItalic"
               If _Bold Then Return "Times-Bold"
               If _Italic Then Return "Times-Italic"
               Return "Times-Roman"
            Case PdfFontFamily.Courier
               If _Bold AndAlso _Italic Then Return "Courier-BoldOblique"
               If _Bold Then Return "Courier-Bold"
               If _Italic Then Return "Courier-Oblique"
               Return "Courier"
            Case Else
               If _Bold AndAlso _Italic Then Return "Helvetica-BoldOblique"
               If _Bold Then Return "Helvetica-Bold"
               If _Italic Then Return "Helvetica-Oblique"
               Return "Helvetica"
         End Select
      End Get
   End Property

   ''' <summary>Fonts with the same key share one font dictionary in the file.</summary>
   Friend ReadOnly Property ResourceKey As String
      Get
         If _Reader IsNot Nothing Then Return "TT:" & TrueTypeRegistry.FullPath(_FontFile)
         Return BaseFontName
      End Get
   End Property

   Friend Function CreateResource(Writer As PdfWriter) As PdfObject
      Dim Schrift As New PdfDictionary
      Schrift.PutName("Type", "Font")
      If _Reader Is Nothing Then
         Schrift.PutName("Subtype", "Type1")
         Schrift.PutName("BaseFont", BaseFontName)
         Schrift.PutName("Encoding", "WinAnsiEncoding")
         Return Schrift
      End If

      ' A subset keeps the glyph IDs, so only the used WinAnsi range needs to be present. If the
      ' subset cannot be built, the whole file is embedded.
      Dim Daten As Byte() = _Reader.WinAnsiTeilmenge
      Dim Name As String = BaseFontName
      If Daten IsNot Nothing Then
         Name = "NNPDFA+" & Name
      Else
         Daten = _Reader.Data
      End If
      Dim Datei As New PdfStream(Daten)
      Datei.PutInt("Length1", Daten.Length)
      Writer.AddObject(Datei)

      Dim Beschreibung As New PdfDictionary
      Beschreibung.PutName("Type", "FontDescriptor")
      Beschreibung.PutName("FontName", Name)
      ' 32 = nonsymbolic (glyphs found through the Unicode cmap), 1 = fixed pitch.
      Beschreibung.PutInt("Flags", If(_Reader.IsFixedPitch, 33, 32))
      Dim Box As Integer() = _Reader.FontBBox
      Beschreibung.Put("FontBBox", New PdfArray(Box(0), Box(1), Box(2), Box(3)))
      Beschreibung.Put("ItalicAngle", New PdfNumber(_Reader.ItalicAngle))
      Beschreibung.PutInt("Ascent", _Reader.Ascent)
      Beschreibung.PutInt("Descent", _Reader.Descent)
      Beschreibung.PutInt("CapHeight", _Reader.CapHeight)
      Beschreibung.PutInt("StemV", _Reader.StemV)
      Beschreibung.Put("FontFile2", Datei)
      Writer.AddObject(Beschreibung)

      Dim Breiten As New PdfArray
      For Code As Integer = 32 To 255
         Dim Unicode As Integer = WinAnsiEncoding.ToUnicode(Code)
         Breiten.Add(New PdfNumber(If(Unicode < 0, 0, _Reader.WidthOf(Unicode))))
      Next
      Schrift.PutName("Subtype", "TrueType")
      Schrift.PutName("BaseFont", Name)
      Schrift.PutInt("FirstChar", 32)
      Schrift.PutInt("LastChar", 255)
      Schrift.Put("Widths", Breiten)
      Schrift.PutName("Encoding", "WinAnsiEncoding")
      Schrift.Put("FontDescriptor", Beschreibung)
      Return Schrift
   End Function

#End Region

#Region "Metrics"

   Private Function ZeichenBreite(Character As Char) As Integer
      If _Reader IsNot Nothing Then
         Dim Breite As Integer = _Reader.WidthOf(AscW(Character))
         If Breite > 0 OrElse AscW(Character) = 32 Then Return Breite
         ' A glyph the file lacks is shown as .notdef; its width is taken from the space.
         Return _Reader.WidthOf(32)
      End If
      Dim Code As Integer = WinAnsiEncoding.GetCode(Character)
      If Code < 32 OrElse Code > 255 Then Return 0
      Return Breiten()(Code - 32)
   End Function

   Private Function Breiten() As Integer()
      Select Case _Family
         Case PdfFontFamily.Times
            If _Bold AndAlso _Italic Then Return PdfStandardFontMetrics.TimesBoldItalic
            If _Bold Then Return PdfStandardFontMetrics.TimesBold
            If _Italic Then Return PdfStandardFontMetrics.TimesItalic
            Return PdfStandardFontMetrics.TimesRoman
         Case PdfFontFamily.Courier
            If _Bold AndAlso _Italic Then Return PdfStandardFontMetrics.CourierBoldOblique
            If _Bold Then Return PdfStandardFontMetrics.CourierBold
            If _Italic Then Return PdfStandardFontMetrics.CourierOblique
            Return PdfStandardFontMetrics.Courier
         Case Else
            If _Bold AndAlso _Italic Then Return PdfStandardFontMetrics.HelveticaBoldOblique
            If _Bold Then Return PdfStandardFontMetrics.HelveticaBold
            If _Italic Then Return PdfStandardFontMetrics.HelveticaOblique
            Return PdfStandardFontMetrics.Helvetica
      End Select
   End Function

   ''' <summary>Ascender of the standard faces in 1/1000 em.</summary>
   Private Function Oberlaenge() As Integer
      Select Case _Family
         Case PdfFontFamily.Times : Return 683
         Case PdfFontFamily.Courier : Return 629
         Case Else : Return 718
      End Select
   End Function

#End Region

End Class

''' <summary>
''' Loads each TrueType file at most once. A bare file name is looked up in the working directory,
''' the program directory and the system font folders.
''' </summary>
Friend NotInheritable Class TrueTypeRegistry

   Private Shared ReadOnly _Cache As New Dictionary(Of String, TrueTypeReader)(StringComparer.OrdinalIgnoreCase)
   Private Shared ReadOnly _Lock As New Object

   Private Sub New()
   End Sub

   ''' <summary>Returns Nothing for an empty name, a missing file or a file that is no valid TrueType font.</summary>
   Public Shared Function Load(FontFile As String) As TrueTypeReader
      Dim Pfad As String = FullPath(FontFile)
      If Pfad = "" Then Return Nothing
      SyncLock _Lock
         Dim Reader As TrueTypeReader = Nothing
         If _Cache.TryGetValue(Pfad, Reader) Then Return Reader
         Try
            Reader = New TrueTypeReader(File.ReadAllBytes(Pfad))
         Catch ex As IOException
            Reader = Nothing
         Catch ex As UnauthorizedAccessException
            Reader = Nothing
         End Try
         If Reader IsNot Nothing AndAlso Not Reader.IsValid Then Reader = Nothing
         _Cache(Pfad) = Reader
         Return Reader
      End SyncLock
   End Function

   ''' <summary>The full path of an existing font file, or "" if none is found.</summary>
   Public Shared Function FullPath(FontFile As String) As String
      Dim Name As String = If(FontFile, "").Trim
      If Name = "" Then Return ""
      Try
         If File.Exists(Name) Then Return Path.GetFullPath(Name)
         If Path.IsPathRooted(Name) Then Return ""
         Dim Ordner As New List(Of String) From {
            AppDomain.CurrentDomain.BaseDirectory,
            Environment.GetFolderPath(Environment.SpecialFolder.Fonts)}
         For Each Verzeichnis As String In Ordner
            If String.IsNullOrEmpty(Verzeichnis) Then Continue For
            Dim Kandidat As String = Path.Combine(Verzeichnis, Name)
            If File.Exists(Kandidat) Then Return Path.GetFullPath(Kandidat)
         Next
         For Each Wurzel As String In {"/usr/share/fonts", "/usr/local/share/fonts"}
            If Not Directory.Exists(Wurzel) Then Continue For
            For Each Kandidat As String In Directory.GetFiles(Wurzel, Path.GetFileName(Name), SearchOption.AllDirectories)
               Return Kandidat
            Next
         Next
      Catch ex As ArgumentException
         Return ""
      Catch ex As IOException
         Return ""
      Catch ex As UnauthorizedAccessException
         Return ""
      End Try
      Return ""
   End Function

End Class

End Namespace
