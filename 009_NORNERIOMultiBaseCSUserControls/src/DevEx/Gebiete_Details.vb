' Shows one place (clsOrt) in an accordion with five groups: a property grid with three views
' (details, place data or shape information), geographic elements, the correction list, files, and
' a map. The Application setter hands the application to the child controls and runs InitControl
' once. InitControl builds the groups, header buttons and view menu. LoadOrt and SetNewGeometry
' only store the place and the pending map input; RefreshGrid fills every visible group, redraws
' the map and updates the buttons. Each display flag is read once from the registry section named
' by RegistryName and kept in a cache field until GemerkteEinstellungenVerwerfen clears it.
' Changing a flag persists it, rebuilds the affected part, reapplies the layout and raises
' IsShowPropertiesChanged.
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx.clsAccordion
Imports NORNERIO.Standard.DevEx.clsContextMenu
Imports NORNERIO.Standard.Components

Namespace DevEx
Public Class Gebiete_Details
    ''' <summary>
    ''' Base name of the registry section. RegistryName appends the RegistryType to it when that is
    ''' set. The map viewer always gets this base name, so its own settings are shared across all
    ''' registry types.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Gebiete_Details"

    ''' <summary>
    ''' Raised only at the end of RefreshMap, and only when something was actually redrawn. Clearing
    ''' an empty map does not raise it.
    ''' </summary>
    Public Event MapRefreshed()
    ''' <summary>
    ''' Raised by EditDetails after the edit dialog closed with OK, carrying the GUID of the place
    ''' that was edited.
    ''' </summary>
    Public Event OrtsdetailsGeaendert(GUID_Ort As String)
    ''' <summary>
    ''' Raised by every public and private display-flag setter, but only after the new value is
    ''' saved and the layout has been rebuilt.
    ''' </summary>
    Public Event IsShowPropertiesChanged()
    ''' <summary>
    ''' Raised when the user expands or collapses a group, and when the height helper reports a
    ''' change through Bereichshoehe_Geaendert.
    ''' </summary>
    Public Event SplitterMoved()

    ' --- Menüpunkte Karte rechte Maustaste ---
    Private Const cMenu_Details_IsShowOrtsDetails As Integer = 100_001
    ''' <summary>
    ''' These three ids are compared with the menu item's Tag in Menu_Clicked. Each id picks one of
    ''' the three mutually exclusive grid views.
    ''' </summary>
    Private Const cMenu_Details_IsShowOrtsdaten As Integer = 100_002
    Private Const cMenu_Details_IsShowShapeInfos As Integer = 100_003

    ''' <summary>
    ''' Created on first use by ShowColumnSelector and kept for later calls. Its Apply and
    ''' type-change events write the checked fields back through StoreColSelection. It is disposed
    ''' when the control is disposed.
    ''' </summary>
    Private WithEvents _ColSelection As frmColumnSelection = Nothing

    ''' <summary>
    ''' Set once by InitControl. Until then the RegistryType setter only drops cached values, and
    ''' the accordion expand and size handlers do nothing.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing

    ''' <summary>
    ''' The two "For_Map" fields hold what the map should show; LoadOrt, SetNewGeometry and Clear
    ''' set them. The two "In_Map" fields hold what RefreshMap last drew. RefreshMap compares the
    ''' two pairs so an unchanged place is not redrawn.
    ''' </summary>
    Private _Geometry_For_Map As NetTopologySuite.Geometries.Geometry = Nothing
    Private _Geometry_In_Map As NetTopologySuite.Geometries.Geometry = Nothing
    ''' <summary>
    ''' Stays Nothing when both WGS84 coordinates of the place are zero, so (0,0) counts as "no
    ''' point".
    ''' </summary>
    Private _Point_For_Map As NetTopologySuite.Geometries.Coordinate = Nothing
    Private _Point_In_Map As NetTopologySuite.Geometries.Coordinate = Nothing

    ''' <summary>
    ''' Remembered separately because the getter returns this field, while the setter also forwards
    ''' the value to MapViewer.
    ''' </summary>
    Private _Map_ToolBarVisible As Boolean = True
    Private _Map_StatusBarVisible As Boolean = True

    ''' <summary>
    ''' Checked first by CanEdit and CanEditKorrekturItems. The setter reapplies the button states
    ''' straight away.
    ''' </summary>
    Private _IsWriteProtected As Boolean = False

    ' --- Menü ---
    Private _ContextMenu_Details As DevExpress.Utils.Menu.DXPopupMenu = Nothing
    ''' <summary>
    ''' Keeps the helper that built the view menu, because ContextMenu_Vorbereiten sets the menu's
    ''' check marks through it.
    ''' </summary>
    Private _Menue As clsContextMenu = Nothing

    ''' <summary>
    ''' Prefix for the per-group expand values, for example "Expand_Files" for the files group. The
    ''' key names come from Bereiche.
    ''' </summary>
    Private Const cExpandPrefix As String = "Expand_"

    ''' <summary>
    ''' Builds the accordion, its groups and header buttons, and also serves as the base for the
    ''' height manager.
    ''' </summary>
    Private ReadOnly _AkkordeonHelfer As New clsAccordion
    Private _Akkordeon As DevExpress.XtraBars.Navigation.AccordionControl = Nothing
    ''' <summary>
    ''' True while ApplyExpandStatus sets Expanded from the registry. It stops the
    ''' ExpandStateChanged handler from writing those same values straight back.
    ''' </summary>
    Private _IsExpandIntern As Boolean = False
    ''' <summary>
    ''' Guards against a nested HoehenAnpassen run, for example when adjusting heights resizes the
    ''' accordion and raises SizeChanged again.
    ''' </summary>
    Private _HoehenLaufen As Boolean = False
    ''' <summary>
    ''' True while the grid rows are being rebuilt. During that time SaveCollapseStatus does
    ''' nothing, so focus and expand events from half-built rows do not overwrite the stored
    ''' collapse state.
    ''' </summary>
    Private _IsBuildingGrid As Boolean = False

    ''' <summary>
    ''' Group elements created in CreateAkkordeon. Every helper that uses them checks for Nothing
    ''' first, so calls made before initialisation are harmless.
    ''' </summary>
    Private _grpDetails As DevExpress.XtraBars.Navigation.AccordionControlElement = Nothing
    Private _grpGeoItems As DevExpress.XtraBars.Navigation.AccordionControlElement = Nothing
    Private _grpKorrekturElemente As DevExpress.XtraBars.Navigation.AccordionControlElement = Nothing
    Private _grpFiles As DevExpress.XtraBars.Navigation.AccordionControlElement = Nothing
    Private _grpMap As DevExpress.XtraBars.Navigation.AccordionControlElement = Nothing
    ''' <summary>
    ''' Empty by default, which selects the plain registry section cRegistryName.
    ''' </summary>
    Private _RegistryType As String = ""
    ''' <summary>
    ''' Created in CreateBereichshoehen. It knows the five groups under the keys "Details",
    ''' "GeoItems", "KorrekturElemente", "Files" and "Map", and stores their heights under
    ''' RegistryName.
    ''' </summary>
    Private _Bereichshoehen As clsBereichshoehen = Nothing

    ''' <summary>
    ''' Header buttons created in CreateHeaderButtons. RefreshButtons enables them and sets their
    ''' visibility and check state.
    ''' </summary>
    Private cmdEditDetails As DevExpress.XtraBars.Navigation.AccordionContextButton = Nothing
    Private cmdEditFields As DevExpress.XtraBars.Navigation.AccordionContextButton = Nothing
    Private cmdRefresh As DevExpress.XtraBars.Navigation.AccordionContextButton = Nothing
    Private cmdShowDetails As DevExpress.XtraBars.Navigation.AccordionContextButton = Nothing
    ''' <summary>
    ''' A check button whose Checked state RefreshButtons copies from IsShowFilledDetails.
    ''' </summary>
    Private cmdShowFilledDetails As DevExpress.XtraBars.Navigation.AccordionCheckContextButton = Nothing

    Private cmdKorrekturElemente_Add As DevExpress.XtraBars.Navigation.AccordionContextButton = Nothing
    Private cmdKorrekturElemente_Edit As DevExpress.XtraBars.Navigation.AccordionContextButton = Nothing
    ''' <summary>
    ''' Its check mark follows IsShowClosedKorrekturElemente. That value lives in the correction
    ''' list control, not in the registry.
    ''' </summary>
    Private cmdKorrekturElemente_ShowAbgeschlossen As DevExpress.XtraBars.Navigation.AccordionCheckContextButton = Nothing

    Private cmdFiles_Add As DevExpress.XtraBars.Navigation.AccordionContextButton = Nothing
    Private cmdFiles_Select As DevExpress.XtraBars.Navigation.AccordionContextButton = Nothing
    Private cmdFiles_SaveZip As DevExpress.XtraBars.Navigation.AccordionContextButton = Nothing

    ''' <summary>
    ''' The first table of the place's ShapeData, bound as the shape grid's data source in
    ''' RefreshShapeInfos.
    ''' </summary>
    Private _DataTable_ShapeInfo As DataTable = Nothing

    Public ReadOnly Property HasPoint As Boolean
        Get
            ' Reports the pending map input, not what the map currently shows.
            Return _Point_For_Map IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property HasGeometry As Boolean
        Get
            ' True once LoadOrt or SetNewGeometry supplied a geometry. It is reset by Clear or by
            ' loading a place without geometry.
            Return _Geometry_For_Map IsNot Nothing
        End Get
    End Property

    Public Property RegistryType As String
        Get
            Return _RegistryType
        End Get
        Set(value As String)
            ' Nothing becomes "" and the value is trimmed, so " Karte " and "Karte" count as the
            ' same type. An unchanged value returns here and keeps the caches.
            Dim newValue As String = If(value, "").Trim()
            If newValue = _RegistryType Then Return
            _RegistryType = newValue
            ' The cached flags belong to the old section, so they must be dropped before anything
            ' reads them under the new RegistryName.
            GemerkteEinstellungenVerwerfen()
            ' Before InitControl there is no accordion yet. InitControl will later read the new
            ' section itself.
            If _IsInit Then
                RefreshDesign()
                ApplyExpandStatus()
                RefreshButtons()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Vergisst alle gecachten Designeinstellungen, sodass sie beim naechsten
    ''' Zugriff erneut aus der Registry gelesen werden. Wird gebraucht, wenn sich
    ''' der RegistryType aendert und dadurch ein anderer Bereich in den Einstellungen existiert.
    ''' </summary>
    Private Sub GemerkteEinstellungenVerwerfen()
        _IsShowOrtsdatenOrDetailsLoaded = False
        _IsShowOrtsDetailsLoaded = False
        _IsShowOrtsdatenLoaded = False
        _IsShowShapeInfosLoaded = False
        _IsShowMapLoaded = False
        _IsShowGeographischeElementeLoaded = False
        _IsShowFilesLoaded = False
        _IsShowKorrekturElementeLoaded = False
        _IsShowFilledDetailsLoaded = False
        ' The height manager may not exist yet if the type is set before the accordion is built.
        ' The null-conditional call skips it in that case.
        _Bereichshoehen?.Vergessen()
    End Sub

    Public Property IsWriteProtected As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(value As Boolean)
            _IsWriteProtected = value
            ' Reapplies the enable state, because CanEdit now returns False for every place while
            ' protection is on.
            RefreshButtons()
        End Set
    End Property

    Private ReadOnly Property RegistryName As String
        Get
            ' For example, RegistryType "Karte" gives the section
            ' "UserControls.Gebiete_Details_Karte".
            If RegistryType.Trim() = "" Then
                Return cRegistryName
            Else
                Return "UserControls.Gebiete_Details_" & RegistryType.Trim()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The map follows IsShowMap as long as any other group is shown. When all four others are
    ''' hidden, the map is shown regardless, so the accordion is never empty. Example: details,
    ''' files, correction list and geographic elements all off with IsShowMap False gives True.
    ''' </summary>
    Private ReadOnly Property IsShowMapIntern As Boolean
        Get
            If IsShowOrtsdatenOrDetails Then Return IsShowMap
            If IsShowFiles Then Return IsShowMap
            If IsShowKorrekturElemente Then Return IsShowMap
            If IsShowGeographischeElemente Then Return IsShowMap
            Return True
        End Get
    End Property

    ' --- Anzeigestatus der Bereiche ---

    Private _IsShowOrtsdatenOrDetailsCache As Boolean = False
    Private _IsShowOrtsdatenOrDetailsLoaded As Boolean = False
    ''' <summary>
    ''' Same pattern as every display flag: the getter reads the registry value once (default "0",
    ''' so off), caches it and returns False without caching while no application is set. The setter
    ''' writes "1" or "0", updates the cache and rebuilds.
    ''' </summary>
    Public Property IsShowOrtsdatenOrDetails As Boolean
        Get
            If _App Is Nothing Then Return False

            If Not _IsShowOrtsdatenOrDetailsLoaded Then
                _IsShowOrtsdatenOrDetailsCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsdatenOrDetails", "0"))
                _IsShowOrtsdatenOrDetailsLoaded = True
            End If
            Return _IsShowOrtsdatenOrDetailsCache
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsdatenOrDetails", IIf(value, "1", "0"))
            _IsShowOrtsdatenOrDetailsCache = value
            _IsShowOrtsdatenOrDetailsLoaded = True

            ' Only switching on rebuilds the grid, with a fresh read of the details. Switching off
            ' only hides the group in RefreshDesign.
            If value Then AnsichtAufbauen(True)
            RefreshDesign()
            RefreshButtons()

            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    Private _IsShowOrtsDetailsCache As Boolean = False
    Private _IsShowOrtsDetailsLoaded As Boolean = False
    ''' <summary>
    ''' One of three mutually exclusive views. The setter ignores False and an unchanged True.
    ''' Switching away happens by setting one of the other two to True, which writes all three
    ''' registry values and caches so exactly one is on.
    ''' </summary>
    Private Property IsShowOrtsDetails As Boolean
        Get
            If _App Is Nothing Then Return False
            If Not _IsShowOrtsDetailsLoaded Then
                _IsShowOrtsDetailsCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsDetails", "0"))
                _IsShowOrtsDetailsLoaded = True
            End If
            Return _IsShowOrtsDetailsCache
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Return
            ' A False value is dropped on purpose here, so the three views can never all be
            ' switched off through a setter.
            If Not value Then Return
            If value = IsShowOrtsDetails Then Return

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsDetails", "1")
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsdaten", "0")
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowShapeInfos", "0")
            _IsShowOrtsDetailsCache = True : _IsShowOrtsDetailsLoaded = True
            _IsShowOrtsdatenCache = False : _IsShowOrtsdatenLoaded = True
            _IsShowShapeInfosCache = False : _IsShowShapeInfosLoaded = True

            ' Only the details view reads Ort.Details, so only this switch asks AnsichtAufbauen to
            ' reload them.
            AnsichtAufbauen(True)
            RefreshDesign()
            RefreshButtons()

            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    Private _IsShowOrtsdatenCache As Boolean = False
    Private _IsShowOrtsdatenLoaded As Boolean = False
    ''' <summary>
    ''' Default "0". When none of the three views is stored as on, AnsichtAufbauen shows the shape
    ''' information and the group heading reads "Shape-Informationen".
    ''' </summary>
    Private Property IsShowOrtsdaten As Boolean
        Get
            If _App Is Nothing Then Return False
            If Not _IsShowOrtsdatenLoaded Then
                _IsShowOrtsdatenCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsdaten", "0"))
                _IsShowOrtsdatenLoaded = True
            End If
            Return _IsShowOrtsdatenCache
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Return
            If Not value Then Return
            If value = IsShowOrtsdaten Then Return

            ' All three values are written together, so the registry never holds two views
            ' switched on for this section.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsDetails", "0")
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsdaten", "1")
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowShapeInfos", "0")
            _IsShowOrtsDetailsCache = False : _IsShowOrtsDetailsLoaded = True
            _IsShowOrtsdatenCache = True : _IsShowOrtsdatenLoaded = True
            _IsShowShapeInfosCache = False : _IsShowShapeInfosLoaded = True

            AnsichtAufbauen(False)
            RefreshDesign()
            RefreshButtons()

            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    Private _IsShowShapeInfosCache As Boolean = False
    Private _IsShowShapeInfosLoaded As Boolean = False
    ''' <summary>
    ''' Switching to this view swaps the property grid for the shape data grid inside
    ''' RefreshShapeInfos.
    ''' </summary>
    Private Property IsShowShapeInfos As Boolean
        Get
            If _App Is Nothing Then Return False
            If Not _IsShowShapeInfosLoaded Then
                _IsShowShapeInfosCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowShapeInfos", "0"))
                _IsShowShapeInfosLoaded = True
            End If
            Return _IsShowShapeInfosCache
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Return
            If Not value Then Return
            If value = IsShowShapeInfos Then Return

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsDetails", "0")
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsdaten", "0")
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowShapeInfos", "1")
            _IsShowOrtsDetailsCache = False : _IsShowOrtsDetailsLoaded = True
            _IsShowOrtsdatenCache = False : _IsShowOrtsdatenLoaded = True
            _IsShowShapeInfosCache = True : _IsShowShapeInfosLoaded = True

            AnsichtAufbauen(False)
            RefreshDesign()
            RefreshButtons()

            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    Private _IsShowMapCache As Boolean = False
    Private _IsShowMapLoaded As Boolean = False
    ''' <summary>
    ''' Default "0". When the map is switched on it is drawn here, and RefreshDesign then calls
    ''' RefreshMap again. That second call finds no change and does nothing.
    ''' </summary>
    Public Property IsShowMap As Boolean
        Get
            If _App Is Nothing Then Return False
            If Not _IsShowMapLoaded Then
                _IsShowMapCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowMap", "0"))
                _IsShowMapLoaded = True
            End If
            Return _IsShowMapCache
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowMap", IIf(value, "1", "0"))
            _IsShowMapCache = value
            _IsShowMapLoaded = True

            If value Then
                RefreshMap()
            End If
            RefreshDesign()
            RefreshButtons()

            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    Private _IsShowGeographischeElementeCache As Boolean = False
    Private _IsShowGeographischeElementeLoaded As Boolean = False
    ''' <summary>
    ''' Default "1", so the group is shown until the user turns it off. Switching on reloads the
    ''' elements for the current point.
    ''' </summary>
    Public Property IsShowGeographischeElemente As Boolean
        Get
            If _App Is Nothing Then Return False
            If Not _IsShowGeographischeElementeLoaded Then
                _IsShowGeographischeElementeCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowGeographischeElemente", "1"))
                _IsShowGeographischeElementeLoaded = True
            End If
            Return _IsShowGeographischeElementeCache
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowGeographischeElemente", IIf(value, "1", "0"))
            _IsShowGeographischeElementeCache = value
            _IsShowGeographischeElementeLoaded = True

            If value Then
                RefreshGeoItems()
            End If
            RefreshDesign()
            RefreshButtons()

            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    Private _IsShowFilesCache As Boolean = False
    Private _IsShowFilesLoaded As Boolean = False
    ''' <summary>
    ''' The admin exclusion is checked before the registry. While it is set, the group stays hidden
    ''' whatever value is stored, even though the setter still writes it.
    ''' </summary>
    Public Property IsShowFiles As Boolean
        Get
            If _App Is Nothing Then Return False
            If _App.Optionen.AdminSettings.ExcludeModul_BilderUndDokumente Then Return False
            If Not _IsShowFilesLoaded Then
                _IsShowFilesCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFiles", "1"))
                _IsShowFilesLoaded = True
            End If
            Return _IsShowFilesCache
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFiles", IIf(value, "1", "0"))
            _IsShowFilesCache = value
            _IsShowFilesLoaded = True

            If value Then
                RefreshFiles()
            End If
            RefreshDesign()
            RefreshButtons()

            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    Private _IsShowKorrekturElementeCache As Boolean = False
    Private _IsShowKorrekturElementeLoaded As Boolean = False
    ''' <summary>
    ''' Forced off in the transfer task application type and when the admin excludes the correction
    ''' list. Otherwise the stored value is used, with default "1".
    ''' </summary>
    Public Property IsShowKorrekturElemente As Boolean
        Get
            If _App Is Nothing Then Return False
            If _App.Version.AppType = clsEnums.eAppType.TransferApplicationTask Then Return False
            If _App.Optionen.AdminSettings.ExcludeModul_Korrekturliste Then Return False
            If Not _IsShowKorrekturElementeLoaded Then
                _IsShowKorrekturElementeCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowKorrekturElemente", "1"))
                _IsShowKorrekturElementeLoaded = True
            End If
            Return _IsShowKorrekturElementeCache
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowKorrekturElemente", IIf(value, "1", "0"))
            _IsShowKorrekturElementeCache = value
            _IsShowKorrekturElementeLoaded = True

            If value Then
                RefreshKorrekturElemente()
            End If
            RefreshDesign()
            RefreshButtons()

            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    ''' <summary>
    ''' Not persisted here. It reads and writes the correction list control directly, and the caller
    ''' refreshes the button check mark.
    ''' </summary>
    Public Property IsShowClosedKorrekturElemente As Boolean
        Get
            Return KorrekturElemente.IsShowClosedItems
        End Get
        Set(value As Boolean)
            KorrekturElemente.IsShowClosedItems = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing while no application is set, even if a place was stored. Most grid builders
    ''' use this property rather than _Ort.
    ''' </summary>
    Private ReadOnly Property Ort As clsOrt
        Get
            If _App Is Nothing Then Return Nothing
            Return _Ort
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Shadows Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            If value Is Nothing Then Return
            _App = value
            ' The map always gets the base registry name, not RegistryName.
            MapViewer.SetApplication(_App, cRegistryName)
            FileViewer.Application = _App
            KorrekturElemente.Application = _App
            GeographicItems.Application = _App
            _Geometry_In_Map = Nothing
            InitControl()
        End Set
    End Property

    Public Property Map_ToolBarVisible As Boolean
        Get
            Return _Map_ToolBarVisible
        End Get
        Set(value As Boolean)
            _Map_ToolBarVisible = value
            MapViewer.ToolBarVisible = value
        End Set
    End Property

    Public Property Map_StatusBarVisible As Boolean
        Get
            Return _Map_StatusBarVisible
        End Get
        Set(value As Boolean)
            _Map_StatusBarVisible = value
            MapViewer.StatusBarVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Returns "" when no place is loaded. CanEdit and RefreshButtons use that empty value as the
    ''' "nothing loaded" test.
    ''' </summary>
    Public ReadOnly Property GUID_Ort As String
        Get
            If _Ort IsNot Nothing Then
                Return _Ort.GUID_Ort
            Else
                Return ""
            End If
        End Get
    End Property

    Private _IsShowFilledDetailsCache As Boolean = False
    Private _IsShowFilledDetailsLoaded As Boolean = False
    ''' <summary>
    ''' Toggled by cmdShowFilledDetails. The setter only saves the value. The caller has to rebuild
    ''' the grid, as cmdShowFilledDetails_Click does.
    ''' </summary>
    Private Property IsShowFilledDetails As Boolean
        Get
            If _App Is Nothing Then Return False
            If Not _IsShowFilledDetailsLoaded Then
                _IsShowFilledDetailsCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFilledDetails", "0"))
                _IsShowFilledDetailsLoaded = True
            End If
            Return _IsShowFilledDetailsCache
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFilledDetails", IIf(value, "1", "0"))
            _IsShowFilledDetailsCache = value
            _IsShowFilledDetailsLoaded = True
        End Set
    End Property

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure: no place, write protection, a
    ''' file-based database, one of the five system folders, a deleted place, and finally the
    ''' place's own veto. With ShowMessage True each failure except the first shows a dialog
    ''' explaining it; with False it returns silently, which RefreshButtons relies on.
    ''' </summary>
    Private Function CanEdit(ShowMessage As Boolean) As Boolean
        Dim strGrund As String = ""

        ' No loaded place means nothing to edit, and no message is shown even when ShowMessage is
        ' True.
        If GUID_Ort.Trim() = "" Then Return False

        If IsWriteProtected Then
            If ShowMessage Then clsTaskDialog.ZeigeMeldung(Nothing, "Ort schreibgeschützt", "Der aktuelle Ort ist schreibgeschützt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return False
        End If

        ' Places can only be changed in server databases, so a file database blocks editing for
        ' every place.
        If Not _App.CanEditFileDataBase Then
            If ShowMessage Then clsTaskDialog.ZeigeMeldung(Nothing, "Orte nur in Server-Datenbanken", "In der aktuellen dateibasierten MultiBaseCS-Datenbank können Orte und Gebiete nicht angelegt, geändert oder gelöscht werden." & vbNewLine & vbNewLine &
                                 "Bitte nutzen Sie dafür die MultiBaseCS-Datenbankkomponente (Microsoft SQL Server).", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return False
        End If

        If _Ort Is Nothing Then
            If Not _App.User.HasRights(clsEnums.eUserRights.LegtNeueOrteAn) Then
                If ShowMessage Then clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return False
            End If
        Else
            ' The GUID is normalised with FormatGUID_Std before it is compared, so case and brace
            ' differences in the stored value do not matter. The five GUIDs listed are rejected as
            ' system folders, and their display name comes from clsOrt.SystemordnerName.
            Select Case FormatGUID_Std(_Ort.GUID_Ort)

                Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}",
                     "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}",
                     "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}",
                     "{83F70756-78E4-478B-BCB7-15B37E126527}",
                     "{279CA18A-72CD-42F2-9169-01E9916811BB}"
                    If ShowMessage Then clsTaskDialog.ZeigeMeldung(Nothing, "Systemordner nicht bearbeitbar", "Systemordner (" & clsOrt.SystemordnerName(_App, _Ort.GUID_Ort) & ") lassen sich nicht bearbeiten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Return False
            End Select

            ' An id of 0 or the deleted flag both count as a place that no longer exists.
            If _Ort.ID_Ort = 0 OrElse _Ort.Flag_Deleted Then
                If ShowMessage Then clsTaskDialog.ZeigeMeldung(Nothing, "Ort nicht mehr vorhanden", "Der Ort ist nicht mehr vorhanden, er wurde inzwischen gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return False
            End If

            ' strGrund is passed to _Ort.CanEdit, and its contents are shown as the message text.
            If Not _Ort.CanEdit(strGrund) Then
                If ShowMessage Then clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung nicht möglich", strGrund, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Wird beim Freigeben des Controls aufgerufen.
    ''' </summary>
    Private Sub Aufraeumen()
        _Ort = Nothing
        ' Each reference is disposed only when present and then cleared, so a second call does
        ' nothing.
        _ColSelection?.Dispose() : _ColSelection = Nothing

        _Geometry_For_Map = Nothing
        _Geometry_In_Map = Nothing
        _Point_For_Map = Nothing
        _Point_In_Map = Nothing

        _DataTable_ShapeInfo = Nothing

        ' The popup menu is released together with the cached dialog, because both were created at
        ' runtime by this control.
        _ContextMenu_Details?.Dispose() : _ContextMenu_Details = Nothing
    End Sub

    Public Sub RefreshFiles()
        ' Does nothing while the files group is hidden. The file viewer keeps its previous place
        ' until the group is shown again.
        If Not IsShowFiles Then Return

        ' The viewer gets the place GUID and the current edit right together, so its editing
        ' follows CanEdit without showing a message.
        Me.FileViewer.SetGUIDParent(Me.GUID_Ort, CanEdit(False))
        Me.FileViewer.RefreshData()

        ' The heading counts images and files together. A total of 0 leaves the plain title.
        SetzeUeberschrift(_grpFiles, "Bilder und Dokumente", Me.FileViewer.NumImages + Me.FileViewer.NumFiles)
        DateienMindesthoeheSetzen()
    End Sub

    ''' <summary>
    ''' Sets the files group's minimum height to the larger of seven text lines and the viewer's own
    ''' minimum plus the container border. Example: font height 13 gives 91; a viewer minimum of 120
    ''' with a 4 pixel border gives 124, so 124 is used.
    ''' </summary>
    Private Sub DateienMindesthoeheSetzen()
        If _grpFiles Is Nothing OrElse _grpFiles.ContentContainer Is Nothing Then Return

        Dim contentContainer As DevExpress.XtraBars.Navigation.AccordionContentContainer = _grpFiles.ContentContainer
        ' The border is the difference between the outer height and the client height, clamped at
        ' 0.
        Dim oChrom As Integer = Math.Max(0, contentContainer.Height - contentContainer.ClientSize.Height)
        Dim iNeueMindesthoehe As Integer = Math.Max(Font.Height * 7, Me.FileViewer.Mindesthoehe + oChrom)
        ' Leaving early when nothing changed avoids calling HoehenAnpassen, which would lay the
        ' accordion out again.
        If contentContainer.MinimumSize.Height = iNeueMindesthoehe Then
            Return
        End If
        contentContainer.MinimumSize = New Size(0, iNeueMindesthoehe)

        HoehenAnpassen()
    End Sub

    ''' <summary>
    ''' Does nothing while the group is hidden. The list is given the place through the Ort
    ''' property, so it gets Nothing while no application is set.
    ''' </summary>
    Public Sub RefreshKorrekturElemente()
        If Not IsShowKorrekturElemente Then Return

        Me.KorrekturElemente.Ort = Ort
        Me.KorrekturElemente.RefreshGrid()
        SetzeUeberschrift(_grpKorrekturElemente, "Korrekturliste", Me.KorrekturElemente.Anzahl)
    End Sub

    ''' <summary>
    ''' Laedt einen Ort in die GebietDetails (aus einer Liste, Karte o.ä.).
    ''' </summary>
    ''' <param name="oOrt">Der Ort, der geladen wird.</param>
    ''' <returns>Rückmeldung, ob das Laden geglückt ist.</returns>
    ''' <remarks>Wenn Nothing übergeben wird, werden die Details geleert.</remarks>
    Public Function LoadOrt(oOrt As clsOrt) As Boolean
        If oOrt Is Nothing Then
            Clear()
            Return True
        End If

        _Ort = oOrt
        ' The application is taken from the place itself. Unlike the Application setter, this does
        ' not pass it on to the child controls.
        _App = oOrt.Application

        If _Ort.Geometry IsNot Nothing Then
            _Geometry_For_Map = _Ort.Geometry
        Else
            _Geometry_For_Map = Nothing
        End If

        ' A point is built only when either WGS84 coordinate is non-zero, so (0,0) counts as no
        ' point. Example: (0, 51.2) still gives a point.
        If _Ort.xWGS84 <> 0 OrElse _Ort.yWGS84 <> 0 Then
            _Point_For_Map = New NetTopologySuite.Geometries.Coordinate(_Ort.xWGS84, _Ort.yWGS84)
        Else
            _Point_For_Map = Nothing
        End If

        Return True
    End Function

    ''' <summary>
    ''' Laedt einen Ort in die GebietDetails (aus einer Liste, Karte o.ä.).
    ''' </summary>
    ''' <param name="sGUID_Ort">Die GUID des Ortes, der geladen werden soll.</param>
    ''' <returns>Rückmeldung, ob das Laden geglückt ist.</returns>
    ''' <remarks>Wenn KEINE GUID übergeben wird, werden die Details geleert.</remarks>
    Public Function LoadOrt(sGUID_Ort As String) As Boolean
        If GUID_Empty(sGUID_Ort) Then
            Clear()
            Return True
        End If

        ' An existing place object is reused by assigning the new GUID. If it came from
        ' LoadOrt(clsOrt), this is the same object the caller passed in. A new object is built
        ' with the current _App.
        If _Ort Is Nothing Then
            _Ort = New clsOrt(_App, sGUID_Ort, False)
        Else
            _Ort.GUID_Ort = sGUID_Ort
        End If

        Return LoadOrt(_Ort)
    End Function

    ''' <summary>
    ''' Redraws the map only when the pending geometry or point differs from what was drawn last.
    ''' While the map is hidden nothing happens and the pending input stays, so the next
    ''' RefreshDesign that shows the map draws it.
    ''' </summary>
    Private Sub RefreshMap()
        Dim bRefreshMap As Boolean = False

        ' --- Neue Geometrien prüfen ---
        Dim s_WKT_In_Map As String = ""
        Dim s_WKT_New_Map As String = ""
        Dim x_In_Map As Double = 0
        Dim y_In_Map As Double = 0
        Dim x_New_Map As Double = 0
        Dim y_New_Map As Double = 0
        Dim s_WKT_Point_In_Map As String = ""
        Dim s_WKT_Geometry_In_Map As String = ""

        If Not IsShowMapIntern Then Return

        ' With no input at all the map is cleared and refreshed on every call, without comparing
        ' and without raising MapRefreshed.
        If _Geometry_For_Map Is Nothing AndAlso _Point_For_Map Is Nothing Then
            With MapViewer
                .ClearOverlays()
                .ClearFundpunkt()
                .RefreshMap(False, False)
                _Geometry_In_Map = Nothing
                _Point_In_Map = Nothing
            End With
        Else
            '--- Geometrie pruefen ---
            If _Geometry_In_Map IsNot Nothing Then
                ' Geometries are compared by their upper-cased, trimmed WKT text, so an equal
                ' shape from a new object does not trigger a redraw.
                s_WKT_In_Map = _Geometry_In_Map.AsText.Trim.ToUpper
            End If
            If _Geometry_For_Map IsNot Nothing Then
                s_WKT_New_Map = _Geometry_For_Map.AsText.Trim.ToUpper
            End If
            If s_WKT_In_Map <> s_WKT_New_Map Then
                bRefreshMap = True
            End If

            '--- Punkt prüfen ---
            If _Point_In_Map IsNot Nothing Then
                ' A missing point counts as (0,0). A missing point and a point at exactly (0,0)
                ' therefore look the same here.
                x_In_Map = _Point_In_Map.X
                y_In_Map = _Point_In_Map.Y
            End If
            If _Point_For_Map IsNot Nothing Then
                x_New_Map = _Point_For_Map.X
                y_New_Map = _Point_For_Map.Y
            End If
            If x_In_Map <> x_New_Map Then
                bRefreshMap = True
            End If
            If y_In_Map <> y_New_Map Then
                bRefreshMap = True
            End If

            If bRefreshMap Then
                With MapViewer
                    .ClearOverlays()
                    .ClearFundpunkt()
                    ' --- Geändert => neu zeichnen ---
                    ' --- Geometrie setzen ---
                    If _Geometry_For_Map IsNot Nothing Then
                        s_WKT_Geometry_In_Map = _Geometry_For_Map.ToText
                    End If
                    If _Point_For_Map IsNot Nothing Then
                        ' Commas are replaced by dots so the text matches WKT under cultures with
                        ' a decimal comma. Example: x 7,5 and y 51,25 give "POINT (7.5 51.25)".
                        s_WKT_Point_In_Map = "POINT (" & _Point_For_Map.X.ToString.Replace(",", ".") & " " & _Point_For_Map.Y.ToString.Replace(",", ".") & ")"
                    End If
                    ' When the geometry's text equals that point text, the geometry is not drawn
                    ' as an overlay and only the observation marker is added. _Geometry_In_Map
                    ' stays Nothing in that case.
                    If _Geometry_For_Map IsNot Nothing AndAlso s_WKT_Geometry_In_Map.Trim <> s_WKT_Point_In_Map.Trim Then
                        .AddGeometrie("Geometrie", _Geometry_For_Map, CInt(clsEnums.eEPSG.WGS84_Dezimalgrad), Nothing, "")
                        _Geometry_In_Map = _Geometry_For_Map
                    Else
                        _Geometry_In_Map = Nothing
                    End If

                    If _Point_For_Map IsNot Nothing Then
                        .AddBeobachtung(_Point_For_Map.X, _Point_For_Map.Y, "", Nothing)
                        _Point_In_Map = _Point_For_Map
                    Else
                        _Point_In_Map = Nothing
                    End If
                    ' Zooms to what was just added before refreshing, so the new place is in view.
                    .ZoomToGeometries()
                    .RefreshMap(False, False)
                End With

                RaiseEvent MapRefreshed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Drops the place and the map input, then rebuilds. Every builder finds no place, so the grids
    ''' empty and the map is cleared.
    ''' </summary>
    Public Sub Clear()
        _Ort = Nothing
        _Geometry_For_Map = Nothing
        _Point_For_Map = Nothing
        RefreshGrid(True)
    End Sub

    ''' <summary>
    ''' The group visibility and stored heights are applied between BeginUpdate and EndUpdate, so
    ''' the accordion lays out once. Content heights and height adjustment run after EndUpdate,
    ''' because they measure the finished layout.
    ''' </summary>
    Public Sub RefreshDesign()
        If _Akkordeon Is Nothing Then Return

        _Akkordeon.BeginUpdate()
        Try
            SetGruppeSichtbar(_grpDetails, IsShowOrtsdatenOrDetails)
            SetGruppeSichtbar(_grpGeoItems, IsShowGeographischeElemente)
            SetGruppeSichtbar(_grpKorrekturElemente, IsShowKorrekturElemente)
            SetGruppeSichtbar(_grpFiles, IsShowFiles)
            SetGruppeSichtbar(_grpMap, IsShowMapIntern)
            BereichshoehenAnwenden()
        Finally
            _Akkordeon.EndUpdate()
        End Try

        SetzeInhaltshoehen()
        HoehenAnpassen()

        If IsShowMapIntern Then
            RefreshMap()
        End If
    End Sub

    ''' <summary>
    ''' Builds the details view. First it collects the category names of all visible fields, keyed
    ''' in lower case, so the SortedList orders categories case-insensitively and keeps the first
    ''' spelling seen. Then it adds each field's row under its category. Example: fields 5 "Boden",
    ''' 7 "allgemein" and 9 "boden" give "allgemein" first, then "Boden" holding rows 5 and 9.
    ''' </summary>
    Private Sub RefreshOrtsDetails(ReloadDetails As Boolean)
        Dim CatList As SortedList(Of String, String) = New SortedList(Of String, String)
        Dim lstVisibleFields As List(Of Integer)
        Dim sWert As String
        Dim sKriterium As String
        Dim sFeld As String

        gridShapeData.Visible = False
        PropertyGridEx.Visible = True

        PropertyGridEx.ClearRows()
        ' The grid font follows the list font of the view settings each time the view is built.
        PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont

        If Ort Is Nothing Then
            Return
        End If

        If ReloadDetails Then
            ' Passing True throws away the place's cached details, so the values are read again.
            Ort.ResetDetails()
        End If

        ' -- sortierte Liste erstellen --
        lstVisibleFields = Ort.Details.VisibleFields
        ' In this mode fields with a value are added to the visible-field list, even when the user
        ' did not select them.
        If IsShowFilledDetails Then
            Ort.Details.AddDatasetFieldsToLists(lstVisibleFields)
        End If

        For Each ID As Integer In lstVisibleFields
            sFeld = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblZusatzinfos_Kategorien, ID)
            If Not CatList.ContainsKey(sFeld.Trim.ToLower) Then
                CatList.Add(sFeld.Trim.ToLower, sFeld)
            End If
        Next

        For Each sField As String In CatList.Keys
            For Each ID As Integer In lstVisibleFields
                sFeld = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblZusatzinfos_Kategorien, ID)

                If sFeld.Trim.ToLower <> sField.Trim.ToLower Then Continue For

                sKriterium = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblZusatzinfos_Kriterien, ID)
                sWert = Ort.Details.GetWertText(ID)
                Dim Zeile As DevExpress.XtraVerticalGrid.Rows.EditorRow = PropertyGridEx.AddRow(sKriterium, sWert, True, CatList(sField), "")
                ' The field id is stored in the row's Tag. EditDetails reads it to know which
                ' field to edit, and FeldZeigen uses it to find the row again.
                Zeile.Tag = ID
            Next
        Next

        PropertyGridEx.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the first table of the place's shape data in the grid view instead of the property
    ''' grid. Technical id columns are hidden. The first visible column gets width 40 and every
    ''' other column, hidden ones included, gets 60.
    ''' </summary>
    Private Sub RefreshShapeInfos()
        gridShapeData.Visible = True
        PropertyGridEx.Visible = False

        ' The old binding is removed first, so an empty or missing table leaves the grid blank.
        gridShapeData.DataSource = Nothing

        If Ort Is Nothing Then
            Return
        End If

        _DataTable_ShapeInfo = Ort.ShapeData.Tables(0)
        If _DataTable_ShapeInfo Is Nothing Then
            Return
        End If

        gridShapeData.DataSource = _DataTable_ShapeInfo
        ' Columns are regenerated from the table each time, because different places can have
        ' different shape attributes.
        viewShapeData.PopulateColumns()

        For Each column As DevExpress.XtraGrid.Columns.GridColumn In viewShapeData.Columns
            Select Case column.FieldName
                Case "GUID_GeometrieShapeData",
                     "GUID_Ort",
                     "FieldType"
                    column.Visible = False
            End Select

            column.Width = If(column.VisibleIndex = 0, 40, 60)
        Next

        ' The font is applied through the Application property, which returns the same object as
        ' _App.
        NORNERIO.Standard.Controls.clsFunctions.SetGridViewFont(viewShapeData, Application.Optionen.ViewSettings.ListItemSize, Application.Optionen.ViewSettings.ListItemFont)
    End Sub

    ''' <summary>
    ''' Rows are added in a fixed order: standard data, spatial units, optional BatBase and BirdBase
    ''' counts, and the GUID values. The two module sections appear only for places flagged for that
    ''' module.
    ''' </summary>
    Private Sub RefreshOrtsdaten()
        gridShapeData.Visible = False
        PropertyGridEx.Visible = True

        PropertyGridEx.ClearRows()

        If Ort Is Nothing Then
            Return
        End If

        AddStandardDataToGrid()
        AddRegionenToGrid()
        If Ort.IsBatBaseOrt Then
            AddBatBaseDetailsToGrid()
        End If
        If Ort.IsBirdBaseOrt Then
            AddBirdBaseDetailsToGrid()
        End If
        AddGUIDWerteToGrid()
        PropertyGridEx.Refresh()
    End Sub

    ''' <summary>
    ''' Picks the point for the geographic elements in this order: the pending map point, then the
    ''' place's stored coordinates, otherwise nothing. A point set by SetNewGeometry therefore wins
    ''' over the place's own coordinates.
    ''' </summary>
    Private Sub RefreshGeoItems()
        If _Point_For_Map IsNot Nothing Then
            ' --- Ist im angezeigten Bereich markiert => den nehmen ---
            GeographicItems.RefreshData(_Point_For_Map.X, _Point_For_Map.Y)
        ElseIf Ort IsNot Nothing AndAlso (Ort.xWGS84 <> 0 OrElse Ort.yWGS84 <> 0) Then
            ' --- Kein Punkt angezeigt => evtl. vorhandenen Fundort holen ---
            GeographicItems.RefreshData(Ort.xWGS84, Ort.yWGS84)
        Else
            ' --- Kein Punkt im Ort => Liste leeren ---
            GeographicItems.Clear()
        End If

        ' The heading shows the number of elements, and the group's content height is updated to
        ' match the new list.
        SetzeUeberschrift(_grpGeoItems, "Geographische Elemente", GeographicItems.Anzahl)
        SetzeInhaltshoehen()
    End Sub

    ''' <summary>
    ''' Aktualisiert das Grid mit neuen Daten.
    ''' </summary>
    ''' <param name="ReloadDetails">Wenn gesetzt, werden die Ortsdetails neu gelesen, um sicherzustellen, dass die Daten aktuell sind.</param>
    Public Sub RefreshGrid(ReloadDetails As Boolean)
        ' The wait cursor is reset in Finally, so an exception while building still restores it.
        UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        Try
            ' The whole rebuild runs inside a clsZeichenpause for the control, created and
            ' disposed by the Using block.
            Using New clsZeichenpause(Me)
                ' Read once, so every detail branch uses the same group visibility.
                Dim istDetail As Boolean = IsShowOrtsdatenOrDetails

                ' --- Während des Aufbaus den Status der Kategorien nicht speichern ---
                _IsBuildingGrid = True
                Try
                    ' With the three-view rule at most one of these branches runs. If none of the
                    ' three views is stored as on, only the collapse state is applied and the grid
                    ' keeps its old contents.
                    If istDetail AndAlso IsShowOrtsDetails Then
                        RefreshOrtsDetails(ReloadDetails)
                    End If
                    If istDetail AndAlso IsShowOrtsdaten Then
                        RefreshOrtsdaten()
                    End If
                    If istDetail AndAlso IsShowShapeInfos Then
                        RefreshShapeInfos()
                    End If
                    If istDetail Then
                        ApplyCollapseStatus()
                    End If
                Finally
                    ' Reset in Finally, so a failing builder cannot leave collapse saving switched
                    ' off for good.
                    _IsBuildingGrid = False
                End Try

                If IsShowKorrekturElemente Then
                    RefreshKorrekturElemente()
                End If

                If IsShowGeographischeElemente Then
                    RefreshGeoItems()
                End If

                If IsShowFiles Then
                    RefreshFiles()
                End If

                ' RefreshDesign calls RefreshMap again. The second call finds nothing changed and
                ' returns without drawing.
                If IsShowMapIntern Then
                    RefreshMap()
                End If
                RefreshDesign()

                RefreshButtons()
            End Using
        Finally
            UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills the "Räumliche Einheiten" category. Mappings are grouped by region type, each entry
    ''' reading as region name plus optional code and date range. Entries that belong to a valid
    ''' mapping are listed first, all others follow with "(alt)" after the type. Each type and entry
    ''' pair is shown once.
    ''' </summary>
    Private Sub AddRegionenToGrid()
        Dim lstRaeume As Dictionary(Of String, List(Of String)) = New Dictionary(Of String, List(Of String))
        Dim lstRaumregion_Gueltig As HashSet(Of String) = New HashSet(Of String)
        Dim hashAngezeigteElemente As HashSet(Of String) = New HashSet(Of String)
        Dim oMapping_Regionen As clsRegionMappingDaten
        Dim sRegiontyp As String, sTyp As String
        Dim sRaum As String
        Dim lstTemp As List(Of String)
        Dim sWert As New Text.StringBuilder
        Dim sZentrale As String = ""
        Dim sSubRegion As String = ""
        Dim bDatumStartGueltig As Boolean
        Dim bDatumEndeGueltig As Boolean

        ' --- Lauf durch alle Regionenzuordnungen des Ortes und sammeln ---
        For i As Integer = 0 To Ort.Mapping_Regionen_Count - 1
            oMapping_Regionen = Ort.Mapping_Regionen_Item(i)

            ' --- Zentrale für Beringungen ermitteln (könnte verschiedene geben!) ---
            If sZentrale.Trim = "" AndAlso Not GUID_Empty(oMapping_Regionen.GUID_Zentrale) Then
                sZentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(oMapping_Regionen.GUID_Zentrale).Zentrale
            End If

            sRaum = oMapping_Regionen.Region.Trim
            sTyp = oMapping_Regionen.Regiontyp.Trim

            ' Mappings with an empty region or region type are skipped entirely.
            If sRaum = "" Then Continue For
            If sTyp = "" Then Continue For

            sRegiontyp = sTyp

            ' --- Aktuelle Liste holen bzw. anlegen ---
            If lstRaeume.ContainsKey(sRegiontyp) Then
                lstTemp = lstRaeume(sRegiontyp)
                lstRaeume.Remove(sRegiontyp)
            Else
                lstTemp = New List(Of String)
            End If

            bDatumStartGueltig = False
            bDatumEndeGueltig = False
            sWert.Clear()
            If oMapping_Regionen.Datum_Start.HasValue Then
                ' Dates up to 01.01.1900 are treated as placeholders and left out of the text.
                If oMapping_Regionen.Datum_Start.Value > New Date(1900, 1, 1) Then
                    bDatumStartGueltig = True
                End If
            End If
            If oMapping_Regionen.Datum_Ende.HasValue Then
                If oMapping_Regionen.Datum_Ende.Value > New Date(1900, 1, 1) Then
                    bDatumEndeGueltig = True
                End If
            End If
            If oMapping_Regionen.Kuerzel.Trim <> "" Then
                If sWert.Length > 0 Then sWert.Append(", ")
                sWert.Append(oMapping_Regionen.Kuerzel.Trim)
            End If
            If bDatumStartGueltig OrElse bDatumEndeGueltig Then
                If sWert.Length > 0 Then sWert.Append(", ")
            End If
            If bDatumStartGueltig Then
                sWert.Append(oMapping_Regionen.Datum_Start.Value.ToString("dd.MM.yyyy"))
            End If
            If bDatumEndeGueltig Then
                sWert.Append("-" & oMapping_Regionen.Datum_Ende.Value.ToString("dd.MM.yyyy"))
            End If
            If sWert.Length > 0 Then
                sSubRegion = sRaum & " (" & sWert.ToString.Trim & ")"
            Else
                sSubRegion = sRaum
            End If

            ' --- Raum suchen, prüfen und ggf. anlegen ---
            If Not lstTemp.Contains(sSubRegion) Then
                lstTemp.Add(sSubRegion)
            End If

            If lstTemp.Count > 0 Then
                lstRaeume.Add(sRegiontyp, lstTemp)
            End If

            ' --- Gültige Zuordnungen merken, um nicht mehr gültige als "alt" zu kennzeichnen ---
            If oMapping_Regionen.IsValid Then
                sSubRegion = sTyp & ":" & sSubRegion
                lstRaumregion_Gueltig.Add(sSubRegion)
            End If
        Next

        ' --- Nun aktuelle Regionen aufnehmen ---
        Dim Gruppe As String = "Räumliche Einheiten"
        For Each sRegiontyp In lstRaeume.Keys
            For Each s As String In lstRaeume(sRegiontyp)
                ' hashAngezeigteElemente stops an entry from being listed in both passes. The two
                ' passes split the lists by validity, so each entry lands in exactly one.
                If hashAngezeigteElemente.Contains(sRegiontyp & ":" & s) Then Continue For
                If Not lstRaumregion_Gueltig.Contains(sRegiontyp & ":" & s) Then Continue For
                PropertyGridEx.AddRow(sRegiontyp, s, True, Gruppe, "")
                hashAngezeigteElemente.Add(sRegiontyp & ":" & s)
            Next
        Next

        ' --- Nun "alte" Regionen ---
        For Each sRegiontyp In lstRaeume.Keys
            For Each s As String In lstRaeume(sRegiontyp)
                If hashAngezeigteElemente.Contains(sRegiontyp & ":" & s) Then Continue For
                If lstRaumregion_Gueltig.Contains(sRegiontyp & ":" & s) Then Continue For
                PropertyGridEx.AddRow(sRegiontyp & " (alt)", s, True, Gruppe, "")
                hashAngezeigteElemente.Add(sRegiontyp & ":" & s)
            Next
        Next

        ' --- Zentrale für Beringungen anzeigen ---
        If sZentrale.Trim <> "" Then
            PropertyGridEx.AddRow("Zentrale", sZentrale, True, Gruppe, "")
        End If
    End Sub

    ''' <summary>
    ''' Adds the GUID category. The first two fixed GUIDs get only a GUID_Ort row. Every other
    ''' place, the other three fixed folders included, gets GUID_Ort and GUID_Parent rows.
    ''' </summary>
    Private Sub AddGUIDWerteToGrid()
        Dim Gruppe As String = "GUID-Werte"
        Dim bBool As Boolean
        Dim s As String

        ' Both the place GUID and the literals are lowercased and trimmed, so the match ignores
        ' case. Braces must match exactly, unlike the normalised comparison in CanEdit.
        s = Ort.GUID_Ort.Trim.ToLower
        bBool = (s = "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}".Trim.ToLower OrElse s = "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}".Trim.ToLower)
        If bBool Then
            PropertyGridEx.AddRow("GUID_Ort", Ort.GUID_Ort, True, Gruppe, "", True)
        Else
            bBool = (s <> "{83F70756-78E4-478B-BCB7-15B37E126527}".Trim.ToLower AndAlso s <> "{279CA18A-72CD-42F2-9169-01E9916811BB}".Trim.ToLower) OrElse s = "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}".Trim.ToLower
            If bBool Then
                PropertyGridEx.AddRow("GUID_Ort", Ort.GUID_Ort, True, Gruppe, "", True)
                PropertyGridEx.AddRow("GUID_Parent", Ort.GUID_Parent, True, Gruppe, "", True)
            Else
                PropertyGridEx.AddRow("GUID_Ort", Ort.GUID_Ort, True, Gruppe, "", True)
                PropertyGridEx.AddRow("GUID_Parent", Ort.GUID_Parent, True, Gruppe, "", True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the "Ortsinformationen", "Koordinaten", "Geometrie" and "Weitere Angaben" categories.
    ''' The five fixed GUIDs get only a fixed label as "Ortsbezeichnung" in the first category.
    ''' Every other place gets its name, path, optional text fields, height, status, parent folder
    ''' and map sheet.
    ''' </summary>
    Private Sub AddStandardDataToGrid()
        ' --- Standardangaben eintragen ---
        Dim oCoord As NetTopologySuite.Geometries.Coordinate
        Dim oCoordSystem As NORNERIO.Standard.GIS.clsCoordinateSystem = Nothing
        Dim s As String, bBool As Boolean
        Dim dblFlaeche As Double, dblUmfang As Double
        Dim KategorieOrt As String = Nothing, KategorieKoordinaten As String = Nothing, KategorieGEometrie As String = Nothing, KategorieWeitereAngaben As String = Nothing

        If Ort Is Nothing Then Return

        ' --- Kategorie Ort ---
        s = Ort.GUID_Ort.Trim.ToLower
        bBool = (s = "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}".Trim.ToLower)
        If bBool Then
            PropertyGridEx.AddRow("Ortsbezeichnung", "Orte und Gebiete", True, "Ortsinformationen", "")
        Else
            bBool = (s = "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}".Trim.ToLower)
            If bBool Then
                PropertyGridEx.AddRow("Ortsbezeichnung", "Orte ohne Zuordnung", True, "Ortsinformationen", "")
            Else
                bBool = (s = "{83F70756-78E4-478B-BCB7-15B37E126527}".Trim.ToLower)
                If bBool Then
                    PropertyGridEx.AddRow("Ortsbezeichnung", "Private Orte", True, "Ortsinformationen", "")
                Else
                    bBool = (s = "{279CA18A-72CD-42F2-9169-01E9916811BB}".Trim.ToLower)
                    If bBool Then
                        PropertyGridEx.AddRow("Ortsbezeichnung", "- Probestellen ohne Zuordnung -", True, "Ortsinformationen", "")
                    Else
                        bBool = (s = "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}".Trim.ToLower)
                        If bBool Then
                            PropertyGridEx.AddRow("Ortsbezeichnung", "Gewässer", True, "Ortsinformationen", "")
                        Else
                            KategorieOrt = "Ortsinformationen"
                            PropertyGridEx.AddRow("Ortsbezeichnung", Ort.Ortsbezeichnung, True, KategorieOrt)
                            PropertyGridEx.AddRow("Pfad", Ort.Parents_Path, True, KategorieOrt)
                            s = Ort.Synonyme
                            If s.Trim <> "" Then
                                PropertyGridEx.AddRow("Synonyme", s, True, KategorieOrt)
                            End If
                            s = Ort.Nummer
                            If s.Trim <> "" Then
                                PropertyGridEx.AddRow("Nummer", s, True, KategorieOrt)
                            End If
                            s = Ort.Region
                            If s.Trim <> "" Then
                                PropertyGridEx.AddRow("Region", s, True, KategorieOrt)
                            End If
                            s = Ort.Biotop
                            If s.Trim <> "" Then
                                PropertyGridEx.AddRow("Biotop", s, True, KategorieOrt)
                            End If
                            s = Ort.Mapping_Ortstypen_Text
                            If s.Trim <> "" Then
                                PropertyGridEx.AddRow("Ortstypen", s, True, KategorieOrt)
                            End If
                            If Ort.Hoehe.HasValue Then
                                PropertyGridEx.AddRow("Höhe", Ort.Hoehe.Value, True, KategorieOrt)
                            End If

                            ' The two combined usage values are shown with "(ausgeblendet)". Every
                            ' value not listed, the plain observation place included, is shown as
                            ' "Beobachtungsort".
                            Select Case Ort.ID_Verwendung
                                Case clsOrt.eVerwendung.BeringungsOrt_und_Gliederungsebene
                                    PropertyGridEx.AddRow("Status", "Beobachtungsort (ausgeblendet)", True, KategorieOrt)
                                Case clsOrt.eVerwendung.Gliederungsebene_und_BeringungsOrt
                                    PropertyGridEx.AddRow("Status", "Gliederungsebene (ausgeblendet)", True, KategorieOrt)
                                Case clsOrt.eVerwendung.Gliederungsebene
                                    PropertyGridEx.AddRow("Status", "Gliederungsebene", True, KategorieOrt)
                                Case Else
                                    PropertyGridEx.AddRow("Status", "Beobachtungsort", True, KategorieOrt)
                            End Select

                            s = ""
                            ' The direct parent is taken as the last entry of ParentData, at index
                            ' Parents - 1. A place without parents shows an empty "Ordner".
                            If Ort.Parents > 0 Then
                                s = Ort.ParentData(Ort.Parents - 1).Ortsbezeichnung
                            End If
                            PropertyGridEx.AddRow("Ordner", s, True, KategorieOrt)

                            ' The map sheet and quadrant are shown only when the place has
                            ' coordinates and a map sheet number.
                            If Not (Ort.xWGS84 = 0 And Ort.yWGS84 = 0) Then
                                If Ort.MTB.HasValue Then
                                    PropertyGridEx.AddRow("MTB", Ort.MTB, True, KategorieOrt)
                                    PropertyGridEx.AddRow("Quadrant", Ort.MTBQ_Text, True, KategorieOrt)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' --- Kategorie Koordinate ---
        KategorieKoordinaten = "Koordinaten"
        ' The stored coordinates are shown in the display EPSG. The code relies on GetCoordinate
        ' setting oCoordSystem, which is read right after.
        If Not (Ort.xWGS84 = 0 And Ort.yWGS84 = 0) Then
            oCoord = Ort.Fundpunkt.GetCoordinate(Application.Optionen.ViewSettings.EPSG, oCoordSystem)
            ' Degree systems show five decimals plus the degree text, latitude (Y) first. Example:
            ' 51.1234567 shows as 51.12346. Metric systems show whole units with X first.
            If oCoordSystem.HasDecimals Then
                s = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(oCoord.Y, True)
                PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelY(oCoordSystem.EPSG),
                                     Math.Round(oCoord.Y, 5) & " (" & s & ")",
                                     True, KategorieKoordinaten, "")
                s = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(oCoord.X, False)
                PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelX(oCoordSystem.EPSG),
                                     Math.Round(oCoord.X, 5) & " (" & s & ")",
                                     True, KategorieKoordinaten, "")
            Else
                PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelX(oCoordSystem.EPSG),
                                     Math.Round(oCoord.X, 0),
                                     True, KategorieKoordinaten, "")
                PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelY(oCoordSystem.EPSG),
                                     Math.Round(oCoord.Y, 0),
                                     True, KategorieKoordinaten, "")
            End If

            PropertyGridEx.AddRow("Referenzsystem", oCoordSystem.Name, True, KategorieKoordinaten, "")
        Else
            PropertyGridEx.AddRow("Koordinaten", "keine Koordinaten vorhanden", True, KategorieKoordinaten, "")
        End If

        ' --- Kategorie Geometrie ---
        KategorieGEometrie = "Geometrie"

        s = Ort.Geometrietyp_Text
        If s.Trim <> "" Then
            PropertyGridEx.AddRow("Geometrietyp", Ort.Geometrietyp_Text, True, KategorieGEometrie, "")
        End If

        ' Point geometries add no rows. Polygons show perimeter, area and counts, and lines show
        ' length, counts and the start and end points.
        If Ort.Geometry IsNot Nothing Then
            Select Case Ort.Geometry.OgcGeometryType
                Case NetTopologySuite.Geometries.OgcGeometryType.Point

                Case NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon,
                     NetTopologySuite.Geometries.OgcGeometryType.Polygon
                    ' -- Polygon --
                    _App.NetObjects.GISFunctions.GetAreaAndLength(Ort.Geometry, CInt(clsEnums.eEPSG.WGS84_Dezimalgrad), dblFlaeche, dblUmfang)

                    ' Above 100,000 m the value is shown in km with a thousands separator, above
                    ' 1000 m in km with two decimals, and otherwise in whole metres. Example: 2500
                    ' m shows as 2.50 km in the culture's decimal format.
                    If dblUmfang > 100000 Then
                        PropertyGridEx.AddRow("Umfang",
                                              FormatTausendertrennzeichen(Math.Round(dblUmfang / 1000, 2)) & " km",
                                              True, KategorieGEometrie, "")
                    ElseIf dblUmfang > 1000 Then
                        PropertyGridEx.AddRow("Umfang",
                                              (dblUmfang / 1000).ToString("0.00") & " km",
                                              True, KategorieGEometrie, "")
                    Else
                        PropertyGridEx.AddRow("Umfang",
                                              dblUmfang.ToString("0") & " m",
                                              True, KategorieGEometrie, "")
                    End If

                    ' Above 1,000,000 m² the area is shown in km², above 10,000 m² in hectares,
                    ' and otherwise in m². Example: 50,000 m² shows as 5.00 ha.
                    If dblFlaeche > 1000000 Then
                        PropertyGridEx.AddRow("Fläche",
                                              FormatTausendertrennzeichen(dblFlaeche / 1000000) & " km²",
                                              True, KategorieGEometrie, "")
                    ElseIf dblFlaeche > 10000 Then
                        PropertyGridEx.AddRow("Fläche",
                                              (dblFlaeche / 10000).ToString("0.00") & " ha",
                                              True, KategorieGEometrie, "")
                    Else
                        PropertyGridEx.AddRow("Fläche",
                                              dblFlaeche.ToString("0.00") & " m²",
                                              True, KategorieGEometrie, "")
                    End If

                    PropertyGridEx.AddRow("Anzahl Geometrien",
                                          Ort.Geometry.NumGeometries,
                                          True, KategorieGEometrie, "")
                    PropertyGridEx.AddRow("Anzahl Stützpunkte",
                                          FormatTausendertrennzeichen(Ort.Geometry.NumPoints),
                                          True, KategorieGEometrie, "")
                Case NetTopologySuite.Geometries.OgcGeometryType.MultiLineString,
                     NetTopologySuite.Geometries.OgcGeometryType.LineString
                    ' --- Linien ---

                    _App.NetObjects.GISFunctions.GetAreaAndLength(Ort.Geometry, CInt(clsEnums.eEPSG.WGS84_Dezimalgrad), dblFlaeche, dblUmfang)

                    If dblUmfang > 100000 Then
                        PropertyGridEx.AddRow("Länge",
                                              FormatTausendertrennzeichen(Math.Round(dblUmfang / 1000, 2)) & " km",
                                              True, KategorieGEometrie, "")
                    ElseIf dblUmfang > 1000 Then
                        PropertyGridEx.AddRow("Länge",
                                              (dblUmfang / 1000).ToString("0.00") & " km",
                                              True, KategorieGEometrie, "")
                    Else
                        PropertyGridEx.AddRow("Länge",
                                              dblUmfang.ToString("0") & " m",
                                              True, KategorieGEometrie, "")
                    End If

                    PropertyGridEx.AddRow("Anzahl Geometrien",
                                          Ort.Geometry.NumGeometries,
                                          True, KategorieGEometrie, "")
                    PropertyGridEx.AddRow("Anzahl Stützpunkte",
                                          FormatTausendertrennzeichen(Ort.Geometry.NumPoints),
                                          True, KategorieGEometrie, "")

                    ' The start is the geometry's first coordinate and the end is the last entry
                    ' of its coordinate array. For a multi-line this is the end of the last part.
                    ' Both are projected from WGS84 into the display EPSG unless the display
                    ' already uses WGS84.
                    oCoord = New NetTopologySuite.Geometries.Coordinate(Ort.Geometry.Coordinate.X, Ort.Geometry.Coordinate.Y)
                    ' When the place has no stored coordinates, the coordinate block above did not
                    ' set oCoordSystem, so it is built here from the display EPSG.
                    If oCoordSystem Is Nothing Then
                        oCoordSystem = New NORNERIO.Standard.GIS.clsCoordinateSystem(CInt(Application.Optionen.ViewSettings.EPSG))
                    End If
                    If Application.Optionen.ViewSettings.EPSG <> clsEnums.eEPSG.WGS84_Dezimalgrad Then
                        _App.NetObjects.Projection.ProjectPoint(oCoord, CInt(clsEnums.eEPSG.WGS84_Dezimalgrad), CInt(Application.Optionen.ViewSettings.EPSG))
                    End If
                    If oCoordSystem.HasDecimals Then
                        s = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(oCoord.Y, True)
                        PropertyGridEx.AddRow("Punkt (Beginn) " & _App.NetObjects.CoordSystems.GetLabelY(oCoordSystem.EPSG),
                                             Math.Round(oCoord.Y, 5) & " (" & s & ")",
                                             True, KategorieGEometrie, "")
                        s = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(oCoord.X, False)
                        PropertyGridEx.AddRow("Punkt (Beginn) " & _App.NetObjects.CoordSystems.GetLabelX(oCoordSystem.EPSG),
                                             Math.Round(oCoord.X, 5) & " (" & s & ")",
                                             True, KategorieGEometrie, "")
                    Else
                        PropertyGridEx.AddRow("Punkt (Beginn) " & _App.NetObjects.CoordSystems.GetLabelX(oCoordSystem.EPSG),
                                             Math.Round(oCoord.X, 0),
                                             True, KategorieGEometrie, "")
                        PropertyGridEx.AddRow("Punkt (Beginn) " & _App.NetObjects.CoordSystems.GetLabelY(oCoordSystem.EPSG),
                                             Math.Round(oCoord.Y, 0),
                                             True, KategorieGEometrie, "")
                    End If

                    oCoord = New NetTopologySuite.Geometries.Coordinate(Ort.Geometry.Coordinates(Ort.Geometry.NumPoints - 1).X, Ort.Geometry.Coordinates(Ort.Geometry.NumPoints - 1).Y)
                    If Application.Optionen.ViewSettings.EPSG <> clsEnums.eEPSG.WGS84_Dezimalgrad Then
                        _App.NetObjects.Projection.ProjectPoint(oCoord, CInt(clsEnums.eEPSG.WGS84_Dezimalgrad), CInt(Application.Optionen.ViewSettings.EPSG))
                    End If
                    If oCoordSystem.HasDecimals Then
                        s = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(oCoord.Y, True)
                        PropertyGridEx.AddRow("Punkt (Ende): " & _App.NetObjects.CoordSystems.GetLabelY(oCoordSystem.EPSG),
                                             Math.Round(oCoord.Y, 5) & " (" & s & ")",
                                             True, KategorieGEometrie, "")
                        s = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(oCoord.X, False)
                        PropertyGridEx.AddRow("Punkt (Ende): " & _App.NetObjects.CoordSystems.GetLabelX(oCoordSystem.EPSG),
                                              Math.Round(oCoord.X, 5) & " (" & s & ")",
                                              True, KategorieGEometrie, "")
                    Else
                        PropertyGridEx.AddRow("Punkt (Ende): " & _App.NetObjects.CoordSystems.GetLabelX(oCoordSystem.EPSG),
                                              Math.Round(oCoord.X, 0),
                                              True, KategorieGEometrie, "")
                        PropertyGridEx.AddRow("Punkt (Ende): " & _App.NetObjects.CoordSystems.GetLabelY(oCoordSystem.EPSG),
                                             Math.Round(oCoord.Y, 0),
                                             True, KategorieGEometrie, "")
                    End If
                Case Else
            End Select
        End If

        ' --- Kategorie Weitere Angaben ---
        KategorieWeitereAngaben = "Weitere Angaben"

        ' Each row is added only when its text is not blank. Lookup values come from the in-memory
        ' tables by id, so an unknown id gives no row.
        s = Ort.Bemerkung
        If s.Trim <> "" Then
            PropertyGridEx.AddRow("Bemerkung", Ort.Bemerkung, True, KategorieWeitereAngaben, "")
        End If

        s = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblUsers, Ort.GUID_Betreuer)
        If s.Trim <> "" Then
            PropertyGridEx.AddRow("Betreuer", s.Trim, True, KategorieWeitereAngaben, "")
        End If
        s = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblOrte_Gewaessertypen, Ort.ID_Gewaessertyp)
        If s.Trim <> "" Then
            PropertyGridEx.AddRow("Gewässertyp", s.Trim, True, KategorieWeitereAngaben, "")
        End If
        s = Ort.Gewaesser
        If s.Trim <> "" Then
            PropertyGridEx.AddRow("Gewässer", s.Trim, True, KategorieWeitereAngaben)
        End If
        s = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblOrte_Kastentypen, Ort.ID_Kastentyp)
        If s.Trim <> "" Then
            PropertyGridEx.AddRow("Kastentyp", s.Trim, True, KategorieWeitereAngaben)
        End If
        s = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblOrte_Landschaftstypen, Ort.ID_Landschaftstyp)
        If s.Trim <> "" Then
            PropertyGridEx.AddRow("Landschaftstyp", s.Trim, True, KategorieWeitereAngaben)
        End If
        s = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblNaturraum, Ort.ID_Naturraum)
        If s.Trim <> "" Then
            PropertyGridEx.AddRow("Naturraum", s.Trim, True, KategorieWeitereAngaben)
        End If
        s = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblOrte_Einzugsgebiete, Ort.ID_Einzugsgebiet)
        If s.Trim <> "" Then
            PropertyGridEx.AddRow("Einzugsgebiet", s.Trim, True, KategorieWeitereAngaben)
        End If
        s = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblBB_Ortsstati, Ort.ID_Status)
        If s.Trim <> "" Then
            PropertyGridEx.AddRow("Ortsstatus", s.Trim, True, KategorieWeitereAngaben)
        End If
        s = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.tblBiberrevierdetails, Ort.ID_Biberrevierdetail)
        If s.Trim <> "" Then
            PropertyGridEx.AddRow("Biberrevierdetail", s.Trim, True, KategorieWeitereAngaben)
        End If
        s = ""
        ' Validity dates are shown as dd.MM.yyyy and only when set.
        If Ort.Gueltig_Ab.HasValue Then
            s = Ort.Gueltig_Ab.Value.ToString("dd.MM.yyyy")
        End If
        If s.Trim <> "" Then
            PropertyGridEx.AddRow("Gültig ab", s, True, KategorieWeitereAngaben)
        End If
        s = ""
        If Ort.Gueltig_Bis.HasValue Then
            s = Ort.Gueltig_Bis.Value.ToString("dd.MM.yyyy")
        End If
        If s.Trim <> "" Then
            PropertyGridEx.AddRow("Gültig bis", s, True, KategorieWeitereAngaben)
        End If

    End Sub

    ''' <summary>
    ''' Shows the ringing and recovery counts of this place for the BatBase module. RefreshOrtsdaten
    ''' calls it only for places flagged for that module.
    ''' </summary>
    Private Sub AddBatBaseDetailsToGrid()
        Dim Gruppe As String = "BatBase-Details"

        PropertyGridEx.AddRow("Anzahl Beringungen", Ort.Count_Beringungen(clsEnums.eModule.BatBase), True, Gruppe, "Anzahl der Beringungen an diesem Ort")
        PropertyGridEx.AddRow("Anzahl Wiederfunde", Ort.Count_Wiederfunde(clsEnums.eModule.BatBase), True, Gruppe, "Anzahl der Wiederfunde an diesem Ort")
    End Sub

    ''' <summary>
    ''' Same two counts for the BirdBase module, used only for BirdBase places.
    ''' </summary>
    Private Sub AddBirdBaseDetailsToGrid()
        Dim Gruppe As String = "BirdBase-Details"

        PropertyGridEx.AddRow("Anzahl Beringungen", Ort.Count_Beringungen(clsEnums.eModule.BirdBase), True, Gruppe, "Anzahl der Beringungen an diesem Ort")
        PropertyGridEx.AddRow("Anzahl Wiederfunde", Ort.Count_Wiederfunde(clsEnums.eModule.BirdBase), True, Gruppe, "Anzahl der Wiederfunde an diesem Ort")
    End Sub

    ''' <summary>
    ''' Builds exactly one grid view. The order of checks makes the shape information view the
    ''' fallback when neither details nor place data is on. Collapse state is applied while building
    ''' is flagged, so the view changes are not saved as user choices.
    ''' </summary>
    Private Sub AnsichtAufbauen(ReloadDetails As Boolean)
        ' --- Ansicht aufbauen ---
        _IsBuildingGrid = True

        Try
            If IsShowOrtsDetails Then
                RefreshOrtsDetails(ReloadDetails)
            ElseIf IsShowOrtsdaten Then
                RefreshOrtsdaten()
            Else
                RefreshShapeInfos()
            End If
            ApplyCollapseStatus()
        Finally
            _IsBuildingGrid = False
        End Try
    End Sub

    ''' <summary>
    ''' Liefert den Schlüssel für die Registry-Werte.
    ''' </summary>
    Private Function CollapseSchluessel() As String
        If IsShowOrtsDetails Then Return "CollapsedCategoriesDetails"
        Return "CollapsedCategories"
    End Function

    ''' <summary>
    ''' Speichert die eingeklappten Kategorien im PropertyGrid in der Registry.
    ''' </summary>
    Private Sub SaveCollapseStatus()
        Dim lstCategories As HashSet(Of String) = New HashSet(Of String)
        Dim clsControls As clsControls = New clsControls
        Dim sBuilder As Text.StringBuilder = New Text.StringBuilder

        If _App Is Nothing Then Return
        If _IsBuildingGrid Then Return
        If PropertyGridEx.RowCount = 0 Then Return

        ' --- Kategorien sammeln ---
        For Each Zeile As DevExpress.XtraVerticalGrid.Rows.EditorRow In PropertyGridEx.ValueRows
            ' Rows without a category are skipped. Names are trimmed and collected once each,
            ' however many rows they hold.
            If PropertyGridEx.GetCategory(Zeile) Is Nothing Then Continue For
            lstCategories.Add(PropertyGridEx.GetCategory(Zeile).Trim)
        Next

        ' --- Lauf durch die Kategorien und Prüfen, ob diese expandiert sind ---
        For Each strCategory As String In lstCategories
            If PropertyGridEx.IsCategoryExpanded(strCategory) Then Continue For

            ' An empty string means every category is expanded.
            If sBuilder.ToString = "" Then
                sBuilder.Append(strCategory)
            Else
                sBuilder.Append("|" & strCategory)
            End If
        Next

        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, RegistryName, CollapseSchluessel(), sBuilder.ToString)
    End Sub

    ''' <summary>
    ''' Wendet die Einstellungen bzgl. des Strukturteils aus der Registry an.
    ''' </summary>
    Private Sub ApplyCollapseStatus()
        Dim strCategories As String
        Dim clsControls As New clsControls
        Dim arrCategories() As String

        If _App Is Nothing Then Return

        PropertyGridEx.ExpandAll()

        strCategories = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, RegistryName, CollapseSchluessel(), "")
        If strCategories <> "" Then
            arrCategories = strCategories.Split("|"c)
            For Each strCategory As String In arrCategories
                PropertyGridEx.SetCategoryExpanded(strCategory, False)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs once and needs an application. The accordion has to exist before RefreshDesign, which
    ''' returns early without it. The view menu is built here, and Menu_Clicked identifies its items
    ''' by Tag against the three menu constants.
    ''' </summary>
    Public Sub InitControl()
        If _App Is Nothing Then Return

        If _IsInit Then Return

        PropertyGridEx.Visible = True
        With PropertyGridEx
            .Font = _App.Optionen.ViewSettings.ListFont
        End With

        ' --- Akkordeon aufbauen ---
        CreateAkkordeon()

        ' --- Menü für die Ansichtsauswahl einrichten ---
        _Menue = New clsContextMenu
        _ContextMenu_Details = _Menue.MenueAnlegen(Me)
        _Menue.HakenAnlegen(_ContextMenu_Details, cMenu_Details_IsShowOrtsdaten, "Ortsdaten anzeigen", Nothing, "Ortsdaten anzeigen", AddressOf Menu_Clicked)
        _Menue.HakenAnlegen(_ContextMenu_Details, cMenu_Details_IsShowOrtsDetails, "Ortsdetails anzeigen", Nothing, "Ortsdetails anzeigen", AddressOf Menu_Clicked)
        _Menue.HakenAnlegen(_ContextMenu_Details, cMenu_Details_IsShowShapeInfos, "Shape-Informationen anzeigen", Nothing, "Shape-Informationen anzeigen", AddressOf Menu_Clicked)

        ' Set before RefreshDesign and ApplyExpandStatus, because the expand handler ignores
        ' events until it is True. Saving during that phase is suppressed instead by
        ' _IsExpandIntern.
        _IsInit = True

        RefreshDesign()

        ApplyExpandStatus()
        SetzeInhaltshoehen()
    End Sub

    ''' <summary>
    ''' Correction entries need a place, no write protection and an unlocked place. A right granted
    ''' for the place's owner (GUID_User) allows editing, and otherwise the user's general
    ''' EditKorrekturItems setting decides.
    ''' </summary>
    Private Function CanEditKorrekturItems() As Boolean
        If GUID_Empty(GUID_Ort) Then Return False
        If IsWriteProtected Then Return False
        If _Ort.IsLocked Then Return False

        If _App.User.HasRights(clsEnums.eUserRights.EditKorrekturItems, _Ort.GUID_User) Then Return True

        Return _App.User.EditKorrekturItems
    End Function


    ''' <summary>
    ''' Reagiert darauf, wenn im Kontextmenü etwas angeklickt wird.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim oTag As Object = Nothing
        Dim oMenueItem As DevExpress.Utils.Menu.DXMenuItem = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)
        If oMenueItem IsNot Nothing Then
            oTag = oMenueItem.Tag
        End If

        ' Items without a numeric Tag are ignored.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) Then Return

        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) Then Return

        ' Each case sets a view flag to True. The exclusive setters switch off the other two
        ' views, and choosing the active view again changes nothing.
        Select Case CInt(oTag)
            Case cMenu_Details_IsShowOrtsdaten
                IsShowOrtsdaten = True
            Case cMenu_Details_IsShowOrtsDetails
                IsShowOrtsDetails = True
            Case cMenu_Details_IsShowShapeInfos
                IsShowShapeInfos = True
        End Select
    End Sub

    ''' <summary>
    ''' Setzt die Schaltflächen aktiv und inaktiv.
    ''' </summary>
    Private Sub RefreshButtons()
        If _App Is Nothing Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Return

        Dim vorhandeneRechteOrt As Boolean = CanEdit(False)
        Dim vorhandeneRechteKorrekturlistenEintrag As Boolean = CanEditKorrekturItems()

        If _Akkordeon Is Nothing Then Exit Sub

        SetzeSchaltflaeche(cmdEditDetails, vorhandeneRechteOrt AndAlso GUID_Ort.Trim() <> "")
        SetzeSchaltflaeche(cmdEditFields, Ort IsNot Nothing)
        SetzeSchaltflaeche(cmdFiles_Add, vorhandeneRechteOrt AndAlso GUID_Ort.Trim() <> "")
        SetzeSchaltflaeche(cmdFiles_Select, vorhandeneRechteOrt AndAlso GUID_Ort.Trim() <> "")
        Me.FileViewer.CanEdit = vorhandeneRechteOrt AndAlso GUID_Ort.Trim() <> ""
        SetzeSchaltflaeche(cmdKorrekturElemente_Add, vorhandeneRechteKorrekturlistenEintrag AndAlso GUID_Ort.Trim() <> "")
        ' Editing a correction entry also needs a selected entry.
        ' KorrekturElemente_AuswahlGeaendert keeps this button in step with the selection.
        SetzeSchaltflaeche(cmdKorrekturElemente_Edit, GUID_Ort.Trim() <> "" AndAlso Me.KorrekturElemente.HatAuswahl)
        Me.KorrekturElemente.CanEdit = vorhandeneRechteKorrekturlistenEintrag AndAlso GUID_Ort.Trim() <> ""
        ' Exporting files needs no edit right, only the files group being shown.
        SetzeSchaltflaeche(cmdFiles_SaveZip, IsShowFiles)

        If cmdShowFilledDetails IsNot Nothing Then cmdShowFilledDetails.Checked = IsShowFilledDetails
        If cmdKorrekturElemente_ShowAbgeschlossen IsNot Nothing Then cmdKorrekturElemente_ShowAbgeschlossen.Checked = IsShowClosedKorrekturElemente

        ' The edit and field-selection buttons are shown only in the details view, because only
        ' there do rows carry field ids.
        Dim bIsShowOrtsDetails As Boolean = IsShowOrtsDetails
        SetzeSchaltflaecheSichtbar(cmdEditDetails, bIsShowOrtsDetails)
        SetzeSchaltflaecheSichtbar(cmdEditFields, bIsShowOrtsDetails)
        SetzeSchaltflaecheSichtbar(cmdShowFilledDetails, bIsShowOrtsDetails)

        ' The details group heading names the active view and never shows a count.
        If IsShowOrtsDetails Then
            SetzeUeberschrift(_grpDetails, "Ortsdetails", 0)
        ElseIf IsShowOrtsdaten Then
            SetzeUeberschrift(_grpDetails, "Ortsdaten", 0)
        Else
            SetzeUeberschrift(_grpDetails, "Shape-Informationen", 0)
        End If
    End Sub


    Private Sub PropertyGridEx_FocusedRowChanged(sender As Object, e As DevExpress.XtraVerticalGrid.Events.FocusedRowChangedEventArgs) Handles PropertyGridEx.FocusedRowChanged
        ' Saving on every focus change records the collapse state as the user moves through the
        ' grid. While the grid is being built SaveCollapseStatus returns at once.
        SaveCollapseStatus()
    End Sub

    Private Sub PropertyGridEx_RowExpandedCollapsed(sender As Object, e As EventArgs) Handles PropertyGridEx.RowExpanded, PropertyGridEx.RowCollapsed
        SaveCollapseStatus()
    End Sub

    ''' <summary>
    ''' Ignored before InitControl and while ApplyExpandStatus restores the state. Otherwise it
    ''' saves the expand state of all five groups, recalculates heights and raises SplitterMoved.
    ''' </summary>
    Private Sub Akkordeon_ExpandStateChanged(sender As Object, e As EventArgs)
        If Not _IsInit Then Return
        If _IsExpandIntern Then Return
        SaveExpandStatus()
        SetzeInhaltshoehen()
        HoehenAnpassen()
        RaiseEvent SplitterMoved()
    End Sub

    ''' <summary>
    ''' Replaces the map input, for example after a point or shape was drawn, without changing the
    ''' loaded place. The grid is rebuilt without reloading details, and the geographic elements use
    ''' the new point.
    ''' </summary>
    Public Sub SetNewGeometry(Point_WGS84 As NetTopologySuite.Geometries.Coordinate, Geometry_WGS84 As NetTopologySuite.Geometries.Geometry)
        _Geometry_For_Map = Geometry_WGS84
        _Point_For_Map = Point_WGS84
        RefreshGrid(False)
    End Sub

    ''' <summary>
    ''' Edits the focused detail field. Only the details view qualifies, and CanEdit(True) explains
    ''' any refusal. After OK the grid is reloaded and the changed field is focused again.
    ''' </summary>
    Private Sub EditDetails()
        Dim strID_Zusatzinfo As String = ""
        Dim intID_Zusatzinfo As Integer = 0

        If Not IsShowOrtsDetails Then Return
        If Not CanEdit(True) Then Return

        UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the dialog is built.
        System.Windows.Forms.Application.DoEvents()

        Try
            If PropertyGridEx.FocusedRow IsNot Nothing Then
                If PropertyGridEx.FocusedRow.Tag IsNot Nothing Then
                    ' The row Tag holds the field id from RefreshOrtsDetails. Rows without a
                    ' numeric id, or no focused row, pass 0 to the dialog.
                    strID_Zusatzinfo = CStr(NZ(CStr(PropertyGridEx.FocusedRow.Tag), ""))
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strID_Zusatzinfo) Then
                        intID_Zusatzinfo = CInt(strID_Zusatzinfo)
                    End If
                End If
            End If

            Using frmAdd As New frmEditOrtDetail
                With frmAdd
                    .Application = _App
                    .Add_GUID_Ort(GUID_Ort)
                    .EditFieldsLocked = False
                    .ID_Zusatzinfo = intID_Zusatzinfo
                    .RefreshForm()
                    ' The cursor is reset before the modal dialog opens, so the user does not work
                    ' in the dialog under a wait cursor.
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    If .ShowDialog(Me) = DialogResult.OK Then
                        ' The top row and the chosen field are read before RefreshGrid rebuilds
                        ' the rows, so FeldZeigen can restore the scroll position afterwards.
                        Dim iTop As Integer = PropertyGridEx.TopVisibleRowIndex
                        Dim iGewaehltesFeld As Integer = .GewaehltesFeld

                        RefreshGrid(True)

                        FeldZeigen(iGewaehltesFeld, iTop)

                        RaiseEvent OrtsdetailsGeaendert(GUID_Ort)
                    End If
                End With
            End Using
        Finally
            UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Restores the scroll position and focuses the row whose Tag matches the field id. If there is
    ''' no such row and the field is also not selected for display, a message explains that the
    ''' value was saved but is hidden. An id of 0 or less does nothing.
    ''' </summary>
    Private Sub FeldZeigen(ID_Zusatzinfo As Integer, TopIndex As Integer)
        If ID_Zusatzinfo <= 0 Then Return

        For Each Zeile As DevExpress.XtraVerticalGrid.Rows.EditorRow In PropertyGridEx.ValueRows
            If Zeile.Tag Is Nothing Then Continue For
            ' Tags are compared as text, because the Tag holds the id as an object.
            If CStr(Zeile.Tag) = CStr(ID_Zusatzinfo) Then
                ' The old top index is set before focusing, so the grid only scrolls further if
                ' the row would otherwise be out of view.
                PropertyGridEx.TopVisibleRowIndex = Math.Max(0, TopIndex)
                PropertyGridEx.FocusedRow = Zeile
                PropertyGridEx.MakeRowVisible(Zeile)
                Exit Sub
            End If
        Next

        If Ort Is Nothing Then Return
        If Ort.Details.VisibleFields.Contains(ID_Zusatzinfo) Then Return

        clsTaskDialog.ZeigeMeldung(Nothing, "Wert gespeichert, aber ausgeblendet", "Der Wert wurde gespeichert. Das Feld ist in der Auswahl der angezeigten Ortsdetails abgewählt und erscheint deshalb nicht in der Liste." & vbNewLine & vbNewLine &
                             "Die Auswahl ändern Sie über die Schaltfläche zum Auswählen der Felder.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

    ''' <summary>
    ''' Opens the field-selection dialog for additional fields. It lists the fields returned by
    ''' GetVisibleFieldsDB as "Kategorie: Kriterium" and checks those in the current visible list.
    ''' The grid is reloaded after the dialog closes, whatever the result.
    ''' </summary>
    Public Sub ShowColumnSelector()
        Dim NewVisibleFields As List(Of Integer) = New List(Of Integer)
        Dim IDs_DB As List(Of Integer)
        Dim datatable As DataTable
        Dim bChecked As Boolean

        If Ort Is Nothing Then Return

        If _ColSelection Is Nothing Then
            _ColSelection = New frmColumnSelection
            _ColSelection.Application = _App
            _ColSelection.Text = "Felderkonfiguration"
        End If
        ' The dialog is reused, so its types are cleared and filled again on every call.
        _ColSelection.ClearTypes()
        _ColSelection.AddType("Zusatzfelder", clsEnums.eColSelection.Zusatzfelder)

        ' The field dataset is refreshed before reading, so new fields appear in the list.
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.ZusatzfeldMitKategorie)

        NewVisibleFields = Ort.Details.VisibleFields
        IDs_DB = Ort.Details.GetVisibleFieldsDB()

        datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ZusatzfeldMitKategorie)

        With _ColSelection
            For Each row As DataRow In datatable.Rows
                ' Nur ausgeben, was noch nicht in der DB steht!
                If IDs_DB.Contains(NZ(row("ID_Zusatzinfo"), 0)) Then
                    ' The check mark reflects the place's current selection of visible fields.
                    bChecked = NewVisibleFields.Contains(NZ(row("ID_Zusatzinfo"), 0))
                    .AddTypeColumn("Zusatzfelder", CStr(NZ(row("Kategorie"), "")).ToString & ": " & CStr(NZ(row("Kriterium"), "")).ToString, NZ(row("ID_Zusatzinfo"), 0), bChecked)
                End If
            Next
        End With

        With _ColSelection
            .FillTypes()
            .SelectedType = clsEnums.eColSelection.Zusatzfelder
            .Size = New Size(450, 550)
        End With

        Cursor = Cursors.Default

        _ColSelection.ShowDialog(ParentForm)

        RefreshGrid(True)
    End Sub

    ''' <summary>
    ''' Writes the checked ids back as the place's visible fields. Checked items that are not
    ''' numeric are dropped, and the numeric text is converted to Integer when added.
    ''' </summary>
    Private Sub StoreColSelection()
        Dim lstChecked As List(Of String)
        Dim lstCheckedInt As New List(Of Integer)

        If Ort Is Nothing Then Return

        lstChecked = _ColSelection.CheckedItems(True)

        For Each strRecident As String In lstChecked
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strRecident) Then
                lstCheckedInt.Add(strRecident)
            End If
        Next

        Ort.Details.VisibleFields = lstCheckedInt
    End Sub

    Private Sub cmdFiles_Add_Click(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)
        ' The right is checked again on click, because the button state may date from before the
        ' last change.
        If Not CanEdit(False) Then Return
        Me.FileViewer.AddFiles(Nothing)
    End Sub

    Private Sub cmdFiles_Select_Click(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)
        If Not CanEdit(False) Then Return
        Me.FileViewer.SelectFile()
    End Sub

    Private Sub cmdFiles_SaveZip_Click(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)
        Me.FileViewer.SaveZip()
    End Sub

    Private Sub cmdEditDetails_Click(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)
        EditDetails()
    End Sub

    Private Sub cmdShowFilledDetails_Click(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)
        ' The flag is flipped and saved, then the grid is rebuilt with fresh details so the added
        ' or removed fields show.
        IsShowFilledDetails = Not IsShowFilledDetails
        RefreshGrid(True)
    End Sub

    Private Sub cmdRefresh_Click(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)
        RefreshGrid(True)
    End Sub

    Private Sub PropertyGridEx_ControlDoubleClick(Sender As Object, e As MouseEventArgs) Handles PropertyGridEx.ControlDoubleClick
        EditDetails()
    End Sub

    Private Sub PropertyGridEx_KeyDown(sender As Object, e As KeyEventArgs) Handles PropertyGridEx.KeyDown
        ' Only a plain Enter in the details view opens the editor. The key is consumed so the grid
        ' does not handle it as well.
        If e.KeyCode <> Keys.Enter OrElse e.Modifiers <> 0 Then Return
        If Not IsShowOrtsDetails Then Return

        e.Handled = True
        e.SuppressKeyPress = True

        EditDetails()
    End Sub

    Private Sub cmdEditFields_Click(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)
        ShowColumnSelector()
    End Sub

    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        StoreColSelection()
    End Sub

    Private Sub _ColSelection_SelectedTypeChanged() Handles _ColSelection.SelectedTypeChanged
        StoreColSelection()
    End Sub

    ''' <summary>
    ''' Opens the dialog for a new correction entry, marked by an empty GUID, for the current place.
    ''' On OK only the list control is reloaded.
    ''' </summary>
    Private Sub cmdKorrekturElemente_Add_Click(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)
        Using frmAdd As New frmEditKorrekturElement
            With frmAdd
                .Application = _App
                .GUID_KorrekturElement = ""
                .GUID_Ort = GUID_Ort
                If .ShowDialog(Me.ParentForm) = DialogResult.OK Then
                    Me.KorrekturElemente.RefreshGrid()
                End If
            End With
        End Using
    End Sub

    Private Sub cmdKorrekturElemente_Edit_Click(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)
        Me.KorrekturElemente.EditSelectedKorrekturElement()
    End Sub

    ''' <summary>
    ''' Keeps the edit button in step with the correction list selection without running the full
    ''' RefreshButtons.
    ''' </summary>
    Private Sub KorrekturElemente_AuswahlGeaendert() Handles KorrekturElemente.AuswahlGeaendert
        SetzeSchaltflaeche(cmdKorrekturElemente_Edit, GUID_Ort.Trim() <> "" AndAlso Me.KorrekturElemente.HatAuswahl)
    End Sub

    ''' <summary>
    ''' Keeps the files heading count and minimum height in step with changes made inside the
    ''' viewer.
    ''' </summary>
    Private Sub FileViewer_InhaltGeaendert() Handles FileViewer.InhaltGeaendert
        SetzeUeberschrift(_grpFiles, "Bilder und Dokumente", Me.FileViewer.NumImages + Me.FileViewer.NumFiles)
        DateienMindesthoeheSetzen()
    End Sub

    Private Sub cmdKorrekturElemente_ShowAbgeschlossen_Click(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)
        ' The toggle goes straight to the list control. RefreshButtons then copies the new state
        ' into the check button.
        IsShowClosedKorrekturElemente = Not IsShowClosedKorrekturElemente
        RefreshButtons()
    End Sub

    Private Sub cmdShowDetails_Click(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)
        ' The check marks are set from the current flags first, then the menu opens at the cursor
        ' position converted to client coordinates.
        ContextMenu_Vorbereiten()
        _ContextMenu_Details.ShowPopup(Me, PointToClient(System.Windows.Forms.Cursor.Position))
    End Sub

    Private Sub viewShapeData_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles viewShapeData.SelectionChanged
        ' Any selection is cleared at once, so the shape grid stays a display-only table.
        If viewShapeData.SelectedRowsCount > 0 Then
            viewShapeData.ClearSelection()
        End If
    End Sub

    Private Sub ContextMenu_Vorbereiten()
        _Menue.HakenSetzen(cMenu_Details_IsShowOrtsdaten, IsShowOrtsdaten)
        _Menue.HakenSetzen(cMenu_Details_IsShowOrtsDetails, IsShowOrtsDetails)
        _Menue.HakenSetzen(cMenu_Details_IsShowShapeInfos, IsShowShapeInfos)
    End Sub

#Region "Akkordeon"
    ''' <summary>
    ''' Builds the accordion without animation and gives each group a minimum of seven text lines.
    ''' Header buttons and the height manager need the groups, so they come after them. Handlers are
    ''' attached here because the accordion is created at runtime.
    ''' </summary>
    Private Sub CreateAkkordeon()
        _Akkordeon = _AkkordeonHelfer.ErzeugeAkkordeon(Me)
        _Akkordeon.AnimationType = DevExpress.XtraBars.Navigation.AnimationType.None
        _Akkordeon.AccessibleName = "Angaben zum Ort"
        _Akkordeon.AccessibleDescription = "Bereiche mit weiteren Angaben zum gewaehlten Ort"

        Dim iMindesthoehe As Integer = Font.Height * 7

        _grpDetails = _AkkordeonHelfer.AddGruppe("Ortsdetails", PanelOrtsdetails, NORNERIO.Standard.RessourcenFiles.eIcons16.VordergrundBild_16, True, iMindesthoehe)
        _grpGeoItems = _AkkordeonHelfer.AddGruppe("Geographische Elemente", GeographicItems, NORNERIO.Standard.RessourcenFiles.eIcons16.Genome_16, True, iMindesthoehe)
        _grpKorrekturElemente = _AkkordeonHelfer.AddGruppe("Korrekturliste", KorrekturElemente, NORNERIO.Standard.RessourcenFiles.eIcons16.QuestionMark_16, True, iMindesthoehe)
        _grpFiles = _AkkordeonHelfer.AddGruppe("Bilder und Dokumente", FileViewer, NORNERIO.Standard.RessourcenFiles.eIcons16.BilderUndDokumente_16, True, iMindesthoehe)
        _grpMap = _AkkordeonHelfer.AddGruppe("Karte", MapViewer, NORNERIO.Standard.RessourcenFiles.eIcons16.GISGrafik_16, True, iMindesthoehe)

        ' --- Buttons in die Grupppenköpfe einsetzen ---
        CreateHeaderButtons()

        CreateBereichshoehen()

        AddHandler _Akkordeon.ExpandStateChanged, AddressOf Akkordeon_ExpandStateChanged
        AddHandler _Akkordeon.SizeChanged, AddressOf Akkordeon_SizeChanged
    End Sub

    Private Sub CreateHeaderButtons()
        cmdShowDetails = _AkkordeonHelfer.AddSmallButton(_grpDetails, "Andere Ansicht wählen", System.Guid.NewGuid, 0, NORNERIO.Standard.RessourcenFiles.eIcons16.Einstellungen_16, NORNERIO.Standard.RessourcenFiles.eIcons32.NotSet, "Wechselt zwischen Ortsdetails, Ortsdaten und Shape-Informationen", "Ansicht wählen", Keys.None, "", DevExpress.Utils.ContextItemVisibility.Auto, True, AddressOf cmdShowDetails_Click)
        cmdEditDetails = _AkkordeonHelfer.AddSmallButton(_grpDetails, "Zusatzfeld hinzufügen oder bearbeiten", System.Guid.NewGuid, 0, NORNERIO.Standard.RessourcenFiles.eIcons16.Bleistift_16, NORNERIO.Standard.RessourcenFiles.eIcons32.NotSet, "Bearbeitet das gewählte Zusatzfeld", "Zusatzfeld bearbeiten", Keys.None, "", DevExpress.Utils.ContextItemVisibility.Auto, True, AddressOf cmdEditDetails_Click)
        cmdEditFields = _AkkordeonHelfer.AddSmallButton(_grpDetails, "Felderkonfiguration öffnen", System.Guid.NewGuid, 0, NORNERIO.Standard.RessourcenFiles.eIcons16.Haken_16, NORNERIO.Standard.RessourcenFiles.eIcons32.NotSet, "Wählt aus, welche Zusatzfelder angezeigt werden", "Felderkonfiguration", Keys.None, "", DevExpress.Utils.ContextItemVisibility.Auto, True, AddressOf cmdEditFields_Click)
        cmdShowFilledDetails = _AkkordeonHelfer.AddCheckButton(_grpDetails, "ausgefüllte Zusatzfelder immer anzeigen", System.Guid.NewGuid, 0, NORNERIO.Standard.RessourcenFiles.eIcons16.AusgefuellteFelder_16, NORNERIO.Standard.RessourcenFiles.eIcons16.AusgefuellteFelder_16, NORNERIO.Standard.RessourcenFiles.eIcons32.NotSet, "Zeigt auch Felder an, die nicht zur Auswahl gehören, aber einen Wert haben", "Ausgefüllte Felder immer anzeigen", Keys.None, DevExpress.Utils.ContextItemVisibility.Auto, True, AddressOf cmdShowFilledDetails_Click)
        cmdRefresh = _AkkordeonHelfer.AddSmallButton(_grpDetails, "Liste aktualisieren", System.Guid.NewGuid, 0, NORNERIO.Standard.RessourcenFiles.eIcons16.neuladenBasis_16, NORNERIO.Standard.RessourcenFiles.eIcons32.NotSet, "Lädt die Ortsdetails neu", "Liste aktualisieren", Keys.None, "", DevExpress.Utils.ContextItemVisibility.Auto, True, AddressOf cmdRefresh_Click)

        cmdKorrekturElemente_Add = _AkkordeonHelfer.AddSmallButton(_grpKorrekturElemente, "Korrektureintrag hinzufügen", System.Guid.NewGuid, 0, NORNERIO.Standard.RessourcenFiles.eIcons16.GeoItemHinzufuegen_16, NORNERIO.Standard.RessourcenFiles.eIcons32.NotSet, "Legt einen neuen Korrektureintrag an", "Korrektureintrag hinzufügen", Keys.None, "", DevExpress.Utils.ContextItemVisibility.Auto, True, AddressOf cmdKorrekturElemente_Add_Click)
        cmdKorrekturElemente_Edit = _AkkordeonHelfer.AddSmallButton(_grpKorrekturElemente, "Ausgewählten Korrektureintrag bearbeiten", System.Guid.NewGuid, 0, NORNERIO.Standard.RessourcenFiles.eIcons16.Bleistift_16, NORNERIO.Standard.RessourcenFiles.eIcons32.NotSet, "Bearbeitet den gewählten Korrektureintrag", "Korrektureintrag bearbeiten", Keys.None, "", DevExpress.Utils.ContextItemVisibility.Auto, True, AddressOf cmdKorrekturElemente_Edit_Click)
        cmdKorrekturElemente_ShowAbgeschlossen = _AkkordeonHelfer.AddCheckButton(_grpKorrekturElemente, "Abgeschlossene Korrektureinträge anzeigen", System.Guid.NewGuid, 0, NORNERIO.Standard.RessourcenFiles.eIcons16.Question2_16, NORNERIO.Standard.RessourcenFiles.eIcons16.Question2_16, NORNERIO.Standard.RessourcenFiles.eIcons32.NotSet, "Zeigt auch bereits erledigte Einträge an", "Abgeschlossene Einträge anzeigen", Keys.None, DevExpress.Utils.ContextItemVisibility.Auto, True, AddressOf cmdKorrekturElemente_ShowAbgeschlossen_Click)

        cmdFiles_Add = _AkkordeonHelfer.AddSmallButton(_grpFiles, "Neue Datei hinzufügen", System.Guid.NewGuid, 0, NORNERIO.Standard.RessourcenFiles.eIcons16.DateiHinzufuegen_16, NORNERIO.Standard.RessourcenFiles.eIcons32.NotSet, "Fügt dem Ort eine Datei hinzu", "Datei hinzufügen", Keys.None, "", DevExpress.Utils.ContextItemVisibility.Auto, True, AddressOf cmdFiles_Add_Click)
        cmdFiles_Select = _AkkordeonHelfer.AddSmallButton(_grpFiles, "Vorhandene Datei zuordnen", System.Guid.NewGuid, 0, NORNERIO.Standard.RessourcenFiles.eIcons16.ZentraleDokumente_16, NORNERIO.Standard.RessourcenFiles.eIcons32.NotSet, "Ordnet dem Ort eine bereits vorhandene Datei zu", "Datei zuordnen", Keys.None, "", DevExpress.Utils.ContextItemVisibility.Auto, True, AddressOf cmdFiles_Select_Click)
        cmdFiles_SaveZip = _AkkordeonHelfer.AddSmallButton(_grpFiles, "Dateien exportieren", System.Guid.NewGuid, 0, NORNERIO.Standard.RessourcenFiles.eIcons16.Zip_16, NORNERIO.Standard.RessourcenFiles.eIcons32.NotSet, "Speichert alle Dateien des Ortes als Archiv", "Dateien exportieren", Keys.None, "", DevExpress.Utils.ContextItemVisibility.Auto, True, AddressOf cmdFiles_SaveZip_Click)
    End Sub

    ''' <summary>
    ''' Registers the five groups under the keys Bereiche also uses, with their splitter names. The
    ''' geographic elements group alone has False and no splitter, and its height is set by
    ''' SetzeInhaltshoehen instead.
    ''' </summary>
    Private Sub CreateBereichshoehen()
        _Bereichshoehen = New clsAccordion.clsBereichshoehen(_AkkordeonHelfer, AddressOf Bereichshoehe_Geaendert)
        _Bereichshoehen.Anmelden("Details", _grpDetails, True, "Splitter1")
        _Bereichshoehen.Anmelden("GeoItems", _grpGeoItems, False, "")
        _Bereichshoehen.Anmelden("KorrekturElemente", _grpKorrekturElemente, True, "Splitter3")
        _Bereichshoehen.Anmelden("Files", _grpFiles, True, "Splitter4")
        _Bereichshoehen.Anmelden("Map", _grpMap, True, "")
    End Sub

    ''' <summary>
    ''' The title and section are set on every call, because RegistryType can change the section
    ''' after the manager was created.
    ''' </summary>
    Private Sub BereichshoehenAnwenden()
        If _Bereichshoehen Is Nothing OrElse _App Is Nothing Then Exit Sub
        _Bereichshoehen.AppTitle = _App.Version.AppTitle
        _Bereichshoehen.RegistryName = RegistryName
        _Bereichshoehen.Anwenden(Font, 0)
    End Sub

    Private Sub HoehenAnpassen()
        If _Bereichshoehen Is Nothing OrElse _App Is Nothing Then Exit Sub
        If _HoehenLaufen Then Return
        ' The flag is reset in Finally, so an exception cannot block later height adjustments.
        _HoehenLaufen = True
        Try
            _Bereichshoehen.AppTitle = _App.Version.AppTitle
            _Bereichshoehen.RegistryName = RegistryName
            _Bereichshoehen.Anpassen(Font)
        Finally
            _HoehenLaufen = False
        End Try
    End Sub

    Private Sub Akkordeon_SizeChanged(sender As Object, e As EventArgs)
        ' Size changes during construction are ignored until InitControl has finished.
        If Not _IsInit Then Return
        HoehenAnpassen()
    End Sub

    Private Sub Bereichshoehe_Geaendert()
        RaiseEvent SplitterMoved()
    End Sub

    Private Shared Sub SetGruppeSichtbar(oGruppe As DevExpress.XtraBars.Navigation.AccordionControlElement, bSichtbar As Boolean)
        If oGruppe Is Nothing Then Exit Sub

        oGruppe.Visible = bSichtbar
    End Sub

    ''' <summary>
    ''' Appends the count only when it is above 0, for example "Korrekturliste (3)". The text is
    ''' assigned only when it changes, which avoids needless relayouts.
    ''' </summary>
    Private Shared Sub SetzeUeberschrift(oGruppe As DevExpress.XtraBars.Navigation.AccordionControlElement, sTitel As String, iAnzahl As Integer)
        If oGruppe Is Nothing Then Exit Sub

        Dim sText As String = sTitel
        If iAnzahl > 0 Then
            sText = sTitel & " (" & iAnzahl.ToString & ")"
        End If
        If oGruppe.Text <> sText Then
            oGruppe.Text = sText
        End If
    End Sub

    Private Shared Sub SetzeSchaltflaeche(oButton As DevExpress.XtraBars.Navigation.AccordionContextButton, bAktiv As Boolean)
        If oButton Is Nothing Then Exit Sub

        oButton.Enabled = bAktiv
    End Sub

    ''' <summary>
    ''' Visible buttons use Auto visibility, the same setting they were created with. Hidden buttons
    ''' are removed from the header.
    ''' </summary>
    Private Shared Sub SetzeSchaltflaecheSichtbar(oButton As DevExpress.Utils.ContextItem, bSichtbar As Boolean)
        If oButton Is Nothing Then Exit Sub

        If bSichtbar Then
            oButton.Visibility = DevExpress.Utils.ContextItemVisibility.Auto
        Else
            oButton.Visibility = DevExpress.Utils.ContextItemVisibility.Hidden
        End If
    End Sub

    Private Shared Sub SetzeKurzinfo(oButton As DevExpress.XtraBars.Navigation.AccordionContextButton, sText As String)
        If oButton Is Nothing Then Exit Sub

        ' The SuperTip is cleared so the plain tooltip text is the one displayed.
        oButton.SuperTip = Nothing
        oButton.ToolTip = sText
    End Sub
#End Region

#Region "Expand-Status im Akkordeon"
    ''' <summary>
    ''' Restores each group's expanded state from its "Expand_" value, expanded by default. The flag
    ''' stops ExpandStateChanged from saving while the values are set.
    ''' </summary>
    Private Sub ApplyExpandStatus()
        If _Akkordeon Is Nothing Then Return
        If _App Is Nothing Then Return
        _IsExpandIntern = True
        Try
            For Each kvp As KeyValuePair(Of String, DevExpress.XtraBars.Navigation.AccordionControlElement) In Bereiche()
                If kvp.Value Is Nothing Then Continue For
                kvp.Value.Expanded = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, cExpandPrefix & kvp.Key, "1"))
            Next
        Finally
            _IsExpandIntern = False
        End Try
    End Sub

    ''' <summary>
    ''' Writes every group's state, not just the one that changed.
    ''' </summary>
    Private Sub SaveExpandStatus()
        If _App Is Nothing Then Return
        For Each kvp As KeyValuePair(Of String, DevExpress.XtraBars.Navigation.AccordionControlElement) In Bereiche()
            If kvp.Value Is Nothing Then Continue For
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, cExpandPrefix & kvp.Key, IIf(kvp.Value.Expanded, "1", "0"))
        Next
    End Sub

    ''' <summary>
    ''' A new dictionary is built on each call from the current group fields. Its keys are the
    ''' registry key suffixes, so ApplyExpandStatus and SaveExpandStatus always use the same names.
    ''' </summary>
    Private Function Bereiche() As Dictionary(Of String, DevExpress.XtraBars.Navigation.AccordionControlElement)
        Return New Dictionary(Of String, DevExpress.XtraBars.Navigation.AccordionControlElement) From {
            {"Details", _grpDetails},
            {"GeoItems", _grpGeoItems},
            {"KorrekturElemente", _grpKorrekturElemente},
            {"Files", _grpFiles},
            {"Map", _grpMap}
        }
    End Function

    ''' <summary>
    ''' Only the geographic elements group gets its height from its content, using GewuenschteHoehe.
    ''' </summary>
    Private Sub SetzeInhaltshoehen()
        If _Akkordeon Is Nothing Then Return
        _Akkordeon.BeginUpdate()
        Try
            SetzeInhaltshoehe(_grpGeoItems, GeographicItems.GewuenschteHoehe)
        Finally
            _Akkordeon.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Sets a fixed-size group's container to the desired content height plus its border. Example:
    ''' a desired height of 200 with a 2 pixel border gives 202. Hidden groups, missing containers,
    ''' non-fixed size modes and heights below 1 are skipped. Auto-scroll and the resize proxy are
    ''' switched off before the size mode check.
    ''' </summary>
    Private Shared Sub SetzeInhaltshoehe(oGruppe As DevExpress.XtraBars.Navigation.AccordionControlElement, iHoehe As Integer)
        If oGruppe Is Nothing Then Return
        If Not oGruppe.Visible Then Return
        If oGruppe.ContentContainer Is Nothing Then Return
        oGruppe.ContentContainer.AutoScroll = False
        oGruppe.ContentContainer.EnableIXtraResizeableControlInterfaceProxy = False
        If oGruppe.ContentContainer.SizeMode <> DevExpress.XtraBars.Navigation.AccordionContentSizeMode.Fixed Then Return
        If iHoehe < 1 Then Return
        Dim oChrom As Integer = oGruppe.ContentContainer.Height - oGruppe.ContentContainer.ClientSize.Height
        If (oChrom < 0) Then oChrom = 0
        ' Leaving early when the height is already right avoids a resize that would trigger
        ' SizeChanged and another height adjustment.
        If iHoehe + oChrom = oGruppe.ContentContainer.Height Then Return
        oGruppe.ContentContainer.Height = iHoehe + oChrom
    End Sub
#End Region

#Region "sonstiges"
    ''' <summary>
    ''' Gibt die zwischengespeicherten Dialoge frei.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles MyBase.Disposed
        ' Disposes the column dialog kept between calls of ShowColumnSelector, together with the
        ' control.
        _ColSelection?.Dispose()
    End Sub
#End Region

End Class
End Namespace
