' Keeps a list of label items and turns it into an XML file or a multi-page PDF sheet of labels,
' and reads such an XML file back into the list. SaveToPDF lays the labels out in a grid whose
' column and row counts come from Etikett_Width and from Etikett_Height, which depends on the size
' and row modes. For each page it draws cut marks before placing labels, and AddPDF_Etikett writes
' three to five text lines per label. The document and writer fields are set only during
' SaveToPDF, so the private drawing helpers work only inside that call.
Imports iTextSharp.text.pdf
Imports iTextSharp.text

Public Class clsEtiketten
#Region "Members"

    ''' <summary>
    ''' Label items in insertion order; one item is printed Anzahl times, one after another, in
    ''' SaveToPDF.
    ''' </summary>
    Private _Etiketten As New List(Of clsEtikettenItem)
    Private _App As clsApplication
    ''' <summary>
    ''' _Doc, _Writer and _PDF are created at the start of SaveToPDF and reset to Nothing in its
    ''' Finally block, so they hold no value outside that call.
    ''' </summary>
    Private _Doc As Document = Nothing
    Private _Writer As PdfWriter = Nothing
    Private _PDF As clsEtikettenPDF = Nothing

#End Region

#Region "Enums"

    Public Enum eSizeMode As Integer
        Small = 1
        Medium = 2
        Large = 3
        ExtraLarge = 4
    End Enum

    Public Enum eRowsMode As Integer
        DreiZeilen = 3
        VierZeilen = 4
        FuenfZeilen = 5
    End Enum


    Public Enum eAusrichtung As Integer
        Horizontal = 1
        Vertikal = 2
    End Enum
#End Region

#Region "Properties"

    ''' <summary>
    ''' Width of one label cell in the layout units SaveToPDF uses; it sets both the column count
    ''' and each label's X offset.
    ''' </summary>
    Public Property Etikett_Width As Integer = 20
    Public Property Etikett_SizeMode As eSizeMode = eSizeMode.Medium
    Public Property Etikett_Ausrichtung As eAusrichtung = eAusrichtung.Horizontal
    Public Property Etikett_RowsMode As eRowsMode = eRowsMode.FuenfZeilen
    ''' <summary>
    ''' Passed unchanged to DrawTextBox as the alignment argument for every text line.
    ''' </summary>
    Public Property Etikett_Aligment As Integer = 0


    ''' <summary>
    ''' Font size by size mode; an unknown mode falls back to the Medium value 3.
    ''' </summary>
    Private ReadOnly Property Etikett_FontSize As Integer
        Get
            Select Case Etikett_SizeMode
                Case eSizeMode.Small
                    Return 2
                Case eSizeMode.Medium
                    Return 3
                Case eSizeMode.Large
                    Return 4
                Case eSizeMode.ExtraLarge
                    Return 5
                Case Else
                    Return 3
            End Select
        End Get
    End Property

    Private ReadOnly Property Etikett_Font As String
        Get
            Return "Helvetica"
        End Get
    End Property

    ''' <summary>
    ''' Line pitch of one text line; AddPDF_Etikett advances by it per line, and Etikett_Height
    ''' multiplies it by the row count.
    ''' </summary>
    Private ReadOnly Property Etikett_Zeilenhoehe As Single
        Get
            Select Case Etikett_SizeMode
                Case eSizeMode.Small
                    Return 0.8
                Case eSizeMode.Medium
                    Return 1
                Case eSizeMode.Large
                    Return 1.3
                Case eSizeMode.ExtraLarge
                    Return 1.7
                Case Else
                    Return 1
            End Select
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return _Etiketten.Count
        End Get
    End Property

    ''' <summary>
    ''' Builds a new table on each read, one row per item, so edits to the returned table do not
    ''' reach the item list.
    ''' </summary>
    Public ReadOnly Property DataTable As DataTable
        Get
            Dim DT As New DataTable
            Dim DC As DataColumn
            Dim DR As DataRow

            DC = New DataColumn("GUID_Item", System.Type.GetType("System.String"))
            DT.Columns.Add(DC)
            DC = New DataColumn("Anzahl", System.Type.GetType("System.Int32"))
            DT.Columns.Add(DC)
            DC = New DataColumn("Zeile 1", System.Type.GetType("System.String"))
            DT.Columns.Add(DC)
            DC = New DataColumn("Zeile 2", System.Type.GetType("System.String"))
            DT.Columns.Add(DC)
            DC = New DataColumn("Zeile 3", System.Type.GetType("System.String"))
            DT.Columns.Add(DC)
            DC = New DataColumn("Zeile 4", System.Type.GetType("System.String"))
            DT.Columns.Add(DC)
            DC = New DataColumn("Zeile 5", System.Type.GetType("System.String"))
            DT.Columns.Add(DC)

            For Each Etikett As clsEtikettenItem In _Etiketten
                DR = DT.NewRow
                With DR
                    .Item("GUID_Item") = Etikett.GUID_Item
                    .Item("Anzahl") = Etikett.Anzahl
                    .Item("Zeile 1") = Etikett.Zeile1
                    .Item("Zeile 2") = Etikett.Zeile2
                    .Item("Zeile 3") = Etikett.Zeile3
                    .Item("Zeile 4") = Etikett.Zeile4
                    .Item("Zeile 5") = Etikett.Zeile5
                End With
                DT.Rows.Add(DR)
            Next
            Return DT
        End Get
    End Property

    ''' <summary>
    ''' Height of one label cell: rows times line pitch plus 2, e.g. Medium with five rows gives 5 *
    ''' 1 + 2 = 7, and Small with three rows gives 3 * 0.8 + 2 = 4.4.
    ''' </summary>
    Private ReadOnly Property Etikett_Height As Single
        Get
            Select Case Etikett_RowsMode
                Case eRowsMode.DreiZeilen
                    Return 3 * Etikett_Zeilenhoehe + 2
                Case eRowsMode.VierZeilen
                    Return 4 * Etikett_Zeilenhoehe + 2
                Case eRowsMode.FuenfZeilen
                    Return 5 * Etikett_Zeilenhoehe + 2
                Case Else
                    Return 5 * Etikett_Zeilenhoehe + 2
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Linear search using GUID_Equal; returns the first match, or Nothing if no item has that
    ''' GUID.
    ''' </summary>
    Default Public ReadOnly Property Etikett(ByVal GUID_Item As String) As clsEtikettenItem
        Get
            For Each oEtikett As clsEtikettenItem In _Etiketten
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(oEtikett.GUID_Item, GUID_Item) Then
                    Return oEtikett
                End If
            Next
            Return Nothing
        End Get
    End Property

#End Region

#Region "Constructor"

    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

#End Region

#Region "Methods"

    Public Sub AddItem(ByVal oItem As clsEtikettenItem)
        _Etiketten.Add(oItem)
    End Sub

    Public Sub RemoveItem(ByVal oItem As clsEtikettenItem)
        _Etiketten.Remove(oItem)
    End Sub

    ''' <summary>
    ''' The GUID must belong to an item already in the list, since the lookup result is used
    ''' directly; the five text lines pass through NZ before being stored.
    ''' </summary>
    Public Sub UpdateItem(ByVal GUID_Item As String, ByVal Anzahl As Integer, ByVal Zeile1 As String, ByVal Zeile2 As String, ByVal Zeile3 As String, ByVal Zeile4 As String, ByVal Zeile5 As String)
        Dim oEtikett As clsEtikettenItem = Etikett(GUID_Item)

        With oEtikett
            .Anzahl = Anzahl
            .Zeile1 = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Zeile1)
            .Zeile2 = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Zeile2)
            .Zeile3 = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Zeile3)
            .Zeile4 = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Zeile4)
            .Zeile5 = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Zeile5)
        End With
    End Sub

    Public Sub Clear()
        _Etiketten.Clear()
    End Sub

    ''' <summary>
    ''' An existing file is deleted first; if it still exists afterwards the method returns False
    ''' without writing.
    ''' </summary>
    Public Function SaveToXML(ByVal FileName As String) As Boolean
        Dim tw As System.Xml.XmlTextWriter = Nothing

        If IO.File.Exists(FileName) Then
            IO.File.Delete(FileName)
        End If

        If IO.File.Exists(FileName) = True Then
            Return False
        Else
            ' Written in ISO-8859-1, so the file's XML declaration names that encoding and readers
            ' decode it accordingly.
            tw = New System.Xml.XmlTextWriter(FileName, System.Text.Encoding.GetEncoding("ISO-8859-1"))

            With tw
                .Formatting = System.Xml.Formatting.Indented
                .Indentation = 4

                .WriteStartDocument()
                .WriteStartElement("xml")
                .WriteAttributeString("xmlns:xsi", "https://www.w3.org/2001/XMLSchema-instance")
                .WriteStartElement("Etiketten")

                Dim oEtikett As clsEtikettenItem
                ' Each Etikett element holds Anzahl and Zeile1 to Zeile5; GUID_Item is not part of
                ' the output, so a reloaded item has none taken from the file.
                For Each oEtikett In Me._Etiketten
                    With oEtikett
                        tw.WriteStartElement("Etikett")

                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(tw, "Anzahl", .Anzahl.ToString, "")
                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(tw, "Zeile1", .Zeile1, "")
                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(tw, "Zeile2", .Zeile2, "")
                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(tw, "Zeile3", .Zeile3, "")
                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(tw, "Zeile4", .Zeile4, "")
                        NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(tw, "Zeile5", .Zeile5, "")

                        tw.WriteEndElement()
                    End With
                Next
                .WriteEndElement()

                ' Close also ends the still-open root element before closing the file.
                .Close()
            End With

            Return True
        End If
    End Function

    ''' <summary>
    ''' Appends to the current list without clearing it, so loading twice doubles the items.
    ''' </summary>
    Public Function LoadFromXML(ByVal Filename As String) As Boolean
        Dim blnRetVal As Boolean = False
        If IO.File.Exists(Filename) = False Then
            Return False
        Else
            Dim xPD As System.Xml.XPath.XPathDocument
            ' DTD processing is ignored and no resolver is set, so external entities and DTDs in
            ' the file are not fetched.
            Using xReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(Filename, New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Ignore, .XmlResolver = Nothing})
                xPD = New System.Xml.XPath.XPathDocument(xReader)
            End Using
            Dim xPN As System.Xml.XPath.XPathNavigator = xPD.CreateNavigator

            Dim xPNI As System.Xml.XPath.XPathNodeIterator
            Dim oEtikett As clsEtikettenItem

            xPN.MoveToRoot()
            ' The descendant query finds Etikett elements at any depth, not only under an
            ' Etiketten element.
            xPNI = xPN.Select("//Etikett")
            While xPNI.MoveNext()
                oEtikett = New clsEtikettenItem()

                If xPNI.Current.SelectSingleNode("Anzahl") Is Nothing = False Then
                    ' Anzahl is only taken when the trimmed text passes IsNumber; otherwise the
                    ' item keeps its default count.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(xPNI.Current.SelectSingleNode("Anzahl").InnerXml.Trim) = True Then

                        oEtikett.Anzahl = xPNI.Current.SelectSingleNode("Anzahl").InnerXml.Trim
                    End If
                End If
                ' Text lines use the node's Value, so escaped characters come back decoded, and
                ' they are trimmed.
                If xPNI.Current.SelectSingleNode("Zeile1") Is Nothing = False Then
                    oEtikett.Zeile1 = xPNI.Current.SelectSingleNode("Zeile1").Value.Trim
                End If
                If xPNI.Current.SelectSingleNode("Zeile2") Is Nothing = False Then
                    oEtikett.Zeile2 = xPNI.Current.SelectSingleNode("Zeile2").Value.Trim
                End If
                If xPNI.Current.SelectSingleNode("Zeile3") Is Nothing = False Then
                    oEtikett.Zeile3 = xPNI.Current.SelectSingleNode("Zeile3").Value.Trim
                End If
                If xPNI.Current.SelectSingleNode("Zeile4") Is Nothing = False Then
                    oEtikett.Zeile4 = xPNI.Current.SelectSingleNode("Zeile4").Value.Trim
                End If
                If xPNI.Current.SelectSingleNode("Zeile5") Is Nothing = False Then
                    oEtikett.Zeile5 = xPNI.Current.SelectSingleNode("Zeile5").Value.Trim
                End If
                ' Only items whose count ends up above zero are added, and the method returns True
                ' only if at least one was added.
                If oEtikett.Anzahl > 0 Then
                    _Etiketten.Add(oEtikett)
                    blnRetVal = True
                End If
            End While
            Return blnRetVal
        End If
    End Function

    Public Function SaveToPDF(ByVal FileName As String) As Boolean
        Dim Num_Etiketten_Columns As Integer = 0
        Dim Num_Etiketten_Rows As Integer = 0
        Dim Curr_Etiketten_Column As Integer = 0
        Dim Curr_Etiketten_Row As Integer = 0
        Dim Pos_X As Single = 0
        Dim Pos_Y As Single = 0

        If IO.File.Exists(FileName) Then
            IO.File.Delete(FileName)
        End If

        If IO.File.Exists(FileName) = True Then
            Return False
        Else
            ' Page size and grid depend on orientation: landscape uses 267 across and 180 down for
            ' the grid, portrait swaps them. With width 20 and Medium five rows, landscape gives
            ' Floor(267 / 20) = 13 columns and Floor(180 / 7) = 25 rows, 325 labels per page.
            Select Case Etikett_Ausrichtung
                Case eAusrichtung.Horizontal
                    _Doc = New Document(New Rectangle(842, 595), 15, 15, 15, 15)
                    Num_Etiketten_Columns = Math.Floor(267 / Etikett_Width)
                    Num_Etiketten_Rows = Math.Floor(180 / Etikett_Height)
                Case eAusrichtung.Vertikal
                    _Doc = New Document(New Rectangle(595, 842), 15, 15, 15, 15)
                    Num_Etiketten_Columns = Math.Floor(180 / Etikett_Width)
                    Num_Etiketten_Rows = Math.Floor(267 / Etikett_Height)
            End Select

            Dim oStream As IO.FileStream = Nothing
            Try
            oStream = New IO.FileStream(FileName, IO.FileMode.Create)
            _Writer = PdfWriter.GetInstance(_Doc, oStream)
            _Writer.Open()
            _Doc.Open()

            ' The page-event handler is attached after the document is opened and starts counting
            ' at page 1.
            _PDF = New clsEtikettenPDF(_Doc) With {
                .FirstPage = 1
            }
            _Writer.PageEvent = _PDF

            ' Each item is repeated Anzahl times; column 0 marks the state before the first label,
            ' which places it at column 1, row 1 and draws the first page's cut marks.
            For Each Etikett As clsEtikettenItem In _Etiketten
                For i As Integer = 1 To Etikett.Anzahl
                    If Curr_Etiketten_Column = 0 Then
                        Curr_Etiketten_Column = 1
                        Curr_Etiketten_Row = 1
                        AddPDF_Schnittmarken(Num_Etiketten_Columns, Num_Etiketten_Rows)
                    Else
                        ' Fill order is left to right, then the next row; with 13 columns the 14th
                        ' label goes to column 1, row 2, and past the last row a new page starts
                        ' with fresh cut marks.
                        Curr_Etiketten_Column += 1
                        If Curr_Etiketten_Column > Num_Etiketten_Columns Then
                            Curr_Etiketten_Column = 1
                            Curr_Etiketten_Row += 1
                            If Curr_Etiketten_Row > Num_Etiketten_Rows Then
                                _Writer.NewPage()
                                Curr_Etiketten_Column = 1
                                Curr_Etiketten_Row = 1

                                AddPDF_Schnittmarken(Num_Etiketten_Columns, Num_Etiketten_Rows)
                            End If
                        End If
                    End If

                    ' Cell origin is the 15 margin plus whole cells; column 3, row 2 at width 20
                    ' and height 7 gives X = 55, Y = 22.
                    Pos_X = 15 + (Curr_Etiketten_Column - 1) * Etikett_Width
                    Pos_Y = 15 + (Curr_Etiketten_Row - 1) * Etikett_Height

                    AddPDF_Etikett(Etikett, Pos_X, Pos_Y)
                Next
            Next

            ' With no labels placed nothing was written, so the page is marked as not empty to let
            ' the document close with one blank page instead of failing for lack of pages.
            If Curr_Etiketten_Column = 0 Then
                _Writer.PageEmpty = False
            End If

            _Doc.Close()
            _Writer.Close()
            Finally
                ' The stream is disposed even when writing throws, and the fields are cleared so
                ' no later call sees a stale writer.
                If oStream IsNot Nothing Then
                    oStream.Dispose()
                End If
                _PDF = Nothing
                _Doc = Nothing
                _Writer = Nothing
            End Try

            ' Success is judged only by the file existing after writing.
            If IO.File.Exists(FileName) = True Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Draws short tick lines outside the full grid for the page, regardless of how many labels it
    ''' holds; needs _Writer from SaveToPDF.
    ''' </summary>
    Private Sub AddPDF_Schnittmarken(ByVal Num_Etiketten_Columns As Integer, ByVal Num_Etiketten_Rows As Integer)
        Dim X1 As Single
        Dim Y1 As Single

        For j As Integer = 1 To Num_Etiketten_Rows
            ' Top edge of row j; both this edge and the row's bottom edge get a tick.
            Y1 = 15 + (j - 1) * Etikett_Height

            Select Case Etikett_Ausrichtung
                Case eAusrichtung.Horizontal
                    ' Left ticks run from 10 to 13, just outside the 15 margin; right ticks start
                    ' 2 past the grid's far edge, 15 + 267 = 282 in landscape and 15 + 180 = 195
                    ' in portrait.
                    NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, 10, Y1, 13, Y1, 0.5, 0)
                    NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, 10, Y1 + Etikett_Height, 13, Y1 + Etikett_Height, 0.5, 0)

                    NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, 284, Y1, 287, Y1, 0.5, 0)
                    NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, 284, Y1 + Etikett_Height, 287, Y1 + Etikett_Height, 0.5, 0)
                Case eAusrichtung.Vertikal
                    NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, 10, Y1, 13, Y1, 0.5, 0)
                    NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, 10, Y1 + Etikett_Height, 13, Y1 + Etikett_Height, 0.5, 0)

                    NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, 197, Y1, 200, Y1, 0.5, 0)
                    NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, 197, Y1 + Etikett_Height, 200, Y1 + Etikett_Height, 0.5, 0)
            End Select
            ' Column ticks mark both vertical edges of each column at the top and bottom of the
            ' grid, using the same offsets as the row ticks but with the axes swapped.
            For i As Integer = 1 To Num_Etiketten_Columns
                X1 = 15 + (i - 1) * Etikett_Width
                Select Case Etikett_Ausrichtung
                    Case eAusrichtung.Horizontal
                        NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, X1, 10, X1, 13, 0.5, 0)
                        NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, X1 + Etikett_Width, 10, X1 + Etikett_Width, 13, 0.5, 0)

                        NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, X1, 197, X1, 200, 0.5, 0)
                        NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, X1 + Etikett_Width, 197, X1 + Etikett_Width, 200, 0.5, 0)
                    Case eAusrichtung.Vertikal
                        NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, X1, 10, X1, 13, 0.5, 0)
                        NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, X1 + Etikett_Width, 10, X1 + Etikett_Width, 13, 0.5, 0)

                        NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, X1, 284, X1, 287, 0.5, 0)
                        NORNERIO.Standard.PDF.Functions.DrawLine(_Writer, X1 + Etikett_Width, 284, X1 + Etikett_Width, 287, 0.5, 0)
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Needs _Writer from SaveToPDF; Pos_X and Pos_Y are the cell origin computed there.
    ''' </summary>
    Private Sub AddPDF_Etikett(ByVal Etikett As clsEtikettenItem, ByVal Pos_X As Single, ByVal Pos_Y As Single)

        ' Shifts the first line by a size-dependent offset, so with Medium in row 1 the lines
        ' start at 15 - 2.7 = 12.3 and follow at 13.3, 14.3 and so on; an unknown mode gets no
        ' shift.
        Select Case Etikett_SizeMode
            Case eSizeMode.Small
                Pos_Y -= 3
            Case eSizeMode.Medium
                Pos_Y -= 2.7
            Case eSizeMode.Large
                Pos_Y -= 2.5
            Case eSizeMode.ExtraLarge
                Pos_Y -= 2.2
        End Select

        Pos_Y = Pos_Y
        ' Each line's box spans from one unit inside the cell's left edge to its right edge and is
        ' ten line pitches tall; the font, size, alignment and style are the same for every line.
        NORNERIO.Standard.PDF.Functions.DrawTextBox(_Writer, Etikett.Zeile1, Pos_X + 1, Pos_Y, Pos_X + Etikett_Width, Pos_Y + Etikett_Zeilenhoehe * 10, Etikett_Font, Etikett_Aligment, Etikett_FontSize, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL, 13, 0)
        Pos_Y += Etikett_Zeilenhoehe
        NORNERIO.Standard.PDF.Functions.DrawTextBox(_Writer, Etikett.Zeile2, Pos_X + 1, Pos_Y, Pos_X + Etikett_Width, Pos_Y + Etikett_Zeilenhoehe * 10, Etikett_Font, Etikett_Aligment, Etikett_FontSize, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL, 13, 0)
        Pos_Y += Etikett_Zeilenhoehe
        NORNERIO.Standard.PDF.Functions.DrawTextBox(_Writer, Etikett.Zeile3, Pos_X + 1, Pos_Y, Pos_X + Etikett_Width, Pos_Y + Etikett_Zeilenhoehe * 10, Etikett_Font, Etikett_Aligment, Etikett_FontSize, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL, 13, 0)
        ' Three lines are always drawn; a fourth is added for four or five rows, and a fifth only
        ' for five rows, which matches the line count Etikett_Height reserves.
        Select Case Etikett_RowsMode
            Case eRowsMode.VierZeilen, eRowsMode.FuenfZeilen
                Pos_Y += Etikett_Zeilenhoehe
                NORNERIO.Standard.PDF.Functions.DrawTextBox(_Writer, Etikett.Zeile4, Pos_X + 1, Pos_Y, Pos_X + Etikett_Width, Pos_Y + Etikett_Zeilenhoehe * 10, Etikett_Font, Etikett_Aligment, Etikett_FontSize, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL, 13, 0)
        End Select
        Select Case Etikett_RowsMode
            Case eRowsMode.FuenfZeilen
                Pos_Y += Etikett_Zeilenhoehe
                NORNERIO.Standard.PDF.Functions.DrawTextBox(_Writer, Etikett.Zeile5, Pos_X + 1, Pos_Y, Pos_X + Etikett_Width, Pos_Y + Etikett_Zeilenhoehe * 10, Etikett_Font, Etikett_Aligment, Etikett_FontSize, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL, 13, 0)
        End Select
    End Sub

#End Region

End Class
