' Builds an FFH monitoring report for one site as a PDF file with iTextSharp. A caller sets the
' public options and then calls SavePDFFile. SavePDFFile loads the site data into a
' clsFFHOrtsDaten, opens the shared _Doc/_Writer pair and calls the private AddPDF_ section
' writers in a fixed order before it closes the file. The section writers all append to that one
' open document and read the loaded site data, so they depend on state that SavePDFFile sets up
' first. The summary groups held in _SummaryIDs decide which assessment groups the Bewertungen
' section prints. The constructor registers them, and AddFFHSummary and ClearFFHSummary can change
' them.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles
Imports NORNERIO.Standard.Globals
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.PDF.Functions

Namespace FFHReport

''' <summary>
''' An instance can be reused for several reports. Each SavePDFFile call reloads _FFHOrtsdaten,
''' builds a new document and writer, and clears the document, writer and page-event handler again
''' in its Finally block. The loaded site data stays in _FFHOrtsdaten after the call returns.
''' </summary>
Public Class clsFFHPDFExport

    ''' <summary>
    ''' Font size for image headlines and for the "Fotodokumentation" header row. It is passed to
    ''' every AddPDF_Image call made from SavePDFFile and AddPDF_Images.
    ''' </summary>
    Private Const _HeadlineTextSize = 11

    ''' <summary>
    ''' Holds the database access that SavePDFFile needs. A Nothing OLEDBConnection makes the export
    ''' fail at once. A closed connection is opened before loading, and the Finally block of
    ''' SavePDFFile closes it again whenever it is not Nothing.
    ''' </summary>
    Private _App As New NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    ''' <summary>
    ''' Loaded site data that every AddPDF_ section writer reads. SavePDFFile replaces it at the
    ''' start of each export, so any value set beforehand through the FFHOrtsdaten property does not
    ''' survive into the report.
    ''' </summary>
    Private _FFHOrtsdaten As clsFFHOrtsDaten
    ''' <summary>
    ''' Identifies the site to report on. It is passed to the clsFFHOrtsDaten constructor. An empty
    ''' value makes SavePDFFile return False before any file is touched.
    ''' </summary>
    Private _GUIDOrt As String = ""

    Private _PDF As clsFFHPDF = Nothing
    ''' <summary>
    ''' Shared target document for all section writers. It is created, opened and closed in
    ''' SavePDFFile and set back to Nothing in its Finally block, so calling a section writer
    ''' outside an export would dereference Nothing.
    ''' </summary>
    Private _Doc As Document = Nothing
    Private _Writer As PdfWriter = Nothing

    ''' <summary>
    ''' Reporting year. When _IsExportForPeriod is set, the sections widen it to its six-year period
    ''' with GetZeitraumJahrStart and GetZeitraumJahrEnde; otherwise they filter on this single
    ''' year.
    ''' </summary>
    Private _Jahr As Integer = 2006
    ''' <summary>
    ''' Number given to the first PDF page. It is handed to the page-event handler and used to
    ''' compute _LastPage after the document is written.
    ''' </summary>
    Private _FirstPage As Integer = 1
    ''' <summary>
    ''' _LastPage and _PageCount are reset at the start of every SavePDFFile call and set from the
    ''' writer's page number just before the document closes. They are only meaningful after a
    ''' successful export.
    ''' </summary>
    Private _LastPage As Integer = 1
    Private _FileName As String = ""
    Private _PageCount As Integer = 0
    Private _Headline As String = ""
    Private _IsPrintedPageNumbers As Boolean = True
    Private _IsPrintedCopyright As Boolean = True
    Private _ImageFile As String = ""
    Private _MapFile As String = ""

    ''' <summary>
    ''' These four descriptive values and the other loader inputs below are only passed into the
    ''' clsFFHOrtsDaten constructor. The report then prints the values as they come back from the
    ''' loaded site data.
    ''' </summary>
    Private _Lagebeschreibung As String = ""
    Private _Projektleitung As String = ""
    Private _Nummer_Wert As String = ""
    Private _Nummer_Name As String = ""

    ''' <summary>
    ''' Root folder for the photo documentation. AddPDF_Images looks for images in a subfolder named
    ''' after the site's Nummer_Wert. An empty or blank value skips that section.
    ''' </summary>
    Private _ImageBasisPath As String = ""
    ''' <summary>
    ''' The three species-ID filters are handed to clsFFHOrtsDaten unchanged. This class never
    ''' parses or checks their contents.
    ''' </summary>
    Private _NeverVisibleArtIDs As String = ""
    Private _AllwaysVisibleArtIDs As String = ""
    Private _OnlyVisibleArtIDs As String = ""

    ''' <summary>
    ''' Summary groups that drive the per-group loop in AddPDF_Bewertungen. It is filled by the
    ''' constructor, AddFFHSummary and ClearFFHSummary, and also passed to the data loader.
    ''' </summary>
    Private _SummaryIDs As New clsFFHSummaryIDs

    ''' <summary>
    ''' Coordinate reference system code passed to the loader. The report shows the resulting
    ''' EPSGName text next to the Rechtswert/Hochwert coordinates, not this number.
    ''' </summary>
    Private _EPSG As Integer = 31467
    Private _FFHName As String = ""
    Private _MapHeadline As String = ""
    Private _RegionName As String = ""

    ''' <summary>
    ''' Species IDs used by the loader for the SDB and Altnachweis markers. In the overview table
    ''' they surface as oArt.IsInSDB and oArt.HasAltNachweis.
    ''' </summary>
    Private _IDArt_SDB As String = ""
    Private _IDArt_AltNachweis As String = ""

    ''' <summary>
    ''' Section switches read by SavePDFFile. _IsExportDeckblatt chooses the cover page over the
    ''' compact site header, and _IsExportOrtsImages gates both the site picture and the map.
    ''' </summary>
    Private _IsExportDeckblatt As Boolean = False
    Private _IsExportOrtsDetails As Boolean = False
    Private _IsSearchInSubAreas As Boolean = True
    ''' <summary>
    ''' The two enum-valued switches choose between no section, an overview table and a full
    ''' listing. They default to a full assessment export and an observation overview.
    ''' </summary>
    Private _IsExportBewertungen As eExportBewertungen = eExportBewertungen.Vollstaendig
    Private _IsExportBegehungen As Boolean = False
    Private _IsExportBeobachtungen As eExportBeobachtungen = eExportBeobachtungen.Uebersicht
    Private _IsExportImages As Boolean = True
    Private _IsExportOrtsImages As Boolean = True
    ''' <summary>
    ''' Period mode changes the date range, the headlines and how assessments are gathered. With it
    ''' set, assessments come from BewertungenPeriod and sub-area assessments are not exported
    ''' separately.
    ''' </summary>
    Private _IsExportForPeriod As Boolean = True
    Private _IsExportSDB As Boolean = True
    Private _IsExportAltnachweise As Boolean = True

    ''' <summary>
    ''' KeinExport makes SavePDFFile skip AddPDF_Beobachtungen entirely. Uebersicht prints one table
    ''' row per species, and Vollstaendig prints one table of individual observations per species.
    ''' </summary>
    Public Enum eExportBeobachtungen
        KeinExport = 1
        Uebersicht = 2
        Vollstaendig = 3
    End Enum

    ''' <summary>
    ''' KeinExport skips AddPDF_Bewertungen, which also checks for it itself. Uebersicht prints one
    ''' four-column table per species, and Vollstaendig prints a separate small table per criterion
    ''' with the A/B/C thresholds.
    ''' </summary>
    Public Enum eExportBewertungen
        KeinExport = 1
        Uebersicht = 2
        Vollstaendig = 3
    End Enum

    ''' <summary>
    ''' Replaces the application object whose database connection SavePDFFile uses. Set it before
    ''' exporting if the default instance created by the field initializer is not the one to use.
    ''' </summary>
    Public Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            _App = Value
        End Set
    End Property

    ''' <summary>
    ''' Switches every date-range filter and headline between the six-year reporting period
    ''' containing Jahr and the single year Jahr.
    ''' </summary>
    Public Property IsExportForPeriod() As Boolean
        Get
            Return _IsExportForPeriod
        End Get
        Set(ByVal Value As Boolean)
            _IsExportForPeriod = Value
        End Set
    End Property

    Public Property IsExportAltnachweise() As Boolean
        Get
            Return _IsExportAltnachweise
        End Get
        Set(ByVal Value As Boolean)
            _IsExportAltnachweise = Value
        End Set
    End Property

    Public Property IsExportDeckblatt() As Boolean
        Get
            Return _IsExportDeckblatt
        End Get
        Set(ByVal Value As Boolean)
            _IsExportDeckblatt = Value
        End Set
    End Property

    Public Property IsExportSDB() As Boolean
        Get
            Return _IsExportSDB
        End Get
        Set(ByVal Value As Boolean)
            _IsExportSDB = Value
        End Set
    End Property

    Public Property IsExportImages() As Boolean
        Get
            Return _IsExportImages
        End Get
        Set(ByVal Value As Boolean)
            _IsExportImages = Value
        End Set
    End Property

    Public Property IsExportOrtsImages() As Boolean
        Get
            Return _IsExportOrtsImages
        End Get
        Set(ByVal Value As Boolean)
            _IsExportOrtsImages = Value
        End Set
    End Property


    Public Property IsExportBegehungen() As Boolean
        Get
            Return _IsExportBegehungen
        End Get
        Set(ByVal Value As Boolean)
            _IsExportBegehungen = Value
        End Set
    End Property

    ''' <summary>
    ''' Despite the Is prefix, this property takes an eExportBeobachtungen level rather than a
    ''' Boolean.
    ''' </summary>
    Public Property IsExportBeobachtungen() As eExportBeobachtungen
        Get
            Return _IsExportBeobachtungen
        End Get
        Set(ByVal Value As eExportBeobachtungen)
            _IsExportBeobachtungen = Value
        End Set
    End Property

    Public Property IsExportBewertungen() As eExportBewertungen
        Get
            Return _IsExportBewertungen
        End Get
        Set(ByVal Value As eExportBewertungen)
            _IsExportBewertungen = Value
        End Set
    End Property

    ''' <summary>
    ''' Like most string setters here, this trims its value, so passing Nothing throws a
    ''' NullReferenceException instead of clearing the field.
    ''' </summary>
    Public Property ImageBasisPath() As String
        Get
            Return _ImageBasisPath
        End Get
        Set(ByVal Value As String)
            _ImageBasisPath = Value.Trim
        End Set
    End Property

    Public Property IDArt_SDB() As String
        Get
            Return _IDArt_SDB
        End Get
        Set(ByVal Value As String)
            _IDArt_SDB = Value.Trim
        End Set
    End Property

    Public Property IDArt_AltNachweis() As String
        Get
            Return _IDArt_AltNachweis
        End Get
        Set(ByVal Value As String)
            _IDArt_AltNachweis = Value.Trim
        End Set
    End Property

    Public Property RegionName() As String
        Get
            Return _RegionName
        End Get
        Set(ByVal Value As String)
            _RegionName = Value.Trim
        End Set
    End Property

    Public Property MapHeadline() As String
        Get
            Return _MapHeadline
        End Get
        Set(ByVal Value As String)
            _MapHeadline = Value.Trim
        End Set
    End Property

    Public Property Projektleitung() As String
        Get
            Return _Projektleitung
        End Get
        Set(ByVal Value As String)
            _Projektleitung = Value.Trim
        End Set
    End Property

    Public Property FFHName() As String
        Get
            Return _FFHName
        End Get
        Set(ByVal Value As String)
            _FFHName = Value.Trim
        End Set
    End Property

    Public Property Lagebeschreibung() As String
        Get
            Return _Lagebeschreibung
        End Get
        Set(ByVal Value As String)
            _Lagebeschreibung = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Stored in _Nummer_Name and passed to the loader as the label for the site number. The report
    ''' prints the loaded Nummer_Bezeichnung next to Nummer_Wert.
    ''' </summary>
    Public Property Nummer_Bezeichnung() As String
        Get
            Return _Nummer_Name
        End Get
        Set(ByVal Value As String)
            _Nummer_Name = Value.Trim
        End Set
    End Property

    Public Property Nummer_Wert() As String
        Get
            Return _Nummer_Wert
        End Get
        Set(ByVal Value As String)
            _Nummer_Wert = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Passed to the loader unchanged, together with the always-visible and never-visible ID lists.
    ''' </summary>
    Public Property OnlyVisibleArtIDs() As String
        Get
            Return _OnlyVisibleArtIDs
        End Get
        Set(ByVal Value As String)
            _OnlyVisibleArtIDs = Value.Trim
        End Set
    End Property

    Public Property AllwaysVisibleArtIDs() As String
        Get
            Return _AllwaysVisibleArtIDs
        End Get
        Set(ByVal Value As String)
            _AllwaysVisibleArtIDs = Value.Trim
        End Set
    End Property

    Public Property EPSG() As Integer
        Get
            Return _EPSG
        End Get
        Set(ByVal Value As Integer)
            _EPSG = Value
        End Set
    End Property

    Public Property IsExportOrtsDetails() As Boolean
        Get
            Return _IsExportOrtsDetails
        End Get
        Set(ByVal Value As Boolean)
            _IsExportOrtsDetails = Value
        End Set
    End Property

    Public Property NeverVisibleArtIDs() As String
        Get
            Return _NeverVisibleArtIDs
        End Get
        Set(ByVal Value As String)
            _NeverVisibleArtIDs = Value.Trim
        End Set
    End Property

    Public Property IsSearchInSubAreas() As Boolean
        Get
            Return _IsSearchInSubAreas
        End Get
        Set(ByVal Value As Boolean)
            _IsSearchInSubAreas = Value
        End Set
    End Property

    ''' <summary>
    ''' Changing this only shifts the printed page numbers and LastPage. The number of pages written
    ''' stays the same.
    ''' </summary>
    Public Property FirstPage() As Integer
        Get
            Return _FirstPage
        End Get
        Set(ByVal Value As Integer)
            _FirstPage = Value
        End Set
    End Property

    ''' <summary>
    ''' Reporting year used for filtering. It is also passed to the loader, whose own Jahr appears
    ''' in the single-year headlines.
    ''' </summary>
    Public Property Jahr() As Integer
        Get
            Jahr = _Jahr
        End Get
        Set(ByVal Value As Integer)
            _Jahr = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared without a type, so it returns Object. It holds _FirstPage plus the written page
    ''' count minus one after SavePDFFile.
    ''' </summary>
    Public ReadOnly Property LastPage()
        Get
            LastPage = _LastPage
        End Get
    End Property

    ''' <summary>
    ''' Also returns Object. It is the number of pages the writer produced in the last export, or 0
    ''' after a reset or a failure before the end.
    ''' </summary>
    Public ReadOnly Property PageCount()
        Get
            PageCount = _PageCount
        End Get
    End Property

    Public Property IsPrintPageNumbers() As Boolean
        Get
            Return _IsPrintedPageNumbers
        End Get
        Set(ByVal Value As Boolean)
            _IsPrintedPageNumbers = Value
        End Set
    End Property

    Public Property IsPrintCopyright() As Boolean
        Get
            Return _IsPrintedCopyright
        End Get
        Set(ByVal Value As Boolean)
            _IsPrintedCopyright = Value
        End Set
    End Property

    ''' <summary>
    ''' Full path of the map image that SavePDFFile adds after the observations, titled with
    ''' MapHeadline. A missing file is skipped silently.
    ''' </summary>
    Public Property MapFileName() As String
        Get
            MapFileName = _MapFile
        End Get
        Set(ByVal Value As String)
            _MapFile = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Full path of the site picture that SavePDFFile adds right after the site details. A missing
    ''' file is skipped silently.
    ''' </summary>
    Public Property PictureFileName() As String
        Get
            PictureFileName = _ImageFile
        End Get
        Set(ByVal Value As String)
            _ImageFile = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other string setters this one does not trim. SavePDFFile deletes any existing
    ''' file at this path before writing and fails if the path is empty.
    ''' </summary>
    Public Property PDFFileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value
        End Set
    End Property

    Public Property GUID_Ort() As String
        Get
            GUID_Ort = _GUIDOrt
        End Get
        Set(ByVal Value As String)
            _GUIDOrt = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Report title printed centred in bold at the top of the first page. An empty value leaves the
    ''' title out but still counts as success.
    ''' </summary>
    Public Property Headline() As String
        Get
            Return _Headline
        End Get
        Set(ByVal Value As String)
            _Headline = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Read by the section writers, partly through this property and partly through the field.
    ''' SavePDFFile overwrites the value, so setting it from outside has no effect on a report.
    ''' </summary>
    Friend Property FFHOrtsdaten() As clsFFHOrtsDaten
        Get
            FFHOrtsdaten = _FFHOrtsdaten
        End Get
        Set(ByVal Value As clsFFHOrtsDaten)
            _FFHOrtsdaten = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps a year to the first year of its six-year reporting period, counted from 2001. Years
    ''' before 2001, and any failure, give 0.
    ''' </summary>
    Friend Shared Function GetZeitraumJahrStart(ByVal Jahr As Integer) As Integer
        Dim o As Integer

        Try
            ' VB's / is floating-point division, so Floor rounds toward negative infinity. For
            ' 2010, (2010-2001)/6 = 1.5, which floors to 1, so the start is 2001+6 = 2007. For
            ' 2000, -1/6 floors to -1, which fails the test below and returns 0.
            o = CInt(Math.Floor((Jahr - 2001) / 6))
            If o > -1 Then
                GetZeitraumJahrStart = 2001 + (o * 6)
            Else
                GetZeitraumJahrStart = 0
            End If
        Catch ex As Exception
            GetZeitraumJahrStart = 0
        End Try
    End Function

    ''' <summary>
    ''' Last year of the period, always start + 5; for 2010 that is 2007 + 5 = 2012. A start of 0,
    ''' meaning a year before 2001, gives 0 so that callers never see a range of 0–5.
    ''' </summary>
    Friend Shared Function GetZeitraumJahrEnde(ByVal Jahr As Integer) As Integer
        Try
            If GetZeitraumJahrStart(Jahr) = 0 Then
                GetZeitraumJahrEnde = 0
            Else
                GetZeitraumJahrEnde = GetZeitraumJahrStart(Jahr) + 5
            End If
        Catch ex As Exception
            GetZeitraumJahrEnde = 0
        End Try
    End Function

    ''' <summary>
    ''' Adds the title through the shared PDF helper. SavePDFFile treats a False result as fatal and
    ''' abandons the export, so this is the only section whose failure stops the report.
    ''' </summary>
    Private Function AddPDF_Title() As Boolean
        Dim Headline As String

        Try
            Headline = _Headline
            If Headline <> "" Then NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, Headline, HorizontalAlignment.Center, 20, "Helvetica", 14, 0, NORNERIO.Standard.PDF.Enums.FontStyle.BOLD)

            AddPDF_Title = True
        Catch ex As Exception
            AddPDF_Title = False
        End Try
    End Function

    ''' <summary>
    ''' Compact site header used when no cover page is requested. It is a four-column table of equal
    ''' width, read left to right. The last two arguments of each cell call act as column span and
    ''' row span, and each row's spans add up to four.
    ''' </summary>
    Private Function AddPDF_OrtsHeader() As Boolean
        Dim oTable As iTextSharp.text.pdf.PdfPTable
        Dim TableColumnWidths As Single()
        Dim FontSize As Integer = 7

        Dim TableBorderWidth As Single = 3
        Dim Color As Color

        Try
            ' ReDim(3) creates four elements, indices 0 to 3, one per column at 25% each.
            ReDim TableColumnWidths(3)
            TableColumnWidths.SetValue(25, 0)
            TableColumnWidths.SetValue(25, 1)
            TableColumnWidths.SetValue(25, 2)
            TableColumnWidths.SetValue(25, 3)
            oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(4, 100, TableColumnWidths, 1, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)
            oTable.KeepTogether = True

            ' The label takes one column and the site name spans the remaining three. The local
            ' Color is never assigned, so these cells get Color's default value, while the FFH row
            ' below is explicitly light gray.
            AddPDFPTableCellText(oTable, "Gebietsname", FontFactory.GetFont("Helvetica", 11, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth + 5, 0, -1, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, _FFHOrtsdaten.Ortsbezeichnung, FontFactory.GetFont("Helvetica", 11, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth + 5, 0, -1, 1.1, 3, 1)

            If _FFHOrtsdaten.FFHName.Trim <> "" Then
                AddPDFPTableCellText(oTable, "FFH-Gebiet", FontFactory.GetFont("Helvetica", 11, iTextSharp.text.Font.BOLD), System.Drawing.Color.LightGray, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth + 5, 0, -1, 1.1, 1, 1)
                AddPDFPTableCellText(oTable, _FFHOrtsdaten.FFHName, FontFactory.GetFont("Helvetica", 11, iTextSharp.text.Font.BOLD), System.Drawing.Color.LightGray, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth + 5, 0, -1, 1.1, 3, 1)
            End If

            ' A blank row spanning all four columns separates the name rows from the detail grid.
            AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 4, 1)

            AddPDFPTableCellText(oTable, "MTB/Quadrant", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, _FFHOrtsdaten.MTB & "/" & _FFHOrtsdaten.MTBQ, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)

            AddPDFPTableCellText(oTable, _FFHOrtsdaten.Nummer_Bezeichnung, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, _FFHOrtsdaten.Nummer_Wert, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)

            ' The region row appears only when a region value exists. Its label falls back to
            ' "Region" when the loader supplied no region name, and the value spans three columns.
            If _FFHOrtsdaten.Region.Trim <> "" Then
                If _FFHOrtsdaten.RegionName.Trim <> "" Then
                    AddPDFPTableCellText(oTable, _FFHOrtsdaten.RegionName.Trim, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                Else
                    AddPDFPTableCellText(oTable, "Region", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                End If
                AddPDFPTableCellText(oTable, _FFHOrtsdaten.Region, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 3, 1)
            End If
            ' This heading spans two columns beside the Rechtswert and Hochwert headings. The
            ' description below spans two columns and two rows, so the following Referenzsystem
            ' row fills only the right two columns next to it.
            AddPDFPTableCellText(oTable, "Orts- und Lagebeschreibung", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 2, 1)

            AddPDFPTableCellText(oTable, "Rechtswert", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, "Hochwert", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, _FFHOrtsdaten.Lagebeschreibung, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 2, 2)

            AddPDFPTableCellText(oTable, _FFHOrtsdaten.Rechtswert, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, _FFHOrtsdaten.Hochwert, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)

            AddPDFPTableCellText(oTable, "Referenzsystem", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, _FFHOrtsdaten.EPSGName, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)

            AddPDFPTableCellText(oTable, "Projektleitung", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, _FFHOrtsdaten.Projektleitung, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)

            AddPDFPTableCellText(oTable, "Biotoptyp", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, _FFHOrtsdaten.Biotop, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)

            ' A single blank text line after the table spaces it from the next section.
            _Doc.Add(oTable)
            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)

            AddPDF_OrtsHeader = True
        Catch ex As Exception
            AddPDF_OrtsHeader = False
        End Try
    End Function

    ''' <summary>
    ''' Draws one image file with an optional headline and the image's IPTC caption as remark text.
    ''' MaxPageHeightPercent is passed through to DrawImage; SavePDFFile passes 0 and AddPDF_Images
    ''' passes 42. A missing file returns False without touching the document.
    ''' </summary>
    Private Function AddPDF_Image(ByVal FileName As String, ByVal Headline As String, ByVal HeadlineTextSize As Integer, ByVal HeadlineBackgroundColor As Color, Optional ByVal MaxPageHeightPercent As Integer = 0) As Boolean
        Dim o As clsImageProps
        Dim Bemerkung As String
        Dim bRet As Boolean = False

        Try
            If Not File.Exists(FileName) Then
                AddPDF_Image = False
                Exit Function
            End If

            ' The IPTC caption read from the file becomes the remark under the image and is drawn
            ' at size 8.
            o = New clsImageProps(FileName)
            Bemerkung = o.GetProperty_IPTC(clsImageProps.eIPTC.TagCaption)
            bRet = DrawImage(_Doc, _Writer, FileName, Headline, HeadlineTextSize, HeadlineBackgroundColor, Bemerkung, 8, MaxPageHeightPercent)

            AddPDF_Image = bRet
        Catch ex As Exception
            AddPDF_Image = False
        End Try
    End Function

    ''' <summary>
    ''' Lists the loaded site details by category in a 30/70 two-column table. The "Schutzstatus"
    ''' category comes first and is shown as a list of criteria; every other category follows as
    ''' Kriterium/Wert pairs. The table is added only if something was marked for drawing.
    ''' </summary>
    Private Function AddPDF_OrtsDetails() As Boolean
        Dim oTable As iTextSharp.text.pdf.PdfPTable
        Dim oCol As Microsoft.VisualBasic.Collection
        Dim sSubject As String
        Dim TableColumnWidths As Single()
        Dim FontSize As Integer = 7
        Dim DrawIT As Boolean = False
        Dim TableBorderWidth As Single = 3
        Dim Color As Color
        Dim i As Integer
        Try
            ReDim TableColumnWidths(1)
            TableColumnWidths.SetValue(30, 0)
            TableColumnWidths.SetValue(70, 1)
            oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(2, 100, TableColumnWidths, 1, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)
            AddPDFPTableCellText(oTable, "Weitere Ortsdetails", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 2, 1)
            AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 2, 1)

            sSubject = "Schutzstatus"
            If _FFHOrtsdaten.OrtsDetails.Count(sSubject) > 0 Then
                For i = 0 To _FFHOrtsdaten.OrtsDetails.Count(sSubject) - 1
                    ' VB's And binds tighter than Or, so an entry qualifies when it is data type 2
                    ' with the value "ja" (any case), or when it has any other data type. A type-2
                    ' entry with any other value is left out.
                    If _FFHOrtsdaten.OrtsDetails(sSubject, i).ID_Datentyp = 2 And _FFHOrtsdaten.OrtsDetails(sSubject, i).Wert.ToLower = "ja" Or _FFHOrtsdaten.OrtsDetails(sSubject, i).ID_Datentyp <> 2 Then DrawIT = True
                Next i
                ' The category heading is written whenever Schutzstatus has entries, even if none
                ' of them qualify. DrawIT only decides whether the table itself reaches the
                ' document.
                AddPDFPTableCellText(oTable, "Schutzstatus", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 2, 1)
                For i = 0 To _FFHOrtsdaten.OrtsDetails.Count(sSubject) - 1
                    If _FFHOrtsdaten.OrtsDetails(sSubject, i).ID_Datentyp = 2 And _FFHOrtsdaten.OrtsDetails(sSubject, i).Wert.ToLower = "ja" Or _FFHOrtsdaten.OrtsDetails(sSubject, i).ID_Datentyp <> 2 Then AddPDFPTableCellText(oTable, _FFHOrtsdaten.OrtsDetails(sSubject, i).Kriterium_Info, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 2, 1)
                Next i
            End If

            ' The remaining categories come from the Kategorien collection. The comparison ignores
            ' case, so Schutzstatus is never printed twice. Each non-empty category forces the
            ' table to be drawn.
            oCol = _FFHOrtsdaten.OrtsDetails.Kategorien
            For Each sSubject In oCol
                If sSubject.Trim.ToLower <> "Schutzstatus".Trim.ToLower Then
                    If _FFHOrtsdaten.OrtsDetails.Count(sSubject) > 0 Then
                        AddPDFPTableCellText(oTable, sSubject, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 2, 1)
                        DrawIT = True
                        For i = 0 To _FFHOrtsdaten.OrtsDetails.Count(sSubject) - 1
                            AddPDFPTableCellText(oTable, _FFHOrtsdaten.OrtsDetails(sSubject, i).Kriterium, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                            AddPDFPTableCellText(oTable, _FFHOrtsdaten.OrtsDetails(sSubject, i).Wert, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                        Next i
                    End If
                End If
            Next sSubject
            ' When no category produced a row, the header rows built above are discarded and
            ' nothing is added.
            If DrawIT = True Then
                _Doc.Add(oTable)
                NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
            End If
            AddPDF_OrtsDetails = True
        Catch ex As Exception
            AddPDF_OrtsDetails = False
        End Try
    End Function

    ''' <summary>
    ''' Cover page with the report title, the year or period, a site summary table and a warning
    ''' when no species are assigned. It ends with a page break, so the following sections start on
    ''' page two or later.
    ''' </summary>
    Private Function AddPDF_Deckblatt() As Boolean
        Dim oTable As iTextSharp.text.pdf.PdfPTable
        Dim TableColumnWidths As Single()
        Dim FontSize As Integer

        Dim TableBorderWidth As Single = 3
        Dim Color As Color
        Dim i As Integer
        Dim x As Integer

        Try
            ReDim TableColumnWidths(0)
            TableColumnWidths.SetValue(100, 0)

            ' In period mode the subtitle shows the period range, for example 2007-2012 for Jahr
            ' 2010. Otherwise it shows the single year.
            If _IsExportForPeriod Then
                x = GetZeitraumJahrStart(_Jahr)
                i = GetZeitraumJahrEnde(_Jahr)
            Else
                x = _Jahr
                i = _Jahr
            End If

            ' A borderless single-column table: four blank 20-point rows, then the title, a blank
            ' row and the two subtitle lines.
            oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(1, 100, TableColumnWidths, 0, HorizontalAlignment.Center, VerticalAlignment.Top, 0, 0, True, True)
            oTable.KeepTogether = True


            FontSize = 20
            AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, "FFH-Monitoring Bericht", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
            If _IsExportForPeriod Then
                AddPDFPTableCellText(oTable, "für den Berichtszeitraum", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
                AddPDFPTableCellText(oTable, x & "-" & i, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
            Else
                AddPDFPTableCellText(oTable, "für das Jahr", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
                AddPDFPTableCellText(oTable, _Jahr, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
            End If
            _Doc.Add(oTable)
            ' Ten blank lines push the site summary table down the cover page.
            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)


            ' The site summary uses a 20/80 label/value table. The optional rows for FFH area,
            ' location description and region appear only when their trimmed value is non-empty.
            ReDim TableColumnWidths(1)
            TableColumnWidths.SetValue(20, 0)
            TableColumnWidths.SetValue(80, 1)
            oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(2, 100, TableColumnWidths, 1, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)
            oTable.KeepTogether = True

            FontSize = 10
            AddPDFPTableCellText(oTable, "Gebietsname", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, _FFHOrtsdaten.Ortsbezeichnung, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)

            If _FFHOrtsdaten.FFHName.Trim <> "" Then
                AddPDFPTableCellText(oTable, "FFH-Gebiet", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                AddPDFPTableCellText(oTable, _FFHOrtsdaten.FFHName, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            End If
            If _FFHOrtsdaten.Lagebeschreibung.Trim <> "" Then
                AddPDFPTableCellText(oTable, "Lagebeschreibung", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                AddPDFPTableCellText(oTable, _FFHOrtsdaten.Lagebeschreibung, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            End If

            AddPDFPTableCellText(oTable, "MTB/Quadrant", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, _FFHOrtsdaten.MTB & "/" & _FFHOrtsdaten.MTBQ, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            If _FFHOrtsdaten.Region.Trim <> "" Then
                AddPDFPTableCellText(oTable, "Region", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                AddPDFPTableCellText(oTable, _FFHOrtsdaten.Region, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            End If
            AddPDFPTableCellText(oTable, "Koordinaten", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
            ' Coordinates are shown as "Rechtswert; Hochwert" with the reference system name on a
            ' second line of the same cell.
            AddPDFPTableCellText(oTable, _FFHOrtsdaten.Rechtswert & "; " & _FFHOrtsdaten.Hochwert & vbNewLine & _FFHOrtsdaten.EPSGName, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)

            _Doc.Add(oTable)
            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)

            'Wenn im Gebiet keine Arten gefunden werden, einen Hinweis schreiben
            If FFHOrtsdaten.Arten.Count = 0 Then
                ' The notice is a one-column borderless table so that it aligns with the tables
                ' above.
                ReDim TableColumnWidths(0)
                TableColumnWidths.SetValue(100, 0)
                oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(1, 100, TableColumnWidths, 0, HorizontalAlignment.Center, VerticalAlignment.Top, 0, 0, True, True)
                oTable.KeepTogether = True

                FontSize = 10
                AddPDFPTableCellText(oTable, "Achtung: Diesem FFH-Gebiet sind keine Arten in der Datenbank zugeordnet.", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
                _Doc.Add(oTable)
            End If

            ' The page break follows the cover in every case, including when the species warning
            ' was added.
            _Doc.NewPage()
            AddPDF_Deckblatt = True
        Catch ex As Exception
            AddPDF_Deckblatt = False
        End Try
    End Function


    ''' <summary>
    ''' Lists the site visits (Begehungen) whose year lies in the reporting range, one row per visit
    ''' with the date and the observer. The section headline is written lazily on the first match,
    ''' so a range without visits adds nothing to the document.
    ''' </summary>
    Private Function AddPDF_Begehungen() As Boolean
        Dim oTable As iTextSharp.text.pdf.PdfPTable
        Dim TableColumnWidths As Single()
        Dim FontSize As Integer = 7

        Dim TableBorderWidth As Single = 3
        Dim CheckForPeriod As Boolean = False
        Dim PrintIt As Boolean = False
        Dim i As Integer
        Dim x As Integer
        Dim k As Integer
        Dim Color As Color
        Dim oBeg As clsFFHBegehung
        Dim sHeadline As String
        Try
            ReDim TableColumnWidths(1)
            TableColumnWidths.SetValue(15, 0)
            TableColumnWidths.SetValue(85, 1)

            ' x and i hold the inclusive year range: the period bounds in period mode, or Jahr
            ' twice otherwise.
            If _IsExportForPeriod Then
                x = GetZeitraumJahrStart(_Jahr)
                i = GetZeitraumJahrEnde(_Jahr)
            Else
                x = _Jahr
                i = _Jahr
            End If
            oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(2, 100, TableColumnWidths, 1, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)
            oTable.KeepTogether = True

            ' Column headings for the 15/85 date/observer table. The rows are appended in the loop
            ' below.
            AddPDFPTableCellText(oTable, "Datum", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 2)
            AddPDFPTableCellText(oTable, "Bearbeiter", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 2)

            For k = 0 To FFHOrtsdaten.Begehungen.Count - 1
                oBeg = FFHOrtsdaten.Begehungen(k)
                If oBeg.Jahr >= x And oBeg.Jahr <= i Then
                    ' CheckForPeriod marks that the headline was already written. Because the
                    ' headline goes into _Doc before the table is added, it appears above the
                    ' table.
                    If Not CheckForPeriod Then
                        If _IsExportForPeriod Then
                            sHeadline = "Begehungen"
                        Else
                            sHeadline = "Begehungen für das Jahr " & FFHOrtsdaten.Jahr
                            If _IsSearchInSubAreas Then
                                sHeadline = sHeadline & vbNewLine & "(incl. Teilgebiete und Probeflächen)"
                            End If
                        End If
                        AddPDF_Headline(_Doc, sHeadline, True)
                        CheckForPeriod = True
                    End If
                    PrintIt = True
                    ' Dates on or before 1900-01-01 are treated as unknown, and the month/year
                    ' fields are printed instead, such as "5/2010".
                    If oBeg.Datum > New Date(1900, 1, 1) Then
                        AddPDFPTableCellText(oTable, oBeg.Datum, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                    Else
                        AddPDFPTableCellText(oTable, oBeg.Monat & "/" & oBeg.Jahr, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                    End If
                    AddPDFPTableCellText(oTable, oBeg.Beobachter, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                End If
            Next k

            ' Without any matching visit the header-only table is dropped.
            If PrintIt Then
                _Doc.Add(oTable)
                NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
            End If

            AddPDF_Begehungen = True
        Catch ex As Exception
            AddPDF_Begehungen = False
        End Try
    End Function


    ''' <summary>
    ''' Adds a one-column headline table with a bold 11-point centred cell, light gray or white by
    ''' IsLightGray, followed by a blank spacer row. The document is passed in rather than taken
    ''' from _Doc, although every caller passes _Doc.
    ''' </summary>
    Private Function AddPDF_Headline(ByRef oDoc As iTextSharp.text.Document, ByVal sText As String, ByVal IsLightGray As Boolean) As Boolean
        Dim oTable As iTextSharp.text.pdf.PdfPTable
        Dim TableColumnWidths As Single()
        Dim TableCellPadding As Single = 3
        Dim Color As Color
        Try
            ReDim TableColumnWidths(0)
            TableColumnWidths.SetValue(100, 0)
            oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(1, 100, TableColumnWidths, 1, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)
            If IsLightGray Then
                AddPDFPTableCellText(oTable, sText, FontFactory.GetFont("Helvetica", 11, iTextSharp.text.Font.BOLD), System.Drawing.Color.LightGray, HorizontalAlignment.Center, VerticalAlignment.Center, TableCellPadding + 5, 0, 1, 1.1, 3, 1)
            Else
                AddPDFPTableCellText(oTable, sText, FontFactory.GetFont("Helvetica", 11, iTextSharp.text.Font.BOLD), System.Drawing.Color.White, HorizontalAlignment.Center, VerticalAlignment.Center, TableCellPadding + 5, 0, 1, 1.1, 3, 1)
            End If
            AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", 7, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableCellPadding, 0, 0, 1.1, 3, 1)
            oDoc.Add(oTable)
            AddPDF_Headline = True

        Catch ex As Exception
            AddPDF_Headline = False
        End Try
    End Function

    ''' <summary>
    ''' Writes the species observation section in one of two layouts chosen by
    ''' _IsExportBeobachtungen. Vollstaendig prints a headline and an eight-column table of dated
    ''' observations for each species with records in range. Uebersicht prints one combined table
    ''' with a row per loaded species and optional Altnachweis/SDB columns.
    ''' </summary>
    Private Function AddPDF_Beobachtungen() As Boolean
        Dim oTable As iTextSharp.text.pdf.PdfPTable
        Dim TableColumnWidths As Single()
        Dim FontSize As Integer = 7
        Dim TableBorderWidth As Single = 3
        Dim Color As Color
        Dim oArt As clsFFHArt
        Dim sHeadline As String
        Dim BackColor As Color
        Dim m As Integer
        Dim CheckForPeriod As Boolean = False
        Dim i As Integer
        Dim x As Integer
        Dim b As Integer
        Dim p As Integer
        Dim e As Boolean

        Try
            If _IsExportForPeriod Then
                x = GetZeitraumJahrStart(_Jahr)
                i = GetZeitraumJahrEnde(_Jahr)
            Else
                x = _Jahr
                i = _Jahr
            End If

            ' KeinExport matches neither case, so the method only computes the range and returns
            ' True.
            Select Case _IsExportBeobachtungen
                Case eExportBeobachtungen.Vollstaendig
                    ReDim TableColumnWidths(7)
                    TableColumnWidths.SetValue(10, 0)
                    TableColumnWidths.SetValue(20, 1)
                    TableColumnWidths.SetValue(20, 2)
                    TableColumnWidths.SetValue(10, 3)
                    TableColumnWidths.SetValue(10, 4)
                    TableColumnWidths.SetValue(10, 5)
                    TableColumnWidths.SetValue(10, 6)
                    TableColumnWidths.SetValue(10, 7)

                    ' Each species is printed only if its observation count for the period or the
                    ' year is above 0. The first such species starts a new page and writes the
                    ' section headline.
                    For b = 0 To FFHOrtsdaten.Arten.Count - 1
                        oArt = FFHOrtsdaten.Arten.Item(b)
                        If _IsExportForPeriod Then
                            m = oArt.Beobachtungen_Period(_Jahr)
                        Else
                            m = oArt.Beobachtungen_Jahr(_Jahr)
                        End If
                        If m > 0 Then
                            If CheckForPeriod = False Then
                                _Doc.NewPage()
                                If _IsExportForPeriod Then
                                    sHeadline = "Artnachweise für den Berichtszeitraum (" & x & " - " & i & ")"
                                    If _IsSearchInSubAreas Then
                                        sHeadline = sHeadline & vbNewLine & "(incl. Teilgebiete und Probeflächen)"
                                    End If
                                Else
                                    sHeadline = "Artnachweise für das Jahr " & FFHOrtsdaten.Jahr
                                    If _IsSearchInSubAreas Then
                                        sHeadline = sHeadline & vbNewLine & "(incl. Teilgebiete und Probeflächen)"
                                    End If
                                End If
                                AddPDF_Headline(_Doc, sHeadline, True)
                                CheckForPeriod = True
                            End If
                            sHeadline = oArt.DisplayText
                            AddPDF_Headline(_Doc, sHeadline, False)


                            ' A fresh table per species, with the eight column headings repeated
                            ' each time. The widths add up to 100.
                            oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(8, 100, TableColumnWidths, 1, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)
                            AddPDFPTableCellText(oTable, "Datum", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                            AddPDFPTableCellText(oTable, "Nachweistyp", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                            AddPDFPTableCellText(oTable, "Reproduktion", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                            AddPDFPTableCellText(oTable, "Anzahl", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                            AddPDFPTableCellText(oTable, "Einheit", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                            AddPDFPTableCellText(oTable, "Details", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                            AddPDFPTableCellText(oTable, "Anzahl (M)", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                            AddPDFPTableCellText(oTable, "Anzahl (W)", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)

                            ' Observations are indexed from 1 to oArt.Beobachtungen. Each one is
                            ' filtered again by year against x..i, so the table shows only
                            ' in-range rows even though m counted them. Nullable fields go through
                            ' NZ so that empty values print as "".
                            For p = 1 To oArt.Beobachtungen
                                If oArt.Beobachtung(p).Jahr >= x And oArt.Beobachtung(p).Jahr <= i Then
                                    AddPDFPTableCellText(oTable, NZ(oArt.Beobachtung(p).Datum, ""), FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                                    AddPDFPTableCellText(oTable, oArt.Beobachtung(p).Nachweistyp, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                                    AddPDFPTableCellText(oTable, oArt.Beobachtung(p).Reproduktion, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                                    AddPDFPTableCellText(oTable, NZ(oArt.Beobachtung(p).AnzahlDisplayText, ""), FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                                    AddPDFPTableCellText(oTable, oArt.Beobachtung(p).Einheit, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                                    AddPDFPTableCellText(oTable, NZ(oArt.Beobachtung(p).AnzahlDetails, ""), FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                                    AddPDFPTableCellText(oTable, NZ(oArt.Beobachtung(p).AnzahlMaennlich, ""), FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                                    AddPDFPTableCellText(oTable, NZ(oArt.Beobachtung(p).AnzahlWeiblich, ""), FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                                End If
                            Next p
                            _Doc.Add(oTable)
                            NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
                        End If
                    Next b

                ' The column set depends on two flags. The Altnachweis option adds both
                ' "Altnachweis" and "Aktueller Nachweis" columns, and SDB adds one more. With both
                ' on there are 3 + 2 + 1 + 1 = 7 columns: 20+20+12×5 = 100%.
                Case eExportBeobachtungen.Uebersicht
                    If _IsExportAltnachweise Then
                        If _IsExportSDB Then
                            ReDim TableColumnWidths(6)
                            TableColumnWidths.SetValue(20, 0)
                            TableColumnWidths.SetValue(20, 1)
                            TableColumnWidths.SetValue(12, 2)
                            TableColumnWidths.SetValue(12, 3)
                            TableColumnWidths.SetValue(12, 4)
                            TableColumnWidths.SetValue(12, 5)
                            TableColumnWidths.SetValue(12, 6)
                            ' b temporarily carries the column count for CreatePDFPTable and is
                            ' reused afterwards as the species loop index.
                            b = 7
                            ' The hyphen-space form of the last heading is used in the layouts
                            ' with the narrower 12% and 15% columns.
                            sHeadline = "Gesamt- bewertung"
                        Else
                            ReDim TableColumnWidths(5)
                            TableColumnWidths.SetValue(20, 0)
                            TableColumnWidths.SetValue(20, 1)
                            TableColumnWidths.SetValue(15, 2)
                            TableColumnWidths.SetValue(15, 3)
                            TableColumnWidths.SetValue(15, 4)
                            TableColumnWidths.SetValue(15, 5)
                            b = 6
                            sHeadline = "Gesamt- bewertung"
                        End If
                    Else
                        If _IsExportSDB Then
                            ReDim TableColumnWidths(4)
                            TableColumnWidths.SetValue(26, 0)
                            TableColumnWidths.SetValue(26, 1)
                            TableColumnWidths.SetValue(16, 2)
                            TableColumnWidths.SetValue(16, 3)
                            TableColumnWidths.SetValue(16, 4)
                            b = 5
                            sHeadline = "Gesamtbewertung"
                        Else
                            ReDim TableColumnWidths(3)
                            TableColumnWidths.SetValue(30, 0)
                            TableColumnWidths.SetValue(30, 1)
                            TableColumnWidths.SetValue(20, 2)
                            TableColumnWidths.SetValue(20, 3)
                            b = 4
                            sHeadline = "Gesamtbewertung"
                        End If
                    End If

                    ' The heading order here must match the cell order in the loop below,
                    ' otherwise values shift into the wrong columns.
                    oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(b, 100, TableColumnWidths, 1, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)
                    AddPDFPTableCellText(oTable, "Artname", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                    AddPDFPTableCellText(oTable, "wiss. Artname", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                    AddPDFPTableCellText(oTable, "FFH-Status", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                    If _IsExportAltnachweise Then
                        AddPDFPTableCellText(oTable, "Altnachweis", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                    End If
                    If _IsExportSDB Then
                        AddPDFPTableCellText(oTable, "SDB", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                    End If
                    If _IsExportAltnachweise Then
                        AddPDFPTableCellText(oTable, "Aktueller Nachweis", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                    End If
                    AddPDFPTableCellText(oTable, sHeadline, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)

                    For b = 0 To FFHOrtsdaten.Arten.Count - 1


                        ' The section headline is written on the first loop pass, before the table
                        ' is added after the loop, so it precedes the table. With no species the
                        ' loop never runs and neither is written.
                        If CheckForPeriod = False Then
                            If _IsExportForPeriod Then
                                sHeadline = "Artnachweise"
                            Else
                                sHeadline = "Artnachweise für das Jahr " & FFHOrtsdaten.Jahr
                            End If
                            AddPDF_Headline(_Doc, sHeadline, True)
                            CheckForPeriod = True
                        End If
                        oArt = FFHOrtsdaten.Arten.Item(b)
                        AddPDFPTableCellText(oTable, oArt.Art_Deutsch, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                        AddPDFPTableCellText(oTable, oArt.Art_Wissenschaftlich, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                        AddPDFPTableCellText(oTable, oArt.FFH, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                        If _IsExportAltnachweise Then
                            ' The Altnachweis column is marked with "X" when the species has an
                            ' old record or when oArt(x) is true for the period start year x.
                            AddPDFPTableCellText(oTable, If(oArt.HasAltNachweis Or oArt(x), "X", " "), FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)

                        End If
                        If _IsExportSDB Then
                            AddPDFPTableCellText(oTable, If(oArt.IsInSDB, "X", " "), FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                        End If
                        If _IsExportAltnachweise Then
                            ' "Aktueller Nachweis" checks for records from the period start x in
                            ' period mode, or for records in Jahr in single-year mode.
                            If _IsExportForPeriod Then
                                AddPDFPTableCellText(oTable, If(oArt.HasNachweisFrom(x), "X", " "), FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                            Else
                                AddPDFPTableCellText(oTable, If(oArt.HasNachweisIn(_Jahr), "X", " "), FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), Color, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)
                            End If
                        End If

                        ' The overall grade in Bemerkung gets a distinct translucent background
                        ' colour for "A", "B" and "C". Any other text, including empty, stays
                        ' white.
                        Select Case oArt.Bemerkung
                            Case "A"
                                BackColor = System.Drawing.Color.FromArgb(100, 188, 212, 139)
                            Case "B"
                                BackColor = System.Drawing.Color.FromArgb(100, 255, 239, 141)
                            Case "C"
                                BackColor = System.Drawing.Color.FromArgb(100, 253, 162, 154)
                            Case Else
                                BackColor = System.Drawing.Color.White
                        End Select
                        AddPDFPTableCellText(oTable, oArt.Bemerkung, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), BackColor, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, -1, 1.1, 1, 1)

                        ' e records that at least one species row was written. Only then are the
                        ' table and its trailing spacer added.
                        e = True
                    Next b
                    If e Then
                        _Doc.Add(oTable)
                        NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
                    End If
            End Select

            AddPDF_Beobachtungen = True
        Catch ex As Exception
            AddPDF_Beobachtungen = False
        End Try
    End Function

    ''' <summary>
    ''' Writes the KBS assessment tables for every species of one site. Ortsdaten may be the main
    ''' site or one of its sub-areas. IsForPeriod chooses between period and yearly assessments. The
    ''' two ByRef flags let the caller ask for a page break and a site headline before the first
    ''' species that has assessments; both are cleared once used.
    ''' </summary>
    Private Function AddPDF_Bewertungen(ByVal Ortsdaten As clsFFHOrtsDaten, ByVal IsForPeriod As Boolean, ByRef DrawOrtsHeadline As Boolean, ByRef StartNewPage As Boolean) As Boolean
        Dim oTable As iTextSharp.text.pdf.PdfPTable = Nothing
        Dim oInnerTable As iTextSharp.text.pdf.PdfPTable = Nothing
        Dim TableColumnWidths As Single() = Nothing
        Dim FontSize As Integer = 7
        Dim TableBorderWidth As Single = 3
        Dim Color As System.Drawing.Color
        Dim BackColor1 As System.Drawing.Color = System.Drawing.Color.FromArgb(100, 230, 230, 230)
        Dim BackColor2 As System.Drawing.Color = System.Drawing.Color.LightGray
        Dim Bewertung As String = ""
        Dim kriterium As String
        Dim GruppenID As Integer
        Dim Gruppe As String
        Dim x As Integer
        Dim i As Integer
        Dim o As Integer
        Dim k As Integer
        Dim b As clsFFHBewertung
        Dim bs As clsFFHBewertungen
        Dim CheckForPeriod As Boolean
        Dim DrawOrtsSubHeadline As Boolean = False

        Try
            ' Returning False for KeinExport is harmless: SavePDFFile never calls this method in
            ' that mode and ignores the result anyway.
            If _IsExportBewertungen = eExportBewertungen.KeinExport Then
                AddPDF_Bewertungen = False
                Exit Function
            End If

            ' Vollstaendig uses 5/80/15 columns for grade letter, threshold text and check mark.
            ' Uebersicht uses 30/4/46/20 for criterion, grade, threshold text and value.
            Select Case _IsExportBewertungen
                Case eExportBewertungen.Vollstaendig
                    ReDim TableColumnWidths(2)
                    TableColumnWidths.SetValue(5, 0)
                    TableColumnWidths.SetValue(80, 1)
                    TableColumnWidths.SetValue(15, 2)
                Case eExportBewertungen.Uebersicht
                    ReDim TableColumnWidths(3)
                    TableColumnWidths.SetValue(30, 0)
                    TableColumnWidths.SetValue(4, 1)
                    TableColumnWidths.SetValue(46, 2)
                    TableColumnWidths.SetValue(20, 3)
            End Select

            ' i holds the period end only until the first sub-headline has been written. The
            ' criteria loops below reuse i as their counter, and after that point the sub-headline
            ' is never written again within this call.
            If _IsExportForPeriod Then
                x = GetZeitraumJahrStart(_Jahr)
                i = GetZeitraumJahrEnde(_Jahr)
            Else
                x = _Jahr
                i = _Jahr
            End If

            For o = 0 To Ortsdaten.Arten.Count - 1
                If IsForPeriod Then
                    bs = Ortsdaten.Arten(o).BewertungenPeriod
                Else
                    bs = Ortsdaten.Arten(o).Bewertungen
                End If
                ' Species without any assessment in the chosen set are skipped entirely, with no
                ' headline and no table.
                CheckForPeriod = bs.HasItems
                If CheckForPeriod Then
                    ' StartNewPage is ByRef. Clearing it means only the first species with
                    ' assessments breaks the page, and the caller's variable sees the change.
                    If StartNewPage Then
                        StartNewPage = False
                        _Doc.NewPage()
                    End If

                    ' The light-gray site headline "Name (Ortstyp)" is written once per call and
                    ' only when sub-areas are searched, so the main site and each sub-area get
                    ' their own heading. In period mode SavePDFFile passes False and no site
                    ' headline appears.
                    If DrawOrtsHeadline And _IsSearchInSubAreas Then
                        If _IsExportForPeriod Then
                            Gruppe = Ortsdaten.Ortsbezeichnung & " (" & Ortsdaten.Ortstyp & ")"
                        Else
                            Gruppe = Ortsdaten.Ortsbezeichnung & " (" & Ortsdaten.Ortstyp & ")"
                        End If

                        AddPDF_Headline(_Doc, Gruppe, True)
                        DrawOrtsHeadline = False
                    End If

                    ' The white sub-headline naming the period or the year is written once per
                    ' call, before the first species.
                    If Not DrawOrtsSubHeadline Then
                        If _IsExportForPeriod Then
                            Gruppe = "KBS-Bewertungen für den Berichtszeitraum (" & x & " - " & i & ")"
                        Else
                            Gruppe = "KBS-Bewertungen für das Jahr " & FFHOrtsdaten.Jahr
                        End If
                        AddPDF_Headline(_Doc, Gruppe, False)
                        DrawOrtsSubHeadline = True
                    End If

                    ' Every species after the first index gets a blank line above its headline.
                    ' This depends on the index o, not on whether an earlier species was printed.
                    If o > 0 Then
                        NORNERIO.Standard.PDF.Functions.AddPDFText(_Doc, " ", HorizontalAlignment.Center, 0, "Helvetica", 8, 0, NORNERIO.Standard.PDF.Enums.FontStyle.NORMAL)
                    End If

                    Gruppe = Ortsdaten.Arten(o).DisplayText
                    AddPDF_Headline(_Doc, Gruppe, False)

                    ' In overview mode one four-column table collects all groups of this species,
                    ' plus the overall grade added after the group loop. KeepTogether is off so
                    ' that a long table can break across pages.
                    Select Case _IsExportBewertungen
                        Case eExportBewertungen.Uebersicht
                            oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(4, 100, TableColumnWidths, 1, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)
                            oTable.KeepTogether = False
                    End Select

                    ' Only the groups registered in _SummaryIDs are printed, in the order that
                    ' _SummaryIDs.Item returns them. Groups without assessments for this species
                    ' are skipped.
                    For k = 0 To CInt(_SummaryIDs.Count - 1)
                        GruppenID = _SummaryIDs.Item(k).ID_KBSGruppe
                        Gruppe = _SummaryIDs.Item(k).KBSGruppe
                        If bs.Count(GruppenID, False) > 0 Then
                            CheckForPeriod = True
                            Select Case _IsExportBewertungen
                                Case eExportBewertungen.Vollstaendig
                                    ' Full mode writes the group name as its own small table, then
                                    ' one table per criterion with KeepTogether, so a criterion
                                    ' never splits across pages.
                                    oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(3, 100, TableColumnWidths, 1, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)
                                    AddPDFPTableCellText(oTable, Gruppe, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 3, 1)
                                    AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 3, 1)
                                    _Doc.Add(oTable)
                                    For i = 0 To bs.Count(GruppenID, False) - 1
                                        oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(3, 100, TableColumnWidths, 1, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)
                                        oTable.KeepTogether = True
                                        b = bs.Item(GruppenID, i, False)
                                        ' A grade below 1 counts as ungraded. The criterion name
                                        ' then spans two columns with "keine Angabe" in the third;
                                        ' otherwise the name spans all three. Any Kriterium_Info
                                        ' follows in italics on a full-width row.
                                        If b.Bewertung < 1 Then
                                            AddPDFPTableCellText(oTable, b.Kriterium & " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 2, 1)
                                            AddPDFPTableCellText(oTable, "keine Angabe", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), System.Drawing.Color.Empty, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                            If b.Kriterium_Info.Trim <> "" Then
                                                AddPDFPTableCellText(oTable, b.Kriterium_Info & " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.ITALIC), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 3, 1)
                                            End If
                                        Else
                                            AddPDFPTableCellText(oTable, b.Kriterium, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 3, 1)
                                            If b.Kriterium_Info.Trim <> "" Then
                                                AddPDFPTableCellText(oTable, b.Kriterium_Info & " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.ITALIC), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 3, 1)
                                            End If
                                        End If
                                        ' Three rows follow, one each for A, B and C: letter,
                                        ' threshold text and an "X" in the column whose number
                                        ' matches b.Bewertung (1=A, 2=B, 3=C). A blank full-width
                                        ' row closes the criterion.
                                        AddPDFPTableCellText(oTable, "A", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), System.Drawing.Color.Empty, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                        AddPDFPTableCellText(oTable, b.WertA, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                        AddPDFPTableCellText(oTable, If(b.Bewertung = 1, "X", " "), FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), System.Drawing.Color.Empty, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                                        AddPDFPTableCellText(oTable, "B", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), System.Drawing.Color.Empty, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                        AddPDFPTableCellText(oTable, b.WertB, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                        AddPDFPTableCellText(oTable, If(b.Bewertung = 2, "X", " "), FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), System.Drawing.Color.Empty, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                                        AddPDFPTableCellText(oTable, "C", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), System.Drawing.Color.Empty, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                        AddPDFPTableCellText(oTable, b.WertC, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                        AddPDFPTableCellText(oTable, If(b.Bewertung = 3, "X", " "), FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), System.Drawing.Color.Empty, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, -1, 1.1, 1, 1)
                                        AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), System.Drawing.Color.Empty, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 3, 1)
                                        _Doc.Add(oTable)
                                    Next i
                                    ' The group's own result is fetched with the last argument
                                    ' True and printed as an italic line only when its grade is
                                    ' above 0 and it has a name.
                                    b = bs.Item(GruppenID, 0, True)
                                    If b.Bewertung > 0 Then
                                        oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(3, 100, TableColumnWidths, 1, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)
                                        If b.Kriterium.Trim <> "" Then
                                            AddPDFPTableCellText(oTable, b.Kriterium, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.ITALIC), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0.5, 1.1, 2, 1)
                                            Select Case b.Bewertung
                                                Case 1 : Bewertung = "A"
                                                Case 2 : Bewertung = "B"
                                                Case 3 : Bewertung = "C"
                                                Case Else : Bewertung = "keine Angabe"
                                            End Select
                                            AddPDFPTableCellText(oTable, Bewertung, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.ITALIC), System.Drawing.Color.Empty, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, 0.5, 1.1, 1, 1)
                                            AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), System.Drawing.Color.Empty, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 3, 1)
                                        End If
                                        _Doc.Add(oTable)
                                    End If
                                Case eExportBewertungen.Uebersicht
                                    ' The group name becomes a full-width gray row. Each criterion
                                    ' then adds four cells: name, grade letter (empty when
                                    ' ungraded), the threshold text for that grade or "keine
                                    ' Angabe", and the recorded value.
                                    AddPDFPTableCellText(oTable, Gruppe, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), BackColor2, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 4, 1)
                                    For i = 0 To bs.Count(GruppenID, False) - 1
                                        b = bs.Item(GruppenID, i, False)
                                        AddPDFPTableCellText(oTable, b.Kriterium & " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                        Select Case b.Bewertung
                                            Case 1 : Bewertung = "A" : kriterium = b.WertA : Color = System.Drawing.Color.Black
                                            Case 2 : Bewertung = "B" : kriterium = b.WertB : Color = System.Drawing.Color.Black
                                            Case 3 : Bewertung = "C" : kriterium = b.WertC : Color = System.Drawing.Color.Black
                                            Case Else : Bewertung = "" : kriterium = "keine Angabe" : Color = System.Drawing.Color.Black
                                        End Select
                                        AddPDFPTableCellText(oTable, Bewertung, FontFactory.GetFont("Helvetica", FontSize + 2, iTextSharp.text.Font.BOLD, New BaseColor(Color)), System.Drawing.Color.Empty, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                        AddPDFPTableCellText(oTable, kriterium, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                        AddPDFPTableCellText(oTable, b.Wert & " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                    Next i
                                    ' The group result row uses a lighter gray background to set
                                    ' it apart from the criterion rows above it.
                                    b = bs.Item(GruppenID, 0, True)
                                    If b.Bewertung > 0 Then
                                        AddPDFPTableCellText(oTable, b.Kriterium & " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), BackColor1, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                        Select Case b.Bewertung
                                            Case 1 : Bewertung = "A" : kriterium = b.WertA : Color = System.Drawing.Color.Black
                                            Case 2 : Bewertung = "B" : kriterium = b.WertB : Color = System.Drawing.Color.Black
                                            Case 3 : Bewertung = "C" : kriterium = b.WertC : Color = System.Drawing.Color.Black
                                            Case Else : Bewertung = "" : kriterium = "keine Angabe" : Color = System.Drawing.Color.Black
                                        End Select
                                        AddPDFPTableCellText(oTable, Bewertung, FontFactory.GetFont("Helvetica", FontSize + 2, iTextSharp.text.Font.BOLD, New BaseColor(Color)), BackColor1, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                        AddPDFPTableCellText(oTable, kriterium, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), BackColor1, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                        AddPDFPTableCellText(oTable, b.Wert & " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), BackColor1, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                                    End If
                                    ' A blank four-column row separates this group from the next
                                    ' one in the same table.
                                    AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", 7, iTextSharp.text.Font.BOLD), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 4, 1)
                            End Select
                        End If
                    Next k
                End If


                'steht in Vollständig als einzelne Gesamtbewertung nach der Auflistung der Einzelkriterien beim Bewertungstabellenteil
                'steht in Übersicht immer als letzte Zeile des Wertebereichs
                Select Case _IsExportBewertungen
                    Case eExportBewertungen.Vollstaendig
                        ' The overall grade is printed whenever the species has assessments, 1 to
                        ' 3 as A to C and anything else as "keine Angabe". In full mode it is a
                        ' separate two-cell table naming the scientific species name.
                        If bs.HasItems Then
                            oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(3, 100, TableColumnWidths, 1, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)
                            Gruppe = "Gesamtbewertung " & Ortsdaten.Arten(o).Art_Wissenschaftlich
                            AddPDFPTableCellText(oTable, Gruppe, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLDITALIC), System.Drawing.Color.Empty, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 1, 1.1, 2, 1)
                            Select Case bs.Gesamtbewertung
                                Case 1 : Bewertung = "A"
                                Case 2 : Bewertung = "B"
                                Case 3 : Bewertung = "C"
                                Case Else : Bewertung = "keine Angabe"
                            End Select
                            AddPDFPTableCellText(oTable, Bewertung, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLDITALIC), System.Drawing.Color.Empty, HorizontalAlignment.Center, VerticalAlignment.Center, TableBorderWidth, 0, 1, 1.1, 1, 1)
                            _Doc.Add(oTable)
                        End If
                    Case eExportBewertungen.Uebersicht
                        ' In overview mode the overall row goes into the same table created for
                        ' this species, and only here is that table added to the document. An
                        ' overview table therefore reaches the PDF only through this block.
                        If bs.HasItems Then
                            Gruppe = "Gesamtbewertung"
                            AddPDFPTableCellText(oTable, Gruppe, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), BackColor2, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                            Select Case bs.Gesamtbewertung
                                Case 1 : Bewertung = "A" : Gruppe = "hervorragend" : Color = System.Drawing.Color.Black
                                Case 2 : Bewertung = "B" : Gruppe = "gut" : Color = System.Drawing.Color.Black
                                Case 3 : Bewertung = "C" : Gruppe = "mittel bis schlecht" : Color = System.Drawing.Color.Black
                                Case Else : Bewertung = "" : Gruppe = "keine Angabe" : Color = System.Drawing.Color.Black
                            End Select
                            AddPDFPTableCellText(oTable, Bewertung, FontFactory.GetFont("Helvetica", FontSize + 2, iTextSharp.text.Font.BOLD, New BaseColor(Color)), BackColor2, HorizontalAlignment.Center, VerticalAlignment.Top, TableBorderWidth, 0, 0, 1.1, 1, 1)
                            AddPDFPTableCellText(oTable, Gruppe, FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), BackColor2, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                            AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.NORMAL), BackColor2, HorizontalAlignment.Left, VerticalAlignment.Center, TableBorderWidth, 0, 0, 1.1, 1, 1)
                            _Doc.Add(oTable)
                        End If
                End Select

            Next o

            AddPDF_Bewertungen = True
        Catch ex As Exception
            AddPDF_Bewertungen = False
        End Try
    End Function

    ''' <summary>
    ''' Adds a photo documentation section with every .jpg, .tif, .bmp, .gif and .png found by
    ''' clsFileSearch under ImageBasisPath\Nummer_Wert. Each image is drawn with
    ''' MaxPageHeightPercent 42. A blank base path, a missing base folder or no files found return
    ''' False without adding a page.
    ''' </summary>
    Private Function AddPDF_Images() As Boolean
        Dim oTable As iTextSharp.text.pdf.PdfPTable
        Dim TableColumnWidths As Single()
        Dim FontSize As Integer = 7
        Dim TableCellPadding As Single = 3
        Dim Color As Color
        Dim sImagePath As String
        Dim fs As clsFileSearch
        Dim fi As System.IO.FileInfo
        Dim Files As ArrayList
        Try
            ReDim TableColumnWidths(0)
            TableColumnWidths.SetValue(100, 0)
            If _ImageBasisPath.Trim = "" Then
                AddPDF_Images = False
                Exit Function
            End If

            sImagePath = _ImageBasisPath
            ' The trimmed base path is known to be non-empty here, so taking its last character
            ' cannot fail. A backslash is appended before the site number if it is missing.
            If sImagePath.Substring(sImagePath.Length - 1, 1) <> "\" Then sImagePath = sImagePath & "\"
            sImagePath = sImagePath & _FFHOrtsdaten.Nummer_Wert

            If Not System.IO.Directory.Exists(_ImageBasisPath) Then
                AddPDF_Images = False
                Exit Function
            End If

            ' Five Search calls collect the files for each extension into fs.Files.
            fs = New clsFileSearch(sImagePath, "*.*", "*")
            fs.Search(New System.IO.DirectoryInfo(sImagePath), "*.jpg", Nothing)
            fs.Search(New System.IO.DirectoryInfo(sImagePath), "*.tif", Nothing)
            fs.Search(New System.IO.DirectoryInfo(sImagePath), "*.bmp", Nothing)
            fs.Search(New System.IO.DirectoryInfo(sImagePath), "*.gif", Nothing)
            fs.Search(New System.IO.DirectoryInfo(sImagePath), "*.png", Nothing)
            Files = fs.Files
            If Files.Count = 0 Then
                AddPDF_Images = False
                Exit Function
            End If

            ' The section starts on a new page only once files are known to exist, so an empty
            ' folder leaves no blank page.
            _Doc.NewPage()

            oTable = NORNERIO.Standard.PDF.Functions.CreatePDFPTable(1, 100, TableColumnWidths, 0, HorizontalAlignment.Left, VerticalAlignment.Top, 0, 0, True, True)
            AddPDFPTableCellText(oTable, "Fotodokumentation", FontFactory.GetFont("Helvetica", _HeadlineTextSize, iTextSharp.text.Font.BOLD), System.Drawing.Color.LightGray, HorizontalAlignment.Center, VerticalAlignment.Center, TableCellPadding + 5, 0, 1, 1.1, 1, 1)
            AddPDFPTableCellText(oTable, " ", FontFactory.GetFont("Helvetica", FontSize, iTextSharp.text.Font.BOLD), Color, HorizontalAlignment.Center, VerticalAlignment.Center, TableCellPadding, 0, 0, 1.1, 1, 1)
            _Doc.Add(oTable)

            For Each fi In Files
                ' Each path is checked again before drawing, and a file that has disappeared is
                ' skipped. The Boolean result of AddPDF_Image is ignored.
                If System.IO.File.Exists(fi.FullName) Then
                    AddPDF_Image(fi.FullName, "", _HeadlineTextSize, System.Drawing.Color.White, 42)
                End If
            Next fi

            AddPDF_Images = True
        Catch ex As Exception
            AddPDF_Images = False
        End Try
    End Function

    ''' <summary>
    ''' Runs the whole export and returns True only if the PDF file exists at the end. Preconditions
    ''' are a non-Nothing OLEDB connection, a PDF path and a site GUID. The nested Try turns any
    ''' exception into False, and the outer Finally always releases the document objects and closes
    ''' the connection.
    ''' </summary>
    Public Function SavePDFFile() As Boolean
        Dim x As Integer
        Dim b As Boolean
        Dim DrawHead As Boolean
        Try
            Try
                If _App.Database.OLEDBConnection Is Nothing Then SavePDFFile = False : Exit Function


                If _FileName = "" Then
                    SavePDFFile = False
                    Exit Function
                End If
                If _GUIDOrt = "" Then
                    SavePDFFile = False
                    Exit Function
                End If

                ' An existing file is deleted first. If it still exists afterwards, the export
                ' stops with False rather than writing to it.
                If File.Exists(_FileName) Then
                    File.Delete(_FileName)
                End If

                If File.Exists(_FileName) Then
                    SavePDFFile = False
                    Exit Function
                End If

                ' The loader below reads from the database, so the connection must be open before
                ' clsFFHOrtsDaten is constructed.
                If _App.Database.ConnState = ConnectionState.Closed Then _App.Database.OpenConnection()
                ' All loader inputs collected through the properties go in here. The section
                ' writers afterwards rely only on the returned site data and on the export flags.
                _FFHOrtsdaten = New clsFFHOrtsDaten(_App, _SummaryIDs, _GUIDOrt, _Jahr, _NeverVisibleArtIDs, _IsSearchInSubAreas, _EPSG, _AllwaysVisibleArtIDs, _Nummer_Name, _Nummer_Wert, _Lagebeschreibung, _Projektleitung, _FFHName, _MapHeadline, _RegionName, _IDArt_SDB, _IDArt_AltNachweis, _OnlyVisibleArtIDs, _IsExportForPeriod)
                _LastPage = 1
                _PageCount = 0
                ' A4 page with left and right margins of 71 points and top and bottom margins of
                ' 50 points. FileMode.Create writes the PDF directly to _FileName.
                _Doc = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 71, 71, 50, 50)
                _Writer = PdfWriter.GetInstance(_Doc, New FileStream(_FileName, FileMode.Create))
                _Writer.Open()
                _Doc.Open()
                _PDF = New clsFFHPDF(_Doc)

                With _PDF
                    .IsPrintCopyright = _IsPrintedCopyright
                    .IsPrintPageNumbers = _IsPrintedPageNumbers
                    .FirstPage = _FirstPage
                End With
                _Writer.PageEvent = _PDF

                ' The title is the only section whose failure aborts the export. The connection
                ' closed here is closed again in Finally when it is not Nothing.
                If Not AddPDF_Title() Then
                    _App.Database.OLEDBConnection.Close()
                    SavePDFFile = False
                    Exit Function
                End If

                ' The cover page and the compact site header are alternatives. The results of
                ' these and the later section writers are ignored, so a failed section is simply
                ' missing from the report.
                If _IsExportDeckblatt Then
                    AddPDF_Deckblatt()
                Else
                    AddPDF_OrtsHeader()
                End If

                If _IsExportOrtsDetails Then
                    AddPDF_OrtsDetails()
                End If

                ' The site picture comes right after the site details. The map follows the
                ' observations and is gated by the same flag.
                If _IsExportOrtsImages Then
                    AddPDF_Image(_ImageFile, "", _HeadlineTextSize, System.Drawing.Color.White, 0)
                End If

                If _IsExportBeobachtungen <> eExportBeobachtungen.KeinExport Then
                    AddPDF_Beobachtungen()
                End If

                If _IsExportOrtsImages Then
                    AddPDF_Image(_MapFile, _MapHeadline, _HeadlineTextSize, System.Drawing.Color.LightGray, 0)
                End If

                If _IsExportBegehungen Then
                    AddPDF_Begehungen()
                End If

                ' In period mode only the main site is passed, and the period assessments come
                ' from BewertungenPeriod. There is no site headline, and the first species with
                ' assessments gets a new page.
                If _IsExportForPeriod Then
                    DrawHead = False : b = True
                    If _IsExportBewertungen <> eExportBewertungen.KeinExport Then
                        AddPDF_Bewertungen(_FFHOrtsdaten, _IsExportForPeriod, DrawHead, b)
                    End If
                Else

                    ' In single-year mode the main site is passed first with both flags True, so
                    ' it gets a page break and its own headline.
                    DrawHead = True : b = True
                    If _IsExportBewertungen <> eExportBewertungen.KeinExport Then
                        AddPDF_Bewertungen(_FFHOrtsdaten, False, DrawHead, b)
                    End If

                    ' Each sub-area, read through the indexer of _FFHOrtsdaten, gets fresh True
                    ' flags. It therefore starts on its own page with its own headline once it has
                    ' any assessments.
                    If _IsSearchInSubAreas Then
                        For x = 0 To _FFHOrtsdaten.ChildOrte - 1
                            DrawHead = True : b = True
                            If _IsExportBewertungen <> eExportBewertungen.KeinExport Then
                                AddPDF_Bewertungen(_FFHOrtsdaten(x), False, DrawHead, b)
                            End If
                        Next x
                    End If
                End If


                If _IsExportImages Then
                    AddPDF_Images()
                End If

                ' The page number is read before Close. With FirstPage 5 and 3 pages written,
                ' LastPage is 5 + 3 - 1 = 7 and PageCount is 3.
                _LastPage = (_Writer.PageNumber) + _FirstPage - 1
                _PageCount = _Writer.PageNumber

                ' The document is closed before the writer so that the last page is finished
                ' before the file stream is released.
                _Doc.Close()
                _Writer.Close()
                ' Success is judged by the file existing, not by any of the section results.
                If File.Exists(_FileName) Then
                    SavePDFFile = True
                Else
                    SavePDFFile = False
                End If

            Catch ex As Exception
                SavePDFFile = False
            End Try
        Finally
            ' Clearing these references means the next export builds new objects. The connection
            ' is closed here on every path, including the early exits above.
            _PDF = Nothing
            _Doc = Nothing
            _Writer = Nothing
            If _App.Database.OLEDBConnection IsNot Nothing Then _App.Database.OLEDBConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Registers an assessment group in _SummaryIDs and returns the result of its Add call.
    ''' AddPDF_Bewertungen prints only groups registered this way.
    ''' </summary>
    Public Function AddFFHSummary(ByVal ID_KBSGruppe As Integer, ByVal KBSGruppe As String, ByVal ID_KBS As Integer, ByVal ID_Sort As Integer) As Boolean
        Return _SummaryIDs.Add(ID_KBSGruppe, KBSGruppe, ID_KBS, ID_Sort)
    End Function

    ''' <summary>
    ''' Empties the registered groups, after which no group tables are printed in the assessment
    ''' section. Exceptions from Clear become False.
    ''' </summary>
    Public Function ClearFFHSummary() As Boolean
        Try
            ClearFFHSummary = _SummaryIDs.Clear
        Catch ex As Exception
            ClearFFHSummary = False
        End Try
    End Function

    ''' <summary>
    ''' Passes straight through to _SummaryIDs. The constructor sets it to -1.
    ''' </summary>
    Public Property ID_KBS_Gesamtbewertung() As Integer
        Get
            Return _SummaryIDs.ID_KBS_Gesamtbewertung
        End Get
        Set(ByVal Value As Integer)
            _SummaryIDs.ID_KBS_Gesamtbewertung = Value
        End Set
    End Property


    ''' <summary>
    ''' Registers three default assessment groups with group IDs 1 to 3 and sort values 1 to 3, and
    ''' sets ID_KBS_Gesamtbewertung to -1. Callers can replace these through ClearFFHSummary and
    ''' AddFFHSummary before exporting. Any exception during setup is swallowed, leaving the groups
    ''' that were added before it.
    ''' </summary>
    Public Sub New()
        Try
            AddFFHSummary(1, "Zustand der Population", 1091, 1)
            AddFFHSummary(2, "Habitatqualität", 1092, 2)
            AddFFHSummary(3, "Beeinträchtigungen", 1093, 3)
            _SummaryIDs.ID_KBS_Gesamtbewertung = -1
        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
