' Shows a georeferenced base map in a map control. The base map is either a user image file or a
' state map. On top of it sit a TK25 or LAEA10 raster grid, observation layers built by
' clsOverviewMap, and the control's own layers for hover selection, raster pointer and find point.
' Callers add observations, then call RefreshMap. RefreshMap picks the base map, rebuilds stale
' layers, picks the legend, restacks every layer and refills the layer submenu. The mouse handlers
' and Paint share _MapModus for hovering, box selection and placing the caption or legend. Caption
' settings and positions are read from and written to the registry.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.WebTile.Steuerung
Imports NORNERIO.Standard.WebTile.Geometrie
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions


Namespace DevEx
''' <summary>
''' Long loops in this control run on the UI thread and keep the window responsive with
''' Application.DoEvents calls, so other event handlers of the form can run in the middle of
''' RefreshMap or Add_Beobachtungen.
''' </summary>
Public Class OverViewMap
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


#Region "Private Strings"

    ''' <summary>
    ''' Registry section under the application title. It holds the caption font, caption color,
    ''' caption and legend positions, and the last paths used by Save and ExportLegend.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.OverViewMap"
    ''' <summary>
    ''' Source and module names handed to AddErrorLog when Save or ExportLegend catch an exception,
    ''' so log entries can be traced to this control.
    ''' </summary>
    Const cErrorSource As String = "MultiBaseCS.UserControls"
    Const cErrorModul As String = "OverViewMap"
    ''' <summary>
    ''' Names of the control's own map layers. They are kept in dedicated fields, not in _MapLayers,
    ''' and CheckLayerPositions stacks them around the data layers in a fixed order.
    ''' </summary>
    Private Const cEbene_Raster As String = "#RASTER"
    Private Const cEbene_RasterAuswahl As String = "#RASTER_AUSWAHL"
    Private Const cEbene_RasterSymbol As String = "#RASTER_SYMBOL"
    Private Const cEbene_Auswahl As String = "#AUSWAHL"
    Private Const cEbene_Fundpunkt As String = "#FUNDPUNKT"

#End Region

#Region "Private Objects"
    ''' <summary>
    ''' Set through the Application property. Most methods dereference it without a check, so it
    ''' must be set before RefreshMap, the context menu, the progress bar or the export functions
    ''' are used.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Read and created only through the OverviewMap property. It holds the observation data per
    ''' layer key, the layer properties and positions, and the cancel flag used during long
    ''' operations.
    ''' </summary>
    Private _OverviewMap As clsOverviewMap

    ''' <summary>
    ''' _Menue creates the popup and later looks entries up by their numeric ID. _ContextMenu is the
    ''' popup it returned, shown on right mouse up at the cursor position.
    ''' </summary>
    Private _ContextMenu As DevExpress.Utils.Menu.DXPopupMenu = Nothing
    Private _Menue As Standard.DevEx.clsContextMenu = Nothing
    ''' <summary>
    ''' Layer properties dialog. It is created on first use, reused for every later layer by
    ''' swapping its MapType and LayerProperties, and disposed when the control is disposed.
    ''' </summary>
    Private WithEvents _frmLayerPropertys As frmMapLayerProperties = Nothing
    ''' <summary>
    ''' Progress task shared by ShowProgress, PerformProgressStep, UebernimmAbbruch and
    ''' CloseProgress. Every access to the OverviewMap property also copies it onto clsOverviewMap,
    ''' so both sides step the same task.
    ''' </summary>
    Private _Progress As Standard.BaseClasses.IProgressTask = Nothing
    ''' <summary>
    ''' Raster grid features projected into the current base map's system. The Raster_FeatureSet
    ''' property builds and caches them, and every loader disposes them when it replaces the base
    ''' map.
    ''' </summary>
    Private _Raster_FeatureSet As GIS.Vektorsatz = Nothing
    ''' <summary>
    ''' Current base map. Its Tag identifies the source, either the lower-cased file path or a state
    ''' and map-type key, so the loaders and RefreshMap can tell whether the base map really
    ''' changed.
    ''' </summary>
    Private _GeoImage As GIS.clsGeoRefImage = Nothing
    ''' <summary>
    ''' State whose map and raster grid are in use. The loaders set it, and Raster_FeatureSet reads
    ''' its Bundesland value to select the grid cells.
    ''' </summary>
    Private _Bundesland As GIS.clsBundesland = Nothing


#End Region

#Region "Private Members"

    Private _RasterType As clsEnums.eRasterType = clsEnums.eRasterType.TK25
    Private _Genauigkeit As clsEnums.eToleranz_Fundpunktkarte = clsEnums.eToleranz_Fundpunktkarte.Raster_4tel_Quadrant
    Private _MapType As clsEnums.eMapType = clsEnums.eMapType.Fundpunktkarte
    ''' <summary>
    ''' Turned False by the MapType and Genauigkeit setters. RefreshMap then rebuilds every visible
    ''' data layer whatever its own IsValid flag says, and sets this back to True afterwards.
    ''' </summary>
    Private _MapLayersValid As Boolean = False

    Private _Ebene_Raster As Kartenebene = Nothing
    Private _Ebene_RasterSymbol As Kartenebene = Nothing
    Private _Ebene_RasterAuswahl As Kartenebene = Nothing
    Private _Ebene_Auswahl As Kartenebene = Nothing
    Private _Ebene_Fundpunkt As Kartenebene = Nothing
    ''' <summary>
    ''' Built map layer per layer key, kept from the last RefreshMap that created it. It is used for
    ''' stacking, for hit testing of markers and for removal. Hidden layers keep their entry and are
    ''' only switched off.
    ''' </summary>
    Private _MapLayers As New Dictionary(Of String, Kartenebene)
    ''' <summary>
    ''' Feature row count per built layer. It is taken from the feature set just before that set is
    ''' disposed, and is read by NumLayerFeatures and NumFeatures.
    ''' </summary>
    Private _MapLayerCounts As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Counts calls to PerformProgressStep since the last DoEvents. It is never reset between
    ''' batches, so the pumping rhythm carries over from one run to the next.
    ''' </summary>
    Private _Counter As Integer = 0
    Private _Caption As String = ""
    ''' <summary>
    ''' Caption and legend positions are kept in map control pixels. Drawing clamps them into the
    ''' image area through ImKartenbild, and Save scales them to the export bitmap through
    ''' AufAusgabe.
    ''' </summary>
    Private _Caption_Position As New Point(10, 10)
    Private _Caption_Font As New Font("arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
    Private _Caption_Color As Color = Color.Black

    Private _Legend_Position As New Point(10, 10)
    ''' <summary>
    ''' Legend of the first visible layer, in position order, that yields one. It is Nothing for map
    ''' types without a legend, and the legend menu entries are then hidden.
    ''' </summary>
    Private _Legend As System.Drawing.Image = Nothing
    ''' <summary>
    ''' Key of the layer that _Legend came from, so Save can render that same legend again with a
    ''' font scaled to the export size.
    ''' </summary>
    Private _LegendLayerKey As String = ""
    ''' <summary>
    ''' Clamped preview position that follows the mouse while the caption or legend is being placed.
    ''' Left mouse up commits it through the matching property.
    ''' </summary>
    Private _Temp_Position As Point

    ''' <summary>
    ''' Hover state. The first field holds the raster cell under the mouse, the second the record
    ''' GUID of the data marker under it. Both feed the context menu, the info panel, double click
    ''' and the hover events.
    ''' </summary>
    Private _Selection_RasterItem As GIS.clsRasterItem = Nothing
    Private _Selection_GUID_Daten As String = ""

    Private _IsShowRaster As Boolean = True
    Private _IsShowRasterInfo As Boolean = True
    Private _IsShowInfos As Boolean = False
    ''' <summary>
    ''' Pushed to clsOverviewMap by the OverviewMap property. When it is 1, AddContextMenuLayerItems
    ''' leaves out the move entries for every layer.
    ''' </summary>
    Private _MaxLayers As Integer = 1

    ''' <summary>
    ''' Set at the end of LoadFromRegistry. Until then SaveToRegistry does nothing, so defaults
    ''' assigned during construction cannot overwrite the stored settings before they have been
    ''' read.
    ''' </summary>
    Private _IsInit As Boolean = False

    ''' <summary>
    ''' Rubber-band state. The first field is the drag start in control pixels, the last one the
    ''' normalized rectangle that Paint draws while the drag is in progress.
    ''' </summary>
    Private _User_Point_Start As Point
    Private _User_Pen_Color As Color = Color.Red
    Private _User_Pen_DashStyle As DashStyle = DashStyle.Solid
    Private _User_Pen_Width As Integer = 2
    Private _User_Rect As Rectangle

    ''' <summary>
    ''' Interaction mode shared by all mouse handlers and by Paint. Every mode other than Map is
    ''' ended by a left mouse up.
    ''' </summary>
    Private _MapModus As eMapModus = eMapModus.Map

    Private _LastErrorMessage As String = ""

    ''' <summary>
    ''' IDs of the fixed menu entries. _Menue stores them as the entries' tags, so Menu_Clicked can
    ''' read them back as numbers.
    ''' </summary>
    Const cMenu_Show_Beobachtung As Integer = 1001
    Const cMenu_Show_Infos As Integer = 1002
    Const cMenu_Show_InMap As Integer = 1003
    Const cMenu_Change_Caption As Integer = 1004
    Const cMenu_Change_Caption_Position As Integer = 1005
    Const cMenu_Change_Legende_Position As Integer = 1006
    Const cMenu_SaveMap As Integer = 1007
    Const cMenu_Layer As Integer = 1008
    Const cMenu_ExportSaveLegend As Integer = 1011

    ''' <summary>
    ''' Separators created with these IDs can be shown or hidden by ContextMenu_Vorbereiten together
    ''' with the entries they belong to. Separators created with ID 0 stay visible.
    ''' </summary>
    Const cMenu_Layer_Seperator As Integer = 1012
    Const cMenu_Export_Seperator As Integer = 1013

    ''' <summary>
    ''' Prefixes of per-layer entry tags, which have the form ID_LayerKey. For example, 2003_ABC
    ''' removes layer ABC. They are never numeric, which is how Menu_Clicked tells them apart from
    ''' the fixed entries.
    ''' </summary>
    Const cMenu_Layer_Visible_On As Integer = 2001
    Const cMenu_Layer_Visible_Off As Integer = 2002
    Const cMenu_Layer_Remove As Integer = 2003
    Const cMenu_Layer_Properties As Integer = 2004
    Const cMenu_Layer_Top As Integer = 2005
    Const cMenu_Layer_Up As Integer = 2006
    Const cMenu_Layer_Down As Integer = 2007
    Const cMenu_Layer_Bottom As Integer = 2008

#End Region

#Region "Public Events"

#Region "Map"

    ''' <summary>
    ''' Raised on left mouse up after a drag. The box is already normalized to the minimum and
    ''' maximum of each axis in the base map's coordinates, and comes with that map's PROJ4 string.
    ''' </summary>
    Public Event SelectBoxFinal(Links As Double, Unten As Double, Rechts As Double, Oben As Double, Proj4 As String)
    ''' <summary>
    ''' Reports map coordinates instead of pixels. The coordinate is built with x taken from Lng and
    ''' y taken from Lat of the point under the mouse.
    ''' </summary>
    Public Event MouseMove(Coordinate As NetTopologySuite.Geometries.Coordinate, Proj4 As String)
    ''' <summary>
    ''' Raised with Nothing once the mouse leaves the grid, so hosts can clear any display of the
    ''' last cell.
    ''' </summary>
    Public Event OverRasterItem(RasterItem As clsRasterItem)
    Public Event OverDataItem(GUID_Daten As String)
    Public Event RasterItemDoubleClick(RasterItem As clsRasterItem)

    ''' <summary>
    ''' Requests to the host. They carry the hovered record's GUID and come from the context menu,
    ''' or from the info panel for ShowBeobachtung.
    ''' </summary>
    Public Event ShowBeobachtung(GUID_Daten As String)
    Public Event ShowInMap(GUID_Daten As String)
    Public Event MapRefreshed()
    ''' <summary>
    ''' Raised by RefreshMap only when IsShowProgressBar is set and HideProgress is False. The
    ''' matching CloseWaitBar is raised in its Finally block.
    ''' </summary>
    Public Event ShowWaitBar(InfoText As String)
    Public Event CloseWaitBar()

#End Region

#End Region

#Region "Properties"

#Region "Map Properties"

    <Browsable(False)>
    Public Property MapType As clsEnums.eMapType
        Get
            Return _MapType
        End Get
        Set(value As clsEnums.eMapType)
            ' TransApp supports only the find-point map among these types, so the count and
            ' time-span types fall back to Fundpunktkarte. This happens before the change check,
            ' so such a request can turn into a no-op.
            If _App IsNot Nothing Then
                Select Case _App.Version.AppType
                    Case clsEnums.eAppType.TransApp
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
            End If

            ' An unchanged value returns early, without invalidating layers and without writing to
            ' the registry.
            If _MapType = value Then Exit Property
            _MapType = value
            _MapLayersValid = False
            Select Case value
                Case clsEnums.eMapType.Anzahl_Beobachtungen, clsEnums.eMapType.Anzahl_Arten, clsEnums.eMapType.Zeitraumkarte_Diagramm, clsEnums.eMapType.Zeitraumkarte_Icons
                    ' These map types cannot use the finest tolerance. The assignment goes through
                    ' the Genauigkeit setter, so that setter's coercion, its layer invalidation
                    ' and its registry save all apply as well.
                    If Genauigkeit = clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m Then Genauigkeit = clsEnums.eToleranz_Fundpunktkarte.genau_100_bis_500_m
            End Select

            ' SaveToRegistry writes only the caption and legend settings, so the map type itself
            ' is not among the stored values.
            SaveToRegistry()
        End Set
    End Property

    <Browsable(False)>
    Public Property Genauigkeit As clsEnums.eToleranz_Fundpunktkarte
        Get
            Return _Genauigkeit
        End Get
        Set(value As clsEnums.eToleranz_Fundpunktkarte)
            ' All coercion depends on _App. Before Application is set, any value is stored as
            ' given.
            If _App IsNot Nothing Then
                Select Case _App.Version.AppType
                    Case clsEnums.eAppType.TransApp
                        Select Case value
                            Case clsEnums.eToleranz_Fundpunktkarte.Raster_4tel_Quadrant
                                value = clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m
                            Case clsEnums.eToleranz_Fundpunktkarte.Raster_Quadrant
                                value = clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m
                            Case clsEnums.eToleranz_Fundpunktkarte.Raster_MTB
                                value = clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m
                        End Select
                End Select


                ' Applied after the TransApp step. Example: in TransApp, Raster_MTB on a
                ' find-point map becomes genau_bis_100_m. Outside TransApp, genau_bis_100_m on
                ' Anzahl_Arten becomes genau_100_bis_500_m.
                Select Case MapType
                    Case clsEnums.eMapType.Anzahl_Beobachtungen, clsEnums.eMapType.Anzahl_Arten, clsEnums.eMapType.Zeitraumkarte_Diagramm, clsEnums.eMapType.Zeitraumkarte_Icons
                        If value = clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m Then value = clsEnums.eToleranz_Fundpunktkarte.genau_100_bis_500_m
                End Select

            End If

            If _Genauigkeit = value Then Exit Property

            _Genauigkeit = value
            _MapLayersValid = False
            SaveToRegistry()
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property MapLayers As clsMapLayers
        Get
            ' Snapshot of the layers, ordered by ascending position index, with name, icon and
            ' visibility. Example: layers A, B and C at positions 3, 1 and 2 come out as B, C, A.
            ' Each position must be unique, because SortedList.Add throws on a duplicate key.
            Dim tmp As New clsMapLayers
            Dim tmpList As New SortedList(Of Integer, Integer)
            Dim tmpPosIndex As Integer

            For i As Integer = 0 To LayerCount - 1
                tmpPosIndex = LayerPositionIndex(LayerKey(i))
                tmpList.Add(tmpPosIndex, tmpPosIndex)
            Next

            ' For each sorted position the inner loop scans all layers for the one holding it, so
            ' the work grows with the square of the layer count.
            For Each tmpPos As Integer In tmpList.Keys
                For i As Integer = 0 To LayerCount - 1
                    tmpPosIndex = LayerPositionIndex(LayerKey(i))
                    If tmpPosIndex = tmpPos Then
                        tmp.AddLayer(LayerKey(i), LayerProperties(LayerKey(i)).Bezeichnung)
                        tmp.Layer(LayerKey(i)).Image = GetLayerImage(LayerKey(i))
                        tmp.Layer(LayerKey(i)).IsVisible = LayerVisible(LayerKey(i))
                    End If
                Next

            Next

            Return tmp
        End Get
    End Property

#Region "Misc Properties"

    Public Property FileName As String = ""
    ''' <summary>
    ''' Only stores the value. The cached raster grid is not cleared here; it is rebuilt only after
    ''' a loader has dropped it. Data layers pick up the new value when RefreshMap next rebuilds
    ''' them.
    ''' </summary>
    Public Property RasterType As clsEnums.eRasterType
        Get
            Return _RasterType
        End Get
        Set(value As clsEnums.eRasterType)
            If value = _RasterType Then Exit Property

            _RasterType = value
        End Set
    End Property


#End Region

#Region "Map Layers Properties"
    Public Property IsShowProgressBar As Boolean = False
    Public Property AllowUserMaps As Boolean = True
    Public ReadOnly Property LastErrorMessage() As String
        Get
            LastErrorMessage = _LastErrorMessage
        End Get
    End Property
    ''' <summary>
    ''' Counts by enumerating LayerKeys, so every call walks all keys. LayerKey and the MapLayers
    ''' loops call it repeatedly.
    ''' </summary>
    Public ReadOnly Property LayerCount As Integer
        Get
            Dim Count As Integer = 0
            For Each Key As String In OverviewMap.LayerKeys
                Count += 1
            Next
            Return Count
        End Get
    End Property
    ''' <summary>
    ''' Default property, so ctl("key") returns the position index of that layer as held by
    ''' clsOverviewMap.
    ''' </summary>
    Default Public ReadOnly Property LayerPositionIndex(ByVal LayerKey As String) As Integer
        Get
            Return OverviewMap.LayerPositionIndex(LayerKey)
        End Get
    End Property

    ''' <summary>
    ''' Negative or too-large indexes give an empty string rather than an exception.
    ''' </summary>
    Public ReadOnly Property LayerKey(Index As Integer) As String
        Get
            If Index < 0 Then Return ""
            If Index >= LayerCount Then Return ""
            Return OverviewMap.LayerKeys(Index)
        End Get
    End Property

    ''' <summary>
    ''' Layers that RefreshMap has not built, or has removed, report 0.
    ''' </summary>
    Public ReadOnly Property NumLayerFeatures(LayerKey As String) As Integer
        Get
            Dim Count As Integer = 0
            If _MapLayerCounts.TryGetValue(LayerKey, Count) Then Return Count
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' Sums the counts recorded when each layer was last built. A hidden layer keeps the count from
    ''' its last build until Clear_Layer, Clear_All_Layers or a rebuild removes it.
    ''' </summary>
    Public ReadOnly Property NumFeatures() As Integer
        Get
            Dim Count As Integer = 0
            For Each iCount As Integer In _MapLayerCounts.Values
                Count += iCount
            Next
            Return Count
        End Get
    End Property
    ''' <summary>
    ''' True only for layers with a built map layer, not for layers that merely hold data in
    ''' clsOverviewMap.
    ''' </summary>
    Public ReadOnly Property ExistLayer(ByVal LayerKey As String) As Boolean
        Get
            Return _MapLayers.ContainsKey(LayerKey)
        End Get
    End Property
#End Region

#Region "Map Rasterbox Properties"


    ''' <summary>
    ''' Standardrasterbox Rahmenfarbe
    ''' </summary>
    Public Property SelectionColor As Color = Color.Red

    ''' <summary>
    ''' Hinterlegunsfarbe Rasterauswahl
    ''' </summary>
    Public Property RasterSelectionColor() As Color = Color.Red

    ''' <summary>
    ''' Rasterboxen Rahmenfarbe
    ''' </summary>
    Public Property RasterColor() As Color = Color.Gray

    ''' <summary>
    ''' Line width of the grid cells. The hover highlight in Check_Selection_Raster is drawn 0.2
    ''' wider, for example 0.7 for the default of 0.5.
    ''' </summary>
    Public Property RasterWidth As Double = 0.5


#End Region

#End Region


    ''' <summary>
    ''' Benutzerdefiniertes Bundesland, dessen Kartenausschnitt angezeigt werden soll.
    ''' </summary>
    Public Property User_Bundesland As GIS.clsBundesland = Nothing

    ''' <summary>
    ''' Karte des Fundortes sichtbar schalten?
    ''' </summary>
    Public Property Fundpunkt_Visible As Boolean = False


#End Region

    ''' <summary>
    ''' Karte: Text der über dem Kartenbild angezeigt werden soll
    ''' </summary>
    <Browsable(False)>
    Public Property Caption_Text() As String
        Get
            Return _Caption
        End Get
        Set(Value As String)
            ' Trims the text and repaints. Unlike the other caption setters it does not save to
            ' the registry; the edit-caption menu path saves afterwards itself.
            _Caption = Value.Trim
            Map.Refresh()
        End Set
    End Property


    ''' <summary>
    ''' Karte: Farbe des Textes der über dem Kartenbild angezeigt werden soll
    ''' </summary>
    <Browsable(False)>
    Public Property Caption_Color() As Color
        Get
            Return _Caption_Color
        End Get
        Set(Value As Color)
            ' Each of these setters saves all four caption and legend settings at once and
            ' repaints, so they must not be set in tight loops.
            _Caption_Color = Value
            SaveToRegistry()
            Map.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Karte: Font des Textes der über dem Kartenbild angezeigt werden soll
    ''' </summary>
    <Browsable(False)>
    Public Property Caption_Font() As Font
        Get
            Return _Caption_Font
        End Get
        Set(Value As Font)
            _Caption_Font = Value
            SaveToRegistry()
            Map.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Karte: Position des Textes der über dem Kartenbild angezeigt werden soll
    ''' </summary>
    <Browsable(False)>
    Public Property Caption_Position() As Point
        Get
            Return _Caption_Position
        End Get
        Set(Value As Point)
            _Caption_Position = Value
            SaveToRegistry()
            Map.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Position der automatischen Kartenlegende
    ''' </summary>
    <Browsable(False)>
    Public Property Legend_Position() As Point
        Get
            Return _Legend_Position
        End Get
        Set(Value As Point)
            _Legend_Position = Value
            SaveToRegistry()
            Map.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Right mouse up shows the menu only when this is True and the menu exists. The menu exists
    ''' only after Application has been set.
    ''' </summary>
    Public Property IsShowContextMenu As Boolean = False

    <Browsable(False)>
    Private ReadOnly Property OverviewMap() As clsOverviewMap
        Get
            ' Created on first use with the current _App. MaxLayers and the progress task are
            ' pushed onto it on every access, so changes to either reach the map object the next
            ' time any member touches it.
            If _OverviewMap Is Nothing Then _OverviewMap = New clsOverviewMap(_App)

            With _OverviewMap
                .MaxLayers = _MaxLayers
                .Progress = _Progress
            End With
            Return _OverviewMap
        End Get

    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Nothing is ignored, so the previous application stays in place.
            If value Is Nothing Then Exit Property
            _App = value
            Daten_Info.Application = _App
            ' The menu needs _App for its icons and the registry load needs it for the settings,
            ' so both run only after the field is assigned.
            Create_ContextMenu()
            LoadFromRegistry()
        End Set
    End Property

    Public ReadOnly Property Map_PROJ4 As String
        Get
            If _GeoImage Is Nothing Then Return ""
            Return _GeoImage.PROJ4
        End Get
    End Property

    Public ReadOnly Property Raster_FeatureSet As GIS.Vektorsatz
        Get
            ' Built lazily in the base map's projection for the state in _Bundesland. LAEA10
            ' selects GetLAEA10Features; every other raster type selects the TK25 features.
            If _Raster_FeatureSet Is Nothing Then
                Select Case RasterType
                    Case clsEnums.eRasterType.LAEA10
                        _Raster_FeatureSet = clsDesktopFunctions.GetLAEA10Features(_Bundesland.Bundesland, Map_PROJ4)
                    Case Else
                        _Raster_FeatureSet = clsDesktopFunctions.GetTK25Features(_Bundesland.Bundesland, Map_PROJ4, 0, False)


                End Select
            End If
            Return _Raster_FeatureSet
        End Get
    End Property

    Public Property IsShowInfos As Boolean
        Get
            Return _IsShowInfos
        End Get
        Set(value As Boolean)
            ' Turning this off also hides the info panel. Turning it on only lets a click or the
            ' menu open the panel for the hovered record.
            If _IsShowInfos <> value Then _IsShowInfos = value
            If _IsShowInfos = False Then SetInfosSichtbar(False)
        End Set
    End Property

    Public Property IsShowRasterInfo As Boolean
        Get
            Return _IsShowRasterInfo
        End Get
        Set(value As Boolean)
            ' Only stores the flag. Map_MouseMove reads it on every move to decide whether raster
            ' cells are highlighted.
            If _IsShowRasterInfo = value Then Exit Property
            _IsShowRasterInfo = value
        End Set
    End Property

    Public Property IsShowRaster As Boolean
        Get
            Return _IsShowRaster
        End Get
        Set(value As Boolean)
            If _IsShowRaster = value Then Exit Property
            _IsShowRaster = value
        End Set
    End Property

    Public Property AllowUserSelectBox As Boolean = True


#Region "Chart Properties"


    Public Property MaxLayers As Integer
        Get
            If OverviewMap Is Nothing Then Return _MaxLayers
            Return OverviewMap.MaxLayers
        End Get
        Set(value As Integer)
            _MaxLayers = value
            If OverviewMap IsNot Nothing Then OverviewMap.MaxLayers = value
        End Set
    End Property


    Public Property LayerProperties(ByVal LayerKey As String) As clsOverviewMapLayerProperties
        Get
            Return OverviewMap.LayerProperties(LayerKey)
        End Get
        Set(value As clsOverviewMapLayerProperties)
            OverviewMap.LayerProperties(LayerKey) = value
        End Set
    End Property


    ''' <summary>
    ''' The setter only flags the layer's properties. The map changes on the next RefreshMap, which
    ''' builds the layer if it is missing or stale.
    ''' </summary>
    Public Property LayerVisible(ByVal LayerKey As String) As Boolean
        Get
            Return LayerProperties(LayerKey).Sichtbar
        End Get
        Set(value As Boolean)
            If LayerVisible(LayerKey) = value Then Exit Property
            LayerProperties(LayerKey).Sichtbar = value
        End Set
    End Property


#End Region

#Region "Public Methods"

    Public Sub Fundpunkt_SetNew(ByVal xWGS84 As Double, ByVal yWGS84 As Double)
        ' Stores a new find point in WGS84, EPSG 4326. It is drawn after the next RefreshMap if
        ' Fundpunkt_Visible is set.
        _App.NetObjects.Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
    End Sub
    Private Sub Create_ContextMenu()

        If _App Is Nothing Then Exit Sub

        _Menue = New Standard.DevEx.clsContextMenu

        _ContextMenu = _Menue.MenueAnlegen(Map)


        ' The layer submenu is created empty. RefreshMap clears and refills it on every call with
        ' one submenu per layer.
        _Menue.UntermenuAnlegen(_ContextMenu, cMenu_Layer, "Kartenlayer", Nothing)
        ' This separator and the export separator carry IDs so ContextMenu_Vorbereiten can toggle
        ' them. Those set with 0 are always shown.
        _Menue.TrennerSetzen(cMenu_Layer_Seperator)

        _Menue.EintragAnlegen(_ContextMenu, cMenu_Show_Beobachtung, "Beobachtung anzeigen", Nothing, "Beobachtung anzeigen", AddressOf Menu_Clicked)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_Show_Infos, "Infos anzeigen", Nothing, "Infos anzeigen", AddressOf Menu_Clicked)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_Show_InMap, "In Karte anzeigen", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.MapMarker_Blau), "In Karte anzeigen", AddressOf Menu_Clicked)

        _Menue.TrennerSetzen(0)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_Change_Caption, "Beschriftung ändern...", Nothing, "Beschriftung ändern...", AddressOf Menu_Clicked)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_Change_Caption_Position, "Beschriftungsposition ändern", Nothing, "Beschriftungsposition ändern", AddressOf Menu_Clicked)

        _Menue.TrennerSetzen(0)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_SaveMap, "Karte speichern...", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Grafik_Speichern), "Karte speichern...", AddressOf Menu_Clicked)
        _Menue.TrennerSetzen(cMenu_Export_Seperator)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_ExportSaveLegend, "Legende speichern...", Nothing, "Legende speichern...", AddressOf Menu_Clicked)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_Change_Legende_Position, "Legendenposition ändern", Nothing, "Legendenposition ändern", AddressOf Menu_Clicked)

    End Sub

    Public Function Add_GUID_Daten(ByVal LayerKey As String, ByVal GUID_Daten As String) As Boolean

        Return OverviewMap.Add_GUID_Daten(LayerKey, GUID_Daten)

    End Function


    Public Function Add_Beobachtung(ByVal LayerKey As String, ByVal GUID_Daten As String, ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal ID_Art As Integer, ByVal ID_Nachweissicherheit As Integer, ByVal ID_Qualitaet As Integer, ByVal Jahr As Integer, ByVal MTB As Integer, ByVal Raster As Integer, ByVal LAEACellCode As Integer, LAEARaster As Integer, ID_Toleranz As Integer) As Boolean

        ' Callers pass ID_Toleranz last, but clsOverviewMap expects it right after the
        ' coordinates, so the argument order changes here. Keep this in mind when adding
        ' parameters.
        Return OverviewMap.Add_Beobachtung(LayerKey, GUID_Daten, xWGS84, yWGS84, ID_Toleranz, ID_Art, ID_Nachweissicherheit, ID_Qualitaet, Jahr, MTB, Raster, LAEACellCode, LAEARaster)

    End Function

    Public Function Add_Beobachtung(ByVal LayerKey As String, ByVal oData As clsBeobachtungData) As Boolean

        Return OverviewMap.Add_Beobachtung(LayerKey, oData.GUID_Daten, oData.xWGS84, oData.yWGS84, oData.ID_Toleranz, oData.ID_Art, oData.ID_Nachweissicherheit, oData.ID_Qualitaet, oData.Jahr, oData.MTB, oData.Raster, oData.LAEACellCode, oData.LAEARaster)

    End Function

    Public Function Add_Beobachtungen(ByVal LayerKey As String, ByVal oData As List(Of clsBeobachtungData), Optional ByRef nArt As Integer = 0) As Boolean
        ' Adds a batch and reports through nArt the species ID shared by every record. nArt is 0
        ' when the IDs differ or the list is empty. Example: IDs 7, 7, 9 give 7 after two records,
        ' then 0 at the third, and TestArt stops further checks.
        Dim tmp As Boolean = True
        Dim TestArt As Boolean = True
        Dim tmpArt As Integer = 0
        Dim tmpID_Art As Integer

        Dim count As Integer = 0

        ' Reset before the loop, so a cancel left over from an earlier run does not stop this one
        ' at once.
        OverviewMap.CancelRequested = False

        If IsShowProgressBar = True Then
            ' The bar runs from 0 to the record count with a step of 1, with cancel enabled.
            ShowProgress("Übertrage Beobachtungen... Bitte warten...", True, 0, oData.Count, 0)
        End If

        For Each tmpData As clsBeobachtungData In oData
            If TestArt Then
                If count = 0 Then
                    tmpArt = tmpData.ID_Art
                Else
                    tmpID_Art = tmpData.ID_Art
                    If tmpID_Art <> tmpArt Then
                        tmpArt = 0
                        TestArt = False
                    End If
                End If
            End If

            count += 1

            If IsShowProgressBar Then
                ' The flag is checked before the current record's step. A cancel picked up by the
                ' previous step's UebernimmAbbruch stops the loop here. Without the progress bar
                ' no cancel is ever read.
                If OverviewMap.CancelRequested Then
                    tmp = False
                    ' Only the cancel path closes the progress task. On normal completion it stays
                    ' open until a later CloseProgress, such as the one in RefreshMap's Finally.
                    CloseProgress()
                    Exit For
                End If

                PerformProgressStep()
            End If

            ' Once any add fails, tmp stays False for the rest of the batch, so True is returned
            ' only if every record was accepted and no cancel occurred.
            tmp = OverviewMap.Add_Beobachtung(LayerKey, tmpData.GUID_Daten, tmpData.xWGS84, tmpData.yWGS84, tmpData.ID_Toleranz, tmpData.ID_Art, tmpData.ID_Nachweissicherheit, tmpData.ID_Qualitaet, tmpData.Jahr, tmpData.MTB, tmpData.Raster, tmpData.LAEACellCode, tmpData.LAEARaster) AndAlso tmp
        Next

        nArt = tmpArt
        Return tmp

    End Function

    Public Sub Clear_Layer(ByVal LayerKey As String)
        ' Removes the data first, then the built map layer and its count. The map is not repainted
        ' here, so callers refresh afterwards, as Menu_Clicked does.
        OverviewMap.Clear_GUID_Daten(LayerKey)
        If _MapLayers.ContainsKey(LayerKey) Then
            Map.Ebenen.Remove(_MapLayers(LayerKey))
            _MapLayers.Remove(LayerKey)
            _MapLayerCounts.Remove(LayerKey)
        End If
    End Sub

    Public Sub Clear_All_Layers()

        ' Only data layers are removed from the map. The grid, selection, pointer and find-point
        ' layers stay, and RefreshMap restacks them.
        For Each tmpKartenebene As Kartenebene In _MapLayers.Values
            Map.Ebenen.Remove(tmpKartenebene)
        Next

        OverviewMap.Clear_All_Layers()

        _MapLayers.Clear()
        _MapLayerCounts.Clear()

    End Sub

    ''' <summary>
    ''' Steps the bar, copies a cancel request to clsOverviewMap, and every 31st call pumps messages
    ''' so the bar repaints and its cancel button can be clicked. The counter reaches 31, triggers
    ''' DoEvents and restarts at 0.
    ''' </summary>
    Private Sub PerformProgressStep()
        If _Progress IsNot Nothing Then
            _Progress.PerformStep()
        End If
        UebernimmAbbruch()

        _Counter += 1
        If _Counter > 30 Then
            System.Windows.Forms.Application.DoEvents()
            _Counter = 0
        End If

    End Sub

    Private Sub CloseProgress()
        ' Finish ends the visible task. Clearing the field lets the next ShowProgress start a
        ' fresh one instead of reusing a finished task.
        If _Progress IsNot Nothing Then
            _Progress.Finish()
        End If
        _Progress = Nothing
        System.Windows.Forms.Application.DoEvents()

    End Sub
    Private Sub ShowProgress(ByVal Label As String,
                             ByVal IsCancelEnabled As Boolean,
                             ByVal Progress_Min As Integer,
                             ByVal Progress_Max As Integer,
                             ByVal Progress_Value As Integer)
        Dim tmpProgress As Boolean = False

        ' Reuses a running task and only resets its texts, range and value. A new task is started
        ' only when none exists.
        If _Progress Is Nothing Then
            _Progress = Standard.BaseClasses.ProgressService.Start(New Standard.BaseClasses.clsProgressInfo())
            tmpProgress = True
        End If

        With _Progress
            .Title = _App.Version.AppTitle
            .InfoText = Label
            .MinValue = Progress_Min
            .MaxValue = Progress_Max
            .Value = Progress_Value
            .Increment = 1
            .AllowCancel = IsCancelEnabled
        End With

        ' Pumps messages once after starting, so a new progress window can appear before the
        ' following work blocks the thread.
        If tmpProgress = True Then
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub


    ' <summary>
    ' Karte neu zeichnen
    ' </summary>
    Public Function RefreshMap(Optional HideProgress As Boolean = False) As Boolean
        ' Rebuilds the displayed map: it picks the base map, prepares the internal layers,
        ' rebuilds stale data layers, picks the legend, restacks every layer and refills the layer
        ' submenu. It returns False only when no base map could be loaded; any exception is
        ' rethrown wrapped.
        Dim tmpSubMenu As DXSubMenuItem
        Dim tmpMenuPointKarte As DXSubMenuItem

        Dim tmpRefresh As Boolean = False
        Dim tmpGeoImage As String = ""
        Dim tmpMapFile As String = ""

        Dim ShowProg As Boolean = False

        Try
            OverviewMap.CancelRequested = False

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            If IsShowProgressBar And HideProgress = False Then
                ShowProg = True
                RaiseEvent ShowWaitBar("Erstelle Karte... Bitte warten...")
            End If
            System.Windows.Forms.Application.DoEvents()

            ' Drawing is paused until Finally resumes it, so the many layer changes below do not
            ' repaint one at a time.
            Map.ZeichnenAussetzen()

            ' Tag of the previous base map, compared further down to see whether the base map
            ' changed during this refresh.
            If _GeoImage IsNot Nothing Then tmpGeoImage = _GeoImage.Tag.ToString.Trim.ToLower

            _LastErrorMessage = ""

            If _App.Map.OverviewMap_ImageFile IsNot Nothing Then
                If _App.Map.OverviewMap_ImageFile.Trim <> "" Then tmpMapFile = _App.Map.OverviewMap_ImageFile.Trim
            End If

            ' Base map precedence: first the user image file, if allowed and set; then
            ' User_Bundesland; then the system state. Each step runs only while nothing has loaded
            ' yet. The state loaders always return True.
            If tmpRefresh = False Then
                If tmpMapFile.Trim <> "" Then
                    If AllowUserMaps Then tmpRefresh = Load_File(_App.Map.OverviewMap_ImageFile.Trim)
                End If
            End If

            If tmpRefresh = False Then
                If User_Bundesland IsNot Nothing Then tmpRefresh = Load_Bundesland(User_Bundesland, _App.Map.OverviewMap_MapType)
            End If

            If tmpRefresh = False Then
                tmpRefresh = Load_Bundesland(_App.System.Bundesland, _App.Map.OverviewMap_MapType)
            End If


            ' Without a base map nothing can be drawn. Finally still resumes drawing, closes the
            ' progress task and raises MapRefreshed.
            If _GeoImage Is Nothing Then
                CloseProgress()
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Return False
            End If


            SuspendLayout()

            If _GeoImage IsNot Nothing Then
                ' A different base map may use a different projection, so every layer is flagged
                ' invalid and rebuilt below in the new map's PROJ4.
                If _GeoImage.Tag.ToString.Trim.ToLower <> tmpGeoImage Then
                    For Each LayerKey As String In Me.OverviewMap.LayerKeys
                        OverviewMap.LayerProperties(LayerKey).IsValid = False
                    Next
                End If

            End If
            Map.Kartenbild = _GeoImage


            ' The grid layer is built once per base map, because the loaders set it to Nothing
            ' when they replace the map. It is not built while IsShowRaster is off.
            If _Ebene_Raster Is Nothing AndAlso IsShowRaster AndAlso Raster_FeatureSet IsNot Nothing Then
                _Ebene_Raster = _App.NetObjects.GISFunctions.AlsKartenebene(Raster_FeatureSet, cEbene_Raster, RasterColor, CSng(RasterWidth), Color.Empty, "Name", "Value")
            End If

            If _Ebene_RasterAuswahl Is Nothing Then _Ebene_RasterAuswahl = New Kartenebene(cEbene_RasterAuswahl)
            If _Ebene_RasterSymbol Is Nothing Then _Ebene_RasterSymbol = New Kartenebene(cEbene_RasterSymbol)
            If _Ebene_Auswahl Is Nothing Then _Ebene_Auswahl = New Kartenebene(cEbene_Auswahl)
            If _Ebene_Fundpunkt Is Nothing Then _Ebene_Fundpunkt = New Kartenebene(cEbene_Fundpunkt)
            ' The find-point layer is cleared and hidden on every refresh, and shown again only
            ' when a point is placed below.
            _Ebene_Fundpunkt.Markierungen.Clear()
            _Ebene_Fundpunkt.IstSichtbar = False

            ' A point at 0/0 counts as unset. The point is converted into the base map's system
            ' before it is placed.
            If Fundpunkt_Visible And (_App.NetObjects.Fundpunkt.X <> 0 Or _App.NetObjects.Fundpunkt.Y <> 0) Then
                Dim tmpCoordinate As NetTopologySuite.Geometries.Coordinate = _App.NetObjects.Fundpunkt.GetCoordinate(Map_PROJ4, Nothing)

                If tmpCoordinate IsNot Nothing Then
                    Dim tmpIcon As RessourcenFiles.eIcons16 = _App.Optionen.Options.FundpunktIcon
                    ' PunktLatLng takes latitude first, so the coordinate's Y comes before its X.
                    Dim oPosition As New PunktLatLng(tmpCoordinate.Y, tmpCoordinate.X)
                    Dim oMarkierung As New Markierung(oPosition)
                    oMarkierung.Bild = _App.NetObjects.RessourcenFiles.GetIcon(tmpIcon).ToBitmap()
                    oMarkierung.BildMittig = True
                    oMarkierung.HinweisZeigen = HinweisArt.Geschlossen
                    ' The marker takes no hits, so hovering it never counts as hovering a data
                    ' marker.
                    oMarkierung.NimmtTreffer = False

                    _Ebene_Fundpunkt.Markierungen.Add(oMarkierung)
                    _Ebene_Fundpunkt.IstSichtbar = True
                End If

            End If

            ' The raster highlight and pointer layers follow the grid's visibility, so hiding the
            ' grid hides them too.
            If _Ebene_Raster IsNot Nothing Then _Ebene_Raster.IstSichtbar = IsShowRaster
            _Ebene_RasterSymbol.IstSichtbar = _IsShowRaster
            _Ebene_RasterAuswahl.IstSichtbar = _IsShowRaster

            _Legend = Nothing
            ' Walks the layers in position order. Only visible layers are rebuilt or considered
            ' for the legend. Hidden layers keep their previous map layer, which is switched off
            ' below.
            For Each tmpLayerKey As String In OverviewMap.LayerKeysSortedPositions

                If LayerProperties(tmpLayerKey).Sichtbar Then
                    ' Rebuilt when the layer's data changed or after a map type or tolerance
                    ' change. Old entries are removed first, so the Add calls below never meet a
                    ' duplicate key.
                    If LayerProperties(tmpLayerKey).IsValid = False OrElse _MapLayersValid = False Then
                        _MapLayers.Remove(tmpLayerKey)
                        _MapLayerCounts.Remove(tmpLayerKey)
                        Dim tmpFeatureSet As GIS.Vektorsatz = OverviewMap.CreateFeatureSet(tmpLayerKey, Map_PROJ4, MapType, Genauigkeit, RasterType)
                        If tmpFeatureSet IsNot Nothing Then
                            Dim tmpKartenebene As Kartenebene = OverviewMap.AlsKartenebene(tmpLayerKey, tmpFeatureSet, MapType)
                            If tmpKartenebene IsNot Nothing Then
                                _MapLayers.Add(tmpLayerKey, tmpKartenebene)
                                _MapLayerCounts.Add(tmpLayerKey, tmpFeatureSet.AnzahlZeilen)
                            End If
                            ' The feature set is disposed once it has been converted, after its
                            ' row count has been recorded.
                            tmpFeatureSet.Dispose()

                        End If
                    End If

                    ' Only the first visible layer in position order that yields a legend sets it.
                    ' Later layers are skipped.
                    If _Legend Is Nothing Then
                        _Legend = LegendeErzeugen(tmpLayerKey, 1)
                        If _Legend IsNot Nothing Then _LegendLayerKey = tmpLayerKey
                    End If
                End If

            Next

            _MapLayersValid = True


            ' Hidden layers keep their built map layer but are switched off here. Visible ones are
            ' switched back on.
            For Each tmpLayerKey As String In OverviewMap.LayerKeys
                If _MapLayers.ContainsKey(tmpLayerKey) Then
                    _MapLayers(tmpLayerKey).IstSichtbar = LayerProperties(tmpLayerKey).Sichtbar
                End If
            Next

            ' Restacks the map from scratch, which also inserts newly built layers in their
            ' positions.
            CheckLayerPositions()


            If _ContextMenu IsNot Nothing Then
                ' The layer submenu is rebuilt from scratch. Each layer's submenu is tagged
                ' 1008_LayerKey, and its child entries carry the action prefixes that Menu_Clicked
                ' decodes.
                tmpSubMenu = TryCast(_Menue.Eintrag(cMenu_Layer), DXSubMenuItem)
                If tmpSubMenu IsNot Nothing Then
                    tmpSubMenu.Items.Clear()

                    For Each tmpLayerKey As String In OverviewMap.LayerKeys
                        tmpMenuPointKarte = New DXSubMenuItem(LayerProperties(tmpLayerKey).Bezeichnung)
                        tmpMenuPointKarte.Tag = cMenu_Layer.ToString & "_" & tmpLayerKey
                        tmpMenuPointKarte.SuperTip = New SuperToolTip
                        tmpMenuPointKarte.SuperTip.Items.Add(tmpLayerKey)

                        tmpSubMenu.Items.Add(tmpMenuPointKarte)

                        AddContextMenuLayerItems(tmpLayerKey, tmpMenuPointKarte)
                    Next


                End If

            End If

            ResumeLayout()
            Return True

        Catch ex As Exception
            ' Wraps any failure. Callers receive the German message with the original error as
            ' InnerException.
            Throw New Exception("Die Karte konnte nicht erfolgreich aktualisiert werden.", ex)

        Finally
            ' Runs on every exit, including the early False return: drawing resumes, the progress
            ' task is finished, the wait bar closes if it was opened, and MapRefreshed is raised.
            Map.ZeichnenFortsetzen(True)
            CloseProgress()
            If ShowProg Then
                RaiseEvent CloseWaitBar()
            End If
            RaiseEvent MapRefreshed()

            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            System.Windows.Forms.Application.DoEvents()

            ResumeLayout()
        End Try

    End Function

    ''' <summary>
    ''' 16x16 icon for the layer list, chosen by map type. Only find-point maps use the layer's own
    ''' icon settings; types not listed return Nothing.
    ''' </summary>
    Private Function GetLayerImage(ByVal LayerKey As String) As System.Drawing.Image
        Select Case MapType
            Case clsEnums.eMapType.Anzahl_Arten
                Return _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.MarkierungKlein_Kreis_fehlt)
            Case clsEnums.eMapType.Anzahl_Beobachtungen
                Return _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.MarkierungKlein_Kreis_fehlt)
            Case clsEnums.eMapType.Fundpunktkarte
                ' A custom icon file wins over the generated coloured point. The loaded image is
                ' disposed at End Using, which releases the file that Image.FromFile holds open.
                If IO.File.Exists(LayerProperties(LayerKey).Icon_File) Then
                    Using tmp As Image = Image.FromFile(LayerProperties(LayerKey).Icon_File)
                    Dim tmpOut As New Bitmap(16, 16)
                    Using g = Graphics.FromImage(tmpOut)
                        g.InterpolationMode = InterpolationMode.HighQualityBicubic
                        ' The icon is scaled to 13x13 at offset 2,2 inside the 16x16 bitmap,
                        ' leaving a margin around it.
                        g.DrawImage(tmp, 2, 2, 13, 13)
                    End Using
                    Return tmpOut
                    End Using
                Else
                    Dim tmp As Image = Me._App.NetObjects.RessourcenFiles.GetImage(LayerProperties(LayerKey).Icon_Farbe, RessourcenFiles.eFundpunkteSize.Size_10, LayerProperties(LayerKey).Icon_Verlauf)
                    Dim tmpOut As New Bitmap(16, 16)
                    Using g = Graphics.FromImage(tmpOut)
                        g.InterpolationMode = InterpolationMode.HighQualityBicubic
                        g.DrawImage(tmp, 2, 2, 13, 13)
                    End Using

                    Return tmpOut
                End If
            Case clsEnums.eMapType.Zeitraumkarte_Diagramm
                Return _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.MarkierungKlein_Gleichseitiges_Dreieck_fehlt)
            Case clsEnums.eMapType.Zeitraumkarte_Icons
                Return _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.MarkierungKlein_Gleichseitiges_Dreieck_fehlt)
            Case clsEnums.eMapType.Nachweissicherheit
                Return _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Raster_fehlt)
            Case Else
                Return Nothing

        End Select
    End Function

    ' <summary>
    ' Neuen Menüpunkt anlegen
    ' </summary>
    ' <param name="Ziel">Ziel-Menüpunkt</param>
    ' <param name="Kennung">ME-Kennung zur Sortierung</param>
    ' <param name="Beschriftung">Menüpunkt-Beschriftung</param>
    ' <param name="Hinweis">Hinweis-Text</param>
    ' <param name="Trenner">Trennerstrich benötigt?</param>
    ' <returns>DXMenuItem</returns>
    Private Function LayerEintragAnlegen(ByVal Ziel As DXSubMenuItem, ByVal Kennung As String, ByVal Beschriftung As String, ByVal Hinweis As String, ByVal Trenner As Boolean) As DXMenuItem
        ' Creates a clickable entry whose tag carries the action and layer key. All such entries
        ' share Menu_Clicked, which decodes the tag.
        Dim tmpMenuItem As DXMenuItem

        tmpMenuItem = New DXMenuItem(Beschriftung)
        tmpMenuItem.Tag = Kennung
        tmpMenuItem.BeginGroup = Trenner
        ' A tooltip is added only for non-blank hints. The layer entries pass their layer key as
        ' the hint.
        If Hinweis IsNot Nothing AndAlso Hinweis.Trim <> "" Then
            tmpMenuItem.SuperTip = New SuperToolTip
            tmpMenuItem.SuperTip.Items.Add(Hinweis)
        End If
        AddHandler tmpMenuItem.Click, AddressOf Menu_Clicked

        Ziel.Items.Add(tmpMenuItem)

        Return tmpMenuItem

    End Function

    Private Sub AddContextMenuLayerItems(ByVal LayerKey As String, oItem_Layer As DXSubMenuItem)
        If oItem_Layer Is Nothing Then Exit Sub

        LayerEintragAnlegen(oItem_Layer, cMenu_Layer_Visible_On.ToString & "_" & LayerKey, "Layer einschalten", LayerKey, False)
        LayerEintragAnlegen(oItem_Layer, cMenu_Layer_Visible_Off.ToString & "_" & LayerKey, "Layer ausschalten", LayerKey, False)

        ' The move entries appear only when there are at least two layers and MaxLayers is above
        ' 1.
        If OverviewMap.LayerKeys.Count > 1 And _MaxLayers > 1 Then
            LayerEintragAnlegen(oItem_Layer, cMenu_Layer_Top.ToString & "_" & LayerKey, "Layer nach ganz oben", LayerKey, True)
            LayerEintragAnlegen(oItem_Layer, cMenu_Layer_Up.ToString & "_" & LayerKey, "Layer nach oben", LayerKey, False)
            LayerEintragAnlegen(oItem_Layer, cMenu_Layer_Down.ToString & "_" & LayerKey, "Layer nach unten", LayerKey, False)
            LayerEintragAnlegen(oItem_Layer, cMenu_Layer_Bottom.ToString & "_" & LayerKey, "Layer nach ganz unten", LayerKey, False)

        End If

        ' Remove and Properties each start their own menu group.
        LayerEintragAnlegen(oItem_Layer, cMenu_Layer_Remove.ToString & "_" & LayerKey, "Layer entfernen", LayerKey, True)
        LayerEintragAnlegen(oItem_Layer, cMenu_Layer_Properties.ToString & "_" & LayerKey, "Eigenschaften", LayerKey, True)

    End Sub


    ' <summary>
    ' Bestimmt die Größe des Fundpunktes abhängig von der Symbolgröße des Layers
    ' </summary>
    Private Function GetFundpunktSize(ByVal LayerKey As String) As Integer
        ' The selection circle is slightly larger than the layer's point symbol so it surrounds
        ' it. Example: Size_10 gives 12 px and Size_8 gives 10 px. From Size_16 up the sizes
        ' match; unknown sizes give 14.
        Select Case LayerProperties(LayerKey).Icon_Groesse
            Case RessourcenFiles.eFundpunkteSize.Size_8
                Return 10
            Case RessourcenFiles.eFundpunkteSize.Size_10
                Return 12
            Case RessourcenFiles.eFundpunkteSize.Size_12
                Return 14
            Case RessourcenFiles.eFundpunkteSize.Size_16
                Return 16
            Case RessourcenFiles.eFundpunkteSize.Size_18
                Return 18
            Case RessourcenFiles.eFundpunkteSize.Size_20
                Return 20
            Case RessourcenFiles.eFundpunkteSize.Size_24
                Return 24
            Case RessourcenFiles.eFundpunkteSize.Size_28
                Return 28
            Case RessourcenFiles.eFundpunkteSize.Size_32
                Return 32
            Case RessourcenFiles.eFundpunkteSize.Size_36
                Return 36
            Case Else
                Return 14
        End Select
    End Function
    Private Shared Function AufAusgabe(Stelle As Point, Bildflaeche As Rectangle, Faktor As Double) As Point
        ' Maps a control pixel to the export bitmap: it takes the offset from the image area's
        ' corner and scales it. Example: point (110, 60), area starting at (10, 20) and factor 2
        ' give (200, 80).
        AufAusgabe = New Point(CInt((Stelle.X - Bildflaeche.Left) * Faktor), CInt((Stelle.Y - Bildflaeche.Top) * Faktor))
    End Function
    Private Function RahmenGehoertDazu() As Boolean
        ' The map's frame is shown only while the caption or legend is being placed.
        Return _MapModus = eMapModus.CaptionPosition OrElse _MapModus = eMapModus.LegendPosition
    End Function
    Private Function ImKartenbild(Stelle As Point, Masse As Size) As Point
        ' Clamps a box so it lies inside the image area, keeping it on the left or top edge when
        ' it is larger than the area. Example: area 400x300 at 0,0 and a 100x20 box at (350, 290)
        ' give (300, 280). An empty area returns the point unchanged.
        Dim Flaeche As Rectangle = Map.Bildflaeche
        If Flaeche.Width <= 0 OrElse Flaeche.Height <= 0 Then Return Stelle

        Dim nLeft As Integer = Math.Max(Flaeche.Left, Math.Min(Stelle.X, Flaeche.Right - Masse.Width))
        Dim nTop As Integer = Math.Max(Flaeche.Top, Math.Min(Stelle.Y, Flaeche.Bottom - Masse.Height))

        If nLeft < Flaeche.Left Then nLeft = Flaeche.Left
        If nTop < Flaeche.Top Then nTop = Flaeche.Top
        Return New Point(nLeft, nTop)
    End Function
    Private Function CaptionMasse() As Size
        ' Measured on a throwaway 1x1 bitmap, because no paint Graphics exists outside Paint. A
        ' blank caption gives Size.Empty, so clamping then uses only the point.
        If Caption_Text.Trim = "" Then Return Size.Empty
        Using bmp = New Bitmap(1, 1)
            Using grafik = Graphics.FromImage(bmp)
                Return Size.Ceiling(grafik.MeasureString(Caption_Text, _Caption_Font))
            End Using
        End Using
    End Function

    Private Function LegendeErzeugen(ByVal LayerKey As String, Optional ByVal Vergroesserung As Double = 1) As System.Drawing.Image
        ' Uses the caption font. A scale other than 1 builds a scaled copy, which Finally
        ' disposes; the shared caption font itself is never disposed here.
        If LayerKey.Trim = "" Then Return Nothing

        Dim tmpSchriftart As Font = _Caption_Font
        Dim tmpEigeneSchriftart As Boolean = False
        If Vergroesserung <> 1 AndAlso _Caption_Font IsNot Nothing Then
            tmpSchriftart = New Font(_Caption_Font.FontFamily, CSng(_Caption_Font.Size * Vergroesserung), _Caption_Font.Style, _Caption_Font.Unit)
            tmpEigeneSchriftart = True
        End If

        Try
            ' Only time-span and detection-certainty maps have a legend, rendered at 96 dpi. Other
            ' types return Nothing, which leaves _Legend empty and hides the legend menu entries.
            Select Case MapType
                Case clsEnums.eMapType.Zeitraumkarte_Diagramm, clsEnums.eMapType.Zeitraumkarte_Icons
                    Return OverviewMap.GetZeitraumLegende(LayerKey, tmpSchriftart, LayerProperties(LayerKey).Diagramm_Farbe, MapType, 96)
                Case clsEnums.eMapType.Nachweissicherheit
                    Return OverviewMap.GetNachweissicherheitLegende(LayerKey, tmpSchriftart, 96)
                Case Else
                    Return Nothing
            End Select
        Finally
            If tmpEigeneSchriftart Then tmpSchriftart.Dispose()
        End Try

    End Function

    Private Sub CheckLayerPositions()
        ' Stacks the layers in a fixed order: grid first, data layers by position, then raster
        ' highlight, raster pointer, hover selection and find point last. RefreshMap calls it
        ' after the layers are rebuilt, so every layer is re-added.
        Map.Ebenen.Clear()

        If _Ebene_Raster IsNot Nothing Then
            Map.Ebenen.Add(_Ebene_Raster)
        End If

        For Each LayerKey As String In OverviewMap.LayerKeysSortedPositions
            If _MapLayers.ContainsKey(LayerKey) Then
                Map.Ebenen.Add(_MapLayers(LayerKey))
            End If
        Next

        If _Ebene_RasterAuswahl IsNot Nothing Then Map.Ebenen.Add(_Ebene_RasterAuswahl)
        If _Ebene_RasterSymbol IsNot Nothing Then Map.Ebenen.Add(_Ebene_RasterSymbol)
        If _Ebene_Auswahl IsNot Nothing Then Map.Ebenen.Add(_Ebene_Auswahl)
        If _Ebene_Fundpunkt IsNot Nothing Then Map.Ebenen.Add(_Ebene_Fundpunkt)

    End Sub


    ''' <summary>
    ''' Loads the state map for the given state and map type, unless the current base map already is
    ''' that one. The tag key joins the two enum numbers with an underscore, for example 5_2 for
    ''' values 5 and 2.
    ''' </summary>
    Private Function Load_Bundesland(ByVal Bundesland As Standard.BaseClasses.Enums.eBundeslaender, Optional ByVal MapType As Standard.BaseClasses.Enums.eBundeslandMaps = 0) As Boolean

        If _Bundesland Is Nothing Then
            _Bundesland = New GIS.clsBundesland(Bundesland)
            _GeoImage = Nothing
        End If

        _Bundesland.CheckMapType(Bundesland, MapType)

        ' Key built from the request and compared with the current base map's tag. On a match
        ' nothing is reloaded and True is returned.
        Dim tmpNumKey As String = CInt(Bundesland).ToString & "_" & CInt(MapType).ToString

        If _GeoImage IsNot Nothing Then
            If _GeoImage.Tag.ToString = tmpNumKey Then Return True
        End If
        If _Bundesland.Bundesland <> Bundesland Then
            _Bundesland = New GIS.clsBundesland(Bundesland)
            _GeoImage = Nothing
        End If

        ' A map type of 0 keeps the state's current map type.
        If _Bundesland.MapType <> MapType And MapType > 0 Then
            _Bundesland.MapType = MapType
            _GeoImage = Nothing
        End If


        ' In every other case the old base map and grid are dropped, because the grid features are
        ' projected into the old map's system.
        Map.Kartenbild = Nothing
        If _Ebene_Raster IsNot Nothing Then Map.Ebenen.Remove(_Ebene_Raster)
        _Ebene_Raster = Nothing
        If _Raster_FeatureSet IsNot Nothing Then
            _Raster_FeatureSet.Dispose()
            _Raster_FeatureSet = Nothing
        End If

        ' The key is rebuilt from the state object, so with map type 0 the stored map type ends up
        ' in the tag, not the requested 0.
        tmpNumKey = CInt(_Bundesland.Bundesland).ToString & "_" & CInt(_Bundesland.MapType).ToString

        _GeoImage = _Bundesland.Map
        _GeoImage.Tag = tmpNumKey


        ' The map and splitter stay hidden until a base map exists.
        SetEnabled(True)
        Return True
    End Function
    ''' <summary>
    ''' Same steps as the enum overload, but it adopts the given state object instead of creating
    ''' one, so that object's settings are used as they are.
    ''' </summary>
    Private Function Load_Bundesland(ByVal Bundesland As GIS.clsBundesland, Optional ByVal MapType As Standard.BaseClasses.Enums.eBundeslandMaps = 0) As Boolean

        If _Bundesland Is Nothing Then
            _Bundesland = Bundesland
            _GeoImage = Nothing
        End If

        _Bundesland.CheckMapType(Bundesland.Bundesland, MapType)

        Dim tmpNumKey As String = CInt(Bundesland.Bundesland).ToString & "_" & CInt(MapType).ToString

        If _GeoImage IsNot Nothing Then
            If _GeoImage.Tag.ToString = tmpNumKey Then Return True
        End If
        If _Bundesland.Bundesland <> Bundesland.Bundesland Then
            _Bundesland = Bundesland
            _GeoImage = Nothing
        End If

        If _Bundesland.MapType <> MapType And MapType > 0 Then
            _Bundesland.MapType = MapType
            _GeoImage = Nothing
        End If


        Map.Kartenbild = Nothing
        If _Ebene_Raster IsNot Nothing Then Map.Ebenen.Remove(_Ebene_Raster)
        _Ebene_Raster = Nothing
        If _Raster_FeatureSet IsNot Nothing Then
            _Raster_FeatureSet.Dispose()
            _Raster_FeatureSet = Nothing
        End If

        tmpNumKey = CInt(_Bundesland.Bundesland).ToString & "_" & CInt(_Bundesland.MapType).ToString

        _GeoImage = _Bundesland.Map
        _GeoImage.Tag = tmpNumKey
        SetEnabled(True)
        Return True
    End Function

    ''' <summary>
    ''' Loads a user georeferenced image as the base map. It returns False when the file is missing
    ''' or yields no image, and RefreshMap then falls back to the state maps. The tag is the
    ''' trimmed, lower-cased path.
    ''' </summary>
    Private Function Load_File(ByVal Filename As String) As Boolean
        Dim oGeorefImage As GIS.clsGeoRefImage

        If IO.File.Exists(Filename) = False Then Return False

        ' Names containing .mbregdat skip the loading block; the method only enables the map and
        ' returns True.
        If Filename.Trim.ToLower.Contains(".mbregdat") = False Then
            Dim tmpID As String = Filename.Trim.ToLower


            If _GeoImage IsNot Nothing Then
                If _GeoImage.Tag.ToString = tmpID Then Return True
            End If

            ' The raster grid needs a state even under a user map, so the system state is used
            ' when none is set.
            If _Bundesland Is Nothing Then _Bundesland = New GIS.clsBundesland(_App.System.Bundesland)

            oGeorefImage = New GIS.clsGeoRefImage(Filename, 2000, False)

            If oGeorefImage IsNot Nothing Then
                If oGeorefImage.Image Is Nothing Then
                    System.Threading.Thread.Sleep(2000)
                    Return False
                End If

                _GeoImage = oGeorefImage
                _GeoImage.Tag = tmpID

                Map.Kartenbild = Nothing
                If _Ebene_Raster IsNot Nothing Then Map.Ebenen.Remove(_Ebene_Raster)
                _Ebene_Raster = Nothing
                If _Raster_FeatureSet IsNot Nothing Then
                    _Raster_FeatureSet.Dispose()
                    _Raster_FeatureSet = Nothing
                End If
            Else
                System.Threading.Thread.Sleep(2000)
                Return False
            End If
        End If

        SetEnabled(True)
        Return True
    End Function

    Public Sub SetMapRegionIcon(ByVal Item As GIS.clsRasterItem)
        ' Uses the mean of the cell's four corners. Example: corners (0,0), (10,0), (10,10) and
        ' (0,10) give (5,5).
        Dim oPoint As NetTopologySuite.Geometries.Point = _App.NetObjects.CreatePoint((Item.X1 + Item.X2 + Item.X3 + Item.X4) / 4, (Item.Y1 + Item.Y2 + Item.Y3 + Item.Y4) / 4)
        SetMapRegionIcon(oPoint, Item.PROJ4)
    End Sub
    Public Sub SetMapRegionIcon(ByVal Point As NetTopologySuite.Geometries.Point, ByVal PointPROJ4 As String)
        If _Ebene_RasterSymbol Is Nothing Then _Ebene_RasterSymbol = New Kartenebene(cEbene_RasterSymbol)

        Dim dX = Point.X
        Dim dY = Point.Y
        _App.NetObjects.CoordSys.FromPROJ4String(PointPROJ4)
        ' Projects only when the point's system differs from the base map's. FromPROJ4String first
        ' loads the point's system into the shared CoordSys that IsEqual compares.
        If _App.NetObjects.CoordSys.IsEqual(Map_PROJ4) = False Then _App.NetObjects.Projection.ProjectPoint(dX, dY, PointPROJ4, Map_PROJ4)

        Dim oPosition As New PunktLatLng(dY, dX)
        Dim oMarkierung As New Markierung(oPosition)
        oMarkierung.Bild = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Zeiger)
        oMarkierung.BildMittig = True
        oMarkierung.HinweisZeigen = HinweisArt.Geschlossen
        oMarkierung.NimmtTreffer = False

        ' Replaces the previous pointer, so at most one is shown. The map is not invalidated here,
        ' so it appears on the next repaint.
        _Ebene_RasterSymbol.Markierungen.Clear()
        _Ebene_RasterSymbol.Markierungen.Add(oMarkierung)

    End Sub

    Private Sub Map_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseClick
        ' A left click opens the info panel for the marker under the mouse, when IsShowInfos
        ' allows it.
        If e.Button <> MouseButtons.Left Then Exit Sub
        If _Selection_GUID_Daten.Trim <> "" And _IsShowInfos Then
            Daten_Info.GUID_Daten = _Selection_GUID_Daten
            SetInfosSichtbar(True)
        End If

    End Sub

    Private Sub Map_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseDown
        Select Case e.Button
            Case MouseButtons.Left
                Select Case _MapModus
                    Case eMapModus.Map
                        ' A rubber band starts only from plain map mode. The raster highlight is
                        ' cleared so it is not left standing under the band.
                        If AllowUserSelectBox Then
                            _User_Point_Start = e.Location
                            _User_Rect = Nothing
                            _MapModus = eMapModus.UserRect

                            LeereRasterAuswahl()
                        End If
                End Select
        End Select
    End Sub

    Private Sub Map_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseMove
        ' Raised on every move in every mode, with x from Lng and y from Lat in the base map's
        ' system.
        Dim tmpKoordinate As PunktLatLng = Map.NachKoordinate(e.X, e.Y)

        RaiseEvent MouseMove(New NetTopologySuite.Geometries.Coordinate(tmpKoordinate.Lng, tmpKoordinate.Lat), _GeoImage.PROJ4)

        Select Case _MapModus
            Case eMapModus.Map
                Dim tmpTreffer As Object = Map.ZeichenUnter(e.X, e.Y)
                ' A data marker takes precedence. When one is hit, or raster info is off, the
                ' raster highlight is cleared instead of being updated.
                If Not Check_Selection_Data(tmpTreffer) AndAlso _IsShowRaster AndAlso _IsShowRasterInfo Then
                    Check_Selection_Raster(tmpTreffer)
                Else
                    LeereRasterAuswahl()
                End If

            Case eMapModus.UserRect
                ' Normalizes the band so any drag direction works. Example: start (100, 80) and
                ' mouse at (60, 120) give X 60, Y 80 and a 40x40 size.
                _User_Rect.Width = Math.Abs(e.X - _User_Point_Start.X)
                _User_Rect.Height = Math.Abs(e.Y - _User_Point_Start.Y)
                _User_Rect.X = Math.Min(e.X, _User_Point_Start.X)
                _User_Rect.Y = Math.Min(e.Y, _User_Point_Start.Y)
                Map.Invalidate()
            Case eMapModus.CaptionPosition
                ' The preview is clamped with the current caption size, so the box never leaves
                ' the image area.
                _Temp_Position = ImKartenbild(e.Location, CaptionMasse())
                Map.Invalidate()
            Case eMapModus.LegendPosition
                _Temp_Position = ImKartenbild(e.Location, If(_Legend Is Nothing, Size.Empty, _Legend.Size))
                Map.Invalidate()
        End Select
    End Sub

    Private Sub LeereRasterAuswahl()
        ' Clears only when something is highlighted.
        If _Ebene_RasterAuswahl Is Nothing Then Exit Sub
        If _Ebene_RasterAuswahl.Vielecke.Count = 0 Then Exit Sub
        _Ebene_RasterAuswahl.Vielecke.Clear()

    End Sub

    Private Function Check_Selection_Data(ByVal Getroffen As Object) As Boolean
        Dim tmpMarker As Markierung = TryCast(Getroffen, Markierung)
        Dim tmpGUID_Daten As String
        Dim oKartenebene As Kartenebene

        ' The selection is reset on every call, so moving off a marker clears both the highlight
        ' and the GUID.
        _Ebene_Auswahl.Markierungen.Clear()
        _Selection_GUID_Daten = ""

        If tmpMarker Is Nothing Then Return False
        ' The marker's Tag carries the record GUID. Untagged markers are not data.
        tmpGUID_Daten = CStr(Standard.Components.clsGlobalFunctions.NZ(tmpMarker.Tag, ""))
        If tmpGUID_Daten.Trim = "" Then Return False

        oKartenebene = Map.EbeneVonTreffer
        If oKartenebene Is Nothing Then Return False


        Dim tmpName As String = oKartenebene.Name
        ' Only markers on built data layers count. The hit layer's Name must equal its key in
        ' _MapLayers, which also excludes the internal layers.
        If Not _MapLayers.ContainsKey(tmpName) Then Return False

        _Selection_GUID_Daten = tmpGUID_Daten

        ' The highlight is a circle slightly larger than the layer's symbol, drawn on the
        ' selection layer in SelectionColor.
        Dim tmpGroesse As Integer = GetFundpunktSize(tmpName)
        Dim oMarkierung As New Markierung(tmpMarker.Position)
        oMarkierung.Art = Nadelart.Kreis
        oMarkierung.Farbe = SelectionColor
        oMarkierung.Groesse = New Size(tmpGroesse, tmpGroesse)
        oMarkierung.HinweisZeigen = HinweisArt.Geschlossen
        oMarkierung.NimmtTreffer = False
        _Ebene_Auswahl.Markierungen.Add(oMarkierung)

        RaiseEvent OverDataItem(_Selection_GUID_Daten)
        Return True

    End Function

    Private Function Check_Selection_Raster(ByVal Getroffen As Object) As Boolean
        Dim tmpBox As Vieleck = TryCast(Getroffen, Vieleck)
        Dim ID_Raster As Integer

        ' Without a grid layer there are no cells to match.
        If _Ebene_Raster Is Nothing Then Return False


        ' Grid cell polygons carry their numeric raster ID in Tag. A missing or non-numeric tag
        ' means the mouse is off the grid.
        If tmpBox IsNot Nothing AndAlso IsNumber(tmpBox.Tag) Then
            ID_Raster = CInt(tmpBox.Tag)
        Else
            ' Leaving the grid clears the highlight and tooltip once and raises OverRasterItem
            ' with Nothing. The result is True either way.
            If _Selection_RasterItem IsNot Nothing Then
                LeereRasterAuswahl()
                _Selection_RasterItem = Nothing
                ToolTipController.SetToolTip(Map, "")
                RaiseEvent OverRasterItem(Nothing)
            End If
            Return True
        End If

        ' While the mouse stays in the same cell nothing is redrawn and no event fires, so the
        ' lookup and tooltip work happen once per cell.
        If _Selection_RasterItem IsNot Nothing AndAlso IsNumber(_Selection_RasterItem.Value) AndAlso ID_Raster = CInt(_Selection_RasterItem.Value) Then Return True

        _Ebene_RasterAuswahl.Vielecke.Clear()
        ' A copy of the cell outline, unfilled and without hits, so it neither hides the cell nor
        ' steals hits from it.
        Dim oVieleck As New Vieleck(tmpBox.Punkte)
        oVieleck.Linienfarbe = Me.RasterSelectionColor
        oVieleck.Linienstaerke = CSng(RasterWidth + 0.2)
        oVieleck.IstGefuellt = False
        oVieleck.NimmtTreffer = False
        _Ebene_RasterAuswahl.Vielecke.Add(oVieleck)


        ' The item lookup must use the same raster type as the grid, because the ID was read from
        ' the grid's polygons.
        Select Case RasterType
            Case clsEnums.eRasterType.LAEA10
                _Selection_RasterItem = _App.NetObjects.GISFunctions.GetLAEA10Item(ID_Raster)
            Case Else
                _Selection_RasterItem = _App.NetObjects.GISFunctions.GetTK25Item(ID_Raster)
        End Select

        If _Selection_RasterItem IsNot Nothing Then
            ' The tooltip shows Value: Name, or only Name when Value is blank.
            If _Selection_RasterItem.Value.Trim <> "" Then
                ToolTipController.SetToolTip(Map, _Selection_RasterItem.Value.Trim & ": " & _Selection_RasterItem.Name)
            Else
                ToolTipController.SetToolTip(Map, _Selection_RasterItem.Name)
            End If
        End If

        RaiseEvent OverRasterItem(_Selection_RasterItem)
        Return True

    End Function

    Private Sub Map_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseUp
        Select Case e.Button
            Case MouseButtons.Left
                Select Case _MapModus
                    Case eMapModus.UserRect
                        ' Needs movement on both axes. A click, or a purely horizontal or vertical
                        ' drag, raises nothing.
                        If _User_Point_Start.X <> e.X And _User_Point_Start.Y <> e.Y Then
                            Dim PointUTM1 As PunktLatLng = Map.NachKoordinate(_User_Point_Start.X, _User_Point_Start.Y)
                            Dim Point2UTM As PunktLatLng = Map.NachKoordinate(e.X, e.Y)
                            ' Both corners are converted to map coordinates and reduced to the
                            ' minimum and maximum of each axis, whatever the drag direction.
                            RaiseEvent SelectBoxFinal(Math.Min(PointUTM1.Lng, Point2UTM.Lng), Math.Min(PointUTM1.Lat, Point2UTM.Lat), Math.Max(PointUTM1.Lng, Point2UTM.Lng), Math.Max(PointUTM1.Lat, Point2UTM.Lat), _GeoImage.PROJ4)
                        End If
                        ' Always returns to map mode and repaints, which removes the band.
                        _User_Point_Start = Nothing
                        _User_Rect = Nothing
                        _MapModus = eMapModus.Map
                        Map.RahmenZeigen = RahmenGehoertDazu()
                        Map.Invalidate()
                    Case eMapModus.CaptionPosition
                        ' Assigning the property saves all positions to the registry and repaints.
                        Caption_Position = ImKartenbild(_Temp_Position, CaptionMasse())
                        _MapModus = eMapModus.Map
                        Map.RahmenZeigen = RahmenGehoertDazu()
                        Map.Invalidate()
                    Case eMapModus.LegendPosition
                        Legend_Position = ImKartenbild(_Temp_Position, If(_Legend Is Nothing, Size.Empty, _Legend.Size))
                        _MapModus = eMapModus.Map
                        Map.RahmenZeigen = RahmenGehoertDazu()
                        Map.Invalidate()
                    Case Else
                End Select
            Case MouseButtons.Right
                ' Entry visibility and enabled states are set just before showing, from the
                ' current hover state and legend.
                If IsShowContextMenu = False OrElse _ContextMenu Is Nothing Then Exit Sub
                ContextMenu_Vorbereiten()

                _ContextMenu.ShowPopup(Map, e.Location)
        End Select
    End Sub
    Private Sub Map_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Map.MouseDoubleClick

        ' Acts on the cell last hovered, which a preceding mouse move must have set.
        If _Selection_RasterItem IsNot Nothing Then
            RaiseEvent RasterItemDoubleClick(_Selection_RasterItem)
        End If

    End Sub
    Private Sub Map_Paint(sender As Object, e As PaintEventArgs) Handles Map.Paint
        ' The band is drawn first, so the caption and legend are painted over it.
        Select Case _MapModus
            Case eMapModus.UserRect
                Using pen = New Pen(_User_Pen_Color) With {.DashStyle = _User_Pen_DashStyle, .Width = _User_Pen_Width}
                    e.Graphics.DrawRectangle(pen, _User_Rect)
                End Using

        End Select

        Select Case _MapModus
            Case eMapModus.Map, eMapModus.UserRect
                If OverviewMap IsNot Nothing Then
                    If Caption_Text.Trim <> "" Then
                        Using tmpPinsel = New SolidBrush(_Caption_Color)
                            e.Graphics.DrawString(Caption_Text, _Caption_Font, tmpPinsel, ImKartenbild(_Caption_Position, CaptionMasse()))
                        End Using
                    End If

                End If

                ' The legend appears only while the automatic legend option is on.
                If _Legend IsNot Nothing And _App.Optionen.MapViewSettings.IsAutoMapLegend Then
                    e.Graphics.DrawImage(_Legend, New Rectangle(ImKartenbild(_Legend_Position, _Legend.Size), _Legend.Size))
                End If
            ' During caption placement the caption is drawn at the preview position inside a red
            ' frame of its measured size.
            Case eMapModus.CaptionPosition
                If OverviewMap IsNot Nothing Then
                    If Caption_Text.Trim <> "" Then
                        Dim tmpSize = e.Graphics.MeasureString(Caption_Text, _Caption_Font)
                        e.Graphics.DrawRectangle(Pens.Red, New Rectangle(_Temp_Position, tmpSize.ToSize))
                        Using tmpPinsel = New SolidBrush(_Caption_Color)
                            e.Graphics.DrawString(Caption_Text, _Caption_Font, tmpPinsel, _Temp_Position)
                        End Using
                    End If
                End If
                If _Legend IsNot Nothing And _App.Optionen.MapViewSettings.IsAutoMapLegend Then
                    e.Graphics.DrawImage(_Legend, New Rectangle(ImKartenbild(_Legend_Position, _Legend.Size), _Legend.Size))
                End If
            ' During legend placement the legend is drawn at the preview position inside a red
            ' frame, while the caption stays at its saved place.
            Case eMapModus.LegendPosition
                If OverviewMap IsNot Nothing Then
                    If Caption_Text.Trim <> "" Then
                        Using tmpPinsel = New SolidBrush(_Caption_Color)
                            e.Graphics.DrawString(Caption_Text, _Caption_Font, tmpPinsel, ImKartenbild(_Caption_Position, CaptionMasse()))
                        End Using
                    End If
                End If
                If _Legend IsNot Nothing And _App.Optionen.MapViewSettings.IsAutoMapLegend Then
                    e.Graphics.DrawRectangle(Pens.Red, New Rectangle(_Temp_Position, _Legend.Size))
                    e.Graphics.DrawImage(_Legend, New Rectangle(_Temp_Position, _Legend.Size))
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Designer constructor: there is no application yet, so no menu and no registry settings until
    ''' Application is set. The info panel and map start hidden.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        SetInfosSichtbar(False)
        SetEnabled(False)
    End Sub

    ''' <summary>
    ''' The Application setter already builds the menu and loads the registry. The map stays hidden
    ''' until a loader succeeds.
    ''' </summary>
    Public Sub New(ApplicationX As clsApplication)
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Application = ApplicationX
        SetInfosSichtbar(False)
        LoadFromRegistry()
        SetEnabled(False)
    End Sub

    ''' <summary>
    ''' Reads font, color and positions. Positions are stored as X; Y, for example 10; 10, and
    ''' applied only if both parts are numeric; otherwise the field keeps its value.
    ''' </summary>
    Private Sub LoadFromRegistry()

        If _App Is Nothing Then Exit Sub

        _Caption_Font = Standard.Components.clsGlobalFunctions.GetFontFromString(_App.NetObjects.Registry.Get34uFormSetting(CStr(_App.Version.AppTitle), cRegistryName, "Font_Text", New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Point).ToString))
        ' The color is stored as an ARGB integer string, with black as the default.
        _Caption_Color = Color.FromArgb(CInt(_App.NetObjects.Registry.Get34uFormSetting(CStr(_App.Version.AppTitle), cRegistryName, "FontColor_Text", Color.Black.ToArgb.ToString)))

        Dim tmpPosition As String = _App.NetObjects.Registry.Get34uFormSetting(CStr(_App.Version.AppTitle), cRegistryName, "Position_Text", "10; 10")
        Dim tmpSplit As String() = tmpPosition.Split(CChar(";"))
        If tmpSplit.Length > 1 Then
            If IsNumber(tmpSplit(0)) And IsNumber(tmpSplit(1)) Then
                _Caption_Position = New Point(CInt(tmpSplit(0)), CInt(tmpSplit(1)))
            End If
        End If

        tmpPosition = _App.NetObjects.Registry.Get34uFormSetting(CStr(_App.Version.AppTitle), cRegistryName, "Position_Legend", "10; 10")
        tmpSplit = tmpPosition.Split(CChar(";"))
        If tmpSplit.Length > 1 Then
            If IsNumber(tmpSplit(0)) And IsNumber(tmpSplit(1)) Then
                _Legend_Position = New Point(CInt(tmpSplit(0)), CInt(tmpSplit(1)))
            End If
        End If

        ' From here on the property setters write to the registry.
        _IsInit = True
    End Sub
    ''' <summary>
    ''' Map and splitter are hidden and disabled until a base map exists. The loaders call this with
    ''' True.
    ''' </summary>
    Private Sub SetEnabled(ByVal Value As Boolean)
        If Value Then
            Map.Enabled = True
            Map.Visible = True
            SplitterMain.Enabled = True
            SplitterMain.Visible = True
        Else
            Map.Enabled = False
            Map.Visible = False
            SplitterMain.Enabled = False
            SplitterMain.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Writes all four settings at once, whichever property changed.
    ''' </summary>
    Private Sub SaveToRegistry()
        If _IsInit = False Then Exit Sub

        If _App Is Nothing Then Exit Sub

        _App.NetObjects.Registry.Save34uFormSetting(CStr(_App.Version.AppTitle), cRegistryName, "Font_Text", Standard.Components.clsGlobalFunctions.GetStringFromFont(Caption_Font))
        _App.NetObjects.Registry.Save34uFormSetting(CStr(_App.Version.AppTitle), cRegistryName, "FontColor_Text", CStr(Caption_Color.ToArgb))
        _App.NetObjects.Registry.Save34uFormSetting(CStr(_App.Version.AppTitle), cRegistryName, "Position_Text", CStr(Caption_Position.X) & "; " & CStr(Caption_Position.Y))
        _App.NetObjects.Registry.Save34uFormSetting(CStr(_App.Version.AppTitle), cRegistryName, "Position_Legend", CStr(Legend_Position.X) & "; " & CStr(Legend_Position.Y))

    End Sub

    ''' <summary>
    ''' Exports the legend of the first visible layer whose map type has one, as PNG. Without a file
    ''' name a dialog asks for one, opening in the folder of the last export.
    ''' </summary>
    Public Function ExportLegend(Optional ByVal FileName As String = "") As Boolean

        Dim tmpChartLayerKey As String
        Dim SaveFileDialog As New SaveFileDialog
        Dim tmpImage As Image = Nothing

        Dim tmpFileName$ = ""
        Try
            If FileName.Trim = "" Then


                With SaveFileDialog
                    .Filter = "Portable Network Graphics-Dateien|*.png"
                    .FilterIndex = 1
                    tmpFileName = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportLegendFile", "")

                    If tmpFileName <> "" Then
                        Dim FileInfo As New IO.FileInfo(tmpFileName)
                        tmpFileName = FileInfo.DirectoryName
                    End If

                    .InitialDirectory = tmpFileName

                    .FileName = "Legende.png"

                    .Title = "Legende als PNG-Datei exportieren"
                    .CheckPathExists = True
                    .RestoreDirectory = True


                    If _
                    SaveFileDialog.ShowDialog(Me) <> DialogResult.OK Then _
                    Return False

                    tmpFileName = .FileName
                    If tmpFileName = "" Then Return False
                    _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportLegendFile", tmpFileName)
                End With
            Else
                tmpFileName = FileName
            End If
            ' An existing file is deleted first. If it is still present afterwards, the method
            ' returns False without a message.
            If IO.File.Exists(tmpFileName) Then IO.File.Delete(tmpFileName)
            If IO.File.Exists(tmpFileName) Then Return False

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            ' The base image's horizontal resolution is used as the legend's dpi, so that image
            ' must be present.
            If _GeoImage.Image Is Nothing Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Legende nicht gespeichert", "Die Legende konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False
            End If

            For Each tmpChartLayerKey In OverviewMap.LayerKeys
                If MapType = clsEnums.eMapType.Zeitraumkarte_Diagramm And LayerVisible(tmpChartLayerKey) Then
                    ' Uses the layer's own legend font, not the caption font used for the
                    ' on-screen legend.
                    tmpImage = OverviewMap.GetZeitraumLegende(tmpChartLayerKey, LayerProperties(tmpChartLayerKey).Schriftart_Legende, LayerProperties(tmpChartLayerKey).Diagramm_Farbe, MapType, CInt(_GeoImage.Image.HorizontalResolution))
                    If tmpImage Is Nothing Then
                        Return False
                    End If
                    tmpImage.Save(tmpFileName)
                    If IO.File.Exists(tmpFileName) Then
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Legende gespeichert", "Die Legende wurde gespeichert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Return True
                    End If
                End If

                If MapType = clsEnums.eMapType.Zeitraumkarte_Icons And LayerVisible(tmpChartLayerKey) Then
                    tmpImage = OverviewMap.GetZeitraumLegende(tmpChartLayerKey, LayerProperties(tmpChartLayerKey).Schriftart_Legende, LayerProperties(tmpChartLayerKey).Diagramm_Farbe, MapType, CInt(_GeoImage.Image.HorizontalResolution))
                    If tmpImage Is Nothing Then
                        Return False
                    End If
                    tmpImage.Save(tmpFileName)
                    If IO.File.Exists(tmpFileName) Then
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Legende gespeichert", "Die Legende wurde gespeichert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Return True
                    End If
                End If

                If MapType = clsEnums.eMapType.Nachweissicherheit And LayerVisible(tmpChartLayerKey) Then
                    tmpImage = OverviewMap.GetNachweissicherheitLegende(tmpChartLayerKey, LayerProperties(tmpChartLayerKey).Schriftart_Legende, CInt(_GeoImage.Image.HorizontalResolution))
                    If tmpImage Is Nothing Then
                        Return False
                    End If
                    tmpImage.Save(tmpFileName)
                    If IO.File.Exists(tmpFileName) Then
                        Me.UseWaitCursor = False
                        ' The add call sits on the left of AndAlso, so a failed record does not
                        ' stop the remaining records from being passed to the overview map. The
                        ' loop still runs to the end and still updates the species check and the
                        ' progress bar.
                        Me.Cursor = Cursors.Default
                        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Legende gespeichert", "Die Legende wurde gespeichert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Return True
                    End If
                End If
            Next

            ' Reached when no visible layer produced a legend, for example on find-point maps.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Legende nicht gespeichert", "Die Legende konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        Catch ex As Exception
            ' Errors are logged and shown to the user. The method returns False instead of
            ' throwing.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "ExportLegend", 0, 0, "", False)
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Legende nicht gespeichert", "Die Legende konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

        End Try

    End Function
    ''' <summary>
    ''' Saves the current map view as a georeferenced image, with the caption and legend drawn in at
    ''' the export scale. Without a file name a dialog asks for one, opening in the folder of the
    ''' last save.
    ''' </summary>
    Public Function Save(Optional ByVal FileName As String = "") As Boolean

        Dim SaveFileDialog As New SaveFileDialog
        Dim tmpFileName$ = ""
        Try
            If FileName.Trim = "" Then

                With SaveFileDialog
                    .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|Graphics Interchange Format (*.gif)|*.gif|Tagged Image File Format (*.tif)|*.tif|JPEG File Interchange Format (*.jpg)|*.jpg"
                    .FilterIndex = 1
                    tmpFileName = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSaveMapFile", "")

                    If tmpFileName <> "" Then
                        Dim FileInfo As New IO.FileInfo(tmpFileName)
                        tmpFileName = FileInfo.DirectoryName
                    End If

                    .InitialDirectory = tmpFileName

                    .FileName = Me.FileName & ".png"

                    .Title = "Karte als PNG-Datei speichern"
                    .CheckPathExists = True
                    .RestoreDirectory = True


                    If _
                    SaveFileDialog.ShowDialog(Me) <> DialogResult.OK Then _
                    Return False

                    tmpFileName = .FileName
                    If tmpFileName = "" Then Return False
                    _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSaveMapFile", tmpFileName)
                End With
            Else
                tmpFileName = FileName
            End If

            If IO.File.Exists(tmpFileName) Then IO.File.Delete(tmpFileName)
            If IO.File.Exists(tmpFileName) Then Return False

            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True

            Dim AuswahlSichtbar As Boolean = False
            ' The grid's hover highlight is hidden during the capture, then restored to its prior
            ' state.
            If _Ebene_RasterAuswahl IsNot Nothing Then
                AuswahlSichtbar = _Ebene_RasterAuswahl.IstSichtbar
                _Ebene_RasterAuswahl.IstSichtbar = False
            End If

            Dim tmpBild As Bitmap = DirectCast(Map.AlsBild(0), Bitmap)

            If _Ebene_RasterAuswahl IsNot Nothing Then
                _Ebene_RasterAuswahl.IstSichtbar = AuswahlSichtbar
            End If

            If tmpBild Is Nothing Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Fundpunktkarte nicht gespeichert", "Die Fundpunktkarte konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False
            End If

            ' The caption and legend are painted by this control's Paint handler, so they are
            ' drawn onto the bitmap here.
            Using tmpBild
            Using grafik As Graphics = Graphics.FromImage(tmpBild)
            Dim tmpBildflaeche As Rectangle = Map.Bildflaeche

            Dim Faktor As Double = 1
            ' Scale from screen to bitmap. Example: an image area 500 px wide and a bitmap 1000 px
            ' wide give Faktor 2, so a 12 px caption font becomes 24 px and positions double.
            If tmpBildflaeche.Width > 0 Then Faktor = tmpBild.Width / tmpBildflaeche.Width

            If Caption_Text.Trim <> "" Then
                Using Schriftart = New Font(_Caption_Font.FontFamily, CSng(_Caption_Font.Size * Faktor), _Caption_Font.Style, _Caption_Font.Unit)
                    Using pen = New SolidBrush(_Caption_Color)
                        grafik.DrawString(Caption_Text, Schriftart, pen, AufAusgabe(_Caption_Position, tmpBildflaeche, Faktor))
                    End Using
                End Using

            End If

            If _Legend IsNot Nothing Then
                ' The legend is regenerated with a scaled font for sharp output. If that yields
                ' nothing, the screen legend is stretched by the factor instead.
                Dim tmpLegende = LegendeErzeugen(_LegendLayerKey, Faktor)
                If tmpLegende Is Nothing Then
                    grafik.DrawImage(_Legend, New Rectangle(AufAusgabe(_Legend_Position, tmpBildflaeche, Faktor), New Size(CInt(_Legend.Width * Faktor), CInt(_Legend.Height * Faktor))))
                Else
                    grafik.DrawImage(tmpLegende, New Rectangle(AufAusgabe(_Legend_Position, tmpBildflaeche, Faktor), tmpLegende.Size))
                    tmpLegende.Dispose()
                End If
            End If

            ' The image area's corners in map coordinates give the bounds: west and north from the
            ' top-left corner, east and south from the bottom-right.
            Dim tmpTopLeft As PunktLatLng = Map.NachKoordinate(tmpBildflaeche.Left, tmpBildflaeche.Top)
            Dim tmpBottomRight As PunktLatLng = Map.NachKoordinate(tmpBildflaeche.Right, tmpBildflaeche.Bottom)

            Dim tmpGeoImage As New clsGeoRefImage(tmpBild, tmpTopLeft.Lng, tmpBottomRight.Lat, tmpBottomRight.Lng, tmpTopLeft.Lat)
            tmpGeoImage.PROJ4 = Map_PROJ4
            If tmpGeoImage.Save(tmpFileName, True, True) Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Fundpunktkarte gespeichert", "Die Fundpunktkarte wurde gespeichert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return True
            End If
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Fundpunktkarte nicht gespeichert", "Die Fundpunktkarte konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
            End Using
            End Using
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "Save", 0, 0, "", False)
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Fundpunktkarte nicht gespeichert", "Die Fundpunktkarte konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

        End Try

    End Function


    ' <summary>
    ' Click event der Kontextmenüeinträge
    ' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        ' Fixed entries carry numeric tags. Per-layer entries carry ID_LayerKey strings, which the
        ' Else branch decodes.
        Dim tmpTag As Object = Nothing
        Dim layerkey As String

        Dim tmpMenuPoint As DXMenuItem = TryCast(sender, DXMenuItem)
        If tmpMenuPoint IsNot Nothing Then tmpTag = tmpMenuPoint.Tag

        If IsNumber(tmpTag) Then
            Select Case CInt(tmpTag)
                Case cMenu_Change_Caption
                    Using frm As New Standard.Components.Forms.DevEx.frmEditCaption("Kartenbeschriftung", "Geben Sie die Beschriftung der Karte an", Caption_Text, Caption_Font, Caption_Color)
                        ' Any result other than Cancel applies the values. Each setter saves and
                        ' repaints.
                        If frm.ShowDialog(Me) <> DialogResult.Cancel Then
                            Caption_Font = frm.TextFont
                            Caption_Color = frm.TextColor
                            Caption_Text = frm.Value
                            SaveToRegistry()
                        End If
                    End Using
                    Map.Refresh()
                Case cMenu_Change_Caption_Position
                    ' Enters placement mode. Later mouse moves move the preview, and left mouse up
                    ' commits it.
                    _MapModus = eMapModus.CaptionPosition
                    Map.RahmenZeigen = RahmenGehoertDazu()
                    Map.Refresh()
                Case cMenu_Change_Legende_Position
                    _MapModus = eMapModus.LegendPosition
                    Map.RahmenZeigen = RahmenGehoertDazu()
                    Map.Refresh()
                Case cMenu_Show_Beobachtung
                    If _Selection_GUID_Daten.Trim <> "" Then
                        RaiseEvent ShowBeobachtung(_Selection_GUID_Daten)
                    End If

                Case cMenu_Show_Infos
                    If _Selection_GUID_Daten.Trim <> "" And _IsShowInfos Then
                        Daten_Info.GUID_Daten = _Selection_GUID_Daten
                        SetInfosSichtbar(True)
                    End If

                Case cMenu_Show_InMap
                    If _Selection_GUID_Daten.Trim <> "" Then
                        RaiseEvent ShowInMap(_Selection_GUID_Daten)
                    End If

                Case cMenu_SaveMap
                    Save()

                Case cMenu_ExportSaveLegend
                    ExportLegend()
            End Select
        Else
            If tmpTag.ToString.StartsWith(cMenu_Layer_Visible_On.ToString) Then
                ' The key is the text after the ID and underscore. Example: for 2001_ABC the
                ' prefix is 4 characters plus 1, and Substring(5, 8 - 5) gives ABC. All prefixes
                ' have four digits, so none is a prefix of another.
                layerkey = tmpTag.ToString.Substring(cMenu_Layer_Visible_On.ToString.Length + 1, tmpTag.ToString.Length - (cMenu_Layer_Visible_On.ToString.Length + 1))

                LayerVisible(layerkey) = True
                RefreshMap()

            ElseIf tmpTag.ToString.StartsWith(cMenu_Layer_Visible_Off.ToString) Then
                layerkey = tmpTag.ToString.Substring(cMenu_Layer_Visible_Off.ToString.Length + 1, tmpTag.ToString.Length - (cMenu_Layer_Visible_Off.ToString.Length + 1))

                LayerVisible(layerkey) = False
                RefreshMap()


            ElseIf tmpTag.ToString.StartsWith(cMenu_Layer_Properties.ToString) Then
                layerkey = tmpTag.ToString.Substring(cMenu_Layer_Properties.ToString.Length + 1, tmpTag.ToString.Length - (cMenu_Layer_Properties.ToString.Length + 1))

                ShowLayerProperties(layerkey)

            ElseIf tmpTag.ToString.StartsWith(cMenu_Layer_Remove.ToString) Then
                layerkey = tmpTag.ToString.Substring(cMenu_Layer_Remove.ToString.Length + 1, tmpTag.ToString.Length - (cMenu_Layer_Remove.ToString.Length + 1))
                ' Removal drops the data and the map layer, and the refresh rebuilds the submenu
                ' without that layer.
                Clear_Layer(layerkey)
                RefreshMap()

            ElseIf tmpTag.ToString.StartsWith(cMenu_Layer_Top.ToString) Then
                layerkey = tmpTag.ToString.Substring(cMenu_Layer_Top.ToString.Length + 1, tmpTag.ToString.Length - (cMenu_Layer_Top.ToString.Length + 1))

                ' Moving changes the position indexes. RefreshMap then restacks the layers through
                ' CheckLayerPositions and rebuilds the layer menu.
                OverviewMap.MoveLayer(layerkey, GIS.clsFunctions.eMoveLayer.Top)

                RefreshMap()


            ElseIf tmpTag.ToString.StartsWith(cMenu_Layer_Up.ToString) Then
                layerkey = tmpTag.ToString.Substring(cMenu_Layer_Up.ToString.Length + 1, tmpTag.ToString.Length - (cMenu_Layer_Up.ToString.Length + 1))

                OverviewMap.MoveLayer(layerkey, GIS.clsFunctions.eMoveLayer.Up)

                RefreshMap()

            ElseIf tmpTag.ToString.StartsWith(cMenu_Layer_Down.ToString) Then
                layerkey = tmpTag.ToString.Substring(cMenu_Layer_Down.ToString.Length + 1, tmpTag.ToString.Length - (cMenu_Layer_Down.ToString.Length + 1))

                OverviewMap.MoveLayer(layerkey, GIS.clsFunctions.eMoveLayer.Down)

                RefreshMap()

            ElseIf tmpTag.ToString.StartsWith(cMenu_Layer_Bottom.ToString) Then
                layerkey = tmpTag.ToString.Substring(cMenu_Layer_Bottom.ToString.Length + 1, tmpTag.ToString.Length - (cMenu_Layer_Bottom.ToString.Length + 1))

                OverviewMap.MoveLayer(layerkey, GIS.clsFunctions.eMoveLayer.Bottom)

                RefreshMap()


            End If
        End If

    End Sub

    Public Sub SetLayerPositionIndex(ByVal LayerKey As String, ByVal NewPositionIndex As Integer)
        ' Moves the layer without refreshing. The new order shows on the next RefreshMap.
        OverviewMap.MoveLayer(LayerKey, NewPositionIndex)
    End Sub
    Public Sub ShowLayerProperties(ByVal LayerKey As String)
        ' The dialog is reused. MapType and properties are set each time so it shows the chosen
        ' layer.
        If _frmLayerPropertys Is Nothing Then
            _frmLayerPropertys = New frmMapLayerProperties(OverviewMap.LayerProperties(LayerKey), MapType)
        Else
            _frmLayerPropertys.MapType = MapType
            _frmLayerPropertys.LayerProperties = OverviewMap.LayerProperties(LayerKey)
        End If

        If _frmLayerPropertys.ShowDialog(Me) = DialogResult.OK Then
            ' Only OK writes the properties back and refreshes.
            OverviewMap.LayerProperties(LayerKey) = _frmLayerPropertys.LayerProperties
            RefreshMap()
        End If
    End Sub

    ' <summary>
    ' Überträgt eine angeforderte Abbruchverfügung aus dem Fortschrittsbalken
    ' </summary>
    Private Sub UebernimmAbbruch()
        If _Progress Is Nothing Then Exit Sub

        ' Copies the cancel flag one way. A set flag is never cleared here, only by
        ' Add_Beobachtungen and RefreshMap at their start.
        If _Progress.IsCancelRequested Then
            OverviewMap.CancelRequested = True
        End If
    End Sub
    Private Sub ContextMenu_Vorbereiten()
        ' The layer submenu and legend entries are hidden unless AppType's value is above
        ' TransApp. The legend entries also need a current legend.
        _Menue.Eintrag(cMenu_Layer).Visible = _App.Version.AppType > clsEnums.eAppType.TransApp
        _Menue.Eintrag(cMenu_ExportSaveLegend).Visible = _App.Version.AppType > clsEnums.eAppType.TransApp AndAlso _Legend IsNot Nothing
        _Menue.TrennerZeigen(cMenu_Export_Seperator, _App.Version.AppType > clsEnums.eAppType.TransApp AndAlso _Legend IsNot Nothing)
        _Menue.Eintrag(cMenu_Change_Legende_Position).Visible = _App.Version.AppType > clsEnums.eAppType.TransApp AndAlso _Legend IsNot Nothing
        _Menue.TrennerZeigen(cMenu_Layer_Seperator, _App.Version.AppType > clsEnums.eAppType.TransApp)

        _Menue.Eintrag(cMenu_Change_Caption).Enabled = True
        ' Moving the caption needs a caption to place.
        _Menue.Eintrag(cMenu_Change_Caption_Position).Enabled = Caption_Text.Trim <> ""

        ' The data entries need a hovered marker.
        _Menue.Eintrag(cMenu_Show_Beobachtung).Enabled = _Selection_GUID_Daten.Trim <> ""
        _Menue.Eintrag(cMenu_Show_Infos).Enabled = _Selection_GUID_Daten.Trim <> ""
        _Menue.Eintrag(cMenu_Show_InMap).Enabled = _Selection_GUID_Daten.Trim <> ""

        _Menue.Eintrag(cMenu_Layer).Enabled = OverviewMap.LayerKeys.Count > 0

    End Sub

    ''' <summary>
    ''' Closing the info panel hides it. Its request to show a record is passed on to the host.
    ''' </summary>
    Private Sub Daten_Info_CloseForm() Handles Daten_Info.CloseForm
        SetInfosSichtbar(False)
    End Sub

    Private Sub Daten_Info_ShowBeobachtung(ByVal GUID_Daten As String) Handles Daten_Info.ShowBeobachtung
        RaiseEvent ShowBeobachtung(GUID_Daten)
    End Sub

    ''' <summary>
    ''' Same as the menu entries, for hosts with their own buttons.
    ''' </summary>
    Public Sub StartPositionLegend()
        _MapModus = eMapModus.LegendPosition
        Map.RahmenZeigen = RahmenGehoertDazu()
        Map.Refresh()
    End Sub
    Public Sub StartPositionCaption()
        _MapModus = eMapModus.CaptionPosition
        Map.RahmenZeigen = RahmenGehoertDazu()
        Map.Refresh()
    End Sub

    ''' <summary>
    ''' Shown means both panels, hidden means only Panel2. The splitter is changed only when the
    ''' state differs.
    ''' </summary>
    Private Sub SetInfosSichtbar(ByVal bSichtbar As Boolean)

        Dim eVisibilty As DevExpress.XtraEditors.SplitPanelVisibility
        If bSichtbar Then
            eVisibilty = DevExpress.XtraEditors.SplitPanelVisibility.Both
        Else
            eVisibilty = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        End If

        If SplitterMain.PanelVisibility <> eVisibilty Then SplitterMain.PanelVisibility = eVisibilty

    End Sub

    ''' <summary>
    ''' Disposes the cached dialog, which is kept alive between uses.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        _frmLayerPropertys?.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' Interaction modes. Map means hover and selection. UserRect is an active drag.
    ''' CaptionPosition and LegendPosition are placement, ended by left mouse up.
    ''' </summary>
    Private Enum eMapModus
        Map = 1
        UserRect = 2
        CaptionPosition = 3
        LegendPosition = 4
    End Enum

End Class
End Namespace
