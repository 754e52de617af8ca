' Turns a color, a size and optional TrueType font file paths into Syncfusion PDF fonts and a
' matching brush. GetFont picks a font file from the bold and italic flags and loads it as a
' PdfTrueTypeFont if the file exists. Otherwise it falls back to the built-in Helvetica with the
' same style flags. FontRegular and FontBold pass the FontSize property to GetFont. Those two
' properties and Brush create a new object on every read, so property changes take effect at the
' next access.
Namespace SyncfusionPDF

Public Class PDFFont

    Public Property FontColor As Drawing.Color = Drawing.Color.Black
    Public Property FontSize As Integer = 10

    ''' <summary>
    ''' These are paths to TrueType files for each style. An empty or nonexistent path makes GetFont
    ''' use Helvetica for that style instead.
    ''' </summary>
    Public Property FontFile_Regular As String = ""
    Public Property FontFile_Bold As String = ""
    Public Property FontFile_Italic As String = ""
    Public Property FontFile_ItalicBold As String = ""

    Public ReadOnly Property FontRegular() As Syncfusion.Pdf.Graphics.PdfFont
        Get
            Return GetFont(FontSize, False, False, False)
        End Get
    End Property

    Public ReadOnly Property FontBold() As Syncfusion.Pdf.Graphics.PdfFont
        Get
            Return GetFont(FontSize, True, False, False)
        End Get
    End Property


    ''' <summary>
    ''' The FontSize parameter shadows the property of the same name, so any size can be requested
    ''' regardless of the stored default. The file is chosen by the bold and italic flags alone:
    ''' bold plus italic uses FontFile_ItalicBold, bold uses FontFile_Bold, italic uses
    ''' FontFile_Italic, and everything else uses FontFile_Regular. Underline is only added to the
    ''' style flags.
    ''' </summary>
    Public Function GetFont(FontSize As Integer, IsBold As Boolean, IsItalic As Boolean, IsUnderline As Boolean) As Syncfusion.Pdf.Graphics.PdfFont
        Dim retval As Syncfusion.Pdf.Graphics.PdfFont

        ' The branches run from most flags to fewest, so a combination is matched before its
        ' single-flag cases. For example, bold with underline but no italic fails the first two
        ' tests and lands in the third branch.
        If IsBold And IsItalic And IsUnderline Then
            ' IO.File.Exists returns False for an empty path instead of throwing, so the default
            ' empty property quietly selects the Helvetica fallback.
            If IO.File.Exists(FontFile_ItalicBold) Then
                retval = New Syncfusion.Pdf.Graphics.PdfTrueTypeFont(FontFile_ItalicBold, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold Or Syncfusion.Pdf.Graphics.PdfFontStyle.Italic Or Syncfusion.Pdf.Graphics.PdfFontStyle.Underline)
            Else
                retval = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold Or Syncfusion.Pdf.Graphics.PdfFontStyle.Italic Or Syncfusion.Pdf.Graphics.PdfFontStyle.Underline)
            End If

        ElseIf IsBold And IsItalic Then
            If IO.File.Exists(FontFile_ItalicBold) Then
                retval = New Syncfusion.Pdf.Graphics.PdfTrueTypeFont(FontFile_ItalicBold, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold Or Syncfusion.Pdf.Graphics.PdfFontStyle.Italic)
            Else
                retval = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold Or Syncfusion.Pdf.Graphics.PdfFontStyle.Italic)
            End If

        ElseIf IsBold And IsUnderline Then
            If IO.File.Exists(FontFile_Bold) Then
                retval = New Syncfusion.Pdf.Graphics.PdfTrueTypeFont(FontFile_Bold, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold Or Syncfusion.Pdf.Graphics.PdfFontStyle.Underline)
            Else
                retval = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold Or Syncfusion.Pdf.Graphics.PdfFontStyle.Underline)
            End If

        ElseIf IsItalic And IsUnderline Then
            If IO.File.Exists(FontFile_Italic) Then
                retval = New Syncfusion.Pdf.Graphics.PdfTrueTypeFont(FontFile_Italic, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Italic Or Syncfusion.Pdf.Graphics.PdfFontStyle.Underline)
            Else
                retval = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Italic Or Syncfusion.Pdf.Graphics.PdfFontStyle.Underline)
            End If

        ElseIf IsBold Then
            If IO.File.Exists(FontFile_Bold) Then
                retval = New Syncfusion.Pdf.Graphics.PdfTrueTypeFont(FontFile_Bold, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold)
            Else
                retval = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Bold)
            End If

        ElseIf IsItalic Then
            If IO.File.Exists(FontFile_Italic) Then
                retval = New Syncfusion.Pdf.Graphics.PdfTrueTypeFont(FontFile_Italic, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Italic)
            Else
                retval = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Italic)
            End If

        ElseIf IsUnderline Then
            ' Underline alone still uses the regular file, because underline is drawn as a style
            ' flag rather than taken from a separate font file.
            If IO.File.Exists(FontFile_Regular) Then
                retval = New Syncfusion.Pdf.Graphics.PdfTrueTypeFont(FontFile_Regular, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Underline)
            Else
                retval = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Underline)
            End If

        Else
            If IO.File.Exists(FontFile_Regular) Then
                retval = New Syncfusion.Pdf.Graphics.PdfTrueTypeFont(FontFile_Regular, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Regular)
            Else
                retval = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, FontSize, Syncfusion.Pdf.Graphics.PdfFontStyle.Regular)
            End If
        End If

        Return retval
    End Function


    Public ReadOnly Property Brush As Syncfusion.Pdf.Graphics.PdfSolidBrush
        Get
            ' Each read makes a new brush from the current FontColor. The fonts built here carry
            ' only file, size and style, so the text color comes solely from this brush when
            ' drawing.
            Return New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(FontColor))
        End Get
    End Property

End Class

End Namespace
