' Builds a PDF summary for one site, one species and one data period. It does this by filling a
' Syncfusion DocIO Word document and then converting it to PDF. GetPDFDocumentEx drives the work:
' it sets up the page, header and footer, writes the site section, loops over every year of the
' period writing assessment tables, sub-area tables and overall assessments, and ends with the
' observation list. The site section fills _GUIDs_Ort_TG, which the per-year sub-area pass reads,
' so the site section must run first. The lazily built Ort and KBSItems objects are shared by
' every section and are dropped whenever a key property changes.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.PDF.SyncfusionPDF
Imports NORNERIO.Standard.RessourcenFiles
Imports System.Text
Imports System.Web
Imports Syncfusion.DocIO.DLS
Imports Syncfusion.DocIO


Public Class clsFFHSummaryPDF

    ''' <summary>
    ''' Application context that supplies the database connection, registry settings, lookup data
    ''' and helper functions. It is assigned through the Application property, and that assignment
    ''' also discards the cached data objects.
    ''' </summary>
    Private _App As clsApplication

    Private WithEvents _Doc As PDFDocument
    ''' <summary>
    ''' Holds the site GUID exactly as it was assigned; the GUID_Ort getter returns it in standard
    ''' format, so code in this class reads the property rather than this field.
    ''' </summary>
    Private _GUID_Ort As String = ""
    Private _ID_Art As Integer
    Private _Jahr As Integer

    ''' <summary>
    ''' Cached monitoring-site object built from _App, ID_Art, Mode and GUID_Ort. ClearData resets
    ''' it to Nothing so the next read of Ort rebuilds it with the current values.
    ''' </summary>
    Private _Ort As clsFFHMonitoringOrt

    ''' <summary>
    ''' Cached assessment-item source shared by every assessment section. Each section overwrites
    ''' its Jahr, GUID_Ort and flags before reading a table from it, so no section may rely on
    ''' settings left behind by another.
    ''' </summary>
    Private _KBSItems As clsFFHKBSItems

    ''' <summary>
    ''' GUIDs of the named sub-areas found by AddContentEx_Gebiet, in name order.
    ''' AddContentEx_Bewertung_TGs reads this list once per year, so it is only filled correctly
    ''' after the site section has run.
    ''' </summary>
    Private _GUIDs_Ort_TG As New List(Of String)
    ''' <summary>
    ''' Defaults to monitoring mode. The value is passed to the clsFFHMonitoringOrt constructor when
    ''' Ort is built.
    ''' </summary>
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring

    Private ReadOnly Property Font As PDFFont = New PDFFont

    ''' <summary>
    ''' Returns the map provider GUID used for the site map. It starts from a fixed default and only
    ''' consults the registry when the map mode is WebTileServer.
    ''' </summary>
    Private ReadOnly Property MapImageProviderGUID As String
        Get
            Dim res As String
            res = "40ef6798-f8b3-4f50-a30f-6ddd98885795"


            ' In tile-server mode the user's stored "MapType" setting replaces the default. The
            ' same registry key is read as a number in MapImageWMSServiceGroup when the mode is
            ' WMS.
            If MapImageMapMode = clsEnums.eMapImageModus.WebTileServer Then
                res = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapType", "40ef6798-f8b3-4f50-a30f-6ddd98885795")
                ' A stored value that does not parse as a GUID, for example a numeric WMS group
                ' left over from WMS mode, falls back to the default GUID.
                If clsGlobalFunctions.IsGUID(res.Trim) = False Then
                    res = "40ef6798-f8b3-4f50-a30f-6ddd98885795"
                End If
            End If

            Return res
        End Get
    End Property
    ''' <summary>
    ''' Reads the stored map mode on every access; when no setting exists the default string "2" is
    ''' converted to the enum. MapImageProviderGUID and MapImageWMSServiceGroup both call it, so a
    ''' single map request reads the registry several times.
    ''' </summary>
    Private ReadOnly Property MapImageMapMode As clsEnums.eMapImageModus
        Get
            Dim res As clsEnums.eMapImageModus = CType(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapMode", CStr(2))), clsEnums.eMapImageModus)
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Returns the WMS service group for the site map, defaulting to Luftbild. The stored setting
    ''' is only used when the map mode is WMS.
    ''' </summary>
    Private ReadOnly Property MapImageWMSServiceGroup As clsEnums.eMapImageWMSServiceGroup
        Get
            Dim res As clsEnums.eMapImageWMSServiceGroup
            res = clsEnums.eMapImageWMSServiceGroup.Luftbild

            Dim s As String = ""

            If MapImageMapMode = clsEnums.eMapImageModus.WMS Then
                ' In WMS mode the "MapType" setting is taken as the enum's numeric value. A
                ' non-numeric entry, such as a provider GUID saved while in tile mode, leaves the
                ' Luftbild default in place.
                s = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapType", "2")
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s.Trim) = True Then
                    res = CType(CInt(s.Trim), clsEnums.eMapImageWMSServiceGroup)
                End If
            End If

            Return res
        End Get
    End Property
    ''' <summary>
    ''' Creates the assessment-item source on first use. ID_Art and the Bundesland of the current
    ''' Application are copied in only at that moment, which is why changing ID_Art or Application
    ''' must go through ClearData.
    ''' </summary>
    Private ReadOnly Property KBSItems As clsFFHKBSItems
        Get
            If _KBSItems Is Nothing Then
                _KBSItems = New clsFFHKBSItems(_App)
                With _KBSItems
                    .ID_Art = ID_Art
                    .Bundesland = Application.System.Bundesland
                End With
            End If

            Return _KBSItems
        End Get
    End Property
    ''' <summary>
    ''' Builds the site object on first use from the current ID_Art, Mode and GUID_Ort. Every
    ''' section reads site data through Ort.Ort, so all of them share this one instance.
    ''' </summary>
    Private ReadOnly Property Ort As clsFFHMonitoringOrt
        Get
            If _Ort Is Nothing Then
                _Ort = New clsFFHMonitoringOrt(_App, ID_Art, Mode, GUID_Ort)
            End If

            Return _Ort
        End Get
    End Property

    ''' <summary>
    ''' The getter always returns the standard-formatted form of the stored GUID. The setter keeps
    ''' the raw value and invalidates the cached site and assessment objects.
    ''' </summary>
    Public Property GUID_Ort As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            _GUID_Ort = value

            ' The cached Ort is keyed on this GUID, so it has to be rebuilt; without this call the
            ' PDF would describe the previous site.
            ClearData()
        End Set
    End Property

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
    ''' When True, the assessment tables leave out every row whose ID_Mapping is 0. The filter is
    ''' applied while rendering, so changing this flag does not need ClearData.
    ''' </summary>
    Public Property OnlyBFNParameter As Boolean = False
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

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value

            ClearData()
        End Set
    End Property

    ''' <summary>
    ''' Drops both lazy caches so the next access rebuilds them from the current ID_Art, Mode,
    ''' GUID_Ort and Application. _GUIDs_Ort_TG is not touched here; AddContentEx_Gebiet clears it
    ''' itself.
    ''' </summary>
    Private Sub ClearData()
        _Ort = Nothing
        _KBSItems = Nothing
    End Sub


    ' SYNCFUSION

    Public Function GetPDFDocumentEx() As Syncfusion.Pdf.PdfDocument
        ' Guard clauses: without a connection, a site GUID, a species ID or a year, the function
        ' leaves through Exit Function and so returns Nothing instead of a document.
        If _App.Database.OLEDBConnection Is Nothing Then
            Exit Function
        End If

        If clsGlobalFunctions.GUID_Empty(GUID_Ort) = True Then
            Exit Function
        End If

        If ID_Art = 0 Then
            Exit Function
        End If

        If Jahr = 0 Then
            Exit Function
        End If

        ' The report is assembled as a one-section Word document and only turned into a PDF at the
        ' end, so all layout goes through DocIO tables, paragraphs and shapes.
        Dim oDoc As New Syncfusion.DocIO.DLS.WordDocument


        Dim oDocSection As Syncfusion.DocIO.DLS.WSection = TryCast(oDoc.AddSection(),
                                                  Syncfusion.DocIO.DLS.WSection)

        ' Page numbering restarts at 1 in Arabic style for the footer page field. Every full-width
        ' element in the report (the header and footer rules, the map and the tables) is sized to
        ' 482 points.
        oDocSection.PageSetup.Margins.Bottom = 55
        oDocSection.PageSetup.Margins.Left = 60
        oDocSection.PageSetup.Margins.Right = 52
        oDocSection.PageSetup.PageStartingNumber = 1
        oDocSection.PageSetup.RestartPageNumbering = True
        oDocSection.PageSetup.PageNumberStyle = Syncfusion.DocIO.DLS.PageNumberStyle.Arabic

        ' Header and footer belong to the section's HeadersFooters, so they can be added before
        ' the body and still repeat on every page.
        AddContentEx_Header(oDocSection)
        AddContentEx_Footer(oDocSection)


        ' Must come before the year loop. Besides writing the site details and map, it refills
        ' _GUIDs_Ort_TG, which AddContentEx_Bewertung_TGs reads for every year.
        AddContentEx_Gebiet(oDocSection)

        ' Set once per year by AddContentEx_Bewertung. The loop runs inclusively from the period
        ' start year to the end year; if the period functions return 2013 and 2018, six years are
        ' written, each passed to the section methods as their Jahr parameter.
        Dim bHasDataInGesamtbewertungen As Boolean

        ' Gesamtbewertungen
        For index = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) To _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr)
            ' Returns True only when at least one of the year's assessment rows carries a
            ' non-empty GUID_Bewertung. In that case the method has already written its page break
            ' and table.
            bHasDataInGesamtbewertungen = AddContentEx_Bewertung(oDocSection, index)

            ' Sub-area tables are written for every year whether or not the main site had
            ' assessment data. Their own data check decides whether anything appears.
            AddContentEx_Bewertung_TGs(oDocSection, index)

            ' The overall assessment is only attempted after a year whose main assessment had
            ' data. Even then AddContentEx_Gesamtbewertung makes its own check of the rows and may
            ' write nothing.
            If bHasDataInGesamtbewertungen = True Then
                AddContentEx_Gesamtbewertung(oDocSection, index)
            End If

        Next

        ' Beobachtungsdaten
        AddContentEx_Beobachtungsdaten(oDocSection)

        ' Converts the finished Word document into a Syncfusion PdfDocument that is handed back to
        ' the caller.
        Dim oConv As New Syncfusion.DocToPDFConverter.DocToPDFConverter()
        Dim pdfDoc As Syncfusion.Pdf.PdfDocument
        ' The Finally block disposes the converter and closes the Word document even when
        ' ConvertToPDF throws. The exception still reaches the caller, and no PDF is returned in
        ' that case.
        Try
            pdfDoc = oConv.ConvertToPDF(oDoc)
        Finally
            oConv.Dispose()
            oDoc.Close()
        End Try

        ' Reached only when every guard passed and conversion succeeded.
        Return pdfDoc
    End Function

    ''' <summary>
    ''' Builds the repeating page header: a borderless 2x2 table with fixed row heights, followed by
    ''' a thin horizontal rule.
    ''' </summary>
    Private Sub AddContentEx_Header(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
        Dim sOrtLabel As String = ""
        ' Takes the DisplayText of the ArtData entry for ID_Art; it is printed in the header's
        ' second, merged row.
        sOrtLabel = Application.NetObjects.ArtData.ArtData(ID_Art).DisplayText


        ' The section header is used as a WTextBody so a table can be placed in it. Padding of 1
        ' and no borders make the table read as plain header lines.
        Dim oTable As Syncfusion.DocIO.DLS.WTable = TryCast((TryCast(oSection.HeadersFooters.Header, Syncfusion.DocIO.DLS.WTextBody)).AddTable(), Syncfusion.DocIO.DLS.WTable)
        oTable.TableFormat.Paddings.All = 1
        oTable.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.None
        oTable.ResetCells(2, 2)
        Dim Para As Syncfusion.DocIO.DLS.IWParagraph = CType(oTable(0, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        Dim txt As Syncfusion.DocIO.DLS.IWTextRange
        ' The period bounds are added numerically before concatenation because + binds tighter
        ' than &. If the functions return 2013 and 2018, the header reads "Zeitraum 2014 - 2019",
        ' while the observation heading further down prints the bounds unchanged.
        txt = Para.AppendText("FFH-Monitoring (Arten): Zeitraum " & Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) + 1 & " - " & Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) + 1)
        txt.CharacterFormat.FontName = "Calibri"
        txt.CharacterFormat.FontSize = 8
        txt.CharacterFormat.Bold = True
        Para = CType(oTable(0, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        ' The site's ID_Ort_FFH_BfN goes into the top-right cell and is right-aligned, opposite
        ' the period text.
        txt = Para.AppendText(Ort.Ort.ID_Ort_FFH_BfN)
        txt.CharacterFormat.FontName = "Calibri"
        txt.CharacterFormat.FontSize = 8
        txt.CharacterFormat.Bold = True
        Para.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Right
        Para = CType(oTable(1, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        txt = Para.AppendText(sOrtLabel)
        txt.CharacterFormat.FontName = "Calibri"
        txt.CharacterFormat.FontSize = 8
        txt.CharacterFormat.Bold = True
        ' Merges cells 0 to 1 of row 1, so the label spans the full header width.
        oTable.ApplyHorizontalMerge(1, 0, 1)
        ' Exact 10-point row heights keep the header compact however the 8-point text would
        ' otherwise size the rows.
        oTable.Rows(0).HeightType = Syncfusion.DocIO.DLS.TableRowHeightType.Exactly
        oTable.Rows(1).HeightType = Syncfusion.DocIO.DLS.TableRowHeightType.Exactly

        oTable.Rows(0).Height = 10
        oTable.Rows(1).Height = 10

        Para = CType(oSection.HeadersFooters.Header, Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        ' A 482 x 1 rectangle with a 0.25-point dark grey outline stands in for a horizontal rule
        ' under the header table.
        Dim shape2 As Syncfusion.DocIO.DLS.Shape = Para.AppendShape(Syncfusion.DocIO.DLS.AutoShapeType.Rectangle, 482, 1)
        shape2.LineFormat.Color = System.Drawing.Color.FromArgb(50, 50, 50)
        shape2.LineFormat.Weight = 0.25
        shape2.VerticalPosition = 1
    End Sub
    ''' <summary>
    ''' Builds the footer: a centred paragraph holding a thin rule and the current page number.
    ''' </summary>
    Private Sub AddContentEx_Footer(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
        Dim txtBody As Syncfusion.DocIO.DLS.WTextBody = oSection.HeadersFooters.Footer
        Dim Para As Syncfusion.DocIO.DLS.IWParagraph = txtBody.AddParagraph()

        Para.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center

        ' Same 482 x 1 rule as in the header; its vertical position of -3 places it just above the
        ' page number.
        Dim shapeF2 As Syncfusion.DocIO.DLS.Shape = Para.AppendShape(Syncfusion.DocIO.DLS.AutoShapeType.Rectangle, 482, 1)
        shapeF2.LineFormat.Weight = 0.25
        shapeF2.LineFormat.Color = System.Drawing.Color.FromArgb(50, 50, 50)
        shapeF2.VerticalPosition = -3


        ' A page-number field. The page setup restarts numbering at 1, so the first page of this
        ' report shows 1.
        Dim oField As Syncfusion.DocIO.DLS.IWField = Para.AppendField("Seite", Syncfusion.DocIO.FieldType.FieldPage)
        CType(oField, Syncfusion.DocIO.DLS.IWTextRange).CharacterFormat.FontName = "Calibri"
        CType(oField, Syncfusion.DocIO.DLS.IWTextRange).CharacterFormat.FontSize = 8
    End Sub

    ''' <summary>
    ''' Writes the site section: the site name, any named sub-areas, an optional table of further
    ''' data and an optional map. As a side effect it rebuilds _GUIDs_Ort_TG for the later per-year
    ''' sub-area tables.
    ''' </summary>
    Private Sub AddContentEx_Gebiet(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
        Dim oPara As Syncfusion.DocIO.DLS.IWParagraph
        Dim sText As Syncfusion.DocIO.DLS.IWTextRange

        Dim sSQL As New Text.StringBuilder
        Dim ds As DataSet
        Dim iAnzahlX As Integer = 0
        Dim iAnzahlY As Integer = 0
        Dim dFlaeche As Double = 0.0
        Dim dUmfang As Double = 0.0

        ' Heading, site name and sub-area names all go into this single paragraph, separated by
        ' line breaks instead of separate paragraphs.
        oPara = oSection.AddParagraph()

        sText = oPara.AppendText("Untersuchnugsgebiet:")
        sText.CharacterFormat.FontName = "Calibri"
        sText.CharacterFormat.FontSize = 10
        sText.CharacterFormat.Bold = True

        oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
        oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)


        sText = oPara.AppendText(Ort.Ort.Ortsbezeichnung)
        sText.CharacterFormat.FontName = "Calibri"
        sText.CharacterFormat.FontSize = 10
        sText.CharacterFormat.Bold = False

        oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

        ' Child geometries of this site (GUID_Parent equals the site GUID) that have location type
        ' 13, are not deleted, and have ID_Verwendung above -2 or null. They are ordered by name,
        ' so both the list here and the later sub-area tables follow alphabetical order.
        sSQL.Clear()
        sSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung ")
        sSQL.Append("FROM tblGeometrie ")
        sSQL.Append("INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=13 ")
        sSQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Parent=" & clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " ")
        sSQL.Append("AND (tblGeometrie.ID_Verwendung > -2 OR tblGeometrie.ID_Verwendung IS NULL) ")
        sSQL.Append("ORDER BY tblGeometrie.Ortsbezeichnung")
        ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        ' Cleared before filling so that a second run over the same object does not repeat
        ' sub-areas in the per-year tables.
        _GUIDs_Ort_TG.Clear()

        ' The "Teilgebiete" heading is written only when the query returned at least one row, even
        ' if every row later turns out to have a blank name.
        If ds.Tables(0).Rows.Count > 0 Then
            oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

            sText = oPara.AppendText("Teilgebiete:")
            sText.CharacterFormat.FontName = "Calibri"
            sText.CharacterFormat.FontSize = 10
            sText.CharacterFormat.Bold = True

            oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
            oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

            For Each oRow In ds.Tables(0).Rows
                ' Rows with a blank name are skipped completely; their GUID is not added, so they
                ' get no sub-area table either.
                If clsGlobalFunctions.NZ(oRow.Item("Ortsbezeichnung"), "").ToString.Trim = "" Then
                    Continue For
                End If

                ' The GUID is trimmed and stored as a string; AddContentEx_Bewertung_TG formats it
                ' again for its own query.
                _GUIDs_Ort_TG.Add(clsGlobalFunctions.NZ(oRow.Item("GUID_Ort"), "").ToString.Trim)

                sText = oPara.AppendText(clsGlobalFunctions.NZ(oRow.Item("Ortsbezeichnung"), ""))
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False

                oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
            Next
        End If


        ' Weitere Daten
        If Ort.Ort.Synonyme.Trim <> "" Then iAnzahlX = iAnzahlX + 1
        ' With the Synonyme check above, this count sets the row count of the further-data table:
        ' one row per non-empty field, two for polygon geometries (Umfang and Fläche), one for
        ' line geometries (Länge) and none for points. Synonyme and Region filled plus a polygon
        ' gives 4 rows. Any field added here must also be written below under the same condition,
        ' or the rows and the table size will no longer match.
        If Ort.Ort.Details.GetWertText(128).Trim <> "" Then iAnzahlX = iAnzahlX + 1
        If Ort.Ort.MTB.HasValue = True Then iAnzahlX = iAnzahlX + 1
        If Ort.Ort.Nummer.Trim <> "" Then iAnzahlX = iAnzahlX + 1
        If Ort.Ort.Region.Trim <> "" Then iAnzahlX = iAnzahlX + 1
        If Ort.Ort.Biotop.Trim <> "" Then iAnzahlX = iAnzahlX + 1
        If Ort.Ort.Bemerkung.Trim() <> "" Then iAnzahlX = iAnzahlX + 1

        ' Only the area and line types add rows; a point, and any geometry type not listed, adds
        ' nothing to the table.
        If Ort.Ort.Geometry IsNot Nothing Then
            Select Case Ort.Ort.Geometry.OgcGeometryType
                Case NetTopologySuite.Geometries.OgcGeometryType.Point

                Case NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon, NetTopologySuite.Geometries.OgcGeometryType.Polygon
                    iAnzahlX = iAnzahlX + 2

                Case NetTopologySuite.Geometries.OgcGeometryType.LineString, NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                    iAnzahlX = iAnzahlX + 1

            End Select
        End If


        ' With no further data the whole block, heading and table included, is skipped.
        If iAnzahlX > 0 Then
            oPara = oSection.AddParagraph()

            sText = oPara.AppendText("Weitere Daten:")
            sText.CharacterFormat.FontName = "Calibri"
            sText.CharacterFormat.FontSize = 10
            sText.CharacterFormat.Bold = True

            oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)


            Dim oTable As Syncfusion.DocIO.DLS.WTable = TryCast(oSection.AddTable(), Syncfusion.DocIO.DLS.WTable)
            oTable.TableFormat.Paddings.All = 0
            oTable.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.None
            ' The table is sized from the count above, and iAnzahlY then walks through its rows as
            ' each field is written.
            oTable.ResetCells(iAnzahlX, 2)


            ' Rows are written in the order Synonyme, Lagebeschreibung, Nummer, MTB, Region,
            ' Biotop, Bemerkung. This differs from the counting order, but the set of conditions
            ' is identical, so the totals agree.
            If Ort.Ort.Synonyme.Trim <> "" Then
                oPara = CType(oTable(iAnzahlY, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText("Synonyme:")
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                ' The label column is fixed at 150 points; the value column keeps its default
                ' width.
                oTable(iAnzahlY, 0).Width = 150
                oPara = CType(oTable(iAnzahlY, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText(Ort.Ort.Synonyme.Trim)
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                iAnzahlY = iAnzahlY + 1
            End If
            ' The detail value read with GetWertText(128) is shown under the label
            ' "Lagebeschreibung". The same call is used in the counting block and for the printed
            ' text.
            If Ort.Ort.Details.GetWertText(128).Trim <> "" Then
                oPara = CType(oTable(iAnzahlY, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText("Lagebeschreibung:")
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                oTable(iAnzahlY, 0).Width = 150
                oPara = CType(oTable(iAnzahlY, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText(Ort.Ort.Details.GetWertText(128).Trim)
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                iAnzahlY = iAnzahlY + 1
            End If
            If Ort.Ort.Nummer.Trim <> "" Then
                oPara = CType(oTable(iAnzahlY, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText("Nummer:")
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                oTable(iAnzahlY, 0).Width = 150

                oPara = CType(oTable(iAnzahlY, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText(Ort.Ort.Nummer.Trim)
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                iAnzahlY = iAnzahlY + 1
            End If
            ' MTB is nullable; the value is only printed when HasValue is True, and CStr turns it
            ' into text.
            If Ort.Ort.MTB.HasValue = True Then
                oPara = CType(oTable(iAnzahlY, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText("MTB:")
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                oTable(iAnzahlY, 0).Width = 150

                oPara = CType(oTable(iAnzahlY, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText(CStr(Ort.Ort.MTB.Value))
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                iAnzahlY = iAnzahlY + 1
            End If
            If Ort.Ort.Region.Trim <> "" Then
                oPara = CType(oTable(iAnzahlY, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText("Region:")
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                oTable(iAnzahlY, 0).Width = 150

                oPara = CType(oTable(iAnzahlY, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText(Ort.Ort.Region.Trim)
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                iAnzahlY = iAnzahlY + 1
            End If
            If Ort.Ort.Biotop.Trim <> "" Then
                oPara = CType(oTable(iAnzahlY, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText("Biotop:")
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                oTable(iAnzahlY, 0).Width = 150

                oPara = CType(oTable(iAnzahlY, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText(Ort.Ort.Biotop.Trim)
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                iAnzahlY = iAnzahlY + 1
            End If
            If Ort.Ort.Bemerkung.Trim() <> "" Then
                oPara = CType(oTable(iAnzahlY, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText("Bemerkung:")
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                oTable(iAnzahlY, 0).Width = 150

                oPara = CType(oTable(iAnzahlY, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                sText = oPara.AppendText(Ort.Ort.Bemerkung.Trim())
                sText.CharacterFormat.FontName = "Calibri"
                sText.CharacterFormat.FontSize = 10
                sText.CharacterFormat.Bold = False
                iAnzahlY = iAnzahlY + 1
            End If

            ' The geometry rows come last. They follow the same Select cases as the counting
            ' block: two rows for polygon types, one row for line types, none for points.
            If Ort.Ort.Geometry IsNot Nothing Then
                Select Case Ort.Ort.Geometry.OgcGeometryType
                    Case NetTopologySuite.Geometries.OgcGeometryType.Point

                    Case NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon, NetTopologySuite.Geometries.OgcGeometryType.Polygon
                        ' dFlaeche and dUmfang are passed with 4326 and then printed with the
                        ' "0.00" format in the current culture. A perimeter of 1234.5 appears as
                        ' "1234.50 m", or "1234,50 m" under a German culture.
                        _App.NetObjects.GISFunctions.GetAreaAndLength(Ort.Ort.Geometry, 4326, dFlaeche, dUmfang)

                        oPara = CType(oTable(iAnzahlY, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                        sText = oPara.AppendText("Umfang:")
                        sText.CharacterFormat.FontName = "Calibri"
                        sText.CharacterFormat.FontSize = 10
                        sText.CharacterFormat.Bold = False
                        oTable(iAnzahlY, 0).Width = 150

                        oPara = CType(oTable(iAnzahlY, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                        sText = oPara.AppendText(dUmfang.ToString("0.00") & " m")
                        sText.CharacterFormat.FontName = "Calibri"
                        sText.CharacterFormat.FontSize = 10
                        sText.CharacterFormat.Bold = False
                        iAnzahlY = iAnzahlY + 1

                        oPara = CType(oTable(iAnzahlY, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                        sText = oPara.AppendText("Fläche:")
                        sText.CharacterFormat.FontName = "Calibri"
                        sText.CharacterFormat.FontSize = 10
                        sText.CharacterFormat.Bold = False
                        oTable(iAnzahlY, 0).Width = 150

                        oPara = CType(oTable(iAnzahlY, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                        sText = oPara.AppendText(dFlaeche.ToString("0.00") & " m²")
                        sText.CharacterFormat.FontName = "Calibri"
                        sText.CharacterFormat.FontSize = 10
                        sText.CharacterFormat.Bold = False
                        iAnzahlY = iAnzahlY + 1

                    Case NetTopologySuite.Geometries.OgcGeometryType.LineString, NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                        ' For line geometries only the length is shown; it is read from the same
                        ' dUmfang variable that holds the perimeter in the polygon case.
                        _App.NetObjects.GISFunctions.GetAreaAndLength(Ort.Ort.Geometry, 4326, dFlaeche, dUmfang)

                        oPara = CType(oTable(iAnzahlY, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                        sText = oPara.AppendText("Länge:")
                        sText.CharacterFormat.FontName = "Calibri"
                        sText.CharacterFormat.FontSize = 10
                        sText.CharacterFormat.Bold = False
                        oTable(iAnzahlY, 0).Width = 150

                        oPara = CType(oTable(iAnzahlY, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                        sText = oPara.AppendText(dUmfang.ToString("0.00") & " m")
                        sText.CharacterFormat.FontName = "Calibri"
                        sText.CharacterFormat.FontSize = 10
                        sText.CharacterFormat.Bold = False
                        iAnzahlY = iAnzahlY + 1

                End Select
            End If

            ' Appended to whichever paragraph was assigned last, which is the value cell of the
            ' final row, to leave space after the table.
            oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
        End If

        ' The map is considered for six geometry types, including MultiPoint, which has no
        ' further-data rows. Other geometry types and a missing geometry produce no map.
        If Ort.Ort.Geometry IsNot Nothing Then
            Select Case Ort.Ort.Geometry.OgcGeometryType
                Case NetTopologySuite.Geometries.OgcGeometryType.Point, NetTopologySuite.Geometries.OgcGeometryType.LineString, NetTopologySuite.Geometries.OgcGeometryType.Polygon, NetTopologySuite.Geometries.OgcGeometryType.MultiPoint, NetTopologySuite.Geometries.OgcGeometryType.MultiLineString, NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                    oPara = oSection.AddParagraph()
                    ' Map mode, provider GUID and WMS group come from the registry-backed
                    ' properties above. The remaining numeric arguments are passed to GetOrtImage
                    ' unchanged.
                    Dim oMapItem = _App.NetObjects.Functions.GetOrtImage(Ort.Ort, MapImageMapMode, MapImageProviderGUID, MapImageWMSServiceGroup, 2007, 1332, 30, 8, 6, 0)

                    ' The map heading is written only when both the map item and its scale-bar
                    ' image exist, so a failed map request leaves just an empty paragraph.
                    If oMapItem IsNot Nothing Then
                        Dim img = oMapItem.ImageWithScaleBar(14)
                        If img IsNot Nothing Then
                            sText = oPara.AppendText("Karte des Untersuchungsgebietes:")
                            sText.CharacterFormat.FontName = "Calibri"
                            sText.CharacterFormat.FontSize = 10
                            sText.CharacterFormat.Bold = True

                            oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

                            oPara = oSection.AddParagraph()
                            oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left
                            ' The picture is scaled to 482 points wide with its aspect ratio
                            ' locked, so its height follows from the image's proportions.
                            Dim picture1 As Syncfusion.DocIO.DLS.WPicture = oPara.AppendPicture(img)
                            picture1.LockAspectRatio = True
                            picture1.Width = CSng(482)

                            ' The image is disposed once it has been appended to the document.
                            img.Dispose()
                            img = Nothing
                        End If
                    End If

            End Select
        End If
    End Sub
    ''' <summary>
    ''' Writes one year's overall assessment as a two-column table. Inside this method Jahr is the
    ''' parameter, which hides the class property of the same name, so it always means the single
    ''' year passed in.
    ''' </summary>
    Private Sub AddContentEx_Gesamtbewertung(ByRef oSection As Syncfusion.DocIO.DLS.WSection, ByVal Jahr As Integer)
        Dim oPara As Syncfusion.DocIO.DLS.IWParagraph
        Dim oText As Syncfusion.DocIO.DLS.IWTextRange
        Dim oTable As Syncfusion.DocIO.DLS.WTable
        Dim arlIDKBSsGesamtbewertung As New List(Of Integer)
        Dim iRowIDX As Integer = 0
        Dim sbText As New Text.StringBuilder
        Dim bHasDatainGesamtbewertungen = False
        ' Reconfigures the shared item source for this year and this site; an earlier sub-area
        ' pass may have left it pointing at a sub-area GUID.
        With KBSItems
            .Jahr = Jahr
            .GUID_Ort = GUID_Ort

            .AddParameter = True
            .AddZusatzInfo = False
            .UseZusatzInfoTG = False
        End With

        ' Uses DataTableGesamtbewertungen rather than the DataTable that the per-criterion
        ' sections read.
        Dim dt As DataTable = KBSItems.DataTableGesamtbewertungen

        ' Writes nothing unless at least one row has a non-empty GUID_Bewertung. Rows without one
        ' are still printed once the table exists.
        For Each row As DataRow In dt.Rows
            If clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(row("GUID_Bewertung"), "").ToString) = False Then
                bHasDatainGesamtbewertungen = True
            End If
        Next

        If Not bHasDatainGesamtbewertungen Then Exit Sub

        ' Each year's overall assessment starts on a new page.
        oPara = oSection.AddParagraph()

        oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.PageBreak)

        oText = oPara.AppendText("Gesamtbewertung (" & Jahr & "):")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True

        oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

        oTable = TryCast(oSection.AddTable(), Syncfusion.DocIO.DLS.WTable)
        oTable.TableFormat.Paddings.All = 2
        oTable.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.Single
        ' Five rows: the header plus one row for each of the four criteria groups listed below.
        oTable.ResetCells(5, 2)


        oPara = CType(oTable(0, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Kriterium")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(0, 0).Width = CSng(241)

        oPara = CType(oTable(0, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Bewertung")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(0, 1).Width = CSng(241)

        iRowIDX = iRowIDX + 1

        ' Rows are printed in the order of this list (population, habitat, impairments, year), not
        ' in the order the rows appear in the DataTable.
        arlIDKBSsGesamtbewertung.Add(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population))
        arlIDKBSsGesamtbewertung.Add(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat))
        arlIDKBSsGesamtbewertung.Add(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen))
        arlIDKBSsGesamtbewertung.Add(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Jahr))

        ' For each group ID the whole table is scanned and every row with that ID_KBS fills the
        ' next table row. Each match advances iRowIDX by one.
        For Each IDKBS As Integer In arlIDKBSsGesamtbewertung
            For Each row As DataRow In dt.Rows
                If CInt(clsGlobalFunctions.NZ(row("ID_KBS"), 0)) <> IDKBS Then
                    Continue For
                End If

                sbText.Clear()
                ' The cell text is built as a small HTML fragment. Database text is HtmlEncoded,
                ' so characters such as < or & print as text instead of changing the markup.
                sbText.Append("<span style=""font-family: calibri; font-size:12px"">")
                sbText.Append("<b>" & HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(row("Kriterium"), "").ToString.Trim) & "</b>")
                sbText.Append("</span>")

                oPara = CType(oTable(iRowIDX, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                oPara.AppendHTML(sbText.ToString)
                oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left

                oTable(iRowIDX, 0).Width = CSng(241)

                sbText.Clear()
                sbText.Append("<span style=""font-family: calibri; font-size:12px"">")

                ' Rating values 1, 2 and 3 print as A, B and C; any other value, including an
                ' empty one, prints "-".
                Select Case clsGlobalFunctions.NZ(row("Bewertung_Grid"), "")
                    Case 1
                        sbText.Append("A")
                    Case 2
                        sbText.Append("B")
                    Case 3
                        sbText.Append("C")
                    Case Else
                        sbText.Append("-")
                End Select

                ' An expert rating is appended in parentheses. The span opened above makes sbText
                ' non-empty, so a space always precedes it: calculated 2 with expert 3 prints "B
                ' (C)", and no calculated value with expert 1 prints "- (A)".
                Select Case clsGlobalFunctions.NZ(row("Bewertung_Gutachterlich_Grid"), "")
                    Case 1   ' A
                        If sbText.Length > 0 Then
                            sbText.Append(" ")
                        End If
                        sbText.Append("(A)")
                    Case 2   ' B
                        If sbText.Length > 0 Then
                            sbText.Append(" ")
                        End If
                        sbText.Append("(B)")
                    Case 3   ' C
                        If sbText.Length > 0 Then
                            sbText.Append(" ")
                        End If
                        sbText.Append("(C)")
                End Select

                sbText.Append("</span><br/>")

                ' An expert justification is printed in italics under the rating, prefixed by
                ' "Begründung für Abweichung:".
                If clsGlobalFunctions.NZ(row("Gutachterlich_Begruendung_Grid"), "").ToString.Trim <> "" Then
                    sbText.Append("<span style=""font-family: calibri; font-size:12px""><i>Begründung für Abweichung:<br/>")
                    sbText.Append(HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(row("Gutachterlich_Begruendung_Grid"), "").ToString.Trim))
                    sbText.Append("</i></span><br/>")
                End If

                oPara = CType(oTable(iRowIDX, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                oPara.AppendHTML(sbText.ToString)
                oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left

                oTable(iRowIDX, 1).Width = CSng(241)

                iRowIDX = iRowIDX + 1
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes one year's criterion table with five columns: type icon, criterion, value and
    ''' remarks, rating, and status icon. It returns False, without writing anything, when no
    ''' counted row carries a non-empty GUID_Bewertung. Jahr is the parameter and hides the class
    ''' property.
    ''' </summary>
    Private Function AddContentEx_Bewertung(ByRef oSection As Syncfusion.DocIO.DLS.WSection, ByVal Jahr As Integer) As Boolean
        Dim oText As Syncfusion.DocIO.DLS.IWTextRange
        Dim oPara As Syncfusion.DocIO.DLS.IWParagraph
        Dim oTable As Syncfusion.DocIO.DLS.WTable
        Dim oPicture As Syncfusion.DocIO.DLS.WPicture
        Dim dt As DataTable
        Dim oImage As System.Drawing.Image
        Dim arlIDKBSsFilled As New List(Of Integer)
        Dim sbText As New Text.StringBuilder
        Dim sKBSRowStatus As String = ""
        Dim iCountRows As Integer = 0
        Dim iRowIDX As Integer = 0
        Dim bHasDatainBewertungsmerkmalen As Boolean = False

        ' Unlike the overall assessment, this pass requests additional information rows as well,
        ' still for the main site.
        With KBSItems
            .Jahr = Jahr
            .GUID_Ort = GUID_Ort

            .AddParameter = True
            .AddZusatzInfo = True
            .UseZusatzInfoTG = False
        End With

        dt = KBSItems.DataTable

        ' One pass finds out whether any row has data and counts the rows that pass the
        ' OnlyBFNParameter filter. That count sets the table size, so the second loop must skip
        ' exactly the same rows.
        For Each row As DataRow In dt.Rows
            If clsGlobalFunctions.NZ(row("ID_Mapping"), 0).ToString.Trim = "0" AndAlso OnlyBFNParameter Then
                Continue For
            End If

            If clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(row("GUID_Bewertung"), "").ToString) = False Then
                bHasDatainBewertungsmerkmalen = True
            End If

            iCountRows = iCountRows + 1
        Next

        ' The False result tells GetPDFDocumentEx to skip the year's overall assessment.
        If bHasDatainBewertungsmerkmalen = False Then Return False

        oPara = oSection.AddParagraph()

        oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.PageBreak)

        oText = oPara.AppendText("FFH-Bewertungsmerkmale (" & Jahr & "):")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True

        oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

        oTable = TryCast(oSection.AddTable(), Syncfusion.DocIO.DLS.WTable)
        oTable.TableFormat.Paddings.All = 2
        oTable.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.Single
        ' One header row plus one row per counted item.
        oTable.ResetCells(iCountRows + 1, 5)

        ' The five header widths, 30 + 200 + 170 + 52 + 30, add up to the 482-point content width
        ' used throughout. The first and last header cells are left empty above the icon columns.
        oPara = CType(oTable(iRowIDX, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 0).Width = CSng(30)
        oPara = CType(oTable(iRowIDX, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()

        oText = oPara.AppendText("Zusatzinformation / Merkmal")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 1).Width = CSng(200)

        oPara = CType(oTable(iRowIDX, 2), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Wert / Begründung")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 2).Width = CSng(170)

        oPara = CType(oTable(iRowIDX, 3), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Bewertung")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 3).Width = CSng(52)

        oPara = CType(oTable(iRowIDX, 4), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 4).Width = CSng(30)

        iRowIDX = iRowIDX + 1

        ' Every row's status check is collected first, including rows that the OnlyBFNParameter
        ' filter hides later. The resulting ID_KBS list is handed to GetFFHRowStatusMsg for each
        ' row; a null ID_KBS is stored as -1.
        For Each oRow As DataRow In dt.Rows
            If Application.NetObjects.Functions.GetFFHRowStatusIsFilled(oRow) = True Then
                arlIDKBSsFilled.Add(CInt(clsGlobalFunctions.NZ(oRow("ID_KBS"), -1)))
            End If
        Next

        For Each oRow As DataRow In dt.Rows
            If clsGlobalFunctions.NZ(oRow("ID_Mapping"), 0).ToString.Trim = "0" AndAlso OnlyBFNParameter Then
                Continue For
            End If
            ' Data types 6 to 17 are marked with the additional-information icon in the first
            ' column.
            Select Case clsGlobalFunctions.NZ(oRow("ID_DataType"), 0)
                Case 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17
                    oPara = CType(oTable(iRowIDX, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()

                    oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center

                    oPicture = oPara.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(eIcons32.FFHZusatzinfo16))
                    oPicture.LockAspectRatio = True
                    oPicture.Width = CSng(10)

                    oTable(iRowIDX, 0).Width = CSng(30)

                Case Else
                    ' Other rows get the criterion icon when they have a non-zero ID_Mapping, and
                    ' an empty centred cell when they do not.
                    If (clsGlobalFunctions.NZ(oRow("ID_Mapping"), 0).ToString.Trim <> "0") Then
                        oPara = CType(oTable(iRowIDX, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()

                        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center

                        oPicture = oPara.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(eIcons32.FFHMerkmal16))
                        oPicture.LockAspectRatio = True
                        oPicture.Width = CSng(10)

                        oTable(iRowIDX, 0).Width = CSng(30)

                    Else
                        oPara = CType(oTable(iRowIDX, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                        oText = oPara.AppendText("")
                        oText.CharacterFormat.FontName = "Calibri"
                        oText.CharacterFormat.FontSize = 10
                        oText.CharacterFormat.Bold = False
                        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
                        oTable(iRowIDX, 0).Width = CSng(30)

                        If OnlyBFNParameter = True Then
                            Continue For
                        End If
                    End If

            End Select

            ' The criterion cell shows the name in bold and, when present, the Kriterium_Info text
            ' on a new line, both HtmlEncoded.
            sbText.Clear()
            sbText.Append("<span style=""font-family: calibri; font-size:12px"">")
            sbText.Append("<b>" & HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(oRow("Kriterium"), "").ToString.Trim) & "</b>")
            If clsGlobalFunctions.NZ(oRow("Kriterium_Info"), "").ToString.Trim <> "" Then
                sbText.Append("<br/>")
                sbText.Append(HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(oRow("Kriterium_Info"), "").ToString.Trim))
            End If
            sbText.Append("</span>")

            oPara = CType(oTable(iRowIDX, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
            oPara.AppendHTML(sbText.ToString)
            oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left

            oTable(iRowIDX, 1).Width = CSng(200)

            ' The value cell stacks the value, the remark in italics and any expert justification.
            ' Each part appears only when non-empty and ends with a line break.
            sbText.Clear()
            If clsGlobalFunctions.NZ(oRow("Wert_Grid"), "").ToString.Trim <> "" Then
                sbText.Append("<span style=""font-family: calibri; font-size:12px"">")
                sbText.Append(HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(oRow("Wert_Grid"), "").ToString.Trim))
                sbText.Append("</span><br/>")
            End If
            If clsGlobalFunctions.NZ(oRow("Bemerkung_Grid"), "").ToString.Trim <> "" Then
                sbText.Append("<span style=""font-family: calibri; font-size:12px""><i>")
                sbText.Append(HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(oRow("Bemerkung_Grid"), "").ToString.Trim))
                sbText.Append("</i></span><br/>")
            End If
            If clsGlobalFunctions.NZ(oRow("Gutachterlich_Begruendung_Grid"), "").ToString.Trim <> "" Then
                sbText.Append("<span style=""font-family: calibri; font-size:12px""><i>Begründung für Abweichung:<br/>")
                sbText.Append(HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(oRow("Gutachterlich_Begruendung_Grid"), "").ToString.Trim))
                sbText.Append("</i></span><br/>")
            End If

            oPara = CType(oTable(iRowIDX, 2), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
            oPara.AppendHTML(sbText.ToString)
            oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left

            oTable(iRowIDX, 2).Width = CSng(170)

            ' Same letter scheme as in the overall assessment, except that a missing calculated
            ' rating prints nothing instead of "-". Expert 1 alone therefore prints " (A)".
            sbText.Clear()
            sbText.Append("<span style=""font-family: calibri; font-size:12px"">")

            Select Case clsGlobalFunctions.NZ(oRow("Bewertung_Grid"), "")
                Case 1
                    sbText.Append("A")
                Case 2
                    sbText.Append("B")
                Case 3
                    sbText.Append("C")
            End Select

            Select Case clsGlobalFunctions.NZ(oRow("Bewertung_Gutachterlich_Grid"), "")
                Case 1   ' A
                    If sbText.Length > 0 Then
                        sbText.Append(" ")
                    End If
                    sbText.Append("(A)")
                Case 2   ' B
                    If sbText.Length > 0 Then
                        sbText.Append(" ")
                    End If
                    sbText.Append("(B)")
                Case 3   ' C
                    If sbText.Length > 0 Then
                        sbText.Append(" ")
                    End If
                    sbText.Append("(C)")
            End Select

            sbText.Append("</span>")

            oPara = CType(oTable(iRowIDX, 3), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
            oPara.AppendHTML(sbText.ToString)
            oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center

            oTable(iRowIDX, 3).Width = CSng(52)

            ' An empty status message gives the empty-status icon, "OK" gives the OK icon, and any
            ' other text gives the warning icon. The comparison is made on the trimmed message.
            sKBSRowStatus = Application.NetObjects.Functions.GetFFHRowStatusMsg(oRow, arlIDKBSsFilled)

            Select Case sKBSRowStatus.Trim
                Case ""
                    oImage = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.StatusEmpty)
                Case "OK"
                    oImage = _App.NetObjects.RessourcenFiles.GetImage(eIcons32.OK16)
                Case Else
                    oImage = _App.NetObjects.RessourcenFiles.GetImage(eIcons32.Warning)
            End Select

            oPara = CType(oTable(iRowIDX, 4), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()

            oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center

            ' All icons are scaled to 10 points wide with their aspect ratio locked, the same as
            ' the type icons in the first column.
            oPicture = oPara.AppendPicture(oImage)
            oPicture.LockAspectRatio = True
            oPicture.Width = CSng(10)

            oTable(iRowIDX, 4).Width = CSng(30)

            iRowIDX = iRowIDX + 1
        Next

        Return True
    End Function

    ''' <summary>
    ''' Writes one year's tables for every sub-area collected by AddContentEx_Gebiet, in name order.
    ''' </summary>
    Private Sub AddContentEx_Bewertung_TGs(ByRef oSection As Syncfusion.DocIO.DLS.WSection, ByVal Jahr As Integer)

        ' Shared by reference across the sub-areas of one year, so only the first sub-area that
        ' has data starts a new page and the rest follow on it. It is reset for each year.
        Dim HasPageBreak As Boolean = False

        For Each sGUIDOrt As String In _GUIDs_Ort_TG
            AddContentEx_Bewertung_TG(oSection, sGUIDOrt, HasPageBreak, Jahr)
        Next
    End Sub

    ''' <summary>
    ''' Writes one sub-area's two-column table of criterion and value for a single year. Only rows
    ''' with a value are counted and printed, and the sub-area is skipped when none of those rows
    ''' has a non-empty GUID_Bewertung.
    ''' </summary>
    Private Sub AddContentEx_Bewertung_TG(ByRef oSection As Syncfusion.DocIO.DLS.WSection, ByVal sGUID_Ort As String, ByRef HasPageBreak As Boolean, ByVal Jahr As Integer)
        Dim oPara As Syncfusion.DocIO.DLS.IWParagraph
        Dim oText As Syncfusion.DocIO.DLS.IWTextRange
        Dim oTable As Syncfusion.DocIO.DLS.WTable
        Dim dt As DataTable
        Dim iCountRows As Integer = 0
        Dim iRowIDX As Integer = 0
        Dim sTG As String
        Dim sbText As New Text.StringBuilder
        Dim bHasDatainBewertungsmerkmalen As Boolean = False


        ' Looks up the sub-area's name for the table heading; a missing record yields an empty
        ' name.
        sTG = CStr(clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                                         "Ortsbezeichnung",
                                                                         "tblGeometrie",
                                                                         "GUID_Ort=" & clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True),
                                                                         _App.Database.CommandTimeOut,
                                                                         _App.Database.OLEDBTransaction,
                                                                         True), ""))

        ' Points the shared item source at the sub-area GUID with sub-area additional information
        ' and without parameters. The source stays in this state until the next section
        ' reconfigures it.
        With KBSItems
            .Jahr = Jahr
            .GUID_Ort = sGUID_Ort

            .AddParameter = False
            .AddZusatzInfo = True
            .UseZusatzInfoTG = True
        End With


        dt = KBSItems.DataTable

        ' Rows with an empty Wert_Grid are excluded from both the data check and the count, so a
        ' sub-area whose only assessed rows lack values writes nothing.
        For Each row As DataRow In dt.Rows
            If clsGlobalFunctions.NZ(row("ID_Mapping"), 0).ToString.Trim = "0" AndAlso OnlyBFNParameter Then
                Continue For
            End If

            If clsGlobalFunctions.NZ(row("Wert_Grid"), "").ToString.Trim = "" Then
                Continue For
            End If

            If clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(row("GUID_Bewertung"), "").ToString) = False Then
                bHasDatainBewertungsmerkmalen = True
            End If

            iCountRows = iCountRows + 1
        Next

        If bHasDatainBewertungsmerkmalen = False Then Exit Sub

        oPara = oSection.AddParagraph()
        ' Only the first sub-area with data in a given year adds a page break; HasPageBreak
        ' carries that fact back to the caller for the next sub-area.
        If HasPageBreak = False Then
            oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.PageBreak)

            HasPageBreak = True
        End If

        oText = oPara.AppendText(sTG & ": ")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True

        oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

        oTable = TryCast(oSection.AddTable(), Syncfusion.DocIO.DLS.WTable)
        oTable.TableFormat.Paddings.All = 2
        oTable.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.Single
        ' Header row plus the counted rows. The second loop applies the same two skips, so the
        ' rows fill the table exactly.
        oTable.ResetCells(iCountRows + 1, 2)

        oPara = CType(oTable(iRowIDX, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Zusatzinformation")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 0).Width = CSng(230)

        oPara = CType(oTable(iRowIDX, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Wert")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 1).Width = CSng(252)

        iRowIDX = iRowIDX + 1

        ' The filters repeat those of the counting loop in the same order. Changing one without
        ' the other would let the row index run past the table or leave empty rows.
        For Each oRow As DataRow In dt.Rows
            If clsGlobalFunctions.NZ(oRow("ID_Mapping"), 0).ToString.Trim = "0" AndAlso OnlyBFNParameter Then
                Continue For
            End If

            If clsGlobalFunctions.NZ(oRow("Wert_Grid"), "").ToString.Trim = "" Then
                Continue For
            End If

            sbText.Clear()
            sbText.Append("<span style=""font-family: calibri; font-size:12px"">")
            sbText.Append("<b>" & HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(oRow("Kriterium"), "").ToString.Trim) & "</b>")
            If clsGlobalFunctions.NZ(oRow("Kriterium_Info"), "").ToString.Trim <> "" Then
                sbText.Append("<br/>")
                sbText.Append(HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(oRow("Kriterium_Info"), "").ToString.Trim))
            End If
            sbText.Append("</span>")

            oPara = CType(oTable(iRowIDX, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
            oPara.AppendHTML(sbText.ToString)
            oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left

            oTable(iRowIDX, 0).Width = CSng(230)

            sbText.Clear()
            ' Always true here because empty values were skipped above; the value is followed by
            ' the remark in italics when present.
            If clsGlobalFunctions.NZ(oRow("Wert_Grid"), "").ToString.Trim <> "" Then
                sbText.Append("<span style=""font-family: calibri; font-size:12px"">")
                sbText.Append(HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(oRow("Wert_Grid"), "").ToString.Trim))
                sbText.Append("</span><br/>")
            End If
            If clsGlobalFunctions.NZ(oRow("Bemerkung_Grid"), "").ToString.Trim <> "" Then
                sbText.Append("<span style=""font-family: calibri; font-size:12px""><i>")
                sbText.Append(HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(oRow("Bemerkung_Grid"), "").ToString.Trim))
                sbText.Append("</i></span><br/>")
            End If

            oPara = CType(oTable(iRowIDX, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
            oPara.AppendHTML(sbText.ToString)
            oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left

            oTable(iRowIDX, 1).Width = CSng(252)

            iRowIDX = iRowIDX + 1
        Next

        ' Lands in the value cell of the last row, adding space before the next sub-area's
        ' heading.
        oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
    End Sub

    ''' <summary>
    ''' Writes the observation list for the main site over the whole period on its own page, as an
    ''' eight-column table. It writes nothing when no observations are found. Jahr here is the class
    ''' property, not a single year.
    ''' </summary>
    Private Sub AddContentEx_Beobachtungsdaten(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
        Dim oPara As Syncfusion.DocIO.DLS.IWParagraph
        Dim oText As Syncfusion.DocIO.DLS.IWTextRange
        Dim oTable As Syncfusion.DocIO.DLS.WTable
        Dim dt As DataTable
        Dim iRowIDX As Integer = 0
        Dim arlColWidth As New Dictionary(Of Integer, Integer)

        ' Only the main site's GUID is queried; sub-area observations are not listed separately.
        dt = GetTable_Beobachtungen(GUID_Ort)
        If dt.Rows.Count = 0 Then Exit Sub

        ' Column widths by position: 20 + 50 + 50 + 50 + 70 + 70 + 70 + 102 = 482 points. The
        ' header and data loops both look up widths here by column index.
        arlColWidth.Add(0, 20)
        arlColWidth.Add(1, 50)
        arlColWidth.Add(2, 50)
        arlColWidth.Add(3, 50)
        arlColWidth.Add(4, 70)
        arlColWidth.Add(5, 70)
        arlColWidth.Add(6, 70)
        arlColWidth.Add(7, 102)

        oPara = oSection.AddParagraph()

        oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.PageBreak)

        ' Prints the period bounds as returned, without the +1 that the page header adds.
        oText = oPara.AppendText("Beobachtungsdaten im Zeitraum " & Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) & " bis " & Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) & ":")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True

        oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

        oTable = TryCast(oSection.AddTable(), Syncfusion.DocIO.DLS.WTable)
        oTable.TableFormat.Paddings.All = 2
        oTable.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.Single
        ' One header row plus one row per observation, with columns matching the eight string
        ' columns built by GetTable_Beobachtungen.
        oTable.ResetCells(dt.Rows.Count + 1, 8)


        oPara = CType(oTable(iRowIDX, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Typ")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 0).Width = CSng(arlColWidth(0))


        oPara = CType(oTable(iRowIDX, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Datum")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 1).Width = CSng(arlColWidth(1))


        oPara = CType(oTable(iRowIDX, 2), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Anzahl")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 2).Width = CSng(arlColWidth(2))

        oPara = CType(oTable(iRowIDX, 3), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Details")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 3).Width = CSng(arlColWidth(3))



        oPara = CType(oTable(iRowIDX, 4), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Nachweistyp")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 4).Width = CSng(arlColWidth(4))

        oPara = CType(oTable(iRowIDX, 5), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Verhalten")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 5).Width = CSng(arlColWidth(5))

        oPara = CType(oTable(iRowIDX, 6), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Reproduktion")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 6).Width = CSng(arlColWidth(6))

        oPara = CType(oTable(iRowIDX, 7), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
        oText = oPara.AppendText("Bemerkung")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
        oTable(iRowIDX, 7).Width = CSng(arlColWidth(7))

        iRowIDX = iRowIDX + 1

        ' Cells are filled by column position, so column idx of the table shows column idx of the
        ' prepared DataTable. Data rows use 8-point text and only the type column is centred.
        For Each oRow As DataRow In dt.Rows
            For idx = 0 To 7

                oPara = CType(oTable(iRowIDX, idx), Syncfusion.DocIO.DLS.WTextBody).AddParagraph()
                oText = oPara.AppendText(CStr(clsGlobalFunctions.NZ(oRow(idx), "")))
                oText.CharacterFormat.FontName = "Calibri"
                oText.CharacterFormat.FontSize = 8

                Select Case idx
                    Case 0
                        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
                    Case Else
                        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left
                End Select

                oTable(iRowIDX, idx).Width = CSng(arlColWidth(idx))
            Next

            iRowIDX = iRowIDX + 1
        Next

    End Sub

    ''' <summary>
    ''' Loads the observations for a site within the current species and period and turns each one
    ''' into eight display strings: type marker, date, count, details, evidence type, behaviour,
    ''' reproduction and remark.
    ''' </summary>
    Private Function GetTable_Beobachtungen(ByVal sGUID_Ort As String) As DataTable
        Dim sbSQL As New Text.StringBuilder
        Dim ds As DataSet
        Dim dt As New DataTable
        Dim oNewRow As DataRow
        Dim sEinheit As String

        ' Every column is a string so that dates, counts and looked-up names can be stored in
        ' their printed form.
        With dt.Columns
            .Add(New DataColumn("Spalte1", Type.GetType("System.String")))
            .Add(New DataColumn("Spalte2", Type.GetType("System.String")))
            .Add(New DataColumn("Spalte3", Type.GetType("System.String")))
            .Add(New DataColumn("Spalte4", Type.GetType("System.String")))
            .Add(New DataColumn("Spalte5", Type.GetType("System.String")))
            .Add(New DataColumn("Spalte6", Type.GetType("System.String")))
            .Add(New DataColumn("Spalte7", Type.GetType("System.String")))
            .Add(New DataColumn("Spalte8", Type.GetType("System.String")))
        End With


        ' Selects raw date parts, counts, unit and lookup IDs; the filter comes entirely from
        ' GetFFHBeobachtungenWhereClause, called with the species, site and class-level year.
        sbSQL.Append("SELECT Datum AS Datum, Monat AS Monat, Jahr AS Jahr, Anzahl_Min AS Anzahl_Min, Anzahl_Max AS Anzahl_Max, ID_GenauigkeitAnzahl AS ID_GenauigkeitAnzahl, ")
        sbSQL.Append("ID_Einheit AS ID_Einheit, Details AS Anzahl_Details, Bemerkung AS Bemerkung, ID_Nachweistyp AS ID_Nachweistyp, ID_Art AS ID_Art, ")
        sbSQL.Append("ID_Verhalten AS ID_Verhalten, ID_Reproduktion AS ID_Reproduktion FROM tblDaten WHERE ")
        sbSQL.Append(_App.NetObjects.Functions.GetFFHBeobachtungenWhereClause(_App, ID_Art, sGUID_Ort, Jahr, True, True))

        ds = _App.Database.GetDataset(sbSQL.ToString)

        ' An empty result returns the empty eight-column table, which makes
        ' AddContentEx_Beobachtungsdaten write nothing.
        If ds.Tables(0).Rows.Count = 0 Then Return dt

        For Each rowEr As DataRow In ds.Tables(0).Rows

            oNewRow = dt.NewRow

            ' The type marker depends on the observation's own ID_Art: "-" when IsNegativNachweis
            ' is true, "0" when IsNichtKartiert is true, "+" otherwise. The first check takes
            ' precedence.
            If _App.NetObjects.Functions.IsNegativNachweis(CInt(clsGlobalFunctions.NZ(rowEr("ID_Art"), 0))) = True Then
                oNewRow("Spalte1") = "-"
            ElseIf _App.NetObjects.Functions.IsNichtKartiert(CInt(clsGlobalFunctions.NZ(rowEr("ID_Art"), 0))) = True Then
                oNewRow("Spalte1") = "0"
            Else
                oNewRow("Spalte1") = "+"
            End If

            ' A full date prints as dd.MM.yyyy; otherwise month and year print as, for example,
            ' "6/2015", and a year alone prints as "2015". With none of these the cell stays
            ' empty.
            If IsDate(clsGlobalFunctions.NZ(rowEr("Datum"), "")) = True Then
                oNewRow("Spalte2") = CDate(clsGlobalFunctions.NZ(rowEr("Datum"), "")).ToString("dd.MM.yyyy")
            ElseIf clsGlobalFunctions.NZ(rowEr("Monat"), 0) > 0 And clsGlobalFunctions.NZ(rowEr("Jahr"), 0) > 0 Then
                oNewRow("Spalte2") = clsGlobalFunctions.NZ(rowEr("Monat"), 0) & "/" & clsGlobalFunctions.NZ(rowEr("Jahr"), 0)
            ElseIf clsGlobalFunctions.NZ(rowEr("Jahr"), 0) > 0 Then
                oNewRow("Spalte2") = clsGlobalFunctions.NZ(rowEr("Jahr"), 0)
            End If

            ' The unit name comes from the German lookup for ID_Einheit and is appended after each
            ' count.
            sEinheit = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Einheit, CStr(clsGlobalFunctions.NZ(rowEr("ID_Einheit"), 0)), clsEnums.eSprache.German)

            ' Count formats by ID_GenauigkeitAnzahl: 319 gives "min - max unit", such as "3 - 7
            ' unit", while 258, 257 and 259 prefix the minimum with "ca. ", "mind. " or "max. ".
            ' Any other code leaves the cell empty. Trim only removes the trailing space left when
            ' the unit is empty.
            Select Case clsGlobalFunctions.NZ(rowEr("ID_GenauigkeitAnzahl"), 0)
                Case 319
                    oNewRow("Spalte3") = (clsGlobalFunctions.NZ(rowEr("Anzahl_Min"), 0) & " - " & clsGlobalFunctions.NZ(rowEr("Anzahl_Max"), 0) & " " & sEinheit).ToString.Trim
                Case 258
                    oNewRow("Spalte3") = "ca. " & (clsGlobalFunctions.NZ(rowEr("Anzahl_Min"), 0) & " " & sEinheit).ToString.Trim
                Case 257
                    oNewRow("Spalte3") = "mind. " & (clsGlobalFunctions.NZ(rowEr("Anzahl_Min"), 0) & " " & sEinheit).ToString.Trim
                Case 259
                    oNewRow("Spalte3") = "max. " & (clsGlobalFunctions.NZ(rowEr("Anzahl_Min"), 0) & " " & sEinheit).ToString.Trim
                Case 256
                    ' With code 256 a count of 0 is left blank instead of printing "0".
                    If clsGlobalFunctions.NZ(rowEr("Anzahl_Min"), 0).ToString.Trim <> "0" Then
                        oNewRow("Spalte3") = (clsGlobalFunctions.NZ(rowEr("Anzahl_Min"), 0) & " " & sEinheit).ToString.Trim
                    End If
            End Select

            oNewRow("Spalte4") = clsGlobalFunctions.NZ(rowEr("Anzahl_Details"), "")

            ' Evidence type, behaviour and reproduction are shown as German lookup texts for their
            ' IDs. A missing ID is looked up as "0".
            oNewRow("Spalte5") = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweistyp, CStr(clsGlobalFunctions.NZ(rowEr("ID_Nachweistyp"), 0)), clsEnums.eSprache.German).Trim
            oNewRow("Spalte6") = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Verhalten, CStr(clsGlobalFunctions.NZ(rowEr("ID_Verhalten"), 0)), clsEnums.eSprache.German).Trim
            oNewRow("Spalte7") = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Reproduktion, CStr(clsGlobalFunctions.NZ(rowEr("ID_Reproduktion"), 0)), clsEnums.eSprache.German).Trim

            oNewRow("Spalte8") = clsGlobalFunctions.NZ(rowEr("Bemerkung"), "")

            ' Rows are added in the order the query returned them.
            dt.Rows.Add(oNewRow)
        Next

        Return dt
    End Function


End Class
