' Stand-in for Syncfusion DocIO (Word documents), written from this repository's callers (002 report classes); the document is kept in memory and DocToPDFConverter lays it out into a PDF.
Imports System.Drawing
Imports System.Text.RegularExpressions

Namespace Syncfusion.DocIO

    Public Enum FieldType
        FieldPage = 1
    End Enum

End Namespace

Namespace Syncfusion.DocIO.DLS

    Public Enum HorizontalAlignment
        Left = 0
        Center = 1
        Right = 2
    End Enum

    Public Enum BreakType
        PageBreak = 0
        LineBreak = 1
    End Enum

    Public Enum BorderStyle
        None = 0
        [Single] = 1
        Hairline = 2
    End Enum

    Public Enum TableRowHeightType
        AtLeast = 0
        Exactly = 1
    End Enum

    Public Enum PageNumberStyle
        Arabic = 0
    End Enum

    Public Enum AutoShapeType
        Rectangle = 1
        Line = 2
    End Enum

    ''' <summary>A document: a list of sections, each with its own page setup, header, footer and body.</summary>
    Public Class WordDocument
        Friend ReadOnly Sections As New List(Of WSection)

        Public Function AddSection() As WSection
            Dim Abschnitt As New WSection
            Sections.Add(Abschnitt)
            Return Abschnitt
        End Function

        ''' <summary>Releases the document after its conversion; the in-memory stand-in holds nothing to free.</summary>
        Public Sub Close()
        End Sub
    End Class

    Public Class PageMargins
        Public Property Left As Single = 72
        Public Property Right As Single = 72
        Public Property Top As Single = 72
        Public Property Bottom As Single = 72
    End Class

    ''' <summary>A4 portrait; the margins give the width the body, header and footer are laid out in.</summary>
    Public Class WPageSetup
        ''' <summary>
        ''' The page size is fixed at A4 and cannot be set, whereas DocIO's page setup lets the page
        ''' size be changed.
        ''' </summary>
        Friend ReadOnly PageSize As New SizeF(595, 842)
        Public ReadOnly Property Margins As New PageMargins
        Public Property PageStartingNumber As Integer = 1
        Public Property RestartPageNumbering As Boolean = False
        Public Property PageNumberStyle As PageNumberStyle = PageNumberStyle.Arabic

        Friend ReadOnly Property ClientWidth As Single
            Get
                Return Math.Max(1, PageSize.Width - Margins.Left - Margins.Right)
            End Get
        End Property
    End Class

    Public Class WHeadersFooters
        Friend Sub New(Section As WSection)
            Header = New WTextBody(Section)
            Footer = New WTextBody(Section)
        End Sub

        Public ReadOnly Property Header As WTextBody
        Public ReadOnly Property Footer As WTextBody
    End Class

    Public Class WSection
        Friend ReadOnly Body As WTextBody

        Friend Sub New()
            Body = New WTextBody(Me)
            HeadersFooters = New WHeadersFooters(Me)
        End Sub

        Public ReadOnly Property PageSetup As New WPageSetup
        Public ReadOnly Property HeadersFooters As WHeadersFooters

        Public Function AddParagraph() As IWParagraph
            Return Body.AddParagraph()
        End Function

        Public Function AddTable() As WTable
            Return Body.AddTable()
        End Function
    End Class

    ''' <summary>Paragraphs and tables in the order they were added.</summary>
    Public Class WTextBody
        Friend ReadOnly Section As WSection
        Friend ReadOnly Items As New List(Of Object)

        Friend Sub New(Section As WSection)
            Me.Section = Section
        End Sub

        Public Function AddParagraph() As IWParagraph
            Dim Absatz As New WParagraph
            Items.Add(Absatz)
            Return Absatz
        End Function

        Public Function AddTable() As WTable
            Dim Tabelle As New WTable(Section)
            Items.Add(Tabelle)
            Return Tabelle
        End Function
    End Class

    Public Class WCharacterFormat
        Public Property FontName As String = "Calibri"
        Public Property FontSize As Single = 11
        Public Property Bold As Boolean
        Friend Property Italic As Boolean
        Friend Property Underline As Boolean

        Friend Function Clone() As WCharacterFormat
            Return DirectCast(MemberwiseClone(), WCharacterFormat)
        End Function
    End Class

    Public Class WParagraphFormat
        Public Property HorizontalAlignment As HorizontalAlignment = HorizontalAlignment.Left
        Public Property BeforeSpacing As Single
    End Class

    Public Interface IWTextRange
        ReadOnly Property CharacterFormat As WCharacterFormat
    End Interface

    Public Interface IWField
        Inherits IWTextRange
    End Interface

    Public Interface IWParagraph
        ReadOnly Property ParagraphFormat As WParagraphFormat
        ReadOnly Property BreakCharacterFormat As WCharacterFormat
        Function AppendText(Text As String) As IWTextRange
        Function AppendBreak(Type As BreakType) As Break
        Function AppendPicture(Image As Image) As WPicture
        Function AppendShape(Type As AutoShapeType, Width As Single, Height As Single) As Shape
        Function AppendField(FieldName As String, Type As FieldType) As IWField
        Sub AppendHTML(Html As String)
    End Interface

    Public Class WTextRange
        Implements IWTextRange

        Friend ReadOnly Text As String

        Friend Sub New(Text As String, Format As WCharacterFormat)
            Me.Text = If(Text, "")
            CharacterFormat = Format
        End Sub

        Public ReadOnly Property CharacterFormat As WCharacterFormat Implements IWTextRange.CharacterFormat
    End Class

    ''' <summary>A field; its text is worked out when the page it stands on is laid out.</summary>
    Public Class WField
        Inherits WTextRange
        Implements IWField

        Friend ReadOnly Type As FieldType

        Friend Sub New(Name As String, Type As FieldType)
            MyBase.New(Name, New WCharacterFormat)
            Me.Type = Type
        End Sub
    End Class

    Public Class Break
        Friend ReadOnly Type As BreakType

        Friend Sub New(Type As BreakType)
            Me.Type = Type
        End Sub
    End Class

    ''' <summary>An inline picture; its natural size is taken from the image's pixels and resolution.</summary>
    Public Class WPicture
        Friend ReadOnly Image As Image
        Private _Width As Single
        Private _Height As Single

        Friend Sub New(Image As Image)
            Me.Image = Image
            If Image IsNot Nothing Then
                _Width = Image.Width * 72.0F / If(Image.HorizontalResolution > 0, Image.HorizontalResolution, 96.0F)
                _Height = Image.Height * 72.0F / If(Image.VerticalResolution > 0, Image.VerticalResolution, 96.0F)
            End If
        End Sub

        Public Property LockAspectRatio As Boolean

        Public Property Width As Single
            Get
                Return _Width
            End Get
            Set(value As Single)
                If LockAspectRatio AndAlso _Width > 0 Then _Height = _Height * value / _Width
                _Width = value
            End Set
        End Property

        Public Property Height As Single
            Get
                Return _Height
            End Get
            Set(value As Single)
                If LockAspectRatio AndAlso _Height > 0 Then _Width = _Width * value / _Height
                _Height = value
            End Set
        End Property
    End Class

    Public Class LineFormat
        Public Property Color As Color = Color.Black
        Public Property Weight As Single = 0.75F
    End Class

    ''' <summary>A floating shape: it takes no room in its line and is drawn VerticalPosition points below the line's top.</summary>
    Public Class Shape
        Friend ReadOnly Type As AutoShapeType
        Friend ReadOnly Width As Single
        Friend ReadOnly Height As Single

        Friend Sub New(Type As AutoShapeType, Width As Single, Height As Single)
            Me.Type = Type : Me.Width = Width : Me.Height = Height
        End Sub

        Public ReadOnly Property LineFormat As New LineFormat
        Public Property VerticalPosition As Single
    End Class

    ''' <summary>A paragraph: text ranges, fields, breaks, pictures and shapes in order.</summary>
    Public Class WParagraph
        Implements IWParagraph

        Friend ReadOnly Items As New List(Of Object)

        Public ReadOnly Property ParagraphFormat As New WParagraphFormat Implements IWParagraph.ParagraphFormat
        Public ReadOnly Property BreakCharacterFormat As New WCharacterFormat Implements IWParagraph.BreakCharacterFormat

        Public Function AppendText(Text As String) As IWTextRange Implements IWParagraph.AppendText
            Dim Bereich As New WTextRange(Text, New WCharacterFormat)
            Items.Add(Bereich)
            Return Bereich
        End Function

        Public Function AppendBreak(Type As BreakType) As Break Implements IWParagraph.AppendBreak
            Dim Umbruch As New Break(Type)
            Items.Add(Umbruch)
            Return Umbruch
        End Function

        Public Function AppendPicture(Image As Image) As WPicture Implements IWParagraph.AppendPicture
            Dim Bild As New WPicture(Image)
            Items.Add(Bild)
            Return Bild
        End Function

        Public Function AppendShape(Type As AutoShapeType, Width As Single, Height As Single) As Shape Implements IWParagraph.AppendShape
            Dim Form As New Shape(Type, Width, Height)
            Items.Add(Form)
            Return Form
        End Function

        Public Function AppendField(FieldName As String, Type As FieldType) As IWField Implements IWParagraph.AppendField
            Dim Feld As New WField(FieldName, Type)
            Items.Add(Feld)
            Return Feld
        End Function

        ''' <summary>
        ''' Reads simple HTML into text ranges and line breaks: b/strong, i/em, u, span style
        ''' font-family and font-size (px or pt), br, and p/div ends as line breaks; entities are decoded.
        ''' </summary>
        Public Sub AppendHTML(Html As String) Implements IWParagraph.AppendHTML
            Dim Formate As New Stack(Of WCharacterFormat)
            Formate.Push(New WCharacterFormat)
            ' Tags other than those handled below, such as tables, lists or headings, are dropped
            ' and only their text is kept. DocIO's AppendHTML turns tables and lists into document
            ' elements.
            For Each Teil As Match In Regex.Matches(If(Html, ""), "<(/?)\s*([a-zA-Z0-9]+)([^>]*)>|[^<]+|<")
                If Not Teil.Groups(2).Success Then
                    Dim Text As String = Regex.Replace(Teil.Value, "\s+", " ")
                    Text = System.Net.WebUtility.HtmlDecode(Text)
                    If Text <> "" Then Items.Add(New WTextRange(Text, Formate.Peek.Clone))
                    Continue For
                End If
                Dim Schliessend As Boolean = Teil.Groups(1).Value = "/"
                Dim Tag As String = Teil.Groups(2).Value.ToLowerInvariant
                Select Case Tag
                    Case "br"
                        Items.Add(New Break(BreakType.LineBreak))
                    Case "p", "div"
                        If Schliessend Then Items.Add(New Break(BreakType.LineBreak))
                    Case "b", "strong", "i", "em", "u", "span", "font"
                        If Schliessend Then
                            If Formate.Count > 1 Then Formate.Pop()
                        ElseIf Not Teil.Groups(3).Value.TrimEnd.EndsWith("/") Then
                            Dim Neu As WCharacterFormat = Formate.Peek.Clone
                            Select Case Tag
                                Case "b", "strong" : Neu.Bold = True
                                Case "i", "em" : Neu.Italic = True
                                Case "u" : Neu.Underline = True
                                Case Else : StilLesen(Teil.Groups(3).Value, Neu)
                            End Select
                            Formate.Push(Neu)
                        End If
                End Select
            Next
        End Sub

        Private Shared Sub StilLesen(Attribute As String, Format As WCharacterFormat)
            Dim Stil As Match = Regex.Match(Attribute, "style\s*=\s*[""']([^""']*)[""']", RegexOptions.IgnoreCase)
            If Not Stil.Success Then Return
            For Each Angabe As String In Stil.Groups(1).Value.Split(";"c)
                Dim Paar As String() = Angabe.Split(New Char() {":"c}, 2)
                If Paar.Length < 2 Then Continue For
                Dim Wert As String = Paar(1).Trim
                Select Case Paar(0).Trim.ToLowerInvariant
                    Case "font-family"
                        If Wert <> "" Then Format.FontName = Wert.Split(","c)(0).Trim(" "c, """"c, "'"c)
                    Case "font-size"
                        Dim Zahl As Match = Regex.Match(Wert, "^([0-9.]+)\s*(px|pt)?", RegexOptions.IgnoreCase)
                        Dim Groesse As Single
                        If Zahl.Success AndAlso Single.TryParse(Zahl.Groups(1).Value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Groesse) Then
                            Format.FontSize = If(Zahl.Groups(2).Value.ToLowerInvariant = "pt", Groesse, Groesse * 0.75F)
                        End If
                    Case "font-weight"
                        Format.Bold = Wert.ToLowerInvariant = "bold"
                    Case "font-style"
                        Format.Italic = Wert.ToLowerInvariant = "italic"
                End Select
            Next
        End Sub
    End Class

    Public Class Paddings
        Public Property Left As Single = 5.4F
        Public Property Right As Single = 5.4F
        Public Property Top As Single
        Public Property Bottom As Single

        Public WriteOnly Property All As Single
            Set(value As Single)
                Left = value : Right = value : Top = value : Bottom = value
            End Set
        End Property
    End Class

    ''' <summary>Border of a table or a cell; a cell whose border was never set takes the table's.</summary>
    Public Class Borders
        Private _BorderType As BorderStyle = BorderStyle.Single
        Private _Color As Color = Color.Black
        Private _LineWidth As Single = 0.5F
        Friend IsSet As Boolean

        Public Property BorderType As BorderStyle
            Get
                Return _BorderType
            End Get
            Set(value As BorderStyle)
                _BorderType = value : IsSet = True
            End Set
        End Property

        Public Property Color As Color
            Get
                Return _Color
            End Get
            Set(value As Color)
                _Color = value : IsSet = True
            End Set
        End Property

        Public Property LineWidth As Single
            Get
                Return _LineWidth
            End Get
            Set(value As Single)
                _LineWidth = value : IsSet = True
            End Set
        End Property
    End Class

    Public Class RowFormat
        Public ReadOnly Property Paddings As New Paddings
        Public ReadOnly Property Borders As New Borders
        Public Property IsBreakAcrossPages As Boolean = True
    End Class

    Public Class CellFormat
        Public Property BackColor As Color = Color.Empty
        Public ReadOnly Property Borders As New Borders
    End Class

    Public Class WTableCell
        Inherits WTextBody

        ''' <summary>Number of columns this cell spans after ApplyHorizontalMerge; 0 for a cell merged into the one before it.</summary>
        Friend Span As Integer = 1

        Friend Sub New(Section As WSection, Width As Single)
            MyBase.New(Section)
            Me.Width = Width
        End Sub

        Public Property Width As Single
        Public ReadOnly Property CellFormat As New CellFormat
    End Class

    Public Class WTableRow
        Public ReadOnly Property Cells As New List(Of WTableCell)
        Public ReadOnly Property RowFormat As New RowFormat
        Public Property Height As Single
        Public Property HeightType As TableRowHeightType = TableRowHeightType.AtLeast
    End Class

    ''' <summary>A table of rows of cells; ResetCells spreads the section's text width evenly over the columns.</summary>
    Public Class WTable
        Private ReadOnly _Section As WSection

        Friend Sub New(Section As WSection)
            _Section = Section
            Width = Section.PageSetup.ClientWidth
        End Sub

        Public ReadOnly Property Rows As New List(Of WTableRow)
        Public ReadOnly Property TableFormat As New RowFormat

        ''' <summary>The width the table was laid out for (the section's text width when ResetCells ran).</summary>
        Public ReadOnly Property Width As Single

        Public Sub ResetCells(RowCount As Integer, ColumnCount As Integer)
            Rows.Clear()
            _Width = _Section.PageSetup.ClientWidth
            For Zeile As Integer = 1 To RowCount
                Dim Neu As New WTableRow
                For Spalte As Integer = 1 To ColumnCount
                    Neu.Cells.Add(New WTableCell(_Section, _Width / Math.Max(1, ColumnCount)))
                Next
                Rows.Add(Neu)
            Next
        End Sub

        Default Public ReadOnly Property Item(Row As Integer, Column As Integer) As WTableCell
            Get
                Return Rows(Row).Cells(Column)
            End Get
        End Property

        ''' <summary>Joins the cells StartCell..EndCell of a row into the first; their content moves into it.</summary>
        Public Sub ApplyHorizontalMerge(Row As Integer, StartCell As Integer, EndCell As Integer)
            Dim Zellen As List(Of WTableCell) = Rows(Row).Cells
            Dim Erste As WTableCell = Zellen(StartCell)
            For Index As Integer = StartCell + 1 To EndCell
                Erste.Items.AddRange(Zellen(Index).Items)
                Zellen(Index).Items.Clear()
                Zellen(Index).Span = 0
            Next
            Erste.Span = EndCell - StartCell + 1
        End Sub
    End Class

End Namespace
