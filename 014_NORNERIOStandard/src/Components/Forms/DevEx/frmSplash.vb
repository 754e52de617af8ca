Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Namespace Components.Forms.DevEx
Public Class frmSplash
  Inherits Controls.DevEx.frmBase

  ''' <summary>
  ''' Margins and block spacing are multiples of the font height: with a font height of 16, CInt
  ''' gives left 26, right 13, bottom 11 and spacing 6 pixels.
  ''' </summary>
  Private Const cRandLinks As Double = 1.6
  Private Const cRandRechts As Double = 0.8
  Private Const cRandUnten As Double = 0.7
  Private Const cAbstandBlock As Double = 0.4

  Public Sub New()

    InitializeComponent()

    DoubleBuffered = True
    SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)

  End Sub

  Public Property Image As Drawing.Image
    Get
      Return _Bild
    End Get
    Set(value As Drawing.Image)
      _Bild = value
      LeinwandZeichnen()
    End Set
  End Property
  Private _Bild As Drawing.Image = Nothing

  Public Property InfoStatus As String
    Get
      Return _Status
    End Get
    Set(value As String)
      ' Nothing becomes an empty string and surrounding blanks are trimmed, so the drawing code
      ' never sees Nothing.
      _Status = If(value, "").Trim
      LeinwandZeichnen()
    End Set
  End Property
  Private _Status As String = ""

  Public Property InfoVersion As String
    Get
      Return _Version
    End Get
    Set(value As String)
      _Version = If(value, "").Trim
      LeinwandZeichnen()
    End Set
  End Property
  Private _Version As String = ""

  Public Property InfoCopyright As String
    Get
      Return _Copyright
    End Get
    Set(value As String)
      _Copyright = If(value, "").Trim
      LeinwandZeichnen()
    End Set
  End Property
  Private _Copyright As String = ""

  ''' <summary>
  ''' Corner rounding needs a window handle, so it is applied whenever a handle is created,
  ''' including a recreated one.
  ''' </summary>
  Protected Overrides Sub OnHandleCreated(e As EventArgs)
    MyBase.OnHandleCreated(e)

    EckenAbrunden()

  End Sub

  Protected Overrides Sub OnClientSizeChanged(e As EventArgs)
    MyBase.OnClientSizeChanged(e)

    LeinwandZeichnen()

  End Sub

  Protected Overrides Sub OnFontChanged(e As EventArgs)
    MyBase.OnFontChanged(e)

    LeinwandZeichnen()

  End Sub

  Private Sub LeinwandZeichnen()
    ' A Bitmap cannot be created with a zero dimension, so an unsized or minimised form is
    ' skipped.
    If ClientSize.Width < 1 OrElse ClientSize.Height < 1 Then Exit Sub

    Dim NeueLeinwand As New Bitmap(ClientSize.Width, ClientSize.Height)
    'Eigene Leinwand zeichnen
    Using Grafik As Graphics = Graphics.FromImage(NeueLeinwand)
      Grafik.Clear(Color.White)

      If _Bild IsNot Nothing Then
        ' The height keeps the aspect ratio at full width, e.g. an 800x400 image on a
        ' 500-pixel-wide form is drawn 500x250 from the top-left corner, and the texts are drawn
        ' over it afterwards.
        Dim ZielHoehe As Integer = CInt(CDbl(_Bild.Height) * ClientSize.Width / _Bild.Width)

        Grafik.InterpolationMode = InterpolationMode.HighQualityBicubic
        Grafik.PixelOffsetMode = PixelOffsetMode.HighQuality
        Grafik.DrawImage(_Bild, New Rectangle(0, 0, ClientSize.Width, ZielHoehe))
      End If

      TexteZeichnen(Grafik)
    End Using

    'Leinwand einbauen
    BackgroundImage = NeueLeinwand
    BackgroundImageLayout = ImageLayout.None

    ' The old bitmap is disposed only after the new one is the background, so the form never
    ' points at a disposed image.
    _Leinwand?.Dispose()
    _Leinwand = NeueLeinwand

    If IsHandleCreated AndAlso Visible Then Refresh()

  End Sub
  Private _Leinwand As Bitmap = Nothing

  Private Sub TexteZeichnen(Grafik As Graphics)
    Dim Schrift As Font = Font
    Dim EinDoppelt As Integer = Schrift.Height

    'Einheiten im Vielfachen der Schrifthöhe festlegen
    Dim RandLinks As Integer = CInt(EinDoppelt * cRandLinks)
    Dim RandRechts As Integer = CInt(EinDoppelt * cRandRechts)
    Dim RandUnten As Integer = CInt(EinDoppelt * cRandUnten)
    Dim Abstand As Integer = CInt(EinDoppelt * cAbstandBlock)
    Dim Breite As Integer = ClientSize.Width - RandLinks - RandRechts

    Grafik.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
    Using FormatRechts As New StringFormat(StringFormatFlags.NoWrap),
      FormatLinks As New StringFormat(StringFormatFlags.NoWrap),
      PinselSchwarz As New SolidBrush(Color.Black)

      'Rechtsbündig (oben und unten)
      FormatRechts.Alignment = StringAlignment.Far
      FormatRechts.LineAlignment = StringAlignment.Near

      'Linksbündig (zentriert)
      FormatLinks.Alignment = StringAlignment.Near
      FormatLinks.LineAlignment = StringAlignment.Near
      FormatLinks.Trimming = StringTrimming.EllipsisCharacter

      'Höhe des Textes ermitteln
      Dim HoeheCopyright As Integer = TextHoehe(Grafik, _Copyright, Schrift, FormatRechts)
      Dim HoeheVersion As Integer = TextHoehe(Grafik, _Version, Schrift, FormatRechts)

      'Unten rechtsbündig Urheberrecht und Version anzeigen
      Dim PosYCopyright As Integer = ClientSize.Height - RandUnten - HoeheCopyright
      Dim PosYVersion As Integer = PosYCopyright - Abstand - HoeheVersion
      Grafik.DrawString(_Copyright, Schrift, PinselSchwarz, New Rectangle(RandLinks, PosYCopyright, Breite, HoeheCopyright), FormatRechts)
      Grafik.DrawString(_Version, Schrift, PinselSchwarz, New Rectangle(RandLinks, PosYVersion, Breite, HoeheVersion), FormatRechts)

      'Höhe des Textes ermitteln
      Dim HoeheVersionErsteZeile As Integer = TextHoehe(Grafik, ErsteZeile(_Version), Schrift, FormatRechts)

      'Informationstext ausgeben
      Dim PosYInfo As Integer = PosYCopyright - Abstand - HoeheVersionErsteZeile - Abstand - Schrift.Height
      ' The status position counts only the version's first line, so a multi-line version grows
      ' upward beside the status, which is limited to the left half and trimmed with an ellipsis.
      Grafik.DrawString(_Status, Schrift, PinselSchwarz, New Rectangle(RandLinks, PosYInfo, Breite \ 2, Schrift.Height), FormatLinks)

    End Using

  End Sub

  Private Shared Function TextHoehe(Grafik As Graphics, Text As String, Schrift As Font, Format As StringFormat) As Integer
    ' Empty text still reserves one font height, and measured text is rounded up and never
    ' reported below one font height.
    If String.IsNullOrEmpty(Text) Then
      Return Schrift.Height
    Else
      Return Math.Max(CInt(Math.Ceiling(Grafik.MeasureString(Text, Schrift, Integer.MaxValue, Format).Height)), Schrift.Height)
    End If
  End Function

  Private Shared Function ErsteZeile(Text As String) As String
    If String.IsNullOrEmpty(Text) Then Return ""

    ' Returns the text up to the first CR or LF, e.g. "abc" & vbCrLf & "def" gives "abc"; text
    ' without a line break comes back unchanged.
    Dim Index As Integer = Text.IndexOfAny({vbCr, vbLf})
    If Index < 0 Then
      Return Text
    Else
      Return Text.Substring(0, Index)
    End If
  End Function

  ''' <summary>
  ''' Ein Win32-Attribut um die Ecken abzurunden.
  ''' </summary>
  ''' <remarks>Nur Windows 11 unterstützt abgerundete Ecken.</remarks>
  <Runtime.InteropServices.DllImport("dwmapi.dll")>
  Private Shared Function DwmSetWindowAttribute(hwnd As IntPtr, dwAttribute As Integer, ByRef pvAttribute As Integer, cbAttribute As Integer) As Integer
  End Function
  Private Const DWMWA_WINDOW_CORNER_PREFERENCE As Integer = 33
  Private Const DWMWCP_ROUND As Integer = 2

  ''' <summary>
  ''' Zeichnet die Fensterränder abgerundert.
  ''' </summary>
  ''' <remarks>Nur Windows 11 unterstützt abgerundete Ecken.</remarks>
  Private Sub EckenAbrunden()
    Try
      Dim ecke As Integer = DWMWCP_ROUND
      ' The last argument is the byte size of the Integer value; the returned status is ignored
      ' and any exception is swallowed, so a failure leaves the corners as they were.
      DwmSetWindowAttribute(Handle, DWMWA_WINDOW_CORNER_PREFERENCE, ecke, 4)
    Catch ex As Exception
      ' Win32 DwmApi nicht verfügbar/nicht unterstützt
    End Try
  End Sub

  Private Sub frmSplash_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
    ' The background is cleared before the bitmap it points to is disposed.
    BackgroundImage = Nothing

    _Leinwand?.Dispose()
    _Leinwand = Nothing
  End Sub

End Class
End Namespace
