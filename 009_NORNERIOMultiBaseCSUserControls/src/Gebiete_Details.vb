' Shows one place (clsOrt) in a user control built from nested split panels. The panels hold a
' property grid or table for place data, details or shape attributes, a table of geographic items
' at the place's point, correction entries, attached files and a map. LoadOrt and SetNewGeometry
' store the place and the WGS84 point and geometry to display. RefreshGrid then refreshes every
' visible panel, RefreshDesign collapses hidden panels and RefreshButtons applies edit rights;
' LoadOrt itself refreshes nothing. Panel visibility, the active data mode, collapsed grid
' categories and splitter positions are stored per RegistryName in the application registry and
' cached after the first read. Application must be set first, because it wires the child viewers,
' runs InitControl, and nearly every member reads settings or data through _App.
Option Explicit On
Option Infer Off

Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Ribbon
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NetTopologySuite.Geometries

Public Class Gebiete_Details

    ''' <summary>
    ''' Base registry section for this control. RegistryName appends RegistryType to it, but
    ''' GMapViewer is always handed this base name, so map settings are shared by all instances
    ''' whatever their RegistryType.
    ''' </summary>
    Private Const cRegistryName = "UserControls.Gebiete_Details"

    'Ortsdetails, Geometrien und Korrektureinträge
    Private WithEvents _ColSelection As frmColumnSelection = Nothing
    ''' <summary>
    ''' Set once by InitControl. It keeps InitControl from running twice, and it stops the splitter
    ''' handlers from writing positions back while InitControl is still loading them.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' Application context used for registry access, options, rights and lookups. Both the
    ''' Application setter and LoadOrt(clsOrt) replace it.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Currently displayed place, or Nothing after Clear. LoadOrt(String) reuses this instance by
    ''' changing its GUID rather than creating a new one.
    ''' </summary>
    Private _Ort As clsOrt = Nothing
	''' <summary>
	''' _Geometry_For_Map is the geometry requested for display, and _Geometry_In_Map is the one
	''' last drawn. RefreshMap compares their WKT to skip redraws, and the Application setter clears
	''' _Geometry_In_Map so the next refresh redraws.
	''' </summary>
	Private _Geometry_For_Map As Geometry = Nothing
    Private _Geometry_In_Map As Geometry = Nothing
    ''' <summary>
    ''' Same requested/drawn pair for the single WGS84 point. RefreshMap compares X and Y, and
    ''' RefreshGeoItems prefers _Point_For_Map over the place's stored coordinates.
    ''' </summary>
    Private _Point_For_Map As Coordinate = Nothing
    Private _Point_In_Map As Coordinate = Nothing
    ''' <summary>
    ''' Remembered so the getters return the last assigned value; the setters forward each value to
    ''' GMapViewer.
    ''' </summary>
    Private _GMap_ToolBarVisible As Boolean = True
    Private _GMap_StatusBarVisible As Boolean = True
    ''' <summary>
    ''' Maps a lower-cased, trimmed category name to the character code GetPraefix assigned it. It
    ''' is cleared at the start of each grid fill, so letters restart at A for every place.
    ''' </summary>
    Private _Bereiche As New Dictionary(Of String, Integer)
	''' <summary>
	''' Read by CanEdit and CanEditKorrekturItems. It is set through IsWriteProtected so that the
	''' buttons are re-evaluated at once.
	''' </summary>
	Private _IsWriteProtected As Boolean = False
    ''' <summary>
    ''' Mode menu opened from the details header. InitControl fills it with one item per menu
    ''' constant, and its Opening handler ticks the active mode.
    ''' </summary>
    Private WithEvents _ContextMenu_Details As New ContextMenuStrip
    ''' <summary>
    ''' These tables back GridViewData and DataGridViewShapeData. Each is disposed and replaced on
    ''' every refresh of its grid, and Dispose releases both.
    ''' </summary>
    Private _DataTable_GeoItems As DataTable = Nothing
    Private _DataTable_ShapeInfo As DataTable = Nothing

    ''' <summary>
    ''' Raised only after RefreshMap has actually redrawn overlays for a point or geometry. It is
    ''' not raised when the map is cleared or when nothing changed.
    ''' </summary>
    Public Event MapRefreshed()
    ''' <summary>
    ''' Raised by every visibility or mode setter after the layout and buttons have been updated.
    ''' </summary>
    Public Event IsShowPropertiesChanged()
    ''' <summary>
    ''' Raised after a moved splitter's distance has been saved. The splitter handlers return before
    ''' this when RegistryType is empty or the control is not yet initialised.
    ''' </summary>
    Public Event SplitterMoved()

    'Kontextmenüs
    Private Const cMenu_Details_IsShowOrtsDetails = 100001
    ''' <summary>
    ''' Each menu ID is used twice: as the item key string for SetMenuItemChecked and as the numeric
    ''' tag that Menu_Clicked switches on.
    ''' </summary>
    Private Const cMenu_Details_IsShowOrtsdaten = 100002
    Private Const cMenu_Details_IsShowShapeInfos = 100003

    'Registry
    Private _IsShowOrtsdatenOrDetailsCache As Boolean = False
    ''' <summary>
    ''' Every setting uses a Cache/Loaded pair. The getter reads the registry only while Loaded is
    ''' False, and every setter writes through and marks it loaded. Nothing here resets a Loaded
    ''' flag, so registry changes made elsewhere are not seen by a live instance.
    ''' </summary>
    Private _IsShowOrtsdatenOrDetailsLoaded As Boolean = False
    Private _IsShowOrtsDetailsCache As Boolean = False
    Private _IsShowOrtsDetailsLoaded As Boolean = False
    Private _IsShowOrtsdatenCache As Boolean = False
    Private _IsShowOrtsdatenLoaded As Boolean = False
    Private _IsShowShapeInfosCache As Boolean = False
    Private _IsShowShapeInfosLoaded As Boolean = False
    Private _IsShowMapCache As Boolean = False
    Private _IsShowMapLoaded As Boolean = False
    Private _IsShowGeographischeElementeCache As Boolean = False
    Private _IsShowGeographischeElementeLoaded As Boolean = False
    Private _IsShowFilesCache As Boolean = False
    Private _IsShowFilesLoaded As Boolean = False
    Private _IsShowKorrekturElementeCache As Boolean = False
    Private _IsShowKorrekturElementeLoaded As Boolean = False
    Private _IsShowFilledDetailsCache As Boolean = False
    Private _IsShowFilledDetailsLoaded As Boolean = False

    ''' <summary>
    ''' RegistryType is set to an empty string before InitializeComponent. Any code reading
    ''' RegistryName or RegistryType.Trim during designer initialisation therefore finds a string,
    ''' not Nothing.
    ''' </summary>
    Public Sub New()
        RegistryType = ""
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' True when LoadOrt found a non-zero coordinate or SetNewGeometry supplied a point.
    ''' </summary>
    Public ReadOnly Property HasPoint As Object
        Get
            Return _Point_For_Map IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' True when the place has a geometry or SetNewGeometry supplied one.
    ''' </summary>
    Public ReadOnly Property HasGeometry As Object
        Get
            Return _Geometry_For_Map IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Suffix that separates the registry settings of several instances. An empty value also
    ''' disables saving and restoring splitter positions.
    ''' </summary>
    Public Property RegistryType As String

	''' <summary>
	''' Changing the flag re-runs RefreshButtons, so edit buttons and viewer edit flags follow
	''' immediately without a full RefreshGrid.
	''' </summary>
	Public Property IsWriteProtected As Boolean
		Get
			Return _IsWriteProtected
		End Get
		Set
			_IsWriteProtected = Value
			RefreshButtons()
		End Set
	End Property

    ''' <summary>
    ''' Example: RegistryType " Karte " gives "UserControls.Gebiete_Details_Karte", while an empty
    ''' or blank RegistryType gives the base name.
    ''' </summary>
    Private ReadOnly Property RegistryName As String
        Get
            If RegistryType.Trim = "" Then
                Return cRegistryName
            Else
                Return "UserControls.Gebiete_Details_" & RegistryType.Trim
            End If
        End Get
    End Property

	''' <summary>
	''' Obeys IsShowMap only while at least one other panel is visible. When place data, files,
	''' corrections and geographic items are all hidden, the map is forced on so the control is
	''' never empty.
	''' </summary>
	Private ReadOnly Property IsShowMapIntern As Boolean
		Get
			If IsShowOrtsdatenOrDetails = True Then
				Return IsShowMap
			ElseIf IsShowFiles = True Then
				Return IsShowMap
			ElseIf IsShowKorrekturElemente = True Then
				Return IsShowMap
			ElseIf IsShowGeographischeElemente = True Then
				Return IsShowMap
			Else
				Return True
			End If
		End Get
	End Property

    ''' <summary>
    ''' Master switch for the first panel. Which content it shows is chosen by the three mutually
    ''' exclusive mode properties below.
    ''' </summary>
    Public Property IsShowOrtsdatenOrDetails As Boolean
        Get
            If _App Is Nothing Then Return False
            If _IsShowOrtsdatenOrDetailsLoaded = False Then
                ' CBool turns the stored "1" or "0" into True or False. The default "0" keeps this
                ' panel hidden until the user turns it on.
                _IsShowOrtsdatenOrDetailsCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsdatenOrDetails", "0"))
                _IsShowOrtsdatenOrDetailsLoaded = True
            End If
            Return _IsShowOrtsdatenOrDetailsCache
        End Get
        Set
            If _App Is Nothing Then Return
            ' IIf returns Object, so its result is cast back to String before being saved.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsdatenOrDetails", CType(IIf(Value, "1", "0"), String))
            _IsShowOrtsdatenOrDetailsCache = Value
            _IsShowOrtsdatenOrDetailsLoaded = True
            ' Turning the panel on fills it for the active mode. If no mode was ever chosen, all
            ' three mode keys read "0" and the shape table is loaded, which matches the
            ' "Shape-Informationen" heading that RefreshButtons sets in that case.
            If Value = True Then
                If IsShowOrtsDetails = True Then
                    RefreshOrtsDetails(ReloadDetails:=True)
                ElseIf IsShowOrtsdaten = True Then
                    RefreshOrtsdaten()
                Else
                    RefreshShapeInfos()
                End If
            End If
            RefreshDesign()
            RefreshButtons()
            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    ''' <summary>
    ''' One of three modes for the first panel. Each setter accepts only True and writes all three
    ''' registry keys, so at most one mode is stored as "1".
    ''' </summary>
    Private Property IsShowOrtsDetails As Boolean
        Get
            If _App Is Nothing Then Return False
            If _IsShowOrtsDetailsLoaded = False Then
                _IsShowOrtsDetailsCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsDetails", "0"))
                _IsShowOrtsDetailsLoaded = True
            End If
            Return _IsShowOrtsDetailsCache
        End Get
        Set
            If _App Is Nothing Then Return
            ' Assigning False is ignored; a mode is left only by selecting another one.
            If Value = False Then Return
            If Value = Me.IsShowOrtsDetails Then Return
            ' The sibling keys and caches are overwritten too, so the other two mode getters
            ' return False without another registry read.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsDetails", "1")
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsdaten", "0")
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowShapeInfos", "0")
            _IsShowOrtsDetailsCache = True
            _IsShowOrtsDetailsLoaded = True
            _IsShowOrtsdatenCache = False
            _IsShowOrtsdatenLoaded = True
            _IsShowShapeInfosCache = False
            _IsShowShapeInfosLoaded = True
            RefreshOrtsDetails(ReloadDetails:=True)
            RefreshDesign()
            RefreshButtons()
            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    ''' <summary>
    ''' Same exclusive-mode pattern as IsShowOrtsDetails, but it fills the grid through
    ''' RefreshOrtsdaten with place data, regions and GUID values.
    ''' </summary>
    Private Property IsShowOrtsdaten As Boolean
        Get
            If _App Is Nothing Then Return False
            If _IsShowOrtsdatenLoaded = False Then
                _IsShowOrtsdatenCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsdaten", "0"))
                _IsShowOrtsdatenLoaded = True
            End If
            Return _IsShowOrtsdatenCache
        End Get
        Set
            If _App Is Nothing Then Return
            If Value = False Then Return
            If Value = Me.IsShowOrtsdaten Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsDetails", "0")
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsdaten", "1")
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowShapeInfos", "0")
            _IsShowOrtsDetailsCache = False
            _IsShowOrtsDetailsLoaded = True
            _IsShowOrtsdatenCache = True
            _IsShowOrtsdatenLoaded = True
            _IsShowShapeInfosCache = False
            _IsShowShapeInfosLoaded = True
            RefreshOrtsdaten()
            RefreshDesign()
            RefreshButtons()
            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    ''' <summary>
    ''' Same exclusive-mode pattern, but it switches to the read-only DataGridViewShapeData table.
    ''' </summary>
    Private Property IsShowShapeInfos As Boolean
        Get
            If _App Is Nothing Then Return False
            If _IsShowShapeInfosLoaded = False Then
                _IsShowShapeInfosCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowShapeInfos", "0"))
                _IsShowShapeInfosLoaded = True
            End If
            Return _IsShowShapeInfosCache
        End Get
        Set
            If _App Is Nothing Then Return
            If Value = False Then Return
            If Value = Me.IsShowShapeInfos Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsDetails", "0")
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowOrtsdaten", "0")
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowShapeInfos", "1")
            _IsShowOrtsDetailsCache = False
            _IsShowOrtsDetailsLoaded = True
            _IsShowOrtsdatenCache = False
            _IsShowOrtsdatenLoaded = True
            _IsShowShapeInfosCache = True
            _IsShowShapeInfosLoaded = True
            RefreshShapeInfos()
            RefreshDesign()
            RefreshButtons()
            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    ''' <summary>
    ''' The stored setting only. Callers inside the control use IsShowMapIntern, which can override
    ''' it. Turning it on draws the map immediately.
    ''' </summary>
    Public Property IsShowMap As Boolean
        Get
            If _App Is Nothing Then Return False
            If _IsShowMapLoaded = False Then
                _IsShowMapCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowMap", "0"))
                _IsShowMapLoaded = True
            End If
            Return _IsShowMapCache
        End Get
        Set
            If _App Is Nothing Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowMap", CType(IIf(Value, "1", "0"), String))
            _IsShowMapCache = Value
            _IsShowMapLoaded = True
            ' Turning a panel off skips the refresh; RefreshDesign then collapses it and the stale
            ' content stays unseen.
            If Value = True Then
                RefreshMap()
            End If
            RefreshDesign()
            RefreshButtons()
            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

	''' <summary>
	''' Unlike place data and the map, this panel defaults to visible ("1").
	''' </summary>
	Public Property IsShowGeographischeElemente As Boolean
		Get
			If _App Is Nothing Then Return False
			If _IsShowGeographischeElementeLoaded = False Then
				_IsShowGeographischeElementeCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowGeographischeElemente", "1"))
				_IsShowGeographischeElementeLoaded = True
			End If
			Return _IsShowGeographischeElementeCache
		End Get
		Set
			If _App Is Nothing Then Return
			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowGeographischeElemente", CType(IIf(Value, "1", "0"), String))
			_IsShowGeographischeElementeCache = Value
			_IsShowGeographischeElementeLoaded = True
			If Value = True Then
				Me.RefreshGeoItems()
			End If
			RefreshDesign()
			RefreshButtons()
			RaiseEvent IsShowPropertiesChanged()
		End Set
	End Property

    ''' <summary>
    ''' Reports False whenever the files module is excluded in the admin settings, whatever is
    ''' stored. The setter still saves the user's value, so it takes effect again if the exclusion
    ''' is lifted.
    ''' </summary>
    Public Property IsShowFiles As Boolean
        Get
            If _App Is Nothing Then Return False
            If _App.Optionen.AdminSettings.ExcludeModul_BilderUndDokumente = True Then Return False
            If _IsShowFilesLoaded = False Then
                _IsShowFilesCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFiles", "1"))
                _IsShowFilesLoaded = True
            End If
            Return _IsShowFilesCache
        End Get
        Set
            If _App Is Nothing Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFiles", CType(IIf(Value, "1", "0"), String))
            _IsShowFilesCache = Value
            _IsShowFilesLoaded = True
            If Value = True Then
                RefreshFiles()
            End If
            RefreshDesign()
            RefreshButtons()
            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    Public Property IsShowKorrekturElemente As Boolean
        Get
            If _App Is Nothing Then Return False
            ' Corrections are hidden for the BiberWattStelle application type and when the
            ' correction module is excluded, whatever the stored value.
            If _App.Version.AppType = clsEnums.eAppType.BiberWattStelle Then Return False
            If _App.Optionen.AdminSettings.ExcludeModul_Korrekturliste = True Then Return False
            If _IsShowKorrekturElementeLoaded = False Then
                _IsShowKorrekturElementeCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowKorrekturElemente", "1"))
                _IsShowKorrekturElementeLoaded = True
            End If
            Return _IsShowKorrekturElementeCache
        End Get
        Set
            If _App Is Nothing Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowKorrekturElemente", CType(IIf(Value, "1", "0"), String))
            _IsShowKorrekturElementeCache = Value
            _IsShowKorrekturElementeLoaded = True
            If Value = True Then
                RefreshKorrekturElemente()
            End If
            RefreshDesign()
            RefreshButtons()
            RaiseEvent IsShowPropertiesChanged()
        End Set
    End Property

    ''' <summary>
    ''' Passed straight through to the KorrekturElemente viewer. This value is not stored under
    ''' RegistryName.
    ''' </summary>
    Public Property IsShowClosedKorrekturElemente As Boolean
        Get
            Return Me.KorrekturElemente.IsShowClosedItems
        End Get
        Set
            Me.KorrekturElemente.IsShowClosedItems = Value
        End Set
    End Property

    ''' <summary>
    ''' Compares each grid row's value with its default, both as trimmed strings. Any exception,
    ''' such as from a Nothing value, gives False. An empty grid also gives False.
    ''' </summary>
    Private ReadOnly Property HasChanges As Boolean
        Get
            Try

                Dim cProperty As NORNERIO.Standard.PropertyGridEx.CustomProperty

                For cU As Integer = 0 To PropertyGridEx.Items.Count - 1

                    cProperty = PropertyGridEx.Items.Item(cU)

                    If cProperty.Value.ToString.Trim <> cProperty.DefaultValue.ToString.Trim Then
                        Return True
                    End If

                Next

                Return False

            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing until Application or LoadOrt has provided _App, even if _Ort is already set.
    ''' </summary>
    Private ReadOnly Property Ort As clsOrt
        Get
            If _App Is Nothing Then Return Nothing
            Return _Ort
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Assigning Nothing is ignored, so the control keeps its previous context.
            If value Is Nothing Then Return
            _App = value
            ' The child viewers receive the context before InitControl runs, because they are not
            ' refreshed until a later RefreshGrid.
            GMapViewer.SetApplication(_App, cRegistryName)
            FileViewer.Application = _App
            KorrekturElemente.Application = _App
            ' Clearing the drawn geometry makes the next RefreshMap see a difference and redraw,
            ' even for an unchanged geometry.
            _Geometry_In_Map = Nothing
            InitControl()
        End Set
    End Property


    Public Property GMap_ToolBarVisible As Boolean
        Get
            Return _GMap_ToolBarVisible
        End Get
        Set(value As Boolean)
            _GMap_ToolBarVisible = value
            GMapViewer.ToolBarVisible = value
        End Set
    End Property

    Public Property GMap_StatusBarVisible As Boolean
        Get
            Return _GMap_StatusBarVisible
        End Get
        Set(value As Boolean)
            _GMap_StatusBarVisible = value
            GMapViewer.StatusBarVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Empty string when no place is loaded. CanEdit, RefreshButtons and the file and correction
    ''' actions treat that as "nothing to edit".
    ''' </summary>
    Public ReadOnly Property GUID_Ort As String
        Get
            If _Ort IsNot Nothing Then Return _Ort.GUID_Ort
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Whether RefreshOrtsDetails also lists fields beyond the visible set. The setter only stores
    ''' the value; cmdShowFilledDetails_Click triggers the reload.
    ''' </summary>
    Private Property IsShowFilledDetails As Boolean
        Get
            If _App Is Nothing Then Return False
            If _IsShowFilledDetailsLoaded = False Then
                _IsShowFilledDetailsCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFilledDetails", "0"))
                _IsShowFilledDetailsLoaded = True
            End If
            Return _IsShowFilledDetailsCache
        End Get
        Set
            If _App Is Nothing Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "IsShowFilledDetails", CType(IIf(Value, "1", "0"), String))
            _IsShowFilledDetailsCache = Value
            _IsShowFilledDetailsLoaded = True
        End Set
    End Property

    ''' <summary>
    ''' Checks run in a fixed order, and the first failing one decides the result. They are: no
    ''' place loaded, write protection, file database that cannot be edited, then the place's own
    ''' CanEdit or the user's rights. ShowMessage only controls whether that failure is explained in
    ''' a message box.
    ''' </summary>
    Private Function CanEdit(ShowMessage As Boolean) As Boolean

        Dim strMsg As String = ""

        ' With no place loaded the result is False, and no message is shown even when ShowMessage
        ' is True.
        If GUID_Ort.Trim = "" Then Return False
		If _IsWriteProtected = True Then
			If ShowMessage = True Then
				MessageBox.Show("Der aktuelle Ort ist schreibgeschützt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If
			Return False
		End If

		' Blocks editing whenever the application cannot write to its file-based database. This
		' applies independently of the user's rights.
		If _App.CanEditFileDataBase = False Then
			If ShowMessage = True Then
				MessageBox.Show("In der aktuellen dateibasierten MultiBaseCS-Datenbank können keine neuen Beobachtungen gespeichert oder importiert bzw. geändert werden." & vbNewLine & vbNewLine &
				                "Bitte nutzen Sie für Dateneingaben oder Importe die MultiBaseCS-Datenbankkomponente (Microsoft SQL Server).", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If
			Return False
		End If

		If Me.Ort Is Nothing Then
            If Not _App.User.HasRights(clsEnums.eUserRights.eEditOrt, "", "") Then
                If ShowMessage = True Then
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Return False
            End If
            Return True
        Else
            ' The place fills strMsg with its own reason, which is shown unchanged.
            If Me.Ort.CanEdit(strMsg) = False Then
                If ShowMessage = True Then
                    MessageBox.Show(strMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Return False
            End If
            Return True
        End If

    End Function

    ''' <summary>
    ''' Releases the loaded place, the column selector form and both data tables, and clears the map
    ''' state. _Bereiche is set to Nothing here, so the grid-filling methods must not be called
    ''' afterwards.
    ''' </summary>
    Public Overloads Sub Dispose()
        Me.Ort?.Dispose()
        _Ort = Nothing
        Me._ColSelection?.Dispose()
        Me._ColSelection = Nothing
        _Bereiche?.Clear()
        _Bereiche = Nothing
		_Geometry_For_Map = Nothing
		_Geometry_In_Map = Nothing
		_Point_For_Map = Nothing
        _Point_In_Map = Nothing
        If _DataTable_GeoItems IsNot Nothing Then
            _DataTable_GeoItems.Dispose()
            _DataTable_GeoItems = Nothing
        End If
        If _DataTable_ShapeInfo IsNot Nothing Then
            _DataTable_ShapeInfo.Dispose()
            _DataTable_ShapeInfo = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Gives each category a one-letter prefix in order of first use. The alphabetical order of the
    ''' resulting names therefore matches the order in which the categories were added.
    ''' </summary>
    Private Function GetPraefix(Bereich As String) As String

        ' Starts at 64 so the first category receives code 65, the letter "A". Each new category
        ' takes one more than the highest code already in use.
        Dim iMaxValue As Integer = 64

        If _Bereiche.ContainsKey(Bereich.ToLower.Trim) = False Then

            For Each str As String In _Bereiche.Keys
                If _Bereiche(str) > iMaxValue Then
                    iMaxValue = _Bereiche(str)
                End If
            Next
            iMaxValue += 1
            _Bereiche.Add(Bereich.Trim.ToLower, iMaxValue)

        End If

        ' Example after a clear: "Ortsinformationen" gives "A:  Ortsinformationen" (colon plus two
        ' spaces), and "Koordinaten" next gives "B:  Koordinaten". Lookup ignores case and
        ' surrounding spaces, but the returned text keeps the caller's spelling.
        Return CStr(Chr(_Bereiche(Bereich.ToLower.Trim))) & ":  " & Bereich

    End Function

    ''' <summary>
    ''' Points the file viewer at the current place, with the silent CanEdit result as its edit
    ''' flag, before reloading it. Without a place the viewer receives an empty parent GUID.
    ''' </summary>
    Public Sub RefreshFiles()
        If IsShowFiles = False Then Return
        FileViewer.SetGUIDParent(GUID_Ort, CanEdit(False))
        FileViewer.RefreshData()
    End Sub

    ''' <summary>
    ''' Hands over the place object itself, which may be Nothing after Clear, before the grid
    ''' reloads.
    ''' </summary>
    Public Sub RefreshKorrekturElemente()
        If IsShowKorrekturElemente = False Then Return
        KorrekturElemente.Ort = Me.Ort
        KorrekturElemente.RefreshGrid()
    End Sub

    ''' <summary>
    ''' Only stores state for a later refresh; callers must call RefreshGrid or SetNewGeometry to
    ''' update the display. Passing Nothing delegates to Clear, which does refresh.
    ''' </summary>
    Public Function LoadOrt(oOrt As clsOrt) As Boolean

        If oOrt Is Nothing Then
            Clear()
            Return True
        Else
            _Ort = oOrt
            ' The place's own application context replaces _App, so a place loaded from another
            ' context changes what all later registry and rights calls use.
            _App = oOrt.Application
			If _Ort.Geometry IsNot Nothing Then
				_Geometry_For_Map = _Ort.Geometry
			Else
				_Geometry_For_Map = Nothing
			End If

			' A place at 0,0 is treated as having no point. Example: x 11.5 and y 0 keeps the
			' point, while x 0 and y 0 leaves _Point_For_Map at Nothing.
			If _Ort.xWGS84 <> 0 OrElse _Ort.yWGS84 <> 0 Then
				_Point_For_Map = New Coordinate(_Ort.xWGS84, _Ort.yWGS84)
			Else
				_Point_For_Map = Nothing
			End If

			Return True
        End If

    End Function

    ''' <summary>
    ''' An empty GUID clears the control. Otherwise the existing place object is re-pointed or a new
    ''' one is built with the current _App, which therefore must already be set when no place was
    ''' loaded before.
    ''' </summary>
    Public Function LoadOrt(sGUID_Ort As String) As Boolean

        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sGUID_Ort) = True Then
            Clear()
            Return True
        Else
            ' Reusing the instance keeps the same object that KorrekturElemente may already hold.
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, sGUID_Ort)
            Else
                _Ort.GUID_Ort = sGUID_Ort
            End If
            Return LoadOrt(_Ort)
        End If

    End Function

	''' <summary>
	''' Redraws the map only when the requested geometry or point differs from what is drawn, then
	''' zooms to the overlays. It returns at once when the map panel is effectively hidden.
	''' </summary>
	Private Sub RefreshMap()

		Dim bRefresh As Boolean = False
		Dim strCurrentGeom As String = ""
		Dim strNewGeom As String = ""
        Dim dX_Old As Double = 0
        Dim dY_Old As Double = 0
        Dim dX_New As Double = 0
        Dim dY_New As Double = 0
		Dim strCurrentPoint As String = ""
		Dim strNewPoint As String = ""

		' While the panel is hidden nothing is drawn and the drawn state is not updated, so the
		' next visible refresh still compares against the last drawn content.
		If Me.IsShowMapIntern = False Then Return

		' With neither a geometry nor a point, the map is emptied and the drawn state reset, but
		' MapRefreshed is not raised.
		If _Geometry_For_Map Is Nothing AndAlso _Point_For_Map Is Nothing Then

			With Me.GMapViewer
				.ClearOverlays()
				.ClearFundpunkt()
				.RefreshMap(True)
			End With

			_Geometry_In_Map = Nothing
			_Point_In_Map = Nothing

		Else

			' Geometries are compared by upper-cased WKT text. A missing geometry counts as an
			' empty string, so adding or removing one always triggers a redraw.
			If _Geometry_In_Map IsNot Nothing Then strCurrentGeom = _Geometry_In_Map.AsText.Trim.ToUpper
			If _Geometry_For_Map IsNot Nothing Then strNewGeom = _Geometry_For_Map.AsText.Trim.ToUpper
			If strCurrentGeom <> strNewGeom Then bRefresh = True

			If _Point_In_Map IsNot Nothing Then
				dX_Old = _Point_In_Map.X
				dY_Old = _Point_In_Map.Y
			End If
			If _Point_For_Map IsNot Nothing Then
				dX_New = _Point_For_Map.X
				dY_New = _Point_For_Map.Y
			End If

			' A missing point counts as 0,0 here. Example: moving from a drawn point (11.5, 48.1)
			' to the same requested point leaves bRefresh False and nothing is redrawn.
			If dX_Old <> dX_New Then bRefresh = True
			If dY_Old <> dY_New Then bRefresh = True

            If bRefresh = False Then Return

            'Overlays, Fundpunkte, Ort und Objekte aktualisieren
			With GMapViewer
				.ClearOverlays()
				.ClearFundpunkt()

				' Both texts are WKT. The point text is built by hand with commas replaced by
				' dots, so culture-specific decimal separators still compare equal to the
				' geometry's invariant WKT, for example "POINT (11.5 48.1)".
				If _Geometry_For_Map IsNot Nothing Then strNewPoint = _Geometry_For_Map.ToText
                If _Point_For_Map IsNot Nothing Then strCurrentPoint = "POINT (" & _Point_For_Map.X.ToString.Replace(",", ".") & " " & _Point_For_Map.Y.ToString.Replace(",", ".") & ")"

                ' A geometry that is only the same point as the observation is not drawn a second
                ' time. In that case only the observation marker is added and the drawn geometry
                ' stays Nothing.
                If _Geometry_For_Map IsNot Nothing AndAlso strNewPoint.Trim <> strCurrentPoint.Trim Then
                    ' The geometry is handed over as WGS84 (EPSG 4326), matching how LoadOrt and
                    ' SetNewGeometry supply it.
                    .AddGeometrie("Geometrie", _Geometry_For_Map, 4326)
                    _Geometry_In_Map = _Geometry_For_Map
                Else
                    _Geometry_In_Map = Nothing
                End If

                If _Point_For_Map IsNot Nothing Then
                    .AddBeobachtung(_Point_For_Map.X, _Point_For_Map.Y)
                    _Point_In_Map = _Point_For_Map
                Else
                    _Point_In_Map = Nothing
                End If

                ' Zooming happens after both overlays are added, so the view covers the geometry
                ' and the point together.
                .ZoomToGeometries()
                .RefreshMap(True)
            End With

            RaiseEvent MapRefreshed()

        End If

	End Sub

    ''' <summary>
    ''' Drops the place and both map inputs, then runs a full refresh. Every panel method returns
    ''' early on a missing place, so the panels end up empty and the map is cleared.
    ''' </summary>
    Public Sub Clear()

        _Ort = Nothing
        _Geometry_For_Map = Nothing
        _Point_For_Map = Nothing

        RefreshGrid(ReloadDetails:=True)

    End Sub

    ''' <summary>
    ''' Collapse rules imply a nesting in which each Panel2 holds the next splitter. Splitter1 holds
    ''' place data and the rest, Splitter2 the geographic items and the rest, Splitter3 the
    ''' corrections and the rest, and Splitter4 the files and the map.
    ''' </summary>
    Public Sub RefreshDesign()

        ' The map decision uses IsShowMapIntern, so the map stays open whenever all other panels
        ' are hidden.
        Splitter4.Panel2Collapsed = (IsShowMapIntern = False)
        Splitter4.Panel1Collapsed = (IsShowFiles = False)
        Splitter3.Panel2Collapsed = ((IsShowMapIntern = False AndAlso IsShowFiles = False))
        Splitter3.Panel1Collapsed = (IsShowKorrekturElemente = False)
        Splitter2.Panel2Collapsed = ((IsShowMapIntern = False AndAlso IsShowFiles = False AndAlso IsShowKorrekturElemente = False))
        Splitter2.Panel1Collapsed = (IsShowGeographischeElemente = False)
        ' Splitter1's second half closes only when all four later panels are hidden. Example: only
        ' files shown leaves Splitter1, 2 and 3 each with Panel2 open down to Splitter4.Panel1.
        Splitter1.Panel2Collapsed = ((IsShowMapIntern = False AndAlso IsShowFiles = False AndAlso IsShowKorrekturElemente = False AndAlso IsShowGeographischeElemente = False))
        Splitter1.Panel1Collapsed = (IsShowOrtsdatenOrDetails = False)

        ' Stored positions are reapplied after every layout change, because collapsing panels can
        ' change the splitter distances.
        RefreshSplitterDistance()

    End Sub

    Private Sub RefreshSplitterDistance()

		'Splitter
		If RegistryType.Trim = "" Then Return

		' Defaults are 100, 200, 100 and 100 pixels when nothing is stored. This runs only with a
		' non-empty RegistryType, and assumes _App is set.
		With _App.NetObjects.Registry
			Splitter4.SplitterDistance = CInt(.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "Splitter4", 100))
			Splitter3.SplitterDistance = CInt(.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "Splitter3", 200))
			Splitter2.SplitterDistance = CInt(.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "Splitter2", 100))
			Splitter1.SplitterDistance = CInt(.Get34uFormSetting(_App.Version.AppTitle, RegistryName, "Splitter1", 100))
		End With

    End Sub

    ''' <summary>
    ''' Fills the property grid with the place's additional detail fields, grouped by category with
    ''' categories in alphabetical order. Each row stores its field ID for EditDetails.
    ''' </summary>
    Private Sub RefreshOrtsDetails(ReloadDetails As Boolean)

        Dim lDetails As List(Of Integer)
        Dim slCat As New SortedList(Of String, String)
        Dim strWert As String, strKategorie As String
        Dim strBereich As String
        Dim iIndex As Integer
        Dim iID As Integer

        'Datenquelle
        DataGridViewShapeData.Visible = False
        PropertyGridEx.Visible = True

        'Grid initialisieren
        PropertyGridEx.Items.Clear()
		' Grid font and emptying happen before the place check, so a missing place leaves a
		' cleared grid in the current font.
		PropertyGridEx.Font = _App.Optionen.ViewSettings.ListFont

        ' Returns before the ShowCustomProperties and Refresh calls at the end of this method, so
        ' the cleared grid is not redrawn here.
        If Ort Is Nothing Then Return

        'Details erneut laden
        If ReloadDetails = True Then Ort.ResetDetails()

        'Grid füllen
        _Bereiche.Clear()
        ' Field IDs to show, in the place's own order, which is kept within each category.
        lDetails = Ort.Details.VisibleFields

        If IsShowFilledDetails = True Then
            ' With IsShowFilledDetails on, the place adds further field IDs to the same list
            ' before the grid is built.
            Ort.Details.AddDatasetFieldsToLists(lDetails)
        End If

        ' First pass: collects each distinct category once, keyed by lower-cased name in a
        ' SortedList, so categories come out sorted case-insensitively with their original
        ' spelling kept.
        For Each iID In lDetails
            strBereich = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GeometrieZusatzinfoKategorie, CStr(iID), clsEnums.eSprache.German)
            If slCat.ContainsKey(strBereich.Trim.ToLower) = False Then
                slCat.Add(strBereich.Trim.ToLower, strBereich)
            End If
        Next

        'Geordnet hinzufügen
        For Each strCatKey As String In slCat.Keys
            ' Second pass: for each sorted category, adds its fields in list order. Example:
            ' fields 5 (Wald), 7 (Boden), 9 (Wald) produce "A:  Boden" with 7, then "B:  Wald"
            ' with 5 and 9.
            For Each iID In lDetails
                strBereich = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GeometrieZusatzinfoKategorie, CStr(iID), clsEnums.eSprache.German)
                If strBereich.Trim.ToLower = strCatKey.Trim.ToLower Then

                    strKategorie = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GeometrieZusatzinfo, CStr(iID), clsEnums.eSprache.German)
                    strWert = Ort.Details.GetWertText(iID)

                    ' Categories reach GetPraefix in sorted order here, so the letters follow that
                    ' order.
                    iIndex = PropertyGridEx.Items.Add(strKategorie, strWert, True, GetPraefix(strBereich), "", True)
                    ' The field ID is kept as the row description. EditDetails parses it back to
                    ' open the editor on the selected field.
                    PropertyGridEx.Items(iIndex).Description = CStr(iID)

                End If
            Next
        Next

        'Gruppierung
        PropertyGridEx.ShowCustomProperties = True
        PropertyGridEx.Refresh()

    End Sub

    ''' <summary>
    ''' Shows the place's attribute table in the read-only DataGridViewShapeData table instead of
    ''' the property grid.
    ''' </summary>
    Private Sub RefreshShapeInfos()

        'Datenquelle
        DataGridViewShapeData.Visible = True
        PropertyGridEx.Visible = False

        'Grid initialisieren
        DataGridViewShapeData.DataSource = Nothing
        ' The data source is cleared before the place check, so without a place the table shows
        ' nothing.
        If Ort Is Nothing Then Return

        'Grid füllen
        If _DataTable_ShapeInfo IsNot Nothing Then
            _DataTable_ShapeInfo.Dispose()
            _DataTable_ShapeInfo = Nothing
        End If
        ' Takes the first table of the place's shape data and disposes the previously shown table
        ' first.
        _DataTable_ShapeInfo = Ort.ShapeData.Tables(0)
        If _DataTable_ShapeInfo Is Nothing Then Return

        'Erstaufruf initialisieren
        If DataGridViewShapeData.DataSource Is Nothing Then
            ' DataSource was set to Nothing above, so this formatting block runs on every call,
            ' not only on the first.
            With DataGridViewShapeData
                .ColumnHeadersVisible = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToOrderColumns = False
                .AllowUserToResizeColumns = True
                .AllowUserToResizeRows = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .RowHeadersVisible = False
                .ScrollBars = ScrollBars.Vertical
                .GridColor = Color.FromArgb(215, 239, 255)
                .ReadOnly = True
                .Enabled = True
                .TabStop = False
            End With
        End If

        'Füllen
        With DataGridViewShapeData
            .DataSource = _DataTable_ShapeInfo
            ' Weights 40 and 60 split the width between the first two columns, so the table is
            ' expected to have at least two columns; key and type columns are then hidden by name.
            .Columns(0).FillWeight = 40
            .Columns(1).FillWeight = 60
            If .Columns.Contains("GUID_GeometrieShapeData") Then
                .Columns("GUID_GeometrieShapeData").Visible = False
            End If
            If .Columns.Contains("GUID_Ort") Then
                .Columns("GUID_Ort").Visible = False
            End If
            If .Columns.Contains("FieldType") Then
                .Columns("FieldType").Visible = False
            End If
            .ClearSelection()
        End With

        'Initialisieren
        NORNERIO.Standard.Controls.clsFunctions.SetDataGridViewFont(DataGridViewShapeData, Application.Optionen.ViewSettings.ListItemSize, Application.Optionen.ViewSettings.ListItemFont)

        'Refresh
        DataGridViewShapeData.Refresh()

    End Sub

    ''' <summary>
    ''' Builds the place-data view from standard data, region assignments, optional ring counts and
    ''' GUID values, each group under its own lettered category.
    ''' </summary>
    Private Sub RefreshOrtsdaten()

        'Datenquelle
        DataGridViewShapeData.Visible = False
        PropertyGridEx.Visible = True

        'Grid initialisieren
        PropertyGridEx.Items.Clear()
        If Ort Is Nothing Then Return

        'Daten einfügen
        AddStandardDataToGrid()
        ' AddStandardDataToGrid, called just before, clears _Bereiche. This call order makes
        ' standard data take the first letters and later groups follow in order.
        AddRegionenToGrid()
        ' A place can be both a BatBase and a BirdBase place, in which case both count groups are
        ' added.
        If Ort.IsBatBaseOrt = True Then AddBatBaseDetailsToGrid()
        If Ort.IsBirdBaseOrt = True Then AddBirdBaseDetailsToGrid()
        AddGUIDWerteToGrid()

        'Gruppierung
        PropertyGridEx.ShowCustomProperties = True
        PropertyGridEx.Refresh()

	End Sub

	''' <summary>
	''' Lists the geographic items at the displayed point in GridViewData, sorted by ID_Sort.
	''' </summary>
	Private Sub RefreshGeoItems()

		GridViewData.DataSource = Nothing

		If _DataTable_GeoItems IsNot Nothing Then
			_DataTable_GeoItems.Dispose()
			_DataTable_GeoItems = Nothing
		End If

		' A point from SetNewGeometry or LoadOrt wins; otherwise the place's stored WGS84
		' coordinates are used, even when they are 0,0.
		If _Point_For_Map IsNot Nothing Then
			_DataTable_GeoItems = _App.GetGeographicItemsTable(_Point_For_Map.X, _Point_For_Map.Y)
		ElseIf Ort IsNot Nothing Then
			_DataTable_GeoItems = _App.GetGeographicItemsTable(Ort.xWGS84, Ort.yWGS84)
		End If

		' Neither a point nor a place leaves the old table disposed and the grid without a source.
		If _DataTable_GeoItems Is Nothing Then Return

		' Because DataSource was cleared at the top, the formatting block runs on every call.
		If GridViewData.DataSource Is Nothing Then
			With GridViewData
				.ColumnHeadersVisible = False
				.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
				.AllowUserToAddRows = False
				.AllowUserToDeleteRows = False
				.AllowUserToOrderColumns = False
				.AllowUserToResizeColumns = True
				.AllowUserToResizeRows = False
				.SelectionMode = DataGridViewSelectionMode.FullRowSelect
				.RowHeadersVisible = False
				.ScrollBars = ScrollBars.Vertical
				.GridColor = Color.FromArgb(215, 239, 255)
				.ReadOnly = True
				.Enabled = True
				.TabStop = False
			End With
		End If

		With GridViewData

			.DataSource = _DataTable_GeoItems

			'Sortierung per ID_Sort
			If .Columns.Contains("ID_Sort") = True Then
				.Columns("ID_Sort").Visible = False
				' Sorts by the hidden ID_Sort column, so the displayed order does not depend on
				' the order in which rows were returned.
				.Sort(.Columns("ID_Sort"), System.ComponentModel.ListSortDirection.Ascending)
			End If
			If .Columns.Contains("ID_Group") = True Then
				.Columns("ID_Group").Visible = False
			End If

			' The first two columns share the width 40 to 60, which needs at least two columns.
			.Columns(0).FillWeight = 40
			.Columns(1).FillWeight = 60
			.ClearSelection()

		End With

		NORNERIO.Standard.Controls.clsFunctions.SetDataGridViewFont(GridViewData, Application.Optionen.ViewSettings.ListItemSize, Application.Optionen.ViewSettings.ListItemFont)
		GridViewData.Refresh()

	End Sub

	''' <summary>
	''' Refreshes each visible panel, then the layout and buttons, with the wait cursor shown
	''' throughout. ReloadDetails only affects the details mode, where it re-reads the place's
	''' detail values.
	''' </summary>
	Public Sub RefreshGrid(ReloadDetails As Boolean)

		Dim bIsShowOrtsdatenOrDetails As Boolean

		Me.UseWaitCursor = True
		Me.Cursor = Cursors.WaitCursor

		' Read once, so all three mode checks below use the same master switch value.
		bIsShowOrtsdatenOrDetails = IsShowOrtsdatenOrDetails

		' Only the stored mode runs. The mode setters keep at most one of them True, so at most
		' one of these three fills the first panel.
		If bIsShowOrtsdatenOrDetails = True AndAlso IsShowOrtsDetails = True Then RefreshOrtsDetails(ReloadDetails)
		If bIsShowOrtsdatenOrDetails = True AndAlso IsShowOrtsdaten = True Then RefreshOrtsdaten()
		If bIsShowOrtsdatenOrDetails = True AndAlso IsShowShapeInfos = True Then RefreshShapeInfos()
		If IsShowKorrekturElemente = True Then RefreshKorrekturElemente()
		If IsShowGeographischeElemente = True Then RefreshGeoItems()
		If IsShowFiles = True Then RefreshFiles()
		' Uses IsShowMapIntern, so the map is refreshed even when IsShowMap is off but every other
		' panel is hidden.
		If IsShowMapIntern = True Then RefreshMap()
		RefreshDesign()
		RefreshButtons()

		Me.UseWaitCursor = False
		Me.Cursor = Cursors.Default

	End Sub

    ''' <summary>
    ''' Adds the place's region assignments, one row per region under its region type. Valid
    ''' assignments come first, and the others follow with " (alt)" appended to the type name. The
    ''' first assigned central office (Zentrale) comes last.
    ''' </summary>
    Private Sub AddRegionenToGrid()

        Dim slRegionen As New Dictionary(Of String, List(Of String))
        Dim hsValide As New HashSet(Of String)
        Dim hsAdded As New HashSet(Of String)
        Dim oDaten As clsRegionMappingDaten
        Dim strRegion As String, strRegionType As String
        Dim strRegionType_All As String
        Dim slRegionenForType As List(Of String)
        Dim strText As String
        Dim sbDates As New Text.StringBuilder
        Dim strGUID_Zentrale As String = ""
        Dim bHasStartDate As Boolean = False
        Dim bHasEndDate As Boolean = False
        Dim strPraefix As String
        Dim strGUI As String

        'Regionen
        '***********

        For cU As Integer = 0 To Ort.Mapping_Regionen_Count - 1

            oDaten = Ort.Mapping_Regionen_Item(cU)

            'Zentrale
            '**********

            If strGUID_Zentrale.Trim = "" Then
                ' Only the first mapping entry with a non-empty Zentrale GUID sets the name; later
                ' entries never overwrite it.
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(oDaten.GUID_Zentrale) = False Then
                    strGUID_Zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(oDaten.GUID_Zentrale).Zentrale
                End If
            End If

            'Regionen gruppieren
            '*******************

            strRegion = oDaten.Region.Trim
            strRegionType = oDaten.Regiontyp.Trim

            ' Entries with an empty region or region type are skipped entirely, including for
            ' validity and the Zentrale row after this point.
            If strRegion = "" Then Continue For
            If strRegionType = "" Then Continue For

            strRegionType_All = strRegionType
            ' The list for a region type is taken out of the dictionary here and added back
            ' further down, so each type key keeps exactly one list.
            If slRegionen.ContainsKey(strRegionType_All) = True Then
                slRegionenForType = slRegionen(strRegionType_All)
                slRegionen.Remove(strRegionType_All)
            Else
                slRegionenForType = New List(Of String)
            End If

            'Text
            bHasStartDate = False
            bHasEndDate = False
            sbDates.Clear()

            ' Only dates after 1 January 1900 are shown; earlier or missing dates are left out of
            ' the text.
            If oDaten.Datum_Start.HasValue = True Then
                If oDaten.Datum_Start.Value > New Date(1900, 1, 1) Then
                    bHasStartDate = True
                End If
            End If
            If oDaten.Datum_Ende.HasValue = True Then
                If oDaten.Datum_Ende.Value > New Date(1900, 1, 1) Then
                    bHasEndDate = True
                End If
            End If

            If oDaten.Kuerzel.Trim <> "" Then
                If sbDates.Length > 0 Then
                    sbDates.Append(", ")
                End If
                sbDates.Append(oDaten.Kuerzel.Trim)
            End If
            If bHasStartDate = True OrElse bHasEndDate = True Then
                If sbDates.Length > 0 Then
                    sbDates.Append(", ")
                End If
            End If
            If bHasStartDate = True Then
                sbDates.Append(oDaten.Datum_Start.Value.ToString("dd.MM.yyyy"))
            End If
            If bHasEndDate = True Then
                sbDates.Append("-" & oDaten.Datum_Ende.Value.ToString("dd.MM.yyyy"))
            End If

            ' Example: region "Bayern", code "BY", start 01.01.2001, no end gives "Bayern (BY,
            ' 01.01.2001)". An end date alone gives "Bayern (BY, -31.12.2010)", and no code or
            ' dates gives plain "Bayern".
            If sbDates.Length > 0 Then
                strText = strRegion & " (" & sbDates.ToString.Trim & ")"
            Else
                strText = strRegion
            End If

            'Hinzufügen
            If slRegionenForType.Contains(strRegion) = False Then
                slRegionenForType.Add(strText)
            End If

            If slRegionenForType.Count > 0 Then
                slRegionen.Add(strRegionType_All, slRegionenForType)
            End If

            'if valid add to collection
            If oDaten.IsValid = True Then
                ' Validity is keyed by "type:text" so the two output passes below can tell valid
                ' rows from the rest.
                strGUI = strRegionType & ":" & strText
                hsValide.Add(strGUI)
            End If

        Next

        'Raumbezüge hinzufügen
        '*********************

        strPraefix = GetPraefix("Räumliche Einheiten")

        'valid entries first
        For Each strRegionType In slRegionen.Keys
            ' First pass: only valid "type:text" combinations, each added once thanks to hsAdded.
            For Each strText In slRegionen(strRegionType)
                If hsAdded.Contains(strRegionType & ":" & strText) = False Then
                    If hsValide.Contains(strRegionType & ":" & strText) = True Then

                        PropertyGridEx.Items.Add(strRegionType, strText, True, strPraefix, "", True)
                        hsAdded.Add(strRegionType & ":" & strText)

                    End If
                End If
            Next
        Next

        'remainder with no-valid sort (add suffix " (alt)")
        For Each strRegionType In slRegionen.Keys
            ' Second pass: everything not yet added and not valid, labelled with " (alt)" after
            ' the region type.
            For Each strText In slRegionen(strRegionType)
                If hsAdded.Contains(strRegionType & ":" & strText) = False Then
                    If hsValide.Contains(strRegionType & ":" & strText) = False Then

                        PropertyGridEx.Items.Add(strRegionType & " (alt)", strText, True, strPraefix, "", True)
                        hsAdded.Add(strRegionType & ":" & strText)

                    End If
                End If
            Next
        Next

        'Zentrale
        '********

        If strGUID_Zentrale.Trim <> "" Then

            ' The Zentrale row shares the regions' category and appears after all region rows.
            PropertyGridEx.Items.Add("Zentrale", strGUID_Zentrale, True, strPraefix, "", True)

        End If

    End Sub

    ''' <summary>
    ''' Adds the place's GUID, and for most places also its parent GUID, under a "GUID-Werte"
    ''' category. The comparison ignores case and surrounding spaces on both sides.
    ''' </summary>
    Private Sub AddGUIDWerteToGrid()

        Dim bolShowOrtsGUIDs As Boolean
        Dim strPraefix As String
        Dim strGUID_Compare As String

        strPraefix = GetPraefix("GUID-Werte")
        strGUID_Compare = Ort.GUID_Ort.Trim.ToLower

        'Orte und Gebiete / Orte ohne Zuordnung: nur GUID_Ort anzeigen
        bolShowOrtsGUIDs = (strGUID_Compare = "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}".Trim.ToLower) OrElse (strGUID_Compare = "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}".Trim.ToLower)
        ' For the first two fixed GUIDs, the same ones AddStandardDataToGrid labels "Orte und
        ' Gebiete" and "Orte ohne Zuordnung", only the place GUID is listed.
        If bolShowOrtsGUIDs = True Then
            PropertyGridEx.Items.Add("GUID_Ort", Ort.GUID_Ort, True, strPraefix, "", True)
            Exit Sub
        End If

        'Private Orte, Probestellen ohne Zuordnung und Gewässer: GUID_Ort und GUID_Parent anzeigen
        bolShowOrtsGUIDs = (strGUID_Compare = "{83F70756-78E4-478B-BCB7-15B37E126527}".Trim.ToLower OrElse strGUID_Compare = "{279CA18A-72CD-42F2-9169-01E9916811BB}".Trim.ToLower) OrElse (strGUID_Compare = "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}".Trim.ToLower)
        ' The next three fixed GUIDs, and every other place below, list both the place GUID and
        ' the parent GUID.
        If bolShowOrtsGUIDs = True Then
            PropertyGridEx.Items.Add("GUID_Ort", Ort.GUID_Ort, True, strPraefix, "", True)
            PropertyGridEx.Items.Add("GUID_Parent", Ort.GUID_Parent, True, strPraefix, "", True)
            Exit Sub
        End If

        PropertyGridEx.Items.Add("GUID_Ort", Ort.GUID_Ort, True, strPraefix, "", True)
        PropertyGridEx.Items.Add("GUID_Parent", Ort.GUID_Parent, True, strPraefix, "", True)

    End Sub

    ''' <summary>
    ''' Adds the standard place rows. For the five fixed GUIDs handled first only a fixed name is
    ''' shown. Any other place gets name, path, attributes, status, folder, map-grid (MTB) cell,
    ''' coordinates, geometry measures and further lookups, each under its own lettered category.
    ''' </summary>
    Private Sub AddStandardDataToGrid()

        Dim strWert As String = Nothing
        Dim PointWGS84 As Coordinate
        Dim strPraefix_OrtDetails As String = Nothing
        Dim strPraefix_Coordinates As String = Nothing
        Dim dFlaeche_m2 As Double
        Dim dLaenge_m As Double
        Dim strPraefix_Geometrie As String = Nothing
        Dim strPraefix_Bemerkung As String = Nothing
        Dim cs As NORNERIO.Standard.GIS.clsCoordinateSystem = Nothing

        'Daten
        '*****

        If Ort Is Nothing Then Exit Sub

        ' Clearing here makes "Ortsinformationen" category A for every place, and RefreshOrtsdaten
        ' relies on this.
        _Bereiche.Clear()

        ' Both sides are lower-cased and trimmed, so the fixed GUIDs match regardless of case.
        Select Case Ort.GUID_Ort.Trim.ToLower

			Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}".Trim.ToLower

                PropertyGridEx.Items.Add("Ortsbezeichnung", "Orte und Gebiete", True, GetPraefix("Ortsinformationen"), "", True)

            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}".Trim.ToLower

                PropertyGridEx.Items.Add("Ortsbezeichnung", "Orte ohne Zuordnung", True, GetPraefix("Ortsinformationen"), "", True)

            Case "{83F70756-78E4-478B-BCB7-15B37E126527}".Trim.ToLower

                PropertyGridEx.Items.Add("Ortsbezeichnung", "Private Orte", True, GetPraefix("Ortsinformationen"), "", True) 'Privat

            Case "{279CA18A-72CD-42F2-9169-01E9916811BB}".Trim.ToLower

                PropertyGridEx.Items.Add("Ortsbezeichnung", "- Probestellen ohne Zuordnung -", True, GetPraefix("Ortsinformationen"), "", True) 'Probestellen ohne Zuordnung

            Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}".Trim.ToLower

                PropertyGridEx.Items.Add("Ortsbezeichnung", "Gewässer", True, GetPraefix("Ortsinformationen"), "", True) 'Gewässer

            ' Regular places: optional text rows are added only when non-empty, while name, path,
            ' status and folder rows are always added.
            Case Else

                'Ortsinformationen
                '*****************
                strPraefix_OrtDetails = GetPraefix("Ortsinformationen")

                'Bezeichnung
                PropertyGridEx.Items.Add("Ortsbezeichnung", Ort.Ortsbezeichnung, True, strPraefix_OrtDetails, "", True)
                PropertyGridEx.Items.Add("Pfad", Ort.Parents_Path, True, strPraefix_OrtDetails, "", True)

                'Synonyme
                strWert = Ort.Synonyme
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Synonyme", strWert, True, strPraefix_OrtDetails, "", True)

                'Nummer
                strWert = Ort.Nummer
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Nummer", strWert, True, strPraefix_OrtDetails, "", True)

                'Region
                strWert = Ort.Region
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Region", strWert, True, strPraefix_OrtDetails, "", True)

                'Biotop
                strWert = Ort.Biotop
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Biotop", strWert, True, strPraefix_OrtDetails, "", True)

                'Ortstypen
                strWert = Ort.Mapping_Ortstypen_Text
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Ortstypen", strWert, True, strPraefix_OrtDetails, "", True)

                'Höhe
                If Ort.Hoehe.HasValue = True Then PropertyGridEx.Items.Add("Hoehe", Ort.Hoehe.Value, True, strPraefix_OrtDetails, "", True)

                'Verwendung
                Select Case Ort.ID_Verwendung
                    ' ID_Verwendung values -3, -2 and -1 choose the three labelled variants; every
                    ' other value, including 0 or positive, is shown as a plain observation site.
                    Case -3
                        PropertyGridEx.Items.Add("Status", "Beobachtungsort (ausgeblendet)", True, strPraefix_OrtDetails, "", True)
                    Case -2
                        PropertyGridEx.Items.Add("Status", "Gliederungsebene (ausgeblendet)", True, strPraefix_OrtDetails, "", True)
                    Case -1
                        PropertyGridEx.Items.Add("Status", "Gliederungsebene", True, strPraefix_OrtDetails, "", True)
                    Case Else
                        PropertyGridEx.Items.Add("Status", "Beobachtungsort", True, strPraefix_OrtDetails, "", True)
                End Select

                'Ordner
                strWert = ""
                ' Folder is the ParentData entry at index Parents - 1, and it stays empty when the
                ' place has no parents.
                If Ort.Parents > 0 Then strWert = Ort.ParentData(Ort.Parents - 1).Ortsbezeichnung
                PropertyGridEx.Items.Add("Ordner", strWert, True, strPraefix_OrtDetails, "", True)

                'MTB/Quadrant
                If Ort.xWGS84 <> 0 OrElse Ort.yWGS84 <> 0 Then
                    ' MTB and quadrant are listed only when the place has a non-zero coordinate
                    ' and an MTB value.
                    If Ort.MTB IsNot Nothing Then
                        PropertyGridEx.Items.Add("MTB", Ort.MTB, True, strPraefix_OrtDetails, "", True)
                        PropertyGridEx.Items.Add("Quadrant", Ort.MTBQ_Text, True, strPraefix_OrtDetails, "", True)
                    End If
                End If

                'Koordinaten
                'Nötig: App.Optionen.ViewSettings.EPSG
                '************************************
                strPraefix_Coordinates = GetPraefix("Koordinaten")

                ' Same 0,0 rule as LoadOrt: a place at exactly 0,0 shows "keine Koordinaten
                ' vorhanden".
                If Ort.xWGS84 <> 0 OrElse Ort.yWGS84 <> 0 Then

                    ' cs is Nothing until GetCoordinate fills it. The line start and end output
                    ' further down also reads cs and fills it there when this branch did not run.
                    PointWGS84 = Ort.Fundpunkt.GetCoordinate(Application.Optionen.ViewSettings.EPSG, cs)
                    ' Systems with decimals list Y before X, each rounded to five places and
                    ' followed by a degree text; for example 48.1234567 becomes "48.12346 (…)".
                    ' Other systems list X before Y rounded to whole units.
                    If cs.HasDecimals = True Then
                        strWert = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(PointWGS84.Y, True)
                        PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelY(cs.EPSG), CStr(Math.Round(PointWGS84.Y, 5)) & " (" & strWert & ")", True, strPraefix_Coordinates, "", True)
                        strWert = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(PointWGS84.X, False)
                        PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelX(cs.EPSG), CStr(Math.Round(PointWGS84.X, 5)) & " (" & strWert & ")", True, strPraefix_Coordinates, "", True)
                    Else
                        PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelX(cs.EPSG), Math.Round(PointWGS84.X, 0), True, strPraefix_Coordinates, "", True)
                        PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelY(cs.EPSG), Math.Round(PointWGS84.Y, 0), True, strPraefix_Coordinates, "", True)
                    End If
                    ' The reference system row names the coordinate system used for the values
                    ' above.
                    PropertyGridEx.Items.Add("Referenzsystem", cs.Name, True, strPraefix_Coordinates, "", True)

                Else
                    PropertyGridEx.Items.Add("Koordinaten", "keine Koordinaten vorhanden", True, strPraefix_Coordinates, "", True)
                End If

                'Geometrie
                '***********
                strPraefix_Geometrie = GetPraefix("Geometrie")
                ' The geometry type row appears only when the place provides a type text, whether
                ' or not a geometry object is present.
                strWert = Ort.Geometrietyp_Text
                If strWert.Trim <> "" Then
                    PropertyGridEx.Items.Add("Geometrietyp", Ort.Geometrietyp_Text, True, strPraefix_Geometrie, "", True)
                End If

                If Ort.Geometry IsNot Nothing Then

                    ' Points add no measures. Polygons get perimeter, area and counts. Lines get
                    ' length, counts and their first and last vertex.
                    Select Case Ort.Geometry.OgcGeometryType

                        Case NetTopologySuite.Geometries.OgcGeometryType.Point

                            'keine Angaben

                        Case NetTopologySuite.Geometries.OgcGeometryType.Polygon, NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon

                            ' Area and length are computed from the WGS84 geometry (EPSG 4326) and
                            ' returned in square metres and metres.
                            _App.NetObjects.GISFunctions.GetAreaAndLength(Ort.Geometry, 4326, dFlaeche_m2, dLaenge_m)
                            ' Three length formats: over 100 km in kilometres with thousands
                            ' separators, over 1 km with two decimals (2500 m gives 2.50 km),
                            ' otherwise whole metres (850.4 m gives 850 m). Decimal separators
                            ' follow the current culture.
                            If dLaenge_m > 100000 Then
                                PropertyGridEx.Items.Add("Umfang", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(dLaenge_m / 1000) & " km", True, strPraefix_Geometrie, "", True)
                            ElseIf dLaenge_m > 1000 Then
                                PropertyGridEx.Items.Add("Umfang", (dLaenge_m / 1000).ToString("0.00") & " km", True, strPraefix_Geometrie, "", True)
                            Else
                                PropertyGridEx.Items.Add("Umfang", dLaenge_m.ToString("0") & " m", True, strPraefix_Geometrie, "", True)
                            End If

                            ' Area over 1,000,000 m² is shown in km², over 10,000 m² in hectares
                            ' with two decimals (25,000 m² gives 2.50 ha), otherwise in m² with
                            ' two decimals.
                            If dFlaeche_m2 > 1000000 Then
                                PropertyGridEx.Items.Add("Fläche", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(dFlaeche_m2 / 1000000) & " km²", True, strPraefix_Geometrie, "", True)
                            ElseIf dFlaeche_m2 > 10000 Then
                                PropertyGridEx.Items.Add("Fläche", (dFlaeche_m2 / 10000).ToString("0.00") & " ha", True, strPraefix_Geometrie, "", True)
                            Else
                                PropertyGridEx.Items.Add("Fläche", dFlaeche_m2.ToString("0.00") & " m²", True, strPraefix_Geometrie, "", True)
                            End If

                            ' NumGeometries counts the parts of a multi-geometry, and NumPoints
                            ' counts all vertices across the parts.
                            PropertyGridEx.Items.Add("Anzahl Geometrien", Ort.Geometry.NumGeometries, True, strPraefix_Geometrie, "", True)
                            PropertyGridEx.Items.Add("Anzahl Stützpunkte", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Ort.Geometry.NumPoints), True, strPraefix_Geometrie, "", True)

                        Case NetTopologySuite.Geometries.OgcGeometryType.LineString, NetTopologySuite.Geometries.OgcGeometryType.MultiLineString

                            ' Lines use the same length thresholds as the polygon perimeter above;
                            ' the area result is not shown.
                            _App.NetObjects.GISFunctions.GetAreaAndLength(Ort.Geometry, 4326, dFlaeche_m2, dLaenge_m)
                            If dLaenge_m > 100000 Then
                                PropertyGridEx.Items.Add("Länge", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(dLaenge_m / 1000) & " km", True, strPraefix_Geometrie, "", True)
                            ElseIf dLaenge_m > 1000 Then
                                PropertyGridEx.Items.Add("Länge", (dLaenge_m / 1000).ToString("0.00") & " km", True, strPraefix_Geometrie, "", True)
                            Else
                                PropertyGridEx.Items.Add("Länge", dLaenge_m.ToString("0") & " m", True, strPraefix_Geometrie, "", True)
                            End If

                            PropertyGridEx.Items.Add("Anzahl Geometrien", Ort.Geometry.NumGeometries, True, strPraefix_Geometrie, "", True)
                            PropertyGridEx.Items.Add("Anzahl Stützpunkte", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Ort.Geometry.NumPoints), True, strPraefix_Geometrie, "", True)

                            ' Start point is the first vertex of the whole geometry, so for a
                            ' multi-line it is the first vertex of its first part.
                            PointWGS84 = New Coordinate(Ort.Geometry.Coordinates(0).X, Ort.Geometry.Coordinates(0).Y)
                            ' Needed when the place had no point, because the coordinate branch
                            ' above was skipped and cs was never filled.
                            If cs Is Nothing Then cs = New NORNERIO.Standard.GIS.clsCoordinateSystem(Application.Optionen.ViewSettings.EPSG)
							'Transform to view coordinate system
							If _App.Optionen.ViewSettings.EPSG <> 4326 Then
								' Converts the start vertex from WGS84 into the view system
								' whenever the view system is not 4326, so it is shown in the same
								' system as the coordinate rows.
								_App.NetObjects.Projection.ProjectPoint(PointWGS84, 4326, Application.Optionen.ViewSettings.EPSG)
							End If
							If cs.HasDecimals = True Then
								strWert = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(PointWGS84.Y, True)
								PropertyGridEx.Items.Add("Punkt (Beginn): " & _App.NetObjects.CoordSystems.GetLabelY(cs.EPSG), CStr(Math.Round(PointWGS84.Y, 5)) & " (" & strWert & ")", True, strPraefix_Geometrie, "", True)
								strWert = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(PointWGS84.X, False)
								PropertyGridEx.Items.Add("Punkt (Beginn): " & _App.NetObjects.CoordSystems.GetLabelX(cs.EPSG), CStr(Math.Round(PointWGS84.X, 5)) & " (" & strWert & ")", True, strPraefix_Geometrie, "", True)
							Else
								PropertyGridEx.Items.Add("Punkt (Beginn): " & _App.NetObjects.CoordSystems.GetLabelX(cs.EPSG), Math.Round(PointWGS84.X, 0), True, strPraefix_Geometrie, "", True)
								PropertyGridEx.Items.Add("Punkt (Beginn): " & _App.NetObjects.CoordSystems.GetLabelY(cs.EPSG), Math.Round(PointWGS84.Y, 0), True, strPraefix_Geometrie, "", True)
							End If

							' End point is the vertex at index NumPoints - 1, which for a
							' multi-line is the last vertex of its last part.
							PointWGS84 = New Coordinate(Ort.Geometry.Coordinates(Ort.Geometry.NumPoints - 1).X, Ort.Geometry.Coordinates(Ort.Geometry.NumPoints - 1).Y)
							'Transform to view coordinate system
							If _App.Optionen.ViewSettings.EPSG <> 4326 Then
								_App.NetObjects.Projection.ProjectPoint(PointWGS84, 4326, Application.Optionen.ViewSettings.EPSG)
							End If
							If cs.HasDecimals = True Then
								strWert = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(PointWGS84.Y, True)
								PropertyGridEx.Items.Add("Punkt (Ende): " & _App.NetObjects.CoordSystems.GetLabelY(cs.EPSG), CStr(Math.Round(PointWGS84.Y, 5)) & " (" & strWert & ")", True, strPraefix_Geometrie, "", True)
								strWert = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(PointWGS84.X, False)
								PropertyGridEx.Items.Add("Punkt (Ende): " & _App.NetObjects.CoordSystems.GetLabelX(cs.EPSG), CStr(Math.Round(PointWGS84.X, 5)) & " (" & strWert & ")", True, strPraefix_Geometrie, "", True)
							Else
								PropertyGridEx.Items.Add("Punkt (Ende): " & _App.NetObjects.CoordSystems.GetLabelX(cs.EPSG), Math.Round(PointWGS84.X, 0), True, strPraefix_Geometrie, "", True)
								PropertyGridEx.Items.Add("Punkt (Ende): " & _App.NetObjects.CoordSystems.GetLabelY(cs.EPSG), Math.Round(PointWGS84.Y, 0), True, strPraefix_Geometrie, "", True)
							End If

                    End Select

                End If

                'Bemerkung
                '*********
                strPraefix_Bemerkung = GetPraefix("Bemerkung")
                ' The remark category is requested before the empty check, so it takes a letter
                ' even when no row is added to it.
                strWert = Ort.Bemerkung
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Bemerkung", Ort.Bemerkung, True, strPraefix_Bemerkung, "", True)

                'Betreuer
                strWert = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, Ort.GUID_Betreuer, clsEnums.eSprache.German)
                ' This row and the lookups below resolve IDs through MemoryData; an empty result,
                ' such as for an unset ID, adds no row.
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Betreuer", strWert.Trim, True, strPraefix_Bemerkung, "", True)

                'Gewässertyp
                strWert = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Gewaessertyp, CStr(Ort.ID_Gewaessertyp), clsEnums.eSprache.German)
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Gewässertyp", strWert.Trim, True, strPraefix_Bemerkung, "", True)

                'Gewaesser
                strWert = Ort.Gewaesser
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Gewaesser", strWert.Trim, True, strPraefix_Bemerkung, "", True)

                'Kastentyp
                strWert = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kastentyp, CStr(Ort.ID_Kastentyp), clsEnums.eSprache.German)
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Kastentyp", strWert.Trim, True, strPraefix_Bemerkung, "", True)

                'Landschaftstyp
                strWert = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Landschaftstyp, CStr(Ort.ID_Landschaftstyp), clsEnums.eSprache.German)
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Landschaftstyp", strWert.Trim, True, strPraefix_Bemerkung, "", True)

                'Naturraum
                strWert = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(Ort.ID_Naturraum), clsEnums.eSprache.German)
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Naturraum", strWert.Trim, True, strPraefix_Bemerkung, "", True)

                'Einzugsgebiet
                strWert = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(Ort.ID_Einzugsgebiet), clsEnums.eSprache.German)
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Einzugsgebiet", strWert.Trim, True, strPraefix_Bemerkung, "", True)

                'OrtStatus
                strWert = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(Ort.ID_Status), clsEnums.eSprache.German)
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Ortsstatus", strWert.Trim, True, strPraefix_Bemerkung, "", True)

				'Biberrevierdetail
				strWert = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(Ort.ID_Biberrevierdetail), clsEnums.eSprache.German)
				If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Biberrevierdetail", strWert.Trim, True, strPraefix_Bemerkung, "", True)

				strWert = ""
                ' Validity dates are shown as dd.MM.yyyy and only when set.
                If Ort.Gueltig_Ab.HasValue = True Then strWert = Ort.Gueltig_Ab.Value.ToString("dd.MM.yyyy")
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Gültig Ab", strWert, True, strPraefix_Bemerkung, "", True)

                strWert = ""
                If Ort.Gueltig_Bis.HasValue = True Then strWert = Ort.Gueltig_Bis.Value.ToString("dd.MM.yyyy")
                If strWert.Trim <> "" Then PropertyGridEx.Items.Add("Gültig Bis", strWert, True, strPraefix_Bemerkung, "", True)

        End Select

    End Sub

    ''' <summary>
    ''' Shows the place's ringing and recovery counts under a separate BatBase category, each
    ''' obtained with argument 13.
    ''' </summary>
    Private Sub AddBatBaseDetailsToGrid()

        Dim strPraefix As String

        strPraefix = GetPraefix("BatBase-Details")
        PropertyGridEx.Items.Add("Anzahl Beringungen", Ort.Count_Beringungen(13), True, strPraefix, "Anzahl der Beringungen an diesem Ort", True)
        PropertyGridEx.Items.Add("Anzahl Wiederfunde", Ort.Count_Wiederfunde(13), True, strPraefix, "Anzahl der Wiederfunde an diesem Ort", True)

    End Sub

    ''' <summary>
    ''' Same as the BatBase rows, but under a BirdBase category and with argument 14.
    ''' </summary>
    Private Sub AddBirdBaseDetailsToGrid()

        Dim strPraefix As String

        strPraefix = GetPraefix("BirdBase-Details")
        PropertyGridEx.Items.Add("Anzahl Beringungen", Ort.Count_Beringungen(14), True, strPraefix, "Anzahl der Beringungen an diesem Ort", True)
        PropertyGridEx.Items.Add("Anzahl Wiederfunde", Ort.Count_Wiederfunde(14), True, strPraefix, "Anzahl der Wiederfunde an diesem Ort", True)

    End Sub

    ''' <summary>
    ''' Saves the names of all collapsed grid categories as one "|"-separated registry value, for
    ''' example "B:  Koordinaten|D:  Bemerkung". The names include the letter from GetPraefix, so
    ''' they match again only when the same category receives the same letter.
    ''' </summary>
    Private Sub SaveCollapseStatus()

        Dim hsCategories As New HashSet(Of String)
        Dim ctl As New NORNERIO.Standard.Components.clsControls
        Dim sbList As New Text.StringBuilder
        Dim cprop As NORNERIO.Standard.PropertyGridEx.CustomProperty

        If _App Is Nothing Then Return

        For Each cprop In PropertyGridEx.Items
            ' Rows without a category are skipped, and the HashSet checks each category only once.
            If cprop.Category Is Nothing Then Continue For
            hsCategories.Add(cprop.Category.Trim)
        Next

        For Each strKey As String In hsCategories
            If ctl.IsCategoryExpanded(PropertyGridEx, strKey) = False Then
                ' An empty builder means the first name; later names are joined with "|".
                If sbList.ToString = "" Then
                    sbList.Append(strKey)
                Else
                    sbList.Append("|" & strKey)
                End If
            End If
        Next

        ' An empty string is stored when every category is expanded, which clears any earlier
        ' list.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, RegistryName, "CollapsedCategories", sbList.ToString)

    End Sub

    ''' <summary>
    ''' Expands every category first, then collapses the stored ones. A category not in the saved
    ''' list therefore always opens expanded.
    ''' </summary>
    Private Sub ApplyCollapseStatus()

        Dim strCollapseList As String
        Dim ctl As New NORNERIO.Standard.Components.clsControls
        Dim astrSplitted() As String

        If _App Is Nothing Then Return

        'Alle erweitern
        PropertyGridEx.ExpandAllGridItems()

        'Bestimmte einklappen
        strCollapseList = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, RegistryName, "CollapsedCategories", "")
        If strCollapseList <> "" Then
            ' Split on "|" as written by SaveCollapseStatus. A name that no longer exists in the
            ' grid is passed on to ExpandCategory like any other.
            astrSplitted = strCollapseList.Split("|")
            For Each str As String In astrSplitted
                ctl.ExpandCategory(PropertyGridEx, str, False)
            Next
        End If

    End Sub

	''' <summary>
	''' One-time setup of fonts, colours, button icons, splitter positions and the mode menu. It
	''' does nothing until _App is set and runs only once per instance.
	''' </summary>
	Public Sub InitControl()

		If _App Is Nothing Then Return
		' Repeated Application assignments reach this guard and stop here, so the menu is not
		' built twice.
		If _IsInit = True Then Return

        PropertyGridEx.Visible = True

        With PropertyGridEx
            .SelectionBackColor = _App.System.SelectionColor
            .SelectionTextColor = Color.Black
            .TextColor = Color.Black
            .Font = _App.Optionen.ViewSettings.ListFont
        End With

        DataGridViewShapeData.Font = _App.Optionen.ViewSettings.ListFont

        ' Icons come from the application's resources, so they can only be set once _App exists.
        cmdFiles_Add.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Add)
        cmdFiles_SaveZip.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.ZIP)
        cmdFiles_Select.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Foordner_Open)
        cmdEditDetails.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Edit)
        cmdShowFilledDetails.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Details)
        cmdRefresh.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Refresh)
        cmdEditFields.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Filter__Model_)
        cmdKorrekturElemente_Edit.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Edit)
        cmdKorrekturElemente_Add.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Kommunikation)
        cmdKorrekturElemente_ShowAbgeschlossen.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.FilterList__Model_)
        cmdShowDetails.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Administration)

		'Splitterpositionen laden
		RefreshSplitterDistance()

		'Kontextmenü initialisieren
		With _ContextMenu_Details
			' Emptied first so the menu is rebuilt from scratch.
			.Items.Clear()
			.DropShadowEnabled = True
			.LayoutStyle = ToolStripLayoutStyle.Table
			.ShowImageMargin = True
			.ShowItemToolTips = True
		End With
		With _App.NetObjects.Controls

			' Each item gets its constant as key text and as tag, which Menu_Clicked and the
			' Opening handler rely on.
			.AddToolStripMenuItem(_ContextMenu_Details, cMenu_Details_IsShowOrtsdaten.ToString, "Ortsdaten anzeigen", cMenu_Details_IsShowOrtsdaten, Nothing, "Ortsdaten anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			.AddToolStripMenuItem(_ContextMenu_Details, cMenu_Details_IsShowOrtsDetails.ToString, "Ortsdetails anzeigen", cMenu_Details_IsShowOrtsDetails, Nothing, "Ortsdetails anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			.AddToolStripMenuItem(_ContextMenu_Details, cMenu_Details_IsShowShapeInfos.ToString, "Shape-Informationen anzeigen", cMenu_Details_IsShowShapeInfos, Nothing, "Shape-Informationen anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

		End With

		' Set last, so splitter moves during the loading above are not written back to the
		' registry.
		_IsInit = True

	End Sub

    ''' <summary>
    ''' Decides whether correction entries may be added or edited. It refuses without a place, under
    ''' write protection or while the place is locked, and then allows either a user with edit
    ''' rights for the place or any user with the general correction-editing right.
    ''' </summary>
    Private Function CanEditKorrekturItems() As Boolean

        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) = True Then Return False
        ' Uses the IsWriteProtected property, which returns the same field CanEdit checks
        ' directly.
        If IsWriteProtected = True Then Return False

        'gesperrt?
        If _App.NetObjects.LockItems.Item_Locked(GUID_Ort) = True Then Return False

        'darf editieren?
        If _App.User.HasRights(clsEnums.eUserRights.eEdit, CStr(_App.User.GetGUID_User(GUID_Ort, clsUser.eTableType.Orte)), "") Then Return True 'Nutzer ist betreuer
        ' General correction permission applies even when the user has no edit right on this
        ' place.
        If _App.User.EditKorrekturItems = True Then Return True
        Return False

    End Function

    ''' <summary>
    ''' Switches the details panel mode from the context menu. The item's Tag must hold one of the
    ''' three menu constants, and anything else is ignored.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim objTag As Object = Nothing
        Dim ts As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

        If ts IsNot Nothing Then
            objTag = ts.Tag
        End If

        ' A click from a non-menu sender leaves objTag as Nothing, which fails this test and ends
        ' the handler.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(objTag) = False Then Return

        Select Case CInt(objTag)

            Case cMenu_Details_IsShowOrtsdaten

				' Selecting the mode that is already active is ignored by the setter's equality
				' check, so nothing reloads.
				IsShowOrtsdaten = True

            Case cMenu_Details_IsShowOrtsDetails

				IsShowOrtsDetails = True

            Case cMenu_Details_IsShowShapeInfos

				IsShowShapeInfos = True

        End Select

    End Sub

    ''' <summary>
    ''' Applies edit rights, toggle states and the mode-specific tool buttons and heading. It is
    ''' called after every visibility change, write-protection change and full refresh.
    ''' </summary>
    Private Sub RefreshButtons()

        Dim bCanEdit As Boolean
        Dim bCanEditKorrekturitems As Boolean
        Dim bHasChanges As Boolean

        If _App Is Nothing Then Return
        ' Without a database connection nothing is updated and the buttons keep their previous
        ' state.
        If _App.Database.OLEDBConnection Is Nothing Then Return
        bCanEdit = CanEdit(False)
        bCanEditKorrekturitems = CanEditKorrekturItems()
        bHasChanges = Me.HasChanges

        'Details und Dateien
        If bCanEdit = True AndAlso GUID_Ort.Trim <> "" Then
            ' Edit rights also decide FileViewer.CanEdit, so file editing inside the viewer
            ' follows the same checks as the buttons.
            cmdEditDetails.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdFiles_Add.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdFiles_Select.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            FileViewer.CanEdit = True
        Else
            cmdEditDetails.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdFiles_Add.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdFiles_Select.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            FileViewer.CanEdit = False
        End If

        'Korrekturelemente
        If bCanEditKorrekturitems = True AndAlso GUID_Ort.Trim <> "" Then
            cmdKorrekturElemente_Add.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdKorrekturElemente_Edit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            KorrekturElemente.CanEdit = True
        Else
            cmdKorrekturElemente_Add.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdKorrekturElemente_Edit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            KorrekturElemente.CanEdit = False
        End If

        'Dateien
        If IsShowFiles = True Then
            ' The ZIP export only depends on the files panel being visible, not on edit rights.
            cmdFiles_SaveZip.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdFiles_SaveZip.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        End If

        'Details
        If IsShowFilledDetails = True Then
            cmdShowFilledDetails.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
        Else
            cmdShowFilledDetails.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        End If

        'Korrekturelemente (anzeigen von erledigten / abgeschlossenen)
        If IsShowClosedKorrekturElemente = True Then
            cmdKorrekturElemente_ShowAbgeschlossen.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
        Else
            cmdKorrekturElemente_ShowAbgeschlossen.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        End If

        'Toolbutton aktualisieren
        If IsShowOrtsDetails = True Then
            ' Edit, field-selection and filled-details buttons are visible only in details mode.
            ' In every mode the tooltip names the mode offered next, and the heading names the
            ' current one.
            cmdEditDetails.Visible = True
            cmdEditFields.Visible = True
            cmdShowFilledDetails.Visible = True
            cmdShowDetails.ToolTipTitle = "Shape-Informationen anzeigen"
            KryptonHeaderDetails.Values.Heading = "Ortsdetails"
        ElseIf IsShowOrtsdaten = True Then
            cmdEditDetails.Visible = False
            cmdEditFields.Visible = False
            cmdShowFilledDetails.Visible = False
            cmdShowDetails.ToolTipTitle = "Ortsdetails anzeigen"
            KryptonHeaderDetails.Values.Heading = "Ortsdaten"
        Else
            cmdEditDetails.Visible = False
            cmdEditFields.Visible = False
            cmdShowFilledDetails.Visible = False
            cmdShowDetails.ToolTipTitle = "Ortsdaten anzeigen"
            KryptonHeaderDetails.Values.Heading = "Shape-Informationen"
        End If

    End Sub

    ''' <summary>
    ''' Collapse state is saved whenever the grid selection changes, because no handler for expand
    ''' or collapse itself is used.
    ''' </summary>
    Private Sub PropertyGridEx_SelectedGridItemChanged(sender As Object, e As SelectedGridItemChangedEventArgs) Handles PropertyGridEx.SelectedGridItemChanged
        SaveCollapseStatus()
    End Sub

    ''' <summary>
    ''' The four splitter handlers save their own distance under "Splitter1" to "Splitter4", which
    ''' RefreshSplitterDistance reads back.
    ''' </summary>
    Private Sub Splitter1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles Splitter1.SplitterMoved
        ' Skipped before InitControl finishes and when RegistryType is empty, matching the
        ' conditions under which positions are loaded.
        If _IsInit = False Then Return
        If RegistryType.Trim = "" Then Return
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "Splitter1", CStr(Splitter1.SplitterDistance))
        RaiseEvent SplitterMoved()
    End Sub

	Private Sub Splitter2_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles Splitter2.SplitterMoved
		If _IsInit = False Then Return
		If RegistryType.Trim = "" Then Return
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "Splitter2", CStr(Splitter2.SplitterDistance))
		RaiseEvent SplitterMoved()
	End Sub

    Private Sub Splitter3_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles Splitter3.SplitterMoved
        If _IsInit = False Then Return
        If RegistryType.Trim = "" Then Return
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "Splitter3", CStr(Splitter3.SplitterDistance))
        RaiseEvent SplitterMoved()
    End Sub

	Private Sub Splitter4_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles Splitter4.SplitterMoved
		If _IsInit = False Then Return
		If RegistryType.Trim = "" Then Return
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "Splitter4", CStr(Splitter4.SplitterDistance))
		RaiseEvent SplitterMoved()
	End Sub

	''' <summary>
	''' Replaces only the map inputs and keeps the loaded place, then refreshes without reloading
	''' details. Geographic items are looked up at the new point, and the map redraws when the
	''' inputs differ from what is drawn.
	''' </summary>
	Public Sub SetNewGeometry(Point_WGS84 As Coordinate, Geometry_WGS84 As Geometry)

        _Geometry_For_Map = Geometry_WGS84
        _Point_For_Map = Point_WGS84
        RefreshGrid(ReloadDetails:=False)

	End Sub

	''' <summary>
	''' Opens the detail editor for the current place, preselecting the field of the selected grid
	''' row. A full reload follows only when the dialog returns OK.
	''' </summary>
	Private Sub EditDetails()

		Dim strKategorie As String = ""
		Dim iID_Zusatzinfo As Integer = 0
		Dim frm As frmEditOrtDetail = Nothing

        ' Only meaningful in details mode, since only there do row descriptions hold field IDs.
        If IsShowOrtsDetails = False Then Return
        If CanEdit(True) = False Then Return

		Me.UseWaitCursor = True
		Me.Cursor = Cursors.WaitCursor
		' DoEvents lets the wait cursor appear before the editor form is built.
		System.Windows.Forms.Application.DoEvents()

		If PropertyGridEx.SelectedGridItem IsNot Nothing Then
			If PropertyGridEx.SelectedGridItem.PropertyDescriptor IsNot Nothing Then
				' RefreshOrtsDetails stores the field ID in the row description. A category row or
				' empty description is non-numeric and leaves the ID at 0.
				strKategorie = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(PropertyGridEx.SelectedGridItem.PropertyDescriptor.Description, ""))
				If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strKategorie) = True Then
					iID_Zusatzinfo = CInt(strKategorie)
				End If
			End If
		End If

		'Select
		frm = New frmEditOrtDetail
		' The editor is set up for the single current place, and RefreshForm loads it before the
		' dialog is shown.
		With frm
			.Application = _App
			.Add_GUID_Ort(GUID_Ort)
			.EditFieldsLocked = False
			.ID_Zusatzinfo = iID_Zusatzinfo
			.RefreshForm()
			System.Windows.Forms.Cursor.Current = Cursors.Default
			' Cancelling leaves the grid as it was. OK reloads all panels, because details may
			' have changed.
			If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
				RefreshGrid(ReloadDetails:=True)
			End If
		End With
		frm.Dispose()

		Me.UseWaitCursor = False
		Me.Cursor = Cursors.Default
		System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Lets the user choose which detail fields are visible. It offers only the fields returned by
    ''' GetVisibleFieldsDB and ticks those in the current visible list. A loaded place is required
    ''' because its Details supply both lists.
    ''' </summary>
    Public Sub ShowColumnSelector()

        Dim dt As DataTable
        Dim lVisible As List(Of Integer)
        Dim lNew As New List(Of Integer)
        Dim bolUse As Boolean
        Dim oDatarow As DataRow
        Dim StandardTypeName As String = "Zusatzfelder"

        'Initialiseren
        '*************

        If (_ColSelection Is Nothing) Then
            _ColSelection = New frmColumnSelection
            _ColSelection.Application = _App
        Else
            ' The selector form is reused across calls, so its types are cleared before the single
            ' field type is added again.
            _ColSelection.ClearTypes()
        End If
        _ColSelection.AddType(StandardTypeName, 1)

        'Aktuell verwendete Spalten
        '**************************

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.OrteDetailFields)
		' The current visible list decides the check marks, while GetVisibleFieldsDB decides which
		' fields are offered at all.
		lVisible = Ort.Details.VisibleFields
		lNew = Ort.Details.GetVisibleFieldsDB
		dt = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.OrteDetailFields)

        With _ColSelection
            For Each oDatarow In dt.Rows

                ' Rows outside the offered set are skipped; a missing ID is read as 0.
                If lNew.Contains(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatarow("ID_Zusatzinfo"), 0))) = False Then Continue For

                bolUse = lVisible.Contains(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatarow("ID_Zusatzinfo"), 0)))

                ' Each entry is labelled "Kategorie: Kriterium" and carries its field ID, which
                ' StoreColSelection later reads back as text.
                .AddTypeColumn(StandardTypeName, CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatarow("Kategorie"), "")).ToString & ": " & CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatarow("Kriterium"), "")).ToString, CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatarow("ID_Zusatzinfo"), 0)), bolUse)

            Next
        End With

        With _ColSelection
            .FillTypes()
            .SelectedType = 1
            .Size = New Size(450, 550)
        End With

		'Mousecursor zurücksetzen
		Me.Cursor = Cursors.Default
		' Modal, so the grid is reloaded only after the form closes. Choices are stored earlier,
		' by the Apply and type-change handlers.
		_ColSelection.ShowDialog(Me.ParentForm)
		RefreshGrid(ReloadDetails:=True)

	End Sub

    ''' <summary>
    ''' Writes the checked field IDs back as the place's visible detail fields, ignoring any entry
    ''' that is not numeric. The new list applies on the next details refresh.
    ''' </summary>
    Private Sub StoreColSelection()

        Dim lNew As New List(Of Integer)
        Dim astr As List(Of String)
        Dim str As String

        'Daten einlesen
        '**************
        astr = _ColSelection.CheckedItems(True)
        ' CheckedItems(True) supplies the entries as strings, so only numeric ones become field
        ' IDs.
        For Each str In astr
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(str) = True Then
                lNew.Add(CInt(str))
            End If
        Next
        Ort.Details.VisibleFields = lNew

    End Sub

    ''' <summary>
    ''' Both file actions recheck CanEdit silently, in case rights changed since RefreshButtons
    ''' enabled the button.
    ''' </summary>
    Private Sub cmdFiles_Add_Click(sender As Object, e As EventArgs) Handles cmdFiles_Add.Click
        If CanEdit(False) = False Then Return
        FileViewer.AddFiles(Nothing)
    End Sub

    Private Sub cmdFiles_Select_Click(sender As Object, e As EventArgs) Handles cmdFiles_Select.Click
        If CanEdit(False) = False Then Return
        FileViewer.SelectFile()
    End Sub

    ''' <summary>
    ''' Export needs no edit rights.
    ''' </summary>
    Private Sub cmdFiles_SaveZip_Click(sender As Object, e As EventArgs) Handles cmdFiles_SaveZip.Click
        FileViewer.SaveZip()
    End Sub

    Private Sub cmdEditDetails_Click(sender As Object, e As EventArgs) Handles cmdEditDetails.Click
        EditDetails()
    End Sub

    Private Sub cmdShowFilledDetails_Click(sender As Object, e As EventArgs) Handles cmdShowFilledDetails.Click
        ' Flips the stored setting, then reloads so the details list is rebuilt with or without
        ' the additional fields, and the button check state is updated by RefreshGrid.
        IsShowFilledDetails = Not IsShowFilledDetails
        RefreshGrid(ReloadDetails:=True)
    End Sub

    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        RefreshGrid(ReloadDetails:=True)
    End Sub

    Private Sub PropertyGridEx_ControlDoubleClick(ByVal Sender As System.Object, ByVal e As MouseEventArgs) Handles PropertyGridEx.ControlDoubleClick
        EditDetails()
    End Sub

    Private Sub cmdEditFields_Click(sender As Object, e As EventArgs) Handles cmdEditFields.Click
        ShowColumnSelector()
    End Sub

    ''' <summary>
    ''' Both selector events store the current choice at once.
    ''' </summary>
    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        StoreColSelection()
    End Sub

    Private Sub _ColSelection_SelectedTypeChanged() Handles _ColSelection.SelectedTypeChanged
        StoreColSelection()
    End Sub

    ''' <summary>
    ''' Creates a new correction entry for the current place. The correction grid reloads only when
    ''' the dialog returns OK.
    ''' </summary>
    Private Sub cmdKorrekturElemente_Add_Click(sender As Object, e As EventArgs) Handles cmdKorrekturElemente_Add.Click

        Dim frm As New frmEditKorrekturElement

        With frm
            .Application = _App
            ' An empty GUID makes the dialog create a new entry instead of loading an existing
            ' one.
            .GUID_KorrekturElement = ""
            .GUID_Ort = GUID_Ort
            If .ShowDialog(Me.ParentForm) = System.Windows.Forms.DialogResult.OK Then
                KorrekturElemente.RefreshGrid()
            End If
        End With
        frm.Dispose()

    End Sub

    Private Sub cmdKorrekturElemente_Edit_Click(sender As Object, e As EventArgs) Handles cmdKorrekturElemente_Edit.Click
        KorrekturElemente.EditSelectedKorrekturElement()
    End Sub

    ''' <summary>
    ''' Toggles the viewer's filter; only RefreshButtons runs afterwards, to update the toggle's
    ''' check state.
    ''' </summary>
    Private Sub cmdKorrekturElemente_ShowAbgeschlossen_Click(sender As Object, e As EventArgs) Handles cmdKorrekturElemente_ShowAbgeschlossen.Click
        IsShowClosedKorrekturElemente = Not IsShowClosedKorrekturElemente
        RefreshButtons()
    End Sub

    Private Sub cmdShowDetails_Click(sender As Object, e As EventArgs) Handles cmdShowDetails.Click

		Dim p As System.Drawing.Point

		' Anchors the menu 5 pixels inside the header's right edge and 24 pixels below its top,
		' converted to screen coordinates, and opens it below and to the left of that point.
		p = New System.Drawing.Point(KryptonHeaderDetails.Left + KryptonHeaderDetails.Width - 5, KryptonHeaderDetails.Top + 24)
		p = KryptonHeaderDetails.PointToScreen(p)
		_ContextMenu_Details.Show(p, ToolStripDropDownDirection.BelowLeft)

	End Sub

    ''' <summary>
    ''' Any selection is removed immediately, so rows in this read-only list never stay highlighted.
    ''' </summary>
    Private Sub GridViewData_SelectionChanged(sender As Object, e As EventArgs) Handles GridViewData.SelectionChanged
        If GridViewData.SelectedRows.Count > 0 Then GridViewData.ClearSelection()
    End Sub

    Private Sub DataGridViewShapeData_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridViewShapeData.SelectionChanged
        If DataGridViewShapeData.SelectedRows.Count > 0 Then DataGridViewShapeData.ClearSelection()
    End Sub

    ''' <summary>
    ''' Ticks the item of the currently stored mode each time the menu opens; with no mode stored,
    ''' none is ticked.
    ''' </summary>
    Private Sub _ContextMenu_Details_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Details.Opening
        NORNERIO.Standard.Components.clsGlobalFunctions.SetMenuItemChecked(_ContextMenu_Details, cMenu_Details_IsShowOrtsdaten.ToString, IsShowOrtsdaten)
        NORNERIO.Standard.Components.clsGlobalFunctions.SetMenuItemChecked(_ContextMenu_Details, cMenu_Details_IsShowOrtsDetails.ToString, IsShowOrtsDetails)
        NORNERIO.Standard.Components.clsGlobalFunctions.SetMenuItemChecked(_ContextMenu_Details, cMenu_Details_IsShowShapeInfos.ToString, IsShowShapeInfos)
    End Sub

End Class
