' Holds the state of the Monitoring user control and derives from it what the control may show or
' edit. Private fields track the selected record, place, add-in type, detail mode and lock flags,
' and read-only properties compute display and edit permissions from them. Several getters create
' objects on first access and then cache them. Some are kept in a field (Beobachtung, Ort,
' MonitoringDaten) and others in the object store of _App (Map, SearchOrte), and cached instances
' are re-pointed when GUID_Daten or GUID_Ort changes. Preferences are kept in the registry through
' _App, so Application must be set before IsPreserveOrt or DetailModus is used.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class Monitoring
    Inherits UserControl

    Private _IsInit As Boolean = False
    Private _IsLoadingGrid As Boolean = False
    Private _IsPainted As Boolean = False
    Private _ID_AddIn_Daten As eAddInType = eAddInType.Unbekannt
    Private _DetailModus As eDetailModus = eDetailModus.GMapViewer
    ''' <summary>
    ''' Marks an observation that has not been saved yet. Beobachtung and Beobachtung_IsNew only
    ''' treat it as new while GUID_Daten is also empty.
    ''' </summary>
    Private _Beobachtung_New As Boolean = False
    Private _GUID_Daten As String = ""
    Private _GUID_Daten_Last As String = ""
    Private _GUID_MonitoringDaten_Deleted As New List(Of String)
    Private _IsWriteProtected As Boolean = False
    Private _IsLocked As Boolean = False
    Private _NavigationInProgress As Boolean = False
    Private _GUID_Ort As String = ""
    Private _Flag_Basisort As Boolean = False
    Private WithEvents _ContextMenu_AddInType As New ContextMenuStrip
    Private WithEvents _ContextMenu_DetailModus As New ContextMenuStrip
    Private WithEvents _ContextMenu_List As New ContextMenuStrip
    Private WithEvents _ContextMenu_List_Extened As New ContextMenuStrip
    Private WithEvents _ContextMenu_Allgemein As New ContextMenuStrip
    Private WithEvents _ContextMenu_AddBeobachtung As New ContextMenuStrip

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns False only when there is no data GUID and no new observation is being entered. For
    ''' example, an empty GUID with a new observation still allows the map.
    ''' </summary>
    Public ReadOnly Property CanShowMap
        Get
            If GUID_Empty(GUID_Daten) = True AndAlso Me.Beobachtung_IsNew = False Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The map is created once and stored in the application's object store, so other users of the
    ''' same _App share it. Result_RasterValueLength is set to 5 only when the map is first created.
    ''' </summary>
    Private ReadOnly Property Map As clsMap
        Get
            If _App.Objects.Exists(clsApplication_Objects.eObjects.Map) = False Then
                Dim oMap As New clsMap()
                With oMap
                    .Application = Me.Application
                    .Result_RasterValueLength = 5
                End With
                _App.Objects.AddObject(clsApplication_Objects.eObjects.Map, oMap)
            End If
            Return CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.Map), clsMap)
        End Get
    End Property

    ''' <summary>
    ''' With a linked place, editing place data depends on Flag_Basisort. With no place linked,
    ''' place data is editable whenever the observation itself is.
    ''' </summary>
    Public ReadOnly Property CanEditOrtData As Boolean
        Get
            If Me.Beobachtung Is Nothing Then Return False
            If CanEditBeobachtung = False Then Return False 'Beobachtung schreibgeschützt o.ä.
            If GUID_Empty(GUID_Ort) = False Then
                Return Flag_Basisort
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The form is shared through _App.Objects and then cached in _frmSearchOrte. Its filter and
    ''' selection settings are re-applied on every access, so any changes a caller made are
    ''' overwritten the next time.
    ''' </summary>
    Private ReadOnly Property SearchOrte As frmSearchOrte
        Get
            If _frmSearchOrte Is Nothing Then
                If _App.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt) = False Then
                    Dim oForm As New frmSearchOrte(_App, "", "")
                    _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, oForm)
                End If
                _frmSearchOrte = CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt), frmSearchOrte)
            End If
            With _frmSearchOrte
                .Include_Gliederung = False
                .Include_Regionen = False
                .Include_Ortstypen = False
                .Include_ID_Ortstypen_Set(0)
                .Filter_ID_Ortstypen_Set(0)
                .Filter_Ortstyp_Enabled = True
                .MultiSelect = False
                .IsShowVerknuepfungsmodus = False
                .ParentRegistryName = cRegistryName
            End With
            Return _frmSearchOrte
        End Get
    End Property


    ''' <summary>
    ''' The Fundpunkt coordinate takes precedence over the linked place's coordinate. The result is
    ''' 0 when neither exists, so 0 cannot be told apart from a real zero coordinate.
    ''' </summary>
    Public ReadOnly Property xWGS84() As Double
        Get
            If _Fundpunkt IsNot Nothing Then
                Return _Fundpunkt.X
            ElseIf GUID_Empty(GUID_Ort) = False Then
                Return Ort.xWGS84
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property yWGS84() As Double
        Get
            If _Fundpunkt IsNot Nothing Then
                Return _Fundpunkt.Y
            ElseIf GUID_Empty(GUID_Ort) = False Then
                Return Ort.yWGS84
            End If
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Returns False only for Fischotter_Monitoring and True for every other add-in type, including
    ''' Unbekannt.
    ''' </summary>
    Public ReadOnly Property CanShowAnzahlWolf As Boolean
        Get
            Select Case ID_AddIn_Daten
                Case eAddInType.Fischotter_Monitoring
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The listed types fall through the empty Case branch to Return True, and every other type
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property CanShowGenetikWolf As Boolean
        Get
            Select Case ID_AddIn_Daten
                Case eAddInType.Wolf_Genetik, eAddInType.Wolf_Genetik, eAddInType.ProbeGamsBaer, eAddInType.ProbeLuchs, eAddInType.ProbeWildkatze, eAddInType.ProbeFischotter
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The value is stored as "1" or "0", and the default of "1" makes it True when nothing has
    ''' been saved. Because the setter compares against the stored value, the event is raised only
    ''' on a real change.
    ''' </summary>
    Public Property IsPreserveOrt As Boolean
        Set(ByVal value As Boolean)
            If IsPreserveOrt = value Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, NameOf(Me.IsPreserveOrt), IIf(value, "1", "0"))
            RaiseEvent IsPreserveOrtChanged()
        End Set
        Get
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, NameOf(Me.IsPreserveOrt), "1"))
        End Get
    End Property

    ''' <summary>
    ''' Without _App the getter returns True and the setter does nothing. A real change refreshes
    ''' the buttons.
    ''' </summary>
    Public Property IsShowParameterInfos As Boolean
        Set(ByVal value As Boolean)
            If _App Is Nothing Then Exit Property
            If IsShowParameterInfos = value Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, NameOf(Me.IsShowParameterInfos), IIf(value, "1", "0"))
            Me.RefreshButtons()
        End Set
        Get
            If _App Is Nothing Then Return True
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, NameOf(Me.IsShowParameterInfos), "1"))
        End Get
    End Property

    ''' <summary>
    ''' Scans _DataTable rather than the extended table. A null ID_Datentyp counts as 0, and a
    ''' missing table gives False.
    ''' </summary>
    Private ReadOnly Property HasDataExtented_Wolf_Gangart As Boolean
        Get
            If _DataTable Is Nothing Then Return False
            'Durchwandert
            For Each r As DataRow In _DataTable.Rows
                If CInt(NZ(r("ID_Datentyp"), 0)) = 9 Then Return True
            Next
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same scan as above, but over _DataTableExtented.
    ''' </summary>
    Private ReadOnly Property HasDataExtented_Fischotter_Losung() As Boolean
        Get
            If _DataTableExtented Is Nothing Then Return False
            For Each r As DataRow In _DataTableExtented.Rows
                If CInt(NZ(r("ID_Datentyp"), 0)) = 10 Then Return True
            Next
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A single instance is reused. Its GUID_Daten and ID_MonitoringTyp are overwritten on every
    ''' access, so it always follows the current selection.
    ''' </summary>
    Private ReadOnly Property MonitoringDaten() As clsMonitoringDaten
        Get
            If _MonitoringDaten Is Nothing Then _MonitoringDaten = New clsMonitoringDaten(_App)
            With _MonitoringDaten
                .GUID_Daten = GUID_Daten
                .ID_MonitoringTyp = ID_AddIn_Daten
            End With
            Return _MonitoringDaten
        End Get
    End Property

    ''' <summary>
    ''' Checks run in this order: only SQL Server allows editing, then the observation must exist,
    ''' must not have category Alle and must not belong to a group. A new observation needs only the
    ''' add right and skips the write-protection and lock checks. An existing one needs the edit
    ''' right for its owner and origin.
    ''' </summary>
    Public ReadOnly Property CanEditBeobachtung() As Boolean
        Get
            If _App Is Nothing Then Return False
            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer
                Case Else
                    Return False
            End Select
            If Me.Beobachtung Is Nothing Then Return False
            If Me.Beobachtung.ID_Kategorie = eKategorie.Alle Then Return False
            If Me.Beobachtung.GUID_Group.Trim <> "" Then Return False
            If _App.CanEditFileDataBase = False Then Return False
            If Beobachtung_IsNew = True Then Return _App.User.HasRights(eUserRights.eAddNew, "", "", "")
            If IsWriteProtected = True Then Return False
            If IsLocked = True Then Return False
            Return _App.User.HasRights(eUserRights.eEdit, Me.Beobachtung.GUID_User, "", Me.Beobachtung.GUID_Herkunft)
        End Get
    End Property

    Public ReadOnly Property NavigationInProgress() As Boolean
        Get
            Return _NavigationInProgress
        End Get
    End Property

    Public ReadOnly Property GUID_Daten_Last() As String
        Get
            Return _GUID_Daten_Last
        End Get
    End Property

    ''' <summary>
    ''' True only when the observation object exists, the new flag is set and GUID_Daten is blank.
    ''' </summary>
    Public ReadOnly Property Beobachtung_IsNew() As Boolean
        Get
            If _Beobachtung Is Nothing Then Return False
            If _Beobachtung_New = False Then Return False
            If Me.GUID_Daten.Trim = "" Then Return True
            Return False
        End Get
    End Property

    Private ReadOnly Property Optionen() As clsOptionen
        Get
            Return _App.Optionen
        End Get
    End Property

    Public ReadOnly Property GUID_Ort() As String
        Get
            Return FormatGUID_Std(_GUID_Ort)
        End Get
    End Property

    Public ReadOnly Property Flag_Basisort() As Boolean
        Get
            Return _Flag_Basisort
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when there is no GUID and no new observation. A cached instance is
    ''' re-pointed instead of recreated, and _DataTable is cleared on a GUID change so rows of the
    ''' previous record are not reused.
    ''' </summary>
    Private ReadOnly Property Beobachtung() As clsBeobachtung
        Get
            If GUID_Empty(GUID_Daten) = True AndAlso _Beobachtung_New = False Then Return Nothing
            If _Beobachtung Is Nothing Then
                _Beobachtung = New clsBeobachtung(_App, GUID_Daten)
            Else
                If GUID_Equal(_Beobachtung.GUID_Daten, GUID_Daten) = False Then
                    _Beobachtung.GUID_Daten = GUID_Daten
                    _DataTable = Nothing
                End If
            End If
            ' While ID_Daten is 0, ID_Art and ID_AddIn are reassigned on every access. This branch
            ' uses ID_AddIn, not ID_AddIn_Daten.
            If _Beobachtung.ID_Daten = 0 Then
                ' Workaround:
                ' Steht evtl die ID_Art falsch auf PROBE ?????
                ' Dann gibt es kein Beobachtung zum Speichern.
                Select Case Me.ID_AddIn
                    Case eAddInType.Fischotter_Monitoring
                        _Beobachtung.ID_Art = 158
                        _Beobachtung.ID_AddIn = Me.ID_AddIn
                    Case Else
                        _Beobachtung.ID_Art = 146
                        _Beobachtung.ID_AddIn = Me.ID_AddIn
                End Select
            End If
            Return _Beobachtung
        End Get
    End Property

    ''' <summary>
    ''' Same caching pattern as Beobachtung, but a GUID change here leaves the data tables
    ''' untouched.
    ''' </summary>
    Public ReadOnly Property Ort() As clsOrt
        Get
            If GUID_Empty(GUID_Ort) Then Return Nothing
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, GUID_Ort, False)
            Else
                If GUID_Equal(_Ort.GUID_Ort, GUID_Ort) = False Then _Ort.GUID_Ort = GUID_Ort
            End If
            Return _Ort
        End Get
    End Property

    ''' <summary>
    ''' False both when no place is linked and when the linked place has no geometry.
    ''' </summary>
    Public ReadOnly Property HasGeometry() As Boolean
        Get
            If Me.Ort IsNot Nothing Then
                If Me.Ort.Geometry Is Nothing Then Return False
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Assigning Nothing is ignored. Every other assignment runs InitControl again, even when the
    ''' same instance is passed.
    ''' </summary>
    Public Shadows Property Application() As clsApplication
        Set(ByVal value As clsApplication)
            If value Is Nothing Then Exit Property
            _App = value
            InitControl()
        End Set
        Get
            Return _App
        End Get
    End Property

    ''' <summary>
    ''' The setter always refreshes the buttons and raises the event, even when the value is
    ''' unchanged.
    ''' </summary>
    Public Property IsWriteProtected() As Boolean
        Set(ByVal value As Boolean)
            _IsWriteProtected = value
            RefreshButtons()
            RaiseEvent IsWriteProtectedChanged()
        End Set
        Get
            Return _IsWriteProtected
        End Get
    End Property

    Public ReadOnly Property IsLocked() As Boolean
        Get
            Return _IsLocked
        End Get
    End Property


    ''' <summary>
    ''' The GUID is returned normalised through FormatGUID_Std. The other members here compare it
    ''' with GUID_Empty and GUID_Equal rather than with plain string equality.
    ''' </summary>
    Public ReadOnly Property GUID_Daten() As String
        Get
            Return FormatGUID_Std(_GUID_Daten)
        End Get
    End Property

    ''' <summary>
    ''' Beobachtung reads this value, while CanShowAnzahlWolf, CanShowGenetikWolf and
    ''' MonitoringDaten read ID_AddIn_Daten.
    ''' </summary>
    Public Property ID_AddIn() As eAddInType = eAddInType.Unbekannt

    Public ReadOnly Property ID_AddIn_Daten() As eAddInType
        Get
            Return _ID_AddIn_Daten
        End Get
    End Property

    ''' <summary>
    ''' Setting the current value again does nothing. A new value is saved to the registry as CStr
    ''' of the enum, then the design, the map and the Fundpunkt data are refreshed in that order.
    ''' </summary>
    Public Property DetailModus() As eDetailModus
        Set(ByVal value As eDetailModus)
            If value = _DetailModus Then Exit Property
            _DetailModus = value
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, NameOf(DetailModus), CStr(_DetailModus))
            Me.RefreshDesign()
            Me.RefreshMap()
            Me.RefreshDataFundpunkt()
        End Set
        Get
            Return _DetailModus
        End Get
    End Property

    ''' <summary>
    ''' Gives the mode actually used. GenetikWolf or AnzahlWolf fall back to GMapViewer when the
    ''' add-in type cannot show them. For example, AnzahlWolf with Fischotter_Monitoring yields
    ''' GMapViewer while the stored DetailModus stays AnzahlWolf.
    ''' </summary>
    Public ReadOnly Property DetailModusInt As eDetailModus
        Get
            Select Case DetailModus
                Case eDetailModus.GenetikWolf
                    If CanShowGenetikWolf = True Then
                        Return eDetailModus.GenetikWolf
                    End If
                    Return eDetailModus.GMapViewer
                Case eDetailModus.AnzahlWolf
                    If CanShowAnzahlWolf = True Then
                        Return eDetailModus.AnzahlWolf
                    End If
                    Return eDetailModus.GMapViewer
            End Select
            Return Me.DetailModus
        End Get
    End Property

End Class
