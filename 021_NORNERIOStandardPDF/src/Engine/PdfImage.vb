' Turns a System.Drawing image into a PDF image XObject, adds it to the writer and wraps it with
' its pixel size. FromImage first rasterizes metafiles. AusRasterbild then chooses between JPEG
' bytes passed through with DCTDecode (FromJpeg) and raw RGB bytes read by LiesBildpunkte
' (FromRaster). Images with an alpha pixel format always take the raw path, where the alpha
' channel becomes a separate gray soft-mask object linked from the colour image. Temporary bitmaps
' created along the way are disposed before FromImage returns.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Engine

    ''' <summary>
    ''' Eingebettetes Bild, bereit zur Ausgabe: Daten als DCTDecode (JPEG) oder als Bildpunkte,
    ''' je nachdem was kleiner ist; bei Bildern mit Alphakanal wird eine Transparenzmaske angehaengt.
    ''' KEINE Public Sub New().
    ''' </summary>
    Friend NotInheritable Class PdfImage

#Region "Constructors"
        ''' <summary>
        ''' Private, so instances only come from the factory methods, after the stream has already
        ''' been added to a writer.
        ''' </summary>
        Private Sub New(Resource As PdfStream, Width As Integer, Height As Integer)
            _Resource = Resource
            _Width = Width
            _Height = Height
        End Sub
#End Region

#Region "Private Variables"
        Private ReadOnly _Resource As PdfStream
        Private ReadOnly _Width As Integer
        Private ReadOnly _Height As Integer
#End Region

#Region "Public Properties"
        Public ReadOnly Property Resource As PdfObject
            Get
                Return _Resource
            End Get
        End Property

        Public ReadOnly Property Width As Integer
            Get
                Return _Width
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return _Height
            End Get
        End Property
#End Region

#Region "Public Methods"
        ''' <summary>
        ''' Null or zero-sized images return Nothing instead of throwing. A JpegQuality of 0 or less
        ''' forces the raw pixel path.
        ''' </summary>
        Public Shared Function FromImage(Writer As PdfWriter, Image As Image, Optional JpegQuality As Integer = 85) As PdfImage
            If Image Is Nothing Then Return Nothing
            If Image.Width <= 0 OrElse Image.Height <= 0 Then Return Nothing

            Dim ZwischenBild As Bitmap = Nothing

            Try
                If TypeOf Image Is Metafile Then
                    ZwischenBild = AlsRasterbild(CType(Image, Metafile))
                    ' If rasterizing yields no bitmap, the metafile itself goes on to
                    ' AusRasterbild.
                    If ZwischenBild IsNot Nothing Then Image = ZwischenBild
                End If

                Return AusRasterbild(Writer, Image, JpegQuality)
            Finally
                ' The temporary bitmap belongs to this method and is disposed only after the
                ' PdfImage has been built from it.
                If ZwischenBild IsNot Nothing Then ZwischenBild.Dispose()
            End Try
        End Function

        Private Shared Function AlsRasterbild(Zeichnung As Metafile) As Bitmap
            Dim DpiX As Double = Zeichnung.HorizontalResolution
            Dim DpiY As Double = Zeichnung.VerticalResolution
            ' Resolutions of zero or below fall back to 96.
            If DpiX <= 0 Then DpiX = 96
            If DpiY <= 0 Then DpiY = 96

            ' Rescales the size to 96 dpi: a width of 600 at 300 dpi gives 192 pixels. Max keeps
            ' each side at least 1 pixel.
            Dim Breite As Integer = Math.Max(1, CInt(Zeichnung.Width * 96 / DpiX))
            Dim Hoehe As Integer = Math.Max(1, CInt(Zeichnung.Height * 96 / DpiY))

            Dim Bild As New Bitmap(Breite, Hoehe, PixelFormat.Format32bppArgb)
            Try
                Using Zeichenflaeche As Graphics = Graphics.FromImage(Bild)
                    ' Starting from transparent means areas the metafile does not paint keep alpha
                    ' 0 and are detected below.
                    Zeichenflaeche.Clear(Color.Transparent)
                    Zeichenflaeche.DrawImage(Zeichnung, 0, 0, Breite, Hoehe)
                End Using

                If HatDurchsichtigkeit(Bild) Then
                    Dim Ergebnis As Bitmap = Bild
                    ' Setting Bild to Nothing hands ownership to the caller, so Finally does not
                    ' dispose the returned bitmap.
                    Bild = Nothing
                    Return Ergebnis
                End If

                ' Vollstaendig deckend: auf weissem Grund als 24-bpp-Bild ohne Alphakanal weitergeben.
                Dim Flach As New Bitmap(Breite, Hoehe, PixelFormat.Format24bppRgb)
                Try
                    Using Zeichenflaeche As Graphics = Graphics.FromImage(Flach)
                        Zeichenflaeche.Clear(Color.White)
                        Zeichenflaeche.DrawImage(Bild, 0, 0, Breite, Hoehe)
                    End Using
                Catch
                    ' On failure the new bitmap is released before rethrowing, and Bild is still
                    ' disposed in Finally.
                    Flach.Dispose()
                    Throw
                End Try
                Return Flach
            Finally
                If Bild IsNot Nothing Then Bild.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Prueft, ob ein Bildpunkt des rasterisierten Bildes nicht voll deckend ist (Alpha kleiner 255).
        ''' </summary>
        Private Shared Function HatDurchsichtigkeit(Bild As Bitmap) As Boolean
            Dim Bereich As New Rectangle(0, 0, Bild.Width, Bild.Height)
            ' Locked as 32bppArgb, so each pixel is 4 bytes in B, G, R, A memory order and alpha
            ' sits at offset 3.
            Dim Sperre As BitmapData = Bild.LockBits(Bereich, ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Try
                ' One managed row buffer is reused, and a whole stride row (including padding) is
                ' copied per scan line.
                Dim Zeile(Sperre.Stride - 1) As Byte
                For Hoehe As Integer = 0 To Bild.Height - 1
                    ' The address is computed in 64 bits so large images do not overflow the
                    ' offset.
                    Dim Ort As New IntPtr(Sperre.Scan0.ToInt64 + CLng(Hoehe) * CLng(Sperre.Stride))
                    Marshal.Copy(Ort, Zeile, 0, Sperre.Stride)
                    For Breite As Integer = 0 To Bild.Width - 1
                        ' Returns at the first pixel with alpha below 255.
                        If Zeile(Breite * 4 + 3) <> 255 Then Return True
                    Next
                Next
                Return False
            Finally
                Bild.UnlockBits(Sperre)
            End Try
        End Function

        Private Shared Function AusRasterbild(Writer As PdfWriter, Image As Image, JpegQuality As Integer) As PdfImage
            ' Ein Bild mit Alphakanal muss ueber die Bildpunkt-Umrechnung laufen, damit eine
            ' Transparenzmaske entsteht; sehr kleine Bilder ebenso.
            Dim Transparent As Boolean = System.Drawing.Image.IsAlphaPixelFormat(Image.PixelFormat)
            ' The threshold is a pixel count: 300×400 = 120000 is not tiny, while 300×399 is.
            Dim Winzig As Boolean = CLng(Image.Width) * CLng(Image.Height) < 120000
            If Transparent OrElse Winzig OrElse JpegQuality <= 0 Then Return FromRaster(Writer, Image)

            Dim JpegDaten() As Byte = AlsJpeg(Image, JpegQuality)
            ' The Flate result only serves the length comparison; FromRaster reads the pixels
            ' again.
            Dim FlateDaten() As Byte = AlsFlate(Image)

            ' Jpeg nur, wenn es kleiner ist als die Flate-komprimierten Bildpunkte.
            If JpegDaten IsNot Nothing AndAlso FlateDaten IsNot Nothing AndAlso JpegDaten.Length < FlateDaten.Length Then
                Dim Breite As Integer = 0
                Dim Hoehe As Integer = 0
                ' If the dimensions cannot be read back from the JPEG data, control falls through
                ' to the raw path.
                If LiesJpegMasse(JpegDaten, Breite, Hoehe) Then
                    Return FromJpeg(Writer, JpegDaten, Breite, Hoehe)
                End If
            End If

            Return FromRaster(Writer, Image)
        End Function

        Private Shared Function LiesJpegMasse(Data() As Byte, ByRef Width As Integer, ByRef Height As Integer) As Boolean
            Width = 0
            Height = 0
            ' Accepts only data of at least 4 bytes that starts with the JPEG start-of-image
            ' marker.
            If Data Is Nothing OrElse Data.Length < 4 OrElse Data(0) <> &HFF OrElse Data(1) <> &HD8 Then Return False

            Dim Offset As Integer = 2
            Do While Offset < Data.Length - 1
                ' Bytes between segments that are not FF are skipped one at a time.
                If Data(Offset) <> &HFF Then
                    Offset += 1
                    Continue Do
                End If

                Dim Marke As Byte = Data(Offset + 1)
                If Marke = &HFF Then
                    Offset += 1 ' Padding
                    Continue Do
                End If

                ' These markers have no length field, so only the two marker bytes are skipped.
                If Marke = &HD8 OrElse Marke = &H1 OrElse (Marke >= &HD0 AndAlso Marke <= &HD7) Then
                    Offset += 2
                    Continue Do
                End If

                ' Reaching end-of-image or start-of-scan before a frame header means no size can
                ' be found. The method also gives up if the length bytes would lie past the end.
                If Marke = &HD9 OrElse Marke = &HDA OrElse Offset + 3 >= Data.Length Then Return False
                ' The big-endian 16-bit length counts its own two bytes but not the marker.
                Dim Laenge As Integer = CInt(Data(Offset + 2)) << 8 Or Data(Offset + 3)
                If Laenge < 2 Then Return False

                ' Frame headers carry a precision byte after the length, then height and width as
                ' big-endian 16-bit values; the bytes 01 2C read as 300.
                If Marke >= &HC0 AndAlso Marke <= &HCF AndAlso Marke <> &HC4 AndAlso Marke <> &HC8 AndAlso Marke <> &HCC Then
                    If Offset + 8 >= Data.Length Then Return False
                    Height = CInt(Data(Offset + 5)) << 8 Or Data(Offset + 6)
                    Width = CInt(Data(Offset + 7)) << 8 Or Data(Offset + 8)
                    Return Width > 0 AndAlso Height > 0
                End If

                ' Skips the marker's two bytes plus the segment, so a length of 17 moves Offset
                ' forward by 19.
                Offset += 2 + Laenge
            Loop

            Return False
        End Function

        Private Shared Function AlsJpeg(Image As Image, Quality As Integer) As Byte()
            Dim Codec As ImageCodecInfo = Nothing
            ' Searches the installed GDI+ encoders by format GUID; returns Nothing if there is no
            ' JPEG encoder.
            For Each Info As ImageCodecInfo In ImageCodecInfo.GetImageEncoders
                If Info.FormatID.Equals(ImageFormat.Jpeg.Guid) Then
                    Codec = Info
                    Exit For
                End If
            Next
            If Codec Is Nothing Then Return Nothing

            Using Parameter As New EncoderParameters(1)
                Parameter.Param(0) = New EncoderParameter(Encoder.Quality, CLng(Quality))
                Using Speicher As New MemoryStream()
                    Image.Save(Speicher, Codec, Parameter)
                    Return Speicher.ToArray
                End Using
            End Using
        End Function

        Private Shared Function AlsFlate(Image As Image) As Byte()
            Dim FarbenDaten() As Byte = Nothing
            Dim MasDaten() As Byte = Nothing
            ' Only the colour bytes are compressed; the mask output is discarded.
            LiesBildpunkte(Image, FarbenDaten, MasDaten)
            If FarbenDaten Is Nothing Then Return Nothing
            Return PdfFlate.Compress(FarbenDaten)
        End Function

        Public Shared Function FromJpeg(Writer As PdfWriter, Data() As Byte, Width As Integer, Height As Integer) As PdfImage
            ' The JPEG bytes are stored unchanged and DCTDecode lets the viewer decode them. Width
            ' and Height must match the encoded frame, which is why AusRasterbild reads them from
            ' the data.
            Dim Resource As New PdfStream(Data)
            Resource.PutName("Type", "XObject")
            Resource.PutName("Subtype", "Image")
            Resource.PutInt("Width", Width)
            Resource.PutInt("Height", Height)
            Resource.PutName("ColorSpace", "DeviceRGB")
            Resource.PutInt("BitsPerComponent", 8)
            Resource.PutName("Filter", "DCTDecode")

            ' Added to the writer before wrapping, so the page can reference the resource.
            Writer.AddObject(Resource)
            Return New PdfImage(Resource, Width, Height)
        End Function

        Private Shared Function FromRaster(Writer As PdfWriter, Image As Image) As PdfImage
            Dim Width As Integer = Image.Width
            Dim Height As Integer = Image.Height
            If Width <= 0 OrElse Height <= 0 Then Return Nothing

            ' Uses the same check as LiesBildpunkte, so MaskData is filled exactly when
            ' Transparent is true.
            Dim Transparent As Boolean = System.Drawing.Image.IsAlphaPixelFormat(Image.PixelFormat)

            Dim ColorData() As Byte = Nothing
            Dim MaskData() As Byte = Nothing
            LiesBildpunkte(Image, ColorData, MaskData)
            If ColorData Is Nothing Then Return Nothing

            Dim ColorStream As New PdfStream(ColorData)
            ColorStream.PutName("Type", "XObject")
            ColorStream.PutName("Subtype", "Image")
            ColorStream.PutInt("Width", Width)
            ColorStream.PutInt("Height", Height)
            ColorStream.PutName("ColorSpace", "DeviceRGB")
            ColorStream.PutInt("BitsPerComponent", 8)
            Writer.AddObject(ColorStream)

            If Transparent Then
                Dim MaskStream As New PdfStream(MaskData)
                MaskStream.PutName("Type", "XObject")
                MaskStream.PutName("Subtype", "Image")
                MaskStream.PutInt("Width", Width)
                MaskStream.PutInt("Height", Height)
                ' One gray byte per pixel: alpha 255 is fully opaque and 0 is invisible.
                MaskStream.PutName("ColorSpace", "DeviceGray")
                MaskStream.PutInt("BitsPerComponent", 8)
                ' The mask is added to the writer before its reference is stored under SMask in
                ' the colour stream.
                Writer.AddObject(MaskStream)
                ColorStream.Put("SMask", MaskStream.Reference)
            End If

            Return New PdfImage(ColorStream, Width, Height)
        End Function

        ''' <summary>
        ''' Liest die Bildpunkte des Bildes als Bytes; Farbe als RGB, Maske als Graustufe = Deckung
        ''' (nur bei Bildern mit Alphakanal, sonst bleibt Maske unveraendert).
        ''' </summary>
        Private Shared Sub LiesBildpunkte(Image As Image, ByRef Farbe() As Byte, ByRef Maske() As Byte)
            Dim Width As Integer = Image.Width
            Dim Height As Integer = Image.Height
            Dim HatDurchsichtigkeit As Boolean = System.Drawing.Image.IsAlphaPixelFormat(Image.PixelFormat)

            ' Three bytes per pixel, rows from top to bottom; a 10×2 image needs 60 bytes.
            ReDim Farbe(Width * Height * 3 - 1)
            If HatDurchsichtigkeit Then ReDim Maske(Width * Height - 1)

            ' Redrawing into 32bppArgb brings any source format, including indexed or 24-bit, into
            ' one byte layout.
            Using Umgerechnet As New Bitmap(Width, Height, PixelFormat.Format32bppArgb)
                Using Zeichenflaeche As Graphics = Graphics.FromImage(Umgerechnet)
                    ' Areas the source does not cover stay at alpha 0 and end up invisible in the
                    ' mask.
                    Zeichenflaeche.Clear(Color.Transparent)
                    Zeichenflaeche.DrawImage(Image, 0, 0, Width, Height)
                End Using

                Dim Bereich As New Rectangle(0, 0, Width, Height)
                Dim Sperre As BitmapData = Umgerechnet.LockBits(Bereich, ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
                Try
                    Dim Zeile(Sperre.Stride - 1) As Byte
                    For Hoehe As Integer = 0 To Height - 1
                        Dim Ort As New IntPtr(Sperre.Scan0.ToInt64 + CLng(Hoehe) * CLng(Sperre.Stride))
                        Marshal.Copy(Ort, Zeile, 0, Sperre.Stride)

                        For Breite As Integer = 0 To Width - 1
                            ' BGRA in Byte-Reihenfolge.
                            Dim Anteil As Integer = Breite * 4
                            ' In an image 10 pixels wide, pixel (3,1) starts at (1*10+3)*3 = 39.
                            Dim Stelle As Integer = (Hoehe * Width + Breite) * 3
                            ' Copies the bytes in reverse so BGRA memory order becomes RGB.
                            Farbe(Stelle) = Zeile(Anteil + 2)
                            Farbe(Stelle + 1) = Zeile(Anteil + 1)
                            Farbe(Stelle + 2) = Zeile(Anteil)
                            ' The mask uses the same row order as the colour data, one byte per
                            ' pixel.
                            If HatDurchsichtigkeit Then Maske(Hoehe * Width + Breite) = Zeile(Anteil + 3)
                        Next
                    Next
                Finally
                    Umgerechnet.UnlockBits(Sperre)
                End Try
            End Using
        End Sub
#End Region

    End Class

End Namespace
