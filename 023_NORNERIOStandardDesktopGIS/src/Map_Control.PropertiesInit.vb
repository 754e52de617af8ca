' Holds the map control's shared state and sets it up. Fields keep the map mode, the user's sketch
' points, rectangle and pen, the edit points, the identify and selection colours and layer keys,
' and the loading status. Read-only properties create helper objects on first use. They also look
' up map layers by key or file name, comparing trimmed, lower-cased text against
' Map.GetAllLayers(). The constructor calls InitializeComponent and then Init, which fills the
' toolbars and menus, wires the tool manager and finally turns reprojection off. Dispose clears
' the layers, releases the identify and edit feature sets, and drops the cached helpers.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports GMap.NET.MapProviders

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.TourExplorer
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class Map_Control
    Inherits System.Windows.Forms.UserControl

    Private _AppTitle As String = ""
    Private _ProjectFileName As String = ""

    ''' <summary>
    ''' Starts in Pan mode; Init also sets Pan explicitly through SetMapModus.
    ''' </summary>
    Private _MapModus As eMapModus = eMapModus.Pan
    Private _DataTableMode As eDataTableMode = eDataTableMode.DesktopGIS

    ''' <summary>
    ''' Mouse positions, rectangle and point list for user sketches all start at the origin or
    ''' empty; the geometries list below starts empty as well.
    ''' </summary>
    Dim _MapMouseDownPoint As System.Drawing.Point = New System.Drawing.Point(0, 0)
    Dim _MapUserStartPoint As System.Drawing.Point = New System.Drawing.Point(0, 0)
    Dim _MapUserCurrentPoint As System.Drawing.Point = New System.Drawing.Point(0, 0)
    Dim _MapUserRect As System.Drawing.Rectangle = New System.Drawing.Rectangle(0, 0, 0, 0)
    Dim _MapUserDrawing As Boolean = False
    Dim _MapUserPoints As New List(Of System.Drawing.Point)
    ''' <summary>
    ''' Default sketch pen: red, dashed, two pixels wide.
    ''' </summary>
    Dim _MapUserPenColor As Color = Color.Red
    Dim _MapUserPenDashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Dash
    Dim _MapUserPenWidth As Integer = 2
    Dim _MapUserGeometries As List(Of NetTopologySuite.Geometries.Geometry) = New List(Of NetTopologySuite.Geometries.Geometry)

    Private _MapEditPoints As List(Of udtMapEditPoint) = New List(Of udtMapEditPoint)
    ''' <summary>
    ''' Starts at -1, which is outside any valid index because _MapEditPoints starts empty.
    ''' </summary>
    Private _MapEditPointIndex As Integer = -1

    Dim _BingMapsApiKey As String = ""
    Dim _HereMapAppID As String = ""
    Dim _HereMapAppCode As String = ""

    Dim _ExcludeGMapMaps As New List(Of String)

    Private WithEvents _Timer_Coords As New System.Windows.Forms.Timer


    ''' <summary>
    ''' FromArgb with three arguments gives a fully opaque colour, here cyan.
    ''' </summary>
    Private _IdentifyColor As Color = Color.FromArgb(0, 255, 255)
    Private _IdentifyLayerKey As String = ""

    Private _SelectionLayerKey As String = ""
    ''' <summary>
    ''' Yellow; Init hands the same colour to Map_DataTable so the table and the map use one
    ''' selection colour.
    ''' </summary>
    Private _SelectionColor As Color = Color.FromArgb(255, 255, 0)

    Private _DigitizationLayerKey As String = ""

    Private _LoadingInProgress As Boolean = False
    Private _LoadingErrors As New List(Of String)

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Private _CanUseProjectionOnTheFly As Boolean = False

#Region " Properties "

    ''' <summary>
    ''' Like the other Is…Visible properties, this passes straight through to the control's Visible
    ''' and stores nothing; reading it can give False after setting True while the control or its
    ''' parent is not shown.
    ''' </summary>
    Public Property IsToolStripPanelVisible As Boolean

        Get
            Return SpatialToolStripPanel.Visible
        End Get

        Set(value As Boolean)
            SpatialToolStripPanel.Visible = value
        End Set

    End Property

    Public Property IsToolStripVisible As Boolean

        Get
            Return ToolStrip.Visible
        End Get

        Set(value As Boolean)
            ToolStrip.Visible = value
        End Set

    End Property

    Public Property IsToolStripDevelopmentVisible As Boolean

        Get
            Return ToolStripDevelopment.Visible
        End Get

        Set(value As Boolean)
            ToolStripDevelopment.Visible = value
        End Set

    End Property

    Public Property IsSpatialStatusStripVisible As Boolean

        Get
            Return SpatialStatusStrip.Visible
        End Get

        Set(value As Boolean)
            SpatialStatusStrip.Visible = value
        End Set

    End Property

    Public Property IsStatusStripVisible As Boolean

        Get
            Return StatusStrip.Visible
        End Get

        Set(value As Boolean)
            StatusStrip.Visible = value
        End Set

    End Property

    ''' <summary>
    ''' Created on first read and reused afterwards; Dispose sets the backing field to Nothing, so a
    ''' later read creates a fresh instance.
    ''' </summary>
    Private ReadOnly Property Res As clsRessourcen

        Get
            If _Res Is Nothing Then _Res = New clsRessourcen
            Return _Res
        End Get

    End Property

    Private ReadOnly Property Reg As clsRegistry

        Get
            If _Reg Is Nothing Then _Reg = New clsRegistry
            Return _Reg
        End Get

    End Property

    ''' <summary>
    ''' Caches the wrapper object but returns its inner GeometryFactory; Dispose does not clear this
    ''' cache.
    ''' </summary>
    Private ReadOnly Property Factory As NetTopologySuite.Geometries.GeometryFactory

        Get
            If _Factory Is Nothing Then _Factory = New clsGeometryFactory
            Return _Factory.Factory
        End Get

    End Property

    Private ReadOnly Property Proj As clsProjection

        Get
            If _Projection Is Nothing Then _Projection = New clsProjection
            Return _Projection
        End Get

    End Property

    Private ReadOnly Property Functions As clsFunctions

        Get
            If _Functions Is Nothing Then _Functions = New clsFunctions
            Return _Functions
        End Get

    End Property

    ''' <summary>
    ''' A single shared instance, so every GetLayerEPSG call overwrites its parsed state.
    ''' </summary>
    Private ReadOnly Property CoordSys As clsCoordinateSystem

        Get
            If _CoordSys Is Nothing Then _CoordSys = New clsCoordinateSystem
            Return _CoordSys
        End Get

    End Property

    ''' <summary>
    ''' Default property, so it can be read as control(fileName). Only FeatureLayer (via
    ''' FeatureSet.Filename) and ImageLayer file names are compared; other layer types never match.
    ''' Both sides are trimmed and lower-cased, so " C:\Data\Roads.SHP " matches
    ''' "c:\data\roads.shp".
    ''' </summary>
    Default Public ReadOnly Property LayerExistsByFile(FileName As String) As Boolean

        Get
            For Each oLayer As ILayer In Map.GetAllLayers()
                If TypeOf oLayer Is FeatureLayer Then
                    If CType(oLayer, FeatureLayer).FeatureSet.Filename.Trim.ToLower = FileName.Trim.ToLower Then Return True
                ElseIf TypeOf oLayer Is ImageLayer Then
                    If CType(oLayer, ImageLayer).Filename.Trim.ToLower = FileName.Trim.ToLower Then Return True
                End If
            Next

            Return False
        End Get

    End Property

    ''' <summary>
    ''' If a key matches but the layer is not a feature layer, the loop keeps scanning, so a later
    ''' layer with the same key can still give True.
    ''' </summary>
    Public ReadOnly Property LayerIsFeatureLayer(LayerKey As String) As Boolean

        Get
            For Each oLayer As ILayer In Map.GetAllLayers()
                If oLayer.Key.Trim.ToLower = LayerKey.Trim.ToLower Then
                    If TypeOf oLayer Is IFeatureLayer Then Return True
                    If TypeOf oLayer Is FeatureLayer Then Return True
                End If
            Next

            Return False
        End Get

    End Property

    ''' <summary>
    ''' Gives an empty string for an unknown key; otherwise gives the layer's projection as a PROJ.4
    ''' string. It scans the layers twice, once in LayerExists and once in GetLayerByKey.
    ''' </summary>
    Public ReadOnly Property GetLayerPROJ4(LayerKey As String) As String

        Get
            If Not LayerExists(LayerKey) Then
                Return ""
            Else
                Dim oLayer As IMapLayer = GetLayerByKey(LayerKey)
                Dim sProj4 As String = oLayer.Projection.ToProj4String()
                Return sProj4
            End If
        End Get

    End Property

    ''' <summary>
    ''' An empty PROJ.4 string (unknown key) gives 0; otherwise the string is parsed into the shared
    ''' CoordSys and its EPSG code is returned.
    ''' </summary>
    Public ReadOnly Property GetLayerEPSG(LayerKey As String) As Integer

        Get
            Dim sProj4 As String = GetLayerPROJ4(LayerKey)

            If sProj4.Trim = "" Then
                Return 0
            Else
                CoordSys.FromPROJ4String(sProj4)
                Return CoordSys.EPSG
            End If
        End Get

    End Property

    ''' <summary>
    ''' A Nothing key gives False without scanning; otherwise keys match after trimming and
    ''' lower-casing.
    ''' </summary>
    Public ReadOnly Property LayerExists(LayerKey As String) As Boolean

        Get
            If LayerKey Is Nothing Then
                Return False
            Else
                For Each oLayer As ILayer In Map.GetAllLayers()
                    If oLayer.Key.Trim.ToLower = LayerKey.Trim.ToLower Then Return True
                Next

                Return False
            End If
        End Get

    End Property

    ''' <summary>
    ''' The first layer whose key matches wins; if none matches, the result is Nothing.
    ''' </summary>
    Public ReadOnly Property GetLayerByKey(LayerKey As String) As IMapLayer

        Get
            For Each oLayer As ILayer In Map.GetAllLayers()
                If oLayer.Key.Trim.ToLower = LayerKey.Trim.ToLower Then Return CType(oLayer, IMapLayer)
            Next

            Return Nothing
        End Get

    End Property

    ''' <summary>
    ''' Like GetLayerByKey, but only feature layers qualify, and the result is cast to the concrete
    ''' FeatureLayer type.
    ''' </summary>
    Public ReadOnly Property GetFeatureLayerByKey(LayerKey As String) As FeatureLayer

        Get
            For Each oLayer As ILayer In Map.GetAllLayers()
                If oLayer.Key.Trim.ToLower = LayerKey.Trim.ToLower Then
                    If TypeOf oLayer Is IFeatureLayer Then Return CType(oLayer, FeatureLayer)
                    If TypeOf oLayer Is FeatureLayer Then Return CType(oLayer, FeatureLayer)
                End If
            Next

            Return Nothing
        End Get

    End Property

    ''' <summary>
    ''' Built once and cached until Dispose. Each installed version is tagged with a country prefix:
    ''' Deutschland gives "D_", Österreich "A_" and Schweiz "CH_". For example, version 5 for
    ''' Österreich becomes "A_5", and Init later turns that prefix back into a menu label.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property InstalledMagicMaps As List(Of String)

        Get
            If _MagicMapsMaps Is Nothing Then
                _MagicMapsMaps = New List(Of String)

                Dim lVersions As List(Of Integer)

                lVersions = MagicMaps.GetAllVersions(clsTourExplorer.eCountry.Deutschland)
                For Each iVersion As Integer In lVersions
                    _MagicMapsMaps.Add("D_" & iVersion)
                Next

                lVersions = MagicMaps.GetAllVersions(clsTourExplorer.eCountry.Österreich)
                For Each iVersion As Integer In lVersions
                    _MagicMapsMaps.Add("A_" & iVersion)
                Next

                lVersions = MagicMaps.GetAllVersions(clsTourExplorer.eCountry.Schweiz)
                For Each iVersion As Integer In lVersions
                    _MagicMapsMaps.Add("CH_" & iVersion)
                Next
            End If

            Return _MagicMapsMaps
        End Get

    End Property

    Private ReadOnly Property MagicMaps As clsTourExplorer

        Get
            If _MagicMaps Is Nothing Then _MagicMaps = New clsTourExplorer
            Return _MagicMaps
        End Get

    End Property

    ''' <summary>
    ''' Returns a new list on every call, so callers may change it without touching the map.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property LayerKeys As List(Of String)

        Get
            Dim lKeys As New List(Of String)

            For Each oLayer As ILayer In Map.GetAllLayers()
                lKeys.Add(oLayer.Key)
            Next

            Return lKeys
        End Get

    End Property

    ''' <summary>
    ''' Counts Map.Layers directly, whereas the key lookups walk Map.GetAllLayers().
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property LayerCount As Integer

        Get
            Return Map.Layers.Count
        End Get

    End Property

    ''' <summary>
    ''' Reads True only for ActionMode.Always; any other mode reads False.
    ''' </summary>
    Public Property IsProjectionOnTheFly As Boolean

        Get
            If Map.ProjectionModeReproject = ActionMode.Always Then
                Return True
            Else
                Return False
            End If
        End Get

        Set(value As Boolean)
            ' A request to turn reprojection on is dropped silently when CanUseProjectionOnTheFly
            ' is False. Setting the current value again returns early, so
            ' ProjectionOnTheFlyChanged fires only on a real change.
            If value And Not CanUseProjectionOnTheFly Then Exit Property
            If IsProjectionOnTheFly = value Then Exit Property

            If value Then
                Map.ProjectionModeReproject = ActionMode.Always
            Else
                Map.ProjectionModeReproject = ActionMode.Never
            End If

            RaiseEvent ProjectionOnTheFlyChanged()
        End Set

    End Property

#End Region

#Region " Functions "

    ''' <summary>
    ''' Declared with Overloads and never calls the base Dispose. The map layers are cleared before
    ''' the identify and edit objects are released, so the map no longer holds them when they are
    ''' disposed.
    ''' </summary>
    Public Overloads Sub Dispose()

        Map.Layers.Clear()

        DisposeDotSpatialObject(_IdentifyLayer_Line)
        DisposeDotSpatialObject(_IdentifyLayer_Point)
        DisposeDotSpatialObject(_IdentifyLayer_Polygons)

        DisposeDotSpatialObject(_IdentifyFeatureset_Line)
        DisposeDotSpatialObject(_IdentifyFeatureset_Point)
        DisposeDotSpatialObject(_IdentifyFeatureset_PointM)
        DisposeDotSpatialObject(_IdentifyFeatureset_Polygons)

        DisposeDotSpatialObject(_MapEditFeatureSet)

        _Res = Nothing
        _Reg = Nothing
        _Projection = Nothing
        _CoordSys = Nothing
        _Functions = Nothing
        _MagicMaps = Nothing
        _MagicMapsMaps = Nothing

        ' Forces a garbage collection once all cached references are released.
        GC.Collect()

    End Sub

    ''' <summary>
    ''' Works late-bound on Object. It removes one dispose lock and disposes the object only if no
    ''' lock remains. In every case the caller's variable is set to Nothing through ByRef, and
    ''' Nothing input does nothing.
    ''' </summary>
    Private Sub DisposeDotSpatialObject(ByRef oObject As Object)

        If Not oObject Is Nothing Then
            oObject.UnlockDispose()

            If Not oObject.IsDisposeLocked Then
                oObject.Dispose()
            End If

            oObject = Nothing
        End If

    End Sub

#End Region

#Region " Initialization "

    ''' <summary>
    ''' Designer components must exist before Init, because Init sets their images, menus and
    ''' visibility.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Init()
    End Sub

    Public Sub Init()

        _AppTitle = "melrevik DesktopGIS (.net)"

        ' Resets the projection data, then gives it an empty PROJ.4 string.
        _MapProjectionData = Nothing
        _MapProjectionData.MapProjectionProj4 = ""

        ToolStripDevelopment.Visible = False

        ' The data table, identify and legend side panels all start collapsed.
        SplitterDataTable.Panel2Collapsed = True

        SplitterIdentify.Panel2Collapsed = True
        SplitterLegende.Panel2Collapsed = True

        ' Drops are taken by the user control itself, not by the map child control.
        Map.AllowDrop = False
        AllowDrop = True
        Map.IsZoomedToMaxExtent = False

        cmdAddFile.Image = Me.Res.GetImage(eIcons16.Folder)
        cmdAddMagicMaps.Image = Me.Res.GetImage(eIcons16.MagicMaps)
        cmdAddWebTileServer.Image = Me.Res.GetImage(eIcons16.Layer)
        cmdPan.Image = Me.Res.GetImage(eIcons16.Arrow_Right_Blue)
        cmdZoomIn.Image = Me.Res.GetImage(eIcons16.Zoom_In)
        cmdZoomOut.Image = Me.Res.GetImage(eIcons16.Zoom_Out)
        cmdZoomAll.Image = Me.Res.GetImage(eIcons16.Zoom_100)
        cmdIdentify.Image = Me.Res.GetImage(eIcons16.Information_2)
        cmdOpenProject.Image = Me.Res.GetImage(eIcons16.Earth_Location)
        cmdSaveProject.Image = Me.Res.GetImage(eIcons16.Save)
        cmdSelectFeatures.Image = Me.Res.GetImage(eIcons16.Filter)
        cmdEditFeature.Image = Me.Res.GetImage(eIcons16.Delete)
        cmdCreateFeature.Image = Me.Res.GetImage(eIcons16.Shape_Polygon_Add)
        cmdCreateShapeFile.Image = Me.Res.GetImage(eIcons16.Shapefile_New)
        cmdAddShapeField.Image = Me.Res.GetImage(eIcons16.Add_Green)
        cmdShowLayoutForm.Image = Me.Res.GetImage(eIcons16.Printer)
        cmdZoomToSelection.Image = Me.Res.GetImage(eIcons16.Zoom)
        cmdClearSelection.Image = Me.Res.GetImage(eIcons16.Delete_2)

        ' The TourExplorer button is hidden when no version is found. InstalledMagicMaps is
        ' cached, so reading it twice here does not query again.
        If InstalledMagicMaps.Count = 0 Then
            cmdAddMagicMaps.Visible = False
        Else
            cmdAddMagicMaps.Visible = True

            ' Clearing first keeps items from doubling if the public Init runs more than once.
            cmdAddMagicMaps.DropDownItems.Clear()

            For Each sMap As String In InstalledMagicMaps
                Dim oItem As New ToolStripButton

                ' The label comes from the prefix: "A_5" becomes "TourExplorer (Version: 5,
                ' Österreich)". The Tag keeps the raw key so the click handler can get it back.
                If sMap.Contains("D_") Then
                    oItem.Text = "TourExplorer (Version: " & sMap.Replace("D_", "") & ")"
                ElseIf sMap.Contains("A_") Then
                    oItem.Text = "TourExplorer (Version: " & sMap.Replace("A_", "") & ", Österreich)"
                ElseIf sMap.Contains("CH_") Then
                    oItem.Text = "TourExplorer (Version: " & sMap.Replace("CH_", "") & ", Schweiz)"
                End If

                oItem.Tag = sMap
                cmdAddMagicMaps.DropDownItems.Add(oItem)
                AddHandler oItem.Click, AddressOf AddTourExplorer
            Next

            cmdAddMagicMaps.DropDownDirection = ToolStripDropDownDirection.BelowRight

            ' Sets a minimum drop-down width of 200 pixels.
            If cmdAddMagicMaps.DropDown.Width < 200 Then cmdAddMagicMaps.DropDown.Width = 200
            If cmdAddMagicMaps.DropDown.Width < 200 Then cmdAddMagicMaps.DropDown.Width = 200
            If cmdAddMagicMaps.DropDown.Width < 200 Then cmdAddMagicMaps.DropDown.Width = 200
        End If

        ' Builds the web tile menu from provider groups sorted by clsGMapMaps, leaving out
        ' anything listed in ExcludeGMapMaps.
        Dim oGMapMaps As New clsGMapMaps(False, False, False)

        For Each kvp As KeyValuePair(Of String, String) In oGMapMaps.GetMapProviderGroupsSorted(ExcludeGMapMaps)

            ' A group with a Nothing value becomes a single menu item whose Tag is Nothing. Any
            ' other group becomes a submenu, one item per provider with the GMapProvider as its
            ' Tag. All these items call AddWebTileServer.
            If kvp.Value Is Nothing Then
                Dim item As New ToolStripMenuItem(kvp.Key, Nothing, AddressOf AddWebTileServer)
                item.Tag = kvp.Value
                cmdAddWebTileServer.DropDownItems.Add(item)
            Else
                Dim mnu As New ToolStripMenuItem
                mnu.Text = kvp.Key
                mnu.Image = clsGMapFunctions.GetMapProviderGroupIcon16(kvp.Key)

                For Each kvp2 As KeyValuePair(Of String, GMapProvider) In oGMapMaps.GetMapProvidersSorted(kvp.Key, ExcludeGMapMaps)
                    Dim item As New ToolStripMenuItem(kvp2.Key, Nothing, AddressOf AddWebTileServer)
                    item.Tag = kvp2.Value
                    item.AutoSize = True
                    mnu.DropDownItems.Add(item)
                Next

                cmdAddWebTileServer.DropDownItems.Add(mnu)
            End If

        Next

        ' Sets the map frame to HighQuality smoothing.
        CType(Map.MapFrame, IFrame).SmoothingMode = SmoothingMode.HighQuality

        ' The context menu is created before Check_ContextMenuMapFrame runs on it.
        Create_ContextMenu()
        Check_ContextMenuMapFrame()

        SetMapModus(eMapModus.Pan)
        CloseProgressBar()

        ' Uses the same selection colour as the map, as set in the field above.
        With Map_DataTable
            .SelectionColor = _SelectionColor
        End With
        Me.stlCoords.Text = ""
        Me.stlEmpty.Text = ""
        Me.stlStatus.Text = ""
        Me.stlProjection.Text = ""

        ' Sets the text shown for the root map frame in the legend.
        CType(Map.MapFrame, ILegendItem).LegendText = "Kartenlayer"

        ' Reports layer selection changes in the map's layer collection to
        ' Map_Layers_Layer_SelectedLayerChanged.
        AddHandler CType(Map.Layers, ILayerEvents).LayerSelected, AddressOf Map_Layers_Layer_SelectedLayerChanged

        ' Extensions are loaded before the ToolManager is composed against
        ' AppManager.CompositionContainer, so the container already holds them when the
        ' ToolManager's imports are filled.
        AppManager.LoadExtensions()
        TabPageLegende.Padding = New Padding(0, 10, 0, 0)

        'Create Tool Manager
        _ToolManager = New ToolManager With {.Text = "Werkzeugkasten"}
        With _ToolManager
            .App = AppManager
            .Legend = AppManager.Legend
            .Dock = DockStyle.Fill
            .BorderStyle = BorderStyle.None
        End With

        ' MEF fills the ToolManager's imports from the application's composition container.
        System.ComponentModel.Composition.AttributedModelServices.ComposeParts(AppManager.CompositionContainer, _ToolManager)

        TabPageTools.Controls.Add(_ToolManager)
        TabPageTools.Padding = New Padding(0, 10, 0, 0)

        ' Reprojection is switched off directly, not through IsProjectionOnTheFly, so after Init
        ' the property reads False and no ProjectionOnTheFlyChanged event fires.
        Map.ProjectionModeReproject = ActionMode.Never

    End Sub

#End Region

End Class
