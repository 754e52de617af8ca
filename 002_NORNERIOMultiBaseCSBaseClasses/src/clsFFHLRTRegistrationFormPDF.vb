' Builds a PDF form for one monitoring site (Ort), LRT and year by filling a Syncfusion Word
' document and converting it to PDF. GetPDFDocumentEx checks its inputs, sets the page up, then
' calls the section builders in a fixed order: header, footer, site description with map, criteria
' table, and species appendices. The criteria table records every referenced species list in
' _Artenlisten, and the appendix builder reads that list back, so these two steps must run in that
' order. Site and criteria data load lazily through the Ort and KBSItems properties, and ClearData
' drops them whenever a key property changes. A separate handler for the AddBasisContent event
' draws headers and numbered footers directly onto PDF pages.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.Components

#If CONFIG = "SyncfusionAssemblies" Then
Public Class clsFFHLRTRegistrationFormPDF
  ''' <summary>
  ''' Application context that supplies the database connection, the settings store, resource images
  ''' and helper functions; every data access in this class goes through it.
  ''' </summary>
  Private _App As clsApplication = Nothing
  ''' <summary>
  ''' Declared WithEvents so that _Doc_AddBasisContentPage receives its AddBasisContent event;
  ''' GetPDFDocumentEx does not use it.
  ''' </summary>
  Private WithEvents _Doc As PDF.SyncfusionPDF.PDFDocument = Nothing

  ''' <summary>
  ''' Stores the site GUID exactly as set; the GUID_Ort getter returns it in standard format.
  ''' </summary>
  Private _GUID_Ort As String = ""
  Private _ID_LRT As Integer = 0
  Private _Jahr As Integer = 0
  Private _Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Kein
  Private _BioGeoReg As clsEnums.eBioGeogrRegion = clsEnums.eBioGeogrRegion.Kontinental

  ''' <summary>
  ''' Lazily built site data, cached until ClearData resets it; read only through the Ort property.
  ''' </summary>
  Private _Ort As clsFFHLRTMonitoringOrt = Nothing
  ''' <summary>
  ''' Lazily built criteria data, cached until ClearData resets it; read only through the KBSItems
  ''' property.
  ''' </summary>
  Private _KBSItems As clsFFHKBSLRTItems = Nothing

  Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring


  ''' <summary>
  ''' GUIDs of the named subareas, in the same order they are printed; AddContentEx_Gebiet refills
  ''' this list on each call.
  ''' </summary>
  Private _GUIDs_Ort_TG As New List(Of String)
  ''' <summary>
  ''' Species list IDs in the order the criteria table numbers them as "Anlage N". The list position
  ''' plus one is the appendix number, so its order must not change between AddContentEx_Bewertung
  ''' and AddContentEx_Artenliste.
  ''' </summary>
  Private _Artenlisten As New List(Of Integer)
  ''' <summary>
  ''' Font wrapper used only by the PDF event handler, which draws text directly on pages.
  ''' </summary>
  Private _Font As New SyncfusionPDF.PDFFont

  Public Sub New(ByVal Application As clsApplication)
    _App = Application
  End Sub

  Private ReadOnly Property Font As SyncfusionPDF.PDFFont
    Get
      Return _Font
    End Get
  End Property

  ''' <summary>
  ''' Resolves the tile provider GUID for the site map. Only in WebTileServer mode is the stored
  ''' MapType setting used. If that setting is not a valid GUID, or the mode is anything else, the
  ''' built-in GUID is returned.
  ''' </summary>
  Private ReadOnly Property MapImageProviderGUID As String
    Get
      Dim ProviderID As String = "40ef6798-f8b3-4f50-a30f-6ddd98885795" 'Google Hybrid
      If Me.MapImageMapMode = clsEnums.eMapImageModus.WebTileServer Then
        ' The setting key MapType is shared with MapImageWMSServiceGroup; which meaning applies
        ' depends on the current map mode.
        ProviderID = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapType", "40ef6798-f8b3-4f50-a30f-6ddd98885795")
        If Not clsGlobalFunctions.IsGUID(ProviderID.Trim) Then ProviderID = "40ef6798-f8b3-4f50-a30f-6ddd98885795" 'Google Hybrid
      End If
      Return ProviderID
    End Get
  End Property

  Private ReadOnly Property MapImageMapMode As clsEnums.eMapImageModus
    Get
      ' Read fresh on every access, so a changed setting takes effect on the next map request. The
      ' stored value is converted to Integer and then to the enum, with 2 used when no value is
      ' stored.
      Dim MapMode As clsEnums.eMapImageModus = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapMode", 2))
      Return MapMode
    End Get
  End Property
  ''' <summary>
  ''' Returns Luftbild unless the mode is WMS and the stored MapType setting is numeric. In that
  ''' case the number is cast to the enum, so for example a stored "3" yields the member with value
  ''' 3.
  ''' </summary>
  Private ReadOnly Property MapImageWMSServiceGroup As clsEnums.eMapImageWMSServiceGroup
    Get
      Dim WMSServiceGrp As clsEnums.eMapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Luftbild
      Dim MapTypeID As String = ""
      If Me.MapImageMapMode = clsEnums.eMapImageModus.WMS Then
        MapTypeID = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "BaseClasses.frmFFHEditMapType", "MapType", "2")
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MapTypeID.Trim) Then WMSServiceGrp = CInt(MapTypeID.Trim)
      End If
      Return WMSServiceGrp
    End Get
  End Property

  ''' <summary>
  ''' Created on first use with the ID_LRT and Jahr values current at that moment. Because setting
  ''' either property calls ClearData, the next access rebuilds the items with the new values.
  ''' </summary>
  Private ReadOnly Property KBSItems As clsFFHKBSLRTItems
    Get
      If _KBSItems Is Nothing Then
        _KBSItems = New clsFFHKBSLRTItems(_App)
        With _KBSItems
          .ID_LRT = Me.ID_LRT
          .Jahr = Me.Jahr
        End With
      End If
      Return _KBSItems
    End Get
  End Property
  Private ReadOnly Property Ort As clsFFHLRTMonitoringOrt
    Get
      ' Built from ID_LRT, Mode and the formatted GUID_Ort. Any later change to these goes through
      ' a setter that calls ClearData, so a stale site is never reused.
      If _Ort Is Nothing Then _Ort = New clsFFHLRTMonitoringOrt(_App, Me.ID_LRT, Me.Mode, Me.GUID_Ort)
      Return _Ort
    End Get
  End Property

  Public Property GUID_Ort As String
    Get
      ' Normalises the stored value on each read. Callers such as the empty check in
      ' GetPDFDocumentEx and the SQL filter in AddContentEx_Gebiet therefore see the standard
      ' format.
      Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
    End Get
    Set(ByVal value As String)
      _GUID_Ort = value
      ' Discards the cached site and criteria data so the next access reloads them for the new
      ' site.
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

  Private _OnlyBFNParameter As Boolean
  ''' <summary>
  ''' Its setter leaves the cache alone because the flag only filters rows while the criteria table
  ''' and its row count are built, and it is read fresh each time.
  ''' </summary>
  Public Property OnlyBFNParameter As Boolean
    Get
      Return _OnlyBFNParameter
    End Get
    Set(value As Boolean)
      _OnlyBFNParameter = value
    End Set
  End Property

  Public Property Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
    Get
      Return _Bundesland
    End Get
    Set(ByVal value As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
      _Bundesland = value
      ClearData()
    End Set
  End Property

  Public Property BioGeoReg As clsEnums.eBioGeogrRegion
    Get
      Return _BioGeoReg
    End Get
    Set(ByVal Value As clsEnums.eBioGeogrRegion)
      _BioGeoReg = Value
      ClearData()
    End Set
  End Property


  Public Property Jahr As Integer
    Get
      Return _Jahr
    End Get
    Set(ByVal value As Integer)
      _Jahr = value
      ClearData()
    End Set
  End Property
  Public Property ID_LRT As Integer
    Get
      Return _ID_LRT
    End Get
    Set(ByVal value As Integer)
      _ID_LRT = value
      ClearData()
    End Set
  End Property

  ''' <summary>
  ''' Replacing the application also calls ClearData, because cached objects were created with the
  ''' old context.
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
  ''' <summary>
  ''' Resets both lazy caches and the appendix list. Every key property setter calls this so that
  ''' the next document is built only from current values.
  ''' </summary>
  Private Sub ClearData()
    _Ort = Nothing
    _KBSItems = Nothing
    _Artenlisten.Clear()
  End Sub

  ''' <summary>
  ''' Returns Nothing when there is no open connection, the site GUID is empty, or ID_LRT or Jahr is
  ''' 0. Otherwise it returns a new PDF that the caller owns.
  ''' </summary>
  Public Function GetPDFDocumentEx() As Syncfusion.Pdf.PdfDocument
    Dim pdfDoc As Syncfusion.Pdf.PdfDocument

    If _App.Database.OLEDBConnection Is Nothing Then Return Nothing
    If clsGlobalFunctions.GUID_Empty(Me.GUID_Ort) Then Return Nothing
    If Me.ID_LRT = 0 Then Return Nothing
    If Me.Jahr = 0 Then Return Nothing

    Dim wordDoc As New Syncfusion.DocIO.DLS.WordDocument
    Dim oSection As Syncfusion.DocIO.DLS.WSection = wordDoc.AddSection

    '*Margin
    oSection.PageSetup.Margins.Bottom = 55
    ' Sets page margins, and restarts Arabic page numbering at 1 so that the footer's page field
    ' counts from the first page of this section.
    oSection.PageSetup.Margins.Left = 60
    oSection.PageSetup.Margins.Right = 52
    oSection.PageSetup.PageStartingNumber = 1
    oSection.PageSetup.RestartPageNumbering = True
    oSection.PageSetup.PageNumberStyle = Syncfusion.DocIO.DLS.PageNumberStyle.Arabic

    ' Header and footer go on the section first so that they repeat on every page the later
    ' content creates.
    AddContentEx_Header(oSection)
    AddContentEx_Footer(oSection)
    AddContentEx_Gebiet(oSection)
    ' Cleared just before the criteria table refills it, so appendix numbers start at 1 even if an
    ' earlier build left entries behind.
    _Artenlisten.Clear()
    AddContentEx_Bewertung(oSection)
    ' Must follow AddContentEx_Bewertung, because it only emits appendices for the species list
    ' IDs collected there.
    AddContentEx_Artenliste(oSection)

    Dim docConverter As New Syncfusion.DocToPDFConverter.DocToPDFConverter
    ' The Word document is closed only after conversion, because the converter reads from it. The
    ' returned PDF is a separate object that stays usable.
    pdfDoc = docConverter.ConvertToPDF(wordDoc)
    wordDoc.Close()

    Return pdfDoc
  End Function

  ''' <summary>
  ''' Builds a borderless 2x2 table in the repeating page header. The top row holds the monitoring
  ''' period and the site's BfN ID, and the merged bottom row holds the LRT name. A thin rule is
  ''' drawn below the table.
  ''' </summary>
  Private Sub AddContentEx_Header(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
    Dim Text As String = ""
    ' Looks up the Bezeichnung column of tblFFHLRT for the current ID_LRT. The result becomes the
    ' merged second header row.
    Text = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & Me.ID_LRT,
                                                _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction,
                                                False)

    'Jahresdaten Monitoring
    'Ausweisungsdaten

    Dim Table As Syncfusion.DocIO.DLS.WTable
    Dim Paragraph As Syncfusion.DocIO.DLS.IWParagraph
    Dim TextRange As Syncfusion.DocIO.DLS.IWTextRange

    Table = oSection.HeadersFooters.Header.AddTable
    Table.TableFormat.Paddings.All = 1
    Table.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.None
    Table.ResetCells(2, 2)

    Paragraph = Table(0, 0).AddParagraph
    ' In VB, + binds tighter than &, so each helper's year is incremented numerically before
    ' concatenation. A start year of 2018 prints as 2019, not "20181".
    TextRange = Paragraph.AppendText("FFH-Monitoring (LRT): Zeitraum " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Me.Jahr) + 1 & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Me.Jahr) + 1)
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 8
    TextRange.CharacterFormat.Bold = True

    Paragraph = Table(0, 1).AddParagraph
    TextRange = Paragraph.AppendText(Me.Ort.Ort.ID_Ort_FFH_BfN)
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 8
    TextRange.CharacterFormat.Bold = True
    Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Right

    Paragraph = Table(1, 0).AddParagraph
    TextRange = Paragraph.AppendText(Text)
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 8
    TextRange.CharacterFormat.Bold = True

    ' Merges cells 0 through 1 of row 1 so that the LRT name spans the full header width.
    Table.ApplyHorizontalMerge(1, 0, 1)

    ' Exact row heights of 10 keep the header compact. Text that does not fit a row is not allowed
    ' to grow it.
    Table.Rows(0).HeightType = Syncfusion.DocIO.DLS.TableRowHeightType.Exactly
    Table.Rows(1).HeightType = Syncfusion.DocIO.DLS.TableRowHeightType.Exactly
    Table.Rows(0).Height = 10
    Table.Rows(1).Height = 10

    Paragraph = oSection.HeadersFooters.Header.AddParagraph
    ' A 482-wide line shape serves as the header rule; the footer and the site map use the same
    ' width.
    Dim line As Syncfusion.DocIO.DLS.Shape = Paragraph.AppendShape(Syncfusion.DocIO.DLS.AutoShapeType.Line, 482, 1)
    line.LineFormat.Color = Color.FromArgb(50, 50, 50)
    line.LineFormat.Weight = 0.25F
    line.VerticalPosition = 1


  End Sub
  ''' <summary>
  ''' Adds a centred footer paragraph to the section. It holds a thin rule, shifted slightly upward,
  ''' and a PAGE field that the converter fills with each page's number.
  ''' </summary>
  Private Sub AddContentEx_Footer(ByRef oSection As Syncfusion.DocIO.DLS.WSection)

    Dim Paragraph As Syncfusion.DocIO.DLS.IWParagraph
    Dim TextRange As Syncfusion.DocIO.DLS.IWTextRange
    Dim FieldPage As Syncfusion.DocIO.DLS.IWField
    Paragraph = oSection.HeadersFooters.Footer.AddParagraph
    Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center




    Dim line As Syncfusion.DocIO.DLS.Shape = Paragraph.AppendShape(Syncfusion.DocIO.DLS.AutoShapeType.Line, 482, 1)
    line.LineFormat.Color = Color.FromArgb(50, 50, 50)
    line.LineFormat.Weight = 0.25F
    line.VerticalPosition = -3


    ' A field rather than literal text, so that each rendered page shows its own number.
    FieldPage = Paragraph.AppendField("Seite", Syncfusion.DocIO.FieldType.FieldPage)
    TextRange = FieldPage
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 8


  End Sub
  ''' <summary>
  ''' Writes the site description section. It prints the site name, a list of named subareas, a
  ''' two-column table of optional attributes and, for area and line geometries, a map image with a
  ''' scale bar.
  ''' </summary>
  Private Sub AddContentEx_Gebiet(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
    Dim Paragraph As Syncfusion.DocIO.DLS.IWParagraph
    Dim TextRange As Syncfusion.DocIO.DLS.IWTextRange
    Dim Picture As Syncfusion.DocIO.DLS.WPicture
    Dim sql As New Text.StringBuilder
    Dim dsGebiet As DataSet
    Dim GeoRefImage As GIS.clsGeoRefImage
    Dim GeoRefImageImage As System.Drawing.Image
    Dim cntBreaks As Integer = 0
    Dim cntKopfdaten As Integer = 0
    Dim AreaM2 As Double = 0
    Dim LengthM As Double = 0

    'Titel
    Paragraph = oSection.AddParagraph
    TextRange = Paragraph.AppendText("Untersuchnugsgebiet:")
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 10
    TextRange.CharacterFormat.Bold = True
    Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
    Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

    TextRange = Paragraph.AppendText(Me.Ort.Ort.Ortsbezeichnung)
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 10
    TextRange.CharacterFormat.Bold = False
    Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)


    'Gibt es Teilflächen?
    sql.Clear()
    sql.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung ")
    sql.Append("FROM tblGeometrie ")
    sql.Append("INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=13 ")
    ' Selects child geometries of this site that carry the Ortstyp join condition, are not flagged
    ' deleted, and have ID_Verwendung above -2 or null. The rows are ordered by name.
    sql.Append("WHERE tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Parent=" & clsGlobalFunctions.FormatGUID(Me.Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " ")
    sql.Append("AND (tblGeometrie.ID_Verwendung > -2 OR tblGeometrie.ID_Verwendung IS NULL) ")
    sql.Append("ORDER BY tblGeometrie.Ortsbezeichnung")
    dsGebiet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql.ToString,
                                            _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    ' Cleared on each call, so the list holds only the subareas of the current site.
    _GUIDs_Ort_TG.Clear()
    ' The "Teilgebiete" block appears only when at least one child row exists. It may still list
    ' no names if every returned name is blank.
    If dsGebiet.Tables(0).Rows.Count > 0 Then
      Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
      TextRange = Paragraph.AppendText("Teilgebiete:")
      TextRange.CharacterFormat.FontName = "Calibri"
      TextRange.CharacterFormat.FontSize = 10
      TextRange.CharacterFormat.Bold = True

      Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
      Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

      For Each oRow As Object In dsGebiet.Tables(0).Rows
        ' Rows with a blank name are skipped and their GUID is not collected, so the list and the
        ' printed names stay aligned.
        If clsGlobalFunctions.NZ(oRow.Item("Ortsbezeichnung"), "").ToString.Trim = "" Then Continue For
        _GUIDs_Ort_TG.Add(clsGlobalFunctions.NZ(oRow.Item("GUID_Ort"), "").ToString.Trim)
        TextRange = Paragraph.AppendText(clsGlobalFunctions.NZ(oRow.Item("Ortsbezeichnung"), ""))
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
      Next
    End If


    ' First pass counts the table rows before the table is created, because ResetCells needs the
    ' final size. Every condition here must match a row-writing block below, otherwise the writes
    ' index past the table or leave empty rows.
    If Me.Ort.Ort.Synonyme.Trim <> "" Then cntBreaks += 1
    If Me.Ort.Ort.Details.GetWertText(128).Trim <> "" Then cntBreaks += 1 'Lagebeschreibung
    If Me.Ort.Ort.MTB.HasValue Then cntBreaks += 1

    If Me.Ort.Ort.Nummer.Trim <> "" Then cntBreaks += 1
    If Me.Ort.Ort.Region.Trim <> "" Then cntBreaks += 1
    If Me.Ort.Ort.Biotop.Trim <> "" Then cntBreaks += 1
    If Me.Ort.Ort.Bemerkung.Trim <> "" Then cntBreaks += 1

    ' Points add no rows, polygons add two (Umfang and Fläche) and lines add one (Länge). A
    ' polygon site with a Nummer and a Region therefore gives 2 + 2 = 4 rows.
    If Not Me.Ort.Ort.Geometry Is Nothing Then
      Select Case Me.Ort.Ort.Geometry.OgcGeometryType
        Case NetTopologySuite.Geometries.OgcGeometryType.Point
        Case NetTopologySuite.Geometries.OgcGeometryType.Polygon, NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
          cntBreaks += 2
        Case NetTopologySuite.Geometries.OgcGeometryType.LineString, NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
          cntBreaks += 1
      End Select
    End If
    ' When nothing is set and the geometry is a point or missing, the whole "Weitere Daten" block
    ' and its table are omitted.
    If cntBreaks > 0 Then
      Paragraph = oSection.AddParagraph
      TextRange = Paragraph.AppendText("Weitere Daten:")
      TextRange.CharacterFormat.FontName = "Calibri"
      TextRange.CharacterFormat.FontSize = 10
      TextRange.CharacterFormat.Bold = True
      Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

      Dim Table As Syncfusion.DocIO.DLS.WTable
      Table = oSection.AddTable
      Table.TableFormat.Paddings.All = 0
      Table.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.None
      Table.ResetCells(cntBreaks, 2)


      ' Second pass writes one row per set attribute. cntKopfdaten advances after each row, so
      ' rows stay packed in the order of these blocks, whatever the counting order above.
      If Me.Ort.Ort.Synonyme.Trim <> "" Then
        Paragraph = Table(cntKopfdaten, 0).AddParagraph
        TextRange = Paragraph.AppendText("Synonyme:")
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        Table(cntKopfdaten, 0).Width = 150

        Paragraph = Table(cntKopfdaten, 1).AddParagraph
        TextRange = Paragraph.AppendText(Me.Ort.Ort.Synonyme.Trim)
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        cntKopfdaten += 1
      End If

      If Me.Ort.Ort.Details.GetWertText(128).Trim <> "" Then

        Paragraph = Table(cntKopfdaten, 0).AddParagraph
        TextRange = Paragraph.AppendText("Lagebeschreibung:")
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        Table(cntKopfdaten, 0).Width = 150

        Paragraph = Table(cntKopfdaten, 1).AddParagraph
        TextRange = Paragraph.AppendText(Me.Ort.Ort.Details.GetWertText(128).Trim)
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        cntKopfdaten += 1
      End If

      If Me.Ort.Ort.Nummer.Trim <> "" Then
        Paragraph = Table(cntKopfdaten, 0).AddParagraph
        TextRange = Paragraph.AppendText("Nummer:")
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        Table(cntKopfdaten, 0).Width = 150

        Paragraph = Table(cntKopfdaten, 1).AddParagraph
        TextRange = Paragraph.AppendText(Me.Ort.Ort.Nummer.Trim)
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        cntKopfdaten += 1
      End If


      If Me.Ort.Ort.MTB.HasValue Then
        Paragraph = Table(cntKopfdaten, 0).AddParagraph
        TextRange = Paragraph.AppendText("MTB:")
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        Table(cntKopfdaten, 0).Width = 150

        Paragraph = Table(cntKopfdaten, 1).AddParagraph
        TextRange = Paragraph.AppendText(Me.Ort.Ort.MTB.Value)
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        cntKopfdaten += 1
      End If

      If Me.Ort.Ort.Region.Trim <> "" Then
        Paragraph = Table(cntKopfdaten, 0).AddParagraph
        TextRange = Paragraph.AppendText("Region:")
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        Table(cntKopfdaten, 0).Width = 150

        Paragraph = Table(cntKopfdaten, 1).AddParagraph
        TextRange = Paragraph.AppendText(Me.Ort.Ort.Region.Trim)
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        cntKopfdaten += 1
      End If

      If Me.Ort.Ort.Biotop.Trim <> "" Then
        Paragraph = Table(cntKopfdaten, 0).AddParagraph
        TextRange = Paragraph.AppendText("Biotop:")
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        Table(cntKopfdaten, 0).Width = 150

        Paragraph = Table(cntKopfdaten, 1).AddParagraph
        TextRange = Paragraph.AppendText(Me.Ort.Ort.Biotop.Trim)
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        cntKopfdaten += 1
      End If

      If Me.Ort.Ort.Bemerkung.Trim <> "" Then
        Paragraph = Table(cntKopfdaten, 0).AddParagraph
        TextRange = Paragraph.AppendText("Bemerkung:")
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        Table(cntKopfdaten, 0).Width = 150

        Paragraph = Table(cntKopfdaten, 1).AddParagraph
        TextRange = Paragraph.AppendText(Me.Ort.Ort.Bemerkung.Trim)
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
        cntKopfdaten += 1
      End If

      If Not Me.Ort.Ort.Geometry Is Nothing Then
        Select Case Me.Ort.Ort.Geometry.OgcGeometryType
          Case NetTopologySuite.Geometries.OgcGeometryType.Point
          Case NetTopologySuite.Geometries.OgcGeometryType.Polygon, NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
            ' The values left in AreaM2 and LengthM after this call are printed with two decimals
            ' in the current culture. For example, a length of 1234.5 shows as "1234.50 m" or
            ' "1234,50 m".
            _App.NetObjects.GISFunctions.GetAreaAndLength(Me.Ort.Ort.Geometry, 4326, AreaM2, LengthM)

            Paragraph = Table(cntKopfdaten, 0).AddParagraph
            TextRange = Paragraph.AppendText("Umfang:")
            TextRange.CharacterFormat.FontName = "Calibri"
            TextRange.CharacterFormat.FontSize = 10
            TextRange.CharacterFormat.Bold = False
            Table(cntKopfdaten, 0).Width = 150

            Paragraph = Table(cntKopfdaten, 1).AddParagraph
            TextRange = Paragraph.AppendText(LengthM.ToString("0.00") & " m")
            TextRange.CharacterFormat.FontName = "Calibri"
            TextRange.CharacterFormat.FontSize = 10
            TextRange.CharacterFormat.Bold = False
            cntKopfdaten += 1

            Paragraph = Table(cntKopfdaten, 0).AddParagraph
            TextRange = Paragraph.AppendText("Fläche:")
            TextRange.CharacterFormat.FontName = "Calibri"
            TextRange.CharacterFormat.FontSize = 10
            TextRange.CharacterFormat.Bold = False
            Table(cntKopfdaten, 0).Width = 150

            Paragraph = Table(cntKopfdaten, 1).AddParagraph
            TextRange = Paragraph.AppendText(AreaM2.ToString("0.00") & " m²")
            TextRange.CharacterFormat.FontName = "Calibri"
            TextRange.CharacterFormat.FontSize = 10
            TextRange.CharacterFormat.Bold = False
            cntKopfdaten += 1

          Case NetTopologySuite.Geometries.OgcGeometryType.LineString, NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
            _App.NetObjects.GISFunctions.GetAreaAndLength(Me.Ort.Ort.Geometry, 4326, AreaM2, LengthM)

            Paragraph = Table(cntKopfdaten, 0).AddParagraph
            TextRange = Paragraph.AppendText("Länge:")
            TextRange.CharacterFormat.FontName = "Calibri"
            TextRange.CharacterFormat.FontSize = 10
            TextRange.CharacterFormat.Bold = False
            Table(cntKopfdaten, 0).Width = 150

            Paragraph = Table(cntKopfdaten, 1).AddParagraph
            TextRange = Paragraph.AppendText(LengthM.ToString("0.00") & " m")
            TextRange.CharacterFormat.FontName = "Calibri"
            TextRange.CharacterFormat.FontSize = 10
            TextRange.CharacterFormat.Bold = False
            cntKopfdaten += 1
        End Select
      End If
      ' Appends the break to whichever paragraph was assigned last, which is the last cell written
      ' if any row exists.
      Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
    End If

    ' The map is requested only for polygon and line geometries, the same cases that produce size
    ' rows above.
    If Not Me.Ort.Ort.Geometry Is Nothing AndAlso (Me.Ort.Ort.Geometry.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.Polygon OrElse Me.Ort.Ort.Geometry.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon OrElse Me.Ort.Ort.Geometry.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.LineString OrElse Me.Ort.Ort.Geometry.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.MultiLineString) Then
      'Karte
      Paragraph = oSection.AddParagraph
      ' Map mode, provider GUID and WMS group are each re-read from settings here. If no image
      ' comes back, only the empty paragraph remains and no map heading is printed.
      GeoRefImage = _App.NetObjects.Functions.GetOrtImage(Me.Ort.Ort, Me.MapImageMapMode, Me.MapImageProviderGUID, Me.MapImageWMSServiceGroup)
      If Not GeoRefImage Is Nothing Then
        GeoRefImageImage = GeoRefImage.ImageWithScaleBar()
        If Not GeoRefImageImage Is Nothing Then
          TextRange = Paragraph.AppendText("Karte des Untersuchungsgebietes:")
          TextRange.CharacterFormat.FontName = "Calibri"
          TextRange.CharacterFormat.FontSize = 10
          TextRange.CharacterFormat.Bold = True
          Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

          Paragraph = oSection.AddParagraph
          Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left
          ' The image is scaled to width 482 with its aspect ratio locked, so its height follows
          ' from the source proportions.
          Picture = Paragraph.AppendPicture(GeoRefImageImage)
          Picture.LockAspectRatio = True
          Picture.Width = 482

          ' The GDI image is disposed after it has been appended to the document.
          GeoRefImageImage.Dispose()
          GeoRefImageImage = Nothing
        End If
      End If
    End If

  End Sub
  ''' <summary>
  ''' Starts a new page with the criteria table. It has a header row plus one row per criterion: a
  ''' type icon, the criterion text with A/B/C descriptions, an empty area to write in, and status
  ''' icons. A legend table explaining the icons follows.
  ''' </summary>
  Private Sub AddContentEx_Bewertung(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
    Dim Paragraph As Syncfusion.DocIO.DLS.IWParagraph
    Dim TextRange As Syncfusion.DocIO.DLS.IWTextRange
    Dim Table As Syncfusion.DocIO.DLS.WTable
    Dim Picture As Syncfusion.DocIO.DLS.WPicture
    Dim dtKBS As DataTable
    Dim sWertText As New Text.StringBuilder
    Dim cntRows As Integer = 0
    Dim cntRow As Integer = 0
    Dim AddCheck As Boolean = False
    Dim AddBegruendungsbogen As Boolean = False



    Paragraph = oSection.AddParagraph
    Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.PageBreak)

    TextRange = Paragraph.AppendText("Erfassungsbogen für FFH-Merkmale:")
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 10
    TextRange.CharacterFormat.Bold = True
    Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

    ' The KBS items must be configured before DataTable is read, because the table is produced
    ' from these settings.
    With Me.KBSItems
      .GUID_Ort = Me.GUID_Ort
      .AddParameter = True
      .AddZusatzInfo = True
      .UseZusatzInfoTG = False
    End With
    dtKBS = Me.KBSItems.DataTable

    ' First pass counts the rows to print. With OnlyBFNParameter set, rows whose ID_Mapping is
    ' null or 0 are left out. The filter in the second loop must match this one so that every
    ' table row is filled.
    For Each Row As DataRow In dtKBS.Rows
      If clsGlobalFunctions.NZ(Row("ID_Mapping"), 0).ToString.Trim = "0" Then
        If Me.OnlyBFNParameter Then Continue For
      End If
      cntRows += 1
    Next


    Table = oSection.AddTable
    Table.TableFormat.Paddings.All = 2
    Table.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.Single
    ' One extra row for the column headings. With 12 printable criteria the table has 13 rows and
    ' 4 columns.
    Table.ResetCells(cntRows + 1, 4)

    For i As Integer = 0 To Table.Rows.Count - 1
      ' Each row is kept on a single page, so a criterion and its writing space are never split
      ' across a page break.
      Table.Rows(i).RowFormat.IsBreakAcrossPages = False
    Next

    Paragraph = Table(cntRow, 0).AddParagraph
    TextRange = Paragraph.AppendText("")
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 10
    TextRange.CharacterFormat.Bold = True
    Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
    Table(cntRow, 0).Width = 30

    Paragraph = Table(cntRow, 1).AddParagraph
    TextRange = Paragraph.AppendText("Zusatzinformation / Merkmal")
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 10
    TextRange.CharacterFormat.Bold = True
    Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
    Table(cntRow, 1).Width = 211

    Paragraph = Table(cntRow, 2).AddParagraph
    TextRange = Paragraph.AppendText("Wert / Begründung")
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 10
    TextRange.CharacterFormat.Bold = True
    Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
    Table(cntRow, 2).Width = 211

    Paragraph = Table(cntRow, 3).AddParagraph
    TextRange = Paragraph.AppendText("")
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 10
    TextRange.CharacterFormat.Bold = True
    Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
    Table(cntRow, 3).Width = 30

    cntRow += 1


    '*** KBS-Parameter (tblFFHKriterienDef, tblFFHKriterienBewertung) in Tabelle eintragen
    For Each Row As DataRow In dtKBS.Rows
      ' Same filter as the counting loop. Rows dropped here never advance cntRow, so the table
      ' stays packed.
      If Me.OnlyBFNParameter AndAlso clsGlobalFunctions.NZ(Row("ID_Mapping"), 0).ToString.Trim = "0" Then Continue For
      Select Case clsGlobalFunctions.NZ(Row("ID_DataType"), 0)
        Case 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17 '6=1-klassig, 7=2-klassig, 8=3-klassig, 9=4-klassig, 10=5-klassig, 11=6-klassig, 12=7-klassig, 13=8-klassig, 14=9-klassig, 15=10-klassig, 16=11-klassig, 17=12-klassig
          'Pflichtparameter
          Paragraph = Table(cntRow, 0).AddParagraph 'Icon Pflichtparameter
          ' Data types 6 to 17 get the information icon in the first column, even when they also
          ' carry a BfN mapping.
          Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
          Picture = Paragraph.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Information_2))
          Picture.LockAspectRatio = True
          Picture.Width = 10
          Table(cntRow, 0).Width = 30

        Case Else
          If clsGlobalFunctions.NZ(Row("ID_Mapping"), 0).ToString.Trim <> "0" Then
            'BfN-Parameter
            Paragraph = Table(cntRow, 0).AddParagraph 'Icon BfN-Parameter (tblFFHKriterienDef.ID_Mapping)
            ' Other types get the BfN icon only when ID_Mapping is set; otherwise the cell gets an
            ' empty paragraph.
            Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
            Picture = Paragraph.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BfN))
            Picture.LockAspectRatio = True
            Picture.Width = 10
            Table(cntRow, 0).Width = 30

          Else
            'nicht BfN-Parameter
            Paragraph = Table(cntRow, 0).AddParagraph
            TextRange = Paragraph.AppendText("")
            TextRange.CharacterFormat.FontName = "Calibri"
            TextRange.CharacterFormat.FontSize = 10
            TextRange.CharacterFormat.Bold = False
            Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center
            Table(cntRow, 0).Width = 30
            If Me.OnlyBFNParameter Then Continue For
          End If
      End Select


      ' The criterion cell is built as HTML so that bold text and line breaks render inside the
      ' cell.
      sWertText.Clear()
      sWertText.Append("<span style=""font-family: calibri; font-size:12px; "">")

      ' Database text is HTML-encoded before being inserted, so characters such as < or & print
      ' literally instead of being parsed as markup.
      sWertText.Append("<b>" & System.Web.HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(Row("Kriterium"), "").ToString.Trim) & "</b>")
      If clsGlobalFunctions.NZ(Row("Kriterium_Info"), "").ToString.Trim <> "" Then
        sWertText.Append("<br/>")
        sWertText.Append(System.Web.HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(Row("Kriterium_Info"), "").ToString.Trim))
      End If
      If clsGlobalFunctions.NZ(Row("Einheit"), "").ToString.Trim <> "" Then
        sWertText.Append("<br/>")
        sWertText.Append("Einheit: " & System.Web.HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(Row("Einheit"), "").ToString.Trim))
      End If

      If clsGlobalFunctions.NZ(Row("A"), "").ToString.Trim <> "" Then
        sWertText.Append("<br/>")
        sWertText.Append("A: " & System.Web.HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(Row("A"), "").ToString.Trim))
      End If
      If clsGlobalFunctions.NZ(Row("B"), "").ToString.Trim <> "" Then
        sWertText.Append("<br/>")
        sWertText.Append("B: " & System.Web.HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(Row("B"), "").ToString.Trim))
      End If
      If clsGlobalFunctions.NZ(Row("C"), "").ToString.Trim <> "" Then
        sWertText.Append("<br/>")
        sWertText.Append("C: " & System.Web.HttpUtility.HtmlEncode(clsGlobalFunctions.NZ(Row("C"), "").ToString.Trim))
      End If


      ' Each row with a positive ID_LRTArtenliste adds an entry, and the label uses the new count.
      ' The third such row therefore reads "Anlage 3" and matches the third appendix written
      ' later. A repeated ID gets a second, separate appendix.
      If clsGlobalFunctions.NZ(Row("ID_LRTArtenliste"), 0) > 0 Then
        _Artenlisten.Add(CInt(clsGlobalFunctions.NZ(Row("ID_LRTArtenliste"), 0)))
        sWertText.Append("<br/>")
        sWertText.Append("<b>Artenliste: Anlage " & _Artenlisten.Count & "</b>")
      End If
      sWertText.Append("</span>")
      Paragraph = Table(cntRow, 1).AddParagraph
      Paragraph.AppendHTML(sWertText.ToString)
      Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left
      Table(cntRow, 1).Width = 211

      Paragraph = Table(cntRow, 2).AddParagraph
      ' Five blank lines give the "Wert / Begründung" column empty space for handwritten entries.
      Paragraph.AppendHTML("<br/>&nbsp;<br/>&nbsp;<br/>&nbsp;<br/>&nbsp;<br/>&nbsp;")
      Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left

      Table(cntRow, 2).Width = 211

      Paragraph = Table(cntRow, 3).AddParagraph
      Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Center

      ' Column 3 shows a warning icon when IDs_Required is non-blank and a pin-board icon when
      ' Flag_Begruendung is set. If both apply, a line break separates them. If neither applies,
      ' the cell gets an empty paragraph.
      AddCheck = True
      AddBegruendungsbogen = False
      If clsGlobalFunctions.NZ(Row("Flag_Begruendung"), 0) Then AddBegruendungsbogen = True
      If clsGlobalFunctions.NZ(Row("IDs_Required"), "").ToString.Trim <> "" Then 'Pflichtfeld
        Picture = Paragraph.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Warning))
        Picture.LockAspectRatio = True
        Picture.Width = 10
        AddCheck = False
      End If
      If AddBegruendungsbogen Then
        ' The break is inserted only when the warning icon is already present, so the two icons
        ' stack instead of sitting side by side.
        If Not AddCheck Then Paragraph.AppendText(vbCrLf)
        Picture = Paragraph.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.PinBoard))
        Picture.LockAspectRatio = True
        Picture.Width = 10
        AddCheck = False
      End If
      If AddCheck Then
        Paragraph = Table(cntRow, 3).AddParagraph
        TextRange = Paragraph.AppendText("")
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = False
      End If


      Table(cntRow, 3).Width = 30
      cntRow += 1

    Next



    'Legende ausgeben
    Dim TableLegende As Syncfusion.DocIO.DLS.WTable
    ' A spaced empty paragraph separates the criteria table from the legend table that follows.
    Paragraph = oSection.AddParagraph
    Paragraph.AppendText("")
    Paragraph.ParagraphFormat.BeforeSpacing = 6
    TableLegende = oSection.AddTable
    TableLegende.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.None
    ' Five rows: the heading plus one row for each of the four icons used in the criteria table.
    TableLegende.ResetCells(5, 2)

    Paragraph = TableLegende(0, 0).AddParagraph
    TextRange = Paragraph.AppendText("Legende")
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 10
    TextRange.CharacterFormat.Bold = True
    Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left

    'Zeile 1
    Paragraph = TableLegende(1, 0).AddParagraph
    Picture = Paragraph.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Information_2))
    Picture.LockAspectRatio = True
    Picture.Width = 10
    TableLegende(1, 0).Width = 20

    Paragraph = TableLegende(1, 1).AddParagraph
    TextRange = Paragraph.AppendText("Zusatzinformation")
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 10
    TextRange.CharacterFormat.Bold = False
    Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left

    'Zeile 2
    Paragraph = TableLegende(2, 0).AddParagraph 'Icon BfN-Parameter (tblFFHKriterienDef.ID_Mapping)
    Picture = Paragraph.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BfN))
    Picture.LockAspectRatio = True
    Picture.Width = 10
    TableLegende(2, 0).Width = 20

    Paragraph = TableLegende(2, 1).AddParagraph
    TextRange = Paragraph.AppendText("Bewertungsmerkmal des BfN")
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 10
    TextRange.CharacterFormat.Bold = False
    Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left


    'Zeile 3
    Paragraph = TableLegende(3, 0).AddParagraph
    Picture = Paragraph.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Warning))
    Picture.LockAspectRatio = True
    Picture.Width = 10
    TableLegende(3, 0).Width = 20

    Paragraph = TableLegende(3, 1).AddParagraph
    TextRange = Paragraph.AppendText("Pflichtmerkmal")
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 10
    TextRange.CharacterFormat.Bold = False
    Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left


    'Zeile 4
    Paragraph = TableLegende(4, 0).AddParagraph
    Picture = Paragraph.AppendPicture(_App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.PinBoard))
    Picture.LockAspectRatio = True
    Picture.Width = 10
    TableLegende(4, 0).Width = 20

    Paragraph = TableLegende(4, 1).AddParagraph
    TextRange = Paragraph.AppendText("Begründung notwendig")
    TextRange.CharacterFormat.FontName = "Calibri"
    TextRange.CharacterFormat.FontSize = 10
    TextRange.CharacterFormat.Bold = False
    Paragraph.ParagraphFormat.HorizontalAlignment = Syncfusion.DocIO.DLS.HorizontalAlignment.Left


  End Sub
  ''' <summary>
  ''' Writes one appendix per entry in _Artenlisten, each starting on a new page titled "Anlage N".
  ''' Species are sorted by BfN code, duplicates are removed, and entries are laid out two columns
  ''' per page with 88 entries per page.
  ''' </summary>
  Private Sub AddContentEx_Artenliste(ByRef oSection As Syncfusion.DocIO.DLS.WSection)
    Dim Paragraph As Syncfusion.DocIO.DLS.IWParagraph
    Dim TextRange As Syncfusion.DocIO.DLS.IWTextRange
    Dim Table As Syncfusion.DocIO.DLS.WTable

    Dim dtLRTArten As DataTable = Nothing
    Dim Arten As New List(Of List(Of String))
    Dim Seite As List(Of String) = Nothing
    Dim ArtenString As String = ""
    Dim Ausgabespalten As Integer = 0
    Dim Ausgabezeilen As Integer = 0
    Dim Zeile As Integer = 0
    Dim Spalte As Integer = 0
    Dim Art As New Text.StringBuilder
    Dim text As String = ""

    If Me.ID_LRT = 0 Then Exit Sub
    ' No appendices when the criteria table referenced no species list.
    If _Artenlisten.Count = 0 Then Exit Sub

    For idx As Integer = 0 To _Artenlisten.Count - 1
      ' The table from the previous iteration is disposed before it is reloaded.
      If Not dtLRTArten Is Nothing Then
        dtLRTArten.Dispose()
        dtLRTArten = Nothing
      End If

      ' ArtenString, as it stands after this call, becomes the appendix heading.
      dtLRTArten = _App.NetObjects.Functions.GetFFHLRTArten(_App,
                                                                Me.ID_LRT,
                                                                _Artenlisten(idx),
                                                                Me.Jahr,
                                                                Me.Bundesland,
                                                                Me.BioGeoReg,
                                                                ArtenString)
      ' A list with more than 440 rows gets only its heading page and no species table. At 441
      ' rows, only "Anlage N:" and its name are printed.
      If dtLRTArten.Rows.Count > 440 Then
        Paragraph = oSection.AddParagraph

        Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.PageBreak)
        TextRange = Paragraph.AppendText("Anlage " & idx + 1 & ": " & ArtenString)
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = True
        Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)
        Continue For
      End If

      dtLRTArten.DefaultView.Sort = "BfN_Code ASC"
      ' ToTable(True) keeps only distinct rows across all columns, so identical species rows print
      ' once, in BfN_Code order.
      dtLRTArten = dtLRTArten.DefaultView.ToTable(True)

      Seite = Nothing
      Arten.Clear()

      For i As Integer = 0 To dtLRTArten.Rows.Count - 1
        Art.Clear()
        ' Builds "code: scientific name", adding " / German name" only when that name is non-blank
        ' and differs from the scientific name ignoring case. A row with code A1, Abies alba and
        ' Weiß-Tanne gives "A1: Abies alba / Weiß-Tanne". Without a code there is no ": " prefix.
        If clsGlobalFunctions.NZ(dtLRTArten.Rows(i).Item("BfN_Code"), "").ToString.Trim.ToUpper <> "" Then Art.Append(clsGlobalFunctions.NZ(dtLRTArten.Rows(i).Item("BfN_Code"), "").ToString.Trim & ": ")
        Art.Append(clsGlobalFunctions.NZ(dtLRTArten.Rows(i).Item("Art_wissenschaftlich"), "").ToString.Trim)
        If clsGlobalFunctions.NZ(dtLRTArten.Rows(i).Item("Art_wissenschaftlich"), "").ToString.Trim.ToUpper <> clsGlobalFunctions.NZ(dtLRTArten.Rows(i).Item("Art_deutsch"), "").ToString.Trim.ToUpper AndAlso clsGlobalFunctions.NZ(dtLRTArten.Rows(i).Item("Art_deutsch"), "").ToString.Trim <> "" Then Art.Append(" / " & clsGlobalFunctions.NZ(dtLRTArten.Rows(i).Item("Art_deutsch"), "").ToString.Trim)
        'Spalte 1
        '355 pt = 483-26-20 px
        Using MeasureFont As New System.Drawing.Font("Calibri", 10)
          ' The string stored for the page is the result of GetMeasuredString for width 355 with a
          ' 10 pt Calibri font, not the raw text.
          text = clsGlobalFunctions.GetMeasuredString(Art.ToString, 355, MeasureFont)
        End Using
        If Seite Is Nothing Then Seite = New List(Of String)
        Seite.Add(text)

        ' A page is closed at 88 entries or at the last row, and an odd count is padded with one
        ' blank entry. With 89 species, page 1 holds 88 entries and page 2 holds 1 plus 1 blank.
        ' An empty table creates no pages.
        If Seite.Count = 88 OrElse i = dtLRTArten.Rows.Count - 1 Then
          If clsGlobalFunctions.IsNumberGerade(Seite.Count) = False Then Seite.Add("")
          Arten.Add(Seite)
          Seite = Nothing
        End If

      Next


      For Each Seite In Arten
        '*** Table
        Paragraph = oSection.AddParagraph()
        Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.PageBreak)
        TextRange = Paragraph.AppendText("Anlage " & idx + 1 & ": " & ArtenString)
        TextRange.CharacterFormat.FontName = "Calibri"
        TextRange.CharacterFormat.FontSize = 10
        TextRange.CharacterFormat.Bold = True
        Paragraph.AppendBreak(Syncfusion.DocIO.DLS.BreakType.LineBreak)

        ' Page counts are always even after padding, so the rounding is exact. For example, 88
        ' entries give 44 rows and 2 entries give 1 row.
        Ausgabezeilen = CInt(Math.Round((Seite.Count / 2), 0, MidpointRounding.AwayFromZero))
        Table = oSection.AddTable
        Table.TableFormat.Paddings.All = 0
        Table.TableFormat.Paddings.Top = 1
        Table.TableFormat.Paddings.Left = 3
        Table.TableFormat.Borders.BorderType = Syncfusion.DocIO.DLS.BorderStyle.Single
        ' Four columns alternate between a 211-wide entry column and a 30-wide blank column.
        ' Columns 0 and 2 hold entries, and columns 1 and 3 are left empty.
        Table.ResetCells(Ausgabezeilen, 4)
        'Spalte 1
        Zeile = 0
        Spalte = 0

        For Each ArtSeite As String In Seite

          Paragraph = Table(Zeile, Spalte).AddParagraph
          ' Only entries built with a code prefix contain ": ". The code up to and including ": "
          ' prints bold and the rest in normal weight. Padding entries take the plain branch.
          If ArtSeite.Contains(": ") Then
            ' Index of the character just after ": ". For "A1: Abies alba" this is 4, so "A1: " is
            ' split from "Abies alba".
            Dim CodeEnd As Integer = ArtSeite.IndexOf(": ") + 2
            TextRange = Paragraph.AppendText(ArtSeite.Substring(0, CodeEnd))
            TextRange.CharacterFormat.FontName = "Calibri"
            TextRange.CharacterFormat.FontSize = 8
            TextRange.CharacterFormat.Bold = True
            TextRange = Paragraph.AppendText(ArtSeite.Substring(CodeEnd))
            TextRange.CharacterFormat.FontName = "Calibri"
            TextRange.CharacterFormat.FontSize = 8
          Else
            TextRange = Paragraph.AppendText(ArtSeite)
            TextRange.CharacterFormat.FontName = "Calibri"
            TextRange.CharacterFormat.FontSize = 8
          End If
          Table(Zeile, Spalte).Width = 211
          Paragraph = Table(Zeile, Spalte + 1).AddParagraph
          TextRange = Paragraph.AppendText(" ")
          TextRange.CharacterFormat.FontName = "Calibri"
          TextRange.CharacterFormat.FontSize = 8
          Table(Zeile, Spalte + 1).Width = 30


          ' Each row is set to a height of 10 for the 8 pt species text.
          Table.Rows(Zeile).Height = 10

          Zeile += 1
          ' Fills column 0 top to bottom, then wraps to column 2. With 88 entries and 44 rows,
          ' entries 1–44 fill column 0 and entries 45–88 fill column 2.
          If Zeile = Ausgabezeilen Then
            Zeile = 0
            Spalte = 2
          End If
        Next
      Next
    Next

  End Sub

  ''' <summary>
  ''' Draws directly onto every page of the PDF raised by _Doc. Each page gets the period and LRT
  ''' name at the left, the site's BfN ID at the right, and a rule at y 58. Pages after the first
  ''' also get a "Seite i von n" footer with a rule at y 800.
  ''' </summary>
  Private Sub _Doc_AddBasisContentPage(ByRef oDoc As Syncfusion.Pdf.PdfDocument) Handles _Doc.AddBasisContent
    Dim Text As New Text.StringBuilder
    Dim _KBS As String
    ' The LRT name is looked up once per event and reused for every page.
    _KBS = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & Me.ID_LRT,
                                            _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction,
                                            False)

    ' Pages are counted from zero, so index 0 is the first page and gets the header only. On a
    ' 3-page document, indexes 1 and 2 print "Seite 2 von 3" and "Seite 3 von 3".
    For i As Integer = 0 To oDoc.Pages.Count - 1
      Select Case i
        Case 0
          'Kopf
          Text.Clear()
          ' As in the Word header, each period year is incremented by 1 before being concatenated.
          Text.Append("FFH-Monitoring (LRT) Zeitraum " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Me.Jahr) + 1 & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Me.Jahr) + 1 & vbCrLf)
          Text.Append(_KBS)
          oDoc.Pages(i).Graphics.DrawString(Text.ToString, Me.Font.GetFont(10, True, False, False),
                                           New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Color.Black)),
                                           New PointF(_Doc.GetPointX(oDoc, 25),
                                                      _Doc.GetPointY(oDoc, 10)))

          Text.Clear()
          Text.Append(Me.Ort.Ort.ID_Ort_FFH_BfN)
          oDoc.Pages(i).Graphics.DrawString(Text.ToString, Me.Font.GetFont(10, True, False, False),
                                           New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Color.Black)),
                                           New PointF(_Doc.GetPointX(oDoc, 120),
                                                      _Doc.GetPointY(oDoc, 10)))

          oDoc.Pages(i).Graphics.DrawLine(New Syncfusion.Pdf.Graphics.PdfPen(Color.Black, 0.5),
                                               70, 58, 535, 58)

        Case Else
          'ab Seite 2

          'Kopf
          'Ausweisungsdaten
          Text.Clear()
          Text.Append("FFH-Monitoring (LRT) Zeitraum " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Me.Jahr) + 1 & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Me.Jahr) + 1 & vbCrLf)
          Text.Append(_KBS)
          oDoc.Pages(i).Graphics.DrawString(Text.ToString, Me.Font.GetFont(10, True, False, False),
                                           New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Color.Black)),
                                           New PointF(_Doc.GetPointX(oDoc, 25),
                                                      _Doc.GetPointY(oDoc, 10)))

          Text.Clear()
          Text.Append(Me.Ort.Ort.ID_Ort_FFH_BfN)
          oDoc.Pages(i).Graphics.DrawString(Text.ToString, Me.Font.GetFont(10, True, False, False),
                                           New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Color.Black)),
                                           New PointF(_Doc.GetPointX(oDoc, 120),
                                                      _Doc.GetPointY(oDoc, 10)))

          oDoc.Pages(i).Graphics.DrawLine(New Syncfusion.Pdf.Graphics.PdfPen(Color.Black, 0.5),
                                               70, 58, 535, 58)

          'Fuß
          '---------------------
          Text.Clear()
          ' The total comes from the page count at the time of drawing, so it stays correct only
          ' if no pages are added after this handler runs.
          Text.Append("Seite " & i + 1 & " von " & oDoc.Pages.Count)
          oDoc.Pages(i).Graphics.DrawLine(New Syncfusion.Pdf.Graphics.PdfPen(Color.Black, 0.5),
                                               70, 800, 535, 800)
          oDoc.Pages(i).Graphics.DrawString(Text.ToString, Me.Font.GetFont(8, False, False, False),
                                            New Syncfusion.Pdf.Graphics.PdfSolidBrush(New Syncfusion.Pdf.Graphics.PdfColor(Color.Black)),
                                            New PointF(70, 805))
      End Select
    Next


  End Sub


End Class
#End If
