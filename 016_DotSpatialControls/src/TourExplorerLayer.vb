' Shows a raster map produced by clsTourExplorer as a DotSpatial map layer and legend entry.
' Assigning MapCode runs SetMap, which asks a lazily created clsTourExplorer instance to activate
' that map and stores the nullable MapInfo it returns. Whether MapInfo is present is what IsValid
' reports, and the extent, legend text, key, icon and projection are all derived from it. On each
' draw, DrawRegions passes the target pixel size and geographic extent to the same instance and
' paints the image it returns at the device origin, keeping that image until the next draw or
' Dispose. Selection, reprojection and dispose locking are answered with fixed values or empty
' bodies, and MapCode must be set before the layer draws anything.
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports DotSpatial.Serialization
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.TourExplorer
Imports System.Drawing
Imports NORNERIO.Standard.RessourcenFiles

''' <summary>
''' Implements IMapLayer directly rather than deriving from a DotSpatial layer class, so every
''' legend, selection and drawing member is answered here.
''' </summary>
<Serializable> Public Class TourExplorerLayer
    Implements IMapLayer

    Private _parentItem As ILegendItem
    ''' <summary>
    ''' The legend and visibility flags are plain backing fields; only IsVisible raises
    ''' VisibleChanged when its value changes.
    ''' </summary>
    Private _IsExpanded As Boolean = True
    Private _IsSelected As Boolean = False
    Private _LegendItemVisible As Boolean = True
    Private _IsVisible As Boolean = True
    Private _DynamicVisibilityWidth As Double
    Private _DynamicVisibilityMode As DynamicVisibilityMode
    Private _Projection As ProjectionInfo = Nothing
    Private _MapFrame As IFrame
    Private _Key As String = ""
    Private _ProgressHandler As IProgressHandler
    ''' <summary>
    ''' Nullable on purpose: HasValue is the layer's validity flag. SetMap fills it from
    ''' SetMapActiveDirByCode, and it is read through the MapInfo property.
    ''' </summary>
    Private _MapInfo As clsTourExplorer.MapInfo? = Nothing
    Private _MapCode As String = ""
    ''' <summary>
    ''' Created on first use by the MagicMaps property. The same instance is configured by SetMap
    ''' and later queried by DrawRegions, so both must go through that property.
    ''' </summary>
    Private _MagicMaps As clsTourExplorer = Nothing
    Private _SymbolImage As Image = Nothing
    Private _ContextMenuItems As List(Of SymbologyMenuItem) = Nothing
    ''' <summary>
    ''' Holds the most recently drawn map image so that it can be released when the next draw
    ''' replaces it, or by Dispose.
    ''' </summary>
    Private _GraphicsImage As Image = Nothing


    Public Event ItemChanged(sender As Object, e As EventArgs) Implements IMapLayer.ItemChanged
    Public Event RemoveItem(sender As Object, e As EventArgs) Implements IMapLayer.RemoveItem
    Public Event EnvelopeChanged(sender As Object, e As EnvelopeArgs) Implements IMapLayer.EnvelopeChanged
    Public Event Invalidated(sender As Object, e As EventArgs) Implements IMapLayer.Invalidated
    Public Event VisibleChanged(sender As Object, e As EventArgs) Implements ILayer.VisibleChanged
    Public Event SelectionChanged(sender As Object, e As EventArgs) Implements IMapLayer.SelectionChanged
    Public Event ShowProperties(sender As Object, e As HandledEventArgs) Implements ILayer.ShowProperties
    Public Event ZoomToLayer(sender As Object, e As EnvelopeArgs) Implements ILayer.ZoomToLayer
    Public Event LayerSelected(sender As Object, e As LayerSelectedEventArgs) Implements IMapLayer.LayerSelected
    Public Event FinishedLoading(sender As Object, e As EventArgs) Implements IMapLayer.FinishedLoading

#Region "Readonly Properties"


    ''' <summary>
    ''' True once SetMap has received map info. The members that read MapInfo check this first,
    ''' because MapInfo reads _MapInfo.Value, which throws when no value is present.
    ''' </summary>
    Public ReadOnly Property IsValid As Boolean
        Get
            If _MapInfo.HasValue Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Lazy creation means a layer that never gets a map code or a draw call never builds a
    ''' clsTourExplorer.
    ''' </summary>
    Private ReadOnly Property MagicMaps As clsTourExplorer
        Get
            If _MagicMaps Is Nothing Then
                _MagicMaps = New clsTourExplorer()
            End If
            Return _MagicMaps
        End Get
    End Property

    Private ReadOnly Property MapInfo As clsTourExplorer.MapInfo
        Get
            Return _MapInfo.Value
        End Get
    End Property

    ''' <summary>
    ''' Reports the whole current view of the map frame as invalid, or Nothing when there is no
    ''' frame or no view extent.
    ''' </summary>
    Public ReadOnly Property InvalidRegion As Extent Implements IMapLayer.InvalidRegion
        Get
            If MapFrame Is Nothing Then Return Nothing
            If MapFrame.ViewExtents Is Nothing Then Return Nothing
            Return MapFrame.ViewExtents
        End Get
    End Property
#End Region


    ''' <summary>
    ''' MapCode is the only member marked for DotSpatial serialization. Assigning it, as Clone does,
    ''' runs SetMap, so the map is looked up again rather than restored from stored fields.
    ''' </summary>
    <Serialize("MapCode")>
    Public Property MapCode As String
        Get
            Return _MapCode
        End Get
        Set(value As String)
            ' The Boolean result of SetMap is dropped here; a failed lookup shows up afterwards as
            ' IsValid being False and MapCode being empty.
            SetMap(value)
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores its value. The key is only ever set by SetMap, for example
    ''' "TourExplorer_D_5" for map code "D_5", and it is empty when no map is loaded.
    ''' </summary>
    Public Property Key As String Implements IMapLayer.Key
        Get
            Return _Key
        End Get
        Set(value As String)
        End Set
    End Property

    Public Property MapFrame As IFrame Implements IMapLayer.MapFrame
        Get
            Return _MapFrame
        End Get
        Set(value As IFrame)
            _MapFrame = value
        End Set
    End Property

    Public Property ProgressHandler As IProgressHandler Implements IMapLayer.ProgressHandler
        Get
            Return _ProgressHandler
        End Get
        Set(value As IProgressHandler)
            _ProgressHandler = value
        End Set
    End Property

    Public Property DataSet As IDataSet Implements IMapLayer.DataSet
        Get
            Return Nothing
        End Get
        Set(value As IDataSet)
        End Set
    End Property

    Public ReadOnly Property CanReproject As Boolean Implements ILayer.CanReproject
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The projection is chosen by SetMap from the map zone, and assignments are ignored;
    ''' CanReproject is False for the same reason.
    ''' </summary>
    Public Property Projection As ProjectionInfo Implements ILayer.Projection
        Get
            Return _Projection
        End Get
        Set(value As ProjectionInfo)
        End Set
    End Property

    ''' <summary>
    ''' Gives the Proj4 text of the zone projection picked in SetMap, or an empty string when none
    ''' has been set.
    ''' </summary>
    Public Property ProjectionString As String Implements ILayer.ProjectionString
        Get
            If Projection Is Nothing Then Return ""
            Return Projection.ToProj4String
        End Get
        Set(value As String)
        End Set
    End Property

    Public ReadOnly Property IsDisposeLocked As Boolean Implements IMapLayer.IsDisposeLocked
        Get
            Return False
        End Get
    End Property

    Public Property DynamicVisibilityMode As DynamicVisibilityMode Implements ILayer.DynamicVisibilityMode
        Get
            Return _DynamicVisibilityMode
        End Get
        Set(value As DynamicVisibilityMode)
            _DynamicVisibilityMode = value
        End Set
    End Property

    Public Property UseDynamicVisibility As Boolean Implements ILayer.UseDynamicVisibility
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property

    Public Property SelectionEnabled As Boolean Implements IMapLayer.SelectionEnabled
        Get
            Return True
        End Get
        Set(value As Boolean)
        End Set
    End Property

    Public Property DynamicVisibilityWidth As Double Implements ILayer.DynamicVisibilityWidth
        Get
            Return _DynamicVisibilityWidth
        End Get
        Set(value As Double)
            _DynamicVisibilityWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the extent from the lower-left and upper-right corner coordinates in MapInfo. These
    ''' are in the same coordinate system as the projection chosen in SetMap.
    ''' </summary>
    Public ReadOnly Property Extent As Extent Implements IMapLayer.Extent
        Get
            If Not IsValid Then Return Nothing
            Return New Extent(MapInfo.llGKx, MapInfo.llGKy, MapInfo.urGKx, MapInfo.urGKy)
        End Get
    End Property

    Public ReadOnly Property IsInitialized As Boolean Implements IMapLayer.IsInitialized
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' VisibleChanged is raised only on an actual change, so assigning the current value again is
    ''' silent.
    ''' </summary>
    Public Property IsVisible As Boolean Implements ILayer.IsVisible
        Get
            Return _IsVisible
        End Get
        Set(value As Boolean)
            If value = _IsVisible Then Return
            _IsVisible = value
            RaiseEvent VisibleChanged(Me, New EventArgs)
        End Set
    End Property


    Public ReadOnly Property LegendSymbolMode As SymbolMode Implements ILayer.LegendSymbolMode
        Get
            Return SymbolMode.Symbol
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string while the layer is invalid. Codes "D_3" to "D_8" map to fixed
    ''' titles; for example "D_6" yields "TK25 Deutschland V6". Any other code falls back to the map
    ''' name in MapInfo. Assignments are ignored, which matches LegendTextReadOnly being True.
    ''' </summary>
    Public Property LegendText As String Implements ILegendItem.LegendText
        Get
            If Not IsValid Then Return ""
            Select Case MapCode
                Case "D_3"
                    Return "TK25 Deutschland V3"
                Case "D_4"
                    Return "TK25 Deutschland V4"
                Case "D_5"
                    Return "TK25 Deutschland V5"
                Case "D_6"
                    Return "TK25 Deutschland V6"
                Case "D_7"
                    Return "TK25 Deutschland V7"
                Case "D_8"
                    Return "TK25 Deutschland V8"
            End Select
            Return MapInfo.mapname
        End Get
        Set(value As String)
        End Set
    End Property


    Public Property LegendTextReadOnly As Boolean Implements ILegendItem.LegendTextReadOnly
        Get
            Return True
        End Get
        Set(value As Boolean)
        End Set
    End Property

    Public ReadOnly Property LegendType As LegendType Implements ILegendItem.LegendType
        Get
            Return Symbology.LegendType.Group
        End Get
    End Property

    Public Property LegendItemVisible As Boolean Implements ILegendItem.LegendItemVisible
        Get
            Return _LegendItemVisible
        End Get
        Set(value As Boolean)
            _LegendItemVisible = value
        End Set
    End Property


    Public ReadOnly Property LegendItems As IEnumerable(Of ILegendItem) Implements ILegendItem.LegendItems
        Get
            Return Nothing
        End Get
    End Property

    Public Property IsSelected As Boolean Implements ILegendItem.IsSelected
        Get
            Return _IsSelected
        End Get
        Set(value As Boolean)
            _IsSelected = value
        End Set
    End Property

    Public Property IsExpanded As Boolean Implements ILegendItem.IsExpanded
        Get
            Return _IsExpanded
        End Get
        Set(value As Boolean)
            _IsExpanded = value
        End Set
    End Property

    Public Property ContextMenuItems As List(Of SymbologyMenuItem) Implements ILegendItem.ContextMenuItems
        Get
            Return _ContextMenuItems
        End Get
        Set(value As List(Of SymbologyMenuItem))
            _ContextMenuItems = value
        End Set
    End Property

    ''' <summary>
    ''' Checked shares _IsVisible with IsVisible but writes the field directly, so toggling the
    ''' legend check box changes visibility without raising VisibleChanged.
    ''' </summary>
    Public Property Checked As Boolean Implements ILegendItem.Checked
        Get
            Return _IsVisible
        End Get
        Set(value As Boolean)
            _IsVisible = value
        End Set
    End Property


    ''' <summary>
    ''' Two layers match when their map codes are equal after trimming and lowercasing; for example
    ''' " d_5" matches "D_5". A mismatch is reported under the name "MapProvider". If Other is not a
    ''' TourExplorerLayer, the result is False.
    ''' </summary>
    Public Function Matches(Other As IMatchable, ByRef MismatchedProperties As List(Of String)) As Boolean Implements IMatchable.Matches
        Dim success As Boolean
        success = True
        MismatchedProperties = New List(Of String)
        Dim Frame As TourExplorerLayer = TryCast(Other, TourExplorerLayer)
        If Frame Is Nothing Then
            AddAllProperties(MismatchedProperties)
            Return False
        End If
        If MapCode.Trim.ToLower <> Frame.MapCode.Trim.ToLower Then
            MismatchedProperties.Add("MapProvider")
            success = False
        End If

        Return success
    End Function

    Private Shared Sub AddAllProperties(ByRef properties As List(Of String))
    End Sub

    Public Sub Randomize(generator As Random) Implements IMapLayer.Randomize
    End Sub

    ''' <summary>
    ''' Only the map code is carried over. Assigning it runs SetMap on the new layer, so its map
    ''' info, key, icon and projection are resolved again. Frame, parent, selection and expansion
    ''' state start at their defaults.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return New TourExplorerLayer With {.MapCode = MapCode}
    End Function


    ''' <summary>
    ''' Checks only that the argument is a TourExplorerLayer, and throws ArgumentException for
    ''' anything else.
    ''' </summary>
    Public Sub CopyProperties(Other As Object) Implements IMapLayer.CopyProperties
        Dim Frame As TourExplorerLayer = TryCast(Other, TourExplorerLayer)
        If Frame Is Nothing Then
            Throw New ArgumentException
        End If
    End Sub


    Public Function GetParentItem() As ILegendItem Implements ILegendItem.GetParentItem
        Return _parentItem
    End Function

    Public Sub SetParentItem(value As ILegendItem) Implements ILegendItem.SetParentItem
        _parentItem = value
    End Sub

    Public Function CanReceiveItem(item As ILegendItem) As Boolean Implements ILegendItem.CanReceiveItem
        Return False
    End Function

    ''' <summary>
    ''' Stretches the icon loaded by SetMap into the box given by the legend. Nothing is painted
    ''' before a map has been loaded.
    ''' </summary>
    Public Sub LegendSymbolPainted(g As Graphics, box As Rectangle) Implements ILegendItem.LegendSymbolPainted
        If _SymbolImage Is Nothing Then Return
        g.DrawImage(_SymbolImage, box)
    End Sub

    ''' <summary>
    ''' Draws the legend text from the top-left corner inside a rectangle of maxExtent; the Using
    ''' block releases the brush after the call.
    ''' </summary>
    Public Sub PrintLegendItem(g As Graphics, font As Font, fontColor As Color, maxExtent As SizeF) Implements ILegendItem.PrintLegendItem
        Using brush As New SolidBrush(fontColor)
            g.DrawString(LegendText, font, brush, New RectangleF(New Point(0, 0), maxExtent))
        End Using
    End Sub

    ''' <summary>
    ''' Fixed 16 by 16 pixel symbol box, which LegendSymbolPainted fills with _SymbolImage.
    ''' </summary>
    Public Function GetLegendSymbolSize() As Size Implements ILegendItem.GetLegendSymbolSize
        Dim _size As New Size(16, 16)
        Return _size
    End Function

    Public Sub Invalidate() Implements IMapLayer.Invalidate
    End Sub

    ''' <summary>
    ''' The selection members always clear affectedArea and return False, so callers never see a
    ''' selection change or a region to redraw.
    ''' </summary>
    Public Function ClearSelection(ByRef affectedArea As NetTopologySuite.Geometries.Envelope, force As Boolean) As Boolean Implements IMapLayer.ClearSelection
        affectedArea = Nothing
        Return False
    End Function

    Public Function InvertSelection(tolerant As NetTopologySuite.Geometries.Envelope, strict As NetTopologySuite.Geometries.Envelope, mode As SelectionMode, ByRef affectedArea As NetTopologySuite.Geometries.Envelope) As Boolean Implements IMapLayer.InvertSelection
        affectedArea = Nothing
        Return False
    End Function

    Public Function [Select](tolerant As NetTopologySuite.Geometries.Envelope, strict As NetTopologySuite.Geometries.Envelope, mode As SelectionMode, ByRef affectedArea As NetTopologySuite.Geometries.Envelope, clear As DotSpatial.Symbology.ClearStates) As Boolean Implements IMapLayer.Select
        affectedArea = Nothing
        Return False
    End Function

    Public Function UnSelect(tolerant As NetTopologySuite.Geometries.Envelope, strict As NetTopologySuite.Geometries.Envelope, mode As SelectionMode, ByRef affectedArea As NetTopologySuite.Geometries.Envelope) As Boolean Implements IMapLayer.UnSelect
        affectedArea = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Releases the last image kept by DrawRegions and nulls the field, so a second Dispose call
    ''' does nothing more than run the collector again.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _GraphicsImage Is Nothing Then
            _GraphicsImage.Dispose()
            _GraphicsImage = Nothing
        End If
        GC.Collect()
    End Sub

    Public Sub LockDispose() Implements IMapLayer.LockDispose
    End Sub

    Public Sub UnlockDispose() Implements IMapLayer.UnlockDispose
    End Sub

    Public Sub Reproject(targetProjection As ProjectionInfo) Implements ILayer.Reproject
    End Sub

    ''' <summary>
    ''' An invalid layer is never visible. Otherwise the test is a plain intersection of the map
    ''' extent with the requested extent.
    ''' </summary>
    Public Function VisibleAtExtent(geographicExtent As Extent) As Boolean Implements ILayer.VisibleAtExtent
        If Not IsValid Then Return False
        Return Extent.Intersects(geographicExtent)
    End Function

    Public Sub Invalidate(region As Extent) Implements IMapLayer.Invalidate
    End Sub


    ''' <summary>
    ''' Loads the map for a code and updates all derived state from it. On failure, MapCode, Key and
    ''' Projection are cleared and both visibility flags are switched off. Any exception also yields
    ''' False, and in that case the fields keep the values they had before.
    ''' </summary>
    Private Function SetMap(MapCode As String) As Boolean
        Try
            ' Everything below depends on this call. Its result decides validity, and it leaves
            ' the shared clsTourExplorer pointed at the map that DrawRegions will later render.
            _MapInfo = MagicMaps.SetMapActiveDirByCode(MapCode)
            If Not IsValid Then
                _Projection = Nothing
                _MapCode = ""
                _IsVisible = False
                _LegendItemVisible = False
                _Key = ""
                Return False
            End If
            ' The map code, visibility flags, icon and key are only updated after a successful
            ' lookup, so a failed call never leaves a half-set code.
            _MapCode = MapCode
            _IsVisible = True
            _LegendItemVisible = True
            Dim Ressource As New clsRessourcen
            _SymbolImage = Ressource.GetImage(eIcons16.MagicMaps)
            _Key = "TourExplorer_" & MapCode


            ' The projection follows the zone reported by the map. Zone 3 uses a Gauss-Krüger
            ' definition given as an Esri string, and zone 32 uses a transverse Mercator
            ' definition given as a Proj4 string. For any other zone, _Projection keeps the value
            ' it held before.
            Select Case MapInfo.zone
                Case 3
                    _Projection = ProjectionInfo.FromEsriString("PROJCS[""DHDN_3_Degree_Gauss_Zone_3"",GEOGCS[""GCS_Deutsches_Hauptdreiecksnetz"",DATUM[""D_Deutsches_Hauptdreiecksnetz"",SPHEROID[""Bessel_1841"",6377397.155,299.1528128]],PRIMEM[""Greenwich"",0.0],UNIT[""Degree"",0.0174532925199433]],PROJECTION[""Gauss_Kruger""],PARAMETER[""False_Easting"",3500000.0],PARAMETER[""False_Northing"",0.0],PARAMETER[""Central_Meridian"",9.0],PARAMETER[""Scale_Factor"",1.0],PARAMETER[""Latitude_Of_Origin"",0.0],UNIT[""Meter"",1.0]]")
                Case 32
                    _Projection = ProjectionInfo.FromProj4String("+proj=tmerc +lon_0=9 +ellps=GRS80 +k=0.9996 +units=m +datum=WGS84 +x_0=32500000 +y_0=0 +lat_0=0 +no_defs")
            End Select
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Draws only in the normal pass: the selected pass returns at once because this layer has no
    ''' selection. Any exception inside is swallowed, so a failed draw leaves this layer blank
    ''' without stopping the caller.
    ''' </summary>
    Public Sub DrawRegions(args As MapArgs, regions As List(Of Extent), selected As Boolean) Implements IMapLayer.DrawRegions
        Dim biWidth As Integer = 0
        Dim biHeight As Integer = 0
        Dim SelInfo As clsTourExplorer.SelectionInfo = 0

        Try
            If selected Then Exit Sub

            If IsVisible And IsValid Then
                biWidth = args.ImageRectangle.Width
                biHeight = args.ImageRectangle.Height

                ' The pixel size is set before the area, and both are set on the same instance
                ' that SetMap activated. The image requested next is meant to fill
                ' args.ImageRectangle.
                MagicMaps.SetSize(biWidth, biHeight)
                ' The geographic extent is converted with CInt, which rounds to the nearest whole
                ' unit; for example MinX 3500000.6 becomes 3500001. An OutOfMap result means the
                ' view lies outside the map, and nothing is drawn.
                SelInfo = MagicMaps.SetArea(CInt(args.GeographicExtents.MinX), CInt(args.GeographicExtents.MinY), CInt(args.GeographicExtents.MaxX), CInt(args.GeographicExtents.MaxY))
                If SelInfo = clsTourExplorer.SelectionInfo.OutOfMap Then Exit Sub
                ' The image is drawn at the origin, so it is taken to cover the whole image
                ' rectangle. It replaces and releases the previous image; Dispose releases the
                ' last one.
                If Not _GraphicsImage Is Nothing Then
                    _GraphicsImage.Dispose()
                End If
                _GraphicsImage = MagicMaps.GetImage(0)
                args.Device.DrawImage(_GraphicsImage, New Point(0, 0))

                If args.Device Is Nothing Then
                    _GraphicsImage.Dispose()
                End If

            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
