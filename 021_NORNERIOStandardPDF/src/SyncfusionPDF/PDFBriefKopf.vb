' Holds the settings for a letter heading as plain properties: sender text, a logo with position
' and size, recipient address, subject and place-and-date line, each text part with its own font
' object, and it does no drawing itself.
Imports System.Drawing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Windows.Forms

Namespace SyncfusionPDF
Public Class PDFBriefkopf
    Public Property AbsenderFont As SyncfusionPDF.PDFFont
    Public Property AbsenderText As String
    ''' <summary>
    ''' Logo starts as Nothing, so code reading it must check for that first.
    ''' </summary>
    Public Property Logo As System.Drawing.Image
    Public Property LogoPosX As Integer
    Public Property LogoPosY As Integer
    Public Property LogoWidth As Integer
    Public Property LogoHeight As Integer
    Public Property Anschrift As SyncfusionPDF.PDFAdress
    Public Property Betreff As String
    Public Property AnschriftFont As SyncfusionPDF.PDFFont
    Public Property OrtDatum As String
    Public Property BetreffFont As SyncfusionPDF.PDFFont
    Public Property OrtDatumFont As SyncfusionPDF.PDFFont

    ''' <summary>
    ''' Sets strings to empty and numbers to zero, and gives each text part its own new font object,
    ''' so only Logo starts as Nothing.
    ''' </summary>
    Public Sub New()
        AbsenderFont = New PDFFont
        AbsenderText = ""
        Logo = Nothing
        LogoPosX = 0
        LogoPosY = 0
        LogoWidth = 0
        LogoHeight = 0
        Anschrift = New SyncfusionPDF.PDFAdress()
        Betreff = ""
        AnschriftFont = New PDFFont
        OrtDatum = ""
        BetreffFont = New PDFFont
        OrtDatumFont = New PDFFont
    End Sub

End Class
End Namespace
