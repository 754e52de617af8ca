' Partial class of the ctlAnalysis user control that holds its state and its public settings:
' backing fields for each analysis family, the properties that expose them, and the constructor
' and Init that prepare the embedded grid and chart. Setting Application is the entry point: it
' stores the application object, builds a fresh GUID collection for it and calls Init, which reads
' titles, colours and fonts from that object. Several getters read straight from the
' GridGroupingControl or ChartControl, so they reflect the current selection and series rather
' than cached values. The settings from the registry go through the same Application object, and
' these getters and setters do nothing useful while it is Nothing.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsOrt.eGebietsliste
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsListBook
Imports NORNERIO.MultiBaseCS.DataRetrieval


Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces


Imports System.Drawing.Drawing2D
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses.Enums
Imports Syncfusion.Windows.Forms.Chart
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.GridHelperClasses.Windows
Imports MultiSelectionListBox

Partial Public Class ctlAnalysis
    Inherits UserControl

    ''' <summary>
    ''' Declared WithEvents so that handlers using Handles on the progress form attach whenever a
    ''' form instance is assigned here.
    ''' </summary>
    Private WithEvents _Progress As frmProgress

    ''' <summary>
    ''' Starts as Nothing; being WithEvents, its handlers only fire once a menu strip has been
    ''' assigned.
    ''' </summary>
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing

#Region "Errors"
    'Bei der KOmbination BatBase Analysekopf/ Analyse
    Public Property ErrorsTable As DataTable

    ''' <summary>
    ''' Second error table, kept next to ErrorsTable; which of the two is shown can follow the
    ''' IsShowJoinedData switch.
    ''' </summary>
    Public Property ErrorsTableJoined As DataTable

    ''' <summary>
    ''' Backing store for CheckData; the property passes the structure through unchanged.
    ''' </summary>
    Private _CheckData As clsCheck_MBCS.udtCheckData

    Public Property CheckData As clsCheck_MBCS.udtCheckData
        Get
            Return _CheckData
        End Get
        Set(value As clsCheck_MBCS.udtCheckData)
            _CheckData = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Persisted per user in the registry under the application title and cRegistryName, so the
    ''' choice survives restarts. Without an Application object the getter reports False and the
    ''' setter drops the value.
    ''' </summary>
    Public Property IsShowJoinedData As Boolean
        Get
            If Application Is Nothing Then Return False

            ' The last argument is "1", the same text the setter writes for True; the stored text
            ' is converted to the Boolean result.
            Return Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "IsShowJoinedData", "1")
        End Get
        Set(value As Boolean)
            If Application Is Nothing Then Exit Property

            ' Writes "1" for True and "0" for False, so the getter's conversion reads it back to
            ' the same value.
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "IsShowJoinedData", IIf(value, "1", "0"))
        End Set
    End Property

    '''' <summary>
    '''' Liest die GUIDs  aller selektierter im Grid ausgebener Daten.
    '''' </summary>

    ReadOnly Property GUIDs_Daten As List(Of String)
        Get
            ' Collects the distinct Daten GUIDs of the selected grid rows; an empty selection
            ' gives an empty list.
            Dim GUIDs As New List(Of String)
            Dim GUID As String

            With GridGroupingControl
                For Each SelRec As SelectedRecord In CType(CType(GridGroupingControl.Table, Syncfusion.Grouping.Table).SelectedRecords, Syncfusion.Grouping.SelectedRecordsCollection)
                    ' Only rows whose KeyFieldName equals "GUID_Daten" are used, ignoring case and
                    ' surrounding spaces; a Nothing value becomes "" through NZ and is skipped.
                    If NZ(SelRec.Record.GetData().Item("KeyFieldName"), "").ToString.Trim.ToLower <> "GUID_Daten".ToLower Then Continue For

                    ' Rows whose KeyValue is not a valid GUID are dropped silently instead of
                    ' raising an error.
                    If IsGUID(NZ(SelRec.Record.GetData().Item("KeyValue"), "").ToString.Trim) = False Then Continue For

                    GUID = FormatGUID_Std(NZ(SelRec.Record.GetData().Item("KeyValue"), "").ToString.Trim)

                    ' Duplicates are checked after FormatGUID_Std, so two rows carrying the same
                    ' value in the accepted input form end up as one entry.
                    If GUIDs.Contains(GUID) Then Continue For

                    GUIDs.Add(GUID)
                Next
            End With

            Return GUIDs
        End Get
    End Property

    ReadOnly Property GUIDs_Ort As List(Of String)
        Get
            ' Same scan as GUIDs_Daten, but keeps only rows whose KeyFieldName is "GUID_Ort".
            Dim GUIDs As New List(Of String)
            Dim GUID As String

            With GridGroupingControl
                For Each SelRec As SelectedRecord In CType(CType(GridGroupingControl.Table, Syncfusion.Grouping.Table).SelectedRecords, Syncfusion.Grouping.SelectedRecordsCollection)
                    If NZ(SelRec.Record.GetData().Item("KeyFieldName"), "").ToString.Trim.ToLower <> "GUID_Ort".ToLower Then Continue For

                    If IsGUID(NZ(SelRec.Record.GetData().Item("KeyValue"), "").ToString.Trim) = False Then Continue For

                    GUID = FormatGUID_Std(NZ(SelRec.Record.GetData().Item("KeyValue"), "").ToString.Trim)

                    If GUIDs.Contains(GUID) Then Continue For

                    GUIDs.Add(GUID)
                Next
            End With

            Return GUIDs
        End Get
    End Property

    Private _Title As String = ""

    ReadOnly Property Title As String
        Get
            Return _Title
        End Get
    End Property

    ReadOnly Property NumRows As Integer
        Get
            ' Counts the records of the top-level table of the grid's data, not the visible
            ' display rows.
            Return CType(GridGroupingControl.Table, Syncfusion.Grouping.Table).Records.Count
        End Get
    End Property

    ReadOnly Property NumColumns As Integer
        Get
            Return GridGroupingControl.AllColumns.Count
        End Get
    End Property

    Property GroupListFields As clsGroupList.udtGroupListFields
        Get
            Return _GroupListFields
        End Get
        Set(value As clsGroupList.udtGroupListFields)
            _GroupListFields = value
        End Set
    End Property

    ReadOnly Property IsShowErrors() As Boolean
        Get
            Return _ShowErrors
        End Get
    End Property

    Private _WorkedItems As Integer = 0


    ReadOnly Property WorkedItems() As String
        Get
            ' Returns the item counter as text produced by FormatTausendertrennzeichen, so callers
            ' get a display string, not a number.
            Return FormatTausendertrennzeichen(_WorkedItems)
        End Get
    End Property


    ReadOnly Property LastErrorMsg() As String
        Get
            Return _LastErrorMsg
        End Get
    End Property

    Private ReadOnly Property SpatialData() As clsSpatialData
        Get
            ' Created lazily on first access using the application object current at that moment;
            ' a later change of Application does not replace this instance.
            If Me._SpatialData Is Nothing Then
                Me._SpatialData = New clsSpatialData(Me._App)
            End If

            Return Me._SpatialData
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return Me._App
        End Get
        Set(value As clsApplication)
            ' Setting the application is the control's initialisation step: the value must not be
            ' Nothing, because Init dereferences _App at once.
            Me._App = value

            ' Any GUID collection assigned earlier through GUIDs is replaced here, so GUIDs must
            ' be set after Application.
            Me._GUIDs = New clsGUIDCollection(Me._App)

            ' Init copies grid and chart settings from _App, so changes to those options after
            ' this point reach the control only when Init runs again.
            Init()
        End Set
    End Property

    ''' <summary>
    ''' Starts at the enum value 0 until an analysis sets it.
    ''' </summary>
    Private _AnalysisType As eAnalysisType = 0

    ReadOnly Property AnalysisType() As eAnalysisType
        Get
            Return Me._AnalysisType
        End Get
    End Property

    Private _AnalysisTypeBatBase As eAnalysisTypeBatBase = eAnalysisTypeBatBase.Nicht_Festgelegt

    ReadOnly Property AnalysisTypeBatBase() As eAnalysisTypeBatBase
        Get
            Return Me._AnalysisTypeBatBase
        End Get
    End Property

    ''' <summary>
    ''' Maps integer positions to axis labels; the dictionary is created with the control and starts
    ''' empty.
    ''' </summary>
    Private _OrogrammAxisNames As New Dictionary(Of Integer, String)


    Private _ShowProgress As Boolean = True   ' Fortschrittsbalken zeigen
    Private _WorkState As eWorkState = ctlAnalysis.eWorkState.NoWork
    Private _DataSourceMode As eDataSourceMode

    Private _ShowControl As Boolean = False
    Private _HasChart As Boolean = False
    Private _HasGrid As Boolean = False

    ''' <summary>
    ''' Initialised to an empty list so that code reading it never meets Nothing unless it is
    ''' reassigned.
    ''' </summary>
    Private _Ringnummern As List(Of String) = New List(Of String)

    Private _BatBase_Zeitraum_Artensteckbrief As Boolean = False
    Private _BatBase_UseAllDataFromRingnummer As Boolean = True

    Private _BatBase_Zeitraum_ModusBeriWF As eBatBaseZeitraumModusBeriWF
    Private _BatBase_Zeitraum_Beringung As eBatBaseZeitraum
    Private _BatBase_Zeitraum_Wiederfund As eBatBaseZeitraum
    Private _BatBase_Zeitraeume As New List(Of String)
    Private _BatBase_Bundeslaender As New List(Of Integer)
    Private _BatBase_StartJahr As Integer = 0

    ''' <summary>
    ''' Jahr, bis zu dem die Daten für eine Ringnummer eingefügt werden. Alles was dann beringt ist, wird ausgegrenzt.
    ''' </summary>
    Private _BatBase_EndJahr As Integer = 0

    Private _BatBase_ShapeFile As String = ""
    Private _BatBase_ShapeField As String = ""
    Private _BatBase_JoinWinter As Boolean = True
    Private _BatBase_ResultPercent As Boolean = False
    Private _BatBase_UseAnsprechberinger As Boolean = False

    ''' <summary>
    ''' Created empty at construction, like the other list fields below.
    ''' </summary>
    Private _Gebietsliste_ShapeAttributeFields As List(Of String) = New List(Of String)
    Private _Gebietsliste_ShapeFilePath As String = ""
    Private _Gebietsliste_ShapeElementsFieldName As String = ""
    Private _Gebietsliste_ShapeElementsFieldValues As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Holds enum value 0 until a shape file's coordinate system is set.
    ''' </summary>
    Private _Gebietsliste_ShapeFile_EPSG As clsCoordinateSystems.eKnownEPSGSystems = 0

    Private _Bundesland As eBundeslaender = eBundeslaender.Deutschland
    Private _ID_ArtenTyp As Integer = 140   ' 140 = Vögel lt. eArtentyp
    Private _JoinSynonyme As Boolean = True
    Private _StartZeitraum1 As Integer = 0
    Private _StartZeitraum2 As Integer = 0
    Private _StartZeitraum3 As Integer = 0
    Private _StartZeitraum4 As Integer = 0


    Private _IsGridInit As Boolean = False

    Private _Biber_Jahr As Integer = 2000
    Private _Biber_ShapeFilePath As String = ""
    Private _Biber_ShapeField As String = ""
    Private _Biber_ShapeFile_EPSG As Integer = 0
    Private _Biber_ExtendedList As Boolean = False
    Private _Biber_UsePreYears As Boolean = False


    Private _RangeList_Raster As eRasterType = eRasterType.LAEA10
    Private _RangeList_RasterGenauigkeit As eToleranz = eToleranz.genau_500_bis_1000_m
    Private _RangeList_Bundesland As eBundeslaender = eBundeslaender.Deutschland


    Private _ShowErrors As Boolean = False
    Private _LastErrorMsg As String = ""
    Private _IsAddSerieToChart As Boolean = False
    Private _ChartAusrichtung As eAusrichtung = eAusrichtung.Hoch

    Private _Wolf_Wolfsjahr As Integer = 0


    Private _MaxHeight As Integer = 1300
    Private _MinHeight As Integer = 100
    Private _StepHeight As Integer = 100
    Private _HeightShowNoValue As Boolean = True
    Private _HeightShowLower As Boolean = True
    Private _HeightShowHeigher As Boolean = True

    ''' <summary>
    ''' Initialised by auto-property defaults, so it holds Intersects (and SPA mode 0) until
    ''' the caller sets otherwise.
    ''' </summary>
    Property Rasterfrequenz_IntersectsMode As eRasterfrequenzIntersectsMode = eRasterfrequenzIntersectsMode.Intersects
    Property SPAAuswertung_Modus As eSPAAuswertungModus
    Property SPAGUID_Herkunft As String = ""

    ''' <summary>
    ''' Untyped Hashtable, so keys and values are Object and need casts when read back.
    ''' </summary>
    Private _Ringnummer_Data As New Hashtable

    ''' <summary>
    ''' SortedList keeps its entries ordered by key; every key must be non-Nothing and comparable
    ''' with the others, or Add throws.
    ''' </summary>
    Private _Ringnummer_Sorted As New SortedList

#Region "Constructor"
    ''' <summary>
    ''' Both views are docked to fill the same area and start hidden, so only the visible flag
    ''' decides which one the user sees.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        Me.GridGroupingControl.Dock = DockStyle.Fill
        Me.ChartControl.Dock = DockStyle.Fill

        Me.GridGroupingControl.Visible = False
        Me.ChartControl.Visible = False

        ' Chart printing is set to colour and landscape once here; Init does not touch these
        ' settings.
        Me.ChartControl.PrintDocument.ColorMode = ChartPrintColorMode.Color

        Me.ChartControl.PrintDocument.DefaultPageSettings.Landscape = True

        ' Gives GroupListFields a fresh default structure before any caller sets it.
        _GroupListFields = New clsGroupList.udtGroupListFields
    End Sub

    ' Anwendung initialisieren
    Sub Init()
        ' Reads _App directly, so it may only run after Application has been set; the setter calls
        ' it in that order.
        With Me.GridGroupingControl

            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName

            ' The grid is display-only; all data changes come from code.
            .IsReadOnly = True

            .IsUseAutoColumnWidths = True

            ' Keine Veränderung der Zeilenhöhe durch den Nutzer
            .AllowUserResizeRows = False

            ' Kontextmenu auf Heder
            .InternContextmenuOnHeaders_Enabled = True
            ' These two flags only take effect because the header context menu is enabled on the
            ' line above.
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True

            ' Farbe für selektierte Daten laden
            .SelectionBackColor = _App.System.SelectionColor

            ' Row size and font follow the user's view options at the time Init runs.
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

        Me.ChartControl.ShowToolbar = True
        Me.ChartControl.ShowToolbarInImage = False

        ' The filter bar gets an empty description and a fixed German title.
        Me.SimpleFilterBar.HeaderDescription = ""
        Me.SimpleFilterBar.HeaderTitle = "Daten filtern"

        ' Clears the status text left over from the designer.
        Me.lblStatus.Text = ""
    End Sub


#End Region

#Region "Properties"

#Region "BatBase"

    Public Property BatBase_Zeitraeume As List(Of String)
        Get
            ' Assigning to the property name sets the getter's return value, so this returns the
            ' stored list itself; callers that change it change the control's state.
            BatBase_Zeitraeume = _BatBase_Zeitraeume
        End Get
        Set(value As List(Of String))
            ' Stores the caller's list by reference, not as a copy.
            _BatBase_Zeitraeume = value
        End Set
    End Property

    Public Property BatBase_Bundeslaender As List(Of Integer)
        Get
            Return _BatBase_Bundeslaender
        End Get
        Set(value As List(Of Integer))
            _BatBase_Bundeslaender = value
        End Set
    End Property

    Public Property Biber_Jahr As Integer
        Get
            Return _Biber_Jahr
        End Get
        Set(value As Integer)
            _Biber_Jahr = value
        End Set
    End Property


    Public Property Biber_ShapeFilePath As String
        Get
            Return _Biber_ShapeFilePath
        End Get
        Set(value As String)
            ' Trims leading and trailing spaces; a Nothing value throws here because Trim is
            ' called on it.
            _Biber_ShapeFilePath = value.Trim
        End Set
    End Property

    Public Property Biber_ExtendedList As Boolean
        Get
            Return _Biber_ExtendedList
        End Get
        Set(value As Boolean)
            _Biber_ExtendedList = value
        End Set
    End Property

    Public Property Biber_UsePreYears As Boolean
        Get
            Return _Biber_UsePreYears
        End Get
        Set(value As Boolean)
            _Biber_UsePreYears = value
        End Set
    End Property

    Public Property Biber_ShapeField As String
        Get
            Return _Biber_ShapeField
        End Get
        Set(value As String)
            ' Same trimming rule as Biber_ShapeFilePath, so Nothing is not accepted.
            _Biber_ShapeField = value.Trim
        End Set
    End Property

    Public Property BatBase_ResultPercent As Boolean
        Get
            Return _BatBase_ResultPercent
        End Get
        Set(value As Boolean)
            _BatBase_ResultPercent = value
        End Set
    End Property

    Public Property BatBase_UseAnsprechberinger As Boolean
        Get
            Return _BatBase_UseAnsprechberinger
        End Get
        Set(value As Boolean)
            _BatBase_UseAnsprechberinger = value
        End Set
    End Property

    Public Property BatBase_StartJahr As Integer
        Get
            Return _BatBase_StartJahr
        End Get
        Set(value As Integer)
            _BatBase_StartJahr = value
        End Set
    End Property

    Public Property BatBase_EndJahr As Integer
        Get
            Return _BatBase_EndJahr
        End Get
        Set(value As Integer)
            _BatBase_EndJahr = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Default property, so ctl(i) reads or sets the visibility of chart series i.
    ''' </summary>
    Default Property ChartSeriesVisible(ByVal Index As Integer) As Boolean
        Get
            ' An index out of range, for example 3 on a chart with three series (valid 0 to 2),
            ' reads as False instead of throwing.
            If Index < 0 Then Return False
            If Index > Me.ChartControl.Series.Count - 1 Then Return False

            Return Me.ChartControl.Series(Index).Visible

        End Get
        Set(ByVal Value As Boolean)
            ' An out-of-range index is ignored without an error.
            If Index < 0 Then Return
            If Index > Me.ChartControl.Series.Count - 1 Then Return

            ' BeginUpdate and EndUpdate bracket the changes so the chart redraws once after the
            ' series, its legend entry and the style are all updated.
            Me.ChartControl.BeginUpdate()

            Me.ChartControl.Series(Index).Visible = Value
            ' The legend entry is switched together with the series so a hidden series leaves no
            ' legend item.
            Me.ChartControl.Series(Index).LegendItem.Visible = Value

            RefreshStyle()

            Me.ChartControl.EndUpdate()
        End Set
    End Property

    Public Property BatBase_JoinWinter As Boolean
        Get
            Return _BatBase_JoinWinter
        End Get
        Set(value As Boolean)
            _BatBase_JoinWinter = value
        End Set
    End Property

    Public Property BatBase_UseAllDataFromRingnummer As Boolean
        Get
            Return _BatBase_UseAllDataFromRingnummer
        End Get
        Set(value As Boolean)
            _BatBase_UseAllDataFromRingnummer = value
        End Set
    End Property

    Public Property BatBase_Zeitraum_ModusBeriWF As eBatBaseZeitraumModusBeriWF
        Get
            Return _BatBase_Zeitraum_ModusBeriWF
        End Get
        Set(value As eBatBaseZeitraumModusBeriWF)
            _BatBase_Zeitraum_ModusBeriWF = value
        End Set
    End Property

    Public Property BatBase_Zeitraum_Wiederfund As eBatBaseZeitraum
        Get
            Return _BatBase_Zeitraum_Wiederfund
        End Get
        Set(value As eBatBaseZeitraum)
            _BatBase_Zeitraum_Wiederfund = value
        End Set
    End Property

    Public Property BatBase_Zeitraum_Beringung As eBatBaseZeitraum
        Get
            Return _BatBase_Zeitraum_Beringung
        End Get
        Set(value As eBatBaseZeitraum)
            _BatBase_Zeitraum_Beringung = value
        End Set
    End Property

    Public Property BatBase_Zeitraum_Artensteckbrief As Boolean
        Get
            Return _BatBase_Zeitraum_Artensteckbrief
        End Get
        Set(value As Boolean)
            _BatBase_Zeitraum_Artensteckbrief = value
        End Set
    End Property


    ''' <summary>
    ''' Nullable date: Nothing means no winter start is set.
    ''' </summary>
    Public Property BatBase_Zeitraum_Winter_Start() As Date?
        Get
            Return _BatBase_Zeitraum_Winter_Start
        End Get
        Set(value As Date?)
            _BatBase_Zeitraum_Winter_Start = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable like the start date; Nothing means no winter end is set.
    ''' </summary>
    Public Property BatBase_Zeitraum_Winter_Ende() As Date?
        Get
            Return _BatBase_Zeitraum_Winter_Ende
        End Get
        Set(value As Date?)
            _BatBase_Zeitraum_Winter_Ende = value
        End Set
    End Property

    Public Property DataSourceMode As eDataSourceMode
        Get
            Return Me._DataSourceMode
        End Get
        Set(value As eDataSourceMode)
            Me._DataSourceMode = value
        End Set
    End Property


#Region "GUID"
    ''' <summary>
    ''' Only WolfRasterliste, Wolf and Biberrevierliste return True; every other analysis type,
    ''' including all commented-out cases, falls to Case Else and returns False.
    ''' </summary>
    Public ReadOnly Property CanWorkDataBaseWithoutGUIDs(ByVal Type As eAnalysisType) As Boolean
        Get
            Select Case Type
                ' set aside: no eAnalysisType.BaseXOrt in this version
'                Case eAnalysisType.BaseXOrt
'                    Return True
                ' set aside: no eAnalysisType.XBase in this version
'                Case eAnalysisType.XBase
'                    Return True
                ' set aside: no eAnalysisType.BaseXMehrereZeitraeume in this version
'                Case eAnalysisType.BaseXMehrereZeitraeume
'                    Return True
                ' set aside: no eAnalysisType.BaseXZeitschiene in this version
'                Case eAnalysisType.BaseXZeitschiene
'                    Return True
                ' set aside: no eAnalysisType.GebietslisteXZeitschiene in this version
'                Case eAnalysisType.GebietslisteXZeitschiene
'                    Return True
                ' set aside: no eAnalysisType.GUIDPoint in this version
'                Case eAnalysisType.GUIDPoint
'                    Return True
                ' set aside: no eAnalysisType.Ortsliste in this version
'                Case eAnalysisType.Ortsliste
'                    Return True
                ' set aside: no eAnalysisType.Shapeliste in this version
'                Case eAnalysisType.Shapeliste
'                    Return True
                ' set aside: no eAnalysisType.SPANachDatum in this version
'                Case eAnalysisType.SPANachDatum
'                    Return True
                ' set aside: no eAnalysisType.ExtremeWerte in this version
'                Case eAnalysisType.ExtremeWerte
'                    Return True
                Case eAnalysisType.WolfRasterliste
                    Return True
                Case eAnalysisType.Wolf
                    Return True
                Case eAnalysisType.Biberrevierliste
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Replaced by a new collection whenever Application is set, so a value assigned here before
    ''' that is lost.
    ''' </summary>
    Public Property GUIDs() As clsGUIDCollection
        Get
            Return Me._GUIDs
        End Get
        Set(ByVal value As clsGUIDCollection)
            Me._GUIDs = value
        End Set
    End Property


#End Region

#Region "Anzeige"

    Property ShowProgress As Boolean
        Get
            Return Me._ShowProgress
        End Get
        Set(ByVal Value As Boolean)
            Me._ShowProgress = Value
        End Set
    End Property

    ReadOnly Property ShowControl As Boolean
        Get
            Return Me._ShowControl
        End Get
    End Property


    ''' <summary>
    ''' Read-only from outside; the backing flag starts False.
    ''' </summary>
    ReadOnly Property HasGrid() As Boolean
        Get
            Return Me._HasGrid
        End Get
    End Property

    ''' <summary>
    ''' Read-only from outside; the backing flag starts False.
    ''' </summary>
    ReadOnly Property HasChart() As Boolean
        Get
            Return Me._HasChart
        End Get
    End Property

    ReadOnly Property CountSeries As Integer
        Get
            ' Read live from the chart, so it changes as series are added or removed.
            Return Me.ChartControl.Series.Count
        End Get
    End Property

#End Region

#End Region

End Class
