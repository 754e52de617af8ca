' Holds the map view options for one application instance and keeps them in that application's
' registry under fixed section and value names. The constructor and the Application setter fill
' the fields through LoadData. LoadData reads each value with the current property as its
' fallback, so the field initializers act as first-run defaults. Callers change options through
' the properties, and most of them reject an undefined enum or out-of-range value by keeping the
' old one. Store writes everything back under the same keys, and CheckZeitraume runs in both
' LoadData and Store so the period boundaries are ascending at each persistence step. Both paths
' need a non-null application, because each one starts by taking that application's registry
' object.
#Region "Imports"

Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles


#End Region

''' <summary>
''' Adding a setting takes four matching pieces: a field with its default, a property, a read in
''' LoadData and a write in Store, both using the same section and value name. If the read is left
''' out, the value is saved but never comes back. If the write is left out, the value is loaded but
''' changes are lost.
''' </summary>
Public Class clsMapViewSettings

#Region "Private Member"
    ''' <summary>
    ''' Every value sits under this app title and one of the sections below. The other sections are
    ''' backslash subkeys of cSection. Changing any of these strings moves where settings are read
    ''' and written, so values saved earlier are no longer found.
    ''' </summary>
    Private Const cAppTitle As String = "MultiBaseCS"
    ''' <summary>
    ''' The main section holds the caption and legend flags, the grid colour and size, the map type
    ''' and the last user map string, each stored under its property name.
    ''' </summary>
    Private Const cSection As String = "MapViewSettings"
    ''' <summary>
    ''' Only the first three boundaries are read and written here, under the value names
    ''' Zeitraum_Jahr1 to Zeitraum_Jahr3.
    ''' </summary>
    Private Const cSectionZeitraum As String = "MapViewSettings\Zeitraum"
    ''' <summary>
    ''' Unlike the other period sections, this one uses words rather than indexes as value names:
    ''' MapDiagramColor and MapDiagramSize.
    ''' </summary>
    Private Const cSectionZeitraumDiagramm As String = "MapViewSettings\ZeitraumkartenDiagramme"
    ''' <summary>
    ''' This section and the three after it use the value names "0" to "4", one per period. The same
    ''' index therefore reaches a period's size, gradient flag, colour and export icon size.
    ''' </summary>
    Private Const cSectionZeitraumPointSize As String = "MapViewSettings\ZeitraumkartenPointSize"
    Private Const cSectionZeitraumVerlauf As String = "MapViewSettings\ZeitraumkartenVerlauf"
    Private Const cSectionZeitraumColor As String = "MapViewSettings\ZeitraumkartenColor"
    Private Const cSectionZeitraumIconSizeExport As String = "MapViewSettings\ZeitraumkartenIconSizeExport"

    ''' <summary>
    ''' Sections for the per-zoom-level point settings. Their value names are the level numbers "0",
    ''' "1", "2", "4", "16", "64" and "256", which match the property suffixes.
    ''' </summary>
    Private Const cSectionPunktPointSize As String = "MapViewSettings\PunktPointSize"
    Private Const cSectionPunktColor As String = "MapViewSettings\PunktColor"
    Private Const cSectionPunktVerlauf As String = "MapViewSettings\PunktVerlauf"

    ''' <summary>
    ''' Set by the constructor and by the Application setter before LoadData runs. LoadData and
    ''' Store both dereference it without a null check.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' Both flags start True. Store writes them as the text "1" or "0", and LoadData reads them
    ''' back with the current flag as fallback.
    ''' </summary>
    Private _IsAutoMapCaption As Boolean = True
    Private _IsAutoMapLegend As Boolean = True
    ''' <summary>
    ''' The TKGitterColor getter falls back to this same C_Dark_Grey if the field ever holds an
    ''' undefined value.
    ''' </summary>
    Private _TKGitterColor As eFundpunkte = eFundpunkte.C_Dark_Grey
    ''' <summary>
    ''' Starts at 0, which is outside the accepted 1 to 5, so TKGitterSize reads as 1 until a valid
    ''' value is set or loaded. LoadData therefore passes 1 as the fallback.
    ''' </summary>
    Private _TKGitterSize As Integer
    ''' <summary>
    ''' MapType has no validating getter, so this initial OhneBezug is exactly what LoadData passes
    ''' as the fallback on first run.
    ''' </summary>
    Private _MapType As Enums.eBundeslandMaps = Enums.eBundeslandMaps.OhneBezug
    ''' <summary>
    ''' Starts empty. On first run LoadData therefore falls back to the empty string, and the first
    ''' Store writes it.
    ''' </summary>
    Private _LastLoadedUserMaps As String = ""

    ''' <summary>
    ''' Period boundaries. CheckZeitraume keeps them strictly ascending whenever settings are loaded
    ''' or stored.
    ''' </summary>
    Private _Zeitraum_Jahr1 As Integer = 1960
    Private _Zeitraum_Jahr2 As Integer = 1980
    Private _Zeitraum_Jahr3 As Integer = 2000
    ''' <summary>
    ''' The fourth boundary has no public property and is neither read nor written by LoadData or
    ''' Store, so only CheckZeitraume changes it. With the defaults 1960, 1980 and 2000 it stays
    ''' 2010. If a stored third year of 2015 is loaded, it becomes 2016 for this instance.
    ''' </summary>
    Private _Zeitraum_Jahr4 As Integer = 2010
    ''' <summary>
    ''' Per-period values use index 0 to 4, matching the value names "0" to "4" in the Zeitraum
    ''' sections.
    ''' </summary>
    Private _Zeitraum_PointSize_Z0 As eFundpunkteSize = eFundpunkteSize.Size_18
    ''' <summary>
    ''' The size names step down by two, from Size_18 for period 0 to Size_10 for period 4. Each
    ''' Zeitraum_PointSize getter returns the same value as its fallback.
    ''' </summary>
    Private _Zeitraum_PointSize_Z1 As eFundpunkteSize = eFundpunkteSize.Size_16
    Private _Zeitraum_PointSize_Z2 As eFundpunkteSize = eFundpunkteSize.Size_14
    Private _Zeitraum_PointSize_Z3 As eFundpunkteSize = eFundpunkteSize.Size_12
    Private _Zeitraum_PointSize_Z4 As eFundpunkteSize = eFundpunkteSize.Size_10
    ''' <summary>
    ''' Period colours run from J_Black for period 0 to G_Dark_Red for period 4. Each Zeitraum_Color
    ''' getter uses the same value as its fallback, so a default changed here must also change
    ''' there.
    ''' </summary>
    Private _Zeitraum_Color_Z0 As eFundpunkte = eFundpunkte.J_Black
    Private _Zeitraum_Color_Z1 As eFundpunkte = eFundpunkte.C_Dark_Grey
    Private _Zeitraum_Color_Z2 As eFundpunkte = eFundpunkte.D_Light_Grey
    Private _Zeitraum_Color_Z3 As eFundpunkte = eFundpunkte.F_Dark_Orange
    Private _Zeitraum_Color_Z4 As eFundpunkte = eFundpunkte.G_Dark_Red
    ''' <summary>
    ''' Per-period gradient flags all start True and are saved as "1" or "0" under the
    ''' ZeitraumkartenVerlauf section.
    ''' </summary>
    Private _Zeitraum_Verlauf_Z0 As Boolean = True
    Private _Zeitraum_Verlauf_Z1 As Boolean = True
    Private _Zeitraum_Verlauf_Z2 As Boolean = True
    Private _Zeitraum_Verlauf_Z3 As Boolean = True
    Private _Zeitraum_Verlauf_Z4 As Boolean = True
    ''' <summary>
    ''' Export icon sizes fall from 50 for period 0 to 10 for period 4 in steps of 10. Their
    ''' properties have no fallback getter, so these initializers are the only defaults.
    ''' </summary>
    Private _Zeitraum_IconSize_Export_Z0 As Integer = 50
    Private _Zeitraum_IconSize_Export_Z1 As Integer = 40
    Private _Zeitraum_IconSize_Export_Z2 As Integer = 30
    Private _Zeitraum_IconSize_Export_Z3 As Integer = 20
    Private _Zeitraum_IconSize_Export_Z4 As Integer = 10

    ''' <summary>
    ''' These are the two values under the ZeitraumkartenDiagramme section. Only the colour has a
    ''' property that checks its input.
    ''' </summary>
    Private _MapDiagramColor As eFundpunkte = eFundpunkte.B_Light_Blue
    Private _MapDiagramSize As Integer = 8

    ''' <summary>
    ''' Suffixes 0, 1, 2, 4, 16, 64 and 256 identify the zoom levels. Each suffix has its own size,
    ''' colour and gradient flag, and the same number is used as the registry value name.
    ''' </summary>
    Private _PointSize_0 As eFundpunkteSize = eFundpunkteSize.Size_8
    ''' <summary>
    ''' Level 0 and levels 4 to 256 default to Size_8, level 2 to Size_10 and level 1 to Size_16.
    ''' The PointSize getters use exactly these values as fallbacks.
    ''' </summary>
    Private _PointSize_256 As eFundpunkteSize = eFundpunkteSize.Size_8
    Private _PointSize_64 As eFundpunkteSize = eFundpunkteSize.Size_8
    Private _PointSize_16 As eFundpunkteSize = eFundpunkteSize.Size_8
    Private _PointSize_4 As eFundpunkteSize = eFundpunkteSize.Size_8
    Private _PointSize_2 As eFundpunkteSize = eFundpunkteSize.Size_10
    Private _PointSize_1 As eFundpunkteSize = eFundpunkteSize.Size_16

    ''' <summary>
    ''' All seven zoom-level colours default to A_Dark_Blue, which is also the fallback in every
    ''' PointColor getter.
    ''' </summary>
    Private _PointColor_0 As eFundpunkte = eFundpunkte.A_Dark_Blue
    Private _PointColor_256 As eFundpunkte = eFundpunkte.A_Dark_Blue
    Private _PointColor_64 As eFundpunkte = eFundpunkte.A_Dark_Blue
    Private _PointColor_16 As eFundpunkte = eFundpunkte.A_Dark_Blue
    Private _PointColor_4 As eFundpunkte = eFundpunkte.A_Dark_Blue
    Private _PointColor_2 As eFundpunkte = eFundpunkte.A_Dark_Blue
    Private _PointColor_1 As eFundpunkte = eFundpunkte.A_Dark_Blue

    ''' <summary>
    ''' All seven zoom-level gradient flags start True. They are saved as "1" or "0" under the
    ''' PunktVerlauf section, with the level number as value name.
    ''' </summary>
    Private _PointVerlauf_0 As Boolean = True
    Private _PointVerlauf_256 As Boolean = True
    Private _PointVerlauf_64 As Boolean = True
    Private _PointVerlauf_16 As Boolean = True
    Private _PointVerlauf_4 As Boolean = True
    Private _PointVerlauf_2 As Boolean = True
    Private _PointVerlauf_1 As Boolean = True

#End Region

#Region "Public Member"


    ''' <summary>
    ''' Assigning a new application reloads every setting from that application's registry, so any
    ''' unsaved changes made through the other properties are replaced.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            ' Returns the stored reference only. Reading the property does not reload anything.
            Application = _App
        End Get
        Set(value As clsApplication)
            ' _App is assigned before LoadData so the reload reads the new application's registry.
            ' If LoadData throws, the new reference stays assigned and only the settings read
            ' before the failure have been replaced. With Nothing that is none of them, because
            ' the first statement of LoadData fails.
            _App = value
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' The same pattern is used for every enum-typed property. The setter silently ignores a value
    ''' the enum does not define and keeps the old one. The getter returns the default if the field
    ''' ever holds an undefined value. No exception is raised in either case, so a caller cannot
    ''' tell that an assignment was rejected.
    ''' </summary>
    Public Property PointSize_0 As eFundpunkteSize
        Get
            ' This fallback equals the field's initial value. Change both together, or the default
            ' differs between first run and recovery from an undefined value.
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), _PointSize_0) Then Return eFundpunkteSize.Size_8
            ' Reached whenever the field holds a defined member. Since the setter admits nothing
            ' else, this is the normal path.
            Return _PointSize_0
        End Get
        Set(value As eFundpunkteSize)
            ' Exit Property leaves the field untouched. An undefined number handed in by LoadData
            ' from the registry therefore keeps the previous size, not just the caller's value.
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), value) Then Exit Property
            _PointSize_0 = value
        End Set
    End Property
    Public Property PointSize_1 As eFundpunkteSize
        Get
            ' Level 1 falls back to Size_16, matching _PointSize_1 and differing from the Size_8
            ' used by most other levels.
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), _PointSize_1) Then Return eFundpunkteSize.Size_16
            Return _PointSize_1
        End Get
        Set(value As eFundpunkteSize)
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), value) Then Exit Property
            _PointSize_1 = value
        End Set
    End Property
    Public Property PointSize_2 As eFundpunkteSize
        Get
            ' Level 2 falls back to Size_10, matching its field initializer.
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), _PointSize_2) Then Return eFundpunkteSize.Size_10
            Return _PointSize_2
        End Get
        Set(value As eFundpunkteSize)
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), value) Then Exit Property
            _PointSize_2 = value
        End Set
    End Property
    Public Property PointSize_4 As eFundpunkteSize
        Get
            ' Levels 4, 16, 64 and 256 share the Size_8 fallback of level 0, so their getters look
            ' alike but must still track their own initializers.
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), _PointSize_4) Then Return eFundpunkteSize.Size_8
            Return _PointSize_4
        End Get
        Set(value As eFundpunkteSize)
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), value) Then Exit Property
            _PointSize_4 = value
        End Set
    End Property
    Public Property PointSize_16 As eFundpunkteSize
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), _PointSize_16) Then Return eFundpunkteSize.Size_8
            Return _PointSize_16
        End Get
        Set(value As eFundpunkteSize)
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), value) Then Exit Property
            _PointSize_16 = value
        End Set
    End Property
    Public Property PointSize_64 As eFundpunkteSize
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), _PointSize_64) Then Return eFundpunkteSize.Size_8
            Return _PointSize_64
        End Get
        Set(value As eFundpunkteSize)
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), value) Then Exit Property
            _PointSize_64 = value
        End Set
    End Property
    Public Property PointSize_256 As eFundpunkteSize
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), _PointSize_256) Then Return eFundpunkteSize.Size_8
            Return _PointSize_256
        End Get
        Set(value As eFundpunkteSize)
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), value) Then Exit Property
            _PointSize_256 = value
        End Set
    End Property

    Public Property PointColor_0 As eFundpunkte
        Get
            ' Every PointColor getter has the A_Dark_Blue fallback, so an undefined field reads as
            ' the first-run colour on every level.
            If Not [Enum].IsDefined(GetType(eFundpunkte), _PointColor_0) Then Return eFundpunkte.A_Dark_Blue
            Return _PointColor_0
        End Get
        Set(value As eFundpunkte)
            ' An undefined colour, whether from a caller or from the registry during LoadData,
            ' stops here and the old colour stays.
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _PointColor_0 = value
        End Set
    End Property
    Public Property PointColor_1 As eFundpunkte
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkte), _PointColor_1) Then Return eFundpunkte.A_Dark_Blue
            Return _PointColor_1
        End Get
        Set(value As eFundpunkte)
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _PointColor_1 = value
        End Set
    End Property
    Public Property PointColor_2 As eFundpunkte
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkte), _PointColor_2) Then Return eFundpunkte.A_Dark_Blue
            Return _PointColor_2
        End Get
        Set(value As eFundpunkte)
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _PointColor_2 = value
        End Set
    End Property
    Public Property PointColor_4 As eFundpunkte
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkte), _PointColor_4) Then Return eFundpunkte.A_Dark_Blue
            Return _PointColor_4
        End Get
        Set(value As eFundpunkte)
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _PointColor_4 = value
        End Set
    End Property
    Public Property PointColor_16 As eFundpunkte
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkte), _PointColor_16) Then Return eFundpunkte.A_Dark_Blue
            Return _PointColor_16
        End Get
        Set(value As eFundpunkte)
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _PointColor_16 = value
        End Set
    End Property
    Public Property PointColor_64 As eFundpunkte
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkte), _PointColor_64) Then Return eFundpunkte.A_Dark_Blue
            Return _PointColor_64
        End Get
        Set(value As eFundpunkte)
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _PointColor_64 = value
        End Set
    End Property
    Public Property PointColor_256 As eFundpunkte
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkte), _PointColor_256) Then Return eFundpunkte.A_Dark_Blue
            Return _PointColor_256
        End Get
        Set(value As eFundpunkte)
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _PointColor_256 = value
        End Set
    End Property


    ''' <summary>
    ''' Gradient flags have no validation, so any Boolean is kept. Store turns each flag into "1" or
    ''' "0" under the level number.
    ''' </summary>
    Public Property PointVerlauf_0 As Boolean
        Get
            PointVerlauf_0 = _PointVerlauf_0
        End Get
        Set(value As Boolean)
            _PointVerlauf_0 = value
        End Set
    End Property

    ''' <summary>
    ''' These properties are declared in the order 256, 64, 16, 4, 2, 1, while LoadData and Store
    ''' handle them in ascending order. The order has no effect, because each value has its own
    ''' name.
    ''' </summary>
    Public Property PointVerlauf_256 As Boolean
        Get
            PointVerlauf_256 = _PointVerlauf_256
        End Get
        Set(value As Boolean)
            _PointVerlauf_256 = value
        End Set
    End Property

    Public Property PointVerlauf_64 As Boolean
        Get
            PointVerlauf_64 = _PointVerlauf_64
        End Get
        Set(value As Boolean)
            _PointVerlauf_64 = value
        End Set
    End Property

    Public Property PointVerlauf_16 As Boolean
        Get
            PointVerlauf_16 = _PointVerlauf_16
        End Get
        Set(value As Boolean)
            _PointVerlauf_16 = value
        End Set
    End Property

    Public Property PointVerlauf_4 As Boolean
        Get
            PointVerlauf_4 = _PointVerlauf_4
        End Get
        Set(value As Boolean)
            _PointVerlauf_4 = value
        End Set
    End Property

    Public Property PointVerlauf_2 As Boolean
        Get
            PointVerlauf_2 = _PointVerlauf_2
        End Get
        Set(value As Boolean)
            _PointVerlauf_2 = value
        End Set
    End Property

    Public Property PointVerlauf_1 As Boolean
        Get
            PointVerlauf_1 = _PointVerlauf_1
        End Get
        Set(value As Boolean)
            _PointVerlauf_1 = value
        End Set
    End Property

    ''' <summary>
    ''' Saved under the main MapViewSettings section as "1" or "0", and read back with the current
    ''' flag as fallback.
    ''' </summary>
    Public Property IsAutoMapCaption As Boolean
        Get
            IsAutoMapCaption = _IsAutoMapCaption
        End Get
        Set(value As Boolean)
            _IsAutoMapCaption = value
        End Set
    End Property

    ''' <summary>
    ''' Same storage pattern as the caption flag, under the value name IsAutoMapLegend.
    ''' </summary>
    Public Property IsAutoMapLegend As Boolean
        Get
            IsAutoMapLegend = _IsAutoMapLegend
        End Get
        Set(value As Boolean)
            _IsAutoMapLegend = value
        End Set
    End Property

    Public Property TKGitterColor As eFundpunkte
        Get
            ' Falls back to C_Dark_Grey, the field's initial value, if the field is undefined.
            ' Because LoadData passes this getter's value as its fallback, a missing registry
            ' value also yields C_Dark_Grey.
            If Not [Enum].IsDefined(GetType(eFundpunkte), _TKGitterColor) Then Return eFundpunkte.C_Dark_Grey
            Return _TKGitterColor
        End Get
        Set(value As eFundpunkte)
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _TKGitterColor = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts only 1 to 5. Values outside that range are dropped without error, and an
    ''' out-of-range field reads back as 1.
    ''' </summary>
    Public Property TKGitterSize As Integer
        Get
            ' Example: a field of 3 returns 3. The initial 0 returns 1. A 6 cannot reach the
            ' field, because the setter stops it.
            If _TKGitterSize < 1 Or _TKGitterSize > 5 Then Return 1
            Return _TKGitterSize
        End Get
        Set(value As Integer)
            ' Two separate guards: 0 or below stops at the first and 6 or above at the second, so
            ' only 1 to 5 reach the assignment.
            If value < 1 Then Exit Property
            If value > 5 Then Exit Property
            _TKGitterSize = value
        End Set
    End Property
    ''' <summary>
    ''' No validity check. Any eBundeslandMaps value, defined or not, is kept and stored as given.
    ''' </summary>
    Public Property MapType As Enums.eBundeslandMaps
        Get
            ' Returns whatever was last assigned or loaded, defined member or not.
            MapType = _MapType
        End Get
        Set(value As Enums.eBundeslandMaps)
            _MapType = value
        End Set
    End Property

    ''' <summary>
    ''' Kept and stored as given, including the empty string it starts with.
    ''' </summary>
    Public Property LastLoadedUserMaps As String
        Get
            ' No trimming or null check. Whatever string is assigned is what Store writes.
            LastLoadedUserMaps = _LastLoadedUserMaps
        End Get
        Set(value As String)
            _LastLoadedUserMaps = value
        End Set
    End Property
    ''' <summary>
    ''' The setter has no check. Ascending order among the years is only enforced by CheckZeitraume
    ''' during LoadData and Store. Between those calls, Zeitraum_Jahr_2 may be equal to or below
    ''' Zeitraum_Jahr_1.
    ''' </summary>
    Public Property Zeitraum_Jahr_1 As Integer
        Get
            ' Returns the raw field. Right after a caller sets an out-of-order boundary, it reads
            ' back unchanged until the next LoadData or Store.
            Zeitraum_Jahr_1 = _Zeitraum_Jahr1
        End Get
        Set(value As Integer)
            _Zeitraum_Jahr1 = value
        End Set
    End Property

    Public Property Zeitraum_Jahr_2 As Integer
        Get
            ' Can be set at or below Zeitraum_Jahr_1. Example: Jahr_1 1960 and Jahr_2 1955 become
            ' 1960 and 1961 at the next Store, and the raised value is what gets written.
            Zeitraum_Jahr_2 = _Zeitraum_Jahr2
        End Get
        Set(value As Integer)
            _Zeitraum_Jahr2 = value
        End Set
    End Property
    ''' <summary>
    ''' The last boundary with a property. Raising it to 2012 makes CheckZeitraume push the hidden
    ''' fourth boundary from 2010 to 2013 at the next LoadData or Store.
    ''' </summary>
    Public Property Zeitraum_Jahr_3 As Integer
        Get
            Zeitraum_Jahr_3 = _Zeitraum_Jahr3
        End Get
        Set(value As Integer)
            _Zeitraum_Jahr3 = value
        End Set
    End Property

    Public Property Zeitraum_PointSize_0 As eFundpunkteSize
        Get
            ' The fallbacks for periods 0 to 4 are Size_18, Size_16, Size_14, Size_12 and Size_10,
            ' each equal to its field initializer.
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), _Zeitraum_PointSize_Z0) Then Return eFundpunkteSize.Size_18
            Return _Zeitraum_PointSize_Z0
        End Get
        Set(value As eFundpunkteSize)
            ' As with the other enum setters, an undefined size leaves this period's current size
            ' unchanged and raises no error.
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), value) Then Exit Property
            _Zeitraum_PointSize_Z0 = value
        End Set
    End Property
    Public Property Zeitraum_PointSize_1 As eFundpunkteSize
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), _Zeitraum_PointSize_Z1) Then Return eFundpunkteSize.Size_16
            Return _Zeitraum_PointSize_Z1
        End Get
        Set(value As eFundpunkteSize)
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), value) Then Exit Property
            _Zeitraum_PointSize_Z1 = value
        End Set
    End Property

    Public Property Zeitraum_PointSize_2 As eFundpunkteSize
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), _Zeitraum_PointSize_Z2) Then Return eFundpunkteSize.Size_14
            Return _Zeitraum_PointSize_Z2
        End Get
        Set(value As eFundpunkteSize)
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), value) Then Exit Property
            _Zeitraum_PointSize_Z2 = value
        End Set
    End Property

    Public Property Zeitraum_PointSize_3 As eFundpunkteSize
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), _Zeitraum_PointSize_Z3) Then Return eFundpunkteSize.Size_12
            Return _Zeitraum_PointSize_Z3
        End Get
        Set(value As eFundpunkteSize)
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), value) Then Exit Property
            _Zeitraum_PointSize_Z3 = value
        End Set
    End Property

    Public Property Zeitraum_PointSize_4 As eFundpunkteSize
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), _Zeitraum_PointSize_Z4) Then Return eFundpunkteSize.Size_10
            Return _Zeitraum_PointSize_Z4
        End Get
        Set(value As eFundpunkteSize)
            If Not [Enum].IsDefined(GetType(eFundpunkteSize), value) Then Exit Property
            _Zeitraum_PointSize_Z4 = value
        End Set
    End Property
    Public Property Zeitraum_Color_0 As eFundpunkte
        Get
            ' The colour fallbacks for periods 0 to 4 are J_Black, C_Dark_Grey, D_Light_Grey,
            ' F_Dark_Orange and G_Dark_Red, repeating the field initializers.
            If Not [Enum].IsDefined(GetType(eFundpunkte), _Zeitraum_Color_Z0) Then Return eFundpunkte.J_Black
            Return _Zeitraum_Color_Z0
        End Get
        Set(value As eFundpunkte)
            ' An undefined colour is dropped here, which is also how LoadData keeps the default
            ' when the registry holds an unknown number.
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _Zeitraum_Color_Z0 = value
        End Set
    End Property
    Public Property Zeitraum_Color_1 As eFundpunkte
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkte), _Zeitraum_Color_Z1) Then Return eFundpunkte.C_Dark_Grey
            Return _Zeitraum_Color_Z1
        End Get
        Set(value As eFundpunkte)
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _Zeitraum_Color_Z1 = value
        End Set
    End Property

    Public Property Zeitraum_Color_2 As eFundpunkte
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkte), _Zeitraum_Color_Z2) Then Return eFundpunkte.D_Light_Grey
            Return _Zeitraum_Color_Z2
        End Get
        Set(value As eFundpunkte)
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _Zeitraum_Color_Z2 = value
        End Set
    End Property


    Public Property Zeitraum_Color_3 As eFundpunkte
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkte), _Zeitraum_Color_Z3) Then Return eFundpunkte.F_Dark_Orange
            Return _Zeitraum_Color_Z3
        End Get
        Set(value As eFundpunkte)
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _Zeitraum_Color_Z3 = value
        End Set
    End Property
    Public Property Zeitraum_Color_4 As eFundpunkte
        Get
            If Not [Enum].IsDefined(GetType(eFundpunkte), _Zeitraum_Color_Z4) Then Return eFundpunkte.G_Dark_Red
            Return _Zeitraum_Color_Z4
        End Get
        Set(value As eFundpunkte)
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _Zeitraum_Color_Z4 = value
        End Set
    End Property
    Public Property Zeitraum_Verlauf_0 As Boolean
        Get
            ' The period gradient flags are unchecked Booleans, saved as "1" or "0" with the
            ' period index as value name.
            Zeitraum_Verlauf_0 = _Zeitraum_Verlauf_Z0
        End Get
        Set(value As Boolean)
            _Zeitraum_Verlauf_Z0 = value
        End Set
    End Property
    Public Property Zeitraum_Verlauf_1 As Boolean
        Get
            Zeitraum_Verlauf_1 = _Zeitraum_Verlauf_Z1
        End Get
        Set(value As Boolean)
            _Zeitraum_Verlauf_Z1 = value
        End Set
    End Property
    Public Property Zeitraum_Verlauf_2 As Boolean
        Get
            Zeitraum_Verlauf_2 = _Zeitraum_Verlauf_Z2
        End Get
        Set(value As Boolean)
            _Zeitraum_Verlauf_Z2 = value
        End Set
    End Property

    Public Property Zeitraum_Verlauf_3 As Boolean
        Get
            Zeitraum_Verlauf_3 = _Zeitraum_Verlauf_Z3
        End Get
        Set(value As Boolean)
            _Zeitraum_Verlauf_Z3 = value
        End Set
    End Property

    Public Property Zeitraum_Verlauf_4 As Boolean
        Get
            Zeitraum_Verlauf_4 = _Zeitraum_Verlauf_Z4
        End Get
        Set(value As Boolean)
            _Zeitraum_Verlauf_Z4 = value
        End Set
    End Property

    ''' <summary>
    ''' Any integer is accepted, zero or negative included, and written to the registry unchanged.
    ''' </summary>
    Public Property Zeitraum_IconSize_Export_0 As Integer
        Get
            Zeitraum_IconSize_Export_0 = _Zeitraum_IconSize_Export_Z0
        End Get
        Set(value As Integer)
            _Zeitraum_IconSize_Export_Z0 = value
        End Set
    End Property

    Public Property Zeitraum_IconSize_Export_1 As Integer
        Get
            ' Period 1 starts at 40. Like the other export sizes it has no bounds, and nothing
            ' keeps the sizes descending from period to period.
            Zeitraum_IconSize_Export_1 = _Zeitraum_IconSize_Export_Z1
        End Get
        Set(value As Integer)
            _Zeitraum_IconSize_Export_Z1 = value
        End Set
    End Property

    Public Property Zeitraum_IconSize_Export_2 As Integer
        Get
            Zeitraum_IconSize_Export_2 = _Zeitraum_IconSize_Export_Z2
        End Get
        Set(value As Integer)
            _Zeitraum_IconSize_Export_Z2 = value
        End Set
    End Property

    Public Property Zeitraum_IconSize_Export_3 As Integer
        Get
            Zeitraum_IconSize_Export_3 = _Zeitraum_IconSize_Export_Z3
        End Get
        Set(value As Integer)
            _Zeitraum_IconSize_Export_Z3 = value
        End Set
    End Property

    Public Property Zeitraum_IconSize_Export_4 As Integer
        Get
            ' Period 4 starts at 10, the smallest export default. A caller may still set it above
            ' the other periods' sizes.
            Zeitraum_IconSize_Export_4 = _Zeitraum_IconSize_Export_Z4
        End Get
        Set(value As Integer)
            _Zeitraum_IconSize_Export_Z4 = value
        End Set
    End Property

    Public Property MapDiagramColor As eFundpunkte
        Get
            ' Falls back to B_Light_Blue, the field's initial value, so a missing or rejected
            ' registry value ends up as B_Light_Blue.
            If Not [Enum].IsDefined(GetType(eFundpunkte), _MapDiagramColor) Then Return eFundpunkte.B_Light_Blue
            Return _MapDiagramColor
        End Get
        Set(value As eFundpunkte)
            If Not [Enum].IsDefined(GetType(eFundpunkte), value) Then Exit Property
            _MapDiagramColor = value
        End Set
    End Property

    ''' <summary>
    ''' No range check. The value is kept and stored as given.
    ''' </summary>
    Public Property MapDiagramSize As Integer
        Get
            ' Any integer is kept, zero and negative included. Store writes it under
            ' ZeitraumkartenDiagramme next to the colour.
            MapDiagramSize = _MapDiagramSize
        End Get
        Set(value As Integer)
            _MapDiagramSize = value
        End Set
    End Property

#End Region

#Region "Private Methoden"


    ''' <summary>
    ''' Forces the four period boundaries into strictly ascending order, each at least one year
    ''' above the one before. Each check reads the value the previous check may just have raised, so
    ''' the three steps must run in this order. Example: 1960, 1950, 1950, 2010 becomes 1960, 1961,
    ''' 1962, 2010. With 1960, 1950, 2020, 2010 the years become 1960, 1961, 2020, 2021.
    ''' </summary>
    Private Sub CheckZeitraume()
        ' Uses <= so an equal pair is split as well: 1960 and 1960 become 1960 and 1961.
        If _Zeitraum_Jahr2 <= _Zeitraum_Jahr1 Then
            _Zeitraum_Jahr2 = _Zeitraum_Jahr1 + 1
        End If
        ' Compares with Jahr2 as it may just have been raised. If 1950 became 1961 above, a Jahr3
        ' of 1955 now becomes 1962.
        If _Zeitraum_Jahr3 <= _Zeitraum_Jahr2 Then
            _Zeitraum_Jahr3 = _Zeitraum_Jahr2 + 1
        End If
        ' The fourth boundary is adjusted only here. With Jahr3 and Jahr4 both at 2010, Jahr4
        ' becomes 2011.
        If _Zeitraum_Jahr4 <= _Zeitraum_Jahr3 Then
            _Zeitraum_Jahr4 = _Zeitraum_Jahr3 + 1
        End If
    End Sub
    ''' <summary>
    ''' Reads every setting through its public setter and passes the current property value as the
    ''' fallback, so the field initializers serve as the first-run defaults. A stored enum or grid
    ''' size that the setter rejects leaves the previous value in place and raises no error. _App
    ''' must be set, otherwise the first line throws a NullReferenceException.
    ''' </summary>
    Private Sub LoadData()
        ' Fetched once and reused for every read below. Because this is the first statement, a
        ' failure here leaves every field as it was.
        Dim Reg As clsRegistry = _App.NetObjects.Registry

        ' Each read passes the current getter value, not the raw field, so a normalised default is
        ' what a missing registry value produces.
        Me.IsAutoMapCaption = Reg.Get34uAppSetting(cAppTitle, cSection, "IsAutoMapCaption", Me.IsAutoMapCaption)
        Me.IsAutoMapLegend = Reg.Get34uAppSetting(cAppTitle, cSection, "IsAutoMapLegend", Me.IsAutoMapLegend)
        Me.TKGitterColor = Reg.Get34uAppSetting(cAppTitle, cSection, "TKGitterColor", Me.TKGitterColor)
        ' On first run the field is 0, so the getter supplies 1 as fallback. A stored 7 is
        ' rejected by the setter, and the field stays 0 while still reading as 1.
        Me.TKGitterSize = Reg.Get34uAppSetting(cAppTitle, cSection, "TKGitterSize", Me.TKGitterSize)
        ' No check exists for the map type, so any number returned here is assigned as it is.
        Me.MapType = Reg.Get34uAppSetting(cAppTitle, cSection, "MapType", Me.MapType)
        ' The empty initial string is the fallback when no user map has been stored yet.
        Me.LastLoadedUserMaps = Reg.Get34uAppSetting(cAppTitle, cSection, "LastLoadedUserMaps", Me.LastLoadedUserMaps)

        ' The years are read without any check. Their order is repaired right after the third
        ' read.
        Me.Zeitraum_Jahr_1 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraum, "Zeitraum_Jahr1", Me.Zeitraum_Jahr_1)
        Me.Zeitraum_Jahr_2 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraum, "Zeitraum_Jahr2", Me.Zeitraum_Jahr_2)
        Me.Zeitraum_Jahr_3 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraum, "Zeitraum_Jahr3", Me.Zeitraum_Jahr_3)
        ' Runs as soon as the three years are read, so the boundaries are ascending before any
        ' later code can use them.
        CheckZeitraume()

        ' These reads pass through the checked setters, so a stored value outside eFundpunkteSize
        ' keeps the current default.
        Me.Zeitraum_PointSize_0 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumPointSize, "0", Me.Zeitraum_PointSize_0)
        Me.Zeitraum_PointSize_1 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumPointSize, "1", Me.Zeitraum_PointSize_1)
        Me.Zeitraum_PointSize_2 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumPointSize, "2", Me.Zeitraum_PointSize_2)
        Me.Zeitraum_PointSize_3 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumPointSize, "3", Me.Zeitraum_PointSize_3)
        Me.Zeitraum_PointSize_4 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumPointSize, "4", Me.Zeitraum_PointSize_4)

        ' Gradient flags were written as "1" or "0" text, and the current flag is the fallback for
        ' a missing value.
        Me.Zeitraum_Verlauf_0 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumVerlauf, "0", Me.Zeitraum_Verlauf_0)
        Me.Zeitraum_Verlauf_1 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumVerlauf, "1", Me.Zeitraum_Verlauf_1)
        Me.Zeitraum_Verlauf_2 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumVerlauf, "2", Me.Zeitraum_Verlauf_2)
        Me.Zeitraum_Verlauf_3 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumVerlauf, "3", Me.Zeitraum_Verlauf_3)
        Me.Zeitraum_Verlauf_4 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumVerlauf, "4", Me.Zeitraum_Verlauf_4)



        ' A stored colour outside eFundpunkte is rejected by the setter, and the current default
        ' stays.
        Me.Zeitraum_Color_0 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumColor, "0", Me.Zeitraum_Color_0)
        Me.Zeitraum_Color_1 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumColor, "1", Me.Zeitraum_Color_1)
        Me.Zeitraum_Color_2 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumColor, "2", Me.Zeitraum_Color_2)
        Me.Zeitraum_Color_3 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumColor, "3", Me.Zeitraum_Color_3)
        Me.Zeitraum_Color_4 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumColor, "4", Me.Zeitraum_Color_4)

        ' Export sizes go through unchecked setters, so a stored 0 or negative size is loaded as
        ' it is.
        Me.Zeitraum_IconSize_Export_0 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumIconSizeExport, "0", Me.Zeitraum_IconSize_Export_0)
        Me.Zeitraum_IconSize_Export_1 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumIconSizeExport, "1", Me.Zeitraum_IconSize_Export_1)
        Me.Zeitraum_IconSize_Export_2 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumIconSizeExport, "2", Me.Zeitraum_IconSize_Export_2)
        Me.Zeitraum_IconSize_Export_3 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumIconSizeExport, "3", Me.Zeitraum_IconSize_Export_3)
        Me.Zeitraum_IconSize_Export_4 = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumIconSizeExport, "4", Me.Zeitraum_IconSize_Export_4)

        ' The colour passes the IsDefined check in its setter. The size that follows does not.
        Me.MapDiagramColor = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumDiagramm, "MapDiagramColor", Me.MapDiagramColor)
        Me.MapDiagramSize = Reg.Get34uAppSetting(cAppTitle, cSectionZeitraumDiagramm, "MapDiagramSize", Me.MapDiagramSize)

        ' The zoom-level reads use the level number as value name, matching Store exactly. The
        ' order gradient, size, colour does not matter, because each read is independent.
        Me.PointVerlauf_0 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktVerlauf, "0", Me.PointVerlauf_0)
        Me.PointVerlauf_1 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktVerlauf, "1", Me.PointVerlauf_1)
        Me.PointVerlauf_2 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktVerlauf, "2", Me.PointVerlauf_2)
        Me.PointVerlauf_4 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktVerlauf, "4", Me.PointVerlauf_4)
        Me.PointVerlauf_16 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktVerlauf, "16", Me.PointVerlauf_16)
        Me.PointVerlauf_64 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktVerlauf, "64", Me.PointVerlauf_64)
        Me.PointVerlauf_256 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktVerlauf, "256", Me.PointVerlauf_256)

        ' The zoom-level reads follow the same rules as the period reads: an undefined stored enum
        ' value leaves the initial default in place.
        Me.PointSize_0 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktPointSize, "0", Me.PointSize_0)
        Me.PointSize_1 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktPointSize, "1", Me.PointSize_1)
        Me.PointSize_2 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktPointSize, "2", Me.PointSize_2)
        Me.PointSize_4 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktPointSize, "4", Me.PointSize_4)
        Me.PointSize_16 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktPointSize, "16", Me.PointSize_16)
        Me.PointSize_64 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktPointSize, "64", Me.PointSize_64)
        Me.PointSize_256 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktPointSize, "256", Me.PointSize_256)

        ' Colours are the last group read. If any earlier read throws, these and all later
        ' settings keep their previous values.
        Me.PointColor_0 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktColor, "0", Me.PointColor_0)
        Me.PointColor_1 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktColor, "1", Me.PointColor_1)
        Me.PointColor_2 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktColor, "2", Me.PointColor_2)
        Me.PointColor_4 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktColor, "4", Me.PointColor_4)
        Me.PointColor_16 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktColor, "16", Me.PointColor_16)
        Me.PointColor_64 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktColor, "64", Me.PointColor_64)
        Me.PointColor_256 = Reg.Get34uAppSetting(cAppTitle, cSectionPunktColor, "256", Me.PointColor_256)

        ' Only clears the local reference. The registry object comes from the application and is
        ' not disposed here.
        Reg = Nothing
    End Sub

#End Region

#Region "Public Subs"
    ''' <summary>
    ''' Writes each setting under the same section and value name that LoadData reads. If a key
    ''' string changes on only one side, the stored value is no longer found. _App must be set here
    ''' as well.
    ''' </summary>
    Public Sub Store()
        ' Normalises the years before writing, so the saved boundaries are always ascending even
        ' when the properties were set out of order.
        CheckZeitraume()
        ' Taken after CheckZeitraume, so the years are already normalised in memory even if
        ' getting the registry then fails.
        Dim Reg As clsRegistry = _App.NetObjects.Registry

        ' Booleans are written as the text "1" or "0". Any change to this form must stay readable
        ' by the Boolean reads in LoadData.
        Reg.Save34uAppSetting(cAppTitle, cSection, "IsAutoMapCaption", IIf(Me.IsAutoMapCaption = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSection, "IsAutoMapLegend", IIf(Me.IsAutoMapLegend = True, "1", "0"))
        ' The enum values come from the getters, so only defined members or the getters' fallbacks
        ' can be written.
        Reg.Save34uAppSetting(cAppTitle, cSection, "TKGitterColor", Me.TKGitterColor)
        ' Written through the getter, so an instance whose field is still at its initial 0 saves
        ' 1.
        Reg.Save34uAppSetting(cAppTitle, cSection, "TKGitterSize", Me.TKGitterSize)
        ' Written without a check, whatever value MapType currently holds.
        Reg.Save34uAppSetting(cAppTitle, cSection, "MapType", Me.MapType)
        Reg.Save34uAppSetting(cAppTitle, cSection, "LastLoadedUserMaps", Me.LastLoadedUserMaps)

        ' These boundaries are already ascending because CheckZeitraume ran at the top. Example:
        ' Jahr_1 2000 and Jahr_2 1990 are saved as 2000 and 2001.
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraum, "Zeitraum_Jahr1", Me.Zeitraum_Jahr_1)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraum, "Zeitraum_Jahr2", Me.Zeitraum_Jahr_2)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraum, "Zeitraum_Jahr3", Me.Zeitraum_Jahr_3)

        ' The value names "0" to "4" must match the reads in LoadData character for character.
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumPointSize, "0", Me.Zeitraum_PointSize_0)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumPointSize, "1", Me.Zeitraum_PointSize_1)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumPointSize, "2", Me.Zeitraum_PointSize_2)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumPointSize, "3", Me.Zeitraum_PointSize_3)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumPointSize, "4", Me.Zeitraum_PointSize_4)

        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumColor, "0", Me.Zeitraum_Color_0)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumColor, "1", Me.Zeitraum_Color_1)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumColor, "2", Me.Zeitraum_Color_2)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumColor, "3", Me.Zeitraum_Color_3)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumColor, "4", Me.Zeitraum_Color_4)

        ' Uses the same "1" or "0" encoding as the flags in the main section.
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumVerlauf, "0", IIf(Me.Zeitraum_Verlauf_0 = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumVerlauf, "1", IIf(Me.Zeitraum_Verlauf_1 = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumVerlauf, "2", IIf(Me.Zeitraum_Verlauf_2 = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumVerlauf, "3", IIf(Me.Zeitraum_Verlauf_3 = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumVerlauf, "4", IIf(Me.Zeitraum_Verlauf_4 = True, "1", "0"))

        ' Saved as raw integers, in whatever range the properties hold.
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumIconSizeExport, "0", Me.Zeitraum_IconSize_Export_0)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumIconSizeExport, "1", Me.Zeitraum_IconSize_Export_1)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumIconSizeExport, "2", Me.Zeitraum_IconSize_Export_2)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumIconSizeExport, "3", Me.Zeitraum_IconSize_Export_3)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumIconSizeExport, "4", Me.Zeitraum_IconSize_Export_4)

        ' These names match the two reads from ZeitraumkartenDiagramme in LoadData.
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumDiagramm, "MapDiagramColor", Me.MapDiagramColor)
        Reg.Save34uAppSetting(cAppTitle, cSectionZeitraumDiagramm, "MapDiagramSize", Me.MapDiagramSize)

        ' The level names here are 0, 1, 2, 4, 16, 64 and 256, the same set and spelling LoadData
        ' reads.
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktVerlauf, "0", IIf(Me.PointVerlauf_0 = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktVerlauf, "1", IIf(Me.PointVerlauf_1 = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktVerlauf, "2", IIf(Me.PointVerlauf_2 = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktVerlauf, "4", IIf(Me.PointVerlauf_4 = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktVerlauf, "16", IIf(Me.PointVerlauf_16 = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktVerlauf, "64", IIf(Me.PointVerlauf_64 = True, "1", "0"))
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktVerlauf, "256", IIf(Me.PointVerlauf_256 = True, "1", "0"))

        ' The getters supply these values, so an undefined field would be written as its fallback
        ' size.
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktPointSize, "0", Me.PointSize_0)
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktPointSize, "1", Me.PointSize_1)
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktPointSize, "2", Me.PointSize_2)
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktPointSize, "4", Me.PointSize_4)
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktPointSize, "16", Me.PointSize_16)
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktPointSize, "64", Me.PointSize_64)
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktPointSize, "256", Me.PointSize_256)

        ' The final writes. If one of them throws, the earlier values are already saved and the
        ' later ones are not written in this call.
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktColor, "0", Me.PointColor_0)
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktColor, "1", Me.PointColor_1)
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktColor, "2", Me.PointColor_2)
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktColor, "4", Me.PointColor_4)
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktColor, "16", Me.PointColor_16)
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktColor, "64", Me.PointColor_64)
        Reg.Save34uAppSetting(cAppTitle, cSectionPunktColor, "256", Me.PointColor_256)

        ' Only the local reference is cleared, as in LoadData.
        Reg = Nothing
    End Sub
#End Region

#Region "Create/Dispose"
    ''' <summary>
    ''' Loads the stored settings immediately, so a new instance reflects the registry and not only
    ''' the field defaults. Application must not be Nothing.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        ' Assigned directly rather than through the Application property, but LoadData then runs
        ' the same way, so the result matches using the setter.
        _App = Application
        ' After this call every property either holds its stored value or keeps its default, and
        ' the period boundaries are ascending.
        LoadData()
    End Sub

#End Region

End Class
