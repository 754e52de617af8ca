' Shows a geo-referenced base map in a DotSpatial map control and overlays a raster grid, per-key
' data layers built by a clsOverviewMap, a find-point marker, hover highlights, a caption and a
' legend. Callers set Application, feed observations through the Add_ methods and then call
' RefreshMap, which loads the base map, builds or rebuilds layers, restacks them and rebuilds the
' layer menu. The mouse handlers and Map_Paint share _MapModus to switch between hover lookup,
' rubber-band selection and placing the caption or legend. Caption and legend settings persist in
' the registry once LoadFromRegistry has run.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses

Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Symbology

Imports System.IO

Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Public Class OverViewMap

    ''' <summary>
    ''' Registry section for the caption font, colour and position, the legend position, and the
    ''' last paths used by Save and ExportLegend.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.OverViewMap"
    ''' <summary>
    ''' Source and module names passed to AddErrorLog when Save or ExportLegend catches an
    ''' exception.
    ''' </summary>
    Private Const cErrorSource As String = "MultiBaseCS.UserControls"
    Private Const cErrorModul As String = "OverViewMap"

    '#######################################
    '# Private Member
    '#######################################
    Private _App As BaseClasses.clsApplication

    ''' <summary>
    ''' Created lazily by the OverviewMap property, which also pushes _MaxLayers and _Progress into
    ''' it on every access. Reading the field directly would skip that refresh, so the code always
    ''' goes through the property.
    ''' </summary>
    Private _OverviewMap As BaseClasses.clsOverviewMap

    ''' <summary>
    ''' WithEvents so that _ContextMenu_Opening can adjust item visibility each time the menu opens.
    ''' Stays Nothing until Create_ContextMenu runs with an application set.
    ''' </summary>
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing
    Private WithEvents _ContextMenuLayer As ContextMenuStrip = Nothing

    ''' <summary>
    ''' Kept after its first use so later ShowLayerProperties calls reuse the same dialog and only
    ''' swap in the map type and layer properties.
    ''' </summary>
    Private WithEvents _frmLayerPropertys As frmMapLayerProperties = Nothing

    ''' <summary>
    ''' Non-Nothing only while a progress dialog is open. CloseProgress disposes it and sets it back
    ''' to Nothing. WithEvents lets a Cancel click reach _Progress_CancelClicked.
    ''' </summary>
    Private WithEvents _Progress As Standard.Components.Forms.frmProgress = Nothing

    ''' <summary>
    ''' Cached grid polygons for the current region. The three load routines unlock, dispose and
    ''' clear it whenever the base map changes, so Raster_FeatureSet rebuilds it in the new
    ''' projection.
    ''' </summary>
    Private _Raster_FeatureSet As FeatureSet = Nothing
    ''' <summary>
    ''' Current base map. Its Tag is the identity string ("region_maptype" or the lowered file path)
    ''' that the load routines and RefreshMap compare to tell whether the base map changed.
    ''' </summary>
    Private _GeoImage As GIS.clsGeoRefImage = Nothing
    ''' <summary>
    ''' Set only when RefreshMap builds the image layer. While it is Nothing, the resize and
    ''' view-extent handlers do not call CheckExtent.
    ''' </summary>
    Private _MapExtent As Extent = Nothing

    ''' <summary>
    ''' Region used by Raster_FeatureSet to pick which grid features to load. Load_File also creates
    ''' one from the system region so a file-based map still has a grid.
    ''' </summary>
    Private _Bundesland As GIS.clsBundesland = Nothing

    Private _RasterType As eRasterType = eRasterType.TK25
    ''' <summary>
    ''' Accuracy setting passed to AddLayerToMap. Its setter coerces some values depending on
    ''' application type and map type.
    ''' </summary>
    Private _Genauigkeit As eToleranz_Fundpunktkarte = eToleranz_Fundpunktkarte.Minuten

    Private _MapType As eMapType = eMapType.Fundpunktkarte
    ''' <summary>
    ''' Cleared whenever MapType or Genauigkeit changes. RefreshMap then rebuilds every visible data
    ''' layer once and sets it back to True.
    ''' </summary>
    Private _MapLayersValid As Boolean = False

    ''' <summary>
    ''' Fixed layers created on demand in RefreshMap and stacked by CheckLayerPositions. The load
    ''' routines reset the image and raster layers to Nothing so they are rebuilt for a new base
    ''' map. The selection, icon and find-point layers survive base-map changes.
    ''' </summary>
    Private _MapLayer_Image As IMapLayer = Nothing
    Private _MapLayer_Raster As IMapFeatureLayer = Nothing
    Private _MapLayer_Raster_Icon As IMapFeatureLayer = Nothing
    Private _MapLayer_Raster_Selection As IMapFeatureLayer = Nothing
    Private _MapLayer_Data_Selection As IMapFeatureLayer = Nothing

    Private _MapLayer_Fundpunkt As IMapFeatureLayer = Nothing

    ''' <summary>
    ''' Maps a layer key to the DotSpatial layer built for it. A key from OverviewMap.LayerKeys that
    ''' is missing here was never built, is hidden and not yet built, or was cleared, so every
    ''' reader checks ContainsKey first.
    ''' </summary>
    Private _MapLayers As New Dictionary(Of String, IMapLayer)

    ''' <summary>
    ''' Counts progress steps across calls so PerformProgressStep can pump the message loop only
    ''' every 31st step.
    ''' </summary>
    Private _Counter As Integer = 0

    '##############################################################


    Private _Caption As String = ""
    ''' <summary>
    ''' Pixel position of the caption's top-left corner on the control. LoadFromRegistry replaces
    ''' this default with the stored value.
    ''' </summary>
    Private _Caption_Position As Point = New Point(10, 10)
    Private _Caption_Font As New Font("arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
    Private _Caption_Color As Color = Color.Black

    Private _Legend_Position As New Point(10, 10)
    ''' <summary>
    ''' Built by RefreshMap only for the Zeitraumkarte and Nachweiskarte map types and reset to
    ''' Nothing on every refresh. Whether it is Nothing decides if the legend is drawn and if the
    ''' legend menu items appear.
    ''' </summary>
    Private _Legend As Image = Nothing

    ''' <summary>
    ''' Cursor position while the caption or legend is being placed. Map_Paint draws at it and
    ''' Map_MouseUp commits it to the real position property.
    ''' </summary>
    Private _Temp_Position As Point

    ''' <summary>
    ''' Raster cell under the cursor, kept so Check_Selection_Raster only looks up and announces a
    ''' cell when the cell changes, and so a double click can report it.
    ''' </summary>
    Private _Selection_RasterItem As GIS.clsRasterItem = Nothing
    ''' <summary>
    ''' GUID of the data point under the cursor, or "" when none. The context menu items, the info
    ''' panel and the click handler act on it.
    ''' </summary>
    Private _Selection_GUID_Daten As String = ""

    '################################################

    Private _IsShowRaster As Boolean = True
    ''' <summary>
    ''' Hover lookup of raster cells needs both this flag and _IsShowRaster to be True.
    ''' </summary>
    Private _IsShowRasterInfo As Boolean = True

    Private _IsShowInfos As Boolean = False

    ''' <summary>
    ''' Set only while CheckExtent assigns Map.ViewExtents. The resize and ViewExtentsChanged
    ''' handlers check it so the assignment does not call CheckExtent again.
    ''' </summary>
    Private _IsMapExtentSetting As Boolean = False
    Private _MaxLayers As Integer = 1
    ''' <summary>
    ''' Becomes True at the end of LoadFromRegistry. Until then SaveToRegistry does nothing, so
    ''' field defaults are not written over stored settings during construction.
    ''' </summary>
    Private _IsInit As Boolean = False


    '#########################################

    Private _User_Point_Start As Point

    ''' <summary>
    ''' Pen settings for the rubber-band rectangle drawn in Map_Paint while _MapModus is UserRect.
    ''' </summary>
    Private _User_Pen_Color As Color = Color.Red
    Private _User_Pen_DashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid
    Private _User_Pen_Width As Integer = 2
    
    ''' <summary>
    ''' Rubber-band rectangle in control pixels, normalised in Map_MouseMove so width and height are
    ''' never negative whichever way the user drags.
    ''' </summary>
    Private _User_Rect As Rectangle

    ''' <summary>
    ''' Shared by the mouse handlers, Map_Paint and the menu to decide how input is interpreted and
    ''' what overlay is drawn. Map is the idle state every other mode returns to on mouse up.
    ''' </summary>
    Private _MapModus As eMapModus = eMapModus.Map

    Private _LastErrorMessage As String = ""

    '################################################

    Public Event SelectBoxFinal(ByVal SelectBox As Extent, ByVal Proj4 As String)
    ''' <summary>
    ''' Raised on every mouse move over the map with the cursor position converted to map units and
    ''' the base map's PROJ4 string.
    ''' </summary>
    Public Event MouseMove(ByVal Coordinate As NetTopologySuite.Geometries.Coordinate, ByVal Proj4 As String)
    ''' <summary>
    ''' Raised when the cursor enters a different grid cell, and with Nothing when it leaves the
    ''' grid or the cell value is not numeric.
    ''' </summary>
    Public Event OverRasterItem(ByVal RasterItem As GIS.clsRasterItem)
    Public Event OverDataItem(ByVal GUID_Daten As String)

    Public Event RasterItemDoubleClick(ByVal RasterItem As GIS.clsRasterItem)

    Public Event ShowBeobachtung(ByVal GUID_Daten As String)
    Public Event ShowInMap(ByVal GUID_Daten As String)

    ''' <summary>
    ''' Raised from RefreshMap's Finally block, so listeners are notified after a successful
    ''' refresh, after an early return False and after a failure.
    ''' </summary>
    Public Event MapRefreshed()
    
    '################################################
    Private Const cMenu_Show_Beobachtung As Integer = 1001
    ''' <summary>
    ''' Values 1001 to 1013 are stored as item Tags and item names. Menu_Clicked dispatches on them
    ''' numerically and _ContextMenu_Opening finds items by their string form.
    ''' </summary>
    Private Const cMenu_Show_Infos As Integer = 1002
    Private Const cMenu_Show_InMap As Integer = 1003
    Private Const cMenu_Change_Caption As Integer = 1004
    Private Const cMenu_Change_Caption_Position As Integer = 1005
    Private Const cMenu_Change_Legende_Position As Integer = 1006
    Private Const cMenu_SaveMap As Integer = 1007
    Private Const cMenu_Layer As Integer = 1008
    Private Const cMenu_ExportSaveLegend As Integer = 1011
    Private Const cMenu_Layer_Seperator As Integer = 1012
    Private Const cMenu_Export_Seperator As Integer = 1013

    ''' <summary>
    ''' Values 2001 to 2008 are not used alone. They are the prefixes of "prefix_layerkey" tags,
    ''' which Menu_Clicked splits back into an action and a layer key.
    ''' </summary>
    Private Const cMenu_Layer_Visible_On As Integer = 2001
    Private Const cMenu_Layer_Visible_Off As Integer = 2002
    Private Const cMenu_Layer_Remove As Integer = 2003
    Private Const cMenu_Layer_Properties As Integer = 2004
    Private Const cMenu_Layer_Top As Integer = 2005
    Private Const cMenu_Layer_Up As Integer = 2006
    Private Const cMenu_Layer_Down As Integer = 2007
    Private Const cMenu_Layer_Bottom As Integer = 2008

    '##############################################

    Private Enum eMapModus
        ''' <summary>
        ''' Map is hover and click mode, UserRect tracks a rubber-band drag, and CaptionPosition and
        ''' LegendPosition let the next left button release set where the caption or legend goes.
        ''' </summary>
        Map = 1
        UserRect = 2
        CaptionPosition = 3
        LegendPosition = 4
    End Enum

    '#######################################

    Public Property FileName As String = ""
    
    ''' <summary>
    ''' Only when True do Add_Beobachtungen and RefreshMap open a progress dialog and offer
    ''' cancellation.
    ''' </summary>
    Public Property IsShowProgressBar As Boolean = False
    ''' <summary>
    ''' When False, RefreshMap ignores a configured overview image file and goes straight to the
    ''' region maps.
    ''' </summary>
    Public Property AllowUserMaps As Boolean = True

    Public Property SelectionColor As Color = Color.Red
    Public Property RasterSelectionColor As Color = Color.Red
    Public Property RasterColor As Color = Color.Gray
    ''' <summary>
    ''' Outline width of the grid polygons. Both selection outlines add 0.2, so the default 0.5
    ''' gives 0.7.
    ''' </summary>
    Public Property RasterWidth As Double = 0.5

    ''' <summary>
    ''' If set, RefreshMap loads this region's map before falling back to the system region. The
    ''' second Load_Bundesland overload then shares this object and can change its MapType.
    ''' </summary>
    Public Property User_Bundesland As GIS.clsBundesland = Nothing

    Public Property Fundpunkt_Visible As Boolean = False

    ''' <summary>
    ''' Defaults to False, in which case _ContextMenu_Opening cancels every opening of the context
    ''' menu.
    ''' </summary>
    Public Property IsShowContextMenu As Boolean = False

    Public Property AllowUserSelectBox As Boolean = True

    '#######################################

    <ComponentModel.Browsable(False)> Public Property MapType() As eMapType
        Get
            Return _MapType
        End Get
        Set(ByVal value As eMapType)

            ' In the Fundpunkte application type the four time and flight map types are replaced
            ' by Fundpunktkarte before comparing. No coercion happens while no application is set.
            If Not _App Is Nothing Then
                Select Case _App.Version.AppType

                    Case eAppType.Fundpunkte

                        Select Case value
                            Case eMapType.Zeitraumkarte_1
                                value = eMapType.Fundpunktkarte
                            Case eMapType.Zeitraumkarte_2
                                value = eMapType.Fundpunktkarte
                            Case eMapType.Flugpunktkarte
                                value = eMapType.Fundpunktkarte
                            Case eMapType.Windzielobjekte
                                value = eMapType.Fundpunktkarte
                        End Select

                End Select
            End If

            ' _MapType is stored before Genauigkeit is touched below, so the Genauigkeit setter's
            ' own MapType check already sees the new type.
            If _MapType = value Then Exit Property
            _MapType = value

            _MapLayersValid = False

            Select Case value
                Case eMapType.Flugpunktkarte, eMapType.Windzielobjekte, eMapType.Zeitraumkarte_1, eMapType.Zeitraumkarte_2
                    ' Going through the Genauigkeit property rather than the field means its
                    ' coercion, invalidation and registry call also run.
                    If Genauigkeit = eToleranz_Fundpunktkarte.Rasterzelle Then
                        Genauigkeit = eToleranz_Fundpunktkarte.UserRadius
                    End If
            End Select

            ' SaveToRegistry writes only caption and legend settings, so the map type itself is
            ' not part of what it stores.
            SaveToRegistry()

        End Set
    End Property

    <ComponentModel.Browsable(False)> Public Property Genauigkeit() As eToleranz_Fundpunktkarte
        Get
            Return _Genauigkeit
        End Get
        Set(ByVal value As eToleranz_Fundpunktkarte)

            ' Two passes: first the Fundpunkte application type folds Minuten, Minuten2 and
            ' Bereich into Rasterzelle. Then, for the time and flight map types, Rasterzelle
            ' becomes UserRadius. For example, Minuten with Zeitraumkarte_1 in that application
            ' type ends as UserRadius only if MapType survived coercion.
            If Not _App Is Nothing Then
                Select Case _App.Version.AppType

                    Case eAppType.Fundpunkte

                        Select Case value
                            Case eToleranz_Fundpunktkarte.Minuten
                                value = eToleranz_Fundpunktkarte.Rasterzelle
                            Case eToleranz_Fundpunktkarte.Minuten2
                                value = eToleranz_Fundpunktkarte.Rasterzelle
                            Case eToleranz_Fundpunktkarte.Bereich
                                value = eToleranz_Fundpunktkarte.Rasterzelle
                        End Select

                End Select

                Select Case MapType
                    Case eMapType.Flugpunktkarte, eMapType.Windzielobjekte, eMapType.Zeitraumkarte_1, eMapType.Zeitraumkarte_2
                        If value = eToleranz_Fundpunktkarte.Rasterzelle Then
                            value = eToleranz_Fundpunktkarte.UserRadius
                        End If
                End Select
            End If

            If _Genauigkeit = value Then Exit Property
            _Genauigkeit = value

            ' Forces RefreshMap to rebuild every visible data layer, since the accuracy changes
            ' how AddLayerToMap builds them.
            _MapLayersValid = False

            SaveToRegistry()
        End Set
    End Property

    <ComponentModel.Browsable(False)> Public ReadOnly Property MapLayers() As BaseClasses.clsMapLayers
        Get
            ' Returns layers ordered by position index. Example: keys A at position 2 and B at
            ' position 0 give B then A. The SortedList rejects duplicate keys, so two layers
            ' sharing a position index make Add throw.
            Dim oMapLayers As New BaseClasses.clsMapLayers
            Dim oTagLayers As New SortedList(Of Integer, Integer)
            Dim nPosition As Integer

            For nIndex As Integer = 0 To LayerCount - 1
                nPosition = LayerPositionIndex(LayerKey(nIndex))
                oTagLayers.Add(nPosition, nPosition)
            Next

            For Each nSortIndex As Integer In oTagLayers.Keys
                For nIndex As Integer = 0 To LayerCount - 1
                    nPosition = LayerPositionIndex(LayerKey(nIndex))
                    If nPosition = nSortIndex Then
                        oMapLayers.AddLayer(LayerKey(nIndex), LayerProperties(LayerKey(nIndex)).Bezeichnung)
                        oMapLayers.Layer(LayerKey(nIndex)).Image = GetLayerImage(LayerKey(nIndex))
                        oMapLayers.Layer(LayerKey(nIndex)).IsVisible = LayerVisible(LayerKey(nIndex))
                    End If
                Next
            Next

            Return oMapLayers
        End Get
    End Property
    Public Property RasterType() As eRasterType
        Get
            Return _RasterType
        End Get
        Set(ByVal value As eRasterType)
            If value = _RasterType Then Exit Property
            _RasterType = value
        End Set
    End Property

    Public ReadOnly Property LastErrorMessage As String
        Get
            Return _LastErrorMessage
        End Get
    End Property

    '#########################################


    Public ReadOnly Property LayerCount As Integer
        Get
            ' Counts by enumerating LayerKeys; assigning to the property name sets the value the
            ' getter returns.
            Dim nCount As Integer = 0
            For Each LayerKey As String In OverviewMap.LayerKeys
                nCount += 1
            Next
            LayerCount = nCount
        End Get
    End Property

    ''' <summary>
    ''' Default property, so an indexer on the control with a key string returns that layer's
    ''' position index from OverviewMap.
    ''' </summary>
    Default Public ReadOnly Property LayerPositionIndex(ByVal LayerKey As String) As Integer
        Get
            Return OverviewMap.LayerPositionIndex(LayerKey)
        End Get
    End Property

    Public ReadOnly Property LayerKey(ByVal Index As Integer) As String
        Get
            ' Index runs over OverviewMap.LayerKeys, the same keys that LayerCount counts, whether
            ' or not a map layer has been built for them.
            If Index < 0 Then Return ""
            If Index >= LayerCount Then Return ""

            Return OverviewMap.LayerKeys(Index)
        End Get
    End Property

    Public ReadOnly Property NumLayerFeatures(LayerKey As String) As Integer
        Get
            ' Counts only built feature layers. A key that was never built, is Nothing or holds a
            ' non-feature layer gives 0.
            If Not _MapLayers.ContainsKey(LayerKey) Then Return 0

            Dim oMapLayer = _MapLayers.Item(LayerKey)

            If oMapLayer Is Nothing Then Return 0

            If TypeOf oMapLayer Is IMapFeatureLayer Then
                Dim oMapFeatureLayer As IMapFeatureLayer = oMapLayer
                Return oMapFeatureLayer.DataSet.NumRows
            End If

            Return 0
        End Get
    End Property

    Public ReadOnly Property NumFeatures() As Integer
        Get
            Dim nNumFeatures As Integer = 0

            Dim oMapLayer As IMapLayer

            For nIndex As Integer = 0 To _MapLayers.Count - 1

                oMapLayer = _MapLayers.Item(_MapLayers.Keys(nIndex))

                ' A Nothing entry ends the loop and makes the result 0, discarding any rows
                ' already summed.
                If oMapLayer Is Nothing Then
                    nNumFeatures = 0
                    GoTo ExitPoit
                End If

                If TypeOf oMapLayer Is IMapFeatureLayer Then
                    Dim oMapFeatureLayer As IMapFeatureLayer = oMapLayer
                    nNumFeatures = nNumFeatures + oMapFeatureLayer.DataSet.NumRows
                End If

            Next
            nNumFeatures = nNumFeatures

ExitPoit:
            Return nNumFeatures
        End Get
    End Property

    Public ReadOnly Property ExistLayer(ByVal LayerKey As String) As Boolean
        Get
            ' True only when a map layer has been built for the key, not merely when OverviewMap
            ' knows the key.
            Return _MapLayers.ContainsKey(LayerKey)
        End Get
    End Property

    '#######################################

    <ComponentModel.Browsable(False)> Public Property Caption_Text() As String
        Get
            Return _Caption
        End Get

        Set(ByVal Value As String)
            ' The caption text is trimmed and redrawn but not passed to SaveToRegistry, so only
            ' its font, colour and position are stored.
            _Caption = Value.Trim
            Map.Refresh()
        End Set
    End Property


    <ComponentModel.Browsable(False)> Public Property Caption_Color() As Color
        Get
            Return _Caption_Color
        End Get

        Set(ByVal Value As Color)
            _Caption_Color = Value
            ' Each of these setters persists immediately and then repaints, so Menu_Clicked's
            ' caption edit writes the registry several times.
            SaveToRegistry()
            Map.Refresh()
        End Set
    End Property


    <ComponentModel.Browsable(False)> Public Property Caption_Font() As Font
        Get
            Return _Caption_Font
        End Get

        Set(ByVal Value As Font)
            _Caption_Font = Value
            SaveToRegistry()
            Map.Refresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> Public Property Caption_Position() As Point
        Get
            Return _Caption_Position
        End Get

        Set(ByVal Value As Point)
            _Caption_Position = Value
            SaveToRegistry()
            Map.Refresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> Public Property Legend_Position() As Point
        Get
            Return _Legend_Position
        End Get

        Set(ByVal Value As Point)
            _Legend_Position = Value
            SaveToRegistry()
            Map.Refresh()
        End Set
    End Property

    '####################################


    Public Property IsShowInfos() As Boolean
        Get
            Return _IsShowInfos
        End Get

        Set(ByVal Value As Boolean)
            If _IsShowInfos <> Value Then _IsShowInfos = Value
            ' Turning infos off collapses the info panel at once. Turning it on does not expand
            ' it; a click or the menu does that when a data point is under the cursor.
            If Not _IsShowInfos Then KryptonSplitContainer.Panel1Collapsed = True
        End Set
    End Property

    Public Property IsShowRasterInfo() As Boolean
        Get
            Return _IsShowRasterInfo
        End Get

        Set(ByVal Value As Boolean)
            If _IsShowRasterInfo = Value Then Exit Property
            _IsShowRasterInfo = Value
        End Set
    End Property

    Public Property IsShowRaster() As Boolean
        Get
            Return _IsShowRaster
        End Get

        Set(ByVal Value As Boolean)
            If _IsShowRaster = Value Then Exit Property
            _IsShowRaster = Value
        End Set
    End Property
    Public Property MaxLayers() As Integer
        Get
            ' The OverviewMap getter creates the object if needed and copies _MaxLayers into it,
            ' so the value read here equals _MaxLayers.
            If OverviewMap Is Nothing Then Return _MaxLayers

            Return OverviewMap.MaxLayers
        End Get
        Set(ByVal value As Integer)
            _MaxLayers = value
            If Not OverviewMap Is Nothing Then OverviewMap.MaxLayers = value
        End Set
    End Property

    <ComponentModel.Browsable(False)> Private ReadOnly Property OverviewMap As BaseClasses.clsOverviewMap
        Get
            ' Created with whatever _App holds at first access, so reading this before Application
            ' is set builds it without an application.
            If _OverviewMap Is Nothing Then
                _OverviewMap = New BaseClasses.clsOverviewMap(_App)
            End If

            With _OverviewMap
                .MaxLayers = _MaxLayers
                ' Refreshed on every access, so after CloseProgress sets _Progress to Nothing the
                ' clsOverviewMap no longer holds the closed dialog.
                .Progress = _Progress
            End With

            Return _OverviewMap
        End Get
    End Property

    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            ' Nothing is ignored, leaving the previous application in place. Otherwise the info
            ' panel gets the application, the context menu is rebuilt and stored settings are
            ' loaded, which also sets _IsInit.
            If value Is Nothing Then Exit Property
            _App = value

            Daten_Info.Application = _App

            Create_ContextMenu()

            LoadFromRegistry()
        End Set
    End Property

    Public ReadOnly Property Map_PROJ4() As String
        Get
            ' Empty until a base map is loaded. Raster_FeatureSet, the find-point marker and
            ' AddLayerToMap all use this string as the target projection.
            If _GeoImage Is Nothing Then Return ""
            Return _GeoImage.PROJ4
        End Get
    End Property

    Public ReadOnly Property Raster_FeatureSet() As FeatureSet
        Get
            ' Built once per base map from _Bundesland and Map_PROJ4, so a region must already be
            ' loaded. Only the load routines drop the cached set; RasterType is read only when the
            ' set is built.
            If _Raster_FeatureSet Is Nothing Then
                Select Case RasterType
                    Case eRasterType.LAEA10
                        _Raster_FeatureSet = _App.NetObjects.GISFunctions.GetLAEA10Features(_Bundesland.Bundesland, Map_PROJ4)

                    Case Else
                        _Raster_FeatureSet = _App.NetObjects.GISFunctions.GetTK25Features(_Bundesland.Bundesland, Map_PROJ4, 0, False)
                End Select
            End If

            Return _Raster_FeatureSet
        End Get
    End Property

    Public Property LayerProperties(ByVal LayerKey As String) As BaseClasses.clsOverviewMapLayerProperties
        Get
            Return OverviewMap.LayerProperties(LayerKey)
        End Get
        Set(ByVal value As BaseClasses.clsOverviewMapLayerProperties)
            OverviewMap.LayerProperties(LayerKey) = value
        End Set
    End Property

    Public Property LayerVisible(ByVal LayerKey As String) As Boolean
        Get
            ' Reads and writes the Sichtbar flag in the layer's properties only. The map layer's
            ' visibility changes at the next RefreshMap.
            Return LayerProperties(LayerKey).Sichtbar
        End Get
        Set(ByVal value As Boolean)
            If LayerVisible(LayerKey) = value Then Exit Property
            LayerProperties(LayerKey).Sichtbar = value
        End Set
    End Property

    '########################################

    Public Sub Fundpunkt_SetNew(ByVal xWGS84 As Double, ByVal yWGS84 As Double)
        ' 4326 is the EPSG code of WGS 84, matching the coordinate parameters.
        _App.NetObjects.Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
    End Sub

    Private Sub Create_ContextMenu()
        If _App Is Nothing Then Exit Sub

        ' Table layout stacks one item per row. Each item's name is the constant's string, which
        ' is how RefreshMap and _ContextMenu_Opening look items up later.
        _ContextMenu = New ContextMenuStrip
        With _ContextMenu
            .LayoutStyle = ToolStripLayoutStyle.Table
        End With

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cMenu_Layer.ToString, "Kartenlayer...", cMenu_Layer, Nothing, "Kartenlayer...", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Keys.None)
        ' Named separators can be hidden together with their items in _ContextMenu_Opening. The
        ' separators added with an empty name stay visible.
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu, cMenu_Layer_Seperator.ToString, Nothing)

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cMenu_Show_Beobachtung.ToString, "Beobachtung anzeigen", cMenu_Show_Beobachtung, Nothing, "Beobachtung anzeigen", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cMenu_Show_Infos.ToString, "Infos anzeigen", cMenu_Show_Infos, Nothing, "Infos anzeigen", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cMenu_Show_InMap.ToString, "In Karte anzeigen", cMenu_Show_InMap, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Map_Go), "In Karte anzeigen", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu, "", Nothing)

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cMenu_Change_Caption.ToString, "Beschriftung ändern...", cMenu_Change_Caption, Nothing, "Beschriftung ändern...", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cMenu_Change_Caption_Position.ToString, "Beschriftungsposition ändern", cMenu_Change_Caption_Position, Nothing, "Beschriftungsposition ändern", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu, "", Nothing)

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cMenu_SaveMap.ToString, "Karte speichern...", cMenu_SaveMap, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Disk), "Karte speichern...", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu, cMenu_Export_Seperator.ToString, Nothing)

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cMenu_ExportSaveLegend.ToString, "Legende speichern...", cMenu_ExportSaveLegend, Nothing, "Legende speichern...", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cMenu_Change_Legende_Position.ToString, "Legendenposition ändern", cMenu_Change_Legende_Position, Nothing, "Legendenposition ändern", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Keys.None)

        Map.ContextMenuStrip = _ContextMenu
    End Sub

    Public Function Add_GUID_Daten(ByVal LayerKey As String, ByVal GUID_Daten As String) As Boolean
        Return OverviewMap.Add_GUID_Daten(LayerKey, GUID_Daten)
    End Function

    Public Function Add_Beobachtung(ByVal LayerKey As String, ByVal GUID_Daten As String, ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal ID_Art As Integer, ByVal ID_Nachweissicherheit As Integer, ByVal ID_Qualitaet As Integer, ByVal Jahr As Integer, ByVal MTB As Integer, ByVal Raster As Integer, ByVal LAEACellCode As Integer, ByVal LAEARaster As Integer, ByVal ID_Toleranz As Integer) As Boolean
        ' ID_Toleranz is the last parameter here but goes right after the coordinates in the call
        ' to OverviewMap.Add_Beobachtung.
        Return OverviewMap.Add_Beobachtung(LayerKey, GUID_Daten, xWGS84, yWGS84, ID_Toleranz, ID_Art, ID_Nachweissicherheit, ID_Qualitaet, Jahr, MTB, Raster, LAEACellCode, LAEARaster)
    End Function

    Public Function Add_Beobachtung(ByVal LayerKey As String, ByVal oData As BaseClasses.clsBeobachtungData) As Boolean
        Return OverviewMap.Add_Beobachtung(LayerKey, oData.GUID_Daten, oData.xWGS84, oData.yWGS84, oData.ID_Toleranz, oData.ID_Art, oData.ID_Nachweissicherheit, oData.ID_Qualitaet, oData.Jahr, oData.MTB, oData.Raster, oData.LAEACellCode, oData.LAEARaster)
    End Function

    Public Function Add_Beobachtungen(ByVal LayerKey As String, ByVal oData As List(Of BaseClasses.clsBeobachtungData), Optional ByRef nArt As Integer = 0) As Boolean
        Dim bResult As Boolean = True
        Dim bSameArt As Boolean = True
        Dim nID_Art As Integer = 0
        Dim nCurrentArt As Integer
        Dim nCount As Integer = 0

        ' Reset first so a cancel left over from an earlier run does not stop this one.
        OverviewMap.CancelRequested = False

        ' The dialog range is 0 to the number of items, with one PerformProgressStep per item.
        If IsShowProgressBar Then ShowProgress("Übertrage Beobachtungen... Bitte warten...", True, 0, oData.Count, 0)

        For Each oItem As BaseClasses.clsBeobachtungData In oData

            ' Tracks whether all items share one ID_Art. For example, arts 5, 5, 5 return 5 and
            ' arts 5, 5, 7 return 0. An empty list returns 0 and True.
            If bSameArt Then
                If nCount = 0 Then
                    nID_Art = oItem.ID_Art
                Else
                    nCurrentArt = oItem.ID_Art
                    If nCurrentArt <> nID_Art Then
                        nID_Art = 0
                        bSameArt = False
                    End If
                End If
            End If

            nCount += 1

            If IsShowProgressBar Then
                ' Cancellation is checked before each item, so the item being processed when
                ' Cancel is confirmed is still added.
                If OverviewMap.CancelRequested Then
                    bResult = False
                    CloseProgress()
                    Exit For
                End If
                PerformProgressStep()
            End If

            ' Because of AndAlso, once one add returns False the remaining items are not passed to
            ' OverviewMap, while the loop and the progress bar keep running.
            bResult = bResult AndAlso OverviewMap.Add_Beobachtung(LayerKey, oItem.GUID_Daten, oItem.xWGS84, oItem.yWGS84, oItem.ID_Toleranz, oItem.ID_Art, oItem.ID_Nachweissicherheit, oItem.ID_Qualitaet, oItem.Jahr, oItem.MTB, oItem.Raster, oItem.LAEACellCode, oItem.LAEARaster)
        Next

        ' Written back through the ByRef parameter so the caller learns the common species ID, or
        ' 0 when species are mixed.
        nArt = nID_Art

        Return bResult
    End Function

    Public Sub Clear_Layer(ByVal LayerKey As String)
        ' Removes the stored data for the key and then the built map layer. The map is redrawn
        ' only if a layer had been built.
        OverviewMap.Clear_GUID_Daten(LayerKey)

        If _MapLayers.ContainsKey(LayerKey) Then
            If Map.Layers.Contains(_MapLayers(LayerKey)) Then Map.Layers.Remove(_MapLayers(LayerKey))
            _MapLayers.Remove(LayerKey)
            Map.Refresh()
        End If
    End Sub

    Public Sub Clear_All_Layers()
        ' First removes the layers known by key, then sweeps any remaining entries backwards so
        ' removals do not shift entries still to be visited.
        For Each sLayerKey As String In OverviewMap.LayerKeys
            If _MapLayers.ContainsKey(sLayerKey) Then
                If Map.Layers.Contains(_MapLayers(sLayerKey)) Then Map.Layers.Remove(_MapLayers(sLayerKey))
                _MapLayers.Remove(sLayerKey)
            End If
        Next

        For nIndex As Integer = _MapLayers.Count - 1 To 0 Step -1
            If Map.Layers.Contains(_MapLayers(_MapLayers.Keys(nIndex))) Then Map.Layers.Remove(_MapLayers(_MapLayers.Keys(nIndex)))
            _MapLayers.Remove(_MapLayers.Keys(nIndex))
        Next

        ' Clears OverviewMap's own layer data last, after its keys have been used to find the map
        ' layers.
        OverviewMap.Clear_All_Layers()
        _MapLayers.Clear()
        Map.Refresh()
    End Sub

    Private Sub PerformProgressStep()
        _Progress?.PerformStep()

        _Counter += 1
        ' The counter passes 30 on the 31st call, so the message loop is pumped every 31 steps to
        ' keep the dialog and its Cancel button responsive without slowing the loop.
        If _Counter > 30 Then
            System.Windows.Forms.Application.DoEvents()
            _Counter = 0
        End If
    End Sub

    Private Sub CloseProgress()
        ' With no dialog open the null-conditional calls are skipped and only the message loop is
        ' pumped.
        _Progress?.CloseProgress()
        _Progress?.Dispose()
        _Progress = Nothing
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub ShowProgress(ByVal Label As String, ByVal IsCancelEnabled As Boolean, ByVal Progress_Min As Integer, ByVal Progress_Max As Integer, ByVal Progress_Value As Integer)
        Dim bIsNew As Boolean = False

        ' An open dialog is reused and only its labels and range change; only a newly created
        ' dialog is shown, owned by the main window.
        If _Progress Is Nothing Then
            _Progress = New Standard.Components.Forms.frmProgress(False)
            bIsNew = True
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

        If bIsNew Then _Progress.Show(_App.System.MainWindow)

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Function RefreshMap(Optional ByVal HideProgress As Boolean = False) As Boolean
        Dim oPointSymbolizer As New PointSymbolizer
        Dim oPolygonSymbolizer As IPolygonSymbolizer
        Dim oRasterBounds As RasterBounds
        Dim oImageData As InRamImageData
        Dim oMapFeatureLayer As IMapFeatureLayer
        Dim oMenuLayer As ToolStripMenuItem
        Dim oMenuItem As ToolStripMenuItem
        Dim oCoordinate As NetTopologySuite.Geometries.Coordinate
        Dim bLoaded As Boolean = False
        Dim sLastTag As String = ""
        Dim sImageFile As String = ""

        Try
            ' Cleared so a Cancel confirmed during an earlier operation does not affect this
            ' refresh.
            OverviewMap.CancelRequested = False

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            ' Maximum 0 gives a dialog without a measurable range, since no step count is known in
            ' advance.
            If IsShowProgressBar And Not HideProgress Then ShowProgress("Erstelle Karte... Bitte warten...", True, 0, 0, 0)

            Map.MapFrame.DrawingLayers.Clear()

            ' Remembers the previous base map's tag so that after loading, a change of base map
            ' can be detected and all layers invalidated.
            If Not _GeoImage Is Nothing Then sLastTag = _GeoImage.Tag.ToString.Trim.ToLower

            _LastErrorMessage = ""

            If Not _App.Map.OverviewMap_ImageFile Is Nothing Then
                If _App.Map.OverviewMap_ImageFile.Trim <> "" Then sImageFile = _App.Map.OverviewMap_ImageFile.Trim
            End If

            ' Base map candidates in order: the configured image file if user maps are allowed,
            ' then User_Bundesland, then the system region. Both Load_Bundesland overloads return
            ' True on every path, so the system region is used only when no User_Bundesland is
            ' set.
            If Not bLoaded Then
                If sImageFile.Trim <> "" Then
                    If AllowUserMaps Then bLoaded = Load_File(_App.Map.OverviewMap_ImageFile.Trim)
                End If
            End If

            If Not bLoaded Then
                If Not User_Bundesland Is Nothing Then bLoaded = Load_Bundesland(User_Bundesland, _App.Map.OverviewMap_MapType)
            End If

            If Not bLoaded Then bLoaded = Load_Bundesland(_App.System.Bundesland, _App.Map.OverviewMap_MapType)

            ' Even a failed file load can leave an earlier base map in place, so the absence of
            ' any base map, not bLoaded, decides whether to stop.
            If _GeoImage Is Nothing Then
                CloseProgress()
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Return False
            End If

            Me.SuspendLayout()

            If Not _GeoImage Is Nothing Then
                ' A new base map usually means a new projection, so every layer's properties are
                ' marked invalid and all visible data layers are rebuilt below.
                If _GeoImage.Tag.ToString.Trim.ToLower <> sLastTag Then
                    For Each sLayerKey As String In OverviewMap.LayerKeys
                        OverviewMap.LayerProperties(sLayerKey).IsValid = False
                    Next
                End If
            End If

            ' Built only when the load routines have reset it. The raster bounds tie the bitmap's
            ' pixel rows and columns to the image corners so it lands in map units.
            If _MapLayer_Image Is Nothing Then
                oImageData = New InRamImageData(_GeoImage.Image)
                oRasterBounds = New RasterBounds(oImageData.GetBitmap.Height, oImageData.GetBitmap.Width, New Extent(_GeoImage.xLeft, _GeoImage.yBottom, _GeoImage.xRight, _GeoImage.yTop))
                oImageData.Projection = _GeoImage.ProjectionInfo
                oImageData.Bounds = oRasterBounds
                _MapLayer_Image = Map.Layers.Add(oImageData)
                _MapExtent = oImageData.Extent
            End If

            ' Snaps the view to the base map extent before layers are added, and sets up the
            ' extent guard used by the resize handlers.
            CheckExtent()

            ' The grid, its hover highlight and its icon layer are created only if the grid is
            ' shown when the layer is first built. Turning IsShowRaster on later does not create
            ' them until the next base-map change.
            If _MapLayer_Raster Is Nothing Then
                If IsShowRaster Then
                    If Not Raster_FeatureSet Is Nothing Then
                        _MapLayer_Raster = Map.Layers.Add(Raster_FeatureSet)
                        If _MapLayer_Raster_Selection Is Nothing Then _MapLayer_Raster_Selection = Map.Layers.Add(New FeatureSet(FeatureType.Polygon))
                        If _MapLayer_Raster_Icon Is Nothing Then _MapLayer_Raster_Icon = Map.Layers.Add(New FeatureSet(FeatureType.Point))
                    End If
                End If
            End If

            If _MapLayer_Data_Selection Is Nothing Then _MapLayer_Data_Selection = Map.Layers.Add(New FeatureSet(FeatureType.Point))

            ' Symbolizers are reapplied on every refresh so changes to RasterColor,
            ' RasterSelectionColor or RasterWidth take effect without rebuilding the layers.
            If Not _MapLayer_Raster Is Nothing Then
                oPolygonSymbolizer = _MapLayer_Raster.Symbolizer
                With oPolygonSymbolizer
                    .SetFillColor(Color.Transparent)
                    .SetOutline(RasterColor, RasterWidth)
                End With
                _MapLayer_Raster.Symbolizer = oPolygonSymbolizer

                oPolygonSymbolizer = _MapLayer_Raster.SelectionSymbolizer
                With oPolygonSymbolizer
                    .SetFillColor(Color.Transparent)
                    .SetOutline(RasterSelectionColor, RasterWidth + 0.2)
                End With
                _MapLayer_Raster.SelectionSymbolizer = oPolygonSymbolizer
            End If

            If Not _MapLayer_Raster_Selection Is Nothing Then
                oPolygonSymbolizer = _MapLayer_Raster_Selection.Symbolizer
                With oPolygonSymbolizer
                    .SetFillColor(Color.Transparent)
                    .SetOutline(RasterSelectionColor, RasterWidth + 0.2)
                End With
                _MapLayer_Raster_Selection.Symbolizer = oPolygonSymbolizer

                oPolygonSymbolizer = _MapLayer_Raster_Selection.SelectionSymbolizer
                With oPolygonSymbolizer
                    .SetFillColor(Color.Transparent)
                    ' The hover layer's own selection is drawn fully transparent, so selecting
                    ' features in it never changes how the highlight looks.
                    .SetOutline(Color.Transparent, 0)
                End With
                _MapLayer_Raster_Selection.SelectionSymbolizer = oPolygonSymbolizer
            End If

            If Not _MapLayer_Data_Selection Is Nothing Then
                ' A 20-pixel ring. Check_Selection_Data later resizes it to the hovered layer's
                ' icon size.
                oPointSymbolizer = New PointSymbolizer(SelectionColor, PointShape.Ellipse, 20)
                With oPointSymbolizer
                    .Units = GraphicsUnit.Pixel
                End With
                _MapLayer_Data_Selection.Symbolizer = oPointSymbolizer
            End If

            If Not _MapLayer_Raster_Icon Is Nothing Then
                oPointSymbolizer = New PointSymbolizer
                With oPointSymbolizer
                    .Symbols(0) = New PictureSymbol(_App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Flag_Red))
                    .Symbols(0).Size = New Size2D(16, 16)
                End With
                _MapLayer_Raster_Icon.Symbolizer = oPointSymbolizer
            End If

            If _MapLayer_Fundpunkt Is Nothing Then _MapLayer_Fundpunkt = Map.Layers.Add(New FeatureSet(FeatureType.Point))

            ' A find point at exactly (0, 0) is treated as not set, so the marker layer is hidden.
            If Fundpunkt_Visible And (_App.NetObjects.Fundpunkt.X <> 0 Or _App.NetObjects.Fundpunkt.Y <> 0) Then
                oPointSymbolizer = New PointSymbolizer
                With oPointSymbolizer
                    .Symbols(0) = New PictureSymbol(_App.NetObjects.RessourcenFiles.GetIcon(_App.Optionen.Options.FundpunktIcon))
                    .Symbols(0).Size = New Size2D(16, 16)
                End With
                _MapLayer_Fundpunkt.Symbolizer = oPointSymbolizer

                _MapLayer_Fundpunkt.DataSet.Features.Clear()

                ' Returns Nothing when the point cannot be given in the map projection, in which
                ' case the marker is hidden instead of added.
                oCoordinate = _App.NetObjects.Fundpunkt.GetCoordinate(Map_PROJ4, Nothing)
                If Not oCoordinate Is Nothing Then
                    _MapLayer_Fundpunkt.DataSet.AddFeature(_App.NetObjects.Factory.CreatePoint(_App.NetObjects.Fundpunkt.GetCoordinate(Map_PROJ4, Nothing)))
                    _MapLayer_Fundpunkt.DataSet.UpdateExtent()
                    _MapLayer_Fundpunkt.IsVisible = Fundpunkt_Visible
                Else
                    _MapLayer_Fundpunkt.IsVisible = False
                End If
            Else
                _MapLayer_Fundpunkt.IsVisible = False
            End If

            ' The find-point layer is handled above, while the three grid layers follow
            ' IsShowRaster on every refresh.
            If Not _MapLayer_Raster Is Nothing Then _MapLayer_Raster.IsVisible = IsShowRaster
            If Not _MapLayer_Raster_Icon Is Nothing Then _MapLayer_Raster_Icon.IsVisible = _IsShowRaster
            If Not _MapLayer_Raster_Selection Is Nothing Then _MapLayer_Raster_Selection.IsVisible = _IsShowRaster

            _Legend = Nothing

            ' Walks keys in position order, so the first visible layer of a Zeitraumkarte or
            ' Nachweiskarte supplies the single legend, built at 96 dpi.
            For Each sLayerKey As String In OverviewMap.LayerKeysSortedPositions
                If LayerProperties(sLayerKey).Sichtbar Then

                    ' A visible layer is rebuilt when its properties were invalidated or the map
                    ' type or accuracy changed. The old map layer is removed first so the
                    ' dictionary key can be reused.
                    If Not LayerProperties(sLayerKey).IsValid OrElse Not _MapLayersValid Then
                        If _MapLayers.ContainsKey(sLayerKey) Then
                            If Map.Layers.Contains(_MapLayers(sLayerKey)) Then Map.Layers.Remove(_MapLayers(sLayerKey))
                            _MapLayers.Remove(sLayerKey)
                        End If

                        ' AddLayerToMap can return Nothing, for example when nothing could be
                        ' built, and then the key stays absent from _MapLayers.
                        oMapFeatureLayer = OverviewMap.AddLayerToMap(sLayerKey, Map, Map_PROJ4, MapType, Genauigkeit, RasterType)
                        If Not oMapFeatureLayer Is Nothing Then _MapLayers.Add(sLayerKey, oMapFeatureLayer)
                    End If

                    If MapType = eMapType.Zeitraumkarte_1 And _Legend Is Nothing Then _Legend = OverviewMap.GetZeitraumLegende(sLayerKey, _Caption_Font, LayerProperties(sLayerKey).Diagramm_Farbe, MapType, 96)
                    If MapType = eMapType.Zeitraumkarte_2 And _Legend Is Nothing Then _Legend = OverviewMap.GetZeitraumLegende(sLayerKey, _Caption_Font, LayerProperties(sLayerKey).Diagramm_Farbe, MapType, 96)
                    If MapType = eMapType.Nachweiskarte And _Legend Is Nothing Then _Legend = OverviewMap.GetNachweissicherheitLegende(sLayerKey, _Caption_Font, 96)
                End If
            Next

            ' Set only after the loop, so an exception in the middle leaves it False and the next
            ' refresh rebuilds again.
            _MapLayersValid = True

            ' Hidden layers keep their built map layer and are only made invisible, so showing
            ' them again needs no rebuild unless their properties were invalidated.
            For Each sLayerKey As String In OverviewMap.LayerKeys
                If _MapLayers.ContainsKey(sLayerKey) Then _MapLayers(sLayerKey).IsVisible = LayerProperties(sLayerKey).Sichtbar
            Next

            ' New layers are appended by Map.Layers.Add, so the stack has to be reordered after
            ' every refresh.
            CheckLayerPositions()

            Map.FunctionMode = CType(7, FunctionMode)

            ' The layer submenu is rebuilt from scratch each time so it matches the current keys
            ' and their names. Each entry carries "1008_key" as its tag, which no branch in
            ' Menu_Clicked acts on.
            If Not _ContextMenu Is Nothing Then
                oMenuLayer = _ContextMenu.Items(cMenu_Layer.ToString)
                oMenuLayer.DropDownItems.Clear()

                For Each sLayerKey As String In OverviewMap.LayerKeys
                    oMenuItem = _App.NetObjects.Controls.AddToolStripMenuItem(oMenuLayer, cMenu_Layer.ToString & "_" & sLayerKey, LayerProperties(sLayerKey).Bezeichnung, cMenu_Layer.ToString & "_" & sLayerKey, Nothing, sLayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Keys.None)
                    AddContextMenuLayerItems(sLayerKey, oMenuItem)
                Next
            End If

            Me.ResumeLayout()

            Return True

        Catch ex As Exception
            ' Any failure is rethrown wrapped with a German message and the original exception as
            ' InnerException. The Finally block still closes the progress dialog and raises
            ' MapRefreshed.
            Throw New Exception("Die Karte konnte nicht erfolgreich aktualisiert werden.", ex)
        Finally
            CloseProgress()

            RaiseEvent MapRefreshed()

            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            System.Windows.Forms.Application.DoEvents()
            Me.ResumeLayout()
        End Try
    End Function

    Private Function GetLayerImage(ByVal LayerKey As String) As Image
        ' Gives a 16×16 icon per map type for the MapLayers list. Only Fundpunktkarte uses
        ' per-layer icon settings; other types get a shared icon.
        Select Case MapType
            Case eMapType.Windzielobjekte
                Return _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Chart_Line)

            Case eMapType.Flugpunktkarte
                Return _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Chart_Line)

            Case eMapType.Fundpunktkarte
                Dim oImage As Image
                Dim oBitmap As Image

                ' A custom icon file wins over the coloured built-in symbol. Either image is
                ' scaled into 13×13 at offset (2,2), leaving a 2-pixel margin left and top and 1
                ' pixel right and bottom of the 16×16 bitmap.
                If File.Exists(LayerProperties(LayerKey).Icon_File) Then
                    oImage = Image.FromFile(LayerProperties(LayerKey).Icon_File)
                    oBitmap = New Bitmap(16, 16)
                    Using oGraphics As Graphics = Graphics.FromImage(oBitmap)
                        oGraphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        oGraphics.DrawImage(oImage, 2, 2, 13, 13)
                    End Using
                    ' Image.FromFile keeps the file locked until the image is disposed, so it is
                    ' released once copied into the bitmap.
                    oImage.Dispose()
                    Return oBitmap
                End If

                oImage = _App.NetObjects.RessourcenFiles.GetImage(LayerProperties(LayerKey).Icon_Farbe, Standard.RessourcenFiles.eFundpunkteSize.Size12, LayerProperties(LayerKey).Icon_Verlauf)
                oBitmap = New Bitmap(16, 16)
                Using oGraphics As Graphics = Graphics.FromImage(oBitmap)
                    oGraphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    oGraphics.DrawImage(oImage, 2, 2, 13, 13)
                End Using
                Return oBitmap

            Case eMapType.Zeitraumkarte_1
                Return _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Calendar)

            Case eMapType.Zeitraumkarte_2
                Return _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Calendar)

            Case eMapType.Nachweiskarte
                Return _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Shield)

            Case Else
                Return Nothing
        End Select
    End Function

    Private Sub AddContextMenuLayerItems(ByVal LayerKey As String, Optional ByVal oItem_Layer As ToolStripMenuItem = Nothing, Optional ByVal oItem_Menu As ContextMenuStrip = Nothing)
        Dim oItem As Object = Nothing

        ' Works on either a submenu item or a whole context menu. If both are passed, the context
        ' menu is used because it is assigned second.
        If Not oItem_Layer Is Nothing Then oItem = oItem_Layer
        If Not oItem_Menu Is Nothing Then oItem = oItem_Menu

        If oItem Is Nothing Then Exit Sub

        ' Each tag is "prefix_layerkey", which Menu_Clicked splits back into the action and the
        ' key.
        _App.NetObjects.Controls.AddToolStripMenuItem(oItem, cMenu_Layer_Visible_On.ToString & "_" & LayerKey, "Layer einschalten", cMenu_Layer_Visible_On.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
        _App.NetObjects.Controls.AddToolStripMenuItem(oItem, cMenu_Layer_Visible_Off.ToString & "_" & LayerKey, "Layer ausschalten", cMenu_Layer_Visible_Off.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
        _App.NetObjects.Controls.AddToolStripSeparator(oItem)

        ' The ordering entries appear only when more than one layer exists and more than one layer
        ' is allowed.
        If OverviewMap.LayerKeys.Count > 1 And _MaxLayers > 1 Then
            _App.NetObjects.Controls.AddToolStripMenuItem(oItem, cMenu_Layer_Top.ToString & "_" & LayerKey, "Layer nach ganz oben", cMenu_Layer_Top.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
            _App.NetObjects.Controls.AddToolStripMenuItem(oItem, cMenu_Layer_Up.ToString & "_" & LayerKey, "Layer nach oben", cMenu_Layer_Up.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
            _App.NetObjects.Controls.AddToolStripMenuItem(oItem, cMenu_Layer_Down.ToString & "_" & LayerKey, "Layer nach unten", cMenu_Layer_Down.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
            _App.NetObjects.Controls.AddToolStripMenuItem(oItem, cMenu_Layer_Bottom.ToString & "_" & LayerKey, "Layer nach ganz unten", cMenu_Layer_Bottom.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
            _App.NetObjects.Controls.AddToolStripSeparator(oItem)
        End If

        _App.NetObjects.Controls.AddToolStripMenuItem(oItem, cMenu_Layer_Remove.ToString & "_" & LayerKey, "Layer entfernen", cMenu_Layer_Remove.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
        _App.NetObjects.Controls.AddToolStripSeparator(oItem)
        _App.NetObjects.Controls.AddToolStripMenuItem(oItem, cMenu_Layer_Properties.ToString & "_" & LayerKey, "Eigenschaften", cMenu_Layer_Properties.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
    End Sub

    Private Function GetFundpunktSize(ByVal LayerKey As String) As Size2D
        ' Maps the layer's icon size setting to a square size in pixels. Unknown values fall back
        ' to 14×14, the same as Size14.
        Select Case LayerProperties(LayerKey).Icon_Groesse
            Case Standard.RessourcenFiles.eFundpunkteSize.Size10
                Return New Size2D(10, 10)
            Case Standard.RessourcenFiles.eFundpunkteSize.Size12
                Return New Size2D(12, 12)
            Case Standard.RessourcenFiles.eFundpunkteSize.Size14
                Return New Size2D(14, 14)
            Case Standard.RessourcenFiles.eFundpunkteSize.Size16
                Return New Size2D(16, 16)
            Case Standard.RessourcenFiles.eFundpunkteSize.Size18
                Return New Size2D(18, 18)
            Case Standard.RessourcenFiles.eFundpunkteSize.Size20
                Return New Size2D(20, 20)
            Case Standard.RessourcenFiles.eFundpunkteSize.Size22
                Return New Size2D(22, 22)
            Case Standard.RessourcenFiles.eFundpunkteSize.Size26
                Return New Size2D(26, 26)
            Case Standard.RessourcenFiles.eFundpunkteSize.Size30
                Return New Size2D(30, 30)
            Case Standard.RessourcenFiles.eFundpunkteSize.Size34
                Return New Size2D(34, 34)
            Case Standard.RessourcenFiles.eFundpunkteSize.Size38
                Return New Size2D(38, 38)
            Case Else
                Return New Size2D(14, 14)
        End Select
    End Function

    Private Sub CheckLayerPositions()
        Dim nIndex As Integer = 0
        Dim oLabelLayers As New List(Of IMapLabelLayer)
        Dim oLayers As MapLayerCollection = Map.Layers

        ' Slots are overwritten by index while layers are shuffled. The dispose lock held until
        ' UnlockDispose keeps the collection from disposing layers that are briefly displaced.
        oLayers.LockDispose()

        ' Label layers are collected before reordering because their indexes change as slots are
        ' overwritten, and they must end on top.
        For Each oLayer As IMapLayer In Map.Layers
            If TypeOf oLayer Is IMapLabelLayer Then oLabelLayers.Add(oLayer)
        Next

        ' Final order from index 0 upward: base image, grid, data layers by position index, grid
        ' hover highlight, grid icon, data hover ring, find point, labels. Every layer assigned
        ' here must already be in Map.Layers, or the index would run past the collection.
        If Not _MapLayer_Image Is Nothing Then
            oLayers(nIndex) = _MapLayer_Image
            nIndex += 1
        End If

        If Not _MapLayer_Raster Is Nothing Then
            oLayers(nIndex) = _MapLayer_Raster
            nIndex += 1
        End If

        ' Keys that were never built into a map layer have no entry in _MapLayers and are
        ' skipped.
        For Each sLayerKey As String In OverviewMap.LayerKeysSortedPositions
            If Not _MapLayers.ContainsKey(sLayerKey) Then Continue For
            oLayers(nIndex) = _MapLayers(sLayerKey)
            nIndex += 1
        Next

        If Not _MapLayer_Raster_Selection Is Nothing Then
            oLayers(nIndex) = _MapLayer_Raster_Selection
            nIndex += 1
        End If

        If Not _MapLayer_Raster_Icon Is Nothing Then
            oLayers(nIndex) = _MapLayer_Raster_Icon
            nIndex += 1
        End If

        If Not _MapLayer_Data_Selection Is Nothing Then
            oLayers(nIndex) = _MapLayer_Data_Selection
            nIndex += 1
        End If

        If Not _MapLayer_Fundpunkt Is Nothing Then
            oLayers(nIndex) = _MapLayer_Fundpunkt
            nIndex += 1
        End If

        For Each oLabelLayer As IMapLabelLayer In oLabelLayers
            oLayers(nIndex) = oLabelLayer
            nIndex += 1
        Next

        oLayers.UnlockDispose()
    End Sub

    Private Function Load_Bundesland(ByVal Bundesland As Enums.eBundeslaender, Optional ByVal MapType As Enums.eBundeslandMaps = Enums.eBundeslandMaps.Standard) As Boolean
        ' First call: adopt the requested region, and drop any image so the base map is loaded
        ' below.
        If _Bundesland Is Nothing Then
            _Bundesland = New GIS.clsBundesland(Bundesland)
            _GeoImage = Nothing
        End If

        _Bundesland.CheckMapType(Bundesland, MapType)

        ' Requested identity, for example "3_1" for a region value of 3 and map type 1. If the
        ' loaded image already carries it, nothing is reloaded.
        Dim sTag As String = CInt(Bundesland) & "_" & CInt(MapType)

        If Not _GeoImage Is Nothing Then
            If _GeoImage.Tag.ToString = sTag Then Return True
        End If

        ' A different region gets a new object; a different map type is applied only when the
        ' requested value is above 0, so 0 keeps the current map type.
        If _Bundesland.Bundesland <> Bundesland Then
            _Bundesland = New GIS.clsBundesland(Bundesland)
            _GeoImage = Nothing
        End If

        If _Bundesland.MapType <> MapType And MapType > 0 Then
            _Bundesland.MapType = MapType
            _GeoImage = Nothing
        End If

        ' From here the base map is always rebuilt: the image and grid layers are removed and the
        ' cached grid features disposed, so RefreshMap and Raster_FeatureSet recreate them for the
        ' new base map.
        If Not _MapLayer_Image Is Nothing Then
            If Map.Layers.Contains(_MapLayer_Image) Then Map.Layers.Remove(_MapLayer_Image)
        End If
        _MapLayer_Image = Nothing

        If Not _MapLayer_Raster Is Nothing Then
            If Map.Layers.Contains(_MapLayer_Raster) Then Map.Layers.Remove(_MapLayer_Raster)
        End If
        _MapLayer_Raster = Nothing

        If Not _Raster_FeatureSet Is Nothing Then
            If _Raster_FeatureSet.IsDisposeLocked Then _Raster_FeatureSet.UnlockDispose()
            _Raster_FeatureSet.Dispose()
            _Raster_FeatureSet = Nothing
        End If

        ' The tag is recomputed from what _Bundesland actually holds. A request with map type 0
        ' while the region keeps map type 2 tags the image "3_2", not "3_0".
        sTag = CInt(_Bundesland.Bundesland) & "_" & CInt(_Bundesland.MapType)

        _GeoImage = _Bundesland.Map
        _GeoImage.Tag = sTag

        ' The map stays hidden from construction until a base map is loaded.
        SetEnabled(True)

        Return True
    End Function

    Private Function Load_Bundesland(ByVal Bundesland As GIS.clsBundesland, Optional ByVal MapType As Enums.eBundeslandMaps = Enums.eBundeslandMaps.Standard) As Boolean
        If _Bundesland Is Nothing Then
            ' This overload stores the caller's object itself, so setting MapType below also
            ' changes that object, for example User_Bundesland.
            _Bundesland = Bundesland
            _GeoImage = Nothing
        End If

        _Bundesland.CheckMapType(Bundesland.Bundesland, MapType)

        Dim sTag As String = CInt(Bundesland.Bundesland) & "_" & CInt(MapType)

        If Not _GeoImage Is Nothing Then
            If _GeoImage.Tag.ToString = sTag Then Return True
        End If

        ' Only the region value is compared, so a different object for the same region keeps the
        ' current _Bundesland.
        If _Bundesland.Bundesland <> Bundesland.Bundesland Then
            _Bundesland = Bundesland
            _GeoImage = Nothing
        End If

        If _Bundesland.MapType <> MapType And MapType > 0 Then
            _Bundesland.MapType = MapType
            _GeoImage = Nothing
        End If

        If Not _MapLayer_Image Is Nothing Then
            If Map.Layers.Contains(_MapLayer_Image) Then Map.Layers.Remove(_MapLayer_Image)
        End If
        _MapLayer_Image = Nothing

        If Not _MapLayer_Raster Is Nothing Then
            If Map.Layers.Contains(_MapLayer_Raster) Then Map.Layers.Remove(_MapLayer_Raster)
        End If
        _MapLayer_Raster = Nothing

        If Not _Raster_FeatureSet Is Nothing Then
            If _Raster_FeatureSet.IsDisposeLocked Then _Raster_FeatureSet.UnlockDispose()
            _Raster_FeatureSet.Dispose()
            _Raster_FeatureSet = Nothing
        End If

        sTag = CInt(_Bundesland.Bundesland) & "_" & CInt(_Bundesland.MapType)

        _GeoImage = _Bundesland.Map
        _GeoImage.Tag = sTag

        SetEnabled(True)

        Return True
    End Function

    Private Function Load_File(ByVal Filename As String) As Boolean
        ' A missing file returns False so RefreshMap falls back to the region maps.
        If Not File.Exists(Filename) Then Return False

        ' A name containing ".mbregdat" skips all image loading and still reports success, leaving
        ' the current base map unchanged.
        If Not Filename.Trim.ToLower.Contains(".mbregdat") Then
            Dim sTag As String = Filename.Trim.ToLower

            ' The tag is the trimmed, lower-cased path, so the same file with different case or
            ' surrounding spaces is not reloaded.
            If Not _GeoImage Is Nothing Then
                If _GeoImage.Tag.ToString = sTag Then Return True
            End If

            ' A file map still needs a region for Raster_FeatureSet to build the grid, so the
            ' system region is used if none is set.
            If _Bundesland Is Nothing Then _Bundesland = New GIS.clsBundesland(_App.System.Bundesland)

            Dim oGeoImage As New GIS.clsGeoRefImage(Filename, 2000, False)

            If Not oGeoImage Is Nothing Then
                ' When the image cannot be read the method waits two seconds and reports failure
                ' without touching the current base map or layers.
                If oGeoImage.Image Is Nothing Then
                    System.Threading.Thread.Sleep(2000)
                    Return False
                End If

                _GeoImage = oGeoImage
                _GeoImage.Tag = sTag

                If Not _MapLayer_Image Is Nothing Then
                    If Map.Layers.Contains(_MapLayer_Image) Then Map.Layers.Remove(_MapLayer_Image)
                End If
                _MapLayer_Image = Nothing

                If Not _MapLayer_Raster Is Nothing Then
                    If Map.Layers.Contains(_MapLayer_Raster) Then Map.Layers.Remove(_MapLayer_Raster)
                End If
                _MapLayer_Raster = Nothing

                If Not _Raster_FeatureSet Is Nothing Then
                    If _Raster_FeatureSet.IsDisposeLocked Then _Raster_FeatureSet.UnlockDispose()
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
        ' The icon layer exists only after RefreshMap has built the grid layers, so this must not
        ' be called before that.
        _MapLayer_Raster_Icon.DataSet.Features.Clear()

        ' The icon goes at the mean of the cell's four corners. For example, corners (0,0),
        ' (10,0), (10,10) and (0,10) give (5,5).
        Dim oPoint As NetTopologySuite.Geometries.Point = _App.NetObjects.CreatePoint((Item.X1 + Item.X2 + Item.X3 + Item.X4) / 4, (Item.Y1 + Item.Y2 + Item.Y3 + Item.Y4) / 4)

        ' The coordinate system object is loaded with the item's projection and compared with the
        ' map's, so the point is reprojected only when the two differ.
        _App.NetObjects.CoordSys.FromPROJ4String(Item.PROJ4)
        If Not _App.NetObjects.CoordSys.IsEqual(Map_PROJ4) Then
            _App.NetObjects.Projection.ProjectPoint(oPoint.X, oPoint.Y, Item.PROJ4, Map_PROJ4)
        End If

        _MapLayer_Raster_Icon.DataSet.AddFeature(oPoint)

        Map.Refresh()
        Map.MapFrame.Invalidate()
    End Sub

    Public Sub SetMapRegionIcon(ByVal Point As NetTopologySuite.Geometries.Point, ByVal PointPROJ4 As String)
        ' The marker list is cleared first so only one icon is shown at a time.
        _MapLayer_Raster_Icon.DataSet.Features.Clear()

        _App.NetObjects.CoordSys.FromPROJ4String(PointPROJ4)
        If Not _App.NetObjects.CoordSys.IsEqual(Map_PROJ4) Then
            _App.NetObjects.Projection.ProjectPoint(Point.X, Point.Y, PointPROJ4, Map_PROJ4)
        End If

        _MapLayer_Raster_Icon.DataSet.AddFeature(Point)

        Map.Refresh()
        Map.MapFrame.Invalidate()
    End Sub

    Private Sub Map_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Map.MouseClick
        ' A plain click on a hovered data point opens the info panel, provided infos are enabled.
        If _Selection_GUID_Daten.Trim <> "" And _IsShowInfos Then
            Daten_Info.GUID_Daten = _Selection_GUID_Daten
            If KryptonSplitContainer.Panel1Collapsed Then KryptonSplitContainer.Panel1Collapsed = False
        End If
    End Sub

    Private Sub Map_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Map.MouseDown
        ' Only the left button starts a box. The right button is left to the context menu.
        If e.Button <> MouseButtons.Left Then Exit Sub

        Select Case _MapModus
            Case eMapModus.Map
                If AllowUserSelectBox Then
                    ' Starting a drag clears any grid highlight so the box is drawn on a clean
                    ' map.
                    _User_Point_Start = e.Location
                    _User_Rect = Rectangle.Empty
                    _MapModus = eMapModus.UserRect

                    If Not _MapLayer_Raster Is Nothing Then _MapLayer_Raster.Selection.Clear()
                    If Not _MapLayer_Raster_Selection Is Nothing Then _MapLayer_Raster_Selection.DataSet.Features.Clear()
                    Map.MapFrame.Invalidate()
                End If
        End Select
    End Sub

    Private Sub Map_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Map.MouseMove
        ' Computed before the mode switch because the MouseMove event is raised in every mode.
        Dim oCoordinate As NetTopologySuite.Geometries.Coordinate = Map.PixelToProj(New Point(e.X, e.Y))
        Dim oCoordinate1, oCoordinate2 As NetTopologySuite.Geometries.Coordinate
        Dim oExtent As Extent

        RaiseEvent MouseMove(oCoordinate, _GeoImage.PROJ4)

        Select Case _MapModus
            Case eMapModus.Map
                ' A 10×10 pixel box around the cursor. Screen y grows downward, so y+5 gives the
                ' smaller map Y and the first coordinate is the lower-left corner.
                oCoordinate1 = Map.PixelToProj(New Point(e.X - 5, e.Y + 5))
                oCoordinate2 = Map.PixelToProj(New Point(e.X + 5, e.Y - 5))
                oExtent = New Extent(oCoordinate1.X, oCoordinate1.Y, oCoordinate2.X, oCoordinate2.Y)

                ' A data point under the cursor takes priority. Grid cells are looked up only when
                ' no point is hit and grid info is enabled; otherwise the grid highlight is
                ' cleared.
                If Not Check_Selection_Data(oExtent) AndAlso _IsShowRaster AndAlso _IsShowRasterInfo Then
                    Check_Selection_Raster(oCoordinate)
                Else
                    If Not _MapLayer_Raster_Selection Is Nothing Then _MapLayer_Raster_Selection.DataSet.Features.Clear()
                End If

                Map.Refresh()

            Case eMapModus.UserRect
                ' Normalises the drag so either direction works. Start (100,50) and cursor (60,80)
                ' give X 60, Y 50, width 40, height 30.
                _User_Rect.Width = Math.Abs(e.X - _User_Point_Start.X)
                _User_Rect.Height = Math.Abs(e.Y - _User_Point_Start.Y)
                _User_Rect.X = Math.Min(e.X, _User_Point_Start.X)
                _User_Rect.Y = Math.Min(e.Y, _User_Point_Start.Y)
                Map.Invalidate()

            Case eMapModus.CaptionPosition, eMapModus.LegendPosition
                _Temp_Position = e.Location
                Map.Invalidate()
        End Select
    End Sub

    Private Function Check_Selection_Data(ByVal Rect As Extent) As Boolean
        Dim oFeatures As List(Of IFeature)
        Dim oLayer As IMapFeatureLayer
        Dim oSymbolizer As PointSymbolizer

        ' With no built layers it returns at once and leaves _Selection_GUID_Daten as it was.
        If _MapLayers.Count = 0 Then Return False

        ' Layers are tried in key order, not stacking order, and the first visible feature layer
        ' with a hit inside the box wins.
        For Each sLayerKey As String In OverviewMap.LayerKeys

            If Not _MapLayers.ContainsKey(sLayerKey) Then Continue For
            If Not _MapLayers(sLayerKey).IsVisible Then Continue For
            If Not TypeOf _MapLayers(sLayerKey) Is IMapFeatureLayer Then Continue For

            oLayer = _MapLayers(sLayerKey)
            If oLayer.DataSet.Features.Count = 0 Then Continue For

            If Not oLayer.Selection Is Nothing Then oLayer.Selection.Clear()

            ' Selects features whose geometry lies in the box; only the first result is used.
            oFeatures = oLayer.DataSet.Select(Rect)

            ' The ring and the GUID are cleared for every layer tried, so when nothing is hit
            ' anywhere both end up empty.
            _MapLayer_Data_Selection.DataSet.Features.Clear()
            _Selection_GUID_Daten = ""

            If oFeatures.Count > 0 Then
                _MapLayer_Data_Selection.DataSet.Features.Clear()

                ' Layers without a GUID_Daten column, or features whose value is empty, never
                ' count as a hit.
                If oFeatures(0).DataRow.Table.Columns.Contains("GUID_Daten") Then
                    _Selection_GUID_Daten = Standard.Components.clsGlobalFunctions.NZ(oFeatures(0).DataRow("GUID_Daten"), "")

                    If _Selection_GUID_Daten.Trim <> "" Then
                        _MapLayer_Data_Selection.DataSet.AddFeature(oFeatures(0).Geometry)

                        oSymbolizer = _MapLayer_Data_Selection.Symbolizer
                        ' Resizes the shared ring symbolizer to the hovered layer's icon size so
                        ' the highlight fits that layer's symbols.
                        oSymbolizer.SetSize(GetFundpunktSize(sLayerKey))

                        RaiseEvent OverDataItem(_Selection_GUID_Daten)
                        Return True
                    End If
                End If
            End If
        Next

        Return False
    End Function

    Private Function Check_Selection_Raster(ByVal Point As NetTopologySuite.Geometries.Coordinate) As Boolean
        If _MapLayer_Raster Is Nothing Then Return False
        If _MapLayer_Raster.DataSet.Features.Count = 0 Then Return False

        _MapLayer_Raster.Selection.Clear()

        ' A tiny box ending at the cursor: at X = 500000 it spans 0.00005 map units to the left,
        ' so in practice only the cell containing the point is found.
        Dim oFeatures As List(Of IFeature) = _MapLayer_Raster.DataSet.Select(New Extent(Point.X - Point.X * 1.0E-10, Point.Y - Point.Y * 1.0E-10, Point.X, Point.Y))

        If oFeatures.Count > 0 Then
            _MapLayer_Raster_Selection.DataSet.Features.Clear()
            _MapLayer_Raster_Selection.DataSet.AddFeature(oFeatures(0).Geometry)

            ' Non-numeric cell values clear the hovered item and send OverRasterItem with Nothing.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(oFeatures(0).DataRow("Value")) Then
                Dim nValue As Integer = oFeatures(0).DataRow("Value")

                ' A lookup and event happen only when entering the grid or moving to a cell with a
                ' different value, so moving within one cell does not fire repeatedly.
                If _Selection_RasterItem Is Nothing Then
                    Select Case RasterType
                        Case eRasterType.LAEA10
                            _Selection_RasterItem = _App.NetObjects.GISFunctions.GetLAEA10Item(nValue)
                        Case Else
                            _Selection_RasterItem = _App.NetObjects.GISFunctions.GetTK25Item(nValue)
                    End Select

                    If _Selection_RasterItem.Value.Trim <> "" Then
                        ToolTip.SetToolTip(Map, _Selection_RasterItem.Value.Trim & ": " & _Selection_RasterItem.Name)
                    Else
                        ToolTip.SetToolTip(Map, _Selection_RasterItem.Name)
                    End If

                    RaiseEvent OverRasterItem(_Selection_RasterItem)
                Else
                    If nValue <> _Selection_RasterItem.Value Then
                        Select Case RasterType
                            Case eRasterType.LAEA10
                                _Selection_RasterItem = _App.NetObjects.GISFunctions.GetLAEA10Item(nValue)
                            Case Else
                                _Selection_RasterItem = _App.NetObjects.GISFunctions.GetTK25Item(nValue)
                        End Select

                        If _Selection_RasterItem.Value.Trim <> "" Then
                            ToolTip.SetToolTip(Map, _Selection_RasterItem.Value.Trim & ": " & _Selection_RasterItem.Name)
                        Else
                            ToolTip.SetToolTip(Map, _Selection_RasterItem.Name)
                        End If

                        RaiseEvent OverRasterItem(_Selection_RasterItem)
                    End If
                End If
            Else
                ' The highlight polygon added above stays while the item is cleared and the
                ' tooltip removed.
                _Selection_RasterItem = Nothing
                ToolTip.SetToolTip(Map, Nothing)
                Map.MapFrame.Invalidate()
                RaiseEvent OverRasterItem(Nothing)
            End If

            Return True
        Else
            ' The cursor is off the grid: the highlight and tooltip are removed and listeners told
            ' once, only if a cell was hovered before.
            If Not _Selection_RasterItem Is Nothing Then
                _MapLayer_Raster_Selection.DataSet.Features.Clear()
                _Selection_RasterItem = Nothing
                ToolTip.SetToolTip(Map, Nothing)
                Map.MapFrame.Invalidate()
                RaiseEvent OverRasterItem(Nothing)
            End If

            Return True
        End If
    End Function

    Private Sub Map_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Map.MouseUp
        Dim oExtent As Extent

        If e.Button <> MouseButtons.Left Then Exit Sub

        Select Case _MapModus
            Case eMapModus.UserRect
                ' Both axes must differ from the start, so a click or a purely horizontal or
                ' vertical drag gives no SelectBoxFinal.
                If _User_Point_Start.X <> e.X And _User_Point_Start.Y <> e.Y Then
                    ' Five points with the last equal to the first form a closed ring, as a
                    ' polygon requires; its envelope gives the box in map units whatever the drag
                    ' direction.
                    Dim oCoordinates(4) As NetTopologySuite.Geometries.Coordinate
                    oCoordinates(0) = Map.PixelToProj(New Point(_User_Point_Start.X, _User_Point_Start.Y))
                    oCoordinates(1) = Map.PixelToProj(New Point(_User_Point_Start.X, e.Y))
                    oCoordinates(2) = Map.PixelToProj(New Point(e.X, e.Y))
                    oCoordinates(3) = Map.PixelToProj(New Point(e.X, _User_Point_Start.Y))
                    oCoordinates(4) = Map.PixelToProj(New Point(_User_Point_Start.X, _User_Point_Start.Y))

                    Dim oFeature As New Feature(_App.NetObjects.Factory.CreatePolygon(oCoordinates))

                    oExtent = New Extent(oFeature.Geometry.Envelope.EnvelopeInternal.MinX, oFeature.Geometry.Envelope.EnvelopeInternal.MinY, oFeature.Geometry.Envelope.EnvelopeInternal.MaxX, oFeature.Geometry.Envelope.EnvelopeInternal.MaxY)

                    RaiseEvent SelectBoxFinal(oExtent, _GeoImage.PROJ4)
                End If

                ' The box is cleared and the mode returns to Map whether or not an event was
                ' raised.
                _User_Point_Start = Nothing
                _User_Rect = Nothing
                _MapModus = eMapModus.Map
                Map.Refresh()

            Case eMapModus.CaptionPosition
                ' Going through the property setters saves the new position to the registry and
                ' repaints.
                Caption_Position = _Temp_Position
                _MapModus = eMapModus.Map
                Map.Invalidate()

            Case eMapModus.LegendPosition
                Legend_Position = _Temp_Position
                _MapModus = eMapModus.Map
                Map.Invalidate()
        End Select
    End Sub

    Private Sub Map_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Map.MouseDoubleClick
        ' Any selection made by the double click is cleared before the cell from the last hover is
        ' reported.
        If Not _MapLayer_Raster Is Nothing Then _MapLayer_Raster.Selection.Clear()
        If Not _MapLayer_Raster_Icon Is Nothing Then _MapLayer_Raster_Icon.Selection.Clear()
        If Not _MapLayer_Raster_Selection Is Nothing Then _MapLayer_Raster_Selection.Selection.Clear()

        If Not _Selection_RasterItem Is Nothing Then
            RaiseEvent RasterItemDoubleClick(_Selection_RasterItem)
        End If
    End Sub

    Private Sub CheckExtent()
        ' Resets the view to the whole base image. The resize and extent handlers call this too,
        ' so panning or zooming is snapped back to the full map.
        _IsMapExtentSetting = True
        If Not _MapLayer_Image Is Nothing Then Map.ViewExtents = _MapLayer_Image.Extent
        _IsMapExtentSetting = False
    End Sub

    Private Sub Map_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Map.Paint
        Dim oSize As SizeF
        Dim oLayer As IMapFeatureLayer
        Dim oPosition As New NetTopologySuite.Geometries.Coordinate
        Dim oPoint As NetTopologySuite.Geometries.Point
        Dim oPixelPosition As Point
        Dim sText As String = ""
        Dim oFormat As New StringFormat()
        Dim oFont As Font
        Dim oBrush As Brush

        With oFormat
            .LineAlignment = StringAlignment.Center
            .Alignment = StringAlignment.Center
        End With

        ' Labels are drawn in key order for every visible feature layer whose table has a "Label"
        ' column. Each feature is read as a point and its label centred on it.
        For Each sLayerKey As String In OverviewMap.LayerKeys

            If Not _MapLayers.ContainsKey(sLayerKey) Then Continue For
            If Not _MapLayers(sLayerKey).IsVisible Then Continue For
            If Not TypeOf _MapLayers(sLayerKey) Is IMapFeatureLayer Then Continue For

            oLayer = _MapLayers(sLayerKey)
            ' The font and brush are created per layer from its properties and disposed after its
            ' features are drawn.
            If Not oLayer.DataSet.DataTable.Columns.Contains("Label") Then Continue For

            oFont = New Font(LayerProperties(sLayerKey).Schriftart.FontFamily, LayerProperties(sLayerKey).Schriftart.Size, LayerProperties(sLayerKey).Schriftart.Style)
            oBrush = New SolidBrush(LayerProperties(sLayerKey).Schriftfarbe)

            For Each oItem As Feature In oLayer.DataSet.Features

                oPoint = oItem.Geometry
                oPosition.X = oPoint.X
                oPosition.Y = oPoint.Y

                oPixelPosition = Map.ProjToPixel(oPosition)

                sText = oItem.DataRow.Item("Label")

                e.Graphics.DrawString(sText, oFont, oBrush, New Point(oPixelPosition.X, oPixelPosition.Y), oFormat)

            Next

            oFont.Dispose()
            oBrush.Dispose()

        Next

        ' The rubber band is drawn only during a drag, on top of the labels.
        If _MapModus = eMapModus.UserRect Then
            Using oPen As New Pen(_User_Pen_Color) With {.DashStyle = _User_Pen_DashStyle, .Width = _User_Pen_Width}
                e.Graphics.DrawRectangle(oPen, _User_Rect)
            End Using
        End If

        ' In Map and UserRect modes caption and legend are at their saved positions. The legend is
        ' drawn only when the auto-legend option is on.
        Select Case _MapModus
            Case eMapModus.Map, eMapModus.UserRect
                If Not OverviewMap Is Nothing Then
                    If Caption_Text.Trim <> "" Then
                        Using oCaptionBrush As New SolidBrush(_Caption_Color)
                            e.Graphics.DrawString(Caption_Text, _Caption_Font, oCaptionBrush, _Caption_Position)
                        End Using
                    End If
                End If

                If Not _Legend Is Nothing And _App.Optionen.MapViewSettings.IsAutoMapLegend Then e.Graphics.DrawImage(_Legend, New Rectangle(_Legend_Position, _Legend.Size))

            ' While placing the caption it follows the cursor inside a red box sized by
            ' MeasureString; the legend stays at its saved place.
            Case eMapModus.CaptionPosition
                If Not OverviewMap Is Nothing Then
                    If Caption_Text.Trim <> "" Then
                        oSize = e.Graphics.MeasureString(Caption_Text, _Caption_Font)
                        e.Graphics.DrawRectangle(Pens.Red, New Rectangle(_Temp_Position, oSize.ToSize))
                        Using oCaptionBrush As New SolidBrush(_Caption_Color)
                            e.Graphics.DrawString(Caption_Text, _Caption_Font, oCaptionBrush, _Temp_Position)
                        End Using
                    End If
                End If

                If Not _Legend Is Nothing And _App.Optionen.MapViewSettings.IsAutoMapLegend Then e.Graphics.DrawImage(_Legend, New Rectangle(_Legend_Position, _Legend.Size))

            ' While placing the legend it follows the cursor inside a red box; the caption stays
            ' at its saved place.
            Case eMapModus.LegendPosition
                If Not OverviewMap Is Nothing Then
                    If Caption_Text.Trim <> "" Then
                        Using oCaptionBrush As New SolidBrush(_Caption_Color)
                            e.Graphics.DrawString(Caption_Text, _Caption_Font, oCaptionBrush, _Caption_Position)
                        End Using
                    End If
                End If

                If Not _Legend Is Nothing And _App.Optionen.MapViewSettings.IsAutoMapLegend Then
                    e.Graphics.DrawRectangle(Pens.Red, New Rectangle(_Temp_Position, _Legend.Size))
                    e.Graphics.DrawImage(_Legend, New Rectangle(_Temp_Position, _Legend.Size))
                End If
        End Select
    End Sub

    Private Sub Map_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Map.Resize
        ' These three handlers keep the view pinned to the base map once it exists. The guard
        ' stops them from reacting to CheckExtent's own assignment.
        If Not _MapExtent Is Nothing And Not _IsMapExtentSetting Then CheckExtent()
    End Sub

    Private Sub Map_ViewExtentsChanged(ByVal sender As Object, ByVal e As ExtentArgs) Handles Map.ViewExtentsChanged
        If Not _MapExtent Is Nothing And Not _IsMapExtentSetting Then CheckExtent()
    End Sub

    Private Sub OverViewMap_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If Not _MapExtent Is Nothing And Not _IsMapExtentSetting Then CheckExtent()
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' The info panel starts collapsed and is opened only by a click or menu command on a
        ' hovered data point.
        KryptonSplitContainer.Panel1Collapsed = True

        ' Stays hidden and disabled until a load routine calls SetEnabled(True). This constructor
        ' has no application, so Application must be set before RefreshMap.
        SetEnabled(False)

    End Sub

    Public Sub New(ByVal ApplicationX As BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Setting Application already builds the context menu and loads the settings, so
        ' LoadFromRegistry runs twice on this path.
        Me.Application = ApplicationX
        KryptonSplitContainer.Panel1Collapsed = True

        LoadFromRegistry()

        SetEnabled(False)

    End Sub

    Private Sub LoadFromRegistry()
        If _App Is Nothing Then Exit Sub

        _Caption_Font = Standard.Components.clsGlobalFunctions.GetFontFromString(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Font_Text", New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Point).ToString))
        ' Stored values are read with defaults: Arial 12 pt, black, and "10; 10" for both
        ' positions.
        _Caption_Color = Color.FromArgb(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FontColor_Text", Color.Black.ToArgb.ToString))

        Dim sValue As String

        ' Positions are stored as "X; Y". For example "25; 40" splits into "25" and " 40" and
        ' becomes (25, 40). Fewer than two parts or non-numeric parts keep the current position.
        sValue = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Position_Text", "10; 10")
        Dim Position() As String = sValue.Split(";")
        If Position.Length > 1 Then
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Position(0)) And Standard.BaseClasses.clsGlobalFunctions.IsNumber(Position(1)) Then
                _Caption_Position = New Point(Position(0), Position(1))
            End If
        End If

        sValue = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Position_Legend", "10; 10")
        Position = sValue.Split(";")
        If Position.Length > 1 Then
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Position(0)) And Standard.BaseClasses.clsGlobalFunctions.IsNumber(Position(1)) Then
                _Legend_Position = New Point(Position(0), Position(1))
            End If
        End If

        ' Assigns the fields directly, not the properties, so loading does not trigger
        ' SaveToRegistry; afterwards setters may persist.
        _IsInit = True

    End Sub

    ''' <summary>
    ''' Toggles both the map and the split container, which holds the info panel, so an unloaded
    ''' control shows nothing.
    ''' </summary>
    Private Sub SetEnabled(ByVal Value As Boolean)
        If Value Then
            Map.Enabled = True
            Map.Visible = True
            KryptonSplitContainer.Enabled = True
            KryptonSplitContainer.Visible = True
        Else
            Map.Enabled = False
            Map.Visible = False
            KryptonSplitContainer.Enabled = False
            KryptonSplitContainer.Visible = False
        End If
    End Sub

    Private Sub SaveToRegistry()
        ' Skipped before LoadFromRegistry has run and without an application.
        If Not _IsInit Then Exit Sub
        If _App Is Nothing Then Exit Sub

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Font_Text", Standard.Components.clsGlobalFunctions.GetStringFromFont(Caption_Font))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FontColor_Text", Caption_Color.ToArgb)

        ' Uses the same "X; Y" format that LoadFromRegistry parses.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Position_Text", Caption_Position.X & "; " & Caption_Position.Y)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Position_Legend", Legend_Position.X & "; " & Legend_Position.Y)
    End Sub

    Public Function ExportLegend(Optional ByVal FileName As String = "") As Boolean
        Dim oSaveDialog As New SaveFileDialog
        Dim sFilename As String = ""
        Dim oLegend As Image = Nothing

        Try


            ' An empty name shows a save dialog that starts in the folder of the last export and
            ' remembers the chosen path.
            If FileName.Trim = "" Then

                With oSaveDialog
                    .Filter = "Portable Network Graphics-Dateien|*.png"
                    .FilterIndex = 1


                    sFilename = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportLegendFile", "")

                    If sFilename <> "" Then
                        Dim oFileInfo As New IO.FileInfo(sFilename)
                        sFilename = oFileInfo.DirectoryName
                    End If

                    .InitialDirectory = sFilename

                    .FileName = "Legende.png"

                    .Title = "Legende als PNG-Datei exportieren"
                    .CheckPathExists = True

                    .RestoreDirectory = True

                    If oSaveDialog.ShowDialog() <> DialogResult.OK Then
                        Return False
                    End If

                    sFilename = .FileName

                    If sFilename = "" Then Return False
                    _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportLegendFile", sFilename)
                End With

            Else
                sFilename = FileName
            End If
            ' An existing file is deleted first; if it still exists, for example because it is
            ' locked, the export stops with False.
            If File.Exists(sFilename) Then File.Delete(sFilename)
            If File.Exists(sFilename) Then Return False

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            ' The base image's horizontal resolution is used as the legend's dpi below.
            If _GeoImage.Image Is Nothing Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default

                MessageBox.Show("Die Legende konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' Exports the legend of the first visible layer, in key order, that fits the map type,
            ' and returns after the first successful save. Other map types reach the failure
            ' message after the loop.
            For Each LayerKey As String In OverviewMap.LayerKeys
                Select Case MapType
                    Case eMapType.Zeitraumkarte_1
                        If LayerVisible(LayerKey) Then

                            oLegend = OverviewMap.GetZeitraumLegende(LayerKey, LayerProperties(LayerKey).Schriftart_Legende, LayerProperties(LayerKey).Diagramm_Farbe, MapType, _GeoImage.Image.HorizontalResolution)
                            If oLegend Is Nothing Then Return False

                            oLegend.Save(sFilename)

                            If IO.File.Exists(sFilename) Then
                                Me.UseWaitCursor = False
                                Me.Cursor = Cursors.Default

                                MessageBox.Show("Die Legende wurde gespeichert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return True
                            End If

                        End If

                    Case eMapType.Zeitraumkarte_2
                        If LayerVisible(LayerKey) Then

                            oLegend = OverviewMap.GetZeitraumLegende(LayerKey, LayerProperties(LayerKey).Schriftart_Legende, LayerProperties(LayerKey).Diagramm_Farbe, MapType, _GeoImage.Image.HorizontalResolution)
                            If oLegend Is Nothing Then Return False

                            oLegend.Save(sFilename)

                            If IO.File.Exists(sFilename) Then
                                Me.UseWaitCursor = False
                                Me.Cursor = Cursors.Default

                                MessageBox.Show("Die Legende wurde gespeichert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return True
                            End If
                        End If

                    Case eMapType.Nachweiskarte
                        If LayerVisible(LayerKey) Then

                            oLegend = OverviewMap.GetNachweissicherheitLegende(LayerKey, LayerProperties(LayerKey).Schriftart_Legende, _GeoImage.Image.HorizontalResolution)
                            If oLegend Is Nothing Then Return False
                            oLegend.Save(sFilename)

                            If IO.File.Exists(sFilename) Then
                                Me.UseWaitCursor = False
                                Me.Cursor = Cursors.Default

                                MessageBox.Show("Die Legende wurde gespeichert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return True
                            End If

                        End If

                End Select
            Next

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

            MessageBox.Show("Die Legende konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "ExportLegend", 0, 0, "", False)
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            MessageBox.Show("Die Legende konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try

    End Function


    Public Function Save(Optional ByVal FileName As String = "") As Boolean
        Dim oSaveDialog As New SaveFileDialog
        Dim sFilename As String = ""
        Dim oLayer As IMapFeatureLayer

        Dim oPosition As New NetTopologySuite.Geometries.Coordinate
        Dim oPoint As NetTopologySuite.Geometries.Point
        Dim oPixelPosition As Point
        Dim sText As String = ""
        Dim oBitmap As Bitmap = Nothing
        Dim oGraphic As Graphics = Nothing

        Try

            If FileName.Trim = "" Then

                With oSaveDialog
                    .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|" & _
                              "Graphics Interchange Format (*.gif)|*.gif|" & _
                              "Tagged Image File Format (*.tif)|*.tif|" & _
                              "JPEG File Interchange Format (*.jpg)|*.jpg"

                    .FilterIndex = 1


                    sFilename = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSaveMapFile", "")

                    If sFilename <> "" Then
                        Dim oFileInfo As New IO.FileInfo(sFilename)
                        sFilename = oFileInfo.DirectoryName
                    End If

                    .InitialDirectory = sFilename

                    ' The suggested name is FileName plus ".png"; with the default empty FileName
                    ' that is just ".png".
                    .FileName = Me.FileName & ".png"

                    .Title = "Karte als PNG-Datei speichern"
                    .CheckPathExists = True

                    .RestoreDirectory = True

                    If oSaveDialog.ShowDialog() <> DialogResult.OK Then
                        Return False
                    End If

                    sFilename = .FileName

                    If sFilename = "" Then Return False
                    _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastSaveMapFile", sFilename)
                End With

            Else
                sFilename = FileName

            End If
            ' An existing file is deleted first; if it cannot be removed, nothing is saved and
            ' False is returned.
            If File.Exists(sFilename) Then File.Delete(sFilename)
            If File.Exists(sFilename) Then Return False

            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True


            ' The grid hover highlight is hidden for the snapshot so the cell under the cursor
            ' does not appear in the saved map, and is shown again right after.
            If Not _MapLayer_Raster_Selection Is Nothing Then _MapLayer_Raster_Selection.IsVisible = False
            oBitmap = Map.SnapShot
            oGraphic = Graphics.FromImage(oBitmap)

            If Not _MapLayer_Raster_Selection Is Nothing Then _MapLayer_Raster_Selection.IsVisible = True

            ' Caption, legend and labels are painted onto the snapshot the same way Map_Paint
            ' draws them on screen, since the snapshot does not include those overlays.
            If Caption_Text.Trim <> "" Then
                Using oCaptionBrush As New SolidBrush(_Caption_Color)
                    oGraphic.DrawString(Caption_Text, _Caption_Font, oCaptionBrush, _Caption_Position)
                End Using
            End If

            If Not _Legend Is Nothing Then oGraphic.DrawImage(_Legend, New Rectangle(_Legend_Position, _Legend.Size))

            Dim oFormat As New StringFormat()
            With oFormat
                .LineAlignment = StringAlignment.Center
                .Alignment = StringAlignment.Center
            End With

            For Each LayerKey As String In OverviewMap.LayerKeys

                If Not _MapLayers.ContainsKey(LayerKey) Then Continue For
                If Not _MapLayers(LayerKey).IsVisible Then Continue For
                If Not TypeOf _MapLayers(LayerKey) Is IMapFeatureLayer Then Continue For

                oLayer = _MapLayers(LayerKey)
                If Not oLayer.DataSet.DataTable.Columns.Contains("Label") Then Continue For

                Dim oFont As New Font(LayerProperties(LayerKey).Schriftart.FontFamily, LayerProperties(LayerKey).Schriftart.Size, LayerProperties(LayerKey).Schriftart.Style)
                Dim oBrush As New SolidBrush(LayerProperties(LayerKey).Schriftfarbe)

                For Each oItem As Feature In oLayer.DataSet.Features

                    oPoint = oItem.Geometry
                    oPosition.X = oPoint.X
                    oPosition.Y = oPoint.Y

                    oPixelPosition = Map.ProjToPixel(oPosition)

                    sText = oItem.DataRow.Item("Label")

                    oGraphic.DrawString(sText, oFont, oBrush, New Point(oPixelPosition.X, oPixelPosition.Y), oFormat)

                Next

                oFont.Dispose()
                oBrush.Dispose()

            Next

            ' The image is geo-referenced with the current view extents and the map projection,
            ' which CheckExtent keeps equal to the base image extent.
            Dim oGeoImage As New GIS.clsGeoRefImage(oBitmap, Map.ViewExtents)
            oGeoImage.PROJ4 = Map_PROJ4

            If oGeoImage.Save(sFilename, True, True) Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default

                MessageBox.Show("Die Fundpunktkarte wurde gespeichert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True

            Else
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default

                MessageBox.Show("Die Fundpunktkarte konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Return False
            End If

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "Save", 0, 0, "", False)
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            MessageBox.Show("Die Fundpunktkarte konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return False
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            ' The graphics object and bitmap are released on every path, including failures.
            If Not oGraphic Is Nothing Then oGraphic.Dispose()
            If Not oBitmap Is Nothing Then oBitmap.Dispose()
        End Try

    End Function

    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim ControlTag As Object = Nothing
        ' Tags are either a numeric constant for the fixed items or a "prefix_layerkey" string for
        ' layer items.
        Dim oTagItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

        If Not oTagItem Is Nothing Then
            ControlTag = oTagItem.Tag
        End If

        Dim sLayerKey As String

        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(ControlTag) Then
            Select Case CInt(ControlTag)
                Case cMenu_Change_Caption
                    ' On anything but Cancel the font, colour and text are applied through the
                    ' setters, each of which repaints.
                    Dim oForm As New Standard.Components.Forms.frmEditCaption("Fundpunktanzeige", "Geben Sie die Beschriftung der Karte an", Caption_Text, Caption_Font, Caption_Color)
                    If oForm.ShowDialog() <> DialogResult.Cancel Then
                        Caption_Font = oForm.TextFont
                        Caption_Color = oForm.TextColor
                        Caption_Text = oForm.Value

                        SaveToRegistry()
                    End If
                    Map.Refresh()
                Case cMenu_Change_Caption_Position
                    _MapModus = eMapModus.CaptionPosition
                    Map.Refresh()
                Case cMenu_Change_Legende_Position
                    _MapModus = eMapModus.LegendPosition
                    Map.Refresh()

                Case cMenu_Show_Beobachtung
                    If _Selection_GUID_Daten.Trim <> "" Then
                        RaiseEvent ShowBeobachtung(_Selection_GUID_Daten)
                    End If


                Case cMenu_Show_Infos
                    If _Selection_GUID_Daten.Trim <> "" And _IsShowInfos Then
                        Daten_Info.GUID_Daten = _Selection_GUID_Daten
                        If KryptonSplitContainer.Panel1Collapsed Then KryptonSplitContainer.Panel1Collapsed = False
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
            ' Layer commands are found by the four-digit prefix. None of the prefixes starts
            ' another, so the checks cannot match the wrong command.
            If ControlTag.ToString.StartsWith(cMenu_Layer_Visible_On.ToString) Then
                ' Strips the prefix and underscore. For "2003_Layer1", start is 4 + 1 = 5 and
                ' length is 11 − 5 = 6, giving "Layer1".
                sLayerKey = ControlTag.ToString.Substring(cMenu_Layer_Visible_On.ToString.Length + 1, ControlTag.ToString.Length - (cMenu_Layer_Visible_On.ToString.Length + 1))
                LayerVisible(sLayerKey) = True
                RefreshMap()

            ElseIf ControlTag.ToString.StartsWith(cMenu_Layer_Visible_Off.ToString) Then
                sLayerKey = ControlTag.ToString.Substring(cMenu_Layer_Visible_Off.ToString.Length + 1, ControlTag.ToString.Length - (cMenu_Layer_Visible_Off.ToString.Length + 1))
                LayerVisible(sLayerKey) = False
                RefreshMap()

            ElseIf ControlTag.ToString.StartsWith(cMenu_Layer_Properties.ToString) Then
                sLayerKey = ControlTag.ToString.Substring(cMenu_Layer_Properties.ToString.Length + 1, ControlTag.ToString.Length - (cMenu_Layer_Properties.ToString.Length + 1))
                Call ShowLayerProperties(sLayerKey)

            ElseIf ControlTag.ToString.StartsWith(cMenu_Layer_Remove.ToString) Then
                sLayerKey = ControlTag.ToString.Substring(cMenu_Layer_Remove.ToString.Length + 1, ControlTag.ToString.Length - (cMenu_Layer_Remove.ToString.Length + 1))
                Clear_Layer(sLayerKey)
                RefreshMap()

            ElseIf ControlTag.ToString.StartsWith(cMenu_Layer_Top.ToString) Then
                sLayerKey = ControlTag.ToString.Substring(cMenu_Layer_Top.ToString.Length + 1, ControlTag.ToString.Length - (cMenu_Layer_Top.ToString.Length + 1))
                ' Each reordering changes positions in OverviewMap and then refreshes, so
                ' CheckLayerPositions restacks the map layers.
                OverviewMap.MoveLayer(sLayerKey, GIS.clsFunctions.eMoveLayer.mlTop)
                RefreshMap()

            ElseIf ControlTag.ToString.StartsWith(cMenu_Layer_Up.ToString) Then
                sLayerKey = ControlTag.ToString.Substring(cMenu_Layer_Up.ToString.Length + 1, ControlTag.ToString.Length - (cMenu_Layer_Up.ToString.Length + 1))
                OverviewMap.MoveLayer(sLayerKey, GIS.clsFunctions.eMoveLayer.mlUp)
                RefreshMap()

            ElseIf ControlTag.ToString.StartsWith(cMenu_Layer_Down.ToString) Then
                sLayerKey = ControlTag.ToString.Substring(cMenu_Layer_Down.ToString.Length + 1, ControlTag.ToString.Length - (cMenu_Layer_Down.ToString.Length + 1))
                OverviewMap.MoveLayer(sLayerKey, GIS.clsFunctions.eMoveLayer.mlDown)
                RefreshMap()

            ElseIf ControlTag.ToString.StartsWith(cMenu_Layer_Bottom.ToString) Then
                sLayerKey = ControlTag.ToString.Substring(cMenu_Layer_Bottom.ToString.Length + 1, ControlTag.ToString.Length - (cMenu_Layer_Bottom.ToString.Length + 1))
                OverviewMap.MoveLayer(sLayerKey, GIS.clsFunctions.eMoveLayer.mlBottom)
                RefreshMap()

            End If
        End If
    End Sub

    Public Sub SetLayerPositionIndex(ByVal LayerKey As String, ByVal NewPositionIndex As Integer)
        ' Only the stored position changes; the map is restacked at the next RefreshMap.
        OverviewMap.MoveLayer(LayerKey, NewPositionIndex)
    End Sub

    Public Sub ShowLayerProperties(ByVal LayerKey As String)
        ' The dialog edits the properties object returned by OverviewMap, and on OK its result is
        ' written back and the map refreshed; Cancel leaves them as they are.
        If _frmLayerPropertys Is Nothing Then
            _frmLayerPropertys = New frmMapLayerProperties(OverviewMap.LayerProperties(LayerKey), MapType)
        Else
            _frmLayerPropertys.MapType = MapType
            _frmLayerPropertys.LayerProperties = OverviewMap.LayerProperties(LayerKey)
        End If
        If _frmLayerPropertys.ShowDialog = Windows.Forms.DialogResult.OK Then
            OverviewMap.LayerProperties(LayerKey) = _frmLayerPropertys.LayerProperties
            RefreshMap()
        End If

    End Sub
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        ' Cancel only sets a flag after confirmation. Add_Beobachtungen checks it before each item
        ' and RefreshMap resets it at its start.
        If MessageBox.Show("Möchten Sie die Kartenerstellung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        OverviewMap.CancelRequested = True
    End Sub

    Private Sub _ContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening

        ' Cancelling still lets the lines below run; they only change item state.
        If Not IsShowContextMenu Then e.Cancel = True

        ' The layer and legend items are shown only for application types ranked above Fundpunkte
        ' in the enum, and the legend items only when a legend exists.
        _ContextMenu.Items(cMenu_Layer.ToString).Visible = (_App.Version.AppType > eAppType.Fundpunkte)

        _ContextMenu.Items(cMenu_ExportSaveLegend.ToString).Visible = (_App.Version.AppType > eAppType.Fundpunkte AndAlso Not _Legend Is Nothing)
        _ContextMenu.Items(cMenu_Export_Seperator.ToString).Visible = (_App.Version.AppType > eAppType.Fundpunkte AndAlso Not _Legend Is Nothing)
        _ContextMenu.Items(cMenu_Change_Legende_Position.ToString).Visible = (_App.Version.AppType > eAppType.Fundpunkte AndAlso Not _Legend Is Nothing)

        _ContextMenu.Items(cMenu_Layer_Seperator.ToString).Visible = (_App.Version.AppType > eAppType.Fundpunkte)

        _ContextMenu.Items(cMenu_Change_Caption.ToString).Enabled = True

        _ContextMenu.Items(cMenu_Change_Caption_Position.ToString).Enabled = (Caption_Text.Trim <> "")
        ' Data-point commands use the point hovered last, which is the one under the cursor when
        ' the menu was opened with the right button.
        _ContextMenu.Items(cMenu_Show_Beobachtung.ToString).Enabled = (_Selection_GUID_Daten.Trim <> "")
        _ContextMenu.Items(cMenu_Show_Infos.ToString).Enabled = (_Selection_GUID_Daten.Trim <> "")
        _ContextMenu.Items(cMenu_Show_InMap.ToString).Enabled = (_Selection_GUID_Daten.Trim <> "")
        ' The layer submenu is disabled while OverviewMap has no keys.
        _ContextMenu.Items(cMenu_Layer.ToString).Enabled = OverviewMap.LayerKeys.Count > 0
    End Sub

    Private Sub Daten_Info_CloseForm() Handles Daten_Info.CloseForm
        ' Closing the info form collapses its panel; it opens again on the next click or menu
        ' command on a data point.
        KryptonSplitContainer.Panel1Collapsed = True
    End Sub

    Private Sub Daten_Info_ShowBeobachtung(ByVal GUID_Daten As String) Handles Daten_Info.ShowBeobachtung
        ' Forwards the info panel's request, so callers handle both this and the context menu
        ' command through one event.
        RaiseEvent ShowBeobachtung(GUID_Daten)
    End Sub

    '#########################################################################################

    Public Sub StartPositionLegend()
        ' The next left button release over the map commits the position. Until then the legend
        ' follows the cursor in Map_Paint.
        _MapModus = eMapModus.LegendPosition
        Map.Refresh()
    End Sub

    Public Sub StartPositionCaption()
        ' Same as StartPositionLegend but for the caption; the context menu enables this only when
        ' a caption text exists.
        _MapModus = eMapModus.CaptionPosition
        Map.Refresh()
    End Sub


End Class
