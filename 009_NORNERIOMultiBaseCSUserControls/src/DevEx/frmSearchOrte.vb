' Search dialog that queries Orte records through clsOrte, shows them as a grid or a map, and
' hands the chosen GUID_Ort values back after OK. Callers set Application, which runs InitForm,
' and then the filter properties; a real filter change raises _MustRefresh, and the Shown handler
' then runs RefreshForm, which rebuilds the Ortstyp and search-field combos and calls RefreshData.
' RefreshData runs FillDataTable to turn the active filters into one WHERE clause, binds the
' result, updates the status texts and, in map view, calls RefreshMap. _LoadingInProgress is the
' shared switch that keeps control events from querying while code itself changes controls, and
' two timers debounce typing and detail loading.
Imports NORNERIO.Standard.BaseClasses
Imports System.IO
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Steuerung

Namespace DevEx
Public Class frmSearchOrte
    ''' <summary>
    ''' Key under which this form's settings are stored and read: display type, details flag,
    ''' splitter distance and window state. Changing it means settings stored under the old key are
    ''' no longer found.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.frmSearchOrte"
    ''' <summary>
    ''' Debounces typing in txtQuery. Each TextChanged restarts it at 500 ms, and only its Tick, or
    ''' Enter in the search box while it is still running, calls RefreshData.
    ''' </summary>
    Private WithEvents _SearchTimer As New Timer
    ''' <summary>
    ''' Debounces detail loading after a grid selection change, so moving quickly through rows loads
    ''' Gebiete_Details only for the row that stays selected for cVerzoegerungDetails milliseconds.
    ''' </summary>
    Private WithEvents _DetailsTimer As New Timer
    ''' <summary>
    ''' Delay in milliseconds for _DetailsTimer; with 150 a row must stay selected that long before
    ''' RefreshDetails runs.
    ''' </summary>
    Private Const cVerzoegerungDetails As Integer = 150
    ''' <summary>
    ''' Id of the hit-count status item, kept apart from the ribbon group and button constants,
    ''' which range from 1000 to 2042.
    ''' </summary>
    Private Const cStatusItemId As Integer = 3001

#Region " Declaration "
    ''' <summary>
    ''' Result view mode. DisplayType persists these numeric values via CInt, so renumbering them
    ''' changes how stored settings are read back.
    ''' </summary>
    Public Enum eDisplayType
        List = 1
        Map = 2
    End Enum

    ''' <summary>
    ''' Created once by BuildStatusBar, which both constructors call, and written by StatusSetzen;
    ''' StatusSetzen does nothing while it is Nothing.
    ''' </summary>
    Private _StatusItem As DevExpress.XtraBars.BarStaticItem = Nothing
    'Database -------------------------------------------------------------------
    Private _App As clsApplication
    ''' <summary>
    ''' Backing field for the Orte property. It is created on first access and then reused, so
    ''' values such as WhereClause and OnlyFilteredItems carry over from one load to the next.
    ''' </summary>
    Private _Orte As clsOrte = Nothing
    ''' <summary>
    ''' Digitising dialog used by NewSpatialFilter; created lazily by the Map property and disposed
    ''' when the form is disposed.
    ''' </summary>
    Private _Map As clsMap = Nothing
    ''' <summary>
    ''' Holds the spatial filter geometries and their results; created lazily by FilterOrt, which
    ''' needs _App to be set before the first access.
    ''' </summary>
    Private _FilterOrt As clsSpatialQuery_Orte = Nothing
    ''' <summary>
    ''' Result table of the last FillDataTable. Its columns also drive the search-field combo and
    ''' the all-fields search, so those always work from the previous load's columns.
    ''' </summary>
    Private _Datatable As DataTable = Nothing
    'Schalter -------------------------------------------------------------------
    Private _LoadingInProgress As Boolean = False
    'Suchparameter --------------------------------------------------------------
    Private _Filter_ID_Ortstyp As Integer = 0
    ''' <summary>
    ''' Ortstyp ids that limit which types cboOrtstyp offers; set through Filter_ID_Ortstypen_Set
    ''' and, in the Natis edition, overwritten by the Filter_ID_Ortstypen getter.
    ''' </summary>
    Private _Filter_ID_Ortstypen As New List(Of Integer)
    ''' <summary>
    ''' Mirrored to cboOrtstyp.Enabled by the property setter and again in the Shown handler.
    ''' </summary>
    Private _Filter_Ortstyp_Enabled As Boolean = True
    ''' <summary>
    ''' Stored in FormatGUID_Std form; when it is not blank, FillDataTable leaves that GUID_Ort out
    ''' of the result.
    ''' </summary>
    Private _Exclude_GUID_Ort As String = ""
    Private _MultiSelect As Boolean = False
    ''' <summary>
    ''' Ortstyp ids that restrict the result rows themselves through a subquery on
    ''' tblGeometrieOrtstypen in FillDataTable, unlike _Filter_ID_Ortstypen, which only narrows the
    ''' combo.
    ''' </summary>
    Private _Include_ID_Ortstypen As New List(Of Integer)
    ''' <summary>
    ''' The three Include flags are pushed into clsOrte on every Orte access. Regionen and Ortstypen
    ''' also switch on the placeholder handling in GridGroupingControl_ZelltextFormatieren.
    ''' </summary>
    Private _Include_Gliederung As Boolean = False
    Private _Include_Regionen As Boolean = False
    Private _Include_Ortstypen As Boolean = False
    ''' <summary>
    ''' Number of geometries FilterOrt accepted. 0 means no spatial filter, and ClearSpatialFilter
    ''' uses it to decide whether there is anything to clear.
    ''' </summary>
    Private _SpatialFilterItems As Integer = 0
    ''' <summary>
    ''' Number of GUID_Ort values from the last successful Filter_All; RefreshData shows it in
    ''' txtSpatialQuery.
    ''' </summary>
    Private _SpatialFilterOrte As Integer = 0
    ''' <summary>
    ''' Label of a pasted WKT filter; when it is not blank, RefreshData shows it instead of the
    ''' geometry count.
    ''' </summary>
    Private _SpatialFilterItemGeometryWKT As String = ""
    ''' <summary>
    ''' Set whenever a filter property really changes and read through MustRefresh by the Shown
    ''' handler to decide on a full RefreshForm. RefreshForm clears it, and RefreshData sets it back
    ''' to True.
    ''' </summary>
    Private _MustRefresh As Boolean = True
    Private _ParentForm As String = ""
    Private _VerknuepfungsmodusVisible As Boolean = False
    'Map ------------------------------------------------------------------------
    Private _SelectedMapItems As New List(Of Object)
    ''' <summary>
    ''' True once RefreshMap has drawn the current _Datatable. FillDataTable resets it, so switching
    ''' between list and map redraws only after new data.
    ''' </summary>
    Private _IsMapFilled As Boolean = False
    ''' <summary>
    ''' Set while the cboSuchfeld drop-down is open, so its KeyDown handler leaves Enter and Escape
    ''' to the list instead of closing the dialog.
    ''' </summary>
    Private _SuchfeldListeOffen As Boolean = False
    'FieldNames of Datatable
    Private _FieldName_Geometrietyp As String = ""
    ''' <summary>
    ''' Database field names resolved from grid column names after each binding in RefreshData; they
    ''' stay empty until the first RefreshData.
    ''' </summary>
    Private _FieldName_xWGS84 As String = ""
    Private _FieldName_yWGS84 As String = ""
    Private _FieldName_GUID_Ort As String = ""
    'Ribbon/Statusbar -----------------------------------------------------------
    Private _Ribbon As NORNERIO.Standard.DevEx.clsRibbon = Nothing
    'All -----------------------------------------------------------------------
    Private Const cAlleFelder As String = "- Alle Felder -"
    ''' <summary>
    ''' Values stored in cboOnlyUserOrte. OnlyUserOrte compares the combo value with cEigeneOrteJa
    ''' as a string.
    ''' </summary>
    Private Const cEigeneOrteJa As String = "1"
    Private Const cEigeneOrteNein As String = "0"
    ''' <summary>
    ''' Shape icons built by CreateImageList. SinnbildDesOrtes, RefreshSelectedMapItems and the
    ''' cell-formatting handler rely on its fixed index order.
    ''' </summary>
    Private _ImageListShapeIcons As ImageList = Nothing
    'Konfiguration --------------------------------------------------------------
    Private _DisplayTypeCache As eDisplayType = eDisplayType.List
    ''' <summary>
    ''' Lazy-load flags for the two persisted settings: each value is read from the registry once on
    ''' its first get, and every set writes it back at once.
    ''' </summary>
    Private _DisplayTypeLoaded As Boolean = False
    Private _IsShowZusatzfelderCache As Boolean = False
    Private _IsShowZusatzfelderLoaded As Boolean = False
    ''' <summary>
    ''' Ribbon group and button ids. MenueVerteilen dispatches clicks by these values with Select
    ''' Case, where the first matching Case wins, so a duplicate value would send clicks to the
    ''' wrong action.
    ''' </summary>
    Private Const cRibbon_Group_Ansicht As Integer = 1000
    Private Const cRibbon_Group_Result As Integer = 1001
    Private Const cRibbon_Group_SpatialQuery As Integer = 1002
    Private Const cRibbon_Group_Zusatzfelder As Integer = 1003
    Private Const cCMenu_Ansicht_Liste As Integer = 2001
    Private Const cCMenu_Ansicht_Karte As Integer = 2002
    Private Const cCMenu_Result_Spaltenauswahl As Integer = 2011
    Private Const cCMenu_Result_Refresh As Integer = 2012
    Private Const cCMenu_SpatialQuery_Edit As Integer = 2021
    Private Const cCMenu_SpatialQuery_AddWKT As Integer = 2022
    Private Const cCMenu_SpatialQuery_Clear As Integer = 2023
    Private Const cCMenu_SpatialQuery_SetMapRect As Integer = 2024
    Private Const cCMenu_AnsichtZusatzfelder_Ortsdaten As Integer = 2031
    Private Const cCMenu_AnsichtZusatzfelder_GeographischeElemente As Integer = 2032
    Private Const cCMenu_AnsichtZusatzfelder_KorrekturElemente As Integer = 2033
    Private Const cCMenu_AnsichtZusatzfelder_Files As Integer = 2034
    Private Const cCMenu_AnsichtZusatzfelder_Map As Integer = 2035
    Private Const cCMenu_Zusatzfelder As Integer = 2041
    Private Const cCMenu_AnsichtZusatzfelder As Integer = 2042

#End Region

#Region " Properties "

    ''' <summary>
    ''' Column names left out of the search-field combo and the all-fields search, compared
    ''' case-insensitively. The constructor fills it through the implicit backing field
    ''' _NoFilterColumns, InitForm through the property.
    ''' </summary>
    Private ReadOnly Property NoFilterColumns As New List(Of String)

    ''' <summary>
    ''' The instance is created on first use only; NewSpatialFilter configures it again before each
    ''' show.
    ''' </summary>
    Private ReadOnly Property Map() As clsMap
        Get
            If _Map Is Nothing Then
                _Map = New clsMap
            End If
            Return _Map
        End Get
    End Property

    ''' <summary>
    ''' Created with the _App current at first access; assigning Application later does not recreate
    ''' it.
    ''' </summary>
    Private ReadOnly Property FilterOrt() As clsSpatialQuery_Orte
        Get
            If _FilterOrt Is Nothing Then
                _FilterOrt = New clsSpatialQuery_Orte(_App)
            End If
            Return _FilterOrt
        End Get
    End Property

    ''' <summary>
    ''' A global reload request in _App.Tags forces a rebuild even when no local filter changed;
    ''' RefreshData clears that tag after loading.
    ''' </summary>
    Private ReadOnly Property MustRefresh() As Boolean
        Get
            If _App.Tags.SearchOrte_Reload_Data = True Then
                Return True
            Else
                Return _MustRefresh
            End If
        End Get
    End Property

    ''' <summary>
    ''' Without _App the getter returns List without touching the registry, so it can be read before
    ''' Application is set.
    ''' </summary>
    Public Property DisplayType() As eDisplayType
        Get
            If _App Is Nothing Then Return eDisplayType.List
            If _DisplayTypeLoaded = False Then
                ' eDisplayType.List is passed as the fallback for the registry read.
                _DisplayTypeCache = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DisplayType", eDisplayType.List)
                _DisplayTypeLoaded = True
            End If
            Return _DisplayTypeCache
        End Get
        Set(ByVal Value As eDisplayType)
            ' The cache is updated and persisted first, so RefreshDesign, called last, already
            ' sees the new mode and fills the map when Map is chosen.
            _DisplayTypeCache = Value
            _DisplayTypeLoaded = True
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DisplayType", CInt(Value))
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Whether the details panel, Gebiete_Details in Panel2, is shown; persisted as "1" or "0"
    ''' under the key IsShowDetails.
    ''' </summary>
    Public Property IsShowZusatzfelder() As Boolean
        Get
            If _IsShowZusatzfelderLoaded = False Then
                ' The stored value is converted to Boolean on assignment; with the fallback 0 it
                ' reads as False.
                _IsShowZusatzfelderCache = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", 0)
                _IsShowZusatzfelderLoaded = True
            End If
            Return _IsShowZusatzfelderCache
        End Get
        Set(ByVal Value As Boolean)
            ' The cache is set before saving so that RefreshDesign at the end works with the new
            ' value.
            _IsShowZusatzfelderCache = Value
            _IsShowZusatzfelderLoaded = True
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", IIf(Value, "1", "0"))
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' A new value is stored trimmed and flags _MustRefresh, so the next Shown rebuilds the form.
    ''' </summary>
    Public Property ParentRegistryName() As String
        Get
            Return _ParentForm
        End Get
        Set(ByVal Value As String)
            If Value = ParentRegistryName Then Exit Property
            _ParentForm = Value.Trim
            _MustRefresh = True
        End Set
    End Property

    ''' <summary>
    ''' Every access re-applies the dataset type and the three Include flags, so a changed Include_*
    ''' property reaches clsOrte at the next load without further calls.
    ''' </summary>
    Private ReadOnly Property Orte() As clsOrte
        Get
            If _Orte Is Nothing Then
                _Orte = New clsOrte(_App)
            End If
            With _Orte
                .DatasetTyp = clsOrte.eDatasetTyp.Karte
                .IncludeGliederung = Include_Gliederung
                .IncludeRegionen = Include_Regionen
                .IncludeOrtstypen = Include_Ortstypen
            End With
            Return _Orte
        End Get
    End Property

    ''' <summary>
    ''' Comma-joins the include ids for an SQL IN list, e.g. [3, 7, 12] gives "3,7,12".
    ''' FillDataTable uses it only when the list is not empty, since an empty list would give "IN
    ''' ()".
    ''' </summary>
    Private ReadOnly Property Include_ID_Ortstyp_IN_SQL() As String
        Get
            Dim tmp As New System.Text.StringBuilder
            For Each idOrtstyp As Integer In _Include_ID_Ortstypen
                If tmp.Length > 0 Then
                    tmp.Append(",")
                End If
                tmp.Append(idOrtstyp)
            Next
            Return tmp.ToString
        End Get
    End Property

    ''' <summary>
    ''' In the Natis edition every read clears the list and puts in the fixed ids 28 and 29, so
    ''' values set through Filter_ID_Ortstypen_Set do not last there; other editions return the
    ''' stored list unchanged.
    ''' </summary>
    Private ReadOnly Property Filter_ID_Ortstypen() As List(Of Integer)
        Get
            Select Case _App.Version.AppEdition
                Case clsEnums.eAppEdition.Natis
                    _Filter_ID_Ortstypen.Clear()
                    _Filter_ID_Ortstypen.Add(28)
                    _Filter_ID_Ortstypen.Add(29)
                Case Else : 'Nichts tun
            End Select
            Return _Filter_ID_Ortstypen
        End Get
    End Property

    Private ReadOnly Property Include_ID_Ortstypen() As List(Of Integer)
        Get
            Return _Include_ID_Ortstypen
        End Get
    End Property

    ''' <summary>
    ''' A real change flags _MustRefresh. RefreshForm may later replace this value with the first
    ''' allowed type.
    ''' </summary>
    Public Property Filter_ID_Ortstyp() As Integer
        Get
            Return _Filter_ID_Ortstyp
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Filter_ID_Ortstyp, Value) = False Then _MustRefresh = True
            _Filter_ID_Ortstyp = Value
        End Set
    End Property

    ''' <summary>
    ''' Also enables or disables cboOrtstyp directly; the Shown handler re-applies the stored flag.
    ''' </summary>
    Public Property Filter_Ortstyp_Enabled() As Boolean
        Get
            Return _Filter_Ortstyp_Enabled
        End Get
        Set(ByVal Value As Boolean)
            If Is_Equal(Filter_Ortstyp_Enabled, Value) = False Then _MustRefresh = True
            _Filter_Ortstyp_Enabled = Value
            cboOrtstyp.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Each Include setter ignores an unchanged value, so only a real change flags _MustRefresh.
    ''' </summary>
    Public Property Include_Gliederung() As Boolean
        Get
            Return _Include_Gliederung
        End Get
        Set(ByVal Value As Boolean)
            If _Include_Gliederung = Value Then Exit Property
            _MustRefresh = True
            _Include_Gliederung = Value
        End Set
    End Property

    Public Property Include_Ortstypen() As Boolean
        Get
            Return _Include_Ortstypen
        End Get
        Set(ByVal Value As Boolean)
            If _Include_Ortstypen = Value Then Exit Property
            _MustRefresh = True
            _Include_Ortstypen = Value
        End Set
    End Property

    Public Property Include_Regionen() As Boolean
        Get
            Return _Include_Regionen
        End Get
        Set(ByVal Value As Boolean)
            If _Include_Regionen = Value Then Exit Property
            _MustRefresh = True
            _Include_Regionen = Value
        End Set
    End Property

    ''' <summary>
    ''' Read straight from cboOnlyUserOrte. A Nothing value becomes "" through ?. and the
    ''' concatenation, and reads as False.
    ''' </summary>
    Public Property OnlyUserOrte() As Boolean
        Get
            Return (cboOnlyUserOrte.Value?.ToString & "") = cEigeneOrteJa
        End Get
        Set(ByVal Value As Boolean)
            ' Skips an unchanged value, otherwise writes the combo and then refreshes explicitly.
            If OnlyUserOrte = Value Then Exit Property
            cboOnlyUserOrte.Value = IIf(Value, cEigeneOrteJa, cEigeneOrteNein)
            RefreshData()
        End Set
    End Property

    Public Property IsShowVerknuepfungsmodus() As Boolean
        Get
            Return _VerknuepfungsmodusVisible
        End Get
        Set(ByVal Value As Boolean)
            _VerknuepfungsmodusVisible = Value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Reads the radio group's EditValue. Only the two numeric values MitArtNachweis and
    ''' NurOrteswerte are recognised; anything else, including Nothing, text or another number, maps
    ''' to fest.
    ''' </summary>
    Public Property Verknuepfungsmodus() As clsEnums.eVerknuepfungsmodus
        Get
            Dim value As Object = rgVerknuepfungsmodus.EditValue
            If IsNumber(value) Then
                Select Case CInt(value)
                    Case clsEnums.eVerknuepfungsmodus.MitArtNachweis : Return clsEnums.eVerknuepfungsmodus.MitArtNachweis
                    Case clsEnums.eVerknuepfungsmodus.NurOrteswerte : Return clsEnums.eVerknuepfungsmodus.NurOrteswerte
                End Select
            End If
            Return clsEnums.eVerknuepfungsmodus.fest
        End Get
        Set(ByVal Value As clsEnums.eVerknuepfungsmodus)
            rgVerknuepfungsmodus.EditValue = CInt(Value)
        End Set
    End Property

    ''' <summary>
    ''' Each assignment runs InitForm, which needs a non-Nothing value. Create_ModulRibbonButtons is
    ''' guarded, so repeated assignments do not add the ribbon buttons twice.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Setting the text raises txtQuery.TextChanged and so starts the search timer; Value must not
    ''' be Nothing because it is trimmed.
    ''' </summary>
    Public Property Filter_Suchtext() As String
        Get
            Return txtQuery.Text
        End Get
        Set(ByVal Value As String)
            txtQuery.Text = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' If GUID_Equal finds the new value equal to the stored one, nothing changes; otherwise the
    ''' trimmed value is stored in FormatGUID_Std form and a refresh is flagged.
    ''' </summary>
    Public Property Exclude_GUID_Ort() As String
        Get
            Return _Exclude_GUID_Ort
        End Get
        Set(ByVal Value As String)
            If GUID_Equal(Value, _Exclude_GUID_Ort) = True Then Exit Property
            _MustRefresh = True
            _Exclude_GUID_Ort = FormatGUID_Std(Value.Trim)
        End Set
    End Property

    ''' <summary>
    ''' Sets both the field and the grid's MultiSelect.
    ''' </summary>
    Public Property MultiSelect() As Boolean
        Get
            Return _MultiSelect
        End Get
        Set(ByVal Value As Boolean)
            _MultiSelect = Value
            GridGroupingControl.MultiSelect = Value
        End Set
    End Property

    ''' <summary>
    ''' GUID_Ort of the first selected row, or "" when nothing is selected. It relies on
    ''' _FieldName_GUID_Ort, which RefreshData resolves.
    ''' </summary>
    Public ReadOnly Property Selected_GUID_Ort() As String
        Get
            If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Return ""
            Return Nz(GridGroupingControl.AusgewaehlterWert(0, _FieldName_GUID_Ort), "").ToString
        End Get
    End Property

    ''' <summary>
    ''' One entry per selected row, in selection index order; an empty list when nothing is
    ''' selected.
    ''' </summary>
    Public ReadOnly Property Selected_GUIDs_Ort() As List(Of String)
        Get
            Dim result As New List(Of String)
            For I As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                result.Add(Nz(GridGroupingControl.AusgewaehlterWert(I, _FieldName_GUID_Ort), "").ToString)
            Next
            Return result
        End Get
    End Property

#End Region

#Region " New "

    ''' <summary>
    ''' Main constructor, and its order matters: ribbon and status bar exist before the Application
    ''' assignment triggers InitForm. _LoadingInProgress stays True from here until RefreshData
    ''' clears it, so control events raised during setup do not query the database.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, Optional ByVal AppHelpPath As String = "", Optional ByVal HelpTopicId As String = "")
        InitializeComponent()

        'Ribbon initialisieren
        _Ribbon = New NORNERIO.Standard.DevEx.clsRibbon(RibbonControl)
        'Statusbar initialisieren
        BuildStatusBar()

        ' The form starts hidden; showing it is left to the caller.
        Me.Visible = False

        '------------------------------------------------------------
        'Hilfe
        '------------------------------------------------------------
        If System.IO.File.Exists(AppHelpPath) Then
            ' Help is wired only when AppHelpPath names an existing file; HelpTopicId is then used
            ' as the topic keyword.
            With Me.HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If

        ' Suppresses the ValueChanged and TextChanged handlers while InitForm fills the combos and
        ' sets their values.
        _LoadingInProgress = True

        'Columns to be excluded from filter
        _NoFilterColumns.Add("Geometrietyp".Trim.ToLower)
        ' Geometrietyp, Ortstypen and every region type description are excluded from filtering.
        ' They are stored lower-cased, but the comparisons use ToUpper on both sides, so case does
        ' not matter.
        _NoFilterColumns.Add("Ortstypen".Trim.ToLower)
        Dim RegionTypen As Array = System.Enum.GetValues(GetType(clsEnums.eRegionTyp))
        For Each RegionTyp As clsEnums.eRegionTyp In RegionTypen
            _NoFilterColumns.Add(clsEnums.GetEnumDescription(RegionTyp).Trim.ToLower)
        Next

        'Variablen setzen
        Me.Application = Application
        ' Starts in mode fest with the mode choice hidden; the IsShowVerknuepfungsmodus setter
        ' runs RefreshDesign. A caller can change both after construction.
        Verknuepfungsmodus = clsEnums.eVerknuepfungsmodus.fest
        IsShowVerknuepfungsmodus = False

        'Timer stoppen
        _SearchTimer.Stop()
        'Multiselect
        GridGroupingControl.MultiSelect = False
    End Sub

    ''' <summary>
    ''' Parameterless constructor that leaves _App Nothing. InitForm, the refresh methods and most
    ''' properties read _App, so they can be used only after Application is set; DisplayType guards
    ''' against that case.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        'Ribbon initialisieren
        _Ribbon = New NORNERIO.Standard.DevEx.clsRibbon(RibbonControl)
        'Statusbar initialisieren
        BuildStatusBar()
    End Sub

    ''' <summary>
    ''' Creates the status item once; the guard keeps repeated calls from adding a second item to
    ''' the status bar.
    ''' </summary>
    Private Sub BuildStatusBar()
        If _StatusItem IsNot Nothing Then Exit Sub
        _StatusItem = New DevExpress.XtraBars.BarStaticItem()
        _StatusItem.Caption = ""
        _StatusItem.Id = cStatusItemId
        _StatusItem.Name = "status_Treffer"
        _StatusItem.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        _StatusItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        _StatusItem.AccessibleName = "Trefferzahl"
        _StatusItem.AccessibleDescription = "Anzahl der gefundenen Orte"
        _StatusItem.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.RibbonControl.Items.Add(_StatusItem)
        Me.RibbonStatusBar.ItemLinks.Add(_StatusItem)
    End Sub

    ''' <summary>
    ''' Sets text and icon together; passing Nothing as Bild removes a previously shown warning
    ''' icon.
    ''' </summary>
    Private Sub StatusSetzen(ByVal Text As String, ByVal Bild As Image)
        If _StatusItem Is Nothing Then Exit Sub
        _StatusItem.Caption = Text
        _StatusItem.ImageOptions.Image = Bild
    End Sub

    ''' <summary>
    ''' The index order is fixed as 0 Folder, 1 Linie, 2 Polygon, 3 Punkt, 4 Unbekannt. Other
    ''' methods use these numbers directly, so inserting an image here would shift every shape icon.
    ''' </summary>
    Private Function CreateImageList() As System.Windows.Forms.ImageList
        Dim list As New ImageList
        With list
            .ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
            .ImageSize = New Size(19, 16)
            .Images.Add("Folder", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.BsFeatureClassBig__19)) '0
            .Images.Add("Linie", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.BsLineBig__19)) '1
            .Images.Add("Polygon", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.BsPolygonBig__19)) '2
            .Images.Add("Punkt", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.BsPointBig__19)) '3
            .Images.Add("Unbekannt", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.BsUnknownBig__19)) '4
        End With
        Return list
    End Function

#End Region

#Region " Init Form "

    ''' <summary>
    ''' Puts the filter properties back to their defaults without loading data. The setters flag
    ''' _MustRefresh where a value changed, so the next Shown reloads. Include_Regionen,
    ''' Include_Ortstypen, the own-places combo and any spatial filter keep their current values.
    ''' </summary>
    Public Sub Reset()
        ' Keeps the buffer combo change below from triggering DoSpatialFilter through
        ' cboPuffer_ValueChanged.
        _LoadingInProgress = True
        'Seach Keys
        Filter_Suchtext = ""
        Filter_ID_Ortstypen.Clear()
        Include_ID_Ortstypen.Clear()
        Include_Gliederung = False
        Filter_ID_Ortstyp = 0
        Filter_Ortstyp_Enabled = True
        MultiSelect = False
        Exclude_GUID_Ort = ""
        'ComboBoxe
        cboBuffer.Value = "0"
        '---------------------------------------------------------------------------
        _LoadingInProgress = False
    End Sub

    ''' <summary>
    ''' Configures every control from _App. It runs from the Application setter, in the main
    ''' constructor while _LoadingInProgress is True, so the combo values set here do not start
    ''' queries. It ends with RefreshDesign to apply the persisted view.
    ''' </summary>
    Private Sub InitForm()
        Dim StdFields As New List(Of String)

        'Form wiederherstellen
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 1000, 800, -1, -1, System.Windows.Forms.FormStartPosition.CenterScreen, System.Windows.Forms.FormWindowState.Normal)

        ' The Static guard inside makes this a one-time step per form instance.
        Create_ModulRibbonButtons()

        'ImageList for listicons anlegen
        _ImageListShapeIcons = CreateImageList()

        'Ausgangszustand kein placeholder
        grpMapOrte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

        'Standardfelder übernehmen
        For Each StdField As String In Orte.StdFields
            ' Copies the clsOrte standard field list so the grid shows those columns by default.
            StdFields.Add(StdField)
        Next

        'Exlude columns from display
        NoFilterColumns.Add("WKB")

        'MapViewer
        With MapViewer
            ' Three overlays keyed by the Geometrieart names. RefreshMap adds geometries by the
            ' same keys, so renaming one means changing both places.
            .SetApplication(_App, cRegistryName)
            .IsShowToolTips = False
            .IsShowButtonZoomToGeometries = False
            .IsShowButtonZoomToFundpunkt = False
            .IsShowButtonDrawPolygonFill = False
            .IsShowButtonVectorVisible = False
            .IsShowButtonSelectItems = True
            .IsShowNoMapImage = False

            ' Clearing first lets a repeated InitForm start from empty overlays before
            ' CreateOverlay runs again.
            .ClearOverlays()
            .ClearFundpunkt()
            .CreateOverlay(NORNERIO.Standard.GIS.Geometrieart.Polygon.ToString, NORNERIO.Standard.GIS.Geometrieart.Polygon)
            .CreateOverlay(NORNERIO.Standard.GIS.Geometrieart.Linie.ToString, NORNERIO.Standard.GIS.Geometrieart.Linie)
            .CreateOverlay(NORNERIO.Standard.GIS.Geometrieart.Punkt.ToString, NORNERIO.Standard.GIS.Geometrieart.Punkt)

            'Polygone einstellen
            .Overlay(NORNERIO.Standard.GIS.Geometrieart.Polygon.ToString).LineColor = Color.Red
            .Overlay(NORNERIO.Standard.GIS.Geometrieart.Polygon.ToString).LineWidth = 2
            .Overlay(NORNERIO.Standard.GIS.Geometrieart.Polygon.ToString).DrawPolygonFill = False
            .Overlay(NORNERIO.Standard.GIS.Geometrieart.Polygon.ToString).IsHitTestEnabled = False
            'Linien einstellen
            .Overlay(NORNERIO.Standard.GIS.Geometrieart.Linie.ToString).LineColor = Color.Blue
            .Overlay(NORNERIO.Standard.GIS.Geometrieart.Linie.ToString).LineWidth = 2
            .Overlay(NORNERIO.Standard.GIS.Geometrieart.Linie.ToString).IsHitTestEnabled = False
            'Punkte einstellen
            .Overlay(NORNERIO.Standard.GIS.Geometrieart.Punkt.ToString).IconFundpunkt = eFundpunkte.BlueDot
            .Overlay(NORNERIO.Standard.GIS.Geometrieart.Punkt.ToString).IconSize = eFundpunkteSize.Size32
            .Overlay(NORNERIO.Standard.GIS.Geometrieart.Punkt.ToString).IsHitTestEnabled = False

            ' Map clicks work in hit-test mode; MapViewer_ItemsSelected receives the items picked
            ' this way.
            .MapFunction = NORNERIO.Standard.GIS.MapViewer.eMapFunction.HitTest
        End With

        'GridGroupingControl
        With GridGroupingControl
            ' Grid settings are persisted under the same AppTitle and cRegistryName as the form.
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True

            .StandardColumns = StdFields
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            ' Hidden columns, with many more in the Natis edition. RefreshForm also leaves
            ' excluded columns out of the search-field combo.
            .ExcludeColumns.Add("GUID_Ort")
            .ExcludeColumns.Add("GUID_Parent")
            .ExcludeColumns.Add("Gruppe")
            If _App.Version.AppEdition = clsEnums.eAppEdition.Natis Then
                .ExcludeColumns.Add("Nummer")
                .ExcludeColumns.Add("Biotop")
                .ExcludeColumns.Add("Region")
                .ExcludeColumns.Add("Mtb")
                .ExcludeColumns.Add("Betreuer")
                .ExcludeColumns.Add("Biberrevierdetail")
                .ExcludeColumns.Add("Geometrietyp")
                .ExcludeColumns.Add("Gewaesser")
                .ExcludeColumns.Add("Gewaessertyp")
                .ExcludeColumns.Add("Naturraum")
                .ExcludeColumns.Add("Einzugsgebiet")
                .ExcludeColumns.Add("Kastentyp")
                .ExcludeColumns.Add("Kastennummer")
                .ExcludeColumns.Add("Ortsstatus")
                .ExcludeColumns.Add("Gemarkung")
                .ExcludeColumns.Add("Gemeinde")
                .ExcludeColumns.Add("ID_Art_Ffh_Bfn")
                .ExcludeColumns.Add("ID_Lrt_Ffh_Bfn")
                .ExcludeColumns.Add("ID_Ort_Ffh_Bfn")
                .ExcludeColumns.Add("ID_Ort_Ffh_Land")
                .ExcludeColumns.Add("Landschaftstyp")
                .ExcludeColumns.Add("Synonyme")
                .ExcludeColumns.Add("Gültig_Ab")
                .ExcludeColumns.Add("Gültig_Bis")
                .ExcludeColumns.Add("Bemerkung")
                .ExcludeColumns.Add("Code-eu")
            End If

            'Spaltenüberschriften setzen
            .ColumnCaptions.Add("Gewaesser", "Gewässer")
            ' Display captions for columns whose names lack umlauts or capitals. The search-field
            ' combo shows header texts, and FillDataTable maps them back with
            ' Column_DataBaseFieldName.
            .ColumnCaptions.Add("Gewaessertyp", "Gewässertyp")
            .ColumnCaptions.Add("Qualitaet", "Qualität")
            .ColumnCaptions.Add("Code-eu", "Code-EU")
            .ColumnCaptions.Add("Euring-region", "Euring-Region")
            .ColumnCaptions.Add("Mtb", "MTB")
            .ColumnCaptions.Add("Gültig_Ab", "Gültig ab")
            .ColumnCaptions.Add("Gültig_Bis", "Gültig bis")
            .ColumnCaptions.Add("ID_Art_Ffh_Bfn", "ID_Art_FFH_BfN")
            .ColumnCaptions.Add("ID_Lrt_Ffh_Bfn", "ID_LRT_FFH_BfN")
            .ColumnCaptions.Add("ID_Ort_Ffh_Bfn", "FFH-Ortskennung (BfN)")
            .ColumnCaptions.Add("ID_Ort_Ffh_Land", "FFH-Ortskennung (Land)")
            .ColumnCaptions.Add("Paechter", "Pächter")
            .ColumnCaptions.Add("Eigentuemer", "Eigentümer")
        End With

        ' Splitter
        With Gebiete_Details
            ' The details panel persists its own settings under the registry type "Ortssuche", the
            ' same value RefreshDetails sets before each load.
            .Application = _App
            .RegistryType = "Ortssuche"
            .Clear()
        End With
        'Set splitter
        SplitterPositionLesen()

        'Combobox Ortstyp füllen
        With cboOrtstyp
            ' Loads every Ortstyp without a restricting clause; RefreshForm replaces this source
            ' when Filter_ID_Ortstypen is not empty. Value 0 means no type restriction, because
            ' FillDataTable filters only on values above 0.
            .SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen, True, 0, Nothing, "", ""), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen))
            .Value = 0
        End With
        'Combobox eigene Orte
        With cboOnlyUserOrte
            ' The item values are the strings "0" and "1" that OnlyUserOrte compares against.
            .Clear()
            .AddItem(cEigeneOrteNein, "Nein")
            .AddItem(cEigeneOrteJa, "Ja")
            .Value = cEigeneOrteNein
        End With
        'Combobox Puffer
        With cboBuffer
            ' Item values are buffer distances as numeric strings, "0" for none. Pufferwert and
            ' IsNumber turn them into the integer passed to Filter_All and Geometries_Extent.
            .Clear()
            .AddItem("0", "kein Puffer")
            .AddItem("100", "100 m")
            .AddItem("500", "500 m")
            .AddItem("1000", "1.000 m")
            .AddItem("5000", "5.000 m")
            .AddItem("10000", "10.000 m")
            .AddItem("20000", "20.000 m")
            .Value = "0"
        End With

        ' Applies the persisted view mode, details flag and mode-choice visibility once everything
        ' above is set up.
        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Restores the splitter from the stored first-panel width. Example: control width 1200, stored
    ''' width 900 and splitter bar 6 give 1200 - 900 - 6 = 294, raised to Panel2.MinSize if smaller.
    ''' Without a stored value the fallback is the control width minus 300 logical units, scaled
    ''' with LogicalToDeviceUnits.
    ''' </summary>
    Private Sub SplitterPositionLesen()
        ' Splitter
        Dim DefaultSplitterDistance As Integer
        DefaultSplitterDistance = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDistance", SplitterMain.Width - LogicalToDeviceUnits(300))
        Dim distance As Integer = SplitterMain.Width - DefaultSplitterDistance - SplitterMain.SplitterBounds.Width
        If distance < SplitterMain.Panel2.MinSize Then distance = SplitterMain.Panel2.MinSize
        SplitterMain.SplitterPosition = distance
    End Sub

    ''' <summary>
    ''' Builds the Ortssuche ribbon tab; every button routes through Ribbon_Clicked to
    ''' MenueVerteilen by its constant.
    ''' </summary>
    Private Sub Create_ModulRibbonButtons()
        ' A Static local in an instance method is kept per form instance, so each form builds its
        ' buttons exactly once, even when Application is assigned again.
        Static Created As Boolean
        If Created Then Exit Sub
        Created = True

        With _Ribbon
            Dim tab As DevExpress.XtraBars.Ribbon.RibbonPage = _Ribbon.AddTab("Ortssuche", Nothing, "Tab_Ortssuche", "", "Funktionen der Ortssuche", "Ortssuche", System.Windows.Forms.AccessibleRole.Default, True)
            Dim group As DevExpress.XtraBars.Ribbon.RibbonPageGroup

            'Group -> Ansicht
            group = _Ribbon.AddGroup(tab, "Ansicht", cRibbon_Group_Ansicht, 0, Nothing, "", True)
            ' List and map are check buttons; RefreshDesign sets their checked state so that it
            ' matches DisplayType.
            .AddBigButton(group, "Liste", cCMenu_Ansicht_Liste, 0, eIcons16.BsList16_, eIcons32.BsList32_, "Zeigt das Suchergebnis als Liste an.", "Ergebnis als Liste anzeigen", System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L, "", DevExpress.XtraBars.BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False).ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
            .AddBigButton(group, "Karte", cCMenu_Ansicht_Karte, 0, eIcons16.BsMap16_, eIcons32.BsMap32_, "Zeigt das Suchergebnis als Karte an.", "Ergebnis als Karte anzeigen", System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K, "", DevExpress.XtraBars.BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False).ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check

            'Group -> Spatial Filter
            group = _Ribbon.AddGroup(tab, "Räumlicher Filter", cRibbon_Group_SpatialQuery, 0, Nothing, "", True)
            .AddBigButton(group, "Filter" & vbNewLine & "bearbeiten", cCMenu_SpatialQuery_Edit, 0, _
                    eIcons16.BsGeometry16_, eIcons32.BsGeometry32_, "Filtergeometrie zum räumlichen Filter hinzufügen oder bearbeiten.", _
                    "Räumlichen Filter bearbeiten", System.Windows.Forms.Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)
            .AddBigButton(group, "Geometrie" & vbNewLine & "einfügen", cCMenu_SpatialQuery_AddWKT, 0, _
                    eIcons16.BsPaste16_, eIcons32.BsPaste32_, "Eine Filtergeometrie (WKT) aus der Zwischenablage zum räumlichen Filter hinzufügen.", _
                    "Filtergeometrie (WKT) aus Zwischenablage einfügen", System.Windows.Forms.Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)
            .AddBigButton(group, "In Ausschnitt" & vbNewLine & "suchen", cCMenu_SpatialQuery_SetMapRect, 0, _
                    eIcons16.BsMap16_, eIcons32.BsMapZoom32_, "Setzt den räumlichen Filter auf den aktuellen Kartenausschnitt.", _
                    "In aktuellem Kartenausschnitt suchen", System.Windows.Forms.Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)
            .AddBigButton(group, "Filter" & vbNewLine & "entfernen", cCMenu_SpatialQuery_Clear, 0, _
                    eIcons16.BsDelete16_, eIcons32.BsGeometryEmpty32_, "Entfernt den räumlichen Filter aus der Ortssuche.", _
                    "Räumlichen Filter entfernen", System.Windows.Forms.Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)

            'Group -> Ergebnisse
            group = _Ribbon.AddGroup(tab, "Ergebnisse", cRibbon_Group_Result, 0, Nothing, "", True)
            .AddBigButton(group, "Aktualisieren", cCMenu_Result_Refresh, 0, eIcons16.BsRefresh16_, eIcons32.BsRefresh32_, "Aktualisiert die Anzeige der Listen- und der Kartenansicht.", "Liste/Karte aktualisieren", System.Windows.Forms.Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)
            .AddBigButton(group, "Spaltenauswahl", cCMenu_Result_Spaltenauswahl, 0, eIcons16.BsGrid16_, eIcons32.BsGridEdit32_, "Legen Sie die in der Listenansicht anzuzeigenden Spalten fest.", "Spaltenauswahl anpassen", System.Windows.Forms.Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)

            'Group -> Zusatzfelder
            group = _Ribbon.AddGroup(tab, "Zusatzfelder", cRibbon_Group_Zusatzfelder, 0, eIcons32.BsTabs32_, "", True)
            .AddBigButton(group, "Sichtbarkeit" & vbNewLine & "Zusatzfelder", cCMenu_Zusatzfelder, 0, _
                eIcons16.BsView16_, eIcons32.BsView32_, "Zeigt die Zusatzfelder an oder blendet sie aus.", _
                "Sichtbarkeit Zusatzfelder", System.Windows.Forms.Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False).ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
            ' The drop button has no click handler. Its Popup event refreshes the checked and
            ' visible state of the five menu entries each time it opens.
            Dim rbBigDropButton As DevExpress.XtraBars.BarSubItem = .AddBigDropButton(group, "Ansicht" & vbNewLine & "Zusatzfelder", cCMenu_AnsichtZusatzfelder, 0, _
                                eIcons16.bsGear16_, eIcons32.bsGear32_, _
                                "Legt die Anzeigeoptionen der Zusatzfelder fest.", _
                                "Ansicht der Zusatzfelder", _
                                System.Windows.Forms.Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, Nothing, False)
            .AddDropMenuItem(rbBigDropButton, "Ortsdaten / Ortsdetails", cCMenu_AnsichtZusatzfelder_Ortsdaten, 0, _
                                Nothing, _
                                "Zeigt die Ortsdaten und Ortsdetails in den Zusatzfeldern an.", System.Windows.Forms.Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, False, False, DevExpress.XtraBars.BarButtonStyle.Check, AddressOf Ribbon_Clicked)
            .AddDropMenuItem(rbBigDropButton, "Geographische Elemente", cCMenu_AnsichtZusatzfelder_GeographischeElemente, 0, _
                                Nothing, _
                                "Zeigt die geographischen Elemente in den Zusatzfeldern an.", System.Windows.Forms.Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, False, False, DevExpress.XtraBars.BarButtonStyle.Check, AddressOf Ribbon_Clicked)
            .AddDropMenuItem(rbBigDropButton, "Korrekturliste", cCMenu_AnsichtZusatzfelder_KorrekturElemente, 0, _
                                Nothing, _
                                "Zeigt die Korrekturliste in den Zusatzfeldern an.", System.Windows.Forms.Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, False, False, DevExpress.XtraBars.BarButtonStyle.Check, AddressOf Ribbon_Clicked)
            .AddDropMenuItem(rbBigDropButton, "Bilder und Dokumente", cCMenu_AnsichtZusatzfelder_Files, 0, _
                                Nothing, _
                                "Zeigt Bilder und Dokumente in den Zusatzfeldern an.", System.Windows.Forms.Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, False, False, DevExpress.XtraBars.BarButtonStyle.Check, AddressOf Ribbon_Clicked)
            .AddDropMenuItem(rbBigDropButton, "Karte", cCMenu_AnsichtZusatzfelder_Map, 0, _
                               Nothing, _
                               "Zeigt die Karte in den Zusatzfeldern an.", System.Windows.Forms.Keys.None, "", DevExpress.XtraBars.BarItemVisibility.Always, True, False, False, DevExpress.XtraBars.BarButtonStyle.Check, AddressOf Ribbon_Clicked)
            AddHandler rbBigDropButton.Popup, AddressOf AnsichtZusatzfelder_Popup
        End With

    End Sub

    ''' <summary>
    ''' Syncs the menu checks with Gebiete_Details every time the menu opens, because the panel's
    ''' flags can change outside these buttons.
    ''' </summary>
    Private Sub AnsichtZusatzfelder_Popup(ByVal sender As Object, ByVal e As EventArgs)
        _Ribbon.ButtonIsChecked(cCMenu_AnsichtZusatzfelder_Ortsdaten) = Gebiete_Details.IsShowOrtsdatenOrDetails
        _Ribbon.ButtonIsChecked(cCMenu_AnsichtZusatzfelder_GeographischeElemente) = Gebiete_Details.IsShowGeographischeElemente
        _Ribbon.ButtonIsChecked(cCMenu_AnsichtZusatzfelder_Map) = Gebiete_Details.IsShowMap

        _Ribbon.ButtonIsChecked(cCMenu_AnsichtZusatzfelder_Files) = Gebiete_Details.IsShowFiles
        ' The files entry is hidden when the BilderUndDokumente module is excluded in the admin
        ' settings.
        _Ribbon.ButtonIsVisible(cCMenu_AnsichtZusatzfelder_Files) = (_App.Optionen.AdminSettings.ExcludeModul_BilderUndDokumente = False)

        ' The Korrekturliste entry needs an AppType value above 200 and the module not being
        ' excluded.
        _Ribbon.ButtonIsVisible(cCMenu_AnsichtZusatzfelder_KorrekturElemente) = (CInt(_App.Version.AppType) > 200) AndAlso (_App.Optionen.AdminSettings.ExcludeModul_Korrekturliste = False)
        _Ribbon.ButtonIsChecked(cCMenu_AnsichtZusatzfelder_KorrekturElemente) = Gebiete_Details.IsShowKorrekturElemente
    End Sub

    ''' <summary>
    ''' Items without a clsRibbonTag are ignored; the tag's MenuConstants carries one of the cCMenu_
    ''' values.
    ''' </summary>
    Private Sub Ribbon_Clicked(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If e Is Nothing OrElse e.Item Is Nothing Then Exit Sub
        Dim tag As NORNERIO.Standard.DevEx.clsRibbonTag = TryCast(e.Item.Tag, NORNERIO.Standard.DevEx.clsRibbonTag)
        If tag Is Nothing Then Exit Sub
        Me.MenueVerteilen(tag.MenuConstants)
    End Sub

    ''' <summary>
    ''' Dispatches by constant. The refresh action calls Orte.Reset before RefreshData. The five
    ''' Zusatzfelder menu entries flip flags on Gebiete_Details, while cCMenu_Zusatzfelder goes
    ''' through IsShowZusatzfelder, which persists and redraws.
    ''' </summary>
    Private Sub MenueVerteilen(nTag As Integer)
        'Zuständige Funktion anhand des Tag des MenueItems finden
        Select Case nTag
            'Menü/Kontext --> MouseClick
            Case cCMenu_Ansicht_Karte : DisplayType = eDisplayType.Map
            Case cCMenu_Ansicht_Liste : DisplayType = eDisplayType.List
            Case cCMenu_Result_Spaltenauswahl : GridGroupingControl.ShowColumnSelectorIntern()
            Case cCMenu_Result_Refresh : Orte.Reset() : RefreshData()
            Case cCMenu_SpatialQuery_AddWKT : NewSpatialFilterWKT()
            Case cCMenu_SpatialQuery_Clear : ClearSpatialFilter()
            Case cCMenu_SpatialQuery_Edit : NewSpatialFilter()
            Case cCMenu_SpatialQuery_SetMapRect : NewSpatialFilerRect()
            Case cCMenu_Zusatzfelder : IsShowZusatzfelder = Not IsShowZusatzfelder
            Case cCMenu_AnsichtZusatzfelder_Files : Gebiete_Details.IsShowFiles = Not Gebiete_Details.IsShowFiles
            Case cCMenu_AnsichtZusatzfelder_GeographischeElemente : Gebiete_Details.IsShowGeographischeElemente = Not Gebiete_Details.IsShowGeographischeElemente
            Case cCMenu_AnsichtZusatzfelder_KorrekturElemente : Gebiete_Details.IsShowKorrekturElemente = Not Gebiete_Details.IsShowKorrekturElemente
            Case cCMenu_AnsichtZusatzfelder_Map : Gebiete_Details.IsShowMap = Not Gebiete_Details.IsShowMap
            Case cCMenu_AnsichtZusatzfelder_Ortsdaten : Gebiete_Details.IsShowOrtsdatenOrDetails = Not Gebiete_Details.IsShowOrtsdatenOrDetails
        End Select
    End Sub

    ''' <summary>
    ''' Called by every RefreshData, so option changes made elsewhere reach the grid with the next
    ''' load.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    ''' <summary>
    ''' Replaces the allowed type list with one id; 0 empties it. A refresh is flagged only on a
    ''' real change, e.g. [7] with 7 does nothing, while [4, 7] with 7 becomes [7]. A change also
    ''' resets _Filter_ID_Ortstyp to 0, which clearing with 0 does not do.
    ''' </summary>
    Public Sub Filter_ID_Ortstypen_Set(ByVal ID_Ortstyp As Integer)
        If ID_Ortstyp = 0 Then
            If _Filter_ID_Ortstypen.Count > 0 Then
                _Filter_ID_Ortstypen.Clear()
                _MustRefresh = True
            End If
            Exit Sub
        End If
        Select Case _Filter_ID_Ortstypen.Count
            Case 0
                _Filter_ID_Ortstypen.Clear()
                _Filter_ID_Ortstypen.Add(ID_Ortstyp)
                _MustRefresh = True
                _Filter_ID_Ortstyp = 0
            Case 1
                If _Filter_ID_Ortstypen.Item(0) <> ID_Ortstyp Then
                    _Filter_ID_Ortstypen.Clear()
                    _Filter_ID_Ortstypen.Add(ID_Ortstyp)
                    _MustRefresh = True
                    _Filter_ID_Ortstyp = 0
                End If
            Case Else
                _Filter_ID_Ortstypen.Clear()
                _Filter_ID_Ortstypen.Add(ID_Ortstyp)
                _MustRefresh = True
                _Filter_ID_Ortstyp = 0
        End Select
    End Sub

    ''' <summary>
    ''' Takes ids separated by "," or "|". Non-numeric parts are skipped and duplicates dropped in
    ''' first-seen order, e.g. "3|5,x,3" gives [3, 5]. The new list is then compared both ways with
    ''' the old one, so a different order alone, [5, 3] against [3, 5], flags no refresh. Value must
    ''' not be Nothing.
    ''' </summary>
    Public Sub Filter_ID_Ortstypen_Set(ByVal ID_Ortstypen As String)
        Dim StrArray() As String
        Dim NewList As New List(Of Integer)
        If ID_Ortstypen.Trim = "" Then
            If _Filter_ID_Ortstypen.Count > 0 Then
                _Filter_ID_Ortstypen.Clear()
                _MustRefresh = True
                _Filter_ID_Ortstyp = 0
            End If
        Else
            ID_Ortstypen = ID_Ortstypen.Replace("|", ",").Trim
            StrArray = ID_Ortstypen.Split(CChar(","))
            For Each AktValue As String In StrArray
                If IsNumber(AktValue.Trim) = False Then Continue For
                If NewList.Contains(CInt(AktValue.Trim)) = True Then Continue For
                NewList.Add(CInt(AktValue.Trim))
            Next
            'Fehlende prüfen                
            For Each AktValue As Integer In NewList
                ' Together the two loops test set equality: an id missing on either side flags
                ' _MustRefresh and resets the selected type.
                If _Filter_ID_Ortstypen.Contains(AktValue) = False Then
                    _MustRefresh = True
                    _Filter_ID_Ortstyp = 0
                    Exit For
                End If
            Next
            'Überzählige prüfen
            For Each AktValue As Integer In _Filter_ID_Ortstypen
                If NewList.Contains(AktValue) = False Then
                    _MustRefresh = True
                    _Filter_ID_Ortstyp = 0
                    Exit For
                End If
            Next
            ' The list reference is replaced, not modified in place.
            _Filter_ID_Ortstypen = NewList
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the Integer overload of Filter_ID_Ortstypen_Set, but for the row-restricting
    ''' list and without touching _Filter_ID_Ortstyp.
    ''' </summary>
    Public Sub Include_ID_Ortstypen_Set(ByVal ID_Ortstyp As Integer)
        If ID_Ortstyp = 0 Then
            If _Include_ID_Ortstypen.Count > 0 Then
                _Include_ID_Ortstypen.Clear()
                _MustRefresh = True
            End If
            Exit Sub
        End If
        Select Case _Include_ID_Ortstypen.Count
            Case 0
                _Include_ID_Ortstypen.Clear()
                _Include_ID_Ortstypen.Add(ID_Ortstyp)
                _MustRefresh = True
            Case 1
                If _Include_ID_Ortstypen.Item(0) <> ID_Ortstyp Then
                    _Include_ID_Ortstypen.Clear()
                    _Include_ID_Ortstypen.Add(ID_Ortstyp)
                    _MustRefresh = True
                End If
            Case Else
                _Include_ID_Ortstypen.Clear()
                _Include_ID_Ortstypen.Add(ID_Ortstyp)
                _MustRefresh = True
        End Select
    End Sub

    ''' <summary>
    ''' Parses and compares like the String overload of Filter_ID_Ortstypen_Set; a blank string
    ''' clears the list and returns early.
    ''' </summary>
    Public Sub Include_ID_Ortstypen_Set(ByVal ID_Ortstypen As String)
        Dim StrArray() As String
        Dim NewList As New List(Of Integer)
        If ID_Ortstypen.Trim = "" Then
            If _Include_ID_Ortstypen.Count > 0 Then
                _Include_ID_Ortstypen.Clear()
                _MustRefresh = True
            End If
            Exit Sub
        Else
            ID_Ortstypen = ID_Ortstypen.Replace("|", ",").Trim
        End If
        StrArray = ID_Ortstypen.Split(CChar(","))
        For Each AktValue As String In StrArray
            If IsNumber(AktValue.Trim) = False Then Continue For
            If NewList.Contains(CInt(AktValue.Trim)) = True Then Continue For
            NewList.Add(CInt(AktValue.Trim))
        Next
        'Fehlende prüfen                
        For Each AktValue As Integer In NewList
            If _Include_ID_Ortstypen.Contains(AktValue) = False Then
                _MustRefresh = True
                Exit For
            End If
        Next
        'Überzählige prüfen
        For Each AktValue As Integer In _Include_ID_Ortstypen
            If NewList.Contains(AktValue) = False Then
                _MustRefresh = True
                Exit For
            End If
        Next
        _Include_ID_Ortstypen = NewList
    End Sub

#End Region

#Region " Refresh/Draw "

    ''' <summary>
    ''' Full rebuild run from the Shown handler: restricts cboOrtstyp, loads data, rebuilds the
    ''' search-field list while keeping the previous choice, and selects the first row. It needs
    ''' Application to be set, because the field list comes from _Datatable.
    ''' </summary>
    Private Sub RefreshForm()
        Dim SQL As New System.Text.StringBuilder
        Dim Selector As String
        Dim SelectedOrtstyp As Integer
        Dim SelectedOrtstypFound As Boolean
        Dim SelectFieldCurrent As String

        _LoadingInProgress = True

        'Aktuellen Status merken
        Selector = Nz(cboSuchfeld.SelectedItem, "").ToString.Trim
        ' Default field when the previous choice is not found in the new column list.
        SelectFieldCurrent = "Ortsbezeichnung"

        '---------------------------------------------------------------------------
        SelectedOrtstyp = Filter_ID_Ortstyp
        SelectedOrtstypFound = False
        '---------------------------------------------------------------------------
        If Filter_ID_Ortstypen.Count > 0 Then
            'Einschränkung des SQL auf Ortstypen
            For Each AktOrtstyp As Integer In Filter_ID_Ortstypen
                ' Builds an OR list for the combo's data source, e.g. ids [3, 5] give
                ' "ID_Ortstyp=3 OR ID_Ortstyp=5", which is wrapped in parentheses below.
                If SQL.Length > 0 Then SQL.Append(" OR ")
                SQL.Append("ID_Ortstyp=" & AktOrtstyp)
                If AktOrtstyp = SelectedOrtstyp Then
                    SelectedOrtstypFound = True
                End If
            Next
            ' A selected type outside the allowed list falls back to the first allowed id, e.g.
            ' selected 9 with [3, 5] becomes 3; 0, meaning no restriction, is kept.
            If SelectedOrtstyp > 0 And SelectedOrtstypFound = False Then SelectedOrtstyp = Filter_ID_Ortstypen(0)
            cboOrtstyp.SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen, True, 0, Nothing, "(" & SQL.ToString & ")", ""), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen))
        Else
            'Kein SQL-Filter von Außen
            cboOrtstyp.SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen, True, 0, Nothing, "", ""), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen))
        End If
        ' Written while _LoadingInProgress is True, so cboOrtstyp_ValueChanged does not query;
        ' RefreshData below loads once.
        Filter_ID_Ortstyp = SelectedOrtstyp
        cboOrtstyp.Value = SelectedOrtstyp
        '---------------------------------------------------------------------------
        RefreshData()
        '---------------------------------------------------------------------------

        'Suchfeld neu aufbauen
        cboSuchfeld.Properties.Items.Clear()
        ' RefreshData has already set _LoadingInProgress to False at this point, so any
        ' TextChanged that cboSuchfeld raises during this rebuild is not held back by that flag.
        For I As Integer = 0 To _Datatable.Columns.Count - 1
            Dim columnExcludeFromFilter As Boolean = False
            For Each columnExclude As String In _NoFilterColumns
                ' Case-insensitive match against NoFilterColumns.
                If columnExclude.Trim.ToUpper = _Datatable.Columns(I).ColumnName.Trim.ToUpper Then columnExcludeFromFilter = True
            Next
            If columnExcludeFromFilter Then Continue For
            Select Case _Datatable.Columns(I).ColumnName.Trim.ToUpper
                Case "xWGS84".ToUpper
                    ' Parses as (AppEdition = Natis) = False, so the raw coordinate fields are
                    ' offered in every edition except Natis. They are not compared with the
                    ' previous choice, so a coordinate field chosen before falls back to the
                    ' default.
                    If _App.Version.AppEdition = clsEnums.eAppEdition.Natis = False Then
                        cboSuchfeld.Properties.Items.Add("xWGS84")
                    End If
                Case "yWGS84".ToUpper
                    If _App.Version.AppEdition = clsEnums.eAppEdition.Natis = False Then
                        cboSuchfeld.Properties.Items.Add("yWGS84")
                    End If
                Case Else
                    'Spalten excluden welche über Grid.ExcludeColumns() ersetzt werden.
                    If GridGroupingControl.ExcludeColumns.Contains(_Datatable.Columns(I).ColumnName) = True Then Continue For
                    cboSuchfeld.Properties.Items.Add(GridGroupingControl.GetColumnHeaderText(_Datatable.Columns(I).ColumnName, _Datatable.Columns(I).Caption))
                    ' Keeps the user's earlier field when a column with the same header text,
                    ' ignoring case, still exists.
                    If Selector.Trim.ToLower = GridGroupingControl.GetColumnHeaderText(_Datatable.Columns(I).ColumnName, _Datatable.Columns(I).Caption).Trim.ToLower Then
                        SelectFieldCurrent = GridGroupingControl.GetColumnHeaderText(_Datatable.Columns(I).ColumnName, _Datatable.Columns(I).Caption)
                    End If
            End Select
        Next
        'Adding cAlleFelder on end of ComboBox
        cboSuchfeld.Properties.Items.Add(cAlleFelder)
        ' Sorting is switched on after all items, including cAlleFelder, are added, so cAlleFelder
        ' takes its place in the sort order.
        cboSuchfeld.Properties.Sorted = True
        cboSuchfeld.Text = SelectFieldCurrent
        'Fokus zurückgeben
        txtQuery.Focus()
        'Gebiete_Details leeren
        Gebiete_Details.Clear()
        _LoadingInProgress = False
        ' Cleared after RefreshData, which itself sets _MustRefresh to True; in the reverse order
        ' the flag would stay set.
        _MustRefresh = False

        'Selection
        'Zweite Zeile kann möglicherweise von einem anderen Form selectiert sein
        If GridGroupingControl.AnzahlAusgewaehlt = 0 And GridGroupingControl.AnzahlZeilen > 0 Then
            ' Selects and scrolls to the first row only when nothing is selected yet.
            GridGroupingControl.ZeileAuswaehlen(0, True)
            GridGroupingControl.ZuZeileScrollen(0)
        End If
        txtQuery.Focus()
        txtQuery.SelectAll()

    End Sub

    ''' <summary>
    ''' Applies the persisted view settings to layout and ribbon. It runs after changes to
    ''' DisplayType, IsShowZusatzfelder or IsShowVerknuepfungsmodus and at the end of InitForm.
    ''' </summary>
    Private Sub RefreshDesign()
        SplitterMain.Panel2Zeigen(IsShowZusatzfelder)
        RefreshDetails()
        grpVerknuepfung.Visibility = Sichtbarkeit(IsShowVerknuepfungsmodus)
        Select Case DisplayType
            Case eDisplayType.Map
                ' RefreshMap returns at once when the current data has already been drawn.
                RefreshMap()
                'verstecke den Ergebnis-Grid
                itemGrid.Visibility = Sichtbarkeit(False)
                'Zeigt die Karte
                itemMap.Visibility = Sichtbarkeit(True)
                ' The pick list appears only when more than one map item is selected.
                grpMapOrte.Visibility = Sichtbarkeit(_SelectedMapItems.Count > 1)
                'Spatial query enable
                _Ribbon.ButtonIsEnabled(cCMenu_SpatialQuery_SetMapRect) = True
                'Markierung
                _Ribbon.ButtonIsChecked(cCMenu_Ansicht_Liste) = False
                ' The rectangle search reads MapViewer.ViewArea, so its button is enabled only in
                ' map view and disabled in list view.
                _Ribbon.ButtonIsChecked(cCMenu_Ansicht_Karte) = True
            Case Else
                'Zeigt den Ergebnis-Grid
                itemGrid.Visibility = Sichtbarkeit(True)
                'verstecke die Karte
                itemMap.Visibility = Sichtbarkeit(False)
                grpMapOrte.Visibility = Sichtbarkeit(False)
                'Spatial query enable
                _Ribbon.ButtonIsEnabled(cCMenu_SpatialQuery_SetMapRect) = False
                'Markierung
                _Ribbon.ButtonIsChecked(cCMenu_Ansicht_Liste) = True
                _Ribbon.ButtonIsChecked(cCMenu_Ansicht_Karte) = False
        End Select
        _Ribbon.ButtonIsChecked(cCMenu_Zusatzfelder) = IsShowZusatzfelder
    End Sub

    ''' <summary>
    ''' True maps to Always, False to Never; no other layout visibility is used in this form.
    ''' </summary>
    Private Shared Function Sichtbarkeit(ByVal Sichtbar As Boolean) As DevExpress.XtraLayout.Utils.LayoutVisibility
        If Sichtbar Then
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
    End Function

    ''' <summary>
    ''' Enter in the search box, grid or search-field combo and a grid double-click also end here.
    ''' With no selected row nothing happens, and this is the only place in the form that sets
    ''' DialogResult OK, so an OK result comes with a selection.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Does nothing when no filter geometry is active; otherwise it clears the counts, the label,
    ''' Orte.OnlyFilteredItems and FilterOrt's data, then reloads.
    ''' </summary>
    Private Sub ClearSpatialFilter()
        If _SpatialFilterItems = 0 Then Exit Sub
        _SpatialFilterItems = 0
        _SpatialFilterOrte = 0
        _SpatialFilterItemGeometryWKT = ""
        Orte.OnlyFilteredItems = False
        FilterOrt.ClearFilterTable()
        FilterOrt.ClearGeometrys()
        'Liste refreshen
        RefreshData()
    End Sub

    ''' <summary>
    ''' Uses the current map view as the only filter geometry; its button is enabled only in map
    ''' view. Unlike the WKT and drawing variants it does not zoom afterwards.
    ''' </summary>
    Private Sub NewSpatialFilerRect()
        Dim rect As NORNERIO.Standard.WebTile.Geometrie.RechteckLatLng
        rect = MapViewer.ViewArea

        ' The view rectangle becomes an extent and then a polygon; if the conversion gives
        ' Nothing, the existing filter is left unchanged.
        Dim polyColl As New NORNERIO.Standard.GIS.Ausdehnung(rect.Links, rect.Unten, rect.Rechts, rect.Oben)
        Dim extent As NetTopologySuite.Geometries.Geometry = Application.NetObjects.GISFunctions.ExtentToPolygon(polyColl)
        If extent Is Nothing Then Exit Sub

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        ' DoEvents lets the wait cursor paint before the filter query starts.
        System.Windows.Forms.Application.DoEvents()
        '--------------------------------------------------------------------------
        'Parameter
        _LoadingInProgress = True
        _SpatialFilterItems = 0
        _SpatialFilterOrte = 0
        _SpatialFilterItemGeometryWKT = ""
        '--------------------------------------------------------------------------
        FilterOrt.ClearFilterTable()
        FilterOrt.ClearGeometrys()

        ' Added with the code 4326, the same value RefreshMap passes for result geometries; only a
        ' successful add is counted.
        If FilterOrt.AddGeometry(extent, 4326, 0) = True Then _SpatialFilterItems += 1
        '--------------------------------------------------------------------------
        DoSpatialFilter()
        '--------------------------------------------------------------------------
        _LoadingInProgress = False
        Cursor = Cursors.Default
        UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Zooms to the extent of all filter geometries enlarged by the current buffer; a non-numeric
    ''' buffer value counts as 0.
    ''' </summary>
    Private Sub ZoomToSpatialFilter()
        Dim Buffer As Integer = 0
        If IsNumber(Pufferwert) = True Then Buffer = CType(Pufferwert, Integer)
        Dim extent As NORNERIO.Standard.GIS.Ausdehnung = FilterOrt.Geometries_Extent(Buffer)
        MapViewer.ZoomToRect(extent.MinX, extent.MinY, extent.MaxX, extent.MaxY)
    End Sub

    ''' <summary>
    ''' Current buffer combo value as trimmed text, or "" when the combo has no value.
    ''' </summary>
    Private Function Pufferwert() As String
        Return (cboBuffer.Value?.ToString & "").Trim
    End Function

    ''' <summary>
    ''' Replaces the spatial filter with one geometry parsed from the clipboard text; blank or
    ''' unparsable text leaves the filter unchanged.
    ''' </summary>
    Private Sub NewSpatialFilterWKT()
        Dim WKTText As String
        Dim Geometry As NetTopologySuite.Geometries.Geometry

        WKTText = Clipboard.GetText
        If WKTText.Trim = "" Then Exit Sub
        Geometry = _App.NetObjects.GISFunctions.WKTToGeometry(WKTText)
        If Geometry Is Nothing Then Exit Sub

        '--------------------------------------------------------------------------
        Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()
        '--------------------------------------------------------------------------
        'Parameter
        _LoadingInProgress = True
        _SpatialFilterItems = 0
        _SpatialFilterOrte = 0
        _SpatialFilterItemGeometryWKT = ""

        '--------------------------------------------------------------------------
        FilterOrt.ClearFilterTable()

        FilterOrt.ClearGeometrys()
        ' Only a successful add sets the label, built by Substring(WKTText, 50); RefreshData then
        ' shows it in place of the geometry count.
        If FilterOrt.AddGeometry(Geometry, 4326, 0) = True Then
            _SpatialFilterItems += 1
            _SpatialFilterItemGeometryWKT = Substring(WKTText, 50)
        End If
        '--------------------------------------------------------------------------
        DoSpatialFilter()
        '--------------------------------------------------------------------------
        ZoomToSpatialFilter()
        '--------------------------------------------------------------------------
        'Parameter
        _LoadingInProgress = False
        Cursor = Cursors.Default
        UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Opens the digitising dialog preloaded with the current filter geometries so they can be
    ''' edited. On cancel, or when no geometry is returned, the old filter stays as it was.
    ''' </summary>
    Private Sub NewSpatialFilter()
        'Steuerelemente
        Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()

        With Map
            .Application = Application
            .Result_RasterValueLength = 5
            .MapControlModus = clsMap.eMapControlModus.Digitalisierung
            .AllowUserDrawPolygons = True
            .AllowUserDrawRects = True
        End With

        'UserGeometries übernehmen
        For I As Integer = 0 To FilterOrt.Count_Geometrys - 1
            Map.UserGeometries.Add(FilterOrt.Geometry(I))
        Next

        ' Cancel and an empty result share this exit, which only restores the cursor and leaves
        ' FilterOrt untouched.
        If Map.ShowDialog(Me) = False OrElse Map.UserGeometries.Count = 0 Then
            'Cursor zurücksetzen
            Cursor = Cursors.Default
            UseWaitCursor = False
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        '--------------------------------------------------------------------------
        'Parameter
        _SpatialFilterItems = 0
        _SpatialFilterOrte = 0
        _SpatialFilterItemGeometryWKT = ""

        '--------------------------------------------------------------------------
        _LoadingInProgress = True
        '--------------------------------------------------------------------------
        FilterOrt.ClearFilterTable()
        FilterOrt.ClearGeometrys()
        ' Counts only the geometries FilterOrt accepts, so _SpatialFilterItems can be lower than
        ' the number the user drew.
        For I As Integer = 0 To Map.UserGeometries.Count - 1
            If FilterOrt.AddGeometry(Map.UserGeometries(I), 4326, 0) = True Then
                _SpatialFilterItems += 1
            End If
        Next
        '--------------------------------------------------------------------------
        DoSpatialFilter()
        '--------------------------------------------------------------------------
        ZoomToSpatialFilter()
        '--------------------------------------------------------------------------
        'Parameter
        _LoadingInProgress = False
        Cursor = Cursors.Default
        UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Re-runs the spatial query for FilterOrt's geometries with the current buffer and reloads. On
    ''' success the result count is stored and Orte.OnlyFilteredItems is switched on; on failure
    ''' both counters drop to 0 and the flag is switched off. With no geometries only the reload
    ''' happens.
    ''' </summary>
    Private Sub DoSpatialFilter()
        Dim Puffer As Integer = 0
        '--------------------------------------------------------------------------
        FilterOrt.ClearFilterTable()
        '--------------------------------------------------------------------------
        If FilterOrt.Count_Geometrys > 0 Then
            FilterOrt.InsertToFilterTable = True
            Puffer = 0
            'Puffer zuweisen
            If IsNumber(Pufferwert) = True Then Puffer = CType(Pufferwert, Integer)
            ' Example: buffer "500" passes 500 to Filter_All; a False result is treated as no
            ' usable filter.
            If FilterOrt.Filter_All(Puffer) = True Then
                _SpatialFilterOrte = FilterOrt.GUIDs_Orte_Result.Count
                Orte.OnlyFilteredItems = True
            Else
                _SpatialFilterItems = 0
                _SpatialFilterOrte = 0
                Orte.OnlyFilteredItems = False
            End If
        End If
        '------------------------------------------------------------
        RefreshData()
        '------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause from all active filters, loads up to 1000 rows through Orte and
    ''' stores them in _Datatable. Conditions are joined with AND, e.g. own places plus type 5 give
    ''' "tblGeometrie.GUID_User=... AND tblGeometrie.GUID_Ort IN (SELECT ... WHERE ID_Ortstyp=5)".
    ''' The search-text terms are collected separately in Where and appended last.
    ''' </summary>
    Private Sub FillDataTable()
        Dim WhereClause As New System.Text.StringBuilder
        Dim Where As New System.Text.StringBuilder
        Dim lstColums As New List(Of String)
        '--------------------------------------------------------------------
        Dim isInNoFilterList As Boolean
        Dim FieldnameGrid As String = ""

        'Eigene Orte filtern
        If OnlyUserOrte = True Then
            If WhereClause.Length > 0 Then WhereClause.Append(" AND ")
            WhereClause.Append("tblGeometrie.GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True))
        End If

        '//ID_Ortstypen filtern
        If Include_ID_Ortstypen.Count > 0 Then
            'Ortstyp kommt von aussen und wird eingeschränkt
            If WhereClause.Length > 0 Then WhereClause.Append(" AND ")
            ' Keeps only places that have at least one of the include types.
            WhereClause.Append("tblGeometrie.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (" & Include_ID_Ortstyp_IN_SQL & "))")
        End If

        '//ID_Ortstyp filtern ----------------------------------------
        If IsNumber(cboOrtstyp.Value) = True AndAlso CInt(cboOrtstyp.Value) > 0 Then
            'Filter Ortstyp aus SQL
            If WhereClause.Length > 0 Then WhereClause.Append(" AND ")
            ' A combo value of 0 or a non-number means all types, so no condition is added.
            WhereClause.Append("tblGeometrie.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & CInt(cboOrtstyp.Value) & ")")
        End If
        '//Exclude_GUID_Ort ------------------------------------------
        If _Exclude_GUID_Ort.Trim <> "" Then
            If WhereClause.Length > 0 Then WhereClause.Append(" AND ")
            WhereClause.Append("NOT tblGeometrie.GUID_Ort IN (" & FormatGUID(_Exclude_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ")")
        End If

        '//Suchtext -------------------------------------------------
        If Filter_Suchtext.Trim <> "" AndAlso cboSuchfeld.Text = cAlleFelder Then
            'In allen Feldern suchen
            For I As Integer = 0 To _Datatable.Columns.Count - 1
                ' The all-fields search takes its columns from the previously loaded _Datatable,
                ' so it needs a prior load. Each searchable column adds one OR term, chosen by its
                ' data type; columns of other types add none.
                Dim Column As DataColumn = _Datatable.Columns.Item(I)
                'Check if column has to be filtered
                isInNoFilterList = False
                For Each columnExclude As String In _NoFilterColumns
                    If columnExclude.Trim.ToUpper = Column.ColumnName.Trim.ToUpper Then isInNoFilterList = True
                Next
                'Skip column not to be filtered
                If isInNoFilterList Then Continue For

                'create filter
                Select Case Column.DataType.FullName
                    Case GetType(Guid).FullName
                        ' GUID columns are searched only when the text itself is a GUID.
                        If IsGUID(Filter_Suchtext.Trim) = True Then
                            If Where.ToString.Trim = "" Then
                                Where.Append("[" & Column.ColumnName & "] = " & FormatGUID(Filter_Suchtext.Trim, _App.Database.OLEDBConnection, ",", True))
                            Else
                                Where.Append(" OR [" & Column.ColumnName & "] = " & FormatGUID(Filter_Suchtext.Trim, _App.Database.OLEDBConnection, ",", True))
                            End If
                        End If
                    Case GetType(String).FullName
                        Select Case _App.Database.DBMS
                            Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eAccess
                                If Where.ToString.Trim = "" Then
                                    ' String columns use a contains match with single quotes
                                    ' doubled, e.g. O'Brien becomes LIKE '%O''Brien%'. On SQL
                                    ' Server and Access both sides are upper-cased, so the match
                                    ' ignores case.
                                    Where.Append("UPPER([" & Column.ColumnName & "]) LIKE UPPER('%" & Filter_Suchtext.Trim.Replace("'", "''") & "%')")
                                Else
                                    Where.Append(" OR UPPER([" & Column.ColumnName & "]) LIKE UPPER('%" & Filter_Suchtext.Trim.Replace("'", "''") & "%')")
                                End If
                            Case Else
                                If Where.ToString.Trim = "" Then
                                    Where.Append("[" & Column.ColumnName & "] LIKE '%" & Filter_Suchtext.Trim.Replace("'", "''") & "%'")
                                Else
                                    Where.Append(" OR [" & Column.ColumnName & "] LIKE '%" & Filter_Suchtext.Trim.Replace("'", "''") & "%'")
                                End If
                        End Select
                    Case GetType(Integer).FullName, GetType(Decimal).FullName
                        ' Integer and decimal columns take part only when the text is numeric; the
                        ' number is written with the invariant culture, so the SQL literal uses a
                        ' dot as decimal separator.
                        If IsNumber(Filter_Suchtext.Trim) = True Then
                            If Where.ToString.Trim = "" Then
                                Where.Append("[" & Column.ColumnName & "] = " & Double.Parse(Filter_Suchtext.Trim, Globalization.NumberStyles.Any).ToString(Globalization.CultureInfo.InvariantCulture))
                            Else
                                Where.Append(" OR [" & Column.ColumnName & "] = " & Double.Parse(Filter_Suchtext.Trim, Globalization.NumberStyles.Any).ToString(Globalization.CultureInfo.InvariantCulture))
                            End If

                        End If
                End Select
            Next

        ElseIf Filter_Suchtext.Trim <> "" AndAlso cboSuchfeld.Text <> cAlleFelder AndAlso cboSuchfeld.Text.Trim <> "" Then
            ' Single-field search: maps the shown header text back to its field name, which must
            ' be a column of _Datatable.
            FieldnameGrid = GridGroupingControl.Column_DataBaseFieldName(cboSuchfeld.Text)
            'Im gewählten Feld suchen
            Select Case _Datatable.Columns(FieldnameGrid).DataType.FullName
                Case GetType(Guid).FullName
                    If IsGUID(Filter_Suchtext.Trim) = True Then
                        Where.Append("[" & FieldnameGrid & "] = " & FormatGUID(Filter_Suchtext.Trim, _App.Database.OLEDBConnection, ",", True))
                    End If
                Case GetType(String).FullName
                    Select Case _App.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eAccess
                            Where.Append("UPPER([" & FieldnameGrid & "]) LIKE UPPER('%" & Filter_Suchtext.Trim.Replace("'", "''") & "%')")
                        Case Else
                            Where.Append("[" & FieldnameGrid & "] LIKE '%" & Filter_Suchtext.Trim.Replace("'", "''") & "%'")
                    End Select
                Case GetType(Integer).FullName, GetType(Decimal).FullName
                    If IsNumber(Filter_Suchtext.Trim) = True Then
                        Where.Append("[" & FieldnameGrid & "] = " & Double.Parse(Filter_Suchtext.Trim, Globalization.NumberStyles.Any).ToString(Globalization.CultureInfo.InvariantCulture))
                    End If
            End Select
        End If

        ' Rewrites bracketed grid field names into the table-qualified columns of the Orte query;
        ' terms for fields not listed here keep their brackets.
        Where.Replace("[Betreuer]", "tblBetreuer.Beobachter")
        Where.Replace("[Bearbeiter]", "tblBearbeiter.Beobachter")
        Where.Replace("[Paechter]", "tblPaechter.Beobachter")
        Where.Replace("[Eigentuemer]", "tblEigentuemer.Beobachter")
        Where.Replace("[Region]", "tblGeometrie.Region")
        Where.Replace("[Ortsbezeichnung]", "tblGeometrie.Ortsbezeichnung")
        Where.Replace("[Biotop]", "tblGeometrie.Biotop")
        Where.Replace("[Nummer]", "tblGeometrie.Nummer")
        Where.Replace("[Gewaessertyp]", "tblGewaessertyp.Gewaessertyp")
        Where.Replace("[Kastentyp]", "tblKastentyp.Kastentyp")
        Where.Replace("[Landschaftstyp]", "tblLandschaftstyp.Landschaftstyp")
        Where.Replace("[Naturraum]", "tblNaturraum.ItemValue")
        Where.Replace("[Einzugsgebiet]", "tblEinzugsgebiet.ItemValue")
        Where.Replace("[Ortsstatus]", "tblOrtsstatus.ItemValue")
        Where.Replace("[Synonyme]", "tblGeometrie.Synonyme")
        Where.Replace("[Bemerkung]", "tblGeometrie.Bemerkung")
        Where.Replace("[ID_Ort_FFH_BfN]", "tblGeometrie.ID_Ort_FFH_BfN")
        Where.Replace("[ID_Ort_FFH_Land]", "tblGeometrie.ID_Ort_FFH_Land")
        Where.Replace("[FFH-Ortskennung (BfN)]", "tblGeometrie.ID_Ort_FFH_BfN")
        Where.Replace("[FFH-Ortskennung (Land)", "tblGeometrie.ID_Ort_FFH_Land")
        Where.Replace("[Toleranz]", "tblToleranz.Toleranz")
        Where.Replace("[Code-EU]", "tblGeometrie.Code_EU")
        Where.Replace("[Qualitaet]", "tblQualitaet.Qualitaet")
        Where.Replace("[Biberrevierdetail]", "tblBiberrevierdetail.ItemValue")

        Where.Replace("[Art_Deutsch_Habitat]", "tblArten.Art_Deutsch")
        Where.Replace("[Art_Wissenschaftlich_Habitat]", "tblArten.Art_Wissenschaftlich")
        Where.Replace("[Autor_Habitat]", "tblArten.Autor")


        ' For Access every remaining bracket is removed, leaving plain column names.
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eAccess
                Where.Replace("[", "")
                Where.Replace("]", "")
        End Select

        ' The text terms are put in parentheses before the AND, so "A AND (x OR y)" keeps their
        ' ORs from escaping the other filters.
        If Where.ToString.Trim <> "" Then
            If WhereClause.ToString <> "" Then
                WhereClause.Append(" AND (" & Where.ToString & ")")
            Else
                WhereClause.Append(Where.ToString)
            End If
        End If

        Orte.WhereClause = WhereClause.ToString
        ' Row limit; RefreshData shows a warning in the status bar when the result reaches it.
        Orte.MaxItems = 1000

        'Daten laden
        _Datatable = Orte.Dataset.Tables(0)
        ' Marks the map as stale, so the next RefreshMap draws the new rows.
        _IsMapFilled = False

        'Standardfelder übernehmen
        For Each StdField As String In Orte.AllFields
            lstColums.Add(StdField)
        Next
        ' The grid learns all available fields and their captions from Orte after every load.
        GridGroupingControl.AllColumns = lstColums
        GridGroupingControl.ColumnCaptions = Orte.ColumnCaptions
    End Sub

#End Region

#Region " MapList "
    ''' <summary>
    ''' Returns the shape icon index for a place from its Geometrietyp code in _Datatable: "0" gives
    ''' 4, "1" gives 3, "3" gives 1, "5" gives 2. Vorgabe comes back for a non-GUID, a missing
    ''' column, an unknown code or no matching row. Rows are scanned linearly on every call.
    ''' </summary>
    Private Function SinnbildDesOrtes(ByVal GUID_Ort As String, ByVal Vorgabe As Integer) As Integer
        If _Datatable Is Nothing OrElse Not IsGUID(GUID_Ort) Then
            Return Vorgabe
        ElseIf _Datatable.Columns.Contains(_FieldName_GUID_Ort) = False OrElse _Datatable.Columns.Contains(_FieldName_Geometrietyp) = False Then
            Return Vorgabe
        Else
            For Each Row As DataRow In _Datatable.Rows
                If Not GUID_Equal(Nz(Row.Item(_FieldName_GUID_Ort), "").ToString, GUID_Ort) Then
                    Continue For
                End If
                Select Case Nz(Row.Item(_FieldName_Geometrietyp), "").ToString
                    Case "0" : Return 4 'Unbekannt
                    Case "1" : Return 3 'Punkt
                    Case "3" : Return 1 'Linie
                    Case "5" : Return 2 'Polygon
                    Case Else : Return Vorgabe
                End Select
            Next
            Return Vorgabe
        End If
    End Function

    ''' <summary>
    ''' Mirrors _SelectedMapItems into map selection, grid and pick list. None hides the list; one
    ''' selects that place's grid row by the GUID in its Tag; several fill lstMapOrte, sorted and
    ''' with icons, and select its first entry.
    ''' </summary>
    Private Sub RefreshSelectedMapItems()
        'Refresh SelectedMapItems
        Dim Markierung1 As Markierung
        Dim Linienzug1 As Linienzug
        Dim Vieleck1 As Vieleck
        Dim Text As String = ""
        Dim NameOrSidename As String = ""
        '-------------------------------------------------------------------------------------------
        Dim LastMapItem As Object = Nothing

        MapViewer.ClearSelection()
        GridGroupingControl.AuswahlLeeren()
        Select Case _SelectedMapItems.Count
            Case 0
                grpMapOrte.Visibility = Sichtbarkeit(False)
            Case 1
                If TypeOf _SelectedMapItems(0) Is Markierung Then
                    Markierung1 = CType(_SelectedMapItems(0), Markierung)
                    Text = Markierung1.Tag.ToString
                    MapViewer.AddSelection(Markierung1)
                ElseIf TypeOf _SelectedMapItems(0) Is Linienzug Then
                    Linienzug1 = CType(_SelectedMapItems(0), Linienzug)
                    Text = Linienzug1.Tag.ToString
                    ' Lines and polygons are selected through their tag, markers directly.
                    MapViewer.AddSelectionByTag(Linienzug1, Text)
                ElseIf TypeOf _SelectedMapItems(0) Is Vieleck Then
                    Vieleck1 = CType(_SelectedMapItems(0), Vieleck)
                    Text = Vieleck1.Tag.ToString
                    MapViewer.AddSelectionByTag(Vieleck1, Text)
                End If
                If IsGUID(Text) = True Then
                    ' The tag is converted with FormatGUID_DataTable for the active DBMS before
                    ' the grid row is looked up.
                    GridGroupingControl.SelectRow(_FieldName_GUID_Ort, FormatGUID_DataTable(Text, Application.Database.DBMS))
                End If
                grpMapOrte.Visibility = Sichtbarkeit(False)
            Case Else
                lstMapOrte.Items.Clear()
                For Each MapItem As Object In _SelectedMapItems
                    Dim ImageIndex As Integer = 4 'Unbekannt
                    If TypeOf MapItem Is Markierung Then
                        Markierung1 = CType(MapItem, Markierung)
                        NameOrSidename = Markierung1.Hinweis
                        LastMapItem = Markierung1
                        ImageIndex = 3 'Punkt
                    ElseIf TypeOf MapItem Is Linienzug Then
                        Linienzug1 = CType(MapItem, Linienzug)
                        NameOrSidename = Linienzug1.Name
                        LastMapItem = Linienzug1
                        ImageIndex = 1 'Linie
                    ElseIf TypeOf MapItem Is Vieleck Then
                        Vieleck1 = CType(MapItem, Vieleck)
                        NameOrSidename = Vieleck1.Name
                        LastMapItem = Vieleck1
                        ImageIndex = 2 'Polygon
                    End If
                    If LastMapItem IsNot Nothing Then
                        ' Tag is read late-bound because the three map types share no type here; a
                        ' non-Nothing tag refines the type icon from the table data through
                        ' SinnbildDesOrtes.
                        Dim GUID_Ort As Object = CallByName(LastMapItem, "Tag", CallType.Get)
                        If GUID_Ort IsNot Nothing Then
                            ImageIndex = SinnbildDesOrtes(GUID_Ort.ToString, ImageIndex)
                        End If
                    End If
                    If NameOrSidename.Trim = "" Then NameOrSidename = "Ohne Name"
                    lstMapOrte.Items.Add(New NORNERIO.Standard.Controls.DevEx.ListItem With {.ShortText = NameOrSidename, .DisplayText = NameOrSidename, .Tag = LastMapItem, .Image = _ImageListShapeIcons.Images(ImageIndex)})
                Next
                lstMapOrte.Sorted = True
                ' When the index changes, lstMapOrte_SelectedIndexChanged selects that place on
                ' map and grid.
                lstMapOrte.SelectedIndex = 0
                ' The list is shown only in map view.
                grpMapOrte.Visibility = Sichtbarkeit(DisplayType = eDisplayType.Map)
        End Select
    End Sub
#End Region

#Region " Refresh "

    ''' <summary>
    ''' Central reload used by the filter handlers: loads data, updates the spatial filter text and
    ''' the status bar, rebinds the grid, clears the loading flag and, in map view, redraws the map.
    ''' </summary>
    Private Sub RefreshData()
        Dim Count As Integer

        'Daten-Refresh
        FillDataTable()

        'Anzahl
        Count = _SpatialFilterOrte
        ' A WKT label replaces the geometry count, e.g. a label with 0 results gives "<label>:
        ' Keine gefundenen Orte".
        If _SpatialFilterItemGeometryWKT.Trim <> "" Then
            '------------------------------------------------------------
            Select Case Count
                Case 0 : txtSpatialQuery.Text = _SpatialFilterItemGeometryWKT & ": Keine gefundenen Orte"
                Case 1 : txtSpatialQuery.Text = _SpatialFilterItemGeometryWKT & ": 1 gefundener Ort"
                Case Else : txtSpatialQuery.Text = _SpatialFilterItemGeometryWKT & ": " & FormatTausendertrennzeichen(Count) & " gefundene Orte"
            End Select
        Else
            '------------------------------------------------------------
            Select Case _SpatialFilterItems
                ' Without a label the text names the number of geometries, e.g. 3 geometries with
                ' 1 result give "3 Suchgeometrien: 1 gefundener Ort".
                Case 0 : txtSpatialQuery.Text = "Kein räumlicher Filter gesetzt"
                Case 1
                    Select Case _SpatialFilterOrte
                        Case 0 : txtSpatialQuery.Text = "1 Suchgeometrie: Keine gefundenen Orte"
                        Case 1 : txtSpatialQuery.Text = "1 Suchgeometrie: 1 gefundener Ort"
                        Case Else : txtSpatialQuery.Text = "1 Suchgeometrie: " & FormatTausendertrennzeichen(Count) & " gefundene Orte"
                    End Select
                Case Else
                    Select Case _SpatialFilterOrte
                        Case 0 : txtSpatialQuery.Text = _SpatialFilterItems & " Suchgeometrien: keine gefundenen Orte"
                        Case 1 : txtSpatialQuery.Text = _SpatialFilterItems & " Suchgeometrien: 1 gefundener Ort"
                        Case Else : txtSpatialQuery.Text = _SpatialFilterItems & " Suchgeometrien: " & FormatTausendertrennzeichen(Count) & " gefundene Orte"
                    End Select
            End Select
        End If

        'Grid Options
        SetGridOptions()

        ' Binding happens inside BeginUpdate; EndUpdate follows further down, after field names,
        ' headers and status are set.
        With GridGroupingControl
            .IsReadOnly = True
            .BeginUpdate()
            .SetDataSource(_Datatable, False, True)
        End With

        'Fieldnames of Datatable saven
        _FieldName_Geometrietyp = GridGroupingControl.Column_DataBaseFieldName("Geometrietyp")
        _FieldName_xWGS84 = GridGroupingControl.Column_DataBaseFieldName("xWGS84")
        _FieldName_yWGS84 = GridGroupingControl.Column_DataBaseFieldName("yWGS84")
        _FieldName_GUID_Ort = GridGroupingControl.Column_DataBaseFieldName("GUID_Ort")

        'Imagelist Symbol
        GridGroupingControl.SpalteBildliste("Ortsbezeichnung") = _ImageListShapeIcons

        With GridGroupingControl
            'set correct column header text X-/Y-Value
            If _App.NetObjects.CoordSys.EPSG <> _App.Optionen.ViewSettings.EPSG Then
                _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)
            End If
            'Coordinate System
            .SpalteUeberschrift(_FieldName_xWGS84) = _App.NetObjects.CoordSys.LabelX
            .SpalteUeberschrift(_FieldName_yWGS84) = _App.NetObjects.CoordSys.LabelY
        End With

        'Statusleiste
        If _Datatable Is Nothing Then
            StatusSetzen("Keine Treffer", Nothing)
        Else
            If _Datatable.Rows.Count > 0 Then
                ' Reaching MaxItems means the result may be cut off, so the status shows a warning
                ' icon and the limit.
                If _Datatable.Rows.Count >= _Orte.MaxItems Then
                    'Balken anzeigen
                    StatusSetzen(FormatTausendertrennzeichen(GridGroupingControl.AnzahlZeilen) & " Treffer (Achtung: Datensatzbegrenzung auf " & FormatTausendertrennzeichen(_Orte.MaxItems) & " Elemente)", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.BsWarning16_))
                Else
                    StatusSetzen(FormatTausendertrennzeichen(GridGroupingControl.AnzahlZeilen) & " Treffer", Nothing)
                End If
                GridGroupingControl.ZeileAuswaehlen(0, False)
            Else
                StatusSetzen("Keine Treffer", Nothing)
            End If
        End If

        'Globales Refresh
        If _App.Tags.SearchOrte_Reload_Data = True Then _App.Tags.SearchOrte_Reload_Data = False

        'GeboeteDetails
        If GridGroupingControl.AnzahlAusgewaehlt = 0 Then
            Gebiete_Details.Clear()
        End If

        ' Clears the loading flag, also on behalf of callers such as RefreshForm, and sets
        ' _MustRefresh to True; RefreshForm resets it afterwards.
        _LoadingInProgress = False
        _MustRefresh = True

        ' The update block opened above closes only here, after the first row has been selected.
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Invalidate()
        GridGroupingControl.Refresh()
        'Refresh Gebiete_Details
        If GridGroupingControl.AnzahlAusgewaehlt > 0 Then GridGroupingControl_SelectionChanged()

        ' OK is enabled only while a row is selected, matching the check in
        ' FormFooter_OKButtonClick.
        FormFooter.OKButtonEnabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        If DisplayType = eDisplayType.Map Then
            RefreshMap()
        End If
    End Sub

    ''' <summary>
    ''' Draws every grid row's WKB geometry into the overlay for its type: polygons and
    ''' multipolygons, lines and multilines, points and multipoints share one overlay each, and
    ''' other geometry types are skipped. It does nothing when _IsMapFilled is set; afterwards it
    ''' resets the map selection and zooms to the spatial filter or, without one, to all geometries.
    ''' </summary>
    Private Sub RefreshMap()
        Dim Geometry As NetTopologySuite.Geometries.Geometry = Nothing
        If _IsMapFilled = True Then Exit Sub

        With MapViewer
            .SuspendLayout()
            .Overlay(NORNERIO.Standard.GIS.Geometrieart.Polygon.ToString).ClearGeometries()
            .Overlay(NORNERIO.Standard.GIS.Geometrieart.Linie.ToString).ClearGeometries()
            .Overlay(NORNERIO.Standard.GIS.Geometrieart.Punkt.ToString).ClearGeometries()
            '----------------------------------------------------------
            For Each Row As DataRowView In GridGroupingControl.Zeilen
                Dim GUID_Ort As String
                Dim Sidename As String
                ' Rows without WKB are skipped before BinaryToGeometry, and a failed conversion
                ' skips the row as well.
                If Nz(Row.Item("WKB"), "").ToString.Trim = "" Then Continue For
                Geometry = Nothing
                Geometry = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CType(Row.Item("WKB"), Byte()))
                If Geometry Is Nothing Then Continue For
                GUID_Ort = Nz(Row.Item("GUID_Ort"), "").ToString
                Sidename = Nz(Row.Item("Ortsbezeichnung"), "").ToString
                If TypeOf Geometry Is NetTopologySuite.Geometries.Polygon Then
                    ' GUID_Ort becomes the geometry's tag, which the selection code later reads
                    ' back.
                    .AddGeometrie(NORNERIO.Standard.GIS.Geometrieart.Polygon.ToString, Geometry, 4326, GUID_Ort, Sidename)
                ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiPolygon Then
                    .AddGeometrie(NORNERIO.Standard.GIS.Geometrieart.Polygon.ToString, Geometry, 4326, GUID_Ort, Sidename)
                ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.LineString Then
                    .AddGeometrie(NORNERIO.Standard.GIS.Geometrieart.Linie.ToString, Geometry, 4326, GUID_Ort, Sidename)
                ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiLineString Then
                    .AddGeometrie(NORNERIO.Standard.GIS.Geometrieart.Linie.ToString, Geometry, 4326, GUID_Ort, Sidename)
                ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.Point Then
                    .AddGeometrie(NORNERIO.Standard.GIS.Geometrieart.Punkt.ToString, Geometry, 4326, GUID_Ort, Sidename)
                ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.MultiPoint Then
                    .AddGeometrie(NORNERIO.Standard.GIS.Geometrieart.Punkt.ToString, Geometry, 4326, GUID_Ort, Sidename)
                End If
            Next
            '----------------------------------------------------------
            _SelectedMapItems.Clear()
            RefreshSelectedMapItems()
            If _SpatialFilterItems > 0 Then
                ZoomToSpatialFilter()
            Else
                ZoomToGeometries()
            End If
            .RefreshMap(False, False)
            .ResumeLayout(True)
            .Refresh()
        End With
        _IsMapFilled = True
    End Sub


    ''' <summary>
    ''' Zooming is skipped when the map holds no geometries.
    ''' </summary>
    Private Sub ZoomToGeometries()
        If MapViewer.HasGeometries = False Then Exit Sub
        'MapViewer zoomen
        MapViewer.ZoomToGeometries()
    End Sub

    ''' <summary>
    ''' Loads the selected place into Gebiete_Details only when the panel is shown and a row is
    ''' selected; a selected row without a GUID value clears the panel.
    ''' </summary>
    Private Sub RefreshDetails()
        If IsShowZusatzfelder = False Then Exit Sub
        If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
        If GridGroupingControl.AusgewaehlterWert(0, _FieldName_GUID_Ort) IsNot Nothing Then
            Dim GUID_Ort As String = FormatGUID_Std(Nz(GridGroupingControl.AusgewaehlterWert(0, _FieldName_GUID_Ort), "").ToString)
            Gebiete_Details.Map_StatusBarVisible = False
            Gebiete_Details.Map_ToolBarVisible = True
            Gebiete_Details.RegistryType = "Ortssuche"
            Gebiete_Details.LoadOrt(GUID_Ort)
            Gebiete_Details.RefreshGrid(True)
        Else
            Gebiete_Details.Clear()
        End If
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' Adjusts layout sizes before the base load: row heights from the font, five rows for
    ''' itemVerknuepfung and no bottom padding on Root.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        NORNERIO.Standard.Controls.DevEx.clsLayoutZeilen.ApplyZeilenmasseAlle(Me, Me.Font)
        NORNERIO.Standard.Controls.DevEx.clsLayoutZeilen.SetItemHeight(itemVerknuepfung, 5 * NORNERIO.Standard.Controls.DevEx.clsLayoutZeilen.Zeilenhoehe(Me.Font))
        Dim p As DevExpress.XtraLayout.Utils.Padding = Root.Padding
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(p.Left, p.Right, p.Top, 0)
        MyBase.OnLoad(e)

        'Check if cbutton has been set, searchorte may be called from base data form
        If Me.CancelButton Is Nothing Then
            ' Only set when the caller has not supplied a CancelButton, so the form then uses the
            ' footer's cancel button for Escape.
            Me.CancelButton = Me.FormFooter.CancelButton
        End If
    End Sub

    ''' <summary>
    ''' Restarts the 500 ms search timer on every keystroke; typing "Ab" quickly gives a single
    ''' RefreshData 500 ms after the last key.
    ''' </summary>
    Private Sub txtSuchbegriff_TextChanged(sender As Object, e As EventArgs) Handles txtQuery.TextChanged
        With _SearchTimer
            .Stop()
            .Interval = 500
            .Tag = txtQuery.Text.Trim
            .Start()
        End With
    End Sub

    ''' <summary>
    ''' In the search box, the first Enter after typing forces the pending search at once and a
    ''' further Enter confirms like OK; Up and Down move the grid selection without leaving the box.
    ''' </summary>
    Private Sub txtSuchbegriff_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtQuery.KeyDown
        Dim RowIndex As Integer
        'Achtung: Es wird hier auf den Konstanten-Wert geprüft, da bei CylceThrough das Cancel = True nicht möglich ist.
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Enter
                'Suche beenden und refresh auslösen(Refresh eventuell durch Timer oder Grid wird abgebrochen)
                If _SearchTimer.Enabled Then
                    _SearchTimer.Stop()
                    _SearchTimer.Enabled = False
                    RefreshData()
                Else
                    FormFooter_OKButtonClick()
                End If
            Case System.Windows.Forms.Keys.Escape
                FormFooter_CancelButtonClick()
            ' With exactly one row, Up and Down just select it; with more, the move stops at the
            ' first and last rows. Handled keeps the text box from also processing the key.
            Case System.Windows.Forms.Keys.Up
                If GridGroupingControl.AnzahlZeilen = 1 Then
                    'set first item active
                    GridGroupingControl.ZeileAuswaehlen(0, False)
                ElseIf GridGroupingControl.AnzahlZeilen > 1 Then
                    RowIndex = GridGroupingControl.AusgewaehlterZeilenindex(0)
                    If RowIndex > 0 Then GridGroupingControl.ZeileAuswaehlen(RowIndex - 1, False)
                End If
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                If GridGroupingControl.AnzahlZeilen = 1 Then
                    'set first item active
                    GridGroupingControl.ZeileAuswaehlen(0, False)
                ElseIf GridGroupingControl.AnzahlZeilen > 1 Then
                    RowIndex = GridGroupingControl.AusgewaehlterZeilenindex(0)
                    If RowIndex >= 0 AndAlso RowIndex < GridGroupingControl.AnzahlZeilen - 1 Then
                        GridGroupingControl.ZeileAuswaehlen(RowIndex + 1, False)
                    End If
                End If
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same Geometrietyp-to-icon mapping as SinnbildDesOrtes for the Ortsbezeichnung
    ''' column; other codes leave e.Bildnummer as it came.
    ''' </summary>
    Private Sub GridGroupingControl_ZelleFormatieren(ByVal e As NORNERIO.Standard.Controls.DevEx.ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
        Select Case e.Spaltenname.Trim.ToUpper
            'Spalten auslesen
            Case "Ortsbezeichnung".ToUpper 'Sinnbild einsetzen
                Select Case e.Wert(_FieldName_Geometrietyp).ToString
                    Case "0" : e.Bildnummer = 4 'Unbekannt
                    Case "1" : e.Bildnummer = 3 'Punkt
                    Case "3" : e.Bildnummer = 1 'Linie
                    Case "5" : e.Bildnummer = 2 'Polygon
                End Select
                e.Umbrechen = False 'Text nicht umbrechen
        End Select
    End Sub

    ''' <summary>
    ''' Restarts the details timer on each change, so only a selection that lasts 150 ms loads
    ''' details.
    ''' </summary>
    Private Sub GridGroupingControl_SelectionChanged() Handles GridGroupingControl.SelectionChanged
        FormFooter.OKButtonEnabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        With _DetailsTimer
            .Stop()
            .Interval = cVerzoegerungDetails
            .Start()
        End With
    End Sub

    ''' <summary>
    ''' One-shot: the timer is stopped before loading, so it does not fire again.
    ''' </summary>
    Private Sub _DetailsTimer_Tick(sender As Object, e As System.EventArgs) Handles _DetailsTimer.Tick
        _DetailsTimer.Stop()
        _DetailsTimer.Enabled = False
        RefreshDetails()
    End Sub

    ''' <summary>
    ''' A left double-click selects the row and confirms like OK.
    ''' </summary>
    Private Sub GridGroupingControl_CellDoubleClick(ByVal Button As MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        If Button <> System.Windows.Forms.MouseButtons.Left Then Exit Sub
        GridGroupingControl.ZeileAuswaehlen(RowIndex, False)
        FormFooter_OKButtonClick()
    End Sub

    ''' <summary>
    ''' Tab sends focus back to the search box instead of moving on through the controls.
    ''' </summary>
    Private Sub GridGroupingControl_TasteGedrueckt(ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridGroupingControl.TasteGedrueckt
        'Achtung: Es wird hier auf den Konstanten-Wert geprüft, da bei CylceThrough das Cancel = True nicht möglich ist.
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Enter
                FormFooter_OKButtonClick()
            Case System.Windows.Forms.Keys.Escape
                FormFooter_CancelButtonClick()
            Case System.Windows.Forms.Keys.Tab
                txtQuery.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Ignored while the drop-down is open, so Enter and Escape act on the list instead of closing
    ''' the dialog.
    ''' </summary>
    Private Sub cboSuchfeld_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboSuchfeld.KeyDown
        If _SuchfeldListeOffen = True _
                OrElse cboSuchfeld.IsPopupOpen = True Then Exit Sub
        'Achtung: Es wird hier auf den Konstanten-Wert geprüft, da bei CylceThrough das Cancel = True nicht möglich ist.
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Enter
                FormFooter_OKButtonClick()
            Case System.Windows.Forms.Keys.Escape
                FormFooter_CancelButtonClick()
        End Select
    End Sub

    Private Sub cboSuchfeld_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSuchfeld.Popup
        _SuchfeldListeOffen = True
    End Sub

    ''' <summary>
    ''' Clearing is deferred with BeginInvoke, so code still running for the current message sees
    ''' the list as open.
    ''' </summary>
    Private Sub cboSuchfeld_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles cboSuchfeld.Closed
        BeginInvoke(CType(Sub() _SuchfeldListeOffen = False, MethodInvoker))
    End Sub

    ''' <summary>
    ''' A new search field reloads at once, except while code itself fills the combo.
    ''' </summary>
    Private Sub cboSuchfeld_TextChanged(sender As Object, e As EventArgs) Handles cboSuchfeld.TextChanged
        If _LoadingInProgress = True Then Exit Sub
        RefreshData()
    End Sub

    Private Sub cboOnlyUserOrte_ValueChanged(ByVal Sender As Object) Handles cboOnlyUserOrte.ValueChanged
        If _LoadingInProgress = True Then Exit Sub
        RefreshData()
    End Sub

    Private Sub cboOrtstyp_ValueChanged(ByVal Sender As Object) Handles cboOrtstyp.ValueChanged
        If _LoadingInProgress = True Then Exit Sub
        RefreshData()
    End Sub

#Region " Timer Search "
    ''' <summary>
    ''' One-shot: runs the debounced search once per burst of typing.
    ''' </summary>
    Private Sub _SearchTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _SearchTimer.Tick
        _SearchTimer.Stop()
        _SearchTimer.Enabled = False
        RefreshData()
    End Sub

#End Region

    ''' <summary>
    ''' Stops a pending details load before the window state is saved.
    ''' </summary>
    Private Sub frmSearchOrte_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        _DetailsTimer.Stop()
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End Sub

    ''' <summary>
    ''' Saves the first-panel width that SplitterPositionLesen reads back; it is not saved while
    ''' collapsed, so the stored width keeps the last open layout.
    ''' </summary>
    Private Sub SplitterMain_SplitterMoved(sender As Object, e As System.EventArgs) Handles SplitterMain.SplitterMoved
        If _App Is Nothing Then Exit Sub
        If SplitterMain.Collapsed = True Then Exit Sub
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDistance", SplitterMain.Panel1.Width)
    End Sub


    ''' <summary>
    ''' Keeps IsShowZusatzfelder in line with the collapse state, setting it only on a difference
    ''' because the setter persists and calls RefreshDesign.
    ''' </summary>
    Private Sub SplitterMain_SplitGroupPanelCollapsed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.SplitGroupPanelCollapsedEventArgs) Handles SplitterMain.SplitGroupPanelCollapsed
        If _App Is Nothing Then Exit Sub
        Dim value As Boolean = Not SplitterMain.Collapsed
        If value <> IsShowZusatzfelder Then IsShowZusatzfelder = value
    End Sub

    ''' <summary>
    ''' Formats coordinate columns and resolves placeholder cells, and is skipped while loading. x
    ''' and y show the stored WGS84 values converted by GetCoords, xWGS84 and yWGS84 go through
    ''' GetCoordsWGS84, and missing values count as 0.
    ''' </summary>
    Private Sub GridGroupingControl_ZelltextFormatieren(ByVal e As NORNERIO.Standard.Controls.DevEx.ZelltextEventArgs) Handles GridGroupingControl.ZelltextFormatieren
        If _LoadingInProgress = True Then Exit Sub
        Dim xCoord, yCoord As Double

        Select Case e.Spaltenname.ToUpper.Trim
            Case "x".ToUpper
                xCoord = CDbl_DE(Nz(e.Wert(_FieldName_xWGS84), 0))
                yCoord = CDbl_DE(Nz(e.Wert(_FieldName_yWGS84), 0))
                With _App.NetObjects.Functions.GetCoords(_App, xCoord, yCoord)
                    e.Anzeigetext = .x
                End With
            Case "y".ToUpper
                xCoord = CDbl_DE(Nz(e.Wert(_FieldName_xWGS84), 0))
                yCoord = CDbl_DE(Nz(e.Wert(_FieldName_yWGS84), 0))
                With _App.NetObjects.Functions.GetCoords(_App, xCoord, yCoord)
                    e.Anzeigetext = .y
                End With
            Case "xWGS84".ToUpper
                xCoord = CDbl_DE(Nz(e.Wert(_FieldName_xWGS84), 0))
                yCoord = CDbl_DE(Nz(e.Wert(_FieldName_yWGS84), 0))
                With _App.NetObjects.Functions.GetCoordsWGS84(_App, xCoord, yCoord)
                    e.Anzeigetext = .x
                End With
            Case "yWGS84".ToUpper
                xCoord = CDbl_DE(Nz(e.Wert(_FieldName_xWGS84), 0))
                yCoord = CDbl_DE(Nz(e.Wert(_FieldName_yWGS84), 0))
                With _App.NetObjects.Functions.GetCoordsWGS84(_App, xCoord, yCoord)
                    e.Anzeigetext = .y
                End With
        End Select

        If e.Spaltenname.Trim = "" Then Exit Sub
        Dim Value As String = Nz(e.Wert(e.Spaltenname), "").ToString

        '-------------------------------------------------------------------------------------------
        ' Region hinzufügen, sofern nicht vorhanden
        '-------------------------------------------------------------------------------------------
        If Include_Regionen = True Then
            ' A value of "Ermittle Regionen: ID_Regionstyp: " followed by a number, e.g. "...: 3",
            ' triggers UpdateRegionen for that row, only when Include_Regionen is set and the row
            ' number is not negative.
            If Value.StartsWith("Ermittle Regionen: ID_Regionstyp: ") = True And IsNumber(Value.Replace("Ermittle Regionen: ID_Regionstyp: ", "")) = True Then
                If e.Zeilennummer >= 0 Then _App.NetObjects.Functions.UpdateRegionen(_App, GridGroupingControl, e.Zeilennummer)
            End If
        End If

        '-------------------------------------------------------------------------------------------
        ' Ortstypen hinzufügen, sofern nicht vorhanden
        '-------------------------------------------------------------------------------------------
        If Include_Ortstypen = True Then
            ' In the same way, a value starting with "Ermittle Ortstypen" triggers UpdateOrtstypen
            ' for that row.
            If Value.StartsWith("Ermittle Ortstypen") = True Then
                If e.Zeilennummer >= 0 Then _App.NetObjects.Functions.UpdateOrtstypen(_App, GridGroupingControl, e.Zeilennummer)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A grid-side refresh request goes through the same full RefreshData as the filter changes.
    ''' </summary>
    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        RefreshData()
    End Sub

    ''' <summary>
    ''' On each show: rebuilds when MustRefresh is True from the own flag or the global reload tag,
    ''' re-applies the combo's enabled state, clears the map selection, selects the first row if
    ''' none is selected and loads details.
    ''' </summary>
    Private Sub frmSearchOrte_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If MustRefresh = True Then
            RefreshForm()
        End If
        cboOrtstyp.Enabled = _Filter_Ortstyp_Enabled
        txtQuery.Focus()
        txtQuery.SelectAll()
        GridGroupingControl.Refresh()
        _SelectedMapItems.Clear()
        RefreshSelectedMapItems()
        If GridGroupingControl.AnzahlAusgewaehlt = 0 And GridGroupingControl.AnzahlZeilen > 0 Then
            GridGroupingControl.ZeileAuswaehlen(0, True)
            GridGroupingControl.ZuZeileScrollen(0)
        End If
        RefreshDetails()
    End Sub

    ''' <summary>
    ''' A new buffer re-runs the spatial query; without filter geometries it only reloads.
    ''' </summary>
    Private Sub cboPuffer_ValueChanged(ByVal Sender As Object) Handles cboBuffer.ValueChanged
        If _LoadingInProgress = True Then Exit Sub
        DoSpatialFilter()
    End Sub

    ''' <summary>
    ''' Stores the list reference passed by the viewer and applies it to grid and pick list.
    ''' </summary>
    Private Sub MapViewer_ItemsSelected(ByVal Items As System.Collections.Generic.List(Of Object)) Handles MapViewer.ItemsSelected
        _SelectedMapItems = Items
        RefreshSelectedMapItems()
    End Sub

    ''' <summary>
    ''' Applies the single chosen pick-list entry to map and grid, the same way
    ''' RefreshSelectedMapItems handles one item; with no selection or several, only the map
    ''' selection is cleared.
    ''' </summary>
    Private Sub lstMapOrte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstMapOrte.SelectedIndexChanged
        'set selection in grid to selected item in listbox
        Dim item As NORNERIO.Standard.Controls.DevEx.ListItem
        Dim Geometry As Object
        Dim Markierung1 As Markierung
        Dim Linienzug1 As Linienzug
        Dim Vieleck1 As Vieleck
        Dim Text As String = ""

        MapViewer.ClearSelection()
        If lstMapOrte.SelectedItems.Count <> 1 Then Exit Sub
        item = TryCast(lstMapOrte.SelectedItems(0), NORNERIO.Standard.Controls.DevEx.ListItem)
        If item Is Nothing Then Exit Sub

        Geometry = item.Tag
        If TypeOf Geometry Is Markierung Then
            Markierung1 = CType(Geometry, Markierung)
            Text = Markierung1.Tag.ToString
            MapViewer.AddSelection(Markierung1)
        ElseIf TypeOf Geometry Is Linienzug Then
            Linienzug1 = CType(Geometry, Linienzug)
            Text = Linienzug1.Tag.ToString
            MapViewer.AddSelectionByTag(Linienzug1, Text)
        ElseIf TypeOf Geometry Is Vieleck Then
            Vieleck1 = CType(Geometry, Vieleck)
            Text = Vieleck1.Tag.ToString
            MapViewer.AddSelectionByTag(Vieleck1, Text)
        End If
        If IsGUID(Text) = True Then
            GridGroupingControl.SelectRow(_FieldName_GUID_Ort, FormatGUID_DataTable(Text, Application.Database.DBMS))
        End If
    End Sub

    ''' <summary>
    ''' Disposes the digitising dialog if it was ever created.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As System.EventArgs) _
            Handles Me.Disposed
        _Map?.Dispose()
    End Sub

#End Region

End Class
End Namespace
