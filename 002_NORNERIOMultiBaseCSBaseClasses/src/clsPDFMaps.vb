' Builds PDF map documents for one Ort: a Biberrevierkarte with a header, a georeferenced map
' image and a legend, and a monitoring-area map. Each public GetDocument_ method resets
' Hinderungsgrund and FehlendeKacheln, renders a bitmap, places it on a Syncfusion-based page and
' returns the document, or Nothing on failure. To render the bitmap it pads an EPSG:4326 extent
' with UpdateRect, gets a background from GetGeoRefImage (web tiles or WMS) and draws the
' geometries over it. The Biberrevierkarte path shares state through the instance: PaperSize, the
' resolved PaperOrientation and the Draw flags drive the bitmap size, the item filter, the legend
' count and the legend drawing, so set them before the call.
Imports NORNERIO.Standard.GIS.clsCoordinateSystems

Public Class clsPDFMaps


#Region "Felder / Properties"

    ''' <summary>
    ''' Set once by the constructor; it supplies database access, parameters, resources and helper
    ''' objects to every method. Most members use it without a null check, so the instance needs a
    ''' real application.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Created on first use by the Projection property and used only by UpdateRect for its buffer
    ''' round trip; GetImage_Biberrevierkarte projects with the application's own projection object
    ''' instead.
    ''' </summary>
    Private _Proj As NORNERIO.Standard.GIS.clsProjection = Nothing
    ''' <summary>
    ''' Cache for the public WMS service list read through WMSServices; it stays Nothing until it is
    ''' first read while an application is present.
    ''' </summary>
    Private _WMSServices As NORNERIO.Standard.GIS.clsWMSServices = Nothing

    ''' <summary>
    ''' Chooses the background source in GetGeoRefImage: web tiles (the default) or WMS. Any other
    ''' value makes GetGeoRefImage return Nothing, and both document methods then return Nothing.
    ''' </summary>
    Public Property MapModus As clsEnums.eMapImageModus = clsEnums.eMapImageModus.WebTileServer
    ''' <summary>
    ''' Passed unchanged to clsGeoRefImage.FromWebTileServer; it has no effect in WMS mode.
    ''' </summary>
    Public Property MapImageProviderGUID As String = ""
    ''' <summary>
    ''' Only used when MapImageWMSServiceGroupUser is blank; see MapImageWMSServiceGroupInt.
    ''' </summary>
    Public Property MapImageWMSServiceGroup As clsEnums.eMapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Luftbild
    ''' <summary>
    ''' Only A4 and A3 have layout branches. Page creation, bitmap pixel size, map height, legend
    ''' position and legend column count (2 on A4, 4 on A3) all switch on this value, so it must be
    ''' one of the two.
    ''' </summary>
    Public Property PaperSize As ePaperSize = ePaperSize.A4
    ''' <summary>
    ''' Automatic is resolved to Landscape or Portrait inside GetImage_Biberrevierkarte and written
    ''' back here, so after one Biberrevierkarte call the instance no longer holds Automatic. The
    ''' monitoring document ignores this property and always uses A4 landscape.
    ''' </summary>
    Public Property PaperOrientation As ePaperOrientation = ePaperOrientation.Landscape
    Public Property MapImageWMSServiceGroupUser As String = ""
    ''' <summary>
    ''' Gives the WMS group name handed to FromWMSServices. Non-blank user text wins, trimmed, so "
    ''' Orthofoto " becomes "Orthofoto". Otherwise the Luftbild enum value gives "Luftbild" and
    ''' every other enum value gives "Topographische Karte".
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
    ''' <summary>
    ''' When False, GetExtent_Biberrevierkarte skips Druckbereich rows. Those rows are never drawn
    ''' in any case, so this flag only changes the map extent.
    ''' </summary>
    Public Property UseDruckbereich As Boolean = False
    ''' <summary>
    ''' UsePuffer and a Puffer above zero must both hold for UpdateRect to add a fixed Web Mercator
    ''' buffer instead of the 5 % margin. Either one alone leaves the 5 % margin.
    ''' </summary>
    Public Property UsePuffer As Boolean = False
    Public Property Puffer As Integer = 0
    ''' <summary>
    ''' Adds a scale bar with argument 750 to the Biberrevierkarte bitmap only; the monitoring map
    ''' always draws its own scale bar.
    ''' </summary>
    Public Property UseMassstabsleiste As Boolean = False
    ''' <summary>
    ''' The Biberrevierkarte_Draw flags are read in three places that must agree.
    ''' IsDrawBiberrevierdetail decides which rows survive, GetCountLegendeItems_Biberrevierkarte
    ''' counts legend rows to size the legend and the portrait map, and DrawLegende_Biberrevierkarte
    ''' draws those rows. A new flag or symbol needs changes in all three. DrawItemsOtherReviere is
    ''' the exception: it only triggers the second item query by extent.
    ''' </summary>
    Public Property Biberrevierkarte_DrawItemsOtherReviere As Boolean = False
    Public Property Biberrevierkarte_DrawOtherElements As Boolean = False
    Public Property Biberrevierkarte_DrawReviergrenze As Boolean = False
    Public Property Biberrevierkarte_DrawBiberdaemme_Linien As Boolean = False
    Public Property Biberrevierkarte_DrawBiberdaemme_Punkte As Boolean = False
    Public Property Biberrevierkarte_DrawBiberbau As Boolean = False
    Public Property Biberrevierkarte_DrawMassnahmen As Boolean = False
    Public Property Biberrevierkarte_DrawKonflikte As Boolean = False
    Public Property Biberrevierkarte_DrawGefaehrdungen As Boolean = False
    ''' <summary>
    ''' The three monitoring texts are drawn verbatim. The map header and map footer go onto the
    ''' bitmap in GetImage_Monitoring_UG, and the page footer becomes PDF text in
    ''' GetDocument_Monitoring_UG. An empty header adds no width to the header box, which still
    ''' keeps its 800 px minimum.
    ''' </summary>
    Public Property Monitoring_UG_Text_Map_Header As String = ""
    Public Property Monitoring_UG_Text_Map_Footer As String = ""
    Public Property Monitoring_UG_Text_Page_Footer As String = ""


    ''' <summary>
    ''' Returns the constructor argument. GetImage_Monitoring_UG and GetGeoRefImage read the
    ''' application through this property, while other methods use _App; both reach the same object.
    ''' </summary>
    Public ReadOnly Property Application As clsApplication
        Get
            Return _App
        End Get
    End Property
    ''' <summary>
    ''' Fetches the public WMS services from the application on first access and caches them. With
    ''' no application it returns Nothing and tries again on the next access; GetGeoRefImage passes
    ''' that Nothing on to FromWMSServices.
    ''' </summary>
    Private ReadOnly Property WMSServices As NORNERIO.Standard.GIS.clsWMSServices
        Get
            If _WMSServices Is Nothing Then
                If Not _App Is Nothing Then
                    _WMSServices = _App.NetObjects.GetWMSServices(NORNERIO.Standard.GIS.clsWMSService.eLayerType.PublicServices)
                End If
            End If
            Return _WMSServices
        End Get
    End Property
    ''' <summary>
    ''' Created on first access and reused by the four ProjectPoint calls in UpdateRect.
    ''' </summary>
    Private ReadOnly Property Projection As NORNERIO.Standard.GIS.clsProjection
        Get
            If _Proj Is Nothing Then
                _Proj = New NORNERIO.Standard.GIS.clsProjection
            End If
            Return _Proj
        End Get
    End Property

#End Region

#Region "Konstrukor"

    ''' <summary>
    ''' Only stores the application; no data is loaded until a GetDocument_ method runs.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

#End Region

#Region "Biberrevierkarte"

    ''' <summary>
    ''' Chooses the date line in the Biberrevierkarte header. AktuelleKarte prints today's date with
    ''' the last Begang, and HistorischeKarte prints Biberrevierkarte_Datum as "Stand". Both item
    ''' queries receive Biberrevierkarte_Datum whatever the type.
    ''' </summary>
    Public Enum eBiberrevierkarte_DatumType
        AktuelleKarte = 1
        HistorischeKarte = 2
    End Enum

    ''' <summary>
    ''' Automatic is never used for layout directly: GetImage_Biberrevierkarte replaces it with
    ''' Landscape or Portrait before the page, bitmap size and legend are chosen.
    ''' </summary>
    Public Enum ePaperOrientation
        Portrait = 0
        Landscape = 1
        Automatic = 2
    End Enum

    Public Enum ePaperSize
        A4 = 1
        A3 = 2
    End Enum

    ''' <summary>
    ''' Maps the six detailed lodge and burrow types onto the Icons32_556 and Icons32_555 icons that
    ''' Bau_besetzt and Bau_unbesetzt use, and drops their six legend rows. This lowers the Biberbau
    ''' legend count from 8 to 2.
    ''' </summary>
    Public Property Biberrevierkarte_DrawSimpleBiberbau As Boolean = False
    Public Property Biberrevierkarte_DatumType As eBiberrevierkarte_DatumType = eBiberrevierkarte_DatumType.AktuelleKarte
    ''' <summary>
    ''' Passed to both item queries. With HistorischeKarte its Value is read for the header outside
    ''' any Try, so it must be set in that mode, or the Nullable access throws
    ''' InvalidOperationException to the caller.
    ''' </summary>
    Public Property Biberrevierkarte_Datum As Date?


    ''' <summary>
    ''' Builds the map image first, because GetImage_Biberrevierkarte may replace an Automatic
    ''' PaperOrientation; the page orientation, image size and legend chosen afterwards all read the
    ''' resolved value. An exception while building the image is caught, its message goes to
    ''' Hinderungsgrund and Nothing is returned. Exceptions from later steps, such as the database
    ''' lookups, are not caught here.
    ''' </summary>
    Public Function GetDocument_Biberrevierkarte(ByVal GUID_Ort As String) As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument
        'Global
        Dim oImage As Image = Nothing
        Dim oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument = Nothing
        Dim oFont As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont = Nothing
        ' Passed to GetImage_Biberrevierkarte only as IconSize, the size of the point icons drawn
        ' on the map.
        Dim MapImage_Height As Integer = 48
        Dim ort As String = ""
        Dim nummer As String = ""
        Dim begang As String = ""

        ' An empty GUID returns before the status fields are reset, so Hinderungsgrund and
        ' FehlendeKacheln keep the values of the previous call.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Return Nothing

        ' Both status fields are cleared for each document so the caller can read why this call
        ' failed. Hinderungsgrund receives an exception message, and GetGeoRefImage increases
        ' FehlendeKacheln when it cannot build the background.
        Hinderungsgrund = "" : FehlendeKacheln = 0
        Try : oImage = GetImage_Biberrevierkarte(GUID_Ort, MapImage_Height) : Catch ex As Exception : Hinderungsgrund = ex.Message : Return Nothing : End Try
        ' A Nothing image here comes from a failed or invalid background rather than an exception,
        ' so Hinderungsgrund stays empty; FehlendeKacheln shows whether the loader failed.
        If oImage Is Nothing Then Return Nothing

        ' Portrait pages pass 70 as the second margin value where landscape pages pass 40.
        ' Automatic cannot reach this point because the image step resolved it. PaperSize must be
        ' A4 or A3, because no other value creates a document.
        Select Case PaperOrientation
            Case ePaperOrientation.Portrait
                Select Case PaperSize
                    Case ePaperSize.A4
                        'Document mit Header/Footer erzeugen
                        oDoc = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument(40, 70, 40, 40, Syncfusion.Pdf.PdfPageOrientation.Portrait, Syncfusion.Pdf.PdfCompressionLevel.Best, NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument.ePageSize.A4)
                    Case ePaperSize.A3
                        'Document mit Header/Footer erzeugen
                        oDoc = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument(40, 70, 40, 40, Syncfusion.Pdf.PdfPageOrientation.Portrait, Syncfusion.Pdf.PdfCompressionLevel.Best, NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument.ePageSize.A3)
                End Select
            Case Else
                Select Case PaperSize
                    Case ePaperSize.A4
                        'Document mit Header/Footer erzeugen
                        oDoc = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument(40, 40, 40, 40, Syncfusion.Pdf.PdfPageOrientation.Landscape, Syncfusion.Pdf.PdfCompressionLevel.Best, NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument.ePageSize.A4)
                    Case ePaperSize.A3
                        'Document mit Header/Footer erzeugen
                        oDoc = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument(40, 40, 40, 40, Syncfusion.Pdf.PdfPageOrientation.Landscape, Syncfusion.Pdf.PdfCompressionLevel.Best, NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument.ePageSize.A3)
                End Select
        End Select
        With oDoc
            .AddEntwurf = False
            .AddErinnerung = False
            .AddKorrektur = False
            .AddLoeschung = False
            .AddAdressBoxLines = False
            .AddPfalzMarkers = False
        End With
        oFont = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont

        ' Name and number come from two separate DLookup calls on tblGeometrie inside the
        ' application's current transaction. NZ turns a missing value into "", so an unknown GUID
        ' prints "Biberrevier: " with nothing after it.
        ort = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
        nummer = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Nummer", "tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
        ' The number suffix is added only when it is not blank. Example: ort "Bachaue" with nummer
        ' "17" gives "Biberrevier: Bachaue (Revier-Nummer: 17)"; with a blank nummer it gives just
        ' "Biberrevier: Bachaue".
        If nummer.Trim <> "" Then
            oDoc.AddTextAligned("Biberrevier: " & ort & " (Revier-Nummer: " & nummer & ")", oFont.FontBold, oFont.FontColor, 0, 0, NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument.eTextAlignment.Left)
        Else
            oDoc.AddTextAligned("Biberrevier: " & ort, oFont.FontBold, oFont.FontColor, 0, 0, NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument.eTextAlignment.Left)
        End If

        ' The date line is right-aligned at the same 0,0 offset as the left-aligned title. A
        ' DatumType other than these two adds no date line.
        Select Case Biberrevierkarte_DatumType
            Case eBiberrevierkarte_DatumType.AktuelleKarte
                ' An empty result selects the "bisher kein Begang erfasst" wording in place of a
                ' date.
                begang = _App.NetObjects.Functions.GetBiberrevierLetzterBegang(_App, GUID_Ort)
                If begang.Trim <> "" Then
                    oDoc.AddTextAligned("Druckdatum: " & Now.Date.ToString("dd.MM.yyyy") & ", Letzter Begang: " & begang, oFont.FontRegular, oFont.FontColor, 0, 0, NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument.eTextAlignment.Right)
                Else
                    oDoc.AddTextAligned("Druckdatum: " & Now.Date.ToString("dd.MM.yyyy") & ", bisher kein Begang erfasst", oFont.FontRegular, oFont.FontColor, 0, 0, NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument.eTextAlignment.Right)
                End If
            Case eBiberrevierkarte_DatumType.HistorischeKarte
                oDoc.AddTextAligned("Stand: " & Biberrevierkarte_Datum.Value.ToString("dd.MM.yyyy"), oFont.FontRegular, oFont.FontColor, 0, 0, NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument.eTextAlignment.Right)
        End Select

        ' Placement sizes match the pixel sizes chosen in GetImage_Biberrevierkarte at 300 dpi, so
        ' the bitmap is not stretched. Examples: 2008 px / 300 × 2.54 ≈ 17.0 cm for portrait A4,
        ' and 2386 × 1984 px ≈ 20.2 × 16.8 cm for landscape A4. The portrait height comes from
        ' GetMapHeight_Biberrevierkarte, which shrinks as the legend grows.
        Select Case PaperOrientation
            Case ePaperOrientation.Portrait
                Select Case PaperSize
                    Case ePaperSize.A4
                        oDoc.AddImage(oImage, oDoc.cmToPixel(17.0), oDoc.cmToPixel(Me.GetMapHeight_Biberrevierkarte), 0, 0, 10, True)
                    Case ePaperSize.A3
                        oDoc.AddImage(oImage, oDoc.cmToPixel(25.7), oDoc.cmToPixel(Me.GetMapHeight_Biberrevierkarte), 0, 0, 10, True)
                End Select

            Case Else
                Select Case PaperSize
                    Case ePaperSize.A4
                        oDoc.AddImage(oImage, oDoc.cmToPixel(20.2), oDoc.cmToPixel(16.8), 0, 0, 10, True)
                    Case ePaperSize.A3
                        oDoc.AddImage(oImage, oDoc.cmToPixel(32.7), oDoc.cmToPixel(25.5), 0, 0, 10, True)
                End Select
        End Select

        ' The legend is drawn last and uses the same orientation and paper size the page was built
        ' with: under the map in portrait, in a fixed single-column box in landscape.
        DrawLegende_Biberrevierkarte(oDoc)

        Return oDoc
    End Function



    ''' <summary>
    ''' Returns the bounding box of every row whose WKB parses to a geometry, then pads it through
    ''' UpdateRect. Druckbereich rows count only when UseDruckbereich is True. Each bound uses 0 to
    ''' mean "not yet set", so Nothing comes back when no geometry contributes or when any bound
    ''' ends at exactly 0, and the caller then throws its no-extent message.
    ''' </summary>
    Private Function GetExtent_Biberrevierkarte(ByVal oDataTable_Items As DataTable) As DotSpatial.Data.Extent
        'Global
        Dim oGeometry As NetTopologySuite.Geometries.Geometry
        Dim oExt As DotSpatial.Data.Extent
        Dim xMin As Double = 0
        Dim yMin As Double = 0
        Dim xMax As Double = 0
        Dim yMax As Double = 0

        'Bounds für WMS-Config ermitteln
        For Each oRow As DataRow In oDataTable_Items.Rows
            ' Rows with no WKB, or with bytes that BinaryToGeometry cannot turn into a geometry,
            ' are skipped without being reported.
            If oRow.Item("WKB") Is DBNull.Value Then
                Continue For
            Else
                oGeometry = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(oRow.Item("WKB"))
            End If
            If oGeometry Is Nothing Then Continue For
            ' NZ turns a null detail id into 0 before the comparison.
            Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Biberrevierdetail"), 0)
                Case clsEnums.eBiberrevierdetail.Druckbereich
                    If UseDruckbereich = False Then Continue For
            End Select
            ' EnvelopeInternal supplies the bounding rectangle's min and max ordinates. Example:
            ' envelopes x 8.10–8.15 and x 8.12–8.20 give xMin 8.10 and xMax 8.20.
            If oGeometry.Envelope.EnvelopeInternal.MinX < xMin OrElse xMin = 0 Then xMin = oGeometry.Envelope.EnvelopeInternal.MinX
            If oGeometry.Envelope.EnvelopeInternal.MinY < yMin OrElse yMin = 0 Then yMin = oGeometry.Envelope.EnvelopeInternal.MinY
            If oGeometry.Envelope.EnvelopeInternal.MaxX > xMax OrElse xMax = 0 Then xMax = oGeometry.Envelope.EnvelopeInternal.MaxX
            If oGeometry.Envelope.EnvelopeInternal.MaxY > yMax OrElse yMax = 0 Then yMax = oGeometry.Envelope.EnvelopeInternal.MaxY
        Next

        If xMin = 0 OrElse yMin = 0 OrElse xMax = 0 OrElse yMax = 0 Then Return Nothing
        ' Padding is applied here, so both the orientation decision and the background request in
        ' GetImage_Biberrevierkarte use the padded box.
        UpdateRect(xMin, yMin, xMax, yMax)
        oExt = New DotSpatial.Data.Extent(xMin, yMin, xMax, yMax)
        Return oExt
    End Function
    ''' <summary>
    ''' Returns True only when the row's type has its Draw flag set. The eight lodge types follow
    ''' DrawBiberbau, five signs follow DrawOtherElements, and dams follow the line or point flag
    ''' according to geometry type. Gefährdung, Konflikt, Maßnahme and Reviergrenze each follow
    ''' their own flag. Druckbereich is always kept so it can still shape the extent, and every type
    ''' not listed returns False.
    ''' </summary>
    Private Function IsDrawBiberrevierdetail(ByVal oItem As clsEnums.eBiberrevierdetail, ByVal oGeometry As NetTopologySuite.Geometries.Geometry) As Boolean
        Select Case oItem
            Case clsEnums.eBiberrevierdetail.einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_besetzt,
                 clsEnums.eBiberrevierdetail.einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_unbesetzt,
                 clsEnums.eBiberrevierdetail.mit_Reisig_abgedeckter_Erdbau_besetzt,
                 clsEnums.eBiberrevierdetail.mit_Reisig_abgedeckter_Erdbau_unbesetzt,
                 clsEnums.eBiberrevierdetail.frei_im_Wasser_stehende_Burg_besetzt,
                 clsEnums.eBiberrevierdetail.frei_im_Wasser_stehende_Burg_unbesetzt,
                 clsEnums.eBiberrevierdetail.Bau_unbesetzt,
                 clsEnums.eBiberrevierdetail.Bau_besetzt
                If Biberrevierkarte_DrawBiberbau = True Then Return True

            Case clsEnums.eBiberrevierdetail.Fraßplatz_am_Ufer,
                 clsEnums.eBiberrevierdetail.Schnittplatz_gefällter_Gehölze,
                 clsEnums.eBiberrevierdetail.Biberausstieg_Wechsel,
                 clsEnums.eBiberrevierdetail.Markierungsstelle,
                 clsEnums.eBiberrevierdetail.benutzte_Sasse
                If Biberrevierkarte_DrawOtherElements = True Then Return True

            Case clsEnums.eBiberrevierdetail.Biberdamm_Hauptdamm,
                 clsEnums.eBiberrevierdetail.Biberdamm_Nebendamm
                ' A dam row without a geometry is rejected. A dam stored as MultiPoint or as a
                ' polygon matches neither branch and is also dropped.
                If oGeometry Is Nothing Then Return False
                Select Case oGeometry.OgcGeometryType
                    Case NetTopologySuite.Geometries.OgcGeometryType.LineString,
                         NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                        If Biberrevierkarte_DrawBiberdaemme_Linien = True Then Return True

                    Case NetTopologySuite.Geometries.OgcGeometryType.Point
                        If Biberrevierkarte_DrawBiberdaemme_Punkte = True Then Return True
                End Select

            Case clsEnums.eBiberrevierdetail.Gefaehrdungselement
                If Biberrevierkarte_DrawGefaehrdungen = True Then Return True
            Case clsEnums.eBiberrevierdetail.Konfliktelement
                If Biberrevierkarte_DrawKonflikte = True Then Return True
            Case clsEnums.eBiberrevierdetail.Maßnahmeelement
                If Biberrevierkarte_DrawMassnahmen = True Then Return True
            Case clsEnums.eBiberrevierdetail.Reviergrenze
                If Biberrevierkarte_DrawReviergrenze = True Then Return True

            Case clsEnums.eBiberrevierdetail.Druckbereich
                Return True

        End Select
        Return False
    End Function
    Private Function GetImage_Biberrevierkarte(ByVal GUID_Ort As String, ByVal IconSize As Integer) As Image
        'Global
        Dim oDataTable_Items As DataTable = _App.NetObjects.Functions.GetBiberrevierItems(_App, GUID_Ort, Biberrevierkarte_Datum, False, False)
        Dim iMapImage_Width, iMapImage_Height As Integer
        Dim oGeoRefImage As NORNERIO.Standard.GIS.clsGeoRefImage
        Dim oExt As DotSpatial.Data.Extent
        Dim oGeometry As NetTopologySuite.Geometries.Geometry
        Dim xMinWGS84 As Double
        Dim yMinWGS84 As Double
        Dim xMaxWGS84 As Double
        Dim yMaxWGS84 As Double

        ' A Nothing table gets the same message as a table that becomes empty after filtering.
        If oDataTable_Items Is Nothing Then Throw New Exception("Das aktuelle Biberrevier enthält keine darstellbaren Elemente." & vbCrLf & vbCrLf & "Fügen Sie dem Biberrevier mindestens eine Reviergrenze als untergeordnetes Element hinzu.")

        'Prüfen, ob die SubItems (Punkte/Linien) dargestellt werden sollen
        For i As Integer = oDataTable_Items.Rows.Count - 1 To 0 Step -1
            If oDataTable_Items.Rows(i).Item("WKB") Is DBNull.Value Then
                Continue For
            Else
                oGeometry = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(oDataTable_Items.Rows(i).Item("WKB"))
            End If
            If oGeometry Is Nothing Then Continue For

            If IsDrawBiberrevierdetail(oDataTable_Items.Rows(i).Item("ID_Biberrevierdetail"), oGeometry) = False Then
                'Nicht darzustellende Elemente aus der DataTable löschen
                oDataTable_Items.Rows.RemoveAt(i)
            End If
        Next
        ' Checked after filtering, so an Ort whose rows are all switched off by the Draw flags
        ' fails with this same message. Kept rows without a usable geometry still count; in that
        ' case the extent step below raises the error instead.
        If oDataTable_Items.Rows.Count = 0 Then Throw New Exception("Das aktuelle Biberrevier enthält keine darstellbaren Elemente." & vbCrLf & vbCrLf & "Fügen Sie dem Biberrevier mindestens eine Reviergrenze als untergeordnetes Element hinzu.")  'Datatable.Rows.Count = 0, da keine gültigen Geometrien vorhanden sind

        'Bounds für WMS-Config ermitteln
        oExt = GetExtent_Biberrevierkarte(oDataTable_Items)
        If oExt Is Nothing Then Throw New Exception("Es konnte keine räumliche Ausdehnung für den darzustellenden Kartenausschnitt ermittelt werden." & vbCrLf & vbCrLf & "Bitte prüfen Sie, ob das Biberrevier eine Reviergrenze als untergeordnetes Element enthält.")

        ' Projects the padded corners to Web Mercator before comparing width and height, because
        ' degrees of longitude and latitude cover different map lengths. Example near 50° N: 0.1°
        ' of longitude (about 11.1 km) against 0.08° of latitude (about 13.9 km in Web Mercator)
        ' gives Portrait, although the degree span is wider than tall. The result is written to
        ' PaperOrientation and stays there after the call.
        If Me.PaperOrientation = ePaperOrientation.Automatic Then
            xMinWGS84 = oExt.MinX
            yMinWGS84 = oExt.MinY
            xMaxWGS84 = oExt.MaxX
            yMaxWGS84 = oExt.MaxY
            'Extents in ein kartesisches Koordinatensystem projezieren
            _App.NetObjects.Projection.ProjectPoint(xMinWGS84, yMinWGS84, eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator)
            _App.NetObjects.Projection.ProjectPoint(xMaxWGS84, yMaxWGS84, eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator)

            ' Equal width and height give Portrait.
            If (xMaxWGS84 - xMinWGS84) > (yMaxWGS84 - yMinWGS84) Then
                Me.PaperOrientation = ePaperOrientation.Landscape
            Else
                Me.PaperOrientation = ePaperOrientation.Portrait
            End If
        End If

        'Auf Grund der Papiergröße und der Ausrichtung die Größe des Bildes bestimmen
        Select Case PaperOrientation
            Case ePaperOrientation.Portrait
                Select Case PaperSize
                    Case ePaperSize.A3
                        iMapImage_Width = 3035
                        iMapImage_Height = ((Me.GetMapHeight_Biberrevierkarte / 2.54) * 300)
                    Case ePaperSize.A4
                        iMapImage_Width = 2008
                        iMapImage_Height = ((Me.GetMapHeight_Biberrevierkarte / 2.54) * 300)
                End Select
            Case Else
                Select Case PaperSize
                    Case ePaperSize.A3
                        iMapImage_Width = 3862
                        iMapImage_Height = 3012
                    Case ePaperSize.A4
                        iMapImage_Width = 2386
                        iMapImage_Height = 1984
                End Select
        End Select

        'GeoRefMapImage erzeugen
        oGeoRefImage = GetGeoRefImage(oExt, iMapImage_Width, iMapImage_Height)
        ' Nothing means the background could not be built, and GetGeoRefImage has already counted
        ' it in FehlendeKacheln. An image that comes back invalid also returns Nothing, but
        ' without being counted.
        If oGeoRefImage Is Nothing Then Return Nothing
        If oGeoRefImage.IsValid = False Then Return Nothing

        'Elemente anderer Reviere im Kartenausschnitt laden
        If Biberrevierkarte_DrawItemsOtherReviere = True Then
            'Prüfen, ob die SubItems (Punkte/Linien) dargestellt werden sollen
            oDataTable_Items = _App.NetObjects.Functions.GetBiberrevierItems(_App, oExt, Biberrevierkarte_Datum, False, False)
            For i As Integer = oDataTable_Items.Rows.Count - 1 To 0 Step -1
                If oDataTable_Items.Rows(i).Item("WKB") Is DBNull.Value Then
                    Continue For
                Else
                    oGeometry = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(oDataTable_Items.Rows(i).Item("WKB"))
                End If
                If oGeometry Is Nothing Then Continue For

                If IsDrawBiberrevierdetail(oDataTable_Items.Rows(i).Item("ID_Biberrevierdetail"), oGeometry) = False Then
                    'Nicht darzustellende Elemente aus der DataTable löschen
                    oDataTable_Items.Rows.RemoveAt(i)
                End If
            Next
        End If

        'Items eintragen
        GetImage_Biberrevierkarte_Add_Items(oDataTable_Items, oGeoRefImage, IconSize, False, False, True, False, False, NetTopologySuite.Geometries.OgcGeometryType.Polygon)
        GetImage_Biberrevierkarte_Add_Items(oDataTable_Items, oGeoRefImage, IconSize, False, True, False, False, False, NetTopologySuite.Geometries.OgcGeometryType.Polygon)
        GetImage_Biberrevierkarte_Add_Items(oDataTable_Items, oGeoRefImage, IconSize, True, False, False, False, False, NetTopologySuite.Geometries.OgcGeometryType.Polygon)
        GetImage_Biberrevierkarte_Add_Items(oDataTable_Items, oGeoRefImage, IconSize, False, False, False, True, False, NetTopologySuite.Geometries.OgcGeometryType.Polygon)
        GetImage_Biberrevierkarte_Add_Items(oDataTable_Items, oGeoRefImage, IconSize, False, False, True, False, False, NetTopologySuite.Geometries.OgcGeometryType.LineString)
        GetImage_Biberrevierkarte_Add_Items(oDataTable_Items, oGeoRefImage, IconSize, False, True, False, False, False, NetTopologySuite.Geometries.OgcGeometryType.LineString)
        GetImage_Biberrevierkarte_Add_Items(oDataTable_Items, oGeoRefImage, IconSize, True, False, False, False, False, NetTopologySuite.Geometries.OgcGeometryType.LineString)
        GetImage_Biberrevierkarte_Add_Items(oDataTable_Items, oGeoRefImage, IconSize, False, False, False, True, False, NetTopologySuite.Geometries.OgcGeometryType.LineString)
        GetImage_Biberrevierkarte_Add_Items(oDataTable_Items, oGeoRefImage, IconSize, False, False, False, False, True, NetTopologySuite.Geometries.OgcGeometryType.LineString)
        GetImage_Biberrevierkarte_Add_Items(oDataTable_Items, oGeoRefImage, IconSize, False, False, True, False, False, NetTopologySuite.Geometries.OgcGeometryType.Point)
        GetImage_Biberrevierkarte_Add_Items(oDataTable_Items, oGeoRefImage, IconSize, False, True, False, False, False, NetTopologySuite.Geometries.OgcGeometryType.Point)
        GetImage_Biberrevierkarte_Add_Items(oDataTable_Items, oGeoRefImage, IconSize, True, False, False, False, False, NetTopologySuite.Geometries.OgcGeometryType.Point)
        GetImage_Biberrevierkarte_Add_Items(oDataTable_Items, oGeoRefImage, IconSize, False, False, False, False, True, NetTopologySuite.Geometries.OgcGeometryType.Point)

        'Massstab hinzufügen
        If UseMassstabsleiste = True Then
            ' The bar is placed 10 px in from the bitmap's bottom-right corner; a Nothing bar is
            ' skipped.
            Dim oScaleImage As Image = oGeoRefImage.GetScaleBar(750, True, 14)
            If oScaleImage IsNot Nothing Then
                oGeoRefImage.DrawImage(oScaleImage, oGeoRefImage.Width - oScaleImage.Width - 10, oGeoRefImage.Height - oScaleImage.Height - 10, oScaleImage.Width, oScaleImage.Height)
            End If
        End If
        'Copyright hinzufügen

        If oGeoRefImage.Copyright.Trim <> "" Then
            oGeoRefImage.DrawStringWithBorder(oGeoRefImage.Copyright.Trim, 10, oGeoRefImage.Height - 10, New Font("Verdana", 18, FontStyle.Bold), Color.FromArgb(0, 0, 128), Color.White, 2, StringAlignment.Near, StringAlignment.Far, 0)
        End If

        'Rahmen zeichnen
        oGeoRefImage.DrawRahmen()

        'Bild erzeugen
        Return oGeoRefImage.Image

    End Function
    ''' <summary>
    ''' Draws the rows of one geometry family (Point includes MultiPoint, LineString includes
    ''' MultiLineString, Polygon includes MultiPolygon) whose detail group is enabled by the flags.
    ''' Four flags cover Reviergrenze, Gefährdung, Konflikt and Maßnahme; AddOtherItems covers every
    ''' other detail type. Geometries are drawn as EPSG:4326, icons at iconSize, lines at width 8,
    ''' and coloured points at width 15.
    ''' </summary>
    Private Sub GetImage_Biberrevierkarte_Add_Items(ByVal oDataTable As DataTable, ByRef oGeoRefImage As NORNERIO.Standard.GIS.clsGeoRefImage, iconSize As Integer, ByVal AddGefaehrdung As Boolean, ByVal AddKonflikt As Boolean, ByVal AddMassnamhe As Boolean, ByVal AddReviergrenze As Boolean, ByVal AddOtherItems As Boolean, GeometrieTyp As NetTopologySuite.Geometries.OgcGeometryType)
        'Global
        Dim oGeometry As NetTopologySuite.Geometries.Geometry
        Dim oIcon As Image
        Dim oColor As Color

        For Each oRow As DataRow In oDataTable.Rows
            If oRow.Item("WKB") Is DBNull.Value Then
                Continue For
            Else
                oGeometry = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(oRow.Item("WKB"))
            End If
            If oGeometry Is Nothing Then Continue For

            'Filter Geometrietyp
            Select Case GeometrieTyp
                Case NetTopologySuite.Geometries.OgcGeometryType.Point
                    If Not (oGeometry.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.Point OrElse oGeometry.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.MultiPoint) Then Continue For
                Case NetTopologySuite.Geometries.OgcGeometryType.LineString
                    If Not (oGeometry.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.LineString OrElse oGeometry.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.MultiLineString) Then Continue For
                Case NetTopologySuite.Geometries.OgcGeometryType.Polygon
                    If Not (oGeometry.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.Polygon OrElse oGeometry.OgcGeometryType = NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon) Then Continue For
            End Select
            'Filter Biberrevierdetail
            Select Case oRow.Item("ID_Biberrevierdetail")
                Case clsEnums.eBiberrevierdetail.Reviergrenze
                    If AddReviergrenze = False Then Continue For
                Case clsEnums.eBiberrevierdetail.Gefaehrdungselement
                    If AddGefaehrdung = False Then Continue For
                Case clsEnums.eBiberrevierdetail.Konfliktelement
                    If AddKonflikt = False Then Continue For
                Case clsEnums.eBiberrevierdetail.Maßnahmeelement
                    If AddMassnamhe = False Then Continue For
                Case Else
                    If AddOtherItems = False Then Continue For
            End Select

            'Icon laden
            Select Case oRow.Item("ID_Biberrevierdetail")
                Case clsEnums.eBiberrevierdetail.Biberdamm_Hauptdamm
                    Select Case oGeometry.OgcGeometryType
                        Case NetTopologySuite.Geometries.OgcGeometryType.LineString,
                             NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                            Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Green, 8, Nothing, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                        Case NetTopologySuite.Geometries.OgcGeometryType.Point
                            oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_539)
                            Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    End Select
                Case clsEnums.eBiberrevierdetail.Biberdamm_Nebendamm
                    Select Case oGeometry.OgcGeometryType
                        Case NetTopologySuite.Geometries.OgcGeometryType.LineString,
                            NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                            Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Green, 8, Nothing, Drawing2D.DashStyle.Dash, Nothing, Nothing)
                        Case NetTopologySuite.Geometries.OgcGeometryType.Point
                            oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_539)
                            Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    End Select

                Case clsEnums.eBiberrevierdetail.Gefaehrdungselement
                    ' The same RGB triplets appear in the legend squares in
                    ' DrawLegende_Biberrevierkarte; map and legend colours only match if both
                    ' places are edited together.
                    oColor = Color.FromArgb(255, 180, 0)
                    Select Case oGeometry.OgcGeometryType
                        Case NetTopologySuite.Geometries.OgcGeometryType.Polygon,
                             NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                            Call oGeoRefImage.DrawGeometry(oGeometry, 4326, oColor, 8, Nothing, Drawing2D.DashStyle.Solid, Color.FromArgb(130, oColor.R, oColor.G, oColor.B), Nothing)
                        Case NetTopologySuite.Geometries.OgcGeometryType.LineString,
                             NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                            Call oGeoRefImage.DrawGeometry(oGeometry, 4326, oColor, 8, Nothing, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                        Case NetTopologySuite.Geometries.OgcGeometryType.Point
                            Call oGeoRefImage.DrawGeometry(oGeometry, 4326, oColor, 15, Nothing, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    End Select

                Case clsEnums.eBiberrevierdetail.Konfliktelement
                    oColor = Color.FromArgb(255, 120, 0)
                    Select Case oGeometry.OgcGeometryType
                        Case NetTopologySuite.Geometries.OgcGeometryType.Polygon,
                             NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                            Call oGeoRefImage.DrawGeometry(oGeometry, 4326, oColor, 8, Nothing, Drawing2D.DashStyle.Solid, Color.FromArgb(130, oColor.R, oColor.G, oColor.B), Nothing)
                        Case NetTopologySuite.Geometries.OgcGeometryType.LineString,
                             NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                            Call oGeoRefImage.DrawGeometry(oGeometry, 4326, oColor, 8, Nothing, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                        Case NetTopologySuite.Geometries.OgcGeometryType.Point
                            Call oGeoRefImage.DrawGeometry(oGeometry, 4326, oColor, 15, Nothing, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    End Select

                Case clsEnums.eBiberrevierdetail.Maßnahmeelement
                    oColor = Color.FromArgb(0, 100, 255)
                    Select Case oGeometry.OgcGeometryType
                        Case NetTopologySuite.Geometries.OgcGeometryType.Polygon,
                             NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                            Call oGeoRefImage.DrawGeometry(oGeometry, 4326, oColor, 8, Nothing, Drawing2D.DashStyle.Solid, Color.FromArgb(130, oColor.R, oColor.G, oColor.B), Nothing)
                        Case NetTopologySuite.Geometries.OgcGeometryType.LineString,
                             NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                            Call oGeoRefImage.DrawGeometry(oGeometry, 4326, oColor, 8, Nothing, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                        Case NetTopologySuite.Geometries.OgcGeometryType.Point
                            Call oGeoRefImage.DrawGeometry(oGeometry, 4326, oColor, 15, Nothing, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    End Select

                ' Reviergrenze is drawn red at width 8 whatever its geometry type.
                Case clsEnums.eBiberrevierdetail.Reviergrenze
                    Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Red, 8, Nothing, Drawing2D.DashStyle.Solid, Nothing, Nothing)

                Case clsEnums.eBiberrevierdetail.Biberausstieg_Wechsel
                    Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.LightGreen, 8, Nothing, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                Case clsEnums.eBiberrevierdetail.benutzte_Sasse
                    oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_528)
                    Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)


                ' With DrawSimpleBiberbau, the occupied variants use Icons32_556 and the
                ' unoccupied ones Icons32_555. These are the same icons as Bau_besetzt and
                ' Bau_unbesetzt, which matches the two legend rows shown in simple mode.
                Case clsEnums.eBiberrevierdetail.einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_besetzt
                    If Biberrevierkarte_DrawSimpleBiberbau = True Then
                        oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_556)
                        Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    Else
                        oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_534)
                        Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    End If
                Case clsEnums.eBiberrevierdetail.einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_unbesetzt
                    If Biberrevierkarte_DrawSimpleBiberbau = True Then
                        oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_555)
                        Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    Else
                        oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_533)
                        Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    End If
                ' Rows reaching this case have already passed IsDrawBiberrevierdetail, which
                ' applies the same DrawOtherElements flag.
                Case clsEnums.eBiberrevierdetail.Fraßplatz_am_Ufer
                    If Biberrevierkarte_DrawOtherElements = True Then
                        oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_535)
                        Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    End If
                Case clsEnums.eBiberrevierdetail.frei_im_Wasser_stehende_Burg_besetzt
                    If Biberrevierkarte_DrawSimpleBiberbau = True Then
                        oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_556)
                        Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    Else
                        oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_530)
                        Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    End If

                Case clsEnums.eBiberrevierdetail.frei_im_Wasser_stehende_Burg_unbesetzt
                    If Biberrevierkarte_DrawSimpleBiberbau = True Then
                        oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_555)
                        Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    Else
                        oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_529)
                        Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    End If

                Case clsEnums.eBiberrevierdetail.Markierungsstelle
                    oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_537)
                    Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)

                Case clsEnums.eBiberrevierdetail.mit_Reisig_abgedeckter_Erdbau_besetzt
                    If Biberrevierkarte_DrawSimpleBiberbau = True Then
                        oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_556)
                        Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    Else
                        oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_532)
                        Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    End If

                Case clsEnums.eBiberrevierdetail.mit_Reisig_abgedeckter_Erdbau_unbesetzt
                    If Biberrevierkarte_DrawSimpleBiberbau = True Then
                        oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_555)
                        Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    Else
                        oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_531)
                        Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
                    End If

                Case clsEnums.eBiberrevierdetail.Schnittplatz_gefällter_Gehölze
                    oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_536)
                    Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)

                Case clsEnums.eBiberrevierdetail.Bau_besetzt
                    oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_556)
                    Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)

                Case clsEnums.eBiberrevierdetail.Bau_unbesetzt
                    oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_555)
                    Call oGeoRefImage.DrawGeometry(oGeometry, 4326, Color.Transparent, iconSize, oIcon, Drawing2D.DashStyle.Solid, Nothing, Nothing)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Draws a framed "Legende" box, then one entry per enabled symbol, using the same flags that
    ''' GetCountLegendeItems_Biberrevierkarte counts. In portrait the box sits under the map and
    ''' entries fill columns of iItemsProSpalte rows spaced iHorDiff apart. In landscape a fixed box
    ''' at x 220 (A4) or 344 (A3) holds a single column. Each entry moves down 5 units; its symbol
    ''' is drawn 4×4 with the label 5 units to the right.
    ''' </summary>
    Private Sub DrawLegende_Biberrevierkarte(ByRef oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument)
        Dim oFont As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont = Nothing
        Dim oIcon As Image = Nothing
        Dim oPen As Drawing.Pen = Nothing
        ' iLeftColumnItems is the row index inside the current column and iLeftColumn the column
        ' index; with iHorDiff they give each entry's position.
        Dim iLeftColumnItems As Integer = 0
        Dim iLeftColumn As Integer = 0
        Dim iTop As Integer = 0
        Dim iLeft As Integer = 0
        Dim iItemsProSpalte As Integer = 0
        Dim iHorDiff As Integer = 0

        oFont = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont

        ' Portrait A4 with Reviergrenze and full Biberbau has 9 entries, so 5 rows per column,
        ' legend height 1.2 + 0.5 × 5 = 3.7 and map height 25.5 − 3.7 = 21.8. That gives iTop = 27
        ' + 218 + 2 = 247 and a box 37 − 3 = 34 high, ending at 281. Rows start at 255, and the
        ' fifth ends at 255 + 4 × 5 + 4 = 279, inside the box.
        Select Case PaperOrientation
            Case ePaperOrientation.Portrait
                Select Case PaperSize
                    Case ePaperSize.A3
                        iTop = 27 + Me.GetMapHeight_Biberrevierkarte * 10 + 2
                        iLeft = 25
                        oDoc.DrawRect(iLeft, iTop, 257, Me.GetLegendeHeight_Biberrevierkarte * 10 - 3, Color.Black, 0.1F, Color.White)
                        oDoc.DrawText("Legende", oFont.FontBold, oFont.FontColor, iLeft + 2, iTop + 1, Nothing)
                        iLeft = iLeft + 2
                        iTop = iTop + 8
                        ' A3 fits four columns 64 apart in a box 257 wide; A4 fits two columns 90
                        ' apart in a box 170 wide.
                        iHorDiff = 64
                    Case ePaperSize.A4
                        iTop = 27 + Me.GetMapHeight_Biberrevierkarte * 10 + 2
                        iLeft = 25
                        oDoc.DrawRect(iLeft, iTop, 170, Me.GetLegendeHeight_Biberrevierkarte * 10 - 3, Color.Black, 0.1F, Color.White)
                        oDoc.DrawText("Legende", oFont.FontBold, oFont.FontColor, iLeft + 2, iTop + 1, Nothing)
                        iLeft = iLeft + 2
                        iTop = iTop + 8
                        iHorDiff = 90
                End Select
                ' Portrait needs the rows-per-column count to wrap entries. In landscape it stays
                ' 0 and the wrap check is never made, so all entries stack in one column.
                iItemsProSpalte = Me.GetCountLegendeItemsProSpalte_Biberrevierkarte

            Case Else
                Select Case PaperSize
                    Case ePaperSize.A3
                        oDoc.DrawRect(344, 27, 62, 255, Color.Black, 0.1F, Color.White)
                        oDoc.DrawText("Legende", oFont.FontBold, oFont.FontColor, 344 + 2, 27 + 2, Nothing)
                        iLeft = 344 + 2
                        iTop = 27 + 10
                    Case ePaperSize.A4
                        oDoc.DrawRect(220, 27, 62, 168, Color.Black, 0.1F, Color.White)
                        oDoc.DrawText("Legende", oFont.FontBold, oFont.FontColor, 220 + 2, 27 + 2, Nothing)
                        iLeft = 220 + 2
                        iTop = 27 + 10
                End Select

        End Select

        ' Line-type symbols are drawn on a white 24×24 bitmap as a zigzag with a width-3 pen, then
        ' scaled into the 4×4 slot. Only pen colour and dash style tell boundary, dams and exits
        ' apart.
        If Biberrevierkarte_DrawReviergrenze = True Then
            '#############################
            '** Reviergrenze-Legendeneintrag hinzufügen
            '#############################
            'Zeichenstift erzeugen
            oPen = New Drawing.Pen(Drawing.Color.Red, 3)
            oPen.DashStyle = Drawing.Drawing2D.DashStyle.Solid
            'Symbol Grafik erzeugen 24x24
            oIcon = New Drawing.Bitmap(24, 24)
            'Grafik invalidieren
            Using oGDI As Graphics = Graphics.FromImage(oIcon)
                oGDI.Clear(Color.White)
                oGDI.DrawLine(oPen, New Point(2, 20), New Point(7, 5))
                oGDI.DrawLine(oPen, New Point(7, 5), New Point(15, 20))
                oGDI.DrawLine(oPen, New Point(15, 20), New Point(22, 5))
            End Using

            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("Reviergrenze", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            ' Each entry ends with this advance: move down one row, and in portrait start a new
            ' column once the current one holds iItemsProSpalte entries. Example with 5 per column
            ' on A4: the sixth entry goes to column 1, row 0, at x iLeft + 90.
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If

        End If

        ' Line dams add two entries, a solid main dam and a dashed side dam, which matches the +2
        ' in the count.
        If Biberrevierkarte_DrawBiberdaemme_Linien = True Then
            '#############################
            '** Biberdamm(Haupt)-Legendeneintrag hinzufügen
            '#############################
            'Zeichenstift erzeugen
            oPen = New Drawing.Pen(Drawing.Color.Green, 3)
            oPen.DashStyle = Drawing.Drawing2D.DashStyle.Solid
            'Symbol Grafik erzeugen 24x24
            oIcon = New Drawing.Bitmap(24, 24)
            'Grafik invalidieren
            Using oGDI As Graphics = Graphics.FromImage(oIcon)
                oGDI.Clear(Color.White)
                oGDI.DrawLine(oPen, New Point(2, 20), New Point(7, 5))
                oGDI.DrawLine(oPen, New Point(7, 5), New Point(15, 20))
                oGDI.DrawLine(oPen, New Point(15, 20), New Point(22, 5))
            End Using

            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("Biberdamm (Hauptdamm)", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If

            '#############################
            '** Biberdamm(Neben)-Legendeneintrag hinzufügen
            '#############################

            'Zeichenstift erzeugen
            oPen = New Drawing.Pen(Drawing.Color.Green, 3)
            oPen.DashStyle = Drawing.Drawing2D.DashStyle.Dash
            'Symbol Grafik erzeugen 24x24
            oIcon = New Drawing.Bitmap(24, 24)
            'Grafik invalidieren
            Using oGDI As Graphics = Graphics.FromImage(oIcon)
                oGDI.Clear(Color.White)
                oGDI.DrawLine(oPen, New Point(2, 20), New Point(7, 5))
                oGDI.DrawLine(oPen, New Point(7, 5), New Point(15, 20))
                oGDI.DrawLine(oPen, New Point(15, 20), New Point(22, 5))
            End Using
            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("Biberdamm (Nebendamm)", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If
        End If

        ' Biberausstieg is the first of the five DrawOtherElements entries; the other four come
        ' after the Biberbau block. The order differs from the flag grouping, but the total of 5
        ' still matches the count.
        If Biberrevierkarte_DrawOtherElements = True Then
            '#############################
            '** Biberausstieg/Wechsel-Legendeneintrag hinzufügen
            '#############################

            'Zeichenstift erzeugen
            oPen = New Drawing.Pen(Drawing.Color.LightGreen, 3)
            oPen.DashStyle = Drawing.Drawing2D.DashStyle.Solid
            'Symbol Grafik erzeugen 24x24
            oIcon = New Drawing.Bitmap(24, 24)
            'Grafik invalidieren
            Using oGDI As Graphics = Graphics.FromImage(oIcon)
                oGDI.Clear(Color.White)
                oGDI.DrawLine(oPen, New Point(2, 20), New Point(7, 5))
                oGDI.DrawLine(oPen, New Point(7, 5), New Point(15, 20))
                oGDI.DrawLine(oPen, New Point(15, 20), New Point(22, 5))
            End Using
            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("Biberausstieg", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If

        End If

        ' Adds two entries always, plus six more unless DrawSimpleBiberbau is set, so 8 or 2 as
        ' counted. Each icon is the one GetImage_Biberrevierkarte_Add_Items uses for the same
        ' type.
        If Biberrevierkarte_DrawBiberbau = True Then

            '#############################
            '** Bau-besetzt-Legendeneintrag hinzufügen
            '#############################
            oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_556)

            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("Bau (besetzt)", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If

            '#############################
            '** Bau-unbesetzt-Legendeneintrag hinzufügen
            '#############################
            oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_555)

            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("Bau (unbesetzt)", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If

            If Biberrevierkarte_DrawSimpleBiberbau = False Then
                '#############################
                '** frei-im-Wasser-stehende-Burg-besetzt-Legendeneintrag hinzufügen
                '#############################
                oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_530)

                oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
                oDoc.DrawText("frei im Wasser stehende Burg (besetzt)", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
                iLeftColumnItems = iLeftColumnItems + 1
                If PaperOrientation = ePaperOrientation.Portrait Then
                    If iLeftColumnItems >= iItemsProSpalte Then
                        iLeftColumn = iLeftColumn + 1
                        iLeftColumnItems = 0
                    End If
                End If
            End If

            If Biberrevierkarte_DrawSimpleBiberbau = False Then
                '#############################
                '** frei-im-Wasser-stehende-Burg-unbesetzt-Legendeneintrag hinzufügen
                '#############################
                oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_529)

                oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
                oDoc.DrawText("frei im Wasser stehende Burg (unbesetzt)", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
                iLeftColumnItems = iLeftColumnItems + 1
                If PaperOrientation = ePaperOrientation.Portrait Then
                    If iLeftColumnItems >= iItemsProSpalte Then
                        iLeftColumn = iLeftColumn + 1
                        iLeftColumnItems = 0
                    End If
                End If
            End If

            If Biberrevierkarte_DrawSimpleBiberbau = False Then
                '#############################
                '** Bau-mit-Reisig-abgedeckter-Erdbau-besetzt-Legendeneintrag hinzufügen
                '#############################
                oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_532)

                oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
                oDoc.DrawText("mit Reisig abgedeckter Erdbau (besetzt)", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
                iLeftColumnItems = iLeftColumnItems + 1
                If PaperOrientation = ePaperOrientation.Portrait Then
                    If iLeftColumnItems >= iItemsProSpalte Then
                        iLeftColumn = iLeftColumn + 1
                        iLeftColumnItems = 0
                    End If
                End If
            End If

            If Biberrevierkarte_DrawSimpleBiberbau = False Then
                '#############################
                '** Bau-mit-Reisig-abgedeckter-Erdbau-unbesetzt-Legendeneintrag hinzufügen
                '#############################
                oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_531)

                oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
                oDoc.DrawText("mit Reisig abgedeckter Erdbau (unbesetzt)", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
                iLeftColumnItems = iLeftColumnItems + 1
                If PaperOrientation = ePaperOrientation.Portrait Then
                    If iLeftColumnItems >= iItemsProSpalte Then
                        iLeftColumn = iLeftColumn + 1
                        iLeftColumnItems = 0
                    End If
                End If
            End If


            '#############################
            '** einfache-Erdröhre/Erdbau-ohne-Reisigabdeckung-besetzt-Legendeneintrag hinzufügen
            '#############################
            If Biberrevierkarte_DrawSimpleBiberbau = False Then
                oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_534)

                oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
                oDoc.DrawText("einfache Erdröhre oder Erdbau (besetzt)", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
                iLeftColumnItems = iLeftColumnItems + 1
                If PaperOrientation = ePaperOrientation.Portrait Then
                    If iLeftColumnItems >= iItemsProSpalte Then
                        iLeftColumn = iLeftColumn + 1
                        iLeftColumnItems = 0
                    End If
                End If
            End If

            If Biberrevierkarte_DrawSimpleBiberbau = False Then
                '#############################
                '** einfache-Erdröhre/Erdbau-ohne-Reisigabdeckung-unbesetzt-Legendeneintrag hinzufügen
                '#############################
                oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_533)

                oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
                oDoc.DrawText("einfache Erdröhre oder Erdbau (unbesetzt)", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
                iLeftColumnItems = iLeftColumnItems + 1
                If PaperOrientation = ePaperOrientation.Portrait Then
                    If iLeftColumnItems >= iItemsProSpalte Then
                        iLeftColumn = iLeftColumn + 1
                        iLeftColumnItems = 0
                    End If
                End If
            End If

        End If

        ' The remaining four DrawOtherElements entries, with the same icons as on the map.
        If Biberrevierkarte_DrawOtherElements = True Then

            '#############################
            '** benutzte-Sasse-Legendeneintrag hinzufügen
            '#############################
            oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_528)

            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("benutzte Sasse", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If

            '#############################
            '** Schnittplatz-gefällte-Hölzer-Legendeneintrag hinzufügen
            '#############################
            oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_536)

            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("Schnittplatz gefällter Gehölze", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If

            '#############################
            '** Markierungsstelle-Legendeneintrag hinzufügen
            '#############################
            oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_537)

            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("Markierungsstelle (Mst)", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If

            '#############################
            '** Fraßplatz-am-Ufer-Legendeneintrag hinzufügen
            '#############################
            oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_535)

            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("Fraßplatz am Ufer", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If

        End If

        ' Point dams use Icons32_539, the icon drawn for them on the map.
        If Biberrevierkarte_DrawBiberdaemme_Punkte = True Then
            '#############################
            '** Biberdamm-Punktobjekt-Legendeneintrag hinzufügen
            '#############################
            oIcon = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Icons32_539)

            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("Biberdamm (Punktobjekt)", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If
        End If

        ' Area types get a square filled with their RGB colour at alpha 130 and outlined in the
        ' solid colour, the same colours as their map polygons. The Konflikt and Maßnahme entries
        ' below repeat this with their own colours.
        If Biberrevierkarte_DrawGefaehrdungen = True Then
            '#############################
            '** Gefährdung-Legendeneintrag hinzufügen
            '#############################
            'Symbol Grafik erzeugen 24x24
            Dim oPunkte As New System.Collections.Generic.List(Of Drawing.Point)
            oIcon = New Drawing.Bitmap(24, 24)

            oPunkte.Add(New Point(4, 3))
            oPunkte.Add(New Point(4, 18))
            oPunkte.Add(New Point(19, 18))
            oPunkte.Add(New Point(19, 3))

            'Grafik invalidieren
            Using oGDI As Graphics = Graphics.FromImage(oIcon)
                oGDI.Clear(Color.White)
                oGDI.FillPolygon(New SolidBrush(Color.FromArgb(130, 255, 180, 0)), oPunkte.ToArray())
                oGDI.DrawPolygon(New Drawing.Pen(Color.FromArgb(255, 180, 0), 3), oPunkte.ToArray())
            End Using

            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("Gefährdungen", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If
        End If

        If Biberrevierkarte_DrawKonflikte = True Then
            '#############################
            '** Konflikt-Legendeneintrag hinzufügen
            '#############################

            Dim oPunkte As New System.Collections.Generic.List(Of Drawing.Point)
            oIcon = New Drawing.Bitmap(24, 24)

            oPunkte.Add(New Point(4, 3))
            oPunkte.Add(New Point(4, 18))
            oPunkte.Add(New Point(19, 18))
            oPunkte.Add(New Point(19, 3))

            'Grafik invalidieren
            Using oGDI As Graphics = Graphics.FromImage(oIcon)
                oGDI.Clear(Color.White)
                oGDI.FillPolygon(New SolidBrush(Color.FromArgb(130, 255, 120, 0)), oPunkte.ToArray())
                oGDI.DrawPolygon(New Drawing.Pen(Color.FromArgb(255, 120, 0), 3), oPunkte.ToArray())
            End Using

            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("Konflikte", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If

        End If

        If Biberrevierkarte_DrawMassnahmen = True Then
            '#############################
            '** Maßnahme-Legendeneintrag hinzufügen
            '#############################

            Dim oPunkte As New System.Collections.Generic.List(Of Drawing.Point)
            oIcon = New Drawing.Bitmap(24, 24)

            oPunkte.Add(New Point(4, 3))
            oPunkte.Add(New Point(4, 18))
            oPunkte.Add(New Point(19, 18))
            oPunkte.Add(New Point(19, 3))

            'Grafik invalidieren
            Using oGDI As Graphics = Graphics.FromImage(oIcon)
                oGDI.Clear(Color.White)
                oGDI.FillPolygon(New SolidBrush(Color.FromArgb(130, 0, 100, 255)), oPunkte.ToArray())
                oGDI.DrawPolygon(New Drawing.Pen(Color.FromArgb(0, 100, 255), 3), oPunkte.ToArray())
            End Using

            oDoc.DrawImage(oIcon, iLeft + iLeftColumn * iHorDiff, iTop + iLeftColumnItems * 5, 4, 4)
            oDoc.DrawText("Maßnahmen", oFont.GetFont(8, False, False, False), oFont.FontColor, iLeft + 5 + iLeftColumn * iHorDiff, iTop + 0 + iLeftColumnItems * 5, Nothing)
            iLeftColumnItems = iLeftColumnItems + 1
            If PaperOrientation = ePaperOrientation.Portrait Then
                If iLeftColumnItems >= iItemsProSpalte Then
                    iLeftColumn = iLeftColumn + 1
                    iLeftColumnItems = 0
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Map height in cm: the usable page height (37.8 on A3, 25.5 otherwise) minus the legend
    ''' height, so more legend rows make the portrait map shorter. It sets the portrait bitmap
    ''' height at 300 dpi, the portrait AddImage height and the legend's top. Landscape layouts use
    ''' fixed sizes and do not call it.
    ''' </summary>
    Private Function GetMapHeight_Biberrevierkarte() As Double
        'Global
        Select Case PaperSize
            Case ePaperSize.A3
                Return 37.8 - Me.GetLegendeHeight_Biberrevierkarte
            Case Else
                Return 25.5 - Me.GetLegendeHeight_Biberrevierkarte
        End Select
    End Function
    ''' <summary>
    ''' Legend height in cm: 1.2 for the title band plus 0.5 per row of the fullest column. Example:
    ''' 5 rows give 3.7 cm, and 0 rows give 1.2 cm.
    ''' </summary>
    Private Function GetLegendeHeight_Biberrevierkarte() As Double
        'Global
        Dim x As Double = 1.2 + 0.5 * Me.GetCountLegendeItemsProSpalte_Biberrevierkarte
        Return x
    End Function
    ''' <summary>
    ''' Counts legend entries the same way DrawLegende_Biberrevierkarte draws them: Reviergrenze 1,
    ''' line dams 2, point dams 1, Biberbau 2 or 8, other elements 5, each area type 1. Example:
    ''' every flag on and not simple gives 1 + 2 + 1 + 8 + 5 + 1 + 1 + 1 = 20.
    ''' </summary>
    Private Function GetCountLegendeItems_Biberrevierkarte() As Integer
        'Global
        Dim hCount As Integer = 0
        If Biberrevierkarte_DrawReviergrenze = True Then hCount = hCount + 1

        If Biberrevierkarte_DrawBiberdaemme_Linien = True Then hCount = hCount + 2
        If Biberrevierkarte_DrawBiberdaemme_Punkte = True Then hCount = hCount + 1

        If Biberrevierkarte_DrawBiberbau = True Then
            If Biberrevierkarte_DrawSimpleBiberbau = True Then
                hCount = hCount + 2
            Else
                hCount = hCount + 8
            End If
        End If

        If Biberrevierkarte_DrawOtherElements = True Then
            hCount = hCount + 2 + 3
        End If

        If Biberrevierkarte_DrawGefaehrdungen = True Then
            hCount = hCount + 1
        End If

        If Biberrevierkarte_DrawKonflikte = True Then
            hCount = hCount + 1
        End If

        If Biberrevierkarte_DrawMassnahmen = True Then
            hCount = hCount + 1
        End If
        Return hCount

    End Function
    ''' <summary>
    ''' Rows per column = ceiling(count / columns), with 2 columns on A4 and 4 on A3. Example: 9
    ''' entries give 5 rows on A4 (4.5 rounded up) and 3 on A3 (2.25 rounded up); 20 entries give 10
    ''' and 5. Only the portrait layout depends on this value.
    ''' </summary>
    Private Function GetCountLegendeItemsProSpalte_Biberrevierkarte() As Integer
        'Global
        Dim hCount As Integer = 0
        Dim x As Integer = GetCountLegendeItems_Biberrevierkarte()
        Dim y As Integer = 0
        Select Case PaperSize
            Case ePaperSize.A4 : y = 2
            Case ePaperSize.A3 : y = 4
        End Select
        ' The exact-division test acts as a ceiling: 8 / 2 = 4 stays 4, while 9 / 2 = 4.5 becomes
        ' 4 + 1 = 5. Zero entries give 0 rows.
        If x / y = Math.Floor(x / y) Then
            hCount = x / y
        Else
            hCount = Math.Floor(x / y) + 1
        End If

        Return hCount
    End Function

    ''' <summary>
    ''' Renders the monitoring-area map at a given pixel size. The extent comes from the Ort
    ''' geometry plus the children flagged for the current FFH period, and the background from
    ''' GetGeoRefImage. Yellow geometries with shortened labels on point children are drawn over it,
    ''' then a white header box with header text, species, Ort name and scale bar, and the footer.
    ''' Throws when no extent is found; returns Nothing for an empty GUID, a zero size or a failed
    ''' background.
    ''' </summary>
    Private Function GetImage_Monitoring_UG(ByVal GUID_Ort As String, ByVal Width As Integer, ByVal Height As Integer) As Image
        'Global
        Dim oOrt As clsOrt
        Dim oGeoRefImage As NORNERIO.Standard.GIS.clsGeoRefImage
        Dim oFormat As System.Drawing.StringFormat
        Dim xMin As Double = 0
        Dim yMin As Double = 0
        Dim xMax As Double = 0
        Dim yMax As Double = 0
        Dim oExtent As DotSpatial.Data.Extent
        Dim oBitmap As Bitmap
        Dim bmSB As Bitmap
        Dim art_text As String
        Dim ort_text As String
        Dim iSearchPosStart As Integer
        Dim iSearchPosEnd As Integer
        Dim text As String
        Dim iStrMaxLen As Integer
        Dim iStrLen As Integer
        Dim iFFH_Zeitraum As Integer = 0
        Dim blnHasChildItemInZeitraum As Boolean = False

        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Return Nothing
        If Width = 0 Then Return Nothing
        If Height = 0 Then Return Nothing

        oOrt = New clsOrt(Application, GUID_Ort)

        'Bounds für WMS-Config ermitteln
        If Not oOrt.Geometry Is Nothing Then
            If oOrt.Geometry.Envelope.EnvelopeInternal.MinX < xMin OrElse xMin = 0 Then xMin = oOrt.Geometry.Envelope.EnvelopeInternal.MinX
            If oOrt.Geometry.Envelope.EnvelopeInternal.MinY < yMin OrElse yMin = 0 Then yMin = oOrt.Geometry.Envelope.EnvelopeInternal.MinY
            If oOrt.Geometry.Envelope.EnvelopeInternal.MaxX > xMax OrElse xMax = 0 Then xMax = oOrt.Geometry.Envelope.EnvelopeInternal.MaxX
            If oOrt.Geometry.Envelope.EnvelopeInternal.MaxY > yMax OrElse yMax = 0 Then yMax = oOrt.Geometry.Envelope.EnvelopeInternal.MaxY
        End If

        'Aktuellen Fö-Zeitraum Ermitteln
        iFFH_Zeitraum = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)

        If oOrt.Childs > 0 Then
            For i As Integer = 0 To oOrt.Childs - 1
                ' Only period numbers 3 to 7 filter children; any other number lets every child
                ' through.
                Select Case iFFH_Zeitraum
                    Case 3
                        If oOrt.Child(i).Flag_FFHZeitraum_3 = False Then Continue For
                    Case 4
                        If oOrt.Child(i).Flag_FFHZeitraum_4 = False Then Continue For
                    Case 5
                        If oOrt.Child(i).Flag_FFHZeitraum_5 = False Then Continue For
                    Case 6
                        If oOrt.Child(i).Flag_FFHZeitraum_6 = False Then Continue For
                    Case 7
                        If oOrt.Child(i).Flag_FFHZeitraum_7 = False Then Continue For
                End Select
                blnHasChildItemInZeitraum = True
                If Not oOrt.Child(i).Geometry Is Nothing Then
                    If oOrt.Child(i).Geometry.Envelope.EnvelopeInternal.MinX < xMin OrElse xMin = 0 Then xMin = oOrt.Child(i).Geometry.Envelope.EnvelopeInternal.MinX
                    If oOrt.Child(i).Geometry.Envelope.EnvelopeInternal.MinY < yMin OrElse yMin = 0 Then yMin = oOrt.Child(i).Geometry.Envelope.EnvelopeInternal.MinY
                    If oOrt.Child(i).Geometry.Envelope.EnvelopeInternal.MaxX > xMax OrElse xMax = 0 Then xMax = oOrt.Child(i).Geometry.Envelope.EnvelopeInternal.MaxX
                    If oOrt.Child(i).Geometry.Envelope.EnvelopeInternal.MaxY > yMax OrElse yMax = 0 Then yMax = oOrt.Child(i).Geometry.Envelope.EnvelopeInternal.MaxY
                End If
            Next
        End If
        ' With no geometry at all the bounds stay 0 and this message is thrown;
        ' GetDocument_Monitoring_UG stores it in Hinderungsgrund.
        If xMin = 0 OrElse yMin = 0 OrElse xMax = 0 OrElse yMax = 0 Then
            Throw New Exception("Es konnte keine räumliche Ausdehnung für den darzustellenden Kartenausschnitt ermittelt werden." & vbCrLf & vbCrLf & "Bitte prüfen Sie, ob das FFH-Untersuchungsgebiet oder ein Child-Element vom Typ Punkt bzw. Linie vorhanden ist.")
        End If

        ' A single point, or a purely vertical or horizontal line, has zero width or height, so
        ' the box is widened by 0.005° on every side before padding. Example: a point at 8.1 /
        ' 50.0 becomes 8.095–8.105 by 49.995–50.005, and UpdateRect then adds 5 % (0.0005°) per
        ' side, or the buffer.
        If xMin = xMax OrElse yMin = yMax Then
            xMin = xMin - 0.005
            yMin = yMin - 0.005
            xMax = xMax + 0.005
            yMax = yMax + 0.005
        End If

        'Puffer over Extents berücksichtigen
        UpdateRect(xMin, yMin, xMax, yMax)
        oExtent = New DotSpatial.Data.Extent(xMin, yMin, xMax, yMax)

        'GeoRefMapImage erzeugen
        oGeoRefImage = GetGeoRefImage(oExtent, Width, Height)
        ' On a background failure GetGeoRefImage has already counted it in FehlendeKacheln; an
        ' invalid image returns Nothing without being counted.
        If oGeoRefImage Is Nothing Then Return Nothing
        If oGeoRefImage.IsValid = False Then Return Nothing

        'Aktuelles FFH-Untersuchungsgebeit 
        If Not oOrt.Geometry Is Nothing Then
            Select Case oOrt.Geometry.OgcGeometryType
                Case NetTopologySuite.Geometries.OgcGeometryType.Polygon,
                     NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                    oGeoRefImage.DrawGeometry(oOrt.Geometry, 4326, Color.Yellow, 8, Nothing, Drawing2D.DashStyle.Solid)
                Case Else
                    oGeoRefImage.DrawGeometry(oOrt.Geometry, 4326, Color.Yellow, 24, Nothing, Drawing2D.DashStyle.Solid)
            End Select
        End If

        'Child-Elemente 
        For i As Integer = 0 To oOrt.Childs - 1
            Select Case iFFH_Zeitraum
                Case 3
                    If oOrt.Child(i).Flag_FFHZeitraum_3 = False Then Continue For
                Case 4
                    If oOrt.Child(i).Flag_FFHZeitraum_4 = False Then Continue For
                Case 5
                    If oOrt.Child(i).Flag_FFHZeitraum_5 = False Then Continue For
                Case 6
                    If oOrt.Child(i).Flag_FFHZeitraum_6 = False Then Continue For
                Case 7
                    If oOrt.Child(i).Flag_FFHZeitraum_7 = False Then Continue For
            End Select
            If Not oOrt.Child(i).Geometry Is Nothing Then
                Select Case oOrt.Child(i).Geometry.OgcGeometryType
                    Case NetTopologySuite.Geometries.OgcGeometryType.Polygon,
                         NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                        oGeoRefImage.DrawGeometry(oOrt.Child(i).Geometry, 4326, Color.Yellow, 8, Nothing, Drawing2D.DashStyle.Solid)
                    Case NetTopologySuite.Geometries.OgcGeometryType.LineString,
                         NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                        oGeoRefImage.DrawGeometry(oOrt.Child(i).Geometry, 4326, Color.Yellow, 8, Nothing, Drawing2D.DashStyle.Solid)
                    Case NetTopologySuite.Geometries.OgcGeometryType.Point
                        oGeoRefImage.DrawGeometry(oOrt.Child(i).Geometry, 4326, Color.Yellow, 24, Nothing, Drawing2D.DashStyle.Solid)
                        '*******************************************************
                        'Strings kürzen --> Ortsbezeichnung wird gekürzt
                        '-> Zwischen _t und _ oder bis zum letzten =? Wenn kein _ vorhanden ist, dann bis zum Ende des Strings
                        '-> Die ersten 2 Ziffern stammen von der POI_ID aus dem alten KEP2.0, die letzten 2 Ziffern stammen vom Attribut Vor_ID aus dem alten KEP2.0
                        '*******************************************************
                        text = oOrt.Child(i).Ortsbezeichnung
                        ' If the trimmed name contains "_t" in any case, the label runs from that
                        ' "t" to just before the next "_", or to the end of the name. Example:
                        ' "XYZ_t12_05" has "_t" at 3 and the next "_" at 7, so Substring(4, 3) =
                        ' "t12"; "XYZ_t12" gives Substring(4, 7 − 3 − 1) = "t12". Names without
                        ' "_t" are used whole. The label is drawn at the point's first coordinate.
                        If text.Trim.ToLower.Contains("_t") Then
                            iSearchPosStart = text.Trim.ToLower.IndexOf("_t")
                            iSearchPosEnd = text.Trim.ToLower.IndexOf("_", iSearchPosStart + 1)
                            If iSearchPosEnd > 0 Then
                                text = text.Trim.Substring(iSearchPosStart + 1, iSearchPosEnd - iSearchPosStart - 1)
                            Else
                                text = text.Trim.Substring(iSearchPosStart + 1, text.Trim.Length - iSearchPosStart - 1)
                            End If
                        End If
                        oGeoRefImage.DrawStringWithBorder(" " & text, oOrt.Child(i).Geometry.Coordinates(0), 4326, New Font("Verdana", 22, FontStyle.Bold), Color.Yellow, Color.Black, 1, StringAlignment.Near, StringAlignment.Far, StringFormatFlags.NoWrap)
                End Select
            End If
        Next

        'Rahmen zeichnen
        oGeoRefImage.DrawRahmen()

        '*********************************************************
        'Header/Footer-Schrift definieren
        '*********************************************************
        oBitmap = oGeoRefImage.Image
        Using oG As Graphics = Graphics.FromImage(oBitmap)
            ' The high-quality settings apply to everything drawn through oG below, including the
            ' scaled scale bar.
            oG.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            oG.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

            '*****************************************************************************************************
            'Bitmap verändern
            '-----------Margins-------------
            '-> in px 1mm = 2.835
            '-> VertMargin bis zum Rechteck = 0.2cm =  5.67px
            '-> HoriMargin bis zum Rechteck = 0.2cm =  5.67px 
            '-> VertMargin bis zum Text = 0.2cm =  5.67px
            '-> HoriMargin bis zum Text = 0.2cm =  5.67px 
            '-> Größter String ermitteln
            '******************************************************************************************************
            art_text = ""
            ' The species line is empty when ID_Art_FFH_BfN is not positive. It shows "scientific
            ' / German" when the names differ ignoring case and surrounding spaces, otherwise only
            ' the scientific name.
            If oOrt.ID_Art_FFH_BfN > 0 Then
                If _App.NetObjects.ArtData.ArtData(oOrt.ID_Art_FFH_BfN).Art_Wissenschaftlich.Trim.ToLower <> _App.NetObjects.ArtData.ArtData(oOrt.ID_Art_FFH_BfN).Art_Deutsch.Trim.ToLower Then
                    art_text = _App.NetObjects.ArtData.ArtData(oOrt.ID_Art_FFH_BfN).Art_Wissenschaftlich.Trim & " / " & _App.NetObjects.ArtData.ArtData(oOrt.ID_Art_FFH_BfN).Art_Deutsch.Trim
                Else
                    art_text = _App.NetObjects.ArtData.ArtData(oOrt.ID_Art_FFH_BfN).Art_Wissenschaftlich.Trim
                End If
            End If

            ' Underscores in the Ort name become spaces for the bold third line.
            ort_text = oOrt.Ortsbezeichnung.Replace("_", " ").Trim
            ' Box width: the widest of the three header lines measured in Verdana 22 (the Ort line
            ' in bold), plus 30 px, never below 800. Example: widths 620, 910 and 540 give 940;
            ' widths 300, 400 and 500 give 800.
            iStrMaxLen = CInt(oG.MeasureString(Monitoring_UG_Text_Map_Header, New Font("Verdana", 22, GraphicsUnit.Point)).Width)
            iStrLen = CInt(oG.MeasureString(art_text, New Font("Verdana", 22, GraphicsUnit.Point)).Width)
            If iStrLen > iStrMaxLen Then iStrMaxLen = iStrLen
            iStrLen = CInt(oG.MeasureString(ort_text, New Font("Verdana", 22, FontStyle.Bold, GraphicsUnit.Point)).Width)
            If iStrLen > iStrMaxLen Then iStrMaxLen = iStrLen
            iStrMaxLen = iStrMaxLen + 30
            If iStrMaxLen < 800 Then iStrMaxLen = 800
            ' The white box is 170 px high starting at (10,10). Text lines sit at y 14, 50 and 90,
            ' and the scale bar at y 130, 20 px narrower than the box.
            oG.FillRectangle(New SolidBrush(Color.White), 10, 10, iStrMaxLen, 170)
            oG.DrawRectangle(New Pen(Color.Black, 1), 10, 10, iStrMaxLen, 170)

            oG.DrawString(Monitoring_UG_Text_Map_Header, New Font("Verdana", 22, GraphicsUnit.Point), New SolidBrush(Color.Black), 14, 14)
            oG.DrawString(art_text, New Font("Verdana", 22, GraphicsUnit.Point), New SolidBrush(Color.Black), 14, 14 + 36)
            oG.DrawString(ort_text, New Font("Verdana", 22, FontStyle.Bold, GraphicsUnit.Point), New SolidBrush(Color.Black), 14, 14 + 76)

            bmSB = oGeoRefImage.GetScaleBar(iStrMaxLen - 20, False, 14)
            If Not bmSB Is Nothing Then
                oG.DrawImage(bmSB, 16, 130, bmSB.Width, bmSB.Height)
            End If

            oFormat = New StringFormat
            oFormat.Alignment = StringAlignment.Near
            oFormat.LineAlignment = StringAlignment.Far
            ' The footer is drawn in white straight onto the map with no backing box; bottom
            ' alignment puts it 5 px above the bottom edge given by the requested Height.
            oG.DrawString(Monitoring_UG_Text_Map_Footer, New Font("Verdana", 22, GraphicsUnit.Point), New SolidBrush(Color.White), 5, Height - 5, oFormat)
        End Using

        Return oBitmap
    End Function
    ''' <summary>
    ''' Always A4 landscape. Resets the status fields, renders a 3189 × 2031 bitmap and places it at
    ''' 800 × 510; both ratios are about 1.57, so the map keeps its proportions. An exception while
    ''' rendering goes to Hinderungsgrund and the method returns Nothing, as it also does for a
    ''' Nothing image.
    ''' </summary>
    Public Function GetDocument_Monitoring_UG(ByVal GUID_Ort As String) As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument
        'Global
        Dim oImage As Image = Nothing
        Dim oDoc As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument = Nothing
        Dim oFont As NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont = Nothing
        Dim IPhoto_Width As Integer = 0
        Dim MapImage_Height As Integer = 0

        ' An empty GUID returns before the status fields are reset.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Return Nothing

        IPhoto_Width = 3189
        MapImage_Height = 2031
        Hinderungsgrund = "" : FehlendeKacheln = 0
        Try : oImage = GetImage_Monitoring_UG(GUID_Ort, IPhoto_Width, MapImage_Height) : Catch ex As Exception : Hinderungsgrund = ex.Message : Return Nothing : End Try

        If Not (oImage Is Nothing) Then
            'Document mit Header/Footer erzeugen
            oDoc = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument(25, 25, 25, 22, Syncfusion.Pdf.PdfPageOrientation.Landscape, Syncfusion.Pdf.PdfCompressionLevel.Best, NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument.ePageSize.A4)

            With oDoc
                .AddEntwurf = False
                .AddErinnerung = False
                .AddKorrektur = False
                .AddLoeschung = False
                .AddAdressBoxLines = False
                .AddPfalzMarkers = False
            End With

            oFont = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFFont

            oDoc.AddImage(oImage, 800, 510, 0, 0, 0, True)

            ' The bitmap is disposed straight after being added; nothing later in this method uses
            ' it.
            oImage.Dispose()
            oImage = Nothing


            oFont.FontSize = 8
            oDoc.AddTextAligned(Monitoring_UG_Text_Page_Footer, oFont.FontRegular, Color.Black, 0, 3, NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument.eTextAlignment.None)

            Return oDoc
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Builds the background for an EPSG:4326 extent at the given pixel size. Web-tile mode gets a
    ''' GMap.NET cache from the server connection string and uses a file cache when that returns
    ''' Nothing. WMS mode uses the cached public services, the group name from
    ''' MapImageWMSServiceGroupInt and the application's Bundesland. A False from either loader adds
    ''' one to FehlendeKacheln and returns Nothing; an unknown MapModus returns Nothing without
    ''' counting.
    ''' </summary>
    Private Function GetGeoRefImage(ByVal oExt As DotSpatial.Data.Extent, ByVal Width As Integer, ByVal Height As Integer) As NORNERIO.Standard.GIS.clsGeoRefImage
        'Global
        Dim oGeoRefImage As New NORNERIO.Standard.GIS.clsGeoRefImage

        Select Case Me.MapModus
            Case clsEnums.eMapImageModus.WebTileServer
                Dim GMapServer_ConnectionString As String = Application.Parameter.ConnectionStringWebTileServer.Value
                Dim mapCache As GMap.NET.PureImageCache
                Dim CacheOK As String = ""

                mapCache = Standard.GIS.clsFunctions.GetGMapServerCache(GMapServer_ConnectionString, CacheOK)
                ' Only a Nothing server cache triggers the file-cache fallback.
                If mapCache Is Nothing Then mapCache = Standard.GIS.clsFunctions.GetGMapFileCache(Application.Parameter.WebTileFileCache.Value)
                If oGeoRefImage.FromWebTileServer(oExt.MinX, oExt.MinY, oExt.MaxX, oExt.MaxY, 4326, Width, Height, MapImageProviderGUID, Me.Application.Version.AppType, mapCache, True, Me.Application.Database.OLEDBConnection, Me.Application.System.WMTSDataFolder, Me.Application.System.WMSDataFolder, Me.Application.System.MapTilesDataFolder) = False Then
                    FehlendeKacheln += 1 : Return Nothing
                End If

            Case clsEnums.eMapImageModus.WMS
                If oGeoRefImage.FromWMSServices(oExt.MinX, oExt.MinY, oExt.MaxX, oExt.MaxY, 4326, Width, Height, WMSServices, MapImageWMSServiceGroupInt, New NORNERIO.Standard.GIS.clsBundesland(_App.System.Bundesland)) = False Then
                    FehlendeKacheln += 1 : Return Nothing
                End If
            Case Else
                Return Nothing
        End Select

        Return oGeoRefImage
    End Function
    ''' <summary>
    ''' Pads a WGS84 box in place. With UsePuffer and Puffer &gt; 0 it projects the corners to Web
    ''' Mercator, moves each side out by Puffer units (each about cos(latitude) ground metres) and
    ''' projects back. Otherwise each side grows by 5 % of the box's span. Example: x 8.00–8.20
    ''' gives 0.2 × 0.05 = 0.01, so 7.99–8.21.
    ''' </summary>
    Private Sub UpdateRect(ByRef xMin As Double, ByRef yMin As Double, ByRef xMax As Double, ByRef yMax As Double)
        'Global
        Dim xDiff As Double
        Dim yDiff As Double

        If Me.Puffer > 0 AndAlso Me.UsePuffer = True Then
            Dim xy_xMin As Double = xMin
            Dim xy_yMin As Double = yMin
            Dim xy_xMax As Double = xMax
            Dim xy_yMax As Double = yMax
            Me.Projection.ProjectPoint(xy_xMin, xy_yMin, eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator)
            Me.Projection.ProjectPoint(xy_xMax, xy_yMax, eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator)
            ' Subtracting from the min corner and adding to the max corner keeps the box ordered,
            ' because Web Mercator x and y grow with longitude and latitude.
            xy_xMin -= Me.Puffer
            xy_yMin -= Me.Puffer
            xy_xMax += Me.Puffer
            xy_yMax += Me.Puffer
            Me.Projection.ProjectPoint(xy_xMin, xy_yMin, eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator, eKnownEPSGSystems.Geogr_Koordinaten_WGS_84)
            Me.Projection.ProjectPoint(xy_xMax, xy_yMax, eKnownEPSGSystems.WebTileServer_WGS84_Web_Mercator, eKnownEPSGSystems.Geogr_Koordinaten_WGS_84)
            xMin = xy_xMin
            xMax = xy_xMax
            yMin = xy_yMin
            yMax = xy_yMax
        Else
            xDiff = xMax - xMin
            yDiff = yMax - yMin
            xDiff = xDiff * 0.05
            yDiff = yDiff * 0.05
            xMin = xMin - xDiff
            xMax = xMax + xDiff
            yMin = yMin - yDiff
            yMax = yMax + yDiff
        End If
    End Sub

#End Region

End Class
