' Holds the settings of one map export template and moves them between a property grid, an XML
' file and the local template data folder. LoadFromXML parses the file through
' LoadFromXMLDocument, which resets part of the state, assigns every value through the property
' setters and rebuilds the layer list. It then calls CheckData to download missing images and to
' fill in the base map's coordinate system and georeference. SaveToXML writes the same element
' tree through SaveToXMLStream, and XMLFilePath must be set before the path properties, CheckData
' or SaveToXML can find their folder. All setters share the _HasChanged flag, which HasChanged
' combines with the layers' flags, and many members rely on the clsApplication given to the
' constructor and on Option Strict Off for implicit conversions.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Xml.XPath
Imports System.Xml
Imports System.IO
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS

''' <summary>
''' Settings of one map export template: base map, drawing area, label, legend, logo and the
''' layer list. Each template is one XML file, and its image files live under TemplateDataFolder
''' in a folder named after the folder that holds the XML. Every setter flags a change only when
''' the new value really differs from the stored one.
''' </summary>
Public Class clsExportMapProperties

    ''' <summary>
    ''' Used by the Genauigkeit and Darstellung setters, the path properties, GetDrawGeometry
    ''' and CheckData; it is assigned only in the constructor.
    ''' </summary>
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Backs Darstellung and is assigned only inside its setter, so the Home rule and the accuracy
    ''' correction always apply. Fundpunktkarte is also the value LoadFromXMLDocument resets to
    ''' before reading a file. For this type the setters leave genau_bis_100_m in place, which
    ''' matches the default of _Genauigkeit below.
    ''' </summary>
    Private _MapType As clsEnums.eMapType = clsEnums.eMapType.Fundpunktkarte
    ''' <summary>
    ''' Backs Genauigkeit and, like _MapType, is written only by its setter. Every stored value has
    ''' therefore passed the Home clamp and the correction for aggregating map types.
    ''' </summary>
    Private _Genauigkeit As clsEnums.eToleranz_Fundpunktkarte = clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m
    ''' <summary>
    ''' Backs RasterType. LoadFromXMLDocument does not reset it, so a file without a numeric
    ''' Rastertyp element keeps the raster type this instance already had. A new instance starts
    ''' with TK25.
    ''' </summary>
    Private _RasterType As clsEnums.eRasterType = clsEnums.eRasterType.TK25

    ''' <summary>
    ''' Backs Beschriftung_Farbe. SaveToXMLStream writes it twice, as R, G and B attributes and as
    ''' the signed ARGB integer text, and the loader lets the attributes win when all three are
    ''' numeric.
    ''' </summary>
    Private _FontColor_Text As Color = Color.Black
    ''' <summary>
    ''' Nothing for a Point gives (0, 0).
    ''' </summary>
    Private _Position_Legend As Point = Nothing
    ''' <summary>
    ''' Backs Logo_Position; _Position_Text below backs Beschriftung_Position. The loader replaces a
    ''' position only when both coordinates are present and numeric and never resets it first, so a
    ''' new instance keeps (0, 0) until a file or the grid sets it.
    ''' </summary>
    Private _Position_Logo As Point = Nothing
    Private _Position_Text As Point = Nothing
    ''' <summary>
    ''' Backs Bundesland. Uninitialized stays until the setter or a numeric Bundesland element in a
    ''' loaded file replaces it, because the loader does not reset this value before reading.
    ''' </summary>
    Private _Bundesland As eBundeslaender = eBundeslaender.Uninitialized

    ''' <summary>
    ''' Local name of the base map image, either a full path or a name relative to
    ''' TemplateDataFolder\FolderName, as Grundkarte_Path resolves it. Together with _Grundkarte_URL
    ''' it lets CheckData download the image when neither location holds the file.
    ''' </summary>
    Private _Grundkarte_FileName As String = ""
    ''' <summary>
    ''' Download source of the base map. CheckData also builds the world file and .prj URLs from
    ''' this string by replacing the image extension, so the sidecars are fetched from the same
    ''' place as the image.
    ''' </summary>
    Private _Grundkarte_URL As String = ""
    ''' <summary>
    ''' 0 means the coordinate system is unknown; CheckData then reads it from the base map's
    ''' .prj file.
    ''' </summary>
    Private _Grundkarte_EPSG As Integer = 0
    ''' <summary>
    ''' 0 on either axis means the georeference is unknown; CheckData then fills all four base
    ''' map values.
    ''' </summary>
    Private _Grundkarte_DeltaX As Double = 0
    Private _Grundkarte_DeltaY As Double = 0
    ''' <summary>
    ''' Backs Grundkarte_UpperLeftX despite the doubled prefix; the next field backs
    ''' Grundkarte_UpperLeftY. CheckData overwrites both, together with the two resolutions, when
    ''' either resolution is 0.
    ''' </summary>
    Private _Grundkarte_Grundkarte_UpperLeftX As Double = 0
    Private _Grundkarte_Grundkarte_UpperLeftY As Double = 0

    ''' <summary>
    ''' The four drawing extent values are plain numbers that are stored, loaded and saved as given.
    ''' Nothing in this class derives them from the drawing geometry or compares them with each
    ''' other.
    ''' </summary>
    Private _DrawExtent_MinX As Double = 0
    Private _DrawExtent_MinY As Double = 0
    Private _DrawExtent_MaxX As Double = 0
    Private _DrawExtent_MaxY As Double = 0

    ''' <summary>
    ''' Written only by Set_DrawGeometry_WKT, so it holds either the text of a Polygon or
    ''' MultiPolygon or an empty string. GetDrawGeometry parses it again on each call.
    ''' </summary>
    Private _DrawGeometry_WKT As String = ""
    ''' <summary>
    ''' Type name shown in the grid next to the hidden WKT: "Polygon", "MultiPolygon" or empty. It
    ''' is always set together with _DrawGeometry_WKT, so the two never disagree.
    ''' </summary>
    Private _DrawGeometry_Text As String = ""
    ''' <summary>
    ''' 0 makes GetDrawGeometry return Nothing.
    ''' </summary>
    Private _DrawGeometry_EPSG As Integer = 0

    ''' <summary>
    ''' Preview image name and download source. CheckData downloads the image when it is missing
    ''' but, unlike the base map, fetches no world file or .prj for it.
    ''' </summary>
    Private _Vorschaukarte_FileName As String = ""
    Private _Vorschaukarte_URL As String = ""

    ''' <summary>
    ''' Logo image name and URL, resolved through Logo_Path and downloaded by CheckData when the
    ''' file is missing and both values are known.
    ''' </summary>
    Private _Logo_FileName As String = ""
    Private _Logo_URL As String = ""

    ''' <summary>
    ''' Legend image name and URL, handled like the logo by Legende_Path and CheckData.
    ''' </summary>
    Private _Legende_FileName As String = ""
    Private _Legende_URL As String = ""

    ''' <summary>
    ''' Label text, kept trimmed by the Beschriftung setter; _UseText decides whether it is shown.
    ''' The loader resets both before reading, so missing elements give an empty, hidden label.
    ''' </summary>
    Private _Text As String = ""
    Private _UseText As Boolean = False

    ''' <summary>
    ''' Visibility flags of legend and logo. The loader resets each to False and then applies the
    ''' Sichtbar element of its section when present.
    ''' </summary>
    Private _UseLegende As Boolean = False
    Private _UseLogo As Boolean = False

    ''' <summary>
    ''' Title and description are stored trimmed. The description may contain line breaks, which
    ''' SaveToXMLStream writes as "#" and the loader turns back into vbNewLine.
    ''' </summary>
    Private _Title As String = ""
    Private _Beschreibung As String = ""

    ''' <summary>
    ''' The size is in pixels, not points.
    ''' </summary>
    Private _Legende_Font As Font = New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
    ''' <summary>
    ''' Legend text colour, border width and border colour. The loader does not reset them, so they
    ''' keep their previous values when the file lacks the element.
    ''' </summary>
    Private _Legende_FontColor As Color = Color.Black
    Private _Legende_BorderWidth As Integer = 1
    Private _Legende_BorderColor As Color = Color.Black

    ''' <summary>
    ''' Label font with the same default as the legend font but a separate instance, so replacing
    ''' one leaves the other as it is.
    ''' </summary>
    Private _Beschriftung_Font As Font = New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)

    ''' <summary>
    ''' Set by every setter on a real change and cleared at the end of a load and after a successful
    ''' save. The HasChanged property also looks at the layers' own flags.
    ''' </summary>
    Private _HasChanged As Boolean = False

    ''' <summary>
    ''' Hidden from the grid and shown read-only there, although code can still assign it, as
    ''' LoadFromXMLDocument and SaveToXML do.
    ''' </summary>
    <Browsable(False)>
    <DesignOnly(False)>
    <[ReadOnly](True)>
    Public Property HasChanged As Boolean
        Get
            ' The template counts as changed when it or any of its layers is. The setter below
            ' clears only the template's own flag, so fully clearing the state also needs
            ' every layer reset, as SaveToXML does.
            If _HasChanged = True Then Return True
            ' LayerProperties is created in the constructor; if a caller replaces it with Nothing,
            ' this loop throws. The first changed layer ends the search with True.
            For Each objLayerProperty As clsExportMapLayerProperties In LayerProperties
                If objLayerProperty.HasChanged = True Then Return True
            Next
            Return False
        End Get
        Set(value As Boolean)
            _HasChanged = value
        End Set
    End Property

    ''' <summary>
    ''' The letter prefixes in the category names make the grid list the groups A to H in this
    ''' order, since the categorized view sorts category names alphabetically.
    ''' </summary>
    <Category("A: Allgemeine Eigenschaften")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Titel")>
    <Description("Titel")>
    Public Property Titel As String
        Get
            Return _Title.Trim
        End Get
        Set(value As String)
            ' value must not be Nothing because Trim is called on it. It is stored trimmed, so
            ' a change in surrounding blanks alone is not flagged.
            If _Title.Trim = value.Trim Then Exit Property
            ' Storing trimmed text means the getter's Trim changes nothing for values set here. An
            ' input made only of blanks stores an empty title and flags a change only if the title
            ' was not already empty.
            _Title = value.Trim
            _HasChanged = True
        End Set
    End Property

    <Category("A: Allgemeine Eigenschaften")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Beschreibung")>
    <Description("Beschreibung")>
    Public Property Beschreibung As String
        Get
            Return _Beschreibung.Trim
        End Get
        Set(value As String)
            ' Same rule as Titel: value must not be Nothing and is stored trimmed.
            If _Beschreibung.Trim = value.Trim Then Exit Property
            _Beschreibung = value.Trim
            _HasChanged = True
        End Set
    End Property

    <Category("A: Allgemeine Eigenschaften")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Bundesland")>
    <Description("Bundesland")>
    <TypeConverter(GetType(EnumDescConverter))>
    Public Property Bundesland As eBundeslaender
        Get
            Return _Bundesland
        End Get
        Set(value As eBundeslaender)
            If _Bundesland = value Then Exit Property
            _Bundesland = value
            _HasChanged = True
        End Set
    End Property


    <Category("B: Darstellung")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Genauigkeit")>
    <Description("Genauigkeit")>
    <TypeConverter(GetType(EnumDescConverter))>
    Public Property Genauigkeit As clsEnums.eToleranz_Fundpunktkarte
        Get
            ' Returns what the setter finally stored, which can differ from the last value
            ' assigned, for example Raster_MTB after genau_bis_100_m was assigned while an
            ' aggregating map type was selected.
            Return _Genauigkeit
        End Get
        Set(value As clsEnums.eToleranz_Fundpunktkarte)

            ' In the Home edition the three listed tolerances collapse to genau_bis_100_m.
            ' This runs before the map-type rule below. _App must be set or this line throws.
            Select Case _App.Version.AppType
                Case clsEnums.eAppType.Home
                    Select Case value
                        Case clsEnums.eToleranz_Fundpunktkarte.genau_100_bis_500_m
                            value = clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m
                        Case clsEnums.eToleranz_Fundpunktkarte.genau_500_bis_1000_m
                            value = clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m
                        Case clsEnums.eToleranz_Fundpunktkarte.Raster_16tel_Quadrant
                            value = clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m
                    End Select
            End Select

            ' Aggregating map types have no point-level accuracy, so genau_bis_100_m becomes
            ' Raster_MTB. This reads the current Darstellung, which is why the Darstellung
            ' setter runs this setter again after the map type changes.
            Select Case Darstellung
                Case clsEnums.eMapType.Zeitraumkarte_Diagramm, clsEnums.eMapType.Zeitraumkarte_Icons, clsEnums.eMapType.Anzahl_Beobachtungen, clsEnums.eMapType.Anzahl_Arten
                    If value = clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m Then value = clsEnums.eToleranz_Fundpunktkarte.Raster_MTB
            End Select
            ' The change check compares the corrected value. Example: Darstellung is Anzahl_Arten
            ' and the field holds Raster_MTB; assigning genau_bis_100_m is corrected to
            ' Raster_MTB, equals the field, and the setter exits without flagging a change.
            If _Genauigkeit = value Then Exit Property
            _Genauigkeit = value
            _HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Assigning this property can change Genauigkeit as a side effect, so code that reads both
    ''' should read Genauigkeit after setting Darstellung.
    ''' </summary>
    <Category("B: Darstellung")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Darstellung")>
    <Description("Darstellung")>
    <TypeConverter(GetType(EnumDescConverter))>
    Public Property Darstellung As clsEnums.eMapType
        Get
            Return _MapType
        End Get
        Set(value As clsEnums.eMapType)

            ' The Home edition replaces the four aggregating types with Fundpunktkarte before
            ' the change check. Setting one of them in Home therefore leaves an existing
            ' Fundpunktkarte unchanged and unflagged.
            Select Case _App.Version.AppType
                Case clsEnums.eAppType.Home
                    Select Case value
                        Case clsEnums.eMapType.Zeitraumkarte_Diagramm
                            value = clsEnums.eMapType.Fundpunktkarte
                        Case clsEnums.eMapType.Zeitraumkarte_Icons
                            value = clsEnums.eMapType.Fundpunktkarte
                        Case clsEnums.eMapType.Anzahl_Beobachtungen
                            value = clsEnums.eMapType.Fundpunktkarte
                        Case clsEnums.eMapType.Anzahl_Arten
                            value = clsEnums.eMapType.Fundpunktkarte
                    End Select
            End Select

            If _MapType = value Then Exit Property
            _MapType = value
            _HasChanged = True
            ' Only a switch to one of the four aggregating types is handled. Switching back to
            ' Fundpunktkarte leaves a Raster_MTB accuracy as it is; it does not return to
            ' genau_bis_100_m.
            Select Case value
                Case clsEnums.eMapType.Zeitraumkarte_Diagramm, clsEnums.eMapType.Zeitraumkarte_Icons, clsEnums.eMapType.Anzahl_Beobachtungen, clsEnums.eMapType.Anzahl_Arten
                    ' This goes through the Genauigkeit property rather than the field, so the
                    ' Home clamp applies and the change is flagged. It is reached only when
                    ' the map type actually changed, because of the exit above.
                    If Genauigkeit = clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m Then Genauigkeit = clsEnums.eToleranz_Fundpunktkarte.Raster_MTB
            End Select
        End Set
    End Property


    <Category("B: Darstellung")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Rastertyp")>
    <Description("Rastertyp")>
    <TypeConverter(GetType(EnumDescConverter))>
    Public Property RasterType As clsEnums.eRasterType
        Get
            Return _RasterType
        End Get
        Set(value As clsEnums.eRasterType)
            ' Plain comparison of enum values; no edition rule and no dependency on other
            ' properties applies to the raster type.
            If _RasterType = value Then Exit Property
            _RasterType = value
            _HasChanged = True
        End Set
    End Property


    <Category("C: Grundkarte")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Dateiname")>
    <Description("Dateiname")>
    Public Property Grundkarte_FileName As String
        Get
            ' Returns the stored name as set, trimmed but without checking that the file exists;
            ' Grundkarte_Path does the lookup on disk.
            Return _Grundkarte_FileName
        End Get
        Set(value As String)
            ' The comparison ignores case and surrounding blanks, so a change of upper/lower
            ' case alone is dropped and the old spelling kept, e.g. "Karte.PNG" to "karte.png"
            ' leaves "Karte.PNG". A real change is stored trimmed.
            If _Grundkarte_FileName.Trim.ToLower = value.Trim.ToLower Then Exit Property
            _Grundkarte_FileName = value.Trim
            _HasChanged = True
        End Set
    End Property

    <Category("C: Grundkarte")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("URL")>
    <Description("URL")>
    Public Property Grundkarte_URL As String
        Get
            Return _Grundkarte_URL
        End Get
        Set(value As String)
            ' Same case-insensitive rule as Grundkarte_FileName.
            If _Grundkarte_URL.Trim.ToLower = value.Trim.ToLower Then Exit Property
            _Grundkarte_URL = value.Trim
            _HasChanged = True
        End Set
    End Property

    <Category("C: Grundkarte")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("EPSG")>
    <Description("EPSG")>
    Public Property Grundkarte_EPSG As Integer
        Get
            Return _Grundkarte_EPSG
        End Get
        Set(value As Integer)
            ' 0 is accepted and marks the coordinate system as unknown, which lets the next
            ' CheckData take it from the .prj beside the base map image.
            If _Grundkarte_EPSG = value Then Exit Property
            _Grundkarte_EPSG = value
            _HasChanged = True
        End Set
    End Property


    <Category("C: Grundkarte")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Bodenauflösung X")>
    <Description("Bodenauflösung X")>
    Public Property Grundkarte_DeltaX As Double
        Get
            Return _Grundkarte_DeltaX
        End Get
        Set(value As Double)
            ' Doubles are compared exactly, so any different value, however small the difference,
            ' is stored and flagged. The same holds for the other coordinate setters.
            If _Grundkarte_DeltaX = value Then Exit Property
            _Grundkarte_DeltaX = value
            _HasChanged = True
        End Set
    End Property

    <Category("C: Grundkarte")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Bodenauflösung Y")>
    <Description("Bodenauflösung Y")>
    Public Property Grundkarte_DeltaY As Double
        Get
            Return _Grundkarte_DeltaY
        End Get
        Set(value As Double)
            If _Grundkarte_DeltaY = value Then Exit Property
            _Grundkarte_DeltaY = value
            _HasChanged = True
        End Set
    End Property

    <Category("C: Grundkarte")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Oben-Links X")>
    <Description("Oben-Links X")>
    Public Property Grundkarte_UpperLeftX As Double
        Get
            ' Getter and setter use the field with the doubled prefix, as does CheckData through
            ' this property.
            Return _Grundkarte_Grundkarte_UpperLeftX
        End Get
        Set(value As Double)
            If _Grundkarte_Grundkarte_UpperLeftX = value Then Exit Property
            _Grundkarte_Grundkarte_UpperLeftX = value
            _HasChanged = True
        End Set
    End Property

    <Category("C: Grundkarte")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Oben-Links Y")>
    <Description("Oben-Links Y")>
    Public Property Grundkarte_UpperLeftY As Double
        Get
            Return _Grundkarte_Grundkarte_UpperLeftY
        End Get
        Set(value As Double)
            If _Grundkarte_Grundkarte_UpperLeftY = value Then Exit Property
            _Grundkarte_Grundkarte_UpperLeftY = value
            _HasChanged = True
        End Set
    End Property

    <Category("D: Zeichnungsbereich")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Minimum X")>
    <Description("Minimum X")>
    Public Property DrawExtent_MinX As Double
        Get
            Return _DrawExtent_MinX
        End Get
        Set(value As Double)
            ' Each extent setter works alone, so setting a whole extent flags one change per
            ' differing value, and all four share the template's single _HasChanged flag.
            If _DrawExtent_MinX = value Then Exit Property
            _DrawExtent_MinX = value
            _HasChanged = True
        End Set
    End Property

    <Category("D: Zeichnungsbereich")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Minimum Y")>
    <Description("Minimum Y")>
    Public Property DrawExtent_MinY As Double
        Get
            Return _DrawExtent_MinY
        End Get
        Set(value As Double)
            If _DrawExtent_MinY = value Then Exit Property
            _DrawExtent_MinY = value
            _HasChanged = True
        End Set
    End Property

    <Category("D: Zeichnungsbereich")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Maximum X")>
    <Description("Maximum X")>
    Public Property DrawExtent_MaxX As Double
        Get
            Return _DrawExtent_MaxX
        End Get
        Set(value As Double)
            If _DrawExtent_MaxX = value Then Exit Property
            _DrawExtent_MaxX = value
            _HasChanged = True
        End Set
    End Property

    <Category("D: Zeichnungsbereich")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Maximum Y")>
    <Description("Maximum Y")>
    Public Property DrawExtent_MaxY As Double
        Get
            Return _DrawExtent_MaxY
        End Get
        Set(value As Double)
            If _DrawExtent_MaxY = value Then Exit Property
            _DrawExtent_MaxY = value
            _HasChanged = True
        End Set
    End Property

    <Category("D: Zeichnungsbereich")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Geometrie: EPSG")>
    <Description("EPSG-Code der Geometrie für den Zeichnungsbereich")>
    Public Property DrawGeometry_EPSG As Integer
        Get
            ' Must name the coordinate system of the stored WKT for GetDrawGeometry to reproject
            ' it; 0 makes GetDrawGeometry return Nothing. It is independent of Grundkarte_EPSG.
            Return _DrawGeometry_EPSG
        End Get
        Set(value As Integer)
            If _DrawGeometry_EPSG = value Then Exit Property
            _DrawGeometry_EPSG = value
            _HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Browsable(False) hides the raw WKT from the grid, where DrawGeometry_Text shows only its
    ''' type. Both change only through Set_DrawGeometry_WKT, never through a setter here.
    ''' </summary>
    <Category("D: Zeichnungsbereich")>
    <Browsable(False)>
    <[ReadOnly](True)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Geometrie: WKT")>
    <Description("Well-Known-Text für die Geometrie des Zeichnungsbereiches")>
    Public ReadOnly Property DrawGeometry_WKT As String
        Get
            Return _DrawGeometry_WKT
        End Get
    End Property

    <Category("D: Zeichnungsbereich")>
    <Browsable(True)>
    <[ReadOnly](True)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Geometrie")>
    <Description("Geometrie des Zeichnungsbereiches")>
    Public ReadOnly Property DrawGeometry_Text As String
        Get
            Return _DrawGeometry_Text
        End Get
    End Property


    <Category("E: Vorschaukarte")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Dateiname")>
    <Description("Dateiname")>
    Public Property Vorschaukarte_FileName As String
        Get
            Return _Vorschaukarte_FileName
        End Get
        Set(value As String)
            ' Same case-insensitive rule as Grundkarte_FileName.
            If _Vorschaukarte_FileName.Trim.ToLower = value.Trim.ToLower Then Exit Property
            _Vorschaukarte_FileName = value.Trim
            _HasChanged = True
        End Set
    End Property

    <Category("E: Vorschaukarte")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("URL")>
    <Description("URL")>
    Public Property Vorschaukarte_URL As String
        Get
            Return _Vorschaukarte_URL
        End Get
        Set(value As String)
            ' Same case-insensitive rule as Grundkarte_FileName.
            If _Vorschaukarte_URL.Trim.ToLower = value.Trim.ToLower Then Exit Property
            _Vorschaukarte_URL = value.Trim
            _HasChanged = True
        End Set
    End Property

    <Category("F: Beschriftung")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Sichtbar")>
    <Description("Sichtbar")>
    <TypeConverter(GetType(BooleanDescConverter))>
    Public Property UseText As Boolean
        Get
            Return _UseText
        End Get
        Set(value As Boolean)
            If _UseText = value Then Exit Property
            _UseText = value
            _HasChanged = True
        End Set
    End Property

    <Category("F: Beschriftung")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Position")>
    <Description("Position")>
    Public Property Beschriftung_Position As Point
        Get
            Return _Position_Text
        End Get
        Set(value As Point)
            ' X and Y are compared separately, which gives the same result as Point equality. (0,
            ' 0) is the start value from the field initializer, so assigning (0, 0) to a new
            ' instance is not a change.
            If _Position_Text.X = value.X AndAlso _Position_Text.Y = value.Y Then Exit Property
            _Position_Text = value
            _HasChanged = True
        End Set
    End Property

    <Category("F: Beschriftung")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Text")>
    <Description("Text")>
    Public Property Beschriftung As String
        Get
            ' The getter trims the stored text again. It never returns Nothing, because the field
            ' starts as an empty string and the setter stores trimmed text.
            Return _Text.Trim
        End Get
        Set(value As String)
            ' Same rule as Titel: value must not be Nothing and is stored trimmed.
            If _Text.Trim = value.Trim Then Exit Property
            _Text = value.Trim
            _HasChanged = True
        End Set
    End Property

    <Category("F: Beschriftung")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Farbe")>
    <Description("Farbe")>
    Public Property Beschriftung_Farbe As Color
        Get
            Return _FontColor_Text
        End Get
        Set(value As Color)
            ' Compared by ARGB value, so a named colour and an unnamed one with the same
            ' channels (Color.Red and FromArgb(255, 0, 0)) count as equal, and the old
            ' instance is kept.
            If _FontColor_Text.ToArgb = value.ToArgb Then Exit Property
            ' The incoming Color is stored as it is, so on a real change a named colour such as
            ' Color.Red keeps its name.
            _FontColor_Text = value
            _HasChanged = True
        End Set
    End Property

    <Category("F: Beschriftung")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Schriftart")>
    <Description("Schriftart")>
    Public Property Beschriftung_Schriftart As Font
        Get
            Return _Beschriftung_Font
        End Get
        Set(value As Font)
            ' Fonts are compared by their ToString text, so a new instance with the same
            ' description is not stored. value must not be Nothing.
            If _Beschriftung_Font.ToString = value.ToString Then Exit Property
            ' The Font object itself is stored, not a copy, so the template and the caller then
            ' share the same instance.
            _Beschriftung_Font = value
            _HasChanged = True
        End Set
    End Property

    <Category("G: Legende")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Sichtbar")>
    <Description("Sichtbar")>
    <TypeConverter(GetType(BooleanDescConverter))>
    Public Property UseLegende As Boolean
        Get
            Return _UseLegende
        End Get
        Set(value As Boolean)
            If _UseLegende = value Then Exit Property
            _UseLegende = value
            _HasChanged = True
        End Set
    End Property

    <Category("G: Legende")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Position")>
    <Description("Position")>
    Public Property Legende_Position As Point
        Get
            Return _Position_Legend
        End Get
        Set(value As Point)
            If _Position_Legend.X = value.X AndAlso _Position_Legend.Y = value.Y Then Exit Property
            _Position_Legend = value
            _HasChanged = True
        End Set
    End Property

    <Category("G: Legende")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("URL")>
    <Description("URL")>
    Public Property Legende_URL As String
        Get
            Return _Legende_URL
        End Get
        Set(value As String)
            ' Same case-insensitive rule as Grundkarte_FileName.
            If _Legende_URL.Trim.ToLower = value.Trim.ToLower Then Exit Property
            _Legende_URL = value.Trim
            _HasChanged = True
        End Set
    End Property

    <Category("G: Legende")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Dateiname")>
    <Description("Dateiname")>
    Public Property Legende_FileName As String
        Get
            Return _Legende_FileName
        End Get
        Set(value As String)
            ' Same case-insensitive rule as Grundkarte_FileName.
            If _Legende_FileName.Trim.ToLower = value.Trim.ToLower Then Exit Property
            _Legende_FileName = value.Trim
            _HasChanged = True
        End Set
    End Property

    <Category("G: Legende")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Schriftart")>
    <Description("Schriftart")>
    Public Property Legende_Schriftart As Font
        Get
            Return _Legende_Font
        End Get
        Set(value As Font)
            ' Compared by ToString text, as in Beschriftung_Schriftart.
            If _Legende_Font.ToString = value.ToString Then Exit Property
            _Legende_Font = value
            _HasChanged = True
        End Set
    End Property

    <Category("G: Legende")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Schriftfarbe")>
    <Description("Schriftfarbe")>
    Public Property Legende_Schriftfarbe As Color
        Get
            Return _Legende_FontColor
        End Get
        Set(value As Color)
            ' Compared by ARGB value, as in Beschriftung_Farbe.
            If _Legende_FontColor.ToArgb = value.ToArgb Then Exit Property
            _Legende_FontColor = value
            _HasChanged = True
        End Set
    End Property

    <Category("G: Legende")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Rahmenfarbe")>
    <Description("Rahmenfarbe")>
    Public Property Legende_Rahmenfarbe As Color
        Get
            Return _Legende_BorderColor
        End Get
        Set(value As Color)
            ' Compared by ARGB value, as in Beschriftung_Farbe.
            If _Legende_BorderColor.ToArgb = value.ToArgb Then Exit Property
            _Legende_BorderColor = value
            _HasChanged = True
        End Set
    End Property

    <Category("G: Legende")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Rahmenstärke")>
    <Description("Rahmenstärke")>
    Public Property Legende_Rahmenbreite As Integer
        Get
            Return _Legende_BorderWidth
        End Get
        Set(value As Integer)
            ' Any integer is stored. The value is written to and read from the Rahmenbreite
            ' element as plain integer text.
            If _Legende_BorderWidth = value Then Exit Property
            _Legende_BorderWidth = value
            _HasChanged = True
        End Set
    End Property

    <Category("H: Logo")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Dateiname")>
    <Description("Dateiname")>
    Public Property Logo_FileName As String
        Get
            Return _Logo_FileName
        End Get
        Set(value As String)
            ' Same case-insensitive rule as Grundkarte_FileName.
            If _Logo_FileName.Trim.ToLower = value.Trim.ToLower Then Exit Property
            _Logo_FileName = value.Trim
            _HasChanged = True
        End Set
    End Property

    <Category("H: Logo")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Sichtbar")>
    <Description("Sichtbar")>
    <TypeConverter(GetType(BooleanDescConverter))>
    Public Property UseLogo As Boolean
        Get
            Return _UseLogo
        End Get
        Set(value As Boolean)
            If _UseLogo = value Then Exit Property
            _UseLogo = value
            _HasChanged = True
        End Set
    End Property

    <Category("H: Logo")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("URL")>
    <Description("URL")>
    Public Property Logo_URL As String
        Get
            Return _Logo_URL
        End Get
        Set(value As String)
            ' Same case-insensitive rule as Grundkarte_FileName.
            If _Logo_URL.Trim.ToLower = value.Trim.ToLower Then Exit Property
            _Logo_URL = value.Trim
            _HasChanged = True
        End Set
    End Property

    <Category("H: Logo")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Position")>
    <Description("Position")>
    Public Property Logo_Position As Point
        Get
            Return _Position_Logo
        End Get
        Set(value As Point)
            If _Position_Logo.X = value.X AndAlso _Position_Logo.Y = value.Y Then Exit Property
            _Position_Logo = value
            _HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the grid and also listed in HiddenAttributesList. Each read checks the file
    ''' system again, so the result can change between reads as files appear, for example after
    ''' CheckData downloads them.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Grundkarte_Path As String
        Get
            ' The stored name is tried as given first, absolute or relative to the working
            ' directory. Otherwise it is looked up in TemplateDataFolder\FolderName. Returns
            ' "" when neither exists, which CheckData treats as the signal to download; an
            ' empty file name always gives "".
            If File.Exists(Grundkarte_FileName) Then
                Return Grundkarte_FileName
            Else
                Dim strFile As String = _App.System.TemplateDataFolder
                If Not strFile.Trim.EndsWith("\") Then
                    strFile = strFile.Trim & "\"
                End If
                strFile = strFile & FolderName & "\" & Grundkarte_FileName
                If File.Exists(strFile) Then
                    Return strFile
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Vorschaukarte_Path As String
        Get
            ' Same lookup as Grundkarte_Path.
            If File.Exists(Vorschaukarte_FileName) Then
                Return Vorschaukarte_FileName
            Else
                Dim strFile As String = _App.System.TemplateDataFolder
                If Not strFile.Trim.EndsWith("\") Then
                    strFile = strFile.Trim & "\"
                End If
                strFile = strFile & FolderName & "\" & Vorschaukarte_FileName
                If File.Exists(strFile) Then
                    Return strFile
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Logo_Path As String
        Get
            ' Same lookup as Grundkarte_Path.
            If File.Exists(Logo_FileName) Then
                Return Logo_FileName
            Else
                Dim strFile As String = _App.System.TemplateDataFolder
                If Not strFile.Trim.EndsWith("\") Then
                    strFile = strFile.Trim & "\"
                End If
                strFile = strFile & FolderName & "\" & Logo_FileName
                If File.Exists(strFile) Then
                    Return strFile
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Legende_Path As String
        Get
            ' Same lookup as Grundkarte_Path.
            If File.Exists(Legende_FileName) Then
                Return Legende_FileName
            Else
                Dim strFile As String = _App.System.TemplateDataFolder
                If Not strFile.Trim.EndsWith("\") Then
                    strFile = strFile.Trim & "\"
                End If
                strFile = strFile & FolderName & "\" & Legende_FileName
                If File.Exists(strFile) Then
                    Return strFile
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property FolderName As String
        Get
            ' The data folder is named after the folder that holds the XML file, e.g.
            ' "C:\Templates\MapA\export.xml" gives "MapA".
            Return Path.GetFileName(Path.GetDirectoryName(XMLFilePath))
        End Get
    End Property

    ''' <summary>
    ''' Empty after construction. LoadFromXML sets it after a successful parse, and SaveToXML sets
    ''' it when given a new name. FolderName, and through it every path property and CheckData,
    ''' derives the data folder from it.
    ''' </summary>
    <Browsable(False)>
    Public Property XMLFilePath As String

    ''' <summary>
    ''' Holds the layers in file order. LoadFromXMLDocument clears and refills the list,
    ''' SaveToXMLStream numbers its entries from 1, and HasChanged and CheckData walk through it.
    ''' </summary>
    <Browsable(False)>
    Public Property LayerProperties As List(Of clsExportMapLayerProperties)

    ''' <summary>
    ''' Application must not be Nothing, since several setters and all path properties
    ''' dereference _App.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        ' The list is created here so HasChanged, CheckData and SaveToXMLStream can iterate it
        ' before any file is loaded. The constructor itself reads no file.
        XMLFilePath = ""
        LayerProperties = New List(Of clsExportMapLayerProperties)

        _App = Application
    End Sub

    ''' <summary>
    ''' EPSG is the coordinate system the caller wants the geometry in, while the stored WKT is in
    ''' DrawGeometry_EPSG.
    ''' </summary>
    Public Function GetDrawGeometry(EPSG As Integer) As NetTopologySuite.Geometries.Geometry
        ' Returns Nothing when no drawing geometry is stored, when either EPSG code is 0, or
        ' when the WKT does not parse. The WKT is parsed anew on each call, so reprojecting
        ' the result never alters the stored text.
        If DrawGeometry_WKT.Trim = "" Then Return Nothing
        If DrawGeometry_EPSG = 0 Then Return Nothing
        If EPSG = 0 Then Return Nothing
        ' Parsed with the application's GIS helper on each call, so every call yields a new
        ' geometry object that the caller may change.
        Dim oGesamtFlaecheMin As NetTopologySuite.Geometries.Geometry = _App.NetObjects.GISFunctions.WKTToGeometry(DrawGeometry_WKT.Trim)

        If oGesamtFlaecheMin Is Nothing Then Return Nothing
        ' Reprojection is skipped when IsEqualData reports the two codes as equivalent.
        ' ProjectGeometry's return value is not used; the object passed in is returned.
        If Not _App.NetObjects.CoordSystems.IsEqualData(DrawGeometry_EPSG, EPSG) Then
            _App.NetObjects.Projection.ProjectGeometry(oGesamtFlaecheMin, DrawGeometry_EPSG, EPSG)
        End If
        Return oGesamtFlaecheMin
    End Function

    ''' <summary>
    ''' These are property names as plain strings. Renaming one of the properties requires
    ''' updating this list, or the entry no longer matches.
    ''' </summary>
    Public Function HiddenAttributesList() As List(Of String)
        ' Builds a new list on each call, so callers may change it freely. All seven names belong
        ' to members that are also marked Browsable(False).
        Dim objList As New List(Of String)
        objList.Add("FolderName")
        objList.Add("XMLFilePath")
        objList.Add("LayerProperties")
        objList.Add("Legende_Path")
        objList.Add("Logo_Path")
        objList.Add("Vorschaukarte_Path")
        objList.Add("Grundkarte_Path")
        Return objList
    End Function

    Public Sub LoadFromXML(FileName As String)
        ' A missing file is ignored without changing anything. Malformed XML throws from
        ' XPathDocument.
        If File.Exists(FileName) = False Then Exit Sub

        ' XPathDocument loads the whole file into a read-only in-memory tree, which
        ' LoadFromXMLDocument then queries by path.
        Dim xmlDoc As New XPathDocument(FileName)
        ' False means the document has no ExportMap element. Nothing was changed in that case, and
        ' CheckData does not run.
        Dim blnOK As Boolean = LoadFromXMLDocument(xmlDoc)
        If blnOK = False Then Exit Sub
        ' XMLFilePath is set only after a successful parse. It must be set before CheckData,
        ' which needs it through FolderName to find and download the data files.
        XMLFilePath = FileName

        ' CheckData can fill Grundkarte_EPSG and the georeference through their setters. A
        ' template loaded with those values missing therefore reports HasChanged = True.
        CheckData()
    End Sub

    ''' <summary>
    ''' Sets the drawing geometry from WKT without touching DrawGeometry_EPSG, which callers set
    ''' separately; the loader reads the two from separate elements.
    ''' </summary>
    Public Sub Set_DrawGeometry_WKT(WKT As String)
        ' Empty input clears both values; Nothing as input throws on Trim. No branch of this
        ' method sets _HasChanged.
        If WKT.Trim = "" Then
            ' Both fields are cleared together, so DrawGeometry_Text never names a type without
            ' WKT behind it.
            _DrawGeometry_WKT = ""
            _DrawGeometry_Text = ""
            Exit Sub
        End If

        ' The text is parsed as given, not trimmed; the loader passes it already trimmed.
        Dim oGesamtFlaecheMin As NetTopologySuite.Geometries.Geometry = _App.NetObjects.GISFunctions.WKTToGeometry(WKT)
        ' Unparseable WKT leaves the previous geometry as it was, while a parsed non-polygon
        ' clears it.
        If oGesamtFlaecheMin Is Nothing Then Exit Sub

        ' Only Polygon and MultiPolygon are kept as the drawing area. _DrawGeometry_Text only
        ' names the type for the read-only grid entry.
        Select Case oGesamtFlaecheMin.OgcGeometryType
            Case NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                ' The input text itself is stored, not a re-serialization of the parsed geometry,
                ' so SaveToXMLStream writes back exactly what was set.
                _DrawGeometry_WKT = WKT
                _DrawGeometry_Text = "MultiPolygon"
            Case NetTopologySuite.Geometries.OgcGeometryType.Polygon
                _DrawGeometry_WKT = WKT
                _DrawGeometry_Text = "Polygon"
            Case Else
                ' A parsed Point or LineString, for example, clears both fields rather than
                ' keeping the earlier geometry.
                _DrawGeometry_WKT = ""
                _DrawGeometry_Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Returns True once the ExportMap element is found and all values and layers are read. A
    ''' non-numeric Sichtbar text or an out-of-range colour channel throws instead of returning
    ''' False.
    ''' </summary>
    Private Function LoadFromXMLDocument(oDoc As XPathDocument) As Boolean
        ' Layer counter for the Layer_i loop below. It starts at 0 and is incremented before each
        ' lookup, so the first element tried is Layer_1.
        Dim i As Integer = 0

        Dim xmlIterator As XPathNavigator = oDoc.CreateNavigator()
        ' "//ExportMap" finds the element at any depth, while every read below uses paths from the
        ' document root. Values are therefore found only when ExportMap is the document element,
        ' as SaveToXMLStream writes it.
        Dim xmlNav As XPathNodeIterator = xmlIterator.Select("//ExportMap")
        ' A document without an ExportMap element is rejected before anything is reset. The
        ' instance keeps its current settings, and LoadFromXML leaves XMLFilePath unchanged.
        If xmlNav.Count = 0 Then Return False

        ' Scratch strings reused for every element: strValue holds the element text, and the other
        ' three hold the R, G and B attributes of colour elements.
        Dim strValue As String
        Dim strRot As String
        Dim strGrün As String
        Dim strBlau As String

        ' Only the values reset in this method fall back to defaults when their element is
        ' missing. The base map EPSG and georeference, drawing extent, fonts, colours and
        ' positions keep whatever this instance held before.
        Titel = ""
        Beschreibung = ""

        ' Darstellung still holds its previous value here. When that value is an aggregating
        ' type, this reset ends as Raster_MTB. It is replaced only if the file has a
        ' Genauigkeit element.
        Genauigkeit = clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m
        ' Resetting to Fundpunktkarte means loading an aggregating type below is always a
        ' change. The Darstellung setter therefore applies its accuracy correction to the
        ' value just read.
        Darstellung = clsEnums.eMapType.Fundpunktkarte

        ' No MoveNext is called, so Current is still the document root, which is why every
        ' path starts with "ExportMap/".
        If xmlNav.Current.SelectSingleNode("ExportMap/Titel") IsNot Nothing Then Titel = xmlNav.Current.SelectSingleNode("ExportMap/Titel").Value.Trim
        ' Line breaks are stored as "#" (see SaveToXMLStream), so every "#" in this element
        ' turns back into vbNewLine.
        If xmlNav.Current.SelectSingleNode("ExportMap/Beschreibung") IsNot Nothing Then Beschreibung = xmlNav.Current.SelectSingleNode("ExportMap/Beschreibung").Value.Trim.Replace("#", vbNewLine)
        ' Genauigkeit is read before Darstellung, so the correction for aggregating types
        ' happens inside the Darstellung setter, not here. Assigning CInt to the enum property
        ' relies on Option Strict Off.
        If xmlNav.Current.SelectSingleNode("ExportMap/Genauigkeit") IsNot Nothing Then
            ' Numeric elements are read through InnerXml. For plain digits this equals Value,
            ' since such text holds no escaped characters.
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Genauigkeit").InnerXml.Trim
            ' Non-numeric text is skipped, so the reset value set above stays. The setter applies
            ' the Home clamp to the value read.
            If IsNumber(strValue) Then
                Genauigkeit = CInt(strValue)
            End If
        End If
        If xmlNav.Current.SelectSingleNode("ExportMap/Darstellung") IsNot Nothing Then
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Darstellung").InnerXml.Trim
            If IsNumber(strValue) Then
                ' Example: a file with genau_bis_100_m and Zeitraumkarte_Icons. The Genauigkeit
                ' setter keeps genau_bis_100_m while Darstellung is still Fundpunktkarte. This
                ' assignment then changes the type, and the Darstellung setter turns the accuracy
                ' into Raster_MTB. In the Home edition the type becomes Fundpunktkarte and the
                ' accuracy stays as read.
                Darstellung = CInt(strValue)
            End If
        End If
        If xmlNav.Current.SelectSingleNode("ExportMap/Rastertyp") IsNot Nothing Then
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Rastertyp").InnerXml.Trim
            If IsNumber(strValue) Then
                ' RasterType and Bundesland are not reset before this, so a missing or non-numeric
                ' element keeps the previous value.
                RasterType = CInt(strValue)
            End If
        End If
        If xmlNav.Current.SelectSingleNode("ExportMap/Bundesland") IsNot Nothing Then
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Bundesland").InnerXml.Trim
            If IsNumber(strValue) Then
                Bundesland = CInt(strValue)
            End If
        End If

        ' The base map and preview file names and URLs are reset, so a missing element gives an
        ' empty value rather than the file of the template loaded before.
        Grundkarte_FileName = ""
        Grundkarte_URL = ""
        Vorschaukarte_FileName = ""
        Vorschaukarte_URL = ""

        ' File names and URLs are read through Value, which returns unescaped text, so unlike the
        ' layer texts read through InnerXml they need no HtmlDecode.
        If xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/Dateiname") IsNot Nothing Then Grundkarte_FileName = xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/Dateiname").Value.Trim
        If xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/URL") IsNot Nothing Then Grundkarte_URL = xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/URL").Value.Trim
        If xmlNav.Current.SelectSingleNode("ExportMap/Vorschaukarte/Dateiname") IsNot Nothing Then Vorschaukarte_FileName = xmlNav.Current.SelectSingleNode("ExportMap/Vorschaukarte/Dateiname").Value.Trim
        If xmlNav.Current.SelectSingleNode("ExportMap/Vorschaukarte/URL") IsNot Nothing Then Vorschaukarte_URL = xmlNav.Current.SelectSingleNode("ExportMap/Vorschaukarte/URL").Value.Trim
        If xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/EPSG") IsNot Nothing Then
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/EPSG").InnerXml.Trim
            If IsNumber(strValue) Then
                ' Grundkarte_EPSG is not reset first. A template without an EPSG element keeps the
                ' previous code, and only a 0 lets CheckData take it from the .prj file.
                Grundkarte_EPSG = CInt(strValue)
            End If
        End If

        If xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/ObenLinks_X") IsNot Nothing Then
            ' The file stores a dot as decimal separator, matching SaveToXMLStream. The dot is
            ' swapped for a comma before IsNumber and CDbl_DE, e.g. "3456789.25" is parsed as
            ' "3456789,25".
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/ObenLinks_X").InnerXml.Trim.Replace(".", ",")
            If IsNumber(strValue) Then
                Grundkarte_UpperLeftX = CDbl_DE(strValue)
            End If
        End If

        If xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/ObenLinks_Y") IsNot Nothing Then
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/ObenLinks_Y").InnerXml.Trim.Replace(".", ",")
            If IsNumber(strValue) Then
                Grundkarte_UpperLeftY = CDbl_DE(strValue)
            End If
        End If

        If xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/Bodenaufloesung_X") IsNot Nothing Then
            ' A ground resolution that ends up 0 here, whether read as 0 or left at 0, makes
            ' CheckData replace all four georeference values from the image.
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/Bodenaufloesung_X").InnerXml.Trim.Replace(".", ",")
            If IsNumber(strValue) Then
                Grundkarte_DeltaX = CDbl_DE(strValue)
            End If
        End If

        If xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/Bodenaufloesung_Y") IsNot Nothing Then
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Grundkarte/Bodenaufloesung_Y").InnerXml.Trim.Replace(".", ",")
            If IsNumber(strValue) Then
                Grundkarte_DeltaY = CDbl_DE(strValue)
            End If
        End If

        ' The extent values are not reset before reading, so missing elements keep what the
        ' instance held.
        If xmlNav.Current.SelectSingleNode("ExportMap/Zeichnungsbereich/Minimum_X") IsNot Nothing Then
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Zeichnungsbereich/Minimum_X").InnerXml.Trim.Replace(".", ",")
            If IsNumber(strValue) Then
                DrawExtent_MinX = CDbl_DE(strValue)
            End If
        End If

        If xmlNav.Current.SelectSingleNode("ExportMap/Zeichnungsbereich/Minimum_Y") IsNot Nothing Then
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Zeichnungsbereich/Minimum_Y").InnerXml.Trim.Replace(".", ",")
            If IsNumber(strValue) Then
                DrawExtent_MinY = CDbl_DE(strValue)
            End If
        End If

        If xmlNav.Current.SelectSingleNode("ExportMap/Zeichnungsbereich/Maximum_X") IsNot Nothing Then
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Zeichnungsbereich/Maximum_X").InnerXml.Trim.Replace(".", ",")
            If IsNumber(strValue) Then
                DrawExtent_MaxX = CDbl_DE(strValue)
            End If
        End If

        If xmlNav.Current.SelectSingleNode("ExportMap/Zeichnungsbereich/Maximum_Y") IsNot Nothing Then
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Zeichnungsbereich/Maximum_Y").InnerXml.Trim.Replace(".", ",")
            If IsNumber(strValue) Then
                DrawExtent_MaxY = CDbl_DE(strValue)
            End If
        End If

        ' Only Polygon and MultiPolygon WKT is kept (see Set_DrawGeometry_WKT). Any other
        ' geometry type clears the drawing geometry.
        If xmlNav.Current.SelectSingleNode("ExportMap/Zeichnungsbereich/Geometry_WKT") IsNot Nothing Then
            ' Without this element the previous drawing geometry stays, since no reset happens
            ' beforehand.
            Set_DrawGeometry_WKT(xmlNav.Current.SelectSingleNode("ExportMap/Zeichnungsbereich/Geometry_WKT").InnerXml.Trim)
        End If

        If xmlNav.Current.SelectSingleNode("ExportMap/Zeichnungsbereich/Geometry_EPSG") IsNot Nothing Then
            ' The dot replacement matches the other numeric elements. An integer code contains no
            ' dot and passes unchanged.
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Zeichnungsbereich/Geometry_EPSG").InnerXml.Trim.Replace(".", ",")
            If IsNumber(strValue) Then
                DrawGeometry_EPSG = CInt(strValue)
            End If
        End If

        ' Label text and visibility are reset, but font, colour and position are not and keep
        ' their previous values when their elements are missing.
        Beschriftung = ""
        UseText = False
        If xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Text") IsNot Nothing Then Beschriftung = xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Text").Value.Trim
        ' The font text is in the form that GetStringFromFont writes in SaveToXMLStream.
        If xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Schriftart") IsNot Nothing Then Beschriftung_Schriftart = GetFontFromString(xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Schriftart").InnerXml.Trim)
        If xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Farbe") IsNot Nothing Then
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Farbe").InnerXml.Trim
            If IsNumber(strValue) Then
                ' A colour has two encodings: the element text is the signed ARGB integer, and
                ' the R/G/B attributes are the channels. The attributes win when all three are
                ' numeric. The three-argument FromArgb sets alpha to 255, so that form always
                ' gives an opaque colour, e.g. R="0" G="128" B="0" yields ARGB -16744448.
                Beschriftung_Farbe = Color.FromArgb(CInt(strValue))
            End If
            ' XPathNavigator.GetAttribute returns an empty string for a missing attribute. The
            ' root navigator's NamespaceURI is empty, so the lookup is for attributes without a
            ' namespace.
            If xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Farbe").HasAttributes = True Then
                strRot = xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Farbe").GetAttribute("R", xmlIterator.NamespaceURI)
                strGrün = xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Farbe").GetAttribute("G", xmlIterator.NamespaceURI)
                strBlau = xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Farbe").GetAttribute("B", xmlIterator.NamespaceURI)
                ' FromArgb with three channels throws when any of them is outside 0 to 255, which
                ' aborts the load.
                If IsNumber(strRot) And IsNumber(strGrün) And IsNumber(strBlau) Then
                    Beschriftung_Farbe = Color.FromArgb(CInt(strRot), CInt(strGrün), CInt(strBlau))
                End If
            End If
        End If

        ' The position is applied only when both X and Y exist and are numeric; otherwise the
        ' previous position stays. The strings become Integer through Option Strict Off.
        If xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Position_X") IsNot Nothing And xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Position_Y") IsNot Nothing Then
            If IsNumber(xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Position_X").InnerXml.Trim) And IsNumber(xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Position_Y").InnerXml.Trim) Then
                Beschriftung_Position = New Point(xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Position_X").InnerXml.Trim, xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Position_Y").InnerXml.Trim)
            End If
        End If
        ' CBool accepts the "True"/"False" text that the saver writes. Other non-numeric text
        ' throws InvalidCastException and aborts the load partway through.
        If xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Sichtbar") IsNot Nothing Then UseText = CBool(xmlNav.Current.SelectSingleNode("ExportMap/Beschriftung/Sichtbar").InnerXml.Trim)

        ' Legend file name, URL and visibility are reset. Position, font, colours and border width
        ' keep their previous values when their elements are missing.
        Legende_FileName = ""
        Legende_URL = ""
        UseLegende = False
        If xmlNav.Current.SelectSingleNode("ExportMap/Legende/Dateiname") IsNot Nothing Then Legende_FileName = xmlNav.Current.SelectSingleNode("ExportMap/Legende/Dateiname").Value.Trim
        If xmlNav.Current.SelectSingleNode("ExportMap/Legende/URL") IsNot Nothing Then Legende_URL = xmlNav.Current.SelectSingleNode("ExportMap/Legende/URL").Value.Trim
        ' Same both-coordinates rule as for the label position.
        If xmlNav.Current.SelectSingleNode("ExportMap/Legende/Position_X") IsNot Nothing And xmlNav.Current.SelectSingleNode("ExportMap/Legende/Position_Y") IsNot Nothing Then
            If IsNumber(xmlNav.Current.SelectSingleNode("ExportMap/Legende/Position_X").InnerXml.Trim) And IsNumber(xmlNav.Current.SelectSingleNode("ExportMap/Legende/Position_Y").InnerXml.Trim) Then
                Legende_Position = New Point(xmlNav.Current.SelectSingleNode("ExportMap/Legende/Position_X").InnerXml.Trim, xmlNav.Current.SelectSingleNode("ExportMap/Legende/Position_Y").InnerXml.Trim)
            End If
        End If
        ' Same CBool rule as the label's Sichtbar element.
        If xmlNav.Current.SelectSingleNode("ExportMap/Legende/Sichtbar") IsNot Nothing Then UseLegende = CBool(xmlNav.Current.SelectSingleNode("ExportMap/Legende/Sichtbar").InnerXml.Trim)
        If xmlNav.Current.SelectSingleNode("ExportMap/Legende/Schriftart") IsNot Nothing Then Legende_Schriftart = GetFontFromString(xmlNav.Current.SelectSingleNode("ExportMap/Legende/Schriftart").InnerXml.Trim)
        If xmlNav.Current.SelectSingleNode("ExportMap/Legende/Schriftfarbe") IsNot Nothing Then
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Legende/Schriftfarbe").InnerXml.Trim
            If IsNumber(strValue) Then
                Legende_Schriftfarbe = Color.FromArgb(CInt(strValue))
            End If
            ' Same two colour encodings as the label colour, with the attributes winning.
            If xmlNav.Current.SelectSingleNode("ExportMap/Legende/Schriftfarbe").HasAttributes = True Then
                strRot = xmlNav.Current.SelectSingleNode("ExportMap/Legende/Schriftfarbe").GetAttribute("R", xmlIterator.NamespaceURI)
                strGrün = xmlNav.Current.SelectSingleNode("ExportMap/Legende/Schriftfarbe").GetAttribute("G", xmlIterator.NamespaceURI)
                strBlau = xmlNav.Current.SelectSingleNode("ExportMap/Legende/Schriftfarbe").GetAttribute("B", xmlIterator.NamespaceURI)
                If IsNumber(strRot) And IsNumber(strGrün) And IsNumber(strBlau) Then
                    Legende_Schriftfarbe = Color.FromArgb(CInt(strRot), CInt(strGrün), CInt(strBlau))
                End If
            End If
        End If
        If xmlNav.Current.SelectSingleNode("ExportMap/Legende/Rahmenfarbe") IsNot Nothing Then
            strValue = xmlNav.Current.SelectSingleNode("ExportMap/Legende/Rahmenfarbe").InnerXml.Trim
            If IsNumber(strValue) Then
                Legende_Rahmenfarbe = Color.FromArgb(CInt(strValue))
            End If
            If xmlNav.Current.SelectSingleNode("ExportMap/Legende/Rahmenfarbe").HasAttributes = True Then
                strRot = xmlNav.Current.SelectSingleNode("ExportMap/Legende/Rahmenfarbe").GetAttribute("R", xmlIterator.NamespaceURI)
                strGrün = xmlNav.Current.SelectSingleNode("ExportMap/Legende/Rahmenfarbe").GetAttribute("G", xmlIterator.NamespaceURI)
                strBlau = xmlNav.Current.SelectSingleNode("ExportMap/Legende/Rahmenfarbe").GetAttribute("B", xmlIterator.NamespaceURI)
                If IsNumber(strRot) And IsNumber(strGrün) And IsNumber(strBlau) Then
                    Legende_Rahmenfarbe = Color.FromArgb(CInt(strRot), CInt(strGrün), CInt(strBlau))
                End If
            End If
        End If

        ' The border width is applied only when numeric; a missing or non-numeric element keeps
        ' the previous width.
        If xmlNav.Current.SelectSingleNode("ExportMap/Legende/Rahmenbreite") IsNot Nothing Then
            If IsNumber(xmlNav.Current.SelectSingleNode("ExportMap/Legende/Rahmenbreite").InnerXml.Trim) Then
                ' The trimmed string is converted to Integer implicitly under Option Strict
                ' Off.
                Legende_Rahmenbreite = xmlNav.Current.SelectSingleNode("ExportMap/Legende/Rahmenbreite").InnerXml.Trim
            End If
        End If

        ' Logo file name, URL and visibility are reset, while the logo position keeps its previous
        ' value when missing.
        Logo_FileName = ""
        Logo_URL = ""
        UseLogo = False
        If xmlNav.Current.SelectSingleNode("ExportMap/Logo/Dateiname") IsNot Nothing Then Logo_FileName = xmlNav.Current.SelectSingleNode("ExportMap/Logo/Dateiname").Value.Trim
        If xmlNav.Current.SelectSingleNode("ExportMap/Logo/URL") IsNot Nothing Then Logo_URL = xmlNav.Current.SelectSingleNode("ExportMap/Logo/URL").Value.Trim
        If xmlNav.Current.SelectSingleNode("ExportMap/Logo/Position_X") IsNot Nothing And xmlNav.Current.SelectSingleNode("ExportMap/Logo/Position_Y") IsNot Nothing Then
            If IsNumber(xmlNav.Current.SelectSingleNode("ExportMap/Logo/Position_X").InnerXml.Trim) And IsNumber(xmlNav.Current.SelectSingleNode("ExportMap/Logo/Position_Y").InnerXml.Trim) Then
                Logo_Position = New Point(xmlNav.Current.SelectSingleNode("ExportMap/Logo/Position_X").InnerXml.Trim, xmlNav.Current.SelectSingleNode("ExportMap/Logo/Position_Y").InnerXml.Trim)
            End If
        End If
        If xmlNav.Current.SelectSingleNode("ExportMap/Logo/Sichtbar") IsNot Nothing Then UseLogo = CBool(xmlNav.Current.SelectSingleNode("ExportMap/Logo/Sichtbar").InnerXml.Trim)

        Dim Layer As clsExportMapLayerProperties
        ' The file defines the whole layer list, so the layers held before are dropped.
        LayerProperties.Clear()
        ' Layers are numbered Layer_1, Layer_2, … and the loop stops at the first missing
        ' number, so a layer after a gap is not loaded. SaveToXMLStream numbers the list from
        ' 1 in order, which keeps the order on a round trip.
        While True
            i += 1

            ' The presence of the Layer_i element alone decides whether a layer is read. An empty
            ' Layer_i still creates a layer with default values and the fallback label.
            If xmlNav.Current.Select("ExportMap/Layer/Layer_" & i).Count = 0 Then
                Exit While
            Else
                ' Each layer gets the same application object as this template.
                Layer = New clsExportMapLayerProperties(_App)
                ' Fallback label used when the layer has no Bezeichnung element.
                Layer.Bezeichnung = "Layer " & i
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Bezeichnung") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Bezeichnung").InnerXml.Trim
                    ' InnerXml returns the text still XML-escaped. A filter "ART < 5" written
                    ' by WriteElementString reads back as "ART &lt; 5", and HtmlDecode
                    ' restores the original. Filter and Legende/Beschriftung below are handled
                    ' the same way.
                    Layer.Bezeichnung = Net.WebUtility.HtmlDecode(strValue)
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Sichtbar") IsNot Nothing Then
                    ' Layer flags use the same CBool rule as the template's Sichtbar elements.
                    Layer.Sichtbar = CBool(xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Sichtbar").InnerXml.Trim)
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Filter") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Filter").InnerXml.Trim
                    Layer.WhereClause = Net.WebUtility.HtmlDecode(strValue)
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Legende/Sichtbar") IsNot Nothing Then
                    Layer.Legende_Sichtbar = CBool(xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Legende/Sichtbar").InnerXml.Trim)
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Legende/Beschriftung") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Legende/Beschriftung").InnerXml.Trim
                    Layer.Legende_Beschriftung = Net.WebUtility.HtmlDecode(strValue)
                End If

                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Schrift/Schriftart") IsNot Nothing Then
                    ' Layer font, colours and icon follow the same rules as the template's label:
                    ' font text from GetStringFromFont, and colours with the attributes winning
                    ' over the ARGB text.
                    Layer.Schriftart = GetFontFromString(xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Schrift/Schriftart").InnerXml.Trim)
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Schrift/Farbe") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Schrift/Farbe").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Schriftfarbe = Color.FromArgb(CInt(strValue))
                    End If
                    If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Schrift/Farbe").HasAttributes = True Then
                        strRot = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Schrift/Farbe").GetAttribute("R", xmlIterator.NamespaceURI)
                        strGrün = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Schrift/Farbe").GetAttribute("G", xmlIterator.NamespaceURI)
                        strBlau = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Schrift/Farbe").GetAttribute("B", xmlIterator.NamespaceURI)
                        If IsNumber(strRot) And IsNumber(strGrün) And IsNumber(strBlau) Then
                            Layer.Schriftfarbe = Color.FromArgb(CInt(strRot), CInt(strGrün), CInt(strBlau))
                        End If
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Icon/Farbe") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Icon/Farbe").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Icon_Farbe = Color.FromArgb(CInt(strValue))
                    End If
                    If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Icon/Farbe").HasAttributes = True Then
                        strRot = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Icon/Farbe").GetAttribute("R", xmlIterator.NamespaceURI)
                        strGrün = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Icon/Farbe").GetAttribute("G", xmlIterator.NamespaceURI)
                        strBlau = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Icon/Farbe").GetAttribute("B", xmlIterator.NamespaceURI)
                        If IsNumber(strRot) And IsNumber(strGrün) And IsNumber(strBlau) Then
                            Layer.Icon_Farbe = Color.FromArgb(CInt(strRot), CInt(strGrün), CInt(strBlau))
                        End If
                    End If
                End If
                ' The icon file name is set to empty first, so the layer's own default never
                ' survives a load. Icon_URL gets no such reset and keeps the layer's default when
                ' its element is missing.
                Layer.Icon_FileName = ""
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Icon/Dateiname") IsNot Nothing Then
                    Layer.Icon_FileName = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Icon/Dateiname").Value.Trim
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Icon/URL") IsNot Nothing Then
                    Layer.Icon_URL = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Icon/URL").Value.Trim
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Icon/Groesse") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Icon/Groesse").InnerXml.Trim
                    If IsNumber(strValue) Then
                        ' Icon size, line width and the period icon sizes are applied only when
                        ' numeric.
                        Layer.Icon_Groesse = CInt(strValue)
                    End If
                End If

                'Zeitraumkarte
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Startjahre") IsNot Nothing Then
                    ' Startjahre is assigned as text without a numeric check, leaving any
                    ' conversion to the layer property.
                    Layer.Startjahre = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Startjahre").InnerXml.Trim
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_1_Icon") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_1_Icon").InnerXml.Trim
                    If IsNumber(strValue) Then
                        ' The CInt result goes into the icon property through Option Strict Off,
                        ' in the same numeric form SaveToXMLStream wrote with CInt.
                        Layer.Zeitraum_1_Icon = CInt(strValue)
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_1_IconGroesse") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_1_IconGroesse").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Zeitraum_1_Icon_Groesse = CInt(strValue)
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_2_Icon") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_2_Icon").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Zeitraum_2_Icon = CInt(strValue)
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_2_IconGroesse") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_2_IconGroesse").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Zeitraum_2_Icon_Groesse = CInt(strValue)
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_3_Icon") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_3_Icon").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Zeitraum_3_Icon = CInt(strValue)
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_3_IconGroesse") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_3_IconGroesse").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Zeitraum_3_Icon_Groesse = CInt(strValue)
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_4_Icon") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_4_Icon").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Zeitraum_4_Icon = CInt(strValue)
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_4_IconGroesse") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_4_IconGroesse").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Zeitraum_4_Icon_Groesse = CInt(strValue)
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_0_Icon") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_0_Icon").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Zeitraum_0_Icon = CInt(strValue)
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_0_IconGroesse") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Zeitraumkarte/Zeitraum_0_IconGroesse").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Zeitraum_0_Icon_Groesse = CInt(strValue)
                    End If
                End If

                'Nachweis-Sicherheit
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C1_Sichtbar") IsNot Nothing Then
                    ' Each visibility flag of the Nachweissicherheit section is applied only when
                    ' its element exists; otherwise the new layer's default stays.
                    Layer.C1_Visible = CBool(xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C1_Sichtbar").InnerXml.Trim)
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C2_Sichtbar") IsNot Nothing Then
                    Layer.C2_Visible = CBool(xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C2_Sichtbar").InnerXml.Trim)
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C3_Sichtbar") IsNot Nothing Then
                    Layer.C3_Visible = CBool(xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C3_Sichtbar").InnerXml.Trim)
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Falsch_Sichtbar") IsNot Nothing Then
                    Layer.Falsch_Visible = CBool(xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Falsch_Sichtbar").InnerXml.Trim)
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/NichtBewertet_Sichtbar") IsNot Nothing Then
                    Layer.NichtBewertet_Visible = CBool(xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/NichtBewertet_Sichtbar").InnerXml.Trim)
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Bestaetigt_Sichtbar") IsNot Nothing Then
                    Layer.Bestaetigt_Visible = CBool(xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Bestaetigt_Sichtbar").InnerXml.Trim)
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Bestaetigt_Ausgefuellt") IsNot Nothing Then
                    Layer.Bestaetigt_DrawFilled = CBool(xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Bestaetigt_Ausgefuellt").InnerXml.Trim)
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Bestaetigt_Linienbreite") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Bestaetigt_Linienbreite").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Bestaetigt_LineWidth = CInt(strValue)
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C1_Farbe") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C1_Farbe").InnerXml.Trim
                    If IsNumber(strValue) Then
                        ' The Nachweissicherheit colours use the same two encodings, with the
                        ' attributes winning.
                        Layer.C1_Color = Color.FromArgb(CInt(strValue))
                    End If
                    If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C1_Farbe").HasAttributes = True Then
                        strRot = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C1_Farbe").GetAttribute("R", xmlIterator.NamespaceURI)
                        strGrün = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C1_Farbe").GetAttribute("G", xmlIterator.NamespaceURI)
                        strBlau = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C1_Farbe").GetAttribute("B", xmlIterator.NamespaceURI)
                        If IsNumber(strRot) And IsNumber(strGrün) And IsNumber(strBlau) Then
                            Layer.C1_Color = Color.FromArgb(CInt(strRot), CInt(strGrün), CInt(strBlau))
                        End If
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C2_Farbe") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C2_Farbe").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.C2_Color = Color.FromArgb(CInt(strValue))
                    End If
                    If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C2_Farbe").HasAttributes = True Then
                        strRot = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C2_Farbe").GetAttribute("R", xmlIterator.NamespaceURI)
                        strGrün = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C2_Farbe").GetAttribute("G", xmlIterator.NamespaceURI)
                        strBlau = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C2_Farbe").GetAttribute("B", xmlIterator.NamespaceURI)
                        If IsNumber(strRot) And IsNumber(strGrün) And IsNumber(strBlau) Then
                            Layer.C2_Color = Color.FromArgb(CInt(strRot), CInt(strGrün), CInt(strBlau))
                        End If
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C3_Farbe") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C3_Farbe").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.C3_Color = Color.FromArgb(CInt(strValue))
                    End If
                    If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C3_Farbe").HasAttributes = True Then
                        strRot = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C3_Farbe").GetAttribute("R", xmlIterator.NamespaceURI)
                        strGrün = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C3_Farbe").GetAttribute("G", xmlIterator.NamespaceURI)
                        strBlau = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/C3_Farbe").GetAttribute("B", xmlIterator.NamespaceURI)
                        If IsNumber(strRot) And IsNumber(strGrün) And IsNumber(strBlau) Then
                            Layer.C3_Color = Color.FromArgb(CInt(strRot), CInt(strGrün), CInt(strBlau))
                        End If
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Falsch_Farbe") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Falsch_Farbe").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Falsch_Color = Color.FromArgb(CInt(strValue))
                    End If
                    If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Falsch_Farbe").HasAttributes = True Then
                        strRot = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Falsch_Farbe").GetAttribute("R", xmlIterator.NamespaceURI)
                        strGrün = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Falsch_Farbe").GetAttribute("G", xmlIterator.NamespaceURI)
                        strBlau = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Falsch_Farbe").GetAttribute("B", xmlIterator.NamespaceURI)
                        If IsNumber(strRot) And IsNumber(strGrün) And IsNumber(strBlau) Then
                            Layer.Falsch_Color = Color.FromArgb(CInt(strRot), CInt(strGrün), CInt(strBlau))
                        End If
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/NichtBewertet_Farbe") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/NichtBewertet_Farbe").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.NichtBewertet_Color = Color.FromArgb(CInt(strValue))
                    End If
                    If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/NichtBewertet_Farbe").HasAttributes = True Then
                        strRot = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/NichtBewertet_Farbe").GetAttribute("R", xmlIterator.NamespaceURI)
                        strGrün = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/NichtBewertet_Farbe").GetAttribute("G", xmlIterator.NamespaceURI)
                        strBlau = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/NichtBewertet_Farbe").GetAttribute("B", xmlIterator.NamespaceURI)
                        If IsNumber(strRot) And IsNumber(strGrün) And IsNumber(strBlau) Then
                            Layer.NichtBewertet_Color = Color.FromArgb(CInt(strRot), CInt(strGrün), CInt(strBlau))
                        End If
                    End If
                End If
                If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Bestaetigt_Farbe") IsNot Nothing Then
                    strValue = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Bestaetigt_Farbe").InnerXml.Trim
                    If IsNumber(strValue) Then
                        Layer.Bestaetigt_Color = Color.FromArgb(CInt(strValue))
                    End If
                    If xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Bestaetigt_Farbe").HasAttributes = True Then
                        strRot = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Bestaetigt_Farbe").GetAttribute("R", xmlIterator.NamespaceURI)
                        strGrün = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Bestaetigt_Farbe").GetAttribute("G", xmlIterator.NamespaceURI)
                        strBlau = xmlNav.Current.SelectSingleNode("ExportMap/Layer/Layer_" & i & "/Nachweissicherheit/Bestaetigt_Farbe").GetAttribute("B", xmlIterator.NamespaceURI)
                        If IsNumber(strRot) And IsNumber(strGrün) And IsNumber(strBlau) Then
                            Layer.Bestaetigt_Color = Color.FromArgb(CInt(strRot), CInt(strGrün), CInt(strBlau))
                        End If
                    End If
                End If

                ' Cleared after all values are assigned, so a freshly loaded layer does not
                ' report changes.
                Layer.HasChanged = False
                ' Appended in file order, so LayerProperties keeps the order Layer_1, Layer_2 and
                ' so on.
                LayerProperties.Add(Layer)
            End If
        End While

        ' This clears only the template's own flag; each layer was cleared when it was
        ' created. CheckData runs afterwards and can flag the template again.
        HasChanged = False
        Return True
    End Function

    ''' <summary>
    ''' Runs at the end of LoadFromXML, after XMLFilePath is set, so the data folder resolves to the
    ''' loaded file's folder. The steps run in a fixed order: base map download, its sidecars,
    ''' preview, legend, logo, layer icons, and then EPSG and georeference, which need the image and
    ''' its .prj in place.
    ''' </summary>
    Private Sub CheckData()
        ' A download happens only when the file is found neither as given nor in the template
        ' data folder, and both file name and URL are known. Path.GetFileName drops any
        ' directory in the stored name, so the file always lands in
        ' TemplateDataFolder\FolderName.
        If Grundkarte_Path.Trim = "" And Grundkarte_FileName.Trim <> "" And Grundkarte_URL.Trim <> "" Then
            Dim strFile As String = _App.System.TemplateDataFolder
            ' Unlike the path properties, the folder text is not trimmed here.
            If Not strFile.EndsWith("\") Then strFile = strFile & "\"
            strFile = strFile & FolderName & "\" & Path.GetFileName(Grundkarte_FileName.Trim)
            ' The download uses the application's proxy. The target TemplateDataFolder\FolderName
            ' is built as in Grundkarte_Path, so the downloaded file is found on the next read of
            ' that property.
            DownloadWebImage(Grundkarte_URL, _App.Proxy.Proxy.Proxy, strFile)
        End If

        ' Grundkarte_Path is evaluated again after the download above, so a freshly downloaded
        ' image gets its sidecar files in the same run.
        If Grundkarte_Path.Trim <> "" Then
            ' Each image gets a world file named by the usual convention (first and last
            ' letter of the extension plus "w", e.g. .png to .pgw) and a .prj. Both are
            ' fetched from the image URL with the extension swapped the same way. Select Case
            ' compares case-sensitively, so ".PNG" or ".JPG" fetch no sidecars.
            Select Case Path.GetExtension(Grundkarte_Path.Trim)
                ' Example: Grundkarte_Path C:\Data\MapA\karte.png gives C:\Data\MapA\karte.pgw and
                ' karte.prj, fetched from the URL with .png replaced by .pgw and .prj. Each
                ' sidecar is fetched only when it is not already on disk.
                Case ".png"
                    If Not File.Exists(Grundkarte_Path.Trim.Replace(".png", ".pgw")) Then DownloadWebFile(Grundkarte_URL.Replace(".png", ".pgw"), _App.Proxy.Proxy.Proxy, Grundkarte_Path.Trim.Replace(".png", ".pgw"))
                    If Not File.Exists(Grundkarte_Path.Trim.Replace(".png", ".prj")) Then DownloadWebFile(Grundkarte_URL.Replace(".png", ".prj"), _App.Proxy.Proxy.Proxy, Grundkarte_Path.Trim.Replace(".png", ".prj"))
                Case ".jpg"
                    If Not File.Exists(Grundkarte_Path.Trim.Replace(".jpg", ".jgw")) Then DownloadWebFile(Grundkarte_URL.Replace(".jpg", ".jgw"), _App.Proxy.Proxy.Proxy, Grundkarte_Path.Trim.Replace(".jpg", ".jgw"))
                    If Not File.Exists(Grundkarte_Path.Trim.Replace(".jpg", ".prj")) Then DownloadWebFile(Grundkarte_URL.Replace(".jpg", ".prj"), _App.Proxy.Proxy.Proxy, Grundkarte_Path.Trim.Replace(".jpg", ".prj"))
                Case ".gif"
                    If Not File.Exists(Grundkarte_Path.Trim.Replace(".gif", ".gfw")) Then DownloadWebFile(Grundkarte_URL.Replace(".gif", ".gfw"), _App.Proxy.Proxy.Proxy, Grundkarte_Path.Trim.Replace(".gif", ".gfw"))
                    If Not File.Exists(Grundkarte_Path.Trim.Replace(".gif", ".prj")) Then DownloadWebFile(Grundkarte_URL.Replace(".gif", ".prj"), _App.Proxy.Proxy.Proxy, Grundkarte_Path.Trim.Replace(".gif", ".prj"))
                Case ".bmp"
                    If Not File.Exists(Grundkarte_Path.Trim.Replace(".bmp", ".bpw")) Then DownloadWebFile(Grundkarte_URL.Replace(".bmp", ".bpw"), _App.Proxy.Proxy.Proxy, Grundkarte_Path.Trim.Replace(".bmp", ".bpw"))
                    If Not File.Exists(Grundkarte_Path.Trim.Replace(".bmp", ".prj")) Then DownloadWebFile(Grundkarte_URL.Replace(".bmp", ".prj"), _App.Proxy.Proxy.Proxy, Grundkarte_Path.Trim.Replace(".bmp", ".prj"))
            End Select
        End If

        ' The preview image is downloaded under the same conditions as the base map, but no world
        ' file or .prj is fetched for it.
        If Vorschaukarte_Path.Trim = "" And Vorschaukarte_FileName.Trim <> "" And Vorschaukarte_URL.Trim <> "" Then
            Dim strFile As String = _App.System.TemplateDataFolder
            If Not strFile.EndsWith("\") Then strFile = strFile & "\"
            strFile = strFile & FolderName & "\" & Path.GetFileName(Vorschaukarte_FileName.Trim)
            DownloadWebImage(Vorschaukarte_URL, _App.Proxy.Proxy.Proxy, strFile)
        End If

        ' Legend and logo images follow the same download rule.
        If Legende_Path.Trim = "" And Legende_FileName.Trim <> "" And Legende_URL.Trim <> "" Then
            Dim strFile As String = _App.System.TemplateDataFolder
            If Not strFile.EndsWith("\") Then strFile = strFile & "\"
            strFile = strFile & FolderName & "\" & Path.GetFileName(Legende_FileName.Trim)
            DownloadWebImage(Legende_URL, _App.Proxy.Proxy.Proxy, strFile)
        End If

        If Logo_Path.Trim = "" And Logo_FileName.Trim <> "" And Logo_URL.Trim <> "" Then
            Dim strFile As String = _App.System.TemplateDataFolder
            If Not strFile.EndsWith("\") Then strFile = strFile & "\"
            strFile = strFile & FolderName & "\" & Path.GetFileName(Logo_FileName.Trim)
            DownloadWebImage(Logo_URL, _App.Proxy.Proxy.Proxy, strFile)
        End If

        ' Each layer resolves its icon through its own Icon_Path, given this template's
        ' FolderName, so the icons share the template's data folder.
        For Each objLayer As clsExportMapLayerProperties In LayerProperties
            ' Same download rule for each layer's icon.
            If objLayer.Icon_Path(Me.FolderName).Trim = "" And objLayer.Icon_FileName.Trim <> "" And objLayer.Icon_URL.Trim <> "" Then
                Dim strFile As String = _App.System.TemplateDataFolder
                If Not strFile.EndsWith("\") Then strFile = strFile & "\"
                strFile = strFile & FolderName & "\" & Path.GetFileName(objLayer.Icon_FileName.Trim)
                DownloadWebImage(objLayer.Icon_URL, _App.Proxy.Proxy.Proxy, strFile)
            End If
        Next

        ' Grundkarte_Path is looked up again. An empty result makes File.Exists return False and
        ' skips both steps.
        If System.IO.File.Exists(Me.Grundkarte_Path) Then
            ' EPSG 0 means the coordinate system is unknown. Only then is it taken from the
            ' .prj next to the image, so an EPSG stored in the template is never replaced.
            If Grundkarte_EPSG = 0 Then
                ' Same base name as the image with a .prj extension, matching the file
                ' downloaded above.
                Dim strPrj As String = System.IO.Path.GetDirectoryName(Me.Grundkarte_Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Me.Grundkarte_Path) & ".prj"
                ' FromESRIPRJFile loads the .prj into the application's shared CoordSys object and
                ' must run before its EPSG is read. Afterwards that shared object still holds this
                ' .prj.
                If System.IO.File.Exists(strPrj) = True Then
                    _App.NetObjects.CoordSys.FromESRIPRJFile(strPrj)
                    Grundkarte_EPSG = _App.NetObjects.CoordSys.EPSG
                End If
            End If
            ' A zero ground resolution on either axis means the georeference is unknown. All
            ' four values then come from clsGeoRefImage and replace any upper-left corner
            ' stored in the template.
            If Grundkarte_DeltaX = 0 Or Grundkarte_DeltaY = 0 Then
                ' clsGeoRefImage is built from the image path; its BAx, BAy, xLeft and yTop supply
                ' the two resolutions and the upper-left corner.
                Dim objGeoRef As clsGeoRefImage = New clsGeoRefImage(Me.Grundkarte_Path, 10000, False)
                Grundkarte_DeltaX = objGeoRef.BAx
                Grundkarte_DeltaY = objGeoRef.BAy
                Grundkarte_UpperLeftX = objGeoRef.xLeft
                Grundkarte_UpperLeftY = objGeoRef.yTop
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the file exists after writing. With no argument it overwrites the file at
    ''' the current XMLFilePath.
    ''' </summary>
    Public Function SaveToXML(Optional NewFileName As String = "") As Boolean

        ' Passing a name makes this a save-as. FolderName follows XMLFilePath, so the path
        ' properties then look for map, legend and logo in the data folder of the new
        ' location. This method does not copy those files.
        If NewFileName.Trim <> "" Then XMLFilePath = NewFileName

        ' The XML is built in memory first; FileMode.Create then creates the target or
        ' truncates an existing one.
        Dim ms As MemoryStream = SaveToXMLStream()
        ' XMLFilePath must be non-empty here, either from an earlier load or save or from
        ' NewFileName; FileStream throws otherwise. Write errors surface as exceptions, not as
        ' a False result.
        Dim fs As FileStream = New FileStream(XMLFilePath, FileMode.Create, FileAccess.Write, FileShare.None)
        ms.WriteTo(fs)
        If Not ms Is Nothing Then Call ms.Dispose()
        If Not fs Is Nothing Then Call fs.Dispose()

        If File.Exists(XMLFilePath) Then
            ' The HasChanged setter clears only the template's flag, so each layer is cleared
            ' as well.
            HasChanged = False
            For Each objLayer As clsExportMapLayerProperties In LayerProperties
                objLayer.HasChanged = False
            Next
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Builds the whole template as UTF-8 XML in a new MemoryStream; element names and nesting
    ''' match the paths LoadFromXMLDocument reads.
    ''' </summary>
    Private Function SaveToXMLStream() As MemoryStream
        Dim intLoop As Integer = 0

        Dim ms As MemoryStream = New MemoryStream
        Dim writer As XmlWriter = XmlWriter.Create(ms, New XmlWriterSettings() With {.Encoding = System.Text.Encoding.UTF8})

        With writer
            ' Writes the XML declaration before the root element.
            .WriteStartDocument()

            ' ExportMap is the document element, which the loader's root-relative paths require.
            .WriteStartElement("ExportMap")
            ' WriteElementString escapes characters such as & and <, and the loader reads them
            ' back unescaped through Value, so titles survive a round trip unchanged.
            .WriteElementString("Titel", Titel)
            ' vbNewLine is written as "#". LoadFromXMLDocument turns every "#" back into a
            ' line break.
            .WriteElementString("Beschreibung", Beschreibung.Trim.Replace(vbNewLine, "#"))
            ' An enum converts to its numeric value, which the loader reads back through
            ' IsNumber and CInt.
            .WriteElementString("Rastertyp", RasterType)
            ' The order of elements in the file does not matter to the loader, which always
            ' applies Genauigkeit before Darstellung.
            .WriteElementString("Darstellung", Darstellung)
            .WriteElementString("Genauigkeit", Genauigkeit)
            .WriteElementString("Bundesland", Bundesland)

            .WriteStartElement("Grundkarte")
            .WriteElementString("Dateiname", Grundkarte_FileName)
            .WriteElementString("URL", Grundkarte_URL)
            ' 0 is written when the coordinate system is unknown, so the next load has CheckData
            ' read the .prj again.
            .WriteElementString("EPSG", Grundkarte_EPSG)
            ' ToString follows the current culture. Replacing the comma keeps the file
            ' independent of it: 3456789,25 under German settings is stored as "3456789.25",
            ' the form the loader expects.
            .WriteElementString("ObenLinks_X", Grundkarte_UpperLeftX.ToString.Replace(",", "."))
            .WriteElementString("ObenLinks_Y", Grundkarte_UpperLeftY.ToString.Replace(",", "."))
            .WriteElementString("Bodenaufloesung_X", Grundkarte_DeltaX.ToString.Replace(",", "."))
            .WriteElementString("Bodenaufloesung_Y", Grundkarte_DeltaY.ToString.Replace(",", "."))
            .WriteEndElement()

            .WriteStartElement("Zeichnungsbereich")
            .WriteElementString("Minimum_X", DrawExtent_MinX.ToString.Replace(",", "."))
            .WriteElementString("Minimum_Y", DrawExtent_MinY.ToString.Replace(",", "."))
            .WriteElementString("Maximum_X", DrawExtent_MaxX.ToString.Replace(",", "."))
            .WriteElementString("Maximum_Y", DrawExtent_MaxY.ToString.Replace(",", "."))
            ' An empty WKT writes an empty element, and loading that through Set_DrawGeometry_WKT
            ' then clears the geometry.
            .WriteElementString("Geometry_WKT", DrawGeometry_WKT.ToString)
            .WriteElementString("Geometry_EPSG", DrawGeometry_EPSG.ToString)
            .WriteEndElement()

            .WriteStartElement("Vorschaukarte")
            .WriteElementString("Dateiname", Vorschaukarte_FileName)
            .WriteElementString("URL", Vorschaukarte_URL)
            .WriteEndElement()

            .WriteStartElement("Beschriftung")
            .WriteElementString("Text", Beschriftung)
            .WriteElementString("Schriftart", GetStringFromFont(Beschriftung_Schriftart))
            ' Attributes must be written before the element's text, because XmlWriter throws when
            ' an attribute follows content. Example: Color.Red gives R="255" G="0" B="0" and the
            ' text -65536.
            .WriteStartElement("Farbe")
            .WriteAttributeString("R", Beschriftung_Farbe.R.ToString)
            .WriteAttributeString("G", Beschriftung_Farbe.G.ToString)
            .WriteAttributeString("B", Beschriftung_Farbe.B.ToString)
            ' Both colour forms are written, the channel attributes and the signed ARGB text,
            ' to serve both read paths of the loader.
            .WriteString(Beschriftung_Farbe.ToArgb.ToString)
            .WriteEndElement()
            ' The integer coordinates convert to text implicitly under Option Strict Off.
            .WriteElementString("Position_X", Beschriftung_Position.X)
            .WriteElementString("Position_Y", Beschriftung_Position.Y)
            ' Boolean.ToString gives True or False, which the loader reads with CBool.
            .WriteElementString("Sichtbar", UseText.ToString)
            .WriteEndElement()

            .WriteStartElement("Legende")
            .WriteElementString("Dateiname", Legende_FileName)
            .WriteElementString("URL", Legende_URL)
            .WriteElementString("Position_X", Legende_Position.X)
            .WriteElementString("Position_Y", Legende_Position.Y)
            .WriteElementString("Sichtbar", UseLegende.ToString)
            .WriteElementString("Schriftart", GetStringFromFont(Legende_Schriftart))
            .WriteStartElement("Schriftfarbe")
            .WriteAttributeString("R", Legende_Schriftfarbe.R.ToString)
            .WriteAttributeString("G", Legende_Schriftfarbe.G.ToString)
            .WriteAttributeString("B", Legende_Schriftfarbe.B.ToString)
            .WriteString(Legende_Schriftfarbe.ToArgb.ToString)
            .WriteEndElement()


            .WriteStartElement("Rahmenfarbe")
            .WriteAttributeString("R", Legende_Rahmenfarbe.R.ToString)
            .WriteAttributeString("G", Legende_Rahmenfarbe.G.ToString)
            .WriteAttributeString("B", Legende_Rahmenfarbe.B.ToString)
            .WriteString(Legende_Rahmenfarbe.ToArgb.ToString)
            .WriteEndElement()
            ' Written as plain integer text and read back when numeric.
            .WriteElementString("Rahmenbreite", Legende_Rahmenbreite)
            .WriteEndElement()

            .WriteStartElement("Logo")
            .WriteElementString("Dateiname", Logo_FileName)
            .WriteElementString("URL", Logo_URL)
            .WriteElementString("Position_X", Logo_Position.X)
            .WriteElementString("Position_Y", Logo_Position.Y)
            .WriteElementString("Sichtbar", UseLogo.ToString)
            .WriteEndElement()

            ' With an empty LayerProperties this writes an empty Layer element; the loader then
            ' finds no Layer_1 and loads no layers.
            .WriteStartElement("Layer")
            For Each objLayer As clsExportMapLayerProperties In LayerProperties
                intLoop += 1
                ' intLoop is incremented first, so numbering starts at Layer_1 as the loader
                ' expects.
                .WriteStartElement("Layer_" & intLoop)
                ' Booleans convert to "True"/"False", the text CBool reads back.
                .WriteElementString("Sichtbar", objLayer.Sichtbar)
                .WriteElementString("Bezeichnung", objLayer.Bezeichnung)
                ' WriteElementString escapes the filter text; the loader reads it through InnerXml
                ' and restores it with HtmlDecode.
                .WriteElementString("Filter", objLayer.WhereClause)
                .WriteStartElement("Schrift")
                .WriteElementString("Schriftart", GetStringFromFont(objLayer.Schriftart))
                .WriteStartElement("Farbe")
                .WriteAttributeString("R", objLayer.Schriftfarbe.R.ToString)
                .WriteAttributeString("G", objLayer.Schriftfarbe.G.ToString)
                .WriteAttributeString("B", objLayer.Schriftfarbe.B.ToString)
                .WriteString(objLayer.Schriftfarbe.ToArgb.ToString)
                .WriteEndElement()
                ' Closes Schrift after its inner Farbe element.
                .WriteEndElement()

                .WriteStartElement("Legende")
                .WriteElementString("Sichtbar", objLayer.Legende_Sichtbar.ToString)
                .WriteElementString("Beschriftung", objLayer.Legende_Beschriftung)
                .WriteEndElement()

                .WriteStartElement("Icon")
                .WriteStartElement("Farbe")
                .WriteAttributeString("R", objLayer.Icon_Farbe.R.ToString)
                .WriteAttributeString("G", objLayer.Icon_Farbe.G.ToString)
                .WriteAttributeString("B", objLayer.Icon_Farbe.B.ToString)
                .WriteString(objLayer.Icon_Farbe.ToArgb.ToString)
                .WriteEndElement()
                ' Only the icon's file name and URL are stored; the image itself stays in the
                ' template data folder.
                .WriteElementString("Dateiname", objLayer.Icon_FileName)
                .WriteElementString("URL", objLayer.Icon_URL)
                .WriteElementString("Groesse", objLayer.Icon_Groesse)
                .WriteEndElement()


                'Zeitraumkarte
                .WriteStartElement("Zeitraumkarte")
                ' Startjahre is written as given, matching the unchecked text read on load.
                .WriteElementString("Startjahre", objLayer.Startjahre)
                ' CInt writes the enum's number; the loader reads it back with CInt.
                .WriteElementString("Zeitraum_1_Icon", CInt(objLayer.Zeitraum_1_Icon))
                .WriteElementString("Zeitraum_1_IconGroesse", objLayer.Zeitraum_1_Icon_Groesse)
                .WriteElementString("Zeitraum_2_Icon", CInt(objLayer.Zeitraum_2_Icon))
                .WriteElementString("Zeitraum_2_IconGroesse", objLayer.Zeitraum_2_Icon_Groesse)
                .WriteElementString("Zeitraum_3_Icon", CInt(objLayer.Zeitraum_3_Icon))
                .WriteElementString("Zeitraum_3_IconGroesse", objLayer.Zeitraum_3_Icon_Groesse)
                .WriteElementString("Zeitraum_4_Icon", CInt(objLayer.Zeitraum_4_Icon))
                .WriteElementString("Zeitraum_4_IconGroesse", objLayer.Zeitraum_4_Icon_Groesse)
                .WriteElementString("Zeitraum_0_Icon", CInt(objLayer.Zeitraum_0_Icon))
                .WriteElementString("Zeitraum_0_IconGroesse", objLayer.Zeitraum_0_Icon_Groesse)
                .WriteEndElement()

                'Nachweis-Sicherheit
                .WriteStartElement("Nachweissicherheit")
                .WriteElementString("C1_Sichtbar", objLayer.C1_Visible)
                .WriteElementString("C2_Sichtbar", objLayer.C2_Visible)
                .WriteElementString("C3_Sichtbar", objLayer.C3_Visible)
                .WriteElementString("Falsch_Sichtbar", objLayer.Falsch_Visible)
                .WriteElementString("NichtBewertet_Sichtbar", objLayer.NichtBewertet_Visible)
                .WriteElementString("Bestaetigt_Sichtbar", objLayer.Bestaetigt_Visible)

                .WriteStartElement("C1_Farbe")
                .WriteAttributeString("R", objLayer.C1_Color.R.ToString)
                .WriteAttributeString("G", objLayer.C1_Color.G.ToString)
                .WriteAttributeString("B", objLayer.C1_Color.B.ToString)
                .WriteString(objLayer.C1_Color.ToArgb.ToString)
                .WriteEndElement()

                .WriteStartElement("C2_Farbe")
                .WriteAttributeString("R", objLayer.C2_Color.R.ToString)
                .WriteAttributeString("G", objLayer.C2_Color.G.ToString)
                .WriteAttributeString("B", objLayer.C2_Color.B.ToString)
                .WriteString(objLayer.C2_Color.ToArgb.ToString)
                .WriteEndElement()

                .WriteStartElement("C3_Farbe")
                .WriteAttributeString("R", objLayer.C3_Color.R.ToString)
                .WriteAttributeString("G", objLayer.C3_Color.G.ToString)
                .WriteAttributeString("B", objLayer.C3_Color.B.ToString)
                .WriteString(objLayer.C3_Color.ToArgb.ToString)
                .WriteEndElement()

                .WriteStartElement("NichtBewertet_Farbe")
                .WriteAttributeString("R", objLayer.NichtBewertet_Color.R.ToString)
                .WriteAttributeString("G", objLayer.NichtBewertet_Color.G.ToString)
                .WriteAttributeString("B", objLayer.NichtBewertet_Color.B.ToString)
                .WriteString(objLayer.NichtBewertet_Color.ToArgb.ToString)
                .WriteEndElement()

                ' Falsch_Farbe comes after NichtBewertet_Farbe here, while the loader reads them
                ' in another order; each is found by its own path.
                .WriteStartElement("Falsch_Farbe")
                .WriteAttributeString("R", objLayer.Falsch_Color.R.ToString)
                .WriteAttributeString("G", objLayer.Falsch_Color.G.ToString)
                .WriteAttributeString("B", objLayer.Falsch_Color.B.ToString)
                .WriteString(objLayer.Falsch_Color.ToArgb.ToString)
                .WriteEndElement()

                .WriteStartElement("Bestaetigt_Farbe")
                .WriteAttributeString("R", objLayer.Bestaetigt_Color.R.ToString)
                .WriteAttributeString("G", objLayer.Bestaetigt_Color.G.ToString)
                .WriteAttributeString("B", objLayer.Bestaetigt_Color.B.ToString)
                .WriteString(objLayer.Bestaetigt_Color.ToArgb.ToString)
                .WriteEndElement()

                ' Written last in the section. Booleans and integers convert to text implicitly.
                .WriteElementString("Bestaetigt_Ausgefuellt", objLayer.Bestaetigt_DrawFilled)
                .WriteElementString("Bestaetigt_Linienbreite", objLayer.Bestaetigt_LineWidth)

                .WriteEndElement() 'NachweisSicherheit

                .WriteEndElement() 'Layer
            Next
            ' The last two closing calls end the Layer container and ExportMap, in reverse order
            ' of opening.
            .WriteEndElement() 'Layers

            .WriteEndElement() 'ExportMap

            ' CloseOutput keeps its default of False, so closing flushes the writer but leaves
            ' ms open for the caller.
            .Close()
        End With

        ' Rewound for callers that read the stream. SaveToXML uses WriteTo, which writes the
        ' whole buffer regardless of Position.
        ms.Position = 0
        ' The caller owns the stream and disposes it, as SaveToXML does.
        Return ms
    End Function

End Class
