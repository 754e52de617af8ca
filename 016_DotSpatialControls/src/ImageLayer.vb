' Shows one georeferenced image file as a DotSpatial map layer and legend entry that has no
' dataset. Assigning Filename, whether directly, when the property is restored through its
' DotSpatial serialization mark, or through Clone, runs SetMap. SetMap loads the image, takes its
' projection, and sets the key, legend icon and visibility flags. Extent, legend text, visibility
' tests and drawing all read from the loaded image. DrawRegions scales that image from map units
' to screen pixels on every draw, while the selection calls report no change and reprojection does
' nothing. Dispose releases the loaded image.
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing
Imports DotSpatial.Symbology
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Serialization
Imports NORNERIO.Standard.RessourcenFiles

<Serializable()>
Public Class ImageLayer
    Implements IMapLayer

    Private _parentItem As ILegendItem
    Private _IsExpanded As Boolean = True
    Private _IsSelected As Boolean = False
    Private _LegendItemVisible As Boolean = True
    Private _IsVisible As Boolean = True
    Private _DynamicVisibilityWidth As Double
    Private _DynamicVisibilityMode As DynamicVisibilityMode
    Private _Projection As DotSpatial.Projections.ProjectionInfo = Nothing
    Private _MapFrame As IFrame
    Private _Key As String = ""
    Private _ProgressHandler As IProgressHandler
    Private _SymbolImage As Image = Nothing
    Private _ContextMenuItems As List(Of SymbologyMenuItem) = Nothing
    ''' <summary>
    ''' The loaded image that this layer owns and disposes. Whether it is set is all that IsValid
    ''' checks, so every extent, legend and drawing member depends on it.
    ''' </summary>
    Private _GeoRefImage As NORNERIO.Standard.GIS.clsGeoRefImage = Nothing
    Private _FileName As String = ""

    Public ReadOnly Property IsValid As Boolean
        Get
            If _GeoRefImage Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Event ItemChanged As EventHandler Implements IMapLayer.ItemChanged
    Public Event RemoveItem As EventHandler Implements IMapLayer.RemoveItem
    Public Event EnvelopeChanged As EventHandler(Of EnvelopeArgs) Implements IMapLayer.EnvelopeChanged
    Public Event Invalidated As EventHandler Implements IMapLayer.Invalidated
    Public Event VisibleChanged As EventHandler Implements IMapLayer.VisibleChanged
    Public Event SelectionChanged As EventHandler Implements IMapLayer.SelectionChanged
    Public Event ShowProperties As HandledEventHandler Implements IMapLayer.ShowProperties
    Public Event ZoomToLayer As EventHandler(Of EnvelopeArgs) Implements IMapLayer.ZoomToLayer
    Public Event LayerSelected As EventHandler(Of LayerSelectedEventArgs) Implements ILayer.LayerSelected
    Public Event FinishedLoading As EventHandler Implements IMapLayer.FinishedLoading

    ''' <summary>
    ''' Reports the whole current view as needing a redraw, or Nothing when there is no frame or
    ''' view extent yet.
    ''' </summary>
    Public ReadOnly Property InvalidRegion As DotSpatial.Data.Extent Implements IMapLayer.InvalidRegion
        Get
            If MapFrame Is Nothing OrElse MapFrame.ViewExtents Is Nothing Then
                Return Nothing
            Else
                Return MapFrame.ViewExtents
            End If
        End Get
    End Property

    <Serialize("Filename")>
    Public Property Filename As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            ' SetMap's success flag is discarded here. A failed load therefore raises nothing, and
            ' the layer keeps whatever it held before.
            SetMap(value)
        End Set
    End Property

    ''' <summary>
    ''' The key equals the loaded file path, or stays empty. Only SetMap writes it, and outside
    ''' assignments are dropped.
    ''' </summary>
    Public Property Key As String Implements ILayer.Key
        Get
            Return _Key
        End Get
        Set(value As String)
            ' do NOT change the key
        End Set
    End Property
    Public Property MapFrame As IFrame Implements ILayer.MapFrame
        Get
            Return _MapFrame
        End Get
        Set(value As IFrame)
            _MapFrame = value
        End Set
    End Property
    Public Property ProgressHandler As IProgressHandler Implements ILayer.ProgressHandler
        Get
            Return _ProgressHandler
        End Get
        Set(value As IProgressHandler)
            _ProgressHandler = value
        End Set
    End Property
    Public Property DataSet As IDataSet Implements ILayer.DataSet
        Get
            Return Nothing
        End Get
        Set(value As IDataSet)
            ' this layer has no dataset
        End Set
    End Property
    Public ReadOnly Property CanReproject As Boolean Implements ILayer.CanReproject
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Comes only from the loaded image's ProjectionInfo. The setter ignores assigned values,
    ''' matching CanReproject returning False.
    ''' </summary>
    Public Property Projection As DotSpatial.Projections.ProjectionInfo Implements IMapLayer.Projection
        Get
            Return _Projection
        End Get
        Set(value As DotSpatial.Projections.ProjectionInfo)
            ' ignore
        End Set
    End Property

    Public Property ProjectionString As String Implements IMapLayer.ProjectionString
        Get
            ' An empty string stands for "no projection", so callers never get Nothing from this
            ' property.
            If Projection Is Nothing Then
                Return ""
            Else
                Return Projection.ToProj4String
            End If
        End Get
        Set(value As String)
            ' ignore
        End Set
    End Property

    Public ReadOnly Property IsDisposeLocked As Boolean Implements ILayer.IsDisposeLocked
        Get
            Return False
        End Get
    End Property

    Public Property DynamicVisibilityMode As DotSpatial.Symbology.DynamicVisibilityMode Implements ILayer.DynamicVisibilityMode
        Get
            Return _DynamicVisibilityMode
        End Get
        Set(value As DotSpatial.Symbology.DynamicVisibilityMode)
            _DynamicVisibilityMode = value
        End Set
    End Property

    Public Property UseDynamicVisibility As Boolean Implements ILayer.UseDynamicVisibility
        Get
            Return False
        End Get
        Set(value As Boolean)
            ' ignore
        End Set
    End Property
    Public Property SelectionEnabled As Boolean Implements ILayer.SelectionEnabled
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

    Public ReadOnly Property Extent As DotSpatial.Data.Extent Implements ILayer.Extent
        Get
            If IsValid = True Then
                ' DotSpatial's Extent takes min X, min Y, max X, max Y, so the image's left,
                ' bottom, right and top edges are passed in that order.
                Return New DotSpatial.Data.Extent(_GeoRefImage.xLeft, _GeoRefImage.yBottom, _GeoRefImage.xRight, _GeoRefImage.yTop)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property IsInitialized As Boolean Implements ILayer.IsInitialized
        Get
            Return True
        End Get
    End Property

    Public Property IsVisible As Boolean Implements ILayer.IsVisible
        Get
            Return _IsVisible
        End Get
        Set(value As Boolean)
            ' VisibleChanged is raised only when the value actually changes, so assigning the
            ' current value twice raises no event.
            If value = _IsVisible Then Return
            _IsVisible = value
            RaiseEvent VisibleChanged(Me, New EventArgs())
        End Set
    End Property

    Public ReadOnly Property LegendSymbolMode As SymbolMode Implements ILayer.LegendSymbolMode
        Get
            Return SymbolMode.Symbol
        End Get
    End Property

    Public Property LegendText As String Implements ILegendItem.LegendText
        Get
            ' Shows just the file name without its folder, for example "ortho.tif" for a full
            ' path, and an empty text while nothing is loaded.
            If Not IsValid = True Then Return ""
            If Filename.Trim = "" Then Return ""
            Return Path.GetFileName(Filename)
        End Get
        Set(value As String)
            ' ignore
        End Set
    End Property
    Public Property LegendTextReadOnly As Boolean Implements ILegendItem.LegendTextReadOnly
        Get
            Return True
        End Get
        Set(value As Boolean)
            ' ignore
        End Set
    End Property
    Public ReadOnly Property LegendType As LegendType Implements ILegendItem.LegendType
        Get
            Return DotSpatial.Symbology.LegendType.Symbol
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
            ' since this has no children, return a null
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Indicates that an element is selected in the Tree
    ''' </summary>
    Public Property IsSelected As Boolean Implements ILegendItem.IsSelected
        Get
            Return _IsSelected
        End Get
        Set(value As Boolean)
            _IsSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Indicates whether or not the legend item is expanded
    ''' </summary>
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
    ''' Shares the IsVisible flag but writes the field directly, so toggling the legend checkbox
    ''' raises no VisibleChanged event.
    ''' </summary>
    Public Property Checked As Boolean Implements ILegendItem.Checked
        Get
            Return _IsVisible
        End Get
        Set(value As Boolean)
            _IsVisible = value
        End Set
    End Property


    Public Function Matches(Other As DotSpatial.Symbology.IMatchable, ByRef MismatchedProperties As List(Of String)) As Boolean Implements DotSpatial.Symbology.IMatchable.Matches
        Dim resultSoFar As Boolean = True
        MismatchedProperties = New List(Of String)

        Dim otherLayer As ImageLayer = TryCast(Other, ImageLayer)
        If otherLayer Is Nothing Then
            AddAllProperties(MismatchedProperties)
            Return False
        End If

        ' File names are compared trimmed and case-insensitively. Two layers on the same path with
        ' different casing therefore match.
        If Not Filename.Trim.ToLower = otherLayer.Filename.Trim.ToLower Then
            MismatchedProperties.Add("FileName")
            resultSoFar = False
        End If

        Return resultSoFar
    End Function
    Private Shared Sub AddAllProperties(ByRef properties As List(Of String))
    End Sub
    Public Sub Randomize(generator As Random) Implements IRandomizable.Randomize
    End Sub
    Public Function Clone() As Object Implements ICloneable.Clone
        ' The copy shares no image with this layer. Setting Filename makes it load the file again
        ' through SetMap, with its own key, icon and projection.
        Return New ImageLayer With {.Filename = Filename}
    End Function
    Public Sub CopyProperties(Other As Object) Implements IDescriptor.CopyProperties
        Dim other_layer As ImageLayer = TryCast(Other, ImageLayer)
        If other_layer Is Nothing Then Throw New ArgumentException()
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
    Public Sub LegendSymbolPainted(g As Graphics, box As Rectangle) Implements ILegendItem.LegendSymbolPainted
        ' The icon is set only by a successful load, so nothing is drawn before that.
        If _SymbolImage Is Nothing Then Return
        g.DrawImage(_SymbolImage, box)
    End Sub
    ''' <summary>
    ''' Draws only the legend text, clipped to a rectangle at the origin sized maxExtent. The symbol
    ''' icon is not printed.
    ''' </summary>
    Public Sub PrintLegendItem(g As Graphics, font As Font, fontColor As Color, maxExtent As SizeF) Implements ILegendItem.PrintLegendItem
        Using brush As New SolidBrush(fontColor)
            g.DrawString(LegendText, font, brush, New RectangleF(New PointF(0, 0), maxExtent))
        End Using
    End Sub
    Public Function GetLegendSymbolSize() As Drawing.Size Implements ILegendItem.GetLegendSymbolSize
        ' A fixed 16 by 16 pixel box, which is the size LegendSymbolPainted stretches the
        ' file-type icon into.
        Dim symSze As New Size(16, 16)
        Return symSze
    End Function
    Public Sub Invalidate() Implements ILayer.Invalidate
    End Sub
    ''' <summary>
    ''' The layer keeps no selection, so each selection call clears the affected area and reports
    ''' that nothing changed.
    ''' </summary>
    Public Function ClearSelection(ByRef affectedArea As NetTopologySuite.Geometries.Envelope, force As Boolean) As Boolean Implements ILayer.ClearSelection
        affectedArea = Nothing
        Return False
    End Function
    Public Function InvertSelection(tolerant As NetTopologySuite.Geometries.Envelope, strict As NetTopologySuite.Geometries.Envelope, mode As DotSpatial.Symbology.SelectionMode, ByRef affectedArea As NetTopologySuite.Geometries.Envelope) As Boolean Implements ILayer.InvertSelection
        affectedArea = Nothing
        Return False
    End Function
    Public Function [Select](tolerant As NetTopologySuite.Geometries.Envelope, strict As NetTopologySuite.Geometries.Envelope, mode As DotSpatial.Symbology.SelectionMode, ByRef affectedArea As NetTopologySuite.Geometries.Envelope, clear As ClearStates) As Boolean Implements ILayer.Select
        affectedArea = Nothing
        Return False
    End Function
    Public Function UnSelect(tolerant As NetTopologySuite.Geometries.Envelope, strict As NetTopologySuite.Geometries.Envelope, mode As DotSpatial.Symbology.SelectionMode, ByRef affectedArea As NetTopologySuite.Geometries.Envelope) As Boolean Implements ILayer.UnSelect
        affectedArea = Nothing
        Return False
    End Function
    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' The image is released and the field cleared. After Dispose, IsValid is False, so Extent
        ' returns Nothing and drawing is skipped.
        If Not _GeoRefImage Is Nothing Then
            _GeoRefImage.Dispose()
            _GeoRefImage = Nothing
        End If

        GC.Collect()
    End Sub
    Public Sub LockDispose() Implements ILayer.LockDispose
    End Sub
    Public Sub UnlockDispose() Implements ILayer.UnlockDispose
    End Sub
    Public Sub Reproject(targetProjection As ProjectionInfo) Implements ILayer.Reproject
    End Sub
    Public Function VisibleAtExtent(geographicExtent As Data.Extent) As Boolean Implements ILayer.VisibleAtExtent
        ' Without a loaded image there is no extent to test. Otherwise any overlap with the
        ' requested extent counts as visible.
        If Not IsValid Then Return False
        Return Extent.Intersects(geographicExtent)
    End Function
    Public Sub Invalidate(region As Data.Extent) Implements IMapLayer.Invalidate
    End Sub

    ''' <summary>
    ''' Loads FileName and, only on success, makes it the layer's current image, path, key, icon and
    ''' projection. Returns False on any exception.
    ''' </summary>
    Private Function SetMap(FileName As String) As Boolean
        Try
            ' The old image is disposed only after this constructor succeeds. A file that fails to
            ' load therefore throws into the Catch while the previous image and fields stay
            ' untouched.
            Dim newImage As New NORNERIO.Standard.GIS.clsGeoRefImage(FileName, 5000, True)
            If Not _GeoRefImage Is Nothing Then _GeoRefImage.Dispose()
            _GeoRefImage = newImage

            If IsValid = False Then
                _Projection = Nothing
                _FileName = ""
                _IsVisible = False
                _LegendItemVisible = False
                _Key = ""
                Return False
            End If

            _FileName = FileName
            _IsVisible = True
            _LegendItemVisible = True

            Dim Icons As New clsRessourcen
            ' The legend icon is chosen by file extension only, for example ".tif", and is then
            ' painted by LegendSymbolPainted.
            _SymbolImage = Icons.GetMimeImage(Path.GetExtension(FileName))

            _Key = FileName
            ' The projection is read last, after the key, so an exception earlier in this block
            ' leaves the old projection with the new image.
            _Projection = _GeoRefImage.ProjectionInfo

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The regions list is not used. Each call draws the whole image at its computed screen
    ''' position, and the device clips whatever lies outside the view.
    ''' </summary>
    Public Sub DrawRegions(args As MapArgs, regions As List(Of DotSpatial.Data.Extent), selected As Boolean) Implements IMapLayer.DrawRegions
        Dim ImageWidth As Integer = 0
        Dim ImageHeight As Integer = 0
        Dim ImageAllllX As Double = 0
        Dim ImageAllllY As Double = 0
        Dim ScaledWidth As Integer = 0
        Dim ScaledHeight As Integer = 0
        Dim ScaledX As Integer = 0
        Dim ScaledY As Integer = 0
        Dim MapGeographischeMapgroesseX As Double = 0
        Dim MapGeographischeMapgroesseY As Double = 0
        Dim GeographischeAufloesungX As Double = 0
        Dim GeographischeAufloesungY As Double = 0

        Try
            ' The layer holds no selection, so the selected-features pass draws nothing.
            If selected Then Exit Sub
            If IsVisible = True And IsValid Then
                ImageWidth = args.ImageRectangle.Width
                ImageHeight = args.ImageRectangle.Height
                MapGeographischeMapgroesseX = args.GeographicExtents.MaxX - args.GeographicExtents.MinX
                MapGeographischeMapgroesseY = args.GeographicExtents.MaxY - args.GeographicExtents.MinY
                ' Map units per screen pixel. For example, a view 1000 map units wide shown in 500
                ' pixels gives 2 units per pixel.
                GeographischeAufloesungX = MapGeographischeMapgroesseX / args.ImageRectangle.Width
                GeographischeAufloesungY = MapGeographischeMapgroesseY / args.ImageRectangle.Height
                ' Scale factor from image pixels to screen pixels. If _GeoRefImage.BAx is 0.5 and
                ' the view resolution is 2, the factor is 0.25, so a 4000-pixel-wide image is
                ' drawn 1000 pixels wide.
                ImageAllllX = Math.Abs(_GeoRefImage.BAx) / Math.Abs(GeographischeAufloesungX)
                ImageAllllY = Math.Abs(_GeoRefImage.BAy) / Math.Abs(GeographischeAufloesungY)
                ScaledWidth = CInt(_GeoRefImage.Width * ImageAllllX)
                ScaledHeight = CInt(_GeoRefImage.Height * ImageAllllY)
                ' The offset of the image's left edge from the view's left edge, in map units,
                ' converted to pixels.
                ScaledX = CInt((_GeoRefImage.xLeft - args.MinX) / GeographischeAufloesungX)
                ' Screen Y grows downward while map Y grows upward, hence the negation. With yTop
                ' 900, view MaxY 1000 and 2 units per pixel, the top edge lands 50 pixels below
                ' the view's top.
                ScaledY = CInt(-(_GeoRefImage.yTop - args.MaxY) / GeographischeAufloesungY)

                ' With a zero-sized image rectangle the divisions above give infinity or NaN. CInt
                ' then throws, and the empty Catch absorbs it, so nothing is drawn and the map
                ' keeps rendering.
                args.Device.DrawImage(_GeoRefImage.Image, ScaledX, ScaledY, ScaledWidth, ScaledHeight)
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
