' Stand-in for the Zaretto ODS reader/writer, written from this repository's callers: reads and writes plain OpenDocument spreadsheet (.ods) files (zip + content.xml).
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Xml

Namespace Zaretto.ODS

    ''' <summary>Reads an .ods file into a DataSet (one table per sheet, cells as text) and writes a DataSet back.</summary>
    Public Class ODSReaderWriter

        Private Const NsOffice As String = "urn:oasis:names:tc:opendocument:xmlns:office:1.0"
        Private Const NsTable As String = "urn:oasis:names:tc:opendocument:xmlns:table:1.0"
        Private Const NsText As String = "urn:oasis:names:tc:opendocument:xmlns:text:1.0"
        Private Const MimeType As String = "application/vnd.oasis.opendocument.spreadsheet"

        Public Function ReadOdsFile(inputFilePath As String) As DataSet
            Dim ds As New DataSet(Path.GetFileName(inputFilePath))
            Dim doc As New XmlDocument()
            Using zip = ZipFile.OpenRead(inputFilePath)
                Dim entry = zip.GetEntry("content.xml")
                If entry Is Nothing Then Throw New InvalidDataException("content.xml is missing in " & inputFilePath)
                Using s = entry.Open()
                    doc.Load(s)
                End Using
            End Using
            Dim ns As New XmlNamespaceManager(doc.NameTable)
            ns.AddNamespace("office", NsOffice)
            ns.AddNamespace("table", NsTable)
            ns.AddNamespace("text", NsText)
            For Each tableNode As XmlNode In doc.SelectNodes("/office:document-content/office:body/office:spreadsheet/table:table", ns)
                ds.Tables.Add(ReadSheet(tableNode, ns))
            Next
            Return ds
        End Function

        Private Function ReadSheet(tableNode As XmlNode, ns As XmlNamespaceManager) As DataTable
            Dim dt As New DataTable(Attr(tableNode, "name", NsTable))
            Dim rows As New List(Of List(Of String))
            For Each rowNode As XmlNode In tableNode.SelectNodes(".//table:table-row", ns)
                Dim cells As New List(Of String)
                For Each cellNode As XmlNode In rowNode.ChildNodes
                    If cellNode.NamespaceURI <> NsTable Then Continue For
                    If cellNode.LocalName <> "table-cell" AndAlso cellNode.LocalName <> "covered-table-cell" Then Continue For
                    Dim value = CellText(cellNode)
                    Dim rep = RepeatCount(cellNode, "number-columns-repeated")
                    For i = 1 To rep
                        cells.Add(value)
                    Next
                Next
                TrimEnd(cells)
                Dim rowRep = RepeatCount(rowNode, "number-rows-repeated")
                For i = 1 To rowRep
                    rows.Add(New List(Of String)(cells))
                Next
            Next
            ' Trailing empty rows (ODS pads sheets with repeated blank rows) are dropped.
            While rows.Count > 0 AndAlso rows(rows.Count - 1).Count = 0
                rows.RemoveAt(rows.Count - 1)
            End While
            Dim width = 0
            For Each r In rows
                width = Math.Max(width, r.Count)
            Next
            For c = 1 To width
                dt.Columns.Add("Column" & c, GetType(String))
            Next
            For Each r In rows
                Dim dr = dt.NewRow()
                For c = 0 To r.Count - 1
                    dr(c) = r(c)
                Next
                dt.Rows.Add(dr)
            Next
            Return dt
        End Function

        Private Shared Sub TrimEnd(cells As List(Of String))
            While cells.Count > 0 AndAlso String.IsNullOrEmpty(cells(cells.Count - 1))
                cells.RemoveAt(cells.Count - 1)
            End While
        End Sub

        Private Shared Function RepeatCount(node As XmlNode, name As String) As Integer
            Dim s = Attr(node, name, NsTable)
            Dim n As Integer
            If Integer.TryParse(s, n) AndAlso n > 0 Then Return n
            Return 1
        End Function

        Private Shared Function Attr(node As XmlNode, name As String, nsUri As String) As String
            Dim a = node.Attributes?.GetNamedItem(name, nsUri)
            If a Is Nothing Then Return ""
            Return a.Value
        End Function

        Private Shared Function CellText(cellNode As XmlNode) As String
            Dim paragraphs As New List(Of String)
            For Each p As XmlNode In cellNode.ChildNodes
                If p.NamespaceURI = NsText AndAlso p.LocalName = "p" Then paragraphs.Add(ParagraphText(p))
            Next
            ' Paragraph text is used here before the office:value attribute. The library's reader
            ' takes office:value first and falls back to the cell's text. In this stub, a cell
            ' that has both reads as its displayed text, so a formatted number or date comes back
            ' as shown rather than as its stored value.
            If paragraphs.Count > 0 Then Return String.Join(vbLf, paragraphs)
            ' A cell without a paragraph still may carry its value as an attribute.
            Dim v = Attr(cellNode, "value", NsOffice)
            If v = "" Then v = Attr(cellNode, "date-value", NsOffice)
            If v = "" Then v = Attr(cellNode, "boolean-value", NsOffice)
            Return v
        End Function

        Private Shared Function ParagraphText(node As XmlNode) As String
            Dim sb As New StringBuilder()
            For Each child As XmlNode In node.ChildNodes
                If child.NodeType = XmlNodeType.Text OrElse child.NodeType = XmlNodeType.SignificantWhitespace OrElse child.NodeType = XmlNodeType.Whitespace Then
                    sb.Append(child.Value)
                ElseIf child.NamespaceURI = NsText AndAlso child.LocalName = "s" Then
                    Dim c = Attr(child, "c", NsText)
                    Dim n As Integer
                    If Not Integer.TryParse(c, n) OrElse n < 1 Then n = 1
                    sb.Append(" "c, n)
                ElseIf child.NamespaceURI = NsText AndAlso child.LocalName = "tab" Then
                    sb.Append(vbTab)
                ElseIf child.NamespaceURI = NsText AndAlso child.LocalName = "line-break" Then
                    sb.Append(vbLf)
                Else
                    sb.Append(ParagraphText(child))
                End If
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' This stub builds the package from scratch: a mimetype entry, a manifest and content.xml.
        ''' The library writes its sheets into a template .ods that it carries, so its output also
        ''' holds that template's styles, meta and settings entries, which this file lacks.
        ''' </summary>
        Public Sub WriteOdsFile(odsFile As DataSet, outputFilePath As String)
            If File.Exists(outputFilePath) Then File.Delete(outputFilePath)
            Using fs As New FileStream(outputFilePath, FileMode.CreateNew)
                Using zip As New ZipArchive(fs, ZipArchiveMode.Create)
                    WriteEntry(zip, "mimetype", MimeType, CompressionLevel.NoCompression)
                    WriteEntry(zip, "META-INF/manifest.xml", Manifest(), CompressionLevel.Optimal)
                    WriteEntry(zip, "content.xml", Content(odsFile), CompressionLevel.Optimal)
                End Using
            End Using
        End Sub

        Private Shared Sub WriteEntry(zip As ZipArchive, name As String, text As String, level As CompressionLevel)
            Dim entry = zip.CreateEntry(name, level)
            Using s = entry.Open()
                Dim bytes = New UTF8Encoding(False).GetBytes(text)
                s.Write(bytes, 0, bytes.Length)
            End Using
        End Sub

        Private Shared Function Manifest() As String
            Return "<?xml version=""1.0"" encoding=""UTF-8""?>" &
                "<manifest:manifest xmlns:manifest=""urn:oasis:names:tc:opendocument:xmlns:manifest:1.0"" manifest:version=""1.2"">" &
                "<manifest:file-entry manifest:full-path=""/"" manifest:media-type=""" & MimeType & """/>" &
                "<manifest:file-entry manifest:full-path=""content.xml"" manifest:media-type=""text/xml""/>" &
                "</manifest:manifest>"
        End Function

        Private Shared Function Content(ds As DataSet) As String
            Dim sb As New StringBuilder()
            Dim settings As New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)}
            Using w = XmlWriter.Create(sb, settings)
                w.WriteStartDocument()
                w.WriteStartElement("office", "document-content", NsOffice)
                w.WriteAttributeString("xmlns", "table", Nothing, NsTable)
                w.WriteAttributeString("xmlns", "text", Nothing, NsText)
                w.WriteAttributeString("office", "version", NsOffice, "1.2")
                w.WriteStartElement("office", "body", NsOffice)
                w.WriteStartElement("office", "spreadsheet", NsOffice)
                For Each dt As DataTable In ds.Tables
                    w.WriteStartElement("table", "table", NsTable)
                    w.WriteAttributeString("table", "name", NsTable, dt.TableName)
                    w.WriteStartElement("table", "table-column", NsTable)
                    w.WriteAttributeString("table", "number-columns-repeated", NsTable, Math.Max(1, dt.Columns.Count).ToString())
                    w.WriteEndElement()
                    For Each dr As DataRow In dt.Rows
                        w.WriteStartElement("table", "table-row", NsTable)
                        For c = 0 To dt.Columns.Count - 1
                            w.WriteStartElement("table", "table-cell", NsTable)
                            Dim v = dr(c)
                            If v IsNot Nothing AndAlso Not IsDBNull(v) Then
                                w.WriteAttributeString("office", "value-type", NsOffice, "string")
                                For Each line In v.ToString().Split(ControlChars.Lf)
                                    w.WriteElementString("text", "p", NsText, line.TrimEnd(ControlChars.Cr))
                                Next
                            End If
                            w.WriteEndElement()
                        Next
                        w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndDocument()
            End Using
            ' The StringBuilder writer declares UTF-16; the file is UTF-8.
            Return sb.ToString().Replace("encoding=""utf-16""", "encoding=""UTF-8""")
        End Function

    End Class

End Namespace
