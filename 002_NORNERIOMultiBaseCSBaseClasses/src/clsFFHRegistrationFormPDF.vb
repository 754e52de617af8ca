' Builds a printable FFH species monitoring form for one location, species and year, and returns
' it as a Syncfusion PDF. The caller sets GUID_Ort, ID_Art and Jahr, and optionally Mode and
' OnlyBFNParameter, then calls GetPDFDocumentEx. That method returns Nothing unless a database
' connection and all three key inputs are present. It lays out a DocIO Word document in a fixed
' order (header and footer, then the study area with sub-areas, further data and a map, then the
' criteria table with a legend on a new page) and converts it to PDF. The location and the
' criteria list are loaded lazily through the Ort and KBSItems properties, and ClearData discards
' them whenever a key input changes, so the next run reads the new settings.
Imports System.Drawing
Imports NORNERIO.Standard.GIS
Imports Syncfusion.DocIO.DLS
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses


''' <summary>
''' Diese Klasse stellt eine Grundlage zur Erstellung von FFH-Meldebögen über die Monitoringarten dar.
''' </summary>
Public Class clsFFHRegistrationFormPDF
    ''' <summary>
    ''' Application context used for database access, registry settings, species data, icons and GIS
    ''' helpers; replacing it through the Application property also drops cached data.
    ''' </summary>
    Private _App As clsApplication = Nothing

    Private WithEvents _Doc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument = Nothing
    ''' <summary>
    ''' Stores only the application; location, species and year must still be set through the
    ''' properties before GetPDFDocumentEx produces anything.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub
#Region "Output-Objekt"


    Private ReadOnly Property Font As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont
        Get
            Return _Font
        End Get
    End Property

#End Region
#Region "Get-Parameter"
    ''' <summary>
    ''' Raw location key as set by the caller; readers get it through GUID_Ort, which passes it
    ''' through FormatGUID_Std first.
    ''' </summary>
    Private _GUID_Ort As String = ""
    ''' <summary>
    ''' A value of 0 means not set; GetPDFDocumentEx returns Nothing while species or year is 0.
    ''' </summary>
    Private _ID_Art As Integer = 0
    Private _Jahr As Integer = 0
    ''' <summary>
    ''' Cached location and criteria list, built on first access by Ort and KBSItems and reset to
    ''' Nothing by ClearData.
    ''' </summary>
    Private _Ort As clsFFHMonitoringOrt = Nothing
    Private _KBSItems As clsFFHKBSItems = Nothing

    ''' <summary>
    ''' Map provider key for the map picture. The built-in default is returned unless the map mode
    ''' is WebTileServer; in that mode the stored MapType setting is used when its trimmed text is a
    ''' valid GUID, and any other stored value falls back to the default.
    ''' </summary>
    Private ReadOnly Property MapImageProviderGUID As String
        Get
            Dim sTMP As String = "40ef6798-f8b3-4f50-a30f-6ddd98885795"
            If Me.MapImageMapMode = clsEnums.eMapImageModus.WebTileServer Then
                sTMP = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapType", sTMP)
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(sTMP.Trim) Then sTMP = "40ef6798-f8b3-4f50-a30f-6ddd98885795"
            End If
            Return sTMP
        End Get
    End Property

    ''' <summary>
    ''' Reads the MapMode setting, with 2 as the default, and converts it into the map mode enum; it
    ''' is read anew on every access, so each of the three map properties queries the registry.
    ''' </summary>
    Private ReadOnly Property MapImageMapMode As clsEnums.eMapImageModus
        Get
            Dim enModus As clsEnums.eMapImageModus = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapMode", 2)
            Return enModus
        End Get
    End Property

    ''' <summary>
    ''' WMS layer group for the map: Luftbild by default, replaced only in WMS mode by the stored
    ''' MapType setting when its trimmed text is a number, which is then converted to the enum. For
    ''' example, a stored " 3 " becomes enum value 3.
    ''' </summary>
    Private ReadOnly Property MapImageWMSServiceGroup As clsEnums.eMapImageWMSServiceGroup
        Get
            Dim enTYPE As clsEnums.eMapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Luftbild
            Dim sTMP As String = ""
            If Me.MapImageMapMode = clsEnums.eMapImageModus.WMS Then
                sTMP = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapType", "2")
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTMP.Trim) Then
                    enTYPE = sTMP.Trim
                End If
            End If

            Return enTYPE
        End Get
    End Property

    ''' <summary>
    ''' Creates the criteria list on first use with the current ID_Art and Jahr only;
    ''' AddContentEx_Bewertung sets the location and the flags afterwards, before reading DataTable.
    ''' Setting ID_Art or Jahr clears the cache, so the next access rebuilds the list with the new
    ''' values.
    ''' </summary>
    Private ReadOnly Property KBSItems As clsFFHKBSItems
        Get
            If _KBSItems Is Nothing Then
                _KBSItems = New clsFFHKBSItems(_App)
                With _KBSItems
                    .ID_Art = Me.ID_Art
                    .Jahr = Me.Jahr
                End With
            End If
            Return _KBSItems
        End Get
    End Property
    ''' <summary>
    ''' Loads the monitoring location on first use from ID_Art, Mode and GUID_Ort; later reads in
    ''' the same run reuse it, so the header, study area and map all describe the same location.
    ''' </summary>
    Private ReadOnly Property Ort As clsFFHMonitoringOrt
        Get
            If _Ort Is Nothing Then
                _Ort = New clsFFHMonitoringOrt(_App, Me.ID_Art, Me.Mode, Me.GUID_Ort)
            End If
            Return _Ort
        End Get
    End Property
    ''' <summary>
    ''' Setting the location key drops the cached location and criteria data so that the next run
    ''' reloads them.
    ''' </summary>
    Public Property GUID_Ort As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            _GUID_Ort = value
            ClearData()
        End Set
    End Property
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring
    ''' <summary>
    ''' Mode is passed to the location loader; changing it clears the cache like the other key
    ''' inputs.
    ''' </summary>
    Public Property Mode As clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(value As clsEnums.eFFHMode)
            _Mode = value
            ClearData()
        End Set
    End Property
    ''' <summary>
    ''' When True, criteria whose ID_Mapping is 0 are left out of the form table. It is evaluated
    ''' while rendering, so changing it needs no cache reset.
    ''' </summary>
    Public Property OnlyBFNParameter As Boolean = False

    ''' <summary>
    ''' Keys of the named sub-areas found by AddContentEx_Gebiet; the list is cleared and refilled
    ''' on every run of that method.
    ''' </summary>
    Private _GUIDs_Ort_TG As New List(Of String)
    Public Property Jahr As Integer
        Get
            Return _Jahr
        End Get
        Set(value As Integer)
            _Jahr = value
            ClearData()
        End Set
    End Property
    Public Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
        Set(value As Integer)
            _ID_Art = value
            ClearData()
        End Set
    End Property

    ''' <summary>
    ''' Replacing the application clears the cache, because the cached objects were built with the
    ''' previous one.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ClearData()
        End Set
    End Property

    Private ReadOnly _Font As New NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont

    ''' <summary>
    ''' Discards the lazily built location and criteria objects; the setters of GUID_Ort, Mode,
    ''' Jahr, ID_Art and Application all call it.
    ''' </summary>
    Private Sub ClearData()
        _Ort = Nothing
        _KBSItems = Nothing
    End Sub
#End Region

#Region "GetOutput"


    ''' <summary>
    ''' Builds the complete form and returns it as a new PDF document, or Nothing when the database
    ''' connection is missing, the normalized location key is empty, or species or year is 0. The
    ''' renderer and the Word document are released right after conversion, so only the returned PDF
    ''' leaves the call, and the caller takes it over.
    ''' </summary>
    Public Function GetPDFDocumentEx() As Syncfusion.Pdf.PdfDocument
        If _App.Database.OLEDBConnection Is Nothing Then Return Nothing
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Me.GUID_Ort) Then Return Nothing
        If Me.ID_Art = 0 Then Return Nothing
        If Me.Jahr = 0 Then Return Nothing


        ' A single section carries all pages, so its header and footer are used throughout the
        ' form.
        Dim oDoc As New WordDocument
        Dim oS As WSection
        oS = TryCast(oDoc.AddSection(), WSection)
        ' Margins are given in points; the top margin keeps its default value.
        oS.PageSetup.Margins.Bottom = 55
        oS.PageSetup.Margins.Left = 60
        oS.PageSetup.Margins.Right = 52
        ' Page numbering restarts at 1 in Arabic digits, and the page field in the footer shows
        ' this number.
        oS.PageSetup.PageStartingNumber = 1
        oS.PageSetup.RestartPageNumbering = True
        oS.PageSetup.PageNumberStyle = Syncfusion.DocIO.DLS.PageNumberStyle.Arabic



        ' Order matters because body content is appended in call order: the study area comes
        ' first, then the criteria form, which starts on a new page through its own page break.
        AddContentEx_Header(oS)
        AddContentEx_Footer(oS)
        AddContentEx_Gebiet(oS)
        AddContentEx_Bewertung(oS)

        Dim renderer As New Syncfusion.DocToPDFConverter.DocToPDFConverter()
        Dim pdfDocument As Syncfusion.Pdf.PdfDocument = renderer.ConvertToPDF(oDoc)
        renderer.Dispose()
        oDoc.Close()

        Return pdfDocument
    End Function

    ''' <summary>
    ''' Fills the page header with a borderless 2 x 2 table: the monitoring period at top left, the
    ''' location's BfN key at top right, and the species display text across the merged second row.
    ''' A thin grey rule follows the table.
    ''' </summary>
    Private Sub AddContentEx_Header(ByRef oSection As WSection)

        Dim oNewText As IWTextRange
        Dim oNewPara As IWParagraph
        Dim oTable As WTable
        Dim sHEADLINE As String = ""

        ' Looks up the species display text by ID_Art in the application's species data.
        sHEADLINE = _App.NetObjects.ArtData.ArtData(ID_Art).DisplayText

        '####################################################
        '# Der Header beinhaltet die Kopfdaten
        '####################################################
        'Entferne die Border für die Tabelle und alle ihre Zellen
        oTable = TryCast(DirectCast(oSection.HeadersFooters.Header, WTextBody).AddTable(), WTable)
        oTable.TableFormat.Paddings.All = 1
        oTable.TableFormat.Borders.BorderType = BorderStyle.None
        oTable.ResetCells(2, 2)

        oNewPara = oTable.Item(0, 0).AddParagraph()
        ' Both period years are shifted by one. Because + binds tighter than &, the end year is
        ' also incremented before concatenation. For example, if the helpers return 2012 and 2018
        ' for the set year, the header reads "Zeitraum 2013 - 2019".
        oNewText = oNewPara.AppendText("FFH-Monitoring (Arten): Zeitraum " & (_App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Me.Jahr) + 1) & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Me.Jahr) + 1)
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 8
        oNewText.CharacterFormat.Bold = True

        oNewPara = oTable.Item(0, 1).AddParagraph()
        ' This is the first access to Ort in a run; it loads the location that the rest of the
        ' document reuses.
        oNewText = oNewPara.AppendText(Ort.Ort.ID_Ort_FFH_BfN)
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 8
        oNewText.CharacterFormat.Bold = True
        oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Right

        oNewPara = oTable.Item(1, 0).AddParagraph()
        oNewText = oNewPara.AppendText(sHEADLINE)
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 8
        oNewText.CharacterFormat.Bold = True

        ' Merges cells 0 to 1 of row 1 so that the species name can use the full width of the
        ' table.
        oTable.ApplyHorizontalMerge(1, 0, 1)

        'Höhe setzen
        oTable.Rows.Item(0).HeightType = TableRowHeightType.Exactly
        ' Both rows are fixed at exactly 10 points, so long texts cannot make the header taller.
        oTable.Rows.Item(1).HeightType = TableRowHeightType.Exactly
        oTable.Rows.Item(0).Height = 10
        oTable.Rows.Item(1).Height = 10


        'Trennlinie einfügen
        oNewPara = DirectCast(oSection.HeadersFooters.Header, WTextBody).AddParagraph()
        ' The rule shape is 482 points wide and 1 high, the same width as the map picture and as
        ' the criteria table (30 + 211 + 211 + 30), drawn in dark grey with a 0.25 point line.
        Dim oLine As Shape = oNewPara.AppendShape(CType(224, AutoShapeType), 482, 1)
        oLine.LineFormat.Color = Color.FromArgb(50, 50, 50)
        oLine.LineFormat.Weight = 0.25
        oLine.VerticalPosition = 1.0F


    End Sub
    ''' <summary>
    ''' Footer: one centered paragraph holding a thin rule moved 3 points upward and the current
    ''' page number in 8 point Calibri.
    ''' </summary>
    Private Sub AddContentEx_Footer(ByRef oSection As WSection)

        Dim oPara As IWParagraph
        Dim oField As IWField

        oPara = DirectCast(oSection.HeadersFooters.Footer, WTextBody).AddParagraph()
        oPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Center


        'Trennlinie einfügen
        Dim oLine As Shape = oPara.AppendShape(CType(224, AutoShapeType), 482, 1)
        oLine.LineFormat.Color = Color.FromArgb(50, 50, 50)
        oLine.LineFormat.Weight = 0.25
        oLine.VerticalPosition = -3.0F

        ' FieldPage shows the number of the page it is printed on, counted from the restart set in
        ' GetPDFDocumentEx.
        oField = oPara.AppendField("Seite", Syncfusion.DocIO.FieldType.FieldPage)
        oField.CharacterFormat.FontName = "Calibri"
        oField.CharacterFormat.FontSize = 8
    End Sub
    ''' <summary>
    ''' Writes the study area part: the location name, its named sub-areas from the database, an
    ''' optional two-column table of further attributes and geometry statistics, and a map picture.
    ''' The table is sized before it is filled, so the counting block and the filling block must
    ''' test the same conditions.
    ''' </summary>
    Private Sub AddContentEx_Gebiet(ByRef oSection As WSection)
        Dim oNewText As IWTextRange
        Dim oNewPara As IWParagraph
        Dim oT As WTable
        Dim oPic As WPicture
        '----------------------------------------------
        Dim sbTMP As New System.Text.StringBuilder
        Dim oDS As Data.DataSet
        Dim oGeoRefImage As clsGeoRefImage
        Dim bIm As Image
        Dim iAnzahlZeilen As Integer = 0
        Dim iAktuelle_Zeile As Integer = 0
        Dim dblAREA As Double = 0
        Dim dblLENGTH As Double = 0
        '-----------------------------------------------

        oNewPara = oSection.AddParagraph
        oNewText = oNewPara.AppendText("Untersuchungsgebiet:")
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 10
        oNewText.CharacterFormat.Bold = True

        oNewPara.AppendBreak(BreakType.LineBreak)
        oNewPara.AppendBreak(BreakType.LineBreak)

        ' The name goes into the same paragraph as the heading, separated from it by line breaks.
        oNewText = oNewPara.AppendText(Ort.Ort.Ortsbezeichnung)
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 10
        oNewText.CharacterFormat.Bold = False

        oNewPara.AppendBreak(BreakType.LineBreak)

        '#################################################
        '# Teilgebiete holen
        '#################################################
        sbTMP.Clear()
        ' Sub-areas are non-deleted child locations of this location that have an entry for
        ' location type 13 and an ID_Verwendung above -2 or none, sorted by name.
        sbTMP.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung ")
        sbTMP.Append("FROM tblGeometrie ")
        sbTMP.Append("INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=13 ")
        ' FormatGUID formats the parent key for the current OLE DB connection before it is placed
        ' into the SQL text.
        sbTMP.Append("WHERE tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Parent=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " ")
        sbTMP.Append("AND (tblGeometrie.ID_Verwendung > -2 OR tblGeometrie.ID_Verwendung IS NULL) ")
        sbTMP.Append("ORDER BY tblGeometrie.Ortsbezeichnung")
        ' Runs the query inside the application's current transaction and with its command
        ' timeout.
        oDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sbTMP.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        _GUIDs_Ort_TG.Clear()
        ' The Teilgebiete heading appears only if the query returns rows; when every returned name
        ' is blank, the heading still appears with no names under it.
        If oDS.Tables(0).Rows.Count > 0 Then
            oNewPara.AppendBreak(BreakType.LineBreak)

            oNewText = oNewPara.AppendText("Teilgebiete:")
            oNewText.CharacterFormat.FontName = "Calibri"
            oNewText.CharacterFormat.FontSize = 10
            oNewText.CharacterFormat.Bold = True

            oNewPara.AppendBreak(BreakType.LineBreak)
            oNewPara.AppendBreak(BreakType.LineBreak)

            For Each oRowTG As DataRow In oDS.Tables(0).Rows
                ' Rows whose name is empty after trimming are skipped, and their keys are not
                ' collected.
                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRowTG("Ortsbezeichnung"), "").ToString.Trim = "" Then Continue For

                _GUIDs_Ort_TG.Add(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRowTG("GUID_Ort"), "").ToString.Trim)
                oNewText = oNewPara.AppendText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRowTG("Ortsbezeichnung"), ""))
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False

                oNewPara.AppendBreak(BreakType.LineBreak)
            Next

        End If

        ' Counts the rows the Weitere Daten table needs: one for each non-empty attribute and for
        ' a present MTB value, two more for polygon geometry (perimeter and area) and one for line
        ' geometry (length). Points and other types add none. For example, a polygon with only
        ' Nummer and Region set needs 2 + 2 = 4 rows.
        If Ort.Ort.Synonyme.Trim <> "" Then iAnzahlZeilen += 1
        If Ort.Ort.Details.GetWertText(128).Trim <> "" Then iAnzahlZeilen += 1 'Lagebeschreibung
        If Ort.Ort.MTB.HasValue Then iAnzahlZeilen += 1
        If Ort.Ort.Nummer.Trim <> "" Then iAnzahlZeilen += 1
        If Ort.Ort.Region.Trim <> "" Then iAnzahlZeilen += 1
        If Ort.Ort.Biotop.Trim <> "" Then iAnzahlZeilen += 1
        If Ort.Ort.Bemerkung.Trim <> "" Then iAnzahlZeilen += 1

        If Not Ort.Ort.Geometry Is Nothing Then
            Select Case Ort.Ort.Geometry.OgcGeometryType
                Case NetTopologySuite.Geometries.OgcGeometryType.Point
                    'Statistikwerte brauchen wir hier nicht

                Case NetTopologySuite.Geometries.OgcGeometryType.Polygon, NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                    iAnzahlZeilen += 2
                Case NetTopologySuite.Geometries.OgcGeometryType.MultiLineString, NetTopologySuite.Geometries.OgcGeometryType.LineString
                    iAnzahlZeilen += 1
            End Select
        End If


        ' When nothing is counted, both the heading and the table are left out.
        If iAnzahlZeilen > 0 Then
            oNewPara = oSection.AddParagraph
            oNewText = oNewPara.AppendText("Weitere Daten:")
            oNewText.CharacterFormat.FontName = "Calibri"
            oNewText.CharacterFormat.FontSize = 10
            oNewText.CharacterFormat.Bold = True

            oNewPara.AppendBreak(BreakType.LineBreak)

            oT = TryCast(oSection.AddTable(), WTable)
            oT.TableFormat.Paddings.All = 0
            oT.TableFormat.Borders.BorderType = BorderStyle.None
            ' The row count is fixed from iAnzahlZeilen; iAktuelle_Zeile advances once per filled
            ' row and ends equal to that count when the filling conditions match the counting
            ' block.
            oT.ResetCells(iAnzahlZeilen, 2)

            ' The filling order differs from the counting order (Nummer comes before MTB); only
            ' the total number of rows must agree.
            If Ort.Ort.Synonyme.Trim <> "" Then
                oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
                oNewText = oNewPara.AppendText("Synonyme:")
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                ' The label column is set to 150 points in every row that is filled.
                oT.Item(iAktuelle_Zeile, 0).Width = 150

                oNewPara = oT.Item(iAktuelle_Zeile, 1).AddParagraph()
                oNewText = oNewPara.AppendText(Ort.Ort.Synonyme.Trim)
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                iAktuelle_Zeile += 1
            End If


            If Ort.Ort.Details.GetWertText(128).Trim <> "" Then
                oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
                oNewText = oNewPara.AppendText("Lagebeschreibung:")
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                oT.Item(iAktuelle_Zeile, 0).Width = 150

                oNewPara = oT.Item(iAktuelle_Zeile, 1).AddParagraph()
                oNewText = oNewPara.AppendText(Ort.Ort.Details.GetWertText(128).Trim)
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                iAktuelle_Zeile += 1
            End If


            If Ort.Ort.Nummer.Trim <> "" Then
                oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
                oNewText = oNewPara.AppendText("Nummer:")
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                oT.Item(iAktuelle_Zeile, 0).Width = 150

                oNewPara = oT.Item(iAktuelle_Zeile, 1).AddParagraph()
                oNewText = oNewPara.AppendText(Ort.Ort.Nummer.Trim)
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                iAktuelle_Zeile += 1
            End If
            ' MTB is a nullable value, and only a present value gets a row.
            If Ort.Ort.MTB.HasValue Then
                oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
                oNewText = oNewPara.AppendText("MTB:")
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                oT.Item(iAktuelle_Zeile, 0).Width = 150

                oNewPara = oT.Item(iAktuelle_Zeile, 1).AddParagraph()
                oNewText = oNewPara.AppendText(Ort.Ort.MTB.Value)
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                iAktuelle_Zeile += 1
            End If
            If Ort.Ort.Region.Trim <> "" Then
                oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
                oNewText = oNewPara.AppendText("Region:")
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                oT.Item(iAktuelle_Zeile, 0).Width = 150

                oNewPara = oT.Item(iAktuelle_Zeile, 1).AddParagraph()
                oNewText = oNewPara.AppendText(Ort.Ort.Region.Trim)
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                iAktuelle_Zeile += 1
            End If
            If Ort.Ort.Biotop.Trim <> "" Then
                oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
                oNewText = oNewPara.AppendText("Biotop:")
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                oT.Item(iAktuelle_Zeile, 0).Width = 150

                oNewPara = oT.Item(iAktuelle_Zeile, 1).AddParagraph()
                oNewText = oNewPara.AppendText(Ort.Ort.Biotop.Trim)
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                iAktuelle_Zeile += 1
            End If
            If Ort.Ort.Bemerkung.Trim <> "" Then
                oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
                oNewText = oNewPara.AppendText("Bemerkung:")
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                oT.Item(iAktuelle_Zeile, 0).Width = 150

                oNewPara = oT.Item(iAktuelle_Zeile, 1).AddParagraph()
                oNewText = oNewPara.AppendText(Ort.Ort.Bemerkung.Trim)
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
                iAktuelle_Zeile += 1
            End If


            If Not Ort.Ort.Geometry Is Nothing Then
                Select Case Ort.Ort.Geometry.OgcGeometryType
                    Case NetTopologySuite.Geometries.OgcGeometryType.Point
                        'Statistikwerte brauchen wir hier nicht

                    Case NetTopologySuite.Geometries.OgcGeometryType.Polygon, NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                        'Fläche
                        _App.NetObjects.GISFunctions.GetAreaAndLength(Ort.Ort.Geometry, 4326, dblAREA, dblLENGTH)

                        ' GetAreaAndLength, called with the argument 4326, fills dblAREA and
                        ' dblLENGTH by reference. The perimeter row is written first and the area
                        ' row second, which matches the two rows counted for polygons.
                        oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
                        oNewText = oNewPara.AppendText("Umfang:")
                        oNewText.CharacterFormat.FontName = "Calibri"
                        oNewText.CharacterFormat.FontSize = 10
                        oNewText.CharacterFormat.Bold = False
                        oT.Item(iAktuelle_Zeile, 0).Width = 150

                        oNewPara = oT.Item(iAktuelle_Zeile, 1).AddParagraph()
                        ' Values are shown with thousands grouping and two decimals in the current
                        ' culture; for example, 1234.5 becomes 1,234.50 under an English culture
                        ' or 1.234,50 under a German one.
                        oNewText = oNewPara.AppendText(dblLENGTH.ToString("#,##0.00") & " m")
                        oNewText.CharacterFormat.FontName = "Calibri"
                        oNewText.CharacterFormat.FontSize = 10
                        oNewText.CharacterFormat.Bold = False
                        iAktuelle_Zeile += 1

                        oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
                        oNewText = oNewPara.AppendText("Fläche:")
                        oNewText.CharacterFormat.FontName = "Calibri"
                        oNewText.CharacterFormat.FontSize = 10
                        oNewText.CharacterFormat.Bold = False
                        oT.Item(iAktuelle_Zeile, 0).Width = 150

                        oNewPara = oT.Item(iAktuelle_Zeile, 1).AddParagraph()
                        oNewText = oNewPara.AppendText(dblAREA.ToString("#,##0.00") & " m²")
                        oNewText.CharacterFormat.FontName = "Calibri"
                        oNewText.CharacterFormat.FontSize = 10
                        oNewText.CharacterFormat.Bold = False
                        iAktuelle_Zeile += 1

                    Case NetTopologySuite.Geometries.OgcGeometryType.LineString, NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                        'Linie
                        _App.NetObjects.GISFunctions.GetAreaAndLength(Ort.Ort.Geometry, 4326, dblAREA, dblLENGTH)

                        ' Lines fill a single Länge row from the same call and use only its length
                        ' result.
                        oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
                        oNewText = oNewPara.AppendText("Länge:")
                        oNewText.CharacterFormat.FontName = "Calibri"
                        oNewText.CharacterFormat.FontSize = 10
                        oNewText.CharacterFormat.Bold = False
                        oT.Item(iAktuelle_Zeile, 0).Width = 150

                        oNewPara = oT.Item(iAktuelle_Zeile, 1).AddParagraph()
                        oNewText = oNewPara.AppendText(dblLENGTH.ToString("#,##0.00") & " m")
                        oNewText.CharacterFormat.FontName = "Calibri"
                        oNewText.CharacterFormat.FontSize = 10
                        oNewText.CharacterFormat.Bold = False
                        iAktuelle_Zeile += 1
                End Select

            End If

            oNewPara.AppendBreak(BreakType.LineBreak)
        End If

        ' A map is requested for any of the six simple and multi geometry types; any other type,
        ' or a missing geometry, produces no map.
        If Not Ort.Ort.Geometry Is Nothing Then
            Select Case Ort.Ort.Geometry.OgcGeometryType
                Case NetTopologySuite.Geometries.OgcGeometryType.Point, NetTopologySuite.Geometries.OgcGeometryType.LineString, NetTopologySuite.Geometries.OgcGeometryType.Polygon, NetTopologySuite.Geometries.OgcGeometryType.MultiPoint, NetTopologySuite.Geometries.OgcGeometryType.MultiLineString, NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon


                    ' This paragraph is added before it is known whether an image exists, so it
                    ' stays empty when no image is produced.
                    oNewPara = oSection.AddParagraph

                    ' Builds a georeferenced picture of the location using the three map settings
                    ' read from the registry; the remaining numeric arguments are passed through
                    ' unchanged.
                    oGeoRefImage = _App.NetObjects.Functions.GetOrtImage(Ort.Ort, Me.MapImageMapMode, Me.MapImageProviderGUID, Me.MapImageWMSServiceGroup, 2007, 1332, 30, 8, 6, 0)
                    If Not oGeoRefImage Is Nothing Then

                        ' Adds a scale bar to the picture. Either this step or the picture request
                        ' may yield Nothing, and in that case the map heading is skipped as well.
                        bIm = oGeoRefImage.ImageWithScaleBar(14)


                        If Not bIm Is Nothing Then
                            oNewText = oNewPara.AppendText("Karte des Untersuchungsgebietes:")
                            oNewText.CharacterFormat.FontName = "Calibri"
                            oNewText.CharacterFormat.FontSize = 10
                            oNewText.CharacterFormat.Bold = True

                            oNewPara.AppendBreak(BreakType.LineBreak)

                            oNewPara = oSection.AddParagraph
                            oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Left
                            ' The aspect ratio is locked before the width is set, so the height
                            ' follows the 482 point content width.
                            oPic = DirectCast(oNewPara.AppendPicture(bIm), WPicture)
                            oPic.LockAspectRatio = True
                            oPic.Width = 482

                            ' The bitmap is disposed once it has been appended to the document.
                            bIm.Dispose()
                            bIm = Nothing

                        End If
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Creates the criteria form on a new page: a four-column table with one row per criterion from
    ''' KBSItems, then a legend explaining the icons. The counting loop and the filling loop filter
    ''' rows by OnlyBFNParameter in the same way, so the preset row count fits.
    ''' </summary>
    Private Sub AddContentEx_Bewertung(ByRef oSection As WSection)

        Dim oNewText As IWTextRange
        Dim oNewPara As IWParagraph
        Dim oT As WTable
        Dim oPic As WPicture
        Dim dt As DataTable
        '----------------------------------------------
        Dim sbTMP As New System.Text.StringBuilder
        Dim iCountTableItem As Integer = 0
        Dim iAktuelle_Zeile As Integer = 0
        Dim bIsOK As Boolean = False
        Dim bNeedBegruendung As Boolean = False

        '################################################################
        '# Erfassungsbogen für FFH-Merkmale
        '################################################################
        oNewPara = oSection.AddParagraph

        'Add hard page break.
        oNewPara.AppendBreak(BreakType.PageBreak)

        ' The heading sits in the paragraph after the page break, so it is the first line of the
        ' new page.
        oNewText = oNewPara.AppendText("Erfassungsbogen für FFH-Merkmale:")
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 10
        oNewText.CharacterFormat.Bold = True

        oNewPara.AppendBreak(BreakType.LineBreak)

        ' The location and the flags must be set before DataTable is read, because the list was
        ' created with species and year only; this form turns AddParameter and AddZusatzInfo on
        ' and UseZusatzInfoTG off.
        With KBSItems
            .GUID_Ort = Me.GUID_Ort
            .AddParameter = True
            .AddZusatzInfo = True
            .UseZusatzInfoTG = False
        End With
        dt = KBSItems.DataTable

        ' The first pass only counts the rows that will be printed; when OnlyBFNParameter is True,
        ' rows whose ID_Mapping reads as "0" are skipped.
        For Each ROW As DataRow In dt.Rows
            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("ID_Mapping"), 0).ToString.Trim = "0" AndAlso OnlyBFNParameter = True Then Continue For
            iCountTableItem += 1
        Next

        oT = TryCast(oSection.AddTable(), WTable)
        oT.TableFormat.Paddings.All = 2
        oT.TableFormat.Borders.BorderType = BorderStyle.Single
        ' One extra row is added for the header; for example, 12 printed criteria give 13 rows.
        ' The column widths set below, 30, 211, 211 and 30, add up to 482 points.
        oT.ResetCells(iCountTableItem + 1, 4)  'Die Kopfzeile kommt dazu
        ' Each row is kept whole instead of being split across a page break.
        For k As Integer = 0 To oT.Rows.Count - 1
            oT.Rows.Item(k).RowFormat.IsBreakAcrossPages = False
        Next


        ' Header row: the two icon columns stay empty, and the two text columns get centered
        ' captions.
        oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
        oNewText = oNewPara.AppendText("")
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 10
        oNewText.CharacterFormat.Bold = True
        oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Center
        oT.Item(iAktuelle_Zeile, 0).Width = 30


        oNewPara = oT.Item(iAktuelle_Zeile, 1).AddParagraph()
        oNewText = oNewPara.AppendText("Zusatzinformation / Merkmal")
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 10
        oNewText.CharacterFormat.Bold = True
        oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Center
        oT.Item(iAktuelle_Zeile, 1).Width = 211


        oNewPara = oT.Item(iAktuelle_Zeile, 2).AddParagraph()
        oNewText = oNewPara.AppendText("Wert / Begründung")
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 10
        oNewText.CharacterFormat.Bold = True
        oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Center
        oT.Item(iAktuelle_Zeile, 2).Width = 211


        oNewPara = oT.Item(iAktuelle_Zeile, 3).AddParagraph()
        oNewText = oNewPara.AppendText("")
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 10
        oNewText.CharacterFormat.Bold = True
        oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Center
        oT.Item(iAktuelle_Zeile, 3).Width = 30

        iAktuelle_Zeile += 1

        ' The second pass fills one row per printed criterion, starting at row 1 below the header.
        For Each ROW As DataRow In dt.Rows
            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("ID_Mapping"), 0).ToString.Trim = "0" AndAlso OnlyBFNParameter = True Then Continue For

            ' Icon in column 0: data types 6 to 17 get the info icon, other rows with a non-zero
            ' ID_Mapping get the green arrow, and the rest get an empty cell.
            Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("ID_DataType"), 0)
                Case 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17
                    oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
                    oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Center

                    oPic = DirectCast(oNewPara.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.icon_InfoKompendium_16)), WPicture)
                    oPic.LockAspectRatio = True
                    oPic.Width = 10
                    oT.Item(iAktuelle_Zeile, 0).Width = 30

                Case Else
                    If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("ID_Mapping"), 0).ToString.Trim <> "0" Then

                        oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
                        oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Center

                        oPic = DirectCast(oNewPara.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PfeilGruenKreis_16)), WPicture)
                        oPic.LockAspectRatio = True
                        oPic.Width = 10
                        oT.Item(iAktuelle_Zeile, 0).Width = 30
                    Else
                        oNewPara = oT.Item(iAktuelle_Zeile, 0).AddParagraph()
                        oNewText = oNewPara.AppendText("")
                        oNewText.CharacterFormat.FontName = "Calibri"
                        oNewText.CharacterFormat.FontSize = 10
                        oNewText.CharacterFormat.Bold = False
                        oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Center
                        oT.Item(iAktuelle_Zeile, 0).Width = 30
                        If OnlyBFNParameter = True Then Continue For
                    End If

            End Select

            ' Column 1 is built as one HTML span: the criterion in bold, then each non-empty
            ' Kriterium_Info, Einheit, A, B and C value on its own line.
            sbTMP.Clear()
            ' Every database value is HTML-encoded before it is inserted, so markup characters in
            ' criteria texts cannot break the span. For example, "a < b" becomes "a &lt; b".
            sbTMP.Append("<span style=""font-family: calibri; font-size:12px"">")
            sbTMP.Append("<b>" & Web.HttpUtility.HtmlEncode(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("Kriterium"), "").ToString.Trim) & "</b>")
            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("Kriterium_Info"), "").ToString.Trim <> "" Then
                sbTMP.Append("<br/>")
                sbTMP.Append(Web.HttpUtility.HtmlEncode(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("Kriterium_Info"), "").ToString.Trim))
            End If

            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("Einheit"), "").ToString.Trim <> "" Then
                sbTMP.Append("<br/>")
                sbTMP.Append("Einheit: " & Web.HttpUtility.HtmlEncode(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("Einheit"), "").ToString.Trim))
            End If

            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("A"), "").ToString.Trim <> "" Then
                sbTMP.Append("<br/>")
                sbTMP.Append("A: " & Web.HttpUtility.HtmlEncode(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("A"), "").ToString.Trim))
            End If
            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("B"), "").ToString.Trim <> "" Then
                sbTMP.Append("<br/>")
                sbTMP.Append("B: " & Web.HttpUtility.HtmlEncode(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("B"), "").ToString.Trim))
            End If
            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("C"), "").ToString.Trim <> "" Then
                sbTMP.Append("<br/>")
                sbTMP.Append("C: " & Web.HttpUtility.HtmlEncode(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("C"), "").ToString.Trim))
            End If

            sbTMP.Append("</span>")

            ' AppendHTML turns the span into formatted text inside the cell.
            oNewPara = oT.Item(iAktuelle_Zeile, 1).AddParagraph()
            oNewPara.AppendHTML(sbTMP.ToString)
            oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Left
            oT.Item(iAktuelle_Zeile, 1).Width = 211

            oNewPara = oT.Item(iAktuelle_Zeile, 2).AddParagraph()
            ' Column 2 is left blank but given five empty lines, so each row has writing space for
            ' a value or a justification.
            oNewPara.AppendHTML("<br/>&nbsp;<br/>&nbsp;<br/>&nbsp;<br/>&nbsp;<br/>&nbsp;")
            oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Left
            oT.Item(iAktuelle_Zeile, 2).Width = 211

            oNewPara = oT.Item(iAktuelle_Zeile, 3).AddParagraph()
            oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Center

            ' bIsOK stays True only as long as no marker icon has been placed in column 3.
            bIsOK = True
            bNeedBegruendung = False
            ' A non-zero Flag_Begruendung requests the justification icon.
            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("Flag_Begruendung"), 0) Then bNeedBegruendung = True

            ' A non-empty IDs_Required text marks the criterion as mandatory and adds the
            ' mandatory icon.
            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ROW("IDs_Required"), "").ToString.Trim <> "" Then
                oPic = DirectCast(oNewPara.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FFH_Pflichtkriterium_16)), WPicture)
                oPic.LockAspectRatio = True
                oPic.Width = 10
                bIsOK = False

            End If
            If bNeedBegruendung Then
                ' When both icons apply, a line break separates the mandatory icon from the
                ' justification icon.
                If bIsOK = False Then oNewPara.AppendText(vbNewLine)

                oPic = DirectCast(oNewPara.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FFH_Begruendungskriterium_16)), WPicture)
                oPic.LockAspectRatio = True
                oPic.Width = 10
                bIsOK = False

            End If
            ' When neither icon applies, column 3 receives an empty Calibri paragraph instead.
            If bIsOK Then
                oNewPara = oT.Item(iAktuelle_Zeile, 3).AddParagraph()
                oNewText = oNewPara.AppendText("")
                oNewText.CharacterFormat.FontName = "Calibri"
                oNewText.CharacterFormat.FontSize = 10
                oNewText.CharacterFormat.Bold = False
            End If


            oT.Item(iAktuelle_Zeile, 3).Width = 30

            iAktuelle_Zeile += 1
        Next

        'Legende erstellen.
        oNewPara = oSection.AddParagraph
        ' An empty paragraph with 6 points of space before it separates the form table from the
        ' legend.
        oNewPara.AppendText("")
        oNewPara.ParagraphFormat.BeforeSpacing = 6
        oT = DirectCast(oSection.AddTable(), WTable)
        oT.TableFormat.Borders.BorderType = BorderStyle.None
        ' Five rows: the heading, then one row for each of the four icons the form can show, in
        ' the order info, green arrow, mandatory, justification.
        oT.ResetCells(5, 2)


        oNewPara = oT.Item(0, 0).AddParagraph()
        oNewText = oNewPara.AppendText("Legende")
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 10
        oNewText.CharacterFormat.Bold = True
        oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Left

        oNewPara = oT.Item(1, 0).AddParagraph()

        ' Legend icons come from the same resources and use the same 10 point width as in the
        ' form, placed in a narrower 20 point column.
        oPic = DirectCast(oNewPara.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.icon_InfoKompendium_16)), WPicture)
        oPic.LockAspectRatio = True
        oPic.Width = 10
        oT.Item(1, 0).Width = 20

        oNewPara = oT.Item(1, 1).AddParagraph()
        oNewText = oNewPara.AppendText("Zusatzinformation")
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 10
        oNewText.CharacterFormat.Bold = False
        oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Left

        oNewPara = oT.Item(2, 0).AddParagraph()
        oPic = DirectCast(oNewPara.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PfeilGruenKreis_16)), WPicture)
        oPic.LockAspectRatio = True
        oPic.Width = 10
        oT.Item(2, 0).Width = 20

        oNewPara = oT.Item(2, 1).AddParagraph()
        oNewText = oNewPara.AppendText("Bewertungsmerkmal des BfN")
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 10
        oNewText.CharacterFormat.Bold = False
        oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Left

        oNewPara = oT.Item(3, 0).AddParagraph()
        oPic = DirectCast(oNewPara.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FFH_Pflichtkriterium_16)), WPicture)
        oPic.LockAspectRatio = True
        oPic.Width = 10
        oT.Item(3, 0).Width = 20

        oNewPara = oT.Item(3, 1).AddParagraph()
        oNewText = oNewPara.AppendText("Pflichtmerkmal")
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 10
        oNewText.CharacterFormat.Bold = False
        oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Left

        oNewPara = oT.Item(4, 0).AddParagraph()
        oPic = DirectCast(oNewPara.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FFH_Begruendungskriterium_16)), WPicture)
        oPic.LockAspectRatio = True
        oPic.Width = 10
        oT.Item(4, 0).Width = 20

        oNewPara = oT.Item(4, 1).AddParagraph()
        oNewText = oNewPara.AppendText("Begründung notwendig")
        oNewText.CharacterFormat.FontName = "Calibri"
        oNewText.CharacterFormat.FontSize = 10
        oNewText.CharacterFormat.Bold = False
        oNewPara.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Left


    End Sub

#End Region
End Class
