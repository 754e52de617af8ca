' Builds an in-memory table of bird-related reason codes and their German descriptions from an XML
' string held in the class. The constructor creates the Hashtable and calls Init_BirdReasons. That
' method wraps the constant in a stream, loads it into an XPathDocument and walks every
' tlkpBirReasons element, storing code-to-text pairs. Only the code and text children are read,
' and the parent and heading elements are skipped. Group entries such as "10*" and their
' sub-entries such as "11" therefore end up as flat keys with no link between them.
Imports System.IO
Imports System.Text

Public Class clsMapping_Habides

    ''' <summary>
    ''' Each tlkpBirReasons record holds a code, a text, a heading flag and, for sub-entries, a
    ''' parent code. Codes must stay unique, because Hashtable.Add in Init_BirdReasons throws on a
    ''' repeated key and nothing catches it, so the constructor would fail.
    ''' </summary>
    Private Const cContent_BirdReasons As String = "<dataroot xmlns:od='urn:schemas-microsoft-com:officedata' generated='2010-02-18T15:10:06'><tlkpBirReasons><code>10*</code><text>Im Interesse der Volksgesundheit und der öffentlichen Sicherheit</text><heading>1</heading></tlkpBirReasons><tlkpBirReasons><code>11</code><text>Im Interesse der Volksgesundheit</text><parent>10*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>12</code><text>Im Interesse der öffentlichen Sicherheit</text><parent>10*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>20</code><text>Im Hinblick auf die Sicherheit des Luftverkehrs</text><parent>10*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>30*</code><text>zur Verhütung ernster Schäden an Kulturen, in der Tierhaltung, an Wäldern, Fischgründen und Gewässern</text><heading>1</heading></tlkpBirReasons><tlkpBirReasons><code>31</code><text>zur Verhütung ernster Schäden an Kulturen</text><parent>30*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>32</code><text>zur Verhütung ernster Schäden in der Tierhaltung</text><parent>30*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>33</code><text>zur Verhütung ernster Schäden an Wäldern</text><parent>30*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>34</code><text>zur Verhütung ernster Schäden an Fischgründen</text><parent>30*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>35</code><text>zur Verhütung ernster Schäden an Gewässern</text><parent>30*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>36</code><text>zur Verhütung ernster Schäden für die Viehzucht</text><parent>30*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>40*</code><text>zum Schutz von Tieren und Pflanzen</text><heading>1</heading></tlkpBirReasons><tlkpBirReasons><code>41</code><text>zum Schutz wild lebender Pflanzen</text><parent>41*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>42</code><text>zum Schutz wild lebender Tiere</text><parent>41*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>50*</code><text>zu Zwecken der Forschung und des Unterrichts, der Bestandsauffüllung und Wiederansiedlung und der für diese Zwecke erforderlichen Aufzucht</text><heading>1</heading></tlkpBirReasons><tlkpBirReasons><code>51</code><text>zu Zwecken der Forschung und des Unterrichts</text><parent>50*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>52</code><text>zu Zwecken der Bestandsauffüllung</text><parent>50*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>53</code><text>zu Zwecken der Wiederansiedlung</text><parent>50*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>54</code><text>zu Zwecken der für die Tätigkeiten 51, 52 und 53 erforderlichen Aufzucht</text><parent>50*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>60*</code><text>to permit, under strictly supervised conditions and on a selective basisâ€¦</text><heading>1</heading></tlkpBirReasons><tlkpBirReasons><code>61</code><text>um unter streng überwachten Bedingungen selektiv den Fang bestimmter Vogelarten in geringen Mengen zu erlauben</text><parent>60*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>62</code><text>um unter streng überwachten Bedingungen selektiv die Haltung bestimmter Vogelarten in geringen Mengen zu erlauben</text><parent>60*</parent><heading>0</heading></tlkpBirReasons><tlkpBirReasons><code>63</code><text>um unter streng überwachten Bedingungen selektiv jede andere vernünftige Nutzung bestimmter Vogelarten in geringen Mengen zu erlauben</text><parent>60*</parent><heading>0</heading></tlkpBirReasons></dataroot>"

    ''' <summary>
    ''' Keys are the code strings as written in the XML, with the trailing asterisk kept on group
    ''' codes such as "50*"; values are the trimmed texts.
    ''' </summary>
    Private _BirdReasons As Hashtable

    Public Sub New()
        _BirdReasons = New Hashtable
        Init_BirdReasons()
    End Sub

    Private Sub Init_BirdReasons()
        ' Clearing first lets a repeated call rebuild the table instead of failing on keys that
        ' are already present.
        _BirdReasons.Clear()

        ' The string is turned into UTF-16 bytes for the stream; the content has no XML
        ' declaration, so the reader identifies that encoding from the leading bytes.
        Dim ms As MemoryStream = New MemoryStream(Encoding.Unicode.GetBytes(cContent_BirdReasons))
        Dim xPathDoc As System.Xml.XPath.XPathDocument = New System.Xml.XPath.XPathDocument(ms)
        Dim myNavigator As System.Xml.XPath.XPathNavigator = xPathDoc.CreateNavigator
        Dim xPathIterator As System.Xml.XPath.XPathNodeIterator

        myNavigator.MoveToRoot()
        ' The descendant axis finds the records wherever they sit under dataroot. The namespace
        ' declared on dataroot only binds a prefix, so the unprefixed record names match without a
        ' namespace manager.
        xPathIterator = myNavigator.Select("//tlkpBirReasons")

        While xPathIterator.MoveNext
            Dim code As String = ""
            Dim Text As String = ""

            ' InnerXml returns markup, so an escaped character such as an ampersand would stay
            ' escaped in the stored text. A missing child leaves the empty default.
            If xPathIterator.Current.SelectSingleNode("code") IsNot Nothing Then code = xPathIterator.Current.SelectSingleNode("code").InnerXml.Trim
            If xPathIterator.Current.SelectSingleNode("text") IsNot Nothing Then Text = xPathIterator.Current.SelectSingleNode("text").InnerXml.Trim

            ' Records lacking either a code or a text are skipped rather than stored with an empty
            ' part. For example, the record with code "11" is stored under "11" with its text as
            ' value.
            If code.Trim <> "" And Text.Trim <> "" Then
                _BirdReasons.Add(code, Text)
            End If
        End While

    End Sub


End Class
