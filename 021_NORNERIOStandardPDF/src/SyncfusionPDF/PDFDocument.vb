' Builds PDF letters and reports on a Syncfusion document while tracking a current page and a
' vertical cursor. The flowing methods (AddText, AddPdfGrid, AddDataTable, AddRTFText, AddImage,
' AddTextLink) draw at the cursor. They follow the page on which the layout ended, then move the
' cursor below what they drew. The absolute methods (DrawText, DrawLine, DrawRect, DrawImage) take
' millimetres from the paper edge, convert them with GetPointX/GetPointY and leave the cursor
' alone. AddLetterhead fills page one from the Briefkopf data and sets the cursor below the
' subject line, so it belongs before any flowing content. Reading PDFDocument or PDFDocumentStream
' copies every page onto a fresh margin-free document, adds markers, status text and the draft
' banner, and raises AddBasisContent, without changing the working document.
Option Explicit On
Imports Syncfusion.Pdf
Imports Syncfusion.Pdf.Graphics
Imports Syncfusion.Pdf.Grid
Imports Syncfusion.Pdf.Interactive

Namespace SyncfusionPDF
''' <summary>
''' Holds one working document at a time. Every public drawing method first rebuilds it if it or its
''' page collection is Nothing, and does nothing when it has no pages.
''' </summary>
Public Class PDFDocument

#Region " Declarations "
  ''' <summary>
  ''' The working document that every drawing method writes into. It is replaced only by
  ''' SetNewDocument. PDFDocumentWithBasisContent saves it to a stream and reads the copy, so the
  ''' markers and banners it adds never land here.
  ''' </summary>
  Private _Doc As Syncfusion.Pdf.PdfDocument = Nothing
  ''' <summary>
  ''' Vertical cursor in points, measured from the top of the current page's drawing area. Each
  ''' flowing method sets it to the bottom of what it drew plus a gap. SetNewDocument and NewPage
  ''' reset it to 0, and AddLetterhead sets it below the subject line.
  ''' </summary>
  Private _PosY As Integer = 0
  ''' <summary>
  ''' Right edge of the last element drawn by a flowing method, exposed through PosX. The flowing
  ''' methods here place content at AddBeforePosX, not at this value.
  ''' </summary>
  Private _PosX As Integer = 0
  ''' <summary>
  ''' Page that flowing methods draw on. After a paginated layout it becomes the page the layout
  ''' ended on, which may be a page added by the library.
  ''' </summary>
  Private _Page As PdfPage
  ''' <summary>
  ''' Margins in points as passed to the constructor. SetNewDocument applies them to every new
  ''' document, which shifts the drawing origin away from the paper edge.
  ''' </summary>
  Private _Margins As Graphics.PdfMargins = Nothing
  Private _Orientation As PdfPageOrientation = 0
  Private _Compression As PdfCompressionLevel = PdfCompressionLevel.Best
  ''' <summary>
  ''' Together with _Orientation, picks both the physical page size in SetNewDocument and the
  ''' millimetre width and height used by GetPointX/GetPointY. The two tables must stay in step.
  ''' </summary>
  Private _PageSize As ePageSize = ePageSize.A4
#End Region '" Declarations "


#Region " Events "
  ''' <summary>
  ''' Raised by PDFDocumentWithBasisContent after the markers and banners are drawn and before the
  ''' composed copy is returned. Handlers can add their own content to every delivery of the
  ''' document.
  ''' </summary>
  Public Event AddBasisContent(ByRef oDoc As Syncfusion.Pdf.PdfDocument)
#End Region '" Events "


#Region " Properties "
  ''' <summary>
  ''' When True, AddAbsender, AddAdress, DrawText and AddText always use the HTML text element, even
  ''' if the text holds no b, i or u tag.
  ''' </summary>
  Public Property UseAllwaysHTMLPrint As Boolean = False
  ''' <summary>
  ''' The three labels below are joined with ", " into the red status line on page one when the
  ''' matching Add flag is set.
  ''' </summary>
  Public Property TextLoeschung As String = "Loeschung"
  Public Property TextKorrektur As String = "Korrektur"
  Public Property TextErinnerung As String = "Erinnerung"
  ''' <summary>
  ''' The Add flags are read only when the composed document is built, so they can be changed at any
  ''' time before PDFDocument or PDFDocumentStream is read.
  ''' </summary>
  Public Property AddEntwurf As Boolean = False
  Public Property AddLoeschung As Boolean = False
  Public Property AddKorrektur As Boolean = False
  Public Property AddErinnerung As Boolean = False
  Public Property AddAdressBoxLines As Boolean = False
  ''' <summary>
  ''' Draws three short lines at 106, 149 and 211 mm from the top, starting 7 mm from the left edge.
  ''' The middle one is longer (to 13 mm instead of 11 mm).
  ''' </summary>
  Public Property AddPfalzMarkers As Boolean = False
  Public Property AddPfalzMarkersOnlyOnPageOne As Boolean = False
#End Region '" Properties "


#Region " ReadOnly Properties "

  ''' <summary>
  ''' Die aktuelle X Position
  ''' </summary>
  Public ReadOnly Property PosX As Integer
    Get
      Return Me._PosX
    End Get
  End Property

  ''' <summary>
  ''' Die aktuelle Y Position
  ''' </summary>
  Public ReadOnly Property PosY As Integer
    Get
      Return Me._PosY
    End Get
  End Property

#Region " Class Instance Properties "

  ''' <summary>
  ''' Erhält die Klasseninstanz
  ''' </summary>
  Public ReadOnly Property PDFDocumentIntern As Syncfusion.Pdf.PdfDocument
    Get
      Return Me._Doc
    End Get
  End Property

  ''' <summary>
  ''' Erhält die Klasseninstanz im Stream
  ''' </summary>
  Public ReadOnly Property PDFDocumentInternStream() As System.IO.MemoryStream
    Get
      ' Saves the raw working document into a new stream on each read, so the result has no
      ' markers, status text, banner or AddBasisContent additions.
      Dim StrMain As New System.IO.MemoryStream
      Me._Doc.Save(StrMain)
      Return StrMain
    End Get
  End Property

#End Region

#Region " PDF Document"

  ''' <summary>
  ''' Erstellt das PDF Dokument mit dem Basisinhalt
  ''' </summary>
  Public ReadOnly Property PDFDocument As Syncfusion.Pdf.PdfDocument
    Get
      ' Each read builds a new composed copy and raises AddBasisContent again, so handlers run
      ' once per read.
      Return PDFDocumentWithBasisContent()
    End Get
  End Property

  ''' <summary>
  ''' Erstellt den PDF Stream mit dem Basisinhalt
  ''' </summary>
  Public ReadOnly Property PDFDocumentStream As System.IO.MemoryStream
    Get
      ' Same composition as PDFDocument, saved into a new stream. Content from AddBasisContent
      ' handlers is included.
      Dim oDOC As Syncfusion.Pdf.PdfDocument = PDFDocumentWithBasisContent()
      Dim StrMain As New System.IO.MemoryStream
      oDOC.Save(StrMain)
      Return StrMain
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Gibt den PDFBriefkopf aus. Mit diesem können die Daten verändert, oder neue Logos in den Briefkopf eingefügt werden.
  ''' </summary>
  Public ReadOnly Property Briefkopf() As PDFBriefkopf
    Get
      Return _Briefkopf
    End Get
  End Property
#End Region '" ReadOnly Properties "


#Region " Fields "
  ''' <summary>
  ''' Letterhead data such as sender text, address, logo, place and date, subject and their fonts.
  ''' AddLetterhead and its helpers read it, and the Briefkopf property hands out this same instance
  ''' for editing.
  ''' </summary>
  Private _Briefkopf As New PDFBriefkopf()
#End Region '" Fields "


#Region " Nested Types "
  ''' <summary>
  ''' The numbers are only selectors for the size and scale tables in SetNewDocument, GetPointX and
  ''' GetPointY.
  ''' </summary>
  Public Enum ePageSize As Integer
    A4 = 1
    A3 = 2
  End Enum
#End Region '" Nested Types "


#Region " Functions "

  ''' <summary>
  ''' Konvertiert mm nach Pixel
  ''' </summary>
  Public Function mmToPixel(mm As Double) As Integer
    ' Goes through cmToPixel, so 165 mm becomes 16.5 cm, then 16.5 / 2.54 * 72 = 467.7, rounded to
    ' 468 points.
    Return cmToPixel(mm / 10)
  End Function

  ''' <summary>
  ''' Konvertiert cm nach Pixel
  ''' </summary>
  Public Function cmToPixel(cm As Double) As Integer
    ' Converts to inches and then to points at 72 per inch. For example, 21 cm gives 21 / 2.54 *
    ' 72 = 595.3, which rounds to 595.
    cm /= 2.54
    cm *= 72
    Return CInt(cm)
  End Function

  ''' <summary>
  ''' Margins are in points, not millimetres. All settings are stored in fields first, because
  ''' SetNewDocument reads them from there when it builds the first document.
  ''' </summary>
  Public Sub New(Optional Margin_Top As Integer = 40, Optional Margin_Left As Integer = 70, Optional Margin_Right As Integer = 40, Optional Margin_Bottom As Integer = 40, Optional Orientation As Syncfusion.Pdf.PdfPageOrientation = PdfPageOrientation.Portrait, Optional Compression As PdfCompressionLevel = PdfCompressionLevel.Best, Optional PageSize As ePageSize = ePageSize.A4)
    Dim oM As New Graphics.PdfMargins
    With oM
      .Bottom = Margin_Bottom
      .Left = Margin_Left
      .Right = Margin_Right
      .Top = Margin_Top
    End With
    Me._Margins = oM
    Me._Orientation = Orientation
    Me._Compression = Compression
    Me._PageSize = PageSize

    Me.SetNewDocument()
  End Sub

  Private Sub SetNewDocument()
    ' Closes any previous document and forces a collection before allocating the next one.
    ' Everything drawn so far is discarded.
    Me._Doc?.Close()
    Me._Doc = Nothing
    GC.Collect()

    Me._Doc = New Syncfusion.Pdf.PdfDocument
    Me._Doc.Compression = Me._Compression
    ' Builds the physical size from the centimetre dimensions. For example, A4 portrait becomes
    ' 595 x 842 points and A3 landscape 1191 x 842.
    Me._Doc.EnableMemoryOptimization = True
    Me._Doc.PageSettings.Orientation = Me._Orientation
    Select Case Me._Orientation
      Case PdfPageOrientation.Landscape
        Select Case Me._PageSize
          Case ePageSize.A3
            Me._Doc.PageSettings.Size = New Drawing.SizeF(Me.cmToPixel(42), Me.cmToPixel(29.7))
          Case ePageSize.A4
            Me._Doc.PageSettings.Size = New Drawing.SizeF(Me.cmToPixel(29.7), Me.cmToPixel(21))
        End Select
      Case PdfPageOrientation.Portrait
        Select Case Me._PageSize
          Case ePageSize.A3
            Me._Doc.PageSettings.Size = New Drawing.SizeF(Me.cmToPixel(29.7), Me.cmToPixel(42))
          Case ePageSize.A4
            Me._Doc.PageSettings.Size = New Drawing.SizeF(Me.cmToPixel(21), Me.cmToPixel(29.7))
        End Select
    End Select

    ' The constructor always stores margins, so the left-only fallback applies only if _Margins
    ' has been cleared.
    If Me._Margins Is Nothing Then
      Me._Doc.PageSettings.Margins.Left = 70.0F
    Else
      Me._Doc.PageSettings.Margins = Me._Margins
    End If

    ' Every new document starts with exactly one page, which becomes the current page. The cursor
    ' returns to the top-left of its drawing area.
    Me._Doc.Pages.Add()
    Me._Page = Me._Doc.Pages(0)

    Me._PosY = 0
    Me._PosX = 0
  End Sub

  ''' <summary>
  ''' Appends a page and makes it current, so later flowing content starts at the top of the new
  ''' page. Pages drawn earlier keep their content.
  ''' </summary>
  Public Sub NewPage()
    Me._Doc.Pages.Add()
    Me._Page = Me._Doc.Pages(Me._Doc.Pages.Count - 1)
    Me._PosY = 0
    Me._PosX = 0
  End Sub

  Public Function GetPointX(x As Integer) As Integer
    ' This overload measures against PDFDocument, so each call composes a full copy and raises
    ' AddBasisContent. Scaling uses that copy's zero margins rather than the working document's.
    Return Me.GetPointX(Me.PDFDocument, x)
  End Function
  ''' <summary>
  ''' Maps a distance in millimetres from the left paper edge to an x value on the given document's
  ''' page graphics. It scales by page width divided by the page's width in mm, then subtracts the
  ''' left margin. For example, A4 portrait with margin 70 and x = 125 gives 595 / 210 * 125 = 354,
  ''' minus 70 = 284.
  ''' </summary>
  Public Function GetPointX(oDoc As Syncfusion.Pdf.PdfDocument, x As Integer) As Integer
    Select Case Me._Orientation
      Case PdfPageOrientation.Landscape
        Select Case Me._PageSize
          Case ePageSize.A3
            x = CInt(oDoc.PageSettings.Width / 420 * x)
          Case ePageSize.A4
            x = CInt(oDoc.PageSettings.Width / 297 * x)
        End Select
      Case PdfPageOrientation.Portrait
        Select Case Me._PageSize
          Case ePageSize.A3
            x = CInt(oDoc.PageSettings.Width / 297 * x)
          Case ePageSize.A4
            x = CInt(oDoc.PageSettings.Width / 210 * x)
        End Select
    End Select
    ' Page graphics start at the margin, so subtracting it makes the millimetre value count from
    ' the paper edge. Values inside the margin come out negative.
    x = CInt(x - oDoc.PageSettings.Margins.Left)
    Return x
  End Function

  Public Function GetPointY(y As Integer) As Integer
    Return Me.GetPointY(Me.PDFDocument, y)
  End Function
  ''' <summary>
  ''' Same mapping vertically, using page height over the height in mm and subtracting the top
  ''' margin. For example, A4 portrait with top margin 40 and y = 25 gives 842 / 297 * 25 = 71,
  ''' minus 40 = 31.
  ''' </summary>
  Public Function GetPointY(oDoc As Syncfusion.Pdf.PdfDocument, y As Integer) As Integer
    Select Case Me._Orientation
      Case PdfPageOrientation.Landscape
        Select Case Me._PageSize
          Case ePageSize.A3
            y = CInt(oDoc.PageSettings.Height / 297 * y)
          Case ePageSize.A4
            y = CInt(oDoc.PageSettings.Height / 210 * y)
        End Select
      Case PdfPageOrientation.Portrait
        Select Case Me._PageSize
          Case ePageSize.A3
            y = CInt(oDoc.PageSettings.Height / 420 * y)
          Case ePageSize.A4
            y = CInt(oDoc.PageSettings.Height / 297 * y)
        End Select
    End Select
    y = CInt(y - oDoc.PageSettings.Margins.Top)
    Return y
  End Function

  ''' <summary>
  ''' Order matters. The sender, address and logo are drawn first, then AddBetreff returns the
  ''' millimetre position below the place/date and subject lines, which becomes the flow cursor for
  ''' the body text.
  ''' </summary>
  Public Sub AddLetterhead()
    Me.AddAbsender()
    Me.AddAdress()
    Me.AddLogo()
    Dim PosY As Integer = Me.AddBetreff()
    ' Converts the millimetre result to cursor points. When both lines are present, 90 + 6 + 12 =
    ' 108 mm gives 842 / 297 * 108 = 306, minus 40 = 266 on A4 portrait.
    Me._PosY = Me.GetPointY(Me._Doc, PosY)
    Me._PosX = Me.GetPointX(Me._Doc, 25)
    ' AddAbsender and AddAdress draw on the current page, which their paginated layout could have
    ' moved. This resets it so flowing content starts on page one.
    Me._Page = Me._Doc.Pages(0)
    'back to page 1
  End Sub

  ''' <summary>
  ''' Draws the Briefkopf logo on page one at its millimetre position. The width and height are
  ''' passed to DrawImage unchanged, as points. Without a logo nothing is drawn.
  ''' </summary>
  Private Sub AddLogo()
    Dim myBitmap As Graphics.PdfBitmap
    Dim myGraphics As Graphics.PdfGraphics

    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Exit Sub

    If Me.Briefkopf.Logo Is Nothing Then Return

    Dim oPage = Me._Doc.Pages(0)
    myGraphics = oPage.Graphics

    Dim StrMain As New System.IO.MemoryStream
    ' The System.Drawing image is re-encoded as PNG into a memory stream, because PdfBitmap is
    ' built here from a stream rather than from the image object.
    Me.Briefkopf.Logo.Save(StrMain, Drawing.Imaging.ImageFormat.Png)
    myBitmap = New Graphics.PdfBitmap(StrMain)

    ' Lowers the image quality setting to 50 before drawing, which affects how the bitmap is
    ' stored in the PDF.
    myBitmap.Quality = 50

    'At this point you can draw the image 
    myGraphics.DrawImage(myBitmap, Me.GetPointX(Me._Doc, Me.Briefkopf.LogoPosX), Me.GetPointY(Me._Doc, Me.Briefkopf.LogoPosY), Me.Briefkopf.LogoWidth, Me.Briefkopf.LogoHeight)

  End Sub

  ''' <summary>
  ''' Draws the Briefkopf sender text at 125 mm from the left and 25 mm from the top, wrapped to 200
  ''' points. Empty or blank text draws nothing.
  ''' </summary>
  Private Sub AddAbsender()
    Dim iWithFlowDoc As Boolean = False
    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Exit Sub

    Dim pdfPage As PdfPage
    pdfPage = Me._Doc.Pages(0)

    Dim MetafileLayoutFormat As Graphics.PdfMetafileLayoutFormat = Nothing
    Dim layoutFormat As Graphics.PdfLayoutFormat

    Dim sText As String = Me.Briefkopf.AbsenderText
    ' The tab and line-break markers are turned into real characters before the HTML check, so the
    ' <br/> test below only sees markers left after this replacement.
    sText = sText.Replace("<tab/>", vbTab)
    sText = sText.Replace("<br/>", vbNewLine)
    If sText.Trim <> "" Then
      'Prüfen ob die Absendertext Html Tags enthält.
      If sText.ToLower.Contains("<b>") Then iWithFlowDoc = True
      If sText.ToLower.Contains("<i>") Then iWithFlowDoc = True
      If sText.ToLower.Contains("<u>") Then iWithFlowDoc = True
      If sText.ToLower.Contains("<br/>") Then iWithFlowDoc = True

      If Me.UseAllwaysHTMLPrint = True Then iWithFlowDoc = True

      'Html direkt einfügen/ ausgeben
      If iWithFlowDoc = True Then

        ' The HTML text is laid out with a paginating metafile format. Text too long for the page
        ' continues on following pages instead of being cut.
        Dim oText As New Graphics.PdfHTMLTextElement(sText.Trim, Me.Briefkopf.AbsenderFont.FontRegular, Me.Briefkopf.AbsenderFont.Brush)

        'HTML Text als Metafile
        MetafileLayoutFormat = New Graphics.PdfMetafileLayoutFormat
        MetafileLayoutFormat.Break = Graphics.PdfLayoutBreakType.FitPage
        MetafileLayoutFormat.Layout = Graphics.PdfLayoutType.Paginate

        oText.Draw(Me._Page, New Drawing.PointF(Me.GetPointX(Me._Doc, 125), Me.GetPointY(Me._Doc, 25)), 200.0F, MetafileLayoutFormat)
      Else
        'keine Html Daten
        Dim oText As New Graphics.PdfTextElement(sText.Trim, Me.Briefkopf.AbsenderFont.FontRegular, Me.Briefkopf.AbsenderFont.Brush)
        layoutFormat = New Graphics.PdfLayoutFormat
        layoutFormat.Break = Graphics.PdfLayoutBreakType.FitPage
        layoutFormat.Layout = Graphics.PdfLayoutType.Paginate
        oText.Draw(Me._Page, New Drawing.PointF(Me.GetPointX(Me._Doc, 125), Me.GetPointY(Me._Doc, 25)), 200.0F, MetafileLayoutFormat)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Draws the Briefkopf address at 26 mm from the left and 56 mm from the top, wrapped to 235
  ''' points. Unlike the sender text it is not trimmed or searched for tags.
  ''' </summary>
  Private Sub AddAdress()
    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Exit Sub

    ' Only the global flag selects HTML here. Without it, tags in the address are printed as plain
    ' text.
    If Me.UseAllwaysHTMLPrint = True Then
      Dim oText As New Graphics.PdfHTMLTextElement(Me.Briefkopf.Anschrift.AnschriftText, Me.Briefkopf.AnschriftFont.FontRegular, Me.Briefkopf.AnschriftFont.Brush)
      'HTML Text als Metafile
      Dim MetafileLayoutFormat = New Graphics.PdfMetafileLayoutFormat
      MetafileLayoutFormat.Break = Graphics.PdfLayoutBreakType.FitPage
      MetafileLayoutFormat.Layout = Graphics.PdfLayoutType.Paginate
      oText.Draw(Me._Page, New Drawing.PointF(Me.GetPointX(Me._Doc, 26), Me.GetPointY(Me._Doc, 56)), 235.0F, MetafileLayoutFormat)
    Else
      Dim oText As New Graphics.PdfTextElement(Me.Briefkopf.Anschrift.AnschriftText, Me.Briefkopf.AnschriftFont.FontRegular, Me.Briefkopf.AnschriftFont.Brush)
      Dim layoutFormat = New Graphics.PdfLayoutFormat
      layoutFormat.Break = Graphics.PdfLayoutBreakType.FitPage
      layoutFormat.Layout = Graphics.PdfLayoutType.Paginate
      oText.Draw(Me._Page, New Drawing.PointF(Me.GetPointX(Me._Doc, 26), Me.GetPointY(Me._Doc, 56)), 235.0F, layoutFormat)
    End If
  End Sub

  ''' <summary>
  ''' Draws the place/date and subject lines on page one and returns the millimetre y just below
  ''' them. The returned value assumes fixed line heights and does not measure the drawn text.
  ''' </summary>
  Private Function AddBetreff() As Integer
    ' This local shadows the _PosY field and counts in millimetres from the paper top, starting at
    ' 90 mm.
    Dim _PosY As Integer = 90
    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Return 0

    Dim pdfPage As PdfPage
    pdfPage = Me._Doc.Pages(0)

    ' Place and date are right-aligned in a box 25 mm from the left, 165 mm wide (468 points) and
    ' 6 mm high (17 points). The next line then moves down 6 mm.
    If Me.Briefkopf.OrtDatum.Trim <> "" Then
      Dim ofont As New PdfSolidBrush(New PdfColor(Me.Briefkopf.OrtDatumFont.FontColor))
      Dim oText As New Graphics.PdfTextElement(Me.Briefkopf.OrtDatum.Trim, Me.Briefkopf.OrtDatumFont.FontRegular)
      oText.Brush = ofont
      Dim orichtig As New Graphics.PdfStringFormat(Graphics.PdfTextAlignment.Right)
      oText.StringFormat = orichtig
      Dim bEmp = New Graphics.PdfLayoutFormat
      bEmp.Break = Graphics.PdfLayoutBreakType.FitPage
      bEmp.Layout = Graphics.PdfLayoutType.Paginate
      Dim oRect = New RectangleF(Me.GetPointX(Me._Doc, 25), Me.GetPointY(Me._Doc, _PosY), Me.mmToPixel(165), Me.mmToPixel(6))
      oText.Draw(pdfPage, oRect, bEmp)
      _PosY += 6
    End If

    ' The subject is bold, left-aligned and untrimmed in a 160 mm box. Afterwards the position
    ' moves down 12 mm, leaving a gap before the body text.
    If Me.Briefkopf.Betreff.Trim <> "" Then
      Dim ofont As New PdfSolidBrush(New PdfColor(Me.Briefkopf.BetreffFont.FontColor))
      Dim oText As New Graphics.PdfTextElement(Me.Briefkopf.Betreff, Me.Briefkopf.BetreffFont.FontBold)
      oText.Brush = ofont
      Dim orichtig As New Graphics.PdfStringFormat(Graphics.PdfTextAlignment.Left)
      oText.StringFormat = orichtig
      Dim bEmp = New Graphics.PdfLayoutFormat
      bEmp.Break = Graphics.PdfLayoutBreakType.FitPage
      bEmp.Layout = Graphics.PdfLayoutType.Paginate
      Dim oRect = New RectangleF(Me.GetPointX(Me._Doc, 25), Me.GetPointY(Me._Doc, _PosY), Me.mmToPixel(160), Me.mmToPixel(6))
      oText.Draw(pdfPage, oRect, bEmp)
      _PosY += 12
    End If

    ' Example return values: 90 when both lines are blank, 96 or 102 when only one is set, and 108
    ' when both are set.
    Return _PosY

  End Function

  ''' <summary>
  ''' Composes the delivered document. The working document is saved and reloaded, and each page is
  ''' stamped as a template at the origin of a new page on a zero-margin document. The extras are
  ''' then drawn on top in paper-edge millimetres.
  ''' </summary>
  Private Function PDFDocumentWithBasisContent() As Syncfusion.Pdf.PdfDocument
    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    ' A working document without pages yields an empty new document. In that case no event is
    ' raised.
    If Me._Doc.Pages.Count = 0 Then Return New Syncfusion.Pdf.PdfDocument

    Dim oStrMain As New System.IO.MemoryStream
    ' Saving and reloading gives page templates that can be copied, while the working document
    ' stays open for further drawing.
    Me._Doc.Save(oStrMain)

    ' Load the template PDF
    Dim pdfDoc As New Syncfusion.Pdf.Parsing.PdfLoadedDocument(oStrMain)

    ' Get the PdfTemplate object from the loaded page
    Dim pdfTemplate As PdfTemplate
    Dim oPen As New PdfPen(System.Drawing.Color.Black, 0.3F)
    Dim oDoc As New Syncfusion.Pdf.PdfDocument
    oDoc.PageSettings.Orientation = Me._Doc.PageSettings.Orientation
    oDoc.PageSettings.Size = Me._Doc.PageSettings.Size
    oDoc.Compression = PdfCompressionLevel.Best
    ' Zero margins make GetPointX/GetPointY subtract nothing for this copy, so the markers below
    ' are positioned from the paper edge. Compression is always Best here, whatever the
    ' constructor received.
    oDoc.PageSettings.Margins.All = 0

    For i As Integer = 0 To pdfDoc.Pages.Count - 1
      ' Pages are added in step with the loop, so index i on the new document matches source page
      ' i.
      pdfTemplate = pdfDoc.Pages(i).CreateTemplate()

      oDoc.Pages.Add()
      oDoc.Pages(i).Graphics.DrawPdfTemplate(pdfTemplate, New Drawing.PointF(0, 0))

      ' With AddPfalzMarkersOnlyOnPageOne the markers appear only on the first page. Otherwise
      ' they appear on every page.
      If Me.AddPfalzMarkers = True Then
        If Me.AddPfalzMarkersOnlyOnPageOne = False OrElse i = 0 Then
          oDoc.Pages(i).Graphics.DrawLine(oPen, Me.GetPointX(oDoc, 7), Me.GetPointY(oDoc, 106), Me.GetPointX(oDoc, 11), Me.GetPointY(oDoc, 106))
          oDoc.Pages(i).Graphics.DrawLine(oPen, Me.GetPointX(oDoc, 7), Me.GetPointY(oDoc, 149), Me.GetPointX(oDoc, 13), Me.GetPointY(oDoc, 149))
          oDoc.Pages(i).Graphics.DrawLine(oPen, Me.GetPointX(oDoc, 7), Me.GetPointY(oDoc, 211), Me.GetPointX(oDoc, 11), Me.GetPointY(oDoc, 211))
        End If
      End If

      ' Four short lines form two corner marks at 84–86 mm from the top, at 24–26 mm and 108–110
      ' mm from the left. They are drawn on page one only.
      If i = 0 AndAlso Me.AddAdressBoxLines = True Then
        oDoc.Pages(i).Graphics.DrawLine(oPen, Me.GetPointX(oDoc, 24), Me.GetPointY(oDoc, 86), Me.GetPointX(oDoc, 26), Me.GetPointY(oDoc, 86))
        oDoc.Pages(i).Graphics.DrawLine(oPen, Me.GetPointX(oDoc, 24), Me.GetPointY(oDoc, 84), Me.GetPointX(oDoc, 24), Me.GetPointY(oDoc, 86))

        oDoc.Pages(i).Graphics.DrawLine(oPen, Me.GetPointX(oDoc, 108), Me.GetPointY(oDoc, 86), Me.GetPointX(oDoc, 110), Me.GetPointY(oDoc, 86))
        oDoc.Pages(i).Graphics.DrawLine(oPen, Me.GetPointX(oDoc, 110), Me.GetPointY(oDoc, 84), Me.GetPointX(oDoc, 110), Me.GetPointY(oDoc, 86))
      End If

      Dim sSchriftverkehr As String
      ' The status labels are joined in a fixed order (Korrektur, Erinnerung, Loeschung) with ", "
      ' between them. For example, AddKorrektur and AddLoeschung give "Korrektur, Loeschung" in
      ' bold red Helvetica 12 at 125 mm, 15 mm.
      If i = 0 Then
        sSchriftverkehr = ""
        If Me.AddKorrektur Then
          sSchriftverkehr = Me.TextKorrektur
        End If

        If Me.AddErinnerung Then
          If sSchriftverkehr.Trim <> "" Then
            sSchriftverkehr += ", "
          End If
          sSchriftverkehr += Me.TextErinnerung
        End If

        If Me.AddLoeschung Then
          If sSchriftverkehr.Trim <> "" Then
            sSchriftverkehr += ", "
          End If
          sSchriftverkehr += Me.TextLoeschung
        End If

        If sSchriftverkehr.Trim <> "" Then
          oDoc.Pages(i).Graphics.DrawString(sSchriftverkehr, New Graphics.PdfStandardFont(Graphics.PdfFontFamily.Helvetica, 12, Graphics.PdfFontStyle.Bold), New PdfSolidBrush(New PdfColor(Drawing.Color.Red)), New Drawing.PointF(Me.GetPointX(oDoc, 125), Me.GetPointY(oDoc, 15)))
        End If
      End If
      ' The draft banner is a fixed repeated string drawn in red at 3 mm from the left and 5 mm
      ' from the top of page one. It does not depend on the status labels.
      If i = 0 AndAlso Me.AddEntwurf Then
        sSchriftverkehr = "+   +  Entwurf  +   +   +  Entwurf  +   +   +  Entwurf  +   +   +  Entwurf  +   +   +  Entwurf  +   +   +  Entwurf  +   +"
        oDoc.Pages(i).Graphics.DrawString(sSchriftverkehr, New Graphics.PdfStandardFont(Graphics.PdfFontFamily.Helvetica, 12, Graphics.PdfFontStyle.Regular), New PdfSolidBrush(New PdfColor(Drawing.Color.Red)), New Drawing.PointF(Me.GetPointX(oDoc, 3), Me.GetPointY(oDoc, 5)))
      End If
    Next

    ' The event passes the composed copy by reference, so a handler that assigns a different
    ' document changes what is returned.
    RaiseEvent AddBasisContent(oDoc)
    Return oDoc
  End Function

  ''' <summary>
  ''' Gibt ein PDFCellStyle zurück
  ''' </summary>
  Public Function GetPDFCellStyle(oFont_Regular As Graphics.PdfFont, oFont_Color As Drawing.Color, oFont_Style As Drawing.FontStyle, oFont_Size As Integer, BorderWidth As Single, BorderColor As Drawing.Color?) As PdfGridCellStyle
    ' A missing border colour becomes transparent, so BorderColor.Value below always has a value.
    If BorderColor Is Nothing Then BorderColor = Drawing.Color.Transparent
    If BorderColor Is Nothing Then BorderColor = Drawing.Color.Transparent

    Dim sStyle As New PdfGridCellStyle()
    With sStyle

      ' Only the four exact styles are mapped. A combined value such as Bold Or Italic matches no
      ' case and leaves the style's font unset. The new font is derived from oFont_Regular with
      ' the given size.
      Select Case oFont_Style
        Case Drawing.FontStyle.Bold
          .Font = New PdfStandardFont(oFont_Regular, oFont_Size, PdfFontStyle.Bold)
        Case Drawing.FontStyle.Italic
          .Font = New PdfStandardFont(oFont_Regular, oFont_Size, PdfFontStyle.Italic)
        Case Drawing.FontStyle.Underline
          .Font = New PdfStandardFont(oFont_Regular, oFont_Size, PdfFontStyle.Underline)
        Case Drawing.FontStyle.Regular
          .Font = New PdfStandardFont(oFont_Regular, oFont_Size, PdfFontStyle.Regular)
      End Select
      .TextBrush = New PdfSolidBrush(New PdfColor(oFont_Color))

      .CellPadding = New Syncfusion.Pdf.PdfPaddings(2, 2, 2, 2)
      .Borders.All = New PdfPen(New PdfColor(BorderColor.Value), BorderWidth)
    End With

    Return sStyle
  End Function

  ''' <summary>
  ''' Fügt die Daten der DataTable dem Aktuellen PDF hinzu
  ''' </summary>
  ''' <param name="oTable">Die Datatable</param>
  ''' <param name="oFontRegular">Der Standardfont</param>
  ''' <param name="oColor">Die Standard Schriftfarbe</param>
  ''' <param name="oColumnWidths">Kann leer sein, dann wird die Breite automatisch angepasst. Ein Eintrag pro Spalte verbreitert diese.</param>
  ''' <param name="AddBeforePosX">Abstand zur linken Seite</param>
  ''' <remarks>Als Bestandteil der DataTable Spalten Caption können html Style Anweisungen übergeben werden
  ''' <para>Die Anweisungen gelten solange es kein Tag zum Ende der Anweisung gibt.</para>
  ''' <para>b- fett</para>
  ''' <para>i- kurisv</para>
  ''' <para>u- unterstrichen</para>
  ''' <para>l- Links</para>
  ''' <para>c- Zentriert</para>
  ''' <para>r- Rechts</para>
  ''' <para>color- Schriftfarbe ( 255 = blau, 512 = grün, 768 = türkies, 1024 = rot, 1280 = violett, 1536 = gelb, 1792 = weiss , 1111 = schwarz. Wird ein Wert dazwischen übergeben ist es immer eine Mischfarbe!)</para>
  ''' <para>size- Schriftgröße zb. 12 </para>
  ''' <para>colspan- die Anzahl der Spalten ( Zellen)  die hier berücksichtigt werden. Diese Anweisung ist für jede Spalte die Startspalte.</para></remarks>
  Public Sub AddDataTable(oTable As DataTable, oFontRegular As Graphics.PdfFont, oColor As Drawing.Color, oColumnWidths As List(Of Integer), Optional AddBeforePosX As Integer = 0, Optional BorderWidth As Single = 0, Optional BorderColor As Drawing.Color? = Nothing)
    ' Cell styles are cached per colour, font style and size, so cells with the same formatting
    ' share one style object.
    Dim dicCellStyle As New Dictionary(Of String, PdfGridCellStyle)
    Dim sValue As String = ""
    Dim oTags As Dictionary(Of String, String)
    Dim iColor As Integer = 0
    Dim iFontSize As Single = 0
    Dim sKey As String = ""

    If BorderColor Is Nothing Then BorderColor = Drawing.Color.Transparent
    If BorderColor Is Nothing Then BorderColor = Drawing.Color.Transparent

    Dim oBrush = New PdfSolidBrush(New PdfColor(oColor))
    Dim oGridStyle As New PdfGridStyle()
    With oGridStyle
      .Font = oFontRegular
      .TextBrush = oBrush
      .CellSpacing = 0
      .CellPadding = New Syncfusion.Pdf.PdfPaddings(2, 2, 2, 2)
    End With

    Dim oGrid As New PdfGrid
    With oGrid
      .DataSource = oTable
      .Style = oGridStyle
      ' Rows stay whole when the grid crosses a page boundary. The header is cleared and will not
      ' appear, even though RepeatHeader is set.
      .AllowRowBreakAcrossPages = False
      .RepeatHeader = True
      .Headers.Clear()
    End With


    ' A width is set only for columns that have an entry in oColumnWidths. Extra entries are
    ' ignored, and columns without one keep the grid's automatic width.
    For i As Integer = 0 To oGrid.Columns.Count - 1
      If oColumnWidths.Count = 0 Then Continue For
      If oColumnWidths.Count <= i Then Continue For
      oGrid.Columns(i).Width = oColumnWidths.Item(i)
    Next

    For row As Integer = 0 To oGrid.Rows.Count - 1
      For index As Integer = 0 To oGrid.Columns.Count - 1
        Dim iFontStyle As Drawing.FontStyle = Drawing.FontStyle.Regular
        iColor = Drawing.Color.Black.ToArgb
        iFontSize = oFontRegular.Size
        ' Each cell value is read as text and trimmed. GetTags then strips the formatting tags
        ' from it and the cleaned text is written back, so the tags never show in the PDF.
        sValue = oGrid.Rows(row).Cells(index).Value.ToString.Trim
        'geht auslesen und sValue wird bereinigt
        oTags = GetTags(sValue)

        oGrid.Rows(row).Cells(index).Value = sValue

        ' The alignment tests run in the order c, l, r, so when several are present the last match
        ' wins and r beats l beats c.
        If oTags.ContainsKey("c") Then oGrid.Rows(row).Cells(index).StringFormat.Alignment = Graphics.PdfTextAlignment.Center
        If oTags.ContainsKey("l") Then oGrid.Rows(row).Cells(index).StringFormat.Alignment = Graphics.PdfTextAlignment.Left
        If oTags.ContainsKey("r") Then oGrid.Rows(row).Cells(index).StringFormat.Alignment = Graphics.PdfTextAlignment.Right
        If oTags.ContainsKey("colspan") Then oGrid.Rows(row).Cells(index).ColumnSpan = CInt(oTags.Item("colspan"))

        ' Only one font style survives. u overrides i, which overrides b, so bold underline is not
        ' possible through tags.
        If oTags.ContainsKey("b") Then iFontStyle = Drawing.FontStyle.Bold
        If oTags.ContainsKey("i") Then iFontStyle = Drawing.FontStyle.Italic
        If oTags.ContainsKey("u") Then iFontStyle = Drawing.FontStyle.Underline
        If oTags.ContainsKey("color") Then iColor = CInt(oTags.Item("color"))
        If oTags.ContainsKey("size") Then iFontSize = CSng(oTags.Item("size"))

        ' Example key: black (-16777216), bold (1) and size 10 give "-16777216#1#10". The size is
        ' later converted with CInt, so 10.4 and 10 produce the same font size but different keys.
        sKey = iColor & "#" & CInt(iFontStyle) & "#" & iFontSize
        If dicCellStyle.ContainsKey(sKey) = False Then
          Dim oStyle = Me.GetPDFCellStyle(oFontRegular, Drawing.Color.FromArgb(iColor), iFontStyle, CInt(iFontSize), BorderWidth, BorderColor)
          dicCellStyle.Add(sKey, oStyle)
        End If
        oGrid.Rows(row).Cells(index).Style = dicCellStyle.Item(sKey)
      Next
    Next

    ' The grid is drawn at the current cursor across the full page width, and the cursor moves
    ' below it.
    Me.AddPdfGrid(oGrid, AddBeforePosX, 0)
  End Sub

  ''' <summary>
  ''' Removes the tags from sValue in place and returns them, so callers must pass the variable they
  ''' want cleaned. Flag tags map to themselves, and valued tags map to the text after the equals
  ''' sign.
  ''' </summary>
  Private Function GetTags(ByRef sValue As String) As Dictionary(Of String, String)
    'In den Spaltennamen kann über html Anweisungen definiert werden wie z.B.
    '<b>, die Spaltennamen sollen alle fett sein
    'es gibt nur den start tag; und er gilt bis zum ende der daten. Ein schluss tag gibt es nicht.
    Dim lstTags As New List(Of String)
    Dim dicResult As New Dictionary(Of String, String)
    Dim iBegin As Integer
    Dim iEnde As Integer
    Dim sTag As String

    lstTags.Add("b")
    lstTags.Add("i")
    lstTags.Add("u")
    lstTags.Add("c")
    lstTags.Add("l")
    lstTags.Add("r")

    ' Each flag tag is found only in all-lower or all-upper form, so <b> and <B> work but mixed
    ' forms stay in the text. Every occurrence is removed.
    For Each sTemp As String In lstTags
      If sValue.Contains("<" & sTemp & ">") Then
        If dicResult.ContainsKey(sTemp) = False Then dicResult.Add(sTemp, sTemp)
        sValue = sValue.Replace("<" & sTemp & ">", "")
      End If
      If sValue.Contains("<" & sTemp.ToUpper & ">") Then
        If dicResult.ContainsKey(sTemp) = False Then dicResult.Add(sTemp, sTemp)
        sValue = sValue.Replace("<" & sTemp.ToUpper & ">", "")
      End If
    Next


    'geht bestimmte Werte aus und packt sie in die Liste
    iBegin = sValue.ToLower.IndexOf("<color=")
    ' The value tags are matched case-insensitively, and only the first occurrence is read. The
    ' numbers 7, 9 and 6 are the lengths of "<color=", "<colspan=" and "<size=".
    If iBegin > -1 Then
      iEnde = sValue.ToLower.IndexOf(">", iBegin)
      ' If no ">" follows the tag start, the end index is -1. The resulting negative length makes
      ' Substring throw ArgumentOutOfRangeException.
      sTag = sValue.Substring(iBegin + 7, iEnde - (iBegin + 7))
      If dicResult.ContainsKey("color") = False Then dicResult.Add("color", sTag)
      ' Replace removes every copy of the exact tag text. For example, "<b><size=14>Summe" ends as
      ' "Summe" with b and size "14" returned. AddDataTable converts the values with CInt or CSng,
      ' so non-numbers throw there.
      sValue = sValue.Replace(sValue.Substring(iBegin, iEnde - iBegin + 1), "")
    End If

    iBegin = sValue.ToLower.IndexOf("<colspan=")
    If iBegin > -1 Then
      iEnde = sValue.ToLower.IndexOf(">", iBegin)
      sTag = sValue.Substring(iBegin + 9, iEnde - (iBegin + 9))
      If dicResult.ContainsKey("colspan") = False Then dicResult.Add("colspan", sTag)
      sValue = sValue.Replace(sValue.Substring(iBegin, iEnde - iBegin + 1), "")
    End If

    iBegin = sValue.ToLower.IndexOf("<size=")
    If iBegin > -1 Then
      iEnde = sValue.ToLower.IndexOf(">", iBegin)
      sTag = sValue.Substring(iBegin + 6, iEnde - (iBegin + 6))
      If dicResult.ContainsKey("size") = False Then dicResult.Add("size", sTag)
      sValue = sValue.Replace(sValue.Substring(iBegin, iEnde - iBegin + 1), "")
    End If

    Return dicResult
  End Function

  ''' <summary>
  ''' The memory stream is handed to Image.FromStream and not disposed here, because the image reads
  ''' its data from it.
  ''' </summary>
  Private Function ByteArrayToImage(Barr As Byte()) As System.Drawing.Image
    Dim MS As New System.IO.MemoryStream(Barr)
    Dim Bild As System.Drawing.Image = System.Drawing.Image.FromStream(MS)
    Return Bild
  End Function

  ''' <summary>
  ''' fügt dem aktuellen Pdf Dokument (X,Y) das PDFGrid hinzu.
  ''' </summary>
  ''' <param name="oGrid">Das PdfGrid</param>
  Public Sub AddPdfGrid(oGrid As PdfGrid, Optional AddBeforePosX As Single = 0, Optional Width As Single = 0)
    ' Draws a prepared grid at AddBeforePosX and the current cursor. A width of 0 means the
    ' current page's full client width.
    Dim oResult As Graphics.PdfLayoutResult

    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Exit Sub

    Dim PageSize As SizeF = Me._Page.GetClientSize()
    If Width = 0 Then
      Width = PageSize.Width
    End If
    ' The grid paginates, so the result page may be a later page. Both the current page and the
    ' cursor follow it, leaving a 10-point gap.
    oResult = oGrid.Draw(Me._Page, AddBeforePosX, Me._PosY, Width)
    Me._Page = oResult.Page

    Me._PosY = CInt(oResult.Bounds.Bottom + 10)
    Me._PosX = CInt(oResult.Bounds.Right)

  End Sub

  ''' <summary>
  ''' Fügt besonderen Text im RTF Format zu PDF hinzu. 
  ''' </summary>
  ''' <param name="RTFText">Der RTFText.</param>
  Public Sub AddRTFText(RTFText As String)
    ' Renders RTF as a metafile as wide as the page client area and flows it at the cursor from
    ' the left edge of the drawing area.
    Dim oRes As Graphics.PdfLayoutResult
    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Exit Sub

    Dim PageSize As SizeF = Me._Page.GetClientSize()
    Dim oMeta As Graphics.PdfMetafile = Graphics.PdfImage.FromRtf(RTFText, PageSize.Width, Graphics.PdfImageType.Metafile)
    ' When the whole metafile does not fit below the cursor, it starts on a fresh page so that
    ' short RTF blocks are not split.
    If Me._PosY + oMeta.PhysicalDimension.Height > PageSize.Height Then
      Me.NewPage()
    End If

    Dim oLayout As New Graphics.PdfMetafileLayoutFormat
    ' Text lines may break across pages, but images inside the RTF are not split.
    oLayout.SplitTextLines = True
    oLayout.SplitImages = False
    oLayout.Layout = Graphics.PdfLayoutType.Paginate
    oLayout.Break = Graphics.PdfLayoutBreakType.FitPage
    oRes = oMeta.Draw(Me._Page, 0, Me._PosY, oLayout)
    Me._Page = oRes.Page

    Me._PosY = CInt(oRes.Bounds.Bottom + 10)
    Me._PosX = CInt(oRes.Bounds.Right)

  End Sub


  ''' <summary>
  ''' Draws a clickable web link at the cursor shifted by the two offsets. The cursor then moves
  ''' below it by AddAfterPosY points.
  ''' </summary>
  Public Sub AddTextLink(Text As String, URL As String, oFont As Graphics.PdfFont, Optional AddBeforePosX As Integer = 0, Optional AddBeforePosY As Integer = 0, Optional AddAfterPosY As Integer = 10)
    'Add Page
    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Exit Sub

    Dim oTextLink As PdfTextWebLink = New PdfTextWebLink()
    oTextLink.Url = URL
    oTextLink.Text = Text
    oTextLink.Font = oFont

    ' The x position is the offset alone, measured from the left of the drawing area.
    Dim oResult As Graphics.PdfLayoutResult = oTextLink.DrawTextWebLink(Me._Page, New PointF(0 + AddBeforePosX, Me._PosY + AddBeforePosY))
    Me._Page = oResult.Page
    Me._PosY = CInt(oResult.Bounds.Bottom + AddAfterPosY)
    Me._PosX = CInt(oResult.Bounds.Right)

  End Sub


  ''' <summary>
  ''' Draws a filled, outlined rectangle on the current page. Position and size are in millimetres
  ''' from the paper edge, and the cursor does not move.
  ''' </summary>
  Public Sub DrawRect(PosX_mm As Integer, PosY_mm As Integer, Width_mm As Integer, Height_mm As Integer, LineColor As Drawing.Color, LineWidth As Single, FillColor As Drawing.Color)
    Dim oStartPoint As PointF
    Dim oPoint1 As PointF
    Dim oPoint2 As PointF
    Dim oPoint3 As PointF

    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Exit Sub

    ' The corner is mapped with GetPointX/GetPointY, while width and height go through mmToPixel,
    ' because sizes have no margin to subtract.
    oStartPoint = New PointF(Me.GetPointX(Me._Doc, PosX_mm), Me.GetPointY(Me._Doc, PosY_mm))
    oPoint1 = New PointF(Me.GetPointX(Me._Doc, PosX_mm) + Me.mmToPixel(Width_mm), Me.GetPointY(Me._Doc, PosY_mm))
    oPoint2 = New PointF(Me.GetPointX(Me._Doc, PosX_mm) + Me.mmToPixel(Width_mm), Me.GetPointY(Me._Doc, PosY_mm) + Me.mmToPixel(Height_mm))
    oPoint3 = New PointF(Me.GetPointX(Me._Doc, PosX_mm), Me.GetPointY(Me._Doc, PosY_mm) + Me.mmToPixel(Height_mm))
    ' The corners run top-left, top-right, bottom-right, bottom-left, so the polygon closes into
    ' the rectangle.
    Dim vertex() As PointF = {oStartPoint, oPoint1, oPoint2, oPoint3} 'Der Startpunkt der Linie + 3 Punkte für die Polygonlinie
    Dim g As Graphics.PdfGraphics = Me._Page.Graphics
    g.DrawPolygon(New Graphics.PdfPen(LineColor, LineWidth), New Graphics.PdfSolidBrush(CType(FillColor, PdfColor)), vertex)

  End Sub

  ''' <summary>
  ''' Places an image on the current page at a millimetre position and scales it to the given
  ''' millimetre size. The cursor is not moved.
  ''' </summary>
  Public Sub DrawImage(Image As Drawing.Image, PosX_mm As Integer, PosY_mm As Integer, Width_mm As Integer, Height_mm As Integer)
    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Exit Sub

    Dim pdfImage As Graphics.PdfBitmap = CType(Graphics.PdfImage.FromImage(Image), Graphics.PdfBitmap)
    Dim graphic As Graphics.PdfGraphics = Me._Page.Graphics
    graphic.DrawImage(pdfImage, Me.GetPointX(Me._Doc, PosX_mm), Me.GetPointY(Me._Doc, PosY_mm), Me.mmToPixel(Width_mm), Me.mmToPixel(Height_mm))
  End Sub

  ''' <summary>
  ''' Same as the sized overload, but the library picks the drawn size from the image itself.
  ''' </summary>
  Public Sub DrawImage(Image As Drawing.Image, PosX_mm As Integer, PosY_mm As Integer)
    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Exit Sub

    Dim pdfImage As Graphics.PdfBitmap = CType(Graphics.PdfImage.FromImage(Image), Graphics.PdfBitmap)
    Dim graphic As Graphics.PdfGraphics = Me._Page.Graphics
    graphic.DrawImage(pdfImage, Me.GetPointX(Me._Doc, PosX_mm), Me.GetPointY(Me._Doc, PosY_mm))
  End Sub

  ''' <summary>
  ''' Draws text on the current page at millimetre coordinates from the paper edge, wrapped to 1000
  ''' points. The cursor is not moved.
  ''' </summary>
  Public Sub DrawText(Text As String, oFont As Graphics.PdfFont, oColor As Drawing.Color, PosX_mm As Integer, PosY_mm As Integer, Optional oFormat As Graphics.PdfStringFormat = Nothing)
    Dim oBrush As Graphics.PdfBrush
    Dim layoutFormat As Graphics.PdfLayoutFormat
    Dim MetafileLayoutFormat As Graphics.PdfMetafileLayoutFormat = Nothing
    Dim iWithFlowDoc = False

    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Exit Sub

    'html text
    oBrush = New PdfSolidBrush(New PdfColor(oColor))
    ' The regex replacement ignores case, so <BR/> and <br/> both become line breaks before the
    ' tag check.
    If Text.ToLower.Contains("<br/>") Then
      Text = System.Text.RegularExpressions.Regex.Replace(Text, "<br/>", vbNewLine, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End If
    If Text.ToLower.Contains("<b>") Then iWithFlowDoc = True
    If Text.ToLower.Contains("<i>") Then iWithFlowDoc = True
    If Text.ToLower.Contains("<u>") Then iWithFlowDoc = True

    If Me.UseAllwaysHTMLPrint = True Then iWithFlowDoc = True

    ' The HTML branch ignores oFormat, which is used only by the plain text element.
    If iWithFlowDoc = True Then
      Dim oText As New Graphics.PdfHTMLTextElement(Text.Trim, oFont, oBrush)
      MetafileLayoutFormat = New Graphics.PdfMetafileLayoutFormat
      MetafileLayoutFormat.Break = Graphics.PdfLayoutBreakType.FitPage
      MetafileLayoutFormat.Layout = Graphics.PdfLayoutType.Paginate
      oText.Draw(Me._Page, New Drawing.PointF(Me.GetPointX(Me._Doc, PosX_mm), Me.GetPointY(Me._Doc, PosY_mm)), 1000.0F, MetafileLayoutFormat)
    Else 'texts 
      Dim oText As New Graphics.PdfTextElement(Text.Trim, oFont, Nothing, oBrush, oFormat)
      layoutFormat = New Graphics.PdfLayoutFormat
      layoutFormat.Break = Graphics.PdfLayoutBreakType.FitPage
      layoutFormat.Layout = Graphics.PdfLayoutType.Paginate
      oText.Draw(Me._Page, New Drawing.PointF(Me.GetPointX(Me._Doc, PosX_mm), Me.GetPointY(Me._Doc, PosY_mm)), 1000.0F, MetafileLayoutFormat)
    End If

  End Sub

  ''' <summary>
  ''' Fügt das aktuellen Pdf Dokument (X,Y) eine Image mit festen Width und Height hinzu.
  ''' </summary>
  ''' <param name="Image">Das Image</param>
  Public Sub AddImage(Image As Drawing.Image, Width As Integer, Height As Integer, Optional AddBeforePosX As Integer = 0, Optional AddBeforePosY As Integer = 0, Optional AddAfterPosY As Integer = 10, Optional UseGraphicsDrawImage As Boolean = False)
    ' Flowing image placement at the cursor using a fixed point size. Layout is one-page, so the
    ' image is not split across pages.
    Dim pdfImage As Graphics.PdfImage = Nothing
    Dim ImageWhiteBg As Graphics.PdfImage = Nothing
    Dim bp As Bitmap = Nothing
    Dim layoutFormat As Graphics.PdfLayoutFormat = Nothing
    Dim oResult As Graphics.PdfLayoutResult = Nothing
    Dim oRect As New RectangleF

    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Exit Sub

    pdfImage = Graphics.PdfImage.FromImage(Image)

    'Damit Transparente Bilder keinen schwarzen Hintergrund haben. #2941
    If UseGraphicsDrawImage = True Then
      ' The white bitmap has the image's own pixel size but is drawn into the same rectangle,
      ' giving an opaque backing under transparent areas.
      bp = New Bitmap(Image.Width, Image.Height)
      Using G As Drawing.Graphics = Drawing.Graphics.FromImage(bp)
        G.FillRectangle(New Drawing.SolidBrush(Drawing.Color.White), 0, 0, bp.Width, bp.Height)
      End Using
      ImageWhiteBg = Syncfusion.Pdf.Graphics.PdfImage.FromImage(bp)
    End If


    layoutFormat = New Graphics.PdfLayoutFormat
    layoutFormat.Break = Graphics.PdfLayoutBreakType.FitPage
    layoutFormat.Layout = Graphics.PdfLayoutType.OnePage

    oRect = New RectangleF(0 + AddBeforePosX, Me._PosY + AddBeforePosY, Width, Height)
    ' The white backing is what the layout places, so its result decides the page and bounds that
    ' move the cursor.
    If UseGraphicsDrawImage = True Then
      oResult = ImageWhiteBg.Draw(Me._Page, oRect, layoutFormat)
    Else
      oResult = pdfImage.Draw(Me._Page, oRect, layoutFormat)
    End If

    Me._Page = oResult.Page
    Me._PosY = CInt(oResult.Bounds.Bottom + AddAfterPosY)
    Me._PosX = CInt(oResult.Bounds.Right)

    ' The original image is drawn over the backing on the resulting page, using the rectangle
    ' computed before layout.
    If UseGraphicsDrawImage = True Then
      Me._Page.Graphics.DrawImage(pdfImage, oRect)
    End If
  End Sub

  ''' <summary>
  ''' Draws a straight line between two millimetre positions on the current page without touching
  ''' the cursor.
  ''' </summary>
  Public Sub DrawLine(PosX_mm_Start As Integer, PosY_mm_Start As Integer, PosX_mm_Ende As Integer, PosY_mm_Ende As Integer, LineColor As Drawing.Color, LineWidth As Single)
    Dim g As Graphics.PdfGraphics
    Dim oStartPoint As PointF
    Dim oEndPoint As PointF

    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Exit Sub

    oStartPoint = New PointF(Me.GetPointX(Me._Doc, PosX_mm_Start), Me.GetPointY(Me._Doc, PosY_mm_Start))
    oEndPoint = New PointF(Me.GetPointX(Me._Doc, PosX_mm_Ende), Me.GetPointY(Me._Doc, PosY_mm_Ende))
    g = Me._Page.Graphics
    g.DrawLine(New Graphics.PdfPen(LineColor, LineWidth), oStartPoint, oEndPoint)
  End Sub

  ''' <summary>
  ''' Fügt das aktuellen Pdf Dokument (X,Y) einen Text oder Html-Text hinzu. Der Text nutzt die ganze Breite.
  ''' </summary>
  ''' <param name="Text">Der Text</param>
  Public Sub AddText(Text As String, oFont As Graphics.PdfFont, oColor As Drawing.Color, Optional AddBeforePosX As Integer = 0, Optional AddBeforePosY As Integer = 0, Optional AddAfterPosY As Integer = 10)
    ' Flows text at the cursor across the client width minus AddBeforePosX, continuing on new
    ' pages when needed.
    Dim oResult As Graphics.PdfLayoutResult
    Dim oBrush As Graphics.PdfBrush
    Dim oText As Graphics.PdfTextElement
    Dim oHtmlText As Graphics.PdfHTMLTextElement
    Dim layoutFormat As Graphics.PdfLayoutFormat
    Dim MetafileLayoutFormat As Graphics.PdfMetafileLayoutFormat
    Dim iWithFlowDoc = False

    If Me._Doc Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages Is Nothing Then
      Me.SetNewDocument()
    End If
    If Me._Doc.Pages.Count = 0 Then Exit Sub

    oBrush = New PdfSolidBrush(New PdfColor(oColor))
    ' The same tag rules apply as in DrawText: <br/> in any case becomes a line break, and b, i or
    ' u tags select the HTML element.
    If Text.ToLower.Contains("<br/>") Then
      Text = System.Text.RegularExpressions.Regex.Replace(Text, "<br/>", vbNewLine, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End If
    If Text.ToLower.Contains("<b>") Then iWithFlowDoc = True
    If Text.ToLower.Contains("<i>") Then iWithFlowDoc = True
    If Text.ToLower.Contains("<u>") Then iWithFlowDoc = True

    If Me.UseAllwaysHTMLPrint = True Then iWithFlowDoc = True


    'html text
    If iWithFlowDoc = True Then
      oHtmlText = New Graphics.PdfHTMLTextElement(Text.Trim, oFont, oBrush)

      'HTML Text als Metafile
      MetafileLayoutFormat = New Graphics.PdfMetafileLayoutFormat
      MetafileLayoutFormat.Break = Graphics.PdfLayoutBreakType.FitPage
      MetafileLayoutFormat.Layout = Graphics.PdfLayoutType.Paginate

      ' The width shrinks by the left offset so the text ends at the right margin instead of
      ' running past it.
      oResult = oHtmlText.Draw(Me._Page, New PointF(0 + AddBeforePosX, Me._PosY + AddBeforePosY), Me._Page.GetClientSize().Width - AddBeforePosX, MetafileLayoutFormat)
    Else 'texts 
      oText = New Graphics.PdfTextElement(Text.Trim, oFont, oBrush)

      'Hier kann auch ein Format angegeben werden
      layoutFormat = New Graphics.PdfLayoutFormat
      layoutFormat.Break = Graphics.PdfLayoutBreakType.FitPage
      layoutFormat.Layout = Graphics.PdfLayoutType.Paginate

      oResult = oText.Draw(Me._Page, New PointF(0 + AddBeforePosX, Me._PosY + AddBeforePosY), Me._Page.GetClientSize().Width - AddBeforePosX, layoutFormat)
    End If

    ' Both branches paginate, so the page and cursor follow where the text ended, plus
    ' AddAfterPosY points.
    Me._Page = oResult.Page
    Me._PosY = CInt(oResult.Bounds.Bottom + AddAfterPosY)
    Me._PosX = CInt(oResult.Bounds.Right)
  End Sub


#End Region '" Functions "

End Class
End Namespace
