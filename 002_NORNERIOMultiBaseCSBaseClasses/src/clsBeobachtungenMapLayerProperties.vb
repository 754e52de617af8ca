' Holds the display and export settings of one map layer: map type, accuracy, a single icon with
' size and Verlauf flag, fonts, up to four start years and icon settings for five periods. Most
' setters follow one path: an unchanged value exits early, otherwise SaveToRegistry writes the
' whole set to one registry section and IsValid is set to False, which raises ValidChanged with
' the layer key. Every constructor calls LoadFromRegistry. LoadFromRegistry and LoadFromXML both
' fill the fields directly, bypassing the setters' coercions and events. The registry section is a
' constant, so all instances read and overwrite the same stored values.
Imports System.ComponentModel
Imports System.Xml
Imports System.IO
Imports System.Text
Imports NORNERIO.Standard.Ressourcen16
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' The ComClass attribute takes its three identities from the constants below, exposing the public
''' properties, methods and events to COM clients.
''' </summary>
<Microsoft.VisualBasic.ComClass(clsBeobachtungenMapLayerProperties.ClassId, clsBeobachtungenMapLayerProperties.InterfaceId, clsBeobachtungenMapLayerProperties.EventsId)> _
Public Class clsBeobachtungenMapLayerProperties

    ''' <summary>
    ''' These three GUIDs are the class, interface and event-interface identities that COM clients
    ''' bind to, so editing any of them changes the identity registered clients see.
    ''' </summary>
    Public Const ClassId As String = "1C41D59B-0948-47A9-A794-8B9D1E91F275"
    Public Const InterfaceId As String = "4EC03D64-5077-4D7D-9D68-0D6A34B4CE8F"
    Public Const EventsId As String = "B9F35C54-2E41-4C83-A587-06A3A2F19406"

    ''' <summary>
    ''' Raised only by the IsValid setter and only when the flag actually flips; the argument is the
    ''' layer key, so a handler can tell which layer changed.
    ''' </summary>
    Public Event ValidChanged(ByVal LayerKey As String)
    ''' <summary>
    ''' VisibleChanged comes only from Sichtbar and MapTypeChanged only from the Darstellung setter;
    ''' the AppType setter can also alter the map type without raising MapTypeChanged.
    ''' </summary>
    Public Event VisibleChanged(ByVal LayerKey As String)
    Public Event MapTypeChanged(ByVal LayerKey As String)

    ''' <summary>
    ''' Section name for every registry read and write. It is constant and not built from the layer
    ''' key, so all instances share one set of stored settings and the most recent SaveToRegistry
    ''' from any instance determines what the next load sees.
    ''' </summary>
    Private Const cRegistryName As String = "BaseClasses.clsBeobachtungenMapLayerProperties"
    ''' <summary>
    ''' Application name passed together with the section to each registry call.
    ''' </summary>
    Private Const cAppTitle As String = "MultiBaseCS"

    ''' <summary>
    ''' Registry helper used only by LoadFromRegistry and SaveToRegistry; each instance creates its
    ''' own, but all of them address the same section.
    ''' </summary>
    Private _Reg As New clsRegistry

    ''' <summary>
    ''' Starts as the layer key in the keyed constructors; it is neither written to the registry nor
    ''' to XML, so it lives only as long as the object.
    ''' </summary>
    Private _Caption As String = ""
    ''' <summary>
    ''' Set only in the constructors and exposed without a setter, so the key passed with every
    ''' event stays the same for the object's lifetime.
    ''' </summary>
    Private _LayerKey As String = ""
    ''' <summary>
    ''' Starts False, so the IsValid = False at the end of LoadFromRegistry raises no ValidChanged
    ''' while a constructor runs.
    ''' </summary>
    Private _IsValid As Boolean = False

    ''' <summary>
    ''' Settings for the single icon used outside the period maps; the Icon_Farbe and Icon_Groesse
    ''' getters replace a zero value with GreenBullet and Size_12.
    ''' </summary>
    Private _Icon As eFundpunkte = eFundpunkte.GreenBullet
    Private _IconSize As eFundpunkteSize = eFundpunkteSize.Size_12
    ''' <summary>
    ''' Export sizes are plain integers rather than eFundpunkteSize members, so the setter accepts
    ''' and persists any whole number.
    ''' </summary>
    Private _IconSize_Export As Integer = 12
    Private _IconVerlauf As Boolean = True

    ''' <summary>
    ''' Visibility is kept only in memory; neither SaveToRegistry nor SaveToXML writes it, so each
    ''' new instance starts visible.
    ''' </summary>
    Private _Visible As Boolean = True
    ''' <summary>
    ''' Defaults to Home, the mode in which the Darstellung and Genauigkeit setters coerce several
    ''' choices.
    ''' </summary>
    Private _AppType As eAppType = clsEnums.eAppType.Home
    Private _MapType As eMapType = eMapType.Fundpunktkarte
    ''' <summary>
    ''' Both fonts use pixel units. LoadFromRegistry falls back to a 40-pixel export font when no
    ''' stored value exists, even though this field starts at 12.
    ''' </summary>
    Private _Font As New Drawing.Font("Arial", 12, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
    Private _Font_Export As New Drawing.Font("Arial", 12, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
    Private _FontColor As Drawing.Color = Drawing.Color.Black
    ''' <summary>
    ''' The initializer bypasses the Genauigkeit setter, so this value is kept even in Home mode,
    ''' where the setter would turn it into genau_bis_100_m.
    ''' </summary>
    Private _Genauigkeit As eToleranz_Fundpunktkarte = eToleranz_Fundpunktkarte.genau_100_bis_500_m

    ''' <summary>
    ''' Start years, each stored with the year as both key and value. SortedList keeps them
    ''' ascending, so positional access through Keys or Values walks the years in order, which
    ''' Startjahre and Get_Zeitraum_Index rely on. Every writer in the class stops at four entries.
    ''' </summary>
    Private _Zeitraum As New SortedList(Of Integer, Integer)
    ''' <summary>
    ''' Backing field of Diagramm_Farbe, which HiddenAttributesList leaves visible only for
    ''' Zeitraumkarte_Diagramm.
    ''' </summary>
    Private _ZeitraumIcon As eTortendiagrammColor = Standard.Ressourcen16.eTortendiagrammColor.Blue_DarkBlue
    ''' <summary>
    ''' Icons for five numbered periods. With at most four start years, Get_Zeitraum_Index returns
    ''' values from 1 to 5 for non-zero years, the same count as these fields.
    ''' </summary>
    Private _Zeitraum_1_Icon As Standard.Ressourcen16.eFundpunkte = Standard.Ressourcen16.eFundpunkte.GreenBullet
    Private _Zeitraum_2_Icon As Standard.Ressourcen16.eFundpunkte = Standard.Ressourcen16.eFundpunkte.BlueBullet
    Private _Zeitraum_3_Icon As Standard.Ressourcen16.eFundpunkte = Standard.Ressourcen16.eFundpunkte.OrangeBullet
    Private _Zeitraum_4_Icon As Standard.Ressourcen16.eFundpunkte = Standard.Ressourcen16.eFundpunkte.YellowBullet
    Private _Zeitraum_5_Icon As Standard.Ressourcen16.eFundpunkte = Standard.Ressourcen16.eFundpunkte.RedBullet

    ''' <summary>
    ''' Display sizes shrink from period 1 to period 5 (Size_18 down to Size_10). Each getter
    ''' restores its default whenever the field holds 0.
    ''' </summary>
    Private _Zeitraum_1_IconSize As eFundpunkteSize = eFundpunkteSize.Size_18
    Private _Zeitraum_2_IconSize As eFundpunkteSize = eFundpunkteSize.Size_16
    Private _Zeitraum_3_IconSize As eFundpunkteSize = eFundpunkteSize.Size_14
    Private _Zeitraum_4_IconSize As eFundpunkteSize = eFundpunkteSize.Size_12
    Private _Zeitraum_5_IconSize As eFundpunkteSize = eFundpunkteSize.Size_10

    ''' <summary>
    ''' Integer export counterparts of the period sizes, with the same numbers 18 down to 10; they
    ''' are shown only for Zeitraumkarte_Icons.
    ''' </summary>
    Private _Zeitraum_1_IconSize_Export As Integer = 18
    Private _Zeitraum_2_IconSize_Export As Integer = 16
    Private _Zeitraum_3_IconSize_Export As Integer = 14
    Private _Zeitraum_4_IconSize_Export As Integer = 12
    Private _Zeitraum_5_IconSize_Export As Integer = 10

    ''' <summary>
    ''' Per-period Verlauf flags. They are persisted as -1 or 0 because VB converts True to the
    ''' integer -1.
    ''' </summary>
    Private _Zeitraum_1_IconVerlauf As Boolean = True
    Private _Zeitraum_2_IconVerlauf As Boolean = True
    Private _Zeitraum_3_IconVerlauf As Boolean = True
    Private _Zeitraum_4_IconVerlauf As Boolean = True
    Private _Zeitraum_5_IconVerlauf As Boolean = True

    ''' <summary>
    ''' Leaves LayerKey and the caption empty and takes every persisted setting from the registry
    ''' section shared by all instances.
    ''' </summary>
    Public Sub New()
        Call LoadFromRegistry()
    End Sub

    ''' <summary>
    ''' AppType is assigned before LoadFromRegistry. Its setter coerces only the map type held at
    ''' that moment, and the registry load then writes _MapType directly without any Home coercion.
    ''' </summary>
    Public Sub New(ByVal NewLayerKey As String, ByVal NewAppType As eAppType)
        _Caption = NewLayerKey
        _LayerKey = NewLayerKey
        AppType = NewAppType
        Call LoadFromRegistry()
    End Sub

    ''' <summary>
    ''' The registry is read first and then overridden through the setters, so the passed map type
    ''' and accuracy pass through the Home and map-type coercions, are saved for all instances and
    ''' invalidate the layer. Darstellung is set before Genauigkeit so that the accuracy check sees
    ''' the new map type.
    ''' </summary>
    Public Sub New(ByVal NewLayerKey As String, ByVal NewMapType As eMapType, ByVal NewGenauigkeit As eToleranz, ByVal NewAppType As eAppType)
        _Caption = NewLayerKey
        _LayerKey = NewLayerKey
        AppType = NewAppType
        Call LoadFromRegistry()
        Darstellung = NewMapType
        ' CType between enums maps by underlying number, so the result is whichever
        ' eToleranz_Fundpunktkarte member has the same numeric value as the passed eToleranz.
        Genauigkeit = CType(NewGenauigkeit, eToleranz_Fundpunktkarte)
    End Sub

    ''' <summary>
    ''' Same sequence as the previous constructor, plus the single icon and its size applied through
    ''' setters after the registry load. Each setter that changes a value writes the complete set to
    ''' the registry again, so up to four saves can occur here.
    ''' </summary>
    Public Sub New(ByVal NewLayerKey As String, ByVal NewMapType As eMapType, ByVal NewGenauigkeit As eToleranz, ByVal NewIcon As Standard.Ressourcen16.eFundpunkte, ByVal NewIconSize As eFundpunkteSize, ByVal NewAppType As eAppType)
        _Caption = NewLayerKey
        _LayerKey = NewLayerKey
        AppType = NewAppType
        Call LoadFromRegistry()
        Darstellung = NewMapType
        Genauigkeit = CType(NewGenauigkeit, eToleranz_Fundpunktkarte)
        Icon_Farbe = NewIcon
        Icon_Groesse = NewIconSize
    End Sub

#Region "Allgemein"

    <Category("A: Allgemeine Eigenschaften"), _
           Bindable(False), _
           DefaultValue(""), _
           Description("AppType"), _
           DisplayName("AppType"), _
           Browsable(False), _
           DesignOnly(False), _
           [ReadOnly](False)> _
    Public Property AppType() As eAppType
        Get
            Return _AppType
        End Get
        Set(ByVal value As eAppType)
            ' The early exit comes before any coercion, so setting the current app type again
            ' leaves a map type that Home would reject untouched.
            If _AppType = value Then Exit Property
            _AppType = value
            ' Switching to Home moves the two period map types back to Fundpunktkarte. _MapType is
            ' written directly, so nothing is saved, IsValid is untouched and MapTypeChanged is
            ' not raised. The Anzahl map types stay as they are here, whereas the Darstellung
            ' setter collapses them too.
            Select Case _AppType
                Case eAppType.Home
                    Select Case _MapType
                        Case clsEnums.eMapType.Zeitraumkarte_Diagramm, eMapType.Zeitraumkarte_Icons
                            Me._MapType = eMapType.Fundpunktkarte
                    End Select
            End Select

        End Set
    End Property

    <Category("A: Allgemeine Eigenschaften"), _
    Bindable(False), _
    DefaultValue(""), _
    Description("HiddenAttributesList"), _
    DisplayName("HiddenAttributesList"), _
    Browsable(False), _
    DesignOnly(False), _
    [ReadOnly](False)> _
    Public ReadOnly Property HiddenAttributesList() As List(Of String)
        Get
            ' Builds a new list on every read, so changes a caller makes to it affect nothing
            ' here. Five names are always present and the rest depend on the current map type.
            Dim _List As New List(Of String)
            _List.Add("LayerKey")
            _List.Add("ZeitraumList")
            _List.Add("IsValid")
            _List.Add("HiddenAttributesList")
            _List.Add("AppType")

            ' The twenty per-period names are added for every map type except Zeitraumkarte_Icons,
            ' so those properties appear only on the icon period map.
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_1_Icon_Groesse")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_2_Icon_Groesse")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_3_Icon_Groesse")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_4_Icon_Groesse")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_5_Icon_Groesse")

            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_1_Icon")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_2_Icon")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_3_Icon")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_4_Icon")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_5_Icon")

            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_1_IconSize_Export")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_2_IconSize_Export")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_3_IconSize_Export")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_4_IconSize_Export")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_5_IconSize_Export")


            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_1_IconVerlauf")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_2_IconVerlauf")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_3_IconVerlauf")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_4_IconVerlauf")
            If _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Zeitraum_5_IconVerlauf")


            ' Icon_Groesse and its export size are hidden except for Fundpunktkarte and
            ' Zeitraumkarte_Diagramm, while Icon_Farbe and Icon_Verlauf remain only for
            ' Fundpunktkarte. Example: Fundpunktkarte yields 5 fixed + 20 period + 3 font names +
            ' Startjahre + Diagramm_Farbe = 30 names; Zeitraumkarte_Icons yields 5 fixed + 4 icon
            ' names + 3 font names + Diagramm_Farbe = 13.
            If _MapType <> eMapType.Fundpunktkarte And _MapType <> eMapType.Zeitraumkarte_Diagramm Then _List.Add("Icon_Groesse")
            If _MapType <> eMapType.Fundpunktkarte And _MapType <> eMapType.Zeitraumkarte_Diagramm Then _List.Add("Icon_Groesse_Export")
            If _MapType <> eMapType.Fundpunktkarte Then _List.Add("Icon_Farbe")
            If _MapType <> eMapType.Fundpunktkarte Then _List.Add("Icon_Verlauf")

            ' The three font properties stay visible only for Anzahl_Arten and
            ' Anzahl_Beobachtungen.
            If _MapType <> eMapType.Anzahl_Arten And _MapType <> eMapType.Anzahl_Beobachtungen Then _List.Add("Schriftart")
            If _MapType <> eMapType.Anzahl_Arten And _MapType <> eMapType.Anzahl_Beobachtungen Then _List.Add("Schriftart_Export")
            If _MapType <> eMapType.Anzahl_Arten And _MapType <> eMapType.Anzahl_Beobachtungen Then _List.Add("Schriftfarbe")

            ' Startjahre is listed unless the map is one of the two period maps, and
            ' Diagramm_Farbe unless it is the diagram map.
            If _MapType <> eMapType.Zeitraumkarte_Diagramm And _MapType <> eMapType.Zeitraumkarte_Icons Then _List.Add("Startjahre")
            If _MapType <> eMapType.Zeitraumkarte_Diagramm Then _List.Add("Diagramm_Farbe")

            Return _List
        End Get
    End Property

    <Category("A: Allgemeine Eigenschaften"), _
   Bindable(False), _
   DefaultValue(""), _
   Description("LayerKey"), _
   DisplayName("Layer-Schlüssel"), _
   Browsable(False), _
   DesignOnly(False), _
   [ReadOnly](True)> _
    Public ReadOnly Property LayerKey() As String
        Get
            Return _LayerKey
        End Get
    End Property

    <Category("B: Darstellung"), _
  Bindable(False), _
  DefaultValue(""), _
  Description("Zeiträume"), _
  DisplayName("Zeiträume"), _
  Browsable(False), _
  DesignOnly(False), _
  [ReadOnly](True)> _
    Public ReadOnly Property ZeitraumList() As SortedList(Of Integer, Integer)
        Get
            ' Returns the internal list itself. Changes made through it skip SaveToRegistry, the
            ' four-year limit and the invalidation that the year methods below perform.
            Return _Zeitraum
        End Get
    End Property

    <Category("B: Darstellung"), _
Bindable(False), _
DefaultValue(""), _
Description("Diagramm-Farbe"), _
DisplayName("Diagramm-Farbe"), _
Browsable(True), _
DesignOnly(False), _
TypeConverter(GetType(EnumDescConverter)), _
[ReadOnly](False)> _
    Public Property Diagramm_Farbe() As eTortendiagrammColor
        Get
            Return _ZeitraumIcon
        End Get
        Set(ByVal value As eTortendiagrammColor)
            ' Same pattern as the other display setters: an unchanged value exits early; otherwise
            ' the value is saved and the layer is invalidated, which raises ValidChanged only if
            ' IsValid was True.
            If _ZeitraumIcon = value Then Exit Property
            _ZeitraumIcon = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
Bindable(False), _
DefaultValue(""), _
Description("Zeitraum 1: Icon-Größe"), _
DisplayName("Zeitraum 1: Icon-Größe"), _
Browsable(True), _
TypeConverter(GetType(EnumDescConverter)), _
DesignOnly(False), _
[ReadOnly](False)> _
    Public Property Zeitraum_1_Icon_Groesse() As eFundpunkteSize
        Get
            ' A zero size, which a registry or XML value of 0 can produce, is replaced by Size_18
            ' in the field itself. This repair is neither saved nor does it invalidate the layer.
            If _Zeitraum_1_IconSize = 0 Then _Zeitraum_1_IconSize = eFundpunkteSize.Size_18
            Return _Zeitraum_1_IconSize
        End Get
        Set(ByVal value As eFundpunkteSize)
            ' A changed size is saved for all instances and marks the layer invalid so that it is
            ' drawn again with the new size.
            If _Zeitraum_1_IconSize = value Then Exit Property
            _Zeitraum_1_IconSize = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
          Bindable(False), _
          DefaultValue(""), _
          Description("Zeitraum 2: Icon-Größe"), _
          DisplayName("Zeitraum 2: Icon-Größe"), _
          Browsable(True), _
          TypeConverter(GetType(EnumDescConverter)), _
          DesignOnly(False), _
          [ReadOnly](False)> _
    Public Property Zeitraum_2_Icon_Groesse() As eFundpunkteSize
        Get
            ' The zero repair for period 2 uses Size_16, the same value as the field initializer
            ' and the registry fallback.
            If _Zeitraum_2_IconSize = 0 Then _Zeitraum_2_IconSize = eFundpunkteSize.Size_16
            Return _Zeitraum_2_IconSize
        End Get
        Set(ByVal value As eFundpunkteSize)
            ' Comparison is on the stored field, so assigning the default after a zero repair in
            ' the getter counts as no change.
            If _Zeitraum_2_IconSize = value Then Exit Property
            _Zeitraum_2_IconSize = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
                 Bindable(False), _
                 DefaultValue(""), _
                 Description("Zeitraum 3: Icon-Größe"), _
                 DisplayName("Zeitraum 3: Icon-Größe"), _
                 Browsable(True), _
                 TypeConverter(GetType(EnumDescConverter)), _
                 DesignOnly(False), _
                 [ReadOnly](False)> _
    Public Property Zeitraum_3_Icon_Groesse() As eFundpunkteSize
        Get
            ' Period 3 falls back to Size_14 when the field holds 0.
            If _Zeitraum_3_IconSize = 0 Then _Zeitraum_3_IconSize = eFundpunkteSize.Size_14
            Return _Zeitraum_3_IconSize
        End Get
        Set(ByVal value As eFundpunkteSize)
            ' Saving writes all settings, not just this one, so any unsaved direct field changes
            ' are persisted at the same time.
            If _Zeitraum_3_IconSize = value Then Exit Property
            _Zeitraum_3_IconSize = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
                 Bindable(False), _
                 DefaultValue(""), _
                 Description("Zeitraum 4: Icon-Größe"), _
                 DisplayName("Zeitraum 4: Icon-Größe"), _
                 Browsable(True), _
                 TypeConverter(GetType(EnumDescConverter)), _
                 DesignOnly(False), _
                 [ReadOnly](False)> _
    Public Property Zeitraum_4_Icon_Groesse() As eFundpunkteSize
        Get
            ' Period 4 falls back to Size_12 when the field holds 0, the same default as the
            ' single-icon size.
            If _Zeitraum_4_IconSize = 0 Then _Zeitraum_4_IconSize = eFundpunkteSize.Size_12
            Return _Zeitraum_4_IconSize
        End Get
        Set(ByVal value As eFundpunkteSize)
            ' Like the other period sizes, a real change saves first and invalidates afterwards.
            If _Zeitraum_4_IconSize = value Then Exit Property
            _Zeitraum_4_IconSize = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
           Bindable(False), _
           DefaultValue(""), _
           Description("Zeitraum 5: Icon-Größe"), _
           DisplayName("Zeitraum 5: Icon-Größe"), _
           Browsable(True), _
           TypeConverter(GetType(EnumDescConverter)), _
           DesignOnly(False), _
           [ReadOnly](False)> _
    Public Property Zeitraum_5_Icon_Groesse() As eFundpunkteSize
        Get
            ' Period 5, the smallest, falls back to Size_10 when the field holds 0.
            If _Zeitraum_5_IconSize = 0 Then _Zeitraum_5_IconSize = eFundpunkteSize.Size_10
            Return _Zeitraum_5_IconSize
        End Get
        Set(ByVal value As eFundpunkteSize)
            ' Equal values exit before saving, so setting the same size repeatedly causes no
            ' registry writes.
            If _Zeitraum_5_IconSize = value Then Exit Property
            _Zeitraum_5_IconSize = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
                   Bindable(False), _
                   DefaultValue(""), _
                   Description("Zeitraum 1: Icon"), _
                   DisplayName("Zeitraum 1: Icon"), _
                   Browsable(True), _
                   TypeConverter(GetType(EnumDescConverter)), _
                   DesignOnly(False), _
                   [ReadOnly](False)> _
    Public Property Zeitraum_1_Icon() As Standard.Ressourcen16.eFundpunkte
        Get
            ' Unlike the size getters and Icon_Farbe, the period icon getters return a zero value
            ' unchanged.
            Return _Zeitraum_1_Icon
        End Get
        Set(ByVal value As Standard.Ressourcen16.eFundpunkte)
            ' A changed period icon is saved to the shared registry section and invalidates the
            ' layer.
            If _Zeitraum_1_Icon = value Then Exit Property
            _Zeitraum_1_Icon = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
                   Bindable(False), _
                   DefaultValue(""), _
                   Description("Zeitraum 2: Icon"), _
                   DisplayName("Zeitraum 2: Icon"), _
                   Browsable(True), _
                   TypeConverter(GetType(EnumDescConverter)), _
                   DesignOnly(False), _
                   [ReadOnly](False)> _
    Public Property Zeitraum_2_Icon() As Standard.Ressourcen16.eFundpunkte
        Get
            ' Defaults to BlueBullet through the initializer and the registry fallback.
            Return _Zeitraum_2_Icon
        End Get
        Set(ByVal value As Standard.Ressourcen16.eFundpunkte)
            ' Same early exit, save and invalidation as period 1.
            If _Zeitraum_2_Icon = value Then Exit Property
            _Zeitraum_2_Icon = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
                  Bindable(False), _
                  DefaultValue(""), _
                  Description("Zeitraum 3: Icon"), _
                  DisplayName("Zeitraum 3: Icon"), _
                  Browsable(True), _
                  TypeConverter(GetType(EnumDescConverter)), _
                  DesignOnly(False), _
                  [ReadOnly](False)> _
    Public Property Zeitraum_3_Icon() As Standard.Ressourcen16.eFundpunkte
        Get
            ' Defaults to OrangeBullet through the initializer and the registry fallback.
            Return _Zeitraum_3_Icon
        End Get
        Set(ByVal value As Standard.Ressourcen16.eFundpunkte)
            ' A change here affects every instance that loads from the registry later, since the
            ' section is shared.
            If _Zeitraum_3_Icon = value Then Exit Property
            _Zeitraum_3_Icon = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
                  Bindable(False), _
                  DefaultValue(""), _
                  Description("Zeitraum 4: Icon"), _
                  DisplayName("Zeitraum 4: Icon"), _
                  Browsable(True), _
                  TypeConverter(GetType(EnumDescConverter)), _
                  DesignOnly(False), _
                  [ReadOnly](False)> _
    Public Property Zeitraum_4_Icon() As Standard.Ressourcen16.eFundpunkte
        Get
            ' Defaults to YellowBullet through the initializer and the registry fallback.
            Return _Zeitraum_4_Icon
        End Get
        Set(ByVal value As Standard.Ressourcen16.eFundpunkte)
            ' Invalidation comes after the save, so a ValidChanged handler already finds the new
            ' value stored.
            If _Zeitraum_4_Icon = value Then Exit Property
            _Zeitraum_4_Icon = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
                  Bindable(False), _
                  DefaultValue(""), _
                  Description("Zeitraum 5: Icon"), _
                  DisplayName("Zeitraum 5: Icon"), _
                  Browsable(True), _
                  TypeConverter(GetType(EnumDescConverter)), _
                  DesignOnly(False), _
                  [ReadOnly](False)> _
    Public Property Zeitraum_5_Icon() As Standard.Ressourcen16.eFundpunkte
        Get
            ' Defaults to RedBullet through the initializer and the registry fallback.
            Return _Zeitraum_5_Icon
        End Get
        Set(ByVal value As Standard.Ressourcen16.eFundpunkte)
            ' Same early exit, save and invalidation as the other period icons.
            If _Zeitraum_5_Icon = value Then Exit Property
            _Zeitraum_5_Icon = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("C: Exporteinstellungen"), _
Bindable(False), _
DefaultValue(""), _
Description("Zeitraum 1: Icon-Größe"), _
DisplayName("Zeitraum 1: Icon-Größe"), _
Browsable(True), _
DesignOnly(False), _
[ReadOnly](False)> _
    Public Property Zeitraum_1_IconSize_Export() As Integer
        Get
            ' Export sizes take any integer, including zero or negative values; no range check or
            ' zero repair applies.
            Return _Zeitraum_1_IconSize_Export
        End Get
        Set(ByVal value As Integer)
            ' Export settings are saved but leave IsValid alone, so changing them raises no
            ' ValidChanged and triggers no redraw.
            If _Zeitraum_1_IconSize_Export = value Then Exit Property
            _Zeitraum_1_IconSize_Export = value
            Call SaveToRegistry()
        End Set
    End Property

    <Category("C: Exporteinstellungen"), _
          Bindable(False), _
          DefaultValue(""), _
          Description("Zeitraum 2: Icon-Größe"), _
          DisplayName("Zeitraum 2: Icon-Größe"), _
          Browsable(True), _
          DesignOnly(False), _
          [ReadOnly](False)> _
    Public Property Zeitraum_2_IconSize_Export() As Integer
        Get
            ' Period 2 export size, 16 by default.
            Return _Zeitraum_2_IconSize_Export
        End Get
        Set(ByVal value As Integer)
            ' Saved only; the layer keeps its validity.
            If _Zeitraum_2_IconSize_Export = value Then Exit Property
            _Zeitraum_2_IconSize_Export = value
            Call SaveToRegistry()
        End Set
    End Property

    <Category("C: Exporteinstellungen"), _
                 Bindable(False), _
                 DefaultValue(""), _
                 Description("Zeitraum 3: Icon-Größe"), _
                 DisplayName("Zeitraum 3: Icon-Größe"), _
                 Browsable(True), _
                 DesignOnly(False), _
                 [ReadOnly](False)> _
    Public Property Zeitraum_3_IconSize_Export() As Integer
        Get
            ' Period 3 export size, 14 by default.
            Return _Zeitraum_3_IconSize_Export
        End Get
        Set(ByVal value As Integer)
            ' Saved only, like the other export sizes.
            If _Zeitraum_3_IconSize_Export = value Then Exit Property
            _Zeitraum_3_IconSize_Export = value
            Call SaveToRegistry()
        End Set
    End Property

    <Category("C: Exporteinstellungen"), _
                 Bindable(False), _
                 DefaultValue(""), _
                 Description("Zeitraum 4: Icon-Größe"), _
                 DisplayName("Zeitraum 4: Icon-Größe"), _
                 Browsable(True), _
                 DesignOnly(False), _
                 [ReadOnly](False)> _
    Public Property Zeitraum_4_IconSize_Export() As Integer
        Get
            ' Period 4 export size, 12 by default.
            Return _Zeitraum_4_IconSize_Export
        End Get
        Set(ByVal value As Integer)
            ' Saved only; no event is raised.
            If _Zeitraum_4_IconSize_Export = value Then Exit Property
            _Zeitraum_4_IconSize_Export = value
            Call SaveToRegistry()
        End Set
    End Property

    <Category("C: Exporteinstellungen"), _
           Bindable(False), _
           DefaultValue(""), _
           Description("Zeitraum 5: Icon-Größe"), _
           DisplayName("Zeitraum 5: Icon-Größe"), _
           Browsable(True), _
           DesignOnly(False), _
           [ReadOnly](False)> _
    Public Property Zeitraum_5_IconSize_Export() As Integer
        Get
            ' Period 5 export size, 10 by default.
            Return _Zeitraum_5_IconSize_Export
        End Get
        Set(ByVal value As Integer)
            ' Saved only, like the other export sizes.
            If _Zeitraum_5_IconSize_Export = value Then Exit Property
            _Zeitraum_5_IconSize_Export = value
            Call SaveToRegistry()
        End Set
    End Property

    <Category("B: Darstellung"), _
          Bindable(False), _
          DefaultValue(""), _
          Description("Zeitraum 1: Icon-Verlauf"), _
          DisplayName("Zeitraum 1: Icon-Verlauf"), _
          Browsable(True), _
          TypeConverter(GetType(BooleanDescConverter)), _
          DesignOnly(False), _
          [ReadOnly](False)> _
    Public Property Zeitraum_1_IconVerlauf() As Boolean
        Get
            ' Persisted as -1 or 0 and read back as any non-zero number meaning True.
            Return _Zeitraum_1_IconVerlauf
        End Get
        Set(ByVal value As Boolean)
            ' A changed flag is saved and invalidates the layer, as with the period icons and
            ' sizes.
            If _Zeitraum_1_IconVerlauf = value Then Exit Property
            _Zeitraum_1_IconVerlauf = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
                  Bindable(False), _
                  DefaultValue(""), _
                  Description("Zeitraum 2: Icon-Verlauf"), _
                  DisplayName("Zeitraum 2: Icon-Verlauf"), _
                  Browsable(True), _
                 TypeConverter(GetType(BooleanDescConverter)), _
                  DesignOnly(False), _
                  [ReadOnly](False)> _
    Public Property Zeitraum_2_IconVerlauf() As Boolean
        Get
            Return _Zeitraum_2_IconVerlauf
        End Get
        Set(ByVal value As Boolean)
            ' Same early exit, save and invalidation as period 1.
            If _Zeitraum_2_IconVerlauf = value Then Exit Property
            _Zeitraum_2_IconVerlauf = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
                 Bindable(False), _
                 DefaultValue(""), _
                 Description("Zeitraum 3: Icon-Verlauf"), _
                 DisplayName("Zeitraum 3: Icon-Verlauf"), _
                 Browsable(True), _
                TypeConverter(GetType(BooleanDescConverter)), _
                 DesignOnly(False), _
                 [ReadOnly](False)> _
    Public Property Zeitraum_3_IconVerlauf() As Boolean
        Get
            Return _Zeitraum_3_IconVerlauf
        End Get
        Set(ByVal value As Boolean)
            ' Same early exit, save and invalidation as period 1.
            If _Zeitraum_3_IconVerlauf = value Then Exit Property
            _Zeitraum_3_IconVerlauf = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
                 Bindable(False), _
                 DefaultValue(""), _
                 Description("Zeitraum 4: Icon-Verlauf"), _
                 DisplayName("Zeitraum 4: Icon-Verlauf"), _
                 Browsable(True), _
              TypeConverter(GetType(BooleanDescConverter)), _
                 DesignOnly(False), _
                 [ReadOnly](False)> _
    Public Property Zeitraum_4_IconVerlauf() As Boolean
        Get
            Return _Zeitraum_4_IconVerlauf
        End Get
        Set(ByVal value As Boolean)
            ' Same early exit, save and invalidation as period 1.
            If _Zeitraum_4_IconVerlauf = value Then Exit Property
            _Zeitraum_4_IconVerlauf = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
                 Bindable(False), _
                 DefaultValue(""), _
                 Description("Zeitraum 5: Icon-Verlauf"), _
                 DisplayName("Zeitraum 5: Icon-Verlauf"), _
                 Browsable(True), _
               TypeConverter(GetType(BooleanDescConverter)), _
                 DesignOnly(False), _
                 [ReadOnly](False)> _
    Public Property Zeitraum_5_IconVerlauf() As Boolean
        Get
            Return _Zeitraum_5_IconVerlauf
        End Get
        Set(ByVal value As Boolean)
            ' Same early exit, save and invalidation as period 1.
            If _Zeitraum_5_IconVerlauf = value Then Exit Property
            _Zeitraum_5_IconVerlauf = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("A: Allgemeine Eigenschaften"), _
    Bindable(False), _
    DefaultValue(""), _
    Description("IsValid"), _
    DisplayName("IsValid"), _
    Browsable(False), _
    DesignOnly(False), _
    [ReadOnly](True)> _
    Public Property IsValid() As Boolean
        Get
            Return _IsValid
        End Get
        Set(ByVal value As Boolean)
            ' Only this setter raises ValidChanged, and only on an actual flip. Repeated
            ' invalidations therefore raise one event until the flag is set to True again.
            ' LoadFromXML writes _IsValid directly and so raises nothing.
            If _IsValid = value Then Exit Property
            _IsValid = value
            RaiseEvent ValidChanged(_LayerKey)
        End Set
    End Property

    <Category("A: Allgemeine Eigenschaften"), _
           Bindable(False), _
           DefaultValue(""), _
           Description("Bezeichnung"), _
           DisplayName("Bezeichnung"), _
           Browsable(True), _
           DesignOnly(False), _
           [ReadOnly](False)> _
    Public Property Bezeichnung() As String
        Get
            Return _Caption
        End Get
        Set(ByVal value As String)
            ' The caption is trimmed but neither persisted nor announced, and it does not
            ' invalidate the layer; a Nothing value makes Trim throw a NullReferenceException.
            _Caption = value.Trim
        End Set
    End Property

    <Category("A: Allgemeine Eigenschaften"), _
          Bindable(False), _
          DefaultValue(""), _
          Description("Sichtbar"), _
          DisplayName("Sichtbar"), _
          Browsable(True), _
          DesignOnly(False), _
          [ReadOnly](False), _
          TypeConverter(GetType(BooleanDescConverter))> _
    Public Property Sichtbar() As Boolean
        Get
            Return _Visible
        End Get
        Set(ByVal value As Boolean)
            ' Raises VisibleChanged on a real change only. Visibility is not saved and does not
            ' touch IsValid.
            If _Visible = value Then Exit Property
            _Visible = value
            RaiseEvent VisibleChanged(_LayerKey)
        End Set
    End Property

#End Region

    <Category("A: Allgemeine Eigenschaften"), _
             Bindable(False), _
             DefaultValue(True), _
             Description("Kartentyp"), _
             DisplayName("Kartentyp"), _
             Browsable(True), _
             DesignOnly(False), _
              TypeConverter(GetType(EnumDescConverter)), _
             [ReadOnly](False)> _
    Public Property Darstellung() As eMapType
        Get
            Return _MapType
        End Get
        Set(ByVal value As eMapType)
            ' In Home mode the two period and the two count map types collapse to Fundpunktkarte
            ' before the comparison. For example, asking for Anzahl_Arten on a layer that already
            ' shows Fundpunktkarte changes nothing and raises no event.
            Select Case _AppType
                Case eAppType.Home
                    Select Case value
                        Case eMapType.Zeitraumkarte_Diagramm
                            value = eMapType.Fundpunktkarte
                        Case eMapType.Zeitraumkarte_Icons
                            value = eMapType.Fundpunktkarte
                        Case eMapType.Anzahl_Beobachtungen
                            value = eMapType.Fundpunktkarte
                        Case eMapType.Anzahl_Arten
                            value = eMapType.Fundpunktkarte
                    End Select
            End Select
            If _MapType = value Then Exit Property
            ' The field is updated before accuracy is adjusted because the Genauigkeit setter
            ' reads Darstellung; it must already see the new map type for its own coercion to
            ' apply.
            _MapType = value
            Select Case value
                ' The four aggregated and period map types do not keep genau_bis_100_m; it is
                ' raised to Raster_MTB through the property, which saves and invalidates on its
                ' own.
                Case eMapType.Anzahl_Arten, eMapType.Anzahl_Beobachtungen, eMapType.Zeitraumkarte_Icons, eMapType.Zeitraumkarte_Diagramm
                    If Genauigkeit = eToleranz_Fundpunktkarte.genau_bis_100_m Then Genauigkeit = eToleranz_Fundpunktkarte.Raster_MTB
            End Select
            ' This save also covers the new map type after a possible accuracy change.
            ' MapTypeChanged fires last, when the layer is already marked invalid.
            Call SaveToRegistry()
            IsValid = False
            RaiseEvent MapTypeChanged(_LayerKey)
        End Set
    End Property

    <Category("B: Darstellung"), _
          Bindable(False), _
          DefaultValue(""), _
          Description("Genauigkeit"), _
          DisplayName("Genauigkeit"), _
          Browsable(True), _
          DesignOnly(False), _
          TypeConverter(GetType(EnumDescConverter)), _
          [ReadOnly](False)> _
    Public Property Genauigkeit() As eToleranz_Fundpunktkarte
        Get
            Return _Genauigkeit
        End Get
        Set(ByVal value As eToleranz_Fundpunktkarte)
            ' In Home mode three tolerances collapse to genau_bis_100_m; for example,
            ' Raster_16tel_Quadrant becomes genau_bis_100_m.
            Select Case _AppType
                Case eAppType.Home
                    Select Case value
                        Case eToleranz_Fundpunktkarte.genau_100_bis_500_m
                            value = eToleranz_Fundpunktkarte.genau_bis_100_m
                        Case eToleranz_Fundpunktkarte.genau_500_bis_1000_m
                            value = eToleranz_Fundpunktkarte.genau_bis_100_m
                        Case eToleranz_Fundpunktkarte.Raster_16tel_Quadrant
                            value = eToleranz_Fundpunktkarte.genau_bis_100_m
                    End Select
            End Select
            ' A second rule then maps genau_bis_100_m to Raster_MTB for the four aggregated map
            ' types. The rules chain: genau_500_bis_1000_m on such a map in Home mode becomes
            ' genau_bis_100_m and then Raster_MTB.
            Select Case Darstellung
                Case eMapType.Anzahl_Arten, eMapType.Anzahl_Beobachtungen, eMapType.Zeitraumkarte_Icons, eMapType.Zeitraumkarte_Diagramm
                    If value = eToleranz_Fundpunktkarte.genau_bis_100_m Then value = eToleranz_Fundpunktkarte.Raster_MTB
            End Select

            ' The comparison uses the coerced value, so a request that coerces to the current
            ' accuracy changes nothing.
            If _Genauigkeit = value Then Exit Property
            _Genauigkeit = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
          Bindable(False), _
          DefaultValue(""), _
          Description("Icon-Größe"), _
          DisplayName("Icon-Größe"), _
          Browsable(True), _
          TypeConverter(GetType(EnumDescConverter)), _
          DesignOnly(False), _
          [ReadOnly](False)> _
    Public Property Icon_Groesse() As eFundpunkteSize
        Get
            ' A zero field is replaced by Size_12 and kept, without saving or invalidating.
            If _IconSize = 0 Then _IconSize = eFundpunkteSize.Size_12
            Return _IconSize
        End Get
        Set(ByVal value As eFundpunkteSize)
            ' A changed single-icon size is saved and invalidates the layer.
            If _IconSize = value Then Exit Property
            _IconSize = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("C: Exporteinstellungen"), _
   Bindable(False), _
   DefaultValue(""), _
   Description("Icon-Größe"), _
   DisplayName("Icon-Größe"), _
   Browsable(True), _
   DesignOnly(False), _
   [ReadOnly](False)> _
    Public Property Icon_Groesse_Export() As Integer
        Get
            ' Shown for Fundpunktkarte and Zeitraumkarte_Diagramm, like Icon_Groesse.
            Return _IconSize_Export
        End Get
        Set(ByVal value As Integer)
            ' Saved only; export settings never invalidate the layer.
            If _IconSize_Export = value Then Exit Property
            _IconSize_Export = value
            Call SaveToRegistry()
        End Set
    End Property

    <Category("B: Darstellung"), _
          Bindable(False), _
          DefaultValue(""), _
          Description("Icon"), _
          DisplayName("Icon"), _
          Browsable(True), _
          TypeConverter(GetType(EnumDescConverter)), _
          DesignOnly(False), _
          [ReadOnly](False)> _
    Public Property Icon_Farbe() As eFundpunkte
        Get
            ' A zero field is replaced by GreenBullet and kept, the only icon getter that repairs
            ' zero.
            If _Icon = 0 Then _Icon = eFundpunkte.GreenBullet
            Return _Icon
        End Get
        Set(ByVal value As eFundpunkte)
            ' A changed icon is saved and invalidates the layer.
            If _Icon = value Then Exit Property
            _Icon = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
    Bindable(False), _
    DefaultValue(""), _
    Description("Icon-Verlauf"), _
    DisplayName("Icon-Verlauf"), _
    Browsable(True), _
    TypeConverter(GetType(BooleanDescConverter)), _
    DesignOnly(False), _
    [ReadOnly](False)> _
    Public Property Icon_Verlauf() As Boolean
        Get
            Return _IconVerlauf
        End Get
        Set(ByVal value As Boolean)
            ' Persisted as -1 or 0; a change saves and invalidates the layer.
            If _IconVerlauf = value Then Exit Property
            _IconVerlauf = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
          Bindable(False), _
          DefaultValue(""), _
          Description("Schriftart"), _
          DisplayName("Schriftart"), _
          Browsable(True), _
          DesignOnly(False), _
          [ReadOnly](False)> _
    Public Property Schriftart() As Drawing.Font
        Get
            Return _Font
        End Get
        Set(ByVal value As Drawing.Font)
            ' Fonts are compared by their ToString text, so a different Font object with the same
            ' text is treated as unchanged. A Nothing value makes ToString throw.
            If _Font.ToString = value.ToString Then Exit Property
            _Font = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("C: Exporteinstellungen"), _
          Bindable(False), _
          DefaultValue(""), _
          Description("Schriftart"), _
          DisplayName("Schriftart"), _
          Browsable(True), _
          DesignOnly(False), _
          [ReadOnly](False)> _
    Public Property Schriftart_Export() As Drawing.Font
        Get
            Return _Font_Export
        End Get
        Set(ByVal value As Drawing.Font)
            ' Same text comparison as Schriftart, but the export font is only saved and does not
            ' invalidate the layer.
            If _Font_Export.ToString = value.ToString Then Exit Property
            _Font_Export = value
            Call SaveToRegistry()
        End Set
    End Property

    <Category("B: Darstellung"), _
                 Bindable(False), _
                 DefaultValue(""), _
                 Description("Schriftfarbe"), _
                 DisplayName("Schriftfarbe"), _
                 Browsable(True), _
                 DesignOnly(False), _
                 [ReadOnly](False)> _
    Public Property Schriftfarbe() As Drawing.Color
        Get
            Return _FontColor
        End Get
        Set(ByVal value As Drawing.Color)
            ' Colour changes are saved as a signed ARGB integer and invalidate the layer.
            If _FontColor = value Then Exit Property
            _FontColor = value
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    <Category("B: Darstellung"), _
                 Bindable(False), _
                 DefaultValue(""), _
                 Description("Startjahre (max. 4 Jahre angeben)"), _
                 DisplayName("Startjahre (max. 4 Jahre angeben)"), _
                 Browsable(True), _
                 DesignOnly(False), _
                 [ReadOnly](False)> _
    Public Property Startjahre() As String
        Get
            ' An empty list yields an empty string. Otherwise the keys are joined in ascending
            ' order with ", ", so years added as 2010 and then 1990 read back as "1990, 2010".
            If _Zeitraum.Count = 0 Then Return ""
            Dim l As New StringBuilder
            For i As Integer = 0 To _Zeitraum.Count - 1

                ' An empty builder marks the first year, which gets no leading separator.
                If l.ToString.Trim = "" Then
                    l.Append(_Zeitraum.Keys(i).ToString)
                Else
                    l.Append(", " & _Zeitraum.Keys(i).ToString)
                End If
            Next
            Return l.ToString
        End Get
        Set(ByVal value As String)
            ' A blank string keeps the current years. A non-blank string without any number clears
            ' the list and saves the empty result.
            If value.Trim = "" Then Exit Property
            _Zeitraum.Clear()

            ' Six other separators become commas, so "1990-2000" is read as two years and no year
            ' can be negative. Trace: "2010; 1990 1990 abc 2000.2015 2020" splits into 2010, "",
            ' 1990, 1990, abc, 2000, 2015, 2020; the empty and text tokens are skipped, the second
            ' 1990 is a duplicate, and the loop stops after 2015 as the fourth year, leaving 1990,
            ' 2000, 2010, 2015.
            value = value.Replace(";", ",")
            value = value.Replace("|", ",")
            value = value.Replace("-", ",")
            value = value.Replace("_", ",")
            value = value.Replace(".", ",")
            value = value.Replace(" ", ",")
            For Each l As String In value.Split(","c)
                ' IsNumeric filters both the empty tokens left by adjacent separators and words.
                If IsNumeric(l.Trim) = False Then Continue For
                If _Zeitraum.ContainsKey(CInt(l.Trim)) = True Then Continue For
                _Zeitraum.Add(CInt(l.Trim), CInt(l.Trim))
                ' The cap counts accepted years, so later tokens are ignored once four distinct
                ' years are stored.
                If _Zeitraum.Count >= 4 Then Exit For
            Next
            ' Saved and invalidated even when the parsed years equal the previous ones.
            Call SaveToRegistry()
            IsValid = False
        End Set
    End Property

    ''' <summary>
    ''' Returns True when the year is present afterwards: either it was already there (nothing
    ''' saved, no invalidation) or it was added. False means the four-year limit was reached or an
    ''' exception occurred.
    ''' </summary>
    Public Function Add_Zeitraum_Jahr(ByVal Jahr As Integer) As Boolean
        Try
            If _Zeitraum.ContainsKey(Jahr) = True Then Return True

            ' Checked after the duplicate test, so re-adding an existing year succeeds even when
            ' four years are stored.
            If _Zeitraum.Keys.Count >= 4 Then Return False

            _Zeitraum.Add(Jahr, Jahr)
            Call SaveToRegistry()
            IsValid = False
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the year is absent afterwards; only an actual removal saves and
    ''' invalidates.
    ''' </summary>
    Public Function Remove_Zeitraum_Jahr(ByVal Jahr As Integer) As Boolean
        Try

            If _Zeitraum.ContainsKey(Jahr) = False Then Return True

            _Zeitraum.Remove(Jahr)
            Call SaveToRegistry()
            IsValid = False
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps a year to a 1-based period: the position of the first start year strictly greater than
    ''' it, or Count + 1 when there is none. With 1990, 2000, 2010: 1985 gives 1, 1995 gives 2, 2005
    ''' gives 3, and 2010 gives 4 because the comparison is strict. 0 is returned for year 0 and on
    ''' errors.
    ''' </summary>
    Public Function Get_Zeitraum_Index(ByVal Jahr As Integer) As Integer
        Try
            If Jahr = 0 Then Return 0
            ' Relies on Values being ascending, which holds because each value equals its sorted
            ' key.
            For i As Integer = 0 To ZeitraumList.Values.Count - 1
                If Jahr < ZeitraumList.Values(i) Then Return i + 1
            Next
            ' With no start years every non-zero year gives 1; with four the largest result is 5.
            Return ZeitraumList.Values.Count + 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Always returns True; the empty list is saved and the layer invalidated even if it was
    ''' already empty.
    ''' </summary>
    Public Function Clear_Zeitraum_Jahre() As Boolean
        _Zeitraum.Clear()
        Call SaveToRegistry()
        IsValid = False
        Return True
    End Function

    ''' <summary>
    ''' Reads each setting with a fallback string and assigns the fields directly, so none of the
    ''' Home or map-type coercions, zero repairs or change events run. An exception ends the load
    ''' silently, leaving the fields read so far updated and the rest unchanged; IsValid is then not
    ''' reset either.
    ''' </summary>
    Public Sub LoadFromRegistry()
        Try

            ' Stored enums are integers; CType turns any number back into the enum type, whether
            ' or not it names a defined member.
            _MapType = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "MapType", CStr(1)), eMapType)
            _Genauigkeit = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Genauigkeit", CStr(1)), eToleranz_Fundpunktkarte)

            ' Assigned without CType, so the returned value is converted implicitly to Integer.
            _IconSize_Export = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "IconSize_Export", CStr(12))
            _IconSize = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "IconSize", CStr(12)), eFundpunkteSize)

            ' Fonts are stored as text through GetStringFromFont and rebuilt by GetFontFromString;
            ' the fallback is the ToString text of a new Arial font.
            _Font = Standard.Components.clsGlobalFunctions.GetFontFromString(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Font", New Drawing.Font("Arial", 12, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel).ToString))
            _Font_Export = Standard.Components.clsGlobalFunctions.GetFontFromString(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Font_Export", New Drawing.Font("Arial", 40, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel).ToString))
            ' Colours are stored as the signed ARGB integer from ToArgb, with black as the
            ' fallback.
            _FontColor = Drawing.Color.FromArgb(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "FontColor", Drawing.Color.Black.ToArgb.ToString))

            _Icon = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Icon", CStr(eFundpunkte.GreenBullet)), eFundpunkte)
            ' Booleans are stored as CStr of their integer value, so True arrives as "-1"; the
            ' string-to-Boolean conversion treats any non-zero number as True.
            _IconVerlauf = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "IconVerlauf", CStr(CType(True, Integer))), Boolean)

            ' The years come from the Startjahre getter's comma list; Trim removes the space after
            ' each comma, and only commas split here, unlike the setter.
            Dim jahre() As String = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Startjahre", "").Split(","c)
            _Zeitraum.Clear()
            For Each j As String In jahre
                If IsNumeric(j.Trim) = False Then Continue For
                _Zeitraum.Add(CInt(j.Trim), CInt(j.Trim))
                ' The same four-year cap as in the setter.
                If _Zeitraum.Count >= 4 Then Exit For
            Next

            ' Each period's four values are read with fallbacks equal to the field initializers,
            ' for example GreenBullet, Size_18, 18 and True for period 1.
            _Zeitraum_1_Icon = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_1_Icon", CStr(eFundpunkte.GreenBullet)), eFundpunkte)
            _Zeitraum_1_IconSize = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_1_IconSize", CStr(eFundpunkteSize.Size_18)), eFundpunkteSize)
            _Zeitraum_1_IconSize_Export = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_1_IconSize_Export", CStr(18))
            _Zeitraum_1_IconVerlauf = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_1_IconVerlauf", CStr(CType(True, Integer))), Boolean)

            _Zeitraum_2_Icon = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_2_Icon", CStr(eFundpunkte.BlueBullet)), eFundpunkte)
            _Zeitraum_2_IconSize = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_2_IconSize", CStr(eFundpunkteSize.Size_16)), eFundpunkteSize)
            _Zeitraum_2_IconSize_Export = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_2_IconSize_Export", CStr(16))
            _Zeitraum_2_IconVerlauf = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_2_IconVerlauf", CStr(CType(True, Integer))), Boolean)

            _Zeitraum_3_Icon = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_3_Icon", CStr(eFundpunkte.OrangeBullet)), eFundpunkte)
            _Zeitraum_3_IconSize = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_3_IconSize", CStr(eFundpunkteSize.Size_14)), eFundpunkteSize)
            _Zeitraum_3_IconSize_Export = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_3_IconSize_Export", CStr(14))
            _Zeitraum_3_IconVerlauf = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_3_IconVerlauf", CStr(CType(True, Integer))), Boolean)

            _Zeitraum_4_Icon = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_4_Icon", CStr(eFundpunkte.YellowBullet)), eFundpunkte)
            _Zeitraum_4_IconSize = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_4_IconSize", CStr(eFundpunkteSize.Size_12)), eFundpunkteSize)
            _Zeitraum_4_IconSize_Export = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_4_IconSize_Export", CStr(12))
            _Zeitraum_4_IconVerlauf = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_4_IconVerlauf", CStr(CType(True, Integer))), Boolean)

            _Zeitraum_5_Icon = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_5_Icon", CStr(eFundpunkte.RedBullet)), eFundpunkte)
            _Zeitraum_5_IconSize = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_5_IconSize", CStr(eFundpunkteSize.Size_10)), eFundpunkteSize)
            _Zeitraum_5_IconSize_Export = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_5_IconSize_Export", CStr(10))
            _Zeitraum_5_IconVerlauf = CType(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_5_IconVerlauf", CStr(CType(True, Integer))), Boolean)

            ' Goes through the property, so ValidChanged fires only when a reload outside a
            ' constructor finds the layer valid.
            IsValid = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes every persisted field in one pass, regardless of which property changed. Enum values
    ''' go out as integers and Booleans as -1 or 0. Any exception is swallowed, so the setter that
    ''' called this cannot tell a failed write, and the keys after the failure are not written.
    ''' </summary>
    Public Sub SaveToRegistry()
        Try
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "MapType", CStr(CType(_MapType, Integer)))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Genauigkeit", CStr(CType(_Genauigkeit, Integer)))

            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "IconSize", CStr(CType(_IconSize, Integer)))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "IconSize_Export", CStr(_IconSize_Export))

            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Font", Standard.Components.clsGlobalFunctions.GetStringFromFont(_Font))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Font_Export", Standard.Components.clsGlobalFunctions.GetStringFromFont(_Font_Export))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "FontColor", CStr(_FontColor.ToArgb))

            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Icon", CStr(CType(_Icon, Integer)))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "IconVerlauf", CStr(CType(_IconVerlauf, Integer)))

            ' Written through the Startjahre getter, giving for example "1990, 2000", the form
            ' LoadFromRegistry splits on commas.
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Startjahre", Startjahre)

            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_1_Icon", CStr(CType(_Zeitraum_1_Icon, Integer)))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_1_IconSize", CStr(CType(_Zeitraum_1_IconSize, Integer)))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_1_IconSize_Export", CStr(_Zeitraum_1_IconSize_Export))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_1_IconVerlauf", CStr(CType(_Zeitraum_1_IconVerlauf, Integer)))

            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_2_Icon", CStr(CType(_Zeitraum_2_Icon, Integer)))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_2_IconSize", CStr(CType(_Zeitraum_2_IconSize, Integer)))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_2_IconSize_Export", CStr(_Zeitraum_2_IconSize_Export))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_2_IconVerlauf", CStr(CType(_Zeitraum_2_IconVerlauf, Integer)))

            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_3_Icon", CStr(CType(_Zeitraum_3_Icon, Integer)))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_3_IconSize", CStr(CType(_Zeitraum_3_IconSize, Integer)))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_3_IconSize_Export", CStr(_Zeitraum_3_IconSize_Export))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_3_IconVerlauf", CStr(CType(_Zeitraum_3_IconVerlauf, Integer)))

            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_4_Icon", CStr(CType(_Zeitraum_4_Icon, Integer)))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_4_IconSize", CStr(CType(_Zeitraum_4_IconSize, Integer)))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_4_IconSize_Export", CStr(_Zeitraum_4_IconSize_Export))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_4_IconVerlauf", CStr(CType(_Zeitraum_4_IconVerlauf, Integer)))

            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_5_Icon", CStr(CType(_Zeitraum_5_Icon, Integer)))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_5_IconSize", CStr(CType(_Zeitraum_5_IconSize, Integer)))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_5_IconSize_Export", CStr(_Zeitraum_5_IconSize_Export))
            _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Zeitraum_5_IconVerlauf", CStr(CType(_Zeitraum_5_IconVerlauf, Integer)))

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns False for a missing file or any exception, and True otherwise, even when the file
    ''' had no matching element. Values go straight into the fields, so no setter coercions,
    ''' registry saves or events run; they reach the registry only when something later calls
    ''' SaveToRegistry.
    ''' </summary>
    Public Function LoadFromXML(ByVal FileName As String) As Boolean
        Try
            If File.Exists(FileName) = False Then Return False

            Using reader As XmlTextReader = New XmlTextReader(FileName)
            With reader
                ' Without a resolver, the reader does not resolve external resources such as DTDs
                ' referenced by the file.
                .XmlResolver = Nothing
                Do While (.Read())
                    Select Case .NodeType
                        Case XmlNodeType.Element 'The node is an element.
                            ' Only attributes of elements named BeobachtungMapLayerProperties are
                            ' read; other elements and text nodes are passed over, and a missing
                            ' attribute leaves the current value in place.
                            If .Name = "BeobachtungMapLayerProperties" Then
                                If .AttributeCount > 0 Then
                                    Do While .MoveToNextAttribute()
                                        ' Both sides are lower-cased, so attribute names match
                                        ' regardless of case; unknown attributes fall through the
                                        ' Select without effect.
                                        Select Case .Name.Trim.ToLower
                                            Case "Font".Trim.ToLower
                                                _Font = Standard.Components.clsGlobalFunctions.GetFontFromString(.Value.Trim)
                                            Case "Font_Export".Trim.ToLower
                                                _Font_Export = Standard.Components.clsGlobalFunctions.GetFontFromString(.Value.Trim)
                                            Case "FontColor".Trim.ToLower
                                                ' Numeric attributes are guarded by IsNumeric and
                                                ' skipped when they fail it.
                                                If IsNumeric(.Value.Trim) Then _FontColor = Drawing.Color.FromArgb(CInt(.Value.Trim))
                                            Case "Genauigkeit".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Genauigkeit = CType(CInt(.Value.Trim), eToleranz_Fundpunktkarte)
                                            Case "Icon".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Icon = CType(CInt(.Value.Trim), eFundpunkte)
                                            Case "IconSize".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _IconSize = CType(CInt(.Value.Trim), eFundpunkteSize)
                                            Case "IconSize_Export".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _IconSize_Export = CInt(.Value.Trim)
                                            Case "IconVerlauf".Trim.ToLower
                                                ' The integer is converted implicitly to Boolean, so
                                                ' any non-zero value means True, which matches the
                                                ' -1 that SaveToXML writes.
                                                If IsNumeric(.Value.Trim) Then _IconVerlauf = CInt(.Value.Trim)
                                            Case "MapType".Trim.ToLower
                                                ' The map type goes straight into the field, so the
                                                ' Home coercion of the Darstellung setter is not
                                                ' applied here.
                                                If IsNumeric(.Value.Trim) Then _MapType = CType(CInt(.Value.Trim), eMapType)
                                            Case "Startjahre".Trim.ToLower
                                                ' Uses the same comma parsing and four-year cap as
                                                ' LoadFromRegistry. A repeated year makes Add throw,
                                                ' which lands in the catch and returns False with
                                                ' the attributes read before it already applied.
                                                Dim jahre() As String = .Value.Trim.Split(","c)
                                                _Zeitraum.Clear()
                                                For Each j As String In jahre
                                                    If IsNumeric(j.Trim) = False Then Continue For
                                                    _Zeitraum.Add(CInt(j.Trim), CInt(j.Trim))
                                                    If _Zeitraum.Count >= 4 Then Exit For
                                                Next

                                            Case "Zeitraum_1_Icon".Trim.ToLower
                                                ' Period attributes map one to one onto fields.
                                                ' Sizes are cast into eFundpunkteSize, and a value
                                                ' of 0 is repaired only later, when the matching
                                                ' getter runs.
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_1_Icon = CType(CInt(.Value.Trim), eFundpunkte)
                                            Case "Zeitraum_1_IconSize".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_1_IconSize = CType(CInt(.Value.Trim), eFundpunkteSize)
                                            Case "Zeitraum_1_IconSize_Export".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_1_IconSize_Export = CInt(.Value.Trim)
                                            Case "Zeitraum_1_IconVerlauf".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_1_IconVerlauf = CInt(.Value.Trim)

                                            Case "Zeitraum_2_Icon".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_2_Icon = CType(CInt(.Value.Trim), eFundpunkte)
                                            Case "Zeitraum_2_IconSize".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_2_IconSize = CType(CInt(.Value.Trim), eFundpunkteSize)
                                            Case "Zeitraum_2_IconSize_Export".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_2_IconSize_Export = CInt(.Value.Trim)
                                            Case "Zeitraum_2_IconVerlauf".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_2_IconVerlauf = CInt(.Value.Trim)
                                            Case "Zeitraum_3_Icon".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_3_Icon = CType(CInt(.Value.Trim), eFundpunkte)
                                            Case "Zeitraum_3_IconSize".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_3_IconSize = CType(CInt(.Value.Trim), eFundpunkteSize)
                                            Case "Zeitraum_3_IconSize_Export".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_3_IconSize_Export = CInt(.Value.Trim)
                                            Case "Zeitraum_3_IconVerlauf".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_3_IconVerlauf = CInt(.Value.Trim)

                                            Case "Zeitraum_4_Icon".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_4_Icon = CType(CInt(.Value.Trim), eFundpunkte)
                                            Case "Zeitraum_4_IconSize".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_4_IconSize = CType(CInt(.Value.Trim), eFundpunkteSize)
                                            Case "Zeitraum_4_IconSize_Export".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_4_IconSize_Export = CInt(.Value.Trim)
                                            Case "Zeitraum_4_IconVerlauf".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_4_IconVerlauf = CInt(.Value.Trim)

                                            Case "Zeitraum_5_Icon".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_5_Icon = CType(CInt(.Value.Trim), eFundpunkte)
                                            Case "Zeitraum_5_IconSize".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_5_IconSize = CType(CInt(.Value.Trim), eFundpunkteSize)
                                            Case "Zeitraum_5_IconSize_Export".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_5_IconSize_Export = CInt(.Value.Trim)
                                            Case "Zeitraum_5_IconVerlauf".Trim.ToLower
                                                If IsNumeric(.Value.Trim) Then _Zeitraum_5_IconVerlauf = CInt(.Value.Trim)

                                        End Select
                                    Loop
                                End If
                            End If
                    End Select
                Loop
                ' The reader is closed explicitly before the Using block disposes it.
                .Close()
            End With
            End Using

            ' Writes the field directly, so unlike the IsValid property no ValidChanged is raised
            ' even if the layer was valid.
            _IsValid = False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes all persisted settings as attributes of one BeobachtungMapLayerProperties element,
    ''' the counterpart of LoadFromXML, encoded as UTF-16 through UnicodeEncoding. Returns True only
    ''' when the file exists afterwards; any exception gives False.
    ''' </summary>
    Public Function SaveToXML(ByVal FileName As String) As Boolean
        Dim encoding As New System.Text.UnicodeEncoding

        Try
            ' An existing file is deleted first; if it is still present afterwards, the method
            ' returns False without writing.
            If File.Exists(FileName) Then File.Delete(FileName)
            If File.Exists(FileName) Then Return False

            Dim writer As New XmlTextWriter(FileName, encoding)
            With writer
                ' Indented output with four spaces per level.
                .Formatting = System.Xml.Formatting.Indented
                .Indentation = 4
                .WriteStartDocument()
                ' The element name and the attribute names below must match the lower-cased cases
                ' in LoadFromXML, otherwise the value is not read back.
                .WriteStartElement("BeobachtungMapLayerProperties")

                .WriteAttributeString("Font", Standard.Components.clsGlobalFunctions.GetStringFromFont(_Font))
                .WriteAttributeString("Font_Export", Standard.Components.clsGlobalFunctions.GetStringFromFont(_Font_Export))
                .WriteAttributeString("FontColor", CStr(_FontColor.ToArgb))
                .WriteAttributeString("Genauigkeit", CStr(CType(_Genauigkeit, Integer)))
                .WriteAttributeString("Icon", CStr(CType(_Icon, Integer)))
                .WriteAttributeString("IconSize", CStr(CType(_IconSize, Integer)))
                .WriteAttributeString("IconSize_Export", CStr(_IconSize_Export))
                .WriteAttributeString("IconVerlauf", CStr(CType(_IconVerlauf, Integer)))
                .WriteAttributeString("MapType", CStr(CType(_MapType, Integer)))
                ' The years are written in the same ", " form as in the registry, which
                ' LoadFromXML splits on commas.
                .WriteAttributeString("Startjahre", Startjahre)

                .WriteAttributeString("Zeitraum_1_Icon", CStr(CType(_Zeitraum_1_Icon, Integer)))
                .WriteAttributeString("Zeitraum_1_IconSize", CStr(CType(_Zeitraum_1_IconSize, Integer)))
                .WriteAttributeString("Zeitraum_1_IconSize_Export", CStr(_Zeitraum_1_IconSize_Export))
                .WriteAttributeString("Zeitraum_1_IconVerlauf", CStr(CType(_Zeitraum_1_IconVerlauf, Integer)))

                .WriteAttributeString("Zeitraum_2_Icon", CStr(CType(_Zeitraum_2_Icon, Integer)))
                .WriteAttributeString("Zeitraum_2_IconSize", CStr(CType(_Zeitraum_2_IconSize, Integer)))
                .WriteAttributeString("Zeitraum_2_IconSize_Export", CStr(_Zeitraum_2_IconSize_Export))
                .WriteAttributeString("Zeitraum_2_IconVerlauf", CStr(CType(_Zeitraum_2_IconVerlauf, Integer)))

                .WriteAttributeString("Zeitraum_3_Icon", CStr(CType(_Zeitraum_3_Icon, Integer)))
                .WriteAttributeString("Zeitraum_3_IconSize", CStr(CType(_Zeitraum_3_IconSize, Integer)))
                .WriteAttributeString("Zeitraum_3_IconSize_Export", CStr(_Zeitraum_3_IconSize_Export))
                .WriteAttributeString("Zeitraum_3_IconVerlauf", CStr(CType(_Zeitraum_3_IconVerlauf, Integer)))

                .WriteAttributeString("Zeitraum_4_Icon", CStr(CType(_Zeitraum_4_Icon, Integer)))
                .WriteAttributeString("Zeitraum_4_IconSize", CStr(CType(_Zeitraum_4_IconSize, Integer)))
                .WriteAttributeString("Zeitraum_4_IconSize_Export", CStr(_Zeitraum_4_IconSize_Export))
                .WriteAttributeString("Zeitraum_4_IconVerlauf", CStr(CType(_Zeitraum_4_IconVerlauf, Integer)))

                .WriteAttributeString("Zeitraum_5_Icon", CStr(CType(_Zeitraum_5_Icon, Integer)))
                .WriteAttributeString("Zeitraum_5_IconSize", CStr(CType(_Zeitraum_5_IconSize, Integer)))
                .WriteAttributeString("Zeitraum_5_IconSize_Export", CStr(_Zeitraum_5_IconSize_Export))
                .WriteAttributeString("Zeitraum_5_IconVerlauf", CStr(CType(_Zeitraum_5_IconVerlauf, Integer)))

                .WriteEndElement()
                ' Close ends the document and releases the file before the existence check below.
                .Close()
            End With

            If File.Exists(FileName) Then Return True

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
