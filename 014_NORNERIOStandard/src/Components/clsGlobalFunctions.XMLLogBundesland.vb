' Shared helpers for several jobs: finding XML nodes and writing XML elements, building file
' paths, checking column data types, turning dictionaries into DataTables, pulling digits out of
' text, logging to the Windows event log and to text files, turning a Font into a string and back,
' and mapping eBundeslaender values to images and names. None of the methods keeps state between
' calls. Each one works only on its arguments, the file system or the event log. GetStringFromFont
' writes a string that GetFontFromString parses back into a Font. AddLog and AddApplicationLog
' build the same folder chain under the public profile and differ only in file name and line
' prefix.
Namespace Components
Partial Public Class clsGlobalFunctions

#Region "XML"

	''' <summary>
	''' Searches for the first element named TagName and returns its InnerText, or "" if none is
	''' found. Names are compared after trimming and lower-casing. Direct children are checked
	''' first, and only then does the search descend into each child in document order.
	''' </summary>
	Public Shared Function GetXMLChildValue(ByVal oNode As System.Xml.XmlNode, ByVal TagName As String) As String

		Dim ChildValue As String = ""

		' First pass covers direct children only. A match here returns its text even when that
		' text is empty.
		For i As Integer = 0 To oNode.ChildNodes.Count - 1
			If oNode.ChildNodes(i).Name.Trim.ToLower = TagName.Trim.ToLower Then
				Return oNode.ChildNodes(i).InnerText
			End If
		Next

		' Second pass is a depth-first descent. A nested result that is blank after trimming
		' counts as not found, so the search goes on to the next child. For example, if the first
		' subtree holds an empty <Name/> and the second holds <Name>X</Name>, the result is "X".
		For i As Integer = 0 To oNode.ChildNodes.Count - 1
			If oNode.ChildNodes(i).HasChildNodes Then
				ChildValue = GetXMLChildValue(oNode.ChildNodes(i), TagName)
				If ChildValue.Trim <> "" Then
					Return ChildValue
				End If
			End If


		Next

		Return ""
	End Function

	''' <summary>
	''' Looks only at the document's own top-level children and ignores non-element nodes such as
	''' the declaration or comments. In practice it returns the root element if that element's name
	''' matches, and Nothing otherwise. It does not search deeper.
	''' </summary>
	Public Shared Function GetFirstXmlNode(ByVal XmlDoc As System.Xml.XmlDocument, ByVal XmlNodeName As String) As System.Xml.XmlNode

		' <-- 1. Hier werden nur die Kinder des gesamten Dokumentes durchgegangen

		For Each n As System.Xml.XmlNode In XmlDoc.ChildNodes

			If n.NodeType = Xml.XmlNodeType.Element Then

				If n.Name.Trim.ToLower = XmlNodeName.Trim.ToLower Then
					' <-- 2. Vergleich
					Return n
				End If

			End If


		Next


		Return Nothing
	End Function

	''' <summary>
	''' Reuses GetXmlNodes, so only direct children of ParentXmlNode are searched. Returns Nothing
	''' when the list is empty.
	''' </summary>
	Public Shared Function GetFirstXmlNode(ByVal ParentXmlNode As System.Xml.XmlNode, ByVal XmlNodeName As String) As System.Xml.XmlNode
		Dim ListXmlNode As List(Of System.Xml.XmlNode) = GetXmlNodes(ParentXmlNode, XmlNodeName)
		If ListXmlNode.Count = 0 Then Return Nothing
		Return ListXmlNode(0)
	End Function

	''' <summary>
	''' Collects every direct child whose trimmed, lower-cased name equals the requested name, in
	''' sibling order. It never recurses. It returns an empty list, not Nothing, when nothing
	''' matches. Node types are not filtered, so text nodes take part under their "#text" name.
	''' </summary>
	Public Shared Function GetXmlNodes(ByVal ParentXmlNode As System.Xml.XmlNode, ByVal XmlNodeName As String) As List(Of System.Xml.XmlNode)
		Dim cNode As System.Xml.XmlNode
		Dim ListXmlNode As New List(Of System.Xml.XmlNode)

		cNode = ParentXmlNode.FirstChild
		Do While Not cNode Is Nothing

			If cNode.Name.Trim.ToLower = XmlNodeName.Trim.ToLower Then
				ListXmlNode.Add(cNode)
			End If

			cNode = cNode.NextSibling

		Loop

		Return ListXmlNode

	End Function

	''' <summary>
	''' Fügt neue Elemente hinzu
	''' </summary>
	''' <param name="oXMLobj"></param>
	''' <param name="TagName"></param>
	''' <param name="Value"></param>
	''' <param name="DefaultValue"></param>
	''' <remarks></remarks>
	Public Shared Sub WriteXMLElement(ByRef oXMLobj As System.Xml.XmlTextWriter,
	 ByVal TagName As String, ByVal Value As String, Optional ByVal DefaultValue As String = "")

		' A blank tag name writes nothing, because an element cannot be started without a name.
		If TagName.Trim = "" Then Exit Sub

		' The default replaces a blank Value and is trimmed first. A non-blank Value is written
		' exactly as given, including any leading or trailing spaces.
		If Value.Trim = "" AndAlso DefaultValue.Trim <> "" Then Value = DefaultValue.Trim
		' When both Value and the default are blank, no element is written at all, not even an
		' empty one. Readers such as GetXMLChildValue then return "" for it.
		If Value.Trim = "" Then Exit Sub

		With oXMLobj

			.WriteStartElement(TagName)
			.WriteString(Value)
			.WriteEndElement()

		End With

	End Sub

	''' <summary>
	''' Fügt ein neues Element hinzu (XmlWriter)
	''' </summary>
	''' <param name="oXMLobj"></param>
	''' <param name="TagName"></param>
	''' <param name="Value"></param>
	''' <param name="DefaultValue"></param>
	''' <remarks></remarks>
	Public Shared Sub WriteXMLElement(ByRef oXMLobj As System.Xml.XmlWriter,
	 ByVal TagName As String, ByVal Value As String, Optional ByVal DefaultValue As String = "")

		' Same rules as the XmlTextWriter overload, for any XmlWriter. If the argument is an
		' XmlTextWriter, VB picks the more specific overload above.
		If TagName.Trim = "" Then Exit Sub

		If Value.Trim = "" AndAlso DefaultValue.Trim <> "" Then Value = DefaultValue.Trim
		If Value.Trim = "" Then Exit Sub

		With oXMLobj

			.WriteStartElement(TagName)
			.WriteString(Value)
			.WriteEndElement()

		End With

	End Sub

#End Region

#Region "Allgemein"

	''' <summary>
	''' Joins directory, file name and extension into one path. Example: ("C:\temp", "a", "xml")
	''' gives "C:\temp\a.xml", and ("C:\temp\", "a", ".xml") gives the same result.
	''' </summary>
	Public Shared Function GetFileName(ByVal DirectoryName As String, ByVal FileName As String, ByVal Extension As String) As String

		Dim sBuilder As New System.Text.StringBuilder
		sBuilder.Append(DirectoryName.Trim)

		' A directory ending in ":" gets no backslash, so ("C:", "a", "txt") gives "C:a.txt", a
		' drive-relative path. A directory that already ends in "\" is not given a second one.
		If Not sBuilder.ToString.EndsWith(":") Then
			If Not sBuilder.ToString.EndsWith("\") Then
				sBuilder.Append("\")
			End If
		End If

		sBuilder.Append(FileName)

		' The dot is added only when the extension lacks one. An empty extension therefore still
		' produces a trailing dot, as in "C:\temp\a.".
		If Not Extension.StartsWith(".") Then sBuilder.Append(".")
		sBuilder.Append(Extension)

		Return sBuilder.ToString
	End Function

	''' <summary>
	''' Leitet einen relativen Pfad vom absoluten Ausgangspfad ziel ab.
	''' ==> ein absoluter Pfad kann so als Basis für neue relative 
	''' zielbezogene Pfade dienen
	''' </summary>
	''' <param name="BasisPath"></param>
	''' <param name="AbsoluteOrRelativePath"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetAbsolutePath(ByVal BasisPath As String, ByVal AbsoluteOrRelativePath As String) As String
		' Ausgangspunkt ist ein Verzeichnis (z. B. "C:\temp")
		Dim directoryUri As New Uri(BasisPath)

		' Zielpfad relativ zum Verzeichnis
		Dim relativeUri As Uri = directoryUri
		' Resolves the second path against the first using URI rules. If the base lacks a trailing
		' separator, its last segment is replaced rather than extended: base "C:\temp" with
		' "x.txt" resolves to C:\x.txt, while base "C:\temp\" resolves to C:\temp\x.txt.
		Uri.TryCreate(directoryUri, AbsoluteOrRelativePath, relativeUri)

		' AbsolutePath returns the URI path form, with forward slashes and percent-escapes such as
		' %20 for spaces. It is not a native Windows path string.
		Return relativeUri.AbsolutePath
	End Function

	''' <summary>
	''' Leitet einen relativen Pfad vom absoluten Ausgangspfad FromPath ziel ab.
	''' ==> ein absoluter Pfad kann so als Basis für neue relative 
	''' zielbezogene Pfade dienen
	''' </summary>
	''' <param name="FromPath"></param>
	''' <param name="ToPath"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetRelativePath(ByVal FromPath As String, ByVal ToPath As String) As String

		' A null or empty path on either side yields "" before any Uri is built.
		If String.IsNullOrEmpty(FromPath) Then Return ""
		If String.IsNullOrEmpty(ToPath) Then Return ""

		Dim fromUri = New Uri(FromPath)
		Dim toUri = New Uri(ToPath)

		' Paths with different schemes cannot be made relative to each other, so the target is
		' returned unchanged.
		If fromUri.Scheme <> toUri.Scheme Then
			Return ToPath
		End If

		' MakeRelativeUri treats a base without a trailing slash as a file. Example: from
		' "C:\a\b\" to "C:\a\c\d.txt" gives "../c/d.txt", but from "C:\a\b" the result is
		' "c/d.txt".
		Dim relativeUri = fromUri.MakeRelativeUri(toUri)
		' Unescaping turns sequences such as %20 back into spaces, so the result can be used as a
		' file-system path.
		Dim relativePath = Uri.UnescapeDataString(relativeUri.ToString())

		' For file URIs the forward slashes are turned into the platform separator, so
		' "../c/d.txt" becomes "..\c\d.txt".
		If toUri.Scheme.ToUpperInvariant() = "FILE" Then
			relativePath = relativePath.Replace(IO.Path.AltDirectorySeparatorChar,
			IO.Path.DirectorySeparatorChar)
		End If

		Return relativePath

	End Function

	''' <summary>
	''' Takes a type full name such as DataColumn.DataType.FullName and matches it after trimming
	''' and lower-casing, so " System.Int32 " matches. Boolean and Byte also count as numeric here.
	''' Any name not listed returns False.
	''' </summary>
	Public Shared Function IsColumnNumeric(ByVal DataTypeFullName As String) As Boolean
		Select Case DataTypeFullName.Trim.ToLower
			Case "system.int".ToLower : Return True
			Case "system.int32".ToLower : Return True
			Case "system.int64".ToLower : Return True
			Case "system.integer".ToLower : Return True
			Case "system.bit".ToLower : Return True
			Case "system.boolean".ToLower : Return True
			Case "system.double".ToLower : Return True
			Case "system.single".ToLower : Return True
			Case "system.int16".ToLower : Return True
			Case "system.decimal".ToLower : Return True
			Case "system.byte".ToLower : Return True
			Case Else
				Return False
		End Select
	End Function

	''' <summary>
	''' Passes the column's type full name to the String overload of IsColumnDouble.
	''' </summary>
	Public Shared Function IsColumnDouble(ByVal oColumn As DataColumn) As Boolean
		If Not oColumn Is Nothing Then
			Return IsColumnDouble(oColumn.DataType.FullName)
		Else

		End If
	End Function

#End Region

	''' <summary>
	''' Column variant of IsColumnNumeric. It checks the column's DataType.FullName against the list
	''' in the String overload.
	''' </summary>
	Public Shared Function IsColumnNumeric(ByVal oColumn As DataColumn) As Boolean
		If Not oColumn Is Nothing Then
			Return IsColumnNumeric(oColumn.DataType.FullName)
		Else

		End If
	End Function

	''' <summary>
	''' Shows a modal OK message box with an exclamation icon. It blocks until the user closes it,
	''' so it belongs on the UI thread.
	''' </summary>
	Public Shared Sub ShowNotImplemented(ByVal AppTitle As String, Optional ByVal NotImplementedText As String = "Diese Funktion ist noch nicht implementiert.")
		System.Windows.Forms.MessageBox.Show(NotImplementedText,
		 AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
	End Sub

#Region "Dictionary"

	''' <summary>
	''' Builds a two-column table with an Int32 "Key" and a String "Value", one row per entry, in
	''' the dictionary's enumeration order. An empty dictionary gives a table that has both columns
	''' and no rows.
	''' </summary>
	Public Shared Function DictionaryToDataTable(ByVal oDictionary As Dictionary(Of Integer, String)) As DataTable

		Dim tbl As New DataTable
		Dim row As DataRow

		With tbl
			.Columns.Add("Key", Type.GetType("System.Int32"))
			.Columns.Add("Value", Type.GetType("System.String"))
		End With

		For Each k As Integer In oDictionary.Keys

			row = tbl.NewRow
			With row
				.Item("Key") = k
				.Item("Value") = oDictionary.Item(k)
			End With

			tbl.Rows.Add(row)

		Next

		Return tbl

	End Function

	''' <summary>
	''' String-key variant. The only difference is that the "Key" column is typed as String.
	''' </summary>
	Public Shared Function DictionaryToDataTable(ByVal oDictionary As Dictionary(Of String, String)) As DataTable

		Dim tbl As New DataTable
		Dim row As DataRow

		With tbl
			.Columns.Add("Key", Type.GetType("System.String"))
			.Columns.Add("Value", Type.GetType("System.String"))
		End With

		For Each k As String In oDictionary.Keys

			row = tbl.NewRow
			With row
				.Item("Key") = k
				.Item("Value") = oDictionary.Item(k)
			End With

			tbl.Rows.Add(row)

		Next

		Return tbl

	End Function

#End Region

	''' <summary>
	''' Keeps the text up to and including the first occurrence of Sign, plus at most SignAfter
	''' characters after it. Example: ("12.34567", ".", 2) gives "12.34", and ("12.3", ".", 2) gives
	''' "12.3". Text without Sign is returned unchanged.
	''' </summary>
	Public Shared Function TextFromSubstingAfterSign(ByVal Text As String, ByVal Sign As String, ByVal SignAfter As Integer) As String

		Dim sBuilder As New System.Text.StringBuilder
		If Not Text.Contains(Sign) Then Return Text

		Dim SignPosition As Integer = Text.IndexOf(Sign)
		' SignPosition + 1 keeps one character at the sign's position, which is the whole sign
		' when Sign is a single character.
		sBuilder.Append(Text.Substring(0, SignPosition + 1))

		Dim s2 As String = Text.Substring(SignPosition + 1)
		' Cuts only when more characters follow than requested, so Substring never runs past the
		' end.
		If s2.Length > SignAfter Then
			sBuilder.Append(s2.Substring(0, SignAfter))
		Else
			sBuilder.Append(s2)
		End If

		Return sBuilder.ToString

	End Function

	''' <summary>
	''' Joins every digit in the text into one integer, ignoring all other characters. Example:
	''' "A12-b3" gives "123", which becomes 123. Returns -1 for Nothing, for text without digits,
	''' and for any conversion error.
	''' </summary>
	Public Shared Function NumberFromString(ByVal Text As String) As Integer

		Try
			If Text Is Nothing Then Return -1

			Dim sBuilder As New System.Text.StringBuilder
			' The pattern "[0-9]*" also produces empty matches between non-digits. Those add
			' nothing when appended, so only the digit runs matter.
			Dim oMatches As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(Text, "[0-9]*", System.Text.RegularExpressions.RegexOptions.None)

			For Each oMatch As System.Text.RegularExpressions.Match In oMatches
				sBuilder.Append(oMatch.Value)
			Next

			If sBuilder.ToString.Equals("") Then Return -1

			' A digit string too large for Integer makes CInt throw an overflow exception, which
			' the Catch turns into -1. A leading zero is dropped, so "007" gives 7.
			Return CInt(sBuilder.ToString)
		Catch ex As Exception
			Return -1
		End Try

	End Function

	''' <summary>
	''' Schribt in die Ereignisanzeige des Windows Events Viewers
	''' </summary>
	''' <param name="AppTitle"></param>
	''' <param name="Entry"></param>
	''' <param name="AppVersion"></param>
	''' <param name="EventType"></param>
	''' <param name="LogName"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function WriteToEventLog(ByVal AppTitle As String, ByVal Entry As String, Optional ByVal AppVersion As String = "",
	 Optional EventType As System.Diagnostics.EventLogEntryType = EventLogEntryType.Information, Optional LogName As String = "Application") As Boolean

		' Writes one entry under AppTitle as the event source. Returns True on success and False
		' on any exception.
		Dim oEventLog As New EventLog()

		Try
			' Registering a missing source normally needs administrative rights. If registration
			' fails, the Catch returns False and nothing is logged.
			If Not EventLog.SourceExists(AppTitle) Then
				EventLog.CreateEventSource(AppTitle, LogName)
			End If

			oEventLog.Source = AppTitle
			' A non-blank version is appended in parentheses. Example: "Started" with version
			' "2.1" is logged as "Started (Version: 2.1)".
			If AppVersion.Trim <> "" Then Entry = Entry & " (Version: " & AppVersion.Trim & ")"

			oEventLog.WriteEntry(Entry, EventType)

			Return True
		Catch ex As Exception
			' Kein Erfolg
			Return False
		End Try


	End Function

	''' <summary>
	''' Liefert einen Font als String der mittels "GetFontFromString" wieder als Font zurückgegeben werden kann!
	''' </summary>
	''' <param name="Font"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetStringFromFont(ByVal Font As Font) As String
		' Produces text such as "Font: Name=Arial, Size=11.25, Units=3, GdiCharSet=1,
		' GdiVerticalFont=0". Style flags are appended only when set, for example ", Bold=1".
		' Units is the GraphicsUnit enum's numeric value.
		Dim sBuilder As New System.Text.StringBuilder

		sBuilder.Append("Font: ")

		sBuilder.Append("Name=" & Font.Name & ", ")
		' The decimal comma is replaced with a point so the size reads the same under any culture.
		' For example, a German culture formats "11,25", which is written as "11.25". Without
		' this, the comma would split the size apart when the string is parsed back on commas.
		sBuilder.Append("Size=" & Font.Size.ToString.Replace(",", ".") & ", ")
		sBuilder.Append("Units=" & Font.Unit & ", ")
		sBuilder.Append("GdiCharSet=" & Font.GdiCharSet & ", ")
		sBuilder.Append("GdiVerticalFont=" & IIf(Font.GdiVerticalFont, "1", "0").ToString)

		If Font.Underline Then sBuilder.Append(", Underline=1")
		If Font.Bold Then sBuilder.Append(", Bold=1")
		If Font.Italic Then sBuilder.Append(", Italic=1")
		If Font.Strikeout Then sBuilder.Append(", Strikeout=1")

		Return sBuilder.ToString
	End Function

	''' <summary>
	''' Wandelt einen String von "GetStringFromFont" wieder in einen Font um
	''' </summary>
	''' <param name="FontString"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetFontFromString(ByVal FontString As String) As Font

		' Any property missing from the string keeps the default set below, so an empty string
		' yields 12-pixel Arial with regular style.
		Dim sTeile() As String

		'Standardwerte für die Eigenschaften
		Dim FontName As String = "Arial"
		Dim FontSize As Single = 12.0
		Dim oFontStyle As FontStyle = FontStyle.Regular
		Dim FontGraphicsUnit As System.Drawing.GraphicsUnit = System.Drawing.GraphicsUnit.Pixel
		Dim FontGdiCharSet As Byte = 1
		Dim FontGdiVerticalFont As Boolean = False
		'Style
		Dim FontBold As Boolean = False
		Dim FontUnderline As Boolean = False
		Dim FontItalic As Boolean = False
		Dim FontStrikeout As Boolean = False

		'Font: Name=Microsoft Sans Serif, Size=11, Units=3, GdiCharSet=1, GdiVerticalFont=0

		FontString = FontString.Replace("[Font: ", "")
		' The prefix and brackets are removed so that only comma-separated "key=value" pairs
		' remain. This accepts both "Font: ..." and "[Font: ...]".
		FontString = FontString.Replace("Font: ", "")
		FontString = FontString.Replace("]", "")

		sTeile = FontString.Split(",")

		For Each p As String In sTeile

			Dim qTeile() As String = p.Split("=")

			' Parts without "=" are skipped instead of failing.
			If qTeile.Length < 2 Then Continue For

			Select Case qTeile(0).Trim.ToLower
				Case "name" : FontName = qTeile(1).Trim
				' Size was written with a point. It is parsed with the invariant culture, so
				' the conversion to Single does not depend on the current culture. Example:
				' "11.25" is read as 11.25 under any culture.
				Case "size" : FontSize = Single.Parse(qTeile(1).Trim, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
				' The text is converted implicitly, so "3" becomes GraphicsUnit value 3. Text that
				' is not a number throws here, and the exception is not caught.
				Case "units" : FontGraphicsUnit = qTeile(1).Trim
				Case "gdicharset" : FontGdiCharSet = qTeile(1).Trim
				' Implicit string-to-Boolean conversion treats "1" as True and "0" as False, which
				' matches the flags written by GetStringFromFont.
				Case "gdiverticalfont" : FontGdiVerticalFont = qTeile(1).Trim
				Case "underline" : FontUnderline = qTeile(1).Trim
				Case "bold" : FontBold = qTeile(1).Trim
				Case "italic" : FontItalic = qTeile(1).Trim
				Case "strikeout" : FontStrikeout = qTeile(1).Trim
			End Select
		Next

		' The style flags are combined with Or, so bold and italic together give Bold Or Italic.
		If FontBold Then
			oFontStyle = oFontStyle Or FontStyle.Bold
		End If

		If FontItalic Then
			oFontStyle = oFontStyle Or FontStyle.Italic
		End If

		If FontUnderline Then
			oFontStyle = oFontStyle Or FontStyle.Underline
		End If

		If FontStrikeout Then
			oFontStyle = oFontStyle Or FontStyle.Strikeout
		End If

		Return (New System.Drawing.Font(FontName, FontSize, oFontStyle, FontGraphicsUnit, FontGdiCharSet, FontGdiVerticalFont))

	End Function

	''' <summary>
	''' Schreibt in eine Log-Datei in
	''' C:\Users\Public\melrevik GmbH\
	''' </summary>
	''' <param name="LogText"></param>
	''' <remarks></remarks>
	Public Shared Sub AddLog(ByVal AppTitle As String, ByVal LogFileTitle As String, ByVal LogText As String, Optional ByVal Description As String = "")

		' Builds %PUBLIC%\<fixed folder>\AppTitle\Logs one level at a time. Each level is created
		' if it is missing, and the sub returns without writing if a level still does not exist
		' afterwards.
		Dim sFilePath As String = System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH"
		Dim sLogFile As String = ""
		Dim oTextEntries As New System.Text.StringBuilder

		If Not IO.Directory.Exists(sFilePath) Then
			IO.Directory.CreateDirectory(sFilePath)
		End If

		If Not IO.Directory.Exists(sFilePath) Then Exit Sub

		sFilePath &= "\" & AppTitle

		If Not IO.Directory.Exists(sFilePath) Then
			IO.Directory.CreateDirectory(sFilePath)
		End If

		If Not IO.Directory.Exists(sFilePath) Then Exit Sub

		sFilePath &= "\Logs"

		If Not IO.Directory.Exists(sFilePath) Then
			IO.Directory.CreateDirectory(sFilePath)
		End If

		If Not IO.Directory.Exists(sFilePath) Then Exit Sub

		' One file per day and per title, named "yyyy-MM-dd_" followed by LogFileTitle and ".txt",
		' so entries for each day go into a separate file.
		sLogFile = sFilePath &
		 "\" &
		 Format(Now, "yyyy-MM-dd") &
		 "_" & LogFileTitle & ".txt"

		' Each entry is one line: a timestamp to the millisecond, the trimmed text, an optional ",
		' description", and then CRLF.
		oTextEntries.Append(Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & ": ")
		oTextEntries.Append(LogText.Trim)
		If Description.Trim <> "" Then oTextEntries.Append(", " & Description.Trim)
		oTextEntries.Append(ChrW(13) & ChrW(10))

		' Both branches write the same UTF-8 bytes without a byte-order mark. Append adds to the
		' end of an existing file, and OpenOrCreate starts a new file at offset zero.
		If IO.File.Exists(sLogFile) Then
			Dim oFs As New IO.FileStream(sLogFile, IO.FileMode.Append)
			Dim data As Byte() = New System.Text.UTF8Encoding().GetBytes(oTextEntries.ToString)
			oFs.Write(data, 0, data.Length)
			oFs.Close()
		Else
			Dim oFs As New IO.FileStream(sLogFile, IO.FileMode.OpenOrCreate)
			Dim data As Byte() = New System.Text.UTF8Encoding().GetBytes(oTextEntries.ToString)
			oFs.Write(data, 0, data.Length)
			oFs.Close()
		End If


	End Sub

	''' <summary>
	''' Schreibt in eine Log-Datei in
	''' C:\Users\Public\melrevik GmbH\
	''' </summary>
	''' <param name="AppTitle"></param>
	''' <param name="Source"></param>
	''' <param name="LogText"></param>
	''' <param name="Description"></param>
	''' <remarks></remarks>
	Public Shared Sub AddApplicationLog(ByVal AppTitle As String, ByVal Source As String, ByVal LogText As String, Optional ByVal Description As String = "")

		' Uses the same folder chain as AddLog. All sources of one application share a single
		' daily file, and the Source value at the start of each line tells the entries apart.
		Dim sFilePath As String = System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\melrevik GmbH"
		Dim sLogFile As String = ""
		Dim oTextEntries As New System.Text.StringBuilder

		If Not IO.Directory.Exists(sFilePath) Then
			IO.Directory.CreateDirectory(sFilePath)
		End If

		If Not IO.Directory.Exists(sFilePath) Then Exit Sub

		sFilePath &= "\" & AppTitle

		If Not IO.Directory.Exists(sFilePath) Then
			IO.Directory.CreateDirectory(sFilePath)
		End If

		If Not IO.Directory.Exists(sFilePath) Then Exit Sub

		sFilePath &= "\Logs"

		If Not IO.Directory.Exists(sFilePath) Then
			IO.Directory.CreateDirectory(sFilePath)
		End If

		If Not IO.Directory.Exists(sFilePath) Then Exit Sub

		' The file name is fixed as "yyyy-MM-dd_ApplicationLog.txt", so one file per day collects
		' every source.
		sLogFile = sFilePath &
		 "\" &
		 Format(Now, "yyyy-MM-dd") &
		 "_ApplicationLog.txt"

		oTextEntries.Append(Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & ": ")
		oTextEntries.Append(Source.Trim & ": ")
		oTextEntries.Append(LogText.Trim)
		If Description.Trim <> "" Then oTextEntries.Append(", " & Description.Trim)
		oTextEntries.Append(ChrW(13) & ChrW(10))

		If IO.File.Exists(sLogFile) Then
			Dim oFs As New IO.FileStream(sLogFile, IO.FileMode.Append)
			Dim data As Byte() = New System.Text.UTF8Encoding().GetBytes(oTextEntries.ToString)
			oFs.Write(data, 0, data.Length)
			oFs.Close()
		Else
			Dim oFs As New IO.FileStream(sLogFile, IO.FileMode.OpenOrCreate)
			Dim data As Byte() = New System.Text.UTF8Encoding().GetBytes(oTextEntries.ToString)
			oFs.Write(data, 0, data.Length)
			oFs.Close()
		End If


	End Sub

	''' <summary>
	''' Appends one line, "dd.MM.yyyy HH:mm:ss: " followed by the text and CRLF, to the given file,
	''' creating the file if needed. Returns False without writing when the line or the path is
	''' blank. File errors are not caught and reach the caller.
	''' </summary>
	Public Shared Function WriteLogLineToFile(ByVal File As String, ByVal Line As String) As Boolean
		If Line.Trim = "" Then Return False
		If File.Trim = "" Then Return False

		If System.IO.File.Exists(File) Then
			Dim oFs As New IO.FileStream(File, IO.FileMode.Append)
			Dim data As Byte() = New System.Text.UTF8Encoding().GetBytes(Now.ToString("dd.MM.yyyy HH:mm:ss: ") & Line & ChrW(13) & ChrW(10))
			oFs.Write(data, 0, data.Length)
			oFs.Close()
		Else
			Dim oFs As New IO.FileStream(File, IO.FileMode.OpenOrCreate)
			Dim data As Byte() = New System.Text.UTF8Encoding().GetBytes(Now.ToString("dd.MM.yyyy HH:mm:ss: ") & Line & ChrW(13) & ChrW(10))
			oFs.Write(data, 0, data.Length)
			oFs.Close()
		End If

		Return True
	End Function

#Region "Bundesland"

	''' <summary>
	''' Returns the image resource for each listed enum value, and Nothing for any other value.
	''' Callers must handle a missing image.
	''' </summary>
	Public Shared Function GetBundeslandWappen(ByVal Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As Image

		Select Case Bundesland
			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Baden_Wuerttemberg
				Return My.Resources._20001

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bayern
				Return My.Resources._20002

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Berlin
				Return My.Resources._20017

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Brandenburg
				Return My.Resources._20003

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bremen
				Return My.Resources._20004

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
				Return My.Resources._20016

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Hamburg
				Return My.Resources._20005

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Hessen
				Return My.Resources._20006

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern
				Return My.Resources._20007

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Niedersachsen
				Return My.Resources._20008

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Nordrhein_Westfalen
				Return My.Resources._20009

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Rheinland_Pfalz
				Return My.Resources._20010

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Saarland
				Return My.Resources._20011

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen
				Return My.Resources._20012

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen_Anhalt
				Return My.Resources._20013

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Schleswig_Holstein
				Return My.Resources._20014

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Thüringen
				Return My.Resources._20015

			Case Else
				Return Nothing

		End Select

	End Function

	''' <summary>
	''' Lower-case ASCII form of each name, with "ue" in place of "ü" and hyphens between parts, for
	''' example "thueringen". Unlisted values return "".
	''' </summary>
	Public Shared Function GetBundeslandNameAscii(ByVal Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As String

		Select Case Bundesland
			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Baden_Wuerttemberg
				Return "baden-wuerttemberg"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bayern
				Return "bayern"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Berlin
				Return "berlin"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Brandenburg
				Return "brandenburg"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bremen
				Return "bremen"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
				Return "deutschland"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Hamburg
				Return "hamburg"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Hessen
				Return "hessen"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern
				Return "mecklenburg-vorpommern"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Niedersachsen
				Return "niedersachsen"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Nordrhein_Westfalen
				Return "nordrhein-westfalen"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Rheinland_Pfalz
				Return "rheinland-pfalz"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Saarland
				Return "saarland"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen
				Return "sachsen"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen_Anhalt
				Return "sachsen-anhalt"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Schleswig_Holstein
				Return "schleswig-holstein"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Thüringen
				Return "thueringen"

			Case Else
				Return ""

		End Select

	End Function

	''' <summary>
	''' Display name with umlauts and hyphens, for example "Baden-Württemberg". Unlisted values
	''' return "".
	''' </summary>
	Public Shared Function GetBundeslandName(ByVal Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As String

		Select Case Bundesland
			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Baden_Wuerttemberg
				Return "Baden-Württemberg"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bayern
				Return "Bayern"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Berlin
				Return "Berlin"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Brandenburg
				Return "Brandenburg"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bremen
				Return "Bremen"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
				Return "Deutschland"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Hamburg
				Return "Hamburg"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Hessen
				Return "Hessen"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Mecklenburg_Vorpommern
				Return "Mecklenburg-Vorpommern"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Niedersachsen
				Return "Niedersachsen"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Nordrhein_Westfalen
				Return "Nordrhein-Westfalen"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Rheinland_Pfalz
				Return "Rheinland-Pfalz"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Saarland
				Return "Saarland"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen
				Return "Sachsen"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen_Anhalt
				Return "Sachsen-Anhalt"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Schleswig_Holstein
				Return "Schleswig-Holstein"

			Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Thüringen
				Return "Thüringen"

			Case Else
				Return ""

		End Select

	End Function

#End Region

End Class
End Namespace
