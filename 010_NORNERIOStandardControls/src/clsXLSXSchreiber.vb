Option Explicit On

Imports System.IO.Compression
Imports System.Text
Imports System.Xml
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet

''' <summary>
''' Schreibt <b>xlsx</b>-Dateien (Excel) zeilenweise als Strom, ohne die kompletten Daten im Speicher zu halten.
''' </summary>
''' <remarks>
''' <para>
''' Eine neue Mappe wird mit <see cref="Neu"/> angelegt, an eine vorhandene Mappe wird mit <see cref="Anhaengen"/>
''' angefügt. Tabellenblätter werden mit <see cref="BlattBeginnen"/> begonnen und mit <see cref="BlattBeenden"/>
''' beendet, die Zeilen dazwischen mit <see cref="ZeileSchreiben(Integer, IList(Of String), IList(Of Boolean))"/>
''' geschrieben. <see cref="Abschliessen"/> schreibt die gemeinsamen Texte und die Verwaltungsteile der Datei.
''' </para>
''' <para>
''' Texte in Zellen werden über <see cref="TextNummer"/> als gemeinsame Texte geführt. Sie werden im Speicher
''' gesammelt und erst beim Abschließen geschrieben.
''' </para>
''' <para>
''' Die Klasse beachtet die Begrenzungen von Excel, die über die Konstanten <see cref="MaxZeichen"/>,
''' <see cref="MaxBlattname"/>, <see cref="MaxZeilen"/> und <see cref="MaxSpalten"/> bekannt sind.
''' </para>
''' </remarks>
Public Class clsXLSXSchreiber
    Implements IDisposable

    Private Const cNsBeziehungen As String =
         "http://schemas.openxmlformats.org/package/2006/relationships"
    Private Const cNsTypen As String = "http://schemas.openxmlformats.org/package/2006/content-types"
    Private Const cTypBlatt As String = "application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml"
    ''' <summary>
    ''' Anzahl Excel-Zeilen je Tabellenblatt
    ''' </summary>
    Public Const MaxZeilen As Integer = 1048576
    ''' <summary>
    ''' Anzahl Excel-Spalten je Tabellenblatt
    ''' </summary>
    Public Const MaxSpalten As Integer = 16_384
    ''' <summary>
    ''' Anzahl Excel-Zeichen je Zelle
    ''' </summary>
    Public Const MaxZeichen As Integer = 32767
    ''' <summary>
    ''' Anzahl Excel-Zeichen im Namen eines Tabellenblattes
    ''' </summary>
    Public Const MaxBlattname As Integer = 31

    ''' <summary>
    ''' Zieldatei und ob eine neue Mappe entsteht
    ''' </summary>
    Private ReadOnly _Datei As String, _Neu As Boolean
    ''' <summary>
    ''' Datei-Ausgabestrom einer neuen Mappe
    ''' </summary>
    Private _Strom As IO.FileStream
    ''' <summary>
    ''' Zip-Paket einer neuen Mappe
    ''' </summary>
    Private _Zip As ZipArchive
    ''' <summary>
    ''' Zip-Eintrag des aktuellen Tabellenblattes einer neuen Mappe
    ''' </summary>
    Private _Eintrag As IO.Stream
    ''' <summary>
    ''' Arbeitskopie und geöffnetes Dokument beim Anhängen
    ''' </summary>
    Private _Kopie As String = "",
            _Dokument As SpreadsheetDocument
    ''' <summary>
    ''' Schreiber für das aktuelle Tabellenblatt
    ''' </summary>
    Private _Writer As OpenXmlWriter
    ''' <summary>
    ''' Zähler der Zeilen im aktuellen Tabellenblatt
    ''' </summary>
    Private _Zeilen As Integer = 0
    ''' <summary>
    ''' Name und Pfad der Tabellenblätter einer neuen Mappe
    ''' </summary>
    Private ReadOnly _Blaetter As New List(Of KeyValuePair(Of String, String))
    ''' <summary>
    ''' Vergebene Blattnamen, um auf Namensgleichheiten zu prüfen
    ''' </summary>
    Private ReadOnly _Blattnamen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Texte und Index, zur Wiederverwendung bereits geschriebener Texte
    ''' </summary>
    Private ReadOnly _Nummern As New Dictionary(Of String, Integer)(StringComparer.Ordinal),
                     _AlteEintraege As New List(Of String),
                     _NeueTexte As New List(Of String)
    ''' <summary>
    ''' Verweiszähler der Zellen auf gemeinsame Texte
    ''' </summary>
    Private _VerweiseAlt As Long = 0, _VerweiseAltBekannt As Boolean = True, _Verweise As Long = 0
    ''' <summary>
    ''' Gekürzte Zellen und umbenannte Blätter, sammelt Rückmeldungen
    ''' </summary>
    Private _Gekuerzt As Integer = 0
    Private ReadOnly _Umbenannt As New List(Of String)
    ''' <summary>
    ''' Ist alles geschrieben?
    ''' </summary>
    Private _Abgeschlossen As Boolean = False
    ''' <summary>
    ''' Bereits berechnete Spaltenbuchstaben
    ''' </summary>
    Private Shared ReadOnly _Spaltenbuchstaben As New List(Of String)

#Region " 1. Start "
    ''' <summary>
    ''' Instances are created only through Neu or Anhaengen, which set up the matching output.
    ''' </summary>
    Private Sub New(Datei As String, neu As Boolean)
        _Datei = Datei
        _Neu = neu
    End Sub
    Public Shared Function Neu(Datei As String) As clsXLSXSchreiber
        Dim oSchreiber As New clsXLSXSchreiber(Datei, True)

        Try
            oSchreiber._Strom = New IO.FileStream(Datei, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            ' leaveOpen keeps the file stream owned by this class, so the archive and the
            ' stream are closed separately and in order.
            oSchreiber._Zip = New ZipArchive(oSchreiber._Strom, ZipArchiveMode.Create, leaveOpen:=True)
        Catch
            ' On failure the partly created file is removed by Dispose before rethrowing.
            oSchreiber.Dispose()
            Throw
        End Try

        Neu = oSchreiber
    End Function
    Public Shared Function Anhaengen(Datei As String) As clsXLSXSchreiber
        Dim oSchreiber As New clsXLSXSchreiber(Datei, False)

        Try
            oSchreiber._Kopie = IO.Path.Combine(IO.Path.GetDirectoryName(IO.Path.GetFullPath(Datei)),
                                                "~" & Guid.NewGuid().ToString("N") & ".xlsx")
            ' All changes go to a copy. The original file is overwritten only at the end of a
            ' successful Abschliessen. Dispose without Abschliessen deletes the copy and
            ' leaves the original unchanged.
            IO.File.Copy(Datei, oSchreiber._Kopie)

            oSchreiber._Dokument = SpreadsheetDocument.Open(oSchreiber._Kopie, isEditable:=True)

            Dim oWorkbookPart As WorkbookPart = oSchreiber._Dokument.WorkbookPart
            ' Missing workbook structures are created so that BlattBeginnen can always append
            ' to Sheets.
            If oWorkbookPart Is Nothing Then oWorkbookPart = oSchreiber._Dokument.AddWorkbookPart()
            If oWorkbookPart.Workbook Is Nothing Then oWorkbookPart.Workbook = New Workbook
            If oWorkbookPart.Workbook.Sheets Is Nothing Then oWorkbookPart.Workbook.Sheets = New Sheets

            oSchreiber.VorhandeneTexteLaden(oWorkbookPart)
        Catch
            ' On failure Dispose deletes the working copy, and the original file is not
            ' touched.
            oSchreiber.Dispose()
            Throw
        End Try

        Anhaengen = oSchreiber
    End Function
    ''' <summary>
    ''' Merkt sich schon vorhandene Texte und ihre Indexnummer zur Wiederverwendung
    ''' </summary>
    Private Sub VorhandeneTexteLaden(oWorkbookPart As WorkbookPart)
        Dim oTextePart As SharedStringTablePart = oWorkbookPart.SharedStringTablePart,
            oElement As OpenXmlElement

        If oTextePart Is Nothing Then Exit Sub

        Using oReader As OpenXmlReader = OpenXmlReader.Create(oTextePart)
            ' The count is treated as unknown until a parseable "count" attribute is found. If
            ' it is missing or unreadable, the count attribute is omitted when writing.
            _VerweiseAltBekannt = False
            Do While oReader.Read
                If Not oReader.IsStartElement Then
                    'EndElement

                ElseIf oReader.ElementType Is GetType(SharedStringTable) Then
                    For Each oAttribut As OpenXmlAttribute In oReader.Attributes
                        If oAttribut.LocalName = "count" Then _VerweiseAltBekannt = Long.TryParse(oAttribut.Value, _VerweiseAlt)
                    Next
                ElseIf oReader.ElementType Is GetType(SharedStringItem) Then
                    oElement = oReader.LoadCurrentElement
                    Dim Index As Integer = _AlteEintraege.Count
                    _AlteEintraege.Add(oElement.OuterXml)
                    ' Only items holding a single plain <t> are offered for reuse. Rich-text
                    ' items are kept by position but never matched. With duplicate texts, the
                    ' first index wins.
                    If oElement.ChildElements.Count = 1 AndAlso TypeOf oElement.FirstChild Is Spreadsheet.Text Then
                        Dim Text As String = oElement.FirstChild.InnerText
                        If Not _Nummern.ContainsKey(Text) Then _Nummern.Add(Text, Index)
                    End If

                End If
            Loop
        End Using
    End Sub
    ''' <summary>
    ''' Gekürzte Zellen
    ''' </summary>
    Public ReadOnly Property GekuerzteZellen As Integer
        Get
            Return _Gekuerzt
        End Get
    End Property
    ''' <summary>
    ''' Umbenannte Blätter
    ''' </summary>
    Public ReadOnly Property GeaenderteBlattnamen As IReadOnlyList(Of String)
        Get
            Return _Umbenannt
        End Get
    End Property
    ''' <summary>
    ''' Erklärender Text zu den Anpassungen, die dieser Schreiber an den Daten vornehmen musste.
    ''' </summary>
    Public ReadOnly Property AnpassungenText As String
        Get
            ' An empty string means nothing was adjusted.
            If _Gekuerzt = 0 AndAlso _Umbenannt.Count = 0 Then Return ""
            Dim oText As New StringBuilder
            oText.AppendLine("In der Excel-Datei wurde angepasst, was Excel sonst nicht öffnen würde:")
            If _Gekuerzt = 1 Then
                oText.AppendLine().Append("- 1 Zelle war länger als 32.767 Zeichen und wurde gekürzt.")
            ElseIf _Gekuerzt > 1 Then
                oText.AppendLine().Append("- " & _Gekuerzt.ToString("N0") & " Zellen waren länger als 32.767 Zeichen und wurden gekürzt.")
            End If
            For Each zUmbenannt As String In _Umbenannt
                oText.AppendLine().Append("- Tabellenblatt " & zUmbenannt)
            Next
            If _Umbenannt.Count > 0 Then oText.AppendLine().AppendLine().Append("Blattnamen dürfen höchstens 31 Zeichen haben, keines von : \ / ? * [ ] enthalten und müssen eindeutig sein.")
            Return oText.ToString
        End Get
    End Property
#End Region

#Region " 2. Tabellenblatt bzw. Excel-Worksheet beginnen "
    ''' <summary>
    ''' Beendet ein ggf. schon geöffnetes Tabellenblatt, richtet das neue Blatt ein
    ''' und gibt den tatsächlichen Blattnamen zurück.
    ''' </summary>
    ''' <param name="Name">gewünschter Name des neuen Tabellenblattes bzw. Excel-Worksheets</param>
    ''' <returns>tatsächlicher Name des Tabellenblattes bzw. Excel-Worksheets</returns>
    Public Function BlattBeginnen(Name As String) As String
        ' Starting a sheet always closes the previous one first. Only one sheet is written at
        ' a time.
        If _Writer IsNot Nothing Then BlattBeenden()

        'Die Excel-Begrenzungen beachten
        Dim Blattname As String = clsXLSXSchreiber.Blattname(Name),
            Nummer As Integer,
            Erweiterung As String, Neu As String

        ' Names are compared case-insensitively through the HashSet comparer, matching how
        ' Excel treats sheet names.
        If _Blattnamen.Contains(Blattname) Then
            'freien Namen mit Nummer suchen
            Nummer = 2
            Do
                Erweiterung = " (" & Nummer.ToString & ")"
                ' The base name is shortened so that name plus suffix fits 31 characters.
                ' Example: a 31-character name with " (2)" (4 characters) keeps 27 characters
                ' of the base.
                Neu = Kuerzen(Blattname, clsXLSXSchreiber.MaxBlattname - Erweiterung.Length) & Erweiterung
                Nummer += 1
            Loop While _Blattnamen.Contains(Neu)
            Blattname = Neu
        End If
        ' The recorded rename compares against the name as requested, so character
        ' replacement, shortening and numbering all appear in AnpassungenText.
        If Blattname <> Name Then _Umbenannt.Add("„" & Name & ChrW(&H201C) & " heißt „" & Blattname & ChrW(&H201C) & ".")

        'Blattnamenliste fortschreiben
        _Blattnamen.Add(Blattname)
        'Zeilenzähler für das neue Blatt nullen
        _Zeilen = 0

        If _Neu Then
            ' Sheets are numbered 1..n in creation order. This path must match the
            ' relationship target and the content-type override written in
            ' NeueMappeAbschliessen.
            Dim Pfad As String = "worksheets/sheet" & (_Blaetter.Count + 1).ToString & ".xml"

            'Blatt für xl/_rels/workbook.xml.rels merken
            _Blaetter.Add(New KeyValuePair(Of String, String)(Blattname, Pfad))

            'Blatteintrag anlegen und Schreiben vorbereiten
            _Eintrag = _Zip.CreateEntry("xl/" & Pfad, CompressionLevel.Optimal).Open
            _Writer = OpenXmlWriter.Create(_Eintrag)

        Else
            'gleichnamige vorhandene Worksheets löschen
            Dim oWorkbookPart As WorkbookPart = _Dokument.WorkbookPart, oSheets As Sheets = oWorkbookPart.Workbook.Sheets
            ' ToList takes a snapshot, because the matching sheets are removed while
            ' iterating. Existing sheets with the same name, ignoring case, are replaced along
            ' with their parts.
            For Each oSheet As Sheet In oSheets.Elements(Of Sheet).Where(Function(s) String.Equals(s.Name?.Value, Blattname, StringComparison.OrdinalIgnoreCase)).ToList
                Dim Id As String = oSheet.Id?.Value
                oSheet.Remove()
                If Id Is Nothing Then Continue For
                Dim Part As OpenXmlPart = oWorkbookPart.GetPartById(Id)
                If Part IsNot Nothing Then oWorkbookPart.DeletePart(Part)
            Next

            ' The part is added first so that GetIdOfPart can return its relationship id for
            ' the new Sheet entry.
            Dim oWorksheetPart As WorksheetPart = oWorkbookPart.AddNewPart(Of WorksheetPart)()
            Dim nId As UInteger = 1
            ' SheetId must be unique in the workbook, so it is set to one above the highest
            ' remaining id, or 1 if no sheets remain.
            If oSheets.Elements(Of Sheet).Any Then nId = oSheets.Elements(Of Sheet).Max(Function(s) s.SheetId.Value) + 1UI
            oSheets.Append(New Sheet() With {.Id = oWorkbookPart.GetIdOfPart(oWorksheetPart), .SheetId = nId, .Name = Blattname})

            _Writer = OpenXmlWriter.Create(oWorksheetPart)
        End If

        ' BlattBeenden closes exactly these two elements, SheetData and Worksheet, in reverse
        ' order.
        _Writer.WriteStartDocument()

        _Writer.WriteStartElement(New Worksheet())
        _Writer.WriteStartElement(New SheetData())

        BlattBeginnen = Blattname
    End Function
#End Region

#Region " 4. Tabellenblatt bzw. Excel-Worksheet beenden "
    ''' <summary>
    ''' Schließt das aktive Tabellenblatt.
    ''' </summary>
    Public Sub BlattBeenden()
        ' If no sheet is open, this does nothing, so Abschliessen can call it unconditionally.
        If _Writer Is Nothing Then Exit Sub

        'Blattdaten schließen
        _Writer.WriteEndElement()
        'Worksheet schließen
        _Writer.WriteEndElement()
        'Schreiber schließen
        _Writer.Close()
        _Writer.Dispose()
        _Writer = Nothing

        ' In ZipArchive create mode only one entry can be open at a time. The sheet entry must
        ' be closed before any other entry is created.
        If _Eintrag IsNot Nothing Then
            _Eintrag.Dispose()
            _Eintrag = Nothing
        End If
    End Sub
#End Region

#Region " 5. Zeilen und Texte schreiben "
    ''' <summary>
    ''' Ermittelt die Index-Nummer zu einem Text. Bei einem neuen Text wird die Nummer vergeben.
    ''' </summary>
    ''' <param name="Text">Text, der indexiert werden soll </param>
    ''' <returns>Zugehörige Index-Nummer zum Schreiben</returns>
    Public Function TextNummer(Text As String) As Integer
        Dim Kopie As String = Text
        If Kopie Is Nothing Then Kopie = ""

        If Kopie.Length > MaxZeichen Then
            'hoffentlich selten
            Kopie = Kuerzen(Kopie, MaxZeichen)
            _Gekuerzt += 1
        End If

        _Verweise += 1
        ' The reference counter rises before the lookup, so reused texts count too. It feeds
        ' the sst "count" attribute, which counts every cell reference, not distinct texts.
        If _Nummern.TryGetValue(Kopie, TextNummer) Then Exit Function

        ' Old entries keep their positions, so new texts are numbered after them. Example: 5
        ' loaded entries and 2 new texts give the next new text index 7.
        TextNummer = _AlteEintraege.Count + _NeueTexte.Count
        _NeueTexte.Add(Kopie)
        _Nummern.Add(Kopie, TextNummer)
    End Function
    ''' <summary>
    ''' Eine kurze Hilfe: Rechnet einen Text in eine Zelle um.
    ''' </summary>
    ''' <param name="Text">Der Text, der in der Zelle eines Tabellenblattes steht.</param>
    ''' <returns>Fertige Zelle mit Texttyp und Index zum Text.</returns>
    Public Function TextZelle(Text As String) As Cell
        Dim Zelle As New Cell

        Zelle.DataType = CellValues.SharedString
        ' Invariant culture keeps the index digits free of culture-specific formatting.
        Zelle.CellValue = New CellValue(TextNummer(Text).ToString(Globalization.CultureInfo.InvariantCulture))

        Return Zelle
    End Function
    ''' <summary>
    ''' Schreibt eine fertige Zeile durch.
    ''' </summary>
    ''' <param name="Zeile"></param>
    Public Sub ZeileSchreiben(Zeile As Row)
        ' The row is written unchanged. Its r attributes and cells are the caller's
        ' responsibility.
        ZeileZaehlen()
        _Writer.WriteElement(Zeile)
    End Sub
    ''' <summary>
    ''' Schreibt eine Folge von Texten in eine Excel-Zeile.
    ''' </summary>
    ''' <param name="Zeilennummer">Nummer der Excel-Zeile</param>
    ''' <param name="Texte">Texte in den Spalten</param>
    Public Sub ZeileSchreiben(Zeilennummer As Integer, Texte As IList(Of String))
        ZeileSchreiben(Zeilennummer, Texte, Nothing)
    End Sub
    ''' <summary>
    ''' Schreibt eine Folge von Texten oder Zahlen in eine Excel-Zeile.
    ''' </summary>
    ''' <param name="Zeilennummer">Nummer der Excel-Zeile</param>
    ''' <param name="Texte">Texte in den Spalten</param>
    ''' <param name="Zahlen">Kennzeichnet die Zellen als Zahl oder nicht.
    ''' Gehört zu einem Eintrag mit derselben Position in <paramref name="Texte"/>, es muss also dieselbe Anzahl
    ''' haben. Leere Werte werden als Text geschrieben.</param>
    Public Sub ZeileSchreiben(Zeilennummer As Integer, Texte As IList(Of String), Zahlen As IList(Of Boolean))
        ' The column limit is checked before the row is counted, so a rejected row does not
        ' count toward MaxZeilen.
        If Texte.Count > MaxSpalten Then Throw New InvalidOperationException("Excel kennt höchstens " & MaxSpalten.ToString("N0") & " Spalten.")

        ZeileZaehlen()

        Dim ZeilenText As String = Zeilennummer.ToString(Globalization.CultureInfo.InvariantCulture)
        '<row r="Zeilennummer">
        _Writer.WriteStartElement(New Row, {New OpenXmlAttribute("r", Nothing, ZeilenText)})

        For Man As Integer = 0 To Texte.Count - 1
            Dim Bezug As String = Spaltenbuchstaben(Man) & ZeilenText

            ' Number cells are written as the text given, without a type attribute. The text
            ' must already be a valid invariant-culture number. Empty values go through the
            ' shared text branch. Zahlen needs at least as many entries as Texte.
            If Zahlen IsNot Nothing AndAlso Zahlen(Man) AndAlso Not String.IsNullOrEmpty(Texte(Man)) Then
                '<c r="A11">
                _Writer.WriteStartElement(New Cell, {New OpenXmlAttribute("r", Nothing, Bezug)})
                '<v>{Wert}</v>
                _Writer.WriteElement(New CellValue(Texte(Man)))

            Else
                '<c r="A11" t="s">
                _Writer.WriteStartElement(New Cell,
                                      {New OpenXmlAttribute("r", Nothing, Bezug),
                                       New OpenXmlAttribute("t", Nothing, "s")})
                '<v>{Index}</v>
                _Writer.WriteElement(New CellValue(TextNummer(Texte(Man)).ToString(Globalization.CultureInfo.InvariantCulture)))

            End If

            '</c>
            _Writer.WriteEndElement()
        Next

        '</row>
        _Writer.WriteEndElement()
    End Sub
    Private Sub ZeileZaehlen()
        If _Writer Is Nothing Then Throw New InvalidOperationException("Es ist kein Tabellenblatt begonnen.")
        _Zeilen += 1
        ' This counts the rows written, not the row numbers passed in. Zeilennummer itself is
        ' not checked against MaxZeilen.
        If _Zeilen > MaxZeilen Then Throw New InvalidOperationException("Excel kennt höchstens " & MaxZeilen.ToString("N0") & " Zeilen je Tabellenblatt.")
    End Sub
    ''' <summary>
    ''' Ermittelt die Spaltenbuchstaben zu einem Spaltenindex (ab 0).
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    Public Shared Function Spaltenbuchstaben(Index As Integer) As String
        ' The cache is shared by all instances, so extending it is locked.
        SyncLock _Spaltenbuchstaben
            While _Spaltenbuchstaben.Count <= Index
                Dim Buchstaben As String = ""
                Dim Zahl As Integer = _Spaltenbuchstaben.Count + 1
                Do While Zahl > 0
                    ' This is base 26 without a zero digit. Index 0 gives "A", index 26 gives
                    ' "AA", index 701 gives "ZZ".
                    Buchstaben = ChrW(65 + (Zahl - 1) Mod 26) & Buchstaben
                    Zahl = (Zahl - 1) \ 26
                Loop
                _Spaltenbuchstaben.Add(Buchstaben)
            End While
            Return _Spaltenbuchstaben(Index)
        End SyncLock
    End Function
#End Region

#Region " 6. Schreiber beenden "
    ''' <summary>
    ''' Schließt das letzte Tabellenblatt und schreibt alle Texte
    ''' </summary>
    Public Sub Abschliessen()
        ' Repeated calls do nothing. Setting the flag also makes a later Dispose skip deleting
        ' the finished file.
        If _Abgeschlossen Then Exit Sub

        ' The open sheet entry must be closed before the closing parts are added to the zip.
        BlattBeenden()

        If _Neu Then NeueMappeAbschliessen() Else VorhandeneMappeAbschliessen()

        _Abgeschlossen = True
    End Sub
    Private Sub NeueMappeAbschliessen()
        Using oStream As IO.Stream = _Zip.CreateEntry("xl/sharedStrings.xml", CompressionLevel.Optimal).Open
            Using oWriter As OpenXmlWriter = OpenXmlWriter.Create(oStream)
                TexteSchreiben(oWriter)
            End Using
        End Using

        Using oStream As IO.Stream = _Zip.CreateEntry("xl/styles.xml", CompressionLevel.Optimal).Open
            Dim oStyles As Stylesheet = KleinstesStylesheet()
            oStyles.Save(oStream)
        End Using

        Dim oSheets As New Sheets
        For Sachtenblatt As Integer = 0 To _Blaetter.Count - 1
            ' Ids rId1..rIdn must match xl/_rels/workbook.xml.rels, where sheets take rId1..n
            ' and styles and sharedStrings follow as n+1 and n+2.
            oSheets.Append(New Sheet With {.Id = "rId" & (Sachtenblatt + 1).ToString,
                                           .SheetId = CType(Sachtenblatt + 1, UInt32),
                                           .Name = _Blaetter(Sachtenblatt).Key})
        Next
        Using oStream As IO.Stream = _Zip.CreateEntry("xl/workbook.xml", CompressionLevel.Optimal).Open
            Dim oDokument As New Workbook(oSheets)
            oDokument.Save(oStream)
        End Using

        XmlTeil("[Content_Types].xml", Sub(w)
                                           w.WriteStartElement("Types", cNsTypen)
                                           TypEintrag(w, "Default", "Extension", "rels", "application/vnd.openxmlformats-package.relationships+xml")
                                           TypEintrag(w, "Default", "Extension", "xml", "application/xml")
                                           TypEintrag(w, "Override", "PartName", "/xl/workbook.xml", "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml")
                                           TypEintrag(w, "Override", "PartName", "/xl/styles.xml", "application/vnd.openxmlformats-officedocument.spreadsheetml.styles+xml")
                                           TypEintrag(w, "Override", "PartName", "/xl/sharedStrings.xml", "application/vnd.openxmlformats-officedocument.spreadsheetml.sharedStrings+xml")
                                           For Each gBlatt As KeyValuePair(Of String, String) In _Blaetter
                                               TypEintrag(w, "Override", "PartName", "/xl/" & gBlatt.Value, cTypBlatt)
                                           Next
                                           w.WriteEndElement()
                                       End Sub)

        XmlTeil("_rels/.rels", Sub(w)
                                   w.WriteStartElement("Relationships", cNsBeziehungen)
                                   Beziehung(w, "rId1", "http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument", "xl/workbook.xml")
                                   w.WriteEndElement()
                               End Sub)
        '<Relationship Id="rId{Sachtenblatt + 1}" Type="http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"
        '              Target="worksheets/sheet{Sachtenblatt + 1}.xml"/>
        '<Relationship Id="rId{_Blaetter.Count + 1}" Type="http://schemas.openxmlformats.org/officeDocument/2006/relationships/styles"
        '              Target="styles.xml"/>
        '<Relationship Id="rId{_Blaetter.Count + 2}" Type="http://schemas.openxmlformats.org/officeDocument/2006/relationships/sharedStrings"
        '              Target="sharedStrings.xml"/>
        XmlTeil("xl/_rels/workbook.xml.rels", Sub(w)
                                                  w.WriteStartElement("Relationships", cNsBeziehungen)
                                                  For Sachtenblatt As Integer = 0 To _Blaetter.Count - 1
                                                      Beziehung(w, "rId" & (Sachtenblatt + 1).ToString, "http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet", _Blaetter(Sachtenblatt).Value)
                                                  Next
                                                  Beziehung(w, "rId" & (_Blaetter.Count + 1).ToString, "http://schemas.openxmlformats.org/officeDocument/2006/relationships/styles", "styles.xml")
                                                  Beziehung(w, "rId" & (_Blaetter.Count + 2).ToString, "http://schemas.openxmlformats.org/officeDocument/2006/relationships/sharedStrings", "sharedStrings.xml")
                                                  w.WriteEndElement()
                                              End Sub)

        'Zip-Paket und Dateistrom schließen
        _Zip.Dispose()
        _Zip = Nothing
        _Strom.Dispose()
        _Strom = Nothing
    End Sub
    Private Sub VorhandeneMappeAbschliessen()
        Dim oWorkbookPart As WorkbookPart = _Dokument.WorkbookPart

        'Texte fortschreiben
        If _NeueTexte.Count > 0 OrElse _Verweise > 0 Then
            Dim oPartnerin As SharedStringTablePart = oWorkbookPart.SharedStringTablePart
            If oPartnerin Is Nothing Then oPartnerin = oWorkbookPart.AddNewPart(Of SharedStringTablePart)()
            ' The writer replaces the whole part, which is why all old entries are written
            ' again.
            Using oWriter As OpenXmlWriter = OpenXmlWriter.Create(oPartnerin)
                TexteSchreiben(oWriter)
            End Using
        End If

        ' This saves the Sheets changes made in BlattBeginnen.
        oWorkbookPart.Workbook.Save()

        ' The document is disposed before copying back, so the package is saved to the copy
        ' and the file is no longer held open.
        _Dokument.Dispose()
        _Dokument = Nothing

        'Kopie zurückschreiben und löschen
        IO.File.Copy(_Kopie, _Datei, True)
        IO.File.Delete(_Kopie)
        _Kopie = ""
    End Sub
    Private Sub TexteSchreiben(oWriter As OpenXmlWriter)
        Dim sAttributes As New List(Of OpenXmlAttribute)
        ' uniqueCount always covers old plus new entries. count is written only when the old
        ' count was known.
        If _VerweiseAltBekannt Then sAttributes.Add(New OpenXmlAttribute("count", Nothing, (_VerweiseAlt + _Verweise).ToString(Globalization.CultureInfo.InvariantCulture)))
        sAttributes.Add(New OpenXmlAttribute("uniqueCount", Nothing, (_AlteEintraege.Count + _NeueTexte.Count).ToString(Globalization.CultureInfo.InvariantCulture)))

        '<?xml?>
        oWriter.WriteStartDocument()
        '<sst count="{_VerweiseAlt + _Verweise}" uniqueCount="{_AlteEintraege.Count + _NeueTexte.Count}">
        oWriter.WriteStartElement(New SharedStringTable, sAttributes)
        '<si><t>Text</t></si>
        For Each Text As String In _AlteEintraege
            ' Old entries are written back from their stored XML. Their formatting and their
            ' indexes stay exactly as loaded, which the existing cells depend on.
            oWriter.WriteElement(New SharedStringItem(Text))
        Next
        For Each Text As String In _NeueTexte
            oWriter.WriteStartElement(New SharedStringItem)
            'Leerzeichen am Anfang und Ende erhalten
            Dim oText As New Spreadsheet.Text(Text)
            ' xml:space="preserve" is set only when leading or trailing whitespace would
            ' otherwise be lost.
            If Text.Length > 0 AndAlso (Char.IsWhiteSpace(Text(0)) OrElse Char.IsWhiteSpace(Text(Text.Length - 1))) Then
                oText.Space = SpaceProcessingModeValues.Preserve
            End If
            oWriter.WriteElement(oText)
            '</si>
            oWriter.WriteEndElement()
        Next
        '</sst>
        oWriter.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Cells without a style use index 0 in each collection, so each needs at least one entry.
    ''' Excel expects the second fill to be the gray125 pattern.
    ''' </summary>
    Public Shared Function KleinstesStylesheet() As Stylesheet
        'Mindestausstattung an Formaten für eine gültige Datei
        Return New Stylesheet() With {
                .Fonts = New Fonts(New Spreadsheet.Font()),
                .Fills = New Fills(New Fill(New PatternFill()), New Fill(New PatternFill() With {.PatternType = PatternValues.Gray125})),
                .Borders = New Borders(New Border()),
                .CellStyleFormats = New CellStyleFormats(New CellFormat()),
                .CellFormats = New CellFormats(New CellFormat())
            }
    End Function
    Private Sub XmlTeil(Name As String, Inhalt As Action(Of XmlWriter))
        ' UTF-8 without a byte order mark. CloseOutput closes the zip entry stream when the
        ' writer is disposed, which frees the archive for the next entry.
        Dim oSettingsSPEZ As New XmlWriterSettings With {
            .Encoding = New UTF8Encoding(False),
            .CloseOutput = True}

        Using oWriter As Xml.XmlWriter = Xml.XmlWriter.Create(_Zip.CreateEntry(Name, CompressionLevel.Optimal).Open, oSettingsSPEZ)
            oWriter.WriteStartDocument(True)

            Inhalt.Invoke(oWriter)

            oWriter.WriteEndDocument()
        End Using
    End Sub
    Private Shared Sub TypEintrag(w As XmlWriter, Element As String, Schluessel As String, Wert As String, Typ As String)
        w.WriteStartElement(Element, cNsTypen)
        w.WriteAttributeString(Schluessel, Wert)
        w.WriteAttributeString("ContentType", Typ)
        w.WriteEndElement()
    End Sub
    Private Shared Sub Beziehung(w As XmlWriter, Id As String, Typ As String, Ziel As String)
        w.WriteStartElement("Relationship", cNsBeziehungen)
        w.WriteAttributeString("Id", Id)
        w.WriteAttributeString("Type", Typ)
        w.WriteAttributeString("Target", Ziel)
        w.WriteEndElement()
    End Sub
#End Region

#Region " Dienstprogrammierung "
    ''' <summary>
    ''' Wandelt einen Text in einen gültigen, möglichst unveränderten Blattnamen um.
    ''' </summary>
    ''' <param name="Name">Gewünschter Blattname bzw. Name des Excel-Worksheets</param>
    ''' <returns>Für Excel gültiger Blattname; Dopplungen werden hier nicht geprüft.</returns>
    Public Shared Function Blattname(Name As String) As String
        Dim oText As New StringBuilder
        For Each Zeichen As Char In If(Name, "")
            Select Case Zeichen
                ' Characters Excel forbids in sheet names become underscores. Control
                ' characters below space are dropped.
                Case "*"c, "/"c, ":"c, "?"c, "["c, "\"c, "]"c
                    oText.Append("_"c)
                Case Is >= " "c
                    oText.Append(Zeichen)
            End Select
        Next
        'maximal
        Blattname = Kuerzen(oText.ToString.Trim.Trim("'"c).Trim, MaxBlattname).Trim
        'mindestens
        If Blattname = "" Then Blattname = "Tabelle"
        'vorbelegt
        If String.Equals(Blattname, "History", StringComparison.OrdinalIgnoreCase) Then Blattname &= "_"
    End Function
    Private Shared Function Kuerzen(Text As String, Laenge As Integer) As String
        If Text.Length <= Laenge Then Return Text
        ' Lengths are counted in UTF-16 units. If the cut would separate a surrogate pair, the
        ' high surrogate is dropped too, so the result may be one unit shorter.
        If Laenge > 0 AndAlso Char.IsHighSurrogate(Text(Laenge - 1)) Then Laenge -= 1
        Return Text.Substring(0, Laenge)
    End Function
    Public Sub Dispose() Implements IDisposable.Dispose
        ' After a successful Abschliessen, Dispose does nothing. Before it, Dispose closes
        ' everything and removes the unfinished output.
        If _Abgeschlossen Then Exit Sub
        _Abgeschlossen = True

        'Writer entsorgen
        Try
            _Writer?.Dispose()
        Catch
        End Try
        _Writer = Nothing
        'Eintrag entsorgen
        Try
            _Eintrag?.Dispose()
        Catch
        End Try
        _Eintrag = Nothing
        'Zip-Paket und Strom schließen
        Try
            _Zip?.Dispose()
        Catch
        End Try
        _Zip = Nothing
        Try
            _Strom?.Dispose()
        Catch
        End Try
        _Strom = Nothing
        Try
            _Dokument?.Dispose()
        Catch
        End Try
        _Dokument = Nothing

        'Eine unfertige Datei löschen
        Try
            If _Neu Then
                ' The new file was created with FileMode.Create, so an aborted run deletes it
                ' rather than leaving a broken workbook.
                If IO.File.Exists(_Datei) Then IO.File.Delete(_Datei)
            ElseIf _Kopie <> "" AndAlso IO.File.Exists(_Kopie) Then
                IO.File.Delete(_Kopie)
            End If
        Catch
        End Try
    End Sub
#End Region
End Class
