' Holds the display settings of one overview-map layer and exposes them to a property grid, where
' the attribute categories group them and HiddenAttributesList picks which ones a given map type
' shows. Every constructor loads the stored state first. General icon, font, colour and visibility
' values come from the registry under one fixed section, and the period years, icons and sizes
' come from _App.Optionen.MapViewSettings. Most setters follow one pattern: ignore an unchanged
' value, write the whole state back through SaveToRegistry, then set IsValid to False so
' ValidChanged reports the change. LoadFromXML and SaveToXML move the same values to and from the
' attributes of a single XML element.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Web
Imports System.Drawing
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.PropertyGrid
Imports System.ComponentModel
Imports System.Text

''' <summary>
''' Darstellung der Layer in der Übersichtskarte
''' </summary>
Public Class clsOverviewMapLayerProperties

	''' <summary>
	''' Registry section name shared by every instance. It does not include LayerKey, so all layers
	''' built from this class read and write the same stored values.
	''' </summary>
	Private Const cRegistryName As String = "BaseClasses.clsOverviewMapLayerProperties"

	''' <summary>
	''' Application context that both persistence paths go through. Every constructor calls
	''' LoadFromRegistry, which dereferences it without a check, so it must not be Nothing there.
	''' SaveToRegistry returns without doing anything when it is Nothing.
	''' </summary>
	Private _App As clsApplication = Nothing

       Private _Caption As String = ""

       ''' <summary>
       ''' Starts False, so the IsValid = False at the end of LoadFromRegistry raises no
       ''' ValidChanged during construction. Only a real transition in the IsValid setter raises the
       ''' event.
       ''' </summary>
       Private _IsValid As Boolean = False


       ''' <summary>
       ''' Backing field of Icon_Farbe. Both the registry key "Icon" and the XML attribute "Icon"
       ''' store it as its integer value.
       ''' </summary>
       Dim _Icon As eFundpunkte = eFundpunkte.Fundpunkt_unbestimmt
       ''' <summary>
       ''' Backing field of Icon_Groesse. Registry key "IconSize" overwrites it in every
       ''' constructor, so this initializer only matters before loading.
       ''' </summary>
       Private _IconSize As eFundpunkteSize = eFundpunkteSize.Wert2
       Dim _IconFile As String = ""
       ''' <summary>
       ''' Backing field of Icon_Verlauf. It is stored as CStr(CInt(True)) = "-1" or as "0", and
       ''' read back with CBool, which turns "-1" into True and "0" into False.
       ''' </summary>
       Dim _IconVerlauf As Boolean = True

       Private _Visible As Boolean = True
       ''' <summary>
       ''' Default label font. LoadFromRegistry replaces it with the stored font and uses a font
       ''' built from these same arguments as the fallback when nothing is stored.
       ''' </summary>
       Dim _Font As System.Drawing.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
	Dim _FontColor As System.Drawing.Color = Color.Black

	Dim _LegendeFont As System.Drawing.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)

	''' <summary>
	''' Backing field of Diagramm_Farbe. It starts at Neutral for every new instance because
	''' LoadFromRegistry does not assign it.
	''' </summary>
	Dim _ZeitraumIcon As eTortendiagrammColor = eTortendiagrammColor.Neutral


       ''' <summary>
       ''' Icons for periods 1 to 4 as numbered by Get_Zeitraum_Index, plus period 0 for year 0,
       ''' which the grid labels "ohne Datum". LoadFromRegistry replaces all five with the
       ''' Zeitraum_Color values from MapViewSettings, so these initializers are overwritten during
       ''' construction.
       ''' </summary>
       Private _Zeitraum_1_Icon As eFundpunkte = eFundpunkte.Zeitraum_1
       Private _Zeitraum_2_Icon As eFundpunkte = eFundpunkte.Zeitraum_2
       Private _Zeitraum_3_Icon As eFundpunkte = eFundpunkte.Zeitraum_3
       Private _Zeitraum_4_Icon As eFundpunkte = eFundpunkte.Zeitraum_4

       Private _Zeitraum_0_Icon As eFundpunkte = eFundpunkte.Zeitraum_0


       ''' <summary>
       ''' Period icon sizes. Constructors overwrite them from the MapViewSettings
       ''' Zeitraum_PointSize values, and each property getter substitutes its own fallback when the
       ''' stored value is unbestimmt.
       ''' </summary>
       Private _Zeitraum_1_IconSize As eFundpunkteSize = eFundpunkteSize.Wert9
       Private _Zeitraum_2_IconSize As eFundpunkteSize = eFundpunkteSize.Wert8
       Private _Zeitraum_3_IconSize As eFundpunkteSize = eFundpunkteSize.Wert7
       Private _Zeitraum_4_IconSize As eFundpunkteSize = eFundpunkteSize.Wert4

       Private _Zeitraum_0_IconSize As eFundpunkteSize = eFundpunkteSize.Wert1


       ''' <summary>
       ''' Visibility per Nachweissicherheit class, True by default. The registry fallback "-1" read
       ''' with CBool also gives True. The registry stores these flags as "1"/"0", while XML stores
       ''' CInt of the Boolean, i.e. "-1"/"0". Both read back correctly, through CBool in one path
       ''' and "&lt;&gt; 0" in the other.
       ''' </summary>
       Private _C1_Visible As Boolean = True
	Private _C2_Visible As Boolean = True
	Private _C3_Visible As Boolean = True
	Private _Falsch_Visible As Boolean = True
	Private _NichtBewertet_Visible As Boolean = True

	''' <summary>
	''' Default class colours. LoadFromRegistry uses the same RGB triples as fallbacks. Colours are
	''' stored as ToArgb integers: FromArgb(255, 0, 0) is &amp;HFFFF0000, which is written as -65536
	''' and turned back into the same colour by Color.FromArgb(Int32).
	''' </summary>
	Private _C1_Color As System.Drawing.Color = Color.FromArgb(255, 0, 0)
	Private _C2_Color As System.Drawing.Color = Color.FromArgb(0, 92, 230)
	Private _C3_Color As System.Drawing.Color = Color.FromArgb(255, 255, 0)
	Private _Falsch_Color As System.Drawing.Color = Color.FromArgb(204, 204, 204)
	Private _NichtBewertet_Color As System.Drawing.Color = Color.FromArgb(255, 190, 232)

       ''' <summary>
       ''' Raised by the IsValid setter only when the flag actually changes. A run of edits made
       ''' while the layer is already invalid raises it once, not once per edit.
       ''' </summary>
       Public Event ValidChanged(ByVal LayerKey As String)

       ''' <summary>
       ''' Raised only by the Sichtbar setter when visibility changes. That setter neither saves nor
       ''' invalidates.
       ''' </summary>
       Public Event VisibleChanged(ByVal LayerKey As String)

	Public Event MapTypeChanged(ByVal LayerKey As String)
       

	''' <summary>
	''' Default-Constructor
	''' </summary>
	Public Sub New(ByVal Application As clsApplication)
		' LoadFromRegistry reads through _App, so this assignment must come first. With this
		' constructor LayerKey and Bezeichnung stay empty, so events raised by this instance pass
		' "".
		_App = Application
           LoadFromRegistry()
       End Sub

       Public Sub New(ByVal Application As clsApplication, ByVal NewLayerKey As String)
           _App = Application
           ' The caption starts equal to the key. Bezeichnung can change it later, while LayerKey
           ' stays fixed for the life of the object.
           _Caption = NewLayerKey
           _LayerKey = NewLayerKey
           LoadFromRegistry()
       End Sub

	''' <summary>
	''' Neuanlage benutzerdefinierte Layer
	''' </summary>
	Public Sub New(ByVal Application As clsApplication, _
	 ByVal NewLayerKey As String, _
	 ByVal NewIcon As eFundpunkte, _
	 ByVal NewIconSize As eFundpunkteSize)

		_App = Application
		_Caption = NewLayerKey
		_LayerKey = NewLayerKey
		' Wert speichern, wird dann aber später wieder geladen...
		LoadFromRegistry()
           ' These assignments go through the properties after loading, so each one compares
           ' against the loaded value. If the value differs, the setter writes the full loaded
           ' state plus the new value to the registry and invalidates. If it already matches,
           ' nothing is saved.
           Icon_Farbe = NewIcon
		Icon_Groesse = NewIconSize

	End Sub


#Region "Eigenschaften"

	''' <summary>
	''' Unique ID(Schlüssel über den auf den Layer zugegriffen werden kann)
	''' </summary>
	<Category("A: Allgemeine Eigenschaften")> _
	<Browsable(False)> _
	<[ReadOnly](True)> _
	<Bindable(False)> _
	<DefaultValue("")> _
	<DesignOnly(False)> _
	<DisplayName("Layer-Schlüssel")> _
	<Description("LayerKey")> _
	Public ReadOnly Property LayerKey() As String
           Get
               ' Set only by the constructors; no setter exists. This is the key passed with every
               ' ValidChanged and VisibleChanged event.
               Return _LayerKey
           End Get
       End Property
       Private _LayerKey As String = ""

       <Category("B: Darstellung")> _
       <Browsable(False)> _
       <[ReadOnly](True)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Zeiträume")> _
       <Description("Zeiträume")> _
       Public ReadOnly Property ZeitraumList() As SortedList(Of Integer, Integer)
           Get
               ' Sorted by year, with key and value always equal. Each path in this class that
               ' fills it stops at three years. Callers receive the live list itself, so changes
               ' made directly through it bypass SaveToRegistry and IsValid.
               Return _ZeitraumList
           End Get
       End Property
       ''' <summary>
       ''' Created once per instance and never reassigned, so a reference obtained from ZeitraumList
       ''' stays the same list after Clear.
       ''' </summary>
       Private _ZeitraumList As New SortedList(Of Integer, Integer)

	<Category("B: Darstellung")> _
	<Browsable(True)> _
	<[ReadOnly](False)> _
	<Bindable(False)> _
	<DefaultValue("")> _
	<DesignOnly(False)> _
	<DisplayName("Diagramm-Farbe")> _
	<Description("Diagramm-Farbe")> _
	<TypeConverter(GetType(NORNERIO.Standard.GIS.EnumDescConverter))> _
	Public Property Diagramm_Farbe() As eTortendiagrammColor
		Get
			Return _ZeitraumIcon
		End Get
		Set(ByVal Value As eTortendiagrammColor)

			' Pattern shared by the setters below: return early on an unchanged value, so a no-op
			' edit causes no registry write and no ValidChanged.
			If _ZeitraumIcon = Value Then Exit Property
			_ZeitraumIcon = Value
               SaveToRegistry()
               IsValid = False
           End Set
	End Property


       <Category("B: Darstellung")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Zeitraum 1: Icon-Größe")> _
       <Description("Zeitraum 1: Icon-Größe")> _
       <TypeConverter(GetType(NORNERIO.Standard.GIS.EnumDescConverter))> _
       Public Property Zeitraum_1_Icon_Groesse() As eFundpunkteSize
           Get
               ' Read-time fallback: unbestimmt becomes Wert5 in the field but is not saved until
               ' some setter calls SaveToRegistry. The siblings for periods 2, 3, 4 and 0 use
               ' Wert4, Wert3, Wert2 and Wert1, which differ from the field initializers.
               If _Zeitraum_1_IconSize = eFundpunkteSize.unbestimmt Then _Zeitraum_1_IconSize = eFundpunkteSize.Wert5
               Return _Zeitraum_1_IconSize
           End Get
           Set(ByVal Value As eFundpunkteSize)

               If _Zeitraum_1_IconSize = Value Then Exit Property
               _Zeitraum_1_IconSize = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property


       <Category("B: Darstellung")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Zeitraum 2: Icon-Größe")> _
       <Description("Zeitraum 2: Icon-Größe")> _
       <TypeConverter(GetType(NORNERIO.Standard.GIS.EnumDescConverter))> _
       Public Property Zeitraum_2_Icon_Groesse() As eFundpunkteSize
           Get
               ' Same read-time replacement as period 1, here with Wert4 and without saving.
               If _Zeitraum_2_IconSize = eFundpunkteSize.unbestimmt Then _Zeitraum_2_IconSize = eFundpunkteSize.Wert4
               Return _Zeitraum_2_IconSize
           End Get
           Set(ByVal Value As eFundpunkteSize)

               If _Zeitraum_2_IconSize = Value Then Exit Property
               _Zeitraum_2_IconSize = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property

       <Category("B: Darstellung")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Zeitraum 3: Icon-Größe")> _
       <Description("Zeitraum 3: Icon-Größe")> _
       <TypeConverter(GetType(NORNERIO.Standard.GIS.EnumDescConverter))> _
       Public Property Zeitraum_3_Icon_Groesse() As eFundpunkteSize
           Get
               If _Zeitraum_3_IconSize = eFundpunkteSize.unbestimmt Then _Zeitraum_3_IconSize = eFundpunkteSize.Wert3
               Return _Zeitraum_3_IconSize
           End Get
           Set(ByVal Value As eFundpunkteSize)

               If _Zeitraum_3_IconSize = Value Then Exit Property
               _Zeitraum_3_IconSize = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property
       <Category("B: Darstellung")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Zeitraum 4: Icon-Größe")> _
       <Description("Zeitraum 4: Icon-Größe")> _
       <TypeConverter(GetType(NORNERIO.Standard.GIS.EnumDescConverter))> _
       Public Property Zeitraum_4_Icon_Groesse() As eFundpunkteSize
           Get
               If _Zeitraum_4_IconSize = eFundpunkteSize.unbestimmt Then _Zeitraum_4_IconSize = eFundpunkteSize.Wert2
               Return _Zeitraum_4_IconSize
           End Get
           Set(ByVal Value As eFundpunkteSize)

               If _Zeitraum_4_IconSize = Value Then Exit Property
               _Zeitraum_4_IconSize = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property


       <Category("B: Darstellung")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Zeitraum (ohne Datum): Icon-Größe")> _
       <Description("Zeitraum (ohne Datum): Icon-Größe")> _
       <TypeConverter(GetType(NORNERIO.Standard.GIS.EnumDescConverter))> _
       Public Property Zeitraum_0_Icon_Groesse() As eFundpunkteSize
           Get
               If _Zeitraum_0_IconSize = eFundpunkteSize.unbestimmt Then _Zeitraum_0_IconSize = eFundpunkteSize.Wert1
               Return _Zeitraum_0_IconSize
           End Get
           Set(ByVal Value As eFundpunkteSize)

               If _Zeitraum_0_IconSize = Value Then Exit Property
               _Zeitraum_0_IconSize = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property
       <Category("B: Darstellung")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Zeitraum 1: Icon")> _
       <Description("Zeitraum 1: Icon")> _
       <TypeConverter(GetType(NORNERIO.Standard.GIS.EnumDescConverter))> _
       Public Property Zeitraum_1_Icon() As eFundpunkte
           Get
               Return _Zeitraum_1_Icon
           End Get
           Set(ByVal Value As eFundpunkte)

               ' Period icon setters save through SaveToRegistry, which also pushes all five
               ' period icons and sizes into MapViewSettings and then calls Store on it.
               If _Zeitraum_1_Icon = Value Then Exit Property
               _Zeitraum_1_Icon = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property

       <Category("B: Darstellung")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Zeitraum 2: Icon")> _
       <Description("Zeitraum 2: Icon")> _
       <TypeConverter(GetType(NORNERIO.Standard.GIS.EnumDescConverter))> _
       Public Property Zeitraum_2_Icon() As eFundpunkte
           Get
               Return _Zeitraum_2_Icon
           End Get
           Set(ByVal Value As eFundpunkte)

               If _Zeitraum_2_Icon = Value Then Exit Property
               _Zeitraum_2_Icon = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property

       <Category("B: Darstellung")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Zeitraum 3: Icon")> _
       <Description("Zeitraum 3: Icon")> _
       <TypeConverter(GetType(NORNERIO.Standard.GIS.EnumDescConverter))> _
       Public Property Zeitraum_3_Icon() As eFundpunkte
           Get
               Return _Zeitraum_3_Icon
           End Get
           Set(ByVal Value As eFundpunkte)

               If _Zeitraum_3_Icon = Value Then Exit Property
               _Zeitraum_3_Icon = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property
       <Category("B: Darstellung")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Zeitraum 4: Icon")> _
       <Description("Zeitraum 4: Icon")> _
       <TypeConverter(GetType(NORNERIO.Standard.GIS.EnumDescConverter))> _
       Public Property Zeitraum_4_Icon() As eFundpunkte

           Get
               Return _Zeitraum_4_Icon
           End Get
           Set(ByVal Value As eFundpunkte)

               If _Zeitraum_4_Icon = Value Then Exit Property
               _Zeitraum_4_Icon = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property
       <Category("B: Darstellung")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Zeitraum (ohne Datum): Icon")> _
       <Description("Zeitraum (ohne Datum): Icon")> _
       <TypeConverter(GetType(NORNERIO.Standard.GIS.EnumDescConverter))> _
       Public Property Zeitraum_0_Icon() As eFundpunkte
           Get
               Return _Zeitraum_0_Icon
           End Get
           Set(ByVal Value As eFundpunkte)

               If _Zeitraum_0_Icon = Value Then Exit Property
               _Zeitraum_0_Icon = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property

     <Category("A: Allgemeine Eigenschaften")> _
     <Browsable(False)> _
     <[ReadOnly](True)> _
     <Bindable(False)> _
     <DefaultValue("")> _
     <DesignOnly(False)> _
     <DisplayName("IsValid")> _
     <Description("IsValid")> _
       Public Property IsValid() As Boolean
           Get
               Return _IsValid
           End Get
           Set(ByVal Value As Boolean)

               ' Every invalidating setter ends by assigning this property, so this is the single
               ' place ValidChanged is raised.
               If _IsValid = Value Then Exit Property
               _IsValid = Value
               RaiseEvent ValidChanged(LayerKey)

           End Set
       End Property

       <Category("A: Allgemeine Eigenschaften")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Bezeichnung")> _
       <Description("Bezeichnung")> _
       Public Property Bezeichnung() As String
           Get
               Return _Caption


           End Get
           Set(ByVal Value As String)

               ' Stores the trimmed text. It is neither persisted nor invalidating, and a Nothing
               ' value throws at Trim.
               _Caption = Value.Trim()

           End Set
       End Property

       <Category("A: Allgemeine Eigenschaften")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Sichtbar")> _
       <Description("Sichtbar")> _
       <TypeConverter(GetType(BooleanDescConverter))> _
       Public Property Sichtbar() As Boolean
           Get
               Return _Visible
           End Get
           Set(ByVal Value As Boolean)

               ' Visibility bypasses SaveToRegistry and IsValid. Neither the registry nor the XML
               ' file holds it, so every instance starts visible.
               If _Visible = Value Then Exit Property
               _Visible = Value
               RaiseEvent VisibleChanged(LayerKey)

           End Set
       End Property

       <Category("B: Darstellung")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Icon-Größe")> _
       <Description("Icon-Größe")> _
       <TypeConverter(GetType(NORNERIO.Standard.GIS.EnumDescConverter))> _
       Public Property Icon_Groesse() As eFundpunkteSize
           Get
               ' A negative size is treated as missing and replaced by Wert2, the same default
               ' LoadFromRegistry uses. The replacement stays in the field but is not saved.
               If _IconSize < 0 Then
                   _IconSize = eFundpunkteSize.Wert2
               End If
               Return _IconSize
           End Get
           Set(ByVal Value As eFundpunkteSize)

               If _IconSize = Value Then Exit Property
               _IconSize = Value
               SaveToRegistry()
               IsValid = False

           End Set
       End Property

       <Category("B: Darstellung")> _
      <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Icon-Farbe")> _
       <Description("Icon-Farbe")> _
       <TypeConverter(GetType(NORNERIO.Standard.GIS.EnumDescConverter))> _
       Public Property Icon_Farbe() As eFundpunkte
           Get
               ' Maps the Unbestimmt placeholder to Fundpunkt_unbestimmt on read, the same value
               ' LoadFromRegistry uses as its fallback.
               If _Icon = eFundpunkte.Unbestimmt Then
                   _Icon = eFundpunkte.Fundpunkt_unbestimmt
               End If
               Return _Icon
           End Get
           Set(ByVal Value As eFundpunkte)

               If _Icon = Value Then Exit Property
               _Icon = Value
               SaveToRegistry()
               IsValid = False

           End Set
       End Property

       <Category("B: Darstellung")> _
      <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
       <DisplayName("Icon-Bilddatei")> _
       <Description("Bilddatei für das Punktsymbol")> _
       Public Property Icon_File() As String
           Get
               Return _IconFile
           End Get
           Set(ByVal Value As String)

               ' A blank value skips all checks and clears the image. A non-empty value is
               ' accepted only if the file exists and its extension, trimmed and lowercased, is
               ' one of the six listed. Anything else is silently ignored and the old value kept.
               ' For example, an existing "symbol.PNG" passes because ".PNG" becomes ".png", while
               ' "symbol.svg" never does.
               If Value = _IconFile Then Exit Property
               If Not Value.Trim() = "" Then
                   If Not IO.File.Exists(Value) Then Exit Property
                   Select Case System.IO.Path.GetExtension(Value).Trim().ToLower()
                       Case ".ico", ".gif", ".jpg", ".png", ".tif", ".bmp"
                       Case Else : Exit Property
                   End Select
               End If
               ' A blank value is stored as given, spaces included. LoadFromRegistry later turns
               ' it into "" because File.Exists is False for it.
               _IconFile = Value
               SaveToRegistry()
               IsValid = False

           End Set
       End Property

       <Category("B: Darstellung")> _
      <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Icon-Verlauf")> _
       <Description("Icon-Verlauf")> _
       <TypeConverter(GetType(BooleanDescConverter))> _
       Public Property Icon_Verlauf() As Boolean
           Get
               Return _IconVerlauf
           End Get
           Set(ByVal Value As Boolean)

               If _IconVerlauf = Value Then Exit Property
               _IconVerlauf = Value
               SaveToRegistry()
               IsValid = False

           End Set
       End Property

       <Category("B: Darstellung")> _
      <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Schriftart")> _
       <Description("Schriftart")> _
       Public Property Schriftart() As System.Drawing.Font
           Get
               Return _Font
           End Get
           Set(ByVal Value As System.Drawing.Font)

               ' Fonts compare by their ToString text, not by reference, so a new Font object with
               ' the same description counts as no change. Value must not be Nothing, since
               ' ToString is called on it.
               If _Font.ToString() = Value.ToString() Then Exit Property
               _Font = Value
               SaveToRegistry()
               IsValid = False
           End Set

       End Property

       <Category("B: Darstellung")> _
      <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Schriftfarbe")> _
       <Description("Schriftfarbe")> _
       Public Property Schriftfarbe() As System.Drawing.Color
           Get
               Return _FontColor
           End Get
           Set(ByVal Value As System.Drawing.Color)

               ' Color equality compares more than the ARGB value. A named colour such as
               ' Color.Black and Color.FromArgb(255, 0, 0, 0) count as different, so switching
               ' between them still saves and invalidates.
               If _FontColor = Value Then Exit Property
               _FontColor = Value
               SaveToRegistry()
               IsValid = False
           End Set

       End Property



       <Category("B: Darstellung")> _
       <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Startjahre (max. 3 Jahre angeben)")> _
       <Description("Startjahre (max. 3 Jahre angeben)")> _
       Public Property Startjahre() As String
           Get

               ' Keys come out ascending because ZeitraumList is a SortedList; keys 1990, 2000 and
               ' 2010 give "1990, 2000, 2010", and an empty list gives "". SaveToRegistry and
               ' SaveToXML both store this text.
               If ZeitraumList.Count = 0 Then Return ""
               Dim builder As New StringBuilder

               For i As Integer = 0 To ZeitraumList.Count - 1
                   ' The builder is empty only before the first key, so every later key gets the
                   ' ", " separator in front.
                   If builder.ToString().Trim() = "" Then
                       builder.Append(ZeitraumList.Keys(i).ToString())
                   Else
                       builder.Append(", " & ZeitraumList.Keys(i).ToString())
                   End If
               Next
               Return builder.ToString()


           End Get
           Set(ByVal Value As String)
               ' A blank value leaves the list untouched. Any other value clears the list first,
               ' so a string with no usable number empties it and still saves and invalidates.
               If Value.Trim() = "" Then Exit Property
               ZeitraumList.Clear()

               ' Each listed separator becomes a comma, so a minus sign can never reach a number.
               ' Worked example: "2010;1990 1990-2000-2020" becomes "2010,1990,1990,2000,2020".
               ' The loop adds 2010 and 1990, skips the repeated 1990, and adds 2000; the count of
               ' three then stops it, so 2020 is dropped and the list holds 1990, 2000, 2010.
               Value = Value.Replace(";", ",")
               Value = Value.Replace("|", ",")
               Value = Value.Replace("-", ",")
               Value = Value.Replace("_", ",")
               Value = Value.Replace(".", ",")
               Value = Value.Replace(" ", ",")

               Dim t() As String = Value.Split(","c)

               ' Only tokens that IsNumber accepts count. Duplicates are skipped here because
               ' SortedList.Add throws on a key already present.
               For Each dummy As String In t
                   If IsNumber(dummy.Trim()) Then
                       If ZeitraumList.ContainsKey(CInt(dummy.Trim())) Then
                           Continue For
                       Else
                           ZeitraumList.Add(CInt(dummy.Trim()), CInt(dummy.Trim()))
                           If ZeitraumList.Count >= 3 Then Exit For
                       End If
                   End If
               Next

               ' Past the blank check the setter always saves and invalidates, even when the
               ' resulting years equal the previous ones.
               SaveToRegistry()
               IsValid = False
           End Set
       End Property

       <Category("C: Legende")> _
      <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Schriftart")> _
       <Description("Schriftart")> _
       Public Property Schriftart_Legende() As System.Drawing.Font
           Get
               Return _LegendeFont
           End Get
           Set(ByVal Value As System.Drawing.Font)

               ' Same ToString comparison as Schriftart. Nothing as Value throws here too.
               If _LegendeFont.ToString() = Value.ToString() Then Exit Property
               _LegendeFont = Value
               SaveToRegistry()
               IsValid = False
           End Set

       End Property


       <Category("D: Nachweissicherheit: Sichtbarkeit")> _
      <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("C1: Sichtbar")> _
       <Description("C1: Sichtbar")> _
       <TypeConverter(GetType(BooleanDescConverter))> _
       Public Property C1_Visible() As Boolean
           Get
               Return _C1_Visible
           End Get
           Set(ByVal Value As Boolean)

               ' Class visibility setters save and invalidate like the icon setters.
               ' SaveToRegistry writes them as "1" or "0".
               If _C1_Visible = Value Then Exit Property
               _C1_Visible = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property

       <Category("D: Nachweissicherheit: Sichtbarkeit")> _
      <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("C2: Sichtbar")> _
       <Description("C2: Sichtbar")> _
       <TypeConverter(GetType(BooleanDescConverter))> _
       Public Property C2_Visible() As Boolean
           Get
               Return _C2_Visible
           End Get
           Set(ByVal Value As Boolean)

               If _C2_Visible = Value Then Exit Property
               _C2_Visible = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property

       <Category("D: Nachweissicherheit: Sichtbarkeit")> _
      <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("C3: Sichtbar")> _
       <Description("C3: Sichtbar")> _
       <TypeConverter(GetType(BooleanDescConverter))> _
       Public Property C3_Visible() As Boolean
           Get
               Return _C3_Visible
           End Get
           Set(ByVal Value As Boolean)

               If _C3_Visible = Value Then Exit Property
               _C3_Visible = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property

       <Category("D: Nachweissicherheit: Sichtbarkeit")> _
      <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Falsch: Sichtbar")> _
       <Description("Falsch: Sichtbar")> _
       <TypeConverter(GetType(BooleanDescConverter))> _
       Public Property Falsch_Visible() As Boolean
           Get
               Return _Falsch_Visible
           End Get
           Set(ByVal Value As Boolean)

               If _Falsch_Visible = Value Then Exit Property
               _Falsch_Visible = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property

       <Category("D: Nachweissicherheit: Sichtbarkeit")> _
      <Browsable(True)> _
       <[ReadOnly](False)> _
       <Bindable(False)> _
       <DefaultValue("")> _
       <DesignOnly(False)> _
       <DisplayName("Nicht bewertet: Sichtbar")> _
       <Description("Nicht bewertet: Sichtbar")> _
       <TypeConverter(GetType(BooleanDescConverter))> _
       Public Property NichtBewertet_Visible() As Boolean
           Get
               Return _NichtBewertet_Visible
           End Get
           Set(ByVal Value As Boolean)

               If _NichtBewertet_Visible = Value Then Exit Property
               _NichtBewertet_Visible = Value
               SaveToRegistry()
               IsValid = False
           End Set
       End Property

	<Category("E: Nachweissicherheit: Darstellung")> _
      <Browsable(True)> _
	<[ReadOnly](False)> _
	<Bindable(False)> _
	<DefaultValue("")> _
   <DesignOnly(False)> _
	<DisplayName("C1: Icon-Farbe")> _
	<Description("C1: Icon-Farbe")> _
	Public Property C1_Color() As System.Drawing.Color
		Get
			Return _C1_Color
		End Get
		Set(ByVal Value As System.Drawing.Color)

			' Class colour setters use the same Color equality as Schriftfarbe and store the value
			' as a signed ToArgb integer.
			If _C1_Color = Value Then Exit Property
			_C1_Color = Value
			SaveToRegistry()
               IsValid = False
           End Set
	End Property

	<Category("E: Nachweissicherheit: Darstellung")> _
      <Browsable(True)> _
	<[ReadOnly](False)> _
	<Bindable(False)> _
	<DefaultValue("")> _
   <DesignOnly(False)> _
	<DisplayName("C2: Icon-Farbe")> _
	<Description("C2: Icon-Farbe")> _
	Public Property C2_Color() As System.Drawing.Color
		Get
			Return _C2_Color
		End Get
		Set(ByVal Value As System.Drawing.Color)

			If _C2_Color = Value Then Exit Property
			_C2_Color = Value
			SaveToRegistry()
               IsValid = False
           End Set
	End Property

	<Category("E: Nachweissicherheit: Darstellung")> _
      <Browsable(True)> _
	<[ReadOnly](False)> _
	<Bindable(False)> _
	<DefaultValue("")> _
   <DesignOnly(False)> _
	<DisplayName("C3: Icon-Farbe")> _
	<Description("C3: Icon-Farbe")> _
	Public Property C3_Color() As System.Drawing.Color
		Get
			Return _C3_Color
		End Get
		Set(ByVal Value As System.Drawing.Color)

			If _C3_Color = Value Then Exit Property
			_C3_Color = Value
			SaveToRegistry()
               IsValid = False
           End Set
	End Property

	<Category("E: Nachweissicherheit: Darstellung")> _
      <Browsable(True)> _
	<[ReadOnly](False)> _
	<Bindable(False)> _
	<DefaultValue("")> _
   <DesignOnly(False)> _
	<DisplayName("Falsch: Icon-Farbe")> _
	<Description("Falsch: Icon-Farbe")> _
	Public Property Falsch_Color() As System.Drawing.Color
		Get
			Return _Falsch_Color
		End Get
		Set(ByVal Value As System.Drawing.Color)

			If _Falsch_Color = Value Then Exit Property
			_Falsch_Color = Value
			SaveToRegistry()
               IsValid = False
           End Set
	End Property

	<Category("E: Nachweissicherheit: Darstellung")> _
      <Browsable(True)> _
	<[ReadOnly](False)> _
	<Bindable(False)> _
	<DefaultValue("")> _
   <DesignOnly(False)> _
	<DisplayName("Nicht bewertet: Icon-Farbe")> _
	<Description("Nicht bewertet: Icon-Farbe")> _
	Public Property NichtBewertet_Color() As System.Drawing.Color
		Get
			Return _NichtBewertet_Color
		End Get
		Set(ByVal Value As System.Drawing.Color)

			If _NichtBewertet_Color = Value Then Exit Property
			_NichtBewertet_Color = Value
			SaveToRegistry()
               IsValid = False
           End Set
	End Property

#End Region


       ''' <summary>
       ''' Returns True when the year is in the list afterwards. Returns False only when the list
       ''' already holds three other years. An existing year returns True without saving or
       ''' invalidating. With 1990, 2000 and 2010 stored, adding 2000 gives True and adding 2020
       ''' gives False.
       ''' </summary>
       Public Function Add_Zeitraum_Jahr(ByVal Jahr As Integer) As Boolean
           If Me.ZeitraumList.ContainsKey(Jahr) Then Return True
           If Me.ZeitraumList.Keys.Count >= 3 Then Return False

           Me.ZeitraumList.Add(Jahr, Jahr)
           SaveToRegistry()
           IsValid = False
           Return True
       End Function
       ''' <summary>
       ''' Always returns True. A year that is not in the list is a no-op with no save and no
       ''' invalidation.
       ''' </summary>
       Public Function Remove_Zeitraum_Jahr(ByVal Jahr As Integer) As Boolean
           If Not Me.ZeitraumList.ContainsKey(Jahr) Then Return True

           Me.ZeitraumList.Remove(Jahr)
           SaveToRegistry()
           IsValid = False
           Return True
       End Function

       ''' <summary>
       ''' Returns 0 for year 0. Otherwise returns 1 plus the index of the first stored year greater
       ''' than Jahr, or Count+1 when none is greater. With 1990, 2000 and 2010: 1985 gives 1, 1995
       ''' gives 2, 2000 gives 3 because an equal year is not less, and 2015 gives 4. That is the 0
       ''' to 4 range of the Zeitraum_0 to Zeitraum_4 settings; with an empty list every non-zero
       ''' year gives 1.
       ''' </summary>
       Public Function Get_Zeitraum_Index(Jahr As Integer) As Integer
           If Jahr = 0 Then Return 0
           For i As Integer = 0 To Me.ZeitraumList.Values.Count - 1
               If Jahr < Me.ZeitraumList.Values(i) Then
                   Return i + 1
               End If
           Next
           Return Me.ZeitraumList.Values.Count + 1

       End Function

       ''' <summary>
       ''' Always returns True, and saves and invalidates even when the list was already empty.
       ''' </summary>
       Public Function Clear_Zeitraum_Jahre() As Boolean
           Me.ZeitraumList.Clear()
           SaveToRegistry()
           IsValid = False
           Return True
       End Function

	''' <summary>
	''' Called only from the constructors, after _App is set. Each read passes a default that
	''' mirrors the corresponding field initializer, so an empty registry section gives the same
	''' values as an unloaded instance.
	''' </summary>
	Private Sub LoadFromRegistry()

           ' The enum field takes a plain Integer only because Option Strict is Off. Stored text
           ' that is not numeric makes CInt throw.
           _IconSize = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IconSize", CStr(eFundpunkteSize.Wert2)))

           ' GetFontFromString turns the stored text back into a Font. SaveToRegistry writes it
           ' through GetStringFromFont, so the two helpers must stay compatible.
           _Font = GetFontFromString(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Font", New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel).ToString()))

           ' Reads the signed ARGB integer that SaveToRegistry wrote, with Color.Black.ToArgb() as
           ' the fallback.
           _FontColor = Color.FromArgb(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FontColor", Color.Black.ToArgb().ToString())))

           _LegendeFont = GetFontFromString(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LegendeFont", New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel).ToString()))

           _Icon = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Icon", CStr(eFundpunkte.Fundpunkt_unbestimmt)))

           ' The fallback CStr(-1) is "-1", which CBool turns into True. SaveToRegistry writes
           ' "-1" or "0" here through CInt.
           _IconVerlauf = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IconVerlauf", CStr(-1)))

           _IconFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IconFile", "")

           ' A stored path to a file that no longer exists is dropped, so Icon_File starts empty.
           If Not IO.File.Exists(_IconFile) Then
               _IconFile = ""
           End If

           ' Each colour is read back from its ToArgb integer. The fallbacks use the same RGB
           ' triples as the field initializers.
           _C1_Color = Color.FromArgb(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "C1_Color", Color.FromArgb(255, 0, 0).ToArgb().ToString())))
           _C2_Color = Color.FromArgb(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "C2_Color", Color.FromArgb(0, 92, 230).ToArgb().ToString())))
           _C3_Color = Color.FromArgb(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "C3_Color", Color.FromArgb(255, 255, 0).ToArgb().ToString())))
           _Falsch_Color = Color.FromArgb(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Falsch_Color", Color.FromArgb(204, 204, 204).ToArgb().ToString())))
           _NichtBewertet_Color = Color.FromArgb(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "NichtBewertet_Color", Color.FromArgb(255, 190, 232).ToArgb().ToString())))

		' CBool accepts both the "1"/"0" that SaveToRegistry writes and the "-1" fallback, and
		' gives True for any non-zero number.
		_C1_Visible = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "C1_Visible", CStr(-1)))
		_C2_Visible = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "C2_Visible", CStr(-1)))
		_C3_Visible = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "C3_Visible", CStr(-1)))
		_Falsch_Visible = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Falsch_Visible", CStr(-1)))
		_NichtBewertet_Visible = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "NichtBewertet_Visible", CStr(-1)))

           ' The three configured years must differ, because SortedList.Add throws
           ' ArgumentException on a key already present. Equal years come out sorted regardless of
           ' these argument positions.
           Me.ZeitraumList.Add(_App.Optionen.MapViewSettings.Zeitraum_Jahr_1, _App.Optionen.MapViewSettings.Zeitraum_Jahr_1)
           Me.ZeitraumList.Add(_App.Optionen.MapViewSettings.Zeitraum_Jahr_2, _App.Optionen.MapViewSettings.Zeitraum_Jahr_2)
           Me.ZeitraumList.Add(_App.Optionen.MapViewSettings.Zeitraum_Jahr_3, _App.Optionen.MapViewSettings.Zeitraum_Jahr_3)

           ' Period icons and sizes are read from MapViewSettings, and SaveToRegistry writes them
           ' back there, so both directions use the same store.
           Me._Zeitraum_1_Icon = _App.Optionen.MapViewSettings.Zeitraum_Color_1
           Me._Zeitraum_2_Icon = _App.Optionen.MapViewSettings.Zeitraum_Color_2
           Me._Zeitraum_3_Icon = _App.Optionen.MapViewSettings.Zeitraum_Color_3
           Me._Zeitraum_4_Icon = _App.Optionen.MapViewSettings.Zeitraum_Color_4
           Me._Zeitraum_0_Icon = _App.Optionen.MapViewSettings.Zeitraum_Color_0

           Me._Zeitraum_1_IconSize = _App.Optionen.MapViewSettings.Zeitraum_PointSize_1
           Me._Zeitraum_2_IconSize = _App.Optionen.MapViewSettings.Zeitraum_PointSize_2
           Me._Zeitraum_3_IconSize = _App.Optionen.MapViewSettings.Zeitraum_PointSize_3
           Me._Zeitraum_4_IconSize = _App.Optionen.MapViewSettings.Zeitraum_PointSize_4
           Me._Zeitraum_0_IconSize = _App.Optionen.MapViewSettings.Zeitraum_PointSize_0
           ' Leaves the object invalid. With _IsValid still at its initial False, this raises no
           ' event.
           IsValid = False


       End Sub

	''' <summary>
	''' Called by every invalidating setter and by the Zeitraum year methods. Each call writes every
	''' stored field, not only the one that changed.
	''' </summary>
	Public Sub SaveToRegistry()

		' Without an application context there is nowhere to write, so the call returns at once.
		If _App Is Nothing Then Exit Sub

           _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IconSize", CStr(_IconSize))
           _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Font", GetStringFromFont(_Font))
           _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FontColor", CStr(_FontColor.ToArgb()))
           _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LegendeFont", GetStringFromFont(_LegendeFont))

           _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Icon", CStr(_Icon))
           ' IconFile and Startjahre go through their property getters, so the year list is stored
           ' as text like "1990, 2000, 2010".
           _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IconFile", Me.Icon_File)
           ' CInt(True) is -1, so this writes "-1" or "0", matching the CBool read in
           ' LoadFromRegistry.
           _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IconVerlauf", CStr(CInt(_IconVerlauf)))

           _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Startjahre", Me.Startjahre)

           _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "C1_Color", CStr(_C1_Color.ToArgb()))
           _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "C2_Color", CStr(_C2_Color.ToArgb()))
           _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "C3_Color", CStr(_C3_Color.ToArgb()))
           _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Falsch_Color", CStr(_Falsch_Color.ToArgb()))
           _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "NichtBewertet_Color", CStr(_NichtBewertet_Color.ToArgb()))

		' IIf returns Object, hence the CStr. These flags are written as "1"/"0", unlike
		' IconVerlauf's "-1"/"0"; CBool reads both forms.
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "C1_Visible", CStr(IIf(_C1_Visible, "1", "0")))
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "C2_Visible", CStr(IIf(_C2_Visible, "1", "0")))
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "C3_Visible", CStr(IIf(_C3_Visible, "1", "0")))
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Falsch_Visible", CStr(IIf(_Falsch_Visible, "1", "0")))
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "NichtBewertet_Visible", CStr(IIf(_NichtBewertet_Visible, "1", "0")))

           ' Period settings go to MapViewSettings rather than the registry section, and Store is
           ' then called on it. LoadFromRegistry reads them back from the same object.
           _App.Optionen.MapViewSettings.Zeitraum_Color_1 = Me._Zeitraum_1_Icon
           _App.Optionen.MapViewSettings.Zeitraum_Color_2 = Me._Zeitraum_2_Icon
           _App.Optionen.MapViewSettings.Zeitraum_Color_3 = Me._Zeitraum_3_Icon
           _App.Optionen.MapViewSettings.Zeitraum_Color_4 = Me._Zeitraum_4_Icon
           _App.Optionen.MapViewSettings.Zeitraum_Color_0 = Me._Zeitraum_0_Icon

           _App.Optionen.MapViewSettings.Zeitraum_PointSize_1 = Me._Zeitraum_1_IconSize
           _App.Optionen.MapViewSettings.Zeitraum_PointSize_2 = Me._Zeitraum_2_IconSize
           _App.Optionen.MapViewSettings.Zeitraum_PointSize_3 = Me._Zeitraum_3_IconSize
           _App.Optionen.MapViewSettings.Zeitraum_PointSize_4 = Me._Zeitraum_4_IconSize
           _App.Optionen.MapViewSettings.Zeitraum_PointSize_0 = Me._Zeitraum_0_IconSize

           _App.Optionen.MapViewSettings.Store()



	End Sub

	''' <summary>
	''' Returns False only when the file is missing; otherwise it returns True, even if the file has
	''' no OverviewMapLayerProperties element. Values go straight into the fields without
	''' SaveToRegistry, so they stay in memory until a setter or an explicit SaveToRegistry call
	''' writes them out.
	''' </summary>
	Public Function LoadFromXML(ByVal FileName As String) As Boolean

		' Laden der Einstellungen von der Festplatte
		If Not IO.File.Exists(FileName) Then Return False

		' DtdProcessing.Prohibit makes the reader throw an XmlException on a DOCTYPE instead of
		' processing it. Nothing here catches it, so it reaches the caller.
		Using xmlReader As XmlReader = New XmlTextReader(FileName) With {.DtdProcessing = DtdProcessing.Prohibit}
		With xmlReader
			While .Read()
				Select Case .NodeType
					Case XmlNodeType.Element
						' Only attributes of elements with this exact, case-sensitive name are
						' read; all other nodes are walked past.
						If .Name = "OverviewMapLayerProperties" Then
							If .AttributeCount > 0 Then

								While .MoveToNextAttribute()
									' Names are trimmed and lowercased on both sides, so
									' "fontcolor" and "FontColor" both match. Unknown attributes
									' are ignored.
									Select Case .Name.Trim().ToLower()

                                           Case "Font".Trim().ToLower() : _Font = GetFontFromString(.Value.Trim())
                                           Case "FontColor".Trim().ToLower()
                                               ' Numeric attributes are applied only when IsNumber
                                               ' accepts them. Otherwise the current value stays,
                                               ' so a partial file overrides only what it contains.
                                               If IsNumber(.Value.Trim()) Then
                                                   _FontColor = Color.FromArgb(CInt(.Value.Trim()))
                                               End If
                                           Case "LegendeFont".Trim().ToLower() : _LegendeFont = GetFontFromString(.Value.Trim())

                                           Case "Icon".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _Icon = CInt(.Value.Trim())
                                               End If
                                           ' Taken as written. Existence and extension are not
                                           ' checked here, unlike in the Icon_File setter and
                                           ' LoadFromRegistry.
                                           Case "IconFile".Trim().ToLower() : _IconFile = .Value.Trim()
                                           Case "IconSize".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _IconSize = CInt(.Value.Trim())
                                               End If
                                           Case "IconVerlauf".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   ' Any non-zero number means True, so both "-1" from
                                                   ' SaveToXML and "1" load as True.
                                                   _IconVerlauf = CInt(.Value.Trim()) <> 0
                                               End If
                                           Case "Startjahre".Trim().ToLower()
                                               ' Only commas split here, matching the ", " text the
                                               ' Startjahre getter writes. The list is cleared
                                               ' first and capped at three, but a repeated year
                                               ' goes straight to Add, which throws
                                               ' ArgumentException.
                                               Dim jahre As String() = .Value.Trim().Split(","c)
                                               ZeitraumList.Clear()
                                               For Each dummy As String In jahre
                                                   If IsNumber(dummy.Trim()) Then
                                                       ZeitraumList.Add(CInt(dummy.Trim()), CInt(dummy.Trim()))
                                                       If ZeitraumList.Count >= 3 Then Exit For
                                                   End If
                                               Next

                                           Case "Zeitraum_1_Icon".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   ' Enum fields take the integer directly under Option
                                                   ' Strict Off. Nothing checks that the number is a
                                                   ' defined member.
                                                   _Zeitraum_1_Icon = CInt(.Value.Trim())
                                               End If
                                           Case "Zeitraum_1_IconSize".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _Zeitraum_1_IconSize = CInt(.Value.Trim())
                                               End If

                                           Case "Zeitraum_2_Icon".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _Zeitraum_2_Icon = CInt(.Value.Trim())
                                               End If
                                           Case "Zeitraum_2_IconSize".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _Zeitraum_2_IconSize = CInt(.Value.Trim())
                                               End If


                                           Case "Zeitraum_3_Icon".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _Zeitraum_3_Icon = CInt(.Value.Trim())
                                               End If
                                           Case "Zeitraum_3_IconSize".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _Zeitraum_3_IconSize = CInt(.Value.Trim())
                                               End If


                                           Case "Zeitraum_4_Icon".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _Zeitraum_4_Icon = CInt(.Value.Trim())
                                               End If
                                           Case "Zeitraum_4_IconSize".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _Zeitraum_4_IconSize = CInt(.Value.Trim())
                                               End If

                                           Case "Zeitraum_0_Icon".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _Zeitraum_0_Icon = CInt(.Value.Trim())
                                               End If
                                           Case "Zeitraum_0_IconSize".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _Zeitraum_0_IconSize = CInt(.Value.Trim())
                                               End If

                                           Case "C1_Visible".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _C1_Visible = CInt(.Value.Trim()) <> 0
                                               End If
                                           Case "C2_Visible".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _C2_Visible = CInt(.Value.Trim()) <> 0
                                               End If
                                           Case "C3_Visible".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _C3_Visible = CInt(.Value.Trim()) <> 0
                                               End If
                                           Case "Falsch_Visible".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _Falsch_Visible = CInt(.Value.Trim()) <> 0
                                               End If
                                           Case "NichtBewertet_Visible".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _NichtBewertet_Visible = CInt(.Value.Trim()) <> 0
                                               End If

                                           Case "C1_Color".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _C1_Color = Color.FromArgb(CInt(.Value.Trim()))
                                               End If
                                           Case "C2_Color".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _C2_Color = Color.FromArgb(CInt(.Value.Trim()))
                                               End If
                                           Case "C3_Color".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _C3_Color = Color.FromArgb(CInt(.Value.Trim()))
                                               End If
                                           Case "Falsch_Color".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _Falsch_Color = Color.FromArgb(CInt(.Value.Trim()))
                                               End If
                                           Case "NichtBewertet_Color".Trim().ToLower()
                                               If IsNumber(.Value.Trim()) Then
                                                   _NichtBewertet_Color = Color.FromArgb(CInt(.Value.Trim()))
                                               End If

                                       End Select
								End While
							End If
						End If
				End Select
			End While
		End With
		xmlReader.Close()
		End Using

           ' Assigns the field, not the property, so no ValidChanged is raised even if the layer
           ' was valid before loading.
           _IsValid = False
           Return True

	End Function

	''' <summary>
	''' Returns True only if the file exists after writing. An existing file is deleted first; if it
	''' is still there afterwards, the method returns False before writing anything.
	''' </summary>
	Public Function SaveToXML(ByVal FileName As String) As Boolean

           ' Speichern der Einstellungen auf der Festplatte
           Dim unicodeEncoding As System.Text.Encoding
           ' The parameterless UnicodeEncoding is UTF-16 little-endian with a byte-order mark, and
           ' the declaration written by WriteStartDocument names this encoding.
           unicodeEncoding = New System.Text.UnicodeEncoding()

           ' Delete to be sure
           If System.IO.File.Exists(FileName) = True Then
               System.IO.File.Delete(FileName)
           End If

           ' Check if File exists
           If System.IO.File.Exists(FileName) = True Then
               Return False
           End If

           Dim xmlWriter As System.Xml.XmlTextWriter

           xmlWriter = New System.Xml.XmlTextWriter(FileName, unicodeEncoding)
           With xmlWriter
               .Formatting = System.Xml.Formatting.Indented
               .Indentation = 4
               .WriteStartDocument()

               .WriteStartElement("OverviewMapLayerProperties")

               ' Attribute names here must match the lowercased Case labels in LoadFromXML, so a
               ' new setting has to be added in both places.
               .WriteAttributeString("Font", GetStringFromFont(_Font))
               .WriteAttributeString("FontColor", CStr(_FontColor.ToArgb()))
			.WriteAttributeString("LegendeFont", GetStringFromFont(_LegendeFont))

               .WriteAttributeString("Icon", CStr(_Icon))
               .WriteAttributeString("IconSize", CStr(_IconSize))
               ' Booleans are written through CInt as "-1" or "0", which LoadFromXML reads back
               ' with <> 0.
               .WriteAttributeString("IconVerlauf", CStr(CInt(_IconVerlauf)))
               .WriteAttributeString("IconFile", _IconFile)

               ' Written as the ", "-separated getter text, which LoadFromXML splits on commas.
               .WriteAttributeString("Startjahre", Me.Startjahre)

               ' Period icons and sizes are written from the fields. LoadFromXML puts them back
               ' into the fields only, not into MapViewSettings.
               .WriteAttributeString("Zeitraum_1_Icon", CStr(_Zeitraum_1_Icon))
               .WriteAttributeString("Zeitraum_1_IconSize", CStr(_Zeitraum_1_IconSize))


               .WriteAttributeString("Zeitraum_2_Icon", CStr(_Zeitraum_2_Icon))
               .WriteAttributeString("Zeitraum_2_IconSize", CStr(_Zeitraum_2_IconSize))

               .WriteAttributeString("Zeitraum_3_Icon", CStr(_Zeitraum_3_Icon))
               .WriteAttributeString("Zeitraum_3_IconSize", CStr(_Zeitraum_3_IconSize))

               .WriteAttributeString("Zeitraum_4_Icon", CStr(_Zeitraum_4_Icon))
               .WriteAttributeString("Zeitraum_4_IconSize", CStr(_Zeitraum_4_IconSize))

               .WriteAttributeString("Zeitraum_0_Icon", CStr(_Zeitraum_0_Icon))
               .WriteAttributeString("Zeitraum_0_IconSize", CStr(_Zeitraum_0_IconSize))

               .WriteAttributeString("C1_Visible", CStr(CInt(_C1_Visible)))
			.WriteAttributeString("C2_Visible", CStr(CInt(_C2_Visible)))
			.WriteAttributeString("C3_Visible", CStr(CInt(_C3_Visible)))
			.WriteAttributeString("Falsch_Visible", CStr(CInt(_Falsch_Visible)))
			.WriteAttributeString("NichtBewertet_Visible", CStr(CInt(_NichtBewertet_Visible)))

			.WriteAttributeString("C1_Color", CStr(_C1_Color.ToArgb()))
			.WriteAttributeString("C2_Color", CStr(_C2_Color.ToArgb()))
			.WriteAttributeString("C3_Color", CStr(_C3_Color.ToArgb()))
			.WriteAttributeString("Falsch_Color", CStr(_Falsch_Color.ToArgb()))
			.WriteAttributeString("NichtBewertet_Color", CStr(_NichtBewertet_Color.ToArgb()))

			.WriteEndElement()
			' Close closes the open element and the file, so the File.Exists check below sees the
			' finished document.
			.Close()
		End With
		xmlWriter = Nothing

           ' Check if File exists
           If System.IO.File.Exists(FileName) = True Then
               Return True
           Else
               Return False
           End If


	End Function

       ''' <summary>
       ''' Returns the names of the properties to hide for a map type. The entries must match
       ''' property names exactly, so renaming a property requires updating its string here. For
       ''' Fundpunktkarte, only Bezeichnung, Sichtbar, Icon_Groesse, Icon_Farbe, Icon_Verlauf and
       ''' Icon_File stay off the list.
       ''' </summary>
       Public Function HiddenAttributesList(ByVal MapType As clsEnums.eMapType) As List(Of String)
           Dim l As New List(Of String)
           ' These three are listed for every map type, in addition to their Browsable(False)
           ' attributes.
           l.Add("LayerKey")
           l.Add("ZeitraumList")
           l.Add("IsValid")

           ' The ten period icon and size properties stay visible only for Zeitraumkarte_Icons.
           If MapType <> clsEnums.eMapType.Zeitraumkarte_Icons Then
               l.Add("Zeitraum_0_Icon_Groesse")
               l.Add("Zeitraum_1_Icon_Groesse")
               l.Add("Zeitraum_2_Icon_Groesse")
               l.Add("Zeitraum_3_Icon_Groesse")
               l.Add("Zeitraum_4_Icon_Groesse")

               l.Add("Zeitraum_0_Icon")
               l.Add("Zeitraum_1_Icon")
               l.Add("Zeitraum_2_Icon")
               l.Add("Zeitraum_3_Icon")
               l.Add("Zeitraum_4_Icon")
           End If

           ' An empty Case branch keeps the property visible: Icon_Groesse stays for
           ' Fundpunktkarte, Zeitraumkarte_Diagramm and Nachweissicherheit only.
           Select Case MapType
               Case clsEnums.eMapType.Fundpunktkarte, clsEnums.eMapType.Zeitraumkarte_Diagramm, clsEnums.eMapType.Nachweissicherheit

               Case Else
                   l.Add("Icon_Groesse")
           End Select
           ' Icon_Farbe, Icon_Verlauf and Icon_File stay visible only for Fundpunktkarte.
           If MapType <> clsEnums.eMapType.Fundpunktkarte Then
               l.Add("Icon_Farbe")
           End If
           If MapType <> clsEnums.eMapType.Fundpunktkarte Then
               l.Add("Icon_Verlauf")
           End If
           If MapType <> clsEnums.eMapType.Fundpunktkarte Then
               l.Add("Icon_File")
           End If
           ' Schriftart and Schriftfarbe stay visible only for Anzahl_Beobachtungen and
           ' Anzahl_Arten.
           Select Case MapType
               Case clsEnums.eMapType.Anzahl_Beobachtungen, clsEnums.eMapType.Anzahl_Arten

               Case Else
                   l.Add("Schriftart")
                   l.Add("Schriftfarbe")
           End Select
           ' Schriftart_Legende stays visible only for Zeitraumkarte_Diagramm and
           ' Nachweissicherheit.
           Select Case MapType
               Case clsEnums.eMapType.Zeitraumkarte_Diagramm, clsEnums.eMapType.Nachweissicherheit

               Case Else
                   l.Add("Schriftart_Legende")
           End Select

           ' Startjahre stays visible for both Zeitraumkarte types and is hidden for all others.
           Select Case MapType
               Case clsEnums.eMapType.Zeitraumkarte_Icons, clsEnums.eMapType.Zeitraumkarte_Diagramm

               Case Else
                   l.Add("Startjahre")
           End Select
           
           ' Diagramm_Farbe is shown only for Zeitraumkarte_Diagramm.
           If MapType <> clsEnums.eMapType.Zeitraumkarte_Diagramm Then
               l.Add("Diagramm_Farbe")
           End If

           ' The per-class visibility and colour settings stay visible only for
           ' Nachweissicherheit.
           If MapType <> clsEnums.eMapType.Nachweissicherheit Then
               l.Add("C1_Visible")
               l.Add("C2_Visible")
               l.Add("C3_Visible")
               l.Add("NichtBewertet_Visible")
               l.Add("Falsch_Visible")
               l.Add("Bestaetigt_Visible")

               l.Add("C1_Color")
               l.Add("C2_Color")
               l.Add("C3_Color")
               l.Add("NichtBewertet_Color")
               l.Add("Falsch_Color")
               l.Add("Bestaetigt_Color")


           End If

           ' A new list is built on each call, so callers may change it without affecting later
           ' calls.
           Return l

       End Function

   End Class
