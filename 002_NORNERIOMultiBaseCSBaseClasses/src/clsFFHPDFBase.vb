' Builds the shared parts of the A4 PDF reports for one place: a header and footer on every page,
' a study-area section with sub-areas, a table of further data, a map image, a legend, and a
' helper that shortens a "head: rest" entry to fit a width. Derived classes supply the place data,
' its GUID, the header texts and ClearData, and the setters of GUID_Ort, Mode, Jahr and
' Application call ClearData so that derived data is dropped whenever an input changes. A subclass
' creates the document with NeuesDokument, which hooks up the header/footer drawing, and then adds
' sections such as AddContentEx_Gebiet, which also refills _GUIDs_Ort_TG and appends the map. The
' font set is built lazily once per instance, and the map settings are read from the registry
' through _App on every access.
Imports System.IO
Imports System.Text
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.PDF.Engine
Imports NORNERIO.Standard.RessourcenFiles

Public MustInherit Class clsFFHPDFBase

    'Basismaße
    Protected Const Satzbreite As Double = 483
    ''' <summary>
    ''' With Satzbreite 483, the right edge of the text area is 60 + 483 = 543 pt, which the header
    ''' lines, right-aligned header text and centred page number all use.
    ''' </summary>
    Protected Const RandLinks As Double = 60
    Protected Const RandOben As Double = 72

    'Positionen: Zeilen- bzw. Linienabstand abhängig von der Schriftgröße (10 pt)
    Protected Const KopfZeile1 As Double = 37.4
    ''' <summary>
    ''' Vertical header positions, measured from the top of the page: first header line, second
    ''' header line, then the separator line below them.
    ''' </summary>
    Protected Const KopfZeile2 As Double = 48.4
    Protected Const KopfLinie As Double = 59.7
    ''' <summary>
    ''' The footer line and the page number sit near the bottom of an A4 page, which is about 842 pt
    ''' high.
    ''' </summary>
    Protected Const FussLinie As Double = 789.7
    Protected Const FussZeile As Double = 794.7

    ''' <summary>
    ''' Nearly every member reads settings or data through this, so it must be set before building a
    ''' report.
    ''' </summary>
    Protected _App As clsApplication = Nothing
    Private _Font As PdfLegacyFont = Nothing

    'Statische Daten für PDF-Dokumente
    Private _GUID_Ort As String = ""
    Private _Jahr As Integer = 0
    ''' <summary>
    ''' Mode, Jahr and _GUID_Ort only change through their setters, which all call ClearData.
    ''' </summary>
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring
    ''' <summary>
    ''' GUIDs of the named sub-areas, rebuilt by each AddContentEx_Gebiet call in the same order as
    ''' the printed names, so derived classes can use them afterwards.
    ''' </summary>
    Protected _GUIDs_Ort_TG As New List(Of String)

    ''' <summary>
    ''' Leaves _App as Nothing, so Application must be assigned before any report or map property is
    ''' used.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns the application directly, so unlike the Application setter it does not call
    ''' ClearData.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub


#Region "Abstrakte Objekte"
    ''' <summary>
    ''' Derived classes provide the place; the header reads its ID_Ort_FFH_BfN, and the area and map
    ''' sections read its fields and geometry.
    ''' </summary>
    Protected MustOverride ReadOnly Property OrtData() As clsOrt
    Protected MustOverride ReadOnly Property OrtGUID() As String
    Protected MustOverride ReadOnly Property KopfZeitraumText() As String
    Protected MustOverride ReadOnly Property KopfBezeichnung As String
    ''' <summary>
    ''' Called by every public setter so that derived classes can discard data that depended on the
    ''' old place, mode, year or application.
    ''' </summary>
    Protected MustOverride Sub ClearData()
#End Region

#Region "PDF-Objekte"
    Protected ReadOnly Property Font As PdfLegacyFont
        Get
            ' Built on first access only; the four Calibri files are expected in the Windows Fonts
            ' folder, and this code sets their paths without checking that they exist.
            If _Font Is Nothing Then
                Dim FontDir As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Windows), "Fonts")
                _Font = New PDF.Engine.PdfLegacyFont()
                _Font.FontFile_Regular = IO.Path.Combine(FontDir, "calibri.ttf")
                _Font.FontFile_Bold = IO.Path.Combine(FontDir, "calibrib.ttf")
                _Font.FontFile_Italic = IO.Path.Combine(FontDir, "calibrii.ttf")
                _Font.FontFile_ItalicBold = IO.Path.Combine(FontDir, "calibriz.ttf")
            End If
            Return _Font
        End Get
    End Property
#End Region

#Region "Eigenschaften"

    ''' <summary>
    ''' Returns the fixed default GUID unless the map mode is WebTileServer; in that mode the stored
    ''' value is used only when it parses as a GUID.
    ''' </summary>
    Protected ReadOnly Property MapImageProviderGUID() As String
        Get
            'GUID des Legacy Default
            Dim sReturn As String = "40ef6798-f8b3-4f50-a30f-6ddd98885795"
            If Me.MapImageMapMode = clsEnums.eMapImageModus.WebTileServer Then 'WebTileServer
                sReturn = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapType", "40ef6798-f8b3-4f50-a30f-6ddd98885795")
                If clsGlobalFunctions.IsGUID(sReturn.Trim) = False Then sReturn = "40ef6798-f8b3-4f50-a30f-6ddd98885795"
            End If
            Return sReturn
        End Get
    End Property

    Protected ReadOnly Property MapImageMapMode() As clsEnums.eMapImageModus
        Get
            ' Read from the registry on each access, with "2" as the default; CInt throws if the
            ' stored value is not numeric.
            Dim Modus As clsEnums.eMapImageModus = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapMode", CStr(2)))
            Return Modus
        End Get
    End Property

    ''' <summary>
    ''' The same registry value "MapType" is a provider GUID in WebTileServer mode but a numeric
    ''' service group in WMS mode, so its meaning depends on MapMode.
    ''' </summary>
    Protected ReadOnly Property MapImageWMSServiceGroup() As clsEnums.eMapImageWMSServiceGroup
        Get
            'Legacy Default
            Dim iReturn As clsEnums.eMapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Luftbild
            Dim sValue As String = ""
            If Me.MapImageMapMode = clsEnums.eMapImageModus.WMS Then 'WMS
                sValue = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapType", "2")
                ' Any value that is not numeric keeps the Luftbild default.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then iReturn = CInt(sValue.Trim)
            End If
            Return iReturn
        End Get
    End Property

    Public Property GUID_Ort() As String
        Get
            ' The raw value is stored, and the getter returns it in standard GUID format.
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(ByVal value As String)
            _GUID_Ort = value
            ClearData()
        End Set
    End Property

    Public Property Mode() As clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(ByVal value As clsEnums.eFFHMode)
            _Mode = value
            ClearData()
        End Set
    End Property

    Public Property OnlyBFNParameter As Boolean = False 'Auswirkung hat diese Eigenschaft auf die Parameter vom Objekt clsOnline

    Public Property Jahr() As Integer
        Get
            Return _Jahr
        End Get
        Set(ByVal value As Integer)
            _Jahr = value
            ClearData()
        End Set
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ClearData()
        End Set
    End Property
#End Region

#Region "Dokument"
    ''' <summary>
    ''' Creates an A4 portrait page with top and left margins from the constants and best
    ''' compression; the handler registered here adds header and footer content whenever the
    ''' document raises AddBasisContent.
    ''' </summary>
    Protected Function NeuesDokument() As PDF.Engine.PdfLegacyDocument
        Dim Dokument As New PDF.Engine.PdfLegacyDocument(RandOben, RandLinks, 52, 55, PDF.Engine.PdfPageOrientation.Portrait, PDF.Engine.PdfLegacyDocument.eCompression.Best, PDF.Engine.PdfLegacyDocument.ePageSize.A4)
        AddHandler Dokument.AddBasisContent, AddressOf AddContentEx_KopfUndFuss
        Return Dokument
    End Function

    ''' <summary>
    ''' Draws on every page that exists when the event fires: period text on the left and the BfN ID
    ''' right-aligned on the first header line, the designation on the second line, thin grey lines
    ''' at the head and foot, and the page number centred in the footer.
    ''' </summary>
    Private Sub AddContentEx_KopfUndFuss(ByVal Document As PDF.Engine.PdfLegacyDocument)
        Dim Font As PDF.Engine.PdfFont = Me.Font.GetFont(8, True, False, False)
        Dim Farbe As Drawing.Color = Me.Font.FontColor
        Dim FarbeLinie As System.Drawing.Color = System.Drawing.Color.FromArgb(50, 50, 50)

        Dim sKopf1 As String = KopfZeitraumText
        Dim sKopf2 As String = Me.OrtData.ID_Ort_FFH_BfN
        Dim sKopf3 As String = KopfBezeichnung

        For iPage As Integer = 0 To Document.PageCount - 1
            Document.DrawTextOnPage(iPage, sKopf1, Font, Farbe, RandLinks, KopfZeile1)
            ' Right alignment subtracts the measured width from the right edge, so a 40 pt wide ID
            ' starts at 543 - 40 = 503.
            Document.DrawTextOnPage(iPage, sKopf2, Font, Farbe, RandLinks + Satzbreite - Font.MeasureText(sKopf2), KopfZeile1)
            Document.DrawTextOnPage(iPage, sKopf3, Font, Farbe, RandLinks, KopfZeile2)

            Document.DrawLineOnPage(iPage, RandLinks, KopfLinie, RandLinks + Satzbreite, KopfLinie, FarbeLinie, 0.25)
            Document.DrawLineOnPage(iPage, RandLinks, FussLinie, RandLinks + Satzbreite, FussLinie, FarbeLinie, 0.25)

            Dim sPage As String = (iPage + 1).ToString
            ' Centring: a page number 10 pt wide gives x = 60 + (483 - 10) / 2 = 296.5.
            Document.DrawTextOnPage(iPage, sPage, Font, Farbe, RandLinks + (Satzbreite - Font.MeasureText(sPage)) / 2, FussZeile)
        Next
    End Sub


    ''' <summary>
    ''' Adds the place name, then sub-areas and the further-data table when there is anything to
    ''' show, and always ends with the map section.
    ''' </summary>
    Protected Sub AddContentEx_Gebiet(ByRef oDoc As PDF.Engine.PdfLegacyDocument)
        Dim MySQL As New System.Text.StringBuilder
        Dim rsData As DataSet
        Dim FontTitel As PDF.Engine.PdfFont = Me.Font.GetFont(10, True, False, False)
        Dim Font As PDF.Engine.PdfFont = Me.Font.GetFont(10, False, False, False)
        Dim Farbe As Drawing.Color = Me.Font.FontColor
        Dim Details As Integer = 0
        Dim Flaeche As Double = 0
        Dim Umfang As Double = 0

        '------------------------------------ Ort ----------------------------------------------------------------
        'Titel
        oDoc.AddText("Untersuchungsgebiet:", FontTitel, Farbe, 0, 0, 10)
        'Inhalt
        oDoc.AddText(Me.OrtData.Ortsbezeichnung, Font, Farbe, 0, 0, 0)

        'Reale Teilflächen analog RSL06c160buu (Phase 1)
        MySQL.Clear()
        ' Selects child places of this place that have Ortstyp 13 and are not flagged deleted,
        ' excludes ID_Verwendung values of -2 and below, and sorts them by name.
        MySQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung ")
        MySQL.Append("FROM tblGeometrie ")
        MySQL.Append("INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=13 ")
        MySQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Parent=" & clsGlobalFunctions.FormatGUID(Me.OrtGUID, Me._App.Database.OLEDBConnection, ",", True) & " ")
        MySQL.Append("AND (tblGeometrie.ID_Verwendung > -2 OR tblGeometrie.ID_Verwendung IS NULL) ")
        MySQL.Append("ORDER BY tblGeometrie.Ortsbezeichnung")

        ' Runs inside the application's current transaction, if any, so uncommitted changes made
        ' through it are visible here.
        rsData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, MySQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
        ' Cleared before filling, so after the call the list holds only the sub-areas of the
        ' current place.
        _GUIDs_Ort_TG.Clear()

        Dim Teilgebiete As New List(Of String)
        For Each Row In rsData.Tables(0).Rows
            ' Rows without a name are skipped for both lists, which keeps the GUIDs and the
            ' printed names aligned by index.
            If clsGlobalFunctions.NZ(Row("Ortsbezeichnung"), "").ToString.Trim = "" Then Continue For
            _GUIDs_Ort_TG.Add(clsGlobalFunctions.NZ(Row("GUID_Ort"), "").ToString.Trim)
            Teilgebiete.Add(clsGlobalFunctions.NZ(Row("Ortsbezeichnung"), ""))
        Next

        'siehe RSL06c160buu (Phase 1)
        If Teilgebiete.Count > 0 Then
            oDoc.AddText("Teilgebiete:", FontTitel, Farbe, 0, 10, 10)
            AddTeilgebiete(oDoc, Teilgebiete, Font, Farbe)
        End If

        ' Details only decides whether the table is printed: each filled text field adds 1,
        ' polygons add 2 (perimeter and area rows), lines add 1 (length row), and points add
        ' nothing because no row follows for them.
        If Me.OrtData.Synonyme.Trim <> "" Then Details += 1
        If Me.OrtData.Details.GetWertText(128).Trim <> "" Then Details += 1
        If Me.OrtData.MTB.HasValue Then Details += 1
        If Me.OrtData.Nummer.Trim <> "" Then Details += 1
        If Me.OrtData.Region.Trim <> "" Then Details += 1
        If Me.OrtData.Biotop.Trim <> "" Then Details += 1
        If Me.OrtData.Bemerkung.Trim <> "" Then Details += 1
        If Not Me.OrtData.Geometry Is Nothing Then
            Select Case Me.OrtData.Geometry.OgcGeometryType
                Case OgcGeometryType.Point
                    'nichts... hängt ja von der "Länge" im Adresskopf...
                Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                    Details += 2
                Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                    Details += 1
            End Select
        End If
        If Details > 0 Then
            Dim oTabelle As New PDF.Engine.PdfGrid
            Dim oGridStyle As New PDF.Engine.PdfGridStyle

            'Titel
            oDoc.AddText("Weitere Daten:", FontTitel, Farbe, 0, 10, 5)

            oTabelle.SetColumnCount(2)
            ' 150 + 333 = 483, so the table spans exactly the text width.
            oTabelle.Columns(0).Width = 150
            oTabelle.Columns(1).Width = 333

            oGridStyle.Font = Font
            oGridStyle.TextColor = Farbe
            oGridStyle.CellPadding.All = 0
            oTabelle.Style = oGridStyle

            'Inhalt
            AddGebietZeile(oTabelle, "Synonyme:", Me.OrtData.Synonyme.Trim)
            AddGebietZeile(oTabelle, "Lagebeschreibung:", Me.OrtData.Details.GetWertText(128).Trim)
            AddGebietZeile(oTabelle, "Nummer:", Me.OrtData.Nummer.Trim)
            If Me.OrtData.MTB.HasValue Then AddGebietZeile(oTabelle, "MTB:", Me.OrtData.MTB.Value)
            AddGebietZeile(oTabelle, "Region:", Me.OrtData.Region.Trim)
            AddGebietZeile(oTabelle, "Biotop:", Me.OrtData.Biotop.Trim)
            AddGebietZeile(oTabelle, "Bemerkung:", Me.OrtData.Bemerkung.Trim)
            If Not Me.OrtData.Geometry Is Nothing Then
                Select Case Me.OrtData.Geometry.OgcGeometryType
                    Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                        ' 4326 is the EPSG code for WGS 84 coordinates; the call fills Flaeche and
                        ' Umfang, which are printed with two decimals in metres.
                        _App.NetObjects.GISFunctions.GetAreaAndLength(Me.OrtData.Geometry, 4326, Flaeche, Umfang)
                        AddGebietZeile(oTabelle, "Umfang:", Umfang.ToString("0.00") & " m")
                        AddGebietZeile(oTabelle, "Fläche:", Flaeche.ToString("0.00") & " m²")
                    Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                        _App.NetObjects.GISFunctions.GetAreaAndLength(Me.OrtData.Geometry, 4326, Flaeche, Umfang)
                        ' For lines, the length comes back in the perimeter variable Umfang.
                        AddGebietZeile(oTabelle, "Länge:", Umfang.ToString("0.00") & " m")
                End Select
            End If
            oDoc.AddPdfGrid(oTabelle)
        End If

        '--------------------------------- Ortskarte ---------------------------------------------------
        Call AddContentEx_Karte(oDoc, FontTitel, Farbe)
    End Sub

    ''' <summary>
    ''' Adds nothing, not even the heading, when the place has no geometry, when no image is
    ''' returned, or when the image with its scale bar is Nothing.
    ''' </summary>
    Private Sub AddContentEx_Karte(ByRef oDoc As PDF.Engine.PdfLegacyDocument, ByVal oFett As PDF.Engine.PdfFont, ByVal oFarbe As Drawing.Color)
        If Me.OrtData.Geometry Is Nothing Then Exit Sub

        Dim oImageH As clsGeoRefImage
        Dim oImage As Image
        Dim iImageHeight As Integer

        Select Case Me.OrtData.Geometry.OgcGeometryType
            Case OgcGeometryType.Point, OgcGeometryType.MultiPoint, OgcGeometryType.LineString, OgcGeometryType.MultiLineString, OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                'Orts-Image laden
                oImageH = _App.NetObjects.Functions.GetOrtImage(Me.OrtData, Me.MapImageMapMode, Me.MapImageProviderGUID, Me.MapImageWMSServiceGroup, 2007, 1332, 30, 8, 6, 0, "")
                If oImageH Is Nothing Then Exit Sub
                oImage = oImageH.ImageWithScaleBar(14)
                If oImage Is Nothing Then Exit Sub

                ' Scales the image to the full text width while keeping its aspect ratio; a 2000 x
                ' 1000 image gives 1000 * 483 / 2000 = 241.5, which converts to 242.
                iImageHeight = oImage.Height * Satzbreite / oImage.Width
                Dim i As Integer

                'Die Werte festlegen
                i = 10

                'Zum Testen, ob der Abschnitt mit der Überschrift auf die aktuelle Seite passt.
                If oDoc.KeepTogether(i + oFett.LineHeight + 5 + oDoc.GetImageHeight(oImage, iImageHeight)) = True Then i = 0

                'Jetzt kommt die Überschrift
                oDoc.AddText("Karte des Untersuchungsgebietes:", oFett, oFarbe, 0, i, 5)

                'Danach das Image
                oDoc.AddImage(oImage, Satzbreite, iImageHeight, 0, 0, 10, False)
                ' The image is disposed right after it is added, so AddImage must have used it by
                ' then.
                oImage.Dispose()
                oImage = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Lays the names out column by column: the first half, rounded up, goes down the left column
    ''' and the rest down the right.
    ''' </summary>
    Private Sub AddTeilgebiete(ByRef oDoc As PDF.Engine.PdfLegacyDocument, ByVal Namen As List(Of String), ByVal oFont As PDF.Engine.PdfFont, ByVal oFarbe As Drawing.Color)
        Dim oTabelle As New PDF.Engine.PdfGrid
        Dim oGridStyle As New PDF.Engine.PdfGridStyle
        Dim oZeile As PDF.Engine.PdfGridRow
        ' Integer division gives 483 \ 2 = 241 for the left column and 242 for the right.
        Dim iSpalte1 As Integer = Satzbreite \ 2
        ' With 5 names this gives 3 rows: the left column shows names 0 to 2, the right shows 3
        ' and 4, and the last right cell stays empty.
        Dim iZeilen As Integer = Math.Ceiling(Namen.Count / 2)
        Dim i As Integer

        oTabelle.SetColumnCount(2)
        oTabelle.Columns(0).Width = iSpalte1
        oTabelle.Columns(1).Width = Satzbreite - iSpalte1

        oGridStyle.Font = oFont
        oGridStyle.TextColor = oFarbe
        oGridStyle.CellPadding.All = 0
        oGridStyle.CellPadding.Right = 8
        oTabelle.Style = oGridStyle

        oTabelle.RowExtra = 0
        Dim j As Integer
        For i = 0 To iZeilen - 1
            oZeile = oTabelle.AddRow()
            oZeile.Cells(0).Value = Namen.Item(i)
            j = i + iZeilen
            ' Only the right cell can be missing, and only in the last row when the count is odd.
            If j < Namen.Count Then
                oZeile.Cells(1).Value = Namen.Item(j)
            End If
        Next

        'und alles ausgeben
        oDoc.AddPdfGrid(oTabelle)
    End Sub

    ''' <summary>
    ''' Values that are empty or whitespace add no row, so labels never appear without a value.
    ''' </summary>
    Private Sub AddGebietZeile(ByVal oGrid As PDF.Engine.PdfGrid, ByVal Bezeichnung As String, ByVal Wert As String)
        If String.IsNullOrWhiteSpace(Wert) Then Exit Sub

        Dim NewRow As PDF.Engine.PdfGridRow = oGrid.AddRow

        NewRow.Cells(0).Value = Bezeichnung
        NewRow.Cells(1).Value = Wert
    End Sub
#End Region

#Region "Pflanzenzeile als Text"
    ''' <summary>
    ''' Rendert einen Eintrag in nebenstehender Form auf die gewünschte Breite.
    ''' Der Eintragstyp wird von dieser Funktion nicht interpretiert und nicht verändert.
    ''' Darum erfolgt also auch keine Kürzung der Mitte oder anderer etwaiger Leerstellen.
    ''' Abkürzung erfolgt ausschliesslich von hinten und durch ersetzung mit "..."
    ''' </summary>
    ''' <param name="Roh">Text mit der Syntax "Kopf: Rest"</param>
    ''' <param name="oMager">Font für den Rest</param>
    ''' <param name="oFett">Font für den Kopf</param>
    ''' <param name="Breite_pt">Für den kopf darf der Font oMager verwendet werden</param>
    ''' <returns>Text mit der Syntax "<b>Kopf: </b>Rest" oder "<b>Kopf…</b>"</returns>
    Protected Shared Function ArtEintrag(ByVal Roh As String, ByVal oMager As PDF.Engine.PdfFont, oFett As PDF.Engine.PdfFont, ByVal Breite_pt As Double) As String
        ' Returns "" for empty input; otherwise the result is the full entry, an entry with its
        ' rest cut and ending in "…", or a cut head alone.
        If String.IsNullOrEmpty(Roh) Then Return ""

        Dim Kopf As String = ""
        Dim Rest As String = Roh

        ' Splits at the first ": "; the head keeps the colon and space, and with no separator the
        ' whole text is treated as the rest, drawn in the regular font.
        Dim i As Integer = Roh.IndexOf(": ", StringComparison.Ordinal)
        If i >= 0 Then
            Kopf = Roh.Substring(0, i + 2)
            Rest = Roh.Substring(i + 2)
        End If
        ' The head is measured in the bold font and the rest in the regular font, and the entry is
        ' returned unchanged when the sum fits.
        Dim KopfBreite As Double = If(Kopf = "", 0, oFett.MeasureText(Kopf))
        If KopfBreite + oMager.MeasureText(Rest) <= Breite_pt Then Return Ausgezeichnet(Kopf, Rest) 'Ok

        'Zuerst vom Rest abzwacken
        While Rest.Length > 0
            ' Removes one character at a time from the end of the rest and retries with "…" until
            ' head plus rest fits; e.g. "Art: Beschreibung" may become "Art: Besch…".
            Rest = Rest.Substring(0, Rest.Length - 1)
            If KopfBreite + oMager.MeasureText(Rest & "…") <= Breite_pt Then Return Ausgezeichnet(Kopf, Rest & "…")
        End While

        'Und was jetzt?
        While Kopf.Length > 0
            ' Reached only if even the head plus "…" is too wide; the rest is then dropped and the
            ' head alone is shortened, with its own ellipsis.
            Kopf = Kopf.Substring(0, Kopf.Length - 1)
            If oFett.MeasureText(Kopf & "…") <= Breite_pt Then Return Ausgezeichnet(Kopf & "…", "")
        End While

        ' Also reached when even a single "…" in the bold font is wider than Breite_pt.
        Return "" 'Nuthing can be done here...
    End Function

    ''' <summary>
    ''' Wraps a non-empty head in &lt;b&gt; tags in front of the rest; without a head the rest is
    ''' returned as it is.
    ''' </summary>
    Private Shared Function Ausgezeichnet(ByVal Kopf As String, ByVal Rest As String) As String
        If Kopf = "" Then Return Rest
        Return "<b>" & Kopf & "</b>" & Rest
    End Function
#End Region

#Region "PDF Legende"

    ''' <summary>
    ''' Builds a two-column table with a bold "Legende" row spanning both columns, then one icon row
    ''' per symbol used in the report.
    ''' </summary>
    Protected Sub AddContentEx_Legende(ByRef oDoc As PDF.Engine.PdfLegacyDocument)
        Dim oFont As PDF.Engine.PdfFont = Me.Font.GetFont(10, True, False, False)
        Dim oMagerFont As PDF.Engine.PdfFont = Me.Font.GetFont(10, False, False, False)
        Dim oFarbe As Drawing.Color = Me.Font.FontColor
        Dim oTabelle As New PDF.Engine.PdfGrid
        Dim oGridStyle As New PDF.Engine.PdfGridStyle
        Dim oZeile As PDF.Engine.PdfGridRow

        'Inhalt
        oTabelle.SetColumnCount(2)
        oTabelle.Columns(0).Width = 20
        ' The 20 pt icon column plus 463 pt for the text column equals the text width.
        oTabelle.Columns(1).Width = Satzbreite - oTabelle.Columns(0).Width
        oGridStyle.Font = oMagerFont
        oGridStyle.TextColor = oFarbe
        oGridStyle.CellPadding.All = 0
        oTabelle.Style = oGridStyle

        oZeile = oTabelle.AddRow
        oZeile.Cells(0).Value = "Legende"
        oZeile.Cells(0).ColumnSpan = 2
        oZeile.Cells(0).Style = New PDF.Engine.PdfGridCellStyle
        oZeile.Cells(0).Style.Font = oFont

        AddLegendeZeile(oTabelle, eIcons16.Info, "Zusatzinformation")
        AddLegendeZeile(oTabelle, eIcons16.FacheninhaberBFN, "Bewertungsmerkmal des BfN")
        AddLegendeZeile(oTabelle, eIcons16.Required, "Pflichtmerkmal")
        AddLegendeZeile(oTabelle, eIcons16.Comfirmation, "Begründung notwendig")

        'Ausgeben
        oDoc.AddPdfGrid(oTabelle)

    End Sub

    Private Sub AddLegendeZeile(ByVal oGrid As PDF.Engine.PdfGrid, ByVal Zeichen As eIcons16, ByVal Text As String)
        Dim oZeile As PDF.Engine.PdfGridRow = oGrid.AddRow

        ' The icon image comes from the application's resource files and is drawn 10 pt wide
        ' inside the 20 pt column.
        oZeile.Cells(0).Image = Me._App.NetObjects.RessourcenFiles.GetImage(Zeichen)
        oZeile.Cells(0).ImageWidth = 10
        oZeile.Cells(1).Value = Text
    End Sub
#End Region

End Class
