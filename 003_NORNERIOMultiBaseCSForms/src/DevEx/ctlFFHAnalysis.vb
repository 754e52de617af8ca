' Holds the settings and state for a user control that shows an FFH analysis either as a grid
' table or as a Sankey diagram, with header buttons for export. Callers set the filter properties
' (year, species, groups, state, regions, ratings, places) and then assign Application, whose
' setter builds the context menu and runs InitControl. The constructor docks both views to fill
' the control and hides the grid. InitControl then hides both views and all export buttons, so the
' control stays blank until other code shows them.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_5
Imports NORNERIO.Standard.DevEx
Imports DevExpress.XtraEditors

Namespace DevEx
Partial Public Class ctlFFHAnalysis

    Private _App As BaseClasses.clsApplication = Nothing
    Private _IsFirstLoad As Boolean = True
    Private _DoWork As Boolean = False
    Private _IsInit As Boolean = False
    Private _GUID_Ort As String = ""
    Private ReadOnly _MenuHelfer As clsContextMenu = New clsContextMenu
    Private _ContextMenu As DevExpress.Utils.Menu.DXPopupMenu = Nothing

    Public Event LoadFFHData As LoadFFHDataEventHandler

    'Die ID des Menüelementes zum Exportieren als XLS/XLSX
    'Die ID des Menüelementes zum Exportieren als PDF

    Public ReadOnly Property DoWork As Boolean
        Get
            Return _DoWork
        End Get
    End Property

    ''' <summary>
    ''' The raw value is stored as given, and every read returns it passed through FormatGUID_Std,
    ''' so reading the property back may not give the exact string that was set.
    ''' </summary>
    Public Property GUID_Ort As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            _GUID_Ort = value
        End Set
    End Property

    Public Property Mode As eFFHMode = eFFHMode.Tabelle
    Public Property CancelRequested As Boolean = False
    Public Property IsUseAnzahl As Boolean = False
    Public Property IsUseTGInfos As Boolean = False
    Public Property IsUseUGBewertungen As Boolean = False
    Public Property IsUsePartPlaces As Boolean = False
    Public Property IsUseRatings_Year As Boolean = False
    Public Property IsUseCRatings As Boolean = False
    Public Property TableModus As eTableModus = eTableModus.Entwicklung
    ''' <summary>
    ''' Assigning Nothing to an Integer gives 0, so the years and IDs here and below start at 0, not
    ''' at an empty value.
    ''' </summary>
    Public Property EndJahr As Integer = Nothing
    Public Property StartJahr As Integer = Nothing
    Public Property EPSG As Integer = 4326

    Public ReadOnly Property Period As Integer
        Get
            ' Worked out again on each read from Jahr through _App, so Application must be set
            ' before this is read, or _App is still Nothing.
            Return _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)
        End Get
    End Property

    Public Property Jahr As Integer = Nothing
    Public Property ID_Art As Integer = Nothing
    Public Property ID_Artengruppe As Integer = Nothing
    Public Property ID_SpezielleGruppe As Integer = Nothing
    ''' <summary>
    ''' Nothing here is the enum's zero value, not an unset state.
    ''' </summary>
    Public Property Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = Nothing
    Public Property SanKeyMode As eFFHSanKeyMode = eFFHSanKeyMode.Erhaltungszustand


    ''' <summary>
    ''' These lists start empty rather than Nothing, so code that runs before a caller assigns them
    ''' can enumerate them.
    ''' </summary>
    Public Property BioGeoReg As List(Of String) = New List(Of String)
    Public Property Ratings As List(Of String) = New List(Of String)
    Public Property Orte As List(Of String) = New List(Of String)

    Private _ErloscheneOrte As HashSet(Of String) = Nothing
    ''' <summary>
    ''' Keys are compared ignoring case, so GUIDs written in upper and lower case map to the same
    ''' place.
    ''' </summary>
    Private ReadOnly _UGOrte As Dictionary(Of String, BaseClasses.clsOrt) = New Dictionary(Of String, BaseClasses.clsOrt)(StringComparer.OrdinalIgnoreCase)
    Private _Verlauf As ctlFFHBewertungsverlauf = Nothing
    Private ReadOnly _KBSSpalte As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)
    Private ReadOnly _KBSKennung As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
    Private ReadOnly _KBSVorgaenger As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
    Private ReadOnly _KBSGueltigkeiten As Dictionary(Of Integer, List(Of Integer())) = New Dictionary(Of Integer, List(Of Integer()))
    Private ReadOnly _KBSMehrdeutig As HashSet(Of String) = New HashSet(Of String)
    Private ReadOnly _KBSMitWert As HashSet(Of Integer) = New HashSet(Of Integer)
    Private ReadOnly _KBSMitBewertung As HashSet(Of Integer) = New HashSet(Of Integer)
    Private ReadOnly _KBSAngelegt As HashSet(Of Integer) = New HashSet(Of Integer)
    Private cmdExportXLS As ButtonsPanelControl.GroupBoxButton = Nothing
    Private cmdExportPDF As ButtonsPanelControl.GroupBoxButton = Nothing
    Private cmdExportImage As ButtonsPanelControl.GroupBoxButton = Nothing

    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            ' An assignment of Nothing is ignored and keeps the previous application. Each
            ' non-null assignment rebuilds the context menu and calls InitControl again.
            If (value Is Nothing) Then Exit Property

            _App = value
            CreateContextMenu()
            InitControl()
        End Set
    End Property

    Public ReadOnly Property hWnd As Integer
        Get
            ' Reading Handle creates the window handle if it does not exist yet.
            Dim tempHandle As System.IntPtr = Me.Handle
            Dim iHandle As Integer = CInt(tempHandle)
            Return iHandle
        End Get
    End Property

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        FortschrittAnordnen()
        CreateHeaderButtons()

        'Positionen setzen. Man kann sows schieflaufen lassen
        GridControl.Dock = DockStyle.Fill
        ' Both views fill the whole control and lie on top of each other, so only one of them
        ' should be visible at a time.
        SankeyDiagramControl.Dock = DockStyle.Fill
        GridControl.Visible = False

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        ' Processes pending window messages so the cursor reset takes effect straight away.
        System.Windows.Forms.Application.DoEvents()
    End Sub

#Region "Control Ebene"
    Public Sub InitControl()

        ' Once _IsInit is True, later calls from the Application setter change nothing.
        If (_IsInit) Then Exit Sub

        SetzeKopfsymbole()

        ' The three export buttons are declared as Nothing, so they must be assigned before this
        ' runs. The constructor calls CreateHeaderButtons before Application can be set.
        cmdExportPDF.Visible = False
        cmdExportXLS.Visible = False
        cmdExportImage.Visible = False

        GridControl.Visible = False
        SankeyDiagramControl.Visible = False

    End Sub
#End Region

End Class
End Namespace
