' Holds a set of map view settings in memory and moves them to and from the registry store reached
' through _App.NetObjects.Registry. Most settings are private fields with declared defaults,
' exposed through plain read/write properties. The constructor and the Application setter both
' call LoadData, which overwrites the properties with values read by Get34uAppSetting. Store
' writes the same properties back with Save34uAppSetting. Settings sit in a main section plus
' subsections for the Zeitraum and point groups, all scoped by _App.Version.AppTitle. Property
' changes stay in memory until Store is called.
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' The ComClass attribute publishes this class to COM under the three GUIDs declared below, so COM
''' clients bind to those identities rather than to the .NET type name.
''' </summary>
<ComClass(clsMapViewSettings.ClassId, clsMapViewSettings.InterfaceId, clsMapViewSettings.EventsId)> _
Public Class clsMapViewSettings

    ''' <summary>
    ''' These GUID strings are the COM class, interface and events identities. Changing any of them
    ''' gives the class a new COM identity, and clients registered against the old values no longer
    ''' find it.
    ''' </summary>
    Public Const ClassId As String = "4DC068E8-258E-47B0-AE16-53C72E6C7912"
    Public Const InterfaceId As String = "EE2813D6-7A13-429D-819E-3E815032B3B2"
    Public Const EventsId As String = "2AA72CD1-7007-4098-8C9C-247B079B713A"

    '''''''''''''''''''''''''' Allgemein '''''''''''''''''''''''''''''''
    Const cSection = "MapViewSettings"

    '''''''''''''''''''''''''' Zeitraumkartensettings '''''''''''''''''
    Const cSectionZeitraum = "MapViewSettings\Zeitraum"
    ''' <summary>
    ''' The section strings contain a backslash after "MapViewSettings", so the Zeitraum and point
    ''' groups are stored under names nested beneath the main section rather than mixed into it.
    ''' LoadData and Store must use the same constant for a key, or the value is read from one place
    ''' and written to another.
    ''' </summary>
    Const cSectionZeitraumDiagramm = "MapViewSettings\ZeitraumkartenDiagramme"
    Const cSectionZeitraumPointSize = "MapViewSettings\ZeitraumkartenPointSize"
    Const cSectionZeitraumVerlauf = "MapViewSettings\ZeitraumkartenVerlauf"
    Const cSectionZeitraumColor = "MapViewSettings\ZeitraumkartenColor"

    ''' <summary>
    ''' The point-map groups use numeric key names ("0", "1", "2", "4", "16", "64", "256") that
    ''' match the suffixes of the PointSize_, PointColor_ and PointVerlauf_ properties.
    ''' </summary>
    Const cSectionPunktPointSize = "MapViewSettings\PunktPointSize"
    Const cSectionPunktColor = "MapViewSettings\PunktColor"
    Const cSectionPunktVerlauf = "MapViewSettings\PunktVerlauf"

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Dim _App As clsApplication
    ''' <summary>
    ''' Assigning a new application does more than store the reference: it reloads every setting
    ''' from that application's registry scope and discards any unsaved in-memory changes.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Application = _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            ' The Boolean result of LoadData is ignored here. If loading fails partway, the caller
            ' is not told, and the properties keep whatever mix of loaded and prior values they
            ' had when the exception occurred.
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' These initializers are the values present before LoadData runs. They are also what LoadData
    ''' passes as the fourth argument to Get34uAppSetting on the first load.
    ''' </summary>
    Dim _IsAutoMapCaption As Boolean = True
    Dim _IsMultiLayerSupport As Boolean = False
    Dim _IsAutoMapLegend As Boolean = True
    ''' <summary>
    ''' Enum fields are initialized from integer literals. The meaning of a number comes only from
    ''' eFundpunktFarbe in clsEnums, so change these through that enum rather than by guessing
    ''' values.
    ''' </summary>
    Dim _TKGitterColor As eFundpunktFarbe = 11
    ''' <summary>
    ''' This field has no initializer, so it starts at 0 until LoadData assigns a value.
    ''' </summary>
    Dim _TKGitterSize As Integer
    ''' <summary>
    ''' The shown code does not interpret Kartentyp, Fundpunktkarte or MapType. They are stored and
    ''' returned as plain integers, with no range check in either direction.
    ''' </summary>
    Dim _Kartentyp As Integer = 7000
    Dim _Fundpunktkarte As Integer = 0
    Dim _MapType As Integer = 5
    ''' <summary>
    ''' Starts as an empty string rather than Nothing. The value passed to Get34uAppSetting on a
    ''' first load is therefore a String instance.
    ''' </summary>
    Dim _LastLoadedUserMaps As String = ""

    ''' <summary>
    ''' Three year values for the Zeitraum group are persisted under the keys "Zeitraum_Jahr1" to
    ''' "Zeitraum_Jahr3". These keys have no underscore before the digit, unlike the property names.
    ''' </summary>
    Dim _Zeitraum_Jahr1 As Integer = 1980
    Dim _Zeitraum_Jahr2 As Integer = 1995
    Dim _Zeitraum_Jahr3 As Integer = 2000

    ' PointsizeSettings Zeitraum
    Dim _Zeitraum_PointSize_Z0 As Integer = 8
    ''' <summary>
    ''' The Zeitraum point sizes are indexed Z0 to Z4 and stored under keys "0" to "4". Sizes start
    ''' at 32 for Z1 and step down by 8 per slot: 32, 24, 16, 8. Z0 is also 8.
    ''' </summary>
    Dim _Zeitraum_PointSize_Z1 As Integer = 32
    Dim _Zeitraum_PointSize_Z2 As Integer = 24
    Dim _Zeitraum_PointSize_Z3 As Integer = 16
    Dim _Zeitraum_PointSize_Z4 As Integer = 8

    ' Farbeinstellungen Zeitraum
    Dim _Zeitraum_Color_Z0 As eFundpunktFarbe = 0
    ''' <summary>
    ''' The Zeitraum colors use the same Z0 to Z4 indexing and "0" to "4" keys as the point sizes.
    ''' They live in a separate section, so the same key name does not collide.
    ''' </summary>
    Dim _Zeitraum_Color_Z1 As eFundpunktFarbe = 11
    Dim _Zeitraum_Color_Z2 As eFundpunktFarbe = 7
    Dim _Zeitraum_Color_Z3 As eFundpunktFarbe = 10
    Dim _Zeitraum_Color_Z4 As eFundpunktFarbe = 2

    ' Farbverlauf Settings Zeitraum
    Dim _Zeitraum_Verlauf_Z0 As Boolean = False
    ''' <summary>
    ''' Z0 is the only Zeitraum slot whose Verlauf flag defaults to False. Z1 to Z4 default to True.
    ''' </summary>
    Dim _Zeitraum_Verlauf_Z1 As Boolean = True
    Dim _Zeitraum_Verlauf_Z2 As Boolean = True
    Dim _Zeitraum_Verlauf_Z3 As Boolean = True
    Dim _Zeitraum_Verlauf_Z4 As Boolean = True

    ''' <summary>
    ''' MapDiagramColor and MapDiagramSize are saved in the ZeitraumkartenDiagramme subsection, not
    ''' the main section, even though their names carry no Zeitraum prefix.
    ''' </summary>
    Dim _MapDiagramColor As eFundpunktFarbe = 13
    Dim _MapDiagramSize As Integer = 8

    ' PointsizeSettings
    Dim _PointSize_0 As Integer = 8
    ''' <summary>
    ''' Point-map sizes are keyed by the numbers in their names. Slots 0, 256, 64, 16 and 4 default
    ''' to 8, slot 2 to 14 and slot 1 to 28.
    ''' </summary>
    Dim _PointSize_256 As Integer = 8
    Dim _PointSize_64 As Integer = 8
    Dim _PointSize_16 As Integer = 8
    Dim _PointSize_4 As Integer = 8
    Dim _PointSize_2 As Integer = 14
    Dim _PointSize_1 As Integer = 28
    ''' <summary>
    ''' The PointSize_ properties store the value without validation. A zero or negative size
    ''' reaches the registry unchanged when Store runs.
    ''' </summary>
    Public Property PointSize_0() As Integer
        Get
            Return _PointSize_0
        End Get
        Set(ByVal Value As Integer)
            _PointSize_0 = Value
        End Set
    End Property
    Public Property PointSize_1() As Integer
        Get
            Return _PointSize_1
        End Get
        Set(ByVal Value As Integer)
            _PointSize_1 = Value
        End Set
    End Property
    Public Property PointSize_2() As Integer
        Get
            Return _PointSize_2
        End Get
        Set(ByVal Value As Integer)
            _PointSize_2 = Value
        End Set
    End Property
    Public Property PointSize_4() As Integer
        Get
            Return _PointSize_4
        End Get
        Set(ByVal Value As Integer)
            _PointSize_4 = Value
        End Set
    End Property
    Public Property PointSize_16() As Integer
        Get
            Return _PointSize_16
        End Get
        Set(ByVal Value As Integer)
            _PointSize_16 = Value
        End Set
    End Property
    Public Property PointSize_64() As Integer
        Get
            Return _PointSize_64
        End Get
        Set(ByVal Value As Integer)
            _PointSize_64 = Value
        End Set
    End Property
    Public Property PointSize_256() As Integer
        Get
            Return _PointSize_256
        End Get
        Set(ByVal Value As Integer)
            _PointSize_256 = Value
        End Set
    End Property

    ' Farbeinstellungen
    Dim _PointColor_0 As eFundpunktFarbe = 1
    ''' <summary>
    ''' Every point-map color slot starts at enum value 1, so before any load all seven slots share
    ''' one color.
    ''' </summary>
    Dim _PointColor_256 As eFundpunktFarbe = 1
    Dim _PointColor_64 As eFundpunktFarbe = 1
    Dim _PointColor_16 As eFundpunktFarbe = 1
    Dim _PointColor_4 As eFundpunktFarbe = 1
    Dim _PointColor_2 As eFundpunktFarbe = 1
    Dim _PointColor_1 As eFundpunktFarbe = 1
    ''' <summary>
    ''' The PointColor_ properties map one-to-one to keys "0" to "256" in the PunktColor section,
    ''' with the key equal to the property suffix.
    ''' </summary>
    Public Property PointColor_0() As eFundpunktFarbe
        Get
            Return _PointColor_0
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _PointColor_0 = Value
        End Set
    End Property
    Public Property PointColor_1() As eFundpunktFarbe
        Get
            Return _PointColor_1
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _PointColor_1 = Value
        End Set
    End Property
    Public Property PointColor_2() As eFundpunktFarbe
        Get
            Return _PointColor_2
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _PointColor_2 = Value
        End Set
    End Property
    Public Property PointColor_4() As eFundpunktFarbe
        Get
            Return _PointColor_4
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _PointColor_4 = Value
        End Set
    End Property
    Public Property PointColor_16() As eFundpunktFarbe
        Get
            Return _PointColor_16
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _PointColor_16 = Value
        End Set
    End Property
    Public Property PointColor_64() As eFundpunktFarbe
        Get
            Return _PointColor_64
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _PointColor_64 = Value
        End Set
    End Property
    Public Property PointColor_256() As eFundpunktFarbe
        Get
            Return _PointColor_256
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _PointColor_256 = Value
        End Set
    End Property
    ''' <summary>
    ''' All seven point-map Verlauf flags default to True, unlike the Zeitraum group, where slot 0
    ''' defaults to False.
    ''' </summary>
    Dim _PointVerlauf_0 As Boolean = True
    Dim _PointVerlauf_256 As Boolean = True
    Dim _PointVerlauf_64 As Boolean = True
    Dim _PointVerlauf_16 As Boolean = True
    Dim _PointVerlauf_4 As Boolean = True
    Dim _PointVerlauf_2 As Boolean = True
    Dim _PointVerlauf_1 As Boolean = True
    ''' <summary>
    ''' Properties here are pass-throughs. Setting one affects only memory until Store is called,
    ''' and a later Application assignment reloads the stored value over it.
    ''' </summary>
    Public Property PointVerlauf_0() As Boolean
        Get
            Return _PointVerlauf_0
        End Get
        Set(ByVal Value As Boolean)
            _PointVerlauf_0 = Value
        End Set
    End Property
    Public Property PointVerlauf_256() As Boolean
        Get
            Return _PointVerlauf_256
        End Get
        Set(ByVal Value As Boolean)
            _PointVerlauf_256 = Value
        End Set
    End Property
    Public Property PointVerlauf_64() As Boolean
        Get
            Return _PointVerlauf_64
        End Get
        Set(ByVal Value As Boolean)
            _PointVerlauf_64 = Value
        End Set
    End Property
    Public Property PointVerlauf_16() As Boolean
        Get
            Return _PointVerlauf_16
        End Get
        Set(ByVal Value As Boolean)
            _PointVerlauf_16 = Value
        End Set
    End Property
    Public Property PointVerlauf_4() As Boolean
        Get
            Return _PointVerlauf_4
        End Get
        Set(ByVal Value As Boolean)
            _PointVerlauf_4 = Value
        End Set
    End Property
    Public Property PointVerlauf_2() As Boolean
        Get
            Return _PointVerlauf_2
        End Get
        Set(ByVal Value As Boolean)
            _PointVerlauf_2 = Value
        End Set
    End Property
    Public Property PointVerlauf_1() As Boolean
        Get
            Return _PointVerlauf_1
        End Get
        Set(ByVal Value As Boolean)
            _PointVerlauf_1 = Value
        End Set
    End Property

    ''' <summary>
    ''' The main-section properties are saved under keys identical to their property names, so
    ''' renaming a property does not move its registry value unless the key string is changed too.
    ''' </summary>
    Public Property IsAutoMapCaption() As Boolean
        Get
            Return _IsAutoMapCaption
        End Get
        Set(ByVal Value As Boolean)
            _IsAutoMapCaption = Value
        End Set
    End Property


    Public Property IsAutoMapLegend() As Boolean
        Get
            Return _IsAutoMapLegend
        End Get
        Set(ByVal Value As Boolean)
            _IsAutoMapLegend = Value
        End Set
    End Property

    ''' <summary>
    ''' Shares the eFundpunktFarbe type with the point and Zeitraum colors, so it can take the same
    ''' range of enum values.
    ''' </summary>
    Public Property TKGitterColor() As eFundpunktFarbe
        Get
            Return _TKGitterColor
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _TKGitterColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Persisted as an Integer with no bounds. Its in-memory default is 0, because the backing
    ''' field has no initializer.
    ''' </summary>
    Public Property TKGitterSize() As Integer
        Get
            Return _TKGitterSize
        End Get
        Set(ByVal Value As Integer)
            _TKGitterSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Both MapType and Kartentyp are stored as separate keys in the main section, with defaults of
    ''' 5 and 7000. The shown code does not relate one to the other.
    ''' </summary>
    Public Property MapType() As Integer
        Get
            Return _MapType
        End Get
        Set(ByVal Value As Integer)
            _MapType = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds 7000 by default until LoadData replaces it from the registry.
    ''' </summary>
    Public Property Kartentyp() As Integer
        Get
            Return _Kartentyp
        End Get
        Set(ByVal Value As Integer)
            _Kartentyp = Value
        End Set
    End Property

    Public Property Fundpunktkarte() As Integer
        Get
            Return _Fundpunktkarte
        End Get
        Set(ByVal Value As Integer)
            _Fundpunktkarte = Value
        End Set
    End Property

    ''' <summary>
    ''' A string setting. Whatever text is assigned, including an empty string, is written verbatim
    ''' by Store.
    ''' </summary>
    Public Property LastLoadedUserMaps() As String
    Get
        Return _LastLoadedUserMaps
    End Get
    Set(ByVal Value As String)
        _LastLoadedUserMaps = Value
    End Set
    End Property

    ''' <summary>
    ''' No ordering between the three years is enforced. A caller can set Zeitraum_Jahr_1 later than
    ''' Zeitraum_Jahr_3, and both are saved as given.
    ''' </summary>
    Public Property Zeitraum_Jahr_1() As Integer
        Get
            Return _Zeitraum_Jahr1
        End Get
        Set(ByVal Value As Integer)
            _Zeitraum_Jahr1 = Value
        End Set
    End Property
    Public Property Zeitraum_Jahr_2() As Integer
        Get
            Return _Zeitraum_Jahr2
        End Get
        Set(ByVal Value As Integer)
            _Zeitraum_Jahr2 = Value
        End Set
    End Property

    Public Property Zeitraum_Jahr_3() As Integer
        Get
            Return _Zeitraum_Jahr3
        End Get
        Set(ByVal Value As Integer)
            _Zeitraum_Jahr3 = Value
        End Set
    End Property

    ''' <summary>
    ''' The five Zeitraum_PointSize properties expose fields named with a Z prefix. The registry
    ''' keys drop that prefix and use only the digit.
    ''' </summary>
    Public Property Zeitraum_PointSize_0() As Integer
        Get
            Return _Zeitraum_PointSize_Z0
        End Get
        Set(ByVal Value As Integer)
            _Zeitraum_PointSize_Z0 = Value
        End Set
    End Property

    Public Property Zeitraum_PointSize_1() As Integer
        Get
            Return _Zeitraum_PointSize_Z1
        End Get
        Set(ByVal Value As Integer)
            _Zeitraum_PointSize_Z1 = Value
        End Set
    End Property

    Public Property Zeitraum_PointSize_2() As Integer
        Get
            Return _Zeitraum_PointSize_Z2
        End Get
        Set(ByVal Value As Integer)
            _Zeitraum_PointSize_Z2 = Value
        End Set
    End Property

    Public Property Zeitraum_PointSize_3() As Integer
        Get
            Return _Zeitraum_PointSize_Z3
        End Get
        Set(ByVal Value As Integer)
            _Zeitraum_PointSize_Z3 = Value
        End Set
    End Property

    Public Property Zeitraum_PointSize_4() As Integer
        Get
            Return _Zeitraum_PointSize_Z4
        End Get
        Set(ByVal Value As Integer)
            _Zeitraum_PointSize_Z4 = Value
        End Set
    End Property

    ''' <summary>
    ''' The Zeitraum_Color properties follow the same index-to-key scheme. For example,
    ''' Zeitraum_Color_3 is read and written under key "3" in the ZeitraumkartenColor section.
    ''' </summary>
    Public Property Zeitraum_Color_0() As eFundpunktFarbe
        Get
            Return _Zeitraum_Color_Z0
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _Zeitraum_Color_Z0 = Value
        End Set
    End Property

    Public Property Zeitraum_Color_1() As eFundpunktFarbe
        Get
            Return _Zeitraum_Color_Z1
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _Zeitraum_Color_Z1 = Value
        End Set
    End Property

    Public Property Zeitraum_Color_2() As eFundpunktFarbe
        Get
            Return _Zeitraum_Color_Z2
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _Zeitraum_Color_Z2 = Value
        End Set
    End Property

    Public Property Zeitraum_Color_3() As eFundpunktFarbe
        Get
            Return _Zeitraum_Color_Z3
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _Zeitraum_Color_Z3 = Value
        End Set
    End Property

    Public Property Zeitraum_Color_4() As eFundpunktFarbe
        Get
            Return _Zeitraum_Color_Z4
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _Zeitraum_Color_Z4 = Value
        End Set
    End Property

    ''' <summary>
    ''' The Zeitraum_Verlauf properties use keys "0" to "4" in the ZeitraumkartenVerlauf section.
    ''' </summary>
    Public Property Zeitraum_Verlauf_0() As Boolean
        Get
            Return _Zeitraum_Verlauf_Z0
        End Get
        Set(ByVal Value As Boolean)
            _Zeitraum_Verlauf_Z0 = Value
        End Set
    End Property

    Public Property Zeitraum_Verlauf_1() As Boolean
        Get
            Return _Zeitraum_Verlauf_Z1
        End Get
        Set(ByVal Value As Boolean)
            _Zeitraum_Verlauf_Z1 = Value
        End Set
    End Property

    Public Property Zeitraum_Verlauf_2() As Boolean
        Get
            Return _Zeitraum_Verlauf_Z2
        End Get
        Set(ByVal Value As Boolean)
            _Zeitraum_Verlauf_Z2 = Value
        End Set
    End Property

    Public Property Zeitraum_Verlauf_3() As Boolean
        Get
            Return _Zeitraum_Verlauf_Z3
        End Get
        Set(ByVal Value As Boolean)
            _Zeitraum_Verlauf_Z3 = Value
        End Set
    End Property

    Public Property Zeitraum_Verlauf_4() As Boolean
        Get
            Return _Zeitraum_Verlauf_Z4
        End Get
        Set(ByVal Value As Boolean)
            _Zeitraum_Verlauf_Z4 = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored in the ZeitraumkartenDiagramme section under the key "MapDiagramColor", with a
    ''' default of enum value 13.
    ''' </summary>
    Public Property MapDiagramColor() As eFundpunktFarbe
        Get
            Return _MapDiagramColor
        End Get
        Set(ByVal Value As eFundpunktFarbe)
            _MapDiagramColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored next to MapDiagramColor under the key "MapDiagramSize", with a default of 8.
    ''' </summary>
    Public Property MapDiagramSize() As Integer
        Get
            Return _MapDiagramSize
        End Get
        Set(ByVal Value As Integer)
            _MapDiagramSize = Value
        End Set
    End Property

    ''' <summary>
    ''' The constructor stores the application and immediately loads settings, so a new instance
    ''' reflects the registry without a separate call. The LoadData result is discarded here as
    ''' well.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        LoadData()
    End Sub

    ''' <summary>
    ''' Reads the settings in a fixed sequence and assigns each one through its property. The
    ''' current property value is passed as the fourth argument, which on a first load is the field
    ''' initializer. Any exception, including a NullReferenceException when _App or its NetObjects
    ''' chain is Nothing, goes to the Catch. Settings assigned before the failing call keep their
    ''' loaded values, and later ones stay unchanged. Returns True only when all 49 reads complete.
    ''' </summary>
    Private Function LoadData() As Boolean
        Try
            ' Every read in this method uses _App.Version.AppTitle as its first argument. Two
            ' application objects with different titles therefore read separate sets of values.
            IsAutoMapCaption = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsAutoMapCaption", IsAutoMapCaption)
            IsAutoMapLegend = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsAutoMapLegend", IsAutoMapLegend)
            TKGitterColor = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "TKGitterColor", TKGitterColor)
            TKGitterSize = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "TKGitterSize", TKGitterSize)
            Kartentyp = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Kartentyp", Kartentyp)
            Fundpunktkarte = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Fundpunktkarte", Fundpunktkarte)
            MapType = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "MapType", MapType)
            LastLoadedUserMaps = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "LastLoadedUserMaps", LastLoadedUserMaps)

            'Zeitraumkartensettings
            Zeitraum_Jahr_1 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraum, "Zeitraum_Jahr1", Zeitraum_Jahr_1)
            ' The keys "Zeitraum_Jahr1" to "Zeitraum_Jahr3" must match the strings used in Store
            ' exactly, since the key string is the only link between a property and its stored
            ' value.
            Zeitraum_Jahr_2 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraum, "Zeitraum_Jahr2", Zeitraum_Jahr_2)
            Zeitraum_Jahr_3 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraum, "Zeitraum_Jahr3", Zeitraum_Jahr_3)

            'Zeitraumkartensettings Pointgröße
            Zeitraum_PointSize_0 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumPointSize, "0", Zeitraum_PointSize_0)
            ' Keys "0" to "4" map to Zeitraum_PointSize_0 to Zeitraum_PointSize_4. The same digits
            ' are reused in the Verlauf and Color sections that follow.
            Zeitraum_PointSize_1 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumPointSize, "1", Zeitraum_PointSize_1)
            Zeitraum_PointSize_2 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumPointSize, "2", Zeitraum_PointSize_2)
            Zeitraum_PointSize_3 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumPointSize, "3", Zeitraum_PointSize_3)
            Zeitraum_PointSize_4 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumPointSize, "4", Zeitraum_PointSize_4)
            'Zeitraumkartensettings Verlauf
            Zeitraum_Verlauf_0 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumVerlauf, "0", Zeitraum_Verlauf_0)
            ' The Verlauf group is read before the Color group here, while Store writes Color
            ' first. The keys are independent, so the order does not change the result.
            Zeitraum_Verlauf_1 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumVerlauf, "1", Zeitraum_Verlauf_1)
            Zeitraum_Verlauf_2 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumVerlauf, "2", Zeitraum_Verlauf_2)
            Zeitraum_Verlauf_3 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumVerlauf, "3", Zeitraum_Verlauf_3)
            Zeitraum_Verlauf_4 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumVerlauf, "4", Zeitraum_Verlauf_4)
            'Zeitraumkartensettings Farbe
            Zeitraum_Color_0 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumColor, "0", Zeitraum_Color_0)
            ' If the returned value cannot be converted to eFundpunktFarbe, the assignment throws.
            ' Loading then stops at this key, and the remaining settings keep their prior values.
            Zeitraum_Color_1 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumColor, "1", Zeitraum_Color_1)
            Zeitraum_Color_2 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumColor, "2", Zeitraum_Color_2)
            Zeitraum_Color_3 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumColor, "3", Zeitraum_Color_3)
            Zeitraum_Color_4 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumColor, "4", Zeitraum_Color_4)
            ' The diagram settings are read from their own subsection, placed here after the
            ' Zeitraum colors.
            MapDiagramColor = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumDiagramm, "MapDiagramColor", MapDiagramColor)
            MapDiagramSize = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionZeitraumDiagramm, "MapDiagramSize", MapDiagramSize)

            'Punktkartensettings
            PointVerlauf_0 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "0", PointVerlauf_0)
            ' Point-map Verlauf flags are read with keys equal to the property suffixes. For
            ' example, PointVerlauf_16 uses key "16" in PunktVerlauf.
            PointVerlauf_1 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "1", PointVerlauf_1)
            PointVerlauf_2 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "2", PointVerlauf_2)
            PointVerlauf_4 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "4", PointVerlauf_4)
            PointVerlauf_16 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "16", PointVerlauf_16)
            PointVerlauf_64 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "64", PointVerlauf_64)
            PointVerlauf_256 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "256", PointVerlauf_256)

            ' Point-map sizes follow the same suffix-to-key rule in the PunktPointSize section.
            PointSize_0 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "0", PointSize_0)
            PointSize_1 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "1", PointSize_1)
            PointSize_2 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "2", PointSize_2)
            PointSize_4 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "4", PointSize_4)
            PointSize_16 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "16", PointSize_16)
            PointSize_64 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "64", PointSize_64)
            PointSize_256 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "256", PointSize_256)

            ' Point-map colors follow the same suffix-to-key rule in the PunktColor section. This
            ' block is the last one read.
            PointColor_0 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "0", PointColor_0)
            PointColor_1 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "1", PointColor_1)
            PointColor_2 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "2", PointColor_2)
            PointColor_4 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "4", PointColor_4)
            PointColor_16 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "16", PointColor_16)
            PointColor_64 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "64", PointColor_64)
            PointColor_256 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "256", PointColor_256)
            ' Reached only when all 49 reads and assignments finish without an exception.
            Return True
        Catch ex As Exception
            ' The exception is swallowed. The caller sees only False and cannot tell which key
            ' failed.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes back every setting LoadData reads, using the same section and key for each. A value
    ''' saved here is therefore the one the next LoadData picks up. Writes run in sequence, so an
    ''' exception partway leaves earlier keys already saved and later keys untouched. Returns True
    ''' only if all 49 writes complete.
    ''' </summary>
    Public Function Store() As Boolean
        Try
            ' Writes are scoped by _App.Version.AppTitle, matching the scope LoadData reads from.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsAutoMapCaption", IsAutoMapCaption)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsAutoMapLegend", IsAutoMapLegend)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "TKGitterColor", TKGitterColor)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "TKGitterSize", TKGitterSize)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Kartentyp", Kartentyp)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Fundpunktkarte", Fundpunktkarte)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "MapType", MapType)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "LastLoadedUserMaps", LastLoadedUserMaps)

            'Zeitraumkartensettings
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraum, "Zeitraum_Jahr1", Zeitraum_Jahr_1)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraum, "Zeitraum_Jahr2", Zeitraum_Jahr_2)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraum, "Zeitraum_Jahr3", Zeitraum_Jahr_3)

            'Zeitraumkartensettings Pointgröße
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumPointSize, "0", Zeitraum_PointSize_0)
            ' The Zeitraum point sizes are written under keys "0" to "4" of
            ' ZeitraumkartenPointSize, mirroring the read side.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumPointSize, "1", Zeitraum_PointSize_1)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumPointSize, "2", Zeitraum_PointSize_2)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumPointSize, "3", Zeitraum_PointSize_3)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumPointSize, "4", Zeitraum_PointSize_4)
            ' Zeitraumkartensettings Farbe
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumColor, "0", Zeitraum_Color_0)
            ' Color is written before Verlauf here, the reverse of LoadData's order. The keys are
            ' distinct, so nothing depends on this sequence.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumColor, "1", Zeitraum_Color_1)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumColor, "2", Zeitraum_Color_2)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumColor, "3", Zeitraum_Color_3)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumColor, "4", Zeitraum_Color_4)
            ' Zeitraumkartensettings Verlauf
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumVerlauf, "0", Zeitraum_Verlauf_0)
            ' These Verlauf flags land in the ZeitraumkartenVerlauf section under keys "0" to "4".
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumVerlauf, "1", Zeitraum_Verlauf_1)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumVerlauf, "2", Zeitraum_Verlauf_2)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumVerlauf, "3", Zeitraum_Verlauf_3)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumVerlauf, "4", Zeitraum_Verlauf_4)
            ' Zeitraumkartensettings Diagramm
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumDiagramm, "MapDiagramColor", MapDiagramColor)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionZeitraumDiagramm, "MapDiagramSize", MapDiagramSize)

            ' Punktkartensettings
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "0", PointVerlauf_0)
            ' The seven point-map Verlauf flags are written under their numeric suffixes in
            ' PunktVerlauf.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "1", PointVerlauf_1)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "2", PointVerlauf_2)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "4", PointVerlauf_4)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "16", PointVerlauf_16)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "64", PointVerlauf_64)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktVerlauf, "256", PointVerlauf_256)

            ' The seven point-map sizes are written under their numeric suffixes in
            ' PunktPointSize.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "0", PointSize_0)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "1", PointSize_1)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "2", PointSize_2)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "4", PointSize_4)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "16", PointSize_16)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "64", PointSize_64)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktPointSize, "256", PointSize_256)

            ' The point-map colors are written last. A failure here leaves all earlier sections
            ' already saved.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "0", PointColor_0)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "1", PointColor_1)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "2", PointColor_2)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "4", PointColor_4)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "16", PointColor_16)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "64", PointColor_64)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSectionPunktColor, "256", PointColor_256)
            ' Reached only when every write has completed without an exception.
            Return True
        Catch ex As Exception
            ' Any write failure is reduced to False, with no indication of how many keys were
            ' already saved.
            Return False
        End Try
    End Function

End Class
