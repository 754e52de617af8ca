' Builds a one-location report as a PDF: GetPDFDocumentEx creates a Word document with a single
' section, fills its header, footer and body through the AddContentEx helpers in a fixed order,
' then converts it with DocToPDFConverter. Every helper reads the location through the lazily
' loaded Ort property, which depends on GUID_Ort and Application, so both must be set before the
' call. Changing either of them drops the cached location. The public properties act as print
' options: map source, buffer and scale bar, which optional sections appear, how species names are
' shown and sorted, and which years are listed. All widths are in points against a 482-point text
' width, which GetWidthFromCm treats as 17 cm.
Imports System.Drawing
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports Syncfusion.Pdf
Imports Syncfusion.DocIO
Imports Syncfusion.DocIO.DLS
Imports Syncfusion.DocToPDFConverter

Public Class clsQuartierbogenPDF
#Region "Membervariablen"
  ''' <summary>
  ''' Application context shared by every helper; it provides the database, parameters, lookups and
  ''' map functions, and GetPDFDocumentEx reads its database connection before doing any other work.
  ''' </summary>
  Private _App As clsApplication = Nothing
  Private _WMSServices As NORNERIO.Standard.GIS.clsWMSServices = Nothing
  Private WithEvents _Doc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument = Nothing
  ''' <summary>
  ''' Stored exactly as set; the GUID_Ort getter returns it through FormatGUID_Std, so callers see
  ''' the standard form.
  ''' </summary>
  Private _GUID_Ort As String = ""
  ''' <summary>
  ''' Cached location built on first access of Ort and disposed whenever GUID_Ort changes or
  ''' Application is reassigned.
  ''' </summary>
  Private _Ort As clsOrt = Nothing
#End Region

#Region "Parameter"
  ''' <summary>
  ''' Passed to GetOrtImage when the map is drawn and used by GetGeoRefImage to choose between the
  ''' web tile server and the WMS branch.
  ''' </summary>
  Public Property MapModus As clsEnums.eMapImageModus = clsEnums.eMapImageModus.WebTileServer
  Public Property MapImageProviderGUID As String = ""
  ''' <summary>
  ''' Used by MapImageWMSServiceGroupInt only when MapImageWMSServiceGroupUser is blank or
  ''' whitespace.
  ''' </summary>
  Public Property MapImageWMSServiceGroup As clsEnums.eMapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Luftbild
  Public Property MapImageWMSServiceGroupUser As String = ""

  ''' <summary>
  ''' Puffer takes effect only while UsePuffer is True; otherwise AddContentEx_Karte passes a buffer
  ''' of 0.
  ''' </summary>
  Public Property UsePuffer As Boolean = False
  Public Property UseMassstabsleiste As Boolean = True
  Public Property Puffer As Integer = 0

  Public Property IsPrintArten As Boolean = True
  Public Property IsPrintBemerkungen As Boolean = True
  Public Property IsPrintDokumentation As Boolean = True
  Public Property IsPrintImages As Boolean = True
  ''' <summary>
  ''' When True, AddContentEx_Quartierkontrollen removes every control row whose ID_Quartiertyp is 1
  ''' or 2 before building the table.
  ''' </summary>
  Public Property IsPrintOnlyArtenImQuartier As Boolean = True

  ''' <summary>
  ''' kann ggf. ' - ' enthalten für von und bis Jahre
  ''' </summary>
  Public Property QueryJahr As String = ""

  Public Property ArtDisplayModus As clsEnums.eArtDisplayModus
  ''' <summary>
  ''' The value "Art", in any letter case, sorts by the species column that ArtDisplayModus selects;
  ''' any other value is passed unchanged as a DataTable sort expression, so it must name columns of
  ''' the control dataset, e.g. "Jahr DESC".
  ''' </summary>
  Public Property Sorted As String = ""

  Private ReadOnly Property Font As New NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont()
#End Region

#Region "Properties"
  ''' <summary>
  ''' Lazily creates the location from the current Application and GUID_Ort on first use; the
  ''' setters of those two properties dispose and clear it, so the next access reloads with the new
  ''' values.
  ''' </summary>
  Private ReadOnly Property Ort As clsOrt
    Get
      If _Ort Is Nothing Then
        _Ort = New clsOrt(Application, GUID_Ort, False)
      End If
      Return _Ort
    End Get
  End Property

  ''' <summary>
  ''' Loaded once, on first use and only when an application is set, from the overlay layer type;
  ''' without an application it stays Nothing.
  ''' </summary>
  Private Shadows ReadOnly Property WMSServices As NORNERIO.Standard.GIS.clsWMSServices
    Get
      If _WMSServices Is Nothing AndAlso _App IsNot Nothing Then
        _WMSServices = _App.NetObjects.GetWMSServices(NORNERIO.Standard.GIS.clsWMSService.eLayerType.Overlays)
      End If
      Return _WMSServices
    End Get
  End Property

  ''' <summary>
  ''' A non-blank user text, trimmed, overrides the enum; otherwise Luftbild maps to "Luftbild" and
  ''' every other enum value maps to "Topographische Karte".
  ''' </summary>
  Private ReadOnly Property MapImageWMSServiceGroupInt As String
    Get
      If MapImageWMSServiceGroupUser.Trim <> "" Then
        Return MapImageWMSServiceGroupUser.Trim
      Else
        Select Case MapImageWMSServiceGroup
          Case clsEnums.eMapImageWMSServiceGroup.Luftbild
            Return "Luftbild"

          Case Else
            Return "Topographische Karte"
        End Select
      End If
    End Get
  End Property

#Region "Public"
  ''' <summary>
  ''' The getter formats the stored value, so comparisons against it use the standard GUID form.
  ''' </summary>
  Public Property GUID_Ort As String
    Get
      Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
    End Get
    Set(ByVal value As String)
      ' The cached location is dropped only when the GUID really differs, so re-setting the same
      ' GUID in another format keeps the loaded object.
      If clsGlobalFunctions.GUID_Equal(value, _GUID_Ort) = False Then
        If _Ort IsNot Nothing Then
          _Ort.Dispose()
          _Ort = Nothing
        End If
      End If
      _GUID_Ort = value
    End Set
  End Property

  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      ' Replacing the application always discards the cached location, even if the new value is
      ' the same object, because the location was built with the old context.
      _App = value
      If _Ort IsNot Nothing Then
        _Ort.Dispose()
        _Ort = Nothing
      End If
    End Set
  End Property

#End Region

#End Region

#Region "Methoden"
  ''' <summary>
  ''' Returns a new PdfDocument for the current location, or Nothing when there is no database
  ''' connection or no location GUID; the caller owns the result. Application must be set, since its
  ''' database is read first.
  ''' </summary>
  Public Function GetPDFDocumentEx() As PdfDocument
    If _App.Database.OLEDBConnection Is Nothing Then Return Nothing
    If GUID_Empty(GUID_Ort) Then Return Nothing

    'Create a Word document and add a section (page)
    Dim doc As WordDocument = New WordDocument()
    Dim oSection As WSection = CType(doc.AddSection(), WSection)
    ' Margins are in points; left 60 and right 52 leave the 482-point text width that every table,
    ' picture and footer line below is sized to.
    oSection.PageSetup.Margins.Bottom = 55
    oSection.PageSetup.Margins.Left = 60
    oSection.PageSetup.Margins.Right = 52
    oSection.PageSetup.PageStartingNumber = 1
    oSection.PageSetup.RestartPageNumbering = True
    oSection.PageSetup.PageNumberStyle = PageNumberStyle.Arabic

    ' Header and footer are filled before the body; the map and location data always follow, and
    ' each optional section after them opens with its own page break.
    AddContentEx_Header(oSection)
    AddContentEx_Footer(doc, oSection)
    AddContentEx_Karte(oSection)
    AddContentEx_Ortsdaten(oSection)
    ' IsPrintArten, IsPrintDokumentation and IsPrintImages only decide whether a section is built;
    ' each section also stays out when its query returns no rows.
    If Me.IsPrintArten = True Then AddContentEx_Quartierkontrollen(oSection)
    If Me.IsPrintDokumentation = True Then AddContentEx_Dokumentation(oSection)
    If Me.IsPrintImages = True Then AddContentEx_Images(oSection)

    'Convert to PDF
    Dim renderer As DocToPDFConverter = New DocToPDFConverter()
    ' Conversion happens after all content is added; the converter is disposed and the Word
    ' document closed afterwards, while the returned PDF stays open.
    Dim pdfDoc As PdfDocument = renderer.ConvertToPDF(doc)
    renderer.Dispose()
    doc.Close()
    Return pdfDoc
  End Function
#End Region

#Region "Hilfsfunktionen"
  ''' <summary>
  ''' Writes a two-row table into the section header: the location name in a grey, bold row and a
  ''' region row built from the state and district found at the location's WGS84 coordinates.
  ''' </summary>
  Private Sub AddContentEx_Header(ByRef oSection As WSection)
    Dim oTable As WTable
    Dim oPar As IWParagraph
    Dim oText As IWTextRange
    Dim dtTemp As DataTable

    Dim Quartiername As String = ""
    Dim Bundesland As String = ""
    Dim Kreis As String = ""

    Quartiername = Me.Ort.Ortsbezeichnung

    ' Rows are matched on Typ case-insensitively; when several rows share a type the last one
    ' wins, and a missing type leaves its text empty, giving e.g. ", Kreis: " when nothing is
    ' found.
    dtTemp = _App.GetGeographicItemsTable(Me.Ort.xWGS84, Me.Ort.yWGS84)
    For Each oRow As DataRow In dtTemp.Rows
      Select Case NZ(oRow("Typ"), "").ToString.Trim.ToLower
        Case "Bundesland".ToLower
          Bundesland = NZ(oRow("Wert"), "").ToString.Trim
        Case "Kreis".ToLower
          Kreis = NZ(oRow("Wert"), "").ToString.Trim
      End Select
    Next
    dtTemp.Dispose()
    dtTemp = Nothing

    ' Placing the table in the section header repeats it on every page of the section.
    oTable = CType(oSection.HeadersFooters.Header.AddTable(), WTable)
    oTable.TableFormat.Paddings.All = 2
    oTable.TableFormat.Borders.BorderType = BorderStyle.None
    oTable.ResetCells(2, 2)

    oPar = oTable.Rows(0).Cells(0).AddParagraph()
    oText = oPar.AppendText("Quartiername")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oTable(0, 0).CellFormat.BackColor = Drawing.Color.LightGray
    oTable(0, 0).Width = 120

    oPar = oTable.Rows(0).Cells(1).AddParagraph()
    oText = oPar.AppendText(Quartiername)
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oTable(0, 1).CellFormat.BackColor = Drawing.Color.LightGray
    ' The name cell takes the table width minus the 120 points of the label column; the region row
    ' uses the same split.
    oTable(0, 1).Width = oTable.Width - 120

    oPar = oTable.Rows(1).Cells(0).AddParagraph()
    oText = oPar.AppendText("Region")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = False
    oTable(1, 0).Width = 120

    oPar = oTable.Rows(1).Cells(1).AddParagraph()
    oText = oPar.AppendText(Bundesland & ", Kreis: " & Kreis)
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = False
    oTable(1, 1).Width = oTable.Width - 120

    ' Borders are set on each cell as well as on the table so every inner line is drawn as a grey
    ' hairline.
    For Row As Integer = 0 To oTable.Rows.Count - 1
      For Col As Integer = 0 To oTable.Rows(Row).Cells.Count - 1
        SetBorders(oTable(Row, Col).CellFormat.Borders)
      Next
    Next

    ' A line break with font size 2 adds a narrow gap between the header table and the body.
    oPar = oSection.HeadersFooters.Header.AddParagraph()
    oPar.BreakCharacterFormat.FontSize = 2
    oPar.AppendBreak(BreakType.LineBreak)
  End Sub

  ''' <summary>
  ''' Adds a centred footer paragraph that holds a thin horizontal line and the current page number.
  ''' </summary>
  Private Sub AddContentEx_Footer(ByRef oWordDocument As WordDocument, ByRef oSection As WSection)
    'Create a new footer to a WordDocument
    Dim footer As IWParagraph = oSection.HeadersFooters.Footer.AddParagraph()
    footer.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Center

    'Add a line
    Dim shape As Shape = footer.AppendShape(AutoShapeType.Line, 482, 1)
    shape.LineFormat.Weight = 0.25F
    shape.LineFormat.Color = Color.FromArgb(50, 50, 50)
    shape.VerticalPosition = -3

    ' A page field renders the number of each page at conversion time; numbering restarts at 1 as
    ' set on the section.
    Dim pageNumber As IWField = footer.AppendField("SEITE", FieldType.FieldPage)
    pageNumber.CharacterFormat.FontName = "Calibri"
    pageNumber.CharacterFormat.FontSize = 8
    pageNumber.CharacterFormat.Bold = True
  End Sub

  ''' <summary>
  ''' Adds a heading and the location map scaled to the full text width; nothing is written when the
  ''' location has no geometry, when its type is not in the listed set, or when no image comes back.
  ''' </summary>
  Private Sub AddContentEx_Karte(ByRef oSection As WSection)
    Dim oPar As IWParagraph
    Dim oText As IWTextRange
    Dim oPic As WPicture

    Dim Puffer_Calc As Integer = 0
    Dim oImg As NORNERIO.Standard.GIS.clsGeoRefImage
    Dim Bild As Image

    If Me.Ort.Geometry Is Nothing Then Exit Sub
    ' The listed point, line and polygon types, single and multi, fall through to the drawing
    ' code; any other geometry type, such as a collection, ends the method.
    Select Case Me.Ort.Geometry.OgcGeometryType
      Case NetTopologySuite.Geometries.OgcGeometryType.LineString,
         NetTopologySuite.Geometries.OgcGeometryType.MultiLineString,
         NetTopologySuite.Geometries.OgcGeometryType.MultiPoint,
         NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon,
         NetTopologySuite.Geometries.OgcGeometryType.Point,
         NetTopologySuite.Geometries.OgcGeometryType.Polygon

      Case Else
        Exit Sub
    End Select

    oPar = oSection.AddParagraph()
    If Me.UsePuffer = True Then Puffer_Calc = Puffer
    ' The buffer is 0 unless UsePuffer is True, so the Puffer value alone has no effect on the map
    ' extent.
    oImg = _App.NetObjects.Functions.GetOrtImage(Me.Ort, MapModus, MapImageProviderGUID, MapImageWMSServiceGroup, 2007, 1132, 30, 8, 6, Puffer_Calc)
    If oImg Is Nothing = False Then
      If UseMassstabsleiste Then
        ' With UseMassstabsleiste the image is taken with a scale bar added; otherwise the raw
        ' image is used.
        Bild = oImg.ImageWithScaleBar(14)
      Else
        Bild = oImg.Image
      End If
      ' The heading is written only when an image exists, so an empty map area never shows a
      ' caption.
      If Bild IsNot Nothing Then
        oText = oPar.AppendText("Karte des Quartieres:")
        oText.CharacterFormat.FontName = "Calibri"
        oText.CharacterFormat.FontSize = 10
        oText.CharacterFormat.Bold = True
        oPar.AppendBreak(BreakType.LineBreak)

        oPar = oSection.AddParagraph()
        oPar.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Left
        oPic = CType(oPar.AppendPicture(Bild), WPicture)
        oPic.LockAspectRatio = True
        ' Locking the aspect ratio before setting the width to 482 points scales the height in
        ' proportion.
        oPic.Width = 482
        Bild.Dispose()
        Bild = Nothing
        oPar.AppendBreak(BreakType.LineBreak)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Fetches a georeferenced image for an extent given in EPSG 4326 coordinates, through the web
  ''' tile server or the WMS services according to MapModus; returns Nothing when the fetch fails or
  ''' for any other mode.
  ''' </summary>
  Private Function GetGeoRefImage(ByVal oExt As DotSpatial.Data.Extent, ByVal Width As Integer, ByVal Height As Integer) As NORNERIO.Standard.GIS.clsGeoRefImage
    Dim oImg As NORNERIO.Standard.GIS.clsGeoRefImage
    Dim Bundesland As NORNERIO.Standard.GIS.clsBundesland
    oImg = New NORNERIO.Standard.GIS.clsGeoRefImage
    Select Case MapModus
      Case clsEnums.eMapImageModus.WebTileServer
        Dim ConnectionString As String
        Dim AuthKey As String
        Dim Cache As GMap.NET.PureImageCache
        ConnectionString = _App.Parameter.ConnectionStringWebTileServer.Value
        AuthKey = ""
        ' The server tile cache is tried first; when it returns Nothing, the file cache from the
        ' WebTileFileCache parameter is used instead.
        Cache = NORNERIO.Standard.GIS.clsFunctions.GetGMapServerCache(ConnectionString, AuthKey)
        If Cache Is Nothing Then Cache = NORNERIO.Standard.GIS.clsFunctions.GetGMapFileCache(_App.Parameter.WebTileFileCache.Value)
        If oImg.FromWebTileServer(oExt.MinX, oExt.MinY, oExt.MaxX, oExt.MaxY, 4326, Width, Height, MapImageProviderGUID, _App.Version.AppType, Cache, True, _App.Database.OLEDBConnection, _App.System.WMTSDataFolder, _App.System.WMSDataFolder, _App.System.MapTilesDataFolder) = False Then
          Return Nothing
        End If

      Case clsEnums.eMapImageModus.WMS
        ' The WMS branch builds the state from the system setting and passes the group name
        ' resolved by MapImageWMSServiceGroupInt.
        Bundesland = New NORNERIO.Standard.GIS.clsBundesland(_App.System.Bundesland)
        If oImg.FromWMSServices(oExt.MinX, oExt.MinY, oExt.MaxX, oExt.MaxY, 4326, Width, Height, WMSServices, MapImageWMSServiceGroupInt, Bundesland) = False Then
          Return Nothing
        End If

      Case Else
        Return Nothing
    End Select
    Return oImg

  End Function

  ''' <summary>
  ''' Applies the common grey hairline border of width 0.2; used both on whole tables and on each of
  ''' their cells.
  ''' </summary>
  Private Sub SetBorders(ByRef oBorders As Syncfusion.DocIO.DLS.Borders)
    oBorders.BorderType = BorderStyle.Hairline
    oBorders.Color = Color.Gray
    oBorders.LineWidth = 0.2
  End Sub

  ''' <summary>
  ''' Builds the 18-row location data table: column 0 holds the 120-point labels, and values either
  ''' fill one 358-point merged cell or are split over two 181-point cells.
  ''' </summary>
  Private Sub AddContentEx_Ortsdaten(ByRef oSection As WSection)
    Dim oTable As WTable
    Dim iWidth_Col1 As Integer = 120
    Dim iWidth_Total As Integer = 482
    Dim Wert As String = ""
    Dim Wert2 As String = ""

    oTable = CType(oSection.AddTable(), WTable)
    oTable.TableFormat.Paddings.All = 2
    SetBorders(oTable.TableFormat.Borders)
    ' 18 rows by 3 columns; the row numbers used below must stay below 18, so a new row needs this
    ' count raised.
    oTable.ResetCells(18, 3)

    Wert = Me.Ort.GUID_Eigentuemer
    If GUID_Empty(Wert) = True Then
      Wert = ""
    Else
      ' The owner GUID is resolved to an observer name in tblBeobachter; an empty GUID or a
      ' missing match gives an empty cell.
      Wert = NZ(_App.Database.DLookup("Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(Wert, _App.Database.OLEDBConnection, ",", True)), "").ToString
    End If
    AddCellText(oTable, "Eigentümer", 0, 0, iWidth_Col1, 10)
    ' The value width is 482 - 120 - 4 = 358 points; column 2 is set to width 0 and then merged
    ' into column 1 so the value spans both.
    AddCellText(oTable, Wert, 0, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(0, 2).Width = 0
    oTable.ApplyHorizontalMerge(0, 1, 2)

    ' Location details are read by numeric key from Ort.Details; GetWert and GetWertText are both
    ' used below, depending on the field.
    Wert = Me.Ort.Details.GetWert(135)
    AddCellText(oTable, "Adresse/Ansprechpartner", 1, 0, iWidth_Col1, 10)
    AddCellText(oTable, Wert, 1, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(1, 2).Width = 0
    oTable.ApplyHorizontalMerge(1, 1, 2)

    Wert = _App.NetObjects.Functions.GetKoordinatenText(_App, Me.Ort.xWGS84, Me.Ort.yWGS84, _App.Optionen.ViewSettings.Notation, False)
    AddCellText(oTable, "Koordinate", 2, 0, iWidth_Col1, 10)
    AddCellText(oTable, Wert, 2, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(2, 2).Width = 0
    oTable.ApplyHorizontalMerge(2, 1, 2)

    AddCellText(oTable, "Toleranz, Höhe", 3, 0, iWidth_Col1, 10)
    ' Tolerance and height share the row with half widths each: (482 - 120) / 2 = 181 points.
    AddCellText(oTable, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Toleranz, Me.Ort.ID_Toleranz, clsEnums.eSprache.German), 3, 1, (iWidth_Total - iWidth_Col1) / 2, 10)
    Dim MyHeight As Integer? = Me.Ort.Hoehe
    ' The height is printed with " m" only when present; a missing height leaves the cell empty.
    If MyHeight.HasValue = True Then
      MyHeight = Me.Ort.Hoehe
      Wert = MyHeight.Value & " m"
    Else
      Wert = ""
    End If
    AddCellText(oTable, Wert, 3, 2, (iWidth_Total - iWidth_Col1) / 2, 10)

    AddCellText(oTable, "TK25 Raster, LAEA 10 Raster", 4, 0, iWidth_Col1, 10)
    MyHeight = Me.Ort.MTB
    AddCellText(oTable, MyHeight & " (" & Me.Ort.Raster & ")", 4, 1, (iWidth_Total - iWidth_Col1) / 2, 10)
    AddCellText(oTable, Me.Ort.LAEACellName, 4, 2, (iWidth_Total - iWidth_Col1) / 2, 10)

    AddCellText(oTable, "Lage", 5, 0, iWidth_Col1, 10)
    Wert = Me.Ort.Details.GetWert(107)
    AddCellText(oTable, Wert, 5, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(5, 2).Width = 0
    oTable.ApplyHorizontalMerge(5, 1, 2)

    Wert = Me.Ort.Details.GetWert(134)
    AddCellText(oTable, "Nutzung", 6, 0, iWidth_Col1, 10)
    AddCellText(oTable, Wert, 6, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(6, 2).Width = 0
    oTable.ApplyHorizontalMerge(6, 1, 2)

    Wert = Me.Ort.Details.GetWert(133)
    ' Flag texts are normalised case-insensitively: "1", "ja", "true" or "wahr" give "Ja", "2",
    ' "nein", "false" or "falsch" give "Nein", and anything else, including an empty value, gives
    ' an empty cell.
    Select Case Wert.Trim.ToLower
      Case "1", "ja", "true", "wahr"
        Wert = "Ja"
      Case "2", "nein", "false", "falsch"
        Wert = "Nein"
      Case Else
        Wert = ""
    End Select
    AddCellText(oTable, "Denkmalschutz", 7, 0, iWidth_Col1, 10)
    AddCellText(oTable, Wert, 7, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(7, 2).Width = 0
    oTable.ApplyHorizontalMerge(7, 1, 2)

    AddCellText(oTable, "Lage im FFH-Gebiet", 8, 0, iWidth_Col1, 10)
    ' Code 1 prints "Ja", 3 prints "Nein", 2 prints "Teilweise", and any other code prints
    ' nothing.
    Select Case Me.Ort.ID_LageFFHGebiet
      Case 1
        Wert = "Ja"
      Case 3
        Wert = "Nein"
      Case 2
        Wert = "Teilweise"
      Case Else
        Wert = ""
    End Select
    Wert2 = Me.Ort.Details.GetWert(11)
    ' When detail 11 has text, the row splits into two 181-point cells for the code text and that
    ' detail; otherwise the code text fills the merged 358-point cell.
    If Wert2.Trim <> "" Then
      AddCellText(oTable, Wert, 8, 1, (iWidth_Total - iWidth_Col1) / 2, 10)
      AddCellText(oTable, Wert2, 8, 2, (iWidth_Total - iWidth_Col1) / 2, 10)
    Else
      AddCellText(oTable, Wert, 8, 1, iWidth_Total - iWidth_Col1 - 4, 10)
      oTable(8, 2).Width = 0
      oTable.ApplyHorizontalMerge(8, 1, 2)
    End If

    AddCellText(oTable, "Monitoring", 9, 0, iWidth_Col1, 10)
    Wert = ""
    ' Each monitoring ID gets its prefix only when present, so a location with only a BfN ID shows
    ' an empty left cell.
    If Me.Ort.ID_Ort_FFH_Land.Trim <> "" Then
      Wert = "Land: " & Me.Ort.ID_Ort_FFH_Land.Trim
    End If

    AddCellText(oTable, Wert, 9, 1, (iWidth_Total - iWidth_Col1) / 2, 10)
    Wert = ""
    If Me.Ort.ID_Ort_FFH_BfN.Trim <> "" Then
      Wert = "BfN: " & Me.Ort.ID_Ort_FFH_BfN.Trim
    End If
    AddCellText(oTable, Wert, 9, 2, (iWidth_Total - iWidth_Col1) / 2, 10)

    Wert = Me.Ort.GUID_Betreuer
    If GUID_Empty(Wert) = True Then
      Wert = ""
    Else
      Wert = NZ(_App.Database.DLookup("Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(Wert, _App.Database.OLEDBConnection, ",", True)), "").ToString
    End If
    AddCellText(oTable, "Quartierbetreuer", 10, 0, iWidth_Col1, 10)
    AddCellText(oTable, Wert, 10, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(10, 2).Width = 0
    oTable.ApplyHorizontalMerge(10, 1, 2)

    AddCellText(oTable, "Bekannt seit", 11, 0, iWidth_Col1, 10)
    Wert = Me.Ort.Details.GetWert(14)
    AddCellText(oTable, Wert, 11, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(11, 2).Width = 0
    oTable.ApplyHorizontalMerge(11, 1, 2)

    ' Uses the same flag normalisation as the monitument-protection row; only a "Ja" result
    ' collects the loss time, reason and further info, each appended as ", label: text" only when
    ' it is not blank.
    Wert = Me.Ort.Details.GetWert(87)
    Select Case Wert.Trim.ToLower
      Case "1", "ja", "true", "wahr"
        Wert = "Ja"
      Case "2", "nein", "false", "falsch"
        Wert = "Nein"
      Case Else
        Wert = ""
    End Select
    If Wert.Trim = "Ja" Then
      Wert2 = Me.Ort.Details.GetWertText(6)
      If Wert2.Trim <> "" Then Wert = Wert & ", Verlustzeitpunkt: " & Wert2
      Wert2 = Me.Ort.Details.GetWertText(123)
      If Wert2.Trim <> "" Then Wert = Wert & ", Verlustgrund: " & Wert2
      Wert2 = Me.Ort.Details.GetWertText(84)
      If Wert2.Trim <> "" Then Wert = Wert & ", weitere Infos: " & Wert2
    End If
    AddCellText(oTable, "Erloschen", 12, 0, iWidth_Col1, 10)
    AddCellText(oTable, Wert, 12, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(12, 2).Width = 0
    oTable.ApplyHorizontalMerge(12, 1, 2)

    AddCellText(oTable, "Bemerkungen", 13, 0, iWidth_Col1, 10)
    Wert = Me.Ort.Bemerkung
    AddCellText(oTable, Wert, 13, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(13, 2).Width = 0
    oTable.ApplyHorizontalMerge(13, 1, 2)

    Wert = Me.Ort.Details.GetWert(132)
    AddCellText(oTable, "Einflug/Einschlupf", 14, 0, iWidth_Col1, 10)
    AddCellText(oTable, Wert, 14, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(14, 2).Width = 0
    oTable.ApplyHorizontalMerge(14, 1, 2)

    Wert = Me.Ort.Details.GetWert(131)
    AddCellText(oTable, "Hangplätze", 15, 0, iWidth_Col1, 10)
    AddCellText(oTable, Wert, 15, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(15, 2).Width = 0
    oTable.ApplyHorizontalMerge(15, 1, 2)

    ' The text of detail 20 is followed by detail 22 in parentheses when that one is not blank,
    ' e.g. "Lärm (gelegentlich)"; the result is trimmed so an empty first part leaves no leading
    ' space.
    Wert = Me.Ort.Details.GetWertText(20)
    Wert2 = Me.Ort.Details.GetWert(22)
    If Wert2.Trim <> "" Then
      Wert = Wert & " (" & Wert2 & ")"
    End If
    AddCellText(oTable, "Konflikte", 16, 0, iWidth_Col1, 10)
    AddCellText(oTable, Wert.Trim, 16, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(16, 2).Width = 0
    oTable.ApplyHorizontalMerge(16, 1, 2)

    Wert = Me.Ort.Details.GetWertText(21)
    Wert2 = Me.Ort.Details.GetWert(23)
    If Wert2.Trim <> "" Then
      Wert = Wert & " (" & Wert2 & ")"
    End If
    ' The line break splits the long label over two lines so it fits the 120-point label column.
    AddCellText(oTable, "Gefährdungen/" & vbNewLine & "Beeinträchtigungen", 17, 0, iWidth_Col1, 10)
    AddCellText(oTable, Wert.Trim, 17, 1, iWidth_Total - iWidth_Col1 - 4, 10)
    oTable(17, 2).Width = 0
    oTable.ApplyHorizontalMerge(17, 1, 2)

    For Row As Integer = 0 To oTable.Rows.Count - 1
      For Col As Integer = 0 To oTable.Rows(Row).Cells.Count - 1
        SetBorders(oTable(Row, Col).CellFormat.Borders)
      Next
    Next
  End Sub

  ''' <summary>
  ''' Adds a page with the location's control records, filtered by year and shelter type and sorted
  ''' as requested, and optionally a second table with their remarks and details, numbered to match
  ''' the first table.
  ''' </summary>
  Private Sub AddContentEx_Quartierkontrollen(ByRef oSection As WSection)
    Dim oOKTable As WTable
    Dim App As clsAddInDataList
    Dim oDataset As DataSet
    Dim oPar As IWParagraph
    Dim oText As IWTextRange
    Dim iLoopDetails As Integer = 0
    Dim FieldValue As String = ""
    Dim Row As Integer = 0
    Dim Row_Detail As Integer = 0
    Dim FontSize As Integer = 10
    Dim tmpdt As DataTable
    Dim strarr() As String
    Dim Jahr_Von As Integer = 0
    Dim Jahr_Bis As Integer = 0

    ' The data list is set up for the Fledermaus add-in and this location; its Dataset provides
    ' the control rows in table 0.
    App = New clsAddInDataList
    With App
      .Application = _App
      .AddInType = clsEnums.eAddInType.Fledermaus
      .GUID_Ort = GUID_Ort
    End With

    oDataset = App.Dataset
    ' Leaving early on an empty table also matters for the Select calls below, because
    ' CopyToDataTable throws on an empty row set.
    If oDataset.Tables(0).Rows.Count = 0 Then
      oDataset.Dispose()
      oDataset = Nothing
      Exit Sub
    End If

    'Filtern
    'select columns and assign the datasource
    Select Case Sorted.Trim.ToLower
      ' Select with the filter "1=1" keeps every row and only applies the sort; the copy is a
      ' separate table, so removing rows below does not touch the dataset.
      Case "Art".ToLower
        Select Case Me.ArtDisplayModus
          Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
            tmpdt = oDataset.Tables(0).Select("1=1", "Art_Wissenschaftlich").CopyToDataTable
          Case Else
            tmpdt = oDataset.Tables(0).Select("1=1", "Art_Deutsch").CopyToDataTable
        End Select
      Case Else
        tmpdt = oDataset.Tables(0).Select("1=1", Sorted).CopyToDataTable
    End Select

    ' A plain year such as "2015" keeps only rows of that year; a text with a dash is treated as a
    ' range, e.g. "2010-2015" keeps 2010 through 2015, "2010-" runs to the current year, and
    ' "-2015" keeps every year up to 2015.
    If Me.QueryJahr.Trim <> "" Then
      'if no from - till sign exists 
      If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.QueryJahr.Trim) = True AndAlso Me.QueryJahr.Trim.StartsWith("-") = False AndAlso Me.QueryJahr.Trim.EndsWith("-") = False Then
        ' Rows are removed from the end backwards so that each removal leaves the indices of the
        ' rows still to be checked unchanged.
        For Row = tmpdt.Rows.Count - 1 To 0 Step -1
          If NZ(tmpdt.Rows(Row).Item("Jahr"), 0) <> CInt(Me.QueryJahr.Trim) Then
            tmpdt.Rows.RemoveAt(Row)
          End If
        Next
      Else
        ' Without a dash Split yields one part and no year filter is applied; non-numeric parts
        ' leave their bound at 0.
        strarr = Me.QueryJahr.Split("-")
        If strarr.Length > 1 Then
          If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strarr(0).Trim) Then Jahr_Von = CInt(strarr(0).Trim)
          If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strarr(1).Trim) Then Jahr_Bis = CInt(strarr(1).Trim)
          ' An open or unreadable upper bound is replaced by the current year, so "2018-" means
          ' 2018 up to now.
          If Jahr_Bis = 0 Then Jahr_Bis = Now.Year
          For Row = tmpdt.Rows.Count - 1 To 0 Step -1
            If NZ(tmpdt.Rows(Row).Item("Jahr"), 0) < Jahr_Von Then
              'Zeile löschen
              tmpdt.Rows.RemoveAt(Row)
            ElseIf NZ(tmpdt.Rows(Row).Item("Jahr"), 0) > Jahr_Bis Then
              'Zeile löschen
              tmpdt.Rows.RemoveAt(Row)
            Else
              'ohne Aktion
            End If
          Next
        End If
      End If
    End If

    If Me.IsPrintOnlyArtenImQuartier = True Then
      For Row = tmpdt.Rows.Count - 1 To 0 Step -1
        Select Case NZ(tmpdt.Rows(Row).Item("ID_Quartiertyp"), 0)
          Case 1, 2
            tmpdt.Rows.RemoveAt(Row)
        End Select
      Next
    End If

    ' The section starts on a new page so the control list never shares a page with the location
    ' data.
    oPar = oSection.AddParagraph()
    oPar.AppendBreak(BreakType.PageBreak)
    oPar = oSection.AddParagraph()
    oText = oPar.AppendText("Quartierkontrollen")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = FontSize
    oText.CharacterFormat.Bold = True
    oPar.AppendBreak(BreakType.LineBreak)

    oOKTable = CType(oSection.AddTable(), WTable)
    oOKTable.TableFormat.Paddings.All = 2
    ' One header row plus one row per remaining record; the nine column widths add up to 1 + 1.9 +
    ' 3.3 + 1.5 + 2 + 1 + 1 + 2 + 3.3 = 17 cm, the full 482-point width.
    oOKTable.ResetCells(tmpdt.Rows.Count + 1, 9)
    SetBorders(oOKTable.TableFormat.Borders)

    AddCellText(oOKTable, "Nr.", 0, 0, GetWidthFromCm(1), FontSize)
    AddCellText(oOKTable, "Datum", 0, 1, GetWidthFromCm(1.9), FontSize)
    AddCellText(oOKTable, "Artname", 0, 2, GetWidthFromCm(3.3), FontSize)
    AddCellText(oOKTable, "Anzahl", 0, 3, GetWidthFromCm(1.5), FontSize)
    AddCellText(oOKTable, "Einheit", 0, 4, GetWidthFromCm(2), FontSize)
    AddCellText(oOKTable, "adult", 0, 5, GetWidthFromCm(1), FontSize)
    AddCellText(oOKTable, "juvenil", 0, 6, GetWidthFromCm(1), FontSize)
    AddCellText(oOKTable, "Quartiertyp", 0, 7, GetWidthFromCm(2), FontSize)
    AddCellText(oOKTable, "Beobachter", 0, 8, GetWidthFromCm(3.3), FontSize)

    ' Row is both the table row index and the printed running number, since row 0 is the header.
    Row = 0
    For Each oRow As DataRow In tmpdt.Rows
      Row += 1
      AddCellText(oOKTable, Row, Row, 0, GetWidthFromCm(1), FontSize)

      'Datum je nach Datumsformat formatieren
      If IsDate(oRow.Item("Datum")) = True Then
        ' A full date prints as dd.MM.yyyy; without one, a month above 0 gives "month/year" such
        ' as "5/2019", and otherwise only the year is printed.
        FieldValue = CDate(oRow.Item("Datum")).ToString("dd.MM.yyyy")
      ElseIf NZ(oRow.Item("Monat"), 0) > 0 Then
        FieldValue = NZ(oRow.Item("Monat"), 0) & "/" & NZ(oRow.Item("Jahr"), 0)
      Else
        FieldValue = NZ(oRow.Item("Jahr"), 0)
      End If
      AddCellText(oOKTable, FieldValue, Row, 1, GetWidthFromCm(1.9), FontSize)

      Select Case Me.ArtDisplayModus
        Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
          FieldValue = NZ(oRow.Item("Art_Wissenschaftlich"), "")
        Case Else
          FieldValue = NZ(oRow.Item("Art_Deutsch"), "")
      End Select
      ' Breaking after ": " lets long species names wrap inside the 3.3 cm column.
      FieldValue = FieldValue.Replace(": ", ":" & vbNewLine)
      AddCellText(oOKTable, FieldValue, Row, 2, GetWidthFromCm(3.3), FontSize)

      FieldValue = NZ(oRow.Item("Anzahl_Min"), "")
      ' A maximum other than "0" turns the count into a range, e.g. minimum 3 and maximum 7 print
      ' as "3 - 7".
      If NZ(oRow.Item("Anzahl_Max"), 0).ToString.Trim <> "0" Then FieldValue = FieldValue & " - " & NZ(oRow.Item("Anzahl_Max"), "")
      AddCellText(oOKTable, FieldValue, Row, 3, GetWidthFromCm(1.5), FontSize)

      FieldValue = NZ(oRow.Item("Einheit"), "")
      AddCellText(oOKTable, FieldValue, Row, 4, GetWidthFromCm(2), FontSize)

      FieldValue = NZ(oRow.Item("AnzahlAdult"), "")
      AddCellText(oOKTable, FieldValue, Row, 5, GetWidthFromCm(1), FontSize)

      FieldValue = NZ(oRow.Item("AnzahlJuvenil"), "")
      AddCellText(oOKTable, FieldValue, Row, 6, GetWidthFromCm(1), FontSize)

      FieldValue = NZ(oRow.Item("Quartiertyp"), "")
      AddCellText(oOKTable, FieldValue, Row, 7, GetWidthFromCm(2), FontSize)

      FieldValue = NZ(oRow.Item("Beobachter"), "")
      AddCellText(oOKTable, FieldValue, Row, 8, GetWidthFromCm(3.3), FontSize)

      ' Counts rows that carry a remark or details, which sizes the optional second table.
      If NZ(oRow.Item("Bemerkung"), "").ToString.Trim <> "" OrElse NZ(oRow.Item("Details"), "").ToString.Trim <> "" Then iLoopDetails += 1
    Next

    For Row = 0 To oOKTable.Rows.Count - 1
      For Col As Integer = 0 To oOKTable.Rows(Row).Cells.Count - 1
        SetBorders(oOKTable(Row, Col).CellFormat.Borders)
      Next
    Next

    ' With IsPrintBemerkungen off the count is cleared, so the remarks table is skipped even when
    ' rows have remarks.
    If Me.IsPrintBemerkungen = False Then iLoopDetails = 0
    If iLoopDetails > 0 Then
      oPar = oSection.AddParagraph()
      oPar.AppendBreak(BreakType.LineBreak)
      oText = oPar.AppendText("weitere Daten zu den vorhandenen Beobachtungen")
      oText.CharacterFormat.FontName = "Calibri"
      oText.CharacterFormat.FontSize = FontSize
      oText.CharacterFormat.Bold = False
      oPar.AppendBreak(BreakType.LineBreak)

      oOKTable = CType(oSection.AddTable(), WTable)
      oOKTable.TableFormat.Paddings.All = 2
      ' One header row plus one row per record with text; widths 1 + 6 + 10 cm again add up to 17
      ' cm.
      oOKTable.ResetCells(iLoopDetails + 1, 3)
      SetBorders(oOKTable.TableFormat.Borders)

      AddCellText(oOKTable, "Nr.", 0, 0, GetWidthFromCm(1), FontSize)
      AddCellText(oOKTable, "Details zur Anzahl", 0, 1, GetWidthFromCm(6), FontSize)
      AddCellText(oOKTable, "Bemerkung", 0, 2, GetWidthFromCm(10), FontSize)

      Row_Detail = 0
      ' The counter is reused as the position of each record in the first table, so the Nr. column
      ' here points to the same running number, while Row_Detail only advances for rows that are
      ' printed.
      iLoopDetails = 0
      For Each oRow As DataRow In tmpdt.Rows
        iLoopDetails += 1
        If NZ(oRow("Bemerkung"), "").ToString.Trim = "" AndAlso NZ(oRow("Details"), "").ToString.Trim = "" Then Continue For
        Row_Detail += 1
        AddCellText(oOKTable, iLoopDetails, Row_Detail, 0, GetWidthFromCm(1), FontSize)

        FieldValue = NZ(oRow("Details"), "")
        AddCellText(oOKTable, FieldValue, Row_Detail, 1, GetWidthFromCm(6), FontSize)

        FieldValue = NZ(oRow("Bemerkung"), "")
        AddCellText(oOKTable, FieldValue, Row_Detail, 2, GetWidthFromCm(10), FontSize)
      Next

      For Row = 0 To oOKTable.Rows.Count - 1
        For Col As Integer = 0 To oOKTable.Rows(Row).Cells.Count - 1
          SetBorders(oOKTable(Row, Col).CellFormat.Borders)
        Next
      Next
    End If

    oDataset.Dispose()
    oDataset = Nothing

  End Sub

  ''' <summary>
  ''' Adds a photo page for the location: each image file linked to it gets a row with the picture
  ''' on the left and its file name and metadata on the right.
  ''' </summary>
  Private Sub AddContentEx_Images(ByRef oSection As WSection)
    Dim sb As New System.Text.StringBuilder
    Dim oPar As IWParagraph
    Dim oPar2 As IWParagraph
    Dim oText As IWTextRange
    Dim oPic As WPicture
    Dim oTable As WTable
    Dim GUID_File As New List(Of String)
    Dim File As clsFile
    Dim Loop1 As Integer = 0
    Dim ds As DataSet

    ' Files are collected when linked directly to the location, to one of its timeline entries, or
    ' to one of its data records with ID_AddIn 2; only common image extensions are kept, compared
    ' in lower case.
    sb.Append("SELECT tblFilesMapping.GUID_File AS GUID_File FROM tblFilesMapping ")
    sb.Append("INNER JOIN tblFiles ON tblFilesMapping.GUID_File = tblFiles.GUID_File ")
    sb.Append("WHERE (tblFilesMapping.GUID_Parent=" & FormatGUID(GUID_Ort, _App.Database.DBMS, ",", True) & " ")
    sb.Append("OR tblFilesMapping.GUID_Parent IN (SELECT GUID_GeometrieTimeLine FROM tblGeometrieTimeLine WHERE GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.DBMS, ",", True) & ") ")
    sb.Append("OR tblFilesMapping.GUID_Parent IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.DBMS, ",", True) & " AND ID_AddIn=" & CStr(2) & ")) ")
    sb.Append("AND LOWER(tblFiles.FileExtension) IN ('.jpg', '.jpeg', '.bmp', '.png', '.gif', '.tif', '.tiff')")
    ds = _App.Database.GetDataset(sb.ToString)
    ' Without matching files no page break or heading is written.
    If ds.Tables(0).Rows.Count = 0 Then
      ds.Dispose()
      ds = Nothing
      Exit Sub
    End If

    oPar = oSection.AddParagraph()
    oPar.AppendBreak(BreakType.PageBreak)
    oPar = oSection.AddParagraph()
    oText = oPar.AppendText("Fotodokumentation")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPar.AppendBreak(BreakType.LineBreak)

    ' The same file can be linked to several parents and then appears more than once in the query,
    ' so GUIDs are collected once each in standard form, in query order.
    For Each oRow As DataRow In ds.Tables(0).Rows
      If GUID_File.Contains(FormatGUID_Std(NZ(oRow.Item("GUID_File"), "").ToString)) = True Then Continue For
      GUID_File.Add(FormatGUID_Std(NZ(oRow.Item("GUID_File"), "").ToString))
    Next

    oTable = CType(oSection.AddTable(), WTable)
    oTable.TableFormat.Paddings.All = 2
    ' The table gets one row per distinct GUID; Loop1 advances only for files that report
    ' themselves as images, so those fill the rows from the top.
    oTable.ResetCells(GUID_File.Count, 2)
    SetBorders(oTable.TableFormat.Borders)

    For Each sGUID As String In GUID_File
      File = New clsFile(_App, sGUID)
      If File.IsImage = False Then Continue For
      Loop1 += 1
      oPar2 = oTable(Loop1 - 1, 0).AddParagraph()
      oPar2.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Center
      ' The stored file is loaded and scaled to 10.8 cm inside the 11 cm cell; when it is not
      ' available internally, the thumbnail is inserted at its own size.
      If File.FileExistsIntern = True Then
        oPic = CType(oPar2.AppendPicture(Image.FromFile(File.FilePathIntern)), WPicture)
        oPic.LockAspectRatio = True
        oPic.Width = GetWidthFromCm(10.8)
      Else
        oPic = CType(oPar2.AppendPicture(File.Thumb), WPicture)
      End If
      oTable(Loop1 - 1, 0).Width = GetWidthFromCm(11)

      sb.Clear()
      sb.Append("Dateiname: " & vbNewLine & File.FileName.Trim)
      ' The public author name is preferred; the internal author is shown only when no public one
      ' is set.
      If File.AutorOeffentlich.Trim <> "" Then
        sb.Append(vbNewLine & vbNewLine & "Autor: " & vbNewLine & File.AutorOeffentlich.Trim)
      ElseIf File.Autor.Trim <> "" Then
        sb.Append(vbNewLine & vbNewLine & "Autor: " & vbNewLine & File.Autor.Trim)
      End If
      If File.Copyright.Trim <> "" Then
        sb.Append(vbNewLine & vbNewLine & "Copyright: " & vbNewLine & File.Copyright.Trim)
      End If
      If File.Date_Recording Is Nothing = False Then
        sb.Append(vbNewLine & vbNewLine & "Aufnahmedatum: " & vbNewLine & CDate(File.Date_Recording).ToString("dd.MM.yyyy"))
      End If
      If File.Auftragnehmer.Trim <> "" Then
        sb.Append(vbNewLine & vbNewLine & "Auftragnehmer: " & vbNewLine & File.Auftragnehmer.Trim)
      End If
      ' A motif ID above 0 is resolved through the user reference list in German; the free motif
      ' text is added on its own line after it.
      If File.ID_Motiv > 0 Then
        sb.Append(vbNewLine & vbNewLine & "Motiv: " & vbNewLine & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, File.ID_Motiv, clsEnums.eSprache.German))
      End If
      If File.Motiv.Trim <> "" Then
        sb.Append(vbNewLine & vbNewLine & "Motivbeschreibung: " & vbNewLine & File.Motiv.Trim)
      End If
      If File.Bemerkung.Trim <> "" Then
        sb.Append(vbNewLine & vbNewLine & "Bemerkung: " & vbNewLine & File.Bemerkung.Trim)
      End If
      ' The metadata cell is 6 cm, so with the 11 cm picture cell the row spans the full 17 cm.
      AddCellText(oTable, sb.ToString, Loop1 - 1, 1, GetWidthFromCm(6), 10)
    Next
  End Sub

  ''' <summary>
  ''' Adds a page listing the location's timeline entries with their type, description, remark and
  ''' date; nothing is written when the location has no entries.
  ''' </summary>
  Private Sub AddContentEx_Dokumentation(ByRef oSection As WSection)
    Dim ds As DataSet
    Dim oTable As WTable
    Dim oPar As IWParagraph
    Dim oText As IWTextRange
    Dim iLoop As Integer = 0
    Dim FieldValue As String = ""
    Dim sb As New System.Text.StringBuilder
    Dim FontSize As Integer = 10

    ' The left outer join keeps entries without a type, which then show an empty Typ cell.
    sb.Append("SELECT tblGeometrieTimeLine.*, tblUserRefList.ItemValue AS TimeLineTyp FROM tblGeometrieTimeLine ")
    sb.Append("LEFT OUTER JOIN tblUserRefList ON tblGeometrieTimeLine.ID_TimeLineTyp = tblUserRefList.ID_URef ")
    sb.Append("WHERE GUID_Ort = " & FormatGUID(GUID_Ort, _App.Database.DBMS, ",", True))
    ds = _App.Database.GetDataset(sb.ToString)
    If ds.Tables(0).Rows.Count = 0 Then
      ds.Dispose()
      ds = Nothing
      Exit Sub
    End If

    oPar = oSection.AddParagraph()
    oPar.AppendBreak(BreakType.PageBreak)
    oPar = oSection.AddParagraph()
    oText = oPar.AppendText("Dokumentation")
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = 10
    oText.CharacterFormat.Bold = True
    oPar.AppendBreak(BreakType.LineBreak)

    oTable = CType(oSection.AddTable(), WTable)
    oTable.TableFormat.Paddings.All = 2
    ' One header row plus one row per entry; the column widths 3 + 5 + 7.1 + 1.9 cm add up to 17
    ' cm.
    oTable.ResetCells(ds.Tables(0).Rows.Count + 1, 4)
    SetBorders(oTable.TableFormat.Borders)

    AddCellText(oTable, "Typ", 0, 0, GetWidthFromCm(3), FontSize)
    AddCellText(oTable, "Beschreibung", 0, 1, GetWidthFromCm(5), FontSize)
    AddCellText(oTable, "Bemerkung", 0, 2, GetWidthFromCm(7.1), FontSize)
    AddCellText(oTable, "Datum", 0, 3, GetWidthFromCm(1.9), FontSize)

    iLoop = 0
    For Each oRow As DataRow In ds.Tables(0).Rows
      iLoop += 1

      FieldValue = NZ(oRow("TimeLineTyp"), "").ToString.Trim
      AddCellText(oTable, FieldValue, iLoop, 0, GetWidthFromCm(3), FontSize)

      FieldValue = NZ(oRow("Beschreibung"), "")
      AddCellText(oTable, FieldValue, iLoop, 1, GetWidthFromCm(5), FontSize)

      FieldValue = NZ(oRow("Bemerkung"), "")
      AddCellText(oTable, FieldValue, iLoop, 2, GetWidthFromCm(7.1), FontSize)

      ' Only values that are recognised as dates are printed, as dd.MM.yyyy; anything else leaves
      ' the cell empty.
      If IsDate(oRow("Datum")) Then
        FieldValue = CDate(oRow("Datum")).ToString("dd.MM.yyyy")
      Else
        FieldValue = ""
      End If
      AddCellText(oTable, FieldValue, iLoop, 3, GetWidthFromCm(1.9), FontSize)
    Next

    For Row As Integer = 0 To oTable.Rows.Count - 1
      For Col As Integer = 0 To oTable.Rows(Row).Cells.Count - 1
        SetBorders(oTable(Row, Col).CellFormat.Borders)
      Next
    Next

    ds.Dispose()
    ds = Nothing
  End Sub

  ''' <summary>
  ''' Appends a left-aligned, non-bold Calibri paragraph to one cell and sets the cell width; each
  ''' call adds a new paragraph, so calling it twice for the same cell stacks two lines.
  ''' </summary>
  Private Sub AddCellText(ByRef oTable As WTable, ByVal Text As String, ByVal RowNum As Integer, ByVal ColNum As Integer, ByVal CellWidth As Single, Optional ByVal FontSize As Integer = 10)
    Dim oPar As IWParagraph
    Dim oText As IWTextRange

    oPar = oTable(RowNum, ColNum).AddParagraph()
    oText = oPar.AppendText(Text)
    oText.CharacterFormat.FontName = "Calibri"
    oText.CharacterFormat.FontSize = FontSize
    oText.CharacterFormat.Bold = False
    oPar.ParagraphFormat.HorizontalAlignment = HorizontalAlignment.Left
    ' Widths are set cell by cell because the tables are created with ResetCells and every row
    ' must carry the same column widths.
    oTable(RowNum, ColNum).Width = CellWidth
  End Sub

  ''' <summary>
  ''' Converts centimetres to points on the assumption that the 482-point text width is 17 cm, e.g.
  ''' 1.9 cm gives 482 * 1.9 / 17 ≈ 53.9 points and 17 cm gives exactly 482.
  ''' </summary>
  Private Function GetWidthFromCm(ByVal Width As Single, Optional ByVal WidthTotal As Integer = 482, Optional ByVal WidthTotalCm As Single = 17) As Single
    Return WidthTotal * Width / WidthTotalCm
  End Function


#End Region

End Class
