' Builds a PDF summary for one FFH LRT monitoring site. It assembles a Syncfusion DocIO Word
' document and converts it with DocToPDFConverter. The caller sets Application, then the site
' GUID, ID_LRT, Jahr and filters, and calls GetPDFDocumentEx. That method adds the sections in a
' fixed order: header, footer, site data with sub-areas and map, criterion ratings, overall
' rating, sub-area values and species appendices. The sections share state: the site step fills
' the sub-area GUID list that the sub-area step reads, and the rating step fills the species-list
' collection that the appendix step numbers and prints. Every input setter drops the cached site,
' KBSItems and species lists, so the next run rebuilds them with the new settings.
Imports System.Text

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.PDF

Public Class clsFFHLRTSummaryPDF

#Region "Eigenschaften"

  ''' <summary>
  ''' Application context that supplies the database connection, registry access and helper
  ''' functions. Every data step dereferences it, so it must be set before GetPDFDocumentEx or any
  ''' lazy property is used.
  ''' </summary>
  Private _App As clsApplication = Nothing
  ''' <summary>
  ''' Declared WithEvents so that _Doc_AddBasisContentPage runs when this document raises
  ''' AddBasisContent. That handler also uses its GetPointX and GetPointY to place text.
  ''' </summary>
  Private WithEvents _Doc As SyncfusionPDF.PDFDocument = Nothing
  ''' <summary>
  ''' Stored as given; the GUID_Ort getter returns it normalised by FormatGUID_Std.
  ''' </summary>
  Private _GUID_Ort As String = ""
  Private _ID_LRT As Integer = 0
  ''' <summary>
  ''' Holds the year after the Jahr setter has mapped it to its period end year, which happens only
  ''' when Application is set. A value of zero makes GetPDFDocumentEx return Nothing.
  ''' </summary>
  Private _Jahr As Integer = 0
  ''' <summary>
  ''' Only passed to GetFFHLRTArten for the species appendices; KBSItems takes its Bundesland from
  ''' _App.System instead of this field.
  ''' </summary>
  Private _Bundesland As Standard.BaseClasses.Enums.eBundeslaender = Standard.BaseClasses.Enums.eBundeslaender.Niedersachsen
  ''' <summary>
  ''' Like _Bundesland, only used by the species-appendix lookup in AddContentEx_Artenliste.
  ''' </summary>
  Private _BioGeoReg As clsEnums.eBioGeogrRegion = clsEnums.eBioGeogrRegion.Kontinental

  ''' <summary>
  ''' Lazy caches built by the Ort and KBSItems properties and reset to Nothing by ClearData
  ''' whenever an input property changes.
  ''' </summary>
  Private _Ort As clsFFHLRTMonitoringOrt = Nothing
  Private _KBSItems As clsFFHKBSLRTItems = Nothing
  ''' <summary>
  ''' Sub-area GUIDs collected by AddContentEx_Gebiet and consumed by AddContentEx_Bewertung_TGs.
  ''' ClearData does not touch this list; it is emptied at the start of each Gebiet pass instead.
  ''' </summary>
  Private _GUIDs_Ort_TG As List(Of String) = New List(Of String)

  Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring

  ''' <summary>
  ''' Species lists chosen in the rating table, kept in the order their rows appear. Position + 1 in
  ''' this list is the "Anlage" number printed both in the rating cell and on the appendix page.
  ''' </summary>
  Private _Artenlisten As List(Of udtArtenliste) = New List(Of udtArtenliste)

  ''' <summary>
  ''' Font helper used only by the PDF page-decoration handler to obtain the 10 pt bold and 8 pt
  ''' regular fonts.
  ''' </summary>
  Private _Font As New SyncfusionPDF.PDFFont

  Private ReadOnly Property Font As SyncfusionPDF.PDFFont
    Get
      Return _Font
    End Get
  End Property

  ''' <summary>
  ''' Returns the built-in default GUID in every mode except WebTileServer, and also when the stored
  ''' MapType setting is not a valid GUID. In WMS mode the same MapType setting holds a number
  ''' instead, which MapImageWMSServiceGroup reads.
  ''' </summary>
  Private ReadOnly Property MapImageProviderGUID As String
    Get
      MapImageProviderGUID = "40ef6798-f8b3-4f50-a30f-6ddd98885795"
      If MapImageMapMode = clsEnums.eMapImageModus.WebTileServer Then
        MapImageProviderGUID = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapType", "40ef6798-f8b3-4f50-a30f-6ddd98885795")
        If IsGUID(MapImageProviderGUID.Trim) = False Then MapImageProviderGUID = "40ef6798-f8b3-4f50-a30f-6ddd98885795"
      End If
    End Get
  End Property
  ''' <summary>
  ''' Reads the MapMode form setting, defaulting to "2", and converts it with CInt; a stored value
  ''' that is not numeric makes CInt throw.
  ''' </summary>
  Private ReadOnly Property MapImageMapMode As clsEnums.eMapImageModus
    Get
      MapImageMapMode = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapMode", "2"))
    End Get
  End Property
  ''' <summary>
  ''' Defaults to Luftbild. Only in WMS mode is the MapType setting read, and only a numeric value
  ''' replaces the default; for example, a stored " 3 " becomes group 3 after trimming.
  ''' </summary>
  Private ReadOnly Property MapImageWMSServiceGroup As clsEnums.eMapImageWMSServiceGroup
    Get
      MapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Luftbild
      If MapImageMapMode = clsEnums.eMapImageModus.WMS Then
        Dim sValue As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapType", "2")

        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then MapImageWMSServiceGroup = CInt(sValue.Trim)
      End If
    End Get
  End Property

#End Region

#Region "Öffentliche Methoden"

  ''' <summary>
  ''' Does no work; all inputs arrive afterwards through the properties.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Created on first use with the current ID_LRT and Jahr and the application's Bundesland;
  ''' because those setters call ClearData, a later change forces a fresh instance. The same
  ''' instance serves the main site and every sub-area, so each section sets GUID_Ort and the
  ''' Add/Use flags on it before reading its tables.
  ''' </summary>
  Private ReadOnly Property KBSItems As clsFFHKBSLRTItems
    Get
      If _KBSItems Is Nothing Then
        _KBSItems = New clsFFHKBSLRTItems(_App)
        With _KBSItems
          .Bundesland = _App.System.Bundesland
          .ID_LRT = ID_LRT
          .Jahr = Jahr
        End With
      End If

      Return _KBSItems
    End Get
  End Property

  ''' <summary>
  ''' Built once per settings change from ID_LRT, Mode and the normalised GUID_Ort. The Word header,
  ''' the site block and the PDF page decoration all read this same instance.
  ''' </summary>
  Private ReadOnly Property Ort As clsFFHLRTMonitoringOrt
    Get
      If _Ort Is Nothing Then _Ort = New clsFFHLRTMonitoringOrt(_App, ID_LRT, Mode, GUID_Ort)

      Return _Ort
    End Get
  End Property

  ''' <summary>
  ''' Setting a new site drops all cached data. Reading returns the FormatGUID_Std form, which is
  ''' the value Ort and KBSItems receive.
  ''' </summary>
  Public Property GUID_Ort As String
    Get
      GUID_Ort = FormatGUID_Std(_GUID_Ort)
    End Get
    Set(value As String)
      _GUID_Ort = value

      ClearData()
    End Set
  End Property

  ''' <summary>
  ''' Mode is passed into the Ort constructor, so changing it clears the cached site.
  ''' </summary>
  Public Property Mode As clsEnums.eFFHMode
    Get
      Mode = _Mode
    End Get
    Set(value As clsEnums.eFFHMode)
      _Mode = value

      ClearData()
    End Set
  End Property

  ''' <summary>
  ''' When True, rating rows and sub-area rows whose ID_Mapping is 0 are left out. It is read only
  ''' at render time, so changing it needs no ClearData.
  ''' </summary>
  Public Property OnlyBFNParameter As Boolean = False

  ''' <summary>
  ''' Any year is stored as the end year of its data period, but only if Application is already set.
  ''' Set Application first; otherwise the raw value is kept.
  ''' </summary>
  Public Property Jahr As Integer
    Get
      Jahr = _Jahr
    End Get
    Set(value As Integer)
      ' The year is normalised through the application's helper, so it is skipped while no
      ' application is assigned.
      If Application IsNot Nothing Then value = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(value)

      _Jahr = value

      ClearData()
    End Set
  End Property

  Public Property Bundesland As Standard.BaseClasses.Enums.eBundeslaender
    Get
      Bundesland = _Bundesland
    End Get
    Set(value As Standard.BaseClasses.Enums.eBundeslaender)
      _Bundesland = value

      ClearData()
    End Set
  End Property

  Public Property BioGeoReg As clsEnums.eBioGeogrRegion
    Get
      BioGeoReg = _BioGeoReg
    End Get
    Set(value As clsEnums.eBioGeogrRegion)
      _BioGeoReg = value

      ClearData()
    End Set
  End Property

  Public Property ID_LRT As Integer
    Get
      ID_LRT = _ID_LRT
    End Get
    Set(value As Integer)
      _ID_LRT = value

      ClearData()
    End Set
  End Property

  ''' <summary>
  ''' Replacing the context discards every cache, because Ort and KBSItems were built against the
  ''' previous context.
  ''' </summary>
  Public Property Application As clsApplication
    Set(value As clsApplication)
      _App = value

      ClearData()
    End Set
    Get
      Return _App
    End Get
  End Property

  ''' <summary>
  ''' Resets the three caches that depend on the inputs. The next access to Ort or KBSItems rebuilds
  ''' them, and AddContentEx_Bewertung refills the species lists.
  ''' </summary>
  Private Sub ClearData()
    _Ort = Nothing
    _KBSItems = Nothing

    _Artenlisten.Clear()
  End Sub

  ''' <summary>
  ''' Returns Nothing without building anything when the connection, site GUID, LRT ID or year is
  ''' missing. Otherwise the caller owns the returned PdfDocument, while the converter and the Word
  ''' document are released here.
  ''' </summary>
  Public Function GetPDFDocumentEx() As Syncfusion.Pdf.PdfDocument
    ' This first guard already dereferences _App, so Application must have been set before
    ' calling.
    If _App.Database.OLEDBConnection Is Nothing Then Return Nothing
    If GUID_Empty(GUID_Ort) = True Then Return Nothing
    If ID_LRT = 0 Then Return Nothing
    If Jahr = 0 Then Return Nothing

    Dim doc As Syncfusion.DocIO.DLS.WordDocument = Nothing
    Dim section As Syncfusion.DocIO.DLS.WSection

    doc = New Syncfusion.DocIO.DLS.WordDocument

    ' A single section holds all content; the page breaks come from explicit breaks inside it.
    section = TryCast(doc.AddSection, Syncfusion.DocIO.DLS.WSection)
    ' The bottom, left and right margins are set here; the top margin keeps the DocIO default.
    section.PageSetup.Margins.Bottom = 55.0!
    section.PageSetup.Margins.Left = 60.0!
    section.PageSetup.Margins.Right = 52.0!
    ' Numbering restarts at 1 in Arabic digits for the PAGE field that the footer inserts.
    section.PageSetup.PageStartingNumber = 1
    section.PageSetup.RestartPageNumbering = True
    section.PageSetup.PageNumberStyle = Syncfusion.DocIO.DLS.PageNumberStyle.Arabic

    ' The order matters. Gebiet fills _GUIDs_Ort_TG before Bewertung_TGs reads it, and Bewertung
    ' fills _Artenlisten before Artenliste prints it. Swapping them would print nothing, or data
    ' left over from an earlier call.
    AddContentEx_Header(section)
    AddContentEx_Footer(section)
    AddContentEx_Gebiet(section)
    AddContentEx_Bewertung(section)
    AddContentEx_Gesamtbewertung(section)
    AddContentEx_Bewertung_TGs(section)
    AddContentEx_Artenliste(section)

    Dim conv As New Syncfusion.DocToPDFConverter.DocToPDFConverter
    Dim pdf As Syncfusion.Pdf.PdfDocument

    ' Conversion reads the Word document, so it has to run before doc.Close.
    pdf = conv.ConvertToPDF(doc)

    conv.Dispose()
    doc.Close()

    Return pdf
  End Function

  ''' <summary>
  ''' Fills the section header with a borderless 2×2 table and then a thin rule below it. The first
  ''' row holds the period and the BfN site ID; the LRT Bezeichnung spans the second row.
  ''' </summary>
  Private Sub AddContentEx_Header(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
    ' The LRT Bezeichnung is looked up by ID_LRT directly in tblFFHLRT.
    Dim sBezeichnung_LRT As String = CStr(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & ID_LRT, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False))

    Dim table As Syncfusion.DocIO.DLS.WTable = TryCast(DirectCast(oSection.HeadersFooters.Header, Syncfusion.DocIO.DLS.WTextBody).AddTable, Syncfusion.DocIO.DLS.WTable)
    table.TableFormat.Paddings.All = 1.0!
    table.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.None
    table.ResetCells(2, 2)

    Dim oPara As Syncfusion.DocIO.DLS.IWParagraph = DirectCast(table(0, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
    ' & binds more loosely than +, so each year gets 1 added before concatenation. A start year of
    ' 2012 and an end year of 2018 print as "2013 - 2019".
    Dim oTextPart As Syncfusion.DocIO.DLS.IWTextRange = oPara.AppendText("FFH-Monitoring (LRT): Zeitraum " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) + 1 & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) + 1)
    oTextPart.CharacterFormat.FontName = "Calibri"
    oTextPart.CharacterFormat.FontSize = 8.0!
    oTextPart.CharacterFormat.Bold = True

    oPara = DirectCast(table(0, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
    oTextPart = oPara.AppendText(Ort.Ort.ID_Ort_FFH_BfN)
    oTextPart.CharacterFormat.FontName = "Calibri"
    oTextPart.CharacterFormat.FontSize = 8.0!
    oTextPart.CharacterFormat.Bold = True
    ' Right-aligned so the site ID sits at the right margin, opposite the period text.
    oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Right

    oPara = DirectCast(table(1, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
    oTextPart = oPara.AppendText(sBezeichnung_LRT)
    oTextPart.CharacterFormat.FontName = "Calibri"
    oTextPart.CharacterFormat.FontSize = 8.0!
    oTextPart.CharacterFormat.Bold = True

    ' Merges cells 0 and 1 of row 1 so the LRT Bezeichnung can use the full width.
    table.ApplyHorizontalMerge(1, 0, 1)

    ' Fixed 10 pt rows keep the header height the same whatever the content.
    table.Rows(0).HeightType = Syncfusion.DocIO.DLS.TableRowHeightType.Exactly
    table.Rows(1).HeightType = Syncfusion.DocIO.DLS.TableRowHeightType.Exactly
    table.Rows(0).Height = 10
    table.Rows(1).Height = 10

    Dim para As Syncfusion.DocIO.DLS.IWParagraph = TryCast(DirectCast(oSection.HeadersFooters.Header, Syncfusion.DocIO.DLS.WTextBody).AddParagraph, Syncfusion.DocIO.DLS.IWParagraph)

    ' The rule is 482 pt long, the same width as every body table and the map picture.
    Dim line As Syncfusion.DocIO.DLS.Shape = DirectCast(para.AppendShape(Syncfusion.DocIO.DLS.AutoShapeType.Line, 482, 1), Syncfusion.DocIO.DLS.Shape)
    line.LineFormat.Color = Color.FromArgb(50, 50, 50)
    line.LineFormat.Weight = 0.25
    line.VerticalPosition = 1
  End Sub

  ''' <summary>
  ''' Builds a centred footer with a thin rule raised 3 pt above the text and a PAGE field, so every
  ''' page shows its running number.
  ''' </summary>
  Private Sub AddContentEx_Footer(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
    Dim oPara As Syncfusion.DocIO.DLS.IWParagraph = TryCast(DirectCast(oSection.HeadersFooters.Footer, Syncfusion.DocIO.DLS.WTextBody).AddParagraph, Syncfusion.DocIO.DLS.IWParagraph)
    oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center

    Dim line As Syncfusion.DocIO.DLS.Shape = DirectCast(oPara.AppendShape(Syncfusion.DocIO.DLS.AutoShapeType.Line, 482, 1), Syncfusion.DocIO.DLS.Shape)
    line.LineFormat.Weight = 0.25
    line.LineFormat.Color = Color.FromArgb(50, 50, 50)
    line.VerticalPosition = -3

    Dim field As Syncfusion.DocIO.DLS.IWField = oPara.AppendField("Seite", Syncfusion.DocIO.FieldType.FieldPage)
    field.CharacterFormat.FontName = "Calibri"
    field.CharacterFormat.FontSize = 8.0!
  End Sub


  ''' <summary>
  ''' Writes the site block: heading, site name, named sub-areas, a two-column table of optional
  ''' attributes and a map picture. It also refills _GUIDs_Ort_TG, so it must run before
  ''' AddContentEx_Bewertung_TGs.
  ''' </summary>
  Private Sub AddContentEx_Gebiet(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
    Dim oPara As Syncfusion.DocIO.DLS.IWParagraph
    Dim oTextPart As Syncfusion.DocIO.DLS.IWTextRange
    Dim i As Integer = 0
    Dim sSQL As New StringBuilder
    Dim ds As DataSet
    Dim oImage As clsGeoRefImage
    Dim bImage As Image
    Dim j As Integer = 0
    Dim lSize_Track_Feld As Double = 0
    Dim lSize_Track_Umfang As Double = 0
    Dim iTable As Syncfusion.DocIO.DLS.WTable
    Dim iWordPicture As Syncfusion.DocIO.DLS.WPicture

    ' The site name and the sub-area names all go into this one paragraph, separated by line
    ' breaks.
    oPara = oSection.AddParagraph

    oTextPart = oPara.AppendText("Untersuchnugsgebiet:")
    oTextPart.CharacterFormat.FontName = "Calibri"
    oTextPart.CharacterFormat.FontSize = 10
    oTextPart.CharacterFormat.Bold = True

    oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
    oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

    oTextPart = oPara.AppendText(Ort.Ort.Ortsbezeichnung)
    oTextPart.CharacterFormat.FontName = "Calibri"
    oTextPart.CharacterFormat.FontSize = 10
    oTextPart.CharacterFormat.Bold = False
    oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

    ' Selects non-deleted child geometries of the site that have Ortstyp 13 and an ID_Verwendung
    ' above -2 or unset, sorted by name. The parent GUID is inlined with FormatGUID for the active
    ' connection.
    sSQL.Clear()
    sSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung ")
    sSQL.Append("FROM tblGeometrie ")
    sSQL.Append("INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=13 ")
    sSQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Parent=" & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " ")
    sSQL.Append("AND (tblGeometrie.ID_Verwendung > -2 OR tblGeometrie.ID_Verwendung IS NULL) ")
    sSQL.Append("ORDER BY tblGeometrie.Ortsbezeichnung")

    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    ' Cleared here rather than in ClearData, so each run holds only the sub-areas found now.
    _GUIDs_Ort_TG.Clear()

    ' Without any child rows the "Teilgebiete" heading is omitted and the GUID list stays empty,
    ' so no sub-area sections follow.
    If ds.Tables(0).Rows.Count > 0 Then
      oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
      oTextPart = oPara.AppendText("Teilgebiete:")
      oTextPart.CharacterFormat.FontName = "Calibri"
      oTextPart.CharacterFormat.FontSize = 10
      oTextPart.CharacterFormat.Bold = True
      oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

      oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

      For Each oRow As Object In ds.Tables(0).Rows
        ' Unnamed sub-areas are neither listed nor added to the GUID list, so they also get no
        ' value table later.
        If NZ(oRow.Item("Ortsbezeichnung"), "").ToString.Trim = "" Then
          Continue For
        End If

        _GUIDs_Ort_TG.Add(NZ(oRow.Item("GUID_Ort"), "").ToString.Trim)

        oTextPart = oPara.AppendText(CStr(NZ(oRow.Item("Ortsbezeichnung"), "")))
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False
        oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
      Next
    End If

    ' This first pass only counts the rows the attribute table will need, because ResetCells fixes
    ' the row count up front. Each condition here must match the one guarding a row below, or
    ' iTable(j, …) runs past the table or leaves blank rows. The order may differ: MTB is counted
    ' third but written fourth.
    If Ort.Ort.Synonyme.Trim <> "" Then
      i += 1
    End If

    If Ort.Ort.Details.GetWertText(clsEnums.eDetail.FFHBfN_Lagebeschreibung).Trim <> "" Then
      i += 1
    End If

    If Ort.Ort.MTB.HasValue = True Then
      i += 1
    End If

    If Ort.Ort.Nummer.Trim <> "" Then
      i += 1
    End If

    If Ort.Ort.Region.Trim <> "" Then
      i += 1
    End If

    If Ort.Ort.Biotop.Trim <> "" Then
      i += 1
    End If

    If Ort.Ort.Bemerkung.Trim <> "" Then
      i += 1
    End If

    ' Polygons add two rows (perimeter and area), lines add one (length), and points add none.
    ' Example: a polygon site with Synonyme and Nummer set gives i = 4.
    If Ort.Ort.Geometry IsNot Nothing Then
      Select Case Ort.Ort.Geometry.OgcGeometryType
        Case Global.NetTopologySuite.Geometries.OgcGeometryType.Point

        Case Global.NetTopologySuite.Geometries.OgcGeometryType.Polygon, Global.NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
          i += 2

        Case Global.NetTopologySuite.Geometries.OgcGeometryType.LineString, Global.NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
          i += 1

      End Select
    End If

    ' With nothing to show, neither the "Weitere Daten" heading nor the table is written.
    If i > 0 Then
      oPara = oSection.AddParagraph
      oTextPart = oPara.AppendText("Weitere Daten:")
      oTextPart.CharacterFormat.FontName = "Calibri"
      oTextPart.CharacterFormat.FontSize = 10
      oTextPart.CharacterFormat.Bold = True
      oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

      iTable = TryCast(oSection.AddTable, Syncfusion.DocIO.DLS.WTable)
      iTable.TableFormat.Paddings.All = 0.0!
      iTable.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.None
      ' The table has two columns: a 150 pt label column and the value column.
      iTable.ResetCells(i, 2)


      ' j is the next free row; each filled block writes both cells and advances it by one.
      If Ort.Ort.Synonyme.Trim <> "" Then
        oPara = DirectCast(iTable(j, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText("Synonyme:")
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False
        iTable(j, 0).Width = 150.0!

        oPara = DirectCast(iTable(j, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText(Ort.Ort.Synonyme.Trim)
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False

        j += 1
      End If

      If Ort.Ort.Details.GetWertText(clsEnums.eDetail.FFHBfN_Lagebeschreibung).Trim <> "" Then
        oPara = DirectCast(iTable(j, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText("Lagebeschreibung:")
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False
        iTable(j, 0).Width = 150.0!

        oPara = DirectCast(iTable(j, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText(Ort.Ort.Details.GetWertText(clsEnums.eDetail.FFHBfN_Lagebeschreibung).Trim)
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False

        j += 1
      End If

      If Ort.Ort.Nummer.Trim <> "" Then
        oPara = DirectCast(iTable(j, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText("Nummer:")
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False
        iTable(j, 0).Width = 150.0!

        oPara = DirectCast(iTable(j, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText(Ort.Ort.Nummer.Trim)
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False

        j += 1
      End If


      ' MTB is nullable, so HasValue decides here rather than an empty-string test.
      If Ort.Ort.MTB.HasValue = True Then
        oPara = DirectCast(iTable(j, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText("MTB:")
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False
        iTable(j, 0).Width = 150.0!

        oPara = DirectCast(iTable(j, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText(CStr(Ort.Ort.MTB.Value))
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False

        j += 1
      End If

      If Ort.Ort.Region.Trim <> "" Then
        oPara = DirectCast(iTable(j, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText("Region:")
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False
        iTable(j, 0).Width = 150.0!

        oPara = DirectCast(iTable(j, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText(Ort.Ort.Region.Trim)
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False

        j += 1
      End If

      If Ort.Ort.Biotop.Trim <> "" Then
        oPara = DirectCast(iTable(j, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText("Biotop:")
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False
        iTable(j, 0).Width = 150.0!

        oPara = DirectCast(iTable(j, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText(Ort.Ort.Biotop.Trim)
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False

        j += 1
      End If

      If Ort.Ort.Bemerkung.Trim <> "" Then
        oPara = DirectCast(iTable(j, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText("Bemerkung:")
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False
        iTable(j, 0).Width = 150.0!

        oPara = DirectCast(iTable(j, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oTextPart = oPara.AppendText(Ort.Ort.Bemerkung.Trim)
        oTextPart.CharacterFormat.FontName = "Calibri"
        oTextPart.CharacterFormat.FontSize = 10
        oTextPart.CharacterFormat.Bold = False

        j += 1
      End If

      If Ort.Ort.Geometry IsNot Nothing Then
        Select Case Ort.Ort.Geometry.OgcGeometryType
          Case Global.NetTopologySuite.Geometries.OgcGeometryType.Point

          Case Global.NetTopologySuite.Geometries.OgcGeometryType.Polygon, Global.NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
            ' Computes area and perimeter with SRID 4326 into the two ByRef variables. The
            ' perimeter goes to the "Umfang" row and the area to the "Fläche" row.
            ' ToString("0.00") uses the current culture's decimal separator.
            _App.NetObjects.GISFunctions.GetAreaAndLength(Ort.Ort.Geometry, 4326, lSize_Track_Feld, lSize_Track_Umfang)

            oPara = DirectCast(iTable(j, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
            oTextPart = oPara.AppendText("Umfang:")
            oTextPart.CharacterFormat.FontName = "Calibri"
            oTextPart.CharacterFormat.FontSize = 10
            oTextPart.CharacterFormat.Bold = False
            iTable(j, 0).Width = 150.0!

            oPara = DirectCast(iTable(j, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
            oTextPart = oPara.AppendText(lSize_Track_Umfang.ToString("0.00") & " m")
            oTextPart.CharacterFormat.FontName = "Calibri"
            oTextPart.CharacterFormat.FontSize = 10
            oTextPart.CharacterFormat.Bold = False

            j += 1

            oPara = DirectCast(iTable(j, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
            oTextPart = oPara.AppendText("Fläche:")
            oTextPart.CharacterFormat.FontName = "Calibri"
            oTextPart.CharacterFormat.FontSize = 10
            oTextPart.CharacterFormat.Bold = False
            iTable(j, 0).Width = 150.0!

            oPara = DirectCast(iTable(j, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
            oTextPart = oPara.AppendText(lSize_Track_Feld.ToString("0.00") & " m²")
            oTextPart.CharacterFormat.FontName = "Calibri"
            oTextPart.CharacterFormat.FontSize = 10
            oTextPart.CharacterFormat.Bold = False

            j += 1

          Case Global.NetTopologySuite.Geometries.OgcGeometryType.LineString, Global.NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
            ' For lines, only the length output, returned in lSize_Track_Umfang, is shown.
            _App.NetObjects.GISFunctions.GetAreaAndLength(Ort.Ort.Geometry, 4326, lSize_Track_Feld, lSize_Track_Umfang)

            oPara = DirectCast(iTable(j, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
            oTextPart = oPara.AppendText("Länge:")
            oTextPart.CharacterFormat.FontName = "Calibri"
            oTextPart.CharacterFormat.FontSize = 10
            oTextPart.CharacterFormat.Bold = False
            iTable(j, 0).Width = 150.0!

            oPara = DirectCast(iTable(j, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
            oTextPart = oPara.AppendText(lSize_Track_Umfang.ToString("0.00") & " m")
            oTextPart.CharacterFormat.FontName = "Calibri"
            oTextPart.CharacterFormat.FontSize = 10
            oTextPart.CharacterFormat.Bold = False

            j += 1

        End Select
      End If

      oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
    End If

    ' A map is attempted for all six simple and multi geometry types. A MultiPoint site therefore
    ' gets a map even though it got no size row above.
    If Ort.Ort.Geometry IsNot Nothing Then
      Select Case Ort.Ort.Geometry.OgcGeometryType
        Case Global.NetTopologySuite.Geometries.OgcGeometryType.Point, Global.NetTopologySuite.Geometries.OgcGeometryType.LineString, Global.NetTopologySuite.Geometries.OgcGeometryType.Polygon, Global.NetTopologySuite.Geometries.OgcGeometryType.MultiPoint, Global.NetTopologySuite.Geometries.OgcGeometryType.MultiLineString, Global.NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
          oPara = oSection.AddParagraph
          ' If no map image or scale-bar image comes back, the empty paragraph stays and no map
          ' heading is printed.
          oImage = _App.NetObjects.Functions.GetOrtImage(Ort.Ort, MapImageMapMode, MapImageProviderGUID, MapImageWMSServiceGroup, 2007, 1332, 30, 8, 6, 0)
          If oImage IsNot Nothing Then
            bImage = oImage.ImageWithScaleBar(14)
            If bImage IsNot Nothing Then
              oTextPart = oPara.AppendText("Karte des Untersuchungsgebietes:")
              oTextPart.CharacterFormat.FontName = "Calibri"
              oTextPart.CharacterFormat.FontSize = 10
              oTextPart.CharacterFormat.Bold = True
              oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

              oPara = oSection.AddParagraph
              oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left
              ' The aspect ratio is locked before Width is set to 482, so the height scales with
              ' it and the map matches the body width.
              iWordPicture = DirectCast(oPara.AppendPicture(bImage), Syncfusion.DocIO.DLS.WPicture)
              iWordPicture.LockAspectRatio = True
              iWordPicture.Width = 482.0!

              ' The bitmap is disposed once it has been appended to the document.
              bImage?.Dispose()
            End If
          End If
      End Select
    End If
  End Sub

  ''' <summary>
  ''' Starts a new page with a fixed five-row table: a header row plus one row per overall-rating
  ''' group, in the order Habitatstrukturen, Arteninventar, Beeinträchtigungen, Jahr. Rows are
  ''' placed by matching ID_KBSLRT, so the order of the data table does not matter.
  ''' </summary>
  Private Sub AddContentEx_Gesamtbewertung(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
    Dim oPara As Syncfusion.DocIO.DLS.IWParagraph
    Dim oText As Syncfusion.DocIO.DLS.IWTextRange
    Dim oTable As Syncfusion.DocIO.DLS.WTable
    Dim dt As DataTable
    Dim lListIDKBSLRTBewertungen As New List(Of Integer)
    Dim i As Integer = 0
    Dim sTemp As New Text.StringBuilder

    oPara = oSection.AddParagraph
    oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.PageBreak)

    oText = oPara.AppendText("Gesamtbewertung:")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

    ' KBSItems is shared with the other sections, so the site GUID and flags are set again here;
    ' additional info is switched off for this view.
    With KBSItems
      .GUID_Ort = GUID_Ort
      .AddParameter = True
      .AddZusatzInfo = False
      .UseZusatzInfoTG = False
    End With

    ' The overall ratings come from DataTableGesamtbewertungen, not from the DataTable used by the
    ' criterion table.
    dt = KBSItems.DataTableGesamtbewertungen

    oTable = TryCast(oSection.AddTable, Syncfusion.DocIO.DLS.WTable)

    oTable.TableFormat.Paddings.All = 2.0!
    oTable.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.Single
    ' Five rows allow at most one matching data row per group ID. Each match takes the next row,
    ' and groups without a match leave trailing rows empty.
    oTable.ResetCells(5, 2)

    oPara = DirectCast(oTable(0, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
    oText = oPara.AppendText("Kriterium")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
    oTable(0, 0).Width = 241.0!

    oPara = DirectCast(oTable(0, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
    oText = oPara.AppendText("Bewertung")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
    oTable(0, 1).Width = 241.0!

    i += 1

    lListIDKBSLRTBewertungen.Add(_App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen))
    lListIDKBSLRTBewertungen.Add(_App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar))
    lListIDKBSLRTBewertungen.Add(_App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen))
    lListIDKBSLRTBewertungen.Add(_App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr))

    ' The outer loop over group IDs fixes the output order; the inner loop finds that group's
    ' rows.
    For Each ID_Lookup As Integer In lListIDKBSLRTBewertungen
      For Each hRow As DataRow In dt.Rows
        If CInt(NZ(hRow("ID_KBSLRT"), 0)) <> ID_Lookup Then
          Continue For
        End If

        sTemp.Clear()
        sTemp.Append("<span style=""font-family: calibri; font-size:12px"">")
        ' Database text is HTML-encoded because the cell is filled with AppendHTML; a "<" or "&"
        ' in a criterion would otherwise be read as markup.
        sTemp.Append("<b>" & System.Web.HttpUtility.HtmlEncode(NZ(hRow("Kriterium"), "").ToString.Trim) & "</b>")
        sTemp.Append("</span>")

        oPara = DirectCast(oTable(i, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oPara.AppendHTML(sTemp.ToString)
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left
        oTable(i, 0).Width = 241.0!

        sTemp.Clear()
        sTemp.Append("<span style=""font-family: calibri; font-size:12px"">")

        'Bewertung
        Select Case NZ(hRow("Bewertung_Grid"), "")
          ' Grid codes 1, 2 and 3 map to A, B and C; other numbers add nothing.
          Case 1
            sTemp.Append("A")
          Case 2
            sTemp.Append("B")
          Case 3
            sTemp.Append("C")
        End Select

        'Bewertung Gutachterlich
        Select Case NZ(hRow("Bewertung_Gutachterlich_Grid"), "")
          ' The expert rating is added in parentheses. sTemp already holds the opening span, so
          ' its length is never zero and the space is always added: Grid 2 with an expert rating
          ' of 3 gives "B (C)".
          Case 1
            If sTemp.Length > 0 Then sTemp.Append(" ")
            sTemp.Append("(A)")
          Case 2
            If sTemp.Length > 0 Then sTemp.Append(" ")
            sTemp.Append("(B)")
          Case 3
            If sTemp.Length > 0 Then sTemp.Append(" ")
            sTemp.Append("(C)")
        End Select

        ' The closing span and a break end the rating line, so an optional justification starts on
        ' its own line.
        sTemp.Append("</span><br/>")

        'Begründung 
        If NZ(hRow("Gutachterlich_Begruendung_Grid"), "").ToString.Trim <> "" Then
          ' Only a non-empty justification adds the italic "Begründung für Abweichung" block under
          ' the rating.
          sTemp.Append("<span style=""font-family: calibri; font-size:12px""><i>Begründung für Abweichung:<br/>")
          sTemp.Append(System.Web.HttpUtility.HtmlEncode(NZ(hRow("Gutachterlich_Begruendung_Grid"), "").ToString.Trim))
          sTemp.Append("</i></span><br/>")
        End If

        oPara = DirectCast(oTable(i, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
        oPara.AppendHTML(sTemp.ToString)
        oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left
        oTable(i, 1).Width = 241.0!

        i += 1
      Next
    Next
  End Sub


  ''' <summary>
  ''' Renders the five-column criterion table for the main site: icon, criterion with info, value
  ''' with remarks, justification and species-list reference, rating letters, and a status icon. It
  ''' also rebuilds _Artenlisten, which AddContentEx_Artenliste turns into numbered appendices.
  ''' </summary>
  Private Sub AddContentEx_Bewertung(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
    Dim oPara As Syncfusion.DocIO.DLS.IWParagraph
    Dim oText As Syncfusion.DocIO.DLS.IWTextRange
    Dim oPicture As Syncfusion.DocIO.DLS.WPicture
    Dim oTable As Syncfusion.DocIO.DLS.WTable
    Dim dt As DataTable
    Dim lListIDKBSLRTBewertungen As New List(Of Integer)
    Dim Artenliste As udtArtenliste
    Dim lSelectedArten As List(Of Integer)
    Dim sTempText As New Text.StringBuilder
    Dim sStatusMsg As String = ""
    Dim oImage As Image
    Dim i As Integer = 0
    Dim k As Integer = 0


    ' Cleared first so the appendix numbers restart at 1 on every run.
    _Artenlisten.Clear()

    oPara = oSection.AddParagraph
    oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.PageBreak)
    oText = oPara.AppendText("FFH-Bewertungsmerkmale:")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)


    ' Parameters and additional info are both switched on for the main site, and the sub-area
    ' additional info is switched off.
    With KBSItems
      .GUID_Ort = GUID_Ort
      .AddParameter = True
      .AddZusatzInfo = True
      .UseZusatzInfoTG = False
    End With

    dt = KBSItems.DataTable

    ' Counts rows with the same OnlyBFNParameter filter as the fill loop, because ResetCells(i +
    ' 1, 5) fixes the header plus i rows.
    For Each oRow As DataRow In dt.Rows
      If NZ(oRow("ID_Mapping"), 0).ToString.Trim = "0" AndAlso OnlyBFNParameter = True Then Continue For
      i += 1
    Next

    oTable = TryCast(oSection.AddTable, Syncfusion.DocIO.DLS.WTable)

    oTable.TableFormat.Paddings.All = 2.0!
    oTable.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.Single
    ' The column widths set below are 30, 200, 170, 52 and 30 pt, which add up to the 482 pt body
    ' width.
    oTable.ResetCells(i + 1, 5)

    ' Row 0 is the header; the icon and status columns get empty bold text so their formatting
    ' matches.
    oPara = DirectCast(oTable(k, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
    oText = oPara.AppendText("")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
    oTable(k, 0).Width = 30.0!

    oPara = DirectCast(oTable(k, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
    oText = oPara.AppendText("Zusatzinformation / Merkmal")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
    oTable(k, 1).Width = 200.0!

    oPara = DirectCast(oTable(k, 2), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
    oText = oPara.AppendText("Wert / Begründung")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
    oTable(k, 2).Width = 170.0!

    oPara = DirectCast(oTable(k, 3), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
    oText = oPara.AppendText("Bewertung")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
    oTable(k, 3).Width = 52.0!

    oPara = DirectCast(oTable(k, 4), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
    oText = oPara.AppendText("")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
    oTable(k, 4).Width = 30.0!


    k += 1


    ' Collects the ID_KBSLRT of every filled row before rendering, without the OnlyBFNParameter
    ' filter, so the status check sees all filled criteria. A missing ID is stored as -1.
    For Each oRow As DataRow In dt.Rows
      If _App.NetObjects.Functions.GetFFHRowStatusIsFilled(oRow) = True Then
        lListIDKBSLRTBewertungen.Add(NZ(oRow("ID_KBSLRT"), -1))
      End If
    Next

    For Each hRow As DataRow In dt.Rows
      If NZ(hRow("ID_Mapping"), 0).ToString.Trim = "0" AndAlso OnlyBFNParameter = True Then Continue For

      ' Data types 6 to 17 get the Kartiereinheit icon. Other rows get the ApplicationOSX icon
      ' when ID_Mapping is not 0, or an empty cell otherwise.
      Select Case NZ(hRow("ID_DataType"), 0)
        Case 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17
          'Typ oder Kartiereinheit
          oPara = DirectCast(oTable(k, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
          oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
          oPicture = DirectCast(oPara.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons32.Kartiereinheit)), Syncfusion.DocIO.DLS.WPicture)
          oPicture.LockAspectRatio = True
          oPicture.Width = 10.0!
          oTable(k, 0).Width = 30.0!
        Case Else
          If NZ(hRow("ID_Mapping"), 0).ToString.Trim <> "0" Then
            oPara = DirectCast(oTable(k, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
            oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
            oPicture = DirectCast(oPara.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons32.ApplicationOSX)), Syncfusion.DocIO.DLS.WPicture)
            oPicture.LockAspectRatio = True
            oPicture.Width = 10.0!
            oTable(k, 0).Width = 30.0!
          Else
            oPara = DirectCast(oTable(k, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
            oText = oPara.AppendText("")
            oText.CharacterFormat.FontName = "Calibri"
            oText.CharacterFormat.FontSize = 10
            oText.CharacterFormat.Bold = False
            oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
            oTable(k, 0).Width = 30.0!

            If OnlyBFNParameter = True Then
              Continue For
            End If
          End If
      End Select

      ' Column 1 shows the criterion in bold, with Kriterium_Info on the next line when present.
      sTempText.Clear()
      sTempText.Append("<span style=""font-family: calibri; font-size:12px"">")
      sTempText.Append("<b>" & System.Web.HttpUtility.HtmlEncode(NZ(hRow("Kriterium"), "").ToString.Trim) & "</b>")
      If NZ(hRow("Kriterium_Info"), "").ToString.Trim <> "" Then
        sTempText.Append("<br/>")
        sTempText.Append(System.Web.HttpUtility.HtmlEncode(NZ(hRow("Kriterium_Info"), "").ToString.Trim))
      End If
      sTempText.Append("</span>")

      oPara = DirectCast(oTable(k, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
      oPara.AppendHTML(sTempText.ToString)
      oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left
      oTable(k, 1).Width = 200.0!

      sTempText.Clear()

      ' Value, remark and justification each add their own span only when non-empty, so the cell
      ' may end up holding just the species-list line or nothing.
      If NZ(hRow("Wert_Grid"), "").ToString.Trim <> "" Then
        sTempText.Append("<span style=""font-family: calibri; font-size:12px"">")
        sTempText.Append(System.Web.HttpUtility.HtmlEncode(NZ(hRow("Wert_Grid"), "").ToString.Trim))
        sTempText.Append("</span><br/>")
      End If

      If NZ(hRow("Bemerkung_Grid"), "").ToString.Trim <> "" Then
        sTempText.Append("<span style=""font-family: calibri; font-size:12px""><i>")
        sTempText.Append(System.Web.HttpUtility.HtmlEncode(NZ(hRow("Bemerkung_Grid"), "").ToString.Trim))
        sTempText.Append("</i></span><br/>")
      End If

      If NZ(hRow("Gutachterlich_Begruendung_Grid"), "").ToString.Trim <> "" Then
        sTempText.Append("<span style=""font-family: calibri; font-size:12px""><i>Begründung für Abweichung:<br/>")
        sTempText.Append(System.Web.HttpUtility.HtmlEncode(NZ(hRow("Gutachterlich_Begruendung_Grid"), "").ToString.Trim))
        sTempText.Append("</i></span><br/>")
      End If

      ' Artenliste auslesen
      If NZ(hRow("ID_LRTArtenliste"), 0) > 0 Then
        lSelectedArten = _App.NetObjects.Functions.GetFFHLRTBewertungArten(_App, NZ(hRow("GUID_Bewertung"), "").ToString)
        If lSelectedArten.Count > 0 Then
          Artenliste = New udtArtenliste
          Artenliste.ID_LRTArtenliste = NZ(hRow("ID_LRTArtenliste"), 0)
          Artenliste.SelectedArten = lSelectedArten
          _Artenlisten.Add(Artenliste)

          sTempText.Append("<span style=""font-family: calibri; font-size:12px""><b>")
          ' _Artenlisten.Count after the Add equals the index + 1 that AddContentEx_Artenliste
          ' prints as the "Anlage" number.
          sTempText.Append(System.Web.HttpUtility.HtmlEncode("Artenliste: Anlage " & _Artenlisten.Count) & ", ausgewählt: " & lSelectedArten.Count)
          sTempText.Append("</b></span><br/>")
        Else
          sTempText.Append("<span style=""font-family: calibri; font-size:12px""><b>")
          sTempText.Append(System.Web.HttpUtility.HtmlEncode("Artenliste: keine Arten vorhanden"))
          sTempText.Append("</b></span><br/>")
        End If
      End If

      oPara = DirectCast(oTable(k, 2), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
      oPara.AppendHTML(sTempText.ToString)
      oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left
      oTable(k, 2).Width = 170.0!

      ' Column 3 repeats the A/B/C and "(A)"/"(B)"/"(C)" rating mapping used in the overall table.
      sTempText.Clear()
      sTempText.Append("<span style=""font-family: calibri; font-size:12px"">")
      'Bewertung
      Select Case NZ(hRow("Bewertung_Grid"), "")
        Case 1
          sTempText.Append("A")
        Case 2
          sTempText.Append("B")
        Case 3
          sTempText.Append("C")
      End Select

      'Bewertung Gutachterlich
      Select Case NZ(hRow("Bewertung_Gutachterlich_Grid"), "")
        Case 1
          If sTempText.Length > 0 Then sTempText.Append(" ")
          sTempText.Append("(A)")
        Case 2
          If sTempText.Length > 0 Then sTempText.Append(" ")
          sTempText.Append("(B)")
        Case 3
          If sTempText.Length > 0 Then sTempText.Append(" ")
          sTempText.Append("(C)")
      End Select

      sTempText.Append("</span>")

      oPara = DirectCast(oTable(k, 3), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
      oPara.AppendHTML(sTempText.ToString)
      oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
      oTable(k, 3).Width = 52.0!

      ' The message is computed from the row and all filled IDs. An empty message selects the
      ' information icon, "OK" the confirm icon, and any other text the warning icon.
      sStatusMsg = _App.NetObjects.Functions.GetFFHLRTRowStatusMsg(hRow, lListIDKBSLRTBewertungen)

      Select Case sStatusMsg.Trim
        Case ""
          oImage = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Information)
        Case "OK"
          oImage = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons32.BestaetigenUndWeiter)
        Case Else
          oImage = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons32.Warnung)
      End Select

      oPara = DirectCast(oTable(k, 4), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
      oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
      oPicture = DirectCast(oPara.AppendPicture(oImage), Syncfusion.DocIO.DLS.WPicture)
      oPicture.LockAspectRatio = True
      oPicture.Width = 10.0!
      oTable(k, 4).Width = 30.0!


      ' k advances only for rendered rows, which keeps it in step with the count i.
      k += 1
    Next

  End Sub

  ''' <summary>
  ''' Renders one value table per sub-area, in the order the Gebiet query listed them. HasPageBreak
  ''' is passed ByRef so that only the first sub-area that actually produces a table starts a new
  ''' page. For sub-areas A (no values), B and C, A is skipped, B opens the page and C follows on
  ''' it.
  ''' </summary>
  Private Sub AddContentEx_Bewertung_TGs(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
    Dim HasPageBreak As Boolean = False

    For Each oGUID As String In _GUIDs_Ort_TG
      AddContentEx_Bewertung_TG(oSection, oGUID, HasPageBreak)
    Next
  End Sub

  ''' <summary>
  ''' Points the shared KBSItems at the sub-area, with parameters off and sub-area additional info
  ''' on. It counts the rows that pass the OnlyBFNParameter filter and have a value, and returns
  ''' without any output when there are none.
  ''' </summary>
  Private Sub AddContentEx_Bewertung_TG(ByRef oSection As Syncfusion.DocIO.DLS.WSection, ByVal sGUID_Ort As String, ByRef HasPageBreak As Boolean)
    Dim oPara As Syncfusion.DocIO.DLS.IWParagraph
    Dim oText As Syncfusion.DocIO.DLS.IWTextRange
    Dim oTable As Syncfusion.DocIO.DLS.WTable
    Dim dt As DataTable
    Dim i As Integer = 0
    Dim k As Integer = 0
    Dim sOrtTG As String
    Dim sTemp As New StringBuilder

    ' The name lookup inlines the sub-area GUID formatted for the active connection. NZ turns a
    ' missing name into an empty string, which leaves just ": " as the heading.
    sOrtTG = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")

    With KBSItems
      .GUID_Ort = sGUID_Ort
      .AddParameter = False
      .AddZusatzInfo = True
      .UseZusatzInfoTG = True
    End With
    dt = KBSItems.DataTable

    ' These are the same two filters as in the fill loop, so row k never exceeds i.
    For Each oRow As DataRow In dt.Rows
      If NZ(oRow("ID_Mapping"), 0).ToString.Trim = "0" AndAlso OnlyBFNParameter = True Then Continue For
      If NZ(oRow("Wert_Grid"), "").ToString.Trim = "" Then Continue For
      i += 1
    Next
    If i = 0 Then Exit Sub

    oPara = oSection.AddParagraph

    ' The page break is added only once per document run; later sub-areas continue on the same
    ' flow.
    If HasPageBreak = False Then
      oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.PageBreak)
      HasPageBreak = True
    End If

    oText = oPara.AppendText(sOrtTG & ": ")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

    oTable = TryCast(oSection.AddTable, Syncfusion.DocIO.DLS.WTable)

    oTable.TableFormat.Paddings.All = 2.0!
    oTable.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.Single
    ' Header plus i rows; the 230 and 252 pt columns add up to the 482 pt body width.
    oTable.ResetCells(i + 1, 2)

    oPara = DirectCast(oTable(k, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
    oText = oPara.AppendText("Zusatzinformation")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
    oTable(k, 0).Width = 230.0!

    oPara = DirectCast(oTable(k, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
    oText = oPara.AppendText("Wert")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
    oTable(k, 1).Width = 252.0!

    k += 1

    For Each oRow As DataRow In dt.Rows
      If NZ(oRow("ID_Mapping"), 0).ToString.Trim = "0" AndAlso OnlyBFNParameter = True Then Continue For
      If NZ(oRow("Wert_Grid"), "").ToString.Trim = "" Then Continue For

      sTemp.Clear()
      sTemp.Append("<span style=""font-family: calibri; font-size:12px"">")
      sTemp.Append("<b>" & System.Web.HttpUtility.HtmlEncode(NZ(oRow("Kriterium"), "").ToString.Trim) & "</b>")
      If NZ(oRow("Kriterium_Info"), "").ToString.Trim <> "" Then
        sTemp.Append("<br/>")
        sTemp.Append(System.Web.HttpUtility.HtmlEncode(NZ(oRow("Kriterium_Info"), "").ToString.Trim))
      End If
      sTemp.Append("</span>")

      oPara = DirectCast(oTable(k, 0), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
      oPara.AppendHTML(sTemp.ToString)
      oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left
      oTable(k, 0).Width = 230.0!

      sTemp.Clear()

      If NZ(oRow("Wert_Grid"), "").ToString.Trim <> "" Then
        sTemp.Append("<span style=""font-family: calibri; font-size:12px"">")
        sTemp.Append(System.Web.HttpUtility.HtmlEncode(NZ(oRow("Wert_Grid"), "").ToString.Trim))
        sTemp.Append("</span><br/>")
      End If

      If NZ(oRow("Bemerkung_Grid"), "").ToString.Trim <> "" Then
        sTemp.Append("<span style=""font-family: calibri; font-size:12px""><i>")
        sTemp.Append(System.Web.HttpUtility.HtmlEncode(NZ(oRow("Bemerkung_Grid"), "").ToString.Trim))
        sTemp.Append("</i></span><br/>")
      End If

      oPara = DirectCast(oTable(k, 1), Syncfusion.DocIO.DLS.WTextBody).AddParagraph
      oPara.AppendHTML(sTemp.ToString)
      oPara.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left
      oTable(k, 1).Width = 252.0!

      k += 1
    Next

    oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
  End Sub

  ''' <summary>
  ''' Prints one appendix page per recorded species list, numbered from 1 in recording order. Each
  ''' page lists only the species selected in the rating step, sorted by BfN code.
  ''' </summary>
  Private Sub AddContentEx_Artenliste(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
    Dim oPara As Syncfusion.DocIO.DLS.IWParagraph
    Dim oText As Syncfusion.DocIO.DLS.IWTextRange
    Dim dtArtenliste As DataTable = Nothing
    Dim Artenliste As udtArtenliste
    Dim ldtArtenlisten As New List(Of Dictionary(Of Integer, String))
    Dim lSelectedArten As List(Of Integer)
    Dim sTitel As String = ""
    Dim sCellText As New Text.StringBuilder

    ' Nothing is printed without an LRT or without recorded lists.
    If ID_LRT = 0 Then Exit Sub
    If _Artenlisten.Count = 0 Then Exit Sub

    For i As Integer = 0 To _Artenlisten.Count - 1
      ' Disposes the table from the previous iteration before fetching the next one.
      dtArtenliste?.Dispose()
      Artenliste = _Artenlisten(i)

      ' sTitel is passed to GetFFHLRTArten along with year, Bundesland and region, and then used
      ' as the appendix title.
      dtArtenliste = _App.NetObjects.Functions.GetFFHLRTArten(_App, ID_LRT, Artenliste.ID_LRTArtenliste, Jahr, Bundesland, BioGeoReg, sTitel)
      lSelectedArten = Artenliste.SelectedArten

      ' ToTable(True) returns a new table of distinct rows in the view's BfN_Code order, so
      ' duplicate rows print only once.
      dtArtenliste.DefaultView.Sort = "BfN_Code ASC"
      dtArtenliste = dtArtenliste.DefaultView.ToTable(True)

      oPara = oSection.AddParagraph
      oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.PageBreak)
      ' i + 1 here matches the "Anlage" number written into the rating cell when the list was
      ' recorded.
      oText = oPara.AppendText("Anlage " & (i + 1) & ": " & sTitel)
      oText.CharacterFormat.FontName = "Calibri"
      oText.CharacterFormat.FontSize = 10
      oText.CharacterFormat.Bold = True
      oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
      oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

      For Each oRow As DataRow In dtArtenliste.Rows
        ' Species that were not selected in the rating are skipped.
        If lSelectedArten.Contains(NZ(oRow("ID_LRTArt"), 0)) = False Then
          Continue For
        End If

        sCellText.Clear()
        ' The entry text is "code: scientific / German". The code appears only if present, and the
        ' German name only if present and different from the scientific name, ignoring case. Code
        ' 1234 with "Abies alba" and "Weiß-Tanne" gives "1234: Abies alba / Weiß-Tanne".
        If NZ(oRow("BfN_Code"), "").ToString.Trim.ToUpper <> "" Then
          sCellText.Append(NZ(oRow("BfN_Code"), "").ToString.Trim & ": ")
        End If
        sCellText.Append(NZ(oRow("Art_wissenschaftlich"), "").ToString.Trim)
        If NZ(oRow("Art_wissenschaftlich"), "").ToString.Trim.ToUpper <> NZ(oRow("Art_deutsch"), "").ToString.Trim.ToUpper AndAlso NZ(oRow("Art_deutsch"), "").ToString.Trim <> "" Then
          sCellText.Append(" / " & NZ(oRow("Art_deutsch"), "").ToString.Trim)
        End If

        ' A Calibri 10 font is created and disposed for each entry and passed to GetMeasuredString
        ' with width 700.
        Dim oMeasureFont As New System.Drawing.Font("Calibri", 10)
        Dim sText = GetMeasuredString(sCellText.ToString, 700, oMeasureFont)
        oMeasureFont.Dispose()
        ' Splits at the first ": " so that the code part prints in bold. The index is the position
        ' + 2, which keeps ": " in the bold part. A scientific name that itself contains ": "
        ' without a code is split the same way.
        If sText.Contains(": ") = True Then
          Dim iCodeEnd As Integer = sText.IndexOf(": ") + 2
          oText = oPara.AppendText(sText.Substring(0, iCodeEnd))
          oText.CharacterFormat.FontName = "Calibri"
          oText.CharacterFormat.FontSize = 8
          oText.CharacterFormat.Bold = True

          oText = oPara.AppendText(sText.Substring(iCodeEnd))
          oText.CharacterFormat.FontName = "Calibri"
          oText.CharacterFormat.FontSize = 8
        Else
          oText = oPara.AppendText(sText)
          oText.CharacterFormat.FontName = "Calibri"
          oText.CharacterFormat.FontSize = 8
        End If

        oPara.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
      Next
    Next
  End Sub

  ''' <summary>
  ''' Builds a two-column string table of criterion and value for a sub-area, re-pointing the shared
  ''' KBSItems at it. A header row with "&lt;b&gt;&lt;c&gt;"-prefixed labels is added before the
  ''' first row that has a value, so a sub-area without values yields a table with columns but no
  ''' rows.
  ''' </summary>
  Private Function GetTable_Daten_TG(ByVal sGUID_Ort As String) As DataTable
    Dim sTempValue As New Text.StringBuilder
    Dim dt As DataTable
    Dim dtTable As DataTable
    Dim row As DataRow
    Dim bFirst As Boolean = False

    dtTable = New DataTable

    dtTable.Columns.Add(New DataColumn("Spalte1", Type.GetType("System.String")))
    dtTable.Columns.Add(New DataColumn("Spalte2", Type.GetType("System.String")))

    With KBSItems
      .GUID_Ort = sGUID_Ort
      .AddParameter = False
      .AddZusatzInfo = True
      .UseZusatzInfoTG = True
    End With

    dt = KBSItems.DataTable

    For Each oRow As DataRow In dt.Rows
      ' Rows without a value are skipped, so they neither trigger the header row nor appear in the
      ' table.
      If NZ(oRow("Wert_Grid"), "").ToString.Trim = "" Then Continue For

      If bFirst = False Then
        row = dtTable.NewRow
        row("Spalte1") = "<b><c>Kriterium"
        row("Spalte2") = "<b><c>Wert"
        dtTable.Rows.Add(row)
        bFirst = True
      End If

      row = dtTable.NewRow

      row("Spalte1") = NZ(oRow("Kriterium"), "")

      sTempValue.Clear()
      sTempValue.Append(NZ(oRow("Wert_Grid"), ""))

      row("Spalte2") = sTempValue.ToString
      dtTable.Rows.Add(row)
    Next

    Return dtTable
  End Function

  ''' <summary>
  ''' Draws the page decoration directly on an already built PDF when _Doc raises AddBasisContent.
  ''' Every page gets the period and LRT Bezeichnung at the left, the BfN site ID further right, and
  ''' a rule at y 58. Pages after the first also get a rule at y 800 with "Seite n von N" below it;
  ''' with three pages, pages 2 and 3 show "Seite 2 von 3" and "Seite 3 von 3".
  ''' </summary>
  Private Sub _Doc_AddBasisContentPage(ByRef oDoc As Syncfusion.Pdf.PdfDocument) Handles _Doc.AddBasisContent
    Dim sHTMLText As New Text.StringBuilder
    ' The LRT Bezeichnung is looked up once and reused for every page.
    Dim sBezeichnung_LRT As String = CStr(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & ID_LRT, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False))
    Dim i As Integer

    For i = 0 To oDoc.Pages.Count - 1
      If i = 0 Then
        sHTMLText.Clear()
        ' Uses the same +1 year shift as the Word header; vbNewLine puts the Bezeichnung on a
        ' second line.
        sHTMLText.Append("FFH-Monitoring (LRT) Zeitraum " & Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) + 1 & " - " & Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) + 1 & vbNewLine)
        sHTMLText.Append(sBezeichnung_LRT)

        ' The positions come from _Doc.GetPointX and GetPointY with 25 and 10 for the title, and
        ' 120 and 10 for the site ID.
        DirectCast(oDoc.Pages(i), Syncfusion.Pdf.PdfPageBase).Graphics.DrawString(sHTMLText.ToString, Font.GetFont(10, True, False, False), New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Color.Black)), New PointF(_Doc.GetPointX(oDoc, 25), _Doc.GetPointY(oDoc, 10)))

        sHTMLText.Clear()
        sHTMLText.Append(Ort.Ort.ID_Ort_FFH_BfN)

        DirectCast(oDoc.Pages(i), Syncfusion.Pdf.PdfPageBase).Graphics.DrawString(sHTMLText.ToString, Font.GetFont(10, True, False, False), New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Color.Black)), New PointF(_Doc.GetPointX(oDoc, 120), _Doc.GetPointY(oDoc, 10)))

        ' The rule is drawn in absolute points from x 70 to 535 at y 58, under the two-line title.
        DirectCast(oDoc.Pages(i), Syncfusion.Pdf.PdfPageBase).Graphics.DrawLine(New Syncfusion.Pdf.Graphics.PdfPen(Color.Black, 0.5), 70, 58, 535, 58)

      Else
        sHTMLText.Clear()
        sHTMLText.Append("FFH-Monitoring (LRT) Zeitraum " & Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) + 1 & " - " & Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) + 1 & vbNewLine)
        sHTMLText.Append(sBezeichnung_LRT)

        DirectCast(oDoc.Pages(i), Syncfusion.Pdf.PdfPageBase).Graphics.DrawString(sHTMLText.ToString, Font.GetFont(10, True, False, False), New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Color.Black)), New PointF(_Doc.GetPointX(oDoc, 25), _Doc.GetPointY(oDoc, 10)))

        sHTMLText.Clear()
        sHTMLText.Append(Ort.Ort.ID_Ort_FFH_BfN)

        DirectCast(oDoc.Pages(i), Syncfusion.Pdf.PdfPageBase).Graphics.DrawString(sHTMLText.ToString, Font.GetFont(10, True, False, False), New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Color.Black)), New PointF(_Doc.GetPointX(oDoc, 120), _Doc.GetPointY(oDoc, 10)))

        DirectCast(oDoc.Pages(i), Syncfusion.Pdf.PdfPageBase).Graphics.DrawLine(New Syncfusion.Pdf.Graphics.PdfPen(Color.Black, 0.5), 70, 58, 535, 58)

        sHTMLText.Clear()
        ' i is zero-based, so i + 1 is the human page number and Pages.Count the total.
        sHTMLText.Append("Seite " & i + 1 & " von " & oDoc.Pages.Count)

        ' Footer rule at y 800, with the page text 5 pt below it at x 70 in the 8 pt font.
        DirectCast(oDoc.Pages(i), Syncfusion.Pdf.PdfPageBase).Graphics.DrawLine(New Syncfusion.Pdf.Graphics.PdfPen(Color.Black, 0.5), 70, 800, 535, 800)

        DirectCast(oDoc.Pages(i), Syncfusion.Pdf.PdfPageBase).Graphics.DrawString(sHTMLText.ToString, Font.GetFont(8, False, False, False), New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Color.Black)), New PointF(70, 805))
      End If
    Next
  End Sub

  ''' <summary>
  ''' Pairs a species-list ID with the IDs of the species selected in one rating row.
  ''' AddContentEx_Bewertung appends these pairs and AddContentEx_Artenliste reads them back in the
  ''' same order.
  ''' </summary>
  Private Structure udtArtenliste
    Dim ID_LRTArtenliste As Integer
    Dim SelectedArten As List(Of Integer)
  End Structure

#End Region

End Class
