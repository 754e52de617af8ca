' Wraps an iTextSharp document and writer that write to a file, and registers a PDF object as the
' writer's page-event handler; that object holds the headlines, logo, address, company and
' fold-mark settings. The constructor picks margins and a starting vertical offset from the
' document style and from how many headlines are set. After that, callers either draw directly
' through the Functions helpers or build content with Start/Add/Stop sequences for tables, table
' cells, paragraphs and an invoice table. Invoice items are buffered by AddToRechnung and only
' laid out, with totals, when StopRechnung runs. Save closes the document and writer and reports
' whether the file exists.
Imports System.Windows.Forms.VisualStyles
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

''' <summary>
''' PDFDocument erstellt ein neues PDF Dokument mit angegebenem Dateinamen und führt alle Aktionen immer in diesem Dokument durch obwohl das ganze PDF im Speicher erstellt wird. So kann noch immer immer ein unvollständiges PDF prob. erzeugt werden
''' </summary>
Public Class PDFDocument
    ''' <summary>
    ''' Fold-mark variants; the chosen value is only passed through FalzMarkStyle to the page-event
    ''' object.
    ''' </summary>
    Public Enum eFalzMarkStyle
        Style1 = 1
        Style2 = 2
    End Enum


    ''' <summary>
    ''' Invoice table, set only between StartRechnung and StopRechnung; AddToRechnung and
    ''' StopRechnung return False while it is Nothing.
    ''' </summary>
    Private _TableRechnung As iTextSharp.text.pdf.PdfPTable = Nothing
    ''' <summary>
    ''' Created in the constructor and released by Save; every wrapper that passes _Writer depends
    ''' on Save not having run yet.
    ''' </summary>
    Private _Writer As iTextSharp.text.pdf.PdfWriter = Nothing
    Private _FileStream As FileStream = Nothing
    ''' <summary>
    ''' Save checks this path to report its result.
    ''' </summary>
    Private _FileName As String = ""
    ''' <summary>
    ''' Page-event handler that receives the headlines and the layout properties forwarded further
    ''' down; Firma is also read from it for the invoice bank details.
    ''' </summary>
    Private _PDF As PDF
    Public ReadOnly Property Headline As String
        Get
            Return _PDF.Headline
        End Get
    End Property

    ''' <summary>
    ''' All three texts are trimmed by their setters; _ZusatztextBefore is read in StartRechnung,
    ''' the other two in DrawRechnung, which fixes when each must be assigned.
    ''' </summary>
    Private _Zahlungstext As String = ""
    Private _Zusatztext As String = ""
    Private _ZusatztextBefore As String = ""

    ''' <summary>
    ''' As the Default property, an indexer call such as doc(8) returns 8-point Helvetica Italic in
    ''' Cp1252 with embedding requested; each call asks FontFactory again.
    ''' </summary>
    Default Public ReadOnly Property Font_Italic(ByVal TextSize As Integer) As iTextSharp.text.Font
        Get
            Return iTextSharp.text.FontFactory.GetFont("Helvetica", "Cp1252", True, TextSize, iTextSharp.text.Font.ITALIC)
        End Get
    End Property
    Public ReadOnly Property Font_Normal(ByVal TextSize As Integer) As iTextSharp.text.Font
        Get
            Return iTextSharp.text.FontFactory.GetFont("Helvetica", "Cp1252", True, TextSize, iTextSharp.text.Font.NORMAL)
        End Get
    End Property
    Public ReadOnly Property Font_Bold(ByVal TextSize As Integer) As iTextSharp.text.Font
        Get
            Return iTextSharp.text.FontFactory.GetFont("Helvetica", "Cp1252", True, TextSize, iTextSharp.text.Font.BOLD)
        End Get
    End Property
    ''' <summary>
    ''' Passes empty headlines, so a DIN 5008 style starts with an offset of 195 and any other style
    ''' with 0.
    ''' </summary>
    Public Sub New(ByVal FileName As String, ByVal DocumentStyle As Enums.DocumentStyle)
        Me.New(FileName, DocumentStyle, "", "", "")
    End Sub
    ''' <summary>
    ''' Sets up file, document, writer and page events in that order; all drawing and building
    ''' members need the Document and _Writer opened here.
    ''' </summary>
    Public Sub New(ByVal FileName As String, ByVal DocumentStyle As Enums.DocumentStyle, ByVal Headline As String, Optional ByVal Headline2 As String = "", Optional ByVal Headline3 As String = "")
        ' An existing file is removed first; if it is still there afterwards the constructor
        ' stops, leaving Document, _Writer and _PDF as Nothing, so the forwarding properties and
        ' draw methods have no target.
        If File.Exists(FileName) Then
            File.Delete(FileName)
        End If
        If File.Exists(FileName) Then
            Return
        End If
        _FileName = FileName
        ' FileMode.Create truncates or creates the file; the stream is handed to the PdfWriter
        ' below.
        _FileStream = New FileStream(_FileName, FileMode.Create)

        Dim DistanceTop As Integer
        ' DIN 5008 styles use A4 with 71-point left and right margins, a 50-point top margin and
        ' an 85-point bottom margin; other styles use 50 at the bottom and keep DistanceTop at its
        ' default 0.
        Select Case DocumentStyle
            Case Enums.DocumentStyle.A4_Portrait_DIN5008_0Falz, Enums.DocumentStyle.A4_Portrait_DIN5008_3Falz, Enums.DocumentStyle.A4_Portrait_DIN5008_4Falz
                Document = New iTextSharp.text.Document(PageSize.A4, 71, 71, 50, 85)
                _Writer = PdfWriter.GetInstance(Document, _FileStream)
                _Writer.Open()
                Document.Open()
                ' A main headline reserves 35 more points of top space (230 instead of 195).
                If Headline.Trim() <> "" Then
                    DistanceTop = 230
                Else
                    DistanceTop = 195
                End If
            Case Else
                Document = New iTextSharp.text.Document(PageSize.A4, 71, 71, 50, 50)
                _Writer = PdfWriter.GetInstance(Document, _FileStream)
                _Writer.Open()
                Document.Open()
        End Select

        ' Each extra headline adds 15 points; for example, DIN 5008 with Headline and Headline2
        ' gives 230 + 15 = 245, and a non-DIN style with only Headline3 gives 15.
        If Headline2.Trim() <> "" Then
            DistanceTop += 15
        End If
        If Headline3.Trim() <> "" Then
            DistanceTop += 15
        End If

        ' Writes a line break whose SpacingAfter argument is DistanceTop, so the first content
        ' added later starts that far below the top margin.
        Functions.AddPDFText(Document, vbCrLf, HorizontalAlignment.Left, DistanceTop, "Helvetica", 12, 0, Enums.FontStyle.NORMAL, -1)

        'Wichtig: Events setzen sonst sind Header und Footer nicht auf allen Seiten
        _PDF = New PDF(Document)
        ' Settings are copied onto the handler before it is registered, and the headlines are
        ' trimmed once here; the Headline property returns this trimmed value.
        _PDF.DocumentStyle = DocumentStyle
        _PDF.Headline = Headline.Trim()
        _PDF.Headline2 = Headline2.Trim()
        _PDF.Headline3 = Headline3.Trim()

        ' From here on the writer calls _PDF for page events, as the comment above notes for
        ' header and footer.
        _Writer.PageEvent = _PDF
    End Sub

    ''' <summary>
    ''' Both page-break settings are held only on _PDF; this class forwards them.
    ''' </summary>
    Public Property NewPageEnabled As Boolean
        Get
            Return _PDF.NewPageEnabled
        End Get
        Set(value As Boolean)
            _PDF.NewPageEnabled = value
        End Set
    End Property
    Public Property NewPageDistance As Integer
        Get
            Return _PDF.NewPageDistance
        End Get
        Set(value As Integer)
            _PDF.NewPageDistance = value
        End Set
    End Property
    ''' <summary>
    ''' Closes and disposes the document before the writer and sets both to Nothing, so a second
    ''' call skips both blocks and only repeats the existence check. The result only says the file
    ''' exists, not that its content is complete.
    ''' </summary>
    Public Function Save() As Boolean
        If Not Document Is Nothing Then
            Document.Close()
            Document.Dispose()
            Document = Nothing
        End If
        If Not _Writer Is Nothing Then
            _Writer.Close()
            ' Processes pending Windows messages between closing and disposing the writer.
            Application.DoEvents()
            _Writer.Dispose()
            _Writer = Nothing
        End If

        Application.DoEvents()
        Return File.Exists(_FileName)
    End Function

    ''' <summary>
    ''' The line is drawn through the writer rather than added to the document flow; colour is
    ''' passed as an Integer.
    ''' </summary>
    Public Function DrawLine(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal LineWidth As Single, ByVal LineColor As Integer) As Boolean
        Return Functions.DrawLine(_Writer, X1, Y1, X2, Y2, LineWidth, LineColor)
    End Function

    Public Function DrawText(ByVal sText As String, ByVal X1 As Single, ByVal Y1 As Single, Optional ByVal Font As String = "Helvetica", Optional ByVal Encoding As String = "Cp1252", Optional ByVal Alignment As Enums.Alignment = 0, Optional ByVal Embedded As Boolean = False, Optional ByVal FontSize As Integer = 12, Optional ByVal TextColor As Integer = 0) As Boolean
        Return Functions.DrawText(_Writer, sText, X1, Y1, Font, Encoding, Alignment, Embedded, FontSize, TextColor)
    End Function

    ''' <summary>
    ''' Two trailing arguments, 13 and 0, are fixed and cannot be set by callers; the Integer result
    ''' is what Functions.DrawTextBox returns.
    ''' </summary>
    Public Function DrawTextBox(ByVal sText As String, ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, Optional ByVal Font As String = "Helvetica", Optional ByVal Alignment As Enums.Alignment = 0, Optional ByVal FontSize As Integer = 12, Optional ByVal TextColor As Integer = 0, Optional ByVal FontStyle As Enums.FontStyle = 0) As Integer
        Return Functions.DrawTextBox(_Writer, sText, X1, Y1, X2, Y2, Font, Alignment, FontSize, TextColor, FontStyle, 13, 0)
    End Function

    ''' <summary>
    ''' The coordinates are ByRef, so Functions.GetPDFPos can write positions back into the caller's
    ''' variables; X2 and Y2 start at -1 when omitted.
    ''' </summary>
    Public Function GetPDFPos(ByRef X1 As Single, ByRef Y1 As Single, Optional ByRef X2 As Single = -1, Optional ByRef Y2 As Single = -1) As Boolean
        Return Functions.GetPDFPos(_Writer, X1, Y1, X2, Y2)
    End Function

    ''' <summary>
    ''' This overload passes the Document to Functions, while the iTextSharp.Image overload below
    ''' passes the writer.
    ''' </summary>
    Public Function DrawImage(ByVal oImage As System.Drawing.Image, ByVal X1 As Single, ByVal Y1 As Single) As Boolean
        Return Functions.DrawImage(Document, oImage, X1, Y1)
    End Function

    Public Function DrawImage(ByVal oImage As iTextSharp.text.Image, ByVal X1 As Single, ByVal Y1 As Single, Optional ByVal ScalePercent As Single = 0.0, Optional ByVal MaxWidth As Integer = 0, Optional ByVal MaxHeight As Integer = 0) As Boolean
        Return Functions.DrawImage(_Writer, oImage, X1, Y1, ScalePercent, MaxWidth, MaxHeight)
    End Function
    ''' <summary>
    ''' With no declared return type the function returns Object, which holds the Boolean from
    ''' Document.NewPage.
    ''' </summary>
    Public Function NewPage()
        Return Document.NewPage()
    End Function

    ''' <summary>
    ''' Needs both the document and the writer; MaxPageHeightPercent defaults to 0.
    ''' </summary>
    Public Function DrawImage(ByVal ImagePath As String, ByVal Headline As String, ByVal HeadlineTextSize As Integer, ByVal HeadlineBackgroundColor As Color, ByVal Comment As String, ByVal CommentTextSize As Integer, Optional ByVal MaxPageHeightPercent As Integer = 0) As Boolean
        Return Functions.DrawImage(Document, _Writer, ImagePath, Headline, HeadlineTextSize, HeadlineBackgroundColor, Comment, CommentTextSize, MaxPageHeightPercent)
    End Function

    ''' <summary>
    ''' Text goes into the document flow, like the spacer the constructor adds.
    ''' </summary>
    Public Function AddPDFText(ByVal Text As String, Optional ByVal Align As HorizontalAlignment = 0, Optional ByVal SpacingAfter As Integer = 20, Optional ByVal Font As String = "Helvetica", Optional ByVal FontSize As Single = 12, Optional ByVal FontColor As Integer = 0, Optional ByVal FontStyle As Enums.FontStyle = 0, Optional ByVal MultipliedLeading As Single = -1) As Boolean
        Return Functions.AddPDFText(Document, Text, Align, SpacingAfter, Font, FontSize, FontColor, FontStyle, MultipliedLeading)
    End Function


#Region "Tabelle erstellen und füllen"
    ''' <summary>
    ''' Builder state shared by the Start/Add/Stop methods below; only one table, cell and paragraph
    ''' can be open at a time.
    ''' </summary>
    Public Property Table As iTextSharp.text.pdf.PdfPTable = Nothing
    Public Property TableCell As iTextSharp.text.pdf.PdfPCell = Nothing
    Public Property Paragraph As iTextSharp.text.Paragraph = Nothing
    Public Property TableCellParagraph As iTextSharp.text.Paragraph = Nothing
    ''' <summary>
    ''' Set by the constructor and cleared by Save; being public, it can also be replaced from
    ''' outside.
    ''' </summary>
    Public Property Document As iTextSharp.text.Document = Nothing

    ''' <summary>
    ''' Needs no open Table; it replaces any unfinished cell and its paragraph without adding them,
    ''' and always returns True.
    ''' </summary>
    Public Function StartTableCell(Optional ByVal BackgroundColor As Color = Nothing, Optional ByVal Align As HorizontalAlignment = HorizontalAlignment.Center, Optional ByVal VAlign As VerticalAlignment = VerticalAlignment.Center, Optional ByVal Padding As Integer = 0, Optional ByVal BorderWidth As Single = -1, Optional ByVal MultipliedLeading As Single = 1.1, Optional ByVal Colspan As Integer = 1, Optional ByVal Rowspan As Integer = 1) As Boolean
        TableCell = Functions.CreatePDFPTableCell(BackgroundColor, Align, VAlign, Padding, BorderWidth, MultipliedLeading, Colspan, Rowspan)
        TableCellParagraph = New iTextSharp.text.Paragraph
        ' Leading of 0 fixed plus a multiplier makes line height proportional to font size; for
        ' example, a 10-point font with 1.1 gives 11 points.
        TableCellParagraph.SetLeading(0, MultipliedLeading)
        Return True
    End Function

    ''' <summary>
    ''' Needs an open Table, TableCell and TableCellParagraph; it returns False without changing
    ''' anything if one is missing.
    ''' </summary>
    Public Function StopTableCell() As Boolean
        If Table Is Nothing Then
            Return False
        End If
        If TableCell Is Nothing Then
            Return False
        End If
        If TableCellParagraph Is Nothing Then
            Return False
        End If
        TableCell.AddElement(TableCellParagraph)
        Table.AddCell(TableCell)
        ' Clearing both makes AddToTableCell return False until the next StartTableCell.
        TableCell = Nothing
        TableCellParagraph = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Paragraph is not cleared after being added, so a second StopParagraph adds the same object
    ''' again, and AddToParagraph keeps extending it until StartParagraph replaces it.
    ''' </summary>
    Public Function StopParagraph() As Boolean
        If Paragraph Is Nothing Then
            Return False
        End If
        Return Document.Add(Paragraph)
    End Function

    ''' <summary>
    ''' Adds a table built elsewhere directly to the document; the builder's Table is left
    ''' untouched.
    ''' </summary>
    Public Function InsertPDFPTable(ByVal oTable As iTextSharp.text.pdf.PdfPTable) As Boolean
        Document.Add(oTable)
        Return True
    End Function

    ''' <summary>
    ''' Replaces any open Table without adding it to the document; the result is always True.
    ''' </summary>
    Public Function StartTable(ByVal Columns As Integer, Optional ByVal WidthPercentage As Integer = 100, Optional ByVal HeaderWidths() As Single = Nothing, Optional ByVal BorderWidth As Single = 1, Optional ByVal DefaultAlign As HorizontalAlignment = HorizontalAlignment.Center, Optional ByVal DefaultVAlign As VerticalAlignment = VerticalAlignment.Center, Optional ByVal SpacingBefore As Integer = 0, Optional ByVal SpacingAfter As Integer = 0, Optional ByVal SplitRows As Boolean = True, Optional ByVal SplitLate As Boolean = True) As Boolean
        Table = Functions.CreatePDFPTable(Columns, WidthPercentage, HeaderWidths, BorderWidth, DefaultAlign, DefaultVAlign, SpacingBefore, SpacingAfter, SplitRows, SplitLate)
        Return True
    End Function

    Public Function StartParagraph(Optional ByVal Align As HorizontalAlignment = HorizontalAlignment.Left, Optional ByVal SpacingAfter As Integer = 20, Optional ByVal MultipliedLeading As Single = 1.1) As Boolean
        Paragraph = Functions.CreateParagraph(Align, SpacingAfter, MultipliedLeading)
        Return True
    End Function

    ''' <summary>
    ''' Returns False when StartParagraph has not been called.
    ''' </summary>
    Public Function AddToParagraph(ByVal Text As String, Optional ByVal Font As String = "Helvetica", Optional ByVal FontSize As Single = 12, Optional ByVal FontColor As Integer = 0, Optional ByVal FontStyle As Enums.FontStyle = 0) As Boolean
        If Paragraph Is Nothing Then
            Return False
        End If
        Return Functions.AddParagraphText(Paragraph, Text, Font, FontSize, FontColor, FontStyle)
    End Function

    ''' <summary>
    ''' Adds a complete cell to the open Table at once, bypassing the TableCell/TableCellParagraph
    ''' builder.
    ''' </summary>
    Public Function AddToTable(ByVal Text As String, Optional ByVal Font As iTextSharp.text.Font = Nothing, Optional ByVal BackgroundColor As Color = Nothing, Optional ByVal Align As HorizontalAlignment = HorizontalAlignment.Center, Optional ByVal VAlign As VerticalAlignment = VerticalAlignment.Top, Optional ByVal Padding As Integer = 1, Optional ByVal HeaderRows As Integer = 0, Optional ByVal BorderWidth As Single = -1, Optional ByVal MultipliedLeading As Single = 1.1, Optional ByVal Colspan As Integer = 1, Optional ByVal Rowspan As Integer = 1) As Boolean
        If Table Is Nothing Then
            Return False
        End If
        Return Functions.AddPDFPTableCellText(Table, Text, Font, BackgroundColor, Align, VAlign, Padding, HeaderRows, BorderWidth, MultipliedLeading, Colspan, Rowspan)
    End Function

    ''' <summary>
    ''' The colour is built from the Integer before the checks; the text is added as a Chunk to the
    ''' cell's paragraph and only reaches the table through StopTableCell.
    ''' </summary>
    Public Function AddToTableCell(ByVal Text As String, Optional ByVal Font As String = "Helvetica", Optional ByVal FontSize As Single = 12, Optional ByVal FontColor As Integer = 0, Optional ByVal FontStyle As Enums.FontStyle = 0) As Boolean
        Dim oColor As New iTextSharp.text.BaseColor(FontColor)
        If TableCell Is Nothing Then
            Return False
        End If
        If TableCellParagraph Is Nothing Then
            Return False
        End If
        ' The FontStyle enum value is passed as the iTextSharp style number.
        Dim ofont As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont(Font, FontSize, FontStyle, oColor)
        Dim ot As New iTextSharp.text.Chunk(Text, ofont)
        TableCellParagraph.Add(ot)
        Return True
    End Function

    ''' <summary>
    ''' Adds the table to the document and clears it; AddToTable and StopTableCell then return False
    ''' until StartTable.
    ''' </summary>
    Public Function StopTable() As Boolean
        If Table Is Nothing Then
            Return False
        End If
        Document.Add(Table)
        Table = Nothing
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Creates the six-column invoice table with its header row right away; items are only
    ''' collected afterwards, and rows are built in StopRechnung.
    ''' </summary>
    Public Function StartRechnung() As Boolean
        ' Columns is only used as the seventh argument of the header cells; the table itself has
        ' six columns.
        Dim Columns As Integer = 3
        Dim Fontsize As Integer = 8
        ' Six relative widths, 5, 53, 7, 7, 14 and 14, add up to 100, so the description column
        ' takes about half the table width.
        Dim HeaderWidths(5) As Single
        HeaderWidths.SetValue(5, 0)
        HeaderWidths.SetValue(53, 1)
        HeaderWidths.SetValue(7, 2)
        HeaderWidths.SetValue(7, 3)
        HeaderWidths.SetValue(14, 4)
        HeaderWidths.SetValue(14, 5)
        _TableRechnung = Functions.CreatePDFPTable(6, 100, HeaderWidths, 0, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)

        ' Each row in this table adds up to six columns; the 6 in the second-to-last argument
        ' makes a cell fill a whole row, here the optional intro text followed by an empty row.
        If _ZusatztextBefore.Trim() <> "" Then
            Functions.AddPDFPTableCellTextEx(_TableRechnung, _ZusatztextBefore, Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 6, 1)
            Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 6, 1)
        End If

        ' Header row of six bold cells: position, description, quantity, tax rate, unit net and
        ' total net.
        Functions.AddPDFPTableCellTextEx(_TableRechnung, "Pos", Font_Bold(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, Columns, 0, 0, 0, 0, 1, 1.1, 1, 1)
        Functions.AddPDFPTableCellTextEx(_TableRechnung, "Bezeichnung", Font_Bold(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, Columns, 0, 0, 0, 0, 1, 1.1, 1, 1)
        Functions.AddPDFPTableCellTextEx(_TableRechnung, "Menge", Font_Bold(Fontsize), Nothing, HorizontalAlignment.Center, VerticalAlignment.Top, Columns, 0, 0, 0, 0, 1, 1.1, 1, 1)
        Functions.AddPDFPTableCellTextEx(_TableRechnung, "MwSt.", Font_Bold(Fontsize), Nothing, HorizontalAlignment.Center, VerticalAlignment.Top, Columns, 0, 0, 0, 0, 1, 1.1, 1, 1)

        Functions.AddPDFPTableCellTextEx(_TableRechnung, "Preis Netto", Font_Bold(Fontsize), Nothing, HorizontalAlignment.Right, VerticalAlignment.Top, Columns, 0, 0, 0, 0, 1, 1.1, 1, 1)
        Functions.AddPDFPTableCellTextEx(_TableRechnung, "Gesamt Netto", Font_Bold(Fontsize), Nothing, HorizontalAlignment.Right, VerticalAlignment.Top, Columns, 0, 0, 0, 0, 1, 1.1, 1, 1)
        ' Items from an earlier invoice are dropped here, because StopRechnung does not clear the
        ' list.
        _RechnungItems.Clear()
        Return True
    End Function

    Private ReadOnly _RechnungItems As New List(Of RechnungItem)

    ''' <summary>
    ''' Turns the buffered items into rows, collects net and tax per rate, then appends totals, a
    ''' thank-you line and optional payment texts; it always returns True.
    ''' </summary>
    Private Function DrawRechnung() As Boolean
        Dim Columns As Integer = 0
        Dim Fontsize As Integer = 8
        Dim Pos As Integer = 1
        Dim TextToAdd As String
        Dim GesamtNetto As Double = 0
        Dim GesamtBrutto As Double
        ' Tax sums are indexed by the integer Steuersatz, so valid rates are 0 to 100.
        Dim MWSt(100) As Double
        For Each Item As RechnungItem In _RechnungItems
            TextToAdd = Item.Bezeichnung
            ' An item with a blank Bezeichnung and EinzelBrutto 0 acts as a spacer: Anzahl
            ' full-width empty rows, with no position number and no effect on the sums.
            If TextToAdd.Trim() = "" AndAlso Item.EinzelBrutto = 0 Then
                ' CInt rounds to the nearest integer, ties to even, so Anzahl 2.5 gives 2 rows and
                ' 0 gives none.
                For i As Integer = 1 To CInt(Item.Anzahl)
                    Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 6, 1)
                Next
            Else
                ' Pos counts only real items, so spacer items leave no gaps in the numbering.
                Functions.AddPDFPTableCellTextEx(_TableRechnung, CStr(Pos), Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, Columns, 0, 0, 0, 0, 0, 1.1, 1, 1)
                Functions.AddPDFPTableCellTextEx(_TableRechnung, TextToAdd, Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, Columns, 0, 0, 0, 0, 0, 1.1, 1, 1)
                Functions.AddPDFPTableCellTextEx(_TableRechnung, CStr(Item.Anzahl), Font_Normal(Fontsize), Nothing, HorizontalAlignment.Center, VerticalAlignment.Top, Columns, 0, 0, 0, 0, 0, 1.1, 1, 1)
                Functions.AddPDFPTableCellTextEx(_TableRechnung, Item.Steuersatz & " %", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Center, VerticalAlignment.Top, Columns, 0, 0, 0, 0, 0, 1.1, 1, 1)

                ' AddToRechnung stores only EinzelBrutto among the prices, so the net and tax
                ' figures read here are whatever RechnungItem reports for them; FormatCurrency
                ' uses the current culture.
                Functions.AddPDFPTableCellTextEx(_TableRechnung, FormatCurrency(Item.EinzelNetto, 2), Font_Normal(Fontsize), Nothing, HorizontalAlignment.Right, VerticalAlignment.Top, Columns, 0, 0, 0, 0, 0, 1.1, 1, 1)
                Functions.AddPDFPTableCellTextEx(_TableRechnung, FormatCurrency(Item.GesamtNetto, 2), Font_Normal(Fontsize), Nothing, HorizontalAlignment.Right, VerticalAlignment.Top, Columns, 0, 0, 0, 0, 0, 1.1, 1, 1)
                Pos += 1

                GesamtNetto += Item.GesamtNetto
                ' Tax is added to the slot for its rate, so items with the same rate share one tax
                ' line in the summary.
                MWSt(Item.Steuersatz) += Item.GesamtSteuer

                ' The description goes in an italic row: an empty 1-column cell, the text under
                ' the description column, then an empty 4-column cell.
                If Item.Beschreibung.Trim() <> "" Then
                    Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Italic(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 1, 1)
                    Functions.AddPDFPTableCellTextEx(_TableRechnung, Item.Beschreibung.Trim(), Font_Italic(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 1, 1)
                    Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Italic(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 4, 1)
                End If
                ' Every real item ends with a full-width empty row.
                Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 6, 1)
            End If
        Next

        ' First row after the items; its twelfth argument is 1, as in the header cells.
        Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 1, 1.1, 6, 1)
        Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 4, 1)
        Functions.AddPDFPTableCellTextEx(_TableRechnung, "Summe Netto", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Right, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 1, 1)
        Functions.AddPDFPTableCellTextEx(_TableRechnung, FormatCurrency(GesamtNetto, 2), Font_Normal(Fontsize), Nothing, HorizontalAlignment.Right, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 1, 1)
        ' Gross is net plus each nonzero tax sum added in the loop below.
        GesamtBrutto = GesamtNetto
        ' Rates are listed in ascending order and slot 0 is never listed; for example, tax sums of
        ' 3.50 at 7% and 19.00 at 19% on 150.00 net give two lines and a gross of 172.50. A rate
        ' whose tax sums to 0 is hidden.
        For i As Integer = 1 To 100
            If MWSt(i) = 0 Then Continue For
            Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 4, 1)
            Functions.AddPDFPTableCellTextEx(_TableRechnung, "zzgl. " & i & " % MwSt.", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Right, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 1, 1)
            Functions.AddPDFPTableCellTextEx(_TableRechnung, FormatCurrency(MWSt(i), 2), Font_Normal(Fontsize), Nothing, HorizontalAlignment.Right, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 1, 1)
            GesamtBrutto += MWSt(i)
        Next

        Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 6, 1)
        Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 4, 1)
        Functions.AddPDFPTableCellTextEx(_TableRechnung, "Summe Brutto", Font_Bold(Fontsize), Nothing, HorizontalAlignment.Right, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 1, 1)
        Functions.AddPDFPTableCellTextEx(_TableRechnung, FormatCurrency(GesamtBrutto, 2), Font_Bold(Fontsize), Nothing, HorizontalAlignment.Right, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 1, 1)

        Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 6, 1)
        ' The thank-you line is always printed, before the optional payment and extra texts.
        Functions.AddPDFPTableCellTextEx(_TableRechnung, "Wir bedanken uns für Ihren Auftrag!", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 6, 1)

        If _Zahlungstext.Trim() <> "" Then
            Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 6, 1)
            Functions.AddPDFPTableCellTextEx(_TableRechnung, _Zahlungstext, Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 6, 1)
        End If
        If _Zusatztext.Trim() <> "" Then
            Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 6, 1)
            Functions.AddPDFPTableCellTextEx(_TableRechnung, _Zusatztext, Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 6, 1)
        End If

        ' The bank sentence is skipped when Zusatztext already contains its opening phrase,
        ' compared in lower case; Zahlungstext is not checked.
        If Me.AddZahlungsTextZusatz Then
            If Not _Zusatztext.ToLower.Contains("Bitte überweisen Sie den Rechnungsbetrag bis zum genannten Fälligkeitsdatum".ToLower) Then
                ' Reads company name, BIC and IBAN from _PDF.Firma, so Firma must be set before
                ' StopRechnung while this option is on.
                TextToAdd = "Bitte überweisen Sie den Rechnungsbetrag bis zum genannten Fälligkeitsdatum unter Angabe der Rechnungsnummer auf nachfolgendes Konto:" & vbCrLf & vbCrLf &
                                    "Kontoinhaber: " & _PDF.Firma.Firma & vbCrLf &
                                    "BIC: " & _PDF.Firma.Bank_BIC & vbCrLf &
                                    "IBAN: " & _PDF.Firma.Bank_IBAN

                Functions.AddPDFPTableCellTextEx(_TableRechnung, " ", Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 6, 1)
                Functions.AddPDFPTableCellTextEx(_TableRechnung, TextToAdd, Font_Normal(Fontsize), Nothing, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, 0, 0, 0, 0, 1.1, 6, 1)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Default True; read only in DrawRechnung, so it can change up to StopRechnung.
    ''' </summary>
    Public Property AddZahlungsTextZusatz As Boolean = True 'Ergänzt den Zahlungstext um Kontonummer, Kontoinhaber etc sofern noch nicht vorhanden ist (besseres prüfen schwer)

    ''' <summary>
    ''' Only buffers the item, and only after StartRechnung; the row and totals are built in
    ''' StopRechnung.
    ''' </summary>
    Public Function AddToRechnung(ByVal Bezeichnung As String, ByVal Beschreibung As String, ByVal Anzahl As Double, ByVal Steuersatz As Integer, Optional ByVal EinzelNetto As Double = 0, Optional ByVal EinzelBrutto As Double = 0) As Boolean
        If _TableRechnung Is Nothing Then
            Return False
        End If
        ' A net price without a gross price is converted with floating division; for example, 10
        ' net at 19% gives 10 × 1.19 = 11.90. A given gross price is kept as is, and zero or
        ' negative net prices are not converted.
        If EinzelNetto > 0 AndAlso EinzelBrutto = 0 Then
            EinzelBrutto = EinzelNetto * (1 + Steuersatz / 100)
        End If
        Dim oItem As New RechnungItem
        With oItem
            .Anzahl = Anzahl
            .Beschreibung = Beschreibung
            .Bezeichnung = Bezeichnung
            .Steuersatz = Steuersatz
            ' If both prices are omitted, EinzelBrutto stays 0; with an empty Bezeichnung the item
            ' then becomes a spacer in DrawRechnung.
            .EinzelBrutto = EinzelBrutto
        End With
        _RechnungItems.Add(oItem)
        Return True
    End Function

    ''' <summary>
    ''' Lays out the buffered items, adds the finished table to the document and clears
    ''' _TableRechnung, so AddToRechnung returns False until the next StartRechnung.
    ''' </summary>
    Public Function StopRechnung() As Boolean
        If _TableRechnung Is Nothing Then
            Return False
        End If
        If Not DrawRechnung() Then
            Return False
        End If
        Document.Add(_TableRechnung)
        _TableRechnung = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Trimmed on assignment; an empty or whitespace text prints no payment block.
    ''' </summary>
    Public Property Zahlungstext As String
        Get
            Return _Zahlungstext
        End Get
        Set(value As String)
            _Zahlungstext = value.Trim()
        End Set
    End Property

    Public Property Zusatztext As String
        Get
            Return _Zusatztext
        End Get
        Set(value As String)
            _Zusatztext = value.Trim()
        End Set
    End Property
    ''' <summary>
    ''' Must be set before StartRechnung, which is the only place it is read.
    ''' </summary>
    Public Property ZusatztextBefore As String
        Get
            Return _ZusatztextBefore
        End Get
        Set(value As String)
            _ZusatztextBefore = value.Trim()
        End Set
    End Property

    ''' <summary>
    ''' This and the following layout properties only store values on the registered page-event
    ''' object.
    ''' </summary>
    Public Property LogoPath As String
        Get
            Return _PDF.LogoPath
        End Get
        Set(value As String)
            _PDF.LogoPath = value
        End Set
    End Property

    Public Property Adress As Adress
        Get
            Return _PDF.Adress
        End Get
        Set(value As Adress)
            _PDF.Adress = value
        End Set
    End Property

    ''' <summary>
    ''' Also the source of the account holder, BIC and IBAN in the invoice payment text.
    ''' </summary>
    Public Property Firma As Firma
        Get
            Return _PDF.Firma
        End Get
        Set(value As Firma)
            _PDF.Firma = value
        End Set
    End Property

    Public Property LogoText As LogoText
        Get
            Return _PDF.LogoText
        End Get
        Set(value As LogoText)
            _PDF.LogoText = value
        End Set
    End Property

    Public Property AddAdress As Boolean
        Get
            Return _PDF.AddAdress
        End Get
        Set(value As Boolean)
            _PDF.AddAdress = value
        End Set
    End Property

    Public Property AddFalzMark As Boolean
        Get
            Return _PDF.AddFalzMark
        End Get
        Set(value As Boolean)
            _PDF.AddFalzMark = value
        End Set
    End Property

    Public Property FalzMarkStyle As PDFDocument.eFalzMarkStyle
        Get
            Return _PDF.FalzMarkStyle
        End Get
        Set(value As PDFDocument.eFalzMarkStyle)
            _PDF.FalzMarkStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Fixed in the constructor, which also chose margins and top offset from it.
    ''' </summary>
    Public ReadOnly Property DocumentStyle As Enums.DocumentStyle
        Get
            Return _PDF.DocumentStyle
        End Get
    End Property


    Private _NummerZusatz2 As String = ""
    ''' <summary>
    ''' Trimmed on assignment like the other text properties.
    ''' </summary>
    Public Property NummerZusatz2 As String
        Get
            Return _NummerZusatz2
        End Get
        Set(value As String)
            _NummerZusatz2 = value.Trim()
        End Set
    End Property

    Private _NummerZusatz1 As String = ""
    Public Property NummerZusatz1 As String
        Get
            Return _NummerZusatz1
        End Get
        Set(value As String)
            _NummerZusatz1 = value.Trim()
        End Set
    End Property

End Class
