' Holds the display settings of one map layer and exposes them as property-grid entries: caption,
' visibility, filter text, icon look, font, legend, up to three start years, icons and sizes per
' period, and colors and visibility for certainty classes. Most setters compare the new value with
' the stored one and return early when nothing changes; otherwise they store it and set the shared
' _HasChanged flag, which callers read and reset through HasChanged. Startjahre parses free text
' into the sorted _Zeitraum list, and Get_Zeitraum_Index later places a year against that list.
' HiddenAttributesList names the properties a map type should hide, and Icon_Path resolves the
' icon file against the template folder reached through _App.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.GIS



''' <summary>
''' Eigenschaften eines Kartenlayers
''' </summary>
''' <remarks></remarks>
Public Class clsExportMapLayerProperties
    '#######################################################
    '#######################################################

    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Default icon color; the three-argument constructor overwrites it through Icon_Farbe.
    ''' </summary>
    Private _IconColor As Color = Color.Red
    ''' <summary>
    ''' Default icon size; the Icon_Groesse getter also falls back to 20 whenever this holds a value
    ''' below 1.
    ''' </summary>
    Private _IconSize As Integer = 20
    ''' <summary>
    ''' Stored trimmed; Icon_Path first tries it as a path on its own, then inside a subfolder of
    ''' the template folder.
    ''' </summary>
    Private _Icon_FileName As String = ""
    ''' <summary>
    ''' Stored trimmed and compared case-insensitively by its setter; this class only stores and
    ''' returns it.
    ''' </summary>
    Private _Icon_URL As String = ""
    ''' <summary>
    ''' Layer visibility; changing it through Sichtbar raises LayerVisible_Changed.
    ''' </summary>
    Private _Visible As Boolean = True
    ''' <summary>
    ''' Each instance gets its own Font sized in pixels; Schriftart replaces the reference instead
    ''' of changing this object.
    ''' </summary>
    Private _Font As Font = New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
    Private _FontColor As Color = Color.Black
    ''' <summary>
    ''' Keys and values hold the same year, so the list stays sorted ascending by year; the
    ''' Startjahre setter keeps at most three entries.
    ''' </summary>
    Private _Zeitraum As SortedList(Of Integer, Integer) = New SortedList(Of Integer, Integer)


    'neu ab 2023.08.17
    Private _Zeitraum_1_Icon As eFundpunkte = eFundpunkte.GelberStern
    Private _Zeitraum_2_Icon As eFundpunkte = eFundpunkte.RoterStern
    Private _Zeitraum_3_Icon As eFundpunkte = eFundpunkte.BlauerStern
    Private _Zeitraum_4_Icon As eFundpunkte = eFundpunkte.GraueRaute
    Private _Zeitraum_0_Icon As eFundpunkte = eFundpunkte.GelberPunkt

    ''' <summary>
    ''' These five sizes have no initializer and start at 0; their getters replace 0 with defaults
    ''' of 18, 16, 14, 12 and 10 on first read.
    ''' </summary>
    Private _Zeitraum_1_IconSize As Integer
    Private _Zeitraum_2_IconSize As Integer
    Private _Zeitraum_3_IconSize As Integer
    Private _Zeitraum_4_IconSize As Integer
    Private _Zeitraum_0_IconSize As Integer

    ''' <summary>
    ''' Filter text; its setter turns Nothing into "", so a read after any set never yields Nothing.
    ''' </summary>
    Private _WhereClause As String = ""
    ''' <summary>
    ''' Caption, stored trimmed by Bezeichnung.
    ''' </summary>
    Private _Caption As String = ""

    ''' <summary>
    ''' Visibility per certainty class; HiddenAttributesList hides these six flags for every map
    ''' type except Nachweissicherheit.
    ''' </summary>
    Private _C1_Visible As Boolean = True
    Private _C2_Visible As Boolean = True
    Private _C3_Visible As Boolean = True
    Private _Falsch_Visible As Boolean = True
    Private _NichtBewertet_Visible As Boolean = True
    Private _Bestaetigt_Visible As Boolean = True


    ''' <summary>
    ''' Default colors per certainty class, returned until a setter stores another color; the
    ''' setters compare colors by ARGB value.
    ''' </summary>
    Private _C1_Color As Color = System.Drawing.Color.FromArgb(255, 0, 0)
    Private _C2_Color As Color = System.Drawing.Color.FromArgb(0, 92, 230)
    Private _C3_Color As Color = System.Drawing.Color.FromArgb(255, 255, 0)
    Private _Falsch_Color As Color = System.Drawing.Color.FromArgb(204, 204, 204)
    Private _NichtBewertet_Color As Color = System.Drawing.Color.FromArgb(255, 190, 232)
    Private _Bestaetigt_Color As Color = System.Drawing.Color.FromArgb(180, 215, 158)
    ''' <summary>
    ''' Default line width of 10 for confirmed occurrences, returned unchanged by its getter with no
    ''' range check.
    ''' </summary>
    Private _Bestaetigt_LineWidth As Integer = 10
    Private _Bestaetigt_DrawFilled As Boolean = False

    ''' <summary>
    ''' Legend text; both the setter and the getter trim it.
    ''' </summary>
    Private _Legende_Text As String = ""
    Private _Legende_Visible As Boolean = True

    ''' <summary>
    ''' Dirty flag shared by all setters; it becomes True on construction and on any stored change
    ''' and is cleared only by writing HasChanged.
    ''' </summary>
    Private _HasChanged As Boolean = False

    ''' <summary>
    ''' neue Caption wurde festgelegt
    ''' </summary>
    ''' <remarks></remarks>
    Public Event LayerCaption_Changed()
    ''' <summary>
    ''' Layer wurde ein- oder ausgeblendet
    ''' </summary>
    ''' <remarks></remarks>
    Public Event LayerVisible_Changed()


    ''' <summary>
    ''' Eigenschaften eines Kartenlayers
    ''' </summary>
    ''' <param name="Application"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Application As clsApplication)
        ' Keeps the application object; Icon_Path later reads the template data folder from it, so
        ' this reference is needed before any path lookup.
        _App = Application
        ' A newly built layer counts as changed, so callers that check HasChanged treat it as
        ' unsaved.
        _HasChanged = True
    End Sub

    ''' <summary>
    ''' Eigenschaften eines Kartenlayers
    ''' </summary>
    ''' <param name="Application"></param>
    ''' <param name="NewIconColor"></param>
    ''' <param name="NewIconSize"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Application As clsApplication, ByVal NewIconColor As System.Drawing.Color, ByVal NewIconSize As Integer)
        ' Same start as the one-argument constructor, then the icon values go through the property
        ' setters.
        _App = Application
        ' Runs the setter's ARGB comparison against the Color.Red default; passing red stores
        ' nothing new, which has no effect here since the flag is forced below.
        Icon_Farbe = NewIconColor
        ' A size of 0 is stored as given, but the Icon_Groesse getter later reports 20 for it
        ' because it replaces values below 1.
        Icon_Groesse = NewIconSize
        ' Forces the flag even when both values matched the defaults and the setters returned
        ' early.
        _HasChanged = True
    End Sub


    ''' <summary>
    ''' These attributes keep the flag out of the property grid; ReadOnly(True) only affects the
    ''' designer, code can still write it.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.ReadOnly(True)>
    <System.ComponentModel.DesignOnly(False)>
    Public Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
        Set(ByVal value As Boolean)
            ' No comparison here; writing False is the only way this class clears the flag.
            _HasChanged = value
        End Set
    End Property

    'A: Allgemeine Eigenschaften
    <System.ComponentModel.Category("A: Allgemeine Eigenschaften"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Filter"),
    System.ComponentModel.Description("Filter")>
    Public Property WhereClause() As String
        Get
            Return _WhereClause
        End Get
        Set(ByVal value As String)
            ' VB string equality treats Nothing and "" as equal, so assigning Nothing while the
            ' filter is "" exits here without marking a change.
            If _WhereClause = value Then Exit Property
            ' Any other Nothing is stored as "", so readers of WhereClause get a string.
            If IsNothing(value) Then value = ""
            _WhereClause = value
            _HasChanged = True
        End Set
    End Property

    'A: Allgemeine Eigenschaften
    <System.ComponentModel.Category("A: Allgemeine Eigenschaften"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Bezeichnung"),
    System.ComponentModel.Description("Bezeichnung")>
    Public Property Bezeichnung() As String
        Get
            Return _Caption
        End Get
        Set(ByVal value As String)
            ' Comparison ignores surrounding blanks: setting "  Wald " over "Wald" changes nothing
            ' and raises no event.
            If _Caption.Trim = value.Trim Then Exit Property
            _Caption = value.Trim
            _HasChanged = True
            ' Raised after the trimmed caption and the dirty flag are stored, so handlers reading
            ' Bezeichnung see the new caption.
            RaiseEvent LayerCaption_Changed()
        End Set
    End Property

    'A: Allgemeine Eigenschaften
    <System.ComponentModel.Category("A: Allgemeine Eigenschaften"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Sichtbar"),
    System.ComponentModel.Description("Sichtbar"),
    System.ComponentModel.TypeConverter(GetType(BooleanDescConverter))>
    Public Property Sichtbar() As Boolean
        Get
            Return _Visible
        End Get
        Set(ByVal value As Boolean)
            ' Only a real toggle passes, so LayerVisible_Changed never fires for repeated
            ' assignments of the same value.
            If _Visible = value Then Exit Property
            _Visible = value
            _HasChanged = True
            ' Handlers run after _Visible is updated and can read the new state through Sichtbar.
            RaiseEvent LayerVisible_Changed()
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Startjahre (max. 3 Jahre angeben)"),
    System.ComponentModel.Description("Startjahre (max. 3 Jahre angeben)")>
    Public Property Startjahre() As String
        Get
            ' With no years stored the grid shows an empty string rather than a separator.
            If _Zeitraum.Count = 0 Then Return ""
            Dim Neu As New System.Text.StringBuilder
            For i As Integer = 0 To _Zeitraum.Count - 1
                ' The builder is empty only before the first year, so only the first entry is
                ' written without the ", " prefix.
                If Neu.ToString.Trim = "" Then
                    Neu.Append(_Zeitraum.Keys(i).ToString)
                Else
                    Neu.Append(", " & _Zeitraum.Keys(i).ToString)
                End If
            Next
            ' Years come out ascending because the list is sorted; a list of 1950, 1980 and 2000
            ' reads "1950, 1980, 2000".
            Return Neu.ToString
        End Get
        Set(ByVal value As String)
            ' Blank input leaves the current years untouched; it cannot be used to clear the list.
            If value.Trim = "" Then Exit Property
            ' Any non-blank input replaces the whole list, even if none of its parts turns out to
            ' be numeric, which leaves the list empty.
            _Zeitraum.Clear()
            ' These replacements let semicolons, bars, hyphens, underscores, dots and spaces all
            ' act as separators, so "1950-1980" yields two years and a minus sign cannot be kept.
            value = value.Replace(";", ",")
            value = value.Replace("|", ",")
            value = value.Replace("-", ",")
            value = value.Replace("_", ",")
            value = value.Replace(".", ",")
            value = value.Replace(" ", ",")
            ' Consecutive separators produce empty parts; those fail the number test below and are
            ' skipped.
            Dim Temp() As String = value.Split(","c)
            For Each Grenze In Temp
                If clsGlobalFunctions.IsNumber(Grenze.Trim) = True Then
                    ' Duplicate years are skipped without counting toward the limit: "1980, 1980,
                    ' 2000" stores 1980 and 2000.
                    If _Zeitraum.ContainsKey(CInt(Grenze.Trim)) = True Then Continue For
                    _Zeitraum.Add(CInt(Grenze.Trim), CInt(Grenze.Trim))
                    ' Stops after three distinct years in input order, not the three smallest:
                    ' "2000; 1950 1980 1990" keeps 1950, 1980 and 2000 and drops 1990.
                    If _Zeitraum.Count >= 3 Then Exit For
                End If
            Next
            ' Marks a change on every non-blank assignment, even when the resulting years equal
            ' the previous ones.
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
    System.ComponentModel.Browsable(False),
    System.ComponentModel.ReadOnly(True),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Zeiträume"),
    System.ComponentModel.Description("Zeiträume")>
    Public ReadOnly Property ZeitraumList() As SortedList(Of Integer, Integer)
        Get
            ' Returns the stored list itself, so changes made by callers go straight into this
            ' layer's years without passing the three-year limit or setting the dirty flag.
            Return _Zeitraum
        End Get
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Icon-Größe"),
    System.ComponentModel.Description("Icon-Größe")>
    Public Property Icon_Groesse() As Integer
        Get
            ' Values below 1 are replaced by 20 and written back on read; this write does not
            ' touch the dirty flag.
            If _IconSize < 1 Then _IconSize = 20
            Return _IconSize
        End Get
        Set(ByVal value As Integer)
            ' Compares against the raw field, so a stored 0 or negative size still counts as
            ' different from 20 when 20 is assigned.
            If _IconSize = value Then Exit Property
            _IconSize = value
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Icon-Farbe"),
    System.ComponentModel.Description("Icon-Farbe")>
    Public Property Icon_Farbe() As System.Drawing.Color
        Get
            Return _IconColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' Comparing ARGB values makes Color.Red and Color.FromArgb(255, 0, 0) equal, so
            ' switching between named and numeric forms of the same color is ignored.
            If _IconColor.ToArgb = value.ToArgb Then Exit Property
            _IconColor = value
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
        System.ComponentModel.Browsable(True),
        System.ComponentModel.ReadOnly(False),
        System.ComponentModel.Bindable(False),
        System.ComponentModel.DefaultValue(""),
        System.ComponentModel.DesignOnly(False),
        System.ComponentModel.DisplayName("Icon-Dateiname"),
        System.ComponentModel.Description("Name der Bilddatei für das Punktsymbol")>
    Public Property Icon_FileName() As String
        Get
            Return _Icon_FileName
        End Get
        Set(ByVal value As String)
            ' Case-insensitive and trim-insensitive: setting "Stern.PNG" over "stern.png" is
            ' ignored and the old spelling stays stored.
            If _Icon_FileName.Trim.ToLower = value.Trim.ToLower Then Exit Property
            _Icon_FileName = value.Trim
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Icon-URL"),
    System.ComponentModel.Description("URL der Bilddatei für das Punktsymbol")>
    Public Property Icon_URL() As String
        Get
            Return _Icon_URL
        End Get
        Set(ByVal value As String)
            ' Same rule as Icon_FileName: differences only in case or surrounding blanks are
            ' ignored.
            If _Icon_URL.Trim.ToLower = value.Trim.ToLower Then Exit Property
            _Icon_URL = value.Trim
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Schriftart"),
    System.ComponentModel.Description("Schriftart")>
    Public Property Schriftart() As Font
        Get
            Return _Font
        End Get
        Set(ByVal value As Font)
            ' Fonts are compared by their ToString text, so a new Font object describing the same
            ' name, size and style is treated as no change.
            If _Font.ToString = value.ToString Then Exit Property
            _Font = value
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Schriftfarbe"),
    System.ComponentModel.Description("Schriftfarbe")>
    Public Property Schriftfarbe() As Color
        Get
            Return _FontColor
        End Get
        Set(ByVal value As Color)
            ' ARGB comparison, as in Icon_Farbe.
            If _FontColor.ToArgb = value.ToArgb Then Exit Property
            _FontColor = value
            _HasChanged = True
        End Set
    End Property

#Region "Zeiträume"
    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Zeitraum 1: Icon-Größe"),
    System.ComponentModel.Description("Zeitraum 1: Icon-Größe")>
    Public Property Zeitraum_1_Icon_Groesse() As Integer
        Get
            ' Only exactly 0 is replaced by the default 18; a negative size is returned as stored.
            If _Zeitraum_1_IconSize = 0 Then _Zeitraum_1_IconSize = 18
            Return _Zeitraum_1_IconSize
        End Get
        Set(ByVal value As Integer)
            ' Compares against the raw field, so assigning 18 while the field still holds 0 stores
            ' 18 and marks a change.
            If _Zeitraum_1_IconSize = value Then Exit Property
            _Zeitraum_1_IconSize = value
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Zeitraum 2: Icon-Größe"),
    System.ComponentModel.Description("Zeitraum 2: Icon-Größe")>
    Public Property Zeitraum_2_Icon_Groesse() As Integer
        Get
            ' Default for period 2 is 16 when the field holds 0.
            If _Zeitraum_2_IconSize = 0 Then _Zeitraum_2_IconSize = 16
            Return _Zeitraum_2_IconSize
        End Get
        Set(ByVal value As Integer)
            If _Zeitraum_2_IconSize = value Then Exit Property
            _Zeitraum_2_IconSize = value
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Zeitraum 3: Icon-Größe"),
    System.ComponentModel.Description("Zeitraum 3: Icon-Größe")>
    Public Property Zeitraum_3_Icon_Groesse() As Integer
        Get
            ' Default for period 3 is 14 when the field holds 0.
            If _Zeitraum_3_IconSize = 0 Then _Zeitraum_3_IconSize = 14
            Return _Zeitraum_3_IconSize
        End Get
        Set(ByVal value As Integer)
            If _Zeitraum_3_IconSize = value Then Exit Property
            _Zeitraum_3_IconSize = value
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Zeitraum 4: Icon-Größe"),
    System.ComponentModel.Description("Zeitraum 4: Icon-Größe")>
    Public Property Zeitraum_4_Icon_Groesse() As Integer
        Get
            ' Default for period 4 is 12 when the field holds 0.
            If _Zeitraum_4_IconSize = 0 Then _Zeitraum_4_IconSize = 12
            Return _Zeitraum_4_IconSize
        End Get
        Set(ByVal value As Integer)
            If _Zeitraum_4_IconSize = value Then Exit Property
            _Zeitraum_4_IconSize = value
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
        System.ComponentModel.Browsable(True),
        System.ComponentModel.ReadOnly(False),
        System.ComponentModel.Bindable(False),
        System.ComponentModel.DefaultValue(""),
        System.ComponentModel.DesignOnly(False),
        System.ComponentModel.DisplayName("Beobachtungen ohne Datum: Icon-Größe"),
        System.ComponentModel.Description("Beobachtungen ohne Datum: Icon-Größe")>
    Public Property Zeitraum_0_Icon_Groesse() As Integer
        Get
            ' Default of 10 for observations without a date, the group Get_Zeitraum_Index returns
            ' as index 0.
            If _Zeitraum_0_IconSize = 0 Then _Zeitraum_0_IconSize = 10
            Return _Zeitraum_0_IconSize
        End Get
        Set(ByVal value As Integer)
            If _Zeitraum_0_IconSize = value Then Exit Property
            _Zeitraum_0_IconSize = value
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
        System.ComponentModel.Browsable(True),
        System.ComponentModel.ReadOnly(False),
        System.ComponentModel.Bindable(False),
        System.ComponentModel.DefaultValue(""),
        System.ComponentModel.DesignOnly(False),
        System.ComponentModel.DisplayName("Zeitraum 1: Icon"),
        System.ComponentModel.Description("Zeitraum 1: Icon"),
        System.ComponentModel.TypeConverter(GetType(EnumDescConverter))>
    Public Property Zeitraum_1_Icon() As eFundpunkte
        Get
            Return _Zeitraum_1_Icon
        End Get
        Set(ByVal value As eFundpunkte)
            ' Enum values are compared directly; HiddenAttributesList shows this and the other
            ' period icons only for Zeitraumkarte_Icons.
            If _Zeitraum_1_Icon = value Then Exit Property
            _Zeitraum_1_Icon = value
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
        System.ComponentModel.Browsable(True),
        System.ComponentModel.ReadOnly(False),
        System.ComponentModel.Bindable(False),
        System.ComponentModel.DefaultValue(""),
        System.ComponentModel.DesignOnly(False),
        System.ComponentModel.DisplayName("Zeitraum 2: Icon"),
        System.ComponentModel.Description("Zeitraum 2: Icon"),
        System.ComponentModel.TypeConverter(GetType(EnumDescConverter))>
    Public Property Zeitraum_2_Icon() As eFundpunkte
        Get
            Return _Zeitraum_2_Icon
        End Get
        Set(ByVal value As eFundpunkte)
            If _Zeitraum_2_Icon = value Then Exit Property
            _Zeitraum_2_Icon = value
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
        System.ComponentModel.Browsable(True),
        System.ComponentModel.ReadOnly(False),
        System.ComponentModel.Bindable(False),
        System.ComponentModel.DefaultValue(""),
        System.ComponentModel.DesignOnly(False),
        System.ComponentModel.DisplayName("Zeitraum 3: Icon"),
        System.ComponentModel.Description("Zeitraum 3: Icon"),
        System.ComponentModel.TypeConverter(GetType(EnumDescConverter))>
    Public Property Zeitraum_3_Icon() As eFundpunkte
        Get
            Return _Zeitraum_3_Icon
        End Get
        Set(ByVal value As eFundpunkte)
            If _Zeitraum_3_Icon = value Then Exit Property
            _Zeitraum_3_Icon = value
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
        System.ComponentModel.Browsable(True),
        System.ComponentModel.ReadOnly(False),
        System.ComponentModel.Bindable(False),
        System.ComponentModel.DefaultValue(""),
        System.ComponentModel.DesignOnly(False),
        System.ComponentModel.DisplayName("Zeitraum 4: Icon"),
        System.ComponentModel.Description("Zeitraum 4: Icon"),
        System.ComponentModel.TypeConverter(GetType(EnumDescConverter))>
    Public Property Zeitraum_4_Icon() As eFundpunkte
        Get
            Return _Zeitraum_4_Icon
        End Get
        Set(ByVal value As eFundpunkte)
            If _Zeitraum_4_Icon = value Then Exit Property
            _Zeitraum_4_Icon = value
            _HasChanged = True
        End Set
    End Property

    'B: Darstellung
    <System.ComponentModel.Category("B: Darstellung"),
        System.ComponentModel.Browsable(True),
        System.ComponentModel.ReadOnly(False),
        System.ComponentModel.Bindable(False),
        System.ComponentModel.DefaultValue(""),
        System.ComponentModel.DesignOnly(False),
        System.ComponentModel.DisplayName("Beobachtungen ohne Datum: Icon"),
        System.ComponentModel.Description("Beobachtungen ohne Datum: Icon"),
        System.ComponentModel.TypeConverter(GetType(EnumDescConverter))>
    Public Property Zeitraum_0_Icon() As eFundpunkte
        Get
            ' Icon for observations without a date; its default is GelberPunkt.
            Return _Zeitraum_0_Icon
        End Get
        Set(ByVal value As eFundpunkte)
            If _Zeitraum_0_Icon = value Then Exit Property
            _Zeitraum_0_Icon = value
            _HasChanged = True
        End Set
    End Property

#End Region

    'C: Legende
    <System.ComponentModel.Category("C: Legende"),
        System.ComponentModel.Browsable(True),
        System.ComponentModel.ReadOnly(False),
        System.ComponentModel.Bindable(False),
        System.ComponentModel.DefaultValue(""),
        System.ComponentModel.DesignOnly(False),
        System.ComponentModel.DisplayName("Sichtbar"),
        System.ComponentModel.Description("Sichtbar"),
        System.ComponentModel.TypeConverter(GetType(BooleanDescConverter))>
    Public Property Legende_Sichtbar() As Boolean
        Get
            ' Legend visibility, independent of the layer visibility in Sichtbar; changing it
            ' raises no event.
            Return _Legende_Visible
        End Get
        Set(ByVal value As Boolean)
            If _Legende_Visible = value Then Exit Property
            _Legende_Visible = value
            _HasChanged = True
        End Set
    End Property

    'C: Legende
    <System.ComponentModel.Category("C: Legende"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Beschriftung"),
    System.ComponentModel.Description("Beschriftung")>
    Public Property Legende_Beschriftung() As String
        Get
            ' Trimmed again on read, so the returned text has no surrounding blanks.
            Return _Legende_Text.Trim
        End Get
        Set(ByVal value As String)
            ' Blank differences are ignored, as in Bezeichnung.
            If _Legende_Text.Trim = value.Trim Then Exit Property
            _Legende_Text = value.Trim
            _HasChanged = True
        End Set
    End Property

    'D: Nachweissicherheit: Sichtbarkeit
    <System.ComponentModel.Category("D: Nachweissicherheit: Sichtbarkeit"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("C1: Sichtbar"),
    System.ComponentModel.Description("C1: Sichtbar"),
    System.ComponentModel.TypeConverter(GetType(BooleanDescConverter))>
    Public Property C1_Visible() As Boolean
        Get
            ' Only shown in the grid for the Nachweissicherheit map type, as are the other
            ' certainty flags and colors below.
            Return _C1_Visible
        End Get
        Set(ByVal value As Boolean)
            If _C1_Visible = value Then Exit Property
            _C1_Visible = value
            _HasChanged = True
        End Set
    End Property

    'D: Nachweissicherheit: Sichtbarkeit
    <System.ComponentModel.Category("D: Nachweissicherheit: Sichtbarkeit"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("C2: Sichtbar"),
    System.ComponentModel.Description("C2: Sichtbar"),
    System.ComponentModel.TypeConverter(GetType(BooleanDescConverter))>
    Public Property C2_Visible() As Boolean
        Get
            Return _C2_Visible
        End Get
        Set(ByVal value As Boolean)
            If _C2_Visible = value Then Exit Property
            _C2_Visible = value
            _HasChanged = True
        End Set
    End Property

    'D: Nachweissicherheit: Sichtbarkeit
    <System.ComponentModel.Category("D: Nachweissicherheit: Sichtbarkeit"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("C3: Sichtbar"),
    System.ComponentModel.Description("C3: Sichtbar"),
    System.ComponentModel.TypeConverter(GetType(BooleanDescConverter))>
    Public Property C3_Visible() As Boolean
        Get
            Return _C3_Visible
        End Get
        Set(ByVal value As Boolean)
            If _C3_Visible = value Then Exit Property
            _C3_Visible = value
            _HasChanged = True
        End Set
    End Property

    'D: Nachweissicherheit: Sichtbarkeit
    <System.ComponentModel.Category("D: Nachweissicherheit: Sichtbarkeit"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Falsch: Sichtbar"),
    System.ComponentModel.Description("Falsch: Sichtbar"),
    System.ComponentModel.TypeConverter(GetType(BooleanDescConverter))>
    Public Property Falsch_Visible() As Boolean
        Get
            Return _Falsch_Visible
        End Get
        Set(ByVal value As Boolean)
            If _Falsch_Visible = value Then Exit Property
            _Falsch_Visible = value
            _HasChanged = True
        End Set
    End Property


    'D: Nachweissicherheit: Sichtbarkeit
    <System.ComponentModel.Category("D: Nachweissicherheit: Sichtbarkeit"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Nicht bewertet: Sichtbar"),
    System.ComponentModel.Description("Nicht bewertet: Sichtbar"),
    System.ComponentModel.TypeConverter(GetType(BooleanDescConverter))>
    Public Property NichtBewertet_Visible() As Boolean
        Get
            Return _NichtBewertet_Visible
        End Get
        Set(ByVal value As Boolean)
            If _NichtBewertet_Visible = value Then Exit Property
            _NichtBewertet_Visible = value
            _HasChanged = True
        End Set
    End Property

    'D: Nachweissicherheit: Sichtbarkeit
    <System.ComponentModel.Category("D: Nachweissicherheit: Sichtbarkeit"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Bestätigte Vorkommen: Sichtbar"),
    System.ComponentModel.Description("Bestätigte Vorkommen: Sichtbar"),
    System.ComponentModel.TypeConverter(GetType(BooleanDescConverter))>
    Public Property Bestaetigt_Visible() As Boolean
        Get
            Return _Bestaetigt_Visible
        End Get
        Set(ByVal value As Boolean)
            If _Bestaetigt_Visible = value Then Exit Property
            _Bestaetigt_Visible = value
            _HasChanged = True
        End Set
    End Property

    'E: Nachweissicherheit: Darstellung
    <System.ComponentModel.Category("E: Nachweissicherheit: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("C1: Icon-Farbe"),
    System.ComponentModel.Description("C1: Icon-Farbe")>
    Public Property C1_Color() As Color
        Get
            Return _C1_Color
        End Get
        Set(ByVal value As Color)
            ' ARGB comparison; the same rule holds for the other certainty colors below.
            If _C1_Color.ToArgb = value.ToArgb Then Exit Property
            _C1_Color = value
            _HasChanged = True
        End Set
    End Property

    'E: Nachweissicherheit: Darstellung
    <System.ComponentModel.Category("E: Nachweissicherheit: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("C2: Icon-Farbe"),
    System.ComponentModel.Description("C2: Icon-Farbe")>
    Public Property C2_Color() As Color
        Get
            Return _C2_Color
        End Get
        Set(ByVal value As Color)
            If _C2_Color.ToArgb = value.ToArgb Then Exit Property
            _C2_Color = value
            _HasChanged = True
        End Set
    End Property

    'E: Nachweissicherheit: Darstellung
    <System.ComponentModel.Category("E: Nachweissicherheit: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("C3: Icon-Farbe"),
    System.ComponentModel.Description("C3: Icon-Farbe")>
    Public Property C3_Color() As Color
        Get
            Return _C3_Color
        End Get
        Set(ByVal value As Color)
            If _C3_Color.ToArgb = value.ToArgb Then Exit Property
            _C3_Color = value
            _HasChanged = True
        End Set
    End Property

    'E: Nachweissicherheit: Darstellung
    <System.ComponentModel.Category("E: Nachweissicherheit: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Falsch: Icon-Farbe"),
    System.ComponentModel.Description("Falsch: Icon-Farbe")>
    Public Property Falsch_Color() As Color
        Get
            Return _Falsch_Color
        End Get
        Set(ByVal value As Color)
            If _Falsch_Color.ToArgb = value.ToArgb Then Exit Property
            _Falsch_Color = value
            _HasChanged = True
        End Set
    End Property


    'E: Nachweissicherheit: Darstellung
    <System.ComponentModel.Category("E: Nachweissicherheit: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Nicht bewertet: Icon-Farbe"),
    System.ComponentModel.Description("Nicht bewertet: Icon-Farbe")>
    Public Property NichtBewertet_Color() As Color
        Get
            Return _NichtBewertet_Color
        End Get
        Set(ByVal value As Color)
            If _NichtBewertet_Color.ToArgb = value.ToArgb Then Exit Property
            _NichtBewertet_Color = value
            _HasChanged = True
        End Set
    End Property

    'E: Nachweissicherheit: Darstellung
    <System.ComponentModel.Category("E: Nachweissicherheit: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Bestätigte Vorkommen: Linien-Farbe"),
    System.ComponentModel.Description("Bestätigte Vorkommen: Linien-Farbe")>
    Public Property Bestaetigt_Color() As Color
        Get
            ' Line color for confirmed occurrences, together with the line width and fill flag
            ' below.
            Return _Bestaetigt_Color
        End Get
        Set(ByVal value As Color)
            If _Bestaetigt_Color.ToArgb = value.ToArgb Then Exit Property
            _Bestaetigt_Color = value
            _HasChanged = True
        End Set
    End Property

    'E: Nachweissicherheit: Darstellung
    <System.ComponentModel.Category("E: Nachweissicherheit: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Bestätigte Vorkommen: Linienstärke"),
    System.ComponentModel.Description("Bestätigte Vorkommen: Linienstärke")>
    Public Property Bestaetigt_LineWidth() As Integer
        Get
            ' No range check; 0 or negative widths are returned as stored.
            Return _Bestaetigt_LineWidth
        End Get
        Set(ByVal value As Integer)
            If _Bestaetigt_LineWidth = value Then Exit Property
            _Bestaetigt_LineWidth = value
            _HasChanged = True
        End Set
    End Property

    'E: Nachweissicherheit: Darstellung
    <System.ComponentModel.Category("E: Nachweissicherheit: Darstellung"),
    System.ComponentModel.Browsable(True),
    System.ComponentModel.ReadOnly(False),
    System.ComponentModel.Bindable(False),
    System.ComponentModel.DefaultValue(""),
    System.ComponentModel.DesignOnly(False),
    System.ComponentModel.DisplayName("Bestätigte Vorkommen: Fläche ausfüllen"),
    System.ComponentModel.Description("Bestätigte Vorkommen: Fläche ausfüllen"),
    System.ComponentModel.TypeConverter(GetType(BooleanDescConverter))>
    Public Property Bestaetigt_DrawFilled() As Boolean
        Get
            ' Whether the confirmed-occurrence area is filled; default False.
            Return _Bestaetigt_DrawFilled
        End Get
        Set(ByVal value As Boolean)
            If _Bestaetigt_DrawFilled = value Then Exit Property
            _Bestaetigt_DrawFilled = value
            _HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' IndexerName gives the default property a fixed name for other .NET languages; in VB it is
    ''' read as layer("Icons"), and Browsable(False) keeps it out of the grid.
    ''' </summary>
    <System.Runtime.CompilerServices.IndexerName("Icon_Path")>
    <System.ComponentModel.Browsable(False)>
    Default Public ReadOnly Property Icon_Path(ByVal FolderName As String) As String
        Get
            ' An existing file at Icon_FileName wins outright; relative names are resolved against
            ' the process's current directory by File.Exists.
            If System.IO.File.Exists(Icon_FileName) = True Then Return Icon_FileName
            ' Otherwise the file is looked for in a subfolder of the template data folder, which
            ' needs _App set by a constructor.
            Dim PictureDir As String = _App.System.TemplateDataFolder
            ' A trailing backslash is added only when missing, so "Vorlagen" and "Vorlagen\" both
            ' become "Vorlagen\".
            If PictureDir.Trim.EndsWith("\") = False Then PictureDir = PictureDir.Trim & "\"
            ' With FolderName "Icons" and file "stern.png" the candidate is
            ' "Vorlagen\Icons\stern.png"; an empty file name gives a folder path, which
            ' File.Exists rejects.
            PictureDir = PictureDir & FolderName & "\" & Icon_FileName
            If System.IO.File.Exists(PictureDir) = True Then Return PictureDir
            ' "" means neither location has the file; callers get a string rather than Nothing.
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Liefert die Liste der Attribute, die für einen Kartentyp verborgen werden sollen
    ''' </summary>
    ''' <param name="MapType">Kartentyp, der vorliegt</param>
    ''' <returns>Liste der im Property Grid verborgenen Attribute</returns>
    ''' <remarks></remarks>
    Public Function HiddenAttributesList(ByVal MapType As clsEnums.eMapType) As List(Of String)
        ' Names are plain strings that must match property names exactly; renaming a property
        ' means updating its name here as well.
        Dim List As New List(Of String)

        ' These two never belong in the grid, whatever the map type.
        List.Add("ZeitraumList")
        List.Add("Icon_Path")

        ' Icons and sizes per period stay visible only for Zeitraumkarte_Icons; every other type
        ' hides all ten.
        If MapType <> clsEnums.eMapType.Zeitraumkarte_Icons Then
            List.Add("Zeitraum_1_Icon_Groesse")
            List.Add("Zeitraum_2_Icon_Groesse")
            List.Add("Zeitraum_3_Icon_Groesse")
            List.Add("Zeitraum_4_Icon_Groesse")
            List.Add("Zeitraum_0_Icon_Groesse")

            List.Add("Zeitraum_1_Icon")
            List.Add("Zeitraum_2_Icon")
            List.Add("Zeitraum_3_Icon")
            List.Add("Zeitraum_4_Icon")
            List.Add("Zeitraum_0_Icon")
        End If

        ' The three empty cases are the types that keep Icon_Groesse; every other type,
        ' Zeitraumkarte_Icons included, hides it.
        Select Case MapType
            Case clsEnums.eMapType.Fundpunktkarte
            Case clsEnums.eMapType.Zeitraumkarte_Diagramm
            Case clsEnums.eMapType.Nachweissicherheit
            Case Else
                List.Add("Icon_Groesse")
        End Select

        ' Font and font color stay only for Einzelpunktkarte_mit_Beschriftung and
        ' Zeitraumkarte_Icons.
        Select Case MapType
            Case clsEnums.eMapType.Einzelpunktkarte_mit_Beschriftung, clsEnums.eMapType.Zeitraumkarte_Icons
            Case Else
                List.Add("Schriftart")
                List.Add("Schriftfarbe")
        End Select

        ' Start years stay only for the two Zeitraumkarte types, the ones that split observations
        ' into periods.
        Select Case MapType
            Case clsEnums.eMapType.Zeitraumkarte_Icons, clsEnums.eMapType.Zeitraumkarte_Diagramm
            Case Else
                List.Add("Startjahre")
        End Select

        ' Icon color, file name and URL stay visible only for Fundpunktkarte.
        If MapType <> clsEnums.eMapType.Fundpunktkarte Then
            List.Add("Icon_Farbe")
            List.Add("Icon_Verlauf")
            List.Add("Icon_FileName")
            List.Add("Icon_URL")
        End If

        ' All certainty-class settings stay only for Nachweissicherheit; for Fundpunktkarte, for
        ' example, this block adds fourteen names on top of the ones above.
        If MapType <> clsEnums.eMapType.Nachweissicherheit Then
            List.Add("C1_Visible")
            List.Add("C2_Visible")
            List.Add("C3_Visible")
            List.Add("NichtBewertet_Visible")
            List.Add("Falsch_Visible")
            List.Add("Bestaetigt_Visible")
            List.Add("C1_Color")
            List.Add("C2_Color")
            List.Add("C3_Color")
            List.Add("NichtBewertet_Color")
            List.Add("Falsch_Color")
            List.Add("Bestaetigt_Color")
            List.Add("Bestaetigt_DrawFilled")
            List.Add("Bestaetigt_LineWidth")
        End If

        ' Each name is added at most once because the blocks above add disjoint names.
        Return List
    End Function
    '#######################################################
    '#######################################################
    Public Function Get_Zeitraum_Index(ByVal Jahr As Integer) As Integer
        ' Index 0 is reserved for a year of 0, which the Zeitraum_0 properties label as
        ' observations without a date.
        Dim intHistorische As Integer = 0
        If Jahr = 0 Then Return intHistorische
        For i As Integer = 0 To Me.ZeitraumList.Values.Count - 1 'den Bereich bis zum nächstkleineren Jahrgang anzeigen
            ' Values equal keys and run ascending, so the first start year above Jahr decides:
            ' with 1950, 1980 and 2000 stored, 1940 gives 1 and 1960 gives 2.
            If Jahr < Me.ZeitraumList.Values(i) Then
                Return i + 1 'historische Karte
            End If
        Next
        ' A year at or after the last start year gets Count + 1: 2005 against three years gives 4,
        ' and with no years stored any non-zero year gives 1.
        Return Me.ZeitraumList.Values.Count + 1 'rezente Karte
    End Function
    '#######################################################
    '#######################################################
End Class
