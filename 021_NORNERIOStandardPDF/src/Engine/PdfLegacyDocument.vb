Imports System.Globalization

Namespace Engine

    '''<summary>
    '''<para lang="de">PDF-Dokument, vollvirtuell aus PdfWriter, PdfPage, PdfCanvas sowie PdfFont aufgebaut,
    '''ohne Bezug auf System.Drawing.Document.PrintPageEventArgs oder System.Printing.PrintServer
    '''PdfLegacyDocument arbeitet anders als PdfDocument im Einheitenmodell points und nicht mm.
    '''Dennoch stellt PdfLegacyDocument die meisten Methoden von PdfDocument zur Verfügung.
    '''Einziger Unterschied ist, dass man bei der Erstellung mit den einzelnen Methoden
    '''stets die Koordinaten in points angeben muss. Y-Position ist oberer Rand,
    '''X-Position ist linker Rand.</para>
    '''<para lang="en">PDF document, entirely virtual, built from PdfWriter, PdfPage, PdfCanvas and PdfFont,
    ''' without reference to System.Drawing.Document.PrintPageEventArgs or System.Printing.PrintServer
    ''' PdfLegacyDocument Works differently in the unit model points and not mm.
    ''' Nevertheless, PdfLegacyDocument Provides most methods from PdfDocument.
    ''' The only difference is that with the individual methods, the coordinates must always be specified in points.
    ''' Y position is the upper border, X position is the left margin.</para>
    '''</summary>
    Public NotInheritable Class PdfLegacyDocument
        Implements IDisposable

#Region "Enums"

        '''<summary>
        '''<para lang="de">Ob und wie stark die PDF-Datei komprimiert werden soll</para>
        '''<para lang="en">Determines if and how much the PDF file is compressed</para>
        '''</summary>
        Public Enum eCompression
            '''<summary>
            '''<para lang="de">Unkomprimiert</para>
            '''<para lang="en">No Compression</para>
            '''</summary>
            None = 0
            '''<summary>
            '''<para lang="de">Flate Compression</para>
            '''<para lang="en">Flate Compression</para>
            '''</summary>
            Best = 1
        End Enum

        '''<summary>
        '''<para lang="de">Die Pagegröße für das neue Dokument</para>
        '''<para lang="en">Page Size for new document</para>
        '''</summary>
        Public Enum ePageSize
            '''<summary>
            '''<para lang="de">DIN A4 = 210 x 297 mm; 595 x 842 points</para>
            '''<para lang="en">DIN A4 = 210 x 297 mm; 595 x 842 points</para>
            '''</summary>
            A4 = 1
            '''<summary>
            '''<para lang="de">DIN A3 = 297 x 420 mm; 841 x 1190 points</para>
            '''<para lang="en">DIN A3 = 297 x 420 mm; 841 x 1190 points</para>
            '''</summary>
            A3 = 2
        End Enum

#End Region

#Region "Events"
        ''' <summary>
        ''' Raised at the start of SaveWithBasisContent and ToStreamWithBasisContent, before the
        ''' fold marks and notes are drawn.
        ''' </summary>
        Public Event AddBasisContent(Document As PdfLegacyDocument)
#End Region

#Region "Fields"

        Private ReadOnly _Writer As New PdfWriter
        Private ReadOnly _Canvases As New List(Of PdfCanvas)
        Private ReadOnly _Images As New Dictionary(Of Drawing.Image, PdfImage)
        Private ReadOnly _MarginTop As Integer
        Private ReadOnly _MarginLeft As Integer
        Private ReadOnly _MarginRight As Integer
        Private ReadOnly _MarginBottom As Integer
        Private ReadOnly _Orientation As PdfPageOrientation
        Private ReadOnly _PageSize As ePageSize
        Private ReadOnly _PageWidth As Integer
        Private ReadOnly _PageHeight As Integer

        ''' <summary>
        ''' _PageIndex is the page that flowing content goes to. _PosX and _PosY are the cursor in
        ''' points, relative to the top-left corner of the client area.
        ''' </summary>
        Private _PageIndex As Integer = 0
        Private _PosX As Integer = 0
        Private _PosY As Integer = 0
        Private _IsDisposed As Boolean = False

#End Region

#Region "Constructor"

        '''<summary>
        '''<para lang="de">Erzeugt ein neues PDF Dokument. Die Masseinheit ist stets pt (DTP Point) und nicht mm.</para>
        '''</summary>
        Public Sub New(Optional Margin_Top As Integer = 40,
                       Optional Margin_Left As Integer = 70,
                       Optional Margin_Right As Integer = 40,
                       Optional Margin_Bottom As Integer = 40,
                       Optional Orientation As PdfPageOrientation = PdfPageOrientation.Portrait,
                       Optional Compression As eCompression = eCompression.Best,
                       Optional PageSize As ePageSize = ePageSize.A4)

            _MarginTop = Margin_Top
            _MarginLeft = Margin_Left
            _MarginRight = Margin_Right
            _MarginBottom = Margin_Bottom
            _Orientation = Orientation
            _PageSize = PageSize

            ' Page sizes in points: A4 is 595 × 842, A3 is 841 × 1191; landscape swaps the two
            ' sides.
            If _Orientation = PdfPageOrientation.Landscape Then
                If _PageSize = ePageSize.A3 Then
                    _PageWidth = cmToPixel(42.0)
                    _PageHeight = cmToPixel(29.7)
                Else
                    _PageWidth = cmToPixel(29.7)
                    _PageHeight = cmToPixel(21.0)
                End If
            Else
                If _PageSize = ePageSize.A3 Then
                    _PageWidth = cmToPixel(29.7)
                    _PageHeight = cmToPixel(42.0)
                Else
                    _PageWidth = cmToPixel(21.0)
                    _PageHeight = cmToPixel(29.7)
                End If
            End If

            _Writer.Compress = Compression <> eCompression.None
            ' The first page exists right after construction, so PageCount starts at 1 and
            ' _PageIndex at 0.
            AddPageInternal()
        End Sub

#End Region

#Region "Properties"

        Public ReadOnly Property PosX As Integer
            Get
                Return _PosX
            End Get
        End Property

        Public ReadOnly Property PosY As Integer
            Get
                Return _PosY
            End Get
        End Property

        '''<summary>
        '''<para lang="de">Aktuelle Seitenanzahl</para>
        '''<para lang="en">Current page count</para>
        '''</summary>
        Public ReadOnly Property PageCount As Integer
            Get
                Return _Canvases.Count
            End Get
        End Property

#Region "Properties Basisausstattung"

        '''<summary>
        '''<para lang="de">Text für den Löschungs-Hinweis-Text</para>
        '''<para lang="en">The text for the delete marker text</para>
        '''</summary>
        Public Property TextLoeschung As String = "Loeschung"

        '''<summary>
        '''<para lang="de">Text für den Korrektur-Hinweis-Text</para>
        '''<para lang="en">The text for the correction marker text</para>
        '''</summary>
        Public Property TextKorrektur As String = "Korrektur"

        '''<summary>
        '''<para lang="de">Text für den Erinnerung-Hinweis-Text</para>
        '''<para lang="en">The text for the reminder marker text</para>
        '''</summary>
        Public Property TextErinnerung As String = "Erinnerung"

        '''<summary>
        '''<para lang="de">Entwurf einfügen oder nicht</para>
        '''<para lang="en">Add Draft or not</para>
        '''</summary>
        Public Property AddEntwurf As Boolean = False

        '''<summary>
        '''<para lang="de">Löschungshinweis einfügen oder nicht</para>
        '''<para lang="en">Add delete marker or not</para>
        '''</summary>
        Public Property AddLoeschung As Boolean = False

        '''<summary>
        '''<para lang="de">Korrekturhinweis einfügen oder nicht</para>
        '''<para lang="en">Add correction marker or not</para>
        '''</summary>
        Public Property AddKorrektur As Boolean = False

        '''<summary>
        '''<para lang="de">Erinnerungshinweis einfügen oder nicht</para>
        '''<para lang="en">Add reminder marker or not</para>
        '''</summary>
        Public Property AddErinnerung As Boolean = False

        '''<summary>
        '''<para lang="de">Feder-, Assistentenlinien in Anschriftenfeld einfügen oder nicht</para>
        '''<para lang="en">Add guide lines for envelop with window into upper left corner or not</para>
        '''</summary>
        Public Property AddAdressBoxLines As Boolean = False

        '''<summary>
        '''<para lang="de">Faltmarkierungen einfügen oder nicht</para>
        '''<para lang="en">Add fold markers or not</para>
        '''</summary>
        Public Property AddPfalzMarkers As Boolean = False

        '''<summary>
        '''<para lang="de">Faltmarkierungen nur auf Seite 1 einfügen</para>
        '''<para lang="en">Add fold markers only in first page</para>
        '''</summary>
        Public Property AddPfalzMarkersOnlyOnPageOne As Boolean = False

#End Region

#Region "Properties Masse"

        '''<summary>
        '''<para lang="de">Breite des Client-Bereichs (= Seite - Margins horizontal)</para>
        '''<para lang="en">Width of Client area (= Page - Margins horizontal)</para>
        '''</summary>
        Public ReadOnly Property ClientWidth As Integer
            Get
                Return _PageWidth - _MarginLeft - _MarginRight
            End Get
        End Property

        '''<summary>
        '''<para lang="de">Höhe des Client-Bereichs (= Seite - Margins vertikal)</para>
        '''<para lang="en">Height of the Client area (= Page - Margins vertical)</para>
        '''</summary>
        Public ReadOnly Property ClientHeight As Integer
            Get
                ' With the default margins on A4 portrait: 842 - 40 - 40 = 762 pt.
                Return _PageHeight - _MarginTop - _MarginBottom
            End Get
        End Property

#End Region

#End Region

#Region "Methods"

        ''' <summary>
        ''' Converts centimetres to PDF points (72 per inch, 2.54 cm per inch). The result is
        ''' rounded to a whole point, halves to even, because the return type is Integer. 21.0 cm is
        ''' 595.28 and becomes 595; 29.7 cm is 841.89 and becomes 842; 42.0 cm is 1190.55 and
        ''' becomes 1191.
        ''' </summary>
        Public Function cmToPixel(cm As Double) As Integer
            cm /= 2.54
            cm *= 72.0 ' 72 points = 1 inch
            Return cm
        End Function

        Public Function mmToPixel(mm As Double) As Integer
            Return cmToPixel(mm / 10.0)
        End Function

        ''' <summary>
        ''' Maps millimetres from the left page edge to points using the rounded page width, so the
        ''' factor follows page size and orientation. A4 portrait: 595 / 210 * 25 mm = 70.83,
        ''' returned as 71. The mm widths here must stay in step with the branches in the
        ''' constructor.
        ''' </summary>
        Public Function GetPointX(x As Integer) As Integer
            Dim breite As Integer
            If _Orientation = PdfPageOrientation.Landscape Then
                breite = If(_PageSize = ePageSize.A3, 420, 297)
            Else
                breite = If(_PageSize = ePageSize.A3, 297, 210)
            End If
            Return _PageWidth / breite * x
        End Function

        ''' <summary>
        ''' Same mapping vertically, using the rounded page height. A4 portrait: 842 / 297 * 90 mm =
        ''' 255.15, returned as 255.
        ''' </summary>
        Public Function GetPointY(y As Integer) As Integer
            Dim hoehe As Integer
            If _Orientation = PdfPageOrientation.Landscape Then
                hoehe = If(_PageSize = ePageSize.A3, 297, 210)
            Else
                hoehe = If(_PageSize = ePageSize.A3, 420, 297)
            End If

            Return _PageHeight / hoehe * y
        End Function

        ''' <summary>
        ''' The cursor returns to the top-left corner of the client area on the new page.
        ''' </summary>
        Public Sub NewPage()
            AddPageInternal()
            _PosX = 0
            _PosY = 0
        End Sub

        '''<summary>
        '''<para lang="de">Neue Pagebreak einfügen, falls ansonsten Inhalte auf der Page "zerrissen", d.h. auf zwei verschiedenen seiten aufgeteilt werden müssen</para>
        '''<para lang="en">Insertl Pagebreaks if otherwise Contents would be "ripped" aka divided into two pieces in different pages</para>
        '''</summary>
        Public Function KeepTogether(Hoehe_pt As Double) As Boolean
            ' Breaking at the top of a page gains nothing, so a block taller than the client area
            ' never triggers a break on an empty page. Hoehe_pt is compared in points with the
            ' client-relative _PosY.
            If _PosY <= 0 Then Return False
            If _PosY + Hoehe_pt <= ClientHeight Then Return False
            NewPage()
            Return True
        End Function

        Private Sub AddPageInternal()
            Dim oPage As PdfPage = _Writer.AddPage(_PageWidth, _PageHeight)
            _Canvases.Add(oPage.CreateCanvas())
            _PageIndex = _Canvases.Count - 1
        End Sub

        ''' <summary>
        ''' Adds blank pages until PageIndex exists but leaves _PageIndex alone. Pages that already
        ''' exist are reused.
        ''' </summary>
        Private Sub EnsurePage(PageIndex As Integer)
            While _Canvases.Count <= PageIndex
                Dim oPage As PdfPage = _Writer.AddPage(_PageWidth, _PageHeight)
                _Canvases.Add(oPage.CreateCanvas())
            End While
        End Sub

#Region "AddContent top level _PageIndex"

#Region "detailed Vektor-Elemente in bestimmte Pages"

        '''<summary>
        '''<para lang="de">Text in die aktuelle Seite einfügen. X-Position ist in mm ab linkem Seitenrand,
        ''' Y-Position ist in mm ab oberem Seitenrand.</para>
        '''<para lang="en">Insert text in the current page. X-position is in mm starting from the left page border,
        ''' Y-position is in mm starting from the upper page border.</para>
        '''<para lang="de">Zeilenumbrüche durch &lt;br/&gt; in Text</para>
        '''<para lang="en">Breaking lines with &lt;br/&gt; in the text</para>
        '''</summary>
        Public Sub DrawText(Text As String, oFont As PdfFont, oColor As Drawing.Color, PosX_mm As Integer, PosY_mm As Integer, Optional Alignment As PdfTextAlignment = PdfTextAlignment.Left)
            If String.IsNullOrEmpty(Text) Then Return
            Dim sValue As String = Text
            If sValue.ToLowerInvariant.Contains("<br/>") Then sValue = System.Text.RegularExpressions.Regex.Replace(sValue, "<br/>", vbNewLine, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sValue = sValue.Trim
            Dim Lines As List(Of String) = PdfTextFlow.BreakIntoLines(sValue, oFont, 0.0)
            ' These are absolute page positions in mm. Margins are not added and no page break
            ' happens, unlike AddText.
            Dim X_pt As Double = GetPointX(PosX_mm)
            Dim Y_pt As Double = GetPointY(PosY_mm)
            For Each Line As String In Lines
                _Canvases(_PageIndex).DrawString(Line, oFont, oColor, X_pt, Y_pt)
                Y_pt += oFont.LineHeight
            Next
        End Sub

        '''<summary>
        '''<para lang="en">Draw Rectangle filled in PdfPage at relative Position. Position is relativ to upper left corner, in mm.</para>
        '''<para lang="de">Zeichnet ein Rechteck in die PDF-Page. Die Position ist relativ zum linken oberen Eck, in mm.</para>
        '''</summary>
        Public Sub DrawRect(PosX_mm As Integer, PosY_mm As Integer, Width_mm As Integer, Height_mm As Integer, LineColor As Drawing.Color, LineWidth As Single, FillColor As Drawing.Color)
            ' The position uses the page-derived factor of GetPointX/Y, but the size uses the
            ' fixed mm-to-point conversion, so the two are separate conversions of mm.
            _Canvases(_PageIndex).DrawRectangle(
                GetPointX(PosX_mm),
                GetPointY(PosY_mm),
                mmToPixel(Width_mm),
                mmToPixel(Height_mm),
                LineColor, LineWidth,
                FillColor)
        End Sub

        '''<summary>
        '''<para lang="de">Draw Line in PdfPage at absolute positions (from upper left Corner), in mm</para>
        '''<para lang="en">Draw a line in the PdfPage. The position is absolute aka from top left corner in mm</para>
        '''</summary>
        Public Sub DrawLine(PosX_mm_Start As Integer, PosY_mm_Start As Integer, PosX_mm_Ende As Integer, PosY_mm_Ende As Integer, LineColor As Drawing.Color, LineWidth As Single)
            _Canvases(_PageIndex).DrawLine(GetPointX(PosX_mm_Start),
                                           GetPointY(PosY_mm_Start),
                                           GetPointX(PosX_mm_Ende),
                                           GetPointY(PosY_mm_Ende),
                                           LineColor, LineWidth)
        End Sub

        Public Sub DrawImage(Image As Drawing.Image, PosX_mm As Integer, PosY_mm As Integer, Width_mm As Integer, Height_mm As Integer)
            If Image Is Nothing Then Return
            Dim oPdfImage As PdfImage = Einbetten(Image)
            If oPdfImage Is Nothing Then Return
            _Canvases(_PageIndex).DrawImage(oPdfImage, GetPointX(PosX_mm), GetPointY(PosY_mm), mmToPixel(Width_mm), mmToPixel(Height_mm))
        End Sub

        Public Sub DrawImage(Image As Drawing.Image, PosX_mm As Integer, PosY_mm As Integer)
            If Image Is Nothing Then Return
            Dim oPdfImage As PdfImage = Einbetten(Image)
            If oPdfImage Is Nothing Then Return

            ' Without a size the image is drawn at 0.75 pt per pixel, so 400 × 300 px becomes 300
            ' × 225 pt.
            _Canvases(_PageIndex).DrawImage(oPdfImage, GetPointX(PosX_mm), GetPointY(PosY_mm), Image.Width * NaturalScale, Image.Height * NaturalScale)
        End Sub

#End Region

#Region "detailed Text oder Image in beliebige Page"

        Public Sub AddText(Text As String, oFont As PdfFont, oColor As Drawing.Color, Optional AddBeforePosX As Integer = 0, Optional AddBeforePosY As Integer = 0, Optional AddAfterPosY As Integer = 10)
            ' Only Nothing returns early; empty or blank text is still processed.
            If Text Is Nothing Then Return
            Dim oText As String = Text.Trim
            ' This is the available line width in points, not a position. BreakIntoLines takes it
            ' in mm, hence PtToMm.
            Dim X_pt As Double = ClientWidth - AddBeforePosX
            Dim Y_pt As Double = _PosY + AddBeforePosY

            If PdfInlineParser.HasMarkup(oText) Then
                Y_pt = PdfRichTextFlow.Draw(oText, oFont, oColor, _Canvases,
                    AddressOf EnsurePage,
                    AddressOf ToAbsoluteX,
                    AddressOf ToAbsoluteY,
                    ClientHeight, _PageIndex, AddBeforePosX, Y_pt, X_pt)
            Else
                Dim Lines As List(Of String) = PdfTextFlow.BreakIntoLines(oText, oFont, PdfUnit.PtToMm(X_pt))
                For Each Line As String In Lines
                    ' A line that would cross the bottom of the client area moves to the top of
                    ' the next page, and _PageIndex stays there for later calls.
                    If Y_pt + oFont.LineHeight > ClientHeight Then
                        _PageIndex += 1
                        EnsurePage(_PageIndex)
                        Y_pt = 0
                    End If
                    _Canvases(_PageIndex).DrawString(Line, oFont, oColor, ToAbsoluteX(AddBeforePosX), ToAbsoluteY(Y_pt))
                    Y_pt += oFont.LineHeight
                Next
            End If
            ' The cursor ends below the last line plus AddAfterPosY, and _PosX is set to the right
            ' edge of the client area.
            _PosY = CInt(Y_pt) + AddAfterPosY
            _PosX = ClientWidth
        End Sub

        Public Sub AddTextLink(Text As String, URL As String, oFont As PdfFont, Optional AddBeforePosX As Integer = 0, Optional AddBeforePosY As Integer = 0, Optional AddAfterPosY As Integer = 10)
            If String.IsNullOrEmpty(Text) Then Return
            Dim oText As String = Text.Trim

            Dim Y_pt As Double = _PosY + AddBeforePosY
            ' A link is one line without wrapping. It moves to the next page only if that line
            ' would cross the bottom of the client area.
            If Y_pt + oFont.LineHeight > ClientHeight Then
                _PageIndex += 1
                EnsurePage(_PageIndex)
                Y_pt = 0
            End If
            'Logik weniger ausgabefähig als Inhalte in AddText mit auf Wörter basiertem Textumbruch, daher nur geringe Anforderung diese hier zu erfüllen
            Dim X_pt As Double = oFont.MeasureText(oText)
            _Canvases(_PageIndex).DrawString(oText, oFont, Drawing.Color.Black, ToAbsoluteX(AddBeforePosX), ToAbsoluteY(Y_pt))
            ' The clickable area is the measured text width by one line height, at the drawing
            ' position. The link text is always black.
            _Canvases(_PageIndex).AddLinkToUri(ToAbsoluteX(AddBeforePosX), ToAbsoluteY(Y_pt), X_pt, oFont.LineHeight, URL)
            _PosY = CInt(Y_pt + oFont.LineHeight) + AddAfterPosY
            _PosX = AddBeforePosX + CInt(X_pt)
        End Sub

        Public Sub AddImage(Image As Drawing.Image, Width As Integer, Height As Integer, Optional AddBeforePosX As Integer = 0, Optional AddBeforePosY As Integer = 0, Optional AddAfterPosY As Integer = 10, Optional UseGraphicsDrawImage As Boolean = False)
            If Image Is Nothing Then Return
            Dim oPdfImage As PdfImage = Einbetten(Image)
            If oPdfImage Is Nothing Then Return

            ' Width and Height are upper bounds in points. Images are never enlarged, and each
            ' side is capped on its own: an 800 × 600 px image (600 × 450 pt natural) limited to
            ' 300 × 400 comes out 300 × 400.
            Dim Width_pt As Double = GetImageWidth(Image, Width)
            Dim Height_pt As Double = GetImageHeight(Image, Height)
            Dim Y_pt As Integer = _PosY + AddBeforePosY
            ' The break is skipped at the top of a page, so an image taller than the client area
            ' is drawn there rather than forcing another page.
            If Y_pt + Height_pt > ClientHeight AndAlso Y_pt > 0 Then
                _PageIndex += 1
                EnsurePage(_PageIndex)
                Y_pt = 0
            End If
            ' The white rectangle lies under the image, so the area behind it is white.
            If UseGraphicsDrawImage Then _Canvases(_PageIndex).DrawRectangle(ToAbsoluteX(AddBeforePosX), ToAbsoluteY(Y_pt), Width_pt, Height_pt, Drawing.Color.Transparent, 0.0, Drawing.Color.White)
            _Canvases(_PageIndex).DrawImage(oPdfImage, ToAbsoluteX(AddBeforePosX), ToAbsoluteY(Y_pt), Width_pt, Height_pt)
            _PosY = Y_pt + CInt(Height_pt) + AddAfterPosY
            _PosX = AddBeforePosX + CInt(Width_pt)
        End Sub

        '''<summary>
        '''<para lang="de">Berechnet die effektive Image Breite in points ohne auf Page zu zeichnen</para>
        '''<para lang="en">Returns effective Image Width in points without writing on page</para>
        '''</summary>
        Public Function GetImageWidth(Image As Drawing.Image, Width As Integer) As Double
            If Image Is Nothing Then Return 0
            Return Math.Min(Image.Width * NaturalScale, Width)
        End Function

        '''<summary>
        '''<para lang="de">Berechnet die effektive Image Höhe in points ohne auf Page zu zeichnen</para>
        '''<para lang="en">Returns effective Image Height in points without writing on page</para>
        '''</summary>
        Public Function GetImageHeight(Image As Drawing.Image, Height As Integer) As Double
            If Image Is Nothing Then Return 0
            Return Math.Min(Image.Height * NaturalScale, Height)
        End Function

#End Region

#Region "detailed ontent direkt auf ein vorhandene Page mit absoluten Koordinaten schreiben"

        '''<summary>
        '''<para lang="de">Schreibt Text auf vorhandene Seite mit absoluten Koordinaten in points ein.
        ''' Zeilenumbruch durch vbNewLine möglich.
        ''' </para>
        '''</summary>
        Public Sub DrawTextOnPage(PageIndex As Integer, Text As String, oFont As PdfFont, oColor As Drawing.Color, X_pt As Double, Y_pt As Double)
            ' Out-of-range pages are ignored, not created. Coordinates are absolute points;
            ' margins are not added.
            If PageIndex < 0 OrElse PageIndex >= _Canvases.Count Then Return
            If String.IsNullOrEmpty(Text) Then Return
            Dim Lines As List(Of String) = PdfTextFlow.BreakIntoLines(Text, oFont, 0.0)
            Dim Y As Double = Y_pt
            For Each Line As String In Lines
                _Canvases(PageIndex).DrawString(Line, oFont, oColor, X_pt, Y)
                Y += oFont.LineHeight
            Next
        End Sub

        '''<summary>
        '''<para lang="de">Draw Line in PdfPage at absolute positions (from upper left Corner), in points</para>
        '''<para lang="en">Draw a line in the PdfPage. The position is absolute aka from top left corner in points</para>
        '''</summary>
        Public Sub DrawLineOnPage(PageIndex As Integer, X1_pt As Double, Y1_pt As Double, X2_pt As Double, Y2_pt As Double, oColor As Drawing.Color, LineWidth As Single)
            If PageIndex < 0 OrElse PageIndex >= _Canvases.Count Then Return
            _Canvases(PageIndex).DrawLine(X1_pt, Y1_pt, X2_pt, Y2_pt, oColor, LineWidth)
        End Sub

        '''<summary>
        '''<para lang="en">Draw Rectangle filled in PdfPage at absolute Position. Position is relativ to upper left corner, in points.</para>
        '''<para lang="de">Zeichnet ein Rechteck in die PDF-Page. Die Position ist relativ zum linken oberen Eck, in points.</para>
        '''</summary>
        Public Sub DrawRectOnPage(PageIndex As Integer, X_pt As Double, Y_pt As Double, Width_pt As Double, Height_pt As Double, oBorderColor As Drawing.Color, LineWidth As Single, oFillColor As Drawing.Color)
            If PageIndex < 0 OrElse PageIndex >= _Canvases.Count Then Return
            _Canvases(PageIndex).DrawRectangle(X_pt, Y_pt, Width_pt, Height_pt, oBorderColor, LineWidth, oFillColor)
        End Sub

#End Region

#End Region

#Region "Briefkopf"

        '''<summary>
        '''<para lang="de">Klasse, die alle Methoden mit Auswirkungen auf den Geschäftsbriefkopf und die Faltmarkierungen zusammenfasst</para>
        '''<para lang="en">Class which holds methods and Properties for Letterheads and fold-markers</para>
        '''</summary>
        Public ReadOnly Property Briefkopf As PdfLegacyBriefkopf = New PdfLegacyBriefkopf

        '''<summary>
        '''<para lang="de">Einen Briefkopf mit allen Sub-Elementen auf die Page zeichnen</para>
        '''<para lang="en">Draw a letterhead with all sub-elements on page</para>
        '''</summary>
        Public Sub AddLetterhead()
            ' The letterhead always draws on the first page. The previous page index is restored
            ' afterwards, so for later flowing content only the cursor changes.
            Dim Backup_PageIndex As Integer = _PageIndex

            _PageIndex = 0
            AddAbsender()
            AddAdress()
            AddLogo()
            'Betreff ist quasi der Cursor nach getaner Arbeit, deshalb ganz zum Schluss von AddLetterhead aufzurufen
            Dim Y As Integer = AddBetreff()

            ' AddBetreff returns its bottom in mm from the page top. The cursor is client-relative
            ' in points, so the top margin is taken off. With date and subject, 90 + 6 + 12 = 108
            ' mm; GetPointY gives 306, and the default margin leaves _PosY at 266.
            _PosY = GetPointY(Y) - _MarginTop
            _PosX = 0

            _PageIndex = Backup_PageIndex
        End Sub

        Private Sub AddAbsender()
            Dim sValue As String = Briefkopf.AbsenderText
            If sValue Is Nothing Then sValue = ""
            ' "<tab/>" becomes four spaces and "<br/>" a line break. A sender text that is blank
            ' after this is not drawn.
            sValue = sValue.Replace("<tab/>", TabLeerzeichen)
            sValue = sValue.Replace("<br/>", vbNewLine)
            If sValue.Trim = "" Then Return
            ZeichneBlock(sValue.Trim,
                         Briefkopf.AbsenderFont,
                         125, 25,
                         200.0)
        End Sub

        Private Sub AddAdress()
            Dim sValue As String = Briefkopf.Anschrift.AnschriftText
            ' The address text is drawn as given, without trimming or markup replacement.
            If String.IsNullOrEmpty(sValue) Then Return
            ZeichneBlock(sValue,
                         Briefkopf.AnschriftFont,
                         26, 56,
                         235.0)
        End Sub

        Private Sub AddLogo()
            If Briefkopf.Logo Is Nothing Then Return
            Dim oPdfImage As PdfImage = Einbetten(Briefkopf.Logo)
            If oPdfImage Is Nothing Then Return
            ' LogoPosX and LogoPosY are mm converted through GetPointX/Y, while LogoWidth and
            ' LogoHeight are passed on as points.
            _Canvases(0).DrawImage(oPdfImage,
                                         GetPointX(Briefkopf.LogoPosX),
                                         GetPointY(Briefkopf.LogoPosY),
                                         Briefkopf.LogoWidth,
                                         Briefkopf.LogoHeight)
        End Sub

        Private Function AddBetreff() As Integer
            ' Starts 90 mm below the page top. The date adds 6 mm and the subject 12 mm, and the
            ' total becomes the cursor for later content.
            Dim Y As Integer = 90 ' mm vom oberen Rand

            If Briefkopf.OrtDatum.Trim <> "" Then
                Dim oFont As PdfFont = Briefkopf.OrtDatumFont.FontRegular
                Dim BreiteText As Double = oFont.MeasureText(Briefkopf.OrtDatum.Trim)
                ' This is the right edge for the date. The text width is subtracted, so the date
                ' ends there, right-aligned.
                Dim OffsetRahmenRechts As Double = GetPointX(25) + GetPointX(165)
                _Canvases(0).DrawString(Briefkopf.OrtDatum.Trim,
                              oFont,
                              Briefkopf.OrtDatumFont.FontColor,
                              OffsetRahmenRechts - BreiteText, GetPointY(Y))
                Y += 6
            End If
            If Briefkopf.Betreff.Trim <> "" Then
                ZeichneBlock(Briefkopf.Betreff,
                         Briefkopf.BetreffFont,
                         25, Y, GetPointX(160), True)
                Y += 12
            End If
            Return Y
        End Function

        ''' <summary>
        ''' Always draws on the first page, with no page break. The position is in mm; the width is
        ''' in points and converted to mm for BreakIntoLines.
        ''' </summary>
        Private Sub ZeichneBlock(Text As String, Font As PdfLegacyFont, PosX_mm As Integer, PosY_mm As Integer, Breite_pt As Double, Optional Fett As Boolean = False)
            Dim oFont As PdfFont = If(Fett = True, Font.FontBold, Font.FontRegular)
            Dim Lines As List(Of String) = PdfTextFlow.BreakIntoLines(Text, oFont, PdfUnit.PtToMm(Breite_pt))
            Dim X_pt As Double = GetPointX(PosX_mm)
            Dim Y_pt As Double = GetPointY(PosY_mm)
            For Each Line As String In Lines
                _Canvases(0).DrawString(Line, oFont, Font.FontColor, X_pt, Y_pt)
                Y_pt += oFont.LineHeight
            Next
        End Sub

#Region "in Table rendern"

        Public Sub AddDataTable(oTable As DataTable, oFontRegular As PdfFont, oColor As Drawing.Color, oColumnWidths As List(Of Integer), Optional AddBeforePosX As Integer = 0, Optional BorderWidth As Single = 0, Optional BorderColor As Drawing.Color? = Nothing)
            If oTable Is Nothing OrElse oFontRegular Is Nothing Then Return
            Dim oBorderColor As Drawing.Color = If(BorderColor.HasValue, BorderColor.Value, Drawing.Color.Transparent)

            Dim oGrid As New PdfGrid
            oGrid.SetColumnCount(oTable.Columns.Count)
            oGrid.RowExtra = 2.0

            For iCol As Integer = 0 To oTable.Columns.Count - 1
                ' Listed widths apply to the first columns. Every other column gets (ClientWidth -
                ' AddBeforePosX) divided by the total column count. With default margins on A4
                ' portrait, ClientWidth is 485, so four unlisted columns get 121.25 pt each.
                If oColumnWidths IsNot Nothing AndAlso oColumnWidths.Count > iCol Then
                    oGrid.Columns(iCol).Width = oColumnWidths(iCol)
                Else
                    oGrid.Columns(iCol).Width = (ClientWidth - AddBeforePosX) / Math.Max(1, oTable.Columns.Count)
                End If
            Next

            Dim oStyles As New Dictionary(Of String, PdfGridCellStyle)

            For Each oRow As DataRow In oTable.Rows
                Dim oGridRow As PdfGridRow = oGrid.AddRow
                For iCol As Integer = 0 To oTable.Columns.Count - 1
                    If iCol >= oGridRow.Cells.Count Then Exit For
                    ' A DBNull field is not Nothing, but its ToString returns an empty string, so
                    ' null fields still give empty cells. GetTags strips the tags from sValue
                    ' before it is stored.
                    Dim sValue As String = If(oRow(iCol) Is Nothing, "", oRow(iCol).ToString.Trim)

                    Dim oTags As Dictionary(Of String, String) = GetTags(sValue)
                    Dim bBold As Boolean = oTags.ContainsKey("b")
                    Dim bItalic As Boolean = oTags.ContainsKey("i")
                    Dim bUnderline As Boolean = oTags.ContainsKey("u")
                    Dim oAlign As PdfTextAlignment = PdfTextAlignment.Left
                    If oTags.ContainsKey("c") Then oAlign = PdfTextAlignment.Center
                    ' When both tags are present, right alignment wins over center. The l tag only
                    ' removes itself, since left is the default.
                    If oTags.ContainsKey("r") Then oAlign = PdfTextAlignment.Right
                    Dim oColorLocal As Drawing.Color = oColor
                    If oTags.ContainsKey("color") Then
                        Dim lArgb As Integer
                        ' Colors are a signed decimal ARGB Integer: -65536 (0xFFFF0000) gives
                        ' opaque red. A value that does not parse keeps the column color.
                        If Integer.TryParse(oTags("color"), lArgb) Then oColorLocal = Drawing.Color.FromArgb(lArgb)
                    End If
                    Dim Size As Single = oFontRegular.Size
                    If oTags.ContainsKey("size") Then
                        Dim fSize As Single
                        ' Sizes are read with the invariant culture, so "10.5" works in any
                        ' locale. A value that does not parse keeps the font size.
                        If Single.TryParse(oTags("size"), NumberStyles.Any, CultureInfo.InvariantCulture, fSize) Then Size = fSize
                    End If
                    Dim iColSpan As Integer = 1
                    If oTags.ContainsKey("colspan") Then
                        Dim iTryColSpan As Integer
                        ' Zero, negative or non-numeric spans fall back to 1.
                        If Integer.TryParse(oTags("colspan"), iTryColSpan) AndAlso iTryColSpan > 0 Then iColSpan = iTryColSpan
                    End If

                    ' The key must hold every property that goes into the style below. Cells with
                    ' equal keys share one PdfGridCellStyle, so a property left out of the key
                    ' would be taken from whichever cell created the style first.
                    Dim sKey As String = oColorLocal.ToArgb.ToString(CultureInfo.InvariantCulture) & "#" &
                                         If(bBold, "b", "") &
                                         If(bItalic, "i", "") &
                                         If(bUnderline, "u", "") &
                                         "#" & Size.ToString(CultureInfo.InvariantCulture) &
                                         "#" & CInt(oAlign).ToString(CultureInfo.InvariantCulture)

                    Dim oStyle As PdfGridCellStyle = Nothing
                    If Not oStyles.TryGetValue(sKey, oStyle) Then
                        oStyle = New PdfGridCellStyle
                        ' Only the size of oFontRegular is used. Cell fonts are always Helvetica,
                        ' with the bold, italic and underline flags from the tags.
                        oStyle.Font = New PdfFont(PdfFontFamily.Helvetica, Size, bBold, bItalic, bUnderline, False)
                        oStyle.TextColor = oColorLocal
                        oStyle.Borders.All = New PdfGridBorderPen(oBorderColor, BorderWidth)
                        oStyle.Alignment = oAlign
                        oStyle.CellPadding = New PdfPaddings(2.0F, 2.0F, 2.0F, 2.0F)
                        oStyles.Add(sKey, oStyle)
                    End If
                    oGridRow.Cells(iCol).Value = sValue
                    oGridRow.Cells(iCol).Style = oStyle
                    oGridRow.Cells(iCol).ColumnSpan = iColSpan
                Next
            Next

            AddPdfGrid(oGrid, AddBeforePosX)
        End Sub

        Public Sub AddPdfGrid(oGrid As PdfGrid, Optional AddBeforePosX As Single = 0)
            If oGrid Is Nothing Then Return
            Dim Y_pt As Double = PdfGridRenderer.Draw(oGrid, _Canvases, AddressOf EnsurePage, AddressOf ToAbsoluteX, AddressOf ToAbsoluteY, ClientHeight, _PageIndex, AddBeforePosX, _PosY, AddressOf Einbetten)
            _PosY = CInt(Y_pt) + 10
            _PosX = ClientWidth
        End Sub

        '''<summary>
        '''<para lang="de">Innerhalb der Tabellen-Cell knnen Tags verwendet werden um die Schrift 
        '''zu verändern. Um die Html-Tags zu überschreiben müssen Grossbuchstaben verwendet 
        ''' werden, da Html-Tags immer klein sind. Leerzeichen nicht verwenden. Farben als Argb 
        ''' Werte übergeben. Derzeit unterstützt:
        ''' <![CDATA[
        ''' <b> = bold
        ''' <i> = italic
        ''' <u> = underline
        ''' <c> = center allignment
        ''' <l> = left allignment
        ''' <r> = ragt allignemnet
        ''' <color=val> = font color
        ''' <colspan=val> = col span
        ''' <size=val> = font siez
        ''' ]]>
        ''' </para>
        '''</summary>
        Private Shared Function GetTags(ByRef sValue As String) As Dictionary(Of String, String)
            ' Tags are removed from sValue in place (ByRef), so the caller keeps only the visible
            ' text. Simple tags match only in all lower or all upper case, such as "<b>" and
            ' "<B>"; value tags match case-insensitively.
            Dim Ergebnis As New Dictionary(Of String, String)
            If String.IsNullOrEmpty(sValue) Then Return Ergebnis

            Dim chkVals As String() = {"b", "i", "u", "c", "l", "r"}

            For Each val As String In chkVals
                If sValue.Contains("<" & val & ">") Then
                    If Not Ergebnis.ContainsKey(val) Then Ergebnis.Add(val, val)
                    sValue = sValue.Replace("<" & val & ">", "")
                End If

                If sValue.Contains("<" & val.ToUpperInvariant & ">") Then
                    If Not Ergebnis.ContainsKey(val) Then Ergebnis.Add(val, val)
                    sValue = sValue.Replace("<" & val.ToUpperInvariant & ">", "")
                End If
            Next
            LiesWert(sValue, "<color=", "color", Ergebnis)
            LiesWert(sValue, "<colspan=", "colspan", Ergebnis)
            LiesWert(sValue, "<size=", "size", Ergebnis)

            Return Ergebnis

        End Function

        Private Shared Sub LiesWert(ByRef sValue As String, Anfang As String, Name As String, Ergebnis As Dictionary(Of String, String))
            ' Only the first occurrence of each value tag is read and removed. The value runs to
            ' the next '>', so "<size=9>Total" yields size "9" and the text "Total". Without a
            ' closing '>' the text is left as it is.
            Dim IndexAnfang As Integer = sValue.ToLowerInvariant.IndexOf(Anfang)
            If IndexAnfang < 0 Then Return
            Dim IndexEnde As Integer = sValue.IndexOf(">"c, IndexAnfang)
            If IndexEnde < 0 Then Return

            Dim Wert As String = sValue.Substring(IndexAnfang + Anfang.Length, IndexEnde - (IndexAnfang + Anfang.Length))
            If Not Ergebnis.ContainsKey(Name) Then Ergebnis.Add(Name, Wert)
            sValue = sValue.Remove(IndexAnfang, IndexEnde - IndexAnfang + 1)
        End Sub

#End Region

#End Region

#Region "In Embedded File einbetten"

        Public Sub AddEmbeddedFile(FileName As String, Data As Byte(), MimeType As String, Optional Description As String = "", Optional Relationship As String = "Alternative")
            _Writer.AddEmbeddedFile(FileName, Data, MimeType, Description, Relationship)
        End Sub

#End Region

#Region "Save"

        Public Function ToStream() As IO.MemoryStream
            Dim oStream As New IO.MemoryStream
            SchreibeIn(oStream)
            ' The stream is rewound so the caller can read it from the start. The caller owns and
            ' disposes it.
            oStream.Position = 0
            Return oStream
        End Function

        Public Function ToStreamWithBasisContent() As IO.MemoryStream
            ZeichneGrundausstattung()
            Dim oStream As New IO.MemoryStream
            SchreibeIn(oStream)
            oStream.Position = 0
            Return oStream
        End Function

        Public Sub Save(Path As String)
            Using oStream As New IO.FileStream(Path, IO.FileMode.Create, IO.FileAccess.Write)
                SchreibeIn(oStream)
            End Using
        End Sub

        Public Sub SaveWithBasisContent(Path As String)
            ZeichneGrundausstattung()
            Using oStream As New IO.FileStream(Path, IO.FileMode.Create, IO.FileAccess.Write)
                SchreibeIn(oStream)
            End Using
        End Sub

        ''' <summary>
        ''' The event fires on every call, even when no overlay flag is set, so handlers can add
        ''' content before the fixed overlays.
        ''' </summary>
        Private Sub ZeichneGrundausstattung()
            RaiseEvent AddBasisContent(Me)

            If Not _AddPfalzMarkers AndAlso
               Not AddAdressBoxLines AndAlso
               Not AddEntwurf AndAlso
               Not AddKorrektur AndAlso
               Not AddErinnerung AndAlso
               Not AddLoeschung Then Return

            Dim oColorBlack As Drawing.Color = Color.Black
            Dim oColorRed As Drawing.Color = Color.Red
            For iPage As Integer = 0 To _Canvases.Count - 1
                ' Overlays go on a fresh canvas per page, separate from the content canvases, and
                ' each is closed at the end of its page. Every WithBasisContent save adds another
                ' set.
                Dim oCanvas As PdfCanvas = _Writer(iPage).CreateCanvas

                If AddPfalzMarkers AndAlso
                   (Not AddPfalzMarkersOnlyOnPageOne OrElse iPage = 0) Then
                    ' Fold marks sit 106, 149 and 211 mm from the top, starting 7 mm from the
                    ' left. The middle mark is 6 mm long, the others 4 mm.
                    oCanvas.DrawLine(GetPointX(7), GetPointY(106), GetPointX(11), GetPointY(106), oColorBlack, 0.3)
                    oCanvas.DrawLine(GetPointX(7), GetPointY(149), GetPointX(13), GetPointY(149), oColorBlack, 0.3)
                    oCanvas.DrawLine(GetPointX(7), GetPointY(211), GetPointX(11), GetPointY(211), oColorBlack, 0.3)
                End If

                If iPage = 0 AndAlso AddAdressBoxLines Then
                    ' Corner marks at 24 and 110 mm from the left, 84 to 86 mm from the top, on
                    ' the first page only.
                    oCanvas.DrawLine(GetPointX(24), GetPointY(86), GetPointX(26), GetPointY(86), oColorBlack, 0.3)
                    oCanvas.DrawLine(GetPointX(24), GetPointY(84), GetPointX(24), GetPointY(86), oColorBlack, 0.3)

                    oCanvas.DrawLine(GetPointX(108), GetPointY(86), GetPointX(110), GetPointY(86), oColorBlack, 0.3)
                    oCanvas.DrawLine(GetPointX(110), GetPointY(84), GetPointX(110), GetPointY(86), oColorBlack, 0.3)
                End If

                If iPage = 0 Then
                    'Text Korrektur / Erinnerung / Löschung
                    Dim sTextOben As String = ""
                    ' Marker texts are joined with ", " in the order correction, reminder,
                    ' deletion. They are drawn once, in red bold 12 pt, on the first page.
                    If AddKorrektur Then sTextOben = TextKorrektur
                    If AddErinnerung Then
                        If sTextOben.Trim <> "" Then sTextOben &= ", "
                        sTextOben += TextErinnerung
                    End If
                    If AddLoeschung Then
                        If sTextOben.Trim <> "" Then sTextOben &= ", "
                        sTextOben += TextLoeschung
                    End If
                    If sTextOben.Trim <> "" Then oCanvas.DrawString(sTextOben, New PdfFont(PdfFontFamily.Helvetica, 12.0F, True, False, False, False), oColorRed, GetPointX(125), GetPointY(15))
                    If AddEntwurf Then oCanvas.DrawString("+   +  Entwurf  +   +   +  Entwurf  +   +   +  Entwurf  +   +   +  Entwurf  +   +   +  Entwurf  +   +   +  Entwurf  +   +",
                     New PdfFont(PdfFontFamily.Helvetica, 12.0F, False, False, False, False), oColorRed, GetPointX(3), GetPointY(5))
                End If
                oCanvas.Close()
            Next
        End Sub

        ''' <summary>
        ''' Every content canvas is closed before the writer saves, so all drawing must happen
        ''' before saving.
        ''' </summary>
        Private Sub SchreibeIn(Stream As IO.Stream)
            For Each oCanvas As PdfCanvas In _Canvases
                oCanvas.Close()
            Next
            _Writer.Save(Stream)
        End Sub

        Private Function ToAbsoluteX(ClientX As Double) As Double
            Return ClientX + _MarginLeft
        End Function

        Private Function ToAbsoluteY(ClientY As Double) As Double
            Return ClientY + _MarginTop
        End Function

        ''' <summary>
        ''' Images are cached per Image object, so drawing the same instance again reuses one
        ''' embedded image. A failed conversion is not cached and is tried again on the next call.
        ''' </summary>
        Private Function Einbetten(Image As Drawing.Image) As PdfImage
            Dim Item As PdfImage = Nothing
            If _Images.TryGetValue(Image, Item) Then Return Item
            Item = PdfImage.FromImage(_Writer, Image, 85)
            If Item IsNot Nothing Then
                _Images.Add(Image, Item)
            End If
            Return Item
        End Function

#End Region

#End Region

#Region "Dispose"

        Public Sub Dispose() Implements IDisposable.Dispose
            If _IsDisposed Then Return
            _IsDisposed = True
            ' Only the canvases are disposed. The cached Drawing.Image objects belong to the
            ' caller and are just dropped from the cache.
            For Each oCanvas As PdfCanvas In _Canvases
                oCanvas.Dispose()
            Next
            _Canvases.Clear()
            _Images.Clear()
            GC.SuppressFinalize(Me)
        End Sub

#End Region

#Region "Constants"

        '''<summary>
        '''<para lang="de">Natural Scaling für Bildgrössenberechnung</para>
        '''<para lang="en">Natural scaling for image size calculation.</para>
        '''</summary>
        Private Const NaturalScale As Double = 0.75

        '''<summary>
        '''<para lang="de">Standardformat für einen Tab: 4 Blanks</para>
        '''<para lang="en">Default tab format: 4 blanks</para>
        '''</summary>
        Private Const TabLeerzeichen As String = "    "

#End Region

    End Class

End Namespace
