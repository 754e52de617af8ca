' Reads and writes string values in an XML file whose root element is Data. Path names nested
' elements below Data, with backslashes turned into slashes, and DataItemName names the leaf. For
' example, Path "Settings\Db" with item "Server" addresses Data/Settings/Db/Server. Reads load the
' file into an XPathDocument with DTDs ignored and no resolver. SaveXMLData loads the file or
' creates it, creates any missing elements, sets the text and rewrites the file. Failures come
' back as Nothing, the default value or False instead of exceptions.
Namespace Components
    Public Class clsXMLData
        ''' <summary>
        ''' Returns an iterator over every match. It stays usable after the reader closes because
        ''' the XPathDocument holds the whole file in memory. A missing file or any error gives
        ''' Nothing.
        ''' </summary>
        Public Function GetXMLNodes(FileName As String, Path As String, DataItemName As String) As System.Xml.XPath.XPathNodeIterator
            Try
                If (System.IO.File.Exists(FileName) = False) Then
                    Return Nothing
                End If

                Path = Path.Replace("\", "/")

                Dim oDoc As System.Xml.XPath.XPathDocument
                Using oReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(FileName, New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Ignore, .XmlResolver = Nothing})
                    oDoc = New System.Xml.XPath.XPathDocument(oReader)
                End Using
                Dim oNav As System.Xml.XPath.XPathNavigator = oDoc.CreateNavigator
                Dim oIter As System.Xml.XPath.XPathNodeIterator

                oNav.MoveToRoot()
                ' The XPath is built by concatenation, so the parts must be valid XPath steps, and
                ' an invalid expression ends in the Catch. With an empty Path, the expression
                ' becomes Data//Item, which matches Item at any depth below Data.
                oIter = oNav.Select("Data/" & Path & "/" & DataItemName)

                Return oIter
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Function GetXMLData(FileName As String, Path As String, DataItemName As String, Optional DefaultValue As String = "") As String
            ' DefaultValue is returned when the file is missing, on any error, or, after the
            ' replacements below, when no element matches.
            Dim sReturn As String = DefaultValue

            Try
                If (System.IO.File.Exists(FileName) = False) Then
                    Return DefaultValue
                End If

                Path = Path.Replace("\", "/")

                Dim oDoc As System.Xml.XPath.XPathDocument
                Using oReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(FileName, New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Ignore, .XmlResolver = Nothing})
                    oDoc = New System.Xml.XPath.XPathDocument(oReader)
                End Using
                Dim oNav As System.Xml.XPath.XPathNavigator = oDoc.CreateNavigator

                oNav.MoveToRoot()

                ' When several elements match, only the first one is read.
                If oNav.SelectSingleNode("Data/" & Path & "/" & DataItemName) IsNot Nothing Then
                    ' InnerXml returns escaped markup. The replacements below undo only &amp;,
                    ' &lt; and &gt;; other escapes such as &quot; stay as they are.
                    sReturn = oNav.SelectSingleNode("Data/" & Path & "/" & DataItemName).InnerXml
                End If

                ' These replacements also run on DefaultValue when no element was found.
                sReturn = sReturn.Replace("&amp;", "&")
                sReturn = sReturn.Replace("&lt;", "<")
                sReturn = sReturn.Replace("&gt;", ">")

                Return sReturn
            Catch ex As Exception
                Return DefaultValue
            End Try
        End Function

        Public Function SaveXMLData(FileName As String, Path As String, DataItemName As String, DataItemValue As String) As Boolean
            Try
                Dim oDoc As New System.Xml.XmlDocument
                Dim oRootNode As System.Xml.XmlNode
                Dim oChildNode As System.Xml.XmlNode

                ' With no resolver, loading does not fetch external resources referenced by the
                ' file.
                oDoc.XmlResolver = Nothing

                Path = Path.Replace("\", "/")

                If System.IO.File.Exists(FileName) = True Then
                    oDoc.Load(FileName)

                    ' An existing file whose root is not Data yields Nothing, and the method
                    ' returns False without saving.
                    oRootNode = oDoc.SelectSingleNode("Data")
                Else
                    Dim xmlDeclaration As System.Xml.XmlDeclaration = oDoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
                    Dim rootData As System.Xml.XmlElement = oDoc.CreateElement("Data")

                    ' DocumentElement is still Nothing here, so the declaration is simply added as
                    ' the first node, and Data follows it.
                    oDoc.InsertBefore(xmlDeclaration, oDoc.DocumentElement)

                    oRootNode = oDoc.AppendChild(rootData)
                End If

                If oRootNode Is Nothing Then
                    Return False
                End If

                ' Each segment is looked up as a child of the current node and created when
                ' absent. For example, "Settings/Db" creates Settings and then Db under it, and
                ' later saves reuse them.
                Dim arPath As String() = Path.Split("/"c)

                For Each sPortion As String In arPath
                    oChildNode = oRootNode.SelectSingleNode(sPortion)

                    If oChildNode Is Nothing Then
                        oChildNode = oDoc.CreateElement(sPortion)

                        oRootNode = oRootNode.AppendChild(oChildNode)
                    Else
                        oRootNode = oChildNode
                    End If
                Next

                ' An existing item element is reused, so saving the same item twice overwrites its
                ' value instead of adding a duplicate. Only the first matching child is updated.
                oChildNode = oRootNode.SelectSingleNode(DataItemName)

                If oChildNode Is Nothing Then
                    oChildNode = oDoc.CreateElement(DataItemName)

                    oRootNode = oRootNode.AppendChild(oChildNode)
                Else
                    oRootNode = oChildNode
                End If

                If oRootNode Is Nothing Then
                    Return False
                End If

                ' The value is stored as text. Special characters are escaped when the file is
                ' written.
                oRootNode.InnerText = DataItemValue
                ' The whole document is written back to FileName, replacing the previous file.
                oDoc.Save(FileName)

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class
End Namespace
